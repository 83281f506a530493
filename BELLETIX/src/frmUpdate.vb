''' <summary>
''' Shows the installed version and the one listed in the update file at OEM.UpdateURL (the line
''' after "&lt;Version&gt;", as AutoCheckUpdate reads it), and opens OEM.DownloadFolder when a
''' newer version is listed.
''' </summary>
Public Class frmUpdate

    Sub New()
        InitializeComponent()
        Me.Text = My.Resources.ChecksoftwareUpdate
        lblInstalled.Text = My.Resources.VersionX & " " & My.Application.Info.Version.ToString
        lblAvailable.Text = ""
        btnDownload.Text = My.Resources.Download
        btnClose.Text = My.Resources.CloseX
    End Sub

    Private Async Sub frmUpdate_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim data As String = Await DownloadUpdateFileAsync()
        If data Is Nothing Then Exit Sub
        Try
            Dim lines() As String = Split(data, vbLf)
            Dim available As New Version(lines(Array.FindIndex(lines, Function(s) s = "<Version>") + 1))
            lblAvailable.Text = available.ToString
            If My.Application.Info.Version < available Then
                lblAvailable.Text = My.Resources.UpdateAvailableMessage1 & " " & available.ToString
                btnDownload.Enabled = True
            End If
        Catch ex As Exception
            ' An unreadable update file leaves the available version empty.
        End Try
    End Sub

    Private Sub btnDownload_Click(sender As Object, e As EventArgs) Handles btnDownload.Click
        Try
            System.Diagnostics.Process.Start(OEM.DownloadFolder)
        Catch ex As Exception
            MsgBox(Reflection.MethodBase.GetCurrentMethod.Name & ", Exception: ," & ex.Message)
        End Try
    End Sub

End Class
