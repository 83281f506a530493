' Edits access levels: dgvAL lists each level from dtAL by name and RedBr, and picking a row finds
' its DataRow into the shared field rowAL. The detail controls then show that row: a name, eight
' day check boxes, up to seven hour ranges, and two relay permissions for each reader in
' dgvReaders. ShowDetails unpacks the row's Days byte, Hours bit mask and Readers string into the
' controls, and Save packs them back and writes through subDatabaseUpdate. The level with RedBr 1
' always shows as full access with its controls disabled. Grid handlers are attached only after
' the first load and removed on closing, when any pending dtAL changes are written through
' daAccessLevels.
Imports System.Reflection
Public Class frmAL

    ''' <summary>
    ''' The day list has eight boxes; the three hour lists have seven entries each and run in
    ''' parallel, so index a of an enable box matches listComboFrom(a) and listComboTo(a).
    ''' </summary>
    Dim listCheckboxDays As List(Of CheckBox)
    Dim listCheckenableHours As List(Of CheckBox)
    Dim listComboFrom As List(Of ComboBox)
    Dim listComboTo As List(Of ComboBox)

    ''' <summary>
    ''' The dtAL row whose details are shown; Nothing when the lookup by RedBr finds no row, in
    ''' which case the details are cleared.
    ''' </summary>
    Dim rowAL As DataRow

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        listCheckboxDays = New List(Of CheckBox) From {
            CheckDay1, CheckDay2, CheckDay3, CheckDay4, CheckDay5, CheckDay6, CheckDay7, CheckDay8
        }

        listCheckenableHours = New List(Of CheckBox) From {
            CheckBoxEnableHours1, CheckBoxEnableHours2, CheckBoxEnableHours3, CheckBoxEnableHours4, CheckBoxEnableHours5, CheckBoxEnableHours6, CheckBoxEnableHours7
        }

        listComboFrom = New List(Of ComboBox) From {
            ComboBoxFrom1, ComboBoxFrom2, ComboBoxFrom3, ComboBoxFrom4, ComboBoxFrom5, ComboBoxFrom6, ComboBoxFrom7
        }

        listComboTo = New List(Of ComboBox) From {
            ComboBoxTo1, ComboBoxTo2, ComboBoxTo3, ComboBoxTo4, ComboBoxTo5, ComboBoxTo6, ComboBoxTo7
        }

        subSetupText()

        dgvReaders.AutoGenerateColumns = False
        ' With AutoGenerateColumns False, only the columns set up in the designer appear for
        ' dtReaders.
        dgvReaders.DataSource = New BindingSource(dtReaders, Nothing)


    End Sub

    Public Sub subSetupText()
        Me.Text = SiteName & "/" & My.Resources.AccessLevels

        colALName.HeaderText = My.Resources.AccessLevels
        colRedBr.HeaderText = ""


        colReaderName.HeaderText = My.Resources.Reader
        colRelay1.HeaderText = My.Resources.AllowAccessTo & " 1"
        colRelay2.HeaderText = My.Resources.AllowAccessTo & " 2"


        lblName.Text = My.Resources.AccessLevel
        lblValidWeekdays.Text = My.Resources.ValidDays

        ' Day box a gets the text from resource key "WD" & a, so keys WD0 to WD7 must all exist.
        For a = 0 To 7
            listCheckboxDays(a).Text = My.Resources.ResourceManager.GetString("WD" & a.ToString)
        Next

        lblValidHours.Text = My.Resources.ValidHours
        For a = 0 To listCheckenableHours.Count - 1
            listCheckenableHours(a).Text = My.Resources.EnableX
        Next


        LabelALUpdateInfo.Text = My.Resources.ALUpdateInfo

        btnSave.Text = My.Resources.Save
        btnAdd.Text = My.Resources.Add
        btnDelete.Text = My.Resources.Delete
        btnClose.Text = My.Resources.CloseX

    End Sub

    Private Sub frmAL_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'lista access levelima
        For Each rowAL As DataRow In dtAL.Rows
            ' The grid is filled by hand, not bound, so it must be kept in step with dtAL by Add,
            ' Save and Delete.
            dgvAL.Rows.Add(rowAL("Name").ToString, rowAL("RedBr").ToString)
        Next
        SelectFirstAL()

        ' Attached only after the fill and first selection, so adding the initial rows does not
        ' run these handlers.
        AddHandler dgvAL.RowsAdded, AddressOf dgvAL_RowsAdded
        AddHandler dgvAL.RowEnter, AddressOf dgvAL_RowEnter
    End Sub

    Private Sub frmAL_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        RemoveHandler dgvAL.RowsAdded, AddressOf dgvAL_RowsAdded
        RemoveHandler dgvAL.RowEnter, AddressOf dgvAL_RowEnter

        ' Writes any changes still pending in dtAL when the form closes.
        If Not IsNothing(dtAL.GetChanges) Then
            daAccessLevels.Update(dtAL)
        End If


    End Sub

    Private Sub dgvAL_RowEnter(sender As Object, e As DataGridViewCellEventArgs)
        If e.RowIndex >= 0 Then
            ' Rows.Find searches dtAL by its primary key, using the RedBr text held in the hidden
            ' grid column.
            rowAL = dtAL.Rows.Find(CInt(dgvAL(colRedBr.Index, e.RowIndex).Value))
            RefreshDetails()

            ' RedBr 1 is the administrator level, so its controls are disabled.
            Dim isAdminAL As Boolean = CInt(dgvAL(colRedBr.Index, e.RowIndex).Value) = 1
            EnableControls(Not isAdminAL)

        End If
    End Sub

    Private Sub dgvAL_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs)
        ' Only the cell is selected here; rowAL is not changed, so the details shown come from the
        ' current rowAL.
        dgvAL.Item(colALName.Index, e.RowIndex).Selected = True
        RefreshDetails()
    End Sub

    Private Sub txtName_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtName.KeyPress
        ' A True result marks the key as handled, which discards the typed character.
        e.Handled = fnCheckNameBoxKeypress(Asc(e.KeyChar))
    End Sub

    Private Sub txtName_Leave(sender As Object, e As EventArgs) Handles txtName.Leave
        If txtName.TextLength = 0 Then
            ' An emptied name box gets the stored name back, so a level is never left nameless in
            ' the form.
            txtName.Text = rowAL("Name").ToString
        End If
    End Sub

    Private Sub btnCheckAllDays_Click(sender As Object, e As EventArgs) Handles btnCheckAllDays.Click
        For Each cb As CheckBox In listCheckboxDays
            cb.Checked = True
        Next
    End Sub

    Private Sub btnClearAllDays_Click(sender As Object, e As EventArgs) Handles btnClearAllDays.Click
        For Each cb As CheckBox In listCheckboxDays
            cb.Checked = False
        Next
    End Sub


    Private Sub CheckBoxEnableHours1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxEnableHours1.CheckedChanged, CheckBoxEnableHours2.CheckedChanged, CheckBoxEnableHours3.CheckedChanged, CheckBoxEnableHours4.CheckedChanged, CheckBoxEnableHours5.CheckedChanged, CheckBoxEnableHours6.CheckedChanged, CheckBoxEnableHours7.CheckedChanged
        Dim cb As CheckBox = CType(sender, CheckBox)
        ' The sender's position in the list picks which pair of From/To combos to enable.
        Dim i As Integer = listCheckenableHours.FindIndex(Function(z) z.Equals(cb))

        If i > -1 Then
            listComboFrom(i).Enabled = cb.Checked
            listComboTo(i).Enabled = cb.Checked
        End If
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Try
            Help.ShowHelp(Me, HelpFile, HelpNavigator.Topic, "accesslevels.html")
        Catch ex As Exception
            MsgBox(MethodBase.GetCurrentMethod.Name & ", Exception: ," & ex.Message)
        End Try
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' The administrator level (RedBr 1) is shown read-only and is never written, as in Delete.
        If rowAL IsNot Nothing AndAlso CInt(rowAL("RedBr")) <> 1 Then
            ' A relay check box still being edited holds its new value only in the editing cell.
            dgvReaders.EndEdit()
            If txtName.TextLength = 0 Then
                MsgBox(My.Resources.EnterALName)
                txtName.Focus()
                Exit Sub
            End If
            'proveri da ima valovno ime
            If dtAL.Select("RedBr <> " & rowAL("RedBr").ToString & " AND Name = '" & txtName.Text.Replace("'", "''") & "'").FirstOrDefault IsNot Nothing Then
                MsgBox(My.Resources.ALNameExists)
                txtName.Text = rowAL("Name").ToString
                txtName.Focus()
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor
            Try
                rowAL("Name") = txtName.Text
                'dani
                Dim booValidDays As Byte
                ' Bit a is set for each checked day box a; for example, days 0 and 2 give 1 + 4 =
                ' 5, and all eight give 255.
                For a = 0 To 7
                    If listCheckboxDays(a).Checked Then
                        booValidDays += 1 << a
                    End If
                Next
                rowAL("Days") = booValidDays

                'hours
                Dim bitHours As UInt32 = 0
                For a = 0 To listCheckenableHours.Count - 1
                    If listCheckenableHours(a).Checked Then
                        Dim FromIndex As Integer = listComboFrom(a).SelectedIndex
                        Dim ToIndex As Integer = listComboTo(a).SelectedIndex
                        ' Each range sets bits From to To inclusive, so From 8 and To 10 give 256
                        ' + 512 + 1024 = 1792; a range with To before From adds nothing.
                        If ToIndex >= FromIndex Then
                            For b = FromIndex To ToIndex
                                bitHours = bitHours Or (1UI << b)
                            Next
                        End If
                    End If
                Next

                ' Combo index is the hour, and ranges may overlap since bits are ORed; a full day,
                ' bits 0 to 23, is 16777215, the same value Add uses.
                rowAL("Hours") = bitHours

                'readers update
                Dim list = New List(Of String)
                For Each r As DataGridViewRow In dgvReaders.Rows
                    Dim i As Byte = 0
                    ' The two masks share no bit, so ShowDetails
                    ' can test each one with And.
                    If r.Cells("colRelay1").Value Then i += Permissions.Relay1All
                    If r.Cells("colRelay2").Value Then i += Permissions.Relay2All

                    'u svaki slučaj spremi svakog da se nadje u dbase
                    list.Add(r.Cells("colReadersRedBr").Value.ToString & "|" & i.ToString)

                Next
                'spoji listu v string array
                rowAL("Readers") = String.Join(",", list.ToArray)


                'database update
                subDatabaseUpdate(dtAL, daAccessLevels)

                dgvAL.CurrentRow.Cells("colALName").Value = txtName.Text
                ' Blocks the UI thread for one second while the wait cursor is shown.
                System.Threading.Thread.Sleep(1000)

            Catch ex As Exception
                MsgBox(MethodBase.GetCurrentMethod.Name & ", Exception: ," & ex.Message)
            End Try

            Me.Cursor = Cursors.Default

        End If
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Dim strNewAL As String = InputBox(My.Resources.EnterNewALName, My.Resources.AccessLevels)
        If strNewAL <> "" Then
            Try
                'proveri da ima valovno ime
                If dtAL.Select("Name = '" & strNewAL.Replace("'", "''") & "'").FirstOrDefault IsNot Nothing Then
                    MsgBox(My.Resources.ALNameExists)
                    Exit Sub
                End If

                rowAL = dtAL.NewRow
                ' RedBr 0 is only a placeholder; the level's real RedBr is read back after the
                ' database update.
                rowAL("RedBr") = 0
                rowAL("Name") = strNewAL
                rowAL("Days") = 255
                rowAL("Hours") = 16777215
                rowAL("Readers") = ""

                dtAL.Rows.Add(rowAL)

                subDatabaseUpdate(dtAL, daAccessLevels)

                ' Takes the last row of dtAL as the new level, which assumes the update leaves it
                ' last with its stored RedBr.
                rowAL = dtAL.Select().Last
                Dim newIndex As Integer = dgvAL.Rows.Add(rowAL("Name").ToString, rowAL("RedBr").ToString)
                ' Selecting a cell does not move CurrentRow, which Save and Delete use; making the
                ' new row current also runs dgvAL_RowEnter, which enables the controls for it.
                dgvAL.CurrentCell = dgvAL(colALName.Index, newIndex)


            Catch ex As Exception
                MsgBox(MethodBase.GetCurrentMethod.Name & ", Exception: ," & ex.Message)
            End Try

        End If
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click
        If rowAL IsNot Nothing Then
            If CInt(rowAL("RedBr")) <> 1 Then
                'provjeri ima li usere u ovom AL-u
                Dim iUsers As Integer = dtUsers.Select("AL = " & rowAL("RedBr").ToString).Count
                If iUsers > 0 Then
                    MsgBox(My.Resources.ALCannotBeDeleted & vbCrLf & vbCrLf & My.Resources.UsersInAL & ": " & iUsers.ToString)
                    Exit Sub
                End If


                If MsgBox(My.Resources.DeleteAL & " " & rowAL("Name").ToString & "?", MsgBoxStyle.YesNo) = vbYes Then
                    ' The row is marked deleted, and the update removes it from the database and
                    ' dtAL before the grid row is removed and the first level is shown.
                    rowAL.Delete()
                    subDatabaseUpdate(dtAL, daAccessLevels)
                    dgvAL.Rows.RemoveAt(dgvAL.CurrentRow.Index)
                    SelectFirstAL()
                End If
            End If
        End If
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Sub SelectFirstAL()
        ' At least one row must be in dgvAL, since row 0 is read directly. Row 0 is made the
        ' current row (not only selected), because Save and Delete use CurrentRow.
        dgvAL.CurrentCell = dgvAL(colALName.Index, 0)
        dgvAL.Item(colALName.Index, 0).Selected = True
        ' Same lookup as in dgvAL_RowEnter, done directly because the handler is not attached
        ' during the first load.
        rowAL = dtAL.Rows.Find(CInt(dgvAL(colRedBr.Index, 0).Value))
        RefreshDetails()
        ' Row 0 is the administrator level, which stays read-only (as in dgvAL_RowEnter).
        EnableControls(rowAL Is Nothing OrElse CInt(rowAL("RedBr")) <> 1)
    End Sub

    Sub RefreshDetails()
        ' With no row, the detail controls are emptied instead of read.
        If rowAL Is Nothing Then
            ClearDetails()
            Exit Sub
        End If

        ShowDetails()
    End Sub


    Sub ClearDetails()
        txtName.Clear()

        'readers
        For Each r As DataGridViewRow In dgvReaders.Rows
            r.Cells("colRelay1").Value = False
            r.Cells("colRelay2").Value = False
        Next

        ' Unchecks every hour enable box, which also disables its combos; the combo indexes are
        ' left as they are.
        For Each cb As CheckBox In flpHours.Controls.OfType(Of CheckBox)()
            cb.Checked = False
        Next

        For Each cb As CheckBox In flpDays.Controls.OfType(Of CheckBox)()
            cb.Checked = False
        Next


    End Sub

    Sub ShowDetails()
        Try
            ClearDetails()

            txtName.Text = rowAL("Name").ToString

            ' The administrator row is not decoded; it always shows every day, one range from 0 to
            ' 23 and both relays on every reader.
            If CInt(rowAL("RedBr")) = 1 Then
                'admin full access
                For a As Byte = 0 To 7
                    listCheckboxDays(a).Checked = True
                Next

                listCheckenableHours(0).Checked = True
                For a As Integer = 1 To 6
                    listCheckenableHours(a).Checked = False
                Next

                listComboFrom(0).SelectedIndex = 0
                listComboTo(0).SelectedIndex = 23

                'readers
                For Each r As DataGridViewRow In dgvReaders.Rows()
                    dgvReaders.Item(colRelay1.Index, r.Index).Value = True
                    dgvReaders.Item(colRelay2.Index, r.Index).Value = True
                Next

                Exit Sub
            End If


            'dani
            Dim booSelectedDays As Byte = rowAL("Days")
            For a As Byte = 0 To 7
                'shift left
                listCheckboxDays(a).Checked = (booSelectedDays And (1 << a)) > 0
            Next

            'sati
            Dim intSelectedHours As Integer = rowAL("Hours")

            'converter u 32bit array
            Dim bitSelectedHours As BitArray = New BitArray(BitConverter.GetBytes(intSelectedHours))
            ' i is the range row in use; each run of set bits becomes one row. For Hours 1792, bit
            ' 8 starts row 0 with From 8 and To 8, then bits 9 and 10 move To to 10. More than
            ' seven runs go past the last row and raise an exception, which is caught below.
            Dim i As Integer = -1
            Dim previousBit As Boolean = False
            For a As Integer = 0 To 23
                If bitSelectedHours(a) Then
                    If previousBit Then
                        'samo povečaj to time broj
                        listComboTo(i).SelectedIndex = a
                    Else
                        i += 1
                        listCheckenableHours(i).Checked = True
                        listComboFrom(i).SelectedIndex = a
                        listComboTo(i).SelectedIndex = a
                    End If
                End If
                previousBit = bitSelectedHours(a)
            Next

            'clear the rest
            If i < 6 Then
                For a As Integer = i + 1 To 6
                    listCheckenableHours(a).Checked = False
                    listComboFrom(a).SelectedIndex = 0
                    listComboTo(a).SelectedIndex = 23
                Next
            End If

            'readers
            If dgvReaders.Rows.Count > 0 Then
                If rowAL("Readers").ToString.Length > 0 Then
                    Dim items As String() = Split(rowAL("Readers").ToString, ",")

                    Dim list As New List(Of KeyValuePair(Of Integer, Byte))

                    For Each item As String In items
                        ' Each "RedBr|mask" entry becomes a pair, with both strings converted to
                        ' Integer and Byte; an entry without "|" raises an exception.
                        Dim pair As New KeyValuePair(Of Integer, Byte)(Split(item, "|")(0), Split(item, "|")(1))
                        list.Add(pair)
                    Next

                    For Each r As DataGridViewRow In dgvReaders.Rows
                        Dim relay_byte As Byte = 0
                        Dim f As KeyValuePair(Of Integer, Byte) = list.Find(Function(X) X.Key = CInt(r.Cells("colReadersRedBr").Value))
                        ' When no entry matches, List.Find returns the default pair, whose Value 0
                        ' leaves both relays off.
                        If Not IsNothing(f) Then relay_byte = f.Value
                        r.Cells("colRelay1").Value = (relay_byte And Permissions.Relay1All) > 0
                        r.Cells("colRelay2").Value = (relay_byte And Permissions.Relay2All) > 0
                    Next
                End If
            End If

        Catch ex As Exception
            MsgBox(MethodBase.GetCurrentMethod.Name & ", Exception: ," & ex.Message)
        End Try
    End Sub

    Sub EnableControls(EnableControl As Boolean)
        ' Save stays enabled and relies on its own RedBr 1 check, while Delete is disabled here as
        ' well.
        txtName.Enabled = EnableControl

        dgvReaders.Enabled = EnableControl

        flpHours.Enabled = EnableControl
        flpDays.Enabled = EnableControl
        btnDelete.Enabled = EnableControl
    End Sub


End Class
