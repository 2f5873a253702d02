Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.ButtonExit = New System.Windows.Forms.Button()
        Me.ButtonConnect = New System.Windows.Forms.Button()
        Me.ComboBoxCom = New System.Windows.Forms.ComboBox()
        Me.Status = New System.Windows.Forms.StatusStrip()
        Me.StatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBoxLX200firmware = New System.Windows.Forms.TextBox()
        Me.ComboBoxLX200mode = New System.Windows.Forms.ComboBox()
        Me.ComboBoxLX200baud = New System.Windows.Forms.ComboBox()
        Me.LabelGARVITOR = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.TextBoxCommand = New System.Windows.Forms.TextBox()
        Me.ButtonHexClear = New System.Windows.Forms.Button()
        Me.ButtonHex = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ButtonSend = New System.Windows.Forms.Button()
        Me.TextBoxSend = New System.Windows.Forms.TextBox()
        Me.GroupBoxInput = New System.Windows.Forms.GroupBox()
        Me.ListBoxInput = New System.Windows.Forms.ListBox()
        Me.GroupBoxOutput = New System.Windows.Forms.GroupBox()
        Me.ButtonClear = New System.Windows.Forms.Button()
        Me.ListBoxOutput = New System.Windows.Forms.ListBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ButtonAbout = New System.Windows.Forms.Button()
        Me.TextBoxGTOCPfirmware = New System.Windows.Forms.TextBox()
        Me.ButtonReal = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.NumUpDownRespDelay = New System.Windows.Forms.NumericUpDown()
        Me.CheckBoxNoOutput = New System.Windows.Forms.CheckBox()
        Me.CheckBoxAGF = New System.Windows.Forms.CheckBox()
        Me.CheckBoxAP_Long = New System.Windows.Forms.CheckBox()
        Me.CheckBoxML = New System.Windows.Forms.CheckBox()
        Me.ButtonSTnow = New System.Windows.Forms.Button()
        Me.CheckBoxComPort2AGF = New System.Windows.Forms.CheckBox()
        Me.CheckBoxAutoAlAz = New System.Windows.Forms.CheckBox()
        Me.CheckBoxFSD = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.TextBoxFSD = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TimerCheckBuffer = New System.Windows.Forms.Timer(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SerialPort2 = New System.IO.Ports.SerialPort(Me.components)
        Me.ComboBoxCom2 = New System.Windows.Forms.ComboBox()
        Me.LabelAGF = New System.Windows.Forms.Label()
        Me.LabelML = New System.Windows.Forms.Label()
        Me.TimerCheckBuffer2 = New System.Windows.Forms.Timer(Me.components)
        Me.LabelCP3 = New System.Windows.Forms.Label()
        Me.LabelCP4 = New System.Windows.Forms.Label()
        Me.Status.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBoxInput.SuspendLayout()
        Me.GroupBoxOutput.SuspendLayout()
        CType(Me.NumUpDownRespDelay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonExit
        '
        Me.ButtonExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonExit.Location = New System.Drawing.Point(378, 5)
        Me.ButtonExit.Name = "ButtonExit"
        Me.ButtonExit.Size = New System.Drawing.Size(68, 21)
        Me.ButtonExit.TabIndex = 0
        Me.ButtonExit.Text = "Exit"
        Me.ToolTip1.SetToolTip(Me.ButtonExit, "Ask to save and exit")
        Me.ButtonExit.UseVisualStyleBackColor = True
        '
        'ButtonConnect
        '
        Me.ButtonConnect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonConnect.Location = New System.Drawing.Point(10, 6)
        Me.ButtonConnect.Name = "ButtonConnect"
        Me.ButtonConnect.Size = New System.Drawing.Size(70, 21)
        Me.ButtonConnect.TabIndex = 1
        Me.ButtonConnect.Text = "Start"
        Me.ButtonConnect.UseVisualStyleBackColor = True
        '
        'ComboBoxCom
        '
        Me.ComboBoxCom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxCom.FormattingEnabled = True
        Me.ComboBoxCom.Location = New System.Drawing.Point(89, 6)
        Me.ComboBoxCom.Name = "ComboBoxCom"
        Me.ComboBoxCom.Size = New System.Drawing.Size(67, 21)
        Me.ComboBoxCom.TabIndex = 2
        '
        'Status
        '
        Me.Status.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel})
        Me.Status.Location = New System.Drawing.Point(0, 461)
        Me.Status.Name = "Status"
        Me.Status.Size = New System.Drawing.Size(456, 22)
        Me.Status.TabIndex = 3
        Me.Status.Text = "StatusStrip1"
        '
        'StatusLabel
        '
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(441, 17)
        Me.StatusLabel.Spring = True
        Me.StatusLabel.Text = "Ready"
        Me.StatusLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TextBoxLX200firmware)
        Me.GroupBox1.Controls.Add(Me.ComboBoxLX200mode)
        Me.GroupBox1.Controls.Add(Me.ComboBoxLX200baud)
        Me.GroupBox1.Location = New System.Drawing.Point(177, 34)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(116, 93)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Meade LX200"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Firmware"
        '
        'TextBoxLX200firmware
        '
        Me.TextBoxLX200firmware.Location = New System.Drawing.Point(61, 13)
        Me.TextBoxLX200firmware.Name = "TextBoxLX200firmware"
        Me.TextBoxLX200firmware.Size = New System.Drawing.Size(43, 20)
        Me.TextBoxLX200firmware.TabIndex = 2
        Me.TextBoxLX200firmware.Text = "4.1b"
        '
        'ComboBoxLX200mode
        '
        Me.ComboBoxLX200mode.FormattingEnabled = True
        Me.ComboBoxLX200mode.Items.AddRange(New Object() {"Alt-Az Mode", "Land Mode", "Polar Mode"})
        Me.ComboBoxLX200mode.Location = New System.Drawing.Point(18, 38)
        Me.ComboBoxLX200mode.Name = "ComboBoxLX200mode"
        Me.ComboBoxLX200mode.Size = New System.Drawing.Size(86, 21)
        Me.ComboBoxLX200mode.TabIndex = 1
        Me.ComboBoxLX200mode.Text = "Alt-Az Mode"
        '
        'ComboBoxLX200baud
        '
        Me.ComboBoxLX200baud.FormattingEnabled = True
        Me.ComboBoxLX200baud.Items.AddRange(New Object() {"115200", "57600", "38400", "28800", "19200", "14400", "9600", "4800", "2400", "1200"})
        Me.ComboBoxLX200baud.Location = New System.Drawing.Point(36, 65)
        Me.ComboBoxLX200baud.Name = "ComboBoxLX200baud"
        Me.ComboBoxLX200baud.Size = New System.Drawing.Size(68, 21)
        Me.ComboBoxLX200baud.TabIndex = 0
        Me.ComboBoxLX200baud.Text = "9600"
        '
        'LabelGARVITOR
        '
        Me.LabelGARVITOR.AutoSize = True
        Me.LabelGARVITOR.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelGARVITOR.ForeColor = System.Drawing.Color.CornflowerBlue
        Me.LabelGARVITOR.Location = New System.Drawing.Point(248, 10)
        Me.LabelGARVITOR.Name = "LabelGARVITOR"
        Me.LabelGARVITOR.Size = New System.Drawing.Size(109, 13)
        Me.LabelGARVITOR.TabIndex = 5
        Me.LabelGARVITOR.Text = "AP GTO RA Mode"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TextBoxCommand)
        Me.GroupBox2.Controls.Add(Me.ButtonHexClear)
        Me.GroupBox2.Controls.Add(Me.ButtonHex)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 177)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(441, 44)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Command input buffer"
        '
        'TextBoxCommand
        '
        Me.TextBoxCommand.Location = New System.Drawing.Point(6, 15)
        Me.TextBoxCommand.Name = "TextBoxCommand"
        Me.TextBoxCommand.Size = New System.Drawing.Size(314, 20)
        Me.TextBoxCommand.TabIndex = 2
        '
        'ButtonHexClear
        '
        Me.ButtonHexClear.Location = New System.Drawing.Point(380, 13)
        Me.ButtonHexClear.Name = "ButtonHexClear"
        Me.ButtonHexClear.Size = New System.Drawing.Size(48, 23)
        Me.ButtonHexClear.TabIndex = 1
        Me.ButtonHexClear.Text = "Clear"
        Me.ButtonHexClear.UseVisualStyleBackColor = True
        '
        'ButtonHex
        '
        Me.ButtonHex.Location = New System.Drawing.Point(326, 13)
        Me.ButtonHex.Name = "ButtonHex"
        Me.ButtonHex.Size = New System.Drawing.Size(48, 23)
        Me.ButtonHex.TabIndex = 0
        Me.ButtonHex.Text = "Hex"
        Me.ButtonHex.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ButtonSend)
        Me.GroupBox3.Controls.Add(Me.TextBoxSend)
        Me.GroupBox3.Location = New System.Drawing.Point(7, 227)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(439, 44)
        Me.GroupBox3.TabIndex = 7
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Response to send"
        '
        'ButtonSend
        '
        Me.ButtonSend.Enabled = False
        Me.ButtonSend.Location = New System.Drawing.Point(380, 13)
        Me.ButtonSend.Name = "ButtonSend"
        Me.ButtonSend.Size = New System.Drawing.Size(48, 23)
        Me.ButtonSend.TabIndex = 4
        Me.ButtonSend.Text = "Send"
        Me.ButtonSend.UseVisualStyleBackColor = True
        '
        'TextBoxSend
        '
        Me.TextBoxSend.Location = New System.Drawing.Point(6, 16)
        Me.TextBoxSend.Name = "TextBoxSend"
        Me.TextBoxSend.Size = New System.Drawing.Size(368, 20)
        Me.TextBoxSend.TabIndex = 3
        '
        'GroupBoxInput
        '
        Me.GroupBoxInput.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxInput.Controls.Add(Me.ListBoxInput)
        Me.GroupBoxInput.Location = New System.Drawing.Point(8, 277)
        Me.GroupBoxInput.Name = "GroupBoxInput"
        Me.GroupBoxInput.Size = New System.Drawing.Size(217, 181)
        Me.GroupBoxInput.TabIndex = 8
        Me.GroupBoxInput.TabStop = False
        Me.GroupBoxInput.Text = "Commands   (n) = decimal number"
        '
        'ListBoxInput
        '
        Me.ListBoxInput.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListBoxInput.FormattingEnabled = True
        Me.ListBoxInput.Location = New System.Drawing.Point(6, 21)
        Me.ListBoxInput.Name = "ListBoxInput"
        Me.ListBoxInput.Size = New System.Drawing.Size(205, 147)
        Me.ListBoxInput.TabIndex = 0
        '
        'GroupBoxOutput
        '
        Me.GroupBoxOutput.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBoxOutput.Controls.Add(Me.ButtonClear)
        Me.GroupBoxOutput.Controls.Add(Me.ListBoxOutput)
        Me.GroupBoxOutput.Location = New System.Drawing.Point(231, 277)
        Me.GroupBoxOutput.Name = "GroupBoxOutput"
        Me.GroupBoxOutput.Size = New System.Drawing.Size(217, 181)
        Me.GroupBoxOutput.TabIndex = 9
        Me.GroupBoxOutput.TabStop = False
        Me.GroupBoxOutput.Text = "Responses"
        '
        'ButtonClear
        '
        Me.ButtonClear.Location = New System.Drawing.Point(157, -1)
        Me.ButtonClear.Name = "ButtonClear"
        Me.ButtonClear.Size = New System.Drawing.Size(48, 21)
        Me.ButtonClear.TabIndex = 11
        Me.ButtonClear.Text = "Clear"
        Me.ToolTip1.SetToolTip(Me.ButtonClear, "Clear Commands & Responses")
        Me.ButtonClear.UseVisualStyleBackColor = True
        '
        'ListBoxOutput
        '
        Me.ListBoxOutput.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ListBoxOutput.FormattingEnabled = True
        Me.ListBoxOutput.Location = New System.Drawing.Point(6, 21)
        Me.ListBoxOutput.Name = "ListBoxOutput"
        Me.ListBoxOutput.Size = New System.Drawing.Size(205, 147)
        Me.ListBoxOutput.TabIndex = 1
        '
        'ButtonAbout
        '
        Me.ButtonAbout.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonAbout.Location = New System.Drawing.Point(378, 29)
        Me.ButtonAbout.Name = "ButtonAbout"
        Me.ButtonAbout.Size = New System.Drawing.Size(68, 21)
        Me.ButtonAbout.TabIndex = 10
        Me.ButtonAbout.Text = "About"
        Me.ToolTip1.SetToolTip(Me.ButtonAbout, "Show program info.")
        Me.ButtonAbout.UseVisualStyleBackColor = True
        '
        'TextBoxGTOCPfirmware
        '
        Me.TextBoxGTOCPfirmware.Location = New System.Drawing.Point(34, 15)
        Me.TextBoxGTOCPfirmware.Name = "TextBoxGTOCPfirmware"
        Me.TextBoxGTOCPfirmware.Size = New System.Drawing.Size(47, 20)
        Me.TextBoxGTOCPfirmware.TabIndex = 4
        Me.TextBoxGTOCPfirmware.Text = "V2"
        Me.ToolTip1.SetToolTip(Me.TextBoxGTOCPfirmware, "Microcontroller chip version (single capital letter) GTOCP2 = D , GTOCP3 = I")
        '
        'ButtonReal
        '
        Me.ButtonReal.Location = New System.Drawing.Point(314, 109)
        Me.ButtonReal.Name = "ButtonReal"
        Me.ButtonReal.Size = New System.Drawing.Size(121, 21)
        Me.ButtonReal.TabIndex = 12
        Me.ButtonReal.Text = "Set Real Position"
        Me.ToolTip1.SetToolTip(Me.ButtonReal, "Set emulator to a real fixed position and time")
        Me.ButtonReal.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(315, 82)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(121, 21)
        Me.Button1.TabIndex = 13
        Me.Button1.Text = "Show/Set Position"
        Me.ToolTip1.SetToolTip(Me.Button1, "Show current emulator position")
        Me.Button1.UseVisualStyleBackColor = True
        '
        'NumUpDownRespDelay
        '
        Me.NumUpDownRespDelay.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.NumUpDownRespDelay.Location = New System.Drawing.Point(396, 56)
        Me.NumUpDownRespDelay.Maximum = New Decimal(New Integer() {9000, 0, 0, 0})
        Me.NumUpDownRespDelay.Name = "NumUpDownRespDelay"
        Me.NumUpDownRespDelay.Size = New System.Drawing.Size(48, 20)
        Me.NumUpDownRespDelay.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.NumUpDownRespDelay, "Delay sending response in ms")
        '
        'CheckBoxNoOutput
        '
        Me.CheckBoxNoOutput.AutoSize = True
        Me.CheckBoxNoOutput.ForeColor = System.Drawing.Color.DarkRed
        Me.CheckBoxNoOutput.Location = New System.Drawing.Point(299, 37)
        Me.CheckBoxNoOutput.Name = "CheckBoxNoOutput"
        Me.CheckBoxNoOutput.Size = New System.Drawing.Size(73, 17)
        Me.CheckBoxNoOutput.TabIndex = 16
        Me.CheckBoxNoOutput.Text = "No output"
        Me.ToolTip1.SetToolTip(Me.CheckBoxNoOutput, "Stop sending responses to commands" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Use to debug timeouts to commands" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "sent to mount)")
        Me.CheckBoxNoOutput.UseVisualStyleBackColor = True
        '
        'CheckBoxAGF
        '
        Me.CheckBoxAGF.AutoSize = True
        Me.CheckBoxAGF.Location = New System.Drawing.Point(16, 132)
        Me.CheckBoxAGF.Name = "CheckBoxAGF"
        Me.CheckBoxAGF.Size = New System.Drawing.Size(125, 17)
        Me.CheckBoxAGF.TabIndex = 0
        Me.CheckBoxAGF.Text = "AGF Dome Controller"
        Me.ToolTip1.SetToolTip(Me.CheckBoxAGF, "Disables telescope mount emulation")
        Me.CheckBoxAGF.UseVisualStyleBackColor = True
        '
        'CheckBoxAP_Long
        '
        Me.CheckBoxAP_Long.AutoSize = True
        Me.CheckBoxAP_Long.Location = New System.Drawing.Point(340, 159)
        Me.CheckBoxAP_Long.Name = "CheckBoxAP_Long"
        Me.CheckBoxAP_Long.Size = New System.Drawing.Size(102, 17)
        Me.CheckBoxAP_Long.TabIndex = 19
        Me.CheckBoxAP_Long.Text = "AP Long Format"
        Me.ToolTip1.SetToolTip(Me.CheckBoxAP_Long, "Program defaults to AP long format" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "retruned for commands")
        Me.CheckBoxAP_Long.UseVisualStyleBackColor = True
        '
        'CheckBoxML
        '
        Me.CheckBoxML.AutoSize = True
        Me.CheckBoxML.Location = New System.Drawing.Point(16, 154)
        Me.CheckBoxML.Name = "CheckBoxML"
        Me.CheckBoxML.Size = New System.Drawing.Size(206, 17)
        Me.CheckBoxML.TabIndex = 20
        Me.CheckBoxML.Text = "MoonLite Dual Stepper Motor Focuser"
        Me.ToolTip1.SetToolTip(Me.CheckBoxML, "Disables telescope mount emulation")
        Me.CheckBoxML.UseVisualStyleBackColor = True
        '
        'ButtonSTnow
        '
        Me.ButtonSTnow.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ButtonSTnow.Location = New System.Drawing.Point(87, 62)
        Me.ButtonSTnow.Name = "ButtonSTnow"
        Me.ButtonSTnow.Size = New System.Drawing.Size(42, 21)
        Me.ButtonSTnow.TabIndex = 22
        Me.ButtonSTnow.Text = "Now"
        Me.ToolTip1.SetToolTip(Me.ButtonSTnow, "Get current sidereal time")
        Me.ButtonSTnow.UseVisualStyleBackColor = True
        '
        'CheckBoxComPort2AGF
        '
        Me.CheckBoxComPort2AGF.AutoSize = True
        Me.CheckBoxComPort2AGF.Location = New System.Drawing.Point(147, 132)
        Me.CheckBoxComPort2AGF.Name = "CheckBoxComPort2AGF"
        Me.CheckBoxComPort2AGF.Size = New System.Drawing.Size(71, 17)
        Me.CheckBoxComPort2AGF.TabIndex = 22
        Me.CheckBoxComPort2AGF.Text = "2nd COM"
        Me.ToolTip1.SetToolTip(Me.CheckBoxComPort2AGF, "Data from 2nd COM port will" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "be used as AGF Dome Control")
        Me.CheckBoxComPort2AGF.UseVisualStyleBackColor = True
        '
        'CheckBoxAutoAlAz
        '
        Me.CheckBoxAutoAlAz.AutoSize = True
        Me.CheckBoxAutoAlAz.Checked = True
        Me.CheckBoxAutoAlAz.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxAutoAlAz.Location = New System.Drawing.Point(340, 137)
        Me.CheckBoxAutoAlAz.Name = "CheckBoxAutoAlAz"
        Me.CheckBoxAutoAlAz.Size = New System.Drawing.Size(80, 17)
        Me.CheckBoxAutoAlAz.TabIndex = 23
        Me.CheckBoxAutoAlAz.Text = "Alt/Az Auto"
        Me.ToolTip1.SetToolTip(Me.CheckBoxAutoAlAz, "Update ALT/AZ on RA/DEC slew" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and RA/DEC on ALT/AZ slew")
        Me.CheckBoxAutoAlAz.UseVisualStyleBackColor = True
        '
        'CheckBoxFSD
        '
        Me.CheckBoxFSD.AutoSize = True
        Me.CheckBoxFSD.Location = New System.Drawing.Point(17, 40)
        Me.CheckBoxFSD.Name = "CheckBoxFSD"
        Me.CheckBoxFSD.Size = New System.Drawing.Size(112, 17)
        Me.CheckBoxFSD.TabIndex = 7
        Me.CheckBoxFSD.Text = "Fixed sidereal time"
        Me.CheckBoxFSD.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.LabelCP4)
        Me.GroupBox4.Controls.Add(Me.LabelCP3)
        Me.GroupBox4.Controls.Add(Me.ButtonSTnow)
        Me.GroupBox4.Controls.Add(Me.CheckBoxFSD)
        Me.GroupBox4.Controls.Add(Me.TextBoxFSD)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.TextBoxGTOCPfirmware)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 34)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(159, 93)
        Me.GroupBox4.TabIndex = 11
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Astro-Physics"
        '
        'TextBoxFSD
        '
        Me.TextBoxFSD.Location = New System.Drawing.Point(17, 63)
        Me.TextBoxFSD.Name = "TextBoxFSD"
        Me.TextBoxFSD.Size = New System.Drawing.Size(64, 20)
        Me.TextBoxFSD.TabIndex = 6
        Me.TextBoxFSD.Text = "00:00:00.0"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(26, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Ver."
        Me.ToolTip1.SetToolTip(Me.Label2, "Servo Controller version")
        '
        'TimerCheckBuffer
        '
        Me.TimerCheckBuffer.Interval = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(296, 58)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(99, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Response delay ms"
        '
        'SerialPort2
        '
        Me.SerialPort2.PortName = "COM2"
        '
        'ComboBoxCom2
        '
        Me.ComboBoxCom2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxCom2.FormattingEnabled = True
        Me.ComboBoxCom2.Location = New System.Drawing.Point(163, 6)
        Me.ComboBoxCom2.Name = "ComboBoxCom2"
        Me.ComboBoxCom2.Size = New System.Drawing.Size(67, 21)
        Me.ComboBoxCom2.TabIndex = 17
        '
        'LabelAGF
        '
        Me.LabelAGF.AutoSize = True
        Me.LabelAGF.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelAGF.ForeColor = System.Drawing.Color.DarkGreen
        Me.LabelAGF.Location = New System.Drawing.Point(228, 134)
        Me.LabelAGF.Name = "LabelAGF"
        Me.LabelAGF.Size = New System.Drawing.Size(96, 13)
        Me.LabelAGF.TabIndex = 18
        Me.LabelAGF.Text = "Emulator Active"
        Me.LabelAGF.Visible = False
        '
        'LabelML
        '
        Me.LabelML.AutoSize = True
        Me.LabelML.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelML.ForeColor = System.Drawing.Color.DarkMagenta
        Me.LabelML.Location = New System.Drawing.Point(228, 156)
        Me.LabelML.Name = "LabelML"
        Me.LabelML.Size = New System.Drawing.Size(96, 13)
        Me.LabelML.TabIndex = 21
        Me.LabelML.Text = "Emulator Active"
        Me.LabelML.Visible = False
        '
        'TimerCheckBuffer2
        '
        Me.TimerCheckBuffer2.Interval = 5
        '
        'LabelCP3
        '
        Me.LabelCP3.AutoSize = True
        Me.LabelCP3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelCP3.Location = New System.Drawing.Point(89, 18)
        Me.LabelCP3.Name = "LabelCP3"
        Me.LabelCP3.Size = New System.Drawing.Size(29, 15)
        Me.LabelCP3.TabIndex = 23
        Me.LabelCP3.Text = "CP3"
        Me.ToolTip1.SetToolTip(Me.LabelCP3, "Set to CP3")
        '
        'LabelCP4
        '
        Me.LabelCP4.AutoSize = True
        Me.LabelCP4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelCP4.Location = New System.Drawing.Point(123, 18)
        Me.LabelCP4.Name = "LabelCP4"
        Me.LabelCP4.Size = New System.Drawing.Size(29, 15)
        Me.LabelCP4.TabIndex = 24
        Me.LabelCP4.Text = "CP4"
        Me.ToolTip1.SetToolTip(Me.LabelCP4, "Set to CP4")
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(456, 483)
        Me.Controls.Add(Me.CheckBoxAutoAlAz)
        Me.Controls.Add(Me.CheckBoxComPort2AGF)
        Me.Controls.Add(Me.LabelML)
        Me.Controls.Add(Me.CheckBoxML)
        Me.Controls.Add(Me.CheckBoxAP_Long)
        Me.Controls.Add(Me.LabelAGF)
        Me.Controls.Add(Me.CheckBoxAGF)
        Me.Controls.Add(Me.ComboBoxCom2)
        Me.Controls.Add(Me.CheckBoxNoOutput)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.NumUpDownRespDelay)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ButtonReal)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.ButtonAbout)
        Me.Controls.Add(Me.ButtonExit)
        Me.Controls.Add(Me.GroupBoxOutput)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBoxInput)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.LabelGARVITOR)
        Me.Controls.Add(Me.Status)
        Me.Controls.Add(Me.ComboBoxCom)
        Me.Controls.Add(Me.ButtonConnect)
        Me.Controls.Add(Me.GroupBox3)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "WindowPos", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = My.MySettings.Default.WindowPos
        Me.Name = "FormMain"
        Me.Text = "GARVITOR, LX200, AGF & ML Emulator"
        Me.Status.ResumeLayout(False)
        Me.Status.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBoxInput.ResumeLayout(False)
        Me.GroupBoxOutput.ResumeLayout(False)
        CType(Me.NumUpDownRespDelay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
