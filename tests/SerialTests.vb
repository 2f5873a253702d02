Public Class SerialTests

    <Fact>
    Public Sub StartOpensThePortAndStopClosesIt()
        Connect()
        Dim Stopped = OnUi(Function(W)
                               Dim Started = Tuple.Create(W.SerialPort1.IsOpen, W.StatusLabel.Text, W.ButtonSend.Enabled)
                               W.ButtonConnect.PerformClick()
                               Return Tuple.Create(Started, W.SerialPort1.IsOpen, W.StatusLabel.Text, W.ButtonSend.Enabled, W.ButtonConnect.Text)
                           End Function)
        Assert.Equal(Tuple.Create(True, "Connected COM1", True), Stopped.Item1)
        Assert.False(Stopped.Item2)
        Assert.StartsWith("Disconnected COM1", Stopped.Item3)
        Assert.False(Stopped.Item4)
        Assert.Equal("Start", Stopped.Item5)
    End Sub

    <Fact>
    Public Sub ASettingIsAcknowledgedAndReadBack()
        Connect()
        Assert.Equal("1", Ask(1, ":U#:Sr12:34:56#"))
        Assert.Equal("12:34:56.0#", Ask(1, ":GR#"))
    End Sub

    <Fact>
    Public Sub PortTwoIsAnsweredOnPortTwoAndLogged()
        Connect("COM2")
        Assert.Equal("LX2001#", Ask(2, ":GVP#"))
        Assert.Equal("", Ask(1, "", 500))
        Dim Logged = OnUi(Function(W) W.ListBoxInput.Items(W.ListBoxInput.Items.Count - 1) & "|" & W.ListBoxOutput.Items(W.ListBoxOutput.Items.Count - 1))
        Assert.Equal("(2) :GVP#|(2) LX2001#", Logged)
    End Sub
End Class
