Partial Class frmReaders
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReaders))
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lblFrom2 = New System.Windows.Forms.Label()
        Me.dtpAutoOpen2 = New System.Windows.Forms.DateTimePicker()
        Me.lblTo2 = New System.Windows.Forms.Label()
        Me.dtpAutoClose2 = New System.Windows.Forms.DateTimePicker()
        Me.CheckDay10 = New System.Windows.Forms.CheckBox()
        Me.CheckDay11 = New System.Windows.Forms.CheckBox()
        Me.CheckDay12 = New System.Windows.Forms.CheckBox()
        Me.CheckDay13 = New System.Windows.Forms.CheckBox()
        Me.CheckDay14 = New System.Windows.Forms.CheckBox()
        Me.CheckDay9 = New System.Windows.Forms.CheckBox()
        Me.CheckDay15 = New System.Windows.Forms.CheckBox()
        Me.CheckDay16 = New System.Windows.Forms.CheckBox()
        Me.lblAutoOpen2 = New System.Windows.Forms.Label()
        Me.lblAutoOpen1 = New System.Windows.Forms.Label()
        Me.txtReaderSerial = New System.Windows.Forms.TextBox()
        Me.btnShowPassword = New System.Windows.Forms.Button()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.btnAvailableReaders = New System.Windows.Forms.Button()
        Me.txtReaderName = New System.Windows.Forms.TextBox()
        Me.txtPairingKey = New System.Windows.Forms.TextBox()
        Me.LabelCardWiegandInfo = New System.Windows.Forms.Label()
        Me.lblPairingKey = New System.Windows.Forms.Label()
        Me.lblPasswordChars = New System.Windows.Forms.Label()
        Me.lblRelay1Name = New System.Windows.Forms.Label()
        Me.lblRelay2Name = New System.Windows.Forms.Label()
        Me.txtRelayTime2 = New System.Windows.Forms.TextBox()
        Me.lblRelayModes2 = New System.Windows.Forms.Label()
        Me.btnActivateDoor2 = New System.Windows.Forms.Button()
        Me.btnKeepUnlock2 = New System.Windows.Forms.Button()
        Me.btnLockDoor2 = New System.Windows.Forms.Button()
        Me.ComboKeypadWiegand = New System.Windows.Forms.ComboBox()
        Me.ComboCardWiegand = New System.Windows.Forms.ComboBox()
        Me.lblRelayTime2 = New System.Windows.Forms.Label()
        Me.ComboReaderType = New System.Windows.Forms.ComboBox()
        Me.lblReaderName = New System.Windows.Forms.Label()
        Me.lblReaderType = New System.Windows.Forms.Label()
        Me.CheckBacklight = New System.Windows.Forms.CheckBox()
        Me.CheckBuzzer = New System.Windows.Forms.CheckBox()
        Me.lblRelayTime1 = New System.Windows.Forms.Label()
        Me.lblCardWiegand = New System.Windows.Forms.Label()
        Me.lblKeypadWiegand = New System.Windows.Forms.Label()
        Me.txtRelayTime1 = New System.Windows.Forms.TextBox()
        Me.lblRelayModes1 = New System.Windows.Forms.Label()
        Me.btnActivateDoor1 = New System.Windows.Forms.Button()
        Me.btnKeepUnlock1 = New System.Windows.Forms.Button()
        Me.btnLockDoor1 = New System.Windows.Forms.Button()
        Me.txtRelay1Name = New System.Windows.Forms.TextBox()
        Me.txtRelay2Name = New System.Windows.Forms.TextBox()
        Me.lblSerial = New System.Windows.Forms.Label()
        Me.btnDetectReaderType = New System.Windows.Forms.Button()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.lblFrom1 = New System.Windows.Forms.Label()
        Me.dtpAutoOpen1 = New System.Windows.Forms.DateTimePicker()
        Me.lblTo1 = New System.Windows.Forms.Label()
        Me.dtpAutoClose1 = New System.Windows.Forms.DateTimePicker()
        Me.CheckDay2 = New System.Windows.Forms.CheckBox()
        Me.CheckDay3 = New System.Windows.Forms.CheckBox()
        Me.CheckDay4 = New System.Windows.Forms.CheckBox()
        Me.CheckDay5 = New System.Windows.Forms.CheckBox()
        Me.CheckDay6 = New System.Windows.Forms.CheckBox()
        Me.CheckDay1 = New System.Windows.Forms.CheckBox()
        Me.CheckDay7 = New System.Windows.Forms.CheckBox()
        Me.CheckDay8 = New System.Windows.Forms.CheckBox()
        Me.flpBLEButtons = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnUpdateReader = New System.Windows.Forms.Button()
        Me.btnGetReaderPropertiees = New System.Windows.Forms.Button()
        Me.btnUploadUserToReader = New System.Windows.Forms.Button()
        Me.btnGetEvents = New System.Windows.Forms.Button()
        Me.btnDeleteAllEvents = New System.Windows.Forms.Button()
        Me.btnChangePassword = New System.Windows.Forms.Button()
        Me.btnFirmwareUpdate = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.lblSyncReaderInfo = New System.Windows.Forms.Label()
        Me.lblMobileSoftwareInfo = New System.Windows.Forms.Label()
        Me.dgvReaders = New System.Windows.Forms.DataGridView()
        Me.colReaderName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRedBr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tlpReaders = New System.Windows.Forms.TableLayoutPanel()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.flpMainButtons = New System.Windows.Forms.FlowLayoutPanel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabBasic = New System.Windows.Forms.TabPage()
        Me.flpDetails = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel6 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel7 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel8 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel9 = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblPasswordChars1 = New System.Windows.Forms.Label()
        Me.TabRelay1 = New System.Windows.Forms.TabPage()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel10 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblAutoOpenWarning = New System.Windows.Forms.Label()
        Me.TabRelay2 = New System.Windows.Forms.TabPage()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel11 = New System.Windows.Forms.FlowLayoutPanel()
        Me.tmrWait = New System.Windows.Forms.Timer(Me.components)
        Me.flpBLEButtons.SuspendLayout()
        CType(Me.dgvReaders, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpReaders.SuspendLayout()
        Me.flpMainButtons.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.tabBasic.SuspendLayout()
        Me.flpDetails.SuspendLayout()
        Me.FlowLayoutPanel6.SuspendLayout()
        Me.FlowLayoutPanel5.SuspendLayout()
        Me.FlowLayoutPanel7.SuspendLayout()
        Me.FlowLayoutPanel8.SuspendLayout()
        Me.FlowLayoutPanel9.SuspendLayout()
        Me.TabRelay1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel10.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.TabRelay2.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.FlowLayoutPanel11.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblFrom2
        '
        Me.lblFrom2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblFrom2.AutoSize = True
        Me.lblFrom2.Location = New System.Drawing.Point(2, 6)
        Me.lblFrom2.Margin = New System.Windows.Forms.Padding(2)
        Me.lblFrom2.Name = "lblFrom2"
        Me.lblFrom2.Size = New System.Drawing.Size(62, 17)
        Me.lblFrom2.TabIndex = 76
        Me.lblFrom2.Text = "lblFrom2"
        '
        'dtpAutoOpen2
        '
        Me.dtpAutoOpen2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.dtpAutoOpen2.CustomFormat = "HH:mm"
        Me.dtpAutoOpen2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpAutoOpen2.Location = New System.Drawing.Point(69, 3)
        Me.dtpAutoOpen2.Name = "dtpAutoOpen2"
        Me.dtpAutoOpen2.ShowUpDown = True
        Me.dtpAutoOpen2.Size = New System.Drawing.Size(74, 23)
        Me.dtpAutoOpen2.TabIndex = 1
        '
        'lblTo2
        '
        Me.lblTo2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTo2.AutoSize = True
        Me.lblTo2.Location = New System.Drawing.Point(149, 6)
        Me.lblTo2.Name = "lblTo2"
        Me.lblTo2.Size = New System.Drawing.Size(47, 17)
        Me.lblTo2.TabIndex = 65
        Me.lblTo2.Text = "lblTo2"
        '
        'dtpAutoClose2
        '
        Me.dtpAutoClose2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.dtpAutoClose2.CustomFormat = "HH:mm"
        Me.FlowLayoutPanel3.SetFlowBreak(Me.dtpAutoClose2, True)
        Me.dtpAutoClose2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpAutoClose2.Location = New System.Drawing.Point(202, 3)
        Me.dtpAutoClose2.Name = "dtpAutoClose2"
        Me.dtpAutoClose2.ShowUpDown = True
        Me.dtpAutoClose2.Size = New System.Drawing.Size(74, 23)
        Me.dtpAutoClose2.TabIndex = 66
        '
        'CheckDay10
        '
        Me.CheckDay10.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckDay10.AutoSize = True
        Me.CheckDay10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDay10.Location = New System.Drawing.Point(3, 32)
        Me.CheckDay10.Name = "CheckDay10"
        Me.CheckDay10.Size = New System.Drawing.Size(104, 20)
        Me.CheckDay10.TabIndex = 68
        Me.CheckDay10.Text = "CheckDay10"
        Me.CheckDay10.UseVisualStyleBackColor = True
        '
        'CheckDay11
        '
        Me.CheckDay11.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckDay11.AutoSize = True
        Me.CheckDay11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDay11.Location = New System.Drawing.Point(113, 32)
        Me.CheckDay11.Name = "CheckDay11"
        Me.CheckDay11.Size = New System.Drawing.Size(104, 20)
        Me.CheckDay11.TabIndex = 69
        Me.CheckDay11.Text = "CheckDay11"
        Me.CheckDay11.UseVisualStyleBackColor = True
        '
        'CheckDay12
        '
        Me.CheckDay12.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckDay12.AutoSize = True
        Me.CheckDay12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDay12.Location = New System.Drawing.Point(223, 32)
        Me.CheckDay12.Name = "CheckDay12"
        Me.CheckDay12.Size = New System.Drawing.Size(104, 20)
        Me.CheckDay12.TabIndex = 70
        Me.CheckDay12.Text = "CheckDay12"
        Me.CheckDay12.UseVisualStyleBackColor = True
        '
        'CheckDay13
        '
        Me.CheckDay13.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckDay13.AutoSize = True
        Me.CheckDay13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDay13.Location = New System.Drawing.Point(333, 32)
        Me.CheckDay13.Name = "CheckDay13"
        Me.CheckDay13.Size = New System.Drawing.Size(104, 20)
        Me.CheckDay13.TabIndex = 71
        Me.CheckDay13.Text = "CheckDay13"
        Me.CheckDay13.UseVisualStyleBackColor = True
        '
        'CheckDay14
        '
        Me.CheckDay14.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckDay14.AutoSize = True
        Me.FlowLayoutPanel3.SetFlowBreak(Me.CheckDay14, True)
        Me.CheckDay14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDay14.Location = New System.Drawing.Point(443, 32)
        Me.CheckDay14.Name = "CheckDay14"
        Me.CheckDay14.Size = New System.Drawing.Size(104, 20)
        Me.CheckDay14.TabIndex = 72
        Me.CheckDay14.Text = "CheckDay14"
        Me.CheckDay14.UseVisualStyleBackColor = True
        '
        'CheckDay9
        '
        Me.CheckDay9.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckDay9.AutoSize = True
        Me.CheckDay9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDay9.ForeColor = System.Drawing.Color.Red
        Me.CheckDay9.Location = New System.Drawing.Point(113, 58)
        Me.CheckDay9.Name = "CheckDay9"
        Me.CheckDay9.Size = New System.Drawing.Size(97, 20)
        Me.CheckDay9.TabIndex = 67
        Me.CheckDay9.Text = "CheckDay9"
        Me.CheckDay9.UseVisualStyleBackColor = True
        '
        'CheckDay15
        '
        Me.CheckDay15.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckDay15.AutoSize = True
        Me.CheckDay15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDay15.Location = New System.Drawing.Point(3, 58)
        Me.CheckDay15.Name = "CheckDay15"
        Me.CheckDay15.Size = New System.Drawing.Size(104, 20)
        Me.CheckDay15.TabIndex = 73
        Me.CheckDay15.Text = "CheckDay15"
        Me.CheckDay15.UseVisualStyleBackColor = True
        '
        'CheckDay16
        '
        Me.CheckDay16.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckDay16.AutoSize = True
        Me.CheckDay16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDay16.ForeColor = System.Drawing.Color.Red
        Me.CheckDay16.Location = New System.Drawing.Point(216, 58)
        Me.CheckDay16.Name = "CheckDay16"
        Me.CheckDay16.Size = New System.Drawing.Size(104, 20)
        Me.CheckDay16.TabIndex = 74
        Me.CheckDay16.Text = "CheckDay16"
        Me.CheckDay16.UseVisualStyleBackColor = True
        '
        'lblAutoOpen2
        '
        Me.lblAutoOpen2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblAutoOpen2.AutoSize = True
        Me.lblAutoOpen2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAutoOpen2.Location = New System.Drawing.Point(2, 186)
        Me.lblAutoOpen2.Margin = New System.Windows.Forms.Padding(2)
        Me.lblAutoOpen2.MaximumSize = New System.Drawing.Size(200, 0)
        Me.lblAutoOpen2.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lblAutoOpen2.Name = "lblAutoOpen2"
        Me.lblAutoOpen2.Size = New System.Drawing.Size(200, 18)
        Me.lblAutoOpen2.TabIndex = 65
        Me.lblAutoOpen2.Text = "lblAutoOpen2"
        '
        'lblAutoOpen1
        '
        Me.lblAutoOpen1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblAutoOpen1.AutoSize = True
        Me.lblAutoOpen1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAutoOpen1.Location = New System.Drawing.Point(2, 130)
        Me.lblAutoOpen1.Margin = New System.Windows.Forms.Padding(2)
        Me.lblAutoOpen1.MaximumSize = New System.Drawing.Size(200, 0)
        Me.lblAutoOpen1.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lblAutoOpen1.Name = "lblAutoOpen1"
        Me.lblAutoOpen1.Size = New System.Drawing.Size(200, 18)
        Me.lblAutoOpen1.TabIndex = 64
        Me.lblAutoOpen1.Text = "lblAutoOpen1"
        '
        'txtReaderSerial
        '
        Me.txtReaderSerial.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtReaderSerial.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtReaderSerial.Location = New System.Drawing.Point(2, 5)
        Me.txtReaderSerial.Margin = New System.Windows.Forms.Padding(2)
        Me.txtReaderSerial.MaxLength = 12
        Me.txtReaderSerial.Name = "txtReaderSerial"
        Me.txtReaderSerial.Size = New System.Drawing.Size(117, 23)
        Me.txtReaderSerial.TabIndex = 17
        '
        'btnShowPassword
        '
        Me.btnShowPassword.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnShowPassword.AutoSize = True
        Me.btnShowPassword.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flpDetails.SetFlowBreak(Me.btnShowPassword, True)
        Me.btnShowPassword.Location = New System.Drawing.Point(203, 305)
        Me.btnShowPassword.Margin = New System.Windows.Forms.Padding(203, 3, 3, 3)
        Me.btnShowPassword.Name = "btnShowPassword"
        Me.btnShowPassword.Size = New System.Drawing.Size(133, 27)
        Me.btnShowPassword.TabIndex = 63
        Me.btnShowPassword.Text = "btnShowPassword"
        Me.btnShowPassword.UseVisualStyleBackColor = False
        '
        'txtPassword
        '
        Me.txtPassword.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtPassword.Location = New System.Drawing.Point(2, 2)
        Me.txtPassword.Margin = New System.Windows.Forms.Padding(2)
        Me.txtPassword.MaxLength = 8
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(35)
        Me.txtPassword.Size = New System.Drawing.Size(117, 23)
        Me.txtPassword.TabIndex = 20
        '
        'btnAvailableReaders
        '
        Me.btnAvailableReaders.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnAvailableReaders.AutoSize = True
        Me.btnAvailableReaders.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel7.SetFlowBreak(Me.btnAvailableReaders, True)
        Me.btnAvailableReaders.Location = New System.Drawing.Point(124, 3)
        Me.btnAvailableReaders.Name = "btnAvailableReaders"
        Me.btnAvailableReaders.Size = New System.Drawing.Size(148, 27)
        Me.btnAvailableReaders.TabIndex = 18
        Me.btnAvailableReaders.Text = "btnScannedReaders"
        Me.btnAvailableReaders.UseVisualStyleBackColor = False
        '
        'txtReaderName
        '
        Me.txtReaderName.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.flpDetails.SetFlowBreak(Me.txtReaderName, True)
        Me.txtReaderName.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReaderName.Location = New System.Drawing.Point(206, 2)
        Me.txtReaderName.Margin = New System.Windows.Forms.Padding(2)
        Me.txtReaderName.MaxLength = 50
        Me.txtReaderName.Name = "txtReaderName"
        Me.txtReaderName.Size = New System.Drawing.Size(317, 23)
        Me.txtReaderName.TabIndex = 1
        '
        'txtPairingKey
        '
        Me.txtPairingKey.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtPairingKey.Location = New System.Drawing.Point(2, 2)
        Me.txtPairingKey.Margin = New System.Windows.Forms.Padding(2)
        Me.txtPairingKey.MaxLength = 8
        Me.txtPairingKey.Name = "txtPairingKey"
        Me.txtPairingKey.PasswordChar = Global.Microsoft.VisualBasic.ChrW(35)
        Me.txtPairingKey.Size = New System.Drawing.Size(117, 23)
        Me.txtPairingKey.TabIndex = 19
        '
        'LabelCardWiegandInfo
        '
        Me.LabelCardWiegandInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelCardWiegandInfo.AutoEllipsis = True
        Me.LabelCardWiegandInfo.AutoSize = True
        Me.LabelCardWiegandInfo.BackColor = System.Drawing.SystemColors.Info
        Me.LabelCardWiegandInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FlowLayoutPanel5.SetFlowBreak(Me.LabelCardWiegandInfo, True)
        Me.LabelCardWiegandInfo.ForeColor = System.Drawing.SystemColors.InfoText
        Me.LabelCardWiegandInfo.Location = New System.Drawing.Point(323, 3)
        Me.LabelCardWiegandInfo.Margin = New System.Windows.Forms.Padding(3)
        Me.LabelCardWiegandInfo.MaximumSize = New System.Drawing.Size(343, 0)
        Me.LabelCardWiegandInfo.Name = "LabelCardWiegandInfo"
        Me.LabelCardWiegandInfo.Size = New System.Drawing.Size(154, 23)
        Me.LabelCardWiegandInfo.TabIndex = 62
        Me.LabelCardWiegandInfo.Text = "LabelCardWiegandInfo"
        Me.LabelCardWiegandInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPairingKey
        '
        Me.lblPairingKey.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblPairingKey.AutoSize = True
        Me.lblPairingKey.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPairingKey.Location = New System.Drawing.Point(2, 240)
        Me.lblPairingKey.Margin = New System.Windows.Forms.Padding(2)
        Me.lblPairingKey.MaximumSize = New System.Drawing.Size(200, 0)
        Me.lblPairingKey.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lblPairingKey.Name = "lblPairingKey"
        Me.lblPairingKey.Size = New System.Drawing.Size(200, 18)
        Me.lblPairingKey.TabIndex = 56
        Me.lblPairingKey.Text = "lblPairingKey"
        '
        'lblPasswordChars
        '
        Me.lblPasswordChars.AllowDrop = True
        Me.lblPasswordChars.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblPasswordChars.AutoSize = True
        Me.lblPasswordChars.BackColor = System.Drawing.SystemColors.Info
        Me.lblPasswordChars.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FlowLayoutPanel8.SetFlowBreak(Me.lblPasswordChars, True)
        Me.lblPasswordChars.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lblPasswordChars.Location = New System.Drawing.Point(124, 3)
        Me.lblPasswordChars.Margin = New System.Windows.Forms.Padding(3)
        Me.lblPasswordChars.MaximumSize = New System.Drawing.Size(200, 0)
        Me.lblPasswordChars.Name = "lblPasswordChars"
        Me.lblPasswordChars.Size = New System.Drawing.Size(122, 21)
        Me.lblPasswordChars.TabIndex = 61
        Me.lblPasswordChars.Text = "lblPasswordChars"
        Me.lblPasswordChars.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRelay1Name
        '
        Me.lblRelay1Name.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblRelay1Name.AutoSize = True
        Me.lblRelay1Name.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRelay1Name.Location = New System.Drawing.Point(2, 4)
        Me.lblRelay1Name.Margin = New System.Windows.Forms.Padding(2)
        Me.lblRelay1Name.MaximumSize = New System.Drawing.Size(200, 0)
        Me.lblRelay1Name.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lblRelay1Name.Name = "lblRelay1Name"
        Me.lblRelay1Name.Size = New System.Drawing.Size(200, 18)
        Me.lblRelay1Name.TabIndex = 49
        Me.lblRelay1Name.Text = "lblRelay1Name"
        '
        'lblRelay2Name
        '
        Me.lblRelay2Name.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblRelay2Name.AutoSize = True
        Me.lblRelay2Name.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRelay2Name.Location = New System.Drawing.Point(2, 4)
        Me.lblRelay2Name.Margin = New System.Windows.Forms.Padding(2)
        Me.lblRelay2Name.MaximumSize = New System.Drawing.Size(200, 0)
        Me.lblRelay2Name.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lblRelay2Name.Name = "lblRelay2Name"
        Me.lblRelay2Name.Size = New System.Drawing.Size(200, 18)
        Me.lblRelay2Name.TabIndex = 48
        Me.lblRelay2Name.Text = "lblRelay2Name"
        '
        'txtRelayTime2
        '
        Me.txtRelayTime2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtRelayTime2.Location = New System.Drawing.Point(2, 2)
        Me.txtRelayTime2.Margin = New System.Windows.Forms.Padding(2)
        Me.txtRelayTime2.MaxLength = 3
        Me.txtRelayTime2.Name = "txtRelayTime2"
        Me.txtRelayTime2.Size = New System.Drawing.Size(48, 23)
        Me.txtRelayTime2.TabIndex = 11
        Me.txtRelayTime2.Text = "3"
        Me.txtRelayTime2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblRelayModes2
        '
        Me.lblRelayModes2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblRelayModes2.AutoEllipsis = True
        Me.lblRelayModes2.AutoSize = True
        Me.FlowLayoutPanel11.SetFlowBreak(Me.lblRelayModes2, True)
        Me.lblRelayModes2.Location = New System.Drawing.Point(55, 5)
        Me.lblRelayModes2.Name = "lblRelayModes2"
        Me.lblRelayModes2.Size = New System.Drawing.Size(108, 17)
        Me.lblRelayModes2.TabIndex = 37
        Me.lblRelayModes2.Text = "lblRelayModes2"
        '
        'btnActivateDoor2
        '
        Me.btnActivateDoor2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnActivateDoor2.AutoSize = True
        Me.btnActivateDoor2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnActivateDoor2.Location = New System.Drawing.Point(3, 30)
        Me.btnActivateDoor2.Name = "btnActivateDoor2"
        Me.btnActivateDoor2.Size = New System.Drawing.Size(127, 27)
        Me.btnActivateDoor2.TabIndex = 12
        Me.btnActivateDoor2.Tag = "2"
        Me.btnActivateDoor2.Text = "btnActivateDoor2"
        Me.btnActivateDoor2.UseVisualStyleBackColor = False
        '
        'btnKeepUnlock2
        '
        Me.btnKeepUnlock2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnKeepUnlock2.AutoSize = True
        Me.btnKeepUnlock2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnKeepUnlock2.Location = New System.Drawing.Point(136, 30)
        Me.btnKeepUnlock2.Name = "btnKeepUnlock2"
        Me.btnKeepUnlock2.Size = New System.Drawing.Size(122, 27)
        Me.btnKeepUnlock2.TabIndex = 13
        Me.btnKeepUnlock2.Tag = "2"
        Me.btnKeepUnlock2.Text = "btnKeepUnlock2"
        Me.btnKeepUnlock2.UseVisualStyleBackColor = False
        '
        'btnLockDoor2
        '
        Me.btnLockDoor2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnLockDoor2.AutoSize = True
        Me.btnLockDoor2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnLockDoor2.Location = New System.Drawing.Point(264, 30)
        Me.btnLockDoor2.Name = "btnLockDoor2"
        Me.btnLockDoor2.Size = New System.Drawing.Size(107, 27)
        Me.btnLockDoor2.TabIndex = 14
        Me.btnLockDoor2.Tag = "2"
        Me.btnLockDoor2.Text = "btnLockDoor2"
        Me.btnLockDoor2.UseVisualStyleBackColor = False
        '
        'ComboKeypadWiegand
        '
        Me.ComboKeypadWiegand.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ComboKeypadWiegand.DisplayMember = "Key"
        Me.ComboKeypadWiegand.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.flpDetails.SetFlowBreak(Me.ComboKeypadWiegand, True)
        Me.ComboKeypadWiegand.FormattingEnabled = True
        Me.ComboKeypadWiegand.Location = New System.Drawing.Point(206, 164)
        Me.ComboKeypadWiegand.Margin = New System.Windows.Forms.Padding(2)
        Me.ComboKeypadWiegand.Name = "ComboKeypadWiegand"
        Me.ComboKeypadWiegand.Size = New System.Drawing.Size(316, 25)
        Me.ComboKeypadWiegand.TabIndex = 16
        Me.ComboKeypadWiegand.ValueMember = "Value"
        '
        'ComboCardWiegand
        '
        Me.ComboCardWiegand.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ComboCardWiegand.DisplayMember = "Key"
        Me.ComboCardWiegand.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboCardWiegand.FormattingEnabled = True
        Me.ComboCardWiegand.Location = New System.Drawing.Point(2, 2)
        Me.ComboCardWiegand.Margin = New System.Windows.Forms.Padding(2)
        Me.ComboCardWiegand.Name = "ComboCardWiegand"
        Me.ComboCardWiegand.Size = New System.Drawing.Size(316, 25)
        Me.ComboCardWiegand.TabIndex = 15
        Me.ComboCardWiegand.ValueMember = "Value"
        '
        'lblRelayTime2
        '
        Me.lblRelayTime2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblRelayTime2.AutoSize = True
        Me.lblRelayTime2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRelayTime2.Location = New System.Drawing.Point(2, 52)
        Me.lblRelayTime2.Margin = New System.Windows.Forms.Padding(2)
        Me.lblRelayTime2.MaximumSize = New System.Drawing.Size(200, 0)
        Me.lblRelayTime2.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lblRelayTime2.Name = "lblRelayTime2"
        Me.lblRelayTime2.Size = New System.Drawing.Size(200, 18)
        Me.lblRelayTime2.TabIndex = 38
        Me.lblRelayTime2.Text = "lblRelayTime2"
        '
        'ComboReaderType
        '
        Me.ComboReaderType.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.ComboReaderType.DisplayMember = "Key"
        Me.ComboReaderType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboReaderType.FormattingEnabled = True
        Me.ComboReaderType.Location = New System.Drawing.Point(2, 8)
        Me.ComboReaderType.Margin = New System.Windows.Forms.Padding(2)
        Me.ComboReaderType.Name = "ComboReaderType"
        Me.ComboReaderType.Size = New System.Drawing.Size(317, 25)
        Me.ComboReaderType.TabIndex = 2
        Me.ComboReaderType.ValueMember = "Value"
        '
        'lblReaderName
        '
        Me.lblReaderName.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblReaderName.AutoSize = True
        Me.lblReaderName.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReaderName.Location = New System.Drawing.Point(2, 4)
        Me.lblReaderName.Margin = New System.Windows.Forms.Padding(2)
        Me.lblReaderName.MaximumSize = New System.Drawing.Size(200, 0)
        Me.lblReaderName.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lblReaderName.Name = "lblReaderName"
        Me.lblReaderName.Size = New System.Drawing.Size(200, 18)
        Me.lblReaderName.TabIndex = 27
        Me.lblReaderName.Text = "lblReaderName"
        '
        'lblReaderType
        '
        Me.lblReaderType.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblReaderType.AutoSize = True
        Me.lblReaderType.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReaderType.Location = New System.Drawing.Point(2, 41)
        Me.lblReaderType.Margin = New System.Windows.Forms.Padding(2)
        Me.lblReaderType.MaximumSize = New System.Drawing.Size(200, 0)
        Me.lblReaderType.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lblReaderType.Name = "lblReaderType"
        Me.lblReaderType.Size = New System.Drawing.Size(200, 18)
        Me.lblReaderType.TabIndex = 29
        Me.lblReaderType.Text = "lblReaderType"
        '
        'CheckBacklight
        '
        Me.CheckBacklight.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckBacklight.AutoSize = True
        Me.flpDetails.SetFlowBreak(Me.CheckBacklight, True)
        Me.CheckBacklight.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBacklight.Location = New System.Drawing.Point(2, 75)
        Me.CheckBacklight.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBacklight.Name = "CheckBacklight"
        Me.CheckBacklight.Size = New System.Drawing.Size(144, 22)
        Me.CheckBacklight.TabIndex = 5
        Me.CheckBacklight.Text = "CheckBacklight"
        Me.CheckBacklight.UseVisualStyleBackColor = True
        '
        'CheckBuzzer
        '
        Me.CheckBuzzer.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckBuzzer.AutoSize = True
        Me.flpDetails.SetFlowBreak(Me.CheckBuzzer, True)
        Me.CheckBuzzer.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBuzzer.Location = New System.Drawing.Point(2, 101)
        Me.CheckBuzzer.Margin = New System.Windows.Forms.Padding(2)
        Me.CheckBuzzer.Name = "CheckBuzzer"
        Me.CheckBuzzer.Size = New System.Drawing.Size(128, 22)
        Me.CheckBuzzer.TabIndex = 6
        Me.CheckBuzzer.Text = "CheckBuzzer"
        Me.CheckBuzzer.UseVisualStyleBackColor = True
        '
        'lblRelayTime1
        '
        Me.lblRelayTime1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblRelayTime1.AutoSize = True
        Me.lblRelayTime1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRelayTime1.Location = New System.Drawing.Point(2, 52)
        Me.lblRelayTime1.Margin = New System.Windows.Forms.Padding(2)
        Me.lblRelayTime1.MaximumSize = New System.Drawing.Size(200, 0)
        Me.lblRelayTime1.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lblRelayTime1.Name = "lblRelayTime1"
        Me.lblRelayTime1.Size = New System.Drawing.Size(200, 18)
        Me.lblRelayTime1.TabIndex = 35
        Me.lblRelayTime1.Text = "lblRelayTime1"
        '
        'lblCardWiegand
        '
        Me.lblCardWiegand.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblCardWiegand.AutoSize = True
        Me.lblCardWiegand.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCardWiegand.Location = New System.Drawing.Point(2, 134)
        Me.lblCardWiegand.Margin = New System.Windows.Forms.Padding(2)
        Me.lblCardWiegand.MaximumSize = New System.Drawing.Size(200, 0)
        Me.lblCardWiegand.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lblCardWiegand.Name = "lblCardWiegand"
        Me.lblCardWiegand.Size = New System.Drawing.Size(200, 18)
        Me.lblCardWiegand.TabIndex = 41
        Me.lblCardWiegand.Text = "lblCardWiegand"
        '
        'lblKeypadWiegand
        '
        Me.lblKeypadWiegand.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblKeypadWiegand.AutoSize = True
        Me.lblKeypadWiegand.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKeypadWiegand.Location = New System.Drawing.Point(2, 167)
        Me.lblKeypadWiegand.Margin = New System.Windows.Forms.Padding(2)
        Me.lblKeypadWiegand.MaximumSize = New System.Drawing.Size(200, 0)
        Me.lblKeypadWiegand.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lblKeypadWiegand.Name = "lblKeypadWiegand"
        Me.lblKeypadWiegand.Size = New System.Drawing.Size(200, 18)
        Me.lblKeypadWiegand.TabIndex = 43
        Me.lblKeypadWiegand.Text = "lblKeypadWiegand"
        '
        'txtRelayTime1
        '
        Me.txtRelayTime1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtRelayTime1.Location = New System.Drawing.Point(2, 2)
        Me.txtRelayTime1.Margin = New System.Windows.Forms.Padding(2)
        Me.txtRelayTime1.MaxLength = 3
        Me.txtRelayTime1.Name = "txtRelayTime1"
        Me.txtRelayTime1.Size = New System.Drawing.Size(48, 23)
        Me.txtRelayTime1.TabIndex = 7
        Me.txtRelayTime1.Text = "3"
        Me.txtRelayTime1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblRelayModes1
        '
        Me.lblRelayModes1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblRelayModes1.AutoEllipsis = True
        Me.lblRelayModes1.AutoSize = True
        Me.FlowLayoutPanel10.SetFlowBreak(Me.lblRelayModes1, True)
        Me.lblRelayModes1.Location = New System.Drawing.Point(55, 5)
        Me.lblRelayModes1.Name = "lblRelayModes1"
        Me.lblRelayModes1.Size = New System.Drawing.Size(108, 17)
        Me.lblRelayModes1.TabIndex = 37
        Me.lblRelayModes1.Text = "lblRelayModes1"
        '
        'btnActivateDoor1
        '
        Me.btnActivateDoor1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnActivateDoor1.AutoSize = True
        Me.btnActivateDoor1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnActivateDoor1.Location = New System.Drawing.Point(3, 30)
        Me.btnActivateDoor1.Name = "btnActivateDoor1"
        Me.btnActivateDoor1.Size = New System.Drawing.Size(127, 27)
        Me.btnActivateDoor1.TabIndex = 8
        Me.btnActivateDoor1.Tag = "1"
        Me.btnActivateDoor1.Text = "btnActivateDoor1"
        Me.btnActivateDoor1.UseVisualStyleBackColor = False
        '
        'btnKeepUnlock1
        '
        Me.btnKeepUnlock1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnKeepUnlock1.AutoSize = True
        Me.btnKeepUnlock1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnKeepUnlock1.Location = New System.Drawing.Point(136, 30)
        Me.btnKeepUnlock1.Name = "btnKeepUnlock1"
        Me.btnKeepUnlock1.Size = New System.Drawing.Size(122, 27)
        Me.btnKeepUnlock1.TabIndex = 9
        Me.btnKeepUnlock1.Tag = "1"
        Me.btnKeepUnlock1.Text = "btnKeepUnlock1"
        Me.btnKeepUnlock1.UseVisualStyleBackColor = False
        '
        'btnLockDoor1
        '
        Me.btnLockDoor1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnLockDoor1.AutoSize = True
        Me.btnLockDoor1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnLockDoor1.Location = New System.Drawing.Point(264, 30)
        Me.btnLockDoor1.Name = "btnLockDoor1"
        Me.btnLockDoor1.Size = New System.Drawing.Size(107, 27)
        Me.btnLockDoor1.TabIndex = 10
        Me.btnLockDoor1.Tag = "1"
        Me.btnLockDoor1.Text = "btnLockDoor1"
        Me.btnLockDoor1.UseVisualStyleBackColor = False
        '
        'txtRelay1Name
        '
        Me.txtRelay1Name.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.FlowLayoutPanel1.SetFlowBreak(Me.txtRelay1Name, True)
        Me.txtRelay1Name.Location = New System.Drawing.Point(206, 2)
        Me.txtRelay1Name.Margin = New System.Windows.Forms.Padding(2)
        Me.txtRelay1Name.MaxLength = 50
        Me.txtRelay1Name.Name = "txtRelay1Name"
        Me.txtRelay1Name.Size = New System.Drawing.Size(317, 23)
        Me.txtRelay1Name.TabIndex = 3
        '
        'txtRelay2Name
        '
        Me.txtRelay2Name.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.FlowLayoutPanel4.SetFlowBreak(Me.txtRelay2Name, True)
        Me.txtRelay2Name.Location = New System.Drawing.Point(206, 2)
        Me.txtRelay2Name.Margin = New System.Windows.Forms.Padding(2)
        Me.txtRelay2Name.MaxLength = 50
        Me.txtRelay2Name.Name = "txtRelay2Name"
        Me.txtRelay2Name.Size = New System.Drawing.Size(317, 23)
        Me.txtRelay2Name.TabIndex = 4
        '
        'lblSerial
        '
        Me.lblSerial.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblSerial.AutoSize = True
        Me.lblSerial.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSerial.Location = New System.Drawing.Point(2, 202)
        Me.lblSerial.Margin = New System.Windows.Forms.Padding(2)
        Me.lblSerial.MaximumSize = New System.Drawing.Size(200, 0)
        Me.lblSerial.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lblSerial.Name = "lblSerial"
        Me.lblSerial.Size = New System.Drawing.Size(200, 18)
        Me.lblSerial.TabIndex = 52
        Me.lblSerial.Text = "lblSerial"
        '
        'btnDetectReaderType
        '
        Me.btnDetectReaderType.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnDetectReaderType.AutoSize = True
        Me.btnDetectReaderType.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnDetectReaderType.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.FlowLayoutPanel6.SetFlowBreak(Me.btnDetectReaderType, True)
        Me.btnDetectReaderType.Image = My.Resources.Resources.imgReader___24
        Me.btnDetectReaderType.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDetectReaderType.Location = New System.Drawing.Point(324, 3)
        Me.btnDetectReaderType.Name = "btnDetectReaderType"
        Me.btnDetectReaderType.Size = New System.Drawing.Size(184, 32)
        Me.btnDetectReaderType.TabIndex = 33
        Me.btnDetectReaderType.Text = "btnDetectReaderType"
        Me.btnDetectReaderType.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnDetectReaderType.UseVisualStyleBackColor = True
        '
        'lblPassword
        '
        Me.lblPassword.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPassword.Location = New System.Drawing.Point(2, 275)
        Me.lblPassword.Margin = New System.Windows.Forms.Padding(2)
        Me.lblPassword.MaximumSize = New System.Drawing.Size(200, 0)
        Me.lblPassword.MinimumSize = New System.Drawing.Size(200, 0)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(200, 18)
        Me.lblPassword.TabIndex = 55
        Me.lblPassword.Text = "lblPassword"
        '
        'lblFrom1
        '
        Me.lblFrom1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblFrom1.AutoSize = True
        Me.lblFrom1.Location = New System.Drawing.Point(2, 6)
        Me.lblFrom1.Margin = New System.Windows.Forms.Padding(2)
        Me.lblFrom1.Name = "lblFrom1"
        Me.lblFrom1.Size = New System.Drawing.Size(62, 17)
        Me.lblFrom1.TabIndex = 75
        Me.lblFrom1.Text = "lblFrom1"
        '
        'dtpAutoOpen1
        '
        Me.dtpAutoOpen1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.dtpAutoOpen1.CustomFormat = "HH:mm"
        Me.dtpAutoOpen1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpAutoOpen1.Location = New System.Drawing.Point(69, 3)
        Me.dtpAutoOpen1.Name = "dtpAutoOpen1"
        Me.dtpAutoOpen1.ShowUpDown = True
        Me.dtpAutoOpen1.Size = New System.Drawing.Size(74, 23)
        Me.dtpAutoOpen1.TabIndex = 1
        '
        'lblTo1
        '
        Me.lblTo1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTo1.AutoSize = True
        Me.lblTo1.Location = New System.Drawing.Point(149, 6)
        Me.lblTo1.Name = "lblTo1"
        Me.lblTo1.Size = New System.Drawing.Size(47, 17)
        Me.lblTo1.TabIndex = 65
        Me.lblTo1.Text = "lblTo1"
        '
        'dtpAutoClose1
        '
        Me.dtpAutoClose1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.dtpAutoClose1.CustomFormat = "HH:mm"
        Me.FlowLayoutPanel2.SetFlowBreak(Me.dtpAutoClose1, True)
        Me.dtpAutoClose1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpAutoClose1.Location = New System.Drawing.Point(202, 3)
        Me.dtpAutoClose1.Name = "dtpAutoClose1"
        Me.dtpAutoClose1.ShowUpDown = True
        Me.dtpAutoClose1.Size = New System.Drawing.Size(74, 23)
        Me.dtpAutoClose1.TabIndex = 66
        '
        'CheckDay2
        '
        Me.CheckDay2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckDay2.AutoSize = True
        Me.CheckDay2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDay2.Location = New System.Drawing.Point(3, 32)
        Me.CheckDay2.Name = "CheckDay2"
        Me.CheckDay2.Size = New System.Drawing.Size(97, 20)
        Me.CheckDay2.TabIndex = 68
        Me.CheckDay2.Text = "CheckDay2"
        Me.CheckDay2.UseVisualStyleBackColor = True
        '
        'CheckDay3
        '
        Me.CheckDay3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckDay3.AutoSize = True
        Me.CheckDay3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDay3.Location = New System.Drawing.Point(106, 32)
        Me.CheckDay3.Name = "CheckDay3"
        Me.CheckDay3.Size = New System.Drawing.Size(97, 20)
        Me.CheckDay3.TabIndex = 69
        Me.CheckDay3.Text = "CheckDay3"
        Me.CheckDay3.UseVisualStyleBackColor = True
        '
        'CheckDay4
        '
        Me.CheckDay4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckDay4.AutoSize = True
        Me.CheckDay4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDay4.Location = New System.Drawing.Point(209, 32)
        Me.CheckDay4.Name = "CheckDay4"
        Me.CheckDay4.Size = New System.Drawing.Size(97, 20)
        Me.CheckDay4.TabIndex = 70
        Me.CheckDay4.Text = "CheckDay4"
        Me.CheckDay4.UseVisualStyleBackColor = True
        '
        'CheckDay5
        '
        Me.CheckDay5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckDay5.AutoSize = True
        Me.CheckDay5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDay5.Location = New System.Drawing.Point(312, 32)
        Me.CheckDay5.Name = "CheckDay5"
        Me.CheckDay5.Size = New System.Drawing.Size(97, 20)
        Me.CheckDay5.TabIndex = 71
        Me.CheckDay5.Text = "CheckDay5"
        Me.CheckDay5.UseVisualStyleBackColor = True
        '
        'CheckDay6
        '
        Me.CheckDay6.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckDay6.AutoSize = True
        Me.FlowLayoutPanel2.SetFlowBreak(Me.CheckDay6, True)
        Me.CheckDay6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDay6.Location = New System.Drawing.Point(415, 32)
        Me.CheckDay6.Name = "CheckDay6"
        Me.CheckDay6.Size = New System.Drawing.Size(97, 20)
        Me.CheckDay6.TabIndex = 72
        Me.CheckDay6.Text = "CheckDay6"
        Me.CheckDay6.UseVisualStyleBackColor = True
        '
        'CheckDay1
        '
        Me.CheckDay1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckDay1.AutoSize = True
        Me.CheckDay1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDay1.ForeColor = System.Drawing.Color.Red
        Me.CheckDay1.Location = New System.Drawing.Point(106, 58)
        Me.CheckDay1.Name = "CheckDay1"
        Me.CheckDay1.Size = New System.Drawing.Size(97, 20)
        Me.CheckDay1.TabIndex = 67
        Me.CheckDay1.Text = "CheckDay1"
        Me.CheckDay1.UseVisualStyleBackColor = True
        '
        'CheckDay7
        '
        Me.CheckDay7.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckDay7.AutoSize = True
        Me.CheckDay7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDay7.Location = New System.Drawing.Point(3, 58)
        Me.CheckDay7.Name = "CheckDay7"
        Me.CheckDay7.Size = New System.Drawing.Size(97, 20)
        Me.CheckDay7.TabIndex = 73
        Me.CheckDay7.Text = "CheckDay7"
        Me.CheckDay7.UseVisualStyleBackColor = True
        '
        'CheckDay8
        '
        Me.CheckDay8.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckDay8.AutoSize = True
        Me.CheckDay8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDay8.ForeColor = System.Drawing.Color.Red
        Me.CheckDay8.Location = New System.Drawing.Point(209, 58)
        Me.CheckDay8.Name = "CheckDay8"
        Me.CheckDay8.Size = New System.Drawing.Size(97, 20)
        Me.CheckDay8.TabIndex = 74
        Me.CheckDay8.Text = "CheckDay8"
        Me.CheckDay8.UseVisualStyleBackColor = True
        '
        'flpBLEButtons
        '
        Me.flpBLEButtons.AutoSize = True
        Me.flpBLEButtons.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpReaders.SetColumnSpan(Me.flpBLEButtons, 4)
        Me.flpBLEButtons.Controls.Add(Me.btnUpdateReader)
        Me.flpBLEButtons.Controls.Add(Me.btnGetReaderPropertiees)
        Me.flpBLEButtons.Controls.Add(Me.btnUploadUserToReader)
        Me.flpBLEButtons.Controls.Add(Me.btnGetEvents)
        Me.flpBLEButtons.Controls.Add(Me.btnDeleteAllEvents)
        Me.flpBLEButtons.Controls.Add(Me.btnChangePassword)
        Me.flpBLEButtons.Controls.Add(Me.btnFirmwareUpdate)
        Me.flpBLEButtons.Enabled = False
        Me.flpBLEButtons.Location = New System.Drawing.Point(0, 411)
        Me.flpBLEButtons.Margin = New System.Windows.Forms.Padding(0)
        Me.flpBLEButtons.Name = "flpBLEButtons"
        Me.flpBLEButtons.Size = New System.Drawing.Size(936, 138)
        Me.flpBLEButtons.TabIndex = 7
        '
        'btnUpdateReader
        '
        Me.btnUpdateReader.AutoSize = True
        Me.btnUpdateReader.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnUpdateReader.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUpdateReader.Image = My.Resources.Resources.imgConfigure
        Me.btnUpdateReader.Location = New System.Drawing.Point(4, 4)
        Me.btnUpdateReader.Margin = New System.Windows.Forms.Padding(4)
        Me.btnUpdateReader.Name = "btnUpdateReader"
        Me.btnUpdateReader.Size = New System.Drawing.Size(133, 61)
        Me.btnUpdateReader.TabIndex = 22
        Me.btnUpdateReader.Text = "btnUpdateReader"
        Me.btnUpdateReader.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnUpdateReader.UseVisualStyleBackColor = True
        '
        'btnGetReaderPropertiees
        '
        Me.btnGetReaderPropertiees.AutoSize = True
        Me.btnGetReaderPropertiees.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnGetReaderPropertiees.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGetReaderPropertiees.Image = My.Resources.Resources.imgGetConfiguration
        Me.btnGetReaderPropertiees.Location = New System.Drawing.Point(145, 4)
        Me.btnGetReaderPropertiees.Margin = New System.Windows.Forms.Padding(4)
        Me.btnGetReaderPropertiees.Name = "btnGetReaderPropertiees"
        Me.btnGetReaderPropertiees.Size = New System.Drawing.Size(183, 61)
        Me.btnGetReaderPropertiees.TabIndex = 26
        Me.btnGetReaderPropertiees.Text = "btnGetReaderPropertiees"
        Me.btnGetReaderPropertiees.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnGetReaderPropertiees.UseVisualStyleBackColor = True
        '
        'btnUploadUserToReader
        '
        Me.btnUploadUserToReader.AutoSize = True
        Me.btnUploadUserToReader.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnUploadUserToReader.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUploadUserToReader.Image = My.Resources.Resources.imgReloadUsers
        Me.btnUploadUserToReader.Location = New System.Drawing.Point(336, 4)
        Me.btnUploadUserToReader.Margin = New System.Windows.Forms.Padding(4)
        Me.btnUploadUserToReader.Name = "btnUploadUserToReader"
        Me.btnUploadUserToReader.Size = New System.Drawing.Size(179, 61)
        Me.btnUploadUserToReader.TabIndex = 23
        Me.btnUploadUserToReader.Text = "btnUploadUserToReader"
        Me.btnUploadUserToReader.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnUploadUserToReader.UseVisualStyleBackColor = True
        '
        'btnGetEvents
        '
        Me.btnGetEvents.AutoSize = True
        Me.btnGetEvents.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnGetEvents.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGetEvents.Image = My.Resources.Resources.imgGetEvents
        Me.btnGetEvents.Location = New System.Drawing.Point(523, 4)
        Me.btnGetEvents.Margin = New System.Windows.Forms.Padding(4)
        Me.btnGetEvents.Name = "btnGetEvents"
        Me.btnGetEvents.Size = New System.Drawing.Size(106, 61)
        Me.btnGetEvents.TabIndex = 24
        Me.btnGetEvents.Text = "btnGetEvents"
        Me.btnGetEvents.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnGetEvents.UseVisualStyleBackColor = True
        '
        'btnDeleteAllEvents
        '
        Me.btnDeleteAllEvents.AutoSize = True
        Me.btnDeleteAllEvents.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnDeleteAllEvents.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDeleteAllEvents.Image = My.Resources.Resources.imgDeleteEvents
        Me.btnDeleteAllEvents.Location = New System.Drawing.Point(637, 4)
        Me.btnDeleteAllEvents.Margin = New System.Windows.Forms.Padding(4)
        Me.btnDeleteAllEvents.Name = "btnDeleteAllEvents"
        Me.btnDeleteAllEvents.Size = New System.Drawing.Size(139, 61)
        Me.btnDeleteAllEvents.TabIndex = 25
        Me.btnDeleteAllEvents.Text = "btnDeleteAllEvents"
        Me.btnDeleteAllEvents.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnDeleteAllEvents.UseVisualStyleBackColor = True
        '
        'btnChangePassword
        '
        Me.btnChangePassword.AutoSize = True
        Me.btnChangePassword.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnChangePassword.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnChangePassword.Image = My.Resources.Resources.imgChangePassword
        Me.btnChangePassword.Location = New System.Drawing.Point(783, 3)
        Me.btnChangePassword.Name = "btnChangePassword"
        Me.btnChangePassword.Size = New System.Drawing.Size(150, 61)
        Me.btnChangePassword.TabIndex = 21
        Me.btnChangePassword.Text = "btnChangePassword"
        Me.btnChangePassword.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnChangePassword.UseVisualStyleBackColor = True
        '
        'btnFirmwareUpdate
        '
        Me.btnFirmwareUpdate.AutoSize = True
        Me.btnFirmwareUpdate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnFirmwareUpdate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFirmwareUpdate.Image = My.Resources.Resources.imgFirmwareUpdate
        Me.btnFirmwareUpdate.Location = New System.Drawing.Point(4, 73)
        Me.btnFirmwareUpdate.Margin = New System.Windows.Forms.Padding(4)
        Me.btnFirmwareUpdate.Name = "btnFirmwareUpdate"
        Me.btnFirmwareUpdate.Size = New System.Drawing.Size(143, 61)
        Me.btnFirmwareUpdate.TabIndex = 27
        Me.btnFirmwareUpdate.Text = "btnFirmwareUpdate"
        Me.btnFirmwareUpdate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnFirmwareUpdate.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.AutoSize = True
        Me.btnSave.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.Image = My.Resources.Resources.imgOK
        Me.btnSave.Location = New System.Drawing.Point(4, 4)
        Me.btnSave.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(72, 61)
        Me.btnSave.TabIndex = 29
        Me.btnSave.Text = "btnSave"
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.AutoSize = True
        Me.btnAdd.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdd.Image = My.Resources.Resources.imgAdd
        Me.btnAdd.Location = New System.Drawing.Point(84, 4)
        Me.btnAdd.Margin = New System.Windows.Forms.Padding(4)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(65, 61)
        Me.btnAdd.TabIndex = 30
        Me.btnAdd.Text = "btnAdd"
        Me.btnAdd.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.AutoSize = True
        Me.btnDelete.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDelete.Image = CType(resources.GetObject("btnDelete.Image"), System.Drawing.Image)
        Me.btnDelete.Location = New System.Drawing.Point(157, 4)
        Me.btnDelete.Margin = New System.Windows.Forms.Padding(4)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(81, 61)
        Me.btnDelete.TabIndex = 31
        Me.btnDelete.Text = "btnDelete"
        Me.btnDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.AutoSize = True
        Me.btnClose.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Image = My.Resources.Resources.imgExit
        Me.btnClose.Location = New System.Drawing.Point(246, 4)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(4)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 61)
        Me.btnClose.TabIndex = 32
        Me.btnClose.Text = "btnClose"
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'lblSyncReaderInfo
        '
        Me.lblSyncReaderInfo.AllowDrop = True
        Me.lblSyncReaderInfo.AutoEllipsis = True
        Me.lblSyncReaderInfo.AutoSize = True
        Me.lblSyncReaderInfo.BackColor = System.Drawing.SystemColors.Info
        Me.lblSyncReaderInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSyncReaderInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSyncReaderInfo.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lblSyncReaderInfo.Location = New System.Drawing.Point(332, 552)
        Me.lblSyncReaderInfo.Margin = New System.Windows.Forms.Padding(3)
        Me.lblSyncReaderInfo.MaximumSize = New System.Drawing.Size(200, 0)
        Me.lblSyncReaderInfo.Name = "lblSyncReaderInfo"
        Me.lblSyncReaderInfo.Size = New System.Drawing.Size(125, 69)
        Me.lblSyncReaderInfo.TabIndex = 62
        Me.lblSyncReaderInfo.Text = "lblSyncReaderInfo"
        Me.lblSyncReaderInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMobileSoftwareInfo
        '
        Me.lblMobileSoftwareInfo.AllowDrop = True
        Me.lblMobileSoftwareInfo.AutoEllipsis = True
        Me.lblMobileSoftwareInfo.AutoSize = True
        Me.lblMobileSoftwareInfo.BackColor = System.Drawing.SystemColors.Info
        Me.lblMobileSoftwareInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMobileSoftwareInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMobileSoftwareInfo.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lblMobileSoftwareInfo.Location = New System.Drawing.Point(52, 552)
        Me.lblMobileSoftwareInfo.Margin = New System.Windows.Forms.Padding(3)
        Me.lblMobileSoftwareInfo.Name = "lblMobileSoftwareInfo"
        Me.lblMobileSoftwareInfo.Size = New System.Drawing.Size(274, 69)
        Me.lblMobileSoftwareInfo.TabIndex = 63
        Me.lblMobileSoftwareInfo.Text = "lblMobileSoftwareInfo"
        Me.lblMobileSoftwareInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvReaders
        '
        Me.dgvReaders.AllowUserToAddRows = False
        Me.dgvReaders.AllowUserToDeleteRows = False
        Me.dgvReaders.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvReaders.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvReaders.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvReaders.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colReaderName, Me.colRedBr})
        Me.tlpReaders.SetColumnSpan(Me.dgvReaders, 2)
        Me.dgvReaders.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvReaders.Location = New System.Drawing.Point(4, 4)
        Me.dgvReaders.Margin = New System.Windows.Forms.Padding(4)
        Me.dgvReaders.MultiSelect = False
        Me.dgvReaders.Name = "dgvReaders"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvReaders.RowHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.dgvReaders.RowHeadersVisible = False
        Me.dgvReaders.RowTemplate.Height = 24
        Me.dgvReaders.Size = New System.Drawing.Size(321, 403)
        Me.dgvReaders.TabIndex = 0
        '
        'colReaderName
        '
        Me.colReaderName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colReaderName.DataPropertyName = "Name"
        Me.colReaderName.HeaderText = "colReaderName"
        Me.colReaderName.MaxInputLength = 50
        Me.colReaderName.Name = "colReaderName"
        '
        'colRedBr
        '
        Me.colRedBr.DataPropertyName = "RedBr"
        Me.colRedBr.HeaderText = ""
        Me.colRedBr.MaxInputLength = 10
        Me.colRedBr.Name = "colRedBr"
        Me.colRedBr.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colRedBr.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colRedBr.Visible = False
        '
        'tlpReaders
        '
        Me.tlpReaders.ColumnCount = 4
        Me.tlpReaders.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 49.0!))
        Me.tlpReaders.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 280.0!))
        Me.tlpReaders.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpReaders.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpReaders.Controls.Add(Me.btnHelp, 0, 2)
        Me.tlpReaders.Controls.Add(Me.dgvReaders, 0, 0)
        Me.tlpReaders.Controls.Add(Me.lblSyncReaderInfo, 2, 2)
        Me.tlpReaders.Controls.Add(Me.lblMobileSoftwareInfo, 1, 2)
        Me.tlpReaders.Controls.Add(Me.flpMainButtons, 3, 2)
        Me.tlpReaders.Controls.Add(Me.flpBLEButtons, 0, 1)
        Me.tlpReaders.Controls.Add(Me.TabControl1, 2, 0)
        Me.tlpReaders.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpReaders.Location = New System.Drawing.Point(0, 0)
        Me.tlpReaders.Name = "tlpReaders"
        Me.tlpReaders.RowCount = 3
        Me.tlpReaders.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 40.0!))
        Me.tlpReaders.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpReaders.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpReaders.Size = New System.Drawing.Size(1078, 624)
        Me.tlpReaders.TabIndex = 1
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.AutoSize = True
        Me.btnHelp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.Image = My.Resources.Resources.imgHelp
        Me.btnHelp.Location = New System.Drawing.Point(4, 580)
        Me.btnHelp.Margin = New System.Windows.Forms.Padding(4)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(40, 40)
        Me.btnHelp.TabIndex = 34
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'flpMainButtons
        '
        Me.flpMainButtons.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flpMainButtons.AutoSize = True
        Me.flpMainButtons.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flpMainButtons.Controls.Add(Me.btnSave)
        Me.flpMainButtons.Controls.Add(Me.btnAdd)
        Me.flpMainButtons.Controls.Add(Me.btnDelete)
        Me.flpMainButtons.Controls.Add(Me.btnClose)
        Me.flpMainButtons.Location = New System.Drawing.Point(750, 552)
        Me.flpMainButtons.Name = "flpMainButtons"
        Me.flpMainButtons.Size = New System.Drawing.Size(325, 69)
        Me.flpMainButtons.TabIndex = 28
        '
        'TabControl1
        '
        Me.TabControl1.Appearance = System.Windows.Forms.TabAppearance.Buttons
        Me.tlpReaders.SetColumnSpan(Me.TabControl1, 2)
        Me.TabControl1.Controls.Add(Me.tabBasic)
        Me.TabControl1.Controls.Add(Me.TabRelay1)
        Me.TabControl1.Controls.Add(Me.TabRelay2)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(332, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(743, 405)
        Me.TabControl1.TabIndex = 71
        '
        'tabBasic
        '
        Me.tabBasic.Controls.Add(Me.flpDetails)
        Me.tabBasic.Location = New System.Drawing.Point(4, 29)
        Me.tabBasic.Name = "tabBasic"
        Me.tabBasic.Padding = New System.Windows.Forms.Padding(3)
        Me.tabBasic.Size = New System.Drawing.Size(735, 372)
        Me.tabBasic.TabIndex = 0
        Me.tabBasic.Text = "tabBasic"
        Me.tabBasic.UseVisualStyleBackColor = True
        '
        'flpDetails
        '
        Me.flpDetails.AutoScroll = True
        Me.flpDetails.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flpDetails.Controls.Add(Me.lblReaderName)
        Me.flpDetails.Controls.Add(Me.txtReaderName)
        Me.flpDetails.Controls.Add(Me.lblReaderType)
        Me.flpDetails.Controls.Add(Me.FlowLayoutPanel6)
        Me.flpDetails.Controls.Add(Me.CheckBacklight)
        Me.flpDetails.Controls.Add(Me.CheckBuzzer)
        Me.flpDetails.Controls.Add(Me.lblCardWiegand)
        Me.flpDetails.Controls.Add(Me.FlowLayoutPanel5)
        Me.flpDetails.Controls.Add(Me.lblKeypadWiegand)
        Me.flpDetails.Controls.Add(Me.ComboKeypadWiegand)
        Me.flpDetails.Controls.Add(Me.lblSerial)
        Me.flpDetails.Controls.Add(Me.FlowLayoutPanel7)
        Me.flpDetails.Controls.Add(Me.lblPairingKey)
        Me.flpDetails.Controls.Add(Me.FlowLayoutPanel8)
        Me.flpDetails.Controls.Add(Me.lblPassword)
        Me.flpDetails.Controls.Add(Me.FlowLayoutPanel9)
        Me.flpDetails.Controls.Add(Me.btnShowPassword)
        Me.flpDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.flpDetails.Location = New System.Drawing.Point(3, 3)
        Me.flpDetails.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.flpDetails.Name = "flpDetails"
        Me.flpDetails.Padding = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.flpDetails.Size = New System.Drawing.Size(729, 366)
        Me.flpDetails.TabIndex = 68
        '
        'FlowLayoutPanel6
        '
        Me.FlowLayoutPanel6.AutoSize = True
        Me.FlowLayoutPanel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FlowLayoutPanel6.Controls.Add(Me.ComboReaderType)
        Me.FlowLayoutPanel6.Controls.Add(Me.btnDetectReaderType)
        Me.flpDetails.SetFlowBreak(Me.FlowLayoutPanel6, True)
        Me.FlowLayoutPanel6.Location = New System.Drawing.Point(207, 30)
        Me.FlowLayoutPanel6.Name = "FlowLayoutPanel6"
        Me.FlowLayoutPanel6.Size = New System.Drawing.Size(513, 40)
        Me.FlowLayoutPanel6.TabIndex = 66
        '
        'FlowLayoutPanel5
        '
        Me.FlowLayoutPanel5.AutoSize = True
        Me.FlowLayoutPanel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FlowLayoutPanel5.Controls.Add(Me.ComboCardWiegand)
        Me.FlowLayoutPanel5.Controls.Add(Me.LabelCardWiegandInfo)
        Me.flpDetails.SetFlowBreak(Me.FlowLayoutPanel5, True)
        Me.FlowLayoutPanel5.Location = New System.Drawing.Point(207, 128)
        Me.FlowLayoutPanel5.Name = "FlowLayoutPanel5"
        Me.FlowLayoutPanel5.Size = New System.Drawing.Size(482, 31)
        Me.FlowLayoutPanel5.TabIndex = 65
        '
        'FlowLayoutPanel7
        '
        Me.FlowLayoutPanel7.AutoSize = True
        Me.FlowLayoutPanel7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FlowLayoutPanel7.Controls.Add(Me.txtReaderSerial)
        Me.FlowLayoutPanel7.Controls.Add(Me.btnAvailableReaders)
        Me.flpDetails.SetFlowBreak(Me.FlowLayoutPanel7, True)
        Me.FlowLayoutPanel7.Location = New System.Drawing.Point(207, 194)
        Me.FlowLayoutPanel7.Name = "FlowLayoutPanel7"
        Me.FlowLayoutPanel7.Size = New System.Drawing.Size(277, 35)
        Me.FlowLayoutPanel7.TabIndex = 67
        '
        'FlowLayoutPanel8
        '
        Me.FlowLayoutPanel8.AutoSize = True
        Me.FlowLayoutPanel8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FlowLayoutPanel8.Controls.Add(Me.txtPairingKey)
        Me.FlowLayoutPanel8.Controls.Add(Me.lblPasswordChars)
        Me.flpDetails.SetFlowBreak(Me.FlowLayoutPanel8, True)
        Me.FlowLayoutPanel8.Location = New System.Drawing.Point(207, 235)
        Me.FlowLayoutPanel8.Name = "FlowLayoutPanel8"
        Me.FlowLayoutPanel8.Size = New System.Drawing.Size(251, 29)
        Me.FlowLayoutPanel8.TabIndex = 68
        '
        'FlowLayoutPanel9
        '
        Me.FlowLayoutPanel9.AutoSize = True
        Me.FlowLayoutPanel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FlowLayoutPanel9.Controls.Add(Me.txtPassword)
        Me.FlowLayoutPanel9.Controls.Add(Me.lblPasswordChars1)
        Me.flpDetails.SetFlowBreak(Me.FlowLayoutPanel9, True)
        Me.FlowLayoutPanel9.Location = New System.Drawing.Point(207, 270)
        Me.FlowLayoutPanel9.Name = "FlowLayoutPanel9"
        Me.FlowLayoutPanel9.Size = New System.Drawing.Size(259, 29)
        Me.FlowLayoutPanel9.TabIndex = 69
        '
        'lblPasswordChars1
        '
        Me.lblPasswordChars1.AllowDrop = True
        Me.lblPasswordChars1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblPasswordChars1.AutoSize = True
        Me.lblPasswordChars1.BackColor = System.Drawing.SystemColors.Info
        Me.lblPasswordChars1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FlowLayoutPanel9.SetFlowBreak(Me.lblPasswordChars1, True)
        Me.lblPasswordChars1.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lblPasswordChars1.Location = New System.Drawing.Point(124, 3)
        Me.lblPasswordChars1.Margin = New System.Windows.Forms.Padding(3)
        Me.lblPasswordChars1.MaximumSize = New System.Drawing.Size(200, 0)
        Me.lblPasswordChars1.Name = "lblPasswordChars1"
        Me.lblPasswordChars1.Size = New System.Drawing.Size(130, 21)
        Me.lblPasswordChars1.TabIndex = 64
        Me.lblPasswordChars1.Text = "lblPasswordChars1"
        Me.lblPasswordChars1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabRelay1
        '
        Me.TabRelay1.Controls.Add(Me.FlowLayoutPanel1)
        Me.TabRelay1.Location = New System.Drawing.Point(4, 25)
        Me.TabRelay1.Name = "TabRelay1"
        Me.TabRelay1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabRelay1.Size = New System.Drawing.Size(735, 453)
        Me.TabRelay1.TabIndex = 1
        Me.TabRelay1.Text = "TabRelay1"
        Me.TabRelay1.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoScroll = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.lblRelay1Name)
        Me.FlowLayoutPanel1.Controls.Add(Me.txtRelay1Name)
        Me.FlowLayoutPanel1.Controls.Add(Me.lblRelayTime1)
        Me.FlowLayoutPanel1.Controls.Add(Me.FlowLayoutPanel10)
        Me.FlowLayoutPanel1.Controls.Add(Me.lblAutoOpen1)
        Me.FlowLayoutPanel1.Controls.Add(Me.FlowLayoutPanel2)
        Me.FlowLayoutPanel1.Controls.Add(Me.lblAutoOpen2)
        Me.FlowLayoutPanel1.Controls.Add(Me.FlowLayoutPanel3)
        Me.FlowLayoutPanel1.Controls.Add(Me.lblAutoOpenWarning)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Padding = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(729, 447)
        Me.FlowLayoutPanel1.TabIndex = 77
        '
        'FlowLayoutPanel10
        '
        Me.FlowLayoutPanel10.AutoSize = True
        Me.FlowLayoutPanel10.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FlowLayoutPanel10.Controls.Add(Me.txtRelayTime1)
        Me.FlowLayoutPanel10.Controls.Add(Me.lblRelayModes1)
        Me.FlowLayoutPanel10.Controls.Add(Me.btnActivateDoor1)
        Me.FlowLayoutPanel10.Controls.Add(Me.btnKeepUnlock1)
        Me.FlowLayoutPanel10.Controls.Add(Me.btnLockDoor1)
        Me.FlowLayoutPanel1.SetFlowBreak(Me.FlowLayoutPanel10, True)
        Me.FlowLayoutPanel10.Location = New System.Drawing.Point(207, 30)
        Me.FlowLayoutPanel10.Name = "FlowLayoutPanel10"
        Me.FlowLayoutPanel10.Size = New System.Drawing.Size(376, 62)
        Me.FlowLayoutPanel10.TabIndex = 79
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FlowLayoutPanel2.Controls.Add(Me.lblFrom1)
        Me.FlowLayoutPanel2.Controls.Add(Me.dtpAutoOpen1)
        Me.FlowLayoutPanel2.Controls.Add(Me.lblTo1)
        Me.FlowLayoutPanel2.Controls.Add(Me.dtpAutoClose1)
        Me.FlowLayoutPanel2.Controls.Add(Me.CheckDay2)
        Me.FlowLayoutPanel2.Controls.Add(Me.CheckDay3)
        Me.FlowLayoutPanel2.Controls.Add(Me.CheckDay4)
        Me.FlowLayoutPanel2.Controls.Add(Me.CheckDay5)
        Me.FlowLayoutPanel2.Controls.Add(Me.CheckDay6)
        Me.FlowLayoutPanel2.Controls.Add(Me.CheckDay7)
        Me.FlowLayoutPanel2.Controls.Add(Me.CheckDay1)
        Me.FlowLayoutPanel2.Controls.Add(Me.CheckDay8)
        Me.FlowLayoutPanel1.SetFlowBreak(Me.FlowLayoutPanel2, True)
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(207, 98)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(517, 83)
        Me.FlowLayoutPanel2.TabIndex = 77
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.FlowLayoutPanel3.AutoSize = True
        Me.FlowLayoutPanel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FlowLayoutPanel3.Controls.Add(Me.lblFrom2)
        Me.FlowLayoutPanel3.Controls.Add(Me.dtpAutoOpen2)
        Me.FlowLayoutPanel3.Controls.Add(Me.lblTo2)
        Me.FlowLayoutPanel3.Controls.Add(Me.dtpAutoClose2)
        Me.FlowLayoutPanel3.Controls.Add(Me.CheckDay10)
        Me.FlowLayoutPanel3.Controls.Add(Me.CheckDay11)
        Me.FlowLayoutPanel3.Controls.Add(Me.CheckDay12)
        Me.FlowLayoutPanel3.Controls.Add(Me.CheckDay13)
        Me.FlowLayoutPanel3.Controls.Add(Me.CheckDay14)
        Me.FlowLayoutPanel3.Controls.Add(Me.CheckDay15)
        Me.FlowLayoutPanel3.Controls.Add(Me.CheckDay9)
        Me.FlowLayoutPanel3.Controls.Add(Me.CheckDay16)
        Me.FlowLayoutPanel1.SetFlowBreak(Me.FlowLayoutPanel3, True)
        Me.FlowLayoutPanel3.Location = New System.Drawing.Point(3, 209)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        Me.FlowLayoutPanel3.Size = New System.Drawing.Size(552, 83)
        Me.FlowLayoutPanel3.TabIndex = 78
        '
        'lblAutoOpenWarning
        '
        Me.lblAutoOpenWarning.AllowDrop = True
        Me.lblAutoOpenWarning.AutoEllipsis = True
        Me.lblAutoOpenWarning.AutoSize = True
        Me.lblAutoOpenWarning.BackColor = System.Drawing.SystemColors.Info
        Me.lblAutoOpenWarning.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAutoOpenWarning.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAutoOpenWarning.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lblAutoOpenWarning.Location = New System.Drawing.Point(3, 298)
        Me.lblAutoOpenWarning.Margin = New System.Windows.Forms.Padding(3)
        Me.lblAutoOpenWarning.Name = "lblAutoOpenWarning"
        Me.lblAutoOpenWarning.Size = New System.Drawing.Size(141, 19)
        Me.lblAutoOpenWarning.TabIndex = 80
        Me.lblAutoOpenWarning.Text = "lblAutoOpenWarning"
        Me.lblAutoOpenWarning.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabRelay2
        '
        Me.TabRelay2.Controls.Add(Me.FlowLayoutPanel4)
        Me.TabRelay2.Location = New System.Drawing.Point(4, 25)
        Me.TabRelay2.Name = "TabRelay2"
        Me.TabRelay2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabRelay2.Size = New System.Drawing.Size(735, 453)
        Me.TabRelay2.TabIndex = 2
        Me.TabRelay2.Text = "TabRelay2"
        Me.TabRelay2.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel4
        '
        Me.FlowLayoutPanel4.AutoScroll = True
        Me.FlowLayoutPanel4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel4.Controls.Add(Me.lblRelay2Name)
        Me.FlowLayoutPanel4.Controls.Add(Me.txtRelay2Name)
        Me.FlowLayoutPanel4.Controls.Add(Me.lblRelayTime2)
        Me.FlowLayoutPanel4.Controls.Add(Me.FlowLayoutPanel11)
        Me.FlowLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel4.Location = New System.Drawing.Point(3, 3)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        Me.FlowLayoutPanel4.Size = New System.Drawing.Size(729, 447)
        Me.FlowLayoutPanel4.TabIndex = 49
        '
        'FlowLayoutPanel11
        '
        Me.FlowLayoutPanel11.AutoSize = True
        Me.FlowLayoutPanel11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FlowLayoutPanel11.Controls.Add(Me.txtRelayTime2)
        Me.FlowLayoutPanel11.Controls.Add(Me.lblRelayModes2)
        Me.FlowLayoutPanel11.Controls.Add(Me.btnActivateDoor2)
        Me.FlowLayoutPanel11.Controls.Add(Me.btnKeepUnlock2)
        Me.FlowLayoutPanel11.Controls.Add(Me.btnLockDoor2)
        Me.FlowLayoutPanel11.Location = New System.Drawing.Point(207, 30)
        Me.FlowLayoutPanel11.Name = "FlowLayoutPanel11"
        Me.FlowLayoutPanel11.Size = New System.Drawing.Size(376, 62)
        Me.FlowLayoutPanel11.TabIndex = 49
        '
        'tmrWait
        '
        Me.tmrWait.Interval = 2000
        '
        'frmReaders
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(1078, 624)
        Me.Controls.Add(Me.tlpReaders)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4, 2, 4, 2)
        Me.Name = "frmReaders"
        Me.ShowIcon = False
        Me.Text = "frmReaders"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.flpBLEButtons.ResumeLayout(False)
        Me.flpBLEButtons.PerformLayout()
        CType(Me.dgvReaders, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpReaders.ResumeLayout(False)
        Me.tlpReaders.PerformLayout()
        Me.flpMainButtons.ResumeLayout(False)
        Me.flpMainButtons.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.tabBasic.ResumeLayout(False)
        Me.flpDetails.ResumeLayout(False)
        Me.flpDetails.PerformLayout()
        Me.FlowLayoutPanel6.ResumeLayout(False)
        Me.FlowLayoutPanel6.PerformLayout()
        Me.FlowLayoutPanel5.ResumeLayout(False)
        Me.FlowLayoutPanel5.PerformLayout()
        Me.FlowLayoutPanel7.ResumeLayout(False)
        Me.FlowLayoutPanel7.PerformLayout()
        Me.FlowLayoutPanel8.ResumeLayout(False)
        Me.FlowLayoutPanel8.PerformLayout()
        Me.FlowLayoutPanel9.ResumeLayout(False)
        Me.FlowLayoutPanel9.PerformLayout()
        Me.TabRelay1.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel10.ResumeLayout(False)
        Me.FlowLayoutPanel10.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.TabRelay2.ResumeLayout(False)
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        Me.FlowLayoutPanel11.ResumeLayout(False)
        Me.FlowLayoutPanel11.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
