Option Strict On
Imports System.Threading
Imports System.Windows.Forms
Imports DesktopReader
Imports DesktopReader.ConstantsUSB

''' <summary>
''' Drives DesktopReader.Reader as BELLETIX does, against the stand-in USB reader in
''' stubs/DesktopReader, which is told by environment variables which reader is attached and
''' which card and finger it sees.
''' </summary>
Public Class DesktopReaderTests
    Implements IDisposable

    ''' <summary>
    ''' Each test sets the environment variables through Present, builds a Reader, and checks the
    ''' returned codes. 255 means success for card and finger commands, and 0 is what a card command
    ''' returns when no reader is attached. xUnit creates a new instance for every test and disposes
    ''' it afterwards, so the constructor and Dispose both clear the variables. Each test therefore
    ''' starts from the default device with no card and no finger. Pump keeps Windows messages
    ''' flowing while a test waits for USBEvent.
    ''' </summary>
    Private Shared ReadOnly FF As Byte() = Enumerable.Repeat(CByte(&HFF), 6).ToArray()
    ''' <summary>
    ''' Sixteen distinct bytes, 7 to 112 in steps of 7, so a block read back can be compared exactly
    ''' with what was written.
    ''' </summary>
    Private Shared ReadOnly Data As Byte() = Enumerable.Range(1, 16).Select(Function(i) CByte(i * 7)).ToArray()
    ''' <summary>
    ''' These are the failure codes the tests expect for no card in the field, a key the sector
    ''' refuses, and an empty finger slot.
    ''' </summary>
    Private Const NoCard As Integer = &H41, WrongKey As Integer = &H43, NoTemplate As Integer = &H50

    Public Sub New()
        Present()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Present()
    End Sub

    ''' <summary>Device: a product code or "none" (Nothing = the default 138).</summary>
    Private Shared Sub Present(Optional device As String = Nothing, Optional card As String = Nothing, Optional finger As String = Nothing)
        Environment.SetEnvironmentVariable("DESKTOPREADER_DEVICE", device)
        Environment.SetEnvironmentVariable("DESKTOPREADER_CARD", card)
        Environment.SetEnvironmentVariable("DESKTOPREADER_FINGER", finger)
    End Sub

    ''' <summary>
    ''' Builds a six-byte key from one repeated byte, the same shape as FF; Key(7) is the key the X
    ''' variants use for AccessType 7.
    ''' </summary>
    Private Shared Function Key(value As Integer) As Byte()
        Return Enumerable.Repeat(CByte(value), 6).ToArray()
    End Function

    ''' <summary>Runs the message loop until done() or the time is up.</summary>
    Private Shared Function Pump(done As Func(Of Boolean), seconds As Integer) As Boolean
        ' The deadline is checked against the wall clock, and done is evaluated once more after
        ' the loop, so a condition met during the last sleep still counts as success.
        Dim deadline = DateTime.Now.AddSeconds(seconds)
        While Not done() AndAlso DateTime.Now < deadline
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        Return done()
    End Function

    <Fact>
    Public Sub Detection_FindsTheReader_AndRaisesUSBEventWhenItAppearsOrIsRemoved()
        Using r As New Reader()
            Assert.Equal(CInt(READER_ID.B100ProxHID), r.AttachedDevice)
            Assert.Equal("2.5", r.AttachedDeviceVersion)
        End Using

        ' From here the reader starts absent, and the test expects exactly one event for each
        ' change, carrying the new device, with AttachedDevice agreeing.
        Present("none")
        Using r As New Reader()
            Assert.Equal(CInt(READER_ID.NA), r.AttachedDevice)
            Dim events As New List(Of USBEventArgs)
            AddHandler r.USBEvent, Sub(s, e) events.Add(e)

            ' Plugging in is simulated by setting DESKTOPREADER_DEVICE to a product code, here
            ' ProxE.
            Present(CInt(READER_ID.ProxE).ToString())
            Assert.True(Pump(Function() events.Count = 1, 5), "no event when the reader was plugged in")
            Assert.Equal(CInt(READER_ID.ProxE), events(0).device)
            Assert.Equal(CInt(READER_ID.ProxE), r.AttachedDevice)

            Present("none")
            Assert.True(Pump(Function() events.Count = 2, 3), "no event when the reader was removed")
            Assert.Equal(CInt(READER_ID.NA), events(1).device)
            Assert.Equal(CInt(READER_ID.NA), r.AttachedDevice)

            ' Plugged in again: a card command sent before the next search gets the card's reply.
            Present(card:="7002")
            Dim card = r.ReadCardID(1)
            Assert.Equal({255, 1}, {card.ErrorCode, card.CardType})
            Assert.Equal(7002UI, BitConverter.ToUInt32(card.ID, 0))
        End Using
    End Sub

    <Fact>
    Public Sub ReadCardID_GivesTheIdOfTheCardInTheField_ForEachType()
        Present(card:="3000000001")
        Using r As New Reader()
            ' Type 1 is the EM4100 read; 3000000001 still fits a UInteger, so ToUInt32 over the
            ' first four ID bytes recovers it.
            Dim em = r.ReadCardID(1)
            Assert.Equal({255, 1}, {em.ErrorCode, em.CardType})
            Assert.Equal(3000000001UI, BitConverter.ToUInt32(em.ID, 0))

            Dim mifare = r.ReadCardID(2)
            Assert.Equal({255, 2}, {mifare.ErrorCode, mifare.CardType})
            ' The Mifare read exposes the ID cut to four bytes, which here equal the number's own
            ' four bytes.
            Assert.Equal(BitConverter.GetBytes(3000000001UI), mifare.IDConverted7to4)

            Present(card:="hid:78187493520") ' 5 bytes, read as BELLETIX does
            Dim hid = r.ReadCardID(4)
            Assert.Equal({255, 4}, {hid.ErrorCode, hid.CardType})
            ' FullHIDData is widened to eight bytes so that ToInt64 can read it; ReDim Preserve
            ' pads with zeros, so the five data bytes alone decide the value.
            ReDim Preserve hid.FullHIDData(7)
            Assert.Equal(78187493520L, BitConverter.ToInt64(hid.FullHIDData, 0))

            Assert.Equal(NoCard, r.ReadCardID(1).ErrorCode) ' an HID card does not answer as EM4100
            Present()
            ' With the card cleared, the Mifare read finds nothing either.
            Assert.Equal(NoCard, r.ReadCardID(2).ErrorCode)
        End Using
    End Sub

    <Fact>
    Public Sub Mifare_WrittenBlockReadsBack_OnlyWithTheSectorKeys()
        Present(card:="mifare:5001")
        Using r As New Reader()
            Assert.Equal(255, r.WriteMifareClassicBlock(&HA0, FF, 2, 1, Data))
            Dim read = r.ReadMifareClassicBlock(&HA1, FF, 2, 1)
            Assert.Equal(255, read.ErrorCode)
            Assert.Equal(Data, read.BlockData)

            ' After the sector 2 keys change to 11×6 and 22×6, the default key fails, 11×6 is
            ' refused for the write, and 22×6 still reads the data written earlier.
            Assert.Equal(255, r.WriteMifareClassicPassword(&HA0, FF, 2, Key(&H11), Key(&H22), &HFF, &H7, &H80, &H69))
            Assert.Equal(WrongKey, r.ReadMifareClassicBlock(&HA0, FF, 2, 1).ErrorCode)
            Assert.Equal(WrongKey, r.WriteMifareClassicBlock(&HA1, Key(&H11), 2, 1, Data))
            Assert.Equal(Data, r.ReadMifareClassicBlock(&HA1, Key(&H22), 2, 1).BlockData)

            ' X variants: AccessType n authenticates with the device's key n×6 (255 = FF×6).
            Assert.Equal(255, r.WriteMifareClassicPasswordX(&HA0, 255, 3, 7, 8, &HFF, &H7, &H80, &H69))
            ' Sector 3 now refuses the default key, takes key 8 for the write and key 7 for the
            ' read, and the plain call with Key(7) reaches the same data.
            Assert.Equal(WrongKey, r.ReadMifareClassicBlockX(&HA0, 255, 3, 0).ErrorCode)
            Assert.Equal(255, r.WriteMifareClassicBlockX(&HA1, 8, 3, 0, Data))
            Assert.Equal(Data, r.ReadMifareClassicBlockX(&HA0, 7, 3, 0).BlockData)
            Assert.Equal(Data, r.ReadMifareClassicBlock(&HA0, Key(7), 3, 0).BlockData)

            Present()
            ' With no card in the field, even the right key gives NoCard.
            Assert.Equal(NoCard, r.ReadMifareClassicBlock(&HA0, Key(7), 3, 0).ErrorCode)
        End Using
    End Sub

    <Fact>
    Public Sub Fingers_EnrolledTemplateIsKeptOnTheCardUntilDeleted()
        Present(card:="6001", finger:="alice-right-index")
        Using r As New Reader()
            Dim f = r.GetFingerTemlate()
            Assert.Equal(255, f.ErrorCode)
            Assert.Equal(384, f.Template.Length)
            Assert.Equal(201, f.TemplateType)

            ' The same template goes into slots 3 and 4 so that deleting one can be shown to leave
            ' the other intact.
            Assert.Equal(255, r.WriteFingerTemplateToCard(3, f.Template))
            Assert.Equal(255, r.WriteFingerTemplateToCard(4, f.Template))
            Dim back = r.ReadFingerFromCard(3)
            Assert.Equal(255, back.ErrorCode)
            Assert.Equal(f.Template, back.Template)

            Assert.Equal(255, r.DeleteFingerData(3))
            Assert.Equal(NoTemplate, r.ReadFingerFromCard(3).ErrorCode)
            Assert.Equal(255, r.ReadFingerFromCard(4).ErrorCode)
            ' Uninstalling clears the remaining slot too, so slot 4 then reports NoTemplate.
            Assert.Equal(255, r.UninstallFingerprintFromCard())
            Assert.Equal(NoTemplate, r.ReadFingerFromCard(4).ErrorCode)

            Present()
            ' Without a card, writing fails with NoCard rather than NoTemplate.
            Assert.Equal(NoCard, r.WriteFingerTemplateToCard(3, f.Template))
        End Using
    End Sub

    <Fact>
    Public Sub Matching_TellsScansOfTheSameFingerFromOtherFingers()
        Present(finger:="bob-left-thumb")
        Using r As New Reader()
            ' Two scans under the same finger name must match each other, and a scan under another
            ' name must not.
            Dim bob1 = r.GetFingerTemlate().Template
            Dim bob2 = r.GetFingerTemlate().Template
            Present(finger:="carol-left-thumb")
            Dim carol = r.GetFingerTemlate().Template

            ' CompareTemplates reports success as ErrorCode 0, unlike the card commands' 255.
            Dim same = r.CompareTemplates(bob1, bob2, 4)
            Assert.Equal(0, same.ErrorCode)
            Assert.True(same.Match)
            Assert.False(r.CompareTemplates(bob1, carol, 4).Match)

            ' FindMatch gives the index into the candidate array, here 1 for bob1, and -1 when no
            ' candidate matches.
            Dim found = r.FindMatch(bob2, {carol, bob1}, 0)
            Assert.Equal({0, 1}, {found.ErrorCode, found.MatchIndex})
            Assert.Equal(-1, r.FindMatch(carol, {bob1, bob2}, 0).MatchIndex)
        End Using
    End Sub

    <Fact>
    Public Sub NoReaderOrAReaderUnpluggedMidway_GivesNoReply()
        Present("none", card:="7001")
        Using r As New Reader()
            ' With no reader attached, a card command returns 0 rather than NoCard, even though a
            ' card is configured.
            Assert.Equal(0, r.ReadCardID(1).ErrorCode)
        End Using
        Present(card:="7001")
        Using r As New Reader()
            ' Removing the reader after the Reader was built still gives 0 on the next command.
            Present("none", card:="7001")
            Assert.Equal(0, r.ReadCardID(1).ErrorCode)
        End Using
    End Sub
End Class
