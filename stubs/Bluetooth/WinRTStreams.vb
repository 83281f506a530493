' Stand-in for the Windows Runtime buffer types the BLE code uses: Windows.Storage.Streams (IBuffer,
' Buffer, DataWriter, DataReader), Windows.Security.Cryptography.CryptographicBuffer and the
' AsBuffer/ToArray extensions of System.Runtime.InteropServices.WindowsRuntime. An IBuffer here
' is a plain byte array with a length.
Option Strict On
Imports System.Runtime.CompilerServices

Namespace Global.Windows.Storage.Streams

    Public Interface IBuffer
        ReadOnly Property Capacity As UInteger
        Property Length As UInteger
    End Interface

    Public Enum ByteOrder
        LittleEndian = 0
        BigEndian = 1
    End Enum

    ''' <summary>A byte array with a used length, as Windows.Storage.Streams.Buffer.</summary>
    Public NotInheritable Class Buffer
        Implements IBuffer

        Friend ReadOnly Data As Byte()
        Private usedLength As UInteger

        Public Sub New(capacity As UInteger)
            Data = New Byte(CInt(capacity) - 1) {}
        End Sub

        Friend Sub New(bytes As Byte(), offset As Integer, count As Integer)
            Data = New Byte(count - 1) {}
            Global.System.Array.Copy(bytes, offset, Data, 0, count)
            usedLength = CUInt(count)
        End Sub

        Public ReadOnly Property Capacity As UInteger Implements IBuffer.Capacity
            Get
                Return CUInt(Data.Length)
            End Get
        End Property

        Public Property Length As UInteger Implements IBuffer.Length
            Get
                Return usedLength
            End Get
            Set(value As UInteger)
                If value > Capacity Then Throw New Global.System.ArgumentOutOfRangeException(NameOf(value))
                usedLength = value
            End Set
        End Property

        ''' <summary>The used bytes as a new array.</summary>
        Friend Shared Function GetBytes(source As IBuffer) As Byte()
            If source Is Nothing Then Throw New Global.System.ArgumentNullException(NameOf(source))
            Dim b = TryCast(source, Buffer)
            If b Is Nothing Then Throw New Global.System.ArgumentException("Not a stand-in buffer.", NameOf(source))
            Dim result(CInt(b.usedLength) - 1) As Byte
            Global.System.Array.Copy(b.Data, result, result.Length)
            Return result
        End Function
    End Class

    ''' <summary>Collects bytes and hands them over as an IBuffer (DetachBuffer).</summary>
    Public NotInheritable Class DataWriter
        Implements Global.System.IDisposable

        Private ReadOnly bytes As New Global.System.Collections.Generic.List(Of Byte)

        Public Property ByteOrder As ByteOrder = ByteOrder.BigEndian

        Public ReadOnly Property UnstoredBufferLength As UInteger
            Get
                Return CUInt(bytes.Count)
            End Get
        End Property

        Public Sub WriteByte(value As Byte)
            bytes.Add(value)
        End Sub

        Public Sub WriteBytes(value As Byte())
            bytes.AddRange(value)
        End Sub

        Public Sub WriteBuffer(source As IBuffer)
            bytes.AddRange(Buffer.GetBytes(source))
        End Sub

        Public Sub WriteUInt16(value As UShort)
            WriteOrdered(Global.System.BitConverter.GetBytes(value))
        End Sub

        Public Sub WriteUInt32(value As UInteger)
            WriteOrdered(Global.System.BitConverter.GetBytes(value))
        End Sub

        Public Sub WriteInt32(value As Integer)
            WriteOrdered(Global.System.BitConverter.GetBytes(value))
        End Sub

        Private Sub WriteOrdered(le As Byte())
            If ByteOrder = ByteOrder.BigEndian Then Global.System.Array.Reverse(le)
            bytes.AddRange(le)
        End Sub

        Public Function DetachBuffer() As IBuffer
            Dim result = New Buffer(bytes.ToArray(), 0, bytes.Count)
            bytes.Clear()
            Return result
        End Function

        Public Sub Dispose() Implements Global.System.IDisposable.Dispose
            bytes.Clear()
        End Sub
    End Class

    ''' <summary>Reads bytes from an IBuffer (DataReader.FromBuffer).</summary>
    Public NotInheritable Class DataReader
        Implements Global.System.IDisposable

        Private ReadOnly data As Byte()
        Private position As Integer

        Private Sub New(data As Byte())
            Me.data = data
        End Sub

        Public Shared Function FromBuffer(source As IBuffer) As DataReader
            Return New DataReader(Buffer.GetBytes(source))
        End Function

        Public Property ByteOrder As ByteOrder = ByteOrder.BigEndian

        Public ReadOnly Property UnconsumedBufferLength As UInteger
            Get
                Return CUInt(data.Length - position)
            End Get
        End Property

        Public Function ReadByte() As Byte
            If position >= data.Length Then Throw New Global.System.InvalidOperationException("No more data in the buffer.")
            position += 1
            Return data(position - 1)
        End Function

        Public Sub ReadBytes(value As Byte())
            If value.Length > data.Length - position Then Throw New Global.System.InvalidOperationException("No more data in the buffer.")
            Global.System.Array.Copy(data, position, value, 0, value.Length)
            position += value.Length
        End Sub

        Public Function ReadBuffer(length As UInteger) As IBuffer
            Dim b(CInt(length) - 1) As Byte
            ReadBytes(b)
            Return New Buffer(b, 0, b.Length)
        End Function

        Public Sub Dispose() Implements Global.System.IDisposable.Dispose
        End Sub
    End Class

End Namespace

Namespace Global.Windows.Security.Cryptography

    Public NotInheritable Class CryptographicBuffer
        Private Sub New()
        End Sub

        Public Shared Sub CopyToByteArray(source As Global.Windows.Storage.Streams.IBuffer, ByRef value As Byte())
            value = Global.Windows.Storage.Streams.Buffer.GetBytes(source)
        End Sub

        Public Shared Function CreateFromByteArray(value As Byte()) As Global.Windows.Storage.Streams.IBuffer
            Return New Global.Windows.Storage.Streams.Buffer(value, 0, value.Length)
        End Function

        Public Shared Function GenerateRandom(length As UInteger) As Global.Windows.Storage.Streams.IBuffer
            Dim b(CInt(length) - 1) As Byte
            Using rng = Global.System.Security.Cryptography.RandomNumberGenerator.Create()
                rng.GetBytes(b)
            End Using
            Return CreateFromByteArray(b)
        End Function

        Public Shared Function EncodeToHexString(source As Global.Windows.Storage.Streams.IBuffer) As String
            Return Global.System.BitConverter.ToString(Global.Windows.Storage.Streams.Buffer.GetBytes(source)).Replace("-", "").ToLowerInvariant()
        End Function

        Public Shared Function DecodeFromHexString(value As String) As Global.Windows.Storage.Streams.IBuffer
            Dim b(value.Length \ 2 - 1) As Byte
            For i = 0 To b.Length - 1
                b(i) = Global.System.Convert.ToByte(value.Substring(i * 2, 2), 16)
            Next
            Return CreateFromByteArray(b)
        End Function
    End Class

End Namespace

Namespace Global.System.Runtime.InteropServices.WindowsRuntime

    ''' <summary>AsBuffer / ToArray between Byte() and IBuffer, as System.Runtime.WindowsRuntime.</summary>
    Public Module WindowsRuntimeBufferExtensions

        <Extension>
        Public Function AsBuffer(source As Byte()) As Global.Windows.Storage.Streams.IBuffer
            Return New Global.Windows.Storage.Streams.Buffer(source, 0, source.Length)
        End Function

        <Extension>
        Public Function AsBuffer(source As Byte(), offset As Integer, length As Integer) As Global.Windows.Storage.Streams.IBuffer
            Return New Global.Windows.Storage.Streams.Buffer(source, offset, length)
        End Function

        <Extension>
        Public Function ToArray(source As Global.Windows.Storage.Streams.IBuffer) As Byte()
            Return Global.Windows.Storage.Streams.Buffer.GetBytes(source)
        End Function

        <Extension>
        Public Function ToArray(source As Global.Windows.Storage.Streams.IBuffer, sourceIndex As UInteger, count As Integer) As Byte()
            Dim all = Global.Windows.Storage.Streams.Buffer.GetBytes(source)
            Dim result(count - 1) As Byte
            Global.System.Array.Copy(all, CInt(sourceIndex), result, 0, count)
            Return result
        End Function

    End Module

End Namespace
