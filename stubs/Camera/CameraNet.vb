' Stand-in for Camera_NET (a DirectShow webcam library, not served) and the two DirectShowLib types
' its device list hands out (DsDevice, IMoniker): the plain surface a camera form needs. There is no
' real device: CameraChoice lists one stand-in camera, and CameraControl shows generated frames
' (a moving colour gradient with the device name, the frame size and a timestamp), ten a second.
' A snapshot is the current frame at the camera's resolution.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports DirectShowLib

Namespace Global.DirectShowLib
    ''' <summary>Names a capture device (a COM moniker in the real library).</summary>
    Public Interface IMoniker
    End Interface

    Public Class DsDevice
        Public Sub New(name As String, mon As IMoniker)
            Me.Name = name
            Me.Mon = mon
        End Sub
        Public ReadOnly Property Name As String
        Public ReadOnly Property Mon As IMoniker
    End Class
End Namespace

Namespace Global.Camera_NET
    Public Class Resolution
        Public Sub New(width As Integer, height As Integer)
            Me.Width = width
            Me.Height = height
        End Sub
        Public ReadOnly Property Width As Integer
        Public ReadOnly Property Height As Integer
        Public Overrides Function ToString() As String
            Return $"{Width}x{Height}"
        End Function
    End Class

    Public Class ResolutionList
        Inherits List(Of Resolution)
    End Class

    ''' <summary>The device list.</summary>
    Public Class CameraChoice
        Implements IDisposable
        Public ReadOnly Property Devices As New List(Of DsDevice)
        Public Sub UpdateDeviceList()
            Devices.Clear()
            Devices.Add(New DsDevice(StandInMoniker.Only.Name, StandInMoniker.Only))
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            Devices.Clear()
        End Sub
    End Class

    Public Class Camera
        Public Shared Function GetResolutionList(moniker As IMoniker) As ResolutionList
            Return New ResolutionList From {New Resolution(640, 480), New Resolution(320, 240), New Resolution(1280, 720)}
        End Function
    End Class

    Friend Class StandInMoniker
        Implements IMoniker
        Public Shared ReadOnly Only As New StandInMoniker()
        Public ReadOnly Name As String = "Stand-in camera"
    End Class

    ''' <summary>Shows the live picture of the camera set with SetCamera, scaled to fit.</summary>
    Public Class CameraControl
        Inherits UserControl
        Private ReadOnly timer As New System.Windows.Forms.Timer() With {.Interval = 100}
        Private device As StandInMoniker

        Public Sub New()
            DoubleBuffered = True
            BackColor = Color.Black
            AddHandler timer.Tick, Sub(s, e) Invalidate()
        End Sub

        Public ReadOnly Property CameraCreated As Boolean
            Get
                Return device IsNot Nothing
            End Get
        End Property

        Public ReadOnly Property Resolution As Resolution

        ''' <summary>Opens the camera; resolution Nothing takes the first one the camera offers.</summary>
        Public Sub SetCamera(moniker As IMoniker, resolution As Resolution)
            CloseCamera()
            device = TryCast(moniker, StandInMoniker)
            If device Is Nothing Then Throw New ArgumentException("No such camera.", NameOf(moniker))
            _Resolution = If(resolution, Camera.GetResolutionList(moniker)(0))
            timer.Start()
            Invalidate()
        End Sub

        Public Sub CloseCamera()
            timer.Stop()
            device = Nothing
            _Resolution = Nothing
            Invalidate()
        End Sub

        ''' <summary>The current frame at the camera's resolution (the caller owns the bitmap).</summary>
        Public Function SnapshotSourceImage() As Bitmap
            If device Is Nothing Then Throw New InvalidOperationException("The camera is not created.")
            Dim bmp As New Bitmap(Resolution.Width, Resolution.Height)
            Using g = Graphics.FromImage(bmp)
                DrawFrame(g, Date.Now)
            End Using
            Return bmp
        End Function

        ''' <summary>As shown: the same frame (no overlays here).</summary>
        Public Function SnapshotOutputImage() As Bitmap
            Return SnapshotSourceImage()
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If device Is Nothing Then Return
            Dim k = Math.Min(ClientSize.Width / Resolution.Width, ClientSize.Height / Resolution.Height)
            If k <= 0 Then Return
            e.Graphics.TranslateTransform(CSng((ClientSize.Width - Resolution.Width * k) / 2), CSng((ClientSize.Height - Resolution.Height * k) / 2))
            e.Graphics.ScaleTransform(CSng(k), CSng(k))
            DrawFrame(e.Graphics, Date.Now)
        End Sub

        ''' <summary>One frame: a gradient whose angle turns with time, a head-and-shoulders shape, and
        ''' the device name, frame size and time.</summary>
        Private Sub DrawFrame(g As Graphics, time As Date)
            Dim w = Resolution.Width, h = Resolution.Height
            Dim angle = CSng((time.TimeOfDay.TotalSeconds * 36) Mod 360)
            Using bg As New LinearGradientBrush(New Rectangle(0, 0, w, h), Color.SteelBlue, Color.Orange, angle)
                g.FillRectangle(bg, 0, 0, w, h)
            End Using
            Using b As New SolidBrush(Color.FromArgb(200, Color.Bisque))
                g.FillEllipse(b, w * 0.38F, h * 0.2F, w * 0.24F, h * 0.36F)
                g.FillEllipse(b, w * 0.22F, h * 0.6F, w * 0.56F, h * 0.6F)
            End Using
            Using f As New Font(FontFamily.GenericSansSerif, Math.Max(8, h / 24.0F), GraphicsUnit.Pixel)
                g.DrawString($"{device.Name} {Resolution}{vbLf}{time:yyyy-MM-dd HH:mm:ss.f}", f, Brushes.White, 8, 8)
            End Using
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then
                CloseCamera()
                timer.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
