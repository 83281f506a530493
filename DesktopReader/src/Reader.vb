Option Strict On
Imports DesktopReader.ConstantsUSB
Imports System.Math
Imports Microsoft.Win32.SafeHandles
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Threading
''' <summary>
''' Form that receives the device-change messages and timer ticks. Every card and finger command
''' shares the two report buffers, CommunicationSuccess and lngEventTimer, so only one command may
''' be in progress at a time, and each is called from the UI thread whose wait loops pump messages.
''' </summary>
Public Class Reader
    ''' <summary>
    ''' Raised with the product code and version when the reader is found, and with 255 and "" when
    ''' it is removed.
    ''' </summary>
    Public Event USBEvent(ByVal sender As Object, ByVal e As USBEventArgs)

    ''' <summary>
    ''' 255 means no reader attached; FindTheHid and fnGetProductCode use the same value.
    ''' </summary>
    Private _AttachedDevice As Integer = READER_ID.NA
    Private _AttachedDeviceVersion As String = "0"
    Private _SecurityLevel As Integer = 4
    Private _FastMode As Boolean = True

    'Created in response to WM_DEVICECHANGE messages to stop receiving Device
    'Notification messages when the application closes.
    Private deviceNotificationHandle As IntPtr

    'Used to determine whether to recieve access to exclusive Input
    'and Output reports.
    Private exclusiveAccess As Boolean

    'Handles and device path needed to read from and write to the HID.
    Private hidHandle As SafeFileHandle
    Private hidUsage As String
    Private myDeviceDetected As Boolean
    Private myDevicePathName As String
    Private readHandle As SafeFileHandle
    Private writeHandle As SafeFileHandle

    'These are the read buffers for reading.
    'ByteBuffer is an array of 8bit unsigned values
    ' which is marshaled to an unmanaged buffer.
    Private inputReportBuffer(64) As Byte
    'This one is used for the OutputReport
    Private outputReportBuffer(64) As Byte

    'Used to create delegates.
    Private MyDeviceManagement As New modHIDDeviceManagement
    Private hidUSBCSN As New modHid

    ''' <summary>
    ''' Set to True only by GetInputReportData, which runs on a worker thread. Each command clears
    ''' it and then polls it until it turns True or lngEventTimer passes.
    ''' </summary>
    Private CommunicationSuccess As Boolean

    ''' <summary>
    ''' Deadline in DateTime ticks (100 ns each) for the command currently waiting.
    ''' </summary>
    Private lngEventTimer As Long
    Private glngSekundaTick As Long = 10000000 '100ns * 10^7 = 1 s
    ''' <summary>
    ''' 2 * 10,000,000 ticks = 2 s.
    ''' </summary>
    Private lngEventWaitTime As Long = 2 * glngSekundaTick 'default wait;
    ''' <summary>
    ''' Six bytes, the width of every key field in the requests. The X variants always send this
    ''' value in the key slot.
    ''' </summary>
    Private DefaultPassword() As Byte = {&HFF, &HFF, &HFF, &HFF, &HFF, &HFF}

#Region "Metchine  Recognition Numbers"
    Public ReadOnly Property AttachedDevice As Integer
        Get
            Return _AttachedDevice
        End Get
    End Property
    Public ReadOnly Property AttachedDeviceVersion As String
        Get
            Return _AttachedDeviceVersion
        End Get
    End Property
#End Region

    ''' <summary>Level of exigensy for matching.
    ''' The value can be from 1(Lowest) to 7(Highest)</summary>
    Property SecurityLevel() As Integer
        Get
            Return _SecurityLevel
        End Get
        Set(value As Integer)
            ' Values outside 1..7 are ignored without an error, and the matcher keeps its previous
            ' level.
            If value > 0 AndAlso value < 8 Then
                _SecurityLevel = value
                Matcher.SecurityLevel = value
            End If
        End Set
    End Property

#Region "Fingerprint Data Properties"
    Private Matcher As New Suprema.UFMatcher
    Private Const MAX_TEMPLATE_SIZE As Integer = 384
    ''' <summary>
    ''' Setting FastMode to true can reduce identify time but degrades ID performance.
    ''' </summary>
    ''' <value>Default value is True</value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property FastMode() As Boolean
        Get
            Return _FastMode
        End Get
        Set(value As Boolean)
            _FastMode = value
            Matcher.FastMode = value
        End Set
    End Property

#End Region
    Public Sub New()
        InitializeComponent()
        ' Startup replaces the modHid created by the field initializer; an exception only shows a
        ' MsgBox.
        Startup()
        ' Runs one search right away instead of waiting 3000 ms for the first tick. The timer is
        ' left enabled only if no reader was found.
        tmrFindHid_Tick(Nothing, Nothing)
    End Sub
    Private Sub Startup()
        Try
            hidUSBCSN = New modHid
        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod.Name + ex.Message)
        End Try
    End Sub

    Private Sub Reader_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Shutdown()
        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod.Name + ex.Message)
        End Try
    End Sub
    Private Sub Shutdown()
        Try
            ' Each handle is closed only if it exists and is valid, so this can run even when no
            ' reader was ever found.
            If hidHandle IsNot Nothing Then If Not hidHandle.IsInvalid Then hidHandle.Close()
            If readHandle IsNot Nothing Then If Not readHandle.IsInvalid Then readHandle.Close()
            If writeHandle IsNot Nothing Then If Not writeHandle.IsInvalid Then writeHandle.Close()
            MyDeviceManagement.StopReceivingDeviceNotifications(deviceNotificationHandle)
        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod.Name + ex.Message)
        End Try
    End Sub

#Region "MIFARE CARD PROCEDURES"
    ''' <summary>
    ''' The read procedure reads the UID in the given format.
    ''' </summary>
    ''' <param name="CardType">Type of card, that is scaned;
    ''' 0-unknow;1-US card;2-Mifare;4-HID</param>
    ''' <returns>Resault structure with byes:
    ''' 1-Comand type;
    ''' 2-Report leanght;
    ''' 3-Comand;
    ''' 4-Type of the uid;
    ''' 5-UID leangth;
    ''' 6-7-8-9-UID (the firs lower byte,etc)(US max leangth 3 bytes;Mifare max 4 bytes;HID max leangth 5 bytes);
    ''' 10-FullHIDData (First byte In and card type. In this case 4(S50 card HID);
    '''   2-4-6-8-10-Answer To Rize;3,5,9 and 11 Protocol map)</returns>
    ''' <remarks></remarks>
    Public Function ReadCardID(CardType As Byte) As ReadIDResault
        Dim ResaultV As New ReadIDResault
        Try
            ' Request layout: byte 0 is the report ID, byte 1 is &H1, byte 2 is the request length
            ' L, byte 3 is the command, and the checksum goes in byte L.
            outputReportBuffer(1) = &H1
            outputReportBuffer(2) = &H6
            outputReportBuffer(3) = &H7
            outputReportBuffer(4) = CardType    'card type
            outputReportBuffer(5) = 0
            ' Checksum of bytes 1..5, stored at index 6. For CardType 2: 1+6+7+2+0 = 16 = &H10.
            outputReportBuffer(6) = CalcChecksum(outputReportBuffer(2) - 1, outputReportBuffer)

            ' CommunicationSuccess is cleared before the request goes out, so a quick reply is not
            ' lost; the wait below ends on the next completed read or after 2 s.
            CommunicationSuccess = False
            ReadAndWriteToDevice(True)

            lngEventTimer = Now.Ticks + lngEventWaitTime

            ' Sleep(0) and DoEvents keep the message pump running during the wait, so WndProc, the
            ' timer and other UI events can run before the reply arrives.
            Do
                Thread.Sleep(0)
                Application.DoEvents()
            Loop Until CommunicationSuccess Or Now.Ticks > lngEventTimer

            If CommunicationSuccess Then
                ' A reply byte 2 above &H40 is returned as the device's error code. Anything up to
                ' &H40 counts as success and is reported as 255.
                If inputReportBuffer(2) > &H40 Then
                    ResaultV.ErrorCode = inputReportBuffer(2)
                Else
                    ResaultV.ErrorCode = 255
                    ResaultV.CardType = inputReportBuffer(4)
                    ResaultV.IDConverted7to4 = New Byte(3) {}
                    ' Byte count converted to bits, e.g. 4 bytes give 32. This is overwritten
                    ' below for type 4.
                    ResaultV.UIDLength = 8 * inputReportBuffer(5)
                    ResaultV.ID = New Byte(9) {}
                    ' Only types 1, 2, 4 and 8 fill ID. Type 3 and unknown types return the new
                    ' 10-byte ID still all zero.
                    Select Case ResaultV.CardType
                        Case 1
                            System.Array.Copy(inputReportBuffer, 7, ResaultV.ID, 0, 4)
                        Case 4
                            ResaultV.FullHIDData = New Byte(4) {}
                            System.Array.Copy(inputReportBuffer, 7, ResaultV.FullHIDData, 0, 5)
                            ' Reply bytes 12..17 go into ID(0..5); bytes 7..11 are kept whole in
                            ' FullHIDData.
                            System.Array.Copy(inputReportBuffer, 12, ResaultV.ID, 0, 6)
                            ' Stays 37 unless bit &H20 of ID(4) is set.
                            ResaultV.UIDLength = 37
                            If ((ResaultV.ID(4) And &H20) > 0) Then
                                ' The &H20 bit of ID(4) becomes &H1000 after the shift and is
                                ' masked off by &H7FF. For example, ID(3)=&H08 and ID(4)=&H20 give
                                ' &H2008 >> 1 = &H1004, And &H7FF = 4, and the next shift gives 2.
                                Dim UIDVALUE As Integer = ((ResaultV.ID(3) + (CInt(ResaultV.ID(4)) << 8)) >> 1) And &H7FF
                                UIDVALUE = UIDVALUE >> 1
                                ' Length is 26 plus the number of shifts needed to reach zero.
                                ' From 2: count 26 gives 1, count 27 gives 0, so the length is 27.
                                ' The value has at most 10 bits, so the loop always exits, with a
                                ' length between 26 and 35.
                                For count As Integer = 26 To 36
                                    UIDVALUE = UIDVALUE >> 1
                                    If UIDVALUE = 0 Then
                                        ResaultV.UIDLength = count
                                        Exit For
                                    End If
                                Next
                            End If
                        Case 8
                            System.Array.Copy(inputReportBuffer, 7, ResaultV.ID, 0, 5)
                        Case 2
                            ' Type 2 only: byte 6 is the Mifare type, bytes 7..10 the four-byte
                            ' form, and bytes 11..20 fill all 10 bytes of ID.
                            ResaultV.MifareType = inputReportBuffer(6)
                            System.Array.Copy(inputReportBuffer, 7, ResaultV.IDConverted7to4, 0, 4)
                            System.Array.Copy(inputReportBuffer, 11, ResaultV.ID, 0, 10)
                    End Select
                End If
            End If

        Catch
            ' Any exception gives 100, including one thrown by the array copies.
            ResaultV.ErrorCode = 100
        End Try
        Return ResaultV
    End Function

    ''' <summary>
    ''' Procedure to read data from standart Mifare card.
    ''' Recnogizes Password of type A or B.
    ''' </summary>
    ''' <param name="KeyType">KeyType A=$A0;KeyType B=$A1</param>
    ''' <param name="key">Security Password</param>
    ''' <param name="Sector">Sector Adress</param>
    ''' <param name="block">Block Adress</param>
    ''' <returns>Resault structure with byes:
    ''' 1-Comand type;
    ''' 2-Report leanght;
    ''' 3-Comand;
    ''' 4-ResaultV(0 no error);
    ''' 5-Data Lehght;
    ''' 6-41-Data</returns>
    ''' <remarks></remarks>
    Public Function ReadMifareClassicBlock(KeyType As Byte, key() As Byte, Sector As Byte, block As Byte) As ReadBlockResault
        Dim ResaultV As New ReadBlockResault
        Try
            outputReportBuffer(1) = &H1
            outputReportBuffer(2) = &HF
            outputReportBuffer(3) = &H10
            outputReportBuffer(4) = 0
            outputReportBuffer(5) = KeyType
            ' key must hold at least 6 bytes. A shorter array or Nothing makes ConstrainedCopy
            ' throw, and the result is ErrorCode 100.
            System.Array.ConstrainedCopy(key, 0, outputReportBuffer, 6, 6)
            outputReportBuffer(12) = Sector
            outputReportBuffer(13) = block
            outputReportBuffer(14) = 0
            ' Length &HF: checksum of bytes 1..14, stored at index 15.
            outputReportBuffer(15) = CalcChecksum(outputReportBuffer(2) - 1, outputReportBuffer)

            CommunicationSuccess = False
            ReadAndWriteToDevice(True)

            lngEventTimer = Now.Ticks + lngEventWaitTime

            Do
                Thread.Sleep(0)
                Application.DoEvents()
            Loop Until CommunicationSuccess Or Now.Ticks > lngEventTimer

            If CommunicationSuccess Then
                If inputReportBuffer(2) > &H40 Then
                    ResaultV.ErrorCode = inputReportBuffer(2)
                Else
                    ResaultV.ErrorCode = 255
                    ResaultV.BlockData = New Byte(15) {}
                    ' The 16 block bytes start at reply byte 4.
                    System.Array.Copy(inputReportBuffer, 4, ResaultV.BlockData, 0, 16)
                End If
            End If

        Catch
            ResaultV.ErrorCode = 100
        End Try
        Return ResaultV
    End Function
    ''' <summary>
    ''' Read data with key from data base with special Access Type
    ''' </summary>
    ''' <param name="KeyType"></param>
    ''' <param name="AccessType"></param>
    ''' <param name="Sector"></param>
    ''' <param name="block"></param>
    ''' <returns>Resault structure with byes:
    ''' 1-Comand type;
    ''' 2-Report leanght;
    ''' 3-Comand;
    ''' 4-ResaultV(0 no error);
    ''' 5-Data Lehght;
    ''' 6-41-Data</returns>
    ''' <remarks></remarks>
    Public Function ReadMifareClassicBlockX(KeyType As Byte, AccessType As Byte, Sector As Byte, block As Byte) As ReadBlockResault
        Dim ResaultV As New ReadBlockResault
        Try
            outputReportBuffer(1) = &H1
            outputReportBuffer(2) = &HF
            outputReportBuffer(3) = &H10
            ' AccessType goes in byte 4, where ReadMifareClassicBlock sends 0. The key slot always
            ' carries DefaultPassword.
            outputReportBuffer(4) = AccessType
            outputReportBuffer(5) = KeyType
            System.Array.ConstrainedCopy(DefaultPassword, 0, outputReportBuffer, 6, 6)
            outputReportBuffer(12) = Sector
            outputReportBuffer(13) = block
            outputReportBuffer(14) = 0
            outputReportBuffer(15) = CalcChecksum(outputReportBuffer(2) - 1, outputReportBuffer)

            CommunicationSuccess = False
            ReadAndWriteToDevice(True)

            lngEventTimer = Now.Ticks + lngEventWaitTime

            Do
                Thread.Sleep(0)
                Application.DoEvents()
            Loop Until CommunicationSuccess Or Now.Ticks > lngEventTimer

            If CommunicationSuccess Then
                If inputReportBuffer(2) > &H40 Then
                    ResaultV.ErrorCode = inputReportBuffer(2)
                Else
                    ResaultV.ErrorCode = 255
                    ResaultV.BlockData = New Byte(15) {}
                    System.Array.Copy(inputReportBuffer, 4, ResaultV.BlockData, 0, 16)
                End If
            End If
        Catch
            ResaultV.ErrorCode = 100
        End Try
        Return ResaultV
    End Function
    ''' <summary>
    ''' Procedure to write data to  standart Mifare card.
    ''' Recnogizes Password of type A or B.
    ''' </summary>
    ''' <param name="KeyType">KeyType A=$A0;KeyType B=$A1</param>
    ''' <param name="key">Security Password</param>
    ''' <param name="Sector">Sector Adress</param>
    ''' <param name="block">Block Adress</param>
    ''' <param name="Data">16 Bytes Data array</param>
    ''' <returns>
    ''' 0-Communication error;
    ''' 100-Exception;
    ''' Else the answer of the device</returns>
    ''' <remarks></remarks>
    Public Function WriteMifareClassicBlock(KeyType As Byte, key() As Byte, Sector As Byte, block As Byte, Data() As Byte) As Integer
        Try
            outputReportBuffer(1) = &H1
            ' Length &H1F: the checksum at index 31 covers bytes 1..30, which include the 16 data
            ' bytes at 15..30.
            outputReportBuffer(2) = &H1F
            outputReportBuffer(3) = &H11
            outputReportBuffer(4) = 0
            outputReportBuffer(5) = KeyType
            System.Array.ConstrainedCopy(key, 0, outputReportBuffer, 6, 6)
            outputReportBuffer(12) = Sector
            outputReportBuffer(13) = block
            outputReportBuffer(14) = 0
            ' Data must hold at least 16 bytes; otherwise ConstrainedCopy throws and the function
            ' returns 100.
            System.Array.ConstrainedCopy(Data, 0, outputReportBuffer, 15, 16)
            outputReportBuffer(31) = CalcChecksum(outputReportBuffer(2) - 1, outputReportBuffer)

            CommunicationSuccess = False
            ReadAndWriteToDevice(True)

            lngEventTimer = Now.Ticks + lngEventWaitTime

            Do
                Thread.Sleep(0)
                Application.DoEvents()
            Loop Until CommunicationSuccess Or Now.Ticks > lngEventTimer

            If CommunicationSuccess Then
                ' The device's status byte is returned unchanged; 0 is returned only when no reply
                ' came within 2 s.
                Return inputReportBuffer(2)
            Else
                Return 0
            End If

        Catch
            Return 100
        End Try
    End Function
    ''' <summary>
    ''' Write data with key from data base with special Access Type
    ''' </summary>
    ''' <param name="KeyType"></param>
    ''' <param name="AccessType"></param>
    ''' <param name="Sector"></param>
    ''' <param name="block"></param>
    ''' <param name="Data"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function WriteMifareClassicBlockX(KeyType As Byte, AccessType As Byte, Sector As Byte, block As Byte, Data() As Byte) As Integer
        Try
            outputReportBuffer(1) = &H1
            outputReportBuffer(2) = &H1F
            outputReportBuffer(3) = &H11
            ' Same layout as WriteMifareClassicBlock, except AccessType goes in byte 4 and
            ' DefaultPassword goes in the key slot.
            outputReportBuffer(4) = AccessType
            outputReportBuffer(5) = KeyType
            System.Array.ConstrainedCopy(DefaultPassword, 0, outputReportBuffer, 6, 6)
            outputReportBuffer(12) = Sector
            outputReportBuffer(13) = block
            outputReportBuffer(14) = 0
            System.Array.ConstrainedCopy(Data, 0, outputReportBuffer, 15, 16)
            outputReportBuffer(31) = CalcChecksum(outputReportBuffer(2) - 1, outputReportBuffer)

            CommunicationSuccess = False
            ReadAndWriteToDevice(True)

            lngEventTimer = Now.Ticks + lngEventWaitTime

            Do
                Thread.Sleep(0)
                Application.DoEvents()
            Loop Until CommunicationSuccess Or Now.Ticks > lngEventTimer

            If CommunicationSuccess Then
                Return inputReportBuffer(2)
            Else
                Return 0
            End If

        Catch
            Return 100
        End Try
    End Function
    ''' <summary>
    ''' Special Access Type to write data, Passwords and freebyte to special sector
    ''' </summary>
    ''' <param name="KeyType">Type of security key(A or B) to acces the card</param>
    ''' <param name="AccessType">Fall or short control</param>
    ''' <param name="Sector">Sector to Modify</param>
    ''' <param name="NewKeyA">Security Key A</param>
    ''' <param name="NewKeyB">Security Key B</param>
    ''' <param name="AccessByte1"></param>
    ''' <param name="AccessByte2"></param>
    ''' <param name="AccessByte3"></param>
    ''' <param name="FreeByte"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function WriteMifareClassicPasswordX(KeyType As Byte, AccessType As Byte, Sector As Byte, NewKeyA As Byte, NewKeyB As Byte, AccessByte1 As Byte, AccessByte2 As Byte, AccessByte3 As Byte, FreeByte As Byte) As Integer
        Try
            outputReportBuffer(1) = &H1
            outputReportBuffer(2) = &H1F
            outputReportBuffer(3) = &H12
            outputReportBuffer(4) = AccessType
            outputReportBuffer(5) = KeyType
            System.Array.ConstrainedCopy(DefaultPassword, 0, outputReportBuffer, 6, 6)
            outputReportBuffer(12) = Sector

            outputReportBuffer(13) = NewKeyA
            outputReportBuffer(14) = NewKeyB
            outputReportBuffer(21) = AccessByte1
            outputReportBuffer(22) = AccessByte2
            outputReportBuffer(23) = AccessByte3
            outputReportBuffer(24) = FreeByte

            outputReportBuffer(31) = CalcChecksum(outputReportBuffer(2) - 1, outputReportBuffer)

            CommunicationSuccess = False
            ReadAndWriteToDevice(True)

            lngEventTimer = Now.Ticks + lngEventWaitTime

            Do
                Thread.Sleep(0)
                Application.DoEvents()
            Loop Until CommunicationSuccess Or Now.Ticks > lngEventTimer

            If CommunicationSuccess Then
                Return inputReportBuffer(2)
            Else
                Return 0
            End If

        Catch
            Return 100
        End Try
    End Function
    Public Function WriteMifareClassicPassword(KeyType As Byte, OldPassword() As Byte, Sector As Byte, NewKeyA() As Byte, NewKeyB() As Byte, AccessByte1 As Byte, AccessByte2 As Byte, AccessByte3 As Byte, FreeByte As Byte) As Integer
        Try
            outputReportBuffer(1) = &H1
            outputReportBuffer(2) = &H1F
            outputReportBuffer(3) = &H12
            outputReportBuffer(4) = 0
            outputReportBuffer(5) = KeyType
            ' Layout: old key at 6..11, sector at 12, new key A at 15..20, three access bytes at
            ' 21..23, free byte at 24, new key B at 25..30. This follows the Mifare Classic sector
            ' trailer order.
            System.Array.ConstrainedCopy(OldPassword, 0, outputReportBuffer, 6, 6)
            outputReportBuffer(12) = Sector
            outputReportBuffer(13) = 0
            outputReportBuffer(14) = 0
            ' NewKeyA and NewKeyB must each hold at least 6 bytes, or the call returns 100.
            System.Array.ConstrainedCopy(NewKeyA, 0, outputReportBuffer, 15, 6)
            outputReportBuffer(21) = AccessByte1
            outputReportBuffer(22) = AccessByte2
            outputReportBuffer(23) = AccessByte3
            outputReportBuffer(24) = FreeByte
            System.Array.ConstrainedCopy(NewKeyB, 0, outputReportBuffer, 25, 6)
            outputReportBuffer(31) = CalcChecksum(outputReportBuffer(2) - 1, outputReportBuffer)

            CommunicationSuccess = False
            ReadAndWriteToDevice(True)

            lngEventTimer = Now.Ticks + lngEventWaitTime

            Do
                Thread.Sleep(0)
                Application.DoEvents()
            Loop Until CommunicationSuccess Or Now.Ticks > lngEventTimer

            If CommunicationSuccess Then
                Return inputReportBuffer(2)
            Else
                Return 0
            End If

        Catch
            Return 100
        End Try
    End Function
#End Region

#Region "FINGER PRINT CARD"
    ''' <summary>
    ''' Procedure to read template of finger.
    ''' Gets full finger data from finger scanner.
    ''' </summary>
    ''' <returns>
    ''' Template==Array of 384 Bytes(8x48 bytes to scan the finger) containig template of current finger,
    '''  that is scan from the digital scaner to be used in future for finger comparision.
    ''' Every of 8 blocks have leangth of 48 bytes,that can be send to card
    '''</returns>
    ''' <remarks>Procedura wich need to finish up to 30 seconds</remarks>
    Public Function GetFingerTemlate() As FingerData
        Dim ResaultV As New FingerData
        ResaultV.ErrorCode = 0
        Try
            gintUSBWaitTime = 31000 'Wait for complite function time is 31 seconds
            outputReportBuffer(1) = &H1
            outputReportBuffer(2) = &H6
            outputReportBuffer(3) = &H20 'Get Template from digital scanner
            outputReportBuffer(4) = 0
            outputReportBuffer(5) = 0
            outputReportBuffer(6) = CalcChecksum(outputReportBuffer(2) - 1, outputReportBuffer)

            'Send and return are send and respond from software driver for k123
            CommunicationSuccess = False
            'ReadAndWriteToDevice is virtual comunicator between card and program over Driver
            ReadAndWriteToDevice(True)
            ' The first reply gets only the 2 s default wait; the 31 s deadline is set only after
            ' an &HB4 reply.
            lngEventTimer = Now.Ticks + lngEventWaitTime
            Do
                Thread.Sleep(0)
                Application.DoEvents()
            Loop Until CommunicationSuccess Or Now.Ticks > lngEventTimer

            'Needd work is 8x48 bytes
            ResaultV.Template = New Byte(MAX_TEMPLATE_SIZE - 1) {}

            ' Ends when a wait times out, when block 7 arrives, or on any unexpected reply. A
            ' timeout leaves ErrorCode at 0 and Template holding only the blocks received so far.
            While CommunicationSuccess
                'resset flag for next comand
                CommunicationSuccess = False
                Select Case inputReportBuffer(2)
                    ' &HB4 is an interim reply. No request is re-sent; only another read is
                    ' posted, and the deadline moves to 31 s.
                    Case &HB4
                        gintUSBWaitTime = 31000
                        'read comand
                        ReadAndWriteToDevice(False)
                        lngEventTimer = Now.Ticks + 31 * glngSekundaTick
                    ' Block n from reply byte 5 is copied to Template offset n*48, e.g. block 7
                    ' fills 336..383. A block number above 7 overruns the 384 bytes and ends with
                    ' 100. An &H36 reply whose byte 3 is not &H20 sends nothing, so the wait below
                    ' times out.
                    Case &H36 'read template response
                        'If 4th report byte is 32, 
                        ' this is the response to the 0x20: enroll finger command
                        If inputReportBuffer(3) = &H20 Then
                            'copy received data to template array
                            '48 bytes for every block
                            System.Array.ConstrainedCopy(inputReportBuffer, 6,
                                                         ResaultV.Template, inputReportBuffer(5) * 48, 48)
                            ' Quality and TemplateType are overwritten by every block, so the
                            ' values from the last block are returned.
                            ResaultV.Quality = inputReportBuffer(4)
                            If ResaultV.Quality = 201 Then
                                ResaultV.TemplateType = 201
                            Else
                                ResaultV.TemplateType = 100
                            End If

                            'Block number is byte 5
                            'There are 8  blocks in all
                            If inputReportBuffer(5) < 7 Then
                                'still more blocks to retrieve
                                'send command to get the next block
                                outputReportBuffer(1) = &H1
                                outputReportBuffer(2) = &H6
                                outputReportBuffer(3) = &H20
                                outputReportBuffer(4) = 0
                                ' The next request follows the block number the device reported,
                                ' e.g. a reply for block 3 requests block 4.
                                outputReportBuffer(5) = CByte(inputReportBuffer(5) + 1)
                                outputReportBuffer(6) = CalcChecksum(outputReportBuffer(2) - 1, outputReportBuffer)


                                'Send and return are send and respond from software driver for k123
                                'ReadAndWriteToDevice is virtual comunicator between card and program over Driver
                                ReadAndWriteToDevice(True)

                                lngEventTimer = Now.Ticks + lngEventWaitTime
                            Else
                                ' 255 only after block 7, i.e. all 8 x 48 = 384 bytes have
                                ' arrived.
                                ResaultV.ErrorCode = 255
                                Exit While
                            End If
                        End If
                    Case Else
                        ' The unexpected reply byte 2 is returned as the error code.
                        ResaultV.ErrorCode = inputReportBuffer(2)
                        Exit While
                End Select
                ' CommunicationSuccess was cleared at the top of the loop before the next request,
                ' so only a new reply ends this wait.
                Do
                    Thread.Sleep(0)
                    Application.DoEvents()
                Loop Until CommunicationSuccess Or Now.Ticks > lngEventTimer
            End While
        Catch
            ResaultV.ErrorCode = 100
        End Try
        Return ResaultV
    End Function
    ''' <summary>Sending FingerTemplate from Database to fingerprint card</summary>
    ''' <param name="FingerNumber">1-10 finger number</param>
    ''' <param name="Template">Template (384 bytes of true template data)</param>
    ''' <returns>
    '''       255        all blocks written
    '''       0          Communication Error
    '''       100        Exception
    '''  Else the answer of the device for the failed block
    ''' </returns>
    Public Function WriteFingerTemplateToCard(ByVal FingerNumber As Byte, ByVal Template() As Byte) As Integer
        Try
            Dim blockCounter As Byte
            'send template to module
            For blockCounter = 0 To 7
                outputReportBuffer(1) = &H1
                ' Length &H36 = 54: the checksum at index 54 covers bytes 1..53.
                outputReportBuffer(2) = &H36
                outputReportBuffer(3) = &H9 'send template command
                outputReportBuffer(4) = FingerNumber
                outputReportBuffer(5) = blockCounter
                System.Array.ConstrainedCopy(Template, 48 * blockCounter, outputReportBuffer, 6, 48)
                outputReportBuffer(54) = CalcChecksum(outputReportBuffer(2) - 1, outputReportBuffer)

                'Send command to module
                CommunicationSuccess = False
                ReadAndWriteToDevice(True)
                lngEventTimer = Now.Ticks + lngEventWaitTime

                'Wait for reply from module
                Do
                    Thread.Sleep(0)
                    Application.DoEvents()
                Loop Until CommunicationSuccess Or Now.Ticks > lngEventTimer

                ' Stops at the first failed block. Blocks already sent stay on the card and are
                ' not rewritten.
                If Not CommunicationSuccess Then
                    Return 0
                ElseIf inputReportBuffer(2) <> 255 Then
                    'each block send should return success
                    'unless there was an error
                    Return inputReportBuffer(2)
                End If
            Next

        Catch
            Return 100
        End Try
        Return 255
    End Function
    ''' <summary>Read finger template from fingerprint card.
    ''' ReadFingerFromCard Function
    ''' </summary>
    ''' <param name="FingerNumber">1-10 finger number</param>
    ''' <returns>     Type=FingerData
    '''         FingerData=Template as 384 bytes
    '''         Errorcode   255 all blocks read
    '''                     0 communication error
    '''                     100 exception
    '''                     else the answer of the device
    '''                  </returns>
    Public Function ReadFingerFromCard(FingerNumber As Byte) As FingerData
        Dim ResaultV As New FingerData
        ResaultV.ErrorCode = 0
        Try
            Dim BlockCounter As Byte
            ResaultV.Template = New Byte(MAX_TEMPLATE_SIZE - 1) {}
            ' Bytes 1..4 are set once; each pass changes only the block number and the checksum.
            outputReportBuffer(1) = &H1
            outputReportBuffer(2) = &H6  'leanght of data
            outputReportBuffer(3) = &HA  'read template
            outputReportBuffer(4) = FingerNumber  'getting finger template from card
            For BlockCounter = 0 To 7
                outputReportBuffer(5) = BlockCounter
                ' For finger 1, block 0: 1+6+&HA+1+0 = 18 = &H12.
                outputReportBuffer(6) = CalcChecksum(outputReportBuffer(2) - 1, outputReportBuffer)

                CommunicationSuccess = False
                ReadAndWriteToDevice(True)
                lngEventTimer = Now.Ticks + lngEventWaitTime

                Do
                    Thread.Sleep(0)
                    Application.DoEvents()
                Loop Until CommunicationSuccess Or Now.Ticks > lngEventTimer

                ' A timeout leaves ErrorCode at 0 and Template holding only the blocks read so
                ' far.
                If Not CommunicationSuccess Then
                    'Exit if there abd error in resived data
                    Exit For
                ElseIf inputReportBuffer(2) <> &H36 Or BlockCounter <> inputReportBuffer(5) Then
                    'Return if the is other answer than primat
                    '0x36 -write
                    ResaultV.ErrorCode = inputReportBuffer(2)
                    Exit For
                Else
                    System.Array.ConstrainedCopy(inputReportBuffer, 6, ResaultV.Template, BlockCounter * 48, 48)
                    ' 255 is set only once all 8 blocks have been read in order.
                    If BlockCounter = 7 Then
                        'last block retieved
                        ResaultV.ErrorCode = 255
                    End If
                End If
            Next
        Catch
            ResaultV.ErrorCode = 100
        End Try
        Return ResaultV
    End Function
    ''' <summary>
    ''' Delete fingerdata from the card
    ''' </summary>
    ''' <param name="FingerNumber">Finger number to delete (Byte number 4)</param>
    ''' <returns>
    '''    The answer of the device
    '''   Communication problem
    '''       0          Communication error
    '''       100        Exception
    ''' </returns>
    Public Function DeleteFingerData(ByVal FingerNumber As Byte) As Integer
        Try
            outputReportBuffer(1) = &H1
            ' Length 5: checksum of bytes 1..4, stored at index 5.
            outputReportBuffer(2) = &H5
            outputReportBuffer(3) = &HD 'delete template command
            outputReportBuffer(4) = FingerNumber
            outputReportBuffer(5) = CalcChecksum(outputReportBuffer(2) - 1, outputReportBuffer)

            CommunicationSuccess = False
            ReadAndWriteToDevice(True)
            lngEventTimer = Now.Ticks + lngEventWaitTime

            Do
                Thread.Sleep(0)
                Application.DoEvents()
            Loop Until CommunicationSuccess Or Now.Ticks > lngEventTimer

            If Not CommunicationSuccess Then
                Return 0
            Else
                Return inputReportBuffer(2)
            End If
        Catch
            Return 100
        End Try
    End Function
    ''' <summary>
    ''' Delete current locked on card,required master reset password 
    ''' </summary>
    ''' <returns>
    '''    The answer of the device
    '''   Communication problem
    '''       0          Communication error
    '''       100        Exception
    ''' </returns>
    ''' <remarks></remarks>
    Public Function UninstallFingerprintFromCard() As Integer
        Try
            ' Byte 1 is &HED here instead of &H1, and it is still included in the checksum of
            ' bytes 1..11.
            outputReportBuffer(1) = &HED
            outputReportBuffer(2) = &HC
            outputReportBuffer(3) = &HE
            outputReportBuffer(4) = 1
            outputReportBuffer(5) = &H60
            outputReportBuffer(6) = &HFF
            outputReportBuffer(7) = &HFF
            outputReportBuffer(8) = &HFF
            outputReportBuffer(9) = &HFF
            outputReportBuffer(10) = &HFF
            outputReportBuffer(11) = &HFF
            outputReportBuffer(12) = CalcChecksum(outputReportBuffer(2) - 1, outputReportBuffer)
            CommunicationSuccess = False
            gintUSBWaitTime = 20000
            ReadAndWriteToDevice(True)
            ' Waits 21 s instead of the 2 s default.
            lngEventTimer = Now.Ticks + 21 * glngSekundaTick
            Do
                Thread.Sleep(0)
                Application.DoEvents()
            Loop Until CommunicationSuccess Or Now.Ticks > lngEventTimer

            If Not CommunicationSuccess Then
                Return 0
            Else
                Return inputReportBuffer(2)
            End If
        Catch
            Return 100
        End Try
    End Function
    ''' <summary>
    ''' Procedure for finger scanner comparing.
    ''' Recives two templates and compare.
    ''' </summary>
    ''' <param name="Template1">Template readed from database</param>
    ''' <param name="Template2">Scaned template from scaner</param>
    ''' <param name="SecurityLevel">
    ''' Not used; the SecurityLevel property of the reader applies.
    ''' </param>
    ''' <returns></returns>
    Public Function CompareTemplates(Template1() As Byte, Template2() As Byte, SecurityLevel As Integer) As MatchResault
        Dim ResaultV As New MatchResault
        Try
            Dim Status As Suprema.UFM_STATUS, Match As Boolean
            ' Both template sizes are fixed at 384, so callers must pass templates in that full
            ' 384-byte form.
            Status = Matcher.Verify(Template1, MAX_TEMPLATE_SIZE, Template2, MAX_TEMPLATE_SIZE, Match)
            ' The matcher's status value is returned as is; 1 is used only when an exception is
            ' caught here.
            ResaultV.ErrorCode = Status
            ResaultV.Match = Match
        Catch
            ResaultV.ErrorCode = 1
        End Try
        Return ResaultV
    End Function
    ''' <summary>
    ''' Massive version of find match. We compare one template to a set of template and find restimate of the best match.
    ''' Do not forget procedure is finger dependent.
    ''' </summary>
    ''' <param name="Template1">Finger to compare</param>
    ''' <param name="Template2Array">Array of template</param>
    ''' <param name="Timeout">Timeout is maximum time that procedure wait for end of compare.
    ''' If timeout is set to 0 the server select his own timeout.</param>
    ''' <returns>
    ''' Double structer vith informatin: 
    ''' ErrorCode
    '''  status returned by the matcher, 1 on exception
    ''' MatchIndex
    ''' Index of the best fit result
    ''' </returns>
    Public Function FindMatch(Template1() As Byte, Template2Array As Byte()(), Timeout As Integer) As FindMatchResault
        Dim ResaultV As New FindMatchResault
        Try
            Dim Status As Suprema.UFM_STATUS, Index As Integer
            Dim TemplateCount As Integer
            ' Count is the LINQ extension on the jagged array. Nothing throws, and the result is
            ' ErrorCode 1.
            TemplateCount = Template2Array.Count
            ' An empty array gives upper bound -1, i.e. a zero-length size array, and 0 is passed
            ' as the count.
            Dim TemplateSizes(TemplateCount - 1) As Integer
            For count As Integer = 0 To TemplateCount - 1
                TemplateSizes(count) = MAX_TEMPLATE_SIZE
            Next
            Status = Matcher.Identify(Template1, MAX_TEMPLATE_SIZE,
                                          Template2Array, TemplateSizes, TemplateCount, Timeout, Index)
            ResaultV.ErrorCode = Status
            ResaultV.MatchIndex = Index
        Catch
            ResaultV.ErrorCode = 1
        End Try
        Return ResaultV
    End Function
#End Region

    ''' <summary>
    ''' Procedure for checksum calculations
    ''' </summary>
    ''' <param name="intSize">Array size</param>
    ''' <param name="arrByte">Array of bytes</param>
    ''' <returns>Checksum---Low byte of the sum</returns>
    ''' <remarks></remarks>
    Function CalcChecksum(ByVal intSize As Integer, ByVal arrByte() As Byte) As Byte
        ' Bytes 1..intSize are summed, so byte 0 (the report ID) is excluded. The largest request
        ' length used, &H36, gives at most 53 * 255 = 13,515, which fits a UShort.
        Dim intSummChecksum As UShort
        Dim indexCount As Integer
        intSummChecksum = 0  'bring summ of checcksum to nule
        'sum bytes form 1 to inputsize
        For indexCount = 1 To intSize
            ' Only the low byte is kept, e.g. a sum of 300 returns &H2C.
            intSummChecksum = intSummChecksum + arrByte(indexCount)
        Next
        'return low byte
        Return CByte(intSummChecksum And &HFF)
    End Function

#Region "Code 138 auto drevize finding"
    Private Function fnGetProductCode() As Integer
        Try
            outputReportBuffer(1) = &H1
            ' Length 4 covers bytes 1..4; no checksum byte is written for this request.
            outputReportBuffer(2) = &H4 'lehgth of value
            outputReportBuffer(3) = &H1 'Number of commad that return all product information 
            outputReportBuffer(4) = &H6
            CommunicationSuccess = False
            ReadAndWriteToDevice(True)
            lngEventTimer = Now.Ticks + lngEventWaitTime

            'ReadAndWriteToDevice is virtual comunicator between card and program over Driver
            Do
                Thread.Sleep(0)
                Application.DoEvents()
            Loop Until CommunicationSuccess Or Now.Ticks > lngEventTimer

            If CommunicationSuccess Then
                'if reading is done
                'If communication successfull and card said Success
                If inputReportBuffer(3) = 1 Then
                    'inputReportBuffer 4 Buffer is product ID(ex.138)
                    _AttachedDeviceVersion = inputReportBuffer(5).ToString & "." & inputReportBuffer(6).ToString
                    Return inputReportBuffer(4)
                End If
            End If
        Catch
            Return READER_ID.NA
        End Try
        ' 255 covers no reply, an exception and any other reply, and FindTheHid treats all of them
        ' as no reader.
        Return READER_ID.NA
    End Function
#End Region

#Region "HID_CODE"
    ''' <summary>
    ''' Finds the first HID whith VID=&H4D8 PID=&HF997
    ''' </summary>
    ''' <returns>
    '''    255-Not found
    '''    Other-Product code of the device</returns>
    ''' <remarks></remarks>
    Private Function FindTheHid() As Integer
        ' ***
        ' API function: HidD_GetAttributes      

        ' Purpose:          Retrieves a HIDD_ATTRIBUTES structure containing the Vendor ID,
        '                   Product ID, and Product Version Number for a device.
        '                   Use this function to determine if the HID is the device you want.

        ' Accepts:          A handle to the device.

        ' Returns:          True on success, False on failure.
        ' ***

        ' API function: HidD_GetHidGuid

        ' Purpose:          Retrieves the interface class GUID for the HID class.

        ' Accepts:          A System.Guid object for storing the GUID.
        ' ***

        Dim DeviceDetailData As String
        Dim deviceFound As Boolean
        ' At most 128 device paths are examined.
        Dim Devices(127) As String
        Dim hidGuid As Guid
        Dim Index As Integer
        Dim Result As Boolean

        Dim ProductID As Integer = 63895 'Product ID (&HF997)
        Dim VendorID As Integer = 1240  'Vendor ID (&H4D8)

        Try
            ' Reset first, so any exit before a successful product-code query reports 255. The
            ' handles and notification of an earlier search are closed before new ones are opened.
            _AttachedDevice = READER_ID.NA
            myDeviceDetected = False
            If hidHandle IsNot Nothing Then If Not hidHandle.IsInvalid Then hidHandle.Close()
            If readHandle IsNot Nothing Then If Not readHandle.IsInvalid Then readHandle.Close()
            If writeHandle IsNot Nothing Then If Not writeHandle.IsInvalid Then writeHandle.Close()
            MyDeviceManagement.StopReceivingDeviceNotifications(deviceNotificationHandle)
            Call modHid.HidD_GetHidGuid(hidGuid)
            deviceFound = MyDeviceManagement.FindDeviceFromGuid(hidGuid, Devices)
            If deviceFound = True Then
                Index = 0
                Do
                    DeviceDetailData = Devices(Index)

                    ' Access 0 requests neither read nor write rights, which is enough for
                    ' HidD_GetAttributes.
                    hidHandle = HID_FileIO.SafeNativeMethods.CreateFile _
                        (DeviceDetailData, _
                        0, _
                        FILE_SHARE_READ Or FILE_SHARE_WRITE, _
                        IntPtr.Zero, _
                        OPEN_EXISTING, _
                        0, _
                        0)

                    'if the handle is valid, try to get the attributes.
                    If Not (hidHandle.IsInvalid) Then
                        ' HIDD_ATTRIBUTES.Size must be set before calling HidD_GetAttributes.
                        hidUSBCSN.DeviceAttributes.Size = Marshal.SizeOf(hidUSBCSN.DeviceAttributes)
                        Result = modHid.HidD_GetAttributes(hidHandle, hidUSBCSN.DeviceAttributes)
                        If (Result = True) Then
                            If hidUSBCSN.DeviceAttributes.VendorID = VendorID And hidUSBCSN.DeviceAttributes.ProductID = ProductID Then
                                myDeviceDetected = True
                                myDevicePathName = DeviceDetailData
                            Else
                                'It's not a match, so close the handle.
                                hidHandle.Close()
                            End If
                        Else
                            'There was a problem in retrieving the information.
                            hidHandle.Close()
                        End If
                    End If

                    ' The loop stops at the first match, and hidHandle stays open for that device.
                    ' It is used later to flush reports and to post reads.
                    Index = Index + 1
                Loop Until (myDeviceDetected = True Or Index = Devices.Length)
            End If

            'If the device was detected, register for device notifications.

            If (myDeviceDetected = True) Then
                ' Notifications go to this form's window and arrive in WndProc.
                Result = MyDeviceManagement.RegisterForDeviceNotifications _
                    (myDevicePathName, _
                    Me.Handle, _
                    hidGuid, _
                    deviceNotificationHandle)

                'Get the device capabilities.
                hidUSBCSN.Capabilities = hidUSBCSN.GetDeviceCapabilities(hidHandle)

                If (Result = True) Then
                    hidUsage = hidUSBCSN.GetHidUsage(hidUSBCSN.Capabilities)

                    'Get a handle to the device for the overlapped ReadFiles.

                    readHandle = HID_FileIO.SafeNativeMethods.CreateFile _
                        (myDevicePathName, _
                        GENERIC_READ, _
                        FILE_SHARE_READ Or FILE_SHARE_WRITE, _
                        IntPtr.Zero, _
                        OPEN_EXISTING, _
                        FILE_FLAG_OVERLAPPED, _
                        0)

                    ' When the read handle can't be opened, no write handle is opened either.
                    If (readHandle.IsInvalid) Then
                        exclusiveAccess = True
                    Else
                        'Get a handle for writing Output reports.
                        writeHandle = HID_FileIO.SafeNativeMethods.CreateFile _
                            (myDevicePathName, _
                            GENERIC_WRITE, _
                            FILE_SHARE_READ Or FILE_SHARE_WRITE, _
                            IntPtr.Zero, _
                            OPEN_EXISTING, _
                            0, _
                            0)
                        'flush any waiting reports in the input buffer. (may be open from previous instance)
                        hidUSBCSN.FlushQueue(readHandle)
                    End If
                End If

                ' Runs whenever a matching device was found, even if notification registration
                ' failed. A reader that doesn't answer still yields 255, so the timer keeps
                ' searching.
                _AttachedDevice = fnGetProductCode()
            End If

        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod.Name + ex.Message)
        End Try
        Return _AttachedDevice
    End Function

    ''' <summary>
    ''' Overrides WndProc to enable checking for, and handling WM_DEVICECHANGE messages.
    ''' </summary>
    ''' <param name="m">a Windows Message</param>
    ''' <remarks></remarks>
    Protected Overrides Sub WndProc(ByRef m As Message)
        Try
            ' The WM_DEVICECHANGE message can notify your window of any hardware
            ' configuration changes--a device has been added to or removed from the system.
            If m.Msg = WM_DEVICECHANGE Then
                ' Handled before MyBase.WndProc passes the message on.
                OnDeviceChange(m)
            End If
            MyBase.WndProc(m)
        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod.Name + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Called in response to a change in device status. 
    ''' If our device has been removed, set myDeviceDetected
    ''' to false to signal FindTheHid() to look for it.
    ''' </summary>
    ''' <param name="m">a Windows Message</param>
    ''' <remarks></remarks>
    Friend Sub OnDeviceChange(ByVal m As Message)
        Try
            ' Only removals are handled here; a newly plugged-in reader is found by the timer poll
            ' every 3000 ms.
            If (m.WParam.ToInt32 = DBT_DEVICEREMOVECOMPLETE) Then
                If MyDeviceManagement.DeviceNameMatch(m, myDevicePathName) Then
                    myDeviceDetected = False
                    'Close the handles so I can get them again later in FindTheHID().
                    If hidHandle IsNot Nothing Then If Not hidHandle.IsInvalid Then hidHandle.Close()
                    If readHandle IsNot Nothing Then If Not readHandle.IsInvalid Then readHandle.Close()
                    If writeHandle IsNot Nothing Then If Not writeHandle.IsInvalid Then writeHandle.Close()
                    MyDeviceManagement.StopReceivingDeviceNotifications(deviceNotificationHandle)
                    _AttachedDevice = READER_ID.NA
                    _AttachedDeviceVersion = ""
                    ' 255 and "" tell listeners that the reader is gone.
                    RaiseEvent USBEvent(Me, New USBEventArgs(READER_ID.NA, ""))
                    ' Restarts polling so that the reader is found again when it is plugged back
                    ' in.
                    tmrFindHid.Enabled = True
                End If
            End If
        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod.Name + ex.Message)
        End Try
    End Sub

    '''<summary>
    ''' writes an output report to the device.
    ''' </summary>
    ''' <param name="blnWrite">true for wrte mod, false for read mod</param> 
    Private Sub ReadAndWriteToDevice(ByVal blnWrite As Boolean)
        'The host initiates Input and Output reports.
        'The device initiates Feature reports, but the host initiates requests to get non-data
        'fields of embedded data event objects.

        'Exchange Input and Output reports with the device.

        Try
            'Don't attempt to exchange reports if valid handles aren't available 
            '(as with a mouse or keyboard under Windows 2000/XP).
            If (myDeviceDetected = False) Then
                ' With no reader present, a full search runs here. If it still finds nothing, no
                ' request is sent and the caller's wait runs out its deadline. The search sends its
                ' own product-code request, so the caller's request and a cleared flag are put back.
                Dim request() As Byte = CType(outputReportBuffer.Clone(), Byte())
                myDeviceDetected = (FindTheHid() <> READER_ID.NA)
                outputReportBuffer = request
                CommunicationSuccess = False
            End If
            ' Test for a valid device handle-
            If myDeviceDetected Then
                ' Retrieve an Input report from the device.
                ExchangeInputAndOutputReports(blnWrite)
            End If

        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod.Name + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The signature must match modHid.InputReportViaInterruptTransfer.Read, because AddressOf
    ''' binds the delegate to it.
    ''' </summary>
    Private Delegate Sub ReadInputReportDelegate( _
    ByVal hidHandle As SafeFileHandle, _
    ByVal readHandle As SafeFileHandle, _
    ByVal writeHandle As SafeFileHandle, _
    ByRef myDeviceDetected As Boolean, _
    ByRef readBuffer() As Byte, _
    ByRef success As Boolean)

    Private Sub ExchangeInputAndOutputReports(ByVal blnWrite As Boolean)
        Try

            Dim success As Boolean = False

            'Don't attempt to exchange reports if valid handles aren't available

            If Not (readHandle.IsInvalid) And Not writeHandle.IsInvalid Then

                'Flush any waiting reports in the input buffer.
                hidUSBCSN.FlushQueue(hidHandle)

                '
                'Read an Input report.
                '

                ' Create inputReportBuffer as an asynchronous delegate that will be used to
                ' read an Input report. Specify GetInputReportData as the routine
                ' that's called when the asynchronous read returns.

                'Test the OutputReportViaInterruptTransfer.

                If (blnWrite = True) Then

                    'Create an OutputReport for sending Output reports via interrupt transfers.

                    Dim MyOutputReport As New modHid.OutputReportViaInterruptTransfer

                    'Write an output report.

                    success = MyOutputReport.Write _
                        (outputReportBuffer, _
                        writeHandle)
                End If
                'Create an InputReport for receiving Input reports via interrupt transfers.

                success = False
                Dim MyInputReport As New modHid.InputReportViaInterruptTransfer
                ' ByRef arguments given to BeginInvoke are written back only through EndInvoke in
                ' GetInputReportData.
                Dim MyAsyncDelegate As New ReadInputReportDelegate(AddressOf MyInputReport.Read)
                'BeginInvoke call to start processing BeginRead... callbacks will give you results.
                Dim ar As IAsyncResult = MyAsyncDelegate.BeginInvoke _
                 (hidHandle, _
                  readHandle, _
                  writeHandle, _
                  myDeviceDetected, _
                  inputReportBuffer, _
                  success, _
                  New AsyncCallback(AddressOf GetInputReportData), _
                  MyAsyncDelegate)
                'sets MyDeviceDetected = False if an exception was thrown. 
                '   is set to False in ReadInputReportCallBack() called by .NET when 
                'BeginRead completes, times out or is canceled.
            End If

        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod.Name + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread when the posted read finishes; it updates inputReportBuffer,
    ''' myDeviceDetected and CommunicationSuccess.
    ''' </summary>
    Private Sub GetInputReportData(ByVal ar As IAsyncResult)
        'Retrieve the Input report from the asynchronous call
        Dim success As Boolean
        Try
            ' AsyncState is the delegate passed as the last BeginInvoke argument; EndInvoke must
            ' be called on that same delegate.
            Dim MyInputReportDelegate As ReadInputReportDelegate = CType(ar.AsyncState, ReadInputReportDelegate)
            MyInputReportDelegate.EndInvoke(myDeviceDetected, _
                inputReportBuffer, _
                success, _
                ar)

            If (ar.IsCompleted And success = True) Then
                ' This only ever sets the flag to True; clearing it before the next command is
                ' left to the callers.
                CommunicationSuccess = True
            End If

        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod.Name + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Try to find yhe required HID in interval of three seconds.
    ''' If find it rais event USBEvent with informaiton in argument USBEventArgs
    ''' While the device is not found the timer stays enabled, so next interval ticks 
    ''' of timer will find new Live HID
    ''' </summary>
    Private Sub tmrFindHid_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrFindHid.Tick
        ' The timer is disabled first, because FindTheHid can wait up to 2 s while pumping
        ' messages, and another tick could otherwise start a second search.
        tmrFindHid.Enabled = False
        Try
            ' The timer stays enabled only while no reader is found (255).
            tmrFindHid.Enabled = (FindTheHid() = READER_ID.NA)
            If tmrFindHid.Enabled = False Then RaiseEvent USBEvent(Me, New USBEventArgs(_AttachedDevice, _AttachedDeviceVersion))
        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod.Name + ex.Message)
        End Try
    End Sub
#End Region
End Class
