Imports System.Runtime.InteropServices
Imports System.Threading
Imports Camera_NET
Imports DesktopReader
Imports DesktopReader.Invocations
Imports DesktopReader.Enumerations
Imports DesktopReader.Events
Imports Windows.Devices.Enumeration
Imports Windows.Devices.Bluetooth
Imports Windows.Devices.Bluetooth.GenericAttributeProfile
Imports Windows.Storage.Streams
Imports Syncfusion.XlsIO

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmUsers
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False the call comes from the finalizer, where other managed
            ' objects may already be finalized, so components is released only on an explicit
            ' Dispose. It stays Nothing when the form holds no designer components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form still releases its handle and controls even if
            ' releasing components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents colDeleteFinger As DataGridViewButtonColumn
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents TabAdvanced As TabPage
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents LabelPINAction As Label
    Friend WithEvents LabelCardAction As Label
    Friend WithEvents LabelPINActionDescription As Label
    Friend WithEvents LabelCardActionDescription As Label
    Friend WithEvents LabelBluetoothActionDescription As Label
    Friend WithEvents LabelBluetoothRelay1 As Label
    Friend WithEvents LabelBluetoothRelay2 As Label
    Friend WithEvents FlowLayoutPanel9 As FlowLayoutPanel
    Friend WithEvents btnDeleteUserData As Button
    Friend WithEvents lblRelayInfo As Label
    Friend WithEvents TabDetails As TabPage
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents txtDetail1 As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtDetail4 As TextBox
    Friend WithEvents txtDetail5 As TextBox
    Friend WithEvents txtDetail3 As TextBox
    Friend WithEvents txtDetail2 As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnExcel As Button
    Friend WithEvents lblEnrolledFingers As Label
    Friend WithEvents lblCardReadInfo As Label
    Friend WithEvents lblPINDescription As Label
    Friend WithEvents TableLayoutPanel3 As TableLayoutPanel

    ''' <summary>
    ''' Friend, so code elsewhere in the assembly can read or set the row this form works on.
    ''' </summary>
    Friend rowUser As DataRow

#Region "Legic reader variables"
    Private USBReader As Reader
#Region "Bluetooth reader variables"
    ''' <summary>Variable that represent bluetooth device</summary>
    Private SelectedBluetoothLeDevice As BluetoothLEDevice

    ''' <summary>Variable that represent services for bluetooth device</summary>
    Private SelectedService As GattDeviceService

    ''' <summary>Reader characteristic that will be used to read date from the bluetooth device</summary>
    Private ReadCharacteristic As GattCharacteristic

    ''' <summary>Reader characteristic that will be used to write date from the bluetooth device</summary>
    Private WriteCharacteristic As GattCharacteristic

    ''' <summary>Status for received data</summary>
    Private RxStatus As Integer

    ''' <summary>Received data</summary>
    Private ReceivedData As Byte()

    ''' <summary>Pairing key that was used to pair with the device</summary>
    Private PairingKey As Byte()

    ''' <summary>Reader password. Should be defined in the configuration reader software.</summary>
    Private ReaderPassword As String

    ''' <summary>Serial number that belongs to the Legic reader</summary>
    Private ReaderSerial As String
#End Region
#End Region
End Class
