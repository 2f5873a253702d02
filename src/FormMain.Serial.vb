' Serial I/O for a form that answers text commands arriving on one or two serial ports.
' ButtonConnect opens or closes the ports. Each DataReceived handler reads waiting text and
' appends it on the window's thread to Indata or Indata2. Timer ticks pass the text to
' CheckBuffer; the port 2 tick first swaps its buffer into Indata and InBufLen, so CheckBuffer
' only ever reads those. LastComPortRcv records which port is being served, and LX200_Send uses it
' to write Outdata to that port and log the exchange. The rest saves settings, lists COM ports
' through WMI, converts text to hex, loads sample positions and shows them in FormShow.
Option Explicit On

Imports System.Threading
Imports System.Text
Imports System.Management
Imports Microsoft.VisualBasic

Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    ' Global Variables

    Private Sub SaveSettings() ' Save the current settings
        With My.Settings
            ' Both combo boxes need a selection here, because indexing Items with SelectedIndex -1
            ' throws.
            .ComPort = CStr(ComboBoxCom.Items(ComboBoxCom.SelectedIndex))
            .ComPort2 = CStr(ComboBoxCom2.Items(ComboBoxCom2.SelectedIndex))
            .APversion = UCase(TextBoxGTOCPfirmware.Text)
            .LX200firmware = TextBoxLX200firmware.Text
            .FixedSiderealTime = CheckBoxFSD.Checked
            .FixedSiderealTimeValue = TextBoxFSD.Text

            .DEC = LX200_dec
            .RA = LX200_ra
            .AL = LX200_alt
            .AZ = LX200_az
            .LAT = LX200_lat
            .LON = LX200_lon
            .RespDelay = CInt(NumUpDownRespDelay.Value)
            .AGFdomeEm = CheckBoxAGF.Checked
            .MLfocusEm = CheckBoxML.Checked
            .ComPort2AGF = CheckBoxComPort2AGF.Checked

            .APlong = AP_Long
            .AltAzAuto = CheckBoxAutoAlAz.Checked
            .NeedUpgrade = False

            ' Stored as FormMain_Load reads it: "Auto" while the position window's Auto button is
            ' checked, else the side in AP_SOP.
            If FormShow.RadioButtonAuto.Checked Then
                .PierSide = "Auto"
            ElseIf AP_SOP = "West" Then
                .PierSide = "West"
            Else
                .PierSide = "East"
            End If

            ' Everything assigned above is written to the user settings file only by this call.
            .Save()
        End With
    End Sub

    ''' <summary>
    ''' The click toggles the connection: it opens the ports while SerialPort1 is closed and closes
    ''' them otherwise.
    ''' </summary>
    Private Sub ButtonConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonConnect.Click
        Dim ComPort As String
        Dim ComPort2 As String

        ' Items look like "COM3     USB Serial Port", as built by GetComPorts, so the first six
        ' characters trimmed give "COM3". A "None" item comes through as "None", which is what
        ' turns port 2 off.
        ComPort = Trim(Microsoft.VisualBasic.Left(CStr(ComboBoxCom.Items(ComboBoxCom.SelectedIndex)), 6))
        ComPort2 = Trim(Microsoft.VisualBasic.Left(CStr(ComboBoxCom2.Items(ComboBoxCom2.SelectedIndex)), 6))

        ' Use selected com port if not already connected
        If SerialPort1.IsOpen = False Then
            SerialPort1.PortName = ComPort
            SerialPort1.BaudRate = CInt(Baud)
            SerialPort2.PortName = ComPort2
            SerialPort2.BaudRate = CInt(Baud)
            StatusLabel.Text = "Opening " & SerialPort1.PortName
            ' This lets the status text repaint before Open, which can take a while.
            Application.DoEvents()

            ' An exception from either Open jumps to OpenError, which only shows the message. If
            ' port 1 opened and port 2 failed, port 1 stays open, so the next click takes the
            ' close branch.
            On Error GoTo OpenError

            ' Open the selected com ports
            Indata = ""
            ' Indata is emptied first so that text left from an earlier session is not parsed.
            SerialPort1.Open()

            ' Open com port #2
            If ComPort2 <> "None" Then
                Indata2 = ""
                StatusLabel.Text = "Opening " & SerialPort1.PortName & ", " & SerialPort2.PortName
                SerialPort2.Open()
                ' The port 2 timer runs only while port 2 is open; the close branch stops it
                ' again.
                TimerCheckBuffer2.Enabled = True
            End If

            ' Disable selection of com ports
            ButtonConnect.Text = "Stop"
            ButtonSend.Enabled = True
            TimerCheckBuffer.Enabled = True

            If SerialPort2.IsOpen = False Then
                StatusLabel.Text = "Connected " & SerialPort1.PortName
            Else
                StatusLabel.Text = "Connected " & SerialPort1.PortName & ", " & SerialPort2.PortName
            End If
        Else
            ' Disable the timer
            TimerCheckBuffer.Enabled = False
            StatusLabel.Text = "Closing " & SerialPort1.PortName
            Application.DoEvents()

            On Error GoTo CloseError

            ' Close the com port
            SerialPort1.Close()
            ' Port 2 is closed only when it was opened, since "None" leaves it closed.
            If SerialPort2.IsOpen Then
                TimerCheckBuffer2.Enabled = False
                SerialPort2.Close()
            End If
            ButtonSend.Enabled = False

            ' Enable selection of com ports
            ButtonConnect.Text = "Start"
            StatusLabel.Text = "Disconnected " & SerialPort1.PortName & ", " & SerialPort2.PortName
            ' Closing while Download is set reports the download as aborted and clears the flag.
            If Download Then
                StatusLabel.Text = "Download aborted"
                Download = False
            End If
            AP_Long = False
            CheckBoxAP_Long.Checked = AP_Long
            LabelGARVITOR.Text = ""
        End If

        Exit Sub

CloseError:
        StatusLabel.Text = Err.Description
        Exit Sub

OpenError:
        StatusLabel.Text = Err.Description
    End Sub

    Private Sub ComboBoxLX200baud_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As EventArgs) Handles ComboBoxLX200baud.SelectedIndexChanged
        ' Baud holds the item text as a Long, so every item must be numeric; ButtonConnect reads
        ' it when it opens the ports.
        Baud = CLng(ComboBoxLX200baud.Items(ComboBoxLX200baud.SelectedIndex))
    End Sub

    Private Sub ButtonHexClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonHexClear.Click
        LX200_command = ""
        TextBoxCommand.Text = ""
    End Sub

    Private Sub ButtonHex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonHex.Click
        Dim X, L, Code As Integer
        Dim H As String
        If TextBoxCommand.Text = "" Then Exit Sub
        ' DataAscii is not empty only while the box shows hex, and it holds the original text to
        ' restore.
        If DataAscii <> "" Then  ' Convert to ASCII from hex
            TextBoxCommand.Text = DataAscii
            DataAscii = ""
            ButtonHex.Text = "Hex"
            ToolTip1.SetToolTip(ButtonHex, "Convert to hex")
        Else
            ' Keep the entered command as ASCII and show it as hex
            DataAscii = TextBoxCommand.Text

            H = "Hex: "
            L = Len(DataAscii)
            For X = 1 To L
                ' For example ":GR#" becomes "Hex: 3A 47 52 23 ". Hex adds no zero padding, so
                ' character 10 shows as "A".
                Code = Asc(Mid(DataAscii, X, 1))
                H = H & Hex(Code) & " "
            Next X
            TextBoxCommand.Text = H
            ButtonHex.Text = "Ascii"
            ToolTip1.SetToolTip(ButtonHex, "Convert to ascii")
        End If
    End Sub

    Private Sub ButtonSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSend.Click
        ' The command column logs "<Send>". The reply goes to whichever port LastComPortRcv names,
        ' which is the port that last had a timer tick.
        LX200_command = "<Send>"
        Outdata = TextBoxSend.Text
        LX200_Send()
    End Sub

    Private Sub SerialPort1_DataReceived(ByVal sender As System.Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        ' DataReceived runs on a thread of the port's own. What it reads is added on the window's
        ' thread, where the timers take the buffers and swap them.
        Dim Count As Integer = SerialPort1.BytesToRead, Received As String = SerialPort1.ReadExisting
        BeginInvoke(Sub()
                        InBufLen = Count
                        StatusLabel.Text = "DataReceived " & CStr(InBufLen)
                        Indata = Indata & Received
                    End Sub)
    End Sub

    Private Sub SerialPort2_DataReceived(ByVal sender As System.Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort2.DataReceived
        Dim Count As Integer = SerialPort2.BytesToRead, Received As String = SerialPort2.ReadExisting
        BeginInvoke(Sub()
                        InBufLen2 = Count
                        StatusLabel.Text = "DataReceived2 " & CStr(InBufLen2)
                        Indata2 = Indata2 & Received
                    End Sub)
    End Sub

    ''' <summary>
    ''' With CheckBoxNoOutput set, nothing is logged or written, LX200_command keeps its text and
    ''' RespSent is not set.
    ''' </summary>
    Private Sub LX200_Send()

        If CheckBoxNoOutput.Checked Then Exit Sub

        ' Wait for Response Delay time to elapse
        If NumUpDownRespDelay.Value > 0 Then
            ' The delay is in milliseconds and runs on the window's thread, so the form stops
            ' responding for that time.
            Thread.Sleep(CInt(NumUpDownRespDelay.Value))
        End If

        ' Send response based on which port the command was received
        Select Case LastComPortRcv
            Case 1  ' send out on port #1
                ListBoxInput.Items.Add(LX200_command)
                ' InCount equals the number of rows before the Add, so it is the index of the new
                ' row. For example, with 3 rows InCount is 3 and the new row sits at index 3.
                ListBoxInput.SelectedIndex = CInt(InCount)
                SerialPort1.Write(Outdata)
                ListBoxOutput.Items.Add(Outdata)
            Case 2  ' send out on port #2
                ListBoxInput.Items.Add("(2) " & LX200_command)
                ListBoxInput.SelectedIndex = CInt(InCount)
                SerialPort2.Write(Outdata)
                ListBoxOutput.Items.Add("(2) " & Outdata)
        End Select

        ScrollListBox(1)
        LX200_command = ""
        RespSent = True

    End Sub

    ''' <summary>
    ''' InCount and RespCount must stay equal to the row counts of the two lists, or the
    ''' SelectedIndex assignments below throw. ButtonClear resets the lists and the counts together.
    ''' </summary>
    Private Sub ScrollListBox(ByVal Cnt As Integer)

        ' Increment received/sent command counts
        InCount = InCount + Cnt
        GroupBoxInput.Text = InputBoxText & CStr(InCount)
        RespCount = RespCount + Cnt

        ListBoxInput.SelectedIndex = CInt(InCount - 1)
        ListBoxOutput.SelectedIndex = CInt(RespCount - 1)
        GroupBoxOutput.Text = OutputBoxText & CStr(RespCount)

    End Sub

    Private Sub Remove_Space()
        ' Remove extra space. Some programs send ':GR #' instead of ':GR#'
        If Mid(LX200_command, Beg + 3, 1) = " " Then
            I = 4
        End If
    End Sub

    Private Sub ButtonAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAbout.Click
        FormAbout.Show() ' Open the popup About window
    End Sub

    Private Sub GetComPorts()
        Dim I, J As Integer
        Dim Results As ManagementObjectCollection
        Dim Searcher As ManagementObjectSearcher
        Dim Str, PortName As String
        Dim Mngobj As ManagementObject

        Try
            ' Win32_PnPEntity lists every Plug and Play device, and only names containing "(COM"
            ' are kept.
            Searcher = New ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_PnPEntity")
            Results = Searcher.Get()

            For Each Mngobj In Results
                Str = CStr(Mngobj.GetPropertyValue("Name"))
                I = InStr(Str, "(COM")
                ' A device whose Status is not "OK" gets I = 0, so it is skipped.
                If Mngobj.GetPropertyValue("Status") <> "OK" Then I = 0
                If I > 0 Then
                    J = InStr(I, Str, ")")
                    PortName = Mid$(Str, I + 1, J - I - 1)
                    ' "USB Serial Port (COM3)" gives "COM3", five spaces, then the name without "
                    ' (". This is the layout that ButtonConnect cuts back to the port name.
                    PortName = PortName & "     " & Mid$(Str, 1, I - 2)
                    SerialPortNameList.Add(PortName)
                End If
            Next

            ' Sort the list
            SerialPortNameList.Sort()
        Catch ex As Exception
            StatusLabel.Text = ex.Message
        End Try

    End Sub

    ''
    '' Returns a suitable DropDownWidth for the ComboBox by iterating through its items
    ''
    Private Function GetLongestItemWidth(ByVal combo As ComboBox) As Integer
        ' The 1x1 bitmap exists only to provide a Graphics object for MeasureString. Every item
        ' must be a String for the loop below.
        Dim Canvas As New Bitmap(1, 1)
        Dim g As Graphics = Graphics.FromImage(Canvas)
        Dim maxWidth As Integer

        For Each item As String In combo.Items
            Dim itemWidth = CInt(g.MeasureString(item, combo.Font).Width)
            If (itemWidth > maxWidth) Then maxWidth = itemWidth
        Next
        g.Dispose()
        Canvas.Dispose()

        ' set widths adding space for vertical scroll bar if required
        If (combo.Items.Count > combo.MaxDropDownItems) Then maxWidth += System.Windows.Forms.SystemInformation.VerticalScrollBarWidth
        Return maxWidth
    End Function


    Private Sub ButtonClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClear.Click
        ListBoxInput.Items.Clear()
        ListBoxOutput.Items.Clear()
        InCount = 0
        RespCount = 0
        GroupBoxInput.Text = InputBoxText & CStr(InCount)
        GroupBoxOutput.Text = OutputBoxText & CStr(RespCount)
        ' Clearing the log also clears TimeSet and DateSet.
        TimeSet = False
        DateSet = False
    End Sub

    Private Sub ButtonReal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReal.Click
        ' These are fixed sample values in the LX200 reply text form, each ending in "#".
        LX200_ra = "14:06:11.0#"
        LX200_dec = "+11*00:00#"
        LX200_alt = "+62*38:47#"
        LX200_az = "+181*07:59#"
        LX200_lat = "+38*55:33#"
        LX200_lon = "+076*55:33#"
        TextBoxFSD.Text = "14:07:53.0"
        StatusLabel.Text = "Real values set"
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Display Data in the FormShow window
        FormShow.MaskedTextBoxRA.Text = Mid(LX200_ra, 1, LX200_ra.Length - 1)
        FormShow.MaskedTextBoxDEC.Text = Mid(LX200_dec, 1, LX200_dec.Length - 1)
        FormShow.MaskedTextBoxALT.Text = Mid(LX200_alt, 1, LX200_alt.Length - 1)
        FormShow.MaskedTextBoxLat.Text = Mid(LX200_lat, 1, LX200_lat.Length - 1)
        FormShow.MaskedTextBoxLon.Text = Mid(LX200_lon, 1, LX200_lon.Length - 1)
        ' A two-digit azimuth such as "+81*07:59#" (10 characters) becomes "+081*07:59", so it
        ' matches the three-digit form "+181*07:59" that an 11-character value produces.
        If LX200_az.Length < 11 Then
            FormShow.MaskedTextBoxAZ.Text = "+0" + Mid(LX200_az, 2, LX200_az.Length - 2)
        Else
            FormShow.MaskedTextBoxAZ.Text = Mid(LX200_az, 1, LX200_az.Length - 1)
        End If
        FormShow.MaskedTextBoxSD.Text = TextBoxFSD.Text
        ' Any AP_SOP other than "East" unchecks the East button.
        If AP_SOP = "East" Then
            FormShow.RadioButtonEast.Checked = True
        Else
            FormShow.RadioButtonEast.Checked = False
        End If
        FormShow.Show()
    End Sub

    Private Sub TimerCheckBuffer_Tick(ByVal sender As System.Object, ByVal e As EventArgs) Handles TimerCheckBuffer.Tick
        ' Check for data received from com port #1
        If InBufLen >= 0 Then
            LastComPortRcv = 1
            ' Input data was detected on com port #1, process it
            CheckBuffer()
        End If
    End Sub

    Private Sub TimerCheckBuffer2_Tick(ByVal sender As System.Object, ByVal e As EventArgs) Handles TimerCheckBuffer2.Tick
        ' Check for data received from com port #2
        If InBufLen2 >= 0 Then
            Dim temp As String
            Dim tempLen As Integer

            ' Port 1's buffer is set aside and port 2's is loaded into Indata and InBufLen,
            ' because CheckBuffer works only on those. DataReceived appends also run on this
            ' thread, so none can land during the swap.
            temp = Indata
            tempLen = InBufLen
            Indata = Indata2
            InBufLen = InBufLen2

            LastComPortRcv = 2
            ' Input data was detected on com port #2, process it
            CheckBuffer()

            ' Whatever CheckBuffer left unprocessed goes back to Indata2, and port 1's buffer and
            ' length are restored.
            Indata2 = Indata
            InBufLen2 = Indata2.Length
            Indata = temp
            InBufLen = tempLen
        End If
    End Sub

    ' Mono's SerialPort never raises DataReceived on Linux, so under Mono the buffer timers hand
    ' each open port's waiting bytes to the DataReceived handlers.
    Private Sub TimerCheckBuffer_MonoRead(ByVal sender As System.Object, ByVal e As EventArgs) Handles TimerCheckBuffer.Tick
        ' Type.GetType finds "Mono.Runtime" only under Mono. The handler ignores its event
        ' argument, so Nothing is enough, and its BeginInvoke delivers the text on a later
        ' message, not during this tick.
        If Type.GetType("Mono.Runtime") IsNot Nothing AndAlso SerialPort1.IsOpen AndAlso SerialPort1.BytesToRead > 0 Then SerialPort1_DataReceived(SerialPort1, Nothing)
    End Sub

    Private Sub TimerCheckBuffer2_MonoRead(ByVal sender As System.Object, ByVal e As EventArgs) Handles TimerCheckBuffer2.Tick
        If Type.GetType("Mono.Runtime") IsNot Nothing AndAlso SerialPort2.IsOpen AndAlso SerialPort2.BytesToRead > 0 Then SerialPort2_DataReceived(SerialPort2, Nothing)
    End Sub

End Class
