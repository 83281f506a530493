Imports System.Drawing.Imaging
Imports System.IO
Imports System.Security.Cryptography

Module modFunkcii

    ''' <summary>
    ''' Returns True when a key character code should be rejected. Only '-', '_', space, ASCII
    ''' letters and digits, backspace (8) and Ctrl+C/V/X (3, 22, 24) pass, and codes above 127 are
    ''' never rejected.
    ''' </summary>
    Friend Function fnCheckNameBoxKeypress(ByVal X As Integer) As Boolean
        Return (X <> 45) And Not ((X > 47) And (X < 58)) And Not ((X > 64) And (X < 91)) And Not ((X > 96) And (X < 123)) And (X <> 8) And (X <> 32) And (X <> 95) And (X <= 127) And (X <> 3) And (X <> 22) And (X <> 24)
    End Function

    ''' <summary>
    ''' Same test without '-', '_', space or Ctrl+V/X: letters, digits, backspace and Ctrl+C pass,
    ''' plus any code above 127.
    ''' </summary>
    Friend Function fnCheckPairingKeyKeypress(ByVal X As Integer) As Boolean
        Return Not ((X > 47) And (X < 58)) And Not ((X > 64) And (X < 91)) And Not ((X > 96) And (X < 123)) And (X <> 8) And (X <= 127) And (X <> 3)
    End Function

    ''' <summary>
    ''' Only 0-9, A-F, a-f, backspace and Ctrl+C pass; unlike the checks above, codes above 127 are
    ''' rejected as well.
    ''' </summary>
    Friend Function fnCheckHexKeyKeypress(ByVal X As Integer) As Boolean
        Return Not ((X > 47) And (X < 58)) And Not ((X > 64) And (X < 71)) And Not ((X > 96) And (X < 103)) And (X <> 8) And (X <> 3)
    End Function

    ''' <summary>
    ''' Only digits, backspace and Ctrl+C pass.
    ''' </summary>
    Friend Function fnCheckNumberKeyKeypress(ByVal X As Integer) As Boolean
        Return Not ((X > 47) And (X < 58)) And (X <> 8) And (X <> 3)
    End Function

    Public Sub subSaveSettings()
        Try
            Dim objSecurity As New Simple3DES()

            ' Each value is encrypted on its own and stored as Key|ciphertext, the exact layout
            ' that subGetSettings splits and decrypts.
            Dim settings() As String = {"Folder|" + objSecurity.EncryptData(SyncOptions.Folder),
                                        "ZIPPassword|" + objSecurity.EncryptData(SyncOptions.ZIPPassword)}

            File.WriteAllLines(My.Application.Info.DirectoryPath & "\Settings.ini", settings)
        Catch ex As Exception
            MsgBox("Error in " & System.Reflection.MethodInfo.GetCurrentMethod.Name & ", Exception:  ," & ex.Message)
        End Try
    End Sub

    Friend Sub subGetSettings()
        Try
            Dim settingsFileName As String = My.Application.Info.DirectoryPath & "\Settings.ini"

            If File.Exists(settingsFileName) Then
                Dim objSecurity As New Simple3DES()
                Dim lines() As String = File.ReadAllLines(settingsFileName)

                For Each line In lines
                    ' The line is split on every '|', so parts(1) holds only the text up to a
                    ' second '|'. A known key with no '|' throws, and the catch then skips all
                    ' later lines; unknown keys are ignored.
                    Dim parts() As String = Split(line, "|", -1, CompareMethod.Binary)
                    Select Case parts(0)
                        Case "Folder"
                            SyncOptions.Folder = objSecurity.DecryptData(parts(1))
                        Case "ZIPPassword"
                            SyncOptions.ZIPPassword = objSecurity.DecryptData(parts(1))
                    End Select
                Next line
            End If
        Catch ex As Exception
            MsgBox("Error in " & System.Reflection.MethodBase.GetCurrentMethod().Name & ", Exception:  ," & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Encodes the image as JPEG; any failure, including a Nothing image, returns Nothing.
    ''' </summary>
    Friend Function fnImageToBytes(img As Image) As Byte()
        Try
            Using ms As New MemoryStream()
                img.Save(ms, ImageFormat.Jpeg)
                Return ms.ToArray()
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Uses AES-128 in ECB mode with zero padding, so the output is rounded up to a multiple of 16
    ''' bytes (20 bytes give 32). ECB ignores the vector passed to CreateEncryptor.
    ''' </summary>
    Friend Function fnEncrypt(data As Byte(), ByRef key As Byte()) As Byte()
        Try
            Using ms As New MemoryStream()
                Using rij As New RijndaelManaged()
                    rij.Mode = CipherMode.ECB
                    rij.KeySize = 128
                    rij.Padding = PaddingMode.Zeros
                    Using cs As New CryptoStream(ms, rij.CreateEncryptor(key, ConstantsBLE.OEM_KEY_Vector), CryptoStreamMode.Write)
                        cs.Write(data, 0, data.Length)
                        ' FlushFinalBlock pads and writes the last block, so the memory stream is
                        ' complete before ToArray reads it.
                        cs.FlushFinalBlock()
                        data = ms.ToArray()
                    End Using
                End Using
            End Using
        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod.Name + ", Exception: " & ex.Message)
        End Try

        Return data
    End Function

    Friend Function fnDecrypt(ByRef data As Byte(), ByRef key As Byte()) As Byte()
        On Error Resume Next
        Using r As New RijndaelManaged()
            r.Mode = CipherMode.ECB
            r.KeySize = 128
            r.BlockSize = 128
            r.FeedbackSize = 128
            r.Padding = PaddingMode.Zeros
            Using stream As New MemoryStream(data)
                Using crypto As New CryptoStream(stream, r.CreateDecryptor(key, ConstantsBLE.OEM_KEY_Vector), CryptoStreamMode.Read)
                    Using reader As New BinaryReader(crypto)
                        ' Zero padding is not stripped on decryption, so the result keeps the
                        ' input length, trailing zero bytes included; because data is ByRef, the
                        ' caller's array is replaced too.
                        data = reader.ReadBytes(data.Length)
                    End Using
                End Using
            End Using
        End Using

        Return data
    End Function

    ''' <summary>
    ''' Sums every byte and keeps the low 8 bits: {200, 100} sums to 300, which gives 44.
    ''' </summary>
    Public Function FnChecksum(ByRef arrayX As Byte()) As Byte
        Dim suma_bajtova As Integer = 0
        For Each bajt In arrayX
            suma_bajtova = suma_bajtova + bajt
        Next
        Return CType(suma_bajtova And &HFF, Byte)
    End Function

    ''' <summary>
    ''' Groups bytes by index \ chunkSize. For example, 5 bytes with chunkSize 2 give [b0,b1],
    ''' [b2,b3], [b4]; an empty list gives no chunks.
    ''' </summary>
    Public Function SplitIntoChunks(bytes As List(Of Byte), chunkSize As Integer) As List(Of List(Of Byte))
        Return bytes.Select(Function(x, i) New With {.Index = i, .Value = x}) _
        .GroupBy(Function(v) v.Index \ chunkSize) _
        .Select(Function(x) x.Select(Function(v) v.Value).ToList()) _
        .ToList()
    End Function

    ''' <summary>
    ''' Busy-waits for the given milliseconds, and each pass gives up the rest of the time slice
    ''' with Sleep(0) rather than blocking.
    ''' </summary>
    Public Sub LoopTask(milisecondsToRun As Integer)
        Dim startTicks As Integer = My.Computer.Clock.TickCount
        While IsTimeLeft(startTicks, milisecondsToRun)
            System.Threading.Thread.Sleep(0)
        End While
    End Sub

    Private Function IsTimeLeft(startTicks As Integer, miliseconds As Integer) As Boolean
        ' Subtracting Int32.MinValue shifts the signed tick count into the unsigned range and
        ' keeps the order where TickCount turns negative. For example, -5 becomes 2147483643 and
        ' 10 becomes 2147483658, a delta of 15.
        Dim startUnsigned As UInteger = CType((CLng(startTicks) - Int32.MinValue), UInteger)
        Dim currentTicks As UInteger = (CLng(My.Computer.Clock.TickCount) - Int32.MinValue)
        Dim delta As UInteger

        If startUnsigned <= currentTicks Then
            delta = (currentTicks - startUnsigned)
        Else
            ' Current can be below start only after the unsigned count has wrapped past
            ' UInteger.MaxValue, so the elapsed time is counted around that wrap.
            delta = (UInteger.MaxValue - (startUnsigned - currentTicks))
        End If
        Return (CType(delta, Integer) < miliseconds)
    End Function

End Module
