' Stand-in for the USB desktop reader (HID VID &H4D8 / PID &HF997) behind the Windows HID layer:
' a card reader with a Mifare Classic 1K interface and a fingerprint sensor. It answers the
' reader's 65-byte HID reports as the device would; its state (Mifare memory and keys, finger
' templates stored on cards) lives in memory for the life of the process.
'
' What is in front of it is read from the environment at each request, so a test can change it
' with Environment.SetEnvironmentVariable while the program runs:
'   DESKTOPREADER_DEVICE  product code of the attached reader (decimal, e.g. 138), or "none".
'                         Unset or empty: 138 (B100ProxHID).
'   DESKTOPREADER_CARD    the card in the field: [em:|mifare:|hid:]<decimal number>, e.g. 12345 or
'                         hid:4660. Without a prefix the card answers as EM4100 (type 1),
'                         Mifare (2) and HID (4). Unset, empty or "none": no card.
'   DESKTOPREADER_FINGER  the finger on the sensor, any name (e.g. "alice-right-index"). The same
'                         name gives the same finger. Unset, empty or "none": no finger.
Option Strict On
Imports System.Security.Cryptography
Imports System.Text
Imports System.Threading
Imports Microsoft.Win32.SafeHandles

Friend NotInheritable Class StandInUsbReader
    Friend Const VendorID As UShort = &H4D8US
    Friend Const ProductID As UShort = &HF997US
    Friend Const VersionNumber As UShort = &H205US
    Friend Const DevicePath As String = "\\?\hid#vid_04d8&pid_f997#standin#{4d1e55b2-f16f-11cf-88cb-001111000030}"
    Friend Const HandleValue As Integer = &H5EED
    Friend Const ReportLength As UShort = 65

    Friend Const EnvDevice As String = "DESKTOPREADER_DEVICE"
    Friend Const EnvCard As String = "DESKTOPREADER_CARD"
    Friend Const EnvFinger As String = "DESKTOPREADER_FINGER"
    Private Const DefaultProductCode As Integer = ConstantsUSB.READER_ID.B100ProxHID

    ' Status byte [2] of a reply: up to &H40 = length of a reply with data, &HFF = done,
    ' &HB4 = enroll under way (place/hold the finger), otherwise an error.
    Private Const StatusOk As Byte = &HFF
    Private Const StatusScanning As Byte = &HB4
    Private Const ErrNoCard As Byte = &H41
    Private Const ErrUnknownCommand As Byte = &H42
    Private Const ErrAuthentication As Byte = &H43
    Private Const ErrAddress As Byte = &H44
    Private Const ErrChecksum As Byte = &H45
    Private Const ErrNoFinger As Byte = &H46
    Private Const ErrNoTemplate As Byte = &H50

    Private Const ReplyDelayMs As Integer = 5
    ''' <summary>How long an enroll waits for a finger before it answers ErrNoFinger.</summary>
    Private Const ScanWindowMs As Integer = 5000
    Private Const TemplateQuality As Byte = 201

    Private Structure Reply
        Friend Data As Byte()
        Friend Due As Long
    End Structure

    Private Shared ReadOnly Gate As New Object
    Private Shared ReadOnly Replies As New Queue(Of Reply)
    Private Shared ReadOnly Clock As Stopwatch = Stopwatch.StartNew()
    Private Shared ReadOnly Cards As New Dictionary(Of String, MifareCard)
    Private Shared ReadOnly Noise As New Random()
    ''' <summary>Counts requests, so that a late scan result for an abandoned enroll is dropped.</summary>
    Private Shared RequestSerial As Integer
    Private Shared ScannedTemplate As Byte()

#Region "Environment"
    ''' <summary>Product code of the attached reader, or -1 when none is attached.</summary>
    Friend Shared ReadOnly Property ProductCode As Integer
        Get
            Dim v = Environment.GetEnvironmentVariable(EnvDevice)
            If String.IsNullOrWhiteSpace(v) Then Return DefaultProductCode
            Dim code As Integer
            If Integer.TryParse(v.Trim(), code) AndAlso code >= 0 AndAlso code < 255 Then Return code
            Return -1
        End Get
    End Property

    Friend Shared ReadOnly Property IsAttached As Boolean
        Get
            Return ProductCode >= 0
        End Get
    End Property

    ''' <summary>The card in the field if it answers as <paramref name="cardType"/> (0 = any).</summary>
    Private Shared Function CardInField(cardType As Integer) As MifareCard
        Dim v = Environment.GetEnvironmentVariable(EnvCard)
        If String.IsNullOrWhiteSpace(v) Then Return Nothing
        v = v.Trim().ToLowerInvariant()
        Dim kind = 0
        For Each prefix In {"em:", "mifare:", "hid:"}
            If v.StartsWith(prefix) Then
                kind = If(prefix = "em:", 1, If(prefix = "mifare:", 2, 4))
                v = v.Substring(prefix.Length)
            End If
        Next
        Dim number As ULong
        If Not ULong.TryParse(v, number) Then Return Nothing
        If cardType <> 0 AndAlso Not (If(kind = 0, cardType = 1 OrElse cardType = 2 OrElse cardType = 4, cardType = kind)) Then Return Nothing
        Dim key = kind & ":" & number
        Dim card As MifareCard = Nothing
        If Not Cards.TryGetValue(key, card) Then
            card = New MifareCard(kind, number)
            Cards.Add(key, card)
        End If
        Return card
    End Function

    Private Shared Function FingerOnSensor() As String
        Dim v = Environment.GetEnvironmentVariable(EnvFinger)
        If String.IsNullOrWhiteSpace(v) OrElse v.Trim().ToLowerInvariant() = "none" Then Return Nothing
        Return v.Trim()
    End Function
#End Region

#Region "Transport"
    ''' <summary>Takes one output report; False when no reader is attached.</summary>
    Friend Shared Function Receive(report As Byte()) As Boolean
        If Not IsAttached OrElse report Is Nothing OrElse report.Length < ReportLength Then Return False
        Dim request = CType(report.Clone(), Byte())
        SyncLock Gate
            RequestSerial += 1
            Handle(request, RequestSerial)
        End SyncLock
        Return True
    End Function

    ''' <summary>
    ''' Waits up to timeoutMs for the next reply and copies it into buffer (65 bytes, [0] = 0).
    ''' False on timeout, on a closed handle or when the reader is gone.
    ''' </summary>
    Friend Shared Function Send(readHandle As SafeFileHandle, timeoutMs As Integer, ByRef buffer As Byte()) As Boolean
        Dim deadline = Clock.ElapsedMilliseconds + Math.Max(timeoutMs, 0)
        SyncLock Gate
            Do
                If Not modHid.IsOpen(readHandle) Then Return False
                If Not IsAttached Then
                    Replies.Clear() ' unplugged: its pending reports are lost
                    Return False
                End If
                Dim now = Clock.ElapsedMilliseconds
                Dim wait = deadline - now
                If Replies.Count > 0 Then
                    Dim r = Replies.Peek()
                    If r.Due <= now Then
                        Replies.Dequeue()
                        ' Copied in place: every posted read shares Reader's one buffer, so a read
                        ' that ends without a reply leaves it untouched.
                        If buffer Is Nothing OrElse buffer.Length <> ReportLength Then buffer = New Byte(ReportLength - 1) {}
                        Array.Copy(r.Data, buffer, ReportLength)
                        Return True
                    End If
                    wait = Math.Min(wait, r.Due - now)
                End If
                If deadline <= now Then Return False
                Monitor.Wait(Gate, CInt(Math.Max(1, Math.Min(wait, 50))))
            Loop
        End SyncLock
    End Function

    Private Shared Sub Post(data As Byte(), Optional delayMs As Integer = ReplyDelayMs)
        Replies.Enqueue(New Reply With {.Data = data, .Due = Clock.ElapsedMilliseconds + delayMs})
        Monitor.PulseAll(Gate)
    End Sub

    ''' <summary>A reply with data from [4] on; [2] = its length (the checksum's index).</summary>
    Private Shared Function DataReply(command As Byte, data As Byte()) As Byte()
        Dim r = New Byte(ReportLength - 1) {}
        Dim length = 4 + data.Length
        r(1) = 1
        r(2) = CByte(length)
        r(3) = command
        Array.Copy(data, 0, r, 4, data.Length)
        r(length) = Checksum(r, length)
        Return r
    End Function

    Private Shared Function StatusReply(command As Byte, status As Byte) As Byte()
        Dim r = New Byte(ReportLength - 1) {}
        r(1) = 1
        r(2) = status
        r(3) = command
        r(4) = Checksum(r, 4)
        Return r
    End Function

    ''' <summary>Low byte of the sum of bytes 1..length-1.</summary>
    Private Shared Function Checksum(b As Byte(), length As Integer) As Byte
        Dim sum = 0
        For i = 1 To length - 1
            sum += b(i)
        Next
        Return CByte(sum And &HFF)
    End Function
#End Region

#Region "Commands"
    Private Shared Sub Handle(q As Byte(), serial As Integer)
        Dim command = q(3)
        Dim length = q(2)
        If length < 4 OrElse length >= ReportLength OrElse q(length) <> Checksum(q, length) OrElse
           q(1) <> If(command = &HE, &HED, 1) Then
            Post(StatusReply(command, ErrChecksum))
            Return
        End If
        Select Case command
            Case &H1
                Dim version = BitConverter.GetBytes(VersionNumber)
                Post(DataReply(command, {CByte(ProductCode), version(1), version(0)}))
            Case &H7
                Post(CardId(q(4)))
            Case &H10, &H11, &H12
                Post(Mifare(q))
            Case &H20
                Enroll(q(5), serial)
            Case &H9, &HA, &HD
                Post(TemplateOnCard(q))
            Case &HE
                Post(Uninstall(q), 200)
            Case Else
                Post(StatusReply(command, ErrUnknownCommand))
        End Select
    End Sub

    Private Shared Function CardId(cardType As Byte) As Byte()
        Dim card = CardInField(cardType)
        If card Is Nothing Then Return StatusReply(&H7, ErrNoCard)
        Dim answerAs = If(cardType <> 0, cardType, If(card.Kind = 0, 2, card.Kind))
        Dim n = BitConverter.GetBytes(card.Number)
        ' Data from reply byte 4: type, UID byte count, then the type's layout.
        Select Case answerAs
            Case 1 ' EM4100: [7..10] = the ID, least significant byte first.
                Return DataReply(&H7, {1, 4, 0, n(0), n(1), n(2), n(3)})
            Case 2 ' Mifare: [6] = SAK, [7..10] = 4-byte UID, [11..20] = the whole ID.
                Return DataReply(&H7, {2, 4, &H8, n(0), n(1), n(2), n(3), n(0), n(1), n(2), n(3), n(4), n(5), n(6), n(7), 0, 0})
            Case Else ' HID: [7..11] = raw data, [12..17] = the ID.
                Return DataReply(&H7, {4, 5, 0, n(0), n(1), n(2), n(3), n(4), n(0), n(1), n(2), n(3), n(4), n(5)})
        End Select
    End Function

    ''' <summary>
    ''' The device's own key data base used by the X commands (AccessType 1..255; AccessType 0
    ''' means the key in the request): entry n is six bytes of value n, so entry 255 is the
    ''' transport key FF×6 of a new card.
    ''' </summary>
    Private Shared Function KeyFromDataBase(entry As Byte) As Byte()
        Return Enumerable.Repeat(entry, 6).ToArray()
    End Function

    ''' <summary>&amp;H10 read block, &amp;H11 write block, &amp;H12 write sector trailer.</summary>
    Private Shared Function Mifare(q As Byte()) As Byte()
        Dim command = q(3)
        Dim accessType = q(4), keyType = q(5), sector = q(12), block = q(13)
        Dim card = CardInField(2)
        If card Is Nothing Then Return StatusReply(command, ErrNoCard)
        ' &H12 always writes block 3; its [13]/[14] are key selectors, not a block.
        If sector > 15 OrElse (command <> &H12 AndAlso block > 3) Then Return StatusReply(command, ErrAddress)
        Dim key = If(accessType = 0, q.Skip(6).Take(6).ToArray(), KeyFromDataBase(accessType))
        If Not card.Authenticate(sector, keyType, key) Then Return StatusReply(command, ErrAuthentication)
        Select Case command
            Case &H10
                Return DataReply(command, card.ReadBlock(sector, block))
            Case &H11
                If sector = 0 AndAlso block = 0 Then Return StatusReply(command, ErrAddress)
                card.WriteBlock(sector, block, q.Skip(15).Take(16).ToArray())
            Case Else
                Dim trailer = q.Skip(15).Take(16).ToArray()
                If accessType <> 0 Then
                    ' X: [13]/[14] select the new keys A and B in the key data base.
                    Array.Copy(KeyFromDataBase(q(13)), 0, trailer, 0, 6)
                    Array.Copy(KeyFromDataBase(q(14)), 0, trailer, 10, 6)
                End If
                card.WriteBlock(sector, 3, trailer)
        End Select
        Return StatusReply(command, StatusOk)
    End Function

    ''' <summary>
    ''' &amp;H20: block 0 starts a scan. The device answers &amp;HB4 at once, waits for a finger
    ''' (up to ScanWindowMs) and then sends block 0; blocks 1..7 are sent on request.
    ''' </summary>
    Private Shared Sub Enroll(block As Byte, serial As Integer)
        If block = 0 Then
            ScannedTemplate = Nothing
            Post(StatusReply(&H20, StatusScanning))
            Dim worker As New Thread(Sub() Scan(serial)) With {.IsBackground = True}
            worker.Start()
        ElseIf block > 7 OrElse ScannedTemplate Is Nothing Then
            Post(StatusReply(&H20, ErrAddress))
        Else
            Post(FingerBlock(&H20, TemplateQuality, block, ScannedTemplate))
        End If
    End Sub

    Private Shared Sub Scan(serial As Integer)
        Dim deadline = Clock.ElapsedMilliseconds + ScanWindowMs
        Dim finger As String = Nothing
        Do
            finger = FingerOnSensor()
            If finger IsNot Nothing OrElse Clock.ElapsedMilliseconds > deadline Then Exit Do
            Thread.Sleep(50)
        Loop
        Dim template = If(finger Is Nothing, Nothing, FingerTemplate(finger))
        Thread.Sleep(100) ' the scan itself
        SyncLock Gate
            If serial <> RequestSerial Then Return ' another request came meanwhile
            If template Is Nothing Then
                Post(StatusReply(&H20, ErrNoFinger))
            Else
                ScannedTemplate = template
                Post(FingerBlock(&H20, TemplateQuality, 0, template))
            End If
        End SyncLock
    End Sub

    Private Shared Function FingerBlock(command As Byte, b4 As Byte, block As Byte, template As Byte()) As Byte()
        Dim data = New Byte(49) {}
        data(0) = b4
        data(1) = block
        Array.Copy(template, block * 48, data, 2, 48)
        Return DataReply(command, data)
    End Function

    ''' <summary>&amp;H09 write, &amp;H0A read, &amp;H0D delete a finger template on the card.</summary>
    Private Shared Function TemplateOnCard(q As Byte()) As Byte()
        Dim command = q(3), finger = q(4), block = q(5)
        Dim card = CardInField(2)
        If card Is Nothing Then Return StatusReply(command, ErrNoCard)
        If finger < 1 OrElse finger > 10 OrElse (command <> &HD AndAlso block > 7) Then Return StatusReply(command, ErrAddress)
        Dim stored As Byte() = Nothing
        card.Templates.TryGetValue(finger, stored)
        Select Case command
            Case &H9
                If stored Is Nothing OrElse block = 0 Then
                    stored = New Byte(383) {}
                    card.Templates(finger) = stored
                End If
                Array.Copy(q, 6, stored, block * 48, 48)
                Return StatusReply(command, StatusOk)
            Case &HA
                If stored Is Nothing Then Return StatusReply(command, ErrNoTemplate)
                Return FingerBlock(command, finger, block, stored)
            Case Else
                If Not card.Templates.Remove(finger) Then Return StatusReply(command, ErrNoTemplate)
                Return StatusReply(command, StatusOk)
        End Select
    End Function

    ''' <summary>&amp;H0E: [4] = sector, [5] = &amp;H60 (key A) / &amp;H61, [6..11] = its key.</summary>
    Private Shared Function Uninstall(q As Byte()) As Byte()
        Dim card = CardInField(2)
        If card Is Nothing Then Return StatusReply(&HE, ErrNoCard)
        If q(4) > 15 Then Return StatusReply(&HE, ErrAddress)
        If Not card.Authenticate(q(4), q(5), q.Skip(6).Take(6).ToArray()) Then Return StatusReply(&HE, ErrAuthentication)
        card.Templates.Clear()
        Return StatusReply(&HE, StatusOk)
    End Function
#End Region

#Region "Fingers"
    ''' <summary>
    ''' 384 bytes derived from the finger's name, plus the noise of one scan: about 30% of the
    ''' bytes shift by up to 2 and 3% are replaced, so two scans of a finger are close but rarely
    ''' equal.
    ''' </summary>
    Friend Shared Function FingerTemplate(finger As String) As Byte()
        Dim t = New Byte(383) {}
        Using sha = SHA256.Create()
            For k = 0 To 11
                Dim h = sha.ComputeHash(Encoding.UTF8.GetBytes(finger & "#" & k))
                Array.Copy(h, 0, t, k * 32, 32)
            Next
        End Using
        SyncLock Noise
            For i = 0 To t.Length - 1
                Dim p = Noise.NextDouble()
                If p < 0.03 Then
                    t(i) = CByte(Noise.Next(256))
                ElseIf p < 0.33 Then
                    t(i) = CByte(Math.Min(255, Math.Max(0, t(i) + Noise.Next(-2, 3))))
                End If
            Next
        End SyncLock
        Return t
    End Function
#End Region

    ''' <summary>A card in the field: Mifare Classic 1K memory and the templates stored on it.</summary>
    Private Class MifareCard
        Friend ReadOnly Kind As Integer
        Friend ReadOnly Number As ULong
        Friend ReadOnly Templates As New Dictionary(Of Byte, Byte())
        ''' <summary>64 blocks of 16 bytes; block 3 of each sector = key A, access bits, GPB, key B.</summary>
        Private ReadOnly Memory(63)() As Byte

        Friend Sub New(kind As Integer, number As ULong)
            Me.Kind = kind
            Me.Number = number
            For i = 0 To 63
                Memory(i) = New Byte(15) {}
                If i Mod 4 = 3 Then
                    Memory(i) = {&HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &H7, &H80, &H69, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF}
                End If
            Next
            Dim uid = BitConverter.GetBytes(number)
            Array.Copy(uid, Memory(0), 4)
            Memory(0)(4) = uid(0) Xor uid(1) Xor uid(2) Xor uid(3)
            Memory(0)(5) = &H8
            Memory(0)(6) = &H4
        End Sub

        ''' <summary>Key type &amp;HA0/&amp;H60 = key A, &amp;HA1/&amp;H61 = key B.</summary>
        Friend Function Authenticate(sector As Byte, keyType As Byte, key As Byte()) As Boolean
            Dim trailer = Memory(sector * 4 + 3)
            Dim offset As Integer
            Select Case keyType
                Case &HA0, &H60 : offset = 0
                Case &HA1, &H61 : offset = 10
                Case Else : Return False
            End Select
            Return trailer.Skip(offset).Take(6).SequenceEqual(key)
        End Function

        ''' <summary>Key A of a trailer reads as zeros, as on a real card.</summary>
        Friend Function ReadBlock(sector As Byte, block As Byte) As Byte()
            Dim data = CType(Memory(sector * 4 + block).Clone(), Byte())
            If block = 3 Then Array.Clear(data, 0, 6)
            Return data
        End Function

        Friend Sub WriteBlock(sector As Byte, block As Byte, data As Byte())
            Memory(sector * 4 + block) = data
        End Sub
    End Class
End Class
