' Adds methods to the shared Common partial class that write owner settlement data with
' parameterized SQL. They insert into T_OWNER_SEIKYU and T_OWNER_KOUJO, delete T_OWNER_KOUJO rows,
' draw the next value of seq_OWNER_KOUJO, and update or delete rows in T_NYUKINM and T_NYUKIN.
' Each writer builds its statement in a StringBuilder, fills a parameter table through
' CreateParamDataTable and AddParamDataTable, and passes both to ExecSqlCommand with the caller's
' SqlCommand, so every call runs on whatever connection and transaction that command carries.
' Failures come back as False or -1 instead of exceptions, and the caller decides whether to roll
' back.
Imports System.Data.SqlClient
Imports System.Security.AccessControl
Imports System.Text
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ProgressBar

Partial Public Class Common

#Region "Private定数"

#End Region '/Private定数

#Region "Privateメンバー定数"

#End Region '/Privateメンバー定数

#Region "Privateメンバー変数"

#End Region '/Privateメンバー変数

#Region "公開メソッド"

    ''' <summary>
    ''' オーナー精算新規登録
    ''' </summary>
    ''' <param name="command">Insert句</param>
    ''' <param name="_pDt">登録データのデータテーブル</param>
    ''' <returns>True：成功、False：失敗</returns>
    Public Function insOwnerSeikyu(
            ByVal command As SqlClient.SqlCommand,
            ByVal _pDt As DataTable
        ) As Boolean

        ' The logger is named after the running method, here insOwnerSeikyu, so each log entry
        ' shows which writer produced it.
        Dim Logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim sbSQL As New System.Text.StringBuilder
            '--------------------------------------------------------------------------
            'T_OWNER_SEIKYU 新規追加
            '--------------------------------------------------------------------------
            sbSQL.Append("INSERT INTO T_OWNER_SEIKYU ")
            ' Columns and VALUES placeholders pair up by position. Adding a column needs an entry
            ' in both lists, in the same place, plus a matching AddParamDataTable call.
            sbSQL.Append("(OWNER_SEIKYU_ID")
            sbSQL.Append(",KEIYAKU_ID")
            sbSQL.Append(",KY_SEQ")
            sbSQL.Append(",SEIKYU_MONTH")
            sbSQL.Append(",SEIKYU_DATE")
            sbSQL.Append(",SEIKYU_GAKU_TOTAL")
            sbSQL.Append(",NYUKIN_GAKU_TOTAL")
            sbSQL.Append(",NYUKIN_FLG")
            sbSQL.Append(",NYUKIN_YOTEI_DATE")
            sbSQL.Append(",SEIKYUSHO_HAKKO_FLG")
            sbSQL.Append(",SAKUSEI_MOTO_FUNC")
            sbSQL.Append(",DFG")
            sbSQL.Append(",CREATEID")
            sbSQL.Append(",CREATEDATE")
            sbSQL.Append(",UPDATEID")
            sbSQL.Append(",UPDATETIME")
            sbSQL.Append(" ) VALUES ")
            ' The first placeholder is @SEIKYU_ID, not @OWNER_SEIKYU_ID. The parameter added for
            ' it must use this exact name, or the statement will have an unbound variable.
            sbSQL.Append("(@SEIKYU_ID")
            sbSQL.Append(",@KEIYAKU_ID")
            sbSQL.Append(",@KY_SEQ")
            sbSQL.Append(",@SEIKYU_MONTH")
            sbSQL.Append(",@SEIKYU_DATE")
            sbSQL.Append(",@SEIKYU_GAKU_TOTAL")
            sbSQL.Append(",@NYUKIN_GAKU_TOTAL")
            sbSQL.Append(",@NYUKIN_FLG")
            sbSQL.Append(",@NYUKIN_YOTEI_DATE")
            sbSQL.Append(",@SEIKYUSHO_HAKKO_FLG")
            sbSQL.Append(",@SAKUSEI_MOTO_FUNC")
            sbSQL.Append(",@DFG")
            sbSQL.Append(",@CREATEID")
            sbSQL.Append(",@CREATEDATE")
            sbSQL.Append(",@UPDATEID")
            sbSQL.Append(",@UPDATETIME")
            sbSQL.Append(" ) ")

            Dim sqlParamInsert As DataTable = CreateParamDataTable()
            ' Every value is read from the first row of _pDt, and any other rows are ignored. An
            ' empty table or a missing column throws here, and the Catch turns that into False.
            AddParamDataTable(sqlParamInsert, "@SEIKYU_ID", SqlDbType.Decimal, _pDt.Rows(0)("OWNER_SEIKYU_ID"))
            AddParamDataTable(sqlParamInsert, "@KEIYAKU_ID", SqlDbType.Decimal, _pDt.Rows(0)("KEIYAKU_ID"))
            AddParamDataTable(sqlParamInsert, "@KY_SEQ", SqlDbType.Decimal, _pDt.Rows(0)("KY_SEQ"))
            ' The three date columns are passed through DateTime.Parse. A null or unparseable
            ' value throws before anything runs and ends in the Catch, so the insert is never
            ' attempted.
            AddParamDataTable(sqlParamInsert, "@SEIKYU_MONTH", SqlDbType.DateTime, DateTime.Parse(_pDt.Rows(0)("SEIKYU_MONTH")))
            AddParamDataTable(sqlParamInsert, "@SEIKYU_DATE", SqlDbType.DateTime, DateTime.Parse(_pDt.Rows(0)("SEIKYU_DATE")))
            AddParamDataTable(sqlParamInsert, "@SEIKYU_GAKU_TOTAL", SqlDbType.Decimal, _pDt.Rows(0)("SEIKYU_GAKU_TOTAL"))
            AddParamDataTable(sqlParamInsert, "@NYUKIN_GAKU_TOTAL", SqlDbType.Decimal, _pDt.Rows(0)("NYUKIN_GAKU_TOTAL"))
            AddParamDataTable(sqlParamInsert, "@NYUKIN_FLG", SqlDbType.SmallInt, _pDt.Rows(0)("NYUKIN_FLG"))
            AddParamDataTable(sqlParamInsert, "@NYUKIN_YOTEI_DATE", SqlDbType.DateTime, DateTime.Parse(_pDt.Rows(0)("NYUKIN_YOTEI_DATE")))
            AddParamDataTable(sqlParamInsert, "@SEIKYUSHO_HAKKO_FLG", SqlDbType.SmallInt, _pDt.Rows(0)("SEIKYUSHO_HAKKO_FLG"))
            AddParamDataTable(sqlParamInsert, "@SAKUSEI_MOTO_FUNC", SqlDbType.SmallInt, _pDt.Rows(0)("SAKUSEI_MOTO_FUNC"))
            ' DFG is fixed at 0 whatever the row holds, while insOwnerKoujo takes DFG from its
            ' input row.
            AddParamDataTable(sqlParamInsert, "@DFG", SqlDbType.SmallInt, 0)
            ' CREATEID and UPDATEID come from the logged-in user rather than from _pDt. CREATEDATE
            ' and UPDATETIME still come from the row, so the caller must supply both timestamp
            ' columns.
            AddParamDataTable(sqlParamInsert, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(sqlParamInsert, "@CREATEDATE", SqlDbType.DateTime2, _pDt.Rows(0)("CREATEDATE"))
            AddParamDataTable(sqlParamInsert, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(sqlParamInsert, "@UPDATETIME", SqlDbType.DateTime2, _pDt.Rows(0)("UPDATETIME"))

            'SESSION_CONTEXT転記
            If Not ExecSqlCommand(command, sbSQL.ToString(), sqlParamInsert, _pDt.Rows(0)("TIMEOUT")) Then
                ' The same Info log is written on failure and on success, so only the returned
                ' False tells the caller that ExecSqlCommand did not succeed.
                Logger.Info(mdlCommandTextWithParameters)
                Return False
            End If
            Logger.Info(mdlCommandTextWithParameters)

            '正常終了
            Return True

        Catch ex As Exception
            ' Exceptions from building parameters or running the statement are logged and turned
            ' into False. The command and its transaction are left for the caller to handle.
            Logger.Error(ex.Message)
            Logger.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' オーナー支払い項目削除
    ''' </summary>
    ''' <param name="command">Insert句</param>
    ''' <param name="_seikyu_id"></param>
    ''' <param name="_ky_seq"></param>
    ''' <param name="_strTimeout">タイムアウト</param>
    ''' <returns>True：成功、False：失敗</returns>
    Public Function delOwnerKoujo(
            ByVal command As SqlClient.SqlCommand,
            ByVal _seikyu_id As Integer,
            ByVal _ky_seq As Integer,
            ByVal _strTimeout As String
        ) As Boolean

        ' dt is never used by this method. The delete takes its keys as arguments rather than from
        ' a DataTable.
        Dim dt As DataTable = New DataTable

        Dim Logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Unlike the DataTable-based writers, the keys and timeout arrive as separate arguments,
        ' and the timeout is a string passed straight to ExecSqlCommand.
        Try

            '●削除処理(SQL作成)
            Dim sbSQL As New Text.StringBuilder
            ' Removes every T_OWNER_KOUJO row for the key pair whose SAKUSEI_MOTO_FLG is 0. For
            ' example, with three matching rows flagged 0, 0 and 1, the two rows flagged 0 go and
            ' the row flagged 1 stays.
            sbSQL.Append("DELETE FROM T_OWNER_KOUJO")
            sbSQL.Append(" WHERE KEIYAKU_ID = @KEIYAKU_ID AND KY_SEQ = @KY_SEQ")
            sbSQL.Append("   AND SAKUSEI_MOTO_FLG = 0 ")

            Dim sqlParamDel As DataTable = CreateParamDataTable()
            AddParamDataTable(sqlParamDel, "@KEIYAKU_ID", SqlDbType.Int, _seikyu_id)
            ' Both keys are bound as Int, matching the Integer arguments.
            AddParamDataTable(sqlParamDel, "@KY_SEQ", SqlDbType.Int, _ky_seq)
            'SQL実行
            If Not ExecSqlCommand(command, sbSQL.ToString, sqlParamDel, _strTimeout) Then
                'ロールバックなのでここで終了
                Logger.Info(mdlCommandTextWithParameters)
                ' Returns early only on failure. On success, control leaves the Try and reaches
                ' the Return True after End Try.
                Return False
            End If
            Logger.Info(mdlCommandTextWithParameters)

        Catch ex As Exception
            '例外エラー
            Logger.Error(ex.Message)
            Logger.Error(ex.StackTrace)
            Return False
        End Try

        '正常終了
        Return True

    End Function

    ''' <summary>
    ''' オーナー精算用の一連番号を取得する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function getOwnerKoujoSeq(ByVal command As System.Data.SqlClient.SqlCommand) As Decimal
        ' Shared, so it can be called without a Common instance. It reads one value and writes
        ' nothing.
        Dim sql As New System.Text.StringBuilder
        Dim dt As DataTable = New DataTable
        Dim dtMst As DataTable = New DataTable

        ' -1 is the failure sentinel. A caller must test for it before using the result as an
        ' OWNER_KOUJO_ID.
        Dim errReturn As Decimal = -1D

        Try
            dt = Nothing
            ' The query has no placeholders, so an empty parameter table is passed to
            ' GetDataTable.
            dt = CreateParamDataTable()

            '一連番号取得
            sql.Append("SELECT NEXT VALUE FOR seq_OWNER_KOUJO AS SEQ")

            ' NEXT VALUE FOR consumes a sequence value on every call. SQL Server does not return
            ' it if the caller's transaction later rolls back, so the stored IDs can have gaps.
            dtMst = GetDataTable(command, sql.ToString, dt)

            ' Exactly one row is expected. Any other row count yields -1 rather than an exception.
            If dtMst.Rows.Count <> 1 Then
                Return errReturn
            Else
                ' The SEQ value is turned into text and parsed as Decimal, which matches the
                ' Decimal type insOwnerKoujo binds for OWNER_KOUJO_ID.
                Return Decimal.Parse(dtMst.Rows(0)("SEQ"))
            End If

        Catch ex As Exception
            ' Unlike the other methods here, this one shows a message box before logging, which
            ' blocks the calling thread until the user closes it. The logger is only created on
            ' this path.
            MessageBox.Show(ex.Message)
            Dim Logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            Logger.Error(ex.Message)
            Logger.Error(ex.StackTrace)
            Return errReturn
        Finally
            ' Runs after the Return expression has been evaluated, so clearing dtMst does not
            ' affect the value already being returned.
            dtMst = Nothing
        End Try

    End Function

    ''' <summary>
    ''' オーナー精算項目登録
    ''' </summary>
    ''' <param name="command">Insert句</param>
    ''' <param name="_pDt">登録データのデータテーブル</param>
    ''' <returns>True：成功、False：失敗</returns>
    Public Function insOwnerKoujo(
            ByVal command As SqlClient.SqlCommand,
            ByVal _pDt As DataTable
        ) As Boolean

        ' Same shape as insOwnerSeikyu: build the statement, bind values from the first row, run
        ' it, and report True or False.
        Dim Logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim sbSQL As New System.Text.StringBuilder

            sbSQL.Append("INSERT INTO T_OWNER_KOUJO ")
            ' As in insOwnerSeikyu, columns and placeholders pair up by position, so both lists
            ' and the parameter calls must change together.
            sbSQL.Append("(OWNER_KOUJO_ID")
            sbSQL.Append(",KOUJO_KBN")
            sbSQL.Append(",KOUJOSAKI_ID")
            sbSQL.Append(",KOUJO_DATE")
            sbSQL.Append(",KOUJO_ITEM")
            sbSQL.Append(",KOUJO_GAKU")
            sbSQL.Append(",TAX_KBN")
            sbSQL.Append(",TAX_RATE")
            sbSQL.Append(",TAX_GAKU")
            sbSQL.Append(",NYUKIN_GAKU")
            sbSQL.Append(",BUKKEN_ID")
            sbSQL.Append(",ROOM_ID")
            sbSQL.Append(",KEIYAKU_ID")
            sbSQL.Append(",KY_SEQ")
            sbSQL.Append(",SOKINSAKI_KOUZA_SEQ")
            sbSQL.Append(",BIKO")
            sbSQL.Append(",BUNKATSU_FLG")
            sbSQL.Append(",BUNKATSU_GAKU")
            sbSQL.Append(",BUNKATSU_NUM")
            sbSQL.Append(",BUNKATSU_ZAN_GAKU")
            sbSQL.Append(",SOKIN_END_FLG")
            sbSQL.Append(",SAKUSEI_MOTO_FLG")
            sbSQL.Append(",DFG")
            sbSQL.Append(",CREATEID")
            sbSQL.Append(",CREATEDATE")
            sbSQL.Append(",UPDATEID")
            sbSQL.Append(",UPDATETIME")
            sbSQL.Append(" ) VALUES ")
            sbSQL.Append("(@OWNER_KOUJO_ID")
            sbSQL.Append(",@KOUJO_KBN")
            sbSQL.Append(",@KOUJOSAKI_ID")
            sbSQL.Append(",@KOUJO_DATE")
            sbSQL.Append(",@KOUJO_ITEM")
            sbSQL.Append(",@KOUJO_GAKU")
            sbSQL.Append(",@TAX_KBN")
            sbSQL.Append(",@TAX_RATE")
            sbSQL.Append(",@TAX_GAKU")
            sbSQL.Append(",@NYUKIN_GAKU")
            sbSQL.Append(",@BUKKEN_ID")
            sbSQL.Append(",@ROOM_ID")
            sbSQL.Append(",@KEIYAKU_ID")
            sbSQL.Append(",@KY_SEQ")
            sbSQL.Append(",@SOKINSAKI_KOUZA_SEQ")
            sbSQL.Append(",@BIKO")
            sbSQL.Append(",@BUNKATSU_FLG")
            sbSQL.Append(",@BUNKATSU_GAKU")
            sbSQL.Append(",@BUNKATSU_NUM")
            sbSQL.Append(",@BUNKATSU_ZAN_GAKU")
            sbSQL.Append(",@SOKIN_END_FLG")
            sbSQL.Append(",@SAKUSEI_MOTO_FLG")
            sbSQL.Append(",@DFG")
            sbSQL.Append(",@CREATEID")
            sbSQL.Append(",@CREATEDATE")
            sbSQL.Append(",@UPDATEID")
            sbSQL.Append(",@UPDATETIME")
            sbSQL.Append(" ) ")

            Dim sqlParamInsert As DataTable = CreateParamDataTable()
            ' Every value, including DFG, CREATEID and UPDATEID, comes from the first row of _pDt,
            ' and KOUJO_DATE is passed without DateTime.Parse. The caller must therefore fill all
            ' of these columns, and the ID would usually be drawn first from getOwnerKoujoSeq.
            AddParamDataTable(sqlParamInsert, "@OWNER_KOUJO_ID", SqlDbType.Decimal, _pDt.Rows(0)("OWNER_KOUJO_ID"))
            AddParamDataTable(sqlParamInsert, "@KOUJO_KBN", SqlDbType.SmallInt, _pDt.Rows(0)("KOUJO_KBN"))
            AddParamDataTable(sqlParamInsert, "@KOUJOSAKI_ID", SqlDbType.Decimal, _pDt.Rows(0)("KOUJOSAKI_ID"))
            AddParamDataTable(sqlParamInsert, "@KOUJO_DATE", SqlDbType.DateTime, _pDt.Rows(0)("KOUJO_DATE"))
            AddParamDataTable(sqlParamInsert, "@KOUJO_ITEM", SqlDbType.SmallInt, _pDt.Rows(0)("KOUJO_ITEM"))
            AddParamDataTable(sqlParamInsert, "@KOUJO_GAKU", SqlDbType.Decimal, _pDt.Rows(0)("KOUJO_GAKU"))
            AddParamDataTable(sqlParamInsert, "@TAX_KBN", SqlDbType.SmallInt, _pDt.Rows(0)("TAX_KBN"))
            AddParamDataTable(sqlParamInsert, "@TAX_RATE", SqlDbType.SmallInt, _pDt.Rows(0)("TAX_RATE"))
            AddParamDataTable(sqlParamInsert, "@TAX_GAKU", SqlDbType.Decimal, _pDt.Rows(0)("TAX_GAKU"))
            AddParamDataTable(sqlParamInsert, "@NYUKIN_GAKU", SqlDbType.Decimal, _pDt.Rows(0)("NYUKIN_GAKU"))
            AddParamDataTable(sqlParamInsert, "@BUKKEN_ID", SqlDbType.Int, _pDt.Rows(0)("BUKKEN_ID"))

            AddParamDataTable(sqlParamInsert, "@ROOM_ID", SqlDbType.Int, _pDt.Rows(0)("ROOM_ID"))
            AddParamDataTable(sqlParamInsert, "@KEIYAKU_ID", SqlDbType.Decimal, _pDt.Rows(0)("KEIYAKU_ID"))
            ' KY_SEQ is bound as SmallInt here but as Decimal in insOwnerSeikyu. Its value must
            ' fit the SmallInt range of -32768 to 32767.
            AddParamDataTable(sqlParamInsert, "@KY_SEQ", SqlDbType.SmallInt, _pDt.Rows(0)("KY_SEQ"))
            AddParamDataTable(sqlParamInsert, "@SOKINSAKI_KOUZA_SEQ", SqlDbType.Int, _pDt.Rows(0)("SOKINSAKI_KOUZA_SEQ"))
            ' BIKO is the only VarChar value taken from the row. The remaining columns are
            ' numeric, flags or timestamps.
            AddParamDataTable(sqlParamInsert, "@BIKO", SqlDbType.VarChar, _pDt.Rows(0)("BIKO"))

            AddParamDataTable(sqlParamInsert, "@BUNKATSU_FLG", SqlDbType.Int, _pDt.Rows(0)("BUNKATSU_FLG"))
            AddParamDataTable(sqlParamInsert, "@BUNKATSU_GAKU", SqlDbType.Decimal, _pDt.Rows(0)("BUNKATSU_GAKU"))
            AddParamDataTable(sqlParamInsert, "@BUNKATSU_NUM", SqlDbType.Int, _pDt.Rows(0)("BUNKATSU_NUM"))
            AddParamDataTable(sqlParamInsert, "@BUNKATSU_ZAN_GAKU", SqlDbType.Decimal, _pDt.Rows(0)("BUNKATSU_ZAN_GAKU"))
            AddParamDataTable(sqlParamInsert, "@SOKIN_END_FLG", SqlDbType.Int, _pDt.Rows(0)("SOKIN_END_FLG"))
            AddParamDataTable(sqlParamInsert, "@SAKUSEI_MOTO_FLG", SqlDbType.Int, _pDt.Rows(0)("SAKUSEI_MOTO_FLG"))
            AddParamDataTable(sqlParamInsert, "@DFG", SqlDbType.SmallInt, _pDt.Rows(0)("DFG"))
            AddParamDataTable(sqlParamInsert, "@CREATEID", SqlDbType.VarChar, _pDt.Rows(0)("CREATEID"))
            AddParamDataTable(sqlParamInsert, "@CREATEDATE", SqlDbType.DateTime2, _pDt.Rows(0)("CREATEDATE"))
            AddParamDataTable(sqlParamInsert, "@UPDATEID", SqlDbType.VarChar, _pDt.Rows(0)("UPDATEID"))
            AddParamDataTable(sqlParamInsert, "@UPDATETIME", SqlDbType.DateTime2, _pDt.Rows(0)("UPDATETIME"))

            'SESSION_CONTEXT転記
            If Not ExecSqlCommand(command, sbSQL.ToString(), sqlParamInsert, _pDt.Rows(0)("TIMEOUT")) Then
                ' As in the other writers, the same Info log is written on both paths, and only
                ' the return value separates failure from success.
                Logger.Info(mdlCommandTextWithParameters)
                Return False
            End If
            Logger.Info(mdlCommandTextWithParameters)

            '正常終了
            Return True

        Catch ex As Exception
            ' Any exception, including a missing column in _pDt, is logged and reported as False
            ' without touching the transaction.
            Logger.Error(ex.Message)
            Logger.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' T_NYUKINM更新
    ''' </summary>
    ''' <param name="command">更新句</param>
    ''' <returns>True：成功、False：失敗</returns>
    Public Function updNyukinm(ByVal command As SqlClient.SqlCommand,
                               ByVal pDt As DataTable) As Boolean

        ' dt is never used by this method. All inputs come from pDt.
        Dim dt As DataTable = New DataTable

        Dim Logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            '●更新処理(SQL作成)
            Dim sbSQL As New Text.StringBuilder
            sbSQL.Append("UPDATE T_NYUKINM")
            ' Adds @KINGAKU to the stored NYUKIN_GAKU rather than overwriting it. For example, a
            ' stored 5000 with KINGAKU 3000 becomes 8000, and a KINGAKU of -3000 takes it back to
            ' 5000. Running the same call twice adds the amount twice.
            sbSQL.Append("   SET NYUKIN_GAKU = NYUKIN_GAKU + @KINGAKU ")
            sbSQL.Append("      ,NYUKIN_KBN  = @NYUKIN_KBN ")
            sbSQL.Append("      ,UPDATEID    = @UPDATEID ")
            sbSQL.Append("      ,UPDATETIME  = @UPDATETIME ")
            ' Exactly one detail row is targeted by NYUKIN_ID plus SEQ_NO, and SEQ_NO is bound
            ' from the row's NYUKIN_SEQ column.
            sbSQL.Append(" WHERE NYUKIN_ID   = @NYUKIN_ID ")
            sbSQL.Append("   AND SEQ_NO      = @NYUKIN_SEQ ")

            Dim sqlParamUpd As DataTable = CreateParamDataTable()
            ' KINGAKU is bound as Int, so the adjustment is passed as a whole number.
            AddParamDataTable(sqlParamUpd, "@KINGAKU", SqlDbType.Int, pDt.Rows(0)("KINGAKU"))
            AddParamDataTable(sqlParamUpd, "@NYUKIN_KBN", SqlDbType.Int, pDt.Rows(0)("NYUKIN_KBN"))
            AddParamDataTable(sqlParamUpd, "@NYUKIN_ID", SqlDbType.Int, pDt.Rows(0)("NYUKIN_ID"))
            AddParamDataTable(sqlParamUpd, "@NYUKIN_SEQ", SqlDbType.Int, pDt.Rows(0)("NYUKIN_SEQ"))
            AddParamDataTable(sqlParamUpd, "@UPDATEID", SqlDbType.VarChar, pDt.Rows(0)("UPDATEID"))
            ' UPDATEID and UPDATETIME come from pDt, not from the login information used by
            ' insOwnerSeikyu.
            AddParamDataTable(sqlParamUpd, "@UPDATETIME", SqlDbType.DateTime2, pDt.Rows(0)("UPDATETIME"))
            'SQL実行
            If Not ExecSqlCommand(command, sbSQL.ToString(), sqlParamUpd, pDt.Rows(0)("TIMEOUT")) Then
                'ロールバックなのでここで終了
                Logger.Info(mdlCommandTextWithParameters)
                Return False
            End If
            Logger.Info(mdlCommandTextWithParameters)

        Catch ex As Exception
            '例外エラー
            Logger.Error(ex.Message)
            Logger.Error(ex.StackTrace)
            Return False
        End Try

        '正常終了
        Return True

    End Function


    ''' <summary>
    ''' T_NYUKINM削除
    ''' </summary>
    ''' <param name="command">削除句</param>
    ''' <returns>True：成功、False：失敗</returns>
    Public Function delNyukinm(ByVal command As SqlClient.SqlCommand, ByVal pDt As DataTable) As Boolean

        ' dt is never used by this method. All inputs come from pDt.
        Dim dt As DataTable = New DataTable
        Dim Logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            '●削除処理(SQL作成)
            Dim sbSQL As New Text.StringBuilder
            ' Deletes one T_NYUKINM row by NYUKIN_ID and SEQ_NO and leaves T_NYUKIN alone.
            ' delNyukin removes the T_NYUKIN rows by NYUKIN_ID.
            sbSQL.Append("DELETE FROM T_NYUKINM")
            sbSQL.Append(" WHERE NYUKIN_ID = @NYUKIN_ID ")
            sbSQL.Append("   AND SEQ_NO = @SEQ_NO ")

            Dim sqlParamDel As DataTable = CreateParamDataTable()
            ' The values are converted to strings with ToString even though the parameters are
            ' typed Int. They must therefore be numeric text that converts to an integer.
            AddParamDataTable(sqlParamDel, "@NYUKIN_ID", SqlDbType.Int, pDt.Rows(0)("NYUKIN_ID").ToString())
            AddParamDataTable(sqlParamDel, "@SEQ_NO", SqlDbType.Int, pDt.Rows(0)("NYUKIN_SEQ").ToString())
            'SQL実行
            If Not ExecSqlCommand(command, sbSQL.ToString, sqlParamDel, pDt.Rows(0)("TIMEOUT")) Then
                'ロールバックなのでここで終了
                Logger.Info(mdlCommandTextWithParameters)
                ' Same failure path as the other writers: log and return False, leaving any
                ' rollback to the caller.
                Return False
            End If
            Logger.Info(mdlCommandTextWithParameters)

        Catch ex As Exception
            '例外エラー
            Logger.Error(ex.Message)
            Logger.Error(ex.StackTrace)
            Return False
        End Try

        '正常終了
        Return True

    End Function

    ''' <summary>
    ''' T_NYUKIN削除
    ''' </summary>
    ''' <param name="command">削除句</param>
    ''' <returns>True：成功、False：失敗</returns>
    Public Function delNyukin(ByVal command As SqlClient.SqlCommand,
                              ByVal _pDt As DataTable) As Boolean

        ' Same logging setup as the other writers, named after delNyukin.
        Dim Logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim dt As DataTable = New DataTable

        Try

            '●削除処理(SQL作成)
            Dim sbSQL As New Text.StringBuilder
            ' Filters on NYUKIN_ID alone, so every T_NYUKIN row with that ID is removed.
            sbSQL.Append("DELETE FROM T_NYUKIN")
            sbSQL.Append(" WHERE NYUKIN_ID = @NYUKIN_ID ")

            Dim sqlParamDel As DataTable = CreateParamDataTable()
            ' NYUKIN_ID is typed Decimal here but Int in updNyukinm and delNyukinm. In both cases
            ' the value comes from the first row's NYUKIN_ID column as text.
            AddParamDataTable(sqlParamDel, "@NYUKIN_ID", SqlDbType.Decimal, _pDt.Rows(0)("NYUKIN_ID").ToString)

            'SQL実行
            If Not ExecSqlCommand(command, sbSQL.ToString, sqlParamDel, _pDt.Rows(0)("TIMEOUT")) Then
                'ロールバックなのでここで終了
                Logger.Info(mdlCommandTextWithParameters)
                Return False
            End If
            ' Reached only when ExecSqlCommand returned True. Control then leaves the Try and
            ' reaches the Return True after End Try.
            Logger.Info(mdlCommandTextWithParameters)

        Catch ex As Exception
            '例外エラー
            Logger.Error(ex.Message)
            ' Exceptions, including an empty pDt or a missing TIMEOUT column, are logged and
            ' reported as False.
            Logger.Error(ex.StackTrace)
            Return False
        End Try

        '正常終了
        Return True

    End Function


#End Region


End Class
