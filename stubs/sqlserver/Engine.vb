' Stand-in for SQL Server: databases (one SQLite file each), sessions and transactions.
Imports System.IO
Imports Microsoft.Data.Sqlite

Public Class SqlError
    Inherits Exception
    Public ReadOnly Number As Integer
    Public Severity As Byte = 16
    Public Sub New(message As String, Optional number As Integer = 50000)
        MyBase.New(message)
        Me.Number = number
    End Sub
End Class

Public Class ResultColumn
    Public Name As String
    Public Type As SqlType
End Class

Public Class ColumnDef
    Public Name As String
    Public Type As SqlType
    Public Identity As Boolean
End Class

Public Class ModuleDef
    Public Name As String
    Public Kind As String
    Public Definition As String
End Class

Public Class Engine
    Private ReadOnly _folder As String
    Private ReadOnly _dbs As New Dictionary(Of String, Database)(StringComparer.OrdinalIgnoreCase)
    Private _nextSession As Integer = 50

    Public Sub New(folder As String)
        _folder = folder
        Directory.CreateDirectory(folder)
    End Sub

    Public Function GetDatabase(name As String) As Database
        SyncLock _dbs
            Dim db As Database = Nothing
            If Not _dbs.TryGetValue(name, db) Then
                ' Database names are case-insensitive, as in SQL Server: an existing file of another case is the same database.
                Dim file = Directory.GetFiles(_folder, "*.db").FirstOrDefault(Function(f) String.Equals(Path.GetFileNameWithoutExtension(f), name, StringComparison.OrdinalIgnoreCase))
                db = New Database(name, If(file, Path.Combine(_folder, name & ".db")))
                _dbs(name) = db
            End If
            Return db
        End SyncLock
    End Function

    Public Function OpenSession(database As String) As Session
        Return New Session(Me, GetDatabase(database), Threading.Interlocked.Increment(_nextSession))
    End Function
End Class

''' <summary>One database: a single SQLite connection shared by all sessions, used under a lock.</summary>
Public Class Database
    Public ReadOnly Name As String
    Public ReadOnly Conn As SqliteConnection
    Public ReadOnly Lock As New Object()
    Public OpenTransactions As Integer
    Private ReadOnly _columns As New Dictionary(Of String, List(Of ColumnDef))(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly _modules As New Dictionary(Of String, ModuleDef)(StringComparer.OrdinalIgnoreCase)

    Public Sub New(name As String, file As String)
        Me.Name = name
        Conn = New SqliteConnection("Data Source=" & file & ";Pooling=False")
        Conn.Open()
        Functions.Register(Conn)
        Exec("PRAGMA journal_mode=WAL")
        Exec("PRAGMA busy_timeout=10000")
        Exec("CREATE TABLE IF NOT EXISTS __tsql_modules (name TEXT PRIMARY KEY COLLATE NOCASE, kind TEXT, definition TEXT)")
        Exec("CREATE TABLE IF NOT EXISTS __tsql_defaults (tbl TEXT COLLATE NOCASE, col TEXT COLLATE NOCASE, expr TEXT, PRIMARY KEY (tbl, col))")
        Exec("DROP VIEW IF EXISTS sysobjects")
        ' In this view id and object_id hold the object's name, not the integer object id that SQL
        ' Server gives. uid and crdate are fixed values, not the owner id and creation date.
        Exec("CREATE VIEW sysobjects AS SELECT name COLLATE TSQL AS name, name AS id, name AS object_id, CASE type WHEN 'table' THEN 'U' ELSE 'V' END AS xtype, " &
             "CASE type WHEN 'table' THEN 'U' ELSE 'V' END AS type, 0 AS uid, NULL AS crdate FROM sqlite_master " &
             "WHERE type IN ('table','view') AND name NOT LIKE 'sqlite%' AND name NOT LIKE '\_\_%' ESCAPE '\' AND name NOT IN ('sysobjects', 'information_schema_tables', 'syscolumns', 'systypes') " &
             "UNION ALL SELECT name, name, name, kind, kind, 0, NULL FROM __tsql_modules")
        ' syscolumns and systypes: each column of each table or view, with the xtype of its declared type.
        Dim types = {"bigint", "127", "binary", "173", "bit", "104", "char", "175", "datetime", "61", "decimal", "106", "float", "62", "image", "34",
                     "int", "56", "money", "60", "nchar", "239", "ntext", "99", "numeric", "108", "nvarchar", "231", "real", "59", "smalldatetime", "58",
                     "smallint", "52", "smallmoney", "122", "text", "35", "tinyint", "48", "uniqueidentifier", "36", "varbinary", "165", "varchar", "167"}
        Dim rows = Enumerable.Range(0, types.Length \ 2).Select(Function(i) "('" & types(2 * i) & "', " & types(2 * i + 1) & ")")
        Exec("DROP VIEW IF EXISTS systypes")
        Exec("CREATE VIEW systypes AS SELECT column1 COLLATE TSQL AS name, column2 AS xtype, column2 AS xusertype FROM (VALUES " & String.Join(", ", rows) & ")")
        Exec("DROP VIEW IF EXISTS syscolumns")
        ' As in sysobjects, syscolumns.id is the table or view name here, not SQL Server's integer
        ' object id, so a join on id only matches this stub's own sysobjects.
        Exec("CREATE VIEW syscolumns AS SELECT m.name AS id, p.name COLLATE TSQL AS name, p.cid + 1 AS colid, 1 - p.[notnull] AS isnullable, " &
             "(SELECT xtype FROM systypes WHERE name = CASE WHEN p.type = 'INTEGER' THEN 'int' WHEN instr(p.type, '(') > 0 THEN substr(p.type, 1, instr(p.type, '(') - 1) ELSE p.type END) AS xtype " &
             "FROM sqlite_master m JOIN pragma_table_info(m.name) p WHERE m.type IN ('table','view') AND m.name NOT LIKE 'sqlite%' AND m.name NOT LIKE '\_\_%' ESCAPE '\' AND m.name NOT IN ('sysobjects', 'information_schema_tables', 'syscolumns', 'systypes')")
        Exec("DROP VIEW IF EXISTS information_schema_tables")
        ' TABLE_SCHEMA is always 'dbo' here, whereas SQL Server reports each object's real schema.
        Exec("CREATE VIEW information_schema_tables AS SELECT '" & name & "' AS TABLE_CATALOG, 'dbo' AS TABLE_SCHEMA, name AS TABLE_NAME, " &
             "CASE type WHEN 'U' THEN 'BASE TABLE' ELSE 'VIEW' END AS TABLE_TYPE FROM sysobjects WHERE type IN ('U', 'V')")
    End Sub

    Public Function Exec(sql As String, Optional params As Dictionary(Of String, Object) = Nothing) As Integer
        Using cmd = Conn.CreateCommand()
            cmd.CommandText = sql
            Bind(cmd, params)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    Public Function Scalar(sql As String, Optional params As Dictionary(Of String, Object) = Nothing) As Object
        Using cmd = Conn.CreateCommand()
            cmd.CommandText = sql
            Bind(cmd, params)
            Dim v = cmd.ExecuteScalar()
            Return If(TypeOf v Is DBNull, Nothing, v)
        End Using
    End Function

    Public Shared Sub Bind(cmd As SqliteCommand, params As Dictionary(Of String, Object))
        If params Is Nothing Then Return
        For Each kv In params
            cmd.Parameters.AddWithValue(kv.Key, If(kv.Value, DBNull.Value))
        Next
    End Sub

    Private _undoReady As Boolean

    ' Temp triggers on every table that log the old rows of changes made inside a session's transaction.
    Public Sub EnsureUndoTriggers()
        If _undoReady Then Return
        Exec("CREATE TEMP TABLE IF NOT EXISTS __undo (seq INTEGER PRIMARY KEY AUTOINCREMENT, tx INTEGER, tbl TEXT, op TEXT, rid INTEGER, data TEXT)")
        Dim tables As New List(Of String)
        Using cmd = Conn.CreateCommand()
            cmd.CommandText = "SELECT name FROM sqlite_master WHERE type = 'table' AND name NOT LIKE 'sqlite%' AND name NOT LIKE '\_\_%' ESCAPE '\'"
            Using r = cmd.ExecuteReader()
                While r.Read() : tables.Add(r.GetString(0)) : End While
            End Using
        End Using
        For Each t In tables
            Dim cols = Columns(t)
            If cols Is Nothing Then Continue For
            Dim json = "json_array(" & String.Join(", ", cols.Select(Function(c) "CASE WHEN typeof(OLD.[" & c.Name & "]) = 'blob' THEN json_object('b', hex(OLD.[" & c.Name & "])) ELSE OLD.[" & c.Name & "] END")) & ")"
            Dim q = t.Replace("'", "''")
            For Each op In {"I", "U", "D"}
                Dim name = "[__undo_" & op & "_" & t & "]"
                Exec("DROP TRIGGER IF EXISTS temp." & name)
                Dim ev = If(op = "I", "INSERT", If(op = "U", "UPDATE", "DELETE"))
                Dim rid = If(op = "I", "NEW.rowid", "OLD.rowid")
                ' Undo triggers exist only for main tables present when EnsureUndoTriggers runs,
                ' and DDL is never logged. A rollback therefore leaves row changes to temp tables
                ' made before the transaction, and to main tables created within it, and keeps any
                ' CREATE or DROP of a main table. SQL Server rolls all of these back.
                Exec("CREATE TEMP TRIGGER " & name & " AFTER " & ev & " ON main.[" & t & "] WHEN tsql_tx() IS NOT NULL BEGIN " &
                     "INSERT INTO __undo (tx, tbl, op, rid, data) VALUES (tsql_tx(), '" & q & "', '" & op & "', " & rid & ", " & If(op = "I", "NULL", json) & "); END")
            Next
        Next
        _undoReady = True
    End Sub

    ' Puts back, newest first, the rows that a session transaction changed.
    Public Sub Undo(tx As Object)
        Dim entries As New List(Of Object())
        Using cmd = Conn.CreateCommand()
            cmd.CommandText = "SELECT tbl, op, rid, data FROM temp.__undo WHERE tx = @t ORDER BY seq DESC"
            cmd.Parameters.AddWithValue("@t", tx)
            Using r = cmd.ExecuteReader()
                While r.Read() : entries.Add({r.GetString(0), r.GetString(1), r.GetInt64(2), If(r.IsDBNull(3), Nothing, r.GetString(3))}) : End While
            End Using
        End Using
        For Each e In entries
            Dim table = CStr(e(0)), op = CStr(e(1))
            Dim p As New Dictionary(Of String, Object) From {{"@rid", e(2)}}
            If op = "I" Then
                Exec("DELETE FROM main.[" & table & "] WHERE rowid = @rid", p)
                Continue For
            End If
            Dim cols = Columns(table)
            Dim vals = Text.Json.JsonDocument.Parse(CStr(e(3))).RootElement.EnumerateArray().ToList()
            For i = 0 To Math.Min(cols.Count, vals.Count) - 1
                Dim v = vals(i)
                Select Case v.ValueKind
                    Case Text.Json.JsonValueKind.Null : p("@p" & i) = Nothing
                    Case Text.Json.JsonValueKind.String : p("@p" & i) = v.GetString()
                    Case Text.Json.JsonValueKind.Object : p("@p" & i) = Convert.FromHexString(v.GetProperty("b").GetString())
                    Case Else
                        Dim n As Long
                        If v.TryGetInt64(n) Then p("@p" & i) = n Else p("@p" & i) = v.GetDouble()
                End Select
            Next
            Dim n2 = Math.Min(cols.Count, vals.Count)
            If op = "U" Then
                Exec("UPDATE main.[" & table & "] SET " & String.Join(", ", Enumerable.Range(0, n2).Select(Function(i) "[" & cols(i).Name & "] = @p" & i)) & " WHERE rowid = @rid", p)
            Else
                Exec("INSERT INTO main.[" & table & "] (rowid, " & String.Join(", ", Enumerable.Range(0, n2).Select(Function(i) "[" & cols(i).Name & "]")) & ") VALUES (@rid, " &
                     String.Join(", ", Enumerable.Range(0, n2).Select(Function(i) "@p" & i)) & ")", p)
            End If
        Next
        Exec("DELETE FROM temp.__undo WHERE tx = @t", New Dictionary(Of String, Object) From {{"@t", tx}})
    End Sub

    Public Sub SchemaChanged()
        _undoReady = False
        _columns.Clear()
        _modules.Clear()
        _defaults = Nothing
    End Sub

    Private _defaults As List(Of String())

    ' Defaults added by ALTER TABLE ... ADD DEFAULT ... FOR col, applied when an INSERT leaves the column out.
    Public Function ExtraDefaults(table As String) As List(Of String())
        If _defaults Is Nothing Then
            _defaults = New List(Of String())
            Using cmd = Conn.CreateCommand()
                cmd.CommandText = "SELECT tbl, col, expr FROM __tsql_defaults"
                Using r = cmd.ExecuteReader()
                    While r.Read() : _defaults.Add({r.GetString(0), r.GetString(1), r.GetString(2)}) : End While
                End Using
            End Using
        End If
        Return _defaults.Where(Function(d) d(0).Equals(table, StringComparison.OrdinalIgnoreCase)).ToList()
    End Function

    ''' <summary>Columns of a table or view with their declared SQL Server types; Nothing when it does not exist.</summary>
    Public Function Columns(table As String) As List(Of ColumnDef)
        Dim list As List(Of ColumnDef) = Nothing
        If _columns.TryGetValue(table, list) Then Return list
        list = New List(Of ColumnDef)()
        Using cmd = Conn.CreateCommand()
            cmd.CommandText = "SELECT name, type, pk FROM pragma_table_info(@t)"
            cmd.Parameters.AddWithValue("@t", table)
            Using r = cmd.ExecuteReader()
                While r.Read()
                    Dim decl = r.GetString(1)
                    ' A column counts as identity here only when it is an INTEGER primary key. In
                    ' SQL Server, IDENTITY is a separate column property, not tied to the key.
                    Dim c As New ColumnDef() With {.Name = r.GetString(0), .Identity = decl = "INTEGER" AndAlso r.GetInt32(2) > 0}
                    c.Type = If(c.Identity, SqlType.Parse("int"), If(SqlType.Parse(decl), Nothing))
                    list.Add(c)
                End While
            End Using
        End Using
        If list.Count = 0 Then list = Nothing
        _columns(table) = list
        Return list
    End Function

    Public Function GetModule(name As String) As ModuleDef
        Dim m As ModuleDef = Nothing
        If _modules.TryGetValue(name, m) Then Return m
        Using cmd = Conn.CreateCommand()
            cmd.CommandText = "SELECT name, kind, definition FROM __tsql_modules WHERE name = @n"
            cmd.Parameters.AddWithValue("@n", name)
            Using r = cmd.ExecuteReader()
                If r.Read() Then m = New ModuleDef() With {.Name = r.GetString(0), .Kind = r.GetString(1), .Definition = r.GetString(2)}
            End Using
        End Using
        If m IsNot Nothing Then _modules(name) = m
        Return m
    End Function

    Public Function ObjectKind(name As String) As String
        Dim t = Scalar("SELECT type FROM sqlite_master WHERE name = @n COLLATE NOCASE UNION ALL SELECT type FROM sqlite_temp_master WHERE name = @n COLLATE NOCASE", New Dictionary(Of String, Object) From {{"@n", name}})
        If t IsNot Nothing Then Return If(CStr(t) = "table", "U", "V")
        Dim m = GetModule(name)
        Return If(m Is Nothing, Nothing, m.Kind)
    End Function
End Class

''' <summary>A client session: settings, @@ variables, temp tables and its share of the transaction.</summary>
Partial Public Class Session
    Public ReadOnly Engine As Engine
    Public Db As Database
    Public ReadOnly Id As Integer
    Public Output As TokenWriter
    Public DateFormat As String = "mdy"
    Public NoCount As Boolean
    Public LastIdentity As Object
    Public RowCount As Long
    Public ErrorNumber As Integer
    Public TranCount As Integer
    Private _txSeq As Long
    Private ReadOnly _tempTables As New List(Of String)
    Private ReadOnly _txTempTables As New List(Of String)   ' temp tables made inside the open transaction: a rollback drops them
    <ThreadStatic> Public Shared Current As Session

    Public Sub New(engine As Engine, db As Database, id As Integer)
        Me.Engine = engine
        Me.Db = db
        Me.Id = id
    End Sub

    Public Function TempName(name As String) As String
        If name.StartsWith("##") Then Return name
        Return name & "__s" & Id
    End Function

    Public Sub TempCreated(mapped As String)
        If Not _tempTables.Contains(mapped) Then _tempTables.Add(mapped)
        If TranCount > 0 AndAlso Not _txTempTables.Contains(mapped) Then _txTempTables.Add(mapped)
    End Sub

    Public Sub Reset()
        SyncLock Db.Lock
            DropTempTables()
            If TranCount > 0 Then RollbackClientTransaction(False)
        End SyncLock
        DateFormat = "mdy" : NoCount = False
    End Sub

    Public Sub Close()
        Try
            Reset()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub DropTempTables()
        For Each t In _tempTables
            Try
                Db.Exec("DROP TABLE IF EXISTS temp.[" & t & "]")
            Catch ex As Exception
            End Try
        Next
        _tempTables.Clear()
        Db.SchemaChanged()
    End Sub

    ' A session's transaction is kept as an undo log: while it is open, temp triggers record the rows its
    ' statements change, so a rollback puts them back. Every statement commits at once in SQLite, so an open
    ' transaction never blocks another session (other sessions see its changes before the commit).
    Public UndoTx As Object

    Public Sub BeginClientTransaction(Optional notify As Boolean = True)
        SyncLock Db.Lock
            If TranCount = 0 Then Db.EnsureUndoTriggers()
            TranCount += 1
            If TranCount > 1 Then Return
            _txSeq += 1
            Db.OpenTransactions += 1
            UndoTx = CLng(Id) * 1000000L + _txSeq
        End SyncLock
        If notify AndAlso Output IsNot Nothing Then Output.EnvChangeBytes(8, Descriptor(), New Byte() {})
    End Sub

    Private Function Descriptor() As Byte()
        Return BitConverter.GetBytes(CLng(Id) << 32 Or _txSeq)
    End Function

    Public Sub CommitClientTransaction(Optional notify As Boolean = True)
        If TranCount = 0 Then Throw New SqlError("The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.", 3902)
        SyncLock Db.Lock
            TranCount -= 1
            If TranCount > 0 Then Return
            Db.Exec("DELETE FROM temp.__undo WHERE tx = @t", New Dictionary(Of String, Object) From {{"@t", UndoTx}})
            EndTransaction()
        End SyncLock
        If notify AndAlso Output IsNot Nothing Then Output.EnvChangeBytes(9, New Byte() {}, Descriptor())
    End Sub

    Public Sub RollbackClientTransaction(Optional notify As Boolean = True)
        If TranCount = 0 Then Throw New SqlError("The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.", 3903)
        SyncLock Db.Lock
            TranCount = 0
            Dim tx = UndoTx
            UndoTx = Nothing
            Db.Undo(tx)
            For Each t In _txTempTables
                Try
                    Db.Exec("DROP TABLE IF EXISTS temp.[" & t & "]")
                Catch ex As Exception
                End Try
                _tempTables.Remove(t)
            Next
            If _txTempTables.Count > 0 Then Db.SchemaChanged()
            EndTransaction()
        End SyncLock
        If notify AndAlso Output IsNot Nothing Then Output.EnvChangeBytes(10, New Byte() {}, Descriptor())
    End Sub

    Private Sub EndTransaction()
        UndoTx = Nothing
        _txTempTables.Clear()
        Db.OpenTransactions = Math.Max(0, Db.OpenTransactions - 1)
    End Sub
End Class
