' SQL Server stand-in: PostgreSQL への接続文字列と、新しいデータベースを db/*.sql から作る処理。
Option Strict On

Imports System.IO
Imports System.Text
Imports Npgsql

Public Module DatabaseSetup

    Private ReadOnly CreateGate As New Object

    ''' <summary>このマシンのタイムゾーン (IANA 名): PG の localtimestamp を Mono の Now と合わせる</summary>
    Public Function LocalZone() As String
        Dim tz = TimeZoneInfo.Local
        If tz.HasIanaId Then Return tz.Id
        Dim iana As String = Nothing
        If TimeZoneInfo.TryConvertWindowsIdToIanaId(tz.Id, iana) Then Return iana
        ' A machine zone that has no IANA name gives UTC here, so PostgreSQL's local timestamps
        ' can differ from the machine clock, while SQL Server's GETDATE reads the host's local
        ' time.
        Return "UTC"
    End Function

    Public Function PgConnectionString(pgDb As String, Optional pooling As Boolean = True) As String
        Dim b As New NpgsqlConnectionStringBuilder(Settings.PgBase)
        b.Database = pgDb
        b.Timezone = LocalZone()
        b.CommandTimeout = 0
        If Not pooling Then b.Pooling = False
        b.IncludeErrorDetail = True
        If String.IsNullOrEmpty(b.ApplicationName) Then b.ApplicationName = "SqlServer stand-in"
        Return b.ConnectionString
    End Function

    Private Function Quote(name As String) As String
        Return """" & name.Replace("""", """""") & """"
    End Function

    Private Sub Exec(conn As NpgsqlConnection, sql As String)
        Using cmd As New NpgsqlCommand(sql, conn)
            cmd.CommandTimeout = 0
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>ログインで指定されたデータベースが PG に無ければ作る (SetupSql, db/*.sql の順)</summary>
    Public Sub EnsureDatabase(pgDb As String)
        SyncLock CreateGate
            Using admin As New NpgsqlConnection(PgConnectionString("postgres", False))
                admin.Open()
                Using cmd As New NpgsqlCommand("SELECT 1 FROM pg_database WHERE datname = @n", admin)
                    cmd.Parameters.AddWithValue("n", pgDb)
                    ' A database that does not exist is made here on demand from the scripts,
                    ' while SQL Server refuses a connection whose initial database is missing.
                    If cmd.ExecuteScalar() IsNot Nothing Then Return
                End Using

                ' 作業用の名前で作り、全部通ってから改名する (途中で止まっても半端な DB は残らない)
                Dim work = pgDb & "__tds_new"
                Log($"creating database {pgDb} from {Settings.DbDir}")
                Exec(admin, $"DROP DATABASE IF EXISTS {Quote(work)} WITH (FORCE)")
                Exec(admin, $"CREATE DATABASE {Quote(work)} TEMPLATE template0 ENCODING 'UTF8'")
                Try
                    Using conn As New NpgsqlConnection(PgConnectionString(work, False))
                        conn.Open()
                        RunScripts(conn)
                    End Using
                    Exec(admin, $"ALTER DATABASE {Quote(work)} RENAME TO {Quote(pgDb)}")
                Catch ex As Exception
                    Log($"ERROR: creating database {pgDb} failed: {ex.Message}")
                    Try
                        Exec(admin, $"DROP DATABASE IF EXISTS {Quote(work)} WITH (FORCE)")
                    Catch
                    End Try
                    Throw
                End Try
                Log($"database {pgDb} created")
            End Using
        End SyncLock
    End Sub

    Private Sub RunScripts(conn As NpgsqlConnection)
        Dim setup = SqlTranslator.SetupSql
        If Not String.IsNullOrWhiteSpace(setup) Then
            Try
                Exec(conn, setup)
            Catch ex As Exception
                Throw New InvalidOperationException("SqlTranslator.SetupSql failed: " & ErrText(ex), ex)
            End Try
        End If
        If Not Directory.Exists(Settings.DbDir) Then
            Throw New DirectoryNotFoundException($"db dir {Settings.DbDir} not found")
        End If
        Dim files = Directory.GetFiles(Settings.DbDir, "*.sql").OrderBy(Function(f) Path.GetFileName(f), StringComparer.Ordinal).ToList()
        Dim translator = SqlTranslator.ForDatabase(conn)
        Dim noParams As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each file In files
            Dim batches = SplitBatches(System.IO.File.ReadAllText(file, Encoding.UTF8))
            For Each b In batches
                If String.IsNullOrWhiteSpace(b.Text) Then Continue For
                Try
                    For Each st In translator.Translate(b.Text, noParams)
                        If String.IsNullOrWhiteSpace(st.PgSql) Then Continue For
                        Exec(conn, st.PgSql)
                    Next
                Catch ex As Exception
                    Dim shown = b.Text.Trim()
                    If shown.Length > 600 Then shown = shown.Substring(0, 600) & "…"
                    Throw New InvalidOperationException($"{Path.GetFileName(file)} batch at line {b.Line}: {ErrText(ex)}{Environment.NewLine}{shown}", ex)
                End Try
            Next
            Log($"  {Path.GetFileName(file)}: {batches.Count} batches")
        Next
    End Sub

    ''' <summary>エラーの 1 行の説明 (PG のエラーは SQLSTATE と本文)</summary>
    Public Function ErrText(ex As Exception) As String
        Dim pe = TryCast(ex, PostgresException)
        If pe Is Nothing Then Return ex.Message
        Return $"{pe.SqlState}: {pe.MessageText}" & If(String.IsNullOrEmpty(pe.Detail), "", $" ({pe.Detail})") &
               If(pe.Position > 0, $" at character {pe.Position}", "")
    End Function

    ''' <summary>GO だけの行で分ける (行番号付き)</summary>
    Public Function SplitBatches(text As String) As List(Of (Text As String, Line As Integer))
        Dim result As New List(Of (Text As String, Line As Integer))
        Dim sb As New StringBuilder()
        Dim startLine = 1
        Dim lineNo = 0
        For Each raw In text.Replace(vbCrLf, vbLf).Split(ChrW(10))
            lineNo += 1
            If raw.Trim().Equals("GO", StringComparison.OrdinalIgnoreCase) Then
                result.Add((sb.ToString(), startLine))
                sb.Clear()
                startLine = lineNo + 1
            Else
                sb.Append(raw).Append(vbLf)
            End If
        Next
        If sb.ToString().Trim().Length > 0 Then result.Add((sb.ToString(), startLine))
        Return result
    End Function

End Module
