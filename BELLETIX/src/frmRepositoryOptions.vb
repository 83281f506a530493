''' <summary>
''' Dialog that loads the shared SyncOptions folder and ZIP password into its controls, and writes
''' any edits back and calls subSaveSettings only when Save is clicked.
''' </summary>
Public Class frmRepositoryOptions

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        Me.Text = My.Resources.Resources.RepositoryConfiguration
        lblRepositoryFolder.Text = My.Resources.Resources.RepositoryFolder
        lblZIPPassword.Text = My.Resources.Resources.Password
        btnSave.Text = My.Resources.Resources.Save
        lblFolder.Text = SyncOptions.Folder
        txtZIPPassword.Text = SyncOptions.ZIPPassword
    End Sub
    Private Sub btnFolder_Click(sender As Object, e As EventArgs) Handles btnFolder.Click
        Dim folderBrowser As New FolderBrowserDialog

        With folderBrowser
            ' The browser opens at the folder currently shown in the label.
            .SelectedPath = lblFolder.Text
            .ShowNewFolderButton = True
            If .ShowDialog = System.Windows.Forms.DialogResult.OK Then
                ' Adding a backslash and normalising both sides makes "X" and "X\" compare equal,
                ' so picking the folder SitesFolderSlash points to is ignored and the label keeps
                ' its old value.
                If Not IO.Path.GetFullPath(.SelectedPath & "\") = IO.Path.GetFullPath(SitesFolderSlash) Then
                    lblFolder.Text = .SelectedPath
                End If
            End If
        End With
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Closing the form any other way discards the edits.
        SyncOptions.Folder = lblFolder.Text
        SyncOptions.ZIPPassword = txtZIPPassword.Text
        subSaveSettings()
        Me.Close()
    End Sub

End Class
