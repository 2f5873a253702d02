' Declares the main window's controls and the form-level state shared across the form: two serial
' ports, two buffer-check timers, input and output list boxes, and many LX200 and AP values held
' as strings. The constructor builds the controls. Two private helpers keep VB string slicing
' reachable inside the form, and Dispose releases the designer's component container.
Imports System.Threading
Imports ASCOM
Imports System.IO.Ports
Imports ASCOM.Astrometry.NOVAS
Imports ASCOM.Utilities
Imports Microsoft.VisualBasic
Imports Microsoft.Win32.Registry
Imports System.Diagnostics
Imports System.Text

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to this port's events; SerialPort raises DataReceived
    ''' on a thread-pool thread, so handlers must marshal back before touching these controls.
    ''' </summary>
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents ButtonExit As System.Windows.Forms.Button
    Friend WithEvents ButtonConnect As System.Windows.Forms.Button
    Friend WithEvents ComboBoxCom As System.Windows.Forms.ComboBox
    Friend WithEvents Status As System.Windows.Forms.StatusStrip
    Friend WithEvents StatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LabelGARVITOR As System.Windows.Forms.Label
    Friend WithEvents ComboBoxLX200mode As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxLX200baud As System.Windows.Forms.ComboBox
    Friend WithEvents TextBoxLX200firmware As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonHex As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxCommand As System.Windows.Forms.TextBox
    Friend WithEvents ButtonHexClear As System.Windows.Forms.Button
    Friend WithEvents ButtonSend As System.Windows.Forms.Button
    Friend WithEvents TextBoxSend As System.Windows.Forms.TextBox
    Friend WithEvents GroupBoxInput As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxOutput As System.Windows.Forms.GroupBox
    Friend WithEvents ListBoxInput As System.Windows.Forms.ListBox
    Friend WithEvents ListBoxOutput As System.Windows.Forms.ListBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ButtonAbout As System.Windows.Forms.Button
    Friend WithEvents ButtonClear As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBoxGTOCPfirmware As System.Windows.Forms.TextBox
    Friend WithEvents TextBoxFSD As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxFSD As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonReal As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    ''' <summary>
    ''' A Windows.Forms.Timer raises Tick on the UI thread, so its handler can read controls
    ''' directly, unlike the serial-port events.
    ''' </summary>
    Friend WithEvents TimerCheckBuffer As System.Windows.Forms.Timer
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal bounded by the control's Minimum and Maximum, so any code
    ''' reading it gets a value already clamped to that range.
    ''' </summary>
    Friend WithEvents NumUpDownRespDelay As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxNoOutput As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A second port, independent of SerialPort1, with its own event handlers and its own selector
    ''' ComboBoxCom2.
    ''' </summary>
    Friend WithEvents SerialPort2 As System.IO.Ports.SerialPort
    Friend WithEvents ComboBoxCom2 As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBoxAGF As System.Windows.Forms.CheckBox
    Friend WithEvents LabelAGF As System.Windows.Forms.Label
    Friend WithEvents CheckBoxAP_Long As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxML As System.Windows.Forms.CheckBox
    Friend WithEvents LabelML As System.Windows.Forms.Label
    Friend WithEvents ButtonSTnow As System.Windows.Forms.Button
    ''' <summary>
    ''' Companion timer to TimerCheckBuffer, kept separate so each port's buffer can be polled on
    ''' its own schedule.
    ''' </summary>
    Friend WithEvents TimerCheckBuffer2 As System.Windows.Forms.Timer
    Friend WithEvents CheckBoxComPort2AGF As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxAutoAlAz As System.Windows.Forms.CheckBox
    Friend WithEvents LabelCP4 As System.Windows.Forms.Label
    Friend WithEvents LabelCP3 As System.Windows.Forms.Label

    'serial port
    Dim Ports As String() = SerialPort.GetPortNames()
    ''' <summary>
    ''' Holds a chosen port name as text, separate from the Ports array captured once by
    ''' GetPortNames when the form is built; ports plugged in later are not in that array.
    ''' </summary>
    Dim ComPort As String
    'ASCOM Util
    Private utilities As Util
    ''' <summary>
    ''' Constructed by the field initializer as the form is built, while utilities above stays
    ''' Nothing until assigned.
    ''' </summary>
    Private utl As New Util 'ASCOM.Utilities.Util

    'constants for mount's operations
    Public Const V As String = "Version 15.0"
    Public Const V_D As String = "2-May-2024"
    Private Port As Integer
    Private Port2 As Integer
    Dim Baud As Long
    ''' <summary>
    ''' Starts at 1, so before anything is received the last-receiving port is taken to be
    ''' SerialPort1.
    ''' </summary>
    Dim LastComPortRcv As Integer = 1 'Initialize on real serial port1
    Dim Download As Boolean
    Dim Download_1st_write As Boolean
    Dim Download_1st_read As Boolean
    Dim Download_1st_erase As Boolean
    Dim Download_count As Long
    Dim ComLast As Integer
    Dim Indata As String
    Dim Indata2 As String
    Dim LX200_command As String
    Dim Cmd2 As String
    Dim Outdata As String
    Dim InCount As Long
    Dim RespCount As Long
    Dim InBufLen As Integer
    Dim InBufLen2 As Integer
    Dim StartStop As Boolean             'start-stop flag button status
    Dim DataAscii As String             'data input received converted to AscII
    'communication lx-200 mount's variables
    Dim LX200_mode(3) As String
    Public LX200_dec As String
    Public LX200_ra As String
    Public LX200_alt As String
    Public LX200_az As String
    Dim LX200_currentdate As String
    Dim LX200_localtime As String
    Dim LX200_UTCoffset As String
    Public LX200_lat As String
    Public LX200_lon As String
    Dim LX200_sideraltime As String
    Dim LX200_tracking_rate As String
    Dim LX200_brighter_limit As String
    Dim LX200_fainter_limit As String
    Dim LX200_calendar_format As String
    Dim LX200_field_dia As String
    Dim LX200_high_limit As String
    Dim LX200_low_limit As String
    Dim LX200_larger_size_limit As String
    Dim LX200_smaller_size_limit As String
    Dim LX200_site1 As String
    Dim LX200_site2 As String
    Dim LX200_site3 As String
    Dim LX200_site4 As String
    Dim LX200_meridian_offset As String
    'Variables PulseGuide
    Dim PulseGuide1 As String = "30#"
    ''' <summary>
    ''' Each PulseGuide value already carries the trailing '#' that terminates LX200 replies, so it
    ''' can be sent as-is without appending one.
    ''' </summary>
    Dim PulseGuide2 As String = "90#"
    Dim PulseGuide3 As String = "225#"
    Dim PulseGuide4 As String = "115200#"
    Dim PulseGuide5 As String = "0#"
    Dim PulseGuide6 As String = "0#"
    'AP cp4 variables
    Dim CP4ip As String = "0.0.0.0#" 'IP address
    'AP ML
    Dim ML1pos As String = "8000"
    ''' <summary>
    ''' ML values are kept as fixed-width text rather than numbers; "FF" shows they hold hex digits,
    ''' so a change must keep the same width and digit set.
    ''' </summary>
    Dim ML2pos As String = "8000"
    Dim ML1step As String = "FF"
    Dim ML2step As String = "FF"

    Dim ML1speed As String = "08"
    Dim ML2speed As String = "10"
    Dim ML1npos As String = "8500"
    Dim ML2npos As String = "7500"
    Dim ML1temp As String = "0030"
    Dim ML2temp As String = "0030"

    Dim AP_GTO_Text As String

    ''' <summary>
    ''' Public, so other classes can read and set it as well as this form.
    ''' </summary>
    Public AP_SOP As String  'AP use in SerialPort1_DataReceived

    Public SiderealTime As String = "" 'Sidereal time ACP use

    ''' <summary>
    ''' Starting value in decimal degrees, held as a Double so the fraction is kept.
    ''' </summary>
    Dim SiteLongitude As Double = -76.9258
    Dim AP_Long As Boolean

    Dim AP_Version As String

    'AP common variables
    Dim Beg As Integer
    Dim I As Integer

    ''' <summary>
    ''' Starts False, so no response counts as sent until code sets it.
    ''' </summary>
    Dim RespSent As Boolean = False

    ''' <summary>
    ''' Created empty with the form, so code can call Add on it without a null check.
    ''' </summary>
    Dim SerialPortNameList As New List(Of String)
    Dim Autostar_Object As String 'Autostar output to transfer received commands

    Dim Autostar_Object_Top As String 'Autostar top level status, 1 connected

    Dim Autostar_Sim As String 'Set connection with simulator

    Dim InputBoxText As String  'Autostar input text box
    Dim OutputBoxText As String 'Autostar output text box

    'AP Controls Variables
    Dim ExitButtonPressed As Boolean = False
    Dim TimeSet As Boolean = False
    Dim DateSet As Boolean = False
    Dim SlewRD As Boolean = False
    Dim SlewAA As Boolean = False
    Dim Deg As Single
    Dim DegSign As String = ""
    Dim M As Double
    Dim S As Double
    Dim SS As Double
    Dim LAT As Double
    Dim LON As Double
    Dim Alt As Double
    Dim Az As Double
    Dim RA As Double
    Dim LST As Double
    Dim DEC As Double
    Dim ST As Double

    ''' <summary>
    ''' InitializeComponent must run before any control field is used; until it runs every
    ''' WithEvents control above is Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ' Inside the form, Left and Right name its position properties; these hand the string calls on.
    Private Shadows Function Left(ByVal str As String, ByVal length As Integer) As String
        ' Strings.Left returns the whole string when length is longer than it, "" for Nothing, and
        ' throws on a negative length; e.g. Left("12:34:56#", 2) gives "12".
        Return Strings.Left(str, length)
    End Function

    Private Shadows Function Right(ByVal str As String, ByVal length As Integer) As String
        ' Strings.Right takes from the end; e.g. Right("12:34:56#", 1) gives "#", a quick test for
        ' the LX200 terminator.
        Return Strings.Right(str, length)
    End Function

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components can be Nothing when the designer created nothing needing disposal, and
        ' disposing is False on the finalizer path, where managed objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call runs whether or not components existed, so the form's own window handle is
        ' always released.
        MyBase.Dispose(disposing)
    End Sub
End Class
