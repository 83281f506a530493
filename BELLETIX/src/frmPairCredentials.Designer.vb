<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPairCredentials
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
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

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPairCredentials))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblPairingKey = New System.Windows.Forms.Label()
        Me.lblPairInstruction = New System.Windows.Forms.Label()
        Me.txtPairingKey = New System.Windows.Forms.TextBox()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.lblKeyChars = New System.Windows.Forms.Label()
        Me.lblAdminPasswordChars = New System.Windows.Forms.Label()
        Me.lblAdminPassword = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnPair = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 176.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblPairingKey, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblPairInstruction, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtPairingKey, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtPassword, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblKeyChars, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblAdminPasswordChars, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblAdminPassword, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 0, 5)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 6
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(444, 276)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'lblPairingKey
        '
        Me.lblPairingKey.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblPairingKey.AutoSize = True
        Me.lblPairingKey.Location = New System.Drawing.Point(4, 35)
        Me.lblPairingKey.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPairingKey.Name = "lblPairingKey"
        Me.lblPairingKey.Size = New System.Drawing.Size(87, 16)
        Me.lblPairingKey.TabIndex = 0
        Me.lblPairingKey.Text = "lblPairingKey"
        '
        'lblPairInstruction
        '
        Me.lblPairInstruction.AutoSize = True
        Me.lblPairInstruction.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel1.SetColumnSpan(Me.lblPairInstruction, 2)
        Me.lblPairInstruction.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPairInstruction.Location = New System.Drawing.Point(4, 6)
        Me.lblPairInstruction.Margin = New System.Windows.Forms.Padding(4, 6, 4, 6)
        Me.lblPairInstruction.Name = "lblPairInstruction"
        Me.lblPairInstruction.Size = New System.Drawing.Size(436, 16)
        Me.lblPairInstruction.TabIndex = 1
        Me.lblPairInstruction.Text = "lblPairInstruction"
        '
        'txtPairingKey
        '
        Me.txtPairingKey.Location = New System.Drawing.Point(272, 32)
        Me.txtPairingKey.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPairingKey.MaxLength = 8
        Me.txtPairingKey.Name = "txtPairingKey"
        Me.txtPairingKey.Size = New System.Drawing.Size(167, 22)
        Me.txtPairingKey.TabIndex = 2
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(272, 78)
        Me.txtPassword.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPassword.MaxLength = 8
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(167, 22)
        Me.txtPassword.TabIndex = 4
        '
        'lblKeyChars
        '
        Me.lblKeyChars.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblKeyChars.AutoSize = True
        Me.lblKeyChars.Location = New System.Drawing.Point(271, 58)
        Me.lblKeyChars.Name = "lblKeyChars"
        Me.lblKeyChars.Size = New System.Drawing.Size(80, 16)
        Me.lblKeyChars.TabIndex = 5
        Me.lblKeyChars.Text = "lblKeyChars"
        '
        'lblAdminPasswordChars
        '
        Me.lblAdminPasswordChars.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblAdminPasswordChars.AutoSize = True
        Me.lblAdminPasswordChars.Location = New System.Drawing.Point(271, 104)
        Me.lblAdminPasswordChars.Name = "lblAdminPasswordChars"
        Me.lblAdminPasswordChars.Size = New System.Drawing.Size(155, 16)
        Me.lblAdminPasswordChars.TabIndex = 6
        Me.lblAdminPasswordChars.Text = "lblAdminPasswordChars"
        '
        'lblAdminPassword
        '
        Me.lblAdminPassword.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblAdminPassword.AutoSize = True
        Me.lblAdminPassword.Location = New System.Drawing.Point(4, 81)
        Me.lblAdminPassword.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAdminPassword.Name = "lblAdminPassword"
        Me.lblAdminPassword.Size = New System.Drawing.Size(120, 16)
        Me.lblAdminPassword.TabIndex = 3
        Me.lblAdminPassword.Text = "lblAdminPassword"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.SetColumnSpan(Me.FlowLayoutPanel1, 2)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnPair)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnCancel)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(283, 205)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(158, 68)
        Me.FlowLayoutPanel1.TabIndex = 7
        '
        'btnPair
        '
        Me.btnPair.AutoSize = True
        Me.btnPair.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnPair.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPair.Image = My.Resources.Resources.imgPair
        Me.btnPair.Location = New System.Drawing.Point(4, 4)
        Me.btnPair.Margin = New System.Windows.Forms.Padding(4)
        Me.btnPair.Name = "btnPair"
        Me.btnPair.Size = New System.Drawing.Size(62, 60)
        Me.btnPair.TabIndex = 8
        Me.btnPair.Text = "btnPair"
        Me.btnPair.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnPair.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.AutoSize = True
        Me.btnCancel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.Location = New System.Drawing.Point(74, 4)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 60)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "btnCancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmPairCredentials
        '
        Me.AcceptButton = Me.btnPair
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(444, 276)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmPairCredentials"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmPairCredentials"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblPairingKey As System.Windows.Forms.Label
    Friend WithEvents lblPairInstruction As System.Windows.Forms.Label
    Friend WithEvents txtPairingKey As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblAdminPassword As System.Windows.Forms.Label
    Friend WithEvents lblKeyChars As System.Windows.Forms.Label
    Friend WithEvents lblAdminPasswordChars As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents btnPair As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
