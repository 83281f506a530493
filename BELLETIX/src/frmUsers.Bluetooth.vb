' Drives a Bluetooth reader from the user form and handles the images and finger counts shown for
' a user. The GATT notification handler rebuilds framed replies that may arrive in pieces,
' decrypts them and checks their checksum. It reports progress to the rest of the class through
' RxStatus and ReceivedData. The card and finger buttons share one flow: pick a reader and check
' its stored keys, set PairingKey, ReaderPassword and ReaderSerial, connect (with one retry), log
' in, scan, then disconnect and report.
Imports System.Reflection
Imports Windows.Devices.Bluetooth.GenericAttributeProfile
Imports Windows.Foundation
Imports Windows.Security.Cryptography
Imports Windows.Storage.Streams


Partial Public Class frmUsers
    Inherits Form

#Region "Bluetooth Functions"
    ''' <summary>
    ''' A frame is a type byte, a two-byte little-endian payload length, the payload and a trailing
    ''' checksum byte. The static buffer and length persist across notifications, so a frame split
    ''' over several notifications is appended until complete. RxStatus 0 starts a new frame, 1
    ''' means more bytes are awaited, and 2 means ReceivedData holds a verified payload.
    ''' </summary>
    Private Sub Characteristic_ValueChanged(ByVal sender As GattCharacteristic, ByVal args As GattValueChangedEventArgs)
        Static iLength As Integer, recData As New List(Of Byte)

        Try
            Dim DatReceived(args.CharacteristicValue.Length - 1) As Byte
            ' The frame buffer itself is the lock, the same object for every notification.
            SyncLock recData
                CryptographicBuffer.CopyToByteArray(args.CharacteristicValue, DatReceived)
                ' At status 0, leftovers from an earlier frame are dropped before the new bytes
                ' are added; at status 1 they are kept and appended to.
                If RxStatus = 0 Then recData.Clear()
                recData.AddRange(DatReceived)
                If RxStatus = 0 Then
                    ' With fewer than 3 bytes there is no full header, so the bytes are discarded
                    ' and RxStatus stays 0.
                    If recData.Count < 3 Then
                        recData.Clear()
                        Exit Sub
                    End If
                    ' For example, header bytes 0x10 and 0x00 give iLength 16, so the frame is
                    ' complete once 20 bytes are buffered (3 header, 16 payload, 1 checksum).
                    iLength = recData(1) + (CInt(recData(2)) << 8)
                End If
                If recData.Count >= (iLength + 4) Then
                    ReDim ReceivedData(iLength - 1)
                    recData.CopyTo(3, ReceivedData, 0, iLength)
                    ' Any other frame type is kept as received.
                    Select Case recData(0)
                        Case BleFramePrivateKey
                            ' The checksum below is computed over the decrypted payload, not over
                            ' the bytes as received.
                            ReceivedData = fnDecrypt(ReceivedData, PrivateKey)
                        Case BleFrameSessionKey
                            ReceivedData = fnDecrypt(ReceivedData, SessionKey)
                    End Select
                    ' On a mismatch RxStatus returns to 0, so the next notification starts a fresh
                    ' frame.
                    If FnChecksum(ReceivedData) = recData(iLength + 3) Then RxStatus = 2 Else RxStatus = 0
                Else
                    RxStatus = 1
                End If
            End SyncLock
        Catch ex As Exception
            RxStatus = 0
            MsgBox(MethodBase.GetCurrentMethod().Name & ", Exception: " & ex.Message)
        End Try
    End Sub


#End Region

#Region "Procedures"
    ''' <summary>
    ''' Fits the image within 124 by 148 pixels while keeping its aspect ratio, and never enlarges
    ''' it. k and w first hold a scale ratio, then the target height and width. For example, 400x200
    ''' gives k = 1.35 and w = 296, which is too wide, so it is rescaled by 400/124 to 124x62.
    ''' </summary>
    Friend Sub subInsertImageToUser(bm As Image)

        Try
            Dim k As Double
            Dim w As Double

            If bm.Height > 148 Then
                k = bm.Height / 148
                w = bm.Width / k
                k = 148
                If w > 124 Then
                    w = bm.Width / 124
                    k = bm.Height / w
                    w = 124
                End If

            ElseIf bm.Width > 124 Then
                w = bm.Width / 124
                k = bm.Height / w
                w = 124
                If bm.Height > 148 Then
                    k = bm.Height / 148
                    w = bm.Width / k
                    k = 148
                End If
            Else
                w = bm.Width
                k = bm.Height
            End If

            Dim bmResize As New Bitmap(CInt(w), CInt(k))
            Dim g As Graphics = Graphics.FromImage(bmResize)
            g.DrawImage(bm, 0, 0, bmResize.Width, bmResize.Height)
            g.Dispose()

            ' The previous picture is disposed before it is replaced, and the new bitmap stays in
            ' use by picFoto.
            picFoto.Image?.Dispose()
            picFoto.Image = bmResize

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

#End Region

#Region "Functions"
    ''' <summary>
    ''' Returns Nothing for null, empty or undecodable data instead of throwing, so callers must
    ''' check the result.
    ''' </summary>
    Friend Function fnImageFromBytes(imgData() As Byte) As Image
        Try
            If IsNothing(imgData) OrElse imgData.Length = 0 Then Return Nothing
            Return Image.FromStream(New IO.MemoryStream(imgData))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Counts across every row in dtUsers, not only the current user. A Q0 to Q9 value of TemplateTypes.DP marks
    ''' an enrolled finger. A DBNull in any of these columns throws.
    ''' </summary>
    Public Function getFingerCount() As Integer
        Dim FingerCount As Integer = 0
        For Each crow As DataRow In dtUsers.Rows
            For i As Integer = 0 To 9
                If CInt(crow(String.Format("Q{0}", i))) = TemplateTypes.DP Then FingerCount += 1
            Next
        Next
        Return FingerCount
    End Function



#End Region

#Region "Buttons"

    Private Async Sub btnCardFromReader_Click(sender As Object, e As EventArgs) Handles btnCardFromReader.Click
        Dim dr As DataRow = Nothing
        Dim frmSR As New frmScannedReaders(True, False, False, False, True)
        If frmSR.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        ' Single quotes are doubled so the serial stays a literal inside the DataTable filter
        ' expression.
        dr = dtReaders.Select("Serial = '" & frmSR.ReaderID.Replace("'", "''") & "'").FirstOrDefault
        If dr Is Nothing Then Exit Sub
        If dr("BluetoothPassword").ToString.Length <> 8 Then
            MsgBox(My.Resources.BluetoothPasswordInvalid)
            Exit Sub
        End If
        If dr("PairingKey").ToString.Length <> 8 Then
            MsgBox(My.Resources.PairingKeyInvalid)
            Exit Sub
        End If
        tlpMain.Enabled = False
        Cursor = Cursors.WaitCursor
        Dim ID As String = ""
        Try
            Dim errBle As Integer
            ' Each character of the 8-character key becomes its Asc code, giving an 8-byte key.
            PairingKey = Array.ConvertAll(dr("PairingKey").ToString.ToCharArray, Function(q) CByte(Asc(q)))
            ReaderPassword = dr("BluetoothPassword").ToString()
            ReaderSerial = dr("Serial").ToString()
            ' A result of 255 means success. After any other result the link is dropped, the code
            ' waits 500 ms and tries once more.
            errBle = Await ConnectBluetoothDevice()
            If errBle <> 255 Then
                Disconnect()
                LoopTask(500)
                errBle = Await ConnectBluetoothDevice()
            End If
            If errBle = 255 Then errBle = Await Login()
            If errBle = 255 Then
                Dim scanObject As Byte() = Await GetCardByScan(10)
                ' A reply longer than 9 bytes is taken as card data. A shorter one carries an
                ' error code in its first four bytes.
                If scanObject.Length > 9 Then
                    ID = ByteArrayToDecimal(scanObject).ToString
                Else
                    errBle = BitConverter.ToInt32(scanObject, 0)
                End If
            End If
            Disconnect()
            If errBle = 255 Then
                ' Looks for a different user (another RedBr) who already has this card number.
                Dim dr1 As DataRow = dtUsers.Select("Card = '" & ID & "' AND RedBr <> " & rowUser("RedBr").ToString).FirstOrDefault
                If IsNothing(dr1) Then
                    MsgBox(My.Resources.CardIDOK)
                    txtCard.Text = ID
                Else
                    MsgBox(My.Resources.CardUsed & " (" & dr1("Name").ToString & ")")
                End If
            Else
                ' The message is looked up by resource name, so an error of -3 shows the BLEError3
                ' text.
                MsgBox(My.Resources.ResourceManager.GetString("BLEError" & Math.Abs(errBle).ToString))
            End If
        Catch ex As Exception
            Disconnect()
            MsgBox(MethodBase.GetCurrentMethod().Name & ", Exception: ," & ex.Message)
        End Try
        ' This sits outside the Try, so the form is re-enabled after both success and exception.
        tlpMain.Enabled = True
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Follows the same selection, connection and login steps as the card button but scans a finger
    ''' with 30 passed to GetFingerByScan. As an Async Sub it returns to its caller at the first
    ''' Await.
    ''' </summary>
    Public Async Sub EnrollFingerFromReaderAsync(finger As Integer)

        Dim dr As DataRow = Nothing
        Dim frmSR As New frmScannedReaders(True, False, False, False, True)
        If frmSR.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        dr = dtReaders.Select("Serial = '" & frmSR.ReaderID.Replace("'", "''") & "'").FirstOrDefault
        If dr Is Nothing Then Exit Sub
        If dr("BluetoothPassword").ToString.Length <> 8 Then
            MsgBox(My.Resources.BluetoothPasswordInvalid)
            Exit Sub
        End If
        If dr("PairingKey").ToString.Length <> 8 Then
            MsgBox(My.Resources.PairingKeyInvalid)
            Exit Sub
        End If
        tlpMain.Enabled = False
        Cursor = Cursors.WaitCursor
        Try
            Dim errBle As Integer
            PairingKey = Array.ConvertAll(dr("PairingKey").ToString.ToCharArray, Function(q) CByte(Asc(q)))
            ReaderPassword = dr("BluetoothPassword").ToString()
            ReaderSerial = dr("Serial").ToString()
            errBle = Await ConnectBluetoothDevice()
            If errBle <> 255 Then
                Disconnect()
                LoopTask(500)
                errBle = Await ConnectBluetoothDevice()
            End If
            If errBle = 255 Then errBle = Await Login()
            If errBle = 255 Then
                Dim fingerObj As Byte() = Await GetFingerByScan(30)
                ' A reply longer than 4 bytes is treated as a template. Otherwise its first four
                ' bytes are the error code.
                If fingerObj.Length > 4 Then
                    ' The template is stored as comma-separated byte values, and Q is set to
                    ' TemplateTypes.DP so getFingerCount counts it.
                    rowUser("F" & finger.ToString) = Join(Array.ConvertAll(fingerObj, Function(x) x.ToString), ",")
                    rowUser("Q" & finger.ToString) = TemplateTypes.DP
                    ' The whole users table is written back immediately, so the template is saved
                    ' before any later form save.
                    daUsers.Update(dtUsers)
                    ' The grid row index is the finger number, matching the F and Q column suffix.
                    dgvFingers.Item(colFingerType.Index, finger).Value = "B100"
                    lblEnrolledFingers.Text = String.Format("{0} {1}", My.Resources.EnrolledFingers, getFingerCount())
                Else
                    errBle = BitConverter.ToInt32(fingerObj, 0)
                End If
            End If
            Disconnect()
            If errBle = 255 Then MsgBox(My.Resources.FingerScanOK) Else MsgBox(My.Resources.ResourceManager.GetString("BLEError" & Math.Abs(errBle).ToString))
        Catch ex As Exception
            Disconnect()
            MsgBox(MethodBase.GetCurrentMethod().Name & ", Exception: ," & ex.Message)
        End Try
        tlpMain.Enabled = True
        Cursor = Cursors.Default
    End Sub

#End Region


End Class
