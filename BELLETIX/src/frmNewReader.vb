''' <summary>
''' Gathers a new reader's type, name, serial and credentials, and lets the form close with OK only
''' when they pass validation. The constructor builds the controls, sets their captions and binds
''' the type combo to ReaderTypesList. Keypress handlers filter characters as they are typed, and
''' the Scan button can fill the serial from a dialog. Save runs its checks in a fixed order, stops
''' at the first failure and moves focus to that box.
''' </summary>
Public Class frmNewReader
    Public Sub New()
        InitializeComponent()
        subSetupText()

        ComboReaderType.DataSource = New BindingSource(ReaderTypesList, Nothing)
    End Sub

    ''' <summary>
    ''' The title joins SiteName and the resource text with a slash, so a site named Main gives
    ''' "Main/" followed by the new-reader caption.
    ''' </summary>
    Public Sub subSetupText()
        Me.Text = SiteName & "/" & My.Resources.NewReader

        Me.lblReaderType.Text = My.Resources.Type
        Me.lblReaderName.Text = My.Resources.NameX

        Me.lblSerial.Text = My.Resources.SerialID
        Me.btnAvailableReaders.Text = My.Resources.Scan

        Me.lblPairingKey.Text = My.Resources.PairingKey
        Me.lblPairingChars.Text = My.Resources.CredentialsCharacters
        Me.lblPassword.Text = My.Resources.Password

        Me.btnSave.Text = My.Resources.Save
        Me.btnCancel.Text = My.Resources.Cancel
    End Sub

    Private Sub txtReaderName_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtReaderName.KeyPress
        ' Setting Handled to True discards the key, so the filter function's result decides
        ' whether the character reaches the box.
        e.Handled = fnCheckNameBoxKeypress(Asc(e.KeyChar))
    End Sub

    Private Sub txtReaderSerial_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtReaderSerial.KeyPress
        e.Handled = fnCheckHexKeyKeypress(Asc(e.KeyChar))
    End Sub


    Private Sub btnAvailableReaders_Click(sender As Object, e As EventArgs) Handles btnAvailableReaders.Click
        Using frmScanned As New frmScannedReaders(False, True, True, False, True)

            ' The serial is overwritten only on OK, so cancelling the scan keeps whatever was
            ' typed.
            If frmScanned.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Me.txtReaderSerial.Text = frmScanned.ReaderID
            End If
        End Using
    End Sub

    ''' <summary>
    ''' This one handler serves both the pairing key and the password boxes, so they share a
    ''' character filter.
    ''' </summary>
    Private Sub txtPassword_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPairingKey.KeyPress, txtPassword.KeyPress
        e.Handled = fnCheckPairingKeyKeypress(Asc(e.KeyChar))
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Try
            Help.ShowHelp(Me, HelpFile, HelpNavigator.Topic, "addreader.html")
        Catch ex As Exception
            ' A failure to open help is shown in a message box with the method name instead of
            ' being raised.
            MsgBox(System.Reflection.MethodInfo.GetCurrentMethod.Name & ", Exception: ," & ex.Message)
        End Try
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If Me.txtReaderName.TextLength = 0 Then
            MsgBox(My.Resources.EnterReaderName)
            Me.ActiveControl = Me.txtReaderName
            Exit Sub
        End If

        ' Single quotes are doubled, so O'Neil becomes 'O''Neil' in the Select filter and cannot
        ' end the literal early. Any matching row blocks the save.
        Dim drRows As DataRow = dtReaders.Select("Name = '" & Me.txtReaderName.Text.Replace("'", "''") & "'").FirstOrDefault
        If Not drRows Is Nothing Then
            MsgBox(My.Resources.ReaderNameExists)
            Me.ActiveControl = Me.txtReaderName
            Exit Sub
        End If

        ' MaxLength serves as the exact required length, so a 7-character serial in an 8-character
        ' box is rejected.
        If Me.txtReaderSerial.TextLength <> Me.txtReaderSerial.MaxLength Then
            MsgBox(My.Resources.InvalidSerialNumber)
            Me.ActiveControl = Me.txtReaderSerial
            Exit Sub
        End If

        If Me.txtPairingKey.TextLength <> Me.txtPairingKey.MaxLength Then
            MsgBox(My.Resources.InvalidPairingKey)
            Me.ActiveControl = Me.txtPairingKey
            Exit Sub
        End If

        If Me.txtPassword.TextLength <> Me.txtPassword.MaxLength Then
            MsgBox(My.Resources.InvalidPassword)
            Me.ActiveControl = Me.txtPassword
            Exit Sub
        End If

        ' This is reached only after every check passes. Setting DialogResult on a modal form
        ' closes it.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

End Class
