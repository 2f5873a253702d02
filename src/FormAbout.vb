Public Class FormAbout

    Private Sub FormAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The name is the main window's title without the version that its Load adds.
        LabelName.Text = Split(FormMain.Text, " - ")(0)
        LabelVersion.Text = FormMain.V & "   " & FormMain.V_D
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Me.Close()
    End Sub
End Class
