' Stand-in for the Windows HID layer that Reader.vb calls: kernel32 CreateFile (HID_FileIO),
' hid.dll, kernel32 ReadFile/WriteFile (modHid) and setupapi/user32 device enumeration and
' notifications (modHIDDeviceManagement). None of these DLLs exists here, so every call goes to
' the in-memory stand-in device StandInUsbReader (StandInUsbReader.vb) instead.
Option Strict On
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Threading
Imports Microsoft.Win32.SafeHandles

Friend NotInheritable Class HID_FileIO
    Friend NotInheritable Class SafeNativeMethods
        ''' <summary>
        ''' A valid handle for the stand-in reader's path while it is attached; an invalid one
        ''' (never an exception) for any other path, as CreateFile does for a missing device.
        ''' </summary>
        Friend Shared Function CreateFile(lpFileName As String, dwDesiredAccess As Integer, dwShareMode As Integer,
            lpSecurityAttributes As IntPtr, dwCreationDisposition As Integer, dwFlagsAndAttributes As Integer,
            hTemplateFile As Integer) As SafeFileHandle
            If StandInUsbReader.IsAttached AndAlso
               String.Equals(lpFileName, StandInUsbReader.DevicePath, StringComparison.OrdinalIgnoreCase) Then
                Return New SafeFileHandle(New IntPtr(StandInUsbReader.HandleValue), False)
            End If
            Return New SafeFileHandle(New IntPtr(-1), False)
        End Function
    End Class
End Class

Friend Class modHid
    Friend Structure HIDD_ATTRIBUTES
        Friend Size As Integer
        Friend VendorID As UShort
        Friend ProductID As UShort
        Friend VersionNumber As UShort
    End Structure

    Friend Structure HIDP_CAPS
        Friend Usage As UShort
        Friend UsagePage As UShort
        Friend InputReportByteLength As UShort
        Friend OutputReportByteLength As UShort
    End Structure

    Friend DeviceAttributes As HIDD_ATTRIBUTES
    Friend Capabilities As HIDP_CAPS

    ''' <summary>The interface class GUID of HID devices.</summary>
    Friend Shared Sub HidD_GetHidGuid(ByRef HidGuid As Guid)
        HidGuid = New Guid("4d1e55b2-f16f-11cf-88cb-001111000030")
    End Sub

    Friend Shared Function HidD_GetAttributes(h As SafeFileHandle, ByRef a As HIDD_ATTRIBUTES) As Boolean
        If Not IsOpen(h) OrElse Not StandInUsbReader.IsAttached Then Return False
        a.VendorID = StandInUsbReader.VendorID
        a.ProductID = StandInUsbReader.ProductID
        a.VersionNumber = StandInUsbReader.VersionNumber
        Return True
    End Function

    Friend Function GetDeviceCapabilities(h As SafeFileHandle) As HIDP_CAPS
        Dim caps As HIDP_CAPS
        caps.UsagePage = &HFF00US
        caps.Usage = 1
        caps.InputReportByteLength = StandInUsbReader.ReportLength
        caps.OutputReportByteLength = StandInUsbReader.ReportLength
        Return caps
    End Function

    Friend Function GetHidUsage(caps As HIDP_CAPS) As String
        Return caps.UsagePage.ToString("X4") & caps.Usage.ToString("X4")
    End Function

    ''' <summary>
    ''' Drops nothing: Reader flushes before posting the read that follows an interim (&amp;HB4)
    ''' reply, and that read must still get the reply already on its way.
    ''' </summary>
    Friend Function FlushQueue(h As SafeFileHandle) As Boolean
        Return IsOpen(h)
    End Function

    Friend Shared Function IsOpen(h As SafeFileHandle) As Boolean
        Return h IsNot Nothing AndAlso Not h.IsInvalid AndAlso Not h.IsClosed
    End Function

    Friend Class OutputReportViaInterruptTransfer
        ''' <summary>Hands a copy of the 65-byte output report to the device.</summary>
        Friend Function Write(reportBuffer() As Byte, writeHandle As SafeFileHandle) As Boolean
            If Not IsOpen(writeHandle) Then Return False
            Return StandInUsbReader.Receive(reportBuffer)
        End Function
    End Class

    Friend Class InputReportViaInterruptTransfer
        ''' <summary>
        ''' Blocks until the device sends one input report (65 bytes, [0] = report ID 0) or until
        ''' gintUSBWaitTime ms pass. myDeviceDetected is left as it is.
        ''' </summary>
        Friend Sub Read(ByVal hidHandle As SafeFileHandle, ByVal readHandle As SafeFileHandle, ByVal writeHandle As SafeFileHandle,
                        ByRef myDeviceDetected As Boolean, ByRef readBuffer() As Byte, ByRef success As Boolean)
            success = StandInUsbReader.Send(readHandle, ConstantsUSB.gintUSBWaitTime, readBuffer)
        End Sub
    End Class
End Class

''' <summary>
''' Enumeration finds the stand-in reader while it is attached. A registered window is told of
''' its removal as Windows would tell it: a WM_DEVICECHANGE / DBT_DEVICEREMOVECOMPLETE message
''' whose LParam points to the device path (UTF-16), delivered to the window's WndProc on its
''' own thread. Only removals that happen while the program runs are reported this way.
''' </summary>
Friend Class modHIDDeviceManagement
    Private Class Registration
        Friend Id As IntPtr
        Friend Window As IntPtr
        Friend Path As String
    End Class

    Private Shared ReadOnly Registrations As New List(Of Registration)
    Private Shared Watcher As Timer
    Private Shared WasAttached As Boolean
    Private Shared LastId As Integer = &H1000
    Private Shared ReadOnly WndProcMethod As MethodInfo =
        GetType(Control).GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic)

    Friend Function FindDeviceFromGuid(myGuid As Guid, ByRef devicePathName() As String) As Boolean
        If Not StandInUsbReader.IsAttached Then Return False
        devicePathName = {StandInUsbReader.DevicePath}
        Return True
    End Function

    Friend Function RegisterForDeviceNotifications(devicePathName As String, formHandle As IntPtr, classGuid As Guid, ByRef deviceNotificationHandle As IntPtr) As Boolean
        SyncLock Registrations
            LastId += 1
            deviceNotificationHandle = New IntPtr(LastId)
            Registrations.Add(New Registration With {.Id = deviceNotificationHandle, .Window = formHandle, .Path = devicePathName})
            If Watcher Is Nothing Then
                WasAttached = StandInUsbReader.IsAttached
                Watcher = New Timer(AddressOf Poll, Nothing, 200, 200)
            End If
        End SyncLock
        Return True
    End Function

    Friend Sub StopReceivingDeviceNotifications(deviceNotificationHandle As IntPtr)
        SyncLock Registrations
            Registrations.RemoveAll(Function(r) r.Id = deviceNotificationHandle)
            If Registrations.Count = 0 AndAlso Watcher IsNot Nothing Then
                Watcher.Dispose()
                Watcher = Nothing
            End If
        End SyncLock
    End Sub

    Friend Function DeviceNameMatch(m As Message, mydevicePathName As String) As Boolean
        If m.LParam = IntPtr.Zero OrElse mydevicePathName Is Nothing Then Return False
        Return String.Equals(Marshal.PtrToStringUni(m.LParam), mydevicePathName, StringComparison.OrdinalIgnoreCase)
    End Function

    Private Shared Sub Poll(state As Object)
        Dim targets As Registration()
        SyncLock Registrations
            Dim attached = StandInUsbReader.IsAttached
            If attached = WasAttached Then Return
            WasAttached = attached
            If attached Then Return
            targets = Registrations.ToArray()
        End SyncLock
        For Each r In targets
            Dim window = Control.FromHandle(r.Window)
            Try
                If window Is Nothing OrElse window.IsDisposed OrElse Not window.IsHandleCreated Then
                    SyncLock Registrations
                        Registrations.Remove(r)
                    End SyncLock
                Else
                    window.BeginInvoke(New MethodInvoker(Sub() DeliverRemoval(window, r)))
                End If
            Catch ex As InvalidOperationException
                ' The window was destroyed meanwhile.
            End Try
        Next
    End Sub

    Private Shared Sub DeliverRemoval(window As Control, r As Registration)
        Dim name = Marshal.StringToHGlobalUni(r.Path)
        Try
            Dim m = Message.Create(r.Window, ConstantsUSB.WM_DEVICECHANGE, New IntPtr(ConstantsUSB.DBT_DEVICEREMOVECOMPLETE), name)
            WndProcMethod.Invoke(window, New Object() {m})
        Finally
            Marshal.FreeHGlobal(name)
        End Try
    End Sub
End Class
