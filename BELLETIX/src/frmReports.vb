' Loads access-control events for a chosen date range from an OLE DB database into an in-memory
' table, shows them in a Syncfusion grid, and exports the grid to Excel or PDF or prints it. The
' Load handler builds the table schema, sets a default range and then calls the load handler
' directly. The load handler opens the shared dbConnection, turns stored ids into names through
' dtReaders, dtUsers and the translated text arrays, and binds dtEvents to dgReport. Export and
' print read from dgReport, so they output whatever was last loaded.
Imports System.Globalization
Imports System.IO
Imports Syncfusion.Pdf
Imports Syncfusion.Windows.Forms.PdfViewer
Imports Syncfusion.Pdf.Graphics
Imports Syncfusion.WinForms.DataGrid
Imports Syncfusion.WinForms.DataGridConverter

Public Class frmReports

    ''' <summary>
    ''' Report rows shown in the grid. Created once in Load, cleared and refilled on each load, and
    ''' bound as the grid's DataSource. Its column names must match the grid columns' MappingName
    ''' values.
    ''' </summary>
    Dim dtEvents As DataTable

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Text = My.Resources.Reports
        lblFrom.Text = My.Resources.FromX
        lblTo.Text = My.Resources.ToX
        btnLoadReport.Text = My.Resources.LoadReport

        ' Columns are defined by hand, each MappingName naming a dtEvents column. The format shows
        ' the full date and time followed by the abbreviated weekday name.
        dgReport.Columns.Add(New GridDateTimeColumn() With {.MappingName = "EventTime", .HeaderText = My.Resources.TimeX, .Format = "yyyy.MM.dd HH:mm:ss, ddd", .AutoSizeColumnsMode = Syncfusion.WinForms.DataGrid.Enums.AutoSizeColumnsMode.ColumnHeader, .AllowTextWrapping = True, .ShowFilterRowOptions = False})
        dgReport.Columns.Add(New GridTextColumn() With {.MappingName = "Reader", .HeaderText = My.Resources.Reader, .AutoSizeColumnsMode = Syncfusion.WinForms.DataGrid.Enums.AutoSizeColumnsMode.ColumnHeader})
        dgReport.Columns.Add(New GridTextColumn() With {.MappingName = "Event", .HeaderText = My.Resources.EventX, .AutoSizeColumnsMode = Syncfusion.WinForms.DataGrid.Enums.AutoSizeColumnsMode.AllCells})
        dgReport.Columns.Add(New GridTextColumn() With {.MappingName = "UserX", .HeaderText = My.Resources.UserX, .AllowTextWrapping = True, .AutoSizeColumnsMode = Syncfusion.WinForms.DataGrid.Enums.AutoSizeColumnsMode.AllCells})
        dgReport.Columns.Add(New GridTextColumn() With {.MappingName = "AccessType", .HeaderText = My.Resources.AccessType, .AutoSizeColumnsMode = Syncfusion.WinForms.DataGrid.Enums.AutoSizeColumnsMode.ColumnHeader})
        dgReport.Columns.Add(New GridTextColumn() With {.MappingName = "Relay1Action", .HeaderText = My.Resources.Relay & " 1", .AutoSizeColumnsMode = Syncfusion.WinForms.DataGrid.Enums.AutoSizeColumnsMode.ColumnHeader})
        dgReport.Columns.Add(New GridTextColumn() With {.MappingName = "Relay2Action", .HeaderText = My.Resources.Relay & " 2", .AutoSizeColumnsMode = Syncfusion.WinForms.DataGrid.Enums.AutoSizeColumnsMode.ColumnHeader})
        btnPDF.Text = My.Resources.ExportPDF
        btnExcel.Text = My.Resources.ExportExcel
        btnPrint.Text = My.Resources.Print
        btnExit.Text = My.Resources.CloseX

    End Sub

    Private Sub frmReports_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The schema must exist before the load handler below runs, because that handler only adds
        ' rows to it.
        dtEvents = New DataTable
        dtEvents.Columns.Add("EventTime", Type.GetType("System.DateTime"))
        dtEvents.Columns.Add("Reader", Type.GetType("System.String"))
        dtEvents.Columns.Add("Event", Type.GetType("System.String"))
        dtEvents.Columns.Add("UserX", Type.GetType("System.String"))
        dtEvents.Columns.Add("AccessType", Type.GetType("System.String"))
        dtEvents.Columns.Add("Relay1Action", Type.GetType("System.String"))
        dtEvents.Columns.Add("Relay2Action", Type.GetType("System.String"))

        ' The default range covers the last seven days through today. The load query's extra day
        ' brings all of today into the range.
        dtpFromDate.Value = Now.Date.AddDays(-7)
        dtpToDate.Value = Now.Date
        ' Called directly with Nothing arguments. The handler does not read sender or e.
        btnLoadReport_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' BETWEEN includes both ends, so a row stamped exactly at the upper midnight is returned as
    ''' well.
    ''' </summary>
    Private Sub btnLoadReport_Click(sender As Object, e As EventArgs) Handles btnLoadReport.Click
        ' A From of day N gives a lower bound of midnight on day N, and a To of day M gives an
        ' upper bound of midnight on day M+1, so the whole To day is taken in. The dates are
        ' written as M/d/yyyy inside # delimiters with the invariant culture, so the
        ' literal does not depend on the user's locale.
        Dim dbCommand As OleDb.OleDbCommand = New OleDb.OleDbCommand("Select EventTime, Event, UserX, Relay1Action, Relay2Action, AccessType, Description, Reader FROM Events WHERE EventTime BETWEEN #" + dtpFromDate.Value.ToString("M/d/yyyy", CultureInfo.InvariantCulture) + "# AND #" + dtpToDate.Value.AddDays(1).ToString("M/d/yyyy", CultureInfo.InvariantCulture) + "# ORDER BY EventTime", dbConnection)
        Dim dbReader As OleDb.OleDbDataReader
        Dim dRow As DataRow
        Dim eventIndex, readerID As Integer
        Dim usrID As Byte
        Dim drReader As DataRow

        ' The connection is opened and closed within this handler. OleDbConnection.Open throws if
        ' the connection is already open, so it must be closed when this handler starts.
        dbConnection.Open()
        dbReader = dbCommand.ExecuteReader()
        ' Data is accessible through the DataReader object here.
        dtEvents.Clear()
        If dbReader.HasRows Then
            While dbReader.Read
                ' Each row is built inside its own Try. If a conversion, lookup or index fails,
                ' the empty Catch skips Rows.Add, so that event is dropped and the loop goes on to
                ' the next one.
                Try
                    dRow = dtEvents.NewRow
                    dRow.Item("EventTime") = dbReader.Item("EventTime")
                    readerID = CType(dbReader.Item("Reader"), Integer)

                    ' Rows.Find searches dtReaders by primary key. An id with no matching row is
                    ' shown with a marker: reader id 5 becomes "5 ?".
                    drReader = dtReaders.Rows.Find(readerID)
                    If drReader Is Nothing Then
                        dRow.Item("Reader") = dbReader.Item("Reader").ToString & " ?"
                    Else
                        dRow.Item("Reader") = drReader.Item("Name").ToString
                    End If

                    ' The stored event byte does two jobs. It indexes EventsTranslated for the
                    ' display text, and it selects which other columns are filled. Columns not set
                    ' for an event kind stay DBNull and show as empty cells.
                    eventIndex = CType(dbReader.Item("Event"), Byte)
                    dRow.Item("Event") = EventsTranslated(eventIndex)
                    Select Case eventIndex
                        ' The range matches every code from AccessGranted through
                        ' AccessGrantedNoRelayAssigned inclusive. An unknown user shows as an
                        ' empty string here, while admin and login events fall back to
                        ' Administrator.
                        Case EventCodes.AccessGranted To EventCodes.AccessGrantedNoRelayAssigned
                            usrID = CType(dbReader.Item("UserX"), Byte)
                            If dtUsers.Rows.Find(usrID) Is Nothing Then
                                dRow.Item("UserX") = ""
                            Else
                                dRow.Item("UserX") = dtUsers.Rows.Find(usrID).Item("Name").ToString
                            End If
                            ' Relay actions and access types are bytes used as indexes into the
                            ' translated arrays. An index outside an array throws, and the row is
                            ' dropped by the Catch.
                            dRow.Item("Relay1Action") = RelayOperationTranslated(CType(dbReader.Item("Relay1Action"), Byte))
                            dRow.Item("Relay2Action") = RelayOperationTranslated(CType(dbReader.Item("Relay2Action"), Byte))
                            dRow.Item("AccessType") = AccessTypesTranslated(CType(dbReader.Item("AccessType"), Byte))
                        Case EventCodes.PushButton
                            dRow.Item("Relay1Action") = RelayOperationTranslated(CType(dbReader.Item("Relay1Action"), Byte))
                            dRow.Item("Relay2Action") = RelayOperationTranslated(CType(dbReader.Item("Relay2Action"), Byte))
                        Case EventCodes.Blocked_30_Second
                            dRow.Item("AccessType") = AccessTypesTranslated(CType(dbReader.Item("AccessType"), Byte))
                        Case EventCodes.Added_User, EventCodes.Deleted_User
                            usrID = CType(dbReader.Item("UserX"), Byte)
                            If dtUsers.Rows.Find(usrID) Is Nothing Then
                                ' A user id with no row in dtUsers is shown as Administrator for
                                ' user add and delete events.
                                dRow.Item("UserX") = My.Resources.Administrator
                            Else
                                dRow.Item("UserX") = dtUsers.Rows.Find(usrID).Item("Name").ToString
                            End If
                        Case EventCodes.App_Login, EventCodes.App_Logout
                            usrID = CType(dbReader.Item("UserX"), Byte)
                            If dtUsers.Rows.Find(usrID) Is Nothing Then
                                dRow.Item("UserX") = My.Resources.Administrator
                            Else
                                dRow.Item("UserX") = dtUsers.Rows.Find(usrID).Item("Name").ToString
                            End If
                    End Select
                    dtEvents.Rows.Add(dRow)
                Catch
                End Try
            End While
        End If

        dbReader.Close()
        dbConnection.Close()
        ' The same DataTable instance is bound again after each reload, so the grid shows the
        ' refreshed rows.
        dgReport.DataSource = dtEvents
    End Sub

    ''' <summary>
    ''' Exports the grid's current view, not dtEvents directly. The cursor is reset after the Try,
    ''' so it is restored on errors too.
    ''' </summary>
    Private Sub btnExcel_Click(sender As Object, e As EventArgs) Handles btnExcel.Click

        Me.Cursor = Cursors.WaitCursor
        Try
            Dim excelExport As Syncfusion.WinForms.DataGridConverter.ExcelExportingOptions
            excelExport = New Syncfusion.WinForms.DataGridConverter.ExcelExportingOptions()
            excelExport.ExcelVersion = Syncfusion.XlsIO.ExcelVersion.Excel2007
            Dim dataGridWorkBook As Syncfusion.XlsIO.IWorkbook

            dataGridWorkBook = dgReport.ExportToExcel(dgReport.View, excelExport).Excel.Workbooks(0)

            ' Column 0 holds EventTime because it was the first grid column added. The Excel
            ' number format makes the cells show the full date and time.
            dataGridWorkBook.ActiveSheet.Columns(0).NumberFormat = "yyyy.MM.dd HH:mm:ss ddd"

            ' FilterIndex is 1-based, so 2 preselects the 2007 to 2010 xlsx entry. The default
            ' name joins the localized report word with both dates in yy.MM.dd form.
            Dim saveDialog As New SaveFileDialog With {
                .FilterIndex = 2,
                .Filter = "Excel 97 to 2003 Files(*.xls)|*.xls|Excel 2007 to 2010 Files(*.xlsx)|*.xlsx|Excel 2013 File(*.xlsx)|*.xlsx",
                .FileName = My.Resources.Report & Format(dtpFromDate.Value, " yy.MM.dd") & " - " & Format(dtpToDate.Value, "yy.MM.dd")
            }

            If saveDialog.ShowDialog() = DialogResult.OK Then

                Using fileStream As System.IO.Stream = saveDialog.OpenFile()
                    ' The workbook version is set from the filter the user picked when saving. 1
                    ' gives 97-2003, 2 gives 2010 and 3 gives 2013, and it overrides the version
                    ' used when exporting.
                    If (saveDialog.FilterIndex = 1) Then
                        dataGridWorkBook.Version = Syncfusion.XlsIO.ExcelVersion.Excel97to2003
                    ElseIf (saveDialog.FilterIndex = 2) Then
                        dataGridWorkBook.Version = Syncfusion.XlsIO.ExcelVersion.Excel2010
                    Else
                        dataGridWorkBook.Version = Syncfusion.XlsIO.ExcelVersion.Excel2013
                    End If
                    'Save the workbook to disk
                    dataGridWorkBook.SaveAs(fileStream)
                End Using
                If MessageBox.Show(My.Resources.OpenWorkbookQuestion, My.Resources.WorkbookCreated, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                    ' Process.Start with a file path opens the file in the application associated
                    ' with its extension.
                    Process.Start(saveDialog.FileName)
                End If
            End If
        Catch ex As Exception
            ' Shows the name of the current method and the exception message.
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name + ", " + "Exception: ," + ex.Message)
        End Try

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Try
            ' Opens the reports topic inside the help file named by HelpFile.
            Help.ShowHelp(Me, HelpFile, HelpNavigator.Topic, _
            "reports.html")
        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name + ", " + "Exception: ," + ex.Message)
        End Try
    End Sub

    Private Sub btnPDF_Click(sender As Object, e As EventArgs) Handles btnPDF.Click

        Me.Cursor = Cursors.WaitCursor
        Try

            Dim pdfExport As Syncfusion.WinForms.DataGridConverter.PdfExportingOptions
            pdfExport = New Syncfusion.WinForms.DataGridConverter.PdfExportingOptions()
            pdfExport.ExportAllDetails = True
            pdfExport.ExportDetailsView = True
            ' The handler is attached before ExportToPdf, so the title header is drawn during
            ' export. Each click makes a new options object, so handlers do not pile up.
            AddHandler pdfExport.HeaderFooterExporting, AddressOf PdfHeaderFooterEventHandler
            Dim document As PdfDocument = dgReport.ExportToPdf(pdfExport)

            Dim saveDialog As New SaveFileDialog With {
                .Filter = "PDF Files(*.pdf)|*.pdf",
                .FileName = My.Resources.Report & Format(dtpFromDate.Value, " yy.MM.dd") & " - " & Format(dtpToDate.Value, "yy.MM.dd")
            }

            If saveDialog.ShowDialog() = DialogResult.OK Then

                Using fileStream As System.IO.Stream = saveDialog.OpenFile()
                    'Save the document to disk in pdf format
                    document.Save(fileStream)
                End Using
                If MessageBox.Show(My.Resources.OpenPDFQuestion, My.Resources.PDFCreated, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                    Process.Start(saveDialog.FileName)
                End If
            End If
        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name + ", " + "Exception: ," + ex.Message)
        End Try
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Called while exporting to build the top template. It makes a band 38 points tall across the
    ''' page's client width and writes the site name, the report word and the date range in 14-point
    ''' Times Roman at x 70. The dates are read from the pickers when the export runs.
    ''' </summary>
    Private Sub PdfHeaderFooterEventHandler(sender As Object, e As Syncfusion.WinForms.DataGridConverter.Events.PdfHeaderFooterEventArgs)
        Dim font As PdfFont = New PdfStandardFont(PdfFontFamily.TimesRoman, 14, PdfFontStyle.Regular)
        Dim width = e.PdfPage.GetClientSize().Width
        Dim pageTemplate As PdfPageTemplateElement = New PdfPageTemplateElement(width, 38)
        pageTemplate.Graphics.DrawString($"{SiteName} {My.Resources.Report} {Format(dtpFromDate.Value, " yy.MM.dd")} - {Format(dtpToDate.Value, "yy.MM.dd")}", font, PdfPens.Black, 70, 0)
        e.PdfDocumentTemplate.Top = pageTemplate
    End Sub

    ''' <summary>
    ''' Prints by rendering the grid to a PDF in memory, loading it into a viewer control that is
    ''' never shown, and using the viewer's PrintDocument. This export passes no options, so the
    ''' printed pages have no title header.
    ''' </summary>
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        ' Declares the instance for PDF Viewer Control
        Dim pdfViewer As PdfDocumentView = New PdfDocumentView()
        ' Declares a new MemoryStream
        Dim stream As MemoryStream = New MemoryStream()
        ' Convert DataGrid control to PDF Document
        Dim pdfDocument As PdfDocument = dgReport.ExportToPdf()
        ' Saves the document to stream
        pdfDocument.Save(stream)
        ' Loads the document for PDF Viewer and Print the document.
        pdfViewer.Load(stream)

        ' Declares and Initializes the PrintDialog control
        Dim pDialog As PrintDialog = New PrintDialog()
        pDialog.Document = pdfViewer.PrintDocument
        ' The page count from the loaded PDF sets the allowed range. Pages 1 to pageCount are
        ' preselected, so the default prints the whole report.
        Dim pageCount As Integer = pdfViewer.PageCount
        pDialog.AllowPrintToFile = True
        pDialog.AllowSomePages = True
        pDialog.PrinterSettings.FromPage = 1
        pDialog.PrinterSettings.ToPage = pageCount
        pDialog.PrinterSettings.MaximumPage = pageCount
        pDialog.PrinterSettings.MinimumPage = 1
        If pDialog.ShowDialog() = DialogResult.OK Then
            ' Invoke the Print method for PDF Viewer Control
            pDialog.Document.Print()
        End If
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' autoHeight is filled ByRef by GetAutoRowHeight. It and the fit options are reused across
    ''' QueryRowHeight calls rather than created for each row.
    ''' </summary>
    Dim autoHeight As Integer
    Dim autoFitOptions As RowAutoFitOptions = New RowAutoFitOptions()

    ''' <summary>
    ''' Row index 0 is the header and is skipped. A data row whose wrapped content needs more than
    ''' 28 pixels gets that height: a computed 45 sets the row to 45, while 20 leaves the default
    ''' height. Handled marks the height as set by this handler.
    ''' </summary>
    Private Sub dgReport_QueryRowHeight(sender As Object, e As Syncfusion.WinForms.DataGrid.Events.QueryRowHeightEventArgs) Handles dgReport.QueryRowHeight

        If (e.RowIndex >= 1) Then
            Dim result As Boolean = dgReport.AutoSizeController.GetAutoRowHeight(e.RowIndex, autoFitOptions, autoHeight)

            If (result AndAlso autoHeight > 28) Then
                e.Height = autoHeight
                e.Handled = True
            End If
        End If
    End Sub
End Class
