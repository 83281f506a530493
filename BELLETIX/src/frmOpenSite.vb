' Lets the user pick an Access site database from the sites folder, or create a new one, and
' reports the choice through SiteNameToOpen with an OK dialog result. Loading scans the folder and
' fills the list with every site except BTSistem and the one already open. It opens automatically
' when exactly one site file is counted. Adding a site rescans the folder so the new file appears.
Imports System.IO

Public Class frmOpenSite

    Friend SiteNameToOpen As String = ""
    ''' <summary>
    ''' Counts site files found, including the currently open one, so it can differ from the list's
    ''' item count.
    ''' </summary>
    Dim SitesNumber As Integer

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        subSetupText()

    End Sub

    Sub subSetupText()
        Me.Text = My.Resources.Sites
        btnAddSite.Text = My.Resources.NewSite
        btnOpen.Text = My.Resources.Open
        btnExit.Text = My.Resources.Cancel
    End Sub

    Private Sub frmOpenSite_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        subShowSites()


        'BTSistem isto ne se odbrojuva
        If SitesNumber = 1 Then btnOpen_Click(Nothing, Nothing)
    End Sub

    Private Sub subShowSites()
        Me.Cursor = Cursors.WaitCursor
        ListSites.Items.Clear()
        SitesNumber = 0

        Try
            For Each s As String In Directory.GetFiles(SitesFolder, "*.accdb", SearchOption.TopDirectoryOnly)
                ' Strips the extension, so Shop.accdb gives Shop.
                Dim FileSiteName As String = Replace(Path.GetFileName(s), ".accdb", "")
                If FileSiteName = "BTSistem" Then Continue For
                SitesNumber += 1
                If FileSiteName <> SiteName Then
                    ListSites.Items.Add(FileSiteName)
                End If

            Next
            ' Preselecting the first item makes ListSites.Text hold a name when btnOpen_Click
            ' reads it.
            If ListSites.Items.Count > 0 Then ListSites.SelectedIndex = 0

            btnOpen.Enabled = ListSites.Items.Count > 0
        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name & ", Exception: ," & ex.Message)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnHelp_Click(sender As System.Object, e As System.EventArgs) Handles btnHelp.Click
        Try
            Help.ShowHelp(Me, HelpFile, HelpNavigator.Topic, "opensite.html")

        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name & ", Exception: ," & ex.Message)
        End Try
    End Sub

    Private Sub btnAddSite_Click(sender As System.Object, e As System.EventArgs) Handles btnAddSite.Click
        Dim NewSiteName As String = ""
        Dim Created As Boolean = False
        Try
            NewSiteName = InputBox(My.Resources.EnterNewSiteName)
            ' A cancelled InputBox returns an empty string, so nothing is created and the list is
            ' not reloaded.
            If NewSiteName.Length = 0 Then Exit Sub

            If File.Exists(SitesFolderSlash & NewSiteName & ".accdb") Then
                MsgBox(My.Resources.SiteExist)
                Exit Sub
            End If

            Created = CreateNewAccessSite(NewSiteName)
        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name & ", Exception: ," & ex.Message)
        End Try
        ' This reloads the list from disk, which selects the first sorted name; a new site is then
        ' selected, ready to open.
        subShowSites()
        If Created Then ListSites.SelectedItem = NewSiteName
    End Sub

    Private Sub btnOpen_Click(sender As Object, e As System.EventArgs) Handles btnOpen.Click
        If ListSites.Items.Count = 0 Then Exit Sub
        SiteNameToOpen = ListSites.Text
        ' Setting DialogResult closes a modally shown form; SiteNameToOpen is assigned first so it
        ' already holds the choice.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnExit_Click(sender As System.Object, e As System.EventArgs) Handles btnExit.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

End Class
