' Prepares the application at startup: it re-saves four settings, sets the UI culture from the
' Language setting, loads settings and OEM data, and picks the help file. getOEM reads
' OEM\Info.txt and takes the lines between marker pairs ("Software"/"End Software", "Readers"/"End
' Readers", "Desktop Readers"/"End Desktop Readers"). Each line is split on "|". An exception in
' either method shows a message box and startup carries on.
Namespace My

    Partial Class MyApplication
        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            Try
                ' Under Mono a setting that still holds its default is saved as an empty value: assigned once, it is saved as it is.
                My.Settings.Language = My.Settings.Language
                My.Settings.AutoCheckNewSoftwareVersion = My.Settings.AutoCheckNewSoftwareVersion
                My.Settings.AutoCheckLastDate = My.Settings.AutoCheckLastDate
                My.Settings.AutoCheckPeriod = My.Settings.AutoCheckPeriod
                ' The culture is set before subGetSettings and getOEM run.
                My.Application.ChangeUICulture(My.Settings.Language)
                Call subGetSettings()      ' moze i ovdeka da stoi ova funkcija
                Call getOEM()
                ' With Language "de" this gives "Help\BELLETIX de.chm". If that file does not
                ' exist, the English help file is used.
                HelpFile = My.Application.Info.DirectoryPath & "\Help\BELLETIX " & My.Settings.Language & ".chm"
                If Not System.IO.File.Exists(HelpFile) Then
                    HelpFile = My.Application.Info.DirectoryPath & "\Help\BELLETIX en.chm"
                End If
            Catch ex As Exception
                MsgBox(System.Reflection.MethodBase.GetCurrentMethod.Name & ", Exception:  ," & ex.Message)
            End Try

        End Sub

        Public Sub getOEM()
            Try
                Dim allLines As String() = System.IO.File.ReadAllLines(My.Application.Info.DirectoryPath & "\OEM\Info.txt")
                Dim Razdeli() As String
                For i As Integer = Array.FindIndex(allLines, Function(s As String) s = "Software") + 1 To Array.FindIndex(allLines, Function(s As String) s = "End Software") - 1
                    Razdeli = Split(allLines(i), "|")
                    ' Unknown keys are ignored. A line without "|" throws at Razdeli(1), and the
                    ' catch skips the rest of the file.
                    Select Case Razdeli(0)
                        Case "Name"
                            OEM.SoftwareName = Razdeli(1)
                        Case "AccessAppName"
                            OEM.AccessAppName = Razdeli(1)
                        Case "Company"
                            OEM.Company = Razdeli(1)
                        Case "Company web"
                            OEM.CompanyWeb = Razdeli(1)
                        Case "UpdateURL"
                            OEM.UpdateURL = Razdeli(1)
                        Case "DownloadFolder"
                            OEM.DownloadFolder = Razdeli(1)
                    End Select
                Next
                For i As Integer = Array.FindIndex(allLines, Function(s As String) s = "Readers") + 1 To Array.FindIndex(allLines, Function(s As String) s = "End Readers") - 1
                    Razdeli = Split(allLines(i), "|")
                    ' Lines read "number|name", and the number becomes the Byte value. Text that
                    ' is not a number, or a number above 255, makes CByte throw.
                    ReaderTypesList.Add(New KeyValuePair(Of String, Byte)(Razdeli(1), CByte(Razdeli(0))))
                Next
                For i As Integer = Array.FindIndex(allLines, Function(s As String) s = "Desktop Readers") + 1 To Array.FindIndex(allLines, Function(s As String) s = "End Desktop Readers") - 1
                    Razdeli = Split(allLines(i), "|")
                    DesktopReaderTypesList.Add(New KeyValuePair(Of String, Byte)(Razdeli(1), CByte(Razdeli(0))))
                Next

            Catch ex As Exception
                MsgBox(System.Reflection.MethodBase.GetCurrentMethod.Name & ", Exception:  ," & ex.Message)
            End Try
        End Sub

    End Class

End Namespace
