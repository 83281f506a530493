' Asynchronously downloads the text at OEM.UpdateURL and returns Nothing instead of throwing when
' any error occurs.
Imports System.Net

Module modCheckForSoftwareUpdate
    Friend Async Function DownloadUpdateFileAsync() As Task(Of String)
        Try

            Using client As New WebClient()
                Return Await client.DownloadStringTaskAsync(OEM.UpdateURL)
            End Using

        Catch ex As Exception
            Return Nothing
        End Try

    End Function


End Module
