Public Class WindowTests

    <Fact>
    Public Sub SendPutsTheTypedTextOnThePortAndLogsIt()
        Restart()
        Connect()
        OnUi(Function(W)
                 W.TextBoxSend.Text = "Hello#"
                 W.ButtonSend.PerformClick()
                 Return 0
             End Function)
        Assert.Equal("Hello#", Ask(1, ""))
        Assert.Equal("<Send> Hello#", OnUi(Function(W) W.ListBoxInput.Items(W.ListBoxInput.Items.Count - 1) & " " & W.ListBoxOutput.Items(W.ListBoxOutput.Items.Count - 1)))
    End Sub

    <Fact>
    Public Sub TheApLongFormatBoxSwitchesTheLongFormat()
        Connect()
        Assert.Equal("1", Ask(1, ":U#:Sr12:34:56#"))
        Assert.Equal("12:34:56.0#", Ask(1, ":GR#"))
        OnUi(Function(W)
                 Click(W.CheckBoxAP_Long)
                 Return W.CheckBoxAP_Long.Checked
             End Function)
        Assert.Equal("12:34:56#", Ask(1, ":GR#"))
    End Sub
End Class
