' Runs Bluetooth LE sessions with a door reader from the readers form. Each click handler checks
' the password, pairing key and reader serial, then connects, logs in, runs one command and
' disconnects. Every step reports 255 for success and any other value as an error code. Replies
' arrive as characteristic notifications, which are joined into one frame, decrypted by frame type
' and checksummed. The shared RxStatus field tells the waiting code whether the frame is not
' started (0), partial (1) or complete (2).
Imports System.Data.SqlClient
Imports System.Net.Sockets
Imports System.Threading
Imports Syncfusion.Windows.Forms
Imports System.Drawing.Drawing2D
Imports Syncfusion.WinForms.Controls
Imports Windows.Devices.Bluetooth.GenericAttributeProfile
Imports Windows.Devices.Bluetooth
Imports System.Text
Imports Windows.Security.Cryptography
Imports Windows.Foundation
Imports System.Runtime.InteropServices.WindowsRuntime

Partial Public Class frmReaders
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A frame is a type byte, a little-endian 16-bit payload length, the payload, and one checksum
    ''' byte, so it may span several notifications.
    ''' </summary>
    Private Sub Characteristic_ValueChanged(sender As GattCharacteristic, args As GattValueChangedEventArgs)

        ' Static locals keep the expected length and the bytes gathered so far between
        ' notifications, so a frame can be built from several chunks.
        Static iLength As Integer
        Static recData As New List(Of Byte)

        Try
            ' The frame buffer itself is the lock, the same object for every notification.
            SyncLock recData
                Dim chunk() As Byte = New Byte(CInt(args.CharacteristicValue.Length) - 1) {}
                CryptographicBuffer.CopyToByteArray(args.CharacteristicValue, chunk)
                ' RxStatus 0 means no frame is in progress, so the buffer is emptied and this
                ' chunk is taken as the start of a new frame.
                If RxStatus = 0 Then recData.Clear()
                recData.AddRange(chunk)
                ' The length is read only from a frame's first chunk. For example, bytes 1 and 2
                ' of 0x05 and 0x00 give iLength 5.
                If RxStatus = 0 Then iLength = recData(1) + (CInt(recData(2)) << 8)
                ' The whole frame is iLength plus 4 bytes. With iLength 5 that is 9 bytes: the
                ' payload at indexes 3 to 7 and the checksum at index 8.
                If recData.Count >= iLength + 4 Then
                    ReDim ReceivedData(iLength - 1)
                    recData.CopyTo(3, ReceivedData, 0, iLength)
                    ' Any other frame type keeps its payload as received.
                    Select Case recData(0)
                        Case BleFramePrivateKey
                            ReceivedData = fnDecrypt(ReceivedData, PrivateKey)
                        Case BleFrameSessionKey
                            ReceivedData = fnDecrypt(ReceivedData, SessionKey)
                    End Select
                    ' The checksum is taken over the payload after any decryption, so it is
                    ' compared against the plain bytes.
                    Dim Checksum As Byte = FnChecksum(ReceivedData)
                    If Checksum = recData(iLength + 3) Then
                        RxStatus = 2 ' Paket ustanoven - beginning i kraj
                    Else
                        RxStatus = 0 ' Checksum not e ok
                    End If
                Else
                    ' The frame is still short, so RxStatus 1 makes the next notification append
                    ' to it instead of clearing it.
                    RxStatus = 1 ' Prv byte
                End If
            End SyncLock
        Catch ex As Exception
            ' A first chunk shorter than three bytes fails on the length index and also ends here,
            ' which drops the partial frame.
            RxStatus = 0
            MsgBox(System.Reflection.MethodInfo.GetCurrentMethod.Name & ", Exception: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Works as a one-shot: the first tick stops the timer and sets the interval for its next start
    ''' to 2000 ms.
    ''' </summary>
    Public Sub tmrWait_Tick(sender As Object, e As EventArgs) Handles tmrWait.Tick
        tmrWait.Enabled = False
        tmrWait.Interval = 2000
    End Sub

    ''' <summary>
    ''' Returns 255 on success, the same success code the other Bluetooth steps use, or 7 if
    ''' disposing throws.
    ''' </summary>
    Function DisposeServices() As Integer
        Try
            If SelectedService IsNot Nothing Then SelectedService.Dispose()
            If SelectedBluetoothLeDevice IsNot Nothing Then
                SelectedBluetoothLeDevice.Dispose()
                SelectedBluetoothLeDevice = Nothing
            End If
            Return 255
        Catch ex As Exception
            MsgBox(System.Reflection.MethodInfo.GetCurrentMethod.Name & ", Exception: " & ex.Message)
            Return 7
        End Try
    End Function

    Private Async Sub btnDetectReaderType_Click(sender As Object, e As EventArgs) Handles btnDetectReaderType.Click

        'Need password, pairing key and reader SN to connect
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
        ' The serial text is parsed as hexadecimal through the "&H" prefix before it is looked up
        ' among the watched readers.
        If Not listWatchedReaders.Contains(Val("&H" & txtReaderSerial.Text)) Then
            MsgBox(My.Resources.ReaderNotOnline)
            Exit Sub
        End If
        ' The whole button panel is locked during the session so that no second connection can
        ' start while this one runs.
        flpBLEButtons.Enabled = False
        Cursor = Cursors.WaitCursor
        Dim DeviceInfo(0) As Integer 'Return Code, Device Type
        Try
            ' A failed first connect gets one retry, after a disconnect and a 500 ms pause.
            Dim Response As Integer = Await ConnectBluetoothDevice()
            If Response <> 255 Then
                Disconnect()
                LoopTask(500)
                Response = Await ConnectBluetoothDevice()
            End If
            ' Each step runs only if the step before it returned 255, so Response keeps the first
            ' error code.
            If Response = 255 Then Response = Await Login()
            If Response = 255 Then
                DeviceInfo = Await GetDeviceProperties()
                Response = DeviceInfo(0)
            End If
            ' The link is closed before any message box, so the reader is not held while the user
            ' reads the result.
            Disconnect()
            If Response = 255 Then
                If CByte(ComboReaderType.SelectedValue) = CByte(DeviceInfo(1)) Then
                    MsgBox(My.Resources.ReaderMatchType)
                Else
                    ' On a mismatch the combo box is set to the type the reader reported.
                    ComboReaderType.SelectedValue = CByte(DeviceInfo(1))
                    MsgBox(My.Resources.ReaderNotMatchType)
                End If
            Else
                ' The error text is looked up by name from the absolute code, so a Response of -3
                ' shows the resource "BLEError3".
                MsgBox(My.Resources.ResourceManager.GetString("BLEError" & Math.Abs(Response).ToString))
            End If
        Catch ex As Exception
            Disconnect()
            MsgBox(System.Reflection.MethodInfo.GetCurrentMethod.Name & ", Exception:  ," & ex.Message)
        End Try
        flpBLEButtons.Enabled = True
        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Both door buttons share this handler. The button's Tag holds the door number that is sent to
    ''' the reader.
    ''' </summary>
    Private Async Sub btnActivateDoor1_Click(sender As Object, e As EventArgs) Handles btnActivateDoor2.Click, btnActivateDoor1.Click
        'Need password, pairing key and reader SN to connect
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
        If Not listWatchedReaders.Contains(Val("&H" & txtReaderSerial.Text)) Then
            MsgBox(My.Resources.ReaderNotOnline)
            Exit Sub
        End If
        Dim CurrentButton As Button = CType(sender, Button)
        ' Only the clicked button is disabled here, not the whole panel.
        CurrentButton.Enabled = False
        Cursor = Cursors.WaitCursor
        Try
            Dim Response As Integer = Await ConnectBluetoothDevice()
            If Response <> 255 Then
                Disconnect()
                LoopTask(500)
                Response = Await ConnectBluetoothDevice()
            End If
            If Response = 255 Then Response = Await Login()
            ' A pulse command with 0 as the last argument. The keep-unlock handler sends the hold
            ' command with 1 instead.
            If Response = 255 Then Response = Await OpenCloseDoor(BleCmdPulseRelay, CByte(CurrentButton.Tag), 0)
            Disconnect()
            If Response = 255 Then
                MsgBox(My.Resources.RelayActivated)
            Else
                MsgBox(My.Resources.ResourceManager.GetString("BLEError" & Math.Abs(Response).ToString))
            End If
        Catch ex As Exception
            Disconnect()
            MsgBox(System.Reflection.MethodInfo.GetCurrentMethod.Name & ", Exception:  ," & ex.Message)
        End Try
        CurrentButton.Enabled = True
        Cursor = Cursors.Default

    End Sub

    Private Async Sub btnKeepUnlock1_Click(sender As Object, e As EventArgs) Handles btnKeepUnlock2.Click, btnKeepUnlock1.Click
        'Need password, pairing key and reader SN to connect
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
        If Not listWatchedReaders.Contains(Val("&H" & txtReaderSerial.Text)) Then
            MsgBox(My.Resources.ReaderNotOnline)
            Exit Sub
        End If
        Dim CurrentButton As Button = CType(sender, Button)
        CurrentButton.Enabled = False
        Cursor = Cursors.WaitCursor
        Try
            Dim Response As Integer = Await ConnectBluetoothDevice()
            If Response <> 255 Then
                Disconnect()
                LoopTask(500)
                Response = Await ConnectBluetoothDevice()
            End If
            If Response = 255 Then Response = Await Login()
            ' Same session as the pulse handler, but it sends the hold-relay command with 1 as the
            ' last argument.
            If Response = 255 Then Response = Await OpenCloseDoor(BleCmdHoldRelay, CByte(CurrentButton.Tag), 1)
            Disconnect()
            If Response = 255 Then
                MsgBox(My.Resources.RelayActivated)
            Else
                MsgBox(My.Resources.ResourceManager.GetString("BLEError" & Math.Abs(Response).ToString))
            End If
        Catch ex As Exception
            Disconnect()
            MsgBox(System.Reflection.MethodInfo.GetCurrentMethod.Name & ", Exception:  ," & ex.Message)
        End Try
        CurrentButton.Enabled = True
        Cursor = Cursors.Default

    End Sub

End Class
