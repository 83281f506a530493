Option Strict On
Imports System.Reflection
Imports Windows.Devices.Bluetooth.GenericAttributeProfile

''' <summary>
''' The Bluetooth members the reader commands of frmReaders call: connection housekeeping, the
''' login (key exchange, see modBLE), the write, and the reader commands. Every
''' function returns 255 when the reader did it, else an error code shown as BLEError&lt;code&gt;:
''' 7 exception, 10 write refused, 13 reply to another command, 14 no reply in time, or the
''' reader's own status (3 wrong pairing key or password, 8 invalid parameter, ...).
''' </summary>
Partial Public Class frmReaders
    Inherits System.Windows.Forms.Form

#Region "Connection"
    ''' <summary>
    ''' Drops the link to the reader and forgets the session. Never throws: it is called in Catch
    ''' blocks too.
    ''' </summary>
    Friend Sub Disconnect()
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

    ''' <summary>Replies of the reader arrive through Characteristic_ValueChanged (attached once).</summary>
    Friend Sub AddValueChangedHandler()
        If Not subscribedForNotifications AndAlso ReadCharacteristic IsNot Nothing Then
            AddHandler ReadCharacteristic.ValueChanged, AddressOf Characteristic_ValueChanged
            subscribedForNotifications = True
        End If
    End Sub

    Friend Sub RemoveValueChangedHandler()
        If subscribedForNotifications AndAlso ReadCharacteristic IsNot Nothing Then
            RemoveHandler ReadCharacteristic.ValueChanged, AddressOf Characteristic_ValueChanged
        End If
        subscribedForNotifications = False
    End Sub

    ''' <summary>Writes a frame (or part of one) to the reader. Returns 255, or 10 when it is not taken.</summary>
    Friend Async Function WriteBufferToSelectedCharacteristicAsync(data As Byte()) As Task(Of Integer)
        Try
            Return Await BleWriteAsync(WriteCharacteristic, data)
        Catch ex As Exception
            Return BleErrGatt
        End Try
    End Function

    ''' <summary>
    ''' Logs in with the pairing key and admin password in the boxes: PrivateKey from both, then a
    ''' key exchange that gives the SessionKey all further commands use (modBLE).
    ''' </summary>
    Friend Async Function Login() As Task(Of Integer)
        Try
            LoggedToDevice = False
            PairingKey = Array.ConvertAll(txtPairingKey.Text.ToCharArray, Function(q As Char) CByte(Asc(q) And &HFF))
            PrivateKey = BleMakePrivateKey(PairingKey, txtPassword.Text)
            Dim nonce = BleNewNonce()
            RandomNumber += 1
            Dim rc = Await RequestAsync(BleLoginFrame(PrivateKey, nonce, RandomNumber), BleCmdLogin, 2000, BleErrNoReply)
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
    ''' Sends a frame and waits for the reply as the commands of frmReaders.Commands.vb do. Returns the
    ''' reply's status byte, 13 when the reply echoes another command, noReplyCode on timeout.
    ''' </summary>
    Private Async Function RequestAsync(frame As Byte(), cmd As Byte, timeoutMs As Integer, noReplyCode As Integer) As Task(Of Integer)
        RxStatus = 0
        Dim written = Await WriteBufferToSelectedCharacteristicAsync(frame)
        If written <> BleOK Then Return written
        tmrWait.Interval = timeoutMs
        tmrWait.Start()
        Do
            'Loop until command gets answer.
            Threading.Thread.Sleep(1)
            Application.DoEvents()
        Loop Until RxStatus = 2 OrElse Not tmrWait.Enabled
        tmrWait.Enabled = False
        If RxStatus <> 2 Then Return noReplyCode
        If ReceivedData Is Nothing OrElse ReceivedData.Length < 2 OrElse ReceivedData(0) <> cmd Then Return BleErrWrongReply
        Return ReceivedData(1)
    End Function

    ''' <summary>An encrypted session command; RandomNumber moves on by 4 as in the Set commands.</summary>
    Private Function CommandAsync(cmd As Byte, parameters As Byte(), Optional timeoutMs As Integer = 2000) As Task(Of Integer)
        RandomNumber += 4
        Return RequestAsync(BleFrame(BleFrameSessionKey, BlePlaintext(cmd, parameters, RandomNumber), SessionKey), cmd, timeoutMs, BleErrNoReply)
    End Function

    ''' <summary>A Get command: {status, data(0) .. data(count - 1)} as Integers, or {error code}.</summary>
    Private Async Function QueryAsync(cmd As Byte, count As Integer) As Task(Of Integer())
        Try
            Dim rc = Await CommandAsync(cmd, Nothing)
            If rc <> BleOK Then Return {rc}
            If ReceivedData.Length < 2 + count Then Return {BleErrWrongReply}
            Return ReceivedData.Skip(1).Take(1 + count).Select(Function(b) CInt(b)).ToArray()
        Catch ex As Exception
            MsgBox(MethodBase.GetCurrentMethod().Name & ", Exception: " & ex.Message)
            Return {BleErrException}
        End Try
    End Function

    Private Async Function SetAsync(cmd As Byte, parameters As Byte()) As Task(Of Integer)
        Try
            Return Await CommandAsync(cmd, parameters)
        Catch ex As Exception
            MsgBox(MethodBase.GetCurrentMethod().Name & ", Exception: " & ex.Message)
            Return BleErrException
        End Try
    End Function
#End Region

#Region "Commands"
    ''' <summary>
    ''' command 17: pulse relay 'relay' for its relay time; command 18: keep it on (state 1) or
    ''' off (state 0).
    ''' </summary>
    Friend Function OpenCloseDoor(command As Byte, relay As Byte, state As Byte) As Task(Of Integer)
        Return SetAsync(command, {relay, state})
    End Function

    ''' <summary>The reader takes the new admin password (8 characters); the next login needs it.</summary>
    Friend Function ChangeBluetoothPassword(newPassword As Byte()) As Task(Of Integer)
        Return SetAsync(BleCmdChangePassword, newPassword)
    End Function

    ''' <summary>Backlight and buzzer 0/1, relay times in seconds, card / keypad wiegand, card type.</summary>
    Friend Function SetDeviceConfiguration(backlight As Byte, buzzer As Byte, relay1Time As Byte, relay2Time As Byte,
                                           cardWiegand As Byte, keypadWiegand As Byte, cardType As Byte) As Task(Of Integer)
        Return SetAsync(BleCmdSetConfiguration, {backlight, buzzer, relay1Time, relay2Time, cardWiegand, keypadWiegand, cardType})
    End Function

    ''' <summary>Sets the reader's clock to this computer's: sec, min, hour, day, month, year-2000, weekday.</summary>
    Friend Function fnSetTime() As Task(Of Integer)
        Dim t = Now
        Return SetAsync(BleCmdSetTime, {CByte(t.Second), CByte(t.Minute), CByte(t.Hour), CByte(t.Day), CByte(t.Month), CByte(t.Year - 2000), CByte(t.DayOfWeek)})
    End Function

    ''' <summary>{status, type, firmware major, minor, finger sensor, card reader, keypad, event capacity lo, hi}.</summary>
    Friend Function GetDeviceProperties() As Task(Of Integer())
        Return QueryAsync(BleCmdGetProperties, 8)
    End Function

    ''' <summary>{status, backlight, buzzer, relay 1 time, relay 2 time, card wiegand, keypad wiegand, card type}.</summary>
    Friend Function GetDeviceConfiguration() As Task(Of Integer())
        Return QueryAsync(BleCmdGetConfiguration, 7)
    End Function

    ''' <summary>{status, sec, min, hour, day, month, year-2000, weekday} of the reader's clock.</summary>
    Friend Function GetTime() As Task(Of Integer())
        Return QueryAsync(BleCmdGetTime, 7)
    End Function

    ''' <summary>{status, users, fingers, PIN codes, cards} stored in the reader.</summary>
    Friend Async Function GetMemoryStatus() As Task(Of Integer())
        Dim raw = Await QueryAsync(BleCmdGetMemoryStatus, 8)
        If raw(0) <> BleOK Then Return raw
        Return {raw(0), raw(1) + (raw(2) << 8), raw(3) + (raw(4) << 8), raw(5) + (raw(6) << 8), raw(7) + (raw(8) << 8)}
    End Function

    ''' <summary>
    ''' The reply as it came: (0) the command, (1) the status, then the 24 holidays x 7 bytes from
    ''' index 2, as SetHolidays sends them. On failure {command, error code}.
    ''' </summary>
    Friend Async Function GetHolidays() As Task(Of Byte())
        Try
            Dim rc = Await CommandAsync(BleCmdGetHolidays, Nothing)
            If rc = BleOK AndAlso ReceivedData.Length < 170 Then rc = BleErrWrongReply
            If rc <> BleOK Then Return {BleCmdGetHolidays, CByte(rc And &HFF)}
            Return ReceivedData
        Catch ex As Exception
            MsgBox(MethodBase.GetCurrentMethod().Name & ", Exception: " & ex.Message)
            Return {BleCmdGetHolidays, CByte(BleErrException)}
        End Try
    End Function

    ''' <summary>{status, the 10 bytes of the two free-access periods as SetAutoOpen sends them}.</summary>
    Friend Function GetAutoOpen() As Task(Of Integer())
        Return QueryAsync(BleCmdGetAutoOpen, 10)
    End Function

    ''' <summary>{status, the 9 bytes of the DST rule as SetDST sends them}.</summary>
    Friend Function GetDST() As Task(Of Integer())
        Return QueryAsync(BleCmdGetDST, 9)
    End Function
#End Region

End Class
