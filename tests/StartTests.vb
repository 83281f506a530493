' Tests that start the main MDI form and check its button texts, the About dialog, the help file
' chosen for the language, the automatic update check, the defaults of saved settings, and
' switching the language. NewMain loads the OEM data before it builds and shows the main form.
' Startup calls the program's private start handler to act out a restart, so a changed language
' setting takes effect. Pump lets timers and background work finish, and Dialogs answers every
' modal dialog. Settings is one shared instance for the whole process, so each test that changes
' it, or the UI culture, puts the old values back in Finally.
Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports BELLETIX

Public Class StartTests
    ''' <summary>
    ''' The program's own settings object, so a value a test assigns is seen by every later test in
    ''' the process.
    ''' </summary>
    Private Shared ReadOnly Settings As BELLETIX.My.MySettings = BELLETIX.My.MySettingsProperty.Settings

    Private Shared Function NewMain() As MDIMain
        ' OEM data is loaded first, as the program does at start; the form's texts and the update
        ' URL come from it.
        BELLETIX.My.MyProject.Application.getOEM()
        Dim main As New MDIMain()
        main.Show()
        ' Lets the form's load and show handlers run before a test asserts on the form.
        Application.DoEvents()
        Return main
    End Function

    ''' <summary>The program's Startup handler, as at a (re)start.</summary>
    Private Shared Sub Startup()
        ' The handler is private and reads neither argument, so it is called through reflection
        ' with Nothing for both.
        GetType(BELLETIX.My.MyApplication).GetMethod("MyApplication_Startup", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(BELLETIX.My.MyProject.Application, {Nothing, Nothing})
    End Sub

    ''' <summary>Pumps messages until the condition holds or the seconds run out.</summary>
    Private Shared Sub Pump(until As Func(Of Boolean), Optional seconds As Double = 10)
        ' On timeout this returns without failing; the caller's next assert reports the problem.
        Dim deadline = Now.AddSeconds(seconds)
        Do Until until() OrElse Now > deadline
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub

    <Fact>
    Public Sub MainFormComesUpWithItsTextsAndExitClosesIt()
        Dim main = NewMain()
        Assert.Equal("BELLETIX " & BELLETIX.My.MyProject.Application.Info.Version.ToString, main.Text)
        ' The language drop-down sits in the same tool strip as btnSites, so it is found through
        ' Owner.Items by its name.
        Assert.Equal({"Sites", "Readers", "Users", "Exit", "English"}, {main.btnSites.Text, main.btnReaders.Text, main.btnUsers.Text, main.btnClose.Text, main.btnSites.Owner.Items("btnLanguage").Text})
        Assert.False(main.btnReaders.Enabled)
        Assert.True(Directory.Exists(SitesFolder))
        main.btnClose.PerformClick()
        Assert.True(main.IsDisposed)
    End Sub

    <Fact>
    Public Sub AboutShowsTheOEMDataAndAClickClosesIt()
        Dim main = NewMain()
        Dim texts As String() = Nothing, logo As Drawing.Size, closed As Boolean
        ' This answer records the dialog's texts and then clicks the company label. If that click
        ' did not close the form, it disposes the form so the modal call in BtnAbout returns, and
        ' the closed flag then fails the assert.
        Using d As New Dialogs(Sub(f)
                                   Dim a = CType(f, frmAbout)
                                   texts = {a.Text, a.lblVersion.Text, a.lblCompany.Text, a.lblCompanyWeb.Text}
                                   logo = a.PictureSoftwareLogo.BackgroundImage.Size
                                   AddHandler a.FormClosing, Sub() closed = True
                                   ' OnMouseClick is protected, so a real left click is simulated
                                   ' through reflection.
                                   GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(a.lblCompany, {New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0)})
                                   If Not closed Then a.Dispose()
                               End Sub)
            main.BtnAbout.PerformClick()
        End Using
        Assert.Equal({"About BELLETIX", BELLETIX.My.MyProject.Application.Info.Version.ToString, "BELLETIX", "http://localhost/"}, texts)
        Assert.Equal(New Drawing.Size(500, 300), logo)
        Assert.True(closed)
        main.Close()
    End Sub

    <Fact>
    Public Sub HelpFileFollowsTheLanguageWithEnglishFallback()
        Dim lang = Settings.Language, ui = Thread.CurrentThread.CurrentUICulture
        ' An empty German help file is enough for "de" to resolve. French has no file, so it falls
        ' back to English.
        Dim chm = BELLETIX.My.MyProject.Application.Info.DirectoryPath & "/Help/BELLETIX de.chm"
        Directory.CreateDirectory(Path.GetDirectoryName(chm))
        File.WriteAllText(chm, "")
        Dim main = NewMain()
        Try
            Settings.Language = "de"
            Startup()
            Assert.EndsWith("\Help\BELLETIX de.chm", HelpFile)
            Settings.Language = "fr"
            Startup()
            Assert.EndsWith("\Help\BELLETIX en.chm", HelpFile)
            ' Mono's Help.ShowHelp finds no viewer here and names the file it was given.
            Using d As New Dialogs()
                main.BtnManual.PerformClick()
                Assert.Contains("/Help/BELLETIX en.chm", d.Messages.Single())
            End Using
            main.Close()
        Finally
            File.Delete(chm)
            Settings.Language = lang
            Thread.CurrentThread.CurrentUICulture = ui
        End Try
    End Sub

    <Fact>
    Public Sub StartAsksForANewerVersionWhenDueShowsItAndStoresTheDate()
        ' The originals are kept so Finally can restore them whatever fails.
        Dim url = OEM.UpdateURL, last = Settings.AutoCheckLastDate
        Dim file = Path.GetTempFileName()
        IO.File.WriteAllText(file, "<Version>" & vbLf & "99.1.0.0" & vbLf)
        Dim shown As String = Nothing
        Try
            ' A last check in 2000 makes the check due at once.
            Settings.AutoCheckLastDate = #1/1/2000#
            ' getOEM runs before UpdateURL is set, so it cannot overwrite the test's file URL.
            BELLETIX.My.MyProject.Application.getOEM()
            OEM.UpdateURL = New Uri(file).AbsoluteUri
            Dim main As New MDIMain()
            Using d As New Dialogs(Dialogs.Press("Yes"), Sub(f)
                                                             Dim u = CType(f, frmUpdate)
                                                             ' The labels are read only once btnDownload is
                                                             ' enabled, since that shows the available version
                                                             ' has been read.
                                                             Pump(Function() u.btnDownload.Enabled)
                                                             shown = u.lblInstalled.Text & "|" & u.lblAvailable.Text
                                                             u.Close()
                                                         End Sub)
                main.Show()
                ' A stamp within the last minute means the check has finished.
                Pump(Function() Settings.AutoCheckLastDate > Now.AddMinutes(-1))
                Assert.Equal(BELLETIX.My.Resources.UpdateAvailableMessage1 & vbNewLine & BELLETIX.My.Resources.UpdateAvailableMessage2, d.Messages(0))
            End Using
            Assert.Equal("Version " & BELLETIX.My.MyProject.Application.Info.Version.ToString & "|" & BELLETIX.My.Resources.UpdateAvailableMessage1 & " 99.1.0.0", shown)

            ' Not due again within AutoCheckPeriod; due with a missing update file: nothing changes.
            For Each c In {(Now.AddDays(-1), url), (#1/1/2000#, New Uri(file & ".missing").AbsoluteUri)}
                Settings.AutoCheckLastDate = c.Item1
                OEM.UpdateURL = c.Item2
                Using d As New Dialogs()
                    ' Called directly. The form is already shown, and its own check has already
                    ' stamped the date.
                    main.AutoCheckUpdate()
                    ' Waits one second for a dialog that must not come, then checks that the date
                    ' is unchanged.
                    Pump(Function() d.Messages.Count > 0, 1)
                    Assert.Empty(d.Messages)
                End Using
                Assert.Equal(c.Item1, Settings.AutoCheckLastDate)
            Next
            main.Close()
        Finally
            IO.File.Delete(file)
            OEM.UpdateURL = url
            Settings.AutoCheckLastDate = last
        End Try
    End Sub

    <Fact>
    Public Sub SettingsNeverAssignedKeepTheirDefaultsWhenSavedAtExit()
        Dim lang = Settings.Language, ui = Thread.CurrentThread.CurrentUICulture
        Try
            ' Reload drops in-memory changes, so only values from the settings store and the
            ' defaults remain.
            Settings.Reload()
            Startup()
            Settings.Save()
            Settings.Reload()
            ' The defaults are "en", checking on, 1/1/2000 and a period of 7.
            Assert.Equal(("en", True, #1/1/2000#, 7), (Settings.Language, Settings.AutoCheckNewSoftwareVersion, Settings.AutoCheckLastDate, Settings.AutoCheckPeriod))
        Finally
            Settings.Language = lang
            Thread.CurrentThread.CurrentUICulture = ui
        End Try
    End Sub

    <Fact>
    Public Sub ChosenLanguageIsStoredAndEveryTextFollowsAfterTheRestart()
        Dim lang = Settings.Language, ui = Thread.CurrentThread.CurrentUICulture
        Dim main = NewMain()
        Try
            Dim menu = CType(main.btnSites.Owner.Items("btnLanguage"), ToolStripDropDownButton)
            Assert.Equal({"English", "Italiano", "Español", "Nederlands", "Français", "Deutsch", "Português"}, menu.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text))
            Assert.All(menu.DropDownItems.Cast(Of ToolStripItem), Sub(i) Assert.NotNull(i.Image))
            Using d As New Dialogs(Dialogs.Press("OK"))
                ' Index 5 is "Deutsch" in the order asserted above.
                menu.DropDownItems(5).PerformClick()
                Assert.Equal({BELLETIX.My.Resources.RestartApp}, d.Messages)
            End Using
            Assert.Equal("de", Settings.Language)
            main.Close()

            Startup()
            main = NewMain()
            Assert.Equal({"Standorte", "Zutrittsprofile", "Hilfe", "Beenden", "Deutsch"}, {main.btnSites.Text, main.btnAL.Text, main.btnHelp.Text, main.btnClose.Text, main.btnSites.Owner.Items("btnLanguage").Text})
            ' Every satellite translates each string (numbers and names aside).
            Dim rm = BELLETIX.My.Resources.ResourceManager
            ' With tryParents False, each culture's own set holds only its own entries, so a key
            ' it lacks gives Nothing.
            Dim neutral = rm.GetResourceSet(CultureInfo.InvariantCulture, True, False).Cast(Of Collections.DictionaryEntry).Where(Function(x) TypeOf x.Value Is String).ToList
            For Each code In {"it", "es", "nl", "fr", "de", "pt"}
                Dim own = rm.GetResourceSet(New CultureInfo(code), True, False)
                Assert.All(neutral, Sub(x) Assert.NotNull(own.GetString(CStr(x.Key))))
                ' More than 90% of the strings must differ from the neutral ones. With 100
                ' strings, at least 91 must be translated; the culture code names the failing
                ' language.
                Assert.True(neutral.Where(Function(x) own.GetString(CStr(x.Key)) <> CStr(x.Value)).Count > 0.9 * neutral.Count, code)
            Next
            main.Close()
        Finally
            Settings.Language = lang
            Thread.CurrentThread.CurrentUICulture = ui
        End Try
    End Sub
End Class
