' Builds the users form: the constructor wires designer controls into indexed lists, localizes
' every caption through subSetupText, and binds the user grid, access-level combo and relay-action
' combos to shared tables and the action dictionaries. The forward dictionaries turn stored byte
' codes into display text, and the reverse ones turn the chosen text back into a code. Load
' selects the first user, fills the editors by calling the RowEnter handler directly, and opens
' the USB reader. FormClosing detaches the same handlers and disposes that reader. The remaining
' fields keep Bluetooth session state for the rest of the partial class.
Partial Public Class frmUsers
    Inherits System.Windows.Forms.Form

    Private WithEvents tmrWait As Timer

    Public Sub New()
        Me.InitializeComponent()
        ' The labels must be in listDetails before subSetupText runs, because its last loop reads
        ' listDetails by index.
        listDetails.AddRange(New Label() {Label1, Label2, Label3, Label4, Label5})
        subSetupText()

        ' The boxes alternate between relays, so even indices belong to relay 1 and odd ones to
        ' relay 2: 0 and 1 are Default, 2 and 3 are Open, 4 and 5 are Close.
        listCheckBT.AddRange(New CheckBox() {CheckBluetoothRelay1Default, CheckBluetoothRelay2Default, CheckBluetoothRelay1Open, CheckBluetoothRelay2Open,
                CheckBluetoothRelay1Close, CheckBluetoothRelay2Close})
        listDetailsText.AddRange(New TextBox() {txtDetail1, txtDetail2, txtDetail3, txtDetail4, txtDetail5})

        ' Builds the names ComboFinger11Relay1, ComboFinger11Relay2, ComboFinger12Relay1 and
        ' ComboFinger12Relay2. The search is recursive, so the combos can sit inside tab pages.
        ' The dictionaries are already filled here because member initializers run before the
        ' constructor body.
        For I As Byte = 11 To 12
            Dim cbRelay1 As ComboBox = Me.Controls.Find("ComboFinger" + I.ToString() + "Relay1", True).OfType(Of ComboBox)().FirstOrDefault()
            cbRelay1.DataSource = New BindingSource(dicActions1, Nothing)
            cbRelay1.Text = My.Resources.NoAction

            Dim cbRelay2 As ComboBox = Me.Controls.Find("ComboFinger" + I.ToString() + "Relay2", True).OfType(Of ComboBox)().FirstOrDefault()
            cbRelay2.DataSource = New BindingSource(dicActions2, Nothing)
            cbRelay2.Text = My.Resources.NoAction
        Next

        ComboBoxAL.DataSource = dtAL

        ' With auto-generation off, the grid shows only its designer columns, each bound to a
        ' table field.
        dgvUsers.AutoGenerateColumns = False
        dgvUsers.DataSource = New BindingSource(dtUsers, Nothing)

        ' The finger grid offers only three choices, while the Bluetooth checkboxes add Keep ON
        ' and Keep OFF.
        colRelay1Operation.DataSource = New String() {My.Resources.NoAction, My.Resources.DefaultAction, My.Resources.Toggle}
        colRelay2Operation.DataSource = New String() {My.Resources.NoAction, My.Resources.DefaultAction, My.Resources.Toggle}
    End Sub

    ''' <summary>
    ''' Relay 1 uses codes 0, 1 and 5, and relay 2 uses 0, 2 and 10. Apart from no action, each
    ''' relay-2 code is twice the matching relay-1 code.
    ''' </summary>
    ReadOnly Property dicActions1 As New Dictionary(Of Byte, String) From {{0, My.Resources.NoAction}, {1, My.Resources.DefaultAction}, {5, My.Resources.Toggle}}
    ReadOnly Property dicActions2 As New Dictionary(Of Byte, String) From {{0, My.Resources.NoAction}, {2, My.Resources.DefaultAction}, {10, My.Resources.Toggle}}

    ''' <summary>
    ''' The reverse maps need the three resource strings to differ, because a repeated key makes the
    ''' initializer throw.
    ''' </summary>
    ReadOnly Property dicActions1Reverse As New Dictionary(Of String, Byte) From {{My.Resources.NoAction, 0}, {My.Resources.DefaultAction, 1}, {My.Resources.Toggle, 5}}
    ReadOnly Property dicActions2Reverse As New Dictionary(Of String, Byte) From {{My.Resources.NoAction, 0}, {My.Resources.DefaultAction, 2}, {My.Resources.Toggle, 10}}

    ''' <summary>
    ''' Because it adds finger rows, this must run only once per form, or the grid gets a second set
    ''' of ten rows.
    ''' </summary>
    Sub subSetupText()
        Me.Text = SiteName & "/" & My.Resources.Users
        colName.HeaderText = My.Resources.NameX
        colEnabled.HeaderText = My.Resources.EnableX

        Me.TabBasic.Text = My.Resources.Basic
        TabDetails.Text = My.Resources.Details
        TabAdvanced.Text = My.Resources.Advanced
        TabBiometry.Text = My.Resources.Biometry

        lblUserName.Text = My.Resources.NameX
        lblValidity.Text = My.Resources.Validity
        lblFrom.Text = My.Resources.FromX
        lblTo.Text = My.Resources.ToX

        lblAL.Text = My.Resources.AccessLevel
        lblCardNumber.Text = My.Resources.CardID
        btnCardFromReader.Text = My.Resources.getCardIDFromBluetooth
        btnUSBCard.Text = My.Resources.ReadCardFromUSB
        lblCardReadInfo.Text = My.Resources.CardReadInfo

        lblPIN.Text = My.Resources.PIN
        ' Replaces the placeholder word AccessAppName in the resource text with the branded app
        ' name from OEM.
        lblPINDescription.Text = Replace(My.Resources.PINDescription, "AccessAppName", OEM.AccessAppName)

        ' Putting a line break after each comma wraps the hint into one item per line.
        Label1.Text = Replace(My.Resources.emailsseparated, ",", $",{vbNewLine}")
        Label2.Text = Replace(My.Resources.Phonesseparated, ",", $",{vbNewLine}")

        LabelPINAction.Text = My.Resources.PIN & vbNewLine & My.Resources.Action
        lblRelay1PIN.Text = My.Resources.Relay & " 1"
        lblRelay2PIN.Text = My.Resources.Relay & " 2"
        LabelPINActionDescription.Text = "txdrtfh"

        LabelCardAction.Text = My.Resources.Card & vbNewLine & My.Resources.Action
        lblRelay1Card.Text = My.Resources.Relay & " 1"
        lblRelay2Card.Text = My.Resources.Relay & " 2"
        LabelCardActionDescription.Text = My.Resources.CardActionDesc

        ' Splitting on spaces and joining with line feeds puts each word on its own line.
        lblBluetoothRelay1Permissions.Text = Join(Split(My.Resources.BluetoothPermissions, " "), vbLf)

        LabelBluetoothActionDescription.Text = Replace(My.Resources.BluetoothActionDesc & vbNewLine & vbNewLine & My.Resources.BluetoothActionDesc1, "AccessAppName", OEM.AccessAppName)

        LabelBluetoothRelay1.Text = My.Resources.Relay & " 1"
        CheckBluetoothRelay1Default.Text = My.Resources.DefaultAction
        CheckBluetoothRelay1Open.Text = My.Resources.KeepON
        CheckBluetoothRelay1Close.Text = My.Resources.KeepOFF

        LabelBluetoothRelay2.Text = My.Resources.Relay & " 2"
        CheckBluetoothRelay2Default.Text = My.Resources.DefaultAction
        CheckBluetoothRelay2Open.Text = My.Resources.KeepON
        CheckBluetoothRelay2Close.Text = My.Resources.KeepOFF

        lblRelayInfo.Text = $"{My.Resources.RelayInfo}{vbCr}{My.Resources.NoAction} - {My.Resources.RelayInfoNoAction}{vbCr}{My.Resources.DefaultAction} - {My.Resources.RelayInfoDefault}{vbCrLf}{My.Resources.Toggle} - {My.Resources.RelayInfoToggle}{vbCrLf}{My.Resources.KeepON} - {My.Resources.RelayInfoKeepON}{vbCrLf}{My.Resources.KeepOFF} - {My.Resources.RelayInfoKeepOFF}"

        colImage.HeaderText = My.Resources.Finger
        colFingerType.HeaderText = My.Resources.Type
        colRelay1Operation.HeaderText = My.Resources.Relay & " 1"
        colRelay2Operation.HeaderText = My.Resources.Relay & " 2"
        colUSBEnroll.HeaderText = My.Resources.USBReader
        colBTEnroll.HeaderText = My.Resources.Bluetooth
        colDeleteFinger.HeaderText = My.Resources.Delete

        For I As Integer = 0 To 9
            dgvFingers.Rows.Add()
            dgvFingers.Rows(I).Cells("colImage").Value = My.Resources.ResourceManager.GetObject($"imgFinger{(I + 1).ToString()}")
            dgvFingers.Item(colUSBEnroll.Index, I).Value = My.Resources.Enroll
            dgvFingers.Item(colBTEnroll.Index, I).Value = My.Resources.Enroll
            dgvFingers.Item(colDeleteFinger.Index, I).Value = My.Resources.Delete
        Next

        btnExcel.Text = My.Resources.ExportExcel
        btnDeleteUserData.Text = My.Resources.DeleteUserData
        btnSave.Text = My.Resources.Save
        btnClose.Text = My.Resources.CloseX

        ' Fills Label3 to Label5 from system rows found by key. For example, I = 2 reads the
        ' Value1 field of row "Detail1" into listDetails(2), which is Label3.
        For I As Byte = 2 To 4
            listDetails(I).Text = dtSistem.Rows.Find($"Detail{I - 1}")("Value1").ToString
        Next
    End Sub

    ReadOnly Property listCheckBT As New List(Of CheckBox)

    ReadOnly Property listDetails As New List(Of Label)

    ReadOnly Property listDetailsText As New List(Of TextBox)

    ''' <summary>
    ''' The handler is attached before the first row is selected. It is then called directly with
    ''' row 0, because setting Selected does not move the current cell and so does not raise
    ''' RowEnter. This needs at least one user row.
    ''' </summary>
    Private Sub frmUsers_Load(sender As Object, e As EventArgs) Handles Me.Load
        lblEnrolledFingers.Text = $"{My.Resources.EnrolledFingers} {getFingerCount()}"
        AddHandler dgvUsers.RowEnter, AddressOf dgvUsers_RowEnter
        dgvUsers.Rows(0).Selected = True
        dgvUsers_RowEnter(dgvUsers, New DataGridViewCellEventArgs(0, 0))

        USBReader = New DesktopReader.Reader()
        AddHandler USBReader.USBEvent, AddressOf USBEventHandler

        ' Whether the reader reports an attached device decides which controls start enabled.
        EnableControl(USBReader.AttachedDevice)

        AddHandler ComboFinger11Relay1.MouseWheel, AddressOf ComboBox_MouseWheel
        AddHandler ComboFinger11Relay2.MouseWheel, AddressOf ComboBox_MouseWheel
        AddHandler ComboFinger12Relay1.MouseWheel, AddressOf ComboBox_MouseWheel
        AddHandler ComboFinger12Relay2.MouseWheel, AddressOf ComboBox_MouseWheel
    End Sub

    ''' <summary>
    ''' Removes exactly the handlers added in Load. The reader is checked for Nothing, unhooked,
    ''' disposed and cleared.
    ''' </summary>
    Private Sub frmUsers_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        RemoveHandler dgvUsers.RowEnter, AddressOf dgvUsers_RowEnter
        RemoveHandler ComboFinger11Relay1.MouseWheel, AddressOf ComboBox_MouseWheel
        RemoveHandler ComboFinger11Relay2.MouseWheel, AddressOf ComboBox_MouseWheel
        RemoveHandler ComboFinger12Relay1.MouseWheel, AddressOf ComboBox_MouseWheel
        RemoveHandler ComboFinger12Relay2.MouseWheel, AddressOf ComboBox_MouseWheel

        If USBReader IsNot Nothing Then
            RemoveHandler USBReader.USBEvent, AddressOf USBEventHandler
            USBReader.Dispose()
            USBReader = Nothing
        End If
    End Sub

    ReadOnly Property ServiceGUID As New Guid("49535343-fe7d-4ae5-8fa9-9fafd205e455")

    ReadOnly Property ReadGUID As New Guid("49535343-1e4d-4bd9-ba61-23c647249616")

    ReadOnly Property WriteGUID As New Guid("49535343-8841-43f4-a8d4-ecbe34729bb3")

    Dim subscribedForNotifications As Boolean = False

    ''' <summary>
    ''' VB gives the upper bound, so each key array holds 16 bytes, indices 0 to 15.
    ''' </summary>
    Dim PrivateKey(15) As Byte

    Dim SessionKey(15) As Byte

    ''' <summary>
    ''' Set once for each form instance. Rnd is below 1, so the product is below 10000 and its
    ''' ceiling falls between 0 and 10000; for example, 0.12341 gives 1234.1, which rounds up to
    ''' 1235.
    ''' </summary>
    Property RandomNumber As Integer = CInt(Math.Ceiling(Rnd() * 10000))

    Dim LoggedToDevice As Boolean = False
End Class
