Imports System.IO
Imports System.Threading
Imports Windows
Imports Windows.Foundation
Imports Windows.Storage.Streams
Imports System.Runtime.InteropServices.WindowsRuntime
Imports System.IO.Ports
Partial Public Class frmReaders
    Inherits System.Windows.Forms.Form

#Region "BLE Firmware"
    ''' <summary>
    ''' Restarts the reader and sends the chosen firmware file; a failure is shown through the
    ''' BLEError resource of its code.
    ''' </summary>
    Private Async Sub btnFirmwareUpdate_Click(sender As Object, e As EventArgs) Handles btnFirmwareUpdate.Click
        ' Both keys must be exactly 8 characters long.
        If txtPassword.TextLength <> 8 Then
            MsgBox(My.Resources.BluetoothPasswordInvalid)
            ActiveControl = txtPassword
            Return
        End If
        If txtPairingKey.TextLength <> 8 Then
            MsgBox(My.Resources.PairingKeyInvalid)
            ActiveControl = txtPairingKey
            Return
        End If
        ' The serial is read as hexadecimal, the same value later used as the Bluetooth address.
        If Not listWatchedReaders.Contains(Val("&H" & txtReaderSerial.Text)) Then
            MsgBox(My.Resources.ReaderNotOnline)
            Return
        End If
        Dim dlgFirmware As New OpenFileDialog
        With dlgFirmware
            ' A missing file is not refused here; reading it below throws and is reported by the
            ' Catch.
            .CheckFileExists = False
            .Filter = "Firmware|*.xbt"
            .InitialDirectory = My.Application.Info.DirectoryPath & "\Firmwares\"
            .Title = My.Resources.FirmwareUpdate
            .FileName = Nothing
            If DialogResult.OK <> .ShowDialog() Then
                Return
            End If
        End With
        flpBLEButtons.Enabled = False
        Cursor = Cursors.WaitCursor
        Try
            Dim retVal = Await ConnectBluetoothDevice()
            If retVal = 255 Then     'Izvrseno + Firmware Version
                retVal = Await Login()                                              'Reader Login
                If retVal = 255 Then
                    retVal = Await Restart()                                        'Reset BLE Reader
                End If
            End If
            Disconnect()
            ' This replaces the login and restart results, so reconnecting goes ahead even if they
            ' failed.
            retVal = DisposeServices()
            If retVal = 255 Then
                ' The 10 second wait runs only if disposing succeeded. It gives the restarted
                ' reader time to come back.
                Await Task.Delay(10000)
            End If
            retVal = Await ConnectBluetoothDevice()
            ' Only one retry is made.
            If retVal <> 255 Then
                Disconnect()
                LoopTask(500)
                retVal = Await ConnectBluetoothDevice()
            End If
            If retVal = 255 Then
                Dim FirmwareCode As List(Of String)
                ' An empty file makes FirmwareCode(0) throw, which the Catch reports.
                FirmwareCode = File.ReadAllLines(dlgFirmware.FileName).ToList
                ' The first line starts the update. The remaining lines are sent as blocks.
                retVal = Await StartFirmwareUpdate(FirmwareCode(0))
                If retVal = 255 Then
                    FirmwareCode.RemoveAt(0)
                    retVal = Await SendFirmwareBlock(FirmwareCode)
                    If retVal = 255 Then
                        Await Task.Delay(1000)
                        retVal = Await EndFirmwareUpdate()
                    End If
                End If
            End If
            Disconnect()
            If retVal = 255 Then
                MsgBox(My.Resources.FirmwareUpdateOK)
            Else
                ' An HResult error is negative, so Math.Abs makes it a positive resource suffix.
                MsgBox(My.Resources.ResourceManager.GetString("BLEError" & Math.Abs(retVal).ToString))
            End If
        Catch ex As Exception
            Disconnect()
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name & ", Exception:  ," & ex.Message)
        End Try
        ' Reached after both success and exception, so the buttons are always re-enabled.
        flpBLEButtons.Enabled = True
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns 255 on success, or 2, 4, 5, 6, 7 or a negative HResult.
    ''' </summary>
    Public Async Function ConnectBluetoothDevice() As Task(Of Integer)
        Try
            Try
                '-----------------------------------------------------------------------------------
                'Connect to a BLE device by passing the 48-bit Bluetooth address to FromBluetoothAddressAsync(UInt64).
                'Bluetooth addresses are Big-Endian. If the address below is wrong, the device was not found.
                SelectedBluetoothLeDevice = Await Windows.Devices.Bluetooth.BluetoothLEDevice.FromBluetoothAddressAsync(Convert.ToUInt64(txtReaderSerial.Text, 16))
                If SelectedBluetoothLeDevice Is Nothing Then
                    Return 2
                End If
            Catch ex As Exception When ex.HResult = &H800710DF                 'Ne gi zema site Services na Device
                Return ex.HResult
            End Try
            '----------------------------------------------------------------------------------- 
            If SelectedBluetoothLeDevice IsNot Nothing Then
                'Now the device info should be populated. Grab our service from the Services property.
                'Attention! "Bluetooth LE devices" transmit data in _Little-Endian_ format! You need to flip most of your bytes before you send them (the exception being)
                ' Default 128bit UUIDs, otherwise you'll drive yourself mad
                Dim serviceResult As Windows.Devices.Bluetooth.GenericAttributeProfile.GattDeviceServicesResult = Await SelectedBluetoothLeDevice.GetGattServicesForUuidAsync(ServiceGUID)
                If serviceResult.Status = Windows.Devices.Bluetooth.GenericAttributeProfile.GattCommunicationStatus.Success Then
                    'Cache the service
                    SelectedService = serviceResult.Services.Item(0)
                    If Await ConnectCharacteristics() = 255 Then
                        Return 255
                    Else
                        Return 4
                    End If
                Else
                    Return 5
                End If
            Else
                Return 6
            End If
        Catch ex As Exception
            Return 7
        End Try
    End Function

    ''' <summary>
    ''' Returns 255 on success, 9 if notifications can't be enabled, 10 for any other GATT failure
    ''' and 7 on exception.
    ''' </summary>
    Public Async Function ConnectCharacteristics() As Task(Of Integer)
        ' Removing the handler first keeps repeated connects from attaching it twice.
        RemoveValueChangedHandler()
        Try
            Dim accessStatus = Await SelectedService.RequestAccessAsync()
            'This should trigger the device to pair with your app and allow unencrypted access to the device's service.
            If accessStatus = Windows.Devices.Enumeration.DeviceAccessStatus.Allowed Then
                ' BT_Code: Get all the child characteristics of a service. Use the cache mode to specify uncached characteristics only 
                ' and the new Bluetooth UUID object.
                Dim characteristicResult = Await SelectedService.GetCharacteristicsForUuidAsync(ReadGUID, Windows.Devices.Bluetooth.BluetoothCacheMode.Uncached)
                If characteristicResult.Status = Windows.Devices.Bluetooth.GenericAttributeProfile.GattCommunicationStatus.Success Then
                    ' BT_Code: Initialize the selected Characteristic variable.
                    ReadCharacteristic = characteristicResult.Characteristics.Item(0)
                    ' Turning on Notify lets the reader's replies arrive through the ValueChanged
                    ' handler.
                    Dim status As Windows.Devices.Bluetooth.GenericAttributeProfile.GattCommunicationStatus =
                        Await ReadCharacteristic.WriteClientCharacteristicConfigurationDescriptorAsync(Windows.Devices.Bluetooth.GenericAttributeProfile.GattClientCharacteristicConfigurationDescriptorValue.Notify)
                    If status = Windows.Devices.Bluetooth.GenericAttributeProfile.GattCommunicationStatus.Success Then
                        AddValueChangedHandler()
                    Else
                        Return 9
                    End If
                Else
                    Return 10
                End If
                Dim characteristicResult2 = Await SelectedService.GetCharacteristicsForUuidAsync(WriteGUID)
                If characteristicResult2.Status = Windows.Devices.Bluetooth.GenericAttributeProfile.GattCommunicationStatus.Success Then
                    ' BT_Code: Initialize the selected Characteristic variable.
                    WriteCharacteristic = characteristicResult2.Characteristics.Item(0)
                    Return 255
                Else
                    Return 10
                End If
            Else
                Return 10
            End If
        Catch ex As Exception
            Return 7
        End Try
    End Function


#End Region

End Class
