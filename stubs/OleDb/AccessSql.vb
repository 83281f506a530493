' Stand-in for the Access database engine (ACE OLE DB / Jet SQL dialect): translates the Access SQL
' that BELLETIX sends into SQLite SQL, and maps Access column types to the .NET types OleDb gives.
' Used by OleDb.vb and ADOX.vb in this folder. A site file (*.accdb) is a SQLite database here.
Imports System.Data.Common
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend NotInheritable Class AccessSql
        Private Const DateFormat As String = "yyyy-MM-dd HH:mm:ss"
        Private Const NowSql As String = "(strftime('%Y-%m-%d %H:%M:%S','now','localtime'))"
        Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
        Private Const Opt As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline

        ''' <summary>The file named by "Data Source=" in an OLE DB connection string, with '\' made '/' off Windows.
        ''' The Jet OLEDB:Database Password is a program constant (modDatabase.DBPassword) and is not used.</summary>
        Friend Shared Function FileOf(connectionString As String) As String
            Dim b As New DbConnectionStringBuilder With {.ConnectionString = connectionString}
            Dim o As Object = Nothing
            If Not b.TryGetValue("Data Source", o) Then Throw New ArgumentException("The connection string has no Data Source.")
            Dim p = CStr(o)
            Return If(Path.DirectorySeparatorChar = "\"c, p, p.Replace("\"c, Path.DirectorySeparatorChar))
        End Function

        Friend Shared Function FormatDate(d As DateTime) As String
            Return d.ToString(DateFormat, Inv)
        End Function

        Private Shared Function Quote(s As String) As String
            Return "'" & s.Replace("'", "''") & "'"
        End Function

        ''' <summary>Access SQL to SQLite SQL. Positional ? become @p1..@pN (count returned in n).</summary>
        Friend Shared Function Translate(sql As String, ByRef n As Integer) As String
            Dim sb As New StringBuilder, code As New StringBuilder
            Dim i = 0
            n = 0
            While i < sql.Length
                Dim c = sql(i)
                If c = "'"c OrElse c = """"c Then          ' 'text' and "text" are both string literals in Access
                    Dim s As New StringBuilder, j = i + 1
                    Do
                        If j >= sql.Length Then Throw New OleDbException("Syntax error in string in query expression '" & sql & "'.")
                        If sql(j) = c Then
                            If j + 1 < sql.Length AndAlso sql(j + 1) = c Then s.Append(c) : j += 2 : Continue Do
                            Exit Do
                        End If
                        s.Append(sql(j)) : j += 1
                    Loop
                    Flush(code, sb) : sb.Append(Quote(s.ToString())) : i = j + 1
                ElseIf c = "#"c Then                          ' #M/d/yyyy [H:mm:ss]# date literal
                    Dim j = sql.IndexOf("#"c, i + 1)
                    Dim d As DateTime
                    If j < 0 OrElse Not DateTime.TryParse(sql.Substring(i + 1, j - i - 1), Inv, DateTimeStyles.None, d) Then
                        Throw New OleDbException("Syntax error in date in query expression '" & sql & "'.")
                    End If
                    Flush(code, sb) : sb.Append(Quote(FormatDate(d))) : i = j + 1
                ElseIf c = "["c Then                          ' [identifier], same in SQLite
                    Dim j = sql.IndexOf("]"c, i)
                    ' An unclosed bracket takes the rest of the statement as identifier text,
                    ' whereas Access rejects such a statement with a syntax error.
                    If j < 0 Then j = sql.Length - 1
                    code.Append(sql, i, j - i + 1) : i = j + 1
                ElseIf c = "?"c Then
                    n += 1 : code.Append("@p").Append(n) : i += 1
                Else
                    code.Append(c) : i += 1
                End If
            End While
            Flush(code, sb)
            Dim r = sb.ToString()
            If Regex.IsMatch(r, "^\s*CREATE\s+TABLE\s", Opt) Then Return CreateTable(r)
            If Regex.IsMatch(r, "^\s*CREATE\s+(UNIQUE\s+)?INDEX\s", Opt) Then Return CreateIndex(r)
            Return r
        End Function

        Private Shared Sub Flush(code As StringBuilder, sb As StringBuilder)
            Dim s = Regex.Replace(code.ToString(), "@@IDENTITY\b", "last_insert_rowid()", RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "\bNow\s*\(\s*\)", NowSql, RegexOptions.IgnoreCase)
            sb.Append(s) : code.Clear()
        End Sub

        Private Shared Function Bare(name As String) As String
            Return name.Trim().TrimStart("["c).TrimEnd("]"c)
        End Function

        ''' <summary>Splits at commas outside quotes and parentheses.</summary>
        Private Shared Function SplitTop(s As String) As List(Of String)
            Dim parts As New List(Of String), depth = 0, inStr = False, start = 0
            For i = 0 To s.Length - 1
                Dim c = s(i)
                If c = "'"c Then
                    inStr = Not inStr
                ElseIf Not inStr Then
                    If c = "("c Then depth += 1
                    If c = ")"c Then depth -= 1
                    If c = ","c AndAlso depth = 0 Then parts.Add(s.Substring(start, i - start).Trim()) : start = i + 1
                End If
            Next
            parts.Add(s.Substring(start).Trim())
            Return parts
        End Function

        ' CREATE TABLE: AUTOINCREMENT/COUNTER -> INTEGER PRIMARY KEY AUTOINCREMENT (a never-reused AutoNumber),
        ' MEMO -> LONGTEXT (SQLite's NUMERIC affinity of "MEMO" would turn '0123' into 123), text columns
        ' compare case-insensitively as in Access, TEXT(n) rejects longer values, key columns are NOT NULL.
        Private Shared Function CreateTable(sql As String) As String
            Dim m = Regex.Match(sql, "^\s*CREATE\s+TABLE\s+(\[[^\]]+\]|\S+?)\s*\((.*)\)\s*;?\s*$", Opt)
            If Not m.Success Then Return sql
            Dim items = SplitTop(m.Groups(2).Value)
            Dim pk As New List(Of String), pkItem As String = Nothing, keepPk = True
            For Each it In items
                Dim pm = Regex.Match(it, "^(CONSTRAINT\s+\S+\s+)?PRIMARY\s+KEY\s*\((.*)\)$", Opt)
                If pm.Success Then pkItem = it : pk.AddRange(pm.Groups(2).Value.Split(","c).Select(AddressOf Bare))
            Next
            Dim outItems As New List(Of String)
            For Each it In items
                If it Is pkItem Then Continue For
                Dim cm = Regex.Match(it, "^(\[[^\]]+\]|\S+)\s+(\w+)(\s*\(\s*(\d+)\s*(,\s*\d+\s*)?\))?(.*)$", Opt)
                If Not cm.Success OrElse Regex.IsMatch(it, "^(CONSTRAINT|UNIQUE|FOREIGN|CHECK)\s", Opt) Then outItems.Add(it) : Continue For
                Dim name = cm.Groups(1).Value, rest = cm.Groups(6).Value
                Dim isPk = pk.Count = 1 AndAlso String.Equals(pk(0), Bare(name), StringComparison.OrdinalIgnoreCase)
                Dim t As String
                Select Case cm.Groups(2).Value.ToUpperInvariant()
                    Case "AUTOINCREMENT", "COUNTER", "IDENTITY"
                        ' A COUNTER or AUTOINCREMENT column that is not the table's only
                        ' primary-key column becomes a plain INTEGER and gets no automatic
                        ' numbers, unlike Access, where such a column is always an AutoNumber.
                        If isPk Then t = "INTEGER PRIMARY KEY AUTOINCREMENT" : keepPk = False Else t = "INTEGER"
                    Case "MEMO", "LONGTEXT", "NOTE", "LONGCHAR"
                        t = "LONGTEXT COLLATE NOCASE"
                    Case "TEXT", "VARCHAR", "CHAR", "NVARCHAR", "STRING"
                        Dim size = If(cm.Groups(4).Success, cm.Groups(4).Value, "255")
                        t = "TEXT(" & size & ") COLLATE NOCASE CHECK (length(" & name & ") <= " & size & ")"
                    Case Else
                        t = cm.Groups(2).Value & cm.Groups(3).Value
                End Select
                If pk.Exists(Function(k) String.Equals(k, Bare(name), StringComparison.OrdinalIgnoreCase)) AndAlso Not t.Contains("PRIMARY") Then t &= " NOT NULL"
                outItems.Add(name & " " & t & rest)
            Next
            If pkItem IsNot Nothing AndAlso keepPk Then outItems.Add(pkItem)
            Return "CREATE TABLE " & m.Groups(1).Value & " (" & String.Join(", ", outItems) & ")"
        End Function

        ' CREATE [UNIQUE] INDEX name ON table (cols) [WITH PRIMARY | DISALLOW NULL | IGNORE NULL]: Access index
        ' names are per table, so the SQLite name is table_name; DISALLOW NULL / PRIMARY become triggers.
        Private Shared Function CreateIndex(sql As String) As String
            Dim m = Regex.Match(sql, "^\s*CREATE\s+(UNIQUE\s+)?INDEX\s+(\[[^\]]+\]|\S+)\s+ON\s+(\[[^\]]+\]|[^\s(]+)\s*\(([^)]*)\)\s*(WITH\s+(PRIMARY|DISALLOW\s+NULL|IGNORE\s+NULL))?\s*;?\s*$", Opt)
            If Not m.Success Then Return sql
            Dim table = Bare(m.Groups(3).Value), idx = "[" & table & "_" & Bare(m.Groups(2).Value) & "]"
            Dim r = "CREATE " & m.Groups(1).Value & "INDEX " & idx & " ON " & m.Groups(3).Value & " (" & m.Groups(4).Value & ")"
            Dim w = m.Groups(6).Value.ToUpperInvariant()
            ' WITH PRIMARY only adds the null triggers here, so without UNIQUE in the statement
            ' the index allows duplicates. In Access, a PRIMARY index is the table's primary key
            ' and is therefore unique.
            If w = "PRIMARY" OrElse w.StartsWith("DISALLOW") Then
                Dim cols = m.Groups(4).Value.Split(","c).Select(Function(c) "NEW." & Regex.Replace(c.Trim(), "\s+(ASC|DESC)$", "", RegexOptions.IgnoreCase))
                For Each ev In {"INSERT", "UPDATE"}
                    r &= "; CREATE TRIGGER [" & table & "_" & Bare(m.Groups(2).Value) & "_nn_" & ev & "] BEFORE " & ev & " ON " & m.Groups(3).Value &
                         " WHEN " & String.Join(" OR ", cols.Select(Function(c) c & " IS NULL")) &
                         " BEGIN SELECT RAISE(ABORT, 'Index or primary key cannot contain a Null value.'); END"
                Next
            End If
            Return r
        End Function

        ''' <summary>The .NET type OleDb gives for an Access column type (as declared in the DDL), or Nothing.</summary>
        Friend Shared Function ClrType(declared As String) As Type
            If String.IsNullOrEmpty(declared) Then Return Nothing
            Dim d = declared.ToUpperInvariant()
            If d.Contains("(") Then d = d.Substring(0, d.IndexOf("("c))
            Select Case d.Trim()
                Case "BYTE", "TINYINT" : Return GetType(Byte)
                Case "BIT", "YESNO", "LOGICAL", "BOOLEAN" : Return GetType(Boolean)
                Case "SHORT", "SMALLINT" : Return GetType(Short)
                Case "INTEGER", "INT", "LONG", "COUNTER", "AUTOINCREMENT" : Return GetType(Integer)
                Case "DATETIME", "DATE", "TIME", "TIMESTAMP" : Return GetType(DateTime)
                Case "TEXT", "MEMO", "LONGTEXT", "NOTE", "CHAR", "VARCHAR", "NVARCHAR", "STRING" : Return GetType(String)
                Case "LONGBINARY", "BINARY", "VARBINARY", "OLEOBJECT", "IMAGE" : Return GetType(Byte())
                Case "DOUBLE", "FLOAT", "NUMBER" : Return GetType(Double)
                Case "SINGLE", "REAL" : Return GetType(Single)
                Case "CURRENCY", "MONEY", "DECIMAL", "NUMERIC" : Return GetType(Decimal)
            End Select
            Return Nothing
        End Function

        ''' <summary>Reads a SQLite result fully into a DataTable typed as OleDb would type it.</summary>
        Friend Shared Function Load(r As SqliteDataReader) As DataTable
            Dim t As New DataTable, types(r.FieldCount - 1) As Type
            For i = 0 To r.FieldCount - 1
                Dim ty = ClrType(r.GetDataTypeName(i))
                If ty Is Nothing Then ty = r.GetFieldType(i)
                If ty Is GetType(Long) Then ty = GetType(Integer)   ' expressions such as @@IDENTITY: Access gives Long (Int32)
                types(i) = ty
                Dim nm = r.GetName(i), k = 1
                While t.Columns.Contains(nm) : nm = r.GetName(i) & k : k += 1 : End While
                t.Columns.Add(nm, ty)
            Next
            While r.Read()
                Dim vals(r.FieldCount - 1) As Object
                For i = 0 To r.FieldCount - 1
                    Dim v = If(r.IsDBNull(i), DBNull.Value, r.GetValue(i))
                    If Not (TypeOf v Is DBNull OrElse types(i).IsInstanceOfType(v) OrElse types(i) Is GetType(Object)) Then
                        v = If(types(i) Is GetType(DateTime) AndAlso TypeOf v Is String,
                               DateTime.Parse(CStr(v), Inv), Convert.ChangeType(v, types(i), Inv))
                    End If
                    vals(i) = v
                Next
                t.Rows.Add(vals)
            End While
            t.AcceptChanges()
            Return t
        End Function

        ''' <summary>A parameter value as Access would store it: text cut to Size, Yes/No as 1/0, dates as text.</summary>
        Friend Shared Function ToSqlite(p As OleDbParameter) As Object
            Dim v = p.Value
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
            If p.TypeSet Then
                Select Case p.OleDbType
                    ' True is stored as 1, while Access stores a Yes/No True as -1, so SQL that
                    ' compares such a column with -1 matches no row here.
                    Case OleDbType.Boolean : Return If(Convert.ToBoolean(v, Inv), 1, 0)
                    Case OleDbType.UnsignedTinyInt : Return CLng(Convert.ToByte(v, Inv))
                    Case OleDbType.SmallInt : Return CLng(Convert.ToInt16(v, Inv))
                    Case OleDbType.Integer : Return CLng(Convert.ToInt32(v, Inv))
                    Case OleDbType.Double : Return Convert.ToDouble(v, Inv)
                    Case OleDbType.Date, OleDbType.DBDate, OleDbType.DBTimeStamp : Return FormatDate(Convert.ToDateTime(v, Inv))
                    Case OleDbType.VarWChar, OleDbType.WChar, OleDbType.VarChar, OleDbType.Char, OleDbType.LongVarWChar, OleDbType.LongVarChar, OleDbType.BSTR
                        Dim s = Convert.ToString(v, Inv)
                        Return If(p.Size > 0 AndAlso s.Length > p.Size, s.Substring(0, p.Size), s)
                End Select
            End If
            If TypeOf v Is DateTime Then Return FormatDate(CDate(v))
            If TypeOf v Is Boolean Then Return If(CBool(v), 1, 0)
            Return v
        End Function

        ''' <summary>A SQLite error with the message Access gives for the same fault.</summary>
        Friend Shared Function Fault(ex As SqliteException) As Exception
            Dim msg = ex.Message
            If msg.Contains("UNIQUE") OrElse msg.Contains("PRIMARY KEY must be unique") OrElse msg.Contains("is not unique") Then
                msg = "The changes you requested to the table were not successful because they would create duplicate values in the index, primary key, or relationship. Change the data in the field or fields that contain duplicate data, remove the index, or redefine the index to permit duplicate entries and try again."
            ElseIf msg.Contains("CHECK constraint") Then
                msg = "The field is too small to accept the amount of data you attempted to add. Try inserting or pasting less data."
            ElseIf msg.Contains("Index or primary key cannot contain a Null value.") Then
                msg = "Index or primary key cannot contain a Null value."
            End If
            Return New OleDbException(msg, ex)
        End Function
    End Class

End Namespace
