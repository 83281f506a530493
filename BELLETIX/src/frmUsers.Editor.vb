' Backs the user editor: when a row is selected in the users grid, its record is loaded into the
' detail controls, and Save writes those controls back into the same row and pushes all of dtUsers
' through daUsers. The selected record is held in rowUser, which every Leave check, enrolment,
' delete and save works on. The Operations column is a comma list of 13 bytes: byte 0 holds the
' Bluetooth flags, bytes 1–10 the relay actions for finger rows 0–9, and bytes 11–12 those for the
' two extra finger combo pairs. The file also reads card IDs from a USB reader, exports the table
' to Excel and switches controls to match the reader type reported by USB events.
Imports BELLETIX.masterClass
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports System.Text
Imports Syncfusion.XlsIO
Imports Syncfusion.ExcelToGridConverter
Imports Windows.Devices.Bluetooth
Imports Windows.Devices.Bluetooth.Advertisement
Imports Windows.Devices.Enumeration
Imports DesktopReader

Partial Public Class frmUsers
    Inherits Form

    Private Sub dgvUsers_RowEnter(sender As Object, e As DataGridViewCellEventArgs)
        Try
            If IsNothing(dgvUsers.CurrentRow) Then
                rowUser = Nothing
                Exit Sub
            End If

            ' Discards any unsaved edits in dtUsers (such as a deleted template) before the new
            ' row is read, so leaving a user without Save drops them.
            dtUsers.RejectChanges()
            ' Looks the row up by primary key using the RedBr value shown in the grid, not by grid
            ' position, so sorting the grid does not break the mapping.
            rowUser = dtUsers.Rows.Find(CInt(dgvUsers(colRedBr.Index, e.RowIndex).Value))

            txtName.Text = rowUser("Name").ToString
            dtpTimeFrom.Value = CDate(rowUser("ValidFrom"))
            dtpDateFrom.Value = CDate(rowUser("ValidFrom"))
            dtpTimeTo.Value = CDate(rowUser("ValidTo"))
            dtpDateTo.Value = CDate(rowUser("ValidTo"))

            If IsNothing(rowUser("Foto")) OrElse IsDBNull(rowUser("Foto")) Then
                picFoto.Image = Nothing
            Else
                picFoto.Image = fnImageFromBytes(CType(rowUser("Foto"), Byte()))
            End If
            ComboBoxAL.SelectedValue = CInt(rowUser("AL"))

            txtCard.Text = rowUser("Card").ToString
            txtPIN.Text = rowUser("PIN").ToString

            For i = 0 To 4
                listDetailsText(i).Text = rowUser(String.Format("Detail{0}", i + 1)).ToString
            Next
            ' Each entry must parse as a byte; a missing or non-numeric entry throws and is
            ' reported by the Catch below, leaving the controls only partly filled.
            Dim strOps As String() = Split(rowUser("Operations").ToString, ",")
            Dim byteOps As Byte() = Array.ConvertAll(strOps, Function(x) CByte(x))

            For i = 11 To 12
                ' Relay 1 uses bits 0 and 2 (&H5) and relay 2 bits 1 and 3 (&HA) of the same byte;
                ' for example 7 gives key 5 for relay 1 and key 2 for relay 2.
                Me.Controls.Find("ComboFinger" & i.ToString & "Relay1", True).OfType(Of ComboBox).FirstOrDefault.Text = dicActions1(byteOps(i) And &H5)
                Me.Controls.Find("ComboFinger" & i.ToString & "Relay2", True).OfType(Of ComboBox).FirstOrDefault.Text = dicActions2(byteOps(i) And &HA)
            Next
            For i = 0 To 9

                ' Grid row i reads byte i+1 because byte 0 is reserved for the Bluetooth flags.
                dgvFingers(colRelay1Operation.Index, i).Value = dicActions1(byteOps(i + 1) And &H5)
                dgvFingers(colRelay2Operation.Index, i).Value = dicActions2(byteOps(i + 1) And &HA)
                ' TemplateTypes.DP is the value enrollment writes to Q, so only those slots show "B100".
                If CByte(rowUser("Q" & i.ToString)) = TemplateTypes.DP Then
                    dgvFingers.Rows(i).Cells("colFingerType").Value = "B100"
                Else
                    dgvFingers.Rows(i).Cells("colFingerType").Value = ""
                End If

            Next
            ' Only bits 0–5 of byte 0 map to check boxes, so the extra permission bit added on
            ' Save is ignored here.
            For i = 0 To 5
                listCheckBT(i).Checked = (byteOps(0) And (1 << i)) > 0
            Next
        Catch ex As Exception
            MsgBox(Reflection.MethodInfo.GetCurrentMethod.Name & ", Exception: ," & ex.Message)
        End Try

    End Sub

#Region "TextBox"
    Private Sub txtName_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtName.KeyPress
        e.Handled = fnCheckNameBoxKeypress(Asc(e.KeyChar))
    End Sub
    Private Sub txtName_Leave(sender As Object, e As EventArgs) Handles txtName.Leave
        ' Single quotes are doubled to escape them in the DataTable.Select expression; the current
        ' user is excluded by RedBr so keeping one's own name is not a duplicate.
        Dim ifExists As DataRow = dtUsers.Select("Name = '" & txtName.Text.Replace("'", "''") & "' AND RedBr <> " & rowUser("RedBr").ToString).FirstOrDefault
        If Not IsNothing(ifExists) Then
            MsgBox(My.Resources.DuplicateUserName)
            txtName.Text = rowUser("Name").ToString
        End If
    End Sub
    Private Sub txtPIN_Leave(sender As Object, e As EventArgs) Handles txtPIN.Leave
        ' An empty PIN skips the check, so any number of users may have no PIN.
        If txtPIN.TextLength = 0 Then
            Exit Sub
        End If
        Dim ifExists As DataRow = dtUsers.Select("PIN = '" & txtPIN.Text.Replace("'", "''") & "' AND RedBr <> " & rowUser("RedBr").ToString).FirstOrDefault

        If Not IsNothing(ifExists) Then
            MsgBox(My.Resources.PINBelongsToOther)
            txtPIN.Text = rowUser("PIN").ToString
            txtPIN.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Shared by the card and PIN boxes: only digits 0–9 (codes 48–57) and Backspace (8) get
    ''' through.
    ''' </summary>
    Private Sub txtCard_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCard.KeyPress, txtPIN.KeyPress
        Dim iKeyAscii As Integer
        iKeyAscii = AscW(e.KeyChar)
        e.Handled = (iKeyAscii < 48 Or iKeyAscii > 57) And iKeyAscii <> 8
    End Sub
    Private Sub txtCard_Leave(sender As Object, e As EventArgs) Handles txtCard.Leave
        Dim ifExists As DataRow = dtUsers.Select("Card = '" & txtCard.Text.Replace("'", "''") & "' AND RedBr <> " & rowUser("RedBr").ToString).FirstOrDefault

        ' An empty card is never treated as taken, so the box can be cleared.
        If txtCard.TextLength = 0 OrElse IsNothing(ifExists) Then
            Exit Sub
        End If

        MsgBox(My.Resources.CardUsed & " (" & ifExists("Name").ToString & ")")
        txtCard.Text = rowUser("Card").ToString
    End Sub

#End Region

#Region "Buttons"
    Private Sub btnUSBCard_Click(sender As Object, e As EventArgs) Handles btnUSBCard.Click

        ' DefaultCard Value1 of 1 reads type 1 cards; any other value reads type 4.
        Dim iType As Byte = dtSistem.Rows.Find("DefaultCard")("Value1")
        Dim usbCard = USBReader.ReadCardID(If(iType = 1, 1, 4))

        ' &HFF is the reader's success code here and in finger enrolment.
        If usbCard.ErrorCode = &HFF Then
            Dim strCardID As String = ""
            Select Case usbCard.CardType
                Case 1
                    strCardID = ByteToDecimal(usbCard.ID).ToString
                Case 4
                    ' Resizes the HID data to exactly 8 bytes, padding with zeros or truncating,
                    ' so ToInt64 reads a full little-endian value.
                    ReDim Preserve usbCard.FullHIDData(7)

                    strCardID = BitConverter.ToInt64(usbCard.FullHIDData, 0).ToString
            End Select

            ' strCardID holds only digits, so it needs no quote escaping in the Select filter.
            Dim ifCardExists As DataRow = dtUsers.Select("Card = '" & strCardID & "' AND RedBr <> " & rowUser("RedBr").ToString).FirstOrDefault
            If IsNothing(ifCardExists) Then
                MsgBox(My.Resources.CardIDOK)
                ' Only fills the text box; the card is stored when Save is pressed.
                txtCard.Text = strCardID
            Else
                MsgBox(My.Resources.CardUsed & " (" & ifCardExists("Name").ToString & ")")
            End If

        Else
            ' The message is looked up by a resource name built from the code, e.g. code 3 reads
            ' resource "USBError3".
            MsgBox(My.Resources.ResourceManager.GetString("USBError" & usbCard.ErrorCode.ToString))
        End If


    End Sub
    Private Sub btnSetFoto_Click(sender As Object, e As EventArgs) Handles btnSetFoto.Click
        Try
            Dim dlgPath As New OpenFileDialog
            dlgPath.Filter = "Image Files (*.JPG, *.PNG, *.WMF, *.GIF, *.ICO, *.BMP)|*.jpg;*.png;*.wmf;*.gif;*.ico;*.bmp"
            Dim NewImage As Image
            If dlgPath.ShowDialog = DialogResult.OK Then
                NewImage = Image.FromFile(dlgPath.FileName)
                ' subInsertImageToUser puts the chosen image on the user; any failure, such as an
                ' unreadable file, is swallowed and leaves the picture as it was.
                subInsertImageToUser(NewImage)
            End If
        Catch
        End Try
    End Sub
    Private Sub btnWebcam_Click(sender As Object, e As EventArgs) Handles btnWebcam.Click
        Dim frmC As New frmCamera(Me)
        frmC.ShowDialog()
    End Sub
    Private Sub btnUnsetFoto_Click(sender As Object, e As EventArgs) Handles btnUnsetFoto.Click
        ' Only the picture box is cleared; Save turns an empty picture into DBNull in the Foto
        ' column.
        picFoto.Image = Nothing
    End Sub

#End Region


    Private Sub dtpTimeTo_Leave(sender As Object, e As EventArgs) Handles dtpTimeTo.Leave, dtpDateTo.Leave
    End Sub
    Private Sub ComboBox_MouseWheel(sender As Object, e As EventArgs)
        ' Blocks mouse-wheel changes to a closed combo box so scrolling the form does not alter a
        ' selection; WinForms passes HandledMouseEventArgs for MouseWheel, which the cast relies
        ' on.
        If (Not DirectCast(sender, ComboBox).DroppedDown) Then
            DirectCast(e, HandledMouseEventArgs).Handled = True
        End If
    End Sub
    Private Sub dgvFingers_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvFingers.CellContentClick
        Try
            Select Case e.ColumnIndex
                Case colUSBEnroll.Index
                    Dim fingerCount As Integer = getFingerCount()
                    ' A total of 100 or more enrolled fingers blocks further enrolment.
                    If fingerCount > 99 Then
                        MsgBox(String.Format("{0} ({1})", My.Resources.FingerLimitReached, fingerCount))
                        Exit Sub
                    End If
                    EnrollFingerFromUSB(e.RowIndex)

                Case colBTEnroll.Index
                    Dim fingerCount As Integer = getFingerCount()
                    If fingerCount > 99 Then
                        MsgBox(String.Format("{0} ({1})", My.Resources.FingerLimitReached, fingerCount))
                        Exit Sub
                    End If
                    EnrollFingerFromReaderAsync(e.RowIndex)
                Case colDeleteFinger.Index
                    If MsgBox(My.Resources.DeleteTemplateQuestion, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        ' Clears the template and its type only in the in-memory row; it reaches
                        ' the database on Save and is lost if another user is selected first.
                        rowUser("F" & e.RowIndex.ToString) = ""
                        rowUser("Q" & e.RowIndex.ToString) = 0
                        dgvFingers(colFingerType.Index, e.RowIndex).Value = ""
                    End If

            End Select
        Catch ex As Exception
            MsgBox(Reflection.MethodInfo.GetCurrentMethod.Name & ", Exception: ," & ex.Message)
        End Try
    End Sub
    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Try
            Help.ShowHelp(Me, HelpFile, HelpNavigator.Topic, "users.html")
        Catch ex As Exception
            MsgBox(Reflection.MethodInfo.GetCurrentMethod.Name & ", Exception: ," & ex.Message)
        End Try
    End Sub

#Region "Excel"
    Private Sub btnExcel_Click(sender As Object, e As EventArgs) Handles btnExcel.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim sfd As New SaveFileDialog
            sfd.FilterIndex = 2
            sfd.Filter = "Excel 97 to 2003 (*.xls)|*.xls|Excel 2007 (*.xlsx)|*.xlsx|Excel 2010 (*.xlsx)|*.xlsx|Excel 2013 File (*.xlsx)|*.xlsx|Excel 2016 File (*.xlsx)|*.xlsx"
            sfd.FileName = String.Format("{0} {1}", SiteName, My.Resources.Users)
            If sfd.ShowDialog = DialogResult.OK Then
                ' Works on a copy so removing and renaming columns leaves dtUsers and the grid
                ' untouched.
                Dim dt2 As DataTable = dtUsers.Copy
                ' Photo bytes, the access-level key, packed operations and finger templates are
                ' left out of the export.
                dt2.Columns.Remove("AL")
                dt2.Columns.Remove("Foto")
                dt2.Columns.Remove("Operations")
                For i = 0 To 9
                    dt2.Columns.Remove(String.Format("F{0}", i))
                    dt2.Columns.Remove(String.Format("Q{0}", i))
                Next
                dt2.Columns("RedBr").ColumnName = My.Resources.UserX
                dt2.Columns("Name").ColumnName = My.Resources.NameX
                dt2.Columns("Enabled").ColumnName = My.Resources.EnableX
                dt2.Columns("ValidFrom").ColumnName = My.Resources.FromX
                dt2.Columns("ValidTo").ColumnName = My.Resources.ToX
                dt2.Columns("Card").ColumnName = My.Resources.CardID
                dt2.Columns("PIN").ColumnName = My.Resources.PIN
                dt2.Columns("Detail1").ColumnName = My.Resources.Email
                dt2.Columns("Detail2").ColumnName = My.Resources.Phone
                ' Detail3–5 get their headers from system rows Detail1–3, e.g. column Detail3 is
                ' named after system row Detail1.
                For i = 3 To 5
                    dt2.Columns(String.Format("Detail{0}", i)).ColumnName = dtSistem.Rows.Find(String.Format("Detail{0}", i - 2))("Value1").ToString
                Next

                ' FilterIndex is 1-based and follows the order of the filter list, which
                ' DatatableToExcel maps to a file version.
                DatatableToExcel(dt2, sfd.FileName, sfd.FilterIndex)

                If MessageBox.Show(My.Resources.OpenWorkbookQuestion, My.Resources.WorkbookCreated, MessageBoxButtons.OKCancel) = System.Windows.Forms.DialogResult.OK Then
                    Process.Start(sfd.FileName)
                End If
            End If

        Catch ex As Exception
            MsgBox(Reflection.MethodInfo.GetCurrentMethod.Name & ", Exception: ," & ex.Message)
        End Try
        ' Sits after the Try so the cursor is reset even when export fails.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub DatatableToExcel(ByVal dtTemp As DataTable, ByVal strFileName As String, ByVal Version As Integer)
        Using exceEngine As New ExcelEngine()

            Dim xlsIOApp As IApplication = exceEngine.Excel
            ' Case 2 and Case Else both give Excel 2007, so an unexpected index still writes
            ' .xlsx.
            Select Case Version
                Case 1
                    xlsIOApp.DefaultVersion = ExcelVersion.Excel97to2003
                Case 2
                    xlsIOApp.DefaultVersion = ExcelVersion.Excel2007
                Case 3
                    xlsIOApp.DefaultVersion = ExcelVersion.Excel2010
                Case 4
                    xlsIOApp.DefaultVersion = ExcelVersion.Excel2013
                Case 5
                    xlsIOApp.DefaultVersion = ExcelVersion.Excel2016
                Case Else
                    xlsIOApp.DefaultVersion = ExcelVersion.Excel2007
            End Select

            Dim workBook As IWorkbook = xlsIOApp.Workbooks.Create(1)
            Dim workSheet As IWorksheet = workBook.Worksheets(0)
            ' Writes the column names as a header in row 1 with data from row 2, starting at
            ' column 1.
            workSheet.ImportDataTable(dtTemp, True, 1, 1)
            workSheet.UsedRange.AutofitColumns()
            workBook.SaveAs(strFileName)
        End Using
    End Sub
#End Region

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' The layout stays disabled during the database write so no control can change rowUser
        ' mid-save.
        tlpMain.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        Try
            If ComboBoxAL.SelectedIndex < 0 Then
                MsgBox(My.Resources.SelectAccessLevel)
            Else
                ' Date and time come from separate pickers and are joined before comparing; a To
                ' time of 08:00 on the same day as a From time of 18:00 is rejected.
                If dtpDateFrom.Value.Date.Add(dtpTimeFrom.Value.TimeOfDay) > dtpDateTo.Value.Date.Add(dtpTimeTo.Value.TimeOfDay) Then
                    MsgBox(My.Resources.DateFromGreaterThanTo)
                Else

                    Dim row As Integer = dgvUsers.CurrentRow.Index
                    rowUser("Name") = txtName.Text
                    rowUser("ValidFrom") = dtpDateFrom.Value.Date.Add(dtpTimeFrom.Value.TimeOfDay)
                    rowUser("ValidTo") = dtpDateTo.Value.Date.Add(dtpTimeTo.Value.TimeOfDay)
                    If IsNothing(picFoto.Image) Then
                        rowUser("Foto") = DBNull.Value
                    Else
                        rowUser("Foto") = fnImageToBytes(picFoto.Image)
                    End If

                    rowUser("AL") = ComboBoxAL.SelectedValue

                    rowUser("Card") = txtCard.Text
                    rowUser("PIN") = txtPIN.Text

                    For i = 0 To 4
                        rowUser(String.Format("Detail{0}", i + 1)) = listDetailsText(i).Text
                    Next
                    ' 13 bytes, indices 0–12, matching the layout read in dgvUsers_RowEnter.
                    Dim ops As Byte() = New Byte(12) {}
                    For i As Integer = 0 To 9
                        ops(i + 1) = dicActions1Reverse(dgvFingers(colRelay1Operation.Index, i).Value.ToString)
                        ' Adding the relay 2 value to the relay 1 value rebuilds the byte split on
                        ' load by the &H5 and &HA masks.
                        ops(i + 1) += dicActions2Reverse(dgvFingers(colRelay2Operation.Index, i).Value.ToString)
                    Next
                    ops(11) = CByte(ComboFinger11Relay1.SelectedValue) + CByte(ComboFinger11Relay2.SelectedValue)
                    ops(12) = CByte(ComboFinger12Relay1.SelectedValue) + CByte(ComboFinger12Relay2.SelectedValue)

                    For i = 0 To 5
                        ' Each checked box i sets bit i; with boxes 0 and 2 checked, ops(0)
                        ' becomes 1 + 4 = 5 before the permission below is added.
                        If listCheckBT(i).Checked Then ops(0) += 1 << (i And 7)

                    Next
                    If ops(0) > 0 Then ops(0) += Permissions.BluetoothAccess
                    rowUser("Operations") = Join(Array.ConvertAll(ops, Function(x) x.ToString), ",")

                    ' Sends every pending change in dtUsers, not only this row, and by default
                    ' accepts them afterwards.
                    daUsers.Update(dtUsers)
                    lblEnrolledFingers.Text = String.Format("{0} {1}", My.Resources.EnrolledFingers, getFingerCount)
                End If
            End If

        Catch ex As Exception
            MsgBox(Reflection.MethodInfo.GetCurrentMethod.Name & ", Exception: ," & ex.Message)
        End Try
        tlpMain.Enabled = True
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub btnDeleteUserData_Click(sender As Object, e As EventArgs) Handles btnDeleteUserData.Click
        If rowUser Is Nothing Then Exit Sub
        If MsgBox(My.Resources.DeleteuserDataQuestion & " " & rowUser("Name").ToString & vbCrLf & vbCrLf & My.Resources.DeleteuserDataQuestion1, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' The row is anonymised rather than deleted, so RedBr and its references remain; RedBr
            ' 17 becomes name "U17".
            rowUser("Name") = String.Format("U{0}", rowUser("RedBr"))
            rowUser("Enabled") = False
            rowUser("ValidFrom") = New Date(Now.Ticks)
            rowUser("ValidTo") = New Date(2099, 1, 1)
            rowUser("AL") = 1
            rowUser("Foto") = DBNull.Value
            rowUser("Card") = ""
            rowUser("PIN") = ""
            ' Each 3 sets bits 0 and 1: reloaded, that is relay 1 key 1, relay 2 key 2, and the
            ' first two Bluetooth boxes checked.
            rowUser("Operations") = "3,3,3,3,3,3,3,3,3,3,3,3,3"

            For i = 0 To 9
                rowUser(String.Format("Q{0}", i)) = 0
                rowUser(String.Format("F{0}", i)) = ""
            Next
            ' Only Detail1–3 are cleared; Detail4 and Detail5 keep their values.
            For i = 1 To 3
                rowUser(String.Format("Detail{0}", i)) = ""
            Next
            daUsers.Update(dtUsers)
            lblEnrolledFingers.Text = String.Format("{0} {1}", My.Resources.EnrolledFingers, getFingerCount)
            ' Re-runs the row loader so the controls show the blanked record just saved.
            dgvUsers_RowEnter(Me, New System.Windows.Forms.DataGridViewCellEventArgs(dgvUsers.CurrentCell.ColumnIndex, dgvUsers.CurrentRow.Index))
        End If
    End Sub
#Region "Close, tmrWait"
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    Public Sub tmrWait_Tick(sender As Object, e As EventArgs) Handles tmrWait.Tick
        ' Acts as a one-shot timer: it turns itself off on its first tick.
        tmrWait.Enabled = False
    End Sub
#End Region

#Region "Lektor i Bluetooth"
    Public Sub USBEventHandler(sender As System.Object, e As USBEventArgs)
        EnableControl(e.device)
    End Sub

    Public Sub EnableControl(readertype As Integer)
        ' USB finger enrolment is offered only with the B100ProxHID reader, while the card button
        ' works with any detected reader.
        dgvFingers.Columns.Item(colUSBEnroll.Index).Visible = readertype = ConstantsUSB.READER_ID.B100ProxHID
        btnUSBCard.Enabled = readertype <> ConstantsUSB.READER_ID.NA
        Select Case readertype
            Case ConstantsUSB.READER_ID.B100ProxHID
                btnUSBCard.Image = My.Resources.imgB100PROXUSB
            Case ConstantsUSB.READER_ID.BIOProxHID
                btnUSBCard.Image = My.Resources.imgBIOPROXUSB
            Case ConstantsUSB.READER_ID.Reserved60, ConstantsUSB.READER_ID.ProxE
                btnUSBCard.Image = My.Resources.imgPROXE
            ' With no reader the button keeps the default image but stays disabled from the line
            ' above.
            Case ConstantsUSB.READER_ID.NA
                btnUSBCard.Image = My.Resources.imgB100PROXUSB
        End Select
    End Sub

    Private Function ByteToDecimal(bytes As Byte()) As Decimal


        ' ReDim Preserve pads a short array with zeros so the four reads below stay in range.
        If bytes.Count <> 16 Then ReDim Preserve bytes(16)

        Dim values As Integer() = New Integer(3) {}


        For i As Integer = 0 To 15 Step 4
            ' Reads four little-endian Int32 values from offsets 0, 4, 8 and 12.
            values(i \ 4) = BitConverter.ToInt32(bytes, i)
        Next

        ' New Decimal(Integer()) takes the first three values as a 96-bit integer, low part first,
        ' and the fourth as sign and scale; bytes 01 02 followed by zeros give 513.
        Return New Decimal(values)
    End Function
    Sub EnrollFingerFromUSB(ByVal finger As Integer)
        ' Disabled while the reader works so that neither a second click nor another user can be
        ' chosen meanwhile. The Catch still lets it be re-enabled.
        tlpMain.Enabled = False


        Try
            Dim retFingerData As ConstantsUSB.FingerData = USBReader.GetFingerTemlate

            If retFingerData.ErrorCode = &HFF Then
                ' The template is stored as a comma list of byte values, and it is saved straight
                ' away, unlike a template deletion.
                rowUser("F" & finger.ToString) = String.Join(",", Array.ConvertAll(retFingerData.Template, Function(x) x.ToString))
                rowUser("Q" & finger.ToString) = TemplateTypes.DP
                daUsers.Update(dtUsers)
                dgvFingers.Rows(finger).Cells.Item("ColFingerType").Value = "B100"
                lblEnrolledFingers.Text = String.Format("{0} {1}", My.Resources.EnrolledFingers, getFingerCount)
            Else
                MsgBox(My.Resources.ResourceManager.GetString("USBError" & retFingerData.ErrorCode.ToString))
            End If
        Catch ex As Exception
            MsgBox(Reflection.MethodInfo.GetCurrentMethod.Name & ", Exception: ," & ex.Message)
        End Try
        tlpMain.Enabled = True

    End Sub
#End Region

    Sub AddValueChangedHandler()
        ' The flag stops a second subscription, which would run Characteristic_ValueChanged twice
        ' per notification.
        If Not subscribedForNotifications Then
            AddHandler ReadCharacteristic.ValueChanged, AddressOf Characteristic_ValueChanged
            subscribedForNotifications = True
        End If
    End Sub

End Class
