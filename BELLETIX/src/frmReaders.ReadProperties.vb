' Reads a reader's properties, settings, clock, memory counts, holidays, free-access periods and
' daylight-saving rule over Bluetooth and shows them in one message box. The click handler checks
' its inputs, connects, logs in, then awaits a fixed chain of Get calls in which each step runs
' only if the previous status was &HFF. After disconnecting, it decodes the returned integer and
' byte arrays into text. Any other status is shown through a "BLEError" resource string. The
' reader panel stays disabled while this runs.
Imports System.Data.SqlClient
Imports Syncfusion.WinForms.DataGrid.Events
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Window
Imports Windows.Devices.Bluetooth
Imports Windows.Devices.Enumeration
Imports Windows.Storage.Streams
Imports System.Net.Http
Imports System.Text
Imports Syncfusion.Windows.Forms
Imports System.Reflection

Partial Public Class frmReaders

    ''' <summary>
    ''' Both the password and the pairing key must be exactly 8 characters, and the serial must
    ''' already be in listWatchedReaders before any Bluetooth work starts.
    ''' </summary>
    Private Async Sub btnGetReaderPropertiees_Click(sender As Object, e As EventArgs) Handles btnGetReaderPropertiees.Click
        Dim rc As Integer
        If txtPassword.TextLength <> 8 Then
            MsgBox(My.Resources.BluetoothPasswordInvalid)
            ActiveControl = txtPassword
            Exit Sub
        End If
        If txtPairingKey.TextLength <> 8 Then
            MsgBox(My.Resources.PairingKeyInvalid)
            ActiveControl = txtPairingKey
            Exit Sub
        End If
        ' The serial text is read as hexadecimal, so "1A" is looked up as 26.
        If Not listWatchedReaders.Contains(Val("&H" & txtReaderSerial.Text)) Then
            MsgBox(My.Resources.ReaderNotOnline)
            Exit Sub
        End If

        ' Re-enabled after the Try block, so both the normal path and the exception path restore
        ' the panel and cursor.
        tlpReaders.Enabled = False : Cursor = Cursors.WaitCursor
        ' Placeholders only: each array is replaced by the awaited result, and is read for display
        ' only when every step returned &HFF.
        Dim Firmware(0) As Integer
        Dim Settings(0) As Integer
        Dim DeviceTime(0) As Integer
        Dim DeviceMemory(0) As Integer
        Dim Holidays(168) As Byte
        Dim AutoOpen(0) As Integer
        Dim DST(0) As Integer

        Try
            ' &HFF is the success status throughout. If the first connect fails, the handler
            ' disconnects, calls LoopTask(500) and retries the connect exactly once.
            rc = Await ConnectBluetoothDevice()
            If rc = &HFF Then
            Else
                Disconnect()
                LoopTask(500)
                rc = Await ConnectBluetoothDevice()
            End If
            ' Each guarded step keeps the first failing code in rc and skips all later steps, so
            ' the error shown belongs to the first step that failed.
            If rc = &HFF Then rc = Await Login()
            If rc = &HFF Then
                Firmware = Await GetDeviceProperties()
                rc = Firmware(0)
            End If
            If rc = &HFF Then
                Settings = Await GetDeviceConfiguration()
                rc = Settings(0)
            End If
            If rc = &HFF Then
                DeviceTime = Await GetTime()
                rc = DeviceTime(0)
            End If
            If rc = &HFF Then
                DeviceMemory = Await GetMemoryStatus()
                rc = DeviceMemory(0)
            End If
            If rc = &HFF Then
                ' Unlike the other results, the holiday status sits at index 1, and the records
                ' start at index 2.
                Holidays = Await GetHolidays()
                rc = Holidays(1)
            End If
            If rc = &HFF Then
                AutoOpen = Await GetAutoOpen()
                rc = AutoOpen(0)
            End If
            If rc = &HFF Then
                DST = Await GetDST()
                rc = DST(0)
            End If

            ' Disconnect runs before any decoding, whether or not every step succeeded.
            Disconnect()
            If rc = &HFF Then
                Dim Sholidys As String = ""
                ' Holiday record i is seven bytes starting at i*7+2. The first byte is a flag,
                ' where 0 skips the record, 1 means only the start year, and any other value
                ' repeats each year. Then come two fields and a year offset from 2000 for the
                ' start, and the same for the end; for example, i=0 uses indices 2 to 8.
                For i As Integer = 0 To 23
                    If Holidays(i * 7 + 2) <> 0 Then
                        Sholidys += vbNewLine & My.Resources.Holiday & " " & Format(i + 1, "00") & " " &
                        Format(Holidays(i * 7 + 3), "00") & "/" & Format(Holidays(i * 7 + 4), "00") & "/" & (2000 + Holidays(i * 7 + 5)).ToString() & " - " &
                        Format(Holidays(i * 7 + 6), "00") & "/" & Format(Holidays(i * 7 + 7), "00") & "/" & (2000 + Holidays(i * 7 + 8)).ToString() & " " & If(Holidays(i * 7 + 2) <> 1, My.Resources.RepeatEachYear, My.Resources.OnlySelectedYear & " " & (2000 + Holidays(i * 7 + 5)).ToString())
                    End If
                Next

                ' Period 1 is AutoOpen(1..4) as start hh:mm and end hh:mm, and AutoOpen(5) is a
                ' bit mask of weekdays, where bit i appends resource "WD" & i. A mask of 5 appends
                ' WD0 and WD2. Period 2 uses AutoOpen(6..10) in the same layout.
                Dim sFreeAccessPeriod As String = String.Format("{0} 1: {1:D2}:{2:D2} - {3:D2}:{4:D2} ", My.Resources.FreeAccessPeriod, AutoOpen(1), AutoOpen(2), AutoOpen(3), AutoOpen(4))
                For i As Integer = 0 To 7
                    If (AutoOpen(5) And (1 << i)) > 0 Then sFreeAccessPeriod &= String.Format(", {0}", My.Resources.ResourceManager.GetString("WD" & i.ToString()))
                Next
                sFreeAccessPeriod &= String.Format("{0}{1} 2: {2:D2}:{3:D2} - {4:D2}:{5:D2} ", vbNewLine, My.Resources.FreeAccessPeriod, AutoOpen(6), AutoOpen(7), AutoOpen(8), AutoOpen(9))
                For i As Integer = 0 To 7
                    If (AutoOpen(10) And (1 << i)) > 0 Then sFreeAccessPeriod &= String.Format(", {0}", My.Resources.ResourceManager.GetString("WD" & i.ToString()))
                Next

                Dim sDaylightSaving As String = String.Format("{0}: {1}", My.Resources.DaylightSaving, vbNewLine)
                ' DST(1) is the shift in minutes, and zero means disabled; 90 is shown as 01:30.
                If DST(1) = 0 Then
                    sDaylightSaving &= My.Resources.Disabled
                Else
                    ' Start and end times are little-endian 16-bit minute counts, for example
                    ' DST(4)=44 and DST(5)=1 give 300, shown as 5:00.
                    Dim Xstart As Integer = DST(4) + (DST(5) << 8)
                    Dim Xend As Integer = DST(8) + (DST(9) << 8)
                    sDaylightSaving &= String.Format("{0}{1} = {2:D2}:{3:D2}", vbTab, My.Resources.Delta, DST(1) \ 60, DST(1) Mod 60)
                    ' The top bit of DST(7) chooses the format for both start and end. When it is
                    ' clear, the low 3 bits of DST(2)/DST(6) give the weekday, the low 3 bits of
                    ' DST(3)/DST(7) give the week, and bits 3 to 6 give the month.
                    If DST(7) < 128 Then
                        sDaylightSaving &= String.Format("{0}{1}{2} = {3}:{4:D2},  {5}, {6} {7}, {8}", vbNewLine, vbTab, My.Resources.StartX, Xstart \ 60, Xstart Mod 60, My.Resources.ResourceManager.GetString("WD" & (DST(2) And 7).ToString()), My.Resources.Week, DST(3) And 7, My.Resources.ResourceManager.GetString("Month" & CType((DST(3) >> 3) And 15, String)))
                        sDaylightSaving &= String.Format("{0}{1}{2} =   {3}:{4:D2},  {5}, {6} {7}, {8}", vbNewLine, vbTab, My.Resources.EndX, Xend \ 60, Xend Mod 60, My.Resources.ResourceManager.GetString("WD" & (DST(6) And 7).ToString()), My.Resources.Week, DST(7) And 7, My.Resources.ResourceManager.GetString("Month" & CType((DST(7) >> 3) And 15, String)))
                    Else
                        ' Date form: the day number is DST(2) or DST(6) shifted right by 3, and
                        ' the month comes from bits 3 to 6 of DST(3) or DST(7).
                        sDaylightSaving &= String.Format("{0}{1}{2} = {3}:{4:D2},  {5:D2} {6}", vbNewLine, vbTab, My.Resources.StartX, Xstart \ 60, Xstart Mod 60, DST(2) >> 3, My.Resources.ResourceManager.GetString("Month" & ((DST(3) >> 3) And 15).ToString()))
                        sDaylightSaving &= String.Format("{0}{1}{2} = {3}:{4:D2},  {5:D2} {6}", vbNewLine, vbTab, My.Resources.EndX, Xend \ 60, Xend Mod 60, DST(6) >> 3, My.Resources.ResourceManager.GetString("Month" & ((DST(7) >> 3) And 15).ToString()))
                    End If
                End If
                ' When no entry matches, Find returns a default pair whose Key is Nothing, so the
                ' raw type code is shown instead.
                Dim sReaderType As String = ReaderTypesList.Find(Function(kvp) kvp.Value = Firmware(1)).Key
                If sReaderType Is Nothing Then
                    sReaderType = Firmware(1).ToString()
                End If
                ' Events capacity is little-endian, Firmware(7) low and Firmware(8) high. Yes/no
                ' fields look up "YesNo" plus the value. The clock builds DateTime from
                ' DeviceTime(6)+2000, (5), (4), (3), (2), (1); an out-of-range component throws
                ' and lands in the Catch.
                MsgBox("*** " & My.Resources.Properties & "*** " & vbNewLine &
                    My.Resources.Type & ": " & sReaderType & vbNewLine &
                    My.Resources.FirmwareVersion & ": " & Firmware(2).ToString & "." & CType(Firmware(3), String) & vbNewLine &
                    My.Resources.FingerprintSensor & ": " & My.Resources.ResourceManager.GetString("YesNo" & Firmware(4).ToString()) & vbNewLine &
                    My.Resources.CardReader & ": " & My.Resources.ResourceManager.GetString("YesNo" & Firmware(5).ToString()) & vbNewLine &
                    My.Resources.Keypad & ": " & My.Resources.ResourceManager.GetString("YesNo" & Firmware(6).ToString()) & vbNewLine &
                    My.Resources.EventsCapacity & ": " & ((Firmware(8) << 8) + Firmware(7)).ToString() & vbNewLine & vbNewLine &
                    "*** " & My.Resources.Settings & "*** " & vbNewLine &
                    My.Resources.Backlight & ": " & My.Resources.ResourceManager.GetString("YesNo" & Settings(1).ToString()) & vbNewLine &
                    My.Resources.Buzzer & ": " & My.Resources.ResourceManager.GetString("YesNo" & Settings(2).ToString()) & vbNewLine &
                    My.Resources.Relay1Time & ": " & Settings(3).ToString() & vbNewLine &
                    My.Resources.Relay2Time & ": " & Settings(4).ToString() & vbNewLine &
                    My.Resources.CardWiegandOutput & ": " & System.Enum.GetName(GetType(WiegandTypes), CByte(Settings(5))) & vbNewLine &
                    My.Resources.KeypadWiegandOutput & ": " & KeypadWiegandsList.Find(Function(kvp) kvp.Value = Settings(6)).Key & vbNewLine &
                    My.Resources.CardType & ": " & System.Enum.GetName(GetType(CardTypes), CByte(Settings(7))) & vbNewLine &
                    My.Resources.TimeX & ": " & New DateTime(DeviceTime(6) + 2000, DeviceTime(5), DeviceTime(4), DeviceTime(3), DeviceTime(2), DeviceTime(1)).ToString() & vbNewLine & Sholidys & vbNewLine & sFreeAccessPeriod & vbNewLine & sDaylightSaving & vbNewLine & vbNewLine &
                    "*** " & My.Resources.Memory & "*** " & vbNewLine &
                    My.Resources.Users & ": " & DeviceMemory(1).ToString() & vbNewLine &
                    My.Resources.Fingers & ": " & DeviceMemory(2).ToString() & vbNewLine &
                    My.Resources.PIN_Codes & ": " & DeviceMemory(3).ToString() & vbNewLine &
                    My.Resources.Cards & ": " & DeviceMemory(4).ToString())
            Else
                ' Math.Abs maps negative and positive codes alike, so -3 and 3 both show
                ' "BLEError3".
                MsgBox(My.Resources.ResourceManager.GetString("BLEError" & Math.Abs(rc).ToString()))
            End If

        Catch exp As Exception
            ' Disconnect here as well, so a thrown step still releases the connection before the
            ' panel is re-enabled.
            Disconnect()
            MsgBox(MethodInfo.GetCurrentMethod().Name & ", Exception:  ," & exp.Message)
        End Try
        tlpReaders.Enabled = True : Cursor = Cursors.Default
    End Sub


End Class
