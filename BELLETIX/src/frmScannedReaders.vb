Public Class frmScannedReaders
    ''' <summary>
    ''' Filled only when a select cell is clicked, just before DialogResult becomes OK, so callers
    ''' should read it only after an OK result.
    ''' </summary>
    Friend ReaderID As String
    Dim ShowListed As Boolean
    Dim ShowUnlisted As Boolean
    Dim ShowOffline As Boolean
    Public Sub New(_ShowListed As Boolean, _ShowUnlisted As Boolean, _ShowOffline As Boolean, AutoRefresh As Boolean, ShowButton As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        colSelect.Visible = ShowButton
        Timer1.Enabled = AutoRefresh
        btnRefresh.Visible = Not AutoRefresh

        ' These three flags are read on every refresh to decide which readers get a row.
        ShowListed = _ShowListed
        ShowUnlisted = _ShowUnlisted
        ShowOffline = _ShowOffline
        Me.Text = My.Resources.ScanedReaders
        colID.HeaderText = My.Resources.SerialID
        colReader.HeaderText = My.Resources.Reader
        colOnline.HeaderText = My.Resources.Online
        colSelect.HeaderText = My.Resources.SelectX
        colSignal.HeaderText = My.Resources.Signal
        btnRefresh.Text = My.Resources.Refresh
        btnCancel.Text = My.Resources.CloseX
    End Sub

    Private Sub frmScannedReaders_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        RefreshReaders()
    End Sub
    Sub RefreshReaders()
        ' Clearing first lets each timer tick or refresh rebuild the grid instead of appending
        ' duplicate rows.
        dgvReaders.Rows.Clear()
        ' With ShowOffline, every watched reader is listed and marked online only if it is also in
        ' listWatchedReaders; otherwise only listWatchedReaders is shown and each row is online.
        If ShowOffline Then
            For Each SerialID As ULong In listAllWatchedReaders
                ' The serial is 12 upper-case hex digits, as the Serial lookup compares it.
                Dim Serial As String = Hex(SerialID).PadLeft(12, "0"c)
                Dim Online As Boolean = listWatchedReaders.Contains(SerialID)
                If dtReaders IsNot Nothing Then
                    ' A serial of 255 becomes "0000000000FF"; FirstOrDefault returns Nothing when
                    ' no row matches, which marks the reader as unlisted.
                    Dim drDevice = dtReaders.Select("Serial = '" & Serial & "'").FirstOrDefault
                    If drDevice Is Nothing Then
                        If ShowUnlisted Then
                            dgvReaders.Rows.Add(Serial, "", Online, My.Resources.SelectX)
                        End If
                    Else
                        If ShowListed Then
                            ' Listed readers in this branch get an empty select cell text.
                            dgvReaders.Rows.Add(Serial, drDevice.Item("Name").ToString, Online, "")
                        End If
                    End If
                Else
                    ' Without a reader table, every serial counts as unlisted.
                    If ShowUnlisted Then
                        dgvReaders.Rows.Add(Serial, "", Online, My.Resources.SelectX)
                    End If
                End If
            Next
        Else
            For Each SerialID As ULong In listWatchedReaders
                Dim Serial As String = Hex(SerialID).PadLeft(12, "0"c)


                ' Starts as Nothing so a missing table falls through to the unlisted case below.
                Dim drDevice As DataRow = Nothing
                If dtReaders IsNot Nothing Then
                    drDevice = dtReaders.Select("Serial = '" & Serial & "'").FirstOrDefault
                End If
                If drDevice Is Nothing Then
                    If ShowUnlisted Then
                        dgvReaders.Rows.Add(Serial, "", True, My.Resources.SelectX)
                    End If
                Else
                    If ShowListed Then
                        ' Unlike the offline branch, listed readers here also get the select text.
                        dgvReaders.Rows.Add(Serial, drDevice.Item("Name").ToString, True, My.Resources.SelectX)
                    End If
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' Only runs when AutoRefresh enabled the timer in the constructor.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        RefreshReaders()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Try
            Help.ShowHelp(Me, HelpFile, HelpNavigator.Topic, "scanner.html")
        Catch ex As Exception
            ' The message includes the handler's name to show where the help call failed.
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name & ", Exception: ," & ex.Message)
        End Try
    End Sub

    Private Sub dgvReaders_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvReaders.CellContentClick
        ' A row index of -1 is the header, so header clicks are ignored.
        If e.RowIndex >= 0 Then
            If e.ColumnIndex = colSelect.Index Then
                ReaderID = dgvReaders.Item(colID.Index, e.RowIndex).Value.ToString
                ' Setting DialogResult closes the form when it is shown modally and hands ReaderID
                ' back to the caller.
                Me.DialogResult = DialogResult.OK
            End If
        End If
    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        RefreshReaders()
    End Sub
End Class
