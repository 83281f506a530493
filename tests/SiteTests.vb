Imports System.IO
Imports BELLETIX

Public Class SiteTests
    Private Shared Function NewMain() As MDIMain
        BELLETIX.My.MyProject.Application.getOEM()
        Dim main As New MDIMain()
        main.Show()
        Return main
    End Function

    <Fact>
    Public Sub NewSiteCreatesTheFileWithItsSeedRowsAndRefusesAnExistingName()
        Dim name = "New" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim main = NewMain()
        Using d As New Dialogs(Sub(f)
                                   Dialogs.Press("Add")(f)
                                   Dialogs.Press("Add")(f)
                                   f.Close()
                               End Sub, Dialogs.Type(name), Dialogs.Press("OK"), Dialogs.Type(name), Dialogs.Press("OK"))
            main.BtnNewSite.PerformClick()
            Assert.True(File.Exists(SitesFolderSlash & name & ".accdb"))
            Assert.Equal({BELLETIX.My.Resources.EventX50001, BELLETIX.My.Resources.SiteExist}, d.Messages.Where(Function(m) m.StartsWith("A ") OrElse m.StartsWith("The ")))
        End Using
        main.Close()
    End Sub
End Class
