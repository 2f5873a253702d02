''' <summary>
''' xUnit builds a fresh instance for each test, so each one starts after Restart and Connect,
''' switches a device mode through the window's controls and checks the replies and window state.
''' </summary>
Public Class DeviceTests
    Public Sub New()
        Restart()
        Connect()
    End Sub

    <Fact>
    Public Sub AstroPhysicsCommandsAnswer()
        Perform(Sub(W) Click(W.CheckBoxAP_Long))
        ' ":U#" draws no reply here.
        Assert.Equal("", Ask(1, ":U#", 500))
        Assert.Equal({"True", "AP GTO RA Mode"}, OnUi(Function(W) {W.CheckBoxAP_Long.Checked.ToString(), W.LabelGARVITOR.Text}))
        ' Each Replies argument is one write paired with one reply, in order.
        Assert.Equal({"Q#", "0.0.0.0#", "GD#", "30#", "1", "0", "2", "1", "1"},
                     Replies(":V#", ":ICp#", ":Gq#", ":G" & ChrW(16) & "#", ":Lo3#", ":Lo7#", ":Ls9#", ":Bd#", ":Br#"))
        ' A control character is logged as its code in parentheses, so ChrW(16) shows as "(16)".
        Assert.Contains(":G(16)#", OnUi(Function(W) W.ListBoxInput.Items.Cast(Of String).ToArray()))
    End Sub

    <Fact>
    Public Sub TheControlPointLabelsSetTheFirmwareThatVAndGosFollow()
        Perform(Sub(W) Click(W.LabelCP4))
        Assert.Equal({"VCP4#", "099000261O000039#"}, Replies(":V#", ":GOS#"))
        Perform(Sub(W) Click(W.LabelCP3))
        Assert.Equal({"V2#", "029000220O000#"}, Replies(":V#", ":GOS#"))
    End Sub

    <Fact>
    Public Sub AnAckAnswersTheModeLetter()
        ' The ack answers the mode letter: index 0 gives "A", 1 gives "L" and 2 gives "P". ":GW#"
        ' changes only at index 2, from "AT2" to "PT2".
        Assert.Equal({"A", "AT2"}, Replies(ChrW(6), ":GW#"))
        Perform(Sub(W) W.ComboBoxLX200mode.SelectedIndex = 1)
        Assert.Equal({"L", "AT2"}, Replies(ChrW(6), ":GW#"))
        Perform(Sub(W) W.ComboBoxLX200mode.SelectedIndex = 2)
        Assert.Equal({"P", "PT2"}, Replies(ChrW(6), ":GW#"))
    End Sub

    <Fact>
    Public Sub AutostarWalksItsMenuAndAnswersItsCommands()
        ' Several commands in one write, as in ":EK 71#:ED#", come back as one joined reply.
        Assert.Equal({"3886 3918 Object#", " Select Item:     Object         #", " Taking GPS Fix  Slewing...      #", " Simulated        Astro          #"},
                     Replies(":EQ 3870#", ":ED#", ":EK 71#:ED#", ":ED#"))
        Assert.Equal({"<none>LX2001#", "00001#0#1#"}, Replies("$$$:GVP#", ":uA#:uC#:uW#"))
        Assert.Contains("$$$ SkySafari", OnUi(Function(W) W.ListBoxInput.Items.Cast(Of String).ToArray()))
        Assert.Equal("1", Ask(1, ":Aa#", 8000))
    End Sub

    <Fact>
    Public Sub MoonLiteAnswersBothMotorsAndTheMountIsSilent()
        Perform(Sub(W) Click(W.CheckBoxML))
        Assert.Equal({"01#A0#8000#", "1234#", "4321#", "04#", "00#FF#", "00#0030#", "0100#10#"},
                     Replies(":GV#:GB#:GP#", ":SP1234#:GP#", ":SN4321#:FG#:GP#", ":SD04#:GD#", ":SF#:GH#:SH#:GH#", ":GI#:GT#", ":2SN0100#:2FG#:2GP#:2GD#"))
        ' With MoonLite on, mount queries get no reply.
        Assert.Equal("", Ask(1, ":GR#", 500))
    End Sub

    <Fact>
    Public Sub TheAgfDomeAnswersItsCommands()
        Perform(Sub(W) Click(W.CheckBoxAGF))
        ' Each dome command answers one line ending in vbCr, and the lines are joined in order.
        Assert.Equal(String.Join(vbCr, "AGF Dome Control v2.0  3-DEC-2019", "Debug On", "Emulator mode Off", "Stop all", "Stop east", "Guide west", "Guide east 250 ms", "Rotate west 90 deg") & vbCr,
                     Ask(1, ":I#:D1#:E0#:Q#:Qe#:Mw#:Te250#:Rw90#"))
    End Sub

    <Fact>
    Public Sub TheAgfAndMoonLiteBoxesExcludeEachOther()
        ' All clicks run in one OnUi call, so each array is read straight after its click.
        Dim Shown = OnUi(Function(W)
                             Click(W.CheckBoxAGF)
                             Click(W.CheckBoxML)
                             Dim AfterMoonLite As Boolean() = {W.CheckBoxAGF.Checked, W.LabelAGF.Visible, W.CheckBoxML.Checked, W.LabelML.Visible}
                             Click(W.CheckBoxAGF)
                             Dim AfterAgf As Boolean() = {W.CheckBoxAGF.Checked, W.LabelAGF.Visible, W.CheckBoxML.Checked, W.LabelML.Visible}
                             Return {AfterMoonLite, AfterAgf}
                         End Function)
        ' Ticking MoonLite clears AGF and hides its label; ticking AGF again does the reverse.
        Assert.Equal({False, False, True, True}, Shown(0))
        Assert.Equal({True, True, False, False}, Shown(1))
    End Sub

    <Fact>
    Public Sub WithSecondComTheDomeAnswersOnPortTwoOnly()
        ' With the second-port box ticked, the dome answers on port 2 and port 1 stays silent.
        Connect("COM2")
        Perform(Sub(W) W.CheckBoxComPort2AGF.Checked = True)
        Assert.Equal("Stop all" & vbCr, Ask(2, ":Q#"))
        Assert.Equal("", Ask(1, ":Q#", 500))
    End Sub
End Class
