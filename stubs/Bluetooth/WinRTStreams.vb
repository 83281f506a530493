' Stand-in for the Windows Runtime buffer types the BLE code uses: Windows.Storage.Streams (IBuffer,
' Buffer), Windows.Security.Cryptography.CryptographicBuffer and the
' AsBuffer/ToArray extensions of System.Runtime.InteropServices.WindowsRuntime. An IBuffer here
' is a plain byte array with a length.
Option Strict On
Imports System.Runtime.CompilerServices

Namespace Global.Windows.Storage.Streams

    Public Interface IBuffer
        ReadOnly Property Capacity As UInteger
        Property Length As UInteger
    End Interface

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
            ' Any IBuffer not made by this stub is refused here, whereas the library's ToArray and
            ' CopyToByteArray read any buffer.
            If b Is Nothing Then Throw New Global.System.ArgumentException("Not a stand-in buffer.", NameOf(source))
            Dim result(CInt(b.usedLength) - 1) As Byte
            Global.System.Array.Copy(b.Data, result, result.Length)
            Return result
        End Function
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

    End Class

End Namespace

Namespace Global.System.Runtime.InteropServices.WindowsRuntime

    ''' <summary>AsBuffer / ToArray between Byte() and IBuffer, as System.Runtime.WindowsRuntime.</summary>
    Public Module WindowsRuntimeBufferExtensions

        <Extension>
        Public Function AsBuffer(source As Byte()) As Global.Windows.Storage.Streams.IBuffer
            ' Copies the array, so later writes to it do not show in the buffer, whereas the
            ' library's AsBuffer wraps the same array without copying.
            Return New Global.Windows.Storage.Streams.Buffer(source, 0, source.Length)
        End Function

        <Extension>
        Public Function ToArray(source As Global.Windows.Storage.Streams.IBuffer) As Byte()
            Return Global.Windows.Storage.Streams.Buffer.GetBytes(source)
        End Function

    End Module

End Namespace
