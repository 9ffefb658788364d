' Generates owner deduction records (T_OWNER_KOUJO rows) for one remittance row, from two sources:
' per-contract remittance deduction rules and fixed deductions registered against a room. Both
' methods build one WITH ... INSERT ... SELECT statement, fill parameters from the same DataRow
' columns, run it through ExecSqlCommand on the caller's SqlCommand, then log the executed text.
' Both methods stamp the inserted rows with the same constant values and skip items that already
' exist for the same key, date and item. Each method reports success as a Boolean instead of
' throwing, so the caller must check the result.
Imports System.Text
Imports log4net

Partial Public Class frmSokinShuturyoku
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Inserts deductions taken from T_KEIYAKU_SOKIN_KOUJO_RULE for the contract, contract sequence
    ''' and period start in row, choosing the rule variant by SETTEI_KBN. Returns True when the
    ''' statement ran, even if it inserted no rows.
    ''' </summary>
    Private Function MakeSonotaKoujyo(ByVal command As SqlClient.SqlCommand,
                            ByVal createdate As Date, ByVal timeoutstr As String, ByVal row As DataRow) As Boolean

        ' The logger is named after the current method, so log lines from the two methods can be
        ' told apart.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' Any exception, including a SQL error, is caught below and turned into a False return, so
        ' nothing propagates to the caller.
        Try
            Dim sql As New StringBuilder
            sql.Append("WITH SUB_BASE AS ( ")
            sql.Append("SELECT ")
            sql.Append("    a.KEIYAKU_ID ")
            sql.Append("  , a.KY_SEQ ")
            sql.Append("  , a.GYOMU_KIKAN_FROM ")
            sql.Append("  , b.KOUJO_ITEM ")
            ' Null amounts become 0 here so that the amount filter on the rule join can compare
            ' them.
            sql.Append("  , ISNULL(b.KOUJO_GAKU,0) AS KOUJO_GAKU ")
            sql.Append("  , b.TAX_KBN ")
            sql.Append("  , b.TAX_RATE ")
            sql.Append("  , b.TAX_GAKU ")
            sql.Append("  , a.BUKKEN_ID ")
            sql.Append("  , a.ROOM_ID ")
            sql.Append("FROM ")
            sql.Append("  ( ")
            sql.Append("    SELECT ")
            sql.Append("        aa.KEIYAKU_ID ")
            sql.Append("      , aa.KY_SEQ ")
            sql.Append("      , aa.GYOMU_KIKAN_FROM ")
            sql.Append("      , bb.BUKKEN_ID ")
            sql.Append("      , bb.ROOM_ID ")
            ' SETTEI_KBN picks which rule variant applies: 1 when the period start's yyyy/MM text
            ' differs from @SEIKYU_HI. When it matches, a contract with KEIYAKU_HIST_INFO_CNT 2
            ' gets 3 and one with a count of 1 gets 2.
            sql.Append("      , CASE ")
            sql.Append("        WHEN FORMAT(aa.GYOMU_KIKAN_FROM, 'yyyy/MM') = @SEIKYU_HI THEN ")
            sql.Append("          CASE ")
            sql.Append("          WHEN bb.KEIYAKU_HIST_INFO_CNT > 1 THEN " & 3)
            sql.Append("          ELSE " & 2)
            sql.Append("          END ")
            sql.Append("        ELSE " & 1)
            sql.Append("        END AS SETTEI_KBN ")
            sql.Append("     FROM T_SOKIN_RULE  aa ")
            sql.Append("     INNER JOIN T_KEIYAKU  bb ")
            sql.Append("     ON    aa.KEIYAKU_ID       = bb.KEIYAKU_ID ")
            sql.Append("       AND aa.KY_SEQ           = bb.KY_SEQ ")
            ' Only contracts with KEIYAKU_STATUS 2 and DFG 0 survive this inner join. Any other
            ' status yields no SUB_BASE rows and no insert.
            sql.Append("       AND bb.KEIYAKU_STATUS   = 2 ")
            sql.Append("       AND bb.DFG              = " & 0)
            sql.Append("     WHERE aa.KEIYAKU_ID       = @KEIYAKU_ID ")
            sql.Append("       AND aa.KY_SEQ           = @KY_SEQ ")
            ' The period start must equal the row's value exactly, so only the rule block for that
            ' one period is read.
            sql.Append("       AND aa.GYOMU_KIKAN_FROM = @TAISHO_KIKAN_FROM ")
            sql.Append("  )   a  ")
            sql.Append("INNER JOIN T_KEIYAKU_SOKIN_KOUJO_RULE b ")
            sql.Append("ON    a.KEIYAKU_ID       = b.KEIYAKU_ID ")
            sql.Append("  AND a.KY_SEQ           = b.KY_SEQ ")
            sql.Append("  AND a.GYOMU_KIKAN_FROM = b.GYOMU_KIKAN_FROM ")
            ' Matching on SETTEI_KBN keeps only rules defined for the computed variant. A rule
            ' stored under another variant is ignored for this period.
            sql.Append("  AND a.SETTEI_KBN       = b.SETTEI_KBN ")
            sql.Append("  AND b.DFG              = " & 0)
            ' Rules with a null or zero amount are dropped, so no zero-value deductions are
            ' written.
            sql.Append("  AND ISNULL(b.KOUJO_GAKU,0) > 0 ")
            sql.Append(") ")

            sql.Append("INSERT INTO T_OWNER_KOUJO ( ")
            sql.Append("  OWNER_KOUJO_ID, ")
            sql.Append("  KOUJO_KBN, ")
            sql.Append("  KOUJOSAKI_ID, ")
            sql.Append("  KOUJO_DATE, ")
            sql.Append("  KOUJO_ITEM, ")
            sql.Append("  KOUJO_GAKU, ")
            sql.Append("  TAX_KBN, ")
            sql.Append("  TAX_RATE, ")
            sql.Append("  TAX_GAKU, ")
            sql.Append("  NYUKIN_GAKU, ")
            sql.Append("  BUKKEN_ID, ")
            sql.Append("  ROOM_ID, ")
            sql.Append("  KEIYAKU_ID, ")
            sql.Append("  KY_SEQ, ")
            sql.Append("  SOKINSAKI_KOUZA_SEQ, ")
            sql.Append("  BIKO, ")
            sql.Append("  BUNKATSU_FLG, ")
            sql.Append("  BUNKATSU_GAKU, ")
            sql.Append("  BUNKATSU_NUM, ")
            sql.Append("  BUNKATSU_ZAN_GAKU, ")
            sql.Append("  SOKIN_END_FLG, ")
            sql.Append("  SAKUSEI_MOTO_FLG, ")
            sql.Append("  DFG, ")
            sql.Append("  CREATEID, ")
            sql.Append("  CREATEDATE, ")
            sql.Append("  UPDATEID, ")
            sql.Append("  UPDATETIME ")
            sql.Append(") ")
            sql.Append("SELECT  ")
            ' Each inserted row draws its own ID from the sequence.
            sql.Append("    NEXT VALUE FOR seq_OWNER_KOUJO AS OWNER_KOUJO_ID ")
            ' Both methods write KOUJO_KBN 200, so rows from the two sources share one deduction
            ' type.
            sql.Append("  , " & 200 & " AS KOUJO_KBN ")
            sql.Append("  , @OWNER_ID   AS KOUJOSAKI_ID ")
            sql.Append("  , @SOKIN_YOTEI_DATE  AS KOUJO_DATE ")
            sql.Append("  , KOUJO_ITEM ")
            sql.Append("  , KOUJO_GAKU ")
            sql.Append("  , TAX_KBN ")
            sql.Append("  , TAX_RATE ")
            sql.Append("  , TAX_GAKU ")
            ' New rows start unpaid and unsplit: NYUKIN_GAKU and every BUNKATSU column are 0,
            ' while SOKIN_END_FLG and SAKUSEI_MOTO_FLG are 1.
            sql.Append("  , 0 AS NYUKIN_GAKU ")
            sql.Append("  , BUKKEN_ID ")
            sql.Append("  , ROOM_ID ")
            sql.Append("  , KEIYAKU_ID ")
            sql.Append("  , KY_SEQ ")
            sql.Append("  , @SOKINSAKI_KOUZA_SEQ AS SOKINSAKI_KOUZA_SEQ ")
            sql.Append("  , '' AS BIKO ")
            sql.Append("  , 0 AS BUNKATSU_FLG ")
            sql.Append("  , 0 AS BUNKATSU_GAKU ")
            sql.Append("  , 0 AS BUNKATSU_NUM ")
            sql.Append("  , 0 AS BUNKATSU_ZAN_GAKU ")
            sql.Append("  , 1 AS SOKIN_END_FLG ")
            sql.Append("  , 1 AS SAKUSEI_MOTO_FLG ")
            sql.Append("  , 0 AS DFG ")
            sql.Append("  , @CREATEID ")
            sql.Append("  , @CREATEDATE ")
            sql.Append("  , @UPDATEID ")
            sql.Append("  , @UPDATETIME ")
            sql.Append("FROM SUB_BASE ")
            ' Duplicate guard keyed by contract, sequence, deduction date and item among rows with
            ' DFG 0. Running again for the same row inserts nothing, and a row marked with DFG
            ' other than 0 no longer blocks a new insert.
            sql.Append("WHERE NOT EXISTS(SELECT OWNER_KOUJO_ID FROM T_OWNER_KOUJO ")
            sql.Append("      WHERE KEIYAKU_ID = SUB_BASE.KEIYAKU_ID AND KY_SEQ = SUB_BASE.KY_SEQ AND KOUJO_DATE = @SOKIN_YOTEI_DATE ")
            sql.Append("      AND KOUJO_ITEM = SUB_BASE.KOUJO_ITEM AND DFG = " & 0 & ") ")

            Dim param As DataTable = CreateParamDataTable()
            ' SOKINDATE serves as the stored KOUJO_DATE and also as the date in the duplicate
            ' check.
            AddParamDataTable(param, "@SOKIN_YOTEI_DATE", SqlDbType.VarChar, row("SOKINDATE"))
            AddParamDataTable(param, "@OWNER_ID", SqlDbType.Int, row("SOKINSAKI_ID"))
            ' A null account sequence is passed on as an empty string rather than DBNull. How that
            ' reaches the Int parameter is left to AddParamDataTable.
            AddParamDataTable(param, "@SOKINSAKI_KOUZA_SEQ", SqlDbType.Int _
                              , IIf(IsDBNull(row("SOKINSAKI_KOUZA_SEQ")), "", row("SOKINSAKI_KOUZA_SEQ")))
            AddParamDataTable(param, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            ' The single createdate value stamps both the creation and update times, so every row
            ' from one call shares one timestamp.
            AddParamDataTable(param, "@CREATEDATE", SqlDbType.DateTime2, createdate)
            AddParamDataTable(param, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(param, "@UPDATETIME", SqlDbType.DateTime2, createdate)
            AddParamDataTable(param, "@TAISHO_KIKAN_FROM", SqlDbType.VarChar, row("GYOMU_KIKAN_FROM"))
            AddParamDataTable(param, "@KEIYAKU_ID", SqlDbType.Int, row("KEIYAKU_ID"))
            AddParamDataTable(param, "@KY_SEQ", SqlDbType.SmallInt, row("KY_SEQ"))
            ' @SEIKYU_HI is compared with a yyyy/MM formatted string. TAISHO_SEIKYU_DATE only
            ' produces SETTEI_KBN 2 or 3 when its text is in that exact form.
            AddParamDataTable(param, "@SEIKYU_HI", SqlDbType.VarChar, row("TAISHO_SEIKYU_DATE"))
            ' Runs on the caller's command object, so the insert takes part in whatever connection
            ' state the caller set up on it.
            ExecSqlCommand(command, sql.ToString, param, timeoutstr)

            log.Info(mdlCommandTextWithParameters)
            ' The operation log entry is only written when _counter is 1; the info log above is
            ' written on every call.
            If _counter = 1 Then
                FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, mdlCommandTextWithParameters))
            End If

            Return True

        Catch ex As Exception
            ' Only the stack trace is logged, not the exception message. The False return is the
            ' caller's only signal of failure.
            Call log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Inserts the fixed deductions from T_FIX_KOUJO that are active on the remittance date for the
    ''' room of the given contract. It returns True when the statement ran, whether or not rows were
    ''' added.
    ''' </summary>
    Private Function MakeKoteiKoujyo(ByVal command As SqlClient.SqlCommand,
                            ByVal createdate As Date, ByVal timeoutstr As String, ByVal row As DataRow) As Boolean

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim sql As New StringBuilder

            sql.Append("WITH SUB_BASE AS ( ")
            sql.Append("SELECT ")
            sql.Append("    c.KEIYAKU_ID ")
            sql.Append("  , c.KY_SEQ ")
            sql.Append("  , a.KOUJO_ITEM ")
            sql.Append("  , a.KOUJO_GAKU ")
            sql.Append("  , a.TAX_KBN ")
            sql.Append("  , a.TAX_RATE ")
            sql.Append("  , a.TAX_GAKU ")
            sql.Append("  , a.BUKKEN_ID ")
            sql.Append("  , a.ROOM_ID ")
            sql.Append("FROM T_FIX_KOUJO a ")
            sql.Append("LEFT JOIN T_ROOM b ON a.BUKKEN_ID = b.BUKKEN_ID AND a.ROOM_ID = b.ROOM_ID ")
            ' This derived table keeps, for each KEIYAKU_ID, only the row with the highest KY_SEQ.
            ' For example, with sequences 1, 2 and 3 only 3 remains.
            sql.Append("LEFT JOIN (SELECT * FROM T_KEIYAKU WHERE NOT EXISTS (SELECT 1 FROM T_KEIYAKU SUB WHERE T_KEIYAKU.KEIYAKU_ID = SUB.KEIYAKU_ID AND T_KEIYAKU.KY_SEQ < SUB.KY_SEQ)) c ")
            sql.Append(" ON a.BUKKEN_ID = c.BUKKEN_ID AND a.ROOM_ID = c.ROOM_ID ")
            sql.Append(" AND c.KEIYAKU_STATUS = 2 ")
            sql.Append(" AND c.DFG = " & 0 & " ")
            ' Filtering on c in WHERE drops the rows the LEFT JOIN left unmatched, so it acts as
            ' an inner join. If @KY_SEQ is not the contract's latest sequence, or that contract is
            ' not status 2 with DFG 0, nothing is inserted.
            sql.Append("WHERE c.KEIYAKU_ID = @KEIYAKU_ID ")
            sql.Append("AND c.KY_SEQ = @KY_SEQ ")
            ' A contract with any T_KEIYAKU_CANCEL row gets no fixed deductions.
            sql.Append("AND NOT EXISTS (SELECT * FROM T_KEIYAKU_CANCEL WHERE KEIYAKU_ID = c.KEIYAKU_ID) ")
            sql.Append("AND a.DFG = " & 0 & " ")
            ' A deduction applies when the remittance date lies within FROM..TO inclusive, or is
            ' on or after FROM when TO is null. An entry whose TO falls before the remittance date
            ' is skipped.
            sql.Append("AND ((a.KOUJO_DATE_FROM <= @SOKIN_YOTEI_DATE AND @SOKIN_YOTEI_DATE <= a.KOUJO_DATE_TO) OR (a.KOUJO_DATE_FROM <= @SOKIN_YOTEI_DATE AND a.KOUJO_DATE_TO IS NULL)) ")
            sql.Append(") ")

            sql.Append("INSERT INTO T_OWNER_KOUJO ( ")
            sql.Append("  OWNER_KOUJO_ID, ")
            sql.Append("  KOUJO_KBN, ")
            sql.Append("  KOUJOSAKI_ID, ")
            sql.Append("  KOUJO_DATE, ")
            sql.Append("  KOUJO_ITEM, ")
            sql.Append("  KOUJO_GAKU, ")
            sql.Append("  TAX_KBN, ")
            sql.Append("  TAX_RATE, ")
            sql.Append("  TAX_GAKU, ")
            sql.Append("  NYUKIN_GAKU, ")
            sql.Append("  BUKKEN_ID, ")
            sql.Append("  ROOM_ID, ")
            sql.Append("  KEIYAKU_ID, ")
            sql.Append("  KY_SEQ, ")
            sql.Append("  SOKINSAKI_KOUZA_SEQ, ")
            sql.Append("  BIKO, ")
            sql.Append("  BUNKATSU_FLG, ")
            sql.Append("  BUNKATSU_GAKU, ")
            sql.Append("  BUNKATSU_NUM, ")
            sql.Append("  BUNKATSU_ZAN_GAKU, ")
            sql.Append("  SOKIN_END_FLG, ")
            sql.Append("  SAKUSEI_MOTO_FLG, ")
            sql.Append("  DFG, ")
            sql.Append("  CREATEID, ")
            sql.Append("  CREATEDATE, ")
            sql.Append("  UPDATEID, ")
            sql.Append("  UPDATETIME ")
            sql.Append(") ")
            sql.Append("SELECT  ")
            sql.Append("    NEXT VALUE FOR seq_OWNER_KOUJO AS OWNER_KOUJO_ID ")
            sql.Append("  , " & 200 & " AS KOUJO_KBN ")
            sql.Append("  , @OWNER_ID   AS KOUJOSAKI_ID ")
            sql.Append("  , @SOKIN_YOTEI_DATE  AS KOUJO_DATE ")
            sql.Append("  , KOUJO_ITEM ")
            sql.Append("  , KOUJO_GAKU ")
            sql.Append("  , TAX_KBN ")
            sql.Append("  , TAX_RATE ")
            sql.Append("  , TAX_GAKU ")
            sql.Append("  , 0 AS NYUKIN_GAKU ")
            sql.Append("  , BUKKEN_ID ")
            sql.Append("  , ROOM_ID ")
            sql.Append("  , KEIYAKU_ID ")
            sql.Append("  , KY_SEQ ")
            sql.Append("  , @SOKINSAKI_KOUZA_SEQ AS SOKINSAKI_KOUZA_SEQ ")
            sql.Append("  , '' AS BIKO ")
            sql.Append("  , 0 AS BUNKATSU_FLG ")
            sql.Append("  , 0 AS BUNKATSU_GAKU ")
            sql.Append("  , 0 AS BUNKATSU_NUM ")
            sql.Append("  , 0 AS BUNKATSU_ZAN_GAKU ")
            sql.Append("  , 1 AS SOKIN_END_FLG ")
            sql.Append("  , 1 AS SAKUSEI_MOTO_FLG ")
            sql.Append("  , 0 AS DFG ")
            sql.Append("  , @CREATEID ")
            sql.Append("  , @CREATEDATE ")
            sql.Append("  , @UPDATEID ")
            sql.Append("  , @UPDATETIME ")
            sql.Append("FROM SUB_BASE ")
            sql.Append("WHERE NOT EXISTS(SELECT OWNER_KOUJO_ID FROM T_OWNER_KOUJO ")
            ' Unlike the rule-based method, duplicates are detected by room, date and item, not by
            ' contract. A second contract on the same room and date cannot add the same fixed item
            ' again.
            sql.Append("      WHERE BUKKEN_ID = SUB_BASE.BUKKEN_ID AND ROOM_ID = SUB_BASE.ROOM_ID AND KOUJO_DATE = @SOKIN_YOTEI_DATE ")
            sql.Append("      AND KOUJO_ITEM = SUB_BASE.KOUJO_ITEM AND DFG = " & 0 & ") ")

            Dim param As DataTable = CreateParamDataTable()
            AddParamDataTable(param, "@SOKIN_YOTEI_DATE", SqlDbType.VarChar, row("SOKINDATE"))
            AddParamDataTable(param, "@OWNER_ID", SqlDbType.Int, row("SOKINSAKI_ID"))
            ' Null account sequences get the same empty-string substitution as in
            ' MakeSonotaKoujyo.
            AddParamDataTable(param, "@SOKINSAKI_KOUZA_SEQ", SqlDbType.Int _
                              , IIf(IsDBNull(row("SOKINSAKI_KOUZA_SEQ")), "", row("SOKINSAKI_KOUZA_SEQ")))
            AddParamDataTable(param, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(param, "@CREATEDATE", SqlDbType.DateTime2, createdate)
            AddParamDataTable(param, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(param, "@UPDATETIME", SqlDbType.DateTime2, createdate)
            ' Only contract keys are bound here. The period and billing-month parameters used by
            ' MakeSonotaKoujyo are not needed because fixed deductions are selected by date range.
            AddParamDataTable(param, "@KEIYAKU_ID", SqlDbType.Int, row("KEIYAKU_ID"))
            AddParamDataTable(param, "@KY_SEQ", SqlDbType.SmallInt, row("KY_SEQ"))

            ExecSqlCommand(command, sql.ToString, param, timeoutstr)

            log.Info(mdlCommandTextWithParameters)
            ' Logging matches MakeSonotaKoujyo: always to log4net, and to the operation log only
            ' when _counter is 1.
            If _counter = 1 Then
                FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, mdlCommandTextWithParameters))
            End If

            Return True

        Catch ex As Exception
            ' Failure is reported only through the stack trace and the False return, as in
            ' MakeSonotaKoujyo.
            Call log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

End Class
