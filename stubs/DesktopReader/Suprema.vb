' Stand-in for Suprema's UFMatcher and UFM_STATUS (vendor fingerprint SDK, a managed wrapper
' over a native Windows DLL with a licence; not available here). Templates are compared for
' real: the similarity is the share of template bytes that differ by at most 4, and it must
' reach a threshold set by SecurityLevel (1 = 0.3 ... 4 = 0.6 ... 7 = 0.9).
Option Strict On

Namespace Global.Suprema
    Public Enum UFM_STATUS
        OK = 0
        ERR_INVALID_PARAMETERS = -112
        ERR_MATCH_TIMEOUT = -211
    End Enum

    Public Class UFMatcher
        Private _securityLevel As Integer = 4

        ''' <summary>1 (lowest) to 7 (highest); other values are ignored. Default 4.</summary>
        Public Property SecurityLevel As Integer
            Get
                Return _securityLevel
            End Get
            Set(value As Integer)
                If value >= 1 AndAlso value <= 7 Then _securityLevel = value
            End Set
        End Property

        ''' <summary>True: Identify stops at the first match; False: it returns the best one.</summary>
        Public Property FastMode As Boolean = True

        Public Function Verify(Template1 As Byte(), Template1Size As Integer, Template2 As Byte(), Template2Size As Integer,
                               ByRef VerifySucceed As Boolean) As UFM_STATUS
            VerifySucceed = False
            If Not Valid(Template1, Template1Size) OrElse Not Valid(Template2, Template2Size) Then Return UFM_STATUS.ERR_INVALID_PARAMETERS
            VerifySucceed = Similarity(Template1, Template1Size, Template2, Template2Size) >= Threshold
            Return UFM_STATUS.OK
        End Function

        ''' <summary>MatchTemplate2Index is the matching template's index, or -1.</summary>
        Public Function Identify(Template1 As Byte(), Template1Size As Integer, Template2Array As Byte()(), Template2SizeArray As Integer(),
                                 Template2Num As Integer, Timeout As Integer, ByRef MatchTemplate2Index As Integer) As UFM_STATUS
            MatchTemplate2Index = -1
            If Not Valid(Template1, Template1Size) OrElse Template2Array Is Nothing OrElse Template2SizeArray Is Nothing OrElse
               Template2Num < 0 OrElse Template2Num > Template2Array.Length OrElse Template2Num > Template2SizeArray.Length Then
                Return UFM_STATUS.ERR_INVALID_PARAMETERS
            End If
            Dim watch = Stopwatch.StartNew()
            Dim best = Threshold
            For i = 0 To Template2Num - 1
                If Timeout > 0 AndAlso watch.ElapsedMilliseconds > Timeout Then
                    MatchTemplate2Index = -1
                    Return UFM_STATUS.ERR_MATCH_TIMEOUT
                End If
                If Not Valid(Template2Array(i), Template2SizeArray(i)) Then Return UFM_STATUS.ERR_INVALID_PARAMETERS
                Dim s = Similarity(Template1, Template1Size, Template2Array(i), Template2SizeArray(i))
                If s >= best AndAlso (MatchTemplate2Index < 0 OrElse s > best) Then
                    MatchTemplate2Index = i
                    best = s
                    If FastMode Then Exit For
                End If
            Next
            Return UFM_STATUS.OK
        End Function

        Private ReadOnly Property Threshold As Double
            Get
                Return 0.2 + 0.1 * _securityLevel
            End Get
        End Property

        Private Shared Function Valid(t As Byte(), size As Integer) As Boolean
            Return t IsNot Nothing AndAlso size > 0 AndAlso t.Length >= size
        End Function

        Private Shared Function Similarity(a As Byte(), aSize As Integer, b As Byte(), bSize As Integer) As Double
            Dim close = 0
            For i = 0 To Math.Min(aSize, bSize) - 1
                If Math.Abs(CInt(a(i)) - CInt(b(i))) <= 4 Then close += 1
            Next
            Return close / Math.Max(aSize, bSize)
        End Function
    End Class
End Namespace
