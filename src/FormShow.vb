' Dialog for editing the emulated mount's position (RA, DEC, ALT, AZ, sidereal time, pier side,
' latitude, longitude) and pushing it into FormMain's shared state. Set copies the boxes into
' FormMain's LX200 strings, Save writes them to a text file and Restore reads that file back into
' the boxes. Save and Restore share a fixed eight-line order, so a change to one must be mirrored
' in the other.
Imports System.IO
Imports System.Text

Public Class FormShow

    ''' <summary>
    ''' Remembered between saves so the next Save dialog starts at the last chosen file.
    ''' </summary>
    Private PosFile As String = "EMpos.txt"
    ''' <summary>
    ''' Hiding rather than closing keeps the form and its box values for the next time it is shown.
    ''' </summary>
    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        'Ignore changes, just close
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Each value gets a trailing "#" before it is stored in FormMain.
    ''' </summary>
    Private Sub ButtonSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSet.Click
        FormMain.LX200_ra = MaskedTextBoxRA.Text & "#"
        FormMain.LX200_dec = MaskedTextBoxDEC.Text & "#"
        FormMain.LX200_alt = MaskedTextBoxALT.Text & "#"
        FormMain.LX200_az = MaskedTextBoxAZ.Text & "#"
        FormMain.LX200_lat = MaskedTextBoxLat.Text & "#"
        FormMain.LX200_lon = MaskedTextBoxLon.Text & "#"
        ' A second character of "0" is replaced: "+045#" becomes "+" & "45#" = "+45#". Mid takes
        ' at most 9 characters from the third on, so a longer tail is cut.
        If Mid(FormMain.LX200_az, 2, 1) = "0" Then
            FormMain.LX200_az = "+" & Mid(FormMain.LX200_az, 3, 9)
        End If
        FormMain.TextBoxFSD.Text = MaskedTextBoxSD.Text
        ' If no radio button is checked, AP_SOP keeps its previous value.
        If RadioButtonEast.Checked Then
            FormMain.AP_SOP = "East"
        End If
        If RadioButtonWest.Checked Then
            FormMain.AP_SOP = "West"
        End If
        If RadioButtonAuto.Checked Then
            FormMain.AP_SOP = "Auto"
        End If
    End Sub

    Private Sub ButtonSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSave.Click
        Dim sr As StreamWriter = Nothing
        SaveFileDialog1.FileName = PosFile
        ' The file holds eight lines, in the order Restore reads them.
        SaveFileDialog1.Filter = "Emulator saved position|*.txt;"
        If SaveFileDialog1.ShowDialog = DialogResult.OK Then
            Dim PosSOP As String = "Auto"
            If RadioButtonEast.Checked Then PosSOP = "East"
            If RadioButtonWest.Checked Then PosSOP = "West"
            PosFile = SaveFileDialog1.FileName
            sr = New StreamWriter(PosFile, False, Encoding.UTF8)
            sr.WriteLine(MaskedTextBoxRA.Text)
            sr.WriteLine(MaskedTextBoxDEC.Text)
            sr.WriteLine(MaskedTextBoxALT.Text)
            sr.WriteLine(MaskedTextBoxAZ.Text)
            sr.WriteLine(MaskedTextBoxSD.Text)
            sr.WriteLine(PosSOP)
            sr.WriteLine(MaskedTextBoxLat.Text)
            sr.WriteLine(MaskedTextBoxLon.Text)
            sr.Close()
            ' Points Restore's dialog at the file just saved.
            OpenFileDialog1.FileName = SaveFileDialog1.FileName
            FormMain.StatusLabel.Text = "Position saved to '" & PosFile & "'"
        End If
    End Sub

    Private Sub ButtonRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRestore.Click
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            Try
                ' This local hides the PosFile field, so restoring does not change the default
                ' Save name.
                Dim PosFile As String = OpenFileDialog1.FileName
                Using sr As New StreamReader(PosFile, System.Text.Encoding.Default)
                    ' Each pass reads eight lines. With a longer file the last group wins, and
                    ' with a shorter one the remaining boxes get Nothing.
                    While Not (sr.EndOfStream)
                        MaskedTextBoxRA.Text = sr.ReadLine
                        MaskedTextBoxDEC.Text = sr.ReadLine
                        MaskedTextBoxALT.Text = sr.ReadLine
                        MaskedTextBoxAZ.Text = sr.ReadLine
                        MaskedTextBoxSD.Text = sr.ReadLine
                        FormMain.AP_SOP = sr.ReadLine
                        MaskedTextBoxLat.Text = sr.ReadLine
                        MaskedTextBoxLon.Text = sr.ReadLine
                    End While
                    sr.Close()
                End Using
                ' Only exact "East", "West" or "Auto" text selects a radio button.
                If FormMain.AP_SOP = "East" Then
                    RadioButtonEast.Checked = True
                End If
                If FormMain.AP_SOP = "West" Then
                    RadioButtonWest.Checked = True
                End If
                If FormMain.AP_SOP = "Auto" Then
                    RadioButtonAuto.Checked = True
                End If
                FormMain.StatusLabel.Text = "Postion restored from '" & PosFile & "'"
            Catch x As Exception
                FormMain.StatusLabel.Text = x.Message
            End Try
        End If
    End Sub

    Private Sub ButtonUpdateST_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUpdateST.Click
        ' FormMain must refresh SiderealTime before it is copied here.
        FormMain.GetSiderealTime()
        MaskedTextBoxSD.Text = FormMain.SiderealTime
    End Sub
End Class
