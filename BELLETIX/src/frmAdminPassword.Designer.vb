<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdminPassword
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
      Me.txtNewKey = New System.Windows.Forms.TextBox()
      Me.txtConfirmKey = New System.Windows.Forms.TextBox()
      Me.lblNewKey = New System.Windows.Forms.Label()
      Me.lblConfirmKey = New System.Windows.Forms.Label()
      Me.lblPasswordChars = New System.Windows.Forms.Label()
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
      Me.TableLayoutPanel1.Controls.Add(Me.txtNewKey, 1, 1)
      Me.TableLayoutPanel1.Controls.Add(Me.txtConfirmKey, 1, 2)
      Me.TableLayoutPanel1.Controls.Add(Me.lblNewKey, 0, 1)
      Me.TableLayoutPanel1.Controls.Add(Me.lblConfirmKey, 0, 2)
      Me.TableLayoutPanel1.Controls.Add(Me.lblPasswordChars, 0, 3)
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
      'txtNewKey
      '
      Me.TableLayoutPanel1.SetColumnSpan(Me.txtNewKey, 2)
      Me.txtNewKey.Dock = System.Windows.Forms.DockStyle.Fill
      Me.txtNewKey.Location = New System.Drawing.Point(139, 20)
      Me.txtNewKey.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
      Me.txtNewKey.MaxLength = 8
      Me.txtNewKey.Name = "txtNewKey"
      Me.txtNewKey.PasswordChar = Global.Microsoft.VisualBasic.ChrW(35)
      Me.txtNewKey.Size = New System.Drawing.Size(272, 22)
      Me.txtNewKey.TabIndex = 2
      '
      'txtConfirmKey
      '
      Me.TableLayoutPanel1.SetColumnSpan(Me.txtConfirmKey, 2)
      Me.txtConfirmKey.Dock = System.Windows.Forms.DockStyle.Fill
      Me.txtConfirmKey.Location = New System.Drawing.Point(139, 52)
      Me.txtConfirmKey.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
      Me.txtConfirmKey.MaxLength = 8
      Me.txtConfirmKey.Name = "txtConfirmKey"
      Me.txtConfirmKey.PasswordChar = Global.Microsoft.VisualBasic.ChrW(35)
      Me.txtConfirmKey.Size = New System.Drawing.Size(272, 22)
      Me.txtConfirmKey.TabIndex = 3
      '
      'lblNewKey
      '
      Me.lblNewKey.Anchor = System.Windows.Forms.AnchorStyles.Left
      Me.lblNewKey.AutoSize = True
      Me.lblNewKey.Location = New System.Drawing.Point(4, 24)
      Me.lblNewKey.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
      Me.lblNewKey.Name = "lblNewKey"
      Me.lblNewKey.Size = New System.Drawing.Size(109, 16)
      Me.lblNewKey.TabIndex = 10
      Me.lblNewKey.Text = "lblNewKey"
      '
      'lblConfirmKey
      '
      Me.lblConfirmKey.Anchor = System.Windows.Forms.AnchorStyles.Left
      Me.lblConfirmKey.AutoSize = True
      Me.lblConfirmKey.Location = New System.Drawing.Point(4, 56)
      Me.lblConfirmKey.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
      Me.lblConfirmKey.Name = "lblConfirmKey"
      Me.lblConfirmKey.Size = New System.Drawing.Size(127, 16)
      Me.lblConfirmKey.TabIndex = 20
      Me.lblConfirmKey.Text = "lblConfirmKey"
      '
      'lblPasswordChars
      '
      Me.lblPasswordChars.Anchor = System.Windows.Forms.AnchorStyles.Left
      Me.lblPasswordChars.AutoSize = True
      Me.TableLayoutPanel1.SetColumnSpan(Me.lblPasswordChars, 3)
      Me.lblPasswordChars.Location = New System.Drawing.Point(4, 88)
      Me.lblPasswordChars.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
      Me.lblPasswordChars.Name = "lblPasswordChars"
      Me.lblPasswordChars.Size = New System.Drawing.Size(127, 16)
      Me.lblPasswordChars.TabIndex = 21
      Me.lblPasswordChars.Text = "lblPasswordChars"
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
      'frmAdminPassword
      '
      Me.AcceptButton = Me.btnSave
      Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.AutoSize = True
      Me.CancelButton = Me.btnClose
      Me.ClientSize = New System.Drawing.Size(415, 233)
      Me.Controls.Add(Me.TableLayoutPanel1)
      Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
      Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
      Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
      Me.MaximizeBox = False
      Me.MinimizeBox = False
      Me.Name = "frmAdminPassword"
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
      Me.Text = "frmAdminPassword"
      Me.TableLayoutPanel1.ResumeLayout(False)
      Me.TableLayoutPanel1.PerformLayout()
      Me.ResumeLayout(False)
      Me.PerformLayout()

   End Sub
   Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
   Friend WithEvents txtNewKey As TextBox
   Friend WithEvents txtConfirmKey As TextBox
   Private WithEvents lblNewKey As Label
   Private WithEvents lblConfirmKey As Label
   Private WithEvents lblPasswordChars As Label
   Private WithEvents btnClose As Button
   Friend WithEvents btnSave As Button
   Friend WithEvents btnHelp As Button
End Class
