Public Class StartTests

    <Fact>
    Public Sub StartOpensTheMainWindowWithTheSavedPositionAndSiderealTime()
        Restart()
        Dim Shown = OnUi(Function(W)
                             W.Button1.PerformClick()
                             Dim Position As FormShow = Global.GaltaRo.My.MyProject.Forms.FormShow
                             Return Tuple.Create(W.Text, Position.MaskedTextBoxRA.Text, Position.MaskedTextBoxSD.Text)
                         End Function)
        Assert.EndsWith(" - Version 15.0", Shown.Item1)
        Assert.Equal("14:06:11.0", Shown.Item2)
        Assert.Equal("14:07:53.0", Shown.Item3)
    End Sub

    <Fact>
    Public Sub AboutShowsTheVersion()
        Dim Version = OnUi(Function(W)
                               W.ButtonAbout.PerformClick()
                               Return Global.GaltaRo.My.MyProject.Forms.FormAbout.LabelVersion.Text
                           End Function)
        Assert.StartsWith(FormMain.V, Version)
    End Sub

    <Fact>
    Public Sub TheSideOfPierChosenIsSavedAndRestoredByTheNextStart()
        Restart()
        OnUi(Function(W)
                 W.Button1.PerformClick()
                 Global.GaltaRo.My.MyProject.Forms.FormShow.RadioButtonWest.Checked = True
                 Global.GaltaRo.My.MyProject.Forms.FormShow.ButtonSet.PerformClick()
                 Return 0
             End Function)
        Restart(Keep:=True)
        Assert.True(OnUi(Function(W) Global.GaltaRo.My.MyProject.Forms.FormShow.RadioButtonWest.Checked))
        Connect()
        Assert.Equal("West#", Ask(1, ":pS#"))
    End Sub
End Class
