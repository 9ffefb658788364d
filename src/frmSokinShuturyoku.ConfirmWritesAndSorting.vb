' Holds the database writes driven by the selected row of dgvOwnerSokin, plus the click and sort
' handlers of the form's grids. UpdSokinm and UpdSokinResult set a flag on every T_SOKINM or
' T_SOKIN_RESULT row for the selected row's date and owner. GetSokinm lists the SOKIN_MEISAI_ID
' values for that same date and owner. UpdateBaseCondition follows one such ID back to its source
' row in T_OWNER_KOUJO, T_JISHA_PAY or T_SEIKYUM, and calls CheckSeikyuSokinZumi for bill lines.
' Every statement runs on the caller's SqlCommand and is logged through
' mdlCommandTextWithParameters after it runs. The CellClick handlers save the clicked row's keys
' in form fields, and the Sorted handlers use those keys to move the current cell back to that row
' after a sort.
Imports System.Text
Imports log4net
Imports System.Reflection
Imports System.Configuration

Partial Public Class frmSokinShuturyoku
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' T_SOKINMの送金済FLG更新
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="createdate"></param>
    ''' <param name="timeoutstr"></param>
    ''' <param name="flg"></param>
    ''' <returns></returns>
    Private Function UpdSokinm(ByVal command As SqlClient.SqlCommand, ByVal createdate As Date, ByVal timeoutstr As String, ByVal flg As Integer) As Boolean
        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim sql As New StringBuilder()

        Try

            '送金済FLG更新処理作成
            sql.Append("UPDATE T_SOKINM SET ")

            'SQL文に値をセット
            sql.Append("SOKIN_END_FLG = " & flg & ", ")
            ' flg is an Integer, so it goes into the SQL text as plain digits. Every other value
            ' below goes through a parameter.
            sql.Append("UPDATEID = @UPDATEID, ")
            sql.Append("UPDATETIME = @UPDATETIME ")
            ' Matches every T_SOKINM row with the selected date and owner, so one call can change
            ' many rows.
            sql.Append("WHERE SOKIN_YOTEI_DATE = @SOKIN_YOTEI_DATE ")
            sql.Append("AND OWNER_ID = @OWNER_ID ")
            '条件指定に使用する項目とデータ型を設定する
            Dim params As DataTable = CreateParamDataTable()
            'パラメータにセット
            AddParamDataTable(params, "@SOKIN_YOTEI_DATE", SqlDbType.VarChar, Format(Date.Parse(dgvOwnerSokin.Rows(dgvOwnerSokin.CurrentRow.Index).Cells("colSOKIN_DATE").Value), "yyyy/MM/dd"))
            ' Both keys are read from dgvOwnerSokin's current row when this runs, so the selection
            ' must not move between the related calls of one run. The date cell is parsed and
            ' rewritten as yyyy/MM/dd text to match the VarChar parameter.
            AddParamDataTable(params, "@OWNER_ID", SqlDbType.Int, dgvOwnerSokin.Rows(dgvOwnerSokin.CurrentRow.Index).Cells("colOWNER_ID_OWNER").Value)
            AddParamDataTable(params, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            ' The caller supplies createdate, so every row written with the same value carries the
            ' same UPDATETIME.
            AddParamDataTable(params, "@UPDATETIME", SqlDbType.DateTime2, createdate)
            '送金済FLG更新処理実行
            If ExecSqlCommand(command, sql.ToString(), params, timeoutstr) = False Then
                ' The command text is logged on both the failure and the success path, so the
                ' failing statement is recorded too.
                logger.Info(mdlCommandTextWithParameters)
                Return False
            End If
            logger.Info(mdlCommandTextWithParameters)

            Return True


        Catch ex As Exception
            ' Any exception is logged by stack trace only and returned as False. This includes a
            ' missing current row or an unparsable date cell. The caller cannot tell it apart from
            ' a failed execute.
            logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    '''  送金実績テーブル更新
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="createdate"></param>
    ''' <returns></returns>
    Private Function UpdSokinResult(ByVal command As SqlClient.SqlCommand, ByVal createdate As Date, ByVal timeoutstr As String, ByVal flg As Integer) As Boolean
        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim sql As New StringBuilder()

        Try

            '送金実績テーブル更新処理作成
            sql.Append("UPDATE T_SOKIN_RESULT SET ")

            'SQL文に値をセット
            sql.Append("SOKIN_END_FLG = " & flg & ", ")
            sql.Append("UPDATEID = @UPDATEID, ")
            sql.Append("UPDATETIME = @UPDATETIME ")
            ' Same shape as UpdSokinm, but it filters on SOKIN_TAISHO_DATE. That column is fed
            ' from the same grid date cell.
            sql.Append("WHERE SOKIN_TAISHO_DATE = @SOKIN_TAISHO_DATE ")
            sql.Append("AND OWNER_ID = @OWNER_ID ")
            '条件指定に使用する項目とデータ型を設定する
            Dim params As DataTable = CreateParamDataTable()
            'パラメータにセット
            AddParamDataTable(params, "@SOKIN_TAISHO_DATE", SqlDbType.VarChar, Format(Date.Parse(dgvOwnerSokin.Rows(dgvOwnerSokin.CurrentRow.Index).Cells("colSOKIN_DATE").Value), "yyyy/MM/dd"))
            AddParamDataTable(params, "@OWNER_ID", SqlDbType.Int, dgvOwnerSokin.Rows(dgvOwnerSokin.CurrentRow.Index).Cells("colOWNER_ID_OWNER").Value)
            AddParamDataTable(params, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(params, "@UPDATETIME", SqlDbType.DateTime2, createdate)
            '送金実績テーブル更新処理実行
            If ExecSqlCommand(command, sql.ToString(), params, timeoutstr) = False Then
                logger.Info(mdlCommandTextWithParameters)
                Return False
            End If
            logger.Info(mdlCommandTextWithParameters)

            Return True

        Catch ex As Exception
            ' As in UpdSokinm, an exception becomes False after its stack trace is logged.
            logger.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    '''  T_SOKINM取得
    ''' </summary>
    ''' <param name="command"></param>
    ''' <returns>送金予定データ</returns>
    Private Function GetSokinm(ByVal command As SqlClient.SqlCommand) As List(Of Integer)
        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim sql As New StringBuilder()
        Dim param As DataTable
        Dim comMsg As New CommonMsg()
        ' listResult is returned on every path, so callers get an empty list rather than Nothing
        ' when there are no rows or an error occurs.
        Dim listResult As New List(Of Integer)

        Try

            '関連レコード取得
            sql.Append("SELECT SOKIN_MEISAI_ID ")
            sql.Append("FROM T_SOKINM ")
            ' Uses the same date and owner keys as UpdSokinm, so the IDs listed are those of the
            ' rows that method updates.
            sql.Append("WHERE SOKIN_YOTEI_DATE = @SOKIN_YOTEI_DATE ")
            sql.Append("AND OWNER_ID = @OWNER_ID ")

            '条件指定に使用する項目とデータ型を設定する
            param = CreateParamDataTable()
            'パラメータにセット
            AddParamDataTable(param, "@SOKIN_YOTEI_DATE", SqlDbType.VarChar, Format(Date.Parse(dgvOwnerSokin.Rows(dgvOwnerSokin.CurrentRow.Index).Cells("colSOKIN_DATE").Value), "yyyy/MM/dd"))
            AddParamDataTable(param, "@OWNER_ID", SqlDbType.Int, dgvOwnerSokin.Rows(dgvOwnerSokin.CurrentRow.Index).Cells("colOWNER_ID_OWNER").Value)
            '取得実行
            Dim dt As DataTable = GetDataTable(command, sql.ToString(), param)

            logger.Info(mdlCommandTextWithParameters)

            'テーブルに存在しない日付の場合はリターン(メッセージ表示)
            If dt.Rows.Count > 0 Then
                For i As Integer = 0 To dt.Rows.Count - 1
                    listResult.Add(dt.Rows(i)("SOKIN_MEISAI_ID"))
                Next
                Return listResult
            Else
                ' Message E0028 is shown only when no rows are found. The empty list is still
                ' returned at the next Return.
                comMsg.DispMsg("E0028", _strDefaultFormText, "対象の送金明細データの取得", "", "", "", "")
            End If

            Return listResult

        Catch ex As Exception
            ' An exception shows no message, unlike the empty case, but still yields an empty
            ' list.
            logger.Error(ex.StackTrace)
            Return listResult
        End Try
    End Function
    ''' <summary>
    ''' 元レコード更新
    ''' </summary>
    ''' <param name="command">トランザクションオブジェクト</param>
    ''' <param name="createdate">更新日時</param>
    ''' <param name="sokinid">送金明細ID</param>
    ''' <param name="endflg">送金済フラグ</param>
    Private Function UpdateBaseCondition(ByVal command As SqlClient.SqlCommand, ByVal createdate As Date, ByVal timeoutstr As String, ByVal sokinid As Integer, ByVal endflg As Integer) As Boolean

        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim sql As New StringBuilder()
        Dim dtFrom As DataTable
        Dim params As DataTable
        Dim com As New Common
        Dim flgSuccess As Boolean = True

        Try

            ' データ取得
            Dim sqlFrom As String =
                "SELECT * FROM T_SOKINM WHERE SOKIN_MEISAI_ID = @SOKIN_MEISAI_ID "
            params = CreateParamDataTable()
            AddParamDataTable(params, "@SOKIN_MEISAI_ID", SqlDbType.Int, sokinid)
            ' Loads the whole T_SOKINM row for sokinid. SAKUSEI_MOTO_KBN picks the source table,
            ' and SAKUSEI_MOTO_ID is that table's key.
            dtFrom = GetDataTable(command, sqlFrom, params)

            logger.Info(mdlCommandTextWithParameters)

            ' 取得できない場合はエラー
            If dtFrom.Rows.Count < 1 Then
                ' No message is shown here, so the caller reports the failure.
                Return False
            End If

            params = CreateParamDataTable()
            ' @ID, @UPDATEID and @UPDATETIME are shared by every statement below. The later
            ' branches add @SOKIN_END_FLG and @SEQ_NO to this same table.
            AddParamDataTable(params, "@ID", SqlDbType.Int, dtFrom.Rows(0)("SAKUSEI_MOTO_ID"))
            AddParamDataTable(params, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(params, "@UPDATETIME", SqlDbType.DateTime2, createdate)

            ' 消込済額(マイナス)
            Dim syokin_zeinukigaku As Integer = com.FncConvZeno(dtFrom.Rows(0)("ZEINUKI_GAKU")) * -1
            Dim syokin_zeigaku As Integer = com.FncConvZeno(dtFrom.Rows(0)("TAX_GAKU")) * -1

            ' Value 2 updates T_OWNER_KOUJO, 3 updates T_JISHA_PAY and 1 updates T_SEIKYUM. Any
            ' other value updates nothing and still returns True.
            If dtFrom.Rows(0)("SAKUSEI_MOTO_KBN") = 2 Then

                ' With the example amounts, the text reads BUNKATSU_ZAN_GAKU - -1000 - -100, which
                ' raises the remaining amount by 1100. It applies only to split rows whose flag is
                ' neither 4 nor 9, and it sets their flag to 4.
                If endflg = 9 Then
                    ' オーナ購除済額から返金された金額を戻す
                    sql.Clear()
                    sql.Append("UPDATE T_OWNER_KOUJO ")
                    sql.Append("SET SOKIN_END_FLG = " & 4 & " ")
                    sql.Append(",   BUNKATSU_ZAN_GAKU = BUNKATSU_ZAN_GAKU - " & syokin_zeinukigaku.ToString() & " - " & syokin_zeigaku.ToString())
                    sql.Append(",   UPDATEID = @UPDATEID ")
                    sql.Append(",   UPDATETIME = @UPDATETIME ")
                    sql.Append("FROM   T_OWNER_KOUJO ")
                    sql.Append("WHERE ")
                    sql.Append("    OWNER_KOUJO_ID   = @ID ")
                    sql.Append("AND SOKIN_END_FLG   <> " & 4 & " ")
                    sql.Append("AND SOKIN_END_FLG   <> " & 9 & " ")
                    sql.Append("AND BUNKATSU_FLG     = 1 ")
                    If ExecSqlCommand(command, sql.ToString(), params, timeoutstr) = False Then
                        logger.Info(mdlCommandTextWithParameters)
                        Return False
                    End If
                    logger.Info(mdlCommandTextWithParameters)
                End If

                ' Here the text reads BUNKATSU_ZAN_GAKU + -1000 + -100, which lowers the remaining
                ' amount by 1100. It applies only to split rows whose flag is above 3, and it also
                ' sets the flag to 4.
                If endflg = 2 Then

                    sql.Clear()
                    sql.Append("UPDATE T_OWNER_KOUJO ")
                    sql.Append("SET SOKIN_END_FLG = " & 4 & " ")
                    sql.Append(",   BUNKATSU_ZAN_GAKU = BUNKATSU_ZAN_GAKU + " & syokin_zeinukigaku.ToString() & " + " & syokin_zeigaku.ToString())
                    sql.Append(",   UPDATEID = @UPDATEID ")
                    sql.Append(",   UPDATETIME = @UPDATETIME ")
                    sql.Append("FROM   T_OWNER_KOUJO ")
                    sql.Append("WHERE ")
                    sql.Append("    OWNER_KOUJO_ID   = @ID ")
                    sql.Append("AND SOKIN_END_FLG    > " & 3 & " ")
                    sql.Append("AND BUNKATSU_FLG     = 1 ")
                    If ExecSqlCommand(command, sql.ToString(), params, timeoutstr) = False Then
                        logger.Info(mdlCommandTextWithParameters)
                        Return False
                    End If
                    logger.Info(mdlCommandTextWithParameters)

                End If

                '送金により全額返済扱いになった場合は完済フラグOFFにする(特殊)
                AddParamDataTable(params, "@SOKIN_END_FLG", SqlDbType.Int, endflg)

                ' Runs after the amount update, so its checks see the new remaining amount.
                ' Example for endflg 2: a remaining 1100 lowered by 1100 becomes 0 and passes the
                ' check, so the flag becomes 2. Rows with BUNKATSU_FLG other than 1 skip the
                ' amount updates but still reach this statement. Any endflg other than 2 or 9 gets
                ' no amount check.
                sql.Clear()
                sql.Append("UPDATE T_OWNER_KOUJO ")
                sql.Append("SET SOKIN_END_FLG = @SOKIN_END_FLG ")
                sql.Append(",   UPDATEID = @UPDATEID ")
                sql.Append(",   UPDATETIME = @UPDATETIME ")
                sql.Append("FROM   T_OWNER_KOUJO ")
                sql.Append("WHERE ")
                sql.Append("    OWNER_KOUJO_ID    = @ID ")
                sql.Append("AND SOKIN_END_FLG    <> @SOKIN_END_FLG ")
                If endflg = 9 Then
                    sql.Append("AND (BUNKATSU_ZAN_GAKU <= 0 OR BUNKATSU_ZAN_GAKU IS NULL)")
                End If
                If endflg = 2 Then
                    sql.Append("AND (BUNKATSU_ZAN_GAKU = 0 OR BUNKATSU_ZAN_GAKU = KOUJO_GAKU + TAX_GAKU)")
                End If
                If ExecSqlCommand(command, sql.ToString(), params, timeoutstr) = False Then
                    logger.Info(mdlCommandTextWithParameters)
                    Return False
                End If
                logger.Info(mdlCommandTextWithParameters)

            ElseIf dtFrom.Rows(0)("SAKUSEI_MOTO_KBN") = 3 Then
                '自社支払テーブル更新

                '完済するのなら済に。
                AddParamDataTable(params, "@SOKIN_END_FLG", SqlDbType.Int, endflg)

                ' For this source the flag is set straight to endflg, with no amount check.
                sql.Clear()
                sql.Append("UPDATE T_JISHA_PAY ")
                sql.Append("SET SOKIN_END_FLG = @SOKIN_END_FLG ")
                sql.Append(",   UPDATEID = @UPDATEID ")
                sql.Append(",   UPDATETIME = @UPDATETIME ")
                sql.Append("FROM T_JISHA_PAY  a ")
                sql.Append("WHERE ")
                sql.Append("    PAY_ID = @ID ")
                sql.Append("AND SOKIN_END_FLG   <> @SOKIN_END_FLG ")
                If ExecSqlCommand(command, sql.ToString(), params, timeoutstr) = False Then
                    logger.Info(mdlCommandTextWithParameters)
                    Return False
                End If
                logger.Info(mdlCommandTextWithParameters)

            ElseIf dtFrom.Rows(0)("SAKUSEI_MOTO_KBN") = 1 Then
                '請求テーブル更新
                '完済するのなら済に。
                AddParamDataTable(params, "@SEQ_NO", SqlDbType.Int, dtFrom.Rows(0)("SAKUSEI_MOTO_SEQ"))
                ' endflg is not used in this branch. The flag comes from CheckSeikyuSokinZumi,
                ' which reads T_SOKINM through the same command and may return 0, which is then
                ' written. An exception that method rethrows lands in the Catch below, which
                ' returns False.
                AddParamDataTable(params, "@SOKIN_END_FLG", SqlDbType.Int, CheckSeikyuSokinZumi(command, dtFrom.Rows(0)("SAKUSEI_MOTO_ID"), dtFrom.Rows(0)("SAKUSEI_MOTO_SEQ")))

                sql.Clear()
                sql.Append("UPDATE T_SEIKYUM ")
                sql.Append("SET SOKIN_END_FLG = @SOKIN_END_FLG ")
                sql.Append(",   UPDATEID = @UPDATEID ")
                sql.Append(",   UPDATETIME = @UPDATETIME ")
                sql.Append("FROM   T_SEIKYUM ")
                sql.Append("WHERE ")
                sql.Append("    SEIKYU_ID = @ID ")
                sql.Append("AND SEQ_NO    = @SEQ_NO ")
                ' The <> guard leaves a row untouched, UPDATETIME included, when it already holds
                ' the target flag.
                sql.Append("AND SOKIN_END_FLG   <> @SOKIN_END_FLG ")
                If ExecSqlCommand(command, sql.ToString(), params, timeoutstr) = False Then
                    logger.Info(mdlCommandTextWithParameters)
                    Return False
                End If
                logger.Info(mdlCommandTextWithParameters)
            End If

            ' flgSuccess never changes, so this returns True once every update has succeeded. False
            ' comes from a missing T_SOKINM row, a failed update or an exception.
            Return flgSuccess

        Catch ex As Exception
            logger.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>送金済かを判断</summary>
    ''' <param name="command">トランザクション</param>
    ''' <param name="seikyuid">請求ID</param>
    ''' <param name="seqno">請求連番</param>
    ''' <returns>送金済フラグ</returns>
    Private Function CheckSeikyuSokinZumi(ByVal command As SqlClient.SqlCommand, ByVal seikyuid As Integer, ByVal seqno As Integer) As Integer
        ' Works out the flag a bill line should carry. It is 2 when nothing for the line is marked
        ' 9 in T_SOKINM, and 9 or 4 when the amount marked 9 is at most the payable share. It is 0
        ' when that amount exceeds the share, when the bill, its rule or the company row is
        ' missing. An error is logged and passed on to the caller.
        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim sql As New StringBuilder()
        Dim dt As DataTable
        Dim params As DataTable
        Dim retval As Integer = 0

        Try
            sql.Clear()
            sql.Append("SELECT ")
            sql.Append("  CASE ")
            ' OTHER_HASU_KBN picks the rounding: 0 floors, 2 ceils, and any other value rounds. If
            ' a share works out to 954.75, floor gives 954, ceiling 955 and round 955.
            sql.Append("  WHEN    c.OTHER_HASU_KBN = 0 THEN ")
            sql.Append("      FLOOR(a.SEIKYU_GAKU  * a.SOKIN_RATE / 100) ")
            sql.Append("  WHEN    c.OTHER_HASU_KBN = 2 THEN ")
            sql.Append("      CEILING(a.SEIKYU_GAKU  * a.SOKIN_RATE / 100) ")
            sql.Append("  ELSE ")
            sql.Append("      ROUND(a.SEIKYU_GAKU  * a.SOKIN_RATE / 100, 0) ")
            sql.Append("  END AS ZEINUKI_GAKU , ")
            sql.Append("  CASE ")
            sql.Append("  WHEN    c.OTHER_HASU_KBN = 0 THEN ")
            sql.Append("      FLOOR(a.TAX_GAKU  * a.SOKIN_RATE / 100) ")
            sql.Append("  WHEN    c.OTHER_HASU_KBN = 2 THEN ")
            sql.Append("      CEILING(a.TAX_GAKU  * a.SOKIN_RATE / 100) ")
            sql.Append("  ELSE ")
            sql.Append("      ROUND(a.TAX_GAKU  * a.SOKIN_RATE / 100, 0) ")
            sql.Append("  END AS ZEI_GAKU ")
            sql.Append("  , COALESCE(b.ZEINUKI_GAKU, 0) AS SOKINZUMI_ZEINUKIGAKU ")
            sql.Append("  , COALESCE(b.TAX_GAKU, 0) AS SOKINZUMI_ZEIGAKU ")
            sql.Append("  , b.SOKIN_OPE_FLG AS SOKIN_OPE_FLG ")
            sql.Append("FROM ")
            sql.Append("   ( ")
            ' TOP(1) with ORDER BY GYOMU_KIKAN_FROM DESC keeps only the rule with the latest start
            ' on or before the bill's SEIKYU_DATE. With no such rule the inner join leaves no row.
            sql.Append("      SELECT TOP(1) ")
            sql.Append("          aa.SEIKYU_ID ")
            sql.Append("        , aa.SEQ_NO ")
            sql.Append("        , bb.KEIYAKU_ID ")
            sql.Append("        , bb.SEIKYU_DATE ")
            sql.Append("        , aa.NYUKIN_ITEM ")
            sql.Append("        , aa.SEIKYU_GAKU ")
            sql.Append("        , COALESCE(aa.TAX_GAKU, 0) AS TAX_GAKU ")
            sql.Append("        , aa.SOKIN_END_FLG ")
            sql.Append("        ,cc.SOKIN_RATE ")
            sql.Append("      FROM  T_SEIKYUM      aa ")
            sql.Append("      INNER JOIN T_SEIKYU  bb ")
            sql.Append("      ON    aa.SEIKYU_ID    = bb.SEIKYU_ID ")
            sql.Append("      INNER JOIN T_KEIYAKU_SOKIN_RULE cc ")
            sql.Append("      ON    bb.KEIYAKU_ID   = cc.KEIYAKU_ID ")
            sql.Append("        AND aa.NYUKIN_ITEM  = cc.NYUKIN_ITEM ")
            sql.Append("        AND bb.SEIKYU_DATE >= cc.GYOMU_KIKAN_FROM ")
            sql.Append("      WHERE aa.SEIKYU_ID    = @SEIKYU_ID ")
            sql.Append("        AND aa.SEQ_NO       = @SEQ_NO ")
            ' Only rows with DFG 0 in both bill tables count.
            sql.Append("        AND aa.DFG          = " & 0)
            sql.Append("        AND bb.DFG          = " & 0)
            sql.Append("      ORDER BY cc.GYOMU_KIKAN_FROM DESC ")
            sql.Append("   ) a ")
            sql.Append("LEFT JOIN ")
            sql.Append("   ( ")
            sql.Append("      SELECT ")
            sql.Append("          SAKUSEI_MOTO_ID ")
            sql.Append("        , SAKUSEI_MOTO_SEQ ")
            ' Sums the amounts of this bill line's T_SOKINM rows that carry flag 9. SOKIN_OPE_FLG
            ' is the largest value among them, with NULL counted as -1. Through the LEFT JOIN, a
            ' line with no such rows gets 0 amounts and a NULL SOKIN_OPE_FLG.
            sql.Append("        , SUM(ZEINUKI_GAKU) As ZEINUKI_GAKU ")
            sql.Append("        , SUM(TAX_GAKU) AS TAX_GAKU ")
            sql.Append("        , MAX(COALESCE(SOKIN_OPE_FLG, -1)) AS SOKIN_OPE_FLG ")
            sql.Append("      FROM  T_SOKINM ")
            sql.Append("      WHERE SAKUSEI_MOTO_KBN = " & 1)
            sql.Append("        AND SAKUSEI_MOTO_ID  = @SEIKYU_ID ")
            sql.Append("        AND SAKUSEI_MOTO_SEQ = @SEQ_NO ")
            sql.Append("        AND SOKIN_END_FLG = " & 9)
            sql.Append("      GROUP BY SAKUSEI_MOTO_KBN, SAKUSEI_MOTO_ID, SAKUSEI_MOTO_SEQ ")
            sql.Append("   ) b ")
            sql.Append("  ON    a.SEIKYU_ID = b.SAKUSEI_MOTO_ID ")
            sql.Append("    AND a.SEQ_NO = b.SAKUSEI_MOTO_SEQ ")
            sql.Append("INNER JOIN   M_COMPANY  c ")
            ' M_COMPANY is joined only on the configured Company_id, not on anything in the bill.
            ' It supplies OTHER_HASU_KBN, and no matching company row means no result row.
            sql.Append("  ON     c.COMPANY_ID  =  @COMPANY_ID ")

            params = CreateParamDataTable()
            AddParamDataTable(params, "@SEIKYU_ID", SqlDbType.Int, seikyuid)
            AddParamDataTable(params, "@SEQ_NO", SqlDbType.Int, seqno)
            ' The app setting is read as text and passed as the SmallInt parameter value.
            AddParamDataTable(params, "@COMPANY_ID", SqlDbType.SmallInt, ConfigurationManager.AppSettings.Get("Company_id"))
            '請求データ取得
            dt = GetDataTable(command, sql.ToString(), params)
            logger.Info(mdlCommandTextWithParameters)

            If dt.Rows.Count < 1 Then
                Return 0
            End If

            ' Holds both flag-9 totals added together, set against the payable share on the next
            ' line.
            Dim totalSokinZeinuki As Integer = dt.Rows(0)("SOKINZUMI_ZEINUKIGAKU") + dt.Rows(0)("SOKINZUMI_ZEIGAKU")
            Dim totalSeikyu As Integer = dt.Rows(0)("ZEINUKI_GAKU") + dt.Rows(0)("ZEI_GAKU")

            ' Example: a share of 950 plus 95 is 1045. Nothing marked 9 gives 2, a marked total of
            ' 1045 gives 9 or 4, and 1100 leaves retval at 0.
            If totalSokinZeinuki = 0 Then
                retval = 2
            ElseIf totalSokinZeinuki <= totalSeikyu Then
                ' 9 is chosen only when the largest SOKIN_OPE_FLG among the marked rows is 1.
                ' Otherwise the result is 4.
                If dt.Rows(0)("SOKIN_OPE_FLG") = 1 Then
                    retval = 9
                Else
                    retval = 4
                End If
            End If

            Return retval

        Catch ex As Exception
            logger.Error(ex.StackTrace)
            ' The error is rethrown after logging, unlike the other methods here, which return a
            ' failure value.
            Throw
        End Try

    End Function

    ''' <summary>
    ''' 終了
    ''' </summary>
    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        Me.Close()
    End Sub

    Private Sub dgvOwnerSokin_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvOwnerSokin.CellClick
        If dgvOwnerSokin.CurrentRow Is Nothing Then
            Exit Sub
        End If

        ' Saves the clicked row's date and owner ID for dgvOwnerSokin_Sorted. They change only on
        ' a cell click, so the Sorted handler returns to the last clicked row.
        arrOwner(0) = dgvOwnerSokin.Rows(dgvOwnerSokin.CurrentRow.Index).Cells("colSOKIN_DATE").Value
        arrOwner(1) = dgvOwnerSokin.Rows(dgvOwnerSokin.CurrentRow.Index).Cells("colOWNER_ID_OWNER").Value
    End Sub

    Private Sub dgvKeiyakuSokin_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKeiyakuSokin.CellClick
        If dgvKeiyakuSokin.CurrentRow Is Nothing Then
            Exit Sub
        End If

        ' The contract ID is kept as a string and the property value as it was read.
        ' dgvKeiyakuSokin_Sorted compares both after a sort.
        strKeiyaku = dgvKeiyakuSokin.Rows(dgvKeiyakuSokin.CurrentRow.Index).Cells("colKEIYAKU_ID_KY").Value.ToString
        intKeiyaku = dgvKeiyakuSokin.Rows(dgvKeiyakuSokin.CurrentRow.Index).Cells("colBUKKEN_ID_KY").Value
    End Sub


    Private Sub dgvSokinDetail_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSokinDetail.CellClick
        If dgvSokinDetail.CurrentRow Is Nothing Then
            Exit Sub
        End If
        ' dgvSokinDetail_Sorted matches on this NYUKIN_ITEM value.
        strDetail = dgvSokinDetail.Rows(dgvSokinDetail.CurrentRow.Index).Cells("colNYUKIN_ITEM").Value
    End Sub

    Private Sub dgvKouzaSokin_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKouzaSokin.CellClick
        If dgvKouzaSokin.CurrentRow Is Nothing Then
            Exit Sub
        End If
        ' Saves the clicked row's account sequence into intKouza.
        intKouza = dgvKouzaSokin.Rows(dgvKouzaSokin.CurrentRow.Index).Cells("colSOKINSAKI_KOUZA_SEQ").Value
    End Sub

    ''' <summary>
    ''' Finds the first row with the saved date, then from there the first row with both the saved
    ''' date and owner ID. It moves the current cell to that row, keeping the same column. If nothing matches, the
    ''' selection left by the sort stays.
    ''' </summary>
    Private Sub dgvOwnerSokin_Sorted(sender As Object, e As EventArgs) Handles dgvOwnerSokin.Sorted
        For i = 0 To dgvOwnerSokin.Rows.Count - 1
            If arrOwner(0) = dgvOwnerSokin.Rows(i).Cells("colSOKIN_DATE").Value Then
                For j = i To dgvOwnerSokin.Rows.Count - 1
                    If arrOwner(0) = dgvOwnerSokin.Rows(j).Cells("colSOKIN_DATE").Value AndAlso arrOwner(1) = dgvOwnerSokin.Rows(j).Cells("colOWNER_ID_OWNER").Value Then
                        ' Keeps the column that was current and moves only the row. The inner Exit
                        ' For stops at the first full match.
                        dgvOwnerSokin.CurrentCell = dgvOwnerSokin(dgvOwnerSokin.CurrentCell.ColumnIndex, j)
                        Exit For
                    End If
                Next
                ' The outer loop stops at the first row with the saved date. The inner loop has
                ' already scanned every later row for the owner.
                Exit For
            End If
        Next

        ' Runs the grid's SelectionChanged handler once, whether or not a match was found.
        dgvOwnerSokin_SelectionChanged(sender, e)
    End Sub

    Private Sub dgvKeiyakuSokin_Sorted(sender As Object, e As EventArgs) Handles dgvKeiyakuSokin.Sorted
        For i = 0 To dgvKeiyakuSokin.Rows.Count - 1
            ' Same two-step search as the owner grid, using the contract ID text and then the
            ' property value through Equals. Unlike dgvOwnerSokin_Sorted, this does not call a
            ' SelectionChanged handler.
            If strKeiyaku.Equals(dgvKeiyakuSokin.Rows(i).Cells("colKEIYAKU_ID_KY").Value.ToString) Then
                For j = i To dgvKeiyakuSokin.Rows.Count - 1
                    If strKeiyaku.Equals(dgvKeiyakuSokin.Rows(j).Cells("colKEIYAKU_ID_KY").Value.ToString) AndAlso intKeiyaku.Equals(dgvKeiyakuSokin.Rows(j).Cells("colBUKKEN_ID_KY").Value) Then
                        dgvKeiyakuSokin.CurrentCell = dgvKeiyakuSokin(dgvKeiyakuSokin.CurrentCell.ColumnIndex, j)
                        Exit For
                    End If
                Next
                Exit For
            End If
        Next
    End Sub


    Private Sub dgvSokinDetail_Sorted(sender As Object, e As EventArgs) Handles dgvSokinDetail.Sorted
        For i = 0 To dgvSokinDetail.Rows.Count - 1
            ' Only NYUKIN_ITEM is compared, so when several rows share the value the current cell
            ' goes to the first in the sorted order.
            If strDetail = dgvSokinDetail.Rows(i).Cells("colNYUKIN_ITEM").Value Then
                dgvSokinDetail.CurrentCell = dgvSokinDetail(dgvSokinDetail.CurrentCell.ColumnIndex, i)
                Exit For
            End If
        Next
    End Sub

End Class
