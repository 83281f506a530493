' Runs two reader actions over Bluetooth: holding a door relay and changing the reader's Bluetooth
' password. Both handlers first require eight-character password and pairing key fields and a
' serial found among the watched readers. They then connect (with one retry), log in, send a
' single command and disconnect. Each step runs only while the previous one returned 255. Any
' other code is shown as a resource-string error.
Imports System.TimeSpan
Imports Syncfusion.Data
Imports Syncfusion.WinForms.Core.Enums
Imports System.Reflection
Imports System.Runtime.CompilerServices

Partial Public Class frmReaders
    Inherits Form

    ''' <summary>
    ''' Serves both door buttons; each button's Tag, cast to Byte, selects which relay the hold
    ''' command targets.
    ''' </summary>
    Private Async Sub btnLockDoor1_Click(sender As Object, e As EventArgs) Handles btnLockDoor1.Click, btnLockDoor2.Click
        If txtPassword.TextLength <> 8 Then
            MsgBox(My.Resources.BluetoothPasswordInvalid)
            ActiveControl = txtPassword
        ElseIf txtPairingKey.TextLength <> 8 Then
            MsgBox(My.Resources.PairingKeyInvalid)
            ActiveControl = txtPairingKey
        ElseIf Not listWatchedReaders.Contains(Val("&H" & txtReaderSerial.Text)) Then
            MsgBox(My.Resources.ReaderNotOnline)
        Else
            Dim CurrentButton As Button = CType(sender, Button)
            ' Disabling the clicked button and showing the wait cursor until the exchange ends
            ' blocks repeat clicks while the awaits are pending.
            CurrentButton.Enabled = False
            Cursor = Cursors.WaitCursor
            Dim retVal As Integer
            Try
                retVal = Await ConnectBluetoothDevice()
                If retVal <> 255 Then
                    'Něco je špatně
                    Disconnect()
                    LoopTask(500)
                    'Zkusíme to ještě jednou
                    retVal = Await ConnectBluetoothDevice()
                End If
                If retVal = 255 Then
                    retVal = Await Login()
                End If
                If retVal = 255 Then
                    retVal = Await OpenCloseDoor(BleCmdHoldRelay, CType(CurrentButton.Tag, Byte), 0)
                End If
                ' Disconnect is reached whether the chain succeeded or stopped at an earlier step.
                Disconnect()
                If retVal = 255 Then
                    MsgBox(My.Resources.RelayDeactivated)
                Else
                    ' Codes may be negative; the absolute value builds the key, so both -3 and 3
                    ' look up BLEError3.
                    MsgBox(My.Resources.ResourceManager.GetString("BLEError" & Math.Abs(retVal).ToString))
                End If
            Catch ex As Exception
                Disconnect()
                MsgBox(MethodBase.GetCurrentMethod().Name & ", Exception:  ," & ex.Message)
            End Try
            CurrentButton.Enabled = True
            Cursor = Cursors.Default
        End If
    End Sub

    Private Async Sub btnChangePassword_Click(sender As Object, e As EventArgs) Handles btnChangePassword.Click
        If txtPassword.TextLength <> 8 Then
            MsgBox(My.Resources.BluetoothPasswordInvalid)
            ActiveControl = txtPassword
        ElseIf txtPairingKey.TextLength <> 8 Then
            MsgBox(My.Resources.PairingKeyInvalid)
            ActiveControl = txtPairingKey
        ElseIf Not listWatchedReaders.Contains(Val("&H" & txtReaderSerial.Text)) Then
            MsgBox(My.Resources.ReaderNotOnline)
        Else
            Dim frm As New frmAdminPassword
            ' Cancelling exits before any control is disabled, so only the dialog is released.
            If frm.ShowDialog <> DialogResult.OK Then frm.Dispose() : Exit Sub
            btnUpdateReader.Enabled = False
            Cursor = Cursors.WaitCursor
            Dim retVal As Integer
            Try
                retVal = Await ConnectBluetoothDevice()
                If retVal <> 255 Then
                    'Něco je špatně
                    Disconnect()
                    LoopTask(500)
                    'Zkusíme to ještě jednou
                    retVal = Await ConnectBluetoothDevice()
                End If
                If retVal = 255 Then
                    retVal = Await Login()
                End If
                If retVal = 255 Then
                    ' Asc turns each character into one byte, so an eight-character key gives an
                    ' eight-byte array.
                    retVal = Await ChangeBluetoothPassword(Array.ConvertAll(frm.txtNewKey.Text.ToCharArray, Function(q As Char) CByte(Asc(q))))
                    PairingKey = Array.ConvertAll(txtPairingKey.Text.ToCharArray, Function(q As Char) CByte(Asc(q)))
                End If
                Disconnect()
                If retVal = 255 Then
                    MsgBox(My.Resources.PasswordChanged)
                    txtPassword.Text = frm.txtNewKey.Text
                    ' The stored password changes only after the reader confirmed the change with
                    ' 255, keeping the database row and the device in step.
                    rowReader("BluetoothPassword") = txtPassword.Text
                    subDatabaseUpdate(dtReaders, daReaders)
                Else
                    MsgBox(My.Resources.ResourceManager.GetString("BLEError" & Math.Abs(retVal).ToString))
                End If
            Catch ex As Exception
                Disconnect()
                MsgBox(MethodBase.GetCurrentMethod().Name & ", Exception: ," & ex.Message)
            End Try
            btnUpdateReader.Enabled = True
            Cursor = Cursors.Default
            ' The dialog is disposed only here because its new-key text is still read after the
            ' awaits.
            frm.Dispose()
        End If
    End Sub
End Class
