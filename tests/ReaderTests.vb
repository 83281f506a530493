Imports System.IO
Imports System.Reflection
Imports BELLETIX
Imports BELLETIX.My.Resources
Imports BioBlueStandIn

''' <summary>frmReaders' jobs on a new site with stand-in BioBLUE readers in range.</summary>
Public Class ReaderTests
    Implements IDisposable

    ''' <summary>
    ''' The main window every test drives; Start creates and shows it, Reopen clicks its site
    ''' buttons, and Dispose closes it at the end of each test.
    ''' </summary>
    Private main As MDIMain
    Private frm As frmReaders
    ''' <summary>
    ''' Name of the site Start creates. Reopen loads it by this name, so it must be set before the
    ''' first Reopen.
    ''' </summary>
    Private site As String
    ''' <summary>
    ''' Answer that only closes a dialog. Its message is still recorded, so queues use it for
    ''' dialogs whose text is checked but whose content needs no input.
    ''' </summary>
    Private Shared ReadOnly Closes As Action(Of Form) = Sub(f) f.Close()

    ''' <summary>A new site, its Readers window and a stand-in reader in range, added there as "Door".</summary>
    Private Function Start() As StandInReader
        ' The steps run in this order because Reopen clicks buttons on the shown main window and
        ' finds the Readers window among its MDI children. The reader is added only after that
        ' window exists.
        BELLETIX.My.MyProject.Application.getOEM()
        main = New MDIMain()
        main.Show()
        ' "R" plus the first 8 hex digits of a new GUID gives each test its own 9-character site
        ' name, so tests never share a site file.
        site = "R" & Guid.NewGuid.ToString("N").Substring(0, 8)
        ' With no answers queued, every dialog the site creation opens is closed and its text
        ' recorded, but nothing checks it.
        Using New Dialogs()
            CreateNewAccessSite(site)
        End Using
        Reopen()
        ' "A" plus 11 upper-case hex digits makes a 12-character serial, the same length as the
        ' out-of-range "ABCDEF012345" used later.
        Dim r = InRange("A" & Guid.NewGuid.ToString("N").Substring(0, 11).ToUpper)
        ' The single answer fills the frmNewReader dialog that btnAdd opens. Any further dialog is
        ' closed.
        Using New Dialogs(NewReader("Door", r.Serial))
            frm.btnAdd.PerformClick()
        End Using
        Return r
    End Function

    Private Shared Function InRange(serial As String) As StandInReader
        ' Tests must not act before the program sees the reader. This waits until its address
        ' appears in listWatchedReaders and fails the test after WaitFor's default 30 seconds.
        Dim r = StandInReaders.Add(serial)
        Assert.True(WaitFor(Function() listWatchedReaders.Contains(r.Address)))
        Return r
    End Function

    ''' <summary>Opens the site as MDIMain does (closing it first) and its Readers window.</summary>
    Private Sub Reopen()
        ' Closing the open site first means the tables loaded below come from the site file, so
        ' tests that reopen after saving see only what was stored.
        main.BtnCloseSite.PerformClick()
        subSetirajConnectionString(site)
        ' AndAlso stops at the first loader that returns False, and the assertion then fails
        ' without running the rest.
        Assert.True(fnSetdaSistem() AndAlso fnSetdaAccessLevels() AndAlso fnSetdaReaders() AndAlso fnSetdaUsers() AndAlso fnSetdaHolidays())
        SiteName = site
        main.subEnabeSiteButtons(True)
        main.btnReaders.PerformClick()
        ' Single throws unless exactly one Readers window is open, so a window left over after the
        ' close would fail here.
        frm = main.MdiChildren.OfType(Of frmReaders).Single
    End Sub

    Private Shared Function NewReader(name As String, serial As String) As Action(Of Form)
        ' Fills all four fields of frmNewReader and saves, so the dialog closes without any
        ' validation message.
        Return Sub(f)
                   Dim n = DirectCast(f, frmNewReader)
                   n.txtReaderName.Text = name
                   n.txtReaderSerial.Text = serial
                   n.txtPairingKey.Text = "12345678"
                   n.txtPassword.Text = "00000000"
                   n.btnSave.PerformClick()
               End Sub
    End Function

    Private Shared Function WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 30) As Boolean
        ' Polls about every 10 ms. DoEvents pumps the UI thread, so Dialogs' timer ticks, its
        ' BeginInvoke answers and the window's own updates keep running while a test waits.
        Dim deadline = Now.AddSeconds(seconds)
        While Not condition() AndAlso Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        ' The condition is checked once more after the loop, so one that became true right at the
        ' deadline still counts.
        Return condition()
    End Function

    ''' <summary>Clicks a button of frmReaders, answers its dialogs, and waits until the job is done; returns the dialogs' messages.</summary>
    Private Function Click(b As Button, ParamArray answers() As Action(Of Form)) As List(Of String)
        ' Dialogs.Dispose only stops the timer, so the Messages list returned below stays readable
        ' after the Using block ends.
        Using d As New Dialogs(answers)
            Assert.True(b.Enabled)
            b.PerformClick()
            ' The job is done when the cursor is back to Default and there is one more message
            ' than answers. Each answered dialog records one message and the job's result adds the
            ' last. With one answer, for example, it waits for two messages.
            Assert.True(WaitFor(Function() frm.Cursor Is Cursors.Default AndAlso d.Messages.Count > answers.Length))
            Return d.Messages
        End Using
    End Function

    Private Shared Function Res(name As String) As String
        ' Looks up a resource string by name, for messages that have no typed property, such as
        ' "BLEError3" or "Month" plus a number.
        Return BELLETIX.My.Resources.ResourceManager.GetString(name)
    End Function

    Private Shared Sub Raise(c As Control, method As String, e As EventArgs)
        ' Calls a control's non-public On… method through reflection, picking the overload by the
        ' runtime type of e. The control's handlers then run as if the event had really happened.
        c.GetType.GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType}, Nothing).Invoke(c, {e})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' main is Nothing when a test fails before Start shows it; the null-conditional call keeps
        ' Dispose from throwing then.
        main?.Close()
    End Sub

    <Fact>
    Public Sub ScannerAndDoorButtonsFollowTheReadersInRange()
        Dim r = Start()
        main.btnScan.PerformClick()
        Dim grid = main.MdiChildren.OfType(Of frmScannedReaders).Single.dgvReaders
        ' The watcher raises its events on its own thread; the grid is written on the window's.
        Dim offThread = False
        ' Records whether any cell change arrived on a thread other than the grid's. The test's
        ' last assertion requires that none did.
        AddHandler grid.CellValueChanged, Sub(s, e) offThread = offThread OrElse grid.InvokeRequired
        ' A function rather than a stored row, so each poll looks the row up again by serial in
        ' column 0.
        Dim row = Function() grid.Rows.Cast(Of DataGridViewRow).FirstOrDefault(Function(x) x.Cells(0).Value.ToString = r.Serial)
        ' "-60".Equals is False while the cell's Value is still Nothing, so the wait does not
        ' throw before column 4 is filled.
        Assert.True(WaitFor(Function() row() IsNot Nothing AndAlso "-60".Equals(row().Cells(4).Value)))
        ' Column 1 holds the name the reader got in this site and column 2 the in-range flag. Both
        ' are compared as text.
        Assert.Equal({"Door", "True"}, {row().Cells(1).Value.ToString, row().Cells(2).Value.ToString})
        Assert.True(frm.flpBLEButtons.Enabled AndAlso frm.btnActivateDoor1.Enabled)
        ' Taking the reader out of range must clear the row's flag and disable the BLE button
        ' panel. Putting it back must enable them again.
        StandInReaders.Remove(r.Serial)
        Assert.True(WaitFor(Function() row() IsNot Nothing AndAlso Not CBool(row().Cells(2).Value) AndAlso Not frm.flpBLEButtons.Enabled AndAlso Not frm.btnActivateDoor2.Enabled))
        InRange(r.Serial)
        Assert.True(WaitFor(Function() frm.flpBLEButtons.Enabled AndAlso frm.btnActivateDoor1.Enabled))
        Assert.False(offThread)
    End Sub

    <Fact>
    Public Sub AddReaderChecksItsInputsAndScanFillsTheSerial()
        Start()
        ' The leading "0" keeps this serial apart from Start's "A" reader, so the scan list holds
        ' two readers.
        Dim r = InRange("0" & Guid.NewGuid.ToString("N").Substring(0, 11).ToUpper)
        ' Runs on the scanned-readers window: it clicks the select cell of the row with this
        ' serial, or closes the window if the row is not there yet.
        Dim pick As Action(Of Form) = Sub(f)
                                          Dim s = DirectCast(f, frmScannedReaders)
                                          Dim found = s.dgvReaders.Rows.Cast(Of DataGridViewRow).FirstOrDefault(Function(x) x.Cells(0).Value.ToString = r.Serial)
                                          If found Is Nothing Then f.Close() : Return
                                          ' Invoked through reflection because DataGridView has no
                                          ' public way to raise a cell content click.
                                          GetType(DataGridView).GetMethod("OnCellContentClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(s.dgvReaders, {New DataGridViewCellEventArgs(s.colSelect.Index, found.Index)})
                                      End Sub
        ' Each save that fails opens one message box. The saves run in this order: empty name, the
        ' name "Door" already taken by Start, serial "123", no pairing key, and no password. The
        ' scan in between fills the serial.
        Dim fill As Action(Of Form) = Sub(f)
                                          Dim n = DirectCast(f, frmNewReader)
                                          n.btnSave.PerformClick()
                                          n.txtReaderName.Text = "Door"
                                          n.btnSave.PerformClick()
                                          n.txtReaderName.Text = "Gate"
                                          n.txtReaderSerial.Text = "123"
                                          n.btnSave.PerformClick()
                                          n.btnAvailableReaders.PerformClick()
                                          n.btnSave.PerformClick()
                                          n.txtPairingKey.Text = "12345678"
                                          n.btnSave.PerformClick()
                                          n.txtPassword.Text = "00000000"
                                          n.btnSave.PerformClick()
                                      End Sub
        ' Queue positions match the order the dialogs open: 0 is the new-reader dialog, 1 to 3 are
        ' name and serial errors, 4 is the scan window, and 5 and 6 are key and password errors.
        ' Messages 0 and 4 are label texts of windows and are not compared.
        Using d As New Dialogs(fill, Closes, Closes, Closes, pick, Closes, Closes)
            frm.btnAdd.PerformClick()
            ' btnAdd's click returns only after the modal new-reader dialog has closed, so all
            ' seven messages are recorded by now.
            Assert.Equal({EnterReaderName, ReaderNameExists, InvalidSerialNumber, InvalidPairingKey, InvalidPassword}, {d.Messages(1), d.Messages(2), d.Messages(3), d.Messages(5), d.Messages(6)})
        End Using
        ' The serial comes from the picked scan row, not from anything typed.
        Assert.Equal({"Gate", r.Serial}, {frm.txtReaderName.Text, frm.rowReader("Serial").ToString})
        ' A save that fails (the site file is no site) is shown and stays pending; the next save stores it.
        Dim file = SitesFolderSlash & site & ".accdb"
        ' The site file is kept as .bak and replaced by an empty file, so the next save fails.
        IO.File.Move(file, file & ".bak")
        IO.File.WriteAllBytes(file, {})
        ' "B" plus the rest of r's serial makes a different serial of the same length.
        Using d As New Dialogs(NewReader("Lift", "B" & r.Serial.Substring(1)))
            frm.btnAdd.PerformClick()
            ' The failure message begins with the name of the method that failed.
            Assert.StartsWith("subDatabaseUpdate", d.Messages.Last)
        End Using
        ' Restores the real site file before retrying. The reader added while saving failed is
        ' still pending and is stored by this save.
        IO.File.Delete(file)
        IO.File.Move(file & ".bak", file)
        Using New Dialogs()
            frm.btnSave.PerformClick()
        End Using
        Reopen()
        ' Reopening reads the file, so all three readers, in this order, were really stored.
        Assert.Equal({"Door", "Gate", "Lift"}, dtReaders.Rows.Cast(Of DataRow).Select(Function(x) x("Name").ToString))
    End Sub

    <Fact>
    Public Sub EditSaveShowPasswordCloseAndDeleteReachTheSiteFile()
        Start()
        ' The relay-time box is searched for by name through all nested controls.
        Dim relayTime = DirectCast(frm.Controls.Find("txtRelayTime1", True).Single, TextBox)
        frm.txtReaderName.Text = "Front"
        ' Set as a Byte, the same type the detect test compares SelectedValue with.
        frm.ComboReaderType.SelectedValue = CByte(71)
        frm.CheckBacklight.Checked = False
        relayTime.Text = "7"
        frm.txtRelay2Name.Text = "Garage"
        frm.ComboCardWiegand.SelectedValue = CByte(5)
        ' 08:30 with CheckDay2 appears as the "8,30,0,0,2,…" value stored in AutoOpen below.
        frm.dtpAutoOpen1.Value = Today.AddHours(8).AddMinutes(30)
        frm.CheckDay2.Checked = True
        frm.btnSave.PerformClick()
        ' "!" is not allowed in the pairing key; Handled being True shows the keypress was
        ' dropped.
        Dim key As New KeyPressEventArgs("!"c)
        Raise(frm.txtPairingKey, "OnKeyPress", key)
        Assert.True(key.Handled)
        frm.txtPairingKey.Text = "123"
        relayTime.Text = "0"
        ' Leaving the fields with bad values shows only the pairing-key message. Both fields then
        ' go back to their saved values, "12345678" and "7".
        Using d As New Dialogs()
            Raise(frm.txtPairingKey, "OnLeave", EventArgs.Empty)
            Raise(relayTime, "OnLeave", EventArgs.Empty)
            Assert.Equal({PairingKeyInvalid}, d.Messages)
        End Using
        Assert.Equal({"12345678", "7"}, {frm.txtPairingKey.Text, relayTime.Text})
        Dim shown As String() = Nothing
        ' Records the texts of every text box in the show-password dialog before closing it.
        Using New Dialogs(Sub(f)
                              shown = Dialogs.Find(Of TextBox)(f).Select(Function(t) t.Text).ToArray
                              f.Close()
                          End Sub)
            frm.btnShowPassword.PerformClick()
        End Using
        Assert.Equal({"12345678", "00000000"}, shown)
        ' Starts a grid edit that is never ended. Closing must still store "Back", and with no
        ' Dialogs here a prompt would stop the test.
        frm.dgvReaders.CurrentCell = frm.dgvReaders(frm.colReaderName.Index, 0)
        frm.dgvReaders.BeginEdit(True)
        frm.dgvReaders.EditingControl.Text = "Back"
        frm.btnClose.PerformClick()
        Reopen()
        Dim row = dtReaders.Rows(0)
        ' AutoOpen is stored as ten comma-separated numbers.
        Assert.Equal({"Back", "71", "False", "7", "Garage", "5", "8,30,0,0,2,0,0,0,0,0"},
                     {row("Name"), row("RType"), row("BackLight"), row("Relay1"), row("Relay2Name"), row("CardWiegand"), row("AutoOpen")}.Select(Function(x) x.ToString))
        ' The delete asks for confirmation, answered Yes, and the row is gone after reopening.
        Using New Dialogs(Dialogs.Press("Yes"))
            frm.btnDelete.PerformClick()
        End Using
        Reopen()
        Assert.Equal(0, dtReaders.Rows.Count)
    End Sub

    <Fact>
    Public Sub DetectReaderTypeSetsTheTypeTheReaderReports()
        Dim r = Start()
        ' The reader now reports type 71. The first detection reports a mismatch and sets the
        ' combo, and the second then matches.
        r.ReaderType = 71
        Assert.Equal({ReaderNotMatchType}, Click(frm.btnDetectReaderType))
        Assert.Equal(CByte(71), frm.ComboReaderType.SelectedValue)
        Assert.Equal({ReaderMatchType}, Click(frm.btnDetectReaderType))
    End Sub

    <Fact>
    Public Sub RelaysActivateKeepUnlockedAndLock()
        Dim r = Start()
        frm.TabControl1.SelectedTab = frm.TabRelay1
        Assert.Equal({RelayActivated}, Click(frm.btnActivateDoor1))
        Assert.Equal(StandInRelayState.Pulsed, r.RelayState(1))
        frm.TabControl1.SelectedTab = frm.TabRelay2
        Assert.Equal({RelayActivated}, Click(frm.btnKeepUnlock2))
        Assert.Equal(StandInRelayState.HeldOn, r.RelayState(2))
        Assert.Equal({RelayDeactivated}, Click(frm.btnLockDoor2))
        Assert.Equal(StandInRelayState.HeldOff, r.RelayState(2))
        ' Each relay command is logged as an AccessGranted event. The relay 1 and relay 2 actions
        ' per click are pulse on 1 "1 0", keep unlocked on 2 "0 2", and lock 2 "0 3".
        Assert.Equal({"1 0", "0 2", "0 3"}, r.Events.Where(Function(x) x.Code = StandInEventCode.AccessGranted).Select(Function(x) x.Relay1Action & " " & x.Relay2Action))
    End Sub

    <Fact>
    Public Sub RelayErrorsNotOnlineWrongPasswordWrongKeyNoReply()
        Dim r = Start()
        frm.TabControl1.SelectedTab = frm.TabRelay1
        frm.txtPassword.Text = "11111111"
        Dim wrongPassword = Click(frm.btnActivateDoor1)
        frm.txtPassword.Text = "00000000"
        frm.txtPairingKey.Text = "87654321"
        Dim wrongKey = Click(frm.btnActivateDoor1)
        frm.txtPairingKey.Text = "12345678"
        r.Answers = False
        Dim noReply = Click(frm.btnActivateDoor1)
        frm.txtReaderSerial.Text = "ABCDEF012345"
        ' A wrong password and a wrong pairing key give the same message.
        Assert.Equal({Res("BLEError3"), Res("BLEError3"), Res("BLEError14"), ReaderNotOnline}, wrongPassword.Concat(wrongKey).Concat(noReply).Concat(Click(frm.btnActivateDoor1)))
        ' With no serial, every listed job reports not online, and relay 1 was never switched by
        ' any attempt.
        frm.txtReaderSerial.Text = ""
        frm.TabControl1.SelectedTab = frm.tabBasic
        For Each b In {frm.btnDetectReaderType, frm.btnUpdateReader, frm.btnGetReaderPropertiees, frm.btnDeleteAllEvents, frm.btnFirmwareUpdate}
            Assert.Equal({ReaderNotOnline}, Click(b))
        Next
        Assert.Equal(StandInRelayState.Off, r.RelayState(1))
    End Sub

    <Fact>
    Public Sub ChangeAdminPasswordTheReaderTakesItAndOnlyItLogsInAfterwards()
        Dim r = Start()
        ' After frmAdminPassword saves, the job's last message confirms the change.
        Dim msgs = Click(frm.btnChangePassword, Sub(f)
                                                    Dim a = DirectCast(f, frmAdminPassword)
                                                    a.txtNewKey.Text = "Abcd1234"
                                                    a.txtConfirmKey.Text = "Abcd1234"
                                                    a.btnSave.PerformClick()
                                                End Sub)
        Assert.Equal(PasswordChanged, msgs.Last)
        Assert.Equal("Abcd1234", r.AdminPassword)
        Reopen()
        ' After reopening, the site gives the new password, so it was stored in the site file. The
        ' old one is now refused.
        Assert.Equal("Abcd1234", frm.txtPassword.Text)
        Assert.Equal({ReaderMatchType}, Click(frm.btnDetectReaderType))
        frm.txtPassword.Text = "00000000"
        Assert.Equal({Res("BLEError3")}, Click(frm.btnDetectReaderType))
    End Sub

    <Fact>
    Public Sub UpdateReaderThenReadPropertiesShowsWhatWasSent()
        ' A zone whose daylight saving is in force today (Berlin from April to mid-October, else Sydney): Mono gives its rules as fixed dates.
        Dim tz = Environment.GetEnvironmentVariable("TZ"), zone = If(Today >= New Date(Today.Year, 4, 1) AndAlso Today < New Date(Today.Year, 10, 15), ("Europe/Berlin", 3), ("Australia/Sydney", 4))
        ' TZ picks the zone, and ClearCachedData makes TimeZoneInfo read the local zone again.
        ' Item2 is the month, besides October, expected in the reader's properties.
        Environment.SetEnvironmentVariable("TZ", zone.Item1)
        TimeZoneInfo.ClearCachedData()
        Try
            Dim r = Start()
            ' Holiday row 3 is set to Enabled 2 from 24 to 26 December 2024.
            Dim h = dtHolidays.Rows.Find(3)
            h("Enabled") = 2
            h("Start") = #12/24/2024#
            h("Stop") = #12/26/2024#
            frm.dtpAutoOpen1.Value = Today.AddHours(8).AddMinutes(30)
            frm.CheckDay2.Checked = True
            frm.btnSave.PerformClick()
            Assert.Equal({ReaderConfigOK}, Click(frm.btnUpdateReader))
            Assert.Equal(New Byte() {1, 1, 3, 3, 2, 4, 1}, r.Configuration)
            ' Skipping 14 bytes and taking 7 picks the third 7-byte block, which matches row key
            ' 3.
            Assert.Equal(New Byte() {2, 24, 12, 24, 26, 12, 24}, r.Holidays.Skip(14).Take(7))
            ' The same ten values as the AutoOpen column holds after the same 08:30 and CheckDay2
            ' settings in the edit test.
            Assert.Equal(New Byte() {8, 30, 0, 0, 2, 0, 0, 0, 0, 0}, r.AutoOpen)
            ' The update sets the reader's clock to within two seconds of the PC's.
            Assert.InRange(r.ClockOffset.TotalSeconds, -2, 2)
            Dim m = Click(frm.btnGetReaderPropertiees).Single
            For Each part In {FirmwareVersion & ": 1.0", "24/12/2024 - 26/12/2024", "08:30 - 00:00 , " & Res("WD1"), Users & ": 0", Res("Month10"), Res("Month" & zone.Item2)}
                Assert.Contains(part, m)
            Next
        Finally
            ' Restored in Finally so a failed assertion does not leave the changed zone for other
            ' tests.
            Environment.SetEnvironmentVariable("TZ", tz)
            TimeZoneInfo.ClearCachedData()
        End Try
    End Sub

    <Fact>
    Public Sub UploadUsersGivesTheReaderTheSiteUsersWithTheirRightsOnIt()
        Dim r = Start()
        ' User 1 gets a card, a PIN and finger 0; user 2 is disabled; user 3 gets the new access
        ' level below.
        Dim u1 = dtUsers.Rows.Find(1)
        u1("Card") = "123456"
        u1("PIN") = "4321"
        u1("F0") = "1,2,3"
        u1("Q0") = 201
        dtUsers.Rows.Find(2)("Enabled") = False
        Dim al = dtAL.NewRow
        ' The last field names this reader's RedBr with "|42". User 3 then uploads relay rights 42
        ' instead of 63, with days 62 and hours &H1FF00.
        al.ItemArray = {0, "Day", 62, &H1FF00, frm.rowReader("RedBr") & "|42"}
        dtAL.Rows.Add(al)
        ' Written to the site file before the upload reads access levels.
        subDatabaseUpdate(dtAL, daAccessLevels)
        dtUsers.Rows.Find(3)("AL") = dtAL.Select().Last()("RedBr")
        Assert.Equal(UploadUsersToReader & ": 100", Click(frm.btnUploadUserToReader).Single)
        Dim stored = r.Users.ToDictionary(Function(u) u.UserId)
        Assert.Equal(100, stored.Count)
        Assert.Equal({"True 63 4321 1,2,3", "False 63  ", "True 42  "},
                     {stored(1), stored(2), stored(3)}.Select(Function(u) String.Join(" ", u.Enabled, u.RelayRights, u.Pin, If(u.Fingers.ContainsKey(0), String.Join(",", u.Fingers(0)), ""))))
        Assert.Equal(BleCardBytes("123456"), stored(1).Card)
        Assert.Equal({62, &H1FF00}, {CInt(stored(3).Days), stored(3).Hours})
        ' The reader reports 99 users against the 100 stored, and one finger, PIN and card, all
        ' set on user 1.
        Dim m = Click(frm.btnGetReaderPropertiees).Single
        For Each part In {Users & ": 99", Fingers & ": 1", PIN_Codes & ": 1", Cards & ": 1"}
            Assert.Contains(part, m)
        Next
    End Sub

    <Fact>
    Public Sub EventsAreDownloadedIntoTheSiteAndDeletedFromTheReaderAfterTwoConfirmations()
        Dim r = Start()
        ' 24 events are logged here, while the download reports 25. 24 of them match EventX18 in
        ' the report.
        For i = 1 To 24
            r.LogEvent(StandInEventCode.AccessGranted, 1, StandInRelayAction.Released, StandInRelayAction.No_Action, 11)
        Next
        Assert.Equal(DownloadEvents & ": 25", Click(frm.btnGetEvents).Single)
        main.btnReports.PerformClick()
        Dim shown = DirectCast(Dialogs.Find(Of Syncfusion.WinForms.DataGrid.SfDataGrid)(main.MdiChildren.OfType(Of frmReports).Single).Single.DataSource, DataTable)
        Assert.Equal(25, shown.Rows.Count)
        Assert.All(shown.Select("Event = '" & EventX18 & "'"), Sub(x) Assert.Equal({"Door", "U 1", Activate, Card}, {x("Reader").ToString, x("UserX").ToString, x("Relay1Action").ToString, x("AccessType").ToString}))
        Assert.Equal(24, shown.Select("Event = '" & EventX18 & "'").Length)
        ' Brings the Readers window back to the front after the Reports window opened.
        frm.Activate()
        ' Answering No to the first question keeps every event on the reader. Two Yes answers
        ' delete them all.
        Using d As New Dialogs(Dialogs.Press("No"))
            frm.btnDeleteAllEvents.PerformClick()
            Assert.Equal({DeleteEventsQ1}, d.Messages)
        End Using
        Assert.NotEmpty(r.Events)
        Assert.Equal(EventsDeleted, Click(frm.btnDeleteAllEvents, Dialogs.Press("Yes"), Dialogs.Press("Yes")).Last)
        Assert.Empty(r.Events)
    End Sub

    <Fact>
    Public Sub FirmwareUpdateSendsTheFileAndTheReaderTakesItsVersion()
        Dim r = Start()
        ' A 40-byte image holding 1 to 40.
        Dim image = Enumerable.Range(1, 40).Select(Function(i) CByte(i)).ToArray
        ' Header of 16 bytes: 2 and 5, the length 40 as four BitConverter bytes, the low byte of
        ' the sum (820 And 255 = 52), then nine zero bytes from New Byte(8).
        Dim header = {CByte(2), CByte(5)}.Concat(BitConverter.GetBytes(image.Length)).Concat({CByte(image.Sum(Function(b) b) And 255)}).Concat(New Byte(8) {})
        ' Each line is ":" followed by the bytes as upper-case hex pairs.
        Dim hex = Function(bytes As IEnumerable(Of Byte)) ":" & String.Concat(bytes.Select(Function(b) b.ToString("X2")))
        Dim folder = Path.Combine(BELLETIX.My.MyProject.Application.Info.DirectoryPath, "Firmwares")
        Directory.CreateDirectory(folder)
        Dim file = Path.Combine(folder, "test.xbt")
        Dim choose As Action(Of Form) = Sub(f)
                                            ' Types the path into the open dialog's editable combo
                                            ' box and presses Open.
                                            Dialogs.Find(Of ComboBox)(f).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                                            Dialogs.Press("Open")(f)
                                        End Sub
        ' The header line plus five lines of 8 bytes hold the whole 40-byte image.
        IO.File.WriteAllLines(file, {hex(header)}.Concat(Enumerable.Range(0, 5).Select(Function(i) hex(image.Skip(i * 8).Take(8)))))
        Assert.Equal(FirmwareUpdateOK, Click(frm.btnFirmwareUpdate, choose).Last)
        Assert.Equal({2, 5}, {CInt(r.FirmwareMajor), CInt(r.FirmwareMinor)})
        ' Only 32 of the 40 bytes are written, so the update fails with BLEError15.
        IO.File.WriteAllLines(file, {hex(header), hex(image.Take(32))})
        Assert.Equal(Res("BLEError15"), Click(frm.btnFirmwareUpdate, choose).Last)
    End Sub
End Class
