' Stand-in for the Windows Runtime Bluetooth LE API (Windows.Devices.Bluetooth, .Advertisement,
' .GenericAttributeProfile and Windows.Devices.Enumeration) with the members the program calls.
' There is no radio: the devices behind it are the stand-in BioBLUE readers of
' StandInBioBlueReaders.vb (environment variable BIOBLUE_READERS). A watcher that is started gets
' their advertisements every 500 ms; FromBluetoothAddressAsync connects to one of them; writes to
' its write characteristic go to the reader and its replies come back as ValueChanged
' notifications of the read characteristic, on a worker thread as on Windows.
Option Strict On
Imports System.Collections.Generic
Imports System.Threading.Tasks
Imports Windows.Foundation
Imports Windows.Storage.Streams
Imports BioBlueStandIn

Namespace Global.Windows.Devices.Enumeration
    Public Enum DeviceAccessStatus
        Unspecified = 0
        Allowed = 1
        DeniedByUser = 2
        DeniedBySystem = 3
    End Enum
End Namespace

Namespace Global.Windows.Devices.Bluetooth

    Public Enum BluetoothCacheMode
        Cached = 0
        Uncached = 1
    End Enum

    Public NotInheritable Class BluetoothSignalStrengthFilter
        Public Property InRangeThresholdInDBm As Short?
        Public Property OutOfRangeThresholdInDBm As Short?
        Public Property OutOfRangeTimeout As Global.System.TimeSpan?
        ''' <summary>
        ''' This stub's watcher never reads SamplingInterval and reports an in-range reader on every
        ''' round. On Windows, this value limits how often Received events for one device are
        ''' raised.
        ''' </summary>
        Public Property SamplingInterval As Global.System.TimeSpan?
    End Class

    ''' <summary>
    ''' A connection to one stand-in reader. Dispose drops the link (the reader ends its session).
    ''' </summary>
    Public NotInheritable Class BluetoothLEDevice
        Implements Global.System.IDisposable

        Friend ReadOnly Link As StandInLink

        Private Sub New(link As StandInLink)
            Me.Link = link
        End Sub

        ''' <summary>Nothing when no reader with that address is advertising (out of range).</summary>
        Public Shared Function FromBluetoothAddressAsync(bluetoothAddress As ULong) As IAsyncOperation(Of BluetoothLEDevice)
            Return New TaskAsyncOperation(Of BluetoothLEDevice)(Task.Run(
                Function() As BluetoothLEDevice
                    Dim reader = StandInReaders.Find(bluetoothAddress)
                    If reader Is Nothing OrElse Not reader.Advertising Then Return Nothing
                    Return New BluetoothLEDevice(reader.OpenLink())
                End Function))
        End Function

        Public ReadOnly Property BluetoothAddress As ULong
            Get
                Return Link.Reader.Address
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return Link.Reader.LocalName
            End Get
        End Property

        Public Function GetGattServicesForUuidAsync(serviceUuid As Global.System.Guid) As IAsyncOperation(Of GenericAttributeProfile.GattDeviceServicesResult)
            Return GetGattServicesForUuidAsync(serviceUuid, BluetoothCacheMode.Cached)
        End Function

        ''' <summary>
        ''' This stub ignores cacheMode and always answers from its own fixed service list. On
        ''' Windows, Uncached makes the system query the device instead of its cache.
        ''' </summary>
        Public Function GetGattServicesForUuidAsync(serviceUuid As Global.System.Guid, cacheMode As BluetoothCacheMode) As IAsyncOperation(Of GenericAttributeProfile.GattDeviceServicesResult)
            Dim services As New List(Of GenericAttributeProfile.GattDeviceService)
            Dim status = GenericAttributeProfile.GattCommunicationStatus.Success
            If Not Link.IsOpen Then
                status = GenericAttributeProfile.GattCommunicationStatus.Unreachable
            ElseIf serviceUuid = StandInReader.ServiceUuid Then
                services.Add(New GenericAttributeProfile.GattDeviceService(Me, serviceUuid))
            End If
            Return TaskAsyncOperation(Of GenericAttributeProfile.GattDeviceServicesResult).FromResult(
                New GenericAttributeProfile.GattDeviceServicesResult(status, services))
        End Function

        Public Sub Dispose() Implements Global.System.IDisposable.Dispose
            If Link.IsOpen Then
                Link.Close()
            End If
        End Sub
    End Class

End Namespace

Namespace Global.Windows.Devices.Bluetooth.GenericAttributeProfile

    Public Enum GattCommunicationStatus
        Success = 0
        Unreachable = 1
        ProtocolError = 2
        AccessDenied = 3
    End Enum

    Public Enum GattClientCharacteristicConfigurationDescriptorValue
        None = 0
        Notify = 1
        Indicate = 2
    End Enum

    Public Enum GattWriteOption
        WriteWithResponse = 0
        WriteWithoutResponse = 1
    End Enum

    <Global.System.Flags>
    Public Enum GattCharacteristicProperties As UInteger
        None = 0
        Broadcast = 1
        Read = 2
        WriteWithoutResponse = 4
        Write = 8
        Notify = 16
        Indicate = 32
    End Enum

    Public NotInheritable Class GattDeviceServicesResult
        Friend Sub New(status As GattCommunicationStatus, services As IReadOnlyList(Of GattDeviceService))
            Me.Status = status
            Me.Services = services
        End Sub
        Public ReadOnly Property Status As GattCommunicationStatus
        Public ReadOnly Property Services As IReadOnlyList(Of GattDeviceService)
    End Class

    Public NotInheritable Class GattCharacteristicsResult
        Friend Sub New(status As GattCommunicationStatus, characteristics As IReadOnlyList(Of GattCharacteristic))
            Me.Status = status
            Me.Characteristics = characteristics
        End Sub
        Public ReadOnly Property Status As GattCommunicationStatus
        Public ReadOnly Property Characteristics As IReadOnlyList(Of GattCharacteristic)
    End Class

    Public NotInheritable Class GattValueChangedEventArgs
        Friend Sub New(value As IBuffer)
            CharacteristicValue = value
        End Sub
        Public ReadOnly Property CharacteristicValue As IBuffer
    End Class

    ''' <summary>The reader's transparent-UART service (one per connection).</summary>
    Public NotInheritable Class GattDeviceService
        Implements Global.System.IDisposable

        Private ReadOnly characteristicsByUuid As New Dictionary(Of Global.System.Guid, GattCharacteristic)
        Private disposed As Boolean

        Friend Sub New(device As BluetoothLEDevice, uuid As Global.System.Guid)
            Me.Device = device
            Me.Uuid = uuid
            characteristicsByUuid(StandInReader.ReadCharacteristicUuid) = New GattCharacteristic(Me, StandInReader.ReadCharacteristicUuid,
                GattCharacteristicProperties.Notify Or GattCharacteristicProperties.Write Or GattCharacteristicProperties.WriteWithoutResponse)
            characteristicsByUuid(StandInReader.WriteCharacteristicUuid) = New GattCharacteristic(Me, StandInReader.WriteCharacteristicUuid,
                GattCharacteristicProperties.Write Or GattCharacteristicProperties.WriteWithoutResponse)
        End Sub

        Public ReadOnly Property Device As BluetoothLEDevice
        Public ReadOnly Property Uuid As Global.System.Guid

        ''' <summary>False once this service or its device was disposed, or the reader dropped the link.</summary>
        Friend ReadOnly Property IsUsable As Boolean
            Get
                Return Not disposed AndAlso Device.Link.IsOpen
            End Get
        End Property

        Public Function RequestAccessAsync() As IAsyncOperation(Of Enumeration.DeviceAccessStatus)
            Return TaskAsyncOperation(Of Enumeration.DeviceAccessStatus).FromResult(
                If(IsUsable, Enumeration.DeviceAccessStatus.Allowed, Enumeration.DeviceAccessStatus.Unspecified))
        End Function

        Public Function GetCharacteristicsForUuidAsync(characteristicUuid As Global.System.Guid) As IAsyncOperation(Of GattCharacteristicsResult)
            Return GetCharacteristicsForUuidAsync(characteristicUuid, BluetoothCacheMode.Cached)
        End Function

        ''' <summary>
        ''' This stub ignores cacheMode, so Uncached gives the same lookup in characteristicsByUuid
        ''' as Cached. On Windows, Uncached reads the characteristics from the device.
        ''' </summary>
        Public Function GetCharacteristicsForUuidAsync(characteristicUuid As Global.System.Guid, cacheMode As BluetoothCacheMode) As IAsyncOperation(Of GattCharacteristicsResult)
            Dim list As New List(Of GattCharacteristic)
            Dim status = GattCommunicationStatus.Success
            If Not IsUsable Then
                status = GattCommunicationStatus.Unreachable
            ElseIf characteristicsByUuid.ContainsKey(characteristicUuid) Then
                list.Add(characteristicsByUuid(characteristicUuid))
            End If
            Return TaskAsyncOperation(Of GattCharacteristicsResult).FromResult(New GattCharacteristicsResult(status, list))
        End Function

        Public Sub Dispose() Implements Global.System.IDisposable.Dispose
            disposed = True
            For Each c In characteristicsByUuid.Values
                Device.Link.Unsubscribe(c)
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Read characteristic: notifications (ValueChanged) once its CCCD is set to Notify.
    ''' Write characteristic: WriteValueAsync hands the bytes to the reader.
    ''' </summary>
    Public NotInheritable Class GattCharacteristic

        Friend Sub New(service As GattDeviceService, uuid As Global.System.Guid, properties As GattCharacteristicProperties)
            Me.Service = service
            Me.Uuid = uuid
            CharacteristicProperties = properties
        End Sub

        Public ReadOnly Property Service As GattDeviceService
        Public ReadOnly Property Uuid As Global.System.Guid
        Public ReadOnly Property CharacteristicProperties As GattCharacteristicProperties

        Public Event ValueChanged As TypedEventHandler(Of GattCharacteristic, GattValueChangedEventArgs)

        Friend Sub RaiseValueChanged(value As Byte())
            RaiseEvent ValueChanged(Me, New GattValueChangedEventArgs(Global.Windows.Security.Cryptography.CryptographicBuffer.CreateFromByteArray(value)))
        End Sub

        Public Function WriteClientCharacteristicConfigurationDescriptorAsync(clientCharacteristicConfigurationDescriptorValue As GattClientCharacteristicConfigurationDescriptorValue) As IAsyncOperation(Of GattCommunicationStatus)
            Dim status As GattCommunicationStatus
            If Not Service.IsUsable Then
                status = GattCommunicationStatus.Unreachable
            ElseIf (CharacteristicProperties And (GattCharacteristicProperties.Notify Or GattCharacteristicProperties.Indicate)) = 0 Then
                status = GattCommunicationStatus.ProtocolError
            Else
                If clientCharacteristicConfigurationDescriptorValue = GattClientCharacteristicConfigurationDescriptorValue.None Then
                    Service.Device.Link.Unsubscribe(Me)
                Else
                    Service.Device.Link.Subscribe(Me)
                End If
                status = GattCommunicationStatus.Success
            End If
            Return TaskAsyncOperation(Of GattCommunicationStatus).FromResult(status)
        End Function

        Public Function WriteValueAsync(value As IBuffer) As IAsyncOperation(Of GattCommunicationStatus)
            Return WriteValueAsync(value, GattWriteOption.WriteWithResponse)
        End Function

        ''' <summary>
        ''' This stub ignores writeOption, so WriteWithoutResponse and WriteWithResponse return the
        ''' same status. On Windows, only WriteWithResponse waits for the device to acknowledge the
        ''' write.
        ''' </summary>
        Public Function WriteValueAsync(value As IBuffer, writeOption As GattWriteOption) As IAsyncOperation(Of GattCommunicationStatus)
            Dim status As GattCommunicationStatus
            If Not Service.IsUsable Then
                status = GattCommunicationStatus.Unreachable
            ElseIf (CharacteristicProperties And (GattCharacteristicProperties.Write Or GattCharacteristicProperties.WriteWithoutResponse)) = 0 Then
                status = GattCommunicationStatus.ProtocolError
            ElseIf value Is Nothing OrElse value.Length = 0UI OrElse value.Length > StandInReader.MaxWriteLength Then
                ' A longer value does not fit a (long) write; the caller has to split it.
                status = GattCommunicationStatus.ProtocolError
            Else
                Dim bytes = Global.Windows.Storage.Streams.Buffer.GetBytes(value)
                status = If(Service.Device.Link.Receive(Uuid, bytes), GattCommunicationStatus.Success, GattCommunicationStatus.Unreachable)
            End If
            Return TaskAsyncOperation(Of GattCommunicationStatus).FromResult(status)
        End Function
    End Class

End Namespace

Namespace Global.Windows.Devices.Bluetooth.Advertisement

    Public Enum BluetoothLEAdvertisementWatcherStatus
        Created = 0
        Started = 1
        Stopping = 2
        Stopped = 3
        Aborted = 4
    End Enum

    Public NotInheritable Class BluetoothLEAdvertisement
        Public Property LocalName As String = ""
    End Class

    Public NotInheritable Class BluetoothLEAdvertisementFilter
        Public Property Advertisement As BluetoothLEAdvertisement = New BluetoothLEAdvertisement
    End Class

    Public NotInheritable Class BluetoothLEAdvertisementReceivedEventArgs
        Friend Sub New(address As ULong, rssi As Short, advertisement As BluetoothLEAdvertisement)
            BluetoothAddress = address
            RawSignalStrengthInDBm = rssi
            Me.Advertisement = advertisement
        End Sub
        Public ReadOnly Property BluetoothAddress As ULong
        Public ReadOnly Property RawSignalStrengthInDBm As Short
        Public ReadOnly Property Advertisement As BluetoothLEAdvertisement
    End Class

    ''' <summary>
    ''' Gets the stand-in readers' advertisements while started. With a signal strength filter it
    ''' behaves as on Windows: a reader is reported once its signal reaches InRangeThresholdInDBm,
    ''' and when it drops below OutOfRangeThresholdInDBm or is not heard for OutOfRangeTimeout one
    ''' last event with -127 dBm is raised.
    ''' </summary>
    Public NotInheritable Class BluetoothLEAdvertisementWatcher

        Private Class AddressState
            Public InRange As Boolean
            Public LastSeen As Global.System.DateTime
        End Class

        Private ReadOnly states As New Dictionary(Of ULong, AddressState)

        Public Property AdvertisementFilter As BluetoothLEAdvertisementFilter = New BluetoothLEAdvertisementFilter
        Public Property SignalStrengthFilter As BluetoothSignalStrengthFilter = New BluetoothSignalStrengthFilter
        Public ReadOnly Property Status As BluetoothLEAdvertisementWatcherStatus = BluetoothLEAdvertisementWatcherStatus.Created

        Public Event Received As TypedEventHandler(Of BluetoothLEAdvertisementWatcher, BluetoothLEAdvertisementReceivedEventArgs)

        Public Sub Start()
            _Status = BluetoothLEAdvertisementWatcherStatus.Started
            StandInReaders.RegisterWatcher(Me)
        End Sub

        ''' <summary>
        ''' This stub moves the status straight to Stopped and has no Stopped event. On Windows, the
        ''' watcher passes through Stopping and then raises Stopped.
        ''' </summary>
        Public Sub [Stop]()
            If _Status <> BluetoothLEAdvertisementWatcherStatus.Started Then Return
            StandInReaders.UnregisterWatcher(Me)
            _Status = BluetoothLEAdvertisementWatcherStatus.Stopped
            SyncLock states
                states.Clear()
            End SyncLock
        End Sub

        ''' <summary>One advertising round (called by the stand-in radio's thread).</summary>
        Friend Sub Tick(readers As IEnumerable(Of StandInReader), now As Global.System.DateTime)
            If _Status <> BluetoothLEAdvertisementWatcherStatus.Started Then Return
            Dim wantedName = If(AdvertisementFilter?.Advertisement?.LocalName, "")
            Dim f = SignalStrengthFilter
            Dim toRaise As New List(Of BluetoothLEAdvertisementReceivedEventArgs)
            SyncLock states
                Dim heard As New HashSet(Of ULong)
                For Each r In readers
                    If Not r.Advertising Then Continue For
                    If wantedName <> "" AndAlso wantedName <> r.LocalName Then Continue For
                    Dim rssi = r.Rssi
                    Dim adv As New BluetoothLEAdvertisement With {.LocalName = r.LocalName}
                    Dim st As AddressState = Nothing
                    If Not states.TryGetValue(r.Address, st) Then
                        st = New AddressState
                        states(r.Address) = st
                    End If
                    Dim inThreshold = If(f?.InRangeThresholdInDBm, Short.MinValue)
                    Dim outThreshold = If(f?.OutOfRangeThresholdInDBm, Short.MinValue)
                    If rssi < outThreshold Then
                        ' Below the out-of-range threshold: one last event at -127 dBm.
                        If st.InRange Then
                            st.InRange = False
                            toRaise.Add(New BluetoothLEAdvertisementReceivedEventArgs(r.Address, -127, adv))
                        End If
                    ElseIf st.InRange OrElse rssi >= inThreshold Then
                        st.InRange = True
                        st.LastSeen = now
                        heard.Add(r.Address)
                        toRaise.Add(New BluetoothLEAdvertisementReceivedEventArgs(r.Address, rssi, adv))
                    End If
                Next
                ' Not heard for the timeout: out of range.
                Dim timeout = If(f?.OutOfRangeTimeout, Global.System.TimeSpan.FromSeconds(60))
                For Each kv In states
                    If kv.Value.InRange AndAlso Not heard.Contains(kv.Key) AndAlso now - kv.Value.LastSeen >= timeout Then
                        kv.Value.InRange = False
                        toRaise.Add(New BluetoothLEAdvertisementReceivedEventArgs(kv.Key, -127, New BluetoothLEAdvertisement))
                    End If
                Next
            End SyncLock
            For Each e In toRaise
                Try
                    RaiseEvent Received(Me, e)
                Catch ex As Global.System.Exception
                    Global.System.Diagnostics.Trace.WriteLine("Stand-in watcher: Received handler threw " & ex.Message)
                End Try
            Next
        End Sub
    End Class

End Namespace
