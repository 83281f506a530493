Imports System.Data.SqlClient
Imports System.Text

Partial Public Class frmReaders
    Inherits System.Windows.Forms.Form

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

        ' The serial text is read as hexadecimal, so "1A" gives 26. This parse runs before the
        ' Try.
        If listWatchedReaders.Contains(Convert.ToUInt64(txtReaderSerial.Text, 16)) = False Then
            MsgBox(My.Resources.ReaderNotOnline)
            Exit Sub
        End If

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
            Disconnect()
            MsgBox(Reflection.MethodBase.GetCurrentMethod.Name & ", Exception: ," & ex.Message)
        End Try

        btnUpdateReader.Enabled = True
        Cursor = Cursors.Default

    End Sub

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

        If listWatchedReaders.Contains(Convert.ToUInt64(txtReaderSerial.Text, 16)) = False Then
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

End Class
