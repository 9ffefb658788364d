' Rebuilds one period's owner payout rows in one transaction on the shared connection Con. Rows in
' scope in T_SOKIN_RESULT, T_SOKIN_AMOUNT, T_SOKINM and T_SOKIN_STATUS are deleted first. Each
' selected T_SOKIN_RULE row then passes through a fixed chain of helper methods that write
' T_SOKINM and related rows. Sequence values read before and after that chain bound the new
' T_SOKINM IDs, which are used to flag source rows and insert statuses. Per-owner totals with bank
' details then fill T_SOKIN_RESULT and T_SOKIN_AMOUNT, and each result gets a transfer amount and
' fee. OwnerId 0 runs a whole month; any other value targets one BUKKEN_ID and ROOM_ID on one day.
Imports System.Text
Imports System.Data.SqlClient

Partial Public Class frmSokinShuturyoku
    Inherits Form

#Region "メソッド"

    ''' <summary>
    ''' 送金データ作成
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeSokin(SokinYoteiDate As String, OwnerId As Integer, BukkenId As Integer, RoomId As Integer)
        ' CommonMsg both shows the coded messages used below (E0032, E0028, I0005) and returns
        ' their text for the log. The Common instance is used only to read the run timestamp.
        Dim msgBox As New CommonMsg
        Dim com As New Common
        Dim strSql As New StringBuilder
        ' preDt is reused in three ways: for the starting sequence value, for the per-row check
        ' for existing SAKUSEI_MOTO_KBN 1 details, and for the stored T_SOKIN_RESULT row read
        ' before each fee update.
        Dim preDt As DataTable
        ' rtDt first holds the rule rows that drive the helper loop. It is later overwritten with
        ' the per-owner totals that drive the fee updates.
        Dim rtDt As DataTable
        ' tgDt is filled only in single-owner mode, and only when the main rule query returned
        ' nothing; its rule rows are matched by BUKKEN_ID alone.
        Dim tgDt As DataTable
        Dim nextDt As DataTable
        ' dt is the parameter table handed to each statement. It is mostly rebuilt per statement,
        ' but in the final block one table is extended and shared by several statements.
        Dim dt As DataTable
        ' preNo and nextNo are the sequence values read before and after the row-by-row work.
        ' Later statements pick T_SOKINM rows whose SOKIN_MEISAI_ID lies strictly between them, so
        ' preNo 1000 and nextNo 1006 select IDs 1001 to 1005 and neither bound itself.
        Dim preNo As Integer
        Dim nextNo As Integer
        ' current starts True and is overwritten by each helper call. Once it is False it stops
        ' the loop, skips the whole final block and leads to a rollback instead of a commit.
        Dim current As Boolean
        Dim Message As String
        ' The logger is named after the current method. Most statements have their text logged at
        ' Info through mdlCommandTextWithParameters right after they run.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim loginmsg, OpeKay As String
        ' The timestamp is read once, so every CREATEDATE and UPDATETIME written here, and the
        ' value passed to every helper, is identical for this run.
        Dim dtmNowTime As Date = com.GetDateTime()

        Dim ProcMei As String = "送金データの作成"
        ' OpeKay starts as the abnormal-end text and is replaced with the success text only after
        ' the commit. The Finally block therefore logs the abnormal text on every other exit from
        ' the Try.
        OpeKay = "異常終了：" & ProcMei & "処理"

        '----実行チェック
        If Not ChkMakeExec(SokinYoteiDate, OwnerId, BukkenId, RoomId) Then
            ' This return happens before the start log, the cursor change and the connection, and
            ' outside the Try, so no end log is written either.
            Return False
        End If

        '処理開始ログ
        FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, ProcMei & "処理開始"))

        ' The cursor is set back to the default after a successful commit and in the Catch block.
        Cursor.Current = Cursors.WaitCursor

        'DB接続
        If Not ConnectionSet(Nothing) Then
            ' This throw happens before the Try, so the Catch and Finally below do not handle it
            ' and the exception goes straight to the caller.
            Throw New ApplicationException("DB接続エラー")
        End If


        ' TimeOutTime is passed to the deletes, inserts and updates run through ExecSqlCommand.
        ' The lock-timeout statement passes 0, and the GetDataTable queries take no timeout
        ' argument.
        Dim TimeOutTime As String = GetDBCommandTimeOutSet()
        ' The transaction starts before the Try so the Catch can roll it back. Every statement in
        ' this method, including those run by the helpers through cm, is enlisted in it.
        Dim tran As SqlTransaction = Con.BeginTransaction()
        Try
            Using cm As New SqlCommand
                '初期化
                _counter = 0

                ' _counter is reset above and read again only for the completion message, so any
                ' count it reports comes from code outside this method. All statements share this
                ' command and transaction, so each one sees the uncommitted changes made earlier
                ' in the run.
                cm.Connection = Con
                cm.Transaction = tran

                ' An empty parameter table serves the parameterless statements that follow.
                dt = CreateParamDataTable()
                '処理成功にセットしておく
                current = True

                ' LOCK_TIMEOUT 0 makes any later statement that would wait for a lock fail at once
                ' with a lock error instead of blocking behind another session.
                Message = "SET LOCK_TIMEOUT 0"
                current = ExecSqlCommand(cm, Message, dt, 0)
                log.Info(mdlCommandTextWithParameters)

                ' The returned rows are discarded. The query runs only to take a table-level
                ' shared lock on T_SOKINM, which HOLDLOCK keeps until the transaction ends, so
                ' other sessions cannot write to the table while this run rebuilds it.
                Message = "SELECT * FROM T_SOKINM WITH(TABLOCK, HOLDLOCK)"
                GetDataTable(cm, Message, dt)
                log.Info(mdlCommandTextWithParameters)

                ' The first sequence value is read before any helper runs and becomes the
                ' exclusive lower bound of the ID window used in the final block.
                Message = "SELECT NEXT VALUE FOR seq_SOKINM AS NO"
                preDt = GetDataTable(cm, Message, dt)
                ' The value in Rows(0)("NO") is converted implicitly to Integer; the sequence
                ' query returns exactly one row.
                preNo = preDt.Rows(0)("NO")
                log.Info(mdlCommandTextWithParameters)
                log.Debug("intFromNo=" & preNo.ToString)


                '送金対象データ削除
                strSql.Clear()
                ' All four parameters are added for each delete. The SQL text built below decides
                ' which of them are referenced, depending on OwnerId and on which range boxes are
                ' filled.
                dt = CreateParamDataTable()
                AddParamDataTable(dt, "@SOKIN_TAISHO_DATE", SqlDbType.VarChar, SokinYoteiDate)
                AddParamDataTable(dt, "@OWNER_ID", SqlDbType.Int, OwnerId)
                AddParamDataTable(dt, "@OWNER_FROM", SqlDbType.Int, txtOWNER_ID_FROM.Text)
                AddParamDataTable(dt, "@OWNER_TO", SqlDbType.Int, txtOWNER_ID_TO.Text)

                ' Only results whose SOKIN_END_FLG is below 9 are removed. Rows at 9 or above
                ' survive, and they later keep their rules out of the target query through its NOT
                ' EXISTS test.
                strSql.Append("DELETE FROM T_SOKIN_RESULT ")
                strSql.Append("WHERE SOKIN_END_FLG < " & 9)
                ' In month mode SokinYoteiDate must already be a yyyy/MM string, because it is
                ' compared to the column formatted as yyyy/MM. Each range bound is added only when
                ' its box is not blank, so two blank boxes cover every owner in the month.
                If OwnerId = 0 Then
                    strSql.Append(" AND FORMAT(SOKIN_TAISHO_DATE,'yyyy/MM') = @SOKIN_TAISHO_DATE ")
                    If Not String.IsNullOrWhiteSpace(txtOWNER_ID_FROM.Text) Then
                        strSql.Append("AND OWNER_ID >= @OWNER_FROM ")
                    End If
                    If Not String.IsNullOrWhiteSpace(txtOWNER_ID_TO.Text) Then
                        strSql.Append("AND OWNER_ID <= @OWNER_TO ")
                    End If
                Else
                    ' Single-owner mode compares at day level, so SokinYoteiDate must be a full
                    ' yyyy/MM/dd string here.
                    strSql.Append(" AND FORMAT(SOKIN_TAISHO_DATE,'yyyy/MM/dd') = @SOKIN_TAISHO_DATE ")
                    strSql.Append("AND OWNER_ID = @OWNER_ID ")
                End If

                ExecSqlCommand(cm, strSql.ToString, dt, TimeOutTime)
                log.Info(mdlCommandTextWithParameters)

                strSql.Clear()
                dt = CreateParamDataTable()
                AddParamDataTable(dt, "@SOKIN_TAISHO_DATE", SqlDbType.VarChar, SokinYoteiDate)
                AddParamDataTable(dt, "@OWNER_ID", SqlDbType.Int, OwnerId)
                AddParamDataTable(dt, "@OWNER_FROM", SqlDbType.Int, txtOWNER_ID_FROM.Text)
                AddParamDataTable(dt, "@OWNER_TO", SqlDbType.Int, txtOWNER_ID_TO.Text)

                ' Amount rows have no SOKIN_END_FLG test, so every row in the chosen scope is
                ' removed; the final block inserts them again from T_SOKINM.
                strSql.Append("DELETE FROM T_SOKIN_AMOUNT ")
                If OwnerId = 0 Then
                    strSql.Append(" WHERE FORMAT(SOKIN_TAISHO_DATE,'yyyy/MM') = @SOKIN_TAISHO_DATE ")
                    If Not String.IsNullOrWhiteSpace(txtOWNER_ID_FROM.Text) Then
                        strSql.Append("AND OWNER_ID >= @OWNER_FROM ")
                    End If
                    If Not String.IsNullOrWhiteSpace(txtOWNER_ID_TO.Text) Then
                        strSql.Append("AND OWNER_ID <= @OWNER_TO")
                    End If
                Else
                    strSql.Append(" WHERE FORMAT(SOKIN_TAISHO_DATE,'yyyy/MM/dd') = @SOKIN_TAISHO_DATE")
                    strSql.Append(" AND OWNER_ID = @OWNER_ID ")
                End If

                ExecSqlCommand(cm, strSql.ToString, dt, TimeOutTime)
                log.Info(mdlCommandTextWithParameters)

                strSql.Clear()
                dt = CreateParamDataTable()
                AddParamDataTable(dt, "@SOKIN_YOTEI_DATE", SqlDbType.VarChar, SokinYoteiDate)
                AddParamDataTable(dt, "@BUKKEN_ID", SqlDbType.Int, BukkenId)
                AddParamDataTable(dt, "@ROOM_ID", SqlDbType.Int, RoomId)
                AddParamDataTable(dt, "@OWNER_FROM", SqlDbType.Int, txtOWNER_ID_FROM.Text)
                AddParamDataTable(dt, "@OWNER_TO", SqlDbType.Int, txtOWNER_ID_TO.Text)

                ' Detail rows are removed only when their flag is below 9 and a T_SOKIN_STATUS row
                ' for the same date, BUKKEN_ID and ROOM_ID still has SOKIN_STATUS 0. This delete
                ' must run before the status delete below; otherwise those status rows would
                ' already be gone and nothing would match.
                strSql.Append("DELETE FROM T_SOKINM ")
                strSql.Append("WHERE SOKIN_END_FLG < 9 ")
                strSql.Append("AND EXISTS (SELECT SOKIN_TAISHO_DATE FROM T_SOKIN_STATUS a ")
                ' ISNULL maps a detail's missing ROOM_ID to 0, so such a detail matches a status
                ' row whose ROOM_ID is 0.
                strSql.Append("  WHERE a.SOKIN_TAISHO_DATE = T_SOKINM.SOKIN_YOTEI_DATE AND a.BUKKEN_ID = T_SOKINM.BUKKEN_ID AND a.ROOM_ID = ISNULL(T_SOKINM.ROOM_ID,0) AND SOKIN_STATUS = 0) ")
                If OwnerId = 0 Then
                    strSql.Append("AND FORMAT(SOKIN_YOTEI_DATE,'yyyy/MM') = @SOKIN_YOTEI_DATE ")
                    If Not String.IsNullOrWhiteSpace(txtOWNER_ID_FROM.Text) Then
                        strSql.Append("AND OWNER_ID >= @OWNER_FROM ")
                    End If
                    If Not String.IsNullOrWhiteSpace(txtOWNER_ID_TO.Text) Then
                        strSql.Append("AND OWNER_ID <= @OWNER_TO ")
                    End If
                Else
                    ' Single-owner mode narrows the delete to the given day, BUKKEN_ID and
                    ' ROOM_ID. It keeps rows whose SAKUSEI_MOTO_KBN is 1, which the per-row KBN 1
                    ' check in the loop can then find.
                    strSql.Append("AND FORMAT(SOKIN_YOTEI_DATE,'yyyy/MM/dd') = @SOKIN_YOTEI_DATE ")
                    strSql.Append("AND BUKKEN_ID = @BUKKEN_ID ")
                    strSql.Append("AND ROOM_ID = @ROOM_ID ")
                    strSql.Append("AND SAKUSEI_MOTO_KBN <> 1 ")
                End If

                ExecSqlCommand(cm, strSql.ToString, dt, TimeOutTime)
                log.Info(mdlCommandTextWithParameters)

                strSql.Clear()

                dt = CreateParamDataTable()
                ' Status rows are matched by month in both modes, so the single-owner date is cut
                ' to its first seven characters, its yyyy/MM part. A value shorter than seven
                ' characters makes Substring throw, and the Catch then rolls back.
                If OwnerId = 0 Then
                    AddParamDataTable(dt, "@SOKIN_TAISHO_DATE", SqlDbType.VarChar, SokinYoteiDate)
                Else
                    AddParamDataTable(dt, "@SOKIN_TAISHO_DATE", SqlDbType.VarChar, SokinYoteiDate.Substring(0, 7))
                End If
                AddParamDataTable(dt, "@OWNER_ID", SqlDbType.SmallInt, OwnerId)
                AddParamDataTable(dt, "@OWNER_FROM", SqlDbType.Int, txtOWNER_ID_FROM.Text)
                AddParamDataTable(dt, "@OWNER_TO", SqlDbType.Int, txtOWNER_ID_TO.Text)
                AddParamDataTable(dt, "@BUKKEN_ID", SqlDbType.Int, BukkenId)
                AddParamDataTable(dt, "@ROOM_ID", SqlDbType.Int, RoomId)

                ' Only status rows still at SOKIN_STATUS 0 are removed. Rows at any other status
                ' stay, and they have already kept their details out of the T_SOKINM delete above.
                strSql.Append("DELETE FROM T_SOKIN_STATUS ")
                strSql.Append("WHERE SOKIN_STATUS = 0 ")
                If OwnerId = 0 Then
                    strSql.Append("AND FORMAT(SOKIN_TAISHO_DATE,'yyyy/MM') = @SOKIN_TAISHO_DATE ")
                    ' With neither range box filled, every status-0 row of the month is removed.
                    ' With either box filled, a row is removed only when its BUKKEN_ID and ROOM_ID
                    ' are tied to an owner in range through one of the three subqueries below.
                    If Not String.IsNullOrWhiteSpace(txtOWNER_ID_FROM.Text) Or Not String.IsNullOrWhiteSpace(txtOWNER_ID_TO.Text) Then
                        strSql.Append("AND ( ")
                        ' BUKKEN_ID and ROOM_ID are compared as one string key: for example, 12
                        ' and 3 become '12@3'. A pair matches only when both parts match.
                        strSql.Append("    CONVERT(NVARCHAR,BUKKEN_ID)+'@'+CONVERT(NVARCHAR,ROOM_ID) ")
                        strSql.Append("    IN(SELECT CONVERT(NVARCHAR,T_KEIYAKU.BUKKEN_ID)+'@'+CONVERT(NVARCHAR,T_KEIYAKU.ROOM_ID) ")
                        strSql.Append("         FROM T_KEIYAKU,T_SOKIN_RULE ")
                        ' First source: T_KEIYAKU rows at the rule's own KY_SEQ whose T_SOKIN_RULE
                        ' names an in-range SOKINSAKI_ID.
                        strSql.Append("        WHERE T_KEIYAKU.KEIYAKU_ID = T_SOKIN_RULE.KEIYAKU_ID ")
                        strSql.Append("          AND T_KEIYAKU.KY_SEQ = T_SOKIN_RULE.KY_SEQ ")
                        If Not String.IsNullOrWhiteSpace(txtOWNER_ID_FROM.Text) Then
                            strSql.Append("      AND T_SOKIN_RULE.SOKINSAKI_ID  >= @OWNER_FROM ")
                        End If
                        If Not String.IsNullOrWhiteSpace(txtOWNER_ID_TO.Text) Then
                            strSql.Append("      AND T_SOKIN_RULE.SOKINSAKI_ID  <= @OWNER_TO ")
                        End If
                        ' The rule's GYOMU_KIKAN range must overlap the month: it starts in or
                        ' before the month, and it either has no end or ends in or after it,
                        ' compared as yyyy/MM strings.
                        strSql.Append("          AND FORMAT(T_SOKIN_RULE.GYOMU_KIKAN_FROM, 'yyyy/MM') <= @SOKIN_TAISHO_DATE ")
                        strSql.Append("          AND (T_SOKIN_RULE.GYOMU_KIKAN_TO IS NULL OR FORMAT(T_SOKIN_RULE.GYOMU_KIKAN_TO, 'yyyy/MM') >= @SOKIN_TAISHO_DATE) ")
                        strSql.Append(") ")
                        strSql.Append("OR ")
                        strSql.Append("    CONVERT(NVARCHAR, BUKKEN_ID)+'@'+CONVERT(NVARCHAR, ROOM_ID) ")
                        ' Second source: T_JISHA_PAY rows with PAY_KBN 200 and an in-range
                        ' PAYEE_ID whose PAY_MONTH is this month. A missing ROOM_ID becomes 0 so
                        ' that the row still forms a key.
                        strSql.Append("    IN(SELECT CONVERT(NVARCHAR, T_JISHA_PAY.BUKKEN_ID)+'@'+CONVERT(NVARCHAR, ISNULL(T_JISHA_PAY.ROOM_ID,0)) ")
                        strSql.Append("         FROM T_JISHA_PAY ")
                        strSql.Append("        WHERE PAY_KBN = " & 200)
                        If Not String.IsNullOrWhiteSpace(txtOWNER_ID_FROM.Text) Then
                            strSql.Append("      AND T_JISHA_PAY.PAYEE_ID  >= @OWNER_FROM ")
                        End If
                        If Not String.IsNullOrWhiteSpace(txtOWNER_ID_TO.Text) Then
                            strSql.Append("      AND T_JISHA_PAY.PAYEE_ID  <= @OWNER_TO ")
                        End If
                        strSql.Append("          AND FORMAT(T_JISHA_PAY.PAY_MONTH, 'yyyy/MM') = @SOKIN_TAISHO_DATE ")
                        strSql.Append(") ")
                        strSql.Append("OR ")
                        strSql.Append("    CONVERT(NVARCHAR, BUKKEN_ID)+'@'+CONVERT(NVARCHAR, ROOM_ID) ")
                        ' Third source: T_OWNER_KOUJO rows with KOUJO_KBN 200 and an in-range
                        ' KOUJOSAKI_ID dated in this month, keyed the same way.
                        strSql.Append("    IN(SELECT CONVERT(NVARCHAR, T_OWNER_KOUJO.BUKKEN_ID)+'@'+CONVERT(NVARCHAR, ISNULL(T_OWNER_KOUJO.ROOM_ID,0)) ")
                        strSql.Append("         FROM T_OWNER_KOUJO ")
                        strSql.Append("        WHERE KOUJO_KBN = " & 200)
                        If Not String.IsNullOrWhiteSpace(txtOWNER_ID_FROM.Text) Then
                            strSql.Append("      AND T_OWNER_KOUJO.KOUJOSAKI_ID  >= @OWNER_FROM ")
                        End If
                        If Not String.IsNullOrWhiteSpace(txtOWNER_ID_TO.Text) Then
                            strSql.Append("      AND T_OWNER_KOUJO.KOUJOSAKI_ID  <= @OWNER_TO ")
                        End If
                        strSql.Append("          AND FORMAT(T_OWNER_KOUJO.KOUJO_DATE, 'yyyy/MM') = @SOKIN_TAISHO_DATE ")
                        strSql.Append(") ")
                        ' This parenthesis closes the group opened by AND. It keeps the two ORs
                        ' inside that group, so they do not widen the SOKIN_STATUS and month
                        ' conditions.
                        strSql.Append(") ")
                    End If
                Else
                    ' Single-owner mode removes the status rows for the given BUKKEN_ID and
                    ' ROOM_ID in that month; OwnerId itself plays no part in this filter.
                    strSql.Append("AND FORMAT(SOKIN_TAISHO_DATE,'yyyy/MM') = @SOKIN_TAISHO_DATE ")
                    strSql.Append("AND BUKKEN_ID = @BUKKEN_ID ")
                    strSql.Append("AND ROOM_ID = @ROOM_ID ")
                End If

                ExecSqlCommand(cm, strSql.ToString, dt, TimeOutTime)
                log.Info(mdlCommandTextWithParameters)

                strSql.Clear()
                '送金ルール作成対象取得
                dt = CreateParamDataTable()
                ' Range parameters are added only when their box is filled, which matches the
                ' conditions that reference them below.
                AddParamDataTable(dt, "@SOKIN_TAISHO_DATE", SqlDbType.VarChar, SokinYoteiDate)
                AddParamDataTable(dt, "@BUKKEN_ID", SqlDbType.Int, BukkenId)
                AddParamDataTable(dt, "@ROOM_ID", SqlDbType.Int, RoomId)
                If Not String.IsNullOrWhiteSpace(txtOWNER_ID_FROM.Text) Then
                    AddParamDataTable(dt, "@OWNER_FROM", SqlDbType.Int, txtOWNER_ID_FROM.Text)
                End If
                If Not String.IsNullOrWhiteSpace(txtOWNER_ID_TO.Text) Then
                    AddParamDataTable(dt, "@OWNER_TO", SqlDbType.Int, txtOWNER_ID_TO.Text)
                End If

                ' The target query returns one row per selected rule, with the computed date
                ' SOKINDATE and the shifted month TAISHO_SEIKYU_DATE. Each row then feeds the
                ' helper chain in the loop below.
                strSql.Append("SELECT SOKINDATE, SOKINSAKI_ID, SOKINSAKI_KOUZA_SEQ, b.BUKKEN_ID, b.ROOM_ID, a.KEIYAKU_ID, a.KY_SEQ, a.TAISHO_SEIKYU_DATE, GYOMU_KIKAN_FROM, KANRI_KEITAI, KEIYAKU_KIKAN_FROM, KEIYAKU_KIKAN_TO ")
                strSql.Append("FROM (")
                '請求対象年月を取得
                If OwnerId = 0 Then
                    ' TAISHO_SEIKYU_DATE shifts the first day of the target month by
                    ' NYUKIN_MONTH_KBN: 1 gives -2 months, 2 gives -1, 3 gives 0, 4 gives +1 and 5
                    ' gives +2. Any other value, including NULL, gives +3. Month mode builds that
                    ' first day by appending '/01' to the yyyy/MM parameter.
                    strSql.Append("  SELECT aa.*, DATEADD(MONTH, CASE NYUKIN_MONTH_KBN WHEN 1 THEN -2 WHEN 2 THEN -1 WHEN 3 THEN 0 WHEN 4 THEN 1 WHEN 5 THEN 2 ELSE 3 END, @SOKIN_TAISHO_DATE + '/01') AS TAISHO_SEIKYU_DATE ")
                Else
                    ' Single-owner mode parses the full date, formats it as yyyy/MM and writes
                    ' that month into the SQL as a literal, because its parameter holds a
                    ' day-level date.
                    strSql.Append("  SELECT aa.*, DATEADD(MONTH, CASE NYUKIN_MONTH_KBN WHEN 1 THEN -2 WHEN 2 THEN -1 WHEN 3 THEN 0 WHEN 4 THEN 1 WHEN 5 THEN 2 ELSE 3 END, '" & Format(DateTime.Parse(SokinYoteiDate), "yyyy/MM") & "/01') AS TAISHO_SEIKYU_DATE ")
                End If

                strSql.Append("  FROM (")

                ' SOKIN_DATE 31 maps to the real last day of the month through EOMONTH, so a
                ' 30-day month gives day 30. Any other value is used as the day number, so 25
                ' gives the 25th. DateTime.Parse runs in both modes, so the month-only value must
                ' parse as a date too.
                strSql.Append("      SELECT *, CASE WHEN SOKIN_DATE = 31 THEN EOMONTH('" & Format(DateTime.Parse(SokinYoteiDate), "yyyy/MM") & "/01') ELSE CONVERT(DATETIME, '" & Format(DateTime.Parse(SokinYoteiDate), "yyyy/MM") & "/' + CAST(SOKIN_DATE AS VARCHAR)) END AS SOKINDATE ")
                ' For each KEIYAKU_ID only the highest KY_SEQ whose KEIYAKU_KIKAN_FROM month is on
                ' or before the target month is kept. Only rule rows for that sequence take part.
                strSql.Append("      FROM (SELECT TS.* FROM T_SOKIN_RULE TS INNER JOIN ( SELECT KEIYAKU_ID,MAX(KY_SEQ) AS KY_SEQ FROM T_KEIYAKU WHERE FORMAT (KEIYAKU_KIKAN_FROM, 'yyyy/MM') <=  @SOKIN_TAISHO_DATE GROUP BY KEIYAKU_ID ) TK ON TS.KEIYAKU_ID = TK.KEIYAKU_ID AND TS.KY_SEQ = TK.KY_SEQ) sr ")

                '----抽出条件
                '対象顧客
                '家主ＩＤ　not 0
                If OwnerId = 0 Then
                    ' Month mode keeps rules whose GYOMU_KIKAN range overlaps the month, compared
                    ' as yyyy/MM strings, and applies the owner range to SOKINSAKI_ID.
                    strSql.Append("      WHERE (GYOMU_KIKAN_TO IS NULL OR FORMAT(GYOMU_KIKAN_TO, 'yyyy/MM') >= @SOKIN_TAISHO_DATE) AND FORMAT(GYOMU_KIKAN_FROM, 'yyyy/MM') <= @SOKIN_TAISHO_DATE ")
                    If Not String.IsNullOrWhiteSpace(txtOWNER_ID_FROM.Text) Then
                        strSql.Append("      AND SOKINSAKI_ID >= @OWNER_FROM ")
                    End If
                    If Not String.IsNullOrWhiteSpace(txtOWNER_ID_TO.Text) Then
                        strSql.Append("      AND SOKINSAKI_ID <= @OWNER_TO ")
                    End If
                Else
                    ' Single-owner mode compares the date columns directly with the full-date
                    ' parameter, so the range must contain that exact day.
                    strSql.Append("      WHERE (GYOMU_KIKAN_TO IS NULL OR GYOMU_KIKAN_TO >= @SOKIN_TAISHO_DATE) AND GYOMU_KIKAN_FROM <= @SOKIN_TAISHO_DATE ")
                End If
                ' Only rule rows with DFG 0 take part; the T_KEIYAKU join below applies the same
                ' test.
                strSql.Append("      AND DFG = " & 0)


                strSql.Append("  ) aa ")
                ' A rule is skipped when T_SOKIN_RESULT already has a row for its SOKINDATE and
                ' SOKINSAKI_ID. Results flagged 9 or more survive the delete above, so those
                ' owners are not rebuilt for that date.
                strSql.Append("  WHERE NOT EXISTS (SELECT SOKIN_TAISHO_DATE FROM T_SOKIN_RESULT WHERE SOKIN_TAISHO_DATE = SOKINDATE AND OWNER_ID = SOKINSAKI_ID) ")
                If OwnerId = 0 Then
                    ' Month mode also skips a KEIYAKU_ID when a T_SOKINM row for that date
                    ' survived the delete, for example because its flag was 9 or more or its
                    ' status row was not 0.
                    strSql.Append("  AND NOT EXISTS (SELECT SOKIN_YOTEI_DATE FROM T_SOKINM WHERE SOKIN_YOTEI_DATE = SOKINDATE AND KEIYAKU_ID = aa.KEIYAKU_ID) ")
                End If
                If OwnerId <> 0 Then
                    ' Single-owner mode keeps only rules whose computed SOKINDATE is exactly the
                    ' requested day.
                    strSql.Append("  AND FORMAT(aa.SOKINDATE,'yyyy/MM/dd') = @SOKIN_TAISHO_DATE ")
                End If

                strSql.Append(") a ")
                ' The T_KEIYAKU row must have the rule's KY_SEQ, KEIYAKU_STATUS 2 and DFG 0.
                ' Single-owner mode also pins BUKKEN_ID and ROOM_ID.
                strSql.Append("INNER JOIN T_KEIYAKU b ON a.KEIYAKU_ID = b.KEIYAKU_ID AND a.KY_SEQ = b.KY_SEQ AND b.KEIYAKU_STATUS = 2 AND b.DFG = " & 0)
                If OwnerId <> 0 Then
                    strSql.Append("  AND b.BUKKEN_ID = @BUKKEN_ID ")
                    strSql.Append("  AND b.ROOM_ID = @ROOM_ID ")
                End If
                ' Only KANRI_KEITAI 1, 2 or 3 pass. The ORDER BY makes the helpers process rows by
                ' date, owner, SOKINSAKI_KOUZA_SEQ and KEIYAKU_ID.
                strSql.Append(" WHERE (KANRI_KEITAI = 1 OR KANRI_KEITAI = 2 OR KANRI_KEITAI = 3)")
                strSql.Append(" ORDER BY SOKINDATE, SOKINSAKI_ID, SOKINSAKI_KOUZA_SEQ, KEIYAKU_ID")

                ' The query runs inside the transaction, so it already reflects the deletes above.
                ' Its rows are held in the DataTable while the helpers change the tables.
                rtDt = GetDataTable(cm, strSql.ToString, dt)
                log.Info(mdlCommandTextWithParameters)

                ' An empty result in month mode shows E0032 and rolls back, so the deletes above
                ' are undone and the month stays as it was. The Finally block still logs the
                ' abnormal text and closes the connection.
                If rtDt.Rows.Count = 0 _
                    AndAlso OwnerId = 0 Then

                    'データ未存在メッセージ表示
                    msgBox.DispMsg("E0032", _strDefaultFormText, IIf(OwnerId = 0, "送金ルール情報", "家主ID：" & OwnerId & " は送金ルール情報"), "", "", "", "")
                    tran.Rollback()
                    Return False
                End If

                ' In single-owner mode an empty result skips this loop and falls through to the
                ' BUKKEN_ID-only query below.
                If rtDt.Rows.Count <> 0 Then
                    ' Each rule row goes through the same helpers in a fixed order. The first
                    ' helper that returns False ends the loop and leaves current False, which
                    ' rolls back everything in the run.
                    For Each dr As DataRow In rtDt.Rows

                        '家主控除データ
                        current = DelOwnerKoujo(cm, dtmNowTime, TimeOutTime, dr)
                        ' DelOwnerKoujo runs first for each row, before any other helper is called
                        ' for it.
                        If Not current Then
                            Exit For
                        End If

                        ' InsSokinmFromSeikyu is called only in month mode. It runs before the KBN
                        ' 1 check below, so anything it writes is visible to that check.
                        If OwnerId = 0 Then
                            current = InsSokinmFromSeikyu(cm, dtmNowTime, TimeOutTime, dr, OwnerId)

                            If Not current Then
                                Exit For
                            End If
                        End If

                        '前請求督促データ判定
                        dt = CreateParamDataTable()
                        ' The check looks for a T_SOKINM row with SAKUSEI_MOTO_KBN 1 for this
                        ' row's date, owner and KEIYAKU_ID. Because it runs on the same
                        ' transaction, rows the earlier helper calls wrote are visible to it.
                        AddParamDataTable(dt, "@SOKIN_TAISHO_DATE", SqlDbType.VarChar, dr("SOKINDATE"))
                        AddParamDataTable(dt, "@OWNER_ID", SqlDbType.Int, dr("SOKINSAKI_ID"))
                        AddParamDataTable(dt, "@KEIYAKU_ID", SqlDbType.Int, dr("KEIYAKU_ID"))
                        strSql.Clear()
                        strSql.Append("SELECT * ")
                        strSql.Append("FROM T_SOKINM ")
                        strSql.Append("WHERE SOKIN_TAISHO_DATE = @SOKIN_TAISHO_DATE AND OWNER_ID = @OWNER_ID AND KEIYAKU_ID = @KEIYAKU_ID AND SAKUSEI_MOTO_KBN = 1")
                        preDt = GetDataTable(cm, strSql.ToString, dt)
                        log.Info(mdlCommandTextWithParameters)

                        '請求督促データあり
                        If preDt.Rows.Count > 0 Then
                            '管理手数料（請求）控除データ作成
                            current = MakeKanriTesuryoKoujyo(cm, dtmNowTime, TimeOutTime, dr)
                            ' MakeKanriTesuryoKoujyo runs only when the check found at least one
                            ' row; otherwise the row goes straight to MakeSonotaKoujyo.
                            If Not current Then
                                Exit For
                            End If
                        End If

                        'その他控除データ作成
                        current = MakeSonotaKoujyo(cm, dtmNowTime, TimeOutTime, dr)
                        ' Every row that gets this far runs MakeSonotaKoujyo, then
                        ' MakeKoteiKoujyo, then InsSokinmFromKoujyo, each on the same command,
                        ' timestamp, timeout and row.
                        If Not current Then
                            Exit For
                        End If
                        '固定控除データ作成
                        current = MakeKoteiKoujyo(cm, dtmNowTime, TimeOutTime, dr)
                        If Not current Then
                            Exit For
                        End If

                        '送金データ作成
                        current = InsSokinmFromKoujyo(cm, dtmNowTime, TimeOutTime, dr)
                        If Not current Then
                            Exit For
                        End If
                        '支払いデータ振込日更新
                        current = UpdShiharai(cm, dtmNowTime, TimeOutTime, dr)
                        ' UpdShiharai, UpdShiharaiBukken and InsSokinmFromShiharai run last for
                        ' the row, in that order, and any False result stops the loop.
                        If Not current Then
                            Exit For
                        End If
                        '支払いデータ部屋解約日更新
                        current = UpdShiharaiBukken(cm, dtmNowTime, TimeOutTime, dr)
                        If Not current Then
                            Exit For
                        End If
                        '送金データ作成
                        current = InsSokinmFromShiharai(cm, dtmNowTime, TimeOutTime, dr)
                        If Not current Then
                            Exit For
                        End If

                    Next
                End If


                ' The fallback runs only in single-owner mode when the main query found nothing.
                ' Its rule rows are matched to BukkenId by BUKKEN_ID alone, with no T_KEIYAKU
                ' join, so neither ROOM_ID nor KEIYAKU_ID limits the selection.
                If rtDt.Rows.Count = 0 _
                 And OwnerId <> 0 Then
                    strSql.Clear()

                    dt = CreateParamDataTable()
                    AddParamDataTable(dt, "@SOKIN_TAISHO_DATE", SqlDbType.VarChar, SokinYoteiDate)
                    AddParamDataTable(dt, "@BUKKEN_ID", SqlDbType.Int, BukkenId)

                    ' DISTINCT merges rule rows that share every selected column, so several
                    ' KEIYAKU_ID values on one BUKKEN_ID with the same date, owner and settings
                    ' yield one row.
                    strSql.Append("SELECT distinct SOKINDATE, SOKINSAKI_ID, SOKINSAKI_KOUZA_SEQ, BUKKEN_ID, ROOM_ID, TAISHO_SEIKYU_DATE, GYOMU_KIKAN_FROM, KANRI_KEITAI ")
                    strSql.Append("FROM (")

                    '請求対象年月を取得
                    strSql.Append("  SELECT aa.*, DATEADD(MONTH, CASE NYUKIN_MONTH_KBN WHEN 1 THEN -2 WHEN 2 THEN -1 WHEN 3 THEN 0 WHEN 4 THEN 1 WHEN 5 THEN 2 ELSE 3 END, '" & Format(DateTime.Parse(SokinYoteiDate), "yyyy/MM") & "/01') AS TAISHO_SEIKYU_DATE ")

                    strSql.Append("  FROM (")

                    strSql.Append("      SELECT *, CASE WHEN SOKIN_DATE = 31 THEN EOMONTH('" & Format(DateTime.Parse(SokinYoteiDate), "yyyy/MM") & "/01') ELSE CONVERT(DATETIME, '" & Format(DateTime.Parse(SokinYoteiDate), "yyyy/MM") & "/' + CAST(SOKIN_DATE AS VARCHAR)) END AS SOKINDATE ")
                    ' T_SOKIN_RULE is read directly here, without the limit to the latest KY_SEQ
                    ' that the main query applies.
                    strSql.Append("      FROM T_SOKIN_RULE  sr ")

                    '----抽出条件
                    '対象顧客
                    '家主ＩＤ　not 0

                    strSql.Append("      WHERE (GYOMU_KIKAN_TO IS NULL OR GYOMU_KIKAN_TO >= @SOKIN_TAISHO_DATE) AND GYOMU_KIKAN_FROM <= @SOKIN_TAISHO_DATE ")
                    strSql.Append("      AND BUKKEN_ID = @BUKKEN_ID ")

                    strSql.Append("      AND DFG = " & 0)

                    strSql.Append("  ) aa ")
                    ' As in the main query, a date and owner that already have a T_SOKIN_RESULT
                    ' row are skipped, and SOKINDATE must equal the requested day.
                    strSql.Append("  WHERE NOT EXISTS (SELECT SOKIN_TAISHO_DATE FROM T_SOKIN_RESULT WHERE SOKIN_TAISHO_DATE = SOKINDATE AND OWNER_ID = SOKINSAKI_ID) ")
                    strSql.Append("  AND FORMAT(aa.SOKINDATE,'yyyy/MM/dd') = @SOKIN_TAISHO_DATE ")


                    strSql.Append(") a ")
                    strSql.Append(" WHERE (KANRI_KEITAI = 1 OR KANRI_KEITAI = 2 OR KANRI_KEITAI = 3)")
                    strSql.Append(" ORDER BY SOKINDATE, SOKINSAKI_ID, SOKINSAKI_KOUZA_SEQ")

                    tgDt = GetDataTable(cm, strSql.ToString, dt)
                    log.Info(mdlCommandTextWithParameters)


                    ' When this query also finds nothing, E0032 is shown and the deletes are
                    ' rolled back.
                    If tgDt.Rows.Count = 0 Then 'データ未存在メッセージ表示
                        msgBox.DispMsg("E0032", _strDefaultFormText, IIf(OwnerId = 0, "送金ルール情報", "家主ID：" & OwnerId & " は送金ルール情報"), "", "", "", "")
                        tran.Rollback()
                        Return False
                    End If

                    '送金データ作成
                    For Each dr As DataRow In tgDt.Rows

                        dt = CreateParamDataTable()
                        AddParamDataTable(dt, "@SOKIN_TAISHO_DATE", SqlDbType.VarChar, dr("SOKINDATE"))
                        AddParamDataTable(dt, "@OWNER_ID", SqlDbType.Int, dr("SOKINSAKI_ID"))


                        ' Each fallback row gets only the two B helpers: InsSokinmFromKoujyoB
                        ' first, then InsSokinmFromShiharaiB. Either one returning False ends the
                        ' loop and leads to a rollback.
                        current = InsSokinmFromKoujyoB(cm, dtmNowTime, TimeOutTime, dr)
                        If Not current Then
                            Exit For
                        End If

                        '支払いデータ作成
                        current = InsSokinmFromShiharaiB(cm, dtmNowTime, TimeOutTime, dr)
                        If Not current Then
                            Exit For
                        End If

                    Next

                End If


                ' The closing block runs only while current is True. It flags source rows, writes
                ' statuses, and builds the result and amount rows from this run's details.
                If current Then
                    'シーケンスの更新（最新NO取得）
                    Message = "SELECT NEXT VALUE FOR seq_SOKINM AS NO"
                    ' The second sequence value, read after all helper work, is the exclusive
                    ' upper bound of the ID window.
                    nextDt = GetDataTable(cm, Message, dt)
                    nextNo = nextDt.Rows(0)("NO")

                    '請求データの送金済フラグを立てる為のデータ
                    dt = CreateParamDataTable()
                    ' This one parameter table is used by the next six statements, and parameters
                    ' are added to it before the status insert and the result insert.
                    AddParamDataTable(dt, "@START", SqlDbType.Int, preNo)
                    AddParamDataTable(dt, "@END", SqlDbType.Int, nextNo)
                    AddParamDataTable(dt, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(dt, "@CREATEDATE", SqlDbType.DateTime2, dtmNowTime)
                    AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, dtmNowTime)

                    strSql.Clear()
                    ' T_SEIKYUM rows are flagged through details whose SAKUSEI_MOTO_KBN is 1,
                    ' matching SEIKYU_ID and SEQ_NO to SAKUSEI_MOTO_ID and SAKUSEI_MOTO_SEQ.
                    strSql.Append("UPDATE T_SEIKYUM ")
                    strSql.Append("SET SOKIN_END_FLG = 1 ")
                    strSql.Append(",   UPDATEID = @UPDATEID ")
                    strSql.Append(",   UPDATETIME = @UPDATETIME ")
                    strSql.Append("FROM   T_SEIKYUM  a ")
                    strSql.Append("INNER JOIN T_SOKINM b ")
                    strSql.Append("ON    a.SEIKYU_ID = b.SAKUSEI_MOTO_ID ")
                    strSql.Append("  AND a.SEQ_NO    = b.SAKUSEI_MOTO_SEQ ")
                    strSql.Append("  AND b.SAKUSEI_MOTO_KBN = " & 1)
                    strSql.Append("  AND b.SOKIN_MEISAI_ID  > @START ")
                    strSql.Append("  AND b.SOKIN_MEISAI_ID  < @END ")

                    ExecSqlCommand(cm, strSql.ToString, dt, TimeOutTime)
                    log.Info(mdlCommandTextWithParameters)

                    '督促代行の控除データへの送金済フラグ
                    strSql.Clear()
                    ' T_OWNER_KOUJO rows are flagged through details whose SAKUSEI_MOTO_KBN is 2,
                    ' matching on OWNER_KOUJO_ID.
                    strSql.Append("UPDATE T_OWNER_KOUJO ")
                    strSql.Append("SET SOKIN_END_FLG = 1 ")
                    strSql.Append(",   UPDATEID = @UPDATEID ")
                    strSql.Append(",   UPDATETIME = @UPDATETIME ")
                    strSql.Append("FROM   T_OWNER_KOUJO  a ")
                    strSql.Append("INNER JOIN T_SOKINM b ")
                    strSql.Append("ON    a.OWNER_KOUJO_ID   = b.SAKUSEI_MOTO_ID ")
                    strSql.Append("  AND b.SAKUSEI_MOTO_KBN = " & 2)
                    strSql.Append("  AND b.SOKIN_MEISAI_ID  > @START ")
                    strSql.Append("  AND b.SOKIN_MEISAI_ID  < @END ")

                    ExecSqlCommand(cm, strSql.ToString, dt, TimeOutTime)
                    log.Info(mdlCommandTextWithParameters)

                    '支払いデータへの送金済フラグ
                    strSql.Clear()
                    ' T_JISHA_PAY rows are flagged through details whose SAKUSEI_MOTO_KBN is 3,
                    ' matching on PAY_ID. All three updates use the same ID window.
                    strSql.Append("UPDATE T_JISHA_PAY ")
                    strSql.Append("SET SOKIN_END_FLG = 1 ")
                    strSql.Append(",   UPDATEID = @UPDATEID ")
                    strSql.Append(",   UPDATETIME = @UPDATETIME ")
                    strSql.Append("FROM T_JISHA_PAY  a ")
                    strSql.Append("INNER JOIN T_SOKINM b ")
                    strSql.Append("ON    a.PAY_ID = b.SAKUSEI_MOTO_ID ")
                    strSql.Append("  AND b.SAKUSEI_MOTO_KBN = " & 3)
                    strSql.Append("  AND b.SOKIN_MEISAI_ID > @START ")
                    strSql.Append("  AND b.SOKIN_MEISAI_ID < @END ")

                    ExecSqlCommand(cm, strSql.ToString, dt, TimeOutTime)
                    log.Info(mdlCommandTextWithParameters)

                    '送金対象ステータス挿入
                    AddParamDataTable(dt, "@SOKIN_TAISHODATE", SqlDbType.VarChar, SokinYoteiDate)
                    ' The full date is stored under the name @SOKIN_TAISHODATE because the same
                    ' table later also gets @SOKIN_TAISHO_DATE holding only yyyy/MM. The two
                    ' different names keep the two values apart.
                    AddParamDataTable(dt, "@OWNER_ID", SqlDbType.Int, OwnerId)
                    AddParamDataTable(dt, "@BUKKEN_ID", SqlDbType.Int, BukkenId)
                    AddParamDataTable(dt, "@ROOM_ID", SqlDbType.Int, RoomId)

                    strSql.Clear()
                    ' One status row with SOKIN_STATUS 0 is written per distinct date, BUKKEN_ID
                    ' and ROOM_ID, with the GROUP BY removing duplicates. Status 0 is what the
                    ' next run's T_SOKINM and T_SOKIN_STATUS deletes look for.
                    strSql.Append("INSERT INTO T_SOKIN_STATUS (")
                    strSql.Append("  SOKIN_TAISHO_DATE, BUKKEN_ID, ROOM_ID, SOKIN_STATUS, CREATEID, CREATEDATE, UPDATEID, UPDATETIME) ")
                    strSql.Append("SELECT SOKIN_TAISHO_DATE, BUKKEN_ID, ROOM_ID, 0, @CREATEID, @CREATEDATE, @UPDATEID, @UPDATETIME ")
                    strSql.Append("FROM T_SOKINM ")

                    ' Month mode takes exactly this run's new details by ID window. Single-owner
                    ' mode takes every detail of that owner, day, BUKKEN_ID and ROOM_ID, including
                    ' the KBN 1 rows the delete kept.
                    If OwnerId = 0 Then
                        '送金明細ＩＤ + 1 〜 最後にシーケンス取得した送金明細ID
                        strSql.Append("WHERE SOKIN_MEISAI_ID > @START ")
                        strSql.Append("AND SOKIN_MEISAI_ID < @END ")
                    Else
                        strSql.Append("WHERE FORMAT(SOKIN_TAISHO_DATE,'yyyy/MM/dd') = @SOKIN_TAISHODATE ")
                        strSql.Append("  AND OWNER_ID  = @OWNER_ID ")
                        strSql.Append("  AND BUKKEN_ID = @BUKKEN_ID ")
                        strSql.Append("  AND ROOM_ID   = @ROOM_ID ")
                    End If

                    strSql.Append("GROUP BY SOKIN_TAISHO_DATE, BUKKEN_ID, ROOM_ID ")

                    ExecSqlCommand(cm, strSql.ToString, dt, TimeOutTime)
                    log.Info(mdlCommandTextWithParameters)

                    '送金結果挿入
                    '送金情報更新（管理手数料計算）
                    AddParamDataTable(dt, "@SOKIN_TAISHO_DATE", SqlDbType.VarChar, Format(DateTime.Parse(SokinYoteiDate), "yyyy/MM"))
                    ' The owner range parameters are added to the shared table here; the SQL
                    ' references them only when the matching box is filled.
                    AddParamDataTable(dt, "@OWNER_FROM", SqlDbType.Int, txtOWNER_ID_FROM.Text)
                    AddParamDataTable(dt, "@OWNER_TO", SqlDbType.Int, txtOWNER_ID_TO.Text)
                    strSql.Clear()
                    ' ANSI_WARNINGS OFF stops SQL Server from raising its ANSI warnings in this
                    ' batch, such as the one for NULLs skipped by SUM over the columns of the
                    ' outer joins below.
                    strSql.Append("SET ANSI_WARNINGS OFF;")
                    strSql.Append("WITH SOKINM_SUM AS (")
                    ' SOKINM_SUM totals this month's details per date, owner, KEIYAKU_ID and
                    ' KY_SEQ. It first groups them per BUKKEN_ID, ROOM_ID and SAKUSEI_MOTO_KBN,
                    ' then sums those groups again.
                    strSql.Append("  SELECT mei.SOKIN_TAISHO_DATE, mei.OWNER_ID, mei.KEIYAKU_ID, mei.KY_SEQ, SUM(mei.SOKIN_TOTAL) AS SOKIN_TOTAL,  ")
                    strSql.Append("    ISNULL(ru.SHITEI_KOZA_SOKIN_KBN, 0) AS SHITEI_KOZA_SOKIN_KBN,  ")
                    ' GYOMU_KIKAN_FROM and the OWN_SEQ_NO value come from the first source that
                    ' has one: the active T_SOKIN_RULE row (ru), then the newest
                    ' M_SKRULE_BUKKEN_ROOM row for the same BUKKEN_ID and ROOM_ID (ru2), then the
                    ' newest row for the BUKKEN_ID in any room (ru3).
                    strSql.Append("    ISNULL(ru.GYOMU_KIKAN_FROM, ISNULL(ru2.GYOMU_KIKAN_FROM,ru3.GYOMU_KIKAN_FROM)) AS GYOMU_KIKAN_FROM,  ")
                    strSql.Append("    ISNULL(ru.SOKINSAKI_KOUZA_SEQ, ISNULL(ru2.SOKINSAKI_KOUZA_SEQ,ru3.SOKINSAKI_KOUZA_SEQ)) AS OWN_SEQ_NO ")
                    strSql.Append("  FROM ( ")
                    ' Both sides map a NULL ROOM_ID to 0, so details without a room match master
                    ' rows that also have none.
                    strSql.Append("    SELECT SOKIN_TAISHO_DATE, OWNER_ID, KEIYAKU_ID, KY_SEQ, BUKKEN_ID, ISNULL(ROOM_ID, 0) AS ROOM_ID,  ")
                    ' KBN 1 groups add SOKIN_GAKU; every other kind adds ZEINUKI_GAKU plus
                    ' TAX_GAKU. This works because SAKUSEI_MOTO_KBN is part of the inner GROUP BY.
                    strSql.Append("      CASE WHEN SAKUSEI_MOTO_KBN = 1 THEN SUM(SOKIN_GAKU) ELSE SUM(ZEINUKI_GAKU + TAX_GAKU) END AS SOKIN_TOTAL ")
                    strSql.Append("    FROM T_SOKINM ")
                    ' Month mode also requires SOKIN_END_FLG below 9 and applies the owner range.
                    ' Single-owner mode takes every detail of that owner in the month.
                    If OwnerId = 0 Then
                        strSql.Append("      WHERE   FORMAT(SOKIN_TAISHO_DATE, 'yyyy/MM') = @SOKIN_TAISHO_DATE ")
                        strSql.Append("      AND   SOKIN_END_FLG < " & 9)
                        If Not String.IsNullOrWhiteSpace(txtOWNER_ID_FROM.Text) Then
                            strSql.Append("     AND OWNER_ID >= @OWNER_FROM ")
                        End If
                        If Not String.IsNullOrWhiteSpace(txtOWNER_ID_TO.Text) Then
                            strSql.Append("      AND OWNER_ID <= @OWNER_TO ")
                        End If
                    Else
                        strSql.Append("      WHERE   OWNER_ID = @OWNER_ID ")
                        strSql.Append("      AND   FORMAT(SOKIN_TAISHO_DATE, 'yyyy/MM') = @SOKIN_TAISHO_DATE ")
                    End If
                    strSql.Append("    GROUP BY SOKIN_TAISHO_DATE, OWNER_ID, KEIYAKU_ID, KY_SEQ, BUKKEN_ID, ROOM_ID, SAKUSEI_MOTO_KBN ")
                    strSql.Append("    ) mei ")
                    '送金ルールとむすびつけ
                    strSql.Append("    LEFT JOIN T_SOKIN_RULE ru ON mei.KEIYAKU_ID = ru.KEIYAKU_ID AND mei.KY_SEQ = ru.KY_SEQ ")
                    strSql.Append("      AND FORMAT (ru.GYOMU_KIKAN_FROM, 'yyyyMM') <= FORMAT (mei.SOKIN_TAISHO_DATE, 'yyyyMM') ")
                    strSql.Append("      AND (ru.GYOMU_KIKAN_TO IS NULL OR FORMAT (ru.GYOMU_KIKAN_TO, 'yyyyMM') >= FORMAT (mei.SOKIN_TAISHO_DATE, 'yyyyMM')) ")
                    'スルールマスタ取得
                    strSql.Append("    LEFT JOIN ( ")
                    strSql.Append("      SELECT SEQ_NO, BUKKEN_ID, ISNULL(ROOM_ID, 0) AS ROOM_ID, GYOMU_KIKAN_FROM, SOKINSAKI_KOUZA_SEQ, KANRI_KEITAI ")
                    strSql.Append("      FROM M_SKRULE_BUKKEN_ROOM ")
                    strSql.Append("      ) ru2 ON mei.BUKKEN_ID = ru2.BUKKEN_ID AND mei.ROOM_ID = ru2.ROOM_ID ")
                    ' ru2 keeps only the highest SEQ_NO among master rows for the same BUKKEN_ID
                    ' and ROOM_ID whose GYOMU_KIKAN_FROM is on or before the detail date. ru3
                    ' below does the same for BUKKEN_ID alone.
                    strSql.Append("        AND ru2.SEQ_NO IN ( ")
                    strSql.Append("          SELECT MAX(SEQ_NO) AS MAX_SEQ ")
                    strSql.Append("          FROM ( ")
                    strSql.Append("            SELECT SEQ_NO, BUKKEN_ID, ISNULL(ROOM_ID, 0) AS ROOM_ID, GYOMU_KIKAN_FROM, SOKINSAKI_KOUZA_SEQ, KANRI_KEITAI ")
                    strSql.Append("            FROM M_SKRULE_BUKKEN_ROOM ")
                    strSql.Append("            ) SUB ")
                    strSql.Append("          WHERE BUKKEN_ID = mei.BUKKEN_ID AND ROOM_ID = mei.ROOM_ID AND GYOMU_KIKAN_FROM <= mei.SOKIN_TAISHO_DATE ) ")
                    strSql.Append("    LEFT JOIN ( ")
                    strSql.Append("      SELECT SEQ_NO, BUKKEN_ID, ISNULL(ROOM_ID, 0) AS ROOM_ID, GYOMU_KIKAN_FROM, SOKINSAKI_KOUZA_SEQ, KANRI_KEITAI ")
                    strSql.Append("      FROM M_SKRULE_BUKKEN_ROOM ")
                    strSql.Append("      ) ru3 ON mei.BUKKEN_ID = ru3.BUKKEN_ID ")
                    strSql.Append("        AND ru3.SEQ_NO IN ( ")
                    strSql.Append("          SELECT MAX(SEQ_NO) AS MAX_SEQ ")
                    strSql.Append("          FROM ( ")
                    strSql.Append("            SELECT SEQ_NO, BUKKEN_ID, ISNULL(ROOM_ID, 0) AS ROOM_ID, GYOMU_KIKAN_FROM, SOKINSAKI_KOUZA_SEQ, KANRI_KEITAI ")
                    strSql.Append("            FROM M_SKRULE_BUKKEN_ROOM ")
                    strSql.Append("            ) SUB ")
                    strSql.Append("          WHERE BUKKEN_ID = mei.BUKKEN_ID AND GYOMU_KIKAN_FROM <= mei.SOKIN_TAISHO_DATE ) ")
                    ' The outer GROUP BY lists every fallback column, so the per-room totals
                    ' collapse into one total per KEIYAKU_ID and chosen OWN_SEQ_NO.
                    strSql.Append("  GROUP BY ")
                    strSql.Append("    mei.SOKIN_TAISHO_DATE, mei.OWNER_ID, mei.KEIYAKU_ID, mei.KY_SEQ, ru.SHITEI_KOZA_SOKIN_KBN,  ")
                    strSql.Append("    ru.GYOMU_KIKAN_FROM, ru2.GYOMU_KIKAN_FROM, ru3.GYOMU_KIKAN_FROM,  ")
                    strSql.Append("    ru.SOKINSAKI_KOUZA_SEQ, ru2.SOKINSAKI_KOUZA_SEQ, ru3.SOKINSAKI_KOUZA_SEQ ")
                    strSql.Append("), ")
                    ' SOKIN_JISSEKI_BASE passes totals whose SHITEI_KOZA_SOKIN_KBN is 0 through
                    ' unchanged. It splits totals whose KBN is 1 across their
                    ' T_KEIYAKU_SOKIN_SOSAKI_RULE rows, and UNION also merges any rows that come
                    ' out identical.
                    strSql.Append("SOKIN_JISSEKI_BASE AS ( ")
                    strSql.Append("  SELECT SOKIN_TAISHO_DATE, OWNER_ID, KEIYAKU_ID, KY_SEQ, SOKIN_TOTAL, GYOMU_KIKAN_FROM, OWN_SEQ_NO ")
                    strSql.Append("  FROM SOKINM_SUM ")
                    strSql.Append("  WHERE SHITEI_KOZA_SOKIN_KBN = 0 ")
                    strSql.Append("  UNION ")
                    strSql.Append("  SELECT xx.SOKIN_TAISHO_DATE, xx.OWNER_ID, xx.KEIYAKU_ID, xx.KY_SEQ, CASE WHEN COALESCE(yy.SEQ_NO, 0) = 1 THEN xx.SOKIN_GAKU1 WHEN COALESCE(yy.SEQ_NO, 0) = 2 THEN xx.SOKIN_GAKU2 WHEN COALESCE(yy.SEQ_NO, 0) = 3 THEN xx.SOKIN_GAKU3 ELSE xx.SOKIN_TOTAL END AS SOKIN_TOTAL, xx.GYOMU_KIKAN_FROM, CASE WHEN COALESCE(yy.OWN_SEQ_NO, 0) = 0 THEN xx.OWN_SEQ_NO ELSE yy.OWN_SEQ_NO END AS OWN_SEQ_NO  ")
                    strSql.Append("  FROM  (")
                    ' Part 1 is bb1's fixed SOKIN_GAKU, capped at the total. If the total covers
                    ' it and no SEQ_NO 3 row exists, part 2 is the rest; otherwise part 2 is the
                    ' rest times bb2's SOKIN_RATE, rounded to whole units, and part 3 gets what
                    ' remains. Example: total 100000, fixed 30000, rate 0.4, third row present
                    ' gives 30000, 28000 and 42000. A total of 20000 gives 20000, 0, 0.
                    strSql.Append("      SELECT aa.SOKIN_TAISHO_DATE, aa.OWNER_ID, aa.KEIYAKU_ID, aa.KY_SEQ, CASE WHEN aa.SOKIN_TOTAL >= COALESCE(bb1.SOKIN_GAKU, 0) THEN COALESCE(bb1.SOKIN_GAKU, 0) ")
                    strSql.Append("      ELSE aa.SOKIN_TOTAL END AS SOKIN_GAKU1, CASE WHEN aa.SOKIN_TOTAL >= COALESCE(bb1.SOKIN_GAKU, 0) THEN CASE WHEN bb3.KEIYAKU_ID IS NULL ")
                    strSql.Append("      THEN aa.SOKIN_TOTAL - COALESCE(bb1.SOKIN_GAKU, 0) ELSE ROUND((aa.SOKIN_TOTAL - COALESCE(bb1.SOKIN_GAKU, 0)) * COALESCE(bb2.SOKIN_RATE, 0), 0) END ELSE 0 END AS SOKIN_GAKU2, ")
                    strSql.Append("      CASE WHEN aa.SOKIN_TOTAL >= COALESCE(bb1.SOKIN_GAKU, 0) THEN CASE WHEN bb3.KEIYAKU_ID IS NULL THEN 0 ")
                    strSql.Append("      ELSE aa.SOKIN_TOTAL - COALESCE(bb1.SOKIN_GAKU, 0) - ROUND((aa.SOKIN_TOTAL - COALESCE(bb1.SOKIN_GAKU, 0)) * COALESCE(bb2.SOKIN_RATE, 0), 0) END ELSE 0 END AS SOKIN_GAKU3, ")
                    strSql.Append("      aa.GYOMU_KIKAN_FROM, aa.OWN_SEQ_NO, aa.SOKIN_TOTAL ")
                    strSql.Append("      FROM SOKINM_SUM aa ")
                    ' bb1, bb2 and bb3 are the split rows with SEQ_NO 1, 2 and 3 for the same
                    ' KEIYAKU_ID, KY_SEQ and GYOMU_KIKAN_FROM. A missing bb1 counts as a fixed
                    ' amount of 0, and a missing bb2 as rate 0.
                    strSql.Append("      LEFT JOIN T_KEIYAKU_SOKIN_SOSAKI_RULE bb1 ON aa.KEIYAKU_ID = bb1.KEIYAKU_ID AND aa.KY_SEQ = bb1.KY_SEQ AND aa.GYOMU_KIKAN_FROM = bb1.GYOMU_KIKAN_FROM AND bb1.SEQ_NO = 1 ")
                    strSql.Append("      LEFT JOIN T_KEIYAKU_SOKIN_SOSAKI_RULE bb2 ON aa.KEIYAKU_ID = bb2.KEIYAKU_ID AND aa.KY_SEQ = bb2.KY_SEQ AND aa.GYOMU_KIKAN_FROM = bb2.GYOMU_KIKAN_FROM AND bb2.SEQ_NO = 2 ")
                    strSql.Append("      LEFT JOIN T_KEIYAKU_SOKIN_SOSAKI_RULE bb3 ON aa.KEIYAKU_ID = bb3.KEIYAKU_ID AND aa.KY_SEQ = bb3.KY_SEQ AND aa.GYOMU_KIKAN_FROM = bb3.GYOMU_KIKAN_FROM AND bb3.SEQ_NO = 3 ")
                    strSql.Append("      WHERE aa.SHITEI_KOZA_SOKIN_KBN = 1 ")
                    strSql.Append("  ) xx ")
                    ' yy gives one output row per split row, taking the part that matches its
                    ' SEQ_NO and its own OWN_SEQ_NO. When that value is 0 or NULL, the OWN_SEQ_NO
                    ' chosen in SOKINM_SUM is used. With no split rows, the total is kept whole.
                    strSql.Append("  LEFT JOIN T_KEIYAKU_SOKIN_SOSAKI_RULE yy ON xx.KEIYAKU_ID = yy.KEIYAKU_ID AND xx.KY_SEQ = yy.KY_SEQ AND xx.GYOMU_KIKAN_FROM = yy.GYOMU_KIKAN_FROM ")
                    strSql.Append(") ")
                    ' Results are written per date, owner and OWN_SEQ_NO. FURIKOMI_DATE takes the
                    ' target date, SOKIN_GAKU and FURIKOMI_GAKU both start at the total, and
                    ' FURIKOMI_FEE starts at 0. SOKIN_END_FLG is set to 2, which is below 9, so a
                    ' later run may delete and rebuild the row.
                    strSql.Append("INSERT INTO T_SOKIN_RESULT (")
                    strSql.Append("  SOKIN_TAISHO_DATE, OWNER_ID, SOKINSAKI_KOUZA_SEQ, FURIKOMI_DATE, BANK_CD, BANK_MEI_KANA, BRANCH_CD, BRANCH_MEI_KANA, YOKIN_KIND, KOUZA_NO, RCV_KOUZA_MEIGI_KANA, SOKIN_GAKU, FURIKOMI_GAKU, FURIKOMI_FEE, SOKIN_END_FLG, FILE_MAKE_FLG, FILE_MEI, CREATEID, CREATEDATE, UPDATEID, UPDATETIME) ")
                    ' When WO_CONV_FLG is 1, every 'ヲ' in the KOUZA_MEIGI_KANA value is replaced
                    ' with 'オ'.
                    strSql.Append("SELECT bs.SOKIN_TAISHO_DATE, bs.OWNER_ID, bs.OWN_SEQ_NO, bs.SOKIN_TAISHO_DATE, yk.BANK_CD, ki.BANK_MEI_KANA, yk.BRANCH_CD, ki.BRANCH_MEI_KANA, yk.KOUZA_KIND, yk.KOUZA_NO, CASE WHEN sg.WO_CONV_FLG = 1 THEN REPLACE(yk.KOUZA_MEIGI_KANA, 'ヲ', 'オ') ELSE yk.KOUZA_MEIGI_KANA END, bs.SOKIN_TOTAL, bs.SOKIN_TOTAL, 0, 2, 0, '', @CREATEID, @CREATEDATE, @UPDATEID, @UPDATETIME ")
                    strSql.Append("FROM (")
                    ' Split parts that end up on the same OWN_SEQ_NO are added back together
                    ' before the insert.
                    strSql.Append("  SELECT SOKIN_TAISHO_DATE, OWNER_ID, OWN_SEQ_NO, SUM(SOKIN_TOTAL) AS SOKIN_TOTAL ")
                    strSql.Append("  FROM SOKIN_JISSEKI_BASE ")
                    strSql.Append("  GROUP BY SOKIN_TAISHO_DATE, OWNER_ID, OWN_SEQ_NO ")
                    strSql.Append(") bs ")
                    ' A total with no matching M_OWNER_KOUZA row for its owner and SEQ_NO produces
                    ' no result row. A missing M_BANK row only leaves the two kana name columns
                    ' NULL.
                    strSql.Append("INNER JOIN M_OWNER_KOUZA yk ON bs.OWNER_ID = yk.OWNER_ID AND bs.OWN_SEQ_NO = yk.SEQ_NO ")
                    strSql.Append("LEFT JOIN M_BANK ki ON ki.BANK_CD = yk.BANK_CD AND ki.BRANCH_CD = yk.BRANCH_CD ")
                    ' The inner join needs an M_KOUZA_FURIKOMI row with FURIKOMISAKI_KBN 2;
                    ' without one, nothing is inserted.
                    strSql.Append("INNER JOIN M_KOUZA_FURIKOMI sg ON sg.FURIKOMISAKI_KBN = 2 ")

                    ExecSqlCommand(cm, strSql.ToString, dt, TimeOutTime)
                    log.Info(mdlCommandTextWithParameters)

                    '送金額マスタへのインサート
                    strSql.Clear()

                    ''振込予定日で登録
                    strSql.Append("SET ANSI_WARNINGS OFF;")
                    ' T_SOKIN_AMOUNT gets the same split, but its grouping also keeps BUKKEN_ID
                    ' and SOKIN_YOTEI_DATE. Amounts are therefore stored per BUKKEN_ID and
                    ' scheduled date, not per owner account alone.
                    strSql.Append("WITH SOKINM_SUM AS (")
                    strSql.Append("  SELECT mei.SOKIN_TAISHO_DATE, mei.OWNER_ID, mei.KEIYAKU_ID, mei.KY_SEQ, SUM(mei.SOKIN_TOTAL) AS SOKIN_TOTAL, ")
                    strSql.Append("    ISNULL(ru.GYOMU_KIKAN_FROM, ISNULL(ru2.GYOMU_KIKAN_FROM, ru3.GYOMU_KIKAN_FROM)) AS GYOMU_KIKAN_FROM,  ")
                    strSql.Append("    ISNULL(ru.SHITEI_KOZA_SOKIN_KBN, 0) AS SHITEI_KOZA_SOKIN_KBN,  ")
                    strSql.Append("    ISNULL(ru.SOKINSAKI_KOUZA_SEQ, ISNULL(ru2.SOKINSAKI_KOUZA_SEQ,ru3.SOKINSAKI_KOUZA_SEQ)) AS OWN_SEQ_NO,  ")
                    strSql.Append("    mei.BUKKEN_ID, mei.SOKIN_YOTEI_DATE ")
                    strSql.Append("  FROM (")
                    ' The inner grouping here also includes SAKUSEI_MOTO_ID, so each source record
                    ' is summed on its own before the outer SUM adds them together.
                    strSql.Append("    SELECT SOKIN_TAISHO_DATE, OWNER_ID, KEIYAKU_ID, KY_SEQ, BUKKEN_ID, ISNULL(ROOM_ID, 0) AS ROOM_ID, SOKIN_YOTEI_DATE, SAKUSEI_MOTO_KBN,SAKUSEI_MOTO_ID, ")
                    strSql.Append("      CASE SAKUSEI_MOTO_KBN WHEN 1 THEN SUM(SOKIN_GAKU) ELSE SUM(ZEINUKI_GAKU + TAX_GAKU) END AS SOKIN_TOTAL ")
                    strSql.Append("    FROM T_SOKINM ")
                    If OwnerId = 0 Then
                        strSql.Append("      WHERE   FORMAT(SOKIN_TAISHO_DATE, 'yyyy/MM') = @SOKIN_TAISHO_DATE")
                        If Not String.IsNullOrWhiteSpace(txtOWNER_ID_FROM.Text) Then
                            strSql.Append("     AND OWNER_ID >= @OWNER_FROM")
                        End If
                        If Not String.IsNullOrWhiteSpace(txtOWNER_ID_TO.Text) Then
                            strSql.Append("      AND OWNER_ID <= @OWNER_TO")
                        End If
                    Else
                        strSql.Append("      WHERE   OWNER_ID = @OWNER_ID")
                        strSql.Append("      AND   FORMAT(SOKIN_TAISHO_DATE, 'yyyy/MM') = @SOKIN_TAISHO_DATE")
                    End If
                    strSql.Append("    GROUP BY  SOKIN_TAISHO_DATE, OWNER_ID, KEIYAKU_ID, KY_SEQ, BUKKEN_ID, ROOM_ID, SAKUSEI_MOTO_KBN, SAKUSEI_MOTO_ID, SOKIN_YOTEI_DATE ")
                    strSql.Append("    ) mei ")
                    'ルールとむすびつけ
                    strSql.Append("    LEFT JOIN T_SOKIN_RULE ru ON mei.KEIYAKU_ID = ru.KEIYAKU_ID AND mei.KY_SEQ = ru.KY_SEQ ")
                    strSql.Append("      AND FORMAT (ru.GYOMU_KIKAN_FROM, 'yyyyMM') <= FORMAT (mei.SOKIN_TAISHO_DATE, 'yyyyMM') ")
                    strSql.Append("      AND (ru.GYOMU_KIKAN_TO IS NULL OR FORMAT (ru.GYOMU_KIKAN_TO, 'yyyyMM') >= FORMAT (mei.SOKIN_TAISHO_DATE, 'yyyyMM')) ")
                    'スルールマスタとむすびつけ
                    strSql.Append("    LEFT JOIN ( ")
                    strSql.Append("      SELECT SEQ_NO, BUKKEN_ID, ISNULL(ROOM_ID, 0) AS ROOM_ID, GYOMU_KIKAN_FROM, SOKINSAKI_KOUZA_SEQ, KANRI_KEITAI ")
                    strSql.Append("      FROM M_SKRULE_BUKKEN_ROOM ")
                    strSql.Append("      ) ru2 ON mei.BUKKEN_ID = ru2.BUKKEN_ID AND mei.ROOM_ID = ru2.ROOM_ID ")
                    strSql.Append("        AND ru2.SEQ_NO IN    ( ")
                    strSql.Append("          SELECT MAX(SEQ_NO) AS MAX_SEQ ")
                    strSql.Append("          FROM ( ")
                    strSql.Append("            SELECT SEQ_NO, BUKKEN_ID, ISNULL(ROOM_ID, 0) AS ROOM_ID, GYOMU_KIKAN_FROM, SOKINSAKI_KOUZA_SEQ, KANRI_KEITAI ")
                    strSql.Append("            FROM M_SKRULE_BUKKEN_ROOM ")
                    strSql.Append("            ) SUB ")
                    strSql.Append("          WHERE BUKKEN_ID = mei.BUKKEN_ID AND  ROOM_ID = mei.ROOM_ID AND  GYOMU_KIKAN_FROM <= mei.SOKIN_TAISHO_DATE ) ")
                    strSql.Append("    LEFT JOIN ( ")
                    strSql.Append("      SELECT SEQ_NO, BUKKEN_ID, ISNULL(ROOM_ID, 0) AS ROOM_ID, GYOMU_KIKAN_FROM, SOKINSAKI_KOUZA_SEQ, KANRI_KEITAI ")
                    strSql.Append("      FROM M_SKRULE_BUKKEN_ROOM ")
                    strSql.Append("      ) ru3 ON mei.BUKKEN_ID = ru3.BUKKEN_ID ")
                    strSql.Append("        AND ru3.SEQ_NO IN    ( ")
                    strSql.Append("          SELECT MAX(SEQ_NO) AS MAX_SEQ ")
                    strSql.Append("          FROM ( ")
                    strSql.Append("            SELECT SEQ_NO, BUKKEN_ID, ISNULL(ROOM_ID, 0) AS ROOM_ID, GYOMU_KIKAN_FROM, SOKINSAKI_KOUZA_SEQ, KANRI_KEITAI ")
                    strSql.Append("            FROM M_SKRULE_BUKKEN_ROOM ")
                    strSql.Append("            ) SUB ")
                    strSql.Append("          WHERE BUKKEN_ID = mei.BUKKEN_ID AND  GYOMU_KIKAN_FROM <= mei.SOKIN_TAISHO_DATE ) ")
                    strSql.Append("  GROUP BY  ")
                    strSql.Append("    mei.SOKIN_TAISHO_DATE, mei.OWNER_ID, mei.KEIYAKU_ID, mei.KY_SEQ,  ")
                    strSql.Append("    ru.GYOMU_KIKAN_FROM, ru2.GYOMU_KIKAN_FROM, ru3.GYOMU_KIKAN_FROM, ")
                    strSql.Append("    ru.SHITEI_KOZA_SOKIN_KBN,  ")
                    strSql.Append("    ru.SOKINSAKI_KOUZA_SEQ, ru2.SOKINSAKI_KOUZA_SEQ, ru3.SOKINSAKI_KOUZA_SEQ, ")
                    strSql.Append("    mei.BUKKEN_ID, mei.SOKIN_YOTEI_DATE ")
                    strSql.Append("), ")
                    strSql.Append("SOKIN_JISSEKI_BASE AS (")
                    strSql.Append("  SELECT SOKIN_TAISHO_DATE, OWNER_ID, KEIYAKU_ID, KY_SEQ, SOKIN_TOTAL, GYOMU_KIKAN_FROM, OWN_SEQ_NO, BUKKEN_ID, SOKIN_YOTEI_DATE")
                    strSql.Append("  FROM SOKINM_SUM ")
                    strSql.Append("  WHERE SHITEI_KOZA_SOKIN_KBN = 0 ")
                    strSql.Append("  UNION ")
                    strSql.Append("  SELECT xx.SOKIN_TAISHO_DATE, xx.OWNER_ID, xx.KEIYAKU_ID, xx.KY_SEQ, CASE WHEN COALESCE(yy.SEQ_NO, 0) = 1 THEN xx.SOKIN_GAKU1 WHEN COALESCE(yy.SEQ_NO, 0) = 2")
                    strSql.Append("   THEN xx.SOKIN_GAKU2 WHEN COALESCE(yy.SEQ_NO, 0) = 3 THEN xx.SOKIN_GAKU3 ELSE xx.SOKIN_TOTAL END AS SOKIN_TOTAL, xx.GYOMU_KIKAN_FROM,")
                    strSql.Append("   CASE WHEN COALESCE(yy.OWN_SEQ_NO, 0) = 0 THen xx.OWN_SEQ_NO ELSE yy.OWN_SEQ_NO END AS OWN_SEQ_NO, BUKKEN_ID, SOKIN_YOTEI_DATE")
                    strSql.Append("  FROM (")
                    strSql.Append("      SELECT aa.SOKIN_TAISHO_DATE, aa.OWNER_ID, aa.KEIYAKU_ID, aa.KY_SEQ, CASE WHEN aa.SOKIN_TOTAL >= COALESCE(bb1.SOKIN_GAKU, 0) THEN COALESCE(bb1.SOKIN_GAKU, 0)")
                    strSql.Append("      ELSE aa.SOKIN_TOTAL END AS SOKIN_GAKU1, CASE WHEN aa.SOKIN_TOTAL >= COALESCE(bb1.SOKIN_GAKU, 0) THEN CASE WHEN bb3.KEIYAKU_ID Is NULL")
                    strSql.Append("      THEN aa.SOKIN_TOTAL - COALESCE(bb1.SOKIN_GAKU, 0) ELSE ROUND((aa.SOKIN_TOTAL - COALESCE(bb1.SOKIN_GAKU, 0)) * COALESCE(bb2.SOKIN_RATE, 0), 0) END ELSE 0 END AS SOKIN_GAKU2,")
                    strSql.Append("      CASE WHEN aa.SOKIN_TOTAL >= COALESCE(bb1.SOKIN_GAKU, 0) THEN CASE WHEN bb3.KEIYAKU_ID Is NULL THEN 0")
                    strSql.Append("      ELSE aa.SOKIN_TOTAL - COALESCE(bb1.SOKIN_GAKU, 0) - ROUND((aa.SOKIN_TOTAL - COALESCE(bb1.SOKIN_GAKU, 0)) * COALESCE(bb2.SOKIN_RATE, 0), 0) END ELSE 0 END AS SOKIN_GAKU3,")
                    strSql.Append("      aa.GYOMU_KIKAN_FROM, aa.OWN_SEQ_NO, aa.SOKIN_TOTAL, BUKKEN_ID, SOKIN_YOTEI_DATE")
                    strSql.Append("      FROM SOKINM_SUM aa")
                    strSql.Append("      LEFT JOIN T_KEIYAKU_SOKIN_SOSAKI_RULE bb1 ON aa.KEIYAKU_ID = bb1.KEIYAKU_ID AND aa.KY_SEQ = bb1.KY_SEQ AND aa.GYOMU_KIKAN_FROM = bb1.GYOMU_KIKAN_FROM AND bb1.SEQ_NO = 1")
                    strSql.Append("      LEFT JOIN T_KEIYAKU_SOKIN_SOSAKI_RULE bb2 ON aa.KEIYAKU_ID = bb2.KEIYAKU_ID AND aa.KY_SEQ = bb2.KY_SEQ AND aa.GYOMU_KIKAN_FROM = bb2.GYOMU_KIKAN_FROM AND bb2.SEQ_NO = 2")
                    strSql.Append("      LEFT JOIN T_KEIYAKU_SOKIN_SOSAKI_RULE bb3 ON aa.KEIYAKU_ID = bb3.KEIYAKU_ID AND aa.KY_SEQ = bb3.KY_SEQ AND aa.GYOMU_KIKAN_FROM = bb3.GYOMU_KIKAN_FROM AND bb3.SEQ_NO = 3")
                    strSql.Append("      WHERE aa.SHITEI_KOZA_SOKIN_KBN = 1")
                    strSql.Append("  ) xx")
                    strSql.Append("  LEFT JOIN T_KEIYAKU_SOKIN_SOSAKI_RULE yy ON xx.KEIYAKU_ID = yy.KEIYAKU_ID AND xx.KY_SEQ = yy.KY_SEQ AND xx.GYOMU_KIKAN_FROM = yy.GYOMU_KIKAN_FROM")
                    strSql.Append(") ")
                    strSql.Append("INSERT INTO T_SOKIN_AMOUNT (")
                    strSql.Append("  SOKIN_TAISHO_DATE, OWNER_ID, SOKINSAKI_KOUZA_SEQ, BUKKEN_ID, SOKIN_GAKU, SOKIN_YOTEI_DATE, CREATEID, CREATEDATE, UPDATEID, UPDATETIME) ")
                    ' The shared table supplies the four audit columns. SOKIN_YOTEI_DATE comes
                    ' from the details, not from the method's argument.
                    strSql.Append("SELECT bs.SOKIN_TAISHO_DATE, bs.OWNER_ID, bs.OWN_SEQ_NO, bs.BUKKEN_ID, bs.SOKIN_TOTAL, bs.SOKIN_YOTEI_DATE, @CREATEID, @CREATEDATE, @UPDATEID, @UPDATETIME ")
                    strSql.Append("FROM (")
                    strSql.Append("  SELECT SOKIN_TAISHO_DATE, OWNER_ID, OWN_SEQ_NO, SUM(SOKIN_TOTAL) As SOKIN_TOTAL, BUKKEN_ID, SOKIN_YOTEI_DATE")
                    strSql.Append("  FROM SOKIN_JISSEKI_BASE")
                    strSql.Append("  GROUP BY SOKIN_TAISHO_DATE, OWNER_ID, OWN_SEQ_NO, BUKKEN_ID, SOKIN_YOTEI_DATE")
                    strSql.Append(") bs ")

                    ExecSqlCommand(cm, strSql.ToString, dt, TimeOutTime)
                    log.Info(mdlCommandTextWithParameters)

                    '送金結果更新（振込額、振込手数料）
                    dt = CreateParamDataTable()
                    ' A fresh table is built for the per-owner read. The month is normalized to
                    ' yyyy/MM in both modes, and range parameters appear only when their box is
                    ' filled.
                    AddParamDataTable(dt, "@SOKIN_TAISHO_DATE", SqlDbType.VarChar, Format(DateTime.Parse(SokinYoteiDate), "yyyy/MM"))
                    AddParamDataTable(dt, "@OWNER_ID", SqlDbType.Int, OwnerId)
                    If Not String.IsNullOrWhiteSpace(txtOWNER_ID_FROM.Text) Then
                        AddParamDataTable(dt, "@OWNER_FROM", SqlDbType.Int, txtOWNER_ID_FROM.Text)
                    End If
                    If Not String.IsNullOrWhiteSpace(txtOWNER_ID_TO.Text) Then
                        AddParamDataTable(dt, "@OWNER_TO", SqlDbType.Int, txtOWNER_ID_TO.Text)
                    End If
                    strSql.Clear()
                    strSql.Append("WITH SOKINM_SUM AS (")
                    ' This recomputation sums SOKIN_GAKU for every kind and uses an inner join to
                    ' T_SOKIN_RULE. KEIYAKU_ID values with no active rule in the month drop out,
                    ' and no master fallback applies.
                    strSql.Append("  SELECT mei.SOKIN_TAISHO_DATE, mei.OWNER_ID, mei.KEIYAKU_ID, mei.KY_SEQ, mei.SOKIN_TOTAL, ru.GYOMU_KIKAN_FROM, ru.SHITEI_KOZA_SOKIN_KBN, ru.SOKINSAKI_KOUZA_SEQ As OWN_SEQ_NO ")
                    strSql.Append("  FROM (")
                    strSql.Append("      SELECT SOKIN_TAISHO_DATE, OWNER_ID, KEIYAKU_ID, KY_SEQ, SUM(SOKIN_GAKU) AS SOKIN_TOTAL ")
                    strSql.Append("      FROM T_SOKINM ")
                    If OwnerId = 0 Then
                        strSql.Append("      WHERE   FORMAT(SOKIN_TAISHO_DATE, 'yyyy/MM') = @SOKIN_TAISHO_DATE")
                        strSql.Append("      AND   SOKIN_END_FLG < 9 ")
                        If Not String.IsNullOrWhiteSpace(txtOWNER_ID_FROM.Text) Then
                            strSql.Append("     AND OWNER_ID >= @OWNER_FROM")
                        End If
                        If Not String.IsNullOrWhiteSpace(txtOWNER_ID_TO.Text) Then
                            strSql.Append("      AND OWNER_ID <= @OWNER_TO")
                        End If
                    Else
                        strSql.Append("      WHERE   OWNER_ID = @OWNER_ID")
                        strSql.Append("      AND   FORMAT(SOKIN_TAISHO_DATE, 'yyyy/MM') = @SOKIN_TAISHO_DATE")
                    End If
                    strSql.Append("      GROUP BY SOKIN_TAISHO_DATE, OWNER_ID, KEIYAKU_ID, KY_SEQ ")
                    strSql.Append("  ) mei ")
                    '送金ルールとむすびつけ
                    strSql.Append("  INNER JOIN T_SOKIN_RULE ru ON mei.KEIYAKU_ID = ru.KEIYAKU_ID AND mei.KY_SEQ = ru.KY_SEQ  AND FORMAT(ru.GYOMU_KIKAN_FROM, 'yyyyMM') <= FORMAT(mei.SOKIN_TAISHO_DATE, 'yyyyMM') ")
                    strSql.Append("    AND (ru.GYOMU_KIKAN_TO IS NULL OR FORMAT(ru.GYOMU_KIKAN_TO, 'yyyyMM') >= FORMAT(mei.SOKIN_TAISHO_DATE, 'yyyyMM')) ")
                    strSql.Append("), ")
                    strSql.Append("SOKIN_JISSEKI_BASE AS ( ")
                    strSql.Append("  SELECT SOKIN_TAISHO_DATE, OWNER_ID, KEIYAKU_ID, KY_SEQ, SOKIN_TOTAL, GYOMU_KIKAN_FROM, OWN_SEQ_NO ")
                    strSql.Append("  FROM SOKINM_SUM ")
                    strSql.Append("  WHERE SHITEI_KOZA_SOKIN_KBN = 0 ")
                    strSql.Append("  UNION ")
                    strSql.Append("  SELECT xx.SOKIN_TAISHO_DATE, xx.OWNER_ID, xx.KEIYAKU_ID, xx.KY_SEQ, CASE WHEN COALESCE(yy.SEQ_NO, 0) = 1 THEN xx.SOKIN_GAKU1 WHEN COALESCE(yy.SEQ_NO, 0) = 2 THEN xx.SOKIN_GAKU2 WHEN COALESCE(yy.SEQ_NO, 0) = 3 THEN xx.SOKIN_GAKU3 ELSE xx.SOKIN_TOTAL END AS SOKIN_TOTAL, xx.GYOMU_KIKAN_FROM, CASE WHEN COALESCE(yy.OWN_SEQ_NO, 0) = 0 THEN xx.OWN_SEQ_NO ELSE yy.OWN_SEQ_NO END AS OWN_SEQ_NO  ")
                    strSql.Append("  FROM  (")
                    strSql.Append("      SELECT aa.SOKIN_TAISHO_DATE, aa.OWNER_ID, aa.KEIYAKU_ID, aa.KY_SEQ, CASE WHEN aa.SOKIN_TOTAL >= COALESCE(bb1.SOKIN_GAKU, 0) THEN COALESCE(bb1.SOKIN_GAKU, 0) ELSE aa.SOKIN_TOTAL END AS SOKIN_GAKU1, CASE WHEN aa.SOKIN_TOTAL >= COALESCE(bb1.SOKIN_GAKU, 0) THEN CASE WHEN bb3.KEIYAKU_ID IS NULL THEN aa.SOKIN_TOTAL - COALESCE(bb1.SOKIN_GAKU, 0) ELSE ROUND((aa.SOKIN_TOTAL - COALESCE(bb1.SOKIN_GAKU, 0)) * COALESCE(bb2.SOKIN_RATE, 0), 0) END ELSE 0 END AS SOKIN_GAKU2, CASE WHEN aa.SOKIN_TOTAL >= COALESCE(bb1.SOKIN_GAKU, 0) THEN CASE WHEN bb3.KEIYAKU_ID IS NULL THEN 0 ELSE aa.SOKIN_TOTAL - COALESCE(bb1.SOKIN_GAKU, 0) - ROUND((aa.SOKIN_TOTAL - COALESCE(bb1.SOKIN_GAKU, 0)) * COALESCE(bb2.SOKIN_RATE, 0), 0) END ELSE 0 END AS SOKIN_GAKU3, aa.GYOMU_KIKAN_FROM, aa.OWN_SEQ_NO, aa.SOKIN_TOTAL ")
                    strSql.Append("      FROM SOKINM_SUM aa ")
                    strSql.Append("      LEFT JOIN T_KEIYAKU_SOKIN_SOSAKI_RULE bb1 ON aa.KEIYAKU_ID = bb1.KEIYAKU_ID AND aa.KY_SEQ = bb1.KY_SEQ AND aa.GYOMU_KIKAN_FROM = bb1.GYOMU_KIKAN_FROM AND bb1.SEQ_NO = 1 ")
                    strSql.Append("      LEFT JOIN T_KEIYAKU_SOKIN_SOSAKI_RULE bb2 ON aa.KEIYAKU_ID = bb2.KEIYAKU_ID AND aa.KY_SEQ = bb2.KY_SEQ AND aa.GYOMU_KIKAN_FROM = bb2.GYOMU_KIKAN_FROM AND bb2.SEQ_NO = 2 ")
                    strSql.Append("      LEFT JOIN T_KEIYAKU_SOKIN_SOSAKI_RULE bb3 ON aa.KEIYAKU_ID = bb3.KEIYAKU_ID AND aa.KY_SEQ = bb3.KY_SEQ AND aa.GYOMU_KIKAN_FROM = bb3.GYOMU_KIKAN_FROM AND bb3.SEQ_NO = 3 ")
                    strSql.Append("      WHERE aa.SHITEI_KOZA_SOKIN_KBN = 1 ")
                    strSql.Append("  ) xx ")
                    strSql.Append("  LEFT JOIN T_KEIYAKU_SOKIN_SOSAKI_RULE yy ON xx.KEIYAKU_ID = yy.KEIYAKU_ID AND xx.KY_SEQ = yy.KY_SEQ AND xx.GYOMU_KIKAN_FROM = yy.GYOMU_KIKAN_FROM ")
                    strSql.Append(") ")
                    strSql.Append("SELECT SOKIN_TAISHO_DATE, OWNER_ID, OWN_SEQ_NO, SOKIN_TOTAL ")
                    strSql.Append("FROM SOKIN_JISSEKI_BASE ")
                    ' SOKIN_TOTAL is part of the GROUP BY, so one owner and OWN_SEQ_NO can yield
                    ' more than one row. Each such row drives the same lookup and update.
                    strSql.Append("GROUP BY SOKIN_TAISHO_DATE, OWNER_ID, OWN_SEQ_NO, SOKIN_TOTAL ")
                    rtDt = GetDataTable(cm, strSql.ToString, dt)
                    log.Info(mdlCommandTextWithParameters)

                    For Each dr As DataRow In rtDt.Rows
                        ' For each row, the stored T_SOKIN_RESULT row is read, and its own
                        ' SOKIN_GAKU, not this query's total, goes into the fee calculation.
                        ' Repeated rows for one key therefore repeat the same update.
                        dt = CreateParamDataTable()
                        AddParamDataTable(dt, "@SOKIN_TAISHO_DATE", SqlDbType.VarChar, dr("SOKIN_TAISHO_DATE"))
                        AddParamDataTable(dt, "@OWNER_ID", SqlDbType.Int, dr("OWNER_ID"))
                        AddParamDataTable(dt, "@SOKINSAKI_KOUZA_SEQ", SqlDbType.SmallInt, dr("OWN_SEQ_NO"))

                        strSql.Clear()
                        strSql.Append("SELECT * ")
                        strSql.Append("FROM T_SOKIN_RESULT ")
                        strSql.Append("WHERE SOKIN_TAISHO_DATE = @SOKIN_TAISHO_DATE AND OWNER_ID = @OWNER_ID AND SOKINSAKI_KOUZA_SEQ = @SOKINSAKI_KOUZA_SEQ ")
                        ' If no T_SOKIN_RESULT row matches, for example because the owner had no
                        ' M_OWNER_KOUZA row at insert time, Rows(0) throws and the Catch rolls
                        ' back the whole run.
                        preDt = GetDataTable(cm, strSql.ToString, dt)
                        log.Info(mdlCommandTextWithParameters)

                        ' GetTesuryoInfo receives the stored BANK_CD, BRANCH_CD, SOKIN_GAKU (NULL
                        ' passed as 0) and SOKIN_TAISHO_DATE, plus the owner and OWN_SEQ_NO. IIf
                        ' evaluates both of its branches before it chooses one.
                        Dim Tesuryo As TesuryoInfo = GetTesuryoInfo(cm, preDt.Rows(0)("BANK_CD"), preDt.Rows(0)("BRANCH_CD"), IIf(IsDBNull(preDt.Rows(0)("SOKIN_GAKU")), 0, preDt.Rows(0)("SOKIN_GAKU")), preDt.Rows(0)("SOKIN_TAISHO_DATE"), dr("OWNER_ID"), dr("OWN_SEQ_NO"))

                        ' FURIKOMI_GAKU from GetTesuryoInfo replaces the value copied from
                        ' SOKIN_GAKU at insert time.
                        AddParamDataTable(dt, "@FURIKOMI_GAKU", SqlDbType.Decimal, Tesuryo.furikomigaku)
                        ' The fee is stored as a negative number, so a fee of 500 is written as
                        ' -500.
                        AddParamDataTable(dt, "@FURIKOMI_FEE", SqlDbType.Decimal, -Tesuryo.tesuryo)
                        AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                        AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, dtmNowTime)

                        strSql.Clear()
                        strSql.Append("UPDATE T_SOKIN_RESULT ")
                        strSql.Append("SET FURIKOMI_GAKU = @FURIKOMI_GAKU ")
                        strSql.Append(",   FURIKOMI_FEE = @FURIKOMI_FEE ")
                        strSql.Append(",   UPDATEID = @UPDATEID ")
                        strSql.Append(",   UPDATETIME = @UPDATETIME ")
                        strSql.Append("WHERE SOKIN_TAISHO_DATE = @SOKIN_TAISHO_DATE AND OWNER_ID = @OWNER_ID AND SOKINSAKI_KOUZA_SEQ = @SOKINSAKI_KOUZA_SEQ ")

                        ExecSqlCommand(cm, strSql.ToString, dt, TimeOutTime)
                        log.Info(mdlCommandTextWithParameters)

                    Next
                End If

                ' Reaching this point with current True commits every delete, insert and update of
                ' the run at once.
                If current Then
                    tran.Commit()

                    ' The success text replaces OpeKay, so the Finally block logs it together with
                    ' _counter.
                    OpeKay = "正常終了：" & ProcMei & "処理終了(処理件数：" & _counter.ToString & "件）"

                    msgBox.DispMsg("I0005", _strDefaultFormText, "", "", "", "", "")
                    ' The I0005 text is read separately with GetMsg so it can be written to the
                    ' log after it is shown.
                    loginmsg = msgBox.GetMsg("I0005", "", "", "", "", "")

                    log.Info(loginmsg)
                Else
                    ' A helper failure ends up here: the run is rolled back, E0028 is shown and
                    ' logged, and False is returned. The Finally block still runs.
                    tran.Rollback()

                    '異常時メッセージ表示
                    msgBox.DispMsg("E0028", _strDefaultFormText, ProcMei, "", "", "", "")
                    log.Error(msgBox.GetMsg("E0028", ProcMei, "", "", "", ""))

                    Return False
                End If
            End Using

            ' This line is reached only after the commit, because the failure branch returns
            ' before it.
            Cursor.Current = Cursors.Default

            Return True
        Catch ex As Exception

            '異常時メッセージ表示
            tran.Rollback()

            ' Any exception inside the Try ends up here and is rolled back, for example an
            ' unparsable date or a missing result row for Rows(0). Only the stack trace is logged,
            ' not the exception message.
            msgBox.DispMsg("E0028", _strDefaultFormText, ProcMei, "", "", "", "")
            log.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default

            Return False
        Finally
            '処理終了ログ
            FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, OpeKay))
            ConnectionClose()
        End Try
    End Function

#End Region

End Class
