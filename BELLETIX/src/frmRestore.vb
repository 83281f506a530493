''' <summary>
''' Lists backed-up Access databases and restores a chosen one. On load it scans the backup folder,
''' keeps the matching file names without their extension in FullNamesList, and fills the site combo
''' with distinct site names. Choosing a site fills the grid with that site's backup timestamps.
''' Clicking a row's restore cell copies that backup over the site's live database. The grid is
''' filled from FullNamesList, which only the load handler sets.
''' </summary>
Public Class frmRestore
    Private ReadOnly RestoreText As String = My.Resources.RestorePreviousVersion
    Private ReadOnly RestoreDoneText As String = My.Resources.RestoreDoneText
    Private ReadOnly LocalDBPath As String = My.Application.Info.DirectoryPath & "\Database"
    Private ReadOnly RepositoryBackupFolder As String = LocalDBPath & "\RepositoryBackup"
    Private FullNamesList() As String
    Private ReadOnly Sites As New List(Of String)

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Text = RestoreText
        lblSite.Text = My.Resources.Site
        colBackupDate.HeaderText = My.Resources.BackupFileDate
        btnOpenBackupFolder.Text = My.Resources.OpenBackupFolder
        btnClose.Text = My.Resources.CloseX

    End Sub

    Private Sub frmRestore_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The Catch swallows errors, so the cursor is always reset at the end.
        Cursor = Cursors.WaitCursor
        Try
            If IO.Directory.Exists(RepositoryBackupFolder) Then
                FullNamesList = IO.Directory.GetFiles(RepositoryBackupFolder, "*.accdb", IO.SearchOption.TopDirectoryOnly)
                If FullNamesList.Count > 0 Then
                    For i = 0 To FullNamesList.Count - 1
                        FullNamesList(i) = IO.Path.GetFileName(FullNamesList(i))
                        ' Files that don't fit the pattern stay in the list with their extension,
                        ' so they can never match the timestamp test in the site handler.
                        If FullNamesList(i) Like "* ####.##.## ##.##.##.accdb" Then
                            FullNamesList(i) = Strings.Left(FullNamesList(i), FullNamesList(i).Length - 6)
                            ' After the 6-character ".accdb" is removed, the last 20 characters
                            ' are a space plus the 19-character timestamp. For example, "Main"
                            ' plus 20 characters is 24 long, and cutting 20 leaves "Main".
                            Dim site = Strings.Left(FullNamesList(i), FullNamesList(i).Length - 20)
                            ' A site usually has several backups, so Sites keeps the combo free of
                            ' duplicates.
                            If Not Sites.Contains(site) Then
                                Sites.Add(site)
                                comboSites.Items.Add(site)
                            End If
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            MsgBox("Error in " & System.Reflection.MethodInfo.GetCurrentMethod.Name & ", Exception:  ," & ex.Message)
        End Try
        Cursor = Cursors.Default
    End Sub

    Private Sub comboSites_SelectedIndexChanged(sender As Object, e As EventArgs) Handles comboSites.SelectedIndexChanged
        Try
            dgvCopies.Rows.Clear()

            For i = 0 To FullNamesList.Count - 1
                ' The site name is compared as text, since it may hold characters that Like reads
                ' as a pattern (#, ?, *, [).
                If FullNamesList(i).StartsWith(comboSites.Text & " ") AndAlso Mid(FullNamesList(i), comboSites.Text.Length + 2) Like "####.##.## ##.##.##" Then
                    ' The backup date is the last 19 characters. The second cell shows the restore
                    ' caption.
                    dgvCopies.Rows.Add(Microsoft.VisualBasic.Right(FullNamesList(i), 19), RestoreText)
                End If
            Next
        Catch ex As Exception
            MsgBox("Error in " & System.Reflection.MethodInfo.GetCurrentMethod.Name & ", Exception:  ," & ex.Message)
        End Try

    End Sub

    Private Sub dgvCopies_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvCopies.CellClick
        Try
            ' Only the restore column reacts, and header clicks (row -1) are ignored.
            If e.ColumnIndex <> colRestore.Index OrElse e.RowIndex < 0 Then Exit Sub

            ' The backup's name is rebuilt from the site and the timestamp. The live database at
            ' Database\site.accdb is overwritten.
            IO.File.Copy(RepositoryBackupFolder & "\" & comboSites.Text & " " & dgvCopies(colBackupDate.Index, e.RowIndex).Value.ToString() & ".accdb",
                         My.Application.Info.DirectoryPath & "\Database\" & comboSites.Text & ".accdb", True)

            MsgBox(RestoreDoneText)

        Catch ex As Exception
            MsgBox("Error in " & System.Reflection.MethodInfo.GetCurrentMethod.Name & ", Exception:  ," & ex.Message)
        End Try
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Close()
    End Sub

    Private Sub btnOpenBackupFolder_Click(sender As Object, e As EventArgs) Handles btnOpenBackupFolder.Click

        ' Opens Explorer at the backup folder.
        Process.Start("explorer.exe", RepositoryBackupFolder)

    End Sub
End Class
