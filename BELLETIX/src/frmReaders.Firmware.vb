' Uploads firmware over a BLE characteristic in three stages: a header frame, blocks of up to
' seven hex text lines, and a closing frame. Each stage writes a frame that starts with
' BleFrameClear, pumps UI messages until RxStatus reaches 2 or tmrWait stops, then expects
' ReceivedData(0) to echo its command code (&H1A, &H1B, &H1C). All three share RxStatus,
' ReceivedData and tmrWait, so only one can be waiting at a time. Results are the device's status
' byte, 13 for a wrong echo, 251 for a timeout and 7 for an exception.
Imports System.Data.SqlClient
Imports System.Threading
Imports Syncfusion.Data
Imports Syncfusion.Drawing
Imports Syncfusion.Windows.Forms
Imports Windows.System

Partial Public Class frmReaders
    Inherits System.Windows.Forms.Form

    Public Async Function StartFirmwareUpdate(HeaderLine As String) As Task(Of Integer)
        Try

            'Send without response
            Dim Buffer As New List(Of Byte)
            ' The checksum seed 27 is &H1A + &H1, so it covers the command, the following byte and
            ' every data byte, keeping only the low 8 bits.
            Buffer.AddRange({BleFrameClear, &H12, &H0, &H1A, &H1})
            Dim Check As Integer = 27
            ' Hex pairs are read from character 2 onward, skipping the line's first character, so
            ' ":0A" gives the single byte 10.
            For a = 2 To HeaderLine.Length Step 2
                Dim B As Byte = Convert.ToByte(Mid(HeaderLine, a, 2), 16)
                Check = Check + B
                Buffer.Add(B)
            Next
            Buffer.Add(Check And 255)

            ' Reset before writing so that a 2 left over from an earlier reply cannot end the wait
            ' at once.
            RxStatus = 0
            Await WriteBufferToSelectedCharacteristicAsync(Buffer.ToArray)

            tmrWait.Interval = 5000
            tmrWait.Start()
            ' DoEvents lets the timer and the receive path run; the loop ends only when RxStatus
            ' becomes 2 or tmrWait is no longer enabled.
            Do
                Thread.Sleep(0)
                Application.DoEvents()
            Loop Until RxStatus = 2 Or tmrWait.Enabled = False
            tmrWait.Enabled = False

            If RxStatus = 2 Then
                If ReceivedData(0) = &H1A Then
                    Return ReceivedData(1)
                Else
                    Return 13
                End If
            Else
                Return 251
            End If

        Catch ex As Exception
            MsgBox(System.Reflection.MethodInfo.GetCurrentMethod().Name & ", Exception: " & ex.Message)
        End Try

        Return 7
    End Function

    Public Async Function SendFirmwareBlock(lines As List(Of String)) As Task(Of Integer)
        Try
            Dim BlockSize As Byte = 7
            tmrWait.Interval = 5000
            MDIMain.pbMain.Maximum = lines.Count
            Dim Result As Integer
            ' The last block is shortened, so 17 lines give blocks at 0, 7 and 14, the last with
            ' BlockSize 3.
            For a = 0 To lines.Count - 1 Step BlockSize
                MDIMain.pbMain.Value = a
                Dim Buffer As New List(Of Byte)
                If lines.Count - a < BlockSize Then
                    BlockSize = lines.Count - a
                End If
                Buffer.Add(BleFrameClear)
                Dim Length As Byte = 3
                For c = a To a + BlockSize - 1
                    ' Each line adds (length - 1) / 2 bytes; a Byte total over 255 throws, which
                    ' is caught and returns 7.
                    Length = Length + (CByte((lines(c).Length - 1) / 2))
                Next
                Buffer.AddRange({Length, &H0, &H1B, &H1, BlockSize})
                ' 28 is &H1B + &H1, and BlockSize is added because it is sent as a data byte too.
                Dim Check As Integer = 28 + BlockSize
                For c = a To a + BlockSize - 1
                    For b = 2 To lines(c).Length Step 2
                        Dim Bt As Byte = Convert.ToByte(Mid(lines(c), b, 2), 16)
                        Check = Check + Bt
                        Buffer.Add(Bt)
                    Next
                Next
                Buffer.Add(Check And 255)

                'Send without response
                Dim TryCount As Integer = 0
                ' Each block gets at most three attempts, and any result other than 255 counts as
                ' a failure.
                Do
                    RxStatus = 0
                    Await WriteBufferToSelectedCharacteristicAsync(Buffer.ToArray)

                    tmrWait.Start()
                    Do
                        Thread.Sleep(0)
                        Application.DoEvents()
                    Loop Until RxStatus = 2 Or tmrWait.Enabled = False
                    tmrWait.Enabled = False

                    If RxStatus = 2 Then
                        If ReceivedData(0) = &H1B Then
                            Result = ReceivedData(1)
                        Else
                            Result = 13
                        End If
                    Else
                        Result = 251
                    End If


                    If Result <> 255 Then
                        TryCount = TryCount + 1
                        If TryCount > 2 Then Exit Do
                    End If

                Loop Until Result = 255

                If Result = 255 Then
                    Continue For
                End If

                ' A block that never got 255 stops the upload and returns its failing code.
                Return Result
            Next

            ' This is 255 after a full upload, but 0 when lines is empty because the loop never
            ' runs.
            Return Result

        Catch ex As Exception
            MsgBox(System.Reflection.MethodInfo.GetCurrentMethod().Name & ", Exception: " & ex.Message)
        End Try

        Return 7
    End Function

    Public Async Function EndFirmwareUpdate() As Task(Of Integer)
        Try

            'Send without response
            RxStatus = 0
            ' The closing frame is fixed, and its last byte &H1D is &H1C + &H1, matching the
            ' checksum rule.
            Await WriteBufferToSelectedCharacteristicAsync(
                                New Byte() {BleFrameClear, &H2, &H0, &H1C, &H1, &H1D})

            tmrWait.Interval = 5000
            tmrWait.Start()
            Do
                Thread.Sleep(0)
                Application.DoEvents()
            Loop Until RxStatus = 2 Or tmrWait.Enabled = False
            tmrWait.Enabled = False

            If RxStatus = 2 Then
                If ReceivedData(0) = &H1C Then
                    Return ReceivedData(1)
                Else
                    Return 13
                End If
            Else
                Return 251
            End If

        Catch ex As Exception
            MsgBox(System.Reflection.MethodInfo.GetCurrentMethod().Name & ", Exception: " & ex.Message)
        End Try

        Return 7
    End Function

End Class
