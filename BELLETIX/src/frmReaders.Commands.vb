' Builds encrypted commands for a reader reached over Bluetooth LE and waits for each reply. Each
' method lays out a plaintext of a command byte, &H1, its data and the advanced RandomNumber. It
' takes FnChecksum of that plaintext, encrypts it with SessionKey, and frames it as
' BleFrameSessionKey, two header bytes, the ciphertext and the checksum. The methods share
' RandomNumber, SessionKey, RxStatus, ReceivedData and tmrWait, and each clears RxStatus before
' writing so an earlier 2 cannot end the wait. Each returns the reply's second byte, 13 for a
' reply to another command, 14 or 251 with no reply in time, and 7 after any exception.
Imports DesktopReader
Imports System.Reflection
Imports Windows.Devices.Bluetooth
Imports Windows.Storage.Streams
Imports Syncfusion.SfDataGrid
Imports Syncfusion.Data
Imports Syncfusion.XlsIO
Imports Syncfusion.XlsIO.Implementation
Imports System.Runtime.InteropServices

Partial Public Class frmReaders
    Inherits Form


    ''' <summary>
    ''' Sends all 24 holiday periods in one frame, each as seven bytes: the Enabled value, then day,
    ''' month and two-digit year of Start and of Stop.
    ''' </summary>
    Public Async Function SetHolidays() As Task(Of Integer)
        Try
            Dim tmpList As New List(Of Byte) From {&H20, &H1}
            Dim i As Integer
            Dim dr As DataRow
            Dim stStart As Date
            Dim stStop As Date

            For i = 1 To 24
                ' Rows.Find looks up by primary key, so rows 1 to 24 must all exist; a missing row
                ' leaves dr as Nothing, the next line throws, and the method returns 7.
                dr = modDatabase.dtHolidays.Rows.Find(i)
                tmpList.Add(CByte(dr.Item("Enabled")))
                stStart = CDate(dr.Item("Start"))
                stStop = CDate(dr.Item("Stop"))
                tmpList.Add(CByte(stStart.Day))
                tmpList.Add(CByte(stStart.Month))
                ' Only years 2000 to 2255 fit: 15 March 2024 gives 15, 3, 24, while a year before
                ' 2000 makes CByte overflow and the method returns 7.
                tmpList.Add(CByte(stStart.Year - 2000))
                tmpList.Add(CByte(stStop.Day))
                tmpList.Add(CByte(stStop.Month))
                tmpList.Add(CByte(stStop.Year - 2000))
            Next

            tmpList.Add(&H0)
            tmpList.Add(&H0)
            ' RandomNumber is advanced before every command and sent as four bytes
            ' in the plaintext, so consecutive frames carry different plaintext.
            RandomNumber += 4
            tmpList.AddRange(BitConverter.GetBytes(RandomNumber))

            ' The checksum covers the plaintext, not the ciphertext, and is sent unencrypted after
            ' it.
            Dim bytChecksum As Byte = FnChecksum(tmpList.ToArray)
            Dim Encr() As Byte = fnEncrypt(tmpList.ToArray, SessionKey)
            tmpList.Clear()
            'transaction
            tmpList.Add(BleFrameSessionKey)
            ' The frame is laid out as BleFrameSessionKey, two header bytes, the ciphertext, then the
            ' checksum.
            tmpList.AddRange({&HB0, &H0})
            ' The &HB0 header byte is 176, the plaintext length here: 2 + 24 × 7 + 2 + 4.
            tmpList.AddRange(Encr)
            tmpList.Add(bytChecksum)

            ' Cleared before any write, so the wait below can only end on a reply to this frame or
            ' on the timeout.
            RxStatus = 0
            ' This frame is split here into writes of at most BleChunkSize bytes, sent 500 ms apart.
            Dim Chunks As List(Of List(Of Byte)) = SplitIntoChunks(tmpList, BleChunkSize)
            ' A frame of 220 bytes with a BleChunkSize of 100 would go as writes of 100, 100 and
            ' 20.
            Dim imax As Integer = Chunks.Count - 1
            For i = 0 To imax
                Await WriteBufferToSelectedCharacteristicAsync(Chunks(i).ToArray)
                ' Thread.Sleep blocks the calling thread for the full 500 ms after each chunk,
                ' including the last.
                Threading.Thread.Sleep(500)
            Next

            tmrWait.Interval = 2000
            tmrWait.Start()
            ' Application.DoEvents lets queued messages, timer ticks among them, run on this
            ' thread while it spins, and Sleep(0) yields the rest of the time slice.
            Do
                'Loop until command gets answer.
                Threading.Thread.Sleep(0)
                Application.DoEvents()
            Loop Until RxStatus = 2 OrElse Not tmrWait.Enabled
            ' Stops the timer when the reply came first, so it cannot tick during a later command.
            tmrWait.Enabled = False

            If RxStatus <> 2 Then
                Return 14
            End If

            ' The reply must echo the command byte; a reply to any other command is reported as 13
            ' rather than read.
            If ReceivedData(0) <> &H20 Then
                Return 13
            End If
            Return ReceivedData(1)
        Catch ex As Exception
            MsgBox(MethodInfo.GetCurrentMethod.Name & ", Exception: " & ex.Message)
            ' The message box shows the method name and exception text; callers only see the code
            ' 7.
            Return 7
        End Try
    End Function

    ''' <summary>
    ''' Sends the caller's AO bytes unchanged after &amp;H24, &amp;H1.
    ''' </summary>
    Public Async Function SetAutoOpen(ByVal AO() As Byte) As Task(Of Integer)
        Try
            Dim tmpList As New List(Of Byte) From {&H24, &H1}
            tmpList.AddRange(AO)
            RandomNumber += 4
            tmpList.AddRange(BitConverter.GetBytes(RandomNumber))
            Dim bytChecksum As Byte = FnChecksum(tmpList.ToArray)
            Dim Encr() As Byte = fnEncrypt(tmpList.ToArray, SessionKey)
            tmpList.Clear()
            'transaction
            tmpList.Add(BleFrameSessionKey)
            ' The &H10 header equals the plaintext length only when AO holds ten bytes, as 2 + 10
            ' + 4 = 16.
            tmpList.AddRange({&H10, &H0})
            tmpList.AddRange(Encr)
            tmpList.Add(bytChecksum)
            RxStatus = 0
            Await WriteBufferToSelectedCharacteristicAsync(tmpList.ToArray)
            tmrWait.Interval = 2000
            tmrWait.Start()
            Do
                'Loop until command gets answer.
                Threading.Thread.Sleep(0)
                Application.DoEvents()
            Loop Until RxStatus = 2 OrElse Not tmrWait.Enabled
            tmrWait.Enabled = False

            If RxStatus <> 2 Then
                Return 14
            End If

            If ReceivedData(0) <> &H24 Then
                Return 13
            End If
            Return ReceivedData(1)
        Catch ex As Exception
            MsgBox(MethodInfo.GetCurrentMethod.Name & ", Exception: " & ex.Message)
            Return 7
        End Try
    End Function

    ''' <summary>
    ''' Sends the daylight saving rule in force now for the local time zone, as nine bytes, or nine
    ''' zero bytes when there is none.
    ''' </summary>
    Public Async Function SetDST() As Task(Of Integer)
        Try
            Dim tmpList As New List(Of Byte) From {&H26, &H1}
            Dim tzCurrent As TimeZoneInfo = TimeZoneInfo.Local
            If Not tzCurrent.SupportsDaylightSavingTime Then
                ' Nine zero bytes stand in for the rule, so the payload keeps the same 16 byte
                ' length as when a rule is sent.
                tmpList.AddRange({&H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0})
            Else
                Dim adjRules As TimeZoneInfo.AdjustmentRule() = tzCurrent.GetAdjustmentRules()
                If adjRules.Length > 0 Then                                                 'Support for Daylight Saving Time
                    For Each adjustmentRule As TimeZoneInfo.AdjustmentRule In adjRules
                        ' Only the first rule whose date range contains Now is sent. For a rule
                        ' moving clocks by 60 minutes on week 5 of month 3 at 02:00, the bytes are
                        ' 60, DayOfWeek plus Day shifted left by three, 5 + (3 << 3) = 29, then
                        ' 120 as two bytes. The &H80 flag marks a fixed date rule and cannot
                        ' collide, since week and month give at most 5 + 96 = 101.
                        If Now > adjustmentRule.DateStart AndAlso Now < adjustmentRule.DateEnd Then
                            'Calculate DST inside time window
                            ' Delta som minut [1]
                            tmpList.Add(CByte(((adjustmentRule.DaylightDelta.Hours) * 60 + adjustmentRule.DaylightDelta.Minutes) And &HFF))
                            ' Start dato [2]
                            tmpList.Add(CByte((CInt(adjustmentRule.DaylightTransitionStart.DayOfWeek) + (adjustmentRule.DaylightTransitionStart.Day << 3)) And &HFF))
                            ' Fast og Fixed Rule
                            tmpList.Add(CByte((adjustmentRule.DaylightTransitionStart.Week + (adjustmentRule.DaylightTransitionStart.Month << 3) + If(adjustmentRule.DaylightTransitionStart.IsFixedDateRule, &H80, 0)) And &HFF))
                            ' Start time [3][4]
                            tmpList.AddRange(BitConverter.GetBytes(CUShort(((adjustmentRule.DaylightTransitionStart.TimeOfDay.Hour) * 60 + adjustmentRule.DaylightTransitionStart.TimeOfDay.Minute))))
                            ' Slut dato [5]
                            tmpList.Add(CByte((CInt(adjustmentRule.DaylightTransitionEnd.DayOfWeek) + (adjustmentRule.DaylightTransitionEnd.Day << 3)) And &HFF))
                            ' Fast og Fixed Rule
                            tmpList.Add(CByte((adjustmentRule.DaylightTransitionEnd.Week + (adjustmentRule.DaylightTransitionEnd.Month << 3) + If(adjustmentRule.DaylightTransitionEnd.IsFixedDateRule, &H80, 0)) And &HFF))
                            ' End time [6][7]
                            tmpList.AddRange(BitConverter.GetBytes(CUShort(((adjustmentRule.DaylightTransitionEnd.TimeOfDay.Hour) * 60 + adjustmentRule.DaylightTransitionEnd.TimeOfDay.Minute))))
                            ' Leaving here keeps later rules from appending a second set of nine
                            ' bytes.
                            Exit For
                        End If
                    Next
                End If
                ' With no rule in force now, the nine zero bytes stand in here too.
                If tmpList.Count = 2 Then tmpList.AddRange({&H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0})
            End If
            ' Pads the payload from 11 bytes to 12, so with the counter it reaches the 16 bytes
            ' named in the header.
            tmpList.Add(&H0)
            RandomNumber += 4
            tmpList.AddRange(BitConverter.GetBytes(RandomNumber))
            Dim bytChecksum As Byte = FnChecksum(tmpList.ToArray)
            Dim Encr() As Byte = fnEncrypt(tmpList.ToArray, SessionKey)
            tmpList.Clear()
            'transaction
            tmpList.Add(BleFrameSessionKey)
            tmpList.AddRange({&H10, &H0})
            tmpList.AddRange(Encr)
            tmpList.Add(bytChecksum)
            RxStatus = 0
            Await WriteBufferToSelectedCharacteristicAsync(tmpList.ToArray)

            tmrWait.Interval = 2000
            tmrWait.Start()
            Do
                'Loop until command gets answer.
                Threading.Thread.Sleep(0)
                Application.DoEvents()
            Loop Until RxStatus = 2 OrElse Not tmrWait.Enabled
            tmrWait.Enabled = False

            If RxStatus <> 2 Then
                Return 14
            End If

            If ReceivedData(0) <> &H26 Then
                Return 13
            End If
            Return ReceivedData(1)
        Catch ex As Exception
            MsgBox(MethodInfo.GetCurrentMethod.Name & ", Exception: " & ex.Message)
            Return 7
        End Try
    End Function

    ''' <summary>
    ''' Asks the reader to erase all stored events, allowing a longer wait for the reply.
    ''' </summary>
    Public Async Function DeleteAllEvents() As Task(Of Integer)
        Try
            ' Command &H22 is followed by &H1 and ten zero bytes, giving 16 bytes with the
            ' counter, the same length as the DST payload.
            Dim tmpList As New List(Of Byte) From {&H22, &H1, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0}
            ' The counter is advanced by 1 here, not by 4 as in the other commands, so each
            ' command moves it by its own step.
            RandomNumber += 1
            tmpList.AddRange(BitConverter.GetBytes(RandomNumber))
            Dim bytChecksum As Byte = FnChecksum(tmpList.ToArray)
            Dim Encr() As Byte = fnEncrypt(tmpList.ToArray, SessionKey)
            tmpList.Clear()
            'transaction
            tmpList.Add(BleFrameSessionKey)
            tmpList.AddRange({&H10, &H0})
            tmpList.AddRange(Encr)
            tmpList.Add(bytChecksum)

            RxStatus = 0
            Await WriteBufferToSelectedCharacteristicAsync(tmpList.ToArray)
            ' Ten seconds, five times the wait of the other commands.
            tmrWait.Interval = 10000
            tmrWait.Start()
            Do
                'Loop until command gets answer.
                Threading.Thread.Sleep(0)
                Application.DoEvents()
            Loop Until RxStatus = 2 OrElse Not tmrWait.Enabled
            tmrWait.Enabled = False

            If RxStatus <> 2 Then
                ' A missing reply is reported as 251 here, not as 14 as in the Set commands.
                Return 251
            End If

            If ReceivedData(0) <> &H22 Then
                Return 13
            End If
            Return ReceivedData(1)
        Catch ex As Exception
            MsgBox(MethodInfo.GetCurrentMethod.Name & ", Exception: " & ex.Message)
            Return 7
        End Try
    End Function

    ''' <summary>
    ''' Asks the reader to restart, with the same 16 byte layout as DeleteAllEvents under command
    ''' &amp;H1D.
    ''' </summary>
    Public Async Function Restart() As Task(Of Integer)
        Try
            Dim tmpList As New List(Of Byte) From {&H1D, &H1, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0}
            ' Advanced by 5 before this command, a step different from the other commands.
            RandomNumber += 5
            tmpList.AddRange(BitConverter.GetBytes(RandomNumber))
            Dim bytChecksum As Byte = FnChecksum(tmpList.ToArray)
            Dim Encr() As Byte = fnEncrypt(tmpList.ToArray, SessionKey)
            tmpList.Clear()
            'transaction
            tmpList.Add(BleFrameSessionKey)
            tmpList.AddRange({&H10, &H0})
            tmpList.AddRange(Encr)
            tmpList.Add(bytChecksum)

            RxStatus = 0
            Await WriteBufferToSelectedCharacteristicAsync(tmpList.ToArray)

            tmrWait.Interval = 2000
            tmrWait.Start()
            Do
                'Loop until command gets answer.
                Threading.Thread.Sleep(0)
                Application.DoEvents()
            Loop Until RxStatus = 2 OrElse Not tmrWait.Enabled
            tmrWait.Enabled = False

            If RxStatus <> 2 Then
                ' As in DeleteAllEvents, no reply within two seconds gives 251.
                Return 251
            End If

            If ReceivedData(0) <> &H1D Then
                Return 13
            End If
            Return ReceivedData(1)
        Catch ex As Exception
            MsgBox(MethodInfo.GetCurrentMethod.Name & ", Exception: " & ex.Message)
            Return 7
        End Try
    End Function
End Class
