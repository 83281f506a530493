''' <summary>
''' Holds the enumerations, lookup tables and fixed limits shared across the program, mostly
''' byte-valued. Several translated string arrays are laid out so that an enum value can serve
''' directly as an index, with placeholder entries filling slots the enum does not use. The
''' name/value lists pair a display text, often localized, with a byte code, and reserve 0 for a
''' disabled choice outside the matching enum. Fields are initialized in declaration order, so any
''' field whose initializer reads another must stay below it.
''' </summary>
Module modConstants
    ''' <summary>
    ''' Values run upward by one from Access = 1, so AccessGrantedNoRelayAssigned is 24; inserting a
    ''' member shifts every later code and breaks its pairing with EventsTranslated.
    ''' </summary>
    Friend Enum EventCodes As Byte
        Access = 1
        AutoOpen
        PushButton
        Power
        Time_Changed
        AutoClose
        Blocked_30_Second
        Added_User
        Deleted_User
        Settings_Changed
        Reser_To_Default
        App_Login
        App_Logout
        Error_Occured
        All_Events_Deleted
        WinterTimeStart
        SummerTimeStart
        AccessGranted
        AccessDeniedUnknownUser
        AccessDeniedByValidityperiod
        AccessDeniedByWeekday
        AccessDeniedByTime
        AccessDeniedByHoliday
        AccessGrantedNoRelayAssigned
    End Enum

    Friend Enum DoorOpenEventType As Byte
        No_Action = 0
        Released = 1
        Open = 2
        Close = 3
    End Enum

    ''' <summary>
    ''' These are bit flags combined with Or, and the "All" members are unions: Relay1All = 1 + 4 +
    ''' 16 = 21 and Relay2All = 2 + 8 + 32 = 42. This means (p And Relay1All) &lt;&gt; 0 is true
    ''' when any relay 1 right is set.
    ''' </summary>
    Friend Enum Permissions As Byte
        Relay1 = 1
        Relay2 = 2
        Relay1KeepOpen = 4
        Relay2KeepOpen = 8
        Relay1KeepClosed = 16
        Relay2KeepClosed = 32
        Relay1All = 21
        Relay2All = 42
        SetTime = 64
        BluetoothAccess = 128
    End Enum

    ''' <summary>
    ''' PADPROX_BT_EH_SA takes 71 by following 70.
    ''' </summary>
    Friend Enum ReaderTypes As Byte
        B100PROX_BT_EH_SA = 70
        PADPROX_BT_EH_SA
    End Enum

    Friend Enum WiegandTypes As Byte
        W24bit = 1
        W26bit
        W32bit
        W34bit
        W56bit
        W58bit
    End Enum

    Friend Enum CardTypes As Byte
        None
        EM4100
        HID
    End Enum

    ''' <summary>
    ''' Selected_Card_Wiegand_Type is 4, and 0 stays outside the enum so KeypadWiegandsList can use
    ''' it for the disabled choice.
    ''' </summary>
    Friend Enum KeypadWiegands As Byte
        burst4bit = 1
        burst6bit
        burst8bit
        Selected_Card_Wiegand_Type
    End Enum

    ''' <summary>
    ''' App is 0 and Finger1 to Finger10 are 1 to 10, so Card is 11 and PIN is 12, which matches the
    ''' 13 slots of AccessTypesTranslated.
    ''' </summary>
    Friend Enum EntryCredentialType As Byte
        App = 0
        Finger1
        Finger2
        Finger3
        Finger4
        Finger5
        Finger6
        Finger7
        Finger8
        Finger9
        Finger10
        Card
        PIN
    End Enum

    Friend Enum AccessEvents As Byte
        Access_Granted = 1
        Access_Denied
        Validity_Expired
        Weekday_Denied
        Hour_Denied
        Holiday_Denied
    End Enum

    ''' <summary>
    ''' The structure acts as a named container, so the byte constant is referenced as
    ''' TemplateTypes.DP.
    ''' </summary>
    Friend Structure TemplateTypes
        Public Const DP As Byte = &HC9
    End Structure

    Friend ReadOnly DBVersion As Integer = 1

    ''' <summary>
    ''' The path is built from the executable's directory with a backslash separator.
    ''' SitesFolderSlash below depends on this field already being set, which holds only while it
    ''' stays declared first.
    ''' </summary>
    Friend ReadOnly SitesFolder As String = My.Application.Info.DirectoryPath & "\Database"
    Friend ReadOnly SitesFolderSlash As String = SitesFolder & "\"

    Friend Const ButtonOKTime As Integer = 1000


    ''' <summary>
    ''' Each pair is a language name written in that language plus its two-letter culture code.
    ''' </summary>
    Friend Languages As New List(Of KeyValuePair(Of String, String)) From {
        New KeyValuePair(Of String, String)("English", "en"),
        New KeyValuePair(Of String, String)("Italiano", "it"),
        New KeyValuePair(Of String, String)("Español", "es"),
        New KeyValuePair(Of String, String)("Nederlands", "nl"),
         New KeyValuePair(Of String, String)("Français", "fr"),
         New KeyValuePair(Of String, String)("Deutsch", "de"),
         New KeyValuePair(Of String, String)("Português", "pt")
    }

    ''' <summary>
    ''' The "0" at index 0 fills a slot no EventCodes value uses, so EventXn sits at index n for
    ''' codes 1 through 24.
    ''' </summary>
    Friend EventsTranslated As String() = {"0",
        My.Resources.EventX1,
        My.Resources.EventX2,
        My.Resources.EventX3,
        My.Resources.EventX4,
        My.Resources.EventX5,
        My.Resources.EventX6,
        My.Resources.EventX7,
        My.Resources.EventX8,
        My.Resources.EventX9,
        My.Resources.EventX10,
        My.Resources.EventX11,
        My.Resources.EventX12,
        My.Resources.EventX13,
        My.Resources.EventX14,
        My.Resources.EventX15,
        My.Resources.EventX16,
        My.Resources.EventX17,
        My.Resources.EventX18,
        My.Resources.EventX19,
        My.Resources.EventX20,
        My.Resources.EventX21,
        My.Resources.EventX22,
        My.Resources.EventX23,
        My.Resources.EventX24
    }

    ''' <summary>
    ''' Indices 0 to 3 cover the DoorOpenEventType range, with an empty string at 0 for No_Action.
    ''' </summary>
    Friend RelayOperationTranslated As String() = {"",
        My.Resources.Activate,
        My.Resources.Open,
        My.Resources.CloseX
    }

    ''' <summary>
    ''' This must stay above AccessTypesTranslated, whose initializer reads it. If it were moved
    ''' below, it would still be Nothing at that point and the finger entries would read " 1", " 2"
    ''' and so on.
    ''' </summary>
    Private ReadOnly strFinger As String = My.Resources.Finger

    Friend AccessTypesTranslated As String() = {
        My.Resources.Bluetooth,
        String.Format("{0} 1", strFinger),
        String.Format("{0} 2", strFinger),
        String.Format("{0} 3", strFinger),
        String.Format("{0} 4", strFinger),
        String.Format("{0} 5", strFinger),
        String.Format("{0} 6", strFinger),
        String.Format("{0} 7", strFinger),
        String.Format("{0} 8", strFinger),
        String.Format("{0} 9", strFinger),
        String.Format("{0} 10", strFinger),
        My.Resources.Card,
        My.Resources.PIN
        }

    Friend ReaderTypesList As New List(Of KeyValuePair(Of String, Byte))

    Friend DesktopReaderTypesList As New List(Of KeyValuePair(Of String, Byte))

    ''' <summary>
    ''' Value 0 means disabled.
    ''' </summary>
    Friend CardWiegandList As New List(Of KeyValuePair(Of String, Byte)) From {
        New KeyValuePair(Of String, Byte)(My.Resources.Disabled, 0),
        New KeyValuePair(Of String, Byte)("24 bit", WiegandTypes.W24bit),
        New KeyValuePair(Of String, Byte)("26 bit", WiegandTypes.W26bit),
        New KeyValuePair(Of String, Byte)("32 bit", WiegandTypes.W32bit),
        New KeyValuePair(Of String, Byte)("34 bit", WiegandTypes.W34bit),
        New KeyValuePair(Of String, Byte)("56 bit", WiegandTypes.W56bit),
        New KeyValuePair(Of String, Byte)("58 bit", WiegandTypes.W58bit)}

    ''' <summary>
    ''' Value 0 means disabled.
    ''' </summary>
    Friend KeypadWiegandsList As New List(Of KeyValuePair(Of String, Byte)) From {
        New KeyValuePair(Of String, Byte)(My.Resources.Disabled, 0),
        New KeyValuePair(Of String, Byte)("burst 4 bit", KeypadWiegands.burst4bit),
        New KeyValuePair(Of String, Byte)("burst 6 bit", KeypadWiegands.burst6bit),
        New KeyValuePair(Of String, Byte)("burst 8 bit", KeypadWiegands.burst8bit),
        New KeyValuePair(Of String, Byte)(My.Resources.SelectedCardWiegandType, KeypadWiegands.Selected_Card_Wiegand_Type)}

    ''' <summary>
    ''' None is shown as disabled.
    ''' </summary>
    Friend CardTypesList As New List(Of KeyValuePair(Of String, Byte)) From {
        New KeyValuePair(Of String, Byte)(My.Resources.Disabled, CardTypes.None),
        New KeyValuePair(Of String, Byte)("EM4100", CardTypes.EM4100),
        New KeyValuePair(Of String, Byte)(My.Resources.HIDCompatible, CardTypes.HID)}
    ''' <summary>
    ''' Date and Time limits
    ''' </summary>
    Friend MinDate As Date = New Date(2000, 1, 1, 0, 0, 0)
    ''' <summary>
    ''' Both limits are inclusive instants, with MaxDate being the last second of 2099.
    ''' </summary>
    Friend MaxDate As Date = New Date(2099, 12, 31, 23, 59, 59)
    ''' <summary>
    ''' The value equals 2^80 − 1, the largest unsigned number ten bytes can hold, and it fits well
    ''' within Decimal's range.
    ''' </summary>
    Friend Max10ByteDecimal As Decimal = CDec("1208925819614629174706175")

End Module
