Imports System.IO
Imports BELLETIX
Imports R = BELLETIX.My.Resources.Resources

''' <summary>
''' The site jobs run from MDIMain's toolbar as a user runs them: new, open with the site
''' password, close, delete, site options and access levels, each checked again in the site file
''' after closing and reopening the site. Every test deletes the sites it creates.
''' </summary>
Public Class SiteTests
    Implements IDisposable

    ''' <summary>
    ''' Each name given out by NewName is added here; Dispose deletes the matching site file whether
    ''' or not the test created it.
    ''' </summary>
    Private ReadOnly created As New List(Of String)
    Private ReadOnly main As MDIMain

    Public Sub New()
        BELLETIX.My.MyProject.Application.getOEM()
        main = New MDIMain()
        main.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            ' A test may already have closed the main window; Finally still deletes the site files
            ' if Close throws.
            If Not main.IsDisposed Then main.Close()
        Finally
            For Each n In created
                ' File.Delete does nothing when the file is missing, so names that were never
                ' created are harmless here.
                File.Delete(FileOf(n))
            Next
        End Try
    End Sub

    Private Shared Function FileOf(name As String) As String
        Return SitesFolderSlash & name & ".accdb"
    End Function

    ''' <summary>A new unique site name; the site is deleted when the test ends.</summary>
    Private Function NewName(prefix As String) As String
        ' The prefix plus eight hex digits of a GUID keeps each site name unique across runs.
        Dim name = prefix & Guid.NewGuid.ToString("N").Substring(0, 8)
        created.Add(name)
        Return name
    End Function

    ''' <summary>Creates a site through Sites > New.</summary>
    Private Function NewSite(Optional prefix As String = "Site") As String
        Dim name = NewName(prefix)
        ' The first handler answers the sites list: it presses Add and then closes the list; the
        ' name is then typed into the prompt, and OK dismisses the confirmation.
        Using d As New Dialogs(Sub(f)
                                   Dialogs.Press(R.Add)(f)
                                   f.Close()
                               End Sub, Dialogs.Type(name), Dialogs.Press("OK"))
            main.BtnNewSite.PerformClick()
        End Using
        Assert.True(File.Exists(FileOf(name)))
        Return name
    End Function

    ''' <summary>The number of sites the Open dialog lists (all but the open one).</summary>
    Private Shared Function ListedSites() As Integer
        ' Counts the .accdb files in the sites folder, leaving out BTSistem and the open site;
        ' files left there by earlier runs count too.
        Return Directory.GetFiles(SitesFolder, "*.accdb").Select(Function(f) Path.GetFileNameWithoutExtension(f)).Count(Function(n) n <> "BTSistem" AndAlso n <> SiteName)
    End Function

    ''' <summary>Sites > Open: picks the site in the list (with one site the dialog opens it by
    ''' itself), then answers the login with the password (Nothing: Cancel). Returns the messages.</summary>
    Private Function OpenSite(name As String, password As String) As List(Of String)
        ' Passing Nothing as the password means the login prompt is cancelled instead of answered.
        Dim login As Action(Of Form) = If(password Is Nothing, Dialogs.Press(R.Cancel), Dialogs.Type(password, R.Open))
        Dim pick As Action(Of Form) = Sub(f)
                                          ' The pick handler selects the site in the dialog's
                                          ' first ListBox and presses Open.
                                          Dialogs.Find(Of ListBox)(f).First().SelectedItem = name
                                          Dialogs.Press(R.Open)(f)
                                      End Sub
        ' With exactly one listed site the dialog skips the list, so the pick handler is left out;
        ' otherwise it goes first. The final OK answers a message after the login.
        Using d As New Dialogs(If(ListedSites() = 1, {login, Dialogs.Press("OK")}, {pick, login, Dialogs.Press("OK")}))
            main.BtnOpenSite.PerformClick()
            ' Lets the main window apply the result of the login (label, buttons, tables) before
            ' the caller checks them.
            Application.DoEvents()
            Return d.Messages
        End Using
    End Function

    Private Sub CloseSite()
        main.BtnCloseSite.PerformClick()
        Application.DoEvents()
    End Sub

    Private Shared Function Setting(name As String) As String
        ' Finds the dtSistem row by its key name and returns its Value1 as text; this throws if
        ' the row is missing.
        Return dtSistem.Rows.Find(name)("Value1").ToString
    End Function

    ''' <summary>A value read straight from the open site's file.</summary>
    Private Shared Function InFile(sql As String) As Object
        Using c = dbConnection.CreateCommand()
            c.CommandText = sql
            ' The connection is opened only for this one scalar query and closed in Finally, even
            ' if the query throws.
            dbConnection.Open()
            Try
                Return c.ExecuteScalar()
            Finally
                dbConnection.Close()
            End Try
        End Using
    End Function

    Private Function Child(Of T As Form)() As T
        Application.DoEvents()
        ' The pending events are pumped first so a child that was just opened is in MdiChildren;
        ' Single throws unless exactly one child of that type is open.
        Return main.MdiChildren.OfType(Of T).Single()
    End Function

    ' ---- 1. New site ----------------------------------------------------------------------------

    <Fact>
    Public Sub NewSiteCreatesTheFileWithItsSeedRowsAndRefusesAnExistingName()
        Dim name = NewName("New")
        Using d As New Dialogs(Sub(f)
                                   Dialogs.Press(R.Add)(f)
                                   Dialogs.Press(R.Add)(f)
                                   f.Close()
                               End Sub, Dialogs.Type(name), Dialogs.Press("OK"), Dialogs.Type(name), Dialogs.Press("OK"))
            main.BtnNewSite.PerformClick()
            Assert.True(File.Exists(FileOf(name)))
            ' Only these two messages are kept, so the check covers their order and ignores the
            ' other messages recorded.
            Assert.Equal({R.EventX50001, R.SiteExist}, d.Messages.Where(Function(m) m = R.EventX50001 OrElse m = R.SiteExist))
        End Using

        ' The seed rows, read back through the program's own loaders.
        subSetirajConnectionString(name)
        ' The five loaders run against the new file through the connection string that
        ' subSetirajConnectionString sets for the name; each must return True.
        Assert.True(fnSetdaSistem() AndAlso fnSetdaAccessLevels() AndAlso fnSetdaReaders() AndAlso fnSetdaUsers() AndAlso fnSetdaHolidays())
        Assert.Equal(6, dtSistem.Rows.Count)
        ' Six settings rows are seeded; the password seeded here is the "admin" the later tests
        ' log in with.
        Assert.Equal({"1", "1", "admin", "Detail1", "Detail2", "Detail3"}, {"DatabaseVersion", "DefaultCard", "Password", "Detail1", "Detail2", "Detail3"}.Select(AddressOf Setting))
        Assert.Equal(1, dtAL.Rows.Count)
        ' Unlimited is RedBr 1 with Days 255 (all eight day bits) and Hours 16777215, which is
        ' &HFFFFFF: all 24 hour bits, under the one-bit-per-hour layout the Night shift test
        ' shows.
        Assert.Equal({1, 255, 16777215}, {CInt(dtAL.Rows(0)("RedBr")), CInt(dtAL.Rows(0)("Days")), CInt(dtAL.Rows(0)("Hours"))})
        ' The file itself stores the name "Unlimited", while the form shows the resource text
        ' R.Unlimited.
        Assert.Equal("Unlimited", InFile("SELECT Name FROM AccessLevels WHERE RedBr = 1"))
        Assert.Equal(24, dtHolidays.Rows.Count)
        Assert.Equal(100, dtUsers.Rows.Count)
        Assert.Equal(0, dtReaders.Rows.Count)
        Assert.Equal(0, CInt(InFile("SELECT COUNT(*) FROM Events")))
        ' The globals are cleared so later tests in this class do not find this site's tables
        ' loaded.
        dtSistem = Nothing : dtAL = Nothing : dtReaders = Nothing : dtUsers = Nothing : dtHolidays = Nothing
    End Sub

    ''' <summary>
    ''' The new site is made from the Open dialog's own NewSite button; afterwards it is in the list
    ''' and selected, then opened with "admin".
    ''' </summary>
    <Fact>
    Public Sub NewSiteFromTheOpenDialogIsListedAndOpens()
        ' With two sites the Open dialog shows its list (with one it opens that site by itself).
        NewSite() : NewSite()
        Dim name = NewName("FromOpen")
        Dim listed As Boolean
        Using d As New Dialogs(Sub(f)
                                   Dialogs.Press(R.NewSite)(f)
                                   Dim list = Dialogs.Find(Of ListBox)(f).First()
                                   listed = list.Items.Contains(name) AndAlso name.Equals(list.SelectedItem)
                                   Dialogs.Press(R.Open)(f)
                               End Sub, Dialogs.Type(name), Dialogs.Press("OK"), Dialogs.Type("admin", R.Open))
            main.BtnOpenSite.PerformClick()
            Application.DoEvents()
            Assert.Contains(R.EventX50001, d.Messages)
        End Using
        Assert.True(listed)
        Assert.Equal(name, main.lblCurrentSite.Text)
        ' Loading a hundred users confirms the site that opened is the new one with its seed rows.
        Assert.Equal(100, dtUsers.Rows.Count)
    End Sub

    ' ---- 2. Open site ---------------------------------------------------------------------------

    <Fact>
    Public Sub OpenSiteAsksThePasswordLoadsTheTablesAndEnablesTheSiteButtons()
        ' A second site ensures that at least two are listed, so OpenSite goes through the list
        ' rather than the single-site shortcut.
        NewSite()
        Dim name = NewSite()
        Assert.False(main.btnAL.Enabled)
        Dim messages = OpenSite(name, "admin")
        ' The login prompt is recorded as the site label, the name and the password prompt joined
        ' by "|".
        Assert.Contains(R.Site & ": " & name & "|" & R.Password, messages)
        Assert.Equal(name, main.lblCurrentSite.Text)
        Assert.Equal(name, SiteName)
        Assert.True({main.btnReaders, main.btnAL, main.btnUsers, main.btnHolidays, main.btnSiteSettings, main.btnReports}.All(Function(b) b.Enabled))
        ' While a site is open, Delete and Repository are disabled; the close test shows that both
        ' return once the site is closed.
        Assert.False(main.BtnDeleteSite.Enabled)
        Assert.False(main.btnRepository.Enabled)
        Assert.Equal({6, 1, 0, 100, 24}, {dtSistem, dtAL, dtReaders, dtUsers, dtHolidays}.Select(Function(t) t.Rows.Count))
        Assert.Equal(R.Unlimited, dtAL.Rows.Find(1)("Name"))
    End Sub

    ''' <summary>
    ''' A wrong password leaves no site open and no tables loaded; Cancel records no
    ''' IncorrectPassword message, and Delete stays available because nothing is open.
    ''' </summary>
    <Fact>
    Public Sub OpenSiteRefusesAWrongPasswordAndCancel()
        NewSite()
        Dim name = NewSite()
        Dim messages = OpenSite(name, "wrong")
        Assert.Contains(R.IncorrectPassword, messages)
        Assert.Equal("", main.lblCurrentSite.Text)
        Assert.False(main.btnAL.Enabled)
        Assert.Null(dtAL)

        messages = OpenSite(name, Nothing)
        Assert.DoesNotContain(R.IncorrectPassword, messages)
        Assert.Equal("", main.lblCurrentSite.Text)
        Assert.False(main.btnAL.Enabled)
        Assert.True(main.BtnDeleteSite.Enabled)
    End Sub

    ' ---- 3. Close site --------------------------------------------------------------------------

    <Fact>
    Public Sub CloseSiteClosesTheChildWindowsAndTheConnection()
        NewSite()
        Dim name = NewSite()
        OpenSite(name, "admin")
        ' Two MDI children are opened, so the close has more than one window to take down.
        main.btnAL.PerformClick()
        main.btnSiteSettings.PerformClick()
        Application.DoEvents()
        Assert.Equal(2, main.MdiChildren.Length)
        CloseSite()
        Assert.Empty(main.MdiChildren)
        ' Closing a site closes the shared connection and clears the global tables and SiteName,
        ' which is why later openings start from Nothing.
        Assert.Equal(ConnectionState.Closed, dbConnection.State)
        Assert.Null(dtSistem)
        Assert.Null(dtAL)
        Assert.Equal("", main.lblCurrentSite.Text)
        Assert.Equal("", SiteName)
        Assert.False({main.btnReaders, main.btnAL, main.btnUsers, main.btnHolidays, main.btnSiteSettings, main.btnReports}.Any(Function(b) b.Enabled))
        Assert.True(main.BtnDeleteSite.Enabled)
        Assert.True(main.btnRepository.Enabled)
    End Sub

    ' ---- 4. Delete site -------------------------------------------------------------------------

    <Fact>
    Public Sub DeleteSiteListsTheSitesAsksAndDeletesTheFile()
        Dim keep = NewSite()
        Dim name = NewSite()
        Dim listed As String() = Nothing
        ' The handler copies the list before choosing, so the test can check that both sites were
        ' offered; Yes then answers the confirmation.
        Using d As New Dialogs(Sub(f)
                                   Dim list = Dialogs.Find(Of ListBox)(f).First()
                                   listed = list.Items.Cast(Of String).ToArray()
                                   list.SelectedItem = name
                                   Dialogs.Press(R.Delete)(f)
                                   f.Close()
                               End Sub, Dialogs.Press("Yes"))
            main.BtnDeleteSite.PerformClick()
            Assert.Contains(R.DeleteSite & " " & name & "?", d.Messages)
        End Using
        Assert.Contains(name, listed)
        Assert.Contains(keep, listed)
        Assert.False(File.Exists(FileOf(name)))
        Assert.True(File.Exists(FileOf(keep)))
    End Sub

    <Fact>
    Public Sub DeleteSiteIsNotOfferedWhileASiteIsOpenAndNoKeepsTheFile()
        ' Delete is checked as disabled while the site is open; once it is closed, answering No to
        ' the confirmation keeps the file.
        NewSite()
        Dim name = NewSite()
        OpenSite(name, "admin")
        Assert.False(main.BtnDeleteSite.Enabled)
        CloseSite()
        Using d As New Dialogs(Sub(f)
                                   Dialogs.Find(Of ListBox)(f).First().SelectedItem = name
                                   Dialogs.Press(R.Delete)(f)
                                   f.Close()
                               End Sub, Dialogs.Press("No"))
            main.BtnDeleteSite.PerformClick()
        End Using
        Assert.True(File.Exists(FileOf(name)))
    End Sub

    ' ---- 5. Site options ------------------------------------------------------------------------

    <Fact>
    Public Sub SiteOptionsSaveTheCardTypeAndDetailNames()
        NewSite()
        Dim name = NewSite()
        OpenSite(name, "admin")
        main.btnSiteSettings.PerformClick()
        Dim opt = Child(Of frmSiteOptions)()
        ' A new site starts with DefaultCard "1" shown as EM4100; after choosing HID and saving,
        ' the reopened file holds "2".
        Assert.True(opt.rbEM4100.Checked)
        Assert.Equal("Detail1", opt.txtUserDetail1.Text)
        opt.rbHID.Checked = True
        opt.txtUserDetail1.Text = "Department"
        opt.txtUserDetail2.Text = "Phone"
        opt.txtUserDetail3.Text = "Car plate"
        opt.btnSave.PerformClick()
        CloseSite()

        OpenSite(name, "admin")
        Assert.Equal({"2", "Department", "Phone", "Car plate"}, {"DefaultCard", "Detail1", "Detail2", "Detail3"}.Select(AddressOf Setting))
        main.btnSiteSettings.PerformClick()
        opt = Child(Of frmSiteOptions)()
        Assert.True(opt.rbHID.Checked)
        Assert.Equal({"Department", "Phone", "Car plate"}, {opt.txtUserDetail1.Text, opt.txtUserDetail2.Text, opt.txtUserDetail3.Text})
    End Sub

    ''' <summary>
    ''' Fills the old, new and confirm boxes of the change-password form and presses its button;
    ''' each call answers one opening of that form.
    ''' </summary>
    Private Shared Function ChangePassword(old As String, [new] As String, confirm As String) As Action(Of Form)
        Return Sub(f)
                   Dim k = DirectCast(f, frmChangePairingKey)
                   k.txtPasswordSite.Text = old
                   k.txtPasswordSiteNew.Text = [new]
                   k.txtPasswordSiteConfirm.Text = confirm
                   Dialogs.Press(R.ChangeSiteLoginPassword)(f)
               End Sub
    End Function

    <Fact>
    Public Sub ChangePasswordChecksTheOldOneAndTheConfirmationAndTheNextOpenAsksTheNewOne()
        NewSite()
        Dim name = NewSite()
        OpenSite(name, "admin")
        main.btnSiteSettings.PerformClick()
        Dim opt = Child(Of frmSiteOptions)()
        ' Three tries in order: a wrong old password gives IncorrectPassword, a mismatched
        ' confirmation gives NewPasswordNoMatch, and the correct one gives PasswordChanged; each
        ' message is dismissed with OK.
        Using d As New Dialogs(ChangePassword("nimda", "secret", "secret"), Dialogs.Press("OK"),
                               ChangePassword("admin", "secret", "secrets"), Dialogs.Press("OK"),
                               ChangePassword("admin", "secret", "secret"), Dialogs.Press("OK"))
            opt.btnChangePassword.PerformClick()
            opt.btnChangePassword.PerformClick()
            ' After the two refused tries the stored password is still "admin".
            Assert.Equal("admin", Setting("Password"))
            opt.btnChangePassword.PerformClick()
            Application.DoEvents()
            ' The options window stays open as the same instance after the change.
            Assert.Same(opt, Child(Of frmSiteOptions)())
            Assert.Equal({R.IncorrectPassword, R.NewPasswordNoMatch, R.PasswordChanged},
                         d.Messages.Where(Function(m) {R.IncorrectPassword, R.NewPasswordNoMatch, R.PasswordChanged}.Contains(m)))
        End Using
        CloseSite()

        ' After reopening, the old password is refused and only the new one opens the site.
        Assert.Contains(R.IncorrectPassword, OpenSite(name, "admin"))
        Assert.Equal("", main.lblCurrentSite.Text)
        OpenSite(name, "secret")
        Assert.Equal(name, main.lblCurrentSite.Text)
        Assert.Equal("secret", Setting("Password"))
    End Sub

    ' ---- 6. Access levels -----------------------------------------------------------------------

    ''' <summary>A site with two readers (added through the readers adapter), open.</summary>
    Private Function SiteWithReaders() As String
        NewSite()
        Dim name = NewSite()
        OpenSite(name, "admin")
        For Each n In {"Front door", "Back door"}
            Dim r = dtReaders.NewRow()
            ' The RedBr given here is not relied on: after reopening, the readers' ids are read
            ' from dtReaders by name.
            r("RedBr") = 0
            r("Name") = n
            r("RType") = 70 : r("Relay1") = 3 : r("Relay2") = 3 : r("CardWiegand") = 2 : r("KeypadWiegand") = 4
            r("BackLight") = True : r("Buzzer") = True
            r("Relay1Name") = "Relay 1" : r("Relay2Name") = "Relay 2" : r("Serial") = "" : r("PairingKey") = "12345678" : r("BluetoothPassword") = "00000000" : r("AutoOpen") = ""
            dtReaders.Rows.Add(r)
            ' Each reader is written to the file right away through its adapter, and the close and
            ' reopen below confirm that both rows are stored.
            subDatabaseUpdate(dtReaders, daReaders)
        Next
        CloseSite()
        OpenSite(name, "admin")
        Assert.Equal(2, dtReaders.Rows.Count)
        Return name
    End Function

    Private Function OpenAL() As frmAL
        main.btnAL.PerformClick()
        Return Child(Of frmAL)()
    End Function

    Private Shared Function GridNames(al As frmAL) As String()
        Return al.dgvAL.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(al.colALName.Index).Value.ToString).ToArray()
    End Function

    ''' <summary>Clicks the access level's row in the list.</summary>
    Private Shared Sub SelectAL(al As frmAL, name As String)
        Dim row = al.dgvAL.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Cells(al.colALName.Index).Value.ToString = name)
        ' Making a cell current in the level's row selects it as a click would; DoEvents lets the
        ' form load that level into its fields.
        al.dgvAL.CurrentCell = row.Cells(al.colALName.Index)
        Application.DoEvents()
    End Sub

    Private Shared Function Reader(al As frmAL, name As String) As DataGridViewRow
        Return al.dgvReaders.Rows.Cast(Of DataGridViewRow).Single(Function(r) r.Cells(al.colReaderName.Index).Value.ToString = name)
    End Function

    Private Shared Function AddAL(al As frmAL, name As String) As List(Of String)
        ' The typed name answers the add prompt, and OK answers the message that may follow, which
        ' AccessLevelNamesMustBeUnique reads.
        Using d As New Dialogs(Dialogs.Type(name), Dialogs.Press("OK"))
            al.btnAdd.PerformClick()
            Application.DoEvents()
            Return d.Messages
        End Using
    End Function

    <Fact>
    Public Sub AccessLevelAddEditSaveIsInTheFileAfterReopening()
        Dim name = SiteWithReaders()
        Dim al = OpenAL()
        ' A new site lists only Unlimited, and Delete is disabled for it.
        Assert.Equal({R.Unlimited}, GridNames(al))
        Assert.False(al.btnDelete.Enabled)

        AddAL(al, "Night")
        Assert.Equal({R.Unlimited, "Night"}, GridNames(al))
        Assert.Equal("Night", al.txtName.Text)
        Assert.True(al.btnDelete.Enabled)
        Dim redBr = CInt(dtAL.Select("Name = 'Night'").Single()("RedBr"))
        ' The first added level gets RedBr 2, the next after Unlimited's 1; that id is used to
        ' find the row again after reopening.
        Assert.Equal(2, redBr)

        ' Edit the new level: name; Monday to Friday; 08:00-12:00 and 13:00-17:00; relay 1 of the
        ' front door and both relays of the back door.
        al.txtName.Text = "Night shift"
        ' All days are cleared first, so only CheckDay2 to CheckDay6 end up set.
        al.btnClearAllDays.PerformClick()
        For Each cb In {al.CheckDay2, al.CheckDay3, al.CheckDay4, al.CheckDay5, al.CheckDay6}
            cb.Checked = True
        Next
        al.CheckBoxEnableHours1.Checked = True
        ' The From list shows index 8 as "08:00" and the To list shows index 11 as "12:00", as the
        ' check after reopening confirms; 13 and 16 give 13:00 to 17:00.
        al.ComboBoxFrom1.SelectedIndex = 8
        al.ComboBoxTo1.SelectedIndex = 11
        al.CheckBoxEnableHours2.Checked = True
        al.ComboBoxFrom2.SelectedIndex = 13
        al.ComboBoxTo2.SelectedIndex = 16
        For Each cb In {al.CheckBoxEnableHours3, al.CheckBoxEnableHours4, al.CheckBoxEnableHours5, al.CheckBoxEnableHours6, al.CheckBoxEnableHours7}
            cb.Checked = False
        Next
        Reader(al, "Front door").Cells(al.colRelay1.Index).Value = True
        Reader(al, "Front door").Cells(al.colRelay2.Index).Value = False
        Reader(al, "Back door").Cells(al.colRelay1.Index).Value = True
        ' The last relay is ticked as a click does it: the cell is left in edit mode, dirty.
        Dim cell = Reader(al, "Back door").Cells(al.colRelay2.Index)
        ' BeginEdit, setting the editing value and marking the cell dirty leave an uncommitted
        ' edit, so Save must commit it before reading the grid.
        al.dgvReaders.CurrentCell = cell
        al.dgvReaders.BeginEdit(False)
        DirectCast(cell, IDataGridViewEditingCell).EditingCellFormattedValue = True
        al.dgvReaders.NotifyCurrentCellDirty(True)
        al.btnSave.PerformClick()
        Assert.Equal({R.Unlimited, "Night shift"}, GridNames(al))
        CloseSite()

        OpenSite(name, "admin")
        Dim row = dtAL.Rows.Find(redBr)
        Assert.Equal("Night shift", row("Name"))
        ' Days has one bit per day box: CheckDay2 to CheckDay6 are bits 1 to 5, so 2+4+8+16+32 =
        ' 62, with CheckDay1's bit 0 clear.
        Assert.Equal(CByte(2 + 4 + 8 + 16 + 32), row("Days"))
        ' Hours has bit h for hour h: 08:00 to 12:00 sets bits 8 to 11 (&HF00), and 13:00 to 17:00
        ' sets bits 13 to 16 (&H1E000), so together &H1EF00.
        Assert.Equal(&HF00 Or &H1E000, CInt(row("Hours")))
        Dim frontId = dtReaders.Select("Name = 'Front door'").Single()("RedBr").ToString
        Dim backId = dtReaders.Select("Name = 'Back door'").Single()("RedBr").ToString
        ' Readers are stored as "id|value" pairs joined by commas, in the order front door, then
        ' back door.
        Assert.Equal(frontId & "|21," & backId & "|63", row("Readers"))
        Assert.Equal("Unlimited", InFile("SELECT Name FROM AccessLevels WHERE RedBr = 1"))

        ' The form shows it back as saved.
        al = OpenAL()
        SelectAL(al, "Night shift")
        Assert.Equal("Night shift", al.txtName.Text)
        Assert.Equal({False, True, True, True, True, True, False, False}, {al.CheckDay1, al.CheckDay2, al.CheckDay3, al.CheckDay4, al.CheckDay5, al.CheckDay6, al.CheckDay7, al.CheckDay8}.Select(Function(c) c.Checked))
        Assert.Equal({True, True, False}, {al.CheckBoxEnableHours1.Checked, al.CheckBoxEnableHours2.Checked, al.CheckBoxEnableHours3.Checked})
        Assert.Equal({"08:00", "12:00", "13:00", "17:00"}, {al.ComboBoxFrom1.Text, al.ComboBoxTo1.Text, al.ComboBoxFrom2.Text, al.ComboBoxTo2.Text})
        ' The relay cells are read back as booleans to match the ticks made before Save.
        Assert.Equal({True, False, True, True}, {Reader(al, "Front door").Cells(al.colRelay1.Index).Value, Reader(al, "Front door").Cells(al.colRelay2.Index).Value,
                                                 Reader(al, "Back door").Cells(al.colRelay1.Index).Value, Reader(al, "Back door").Cells(al.colRelay2.Index).Value}.Select(Function(v) CBool(v)))
    End Sub

    <Fact>
    Public Sub AccessLevelNamesMustBeUnique()
        SiteWithReaders()
        Dim al = OpenAL()
        AddAL(al, "Day")
        AddAL(al, "Night")
        ' The third add repeats "Day" and is refused, leaving three rows: Unlimited, Day and
        ' Night.
        Assert.Contains(R.ALNameExists, AddAL(al, "Day"))
        Assert.Equal(3, dtAL.Rows.Count)

        ' Renaming Night to Day is refused and the name is put back.
        SelectAL(al, "Night")
        ' Renaming Night to Day is refused on Save, and the field is restored to "Night".
        al.txtName.Text = "Day"
        Using d As New Dialogs(Dialogs.Press("OK"))
            al.btnSave.PerformClick()
            Application.DoEvents()
            Assert.Contains(R.ALNameExists, d.Messages)
        End Using
        Assert.Equal("Night", al.txtName.Text)
        Assert.Equal({R.Unlimited, "Day", "Night"}, GridNames(al))
        Assert.Equal(1, dtAL.Select("Name = 'Day'").Length)
    End Sub

    <Fact>
    Public Sub AccessLevelDeleteRemovesItFromTheFileButNotUnlimited()
        Dim name = SiteWithReaders()
        Dim al = OpenAL()
        AddAL(al, "Day")
        AddAL(al, "Visitors")
        AddAL(al, "Guests")
        ' Each deletion is confirmed with Yes, and the question asked names the level.
        For Each n In {"Day", "Guests"}
            SelectAL(al, n)
            Using d As New Dialogs(Dialogs.Press("Yes"))
                al.btnDelete.PerformClick()
                Application.DoEvents()
                Assert.Contains(R.DeleteAL & " " & n & "?", d.Messages)
            End Using
        Next
        Assert.Equal({R.Unlimited, "Visitors"}, GridNames(al))
        ' After the last deletion the form shows Unlimited.
        Assert.Equal(R.Unlimited, al.txtName.Text)

        ' A level that users still have is kept.
        SelectAL(al, "Visitors")
        ' User 1 is given Visitors only in memory, so the delete is refused with a count of one
        ' user; RejectChanges then undoes that change so it is never saved.
        dtUsers.Rows.Find(1)("AL") = dtAL.Select("Name = 'Visitors'").Single()("RedBr")
        Using d As New Dialogs(Dialogs.Press("OK"))
            al.btnDelete.PerformClick()
            Application.DoEvents()
            Assert.Contains(R.ALCannotBeDeleted & vbCrLf & vbCrLf & R.UsersInAL & ": 1", d.Messages)
        End Using
        dtUsers.RejectChanges()
        Assert.Equal({R.Unlimited, "Visitors"}, GridNames(al))

        ' Unlimited: shown read-only; Delete and Save leave it as it is.
        SelectAL(al, R.Unlimited)
        Assert.False(al.btnDelete.Enabled)
        Assert.False(al.txtName.Enabled)
        ' A Dialogs with no answers records nothing, so the empty list shows that Delete and Save
        ' on Unlimited raise no message.
        Using d As New Dialogs()
            al.btnDelete.PerformClick()
            al.btnSave.PerformClick()
            Application.DoEvents()
            Assert.Empty(d.Messages)
        End Using
        CloseSite()

        OpenSite(name, "admin")
        ' After reopening, only Unlimited and Visitors remain in the file, and Unlimited keeps its
        ' seed Days, Hours and empty Readers.
        Assert.Equal({"Unlimited", "Visitors"}, dtAL.Select().Select(Function(r) r("Name").ToString))
        Assert.Equal({255, 16777215}, {CInt(dtAL.Rows.Find(1)("Days")), CInt(dtAL.Rows.Find(1)("Hours"))})
        Assert.Equal("", dtAL.Rows.Find(1)("Readers").ToString)
    End Sub
End Class
