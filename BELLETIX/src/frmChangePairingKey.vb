''' <summary>
''' Dialog whose constructor replaces the designer captions with localized resource strings, and
''' whose help button opens a page in the help file.
''' </summary>
Public Class frmChangePairingKey
   Sub New()

      ' This call is required by the designer.
      InitializeComponent()

      ' Add any initialization after the InitializeComponent() call.
      Me.Text = My.Resources.Resources.ChangeSiteLoginPassword
      lblSitePassword.Text = My.Resources.Resources.AdminPassword
      lblNewPassword.Text = My.Resources.Resources.NewPassword
      lblConfirmPassword.Text = My.Resources.Resources.ConfirmPassword
      btnSave.Text = My.Resources.Resources.ChangeSiteLoginPassword
      btnClose.Text = My.Resources.Resources.Cancel
   End Sub

   Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
      Try
         Help.ShowHelp(Me, HelpFile, HelpNavigator.Topic, "siteoptions.html")
      Catch ex As Exception
         ' Errors opening help are shown in a message box, labelled with this handler's name, and
         ' not rethrown.
         MsgBox(System.Reflection.MethodInfo.GetCurrentMethod.Name & ", Exception: ," & ex.Message)
      End Try
   End Sub
End Class
