Option Strict On
Imports System.Reflection

''' <summary>
''' Bluetooth members of frmUsers for reading a card or a finger on a BioBLUE reader
''' (frmUsers.Bluetooth.vb): connect to ReaderSerial, log in with PairingKey and ReaderPassword, scan. The
''' frames and the login are those of frmReaders (modBLE). Codes: 255 done, else BLEError&lt;code&gt;.
''' </summary>
Partial Public Class frmUsers
    Inherits System.Windows.Forms.Form

    ''' <summary>Connects to the reader whose serial is in ReaderSerial. Returns 255 or an error code.</summary>
    Public Async Function ConnectBluetoothDevice() As Task(Of Integer)
        Try
            RemoveValueChangedHandler()
            Dim c = Await BleConnectAsync(Convert.ToUInt64(ReaderSerial, 16), ServiceGUID, ReadGUID, WriteGUID)
            If c.Code <> BleOK Then Return c.Code
            SelectedBluetoothLeDevice = c.Device
            SelectedService = c.Service
            ReadCharacteristic = c.ReadCharacteristic
            WriteCharacteristic = c.WriteCharacteristic
            AddValueChangedHandler()
            Return BleOK
        Catch ex As Exception
            Return BleErrException
        End Try
    End Function

    ''' <summary>Drops the link and forgets the session. Never throws (called in Catch blocks).</summary>
    Public Sub Disconnect()
        Try
            RemoveValueChangedHandler()
            tmrWait.Enabled = False
        Catch
        End Try
        BleRelease(SelectedService, SelectedBluetoothLeDevice)
        SelectedService = Nothing
        SelectedBluetoothLeDevice = Nothing
        ReadCharacteristic = Nothing
        WriteCharacteristic = Nothing
        LoggedToDevice = False
        SessionKey = New Byte(15) {}
        RxStatus = 0
    End Sub

    Private Sub RemoveValueChangedHandler()
        If subscribedForNotifications AndAlso ReadCharacteristic IsNot Nothing Then
            RemoveHandler ReadCharacteristic.ValueChanged, AddressOf Characteristic_ValueChanged
        End If
        subscribedForNotifications = False
    End Sub

    ''' <summary>Key exchange with PairingKey and ReaderPassword (modBLE); sets SessionKey.</summary>
    Public Async Function Login() As Task(Of Integer)
        Try
            LoggedToDevice = False
            PrivateKey = BleMakePrivateKey(PairingKey, ReaderPassword)
            Dim nonce = BleNewNonce()
            RandomNumber += 1
            Dim rc = Await RequestAsync(BleLoginFrame(PrivateKey, nonce, RandomNumber), BleCmdLogin, 2000)
            If rc <> BleOK Then Return rc
            If ReceivedData.Length < 10 Then Return BleErrWrongReply
            SessionKey = BleSessionKey(PrivateKey, nonce, ReceivedData.Skip(2).Take(8).ToArray())
            LoggedToDevice = True
            Return BleOK
        Catch ex As Exception
            MsgBox(MethodBase.GetCurrentMethod().Name & ", Exception: " & ex.Message)
            Return BleErrException
        End Try
    End Function

    ''' <summary>
    ''' The reader waits up to 'seconds' for a card. Returns the card number (10 bytes,
    ''' little-endian, for ByteArrayToDecimal) or a 4-byte Int32 error code (11 = no card).
    ''' </summary>
    Public Async Function GetCardByScan(seconds As Integer) As Task(Of Byte())
        Try
            Dim rc = Await ScanAsync(BleCmdScanCard, seconds)
            If rc = BleOK AndAlso ReceivedData.Length < 12 Then rc = BleErrWrongReply
            If rc <> BleOK Then Return BitConverter.GetBytes(rc)
            Return ReceivedData.Skip(2).Take(10).ToArray()
        Catch ex As Exception
            MsgBox(MethodBase.GetCurrentMethod().Name & ", Exception: " & ex.Message)
            Return BitConverter.GetBytes(BleErrException)
        End Try
    End Function

    ''' <summary>
    ''' The reader waits up to 'seconds' for a finger. Returns its template or a 4-byte Int32
    ''' error code (11 = no finger).
    ''' </summary>
    Public Async Function GetFingerByScan(seconds As Integer) As Task(Of Byte())
        Try
            Dim rc = Await ScanAsync(BleCmdScanFinger, seconds)
            Dim length = 0
            If rc = BleOK Then
                length = If(ReceivedData.Length >= 4, ReceivedData(2) + (CInt(ReceivedData(3)) << 8), 0)
                If length <= 4 OrElse ReceivedData.Length < 4 + length Then rc = BleErrWrongReply
            End If
            If rc <> BleOK Then Return BitConverter.GetBytes(rc)
            Return ReceivedData.Skip(4).Take(length).ToArray()
        Catch ex As Exception
            MsgBox(MethodBase.GetCurrentMethod().Name & ", Exception: " & ex.Message)
            Return BitConverter.GetBytes(BleErrException)
        End Try
    End Function

    ''' <summary>A scan command: the reader is given 'seconds', the reply is waited for 3 s longer.</summary>
    Private Function ScanAsync(cmd As Byte, seconds As Integer) As Task(Of Integer)
        seconds = Math.Max(1, Math.Min(255, seconds))
        RandomNumber += 4
        Return RequestAsync(BleFrame(BleFrameSessionKey, BlePlaintext(cmd, {CByte(seconds)}, RandomNumber), SessionKey), cmd, (seconds + 3) * 1000)
    End Function

    ''' <summary>Sends a frame and waits for the reply (status byte; 13 other command, 14 no reply).</summary>
    Private Async Function RequestAsync(frame As Byte(), cmd As Byte, timeoutMs As Integer) As Task(Of Integer)
        RxStatus = 0
        Dim written = Await BleWriteAsync(WriteCharacteristic, frame)
        If written <> BleOK Then Return written
        tmrWait.Interval = timeoutMs
        tmrWait.Start()
        Do
            Threading.Thread.Sleep(1)
            Application.DoEvents()
        Loop Until RxStatus = 2 OrElse Not tmrWait.Enabled
        tmrWait.Enabled = False
        If RxStatus <> 2 Then Return BleErrNoReply
        If ReceivedData Is Nothing OrElse ReceivedData.Length < 2 OrElse ReceivedData(0) <> cmd Then Return BleErrWrongReply
        Return ReceivedData(1)
    End Function

End Class
