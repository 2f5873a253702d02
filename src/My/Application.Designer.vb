Namespace My

    Partial Friend Class MyApplication

        ' FormShow writes into FormMain's default instance, so that instance is the main window.
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.GaltaRo.FormMain
        End Sub
    End Class
End Namespace
