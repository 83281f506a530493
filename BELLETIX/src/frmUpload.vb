' Lists each Access database in the application's Database folder next to the last-write times of
' its local file and of a same-named zip in the repository folder from SyncOptions, and lets the
' user upload one. Loading fills the grid once. Clicking a row's commit cell rebuilds that zip
' from the local .accdb, AES-256 encrypted with the configured password. The handlers share only
' the site name in column colSite and the path conventions built from it.
Imports System.IO
Imports System.Reflection
Imports Ionic.Zip

Public Class frmUpload

  Private UploadText As String = My.Resources.UploadToRepository
  Private RepositoryDate As String = My.Resources.RepositoryDate
  Private LocalDBPath As String = My.Application.Info.DirectoryPath & "\Database"

  Private NeverRepositoryFileWarning As String = My.Resources.NeverRepositoryFileWarning
  Private DatabaseUploadedText As String = My.Resources.DatabaseUploadedText

  Public Sub New()
    InitializeComponent()
    Me.Text = UploadText

    colSite.HeaderText = My.Resources.Site
    colUploadDate.HeaderText = My.Resources.RepositoryDate
    colLocalDate.HeaderText = My.Resources.LocalDBDate
    btnClose.Text = My.Resources.CloseX
  End Sub

  Private Sub frmUpload_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    Me.Cursor = Cursors.WaitCursor
    Try
      Dim acc As String() = Directory.GetFiles(LocalDBPath, "*.accdb", SearchOption.TopDirectoryOnly)
      If acc.Count > 0 Then
        For i As Integer = 0 To acc.Count - 1
          acc(i) = Path.GetFileName(acc(i))
          ' Drops the six-character ".accdb" extension, so "Paris.accdb" becomes "Paris", the name
          ' used for both paths.
          acc(i) = Strings.Left(acc(i), acc(i).Length - 6)
        Next
        Array.Sort(acc)

        For i As Integer = 0 To acc.Count - 1
          ' BTSistem is left out of the grid.
          If acc(i) <> "BTSistem" Then
            Dim locstr As String = Format(File.GetLastWriteTime(LocalDBPath & "\" & acc(i) & ".accdb"), "yyyy/MM/dd HH:mm:ss")
            Dim repstr As String = ""
            Dim repzipPath As String = SyncOptions.Folder & "\" & acc(i) & ".zip"
            ' Without a repository zip the repository date cell stays empty.
            If File.Exists(repzipPath) Then
              repstr = Format(File.GetLastWriteTime(repzipPath), "yyyy/MM/dd HH:mm:ss")
            End If
            ' Values follow the column order site, repository date, local date, then the commit
            ' button text.
            dgvSites.Rows.Add(acc(i), repstr, locstr, UploadText)
          End If
        Next
      End If
    Catch ex As Exception
      MsgBox("Error in " & MethodBase.GetCurrentMethod().Name & ", Exception:  ," & ex.Message)
    End Try
    Me.Cursor = Cursors.Default
  End Sub

  Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
    Me.Close()
  End Sub

  Private Sub dgvSites_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSites.CellClick
    ' RowIndex >= 0 ignores clicks on the header row.
    If e.ColumnIndex = colCommit.Index AndAlso e.RowIndex >= 0 Then
      If Not Directory.Exists(SyncOptions.Folder) Then
        MsgBox(My.Resources.NoRepositoryFolder)
        Exit Sub
      End If

      Me.Cursor = Cursors.WaitCursor
      Dim acc As String = dgvSites(colSite.Index, e.RowIndex).Value.ToString
      Dim accpath As String = My.Application.Info.DirectoryPath & "\Database\" & acc & ".accdb"
      Dim zippath As String = SyncOptions.Folder & "\" & acc & ".zip"
      Try
        ' A missing zip reports a 1601 time, so the warning appears only when an existing zip is
        ' newer than the local database.
        If File.GetLastWriteTime(zippath) > File.GetLastWriteTime(accpath) Then
          If MsgBox(NeverRepositoryFileWarning, vbYesNo) <> MsgBoxResult.Yes Then
            Me.Cursor = Cursors.Default
            Exit Sub
          End If
        End If

        Using zip = New ZipFile()
          zip.Password = SyncOptions.ZIPPassword
          zip.Encryption = EncryptionAlgorithm.WinZipAes256
          ' The empty directory places the .accdb at the archive root.
          zip.AddFile(accpath, "")
          zip.Save(zippath)
        End Using
        MsgBox(DatabaseUploadedText)

      Catch ex As Exception
        MsgBox("Error in " & MethodBase.GetCurrentMethod().Name & ", Exception:  ," & ex.Message)
      End Try
      Me.Cursor = Cursors.Default
    End If

  End Sub
End Class
