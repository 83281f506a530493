Imports System.Data.SqlClient
Imports System.Text

Partial Public Class frmReaders
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pushes this reader's stored settings to it over one Bluetooth session. After the field and
    ''' online checks it connects, logs in, then sends the configuration, clock, holidays, auto-open
    ''' schedule and DST, in that order. Every step's result of 255 is treated as success, and any
    ''' other value as an error code.
    ''' </summary>
    Private Async Sub btnUpdateReader_Click(sender As Object, e As EventArgs) Handles btnUpdateReader.Click

        If txtPassword.TextLength <> 8 Then
            MsgBox(My.Resources.BluetoothPasswordInvalid)
            ActiveControl = txtPassword
            Exit Sub
        End If

        If txtPairingKey.TextLength <> 8 Then
            MsgBox(My.Resources.PairingKeyInvalid)
            ActiveControl = txtPairingKey
            Exit Sub
        End If

        ' The serial text is read as hexadecimal, so "1A" gives 26; an empty or non-hex text gives
        ' no address of a reader in range.
        If listWatchedReaders.Contains(Val("&H" & txtReaderSerial.Text)) = False Then
            MsgBox(My.Resources.ReaderNotOnline)
            Exit Sub
        End If

        ' The button stays disabled while the awaits run. An Async Sub returns to the message loop
        ' at its first Await, so a second click could otherwise start an overlapping session. Both
        ' the success path and the Catch path reach the re-enable below.
        btnUpdateReader.Enabled = False
        Cursor = Cursors.WaitCursor

        Dim intReturnCode As Integer

        Try

            intReturnCode = Await ConnectBluetoothDevice()

            ' A failed first connect gets exactly one retry: disconnect, pause 500, then connect
            ' again. Only the second result counts.
            If intReturnCode <> 255 Then
                Disconnect()
                LoopTask(500)
                intReturnCode = Await ConnectBluetoothDevice()
            End If

            If intReturnCode = 255 Then
                ' Login is tried only when the connect result is 255. Otherwise the connect code
                ' flows through to the error message.
                intReturnCode = Await Login()
            End If

            ' Each step runs only while every earlier one returned 255. The first other code skips
            ' the remaining steps and picks the error message.
            If intReturnCode = 255 Then
                ' The flags go to the reader as 1 for True and 0 for False.
                intReturnCode = Await SetDeviceConfiguration(Convert.ToByte(CBool(rowReader("Backlight"))), Convert.ToByte(CBool(rowReader("Buzzer"))),
                                                             rowReader("Relay1"), rowReader("Relay2"), rowReader("CardWiegand"), rowReader("KeypadWiegand"), dtSistem.Rows.Find("DefaultCard").Item("Value1"))
            End If

            If intReturnCode = 255 Then
                intReturnCode = Await fnSetTime()
            End If

            If intReturnCode = 255 Then
                intReturnCode = Await SetHolidays()
            End If

            If intReturnCode = 255 Then
                ' AutoOpen holds comma-separated byte values. For example, "1,0,255" becomes {1,
                ' 0, 255}. A value outside 0–255 throws, and the Catch below handles it.
                intReturnCode = Await SetAutoOpen(Array.ConvertAll(Of String, Byte)(Split(rowReader("AutoOpen").ToString, ","), Function(q) CByte(q)))
            End If

            If intReturnCode = 255 Then
                intReturnCode = Await SetDST()
            End If

            ' The link is released on every path before the result message appears.
            Disconnect()

            If intReturnCode = 255 Then
                MsgBox(My.Resources.ReaderConfigOK)
            Else
                ' The message resource name is "BLEError" plus the code without its sign. For
                ' example, -3 or 3 both look up "BLEError3".
                MsgBox(My.Resources.ResourceManager.GetString("BLEError" & Math.Abs(intReturnCode).ToString))
            End If

        Catch ex As Exception
            ' Any exception thrown by the steps releases the link here and shows the exception
            ' text instead of a BLEError message.
            Disconnect()
            MsgBox(Reflection.MethodBase.GetCurrentMethod.Name & ", Exception: ," & ex.Message)
        End Try

        btnUpdateReader.Enabled = True
        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Erases the event log on the reader. It first runs the same password, pairing key and online
    ''' checks as the update handler, then needs two Yes answers from the user.
    ''' </summary>
    Private Async Sub btnDeleteAllEvents_Click(sender As Object, e As EventArgs) Handles btnDeleteAllEvents.Click

        If txtPassword.TextLength <> 8 Then
            MsgBox(My.Resources.BluetoothPasswordInvalid)
            ActiveControl = txtPassword
            Exit Sub
        End If

        If txtPairingKey.TextLength <> 8 Then
            MsgBox(My.Resources.PairingKeyInvalid)
            ActiveControl = txtPairingKey
            Exit Sub
        End If

        If listWatchedReaders.Contains(Val("&H" & txtReaderSerial.Text)) = False Then
            MsgBox(My.Resources.ReaderNotOnline)
            Exit Sub
        End If

        ' OrElse shows the second question only after Yes to the first. A No to either cancels.
        If MsgBox(My.Resources.DeleteEventsQ1, MsgBoxStyle.YesNo) <> MsgBoxResult.Yes OrElse MsgBox(My.Resources.DeleteEventsQ3 & vbCrLf & vbCrLf & My.Resources.DeleteEventsQ2, MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub

        btnDeleteAllEvents.Enabled = False
        Cursor = Cursors.WaitCursor

        Dim intReturnCode As Integer

        Try

            intReturnCode = Await ConnectBluetoothDevice()

            If intReturnCode <> 255 Then
                Disconnect()
                LoopTask(500)
                intReturnCode = Await ConnectBluetoothDevice()
            End If

            If intReturnCode = 255 Then
                intReturnCode = Await Login()
            End If

            If intReturnCode = 255 Then
                intReturnCode = Await DeleteAllEvents()
            End If

            ' Disconnect runs before the message, so the link is already released while the user
            ' reads it.
            Disconnect()

            If intReturnCode = 255 Then
                MsgBox(My.Resources.EventsDeleted)
            Else
                MsgBox(My.Resources.ResourceManager.GetString("BLEError" & Math.Abs(intReturnCode).ToString))
            End If

        Catch ex As Exception
            Disconnect()
            MsgBox(Reflection.MethodBase.GetCurrentMethod.Name & ", Exception: ," & ex.Message)
        End Try

        btnDeleteAllEvents.Enabled = True
        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Replaces the reader's user list through UploadUsers. The If/ElseIf chain stops at the first
    ''' failing check, and a session is opened only when all three pass.
    ''' </summary>
    Private Async Sub btnUploadUserToReader_Click(sender As Object, e As EventArgs) Handles btnUploadUserToReader.Click
        If txtPassword.TextLength <> 8 Then
            MsgBox(My.Resources.BluetoothPasswordInvalid)
            ActiveControl = txtPassword
        ElseIf txtPairingKey.TextLength <> 8 Then
            MsgBox(My.Resources.PairingKeyInvalid)
            ActiveControl = txtPairingKey
        ElseIf Not listWatchedReaders.Contains(Val("&H" & txtReaderSerial.Text)) Then
            MsgBox(My.Resources.ReaderNotOnline)
        Else
            btnUploadUserToReader.Enabled = False
            Cursor = Cursors.WaitCursor
            Try
                Dim intReturnCode As Integer = Await ConnectBluetoothDevice()
                If intReturnCode <> 255 Then
                    Disconnect()
                    LoopTask(500)
                    intReturnCode = Await ConnectBluetoothDevice()
                End If
                If intReturnCode = 255 Then intReturnCode = Await Login()
                If intReturnCode = 255 Then intReturnCode = Await UploadUsers()
                Disconnect()
                If intReturnCode = 255 Then
                    ' On success every row was sent, so the row count of dtUsers is the number
                    ' uploaded. With no rows the count is 0, and only the delete command ran.
                    MsgBox(My.Resources.UploadUsersToReader & ": " & dtUsers.Rows.Count.ToString)
                Else
                    MsgBox(My.Resources.ResourceManager.GetString("BLEError" & Math.Abs(intReturnCode).ToString))
                End If
            Catch ex As Exception
                Disconnect()
                MsgBox(Reflection.MethodBase.GetCurrentMethod.Name & ", Exception: ," & ex.Message)
            End Try
            btnUploadUserToReader.Enabled = True
            Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Replaces the reader's users with the site's: per user its enabled state, validity, the days,
    ''' hours and this reader's relay rights of its access level (all for the administrator level 1,
    ''' as frmAL shows it), operations, card and PIN (command 1E), then its fingers (28).
    ''' </summary>
    Friend Async Function UploadUsers() As Task(Of Integer)
        ' The delete result seeds rc. If it is not 255, the loop exits before the first user and
        ' that code is returned. An empty dtUsers returns the delete result alone.
        Dim rc = Await CommandAsync(BleCmdDeleteAllUsers, Nothing)
        For Each u As DataRow In dtUsers.Rows
            ' A failed command for one user or finger stops all later users, and the function
            ' returns that code.
            If rc <> 255 Then Exit For
            Dim al = dtAL.Rows.Find(u("AL"))
            ' Access level 1 starts with both relay-all rights, and any other level starts at 0.
            ' For example, with Readers "3|5,7|1" and this reader's RedBr 7, the loop below sets
            ' rights to 1. With no entry for 7, the starting value stays.
            Dim rights As Byte = If(CInt(u("AL")) = 1, Permissions.Relay1All Or Permissions.Relay2All, 0)
            For Each item In Split(al("Readers").ToString, ",")
                ' Entries are matched as text, so "07" does not match 7. If the same reader
                ' appears twice, the later entry wins.
                If Split(item, "|")(0) = rowReader("RedBr").ToString Then rights = CByte(Split(item, "|")(1))
            Next
            ' The two id bytes come in machine byte order, low byte first on x86 and x64, so id
            ' 300 gives {44, 1}. The same array starts the finger payloads below. An id outside 0
            ' to 65535 throws.
            Dim id = BitConverter.GetBytes(CUShort(u("RedBr")))
            Dim data As New List(Of Byte)(id) From {If(CBool(u("Enabled")), 1, 0)}
            ' Each date adds six bytes, seconds first and year last, with the year as an offset
            ' from 2000. For example, 2024-03-05 14:30:00 gives {0, 30, 14, 5, 3, 24}. A year
            ' before 2000 or after 2255 does not fit a byte and throws.
            For Each t As Date In {u("ValidFrom"), u("ValidTo")}
                data.AddRange({CByte(t.Second), CByte(t.Minute), CByte(t.Hour), CByte(t.Day), CByte(t.Month), CByte(t.Year - 2000)})
            Next
            data.Add(CByte(al("Days")))
            ' Only the low three bytes of the Hours value are sent, low byte first, so bits above
            ' 23 are dropped. For example, 16777215 sends {255, 255, 255}.
            data.AddRange(BitConverter.GetBytes(CInt(al("Hours"))).Take(3))
            data.Add(rights)
            ' Operations adds one byte per comma-separated value. The offsets of the card and PIN
            ' that follow therefore shift with its length.
            data.AddRange(Array.ConvertAll(Split(u("Operations").ToString, ","), Function(q) CByte(q)))
            data.AddRange(BleCardBytes(u("Card").ToString))
            ' The PIN is padded with NUL characters to six and cut to six bytes. "1234" gives the
            ' ASCII bytes of 1234 followed by 0, 0, and a longer PIN keeps only its first six
            ' characters.
            data.AddRange(Encoding.ASCII.GetBytes(u("PIN").ToString.PadRight(6, ChrW(0))).Take(6))
            rc = Await CommandAsync(BleCmdUploadUser, data.ToArray)
            ' A finger is sent only while rc is still 255 and only when its Q column equals
            ' TemplateTypes.DP. Each payload is the two id bytes, the finger number, the template
            ' length as two bytes, then the template. A 500-byte template gives length bytes {244,
            ' 1}.
            For f = 0 To 9
                If rc = 255 AndAlso CInt(u("Q" & f)) = TemplateTypes.DP Then
                    Dim template = Array.ConvertAll(Split(u("F" & f).ToString, ","), Function(q) CByte(q))
                    rc = Await CommandAsync(BleCmdUploadFinger, id.Concat({CByte(f)}).Concat(BitConverter.GetBytes(CUShort(template.Length))).Concat(template).ToArray)
                End If
            Next
        Next
        Return rc
    End Function

    ''' <summary>
    ''' Downloads the reader's event log page by page and disconnects. It then writes every record
    ''' to the Events table, tagged with this reader's RedBr.
    ''' </summary>
    Private Async Sub btnGetEvents_Click(sender As Object, e As EventArgs) Handles btnGetEvents.Click
        If txtPassword.TextLength <> 8 Then
            MsgBox(My.Resources.BluetoothPasswordInvalid)
            ActiveControl = txtPassword
        ElseIf txtPairingKey.TextLength <> 8 Then
            MsgBox(My.Resources.PairingKeyInvalid)
            ActiveControl = txtPairingKey
        ElseIf Not listWatchedReaders.Contains(Val("&H" & txtReaderSerial.Text)) Then
            MsgBox(My.Resources.ReaderNotOnline)
        Else
            btnGetEvents.Enabled = False
            Cursor = Cursors.WaitCursor
            Try
                Dim records As New List(Of Byte())
                Dim intReturnCode As Integer = Await ConnectBluetoothDevice()
                If intReturnCode <> 255 Then
                    Disconnect()
                    LoopTask(500)
                    intReturnCode = Await ConnectBluetoothDevice()
                End If
                If intReturnCode = 255 Then intReturnCode = Await Login()
                ' Command 23 gives the log in pages: [total lo, hi][n][n records of 12 bytes: sec min hour day month year-2000 event user lo, hi relay1 relay2 accessType]
                Dim total As Integer = 1
                ' Total starts at 1 so that the first request is sent. After that each reply
                ' resets it, and the loop keeps asking until the number of records held reaches
                ' it. The offset sent is records.Count, so each request continues where the last
                ' page ended.
                While intReturnCode = 255 AndAlso records.Count < total
                    intReturnCode = Await CommandAsync(BleCmdGetEvents, BitConverter.GetBytes(CUShort(records.Count)))
                    If intReturnCode <> 255 Then Exit While
                    ' Bytes 2 and 3 of the reply hold the total, low byte first, so 44 and 1 give
                    ' 300.
                    total = ReceivedData(2) + (CInt(ReceivedData(3)) << 8)
                    ' A page with no records ends the loop even if fewer than total were received,
                    ' so an empty page cannot make the loop repeat forever.
                    If ReceivedData(4) = 0 Then Exit While
                    For i = 0 To ReceivedData(4) - 1
                        ' Record i starts at byte 5 + 12 × i. With 3 records, the page's bytes are
                        ' 5–16, 17–28 and 29–40.
                        records.Add(ReceivedData.Skip(5 + i * 12).Take(12).ToArray)
                    Next
                End While
                ' The link is released before any database work, and the records stay in memory
                ' until the inserts.
                Disconnect()
                If intReturnCode = 255 Then
                    ' OleDb binds ? placeholders by position, not by name. The AddWithValue calls
                    ' below must therefore stay in the same order as the column list.
                    Dim cmd As New OleDb.OleDbCommand("INSERT INTO Events (EventTime, Event, UserX, Relay1Action, Relay2Action, AccessType, Description, Reader) VALUES (?, ?, ?, ?, ?, ?, ?, ?)", dbConnection)
                    dbConnection.Open()
                    Try
                        For Each r In records
                            cmd.Parameters.Clear()
                            ' The record bytes become a DateTime, and an impossible value such as
                            ' month 0 throws. In that case Finally closes the connection and the
                            ' outer Catch reports the error, while rows already inserted stay in
                            ' the table.
                            cmd.Parameters.AddWithValue("@EventTime", New DateTime(2000 + r(5), r(4), r(3), r(2), r(1), r(0)))
                            cmd.Parameters.AddWithValue("@Event", r(6))
                            cmd.Parameters.AddWithValue("@UserX", r(7))
                            cmd.Parameters.AddWithValue("@Relay1Action", r(9))
                            cmd.Parameters.AddWithValue("@Relay2Action", r(10))
                            cmd.Parameters.AddWithValue("@AccessType", r(11))
                            ' Description stores the event code's translated text as it reads at
                            ' download time.
                            cmd.Parameters.AddWithValue("@Description", EventsTranslated(r(6)))
                            cmd.Parameters.AddWithValue("@Reader", CInt(rowReader("RedBr")))
                            cmd.ExecuteNonQuery()
                        Next
                    Finally
                        dbConnection.Close()
                    End Try
                    ' The count is the number of records received. It equals the number of
                    ' inserts, because any failed insert throws out of the loop.
                    MsgBox(My.Resources.DownloadEvents & ": " & records.Count.ToString)
                Else
                    MsgBox(My.Resources.ResourceManager.GetString("BLEError" & Math.Abs(intReturnCode).ToString))
                End If
            Catch ex As Exception
                Disconnect()
                MsgBox(Reflection.MethodBase.GetCurrentMethod.Name & ", Exception: ," & ex.Message)
            End Try
            btnGetEvents.Enabled = True
            Cursor = Cursors.Default
        End If
    End Sub

End Class
