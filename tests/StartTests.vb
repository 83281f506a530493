Imports System.IO
Imports BELLETIX

Public Class StartTests
    <Fact>
    Public Sub MainFormComesUpWithItsTextsAndExitClosesIt()
        BELLETIX.My.MyProject.Application.getOEM()
        Dim main As New MDIMain()
        main.Show()
        Application.DoEvents()
        Assert.Equal("BELLETIX " & BELLETIX.My.MyProject.Application.Info.Version.ToString, main.Text)
        Assert.Equal({"Sites", "Readers", "Users", "Exit", "English"}, {main.btnSites.Text, main.btnReaders.Text, main.btnUsers.Text, main.btnClose.Text, main.btnSites.Owner.Items("btnLanguage").Text})
        Assert.False(main.btnReaders.Enabled)
        Assert.True(Directory.Exists(SitesFolder))
        main.btnClose.PerformClick()
        Assert.True(main.IsDisposed)
    End Sub
End Class
