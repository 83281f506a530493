<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHolidays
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
        Dim GridTextColumn1 As Syncfusion.WinForms.DataGrid.GridTextColumn = New Syncfusion.WinForms.DataGrid.GridTextColumn()
        Dim GridTextColumn2 As Syncfusion.WinForms.DataGrid.GridTextColumn = New Syncfusion.WinForms.DataGrid.GridTextColumn()
        Dim GridDateTimeColumn1 As Syncfusion.WinForms.DataGrid.GridDateTimeColumn = New Syncfusion.WinForms.DataGrid.GridDateTimeColumn()
        Dim GridDateTimeColumn2 As Syncfusion.WinForms.DataGrid.GridDateTimeColumn = New Syncfusion.WinForms.DataGrid.GridDateTimeColumn()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnExcel = New System.Windows.Forms.Button()
        Me.btnPDF = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnTemplate = New System.Windows.Forms.Button()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnRestore = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblHolidayTemplate = New System.Windows.Forms.Label()
        Me.cbHolidayTemplate = New System.Windows.Forms.ComboBox()
        Me.LabelHolidayUpdateInfo = New System.Windows.Forms.Label()
        Me.dgHolidays = New Syncfusion.WinForms.DataGrid.SfDataGrid()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me.dgHolidays, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 9
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.btnPrint, 5, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnExcel, 4, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnPDF, 3, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnClose, 8, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnTemplate, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnHelp, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnSave, 7, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.btnRestore, 6, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelHolidayUpdateInfo, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.dgHolidays, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1006, 576)
        Me.TableLayoutPanel1.TabIndex = 18
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnPrint.AutoSize = True
        Me.btnPrint.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnPrint.Image = Global.BELLETIX.My.Resources.Resources.imgPrint
        Me.btnPrint.Location = New System.Drawing.Point(521, 512)
        Me.btnPrint.Margin = New System.Windows.Forms.Padding(4)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(62, 58)
        Me.btnPrint.TabIndex = 162
        Me.btnPrint.Text = "btnPrint"
        Me.btnPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnExcel
        '
        Me.btnExcel.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.btnExcel.AutoSize = True
        Me.btnExcel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnExcel.Image = Global.BELLETIX.My.Resources.Resources.imgExcel
        Me.btnExcel.Location = New System.Drawing.Point(444, 512)
        Me.btnExcel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnExcel.Name = "btnExcel"
        Me.btnExcel.Size = New System.Drawing.Size(69, 58)
        Me.btnExcel.TabIndex = 161
        Me.btnExcel.Text = "btnExcel"
        Me.btnExcel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnExcel.UseVisualStyleBackColor = True
        '
        'btnPDF
        '
        Me.btnPDF.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnPDF.AutoSize = True
        Me.btnPDF.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnPDF.Image = Global.BELLETIX.My.Resources.Resources.imgAdobe
        Me.btnPDF.Location = New System.Drawing.Point(374, 512)
        Me.btnPDF.Name = "btnPDF"
        Me.btnPDF.Size = New System.Drawing.Size(63, 58)
        Me.btnPDF.TabIndex = 160
        Me.btnPDF.Text = "btnPDF"
        Me.btnPDF.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnPDF.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnClose.AutoSize = True
        Me.btnClose.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Image = Global.BELLETIX.My.Resources.Resources.imgExit
        Me.btnClose.Location = New System.Drawing.Point(928, 511)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(5)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(73, 60)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "btnClose"
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnTemplate
        '
        Me.btnTemplate.AutoSize = True
        Me.btnTemplate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnTemplate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTemplate.Image = Global.BELLETIX.My.Resources.Resources.imgLoadHolidays
        Me.btnTemplate.Location = New System.Drawing.Point(270, 511)
        Me.btnTemplate.Margin = New System.Windows.Forms.Padding(5)
        Me.btnTemplate.Name = "btnTemplate"
        Me.btnTemplate.Size = New System.Drawing.Size(96, 60)
        Me.btnTemplate.TabIndex = 156
        Me.btnTemplate.Text = "btnTemplate"
        Me.btnTemplate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnTemplate.UseVisualStyleBackColor = True
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.AutoSize = True
        Me.btnHelp.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.Image = Global.BELLETIX.My.Resources.Resources.imgHelp
        Me.btnHelp.Location = New System.Drawing.Point(5, 531)
        Me.btnHelp.Margin = New System.Windows.Forms.Padding(5)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(40, 40)
        Me.btnHelp.TabIndex = 52
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnSave.AutoSize = True
        Me.btnSave.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.Image = Global.BELLETIX.My.Resources.Resources.imgOK
        Me.btnSave.Location = New System.Drawing.Point(848, 511)
        Me.btnSave.Margin = New System.Windows.Forms.Padding(5)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(70, 60)
        Me.btnSave.TabIndex = 3
        Me.btnSave.Text = "btnSave"
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnRestore
        '
        Me.btnRestore.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRestore.AutoSize = True
        Me.btnRestore.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btnRestore.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRestore.Image = Global.BELLETIX.My.Resources.Resources.imgRestore
        Me.btnRestore.Location = New System.Drawing.Point(752, 511)
        Me.btnRestore.Margin = New System.Windows.Forms.Padding(5)
        Me.btnRestore.Name = "btnRestore"
        Me.btnRestore.Size = New System.Drawing.Size(86, 60)
        Me.btnRestore.TabIndex = 157
        Me.btnRestore.Text = "btnRestore"
        Me.btnRestore.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.btnRestore.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FlowLayoutPanel1.Controls.Add(Me.lblHolidayTemplate)
        Me.FlowLayoutPanel1.Controls.Add(Me.cbHolidayTemplate)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(50, 514)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(215, 54)
        Me.FlowLayoutPanel1.TabIndex = 53
        '
        'lblHolidayTemplate
        '
        Me.lblHolidayTemplate.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHolidayTemplate.AutoSize = True
        Me.FlowLayoutPanel1.SetFlowBreak(Me.lblHolidayTemplate, True)
        Me.lblHolidayTemplate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHolidayTemplate.Location = New System.Drawing.Point(3, 3)
        Me.lblHolidayTemplate.Margin = New System.Windows.Forms.Padding(3)
        Me.lblHolidayTemplate.Name = "lblHolidayTemplate"
        Me.lblHolidayTemplate.Size = New System.Drawing.Size(113, 15)
        Me.lblHolidayTemplate.TabIndex = 155
        Me.lblHolidayTemplate.Text = "lblHolidayTemplate"
        '
        'cbHolidayTemplate
        '
        Me.cbHolidayTemplate.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbHolidayTemplate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbHolidayTemplate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbHolidayTemplate.FormattingEnabled = True
        Me.cbHolidayTemplate.Location = New System.Drawing.Point(4, 25)
        Me.cbHolidayTemplate.Margin = New System.Windows.Forms.Padding(4)
        Me.cbHolidayTemplate.Name = "cbHolidayTemplate"
        Me.cbHolidayTemplate.Size = New System.Drawing.Size(205, 23)
        Me.cbHolidayTemplate.TabIndex = 154
        '
        'LabelHolidayUpdateInfo
        '
        Me.LabelHolidayUpdateInfo.AutoSize = True
        Me.LabelHolidayUpdateInfo.BackColor = System.Drawing.SystemColors.Info
        Me.LabelHolidayUpdateInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableLayoutPanel1.SetColumnSpan(Me.LabelHolidayUpdateInfo, 9)
        Me.LabelHolidayUpdateInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelHolidayUpdateInfo.ForeColor = System.Drawing.SystemColors.InfoText
        Me.LabelHolidayUpdateInfo.Location = New System.Drawing.Point(4, 484)
        Me.LabelHolidayUpdateInfo.Margin = New System.Windows.Forms.Padding(4)
        Me.LabelHolidayUpdateInfo.Name = "LabelHolidayUpdateInfo"
        Me.LabelHolidayUpdateInfo.Size = New System.Drawing.Size(998, 18)
        Me.LabelHolidayUpdateInfo.TabIndex = 158
        Me.LabelHolidayUpdateInfo.Text = "LabelHolidayUpdateInfo"
        Me.LabelHolidayUpdateInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dgHolidays
        '
        Me.dgHolidays.AccessibleName = "Table"
        Me.dgHolidays.AllowGrouping = False
        Me.dgHolidays.AutoGenerateColumns = False
        GridTextColumn1.AllowEditing = False
        GridTextColumn1.AllowGrouping = False
        GridTextColumn1.HeaderText = "#"
        GridTextColumn1.MappingName = "RedBr"
        GridTextColumn1.Width = 50.0R
        GridTextColumn2.AllowGrouping = False
        GridTextColumn2.AutoSizeColumnsMode = Syncfusion.WinForms.DataGrid.Enums.AutoSizeColumnsMode.Fill
        GridTextColumn2.FilterBehavior = Syncfusion.Data.FilterBehavior.StringTyped
        GridTextColumn2.HeaderText = "colHRName"
        GridTextColumn2.MappingName = "Name"
        GridTextColumn2.MaximumWidth = 500.0R
        GridTextColumn2.SortMode = Syncfusion.Data.DataReflectionMode.Display
        GridDateTimeColumn1.AllowGrouping = False
        GridDateTimeColumn1.AllowResizing = True
        GridDateTimeColumn1.HeaderText = "ColHRStart"
        GridDateTimeColumn1.MappingName = "Start"
        GridDateTimeColumn1.MaxDateTime = New Date(9999, 12, 31, 23, 59, 59, 999)
        GridDateTimeColumn1.Width = 120.0R
        GridDateTimeColumn2.AllowGrouping = False
        GridDateTimeColumn2.AllowResizing = True
        GridDateTimeColumn2.HeaderText = "colHREnd"
        GridDateTimeColumn2.MappingName = "Stop"
        GridDateTimeColumn2.MaxDateTime = New Date(9999, 12, 31, 23, 59, 59, 999)
        GridDateTimeColumn2.Width = 120.0R
        Me.dgHolidays.Columns.Add(GridTextColumn1)
        Me.dgHolidays.Columns.Add(GridTextColumn2)
        Me.dgHolidays.Columns.Add(GridDateTimeColumn1)
        Me.dgHolidays.Columns.Add(GridDateTimeColumn2)
        Me.TableLayoutPanel1.SetColumnSpan(Me.dgHolidays, 9)
        Me.dgHolidays.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgHolidays.EditMode = Syncfusion.WinForms.DataGrid.Enums.EditMode.SingleClick
        Me.dgHolidays.Location = New System.Drawing.Point(3, 3)
        Me.dgHolidays.Name = "dgHolidays"
        Me.dgHolidays.PasteOption = Syncfusion.WinForms.DataGrid.Enums.PasteOptions.PasteData
        Me.dgHolidays.SelectionUnit = Syncfusion.WinForms.DataGrid.Enums.SelectionUnit.Cell
        Me.dgHolidays.Size = New System.Drawing.Size(1000, 474)
        Me.dgHolidays.TabIndex = 159
        Me.dgHolidays.Text = "SfDataGrid1"
        '
        'frmHolidays
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1006, 576)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmHolidays"
        Me.Text = "frmHolidays"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        CType(Me.dgHolidays, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents btnClose As Button
    Friend WithEvents btnSave As Button
    Friend WithEvents btnHelp As Button
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents lblHolidayTemplate As Label
    Friend WithEvents cbHolidayTemplate As ComboBox
    Friend WithEvents btnTemplate As Button
    Friend WithEvents btnRestore As Button
    Friend WithEvents LabelHolidayUpdateInfo As Label
    Friend WithEvents dgHolidays As Syncfusion.WinForms.DataGrid.SfDataGrid
    Friend WithEvents btnPDF As Button
    Friend WithEvents btnExcel As Button
    Friend WithEvents btnPrint As Button
End Class
