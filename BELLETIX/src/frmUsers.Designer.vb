Partial Class frmUsers
    Inherits System.Windows.Forms.Form

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.tlpDetails = New System.Windows.Forms.TableLayoutPanel()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblUserName = New System.Windows.Forms.Label()
        Me.FlowLayoutPanelPicture = New System.Windows.Forms.FlowLayoutPanel()
        Me.picFoto = New System.Windows.Forms.PictureBox()
        Me.btnSetFoto = New System.Windows.Forms.Button()
        Me.btnWebcam = New System.Windows.Forms.Button()
        Me.btnUnsetFoto = New System.Windows.Forms.Button()
        Me.lblPIN = New System.Windows.Forms.Label()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblPINDescription = New System.Windows.Forms.Label()
        Me.txtPIN = New System.Windows.Forms.TextBox()
        Me.lblCardNumber = New System.Windows.Forms.Label()
        Me.txtCard = New System.Windows.Forms.TextBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnCardFromReader = New System.Windows.Forms.Button()
        Me.btnUSBCard = New System.Windows.Forms.Button()
        Me.lblCardReadInfo = New System.Windows.Forms.Label()
        Me.lblAL = New System.Windows.Forms.Label()
        Me.ComboBoxAL = New System.Windows.Forms.ComboBox()
        Me.lblValidity = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblFrom = New System.Windows.Forms.Label()
        Me.dtpTimeFrom = New System.Windows.Forms.DateTimePicker()
        Me.dtpDateFrom = New System.Windows.Forms.DateTimePicker()
        Me.lblTo = New System.Windows.Forms.Label()
        Me.dtpTimeTo = New System.Windows.Forms.DateTimePicker()
        Me.dtpDateTo = New System.Windows.Forms.DateTimePicker()
        Me.FlowLayoutPanel6 = New System.Windows.Forms.FlowLayoutPanel()
        Me.CheckBluetoothRelay2Default = New System.Windows.Forms.CheckBox()
        Me.CheckBluetoothRelay2Open = New System.Windows.Forms.CheckBox()
        Me.CheckBluetoothRelay2Close = New System.Windows.Forms.CheckBox()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblRelay1PIN = New System.Windows.Forms.Label()
        Me.ComboFinger12Relay1 = New System.Windows.Forms.ComboBox()
        Me.lblRelay2PIN = New System.Windows.Forms.Label()
        Me.ComboFinger12Relay2 = New System.Windows.Forms.ComboBox()
        Me.lblBluetoothRelay1Permissions = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblRelay1Card = New System.Windows.Forms.Label()
        Me.ComboFinger11Relay1 = New System.Windows.Forms.ComboBox()
        Me.lblRelay2Card = New System.Windows.Forms.Label()
        Me.ComboFinger11Relay2 = New System.Windows.Forms.ComboBox()
        Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel()
        Me.CheckBluetoothRelay1Default = New System.Windows.Forms.CheckBox()
        Me.CheckBluetoothRelay1Open = New System.Windows.Forms.CheckBox()
        Me.CheckBluetoothRelay1Close = New System.Windows.Forms.CheckBox()
        Me.tlpMain = New System.Windows.Forms.TableLayoutPanel()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.flpButtons = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnDeleteUserData = New System.Windows.Forms.Button()
        Me.btnExcel = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabBasic = New System.Windows.Forms.TabPage()
        Me.TabDetails = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDetail4 = New System.Windows.Forms.TextBox()
        Me.txtDetail5 = New System.Windows.Forms.TextBox()
        Me.txtDetail3 = New System.Windows.Forms.TextBox()
        Me.txtDetail2 = New System.Windows.Forms.TextBox()
        Me.txtDetail1 = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TabAdvanced = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblRelayInfo = New System.Windows.Forms.Label()
        Me.LabelPINAction = New System.Windows.Forms.Label()
        Me.LabelCardAction = New System.Windows.Forms.Label()
        Me.LabelPINActionDescription = New System.Windows.Forms.Label()
        Me.LabelCardActionDescription = New System.Windows.Forms.Label()
        Me.LabelBluetoothActionDescription = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel9 = New System.Windows.Forms.FlowLayoutPanel()
        Me.LabelBluetoothRelay1 = New System.Windows.Forms.Label()
        Me.LabelBluetoothRelay2 = New System.Windows.Forms.Label()
        Me.TabBiometry = New System.Windows.Forms.TabPage()
        Me.dgvFingers = New System.Windows.Forms.DataGridView()
        Me.colImage = New System.Windows.Forms.DataGridViewImageColumn()
        Me.colFingerType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRelay1Operation = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colRelay2Operation = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colUSBEnroll = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.colBTEnroll = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.colDeleteFinger = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.dgvUsers = New System.Windows.Forms.DataGridView()
        Me.colRedBr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colEnabled = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.lblEnrolledFingers = New System.Windows.Forms.Label()
        Me.tmrWait = New System.Windows.Forms.Timer(Me.components)
        Me.tlpDetails.SuspendLayout()
        Me.FlowLayoutPanelPicture.SuspendLayout()
        CType(Me.picFoto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.FlowLayoutPanel6.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.FlowLayoutPanel5.SuspendLayout()
        Me.tlpMain.SuspendLayout()
        Me.flpButtons.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabBasic.SuspendLayout()
        Me.TabDetails.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TabAdvanced.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel9.SuspendLayout()
        Me.TabBiometry.SuspendLayout()
        CType(Me.dgvFingers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlpDetails
        '
        Me.tlpDetails.AutoScroll = True
        Me.tlpDetails.ColumnCount = 3
        Me.tlpDetails.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpDetails.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpDetails.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpDetails.Controls.Add(Me.txtName, 1, 0)
        Me.tlpDetails.Controls.Add(Me.lblUserName, 0, 0)
        Me.tlpDetails.Controls.Add(Me.FlowLayoutPanelPicture, 2, 0)
        Me.tlpDetails.Controls.Add(Me.lblPIN, 0, 1)
        Me.tlpDetails.Controls.Add(Me.TableLayoutPanel3, 1, 1)
        Me.tlpDetails.Controls.Add(Me.lblCardNumber, 0, 2)
        Me.tlpDetails.Controls.Add(Me.txtCard, 1, 2)
        Me.tlpDetails.Controls.Add(Me.FlowLayoutPanel1, 1, 3)
        Me.tlpDetails.Controls.Add(Me.lblAL, 0, 4)
        Me.tlpDetails.Controls.Add(Me.ComboBoxAL, 1, 4)
        Me.tlpDetails.Controls.Add(Me.lblValidity, 0, 5)
        Me.tlpDetails.Controls.Add(Me.FlowLayoutPanel2, 1, 5)
        Me.tlpDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpDetails.Location = New System.Drawing.Point(3, 3)
        Me.tlpDetails.Margin = New System.Windows.Forms.Padding(2, 2, 20, 2)
        Me.tlpDetails.Name = "tlpDetails"
        Me.tlpDetails.RowCount = 6
        Me.tlpDetails.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpDetails.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpDetails.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpDetails.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpDetails.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpDetails.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpDetails.Size = New System.Drawing.Size(529, 446)
        Me.tlpDetails.TabIndex = 0
        '
        'txtName
        '
        Me.txtName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtName.Location = New System.Drawing.Point(108, 3)
        Me.txtName.MaxLength = 50
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(287, 22)
        Me.txtName.TabIndex = 49
        '
        'lblUserName
        '
        Me.lblUserName.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblUserName.AutoSize = True
        Me.lblUserName.Location = New System.Drawing.Point(3, 6)
        Me.lblUserName.Margin = New System.Windows.Forms.Padding(3)
        Me.lblUserName.Name = "lblUserName"
        Me.lblUserName.Size = New System.Drawing.Size(88, 16)
        Me.lblUserName.TabIndex = 68
        Me.lblUserName.Text = "lblUserName"
        '
        'FlowLayoutPanelPicture
        '
        Me.FlowLayoutPanelPicture.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanelPicture.Controls.Add(Me.picFoto)
        Me.FlowLayoutPanelPicture.Controls.Add(Me.btnSetFoto)
        Me.FlowLayoutPanelPicture.Controls.Add(Me.btnWebcam)
        Me.FlowLayoutPanelPicture.Controls.Add(Me.btnUnsetFoto)
        Me.FlowLayoutPanelPicture.Location = New System.Drawing.Point(398, 0)
        Me.FlowLayoutPanelPicture.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanelPicture.Name = "FlowLayoutPanelPicture"
        Me.tlpDetails.SetRowSpan(Me.FlowLayoutPanelPicture, 4)
        Me.FlowLayoutPanelPicture.Size = New System.Drawing.Size(131, 190)
        Me.FlowLayoutPanelPicture.TabIndex = 72
        '
        'picFoto
        '
        Me.picFoto.BackColor = System.Drawing.SystemColors.Control
        Me.picFoto.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.picFoto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FlowLayoutPanelPicture.SetFlowBreak(Me.picFoto, True)
        Me.picFoto.Location = New System.Drawing.Point(3, 3)
        Me.picFoto.Name = "picFoto"
        Me.picFoto.Size = New System.Drawing.Size(124, 148)
        Me.picFoto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picFoto.TabIndex = 49
        Me.picFoto.TabStop = False
        '
        'btnSetFoto
        '
        Me.btnSetFoto.BackColor = System.Drawing.SystemColors.Control
        Me.btnSetFoto.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnSetFoto.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gray
        Me.btnSetFoto.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.btnSetFoto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSetFoto.Image = My.Resources.Resources.imgSetFoto
        Me.btnSetFoto.Location = New System.Drawing.Point(3, 157)
        Me.btnSetFoto.Name = "btnSetFoto"
        Me.btnSetFoto.Size = New System.Drawing.Size(34, 24)
        Me.btnSetFoto.TabIndex = 47
        Me.btnSetFoto.UseVisualStyleBackColor = True
        '
        'btnWebcam
        '
        Me.btnWebcam.BackColor = System.Drawing.SystemColors.Control
        Me.btnWebcam.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnWebcam.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gray
        Me.btnWebcam.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.btnWebcam.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnWebcam.Image = My.Resources.Resources.imgWebcam
        Me.btnWebcam.Location = New System.Drawing.Point(43, 157)
        Me.btnWebcam.Name = "btnWebcam"
        Me.btnWebcam.Size = New System.Drawing.Size(34, 24)
        Me.btnWebcam.TabIndex = 50
        Me.btnWebcam.UseVisualStyleBackColor = True
        '
        'btnUnsetFoto
        '
        Me.btnUnsetFoto.BackColor = System.Drawing.SystemColors.Control
        Me.btnUnsetFoto.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnUnsetFoto.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Gray
        Me.btnUnsetFoto.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Black
        Me.btnUnsetFoto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnUnsetFoto.Image = My.Resources.Resources.imgDeleteFoto
        Me.btnUnsetFoto.Location = New System.Drawing.Point(83, 157)
        Me.btnUnsetFoto.Name = "btnUnsetFoto"
        Me.btnUnsetFoto.Size = New System.Drawing.Size(34, 24)
        Me.btnUnsetFoto.TabIndex = 48
        Me.btnUnsetFoto.UseVisualStyleBackColor = True
        '
        'lblPIN
        '
        Me.lblPIN.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblPIN.AutoSize = True
        Me.lblPIN.Location = New System.Drawing.Point(3, 37)
        Me.lblPIN.Margin = New System.Windows.Forms.Padding(3)
        Me.lblPIN.Name = "lblPIN"
        Me.lblPIN.Size = New System.Drawing.Size(44, 16)
        Me.lblPIN.TabIndex = 55
        Me.lblPIN.Text = "lblPIN"
        Me.lblPIN.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.AutoSize = True
        Me.TableLayoutPanel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.lblPINDescription, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.txtPIN, 0, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(108, 31)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(287, 28)
        Me.TableLayoutPanel3.TabIndex = 7
        '
        'lblPINDescription
        '
        Me.lblPINDescription.AutoSize = True
        Me.lblPINDescription.BackColor = System.Drawing.SystemColors.Info
        Me.lblPINDescription.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPINDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPINDescription.Location = New System.Drawing.Point(144, 3)
        Me.lblPINDescription.Margin = New System.Windows.Forms.Padding(3)
        Me.lblPINDescription.Name = "lblPINDescription"
        Me.lblPINDescription.Size = New System.Drawing.Size(140, 22)
        Me.lblPINDescription.TabIndex = 72
        Me.lblPINDescription.Text = "lblPINDescription"
        Me.lblPINDescription.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPIN
        '
        Me.txtPIN.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtPIN.Location = New System.Drawing.Point(3, 3)
        Me.txtPIN.MaxLength = 6
        Me.txtPIN.Name = "txtPIN"
        Me.txtPIN.Size = New System.Drawing.Size(135, 22)
        Me.txtPIN.TabIndex = 56
        '
        'lblCardNumber
        '
        Me.lblCardNumber.AutoSize = True
        Me.lblCardNumber.Location = New System.Drawing.Point(3, 65)
        Me.lblCardNumber.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCardNumber.Name = "lblCardNumber"
        Me.lblCardNumber.Size = New System.Drawing.Size(99, 16)
        Me.lblCardNumber.TabIndex = 53
        Me.lblCardNumber.Text = "lblCardNumber"
        Me.lblCardNumber.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtCard
        '
        Me.txtCard.Location = New System.Drawing.Point(108, 65)
        Me.txtCard.MaxLength = 25
        Me.txtCard.Name = "txtCard"
        Me.txtCard.Size = New System.Drawing.Size(135, 22)
        Me.txtCard.TabIndex = 54
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.btnCardFromReader)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnUSBCard)
        Me.FlowLayoutPanel1.Controls.Add(Me.lblCardReadInfo)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(108, 93)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(287, 120)
        Me.FlowLayoutPanel1.TabIndex = 74
        '
        'btnCardFromReader
        '
        Me.btnCardFromReader.AutoSize = True
        Me.btnCardFromReader.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnCardFromReader.Image = My.Resources.Resources.imgReader
        Me.btnCardFromReader.Location = New System.Drawing.Point(3, 3)
        Me.btnCardFromReader.MaximumSize = New System.Drawing.Size(200, 0)
        Me.btnCardFromReader.MinimumSize = New System.Drawing.Size(0, 90)
        Me.btnCardFromReader.Name = "btnCardFromReader"
        Me.btnCardFromReader.Size = New System.Drawing.Size(142, 90)
        Me.btnCardFromReader.TabIndex = 70
        Me.btnCardFromReader.Text = "btnCardFromReader"
        Me.btnCardFromReader.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnCardFromReader.UseVisualStyleBackColor = True
        '
        'btnUSBCard
        '
        Me.btnUSBCard.AutoSize = True
        Me.btnUSBCard.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnUSBCard.Enabled = False
        Me.FlowLayoutPanel1.SetFlowBreak(Me.btnUSBCard, True)
        Me.btnUSBCard.Image = My.Resources.Resources.imgPROXUSB
        Me.btnUSBCard.Location = New System.Drawing.Point(151, 3)
        Me.btnUSBCard.MaximumSize = New System.Drawing.Size(150, 0)
        Me.btnUSBCard.MinimumSize = New System.Drawing.Size(0, 90)
        Me.btnUSBCard.Name = "btnUSBCard"
        Me.btnUSBCard.Size = New System.Drawing.Size(93, 90)
        Me.btnUSBCard.TabIndex = 65
        Me.btnUSBCard.Text = "btnUSBCard"
        Me.btnUSBCard.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnUSBCard.UseVisualStyleBackColor = True
        '
        'lblCardReadInfo
        '
        Me.lblCardReadInfo.AutoSize = True
        Me.lblCardReadInfo.BackColor = System.Drawing.SystemColors.Info
        Me.lblCardReadInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCardReadInfo.Location = New System.Drawing.Point(3, 99)
        Me.lblCardReadInfo.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCardReadInfo.Name = "lblCardReadInfo"
        Me.lblCardReadInfo.Size = New System.Drawing.Size(108, 18)
        Me.lblCardReadInfo.TabIndex = 71
        Me.lblCardReadInfo.Text = "lblCardReadInfo"
        '
        'lblAL
        '
        Me.lblAL.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblAL.AutoSize = True
        Me.lblAL.Location = New System.Drawing.Point(3, 223)
        Me.lblAL.Margin = New System.Windows.Forms.Padding(3)
        Me.lblAL.Name = "lblAL"
        Me.lblAL.Size = New System.Drawing.Size(38, 16)
        Me.lblAL.TabIndex = 51
        Me.lblAL.Text = "lblAL"
        Me.lblAL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ComboBoxAL
        '
        Me.ComboBoxAL.DisplayMember = "Name"
        Me.ComboBoxAL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ComboBoxAL.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxAL.DropDownWidth = 250
        Me.ComboBoxAL.FormattingEnabled = True
        Me.ComboBoxAL.Location = New System.Drawing.Point(108, 219)
        Me.ComboBoxAL.Name = "ComboBoxAL"
        Me.ComboBoxAL.Size = New System.Drawing.Size(287, 24)
        Me.ComboBoxAL.TabIndex = 73
        Me.ComboBoxAL.Tag = "11"
        Me.ComboBoxAL.ValueMember = "RedBr"
        '
        'lblValidity
        '
        Me.lblValidity.AutoSize = True
        Me.lblValidity.Location = New System.Drawing.Point(3, 249)
        Me.lblValidity.Margin = New System.Windows.Forms.Padding(3)
        Me.lblValidity.Name = "lblValidity"
        Me.lblValidity.Size = New System.Drawing.Size(66, 16)
        Me.lblValidity.TabIndex = 49
        Me.lblValidity.Text = "lblValidity"
        Me.lblValidity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tlpDetails.SetColumnSpan(Me.FlowLayoutPanel2, 2)
        Me.FlowLayoutPanel2.Controls.Add(Me.lblFrom)
        Me.FlowLayoutPanel2.Controls.Add(Me.dtpTimeFrom)
        Me.FlowLayoutPanel2.Controls.Add(Me.dtpDateFrom)
        Me.FlowLayoutPanel2.Controls.Add(Me.lblTo)
        Me.FlowLayoutPanel2.Controls.Add(Me.dtpTimeTo)
        Me.FlowLayoutPanel2.Controls.Add(Me.dtpDateTo)
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(108, 249)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(187, 114)
        Me.FlowLayoutPanel2.TabIndex = 50
        '
        'lblFrom
        '
        Me.lblFrom.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblFrom.AutoSize = True
        Me.FlowLayoutPanel2.SetFlowBreak(Me.lblFrom, True)
        Me.lblFrom.Location = New System.Drawing.Point(3, 6)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(53, 16)
        Me.lblFrom.TabIndex = 5
        Me.lblFrom.Text = "lblFrom"
        '
        'dtpTimeFrom
        '
        Me.dtpTimeFrom.CustomFormat = "HH:mm"
        Me.dtpTimeFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpTimeFrom.Location = New System.Drawing.Point(3, 31)
        Me.dtpTimeFrom.Name = "dtpTimeFrom"
        Me.dtpTimeFrom.ShowUpDown = True
        Me.dtpTimeFrom.Size = New System.Drawing.Size(63, 22)
        Me.dtpTimeFrom.TabIndex = 0
        '
        'dtpDateFrom
        '
        Me.FlowLayoutPanel2.SetFlowBreak(Me.dtpDateFrom, True)
        Me.dtpDateFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDateFrom.Location = New System.Drawing.Point(72, 31)
        Me.dtpDateFrom.Name = "dtpDateFrom"
        Me.dtpDateFrom.Size = New System.Drawing.Size(110, 22)
        Me.dtpDateFrom.TabIndex = 1
        '
        'lblTo
        '
        Me.lblTo.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTo.AutoSize = True
        Me.FlowLayoutPanel2.SetFlowBreak(Me.lblTo, True)
        Me.lblTo.Location = New System.Drawing.Point(3, 62)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(39, 16)
        Me.lblTo.TabIndex = 4
        Me.lblTo.Text = "lblTo"
        '
        'dtpTimeTo
        '
        Me.dtpTimeTo.CustomFormat = "HH:mm"
        Me.dtpTimeTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpTimeTo.Location = New System.Drawing.Point(3, 87)
        Me.dtpTimeTo.Name = "dtpTimeTo"
        Me.dtpTimeTo.ShowUpDown = True
        Me.dtpTimeTo.Size = New System.Drawing.Size(62, 22)
        Me.dtpTimeTo.TabIndex = 2
        '
        'dtpDateTo
        '
        Me.dtpDateTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDateTo.Location = New System.Drawing.Point(71, 87)
        Me.dtpDateTo.Name = "dtpDateTo"
        Me.dtpDateTo.Size = New System.Drawing.Size(110, 22)
        Me.dtpDateTo.TabIndex = 3
        '
        'FlowLayoutPanel6
        '
        Me.FlowLayoutPanel6.AutoSize = True
        Me.FlowLayoutPanel6.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FlowLayoutPanel6.Controls.Add(Me.CheckBluetoothRelay2Default)
        Me.FlowLayoutPanel6.Controls.Add(Me.CheckBluetoothRelay2Open)
        Me.FlowLayoutPanel6.Controls.Add(Me.CheckBluetoothRelay2Close)
        Me.FlowLayoutPanel6.Location = New System.Drawing.Point(3, 115)
        Me.FlowLayoutPanel6.Name = "FlowLayoutPanel6"
        Me.FlowLayoutPanel6.Size = New System.Drawing.Size(214, 68)
        Me.FlowLayoutPanel6.TabIndex = 66
        '
        'CheckBluetoothRelay2Default
        '
        Me.CheckBluetoothRelay2Default.AutoSize = True
        Me.FlowLayoutPanel6.SetFlowBreak(Me.CheckBluetoothRelay2Default, True)
        Me.CheckBluetoothRelay2Default.Location = New System.Drawing.Point(3, 1)
        Me.CheckBluetoothRelay2Default.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.CheckBluetoothRelay2Default.Name = "CheckBluetoothRelay2Default"
        Me.CheckBluetoothRelay2Default.Size = New System.Drawing.Size(206, 20)
        Me.CheckBluetoothRelay2Default.TabIndex = 58
        Me.CheckBluetoothRelay2Default.Tag = "2"
        Me.CheckBluetoothRelay2Default.Text = "CheckBluetoothRelay2Default"
        Me.CheckBluetoothRelay2Default.UseVisualStyleBackColor = True
        '
        'CheckBluetoothRelay2Open
        '
        Me.CheckBluetoothRelay2Open.AutoSize = True
        Me.FlowLayoutPanel6.SetFlowBreak(Me.CheckBluetoothRelay2Open, True)
        Me.CheckBluetoothRelay2Open.Location = New System.Drawing.Point(3, 23)
        Me.CheckBluetoothRelay2Open.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.CheckBluetoothRelay2Open.Name = "CheckBluetoothRelay2Open"
        Me.CheckBluetoothRelay2Open.Size = New System.Drawing.Size(197, 20)
        Me.CheckBluetoothRelay2Open.TabIndex = 66
        Me.CheckBluetoothRelay2Open.Tag = "8"
        Me.CheckBluetoothRelay2Open.Text = "CheckBluetoothRelay2Open"
        Me.CheckBluetoothRelay2Open.UseVisualStyleBackColor = True
        '
        'CheckBluetoothRelay2Close
        '
        Me.CheckBluetoothRelay2Close.AutoSize = True
        Me.CheckBluetoothRelay2Close.Location = New System.Drawing.Point(3, 45)
        Me.CheckBluetoothRelay2Close.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.CheckBluetoothRelay2Close.Name = "CheckBluetoothRelay2Close"
        Me.CheckBluetoothRelay2Close.Size = New System.Drawing.Size(199, 20)
        Me.CheckBluetoothRelay2Close.TabIndex = 67
        Me.CheckBluetoothRelay2Close.Tag = "32"
        Me.CheckBluetoothRelay2Close.Text = "CheckBluetoothRelay2Close"
        Me.CheckBluetoothRelay2Close.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel4
        '
        Me.FlowLayoutPanel4.AutoSize = True
        Me.FlowLayoutPanel4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FlowLayoutPanel4.Controls.Add(Me.lblRelay1PIN)
        Me.FlowLayoutPanel4.Controls.Add(Me.ComboFinger12Relay1)
        Me.FlowLayoutPanel4.Controls.Add(Me.lblRelay2PIN)
        Me.FlowLayoutPanel4.Controls.Add(Me.ComboFinger12Relay2)
        Me.FlowLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel4.Location = New System.Drawing.Point(201, 3)
        Me.FlowLayoutPanel4.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        Me.FlowLayoutPanel4.Size = New System.Drawing.Size(225, 94)
        Me.FlowLayoutPanel4.TabIndex = 63
        '
        'lblRelay1PIN
        '
        Me.lblRelay1PIN.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblRelay1PIN.AutoSize = True
        Me.lblRelay1PIN.Location = New System.Drawing.Point(0, 0)
        Me.lblRelay1PIN.Margin = New System.Windows.Forms.Padding(0)
        Me.lblRelay1PIN.Name = "lblRelay1PIN"
        Me.lblRelay1PIN.Size = New System.Drawing.Size(87, 16)
        Me.lblRelay1PIN.TabIndex = 65
        Me.lblRelay1PIN.Text = "lblRelay1PIN"
        Me.lblRelay1PIN.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ComboFinger12Relay1
        '
        Me.ComboFinger12Relay1.DisplayMember = "Value"
        Me.ComboFinger12Relay1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFinger12Relay1.DropDownWidth = 250
        Me.FlowLayoutPanel4.SetFlowBreak(Me.ComboFinger12Relay1, True)
        Me.ComboFinger12Relay1.FormattingEnabled = True
        Me.ComboFinger12Relay1.Location = New System.Drawing.Point(3, 19)
        Me.ComboFinger12Relay1.Name = "ComboFinger12Relay1"
        Me.ComboFinger12Relay1.Size = New System.Drawing.Size(210, 24)
        Me.ComboFinger12Relay1.TabIndex = 67
        Me.ComboFinger12Relay1.Tag = "12"
        Me.ComboFinger12Relay1.ValueMember = "Key"
        '
        'lblRelay2PIN
        '
        Me.lblRelay2PIN.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblRelay2PIN.AutoSize = True
        Me.lblRelay2PIN.Location = New System.Drawing.Point(0, 46)
        Me.lblRelay2PIN.Margin = New System.Windows.Forms.Padding(0)
        Me.lblRelay2PIN.Name = "lblRelay2PIN"
        Me.lblRelay2PIN.Size = New System.Drawing.Size(87, 16)
        Me.lblRelay2PIN.TabIndex = 66
        Me.lblRelay2PIN.Text = "lblRelay2PIN"
        Me.lblRelay2PIN.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ComboFinger12Relay2
        '
        Me.ComboFinger12Relay2.DisplayMember = "Value"
        Me.ComboFinger12Relay2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFinger12Relay2.DropDownWidth = 250
        Me.ComboFinger12Relay2.FormattingEnabled = True
        Me.ComboFinger12Relay2.Location = New System.Drawing.Point(3, 65)
        Me.ComboFinger12Relay2.Name = "ComboFinger12Relay2"
        Me.ComboFinger12Relay2.Size = New System.Drawing.Size(210, 24)
        Me.ComboFinger12Relay2.TabIndex = 68
        Me.ComboFinger12Relay2.Tag = "12"
        Me.ComboFinger12Relay2.ValueMember = "Key"
        '
        'lblBluetoothRelay1Permissions
        '
        Me.lblBluetoothRelay1Permissions.AutoSize = True
        Me.lblBluetoothRelay1Permissions.Location = New System.Drawing.Point(3, 199)
        Me.lblBluetoothRelay1Permissions.Margin = New System.Windows.Forms.Padding(3)
        Me.lblBluetoothRelay1Permissions.Name = "lblBluetoothRelay1Permissions"
        Me.lblBluetoothRelay1Permissions.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.lblBluetoothRelay1Permissions.Size = New System.Drawing.Size(195, 19)
        Me.lblBluetoothRelay1Permissions.TabIndex = 59
        Me.lblBluetoothRelay1Permissions.Text = "lblBluetoothRelay1Permissions"
        Me.lblBluetoothRelay1Permissions.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.AutoSize = True
        Me.FlowLayoutPanel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FlowLayoutPanel3.Controls.Add(Me.lblRelay1Card)
        Me.FlowLayoutPanel3.Controls.Add(Me.ComboFinger11Relay1)
        Me.FlowLayoutPanel3.Controls.Add(Me.lblRelay2Card)
        Me.FlowLayoutPanel3.Controls.Add(Me.ComboFinger11Relay2)
        Me.FlowLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel3.Location = New System.Drawing.Point(201, 103)
        Me.FlowLayoutPanel3.Margin = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        Me.FlowLayoutPanel3.Size = New System.Drawing.Size(225, 90)
        Me.FlowLayoutPanel3.TabIndex = 61
        '
        'lblRelay1Card
        '
        Me.lblRelay1Card.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblRelay1Card.AutoSize = True
        Me.lblRelay1Card.Location = New System.Drawing.Point(0, 0)
        Me.lblRelay1Card.Margin = New System.Windows.Forms.Padding(0)
        Me.lblRelay1Card.Name = "lblRelay1Card"
        Me.lblRelay1Card.Size = New System.Drawing.Size(94, 16)
        Me.lblRelay1Card.TabIndex = 60
        Me.lblRelay1Card.Text = "lblRelay1Card"
        Me.lblRelay1Card.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ComboFinger11Relay1
        '
        Me.ComboFinger11Relay1.DisplayMember = "Value"
        Me.ComboFinger11Relay1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFinger11Relay1.DropDownWidth = 250
        Me.FlowLayoutPanel3.SetFlowBreak(Me.ComboFinger11Relay1, True)
        Me.ComboFinger11Relay1.FormattingEnabled = True
        Me.ComboFinger11Relay1.Location = New System.Drawing.Point(3, 16)
        Me.ComboFinger11Relay1.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.ComboFinger11Relay1.Name = "ComboFinger11Relay1"
        Me.ComboFinger11Relay1.Size = New System.Drawing.Size(210, 24)
        Me.ComboFinger11Relay1.TabIndex = 63
        Me.ComboFinger11Relay1.Tag = "11"
        Me.ComboFinger11Relay1.ValueMember = "Key"
        '
        'lblRelay2Card
        '
        Me.lblRelay2Card.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblRelay2Card.AutoSize = True
        Me.lblRelay2Card.Location = New System.Drawing.Point(0, 43)
        Me.lblRelay2Card.Margin = New System.Windows.Forms.Padding(0)
        Me.lblRelay2Card.Name = "lblRelay2Card"
        Me.lblRelay2Card.Size = New System.Drawing.Size(94, 16)
        Me.lblRelay2Card.TabIndex = 62
        Me.lblRelay2Card.Text = "lblRelay2Card"
        Me.lblRelay2Card.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ComboFinger11Relay2
        '
        Me.ComboFinger11Relay2.DisplayMember = "Value"
        Me.ComboFinger11Relay2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboFinger11Relay2.DropDownWidth = 250
        Me.ComboFinger11Relay2.FormattingEnabled = True
        Me.ComboFinger11Relay2.Location = New System.Drawing.Point(3, 59)
        Me.ComboFinger11Relay2.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.ComboFinger11Relay2.Name = "ComboFinger11Relay2"
        Me.ComboFinger11Relay2.Size = New System.Drawing.Size(210, 24)
        Me.ComboFinger11Relay2.TabIndex = 64
        Me.ComboFinger11Relay2.Tag = "11"
        Me.ComboFinger11Relay2.ValueMember = "Key"
        '
        'FlowLayoutPanel5
        '
        Me.FlowLayoutPanel5.AutoSize = True
        Me.FlowLayoutPanel5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FlowLayoutPanel5.Controls.Add(Me.CheckBluetoothRelay1Default)
        Me.FlowLayoutPanel5.Controls.Add(Me.CheckBluetoothRelay1Open)
        Me.FlowLayoutPanel5.Controls.Add(Me.CheckBluetoothRelay1Close)
        Me.FlowLayoutPanel5.Cursor = System.Windows.Forms.Cursors.Default
        Me.FlowLayoutPanel9.SetFlowBreak(Me.FlowLayoutPanel5, True)
        Me.FlowLayoutPanel5.Location = New System.Drawing.Point(3, 22)
        Me.FlowLayoutPanel5.Name = "FlowLayoutPanel5"
        Me.FlowLayoutPanel5.Size = New System.Drawing.Size(214, 68)
        Me.FlowLayoutPanel5.TabIndex = 64
        '
        'CheckBluetoothRelay1Default
        '
        Me.CheckBluetoothRelay1Default.AutoSize = True
        Me.FlowLayoutPanel5.SetFlowBreak(Me.CheckBluetoothRelay1Default, True)
        Me.CheckBluetoothRelay1Default.Location = New System.Drawing.Point(3, 1)
        Me.CheckBluetoothRelay1Default.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.CheckBluetoothRelay1Default.Name = "CheckBluetoothRelay1Default"
        Me.CheckBluetoothRelay1Default.Size = New System.Drawing.Size(206, 20)
        Me.CheckBluetoothRelay1Default.TabIndex = 58
        Me.CheckBluetoothRelay1Default.Tag = "1"
        Me.CheckBluetoothRelay1Default.Text = "CheckBluetoothRelay1Default"
        Me.CheckBluetoothRelay1Default.UseVisualStyleBackColor = True
        '
        'CheckBluetoothRelay1Open
        '
        Me.CheckBluetoothRelay1Open.AutoSize = True
        Me.CheckBluetoothRelay1Open.Dock = System.Windows.Forms.DockStyle.Left
        Me.FlowLayoutPanel5.SetFlowBreak(Me.CheckBluetoothRelay1Open, True)
        Me.CheckBluetoothRelay1Open.Location = New System.Drawing.Point(3, 23)
        Me.CheckBluetoothRelay1Open.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.CheckBluetoothRelay1Open.Name = "CheckBluetoothRelay1Open"
        Me.CheckBluetoothRelay1Open.Size = New System.Drawing.Size(197, 20)
        Me.CheckBluetoothRelay1Open.TabIndex = 66
        Me.CheckBluetoothRelay1Open.Tag = "4"
        Me.CheckBluetoothRelay1Open.Text = "CheckBluetoothRelay1Open"
        Me.CheckBluetoothRelay1Open.UseVisualStyleBackColor = True
        '
        'CheckBluetoothRelay1Close
        '
        Me.CheckBluetoothRelay1Close.AutoSize = True
        Me.CheckBluetoothRelay1Close.Location = New System.Drawing.Point(3, 45)
        Me.CheckBluetoothRelay1Close.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.CheckBluetoothRelay1Close.Name = "CheckBluetoothRelay1Close"
        Me.CheckBluetoothRelay1Close.Size = New System.Drawing.Size(199, 20)
        Me.CheckBluetoothRelay1Close.TabIndex = 67
        Me.CheckBluetoothRelay1Close.Tag = "16"
        Me.CheckBluetoothRelay1Close.Text = "CheckBluetoothRelay1Close"
        Me.CheckBluetoothRelay1Close.UseVisualStyleBackColor = True
        '
        'tlpMain
        '
        Me.tlpMain.ColumnCount = 2
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 300.0!))
        Me.tlpMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.Controls.Add(Me.btnHelp, 0, 2)
        Me.tlpMain.Controls.Add(Me.flpButtons, 1, 2)
        Me.tlpMain.Controls.Add(Me.TabControl1, 1, 0)
        Me.tlpMain.Controls.Add(Me.dgvUsers, 0, 0)
        Me.tlpMain.Controls.Add(Me.lblEnrolledFingers, 1, 1)
        Me.tlpMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMain.Location = New System.Drawing.Point(0, 0)
        Me.tlpMain.Name = "tlpMain"
        Me.tlpMain.RowCount = 3
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.tlpMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpMain.Size = New System.Drawing.Size(849, 575)
        Me.tlpMain.TabIndex = 1
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.AutoSize = True
        Me.btnHelp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.Image = My.Resources.Resources.imgHelp
        Me.btnHelp.Location = New System.Drawing.Point(0, 535)
        Me.btnHelp.Margin = New System.Windows.Forms.Padding(0)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(40, 40)
        Me.btnHelp.TabIndex = 49
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'flpButtons
        '
        Me.flpButtons.AutoSize = True
        Me.flpButtons.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flpButtons.Controls.Add(Me.btnClose)
        Me.flpButtons.Controls.Add(Me.btnSave)
        Me.flpButtons.Controls.Add(Me.btnDeleteUserData)
        Me.flpButtons.Controls.Add(Me.btnExcel)
        Me.flpButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.flpButtons.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.flpButtons.Location = New System.Drawing.Point(304, 503)
        Me.flpButtons.Margin = New System.Windows.Forms.Padding(4, 0, 4, 4)
        Me.flpButtons.Name = "flpButtons"
        Me.flpButtons.Size = New System.Drawing.Size(541, 68)
        Me.flpButtons.TabIndex = 48
        '
        'btnClose
        '
        Me.btnClose.AutoSize = True
        Me.btnClose.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Image = My.Resources.Resources.imgExit
        Me.btnClose.Location = New System.Drawing.Point(464, 4)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(4)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(73, 60)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "btnClose"
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.AutoSize = True
        Me.btnSave.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.Image = My.Resources.Resources.imgOK
        Me.btnSave.Location = New System.Drawing.Point(386, 4)
        Me.btnSave.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(70, 60)
        Me.btnSave.TabIndex = 3
        Me.btnSave.Text = "btnSave"
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnDeleteUserData
        '
        Me.btnDeleteUserData.AutoSize = True
        Me.btnDeleteUserData.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnDeleteUserData.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDeleteUserData.Image = My.Resources.Resources.imgDeleteUserData
        Me.btnDeleteUserData.Location = New System.Drawing.Point(242, 4)
        Me.btnDeleteUserData.Margin = New System.Windows.Forms.Padding(4)
        Me.btnDeleteUserData.Name = "btnDeleteUserData"
        Me.btnDeleteUserData.Size = New System.Drawing.Size(136, 60)
        Me.btnDeleteUserData.TabIndex = 5
        Me.btnDeleteUserData.Text = "btnDeleteUserData"
        Me.btnDeleteUserData.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnDeleteUserData.UseVisualStyleBackColor = True
        '
        'btnExcel
        '
        Me.btnExcel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnExcel.AutoSize = True
        Me.btnExcel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnExcel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExcel.Image = My.Resources.Resources.imgExcel
        Me.btnExcel.Location = New System.Drawing.Point(163, 4)
        Me.btnExcel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnExcel.Name = "btnExcel"
        Me.btnExcel.Size = New System.Drawing.Size(71, 60)
        Me.btnExcel.TabIndex = 6
        Me.btnExcel.Text = "btnExcel"
        Me.btnExcel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnExcel.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabBasic)
        Me.TabControl1.Controls.Add(Me.TabDetails)
        Me.TabControl1.Controls.Add(Me.TabAdvanced)
        Me.TabControl1.Controls.Add(Me.TabBiometry)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(303, 3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(543, 481)
        Me.TabControl1.TabIndex = 0
        '
        'TabBasic
        '
        Me.TabBasic.Controls.Add(Me.tlpDetails)
        Me.TabBasic.Location = New System.Drawing.Point(4, 25)
        Me.TabBasic.Name = "TabBasic"
        Me.TabBasic.Padding = New System.Windows.Forms.Padding(3)
        Me.TabBasic.Size = New System.Drawing.Size(535, 452)
        Me.TabBasic.TabIndex = 0
        Me.TabBasic.Text = "TabBasic"
        Me.TabBasic.UseVisualStyleBackColor = True
        '
        'TabDetails
        '
        Me.TabDetails.Controls.Add(Me.TableLayoutPanel2)
        Me.TabDetails.Location = New System.Drawing.Point(4, 25)
        Me.TabDetails.Name = "TabDetails"
        Me.TabDetails.Size = New System.Drawing.Size(535, 452)
        Me.TabDetails.TabIndex = 3
        Me.TabDetails.Text = "TabDetails"
        Me.TabDetails.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 2
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.Label5, 0, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.Label4, 0, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.Label3, 0, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.txtDetail4, 1, 3)
        Me.TableLayoutPanel2.Controls.Add(Me.txtDetail5, 1, 4)
        Me.TableLayoutPanel2.Controls.Add(Me.txtDetail3, 1, 2)
        Me.TableLayoutPanel2.Controls.Add(Me.txtDetail2, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.txtDetail1, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 5
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(535, 452)
        Me.TableLayoutPanel2.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 398)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 16)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Label5"
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 307)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(49, 16)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Label4"
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 217)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 16)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Label3"
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(3, 127)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(49, 16)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Label2"
        '
        'txtDetail4
        '
        Me.txtDetail4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDetail4.Location = New System.Drawing.Point(58, 273)
        Me.txtDetail4.MaxLength = 250
        Me.txtDetail4.Multiline = True
        Me.txtDetail4.Name = "txtDetail4"
        Me.txtDetail4.Size = New System.Drawing.Size(474, 84)
        Me.txtDetail4.TabIndex = 4
        '
        'txtDetail5
        '
        Me.txtDetail5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDetail5.Location = New System.Drawing.Point(58, 363)
        Me.txtDetail5.MaxLength = 250
        Me.txtDetail5.Multiline = True
        Me.txtDetail5.Name = "txtDetail5"
        Me.txtDetail5.Size = New System.Drawing.Size(474, 86)
        Me.txtDetail5.TabIndex = 3
        '
        'txtDetail3
        '
        Me.txtDetail3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDetail3.Location = New System.Drawing.Point(58, 183)
        Me.txtDetail3.MaxLength = 250
        Me.txtDetail3.Multiline = True
        Me.txtDetail3.Name = "txtDetail3"
        Me.txtDetail3.Size = New System.Drawing.Size(474, 84)
        Me.txtDetail3.TabIndex = 2
        '
        'txtDetail2
        '
        Me.txtDetail2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDetail2.Location = New System.Drawing.Point(58, 93)
        Me.txtDetail2.MaxLength = 250
        Me.txtDetail2.Multiline = True
        Me.txtDetail2.Name = "txtDetail2"
        Me.txtDetail2.Size = New System.Drawing.Size(474, 84)
        Me.txtDetail2.TabIndex = 1
        '
        'txtDetail1
        '
        Me.txtDetail1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDetail1.Location = New System.Drawing.Point(58, 3)
        Me.txtDetail1.MaxLength = 250
        Me.txtDetail1.Multiline = True
        Me.txtDetail1.Name = "txtDetail1"
        Me.txtDetail1.Size = New System.Drawing.Size(474, 84)
        Me.txtDetail1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 16)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Label1"
        '
        'TabAdvanced
        '
        Me.TabAdvanced.Controls.Add(Me.TableLayoutPanel1)
        Me.TabAdvanced.Location = New System.Drawing.Point(4, 25)
        Me.TabAdvanced.Name = "TabAdvanced"
        Me.TabAdvanced.Padding = New System.Windows.Forms.Padding(3)
        Me.TabAdvanced.Size = New System.Drawing.Size(535, 452)
        Me.TabAdvanced.TabIndex = 2
        Me.TabAdvanced.Text = "TabAdvanced"
        Me.TabAdvanced.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoScroll = True
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblRelayInfo, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelPINAction, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel3, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel4, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelCardAction, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelPINActionDescription, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelCardActionDescription, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelBluetoothActionDescription, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblBluetoothRelay1Permissions, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel9, 1, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.Padding = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(529, 446)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'lblRelayInfo
        '
        Me.lblRelayInfo.AutoSize = True
        Me.lblRelayInfo.BackColor = System.Drawing.SystemColors.Info
        Me.lblRelayInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblRelayInfo, 3)
        Me.lblRelayInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblRelayInfo.Location = New System.Drawing.Point(3, 393)
        Me.lblRelayInfo.Margin = New System.Windows.Forms.Padding(3)
        Me.lblRelayInfo.Name = "lblRelayInfo"
        Me.lblRelayInfo.Size = New System.Drawing.Size(522, 50)
        Me.lblRelayInfo.TabIndex = 73
        Me.lblRelayInfo.Text = "lblRelayInfo"
        '
        'LabelPINAction
        '
        Me.LabelPINAction.AutoSize = True
        Me.LabelPINAction.Location = New System.Drawing.Point(3, 3)
        Me.LabelPINAction.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.LabelPINAction.Name = "LabelPINAction"
        Me.LabelPINAction.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.LabelPINAction.Size = New System.Drawing.Size(101, 19)
        Me.LabelPINAction.TabIndex = 0
        Me.LabelPINAction.Text = "LabelPINAction"
        '
        'LabelCardAction
        '
        Me.LabelCardAction.AutoSize = True
        Me.LabelCardAction.Location = New System.Drawing.Point(3, 100)
        Me.LabelCardAction.Name = "LabelCardAction"
        Me.LabelCardAction.Padding = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.LabelCardAction.Size = New System.Drawing.Size(101, 19)
        Me.LabelCardAction.TabIndex = 64
        Me.LabelCardAction.Text = "LabelPINAction"
        '
        'LabelPINActionDescription
        '
        Me.LabelPINActionDescription.BackColor = System.Drawing.SystemColors.Info
        Me.LabelPINActionDescription.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelPINActionDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelPINActionDescription.Location = New System.Drawing.Point(429, 3)
        Me.LabelPINActionDescription.Margin = New System.Windows.Forms.Padding(3)
        Me.LabelPINActionDescription.Name = "LabelPINActionDescription"
        Me.LabelPINActionDescription.Size = New System.Drawing.Size(96, 94)
        Me.LabelPINActionDescription.TabIndex = 67
        Me.LabelPINActionDescription.Text = "LabelPINActionDescription"
        '
        'LabelCardActionDescription
        '
        Me.LabelCardActionDescription.BackColor = System.Drawing.SystemColors.Info
        Me.LabelCardActionDescription.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelCardActionDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelCardActionDescription.Location = New System.Drawing.Point(429, 103)
        Me.LabelCardActionDescription.Margin = New System.Windows.Forms.Padding(3)
        Me.LabelCardActionDescription.Name = "LabelCardActionDescription"
        Me.LabelCardActionDescription.Size = New System.Drawing.Size(96, 90)
        Me.LabelCardActionDescription.TabIndex = 68
        Me.LabelCardActionDescription.Text = "LabelCardActionDescription"
        '
        'LabelBluetoothActionDescription
        '
        Me.LabelBluetoothActionDescription.AutoSize = True
        Me.LabelBluetoothActionDescription.BackColor = System.Drawing.SystemColors.Info
        Me.LabelBluetoothActionDescription.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelBluetoothActionDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelBluetoothActionDescription.Location = New System.Drawing.Point(429, 199)
        Me.LabelBluetoothActionDescription.Margin = New System.Windows.Forms.Padding(3)
        Me.LabelBluetoothActionDescription.Name = "LabelBluetoothActionDescription"
        Me.LabelBluetoothActionDescription.Size = New System.Drawing.Size(96, 188)
        Me.LabelBluetoothActionDescription.TabIndex = 69
        Me.LabelBluetoothActionDescription.Text = "LabelBluetoothActionDescription"
        '
        'FlowLayoutPanel9
        '
        Me.FlowLayoutPanel9.AutoSize = True
        Me.FlowLayoutPanel9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FlowLayoutPanel9.Controls.Add(Me.LabelBluetoothRelay1)
        Me.FlowLayoutPanel9.Controls.Add(Me.FlowLayoutPanel5)
        Me.FlowLayoutPanel9.Controls.Add(Me.LabelBluetoothRelay2)
        Me.FlowLayoutPanel9.Controls.Add(Me.FlowLayoutPanel6)
        Me.FlowLayoutPanel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.FlowLayoutPanel9.Location = New System.Drawing.Point(201, 199)
        Me.FlowLayoutPanel9.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.FlowLayoutPanel9.Name = "FlowLayoutPanel9"
        Me.FlowLayoutPanel9.Size = New System.Drawing.Size(222, 188)
        Me.FlowLayoutPanel9.TabIndex = 72
        '
        'LabelBluetoothRelay1
        '
        Me.LabelBluetoothRelay1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LabelBluetoothRelay1.AutoSize = True
        Me.FlowLayoutPanel9.SetFlowBreak(Me.LabelBluetoothRelay1, True)
        Me.LabelBluetoothRelay1.Location = New System.Drawing.Point(0, 3)
        Me.LabelBluetoothRelay1.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.LabelBluetoothRelay1.Name = "LabelBluetoothRelay1"
        Me.LabelBluetoothRelay1.Size = New System.Drawing.Size(141, 16)
        Me.LabelBluetoothRelay1.TabIndex = 70
        Me.LabelBluetoothRelay1.Text = "LabelBluetoothRelay1"
        Me.LabelBluetoothRelay1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'LabelBluetoothRelay2
        '
        Me.LabelBluetoothRelay2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LabelBluetoothRelay2.AutoSize = True
        Me.FlowLayoutPanel9.SetFlowBreak(Me.LabelBluetoothRelay2, True)
        Me.LabelBluetoothRelay2.Location = New System.Drawing.Point(0, 96)
        Me.LabelBluetoothRelay2.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.LabelBluetoothRelay2.Name = "LabelBluetoothRelay2"
        Me.LabelBluetoothRelay2.Size = New System.Drawing.Size(141, 16)
        Me.LabelBluetoothRelay2.TabIndex = 71
        Me.LabelBluetoothRelay2.Text = "LabelBluetoothRelay2"
        Me.LabelBluetoothRelay2.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'TabBiometry
        '
        Me.TabBiometry.Controls.Add(Me.dgvFingers)
        Me.TabBiometry.Location = New System.Drawing.Point(4, 25)
        Me.TabBiometry.Name = "TabBiometry"
        Me.TabBiometry.Padding = New System.Windows.Forms.Padding(3)
        Me.TabBiometry.Size = New System.Drawing.Size(535, 458)
        Me.TabBiometry.TabIndex = 1
        Me.TabBiometry.Text = "TabBiometry"
        Me.TabBiometry.UseVisualStyleBackColor = True
        '
        'dgvFingers
        '
        Me.dgvFingers.AllowUserToAddRows = False
        Me.dgvFingers.AllowUserToDeleteRows = False
        Me.dgvFingers.AllowUserToOrderColumns = True
        Me.dgvFingers.AllowUserToResizeRows = False
        Me.dgvFingers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFingers.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colImage, Me.colFingerType, Me.colRelay1Operation, Me.colRelay2Operation, Me.colUSBEnroll, Me.colBTEnroll, Me.colDeleteFinger})
        Me.dgvFingers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvFingers.Location = New System.Drawing.Point(3, 3)
        Me.dgvFingers.MultiSelect = False
        Me.dgvFingers.Name = "dgvFingers"
        Me.dgvFingers.RowHeadersVisible = False
        Me.dgvFingers.RowTemplate.Height = 40
        Me.dgvFingers.Size = New System.Drawing.Size(529, 452)
        Me.dgvFingers.TabIndex = 1
        '
        'colImage
        '
        Me.colImage.HeaderText = "colImage"
        Me.colImage.Name = "colImage"
        Me.colImage.ReadOnly = True
        '
        'colFingerType
        '
        Me.colFingerType.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.colFingerType.HeaderText = "colFingerType"
        Me.colFingerType.MaxInputLength = 10
        Me.colFingerType.Name = "colFingerType"
        Me.colFingerType.ReadOnly = True
        Me.colFingerType.Width = 121
        '
        'colRelay1Operation
        '
        Me.colRelay1Operation.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colRelay1Operation.HeaderText = "colRelay1Operation"
        Me.colRelay1Operation.Name = "colRelay1Operation"
        '
        'colRelay2Operation
        '
        Me.colRelay2Operation.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colRelay2Operation.HeaderText = "colRelay2Operation"
        Me.colRelay2Operation.Name = "colRelay2Operation"
        '
        'colUSBEnroll
        '
        Me.colUSBEnroll.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.colUSBEnroll.HeaderText = "colUSBEnroll"
        Me.colUSBEnroll.Name = "colUSBEnroll"
        Me.colUSBEnroll.Width = 94
        '
        'colBTEnroll
        '
        Me.colBTEnroll.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.colBTEnroll.HeaderText = "colBTEnroll"
        Me.colBTEnroll.Name = "colBTEnroll"
        Me.colBTEnroll.Width = 84
        '
        'colDeleteFinger
        '
        Me.colDeleteFinger.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.colDeleteFinger.HeaderText = "colDeleteFinger"
        Me.colDeleteFinger.Name = "colDeleteFinger"
        Me.colDeleteFinger.Width = 110
        '
        'dgvUsers
        '
        Me.dgvUsers.AllowUserToAddRows = False
        Me.dgvUsers.AllowUserToDeleteRows = False
        Me.dgvUsers.AllowUserToResizeColumns = False
        Me.dgvUsers.AllowUserToResizeRows = False
        Me.dgvUsers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvUsers.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colRedBr, Me.colName, Me.colEnabled})
        Me.dgvUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvUsers.Location = New System.Drawing.Point(2, 2)
        Me.dgvUsers.Margin = New System.Windows.Forms.Padding(2)
        Me.dgvUsers.MultiSelect = False
        Me.dgvUsers.Name = "dgvUsers"
        Me.dgvUsers.RowHeadersVisible = False
        Me.tlpMain.SetRowSpan(Me.dgvUsers, 2)
        Me.dgvUsers.RowTemplate.Height = 24
        Me.dgvUsers.Size = New System.Drawing.Size(296, 499)
        Me.dgvUsers.TabIndex = 0
        '
        'colRedBr
        '
        Me.colRedBr.DataPropertyName = "RedBr"
        Me.colRedBr.HeaderText = "#"
        Me.colRedBr.MaxInputLength = 10
        Me.colRedBr.Name = "colRedBr"
        Me.colRedBr.ReadOnly = True
        Me.colRedBr.Width = 50
        '
        'colName
        '
        Me.colName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colName.DataPropertyName = "Name"
        Me.colName.HeaderText = "colName"
        Me.colName.MaxInputLength = 100
        Me.colName.Name = "colName"
        Me.colName.ReadOnly = True
        '
        'colEnabled
        '
        Me.colEnabled.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.colEnabled.DataPropertyName = "Enabled"
        Me.colEnabled.FalseValue = "False"
        Me.colEnabled.HeaderText = "colEnabled"
        Me.colEnabled.Name = "colEnabled"
        Me.colEnabled.TrueValue = "True"
        Me.colEnabled.Width = 83
        '
        'lblEnrolledFingers
        '
        Me.lblEnrolledFingers.AutoSize = True
        Me.lblEnrolledFingers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblEnrolledFingers.Location = New System.Drawing.Point(303, 487)
        Me.lblEnrolledFingers.Name = "lblEnrolledFingers"
        Me.lblEnrolledFingers.Size = New System.Drawing.Size(543, 16)
        Me.lblEnrolledFingers.TabIndex = 51
        Me.lblEnrolledFingers.Text = "lblEnrolledFingers"
        Me.lblEnrolledFingers.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tmrWait
        '
        Me.tmrWait.Interval = 2000
        '
        'frmUsers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(849, 575)
        Me.Controls.Add(Me.tlpMain)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmUsers"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "frmUsers"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tlpDetails.ResumeLayout(False)
        Me.tlpDetails.PerformLayout()
        Me.FlowLayoutPanelPicture.ResumeLayout(False)
        CType(Me.picFoto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.FlowLayoutPanel6.ResumeLayout(False)
        Me.FlowLayoutPanel6.PerformLayout()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.FlowLayoutPanel5.ResumeLayout(False)
        Me.FlowLayoutPanel5.PerformLayout()
        Me.tlpMain.ResumeLayout(False)
        Me.tlpMain.PerformLayout()
        Me.flpButtons.ResumeLayout(False)
        Me.flpButtons.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabBasic.ResumeLayout(False)
        Me.TabDetails.ResumeLayout(False)
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TabAdvanced.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel9.ResumeLayout(False)
        Me.FlowLayoutPanel9.PerformLayout()
        Me.TabBiometry.ResumeLayout(False)
        CType(Me.dgvFingers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
