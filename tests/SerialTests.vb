''' <summary>
''' Checks the emulator's serial side: stopping and starting port 1, a port that cannot open, a
''' second port that answers and logs apart from the first, a baud change asked over the line, and
''' the response delay and silenced output. Each test begins from a fresh start with default
''' settings. Ports are opened through Connect, the client ends are driven with Ask, and the
''' window's state is read with OnUi on the window thread.
''' </summary>
Public Class SerialTests
    Public Sub New()
        ' xUnit makes a new instance for each test, so this restart gives every test its own start
        ' with the settings reset.
        Restart()
    End Sub

    <Fact>
    Public Sub StopClosesThePortAndStartOpensItAtTheChosenBaud()
        Connect()
        ' Both clicks and the reads between them run in one call on the window thread, so the
        ' stopped state is taken before the second click changes it.
        Dim Shown = OnUi(Function(W)
                             W.ButtonConnect.PerformClick()
                             Dim Stopped = Tuple.Create(W.SerialPort1.IsOpen, W.StatusLabel.Text, W.ButtonSend.Enabled, W.ButtonConnect.Text)
                             W.ComboBoxLX200baud.SelectedItem = "4800"
                             W.ButtonConnect.PerformClick()
                             Return Tuple.Create(Stopped, Tuple.Create(W.SerialPort1.IsOpen, W.StatusLabel.Text, W.ButtonSend.Enabled, W.ButtonConnect.Text), W.SerialPort1.BaudRate)
                         End Function)
        Assert.Equal(Tuple.Create(False, "Disconnected COM1, None", False, "Start"), Shown.Item1)
        Assert.Equal(Tuple.Create(True, "Connected COM1", True, "Stop"), Shown.Item2)
        Assert.Equal(4800, Shown.Item3)
    End Sub

    <Fact>
    Public Sub APortThatCannotOpenShowsTheError()
        Dim Shown = OnUi(Function(W)
                             W.ComboBoxCom.SelectedItem = "COM9"
                             W.ButtonConnect.PerformClick()
                             Return Tuple.Create(W.SerialPort1.IsOpen, W.StatusLabel.Text, W.ButtonConnect.Text)
                         End Function)
        Assert.False(Shown.Item1)
        Assert.NotEqual("Opening COM9", Shown.Item2)
        Assert.DoesNotContain("Connected", Shown.Item2)
        Assert.Equal("Start", Shown.Item3)
    End Sub

    <Fact>
    Public Sub PortTwoIsAnsweredOnPortTwoAndLogged()
        Connect("COM2")
        Assert.Equal("LX2001#", Ask(2, ":GVP#"))
        ' An empty command only listens for 500 ms, so this checks that the reply to port 2 did
        ' not also reach port 1.
        Assert.Equal("", Ask(1, "", 500))
        Dim Logged = OnUi(Function(W) W.ListBoxInput.Items(W.ListBoxInput.Items.Count - 1) & "|" & W.ListBoxOutput.Items(W.ListBoxOutput.Items.Count - 1))
        Assert.Equal("(2) :GVP#|(2) LX2001#", Logged)
    End Sub

    <Fact>
    Public Sub PortTwoKeepsItsBufferApartFromPortOne()
        Connect("COM2")
        ' A command is split across the ports. An unfinished command gets no reply, hence the
        ' short wait. The rest sent on port 1 after port 2's whole command must still complete it,
        ' so each port keeps its own unfinished input.
        Assert.Equal("", Ask(1, ":GV", 500))
        Assert.Equal("Version 4.2g#", Ask(2, ":GVF#"))
        Assert.Equal("LX2001#", Ask(1, "P#"))
    End Sub

    <Fact>
    Public Sub SetBaudSelectsTheRateAndReconnects()
        Connect()
        ' The reply alone does not show the reconnect, so the combo box text, the open state and
        ' the port's rate are read afterwards.
        Assert.Equal("1", Ask(1, ":SB4#"))
        Dim Port = OnUi(Function(W) Tuple.Create(W.ComboBoxLX200baud.Text, W.SerialPort1.IsOpen, W.SerialPort1.BaudRate))
        Assert.Equal(Tuple.Create("19200", True, 19200), Port)
    End Sub

    <Fact>
    Public Sub RepliesWaitTheResponseDelayAndNoOutputSendsNone()
        Connect()
        Perform(Sub(W) W.NumUpDownRespDelay.Value = 1500)
        Dim Clock = Stopwatch.StartNew()
        Assert.Equal("LX2001#", Ask(1, ":GVP#"))
        ' Ask waits up to 5 s for the first byte, so the reply still arrives after the 1500 ms
        ' delay, and the clock shows the delay was kept.
        Assert.True(Clock.ElapsedMilliseconds >= 1500)
        Perform(Sub(W)
                    W.NumUpDownRespDelay.Value = 0
                    W.CheckBoxNoOutput.Checked = True
                End Sub)
        ' With output off, the 500 ms wait passes with nothing read, and Ask hands back an empty
        ' string.
        Assert.Equal("", Ask(1, ":GVP#", 500))
    End Sub
End Class
