' SQL Server stand-in (stubs/SqlServer): part of the T-SQL -> PostgreSQL translator.
' Statements, query blocks, FROM items, DDL.
Option Strict On
Option Infer On

Imports System.IO
Imports System.Linq
Imports System.Text
Imports Microsoft.SqlServer.TransactSql.ScriptDom

''' <summary>Result of a translated query expression.</summary>
Friend NotInheritable Class QResult
    Public Sql As String
    Public Cols As New List(Of ColInfo)
    ''' <summary>How each output column is named in the PG text (for ORDER BY of a set operation).</summary>
    Public Emitted As New List(Of String)
    ''' <summary>Column name of each output when it is a column reference (also when aliased), else Nothing.</summary>
    Public SrcNames As New List(Of String)
    ''' <summary>The block has its own ORDER BY / LIMIT / FOR UPDATE (needs parentheses inside UNION).</summary>
    Public NeedsParens As Boolean
    ''' <summary>A * over a table of unknown columns: the column names cannot be given.</summary>
    Public NamesUnknown As Boolean
End Class

''' <summary>Row-lock hints found in one query block.</summary>
Friend NotInheritable Class LockInfo
    Public ForUpdate As New List(Of String)
    Public NoWait As Boolean
    Public Grouped As Boolean
    Public Spec As QuerySpecification
End Class

''' <summary>Generator for one Translate call.</summary>
Partial Friend NotInheritable Class TGen
    Public Cat As Catalog
    Private ReadOnly _params As New Dictionary(Of String, SqlTy)(StringComparer.OrdinalIgnoreCase)
    Private _ansiOff As Boolean
    Private _qualifyAll As Boolean
    Private ReadOnly _pre As New List(Of TranslatedStatement)
    Private ReadOnly _out As New List(Of TranslatedStatement)
    Public DdlSeen As Boolean

    Public Sub New(cat As Catalog, paramTypes As IDictionary(Of String, String))
        Me.Cat = cat
        If paramTypes IsNot Nothing Then
            For Each kv In paramTypes
                Dim n = kv.Key
                If Not n.StartsWith("@") Then n = "@" & n
                _params(n) = SqlTy.FromDecl(kv.Value)
            Next
        End If
    End Sub

    Public Function TranslateBatch(tsql As String) As List(Of TranslatedStatement)
        Dim parser As New TSql160Parser(True)
        Dim errors As IList(Of ParseError) = Nothing
        Dim frag As TSqlFragment
        Using rd As New StringReader(tsql)
            frag = parser.Parse(rd, errors)
        End Using
        If errors IsNot Nothing AndAlso errors.Count > 0 Then
            Dim e = errors(0)
            Throw New TranslationException($"Incorrect syntax near line {e.Line}, column {e.Column}: {e.Message}")
        End If
        Dim script = TryCast(frag, TSqlScript)
        If script Is Nothing Then Throw New TranslationException("Not a T-SQL script.")
        For Each batch In script.Batches
            For Each st In batch.Statements
                _forced.Clear()
                Dim r As TranslatedStatement = Nothing
                For attempt = 1 To 3
                    _pre.Clear()
                    _qualifyAll = False
                    r = GenStatement(st)
                    ' A parameter used both untyped and with a CAST would get inconsistent types in PG:
                    ' translate again with that parameter typed everywhere.
                    Dim sqls As New List(Of String)(_pre.Select(Function(x) x.PgSql))
                    If r IsNot Nothing Then sqls.Add(r.PgSql)
                    Dim conflicts = MixedParams(sqls)
                    conflicts.ExceptWith(_forced)
                    If conflicts.Count = 0 Then Exit For
                    _forced.UnionWith(conflicts)
                Next
                _out.AddRange(_pre)
                If r IsNot Nothing Then _out.Add(r)
            Next
        Next
        Return _out
    End Function

    Private ReadOnly _forced As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>Parameters that appear both as CAST(@p AS t) and untyped (or with two types) in one statement.</summary>
    Private Shared Function MixedParams(sqls As IEnumerable(Of String)) As HashSet(Of String)
        Dim res As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        For Each sql In sqls
            Dim total As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
            Dim typed As New Dictionary(Of String, HashSet(Of String))(StringComparer.OrdinalIgnoreCase)
            Dim typedCount As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
            Dim pat = "(CAST\()?(@[A-Za-z_][A-Za-z0-9_]*)( AS ([a-z ]+(\([0-9,]+\))?)\))?"
            For Each m As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(sql, pat)
                Dim n = m.Groups(2).Value
                total(n) = If(total.ContainsKey(n), total(n), 0) + 1
                If m.Groups(1).Success AndAlso m.Groups(3).Success Then
                    If Not typed.ContainsKey(n) Then typed(n) = New HashSet(Of String)()
                    typed(n).Add(m.Groups(4).Value)
                    typedCount(n) = If(typedCount.ContainsKey(n), typedCount(n), 0) + 1
                End If
            Next
            For Each kv In typed
                If kv.Value.Count > 1 OrElse typedCount(kv.Key) < total(kv.Key) Then res.Add(kv.Key)
            Next
        Next
        Return res
    End Function

    Private Shared Function Stmt(sql As String, kind As String, Optional names As List(Of String) = Nothing) As TranslatedStatement
        Return New TranslatedStatement With {.PgSql = sql, .Kind = kind, .ColumnNames = names}
    End Function

    Private Function GenStatement(st As TSqlStatement) As TranslatedStatement
        Select Case True
            Case TypeOf st Is SelectStatement
                Return GenSelect(DirectCast(st, SelectStatement))
            Case TypeOf st Is InsertStatement
                Return GenInsert(DirectCast(st, InsertStatement))
            Case TypeOf st Is UpdateStatement
                Return GenUpdate(DirectCast(st, UpdateStatement))
            Case TypeOf st Is DeleteStatement
                Return GenDelete(DirectCast(st, DeleteStatement))
            Case TypeOf st Is MergeStatement
                Return GenMerge(DirectCast(st, MergeStatement))
            Case TypeOf st Is PredicateSetStatement
                Dim ps = DirectCast(st, PredicateSetStatement)
                If (ps.Options And SetOptions.AnsiWarnings) <> 0 Then _ansiOff = Not ps.IsOn
                ' Any SET option other than ANSI_WARNINGS, such as NOCOUNT, ANSI_NULLS or
                ' XACT_ABORT, is only recorded in a PostgreSQL setting and changes nothing here,
                ' while SQL Server changes the session's behaviour.
                Return Stmt("SET rems.set_option = '" & ps.Options.ToString().Replace("'", "").Replace(", ", "_").ToLowerInvariant() & If(ps.IsOn, "_on", "_off") & "'", "SET")
            Case TypeOf st Is SetCommandStatement
                Dim sc = DirectCast(st, SetCommandStatement)
                For Each c In sc.Commands
                    Dim g = TryCast(c, GeneralSetCommand)
                    If g IsNot Nothing AndAlso g.CommandType = GeneralSetCommandType.LockTimeout Then
                        Dim ms As Long = 0
                        Dim lit = TryCast(g.Parameter, Literal)
                        Dim txt = If(lit IsNot Nothing, lit.Value, GenScalar(g.Parameter, New Scope(Nothing)).Sql.Replace("(", "").Replace(")", ""))
                        Long.TryParse(txt, ms)
                        ' PostgreSQL reads a lock_timeout of 0 as no limit, so SQL Server's -1
                        ' (wait for ever) becomes 0, and SQL Server's 0 (do not wait at all)
                        ' becomes a 1 ms wait rather than an immediate failure.
                        If ms < 0 Then Return Stmt("SET lock_timeout = 0", "SET")
                        If ms = 0 Then ms = 1
                        Return Stmt("SET lock_timeout = '" & ms.ToString() & "ms'", "SET")
                    End If
                Next
                ' Any other SET command has no effect here, while SQL Server applies it to the
                ' session.
                Return Stmt("SET rems.set_command = 'ignored'", "SET")
            Case TypeOf st Is SetTransactionIsolationLevelStatement
                ' The isolation level is not changed: the session keeps PostgreSQL's level, while
                ' SQL Server would switch to the one named.
                Return Stmt("SET rems.set_command = 'ignored'", "SET")
            Case TypeOf st Is BeginTransactionStatement
                Return Stmt("BEGIN", "OTHER")
            Case TypeOf st Is CommitTransactionStatement
                Return Stmt("COMMIT", "OTHER")
            Case TypeOf st Is RollbackTransactionStatement
                Return Stmt("ROLLBACK", "OTHER")
            Case TypeOf st Is UseStatement, TypeOf st Is PrintStatement
                ' USE and PRINT give no statement, so the connection stays on its database and no
                ' message reaches the client, unlike SQL Server.
                Return Nothing
            Case TypeOf st Is CreateTableStatement
                Return GenCreateTable(DirectCast(st, CreateTableStatement))
            Case TypeOf st Is CreateSequenceStatement
                Return GenCreateSequence(DirectCast(st, CreateSequenceStatement))
            Case TypeOf st Is AlterTableAddTableElementStatement
                Return GenAlterTableAdd(DirectCast(st, AlterTableAddTableElementStatement))
            Case TypeOf st Is CreateIndexStatement
                Return GenCreateIndex(DirectCast(st, CreateIndexStatement))
            Case TypeOf st Is DropTableStatement, TypeOf st Is DropSequenceStatement
                Dim d = DirectCast(st, DropObjectsStatement)
                DdlSeen = True
                Dim what = If(TypeOf st Is DropTableStatement, "TABLE", "SEQUENCE")
                Cat = Cat.Clone()
                For Each o In d.Objects
                    If what = "TABLE" Then Cat.Tables.Remove(o.BaseIdentifier.Value)
                Next
                Return Stmt("DROP " & what & If(d.IsIfExists, " IF EXISTS ", " ") &
                            String.Join(", ", d.Objects.Select(Function(o) PgIdent(o.BaseIdentifier.Value))), "DDL")
            Case Else
                ' Statements not listed above, such as DECLARE, IF, EXEC or TRUNCATE TABLE, are
                ' refused here although SQL Server runs them.
                Throw New TranslationException("Unsupported statement: " & st.GetType().Name)
        End Select
    End Function

    ' ---------------------------------------------------------------- SELECT

    Private Function GenSelect(st As SelectStatement) As TranslatedStatement
        ' SELECT INTO, which SQL Server runs by creating the target table, is refused here.
        If st.Into IsNot Nothing Then Throw New TranslationException("SELECT INTO is not supported.")
        Dim sc As New Scope(Nothing)
        Dim withSql = GenCtes(st.WithCtesAndXmlNamespaces, sc)
        Dim q = GenQuery(st.QueryExpression, sc, True, Nothing)
        ' SQL Server answers a UNION (duplicates removed) with no ORDER BY sorted on its columns, NULLs first.
        Dim u = TryCast(st.QueryExpression, BinaryQueryExpression)
        If u IsNot Nothing AndAlso u.BinaryQueryExpressionType = BinaryQueryExpressionType.Union AndAlso Not u.All AndAlso
           u.OrderByClause Is Nothing AndAlso Not q.NamesUnknown Then
            q.Sql &= " ORDER BY " & String.Join(", ", Enumerable.Range(1, q.Cols.Count).Select(Function(i) i & " NULLS FIRST"))
        End If
        Dim names As List(Of String) = Nothing
        If Not q.NamesUnknown Then names = q.Cols.Select(Function(c) If(c.Name, "")).ToList()
        Return Stmt(withSql & q.Sql, "SELECT", names)
    End Function

    Private Function GenCtes(w As WithCtesAndXmlNamespaces, sc As Scope) As String
        If w Is Nothing OrElse w.CommonTableExpressions.Count = 0 Then Return ""
        Dim parts As New List(Of String)
        For Each cte In w.CommonTableExpressions
            Dim q = GenQuery(cte.QueryExpression, sc, False, Nothing)
            Dim cols = q.Cols
            Dim colList = ""
            If cte.Columns IsNot Nothing AndAlso cte.Columns.Count > 0 Then
                cols = New List(Of ColInfo)
                For i = 0 To cte.Columns.Count - 1
                    Dim ty = If(i < q.Cols.Count, q.Cols(i).Ty, SqlTy.Unknown)
                    cols.Add(New ColInfo(cte.Columns(i).Value, cte.Columns(i).Value.ToLowerInvariant(), ty))
                Next
                colList = "(" & String.Join(", ", cte.Columns.Select(Function(c) PgIdent(c.Value))) & ")"
            End If
            sc.Ctes(cte.ExpressionName.Value) = cols
            parts.Add(PgIdent(cte.ExpressionName.Value) & colList & " AS (" & q.Sql & ")")
        Next
        Return "WITH " & String.Join(", ", parts) & " "
    End Function

    ''' <param name="targetTypes">types the output columns must take (INSERT ... SELECT, UNION branches), or Nothing.</param>
    Private Function GenQuery(qe As QueryExpression, outer As Scope, isTop As Boolean, targetTypes As List(Of SqlTy)) As QResult
        Select Case True
            Case TypeOf qe Is QuerySpecification
                Return GenSpec(DirectCast(qe, QuerySpecification), outer, isTop, targetTypes)
            Case TypeOf qe Is QueryParenthesisExpression
                Dim p = DirectCast(qe, QueryParenthesisExpression)
                Dim inner = GenQuery(p.QueryExpression, outer, isTop, targetTypes)
                Dim r As New QResult With {.Sql = "(" & inner.Sql & ")", .Cols = inner.Cols, .Emitted = inner.Emitted, .SrcNames = inner.SrcNames, .NamesUnknown = inner.NamesUnknown}
                If p.OrderByClause IsNot Nothing Then
                    r.Sql &= " ORDER BY " & GenSetOrderBy(p.OrderByClause, r)
                    r.NeedsParens = True
                End If
                Return r
            Case TypeOf qe Is BinaryQueryExpression
                Return GenBinaryQuery(DirectCast(qe, BinaryQueryExpression), outer, isTop, targetTypes)
            Case Else
                Throw New TranslationException("Unsupported query expression: " & qe.GetType().Name)
        End Select
    End Function

    Private Shared Function SetOpText(b As BinaryQueryExpression) As String
        Dim op As String
        Select Case b.BinaryQueryExpressionType
            Case BinaryQueryExpressionType.Union : op = "UNION"
            Case BinaryQueryExpressionType.Except : op = "EXCEPT"
            Case Else : op = "INTERSECT"
        End Select
        If b.All Then op &= " ALL"
        Return op
    End Function

    Private Shared Sub FlattenSetOp(qe As QueryExpression, leaves As List(Of QueryExpression), ops As List(Of String))
        Dim b = TryCast(qe, BinaryQueryExpression)
        If b IsNot Nothing AndAlso b.OrderByClause Is Nothing AndAlso b.OffsetClause Is Nothing Then
            FlattenSetOp(b.FirstQueryExpression, leaves, ops)
            ops.Add(SetOpText(b))
            FlattenSetOp(b.SecondQueryExpression, leaves, ops)
        Else
            leaves.Add(qe)
        End If
    End Sub

    Private Function GenBinaryQuery(b As BinaryQueryExpression, outer As Scope, isTop As Boolean, targetTypes As List(Of SqlTy)) As QResult
        Dim leaves As New List(Of QueryExpression)
        Dim ops As New List(Of String)
        FlattenSetOp(b.FirstQueryExpression, leaves, ops)
        ops.Add(SetOpText(b))
        FlattenSetOp(b.SecondQueryExpression, leaves, ops)
        Dim rs = leaves.Select(Function(l) GenQuery(l, outer, isTop, targetTypes)).ToList()
        If targetTypes Is Nothing AndAlso rs.All(Function(x) Not x.NamesUnknown AndAlso x.Cols.Count = rs(0).Cols.Count) Then
            ' SQL Server gives each column the highest precedence type of all branches (NULL is typed too).
            Dim unified As New List(Of SqlTy)
            Dim regen = False
            For i = 0 To rs(0).Cols.Count - 1
                Dim best As SqlTy = Nothing
                For Each x In rs
                    Dim t = x.Cols(i).Ty
                    If t.Fam = TFam.Unknown Then Continue For
                    If best Is Nothing OrElse t.Rank > best.Rank Then best = t
                Next
                If best Is Nothing Then best = SqlTy.Unknown
                unified.Add(best)
                If best.Fam <> TFam.Unknown Then
                    For Each x In rs
                        Dim t = x.Cols(i).Ty
                        If t.Fam = TFam.Unknown OrElse Not SameFamily(t, best) Then regen = True
                    Next
                End If
            Next
            If regen Then rs = leaves.Select(Function(l) GenQuery(l, outer, isTop, unified)).ToList()
        End If
        Dim a = rs(0)
        Dim r As New QResult With {.Cols = New List(Of ColInfo)(a.Cols), .Emitted = a.Emitted, .SrcNames = a.SrcNames, .NamesUnknown = a.NamesUnknown}
        For i = 0 To r.Cols.Count - 1
            If r.Cols(i).Ty.Fam = TFam.Unknown Then
                For Each x In rs
                    If i < x.Cols.Count AndAlso x.Cols(i).Ty.Fam <> TFam.Unknown Then
                        r.Cols(i) = New ColInfo(a.Cols(i).Name, a.Cols(i).RefName, x.Cols(i).Ty)
                        Exit For
                    End If
                Next
            End If
        Next
        Dim sb As New StringBuilder()
        For i = 0 To rs.Count - 1
            If i > 0 Then sb.Append(" ").Append(ops(i - 1)).Append(" ")
            sb.Append(If(rs(i).NeedsParens, "(" & rs(i).Sql & ")", rs(i).Sql))
        Next
        r.Sql = sb.ToString()
        If b.OrderByClause IsNot Nothing Then
            r.Sql &= " ORDER BY " & GenSetOrderBy(b.OrderByClause, r)
            r.NeedsParens = True
        End If
        Return r
    End Function

    ''' <summary>ORDER BY of a set operation: items name output columns.</summary>
    Private Function GenSetOrderBy(ob As OrderByClause, r As QResult) As String
        Dim parts As New List(Of String)
        For Each el In ob.OrderByElements
            Dim txt As String = Nothing
            Dim cr = TryCast(el.Expression, ColumnReferenceExpression)
            If cr IsNot Nothing AndAlso cr.MultiPartIdentifier IsNot Nothing Then
                Dim nm = cr.MultiPartIdentifier.Identifiers.Last().Value
                For i = 0 To r.Cols.Count - 1
                    If r.Cols(i).RefName IsNot Nothing AndAlso String.Equals(r.Cols(i).RefName, nm, StringComparison.OrdinalIgnoreCase) Then
                        txt = r.Emitted(i)
                        Exit For
                    End If
                Next
                If txt Is Nothing Then
                    ' SQL Server also matches the column an output was made from (SELECT a.X AS Y ... ORDER BY X).
                    For i = 0 To r.SrcNames.Count - 1
                        If r.SrcNames(i) IsNot Nothing AndAlso String.Equals(r.SrcNames(i), nm, StringComparison.OrdinalIgnoreCase) AndAlso r.Emitted(i) IsNot Nothing Then
                            txt = r.Emitted(i)
                            Exit For
                        End If
                    Next
                End If
                If txt Is Nothing Then txt = PgIdent(nm)
            Else
                txt = Typed(GenScalar(el.Expression, New Scope(Nothing)))
            End If
            parts.Add(txt & SortSuffix(el.SortOrder))
        Next
        Return String.Join(", ", parts)
    End Function

    Private Shared Function SortSuffix(o As SortOrder) As String
        If o = SortOrder.Descending Then Return " DESC NULLS LAST"
        Return " NULLS FIRST"
    End Function

    Private Class AggFinder
        Inherits TSqlFragmentVisitor
        Public Found As Boolean
        Public Overrides Sub ExplicitVisit(node As ScalarSubquery)
        End Sub
        Public Overrides Sub Visit(node As FunctionCall)
            If node.OverClause Is Nothing Then
                Select Case node.FunctionName.Value.ToUpperInvariant()
                    Case "COUNT", "COUNT_BIG", "SUM", "MAX", "MIN", "AVG", "STRING_AGG"
                        Found = True
                End Select
            End If
        End Sub
    End Class

    Private Function GenSpec(q As QuerySpecification, outer As Scope, isTop As Boolean, targetTypes As List(Of SqlTy)) As QResult
        Dim sc As New Scope(outer)
        Dim lk As New LockInfo With {.Spec = q}
        Dim agg As New AggFinder()
        For Each el In q.SelectElements
            el.Accept(agg)
        Next
        lk.Grouped = q.GroupByClause IsNot Nothing OrElse q.UniqueRowFilter = UniqueRowFilter.Distinct OrElse agg.Found
        Dim fromParts As New List(Of String)
        If q.FromClause IsNot Nothing Then
            For Each tr In q.FromClause.TableReferences
                fromParts.Add(GenTableRef(tr, sc, lk))
            Next
        End If

        Dim xmlPath = False
        If q.ForClause IsNot Nothing Then
            Dim xf = TryCast(q.ForClause, XmlForClause)
            If xf IsNot Nothing AndAlso xf.Options.Count = 1 AndAlso xf.Options(0).OptionKind = XmlForClauseOptions.Path AndAlso
               (xf.Options(0).Value Is Nothing OrElse xf.Options(0).Value.Value = "") Then
                xmlPath = True
            Else
                ' Any FOR clause other than FOR XML PATH('') with no further option (RAW, AUTO,
                ' TYPE, a row name) is refused, though SQL Server accepts them.
                Throw New TranslationException("Unsupported FOR clause.")
            End If
        End If

        Dim r As New QResult()
        Dim items As New List(Of String)
        Dim aliasMap As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim idx = 0
        For Each el In q.SelectElements
            If TypeOf el Is SelectStarExpression Then
                Dim st = DirectCast(el, SelectStarExpression)
                Dim srcs As IEnumerable(Of Source)
                If st.Qualifier IsNot Nothing Then
                    Dim qual = st.Qualifier.Identifiers.Last().Value
                    Dim s = sc.FindSource(qual)
                    srcs = If(s Is Nothing, New Source() {New Source With {.AliasName = qual}}, New Source() {s})
                    items.Add(PgIdent(qual) & ".*")
                Else
                    srcs = sc.Sources.ToList()
                    items.Add("*")
                End If
                For Each s In srcs
                    If s.Cols Is Nothing Then
                        r.NamesUnknown = True
                    Else
                        For Each c In s.Cols
                            r.Cols.Add(New ColInfo(c.Name, c.RefName, c.Ty))
                            r.Emitted.Add(If(c.RefName Is Nothing, Nothing, PgIdent(c.RefName)))
                            r.SrcNames.Add(c.RefName)
                            idx += 1
                        Next
                    End If
                Next
            ElseIf TypeOf el Is SelectScalarExpression Then
                Dim ss = DirectCast(el, SelectScalarExpression)
                Dim ex = GenScalar(ss.Expression, sc)
                Dim aliasName = If(ss.ColumnName Is Nothing, Nothing, ss.ColumnName.Value)
                Dim sqlItem As String
                If targetTypes IsNot Nothing AndAlso idx < targetTypes.Count Then
                    sqlItem = Conform(ex, targetTypes(idx))
                Else
                    sqlItem = Typed(ex)
                End If
                Dim ty = EffTy(ex)
                If targetTypes IsNot Nothing AndAlso idx < targetTypes.Count AndAlso targetTypes(idx).Fam <> TFam.Unknown Then ty = targetTypes(idx)
                r.SrcNames.Add(ex.Name)
                If xmlPath Then
                    items.Add(sqlItem)
                    r.Cols.Add(New ColInfo("", Nothing, SqlTy.Text))
                    r.Emitted.Add(Nothing)
                ElseIf aliasName IsNot Nothing Then
                    Dim em = If(isTop, QuoteIdent(aliasName), PgIdent(aliasName))
                    items.Add(sqlItem & " AS " & em)
                    aliasMap(aliasName) = em
                    r.Cols.Add(New ColInfo(aliasName, aliasName.ToLowerInvariant(), ty))
                    r.Emitted.Add(em)
                ElseIf ex.Name IsNot Nothing Then
                    If sqlItem <> ex.Sql Then
                        Dim em = If(isTop, QuoteIdent(ex.Name), PgIdent(ex.Name))
                        items.Add(sqlItem & " AS " & em)
                        r.Emitted.Add(em)
                    Else
                        items.Add(sqlItem)
                        r.Emitted.Add(PgIdent(ex.Name))
                    End If
                    r.Cols.Add(New ColInfo(ex.Name, ex.Name.ToLowerInvariant(), ty))
                Else
                    items.Add(sqlItem)
                    r.Cols.Add(New ColInfo("", Nothing, ty))
                    r.Emitted.Add(Nothing)
                End If
                idx += 1
            Else
                Throw New TranslationException("Unsupported select element: " & el.GetType().Name)
            End If
        Next

        Dim sb As New StringBuilder("SELECT ")
        If q.UniqueRowFilter = UniqueRowFilter.Distinct Then sb.Append("DISTINCT ")

        Dim orderSql As String = Nothing
        If q.OrderByClause IsNot Nothing Then
            Dim parts As New List(Of String)
            For Each el In q.OrderByClause.OrderByElements
                Dim txt As String = Nothing
                Dim cr = TryCast(el.Expression, ColumnReferenceExpression)
                If cr IsNot Nothing AndAlso cr.MultiPartIdentifier IsNot Nothing AndAlso cr.MultiPartIdentifier.Count = 1 Then
                    aliasMap.TryGetValue(cr.MultiPartIdentifier.Identifiers(0).Value, txt)
                End If
                If txt Is Nothing Then txt = Typed(GenScalar(el.Expression, sc))
                parts.Add(txt & SortSuffix(el.SortOrder))
            Next
            orderSql = String.Join(", ", parts)
        End If

        If xmlPath Then
            If items.Count <> 1 Then Throw New TranslationException("FOR XML PATH('') needs one column.")
            ' FOR XML PATH('') becomes a plain string_agg of the column's text, so characters such
            ' as & and < come out unchanged and a named column gives no element tags, while SQL
            ' Server writes entities such as &amp; and &lt; and wraps a named column in its
            ' element.
            sb.Append("string_agg(CAST(" & items(0) & " AS text), ''" & If(orderSql Is Nothing, "", " ORDER BY " & orderSql) & ")")
            orderSql = Nothing
        Else
            sb.Append(String.Join(", ", items))
        End If
        If fromParts.Count > 0 Then sb.Append(" FROM ").Append(String.Join(", ", fromParts))
        If q.WhereClause IsNot Nothing Then sb.Append(" WHERE ").Append(GenBool(q.WhereClause.SearchCondition, sc))
        If q.GroupByClause IsNot Nothing Then
            Dim g As New List(Of String)
            For Each gs In q.GroupByClause.GroupingSpecifications
                Dim egs = TryCast(gs, ExpressionGroupingSpecification)
                If egs Is Nothing Then Throw New TranslationException("Unsupported GROUP BY.")
                g.Add(Typed(GenScalar(egs.Expression, sc)))
            Next
            sb.Append(" GROUP BY ").Append(String.Join(", ", g))
        End If
        If q.HavingClause IsNot Nothing Then sb.Append(" HAVING ").Append(GenBool(q.HavingClause.SearchCondition, sc))
        If orderSql IsNot Nothing Then
            sb.Append(" ORDER BY ").Append(orderSql)
            r.NeedsParens = True
        End If
        If q.TopRowFilter IsNot Nothing Then
            ' TOP PERCENT and TOP WITH TIES are refused here, though SQL Server accepts both.
            If q.TopRowFilter.Percent OrElse q.TopRowFilter.WithTies Then Throw New TranslationException("TOP PERCENT / WITH TIES is not supported.")
            Dim t = GenScalar(q.TopRowFilter.Expression, sc)
            sb.Append(" LIMIT ").Append(If(t.Kind = ExKind.Param, "CAST(" & t.Sql & " AS bigint)", t.Sql))
            r.NeedsParens = True
        End If
        If lk.ForUpdate.Count > 0 Then
            sb.Append(" FOR UPDATE OF ").Append(String.Join(", ", lk.ForUpdate))
            If lk.NoWait Then sb.Append(" NOWAIT")
            r.NeedsParens = True
        End If
        r.Sql = sb.ToString()
        Return r
    End Function

    ''' <summary>Generates a FROM item and registers its names in sc.</summary>
    Private Function GenTableRef(tr As TableReference, sc As Scope, lk As LockInfo) As String
        Select Case True
            Case TypeOf tr Is NamedTableReference
                Dim nt = DirectCast(tr, NamedTableReference)
                Dim name = nt.SchemaObject.BaseIdentifier.Value
                Dim aliasName = If(nt.Alias Is Nothing, Nothing, nt.Alias.Value)
                Dim src = MakeSource(name, aliasName, sc)
                Dim sql = PgIdent(name) & If(aliasName Is Nothing, "", " AS " & PgIdent(aliasName))
                If nt.TableHints IsNot Nothing AndAlso nt.TableHints.Count > 0 AndAlso lk IsNot Nothing Then
                    sql = ApplyHints(nt, src, sql, sc, lk)
                End If
                sc.Sources.Add(src)
                Return sql
            Case TypeOf tr Is QueryDerivedTable
                Dim dt = DirectCast(tr, QueryDerivedTable)
                Dim q = GenQuery(dt.QueryExpression, sc.Parent, False, Nothing)
                Dim aliasName = dt.Alias.Value
                Dim cols = q.Cols
                Dim colList = ""
                If dt.Columns IsNot Nothing AndAlso dt.Columns.Count > 0 Then
                    cols = New List(Of ColInfo)
                    For i = 0 To dt.Columns.Count - 1
                        cols.Add(New ColInfo(dt.Columns(i).Value, dt.Columns(i).Value.ToLowerInvariant(), If(i < q.Cols.Count, q.Cols(i).Ty, SqlTy.Unknown)))
                    Next
                    colList = "(" & String.Join(", ", dt.Columns.Select(Function(c) PgIdent(c.Value))) & ")"
                End If
                sc.Sources.Add(New Source With {.AliasName = aliasName.ToLowerInvariant(), .Cols = If(q.NamesUnknown, Nothing, cols)})
                Return "(" & q.Sql & ") AS " & PgIdent(aliasName) & colList
            Case TypeOf tr Is QualifiedJoin
                Dim j = DirectCast(tr, QualifiedJoin)
                Dim l = GenTableRef(j.FirstTableReference, sc, lk)
                Dim rr = GenTableRef(j.SecondTableReference, sc, lk)
                Dim jt As String
                Select Case j.QualifiedJoinType
                    Case QualifiedJoinType.Inner : jt = "INNER JOIN"
                    Case QualifiedJoinType.LeftOuter : jt = "LEFT JOIN"
                    Case QualifiedJoinType.RightOuter : jt = "RIGHT JOIN"
                    Case Else : jt = "FULL JOIN"
                End Select
                Return l & " " & jt & " " & rr & " ON " & GenBool(j.SearchCondition, sc)
            Case TypeOf tr Is UnqualifiedJoin
                Dim j = DirectCast(tr, UnqualifiedJoin)
                ' CROSS APPLY and OUTER APPLY, which SQL Server allows, are refused here.
                If j.UnqualifiedJoinType <> UnqualifiedJoinType.CrossJoin Then Throw New TranslationException("APPLY is not supported.")
                Dim l = GenTableRef(j.FirstTableReference, sc, lk)
                Dim rr = GenTableRef(j.SecondTableReference, sc, lk)
                Return l & " CROSS JOIN " & rr
            Case TypeOf tr Is JoinParenthesisTableReference
                Return "(" & GenTableRef(DirectCast(tr, JoinParenthesisTableReference).Join, sc, lk) & ")"
            Case Else
                Throw New TranslationException("Unsupported FROM item: " & tr.GetType().Name)
        End Select
    End Function

    Private Function MakeSource(name As String, aliasName As String, sc As Scope) As Source
        Dim src As New Source With {.AliasName = If(aliasName, name).ToLowerInvariant()}
        Dim cte = sc.FindCte(name)
        If cte IsNot Nothing Then
            src.Cols = cte
        Else
            src.Table = name.ToLowerInvariant()
            Dim t As CatTable = Nothing
            If Cat.Tables.TryGetValue(name, t) Then src.Cols = t.Cols
        End If
        Return src
    End Function

    Private Function ApplyHints(nt As NamedTableReference, src As Source, sql As String, sc As Scope, lk As LockInfo) As String
        ' Only TABLOCKX, TABLOCK with HOLDLOCK or SERIALIZABLE, UPDLOCK and XLOCK take locks here;
        ' NOLOCK, READPAST, ROWLOCK, HOLDLOCK alone and the other hints change nothing, whereas
        ' SQL Server honours them, reading uncommitted rows under NOLOCK and skipping locked rows
        ' under READPAST.
        Dim kinds = nt.TableHints.Select(Function(h) h.HintKind).ToList()
        Dim noWait = kinds.Contains(TableHintKind.NoWait)
        Dim tbl = PgIdent(nt.SchemaObject.BaseIdentifier.Value)
        If kinds.Contains(TableHintKind.TabLockX) Then
            ' LOCK TABLE holds its lock until the transaction ends, and PostgreSQL refuses it
            ' outside a transaction block; SQL Server takes the TABLOCKX lock in autocommit mode
            ' too and releases it when the statement ends.
            _pre.Add(Stmt("LOCK TABLE " & tbl & " IN ACCESS EXCLUSIVE MODE" & If(noWait, " NOWAIT", ""), "OTHER"))
        ElseIf kinds.Contains(TableHintKind.TabLock) AndAlso (kinds.Contains(TableHintKind.HoldLock) OrElse kinds.Contains(TableHintKind.Serializable)) Then
            _pre.Add(Stmt("LOCK TABLE " & tbl & " IN SHARE MODE" & If(noWait, " NOWAIT", ""), "OTHER"))
        ElseIf kinds.Contains(TableHintKind.UpdLock) OrElse kinds.Contains(TableHintKind.XLock) Then
            If lk.Grouped Then
                ' FOR UPDATE is not allowed with GROUP BY / aggregates: lock the rows in a derived table.
                Dim inner = "SELECT * FROM " & tbl
                Dim q = lk.Spec
                If q.WhereClause IsNot Nothing AndAlso q.FromClause.TableReferences.Count = 1 AndAlso q.FromClause.TableReferences(0) Is nt Then
                    Dim tmp As New Scope(sc.Parent)
                    tmp.Sources.Add(New Source With {.AliasName = src.AliasName, .Table = src.Table, .Cols = src.Cols})
                    inner = "SELECT * FROM " & tbl & If(src.AliasName <> tbl, " AS " & PgIdent(src.AliasName), "") & " WHERE " & GenBool(q.WhereClause.SearchCondition, tmp)
                End If
                Return "(" & inner & " FOR UPDATE" & If(noWait, " NOWAIT", "") & ") AS " & PgIdent(src.AliasName)
            End If
            lk.ForUpdate.Add(PgIdent(src.AliasName))
            If noWait Then lk.NoWait = True
        End If
        Return sql
    End Function

    ' ---------------------------------------------------------------- INSERT / UPDATE / DELETE / MERGE

    Private Function TargetName(t As TableReference) As NamedTableReference
        Dim nt = TryCast(t, NamedTableReference)
        If nt Is Nothing Then Throw New TranslationException("Unsupported DML target: " & t.GetType().Name)
        Return nt
    End Function

    Private Function ColType(table As String, col As String) As SqlTy
        Dim t As CatTable = Nothing
        If table IsNot Nothing AndAlso Cat.Tables.TryGetValue(table, t) Then
            Dim c = t.Find(col)
            If c IsNot Nothing Then Return c.Ty
        End If
        Return SqlTy.Unknown
    End Function

    Private Function GenInsert(st As InsertStatement) As TranslatedStatement
        Dim spec = st.InsertSpecification
        ' OUTPUT clauses, UPDATE TOP, DELETE TOP and MERGE's WHEN NOT MATCHED BY SOURCE are
        ' refused in this and the following statements, though SQL Server accepts them.
        If spec.OutputClause IsNot Nothing OrElse spec.OutputIntoClause IsNot Nothing Then Throw New TranslationException("OUTPUT is not supported.")
        Dim sc As New Scope(Nothing)
        Dim withSql = GenCtes(st.WithCtesAndXmlNamespaces, sc)
        Dim nt = TargetName(spec.Target)
        Dim table = nt.SchemaObject.BaseIdentifier.Value
        Dim colNames As New List(Of String)
        If spec.Columns IsNot Nothing AndAlso spec.Columns.Count > 0 Then
            For Each c In spec.Columns
                colNames.Add(c.MultiPartIdentifier.Identifiers.Last().Value)
            Next
        Else
            Dim t As CatTable = Nothing
            If Cat.Tables.TryGetValue(table, t) Then colNames.AddRange(t.Cols.Select(Function(c) c.RefName))
        End If
        Dim types = colNames.Select(Function(c) ColType(table, c)).ToList()
        Dim sb As New StringBuilder(withSql)
        sb.Append("INSERT INTO ").Append(PgIdent(table))
        If spec.Columns IsNot Nothing AndAlso spec.Columns.Count > 0 Then
            sb.Append(" (").Append(String.Join(", ", colNames.Select(Function(c) PgIdent(c)))).Append(")")
        End If
        Select Case True
            Case TypeOf spec.InsertSource Is ValuesInsertSource
                Dim vs = DirectCast(spec.InsertSource, ValuesInsertSource)
                If vs.IsDefaultValues Then
                    sb.Append(" DEFAULT VALUES")
                Else
                    Dim rows As New List(Of String)
                    For Each rv In vs.RowValues
                        Dim vals As New List(Of String)
                        For i = 0 To rv.ColumnValues.Count - 1
                            Dim ex = GenScalar(rv.ColumnValues(i), sc)
                            vals.Add(AssignSql(ex, If(i < types.Count, types(i), SqlTy.Unknown)))
                        Next
                        rows.Add("(" & String.Join(", ", vals) & ")")
                    Next
                    sb.Append(" VALUES ").Append(String.Join(", ", rows))
                End If
            Case TypeOf spec.InsertSource Is SelectInsertSource
                Dim q = GenQuery(DirectCast(spec.InsertSource, SelectInsertSource).Select, sc, False, types)
                sb.Append(" ").Append(q.Sql)
            Case Else
                Throw New TranslationException("Unsupported INSERT source.")
        End Select
        Return Stmt(sb.ToString(), "INSERT")
    End Function

    ''' <summary>Finds the FROM item an UPDATE/DELETE target names (alias first, then the only item of that table).</summary>
    Private Shared Function MatchTarget(name As String, sc As Scope) As Source
        For Each s In sc.Sources
            If String.Equals(s.AliasName, name, StringComparison.OrdinalIgnoreCase) Then Return s
        Next
        Dim hits = sc.Sources.Where(Function(s) s.Table IsNot Nothing AndAlso String.Equals(s.Table, name, StringComparison.OrdinalIgnoreCase)).ToList()
        If hits.Count = 1 Then Return hits(0)
        Return Nothing
    End Function

    Private Function GenSetClauses(sets As IList(Of SetClause), table As String, sc As Scope) As String
        Dim parts As New List(Of String)
        For Each s In sets
            Dim a = TryCast(s, AssignmentSetClause)
            If a Is Nothing OrElse a.Column Is Nothing Then Throw New TranslationException("Unsupported SET clause.")
            Dim col = a.Column.MultiPartIdentifier.Identifiers.Last().Value
            Dim ty = ColType(table, col)
            Dim ex = GenScalar(a.NewValue, sc)
            Dim v As String
            Select Case a.AssignmentKind
                Case AssignmentKind.Equals
                    v = AssignSql(ex, ty)
                Case AssignmentKind.AddEquals
                    v = PgIdent(col) & " + " & Typed(ex)
                Case AssignmentKind.SubtractEquals
                    v = PgIdent(col) & " - " & Typed(ex)
                Case Else
                    Throw New TranslationException("Unsupported SET operator.")
            End Select
            parts.Add(PgIdent(col) & " = " & v)
        Next
        Return String.Join(", ", parts)
    End Function

    Private Function GenUpdate(st As UpdateStatement) As TranslatedStatement
        Dim spec = st.UpdateSpecification
        If spec.OutputClause IsNot Nothing OrElse spec.OutputIntoClause IsNot Nothing Then Throw New TranslationException("OUTPUT is not supported.")
        If spec.TopRowFilter IsNot Nothing Then Throw New TranslationException("UPDATE TOP is not supported.")
        Dim cteScope As New Scope(Nothing)
        Dim withSql = GenCtes(st.WithCtesAndXmlNamespaces, cteScope)
        Dim nt = TargetName(spec.Target)
        Dim name = nt.SchemaObject.BaseIdentifier.Value
        Dim sc As New Scope(cteScope)
        Dim sb As New StringBuilder(withSql)
        If spec.FromClause Is Nothing Then
            sc.Sources.Add(MakeSource(name, Nothing, sc))
            sb.Append("UPDATE ").Append(PgIdent(name)).Append(" SET ").Append(GenSetClauses(spec.SetClauses, name, sc))
            If spec.WhereClause IsNot Nothing Then sb.Append(" WHERE ").Append(GenBool(spec.WhereClause.SearchCondition, sc))
            Return Stmt(sb.ToString(), "UPDATE")
        End If
        Dim trs = spec.FromClause.TableReferences
        If trs.Count = 1 AndAlso TypeOf trs(0) Is NamedTableReference Then
            Dim only = DirectCast(trs(0), NamedTableReference)
            Dim onlyName = only.SchemaObject.BaseIdentifier.Value
            Dim onlyAlias = If(only.Alias Is Nothing, Nothing, only.Alias.Value)
            If String.Equals(If(onlyAlias, onlyName), name, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(onlyName, name, StringComparison.OrdinalIgnoreCase) Then
                sc.Sources.Add(MakeSource(onlyName, onlyAlias, sc))
                sb.Append("UPDATE ").Append(PgIdent(onlyName)).Append(If(onlyAlias Is Nothing, "", " AS " & PgIdent(onlyAlias)))
                sb.Append(" SET ").Append(GenSetClauses(spec.SetClauses, onlyName, sc))
                If spec.WhereClause IsNot Nothing Then sb.Append(" WHERE ").Append(GenBool(spec.WhereClause.SearchCondition, sc))
                Return Stmt(sb.ToString(), "UPDATE")
            End If
        End If
        ' General form: UPDATE t AS _t SET .. FROM <items> WHERE _t.ctid = x.ctid AND ..
        _qualifyAll = True
        Dim parts As New List(Of String)
        For Each tr In trs
            parts.Add(GenTableRef(tr, sc, Nothing))
        Next
        Dim m = MatchTarget(name, sc)
        Dim table = If(m Is Nothing, name, m.Table)
        If table Is Nothing Then Throw New TranslationException("UPDATE of a derived table is not supported.")
        sb.Append("UPDATE ").Append(PgIdent(table)).Append(If(m Is Nothing, "", " AS _t"))
        If m Is Nothing Then sc.Sources.Add(MakeSource(name, Nothing, sc))
        sb.Append(" SET ").Append(GenSetClauses(spec.SetClauses, table, sc))
        sb.Append(" FROM ").Append(String.Join(", ", parts))
        Dim conds As New List(Of String)
        If m IsNot Nothing Then conds.Add("_t.ctid = " & PgIdent(m.AliasName) & ".ctid")
        If spec.WhereClause IsNot Nothing Then conds.Add("(" & GenBool(spec.WhereClause.SearchCondition, sc) & ")")
        If conds.Count > 0 Then sb.Append(" WHERE ").Append(String.Join(" AND ", conds))
        Return Stmt(sb.ToString(), "UPDATE")
    End Function

    Private Function GenDelete(st As DeleteStatement) As TranslatedStatement
        Dim spec = st.DeleteSpecification
        If spec.OutputClause IsNot Nothing OrElse spec.OutputIntoClause IsNot Nothing Then Throw New TranslationException("OUTPUT is not supported.")
        If spec.TopRowFilter IsNot Nothing Then Throw New TranslationException("DELETE TOP is not supported.")
        Dim cteScope As New Scope(Nothing)
        Dim withSql = GenCtes(st.WithCtesAndXmlNamespaces, cteScope)
        Dim nt = TargetName(spec.Target)
        Dim name = nt.SchemaObject.BaseIdentifier.Value
        Dim sc As New Scope(cteScope)
        Dim sb As New StringBuilder(withSql)
        If spec.FromClause Is Nothing Then
            sc.Sources.Add(MakeSource(name, Nothing, sc))
            sb.Append("DELETE FROM ").Append(PgIdent(name))
            If spec.WhereClause IsNot Nothing Then sb.Append(" WHERE ").Append(GenBool(spec.WhereClause.SearchCondition, sc))
            Return Stmt(sb.ToString(), "DELETE")
        End If
        Dim trs = spec.FromClause.TableReferences
        If trs.Count = 1 AndAlso TypeOf trs(0) Is NamedTableReference Then
            Dim only = DirectCast(trs(0), NamedTableReference)
            Dim onlyName = only.SchemaObject.BaseIdentifier.Value
            Dim onlyAlias = If(only.Alias Is Nothing, Nothing, only.Alias.Value)
            If String.Equals(If(onlyAlias, onlyName), name, StringComparison.OrdinalIgnoreCase) OrElse String.Equals(onlyName, name, StringComparison.OrdinalIgnoreCase) Then
                sc.Sources.Add(MakeSource(onlyName, onlyAlias, sc))
                sb.Append("DELETE FROM ").Append(PgIdent(onlyName)).Append(If(onlyAlias Is Nothing, "", " AS " & PgIdent(onlyAlias)))
                If spec.WhereClause IsNot Nothing Then sb.Append(" WHERE ").Append(GenBool(spec.WhereClause.SearchCondition, sc))
                Return Stmt(sb.ToString(), "DELETE")
            End If
        End If
        _qualifyAll = True
        Dim parts As New List(Of String)
        For Each tr In trs
            parts.Add(GenTableRef(tr, sc, Nothing))
        Next
        Dim m = MatchTarget(name, sc)
        Dim table = If(m Is Nothing, name, m.Table)
        If table Is Nothing Then Throw New TranslationException("DELETE of a derived table is not supported.")
        If m Is Nothing Then sc.Sources.Add(MakeSource(name, Nothing, sc))
        sb.Append("DELETE FROM ").Append(PgIdent(table)).Append(If(m Is Nothing, "", " AS _t"))
        sb.Append(" USING ").Append(String.Join(", ", parts))
        Dim conds As New List(Of String)
        If m IsNot Nothing Then conds.Add("_t.ctid = " & PgIdent(m.AliasName) & ".ctid")
        If spec.WhereClause IsNot Nothing Then conds.Add("(" & GenBool(spec.WhereClause.SearchCondition, sc) & ")")
        If conds.Count > 0 Then sb.Append(" WHERE ").Append(String.Join(" AND ", conds))
        Return Stmt(sb.ToString(), "DELETE")
    End Function

    Private Function GenMerge(st As MergeStatement) As TranslatedStatement
        Dim spec = st.MergeSpecification
        If spec.OutputClause IsNot Nothing OrElse spec.OutputIntoClause IsNot Nothing Then Throw New TranslationException("OUTPUT is not supported.")
        Dim cteScope As New Scope(Nothing)
        Dim withSql = GenCtes(st.WithCtesAndXmlNamespaces, cteScope)
        Dim nt = TargetName(spec.Target)
        Dim table = nt.SchemaObject.BaseIdentifier.Value
        Dim aliasName = If(spec.TableAlias IsNot Nothing, spec.TableAlias.Value, If(nt.Alias Is Nothing, Nothing, nt.Alias.Value))
        Dim sc As New Scope(cteScope)
        sc.Sources.Add(MakeSource(table, aliasName, sc))
        _qualifyAll = True
        Dim sb As New StringBuilder(withSql)
        sb.Append("MERGE INTO ").Append(PgIdent(table)).Append(If(aliasName Is Nothing, "", " AS " & PgIdent(aliasName)))
        sb.Append(" USING ").Append(GenTableRef(spec.TableReference, sc, Nothing))
        sb.Append(" ON ").Append(GenBool(spec.SearchCondition, sc))
        Dim types = Function(cols As IList(Of ColumnReferenceExpression)) cols.Select(Function(c) ColType(table, c.MultiPartIdentifier.Identifiers.Last().Value)).ToList()
        For Each ac In spec.ActionClauses
            Select Case ac.Condition
                Case MergeCondition.Matched
                    sb.Append(" WHEN MATCHED")
                Case MergeCondition.NotMatched, MergeCondition.NotMatchedByTarget
                    sb.Append(" WHEN NOT MATCHED")
                Case Else
                    Throw New TranslationException("WHEN NOT MATCHED BY SOURCE is not supported.")
            End Select
            If ac.SearchCondition IsNot Nothing Then sb.Append(" AND ").Append(GenBool(ac.SearchCondition, sc))
            sb.Append(" THEN ")
            Select Case True
                Case TypeOf ac.Action Is UpdateMergeAction
                    sb.Append("UPDATE SET ").Append(GenSetClauses(DirectCast(ac.Action, UpdateMergeAction).SetClauses, table, sc))
                Case TypeOf ac.Action Is DeleteMergeAction
                    sb.Append("DELETE")
                Case TypeOf ac.Action Is InsertMergeAction
                    Dim ia = DirectCast(ac.Action, InsertMergeAction)
                    Dim tys = types(ia.Columns)
                    sb.Append("INSERT (").Append(String.Join(", ", ia.Columns.Select(Function(c) PgIdent(c.MultiPartIdentifier.Identifiers.Last().Value)))).Append(")")
                    Dim rv = ia.Source.RowValues(0)
                    Dim vals As New List(Of String)
                    For i = 0 To rv.ColumnValues.Count - 1
                        vals.Add(AssignSql(GenScalar(rv.ColumnValues(i), sc), If(i < tys.Count, tys(i), SqlTy.Unknown)))
                    Next
                    sb.Append(" VALUES (").Append(String.Join(", ", vals)).Append(")")
                Case Else
                    Throw New TranslationException("Unsupported MERGE action.")
            End Select
        Next
        Return Stmt(sb.ToString(), "MERGE")
    End Function

    ' ---------------------------------------------------------------- DDL

    ''' <summary>PostgreSQL type of a T-SQL data type (forCast: CAST/CONVERT defaults, e.g. VARCHAR = varchar(30)).</summary>
    Friend Shared Function MapType(dt As DataTypeReference, forCast As Boolean) As SqlTy
        Dim sdt = TryCast(dt, SqlDataTypeReference)
        Dim ps = If(TryCast(dt, ParameterizedDataTypeReference)?.Parameters, New List(Of Literal)())
        Dim p0 As String = If(ps.Count > 0, ps(0).Value, Nothing)
        Dim isMax = ps.Count > 0 AndAlso TypeOf ps(0) Is MaxLiteral
        Dim opt As SqlDataTypeOption
        If sdt IsNot Nothing Then
            opt = sdt.SqlDataTypeOption
        Else
            Select Case dt.Name.BaseIdentifier.Value.ToUpperInvariant()
                Case "INTEGER" : opt = SqlDataTypeOption.Int
                Case "SYSNAME" : Return New SqlTy(TFam.Text, "varchar(128)")
                Case Else : Throw New TranslationException("Unsupported data type: " & dt.Name.BaseIdentifier.Value)
            End Select
        End If
        Dim defLen = If(forCast, "30", "1")
        Select Case opt
            Case SqlDataTypeOption.Int : Return SqlTy.Int4
            ' TINYINT becomes smallint with no range check, so values below 0 or above 255, which
            ' SQL Server refuses, are stored here.
            Case SqlDataTypeOption.SmallInt, SqlDataTypeOption.TinyInt : Return SqlTy.SmallInt
            Case SqlDataTypeOption.BigInt : Return SqlTy.BigInt
            Case SqlDataTypeOption.Bit : Return SqlTy.Bool
            Case SqlDataTypeOption.Decimal, SqlDataTypeOption.Numeric
                Dim prec = If(p0, "18")
                Dim scale = If(ps.Count > 1, ps(1).Value, "0")
                Return New SqlTy(TFam.Numeric, "numeric(" & prec & "," & scale & ")")
            Case SqlDataTypeOption.Money : Return New SqlTy(TFam.Numeric, "numeric(19,4)")
            Case SqlDataTypeOption.SmallMoney : Return New SqlTy(TFam.Numeric, "numeric(10,4)")
            Case SqlDataTypeOption.Float
                If p0 IsNot Nothing AndAlso CInt(p0) <= 24 Then Return New SqlTy(TFam.Float, "real")
                Return SqlTy.Float
            Case SqlDataTypeOption.Real : Return New SqlTy(TFam.Float, "real")
            Case SqlDataTypeOption.DateTime : Return SqlTy.Ts3
            ' timestamp(0) keeps seconds, while SQL Server rounds a smalldatetime to the minute.
            Case SqlDataTypeOption.SmallDateTime : Return New SqlTy(TFam.Timestamp, "timestamp(0)")
            Case SqlDataTypeOption.DateTime2
                Dim n = If(p0 Is Nothing, 7, CInt(p0))
                ' datetime2 and time keep at most 6 fractional digits here, PostgreSQL's limit,
                ' while SQL Server keeps 7, so datetime2 and datetime2(7) lose their last digit.
                Return New SqlTy(TFam.Timestamp, "timestamp(" & Math.Min(n, 6).ToString() & ")")
            Case SqlDataTypeOption.Date : Return SqlTy.DateTy
            Case SqlDataTypeOption.Time : Return New SqlTy(TFam.Unknown, "time(" & Math.Min(If(p0 Is Nothing, 7, CInt(p0)), 6).ToString() & ")")
            ' timestamptz keeps the instant but not the offset it was given, while SQL Server's
            ' datetimeoffset keeps the offset.
            Case SqlDataTypeOption.DateTimeOffset : Return New SqlTy(TFam.Timestamp, "timestamptz")
            Case SqlDataTypeOption.Char, SqlDataTypeOption.NChar
                Return New SqlTy(TFam.Text, "char(" & If(p0, defLen) & ")")
            Case SqlDataTypeOption.VarChar, SqlDataTypeOption.NVarChar
                If isMax Then Return New SqlTy(TFam.Text, "text")
                ' PostgreSQL's varchar(n) counts characters, while SQL Server's varchar(n) counts
                ' bytes of the collation's code page, so text with double-byte characters can fit
                ' here that would be too long for SQL Server.
                Return New SqlTy(TFam.Text, "varchar(" & If(p0, defLen) & ")")
            Case SqlDataTypeOption.Text, SqlDataTypeOption.NText : Return New SqlTy(TFam.Text, "text")
            Case SqlDataTypeOption.UniqueIdentifier : Return New SqlTy(TFam.Unknown, "uuid")
            ' bytea has no length, so BINARY(n) is not padded to n bytes and VARBINARY(n) is not
            ' limited to n bytes, unlike SQL Server.
            Case SqlDataTypeOption.Binary, SqlDataTypeOption.VarBinary, SqlDataTypeOption.Image : Return New SqlTy(TFam.Unknown, "bytea")
            Case Else
                Throw New TranslationException("Unsupported data type: " & opt.ToString())
        End Select
    End Function

    Private Function ColumnDdl(cd As ColumnDefinition, ByRef ty As SqlTy) As String
        ty = MapType(cd.DataType, False)
        ' Computed columns, which SQL Server allows, are refused here.
        If cd.ComputedColumnExpression IsNot Nothing Then Throw New TranslationException("Computed columns are not supported.")
        Dim sb As New StringBuilder(PgIdent(cd.ColumnIdentifier.Value) & " " & ty.Pg)
        If cd.IdentityOptions IsNot Nothing Then
            ' GENERATED BY DEFAULT accepts an explicit value in any INSERT without moving its
            ' sequence past it, while SQL Server refuses explicit identity values unless
            ' IDENTITY_INSERT is ON and then raises the current identity past the inserted value.
            sb.Append(" GENERATED BY DEFAULT AS IDENTITY")
            If cd.IdentityOptions.IdentitySeed IsNot Nothing Then
                sb.Append(" (START WITH " & NumConst(cd.IdentityOptions.IdentitySeed) & " INCREMENT BY " & NumConst(cd.IdentityOptions.IdentityIncrement) & ")")
            End If
        End If
        If cd.DefaultConstraint IsNot Nothing Then sb.Append(" DEFAULT ").Append(Typed(GenScalar(cd.DefaultConstraint.Expression, New Scope(Nothing))))
        For Each c In cd.Constraints
            sb.Append(" ").Append(ConstraintDdl(c, True))
        Next
        Return sb.ToString()
    End Function

    Private Function ConstraintDdl(c As ConstraintDefinition, columnLevel As Boolean) As String
        Dim named = If(c.ConstraintIdentifier Is Nothing, "", "CONSTRAINT " & PgIdent(c.ConstraintIdentifier.Value) & " ")
        Select Case True
            Case TypeOf c Is NullableConstraintDefinition
                Return If(DirectCast(c, NullableConstraintDefinition).Nullable, "NULL", "NOT NULL")
            Case TypeOf c Is DefaultConstraintDefinition
                Return "DEFAULT " & Typed(GenScalar(DirectCast(c, DefaultConstraintDefinition).Expression, New Scope(Nothing)))
            Case TypeOf c Is UniqueConstraintDefinition
                Dim u = DirectCast(c, UniqueConstraintDefinition)
                Dim kw = If(u.IsPrimaryKey, "PRIMARY KEY", "UNIQUE")
                If columnLevel OrElse u.Columns.Count = 0 Then Return named & kw
                Return named & kw & " (" & String.Join(", ", u.Columns.Select(Function(x) PgIdent(x.Column.MultiPartIdentifier.Identifiers.Last().Value))) & ")"
            Case TypeOf c Is ForeignKeyConstraintDefinition
                Dim f = DirectCast(c, ForeignKeyConstraintDefinition)
                Dim refs = " REFERENCES " & PgIdent(f.ReferenceTableName.BaseIdentifier.Value) &
                    If(f.ReferencedTableColumns.Count > 0, " (" & String.Join(", ", f.ReferencedTableColumns.Select(Function(x) PgIdent(x.Value))) & ")", "")
                If columnLevel Then Return named & refs.TrimStart()
                Return named & "FOREIGN KEY (" & String.Join(", ", f.Columns.Select(Function(x) PgIdent(x.Value))) & ")" & refs
            Case TypeOf c Is CheckConstraintDefinition
                Return named & "CHECK (" & GenBool(DirectCast(c, CheckConstraintDefinition).CheckCondition, New Scope(Nothing)) & ")"
            Case Else
                Throw New TranslationException("Unsupported constraint: " & c.GetType().Name)
        End Select
    End Function

    Private Function GenCreateTable(st As CreateTableStatement) As TranslatedStatement
        DdlSeen = True
        Dim name = st.SchemaObjectName.BaseIdentifier.Value
        Dim t As New CatTable With {.Name = name.ToLowerInvariant()}
        Dim parts As New List(Of String)
        Dim defaults As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each c In st.Definition.TableConstraints
            Dim dc = TryCast(c, DefaultConstraintDefinition)
            If dc IsNot Nothing AndAlso dc.Column IsNot Nothing Then defaults(dc.Column.Value) = ConstraintDdl(dc, True)
        Next
        For Each cd In st.Definition.ColumnDefinitions
            Dim ty As SqlTy = Nothing
            Dim d = ColumnDdl(cd, ty)
            Dim extra As String = Nothing
            If defaults.TryGetValue(cd.ColumnIdentifier.Value, extra) Then d &= " " & extra
            parts.Add(d)
            t.Cols.Add(New ColInfo(cd.ColumnIdentifier.Value.ToUpperInvariant(), cd.ColumnIdentifier.Value.ToLowerInvariant(), SqlTy.FromPg(ty.Pg)))
        Next
        For Each c In st.Definition.TableConstraints
            If TypeOf c Is DefaultConstraintDefinition AndAlso DirectCast(c, DefaultConstraintDefinition).Column IsNot Nothing Then Continue For
            parts.Add(ConstraintDdl(c, False))
        Next
        Cat = Cat.Clone()
        Cat.Tables(name) = t
        Return Stmt("CREATE TABLE " & PgIdent(name) & " (" & String.Join(", ", parts) & ")", "DDL")
    End Function

    Private Function GenAlterTableAdd(st As AlterTableAddTableElementStatement) As TranslatedStatement
        DdlSeen = True
        Dim name = PgIdent(st.SchemaObjectName.BaseIdentifier.Value)
        Dim parts As New List(Of String)
        For Each cd In st.Definition.ColumnDefinitions
            Dim ty As SqlTy = Nothing
            parts.Add("ADD COLUMN " & ColumnDdl(cd, ty))
        Next
        For Each c In st.Definition.TableConstraints
            Dim dc = TryCast(c, DefaultConstraintDefinition)
            If dc IsNot Nothing AndAlso dc.Column IsNot Nothing Then
                parts.Add("ALTER COLUMN " & PgIdent(dc.Column.Value) & " SET " & ConstraintDdl(dc, True))
            Else
                parts.Add("ADD " & ConstraintDdl(c, False))
            End If
        Next
        Return Stmt("ALTER TABLE " & name & " " & String.Join(", ", parts), "DDL")
    End Function

    Private Function GenCreateIndex(st As CreateIndexStatement) As TranslatedStatement
        DdlSeen = True
        Dim cols = st.Columns.Select(Function(c) PgIdent(c.Column.MultiPartIdentifier.Identifiers.Last().Value) & If(c.SortOrder = SortOrder.Descending, " DESC", ""))
        ' CLUSTERED, INCLUDE columns, a WHERE filter and index options are not carried over, so a
        ' filtered unique index becomes unique over the whole table here, while SQL Server checks
        ' it only on the filtered rows.
        Return Stmt("CREATE " & If(st.Unique, "UNIQUE ", "") & "INDEX " & PgIdent(st.Name.Value) & " ON " & PgIdent(st.OnName.BaseIdentifier.Value) &
                    " (" & String.Join(", ", cols) & ")", "DDL")
    End Function

    Private Function NumConst(e As ScalarExpression) As String
        Dim u = TryCast(e, UnaryExpression)
        If u IsNot Nothing AndAlso u.UnaryExpressionType = UnaryExpressionType.Negative Then Return "-" & NumConst(u.Expression)
        Dim p = TryCast(e, ParenthesisExpression)
        If p IsNot Nothing Then Return NumConst(p.Expression)
        Dim l = TryCast(e, Literal)
        If l IsNot Nothing Then Return l.Value
        Throw New TranslationException("A numeric constant is expected.")
    End Function

    Private Function GenCreateSequence(st As CreateSequenceStatement) As TranslatedStatement
        DdlSeen = True
        ' With no START WITH and no MINVALUE, PostgreSQL starts an ascending sequence at 1, while
        ' SQL Server starts it at the lowest value of its type, such as -2147483648 for int.
        Dim sb As New StringBuilder("CREATE SEQUENCE " & PgIdent(st.Name.BaseIdentifier.Value))
        Dim hasStart = False
        Dim minValue As String = Nothing
        For Each o In st.SequenceOptions
            Select Case o.OptionKind
                Case SequenceOptionKind.As
                    Dim ty = MapType(DirectCast(o, DataTypeSequenceOption).DataType, False)
                    ' A sequence declared as decimal or numeric, which SQL Server allows, becomes
                    ' bigint here.
                    If ty.Fam = TFam.Int Then sb.Append(" AS ").Append(ty.Pg) Else sb.Append(" AS bigint")
                Case SequenceOptionKind.Start
                    hasStart = True
                    sb.Append(" START WITH ").Append(NumConst(DirectCast(o, ScalarExpressionSequenceOption).OptionValue))
                Case SequenceOptionKind.Increment
                    sb.Append(" INCREMENT BY ").Append(NumConst(DirectCast(o, ScalarExpressionSequenceOption).OptionValue))
                Case SequenceOptionKind.MinValue
                    If o.NoValue Then
                        sb.Append(" NO MINVALUE")
                    Else
                        minValue = NumConst(DirectCast(o, ScalarExpressionSequenceOption).OptionValue)
                        sb.Append(" MINVALUE ").Append(minValue)
                    End If
                Case SequenceOptionKind.MaxValue
                    If o.NoValue Then sb.Append(" NO MAXVALUE") Else sb.Append(" MAXVALUE ").Append(NumConst(DirectCast(o, ScalarExpressionSequenceOption).OptionValue))
                Case SequenceOptionKind.Cache
                    If Not o.NoValue AndAlso TypeOf o Is ScalarExpressionSequenceOption AndAlso DirectCast(o, ScalarExpressionSequenceOption).OptionValue IsNot Nothing Then
                        sb.Append(" CACHE ").Append(NumConst(DirectCast(o, ScalarExpressionSequenceOption).OptionValue))
                    End If
                Case SequenceOptionKind.Cycle
                    sb.Append(If(o.NoValue, " NO CYCLE", " CYCLE"))
            End Select
        Next
        Return Stmt(sb.ToString(), "DDL")
    End Function
End Class
