' Stand-in for Syncfusion PDF (Syncfusion.Pdf.Base) and the WinForms PDF viewer
' (Syncfusion.PdfViewer.Windows; paid, not served): PdfDocument, pages, page templates, graphics,
' standard fonts and pens, and PdfDocumentView, only the members that frmHolidays and frmReports
' call. What is drawn is kept as a list of drawing operations per page; Save writes them through
' PDFsharp (A4 portrait, 40 pt margins) and also stores them in each page's dictionary under
' /StandInOps, so that PdfDocumentView.Load can read the pages back and print them. No PDF renderer
' is rebuilt: a PDF not written by this stand-in loads with blank pages.
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Globalization
Imports System.IO
Imports System.Linq
Imports Syncfusion.Pdf.Graphics

Namespace Global.Syncfusion.Pdf
    Public Class PdfDocument
        Friend Const PageWidth As Single = 595, PageHeight As Single = 842, Margin As Single = 40
        Friend ReadOnly Pages As New List(Of PdfPage)
        Public ReadOnly Property Template As New PdfDocumentTemplate()

        Friend Function AddPage() As PdfPage
            Dim p As New PdfPage(Me)
            Pages.Add(p)
            Return p
        End Function

        ''' <summary>Writes the PDF; the stream is left open.</summary>
        Public Sub Save(stream As Stream)
            PdfFonts.EnsureResolver()
            Dim doc As New PdfSharp.Pdf.PdfDocument()
            For Each p In Pages
                Dim ops = p.PlacedOps()
                Dim page = doc.AddPage()
                page.Width = PdfSharp.Drawing.XUnit.FromPoint(PageWidth)
                page.Height = PdfSharp.Drawing.XUnit.FromPoint(PageHeight)
                Using g = PdfSharp.Drawing.XGraphics.FromPdfPage(page)
                    For Each op In ops : op.Draw(g) : Next
                End Using
                page.Elements.SetString("/StandInOps", PdfOp.Serialize(ops))
            Next
            doc.Save(stream, False)
        End Sub
    End Class

    Public Class PdfPage
        Private ReadOnly document As PdfDocument
        Friend Sub New(document As PdfDocument)
            Me.document = document
        End Sub

        ''' <summary>Draws in the client area: inside the margins, below the document's Top template.</summary>
        Public ReadOnly Property Graphics As New Global.Syncfusion.Pdf.Graphics.PdfGraphics()

        Public Function GetClientSize() As SizeF
            Dim t = document.Template
            Return New SizeF(PdfDocument.PageWidth - 2 * PdfDocument.Margin,
                             PdfDocument.PageHeight - 2 * PdfDocument.Margin - If(t.Top?.Height, 0) - If(t.Bottom?.Height, 0))
        End Function

        ''' <summary>The page's operations in page coordinates, templates included.</summary>
        Friend Function PlacedOps() As List(Of PdfOp)
            Dim t = document.Template
            Dim m = PdfDocument.Margin
            Dim result As New List(Of PdfOp)
            If t.Top IsNot Nothing Then result.AddRange(t.Top.Graphics.Ops.Select(Function(o) o.Moved(m, m)))
            result.AddRange(Graphics.Ops.Select(Function(o) o.Moved(m, m + If(t.Top?.Height, 0))))
            If t.Bottom IsNot Nothing Then result.AddRange(t.Bottom.Graphics.Ops.Select(Function(o) o.Moved(m, PdfDocument.PageHeight - m - t.Bottom.Height)))
            Return result
        End Function
    End Class

    ''' <summary>Templates drawn on every page of the document.</summary>
    Public Class PdfDocumentTemplate
        Public Property Top As PdfPageTemplateElement
        Public Property Bottom As PdfPageTemplateElement
    End Class

    Public Class PdfPageTemplateElement
        Public Sub New(width As Single, height As Single)
            Me.Width = width
            Me.Height = height
        End Sub
        Public ReadOnly Property Width As Single
        Public ReadOnly Property Height As Single
        Public ReadOnly Property Graphics As New Global.Syncfusion.Pdf.Graphics.PdfGraphics()
    End Class

    ''' <summary>One drawing operation: "T" text (top-left at X,Y) or "R" rectangle (Fill: light grey).</summary>
    Friend Class PdfOp
        Public Kind As String, X, Y, W, H As Single, Family As PdfFontFamily, Size As Single
        Public Style As PdfFontStyle, Argb As Integer, Fill As Boolean, Text As String

        Public Function Moved(dx As Single, dy As Single) As PdfOp
            Dim o = DirectCast(MemberwiseClone(), PdfOp)
            o.X += dx : o.Y += dy
            Return o
        End Function

        Public Sub Draw(g As PdfSharp.Drawing.XGraphics)
            If Kind = "T" Then
                g.DrawString(Text, PdfFonts.XFontFor(Family, Size, Style), New PdfSharp.Drawing.XSolidBrush(PdfSharp.Drawing.XColor.FromArgb(Argb)), X, Y, PdfSharp.Drawing.XStringFormats.TopLeft)
            Else
                g.DrawRectangle(New PdfSharp.Drawing.XPen(PdfSharp.Drawing.XColor.FromArgb(Argb), 0.5),
                                If(Fill, PdfSharp.Drawing.XBrushes.LightGray, Nothing), X, Y, W, H)
            End If
        End Sub

        ''' <summary>Draws on a printer page: k is page units (points) per point, for coordinates and font alike.
        ''' Coordinates are scaled here, not by a transform (libgdiplus places text wrongly under one); the font is
        ''' sized in world units, since libgdiplus sizes a font in points at 96 dpi on a 72 dpi printer page.</summary>
        Public Sub Draw(g As System.Drawing.Graphics, k As Single)
            If Kind = "T" Then
                Using font As New Font(PdfFonts.FamilyName(Family), Size * k, CType(CInt(Style), FontStyle), GraphicsUnit.World),
                      brush As New SolidBrush(Color.FromArgb(Argb))
                    g.DrawString(Text, font, brush, X * k, Y * k, StringFormat.GenericTypographic)
                End Using
            Else
                If Fill Then g.FillRectangle(Brushes.LightGray, X * k, Y * k, W * k, H * k)
                Using pen As New Pen(Color.FromArgb(Argb), 0.5F * k)
                    g.DrawRectangle(pen, X * k, Y * k, W * k, H * k)
                End Using
            End If
        End Sub

        Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

        ''' <summary>One line per operation, tab-separated fields, Base64 of UTF-8 (plain ASCII in the PDF).</summary>
        Public Shared Function Serialize(ops As IEnumerable(Of PdfOp)) As String
            Dim lines = ops.Select(Function(o) String.Join(vbTab, o.Kind, o.X.ToString(Inv), o.Y.ToString(Inv), o.W.ToString(Inv), o.H.ToString(Inv),
                CInt(o.Family), o.Size.ToString(Inv), CInt(o.Style), o.Argb, If(o.Fill, 1, 0), If(o.Text, "").Replace(vbTab, " ").Replace(vbCr, " ").Replace(vbLf, " ")))
            Return Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(String.Join(vbLf, lines)))
        End Function

        Public Shared Function Parse(data As String) As List(Of PdfOp)
            Dim result As New List(Of PdfOp)
            If String.IsNullOrEmpty(data) Then Return result
            For Each line In System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(data)).Split(ChrW(10))
                Dim f = line.Split(ChrW(9))
                If f.Length < 11 Then Continue For
                result.Add(New PdfOp With {.Kind = f(0), .X = Single.Parse(f(1), Inv), .Y = Single.Parse(f(2), Inv), .W = Single.Parse(f(3), Inv),
                    .H = Single.Parse(f(4), Inv), .Family = CType(CInt(f(5)), PdfFontFamily), .Size = Single.Parse(f(6), Inv),
                    .Style = CType(CInt(f(7)), PdfFontStyle), .Argb = CInt(f(8)), .Fill = f(9) = "1", .Text = f(10)})
            Next
            Return result
        End Function
    End Class
End Namespace

Namespace Global.Syncfusion.Pdf.Graphics
    Public Enum PdfFontFamily
        Helvetica
        Courier
        TimesRoman
        Symbol
        ZapfDingbats
    End Enum

    <Flags>
    Public Enum PdfFontStyle
        Regular = 0
        Bold = 1
        Italic = 2
        Underline = 4
        Strikeout = 8
    End Enum

    Public MustInherit Class PdfFont
        Protected Sub New(family As PdfFontFamily, size As Single, style As PdfFontStyle)
            Me.Family = family : Me.Size = size : Me.Style = style
        End Sub
        Friend ReadOnly Family As PdfFontFamily
        Public ReadOnly Property Size As Single
        Public ReadOnly Property Style As PdfFontStyle
        ''' <summary>Line height in points.</summary>
        Public ReadOnly Property Height As Single
            Get
                Return CSng(PdfFonts.XFontFor(Family, Size, Style).GetHeight())
            End Get
        End Property
        Public Function MeasureString(text As String) As SizeF
            Return New SizeF(CSng(PdfFonts.Measure.MeasureString(If(text, ""), PdfFonts.XFontFor(Family, Size, Style)).Width), Height)
        End Function
    End Class

    ''' <summary>The PDF base fonts, drawn with DejaVu (Linux) or the Windows fonts of the same kind.</summary>
    Public Class PdfStandardFont
        Inherits PdfFont
        Public Sub New(family As PdfFontFamily, size As Single)
            MyBase.New(family, size, PdfFontStyle.Regular)
        End Sub
        Public Sub New(family As PdfFontFamily, size As Single, style As PdfFontStyle)
            MyBase.New(family, size, style)
        End Sub
    End Class

    Public Class PdfPen
        Public Sub New(color As Color)
            Me.Color = color
        End Sub
        Public Property Color As Color
    End Class

    Public NotInheritable Class PdfPens
        Public Shared ReadOnly Property Black As New PdfPen(Color.Black)
    End Class

    Public Class PdfGraphics
        Friend ReadOnly Ops As New List(Of Global.Syncfusion.Pdf.PdfOp)

        ''' <summary>Text with its top-left corner at (x, y), in the pen's colour.</summary>
        Public Sub DrawString(s As String, font As PdfFont, pen As PdfPen, x As Single, y As Single)
            Ops.Add(New Global.Syncfusion.Pdf.PdfOp With {.Kind = "T", .X = x, .Y = y, .Family = font.Family, .Size = font.Size,
                    .Style = font.Style, .Argb = pen.Color.ToArgb(), .Text = s})
        End Sub

        Public Sub DrawRectangle(pen As PdfPen, x As Single, y As Single, width As Single, height As Single)
            Ops.Add(New Global.Syncfusion.Pdf.PdfOp With {.Kind = "R", .X = x, .Y = y, .W = width, .H = height, .Argb = pen.Color.ToArgb()})
        End Sub

        ''' <summary>A light grey cell with a black border (the grid export's header cells).</summary>
        Friend Sub DrawShadedRectangle(x As Single, y As Single, width As Single, height As Single)
            Ops.Add(New Global.Syncfusion.Pdf.PdfOp With {.Kind = "R", .X = x, .Y = y, .W = width, .H = height, .Argb = Color.Black.ToArgb(), .Fill = True})
        End Sub
    End Class

    ''' <summary>PDFsharp fonts for the standard families, and a font resolver that finds their files.</summary>
    Friend Module PdfFonts
        Private ReadOnly cache As New Dictionary(Of String, PdfSharp.Drawing.XFont)
        Private measureContext As PdfSharp.Drawing.XGraphics

        Public Function FamilyName(family As PdfFontFamily) As String
            Select Case family
                Case PdfFontFamily.TimesRoman : Return "Times New Roman"
                Case PdfFontFamily.Courier : Return "Courier New"
                Case Else : Return "Arial"
            End Select
        End Function

        Public Function XFontFor(family As PdfFontFamily, size As Single, style As PdfFontStyle) As PdfSharp.Drawing.XFont
            EnsureResolver()
            Dim key = $"{family}|{size}|{CInt(style)}"
            SyncLock cache
                If Not cache.ContainsKey(key) Then
                    cache(key) = New PdfSharp.Drawing.XFont(FamilyName(family), size, CType(CInt(style), PdfSharp.Drawing.XFontStyleEx))
                End If
                Return cache(key)
            End SyncLock
        End Function

        Public ReadOnly Property Measure As PdfSharp.Drawing.XGraphics
            Get
                If measureContext Is Nothing Then
                    measureContext = PdfSharp.Drawing.XGraphics.CreateMeasureContext(New PdfSharp.Drawing.XSize(2000, 2000),
                        PdfSharp.Drawing.XGraphicsUnit.Point, PdfSharp.Drawing.XPageDirection.Downwards)
                End If
                Return measureContext
            End Get
        End Property

        Public Sub EnsureResolver()
            If PdfSharp.Fonts.GlobalFontSettings.FontResolver Is Nothing Then
                PdfSharp.Fonts.GlobalFontSettings.FontResolver = New StandardFontResolver()
            End If
        End Sub

        Private Class StandardFontResolver
            Implements PdfSharp.Fonts.IFontResolver

            ' Face name (the DejaVu file name) and the Windows file of the same kind, per family and style.
            Private Shared ReadOnly Faces As New Dictionary(Of String, String()) From {
                {"Times New Roman", {"DejaVuSerif", "times", "DejaVuSerif-Bold", "timesbd", "DejaVuSerif-Italic", "timesi", "DejaVuSerif-BoldItalic", "timesbi"}},
                {"Arial", {"DejaVuSans", "arial", "DejaVuSans-Bold", "arialbd", "DejaVuSans-Oblique", "ariali", "DejaVuSans-BoldOblique", "arialbi"}},
                {"Courier New", {"DejaVuSansMono", "cour", "DejaVuSansMono-Bold", "courbd", "DejaVuSansMono-Oblique", "couri", "DejaVuSansMono-BoldOblique", "courbi"}}}

            Public Function ResolveTypeface(familyName As String, isBold As Boolean, isItalic As Boolean) As PdfSharp.Fonts.FontResolverInfo Implements PdfSharp.Fonts.IFontResolver.ResolveTypeface
                Dim f = If(Faces.ContainsKey(familyName), Faces(familyName), Faces("Arial"))
                Return New PdfSharp.Fonts.FontResolverInfo(f(2 * (If(isBold, 1, 0) + If(isItalic, 2, 0))))
            End Function

            Public Function GetFont(faceName As String) As Byte() Implements PdfSharp.Fonts.IFontResolver.GetFont
                Dim linux = Path.Combine("/usr/share/fonts/truetype/dejavu", faceName & ".ttf")
                If File.Exists(linux) Then Return File.ReadAllBytes(linux)
                Dim f = Faces.Values.First(Function(a) Array.IndexOf(a, faceName) >= 0)
                Dim windows = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Fonts), f(Array.IndexOf(f, faceName) + 1) & ".ttf")
                Return File.ReadAllBytes(windows)
            End Function
        End Class
    End Module
End Namespace

Namespace Global.Syncfusion.Windows.Forms.PdfViewer
    ''' <summary>Loads a PDF and prints its pages; it does not render or show them.</summary>
    Public Class PdfDocumentView
        Inherits System.Windows.Forms.Control
        Private pages As New List(Of List(Of Global.Syncfusion.Pdf.PdfOp))
        Private _printDocument As PrintDocument

        ''' <summary>Reads the whole stream from its start (it may be positioned at its end).</summary>
        Public Sub Load(stream As Stream)
            Dim ms As New MemoryStream()
            If stream.CanSeek Then stream.Position = 0
            stream.CopyTo(ms)
            ms.Position = 0
            Dim doc = PdfSharp.Pdf.IO.PdfReader.Open(ms, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
            pages = doc.Pages.Cast(Of PdfSharp.Pdf.PdfPage)().
                Select(Function(p) Global.Syncfusion.Pdf.PdfOp.Parse(p.Elements.GetString("/StandInOps"))).ToList()
            _printDocument = Nothing
        End Sub

        Public ReadOnly Property PageCount As Integer
            Get
                Return pages.Count
            End Get
        End Property

        ''' <summary>Prints the loaded pages (or the PrinterSettings' From..To range when PrintRange is
        ''' SomePages), each A4 page scaled to fit the paper.</summary>
        Public ReadOnly Property PrintDocument As PrintDocument
            Get
                If _printDocument Is Nothing Then
                    Dim doc As New PrintDocument()
                    Dim current, last As Integer
                    AddHandler doc.BeginPrint,
                        Sub(s, e)
                            Dim some = doc.PrinterSettings.PrintRange = PrintRange.SomePages
                            current = If(some, Math.Max(1, doc.PrinterSettings.FromPage), 1) - 1
                            last = If(some, Math.Min(pages.Count, doc.PrinterSettings.ToPage), pages.Count) - 1
                            If current > last Then e.Cancel = True
                        End Sub
                    AddHandler doc.PrintPage,
                        Sub(s, e)
                            e.Graphics.PageUnit = GraphicsUnit.Point
                            Dim scale = Math.Min(e.PageBounds.Width * 0.72F / Global.Syncfusion.Pdf.PdfDocument.PageWidth,
                                                 e.PageBounds.Height * 0.72F / Global.Syncfusion.Pdf.PdfDocument.PageHeight)
                            For Each op In pages(current) : op.Draw(e.Graphics, scale) : Next
                            current += 1
                            e.HasMorePages = current <= last
                        End Sub
                    _printDocument = doc
                End If
                Return _printDocument
            End Get
        End Property
    End Class
End Namespace
