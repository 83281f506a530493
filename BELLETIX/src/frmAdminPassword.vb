''' <summary>
''' Asks for a reader's new admin password (8 characters, typed twice), for "Change admin password
''' online" in frmReaders (frmReaders.Password.vb), which sends txtNewKey.Text to the reader when this
''' dialog returns OK. Save returns OK only when both boxes hold the same 8 characters; Cancel
''' returns Cancel.
''' </summary>
Public Class frmAdminPassword
   Sub New()

      ' This call is required by the designer.
      InitializeComponent()

      ' Add any initialization after the InitializeComponent() call.
      Me.Text = My.Resources.Resources.ChangeAdminPasswordOnline
      lblNewKey.Text = My.Resources.Resources.NewPassword
      lblConfirmKey.Text = My.Resources.Resources.ConfirmPassword
      lblPasswordChars.Text = My.Resources.Resources.CredentialsCharacters
      btnSave.Text = My.Resources.Resources.Save
      btnClose.Text = My.Resources.Resources.Cancel
   End Sub

   ''' <summary>The same characters as the pairing key and password boxes of frmReaders allow.</summary>
   Private Sub txtNewKey_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNewKey.KeyPress, txtConfirmKey.KeyPress
      e.Handled = fnCheckPairingKeyKeypress(Asc(e.KeyChar))
   End Sub

   Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
      If txtNewKey.TextLength <> 8 Then
         MsgBox(My.Resources.Resources.PasswordLength)
         ActiveControl = txtNewKey
         Exit Sub
      End If
      If txtConfirmKey.Text <> txtNewKey.Text Then
         MsgBox(My.Resources.Resources.NewPasswordNoMatch)
         ActiveControl = txtConfirmKey
         Exit Sub
      End If
      Me.DialogResult = System.Windows.Forms.DialogResult.OK
   End Sub

   Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
      Try
         Help.ShowHelp(Me, HelpFile, HelpNavigator.Topic, "readers.html")
      Catch ex As Exception
         ' Help errors are only reported, never raised, so the dialog stays open.
         MsgBox(System.Reflection.MethodInfo.GetCurrentMethod.Name & ", Exception: ," & ex.Message)
      End Try
   End Sub
End Class
