' Designer half of a form for reader settings: it disposes the form's component container and
' declares the form's controls as WithEvents fields. It also holds form state: a DataRow, two
' lists of day checkboxes, an integer array, and a Bluetooth LE device with a GATT service, read
' and write characteristics, and receive and pairing byte buffers.
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Runtime.InteropServices

Imports Windows.Devices.Bluetooth
Imports Windows.Devices.Bluetooth.GenericAttributeProfile
Imports Windows.Storage.Streams


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmReaders
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the component container
        ' throws.
        Try
            ' When disposing is False, the call comes from finalization, so the managed components
            ' are left alone and only the base cleanup runs.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, any handler with a Handles clause on a control is
    ''' attached again each time a control instance is assigned to the field.
    ''' </summary>
    Friend WithEvents btnDeleteAllEvents As Button
    Friend WithEvents LabelCardWiegandInfo As Label
    Friend WithEvents btnShowPassword As Button
    Friend WithEvents lblSyncReaderInfo As Label
    Friend WithEvents lblMobileSoftwareInfo As Label
    Friend WithEvents flpMainButtons As FlowLayoutPanel
    Friend WithEvents lblAutoOpen2 As Label
    Friend WithEvents lblAutoOpen1 As Label
    Friend WithEvents dtpAutoOpen1 As DateTimePicker
    Friend WithEvents lblTo1 As Label
    Friend WithEvents dtpAutoClose1 As DateTimePicker
    Friend WithEvents CheckDay1 As CheckBox
    Friend WithEvents CheckDay2 As CheckBox
    Friend WithEvents CheckDay3 As CheckBox
    Friend WithEvents CheckDay4 As CheckBox
    Friend WithEvents CheckDay5 As CheckBox
    Friend WithEvents CheckDay6 As CheckBox
    Friend WithEvents CheckDay7 As CheckBox
    Friend WithEvents CheckDay8 As CheckBox
    Friend WithEvents dtpAutoOpen2 As DateTimePicker
    Friend WithEvents lblTo2 As Label
    Friend WithEvents dtpAutoClose2 As DateTimePicker
    Friend WithEvents CheckDay9 As CheckBox
    Friend WithEvents CheckDay10 As CheckBox
    Friend WithEvents CheckDay11 As CheckBox
    Friend WithEvents CheckDay12 As CheckBox
    Friend WithEvents CheckDay13 As CheckBox
    Friend WithEvents CheckDay14 As CheckBox
    Friend WithEvents CheckDay15 As CheckBox
    Friend WithEvents CheckDay16 As CheckBox
    Friend WithEvents lblFrom2 As Label
    Friend WithEvents lblFrom1 As Label
    Friend WithEvents flpDetails As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel3 As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel2 As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel4 As FlowLayoutPanel
    Friend WithEvents lblPasswordChars1 As Label
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents tabBasic As TabPage
    Friend WithEvents TabRelay1 As TabPage
    Friend WithEvents TabRelay2 As TabPage
    Friend WithEvents FlowLayoutPanel5 As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel6 As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel7 As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel8 As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel9 As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel11 As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel10 As FlowLayoutPanel
    Friend WithEvents lblAutoOpenWarning As Label

    Friend rowReader As DataRow

    ''' <summary>
    ''' ReadOnly covers both lists in this combined declaration, so each can be assigned only here
    ''' or in a constructor, but items can still be added or removed.
    ''' </summary>
    Private ReadOnly listCheckboxDays1 As List(Of CheckBox), listCheckboxDays2 As List(Of CheckBox)

    Dim AO() As Integer

    ''' <summary>
    ''' Reading and writing go through two separate characteristic fields, so each must be set
    ''' before it is used, even when both point at the same characteristic.
    ''' </summary>
    Private SelectedBluetoothLeDevice As BluetoothLEDevice
    Private SelectedService As GattDeviceService
    Private ReadCharacteristic As GattCharacteristic
    Private WriteCharacteristic As GattCharacteristic

    ''' <summary>
    ''' Until they are assigned, RxStatus is 0 and both arrays are Nothing, so check them for
    ''' Nothing before reading Length or indexing.
    ''' </summary>
    Private RxStatus As Integer
    Private ReceivedData() As Byte
    Private PairingKey() As Byte

End Class
