' Stand-in BioBLUE readers: the devices behind the stand-in Windows Runtime Bluetooth API
' (WinRTBluetooth.vb). There is no Bluetooth radio or real reader here, so each reader is an object
' in this process that advertises, accepts a connection and answers the program's frames as a
' reader does.
'
' Which readers exist:
'   BIOBLUE_READERS   comma-separated readers, each ADDRESS[:RSSI[:TYPE]]: ADDRESS is the 12-hex-digit
'                     Bluetooth address (= the reader serial), RSSI the signal strength in dBm
'                     (default -60), TYPE the reader type code (default 70).
'                     Example: BIOBLUE_READERS=A1B2C3D4E5F6:-60,112233445566:-75:71
'   In-process (tests): StandInReaders.Add / Remove / Reset, and the reader's properties
'                     (Rssi, Advertising, PairingKey, AdminPassword, PresentedCard, ...).
' What a scan finds:
'   BIOBLUE_CARD      the card number (decimal) held to every reader; a card scan returns it.
'   BIOBLUE_FINGER    a name for the finger put on every reader; a finger scan returns a
'                     384-byte template derived from it (StandInReader.FingerTemplate).
'   BIOBLUE_TRACE=1   writes every frame written to and sent by the readers to standard error.
'
' Protocol (the program's side is frmReaders.*.vb / frmUsers.*.vb / modBLE.vb):
'   frame = [type][len lo][len hi][payload: len bytes][checksum = sum of the plaintext payload AND FF]
'   type AD: payload AES-128-ECB with the private key = ASCII(pairing key) + ASCII(admin password)
'   type AE: payload AES-128-ECB with the session key agreed at login
'   type A0: payload in clear (firmware update frames, login refusal)
'   Frames may arrive in several writes; they are put together by the length field.
'   Request plaintext [cmd][01][parameters][zeros][RandomNumber, 4 bytes], a multiple of 16 bytes.
'   Reply plaintext   [cmd][status][data], status FF = done; one reply frame per request, sent as
'                     notifications of the read characteristic of up to 155 bytes each.
'   Login (AD, cmd 10): request [10 01 appNonce(8) 00 00 rnd(4)]; reply (AD) [10 FF readerNonce(8)];
'     both sides then use SessionKey = AES-ECB(privateKey, appNonce + readerNonce). A frame that
'     does not decrypt with the reader's key and password is refused with the clear reply
'     [10 03] (A0 frame). Session frames (AE) before a login, or that do not check, get no reply.
'   The commands are listed at CommandCodes below, with their parameters and reply data.
Option Strict On
Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.Linq
Imports System.Security.Cryptography
Imports System.Text
Imports System.Threading
Imports System.Threading.Tasks
Imports Windows.Devices.Bluetooth.Advertisement
Imports Windows.Devices.Bluetooth.GenericAttributeProfile

Namespace Global.BioBlueStandIn

    ''' <summary>Event codes the reader writes to its log (= modConstants.EventCodes).</summary>
    Public Enum StandInEventCode As Byte
        Access = 1
        AutoOpen = 2
        PushButton = 3
        Power = 4
        Time_Changed = 5
        AutoClose = 6
        Blocked_30_Second = 7
        Added_User = 8
        Deleted_User = 9
        Settings_Changed = 10
        Reset_To_Default = 11
        App_Login = 12
        App_Logout = 13
        Error_Occured = 14
        All_Events_Deleted = 15
        WinterTimeStart = 16
        SummerTimeStart = 17
        AccessGranted = 18
        AccessDeniedUnknownUser = 19
        AccessDeniedByValidityperiod = 20
        AccessDeniedByWeekday = 21
        AccessDeniedByTime = 22
        AccessDeniedByHoliday = 23
        AccessGrantedNoRelayAssigned = 24
    End Enum

    ''' <summary>Relay action in an event (= modConstants.DoorOpenEventType).</summary>
    Public Enum StandInRelayAction As Byte
        No_Action = 0
        Released = 1
        Open = 2
        Close = 3
    End Enum

    Public Enum StandInRelayState
        ''' <summary>Off (idle).</summary>
        Off = 0
        ''' <summary>Pulsed on for the relay time; turns itself off.</summary>
        Pulsed = 1
        ''' <summary>Held on (keep unlocked) until told otherwise.</summary>
        HeldOn = 2
        ''' <summary>Held off (locked) until told otherwise.</summary>
        HeldOff = 3
    End Enum

    Public NotInheritable Class StandInEvent
        Public Sub New(time As DateTime, code As Byte, user As Integer, relay1Action As Byte, relay2Action As Byte, accessType As Byte)
            Me.Time = New DateTime(time.Year, time.Month, time.Day, time.Hour, time.Minute, time.Second)
            Me.Code = code
            Me.User = user
            Me.Relay1Action = relay1Action
            Me.Relay2Action = relay2Action
            Me.AccessType = accessType
        End Sub
        Public ReadOnly Property Time As DateTime
        ''' <summary>StandInEventCode / modConstants.EventCodes.</summary>
        Public ReadOnly Property Code As Byte
        ''' <summary>Users.RedBr of the user, 0 = administrator (the program).</summary>
        Public ReadOnly Property User As Integer
        Public ReadOnly Property Relay1Action As Byte
        Public ReadOnly Property Relay2Action As Byte
        ''' <summary>modConstants.EntryCredentialType: 0 app, 1-10 finger, 11 card, 12 PIN.</summary>
        Public ReadOnly Property AccessType As Byte
    End Class

    ''' <summary>A user as uploaded to the reader (command 1E), with its finger templates (28).</summary>
    Public NotInheritable Class StandInUser
        Public Property UserId As Integer
        Public Property Enabled As Boolean
        ''' <summary>Validity from / to as sent: sec, min, hour, day, month, year-2000.</summary>
        Public Property ValidFrom As Byte() = New Byte(5) {}
        Public Property ValidTo As Byte() = New Byte(5) {}
        ''' <summary>Weekday bits 0 Sun .. 6 Sat, bit 7 holiday.</summary>
        Public Property Days As Byte
        ''' <summary>Hour bits 0..23.</summary>
        Public Property Hours As Integer
        ''' <summary>modConstants.Permissions bits of this reader's relays.</summary>
        Public Property RelayRights As Byte
        ''' <summary>The user's 13 Operations bytes.</summary>
        Public Property Operations As Byte() = New Byte(12) {}
        ''' <summary>Card number, 10 bytes little-endian; all zero = no card.</summary>
        Public Property Card As Byte() = New Byte(9) {}
        Public Property Pin As String = ""
        Public ReadOnly Property Fingers As New Dictionary(Of Integer, Byte())
        Public ReadOnly Property HasCard As Boolean
            Get
                Return Card.Any(Function(b) b <> 0)
            End Get
        End Property
    End Class

    ''' <summary>The stand-in readers of this process and the radio that advertises them.</summary>
    Public NotInheritable Class StandInReaders
        Public Const ReadersVariable As String = "BIOBLUE_READERS"
        Public Const CardVariable As String = "BIOBLUE_CARD"
        Public Const FingerVariable As String = "BIOBLUE_FINGER"
        Public Const TraceVariable As String = "BIOBLUE_TRACE"

        Friend Shared Sub TraceFrame(reader As StandInReader, what As String, bytes As IEnumerable(Of Byte))
            If Environment.GetEnvironmentVariable(TraceVariable) <> "1" Then Return
            Console.Error.WriteLine("{0:HH:mm:ss.fff} BioBLUE {1} {2}: {3}", DateTime.Now, reader.Serial, what, BitConverter.ToString(bytes.ToArray()))
        End Sub

        ''' <summary>Time between two advertisements of each reader.</summary>
        Public Shared Property AdvertiseInterval As TimeSpan = TimeSpan.FromMilliseconds(500)

        Private Shared ReadOnly gate As New Object
        Private Shared readerList As List(Of StandInReader)
        Private Shared ReadOnly watchers As New List(Of BluetoothLEAdvertisementWatcher)
        Private Shared radioThread As Thread

        Private Sub New()
        End Sub

        Private Shared Function Readers() As List(Of StandInReader)
            If readerList Is Nothing Then readerList = FromEnvironment()
            Return readerList
        End Function

        ''' <summary>The readers named by BIOBLUE_READERS.</summary>
        Private Shared Function FromEnvironment() As List(Of StandInReader)
            Dim result As New List(Of StandInReader)
            Dim text = Environment.GetEnvironmentVariable(ReadersVariable)
            If String.IsNullOrWhiteSpace(text) Then Return result
            For Each entry In text.Split({","c, ";"c, " "c}, StringSplitOptions.RemoveEmptyEntries)
                Try
                    Dim parts = entry.Split(":"c)
                    Dim reader As New StandInReader(ParseAddress(parts(0)))
                    If parts.Length > 1 AndAlso parts(1) <> "" Then reader.Rssi = Short.Parse(parts(1))
                    If parts.Length > 2 AndAlso parts(2) <> "" Then reader.ReaderType = Byte.Parse(parts(2))
                    If Not result.Any(Function(r) r.Address = reader.Address) Then result.Add(reader)
                Catch ex As Exception
                    Trace.WriteLine(String.Format("{0}: entry '{1}' ignored ({2})", ReadersVariable, entry, ex.Message))
                End Try
            Next
            Return result
        End Function

        ''' <summary>The readers now present (advertising or not).</summary>
        Public Shared ReadOnly Property All As IReadOnlyList(Of StandInReader)
            Get
                SyncLock gate
                    Return Readers().ToList()
                End SyncLock
            End Get
        End Property

        ''' <summary>Adds a reader (or brings back the one with that address) and starts its advertising.</summary>
        Public Shared Function Add(address As ULong, Optional rssi As Short = -60) As StandInReader
            SyncLock gate
                Dim reader = Readers().FirstOrDefault(Function(r) r.Address = address)
                If reader Is Nothing Then
                    reader = New StandInReader(address)
                    Readers().Add(reader)
                End If
                reader.Rssi = rssi
                reader.Advertising = True
                Return reader
            End SyncLock
        End Function

        Public Shared Function Add(serial As String, Optional rssi As Short = -60) As StandInReader
            Return Add(ParseAddress(serial), rssi)
        End Function

        ''' <summary>Takes a reader away: it stops advertising and its connections drop.</summary>
        Public Shared Function Remove(address As ULong) As Boolean
            Dim reader As StandInReader
            SyncLock gate
                reader = Readers().FirstOrDefault(Function(r) r.Address = address)
                If reader Is Nothing Then Return False
                Readers().Remove(reader)
            End SyncLock
            reader.Advertising = False
            reader.DropLinks()
            Return True
        End Function

        Public Shared Function Remove(serial As String) As Boolean
            Return Remove(ParseAddress(serial))
        End Function

        Public Shared Function Find(address As ULong) As StandInReader
            SyncLock gate
                Return Readers().FirstOrDefault(Function(r) r.Address = address)
            End SyncLock
        End Function

        ''' <summary>Drops every reader; the next use reads BIOBLUE_READERS again.</summary>
        Public Shared Sub Reset()
            Dim old As List(Of StandInReader)
            SyncLock gate
                old = readerList
                readerList = Nothing
            End SyncLock
            If old IsNot Nothing Then
                For Each r In old
                    r.Advertising = False
                    r.DropLinks()
                Next
            End If
        End Sub

        Public Shared Function ParseAddress(text As String) As ULong
            Dim hex = text.Trim().Replace(":", "").Replace("-", "")
            If hex.Length = 0 OrElse hex.Length > 12 Then Throw New FormatException("A reader address has 12 hex digits: " & text)
            Return Convert.ToUInt64(hex, 16)
        End Function

        ''' <summary>The address as the 12-hex-digit serial.</summary>
        Public Shared Function FormatAddress(address As ULong) As String
            Return address.ToString("X12")
        End Function

        Friend Shared Sub RegisterWatcher(watcher As BluetoothLEAdvertisementWatcher)
            SyncLock gate
                If Not watchers.Contains(watcher) Then watchers.Add(watcher)
                If radioThread Is Nothing Then
                    radioThread = New Thread(AddressOf RadioLoop) With {.IsBackground = True, .Name = "Stand-in BLE radio"}
                    radioThread.Start()
                End If
            End SyncLock
        End Sub

        Friend Shared Sub UnregisterWatcher(watcher As BluetoothLEAdvertisementWatcher)
            SyncLock gate
                watchers.Remove(watcher)
            End SyncLock
        End Sub

        ''' <summary>
        ''' One thread advertises every reader to every started watcher, one round per
        ''' AdvertiseInterval, so Received handlers are never called concurrently.
        ''' </summary>
        Private Shared Sub RadioLoop()
            Do
                Thread.Sleep(AdvertiseInterval)
                Dim ws As List(Of BluetoothLEAdvertisementWatcher)
                Dim rs As List(Of StandInReader)
                SyncLock gate
                    ws = watchers.ToList()
                    rs = Readers().ToList()
                End SyncLock
                Dim now = DateTime.Now
                For Each w In ws
                    Try
                        w.Tick(rs, now)
                    Catch ex As Exception
                        Trace.WriteLine("Stand-in radio: " & ex.Message)
                    End Try
                Next
            Loop
        End Sub
    End Class

    ''' <summary>One stand-in BioBLUE reader: what it keeps and how it answers.</summary>
    Public NotInheritable Class StandInReader

        Public Shared ReadOnly ServiceUuid As New Guid("49535343-fe7d-4ae5-8fa9-9fafd205e455")
        Public Shared ReadOnly ReadCharacteristicUuid As New Guid("49535343-1e4d-4bd9-ba61-23c647249616")
        Public Shared ReadOnly WriteCharacteristicUuid As New Guid("49535343-8841-43f4-a8d4-ecbe34729bb3")
        ''' <summary>Longest single write accepted (a long write); longer frames come in several writes.</summary>
        Public Const MaxWriteLength As UInteger = 512
        ''' <summary>Longest notification; longer reply frames are sent in several.</summary>
        Public Const NotificationSize As Integer = 155
        Public Const FingerTemplateLength As Integer = 384
        Public Const EventsPerPage As Integer = 20

        ' Frame types
        Public Const FrameClear As Byte = &HA0
        Public Const FramePrivateKey As Byte = &HAD
        Public Const FrameSessionKey As Byte = &HAE

        ' Reply status codes (the program shows status n as resource BLEError<n>)
        Public Const StatusOK As Byte = &HFF
        Public Const StatusUnknownCommand As Byte = 1
        Public Const StatusLoginRefused As Byte = 3
        Public Const StatusInvalidParameter As Byte = 8
        Public Const StatusNothingPresented As Byte = 11
        Public Const StatusNotInUpdateMode As Byte = 12
        Public Const StatusFirmwareInvalid As Byte = 15
        Public Const StatusMemoryFull As Byte = 16

        ''' <summary>
        ''' Command codes. Parameters follow [cmd][01] in the request; reply data follows
        ''' [cmd][status]. Numbers of more than one byte are little-endian.
        ''' </summary>
        Public Enum CommandCodes As Byte
            ''' <summary>AD frame. appNonce(8). Reply (AD): readerNonce(8).</summary>
            Login = &H10
            ''' <summary>relay(1|2) 00: pulse the relay for its relay time.</summary>
            PulseRelay = &H11
            ''' <summary>relay(1|2) state(1 = keep on, 0 = keep off).</summary>
            HoldRelay = &H12
            ''' <summary>Reply: type fwMajor fwMinor finger card keypad eventCapacity(2).</summary>
            GetProperties = &H13
            ''' <summary>backlight buzzer relay1Time relay2Time cardWiegand keypadWiegand cardType.</summary>
            SetConfiguration = &H14
            ''' <summary>Reply: the 7 configuration bytes.</summary>
            GetConfiguration = &H15
            ''' <summary>sec min hour day month year-2000 dayOfWeek.</summary>
            SetTime = &H16
            ''' <summary>Reply: sec min hour day month year-2000 dayOfWeek.</summary>
            GetTime = &H17
            ''' <summary>Reply: enabled users(2) fingers(2) pins(2) cards(2).</summary>
            GetMemoryStatus = &H18
            ''' <summary>the new admin password, 8 characters.</summary>
            ChangePassword = &H19
            ''' <summary>A0 frame, update mode only: header(16) = fwMajor fwMinor imageLength(4) imageChecksum reserved(9).</summary>
            FirmwareStart = &H1A
            ''' <summary>A0 frame: lineCount then the lines' bytes, appended to the image.</summary>
            FirmwareBlock = &H1B
            ''' <summary>A0 frame: checks the image against the header and installs it.</summary>
            FirmwareEnd = &H1C
            ''' <summary>Restart: replies, drops the connection, then takes a firmware update for 60 s.</summary>
            Restart = &H1D
            ''' <summary>userId(2) enabled validFrom(6) validTo(6) days hours(3) relayRights operations(13) card(10) pin(6).</summary>
            UploadUser = &H1E
            ''' <summary>Deletes every user.</summary>
            DeleteAllUsers = &H1F
            ''' <summary>24 x [enabled startDay startMonth startYear stopDay stopMonth stopYear].</summary>
            SetHolidays = &H20
            ''' <summary>Reply: the 168 holiday bytes.</summary>
            GetHolidays = &H21
            ''' <summary>Empties the event log.</summary>
            DeleteAllEvents = &H22
            ''' <summary>firstIndex(2). Reply: total(2) n, then n x 12-byte records
            ''' [sec min hour day month year-2000 event userId(2) relay1Action relay2Action accessType].</summary>
            GetEvents = &H23
            ''' <summary>10 bytes: open1 h m, close1 h m, days1, open2 h m, close2 h m, days2.</summary>
            SetAutoOpen = &H24
            ''' <summary>Reply: the 10 free-access bytes.</summary>
            GetAutoOpen = &H25
            ''' <summary>9 bytes: delta(min), start day/week/month(2), start minute(2), end (4 the same).</summary>
            SetDST = &H26
            ''' <summary>Reply: the 9 DST bytes.</summary>
            GetDST = &H27
            ''' <summary>userId(2) finger(0-9) length(2) template.</summary>
            UploadFinger = &H28
            ''' <summary>seconds. Reply: the card number, 10 bytes; or status 11 when none was held to it.</summary>
            ScanCard = &H29
            ''' <summary>seconds. Reply: length(2) template; or status 11 when no finger was put on it.</summary>
            ScanFinger = &H2A
        End Enum

        Private ReadOnly gate As New Object
        Private ReadOnly links As New List(Of StandInLink)
        Private ReadOnly eventLog As New List(Of StandInEvent)
        Private ReadOnly userList As New List(Of StandInUser)
        Private ReadOnly relayStates As StandInRelayState() = {StandInRelayState.Off, StandInRelayState.Off, StandInRelayState.Off}
        Private ReadOnly pulseEnds As DateTime() = New DateTime(2) {}
        Private updateModeUntil As DateTime = DateTime.MinValue
        Private firmwareHeader As Byte()
        Private firmwareBuffer As List(Of Byte)

        Public Sub New(address As ULong)
            Me.Address = address
        End Sub

        Public ReadOnly Property Address As ULong
        Public ReadOnly Property Serial As String
            Get
                Return StandInReaders.FormatAddress(Address)
            End Get
        End Property

        Public Property LocalName As String = "BioBLUE"
        Public Property Rssi As Short = -60
        ''' <summary>False: not heard by watchers, no new connections.</summary>
        Public Property Advertising As Boolean = True
        ''' <summary>False: takes frames but never answers (to try timeouts).</summary>
        Public Property Answers As Boolean = True
        ''' <summary>Time the reader takes before it answers.</summary>
        Public Property ReplyDelay As TimeSpan = TimeSpan.FromMilliseconds(20)

        Public Property PairingKey As String = "12345678"
        Public Property AdminPassword As String = "00000000"
        Public Property ReaderType As Byte = 70
        Public Property FirmwareMajor As Byte = 1
        Public Property FirmwareMinor As Byte = 0
        Public Property HasFingerSensor As Boolean = True
        Public Property HasCardReader As Boolean = True
        Public Property HasKeypad As Boolean = False
        Public Property EventCapacity As Integer = 10000
        ''' <summary>backlight, buzzer, relay 1 time (s), relay 2 time (s), card wiegand, keypad wiegand, card type.</summary>
        Public Property Configuration As Byte() = {1, 1, 3, 3, 2, 4, 1}
        ''' <summary>Reader clock minus the computer's clock.</summary>
        Public Property ClockOffset As TimeSpan = TimeSpan.Zero
        ''' <summary>24 holidays x 7 bytes, as SetHolidays sends them.</summary>
        Public Property Holidays As Byte() = New Byte(167) {}
        ''' <summary>The two free-access periods, 10 bytes as SetAutoOpen sends them.</summary>
        Public Property AutoOpen As Byte() = New Byte(9) {}
        ''' <summary>The DST rule, 9 bytes as SetDST sends them (all zero = none).</summary>
        Public Property DaylightSaving As Byte() = New Byte(8) {}
        ''' <summary>Card held to the reader (decimal); Nothing = BIOBLUE_CARD.</summary>
        Public Property PresentedCard As String
        ''' <summary>Finger put on the reader; Nothing = BIOBLUE_FINGER.</summary>
        Public Property PresentedFinger As String
        ''' <summary>The last firmware image installed.</summary>
        Public ReadOnly Property FirmwareImage As Byte()

        Public ReadOnly Property Clock As DateTime
            Get
                Return DateTime.Now + ClockOffset
            End Get
        End Property

        Public ReadOnly Property Events As IReadOnlyList(Of StandInEvent)
            Get
                SyncLock gate
                    Return eventLog.ToList()
                End SyncLock
            End Get
        End Property

        Public ReadOnly Property Users As IReadOnlyList(Of StandInUser)
            Get
                SyncLock gate
                    Return userList.ToList()
                End SyncLock
            End Get
        End Property

        Public ReadOnly Property InUpdateMode As Boolean
            Get
                Return DateTime.Now < updateModeUntil
            End Get
        End Property

        Public Function RelayState(relay As Integer) As StandInRelayState
            SyncLock gate
                If relayStates(relay) = StandInRelayState.Pulsed AndAlso DateTime.Now >= pulseEnds(relay) Then relayStates(relay) = StandInRelayState.Off
                Return relayStates(relay)
            End SyncLock
        End Function

        ''' <summary>Adds an event to the log at the reader's clock (also for tests).</summary>
        Public Sub LogEvent(code As StandInEventCode, Optional user As Integer = 0, Optional relay1Action As StandInRelayAction = StandInRelayAction.No_Action,
                            Optional relay2Action As StandInRelayAction = StandInRelayAction.No_Action, Optional accessType As Byte = 0)
            SyncLock gate
                If eventLog.Count >= EventCapacity Then eventLog.RemoveAt(0)
                eventLog.Add(New StandInEvent(Clock, code, user, relay1Action, relay2Action, accessType))
            End SyncLock
        End Sub

        ''' <summary>The template a finger scan gives for that finger: 384 bytes, always the same for the same name.</summary>
        Public Shared Function FingerTemplate(finger As String) As Byte()
            Dim result As New List(Of Byte)
            Using sha = SHA256.Create()
                Dim i = 0
                While result.Count < FingerTemplateLength
                    result.AddRange(sha.ComputeHash(Encoding.UTF8.GetBytes("BioBLUE finger|" & finger & "|" & i.ToString())))
                    i += 1
                End While
            End Using
            Return result.Take(FingerTemplateLength).ToArray()
        End Function

        ''' <summary>A card number (decimal text) as the 10 little-endian bytes a scan returns.</summary>
        Public Shared Function CardBytes(card As String) As Byte()
            Dim value As Decimal
            If Not Decimal.TryParse(card.Trim(), Globalization.NumberStyles.None, Globalization.CultureInfo.InvariantCulture, value) Then Return Nothing
            Dim bits = Decimal.GetBits(value)
            Dim bytes As New List(Of Byte)
            For i = 0 To 2
                bytes.AddRange(BitConverter.GetBytes(bits(i)))
            Next
            If bytes.Skip(10).Any(Function(b) b <> 0) Then Return Nothing
            Return bytes.Take(10).ToArray()
        End Function

        Private Function CurrentCard() As String
            Dim c = If(PresentedCard, Environment.GetEnvironmentVariable(StandInReaders.CardVariable))
            Return If(String.IsNullOrWhiteSpace(c), Nothing, c)
        End Function

        Private Function CurrentFinger() As String
            Dim f = If(PresentedFinger, Environment.GetEnvironmentVariable(StandInReaders.FingerVariable))
            Return If(String.IsNullOrWhiteSpace(f), Nothing, f)
        End Function

#Region "Connections"
        Friend Function OpenLink() As StandInLink
            Dim link As New StandInLink(Me)
            SyncLock gate
                links.Add(link)
            End SyncLock
            Return link
        End Function

        Friend Sub LinkClosed(link As StandInLink)
            SyncLock gate
                links.Remove(link)
            End SyncLock
        End Sub

        ''' <summary>Drops every connection (out of range, restart).</summary>
        Public Sub DropLinks()
            Dim all As List(Of StandInLink)
            SyncLock gate
                all = links.ToList()
            End SyncLock
            For Each l In all
                l.Close()
            Next
        End Sub
#End Region

#Region "Frames"
        Friend Shared Function Checksum(data As IEnumerable(Of Byte)) As Byte
            Dim sum = 0
            For Each b In data
                sum += b
            Next
            Return CByte(sum And &HFF)
        End Function

        Private Shared Function PadTo16(data As Byte()) As Byte()
            Dim n = Math.Max(16, ((data.Length + 15) \ 16) * 16)
            Dim result(n - 1) As Byte
            Array.Copy(data, result, data.Length)
            Return result
        End Function

        Friend Shared Function Aes128Ecb(data As Byte(), key As Byte(), encrypt As Boolean) As Byte()
            Using aes = System.Security.Cryptography.Aes.Create()
                aes.Mode = CipherMode.ECB
                aes.Padding = PaddingMode.None
                aes.KeySize = 128
                aes.Key = key
                Dim padded = PadTo16(data)
                Using t = If(encrypt, aes.CreateEncryptor(), aes.CreateDecryptor())
                    Return t.TransformFinalBlock(padded, 0, padded.Length)
                End Using
            End Using
        End Function

        Private Function PrivateKey() As Byte()
            Return Encoding.ASCII.GetBytes((PairingKey & "").PadRight(8, ChrW(0)).Substring(0, 8) &
                                           (AdminPassword & "").PadRight(8, ChrW(0)).Substring(0, 8))
        End Function

        Private Shared Function EncryptedFrame(type As Byte, plain As Byte(), key As Byte()) As Byte()
            Dim padded = PadTo16(plain)
            Dim cipher = Aes128Ecb(padded, key, True)
            Dim frame As New List(Of Byte) From {type, CByte(cipher.Length And &HFF), CByte(cipher.Length >> 8)}
            frame.AddRange(cipher)
            frame.Add(Checksum(padded))
            Return frame.ToArray()
        End Function

        Private Shared Function ClearFrame(plain As Byte()) As Byte()
            Dim frame As New List(Of Byte) From {FrameClear, CByte(plain.Length And &HFF), CByte(plain.Length >> 8)}
            frame.AddRange(plain)
            frame.Add(Checksum(plain))
            Return frame.ToArray()
        End Function

        ''' <summary>Answers one whole frame; Nothing = no answer.</summary>
        Friend Function HandleFrame(link As StandInLink, frame As Byte()) As Byte()
            Dim length = frame(1) + (CInt(frame(2)) << 8)
            Dim payload = frame.Skip(3).Take(length).ToArray()
            Dim check = frame(3 + length)
            Select Case frame(0)
                Case FramePrivateKey
                    Dim key = PrivateKey()
                    Dim plain = If(length Mod 16 = 0 AndAlso length > 0, Aes128Ecb(payload, key, False), Nothing)
                    If plain Is Nothing OrElse Checksum(plain) <> check OrElse plain(0) <> CommandCodes.Login OrElse plain(1) <> 1 Then
                        ' Wrong pairing key or password: the frame does not decrypt to a login.
                        Return ClearFrame({CommandCodes.Login, StatusLoginRefused})
                    End If
                    Dim readerNonce(7) As Byte
                    Using rng = RandomNumberGenerator.Create()
                        rng.GetBytes(readerNonce)
                    End Using
                    link.SessionKey = Aes128Ecb(plain.Skip(2).Take(8).Concat(readerNonce).ToArray(), key, True)
                    LogEvent(StandInEventCode.App_Login)
                    Return EncryptedFrame(FramePrivateKey, New Byte() {CommandCodes.Login, StatusOK}.Concat(readerNonce).ToArray(), key)

                Case FrameSessionKey
                    Dim key = link.SessionKey
                    If key Is Nothing OrElse length Mod 16 <> 0 OrElse length = 0 Then Return Nothing
                    Dim plain = Aes128Ecb(payload, key, False)
                    StandInReaders.TraceFrame(Me, "decrypted", plain)
                    If Checksum(plain) <> check Then Return Nothing
                    Dim reply = SessionCommand(link, plain)
                    Return If(reply Is Nothing, Nothing, EncryptedFrame(FrameSessionKey, reply, key))

                Case FrameClear
                    If payload.Length < 2 OrElse Checksum(payload) <> check Then Return Nothing
                    Return ClearFrame(ClearCommand(payload))
            End Select
            Return Nothing
        End Function

        Private Shared Function Reply(cmd As Byte, status As Byte, ParamArray data As Byte()) As Byte()
            Return New Byte() {cmd, status}.Concat(data).ToArray()
        End Function

        Private Shared Function UShortBytes(value As Integer) As Byte()
            Return {CByte(value And &HFF), CByte((value >> 8) And &HFF)}
        End Function

        Private Shared Function TimeBytes(t As DateTime) As Byte()
            Return {CByte(t.Second), CByte(t.Minute), CByte(t.Hour), CByte(t.Day), CByte(t.Month), CByte(Math.Max(0, Math.Min(255, t.Year - 2000))), CByte(t.DayOfWeek)}
        End Function

        ''' <summary>A decrypted session request; returns the reply plaintext.</summary>
        Private Function SessionCommand(link As StandInLink, plain As Byte()) As Byte()
            Dim cmd = plain(0)
            If plain(1) <> 1 Then Return Reply(cmd, StatusInvalidParameter)
            Dim p = plain.Skip(2).ToArray()
            Select Case CType(cmd, CommandCodes)
                Case CommandCodes.PulseRelay
                    Dim relay = p(0)
                    If relay < 1 OrElse relay > 2 Then Return Reply(cmd, StatusInvalidParameter)
                    SyncLock gate
                        relayStates(relay) = StandInRelayState.Pulsed
                        pulseEnds(relay) = DateTime.Now.AddSeconds(Math.Max(1, CInt(Configuration(1 + relay))))
                    End SyncLock
                    LogEvent(StandInEventCode.AccessGranted, 0,
                             If(relay = 1, StandInRelayAction.Released, StandInRelayAction.No_Action),
                             If(relay = 2, StandInRelayAction.Released, StandInRelayAction.No_Action))
                    Return Reply(cmd, StatusOK)

                Case CommandCodes.HoldRelay
                    Dim relay = p(0), state = p(1)
                    If relay < 1 OrElse relay > 2 OrElse state > 1 Then Return Reply(cmd, StatusInvalidParameter)
                    SyncLock gate
                        relayStates(relay) = If(state = 1, StandInRelayState.HeldOn, StandInRelayState.HeldOff)
                    End SyncLock
                    Dim action = If(state = 1, StandInRelayAction.Open, StandInRelayAction.Close)
                    LogEvent(StandInEventCode.AccessGranted, 0,
                             If(relay = 1, action, StandInRelayAction.No_Action),
                             If(relay = 2, action, StandInRelayAction.No_Action))
                    Return Reply(cmd, StatusOK)

                Case CommandCodes.GetProperties
                    Return Reply(cmd, StatusOK, ReaderType, FirmwareMajor, FirmwareMinor, CByte(If(HasFingerSensor, 1, 0)),
                                 CByte(If(HasCardReader, 1, 0)), CByte(If(HasKeypad, 1, 0)), CByte(EventCapacity And &HFF), CByte((EventCapacity >> 8) And &HFF))

                Case CommandCodes.SetConfiguration
                    Dim c = p.Take(7).ToArray()
                    If c(0) > 1 OrElse c(1) > 1 OrElse c(4) > 6 OrElse c(5) > 4 OrElse c(6) > 2 Then Return Reply(cmd, StatusInvalidParameter)
                    Configuration = c
                    LogEvent(StandInEventCode.Settings_Changed)
                    Return Reply(cmd, StatusOK)

                Case CommandCodes.GetConfiguration
                    Return Reply(cmd, StatusOK, Configuration)

                Case CommandCodes.SetTime
                    Dim t As DateTime
                    Try
                        t = New DateTime(2000 + p(5), p(4), p(3), p(2), p(1), p(0))
                    Catch ex As ArgumentException
                        Return Reply(cmd, StatusInvalidParameter)
                    End Try
                    ClockOffset = t - DateTime.Now
                    LogEvent(StandInEventCode.Time_Changed)
                    Return Reply(cmd, StatusOK)

                Case CommandCodes.GetTime
                    Return Reply(cmd, StatusOK, TimeBytes(Clock))

                Case CommandCodes.GetMemoryStatus
                    Dim u = Users
                    Return Reply(cmd, StatusOK, UShortBytes(u.Where(Function(x) x.Enabled).Count()).Concat(UShortBytes(u.Sum(Function(x) x.Fingers.Count))).
                                 Concat(UShortBytes(u.Where(Function(x) x.Pin <> "").Count())).Concat(UShortBytes(u.Where(Function(x) x.HasCard).Count())).ToArray())

                Case CommandCodes.ChangePassword
                    Dim pw = p.Take(8).ToArray()
                    ' 8 characters 0-9, A-Z, a-z or above 127, as the program's key filter allows.
                    If pw.Any(Function(b) Not ((b >= 48 AndAlso b <= 57) OrElse (b >= 65 AndAlso b <= 90) OrElse (b >= 97 AndAlso b <= 122) OrElse b > 127)) Then
                        Return Reply(cmd, StatusInvalidParameter)
                    End If
                    AdminPassword = Encoding.GetEncoding(28591).GetString(pw)
                    LogEvent(StandInEventCode.Settings_Changed)
                    Return Reply(cmd, StatusOK)

                Case CommandCodes.Restart
                    link.AfterReply = Sub() DoRestart()
                    Return Reply(cmd, StatusOK)

                Case CommandCodes.UploadUser
                    If p.Length < 51 Then Return Reply(cmd, StatusInvalidParameter)
                    Dim u As New StandInUser With {
                        .UserId = p(0) + (CInt(p(1)) << 8),
                        .Enabled = p(2) <> 0,
                        .ValidFrom = p.Skip(3).Take(6).ToArray(),
                        .ValidTo = p.Skip(9).Take(6).ToArray(),
                        .Days = p(15),
                        .Hours = p(16) + (CInt(p(17)) << 8) + (CInt(p(18)) << 16),
                        .RelayRights = p(19),
                        .Operations = p.Skip(20).Take(13).ToArray(),
                        .Card = p.Skip(33).Take(10).ToArray(),
                        .Pin = Encoding.ASCII.GetString(p.Skip(43).Take(6).TakeWhile(Function(b) b <> 0).ToArray())}
                    SyncLock gate
                        Dim old = userList.FirstOrDefault(Function(x) x.UserId = u.UserId)
                        If old IsNot Nothing Then
                            For Each f In old.Fingers
                                u.Fingers(f.Key) = f.Value
                            Next
                            userList.Remove(old)
                        End If
                        userList.Add(u)
                    End SyncLock
                    LogEvent(StandInEventCode.Added_User, u.UserId)
                    Return Reply(cmd, StatusOK)

                Case CommandCodes.DeleteAllUsers
                    SyncLock gate
                        userList.Clear()
                    End SyncLock
                    LogEvent(StandInEventCode.Deleted_User)
                    Return Reply(cmd, StatusOK)

                Case CommandCodes.UploadFinger
                    Dim userId = p(0) + (CInt(p(1)) << 8)
                    Dim finger = p(2)
                    Dim length = p(3) + (CInt(p(4)) << 8)
                    If finger > 9 OrElse length = 0 OrElse p.Length < 5 + length Then Return Reply(cmd, StatusInvalidParameter)
                    SyncLock gate
                        Dim u = userList.FirstOrDefault(Function(x) x.UserId = userId)
                        If u Is Nothing Then Return Reply(cmd, StatusInvalidParameter)
                        u.Fingers(finger) = p.Skip(5).Take(length).ToArray()
                    End SyncLock
                    Return Reply(cmd, StatusOK)

                Case CommandCodes.SetHolidays
                    If p.Length < 168 Then Return Reply(cmd, StatusInvalidParameter)
                    Holidays = p.Take(168).ToArray()
                    LogEvent(StandInEventCode.Settings_Changed)
                    Return Reply(cmd, StatusOK)

                Case CommandCodes.GetHolidays
                    Return Reply(cmd, StatusOK, Holidays)

                Case CommandCodes.DeleteAllEvents
                    ' The log is empty afterwards.
                    SyncLock gate
                        eventLog.Clear()
                    End SyncLock
                    Return Reply(cmd, StatusOK)

                Case CommandCodes.GetEvents
                    Dim first = p(0) + (CInt(p(1)) << 8)
                    Dim all = Events
                    Dim page = all.Skip(first).Take(EventsPerPage).ToList()
                    Dim data As New List(Of Byte)(UShortBytes(all.Count)) From {CByte(page.Count)}
                    For Each e In page
                        data.AddRange(TimeBytes(e.Time).Take(6))
                        data.Add(e.Code)
                        data.AddRange(UShortBytes(e.User))
                        data.Add(e.Relay1Action)
                        data.Add(e.Relay2Action)
                        data.Add(e.AccessType)
                    Next
                    Return Reply(cmd, StatusOK, data.ToArray())

                Case CommandCodes.SetAutoOpen
                    Dim ao = p.Take(10).ToArray()
                    If ao(0) > 23 OrElse ao(1) > 59 OrElse ao(2) > 23 OrElse ao(3) > 59 OrElse ao(5) > 23 OrElse ao(6) > 59 OrElse ao(7) > 23 OrElse ao(8) > 59 Then
                        Return Reply(cmd, StatusInvalidParameter)
                    End If
                    AutoOpen = ao
                    LogEvent(StandInEventCode.Settings_Changed)
                    Return Reply(cmd, StatusOK)

                Case CommandCodes.GetAutoOpen
                    Return Reply(cmd, StatusOK, AutoOpen)

                Case CommandCodes.SetDST
                    DaylightSaving = p.Take(9).ToArray()
                    LogEvent(StandInEventCode.Settings_Changed)
                    Return Reply(cmd, StatusOK)

                Case CommandCodes.GetDST
                    Return Reply(cmd, StatusOK, DaylightSaving)

                Case CommandCodes.ScanCard
                    Dim deadline = DateTime.Now.AddSeconds(Math.Max(1, CInt(p(0))))
                    Do
                        Dim c = CurrentCard()
                        If c IsNot Nothing Then
                            Dim bytes = CardBytes(c)
                            If bytes IsNot Nothing Then Return Reply(cmd, StatusOK, bytes)
                        End If
                        If DateTime.Now >= deadline OrElse Not link.IsOpen Then Return Reply(cmd, StatusNothingPresented)
                        Thread.Sleep(100)
                    Loop

                Case CommandCodes.ScanFinger
                    Dim deadline = DateTime.Now.AddSeconds(Math.Max(1, CInt(p(0))))
                    Do
                        Dim f = CurrentFinger()
                        If f IsNot Nothing Then
                            Return Reply(cmd, StatusOK, UShortBytes(FingerTemplateLength).Concat(FingerTemplate(f)).ToArray())
                        End If
                        If DateTime.Now >= deadline OrElse Not link.IsOpen Then Return Reply(cmd, StatusNothingPresented)
                        Thread.Sleep(100)
                    Loop

                Case CommandCodes.FirmwareStart, CommandCodes.FirmwareBlock, CommandCodes.FirmwareEnd
                    Return ClearCommand(plain)
            End Select
            Return Reply(cmd, StatusUnknownCommand)
        End Function

        ''' <summary>A clear (A0) request: the firmware update commands.</summary>
        Private Function ClearCommand(plain As Byte()) As Byte()
            Dim cmd = plain(0)
            Dim p = plain.Skip(2).ToArray()
            SyncLock gate
                Select Case CType(cmd, CommandCodes)
                    Case CommandCodes.FirmwareStart
                        If Not InUpdateMode Then Return Reply(cmd, StatusNotInUpdateMode)
                        If p.Length <> 16 Then Return Reply(cmd, StatusFirmwareInvalid)
                        firmwareHeader = p
                        firmwareBuffer = New List(Of Byte)
                        Return Reply(cmd, StatusOK)
                    Case CommandCodes.FirmwareBlock
                        If firmwareBuffer Is Nothing Then Return Reply(cmd, StatusNotInUpdateMode)
                        firmwareBuffer.AddRange(p.Skip(1))
                        Return Reply(cmd, StatusOK)
                    Case CommandCodes.FirmwareEnd
                        If firmwareBuffer Is Nothing Then Return Reply(cmd, StatusNotInUpdateMode)
                        Dim image = firmwareBuffer.ToArray()
                        Dim header = firmwareHeader
                        firmwareBuffer = Nothing
                        firmwareHeader = Nothing
                        Dim expectedLength = BitConverter.ToUInt32(header, 2)
                        If image.Length <> expectedLength OrElse Checksum(image) <> header(6) Then Return Reply(cmd, StatusFirmwareInvalid)
                        FirmwareMajor = header(0)
                        FirmwareMinor = header(1)
                        updateModeUntil = DateTime.MinValue
                        eventLog.Add(New StandInEvent(Clock, StandInEventCode.Power, 0, 0, 0, 0))
                        Return Reply(cmd, StatusOK)
                End Select
            End SyncLock
            Return Reply(cmd, StatusUnknownCommand)
        End Function

        Private Sub DoRestart()
            DropLinks()
            SyncLock gate
                relayStates(1) = StandInRelayState.Off
                relayStates(2) = StandInRelayState.Off
                updateModeUntil = DateTime.Now.AddSeconds(60)
                firmwareBuffer = Nothing
            End SyncLock
            LogEvent(StandInEventCode.Power)
        End Sub
#End Region
    End Class

    ''' <summary>
    ''' One connection to a reader (a BluetoothLEDevice): puts written frames together, has the
    ''' reader answer them one after the other on a worker, and sends the replies as notifications.
    ''' </summary>
    Friend NotInheritable Class StandInLink
        Friend ReadOnly Reader As StandInReader
        Private ReadOnly gate As New Object
        Private ReadOnly received As New List(Of Byte)
        Private frameStarted As DateTime
        Private ReadOnly subscribers As New List(Of GattCharacteristic)
        Private work As Task = Task.FromResult(0)
        Private open As Boolean = True
        ''' <summary>Agreed at login; Nothing before.</summary>
        Friend Property SessionKey As Byte()
        ''' <summary>Run once the current reply is sent (restart).</summary>
        Friend Property AfterReply As Action

        Friend Sub New(reader As StandInReader)
            Me.Reader = reader
        End Sub

        Friend ReadOnly Property IsOpen As Boolean
            Get
                Return open
            End Get
        End Property

        Friend Sub Subscribe(c As GattCharacteristic)
            SyncLock gate
                If Not subscribers.Contains(c) Then subscribers.Add(c)
            End SyncLock
        End Sub

        Friend Sub Unsubscribe(c As GattCharacteristic)
            SyncLock gate
                subscribers.Remove(c)
            End SyncLock
        End Sub

        Friend Sub Close()
            SyncLock gate
                If Not open Then Return
                open = False
                SessionKey = Nothing
                subscribers.Clear()
                received.Clear()
            End SyncLock
            Reader.LinkClosed(Me)
        End Sub

        ''' <summary>Bytes written to the write characteristic. False when the link is down.</summary>
        Friend Function Receive(uuid As Guid, bytes As Byte()) As Boolean
            SyncLock gate
                If Not open OrElse Not Reader.Advertising Then Return False
                If uuid <> StandInReader.WriteCharacteristicUuid Then Return True
                StandInReaders.TraceFrame(Reader, "written", bytes)
                ' A frame left unfinished for 3 s is dropped.
                If received.Count > 0 AndAlso DateTime.Now - frameStarted > TimeSpan.FromSeconds(3) Then received.Clear()
                If received.Count = 0 Then frameStarted = DateTime.Now
                received.AddRange(bytes)
                If received.Count < 3 Then Return True
                Dim length = received(1) + (CInt(received(2)) << 8)
                If received.Count < length + 4 Then Return True
                ' Bytes after the end of the frame are dropped.
                Dim frame = received.Take(length + 4).ToArray()
                received.Clear()
                work = work.ContinueWith(Sub(t) Answer(frame))
            End SyncLock
            Return True
        End Function

        Private Sub Answer(frame As Byte())
            Try
                Dim replyFrame = Reader.HandleFrame(Me, frame)
                If replyFrame Is Nothing OrElse Not Reader.Answers Then Return
                Thread.Sleep(Reader.ReplyDelay)
                Dim targets As List(Of GattCharacteristic)
                SyncLock gate
                    If Not open Then Return
                    targets = subscribers.ToList()
                End SyncLock
                For i = 0 To replyFrame.Length - 1 Step StandInReader.NotificationSize
                    Dim chunk = replyFrame.Skip(i).Take(StandInReader.NotificationSize).ToArray()
                    StandInReaders.TraceFrame(Reader, "notifies", chunk)
                    For Each c In targets
                        Try
                            c.RaiseValueChanged(chunk)
                        Catch ex As Exception
                            Trace.WriteLine("Stand-in reader: ValueChanged handler threw " & ex.Message)
                        End Try
                    Next
                Next
            Catch ex As Exception
                Trace.WriteLine("Stand-in reader " & Reader.Serial & ": " & ex.ToString())
                If Environment.GetEnvironmentVariable(StandInReaders.TraceVariable) = "1" Then Console.Error.WriteLine("BioBLUE {0}: {1}", Reader.Serial, ex)
            Finally
                Dim after = AfterReply
                AfterReply = Nothing
                If after IsNot Nothing Then after()
            End Try
        End Sub
    End Class

End Namespace
