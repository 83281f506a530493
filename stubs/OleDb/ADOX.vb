' Stand-in for the ADOX COM library's Catalog (Microsoft ADO Ext. for DDL and Security), which Mono
' cannot instantiate. Only Catalog.Create is called (modDatabase.CreateNewAccessSite): it makes a new,
' empty database file (SQLite, see AccessSql.vb) and fails if the file exists, as ADOX does.
' The project's own interop declarations (Columns, _Collection, Column) are in BELLETIX/src/ADOX.
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Global.ADOX

    Public Class Catalog
        ''' <summary>Creates the file named by Data Source. Returns the active connection, here Nothing.</summary>
        Public Function Create(ConnectString As String) As Object
            Dim file = System.Data.OleDb.AccessSql.FileOf(ConnectString)
            If IO.File.Exists(file) Then Throw New COMException("Database already exists.", &H80040E17)
            If Not Directory.Exists(Path.GetDirectoryName(Path.GetFullPath(file))) Then
                Throw New COMException("Could not find file '" & file & "'.", &H80004005)
            End If
            Mono.Data.Sqlite.SqliteConnection.CreateFile(file)
            Return Nothing
        End Function
    End Class

End Namespace
