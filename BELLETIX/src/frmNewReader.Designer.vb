<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmNewReader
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNewReader))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.lblPairingKey = New System.Windows.Forms.Label()
        Me.lblSerial = New System.Windows.Forms.Label()
        Me.txtReaderSerial = New System.Windows.Forms.TextBox()
        Me.btnAvailableReaders = New System.Windows.Forms.Button()
        Me.ComboReaderType = New System.Windows.Forms.ComboBox()
        Me.lblReaderType = New System.Windows.Forms.Label()
        Me.lblReaderName = New System.Windows.Forms.Label()
        Me.txtReaderName = New System.Windows.Forms.TextBox()
        Me.txtPairingKey = New System.Windows.Forms.TextBox()
        Me.lblPairingChars = New System.Windows.Forms.Label()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.btnCancel, 2, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.btnSave, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.btnHelp, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lblPassword, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblPairingKey, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblSerial, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.txtReaderSerial, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnAvailableReaders, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ComboReaderType, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblReaderType, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblReaderName, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtReaderName, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtPairingKey, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblPairingChars, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.txtPassword, 1, 4)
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
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(505, 241)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.AutoSize = True
        Me.btnCancel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.Location = New System.Drawing.Point(422, 176)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(5)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(78, 60)
        Me.btnCancel.TabIndex = 67
        Me.btnCancel.Text = "btnDelete"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.AutoSize = True
        Me.btnSave.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.Image = Global.BELLETIX.My.Resources.Resources.imgOK
        Me.btnSave.Location = New System.Drawing.Point(201, 176)
        Me.btnSave.Margin = New System.Windows.Forms.Padding(5)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(70, 60)
        Me.btnSave.TabIndex = 66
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
        Me.btnHelp.Image = Global.BELLETIX.My.Resources.Resources.imgHelp
        Me.btnHelp.Location = New System.Drawing.Point(5, 196)
        Me.btnHelp.Margin = New System.Windows.Forms.Padding(5)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(40, 40)
        Me.btnHelp.TabIndex = 68
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'lblPassword
        '
        Me.lblPassword.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Location = New System.Drawing.Point(4, 124)
        Me.lblPassword.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(82, 16)
        Me.lblPassword.TabIndex = 65
        Me.lblPassword.Text = "lblPassword"
        '
        'lblPairingKey
        '
        Me.lblPairingKey.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblPairingKey.AutoSize = True
        Me.lblPairingKey.Location = New System.Drawing.Point(4, 96)
        Me.lblPairingKey.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPairingKey.Name = "lblPairingKey"
        Me.lblPairingKey.Size = New System.Drawing.Size(87, 16)
        Me.lblPairingKey.TabIndex = 62
        Me.lblPairingKey.Text = "lblPairingKey"
        '
        'lblSerial
        '
        Me.lblSerial.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblSerial.AutoSize = True
        Me.lblSerial.Location = New System.Drawing.Point(4, 68)
        Me.lblSerial.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSerial.Name = "lblSerial"
        Me.lblSerial.Size = New System.Drawing.Size(57, 16)
        Me.lblSerial.TabIndex = 55
        Me.lblSerial.Text = "lblSerial"
        '
        'txtReaderSerial
        '
        Me.txtReaderSerial.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtReaderSerial.Location = New System.Drawing.Point(118, 65)
        Me.txtReaderSerial.MaxLength = 12
        Me.txtReaderSerial.Name = "txtReaderSerial"
        Me.txtReaderSerial.Size = New System.Drawing.Size(155, 22)
        Me.txtReaderSerial.TabIndex = 53
        '
        'btnAvailableReaders
        '
        Me.btnAvailableReaders.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Top) _
            Or System.Windows.Forms.AnchorStyles.Bottom, System.Windows.Forms.AnchorStyles)
        Me.btnAvailableReaders.AutoSize = True
        Me.btnAvailableReaders.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnAvailableReaders.Location = New System.Drawing.Point(276, 62)
        Me.btnAvailableReaders.Margin = New System.Windows.Forms.Padding(0)
        Me.btnAvailableReaders.Name = "btnAvailableReaders"
        Me.btnAvailableReaders.Size = New System.Drawing.Size(229, 28)
        Me.btnAvailableReaders.TabIndex = 54
        Me.btnAvailableReaders.Text = "btnScannedReaders"
        Me.btnAvailableReaders.UseVisualStyleBackColor = True
        '
        'ComboReaderType
        '
        Me.ComboReaderType.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.ComboReaderType, 2)
        Me.ComboReaderType.DisplayMember = "Key"
        Me.ComboReaderType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboReaderType.FormattingEnabled = True
        Me.ComboReaderType.Location = New System.Drawing.Point(118, 35)
        Me.ComboReaderType.Name = "ComboReaderType"
        Me.ComboReaderType.Size = New System.Drawing.Size(384, 24)
        Me.ComboReaderType.TabIndex = 31
        Me.ComboReaderType.ValueMember = "Value"
        '
        'lblReaderType
        '
        Me.lblReaderType.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblReaderType.AutoSize = True
        Me.lblReaderType.Location = New System.Drawing.Point(5, 39)
        Me.lblReaderType.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lblReaderType.Name = "lblReaderType"
        Me.lblReaderType.Size = New System.Drawing.Size(100, 16)
        Me.lblReaderType.TabIndex = 30
        Me.lblReaderType.Text = "lblReaderType"
        '
        'lblReaderName
        '
        Me.lblReaderName.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblReaderName.AutoSize = True
        Me.lblReaderName.Location = New System.Drawing.Point(5, 8)
        Me.lblReaderName.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lblReaderName.Name = "lblReaderName"
        Me.lblReaderName.Size = New System.Drawing.Size(105, 16)
        Me.lblReaderName.TabIndex = 29
        Me.lblReaderName.Text = "lblReaderName"
        '
        'txtReaderName
        '
        Me.txtReaderName.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.SetColumnSpan(Me.txtReaderName, 2)
        Me.txtReaderName.Location = New System.Drawing.Point(118, 5)
        Me.txtReaderName.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.txtReaderName.MaxLength = 50
        Me.txtReaderName.Name = "txtReaderName"
        Me.txtReaderName.Size = New System.Drawing.Size(384, 22)
        Me.txtReaderName.TabIndex = 28
        '
        'txtPairingKey
        '
        Me.txtPairingKey.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtPairingKey.Location = New System.Drawing.Point(118, 93)
        Me.txtPairingKey.MaxLength = 8
        Me.txtPairingKey.Name = "txtPairingKey"
        Me.txtPairingKey.Size = New System.Drawing.Size(155, 22)
        Me.txtPairingKey.TabIndex = 61
        '
        'lblPairingChars
        '
        Me.lblPairingChars.AutoSize = True
        Me.lblPairingChars.BackColor = System.Drawing.SystemColors.Info
        Me.lblPairingChars.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPairingChars.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPairingChars.ForeColor = System.Drawing.SystemColors.InfoText
        Me.lblPairingChars.Location = New System.Drawing.Point(279, 93)
        Me.lblPairingChars.Margin = New System.Windows.Forms.Padding(3)
        Me.lblPairingChars.Name = "lblPairingChars"
        Me.TableLayoutPanel1.SetRowSpan(Me.lblPairingChars, 2)
        Me.lblPairingChars.Size = New System.Drawing.Size(223, 50)
        Me.lblPairingChars.TabIndex = 63
        Me.lblPairingChars.Text = "lblPairingChars"
        Me.lblPairingChars.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtPassword
        '
        Me.txtPassword.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtPassword.Location = New System.Drawing.Point(118, 121)
        Me.txtPassword.MaxLength = 8
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(155, 22)
        Me.txtPassword.TabIndex = 64
        '
        'frmNewReader
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(505, 241)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmNewReader"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmNewReader"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents lblReaderName As Label
    Friend WithEvents txtReaderName As TextBox
    Friend WithEvents lblReaderType As Label
    Friend WithEvents ComboReaderType As ComboBox
    Friend WithEvents lblSerial As Label
    Friend WithEvents txtReaderSerial As TextBox
    Friend WithEvents btnAvailableReaders As Button
    Friend WithEvents txtPairingKey As TextBox
    Friend WithEvents lblPairingChars As Label
    Friend WithEvents lblPairingKey As Label
    Friend WithEvents txtPassword As TextBox
    Friend WithEvents lblPassword As Label
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnSave As Button
    Friend WithEvents btnHelp As Button
End Class
