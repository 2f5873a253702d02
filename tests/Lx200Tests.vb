Public Class Lx200Tests

    <Fact>
    Public Sub ASettingIsAcknowledgedAndReadBack()
        Connect()
        Assert.Equal("1", Ask(1, ":U#:Sr12:34:56#"))
        Assert.Equal("12:34:56.0#", Ask(1, ":GR#"))
    End Sub

    <Fact>
    Public Sub SizeLimitDateAndTimeAreReadBackAsSet()
        Connect()
        Assert.Equal("1", Ask(1, ":Ss300#"))
        Assert.Equal("300'#", Ask(1, ":Gl#"))
        Ask(1, ":SC12/24/26#")
        Assert.Equal("12/24/26#", Ask(1, ":GC#"))
        Assert.Equal("1", Ask(1, ":U#:SL21:05:09#"))
        Assert.Matches("^21:05:09\.[0-9]#$", Ask(1, ":GL#"))
    End Sub

    <Fact>
    Public Sub ADownloadIsAcknowledgedPieceByPieceAndThenCommandsAreAnswered()
        Connect()
        For Each Piece In {ChrW(4) & "#", "E#", "E#", "W#", "W#", "R#", "R#", "I#"}
            Assert.Equal("Y", Ask(1, Piece))
        Next
        Assert.Equal("LX2001#", Ask(1, ":GVP#"))
        Dim Logged = OnUi(Function(W) W.ListBoxInput.Items.Cast(Of String).Where(Function(Item) Item.StartsWith(" <")).ToArray())
        Assert.Equal({" <Erase>", " <Write>", " <Read>", " <Initialize>"}, Logged.Skip(Logged.Length - 4))
    End Sub
End Class
