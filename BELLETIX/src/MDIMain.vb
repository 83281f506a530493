' Main MDI window that hosts one open site at a time, localises its toolbar, and watches Bluetooth
' LE advertisements from nearby reader devices. Opening a site closes the previous one, points the
' connection at the chosen site, loads the system table, checks the site password, and only then
' loads access levels, readers, users and holidays. Closing a site reverses this and is also run
' on exit. Child windows share the module-level site tables and connection. The advertisement
' handler runs off the UI thread and marshals updates into the readers and scanner child forms
' through Invoke.
Imports Windows.Devices.Bluetooth.Advertisement
Imports Windows.Devices.Bluetooth

Public Class MDIMain
    ''' <summary>
    ''' Created and started in MDIMain_Load, then unhooked and stopped in MDIMain_Closing, so it
    ''' exists only between Load and Closing.
    ''' </summary>
    Friend BLEDeviceWatcher As BluetoothLEAdvertisementWatcher

    Public Sub New()
        InitializeComponent()
        ' Each Languages entry pairs a display name (Key) with the culture name (Value) passed to
        ' ChangeUICulture. The item's image is the resource "img" plus that value. All items share
        ' one click handler, which finds the language again by the item's text.
        For Each Value As KeyValuePair(Of String, String) In Languages
            btnLanguage.DropDownItems.Add(Value.Key, My.Resources.ResourceManager.GetObject("img" & Value.Value), AddressOf LanguagesToolStripMenuItem_Click)
        Next Value
        ' Runs after the language menu is filled, so the current-language lookup below can set the
        ' dropdown's caption and image.
        subSetupText()

        ' Attached here rather than with Handles. The handler relies on BLEDeviceWatcher, which
        ' MDIMain_Load assigns.
        AddHandler Closing, AddressOf MDIMain_Closing
    End Sub
    ''' <summary>
    ''' Stops the Bluetooth watcher and closes the open site, with its child windows, before exit.
    ''' </summary>
    Private Sub MDIMain_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs)
        ' The handler is removed before Stop so a late advertisement cannot reach
        ' OnAdvertisementReceived while the next call is closing the child forms it writes into.
        RemoveHandler BLEDeviceWatcher.Received, AddressOf OnAdvertisementReceived
        BLEDeviceWatcher.Stop()
        BtnCloseSite_Click(BtnCloseSite, Nothing)
    End Sub
    Public Sub subSetupText()
        Me.Text = OEM.SoftwareName & " " & My.Application.Info.Version.ToString
        'toolstrip
        btnSites.Text = My.Resources.Sites

        BtnOpenSite.Text = My.Resources.Open
        BtnCloseSite.Text = My.Resources.CloseX
        BtnNewSite.Text = My.Resources.NewSite
        BtnDeleteSite.Text = My.Resources.DeleteSite

        btnReaders.Text = My.Resources.Readers
        btnAL.Text = My.Resources.AccessLevels
        btnUsers.Text = My.Resources.Users
        btnSiteSettings.Text = My.Resources.SiteOptions
        btnHolidays.Text = My.Resources.Holidays

        btnReports.Text = My.Resources.Reports

        btnRepository.Text = My.Resources.Repository
        BtnRepositoryConfiguration.Text = My.Resources.RepositoryConfiguration
        BtnRepositoryDownload.Text = My.Resources.Download
        BtnRepositoryUpload.Text = My.Resources.Upload
        BtnRepositoryRestore.Text = My.Resources.RestorePreviousVersion

        btnScan.Text = My.Resources.Scanner


        btnHelp.Text = My.Resources.Help
        BtnAbout.Text = My.Resources.About
        BtnManual.Text = My.Resources.Manual
        BtnCheckUpdates.Text = My.Resources.ChecksoftwareUpdate

        btnClose.Text = My.Resources.ExitX

        lblCurrentSite.Text = ""
        ' Languages.Find returns the default pair when no entry matches the saved setting, so the
        ' caption is then left blank.
        Dim currLanguage = Languages.Find(Function(x) x.Value = My.Settings.Language)
        btnLanguage.Text = currLanguage.Key
        btnLanguage.Image = My.Resources.ResourceManager.GetObject("img" & currLanguage.Value)

        lblSite.Text = My.Resources.Site & ": "
    End Sub
    Private Sub MDIMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        ' A device counts as in range once its signal reaches -90 dBm. It drops out below -100 dBm
        ' or after 2000 ms without advertisements. SamplingInterval is left unset.
        Me.BLEDeviceWatcher = New BluetoothLEAdvertisementWatcher With {
            .SignalStrengthFilter = New BluetoothSignalStrengthFilter With {
                .OutOfRangeTimeout = TimeSpan.FromMilliseconds(2000),
                .InRangeThresholdInDBm = -90,
                .OutOfRangeThresholdInDBm = -100,
                .SamplingInterval = Nothing
            }
        }
        ' Only advertisements whose local name equals this string pass the filter and reach
        ' OnAdvertisementReceived.
        Me.BLEDeviceWatcher.AdvertisementFilter.Advertisement.LocalName = "BioBLUE"
        AddHandler Me.BLEDeviceWatcher.Received, AddressOf OnAdvertisementReceived
        Me.BLEDeviceWatcher.Start()

        ' The sites folder is created on the first start so the site dialogs always find it.
        If Not IO.Directory.Exists(SitesFolder) Then IO.Directory.CreateDirectory(SitesFolder)

    End Sub
    Private Sub MDIMain_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Called from Shown rather than Load so the main window is already visible before any
        ' update prompt. Being an Async Sub, it is not awaited.
        AutoCheckUpdate()
    End Sub
    Private Sub BtnOpenSite_Click(sender As Object, e As EventArgs) Handles BtnOpenSite.Click

        Dim OpenSiteForm As New frmOpenSite()
        If OpenSiteForm.ShowDialog(Me) = DialogResult.OK Then
            Try
                'close opened site
                BtnCloseSite_Click(BtnCloseSite, Nothing)

                'open connection
                subSetirajConnectionString(OpenSiteForm.SiteNameToOpen)

                ' dtSistem must be loaded first because the site password is stored in it.
                fnSetdaSistem()
                ' Rows.Find looks up the row whose key is "Password". Its Value1 column holds the
                ' password, and an empty value means the site has none.
                Dim SitePass As String = dtSistem.Rows.Find("Password")("Value1").ToString
                If SitePass <> "" Then
                    Dim frm As New frmLogin(OpenSiteForm.ListSites.Text)
                    If frm.ShowDialog(Me) <> DialogResult.OK Then
                        ' A cancelled login closes the site again, so the connection set two steps
                        ' earlier does not stay pointed at it.
                        BtnCloseSite_Click(BtnCloseSite, Nothing)
                        Exit Sub
                    End If
                    ' Plain, case-sensitive comparison of the typed text against the stored value.
                    If SitePass <> frm.txtPassword.Text Then
                        MsgBox(My.Resources.IncorrectPassword)
                        BtnCloseSite_Click(BtnCloseSite, Nothing)
                        Exit Sub
                    End If
                End If
                ' The remaining tables are loaded only after the password check passes.
                fnSetdaAccessLevels()
                fnSetdaReaders()
                fnSetdaUsers()
                fnSetdaHolidays()


                ' SiteName and the label are set last, so a failure anywhere above leaves them as
                ' the close step reset them.
                SiteName = OpenSiteForm.SiteNameToOpen
                lblCurrentSite.Text = SiteName
                subEnabeSiteButtons(True)
            Catch ex As Exception
                MsgBox(Reflection.MethodBase.GetCurrentMethod.Name & ", Exception: ," & ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Also called with a Nothing event argument from BtnOpenSite_Click and MDIMain_Closing,
    ''' including when no site is open. Any exception, such as one from closing the connection, is
    ''' reported in a message box instead of being raised.
    ''' </summary>
    Private Sub BtnCloseSite_Click(sender As Object, e As EventArgs) Handles BtnCloseSite.Click
        Try
            'reset current site variables                
            lblCurrentSite.Text = ""
            SiteName = ""

            ' Disabling the site buttons first keeps new site windows from being opened while the
            ' tables are released.
            subEnabeSiteButtons(False)

            'close all mdi children
            For Each f As Form In MdiChildren
                f.Close()
            Next

            'release tables
            If dtUsers IsNot Nothing Then dtUsers = Nothing
            If dtReaders IsNot Nothing Then dtReaders = Nothing
            If dtSistem IsNot Nothing Then dtSistem = Nothing
            If dtAL IsNot Nothing Then dtAL = Nothing
            If dtHolidays IsNot Nothing Then dtHolidays = Nothing

            'close connection
            dbConnection.Close()

        Catch ex As Exception
            MsgBox(Reflection.MethodBase.GetCurrentMethod.Name & ", Exception: ," & ex.Message)
        End Try
    End Sub

    Private Sub BtnNewSite_Click(sender As Object, e As EventArgs) Handles BtnNewSite.Click
        Dim NewSiteForm As New frmAddSite()
        NewSiteForm.ShowDialog(Me)
    End Sub

    Private Sub BtnDeleteSite_Click(sender As Object, e As EventArgs) Handles BtnDeleteSite.Click
        Dim DeleteSiteForm As New frmDeleteSite()
        DeleteSiteForm.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' All child-window buttons follow the same pattern. If an instance already exists, it is shown
    ''' maximised and no new one is made. Otherwise a "Reports" or "Holidays" child that is
    ''' currently active is minimised first. The new form gets a fixed Name, which these handlers
    ''' compare against.
    ''' </summary>
    Private Sub btnReaders_Click(sender As Object, e As EventArgs) Handles btnReaders.Click
        For Each objForm As frmReaders In MdiChildren.OfType(Of frmReaders)()
            objForm.Show()
            objForm.WindowState = FormWindowState.Maximized
            Exit Sub
        Next
        If Me.ActiveMdiChild IsNot Nothing Then
            If Me.ActiveMdiChild.Name = "Reports" OrElse Me.ActiveMdiChild.Name = "Holidays" Then Me.ActiveMdiChild.WindowState = FormWindowState.Minimized
        End If
        Dim Frm As New frmReaders With {.Name = "Readers", .MdiParent = Me}
        Frm.Show()
    End Sub

    Private Sub btnAL_Click(sender As Object, e As EventArgs) Handles btnAL.Click
        For Each objForm As frmAL In MdiChildren.OfType(Of frmAL)()
            objForm.Show()
            objForm.WindowState = FormWindowState.Maximized
            Exit Sub
        Next
        If Me.ActiveMdiChild IsNot Nothing Then
            If Me.ActiveMdiChild.Name = "Reports" OrElse Me.ActiveMdiChild.Name = "Holidays" Then Me.ActiveMdiChild.WindowState = FormWindowState.Minimized
        End If
        Dim Frm As New frmAL With {.Name = "AL", .MdiParent = Me}
        Frm.Show()
    End Sub

    Private Sub btnUsers_Click(sender As Object, e As EventArgs) Handles btnUsers.Click
        ' Unlike its sibling handlers, this one reports construction errors of the users window in
        ' a message box.
        Try
            For Each objForm As frmUsers In MdiChildren.OfType(Of frmUsers)()
                objForm.Show()
                objForm.WindowState = FormWindowState.Maximized
                Exit Sub
            Next

            If Me.ActiveMdiChild IsNot Nothing Then
                If Me.ActiveMdiChild.Name = "Reports" OrElse Me.ActiveMdiChild.Name = "Holidays" Then Me.ActiveMdiChild.WindowState = FormWindowState.Minimized
            End If

            Dim Frm As New frmUsers With {.Name = "Users", .MdiParent = Me}
            Frm.Show()

        Catch ex As Exception
            MsgBox(Reflection.MethodBase.GetCurrentMethod.Name & ", Exception: ," & ex.Message)
        End Try

    End Sub

    Private Sub btnHolidays_Click(sender As Object, e As EventArgs) Handles btnHolidays.Click
        For Each objForm As frmHolidays In MdiChildren.OfType(Of frmHolidays)()
            objForm.Show()
            objForm.WindowState = FormWindowState.Maximized
            Exit Sub
        Next
        If Me.ActiveMdiChild IsNot Nothing Then
            ' Only "Reports" is minimised here, since the active child cannot be the Holidays form
            ' once the loop above has found none.
            If Me.ActiveMdiChild.Name = "Reports" Then Me.ActiveMdiChild.WindowState = FormWindowState.Minimized
        End If
        Dim Frm As New frmHolidays With {.Name = "Holidays", .MdiParent = Me}
        Frm.Show()
    End Sub

    Private Sub BtnRepositoryConfiguration_Click(sender As Object, e As EventArgs) Handles BtnRepositoryConfiguration.Click
        Dim RepositoryConfigForm As New frmRepositoryOptions()
        RepositoryConfigForm.ShowDialog(Me)
    End Sub

    Private Sub BtnRepositoryUpload_Click(sender As Object, e As EventArgs) Handles BtnRepositoryUpload.Click
        Dim UploadForm As New frmUpload()
        UploadForm.ShowDialog(Me)
    End Sub

    Private Sub BtnRepositoryDownload_Click(sender As Object, e As EventArgs) Handles BtnRepositoryDownload.Click
        'proveri dali ima folder
        If IO.Directory.Exists(SyncOptions.Folder) Then
            Dim DownloadForm As New frmDownload()
            DownloadForm.ShowDialog(Me)
        Else
            MsgBox(My.Resources.NoRepositoryFolder)
        End If

    End Sub

    Private Sub BtnRepositoryRestore_Click(sender As Object, e As EventArgs) Handles BtnRepositoryRestore.Click
        Dim RestoreForm As New frmRestore()
        RestoreForm.ShowDialog(Me)
    End Sub

    Private Sub btnReports_Click(sender As Object, e As EventArgs) Handles btnReports.Click
        For Each objForm As frmReports In MdiChildren.OfType(Of frmReports)()
            objForm.Show()
            objForm.WindowState = FormWindowState.Maximized
            Exit Sub
        Next
        If Me.ActiveMdiChild IsNot Nothing Then
            ' Only "Holidays" is minimised here, mirroring btnHolidays_Click.
            If Me.ActiveMdiChild.Name = "Holidays" Then Me.ActiveMdiChild.WindowState = FormWindowState.Minimized
        End If
        Dim Frm As New frmReports With {.Name = "Reports", .MdiParent = Me}
        Frm.Show()
    End Sub

    Private Sub btnSiteSettings_Click(sender As Object, e As EventArgs) Handles btnSiteSettings.Click
        For Each objForm As frmSiteOptions In MdiChildren.OfType(Of frmSiteOptions)()
            objForm.Show()
            objForm.WindowState = FormWindowState.Maximized
            Exit Sub
        Next
        If Me.ActiveMdiChild IsNot Nothing Then
            If Me.ActiveMdiChild.Name = "Reports" OrElse Me.ActiveMdiChild.Name = "Holidays" Then Me.ActiveMdiChild.WindowState = FormWindowState.Minimized
        End If
        ' Unlike most windows here, this one is created already maximised.
        Dim Frm As New frmSiteOptions With {.Name = "SiteOptions", .MdiParent = Me, .WindowState = FormWindowState.Maximized}
        Frm.Show()
    End Sub

    Private Sub btnScan_Click(sender As Object, e As EventArgs) Handles btnScan.Click
        For Each objForm As frmScannedReaders In MdiChildren.OfType(Of frmScannedReaders)()
            ' Only a scanner form with this exact Name is reused. Other frmScannedReaders
            ' instances are left alone, though OnAdvertisementReceived still updates them.
            If objForm.Name = "frmScannedReadersX1" Then
                objForm.Show()
                objForm.WindowState = FormWindowState.Maximized
                Exit Sub
            End If
        Next
        If Me.ActiveMdiChild IsNot Nothing Then
            If Me.ActiveMdiChild.Name = "Reports" OrElse Me.ActiveMdiChild.Name = "Holidays" Then Me.ActiveMdiChild.WindowState = FormWindowState.Minimized
        End If
        Dim Frm As New frmScannedReaders(True, True, True, True, False) With {.Name = "frmScannedReadersX1", .MdiParent = Me, .WindowState = FormWindowState.Maximized}
        Frm.Show()
    End Sub

    Private Sub LanguagesToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ' The clicked item's text is the Key added in the constructor, so it maps back to its
        ' culture name.
        Dim newLanguage = Languages.Find(Function(x) x.Key = CType(sender, ToolStripMenuItem).Text)
        btnLanguage.Text = newLanguage.Key
        btnLanguage.Image = My.Resources.ResourceManager.GetObject("img" & newLanguage.Value)

        ' The new culture is saved to the settings. Texts already on screen are not re-applied,
        ' hence the restart message.
        My.Application.ChangeUICulture(newLanguage.Value)
        My.Settings.Language = newLanguage.Value

        MsgBox(My.Resources.RestartApp)
    End Sub

    Private Sub BtnAbout_Click(sender As Object, e As EventArgs) Handles BtnAbout.Click
        Dim frmAbout As New frmAbout
        frmAbout.ShowDialog(Me)
    End Sub

    Private Sub BtnManual_Click(sender As Object, e As EventArgs) Handles BtnManual.Click
        Try
            Help.ShowHelp(Me, HelpFile)
        Catch ex As Exception
            MsgBox(Reflection.MethodBase.GetCurrentMethod.Name & ", Exception:  ," & ex.Message)
        End Try

    End Sub


    Private Sub BtnCheckUpdates_Click(sender As Object, e As EventArgs) Handles BtnCheckUpdates.Click
        Dim UpdateForm As New frmUpdate()
        ' Shown without an owner, unlike the other dialogs, and also reached from AutoCheckUpdate
        ' with Nothing arguments.
        UpdateForm.ShowDialog()
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Public Async Sub AutoCheckUpdate()
        ' Runs only when auto-check is on and the last check is more than AutoCheckPeriod days
        ' old. With a period of 7, a check made on day D allows the next one after day D+7.
        If My.Settings.AutoCheckNewSoftwareVersion AndAlso My.Settings.AutoCheckLastDate.AddDays(My.Settings.AutoCheckPeriod) < Now Then
            Cursor = Cursors.WaitCursor
            Try
                Dim data As String = Await DownloadUpdateFileAsync()
                Select Case data
                    ' A Nothing result does nothing and leaves AutoCheckLastDate unchanged, so the
                    ' check runs again on the next start.
                    Case Nothing
                    Case Else
                        Dim lines() As String = Split(data, vbLf)
                        If My.Application.Info.Version < New Version(lines(Array.FindIndex(lines, Function(s) s = "<Version>") + 1)) Then
                            ' Yes and No both record today's date. Cancel records nothing, so the
                            ' prompt returns on the next start.
                            Select Case MsgBox(My.Resources.UpdateAvailableMessage1 & vbNewLine & My.Resources.UpdateAvailableMessage2, MsgBoxStyle.YesNoCancel, OEM.SoftwareName)
                                Case MsgBoxResult.Yes
                                    BtnCheckUpdates_Click(Nothing, Nothing)
                                    My.Settings.AutoCheckLastDate = Now
                                Case MsgBoxResult.No
                                    My.Settings.AutoCheckLastDate = Now
                            End Select
                        Else
                            My.Settings.AutoCheckLastDate = Now
                        End If
                End Select
            Catch ex As Exception
                'do nothing 
            End Try
            ' Reached after the Catch too, so a failed download or parse never leaves the wait
            ' cursor showing.
            Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Site windows are enabled only while a site is open. Site deletion and the repository menu
    ''' are enabled only while none is.
    ''' </summary>
    Public Sub subEnabeSiteButtons(OpenSite As Boolean)
        btnReaders.Enabled = OpenSite
        btnAL.Enabled = OpenSite
        btnUsers.Enabled = OpenSite
        btnHolidays.Enabled = OpenSite
        btnSiteSettings.Enabled = OpenSite
        btnReports.Enabled = OpenSite

        BtnDeleteSite.Enabled = Not OpenSite

        btnRepository.Enabled = Not OpenSite
    End Sub

    ''' <summary>
    ''' The watcher raises this on its own thread, so form controls are touched only through Invoke.
    ''' Every error is swallowed, so a closed or disposed form never surfaces an exception here.
    ''' </summary>
    Public Sub OnAdvertisementReceived(watcher As BluetoothLEAdvertisementWatcher, eventArgs As BluetoothLEAdvertisementReceivedEventArgs)
        Try
            ' A weak signal removes the device from listWatchedReaders and disables the door
            ' controls for a matching reader. A stronger one re-adds it and enables them.
            Dim rssi As Int16 = eventArgs.RawSignalStrengthInDBm
            ' This uses the same -100 dBm value the watcher's filter uses to decide a device has
            ' left range.
            If rssi < watcher.SignalStrengthFilter.OutOfRangeThresholdInDBm Then
                listWatchedReaders.RemoveAll(Function(x) x = eventArgs.BluetoothAddress)
                For Each readersForm As frmReaders In MdiChildren.OfType(Of frmReaders)()
                    ' Serial holds the address as 12 upper-case hex digits. Only the first
                    ' frmReaders child is checked, since btnReaders_Click
                    ' reuses a single instance.
                    If readersForm.rowReader Is Nothing OrElse readersForm.rowReader("Serial").ToString <> Hex(eventArgs.BluetoothAddress).PadLeft(12, "0"c) Then Exit For
                    readersForm.Invoke(Sub()
                                           readersForm.flpBLEButtons.Enabled = False
                                           readersForm.btnActivateDoor1.Enabled = False
                                           readersForm.btnActivateDoor2.Enabled = False
                                       End Sub)
                    Exit For

                Next
            Else

                ' The Contains check means the controls are enabled only on the first
                ' advertisement after the device was absent. Repeated advertisements skip this
                ' block.
                If Not listWatchedReaders.Contains(eventArgs.BluetoothAddress) Then
                    listWatchedReaders.Add(eventArgs.BluetoothAddress)
                    For Each readersForm As frmReaders In MdiChildren.OfType(Of frmReaders)()
                        ' The address is formatted as in the removal branch. For example, address
                        ' 1A2B3C4D5E (hex) becomes "001A2B3C4D5E".
                        If readersForm.rowReader Is Nothing OrElse readersForm.rowReader("Serial").ToString <> Hex(eventArgs.BluetoothAddress).PadLeft(12, "0"c) Then Exit For
                        readersForm.Invoke(Sub()
                                               readersForm.flpBLEButtons.Enabled = True
                                               readersForm.btnActivateDoor1.Enabled = True
                                               readersForm.btnActivateDoor2.Enabled = True

                                           End Sub)
                        Exit For
                    Next

                    ' listAllWatchedReaders keeps every address seen since start. This handler
                    ' adds to it but never removes from it.
                    If Not listAllWatchedReaders.Contains(eventArgs.BluetoothAddress) Then listAllWatchedReaders.Add(eventArgs.BluetoothAddress)
                End If

            End If

            'check for scanned readers
            For Each objForm As frmScannedReaders In MdiChildren.OfType(Of frmScannedReaders)()
                For Each r As DataGridViewRow In objForm.dgvReaders.Rows
                    ' Only the first matching row is updated, and Exit Sub also ends the search
                    ' across any other scanner forms.
                    ' The watcher raises this on its own thread, so the cell is written on the window's.
                    If r.Cells("colID").Value.ToString = Hex(eventArgs.BluetoothAddress).PadLeft(12, "0"c) Then
                        ' The cell receives the raw signal strength as text, for example "-67".
                        objForm.Invoke(Sub() r.Cells("colSignal").Value = eventArgs.RawSignalStrengthInDBm.ToString)
                        Exit Sub
                    End If
                Next
            Next
        Catch

        End Try
    End Sub


End Class
