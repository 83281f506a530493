Imports System.IO
Imports System.Reflection
Imports BELLETIX
Imports Ionic.Zip

''' <summary>
''' The repository jobs from MDIMain's Repository menu with no site open: configuration,
''' upload, download and restore, each through its form, and the checks download makes. The
''' repository is a new folder under /tmp (a forward-slash path, as a Linux user picks it).
''' </summary>
Public Class RepositoryTests
    Implements IDisposable

    ''' <summary>
    ''' One password serves every zip these tests write and the SyncOptions the constructor sets, so
    ''' an upload and a later download can agree on it.
    ''' </summary>
    Private Const Pw As String = "Zip-Pass1"
    ''' <summary>
    ''' Each test instance gets its own repository folder, named from a fresh GUID, and Dispose
    ''' deletes it with everything inside.
    ''' </summary>
    Private ReadOnly repo As String = Path.Combine(Path.GetTempPath(), "repo" & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' Download writes its backups to this folder and restore lists them from it, so Dispose also
    ''' clears matching files here.
    ''' </summary>
    Private ReadOnly backups As String = SitesFolderSlash & "RepositoryBackup"
    ''' <summary>
    ''' Dispose deletes any file in the sites or backup folder whose name starts with one of these
    ''' names, which also catches a site's timestamped backups.
    ''' </summary>
    Private ReadOnly created As New List(Of String)
    Private ReadOnly main As MDIMain

    Public Sub New()
        Directory.CreateDirectory(repo)
        ' The global SyncOptions is set before MDIMain is made, so every Repository job points at
        ' this test's folder and password unless a test replaces them.
        SyncOptions = New stDBSync With {.Folder = repo, .ZIPPassword = Pw}
        BELLETIX.My.MyProject.Application.getOEM()
        main = New MDIMain()
        main.Show()
        ' Pumps the message queue once so the shown main window has finished its pending work
        ' before a test clicks its buttons.
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        main.Close()
        Directory.Delete(repo, True)
        ' The backup folder exists only once a download or restore has made it, so an empty array
        ' stands in for it rather than reading a missing folder.
        For Each f In Directory.GetFiles(SitesFolder).Concat(If(Directory.Exists(backups), Directory.GetFiles(backups), {}))
            If created.Any(Function(n) Path.GetFileName(f).StartsWith(n)) Then File.Delete(f)
        Next
    End Sub

    Private Shared Function FileOf(name As String) As String
        Return SitesFolderSlash & name & ".accdb"
    End Function

    ''' <summary>A new site made the way the program makes it; deleted when the test ends.</summary>
    Private Function NewSite() As String
        ' Sites are named "Repo" plus eight hex digits of a GUID, so Dispose's prefix match cannot
        ' reach any other site.
        Dim name = "Repo" & Guid.NewGuid.ToString("N").Substring(0, 8)
        created.Add(name)
        ' CreateNewAccessSite reports the new site in a message; Answer presses its OK, or closes
        ' it if it has no OK.
        Using d As New Dialogs(Answer("OK"))
            Assert.True(CreateNewAccessSite(name))
        End Using
        Return name
    End Function

    ''' <summary>Writes repo/zipName.zip holding the file under entryName, as an upload writes it.</summary>
    Private Sub Zip(zipName As String, entryName As String, source As String, password As String)
        ' This is the same password and WinZipAes256 encryption that the upload test finds in an
        ' uploaded zip, so download reads these zips as it would an uploaded one.
        Using z As New ZipFile With {.Password = password, .Encryption = EncryptionAlgorithm.WinZipAes256}
            z.AddEntry(entryName, File.ReadAllBytes(source))
            z.Save(Path.Combine(repo, zipName & ".zip"))
        End Using
    End Sub

    ''' <summary>A user's click on a grid cell (raises the grid's CellClick).</summary>
    Private Shared Sub ClickCell(g As DataGridView, column As Integer, site As String)
        ' The row is chosen by the site name in the first cell; First throws if the site is not
        ' listed.
        Dim row = g.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(0).Value.ToString = site).Index
        ' OnCellClick is protected, so it is called through reflection to raise CellClick for that
        ' cell exactly as a mouse click would.
        GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, {New DataGridViewCellEventArgs(column, row)})
    End Sub

    ''' <summary>Each listed row's cells by site name.</summary>
    Private Shared Function Rows(g As DataGridView) As Dictionary(Of String, String())
        ' Names must be unique within the grid, since ToDictionary throws on a repeated key.
        Return g.Rows.Cast(Of DataGridViewRow).ToDictionary(Function(r) r.Cells(0).Value.ToString, Function(r) r.Cells.Cast(Of DataGridViewCell).Select(Function(c) c.Value.ToString).ToArray)
    End Function

    ''' <summary>Drives a repository form as the user would; the form is closed even if a step fails.</summary>
    Private Shared Function Drive(Of T As Form)(steps As Action(Of T)) As Action(Of Form)
        Return Sub(f)
                   Try
                       ' The cast fails if a different form turns up, and that failure still
                       ' reaches Finally, so the modal form is closed and the click that opened it
                       ' can return.
                       steps(CType(f, T))
                   Finally
                       f.Close()
                   End Try
               End Sub
    End Function

    ''' <summary>Presses the message's button; a message without it is closed, so a failing job cannot hang.</summary>
    Private Shared Function Answer(button As String) As Action(Of Form)
        Return Sub(f)
                   Try
                       ' Any failure to find or press the button is caught, so a message with
                       ' other buttons is closed instead of left waiting.
                       Dialogs.Press(button)(f)
                   Catch
                       f.Close()
                   End Try
               End Sub
    End Function

    ''' <summary>Answers Mono's folder browser: the user picks this folder and presses OK.</summary>
    Private Shared Function Pick(folder As String) As Action(Of Form)
        Return Sub(f)
                   ' The Mono dialog form holds its FolderBrowserDialog in a private "owner"
                   ' field; the path is set there before OK is pressed, so the caller reads it as
                   ' the user's choice.
                   CType(f.GetType.GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), FolderBrowserDialog).SelectedPath = folder
                   Dialogs.Press("OK")(f)
               End Sub
    End Function

    ''' <summary>
    ''' The folder button is pressed twice: first answered with the repository, then with the sites
    ''' folder, and the Folder read back afterwards is still the repository.
    ''' </summary>
    <Fact>
    Public Sub ConfigurationRefusesTheDatabaseFolderAndSavesEncryptedSettingsThatTheNextStartReads()
        Dim ini = BELLETIX.My.MyProject.Application.Info.DirectoryPath & "\Settings.ini"
        ' Blank settings ensure that the values read back later can only have come from the form's
        ' Save.
        SyncOptions = New stDBSync With {.Folder = "", .ZIPPassword = ""}
        Using d As New Dialogs(Drive(Of frmRepositoryOptions)(Sub(o)
                o.btnFolder.PerformClick()
                o.btnFolder.PerformClick()
                o.txtZIPPassword.Text = Pw
                o.btnSave.PerformClick()
            End Sub), Pick(repo), Pick(Path.GetFullPath(SitesFolder)))
            main.BtnRepositoryConfiguration.PerformClick()
        End Using
        ' The file is read before it is deleted; the checks below require that neither the folder
        ' path nor the password appears in its text as written.
        Dim text = File.ReadAllText(ini)
        ' Clearing SyncOptions and calling subGetSettings reloads from Settings.ini as the next
        ' start would, which proves the encrypted values decode back.
        SyncOptions = New stDBSync
        subGetSettings()
        File.Delete(ini)
        Assert.False(text.Contains(repo) OrElse text.Contains(Pw))
        Assert.Equal({repo, Pw}, {SyncOptions.Folder, SyncOptions.ZIPPassword})
    End Sub

    ''' <summary>
    ''' The first click on a's commit cell uploads it; the second finds the zip already there and is
    ''' answered No, so the zip's write time stays as recorded between the clicks.
    ''' </summary>
    <Fact>
    Public Sub UploadListsTheSitesAndWritesAnAesZipHoldingTheSiteAskingBeforeReplacingANewerZip()
        Dim a = NewSite(), b = NewSite()
        Dim zipPath = Path.Combine(repo, a & ".zip")
        Dim listed As Dictionary(Of String, String()) = Nothing, stamp As Date
        Using d As New Dialogs(Drive(Of frmUpload)(Sub(u)
                listed = Rows(u.dgvSites)
                ClickCell(u.dgvSites, u.colCommit.Index, a)
                stamp = File.GetLastWriteTime(zipPath)
                ClickCell(u.dgvSites, u.colCommit.Index, a)
            End Sub), Answer("OK"), Answer("No"))
            main.BtnRepositoryUpload.PerformClick()
            ' The first recorded entry is skipped; the rest are the upload confirmation, then the
            ' replace warning that was answered No.
            Assert.Equal({BELLETIX.My.Resources.DatabaseUploadedText, BELLETIX.My.Resources.NeverRepositoryFileWarning}, d.Messages.Skip(1))
        End Using
        ' The row was read before any click: the site name, an empty cell, the site file's write
        ' time as yyyy/MM/dd HH:mm:ss, and the upload action text.
        Assert.Equal({a, "", Format(File.GetLastWriteTime(FileOf(a)), "yyyy/MM/dd HH:mm:ss"), BELLETIX.My.Resources.UploadToRepository}, listed(a))
        Assert.True(listed.ContainsKey(b))
        Assert.Equal(stamp, File.GetLastWriteTime(zipPath))
        Using z = ZipFile.Read(zipPath), ms As New MemoryStream
            ' Single throws unless the zip holds exactly one entry, which must be named after the
            ' site with the .accdb extension.
            Dim entry = z.Single()
            Assert.Equal({a & ".accdb", "WinZipAes256"}, {entry.FileName, entry.Encryption.ToString})
            entry.ExtractWithPassword(ms, Pw)
            Assert.Equal(File.ReadAllBytes(FileOf(a)), ms.ToArray)
        End Using
    End Sub

    ''' <summary>
    ''' Site a exists locally with other content, so its download is confirmed with Yes and backed
    ''' up; site c exists only in the repository, so its row offers Add until the download creates
    ''' its file.
    ''' </summary>
    <Fact>
    Public Sub DownloadKeepsABackupAndExtractsOrAddsTheSiteAndTheListFollowsTheFolders()
        Dim a = NewSite(), c = NewSite()
        Zip(a, a & ".accdb", FileOf(a), Pw)
        Zip(c, c & ".accdb", FileOf(c), Pw)
        Dim aData = File.ReadAllBytes(FileOf(a)), cData = File.ReadAllBytes(FileOf(c))
        ' Removing c's file after zipping it leaves c only in the repository, which is what turns
        ' its action cell into Add.
        File.Delete(FileOf(c))
        File.WriteAllText(FileOf(a), "local")
        Dim before As Dictionary(Of String, String()) = Nothing, after As Dictionary(Of String, String()) = Nothing
        Using d As New Dialogs(Drive(Of frmDownload)(Sub(frm)
                Dim g = frm.dgvSites
                before = Rows(g)
                ClickCell(g, 3, a)
                ClickCell(g, 3, c)
                ' The list refresh after extracting c is waited for: up to 100 rounds of 50 ms,
                ' about 5 seconds, until c's action cell turns from Add to Download.
                For i = 1 To 100
                    Application.DoEvents()
                    Threading.Thread.Sleep(50)
                    If Rows(g)(c)(3) = BELLETIX.My.Resources.Download Then Exit For
                Next
                after = Rows(g)
            End Sub), Answer("Yes"), Answer("OK"), Answer("OK"))
            main.BtnRepositoryDownload.PerformClick()
            Assert.Equal({BELLETIX.My.Resources.DBWillBeReplacedWarning, BELLETIX.My.Resources.DatabaseUpdatedText, BELLETIX.My.Resources.DatabaseUpdatedText}, d.Messages.Skip(1))
        End Using
        Assert.Equal({BELLETIX.My.Resources.Download, BELLETIX.My.Resources.Add, BELLETIX.My.Resources.Download}, {before(a)(3), before(c)(3), after(c)(3)})
        Assert.Equal(aData, File.ReadAllBytes(FileOf(a)))
        Assert.Equal(cData, File.ReadAllBytes(FileOf(c)))
        ' The backup's name is the site name, a space and a suffix; its content is the local text
        ' that the download replaced.
        Assert.Equal("local", File.ReadAllText(Directory.GetFiles(backups, a & " *.accdb").Single()))
    End Sub

    <Fact>
    Public Sub RestoreListsTheBackupsBySiteAndDateAndCopiesTheChosenOneOverTheSite()
        Dim r = NewSite()
        Directory.CreateDirectory(backups)
        ' The backup is named "site yyyy.MM.dd HH.mm.ss.accdb"; the restore grid lists only the
        ' date part after the site name.
        Dim backup = backups & "\" & r & " 2020.01.02 03.04.05.accdb"
        File.Copy(FileOf(r), backup)
        File.WriteAllText(FileOf(r), "changed")
        Dim dates As String() = Nothing
        Using d As New Dialogs(Drive(Of frmRestore)(Sub(frm)
                ' Choosing the site in the combo fills the copies grid, whose first cell per row
                ' is that date text, so ClickCell can find the row by it.
                frm.comboSites.SelectedItem = r
                dates = Rows(frm.dgvCopies).Keys.ToArray
                ClickCell(frm.dgvCopies, frm.colRestore.Index, dates(0))
            End Sub), Answer("OK"))
            main.BtnRepositoryRestore.PerformClick()
            Assert.Equal(BELLETIX.My.Resources.RestoreDoneText, d.Messages.Last)
        End Using
        Assert.Equal({"2020.01.02 03.04.05"}, dates)
        Assert.Equal(File.ReadAllBytes(backup), File.ReadAllBytes(FileOf(r)))
    End Sub

    ''' <summary>
    ''' Site a's zip is encrypted with another password, so extracting it fails; evil's single entry
    ''' name climbs one folder with "../" and must be refused.
    ''' </summary>
    <Fact>
    Public Sub DownloadRefusesAMissingFolderAWrongPasswordAndAnEntryOutsideTheFolder()
        Dim a = NewSite(), evil = "Repo" & Guid.NewGuid.ToString("N").Substring(0, 8)
        created.Add(evil)
        Zip(a, a & ".accdb", FileOf(a), "another")
        Zip(evil, "../" & evil & ".accdb", FileOf(a), Pw)
        File.WriteAllText(FileOf(a), "local")
        Using d As New Dialogs(Drive(Of frmDownload)(Sub(frm)
                ClickCell(frm.dgvSites, 3, a)
                ClickCell(frm.dgvSites, 3, evil)
            End Sub), Answer("Yes"), Answer("OK"), Answer("OK"), Answer("OK"))
            main.BtnRepositoryDownload.PerformClick()
            ' Four messages are recorded: two from the run before the downloads, then the "Error
            ' in" text for the wrong password and a message naming evil.
            Assert.Equal(4, d.Messages.Count)
            Assert.StartsWith("Error in", d.Messages(2))
            Assert.Contains(evil, d.Messages(3))
        End Using
        ' With a folder that does not exist, download shows only the NoRepositoryFolder message
        ' and opens no form.
        SyncOptions.Folder = repo & "/missing"
        Using d As New Dialogs(Answer("OK"))
            main.BtnRepositoryDownload.PerformClick()
            Assert.Equal({BELLETIX.My.Resources.NoRepositoryFolder}, d.Messages)
        End Using
        Assert.Equal("local", File.ReadAllText(FileOf(a)))
        ' The entry's "../" path must not have produced a file with evil's name in the program's
        ' folder.
        Assert.False(File.Exists(BELLETIX.My.MyProject.Application.Info.DirectoryPath & "/" & evil & ".accdb"))
    End Sub
End Class
