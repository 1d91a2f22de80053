<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.cmdCheck = New System.Windows.Forms.Button()
        Me.rtfDefaultHexFile = New System.Windows.Forms.RichTextBox()
        Me.cmdLoad = New System.Windows.Forms.Button()
        Me.rtfLeft = New System.Windows.Forms.RichTextBox()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.txtChecksum = New System.Windows.Forms.TextBox()
        Me.cmdChecksum = New System.Windows.Forms.Button()
        Me.cmdDebug = New System.Windows.Forms.Button()
        Me.lblChecksum = New System.Windows.Forms.Label()
        Me.rtfRight = New System.Windows.Forms.RichTextBox()
        Me.txtVoiceKey = New System.Windows.Forms.TextBox()
        Me.grpDebugging = New System.Windows.Forms.GroupBox()
        Me.txtReturn = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtHEXorDEC = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDefaultMode = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtUSBInterval = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.cmdRunCheck = New System.Windows.Forms.Button()
        Me.txtModelVersion = New System.Windows.Forms.TextBox()
        Me.rtfNewHexFile = New System.Windows.Forms.RichTextBox()
        Me.cmdLoadExportedHex = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblCheckFirmware = New System.Windows.Forms.Label()
        Me.lblCheckingStatus = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblIdentify = New System.Windows.Forms.Label()
        Me.lblQuestion = New System.Windows.Forms.Label()
        Me.cmdDontKnow = New System.Windows.Forms.Button()
        Me.cmdNo = New System.Windows.Forms.Button()
        Me.cmdYes = New System.Windows.Forms.Button()
        Me.grpInstructions = New System.Windows.Forms.GroupBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.cmdUpdateModule = New System.Windows.Forms.Button()
        Me.cmdTempFocus = New System.Windows.Forms.Button()
        Me.cmdFlashDefault = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.cboUSBInterval = New System.Windows.Forms.ComboBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.cboDefaultMode = New System.Windows.Forms.ComboBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cboHEXorDEC = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.cboReturn = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.grpDebugging.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpInstructions.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdCheck
        '
        Me.cmdCheck.Location = New System.Drawing.Point(321, 217)
        Me.cmdCheck.Name = "cmdCheck"
        Me.cmdCheck.Size = New System.Drawing.Size(57, 21)
        Me.cmdCheck.TabIndex = 41
        Me.cmdCheck.Text = "Check"
        Me.cmdCheck.UseVisualStyleBackColor = True
        '
        'rtfDefaultHexFile
        '
        Me.rtfDefaultHexFile.Location = New System.Drawing.Point(12, 45)
        Me.rtfDefaultHexFile.Name = "rtfDefaultHexFile"
        Me.rtfDefaultHexFile.Size = New System.Drawing.Size(165, 127)
        Me.rtfDefaultHexFile.TabIndex = 40
        Me.rtfDefaultHexFile.Text = ""
        '
        'cmdLoad
        '
        Me.cmdLoad.Location = New System.Drawing.Point(6, 215)
        Me.cmdLoad.Name = "cmdLoad"
        Me.cmdLoad.Size = New System.Drawing.Size(165, 23)
        Me.cmdLoad.TabIndex = 39
        Me.cmdLoad.Text = "Load Current Mappings"
        Me.cmdLoad.UseVisualStyleBackColor = True
        '
        'rtfLeft
        '
        Me.rtfLeft.Location = New System.Drawing.Point(183, 45)
        Me.rtfLeft.Name = "rtfLeft"
        Me.rtfLeft.Size = New System.Drawing.Size(165, 128)
        Me.rtfLeft.TabIndex = 42
        Me.rtfLeft.Text = ""
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(6, 244)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(165, 23)
        Me.cmdSave.TabIndex = 43
        Me.cmdSave.Text = "Save New Mappings"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'txtChecksum
        '
        Me.txtChecksum.Location = New System.Drawing.Point(12, 17)
        Me.txtChecksum.Name = "txtChecksum"
        Me.txtChecksum.Size = New System.Drawing.Size(289, 20)
        Me.txtChecksum.TabIndex = 44
        '
        'cmdChecksum
        '
        Me.cmdChecksum.Location = New System.Drawing.Point(177, 215)
        Me.cmdChecksum.Name = "cmdChecksum"
        Me.cmdChecksum.Size = New System.Drawing.Size(75, 23)
        Me.cmdChecksum.TabIndex = 45
        Me.cmdChecksum.Text = "Checksum"
        Me.cmdChecksum.UseVisualStyleBackColor = True
        '
        'cmdDebug
        '
        Me.cmdDebug.Location = New System.Drawing.Point(258, 217)
        Me.cmdDebug.Name = "cmdDebug"
        Me.cmdDebug.Size = New System.Drawing.Size(57, 21)
        Me.cmdDebug.TabIndex = 46
        Me.cmdDebug.Text = "Debug"
        Me.cmdDebug.UseVisualStyleBackColor = True
        '
        'lblChecksum
        '
        Me.lblChecksum.AutoSize = True
        Me.lblChecksum.Location = New System.Drawing.Point(318, 20)
        Me.lblChecksum.Name = "lblChecksum"
        Me.lblChecksum.Size = New System.Drawing.Size(10, 13)
        Me.lblChecksum.TabIndex = 48
        Me.lblChecksum.Text = "-"
        Me.lblChecksum.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'rtfRight
        '
        Me.rtfRight.Location = New System.Drawing.Point(354, 43)
        Me.rtfRight.Name = "rtfRight"
        Me.rtfRight.Size = New System.Drawing.Size(165, 128)
        Me.rtfRight.TabIndex = 49
        Me.rtfRight.Text = ""
        '
        'txtVoiceKey
        '
        Me.txtVoiceKey.Location = New System.Drawing.Point(384, 17)
        Me.txtVoiceKey.Name = "txtVoiceKey"
        Me.txtVoiceKey.Size = New System.Drawing.Size(51, 20)
        Me.txtVoiceKey.TabIndex = 57
        Me.txtVoiceKey.Text = "2C"
        Me.txtVoiceKey.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'grpDebugging
        '
        Me.grpDebugging.Controls.Add(Me.txtReturn)
        Me.grpDebugging.Controls.Add(Me.Label4)
        Me.grpDebugging.Controls.Add(Me.txtHEXorDEC)
        Me.grpDebugging.Controls.Add(Me.Label2)
        Me.grpDebugging.Controls.Add(Me.txtDefaultMode)
        Me.grpDebugging.Controls.Add(Me.Label28)
        Me.grpDebugging.Controls.Add(Me.txtUSBInterval)
        Me.grpDebugging.Controls.Add(Me.Label26)
        Me.grpDebugging.Controls.Add(Me.cmdRunCheck)
        Me.grpDebugging.Controls.Add(Me.txtModelVersion)
        Me.grpDebugging.Controls.Add(Me.rtfNewHexFile)
        Me.grpDebugging.Controls.Add(Me.cmdLoadExportedHex)
        Me.grpDebugging.Controls.Add(Me.rtfLeft)
        Me.grpDebugging.Controls.Add(Me.cmdLoad)
        Me.grpDebugging.Controls.Add(Me.rtfDefaultHexFile)
        Me.grpDebugging.Controls.Add(Me.cmdCheck)
        Me.grpDebugging.Controls.Add(Me.txtChecksum)
        Me.grpDebugging.Controls.Add(Me.cmdChecksum)
        Me.grpDebugging.Controls.Add(Me.txtVoiceKey)
        Me.grpDebugging.Controls.Add(Me.cmdDebug)
        Me.grpDebugging.Controls.Add(Me.lblChecksum)
        Me.grpDebugging.Controls.Add(Me.rtfRight)
        Me.grpDebugging.Controls.Add(Me.cmdSave)
        Me.grpDebugging.Location = New System.Drawing.Point(12, 671)
        Me.grpDebugging.Name = "grpDebugging"
        Me.grpDebugging.Size = New System.Drawing.Size(922, 276)
        Me.grpDebugging.TabIndex = 60
        Me.grpDebugging.TabStop = False
        Me.grpDebugging.Text = "Debugging"
        '
        'txtReturn
        '
        Me.txtReturn.Location = New System.Drawing.Point(510, 180)
        Me.txtReturn.Name = "txtReturn"
        Me.txtReturn.Size = New System.Drawing.Size(51, 20)
        Me.txtReturn.TabIndex = 93
        Me.txtReturn.Text = "2C"
        Me.txtReturn.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(459, 186)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 13)
        Me.Label4.TabIndex = 92
        Me.Label4.Text = "Return?"
        '
        'txtHEXorDEC
        '
        Me.txtHEXorDEC.Location = New System.Drawing.Point(384, 178)
        Me.txtHEXorDEC.Name = "txtHEXorDEC"
        Me.txtHEXorDEC.Size = New System.Drawing.Size(51, 20)
        Me.txtHEXorDEC.TabIndex = 91
        Me.txtHEXorDEC.Text = "2C"
        Me.txtHEXorDEC.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(307, 183)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 13)
        Me.Label2.TabIndex = 90
        Me.Label2.Text = "HEX or DEC"
        '
        'txtDefaultMode
        '
        Me.txtDefaultMode.Location = New System.Drawing.Point(226, 183)
        Me.txtDefaultMode.Name = "txtDefaultMode"
        Me.txtDefaultMode.Size = New System.Drawing.Size(51, 20)
        Me.txtDefaultMode.TabIndex = 89
        Me.txtDefaultMode.Text = "2C"
        Me.txtDefaultMode.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(148, 190)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(71, 13)
        Me.Label28.TabIndex = 88
        Me.Label28.Text = "Default Mode"
        '
        'txtUSBInterval
        '
        Me.txtUSBInterval.Location = New System.Drawing.Point(87, 178)
        Me.txtUSBInterval.Name = "txtUSBInterval"
        Me.txtUSBInterval.Size = New System.Drawing.Size(51, 20)
        Me.txtUSBInterval.TabIndex = 87
        Me.txtUSBInterval.Text = "2C"
        Me.txtUSBInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(14, 183)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(67, 13)
        Me.Label26.TabIndex = 86
        Me.Label26.Text = "USB Interval"
        '
        'cmdRunCheck
        '
        Me.cmdRunCheck.Location = New System.Drawing.Point(397, 217)
        Me.cmdRunCheck.Name = "cmdRunCheck"
        Me.cmdRunCheck.Size = New System.Drawing.Size(175, 23)
        Me.cmdRunCheck.TabIndex = 65
        Me.cmdRunCheck.Text = "Decompress EXE resource file"
        Me.cmdRunCheck.UseVisualStyleBackColor = True
        '
        'txtModelVersion
        '
        Me.txtModelVersion.Location = New System.Drawing.Point(525, 19)
        Me.txtModelVersion.Name = "txtModelVersion"
        Me.txtModelVersion.Size = New System.Drawing.Size(253, 20)
        Me.txtModelVersion.TabIndex = 62
        '
        'rtfNewHexFile
        '
        Me.rtfNewHexFile.Location = New System.Drawing.Point(525, 45)
        Me.rtfNewHexFile.Name = "rtfNewHexFile"
        Me.rtfNewHexFile.Size = New System.Drawing.Size(253, 128)
        Me.rtfNewHexFile.TabIndex = 61
        Me.rtfNewHexFile.Text = ""
        '
        'cmdLoadExportedHex
        '
        Me.cmdLoadExportedHex.Location = New System.Drawing.Point(610, 217)
        Me.cmdLoadExportedHex.Name = "cmdLoadExportedHex"
        Me.cmdLoadExportedHex.Size = New System.Drawing.Size(162, 23)
        Me.cmdLoadExportedHex.TabIndex = 60
        Me.cmdLoadExportedHex.Text = "Load Exported Hex"
        Me.cmdLoadExportedHex.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblCheckFirmware)
        Me.GroupBox1.Controls.Add(Me.lblCheckingStatus)
        Me.GroupBox1.Controls.Add(Me.PictureBox1)
        Me.GroupBox1.Controls.Add(Me.lblIdentify)
        Me.GroupBox1.Controls.Add(Me.lblQuestion)
        Me.GroupBox1.Controls.Add(Me.cmdDontKnow)
        Me.GroupBox1.Controls.Add(Me.cmdNo)
        Me.GroupBox1.Controls.Add(Me.cmdYes)
        Me.GroupBox1.Location = New System.Drawing.Point(403, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(321, 239)
        Me.GroupBox1.TabIndex = 61
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Identify your response device"
        '
        'lblCheckFirmware
        '
        Me.lblCheckFirmware.AutoSize = True
        Me.lblCheckFirmware.Location = New System.Drawing.Point(6, 35)
        Me.lblCheckFirmware.Name = "lblCheckFirmware"
        Me.lblCheckFirmware.Size = New System.Drawing.Size(84, 13)
        Me.lblCheckFirmware.TabIndex = 67
        Me.lblCheckFirmware.Text = "Model detected:"
        '
        'lblCheckingStatus
        '
        Me.lblCheckingStatus.AutoSize = True
        Me.lblCheckingStatus.Location = New System.Drawing.Point(88, 35)
        Me.lblCheckingStatus.Name = "lblCheckingStatus"
        Me.lblCheckingStatus.Size = New System.Drawing.Size(27, 13)
        Me.lblCheckingStatus.TabIndex = 66
        Me.lblCheckingStatus.Text = "N/A"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(9, 55)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(204, 175)
        Me.PictureBox1.TabIndex = 64
        Me.PictureBox1.TabStop = False
        '
        'lblIdentify
        '
        Me.lblIdentify.AutoSize = True
        Me.lblIdentify.Location = New System.Drawing.Point(6, 18)
        Me.lblIdentify.Name = "lblIdentify"
        Me.lblIdentify.Size = New System.Drawing.Size(294, 13)
        Me.lblIdentify.TabIndex = 63
        Me.lblIdentify.Text = "Target model: TTL To KEYS Module [BBTKTTL2KEYS/001]"
        '
        'lblQuestion
        '
        Me.lblQuestion.AutoSize = True
        Me.lblQuestion.Location = New System.Drawing.Point(228, 56)
        Me.lblQuestion.Name = "lblQuestion"
        Me.lblQuestion.Size = New System.Drawing.Size(91, 26)
        Me.lblQuestion.TabIndex = 62
        Me.lblQuestion.Text = "Is this your" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "response device?"
        '
        'cmdDontKnow
        '
        Me.cmdDontKnow.Location = New System.Drawing.Point(231, 184)
        Me.cmdDontKnow.Name = "cmdDontKnow"
        Me.cmdDontKnow.Size = New System.Drawing.Size(75, 23)
        Me.cmdDontKnow.TabIndex = 2
        Me.cmdDontKnow.Text = "Don't know"
        Me.cmdDontKnow.UseVisualStyleBackColor = True
        '
        'cmdNo
        '
        Me.cmdNo.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdNo.Location = New System.Drawing.Point(231, 155)
        Me.cmdNo.Name = "cmdNo"
        Me.cmdNo.Size = New System.Drawing.Size(75, 23)
        Me.cmdNo.TabIndex = 0
        Me.cmdNo.Text = "No"
        Me.cmdNo.UseVisualStyleBackColor = True
        '
        'cmdYes
        '
        Me.cmdYes.Location = New System.Drawing.Point(231, 126)
        Me.cmdYes.Name = "cmdYes"
        Me.cmdYes.Size = New System.Drawing.Size(75, 23)
        Me.cmdYes.TabIndex = 0
        Me.cmdYes.Text = "Yes"
        Me.cmdYes.UseVisualStyleBackColor = True
        '
        'grpInstructions
        '
        Me.grpInstructions.Controls.Add(Me.TextBox1)
        Me.grpInstructions.Location = New System.Drawing.Point(6, 6)
        Me.grpInstructions.Name = "grpInstructions"
        Me.grpInstructions.Size = New System.Drawing.Size(391, 402)
        Me.grpInstructions.TabIndex = 62
        Me.grpInstructions.TabStop = False
        Me.grpInstructions.Text = "Instructions"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(6, 19)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(378, 376)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Text = resources.GetString("TextBox1.Text")
        '
        'cmdUpdateModule
        '
        Me.cmdUpdateModule.Enabled = False
        Me.cmdUpdateModule.Location = New System.Drawing.Point(543, 355)
        Me.cmdUpdateModule.Name = "cmdUpdateModule"
        Me.cmdUpdateModule.Size = New System.Drawing.Size(134, 46)
        Me.cmdUpdateModule.TabIndex = 64
        Me.cmdUpdateModule.Text = "Update" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Using New Configuration"
        Me.cmdUpdateModule.UseVisualStyleBackColor = True
        '
        'cmdTempFocus
        '
        Me.cmdTempFocus.Location = New System.Drawing.Point(403, 642)
        Me.cmdTempFocus.Name = "cmdTempFocus"
        Me.cmdTempFocus.Size = New System.Drawing.Size(74, 23)
        Me.cmdTempFocus.TabIndex = 65
        Me.cmdTempFocus.Text = "Temp Focus"
        Me.cmdTempFocus.UseVisualStyleBackColor = True
        '
        'cmdFlashDefault
        '
        Me.cmdFlashDefault.Enabled = False
        Me.cmdFlashDefault.Location = New System.Drawing.Point(403, 355)
        Me.cmdFlashDefault.Name = "cmdFlashDefault"
        Me.cmdFlashDefault.Size = New System.Drawing.Size(134, 46)
        Me.cmdFlashDefault.TabIndex = 68
        Me.cmdFlashDefault.Text = "Restore" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "to Default Configuration"
        Me.cmdFlashDefault.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label25)
        Me.GroupBox3.Controls.Add(Me.Label24)
        Me.GroupBox3.Controls.Add(Me.cboUSBInterval)
        Me.GroupBox3.Location = New System.Drawing.Point(543, 251)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(134, 46)
        Me.GroupBox3.TabIndex = 69
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "USB Interval"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(96, 17)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(22, 13)
        Me.Label25.TabIndex = 39
        Me.Label25.Text = "mS"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(6, 17)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(42, 13)
        Me.Label24.TabIndex = 38
        Me.Label24.Text = "Interval"
        '
        'cboUSBInterval
        '
        Me.cboUSBInterval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUSBInterval.Enabled = False
        Me.cboUSBInterval.FormattingEnabled = True
        Me.cboUSBInterval.Location = New System.Drawing.Point(54, 14)
        Me.cboUSBInterval.Name = "cboUSBInterval"
        Me.cboUSBInterval.Size = New System.Drawing.Size(36, 21)
        Me.cboUSBInterval.TabIndex = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cboDefaultMode)
        Me.GroupBox4.Controls.Add(Me.Label27)
        Me.GroupBox4.Location = New System.Drawing.Point(403, 251)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(134, 46)
        Me.GroupBox4.TabIndex = 70
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Default Mode"
        '
        'cboDefaultMode
        '
        Me.cboDefaultMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDefaultMode.Enabled = False
        Me.cboDefaultMode.FormattingEnabled = True
        Me.cboDefaultMode.Location = New System.Drawing.Point(46, 14)
        Me.cboDefaultMode.Name = "cboDefaultMode"
        Me.cboDefaultMode.Size = New System.Drawing.Size(36, 21)
        Me.cboDefaultMode.TabIndex = 40
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(6, 17)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(34, 13)
        Me.Label27.TabIndex = 40
        Me.Label27.Text = "Mode"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cboHEXorDEC)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Location = New System.Drawing.Point(403, 303)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(134, 46)
        Me.GroupBox2.TabIndex = 71
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Mode 3: HEX or DEC"
        '
        'cboHEXorDEC
        '
        Me.cboHEXorDEC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboHEXorDEC.Enabled = False
        Me.cboHEXorDEC.FormattingEnabled = True
        Me.cboHEXorDEC.Location = New System.Drawing.Point(46, 14)
        Me.cboHEXorDEC.Name = "cboHEXorDEC"
        Me.cboHEXorDEC.Size = New System.Drawing.Size(52, 21)
        Me.cboHEXorDEC.TabIndex = 40
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(33, 13)
        Me.Label1.TabIndex = 40
        Me.Label1.Text = "Digits"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.cboReturn)
        Me.GroupBox5.Controls.Add(Me.Label3)
        Me.GroupBox5.Location = New System.Drawing.Point(543, 303)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(134, 46)
        Me.GroupBox5.TabIndex = 72
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Mode 2/3: Return"
        '
        'cboReturn
        '
        Me.cboReturn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboReturn.Enabled = False
        Me.cboReturn.FormattingEnabled = True
        Me.cboReturn.Location = New System.Drawing.Point(54, 14)
        Me.cboReturn.Name = "cboReturn"
        Me.cboReturn.Size = New System.Drawing.Size(52, 21)
        Me.cboReturn.TabIndex = 40
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "Return?"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdNo
        Me.ClientSize = New System.Drawing.Size(965, 998)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.cmdFlashDefault)
        Me.Controls.Add(Me.cmdTempFocus)
        Me.Controls.Add(Me.cmdUpdateModule)
        Me.Controls.Add(Me.grpInstructions)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.grpDebugging)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "JALROTEC TTL To KEYS Device Configuration Utility v1.0.0 © Fabrikam Instruments 2021"
        Me.grpDebugging.ResumeLayout(False)
        Me.grpDebugging.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpInstructions.ResumeLayout(False)
        Me.grpInstructions.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdCheck As System.Windows.Forms.Button
    Friend WithEvents rtfDefaultHexFile As System.Windows.Forms.RichTextBox
    Friend WithEvents cmdLoad As System.Windows.Forms.Button
    Friend WithEvents rtfLeft As System.Windows.Forms.RichTextBox
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents txtChecksum As System.Windows.Forms.TextBox
    Friend WithEvents cmdChecksum As System.Windows.Forms.Button
    Friend WithEvents cmdDebug As System.Windows.Forms.Button
    Friend WithEvents lblChecksum As System.Windows.Forms.Label
    Friend WithEvents rtfRight As System.Windows.Forms.RichTextBox
    Friend WithEvents txtVoiceKey As System.Windows.Forms.TextBox
    Friend WithEvents grpDebugging As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblQuestion As System.Windows.Forms.Label
    Friend WithEvents cmdDontKnow As System.Windows.Forms.Button
    Friend WithEvents cmdNo As System.Windows.Forms.Button
    Friend WithEvents cmdYes As System.Windows.Forms.Button
    Friend WithEvents grpInstructions As System.Windows.Forms.GroupBox
    Friend WithEvents lblIdentify As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents cmdUpdateModule As System.Windows.Forms.Button
    Public WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents cmdLoadExportedHex As System.Windows.Forms.Button
    Friend WithEvents rtfNewHexFile As System.Windows.Forms.RichTextBox
    Friend WithEvents txtModelVersion As System.Windows.Forms.TextBox
    Friend WithEvents cmdRunCheck As System.Windows.Forms.Button
    Friend WithEvents lblCheckingStatus As System.Windows.Forms.Label
    Friend WithEvents lblCheckFirmware As System.Windows.Forms.Label
    Friend WithEvents cmdTempFocus As System.Windows.Forms.Button
    Friend WithEvents cmdFlashDefault As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents cboUSBInterval As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtUSBInterval As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cboDefaultMode As System.Windows.Forms.ComboBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txtDefaultMode As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cboHEXorDEC As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtHEXorDEC As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents cboReturn As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtReturn As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
End Class
