''' <summary>
''' Dialog for entering or showing a pairing key and admin password. When EnableSave is True, the
''' user types both values and presses Pair. When it is False, the passed values are shown and the
''' pairing controls are hidden. Both boxes share one keypress filter, and Pair sets DialogResult
''' only after both lengths pass.
''' </summary>
Public Class frmPairCredentials

    Public Sub New(EnableSave As Boolean, key As String, pw As String)

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        Me.Text = My.Resources.Pair
        lblPairInstruction.Text = My.Resources.PairingInstruction
        lblKeyChars.Text = My.Resources.CredentialsCharacters
        lblAdminPassword.Text = My.Resources.AdminPassword
        lblAdminPasswordChars.Text = My.Resources.CredentialsCharacters
        btnPair.Text = My.Resources.Pair
        btnCancel.Text = My.Resources.Cancel

        If EnableSave = True Then
            ' Puts two line feeds after the heading and replaces the literal text AccessAppName in
            ' the instruction with OEM.AccessAppName.
            lblPairingKey.Text = $"{My.Resources.PairingKey}{vbLf}{vbLf}{Replace(My.Resources.PairingKeyInstruction, "AccessAppName", OEM.AccessAppName)}"
        Else

            lblPairingKey.Text = My.Resources.PairingKey
            lblPairInstruction.Visible = False
            lblKeyChars.Visible = False
            lblAdminPasswordChars.Visible = False
            btnPair.Visible = False
            ' Only this branch fills the boxes, and it hides btnPair, so btnPair_Click's checks
            ' never run here.
            Me.txtPairingKey.Text = key
            Me.txtPassword.Text = pw
        End If

    End Sub

    Private Sub txtPairingKey_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPairingKey.KeyPress, txtPassword.KeyPress
        Select Case Asc(e.KeyChar)
            ' Accepts digits 48-57, A-Z 65-90, a-z 97-122, codes 128-254 and backspace 8, so a
            ' hyphen (45) or a space (32) is dropped.
            Case 48 To 57, 65 To 90, 97 To 122, 128 To 254, 8
                e.Handled = False
            Case Else
                e.Handled = True
        End Select
    End Sub

    Private Sub btnPair_Click(sender As Object, e As EventArgs) Handles btnPair.Click


        ' The key is checked before the password, and focus moves to the first box that is not
        ' exactly 8 characters.
        If txtPairingKey.TextLength <> 8 Then
            MsgBox(My.Resources.PairingKeyLength)
            Me.ActiveControl = txtPairingKey
            Exit Sub
        End If

        If txtPassword.TextLength <> 8 Then
            MsgBox(My.Resources.PasswordLength)
            Me.ActiveControl = txtPassword
            Exit Sub
        End If

        DialogResult = DialogResult.Yes


    End Sub

End Class
