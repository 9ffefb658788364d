' SQL Server stand-in: 翻訳した文を PostgreSQL で実行し、結果・件数・エラーを TDS で返す。
Option Strict On

Imports System.Threading
Imports Npgsql
Imports NpgsqlTypes

''' <summary>SQL Server のエラー番号に写した PG のエラー</summary>
Public Structure MappedError
    ''' <summary>
    ''' Runs a T-SQL batch by translating it into PostgreSQL statements and executing them in order
    ''' on the session's Npgsql connection. Result sets, ERROR tokens and one DONE (DONEINPROC
    ''' inside RPC) per statement are written into a TdsWriter. ExecuteTsql stops at the first
    ''' failure or pending attention. Inside an explicit transaction, ExecuteStatement wraps each
    ''' statement in a savepoint and truncates any partial output when the statement fails. MapError
    ''' turns PostgreSQL SQLSTATEs into SQL Server error numbers and messages.
    ''' </summary>
    Public Number As Integer
    Public Severity As Byte
    Public State As Byte
    Public Message As String
End Structure

Partial Public Class TdsSession

    ''' <summary>T-SQL を翻訳して順に実行する。DONE (RPC 内は DONEINPROC) を文ごとに書く。成功なら True。</summary>
    Private Function ExecuteTsql(tsql As String, paramTypes As IDictionary(Of String, String), params As List(Of RpcParam),
                                 w As TdsWriter, inProc As Boolean) As Boolean
        Dim doneToken = If(inProc, TokDoneInProc, TokDone)
        Dim stmts As List(Of TranslatedStatement)
        Try
            stmts = translator.Translate(tsql, paramTypes)
        Catch ex As Exception
            Log($"#{id} error 50000: translation: {ex.Message} | {Shorten(tsql)}")
            w.Message(True, 50000, 1, 16, "SQL Server stand-in could not translate the statement: " & ex.Message)
            w.Done(doneToken, If(inProc, DoneMore, DoneFinal) Or DoneError, 0, 0)
            Return False
        End Try
        If stmts Is Nothing OrElse stmts.Count = 0 Then
            w.Done(doneToken, If(inProc, DoneMore, DoneFinal), 0, 0)
            Return True
        End If

        ' 自動コミット中に複数の文へ分かれたら、1 つの PG トランザクションで実行する (LOCK TABLE など)
        Dim implicitTx As NpgsqlTransaction = Nothing
        If tx Is Nothing AndAlso stmts.Where(Function(s) Not String.IsNullOrWhiteSpace(s.PgSql)).Count() > 1 Then
            implicitTx = pg.BeginTransaction()
        End If

        Dim ok = True
        Try
            For i = 0 To stmts.Count - 1
                If AttentionPending Then
                    ok = False
                    Exit For
                End If
                Dim last = (i = stmts.Count - 1)
                Dim more = If(inProc OrElse Not last, DoneMore, DoneFinal)
                Dim r = ExecuteStatement(stmts(i), params, w, If(implicitTx, tx), tsql)
                If r.Ok Then
                    w.Done(doneToken, more Or r.Status, r.CurCmd, r.Count)
                Else
                    ok = False
                    If AttentionPending Then Exit For ' クライアントは DONE(ATTN) まで読み捨てる
                    w.Done(doneToken, If(inProc, DoneMore, DoneFinal) Or DoneError, 0, 0)
                    Exit For
                End If
            Next
        Finally
            If implicitTx IsNot Nothing Then
                Try
                    If ok Then implicitTx.Commit() Else implicitTx.Rollback()
                Catch ex As Exception
                    Log($"#{id} error: implicit transaction end: {ex.Message}")
                End Try
                implicitTx.Dispose()
            End If
        End Try
        Return ok
    End Function

    Private Structure StatementResult
        Public Ok As Boolean
        Public Status As UShort
        Public CurCmd As UShort
        Public Count As Long
    End Structure

    ''' <summary>1 文を実行し、結果セット (SELECT) か ERROR を書く。DONE は呼び出し側。</summary>
    Private Function ExecuteStatement(st As TranslatedStatement, params As List(Of RpcParam), w As TdsWriter,
                                      transaction As NpgsqlTransaction, tsql As String) As StatementResult
        Dim res As New StatementResult With {.Ok = True}
        Dim kind = If(st.Kind, "OTHER").ToUpperInvariant()
        If String.IsNullOrWhiteSpace(st.PgSql) Then Return res

        ' 明示トランザクション中は文ごとにセーブポイント: 失敗しても SQL Server と同じくトランザクションは使える
        Dim useSavepoint = transaction IsNot Nothing AndAlso transaction Is tx
        Dim mark = w.Length
        Try
            If useSavepoint Then transaction.Save("tds_stmt")
            Using cmd As New NpgsqlCommand(st.PgSql, pg, transaction)
                cmd.CommandTimeout = 0 ' 時間切れはクライアントがアテンションで知らせる
                If params IsNot Nothing Then
                    For Each p In params
                        Dim np As New NpgsqlParameter(p.Name, NpgsqlDbType.Unknown)
                        Dim txt = p.ToPgText()
                        np.Value = If(txt Is Nothing, CObj(DBNull.Value), txt)
                        cmd.Parameters.Add(np)
                    Next
                End If
                SyncLock cmdLock
                    currentCommand = cmd
                End SyncLock
                Try
                    If AttentionPending Then Throw New OperationCanceledException()
                    Using rdr = cmd.ExecuteReader()
                        Dim sentResult = False
                        Do
                            If kind = "SELECT" AndAlso rdr.FieldCount > 0 AndAlso Not sentResult Then
                                Dim rs = ReadResultSet(rdr, st.ColumnNames)
                                WriteColMetadata(w, rs)
                                WriteRows(w, rs)
                                res.Status = DoneCount
                                res.CurCmd = CmdSelect
                                res.Count = rs.Rows.Count
                                sentResult = True
                            Else
                                While rdr.Read()
                                End While
                            End If
                        Loop While rdr.NextResult()
                        Select Case kind
                            Case "INSERT", "UPDATE", "DELETE", "MERGE"
                                res.Status = DoneCount
                                res.CurCmd = If(kind = "INSERT", CmdInsert, If(kind = "UPDATE", CmdUpdate, If(kind = "DELETE", CmdDelete, CmdMerge)))
                                res.Count = Math.Max(0, rdr.RecordsAffected)
                        End Select
                    End Using
                Finally
                    SyncLock cmdLock
                        currentCommand = Nothing
                    End SyncLock
                End Try
            End Using
            If useSavepoint Then transaction.Release("tds_stmt")
        Catch ex As Exception
            res.Ok = False
            w.Truncate(mark)
            If useSavepoint Then
                Try
                    transaction.Rollback("tds_stmt")
                Catch ex2 As Exception
                    Log($"#{id} rollback to savepoint: {ex2.Message}")
                End Try
            End If
            If AttentionPending Then
                Log($"#{id} attention: statement cancelled | {Shorten(tsql)}")
            ElseIf Volatile.Read(clientGone) <> 0 Then
                Log($"#{id} client disconnected: statement cancelled | {Shorten(tsql)}")
            Else
                Dim e = MapError(ex)
                ' PG との接続が切れたら致命的エラー (重大度 20): クライアントはこの接続をプールへ戻さない
                If (pg.FullState And System.Data.ConnectionState.Broken) <> 0 OrElse pg.State = System.Data.ConnectionState.Closed Then e.Severity = 20
                Log($"#{id} error {e.Number}: {e.Message} | {Shorten(tsql)}" & If(e.Number = 50000, $" | pg: {Shorten(st.PgSql)}", ""))
                w.Message(True, e.Number, e.State, e.Severity, e.Message)
            End If
        End Try
        Return res
    End Function

    ''' <summary>PG のエラーを SQL Server の番号に写す</summary>
    Public Shared Function MapError(ex As Exception) As MappedError
        ' Any exception not matched below keeps number 50000 with severity 16, so the client sees
        ' one generic number where SQL Server would report its own specific error.
        Dim e As New MappedError With {.Number = 50000, .Severity = 16, .State = 1, .Message = ex.Message}
        Dim pe = TryCast(ex, PostgresException)
        If pe Is Nothing Then pe = TryCast(ex.InnerException, PostgresException)
        If pe Is Nothing Then Return e
        e.Message = pe.MessageText
        Select Case pe.SqlState
            Case "55P03" ' lock_not_available
                e.Number = 1222
                e.Message = "Lock request time out period exceeded."
            Case "23505" ' unique_violation
                e.Number = 2627
                e.Severity = 14
                ' Every unique violation is worded as a PRIMARY KEY violation in dbo.<table>, even
                ' for a unique constraint that SQL Server would report as a UNIQUE KEY violation.
                e.Message = $"Violation of PRIMARY KEY constraint '{pe.ConstraintName}'. Cannot insert duplicate key in object 'dbo.{pe.TableName}'." &
                            If(String.IsNullOrEmpty(pe.Detail), "", " " & pe.Detail)
            Case "40P01" ' deadlock_detected
                e.Number = 1205
                e.Severity = 13
                e.State = 51
                e.Message = "Transaction was deadlocked on lock resources with another process and has been chosen as the deadlock victim. Rerun the transaction."
            Case "23503" ' foreign_key_violation
                e.Number = 547
                e.Message = $"The statement conflicted with the FOREIGN KEY constraint ""{pe.ConstraintName}"". {pe.MessageText}"
            Case "23502" ' not_null_violation
                e.Number = 515
                e.Message = $"Cannot insert the value NULL into column '{pe.ColumnName}', table '{pe.TableName}'; column does not allow nulls. INSERT fails."
            Case "22012" ' division_by_zero
                e.Number = 8134
                e.Message = "Divide by zero error encountered."
            Case "22001" ' string_data_right_truncation
                e.Number = 8152
                e.Message = "String or binary data would be truncated."
            Case "22003" ' numeric_value_out_of_range
                e.Number = 8115
                e.Message = "Arithmetic overflow error converting expression to data type. " & pe.MessageText
            Case "57014" ' query_canceled
                e.Number = 3617
                e.Message = "The query was cancelled."
        End Select
        Return e
    End Function

    Private Shared Function Shorten(s As String) As String
        If s Is Nothing Then Return ""
        Dim t = s.Replace(vbCr, " ").Replace(vbLf, " ").Trim()
        While t.Contains("  ")
            t = t.Replace("  ", " ")
        End While
        Return If(t.Length > 400, t.Substring(0, 400) & "…", t)
    End Function

End Class
