' SQL Server stand-in (stubs/SqlServer): part of the T-SQL -> PostgreSQL translator.
' Public surface used by the TDS server: SqlTranslator.ForDatabase(conn).Translate(tsql, paramTypes).
Option Strict On
Option Infer On

Imports System.Text
Imports Npgsql

''' <summary>One PostgreSQL statement made from one T-SQL statement (or a helper statement such as LOCK TABLE).</summary>
Public Class TranslatedStatement
    ''' <summary>PostgreSQL text; parameters stay as @NAME (Npgsql named placeholders).</summary>
    Public Property PgSql As String
    ''' <summary>"SELECT", "INSERT", "UPDATE", "DELETE", "MERGE", "SET", "DDL" or "OTHER" (LOCK TABLE, transaction statements).</summary>
    Public Property Kind As String
    ''' <summary>Nothing, or the result name per column index (entry Nothing = keep PG's name; "" = unnamed column).</summary>
    Public Property ColumnNames As List(Of String)
End Class

''' <summary>The T-SQL text cannot be parsed or uses something the translator does not handle.</summary>
Public Class TranslationException
    Inherits Exception

    Public Sub New(message As String)
        MyBase.New(message)
    End Sub

    Public Sub New(message As String, inner As Exception)
        MyBase.New(message, inner)
    End Sub
End Class

''' <summary>Translates the program's T-SQL to PostgreSQL 15 for one database.</summary>
Public Class SqlTranslator
    Private Shared ReadOnly _cache As New Dictionary(Of String, SqlTranslator)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly _lock As New Object()
    Private _catalog As Catalog
    Private _stale As Boolean = True
    Private _connTemplate As NpgsqlConnection

    ''' <summary>PostgreSQL statements to run once in a new database before the db/ scripts.</summary>
    Public Shared ReadOnly Property SetupSql As String
        Get
            Dim hira As New StringBuilder()
            Dim kata As New StringBuilder()
            For cp = &H3041 To &H3096
                hira.Append(ChrW(cp))
                kata.Append(ChrW(cp + &H60))
            Next
            hira.Append(ChrW(&H309D)).Append(ChrW(&H309E))
            kata.Append(ChrW(&H30FD)).Append(ChrW(&H30FE))
            Dim fold = "translate(lower(normalize(t, NFKC)), '" & hira.ToString() & "', '" & kata.ToString() & "')"
            Dim sb As New StringBuilder()
            ' Japanese_CI_AS: case-, width- and kana-insensitive; "=" also ignores trailing blanks.
            sb.AppendLine("CREATE OR REPLACE FUNCTION rems_fold(t text) RETURNS text LANGUAGE sql IMMUTABLE STRICT PARALLEL SAFE AS $f$ SELECT rtrim(" & fold & ", ' ') $f$;")
            sb.AppendLine("CREATE OR REPLACE FUNCTION rems_fold_like(t text) RETURNS text LANGUAGE sql IMMUTABLE STRICT PARALLEL SAFE AS $f$ SELECT " & fold & " $f$;")
            ' datetime -> varchar as SQL Server's style 0 ("May  1 2024 12:00AM").
            sb.AppendLine("CREATE OR REPLACE FUNCTION rems_dtstr(t timestamp) RETURNS text LANGUAGE sql IMMUTABLE STRICT PARALLEL SAFE AS $f$ SELECT to_char(t, 'Mon ') || lpad(to_char(t, 'FMDD'), 2, ' ') || to_char(t, ' YYYY ') || lpad(to_char(t, 'FMHH12'), 2, ' ') || to_char(t, ':MIAM') $f$;")
            ' REPLACE under Japanese_CI_AS finds the pattern case-, width- and kana-insensitively.
            sb.AppendLine("CREATE OR REPLACE FUNCTION rems_replace(s text, f text, r text) RETURNS text LANGUAGE plpgsql IMMUTABLE STRICT PARALLEL SAFE AS $f$ " &
                          "DECLARE res text := ''; i integer := 1; n integer := length(f); fl text := rems_fold_like(f); " &
                          "BEGIN IF n = 0 OR strpos(rems_fold_like(s), fl) = 0 THEN RETURN s; END IF; " &
                          "WHILE i <= length(s) LOOP IF rems_fold_like(substr(s, i, n)) = fl THEN res := res || r; i := i + n; " &
                          "ELSE res := res || substr(s, i, 1); i := i + 1; END IF; END LOOP; RETURN res; END $f$;")
            ' FORMAT(n, 'Dw'): at least w digits, never cut.
            sb.AppendLine("CREATE OR REPLACE FUNCTION rems_fmt_d(v numeric, w integer) RETURNS text LANGUAGE sql IMMUTABLE STRICT PARALLEL SAFE AS $f$ SELECT CASE WHEN v < 0 THEN '-' ELSE '' END || lpad(abs(v)::text, greatest(w, length(abs(v)::text)), '0') $f$;")
            Return sb.ToString()
        End Get
    End Property

    ''' <summary>The translator of conn's database (cached per database name). Call it with the session's idle
    ''' connection before Translate: the schema catalog is (re)loaded through a clone of that connection.</summary>
    Public Shared Function ForDatabase(conn As NpgsqlConnection) As SqlTranslator
        Dim t As SqlTranslator = Nothing
        SyncLock _cache
            If Not _cache.TryGetValue(conn.Database, t) Then
                t = New SqlTranslator()
                _cache(conn.Database) = t
            End If
        End SyncLock
        SyncLock t._lock
            If t._connTemplate Is Nothing Then t._connTemplate = conn.CloneWith(conn.ConnectionString)
        End SyncLock
        Return t
    End Function

    Private Function GetCatalog() As Catalog
        SyncLock _lock
            If _stale AndAlso _connTemplate IsNot Nothing Then
                Try
                    Using c = _connTemplate.CloneWith(_connTemplate.ConnectionString)
                        c.Open()
                        _catalog = Catalog.Load(c)
                        _stale = False
                    End Using
                Catch ex As Exception
                    If _catalog Is Nothing Then _catalog = New Catalog()
                End Try
            End If
            If _catalog Is Nothing Then _catalog = New Catalog()
            Return _catalog
        End SyncLock
    End Function

    ''' <summary>Translates a T-SQL batch (several statements, GO-separated batches allowed).</summary>
    ''' <param name="paramTypes">parameter name (with @) -> declared T-SQL type; empty for a plain batch.</param>
    Public Function Translate(tsql As String, paramTypes As IDictionary(Of String, String)) As List(Of TranslatedStatement)
        Dim cat = GetCatalog()
        Dim g As New TGen(cat, paramTypes)
        Dim result = g.TranslateBatch(tsql)
        If g.DdlSeen Then
            SyncLock _lock
                _catalog = g.Cat
                _stale = True
            End SyncLock
        End If
        Return result
    End Function
End Class
