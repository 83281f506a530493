''' <summary>
''' Edits site-wide settings kept as rows of dtSistem, each found by its key with the setting held
''' in column Value1. The constructor fills the captions and detail boxes through subSetupText, then
''' chooses the card radio button from the DefaultCard row. Save writes the radio choice and the
''' three detail texts back to their rows and pushes the table to storage through daSistem; the
''' password button does the same for the Password row after its checks. Each lookup uses Rows.Find,
''' so every key row must already exist before its Value1 is read or set.
''' </summary>
Public Class frmSiteOptions
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Call subSetupText()
        ' The stored value is text that CByte converts, and any value other than EM4100 selects
        ' HID.
        If CByte(dtSistem.Rows.Find("DefaultCard")("Value1")) = CardTypes.EM4100 Then
            rbEM4100.Checked = True
        Else
            rbHID.Checked = True
        End If

    End Sub

    Public Sub subSetupText()
        Me.Text = (SiteName & "/" & My.Resources.SiteOptions)
        lblDefaulCardType.Text = My.Resources.DefaultCardType
        lblUserDerails.Text = My.Resources.UserDetails
        lblUserDetail1.Text = My.Resources.Detail & "1"
        txtUserDetail1.Text = dtSistem.Rows.Find("Detail1")("Value1").ToString
        lblUserDetail2.Text = My.Resources.Detail & "2"
        txtUserDetail2.Text = dtSistem.Rows.Find("Detail2")("Value1").ToString
        lblUserDetail3.Text = My.Resources.Detail & "3"
        txtUserDetail3.Text = dtSistem.Rows.Find("Detail3")("Value1").ToString
        btnChangePassword.Text = My.Resources.ChangeSiteLoginPassword
        LabelSiteUpdateInfo.Text = My.Resources.SiteUpdateInfo
        btnSave.Text = My.Resources.Save
        btnClose.Text = My.Resources.CloseX
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Try
            Help.ShowHelp(Me, HelpFile, HelpNavigator.Topic, "siteoptions.html")
        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name & ", Exception: ," & ex.Message)
        End Try
    End Sub

    Private Sub btnChangePassword_Click(sender As Object, e As EventArgs) Handles btnChangePassword.Click
        Using frmChngKey = New frmChangePairingKey
            If frmChngKey.ShowDialog = DialogResult.OK Then
                ' The old password must equal the stored one and both new entries must agree;
                ' either failure exits before anything is written.
                If dtSistem.Rows.Find("Password")("Value1").ToString <> frmChngKey.txtPasswordSite.Text Then
                    MsgBox(My.Resources.IncorrectPassword)
                    Exit Sub
                End If
                If frmChngKey.txtPasswordSiteNew.Text <> frmChngKey.txtPasswordSiteConfirm.Text Then
                    MsgBox(My.Resources.NewPasswordNoMatch)
                    Exit Sub
                End If
                dtSistem.Rows.Find("Password")("Value1") = frmChngKey.txtPasswordSiteNew.Text
                daSistem.Update(dtSistem)
                MsgBox(My.Resources.PasswordChanged)
            End If
        End Using
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Me.Cursor = Cursors.WaitCursor
        ' The card type is stored as the enum's byte value in text form, the same form the
        ' constructor reads back with CByte.
        dtSistem.Rows.Find("DefaultCard")("Value1") = If(rbEM4100.Checked = True, CType(CardTypes.EM4100, Byte).ToString, CType(CardTypes.HID, Byte).ToString)

        dtSistem.Rows.Find("Detail1")("Value1") = txtUserDetail1.Text
        dtSistem.Rows.Find("Detail2")("Value1") = txtUserDetail2.Text
        dtSistem.Rows.Find("Detail3")("Value1") = txtUserDetail3.Text

        ' One Update call sends all four changed rows together.
        daSistem.Update(dtSistem)
        Threading.Thread.Sleep(1000)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
