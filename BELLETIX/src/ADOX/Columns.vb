Imports BELLETIX
Imports System.Runtime.InteropServices

Namespace Global.ADOX
    <ComImport(),
     Guid("0000061D-0000-0010-8000-00AA006D2EA4")>
    Public Interface Columns
        Inherits _Collection
        ''' <summary>
        ''' DispId 0 makes Item the COM default member; its index is marshaled as a VARIANT, so any
        ''' index type passes through.
        ''' </summary>
        <DispId(0)>
        Default ReadOnly Property Item(<[In](), MarshalAs(UnmanagedType.Struct)> ByVal Index As Object) As Column
    End Interface


End Namespace
