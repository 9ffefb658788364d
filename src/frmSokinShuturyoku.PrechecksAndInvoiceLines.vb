' Validates the screen's inputs, then checks that a contract row and an open status row exist
' before any rows are generated. It also deletes earlier generated T_OWNER_KOUJO rows for a
' contract line and inserts T_SOKINM rows computed from qualifying T_SEIKYUM lines. ChkMakeExec
' calls GetSokinStatusData when a date and all ids are supplied. DelOwnerKoujo and
' InsSokinmFromSeikyu run on the SqlCommand the caller passes in. They log the stack trace and
' return False on any exception, and write an operation log only while the shared _counter equals
' 1.
Imports System.Text
Imports REMS.T04Repository

Partial Public Class frmSokinShuturyoku
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns False only in three cases: all date inputs are empty, a blank date is given with a
    ''' zero id, or the status check fails. Each case shows a message and moves focus where shown.
    ''' Every other combination returns True.
    ''' </summary>
    Private Function ChkMakeExec(SokinYoteiDate As String, OwnerId As Integer, BukkenId As Integer, RoomId As Integer)

        Dim CommonControl As New CommonControl
        Dim CommonMsg As New CommonMsg

        ' Only a Nothing date counts here; an empty string falls through to the next branch.
        If SokinYoteiDate Is Nothing And String.IsNullOrWhiteSpace(txtSHORI_NENGETSU_FROM.Text) And String.IsNullOrWhiteSpace(txtSHORI_NENGETSU_TO.Text) Then
            '日付が未入力です。
            CommonMsg.DispMsg("E0002", Me.Text, "処理年月")
            txtSHORI_NENGETSU_FROM.Focus()
            Return False
        ElseIf String.IsNullOrWhiteSpace(SokinYoteiDate) And (OwnerId = 0 Or BukkenId = 0 Or RoomId = 0) Then
            CommonMsg.DispMsg("E0144", Me.Text)
            txtSHORI_NENGETSU_TO.Focus()
            Return False
        ElseIf Not String.IsNullOrWhiteSpace(SokinYoteiDate) And OwnerId <> 0 And BukkenId <> 0 And RoomId <> 0 Then
            If GetSokinStatusData(SokinYoteiDate, BukkenId, RoomId) = False Then
                '送金状態情報は既に確定済のデータが存在します。
                Return False
            End If
        End If
        ' A date with any id of zero fails all three branches and reaches here, so it passes the
        ' check.
        Return True
    End Function

    ''' <summary>
    ''' Returns True when at least one T_KEIYAKU row matches both KEIYAKU_ID and KY_SEQ. When no row
    ''' matches, it shows E0022 first. An exception is only logged, and False is returned with no
    ''' message.
    ''' </summary>
    Private Function GetKeiyakuData(KeiyakuId As Integer, KySeq As Integer)
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Dim strSql As New StringBuilder()
        Dim CommonMsg As New CommonMsg

        Try

            strSql.Append("SELECT * FROM T_KEIYAKU WHERE KEIYAKU_ID = @KEIYAKU_ID AND KY_SEQ = @KY_SEQ ")

            Dim param As DataTable = CreateParamDataTable()
            AddParamDataTable(param, "@KEIYAKU_ID", SqlDbType.Int, KeiyakuId)
            AddParamDataTable(param, "@KY_SEQ", SqlDbType.SmallInt, KySeq)
            Dim dtTable As DataTable = GetDataTable(strSql.ToString(), param)
            logger.Info(mdlCommandTextWithParameters)

            If dtTable.Rows.Count > 0 Then
                Return True
            Else
                '対象データがありません。
                CommonMsg.DispMsg("E0022", _strDefaultFormText, "契約情報")
                Return False
            End If

        Catch ex As Exception
            logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Passes only when a matching T_SOKIN_STATUS row exists and its SOKIN_STATUS is 0. A missing
    ''' row gives E0022, and a non-zero status gives E0034.
    ''' </summary>
    Private Function GetSokinStatusData(SokinYoteiDate As String, BukkenId As Integer, RoomId As Integer)
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Dim strSql As New StringBuilder()
        Dim CommonMsg As New CommonMsg

        Try

            strSql.Append("SELECT * FROM T_SOKIN_STATUS WHERE BUKKEN_ID = @BUKKEN_ID AND ROOM_ID = @ROOM_ID AND SOKIN_TAISHO_DATE = @SOKIN_TAISHO_DATE ")

            Dim param As DataTable = CreateParamDataTable()
            AddParamDataTable(param, "@BUKKEN_ID", SqlDbType.Int, BukkenId)
            AddParamDataTable(param, "@ROOM_ID", SqlDbType.Int, RoomId)
            AddParamDataTable(param, "@SOKIN_TAISHO_DATE", SqlDbType.VarChar, SokinYoteiDate)

            Dim dtTable As DataTable = GetDataTable(strSql.ToString(), param)
            logger.Info(mdlCommandTextWithParameters)

            If dtTable.Rows.Count > 0 Then
                ' Only the first returned row is examined; any further matching rows are ignored.
                If dtTable.Rows(0)("SOKIN_STATUS") = 0 Then
                    Return True
                Else
                    '既に確定データが存在する場合は送金状態情報は作成しない
                    CommonMsg.DispMsg("E0034", _strDefaultFormText, "確定済のデータ", "作成")
                    Return False
                End If
            Else
                '送金状態情報がない場合は送金状態情報は作成しない
                CommonMsg.DispMsg("E0022", _strDefaultFormText, "送金状態情報")
                Return False
            End If

        Catch ex As Exception
            logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Removes T_OWNER_KOUJO rows with SAKUSEI_MOTO_FLG = 1 and SOKIN_END_FLG below 4 that match
    ''' the given row's room, contract, sequence and day. Rows with SOKIN_END_FLG 4 or higher are
    ''' kept.
    ''' </summary>
    Private Function DelOwnerKoujo(command As SqlClient.SqlCommand, createdate As Date, timeoutstr As String, row As DataRow) As Boolean

        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)

        Try
            Dim sql As StringBuilder = New StringBuilder()
            sql.Append("DELETE FROM T_OWNER_KOUJO ")
            sql.Append("WHERE SAKUSEI_MOTO_FLG = 1")
            sql.Append(" AND SOKIN_END_FLG < 4")
            sql.Append(" AND BUKKEN_ID = @BUKKEN_ID")
            sql.Append(" AND ROOM_ID = @ROOM_ID")
            sql.Append(" AND KEIYAKU_ID = @KEIYAKU_ID")
            sql.Append(" AND KY_SEQ = @KY_SEQ")
            ' Both sides are reduced to a 'yyyy/MM/dd' string (see the SOKINDATE parameter), so
            ' any time-of-day part on either side does not affect the match.
            sql.Append(" AND FORMAT(KOUJO_DATE, 'yyyy/MM/dd') = @KOUJO_DATE")

            ''パラメータの設定
            Dim param As DataTable = CreateParamDataTable()
            AddParamDataTable(param, "@BUKKEN_ID", SqlDbType.Int, row("BUKKEN_ID"))
            AddParamDataTable(param, "@ROOM_ID", SqlDbType.Int, row("ROOM_ID"))
            AddParamDataTable(param, "@KEIYAKU_ID", SqlDbType.Int, row("KEIYAKU_ID"))
            AddParamDataTable(param, "@KY_SEQ", SqlDbType.SmallInt, row("KY_SEQ"))
            AddParamDataTable(param, "@KOUJO_DATE", SqlDbType.VarChar, Format(row("SOKINDATE"), "yyyy/MM/dd"))
            ExecSqlCommand(command, sql.ToString(), param, timeoutstr)
            logger.Info(mdlCommandTextWithParameters)
            ' The operation log is written only while the shared _counter is 1. Later calls are
            ' logged through log4net alone.
            If _counter = 1 Then
                '操作ログ書込
                FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, mdlCommandTextWithParameters))
            End If

            Return True

        Catch ex As Exception
            logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Inserts one T_SOKINM row per qualifying T_SEIKYUM line through a single INSERT … SELECT with
    ''' three nested layers. The inner layer src scales the line amounts by SOKIN_RATE percent. The
    ''' middle layer works out what is still unremitted, and the outer layer picks the full or
    ''' apportioned amounts.
    ''' </summary>
    Private Function InsSokinmFromSeikyu(command As SqlClient.SqlCommand, createdate As Date, timeoutstr As String, row As DataRow, ownerID As Integer) As Boolean

        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)

        Try
            Dim sql As StringBuilder = New StringBuilder()

            sql.Append("INSERT INTO T_SOKINM (")
            sql.Append("SOKIN_MEISAI_ID, ")
            sql.Append("SOKIN_TAISHO_DATE, ")
            sql.Append("OWNER_ID, ")
            sql.Append("BUKKEN_ID, ")
            sql.Append("ROOM_ID, ")
            sql.Append("KEIYAKU_ID, ")
            sql.Append("KY_SEQ, ")
            sql.Append("NYUKIN_ITEM, ")
            sql.Append("ZEINUKI_GAKU, ")
            sql.Append("TAX_GAKU, ")
            sql.Append("SOKIN_GAKU, ")
            sql.Append("SAKUSEI_MOTO_KBN, ")
            sql.Append("SAKUSEI_MOTO_ID, ")
            sql.Append("SAKUSEI_MOTO_SEQ, ")
            sql.Append("OUTPUT_KBN, ")
            sql.Append("ORG_SOKIN_MEISAI_ID, ")
            sql.Append("SOKIN_YOTEI_DATE, ")
            sql.Append("SOKIN_END_FLG, ")
            sql.Append("SOKIN_OPE_FLG, ")
            sql.Append("BIKO, ")
            sql.Append("DFG, ")
            sql.Append("CREATEID, ")
            sql.Append("CREATEDATE, ")
            sql.Append("UPDATEID, ")
            sql.Append("UPDATETIME ")
            sql.Append(") ")

            sql.Append("SELECT ")
            ' Each inserted row draws its own id from seq_SOKINM.
            sql.Append("NEXT VALUE FOR seq_SOKINM AS SOKIN_MEISAI_ID, ")
            sql.Append("@SOKIN_TAISHO_DATE AS SOKIN_TAISHO_DATE, ")
            sql.Append("@OWNER_ID AS OWNER_ID, ")
            sql.Append("BUKKEN_ID, ")
            sql.Append("ROOM_ID, ")
            sql.Append("KEIYAKU_ID, ")
            sql.Append("KY_SEQ, ")
            sql.Append("NYUKIN_ITEM, ")
            ' When TAINOU_HOSHO_FLG is 1, or the payment covers the scaled total, the full
            ' unremitted amounts are used; otherwise the payment is apportioned. For example,
            ' W_ZEINUKIGAKU 1000 and W_ZEIGAKU 100 with NYUKIN_GAKU 1200 give 1000 and 100. With
            ' NYUKIN_GAKU 550 they give ROUND(550*1000/1100) = 500 and 550 − 500 = 50.
            sql.Append("CASE WHEN TAINOU_HOSHO_FLG = 1 THEN ZEINUKI_MISOU_ONLY ELSE CASE WHEN W_ZEINUKIGAKU + W_ZEIGAKU <= NYUKIN_GAKU THEN ZEINUKI_MISOU_ONLY ELSE ZEINUKI_ANBUN_MISOU END END AS ZEINUKI_GAKU, ")
            sql.Append("CASE WHEN TAINOU_HOSHO_FLG = 1 THEN ZEIGAKU_MISOU_ONLY ELSE CASE WHEN W_ZEINUKIGAKU + W_ZEIGAKU <= NYUKIN_GAKU THEN ZEIGAKU_MISOU_ONLY ELSE ZEIGAKU_ANBUN_MISOU END END AS TAX_GAKU, ")
            ' SOKIN_GAKU is always the sum of the two amounts chosen by the same condition.
            sql.Append("CASE WHEN TAINOU_HOSHO_FLG = 1 THEN ZEINUKI_MISOU_ONLY + ZEIGAKU_MISOU_ONLY ELSE CASE WHEN W_ZEINUKIGAKU + W_ZEIGAKU <= NYUKIN_GAKU THEN ZEINUKI_MISOU_ONLY + ZEIGAKU_MISOU_ONLY ELSE ZEINUKI_ANBUN_MISOU + ZEIGAKU_ANBUN_MISOU END END AS SOKIN_GAKU, ")
            sql.Append("1 AS SAKUSEI_MOTO_KBN, ")
            sql.Append("SEIKYU_ID AS SAKUSEI_MOTO_ID, ")
            sql.Append("SEQ_NO AS SAKUSEI_MOTO_SEQ, ")
            sql.Append("1 AS OUTPUT_KBN, ")
            ' Points at an existing row with SOKIN_END_FLG 2 for the same source line, or 0 when
            ' there is none. A scalar subquery must return at most one row, or the statement
            ' fails.
            sql.Append("COALESCE((SELECT SOKIN_MEISAI_ID FROM T_SOKINM WHERE SAKUSEI_MOTO_KBN = 1 AND SAKUSEI_MOTO_ID = main.SEIKYU_ID AND SAKUSEI_MOTO_SEQ = main.SEQ_NO AND SOKIN_END_FLG = 2), 0) AS ORG_SOKIN_MEISAI_ID, ")
            sql.Append("@SOKIN_TAISHO_DATE AS SOKIN_YOTEI_DATE, ")
            ' The source line's own SOKIN_END_FLG (a.SOKIN_END_FLG) is copied unchanged.
            sql.Append("SOKIN_END_FLG, ")
            sql.Append("0 AS SOKIN_OPE_FLG, ")
            sql.Append("BIKO, ")
            sql.Append("0 AS DFG, ")
            sql.Append("@CREATEID AS CREATEID, ")
            sql.Append("@CREATEDATE AS CREATEDATE, ")
            sql.Append("@UPDATEID AS UPDATEID, ")
            sql.Append("@UPDATETIME AS UPDATETIME ")
            sql.Append("FROM (")

            sql.Append(" SELECT *, ")
            ' Clamps at zero, so a line that was already remitted beyond its scaled amount yields
            ' 0 rather than a negative value.
            sql.Append("  CASE WHEN W_ZEINUKIGAKU - SOKINZUMI_GAKU < 0 THEN 0 ELSE W_ZEINUKIGAKU - SOKINZUMI_GAKU END AS ZEINUKI_MISOU_ONLY, ")
            sql.Append("  CASE WHEN W_ZEIGAKU - SOKINZUMI_ZEIGAKU < 0 THEN 0 ELSE W_ZEIGAKU - SOKINZUMI_ZEIGAKU END AS ZEIGAKU_MISOU_ONLY, ")
            ' The zero guard avoids division by zero. The tax share is taken as NYUKIN_GAKU minus
            ' the rounded net share, so the two shares add up exactly to NYUKIN_GAKU before the
            ' already-remitted sums are subtracted.
            sql.Append("  CASE WHEN W_ZEINUKIGAKU + W_ZEIGAKU <= 0 THEN 0 ELSE CASE WHEN ROUND(NYUKIN_GAKU * W_ZEINUKIGAKU / (W_ZEINUKIGAKU + W_ZEIGAKU), 0) - SOKINZUMI_GAKU < 0 THEN 0 ELSE ROUND(NYUKIN_GAKU * W_ZEINUKIGAKU / (W_ZEINUKIGAKU + W_ZEIGAKU), 0) - SOKINZUMI_GAKU END END AS ZEINUKI_ANBUN_MISOU, ")
            sql.Append("  CASE WHEN W_ZEINUKIGAKU + W_ZEIGAKU <= 0 THEN 0 ELSE CASE WHEN NYUKIN_GAKU - ROUND(NYUKIN_GAKU * W_ZEINUKIGAKU / (W_ZEINUKIGAKU + W_ZEIGAKU) , 0) - SOKINZUMI_ZEIGAKU < 0 THEN 0 ELSE NYUKIN_GAKU - ROUND(NYUKIN_GAKU * W_ZEINUKIGAKU / (W_ZEINUKIGAKU + W_ZEIGAKU), 0) - SOKINZUMI_ZEIGAKU END END AS ZEIGAKU_ANBUN_MISOU")

            sql.Append(" FROM (")
            sql.Append("     SELECT   a.NYUKIN_ITEM, ")
            sql.Append("     a.NYUKIN_GAKU, ")
            ' COALESCE turns the missing aggregate of the LEFT JOIN into 0 for lines with nothing
            ' remitted yet.
            sql.Append("     COALESCE(d.SOKINZUMI_GAKU, 0) AS SOKINZUMI_GAKU, ")
            sql.Append("     COALESCE(d.SOKINZUMI_ZEIGAKU, 0) AS SOKINZUMI_ZEIGAKU, ")
            sql.Append("     b.KEIYAKU_ID, ")
            sql.Append("     b.KY_SEQ, ")
            sql.Append("     e.BUKKEN_ID, ")
            sql.Append("     e.ROOM_ID, ")
            sql.Append("     a.SEIKYU_ID, ")
            sql.Append("     a.SEQ_NO, ")
            sql.Append("     c.TAINOU_HOSHO_FLG, ")
            sql.Append("     a.SOKIN_END_FLG, ")
            sql.Append("     a.BIKO, ")

            ' Otherhasukbn 0 floors, 1 rounds, and any other value ceils. For example, 954.75
            ' becomes 954, 955 and 955 respectively.
            If sCompanyInfo.Otherhasukbn = 0 Then
                sql.Append("     FLOOR(a.SEIKYU_GAKU * c.SOKIN_RATE / 100) ")
            ElseIf sCompanyInfo.Otherhasukbn = 1 Then
                sql.Append("     ROUND(a.SEIKYU_GAKU * c.SOKIN_RATE / 100, 0) ")
            Else
                sql.Append("     CEILING(a.SEIKYU_GAKU * c.SOKIN_RATE / 100) ")
            End If

            sql.Append("     AS  W_ZEINUKIGAKU, ")

            ' The tax is scaled with the same rounding rule, and a NULL TAX_GAKU counts as 0.
            If sCompanyInfo.Otherhasukbn = 0 Then
                sql.Append("     FLOOR(COALESCE(a.TAX_GAKU, 0) * c.SOKIN_RATE / 100) ")
            ElseIf sCompanyInfo.Otherhasukbn = 1 Then
                sql.Append("     ROUND(COALESCE(a.TAX_GAKU, 0) * c.SOKIN_RATE / 100, 0) ")
            Else
                sql.Append("     CEILING(COALESCE(a.TAX_GAKU, 0) * c.SOKIN_RATE / 100) ")
            End If
            sql.Append("     AS  W_ZEIGAKU  ")

            sql.Append("     FROM T_SEIKYUM a ")
            sql.Append("     INNER JOIN T_SEIKYU b ON a.SEIKYU_ID = b.SEIKYU_ID AND b.DFG = 0")
            ' Lines whose item has no rule row for this period, or has a zero or negative
            ' SOKIN_RATE, are dropped by the inner join.
            sql.Append("     INNER JOIN T_KEIYAKU_SOKIN_RULE c ON a.NYUKIN_ITEM = c.NYUKIN_ITEM AND b.KEIYAKU_ID = c.KEIYAKU_ID AND b.KY_SEQ = c.KY_SEQ ")
            sql.Append("     AND c.GYOMU_KIKAN_FROM = @TAISHO_KIKAN_FROM ")
            sql.Append("     AND c.DFG = 0")
            sql.Append("     AND c.SOKIN_RATE > 0 ")

            ' Sums the net and tax amounts of live T_SOKINM rows with SOKIN_END_FLG 9, built from
            ' T_SEIKYUM lines whose SOKIN_END_FLG is 4. These sums are what the layers above
            ' subtract as already remitted.
            sql.Append("     LEFT JOIN  (")
            sql.Append("         SELECT SUM(aa.ZEINUKI_GAKU) AS SOKINZUMI_GAKU, ")
            sql.Append("          SUM(aa.TAX_GAKU) AS SOKINZUMI_ZEIGAKU, ")
            sql.Append("          aa.SAKUSEI_MOTO_ID AS SEIKYU_ID, ")
            sql.Append("          aa.SAKUSEI_MOTO_SEQ AS RENBAN ")
            sql.Append("         FROM T_SOKINM aa ")
            sql.Append("         INNER JOIN (SELECT * FROM T_SEIKYUM WHERE SOKIN_END_FLG = 4) bb ")
            sql.Append("           ON aa.SAKUSEI_MOTO_ID = bb.SEIKYU_ID AND aa.SAKUSEI_MOTO_SEQ = bb.SEQ_NO ")
            sql.Append("         WHERE aa.SAKUSEI_MOTO_KBN = 1")
            sql.Append("         AND aa.DFG = 0")
            sql.Append("         AND aa.SOKIN_END_FLG = 9")
            sql.Append("         GROUP BY aa.SAKUSEI_MOTO_ID, aa.SAKUSEI_MOTO_SEQ) d ")
            sql.Append("     ON a.SEIKYU_ID = d.SEIKYU_ID AND a.SEQ_NO = d.RENBAN ")
            ' Only contracts with KEIYAKU_STATUS 2 that are not flagged DFG contribute lines.
            sql.Append("     INNER JOIN T_KEIYAKU e ON b.KEIYAKU_ID = e.KEIYAKU_ID AND b.KY_SEQ = e.KY_SEQ ")
            sql.Append("      AND  e.KEIYAKU_STATUS = 2 ")
            sql.Append("      AND  e.DFG = 0")

            '管理費処理未対応 Add Str
            '送金ルールデータ取得
            sql.Append("     INNER JOIN T_SOKIN_RULE f ON b.KEIYAKU_ID = f.KEIYAKU_ID AND b.KY_SEQ = f.KY_SEQ ")
            sql.Append("      AND f.GYOMU_KIKAN_FROM = @TAISHO_KIKAN_FROM ")
            sql.Append("      AND f.DFG = 0")
            '管理費処理未対応 Add End

            ' No KY_SEQ filter: each invoice is joined to the rules of its own sequence (c, e, f on
            ' b.KY_SEQ), so an invoice billed under an earlier sequence of the contract and paid
            ' after a revision is still remitted. @KY_SEQ is the contract's latest sequence.
            sql.Append("     WHERE b.KEIYAKU_ID = @KEIYAKU_ID ")
            ' Comparing zero-padded 'yyyy/MM' strings orders them like dates, so every invoice
            ' month up to and including the target month is included.
            sql.Append("     AND FORMAT(b.SEIKYU_DATE,'yyyy/MM') <= @SEIKYU_HI ")
            sql.Append("     AND a.SOKIN_END_FLG < 9")
            sql.Append("     AND a.DFG = 0")

            '管理費処理未対応 Update Str
            sql.Append("     AND (((f.MANGAKU_SOKIN_KBN = 0) AND ((b.NYUKIN_FLG <> 0) OR (c.TAINOU_HOSHO_FLG = 1))) ")
            sql.Append("     OR ((f.MANGAKU_SOKIN_KBN = 1) AND (b.NYUKIN_FLG = 1 OR b.NYUKIN_FLG = 3)) ")
            sql.Append("     ) ")
            '管理費処理未対応 Update End

            sql.Append("     AND NOT EXISTS(SELECT PAY_ID FROM T_JISHA_PAY ")
            sql.Append("     WHERE BUKKEN_ID = e.BUKKEN_ID AND ROOM_ID = e.ROOM_ID AND PAY_ITEM = 8910 AND PAY_YOTEI_DATE = @SOKIN_TAISHO_DATE ")
            sql.Append("     ) ")

            sql.Append(" ) src ")
            sql.Append(") main  ")

            ''パラメータの設定
            Dim param As DataTable = CreateParamDataTable()
            ' This one value fills SOKIN_TAISHO_DATE and SOKIN_YOTEI_DATE and is also the date
            ' compared in T_JISHA_PAY.
            AddParamDataTable(param, "@SOKIN_TAISHO_DATE", SqlDbType.VarChar, row("SOKINDATE"))
            AddParamDataTable(param, "@OWNER_ID", SqlDbType.Int, row("SOKINSAKI_ID"))
            AddParamDataTable(param, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(param, "@CREATEDATE", SqlDbType.DateTime2, createdate)
            AddParamDataTable(param, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(param, "@UPDATETIME", SqlDbType.DateTime2, createdate)
            AddParamDataTable(param, "@TAISHO_KIKAN_FROM", SqlDbType.VarChar, row("GYOMU_KIKAN_FROM"))
            AddParamDataTable(param, "@KEIYAKU_ID", SqlDbType.Int, row("KEIYAKU_ID"))
            AddParamDataTable(param, "@KY_SEQ", SqlDbType.SmallInt, row("KY_SEQ"))
            ' It is formatted to 'yyyy/MM' so that it compares as a string against
            ' FORMAT(b.SEIKYU_DATE,'yyyy/MM').
            AddParamDataTable(param, "@SEIKYU_HI", SqlDbType.VarChar, Format(row("TAISHO_SEIKYU_DATE"), "yyyy/MM"))
            ExecSqlCommand(command, sql.ToString(), param, timeoutstr)

            logger.Info(mdlCommandTextWithParameters)
            If _counter = 1 Then
                '操作ログ書込
                FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, mdlCommandTextWithParameters))
            End If

            ' True also covers the case where the SELECT matched no lines and nothing was
            ' inserted.
            Return True
        Catch ex As Exception
            logger.Error(ex.StackTrace)
            Return False
        End Try

    End Function


End Class
