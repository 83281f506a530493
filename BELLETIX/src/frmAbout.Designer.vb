<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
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
        Me.lblVersionX = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblCompanyWeb = New System.Windows.Forms.Label()
        Me.lblCompany = New System.Windows.Forms.Label()
        Me.PictureSoftwareLogo = New System.Windows.Forms.PictureBox()
        Me.lblCompanyX = New System.Windows.Forms.Label()
        Me.lblCompanyWebX = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.PictureSoftwareLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.White
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.lblVersionX, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblVersion, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblCompanyWeb, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblCompany, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.PictureSoftwareLogo, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblCompanyX, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblCompanyWebX, 0, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 306.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 37.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 37.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 37.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(552, 428)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'lblVersionX
        '
        Me.lblVersionX.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblVersionX.AutoSize = True
        Me.lblVersionX.Location = New System.Drawing.Point(4, 316)
        Me.lblVersionX.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblVersionX.Name = "lblVersionX"
        Me.lblVersionX.Size = New System.Drawing.Size(76, 16)
        Me.lblVersionX.TabIndex = 6
        Me.lblVersionX.Text = "lblVersionX"
        '
        'lblVersion
        '
        Me.lblVersion.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblVersion.AutoSize = True
        Me.lblVersion.Location = New System.Drawing.Point(129, 316)
        Me.lblVersion.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(68, 16)
        Me.lblVersion.TabIndex = 5
        Me.lblVersion.Text = "lblVersion"
        '
        'lblCompanyWeb
        '
        Me.lblCompanyWeb.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblCompanyWeb.AutoSize = True
        Me.lblCompanyWeb.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCompanyWeb.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCompanyWeb.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblCompanyWeb.Location = New System.Drawing.Point(129, 396)
        Me.lblCompanyWeb.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCompanyWeb.Name = "lblCompanyWeb"
        Me.lblCompanyWeb.Size = New System.Drawing.Size(109, 16)
        Me.lblCompanyWeb.TabIndex = 4
        Me.lblCompanyWeb.Text = "lblCompanyWeb"
        '
        'lblCompany
        '
        Me.lblCompany.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblCompany.AutoSize = True
        Me.lblCompany.Location = New System.Drawing.Point(129, 353)
        Me.lblCompany.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(80, 16)
        Me.lblCompany.TabIndex = 3
        Me.lblCompany.Text = "lblCompany"
        '
        'PictureSoftwareLogo
        '
        Me.PictureSoftwareLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.TableLayoutPanel1.SetColumnSpan(Me.PictureSoftwareLogo, 2)
        Me.PictureSoftwareLogo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureSoftwareLogo.Location = New System.Drawing.Point(4, 4)
        Me.PictureSoftwareLogo.Margin = New System.Windows.Forms.Padding(4)
        Me.PictureSoftwareLogo.Name = "PictureSoftwareLogo"
        Me.PictureSoftwareLogo.Size = New System.Drawing.Size(544, 298)
        Me.PictureSoftwareLogo.TabIndex = 0
        Me.PictureSoftwareLogo.TabStop = False
        '
        'lblCompanyX
        '
        Me.lblCompanyX.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblCompanyX.AutoSize = True
        Me.lblCompanyX.Location = New System.Drawing.Point(4, 353)
        Me.lblCompanyX.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCompanyX.Name = "lblCompanyX"
        Me.lblCompanyX.Size = New System.Drawing.Size(88, 16)
        Me.lblCompanyX.TabIndex = 1
        Me.lblCompanyX.Text = "lblCompanyX"
        '
        'lblCompanyWebX
        '
        Me.lblCompanyWebX.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblCompanyWebX.AutoSize = True
        Me.lblCompanyWebX.Location = New System.Drawing.Point(4, 396)
        Me.lblCompanyWebX.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblCompanyWebX.Name = "lblCompanyWebX"
        Me.lblCompanyWebX.Size = New System.Drawing.Size(117, 16)
        Me.lblCompanyWebX.TabIndex = 2
        Me.lblCompanyWebX.Text = "lblCompanyWebX"
        '
        'frmAbout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(552, 428)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmAbout"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "frmAbout"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.PictureSoftwareLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents lblCompanyWeb As Label
    Friend WithEvents lblCompany As Label
    Friend WithEvents PictureSoftwareLogo As PictureBox
    Friend WithEvents lblCompanyX As Label
    Friend WithEvents lblCompanyWebX As Label
    Friend WithEvents lblVersionX As Label
    Friend WithEvents lblVersion As Label
End Class
