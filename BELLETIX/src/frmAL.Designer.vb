<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAL
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAL))
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.flpDays = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblValidWeekdays = New System.Windows.Forms.Label()
        Me.CheckDay1 = New System.Windows.Forms.CheckBox()
        Me.CheckDay2 = New System.Windows.Forms.CheckBox()
        Me.CheckDay3 = New System.Windows.Forms.CheckBox()
        Me.CheckDay4 = New System.Windows.Forms.CheckBox()
        Me.CheckDay5 = New System.Windows.Forms.CheckBox()
        Me.CheckDay6 = New System.Windows.Forms.CheckBox()
        Me.CheckDay7 = New System.Windows.Forms.CheckBox()
        Me.CheckDay8 = New System.Windows.Forms.CheckBox()
        Me.btnCheckAllDays = New System.Windows.Forms.Button()
        Me.btnClearAllDays = New System.Windows.Forms.Button()
        Me.dgvReaders = New System.Windows.Forms.DataGridView()
        Me.colReaderName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRelay1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colRelay2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colReadersRedBr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvAL = New System.Windows.Forms.DataGridView()
        Me.colALName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRedBr = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.flpHours = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblValidHours = New System.Windows.Forms.Label()
        Me.CheckBoxEnableHours1 = New System.Windows.Forms.CheckBox()
        Me.ComboBoxFrom1 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ComboBoxTo1 = New System.Windows.Forms.ComboBox()
        Me.CheckBoxEnableHours2 = New System.Windows.Forms.CheckBox()
        Me.ComboBoxFrom2 = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ComboBoxTo2 = New System.Windows.Forms.ComboBox()
        Me.CheckBoxEnableHours3 = New System.Windows.Forms.CheckBox()
        Me.ComboBoxFrom3 = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ComboBoxTo3 = New System.Windows.Forms.ComboBox()
        Me.CheckBoxEnableHours4 = New System.Windows.Forms.CheckBox()
        Me.ComboBoxFrom4 = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ComboBoxTo4 = New System.Windows.Forms.ComboBox()
        Me.CheckBoxEnableHours5 = New System.Windows.Forms.CheckBox()
        Me.ComboBoxFrom5 = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ComboBoxTo5 = New System.Windows.Forms.ComboBox()
        Me.CheckBoxEnableHours6 = New System.Windows.Forms.CheckBox()
        Me.ComboBoxFrom6 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboBoxTo6 = New System.Windows.Forms.ComboBox()
        Me.CheckBoxEnableHours7 = New System.Windows.Forms.CheckBox()
        Me.ComboBoxFrom7 = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ComboBoxTo7 = New System.Windows.Forms.ComboBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.lblName = New System.Windows.Forms.Label()
        Me.LabelALUpdateInfo = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.flpDays.SuspendLayout()
        CType(Me.dgvReaders, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvAL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.flpHours.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 7
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 308.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.btnSave, 3, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.btnHelp, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.btnAdd, 4, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.btnDelete, 5, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.btnClose, 6, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.flpDays, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.dgvReaders, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.dgvAL, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.flpHours, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.txtName, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblName, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelALUpdateInfo, 1, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(837, 453)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'btnSave
        '
        Me.btnSave.AutoSize = True
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.Image = My.Resources.imgOK
        Me.btnSave.Location = New System.Drawing.Point(518, 388)
        Me.btnSave.Margin = New System.Windows.Forms.Padding(5)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(70, 60)
        Me.btnSave.TabIndex = 54
        Me.btnSave.Text = "btnSave"
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.AutoSize = True
        Me.btnHelp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.Image = My.Resources.imgHelp
        Me.btnHelp.Location = New System.Drawing.Point(4, 409)
        Me.btnHelp.Margin = New System.Windows.Forms.Padding(4)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(40, 40)
        Me.btnHelp.TabIndex = 52
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.AutoSize = True
        Me.btnAdd.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdd.Image = My.Resources.imgAdd
        Me.btnAdd.Location = New System.Drawing.Point(598, 388)
        Me.btnAdd.Margin = New System.Windows.Forms.Padding(5)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(63, 60)
        Me.btnAdd.TabIndex = 2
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
        Me.btnDelete.Location = New System.Drawing.Point(671, 388)
        Me.btnDelete.Margin = New System.Windows.Forms.Padding(5)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(78, 60)
        Me.btnDelete.TabIndex = 1
        Me.btnDelete.Text = "btnDelete"
        Me.btnDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.AutoSize = True
        Me.btnClose.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Image = My.Resources.imgExit
        Me.btnClose.Location = New System.Drawing.Point(759, 388)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(5)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(73, 60)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "btnClose"
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'flpDays
        '
        Me.flpDays.AutoSize = True
        Me.flpDays.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flpDays.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.flpDays.Controls.Add(Me.lblValidWeekdays)
        Me.flpDays.Controls.Add(Me.CheckDay1)
        Me.flpDays.Controls.Add(Me.CheckDay2)
        Me.flpDays.Controls.Add(Me.CheckDay3)
        Me.flpDays.Controls.Add(Me.CheckDay4)
        Me.flpDays.Controls.Add(Me.CheckDay5)
        Me.flpDays.Controls.Add(Me.CheckDay6)
        Me.flpDays.Controls.Add(Me.CheckDay7)
        Me.flpDays.Controls.Add(Me.CheckDay8)
        Me.flpDays.Controls.Add(Me.btnCheckAllDays)
        Me.flpDays.Controls.Add(Me.btnClearAllDays)
        Me.flpDays.Location = New System.Drawing.Point(311, 124)
        Me.flpDays.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.flpDays.Name = "flpDays"
        Me.flpDays.Size = New System.Drawing.Size(127, 257)
        Me.flpDays.TabIndex = 51
        '
        'lblValidWeekdays
        '
        Me.lblValidWeekdays.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblValidWeekdays.AutoSize = True
        Me.flpDays.SetFlowBreak(Me.lblValidWeekdays, True)
        Me.lblValidWeekdays.Location = New System.Drawing.Point(3, 3)
        Me.lblValidWeekdays.Margin = New System.Windows.Forms.Padding(3)
        Me.lblValidWeekdays.Name = "lblValidWeekdays"
        Me.lblValidWeekdays.Size = New System.Drawing.Size(119, 16)
        Me.lblValidWeekdays.TabIndex = 41
        Me.lblValidWeekdays.Text = "lblValidWeekdays"
        Me.lblValidWeekdays.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'CheckDay1
        '
        Me.CheckDay1.AutoSize = True
        Me.flpDays.SetFlowBreak(Me.CheckDay1, True)
        Me.CheckDay1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDay1.Location = New System.Drawing.Point(3, 25)
        Me.CheckDay1.Name = "CheckDay1"
        Me.CheckDay1.Size = New System.Drawing.Size(82, 17)
        Me.CheckDay1.TabIndex = 10
        Me.CheckDay1.Text = "CheckDay1"
        Me.CheckDay1.UseVisualStyleBackColor = True
        '
        'CheckDay2
        '
        Me.CheckDay2.AutoSize = True
        Me.flpDays.SetFlowBreak(Me.CheckDay2, True)
        Me.CheckDay2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDay2.Location = New System.Drawing.Point(3, 48)
        Me.CheckDay2.Name = "CheckDay2"
        Me.CheckDay2.Size = New System.Drawing.Size(82, 17)
        Me.CheckDay2.TabIndex = 11
        Me.CheckDay2.Text = "CheckDay2"
        Me.CheckDay2.UseVisualStyleBackColor = True
        '
        'CheckDay3
        '
        Me.CheckDay3.AutoSize = True
        Me.flpDays.SetFlowBreak(Me.CheckDay3, True)
        Me.CheckDay3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDay3.Location = New System.Drawing.Point(3, 71)
        Me.CheckDay3.Name = "CheckDay3"
        Me.CheckDay3.Size = New System.Drawing.Size(82, 17)
        Me.CheckDay3.TabIndex = 12
        Me.CheckDay3.Text = "CheckDay3"
        Me.CheckDay3.UseVisualStyleBackColor = True
        '
        'CheckDay4
        '
        Me.CheckDay4.AutoSize = True
        Me.flpDays.SetFlowBreak(Me.CheckDay4, True)
        Me.CheckDay4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDay4.Location = New System.Drawing.Point(3, 94)
        Me.CheckDay4.Name = "CheckDay4"
        Me.CheckDay4.Size = New System.Drawing.Size(82, 17)
        Me.CheckDay4.TabIndex = 13
        Me.CheckDay4.Text = "CheckDay4"
        Me.CheckDay4.UseVisualStyleBackColor = True
        '
        'CheckDay5
        '
        Me.CheckDay5.AutoSize = True
        Me.flpDays.SetFlowBreak(Me.CheckDay5, True)
        Me.CheckDay5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDay5.Location = New System.Drawing.Point(3, 117)
        Me.CheckDay5.Name = "CheckDay5"
        Me.CheckDay5.Size = New System.Drawing.Size(82, 17)
        Me.CheckDay5.TabIndex = 14
        Me.CheckDay5.Text = "CheckDay5"
        Me.CheckDay5.UseVisualStyleBackColor = True
        '
        'CheckDay6
        '
        Me.CheckDay6.AutoSize = True
        Me.flpDays.SetFlowBreak(Me.CheckDay6, True)
        Me.CheckDay6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDay6.Location = New System.Drawing.Point(3, 140)
        Me.CheckDay6.Name = "CheckDay6"
        Me.CheckDay6.Size = New System.Drawing.Size(82, 17)
        Me.CheckDay6.TabIndex = 15
        Me.CheckDay6.Text = "CheckDay6"
        Me.CheckDay6.UseVisualStyleBackColor = True
        '
        'CheckDay7
        '
        Me.CheckDay7.AutoSize = True
        Me.flpDays.SetFlowBreak(Me.CheckDay7, True)
        Me.CheckDay7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDay7.Location = New System.Drawing.Point(3, 163)
        Me.CheckDay7.Name = "CheckDay7"
        Me.CheckDay7.Size = New System.Drawing.Size(82, 17)
        Me.CheckDay7.TabIndex = 16
        Me.CheckDay7.Text = "CheckDay7"
        Me.CheckDay7.UseVisualStyleBackColor = True
        '
        'CheckDay8
        '
        Me.CheckDay8.AutoSize = True
        Me.flpDays.SetFlowBreak(Me.CheckDay8, True)
        Me.CheckDay8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckDay8.Location = New System.Drawing.Point(3, 186)
        Me.CheckDay8.Name = "CheckDay8"
        Me.CheckDay8.Size = New System.Drawing.Size(82, 17)
        Me.CheckDay8.TabIndex = 17
        Me.CheckDay8.Text = "CheckDay8"
        Me.CheckDay8.UseVisualStyleBackColor = True
        '
        'btnCheckAllDays
        '
        Me.btnCheckAllDays.AutoSize = True
        Me.btnCheckAllDays.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnCheckAllDays.FlatAppearance.BorderSize = 0
        Me.btnCheckAllDays.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCheckAllDays.Image = My.Resources.imgChecked
        Me.btnCheckAllDays.Location = New System.Drawing.Point(3, 222)
        Me.btnCheckAllDays.Name = "btnCheckAllDays"
        Me.btnCheckAllDays.Size = New System.Drawing.Size(30, 30)
        Me.btnCheckAllDays.TabIndex = 19
        Me.btnCheckAllDays.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCheckAllDays.UseVisualStyleBackColor = True
        '
        'btnClearAllDays
        '
        Me.btnClearAllDays.AutoSize = True
        Me.btnClearAllDays.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnClearAllDays.FlatAppearance.BorderSize = 0
        Me.btnClearAllDays.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.flpDays.SetFlowBreak(Me.btnClearAllDays, True)
        Me.btnClearAllDays.Image = My.Resources.imgUnchecked
        Me.btnClearAllDays.Location = New System.Drawing.Point(39, 222)
        Me.btnClearAllDays.Name = "btnClearAllDays"
        Me.btnClearAllDays.Size = New System.Drawing.Size(30, 30)
        Me.btnClearAllDays.TabIndex = 18
        Me.btnClearAllDays.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClearAllDays.UseVisualStyleBackColor = True
        '
        'dgvReaders
        '
        Me.dgvReaders.AllowUserToAddRows = False
        Me.dgvReaders.AllowUserToDeleteRows = False
        Me.dgvReaders.AllowUserToResizeRows = False
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvReaders.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.dgvReaders.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvReaders.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colReaderName, Me.colRelay1, Me.colRelay2, Me.colReadersRedBr})
        Me.TableLayoutPanel1.SetColumnSpan(Me.dgvReaders, 6)
        Me.dgvReaders.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvReaders.Location = New System.Drawing.Point(312, 32)
        Me.dgvReaders.Margin = New System.Windows.Forms.Padding(4)
        Me.dgvReaders.MultiSelect = False
        Me.dgvReaders.Name = "dgvReaders"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvReaders.RowHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.dgvReaders.RowHeadersVisible = False
        Me.dgvReaders.RowTemplate.Height = 24
        Me.dgvReaders.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvReaders.Size = New System.Drawing.Size(521, 86)
        Me.dgvReaders.TabIndex = 49
        '
        'colReaderName
        '
        Me.colReaderName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colReaderName.DataPropertyName = "Name"
        Me.colReaderName.HeaderText = "colReaderName"
        Me.colReaderName.MaxInputLength = 50
        Me.colReaderName.Name = "colReaderName"
        Me.colReaderName.ReadOnly = True
        Me.colReaderName.Width = 134
        '
        'colRelay1
        '
        Me.colRelay1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle14.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle14.NullValue = False
        Me.colRelay1.DefaultCellStyle = DataGridViewCellStyle14
        Me.colRelay1.HeaderText = "colRelay1"
        Me.colRelay1.Name = "colRelay1"
        Me.colRelay1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'colRelay2
        '
        Me.colRelay2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colRelay2.HeaderText = "colRelay2"
        Me.colRelay2.Name = "colRelay2"
        '
        'colReadersRedBr
        '
        Me.colReadersRedBr.DataPropertyName = "RedBr"
        Me.colReadersRedBr.HeaderText = ""
        Me.colReadersRedBr.MaxInputLength = 10
        Me.colReadersRedBr.Name = "colReadersRedBr"
        Me.colReadersRedBr.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colReadersRedBr.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colReadersRedBr.Visible = False
        '
        'dgvAL
        '
        Me.dgvAL.AllowUserToAddRows = False
        Me.dgvAL.AllowUserToDeleteRows = False
        Me.dgvAL.AllowUserToResizeRows = False
        Me.dgvAL.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAL.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colALName, Me.colRedBr})
        Me.dgvAL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvAL.Location = New System.Drawing.Point(4, 4)
        Me.dgvAL.Margin = New System.Windows.Forms.Padding(4)
        Me.dgvAL.MaximumSize = New System.Drawing.Size(300, 0)
        Me.dgvAL.MultiSelect = False
        Me.dgvAL.Name = "dgvAL"
        Me.dgvAL.ReadOnly = True
        Me.dgvAL.RowHeadersVisible = False
        Me.TableLayoutPanel1.SetRowSpan(Me.dgvAL, 3)
        Me.dgvAL.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvAL.ShowCellToolTips = False
        Me.dgvAL.ShowEditingIcon = False
        Me.dgvAL.Size = New System.Drawing.Size(300, 375)
        Me.dgvAL.TabIndex = 0
        '
        'colALName
        '
        Me.colALName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colALName.DataPropertyName = "Name"
        Me.colALName.HeaderText = "colALName"
        Me.colALName.MaxInputLength = 50
        Me.colALName.Name = "colALName"
        Me.colALName.ReadOnly = True
        '
        'colRedBr
        '
        Me.colRedBr.DataPropertyName = "RedBr"
        Me.colRedBr.HeaderText = "colRedBr"
        Me.colRedBr.MaxInputLength = 10
        Me.colRedBr.Name = "colRedBr"
        Me.colRedBr.ReadOnly = True
        Me.colRedBr.Visible = False
        Me.colRedBr.Width = 50
        '
        'flpHours
        '
        Me.flpHours.AutoSize = True
        Me.flpHours.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.flpHours.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableLayoutPanel1.SetColumnSpan(Me.flpHours, 5)
        Me.flpHours.Controls.Add(Me.lblValidHours)
        Me.flpHours.Controls.Add(Me.CheckBoxEnableHours1)
        Me.flpHours.Controls.Add(Me.ComboBoxFrom1)
        Me.flpHours.Controls.Add(Me.Label2)
        Me.flpHours.Controls.Add(Me.ComboBoxTo1)
        Me.flpHours.Controls.Add(Me.CheckBoxEnableHours2)
        Me.flpHours.Controls.Add(Me.ComboBoxFrom2)
        Me.flpHours.Controls.Add(Me.Label4)
        Me.flpHours.Controls.Add(Me.ComboBoxTo2)
        Me.flpHours.Controls.Add(Me.CheckBoxEnableHours3)
        Me.flpHours.Controls.Add(Me.ComboBoxFrom3)
        Me.flpHours.Controls.Add(Me.Label6)
        Me.flpHours.Controls.Add(Me.ComboBoxTo3)
        Me.flpHours.Controls.Add(Me.CheckBoxEnableHours4)
        Me.flpHours.Controls.Add(Me.ComboBoxFrom4)
        Me.flpHours.Controls.Add(Me.Label8)
        Me.flpHours.Controls.Add(Me.ComboBoxTo4)
        Me.flpHours.Controls.Add(Me.CheckBoxEnableHours5)
        Me.flpHours.Controls.Add(Me.ComboBoxFrom5)
        Me.flpHours.Controls.Add(Me.Label10)
        Me.flpHours.Controls.Add(Me.ComboBoxTo5)
        Me.flpHours.Controls.Add(Me.CheckBoxEnableHours6)
        Me.flpHours.Controls.Add(Me.ComboBoxFrom6)
        Me.flpHours.Controls.Add(Me.Label1)
        Me.flpHours.Controls.Add(Me.ComboBoxTo6)
        Me.flpHours.Controls.Add(Me.CheckBoxEnableHours7)
        Me.flpHours.Controls.Add(Me.ComboBoxFrom7)
        Me.flpHours.Controls.Add(Me.Label3)
        Me.flpHours.Controls.Add(Me.ComboBoxTo7)
        Me.flpHours.Dock = System.Windows.Forms.DockStyle.Left
        Me.flpHours.Location = New System.Drawing.Point(444, 124)
        Me.flpHours.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.flpHours.Name = "flpHours"
        Me.flpHours.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.flpHours.Size = New System.Drawing.Size(308, 257)
        Me.flpHours.TabIndex = 38
        '
        'lblValidHours
        '
        Me.lblValidHours.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblValidHours.AutoSize = True
        Me.flpHours.SetFlowBreak(Me.lblValidHours, True)
        Me.lblValidHours.Location = New System.Drawing.Point(4, 1)
        Me.lblValidHours.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblValidHours.Name = "lblValidHours"
        Me.lblValidHours.Size = New System.Drawing.Size(89, 16)
        Me.lblValidHours.TabIndex = 39
        Me.lblValidHours.Text = "lblValidHours"
        Me.lblValidHours.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'CheckBoxEnableHours1
        '
        Me.CheckBoxEnableHours1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckBoxEnableHours1.AutoSize = True
        Me.CheckBoxEnableHours1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxEnableHours1.Location = New System.Drawing.Point(3, 23)
        Me.CheckBoxEnableHours1.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.CheckBoxEnableHours1.Name = "CheckBoxEnableHours1"
        Me.CheckBoxEnableHours1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckBoxEnableHours1.Size = New System.Drawing.Size(142, 17)
        Me.CheckBoxEnableHours1.TabIndex = 56
        Me.CheckBoxEnableHours1.Text = "CheckBoxEnableHours1"
        Me.CheckBoxEnableHours1.UseVisualStyleBackColor = True
        '
        'ComboBoxFrom1
        '
        Me.ComboBoxFrom1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxFrom1.Enabled = False
        Me.ComboBoxFrom1.FormattingEnabled = True
        Me.ComboBoxFrom1.Items.AddRange(New Object() {"00:00", "01:00", "02:00", "03:00", "04:00", "05:00", "06:00", "07:00", "08:00", "09:00", "10:00", "11:00", "12:00", "13:00", "14:00", "15:00", "16:00", "17:00", "18:00", "19:00", "20:00", "21:00", "22:00", "23:00"})
        Me.ComboBoxFrom1.Location = New System.Drawing.Point(151, 20)
        Me.ComboBoxFrom1.Name = "ComboBoxFrom1"
        Me.ComboBoxFrom1.Size = New System.Drawing.Size(64, 24)
        Me.ComboBoxFrom1.TabIndex = 85
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(221, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(12, 16)
        Me.Label2.TabIndex = 54
        Me.Label2.Text = "-"
        '
        'ComboBoxTo1
        '
        Me.ComboBoxTo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxTo1.Enabled = False
        Me.flpHours.SetFlowBreak(Me.ComboBoxTo1, True)
        Me.ComboBoxTo1.FormattingEnabled = True
        Me.ComboBoxTo1.Items.AddRange(New Object() {"01:00", "02:00", "03:00", "04:00", "05:00", "06:00", "07:00", "08:00", "09:00", "10:00", "11:00", "12:00", "13:00", "14:00", "15:00", "16:00", "17:00", "18:00", "19:00", "20:00", "21:00", "22:00", "23:00", "24:00"})
        Me.ComboBoxTo1.Location = New System.Drawing.Point(239, 20)
        Me.ComboBoxTo1.Name = "ComboBoxTo1"
        Me.ComboBoxTo1.Size = New System.Drawing.Size(64, 24)
        Me.ComboBoxTo1.TabIndex = 92
        '
        'CheckBoxEnableHours2
        '
        Me.CheckBoxEnableHours2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckBoxEnableHours2.AutoSize = True
        Me.CheckBoxEnableHours2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxEnableHours2.Location = New System.Drawing.Point(3, 53)
        Me.CheckBoxEnableHours2.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.CheckBoxEnableHours2.Name = "CheckBoxEnableHours2"
        Me.CheckBoxEnableHours2.Size = New System.Drawing.Size(142, 17)
        Me.CheckBoxEnableHours2.TabIndex = 61
        Me.CheckBoxEnableHours2.Text = "CheckBoxEnableHours2"
        Me.CheckBoxEnableHours2.UseVisualStyleBackColor = True
        '
        'ComboBoxFrom2
        '
        Me.ComboBoxFrom2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxFrom2.Enabled = False
        Me.ComboBoxFrom2.FormattingEnabled = True
        Me.ComboBoxFrom2.Items.AddRange(New Object() {"00:00", "01:00", "02:00", "03:00", "04:00", "05:00", "06:00", "07:00", "08:00", "09:00", "10:00", "11:00", "12:00", "13:00", "14:00", "15:00", "16:00", "17:00", "18:00", "19:00", "20:00", "21:00", "22:00", "23:00"})
        Me.ComboBoxFrom2.Location = New System.Drawing.Point(151, 50)
        Me.ComboBoxFrom2.Name = "ComboBoxFrom2"
        Me.ComboBoxFrom2.Size = New System.Drawing.Size(64, 24)
        Me.ComboBoxFrom2.TabIndex = 89
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(221, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(12, 16)
        Me.Label4.TabIndex = 59
        Me.Label4.Text = "-"
        '
        'ComboBoxTo2
        '
        Me.ComboBoxTo2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxTo2.Enabled = False
        Me.flpHours.SetFlowBreak(Me.ComboBoxTo2, True)
        Me.ComboBoxTo2.FormattingEnabled = True
        Me.ComboBoxTo2.Items.AddRange(New Object() {"01:00", "02:00", "03:00", "04:00", "05:00", "06:00", "07:00", "08:00", "09:00", "10:00", "11:00", "12:00", "13:00", "14:00", "15:00", "16:00", "17:00", "18:00", "19:00", "20:00", "21:00", "22:00", "23:00", "24:00"})
        Me.ComboBoxTo2.Location = New System.Drawing.Point(239, 50)
        Me.ComboBoxTo2.Name = "ComboBoxTo2"
        Me.ComboBoxTo2.Size = New System.Drawing.Size(64, 24)
        Me.ComboBoxTo2.TabIndex = 94
        '
        'CheckBoxEnableHours3
        '
        Me.CheckBoxEnableHours3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckBoxEnableHours3.AutoSize = True
        Me.CheckBoxEnableHours3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxEnableHours3.Location = New System.Drawing.Point(3, 83)
        Me.CheckBoxEnableHours3.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.CheckBoxEnableHours3.Name = "CheckBoxEnableHours3"
        Me.CheckBoxEnableHours3.Size = New System.Drawing.Size(142, 17)
        Me.CheckBoxEnableHours3.TabIndex = 66
        Me.CheckBoxEnableHours3.Text = "CheckBoxEnableHours3"
        Me.CheckBoxEnableHours3.UseVisualStyleBackColor = True
        '
        'ComboBoxFrom3
        '
        Me.ComboBoxFrom3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxFrom3.Enabled = False
        Me.ComboBoxFrom3.FormattingEnabled = True
        Me.ComboBoxFrom3.Items.AddRange(New Object() {"00:00", "01:00", "02:00", "03:00", "04:00", "05:00", "06:00", "07:00", "08:00", "09:00", "10:00", "11:00", "12:00", "13:00", "14:00", "15:00", "16:00", "17:00", "18:00", "19:00", "20:00", "21:00", "22:00", "23:00"})
        Me.ComboBoxFrom3.Location = New System.Drawing.Point(151, 80)
        Me.ComboBoxFrom3.Name = "ComboBoxFrom3"
        Me.ComboBoxFrom3.Size = New System.Drawing.Size(64, 24)
        Me.ComboBoxFrom3.TabIndex = 86
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(221, 84)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(12, 16)
        Me.Label6.TabIndex = 64
        Me.Label6.Text = "-"
        '
        'ComboBoxTo3
        '
        Me.ComboBoxTo3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxTo3.Enabled = False
        Me.flpHours.SetFlowBreak(Me.ComboBoxTo3, True)
        Me.ComboBoxTo3.FormattingEnabled = True
        Me.ComboBoxTo3.Items.AddRange(New Object() {"01:00", "02:00", "03:00", "04:00", "05:00", "06:00", "07:00", "08:00", "09:00", "10:00", "11:00", "12:00", "13:00", "14:00", "15:00", "16:00", "17:00", "18:00", "19:00", "20:00", "21:00", "22:00", "23:00", "24:00"})
        Me.ComboBoxTo3.Location = New System.Drawing.Point(239, 80)
        Me.ComboBoxTo3.Name = "ComboBoxTo3"
        Me.ComboBoxTo3.Size = New System.Drawing.Size(64, 24)
        Me.ComboBoxTo3.TabIndex = 95
        '
        'CheckBoxEnableHours4
        '
        Me.CheckBoxEnableHours4.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckBoxEnableHours4.AutoSize = True
        Me.CheckBoxEnableHours4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxEnableHours4.Location = New System.Drawing.Point(3, 113)
        Me.CheckBoxEnableHours4.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.CheckBoxEnableHours4.Name = "CheckBoxEnableHours4"
        Me.CheckBoxEnableHours4.Size = New System.Drawing.Size(142, 17)
        Me.CheckBoxEnableHours4.TabIndex = 71
        Me.CheckBoxEnableHours4.Text = "CheckBoxEnableHours4"
        Me.CheckBoxEnableHours4.UseVisualStyleBackColor = True
        '
        'ComboBoxFrom4
        '
        Me.ComboBoxFrom4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxFrom4.Enabled = False
        Me.ComboBoxFrom4.FormattingEnabled = True
        Me.ComboBoxFrom4.Items.AddRange(New Object() {"00:00", "01:00", "02:00", "03:00", "04:00", "05:00", "06:00", "07:00", "08:00", "09:00", "10:00", "11:00", "12:00", "13:00", "14:00", "15:00", "16:00", "17:00", "18:00", "19:00", "20:00", "21:00", "22:00", "23:00"})
        Me.ComboBoxFrom4.Location = New System.Drawing.Point(151, 110)
        Me.ComboBoxFrom4.Name = "ComboBoxFrom4"
        Me.ComboBoxFrom4.Size = New System.Drawing.Size(64, 24)
        Me.ComboBoxFrom4.TabIndex = 87
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(221, 114)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(12, 16)
        Me.Label8.TabIndex = 69
        Me.Label8.Text = "-"
        '
        'ComboBoxTo4
        '
        Me.ComboBoxTo4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxTo4.Enabled = False
        Me.flpHours.SetFlowBreak(Me.ComboBoxTo4, True)
        Me.ComboBoxTo4.FormattingEnabled = True
        Me.ComboBoxTo4.Items.AddRange(New Object() {"01:00", "02:00", "03:00", "04:00", "05:00", "06:00", "07:00", "08:00", "09:00", "10:00", "11:00", "12:00", "13:00", "14:00", "15:00", "16:00", "17:00", "18:00", "19:00", "20:00", "21:00", "22:00", "23:00", "24:00"})
        Me.ComboBoxTo4.Location = New System.Drawing.Point(239, 110)
        Me.ComboBoxTo4.Name = "ComboBoxTo4"
        Me.ComboBoxTo4.Size = New System.Drawing.Size(64, 24)
        Me.ComboBoxTo4.TabIndex = 96
        '
        'CheckBoxEnableHours5
        '
        Me.CheckBoxEnableHours5.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckBoxEnableHours5.AutoSize = True
        Me.CheckBoxEnableHours5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxEnableHours5.Location = New System.Drawing.Point(3, 143)
        Me.CheckBoxEnableHours5.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.CheckBoxEnableHours5.Name = "CheckBoxEnableHours5"
        Me.CheckBoxEnableHours5.Size = New System.Drawing.Size(142, 17)
        Me.CheckBoxEnableHours5.TabIndex = 76
        Me.CheckBoxEnableHours5.Text = "CheckBoxEnableHours5"
        Me.CheckBoxEnableHours5.UseVisualStyleBackColor = True
        '
        'ComboBoxFrom5
        '
        Me.ComboBoxFrom5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxFrom5.Enabled = False
        Me.ComboBoxFrom5.FormattingEnabled = True
        Me.ComboBoxFrom5.Items.AddRange(New Object() {"00:00", "01:00", "02:00", "03:00", "04:00", "05:00", "06:00", "07:00", "08:00", "09:00", "10:00", "11:00", "12:00", "13:00", "14:00", "15:00", "16:00", "17:00", "18:00", "19:00", "20:00", "21:00", "22:00", "23:00"})
        Me.ComboBoxFrom5.Location = New System.Drawing.Point(151, 140)
        Me.ComboBoxFrom5.Name = "ComboBoxFrom5"
        Me.ComboBoxFrom5.Size = New System.Drawing.Size(64, 24)
        Me.ComboBoxFrom5.TabIndex = 88
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(221, 144)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(12, 16)
        Me.Label10.TabIndex = 74
        Me.Label10.Text = "-"
        '
        'ComboBoxTo5
        '
        Me.ComboBoxTo5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxTo5.Enabled = False
        Me.flpHours.SetFlowBreak(Me.ComboBoxTo5, True)
        Me.ComboBoxTo5.FormattingEnabled = True
        Me.ComboBoxTo5.Items.AddRange(New Object() {"01:00", "02:00", "03:00", "04:00", "05:00", "06:00", "07:00", "08:00", "09:00", "10:00", "11:00", "12:00", "13:00", "14:00", "15:00", "16:00", "17:00", "18:00", "19:00", "20:00", "21:00", "22:00", "23:00", "24:00"})
        Me.ComboBoxTo5.Location = New System.Drawing.Point(239, 140)
        Me.ComboBoxTo5.Name = "ComboBoxTo5"
        Me.ComboBoxTo5.Size = New System.Drawing.Size(64, 24)
        Me.ComboBoxTo5.TabIndex = 97
        '
        'CheckBoxEnableHours6
        '
        Me.CheckBoxEnableHours6.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckBoxEnableHours6.AutoSize = True
        Me.CheckBoxEnableHours6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxEnableHours6.Location = New System.Drawing.Point(3, 173)
        Me.CheckBoxEnableHours6.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.CheckBoxEnableHours6.Name = "CheckBoxEnableHours6"
        Me.CheckBoxEnableHours6.Size = New System.Drawing.Size(142, 17)
        Me.CheckBoxEnableHours6.TabIndex = 80
        Me.CheckBoxEnableHours6.Text = "CheckBoxEnableHours6"
        Me.CheckBoxEnableHours6.UseVisualStyleBackColor = True
        '
        'ComboBoxFrom6
        '
        Me.ComboBoxFrom6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxFrom6.Enabled = False
        Me.ComboBoxFrom6.FormattingEnabled = True
        Me.ComboBoxFrom6.Items.AddRange(New Object() {"00:00", "01:00", "02:00", "03:00", "04:00", "05:00", "06:00", "07:00", "08:00", "09:00", "10:00", "11:00", "12:00", "13:00", "14:00", "15:00", "16:00", "17:00", "18:00", "19:00", "20:00", "21:00", "22:00", "23:00"})
        Me.ComboBoxFrom6.Location = New System.Drawing.Point(151, 170)
        Me.ComboBoxFrom6.Name = "ComboBoxFrom6"
        Me.ComboBoxFrom6.Size = New System.Drawing.Size(64, 24)
        Me.ComboBoxFrom6.TabIndex = 91
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(221, 174)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(12, 16)
        Me.Label1.TabIndex = 78
        Me.Label1.Text = "-"
        '
        'ComboBoxTo6
        '
        Me.ComboBoxTo6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxTo6.Enabled = False
        Me.flpHours.SetFlowBreak(Me.ComboBoxTo6, True)
        Me.ComboBoxTo6.FormattingEnabled = True
        Me.ComboBoxTo6.Items.AddRange(New Object() {"01:00", "02:00", "03:00", "04:00", "05:00", "06:00", "07:00", "08:00", "09:00", "10:00", "11:00", "12:00", "13:00", "14:00", "15:00", "16:00", "17:00", "18:00", "19:00", "20:00", "21:00", "22:00", "23:00", "24:00"})
        Me.ComboBoxTo6.Location = New System.Drawing.Point(239, 170)
        Me.ComboBoxTo6.Name = "ComboBoxTo6"
        Me.ComboBoxTo6.Size = New System.Drawing.Size(64, 24)
        Me.ComboBoxTo6.TabIndex = 98
        '
        'CheckBoxEnableHours7
        '
        Me.CheckBoxEnableHours7.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.CheckBoxEnableHours7.AutoSize = True
        Me.CheckBoxEnableHours7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBoxEnableHours7.Location = New System.Drawing.Point(3, 203)
        Me.CheckBoxEnableHours7.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.CheckBoxEnableHours7.Name = "CheckBoxEnableHours7"
        Me.CheckBoxEnableHours7.Size = New System.Drawing.Size(142, 17)
        Me.CheckBoxEnableHours7.TabIndex = 84
        Me.CheckBoxEnableHours7.Text = "CheckBoxEnableHours7"
        Me.CheckBoxEnableHours7.UseVisualStyleBackColor = True
        '
        'ComboBoxFrom7
        '
        Me.ComboBoxFrom7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxFrom7.Enabled = False
        Me.ComboBoxFrom7.FormattingEnabled = True
        Me.ComboBoxFrom7.Items.AddRange(New Object() {"00:00", "01:00", "02:00", "03:00", "04:00", "05:00", "06:00", "07:00", "08:00", "09:00", "10:00", "11:00", "12:00", "13:00", "14:00", "15:00", "16:00", "17:00", "18:00", "19:00", "20:00", "21:00", "22:00", "23:00"})
        Me.ComboBoxFrom7.Location = New System.Drawing.Point(151, 200)
        Me.ComboBoxFrom7.Name = "ComboBoxFrom7"
        Me.ComboBoxFrom7.Size = New System.Drawing.Size(64, 24)
        Me.ComboBoxFrom7.TabIndex = 90
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(221, 204)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(12, 16)
        Me.Label3.TabIndex = 82
        Me.Label3.Text = "-"
        '
        'ComboBoxTo7
        '
        Me.ComboBoxTo7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxTo7.Enabled = False
        Me.flpHours.SetFlowBreak(Me.ComboBoxTo7, True)
        Me.ComboBoxTo7.FormattingEnabled = True
        Me.ComboBoxTo7.Items.AddRange(New Object() {"01:00", "02:00", "03:00", "04:00", "05:00", "06:00", "07:00", "08:00", "09:00", "10:00", "11:00", "12:00", "13:00", "14:00", "15:00", "16:00", "17:00", "18:00", "19:00", "20:00", "21:00", "22:00", "23:00", "24:00"})
        Me.ComboBoxTo7.Location = New System.Drawing.Point(239, 200)
        Me.ComboBoxTo7.Name = "ComboBoxTo7"
        Me.ComboBoxTo7.Size = New System.Drawing.Size(64, 24)
        Me.ComboBoxTo7.TabIndex = 93
        '
        'txtName
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtName, 5)
        Me.txtName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtName.Location = New System.Drawing.Point(444, 3)
        Me.txtName.MaxLength = 50
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(390, 22)
        Me.txtName.TabIndex = 48
        '
        'lblName
        '
        Me.lblName.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(378, 6)
        Me.lblName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(59, 16)
        Me.lblName.TabIndex = 50
        Me.lblName.Text = "lblName"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'LabelALUpdateInfo
        '
        Me.LabelALUpdateInfo.AutoSize = True
        Me.LabelALUpdateInfo.BackColor = System.Drawing.SystemColors.Info
        Me.TableLayoutPanel1.SetColumnSpan(Me.LabelALUpdateInfo, 2)
        Me.LabelALUpdateInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelALUpdateInfo.ForeColor = System.Drawing.SystemColors.InfoText
        Me.LabelALUpdateInfo.Location = New System.Drawing.Point(311, 383)
        Me.LabelALUpdateInfo.Name = "LabelALUpdateInfo"
        Me.LabelALUpdateInfo.Size = New System.Drawing.Size(199, 70)
        Me.LabelALUpdateInfo.TabIndex = 53
        Me.LabelALUpdateInfo.Text = "LabelALUpdateInfo"
        Me.LabelALUpdateInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmAL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(837, 453)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmAL"
        Me.Text = "frmAL"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.flpDays.ResumeLayout(False)
        Me.flpDays.PerformLayout()
        CType(Me.dgvReaders, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvAL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.flpHours.ResumeLayout(False)
        Me.flpHours.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents dgvAL As DataGridView
    Friend WithEvents flpHours As FlowLayoutPanel
    Friend WithEvents btnClose As Button
    Friend WithEvents btnDelete As Button
    Friend WithEvents btnAdd As Button
    Friend WithEvents txtName As TextBox
    Friend WithEvents dgvReaders As DataGridView
    Friend WithEvents lblName As Label
    Friend WithEvents flpDays As FlowLayoutPanel
    Friend WithEvents lblValidWeekdays As Label
    Friend WithEvents CheckDay1 As CheckBox
    Friend WithEvents CheckDay2 As CheckBox
    Friend WithEvents CheckDay3 As CheckBox
    Friend WithEvents CheckDay4 As CheckBox
    Friend WithEvents CheckDay5 As CheckBox
    Friend WithEvents CheckDay6 As CheckBox
    Friend WithEvents CheckDay7 As CheckBox
    Friend WithEvents CheckDay8 As CheckBox
    Friend WithEvents btnCheckAllDays As Button
    Friend WithEvents btnClearAllDays As Button
    Friend WithEvents lblValidHours As Label
    Friend WithEvents colReaderName As DataGridViewTextBoxColumn
    Friend WithEvents colRelay1 As DataGridViewCheckBoxColumn
    Friend WithEvents colRelay2 As DataGridViewCheckBoxColumn
    Friend WithEvents colReadersRedBr As DataGridViewTextBoxColumn
    Friend WithEvents btnHelp As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents CheckBoxEnableHours1 As CheckBox
    Friend WithEvents CheckBoxEnableHours2 As CheckBox
    Friend WithEvents Label4 As Label
    Friend WithEvents CheckBoxEnableHours3 As CheckBox
    Friend WithEvents Label6 As Label
    Friend WithEvents CheckBoxEnableHours4 As CheckBox
    Friend WithEvents Label8 As Label
    Friend WithEvents CheckBoxEnableHours5 As CheckBox
    Friend WithEvents Label10 As Label
    Friend WithEvents ComboBoxFrom1 As ComboBox
    Friend WithEvents ComboBoxTo1 As ComboBox
    Friend WithEvents ComboBoxFrom2 As ComboBox
    Friend WithEvents ComboBoxTo2 As ComboBox
    Friend WithEvents ComboBoxFrom3 As ComboBox
    Friend WithEvents ComboBoxTo3 As ComboBox
    Friend WithEvents ComboBoxFrom4 As ComboBox
    Friend WithEvents ComboBoxTo4 As ComboBox
    Friend WithEvents ComboBoxFrom5 As ComboBox
    Friend WithEvents ComboBoxTo5 As ComboBox
    Friend WithEvents CheckBoxEnableHours6 As CheckBox
    Friend WithEvents ComboBoxFrom6 As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents ComboBoxTo6 As ComboBox
    Friend WithEvents CheckBoxEnableHours7 As CheckBox
    Friend WithEvents ComboBoxFrom7 As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents ComboBoxTo7 As ComboBox
    Friend WithEvents LabelALUpdateInfo As Label
    Friend WithEvents colALName As DataGridViewTextBoxColumn
    Friend WithEvents colRedBr As DataGridViewTextBoxColumn
    Friend WithEvents btnSave As Button
End Class
