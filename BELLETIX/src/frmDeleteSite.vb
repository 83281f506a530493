' Lists the site databases (.accdb files) in the sites folder and lets the user delete one after
' confirming. The constructor sets localized captions, Load fills the list, and each deletion
' re-runs the same fill so the list matches the folder.
Imports System.IO

Public Class frmDeleteSite
    Friend SiteNameToOpen As String = ""
    Friend NewSite As Boolean

    Sub New()
        InitializeComponent()

        subSetupText()
    End Sub

    Sub subSetupText()
        Me.Text = My.Resources.Resources.Sites
        btnDelete.Text = My.Resources.Resources.Delete
        btnExit.Text = My.Resources.Resources.ExitX
    End Sub

    Private Sub frmDeleteSite_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        subShowSites()
    End Sub

    Private Sub subShowSites()
        Cursor = Cursors.WaitCursor
        ListSites.Items.Clear()

        Try
            ' Only top-level .accdb files are read; "Shop.accdb" becomes the site name "Shop".
            Dim filenames() As String = Directory.GetFiles(SitesFolder, "*.accdb", SearchOption.TopDirectoryOnly)
            For Each filename As String In filenames
                Dim strSite As String = Replace(Path.GetFileName(filename), ".accdb", "")
                ' The currently open site and BTSistem are never listed, so they cannot be deleted
                ' from here.
                If strSite <> SiteName AndAlso strSite <> "BTSistem" Then ListSites.Items.Add(strSite)
            Next
            ' Selecting the first item makes ListSites.Text name a site before Delete is enabled.
            If ListSites.Items.Count > 0 Then ListSites.SelectedIndex = 0
            btnDelete.Enabled = ListSites.Items.Count > 0
        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name & ", Exception: ," & ex.Message)
        End Try
        Cursor = Cursors.Default
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Try
            Help.ShowHelp(Me, HelpFile, HelpNavigator.Topic, "deletesite.html")
        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name & ", Exception: ," & ex.Message)
        End Try
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        Try
            If ListSites.Items.Count = 0 Then Exit Sub
            If MsgBox(My.Resources.Resources.DeleteSite & " " & ListSites.Text & "?", vbYesNo) = vbYes Then
                ' The file path is rebuilt from the selected name. The list is then refilled, so
                ' the deleted site disappears.
                File.Delete(SitesFolderSlash & ListSites.Text & ".accdb")
                subShowSites()
            End If
        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name & ", Exception: ," & ex.Message)
        End Try
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        ' Setting DialogResult closes the form when it is shown modally.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

End Class
