Option Strict On

''' <summary>
''' Passed with Reader.USBEvent: the product code of the reader that was found (255 when it was
''' removed) and its version ("major.minor", or "" after a removal).
''' </summary>
Public Class USBEventArgs
    Inherits EventArgs

    Public ReadOnly device As Integer
    Public ReadOnly version As String

    Public Sub New(device As Integer, version As String)
        Me.device = device
        Me.version = version
    End Sub
End Class

''' <summary>
''' Result types, product codes, the USB read timeout and the Win32 constants used by Reader.
''' A class (not a module), so that its members do not become unqualified names in every file
''' that imports DesktopReader.
''' </summary>
Public Class ConstantsUSB

    ''' <summary>Product codes answered by the reader to the product-info request (&amp;H01).</summary>
    Public Enum READER_ID
        Reserved60 = 60
        ''' <summary>Card and fingerprint reader; the only one that BELLETIX enrolls fingers with.</summary>
        B100ProxHID = 138
        BIOProxHID = 139
        ProxE = 140
        ''' <summary>No reader attached.</summary>
        NA = 255
    End Enum

    ''' <summary>
    ''' Timeout in milliseconds of one read of an input report. Reader raises it to 31000 for a
    ''' finger enroll and to 20000 for an uninstall, and never lowers it again.
    ''' </summary>
    Public Shared gintUSBWaitTime As Integer = 2000

    ''' <summary>ErrorCode: 255 success, 0 no reply, 100 exception, otherwise the device's code.</summary>
    Public Class FingerData
        Public ErrorCode As Integer
        ''' <summary>384 bytes: 8 blocks of 48.</summary>
        Public Template As Byte()
        Public Quality As Integer
        Public TemplateType As Integer
    End Class

    Public Class ReadIDResault
        Public ErrorCode As Integer
        Public CardType As Integer
        Public MifareType As Integer
        ''' <summary>Number of bits of the ID.</summary>
        Public UIDLength As Integer
        Public ID As Byte()
        Public IDConverted7to4 As Byte()
        ''' <summary>The 5 raw bytes of an HID card (type 4).</summary>
        Public FullHIDData As Byte()
    End Class

    Public Class ReadBlockResault
        Public ErrorCode As Integer
        Public BlockData As Byte()
    End Class

    ''' <summary>ErrorCode is the matcher's status (0 = OK), or 1 for an exception.</summary>
    Public Class MatchResault
        Public ErrorCode As Integer
        Public Match As Boolean
    End Class

    ''' <summary>MatchIndex is -1 when no template matched.</summary>
    Public Class FindMatchResault
        Public ErrorCode As Integer
        Public MatchIndex As Integer
    End Class

    Public Const FILE_SHARE_READ As Integer = 1
    Public Const FILE_SHARE_WRITE As Integer = 2
    Public Const OPEN_EXISTING As Integer = 3
    Public Const GENERIC_READ As Integer = &H80000000
    Public Const GENERIC_WRITE As Integer = &H40000000
    Public Const FILE_FLAG_OVERLAPPED As Integer = &H40000000
    Public Const WM_DEVICECHANGE As Integer = &H219
    Public Const DBT_DEVICEREMOVECOMPLETE As Integer = &H8004
End Class
