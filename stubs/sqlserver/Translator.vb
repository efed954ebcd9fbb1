' Stand-in for SQL Server: translates T-SQL statements and expressions (ScriptDom AST) into SQLite SQL.
Imports System.Text
Imports Microsoft.SqlServer.TransactSql.ScriptDom

''' <summary>
''' Translates ScriptDom T-SQL trees into SQLite SQL text for a Session, with SqlGen walking
''' queries, DML, conditions and scalar expressions recursively. Each table reference pushes its
''' name, alias and column list onto a stack of scopes, and column type lookups search that stack
''' innermost first. So FROM must be translated before the select list, WHERE or SET that refer to
''' it. Variable values are gathered into Params under generated names. TypeOfExpr infers SQL Server
''' types, and those types decide which tsql_ helper wraps a value.
''' </summary>
Public Class ScopeTable
    Public [Alias] As String
    Public Table As String
    Public Cols As List(Of ColumnDef)
End Class

Public Class SqlGen
    Private ReadOnly S As Session
    Public ReadOnly Params As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly _scopes As New List(Of List(Of ScopeTable))

    Public Sub New(session As Session)
        S = session
    End Sub

    Public Shared Function Q(name As String) As String
        Return "[" & name & "]"
    End Function

    Public Shared Function Text(f As TSqlFragment) As String
        If f Is Nothing Then Return ""
        Dim sb As New StringBuilder()
        For i = f.FirstTokenIndex To f.LastTokenIndex
            sb.Append(f.ScriptTokenStream(i).Text)
        Next
        Return sb.ToString()
    End Function

    Public Shared Function Lit(s As String) As String
        Return "'" & s.Replace("'", "''") & "'"
    End Function

    Public Function TableName(o As SchemaObjectName) As String
        Dim n = o.BaseIdentifier.Value
        If n.StartsWith("#") Then Return S.TempName(n)
        Dim schema = If(o.SchemaIdentifier?.Value, "").ToLowerInvariant()
        ' All five catalog views read the same sysobjects table here. In SQL Server, sys.tables,
        ' sys.views and sys.procedures each list only their own kind of object.
        If schema = "sys" AndAlso {"objects", "tables", "procedures", "views", "all_objects"}.Contains(n.ToLowerInvariant()) Then Return "sysobjects"
        If schema = "information_schema" AndAlso n.Equals("tables", StringComparison.OrdinalIgnoreCase) Then Return "information_schema_tables"
        Return n
    End Function

    ' ---------------------------------------------------------------- scopes

    Private Sub PushScope()
        _scopes.Add(New List(Of ScopeTable)())
    End Sub
    Private Sub PopScope()
        _scopes.RemoveAt(_scopes.Count - 1)
    End Sub
    Public Sub AddScope(aliasName As String, table As String, cols As List(Of ColumnDef))
        If _scopes.Count = 0 Then PushScope()
        _scopes(_scopes.Count - 1).Add(New ScopeTable() With {.Alias = aliasName, .Table = table, .Cols = cols})
    End Sub
    Private ReadOnly Property CurrentScope As List(Of ScopeTable)
        Get
            If _scopes.Count = 0 Then PushScope()
            Return _scopes(_scopes.Count - 1)
        End Get
    End Property

    Private Function FindColumn(qualifier As String, name As String) As ColumnDef
        For i = _scopes.Count - 1 To 0 Step -1
            For Each t In _scopes(i)
                If qualifier IsNot Nothing AndAlso Not qualifier.Equals(t.Alias, StringComparison.OrdinalIgnoreCase) Then Continue For
                If t.Cols Is Nothing Then Continue For
                For Each c In t.Cols
                    If c.Name.Equals(name, StringComparison.OrdinalIgnoreCase) Then Return c
                Next
            Next
        Next
        Return Nothing
    End Function

    ' ---------------------------------------------------------------- queries

    ''' <summary>Translates a query; cols receives the result columns with their SQL Server types.</summary>
    Public Function Query(qe As QueryExpression, cols As List(Of ResultColumn), Optional targetTypes As List(Of SqlType) = Nothing, Optional assign As List(Of String) = Nothing) As String
        If TypeOf qe Is QuerySpecification Then Return Spec(DirectCast(qe, QuerySpecification), cols, targetTypes, assign)
        If TypeOf qe Is QueryParenthesisExpression Then
            Dim inner = Query(DirectCast(qe, QueryParenthesisExpression).QueryExpression, cols, targetTypes, assign)
            Return OrderLimit("SELECT * FROM (" & inner & ")", qe)
        End If
        If TypeOf qe Is BinaryQueryExpression Then
            Dim b = DirectCast(qe, BinaryQueryExpression)
            Dim first = Member(b.FirstQueryExpression, cols, targetTypes)
            Dim second = Member(b.SecondQueryExpression, New List(Of ResultColumn)(), targetTypes)
            Dim op = SetOperator(b.BinaryQueryExpressionType)
            If b.All Then op &= " ALL"
            Dim sql = first & " " & op & " " & second
            If b.OrderByClause IsNot Nothing Then
                Dim terms As New List(Of String)
                For Each o In b.OrderByClause.OrderByElements
                    Dim e = o.Expression
                    Dim t As String
                    If TypeOf e Is ColumnReferenceExpression Then
                        t = Q(DirectCast(e, ColumnReferenceExpression).MultiPartIdentifier.Identifiers.Last().Value)
                    Else
                        t = Expr(e)
                    End If
                    terms.Add(t & If(o.SortOrder = SortOrder.Descending, " DESC", ""))
                Next
                sql &= " ORDER BY " & String.Join(", ", terms)
            End If
            Return sql
        End If
        Throw New SqlError("Query form " & qe.GetType().Name & " is not supported.")
    End Function

    Private Shared Function SetOperator(t As BinaryQueryExpressionType) As String
        Select Case t
            Case BinaryQueryExpressionType.Except : Return "EXCEPT"
            Case BinaryQueryExpressionType.Intersect : Return "INTERSECT"
            Case Else : Return "UNION"
        End Select
    End Function

    Private Function Member(qe As QueryExpression, cols As List(Of ResultColumn), targetTypes As List(Of SqlType)) As String
        Dim sql = Query(qe, cols, targetTypes)
        Dim spec = TryCast(qe, QuerySpecification)
        If TypeOf qe Is QueryParenthesisExpression OrElse (spec IsNot Nothing AndAlso (spec.OrderByClause IsNot Nothing OrElse spec.TopRowFilter IsNot Nothing)) Then
            Return "SELECT * FROM (" & sql & ")"
        End If
        Return sql
    End Function

    Private Function OrderLimit(sql As String, qe As QueryExpression) As String
        If qe.OrderByClause IsNot Nothing Then sql &= " ORDER BY " & String.Join(", ", qe.OrderByClause.OrderByElements.Select(Function(o) Expr(o.Expression) & If(o.SortOrder = SortOrder.Descending, " DESC", "")))
        Return sql
    End Function

    Private Function Spec(qs As QuerySpecification, cols As List(Of ResultColumn), targetTypes As List(Of SqlType), assign As List(Of String)) As String
        PushScope()
        Try
            Dim from = If(qs.FromClause Is Nothing, "", " FROM " & FromList(qs.FromClause.TableReferences))
            Dim parts As New List(Of String)
            For Each el In qs.SelectElements
                If TypeOf el Is SelectScalarExpression Then
                    Dim se = DirectCast(el, SelectScalarExpression)
                    Dim sql = Expr(se.Expression)
                    Dim t = TypeOfExpr(se.Expression)
                    Dim name = ""
                    If se.ColumnName IsNot Nothing Then
                        name = If(se.ColumnName.Value, Text(se.ColumnName).Trim("'"c, "["c, "]"c, """"c))
                    ElseIf TypeOf se.Expression Is ColumnReferenceExpression Then
                        name = DirectCast(se.Expression, ColumnReferenceExpression).MultiPartIdentifier.Identifiers.Last().Value
                    End If
                    If targetTypes IsNot Nothing AndAlso parts.Count < targetTypes.Count AndAlso targetTypes(parts.Count) IsNot Nothing AndAlso targetTypes(parts.Count).IsDate Then
                        sql = "tsql_dt(" & sql & ")"
                    ElseIf targetTypes IsNot Nothing AndAlso parts.Count < targetTypes.Count AndAlso Stored(targetTypes(parts.Count)) Then
                        sql = "tsql_store(" & Lit(targetTypes(parts.Count).ToString()) & ", " & sql & ")"
                    End If
                    parts.Add(sql & If(name <> "", " AS " & Q(name), ""))
                    If cols IsNot Nothing Then cols.Add(New ResultColumn() With {.Name = name, .Type = t})
                ElseIf TypeOf el Is SelectStarExpression Then
                    Dim st = DirectCast(el, SelectStarExpression)
                    Dim qual As String = Nothing
                    If st.Qualifier IsNot Nothing Then qual = st.Qualifier.Identifiers.Last().Value
                    If qual IsNot Nothing AndAlso qual.StartsWith("#") Then qual = S.TempName(qual)
                    parts.Add(If(qual Is Nothing, "*", Q(qual) & ".*"))
                    For Each t In CurrentScope
                        If qual IsNot Nothing AndAlso Not qual.Equals(t.Alias, StringComparison.OrdinalIgnoreCase) Then Continue For
                        If t.Cols Is Nothing Then Continue For
                        For Each c In t.Cols
                            If cols IsNot Nothing Then cols.Add(New ResultColumn() With {.Name = c.Name, .Type = c.Type})
                        Next
                    Next
                ElseIf TypeOf el Is SelectSetVariable Then
                    Dim sv = DirectCast(el, SelectSetVariable)
                    Dim v = S.Var(sv.Variable.Name)
                    Dim e = sv.Expression
                    Dim sql = Expr(e)
                    If sv.AssignmentKind <> AssignmentKind.Equals Then sql = Compound(sv.AssignmentKind, Expr(sv.Variable), sql, v.Type, TypeOfExpr(e))
                    parts.Add(sql)
                    If assign IsNot Nothing Then assign.Add(sv.Variable.Name)
                    If cols IsNot Nothing Then cols.Add(New ResultColumn() With {.Name = "", .Type = v.Type})
                Else
                    Throw New SqlError("Select element " & el.GetType().Name & " is not supported.")
                End If
            Next
            Dim sb As New StringBuilder("SELECT ")
            If qs.UniqueRowFilter = UniqueRowFilter.Distinct Then sb.Append("DISTINCT ")
            sb.Append(String.Join(", ", parts)).Append(from)
            If qs.WhereClause IsNot Nothing Then sb.Append(" WHERE ").Append(Bool(qs.WhereClause.SearchCondition))
            If qs.GroupByClause IsNot Nothing Then
                ' Only plain expressions can be grouped here. ROLLUP, CUBE or GROUPING SETS, which
                ' SQL Server accepts, fail this DirectCast with an invalid cast rather than a
                ' SqlError.
                sb.Append(" GROUP BY ").Append(String.Join(", ", qs.GroupByClause.GroupingSpecifications.Select(Function(g) Expr(DirectCast(g, ExpressionGroupingSpecification).Expression))))
            End If
            If qs.HavingClause IsNot Nothing Then sb.Append(" HAVING ").Append(Bool(qs.HavingClause.SearchCondition))
            If qs.OrderByClause IsNot Nothing Then
                sb.Append(" ORDER BY ").Append(String.Join(", ", qs.OrderByClause.OrderByElements.Select(Function(o) Expr(o.Expression) & If(o.SortOrder = SortOrder.Descending, " DESC", ""))))
            End If
            If qs.TopRowFilter IsNot Nothing Then sb.Append(" LIMIT ").Append(Expr(qs.TopRowFilter.Expression))
            Return sb.ToString()
        Finally
            PopScope()
        End Try
    End Function

    Public Function FromList(refs As IList(Of TableReference)) As String
        Return String.Join(", ", refs.Select(Function(r) TableRef(r)))
    End Function

    Public Function TableRef(r As TableReference) As String
        If TypeOf r Is NamedTableReference Then
            Dim n = DirectCast(r, NamedTableReference)
            Dim name = TableName(n.SchemaObject)
            Dim aliasName = If(n.Alias Is Nothing, name, n.Alias.Value)
            Dim cols = S.Db.Columns(name)
            If cols Is Nothing AndAlso Not name.Equals("sysobjects", StringComparison.OrdinalIgnoreCase) Then
                Throw New SqlError("Invalid object name '" & n.SchemaObject.BaseIdentifier.Value & "'.", 208)
            End If
            AddScope(aliasName, name, cols)
            Return Q(name) & If(n.Alias Is Nothing, "", " AS " & Q(aliasName))
        End If
        If TypeOf r Is QualifiedJoin Then
            Dim j = DirectCast(r, QualifiedJoin)
            Dim a = TableRef(j.FirstTableReference), b = TableRef(j.SecondTableReference)
            Dim kind = "JOIN"
            Select Case j.QualifiedJoinType
                Case QualifiedJoinType.LeftOuter : kind = "LEFT JOIN"
                Case QualifiedJoinType.RightOuter : kind = "RIGHT JOIN"
                Case QualifiedJoinType.FullOuter : kind = "FULL JOIN"
            End Select
            Return a & " " & kind & " " & b & " ON " & Bool(j.SearchCondition)
        End If
        If TypeOf r Is UnqualifiedJoin Then
            Dim j = DirectCast(r, UnqualifiedJoin)
            ' APPLY joins are rejected here, while SQL Server runs both CROSS APPLY and OUTER
            ' APPLY.
            If j.UnqualifiedJoinType <> UnqualifiedJoinType.CrossJoin Then Throw New SqlError("APPLY is not supported.")
            Return TableRef(j.FirstTableReference) & " CROSS JOIN " & TableRef(j.SecondTableReference)
        End If
        If TypeOf r Is JoinParenthesisTableReference Then
            Return "(" & TableRef(DirectCast(r, JoinParenthesisTableReference).Join) & ")"
        End If
        If TypeOf r Is QueryDerivedTable Then
            Dim d = DirectCast(r, QueryDerivedTable)
            Dim cols As New List(Of ResultColumn)
            Dim sql = Query(d.QueryExpression, cols)
            AddScope(d.Alias.Value, Nothing, cols.Select(Function(c) New ColumnDef() With {.Name = c.Name, .Type = c.Type}).ToList())
            Return "(" & sql & ") AS " & Q(d.Alias.Value)
        End If
        If TypeOf r Is VariableTableReference Then
            Dim v = DirectCast(r, VariableTableReference)
            Dim name = S.TableVariable(v.Variable.Name)
            Dim aliasName = If(v.Alias Is Nothing, name, v.Alias.Value)
            AddScope(aliasName, name, S.Db.Columns(name))
            Return Q(name) & " AS " & Q(aliasName)
        End If
        Throw New SqlError("Table source " & r.GetType().Name & " is not supported.")
    End Function

    ' ---------------------------------------------------------------- DML

    Public Function TargetTable(t As TableReference, ByRef written As String) As String
        If TypeOf t Is VariableTableReference Then
            written = DirectCast(t, VariableTableReference).Variable.Name
            Return S.TableVariable(written)
        End If
        Dim n = TryCast(t, NamedTableReference)
        If n Is Nothing Then Throw New SqlError("DML target " & t.GetType().Name & " is not supported.")
        written = TableName(n.SchemaObject)
        Return written
    End Function

    Public Function Insert(spec As InsertSpecification) As String
        Dim written As String = Nothing
        Dim table = TargetTable(spec.Target, written)
        Dim cols = S.Db.Columns(table)
        If cols Is Nothing Then Throw New SqlError("Invalid object name '" & written & "'.", 208)
        Dim names As New List(Of String)
        Dim extra As New List(Of String())
        If spec.Columns.Count > 0 Then
            For Each c In spec.Columns : names.Add(c.MultiPartIdentifier.Identifiers.Last().Value) : Next
        Else
            names = cols.Where(Function(c) Not c.Identity).Select(Function(c) c.Name).ToList()
        End If
        For Each d In S.Db.ExtraDefaults(table)
            If Not names.Any(Function(x) x.Equals(d(1), StringComparison.OrdinalIgnoreCase)) Then extra.Add(d)
        Next
        Dim types = names.Select(Function(n) cols.FirstOrDefault(Function(c) c.Name.Equals(n, StringComparison.OrdinalIgnoreCase))?.Type).ToList()
        For i = 0 To names.Count - 1
            If types(i) Is Nothing AndAlso Not cols.Any(Function(c) c.Name.Equals(names(i), StringComparison.OrdinalIgnoreCase)) Then
                Throw New SqlError("Invalid column name '" & names(i) & "'.", 207)
            End If
        Next
        Dim head = "INSERT INTO " & Q(table) & " (" & String.Join(", ", names.Concat(extra.Select(Function(d) d(1))).Select(AddressOf Q)) & ") "
        Dim more = String.Concat(extra.Select(Function(d) ", " & d(2)))
        Dim src = spec.InsertSource
        If TypeOf src Is ValuesInsertSource Then
            Dim v = DirectCast(src, ValuesInsertSource)
            If v.IsDefaultValues Then
                If extra.Count = 0 Then Return "INSERT INTO " & Q(table) & " DEFAULT VALUES"
                Return "INSERT INTO " & Q(table) & " (" & String.Join(", ", extra.Select(Function(d) Q(d(1)))) & ") VALUES (" & more.Substring(2) & ")"
            End If
            Dim rows As New List(Of String)
            For Each row In v.RowValues
                If row.ColumnValues.Count <> names.Count Then
                    ' Both kinds of mismatch report number 109 here. SQL Server uses 109 only when
                    ' there are more columns than values, and 110 when there are fewer.
                    Throw New SqlError("There are " & If(row.ColumnValues.Count > names.Count, "more", "fewer") & " columns in the INSERT statement than values specified in the VALUES clause.", 109)
                End If
                rows.Add("(" & String.Join(", ", row.ColumnValues.Select(Function(e, i) Assign(e, types(i)))) & more & ")")
            Next
            Return head & "VALUES " & String.Join(", ", rows)
        End If
        If TypeOf src Is SelectInsertSource Then
            If extra.Count > 0 Then Return head & "SELECT *" & more & " FROM (" & Query(DirectCast(src, SelectInsertSource).Select, Nothing, types) & ")"
            Return head & Query(DirectCast(src, SelectInsertSource).Select, Nothing, types)
        End If
        Throw New SqlError("Insert source " & src.GetType().Name & " is not supported.")
    End Function

    ''' <summary>A value stored into a column of type t.</summary>
    Public Function Assign(e As ScalarExpression, t As SqlType) As String
        ' DEFAULT in a VALUES list or a SET clause becomes NULL here, whereas SQL Server stores
        ' the column's declared default.
        If TypeOf e Is DefaultLiteral Then Return "NULL"
        Dim sql = Expr(e)
        If t IsNot Nothing AndAlso t.IsDate AndAlso Not TypeOf e Is NullLiteral Then Return "tsql_dt(" & sql & ")"
        If Stored(t) AndAlso Not TypeOf e Is NullLiteral Then Return "tsql_store(" & Lit(t.ToString()) & ", " & sql & ")"
        Return sql
    End Function

    ''' <summary>Columns whose stored values are converted (numbers) or padded (char(n)) by tsql_store.</summary>
    Public Shared Function Stored(t As SqlType) As Boolean
        Return t IsNot Nothing AndAlso (t.IsNumeric OrElse ((t.Name = "char" OrElse t.Name = "nchar") AndAlso Not t.IsMax))
    End Function

    Private Function Compound(kind As AssignmentKind, target As String, value As String, t As SqlType, vt As SqlType) As String
        Select Case kind
            Case AssignmentKind.AddEquals
                If (t IsNot Nothing AndAlso t.IsText) Then Return "(" & target & " || " & value & ")"
                Return "tsql_add(" & target & ", " & value & ")"
            Case AssignmentKind.SubtractEquals : Return "(" & target & " - " & value & ")"
            Case AssignmentKind.MultiplyEquals : Return "(" & target & " * " & value & ")"
            Case AssignmentKind.DivideEquals : Return "(" & target & " / " & value & ")"
            Case Else : Return value
        End Select
    End Function

    Private Function SetList(clauses As IList(Of SetClause), cols As List(Of ColumnDef), wrap As Func(Of String, String)) As String
        Dim parts As New List(Of String)
        For Each sc In clauses
            Dim a = TryCast(sc, AssignmentSetClause)
            If a Is Nothing OrElse a.Column Is Nothing Then Throw New SqlError("This form of SET is not supported.")
            Dim name = a.Column.MultiPartIdentifier.Identifiers.Last().Value
            Dim col = cols.FirstOrDefault(Function(c) c.Name.Equals(name, StringComparison.OrdinalIgnoreCase))
            If col Is Nothing Then Throw New SqlError("Invalid column name '" & name & "'.", 207)
            Dim v = Assign(a.NewValue, col.Type)
            If a.AssignmentKind <> AssignmentKind.Equals Then v = Compound(a.AssignmentKind, Expr(a.Column), v, col.Type, TypeOfExpr(a.NewValue))
            parts.Add(Q(col.Name) & " = " & wrap(v))
        Next
        Return String.Join(", ", parts)
    End Function

    Public Function Update(spec As UpdateSpecification) As String
        Dim written As String = Nothing
        Dim table = TargetTable(spec.Target, written)
        PushScope()
        Try
            Dim where = ""
            If spec.FromClause Is Nothing Then
                Dim cols = S.Db.Columns(table)
                If cols Is Nothing Then Throw New SqlError("Invalid object name '" & written & "'.", 208)
                AddScope(table, table, cols)
                If spec.WhereClause IsNot Nothing Then where = " WHERE " & Bool(spec.WhereClause.SearchCondition)
                Return "UPDATE " & Q(table) & " SET " & SetList(spec.SetClauses, cols, Function(v) v) & where & Top(spec.TopRowFilter, table, where)
            End If
            Dim from = FromList(spec.FromClause.TableReferences)
            Dim hit = CurrentScope.FirstOrDefault(Function(t) t.Alias.Equals(written, StringComparison.OrdinalIgnoreCase))
            If spec.WhereClause IsNot Nothing Then where = Bool(spec.WhereClause.SearchCondition)
            If hit IsNot Nothing AndAlso hit.Table IsNot Nothing Then
                ' The target is one of the FROM tables: each new value is read back from the joined rows.
                Dim key = Q(hit.Alias) & ".rowid = __u.rowid"
                Dim cond = If(where = "", "", "(" & where & ") AND ")
                Dim sets = SetList(spec.SetClauses, hit.Cols, Function(v) "(SELECT " & v & " FROM " & from & " WHERE " & cond & key & " LIMIT 1)")
                Return "UPDATE " & Q(hit.Table) & " AS __u SET " & sets & " WHERE __u.rowid IN (SELECT " & Q(hit.Alias) & ".rowid FROM " & from & If(where = "", "", " WHERE " & where) & ")"
            End If
            Dim tcols = S.Db.Columns(table)
            If tcols Is Nothing Then Throw New SqlError("Invalid object name '" & written & "'.", 208)
            AddScope(table, table, tcols)
            Return "UPDATE " & Q(table) & " SET " & SetList(spec.SetClauses, tcols, Function(v) v) & " FROM " & from & If(where = "", "", " WHERE " & where)
        Finally
            PopScope()
        End Try
    End Function

    Private Function Top(t As TopRowFilter, table As String, where As String) As String
        If t Is Nothing Then Return ""
        ' Any TOP on UPDATE or DELETE is rejected, though SQL Server supports TOP in both
        ' statements.
        Throw New SqlError("TOP in UPDATE/DELETE is not supported.")
    End Function

    Public Function Delete(spec As DeleteSpecification) As String
        Dim written As String = Nothing
        Dim table = TargetTable(spec.Target, written)
        PushScope()
        Try
            Dim where = ""
            If spec.FromClause Is Nothing Then
                Dim cols = S.Db.Columns(table)
                If cols Is Nothing Then Throw New SqlError("Invalid object name '" & written & "'.", 208)
                AddScope(table, table, cols)
                If spec.WhereClause IsNot Nothing Then where = " WHERE " & Bool(spec.WhereClause.SearchCondition)
                Return "DELETE FROM " & Q(table) & where & Top(spec.TopRowFilter, table, where)
            End If
            Dim from = FromList(spec.FromClause.TableReferences)
            Dim hit = CurrentScope.FirstOrDefault(Function(t) t.Alias.Equals(written, StringComparison.OrdinalIgnoreCase))
            If spec.WhereClause IsNot Nothing Then where = " WHERE " & Bool(spec.WhereClause.SearchCondition)
            If hit IsNot Nothing AndAlso hit.Table IsNot Nothing Then
                Return "DELETE FROM " & Q(hit.Table) & " WHERE rowid IN (SELECT " & Q(hit.Alias) & ".rowid FROM " & from & where & ")"
            End If
            Return "DELETE FROM " & Q(table) & " WHERE EXISTS (SELECT 1 FROM " & from & where & ")"
        Finally
            PopScope()
        End Try
    End Function

    ' ---------------------------------------------------------------- boolean expressions

    Public Function Bool(b As BooleanExpression) As String
        Select Case True
            Case TypeOf b Is BooleanComparisonExpression
                Dim c = DirectCast(b, BooleanComparisonExpression)
                Dim op = "="
                Select Case c.ComparisonType
                    Case BooleanComparisonType.GreaterThan : op = ">"
                    Case BooleanComparisonType.LessThan : op = "<"
                    Case BooleanComparisonType.GreaterThanOrEqualTo, BooleanComparisonType.NotLessThan : op = ">="
                    Case BooleanComparisonType.LessThanOrEqualTo, BooleanComparisonType.NotGreaterThan : op = "<="
                    Case BooleanComparisonType.NotEqualToBrackets, BooleanComparisonType.NotEqualToExclamation : op = "<>"
                End Select
                Dim pair = Operands(c.FirstExpression, c.SecondExpression)
                Return pair(0) & " " & op & " " & pair(1)
            Case TypeOf b Is BooleanBinaryExpression
                Dim c = DirectCast(b, BooleanBinaryExpression)
                Return Bool(c.FirstExpression) & If(c.BinaryExpressionType = BooleanBinaryExpressionType.And, " AND ", " OR ") & Bool(c.SecondExpression)
            Case TypeOf b Is BooleanNotExpression
                Return "NOT (" & Bool(DirectCast(b, BooleanNotExpression).Expression) & ")"
            Case TypeOf b Is BooleanParenthesisExpression
                Return "(" & Bool(DirectCast(b, BooleanParenthesisExpression).Expression) & ")"
            Case TypeOf b Is BooleanIsNullExpression
                Dim c = DirectCast(b, BooleanIsNullExpression)
                Return Expr(c.Expression) & If(c.IsNot, " IS NOT NULL", " IS NULL")
            Case TypeOf b Is LikePredicate
                Dim c = DirectCast(b, LikePredicate)
                Dim pat = Expr(c.SecondExpression)
                Dim lit = TryCast(c.SecondExpression, StringLiteral)
                If c.EscapeExpression Is Nothing AndAlso (lit Is Nothing OrElse lit.Value.Contains("["c)) Then
                    Return If(c.NotDefined, "NOT ", "") & "ifnull(tsql_like(" & Expr(c.FirstExpression) & ", " & pat & "), 0)"
                End If
                Return Expr(c.FirstExpression) & If(c.NotDefined, " NOT LIKE ", " LIKE ") & pat & If(c.EscapeExpression Is Nothing, "", " ESCAPE " & Expr(c.EscapeExpression))
            Case TypeOf b Is InPredicate
                Dim c = DirectCast(b, InPredicate)
                Dim lhs = Expr(c.Expression)
                Dim isDate = IsDateExpr(c.Expression)
                Dim rhs As String
                If c.Subquery IsNot Nothing Then
                    rhs = Query(c.Subquery.QueryExpression, Nothing)
                Else
                    rhs = String.Join(", ", c.Values.Select(Function(v) If(isDate AndAlso Not IsDateExpr(v), "tsql_dt(" & Expr(v) & ")", Expr(v))))
                End If
                Return lhs & If(c.NotDefined, " NOT IN (", " IN (") & rhs & ")"
            Case TypeOf b Is ExistsPredicate
                Return "EXISTS (" & Query(DirectCast(b, ExistsPredicate).Subquery.QueryExpression, Nothing) & ")"
            Case TypeOf b Is BooleanTernaryExpression
                Dim c = DirectCast(b, BooleanTernaryExpression)
                Dim lo = Operands(c.FirstExpression, c.SecondExpression)
                Dim hi = Operands(c.FirstExpression, c.ThirdExpression)
                Return lo(0) & If(c.TernaryExpressionType = BooleanTernaryExpressionType.NotBetween, " NOT BETWEEN ", " BETWEEN ") & lo(1) & " AND " & hi(1)
        End Select
        Throw New SqlError("Condition " & b.GetType().Name & " is not supported.")
    End Function

    ''' <summary>Both sides of a comparison: strings meeting a datetime become datetimes; text compares as the collation does.</summary>
    Private Function Operands(a As ScalarExpression, b As ScalarExpression) As String()
        Dim ta = TypeOfExpr(a), tb = TypeOfExpr(b)
        Dim x = Expr(a), y = Expr(b)
        Dim da = ta IsNot Nothing AndAlso ta.IsDate, db = tb IsNot Nothing AndAlso tb.IsDate
        If da AndAlso Not db AndAlso Not TypeOf b Is NullLiteral Then y = "tsql_dt(" & y & ")"
        If db AndAlso Not da AndAlso Not TypeOf a Is NullLiteral Then x = "tsql_dt(" & x & ")"
        ' Text met by a number is converted to a number, as SQL Server does (SQLite orders every number before every text).
        If ta IsNot Nothing AndAlso ta.IsNumeric AndAlso tb IsNot Nothing AndAlso tb.IsText Then y = "CAST(" & y & " AS NUMERIC)" : tb = ta
        If tb IsNot Nothing AndAlso tb.IsNumeric AndAlso ta IsNot Nothing AndAlso ta.IsText Then x = "CAST(" & x & " AS NUMERIC)" : ta = tb
        If (ta IsNot Nothing AndAlso ta.IsText) OrElse (tb IsNot Nothing AndAlso tb.IsText) Then y &= " COLLATE TSQL"
        Return {x, y}
    End Function

    Private Function IsDateExpr(e As ScalarExpression) As Boolean
        Dim t = TypeOfExpr(e)
        Return t IsNot Nothing AndAlso t.IsDate
    End Function

    ' ---------------------------------------------------------------- scalar expressions

    Public Function Expr(e As ScalarExpression) As String
        Select Case True
            Case TypeOf e Is ColumnReferenceExpression
                Dim c = DirectCast(e, ColumnReferenceExpression)
                If c.ColumnType = ColumnType.Wildcard Then Return "*"
                Dim ids = c.MultiPartIdentifier.Identifiers
                Dim name = ids.Last().Value
                If ids.Count = 1 Then
                    If FindColumn(Nothing, name) Is Nothing AndAlso S.HasVariable("@" & name) AndAlso False Then Return ""
                    Return Q(name)
                End If
                Dim qual = ids(ids.Count - 2).Value
                If qual.StartsWith("#") Then qual = S.TempName(qual)
                Return Q(qual) & "." & Q(name)
            Case TypeOf e Is VariableReference
                Dim name = DirectCast(e, VariableReference).Name
                Dim v = S.Var(name)
                Dim p = "@v_" & name.TrimStart("@"c)
                Params(p) = v.Value
                Return p
            Case TypeOf e Is GlobalVariableExpression
                Dim name = DirectCast(e, GlobalVariableExpression).Name.ToLowerInvariant()
                Dim p = "@g_" & name.TrimStart("@"c)
                Params(p) = S.GlobalVariable(name)
                Return p
            Case TypeOf e Is StringLiteral : Return Lit(DirectCast(e, StringLiteral).Value)
            Case TypeOf e Is IdentifierLiteral : Return Lit(DirectCast(e, IdentifierLiteral).Value)
            Case TypeOf e Is IntegerLiteral, TypeOf e Is NumericLiteral, TypeOf e Is RealLiteral
                Return DirectCast(e, Literal).Value
            Case TypeOf e Is MoneyLiteral : Return DirectCast(e, Literal).Value.TrimStart("$"c)
            Case TypeOf e Is NullLiteral : Return "NULL"
            Case TypeOf e Is DefaultLiteral : Return "NULL"
            Case TypeOf e Is BinaryLiteral
                Dim v = DirectCast(e, BinaryLiteral).Value
                Return "X'" & v.Substring(2) & If(v.Length Mod 2 = 1, "0", "") & "'"
            Case TypeOf e Is ParenthesisExpression
                Return "(" & Expr(DirectCast(e, ParenthesisExpression).Expression) & ")"
            Case TypeOf e Is UnaryExpression
                Dim u = DirectCast(e, UnaryExpression)
                Dim op = If(u.UnaryExpressionType = UnaryExpressionType.Negative, "-", If(u.UnaryExpressionType = UnaryExpressionType.BitwiseNot, "~", "+"))
                Return op & "(" & Expr(u.Expression) & ")"
            Case TypeOf e Is BinaryExpression
                Return Binary(DirectCast(e, BinaryExpression))
            Case TypeOf e Is ScalarSubquery
                Return "(" & Query(DirectCast(e, ScalarSubquery).QueryExpression, Nothing) & ")"
            Case TypeOf e Is SearchedCaseExpression
                Dim c = DirectCast(e, SearchedCaseExpression)
                Dim sb As New StringBuilder("CASE")
                For Each w In c.WhenClauses
                    sb.Append(" WHEN ").Append(Bool(w.WhenExpression)).Append(" THEN ").Append(Expr(w.ThenExpression))
                Next
                If c.ElseExpression IsNot Nothing Then sb.Append(" ELSE ").Append(Expr(c.ElseExpression))
                Return sb.Append(" END").ToString()
            Case TypeOf e Is SimpleCaseExpression
                Dim c = DirectCast(e, SimpleCaseExpression)
                Dim sb As New StringBuilder("CASE ")
                sb.Append(Expr(c.InputExpression))
                Dim text = TypeOfExpr(c.InputExpression)?.IsText
                For Each w In c.WhenClauses
                    sb.Append(" WHEN ").Append(Expr(w.WhenExpression)).Append(If(text, " COLLATE TSQL", "")).Append(" THEN ").Append(Expr(w.ThenExpression))
                Next
                If c.ElseExpression IsNot Nothing Then sb.Append(" ELSE ").Append(Expr(c.ElseExpression))
                Return sb.Append(" END").ToString()
            Case TypeOf e Is CoalesceExpression
                Return "coalesce(" & String.Join(", ", DirectCast(e, CoalesceExpression).Expressions.Select(Function(x) Expr(x))) & ")"
            Case TypeOf e Is NullIfExpression
                Dim n = DirectCast(e, NullIfExpression)
                Return "nullif(" & Expr(n.FirstExpression) & ", " & Expr(n.SecondExpression) & ")"
            Case TypeOf e Is IIfCall
                Dim n = DirectCast(e, IIfCall)
                Return "(CASE WHEN " & Bool(n.Predicate) & " THEN " & Expr(n.ThenExpression) & " ELSE " & Expr(n.ElseExpression) & " END)"
            Case TypeOf e Is CastCall
                Dim c = DirectCast(e, CastCall)
                Return ConvertSql(c.DataType, c.Parameter, Nothing)
            Case TypeOf e Is ConvertCall
                Dim c = DirectCast(e, ConvertCall)
                Return ConvertSql(c.DataType, c.Parameter, c.Style)
            Case TypeOf e Is TryCastCall
                Dim c = DirectCast(e, TryCastCall)
                Return ConvertSql(c.DataType, c.Parameter, Nothing)
            Case TypeOf e Is TryConvertCall
                Dim c = DirectCast(e, TryConvertCall)
                Return ConvertSql(c.DataType, c.Parameter, c.Style)
            Case TypeOf e Is LeftFunctionCall
                Dim p = DirectCast(e, LeftFunctionCall).Parameters
                Return "tsql_left(" & Expr(p(0)) & ", " & Expr(p(1)) & ")"
            Case TypeOf e Is RightFunctionCall
                Dim p = DirectCast(e, RightFunctionCall).Parameters
                Return "tsql_right(" & Expr(p(0)) & ", " & Expr(p(1)) & ")"
            Case TypeOf e Is ParameterlessCall
                Dim p = DirectCast(e, ParameterlessCall)
                If p.ParameterlessCallType = ParameterlessCallType.CurrentTimestamp Then Return NowSql
                ' Every parameterless call other than CURRENT_TIMESTAMP yields the fixed 'dbo'.
                ' SQL Server returns the actual user name for CURRENT_USER, SESSION_USER, USER and
                ' SYSTEM_USER.
                Return "'dbo'"
            Case TypeOf e Is FunctionCall
                Return FunctionSql(DirectCast(e, FunctionCall))
        End Select
        Throw New SqlError("Expression " & e.GetType().Name & " is not supported.")
    End Function

    Public Const NowSql As String = "strftime('%Y-%m-%d %H:%M:%f','now','localtime')"

    Private Function ConvertSql(dt As DataTypeReference, p As ScalarExpression, style As ScalarExpression) As String
        Dim t = SqlType.Parse(Text(dt))
        Dim src = TypeOfExpr(p)
        Return "tsql_convert(" & Lit(t.ToString()) & ", " & Expr(p) & ", " & If(style Is Nothing, "NULL", Expr(style)) & ", " & If(src Is Nothing, "NULL", Lit(src.ToString())) & ")"
    End Function

    Private Function Binary(b As BinaryExpression) As String
        Dim x = Expr(b.FirstExpression), y = Expr(b.SecondExpression)
        Dim ta = TypeOfExpr(b.FirstExpression), tb = TypeOfExpr(b.SecondExpression)
        Select Case b.BinaryExpressionType
            Case BinaryExpressionType.Add
                If ta IsNot Nothing AndAlso ta.IsDate AndAlso (tb Is Nothing OrElse tb.IsNumeric) Then Return "tsql_dateadd('day', " & y & ", " & x & ")"
                If ta IsNot Nothing AndAlso tb IsNot Nothing Then
                    If ta.IsText AndAlso tb.IsText Then Return "(" & x & " || " & y & ")"
                    If ta.IsNumeric AndAlso tb.IsNumeric Then Return "(" & x & " + " & y & ")"
                End If
                If (ta IsNot Nothing AndAlso ta.IsText AndAlso TypeOf b.SecondExpression Is StringLiteral) OrElse
                   (tb IsNot Nothing AndAlso tb.IsText AndAlso TypeOf b.FirstExpression Is StringLiteral) Then Return "(" & x & " || " & y & ")"
                Return "tsql_add(" & x & ", " & y & ")"
            Case BinaryExpressionType.Subtract
                If ta IsNot Nothing AndAlso ta.IsDate AndAlso (tb Is Nothing OrElse tb.IsNumeric) Then Return "tsql_dateadd('day', -(" & y & "), " & x & ")"
                Return "(" & x & " - " & y & ")"
            Case BinaryExpressionType.Multiply : Return "(" & x & " * " & y & ")"
            Case BinaryExpressionType.Divide
                If ta IsNot Nothing AndAlso tb IsNot Nothing AndAlso (Not ta.IsInteger OrElse Not tb.IsInteger) Then Return "(CAST(" & x & " AS REAL) / " & y & ")"
                Return "(" & x & " / " & y & ")"
            Case BinaryExpressionType.Modulo : Return "(" & x & " % " & y & ")"
            Case BinaryExpressionType.BitwiseAnd : Return "(" & x & " & " & y & ")"
            Case BinaryExpressionType.BitwiseOr : Return "(" & x & " | " & y & ")"
            Case Else : Return "((" & x & " | " & y & ") - (" & x & " & " & y & "))"
        End Select
    End Function

    Private Function FunctionSql(f As FunctionCall) As String
        Dim name = f.FunctionName.Value.ToLowerInvariant()
        Dim args = f.Parameters.Select(Function(p) Expr(p)).ToList()
        Dim a = Function(i As Integer) If(i < args.Count, args(i), "NULL")
        Dim part = Function() Lit(Text(f.Parameters(0)).Trim("'"c).ToLowerInvariant())
        If f.CallTarget IsNot Nothing Then Return UserCall(f.FunctionName.Value, args)
        Select Case name
            Case "isnull" : Return "ifnull(" & a(0) & ", " & a(1) & ")"
            Case "getdate", "sysdatetime", "current_timestamp" : Return NowSql
            Case "getutcdate" : Return "strftime('%Y-%m-%d %H:%M:%f','now')"
            Case "dateadd" : Return "tsql_dateadd(" & part() & ", " & a(1) & ", " & a(2) & ")"
            Case "datediff" : Return "tsql_datediff(" & part() & ", " & a(1) & ", " & a(2) & ")"
            Case "datepart" : Return "tsql_datepart(" & part() & ", " & a(1) & ")"
            Case "datename" : Return "tsql_datename(" & part() & ", " & a(1) & ")"
            Case "year", "month", "day" : Return "tsql_datepart('" & name & "', " & a(0) & ")"
            Case "len" : Return "tsql_len(" & a(0) & ")"
            ' For text, SQLite length counts characters where SQL Server's DATALENGTH counts
            ' bytes. For example, N'ab' gives 2 here and 4 in SQL Server.
            Case "datalength" : Return "length(" & a(0) & ")"
            Case "substring" : Return "tsql_substring(" & a(0) & ", " & a(1) & ", " & a(2) & ")"
            Case "ltrim" : Return "ltrim(" & a(0) & ", ' ')"
            Case "rtrim" : Return "rtrim(" & a(0) & ", ' ')"
            Case "trim" : Return "trim(" & a(0) & ", ' ')"
            Case "upper", "lower", "abs", "char", "unicode", "max", "min", "sum", "count", "avg", "sign"
                Dim distinct = If(f.UniqueRowFilter = UniqueRowFilter.Distinct, "DISTINCT ", "")
                If name = "avg" AndAlso TypeOfExpr(f.Parameters(0))?.IsInteger Then Return "CAST(avg(" & distinct & a(0) & ") AS INTEGER)"
                If name = "sum" Then Return "sum(" & distinct & a(0) & ")" & Over(f)
                Return name & "(" & distinct & String.Join(", ", args) & ")" & Over(f)
            Case "nchar" : Return "char(" & a(0) & ")"
            Case "ascii" : Return "unicode(" & a(0) & ")"
            Case "replace" : Return "tsql_replace(" & a(0) & ", " & a(1) & ", " & a(2) & ")"
            Case "str", "round", "charindex", "space", "replicate", "isnumeric", "isdate", "floor", "ceiling", "power", "sqrt", "newid", "left", "right"
                Return "tsql_" & name & "(" & String.Join(", ", args) & ")"
            Case "reverse" : Return "tsql_udf('reverse', " & a(0) & ")"
            Case "object_id" : Return "tsql_object_id(" & a(0) & ")"
            Case "objectproperty" : Return "tsql_objectproperty(" & a(0) & ", " & a(1) & ")"
            ' Both functions map to the session's @@identity, and any argument is ignored. In SQL
            ' Server, SCOPE_IDENTITY is limited to the current scope, and IDENT_CURRENT returns
            ' the last identity of the named table from any session.
            Case "scope_identity", "ident_current" : Return GlobalParam("@@identity")
            Case "db_name" : Return Lit(S.Db.Name)
            ' These calls give the fixed 'dbo', while SQL Server returns the real login, host and
            ' application names.
            Case "user_name", "suser_sname", "system_user", "host_name", "app_name" : Return "'dbo'"
            Case "row_number", "rank", "dense_rank" : Return name & "()" & Over(f)
            Case "concat" : Return "(" & String.Join(" || ", args.Select(Function(x) "ifnull(" & x & ", '')")) & ")"
            Case "error_message" : Return GlobalParam("@@error_message")
            Case "error_number" : Return GlobalParam("@@error")
            ' Percent signs are dropped and the rest is searched as plain text, so _ and brackets
            ' match literally here, unlike SQL Server PATINDEX, where they are wildcards. Also, a
            ' SQL Server pattern without a leading % matches only at the start of the string, but
            ' here it matches anywhere.
            Case "patindex" : Return "tsql_charindex(replace(" & a(0) & ", '%', ''), " & a(1) & ")"
        End Select
        Return UserCall(f.FunctionName.Value, args)
    End Function

    Private Function UserCall(name As String, args As List(Of String)) As String
        If S.Db.GetModule(name) Is Nothing Then Throw New SqlError("'" & name & "' is not a recognized built-in function name.", 195)
        Return "tsql_udf(" & Lit(name) & If(args.Count > 0, ", " & String.Join(", ", args), "") & ")"
    End Function

    Private Function GlobalParam(name As String) As String
        Dim p = "@g_" & name.TrimStart("@"c)
        Params(p) = S.GlobalVariable(name)
        Return p
    End Function

    Private Function Over(f As FunctionCall) As String
        If f.OverClause Is Nothing Then Return ""
        Dim parts As New List(Of String)
        If f.OverClause.Partitions.Count > 0 Then parts.Add("PARTITION BY " & String.Join(", ", f.OverClause.Partitions.Select(Function(p) Expr(p))))
        If f.OverClause.OrderByClause IsNot Nothing Then
            parts.Add("ORDER BY " & String.Join(", ", f.OverClause.OrderByClause.OrderByElements.Select(Function(o) Expr(o.Expression) & If(o.SortOrder = SortOrder.Descending, " DESC", ""))))
        End If
        Return " OVER (" & String.Join(" ", parts) & ")"
    End Function

    ' ---------------------------------------------------------------- types

    ''' <summary>The SQL Server type of an expression, when it can be told from the query; Nothing otherwise.</summary>
    Public Function TypeOfExpr(e As ScalarExpression) As SqlType
        Select Case True
            Case e Is Nothing : Return Nothing
            Case TypeOf e Is ColumnReferenceExpression
                Dim ids = DirectCast(e, ColumnReferenceExpression).MultiPartIdentifier?.Identifiers
                If ids Is Nothing Then Return Nothing
                Dim qual As String = Nothing
                If ids.Count > 1 Then qual = ids(ids.Count - 2).Value : If qual.StartsWith("#") Then qual = S.TempName(qual)
                Return FindColumn(qual, ids.Last().Value)?.Type
            Case TypeOf e Is VariableReference
                Return S.Var(DirectCast(e, VariableReference).Name).Type
            Case TypeOf e Is GlobalVariableExpression
                ' Every global other than @@identity is typed int here. SQL Server types some
                ' globals as text, such as @@VERSION and @@SERVERNAME, which are nvarchar.
                Return If(DirectCast(e, GlobalVariableExpression).Name.ToLowerInvariant() = "@@identity", SqlType.Parse("numeric(38,0)"), SqlType.Parse("int"))
            ' National literals (N'...') are typed varchar here too, where SQL Server gives them
            ' nvarchar.
            Case TypeOf e Is StringLiteral : Return New SqlType() With {.Name = "varchar", .Length = Math.Max(1, DirectCast(e, StringLiteral).Value.Length)}
            Case TypeOf e Is IntegerLiteral
                Dim n As Long
                Long.TryParse(DirectCast(e, IntegerLiteral).Value, n)
                ' An integer literal above the int range is typed bigint here. SQL Server types
                ' such a constant as decimal, for example 3000000000 as numeric(10,0).
                Return SqlType.Parse(If(n > Integer.MaxValue, "bigint", "int"))
            Case TypeOf e Is NumericLiteral
                Dim v = DirectCast(e, NumericLiteral).Value
                Dim sc = If(v.Contains("."c), v.Length - v.IndexOf("."c) - 1, 0)
                Return New SqlType() With {.Name = "decimal", .Precision = Math.Max(v.Replace(".", "").Length, sc + 1), .Scale = sc}
            Case TypeOf e Is RealLiteral : Return SqlType.Parse("float")
            Case TypeOf e Is MoneyLiteral : Return SqlType.Parse("money")
            Case TypeOf e Is ParenthesisExpression : Return TypeOfExpr(DirectCast(e, ParenthesisExpression).Expression)
            Case TypeOf e Is UnaryExpression : Return TypeOfExpr(DirectCast(e, UnaryExpression).Expression)
            Case TypeOf e Is BinaryExpression
                Dim b = DirectCast(e, BinaryExpression)
                Dim ta = TypeOfExpr(b.FirstExpression), tb = TypeOfExpr(b.SecondExpression)
                If ta Is Nothing OrElse tb Is Nothing Then Return Nothing
                If b.BinaryExpressionType = BinaryExpressionType.Add AndAlso ta.IsText AndAlso tb.IsText Then
                    Return New SqlType() With {.Name = "varchar", .Length = Math.Min(8000, Math.Max(ta.Length, 1) + Math.Max(tb.Length, 1)), .IsMax = ta.IsMax OrElse tb.IsMax}
                End If
                If ta.IsDate Then Return ta
                Return NumericResult(ta, tb, b.BinaryExpressionType = BinaryExpressionType.Divide)
            Case TypeOf e Is ScalarSubquery
                Dim cols As New List(Of ResultColumn)
                Try
                    Query(DirectCast(e, ScalarSubquery).QueryExpression, cols)
                Catch ex As SqlError
                    Return Nothing
                End Try
                Return If(cols.Count > 0, cols(0).Type, Nothing)
            Case TypeOf e Is SearchedCaseExpression
                Dim c = DirectCast(e, SearchedCaseExpression)
                For Each w In c.WhenClauses
                    Dim t = TypeOfExpr(w.ThenExpression)
                    If t IsNot Nothing AndAlso Not TypeOf w.ThenExpression Is NullLiteral Then Return t
                Next
                Return TypeOfExpr(c.ElseExpression)
            Case TypeOf e Is SimpleCaseExpression
                Dim c = DirectCast(e, SimpleCaseExpression)
                For Each w In c.WhenClauses
                    Dim t = TypeOfExpr(w.ThenExpression)
                    If t IsNot Nothing Then Return t
                Next
                Return TypeOfExpr(c.ElseExpression)
            Case TypeOf e Is CoalesceExpression
                For Each x In DirectCast(e, CoalesceExpression).Expressions
                    Dim t = TypeOfExpr(x)
                    If t IsNot Nothing Then Return t
                Next
                Return Nothing
            Case TypeOf e Is NullIfExpression : Return TypeOfExpr(DirectCast(e, NullIfExpression).FirstExpression)
            Case TypeOf e Is IIfCall : Return If(TypeOfExpr(DirectCast(e, IIfCall).ThenExpression), TypeOfExpr(DirectCast(e, IIfCall).ElseExpression))
            Case TypeOf e Is CastCall : Return ConvType(DirectCast(e, CastCall).DataType)
            Case TypeOf e Is ConvertCall : Return ConvType(DirectCast(e, ConvertCall).DataType)
            Case TypeOf e Is TryCastCall : Return ConvType(DirectCast(e, TryCastCall).DataType)
            Case TypeOf e Is TryConvertCall : Return ConvType(DirectCast(e, TryConvertCall).DataType)
            Case TypeOf e Is LeftFunctionCall, TypeOf e Is RightFunctionCall : Return SqlType.Parse("varchar(8000)")
            ' The parameterless calls that Expr turns into 'dbo' are also typed datetime here. SQL
            ' Server types those user-name calls as strings.
            Case TypeOf e Is ParameterlessCall : Return SqlType.Parse("datetime")
            Case TypeOf e Is FunctionCall
                Dim f = DirectCast(e, FunctionCall)
                Dim arg0 = If(f.Parameters.Count > 0, TypeOfExpr(f.Parameters(0)), Nothing)
                If f.CallTarget IsNot Nothing Then Return S.FunctionReturnType(f.FunctionName.Value)
                Select Case f.FunctionName.Value.ToLowerInvariant()
                    ' SYSDATETIME is typed datetime here and formatted like GETDATE, with three
                    ' fractional digits. SQL Server returns it as datetime2(7), with seven.
                    Case "getdate", "dateadd", "getutcdate", "sysdatetime" : Return SqlType.Parse("datetime")
                    Case "datediff", "datepart", "year", "month", "day", "len", "charindex", "count", "isnumeric", "isdate", "datalength", "ascii", "unicode", "patindex", "row_number", "rank", "dense_rank"
                        Return SqlType.Parse("int")
                    Case "isnull" : Return If(arg0, TypeOfExpr(f.Parameters(1)))
                    Case "max", "min", "abs", "floor", "ceiling", "round", "sign" : Return arg0
                    Case "sum"
                        If arg0 Is Nothing Then Return Nothing
                        If arg0.IsInteger Then Return SqlType.Parse(If(arg0.Name = "bigint", "bigint", "int"))
                        If arg0.Name = "decimal" Then Return New SqlType() With {.Name = "decimal", .Precision = 38, .Scale = arg0.Scale}
                        If arg0.Name = "real" Then Return SqlType.Parse("float")
                        Return arg0
                    Case "avg"
                        If arg0 Is Nothing Then Return Nothing
                        If arg0.IsInteger Then Return SqlType.Parse("int")
                        If arg0.Name = "decimal" Then Return New SqlType() With {.Name = "decimal", .Precision = 38, .Scale = Math.Max(6, arg0.Scale)}
                        Return arg0
                    Case "power", "sqrt" : Return SqlType.Parse("float")
                    Case "scope_identity", "ident_current" : Return SqlType.Parse("numeric(38,0)")
                    ' NCHAR is typed char(1) here, while SQL Server returns nchar(1).
                    Case "char", "nchar" : Return SqlType.Parse("char(1)")
                    Case "str" : Return SqlType.Parse("varchar(10)")
                    ' NEWID and DB_NAME fall back to varchar(8000) here. SQL Server returns
                    ' uniqueidentifier and nvarchar(128) for them.
                    Case "substring", "ltrim", "rtrim", "trim", "upper", "lower", "replace", "reverse", "space", "replicate", "datename", "concat", "db_name", "newid"
                        Return If(arg0 IsNot Nothing AndAlso arg0.IsText, arg0, SqlType.Parse("varchar(8000)"))
                    Case "object_id", "objectproperty" : Return Nothing
                End Select
                Return S.FunctionReturnType(f.FunctionName.Value)
        End Select
        Return Nothing
    End Function

    Private Shared Function ConvType(dt As DataTypeReference) As SqlType
        Dim t = SqlType.Parse(Text(dt))
        If t.IsText AndAlso t.Length = 0 AndAlso Not t.IsMax Then t.Length = 30
        Return t
    End Function

    Private Shared Function NumericResult(a As SqlType, b As SqlType, divide As Boolean) As SqlType
        If Not a.IsNumeric OrElse Not b.IsNumeric Then Return Nothing
        If a.Name = "float" OrElse b.Name = "float" OrElse a.Name = "real" OrElse b.Name = "real" Then Return SqlType.Parse("float")
        If a.Name.Contains("money") AndAlso (b.Name.Contains("money") OrElse b.IsInteger) Then Return SqlType.Parse("money")
        If b.Name.Contains("money") AndAlso a.IsInteger Then Return SqlType.Parse("money")
        If a.IsInteger AndAlso b.IsInteger Then
            If a.Name = "bigint" OrElse b.Name = "bigint" Then Return SqlType.Parse("bigint")
            Return SqlType.Parse("int")
        End If
        Dim sa = If(a.Name = "decimal", a.Scale, If(a.Name.Contains("money"), 4, 0))
        Dim sb = If(b.Name = "decimal", b.Scale, If(b.Name.Contains("money"), 4, 0))
        Dim pb = If(b.Name = "decimal", b.Precision, If(b.Name.Contains("money"), 19, 10))
        Return New SqlType() With {.Name = "decimal", .Precision = 38, .Scale = Math.Min(If(divide, Math.Max(6, sa + pb + 1), Math.Max(sa, sb)), 20)}
    End Function
End Class
