' Stand-in for Syncfusion's SfDataGrid exporting (Syncfusion.SfDataGridConverter.WinForms; paid,
' not served): the ExportToExcel and ExportToPdf extension methods, ExcelExportingOptions,
' PdfExportingOptions and the HeaderFooterExporting event, only the members that frmHolidays and
' frmReports call. Both exports write the grid's visible columns: the header texts, then one row per
' record in display order, combo columns as their display text. The Excel export goes into the XlsIO
' stand-in, the PDF export into the Pdf stand-in (a table on A4 pages, header row repeated per page).
Imports System.Linq
Imports System.Runtime.CompilerServices
Imports Syncfusion.Pdf
Imports Syncfusion.Pdf.Graphics
Imports Syncfusion.WinForms.DataGrid
Imports Syncfusion.WinForms.DataGridConverter.Events
Imports Syncfusion.XlsIO

Namespace Global.Syncfusion.WinForms.DataGridConverter.Events
    Public Delegate Sub PdfHeaderFooterEventHandler(sender As Object, e As PdfHeaderFooterEventArgs)

    Public Class PdfHeaderFooterEventArgs
        Inherits EventArgs
        Public Sub New(page As PdfPage, template As PdfDocumentTemplate)
            PdfPage = page
            PdfDocumentTemplate = template
        End Sub
        ''' <summary>The first page; its GetClientSize gives the width a header can span.</summary>
        Public ReadOnly Property PdfPage As PdfPage
        ''' <summary>Set Top (or Bottom) to draw a band on every page.</summary>
        Public ReadOnly Property PdfDocumentTemplate As PdfDocumentTemplate
    End Class
End Namespace

Namespace Global.Syncfusion.WinForms.DataGridConverter
    Public Class ExcelExportingOptions
        Public Property ExcelVersion As Global.Syncfusion.XlsIO.ExcelVersion = Global.Syncfusion.XlsIO.ExcelVersion.Excel97to2003
    End Class

    Public Class PdfExportingOptions
        Public Property ExportAllDetails As Boolean
        Public Property ExportDetailsView As Boolean
        ''' <summary>Raised once, before the rows are laid out, with the first page.</summary>
        Public Event HeaderFooterExporting As PdfHeaderFooterEventHandler
        Friend Sub OnHeaderFooterExporting(e As PdfHeaderFooterEventArgs)
            RaiseEvent HeaderFooterExporting(Me, e)
        End Sub
    End Class

    Public Module GridExportExtensions
        ''' <summary>A workbook with one sheet: the header row in row 1, records from row 2.</summary>
        <Extension>
        Public Function ExportToExcel(grid As SfDataGrid, view As Global.Syncfusion.Data.ICollectionViewAdv, options As ExcelExportingOptions) As ExcelEngine
            Dim engine As New ExcelEngine()
            engine.Excel.DefaultVersion = If(options?.ExcelVersion, ExcelVersion.Excel97to2003)
            Dim sheet = engine.Excel.Workbooks.Create(1).Worksheets(0)
            Dim cols = VisibleColumns(grid)
            For j = 0 To cols.Count - 1
                sheet.Range(1, j + 1).Value2 = cols(j).HeaderText
            Next
            Dim r = 2
            For Each record In view.Records
                For j = 0 To cols.Count - 1
                    Dim v = grid.FieldValue(record, cols(j).MappingName)
                    Dim cell = sheet.Range(r, j + 1)
                    If TypeOf cols(j) Is GridComboBoxColumn Then
                        cell.Value2 = cols(j).DisplayText(v)
                    Else
                        cell.Value2 = If(TypeOf v Is Byte(), Nothing, v)
                        If TypeOf v Is Date AndAlso TypeOf cols(j) Is GridDateTimeColumn Then
                            cell.NumberFormat = Global.Syncfusion.XlsIO.Implementation.WorkbookImpl.ToExcelFormat(DirectCast(cols(j), GridDateTimeColumn).EffectiveFormat)
                        End If
                    End If
                Next
                r += 1
            Next
            sheet.UsedRange.AutofitColumns()
            Return engine
        End Function

        <Extension>
        Public Function ExportToPdf(grid As SfDataGrid) As PdfDocument
            Return ExportToPdf(grid, New PdfExportingOptions())
        End Function

        ''' <summary>The grid as a table: columns sized to their text and scaled down to the page width,
        ''' cell text wrapped, header row repeated on each page.</summary>
        <Extension>
        Public Function ExportToPdf(grid As SfDataGrid, options As PdfExportingOptions) As PdfDocument
            Const Pad As Single = 3
            Dim doc As New PdfDocument()
            Dim page = doc.AddPage()
            options?.OnHeaderFooterExporting(New PdfHeaderFooterEventArgs(page, doc.Template))
            Dim font As New PdfStandardFont(PdfFontFamily.Helvetica, 8)
            Dim bold As New PdfStandardFont(PdfFontFamily.Helvetica, 8, PdfFontStyle.Bold)
            Dim cols = VisibleColumns(grid)
            Dim headers = cols.Select(Function(c) c.HeaderText).ToArray()
            Dim rows = grid.View.Records.Cast(Of Object)().
                Select(Function(rec) cols.Select(Function(c) c.DisplayText(grid.FieldValue(rec, c.MappingName))).ToArray()).ToList()
            Dim client = page.GetClientSize()
            Dim widths = cols.Select(Function(c, j) Math.Max(bold.MeasureString(headers(j)).Width,
                rows.Select(Function(r) font.MeasureString(r(j)).Width).DefaultIfEmpty(0).Max()) + 2 * Pad).ToArray()
            widths = FitWidths(widths, client.Width)

            Dim y As Single = 0
            Dim drawHeader As Action = Nothing
            Dim drawRow = Sub(cells As String(), f As PdfFont, shaded As Boolean)
                              Dim lines = cells.Select(Function(t, j) Wrap(t, f, widths(j) - 2 * Pad)).ToArray()
                              Dim h = lines.Select(Function(l) l.Count).DefaultIfEmpty(1).Max() * f.Height + 2 * Pad
                              If y > 0 AndAlso y + h > client.Height Then
                                  page = doc.AddPage()
                                  y = 0
                                  If Not shaded Then drawHeader()
                              End If
                              Dim x As Single = 0
                              For j = 0 To cells.Length - 1
                                  If shaded Then page.Graphics.DrawShadedRectangle(x, y, widths(j), h) Else page.Graphics.DrawRectangle(PdfPens.Black, x, y, widths(j), h)
                                  For k = 0 To lines(j).Count - 1
                                      page.Graphics.DrawString(lines(j)(k), f, PdfPens.Black, x + Pad, y + Pad + k * f.Height)
                                  Next
                                  x += widths(j)
                              Next
                              y += h
                          End Sub
            drawHeader = Sub() drawRow(headers, bold, True)
            drawHeader()
            For Each r In rows
                drawRow(r, font, False)
            Next
            Return doc
        End Function

        Private Function VisibleColumns(grid As SfDataGrid) As List(Of GridColumn)
            Return grid.Columns.Where(Function(c) c.Visible).ToList()
        End Function

        ''' <summary>Columns narrower than an even share keep their width; the wider ones share what is
        ''' left in proportion to their widths.</summary>
        Private Function FitWidths(natural As Single(), available As Single) As Single()
            If natural.Sum() <= available Then Return natural
            Dim keep = New Boolean(natural.Length - 1) {}
            Dim changed = True
            While changed
                changed = False
                Dim rest = available - Enumerable.Range(0, natural.Length).Where(Function(j) keep(j)).Sum(Function(j) natural(j))
                Dim share = rest / Math.Max(1, keep.Count(Function(k) Not k))
                For j = 0 To natural.Length - 1
                    If Not keep(j) AndAlso natural(j) <= share Then keep(j) = True : changed = True
                Next
            End While
            Dim left = available - Enumerable.Range(0, natural.Length).Where(Function(j) keep(j)).Sum(Function(j) natural(j))
            Dim wide = Enumerable.Range(0, natural.Length).Where(Function(j) Not keep(j)).Sum(Function(j) natural(j))
            Return natural.Select(Function(w, j) If(keep(j), w, w * left / wide)).ToArray()
        End Function

        ''' <summary>Word-wraps text to a width; a word longer than the width is broken.</summary>
        Private Function Wrap(text As String, font As PdfFont, width As Single) As List(Of String)
            Dim lines As New List(Of String)
            For Each para In If(text, "").Replace(vbCr, "").Split(ChrW(10))
                Dim line = ""
                For Each word In para.Split(" "c)
                    Dim candidate = If(line = "", word, line & " " & word)
                    If line <> "" AndAlso font.MeasureString(candidate).Width > width Then
                        lines.Add(line)
                        candidate = word
                    End If
                    While candidate.Length > 1 AndAlso font.MeasureString(candidate).Width > width
                        Dim n = candidate.Length - 1
                        While n > 1 AndAlso font.MeasureString(candidate.Substring(0, n)).Width > width : n -= 1 : End While
                        lines.Add(candidate.Substring(0, n))
                        candidate = candidate.Substring(n)
                    End While
                    line = candidate
                Next
                lines.Add(line)
            Next
            Return lines
        End Function
    End Module
End Namespace
