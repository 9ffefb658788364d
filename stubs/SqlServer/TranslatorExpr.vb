' SQL Server stand-in (stubs/SqlServer): part of the T-SQL -> PostgreSQL translator.
' Scalar and boolean expressions, built-in functions, implicit conversions, collation.
Option Strict On
Option Infer On

Imports System.Globalization
Imports System.Linq
Imports System.Text
Imports Microsoft.SqlServer.TransactSql.ScriptDom

Friend Enum ExKind
    Normal
    Param       ' @NAME bound as an untyped PG value
    StrLit      ' 'text' (PG: unknown literal)
    NullLit
    NumLit
End Enum

''' <summary>A translated scalar expression.</summary>
Friend NotInheritable Class Ex
    Public Sql As String
    Public Ty As SqlTy
    Public Kind As ExKind
    ''' <summary>Result name when used unaliased in a select list (a column reference), else Nothing.</summary>
    Public Name As String

    Public Sub New(sql As String, ty As SqlTy, Optional kind As ExKind = ExKind.Normal)
        Me.Sql = sql
        Me.Ty = ty
        Me.Kind = kind
    End Sub

    Public ReadOnly Property IsWeak As Boolean
        Get
            Return Kind = ExKind.Param OrElse Kind = ExKind.StrLit OrElse Kind = ExKind.NullLit
        End Get
    End Property
End Class

Partial Friend NotInheritable Class TGen

    Private Shared ReadOnly Reserved As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
        "all", "analyse", "analyze", "and", "any", "array", "as", "asc", "asymmetric", "both", "case", "cast", "check",
        "collate", "column", "constraint", "create", "current_catalog", "current_date", "current_role", "current_time",
        "current_timestamp", "current_user", "default", "deferrable", "desc", "distinct", "do", "else", "end", "except",
        "false", "fetch", "for", "foreign", "from", "grant", "group", "having", "in", "initially", "intersect", "into",
        "lateral", "leading", "limit", "localtime", "localtimestamp", "not", "null", "offset", "on", "only", "or", "order",
        "placing", "primary", "references", "returning", "select", "session_user", "some", "symmetric", "table", "then",
        "to", "trailing", "true", "union", "unique", "user", "using", "variadic", "when", "where", "window", "with",
        "authorization", "binary", "collation", "concurrently", "cross", "current_schema", "freeze", "full", "ilike",
        "inner", "is", "isnull", "join", "left", "like", "natural", "notnull", "outer", "overlaps", "right", "similar",
        "tablesample", "verbose"}

    ''' <summary>PG identifier for a table/column/alias: lower-case, quoted only when it must be.</summary>
    Friend Shared Function PgIdent(name As String) As String
        Dim s = name.ToLowerInvariant()
        Dim plain = s.Length > 0 AndAlso (Char.IsLetter(s(0)) OrElse s(0) = "_"c) AndAlso
            s.All(Function(ch) (ch >= "a"c AndAlso ch <= "z"c) OrElse (ch >= "0"c AndAlso ch <= "9"c) OrElse ch = "_"c) AndAlso
            Not Reserved.Contains(s)
        If plain Then Return s
        Return """" & s.Replace("""", """""") & """"
    End Function

    ''' <summary>Quoted output alias: PG returns the spelling as written.</summary>
    Friend Shared Function QuoteIdent(name As String) As String
        Return """" & name.Replace("""", """""") & """"
    End Function

    Private Shared Function Lit(s As String) As String
        Return "'" & s.Replace("'", "''") & "'"
    End Function

    ' ---------------------------------------------------------------- typing helpers

    ''' <summary>Type used for decisions: a parameter's declared type, text for a string literal.</summary>
    Private Shared Function EffTy(x As Ex) As SqlTy
        Select Case x.Kind
            Case ExKind.StrLit : Return SqlTy.Text
            Case ExKind.NullLit : Return SqlTy.Unknown
            Case Else : Return x.Ty
        End Select
    End Function

    ''' <summary>Expression text where PG must know the type: parameters get their declared type.</summary>
    Private Shared Function Typed(x As Ex) As String
        If x.Kind = ExKind.Param Then Return "CAST(" & x.Sql & " AS " & If(x.Ty.Fam = TFam.Unknown, "varchar", x.Ty.Pg) & ")"
        Return x.Sql
    End Function

    ''' <summary>Expression as text (SQL Server's implicit conversion to varchar).</summary>
    Private Function TextSql(x As Ex) As String
        Select Case x.Kind
            Case ExKind.Param : Return "CAST(" & x.Sql & " AS varchar)"
            Case ExKind.StrLit : Return x.Sql
            Case ExKind.NullLit : Return "CAST(NULL AS varchar)"
        End Select
        If x.Ty.Fam = TFam.Text Then Return x.Sql
        Return ConvertSql(x, SqlTy.Text)
    End Function

    ''' <summary>Expression as timestamp (strings convert to datetime).</summary>
    Private Function TsSql(x As Ex) As String
        If x.Kind = ExKind.Normal AndAlso x.Ty.IsTemporal Then Return x.Sql
        If x.Kind = ExKind.Param AndAlso x.Ty.IsTemporal Then Return "CAST(" & x.Sql & " AS " & x.Ty.Pg & ")"
        Return ConvertSql(x, SqlTy.Ts3)
    End Function

    Private Function IntSql(x As Ex) As String
        If x.Kind = ExKind.NumLit AndAlso x.Ty.Fam = TFam.Int Then Return x.Sql
        If x.Kind = ExKind.Normal AndAlso x.Ty.Fam = TFam.Int AndAlso x.Ty.IntSize <= 4 Then Return x.Sql
        Return ConvertSql(x, SqlTy.Int4)
    End Function

    ''' <summary>Explicit or implicit conversion of x to type t, with SQL Server's results.</summary>
    Private Function ConvertSql(x As Ex, t As SqlTy) As String
        If t.Fam = TFam.Unknown AndAlso t.Pg = "varchar" Then Return Typed(x)
        Select Case x.Kind
            Case ExKind.NullLit
                Return "CAST(NULL AS " & t.Pg & ")"
            Case ExKind.StrLit
                If t.Fam = TFam.Text AndAlso t.Pg = "varchar" Then Return x.Sql
                If t.Fam = TFam.Int AndAlso x.Sql = "''" Then Return "0"
                Return "CAST(" & x.Sql & " AS " & t.Pg & ")"
            Case ExKind.Param
                Dim d = x.Ty
                If (d.Fam = TFam.Numeric OrElse d.Fam = TFam.Float) AndAlso t.Fam = TFam.Int Then
                    Return "CAST(trunc(CAST(" & x.Sql & " AS numeric)) AS " & t.Pg & ")"
                End If
                Return "CAST(" & x.Sql & " AS " & t.Pg & ")"
            Case ExKind.NumLit
                If t.Fam = TFam.Bool Then Return If(x.Sql.Trim("("c, ")"c) = "0", "FALSE", "TRUE")
        End Select
        Dim f = x.Ty
        If f.Pg = t.Pg Then Return x.Sql
        If (f.Fam = TFam.Numeric OrElse f.Fam = TFam.Float) AndAlso t.Fam = TFam.Int Then Return "CAST(trunc(" & x.Sql & ") AS " & t.Pg & ")"
        If t.Fam = TFam.Text Then
            Select Case f.Fam
                Case TFam.Timestamp : Return Fit("rems_dtstr(" & x.Sql & ")", t)
                Case TFam.DateOnly : Return Fit("to_char(" & x.Sql & ", 'YYYY-MM-DD')", t)
                Case TFam.Bool : Return "CASE WHEN " & x.Sql & " THEN '1' ELSE '0' END"
            End Select
        End If
        If t.Fam = TFam.Bool AndAlso f.IsNumber Then Return "(" & x.Sql & " <> 0)"
        If f.Fam = TFam.Bool AndAlso t.IsNumber Then Return "CAST(CAST(" & x.Sql & " AS integer) AS " & t.Pg & ")"
        If f.Fam = TFam.Text AndAlso (t.IsNumber OrElse t.IsTemporal) Then Return "CAST(btrim(" & x.Sql & ") AS " & t.Pg & ")"
        Return "CAST(" & x.Sql & " AS " & t.Pg & ")"
    End Function

    Private Shared Function Fit(textSql As String, t As SqlTy) As String
        If t.Pg = "varchar" OrElse t.Pg = "text" Then Return textSql
        Return "CAST(" & textSql & " AS " & t.Pg & ")"
    End Function

    Private Shared Function SameFamily(a As SqlTy, b As SqlTy) As Boolean
        Return a.Fam = b.Fam OrElse (a.IsNumber AndAlso b.IsNumber) OrElse (a.IsTemporal AndAlso b.IsTemporal)
    End Function

    ''' <summary>x as a value of type t (UNION branches, INSERT ... SELECT, CASE results): converts across families.</summary>
    Private Function Conform(x As Ex, t As SqlTy) As String
        If t Is Nothing OrElse t.Fam = TFam.Unknown Then Return Typed(x)
        Select Case x.Kind
            Case ExKind.NullLit
                Return "CAST(NULL AS " & t.Pg & ")"
            Case ExKind.Param
                If x.Ty.Fam = TFam.Unknown OrElse x.Ty.Fam = TFam.Text OrElse SameFamily(x.Ty, t) Then
                    If x.Ty.IsNumber AndAlso t.Fam = TFam.Int AndAlso x.Ty.Rank > t.Rank Then Return ConvertSql(x, t)
                    Return "CAST(" & x.Sql & " AS " & t.Pg & ")"
                End If
                Return ConvertSql(New Ex(Typed(x), x.Ty), t)
            Case ExKind.StrLit
                If t.Fam = TFam.Text Then Return x.Sql
                Return ConvertSql(x, t)
        End Select
        If x.Ty.Fam = TFam.Unknown OrElse SameFamily(x.Ty, t) Then Return x.Sql
        Return ConvertSql(x, t)
    End Function

    ''' <summary>Value written into a column of type t (INSERT VALUES, UPDATE SET, MERGE).</summary>
    Private Function AssignSql(x As Ex, t As SqlTy) As String
        Select Case x.Kind
            Case ExKind.NullLit, ExKind.StrLit
                Return x.Sql
            Case ExKind.Param
                ' PG infers the column type for the untyped value, as SQL Server converts to the column type.
                If t.Fam = TFam.Int AndAlso (x.Ty.Fam = TFam.Numeric OrElse x.Ty.Fam = TFam.Float) Then Return ConvertSql(x, t)
                If t.Fam = TFam.Unknown AndAlso t.Pg = "varchar" Then Return x.Sql
                Return x.Sql
            Case ExKind.NumLit
                If t.Fam = TFam.Bool Then Return ConvertSql(x, t)
                Return x.Sql
        End Select
        If t.Fam = TFam.Unknown OrElse x.Ty.Fam = TFam.Unknown Then Return x.Sql
        If t.Fam = TFam.Text OrElse SameFamily(x.Ty, t) Then Return x.Sql
        Return ConvertSql(x, t)
    End Function

    ' ---------------------------------------------------------------- scalar expressions

    Friend Function GenScalar(e As ScalarExpression, sc As Scope) As Ex
        Select Case True
            Case TypeOf e Is ColumnReferenceExpression
                Return GenColumn(DirectCast(e, ColumnReferenceExpression), sc)
            Case TypeOf e Is VariableReference
                Dim n = DirectCast(e, VariableReference).Name
                Dim ty As SqlTy = Nothing
                If Not _params.TryGetValue(n, ty) Then ty = SqlTy.Unknown
                If _forced.Contains(n) Then
                    If ty.Fam = TFam.Unknown Then ty = SqlTy.Text
                    Return New Ex("CAST(" & n & " AS " & ty.Pg & ")", ty)
                End If
                Return New Ex(n, ty, ExKind.Param)
            Case TypeOf e Is IntegerLiteral
                Dim v = DirectCast(e, IntegerLiteral).Value
                Dim l As Long
                Dim ty = SqlTy.Int4
                If Long.TryParse(v, l) Then
                    If l > Integer.MaxValue OrElse l < Integer.MinValue Then ty = New SqlTy(TFam.Numeric, "numeric")
                Else
                    ty = New SqlTy(TFam.Numeric, "numeric")
                End If
                Return New Ex(v, ty, ExKind.NumLit)
            Case TypeOf e Is NumericLiteral, TypeOf e Is MoneyLiteral
                Return New Ex(DirectCast(e, Literal).Value, SqlTy.Numeric, ExKind.NumLit)
            Case TypeOf e Is RealLiteral
                Return New Ex(DirectCast(e, Literal).Value, SqlTy.Float, ExKind.NumLit)
            Case TypeOf e Is StringLiteral
                Return New Ex(Lit(DirectCast(e, StringLiteral).Value), SqlTy.Text, ExKind.StrLit)
            Case TypeOf e Is NullLiteral
                Return New Ex("NULL", SqlTy.Unknown, ExKind.NullLit)
            Case TypeOf e Is DefaultLiteral
                Return New Ex("DEFAULT", SqlTy.Unknown)
            Case TypeOf e Is ParenthesisExpression
                Dim inner = GenScalar(DirectCast(e, ParenthesisExpression).Expression, sc)
                If inner.Kind = ExKind.StrLit OrElse inner.Kind = ExKind.NullLit Then Return inner
                Return New Ex("(" & inner.Sql & ")", inner.Ty, inner.Kind)
            Case TypeOf e Is UnaryExpression
                Dim u = DirectCast(e, UnaryExpression)
                Dim x = GenScalar(u.Expression, sc)
                Select Case u.UnaryExpressionType
                    Case UnaryExpressionType.Negative
                        Return New Ex("(-" & NumSql(x) & ")", NumTy(x), If(x.Kind = ExKind.NumLit, ExKind.NumLit, ExKind.Normal))
                    Case UnaryExpressionType.Positive
                        Return x
                    Case Else
                        Return New Ex("(~" & NumSql(x) & ")", NumTy(x))
                End Select
            Case TypeOf e Is BinaryExpression
                Return GenBinary(DirectCast(e, BinaryExpression), sc)
            Case TypeOf e Is FunctionCall
                Return GenFunction(DirectCast(e, FunctionCall), sc)
            Case TypeOf e Is LeftFunctionCall
                Dim ps = DirectCast(e, LeftFunctionCall).Parameters
                ' LEFT and RIGHT become PostgreSQL's left() and right(). There a negative count
                ' gives all but that many characters from the other end, so left('abcde', -2) is
                ' 'abc'. SQL Server rejects a negative length with an error.
                Return New Ex("left(" & TextSql(GenScalar(ps(0), sc)) & ", " & IntSql(GenScalar(ps(1), sc)) & ")", SqlTy.Text)
            Case TypeOf e Is RightFunctionCall
                Dim ps = DirectCast(e, RightFunctionCall).Parameters
                Return New Ex("right(" & TextSql(GenScalar(ps(0), sc)) & ", " & IntSql(GenScalar(ps(1), sc)) & ")", SqlTy.Text)
            Case TypeOf e Is CastCall
                Dim c = DirectCast(e, CastCall)
                Return GenConvert(c.DataType, GenScalar(c.Parameter, sc))
            Case TypeOf e Is ConvertCall
                Dim c = DirectCast(e, ConvertCall)
                Return GenConvert(c.DataType, GenScalar(c.Parameter, sc))
            Case TypeOf e Is SearchedCaseExpression
                Dim c = DirectCast(e, SearchedCaseExpression)
                Dim conds = c.WhenClauses.Select(Function(w) GenBool(w.WhenExpression, sc)).ToList()
                Dim results = c.WhenClauses.Select(Function(w) GenScalar(w.ThenExpression, sc)).ToList()
                Dim elseEx = If(c.ElseExpression Is Nothing, Nothing, GenScalar(c.ElseExpression, sc))
                Return BuildCase(Nothing, conds, results, elseEx)
            Case TypeOf e Is SimpleCaseExpression
                Return GenSimpleCase(DirectCast(e, SimpleCaseExpression), sc)
            Case TypeOf e Is IIfCall
                Dim c = DirectCast(e, IIfCall)
                Return BuildCase(Nothing, New List(Of String) From {GenBool(c.Predicate, sc)},
                                 New List(Of Ex) From {GenScalar(c.ThenExpression, sc)}, GenScalar(c.ElseExpression, sc))
            Case TypeOf e Is CoalesceExpression
                Dim args = DirectCast(e, CoalesceExpression).Expressions.Select(Function(a) GenScalar(a, sc)).ToList()
                Dim t = ResultType(args)
                Return New Ex("COALESCE(" & String.Join(", ", args.Select(Function(a) Conform(a, t))) & ")", t)
            Case TypeOf e Is NullIfExpression
                Dim n = DirectCast(e, NullIfExpression)
                Dim a = GenScalar(n.FirstExpression, sc)
                Dim b = GenScalar(n.SecondExpression, sc)
                Dim sa As String = Nothing, sb As String = Nothing
                Operands(a, b, sa, sb, False)
                Return New Ex("NULLIF(" & sa & ", " & sb & ")", EffTy(a))
            Case TypeOf e Is ScalarSubquery
                Dim q = GenQuery(DirectCast(e, ScalarSubquery).QueryExpression, sc, False, Nothing)
                Return New Ex("(" & q.Sql & ")", If(q.Cols.Count > 0, q.Cols(0).Ty, SqlTy.Unknown))
            Case TypeOf e Is NextValueForExpression
                Dim nv = DirectCast(e, NextValueForExpression)
                Return New Ex("nextval('" & nv.SequenceName.BaseIdentifier.Value.ToLowerInvariant().Replace("'", "''") & "')", SqlTy.BigInt)
            Case TypeOf e Is ParameterlessCall
                Dim p = DirectCast(e, ParameterlessCall)
                Select Case p.ParameterlessCallType
                    Case ParameterlessCallType.CurrentTimestamp
                        Return New Ex(NowSql(SqlTy.Ts3), SqlTy.Ts3)
                    Case Else
                        ' Every other parameterless call, such as USER, SESSION_USER or
                        ' SYSTEM_USER, becomes PostgreSQL's current_user, the role name of the
                        ' connection. SQL Server returns its own database user or login name for
                        ' these.
                        Return New Ex("current_user", SqlTy.Text)
                End Select
            Case Else
                Throw New TranslationException("Unsupported expression: " & e.GetType().Name)
        End Select
    End Function

    Private Shared Function NowSql(t As SqlTy) As String
        Return "CAST(statement_timestamp() AS " & t.Pg & ")"
    End Function

    Private Function GenColumn(cr As ColumnReferenceExpression, sc As Scope) As Ex
        If cr.ColumnType = ColumnType.Wildcard Then Return New Ex("*", SqlTy.Unknown)
        If cr.MultiPartIdentifier Is Nothing Then Throw New TranslationException("Unsupported column reference.")
        Dim ids = cr.MultiPartIdentifier.Identifiers
        Dim colName = ids(ids.Count - 1).Value
        Dim col As ColInfo = Nothing
        Dim sql As String
        If ids.Count >= 2 Then
            Dim qual = ids(ids.Count - 2).Value
            Dim src = sc.FindSource(qual)
            If src IsNot Nothing Then col = src.Find(colName)
            sql = PgIdent(qual) & "." & PgIdent(colName)
        Else
            Dim src As Source = Nothing
            col = sc.FindColumn(colName, src)
            If _qualifyAll AndAlso src IsNot Nothing Then
                sql = PgIdent(src.AliasName) & "." & PgIdent(colName)
            Else
                sql = PgIdent(colName)
            End If
        End If
        Dim r As New Ex(sql, If(col Is Nothing, SqlTy.Unknown, col.Ty))
        r.Name = colName
        Return r
    End Function

    ''' <summary>Operand of arithmetic: parameters typed, string literals as numbers.</summary>
    Private Function NumSql(x As Ex) As String
        Select Case x.Kind
            Case ExKind.Param : Return Typed(x)
            Case ExKind.StrLit : Return "CAST(" & x.Sql & " AS numeric)"
            Case Else : Return x.Sql
        End Select
    End Function

    Private Shared Function NumTy(x As Ex) As SqlTy
        If x.Kind = ExKind.StrLit Then Return SqlTy.Numeric
        Return x.Ty
    End Function

    Private Shared Function ArithTy(a As SqlTy, b As SqlTy) As SqlTy
        If a.Fam = TFam.Float OrElse b.Fam = TFam.Float Then Return SqlTy.Float
        If a.Fam = TFam.Numeric OrElse b.Fam = TFam.Numeric Then Return SqlTy.Numeric
        If a.Fam = TFam.Int AndAlso b.Fam = TFam.Int Then Return If(a.IntSize >= b.IntSize, a, b)
        If a.Fam = TFam.Int Then Return a
        If b.Fam = TFam.Int Then Return b
        Return SqlTy.Unknown
    End Function

    Private Shared Function IsStringy(x As Ex) As Boolean
        Return x.Kind = ExKind.StrLit OrElse x.Ty.Fam = TFam.Text
    End Function

    Private Function GenBinary(b As BinaryExpression, sc As Scope) As Ex
        Dim a = GenScalar(b.FirstExpression, sc)
        Dim c = GenScalar(b.SecondExpression, sc)
        Dim ta = EffTy(a), tc = EffTy(c)
        Select Case b.BinaryExpressionType
            Case BinaryExpressionType.Add, BinaryExpressionType.Subtract
                Dim isAdd = b.BinaryExpressionType = BinaryExpressionType.Add
                ' string + string (or + NULL / untyped): concatenation
                If isAdd AndAlso ((IsStringy(a) AndAlso (IsStringy(c) OrElse tc.Fam = TFam.Unknown)) OrElse
                                  (IsStringy(c) AndAlso ta.Fam = TFam.Unknown)) Then
                    Return New Ex("(" & TextSql(a) & " || " & TextSql(c) & ")", SqlTy.Text)
                End If
                ' datetime +/- number: days
                If ta.IsTemporal AndAlso (tc.IsNumber OrElse tc.Fam = TFam.Unknown) AndAlso c.Kind <> ExKind.NullLit Then
                    Return DatePlus(a, c, isAdd)
                End If
                If isAdd AndAlso tc.IsTemporal AndAlso ta.IsNumber Then Return DatePlus(c, a, True)
                ' string +/- number: the string converts to the number's type
                Dim op = If(isAdd, " + ", " - ")
                If IsStringy(a) AndAlso tc.IsNumber Then Return New Ex("(" & ConvertSql(a, tc) & op & NumSql(c) & ")", tc)
                If IsStringy(c) AndAlso ta.IsNumber Then Return New Ex("(" & NumSql(a) & op & ConvertSql(c, ta) & ")", ta)
                Return New Ex("(" & NumSql(a) & op & NumSql(c) & ")", ArithTy(NumTy(a), NumTy(c)))
            Case BinaryExpressionType.Multiply
                Return New Ex("(" & NumSql(a) & " * " & NumSql(c) & ")", ArithTy(NumTy(a), NumTy(c)))
            Case BinaryExpressionType.Divide
                Dim den = NumSql(c)
                If _ansiOff Then den = "NULLIF(" & den & ", 0)"
                Return New Ex("(" & NumSql(a) & " / " & den & ")", ArithTy(NumTy(a), NumTy(c)))
            Case BinaryExpressionType.Modulo
                Dim den = NumSql(c)
                If _ansiOff Then den = "NULLIF(" & den & ", 0)"
                Return New Ex("(" & NumSql(a) & " % " & den & ")", ArithTy(NumTy(a), NumTy(c)))
            Case BinaryExpressionType.BitwiseAnd
                Return New Ex("(" & NumSql(a) & " & " & NumSql(c) & ")", ArithTy(NumTy(a), NumTy(c)))
            Case BinaryExpressionType.BitwiseOr
                Return New Ex("(" & NumSql(a) & " | " & NumSql(c) & ")", ArithTy(NumTy(a), NumTy(c)))
            Case BinaryExpressionType.BitwiseXor
                Return New Ex("(" & NumSql(a) & " # " & NumSql(c) & ")", ArithTy(NumTy(a), NumTy(c)))
            Case Else
                Throw New TranslationException("Unsupported operator: " & b.BinaryExpressionType.ToString())
        End Select
    End Function

    Private Function DatePlus(d As Ex, n As Ex, isAdd As Boolean) As Ex
        Dim op = If(isAdd, " + ", " - ")
        Dim dt = EffTy(d)
        ' A number is added to any temporal value here as days: to a date through integer
        ' addition, to the others through an interval. SQL Server accepts this only for datetime
        ' and smalldatetime, and raises an operand type clash for date and datetime2.
        If dt.Fam = TFam.DateOnly Then Return New Ex("(" & TsSql(d) & op & IntSql(n) & ")", SqlTy.DateTy)
        Return New Ex("(" & TsSql(d) & op & NumSql(n) & " * interval '1 day')", If(d.Kind = ExKind.Normal, d.Ty, dt))
    End Function

    Private Function GenConvert(dt As DataTypeReference, x As Ex) As Ex
        Dim t = MapType(dt, True)
        Return New Ex(ConvertSql(x, t), t)
    End Function

    ''' <summary>Result type of CASE / COALESCE: the highest precedence among the typed results.</summary>
    Private Shared Function ResultType(items As IEnumerable(Of Ex)) As SqlTy
        Dim best As SqlTy = Nothing
        For Each x In items
            If x Is Nothing OrElse x.Kind = ExKind.NullLit Then Continue For
            Dim t = EffTy(x)
            If t.Fam = TFam.Unknown Then Continue For
            If best Is Nothing OrElse t.Rank > best.Rank OrElse (t.Rank = best.Rank AndAlso x.Kind = ExKind.Normal) Then best = t
        Next
        Return If(best, SqlTy.Unknown)
    End Function

    Private Function BuildCase(input As String, whens As List(Of String), results As List(Of Ex), elseEx As Ex) As Ex
        Dim all = New List(Of Ex)(results)
        If elseEx IsNot Nothing Then all.Add(elseEx)
        Dim t = ResultType(all)
        Dim sb As New StringBuilder("CASE")
        If input IsNot Nothing Then sb.Append(" ").Append(input)
        For i = 0 To whens.Count - 1
            sb.Append(" WHEN ").Append(whens(i)).Append(" THEN ").Append(CaseResult(results(i), t))
        Next
        If elseEx IsNot Nothing Then sb.Append(" ELSE ").Append(CaseResult(elseEx, t))
        sb.Append(" END")
        Return New Ex(sb.ToString(), t)
    End Function

    Private Function CaseResult(x As Ex, t As SqlTy) As String
        If x.Kind = ExKind.NullLit Then Return "NULL"
        If t.Fam = TFam.Unknown Then Return Typed(x)
        If x.Kind = ExKind.Normal AndAlso SameFamily(x.Ty, t) Then Return x.Sql
        If x.Kind = ExKind.NumLit AndAlso t.IsNumber Then Return x.Sql
        Return Conform(x, t)
    End Function

    Private Function GenSimpleCase(c As SimpleCaseExpression, sc As Scope) As Ex
        Dim inp = GenScalar(c.InputExpression, sc)
        Dim results = c.WhenClauses.Select(Function(w) GenScalar(w.ThenExpression, sc)).ToList()
        Dim elseEx = If(c.ElseExpression Is Nothing, Nothing, GenScalar(c.ElseExpression, sc))
        Dim whens As New List(Of String)
        Dim textMode = EffTy(inp).Fam = TFam.Text
        For Each w In c.WhenClauses
            Dim v = GenScalar(w.WhenExpression, sc)
            If textMode Then
                whens.Add("rems_fold(" & TextSql(v) & ")")
            ElseIf v.Kind = ExKind.Param Then
                whens.Add(Conform(v, EffTy(inp)))
            Else
                whens.Add(v.Sql)
            End If
        Next
        Dim input = If(textMode, "rems_fold(" & TextSql(inp) & ")", Typed(inp))
        Return BuildCase(input, whens, results, elseEx)
    End Function

    ' ---------------------------------------------------------------- functions

    Private Function DatePartName(e As ScalarExpression) As String
        Dim cr = TryCast(e, ColumnReferenceExpression)
        If cr IsNot Nothing AndAlso cr.MultiPartIdentifier IsNot Nothing Then Return cr.MultiPartIdentifier.Identifiers.Last().Value.ToLowerInvariant()
        Dim lit = TryCast(e, Literal)
        If lit IsNot Nothing Then Return lit.Value.ToLowerInvariant()
        Throw New TranslationException("Unsupported date part.")
    End Function

    Private Shared Function NormPart(p As String) As String
        Select Case p
            Case "year", "yy", "yyyy" : Return "year"
            Case "quarter", "qq", "q" : Return "quarter"
            Case "month", "mm", "m" : Return "month"
            Case "dayofyear", "dy", "y", "day", "dd", "d", "weekday", "dw", "w" : Return "day"
            Case "week", "wk", "ww" : Return "week"
            Case "hour", "hh" : Return "hour"
            Case "minute", "mi", "n" : Return "minute"
            Case "second", "ss", "s" : Return "second"
            Case "millisecond", "ms" : Return "millisecond"
            Case Else : Throw New TranslationException("Unsupported date part: " & p)
        End Select
    End Function

    Private Function Over(o As OverClause, sc As Scope) As String
        If o Is Nothing Then Return ""
        ' Window frames (ROWS or RANGE) and named windows raise a TranslationException here,
        ' although SQL Server accepts them.
        If o.WindowFrameClause IsNot Nothing OrElse o.WindowName IsNot Nothing Then Throw New TranslationException("Unsupported OVER clause.")
        Dim parts As New List(Of String)
        If o.Partitions IsNot Nothing AndAlso o.Partitions.Count > 0 Then
            parts.Add("PARTITION BY " & String.Join(", ", o.Partitions.Select(Function(p) Typed(GenScalar(p, sc)))))
        End If
        If o.OrderByClause IsNot Nothing Then
            parts.Add("ORDER BY " & String.Join(", ", o.OrderByClause.OrderByElements.Select(Function(el) Typed(GenScalar(el.Expression, sc)) & SortSuffix(el.SortOrder))))
        End If
        Return " OVER (" & String.Join(" ", parts) & ")"
    End Function

    Private Function GenFunction(f As FunctionCall, sc As Scope) As Ex
        If f.CallTarget IsNot Nothing Then Throw New TranslationException("Unsupported function call target.")
        Dim name = f.FunctionName.Value.ToUpperInvariant()
        Dim ps = f.Parameters
        Dim arg = Function(i As Integer) GenScalar(ps(i), sc)
        Dim distinct = If(f.UniqueRowFilter = UniqueRowFilter.Distinct, "DISTINCT ", "")
        Select Case name
            Case "ISNULL"
                Dim a = arg(0), b = arg(1)
                Dim t = EffTy(a)
                If a.Kind = ExKind.NullLit OrElse t.Fam = TFam.Unknown Then
                    t = EffTy(b)
                    Return New Ex("COALESCE(" & Typed(a) & ", " & Typed(b) & ")", t)
                End If
                Dim bs As String
                If b.Kind = ExKind.Normal AndAlso b.Ty.Pg = t.Pg Then
                    bs = b.Sql
                ElseIf b.Kind = ExKind.NullLit Then
                    bs = "NULL"
                ElseIf b.Kind = ExKind.StrLit AndAlso t.Fam = TFam.Text Then
                    bs = b.Sql
                Else
                    bs = ConvertSql(If(b.Kind = ExKind.Param AndAlso Not SameFamily(b.Ty, t), New Ex(Typed(b), b.Ty), b), t)
                End If
                Return New Ex("COALESCE(" & Typed(a) & ", " & bs & ")", t)
            Case "GETDATE", "CURRENT_TIMESTAMP", "GETUTCDATE"
                ' The value is cast to timestamp(3), which keeps whole milliseconds. SQL Server's
                ' datetime rounds to .000, .003 or .007 seconds, so the last digit can differ.
                If name = "GETUTCDATE" Then Return New Ex("CAST(statement_timestamp() AT TIME ZONE 'UTC' AS timestamp(3))", SqlTy.Ts3)
                Return New Ex(NowSql(SqlTy.Ts3), SqlTy.Ts3)
            Case "SYSDATETIME"
                Return New Ex(NowSql(SqlTy.Ts6), SqlTy.Ts6)
            Case "SYSUTCDATETIME"
                Return New Ex("CAST(statement_timestamp() AT TIME ZONE 'UTC' AS timestamp(6))", SqlTy.Ts6)
            Case "FORMAT"
                Return GenFormat(arg(0), ps(1))
            Case "EOMONTH"
                Dim x = TsSql(arg(0))
                Dim months = If(ps.Count > 1, "make_interval(months => " & IntSql(arg(1)) & " + 1)", "interval '1 month'")
                Return New Ex("CAST(date_trunc('month', " & x & ") + " & months & " - interval '1 day' AS date)", SqlTy.DateTy)
            Case "DATEADD"
                Dim part = NormPart(DatePartName(ps(0)))
                Dim n = arg(1), d = arg(2)
                Dim dt = EffTy(d)
                Dim x = TsSql(d)
                Dim ival As String
                Select Case part
                    Case "year" : ival = "make_interval(years => " & IntSql(n) & ")"
                    Case "quarter" : ival = "make_interval(months => 3 * " & IntSql(n) & ")"
                    Case "month" : ival = "make_interval(months => " & IntSql(n) & ")"
                    Case "week" : ival = "make_interval(weeks => " & IntSql(n) & ")"
                    Case "day" : ival = "make_interval(days => " & IntSql(n) & ")"
                    Case "hour" : ival = "make_interval(hours => " & IntSql(n) & ")"
                    Case "minute" : ival = "make_interval(mins => " & IntSql(n) & ")"
                    Case "second" : ival = "make_interval(secs => " & IntSql(n) & ")"
                    Case Else : ival = "make_interval(secs => " & IntSql(n) & " / 1000.0)"
                End Select
                If dt.Fam = TFam.DateOnly Then Return New Ex("CAST(" & x & " + " & ival & " AS date)", SqlTy.DateTy)
                Dim rt = If(dt.Fam = TFam.Timestamp, If(d.Kind = ExKind.Normal, d.Ty, dt), SqlTy.Ts3)
                Return New Ex("CAST(" & x & " + " & ival & " AS " & rt.Pg & ")", rt)
            Case "DATEDIFF"
                Dim part = NormPart(DatePartName(ps(0)))
                Dim a = TsSql(arg(1)), b = TsSql(arg(2))
                Select Case part
                    Case "day"
                        Return New Ex("(CAST(" & b & " AS date) - CAST(" & a & " AS date))", SqlTy.Int4)
                    Case "month"
                        Return New Ex("CAST((EXTRACT(YEAR FROM " & b & ") - EXTRACT(YEAR FROM " & a & ")) * 12 + EXTRACT(MONTH FROM " & b & ") - EXTRACT(MONTH FROM " & a & ") AS integer)", SqlTy.Int4)
                    Case "year"
                        Return New Ex("CAST(EXTRACT(YEAR FROM " & b & ") - EXTRACT(YEAR FROM " & a & ") AS integer)", SqlTy.Int4)
                    Case "quarter"
                        Return New Ex("CAST((EXTRACT(YEAR FROM " & b & ") - EXTRACT(YEAR FROM " & a & ")) * 4 + EXTRACT(QUARTER FROM " & b & ") - EXTRACT(QUARTER FROM " & a & ") AS integer)", SqlTy.Int4)
                    Case "week"
                        Return New Ex("CAST(((CAST(" & b & " AS date) - EXTRACT(DOW FROM " & b & ")::int) - (CAST(" & a & " AS date) - EXTRACT(DOW FROM " & a & ")::int)) / 7 AS integer)", SqlTy.Int4)
                    Case "hour", "minute", "second"
                        Dim div = If(part = "hour", "3600", If(part = "minute", "60", "1"))
                        Return New Ex("CAST(EXTRACT(EPOCH FROM date_trunc('" & part & "', " & b & ") - date_trunc('" & part & "', " & a & ")) / " & div & " AS integer)", SqlTy.Int4)
                    Case Else
                        Return New Ex("CAST(EXTRACT(EPOCH FROM " & b & " - " & a & ") * 1000 AS integer)", SqlTy.Int4)
                End Select
            Case "YEAR", "MONTH", "DAY"
                Return New Ex("CAST(EXTRACT(" & name & " FROM " & TsSql(arg(0)) & ") AS integer)", SqlTy.Int4)
            Case "DATEPART"
                Dim part = NormPart(DatePartName(ps(0)))
                Dim fld = If(part = "week", "WEEK", part.ToUpperInvariant())
                ' Weekday is EXTRACT(DOW) plus 1, so Sunday is 1 and Saturday 7, which matches SQL
                ' Server only under SET DATEFIRST 7. Only the names "weekday" and "dw" reach this
                ' branch, so "w" falls through and gives the day of the month, unlike SQL Server,
                ' where "w" means weekday.
                If DatePartName(ps(0)) = "weekday" OrElse DatePartName(ps(0)) = "dw" Then Return New Ex("CAST(EXTRACT(DOW FROM " & TsSql(arg(1)) & ") + 1 AS integer)", SqlTy.Int4)
                ' EXTRACT differs from DATEPART for several parts that reach here. Dayofyear, dy
                ' and y give the day of the month, not the day of the year. Week is the ISO week,
                ' not SQL Server's week counted from 1 January. Second keeps its fraction, so the
                ' integer cast turns 12.5 into 13 where SQL Server gives 12. Millisecond includes
                ' the whole seconds, giving 12500 for 12.5 s where SQL Server gives 500.
                Return New Ex("CAST(EXTRACT(" & fld & " FROM " & TsSql(arg(1)) & ") AS integer)", SqlTy.Int4)
            Case "CONCAT"
                Dim parts As New List(Of String)
                For i = 0 To ps.Count - 1
                    Dim x = arg(i)
                    Select Case x.Kind
                        Case ExKind.Param : parts.Add(Typed(x))
                        Case ExKind.StrLit, ExKind.NullLit, ExKind.NumLit : parts.Add(x.Sql)
                        Case Else
                            ' Float values pass through as PostgreSQL prints them, so CONCAT of
                            ' 1e0/3 gives 0.3333333333333333 here. SQL Server's implicit
                            ' float-to-string conversion gives 0.333333.
                            If x.Ty.Fam = TFam.Timestamp OrElse x.Ty.Fam = TFam.Bool Then parts.Add(TextSql(x)) Else parts.Add(x.Sql)
                    End Select
                Next
                Return New Ex("concat(" & String.Join(", ", parts) & ")", SqlTy.Text)
            Case "REPLACE"
                Return New Ex("rems_replace(" & TextSql(arg(0)) & ", " & TextSql(arg(1)) & ", " & TextSql(arg(2)) & ")", SqlTy.Text)
            Case "TRIM"
                If f.TrimOptions IsNot Nothing OrElse ps.Count <> 1 Then Throw New TranslationException("Unsupported TRIM form.")
                Return New Ex("btrim(" & TextSql(arg(0)) & ", ' ')", SqlTy.Text)
            Case "LTRIM"
                Return New Ex("ltrim(" & TextSql(arg(0)) & ", ' ')", SqlTy.Text)
            Case "RTRIM"
                Return New Ex("rtrim(" & TextSql(arg(0)) & ", ' ')", SqlTy.Text)
            Case "UPPER", "LOWER"
                Return New Ex(name.ToLowerInvariant() & "(" & TextSql(arg(0)) & ")", SqlTy.Text)
            Case "CHAR", "NCHAR"
                Return New Ex("chr(" & IntSql(arg(0)) & ")", SqlTy.Text)
            Case "SPACE"
                ' For a negative count repeat() returns an empty string, both here and in
                ' REPLICATE below. SQL Server's SPACE and REPLICATE return NULL instead.
                Return New Ex("repeat(' ', " & IntSql(arg(0)) & ")", SqlTy.Text)
            Case "REPLICATE"
                Return New Ex("repeat(" & TextSql(arg(0)) & ", " & IntSql(arg(1)) & ")", SqlTy.Text)
            Case "LEN"
                Return New Ex("char_length(rtrim(" & TextSql(arg(0)) & ", ' '))", SqlTy.Int4)
            Case "DATALENGTH"
                ' octet_length counts bytes in the PostgreSQL database encoding. SQL Server's
                ' DATALENGTH counts the stored bytes of the value's own type, two per character
                ' for nvarchar, so non-ASCII text can give other numbers.
                Return New Ex("octet_length(" & TextSql(arg(0)) & ")", SqlTy.Int4)
            Case "SUBSTRING"
                Return New Ex("substring(" & TextSql(arg(0)) & ", " & IntSql(arg(1)) & ", " & IntSql(arg(2)) & ")", SqlTy.Text)
            Case "CHARINDEX"
                ' A start position raises a TranslationException, although SQL Server's CHARINDEX
                ' accepts it.
                If ps.Count > 2 Then Throw New TranslationException("CHARINDEX with a start position is not supported.")
                ' The position is found in the folded strings, and NFKC can join characters: a
                ' half-width kana and its separate half-width voiced mark become one character.
                ' The result can then be smaller than SQL Server's position in the unfolded text.
                Return New Ex("strpos(rems_fold_like(" & TextSql(arg(1)) & "), rems_fold_like(" & TextSql(arg(0)) & "))", SqlTy.Int4)
            Case "ROUND"
                Dim x = arg(0)
                Dim t = NumTy(x)
                If ps.Count > 2 Then
                    ' Any third argument makes this a truncation. SQL Server's ROUND truncates
                    ' only when that argument is nonzero, and rounds when it is 0.
                    Return New Ex("trunc(" & NumericSql(x) & ", " & IntSql(arg(1)) & ")", If(t.Fam = TFam.Int, t, SqlTy.Numeric))
                End If
                If t.Fam = TFam.Int Then Return New Ex("CAST(round(" & NumSql(x) & ", " & IntSql(arg(1)) & ") AS " & t.Pg & ")", t)
                Return New Ex("round(" & NumericSql(x) & ", " & IntSql(arg(1)) & ")", If(t.Fam = TFam.Float, SqlTy.Float, SqlTy.Numeric))
            Case "FLOOR", "CEILING"
                Dim x = arg(0)
                Dim t = NumTy(x)
                If t.Fam = TFam.Int Then Return New Ex(NumSql(x), t)
                Return New Ex(If(name = "FLOOR", "floor(", "ceiling(") & NumSql(x) & ")", If(t.Fam = TFam.Float, SqlTy.Float, SqlTy.Numeric))
            Case "ABS", "SIGN"
                Dim x = arg(0)
                Return New Ex(name.ToLowerInvariant() & "(" & NumSql(x) & ")", NumTy(x))
            Case "POWER", "SQRT"
                ' The result is always double precision. SQL Server's POWER returns the type of
                ' its first argument, so POWER(2, -1) gives 0 there and 0.5 here.
                Return New Ex(name.ToLowerInvariant() & "(" & String.Join(", ", ps.Select(Function(p) "CAST(" & NumSql(GenScalar(p, sc)) & " AS double precision)")) & ")", SqlTy.Float)
            Case "COUNT", "COUNT_BIG"
                Dim inner = If(ps.Count = 0, "*", distinct & Typed(arg(0)))
                Return New Ex("CAST(count(" & inner & ")" & Over(f.OverClause, sc) & " AS " & If(name = "COUNT", "integer", "bigint") & ")", If(name = "COUNT", SqlTy.Int4, SqlTy.BigInt))
            Case "SUM"
                Dim x = arg(0)
                Dim t = NumTy(x)
                Dim s = "sum(" & distinct & NumSql(x) & ")" & Over(f.OverClause, sc)
                If t.Fam = TFam.Int Then
                    Dim rt = If(t.IntSize = 8, SqlTy.BigInt, SqlTy.Int4)
                    Return New Ex("CAST(" & s & " AS " & rt.Pg & ")", rt)
                End If
                Return New Ex(s, If(t.Fam = TFam.Float, SqlTy.Float, If(t.Fam = TFam.Numeric, SqlTy.Numeric, t)))
            Case "AVG"
                Dim x = arg(0)
                Dim t = NumTy(x)
                Dim s = "avg(" & distinct & NumSql(x) & ")" & Over(f.OverClause, sc)
                If t.Fam = TFam.Int Then Return New Ex("CAST(trunc(" & s & ") AS " & If(t.IntSize = 8, "bigint", "integer") & ")", If(t.IntSize = 8, SqlTy.BigInt, SqlTy.Int4))
                Return New Ex(s, If(t.Fam = TFam.Float, SqlTy.Float, SqlTy.Numeric))
            Case "MAX", "MIN"
                Dim x = arg(0)
                If EffTy(x).Fam = TFam.Bool Then
                    ' MAX and MIN on a bit value become bool_or and bool_and, whereas SQL Server
                    ' rejects bit as an operand of MAX and MIN.
                    Return New Ex(If(name = "MAX", "bool_or(", "bool_and(") & x.Sql & ")" & Over(f.OverClause, sc), SqlTy.Bool)
                End If
                Return New Ex(name.ToLowerInvariant() & "(" & distinct & Typed(x) & ")" & Over(f.OverClause, sc), EffTy(x))
            Case "ROW_NUMBER", "RANK", "DENSE_RANK"
                Return New Ex(name.ToLowerInvariant() & "()" & Over(f.OverClause, sc), SqlTy.BigInt)
            Case "NEWID"
                ' gen_random_uuid() prints lower-case hex digits, whereas SQL Server's NEWID
                ' converted to a string prints upper-case ones.
                Return New Ex("CAST(gen_random_uuid() AS varchar(36))", SqlTy.Text)
            Case Else
                Dim args = ps.Select(Function(p) Typed(GenScalar(p, sc)))
                Return New Ex(PgIdent(name) & "(" & distinct & String.Join(", ", args) & ")" & Over(f.OverClause, sc), SqlTy.Unknown)
        End Select
    End Function

    Private Function NumericSql(x As Ex) As String
        Dim t = NumTy(x)
        If t.Fam = TFam.Float Then Return "CAST(" & NumSql(x) & " AS numeric)"
        Return NumSql(x)
    End Function

    ''' <summary>FORMAT(value, '.NET pattern') with the patterns the program uses.</summary>
    Private Function GenFormat(v As Ex, fmtExpr As ScalarExpression) As Ex
        Dim sl = TryCast(fmtExpr, StringLiteral)
        If sl Is Nothing Then Throw New TranslationException("FORMAT needs a literal pattern.")
        Dim fmt = sl.Value
        Dim t = EffTy(v)
        ' Standard numeric formats: Dn, Nn, #,##0 ...
        If fmt.Length >= 1 AndAlso (fmt(0) = "D"c OrElse fmt(0) = "d"c) AndAlso fmt.Length <= 3 AndAlso fmt.Skip(1).All(AddressOf Char.IsDigit) AndAlso (t.IsNumber OrElse v.Kind = ExKind.NumLit) Then
            Dim n = If(fmt.Length > 1, CInt(fmt.Substring(1)), 1)
            Return New Ex("rems_fmt_d(" & NumSql(v) & ", " & n & ")", SqlTy.Text)
        End If
        If fmt.Contains("#") OrElse fmt.Contains("0") AndAlso Not fmt.Any(Function(ch) "yMdHhmsf".Contains(ch)) OrElse fmt.StartsWith("N") Then
            Dim decimals = 0
            Dim dot = fmt.IndexOf("."c)
            If fmt.StartsWith("N") Then
                decimals = If(fmt.Length > 1, CInt(fmt.Substring(1)), 2)
            ElseIf dot >= 0 Then
                decimals = fmt.Length - dot - 1
            End If
            Dim grouped = fmt.Contains(",") OrElse fmt.StartsWith("N")
            ' When the integer part needs more than the 18 digit places of this pattern, to_char
            ' prints # signs, while SQL Server's FORMAT prints every digit.
            Dim intPart = If(grouped, "999,999,999,999,999,990", "999999999999999990")
            Dim pat = "FM" & intPart & If(decimals > 0, "." & New String("0"c, decimals), "")
            Return New Ex("to_char(" & NumSql(v) & ", '" & pat & "')", SqlTy.Text)
        End If
        ' Custom date/time pattern -> to_char
        Dim x2 = TsSql(v)
        Dim pg As New StringBuilder()
        Dim i = 0
        While i < fmt.Length
            Dim ch = fmt(i)
            Dim j = i
            While j < fmt.Length AndAlso fmt(j) = ch
                j += 1
            End While
            Dim run = j - i
            Select Case ch
                Case "y"c : pg.Append(If(run >= 3, "YYYY", If(run = 2, "YY", "FMYY")))
                ' Month and day names come from to_char without the TM prefix, so they are
                ' English. SQL Server's FORMAT without a culture argument uses the culture of the
                ' session language.
                Case "M"c : pg.Append(If(run >= 4, "FMMonth", If(run = 3, "Mon", If(run = 2, "MM", "FMMM"))))
                Case "d"c : pg.Append(If(run >= 4, "FMDay", If(run = 3, "Dy", If(run = 2, "DD", "FMDD"))))
                Case "H"c : pg.Append(If(run >= 2, "HH24", "FMHH24"))
                Case "h"c : pg.Append(If(run >= 2, "HH12", "FMHH12"))
                Case "m"c : pg.Append(If(run >= 2, "MI", "FMMI"))
                Case "s"c : pg.Append(If(run >= 2, "SS", "FMSS"))
                ' "F" is handled like "f" and keeps trailing zeros, while .NET's "F" specifiers
                ' drop them. Runs other than 3, 6 and 7 raise a TranslationException, where .NET
                ' accepts runs of 1 to 7.
                Case "f"c, "F"c
                    ' PG keeps microseconds: fff = MS, ffffff = US, fffffff = US and a 0.
                    Select Case run
                        Case 3 : pg.Append("MS")
                        Case 6 : pg.Append("US")
                        Case 7 : pg.Append("US""0""")
                        Case Else : Throw New TranslationException("Unsupported FORMAT fraction: " & fmt)
                    End Select
                ' Every run of "t" becomes AM or PM, while .NET's single "t" gives only the first
                ' letter, A or P.
                Case "t"c : pg.Append("AM")
                Case "'"c, """"c
                    Dim k = fmt.IndexOf(ch, i + 1)
                    If k < 0 Then k = fmt.Length
                    pg.Append("""" & fmt.Substring(i + 1, k - i - 1).Replace("""", "\""") & """")
                    j = Math.Min(k + 1, fmt.Length)
                Case "\"c
                    If i + 1 < fmt.Length Then pg.Append("""" & fmt(i + 1) & """")
                    j = i + 2
                Case Else
                    pg.Append("""" & New String(ch, run).Replace("""", "\""") & """")
            End Select
            i = j
        End While
        Return New Ex("to_char(" & x2 & ", '" & pg.ToString().Replace("'", "''") & "')", SqlTy.Text)
    End Function

    ' ---------------------------------------------------------------- boolean expressions

    Friend Function GenBool(b As BooleanExpression, sc As Scope) As String
        Select Case True
            Case TypeOf b Is BooleanComparisonExpression
                Dim c = DirectCast(b, BooleanComparisonExpression)
                Dim op As String
                Select Case c.ComparisonType
                    Case BooleanComparisonType.Equals : op = " = "
                    Case BooleanComparisonType.GreaterThan : op = " > "
                    Case BooleanComparisonType.LessThan : op = " < "
                    Case BooleanComparisonType.GreaterThanOrEqualTo, BooleanComparisonType.NotLessThan : op = " >= "
                    Case BooleanComparisonType.LessThanOrEqualTo, BooleanComparisonType.NotGreaterThan : op = " <= "
                    Case BooleanComparisonType.NotEqualToBrackets, BooleanComparisonType.NotEqualToExclamation : op = " <> "
                    Case BooleanComparisonType.IsDistinctFrom : op = " IS DISTINCT FROM "
                    Case BooleanComparisonType.IsNotDistinctFrom : op = " IS NOT DISTINCT FROM "
                    Case Else : Throw New TranslationException("Unsupported comparison: " & c.ComparisonType.ToString())
                End Select
                Dim a = GenScalar(c.FirstExpression, sc)
                Dim d = GenScalar(c.SecondExpression, sc)
                Dim sa As String = Nothing, sd As String = Nothing
                Operands(a, d, sa, sd, True)
                Return sa & op & sd
            Case TypeOf b Is BooleanBinaryExpression
                Dim bb = DirectCast(b, BooleanBinaryExpression)
                If bb.BinaryExpressionType = BooleanBinaryExpressionType.And Then
                    Return AndChild(bb.FirstExpression, sc) & " AND " & AndChild(bb.SecondExpression, sc)
                End If
                Return GenBool(bb.FirstExpression, sc) & " OR " & GenBool(bb.SecondExpression, sc)
            Case TypeOf b Is BooleanParenthesisExpression
                Return "(" & GenBool(DirectCast(b, BooleanParenthesisExpression).Expression, sc) & ")"
            Case TypeOf b Is BooleanNotExpression
                Return "NOT (" & GenBool(DirectCast(b, BooleanNotExpression).Expression, sc) & ")"
            Case TypeOf b Is BooleanIsNullExpression
                Dim n = DirectCast(b, BooleanIsNullExpression)
                Return Typed(GenScalar(n.Expression, sc)) & If(n.IsNot, " IS NOT NULL", " IS NULL")
            Case TypeOf b Is InPredicate
                Return GenIn(DirectCast(b, InPredicate), sc)
            Case TypeOf b Is LikePredicate
                Dim l = DirectCast(b, LikePredicate)
                Dim a = GenScalar(l.FirstExpression, sc)
                Dim p = GenScalar(l.SecondExpression, sc)
                ' LIKE keeps PostgreSQL's pattern syntax, so SQL Server's bracket classes such as
                ' [a-c] or [^0-9] match literal brackets here instead of character sets.
                Dim s = "rems_fold_like(" & TextSql(a) & ")" & If(l.NotDefined, " NOT LIKE ", " LIKE ") & "rems_fold_like(" & TextSql(p) & ")"
                ' SQL Server has no default escape character; PG's is the backslash.
                s &= " ESCAPE " & If(l.EscapeExpression Is Nothing, "''", TextSql(GenScalar(l.EscapeExpression, sc)))
                Return s
            Case TypeOf b Is ExistsPredicate
                Return "EXISTS (" & GenQuery(DirectCast(b, ExistsPredicate).Subquery.QueryExpression, sc, False, Nothing).Sql & ")"
            Case TypeOf b Is BooleanTernaryExpression
                Dim t = DirectCast(b, BooleanTernaryExpression)
                Dim a = GenScalar(t.FirstExpression, sc)
                Dim lo = GenScalar(t.SecondExpression, sc)
                Dim hi = GenScalar(t.ThirdExpression, sc)
                Dim sa As String = Nothing, sl As String = Nothing, sh As String = Nothing, sa2 As String = Nothing
                Operands(a, lo, sa, sl, True)
                Operands(a, hi, sa2, sh, True)
                Return sa & If(t.TernaryExpressionType = BooleanTernaryExpressionType.NotBetween, " NOT BETWEEN ", " BETWEEN ") & sl & " AND " & sh
            Case TypeOf b Is SubqueryComparisonPredicate
                Dim s = DirectCast(b, SubqueryComparisonPredicate)
                Dim a = GenScalar(s.Expression, sc)
                Dim q = GenQuery(s.Subquery.QueryExpression, sc, False, Nothing)
                Dim op = s.ComparisonType.ToString()
                Dim ops As New Dictionary(Of String, String) From {{"Equals", "="}, {"GreaterThan", ">"}, {"LessThan", "<"},
                    {"GreaterThanOrEqualTo", ">="}, {"LessThanOrEqualTo", "<="}, {"NotEqualToBrackets", "<>"}, {"NotEqualToExclamation", "<>"}}
                Dim quant = If(s.SubqueryComparisonPredicateType = SubqueryComparisonPredicateType.All, "ALL", "ANY")
                Return Typed(a) & " " & ops(op) & " " & quant & " (" & q.Sql & ")"
            Case Else
                Throw New TranslationException("Unsupported condition: " & b.GetType().Name)
        End Select
    End Function

    Private Function AndChild(b As BooleanExpression, sc As Scope) As String
        Dim s = GenBool(b, sc)
        Dim bb = TryCast(b, BooleanBinaryExpression)
        If bb IsNot Nothing AndAlso bb.BinaryExpressionType = BooleanBinaryExpressionType.Or Then Return "(" & s & ")"
        Return s
    End Function

    ''' <summary>Operands of a comparison with SQL Server's implicit conversions and Japanese_CI_AS text comparison.</summary>
    Private Sub Operands(a As Ex, b As Ex, ByRef sa As String, ByRef sb As String, foldText As Boolean)
        Dim ta = EffTy(a), tb = EffTy(b)
        Dim aText = ta.Fam = TFam.Text, bText = tb.Fam = TFam.Text
        Dim aLoose = a.Kind = ExKind.NullLit OrElse (a.Kind = ExKind.Param AndAlso ta.Fam = TFam.Unknown)
        Dim bLoose = b.Kind = ExKind.NullLit OrElse (b.Kind = ExKind.Param AndAlso tb.Fam = TFam.Unknown)
        If (aText AndAlso (bText OrElse bLoose)) OrElse (bText AndAlso aLoose) Then
            If a.Kind = ExKind.NullLit OrElse b.Kind = ExKind.NullLit OrElse Not foldText Then
                sa = TextSql(a) : sb = TextSql(b)
            Else
                sa = "rems_fold(" & TextSql(a) & ")" : sb = "rems_fold(" & TextSql(b) & ")"
            End If
            Return
        End If
        If a.IsWeak AndAlso Not b.IsWeak Then
            sb = b.Sql
            sa = WeakAgainst(a, b, sb)
        ElseIf b.IsWeak AndAlso Not a.IsWeak Then
            sa = a.Sql
            sb = WeakAgainst(b, a, sa)
        ElseIf a.IsWeak AndAlso b.IsWeak Then
            sa = Typed(a) : sb = Typed(b)
        Else
            If ta.Fam = TFam.Unknown OrElse tb.Fam = TFam.Unknown OrElse SameFamily(ta, tb) Then
                sa = a.Sql : sb = b.Sql
            ElseIf ta.Rank > tb.Rank Then
                sa = a.Sql : sb = ConvertSql(b, ta)
            Else
                sa = ConvertSql(a, tb) : sb = b.Sql
            End If
        End If
    End Sub

    ''' <summary>An untyped operand (parameter, literal) compared with a typed expression.</summary>
    Private Function WeakAgainst(w As Ex, other As Ex, ByRef otherSql As String) As String
        Dim o = EffTy(other)
        Select Case w.Kind
            Case ExKind.NullLit
                Return "NULL"
            Case ExKind.StrLit
                If o.Fam = TFam.Int AndAlso w.Sql = "''" Then Return "0"
                Return w.Sql
        End Select
        Dim d = w.Ty
        If o.Fam = TFam.Unknown OrElse d.Fam = TFam.Unknown OrElse d.Fam = TFam.Text OrElse d.Fam = o.Fam Then
            If d.Fam = TFam.Int AndAlso o.Fam = TFam.Int AndAlso d.IntSize > o.IntSize Then Return Typed(w)
            Return w.Sql
        End If
        If d.IsNumber AndAlso o.IsNumber Then Return If(d.Rank > o.Rank, Typed(w), w.Sql)
        If d.IsTemporal AndAlso o.IsTemporal Then Return If(d.Rank > o.Rank, Typed(w), w.Sql)
        If o.Fam = TFam.Text Then
            otherSql = ConvertSql(other, d)
            Return w.Sql
        End If
        Return w.Sql
    End Function

    Private Function GenIn(p As InPredicate, sc As Scope) As String
        Dim a = GenScalar(p.Expression, sc)
        Dim notKw = If(p.NotDefined, " NOT IN ", " IN ")
        If p.Subquery IsNot Nothing Then
            Dim q = GenQuery(p.Subquery.QueryExpression, sc, False, Nothing)
            Dim qt = If(q.Cols.Count > 0, q.Cols(0).Ty, SqlTy.Unknown)
            If EffTy(a).Fam = TFam.Text AndAlso (qt.Fam = TFam.Text OrElse qt.Fam = TFam.Unknown) Then
                Return "rems_fold(" & TextSql(a) & ")" & notKw & "(SELECT rems_fold(CAST(_s.c AS varchar)) FROM (" & q.Sql & ") AS _s(c))"
            End If
            Dim la = Typed(a)
            If a.Kind = ExKind.Normal AndAlso qt.Fam <> TFam.Unknown AndAlso a.Ty.Fam <> TFam.Unknown AndAlso Not SameFamily(a.Ty, qt) Then
                If qt.Rank > a.Ty.Rank Then la = ConvertSql(a, qt) Else Return la & notKw & "(SELECT " & ConvertSql(New Ex("_s.c", qt), a.Ty) & " FROM (" & q.Sql & ") AS _s(c))"
            End If
            Return la & notKw & "(" & q.Sql & ")"
        End If
        Dim vals = p.Values.Select(Function(v) GenScalar(v, sc)).ToList()
        Dim ta = EffTy(a)
        If ta.Fam = TFam.Text AndAlso vals.All(Function(v) EffTy(v).Fam = TFam.Text OrElse v.Kind = ExKind.NullLit OrElse (v.Kind = ExKind.Param AndAlso v.Ty.Fam = TFam.Unknown)) Then
            Return "rems_fold(" & TextSql(a) & ")" & notKw & "(" & String.Join(", ", vals.Select(Function(v) "rems_fold(" & TextSql(v) & ")")) & ")"
        End If
        Dim lhs As String = Nothing
        Dim parts As New List(Of String)
        For Each v In vals
            Dim sa As String = Nothing, sv As String = Nothing
            Operands(a, v, sa, sv, False)
            If lhs Is Nothing Then lhs = sa
            parts.Add(sv)
        Next
        If lhs Is Nothing Then lhs = Typed(a)
        Return lhs & notKw & "(" & String.Join(", ", parts) & ")"
    End Function
End Class
