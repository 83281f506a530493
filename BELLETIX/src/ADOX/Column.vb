Imports System.Runtime.InteropServices

Namespace Global.ADOX
    ' ADOX interop declaration (the _Column interface; the item type of Columns.vb). Its members are not called.
    <ComImport(),
     Guid("0000061C-0000-0010-8000-00AA006D2EA4"),
     InterfaceType(ComInterfaceType.InterfaceIsIDispatch)>
    Public Interface Column
    End Interface
End Namespace
