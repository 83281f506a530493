''' <summary>
''' Asks the password of the site being opened. MDIMain compares txtPassword with the site's
''' stored password after the dialog closes with OK.
''' </summary>
Public Class frmLogin

    Sub New(siteName As String)
        InitializeComponent()
        Me.Text = OEM.SoftwareName
        lblSite.Text = My.Resources.Site & ": " & siteName
        lblPassword.Text = My.Resources.Password
        btnOK.Text = My.Resources.Open
        btnCancel.Text = My.Resources.Cancel
    End Sub

End Class
