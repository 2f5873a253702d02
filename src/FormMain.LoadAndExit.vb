' Startup and shutdown for the main emulator window. The Load handler fills the serial-port lists,
' restores saved settings into the controls and module-level state, and seeds the default LX200
' reply strings that other handlers answer with. The Exit button and FormClosing share the
' ExitButtonPressed flag so that settings are saved at most once per exit path.
Imports System
Imports ASCOM.Utilities

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    Private Sub FormMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim x, indexselected As Integer
        Dim strnum As String
        Dim hour As String

        'Upgrade settings from format of last version first time program is run
        If My.Settings.NeedUpgrade = True Then
            My.Settings.Upgrade()
        End If

        ' Turns off the cross-thread check, so code on other threads can update these controls
        ' without raising an exception.
        Me.CheckForIllegalCrossThreadCalls = False
        AP_GTO_Text = LabelGARVITOR.Text 'get and save initial label text
        LabelGARVITOR.Text = "" 'make initial label empty
        Me.Text = Me.Text + " - " + V

        GetComPorts()
        For x = 0 To SerialPortNameList.Count - 1
            ComboBoxCom.Items.Add(SerialPortNameList.Item(x))
            ComboBoxCom2.Items.Add(SerialPortNameList.Item(x))
        Next

        ' The separator and the "None" entry sit between the detected ports and the fixed COM1 to
        ' COM255 entries. A detected name such as COM3 therefore appears twice in each list.
        ComboBoxCom.Items.Add("_____")
        ComboBoxCom2.Items.Add("None")
        For x = 1 To 255 'add extra com ports just in case
            ComboBoxCom.Items.Add("COM" & x)
            ComboBoxCom2.Items.Add("COM" & x)
        Next x

        ComboBoxCom.DropDownWidth = GetLongestItemWidth(ComboBoxCom) 'adjust width of dropdowns
        ComboBoxCom2.DropDownWidth = GetLongestItemWidth(ComboBoxCom2)

        strnum = My.Settings.ComPort
        ' The last matching index wins, so a saved name that appears twice selects its entry in
        ' the fixed COM list. With no match, index 0 is used.
        For x = 0 To ComboBoxCom.Items.Count - 1
            If (strnum = ComboBoxCom.Items.Item(x)) Then indexselected = x
        Next
        ComboBoxCom.SelectedIndex = indexselected

        strnum = My.Settings.ComPort2
        ' Reset is needed because indexselected still holds the first combo's match.
        indexselected = 0
        For x = 0 To ComboBoxCom2.Items.Count - 1
            If (strnum = ComboBoxCom2.Items.Item(x)) Then indexselected = x
        Next
        ComboBoxCom2.SelectedIndex = indexselected

        ComboBoxLX200baud.SelectedIndex = My.Settings.LX200baud
        ComboBoxLX200mode.SelectedIndex = My.Settings.LX200mode
        TextBoxLX200firmware.Text = My.Settings.LX200firmware
        TextBoxGTOCPfirmware.Text = UCase(My.Settings.APversion)
        CheckBoxFSD.Checked = My.Settings.FixedSiderealTime
        TextBoxFSD.Text = My.Settings.FixedSiderealTimeValue

        hour = TextBoxFSD.Text 'calculate sidereal time
        ' Parses HH:MM:SS.S by fixed character positions. VB converts the strings to numbers here.
        ' For example, "12:34:56.7" gives 12 + 34/60 + 56/3600 + 7/36000 ≈ 12.5824 hours.
        ST = Mid(hour, 1, 2) + Mid(hour, 4, 2) / 60 + Mid(hour, 7, 2) / 3600 + Mid(hour, 10, 1) / 36000

        NumUpDownRespDelay.Value = My.Settings.RespDelay

        CheckBoxAGF.Checked = My.Settings.AGFdomeEm
        If CheckBoxAGF.Checked Then LabelAGF.Visible = True
        CheckBoxComPort2AGF.Checked = My.Settings.ComPort2AGF

        CheckBoxML.Checked = My.Settings.MLfocusEm
        If CheckBoxML.Checked Then LabelML.Visible = True

        InputBoxText = GroupBoxInput.Text & " = "
        OutputBoxText = GroupBoxOutput.Text & " = "

        ' Filled from index 1; element 0 is left unset.
        LX200_mode(1) = "A"
        LX200_mode(2) = "L"
        LX200_mode(3) = "P"

        Autostar_Object_Top = " Select Item:     Object         #"

        Autostar_Sim = " Simulated        Astro          #"
        Autostar_Object = Autostar_Object_Top

        Download = False
        AP_Long = My.Settings.APlong
        CheckBoxAP_Long.Checked = AP_Long
        CheckBoxAutoAlAz.Checked = My.Settings.AltAzAuto

        ' Any stored pier side other than East or West is rewritten to Auto in the settings, so
        ' exactly one radio button on FormShow ends up checked.
        If (My.Settings.PierSide <> "East") And (My.Settings.PierSide <> "West") Then My.Settings.PierSide = "Auto"
        If My.Settings.PierSide = "West" Then
            AP_SOP = "West"
            FormShow.RadioButtonWest.Checked = True
        End If
        If My.Settings.PierSide = "East" Then
            AP_SOP = "East"
            FormShow.RadioButtonEast.Checked = True
        End If
        If My.Settings.PierSide = "Auto" Then FormShow.RadioButtonAuto.Checked = True

        LX200_dec = My.Settings.DEC
        LX200_ra = My.Settings.RA
        LX200_alt = My.Settings.AL
        LX200_az = My.Settings.AZ
        ' Default replies carry the trailing '#' that LX200 responses end with. The local time
        ' has none: :Ga# and :GL# add it.
        LX200_currentdate = "2/18/21#"
        LX200_localtime = "9:15:30"
        LX200_UTCoffset = "+04#"
        LX200_lat = My.Settings.LAT
        LX200_lon = My.Settings.LON
        LX200_tracking_rate = "60.0#"
        LX200_brighter_limit = "-01.0#"
        LX200_fainter_limit = "+12.0#"
        LX200_calendar_format = "24#"
        LX200_field_dia = "100#"
        LX200_high_limit = "90*#"
        LX200_low_limit = "+00#"
        LX200_larger_size_limit = "300'#"
        LX200_smaller_size_limit = "020'#"

        LX200_site1 = "Emulator site 1"
        LX200_site2 = "Emulator site 2"
        LX200_site3 = "Emulator site 3"
        LX200_site4 = "Emulator site 4"
        LX200_meridian_offset = "00:00:00.0#"

        ' The live sidereal time is fetched only when the fixed value is not in use.
        If (CheckBoxFSD.Checked = False) Then Call GetSiderealTime()
        StatusLabel.Text = ""
    End Sub

    Private Sub ButtonExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonExit.Click
        Dim buttonpressed As String = ""
        ' The DialogResult is stored as its numeric text and compared numerically below;
        ' DialogResult and MsgBoxResult share the values Yes=6, No=7 and Cancel=2.
        buttonpressed = MessageBox.Show("Save settings?", "APGOT & LX200 Emulator", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

        Select Case buttonpressed
            Case MsgBoxResult.Yes
                SaveSettings()
                If SerialPort1.IsOpen Then SerialPort1.Close()
                If SerialPort2.IsOpen Then SerialPort2.Close()
                ' Application.Exit still raises FormClosing. Setting the flag first stops that
                ' handler from saving again after Yes, or from saving at all after No.
                ExitButtonPressed = True
                Application.Exit()
            Case MsgBoxResult.No
                If SerialPort1.IsOpen Then SerialPort1.Close()
                If SerialPort2.IsOpen Then SerialPort2.Close()
                ExitButtonPressed = True
                Application.Exit()
            ' Cancel does nothing, so the form stays open.
            Case MsgBoxResult.Cancel
        End Select
    End Sub

    Private Sub FormMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing the window any other way, for example with the title-bar button, saves settings
        ' without asking.
        If ExitButtonPressed = False Then SaveSettings()
    End Sub

End Class
