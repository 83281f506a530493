' Edits a holiday list in a grid bound to dtHolidays. The user can fill the list from built-in
' country templates, export it to Excel or PDF, print it, and save or discard the edits. The
' constructor localizes every caption, adds a combo column that shows the Enabled byte as text,
' and then binds the grid. btnTemplate_Click overwrites the rows keyed 1 to 24 from one of three
' template lists. The export and print handlers work from the grid view of that same table. Edits
' stay pending in dtHolidays until btnSave_Click pushes them through daHolidays or RejectChanges
' drops them.
Imports Syncfusion.Pdf
Imports Syncfusion.Pdf.Graphics
Imports Syncfusion.WinForms.DataGridConverter.Events
Imports Syncfusion.WinForms.DataGridConverter
Imports Syncfusion.WinForms.DataGrid.Extensions
Imports Syncfusion.WinForms.DataGrid.Enums
Imports Syncfusion.WinForms.DataGrid
Imports Syncfusion.XlsIO
Imports System.IO
Public Class frmHolidays
    ''' <summary>
    ''' One template entry, holding a day and month with no year. The current year is added only
    ''' when btnTemplate_Click turns the entry into Start and Stop dates.
    ''' </summary>
    Structure stHolidays
        Dim HolName As String
        Dim StartDay As Integer
        Dim StopDay As Integer
        Dim StartMonth As Integer
        Dim StopMonth As Integer
    End Structure
    Dim table As DataTable
    ''' <summary>
    ''' German template of 16 entries, each a fixed day and month whose start equals its stop. The
    ''' list order decides which grid row each entry lands in: entry i goes to the row keyed i+1.
    ''' </summary>
    Dim HolidayGerman As New List(Of stHolidays) From {
        New stHolidays With {.HolName = "Neujahrstag", .StartDay = 1, .StartMonth = 1, .StopDay = 1, .StopMonth = 1},
        New stHolidays With {.HolName = "Heilige Drei Könige", .StartDay = 6, .StartMonth = 1, .StopDay = 6, .StopMonth = 1},
        New stHolidays With {.HolName = "Karfreitag", .StartDay = 14, .StartMonth = 4, .StopDay = 14, .StopMonth = 4},
        New stHolidays With {.HolName = "Ostermontag", .StartDay = 17, .StartMonth = 4, .StopDay = 17, .StopMonth = 4},
        New stHolidays With {.HolName = "Tag der Arbeit", .StartDay = 1, .StartMonth = 5, .StopDay = 1, .StopMonth = 5},
        New stHolidays With {.HolName = "Christi Himmelfahrt", .StartDay = 25, .StartMonth = 5, .StopDay = 25, .StopMonth = 5},
        New stHolidays With {.HolName = "Pfingstmontag", .StartDay = 5, .StartMonth = 6, .StopDay = 5, .StopMonth = 6},
        New stHolidays With {.HolName = "Fronleichnam", .StartDay = 15, .StartMonth = 6, .StopDay = 15, .StopMonth = 6},
        New stHolidays With {.HolName = "Augsburger Friedensfest", .StartDay = 8, .StartMonth = 8, .StopDay = 8, .StopMonth = 8},
        New stHolidays With {.HolName = "Mariä Himmelfahrt", .StartDay = 15, .StartMonth = 8, .StopDay = 15, .StopMonth = 8},
        New stHolidays With {.HolName = "Tag der Deutschen Einheit", .StartDay = 3, .StartMonth = 10, .StopDay = 3, .StopMonth = 10},
        New stHolidays With {.HolName = "Reformationstag", .StartDay = 31, .StartMonth = 10, .StopDay = 31, .StopMonth = 10},
        New stHolidays With {.HolName = "Allerheiligen", .StartDay = 1, .StartMonth = 11, .StopDay = 1, .StopMonth = 11},
        New stHolidays With {.HolName = "Buß- und Bettag", .StartDay = 22, .StartMonth = 11, .StopDay = 22, .StopMonth = 11},
        New stHolidays With {.HolName = "Erster Weihnachtsfeiertag", .StartDay = 25, .StartMonth = 12, .StopDay = 25, .StopMonth = 12},
        New stHolidays With {.HolName = "Zweiter Weihnachtsfeiertag", .StartDay = 26, .StartMonth = 12, .StopDay = 26, .StopMonth = 12}
    }

    ''' <summary>
    ''' French template of 12 entries, applied to rows 1 to 12 in this order.
    ''' </summary>
    Dim HolidayFrance As New List(Of stHolidays) From {
        New stHolidays With {.HolName = "Jour de l'an", .StartDay = 1, .StartMonth = 1, .StopDay = 1, .StopMonth = 1},
        New stHolidays With {.HolName = "Lundi de Pâques", .StartDay = 1, .StartMonth = 4, .StopDay = 1, .StopMonth = 4},
        New stHolidays With {.HolName = "Fête du premier mai", .StartDay = 1, .StartMonth = 5, .StopDay = 1, .StopMonth = 5},
        New stHolidays With {.HolName = "Fête du huitième mai Or Jour de la Victoire 45", .StartDay = 8, .StartMonth = 5, .StopDay = 8, .StopMonth = 5},
        New stHolidays With {.HolName = "Jour de l'Ascension, 40 days after Easter", .StartDay = 25, .StartMonth = 5, .StopDay = 25, .StopMonth = 5},
        New stHolidays With {.HolName = "Lundi de Pentecôte", .StartDay = 5, .StartMonth = 6, .StopDay = 5, .StopMonth = 6},
        New stHolidays With {.HolName = "Fête nationale", .StartDay = 14, .StartMonth = 7, .StopDay = 14, .StopMonth = 7},
        New stHolidays With {.HolName = "Assomption", .StartDay = 15, .StartMonth = 8, .StopDay = 15, .StopMonth = 8},
        New stHolidays With {.HolName = "La Toussaint", .StartDay = 1, .StartMonth = 11, .StopDay = 1, .StopMonth = 11},
        New stHolidays With {.HolName = "Jour d'armistice", .StartDay = 11, .StartMonth = 11, .StopDay = 11, .StopMonth = 11},
        New stHolidays With {.HolName = "Noël", .StartDay = 25, .StartMonth = 12, .StopDay = 25, .StopMonth = 12},
        New stHolidays With {.HolName = "Deuxième jour de Noël", .StartDay = 26, .StartMonth = 12, .StopDay = 26, .StopMonth = 12}
    }
    ''' <summary>
    ''' Dutch template of 11 entries, applied to rows 1 to 11 in this order.
    ''' </summary>
    Dim HolidayHolland As New List(Of stHolidays) From {
        New stHolidays With {.HolName = "Nieuwjaarsdag", .StartDay = 1, .StartMonth = 1, .StopDay = 1, .StopMonth = 1},
        New stHolidays With {.HolName = "Goede vrijdag", .StartDay = 19, .StartMonth = 4, .StopDay = 19, .StopMonth = 4},
        New stHolidays With {.HolName = "1e Paasdag", .StartDay = 21, .StartMonth = 4, .StopDay = 21, .StopMonth = 4},
        New stHolidays With {.HolName = "2e Paasdag", .StartDay = 22, .StartMonth = 4, .StopDay = 22, .StopMonth = 4},
        New stHolidays With {.HolName = "Koningsdag", .StartDay = 27, .StartMonth = 4, .StopDay = 27, .StopMonth = 4},
        New stHolidays With {.HolName = "Bevrijdingsdag", .StartDay = 5, .StartMonth = 5, .StopDay = 5, .StopMonth = 5},
        New stHolidays With {.HolName = "Hemelvaartsdag", .StartDay = 30, .StartMonth = 5, .StopDay = 30, .StopMonth = 5},
        New stHolidays With {.HolName = "1e Pinksterdag", .StartDay = 9, .StartMonth = 6, .StopDay = 9, .StopMonth = 6},
        New stHolidays With {.HolName = "2e Pinksterdag", .StartDay = 10, .StartMonth = 6, .StopDay = 10, .StopMonth = 6},
        New stHolidays With {.HolName = "1e Kerstdag", .StartDay = 25, .StartMonth = 12, .StopDay = 25, .StopMonth = 12},
        New stHolidays With {.HolName = "2e Kerstdag", .StartDay = 26, .StartMonth = 12, .StopDay = 26, .StopMonth = 12}
    }


    ''' <summary>
    ''' Sets up the form in a fixed order: localized captions, the Enabled combo column, template
    ''' choices, and data binding last.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Text = My.Resources.Holidays
        ' Looks up the designer's columns by mapping name, so these three names must match the
        ' columns in dtHolidays.
        dgHolidays.Columns.Item("Name").HeaderText = My.Resources.Holiday
        dgHolidays.Columns.Item("Start").HeaderText = My.Resources.FromX
        dgHolidays.Columns.Item("Stop").HeaderText = My.Resources.ToX

        ' Small lookup table that only feeds the combo column. It pairs each stored Enabled byte
        ' with its localized display text.
        Dim table As New DataTable()
        table.Columns.Add("bytevalue", GetType(Byte))
        table.Columns.Add("textvalue", GetType(String))

        ' Stored values: 0 means disabled, 1 applies to the selected year only, and 2 repeats each
        ' year. btnTemplate_Click writes 2 and 0 directly, so these numbers must stay as they are.
        table.Rows.Add(0, My.Resources.Disabled)
        table.Rows.Add(1, My.Resources.OnlySelectedYear)
        table.Rows.Add(2, My.Resources.RepeatEachYear)

        ' Inserted at index 1, so the combo sits right after the first column. DropDownList limits
        ' the user to the three values above.
        dgHolidays.Columns.Insert(1, New GridComboBoxColumn() With {
        .HeaderText = My.Resources.EnableX,
        .Width = 200,
        .MappingName = "Enabled",
        .DisplayMember = "textvalue",
        .ValueMember = "bytevalue",
        .DropDownStyle = Syncfusion.WinForms.ListView.Enums.DropDownStyle.DropDownList,
        .DataSource = New BindingSource(table, Nothing)})

        lblHolidayTemplate.Text = My.Resources.Templates
        btnTemplate.Text = My.Resources.Apply
        ' btnTemplate_Click compares the combo's text against these same resource strings, so both
        ' places must use the same resources.
        cbHolidayTemplate.Items.AddRange(
                New Object() {My.Resources.Germany, My.Resources.France, My.Resources.Holland}
            )
        LabelHolidayUpdateInfo.Text = My.Resources.HolidayUpdateInfo
        btnPDF.Text = My.Resources.ExportPDF
        btnExcel.Text = My.Resources.ExportExcel
        btnPrint.Text = My.Resources.Print
        btnRestore.Text = My.Resources.Restore
        btnSave.Text = My.Resources.Save
        btnClose.Text = My.Resources.CloseX

        ' Binding comes after the column setup, so the grid fills the columns already configured
        ' above.
        dgHolidays.DataSource = dtHolidays

    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Try
            ' Opens the holidays topic in the shared help file. Any failure is reported with the
            ' method name instead of being thrown.
            Help.ShowHelp(Me, HelpFile, HelpNavigator.Topic, "holidays.html")
        Catch ex As Exception
            MsgBox(System.Reflection.MethodInfo.GetCurrentMethod.Name & ", Exception: ," & ex.Message) 'Display error
        End Try
    End Sub

    ''' <summary>
    ''' Example: with Germany chosen, rows 1 to 16 get the German names and Enabled = 2, and rows 17
    ''' to 24 are reset. The changes only edit dtHolidays and stay pending until they are saved or
    ''' restored.
    ''' </summary>
    Private Sub btnTemplate_Click(sender As Object, e As EventArgs) Handles btnTemplate.Click
        Dim templateHolidays As List(Of stHolidays)

        ' Matching is done on the displayed text. An empty or unrecognized choice reaches Case
        ' Else and changes nothing.
        Select Case cbHolidayTemplate.Text
            Case My.Resources.France
                templateHolidays = HolidayFrance
            Case My.Resources.Holland
                templateHolidays = HolidayHolland
            Case My.Resources.Germany
                templateHolidays = HolidayGerman
            Case Else
                Exit Sub
        End Select

        For i = 0 To templateHolidays.Count - 1
            ' Rows are located by primary key, starting at 1, which assumes dtHolidays holds rows
            ' keyed 1 to 24.
            Dim row As DataRow = dtHolidays.Rows.Find(i + 1)
            row("Enabled") = 2
            row("Name") = templateHolidays(i).HolName
            ' Each template date is placed in the current calendar year, whichever year the grid
            ' was showing before.
            row("Start") = DateSerial(Now.Year, templateHolidays(i).StartMonth, templateHolidays(i).StartDay)
            row("Stop") = DateSerial(Now.Year, templateHolidays(i).StopMonth, templateHolidays(i).StopDay)
        Next
        If templateHolidays.Count <= 23 Then
            ' The loop runs from the template's count up to 23, which resets the rows keyed
            ' count+1 to 24. For France (12 entries) that is rows 13 to 24.
            For i = templateHolidays.Count To 23
                Dim row As DataRow = dtHolidays.Rows.Find(i + 1)
                row("Enabled") = 0
                ' Unused rows are disabled and get a placeholder name such as H13, with both dates
                ' set to 1 January.
                row("Name") = String.Format("H{0}", i + 1)
                row("Start") = DateSerial(Now.Year, 1, 1)
                row("Stop") = DateSerial(Now.Year, 1, 1)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Exports the grid view to an Excel workbook in memory and formats the date columns. It then
    ''' saves the workbook in the format tied to the chosen filter and offers to open the file.
    ''' </summary>
    Private Sub btnExcel_Click(sender As Object, e As EventArgs) Handles btnExcel.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim options As New ExcelExportingOptions()
            ' Sets the format the workbook is built in. The format it is written in is chosen
            ' later from the save dialog's filter.
            options.ExcelVersion = ExcelVersion.Excel2007
            Dim engine As ExcelEngine = dgHolidays.ExportToExcel(dgHolidays.View, options)
            Dim workbook As IWorkbook = engine.Excel.Workbooks(0)
            ' Applies to the Start and Stop columns of the export.
            workbook.ActiveSheet.Columns(3).NumberFormat = "yyyy.MM.dd HH:mm:ss ddd"
            workbook.ActiveSheet.Columns(4).NumberFormat = "yyyy.MM.dd HH:mm:ss ddd"
            Dim saveFileDialog As SaveFileDialog = New SaveFileDialog
            ' Filter index 2 is preselected, so the Excel 2007 to 2010 entry is offered first.
            saveFileDialog.FilterIndex = 2
            saveFileDialog.Filter = "Excel 97 to 2003 Files(*.xls)|*.xls|Excel 2007 to 2010 Files(*.xlsx)|*.xlsx|Excel 2013 File(*.xlsx)|*.xlsx"
            saveFileDialog.FileName = String.Format("{0} - {1}", SiteName, My.Resources.Holidays)
            If saveFileDialog.ShowDialog() = DialogResult.OK Then
                Using stream As Stream = saveFileDialog.OpenFile()
                    ' Maps each filter index to a workbook version: 1 gives 97 to 2003 (.xls), 2
                    ' gives 2010, and anything else (index 3) gives 2013.
                    If saveFileDialog.FilterIndex = 1 Then
                        workbook.Version = ExcelVersion.Excel97to2003
                    ElseIf saveFileDialog.FilterIndex = 2 Then
                        workbook.Version = ExcelVersion.Excel2010
                    Else
                        workbook.Version = ExcelVersion.Excel2013
                    End If
                    workbook.SaveAs(stream)
                End Using

                ' Process.Start opens the saved file with the program that Windows associates with
                ' its extension.
                If MessageBox.Show(My.Resources.OpenWorkbookQuestion, My.Resources.WorkbookCreated, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                    Process.Start(saveFileDialog.FileName)
                End If
            End If
        Catch ex As Exception
            MsgBox(System.Reflection.MethodInfo.GetCurrentMethod.Name & ", Exception: ," & ex.Message) 'Display error
        End Try
        ' Sits outside the Try, so the cursor is reset after a caught exception too.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Exports the grid to a PDF with a title header on the pages, saves it where the user chooses,
    ''' and offers to open it.
    ''' </summary>
    Private Sub btnPDF_Click(sender As Object, e As EventArgs) Handles btnPDF.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim exportOptions As New PdfExportingOptions()
            exportOptions.ExportAllDetails = True
            exportOptions.ExportDetailsView = True
            ' The header handler is attached only to these options, so the PDF export gets the
            ' title header and the print path does not.
            AddHandler exportOptions.HeaderFooterExporting, AddressOf PdfHeaderFooterEventHandler
            Dim pdfDoc As PdfDocument = dgHolidays.ExportToPdf(exportOptions)
            Dim saveFileDialog As SaveFileDialog = New SaveFileDialog
            saveFileDialog.Filter = "PDF Files(*.pdf)|*.pdf"
            saveFileDialog.FileName = String.Format("{0} - {1}", SiteName, My.Resources.Holidays)
            If saveFileDialog.ShowDialog() = DialogResult.OK Then
                Using stream As Stream = saveFileDialog.OpenFile()
                    pdfDoc.Save(stream)
                End Using

                If MessageBox.Show(My.Resources.OpenPDFQuestion, My.Resources.PDFCreated, MessageBoxButtons.OKCancel) = DialogResult.OK Then
                    Process.Start(saveFileDialog.FileName)
                End If
            End If
        Catch ex As Exception
            MsgBox(System.Reflection.MethodInfo.GetCurrentMethod.Name & ", Exception: ," & ex.Message) 'Display error
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    'The handler to export header and footer
    Private Sub PdfHeaderFooterEventHandler(sender As Object, e As PdfHeaderFooterEventArgs)
        ' Draws the site name and holiday title in 14-point Times Roman, 70 points from the left,
        ' in a header band 38 points tall that spans the page's client width.
        Dim font As PdfFont = New PdfStandardFont(PdfFontFamily.TimesRoman, 14, PdfFontStyle.Regular)
        Dim headerWidth As Single = e.PdfPage.GetClientSize().Width
        'Create PDF page template with width and height
        Dim headerTemplate = New Syncfusion.Pdf.PdfPageTemplateElement(headerWidth, 38)
        'Draw the header text
        headerTemplate.Graphics.DrawString($"{SiteName} {My.Resources.Holidays}", font, PdfPens.Black, 70, 0)
        'Set the header template element to pdf document template top.
        e.PdfDocumentTemplate.Top = headerTemplate
    End Sub

    ''' <summary>
    ''' Prints by exporting the grid to a PDF in memory, loading it into an off-screen PDF viewer,
    ''' and sending the viewer's print document to the chosen printer.
    ''' </summary>
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        Dim pdfviewer As Syncfusion.Windows.Forms.PdfViewer.PdfDocumentView = New Syncfusion.Windows.Forms.PdfViewer.PdfDocumentView()
        'Create a MemoryStream
        Dim ms As MemoryStream = New MemoryStream()

        'Save the document into stream.
        dgHolidays.ExportToPdf().Save(ms)
        pdfviewer.Load(ms)
        'Invoking the Printing UI in Windows Forms PdfViewer.
        Dim print As PrintDialog = New PrintDialog()
        print.Document = pdfviewer.PrintDocument
        Dim pageCount = pdfviewer.PageCount
        print.AllowPrintToFile = True
        print.AllowSomePages = True
        ' The page range shown in the dialog is limited to 1 through the exported PDF's page
        ' count.
        print.PrinterSettings.FromPage = 1
        print.PrinterSettings.ToPage = pageCount
        print.PrinterSettings.MaximumPage = pageCount
        print.PrinterSettings.MinimumPage = 1
        If print.ShowDialog() = DialogResult.OK Then
            print.Document.Print()
        End If

    End Sub

    Private Sub btnRestore_Click(sender As Object, e As EventArgs) Handles btnRestore.Click
        ' Reverts every row to its state at the last accepted change, which also undoes any
        ' template that was applied but not saved.
        dtHolidays.RejectChanges()
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            ' Writes each pending insert, update and delete in dtHolidays through daHolidays.
            ' btnClose_Click relies on a successful save leaving no pending changes.
            daHolidays.Update(dtHolidays)
        Catch ex As Exception
            ' A failed save is shown, and its changes stay pending.
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name & ", Exception: ," & ex.Message)
        End Try
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' GetChanges returns Nothing when nothing is pending, so the form closes without asking.
        If IsNothing(dtHolidays.GetChanges) Then
            Me.Close()
        Else
            ' Cancel, or closing the box, matches no case, so the form stays open with its edits.
            Select Case MsgBox(My.Resources.SaveChangesQuestion, vbYesNoCancel)
                Case MsgBoxResult.Yes
                    ' After Yes the form closes once the save succeeded. Cancel keeps the edits and
                    ' the form.
                    btnSave_Click(sender, e)
                    If IsNothing(dtHolidays.GetChanges) Then Me.Close()

                ' No discards the pending edits before closing, so nothing unsaved is left in
                ' dtHolidays.
                Case MsgBoxResult.No
                    dtHolidays.RejectChanges()
                    Me.Close()
            End Select
        End If
    End Sub
End Class
