' Supports a room entry form: parameterized lookups on the ownership, transfer-rule, contract and
' billing tables feed checks, and a new room is registered inside one SQL transaction. Each lookup
' builds a parameter table with CreateParamDataTable and AddParamDataTable, runs GetDataTable, and
' logs mdlCommandTextWithParameters. On an exception it shows message E0028 and falls back to a
' neutral result: 0, an empty table or False. InsertSQL drives registration: it opens the
' connection, begins a transaction, takes a new room ID from GetSeq, inserts T_ROOM through
' SetROOM and AddParamDataTable_ROOM, then the ownership row and three billing rows, and commits
' only if every step succeeds. The fields _bukkenID and _roomID scope the queries, and InsertSQL
' assigns the new ID to _roomID.
Imports System.Text

Partial Public Class frmRoomEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 物件の保有テーブルから、最新の所有終了日を取得する
    ''' </summary>
    ''' <returns></returns>
    Private Function GetLastOwnEndDate() As Long
        Dim CommonMsg As New REMS.CommonMsg
        Dim CommonFormat As New REMS.CommonFormat

        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name)
        ' 0 is the "no end date" result, returned both when nothing is found and when the query
        ' fails.
        Dim ret As Long = 0

        Try
            ' *** 処理開始 ***
            Dim sql As New StringBuilder
            Dim dtParam As New DataTable
            Dim dtOwnEndDate As New DataTable
            ' FORMAT turns the date into yyyyMMdd text so that Long.Parse yields an eight-digit
            ' number; comparing two such numbers orders them by date.
            sql.Append("SELECT FORMAT(a.OWN_END_DATE, 'yyyyMMdd') AS OWN_END_DATE")
            sql.Append(" FROM T_BUKKEN_OWN a")
            sql.Append(" WHERE a.BUKKEN_ID = @BUKKEN_ID")
            sql.Append("   AND a.SEQ_NO = @SEQ_NO")
            ' Only rows whose DFG is 0 are read; the constant is concatenated into the SQL text
            ' rather than passed as a parameter.
            sql.Append("   AND a.DFG = " & 0)
            dtParam = CreateParamDataTable()
            AddParamDataTable(dtParam, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            ' SEQ_NO comes from the first row of dgvRoomOwnList, and a blank cell is sent as 0. An
            ' empty grid or a Nothing cell value throws here, and the Catch turns that into a
            ' result of 0.
            AddParamDataTable(dtParam, "@SEQ_NO", SqlDbType.SmallInt, If(String.IsNullOrWhiteSpace(dgvRoomOwnList.Rows(0).Cells("colSEQ_NO").Value.ToString), 0S, Short.Parse(dgvRoomOwnList.Rows(0).Cells("colSEQ_NO").Value.ToString)))
            dtOwnEndDate = GetDataTable(sql.ToString, dtParam)
            log.Info(mdlCommandTextWithParameters)
            ' A value is returned only for exactly one row with a non-null end date. Zero rows,
            ' several rows, or an open-ended ownership with a NULL end date all give 0.
            If dtOwnEndDate.Rows.Count = 1 AndAlso Not IsDBNull(dtOwnEndDate.Rows(0)("OWN_END_DATE")) Then
                ' 所有終了日を取得値に設定
                ret = Long.Parse(dtOwnEndDate.Rows(0)("OWN_END_DATE").ToString)
            Else
                ' 取得値がない場合、Minを返す
                ret = 0
            End If

        Catch ex As Exception

            ' After the message the method still returns 0, so the caller sees the same value for
            ' a failure as for a missing end date.
            CommonMsg.DispMsg("E0028", _strDefaultFormText, "最新の所有終了日の取得", "", "", "", "")
            log.Error(ex.StackTrace)
            ' データ取得エラーの場合、Minを返す
            ret = 0
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' 保有テーブルのデータを建物保有画面に設定する
    ''' </summary>
    ''' <returns></returns>
    Private Function GetBukkenOwn() As DataTable
        Dim CommonMsg As New REMS.CommonMsg
        Dim CommonFormat As New REMS.CommonFormat

        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name)
        Dim sql As New StringBuilder
        Dim dtOwnList As DataTable

        Dim dt As New DataTable

        Try
            ' *** 処理開始 ***

            sql.Append("SELECT ")
            sql.Append("  a.KASHINUSHI_ID ")
            sql.Append(" ,b.OWNER_MEI AS KASHINUSHI_MEI ")
            sql.Append(" ,a.OWNER_ID ")
            sql.Append(" ,c.OWNER_MEI ")
            sql.Append(" ,a.OWN_START_DATE ")
            sql.Append(" FROM T_BUKKEN_OWN a ")
            ' M_OWNER is joined twice under the aliases b and c: once for the lender ID and once
            ' for the owner ID. LEFT JOIN keeps the ownership row with a NULL name when either ID
            ' has no master row.
            sql.Append("      LEFT JOIN M_OWNER b ON a.KASHINUSHI_ID = b.OWNER_ID ")
            sql.Append("      LEFT JOIN M_OWNER c ON a.OWNER_ID = c.OWNER_ID ")
            sql.Append(" WHERE BUKKEN_ID = @BUKKEN_ID")
            sql.Append("   AND a.DFG = " & 0)
            ' Only ownership rows without an end date, that is the current ones, are returned.
            sql.Append("   AND a.OWN_END_DATE IS NULL")

            dtOwnList = CreateParamDataTable()
            AddParamDataTable(dtOwnList, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            dt = GetDataTable(sql.ToString, dtOwnList)
            log.Info(mdlCommandTextWithParameters)

        Catch ex As Exception

            CommonMsg.DispMsg("E0028", _strDefaultFormText, "物件所有情報の取得", "", "", "", "")
            log.Error(ex.StackTrace)
            ' On failure the empty table created above is returned, so callers see no rows rather
            ' than an exception.
            Return dt
        End Try

        Return dt

    End Function


    ''' <summary>
    ''' 送金ルール情報の業務対象期間Toが入っているかチェックする
    ''' </summary>
    ''' <returns></returns>
    Private Function IsExistGyomuKikanToSokinRule() As Boolean
        Dim CommonMsg As New REMS.CommonMsg
        Dim CommonFormat As New REMS.CommonFormat

        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name)

        Try
            ' *** 処理開始 ***
            Dim sql As New StringBuilder
            Dim dtParam As New DataTable
            Dim dt As New DataTable
            ' The nested query narrows step by step to a single transfer rule for this building
            ' and room. The outer row d must match that rule's contract, revision and latest start
            ' date, and must also have GYOMU_KIKAN_TO filled.
            sql.Append("SELECT d.KEIYAKU_ID, d.KY_SEQ, d.BUKKEN_ID, d.ROOM_ID, d.GYOMU_KIKAN_FROM, d.GYOMU_KIKAN_TO ")
            sql.Append("    FROM T_SOKIN_RULE d ")
            sql.Append("        , (SELECT z.KEIYAKU_ID, z.KY_SEQ, z.BUKKEN_ID, z.ROOM_ID, MAX(z.GYOMU_KIKAN_FROM) AS LAST_GYOMU_KIKAN_FROM ")
            sql.Append("            FROM ( ")
            sql.Append("                SELECT x.KEIYAKU_ID, x.KY_SEQ, x.BUKKEN_ID, x.ROOM_ID, x.GYOMU_KIKAN_FROM ")
            sql.Append("                  FROM T_SOKIN_RULE x ")
            sql.Append("                       INNER JOIN ( ")
            ' Subquery y then takes the highest KY_SEQ of that contract, i.e. its latest revision.
            sql.Append("                              SELECT a.KEIYAKU_ID, MAX(a.KY_SEQ) AS LAST_KY_SEQ ")
            sql.Append("                                FROM  T_KEIYAKU a ")
            sql.Append("                                      INNER JOIN ( ")
            ' Subquery c finds the highest KEIYAKU_ID among contracts for this building and room
            ' whose DFG is 0.
            sql.Append("                                            SELECT MAX(b.KEIYAKU_ID) AS LAST_KEIYAKU_ID, b.BUKKEN_ID, b.ROOM_ID ")
            sql.Append("                                              FROM T_KEIYAKU b  ")
            sql.Append("                                             WHERE b.BUKKEN_ID = @BUKKEN_ID ")
            sql.Append("                                               AND b.ROOM_ID   = @ROOM_ID ")
            sql.Append("                                               AND b.DFG = " & 0)
            sql.Append("                                             GROUP BY b.BUKKEN_ID, b.ROOM_ID ")
            sql.Append("                                            ) c ")
            sql.Append("                                      ON a.KEIYAKU_ID = c.LAST_KEIYAKU_ID ")
            sql.Append("                                GROUP BY a.KEIYAKU_ID, a.BUKKEN_ID, a.ROOM_ID ")
            sql.Append("                            ) y ")
            sql.Append("                        ON x.KEIYAKU_ID = y.KEIYAKU_ID AND x.KY_SEQ = y.LAST_KY_SEQ ")
            sql.Append("                  ) z ")
            ' z and e keep, per contract revision, the latest GYOMU_KIKAN_FROM among its transfer
            ' rules.
            sql.Append("            GROUP BY z.KEIYAKU_ID, z.KY_SEQ, z.BUKKEN_ID, z.ROOM_ID ")
            sql.Append("        ) e ")
            sql.Append("WHERE d.KEIYAKU_ID = e.KEIYAKU_ID ")
            sql.Append("  AND d.KY_SEQ = e.KY_SEQ ")
            sql.Append("  AND d.GYOMU_KIKAN_FROM = e.LAST_GYOMU_KIKAN_FROM ")
            ' Example: if the revision has rules starting at two dates and only the earlier one
            ' has a TO date, the latest rule is filtered out here and the method returns False.
            sql.Append("  AND d.GYOMU_KIKAN_TO IS NOT NULL ")
            sql.Append("  AND d.DFG = " & 0)
            dtParam = CreateParamDataTable()
            AddParamDataTable(dtParam, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            AddParamDataTable(dtParam, "@ROOM_ID", SqlDbType.Int, _roomID)
            dt = GetDataTable(sql.ToString, dtParam)
            log.Info(mdlCommandTextWithParameters)
            If dt.Rows.Count > 0 Then
                ' レコードが取得できた場合
                Return True
            Else
                ' レコードが取得できなかった場合
                Return False
            End If

        Catch ex As Exception

            CommonMsg.DispMsg("E0028", _strDefaultFormText, "送金ルール情報の業務対象期間Toの取得", "", "", "", "")
            log.Error(ex.StackTrace)
            ' An error returns False, the same as finding no rule with a TO date.
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 契約に紐づく物件の請求情報の所有終了日以降のデータがあるかチェックする
    ''' </summary>
    ''' <returns></returns>
    Private Function IsNoExistGyomuKikanToSeikyu() As Boolean
        Dim CommonMsg As New REMS.CommonMsg
        Dim CommonFormat As New REMS.CommonFormat

        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name)

        Try
            ' *** 処理開始 ***
            Dim sql As New StringBuilder
            Dim dtParam As New DataTable
            Dim dt As New DataTable
            sql.Append("SELECT a.SEIKYU_ID, a.SEIKYU_MONTH ")
            sql.Append("  FROM T_SEIKYU a ")
            sql.Append("       INNER JOIN T_KEIYAKU b ON a.KEIYAKU_ID = b.KEIYAKU_ID AND a.KY_SEQ = b.KY_SEQ ")
            sql.Append(" WHERE b.BUKKEN_ID = @BUKKEN_ID ")
            sql.Append("   AND b.ROOM_ID   = @ROOM_ID ")
            ' Only billing months strictly after the form's ownership end date count; a month
            ' equal to the end date does not.
            sql.Append("   AND a.SEIKYU_MONTH > @OWN_END_DATE ")
            sql.Append("   AND a.DFG = " & 0)
            sql.Append("   AND b.DFG = " & 0)
            dtParam = CreateParamDataTable()
            AddParamDataTable(dtParam, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            AddParamDataTable(dtParam, "@ROOM_ID", SqlDbType.Int, _roomID)
            ' The end date picker value is sent as yyyy/MM/dd text under the DateTime type.
            AddParamDataTable(dtParam, "@OWN_END_DATE", SqlDbType.DateTime, Format(Me.txtOWN_END_DATE.Value, "yyyy/MM/dd"))
            dt = GetDataTable(sql.ToString, dtParam)
            log.Info(mdlCommandTextWithParameters)
            ' True means no billing data exists after the end date.
            If dt.Rows.Count = 0 Then
                ' レコードが取得できなかった場合
                Return True
            Else
                ' レコードが取得できた場合
                Return False
            End If

        Catch ex As Exception

            CommonMsg.DispMsg("E0028", _strDefaultFormText, "契約に紐づく物件の請求情報の所有終了日以降のデータの取得", "", "", "", "")
            log.Error(ex.StackTrace)
            ' An error returns False, which is indistinguishable from finding billing rows.
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 部屋の登録処理
    ''' </summary>
    ''' <returns></returns>
    Private Function InsertSQL() As Integer
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name)

        Try
            ' *** 処理開始 ***
            Dim cmn As New REMS.Common
            Dim CommonMsg As New REMS.CommonMsg
            ' The timestamp is taken once, so every insert in this registration shares the same
            ' create and update time.
            Dim createDate As Date = cmn.GetDateTime()
            Dim strTimeout As String

            ' 接続をオープンする
            If Not ConnectionSet(Nothing) Then
                Return 9
            End If
            strTimeout = GetDBCommandTimeOutSet()
            Using Command As New SqlClient.SqlCommand()
                Dim tran As SqlClient.SqlTransaction
                ' One transaction spans every insert below, so the room and its related rows are
                ' committed or discarded together.
                tran = Con.BeginTransaction
                Command.Connection = Con
                Command.Transaction = tran

                'SEQ
                Dim seq As Decimal = Decimal.Parse("-1")
                '採番取得
                seq = GetSeq(Command)
                If seq = -1 Then
                    MessageBox.Show("採番取得エラー")
                    log.Error("採番取得エラー")
                    Return 9
                End If

                'T_ROOM
                Dim blnRet As Boolean = SetROOM(Command, seq, createDate, strTimeout)
                If blnRet Then

                    ' _roomID is set before InsRoomOwn, which is not passed seq.
                    _roomID = seq
                    'T_ROOM_OWN
                    Dim iSEQ_NO As Short = Short.Parse("1")
                    blnRet = InsRoomOwn(Command, iSEQ_NO, createDate, strTimeout)

                End If

                'T_ROOMSEIKYU_MAITSUKI
                If blnRet = True Then
                    blnRet = InsRoomSeikyu_Maitsuki(Command, seq, createDate, strTimeout)
                End If

                'T_ROOMSEIKYU_KEIYAKU
                If blnRet = True Then
                    blnRet = InsRoomSeikyu_Keiyaku(Command, seq, createDate, strTimeout)
                End If

                'T_ROOMSEIKYU_KOSHIN
                If blnRet = True Then
                    blnRet = InsRoomSeikyu_Koshin(Command, seq, createDate, strTimeout)
                End If

                ' Commit happens only when all five inserts succeeded; otherwise everything in the
                ' transaction is rolled back.
                If blnRet = True Then
                    'コミット
                    tran.Commit()
                    CommonMsg.DispMsg("I0100", _strDefaultFormText, "部屋の登録", "部屋番号：" & Me.txtROOM_NO.Text, "", "", "")
                    Return 0
                Else
                    'ロールバック
                    tran.Rollback()
                    Return 9
                End If
            End Using

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return 9
        Finally
            ' The connection is closed on every path, including the early returns of 9 inside the
            ' Try.
            ConnectionClose()
        End Try

    End Function

    ''' <summary>
    ''' Returns the next value of the database sequence seq_ROOM, or -1 when it cannot be read.
    ''' </summary>
    Private Function GetSeq(ByVal command As SqlClient.SqlCommand) As Decimal
        Dim sql As New StringBuilder
        Dim dt As DataTable
        Dim where_dt As DataTable
        Dim ret As Decimal = Decimal.Parse("-1")

        Try
            ' *** 処理開始 ***

            where_dt = CreateParamDataTable()

            ' SQL文の作成
            sql.Append("SELECT NEXT VALUE FOR seq_ROOM AS SEQ")
            dt = GetDataTable(command, sql.ToString, where_dt)

            ' Anything other than exactly one row is treated as failure and returns -1.
            If dt.Rows.Count <> 1 Then
                'データなし
                Return ret
            Else
                ret = Decimal.Parse(dt.Rows(0)("SEQ"))
                Return ret
            End If


        Catch ex As Exception
            ' *** エラー時処理 ***
            MessageBox.Show(ex.Message)
            Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name)
            log.Error(ex.StackTrace)
            Return ret
        Finally
            ' Setting dt to Nothing in Finally runs after the Return value has been decided, so it
            ' does not affect the result.
            dt = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Inserts one T_ROOM row from the form's controls; the Decimal from GetSeq is converted to
    ''' Integer when passed as seq.
    ''' </summary>
    Private Function SetROOM(ByVal command As SqlClient.SqlCommand, seq As Integer, createDate As Date, strTimeout As String) As Boolean
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name)
        Dim CommonMsg As New REMS.CommonMsg

        Try
            ' *** 処理開始 ***
            ' SQL文の作成
            Dim sql As New StringBuilder

            sql.Append("INSERT INTO T_ROOM ")
            sql.Append("(BUKKEN_ID")
            sql.Append(",ROOM_ID")
            sql.Append(",ROOM_NO")
            sql.Append(",ROOM_CLASS_ID")
            sql.Append(",FLOOR_COUNT")
            sql.Append(",FLOOR_PLAN_CD")
            sql.Append(",ROOM_SIZE")
            sql.Append(",TANTO_ID")
            sql.Append(",KEIYAKU_CLASS_CD")
            sql.Append(",KEIYAKU_END_DATE")
            sql.Append(",HOSHO_GYS_ID")
            sql.Append(",HOSHO_DETAIL")
            sql.Append(",KASHINUSHI_ID")
            sql.Append(",OWNER_ID")
            sql.Append(",OWN_START_DATE")
            sql.Append(",OWN_END_DATE")
            sql.Append(",DFG")
            sql.Append(",CREATEID")
            sql.Append(",CREATEDATE")
            sql.Append(",UPDATEID")
            sql.Append(",UPDATETIME")
            sql.Append(" ) VALUES ")
            sql.Append("(@BUKKEN_ID")
            sql.Append(",@ROOM_ID")
            sql.Append(",@ROOM_NO")
            sql.Append(",@ROOM_CLASS_ID")
            sql.Append(",@FLOOR_COUNT")
            sql.Append(",@FLOOR_PLAN_CD")
            sql.Append(",@ROOM_SIZE")
            sql.Append(",@TANTO_ID")
            sql.Append(",@KEIYAKU_CLASS_CD")
            sql.Append(",@KEIYAKU_END_DATE")
            sql.Append(",@HOSHO_GYS_ID")
            sql.Append(",@HOSHO_DETAIL")
            sql.Append(",@KASHINUSHI_ID")
            sql.Append(",@OWNER_ID")
            sql.Append(",@OWN_START_DATE")
            sql.Append(",@OWN_END_DATE")
            sql.Append(",@DFG")
            sql.Append(",@CREATEID")
            sql.Append(",@CREATEDATE")
            sql.Append(",@UPDATEID")
            sql.Append(",@UPDATETIME")
            sql.Append(" ) ")

            ' AddParamDataTable_ROOM adds 18 parameters and the next three lines add 3, giving the
            ' 21 placeholders in the VALUES list; each name must match its placeholder.
            Dim dt As DataTable = CreateParamDataTable()

            AddParamDataTable_ROOM(dt, seq, createDate)

            AddParamDataTable(dt, "@DFG", SqlDbType.SmallInt, 0)
            AddParamDataTable(dt, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            ' CREATEDATE and UPDATETIME both receive createDate, so a new row's create and update
            ' times are equal.
            AddParamDataTable(dt, "@CREATEDATE", SqlDbType.DateTime2, createDate)

            ' A False result makes InsertSQL roll back the whole registration.
            If Not ExecSqlCommand(command, sql.ToString, dt, strTimeout) Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If

            'パラメータログ出力
            log.Info(mdlCommandTextWithParameters)

            Return True


        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Fills the parameter table with the T_ROOM values taken from the form. ByRef lets it add to
    ''' the caller's table, and it returns True whenever no exception occurs.
    ''' </summary>
    Private Function AddParamDataTable_ROOM(ByRef dt As DataTable, seq As Integer, createDate As Date) As Boolean
        Try

            AddParamDataTable(dt, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            AddParamDataTable(dt, "@ROOM_ID", SqlDbType.Int, seq)
            AddParamDataTable(dt, "@ROOM_NO", SqlDbType.NVarChar, txtROOM_NO.Text)
            ' When a combo's selected value is blank, an empty string is passed instead of the
            ' value. How that becomes a SmallInt is left to AddParamDataTable.
            AddParamDataTable(dt, "@ROOM_CLASS_ID", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(cmbRoomClass.SelectedValue.ToString), "", cmbRoomClass.SelectedValue))
            AddParamDataTable(dt, "@FLOOR_COUNT", SqlDbType.SmallInt, txtFLOOR_COUNT.Text)
            AddParamDataTable(dt, "@FLOOR_PLAN_CD", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(cmbFloorPlan.SelectedValue.ToString), "", cmbFloorPlan.SelectedValue))
            AddParamDataTable(dt, "@ROOM_SIZE", SqlDbType.NVarChar, txtROOM_SIZE.Text)
            AddParamDataTable(dt, "@TANTO_ID", SqlDbType.VarChar, txtTANTO_ID.Text)
            AddParamDataTable(dt, "@KEIYAKU_CLASS_CD", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(cmbKeiyakuClass.SelectedValue.ToString), "", cmbKeiyakuClass.SelectedValue))
            ' An empty date picker gives an empty string; otherwise the date is passed as
            ' yyyy/MM/dd text.
            AddParamDataTable(dt, "@KEIYAKU_END_DATE", SqlDbType.DateTime, IIf(IsNothing(txtKEIYAKU_END_DATE.Value), "", Format(txtKEIYAKU_END_DATE.Value, "yyyy/MM/dd")))
            AddParamDataTable(dt, "@HOSHO_GYS_ID", SqlDbType.Int, txtHOSHO_GYS_ID.Text)
            AddParamDataTable(dt, "@HOSHO_DETAIL", SqlDbType.NVarChar, txtHOSHO_DETAIL.Text)
            AddParamDataTable(dt, "@KASHINUSHI_ID", SqlDbType.Int, txtKASHINUSHI_ID.Text)
            AddParamDataTable(dt, "@OWNER_ID", SqlDbType.Int, txtOWNER_ID.Text)
            AddParamDataTable(dt, "@OWN_START_DATE", SqlDbType.DateTime, IIf(IsNothing(txtOWN_START_DATE.Value), "", Format(txtOWN_START_DATE.Value, "yyyy/MM/dd")))
            AddParamDataTable(dt, "@OWN_END_DATE", SqlDbType.DateTime, IIf(IsNothing(txtOWN_END_DATE.Value), "", Format(txtOWN_END_DATE.Value, "yyyy/MM/dd")))

            AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            Return True

        Catch ex As Exception
            ' The rethrow keeps the original stack, and SetROOM's Catch logs it and returns False.
            Throw
        End Try

    End Function

End Class
