' SQL Server stand-in: 1 クライアント接続 (PRELOGIN, LOGIN7, 要求ループ, トランザクション, アテンション, 接続リセット)。
Option Strict On

Imports System.Collections.Concurrent
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports Npgsql

Partial Public Class TdsSession

    Private Shared nextDescriptor As Long

    Private ReadOnly id As Integer
    Private ReadOnly client As TcpClient
    Private ReadOnly peer As String
    Private stream As NetworkStream
    Private packetSize As Integer = 4096
    Private ReadOnly queue As New BlockingCollection(Of TdsMessage)

    Private dbName As String
    Private pg As NpgsqlConnection
    Private tx As NpgsqlTransaction
    Private txDescriptor As Long
    Private translator As SqlTranslator

    ''' <summary>1 = アテンションを受けたが DONE(ATTN) をまだ返していない</summary>
    Private attention As Integer
    ''' <summary>クライアントが接続を切った (Mono の SqlClient は同期の CommandTimeout で接続ごと切る)</summary>
    Private clientGone As Integer
    ''' <summary>要求の応答に付けて返したアテンション応答の数 (待ち行列のアテンションを読み飛ばす)</summary>
    Private attentionAcked As Integer
    Private currentCommand As NpgsqlCommand
    Private ReadOnly cmdLock As New Object

    Public Sub New(sessionId As Integer, tcp As TcpClient)
        id = sessionId
        client = tcp
        peer = If(tcp.Client.RemoteEndPoint?.ToString(), "?")
    End Sub

    ''' <summary>接続の処理 (専用スレッドで呼ばれる)</summary>
    Public Sub Run()
        Dim reason = "closed"
        Try
            client.NoDelay = True
            stream = client.GetStream()
            Dim reader As New TdsPacketReader(stream)
            If Not Handshake(reader) Then Return
            Dim t As New Thread(Sub() ReadLoop(reader))
            t.IsBackground = True
            t.Start()
            For Each msg In queue.GetConsumingEnumerable()
                HandleMessage(msg)
            Next
        Catch ex As IOException
            reason = ex.Message
        Catch ex As SocketException
            reason = ex.Message
        Catch ex As ObjectDisposedException
            reason = "closed"
        Catch ex As Exception
            reason = $"{ex.GetType().Name}: {ex.Message}"
            Dim where = If(ex.StackTrace, "").Split(ChrW(10)).FirstOrDefault()
            Log($"#{id} error: {reason} {If(where, "").Trim()}")
        Finally
            Cleanup()
            If dbName IsNot Nothing Then Log($"#{id} disconnect ({reason})")
        End Try
    End Sub

    ''' <summary>停止時: ソケットを閉じ、実行中の PG コマンドを取り消す</summary>
    Public Sub Abort()
        CancelCurrent()
        Try
            client.Client.Shutdown(SocketShutdown.Both)
        Catch
        End Try
        Try
            client.Close()
        Catch
        End Try
    End Sub

    Private Sub Cleanup()
        CancelCurrent()
        Try
            If tx IsNot Nothing Then tx.Rollback()
        Catch
        End Try
        tx = Nothing
        Try
            pg?.Dispose()
        Catch
        End Try
        Try
            client.Close()
        Catch
        End Try
        queue.Dispose()
    End Sub

    ''' <summary>受信スレッド: メッセージを待ち行列へ。アテンションは実行中のコマンドをすぐ取り消す。</summary>
    Private Sub ReadLoop(reader As TdsPacketReader)
        Try
            Do
                Dim msg = reader.ReadMessage()
                If msg Is Nothing Then Exit Do
                If msg.Type = PktAttention Then
                    Interlocked.Exchange(attention, 1)
                    CancelCurrent()
                End If
                queue.Add(msg)
            Loop
        Catch ex As Exception
            ' 接続が切れた
        Finally
            Interlocked.Exchange(clientGone, 1)
            CancelCurrent()
            Try
                queue.CompleteAdding()
            Catch
            End Try
        End Try
    End Sub

    Private Sub CancelCurrent()
        SyncLock cmdLock
            If currentCommand IsNot Nothing Then
                Try
                    currentCommand.Cancel()
                Catch
                End Try
            End If
        End SyncLock
    End Sub

    Private ReadOnly Property AttentionPending As Boolean
        Get
            Return Volatile.Read(attention) <> 0
        End Get
    End Property

    ' ------------------------------------------------------------------
    ' PRELOGIN / LOGIN7
    ' ------------------------------------------------------------------
    Private Function Handshake(reader As TdsPacketReader) As Boolean
        Dim msg = reader.ReadMessage()
        If msg Is Nothing Then Return False
        If msg.Type = PktPrelogin Then
            SendPrelogin()
            msg = reader.ReadMessage()
            If msg Is Nothing Then Return False
        End If
        If msg.Type <> PktLogin7 Then
            Log($"#{id} {peer}: unexpected packet 0x{msg.Type:X2} before login (TLS is not supported)")
            Return False
        End If

        Dim login = ParseLogin7(msg.Data)
        Dim w As New TdsWriter()
        ' One login name and password from settings is accepted, with the user name compared
        ' without case, while SQL Server checks its own logins; an integrated (SSPI) login carries
        ' no user name here and so fails.
        If Not String.Equals(login.User, Settings.LoginUser, StringComparison.OrdinalIgnoreCase) OrElse login.Password <> Settings.LoginPassword Then
            Log($"#{id} {peer}: login failed for user '{login.User}'")
            w.Message(True, 18456, 1, 14, $"Login failed for user '{login.User}'.")
            w.Done(TokDone, DoneError, 0, 0)
            w.SendTo(stream, packetSize)
            Return False
        End If

        dbName = If(String.IsNullOrEmpty(login.Database), "master", login.Database)
        Dim pgDb = If(dbName.Equals("master", StringComparison.OrdinalIgnoreCase), "postgres", dbName.ToLowerInvariant())
        Try
            Try
                pg = New NpgsqlConnection(PgConnectionString(pgDb))
                pg.Open()
            Catch ex As PostgresException When ex.SqlState = "3D000"
                ' まだ無いデータベース: db/ から作る
                pg.Dispose()
                EnsureDatabase(pgDb)
                pg = New NpgsqlConnection(PgConnectionString(pgDb))
                pg.Open()
            End Try
            translator = SqlTranslator.ForDatabase(pg)
        Catch ex As Exception
            Dim reason = ErrText(ex).Replace(vbCr, "").Replace(vbLf, " ")
            Log($"#{id} {peer}: cannot open database '{dbName}': {reason}")
            w.Message(True, 4060, 1, 11, $"Cannot open database ""{dbName}"" requested by the login. The login failed. ({reason})")
            w.Message(True, 18456, 1, 14, $"Login failed for user '{login.User}'.")
            w.Done(TokDone, DoneError, 0, 0)
            w.SendTo(stream, packetSize)
            dbName = Nothing
            Return False
        End Try

        Dim requested = If(login.PacketSize <= 0, 4096, login.PacketSize)
        Dim newSize = Math.Max(512, Math.Min(32767, requested))

        w.EnvChangeString(1, dbName, "master")
        w.Message(False, 5701, 2, 0, $"Changed database context to '{dbName}'.")
        w.EnvChangeBinary(7, ServerCollation, Nothing)
        w.EnvChangeString(2, "us_english", "")
        w.Message(False, 5703, 1, 0, "Changed language setting to us_english.")
        w.WriteToken(TokLoginAck, Sub(t)
                                      t.WriteByte(1)                     ' SQL_TSQL
                                      ' The LOGINACK always claims TDS 7.4 whatever version the
                                      ' client sent in LOGIN7, whereas SQL Server answers with the
                                      ' version it agrees on with the client.
                                      t.WriteBytes({&H74, 0, 0, &H4})   ' TDS 7.4
                                      t.WriteBVarChar("Microsoft SQL Server")
                                      t.WriteBytes({15, 0, &H7, &HD0})   ' 15.0.2000
                                  End Sub)
        If login.HasFeatureExt Then
            ' FeatureExt (SessionRecovery, GlobalTransactions) は何も認めない: 終端だけ
            w.WriteByte(TokFeatureExtAck)
            w.WriteByte(&HFF)
        End If
        w.EnvChangeString(4, newSize.ToString(Globalization.CultureInfo.InvariantCulture), packetSize.ToString(Globalization.CultureInfo.InvariantCulture))
        w.Done(TokDone, DoneFinal, 0, 0)
        w.SendTo(stream, packetSize)
        packetSize = newSize
        Log($"#{id} connect {peer} user={login.User} db={dbName} app={login.AppName} host={login.HostName}")
        Return True
    End Function

    Private Sub SendPrelogin()
        ' VERSION, ENCRYPTION (ENCRYPT_NOT_SUP), INSTOPT, THREADID, MARS
        Dim opts As New List(Of (Token As Byte, Data As Byte()))
        opts.Add((0, New Byte() {15, 0, &H7, &HD0, 0, 0}))
        ' Because encryption is never offered, a client that insists on encryption cannot get past
        ' the handshake, unlike SQL Server, which can negotiate TLS.
        opts.Add((1, New Byte() {2}))
        opts.Add((2, New Byte() {0}))
        opts.Add((3, Array.Empty(Of Byte)()))
        opts.Add((4, New Byte() {0}))
        Dim headerLen = opts.Count * 5 + 1
        Dim w As New TdsWriter()
        Dim offset = headerLen
        For Each o In opts
            w.WriteByte(o.Token)
            w.WriteByte(CByte(offset >> 8)) : w.WriteByte(CByte(offset And &HFF))
            w.WriteByte(CByte(o.Data.Length >> 8)) : w.WriteByte(CByte(o.Data.Length And &HFF))
            offset += o.Data.Length
        Next
        w.WriteByte(&HFF)
        For Each o In opts
            w.WriteBytes(o.Data)
        Next
        w.SendTo(stream, packetSize)
    End Sub

    Private Class LoginInfo
        Public HostName As String
        Public User As String
        Public Password As String
        Public AppName As String
        Public Database As String
        Public PacketSize As Integer
        Public HasFeatureExt As Boolean
    End Class

    Private Function ParseLogin7(d As Byte()) As LoginInfo
        Dim info As New LoginInfo
        info.PacketSize = BitConverter.ToInt32(d, 8)
        Dim optionFlags3 = d(27)
        info.HasFeatureExt = (optionFlags3 And &H10) <> 0
        Dim str = Function(pos As Integer) As String
                      Dim ib = BitConverter.ToUInt16(d, pos)
                      Dim cch = BitConverter.ToUInt16(d, pos + 2)
                      If cch = 0 OrElse ib + cch * 2 > d.Length Then Return ""
                      Return Encoding.Unicode.GetString(d, ib, cch * 2)
                  End Function
        info.HostName = str(36)
        info.User = str(40)
        ' パスワード: 各バイトを 0xA5 と XOR してから上下 4 ビットを入れ替える
        Dim ibPw = BitConverter.ToUInt16(d, 44)
        Dim cchPw = BitConverter.ToUInt16(d, 46)
        Dim pw(cchPw * 2 - 1) As Byte
        For i = 0 To cchPw * 2 - 1
            Dim b = d(ibPw + i) Xor &HA5
            pw(i) = CByte(((b And &HF) << 4) Or (b >> 4))
        Next
        info.Password = Encoding.Unicode.GetString(pw)
        info.AppName = str(48)
        info.Database = str(68)
        Return info
    End Function

    ' ------------------------------------------------------------------
    ' 要求
    ' ------------------------------------------------------------------
    Private Sub HandleMessage(msg As TdsMessage)
        If msg.Type = PktAttention Then
            ' 要求の応答の後ろで既に DONE(ATTN) を返していれば何もしない
            If attentionAcked > 0 Then
                attentionAcked -= 1
                Return
            End If
            Dim a As New TdsWriter()
            a.Done(TokDone, DoneAttn, 0, 0)
            a.SendTo(stream, packetSize)
            Interlocked.Exchange(attention, 0)
            Return
        End If
        If msg.Ignored Then Return

        Dim w As New TdsWriter()
        Dim reset = msg.Status And (StResetConnection Or StResetConnectionSkipTran)
        If reset <> 0 Then ResetSession(w, (reset And StResetConnectionSkipTran) <> 0 AndAlso (reset And StResetConnection) = 0)

        Select Case msg.Type
            Case PktSqlBatch
                Dim r As New TdsReader(msg.Data)
                r.SkipAllHeaders()
                Dim text = r.ReadUnicode((msg.Data.Length - r.Pos) \ 2)
                ExecuteTsql(text, New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase), Nothing, w, False)
            Case PktRpc
                HandleRpc(msg, w)
            Case PktTransMgr
                HandleTransMgr(msg, w)
            ' Request types other than SQL batch, RPC and transaction manager, such as bulk load,
            ' get error 50000 here, while SQL Server handles them.
            Case Else
                Log($"#{id} unsupported request type 0x{msg.Type:X2}")
                w.Message(True, 50000, 1, 16, $"The SQL Server stand-in does not support TDS request type 0x{msg.Type:X2}.")
                w.Done(TokDone, DoneError, 0, 0)
        End Select
        If Interlocked.Exchange(attention, 0) <> 0 Then
            ' 取り消された要求: クライアントは DONE(ATTN) まで読み捨てるので、同じ応答の最後に付ける
            w.Done(TokDone, DoneAttn, 0, 0)
            attentionAcked += 1
        End If
        w.SendTo(stream, packetSize)
        If (pg.FullState And System.Data.ConnectionState.Broken) <> 0 OrElse pg.State = System.Data.ConnectionState.Closed Then
            ' PG との接続が切れた: クライアントの接続も閉じてプールから外させる
            Throw New IOException("PostgreSQL connection lost")
        End If
    End Sub

    ''' <summary>RESETCONNECTION: ロールバック、SET の状態を戻し、ENVCHANGE 18 で応える</summary>
    Private Sub ResetSession(w As TdsWriter, skipTran As Boolean)
        If Not skipTran AndAlso tx IsNot Nothing Then
            RollbackTx(w)
        End If
        Try
            Using cmd As New NpgsqlCommand("RESET ALL", pg, tx)
                cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            Log($"#{id} reset: {ex.Message}")
        End Try
        w.EnvChangeBinary(18, Nothing, Nothing)
    End Sub

    Private Sub HandleRpc(msg As TdsMessage, w As TdsWriter)
        Dim req As RpcRequest
        Try
            req = ParseRpc(msg.Data)
        Catch ex As Exception
            Log($"#{id} error: bad RPC request: {ex.Message}")
            w.Message(True, 50000, 1, 16, "The SQL Server stand-in could not read the RPC request: " & ex.Message)
            w.Done(TokDoneProc, DoneError, 0, 0)
            Return
        End Try
        Dim isExecSql = req.ProcId = 10 OrElse String.Equals(req.ProcName, "sp_executesql", StringComparison.OrdinalIgnoreCase) OrElse
                        String.Equals(req.ProcName, "sys.sp_executesql", StringComparison.OrdinalIgnoreCase)
        ' Only sp_executesql is run; prepared-statement procedures such as sp_prepare, sp_prepexec
        ' and sp_execute, and any stored procedure called by name, get error 2812 here, whereas
        ' SQL Server runs them.
        If Not isExecSql OrElse req.Params.Count = 0 Then
            Dim name = If(req.ProcName, "procid " & req.ProcId)
            Log($"#{id} error 2812: procedure {name}")
            w.Message(True, 2812, 62, 16, $"Could not find stored procedure '{name}'.")
            w.Done(TokDoneProc, DoneError, 0, 0)
            Return
        End If
        Dim stmt = If(TryCast(req.Params(0).Value, String), "")
        Dim decl = If(req.Params.Count > 1, If(TryCast(req.Params(1).Value, String), ""), "")
        Dim types = ParseParamDeclarations(decl)
        Dim declNames = types.Keys.ToList()
        Dim values As New List(Of RpcParam)
        For i = 2 To req.Params.Count - 1
            Dim p = req.Params(i)
            If String.IsNullOrEmpty(p.Name) AndAlso i - 2 < declNames.Count Then p.Name = declNames(i - 2)
            values.Add(p)
        Next
        Dim ok = ExecuteTsql(stmt, types, values, w, True)
        w.WriteByte(TokReturnStatus)
        ' The return status is always 0, whatever the statement did.
        w.WriteInt32(0)
        w.Done(TokDoneProc, If(ok, DoneFinal, DoneError), 0, 0)
    End Sub

    ' ------------------------------------------------------------------
    ' トランザクション
    ' ------------------------------------------------------------------
    Private Sub HandleTransMgr(msg As TdsMessage, w As TdsWriter)
        Dim r As New TdsReader(msg.Data)
        r.SkipAllHeaders()
        Dim requestType = r.ReadUInt16()
        Dim ok = True
        Try
            Select Case requestType
                Case 5 ' TM_BEGIN_XACT
                    Dim iso = r.ReadByte()
                    BeginTx(iso, w)
                Case 7, 8 ' TM_COMMIT_XACT, TM_ROLLBACK_XACT
                    ' The transaction or savepoint name is read and ignored, so a rollback to a
                    ' savepoint ends the whole transaction here, unlike SQL Server, which rolls
                    ' back only to that savepoint.
                    r.ReadBVarChar()
                    Dim flags = If(r.AtEnd, CByte(0), r.ReadByte())
                    If tx Is Nothing Then
                        If requestType = 7 Then
                            w.Message(True, 3902, 1, 16, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION.")
                        Else
                            w.Message(True, 3903, 1, 16, "The ROLLBACK TRANSACTION request has no corresponding BEGIN TRANSACTION.")
                        End If
                        ok = False
                    ElseIf requestType = 7 Then
                        ok = CommitTx(w)
                    Else
                        RollbackTx(w)
                    End If
                    If (flags And 1) <> 0 AndAlso Not r.AtEnd Then
                        BeginTx(r.ReadByte(), w)
                    End If
                Case 9 ' TM_SAVE_XACT
                    Dim name = r.ReadBVarChar()
                    ' With no open transaction the savepoint request is silently accepted, where
                    ' SQL Server reports an error.
                    If tx IsNot Nothing Then tx.Save(name)
                Case Else
                    w.Message(True, 50000, 1, 16, $"The SQL Server stand-in does not support transaction request {requestType}.")
                    ok = False
            End Select
        Catch ex As Exception
            Log($"#{id} error: transaction request {requestType}: {ex.Message}")
            w.Message(True, 50000, 1, 16, ex.Message)
            ok = False
        End Try
        w.Done(TokDone, If(ok, DoneFinal, DoneError), 0, 0)
    End Sub

    Private Sub BeginTx(iso As Byte, w As TdsWriter)
        If tx IsNot Nothing Then
            ' 入れ子は使われない: 同じ記述子を返す
            w.EnvChangeBinary(8, BitConverter.GetBytes(txDescriptor), Nothing)
            Return
        End If
        Dim level As System.Data.IsolationLevel
        Select Case iso
            ' Read uncommitted is passed on, but PostgreSQL runs it as read committed, so the
            ' dirty reads SQL Server allows at this level do not happen.
            Case 1 : level = System.Data.IsolationLevel.ReadUncommitted
            Case 3 : level = System.Data.IsolationLevel.RepeatableRead
            Case 4 : level = System.Data.IsolationLevel.Serializable
            Case 5 : level = System.Data.IsolationLevel.RepeatableRead
            Case Else : level = System.Data.IsolationLevel.ReadCommitted
        End Select
        tx = pg.BeginTransaction(level)
        txDescriptor = Interlocked.Increment(nextDescriptor)
        w.EnvChangeBinary(8, BitConverter.GetBytes(txDescriptor), Nothing)
    End Sub

    Private Function CommitTx(w As TdsWriter) As Boolean
        Dim t = tx
        tx = Nothing
        Dim ok = True
        Try
            t.Commit()
            w.EnvChangeBinary(9, Nothing, BitConverter.GetBytes(txDescriptor))
        Catch ex As Exception
            Dim e = MapError(ex)
            Log($"#{id} error {e.Number}: commit: {e.Message}")
            w.Message(True, e.Number, e.State, e.Severity, e.Message)
            w.EnvChangeBinary(10, Nothing, BitConverter.GetBytes(txDescriptor))
            ok = False
        Finally
            t.Dispose()
        End Try
        Return ok
    End Function

    Private Sub RollbackTx(w As TdsWriter)
        Dim t = tx
        tx = Nothing
        Try
            t.Rollback()
        Catch ex As Exception
            Log($"#{id} rollback: {ex.Message}")
        Finally
            t.Dispose()
        End Try
        w.EnvChangeBinary(10, Nothing, BitConverter.GetBytes(txDescriptor))
    End Sub

End Class
