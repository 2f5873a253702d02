Public Class SerialTests

    <Fact>
    Public Sub StopClosesThePortAndStartOpensIt()
        Connect()
        Dim Shown = OnUi(Function(W)
                             W.ButtonConnect.PerformClick()
                             Dim Stopped = Tuple.Create(W.SerialPort1.IsOpen, W.StatusLabel.Text, W.ButtonSend.Enabled, W.ButtonConnect.Text)
                             W.ButtonConnect.PerformClick()
                             Return Tuple.Create(Stopped, Tuple.Create(W.SerialPort1.IsOpen, W.StatusLabel.Text, W.ButtonSend.Enabled, W.ButtonConnect.Text))
                         End Function)
        Assert.Equal(Tuple.Create(False, "Disconnected COM1, None", False, "Start"), Shown.Item1)
        Assert.Equal(Tuple.Create(True, "Connected COM1", True, "Stop"), Shown.Item2)
    End Sub

    <Fact>
    Public Sub PortTwoIsAnsweredOnPortTwoAndLogged()
        Connect("COM2")
        Assert.Equal("LX2001#", Ask(2, ":GVP#"))
        Assert.Equal("", Ask(1, "", 500))
        Dim Logged = OnUi(Function(W) W.ListBoxInput.Items(W.ListBoxInput.Items.Count - 1) & "|" & W.ListBoxOutput.Items(W.ListBoxOutput.Items.Count - 1))
        Assert.Equal("(2) :GVP#|(2) LX2001#", Logged)
    End Sub

    <Fact>
    Public Sub SetBaudSelectsTheRateAndReconnects()
        Connect()
        Assert.Equal("1", Ask(1, ":SB4#"))
        Dim Port = OnUi(Function(W) Tuple.Create(W.ComboBoxLX200baud.Text, W.SerialPort1.IsOpen, W.SerialPort1.BaudRate))
        Assert.Equal(Tuple.Create("19200", True, 19200), Port)
    End Sub
End Class
