Option Strict On
Imports System.Security.Cryptography
Imports System.Text
Imports Windows.Devices.Bluetooth
Imports Windows.Devices.Bluetooth.GenericAttributeProfile
Imports System.Runtime.InteropServices.WindowsRuntime

''' <summary>
''' The parts of the BioBLUE reader protocol that frmReaders and frmUsers share: the login (key
''' exchange), building request frames, writing them and connecting. Each form keeps its own
''' connection fields, reply parser (Characteristic_ValueChanged) and reply wait (tmrWait).
'''
''' Frame:   [type][len lo][len hi][payload: len bytes][checksum of the plaintext payload]
'''          type &amp;HAD = AES-128-ECB with PrivateKey, &amp;HAE = with SessionKey, &amp;HA0 = clear.
''' Request: [cmd][&amp;H01][parameters][zeros][RandomNumber as 4 bytes], a multiple of 16 bytes.
''' Reply:   [cmd][status][data]; status 255 = done, otherwise the form shows BLEError&lt;status&gt;.
''' Login:   PrivateKey = ASCII(pairing key, 8) + ASCII(admin password, 8). The program sends
'''          [&amp;H10 01 appNonce(8) 00 00 rnd(4)] as an &amp;HAD frame; the reader answers (&amp;HAD)
'''          [&amp;H10 FF readerNonce(8)], or [&amp;H10 03] in clear when the key or password is wrong.
'''          Both sides then use SessionKey = AES-ECB(PrivateKey, appNonce + readerNonce).
''' </summary>
Friend Module modBLE

    Friend Const BleFrameClear As Byte = &HA0
    Friend Const BleFramePrivateKey As Byte = &HAD
    Friend Const BleFrameSessionKey As Byte = &HAE

    ' Command codes (set = even, get = set + 1 where there is one)
    Friend Const BleCmdLogin As Byte = &H10
    Friend Const BleCmdPulseRelay As Byte = &H11
    Friend Const BleCmdHoldRelay As Byte = &H12
    Friend Const BleCmdGetProperties As Byte = &H13
    Friend Const BleCmdSetConfiguration As Byte = &H14
    Friend Const BleCmdGetConfiguration As Byte = &H15
    Friend Const BleCmdSetTime As Byte = &H16
    Friend Const BleCmdGetTime As Byte = &H17
    Friend Const BleCmdGetMemoryStatus As Byte = &H18
    Friend Const BleCmdChangePassword As Byte = &H19
    Friend Const BleCmdUploadUser As Byte = &H1E
    Friend Const BleCmdDeleteAllUsers As Byte = &H1F
    Friend Const BleCmdGetHolidays As Byte = &H21
    Friend Const BleCmdGetEvents As Byte = &H23
    Friend Const BleCmdGetAutoOpen As Byte = &H25
    Friend Const BleCmdGetDST As Byte = &H27
    Friend Const BleCmdUploadFinger As Byte = &H28
    Friend Const BleCmdScanCard As Byte = &H29
    Friend Const BleCmdScanFinger As Byte = &H2A

    ' Result codes of the program's side (the reader's status bytes are passed on as they are)
    Friend Const BleOK As Integer = 255
    Friend Const BleErrException As Integer = 7
    Friend Const BleErrGatt As Integer = 10
    Friend Const BleErrWrongReply As Integer = 13
    Friend Const BleErrNoReply As Integer = 14

    ''' <summary>Longest single write; longer frames go in several writes.</summary>
    Friend Const BleChunkSize As Integer = 155

    ''' <summary>ASCII pairing key (8 bytes) followed by the ASCII admin password (8 bytes).</summary>
    Friend Function BleMakePrivateKey(pairingKey As Byte(), password As String) As Byte()
        Dim key(15) As Byte
        Array.Copy(pairingKey, key, Math.Min(8, pairingKey.Length))
        Dim pw = Array.ConvertAll(password.ToCharArray, Function(q As Char) CByte(Asc(q) And &HFF))
        Array.Copy(pw, 0, key, 8, Math.Min(8, pw.Length))
        Return key
    End Function

    ''' <summary>8 random bytes, the program's half of the session key.</summary>
    Friend Function BleNewNonce() As Byte()
        Dim nonce(7) As Byte
        Using rng As RandomNumberGenerator = RandomNumberGenerator.Create()
            rng.GetBytes(nonce)
        End Using
        Return nonce
    End Function

    ''' <summary>SessionKey = AES-ECB(PrivateKey, appNonce + readerNonce).</summary>
    Friend Function BleSessionKey(privateKey As Byte(), appNonce As Byte(), readerNonce As Byte()) As Byte()
        Dim block = appNonce.Take(8).Concat(readerNonce.Take(8)).ToArray()
        Return fnEncrypt(block, privateKey).Take(16).ToArray()
    End Function

    ''' <summary>[cmd][01][parameters], zeros, then RandomNumber (4 bytes): a multiple of 16 bytes.</summary>
    Friend Function BlePlaintext(cmd As Byte, parameters As IEnumerable(Of Byte), randomNumber As Integer) As Byte()
        Dim plain As New List(Of Byte) From {cmd, &H1}
        If parameters IsNot Nothing Then plain.AddRange(parameters)
        While (plain.Count + 4) Mod 16 <> 0
            plain.Add(0)
        End While
        plain.AddRange(BitConverter.GetBytes(randomNumber))
        Return plain.ToArray()
    End Function

    ''' <summary>The frame for a plaintext: encrypted with key for &amp;HAD/&amp;HAE, clear otherwise.</summary>
    Friend Function BleFrame(type As Byte, plain As Byte(), key As Byte()) As Byte()
        Dim payload = If(type = BleFramePrivateKey OrElse type = BleFrameSessionKey, fnEncrypt(plain, key), plain)
        Dim frame As New List(Of Byte) From {type, CByte(payload.Length And &HFF), CByte((payload.Length >> 8) And &HFF)}
        frame.AddRange(payload)
        frame.Add(FnChecksum(plain))
        Return frame.ToArray()
    End Function

    ''' <summary>The login request (an &amp;HAD frame).</summary>
    Friend Function BleLoginFrame(privateKey As Byte(), appNonce As Byte(), randomNumber As Integer) As Byte()
        Dim parameters = appNonce.Concat({CByte(0), CByte(0)})
        Return BleFrame(BleFramePrivateKey, BlePlaintext(BleCmdLogin, parameters, randomNumber), privateKey)
    End Function

    ''' <summary>
    ''' Writes data to the characteristic, in writes of up to BleChunkSize bytes.
    ''' Returns 255, or 10 when the reader does not take it (e.g. out of range).
    ''' </summary>
    Friend Async Function BleWriteAsync(characteristic As GattCharacteristic, data As Byte()) As Task(Of Integer)
        If characteristic Is Nothing Then Return BleErrGatt
        For offset = 0 To data.Length - 1 Step BleChunkSize
            Dim chunk = data.Skip(offset).Take(BleChunkSize).ToArray()
            Dim status = Await characteristic.WriteValueAsync(chunk.AsBuffer(), GattWriteOption.WriteWithResponse)
            If status <> GattCommunicationStatus.Success Then Return BleErrGatt
        Next
        Return BleOK
    End Function

    ''' <summary>What BleConnectAsync found: Code 255 with the device, service and characteristics, or an error code.</summary>
    Friend Class BleConnection
        Friend Code As Integer
        Friend Device As BluetoothLEDevice
        Friend Service As GattDeviceService
        Friend ReadCharacteristic As GattCharacteristic
        Friend WriteCharacteristic As GattCharacteristic
    End Class

    ''' <summary>
    ''' Connects to the reader with that address as frmReaders.ConnectBluetoothDevice and
    ''' ConnectCharacteristics do, and turns on notifications of the read characteristic. Codes:
    ''' 255 done, 2 no such device, 5 service not found, 7 exception, 9 notifications refused,
    ''' 10 access or characteristic lookup failed, or the HResult of an unavailable device. The
    ''' caller attaches its ValueChanged handler; on failure everything opened is disposed.
    ''' </summary>
    Friend Async Function BleConnectAsync(address As ULong, serviceGuid As Guid, readGuid As Guid, writeGuid As Guid) As Task(Of BleConnection)
        Dim c As New BleConnection
        Try
            Try
                c.Device = Await BluetoothLEDevice.FromBluetoothAddressAsync(address)
            Catch ex As Exception When ex.HResult = &H800710DF
                c.Code = ex.HResult
                Return c
            End Try
            If c.Device Is Nothing Then
                c.Code = 2
                Return c
            End If
            Dim serviceResult = Await c.Device.GetGattServicesForUuidAsync(serviceGuid)
            If serviceResult.Status <> GattCommunicationStatus.Success OrElse serviceResult.Services.Count = 0 Then
                c.Code = 5
            Else
                c.Service = serviceResult.Services(0)
                c.Code = 10
                If Await c.Service.RequestAccessAsync() = Windows.Devices.Enumeration.DeviceAccessStatus.Allowed Then
                    Dim readResult = Await c.Service.GetCharacteristicsForUuidAsync(readGuid, BluetoothCacheMode.Uncached)
                    If readResult.Status = GattCommunicationStatus.Success AndAlso readResult.Characteristics.Count > 0 Then
                        c.ReadCharacteristic = readResult.Characteristics(0)
                        If Await c.ReadCharacteristic.WriteClientCharacteristicConfigurationDescriptorAsync(GattClientCharacteristicConfigurationDescriptorValue.Notify) <> GattCommunicationStatus.Success Then
                            c.Code = 9
                        Else
                            Dim writeResult = Await c.Service.GetCharacteristicsForUuidAsync(writeGuid)
                            If writeResult.Status = GattCommunicationStatus.Success AndAlso writeResult.Characteristics.Count > 0 Then
                                c.WriteCharacteristic = writeResult.Characteristics(0)
                                c.Code = BleOK
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            c.Code = BleErrException
        End Try
        If c.Code <> BleOK Then BleRelease(c.Service, c.Device)
        Return c
    End Function

    ''' <summary>Disposes a service and its device; never throws (it runs in Catch blocks too).</summary>
    Friend Sub BleRelease(service As GattDeviceService, device As BluetoothLEDevice)
        Try
            If service IsNot Nothing Then service.Dispose()
        Catch
        End Try
        Try
            If device IsNot Nothing Then device.Dispose()
        Catch
        End Try
    End Sub

    ''' <summary>A card number from the Users table (decimal text) as the 10 bytes a reader keeps.</summary>
    Friend Function BleCardBytes(card As String) As Byte()
        Dim value As Decimal
        If String.IsNullOrWhiteSpace(card) OrElse Not Decimal.TryParse(card.Trim(), Globalization.NumberStyles.None, Globalization.CultureInfo.InvariantCulture, value) Then Return New Byte(9) {}
        Return DecimalToByteArray(value).Take(10).ToArray()
    End Function

End Module
