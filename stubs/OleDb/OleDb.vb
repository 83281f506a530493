' Stand-in for System.Data.OleDb with the Microsoft.ACE.OLEDB.12.0 provider (Mono's System.Data.OleDb
' throws NotImplementedException). Only the members BELLETIX calls; the work is handed on to SQLite
' through Mono.Data.Sqlite, and AccessSql.vb translates the Access dialect. Compiled as source into
' BELLETIX, so these types win over the same-named types in System.Data.dll.
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    ''' <summary>
    ''' Imitates the System.Data.OleDb classes by running commands against a SQLite database file.
    ''' OleDbConnection opens the file named in its connection string, and OleDbCommand hands its
    ''' text and positional parameters to AccessSql to build a SQLite command. Each query result is
    ''' loaded whole into a DataTable before any reader or adapter sees it. Unlike the real
    ''' provider, results never stream and transactions are refused.
    ''' </summary>
    Public Enum OleDbType
        Empty = 0 : SmallInt = 2 : [Integer] = 3 : [Single] = 4 : [Double] = 5 : Currency = 6 : [Date] = 7 : BSTR = 8
        [Boolean] = 11 : [Variant] = 12 : [Decimal] = 14 : TinyInt = 16 : UnsignedTinyInt = 17 : BigInt = 20
        Guid = 72 : Binary = 128 : [Char] = 129 : WChar = 130 : DBDate = 133 : DBTimeStamp = 135
        VarChar = 200 : LongVarChar = 201 : VarWChar = 202 : LongVarWChar = 203 : VarBinary = 204 : LongVarBinary = 205
    End Enum

    ''' <summary>
    ''' Holds only a message and an inner exception; the real OleDbException also carries an Errors
    ''' collection.
    ''' </summary>
    Public NotInheritable Class OleDbException
        Inherits DbException
        Friend Sub New(message As String, Optional inner As Exception = Nothing)
            MyBase.New(message, inner)
        End Sub
    End Class

    Public NotInheritable Class OleDbConnection
        Inherits DbConnection
        Private _cs As String = ""
        Private _db As SqliteConnection

        Public Sub New()
        End Sub
        Public Sub New(connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Friend ReadOnly Property Sqlite As SqliteConnection
            Get
                Return _db
            End Get
        End Property

        Public Overrides Property ConnectionString As String
            Get
                Return _cs
            End Get
            Set(value As String)
                If State <> ConnectionState.Closed Then Throw New InvalidOperationException("Not allowed to change the 'ConnectionString' property. The connection's current state is open.")
                _cs = If(value, "")
            End Set
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return If(_db Is Nothing, ConnectionState.Closed, _db.State)
            End Get
        End Property

        Public Overrides Sub Open()
            If State <> ConnectionState.Closed Then Throw New InvalidOperationException("The connection was not closed. The connection's current state is open.")
            Dim file = AccessSql.FileOf(_cs)
            If Not IO.File.Exists(file) Then Throw New OleDbException("Could not find file '" & file & "'.")
            Dim db As New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = file, .FailIfMissing = True}.ToString())
            Try
                db.Open()
                Using c = db.CreateCommand()
                    c.CommandText = "SELECT count(*) FROM sqlite_master"   ' a file that is no database fails here, as at Access's Open
                    c.ExecuteScalar()
                End Using
            Catch ex As SqliteException
                db.Dispose()
                Throw New OleDbException("Unrecognized database format '" & file & "'.", ex)
            End Try
            _db = db
            OnStateChange(New StateChangeEventArgs(ConnectionState.Closed, ConnectionState.Open))
        End Sub

        Public Overrides Sub Close()
            If _db Is Nothing Then Return
            _db.Dispose()
            _db = Nothing
            OnStateChange(New StateChangeEventArgs(ConnectionState.Open, ConnectionState.Closed))
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        Public Overrides ReadOnly Property Database As String
            Get
                Return ""
            End Get
        End Property
        Public Overrides ReadOnly Property DataSource As String
            Get
                Return AccessSql.FileOf(_cs)
            End Get
        End Property
        Public Overrides ReadOnly Property ServerVersion As String
            Get
                ' A fixed string whatever the file holds; the real property reports the provider's
                ' version.
                Return "12.00.0000"
            End Get
        End Property
        Public Overrides Sub ChangeDatabase(databaseName As String)
            Throw New NotSupportedException()
        End Sub
        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            ' Always throws, whereas a real OleDbConnection can begin a transaction.
            Throw New NotSupportedException("Transactions are not part of the stand-in.")
        End Function
        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New OleDbCommand("", Me)
        End Function
    End Class

    Public NotInheritable Class OleDbCommand
        Inherits DbCommand
        Private ReadOnly _params As New OleDbParameterCollection()

        Public Sub New()
        End Sub
        Public Sub New(cmdText As String)
            CommandText = cmdText
        End Sub
        Public Sub New(cmdText As String, connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        Public Overrides Property CommandText As String = ""
        Public Overrides Property CommandTimeout As Integer = 30
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean
        Public Shadows Property Connection As OleDbConnection
        Protected Overrides Property DbTransaction As DbTransaction

        ' The adapter then runs ExecuteNonQuery for each changed row and checks its count.
        Public Overrides Property UpdatedRowSource As UpdateRowSource
            Get
                ' Assignments are dropped and None is always reported; the real command keeps the
                ' value that was set.
                Return UpdateRowSource.None
            End Get
            Set(value As UpdateRowSource)
            End Set
        End Property

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return Connection
            End Get
            Set(value As DbConnection)
                Connection = CType(value, OleDbConnection)
            End Set
        End Property

        Public Shadows ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return _params
            End Get
        End Property
        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return _params
            End Get
        End Property

        ''' <summary>
        ''' Cancel and Prepare do nothing here; the real ones pass the request on to the provider.
        ''' </summary>
        Public Overrides Sub Cancel()
        End Sub
        Public Overrides Sub Prepare()
        End Sub
        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New OleDbParameter()
        End Function

        ''' <summary>The SQLite command for this command's text and parameters (? bound in the order added).</summary>
        Private Function Make(what As String) As SqliteCommand
            If Connection Is Nothing OrElse Connection.State <> ConnectionState.Open Then
                Throw New InvalidOperationException(what & " requires an open and available Connection. The connection's current state is closed.")
            End If
            Dim n As Integer
            Dim c = Connection.Sqlite.CreateCommand()
            c.CommandText = AccessSql.Translate(CommandText, n)
            If n > _params.Count Then c.Dispose() : Throw New OleDbException("No value given for one or more required parameters.")
            For k = 1 To n
                c.Parameters.Add(New SqliteParameter("@p" & k) With {.Value = AccessSql.ToSqlite(_params(k - 1))})
            Next
            Return c
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Try
                Using c = Make("ExecuteNonQuery")
                    Return c.ExecuteNonQuery()
                End Using
            Catch ex As SqliteException
                Throw AccessSql.Fault(ex)
            End Try
        End Function

        Private Function Query(behavior As CommandBehavior) As DataTable
            Try
                Using c = Make("ExecuteReader"), r = c.ExecuteReader()
                    Return AccessSql.Load(r)
                End Using
            Catch ex As SqliteException
                Throw AccessSql.Fault(ex)
            Finally
                ' The connection closes as soon as the rows are loaded, before the caller reads
                ' them, and flags such as SchemaOnly or SingleRow are ignored; the real command
                ' closes it along with the reader and honors those flags.
                If (behavior And CommandBehavior.CloseConnection) <> 0 AndAlso Connection IsNot Nothing Then Connection.Close()
            End Try
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Dim t = Query(CommandBehavior.Default)
            Return If(t.Rows.Count = 0 OrElse t.Columns.Count = 0, Nothing, t.Rows(0)(0))
        End Function

        Public Shadows Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(Query(CommandBehavior.Default))
        End Function
        Public Shadows Function ExecuteReader(behavior As CommandBehavior) As OleDbDataReader
            Return New OleDbDataReader(Query(behavior))
        End Function
        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            Return Query(behavior).CreateDataReader()   ' what DbDataAdapter.Fill reads
        End Function
    End Class

    ''' <summary>The rows are read in full when the command runs; the members frmReports calls.</summary>
    Public NotInheritable Class OleDbDataReader
        Implements IDisposable
        Private ReadOnly _r As DataTableReader
        ''' <summary>
        ''' Unlike the real reader, this class does not derive from DbDataReader, so it cannot be
        ''' passed where a DbDataReader or IDataReader is expected.
        ''' </summary>
        Friend Sub New(table As DataTable)
            _r = table.CreateDataReader()
        End Sub
        Default Public ReadOnly Property Item(name As String) As Object
            Get
                Return _r(name)
            End Get
        End Property
        Default Public ReadOnly Property Item(ordinal As Integer) As Object
            Get
                Return _r(ordinal)
            End Get
        End Property
        Public ReadOnly Property HasRows As Boolean
            Get
                Return _r.HasRows
            End Get
        End Property
        Public ReadOnly Property FieldCount As Integer
            Get
                Return _r.FieldCount
            End Get
        End Property
        Public Function Read() As Boolean
            Return _r.Read()
        End Function
        Public Sub Close()
            _r.Close()
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            _r.Close()
        End Sub
    End Class

    Public NotInheritable Class OleDbParameter
        Inherits DbParameter
        Private _type As OleDbType = OleDbType.VarWChar
        Friend TypeSet As Boolean

        Public Sub New()
        End Sub
        Public Sub New(name As String, value As Object)
            ParameterName = name
            Me.Value = value
        End Sub
        Public Sub New(name As String, dataType As OleDbType, Optional size As Integer = 0, Optional srcColumn As String = Nothing)
            ParameterName = name
            OleDbType = dataType
            Me.Size = size
            SourceColumn = If(srcColumn, "")
        End Sub

        Public Property OleDbType As OleDbType
            Get
                Return _type
            End Get
            Set(value As OleDbType)
                _type = value
                TypeSet = True
            End Set
        End Property
        ''' <summary>
        ''' DbType and OleDbType are independent here, and ResetDbType resets only OleDbType; the
        ''' real parameter keeps the two in step.
        ''' </summary>
        Public Overrides Property DbType As DbType = DbType.String
        Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input
        Public Overrides Property IsNullable As Boolean
        Public Overrides Property ParameterName As String = ""
        Public Overrides Property Size As Integer
        Public Overrides Property SourceColumn As String = ""
        Public Overrides Property SourceColumnNullMapping As Boolean
        Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current
        Public Overrides Property Value As Object
        Public Overrides Sub ResetDbType()
            _type = OleDbType.VarWChar
            TypeSet = False
        End Sub
    End Class

    Public NotInheritable Class OleDbParameterCollection
        Inherits DbParameterCollection
        Private ReadOnly _list As New List(Of OleDbParameter)

        Friend Sub New()
        End Sub

        Public Overloads Function Add(value As OleDbParameter) As OleDbParameter
            ' Accepts Nothing, or a parameter already held by another collection, without
            ' complaint; the real collection throws in both cases.
            _list.Add(value)
            Return value
        End Function
        Public Overloads Function Add(name As String, dataType As OleDbType) As OleDbParameter
            Return Add(New OleDbParameter(name, dataType))
        End Function
        Public Overloads Function Add(name As String, dataType As OleDbType, size As Integer) As OleDbParameter
            Return Add(New OleDbParameter(name, dataType, size))
        End Function
        Public Overloads Function Add(name As String, dataType As OleDbType, size As Integer, sourceColumn As String) As OleDbParameter
            Return Add(New OleDbParameter(name, dataType, size, sourceColumn))
        End Function
        Public Function AddWithValue(name As String, value As Object) As OleDbParameter
            Return Add(New OleDbParameter(name, value))
        End Function
        Default Public Shadows Property Item(index As Integer) As OleDbParameter
            Get
                Return _list(index)
            End Get
            Set(value As OleDbParameter)
                _list(index) = value
            End Set
        End Property
        Default Public Shadows Property Item(name As String) As OleDbParameter
            Get
                ' An unknown name gives index -1, so this throws ArgumentOutOfRangeException,
                ' where the real collection throws IndexOutOfRangeException.
                Return _list(IndexOf(name))
            End Get
            Set(value As OleDbParameter)
                _list(IndexOf(name)) = value
            End Set
        End Property

        Public Overrides Function Add(value As Object) As Integer
            _list.Add(CType(value, OleDbParameter))
            Return _list.Count - 1
        End Function
        Public Overrides Sub AddRange(values As Array)
            For Each v In values : Add(v) : Next
        End Sub
        Public Overrides Sub Clear()
            _list.Clear()
        End Sub
        Public Overrides Function Contains(value As Object) As Boolean
            Return _list.Contains(TryCast(value, OleDbParameter))
        End Function
        Public Overrides Function Contains(value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function
        Public Overrides Sub CopyTo(array As Array, index As Integer)
            CType(_list, ICollection).CopyTo(array, index)
        End Sub
        Public Overrides ReadOnly Property Count As Integer
            Get
                Return _list.Count
            End Get
        End Property
        Public Overrides Function GetEnumerator() As IEnumerator
            Return _list.GetEnumerator()
        End Function
        Protected Overrides Function GetParameter(index As Integer) As DbParameter
            Return _list(index)
        End Function
        Protected Overrides Function GetParameter(parameterName As String) As DbParameter
            Return _list(IndexOf(parameterName))
        End Function
        Public Overrides Function IndexOf(value As Object) As Integer
            Return _list.IndexOf(TryCast(value, OleDbParameter))
        End Function
        Public Overrides Function IndexOf(parameterName As String) As Integer
            Return _list.FindIndex(Function(p) String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
        End Function
        Public Overrides Sub Insert(index As Integer, value As Object)
            _list.Insert(index, CType(value, OleDbParameter))
        End Sub
        Public Overrides Sub Remove(value As Object)
            _list.Remove(CType(value, OleDbParameter))
        End Sub
        Public Overrides Sub RemoveAt(index As Integer)
            _list.RemoveAt(index)
        End Sub
        Public Overrides Sub RemoveAt(parameterName As String)
            _list.RemoveAt(IndexOf(parameterName))
        End Sub
        Protected Overrides Sub SetParameter(index As Integer, value As DbParameter)
            _list(index) = CType(value, OleDbParameter)
        End Sub
        Protected Overrides Sub SetParameter(parameterName As String, value As DbParameter)
            _list(IndexOf(parameterName)) = CType(value, OleDbParameter)
        End Sub
        Public Overrides ReadOnly Property SyncRoot As Object
            Get
                Return _list
            End Get
        End Property
    End Class

    ''' <summary>Fill and Update come from DbDataAdapter; the commands are typed as OleDbCommand.</summary>
    Public NotInheritable Class OleDbDataAdapter
        Inherits DbDataAdapter

        Public Sub New()
        End Sub
        Public Sub New(selectCommand As OleDbCommand)
            Me.SelectCommand = selectCommand
        End Sub
        Public Sub New(selectCommandText As String, selectConnection As OleDbConnection)
            Me.New(New OleDbCommand(selectCommandText, selectConnection))
        End Sub
        Public Sub New(selectCommandText As String, selectConnectionString As String)
            Me.New(New OleDbCommand(selectCommandText, New OleDbConnection(selectConnectionString)))
        End Sub

        Public Shadows Property SelectCommand As OleDbCommand
            Get
                Return CType(MyBase.SelectCommand, OleDbCommand)
            End Get
            Set(value As OleDbCommand)
                MyBase.SelectCommand = value
            End Set
        End Property
        Public Shadows Property InsertCommand As OleDbCommand
            Get
                Return CType(MyBase.InsertCommand, OleDbCommand)
            End Get
            Set(value As OleDbCommand)
                MyBase.InsertCommand = value
            End Set
        End Property
        Public Shadows Property UpdateCommand As OleDbCommand
            Get
                Return CType(MyBase.UpdateCommand, OleDbCommand)
            End Get
            Set(value As OleDbCommand)
                MyBase.UpdateCommand = value
            End Set
        End Property
        Public Shadows Property DeleteCommand As OleDbCommand
            Get
                Return CType(MyBase.DeleteCommand, OleDbCommand)
            End Get
            Set(value As OleDbCommand)
                MyBase.DeleteCommand = value
            End Set
        End Property
    End Class

End Namespace
