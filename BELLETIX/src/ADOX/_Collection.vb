Imports System.Runtime.InteropServices

Namespace Global.ADOX
    ' ADOX interop declaration (base of Columns.vb). Its members (Count, _NewEnum, Refresh) are not called.
    <ComImport(),
     Guid("00000512-0000-0010-8000-00AA006D2EA4"),
     InterfaceType(ComInterfaceType.InterfaceIsIDispatch)>
    Public Interface _Collection
    End Interface
End Namespace
