<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReports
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
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblFrom = New System.Windows.Forms.Label()
        Me.dtpFromDate = New System.Windows.Forms.DateTimePicker()
        Me.lblTo = New System.Windows.Forms.Label()
        Me.dtpToDate = New System.Windows.Forms.DateTimePicker()
        Me.btnLoadReport = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnPDF = New System.Windows.Forms.Button()
        Me.btnExcel = New System.Windows.Forms.Button()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.dgReport = New Syncfusion.WinForms.DataGrid.SfDataGrid()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        CType(Me.dgReport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.btnExit, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnHelp, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel2, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.dgReport, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(785, 652)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'btnExit
        '
        Me.btnExit.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnExit.AutoSize = True
        Me.btnExit.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExit.Image = My.Resources.Resources.imgExit
        Me.btnExit.Location = New System.Drawing.Point(723, 589)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(59, 60)
        Me.btnExit.TabIndex = 51
        Me.btnExit.Text = "btnExit"
        Me.btnExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.AutoSize = True
        Me.btnHelp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.Image = My.Resources.Resources.imgHelp
        Me.btnHelp.Location = New System.Drawing.Point(4, 608)
        Me.btnHelp.Margin = New System.Windows.Forms.Padding(4)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(40, 40)
        Me.btnHelp.TabIndex = 50
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.SetColumnSpan(Me.FlowLayoutPanel1, 3)
        Me.FlowLayoutPanel1.Controls.Add(Me.lblFrom)
        Me.FlowLayoutPanel1.Controls.Add(Me.dtpFromDate)
        Me.FlowLayoutPanel1.Controls.Add(Me.lblTo)
        Me.FlowLayoutPanel1.Controls.Add(Me.dtpToDate)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnLoadReport)
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(4, 4)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(777, 58)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        'lblFrom
        '
        Me.lblFrom.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblFrom.AutoSize = True
        Me.lblFrom.Location = New System.Drawing.Point(4, 21)
        Me.lblFrom.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(53, 16)
        Me.lblFrom.TabIndex = 0
        Me.lblFrom.Text = "lblFrom"
        '
        'dtpFromDate
        '
        Me.dtpFromDate.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.dtpFromDate.Location = New System.Drawing.Point(65, 18)
        Me.dtpFromDate.Margin = New System.Windows.Forms.Padding(4)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.Size = New System.Drawing.Size(261, 22)
        Me.dtpFromDate.TabIndex = 2
        '
        'lblTo
        '
        Me.lblTo.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTo.AutoSize = True
        Me.lblTo.Location = New System.Drawing.Point(334, 21)
        Me.lblTo.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(39, 16)
        Me.lblTo.TabIndex = 3
        Me.lblTo.Text = "lblTo"
        '
        'dtpToDate
        '
        Me.dtpToDate.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.dtpToDate.Location = New System.Drawing.Point(381, 18)
        Me.dtpToDate.Margin = New System.Windows.Forms.Padding(4)
        Me.dtpToDate.Name = "dtpToDate"
        Me.dtpToDate.Size = New System.Drawing.Size(261, 22)
        Me.dtpToDate.TabIndex = 5
        '
        'btnLoadReport
        '
        Me.btnLoadReport.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnLoadReport.AutoSize = True
        Me.btnLoadReport.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnLoadReport.Image = My.Resources.Resources.imgLoadReport
        Me.btnLoadReport.Location = New System.Drawing.Point(650, 4)
        Me.btnLoadReport.Margin = New System.Windows.Forms.Padding(4)
        Me.btnLoadReport.Name = "btnLoadReport"
        Me.btnLoadReport.Size = New System.Drawing.Size(108, 50)
        Me.btnLoadReport.TabIndex = 1
        Me.btnLoadReport.Text = "btnLoadReport"
        Me.btnLoadReport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnLoadReport.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel2.Controls.Add(Me.btnPDF)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnExcel)
        Me.FlowLayoutPanel2.Controls.Add(Me.btnPrint)
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(48, 586)
        Me.FlowLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(216, 66)
        Me.FlowLayoutPanel2.TabIndex = 2
        '
        'btnPDF
        '
        Me.btnPDF.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnPDF.AutoSize = True
        Me.btnPDF.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnPDF.Image = My.Resources.Resources.imgAdobe
        Me.btnPDF.Location = New System.Drawing.Point(3, 4)
        Me.btnPDF.Name = "btnPDF"
        Me.btnPDF.Size = New System.Drawing.Size(63, 58)
        Me.btnPDF.TabIndex = 1
        Me.btnPDF.Text = "btnPDF"
        Me.btnPDF.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnPDF.UseVisualStyleBackColor = True
        '
        'btnExcel
        '
        Me.btnExcel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnExcel.AutoSize = True
        Me.btnExcel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnExcel.Image = My.Resources.Resources.imgExcel
        Me.btnExcel.Location = New System.Drawing.Point(73, 4)
        Me.btnExcel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnExcel.Name = "btnExcel"
        Me.btnExcel.Size = New System.Drawing.Size(69, 58)
        Me.btnExcel.TabIndex = 0
        Me.btnExcel.Text = "btnExcel"
        Me.btnExcel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnExcel.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnPrint.AutoSize = True
        Me.btnPrint.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnPrint.Image = My.Resources.Resources.imgPrint
        Me.btnPrint.Location = New System.Drawing.Point(150, 4)
        Me.btnPrint.Margin = New System.Windows.Forms.Padding(4)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(62, 58)
        Me.btnPrint.TabIndex = 2
        Me.btnPrint.Text = "btnPrint"
        Me.btnPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'dgReport
        '
        Me.dgReport.AccessibleName = "Table"
        Me.dgReport.AllowDraggingColumns = True
        Me.dgReport.AllowEditing = False
        Me.dgReport.AllowFiltering = True
        Me.dgReport.AllowResizingColumns = True
        Me.dgReport.AllowResizingHiddenColumns = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.dgReport, 3)
        Me.dgReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgReport.Location = New System.Drawing.Point(3, 69)
        Me.dgReport.Name = "dgReport"
        Me.dgReport.PasteOption = Syncfusion.WinForms.DataGrid.Enums.PasteOptions.PasteData
        Me.dgReport.ShowBusyIndicator = True
        Me.dgReport.ShowGroupDropArea = True
        Me.dgReport.Size = New System.Drawing.Size(779, 514)
        Me.dgReport.TabIndex = 3
        '
        'frmReports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(785, 652)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmReports"
        Me.ShowInTaskbar = False
        Me.Text = "frmReports"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        CType(Me.dgReport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents lblFrom As Label
    Friend WithEvents dtpFromDate As DateTimePicker
    Friend WithEvents lblTo As Label
    Friend WithEvents dtpToDate As DateTimePicker
    Friend WithEvents btnLoadReport As Button
    Friend WithEvents FlowLayoutPanel2 As FlowLayoutPanel
    Friend WithEvents btnExcel As Button
    Private WithEvents dgReport As Syncfusion.WinForms.DataGrid.SfDataGrid
    Friend WithEvents btnPDF As Button
    Friend WithEvents btnPrint As Button
    Friend WithEvents btnHelp As Button
    Friend WithEvents btnExit As Button
End Class
