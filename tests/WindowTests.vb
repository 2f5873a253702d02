''' <summary>
''' Checks the main window's controls and the position window against what a client sees on port 1.
''' The tests cover sending typed text, the long format check box, clearing the log, the hex view of
''' a command, setting the real position, and setting, saving and restoring a position through the
''' file dialogs. Each test starts fresh from the constructor. Client commands go through Ask and
''' Replies, and window steps go through Perform and OnUi on the window thread. Answer clicks
''' without waiting, so the modal dialog can be found and filled while the click that opened it is
''' still running.
''' </summary>
Public Class WindowTests
    Public Sub New()
        Restart()
    End Sub

    <Fact>
    Public Sub SendPutsTheTypedTextOnThePortAndLogsIt()
        Connect()
        Perform(Sub(W)
                    W.TextBoxSend.Text = "Hello#"
                    W.ButtonSend.PerformClick()
                End Sub)
        ' An empty command makes Ask only listen, without discarding its input buffer, so the text
        ' that the send put on the line beforehand is still read.
        Assert.Equal("Hello#", Ask(1, ""))
        ' The last entries of the two logs are joined by a space: the input log is expected to end
        ' with <Send>, and the output log with the sent text.
        Assert.Equal("<Send> Hello#", OnUi(Function(W) W.ListBoxInput.Items(W.ListBoxInput.Items.Count - 1) & " " & W.ListBoxOutput.Items(W.ListBoxOutput.Items.Count - 1)))
    End Sub

    <Fact>
    Public Sub TheApLongFormatBoxSwitchesTheLongFormat()
        Connect()
        ' The two replies differ only in the tenth after the seconds, which a click on the check
        ' box is expected to drop.
        Assert.Equal("1", Ask(1, ":U#:Sr12:34:56#"))
        Assert.Equal("12:34:56.0#", Ask(1, ":GR#"))
        Perform(Sub(W) Click(W.CheckBoxAP_Long))
        Assert.Equal("12:34:56#", Ask(1, ":GR#"))
    End Sub

    <Fact>
    Public Sub ClearEmptiesTheLogAndForgetsTheClientsDate()
        Connect()
        ' A client date is set first, so after Clear the reply to :GC# must be today's date
        ' instead. It gives month and day unpadded and a two-digit year.
        Ask(1, ":SC12/24/26#")
        Dim Shown = OnUi(Function(W)
                             W.ButtonClear.PerformClick()
                             Return {W.ListBoxInput.Items.Count & " " & W.GroupBoxInput.Text, W.ListBoxOutput.Items.Count & " " & W.GroupBoxOutput.Text}
                         End Function)
        ' Each group box title ends with its list's count, which must be 0 after the clear.
        Assert.Equal({"0 Commands   (n) = decimal number = 0", "0 Responses = 0"}, Shown)
        Assert.Equal(Now.Month & "/" & Now.Day & "/" & Now.ToString("yy") & "#", Ask(1, ":GC#"))
    End Sub

    <Fact>
    Public Sub HexShowsTheCommandAsCodesAndBack()
        Dim Shown = OnUi(Function(W)
                             W.TextBoxCommand.Text = "GR#"
                             W.ButtonHex.PerformClick()
                             Dim AsHex = W.TextBoxCommand.Text & "|" & W.ButtonHex.Text
                             W.ButtonHex.PerformClick()
                             Dim Back = W.TextBoxCommand.Text & "|" & W.ButtonHex.Text
                             W.ButtonHexClear.PerformClick()
                             Return {AsHex, Back, W.TextBoxCommand.Text}
                         End Function)
        ' The first click turns the text into codes after a Hex: prefix, each followed by a space,
        ' and relabels the button Ascii. The second click restores both, and the clear button
        ' empties the box.
        Assert.Equal({"Hex: 47 52 23 |Ascii", "GR#|Hex", ""}, Shown)
    End Sub

    <Fact>
    Public Sub SetRealPositionSetsTheFixedPosition()
        Connect()
        ' The client first moves every value away, so the replies after the Real click can only
        ' come from the fixed position it sets.
        Ask(1, ":Sr01:00:00.0#:Sd+01*00:00#:St+01*00:00#:SS01:02:03.0#")
        Assert.Equal("Real values set", OnUi(Function(W)
                                                 W.ButtonReal.PerformClick()
                                                 Return W.StatusLabel.Text
                                             End Function))
        ' Replies asks in order on port 1, so each reply lines up with its command.
        Assert.Equal({"14:06:11.0#", "+11*00:00#", "+38*55:33#", "14:07:53.0#"}, Replies(":Gr#", ":Gd#", ":Gt#", ":GS#"))
    End Sub

    <Fact>
    Public Sub ThePositionWindowSetsSavesAndRestoresThePosition()
        Connect()
        ' The position window is handed back so its dialogs can be set up later. ButtonUpdateST is
        ' expected to fill the sidereal time box that is checked below.
        Dim Shown As FormShow = OnUi(Function(W)
                                         W.Button1.PerformClick()
                                         Position.MaskedTextBoxRA.Text = "01:02:03.0"
                                         Position.MaskedTextBoxAZ.Text = "+045*30:00"
                                         Position.MaskedTextBoxLat.Text = "-33*52:00"
                                         Position.ButtonSet.PerformClick()
                                         Position.ButtonUpdateST.PerformClick()
                                         Return Position()
                                     End Function)
        ' The azimuth typed as +045 comes back as +45, while the right ascension and the latitude
        ' come back as typed.
        Assert.Equal({"01:02:03.0#", "+45*30:00#", "-33*52:00#"}, Replies(":Gr#", ":GZ#", ":Gt#"))
        Assert.Matches("^[0-2][0-9]:[0-5][0-9]:[0-5][0-9]\.[0-9]$", OnUi(Function(W) Position.MaskedTextBoxSD.Text))
        ' The dialogs list a folder of the test's own: Mono's file dialog makes thumbnails of the
        ' images in the folder it lists, and pressing Open while it does can hang.
        Dim Folder = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "GaltaRo.Tests.position")).FullName
        Dim Saved = IO.Path.Combine(Folder, "position.txt")
        ' A file left by an earlier run is removed, so the read below can only see this run's
        ' save.
        IO.File.Delete(Saved)
        Perform(Sub(W)
                    ' The dialogs belong to the window thread, so their folders are set there.
                    Shown.SaveFileDialog1.InitialDirectory = Folder
                    Shown.OpenFileDialog1.InitialDirectory = Folder
                End Sub)
        Answer(Shown.ButtonSave, "Save As", Sub(D)
                                                ' The file name box is found by the name it proposes
                                                ' and given the full path, so the save lands in the
                                                ' test's folder.
                                                Inside(Of ComboBox)(D, "EMpos.txt").Text = Saved
                                                Inside(Of Button)(D, "Save").PerformClick()
                                            End Sub)
        ' The status line is set after the file is closed.
        SpinWait.SpinUntil(Function() OnUi(Function(W) W.StatusLabel.Text) = "Position saved to '" & Saved & "'", 5000)
        ' The file's first line is expected to hold the right ascension.
        Assert.Equal("01:02:03.0", IO.File.ReadLines(Saved).First())
        ' The right ascension is changed before the restore, so a matching value afterwards can
        ' only come from the file.
        Perform(Sub(W) Position.MaskedTextBoxRA.Text = "05:05:05.0")
        Answer(Shown.ButtonRestore, "Open", Sub(D)
                                               ' The Open dialog's name box is found by the saved
                                               ' file's name, which it is expected to show.
                                               Inside(Of ComboBox)(D, IO.Path.GetFileName(Saved)).Text = Saved
                                               Inside(Of Button)(D, "Open").PerformClick()
                                           End Sub)
        ' The restore can finish after Answer returns, so this waits up to 5 s before the value is
        ' asserted.
        SpinWait.SpinUntil(Function() OnUi(Function(W) Position.MaskedTextBoxRA.Text) = "01:02:03.0", 5000)
        Assert.Equal("01:02:03.0", OnUi(Function(W) Position.MaskedTextBoxRA.Text))
        Assert.False(OnUi(Function(W)
                              ' Close is expected to hide the position window, so it is no longer
                              ' visible afterwards.
                              Position.ButtonClose.PerformClick()
                              Return Position.Visible
                          End Function))
    End Sub
End Class
