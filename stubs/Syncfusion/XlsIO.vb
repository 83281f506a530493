' Stand-in for Syncfusion XlsIO (Syncfusion.XlsIO.Base; paid, not served): ExcelEngine, workbooks,
' worksheets and ranges, only the members that frmHolidays, frmReports and frmUsers call (plus
' Range(row, column).Value2, which the grid export writes through). The workbook is kept in memory
' and written by NPOI at SaveAs: HSSF (.xls) for Excel97to2003, XSSF (.xlsx) for the later versions.
Imports System.Globalization
Imports System.IO
Imports System.Linq
Imports Syncfusion.XlsIO.Implementation

Namespace Global.Syncfusion.XlsIO
    ''' <summary>
    ''' Keeps each worksheet as a dictionary of cells keyed by 1-based (row, column), plus
    ''' per-column formats and a set of columns to autofit. A range holds only coordinates into that
    ''' dictionary, so Value2, NumberFormat and AutofitColumns just record state. SaveAs then
    ''' renders every sheet through NPOI in one pass: it writes the cells in row-then-column order,
    ''' shares one cell style per format string, and applies column styles and widths afterwards.
    ''' </summary>
    Public Enum ExcelVersion
        Excel97to2003
        Excel2007
        Excel2010
        Excel2013
        Excel2016
        Xlsx
    End Enum

    Public Class ExcelEngine
        Implements IDisposable
        Public ReadOnly Property Excel As IApplication = New ApplicationImpl()
        ''' <summary>
        ''' Does nothing in this stub. Syncfusion's ExcelEngine.Dispose releases the engine and the
        ''' workbooks it holds, whereas here they stay usable after disposal.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Interface IApplication
        Property DefaultVersion As ExcelVersion
        ReadOnly Property Workbooks As IWorkbooks
    End Interface

    Public Interface IWorkbooks
        Default ReadOnly Property Item(index As Integer) As IWorkbook
        ReadOnly Property Count As Integer
        Function Create(sheetsCount As Integer) As IWorkbook
    End Interface

    Public Interface IWorkbook
        Property Version As ExcelVersion
        ReadOnly Property Worksheets As IWorksheets
        ReadOnly Property ActiveSheet As IWorksheet
        Sub SaveAs(stream As Stream)
        Sub SaveAs(fileName As String)
    End Interface

    Public Interface IWorksheets
        Default ReadOnly Property Item(index As Integer) As IWorksheet
        ReadOnly Property Count As Integer
    End Interface

    Public Interface IWorksheet
        ReadOnly Property Name As String
        ''' <summary>One range per used column, 0-based.</summary>
        ReadOnly Property Columns As IRange()
        ReadOnly Property UsedRange As IRange
        ''' <summary>Row and column are 1-based.</summary>
        ReadOnly Property Range(row As Integer, column As Integer) As IRange
        Function ImportDataTable(table As DataTable, isFieldNameShown As Boolean, firstRow As Integer, firstColumn As Integer) As Integer
    End Interface

    Public Interface IRange
        Property Value2 As Object
        Property NumberFormat As String
        Sub AutofitColumns()
    End Interface
End Namespace

Namespace Global.Syncfusion.XlsIO.Implementation
    Public Class ApplicationImpl
        Implements IApplication, IWorkbooks
        Private ReadOnly books As New List(Of IWorkbook)
        Public Property DefaultVersion As ExcelVersion = ExcelVersion.Excel97to2003 Implements IApplication.DefaultVersion
        Public ReadOnly Property Workbooks As IWorkbooks Implements IApplication.Workbooks
            Get
                Return Me
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As IWorkbook Implements IWorkbooks.Item
            Get
                Return books(index)
            End Get
        End Property
        Public ReadOnly Property Count As Integer Implements IWorkbooks.Count
            Get
                Return books.Count
            End Get
        End Property
        Public Function Create(sheetsCount As Integer) As IWorkbook Implements IWorkbooks.Create
            Dim book As New WorkbookImpl(DefaultVersion, sheetsCount)
            books.Add(book)
            Return book
        End Function
    End Class

    Public Class WorkbookImpl
        Implements IWorkbook, IWorksheets
        Private ReadOnly sheets As New List(Of WorksheetImpl)
        Public Sub New(version As ExcelVersion, sheetsCount As Integer)
            Me.Version = version
            For i = 1 To Math.Max(1, sheetsCount)
                sheets.Add(New WorksheetImpl("Sheet" & i))
            Next
        End Sub
        Public Property Version As ExcelVersion Implements IWorkbook.Version
        Public ReadOnly Property Worksheets As IWorksheets Implements IWorkbook.Worksheets
            Get
                Return Me
            End Get
        End Property
        ''' <summary>
        ''' Always the first sheet in this stub, since nothing here can activate another. In
        ''' Syncfusion the active sheet follows whichever worksheet was last activated.
        ''' </summary>
        Public ReadOnly Property ActiveSheet As IWorksheet Implements IWorkbook.ActiveSheet
            Get
                Return sheets(0)
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As IWorksheet Implements IWorksheets.Item
            Get
                Return sheets(index)
            End Get
        End Property
        Public ReadOnly Property Count As Integer Implements IWorksheets.Count
            Get
                Return sheets.Count
            End Get
        End Property

        Public Sub SaveAs(fileName As String) Implements IWorkbook.SaveAs
            Using fs = File.Create(fileName)
                SaveAs(fs)
            End Using
        End Sub

        ''' <summary>Writes .xls for Excel97to2003, .xlsx otherwise; the stream is left open.</summary>
        Public Sub SaveAs(stream As Stream) Implements IWorkbook.SaveAs
            Dim book As NPOI.SS.UserModel.IWorkbook
            If Version = ExcelVersion.Excel97to2003 Then
                book = New NPOI.HSSF.UserModel.HSSFWorkbook()
            Else
                book = New NPOI.XSSF.UserModel.XSSFWorkbook()
            End If
            Dim styles As New Dictionary(Of String, NPOI.SS.UserModel.ICellStyle)
            Dim styleFor = Function(format As String) As NPOI.SS.UserModel.ICellStyle
                               If Not styles.ContainsKey(format) Then
                                   Dim st = book.CreateCellStyle()
                                   st.DataFormat = book.CreateDataFormat().GetFormat(format)
                                   styles(format) = st
                               End If
                               Return styles(format)
                           End Function
            For Each ws In sheets
                Dim sh = book.CreateSheet(ws.Name)
                For Each kv In ws.Cells.OrderBy(Function(c) c.Key.Item1).ThenBy(Function(c) c.Key.Item2)
                    Dim r = If(sh.GetRow(kv.Key.Item1 - 1), sh.CreateRow(kv.Key.Item1 - 1))
                    Dim cell = r.CreateCell(kv.Key.Item2 - 1)
                    Dim v = kv.Value.Value
                    Dim format = kv.Value.NumberFormat
                    Select Case True
                        Case v Is Nothing OrElse IsDBNull(v)
                        Case TypeOf v Is Date
                            cell.SetCellValue(CDate(v))
                            If format Is Nothing Then format = DefaultDateFormat(CDate(v))
                        Case TypeOf v Is Boolean : cell.SetCellValue(CBool(v))
                        Case TypeOf v Is Byte, TypeOf v Is SByte, TypeOf v Is Short, TypeOf v Is UShort, TypeOf v Is Integer,
                             TypeOf v Is UInteger, TypeOf v Is Long, TypeOf v Is ULong, TypeOf v Is Single, TypeOf v Is Double, TypeOf v Is Decimal
                            cell.SetCellValue(Convert.ToDouble(v))
                        Case Else : cell.SetCellValue(Convert.ToString(v))
                    End Select
                    If format IsNot Nothing Then cell.CellStyle = styleFor(format)
                Next
                For Each kv In ws.ColumnFormats
                    sh.SetDefaultColumnStyle(kv.Key - 1, styleFor(kv.Value))
                Next
                For Each col In ws.AutofitColumns
                    Try
                        sh.AutoSizeColumn(col - 1)
                    Catch ex As Exception  ' no font to measure with: size by the longest text
                        Dim chars = ws.Cells.Where(Function(c) c.Key.Item2 = col).Select(Function(c) Convert.ToString(c.Value.Value).Length).DefaultIfEmpty(8).Max()
                        sh.SetColumnWidth(col - 1, Math.Min(255, chars + 2) * 256)
                    End Try
                Next
            Next
            book.Write(stream, True)
        End Sub

        ''' <summary>A date shows as the culture's short date, with the time when it has one.</summary>
        Friend Shared Function DefaultDateFormat(d As Date) As String
            Dim dtf = CultureInfo.CurrentCulture.DateTimeFormat
            Return ToExcelFormat(If(d.TimeOfDay = TimeSpan.Zero, dtf.ShortDatePattern, dtf.ShortDatePattern & " " & dtf.LongTimePattern))
        End Function

        ''' <summary>A .NET date format as an Excel number format (standard letters expanded).</summary>
        Friend Shared Function ToExcelFormat(netFormat As String) As String
            Dim dtf = CultureInfo.CurrentCulture.DateTimeFormat
            Select Case netFormat
                Case "d" : netFormat = dtf.ShortDatePattern
                Case "D" : netFormat = dtf.LongDatePattern
                Case "g" : netFormat = dtf.ShortDatePattern & " " & dtf.ShortTimePattern
                Case "G" : netFormat = dtf.ShortDatePattern & " " & dtf.LongTimePattern
                Case "t" : netFormat = dtf.ShortTimePattern
                Case "T" : netFormat = dtf.LongTimePattern
            End Select
            Return netFormat.Replace("tt", "AM/PM").Replace("HH", "hh").Replace("H", "h")
        End Function
    End Class

    Public Class CellData
        Public Value As Object
        Public NumberFormat As String
    End Class

    Public Class WorksheetImpl
        Implements IWorksheet
        Friend ReadOnly Cells As New Dictionary(Of (Integer, Integer), CellData)
        Friend ReadOnly ColumnFormats As New Dictionary(Of Integer, String)
        Friend ReadOnly AutofitColumns As New HashSet(Of Integer)
        Public Sub New(name As String)
            Me.Name = name
        End Sub
        Public ReadOnly Property Name As String Implements IWorksheet.Name

        Friend Function Cell(row As Integer, column As Integer) As CellData
            Dim c As CellData = Nothing
            If Not Cells.TryGetValue((row, column), c) Then
                c = New CellData() With {.NumberFormat = If(ColumnFormats.ContainsKey(column), ColumnFormats(column), Nothing)}
                Cells((row, column)) = c
            End If
            Return c
        End Function

        Public ReadOnly Property Range(row As Integer, column As Integer) As IRange Implements IWorksheet.Range
            Get
                Return New RangeImpl(Me, row, column, row, column)
            End Get
        End Property

        Public ReadOnly Property UsedRange As IRange Implements IWorksheet.UsedRange
            Get
                If Cells.Count = 0 Then Return New RangeImpl(Me, 1, 1, 1, 1)
                Return New RangeImpl(Me, Cells.Keys.Min(Function(k) k.Item1), Cells.Keys.Min(Function(k) k.Item2),
                                     Cells.Keys.Max(Function(k) k.Item1), Cells.Keys.Max(Function(k) k.Item2))
            End Get
        End Property

        Public ReadOnly Property Columns As IRange() Implements IWorksheet.Columns
            Get
                If Cells.Count = 0 Then Return New IRange() {}
                Dim lastRow = Cells.Keys.Max(Function(k) k.Item1)
                Dim firstCol = Cells.Keys.Min(Function(k) k.Item2)
                Dim lastCol = Cells.Keys.Max(Function(k) k.Item2)
                Return Enumerable.Range(firstCol, lastCol - firstCol + 1).
                    Select(Function(c) CType(New RangeImpl(Me, 1, c, lastRow, c, wholeColumn:=True), IRange)).ToArray()
            End Get
        End Property

        ''' <summary>Headers (column names) in firstRow when isFieldNameShown, then one row per record;
        ''' returns the number of records written.</summary>
        Public Function ImportDataTable(table As DataTable, isFieldNameShown As Boolean, firstRow As Integer, firstColumn As Integer) As Integer Implements IWorksheet.ImportDataTable
            Dim r = firstRow
            If isFieldNameShown Then
                For j = 0 To table.Columns.Count - 1
                    Cell(r, firstColumn + j).Value = table.Columns(j).ColumnName
                Next
                r += 1
            End If
            For Each row As DataRow In table.Rows
                If row.RowState = DataRowState.Deleted Then Continue For
                For j = 0 To table.Columns.Count - 1
                    Dim v = row(j)
                    Cell(r, firstColumn + j).Value = If(TypeOf v Is Byte(), Nothing, v)
                Next
                r += 1
            Next
            Return r - firstRow - If(isFieldNameShown, 1, 0)
        End Function
    End Class

    Public Class RangeImpl
        Implements IRange
        Private ReadOnly sheet As WorksheetImpl
        Private ReadOnly row1, col1, row2, col2 As Integer
        Private ReadOnly wholeColumn As Boolean
        Public Sub New(sheet As WorksheetImpl, row1 As Integer, col1 As Integer, row2 As Integer, col2 As Integer, Optional wholeColumn As Boolean = False)
            Me.sheet = sheet : Me.row1 = row1 : Me.col1 = col1 : Me.row2 = row2 : Me.col2 = col2
            Me.wholeColumn = wholeColumn
        End Sub

        ''' <summary>The value of the range's first cell; setting it sets every cell.</summary>
        Public Property Value2 As Object Implements IRange.Value2
            Get
                Return sheet.Cell(row1, col1).Value
            End Get
            Set(value As Object)
                For r = row1 To row2
                    For c = col1 To col2
                        sheet.Cell(r, c).Value = value
                    Next
                Next
            End Set
        End Property

        ''' <summary>Sets the format of the range's existing cells; on a whole column, also of cells
        ''' written into it later.</summary>
        Public Property NumberFormat As String Implements IRange.NumberFormat
            Get
                Return If(sheet.Cell(row1, col1).NumberFormat, "General")
            End Get
            Set(value As String)
                For Each kv In sheet.Cells
                    If kv.Key.Item1 >= row1 AndAlso (wholeColumn OrElse kv.Key.Item1 <= row2) AndAlso kv.Key.Item2 >= col1 AndAlso kv.Key.Item2 <= col2 Then
                        kv.Value.NumberFormat = value
                    End If
                Next
                If wholeColumn Then
                    For c = col1 To col2 : sheet.ColumnFormats(c) = value : Next
                End If
            End Set
        End Property

        Public Sub AutofitColumns() Implements IRange.AutofitColumns
            For c = col1 To col2 : sheet.AutofitColumns.Add(c) : Next
        End Sub
    End Class
End Namespace
