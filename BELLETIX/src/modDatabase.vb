' Opens a password-protected Access site file through one shared OleDb connection, loads its
' tables into module-level DataTables and writes edits back, and can also create a new site file
' with its starting schema and rows. subSetirajConnectionString has to run first, because every
' adapter built by the fnSetda functions is bound to dbConnection. Each fnSetda function builds
' one adapter with positional SQL commands, fills its table and keys the table on its primary
' column. The Users and Holidays fills go through fnDatabaseFill_With_UTC_DateTime, so their
' DateTime columns are in Utc mode before any row is read. subDatabaseUpdate saves a table's
' pending changes through its adapter and reads a newly inserted row back by the key the file
' assigned.
Imports System.Data.OleDb

Module modDatabase

    ''' <summary>
    ''' Appended by subSetirajConnectionString as the Jet database password for whichever site file
    ''' the shared connection opens.
    ''' </summary>
    Private Const DBPassword As String = "YOUR_DB_PASSWORD"
    ''' <summary>
    ''' Single connection shared by every adapter in the module. It stays closed between calls, so
    ''' Fill and Update open and close it themselves. The one exception is subDatabaseUpdate, which
    ''' holds it open across an insert and the identity query that follows.
    ''' </summary>
    Friend dbConnection As New OleDbConnection()
    ''' <summary>
    ''' Module-level tables. Each is created, filled and keyed by its matching fnSetda function, and
    ''' is saved by passing it with its adapter to subDatabaseUpdate.
    ''' </summary>
    Friend dtUsers As DataTable
    Friend dtReaders As DataTable
    Friend dtAL As DataTable
    Friend dtSistem As DataTable
    Friend dtHolidays As DataTable
    ''' <summary>
    ''' Adapters whose select, update, insert and delete commands are built by the fnSetda
    ''' functions; all of them run on dbConnection.
    ''' </summary>
    Friend daAccessLevels As OleDbDataAdapter
    Friend daReaders As OleDbDataAdapter
    Friend daSistem As OleDbDataAdapter
    Friend daUsers As OleDbDataAdapter
    Friend daHolidays As OleDbDataAdapter
    Friend daEvents As OleDbDataAdapter

    ''' <summary>
    ''' Points the shared connection at one site file. For example, with dbname "Main" the data
    ''' source becomes the text of SitesFolderSlash followed directly by Main.accdb. This must run
    ''' before any fnSetda function or subDatabaseUpdate, and only while the connection is closed,
    ''' since OleDbConnection does not allow its connection string to change while it is open.
    ''' </summary>
    Friend Sub subSetirajConnectionString(dbname As String)

        dbConnection.ConnectionString = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & SitesFolderSlash & dbname & ".accdb;Jet OLEDB:Database Password=" & DBPassword

    End Sub

    ''' <summary>
    ''' Builds the access-level adapter, then fills dtAL and keys it on RedBr so Rows.Find can be
    ''' used. On any failure it shows the method name and error text and returns False. OleDb
    ''' parameters are positional, so in every command in this module the Parameters.Add calls must
    ''' follow the order of the ? marks in the SQL; the @ names are never matched against the text.
    ''' </summary>
    Friend Function fnSetdaAccessLevels() As Boolean
        Try
            daAccessLevels = New OleDbDataAdapter("SELECT * FROM AccessLevels", dbConnection)
            daAccessLevels.UpdateCommand = New OleDbCommand("UPDATE AccessLevels SET " &
                                                            "Name = ?, Days = ?, Hours = ?, Readers = ? " &
                                                            "WHERE RedBr = ?", dbConnection)
            daAccessLevels.UpdateCommand.Parameters.Add("@Name", OleDbType.VarWChar, 50, "Name")
            daAccessLevels.UpdateCommand.Parameters.Add("@Days", OleDbType.UnsignedTinyInt, 1, "Days")
            daAccessLevels.UpdateCommand.Parameters.Add("@Hours", OleDbType.Integer, 4, "Hours")
            daAccessLevels.UpdateCommand.Parameters.Add("@Readers", OleDbType.VarWChar, -1, "Readers")
            ' The key parameter reads the row's Original version, so the WHERE clause finds the
            ' record as it was loaded even if RedBr was changed in memory. The same pattern is
            ' used for every key parameter below.
            With daAccessLevels.UpdateCommand.Parameters.Add("@RedBr", OleDbType.Integer)
                .SourceColumn = "RedBr"
                .SourceVersion = DataRowVersion.Original
            End With

            daAccessLevels.DeleteCommand = New OleDbCommand("DELETE FROM AccessLevels WHERE RedBr = ?", dbConnection)
            With daAccessLevels.DeleteCommand.Parameters.Add("@RedBr", OleDbType.Integer)
                .SourceColumn = "RedBr"
                .SourceVersion = DataRowVersion.Original
            End With

            ' RedBr is left out of the insert because the file assigns it as AUTOINCREMENT;
            ' subDatabaseUpdate reads that value back after the insert.
            daAccessLevels.InsertCommand = New OleDbCommand("INSERT INTO AccessLevels (Name, Days, Hours, Readers) VALUES (?, ?, ?, ?)", dbConnection)
            daAccessLevels.InsertCommand.Parameters.Add("@Name", OleDbType.VarWChar, 50, "Name")
            daAccessLevels.InsertCommand.Parameters.Add("@Days", OleDbType.UnsignedTinyInt, 1, "Days")
            daAccessLevels.InsertCommand.Parameters.Add("@Hours", OleDbType.Integer, 4, "Hours")
            daAccessLevels.InsertCommand.Parameters.Add("@Readers", OleDbType.VarWChar, -1, "Readers")

            dtAL = New DataTable() With {.TableName = "AccessLevels"}
            daAccessLevels.Fill(dtAL)
            ' The key is set after Fill because the RedBr column only exists once Fill has built
            ' the columns from the query result.
            dtAL.PrimaryKey = {dtAL.Columns("RedBr")}
            ' Row 1 is the starter "Unlimited" record from CreateNewAccessSite, the first
            ' AUTOINCREMENT value. If that row is missing, Find returns Nothing, the assignment
            ' throws, and the function returns False. The localized name is for display only:
            ' AcceptChanges keeps the row unchanged, so no later update writes it to the file.
            dtAL.Rows.Find(1)("Name") = My.Resources.Resources.Unlimited
            dtAL.Rows.Find(1).AcceptChanges()
            Return True

        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name & ", Exception: ," & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Follows the same pattern as the access levels, for the Readers table. Update and insert both
    ''' carry the same fourteen writable columns in the same order, RedBr is matched by its original
    ''' value, and the table is keyed on RedBr after the fill.
    ''' </summary>
    Friend Function fnSetdaReaders() As Boolean
        Try
            daReaders = New OleDbDataAdapter("SELECT * FROM Readers", dbConnection)
            daReaders.UpdateCommand = New OleDbCommand("UPDATE Readers SET " &
                                                        "Name = ?, RType = ?, BackLight = ?, Buzzer = ?, Relay1 = ?, Relay2 = ?, " &
                                                        "CardWiegand = ?, KeypadWiegand = ?, Relay1Name = ?, Relay2Name = ?, " &
                                                        "Serial = ?, PairingKey = ?, BluetoothPassword = ?, AutoOpen = ? WHERE RedBr = ?", dbConnection)

            daReaders.UpdateCommand.Parameters.Add("@Name", OleDbType.VarWChar, 50, "Name")
            daReaders.UpdateCommand.Parameters.Add("@RType", OleDbType.UnsignedTinyInt, 1, "RType")
            ' BIT columns in the created schema are passed as OleDbType.Boolean, and BYTE columns
            ' as UnsignedTinyInt.
            daReaders.UpdateCommand.Parameters.Add("@BackLight", OleDbType.Boolean, 1, "BackLight")
            daReaders.UpdateCommand.Parameters.Add("@Buzzer", OleDbType.Boolean, 1, "Buzzer")
            daReaders.UpdateCommand.Parameters.Add("@Relay1", OleDbType.UnsignedTinyInt, 1, "Relay1")
            daReaders.UpdateCommand.Parameters.Add("@Relay2", OleDbType.UnsignedTinyInt, 1, "Relay2")
            daReaders.UpdateCommand.Parameters.Add("@CardWiegand", OleDbType.UnsignedTinyInt, 1, "CardWiegand")
            daReaders.UpdateCommand.Parameters.Add("@KeypadWiegand", OleDbType.UnsignedTinyInt, 1, "KeypadWiegand")
            daReaders.UpdateCommand.Parameters.Add("@Relay1Name", OleDbType.VarWChar, 50, "Relay1Name")
            daReaders.UpdateCommand.Parameters.Add("@Relay2Name", OleDbType.VarWChar, 50, "Relay2Name")
            daReaders.UpdateCommand.Parameters.Add("@Serial", OleDbType.VarWChar, 12, "Serial")
            daReaders.UpdateCommand.Parameters.Add("@PairingKey", OleDbType.VarWChar, 8, "PairingKey")
            daReaders.UpdateCommand.Parameters.Add("@BluetoothPassword", OleDbType.VarWChar, 8, "BluetoothPassword")
            ' Size -1 is used for the columns that the created schema declares as MEMO, such as
            ' AutoOpen here and Readers, Value1 and F0 to F9 elsewhere.
            daReaders.UpdateCommand.Parameters.Add("@AutoOpen", OleDbType.VarWChar, -1, "AutoOpen")
            With daReaders.UpdateCommand.Parameters.Add("@RedBr", OleDbType.Integer)
                .SourceColumn = "RedBr"
                .SourceVersion = DataRowVersion.Original
            End With

            daReaders.DeleteCommand = New OleDbCommand("DELETE FROM Readers WHERE RedBr = ?", dbConnection)
            With daReaders.DeleteCommand.Parameters.Add("@RedBr", OleDbType.Integer)
                .SourceColumn = "RedBr"
                .SourceVersion = DataRowVersion.Original
            End With

            daReaders.InsertCommand = New OleDbCommand("INSERT INTO Readers (Name, RType, BackLight, Buzzer, Relay1, Relay2, CardWiegand, KeypadWiegand, Relay1Name, Relay2Name, Serial, PairingKey, BluetoothPassword, AutoOpen) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)", dbConnection)
            daReaders.InsertCommand.Parameters.Add("@Name", OleDbType.VarWChar, 50, "Name")
            daReaders.InsertCommand.Parameters.Add("@RType", OleDbType.UnsignedTinyInt, 1, "RType")
            daReaders.InsertCommand.Parameters.Add("@BackLight", OleDbType.Boolean, 1, "BackLight")
            daReaders.InsertCommand.Parameters.Add("@Buzzer", OleDbType.Boolean, 1, "Buzzer")
            daReaders.InsertCommand.Parameters.Add("@Relay1", OleDbType.UnsignedTinyInt, 1, "Relay1")
            daReaders.InsertCommand.Parameters.Add("@Relay2", OleDbType.UnsignedTinyInt, 1, "Relay2")
            daReaders.InsertCommand.Parameters.Add("@CardWiegand", OleDbType.UnsignedTinyInt, 1, "CardWiegand")
            daReaders.InsertCommand.Parameters.Add("@KeypadWiegand", OleDbType.UnsignedTinyInt, 1, "KeypadWiegand")
            daReaders.InsertCommand.Parameters.Add("@Relay1Name", OleDbType.VarWChar, 50, "Relay1Name")
            daReaders.InsertCommand.Parameters.Add("@Relay2Name", OleDbType.VarWChar, 50, "Relay2Name")
            daReaders.InsertCommand.Parameters.Add("@Serial", OleDbType.VarWChar, 12, "Serial")
            daReaders.InsertCommand.Parameters.Add("@PairingKey", OleDbType.VarWChar, 8, "PairingKey")
            daReaders.InsertCommand.Parameters.Add("@BluetoothPassword", OleDbType.VarWChar, 8, "BluetoothPassword")
            daReaders.InsertCommand.Parameters.Add("@AutoOpen", OleDbType.VarWChar, -1, "AutoOpen")

            dtReaders = New DataTable() With {.TableName = "Readers"}
            daReaders.Fill(dtReaders)
            dtReaders.PrimaryKey = {dtReaders.Columns("RedBr")}
            Return True

        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name & ", Exception: ," & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sistem is a parameter/value table keyed on the text column Parameter rather than on RedBr.
    ''' The update therefore finds its row by the original Parameter text, and the insert has to
    ''' supply Parameter itself because nothing generates it.
    ''' </summary>
    Friend Function fnSetdaSistem() As Boolean
        Try
            daSistem = New OleDbDataAdapter("SELECT * FROM Sistem", dbConnection)
            daSistem.UpdateCommand = New OleDbCommand("UPDATE Sistem SET " &
                                                      "Value1 = ? WHERE Parameter = ?", dbConnection)
            daSistem.UpdateCommand.Parameters.Add("@Value1", OleDbType.VarWChar, -1, "Value1")
            With daSistem.UpdateCommand.Parameters.Add("@Parameter", OleDbType.VarWChar)
                .SourceColumn = "Parameter"
                .SourceVersion = DataRowVersion.Original
            End With
            daSistem.InsertCommand = New OleDbCommand("INSERT INTO Sistem (Parameter, Value1) VALUES (?, ?)", dbConnection)
            daSistem.InsertCommand.Parameters.Add("@Parameter", OleDbType.VarWChar, 20, "Parameter")
            daSistem.InsertCommand.Parameters.Add("@Value1", OleDbType.VarWChar, -1, "Value1")

            dtSistem = New DataTable() With {.TableName = "Sistem"}
            daSistem.Fill(dtSistem)
            dtSistem.PrimaryKey = {dtSistem.Columns("Parameter")}
            Return True

        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name & ", Exception: ," & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Only an update command is built for Users, so only modified rows can be saved through
    ''' daUsers. The hundred seeded rows created by CreateNewAccessSite are edited in place.
    ''' </summary>
    Friend Function fnSetdaUsers() As Boolean
        Try
            daUsers = New OleDbDataAdapter("SELECT * FROM Users", dbConnection)
            daUsers.UpdateCommand = New OleDbCommand("UPDATE Users SET " &
                                            "Name = ?, Enabled = ?, ValidFrom = ?, ValidTo = ?, " &
                                            "AL = ?, Foto = ?, Card = ?, PIN = ?, Operations = ?, " &
                                            "F0 = ?, Q0 = ?, F1 = ?, Q1 = ?, F2 = ?, Q2 = ?, F3 = ?, Q3 = ?, " &
                                            "F4 = ?, Q4 = ?, F5 = ?, Q5 = ?, F6 = ?, Q6 = ?, F7 = ?, Q7 = ?, " &
                                            "F8 = ?, Q8 = ?, F9 = ?, Q9 = ?, " &
                                            "Detail1 = ?, Detail2 = ?, Detail3 = ?, Detail4 = ?, Detail5 = ? " &
                                            "WHERE RedBr = ?", dbConnection)
            daUsers.UpdateCommand.Parameters.Add("@Name", OleDbType.VarWChar, 50, "Name")
            daUsers.UpdateCommand.Parameters.Add("@Enabled", OleDbType.Boolean, 1, "Enabled")
            daUsers.UpdateCommand.Parameters.Add("@ValidFrom", OleDbType.Date, 8, "ValidFrom")
            daUsers.UpdateCommand.Parameters.Add("@ValidTo", OleDbType.Date, 8, "ValidTo")
            daUsers.UpdateCommand.Parameters.Add("@AL", OleDbType.Integer, 4, "AL")
            daUsers.UpdateCommand.Parameters.Add("@Foto", OleDbType.VarBinary, -1, "Foto")
            daUsers.UpdateCommand.Parameters.Add("@Card", OleDbType.VarWChar, 25, "Card")
            daUsers.UpdateCommand.Parameters.Add("@PIN", OleDbType.VarWChar, 6, "PIN")
            daUsers.UpdateCommand.Parameters.Add("@Operations", OleDbType.VarWChar, 255, "Operations")
            ' Adds the ten pairs in the order F0, Q0, F1, Q1 and so on up to F9, Q9, matching the
            ' interleaved order of the SET list.
            For i As Integer = 0 To 9
                daUsers.UpdateCommand.Parameters.Add("@F" & i, OleDbType.VarWChar, -1, "F" & i)
                daUsers.UpdateCommand.Parameters.Add("@Q" & i, OleDbType.UnsignedTinyInt, 1, "Q" & i)
            Next
            daUsers.UpdateCommand.Parameters.Add("@Detail1", OleDbType.VarWChar, 250, "Detail1")
            daUsers.UpdateCommand.Parameters.Add("@Detail2", OleDbType.VarWChar, 250, "Detail2")
            daUsers.UpdateCommand.Parameters.Add("@Detail3", OleDbType.VarWChar, 250, "Detail3")
            daUsers.UpdateCommand.Parameters.Add("@Detail4", OleDbType.VarWChar, 250, "Detail4")
            daUsers.UpdateCommand.Parameters.Add("@Detail5", OleDbType.VarWChar, 250, "Detail5")
            With daUsers.UpdateCommand.Parameters.Add("@RedBr", OleDbType.Integer)
                .SourceColumn = "RedBr"
                .SourceVersion = DataRowVersion.Original
            End With

            dtUsers = New DataTable() With {.TableName = "Users"}
            ' The fill goes through the UTC helper so ValidFrom and ValidTo are in Utc mode before
            ' any row is loaded. If the helper fails, it has already shown the error, and this
            ' function just returns False.
            If Not fnDatabaseFill_With_UTC_DateTime(dtUsers, daUsers) Then Return False
            dtUsers.PrimaryKey = {dtUsers.Columns("RedBr")}
            Return True

        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name & ", Exception: ," & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Holidays gets only an update command; its rows are seeded with keys 1 to 24 by
    ''' CreateNewAccessSite and edited in place. Enabled is a BYTE in this table, not a BIT as in
    ''' Users, which is why it uses UnsignedTinyInt.
    ''' </summary>
    Friend Function fnSetdaHolidays() As Boolean
        Try
            daHolidays = New OleDbDataAdapter("SELECT * FROM Holidays", dbConnection)

            daHolidays.UpdateCommand = New OleDbCommand("UPDATE Holidays SET Name = ?, Enabled = ?, Start = ?, Stop = ? WHERE RedBr = ?", dbConnection)
            daHolidays.UpdateCommand.Parameters.Add("@Name", OleDbType.VarWChar, 50, "Name")
            daHolidays.UpdateCommand.Parameters.Add("@Enabled", OleDbType.UnsignedTinyInt, 1, "Enabled")
            daHolidays.UpdateCommand.Parameters.Add("@Start", OleDbType.Date, 8, "Start")
            daHolidays.UpdateCommand.Parameters.Add("@Stop", OleDbType.Date, 8, "Stop")
            ' RedBr is a BYTE in Holidays, so its key parameter is UnsignedTinyInt rather than
            ' Integer.
            With daHolidays.UpdateCommand.Parameters.Add("@RedBr", OleDbType.UnsignedTinyInt)
                .SourceColumn = "RedBr"
                .SourceVersion = DataRowVersion.Original
            End With

            dtHolidays = New DataTable() With {.TableName = "Holidays"}
            If Not fnDatabaseFill_With_UTC_DateTime(dtHolidays, daHolidays) Then Return False
            dtHolidays.PrimaryKey = {dtHolidays.Columns("RedBr")}
            Return True

        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name & ", Exception: ," & ex.Message)
            Return False

        End Try
    End Function

    ''' <summary>
    ''' Fills tabela in two passes so its DateTime columns can be switched to Utc mode before any
    ''' data arrives. DataColumn.DateTimeMode can only move from Unspecified to Utc while the table
    ''' has no rows. The first pass therefore selects RedBr = 0, which the seeded keys starting at 1
    ''' leave empty, and builds only the columns. If such a row exists, the mode change throws and
    ''' the function returns False. The second pass then runs the adapter's own select.
    ''' </summary>
    Friend Function fnDatabaseFill_With_UTC_DateTime(ByRef tabela As DataTable, ByRef adapterAccess As OleDbDataAdapter) As Boolean
        Dim old_cmd_txt As String

        Try
            old_cmd_txt = adapterAccess.SelectCommand.CommandText
            ' The query is built from TableName, so the table has to carry its database table's
            ' name before this call, as every fnSetda function arranges.
            adapterAccess.SelectCommand.CommandText = "SELECT * FROM " & tabela.TableName & " WHERE RedBr = 0"
            ' Fill creates the columns from the query result even when no row matches.
            adapterAccess.Fill(tabela)

            'prebaci sve kolone tipa DateTime u UTC formaprikazivanja vremena.TO je sada default u .NET Framework verziji 4.5!!!
            For Each kol As DataColumn In tabela.Columns
                If kol.DataType Is System.Type.GetType("System.DateTime") Then
                    kol.DateTimeMode = DataSetDateTime.Utc
                End If
            Next

            ' Restores the adapter's own select before the real fill, so both this fill and later
            ' uses of the adapter run the full query.
            adapterAccess.SelectCommand.CommandText = old_cmd_txt
            adapterAccess.Fill(tabela)
            Return True

        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name & ", Exception: ," & ex.Message)
            Return False

        End Try
    End Function

    Friend Sub subDatabaseUpdate(ByRef tabela As DataTable, ByRef adapterAccess As OleDbDataAdapter)
        Dim old_cmd_txt As String
        Dim new_ID As Integer

        Try
            ' With no added rows, or in a table not keyed by RedBr (Sistem), whose added rows keep
            ' their own key, Update opens and closes the shared connection on its own.
            If tabela.GetChanges(DataRowState.Added) Is Nothing OrElse Not tabela.Columns.Contains("RedBr") Then
                adapterAccess.Update(tabela)
            Else
                old_cmd_txt = adapterAccess.SelectCommand.CommandText
                ' Update leaves a connection that was already open still open, which keeps the
                ' session alive for the identity query.
                dbConnection.Open()
                adapterAccess.Update(tabela)

                adapterAccess.SelectCommand.CommandText = "SELECT @@IDENTITY"
                ' The select command object is reused with its text swapped, so the scalar runs on
                ' the same open connection; the original text is put back further down.
                new_ID = CInt(adapterAccess.SelectCommand.ExecuteScalar)
                dbConnection.Close()

                adapterAccess.SelectCommand.CommandText = "SELECT * FROM " & tabela.TableName & " WHERE RedBr=" & new_ID
                ' The added row sits last in Rows and does not hold the key the file gave it.
                ' Removing it before the refill leaves exactly one copy of the record, and that
                ' copy carries the real RedBr and any column defaults the file filled in.
                tabela.Rows.RemoveAt(tabela.Rows.Count - 1)
                ' Fill appends the reread row, and because the table has a primary key, a row with
                ' a matching key would be merged rather than duplicated.
                adapterAccess.Fill(tabela)

                adapterAccess.SelectCommand.CommandText = old_cmd_txt
                ' Clearing old_cmd_txt tells the catch below that the connection is already closed
                ' and the select already restored, so it has nothing left to undo.
                old_cmd_txt = Nothing
            End If

        Catch ex As Exception
            ' A failed save closes the connection it opened, gives the adapter its own select back
            ' and is shown; its changes stay pending.
            If old_cmd_txt IsNot Nothing Then
                dbConnection.Close()
                adapterAccess.SelectCommand.CommandText = old_cmd_txt
            End If
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name & ", Exception: ," & ex.Message)
            Exit Sub
        End Try

        ' After a successful save the table reports no pending changes.
        tabela.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Creates a new site file through ADOX, then builds its schema with SQL DDL over its own
    ''' connection. It creates Sistem with its starting parameters, Readers, AccessLevels with one
    ''' starter row, Holidays with 24 rows, Users with 100 rows, and an empty Events table. If any
    ''' step throws, for example when Create cannot make the file, the error is shown and False is
    ''' returned. Otherwise a resource message is shown and True is returned.
    ''' </summary>
    Friend Function CreateNewAccessSite(NewSiteName As String) As Boolean
        Dim cat1 As New ADOX.Catalog
        Dim cat1ConnectionString As String
        Dim cat1Connection As New System.Data.OleDb.OleDbConnection
        Dim cat1Command As System.Data.OleDb.OleDbCommand

        ' The file goes in the Database folder under the application directory. The password here
        ' must match DBPassword, or the new file cannot be opened through the module connection.
        cat1ConnectionString = String.Format("Provider=Microsoft.ACE.OLEDB.12.0;Data Source={0}\Database\{1}.accdb;Jet OLEDB:Database Password=YOUR_DB_PASSWORD", My.Application.Info.DirectoryPath, NewSiteName)
        Try
            ' Create makes the empty .accdb with the password from the connection string, and the
            ' tables are then added through an ordinary OleDb connection to that same file.
            cat1.Create(cat1ConnectionString)
            cat1Connection.ConnectionString = cat1ConnectionString
            cat1Connection.Open()
            cat1Command = New System.Data.OleDb.OleDbCommand
            cat1Command.Connection = cat1Connection

            ' Sistem is keyed on Parameter here, matching the key that fnSetdaSistem puts on
            ' dtSistem.
            cat1Command.CommandText = "CREATE TABLE Sistem (Parameter TEXT(30), Value1 MEMO DEFAULT """", PRIMARY KEY(Parameter))"
            cat1Command.ExecuteNonQuery()
            cat1Command.CommandText = "INSERT INTO Sistem (Parameter, Value1) VALUES('DatabaseVersion', '1')"
            cat1Command.ExecuteNonQuery()
            cat1Command.CommandText = "INSERT INTO Sistem (Parameter, Value1) VALUES('DefaultCard', '1')"
            cat1Command.ExecuteNonQuery()
            cat1Command.CommandText = "INSERT INTO Sistem (Parameter, Value1) VALUES('Password', 'admin')"
            cat1Command.ExecuteNonQuery()
            For i As Integer = 1 To 3     'These don't get inserted automatically in APP on start,   Record 0 (empty for unknown card) probalby don't need to be added here.
                ' Each parameter gets a value equal to its own name; for example, i = 2 gives
                ' Parameter Detail2 and Value1 Detail2.
                cat1Command.CommandText = String.Format("INSERT INTO Sistem (Parameter, Value1) VALUES('Detail{0}', 'Detail{1}')", i, i)
                cat1Command.ExecuteNonQuery()
            Next

            ' Readers, AccessLevels and Events use AUTOINCREMENT keys, which is the case
            ' subDatabaseUpdate handles with SELECT @@IDENTITY. The column names here must match
            ' the parameters built in fnSetdaReaders.
            cat1Command.CommandText = "CREATE TABLE Readers (" & vbCrLf &
                                "                                RedBr AUTOINCREMENT," & vbCrLf &
                                "                                Name TEXT(50) DEFAULT """"," & vbCrLf &
                                "                                RType BYTE DEFAULT 1," & vbCrLf &
                                "                                BackLight BIT DEFAULT 1 NOT NULL," & vbCrLf &
                                "                                Buzzer BIT DEFAULT 1 NOT NULL, " & vbCrLf &
                                "                                Relay1 BYTE DEFAULT 3," & vbCrLf &
                                "                                Relay2 BYTE DEFAULT 3," & vbCrLf &
                                "                                CardWiegand BYTE DEFAULT 2," & vbCrLf &
                                "                                KeypadWiegand BYTE DEFAULT 4," & vbCrLf &
                                "                                Relay1Name TEXT(50) DEFAULT ""Relay 1"", " & vbCrLf &
                                "                                Relay2Name TEXT(50) DEFAULT ""Relay 2"", " & vbCrLf &
                                "                                Serial TEXT(12), " & vbCrLf &
                                "                                PairingKey TEXT(8) DEFAULT ""12345678"", " & vbCrLf &
                                "                                BluetoothPassword TEXT(8) DEFAULT ""00000000"", " & vbCrLf &
                                "                                AutoOpen MEMO DEFAULT """", " & vbCrLf &
                                "                                PRIMARY KEY (RedBr)" & vbCrLf &
                                "                                )"
            cat1Command.ExecuteNonQuery()

            cat1Command.CommandText = "CREATE TABLE AccessLevels (" & vbCrLf &
                                "                                RedBr AUTOINCREMENT," & vbCrLf &
                                "                                Name TEXT(50) DEFAULT """"," & vbCrLf &
                                "                                Days BYTE DEFAULT 255," & vbCrLf &
                                "                                Hours INTEGER DEFAULT 16777215," & vbCrLf &
                                "                                Readers MEMO DEFAULT """"," & vbCrLf &
                                "                                PRIMARY KEY (RedBr)" & vbCrLf &
                                "                                )"
            cat1Command.ExecuteNonQuery()

            cat1Command.CommandText = "INSERT INTO AccessLevels (Name, Days, Hours, Readers) VALUES ('Unlimited', 255, 16777215,'')"
            cat1Command.ExecuteNonQuery()

            ' Holidays and Users use plain BYTE keys rather than AUTOINCREMENT, so each of their
            ' rows is inserted here with an explicit RedBr, and a BYTE caps the key at 255.
            cat1Command.CommandText = "CREATE TABLE Holidays (" & vbCrLf &
                                "                                RedBr BYTE DEFAULT 0, " & vbCrLf &
                                "                                Name TEXT(50) DEFAULT ""Holiday"", " & vbCrLf &
                                "                                Start DATETIME DEFAULT Now(), " & vbCrLf &
                                "                                Stop DATETIME DEFAULT Now(), " & vbCrLf &
                                "                                Enabled BYTE DEFAULT 0, " & vbCrLf &
                                "                                PRIMARY KEY (RedBr)" & vbCrLf &
                                "                                )"
            cat1Command.ExecuteNonQuery()
            ' Seeds keys 1 to 24. For example, i = 3 gives RedBr 3 named H3, disabled, with Start
            ' and Stop on the same day.
            For i As Integer = 1 To 24
                cat1Command.CommandText = String.Format("INSERT INTO Holidays (RedBr, Name, Start, Stop, Enabled) VALUES ({0}, 'H{1}', #01/01/2020#, #01/01/2020#, 0)", i, i)
                cat1Command.ExecuteNonQuery()
            Next

            cat1Command.CommandText = "CREATE TABLE Users (" & vbCrLf &
                                "                                RedBr BYTE DEFAULT 0, " & vbCrLf &
                                "                                Name TEXT(50) DEFAULT """", " & vbCrLf &
                                "                                Enabled BIT DEFAULT 1 NOT NULL, " & vbCrLf &
                                "                                ValidFrom DATETIME DEFAULT Now(), " & vbCrLf &
                                "                                ValidTo DATETIME DEFAULT Now(), " & vbCrLf &
                                "                                AL INTEGER DEFAULT 1, " & vbCrLf &
                                "                                Foto LONGBINARY, " & vbCrLf &
                                "                                Card TEXT(25) DEFAULT """", " & vbCrLf &
                                "                                PIN TEXT(6) DEFAULT """", " & vbCrLf &
                                "                                Operations TEXT(255) DEFAULT ""3,3,3,3,3,3,3,3,3,3,3,3,3"", " & vbCrLf &
                                "                                F0 MEMO DEFAULT """"," & vbCrLf &
                                "                                F1 MEMO DEFAULT """"," & vbCrLf &
                                "                                F2 MEMO DEFAULT """"," & vbCrLf &
                                "                                F3 MEMO DEFAULT """"," & vbCrLf &
                                "                                F4 MEMO DEFAULT """"," & vbCrLf &
                                "                                F5 MEMO DEFAULT """"," & vbCrLf &
                                "                                F6 MEMO DEFAULT """"," & vbCrLf &
                                "                                F7 MEMO DEFAULT """"," & vbCrLf &
                                "                                F8 MEMO DEFAULT """"," & vbCrLf &
                                "                                F9 MEMO DEFAULT """"," & vbCrLf &
                                "                                Q0 BYTE DEFAULT 0, " & vbCrLf &
                                "                                Q1 BYTE DEFAULT 0, " & vbCrLf &
                                "                                Q2 BYTE DEFAULT 0, " & vbCrLf &
                                "                                Q3 BYTE DEFAULT 0, " & vbCrLf &
                                "                                Q4 BYTE DEFAULT 0, " & vbCrLf &
                                "                                Q5 BYTE DEFAULT 0, " & vbCrLf &
                                "                                Q6 BYTE DEFAULT 0, " & vbCrLf &
                                "                                Q7 BYTE DEFAULT 0, " & vbCrLf &
                                "                                Q8 BYTE DEFAULT 0, " & vbCrLf &
                                "                                Q9 BYTE DEFAULT 0, " & vbCrLf &
                                "                                Detail1 TEXT(250) DEFAULT """", " & vbCrLf &
                                "                                Detail2 TEXT(250) DEFAULT """", " & vbCrLf &
                                "                                Detail3 TEXT(250) DEFAULT """", " & vbCrLf &
                                "                                Detail4 TEXT(250) DEFAULT """", " & vbCrLf &
                                "                                Detail5 TEXT(250) DEFAULT """", " & vbCrLf &
                                "                                PRIMARY KEY (RedBr)" & vbCrLf &
                                "                                )"
            cat1Command.ExecuteNonQuery()
            ' RedBr is already the primary key. The extra unique index on Name makes the file
            ' reject two users with the same name, and DISALLOW NULL rejects a user with no name
            ' at all.
            cat1Command.CommandText = "CREATE UNIQUE INDEX RedBr ON Users (RedBr) WITH DISALLOW NULL;"
            cat1Command.ExecuteNonQuery()
            cat1Command.CommandText = "CREATE UNIQUE INDEX Name ON Users (Name) WITH DISALLOW NULL;"
            cat1Command.ExecuteNonQuery()
            ' Seeds users 1 to 100 named "U 1" to "U 100", which keeps the unique Name index
            ' satisfied. Every other column takes its declared default, for example Enabled 1 and
            ' AL 1.
            For i As Integer = 1 To 100 'Dodano jer stari sajt bez ovoga nije imao K0.Users da prihvata inke! Nema veze sa prijem inkova na starom sajtu? FW> blok read..
                cat1Command.CommandText = String.Format("INSERT INTO Users (RedBr, Name, ValidFrom, ValidTo) VALUES ({0}, 'U {1}', #01/01/2020#, #01/01/2099#)", i, i)
                cat1Command.ExecuteNonQuery()
            Next

            ' Events starts with no rows; its key is assigned by the file as rows are added.
            cat1Command.CommandText = "CREATE TABLE Events (" & vbCrLf &
                                "                                RedBr AUTOINCREMENT," & vbCrLf &
                                "                                EventTime DATETIME DEFAULT Now(), " & vbCrLf &
                                "                                Event BYTE DEFAULT 0, " & vbCrLf &
                                "                                UserX BYTE DEFAULT 0, " & vbCrLf &
                                "                                Relay1Action BYTE DEFAULT 0, " & vbCrLf &
                                "                                Relay2Action BYTE DEFAULT 0, " & vbCrLf &
                                "                                AccessType BYTE DEFAULT 0, " & vbCrLf &
                                "                                Description TEXT(50), " & vbCrLf &
                                "                                Reader INTEGER DEFAULT 0, " & vbCrLf &
                                "                                PRIMARY KEY (RedBr)" & vbCrLf &
                                "                                )"
            cat1Command.ExecuteNonQuery()

            cat1Connection.Close()
            cat1Connection = Nothing

            ' The success message is reached only after every table and seed row has been written
            ' without an exception.
            MsgBox(My.Resources.Resources.EventX50001)

        Catch ex As Exception
            MsgBox(System.Reflection.MethodBase.GetCurrentMethod().Name & ", Exception: ," & ex.Message)
            Return False
        End Try

        Return True

    End Function

End Module
