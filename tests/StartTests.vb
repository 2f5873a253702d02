''' <summary>
''' Checks what a start of the emulator shows and what it carries into the next start: the title's
''' version, the saved position and sidereal time, the fixed sidereal time switched off, the side of
''' pier, the About box, and the save question on exit. Restart(Keep:=True) ends the running start
''' but leaves the settings as they are. A change made before it is therefore seen by the start that
''' Window makes next.
''' </summary>
Public Class StartTests
    Public Sub New()
        Restart()
    End Sub

    <Fact>
    Public Sub StartOpensTheMainWindowWithTheSavedPositionAndSiderealTime()
        Dim Shown = OnUi(Function(W)
                             W.Button1.PerformClick()
                             ' Position() is read inside the same call as the click, on the window
                             ' thread, as its use requires.
                             Return Tuple.Create(W.Text, Position.MaskedTextBoxRA.Text, Position.MaskedTextBoxSD.Text)
                         End Function)
        Assert.EndsWith(" - Version 15.0", Shown.Item1)
        Assert.Equal("14:06:11.0", Shown.Item2)
        Assert.Equal("14:07:53.0", Shown.Item3)
    End Sub

    <Fact>
    Public Sub WithoutAFixedSiderealTimeStartComputesIt()
        ' A check box has no PerformClick, so Click raises OnClick directly. The change reaches
        ' the next start only through the kept settings.
        Perform(Sub(W) Click(W.CheckBoxFSD))
        Restart(Keep:=True)
        Dim Shown = OnUi(Function(W) Tuple.Create(W.CheckBoxFSD.Checked, W.TextBoxFSD.Text))
        Assert.False(Shown.Item1)
        Assert.Matches("^[0-2][0-9]:[0-5][0-9]:[0-5][0-9]\.[0-9]$", Shown.Item2)
        ' Besides having the time format, the text must differ from the value a fresh start shows,
        ' which shows it was computed.
        Assert.NotEqual("14:07:53.0", Shown.Item2)
    End Sub

    <Fact>
    Public Sub TheSideOfPierChosenIsSavedAndRestoredByTheNextStart()
        Perform(Sub(W)
                    W.Button1.PerformClick()
                    Position.RadioButtonWest.Checked = True
                    Position.ButtonSet.PerformClick()
                End Sub)
        Restart(Keep:=True)
        ' The radio button is read from the new start's position window, so its state can only
        ' come from the saved settings.
        Assert.True(OnUi(Function(W) Position.RadioButtonWest.Checked))
        Connect()
        Assert.Equal("West#", Ask(1, ":pS#"))
    End Sub

    <Fact>
    Public Sub AboutShowsTheNameAndTheVersion()
        Dim Shown = OnUi(Function(W)
                             W.ButtonAbout.PerformClick()
                             Dim About = Global.GaltaRo.My.MyProject.Forms.FormAbout
                             Return {About.LabelName.Text, About.LabelVersion.Text, W.Text}
                         End Function)
        ' The name is the main window's title before the version.
        Assert.StartsWith(Shown(0) & " - ", Shown(2))
        Assert.StartsWith(FormMain.V, Shown(1))
    End Sub

    <Fact>
    Public Sub ExitAsksWhetherToSave()
        Dim Shown As FormMain = Window
        Perform(Sub(W) W.TextBoxLX200firmware.Text = "9.9z")
        ' Cancel leaves the emulator running with the edit in place. No closes without saving, so
        ' the next start shows 4.1b again. Yes saves, so the next start shows 9.9z.
        Answer(Shown.ButtonExit, "APGOT & LX200 Emulator", Sub(D) Inside(Of Button)(D, "Cancel").PerformClick())
        Assert.Equal("9.9z", OnUi(Function(W) W.TextBoxLX200firmware.Text))
        Answer(Shown.ButtonExit, "APGOT & LX200 Emulator", Sub(D) Inside(Of Button)(D, "No").PerformClick())
        ' Answer returns once the dialog is answered, not when the window closes. This waits up to
        ' 5 s for the old window to be disposed before Restart.
        SpinWait.SpinUntil(Function() Shown.IsDisposed, 5000)
        Restart(Keep:=True)
        ' Restart made a new window, so Shown is fetched again. The old one's ButtonExit belongs
        ' to a disposed window.
        Shown = Window
        Assert.Equal("4.1b", OnUi(Function(W) W.TextBoxLX200firmware.Text))
        Perform(Sub(W) W.TextBoxLX200firmware.Text = "9.9z")
        Answer(Shown.ButtonExit, "APGOT & LX200 Emulator", Sub(D) Inside(Of Button)(D, "Yes").PerformClick())
        SpinWait.SpinUntil(Function() Shown.IsDisposed, 5000)
        Restart(Keep:=True)
        Assert.Equal("9.9z", OnUi(Function(W) W.TextBoxLX200firmware.Text))
    End Sub
End Class
