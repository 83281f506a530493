<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChangePairingKey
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
      Me.btnHelp = New System.Windows.Forms.Button()
      Me.txtPasswordSite = New System.Windows.Forms.TextBox()
      Me.txtPasswordSiteConfirm = New System.Windows.Forms.TextBox()
      Me.txtPasswordSiteNew = New System.Windows.Forms.TextBox()
      Me.lblSitePassword = New System.Windows.Forms.Label()
      Me.lblNewPassword = New System.Windows.Forms.Label()
      Me.lblConfirmPassword = New System.Windows.Forms.Label()
      Me.btnClose = New System.Windows.Forms.Button()
      Me.btnSave = New System.Windows.Forms.Button()
      Me.TableLayoutPanel1.SuspendLayout()
      Me.SuspendLayout()
      '
      'TableLayoutPanel1
      '
      Me.TableLayoutPanel1.AutoScroll = True
      Me.TableLayoutPanel1.AutoSize = True
      Me.TableLayoutPanel1.ColumnCount = 3
      Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
      Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
      Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
      Me.TableLayoutPanel1.Controls.Add(Me.btnClose, 2, 4)
      Me.TableLayoutPanel1.Controls.Add(Me.btnHelp, 0, 4)
      Me.TableLayoutPanel1.Controls.Add(Me.txtPasswordSite, 1, 1)
      Me.TableLayoutPanel1.Controls.Add(Me.txtPasswordSiteConfirm, 1, 3)
      Me.TableLayoutPanel1.Controls.Add(Me.txtPasswordSiteNew, 1, 2)
      Me.TableLayoutPanel1.Controls.Add(Me.lblSitePassword, 0, 1)
      Me.TableLayoutPanel1.Controls.Add(Me.lblNewPassword, 0, 2)
      Me.TableLayoutPanel1.Controls.Add(Me.lblConfirmPassword, 0, 3)
      Me.TableLayoutPanel1.Controls.Add(Me.btnSave, 1, 4)
      Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
      Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
      Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
      Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
      Me.TableLayoutPanel1.RowCount = 5
      Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 16.0!))
      Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
      Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
      Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 32.0!))
      Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
      Me.TableLayoutPanel1.Size = New System.Drawing.Size(415, 233)
      Me.TableLayoutPanel1.TabIndex = 3
      '
      'btnHelp
      '
      Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
      Me.btnHelp.AutoSize = True
      Me.btnHelp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
      Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
      Me.btnHelp.Image = My.Resources.Resources.imgHelp
      Me.btnHelp.Location = New System.Drawing.Point(5, 188)
      Me.btnHelp.Margin = New System.Windows.Forms.Padding(5, 5, 5, 5)
      Me.btnHelp.Name = "btnHelp"
      Me.btnHelp.Size = New System.Drawing.Size(40, 40)
      Me.btnHelp.TabIndex = 52
      Me.btnHelp.UseVisualStyleBackColor = True
      '
      'txtPasswordSite
      '
      Me.TableLayoutPanel1.SetColumnSpan(Me.txtPasswordSite, 2)
      Me.txtPasswordSite.Dock = System.Windows.Forms.DockStyle.Fill
      Me.txtPasswordSite.Location = New System.Drawing.Point(139, 20)
      Me.txtPasswordSite.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
      Me.txtPasswordSite.MaxLength = 30
      Me.txtPasswordSite.Name = "txtPasswordSite"
      Me.txtPasswordSite.Size = New System.Drawing.Size(272, 22)
      Me.txtPasswordSite.TabIndex = 2
      Me.txtPasswordSite.UseSystemPasswordChar = True
      '
      'txtPasswordSiteConfirm
      '
      Me.TableLayoutPanel1.SetColumnSpan(Me.txtPasswordSiteConfirm, 2)
      Me.txtPasswordSiteConfirm.Dock = System.Windows.Forms.DockStyle.Fill
      Me.txtPasswordSiteConfirm.Location = New System.Drawing.Point(139, 84)
      Me.txtPasswordSiteConfirm.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
      Me.txtPasswordSiteConfirm.MaxLength = 30
      Me.txtPasswordSiteConfirm.Name = "txtPasswordSiteConfirm"
      Me.txtPasswordSiteConfirm.Size = New System.Drawing.Size(272, 22)
      Me.txtPasswordSiteConfirm.TabIndex = 4
      Me.txtPasswordSiteConfirm.UseSystemPasswordChar = True
      '
      'txtPasswordSiteNew
      '
      Me.TableLayoutPanel1.SetColumnSpan(Me.txtPasswordSiteNew, 2)
      Me.txtPasswordSiteNew.Dock = System.Windows.Forms.DockStyle.Fill
      Me.txtPasswordSiteNew.Location = New System.Drawing.Point(139, 52)
      Me.txtPasswordSiteNew.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
      Me.txtPasswordSiteNew.MaxLength = 30
      Me.txtPasswordSiteNew.Name = "txtPasswordSiteNew"
      Me.txtPasswordSiteNew.Size = New System.Drawing.Size(272, 22)
      Me.txtPasswordSiteNew.TabIndex = 3
      Me.txtPasswordSiteNew.UseSystemPasswordChar = True
      '
      'lblSitePassword
      '
      Me.lblSitePassword.Anchor = System.Windows.Forms.AnchorStyles.Left
      Me.lblSitePassword.AutoSize = True
      Me.lblSitePassword.Location = New System.Drawing.Point(4, 24)
      Me.lblSitePassword.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
      Me.lblSitePassword.Name = "lblSitePassword"
      Me.lblSitePassword.Size = New System.Drawing.Size(105, 16)
      Me.lblSitePassword.TabIndex = 10
      Me.lblSitePassword.Text = "lblSitePassword"
      '
      'lblNewPassword
      '
      Me.lblNewPassword.Anchor = System.Windows.Forms.AnchorStyles.Left
      Me.lblNewPassword.AutoSize = True
      Me.lblNewPassword.Location = New System.Drawing.Point(4, 56)
      Me.lblNewPassword.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
      Me.lblNewPassword.Name = "lblNewPassword"
      Me.lblNewPassword.Size = New System.Drawing.Size(109, 16)
      Me.lblNewPassword.TabIndex = 20
      Me.lblNewPassword.Text = "lblNewPassword"
      '
      'lblConfirmPassword
      '
      Me.lblConfirmPassword.Anchor = System.Windows.Forms.AnchorStyles.Left
      Me.lblConfirmPassword.AutoSize = True
      Me.lblConfirmPassword.Location = New System.Drawing.Point(4, 88)
      Me.lblConfirmPassword.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
      Me.lblConfirmPassword.Name = "lblConfirmPassword"
      Me.lblConfirmPassword.Size = New System.Drawing.Size(127, 16)
      Me.lblConfirmPassword.TabIndex = 21
      Me.lblConfirmPassword.Text = "lblConfirmPassword"
      '
      'btnClose
      '
      Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.btnClose.AutoSize = True
      Me.btnClose.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
      Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
      Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
      Me.btnClose.Image = My.Resources.Resources.imgExit
      Me.btnClose.Location = New System.Drawing.Point(338, 169)
      Me.btnClose.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
      Me.btnClose.Name = "btnClose"
      Me.btnClose.Size = New System.Drawing.Size(73, 60)
      Me.btnClose.TabIndex = 9
      Me.btnClose.Text = "btnClose"
      Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
      Me.btnClose.UseVisualStyleBackColor = True
      '
      'btnSave
      '
      Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.btnSave.AutoSize = True
      Me.btnSave.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
      Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.OK
      Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
      Me.btnSave.Image = My.Resources.Resources.imgOK
      Me.btnSave.Location = New System.Drawing.Point(260, 169)
      Me.btnSave.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
      Me.btnSave.Name = "btnSave"
      Me.btnSave.Size = New System.Drawing.Size(70, 60)
      Me.btnSave.TabIndex = 8
      Me.btnSave.Text = "btnSave"
      Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
      Me.btnSave.UseVisualStyleBackColor = True
      '
      'frmChangePairingKey
      '
      Me.AcceptButton = Me.btnSave
      Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.AutoSize = True
      Me.CancelButton = Me.btnClose
      Me.ClientSize = New System.Drawing.Size(415, 233)
      Me.Controls.Add(Me.TableLayoutPanel1)
      Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
      Me.Name = "frmChangePairingKey"
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
      Me.Text = "frmChangePassword"
      Me.TableLayoutPanel1.ResumeLayout(False)
      Me.TableLayoutPanel1.PerformLayout()
      Me.ResumeLayout(False)
      Me.PerformLayout()

   End Sub
   Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
   Friend WithEvents txtPasswordSite As TextBox
   Friend WithEvents txtPasswordSiteConfirm As TextBox
   Friend WithEvents txtPasswordSiteNew As TextBox
   Private WithEvents lblSitePassword As Label
   Private WithEvents lblNewPassword As Label
   Private WithEvents lblConfirmPassword As Label
   Private WithEvents btnClose As Button
   Private WithEvents btnSave As Button
   Friend WithEvents btnHelp As Button
End Class
