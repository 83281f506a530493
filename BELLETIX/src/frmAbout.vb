''' <summary>
''' Builds an About dialog whose title, logo, version and company labels come from resources, OEM
''' values and a logo file under the application folder. Clicking the logo, panel or most labels
''' closes it, while the web label opens its own text.
''' </summary>
Public Class frmAbout

    Public Sub New()

        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Text = My.Resources.About & " " & OEM.SoftwareName
        ' Reading the bytes first leaves the logo file unlocked, and a missing file makes the
        ' constructor throw.
        PictureSoftwareLogo.BackgroundImage = Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(My.Application.Info.DirectoryPath & "\OEM\Logo500x300.png")))
        lblVersionX.Text = My.Resources.VersionX
        lblCompanyX.Text = My.Resources.Company
        lblCompanyWebX.Text = My.Resources.CompanyWeb
        lblVersion.Text = My.Application.Info.Version.ToString()
        lblCompany.Text = OEM.Company
        lblCompanyWeb.Text = OEM.CompanyWeb
    End Sub

    ''' <summary>
    ''' lblCompanyWeb is left out so that its click opens the link instead of closing.
    ''' </summary>
    Private Sub PictureSoftwareLogo_Click(sender As Object, e As MouseEventArgs) Handles PictureSoftwareLogo.MouseClick, TableLayoutPanel1.MouseClick, lblCompany.MouseClick, lblCompanyX.MouseClick, lblCompanyWebX.MouseClick
        Me.Close()
    End Sub


    Private Sub lblCompanyWeb_Click(sender As Object, e As EventArgs) Handles lblCompanyWeb.Click
        Try
            ' Any failure to launch is swallowed, so the click then does nothing.
            System.Diagnostics.Process.Start(lblCompanyWeb.Text)
        Catch

        End Try

    End Sub
End Class
