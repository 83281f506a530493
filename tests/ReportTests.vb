Imports System.Drawing.Printing
Imports System.IO
Imports System.Reflection
Imports BELLETIX
Imports NPOI.SS.UserModel

''' <summary>
''' Tests of the Holidays and Reports windows on new sites; each test opens and closes its own
''' MDIMain.
''' </summary>
Public Class ReportTests
    ''' <summary>Opens the site as MDIMain does (creating it first when no name is given).</summary>
    Private Shared Function OpenSite(ByRef name As String) As MDIMain
        BELLETIX.My.MyProject.Application.getOEM()
        Dim main As New MDIMain()
        main.Show()
        ' When name is Nothing a site is created and its name handed back through ByRef, so a
        ' later call reopens the same site.
        If name Is Nothing Then
            name = "Rep" & Guid.NewGuid.ToString("N").Substring(0, 8)
            Using New Dialogs()
                CreateNewAccessSite(name)
            End Using
        End If
        subSetirajConnectionString(name)
        ' Unlike Reopen in the reader tests, the loaders' results are not checked here.
        fnSetdaSistem() : fnSetdaAccessLevels() : fnSetdaReaders() : fnSetdaUsers() : fnSetdaHolidays()
        SiteName = name
        main.subEnabeSiteButtons(True)
        Return main
    End Function

    Private Shared Sub Sql(text As String, ParamArray values() As Object)
        ' The command is late-bound, so it works with whatever command type dbConnection creates.
        ' Values bind to the "?" markers in order, and the connection is opened and closed around
        ' each statement.
        Dim cmd As Object = dbConnection.CreateCommand()
        cmd.CommandText = text
        For Each v In values : cmd.Parameters.AddWithValue("?", v) : Next
        dbConnection.Open()
        cmd.ExecuteNonQuery()
        dbConnection.Close()
    End Sub

    ''' <summary>Types a path into the save dialog, picks the file type (0-based) and saves.</summary>
    Private Shared Function SaveAs(path As String, Optional type As Integer = 0) As Action(Of Form)
        Return Sub(f)
                   ' The first combo box found is the file type and the second the file name, in
                   ' Find's depth-first order.
                   Dim c = Dialogs.Find(Of ComboBox)(f).ToArray()
                   c(0).SelectedIndex = type
                   c(1).Text = path
                   Dialogs.Press("Save")(f)
               End Sub
    End Function

    ''' <summary>Prints from the print dialog into ctl, with pages from..to when given.</summary>
    Private Shared Function PrintTo(ctl As PreviewPrintController, Optional pages As String = Nothing) As Action(Of Form)
        Return Sub(f)
                   ' The print dialog's form keeps its PrintDialog in a private "owner" field. Its
                   ' document is sent to ctl, so pages are rendered in memory for counting.
                   Dim pd = CType(f.GetType.GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), PrintDialog)
                   If pd.Document IsNot Nothing Then pd.Document.PrintController = ctl
                   If pages IsNot Nothing Then
                       Dialogs.Find(Of RadioButton)(f).First(Function(r) r.Text = "Pa&ges").Checked = True
                       Dim t = Dialogs.Find(Of TextBox)(f).ToArray()
                       ' "2-2" puts 2 in both the from and to boxes.
                       t(0).Text = pages.Split("-"c)(0) : t(1).Text = pages.Split("-"c)(1)
                   End If
                   Dialogs.Press("OK")(f)
               End Sub
    End Function

    Private Shared Function PdfText(path As String) As String
        ' Runs pdftotext with "-" so the text comes on standard output. Reading it all before
        ' WaitForExit keeps a full pipe from blocking the process.
        Dim p = Process.Start(New ProcessStartInfo("pdftotext", $"""{path}"" -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim text = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        ' Whitespace runs become single spaces, so phrases broken across lines still match.
        Return System.Text.RegularExpressions.Regex.Replace(text, "\s+", " ")
    End Function

    Private Shared Sub Edit(g As DataGridView, row As Integer, col As String, text As String)
        g.CurrentCell = g(col, row)
        g.BeginEdit(True)
        ' A combo cell is set by its item and any other cell by its text. EndEdit then commits the
        ' value.
        If TypeOf g.EditingControl Is ComboBox Then CType(g.EditingControl, ComboBox).SelectedItem = text Else g.EditingControl.Text = text
        g.EndEdit()
    End Sub

    <Fact>
    Public Sub HolidaysEditSaveRestoreTemplateAndCloseAsk()
        Dim name As String = Nothing
        Dim main = OpenSite(name)
        main.btnHolidays.PerformClick()
        Dim f = main.MdiChildren.OfType(Of frmHolidays).Single()
        Dim g = f.dgHolidays.TableControl
        Assert.Equal(24, g.Rows.Count)
        Assert.IsType(Of DataGridViewComboBoxColumn)(g.Columns("Enabled"))
        Assert.Equal(BELLETIX.My.Resources.Disabled, g("Enabled", 0).FormattedValue)
        Dim day = New Date(2030, 12, 24)
        Edit(g, 0, "Name", "Xmas")
        Edit(g, 0, "Enabled", BELLETIX.My.Resources.RepeatEachYear)
        Edit(g, 0, "Start", day.ToString("d"))
        Edit(g, 0, "Stop", day.AddDays(2).ToString("d"))
        ' A save that fails (the site file is no site) is shown and stays pending.
        Dim file = SitesFolderSlash & name & ".accdb"
        IO.File.Move(file, file & ".bak")
        IO.File.WriteAllBytes(file, {})
        Using d As New Dialogs()
            f.btnSave.PerformClick()
            Assert.StartsWith("btnSave_Click", d.Messages.Single)
        End Using
        IO.File.Delete(file)
        IO.File.Move(file & ".bak", file)
        ' The retry runs with the real file back, with no Dialogs, so it must succeed without any
        ' prompt.
        f.btnSave.PerformClick()

        f.cbHolidayTemplate.SelectedItem = BELLETIX.My.Resources.France
        f.btnTemplate.PerformClick()
        ' The France template fills row 7 with a yearly holiday on 14 July and leaves row 13 as
        ' "H13", disabled.
        Assert.Equal("Fête nationale|2|14.07|H13|0", String.Join("|", dtHolidays.Rows.Find(7)("Name"), dtHolidays.Rows.Find(7)("Enabled"), CDate(dtHolidays.Rows.Find(7)("Start")).ToString("dd.MM"), dtHolidays.Rows.Find(13)("Name"), dtHolidays.Rows.Find(13)("Enabled")))
        f.btnRestore.PerformClick()
        ' Restore brings back the saved rows: "Xmas" in row 1 and "H7" again in row 7.
        Assert.Equal("Xmas|H7", dtHolidays.Rows.Find(1)("Name") & "|" & dtHolidays.Rows.Find(7)("Name"))

        f.cbHolidayTemplate.SelectedItem = BELLETIX.My.Resources.Germany
        f.btnTemplate.PerformClick()
        ' The first close is answered Cancel, so the window stays with the German names. The
        ' second is answered No, so it closes without saving; both times the same question is
        ' asked.
        Using d As New Dialogs(Dialogs.Press("Cancel"), Dialogs.Press("No"))
            f.btnClose.PerformClick()
            Assert.False(f.IsDisposed)
            Assert.Equal("Neujahrstag", dtHolidays.Rows.Find(1)("Name"))
            f.btnClose.PerformClick()
            Assert.True(f.IsDisposed)
            Assert.Equal({BELLETIX.My.Resources.SaveChangesQuestion, BELLETIX.My.Resources.SaveChangesQuestion}, d.Messages)
        End Using
        main.Close()

        ' Reopening shows the saved "Xmas" row and the unsaved German template gone.
        main = OpenSite(name)
        Dim r = dtHolidays.Rows.Find(1)
        Assert.Equal(String.Join("|", "Xmas", 2, day, day.AddDays(2), "H7"), String.Join("|", r("Name"), r("Enabled"), r("Start"), r("Stop"), dtHolidays.Rows.Find(7)("Name")))
        main.Close()
    End Sub

    <Fact>
    Public Sub HolidaysExportToXlsXlsxAndPdfAndPrint()
        Dim name As String = Nothing
        Dim main = OpenSite(name)
        main.btnHolidays.PerformClick()
        Dim f = main.MdiChildren.OfType(Of frmHolidays).Single()
        Dim dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), name)).FullName
        Dim ctl As New PreviewPrintController()
        ' Each export's save dialog is followed by one more dialog, answered Cancel. The print
        ' dialog comes last.
        Using d As New Dialogs(SaveAs(dir & "/h.xls", 0), Dialogs.Press("Cancel"), SaveAs(dir & "/h.xlsx", 1), Dialogs.Press("Cancel"),
                               SaveAs(dir & "/h.pdf"), Dialogs.Press("Cancel"), PrintTo(ctl))
            f.btnExcel.PerformClick()
            f.btnExcel.PerformClick()
            f.btnPDF.PerformClick()
            f.btnPrint.PerformClick()
        End Using
        For Each book As IWorkbook In {New NPOI.HSSF.UserModel.HSSFWorkbook(File.OpenRead(dir & "/h.xls")), New NPOI.XSSF.UserModel.XSSFWorkbook(dir & "/h.xlsx")}
            Dim s = book.GetSheetAt(0)
            ' LastRowNum 24 means a header row 0 plus the 24 holidays.
            Assert.Equal(24, s.LastRowNum)
            Assert.Equal({"#", BELLETIX.My.Resources.EnableX, BELLETIX.My.Resources.Holiday}, s.GetRow(0).Cells.Take(3).Select(Function(c) c.StringCellValue))
            Assert.Equal({"24", BELLETIX.My.Resources.Disabled, "H24"}, s.GetRow(24).Cells.Take(3).Select(Function(c) c.ToString))
            Assert.False(DateUtil.IsCellDateFormatted(s.GetRow(24).GetCell(0)))
            Assert.Equal(New Date(2020, 1, 1), s.GetRow(24).GetCell(3).DateCellValue.Value)
        Next
        Dim text = PdfText(dir & "/h.pdf")
        Assert.Contains($"{name} {BELLETIX.My.Resources.Holidays}", text)
        Assert.Contains("H24", text)
        Assert.Equal(1, ctl.GetPreviewPageInfo().Length)
        main.Close()
    End Sub

    Private Shared Function Events(main As MDIMain) As DataTable
        Return CType(Dialogs.Find(Of Syncfusion.WinForms.DataGrid.SfDataGrid)(main.MdiChildren.OfType(Of frmReports).Single()).Single().DataSource, DataTable)
    End Function

    <Fact>
    Public Sub ReportListsTranslatedEventsInTheRange()
        Dim name As String = Nothing
        Dim main = OpenSite(name)
        Sql("INSERT INTO Readers (Name) VALUES (?)", "Door")
        fnSetdaReaders()
        Dim door = CInt(dtReaders.Rows(0)("RedBr"))
        Dim t = Now.Date.AddHours(9)
        Dim add = Sub(code As Integer, user As Integer, reader As Integer, minute As Integer)
                      Sql("INSERT INTO Events (EventTime, Event, UserX, Relay1Action, Relay2Action, AccessType, Reader) VALUES (?, ?, ?, ?, ?, ?, ?)", t.AddMinutes(minute), code, user, 1, 2, 11, reader)
                  End Sub
        ' Reader 999 has no Readers row and is shown as "999 ?". Nine events are inserted but
        ' seven are listed: code 250 and the one eight days back do not appear.
        add(18, 5, door, 1) : add(20, 200, 999, 2) : add(3, 5, door, 3) : add(7, 5, door, 4)
        add(8, 0, door, 5) : add(13, 5, door, 6) : add(1, 5, door, 7) : add(250, 5, door, 8) : add(18, 5, door, -60 * 24 * 8)
        main.btnReports.PerformClick()
        Dim ev = Function(n As Integer) BELLETIX.My.Resources.ResourceManager.GetString("EventX" & n)
        Dim act = BELLETIX.My.Resources.Activate, open = BELLETIX.My.Resources.Open, card = BELLETIX.My.Resources.Card
        ' Skip(1) drops the time column. An empty field means that event type leaves that column
        ' blank.
        Assert.Equal({
            $"Door|{ev(18)}|U 5|{card}|{act}|{open}",
            $"999 ?|{ev(20)}||{card}|{act}|{open}",
            $"Door|{ev(3)}|||{act}|{open}",
            $"Door|{ev(7)}||{card}||",
            $"Door|{ev(8)}|{BELLETIX.My.Resources.Administrator}|||",
            $"Door|{ev(13)}|U 5|||",
            $"Door|{ev(1)}||||"}, Events(main).Rows.Cast(Of DataRow).Select(Function(x) String.Join("|", x.ItemArray.Skip(1))))
        Assert.Equal(t.AddMinutes(1), Events(main).Rows(0)("EventTime"))
        Dim f = main.MdiChildren.OfType(Of frmReports).Single()
        ' A range from 100 to 90 days ago holds none of the inserted events.
        f.dtpFromDate.Value = Now.Date.AddDays(-100) : f.dtpToDate.Value = Now.Date.AddDays(-90)
        f.btnLoadReport.PerformClick()
        Assert.Equal(0, Events(main).Rows.Count)
        main.Close()
    End Sub

    <Fact>
    Public Sub ReportExportsToXlsxAndPdfAndPrintsTheChosenPages()
        Dim name As String = Nothing
        Dim main = OpenSite(name)
        For i = 1 To 60
            ' Sixty events with code 8, user i and reader 7, which has no Readers row, so it shows
            ' as "7 ?".
            Sql("INSERT INTO Events (EventTime, Event, UserX, Reader) VALUES (?, ?, ?, ?)", Now.Date.AddMinutes(i), 8, i, 7)
        Next
        main.btnReports.PerformClick()
        Dim f = main.MdiChildren.OfType(Of frmReports).Single()
        Dim dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), name)).FullName
        Dim ctl As New PreviewPrintController()
        ' This save dialog lists xlsx as type 2, while in the Holidays test it is type 1. Printing
        ' is limited to page 2.
        Using d As New Dialogs(SaveAs(dir & "/r.xlsx", 2), Dialogs.Press("Cancel"), SaveAs(dir & "/r.pdf"), Dialogs.Press("Cancel"), PrintTo(ctl, "2-2"))
            f.btnExcel.PerformClick()
            f.btnPDF.PerformClick()
            f.btnPrint.PerformClick()
        End Using
        Dim s = New NPOI.XSSF.UserModel.XSSFWorkbook(dir & "/r.xlsx").GetSheetAt(0)
        ' Header row 0 plus the 60 events; row 60 is the last, at minute 60 for user 60.
        Assert.Equal(60, s.LastRowNum)
        Assert.Equal({BELLETIX.My.Resources.TimeX, BELLETIX.My.Resources.Reader, BELLETIX.My.Resources.EventX}, s.GetRow(0).Cells.Take(3).Select(Function(c) c.StringCellValue))
        Assert.Equal("7 ?|" & EventsTranslated(8) & "|U 60", String.Join("|", s.GetRow(60).Cells.Skip(1).Take(3)))
        Assert.Equal(Now.Date.AddMinutes(60), s.GetRow(60).GetCell(0).DateCellValue.Value)
        Dim text = PdfText(dir & "/r.pdf")
        ' The title shows the default range, from seven days back to today.
        Assert.Contains($"{name} {BELLETIX.My.Resources.Report} {Now.AddDays(-7):yy.MM.dd} - {Now:yy.MM.dd}", text)
        Assert.Contains("U 60", text)
        Assert.Equal(1, ctl.GetPreviewPageInfo().Length)
        main.Close()
    End Sub
End Class
