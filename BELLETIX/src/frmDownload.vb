' Lists the site archives found in the shared repository folder next to the matching local Access
' databases, and lets the user extract an archive into the local Database folder. subRefresh
' rebuilds the grid from both folders. Clicking the action cell backs up any local database after
' confirmation, checks the archive's entry paths and then extracts it. Two file system watchers
' call subRefresh whenever either folder changes, so the grid stays current without a manual
' reload.
Imports System.IO
Imports Ionic.Zip

Public Class frmDownload
    Dim DownloadText As String = My.Resources.Download
    Dim RepositoryDate As String = My.Resources.RepositoryDate
    Dim DatabaseUpdatedText As String = My.Resources.DatabaseUpdatedText
    Dim AddText As String = My.Resources.Add
    Dim DBWillBeReplacedWarning As String = My.Resources.DBWillBeReplacedWarning
    ''' <summary>
    ''' Relative to the executable's folder; the backup folder below is nested inside it.
    ''' </summary>
    Dim LocalDBPath As String = My.Application.Info.DirectoryPath & "\Database"
    Dim RepositoryBackupFolder As String = LocalDBPath & "\RepositoryBackup"
    Public Sub New()

        InitializeComponent()
        Me.Text = DownloadText

        colSite.HeaderText = My.Resources.Site
        colUploadDate.HeaderText = My.Resources.RepositoryDate
        colLocalDate.HeaderText = My.Resources.LocalDBDate
        btnOpenLocalFolder.Text = My.Resources.OpenLocalDBFolder
        btnOpenRepositoryFolder.Text = My.Resources.OpenRepositoryFolder
        btnClose.Text = My.Resources.CloseX
    End Sub
    Private Sub frmDownload_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The watcher paths are set and the grid is filled before events are enabled, so the first
        ' load does not also start a refresh from a watcher.
        fswRepositary.Path = SyncOptions.Folder

        fswLocal.Path = Path.GetFullPath(LocalDBPath)
        subRefresh()
        fswLocal.EnableRaisingEvents = True
        fswRepositary.EnableRaisingEvents = True
    End Sub
    Public Sub subRefresh()
        Cursor = Cursors.WaitCursor
        dgvSites.Rows.Clear()
        Try
            ' The grid is cleared before this call, so a missing folder leaves an empty grid and
            ' shows a message instead of keeping stale rows.
            Dim fileNames As String() = IO.Directory.GetFiles(SyncOptions.Folder, "*.zip", SearchOption.TopDirectoryOnly)

            If fileNames.Count > 0 Then
                For i = 0 To fileNames.Count - 1
                    fileNames(i) = Path.GetFileName(fileNames(i))
                    ' Cuts the four characters of ".zip", so "SiteA.zip" becomes the site name
                    ' "SiteA".
                    fileNames(i) = Strings.Left(fileNames(i), fileNames(i).Length - 4)
                Next
                Array.Sort(fileNames)
                For i = 0 To (fileNames.Count - 1)
                    'Ne sime Default bazu
                    If fileNames(i) <> "BTSistem" Then
                        ' The year-first format keeps these text dates in the same order as the
                        ' times they stand for.
                        Dim uploadDate As String = Format(File.GetLastWriteTime(SyncOptions.Folder & "\" & fileNames(i) & ".zip"), "yyyy/MM/dd HH:mm:ss")
                        Dim localDate As String = ""
                        ' The action cell shows "Add" when there is no local database and the
                        ' download text when one exists; the click handler reads this text to
                        ' decide whether to back up first.
                        Dim action As String = AddText
                        Dim localFile As String = LocalDBPath & "\" & fileNames(i) & ".accdb"
                        If File.Exists(localFile) Then
                            localDate = Format(File.GetLastWriteTime(localFile), "yyyy/MM/dd HH:mm:ss")
                            action = DownloadText
                        End If
                        dgvSites.Rows.Add(fileNames(i), uploadDate, localDate, action)
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox("Error in " & System.Reflection.MethodInfo.GetCurrentMethod.Name & ", Exception: " & ex.Message)
        End Try
        Cursor = Cursors.Default
    End Sub

    Private Sub dgvSites_CellClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvSites.CellClick
        If Not (Directory.Exists(SyncOptions.Folder)) Then
            MsgBox(My.Resources.NoRepositoryFolder)
            Exit Sub
        End If
        Cursor = Cursors.WaitCursor
        Try
            ' A RowIndex of -1 is the header row; clicks there or outside the action column do
            ' nothing.
            If e.ColumnIndex <> colUpdate.Index OrElse e.RowIndex < 0 Then
                Cursor = Cursors.Default
                Exit Sub
            End If

            Dim SiteName As String = dgvSites(0, e.RowIndex).Value.ToString
            Dim LocalDBName = dgvSites(0, e.RowIndex).Value.ToString & ".accdb"

            If Not (Directory.Exists(RepositoryBackupFolder)) Then
                Directory.CreateDirectory(RepositoryBackupFolder & "\")
            End If
            ' Only a replacement asks for confirmation and makes a backup; adding a new site
            ' extracts with no prompt.
            If dgvSites(e.ColumnIndex, e.RowIndex).Value.ToString = DownloadText Then
                If MsgBox(DBWillBeReplacedWarning, MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                    Cursor = Cursors.Default
                    Exit Sub
                End If

                If File.Exists(LocalDBPath & "\" & LocalDBName) Then
                    ' The backup name adds a timestamp with dots instead of colons, which Windows
                    ' file names do not allow, so each backup gets a new file.
                    File.Copy(LocalDBPath & "\" & LocalDBName, RepositoryBackupFolder & "\" & SiteName & " " & Format(Now, "yyyy.MM.dd HH.mm.ss") & ".accdb")
                End If
            End If
            Using zip = ZipFile.Read(SyncOptions.Folder & "\" & dgvSites(0, e.RowIndex).Value.ToString & ".zip")
                zip.Password = SyncOptions.ZIPPassword
                ' The trailing separator stops a sibling folder whose name begins with "Database"
                ' from passing the prefix test.
                Dim baseFolder As String = Path.GetFullPath(LocalDBPath).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
                ' Every entry is checked before anything is written, so an entry that resolves
                ' outside the Database folder stops the extraction with no files written.
                For Each entry As ZipEntry In zip
                    Dim targetPath As String = Path.GetFullPath(Path.Combine(LocalDBPath, entry.FileName))
                    If Not targetPath.StartsWith(baseFolder, StringComparison.OrdinalIgnoreCase) Then
                        Throw New IOException("Invalid entry path in archive: " & entry.FileName)
                    End If
                Next
                ' Existing files are overwritten without a prompt, which is why the backup is
                ' taken first.
                zip.ExtractAll(LocalDBPath, ExtractExistingFileAction.OverwriteSilently)
            End Using
            MsgBox(DatabaseUpdatedText)

        Catch ex As Exception
            MsgBox("Error in " & System.Reflection.MethodInfo.GetCurrentMethod.Name & ", Exception:  ," & ex.Message)
        End Try
        Cursor = Cursors.Default
    End Sub


    Private Sub btnOpenRepositoryFolder_Click(sender As Object, e As EventArgs) Handles btnOpenRepositoryFolder.Click
        Process.Start("explorer.exe", SyncOptions.Folder)
    End Sub

    Private Sub btnOpenLocalFolder_Click(sender As Object, e As EventArgs) Handles btnOpenLocalFolder.Click
        Process.Start("explorer.exe", LocalDBPath)
    End Sub

    ''' <summary>
    ''' One handler serves both watchers; any create, delete or change, including the files written
    ''' during extraction, rebuilds the whole grid.
    ''' </summary>
    Private Sub fswRepositary_Changed(sender As Object, e As FileSystemEventArgs) Handles fswRepositary.Created, fswRepositary.Deleted, fswRepositary.Changed, fswLocal.Created, fswLocal.Deleted, fswLocal.Changed
        Me.subRefresh()
    End Sub

    Private Sub fswRepositary_Renamed(sender As Object, e As RenamedEventArgs) Handles fswRepositary.Renamed, fswLocal.Renamed
        Me.subRefresh()

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
