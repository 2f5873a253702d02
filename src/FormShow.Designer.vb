<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormShow
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ButtonSet = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CheckBoxLonW = New System.Windows.Forms.CheckBox()
        Me.MaskedTextBoxRA = New System.Windows.Forms.MaskedTextBox()
        Me.MaskedTextBoxDEC = New System.Windows.Forms.MaskedTextBox()
        Me.MaskedTextBoxALT = New System.Windows.Forms.MaskedTextBox()
        Me.MaskedTextBoxAZ = New System.Windows.Forms.MaskedTextBox()
        Me.MaskedTextBoxSD = New System.Windows.Forms.MaskedTextBox()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.ButtonRestore = New System.Windows.Forms.Button()
        Me.RadioButtonEast = New System.Windows.Forms.RadioButton()
        Me.RadioButtonWest = New System.Windows.Forms.RadioButton()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.MaskedTextBoxLat = New System.Windows.Forms.MaskedTextBox()
        Me.MaskedTextBoxLon = New System.Windows.Forms.MaskedTextBox()
        Me.ButtonUpdateST = New System.Windows.Forms.Button()
        Me.RadioButtonAuto = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(94, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(24, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "RA"
        Me.ToolTip1.SetToolTip(Me.Label1, "Right Ascension")
        '
        'ButtonSet
        '
        Me.ButtonSet.Location = New System.Drawing.Point(186, 222)
        Me.ButtonSet.Name = "ButtonSet"
        Me.ButtonSet.Size = New System.Drawing.Size(42, 39)
        Me.ButtonSet.TabIndex = 3
        Me.ButtonSet.Text = "Set"
        Me.ButtonSet.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(94, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "DEC"
        Me.ToolTip1.SetToolTip(Me.Label2, "Declination")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(94, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "ALT"
        Me.ToolTip1.SetToolTip(Me.Label3, "Altitude")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(94, 95)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(23, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "AZ"
        Me.ToolTip1.SetToolTip(Me.Label4, "Azimuth")
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(94, 123)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(84, 13)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "Sidereal Time"
        Me.ToolTip1.SetToolTip(Me.Label5, "Sidereal time from mount")
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(92, 228)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(86, 13)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "Side of Mount"
        Me.ToolTip1.SetToolTip(Me.Label6, "Side of mount telescope OTA is on")
        '
        'ButtonClose
        '
        Me.ButtonClose.Location = New System.Drawing.Point(165, 6)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(63, 20)
        Me.ButtonClose.TabIndex = 22
        Me.ButtonClose.Text = "Close"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(94, 151)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 13)
        Me.Label7.TabIndex = 35
        Me.Label7.Text = "Latitude"
        Me.ToolTip1.SetToolTip(Me.Label7, "Sidereal time from mount")
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(94, 179)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(63, 13)
        Me.Label8.TabIndex = 36
        Me.Label8.Text = "Longitude"
        Me.ToolTip1.SetToolTip(Me.Label8, "Sidereal time from mount")
        '
        'CheckBoxLonW
        '
        Me.CheckBoxLonW.AutoSize = True
        Me.CheckBoxLonW.Checked = True
        Me.CheckBoxLonW.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxLonW.Location = New System.Drawing.Point(163, 178)
        Me.CheckBoxLonW.Name = "CheckBoxLonW"
        Me.CheckBoxLonW.Size = New System.Drawing.Size(51, 17)
        Me.CheckBoxLonW.TabIndex = 38
        Me.CheckBoxLonW.Text = "West"
        Me.ToolTip1.SetToolTip(Me.CheckBoxLonW, "Longitude is West of Greenwich" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Set for U.S." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Needed for sidereal time calculati" & _
            "on.")
        Me.CheckBoxLonW.UseVisualStyleBackColor = True
        '
        'MaskedTextBoxRA
        '
        Me.MaskedTextBoxRA.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskedTextBoxRA.Location = New System.Drawing.Point(12, 6)
        Me.MaskedTextBoxRA.Mask = "00:00:00.0"
        Me.MaskedTextBoxRA.Name = "MaskedTextBoxRA"
        Me.MaskedTextBoxRA.Size = New System.Drawing.Size(76, 22)
        Me.MaskedTextBoxRA.TabIndex = 23
        '
        'MaskedTextBoxDEC
        '
        Me.MaskedTextBoxDEC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskedTextBoxDEC.Location = New System.Drawing.Point(12, 34)
        Me.MaskedTextBoxDEC.Mask = "#00*00:00"
        Me.MaskedTextBoxDEC.Name = "MaskedTextBoxDEC"
        Me.MaskedTextBoxDEC.Size = New System.Drawing.Size(76, 22)
        Me.MaskedTextBoxDEC.TabIndex = 24
        '
        'MaskedTextBoxALT
        '
        Me.MaskedTextBoxALT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskedTextBoxALT.Location = New System.Drawing.Point(12, 62)
        Me.MaskedTextBoxALT.Mask = "#00*00:00"
        Me.MaskedTextBoxALT.Name = "MaskedTextBoxALT"
        Me.MaskedTextBoxALT.Size = New System.Drawing.Size(76, 22)
        Me.MaskedTextBoxALT.TabIndex = 25
        '
        'MaskedTextBoxAZ
        '
        Me.MaskedTextBoxAZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskedTextBoxAZ.Location = New System.Drawing.Point(12, 90)
        Me.MaskedTextBoxAZ.Mask = "+000*00:00"
        Me.MaskedTextBoxAZ.Name = "MaskedTextBoxAZ"
        Me.MaskedTextBoxAZ.Size = New System.Drawing.Size(76, 22)
        Me.MaskedTextBoxAZ.TabIndex = 26
        '
        'MaskedTextBoxSD
        '
        Me.MaskedTextBoxSD.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskedTextBoxSD.Location = New System.Drawing.Point(12, 118)
        Me.MaskedTextBoxSD.Mask = "00:00:00.0"
        Me.MaskedTextBoxSD.Name = "MaskedTextBoxSD"
        Me.MaskedTextBoxSD.Size = New System.Drawing.Size(76, 22)
        Me.MaskedTextBoxSD.TabIndex = 27
        '
        'ButtonSave
        '
        Me.ButtonSave.Location = New System.Drawing.Point(165, 39)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Size = New System.Drawing.Size(63, 23)
        Me.ButtonSave.TabIndex = 29
        Me.ButtonSave.Text = "Save"
        Me.ButtonSave.UseVisualStyleBackColor = True
        '
        'ButtonRestore
        '
        Me.ButtonRestore.Location = New System.Drawing.Point(165, 68)
        Me.ButtonRestore.Name = "ButtonRestore"
        Me.ButtonRestore.Size = New System.Drawing.Size(63, 23)
        Me.ButtonRestore.TabIndex = 30
        Me.ButtonRestore.Text = "Restore"
        Me.ButtonRestore.UseVisualStyleBackColor = True
        '
        'RadioButtonEast
        '
        Me.RadioButtonEast.AutoSize = True
        Me.RadioButtonEast.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButtonEast.Location = New System.Drawing.Point(23, 202)
        Me.RadioButtonEast.Name = "RadioButtonEast"
        Me.RadioButtonEast.Size = New System.Drawing.Size(53, 19)
        Me.RadioButtonEast.TabIndex = 31
        Me.RadioButtonEast.TabStop = True
        Me.RadioButtonEast.Text = "East"
        Me.RadioButtonEast.UseVisualStyleBackColor = True
        '
        'RadioButtonWest
        '
        Me.RadioButtonWest.AutoSize = True
        Me.RadioButtonWest.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButtonWest.Location = New System.Drawing.Point(23, 222)
        Me.RadioButtonWest.Name = "RadioButtonWest"
        Me.RadioButtonWest.Size = New System.Drawing.Size(56, 19)
        Me.RadioButtonWest.TabIndex = 32
        Me.RadioButtonWest.TabStop = True
        Me.RadioButtonWest.Text = "West"
        Me.RadioButtonWest.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'MaskedTextBoxLat
        '
        Me.MaskedTextBoxLat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskedTextBoxLat.Location = New System.Drawing.Point(12, 146)
        Me.MaskedTextBoxLat.Mask = "#00*00:00"
        Me.MaskedTextBoxLat.Name = "MaskedTextBoxLat"
        Me.MaskedTextBoxLat.Size = New System.Drawing.Size(76, 22)
        Me.MaskedTextBoxLat.TabIndex = 33
        '
        'MaskedTextBoxLon
        '
        Me.MaskedTextBoxLon.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MaskedTextBoxLon.Location = New System.Drawing.Point(12, 174)
        Me.MaskedTextBoxLon.Mask = "+000*00:00"
        Me.MaskedTextBoxLon.Name = "MaskedTextBoxLon"
        Me.MaskedTextBoxLon.Size = New System.Drawing.Size(76, 22)
        Me.MaskedTextBoxLon.TabIndex = 34
        '
        'ButtonUpdateST
        '
        Me.ButtonUpdateST.Location = New System.Drawing.Point(184, 120)
        Me.ButtonUpdateST.Name = "ButtonUpdateST"
        Me.ButtonUpdateST.Size = New System.Drawing.Size(44, 20)
        Me.ButtonUpdateST.TabIndex = 37
        Me.ButtonUpdateST.Text = "Now"
        Me.ButtonUpdateST.UseVisualStyleBackColor = True
        '
        'RadioButtonAuto
        '
        Me.RadioButtonAuto.AutoSize = True
        Me.RadioButtonAuto.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadioButtonAuto.Location = New System.Drawing.Point(23, 242)
        Me.RadioButtonAuto.Name = "RadioButtonAuto"
        Me.RadioButtonAuto.Size = New System.Drawing.Size(53, 19)
        Me.RadioButtonAuto.TabIndex = 39
        Me.RadioButtonAuto.TabStop = True
        Me.RadioButtonAuto.Text = "Auto"
        Me.ToolTip1.SetToolTip(Me.RadioButtonAuto, "Determined by using RA and Sidereal time")
        Me.RadioButtonAuto.UseVisualStyleBackColor = True
        '
        'FormShow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(240, 268)
        Me.Controls.Add(Me.RadioButtonAuto)
        Me.Controls.Add(Me.CheckBoxLonW)
        Me.Controls.Add(Me.ButtonUpdateST)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.MaskedTextBoxLon)
        Me.Controls.Add(Me.MaskedTextBoxLat)
        Me.Controls.Add(Me.RadioButtonWest)
        Me.Controls.Add(Me.RadioButtonEast)
        Me.Controls.Add(Me.ButtonRestore)
        Me.Controls.Add(Me.ButtonSave)
        Me.Controls.Add(Me.MaskedTextBoxSD)
        Me.Controls.Add(Me.MaskedTextBoxAZ)
        Me.Controls.Add(Me.MaskedTextBoxALT)
        Me.Controls.Add(Me.MaskedTextBoxDEC)
        Me.Controls.Add(Me.MaskedTextBoxRA)
        Me.Controls.Add(Me.ButtonClose)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ButtonSet)
        Me.Controls.Add(Me.Label1)
        Me.DataBindings.Add(New System.Windows.Forms.Binding("Location", My.MySettings.Default, "ShowPos", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Location = My.MySettings.Default.ShowPos
        Me.Name = "FormShow"
        Me.Text = "GARVITOR-LX200 Emulator Position"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ButtonSet As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
    Friend WithEvents MaskedTextBoxRA As System.Windows.Forms.MaskedTextBox
    Friend WithEvents MaskedTextBoxDEC As System.Windows.Forms.MaskedTextBox
    Friend WithEvents MaskedTextBoxALT As System.Windows.Forms.MaskedTextBox
    Friend WithEvents MaskedTextBoxAZ As System.Windows.Forms.MaskedTextBox
    Friend WithEvents MaskedTextBoxSD As System.Windows.Forms.MaskedTextBox
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents ButtonRestore As System.Windows.Forms.Button
    Friend WithEvents RadioButtonEast As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonWest As System.Windows.Forms.RadioButton
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MaskedTextBoxLat As System.Windows.Forms.MaskedTextBox
    Friend WithEvents MaskedTextBoxLon As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ButtonUpdateST As System.Windows.Forms.Button
    Friend WithEvents CheckBoxLonW As System.Windows.Forms.CheckBox
    Friend WithEvents RadioButtonAuto As System.Windows.Forms.RadioButton
End Class
