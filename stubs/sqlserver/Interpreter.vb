' Stand-in for SQL Server: runs T-SQL batches, procedures and functions, statement by statement.
Imports System.IO
Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite
Imports Microsoft.SqlServer.TransactSql.ScriptDom

''' <summary>
''' Runs T-SQL for one session on top of SQLite: batches, RPC calls and bulk loads are parsed with
''' ScriptDom, and each statement is either translated to SQLite SQL or interpreted here, with rows,
''' errors and done tokens written back through Output. Variables live in the current Frame, which
''' procedure calls, function calls and dynamic SQL swap out and restore afterwards.
''' </summary>
Public Class Variable
    Public Name As String
    Public Type As SqlType
    Public Value As Object
End Class

Public Class ProcArg
    Public Name As String
    Public Value As Object
    Public Output As Boolean
    Public Type As SqlType
End Class

Partial Public Class Session
    Private Enum Flow
        Normal
        Break
        [Continue]
        [Return]
    End Enum

    Private Class Frame
        Public ReadOnly Vars As New Dictionary(Of String, Variable)(StringComparer.OrdinalIgnoreCase)
        Public ReturnValue As Object
    End Class

    Private _frame As New Frame()
    Private _inProc As Integer
    Private _capture As List(Of List(Of Object()))
    Private _tableVarSeq As Integer
    Private _errorMessage As String
    Public LastError As String
    Private Shared ReadOnly ParseCache As New Dictionary(Of String, TSqlScript)()

    ' ---------------------------------------------------------------- entry points

    Public Sub RunBatch(sql As String)
        Current = Me
        LastError = Nothing
        _inProc = 0
        _frame = New Frame()
        Try
            RunScript(Parse(sql), True)
            Output.Done(0, 0, 0, False)
        Catch ex As Exception
            WriteError(ex)
            Output.Done(2, 0, 0, False)
        End Try
    End Sub

    ' The table named by the last INSERT BULK statement; the bulk load data that follows goes into it.
    Private _bulkTable As String

    Public Sub BulkInsert(names As List(Of String), rows As List(Of Object()))
        Current = Me
        Try
            If _bulkTable Is Nothing Then Throw New SqlError("Bulk load data was not preceded by INSERT BULK.")
            Dim sql = "INSERT INTO " & SqlGen.Q(_bulkTable) & " (" & String.Join(", ", names.Select(Function(c) SqlGen.Q(c))) & ") VALUES (" & String.Join(", ", names.Select(Function(c, i) "@b" & i)) & ")"
            SyncLock Db.Lock
                If Db.OpenTransactions > 0 Then Db.EnsureUndoTriggers()
                For Each row In rows
                    Dim ps As New Dictionary(Of String, Object)
                    For i = 0 To row.Length - 1 : ps("@b" & i) = row(i) : Next
                    Db.Exec(sql, ps)
                Next
            End SyncLock
            Output.Done(&H10, 0, rows.Count, False)
        Catch ex As Exception
            WriteError(ex)
            Output.Done(2, 0, 0, False)
        Finally
            _bulkTable = Nothing
        End Try
    End Sub

    Public Sub RunRpc(procName As String, args As List(Of RpcParam))
        Current = Me
        LastError = Nothing
        _inProc = 1
        _frame = New Frame()
        Try
            Dim ret As Object = 0L
            Dim outputs As New List(Of Object)
            If procName.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
                Dim stmt = Values.ToText(args(0).Value)
                Dim decl = If(args.Count > 1 AndAlso args(1).Name <> "" AndAlso Not args(1).Name.Equals("@params", StringComparison.OrdinalIgnoreCase), Nothing, If(args.Count > 1, Values.ToText(args(1).Value), Nothing))
                Dim rest = args.Skip(If(decl Is Nothing, 1, 2)).ToList()
                Dim frame = ParamFrame(decl, rest.Select(Function(a) New ProcArg() With {.Name = a.Name, .Value = a.Value, .Type = WireVarType(a.Type)}).ToList())
                _frame = frame
                RunScript(Parse(stmt), False)
                For Each a In rest
                    outputs.Add(If(a.Output AndAlso frame.Vars.ContainsKey(a.Name), frame.Vars(a.Name).Value, Nothing))
                Next
            Else
                Dim pargs = args.Select(Function(a) New ProcArg() With {.Name = a.Name, .Value = a.Value, .Output = a.Output, .Type = a.Type}).ToList()
                ret = CallProcedure(procName, pargs)
                outputs = pargs.Select(Function(a) a.Value).ToList()
            End If
            Output.ReturnStatus(CInt(Values.ToLong(If(ret, 0L))))
            Dim offset = If(procName.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase), args.Count - outputs.Count, 0)
            For i = 0 To outputs.Count - 1
                Dim a = args(i + offset)
                If Not a.Output Then Continue For
                Dim t = a.Type.Clone()
                If t.IsText Then t.Name = "nvarchar" : t.IsMax = False : t.Length = 4000
                Output.ReturnValue(i + offset, a.Name, t, Values.Coerce(outputs(i), a.Type))
            Next
            Output.Done(0, 0, 0, False, &HFE)
        Catch ex As Exception
            WriteError(ex)
            Output.Done(2, 0, 0, False, &HFE)
        End Try
    End Sub

    Private Shared Function WireVarType(t As SqlType) As SqlType
        Dim v = t.Clone()
        If v.IsText Then v.Length = 0
        Return v
    End Function

    ''' <summary>Variables for sp_executesql from its declaration string (or the wire types) and values.</summary>
    Private Function ParamFrame(decl As String, args As List(Of ProcArg)) As Frame
        Dim f As New Frame()
        Dim declared As New List(Of Variable)
        If Not String.IsNullOrWhiteSpace(decl) Then
            For Each part In SplitTop(decl)
                Dim m = Regex.Match(part.Trim(), "^(@\w+)\s+(.+?)(\s+(out|output))?\s*(=.*)?$", RegexOptions.IgnoreCase)
                If m.Success Then declared.Add(New Variable() With {.Name = m.Groups(1).Value, .Type = SqlType.Parse(m.Groups(2).Value)})
            Next
        End If
        For i = 0 To args.Count - 1
            Dim a = args(i)
            Dim name = If(String.IsNullOrEmpty(a.Name), If(i < declared.Count, declared(i).Name, "@p" & i), a.Name)
            If Not name.StartsWith("@") Then name = "@" & name
            Dim d = declared.FirstOrDefault(Function(x) x.Name.Equals(name, StringComparison.OrdinalIgnoreCase))
            Dim t = If(d?.Type, a.Type)
            If t IsNot Nothing AndAlso t.IsText AndAlso a.Type IsNot Nothing AndAlso a.Type.IsText Then t = a.Type
            f.Vars(name) = New Variable() With {.Name = name, .Type = t, .Value = Values.Coerce(a.Value, t)}
        Next
        For Each d In declared
            If Not f.Vars.ContainsKey(d.Name) Then f.Vars(d.Name) = d
        Next
        Return f
    End Function

    Private Shared Function SplitTop(s As String) As List(Of String)
        Dim list As New List(Of String)
        Dim depth = 0, start = 0
        For i = 0 To s.Length - 1
            If s(i) = "("c Then depth += 1
            If s(i) = ")"c Then depth -= 1
            If s(i) = ","c AndAlso depth = 0 Then list.Add(s.Substring(start, i - start)) : start = i + 1
        Next
        list.Add(s.Substring(start))
        Return list
    End Function

    Public Shared Function Parse(sql As String) As TSqlScript
        SyncLock ParseCache
            Dim cached As TSqlScript = Nothing
            If ParseCache.TryGetValue(sql, cached) Then Return cached
        End SyncLock
        Dim parser As New TSql160Parser(True)
        Dim errors As IList(Of ParseError) = Nothing
        Dim script = DirectCast(parser.Parse(New StringReader(sql), errors), TSqlScript)
        If errors IsNot Nothing AndAlso errors.Count > 0 Then
            Dim e = errors(0)
            ' Every parse error is reported as number 102 with the first parser message, whereas
            ' SQL Server uses different numbers for different syntax errors, such as 156 for an
            ' incorrect keyword.
            Throw New SqlError(e.Message & " (line " & e.Line & ")", 102)
        End If
        SyncLock ParseCache
            If ParseCache.Count > 2000 Then ParseCache.Clear()
            ParseCache(sql) = script
        End SyncLock
        Return script
    End Function

    Private Sub RunScript(script As TSqlScript, topLevel As Boolean)
        For Each b In script.Batches
            For Each st In b.Statements
                Dim f As Flow
                Dim db = Me.Db
                SyncLock db.Lock
                    If db.OpenTransactions > 0 Then db.EnsureUndoTriggers()
                    f = Exec(st)
                End SyncLock
                If f = Flow.Return Then Return
            Next
        Next
    End Sub

    ' ---------------------------------------------------------------- variables

    Public Function HasVariable(name As String) As Boolean
        Return _frame.Vars.ContainsKey(name)
    End Function

    Public Function Var(name As String) As Variable
        Dim v As Variable = Nothing
        If _frame.Vars.TryGetValue(name, v) Then Return v
        Throw New SqlError("Must declare the scalar variable """ & name & """.", 137)
    End Function

    Private Sub SetVar(name As String, value As Object)
        Dim v = Var(name)
        v.Value = Values.Coerce(value, v.Type)
    End Sub

    Public Function GlobalVariable(name As String) As Object
        Select Case name.ToLowerInvariant()
            Case "@@identity" : Return LastIdentity
            Case "@@rowcount" : Return RowCount
            Case "@@error" : Return CLng(ErrorNumber)
            Case "@@trancount" : Return CLng(TranCount)
            Case "@@spid" : Return CLng(Id)
            Case "@@fetch_status" : Return FetchStatus
            ' @@SERVERNAME and @@VERSION give fixed text in this stub, unlike SQL Server, which
            ' reports the actual server name and its build string.
            Case "@@servername" : Return "SQLSTANDIN"
            Case "@@version" : Return "Microsoft SQL Server stand-in (SQLite)"
            ' @@DATEFIRST is always 7 here because SET DATEFIRST is ignored below, whereas in SQL
            ' Server it follows SET DATEFIRST and SET LANGUAGE.
            Case "@@datefirst" : Return 7L
            Case "@@error_message" : Return _errorMessage
            ' Any other @@ name gives null in this stub, whereas SQL Server rejects an unknown @@
            ' name with a "Must declare the scalar variable" error.
            Case Else : Return Nothing
        End Select
    End Function

    Public Function TableVariable(name As String) As String
        Return Var(name).Value?.ToString()
    End Function

    Private Function Gen() As SqlGen
        Return New SqlGen(Me)
    End Function

    Private Function Eval(e As ScalarExpression) As Object
        If TypeOf e Is ColumnReferenceExpression AndAlso DirectCast(e, ColumnReferenceExpression).MultiPartIdentifier.Identifiers.Count = 1 Then
            Return DirectCast(e, ColumnReferenceExpression).MultiPartIdentifier.Identifiers(0).Value
        End If
        If TypeOf e Is IdentifierLiteral Then Return DirectCast(e, IdentifierLiteral).Value
        Dim g = Gen()
        Return Db.Scalar("SELECT " & g.Expr(e), g.Params)
    End Function

    Private Function EvalBool(b As BooleanExpression) As Boolean
        Dim g = Gen()
        Return Values.ToLong(If(Db.Scalar("SELECT CASE WHEN " & g.Bool(b) & " THEN 1 ELSE 0 END", g.Params), 0L)) = 1
    End Function

    ' ---------------------------------------------------------------- statements

    Private Function ExecList(list As IEnumerable(Of TSqlStatement)) As Flow
        For Each st In list
            Dim f = Exec(st)
            If f <> Flow.Normal Then Return f
        Next
        Return Flow.Normal
    End Function

    Private Function Exec(st As TSqlStatement) As Flow
        Try
            Return ExecInner(st)
        Catch ex As SqliteException
            Throw MapError(ex)
        End Try
    End Function

    Private Function ExecInner(st As TSqlStatement) As Flow
        Select Case True
            Case TypeOf st Is SelectStatement : DoSelect(DirectCast(st, SelectStatement))
            Case TypeOf st Is InsertStatement : DoInsert(DirectCast(st, InsertStatement).InsertSpecification)
            Case TypeOf st Is UpdateStatement
                Dim g = Gen()
                Dim n = Db.Exec(g.Update(DirectCast(st, UpdateStatement).UpdateSpecification), g.Params)
                Done(&HC5, n)
            Case TypeOf st Is DeleteStatement
                Dim g = Gen()
                Dim n = Db.Exec(g.Delete(DirectCast(st, DeleteStatement).DeleteSpecification), g.Params)
                Done(&HC4, n)
            Case TypeOf st Is DeclareVariableStatement
                For Each d In DirectCast(st, DeclareVariableStatement).Declarations
                    Dim v As New Variable() With {.Name = d.VariableName.Value, .Type = SqlType.Parse(SqlGen.Text(d.DataType))}
                    _frame.Vars(v.Name) = v
                    If d.Value IsNot Nothing Then v.Value = Values.Coerce(Eval(d.Value), v.Type)
                Next
            Case TypeOf st Is DeclareTableVariableStatement
                Dim body = DirectCast(st, DeclareTableVariableStatement).Body
                _tableVarSeq += 1
                Dim mapped = "@" & body.VariableName.Value.TrimStart("@"c) & "__s" & Id & "_" & _tableVarSeq
                CreateTable(mapped, body.Definition, True)
                _frame.Vars(body.VariableName.Value) = New Variable() With {.Name = body.VariableName.Value, .Type = SqlType.Parse("table"), .Value = mapped}
            Case TypeOf st Is SetVariableStatement
                Dim s = DirectCast(st, SetVariableStatement)
                Dim v = Var(s.Variable.Name)
                Dim value = Eval(s.Expression)
                Select Case s.AssignmentKind
                    Case AssignmentKind.AddEquals
                        value = If(v.Type.IsText, CObj(Values.ToText(v.Value) & Values.ToText(value)), CObj(Values.ToDouble(v.Value) + Values.ToDouble(value)))
                    Case AssignmentKind.SubtractEquals : value = Values.ToDouble(v.Value) - Values.ToDouble(value)
                    Case AssignmentKind.MultiplyEquals : value = Values.ToDouble(v.Value) * Values.ToDouble(value)
                    Case AssignmentKind.DivideEquals : value = Values.ToDouble(v.Value) / Values.ToDouble(value)
                End Select
                v.Value = Values.Coerce(value, v.Type)
            Case TypeOf st Is IfStatement
                Dim s = DirectCast(st, IfStatement)
                If EvalBool(s.Predicate) Then Return Exec(s.ThenStatement)
                If s.ElseStatement IsNot Nothing Then Return Exec(s.ElseStatement)
            Case TypeOf st Is WhileStatement
                Dim s = DirectCast(st, WhileStatement)
                While EvalBool(s.Predicate)
                    Dim f = Exec(s.Statement)
                    If f = Flow.Break Then Exit While
                    If f = Flow.Return Then Return f
                End While
            Case TypeOf st Is BeginEndBlockStatement
                Return ExecList(DirectCast(st, BeginEndBlockStatement).StatementList.Statements)
            Case TypeOf st Is BreakStatement : Return Flow.Break
            Case TypeOf st Is ContinueStatement : Return Flow.Continue
            Case TypeOf st Is ReturnStatement
                Dim r = DirectCast(st, ReturnStatement)
                If r.Expression IsNot Nothing Then _frame.ReturnValue = Eval(r.Expression)
                Return Flow.Return
            Case TypeOf st Is TryCatchStatement
                Dim t = DirectCast(st, TryCatchStatement)
                Dim caught As SqlError = Nothing
                _inTry += 1
                Try
                    Return ExecList(t.TryStatements.Statements)
                Catch ex As SqlError
                    caught = ex
                Catch ex As SqliteException
                    caught = MapError(ex)
                Finally
                    _inTry -= 1
                End Try
                ErrorNumber = caught.Number : _errorMessage = caught.Message
                Return ExecList(t.CatchStatements.Statements)
            Case TypeOf st Is PrintStatement
                Output.Info(Values.ToText(Eval(DirectCast(st, PrintStatement).Expression)))
            Case TypeOf st Is RaiseErrorStatement : DoRaiseError(DirectCast(st, RaiseErrorStatement))
            Case TypeOf st Is ThrowStatement
                Dim t = DirectCast(st, ThrowStatement)
                If t.Message Is Nothing Then Throw New SqlError(If(_errorMessage, "Error."), ErrorNumber)
                Throw New SqlError(Values.ToText(Eval(t.Message)), CInt(Values.ToLong(Eval(t.ErrorNumber))))
            Case TypeOf st Is CreateTableStatement
                Dim c = DirectCast(st, CreateTableStatement)
                Dim name = c.SchemaObjectName.BaseIdentifier.Value
                If Db.Columns(Gen().TableName(c.SchemaObjectName)) IsNot Nothing Then
                    Throw New SqlError("There is already an object named '" & name & "' in the database.", 2714)
                End If
                CreateTable(Gen().TableName(c.SchemaObjectName), c.Definition, name.StartsWith("#"))
            Case TypeOf st Is DropTableStatement
                Dim d = DirectCast(st, DropTableStatement)
                For Each o In d.Objects
                    Dim name = Gen().TableName(o)
                    If Db.Columns(name) Is Nothing Then
                        If d.IsIfExists Then Continue For
                        Throw New SqlError("Cannot drop the table '" & o.BaseIdentifier.Value & "', because it does not exist or you do not have permission.", 3701)
                    End If
                    Db.Exec("DROP TABLE " & SqlGen.Q(name))
                Next
                Db.SchemaChanged()
            Case TypeOf st Is DropViewStatement
                For Each o In DirectCast(st, DropViewStatement).Objects
                    ' DROP VIEW never fails on a missing view in this stub, even without IF
                    ' EXISTS, whereas SQL Server raises error 3701 in that case.
                    Db.Exec("DROP VIEW IF EXISTS " & SqlGen.Q(o.BaseIdentifier.Value))
                Next
                Db.SchemaChanged()
            Case TypeOf st Is CreateViewStatement, TypeOf st Is AlterViewStatement, TypeOf st Is CreateOrAlterViewStatement
                Dim v = DirectCast(st, ViewStatementBody)
                Dim g = Gen()
                Dim sql = g.Query(v.SelectStatement.QueryExpression, New List(Of ResultColumn)())
                If g.Params.Count > 0 Then Throw New SqlError("Views cannot use variables.")
                ' Dropping any existing view first means CREATE VIEW replaces a view and ALTER
                ' VIEW creates a missing one, whereas SQL Server fails with error 2714 and error
                ' 208 respectively.
                Db.Exec("DROP VIEW IF EXISTS " & SqlGen.Q(v.SchemaObjectName.BaseIdentifier.Value))
                Db.Exec("CREATE VIEW " & SqlGen.Q(v.SchemaObjectName.BaseIdentifier.Value) & " AS " & sql)
                Db.SchemaChanged()
            Case TypeOf st Is ProcedureStatementBody : SaveModule(st, DirectCast(st, ProcedureStatementBody).ProcedureReference.Name.BaseIdentifier.Value, "P")
            Case TypeOf st Is FunctionStatementBody : SaveModule(st, DirectCast(st, FunctionStatementBody).Name.BaseIdentifier.Value, "FN")
            Case TypeOf st Is DropProcedureStatement, TypeOf st Is DropFunctionStatement
                Dim d = DirectCast(st, DropObjectsStatement)
                For Each o In d.Objects
                    If Db.GetModule(o.BaseIdentifier.Value) Is Nothing AndAlso Not d.IsIfExists Then
                        ' The message always names a procedure, even for DROP FUNCTION, and the
                        ' delete removes a module of either kind, whereas SQL Server says
                        ' "function" for functions and will not drop a function through DROP
                        ' PROCEDURE.
                        Throw New SqlError("Cannot drop the procedure '" & o.BaseIdentifier.Value & "', because it does not exist or you do not have permission.", 3701)
                    End If
                    Db.Exec("DELETE FROM __tsql_modules WHERE name = @n", New Dictionary(Of String, Object) From {{"@n", o.BaseIdentifier.Value}})
                Next
                Db.SchemaChanged()
            Case TypeOf st Is CreateIndexStatement
                Dim c = DirectCast(st, CreateIndexStatement)
                Dim table = Gen().TableName(c.OnName)
                ' IF NOT EXISTS turns a repeated index name into a no-op in this stub, whereas SQL
                ' Server rejects a duplicate index name on the same table.
                Db.Exec("CREATE " & If(c.Unique, "UNIQUE ", "") & "INDEX IF NOT EXISTS " & SqlGen.Q(table & "_" & c.Name.Value) & " ON " & SqlGen.Q(table) &
                        " (" & String.Join(", ", c.Columns.Select(Function(x) SqlGen.Q(x.Column.MultiPartIdentifier.Identifiers.Last().Value))) & ")")
            Case TypeOf st Is AlterTableAddTableElementStatement
                Dim a = DirectCast(st, AlterTableAddTableElementStatement)
                Dim table = Gen().TableName(a.SchemaObjectName)
                For Each c In a.Definition.ColumnDefinitions
                    Dim identity = False
                    Db.Exec("ALTER TABLE " & SqlGen.Q(table) & " ADD COLUMN " & ColumnSql(c, identity, Nothing))
                Next
                Db.SchemaChanged()
                ' Only DEFAULT and UNIQUE or PRIMARY KEY constraints take effect here; CHECK and
                ' FOREIGN KEY constraints added by ALTER TABLE are skipped without error, whereas
                ' SQL Server creates and enforces them.
                For Each con In a.Definition.TableConstraints
                    If TypeOf con Is DefaultConstraintDefinition Then
                        Dim d = DirectCast(con, DefaultConstraintDefinition)
                        Dim col = Db.Columns(table)?.FirstOrDefault(Function(x) x.Name.Equals(d.Column.Value, StringComparison.OrdinalIgnoreCase))
                        If col Is Nothing Then Throw New SqlError("Invalid column name '" & d.Column.Value & "'.", 207)
                        Db.Exec("INSERT OR REPLACE INTO __tsql_defaults (tbl, col, expr) VALUES (@t, @c, @e)",
                                New Dictionary(Of String, Object) From {{"@t", table}, {"@c", col.Name}, {"@e", DefaultSql(d.Expression, col.Type)}})
                    ElseIf TypeOf con Is UniqueConstraintDefinition Then
                        Dim u = DirectCast(con, UniqueConstraintDefinition)
                        Dim names = u.Columns.Select(Function(x) x.Column.MultiPartIdentifier.Identifiers.Last().Value).ToList()
                        Dim cols = Db.Columns(table)
                        If names.Count = 1 AndAlso cols IsNot Nothing AndAlso cols.Any(Function(x) x.Identity AndAlso x.Name.Equals(names(0), StringComparison.OrdinalIgnoreCase)) Then Continue For
                        Db.Exec("CREATE UNIQUE INDEX IF NOT EXISTS " & SqlGen.Q(table & "_" & If(u.ConstraintIdentifier?.Value, String.Join("_", names))) & " ON " & SqlGen.Q(table) &
                                " (" & String.Join(", ", names.Select(AddressOf SqlGen.Q)) & ")")
                    End If
                Next
                Db.SchemaChanged()
            Case TypeOf st Is AlterTableDropTableElementStatement
                Dim a = DirectCast(st, AlterTableDropTableElementStatement)
                For Each el In a.AlterTableDropTableElements
                    ' Only dropped columns take effect; DROP CONSTRAINT elements are skipped in
                    ' this stub, whereas SQL Server removes the constraint.
                    If el.TableElementType = TableElementType.Column Then
                        Db.Exec("ALTER TABLE " & SqlGen.Q(Gen().TableName(a.SchemaObjectName)) & " DROP COLUMN " & SqlGen.Q(el.Name.Value))
                    End If
                Next
                Db.SchemaChanged()
            ' None of these statements has an effect in this stub. WAITFOR returns at once, SET
            ' ROWCOUNT does not limit rows, SAVE TRANSACTION sets no savepoint, and SET
            ' IDENTITY_INSERT does not gate explicit identity values, whereas SQL Server acts on
            ' all of them.
            Case TypeOf st Is AlterTableStatement, TypeOf st Is CreateStatisticsStatement, TypeOf st Is SetIdentityInsertStatement,
                 TypeOf st Is SetTransactionIsolationLevelStatement, TypeOf st Is SaveTransactionStatement, TypeOf st Is SetRowCountStatement,
                 TypeOf st Is GrantStatement, TypeOf st Is DenyStatement, TypeOf st Is RevokeStatement, TypeOf st Is WaitForStatement
                ' Nothing to do on SQLite.
            Case TypeOf st Is TruncateTableStatement
                Dim name = Gen().TableName(DirectCast(st, TruncateTableStatement).TableName)
                Db.Exec("DELETE FROM " & SqlGen.Q(name))
                ' Deleting the sqlite_sequence row restarts numbering at 1, whereas SQL Server's
                ' TRUNCATE TABLE restarts at the declared identity seed, so the two differ for
                ' tables created with a seed other than 1.
                Db.Exec("DELETE FROM sqlite_sequence WHERE name = @n", New Dictionary(Of String, Object) From {{"@n", name}})
            Case TypeOf st Is ExecuteStatement : DoExecute(DirectCast(st, ExecuteStatement).ExecuteSpecification)
            Case TypeOf st Is InsertBulkStatement
                _bulkTable = Gen().TableName(DirectCast(st, InsertBulkStatement).To)
                If Db.Columns(_bulkTable) Is Nothing Then Throw New SqlError("Invalid object name '" & _bulkTable & "'.", 208)
            Case TypeOf st Is PredicateSetStatement
                Dim p = DirectCast(st, PredicateSetStatement)
                ' Only NOCOUNT is honoured among these options; others such as ANSI_NULLS are
                ' accepted with no effect in this stub, whereas SQL Server applies them.
                If (p.Options And SetOptions.NoCount) <> 0 Then NoCount = p.IsOn
            ' SET STATISTICS and other on/off settings are accepted with no effect here, whereas
            ' SQL Server acts on them (SET STATISTICS IO, for example, sends extra messages).
            Case TypeOf st Is SetOnOffStatement, TypeOf st Is SetStatisticsStatement
            Case TypeOf st Is SetCommandStatement
                For Each c0 In DirectCast(st, SetCommandStatement).Commands
                    Dim c = TryCast(c0, GeneralSetCommand)
                    If c Is Nothing Then Continue For
                    Dim value = SqlGen.Text(c.Parameter).Trim("'"c, " "c).ToLowerInvariant()
                    If c.CommandType = GeneralSetCommandType.DateFormat Then DateFormat = value
                    ' SET LANGUAGE only switches the date order in this stub: mdy for names
                    ' starting with us_ or english, and dmy otherwise. In SQL Server the language
                    ' also sets DATEFIRST and the language of month names and messages.
                    If c.CommandType = GeneralSetCommandType.Language Then DateFormat = If(value.StartsWith("us_") OrElse value.StartsWith("english"), "mdy", "dmy")
                Next
            Case TypeOf st Is BeginTransactionStatement : BeginClientTransaction()
            Case TypeOf st Is CommitTransactionStatement
                ' COMMIT with no open transaction is silently ignored in this stub, whereas SQL
                ' Server raises error 3902.
                If TranCount > 0 Then CommitClientTransaction()
            Case TypeOf st Is RollbackTransactionStatement
                If TranCount = 0 Then Throw New SqlError("The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.", 3903)
                RollbackClientTransaction()
            Case TypeOf st Is UseStatement
                Dim name = DirectCast(st, UseStatement).DatabaseName.Value
                Dim old = Db.Name
                Db = Engine.GetDatabase(name)
                Output.EnvChange(1, Db.Name, old)
            Case TypeOf st Is DeclareCursorStatement
                Dim d = DirectCast(st, DeclareCursorStatement)
                _cursors(d.Name.Value) = New Cursor() With {.Query = d.CursorDefinition.Select.QueryExpression}
            Case TypeOf st Is OpenCursorStatement
                Dim c = FindCursor(DirectCast(st, OpenCursorStatement).Cursor)
                Dim g = Gen()
                Dim cols As New List(Of ResultColumn)
                c.Rows = Fetch(g.Query(c.Query, cols), g.Params, cols)
                c.Position = 0
            Case TypeOf st Is FetchCursorStatement
                Dim f = DirectCast(st, FetchCursorStatement)
                Dim c = FindCursor(f.Cursor)
                If c.Rows Is Nothing Then Throw New SqlError("The cursor is not open.", 16917)
                If c.Position < c.Rows.Count Then
                    Dim row = c.Rows(c.Position)
                    c.Position += 1
                    For i = 0 To f.IntoVariables.Count - 1 : SetVar(f.IntoVariables(i).Name, row(i)) : Next
                    FetchStatus = 0
                Else
                    FetchStatus = -1
                End If
            Case TypeOf st Is CloseCursorStatement
                FindCursor(DirectCast(st, CloseCursorStatement).Cursor).Rows = Nothing
            Case TypeOf st Is DeallocateCursorStatement
                ' Deallocating an unknown cursor does nothing in this stub, whereas SQL Server
                ' raises error 16916.
                _cursors.Remove(DirectCast(st, DeallocateCursorStatement).Cursor.Name.Value)
            Case TypeOf st Is BeginEndAtomicBlockStatement
                Return ExecList(DirectCast(st, BeginEndAtomicBlockStatement).StatementList.Statements)
            Case Else
                Throw New SqlError("Statement " & st.GetType().Name & " is not supported by the SQL Server stand-in.")
        End Select
        Return Flow.Normal
    End Function

    Private Sub Done(curCmd As Integer, count As Long)
        RowCount = count
        ErrorNumber = 0
        If _capture IsNot Nothing Then Return
        Output.Done(If(NoCount, &H1, &H11), curCmd, count, _inProc > 0)
    End Sub

    Private Sub DoRaiseError(r As RaiseErrorStatement)
        ' The first argument is always used as message text, so a numeric message id is printed as
        ' its number instead of being looked up in sys.messages as SQL Server does.
        Dim msg = Values.ToText(Eval(r.FirstParameter))
        Dim sev = CInt(Values.ToLong(Eval(r.SecondParameter)))
        Dim i = 0
        For Each p In r.OptionalParameters
            Dim v = Values.ToText(Eval(p))
            Dim m = Regex.Match(msg, "%[-+ 0#]*\d*(\.\d+)?[sdiuoxX]")
            If m.Success Then msg = msg.Substring(0, m.Index) & v & msg.Substring(m.Index + m.Length)
            i += 1
        Next
        ErrorNumber = 50000
        If sev <= 10 Then
            Output.Info(msg)
        Else
            _errorMessage = msg
            If _inTry > 0 Then Throw New SqlError(msg)
            ' Any severity above 16 is sent as 16 in this stub, whereas SQL Server sends the
            ' severity it was given.
            Output.ErrorToken(50000, CByte(Math.Max(1, CInt(Values.ToLong(If(Eval(r.ThirdParameter), 1L))))), CByte(Math.Min(sev, 16)), msg)
            LastError = msg
        End If
    End Sub
    Private _inTry As Integer

    Private Class Cursor
        Public Query As QueryExpression
        Public Rows As List(Of Object())
        Public Position As Integer
    End Class
    Private ReadOnly _cursors As New Dictionary(Of String, Cursor)(StringComparer.OrdinalIgnoreCase)
    Public FetchStatus As Long = -1

    Private Function FindCursor(id As CursorId) As Cursor
        Dim c As Cursor = Nothing
        If _cursors.TryGetValue(id.Name.Value, c) Then Return c
        Throw New SqlError("A cursor with the name '" & id.Name.Value & "' does not exist.", 16916)
    End Function

    ' ---------------------------------------------------------------- SELECT / INSERT

    Private Sub DoSelect(st As SelectStatement)
        Dim g = Gen()
        Dim cols As New List(Of ResultColumn)
        Dim assign As New List(Of String)
        Dim sql = g.Query(st.QueryExpression, cols, Nothing, assign)
        Dim rows = Fetch(sql, g.Params, cols)
        If assign.Count > 0 Then
            If rows.Count > 0 Then
                Dim last = rows(rows.Count - 1)
                For i = 0 To assign.Count - 1 : SetVar(assign(i), last(i)) : Next
            End If
            RowCount = rows.Count
            ErrorNumber = 0
            Return
        End If
        If st.Into IsNot Nothing Then
            Dim name = Gen().TableName(st.Into)
            If Db.Columns(name) IsNot Nothing Then Throw New SqlError("There is already an object named '" & st.Into.BaseIdentifier.Value & "' in the database.", 2714)
            Dim temp = st.Into.BaseIdentifier.Value.StartsWith("#")
            Db.Exec("CREATE " & If(temp, "TEMP ", "") & "TABLE " & SqlGen.Q(name) & " (" &
                    String.Join(", ", cols.Select(Function(c, i) SqlGen.Q(If(c.Name = "", "Column" & i, c.Name)) & " " & c.Type.ToString() & If(c.Type.IsText, " COLLATE TSQL", ""))) & ")")
            If temp Then TempCreated(name)
            Db.SchemaChanged()
            InsertRows(name, cols.Count, rows)
            Done(&HC3, rows.Count)
            Return
        End If
        SendResult(cols, rows)
    End Sub

    Private Sub InsertRows(table As String, n As Integer, rows As List(Of Object()))
        Using cmd = Db.Conn.CreateCommand()
            cmd.CommandText = "INSERT INTO " & SqlGen.Q(table) & " VALUES (" & String.Join(", ", Enumerable.Range(0, n).Select(Function(i) "@p" & i)) & ")"
            For Each r In rows
                cmd.Parameters.Clear()
                For i = 0 To n - 1 : cmd.Parameters.AddWithValue("@p" & i, If(r(i), DBNull.Value)) : Next
                cmd.ExecuteNonQuery()
            Next
        End Using
    End Sub

    Private Sub DoInsert(spec As InsertSpecification)
        Dim g = Gen()
        Dim written As String = Nothing
        Dim n As Integer
        If TypeOf spec.InsertSource Is ExecuteInsertSource Then
            Dim table = g.TargetTable(spec.Target, written)
            Dim cols = Db.Columns(table)
            If cols Is Nothing Then Throw New SqlError("Invalid object name '" & written & "'.", 208)
            Dim names = If(spec.Columns.Count > 0, spec.Columns.Select(Function(c) c.MultiPartIdentifier.Identifiers.Last().Value).ToList(),
                           cols.Where(Function(c) Not c.Identity).Select(Function(c) c.Name).ToList())
            Dim saved = _capture
            _capture = New List(Of List(Of Object()))
            Dim sets As List(Of List(Of Object()))
            Try
                DoExecute(DirectCast(spec.InsertSource, ExecuteInsertSource).Execute)
            Finally
                sets = _capture
                _capture = saved
            End Try
            Using cmd = Db.Conn.CreateCommand()
                cmd.CommandText = "INSERT INTO " & SqlGen.Q(table) & " (" & String.Join(", ", names.Select(AddressOf SqlGen.Q)) & ") VALUES (" &
                                  String.Join(", ", names.Select(Function(x, i) "@p" & i)) & ")"
                For Each rs In sets
                    For Each r In rs
                        cmd.Parameters.Clear()
                        For i = 0 To names.Count - 1
                            Dim t = cols.First(Function(c) c.Name.Equals(names(i), StringComparison.OrdinalIgnoreCase)).Type
                            cmd.Parameters.AddWithValue("@p" & i, If(Values.Coerce(If(i < r.Length, r(i), Nothing), t), DBNull.Value))
                        Next
                        n += cmd.ExecuteNonQuery()
                    Next
                Next
            End Using
        Else
            Dim sql = g.Insert(spec)
            n = Db.Exec(sql, g.Params)
            g.TargetTable(spec.Target, written)
        End If
        Dim tcols = Db.Columns(g.TargetTable(spec.Target, written))
        If tcols IsNot Nothing AndAlso tcols.Any(Function(c) c.Identity) Then
            If n > 0 Then LastIdentity = Db.Scalar("SELECT last_insert_rowid()")
        ElseIf n > 0 Then
            LastIdentity = Nothing
        End If
        Done(&HC3, n)
    End Sub

    ''' <summary>Runs a translated query and buffers its rows; columns without a known type get one from their values.</summary>
    Private Function Fetch(sql As String, params As Dictionary(Of String, Object), cols As List(Of ResultColumn)) As List(Of Object())
        Dim rows As New List(Of Object())
        Using cmd = Db.Conn.CreateCommand()
            cmd.CommandText = sql
            Database.Bind(cmd, params)
            Using r = cmd.ExecuteReader()
                If cols.Count <> r.FieldCount Then
                    cols.Clear()
                    For i = 0 To r.FieldCount - 1 : cols.Add(New ResultColumn() With {.Name = r.GetName(i)}) : Next
                End If
                While r.Read()
                    Dim row(r.FieldCount - 1) As Object
                    For i = 0 To r.FieldCount - 1
                        Dim v = r.GetValue(i)
                        row(i) = If(TypeOf v Is DBNull, Nothing, v)
                    Next
                    rows.Add(row)
                End While
            End Using
        End Using
        For i = 0 To cols.Count - 1
            If cols(i).Type IsNot Nothing AndAlso cols(i).Type.Name <> "table" Then Continue For
            Dim t As SqlType = Nothing
            For Each row In rows
                Dim v = row(i)
                If v Is Nothing Then Continue For
                If TypeOf v Is Long Then
                    If t Is Nothing OrElse t.Name = "int" Then t = SqlType.Parse(If(Math.Abs(CLng(v)) > Integer.MaxValue, "bigint", "int"))
                ElseIf TypeOf v Is Double Then
                    If t Is Nothing OrElse t.IsInteger Then t = SqlType.Parse("float")
                ElseIf TypeOf v Is Byte() Then
                    t = SqlType.Parse("varbinary(8000)")
                Else
                    Dim len = Values.ToText(v).Length
                    If t Is Nothing OrElse Not t.IsText Then t = New SqlType() With {.Name = "nvarchar", .Length = 1}
                    t.Length = Math.Max(t.Length, len)
                End If
            Next
            If t IsNot Nothing AndAlso t.IsText AndAlso t.Length > 4000 Then t.IsMax = True
            cols(i).Type = If(t, SqlType.Parse("int"))
        Next
        Return rows
    End Function

    Private Sub SendResult(cols As List(Of ResultColumn), rows As List(Of Object()))
        RowCount = rows.Count
        ErrorNumber = 0
        If _capture IsNot Nothing Then _capture.Add(rows) : Return
        Dim wire = cols.Select(Function(c)
                                   Dim t = c.Type.Clone()
                                   If (t.Name = "char" OrElse t.Name = "nchar") AndAlso t.Length > 0 Then t.PadTo = t.Length
                                   If t.IsText AndAlso Not t.IsMax AndAlso t.Name <> "text" AndAlso t.Name <> "ntext" Then
                                       Dim longest = rows.Select(Function(r) If(r(cols.IndexOf(c)) Is Nothing, 0, Values.ToText(r(cols.IndexOf(c))).Length)).DefaultIfEmpty(0).Max()
                                       t.Length = Math.Max(1, Math.Max(longest, t.Length))
                                       If t.Length > 4000 Then t.IsMax = True
                                   End If
                                   Return New ResultColumn() With {.Name = c.Name, .Type = t}
                               End Function).ToList()
        Dim w As New TokenWriter()
        w.ColMetadata(wire)
        For Each r In rows : w.Row(wire, r) : Next
        Output.Bytes(w.ToArray())
        Output.Done(&H11, &HC1, rows.Count, _inProc > 0)
    End Sub

    ' ---------------------------------------------------------------- DDL

    Private Sub CreateTable(name As String, def As TableDefinition, temp As Boolean)
        Dim parts As New List(Of String)
        Dim identityCol As String = Nothing
        Dim seed As Long = 1
        For Each c In def.ColumnDefinitions
            Dim identity = False
            parts.Add(ColumnSql(c, identity, def))
            If identity Then
                identityCol = c.ColumnIdentifier.Value
                If c.IdentityOptions.IdentitySeed IsNot Nothing Then seed = Values.ToLong(Eval(c.IdentityOptions.IdentitySeed))
            End If
        Next
        For Each con In def.TableConstraints
            Dim u = TryCast(con, UniqueConstraintDefinition)
            If u Is Nothing Then Continue For
            Dim names = u.Columns.Select(Function(x) x.Column.MultiPartIdentifier.Identifiers.Last().Value).ToList()
            If identityCol IsNot Nothing AndAlso names.Count = 1 AndAlso names(0).Equals(identityCol, StringComparison.OrdinalIgnoreCase) Then Continue For
            parts.Add(If(u.IsPrimaryKey AndAlso identityCol Is Nothing, "PRIMARY KEY", "UNIQUE") & " (" & String.Join(", ", names.Select(AddressOf SqlGen.Q)) & ")")
        Next
        Db.Exec("CREATE " & If(temp, "TEMP ", "") & "TABLE " & SqlGen.Q(name) & " (" & String.Join(", ", parts) & ")")
        If temp Then TempCreated(name)
        If identityCol IsNot Nothing AndAlso seed <> 1 Then
            Db.Exec("INSERT INTO " & If(temp, "temp.", "") & "sqlite_sequence (name, seq) VALUES (@n, @s)", New Dictionary(Of String, Object) From {{"@n", name}, {"@s", seed - 1}})
        End If
        Db.SchemaChanged()
    End Sub

    Private Function ColumnSql(c As ColumnDefinition, ByRef identity As Boolean, def As TableDefinition) As String
        Dim sb As New Text.StringBuilder(SqlGen.Q(c.ColumnIdentifier.Value) & " ")
        Dim t = If(c.DataType Is Nothing, SqlType.Parse("nvarchar(4000)"), SqlType.Parse(SqlGen.Text(c.DataType)))
        If c.IdentityOptions IsNot Nothing Then
            identity = True
            Return sb.Append("INTEGER PRIMARY KEY AUTOINCREMENT").ToString()
        End If
        sb.Append(t.ToString())
        If t.IsText Then sb.Append(" COLLATE TSQL")
        Dim tablePk = def IsNot Nothing AndAlso def.ColumnDefinitions.Any(Function(x) x.IdentityOptions IsNot Nothing)
        For Each con In c.Constraints
            If TypeOf con Is NullableConstraintDefinition AndAlso Not DirectCast(con, NullableConstraintDefinition).Nullable Then sb.Append(" NOT NULL")
            If TypeOf con Is UniqueConstraintDefinition Then
                sb.Append(If(DirectCast(con, UniqueConstraintDefinition).IsPrimaryKey AndAlso Not tablePk, " PRIMARY KEY", " UNIQUE"))
            End If
        Next
        If c.DefaultConstraint IsNot Nothing Then sb.Append(" DEFAULT ").Append(DefaultSql(c.DefaultConstraint.Expression, t))
        Return sb.ToString()
    End Function

    Private Function DefaultSql(e As ScalarExpression, t As SqlType) As String
        While TypeOf e Is ParenthesisExpression : e = DirectCast(e, ParenthesisExpression).Expression : End While
        If t IsNot Nothing AndAlso t.IsDate AndAlso TypeOf e Is StringLiteral Then Return SqlGen.Lit(Values.FormatDate(Values.ToDate(DirectCast(e, StringLiteral).Value)))
        Return "(" & Gen().Expr(e) & ")"
    End Function

    Private Sub SaveModule(st As TSqlStatement, name As String, kind As String)
        Dim text = SqlGen.Text(st)
        Dim creating = TypeOf st Is CreateProcedureStatement OrElse TypeOf st Is CreateFunctionStatement
        ' ALTER PROCEDURE or ALTER FUNCTION on a missing name creates the module here, since the
        ' text is rewritten to CREATE and stored, whereas SQL Server fails with error 208.
        If creating AndAlso Db.ObjectKind(name) IsNot Nothing Then Throw New SqlError("There is already an object named '" & name & "' in the database.", 2714)
        text = Regex.Replace(text, "^\s*(create\s+or\s+alter|alter)\b", "CREATE", RegexOptions.IgnoreCase)
        Db.Exec("INSERT OR REPLACE INTO __tsql_modules (name, kind, definition) VALUES (@n, @k, @d)",
                New Dictionary(Of String, Object) From {{"@n", name}, {"@k", kind}, {"@d", text}})
        Db.SchemaChanged()
    End Sub

    ' ---------------------------------------------------------------- procedures and functions

    Private Sub DoExecute(spec As ExecuteSpecification)
        If TypeOf spec.ExecutableEntity Is ExecutableStringList Then
            Dim list = DirectCast(spec.ExecutableEntity, ExecutableStringList)
            Dim sql = String.Concat(list.Strings.Select(Function(s) Values.ToText(Eval(s))))
            Dim saved = _frame
            _frame = New Frame()
            Try
                RunScript(Parse(sql), False)
            Finally
                _frame = saved
            End Try
            Return
        End If
        Dim pr = DirectCast(spec.ExecutableEntity, ExecutableProcedureReference)
        Dim name = If(pr.ProcedureReference.ProcedureReference?.Name?.BaseIdentifier?.Value, Values.ToText(Eval(pr.ProcedureReference.ProcedureVariable)))
        Dim args As New List(Of ProcArg)
        For Each p In pr.Parameters
            Dim a As New ProcArg() With {.Name = p.Variable?.Name, .Output = p.IsOutput}
            a.Value = If(TypeOf p.ParameterValue Is DefaultLiteral, Nothing, Eval(p.ParameterValue))
            args.Add(a)
        Next
        Dim ret = CallProcedure(name, args)
        For i = 0 To args.Count - 1
            Dim target = TryCast(pr.Parameters(i).ParameterValue, VariableReference)
            If args(i).Output AndAlso target IsNot Nothing Then SetVar(target.Name, args(i).Value)
        Next
        If spec.Variable IsNot Nothing Then SetVar(spec.Variable.Name, ret)
    End Sub

    ''' <summary>Runs a stored procedure (kept in __tsql_modules) or a system procedure; returns its return status.</summary>
    Public Function CallProcedure(name As String, args As List(Of ProcArg)) As Object
        Select Case name.ToLowerInvariant()
            Case "sp_executesql"
                Dim decl = If(args.Count > 1 AndAlso (args(1).Name Is Nothing OrElse args(1).Name.Equals("@params", StringComparison.OrdinalIgnoreCase)), Values.ToText(args(1).Value), Nothing)
                Dim rest = args.Skip(If(decl Is Nothing, 1, 2)).ToList()
                Dim saved = _frame
                _frame = ParamFrame(decl, rest)
                _inProc += 1
                Try
                    RunScript(Parse(Values.ToText(args(0).Value)), False)
                    For Each a In rest
                        If a.Output AndAlso a.Name IsNot Nothing AndAlso _frame.Vars.ContainsKey(a.Name) Then a.Value = _frame.Vars(a.Name).Value
                    Next
                Finally
                    _frame = saved
                    _inProc -= 1
                End Try
                Return 0L
            Case "sp_helptext"
                Dim target = Values.ToText(args(0).Value).Replace("[", "").Replace("]", "")
                If target.Contains("."c) Then target = target.Substring(target.LastIndexOf("."c) + 1)
                Dim m = Db.GetModule(target)
                If m Is Nothing Then Throw New SqlError("The object '" & target & "' does not exist in database '" & Db.Name & "' or is invalid for this operation.", 15009)
                Dim rows = Regex.Split(m.Definition.Replace(vbCrLf, vbLf), "(?<=\n)").Where(Function(l) l <> "").Select(Function(l) New Object() {l.Replace(vbLf, vbCrLf)}).ToList()
                SendResult(New List(Of ResultColumn) From {New ResultColumn() With {.Name = "Text", .Type = SqlType.Parse("nvarchar(255)")}}, rows)
                Return 0L
            Case "sp_tablecollations_100", "sp_tablecollations_90"
                ' One row per column of the table (SqlBulkCopy reads the collation name of its text columns; NULL: the default).
                Dim target = Values.ToText(args(0).Value).Replace("[", "").Replace("]", "")
                target = target.Substring(target.LastIndexOf("."c) + 1)
                Dim cols = Db.Columns(If(target.StartsWith("#"), TempName(target), target))
                Dim rows = If(cols, New List(Of ColumnDef)).Select(Function(c, i) New Object() {CLng(i + 1), c.Name, Nothing, Nothing}).ToList()
                SendResult(New List(Of ResultColumn) From {New ResultColumn() With {.Name = "colid", .Type = SqlType.Parse("int")}, New ResultColumn() With {.Name = "name", .Type = SqlType.Parse("nvarchar(128)")},
                           New ResultColumn() With {.Name = "tds_collation", .Type = SqlType.Parse("varbinary(5)")}, New ResultColumn() With {.Name = "collation_name", .Type = SqlType.Parse("nvarchar(128)")}}, rows)
                Return 0L
            ' These system procedures return status 0 without doing anything in this stub, so, for
            ' example, sp_rename renames nothing and sp_configure changes no setting, whereas SQL
            ' Server performs them.
            Case "sp_rename", "sp_addextendedproperty", "sp_dboption", "sp_configure", "sp_recompile", "sp_updatestats", "sp_refreshview"
                Return 0L
        End Select
        Dim m2 = Db.GetModule(name)
        If m2 Is Nothing OrElse m2.Kind <> "P" Then Throw New SqlError("Could not find stored procedure '" & name & "'.", 2812)
        Dim body = DirectCast(Parse(m2.Definition).Batches(0).Statements(0), ProcedureStatementBody)
        Dim frame = BindParameters(m2.Name, body.Parameters, args)
        Dim savedFrame = _frame, savedNoCount = NoCount, savedDateFormat = DateFormat
        _frame = frame
        _inProc += 1
        Try
            ExecList(body.StatementList.Statements)
            For i = 0 To Math.Min(args.Count, body.Parameters.Count) - 1
                Dim a = args(i)
                Dim p = If(a.Name Is Nothing, body.Parameters(i), body.Parameters.FirstOrDefault(Function(x) SameName(x.VariableName.Value, a.Name)))
                If a.Output AndAlso p IsNot Nothing Then a.Value = frame.Vars(p.VariableName.Value).Value
            Next
        Finally
            _frame = savedFrame
            _inProc -= 1
            NoCount = savedNoCount : DateFormat = savedDateFormat
        End Try
        Return If(frame.ReturnValue, 0L)
    End Function

    Private Shared Function SameName(a As String, b As String) As Boolean
        Return a.TrimStart("@"c).TrimEnd().Equals(b.TrimStart("@"c).TrimEnd(), StringComparison.OrdinalIgnoreCase)
    End Function

    Private Function BindParameters(name As String, ps As IList(Of ProcedureParameter), args As List(Of ProcArg)) As Frame
        Dim f As New Frame()
        For i = 0 To ps.Count - 1
            Dim p = ps(i)
            Dim v As New Variable() With {.Name = p.VariableName.Value, .Type = SqlType.Parse(SqlGen.Text(p.DataType))}
            Dim a = args.FirstOrDefault(Function(x) x.Name IsNot Nothing AndAlso x.Name <> "" AndAlso SameName(x.Name, v.Name))
            If a Is Nothing AndAlso i < args.Count AndAlso String.IsNullOrEmpty(args(i).Name) Then a = args(i)
            If a IsNot Nothing Then
                v.Value = Values.Coerce(a.Value, v.Type)
            ElseIf p.Value IsNot Nothing Then
                v.Value = Values.Coerce(Eval(p.Value), v.Type)
            ElseIf p.Modifier <> ParameterModifier.Output Then
                Throw New SqlError("Procedure or function '" & name & "' expects parameter '" & v.Name & "', which was not supplied.", 201)
            End If
            f.Vars(v.Name) = v
        Next
        For Each a In args
            If Not String.IsNullOrEmpty(a.Name) AndAlso Not ps.Any(Function(p) SameName(p.VariableName.Value, a.Name)) Then
                Throw New SqlError("Procedure or function " & name & " has too many arguments specified.", 8144)
            End If
        Next
        Return f
    End Function

    Public Function FunctionReturnType(name As String) As SqlType
        Dim m = Db.GetModule(name)
        If m Is Nothing OrElse m.Kind <> "FN" Then Return Nothing
        Dim body = DirectCast(Parse(m.Definition).Batches(0).Statements(0), FunctionStatementBody)
        Dim r = TryCast(body.ReturnType, ScalarFunctionReturnType)
        Return If(r Is Nothing, Nothing, SqlType.Parse(SqlGen.Text(r.DataType)))
    End Function

    ''' <summary>Runs a scalar user function; called from SQLite while a statement is running.</summary>
    Public Function CallFunction(name As String, args As Object()) As Object
        If name.Equals("reverse", StringComparison.OrdinalIgnoreCase) AndAlso Db.GetModule(name) Is Nothing Then
            Return If(Values.IsNull(args(0)), Nothing, New String(Values.ToText(args(0)).Reverse().ToArray()))
        End If
        Dim m = Db.GetModule(name)
        If m Is Nothing Then Throw New SqlError("Cannot find either column ""dbo"" or the user-defined function ""dbo." & name & """.", 4121)
        Dim body = DirectCast(Parse(m.Definition).Batches(0).Statements(0), FunctionStatementBody)
        Dim frame = BindParameters(m.Name, body.Parameters, args.Select(Function(a) New ProcArg() With {.Value = a}).ToList())
        Dim savedFrame = _frame, savedCapture = _capture
        _frame = frame
        _capture = New List(Of List(Of Object()))
        Try
            ExecList(body.StatementList.Statements)
        Finally
            _frame = savedFrame
            _capture = savedCapture
        End Try
        Dim r = TryCast(body.ReturnType, ScalarFunctionReturnType)
        Return Values.Coerce(frame.ReturnValue, If(r Is Nothing, Nothing, SqlType.Parse(SqlGen.Text(r.DataType))))
    End Function

    ' ---------------------------------------------------------------- errors

    Private Sub WriteError(ex As Exception)
        Dim e As SqlError
        If TypeOf ex Is SqlError Then
            e = DirectCast(ex, SqlError)
        ElseIf TypeOf ex Is SqliteException Then
            e = MapError(DirectCast(ex, SqliteException))
        ElseIf TypeOf ex.InnerException Is SqlError Then
            e = DirectCast(ex.InnerException, SqlError)
        Else
            e = New SqlError(ex.Message)
            Console.Error.WriteLine(ex.ToString())
        End If
        ErrorNumber = e.Number
        LastError = e.Message
        Output.ErrorToken(e.Number, 1, e.Severity, e.Message)
    End Sub

    Private Shared Function MapError(ex As SqliteException) As SqlError
        Dim msg = ex.Message
        Dim m = Regex.Match(msg, "'(.*)'\.?$", RegexOptions.Singleline)
        If m.Success Then msg = m.Groups(1).Value
        ' An error thrown inside a user function comes back wrapped by SQLite.
        m = Regex.Match(msg, "^no such table: (?:\w+\.)?(.+)$")
        If m.Success Then Return New SqlError("Invalid object name '" & m.Groups(1).Value & "'.", 208)
        m = Regex.Match(msg, "^no such column: (?:.*\.)?(.+)$")
        If m.Success Then Return New SqlError("Invalid column name '" & m.Groups(1).Value & "'.", 207)
        m = Regex.Match(msg, "^ambiguous column name: (?:.*\.)?(.+)$")
        If m.Success Then Return New SqlError("Ambiguous column name '" & m.Groups(1).Value & "'.", 209)
        m = Regex.Match(msg, "^UNIQUE constraint failed: ([^.]+)\.")
        ' Every UNIQUE failure is reported as a PRIMARY KEY violation named PK_ plus the table
        ' name, whereas SQL Server names the actual constraint and reports a unique index failure
        ' as error 2601.
        If m.Success Then Return New SqlError("Violation of PRIMARY KEY constraint 'PK_" & m.Groups(1).Value & "'. Cannot insert duplicate key in object 'dbo." & m.Groups(1).Value & "'.", 2627)
        m = Regex.Match(msg, "^NOT NULL constraint failed: ([^.]+)\.(.+)$")
        If m.Success Then Return New SqlError("Cannot insert the value NULL into column '" & m.Groups(2).Value & "', table 'dbo." & m.Groups(1).Value & "'; column does not allow nulls. INSERT fails.", 515)
        If msg.Contains("division by zero") Then Return New SqlError("Divide by zero error encountered.", 8134)
        Return New SqlError(msg)
    End Function
End Class
