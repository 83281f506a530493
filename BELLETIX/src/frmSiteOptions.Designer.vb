<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSiteOptions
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtUserDetail3 = New System.Windows.Forms.TextBox()
        Me.txtUserDetail2 = New System.Windows.Forms.TextBox()
        Me.lblUserDetail3 = New System.Windows.Forms.Label()
        Me.lblUserDetail2 = New System.Windows.Forms.Label()
        Me.lblUserDetail1 = New System.Windows.Forms.Label()
        Me.lblUserDerails = New System.Windows.Forms.Label()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.btnChangePassword = New System.Windows.Forms.Button()
        Me.lblDefaulCardType = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.rbEM4100 = New System.Windows.Forms.RadioButton()
        Me.rbHID = New System.Windows.Forms.RadioButton()
        Me.LabelSiteUpdateInfo = New System.Windows.Forms.Label()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.txtUserDetail1 = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoScroll = True
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 263.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.txtUserDetail3, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.txtUserDetail2, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelSiteUpdateInfo, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblUserDetail3, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lblUserDetail2, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblUserDetail1, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblUserDerails, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnSave, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.btnHelp, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.btnChangePassword, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDefaulCardType, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel2, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnClose, 2, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.txtUserDetail1, 1, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4, 2, 4, 2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 8
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(636, 434)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'txtUserDetail3
        '
        Me.txtUserDetail3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtUserDetail3.Location = New System.Drawing.Point(163, 139)
        Me.txtUserDetail3.MaxLength = 30
        Me.txtUserDetail3.Name = "txtUserDetail3"
        Me.txtUserDetail3.Size = New System.Drawing.Size(257, 23)
        Me.txtUserDetail3.TabIndex = 61
        '
        'txtUserDetail2
        '
        Me.txtUserDetail2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtUserDetail2.Location = New System.Drawing.Point(163, 110)
        Me.txtUserDetail2.MaxLength = 30
        Me.txtUserDetail2.Name = "txtUserDetail2"
        Me.txtUserDetail2.Size = New System.Drawing.Size(257, 23)
        Me.txtUserDetail2.TabIndex = 60
        '
        'lblUserDetail3
        '
        Me.lblUserDetail3.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblUserDetail3.AutoSize = True
        Me.lblUserDetail3.Location = New System.Drawing.Point(5, 142)
        Me.lblUserDetail3.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lblUserDetail3.Name = "lblUserDetail3"
        Me.lblUserDetail3.Size = New System.Drawing.Size(96, 17)
        Me.lblUserDetail3.TabIndex = 56
        Me.lblUserDetail3.Text = "lblUserDetail3"
        '
        'lblUserDetail2
        '
        Me.lblUserDetail2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblUserDetail2.AutoSize = True
        Me.lblUserDetail2.Location = New System.Drawing.Point(5, 113)
        Me.lblUserDetail2.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lblUserDetail2.Name = "lblUserDetail2"
        Me.lblUserDetail2.Size = New System.Drawing.Size(96, 17)
        Me.lblUserDetail2.TabIndex = 55
        Me.lblUserDetail2.Text = "lblUserDetail2"
        '
        'lblUserDetail1
        '
        Me.lblUserDetail1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblUserDetail1.AutoSize = True
        Me.lblUserDetail1.Location = New System.Drawing.Point(5, 84)
        Me.lblUserDetail1.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lblUserDetail1.Name = "lblUserDetail1"
        Me.lblUserDetail1.Size = New System.Drawing.Size(96, 17)
        Me.lblUserDetail1.TabIndex = 54
        Me.lblUserDetail1.Text = "lblUserDetail1"
        '
        'lblUserDerails
        '
        Me.lblUserDerails.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblUserDerails.AutoSize = True
        Me.lblUserDerails.Location = New System.Drawing.Point(5, 61)
        Me.lblUserDerails.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lblUserDerails.Name = "lblUserDerails"
        Me.lblUserDerails.Size = New System.Drawing.Size(96, 17)
        Me.lblUserDerails.TabIndex = 53
        Me.lblUserDerails.Text = "lblUserDerails"
        '
        'btnSave
        '
        Me.btnSave.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnSave.AutoSize = True
        Me.btnSave.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.Image = My.Resources.Resources.imgOK
        Me.btnSave.Location = New System.Drawing.Point(347, 368)
        Me.btnSave.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(72, 61)
        Me.btnSave.TabIndex = 52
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
        Me.btnHelp.Image = My.Resources.Resources.imgHelp
        Me.btnHelp.Location = New System.Drawing.Point(6, 388)
        Me.btnHelp.Margin = New System.Windows.Forms.Padding(6)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(40, 40)
        Me.btnHelp.TabIndex = 50
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'btnChangePassword
        '
        Me.btnChangePassword.AutoSize = True
        Me.btnChangePassword.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnChangePassword.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnChangePassword.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnChangePassword.Image = My.Resources.Resources.imgSitePass
        Me.btnChangePassword.Location = New System.Drawing.Point(5, 170)
        Me.btnChangePassword.Margin = New System.Windows.Forms.Padding(5)
        Me.btnChangePassword.Name = "btnChangePassword"
        Me.btnChangePassword.Size = New System.Drawing.Size(150, 61)
        Me.btnChangePassword.TabIndex = 10
        Me.btnChangePassword.Text = "btnChangePassword"
        Me.btnChangePassword.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnChangePassword.UseVisualStyleBackColor = True
        '
        'lblDefaulCardType
        '
        Me.lblDefaulCardType.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDefaulCardType.AutoSize = True
        Me.lblDefaulCardType.Location = New System.Drawing.Point(5, 32)
        Me.lblDefaulCardType.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lblDefaulCardType.Name = "lblDefaulCardType"
        Me.lblDefaulCardType.Size = New System.Drawing.Size(125, 17)
        Me.lblDefaulCardType.TabIndex = 23
        Me.lblDefaulCardType.Text = "lblDefaulCardType"
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel2.Controls.Add(Me.rbEM4100)
        Me.FlowLayoutPanel2.Controls.Add(Me.rbHID)
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(165, 25)
        Me.FlowLayoutPanel2.Margin = New System.Windows.Forms.Padding(5)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(147, 31)
        Me.FlowLayoutPanel2.TabIndex = 24
        '
        'rbEM4100
        '
        Me.rbEM4100.AutoSize = True
        Me.rbEM4100.Location = New System.Drawing.Point(5, 5)
        Me.rbEM4100.Margin = New System.Windows.Forms.Padding(5)
        Me.rbEM4100.Name = "rbEM4100"
        Me.rbEM4100.Size = New System.Drawing.Size(78, 21)
        Me.rbEM4100.TabIndex = 1
        Me.rbEM4100.Text = "EM4100"
        Me.rbEM4100.UseVisualStyleBackColor = True
        '
        'rbHID
        '
        Me.rbHID.AutoSize = True
        Me.rbHID.Checked = True
        Me.rbHID.Location = New System.Drawing.Point(93, 5)
        Me.rbHID.Margin = New System.Windows.Forms.Padding(5)
        Me.rbHID.Name = "rbHID"
        Me.rbHID.Size = New System.Drawing.Size(49, 21)
        Me.rbHID.TabIndex = 0
        Me.rbHID.TabStop = True
        Me.rbHID.Text = "HID"
        Me.rbHID.UseVisualStyleBackColor = True
        '
        'LabelSiteUpdateInfo
        '
        Me.LabelSiteUpdateInfo.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.LabelSiteUpdateInfo.AutoSize = True
        Me.LabelSiteUpdateInfo.BackColor = System.Drawing.SystemColors.Info
        Me.LabelSiteUpdateInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelSiteUpdateInfo.ForeColor = System.Drawing.SystemColors.InfoText
        Me.LabelSiteUpdateInfo.Location = New System.Drawing.Point(428, 31)
        Me.LabelSiteUpdateInfo.Margin = New System.Windows.Forms.Padding(5)
        Me.LabelSiteUpdateInfo.Name = "LabelSiteUpdateInfo"
        Me.LabelSiteUpdateInfo.Size = New System.Drawing.Size(138, 19)
        Me.LabelSiteUpdateInfo.TabIndex = 51
        Me.LabelSiteUpdateInfo.Text = "LabelSiteUpdateInfo"
        Me.LabelSiteUpdateInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.AutoSize = True
        Me.btnClose.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Image = My.Resources.Resources.imgExit
        Me.btnClose.Location = New System.Drawing.Point(556, 368)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(5)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 61)
        Me.btnClose.TabIndex = 9
        Me.btnClose.Text = "btnClose"
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'txtUserDetail1
        '
        Me.txtUserDetail1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtUserDetail1.Location = New System.Drawing.Point(163, 81)
        Me.txtUserDetail1.MaxLength = 30
        Me.txtUserDetail1.Name = "txtUserDetail1"
        Me.txtUserDetail1.Size = New System.Drawing.Size(257, 23)
        Me.txtUserDetail1.TabIndex = 59
        '
        'frmSiteOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(636, 434)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpButton = True
        Me.Margin = New System.Windows.Forms.Padding(5)
        Me.Name = "frmSiteOptions"
        Me.ShowIcon = False
        Me.Text = "frmSiteOptions"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblDefaulCardType As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents rbEM4100 As System.Windows.Forms.RadioButton
    Friend WithEvents rbHID As System.Windows.Forms.RadioButton
    Friend WithEvents btnChangePassword As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents LabelSiteUpdateInfo As System.Windows.Forms.Label
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents txtUserDetail3 As System.Windows.Forms.TextBox
    Friend WithEvents txtUserDetail2 As System.Windows.Forms.TextBox
    Friend WithEvents lblUserDetail3 As System.Windows.Forms.Label
    Friend WithEvents lblUserDetail2 As System.Windows.Forms.Label
    Friend WithEvents lblUserDetail1 As System.Windows.Forms.Label
    Friend WithEvents lblUserDerails As System.Windows.Forms.Label
    Friend WithEvents txtUserDetail1 As System.Windows.Forms.TextBox
End Class
