' Lists the Access databases in the sites folder, except the current site and BTSistem, and lets
' the user create a new one. Loading the form fills the list. Add asks for a name, refuses one
' whose file already exists, and adds the name to the list only when CreateNewAccessSite reports
' success.
Imports System.IO
Imports System.Reflection
Public Class frmAddSite

	Sub New()
		' This call is required by the designer.
		InitializeComponent()
		' Add any initialization after the InitializeComponent() call.
		subSetupText()
	End Sub
	Sub subSetupText()
		Me.Text = My.Resources.Sites
		btnAdd.Text = My.Resources.Add
		btnExit.Text = My.Resources.CloseX
	End Sub

    Private Sub frmAddSite_Load(sender As Object, e As EventArgs) Handles MyBase.Load

		subShowSites()

	End Sub

	Private Sub subShowSites()
		Me.Cursor = Cursors.WaitCursor

		ListSites.Items.Clear()
		Try
			' Only .accdb files directly in SitesFolder are listed; subfolders are ignored.
			Dim files As String() = IO.Directory.GetFiles(SitesFolder, "*.accdb", SearchOption.TopDirectoryOnly)
			For Each iFile In files
				Dim FileSiteName = Replace(System.IO.Path.GetFileName(iFile), ".accdb", "")
				' The open site and BTSistem are skipped.
				If FileSiteName = SiteName Or FileSiteName = "BTSistem" Then
				Else
					ListSites.Items.Add(FileSiteName)
				End If
			Next
			' The first entry is selected so that a non-empty list always has a choice.
			If ListSites.Items.Count > 0 Then ListSites.SelectedIndex = 0

		Catch ex As Exception
			MsgBox(MethodBase.GetCurrentMethod.Name & ", " & "Exception: ," & ex.Message)
		End Try

		Me.Cursor = Cursors.Default
	End Sub

	Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
		Try
			Help.ShowHelp(Me, HelpFile, HelpNavigator.Topic, "createnewsite.html")
		Catch ex As Exception
			MsgBox(MethodBase.GetCurrentMethod.Name & ", " & "Exception: ," & ex.Message)
		End Try
	End Sub

	Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
		Try
			Dim NewSite = InputBox(My.Resources.EnterNewSiteName, "", "")
			' Cancelling the InputBox also returns an empty string, so cancel exits here too.
			If NewSite.Length = 0 Then Exit Sub
			' The check uses the full file name, so an existing database is never recreated.
			If File.Exists(SitesFolderSlash & NewSite & ".accdb") Then
				MsgBox(My.Resources.SiteExist)
				Exit Sub
			End If
			If CreateNewAccessSite(NewSite) Then
				ListSites.Items.Add(NewSite)
				ListSites.Text = NewSite
			End If
		Catch ex As Exception
			MsgBox(MethodBase.GetCurrentMethod.Name & ", " & "Exception: ," & ex.Message)
		End Try
	End Sub

	Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
		' Setting DialogResult closes the form when it is shown modally.
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
	End Sub


End Class
