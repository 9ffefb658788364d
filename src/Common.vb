' Writes billing data through a command object the caller passes in: it inserts header rows into
' T_SEIKYU and detail rows into T_SEIKYUM, adds amounts to T_URIKAKE with a single MERGE, deletes
' headers or details by id, and adds received amounts to headers and details. Every method follows
' the same path. It builds parameterized SQL in a StringBuilder, fills a parameter table through
' CommonMdl.CreateParamDataTable and AddParamDataTable, runs it with CommonMdl.ExecSqlCommand, and
' logs CommonMdl.mdlCommandTextWithParameters afterwards. Methods that take a DataTable read only
' its first row, and that row also carries the TIMEOUT value. None of them opens, commits or rolls
' back anything itself, so any grouping of several calls belongs to whoever owns the command.
' Every failure, whether reported or thrown, becomes a False return.
Imports System.Text
Imports System.Net.Mail

Partial Public Class Common

    ''' <summary>
    ''' -------------------------------------
    ''' 概要：SQL INSERT(T_SEIKYU)処理
    ''' 戻り：true or false
    '''       (true:正常　false:異常)
    ''' --------------------------------------
    ''' </summary>
    ''' <param name="command">SQLコマンド</param>
    ''' <param name="_pDt">insert list</param>
    ''' <returns>true, false</returns>
    Public Function insSeikyu(ByVal command As SqlClient.SqlCommand, ByVal _pDt As DataTable) As Boolean

        ' The logger is named from the running method's name through reflection, so each entry is
        ' filed under "insSeikyu"; every method below repeats this pattern for its own name.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' A missing column, a failed date conversion or an error inside ExecSqlCommand all land in
        ' the Catch, so callers never see an exception, only False.
        Try

            Dim sql As New StringBuilder

            '-------------------------------------------------------------------------------------------------
            '登録処理
            '-------------------------------------------------------------------------------------------------
            sql.Append("INSERT INTO T_SEIKYU ")
            ' The column list and the VALUES list must keep the same order and count, because each
            ' column pairs by position with its @ placeholder below. A new column needs an entry
            ' in both lists plus a matching AddParamDataTable call.
            sql.Append("(SEIKYU_ID")
            sql.Append(",KEIYAKU_ID")
            sql.Append(",KY_SEQ")
            sql.Append(",OWNER_ID")
            sql.Append(",SEIKYU_MONTH")
            sql.Append(",SEIKYU_DATE")
            sql.Append(",SEIKYU_GAKU_TOTAL")
            sql.Append(",NYUKIN_GAKU_TOTAL")
            sql.Append(",NYUKIN_FLG")
            sql.Append(",NYUKIN_YOTEI_DATE")
            sql.Append(",SEIKYUSHO_HAKKO_FLG")
            sql.Append(",SAKUSEI_MOTO_FUNC")
            sql.Append(",HIWARI_KBN")
            sql.Append(",DFG")
            sql.Append(",CREATEID")
            sql.Append(",CREATEDATE")
            sql.Append(",UPDATEID")
            sql.Append(",UPDATETIME")
            sql.Append(" ) VALUES ")
            sql.Append("(@SEIKYU_ID")
            sql.Append(",@KEIYAKU_ID")
            sql.Append(",@KY_SEQ")
            sql.Append(",@OWNER_ID")
            sql.Append(",@SEIKYU_MONTH")
            sql.Append(",@SEIKYU_DATE")
            sql.Append(",@SEIKYU_GAKU_TOTAL")
            sql.Append(",@NYUKIN_GAKU_TOTAL")
            sql.Append(",@NYUKIN_FLG")
            sql.Append(",@NYUKIN_YOTEI_DATE")
            sql.Append(",@SEIKYUSHO_HAKKO_FLG")
            sql.Append(",@SAKUSEI_MOTO_FUNC")
            sql.Append(",@HIWARI_KBN")
            sql.Append(",@DFG")
            sql.Append(",@CREATEID")
            sql.Append(",@CREATEDATE")
            sql.Append(",@UPDATEID")
            sql.Append(",@UPDATETIME")
            sql.Append(" ) ")

            'パラメータ設定
            Dim prmDt As DataTable = CommonMdl.CreateParamDataTable()
            ' Only Rows(0) of _pDt is read and any further rows are ignored. An empty table throws
            ' here and the method returns False.
            CommonMdl.AddParamDataTable(prmDt, "@SEIKYU_ID", SqlDbType.Decimal, _pDt.Rows(0)("SEIKYU_ID"))
            CommonMdl.AddParamDataTable(prmDt, "@KEIYAKU_ID", SqlDbType.Decimal, _pDt.Rows(0)("KEIYAKU_ID"))
            CommonMdl.AddParamDataTable(prmDt, "@KY_SEQ", SqlDbType.Decimal, _pDt.Rows(0)("KY_SEQ"))
            CommonMdl.AddParamDataTable(prmDt, "@OWNER_ID", SqlDbType.Int, _pDt.Rows(0)("OWNER_ID"))
            ' The cell is converted to a string and parsed with Date.Parse using the current
            ' culture. Text that is not a date throws and ends in the Catch, and the same holds
            ' for the two other Date.Parse columns.
            CommonMdl.AddParamDataTable(prmDt, "@SEIKYU_MONTH", SqlDbType.DateTime, Date.Parse(_pDt.Rows(0)("SEIKYU_MONTH")))
            CommonMdl.AddParamDataTable(prmDt, "@SEIKYU_DATE", SqlDbType.DateTime, Date.Parse(_pDt.Rows(0)("SEIKYU_DATE")))
            CommonMdl.AddParamDataTable(prmDt, "@SEIKYU_GAKU_TOTAL", SqlDbType.Decimal, _pDt.Rows(0)("SEIKYU_GAKU_TOTAL"))
            CommonMdl.AddParamDataTable(prmDt, "@NYUKIN_GAKU_TOTAL", SqlDbType.Decimal, _pDt.Rows(0)("NYUKIN_GAKU_TOTAL"))
            CommonMdl.AddParamDataTable(prmDt, "@NYUKIN_FLG", SqlDbType.SmallInt, _pDt.Rows(0)("NYUKIN_FLG"))
            CommonMdl.AddParamDataTable(prmDt, "@NYUKIN_YOTEI_DATE", SqlDbType.DateTime, Date.Parse(_pDt.Rows(0)("NYUKIN_YOTEI_DATE")))
            CommonMdl.AddParamDataTable(prmDt, "@SEIKYUSHO_HAKKO_FLG", SqlDbType.SmallInt, _pDt.Rows(0)("SEIKYUSHO_HAKKO_FLG"))
            CommonMdl.AddParamDataTable(prmDt, "@SAKUSEI_MOTO_FUNC", SqlDbType.SmallInt, _pDt.Rows(0)("SAKUSEI_MOTO_FUNC"))
            CommonMdl.AddParamDataTable(prmDt, "@HIWARI_KBN", SqlDbType.SmallInt, _pDt.Rows(0)("HIWARI_KBN"))
            ' DFG is always inserted as 0, whatever _pDt holds; insSeikyum instead takes DFG from
            ' the row.
            CommonMdl.AddParamDataTable(prmDt, "@DFG", SqlDbType.SmallInt, 0)
            ' CREATEID and UPDATEID come from the logged-in user in CommonMdl.sLoginInfo, not from
            ' _pDt. The two timestamps do come from the row.
            CommonMdl.AddParamDataTable(prmDt, "@CREATEID", SqlDbType.VarChar, CommonMdl.sLoginInfo.LoginUserID)
            ' The audit timestamps are passed unconverted as DateTime2, unlike the business dates
            ' above, which go through Date.Parse.
            CommonMdl.AddParamDataTable(prmDt, "@CREATEDATE", SqlDbType.DateTime2, _pDt.Rows(0)("CREATEDATE"))
            CommonMdl.AddParamDataTable(prmDt, "@UPDATEID", SqlDbType.VarChar, CommonMdl.sLoginInfo.LoginUserID)
            CommonMdl.AddParamDataTable(prmDt, "@UPDATETIME", SqlDbType.DateTime2, _pDt.Rows(0)("UPDATETIME"))

            'INSERT処理
            If CommonMdl.ExecSqlCommand(command, sql.ToString, prmDt, _pDt.Rows(0)("TIMEOUT")) = False Then
                'INSERTコマンドエラー
                log.Info(CommonMdl.mdlCommandTextWithParameters)
                ' The timeout for ExecSqlCommand comes from the row's TIMEOUT column. When
                ' ExecSqlCommand reports failure, the statement text with its parameters is logged
                ' at Info level before False is returned.
                Return False
            End If

            ' The same text is logged on success, so every executed statement leaves a trace. It
            ' is read after ExecSqlCommand, so it reflects this call.
            log.Info(CommonMdl.mdlCommandTextWithParameters)

        Catch ex As Exception

            ' The message and the stack trace go to the Error log as two separate entries.
            log.Error(ex.Message)
            log.Error(ex.StackTrace)

            Return False

        End Try

        ' True is reached only after ExecSqlCommand returned True without throwing.
        Return True

    End Function


    ''' <summary>
    ''' -------------------------------------
    ''' 概要：SQL INSERT(T_SEIKYUM)処理
    ''' 戻り：true or false
    '''       (true:正常　false:異常)
    ''' --------------------------------------
    ''' </summary>
    ''' <param name="command">SQLコマンド</param>
    ''' <param name="_pDt">insert list</param>
    ''' <returns>true, false</returns>
    Public Function insSeikyum(ByVal command As SqlClient.SqlCommand, ByVal _pDt As DataTable) As Boolean

        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            Dim sql As New StringBuilder

            '-------------------------------------------------------------------------------------------------
            '登録処理
            '-------------------------------------------------------------------------------------------------
            sql.Append("INSERT INTO T_SEIKYUM ")
            ' SEIKYU_ID together with SEQ_NO identifies one detail line; upSeikyum uses the same
            ' pair in its WHERE clause.
            sql.Append("(SEIKYU_ID")
            sql.Append(",SEQ_NO")
            sql.Append(",SEIKYUSAKI_ID")
            sql.Append(",NYUKIN_ITEM")
            sql.Append(",SEIKYU_GAKU")
            sql.Append(",TAX_KBN")
            sql.Append(",TAX_RATE")
            sql.Append(",TAX_GAKU")
            sql.Append(",NYUKIN_KBN")
            sql.Append(",NYUKIN_GAKU")
            sql.Append(",SOKIN_END_FLG")
            sql.Append(",DFG")
            sql.Append(",CREATEID")
            sql.Append(",CREATEDATE")
            sql.Append(",UPDATEID")
            sql.Append(",UPDATETIME")
            sql.Append(" ) VALUES ")
            sql.Append("(@SEIKYU_ID")
            sql.Append(",@SEQ_NO")
            sql.Append(",@SEIKYUSAKI_ID")
            sql.Append(",@NYUKIN_ITEM")
            sql.Append(",@SEIKYU_GAKU")
            sql.Append(",@TAX_KBN")
            sql.Append(",@TAX_RATE")
            sql.Append(",@TAX_GAKU")
            sql.Append(",@NYUKIN_KBN")
            sql.Append(",@NYUKIN_GAKU")
            sql.Append(",@SOKIN_END_FLG")
            sql.Append(",@DFG")
            sql.Append(",@CREATEID")
            sql.Append(",@CREATEDATE")
            sql.Append(",@UPDATEID")
            sql.Append(",@UPDATETIME")
            sql.Append(" ) ")

            'パラメータ設定
            Dim prmDt As DataTable = CommonMdl.CreateParamDataTable()
            ' Unlike insSeikyu, every value here, including DFG, CREATEID and UPDATEID, comes from
            ' Rows(0) of _pDt and none is parsed. The caller must therefore supply all of these
            ' columns with values already of the right kind.
            CommonMdl.AddParamDataTable(prmDt, "@SEIKYU_ID", SqlDbType.Decimal, _pDt.Rows(0)("SEIKYU_ID"))
            ' SEQ_NO is bound as SmallInt here but as Int in upSeikyum.
            CommonMdl.AddParamDataTable(prmDt, "@SEQ_NO", SqlDbType.SmallInt, _pDt.Rows(0)("SEQ_NO"))
            CommonMdl.AddParamDataTable(prmDt, "@SEIKYUSAKI_ID", SqlDbType.Decimal, _pDt.Rows(0)("SEIKYUSAKI_ID"))
            CommonMdl.AddParamDataTable(prmDt, "@NYUKIN_ITEM", SqlDbType.SmallInt, _pDt.Rows(0)("NYUKIN_ITEM"))
            CommonMdl.AddParamDataTable(prmDt, "@SEIKYU_GAKU", SqlDbType.Decimal, _pDt.Rows(0)("SEIKYU_GAKU"))
            CommonMdl.AddParamDataTable(prmDt, "@TAX_KBN", SqlDbType.SmallInt, _pDt.Rows(0)("TAX_KBN"))
            ' TAX_RATE is declared SmallInt, a whole-number type, while the amounts around it are
            ' Decimal.
            CommonMdl.AddParamDataTable(prmDt, "@TAX_RATE", SqlDbType.SmallInt, _pDt.Rows(0)("TAX_RATE"))
            CommonMdl.AddParamDataTable(prmDt, "@TAX_GAKU", SqlDbType.Decimal, _pDt.Rows(0)("TAX_GAKU"))
            CommonMdl.AddParamDataTable(prmDt, "@NYUKIN_KBN", SqlDbType.SmallInt, _pDt.Rows(0)("NYUKIN_KBN"))
            CommonMdl.AddParamDataTable(prmDt, "@NYUKIN_GAKU", SqlDbType.Decimal, _pDt.Rows(0)("NYUKIN_GAKU"))
            CommonMdl.AddParamDataTable(prmDt, "@SOKIN_END_FLG", SqlDbType.SmallInt, _pDt.Rows(0)("SOKIN_END_FLG"))
            CommonMdl.AddParamDataTable(prmDt, "@DFG", SqlDbType.SmallInt, _pDt.Rows(0)("DFG"))
            CommonMdl.AddParamDataTable(prmDt, "@CREATEID", SqlDbType.VarChar, _pDt.Rows(0)("CREATEID"))
            CommonMdl.AddParamDataTable(prmDt, "@CREATEDATE", SqlDbType.DateTime2, _pDt.Rows(0)("CREATEDATE"))
            CommonMdl.AddParamDataTable(prmDt, "@UPDATEID", SqlDbType.VarChar, _pDt.Rows(0)("UPDATEID"))
            CommonMdl.AddParamDataTable(prmDt, "@UPDATETIME", SqlDbType.DateTime2, _pDt.Rows(0)("UPDATETIME"))

            'INSERT処理
            If CommonMdl.ExecSqlCommand(command, sql.ToString, prmDt, _pDt.Rows(0)("TIMEOUT")) = False Then
                'INSERTコマンドエラー
                log.Info(CommonMdl.mdlCommandTextWithParameters)
                ' A failure reported by ExecSqlCommand is logged with the statement text and
                ' turned into False.
                Return False
            End If

            log.Info(CommonMdl.mdlCommandTextWithParameters)

        Catch ex As Exception

            log.Error(ex.Message)
            log.Error(ex.StackTrace)

            ' Exceptions, including a missing column in _pDt, end here as False.
            Return False

        End Try

        ' True means ExecSqlCommand returned True and nothing threw.
        Return True

    End Function

    ''' <summary>
    ''' -------------------------------------
    ''' 概要：　売掛データに金額を加算する
    ''' 戻り：true or false
    '''           (true:正常　false:エラー)
    ''' 備考：レコードが存在しない場合は登録する
    ''' -------------------------------------
    ''' </summary>
    ''' <param name="command">SQLコマンド</param>
    ''' <param name="_pDt">update list</param>
    ''' <returns>true, false</returns>
    Public Function upUrikake(ByVal command As SqlClient.SqlCommand, ByVal _pDt As DataTable) As Boolean

        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim _Dt As New DataTable()

        Try

            Dim sql As New StringBuilder

            '----------------------------------------------------------------------------
            'MERGEコマンドの編集
            '----------------------------------------------------------------------------
            'T_URIKAKEにレコードが存在する場合は金額を加算する
            'T_URIKAKEにレコードが存在しない場合はINSERT
            sql.Append("MERGE INTO T_URIKAKE AS A USING ")
            ' The source is one derived row carrying only @KYS_ID. T_URIKAKE rows with that KYS_ID
            ' take the MATCHED branch; otherwise a row is inserted. Both cases are handled in one
            ' statement rather than a separate lookup followed by an insert or update.
            sql.Append("(SELECT @KYS_ID AS KYS_ID) AS B ")
            sql.Append(" ON (A.KYS_ID = B.KYS_ID) ")
            sql.Append(" WHEN MATCHED THEN ")
            sql.Append("  UPDATE SET ")
            ' The amount is added rather than overwritten. With URIKAKE_GAKU at 10000 and @KINGAKU
            ' at 2500 the row becomes 12500, and a negative KINGAKU lowers it.
            sql.Append("   URIKAKE_GAKU = URIKAKE_GAKU + @KINGAKU")
            sql.Append("  ,UPDATEID = @UPDATEID")
            sql.Append("  ,UPDATETIME = @UPDATETIME")
            sql.Append(" WHEN NOT MATCHED THEN ")
            ' With no existing row, the new row starts at @KINGAKU itself, e.g. 2500. CREATEID and
            ' CREATEDATE are written only in this branch, so an existing row keeps its creation
            ' data.
            sql.Append("  INSERT ")
            sql.Append("  (KYS_ID")
            sql.Append("  ,URIKAKE_GAKU")
            sql.Append("  ,CREATEID")
            sql.Append("  ,CREATEDATE")
            sql.Append("  ,UPDATEID")
            sql.Append("  ,UPDATETIME")
            sql.Append(" )")
            sql.Append("  VALUES (")
            sql.Append("   @KYS_ID")
            sql.Append("  ,@KINGAKU")
            sql.Append("  ,@CREATEID")
            sql.Append("  ,@CREATEDATE")
            sql.Append("  ,@UPDATEID")
            sql.Append("  ,@UPDATETIME")
            ' The semicolon terminates the statement, which SQL Server requires for MERGE.
            sql.Append(" );")


            'パラメータ設定
            Dim prmDt As DataTable = CommonMdl.CreateParamDataTable()
            ' KYS_ID and KINGAKU are parsed with Integer.Parse and Decimal.Parse after string
            ' conversion, so a cell holding text such as "2500" works. Non-numeric text throws and
            ' ends as False.
            CommonMdl.AddParamDataTable(prmDt, "@KYS_ID", SqlDbType.Int, Integer.Parse(_pDt.Rows(0)("KYS_ID")))
            CommonMdl.AddParamDataTable(prmDt, "@KINGAKU", SqlDbType.Decimal, Decimal.Parse(_pDt.Rows(0)("KINGAKU")))
            ' The audit IDs come from the logged-in user, as in insSeikyu, while the timestamps
            ' come from the row.
            CommonMdl.AddParamDataTable(prmDt, "@CREATEID", SqlDbType.VarChar, CommonMdl.sLoginInfo.LoginUserID)
            CommonMdl.AddParamDataTable(prmDt, "@CREATEDATE", SqlDbType.DateTime2, _pDt.Rows(0)("CREATEDATE"))
            CommonMdl.AddParamDataTable(prmDt, "@UPDATEID", SqlDbType.VarChar, CommonMdl.sLoginInfo.LoginUserID)
            CommonMdl.AddParamDataTable(prmDt, "@UPDATETIME", SqlDbType.DateTime2, _pDt.Rows(0)("UPDATETIME"))

            'MERGE処理
            If CommonMdl.ExecSqlCommand(command, sql.ToString, prmDt, _pDt.Rows(0)("TIMEOUT")) = False Then
                ' A failure reported by the MERGE is logged with its parameters and returned as
                ' False.
                log.Info(CommonMdl.mdlCommandTextWithParameters)
                Return False
            End If

            log.Info(CommonMdl.mdlCommandTextWithParameters)

        Catch ex As Exception

            log.Error(ex.Message)
            log.Error(ex.StackTrace)

            Return False

        End Try

        ' True only after the MERGE ran without a reported failure or exception.
        Return True

    End Function


    ''' <summary>
    ''' -------------------------------------
    ''' 概要：SQL DELETE(Seikyu)処理
    ''' 戻り：true or false
    '''       (true:正常　false:異常)
    ''' 備考：キーに該当する行を削除
    ''' --------------------------------------
    ''' </summary>
    ''' <param name="command">SQLコマンド</param>
    ''' <param name="_seikyu_id">請求ID</param>
    ''' <param name="_strTimeout">タイムアウト</param>
    ''' <returns>true, false</returns>
    Public Function delSeikyu(ByVal command As SqlClient.SqlCommand, ByVal _seikyu_id As Integer, ByVal _strTimeout As String) As Boolean

        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim _Dt As New DataTable()

        Try
            Dim sql As New StringBuilder

            '----------------------------------------------------------------------------
            'deleteコマンドの編集
            '----------------------------------------------------------------------------
            '請求データの削除
            sql.Append("DELETE FROM T_SEIKYU")
            ' Removes every T_SEIKYU row with this id. The method itself does not look at how many
            ' rows were removed.
            sql.Append(" WHERE SEIKYU_ID = @SEIKYU_ID ")

            'パラメータ設定
            Dim prmDt As DataTable = CommonMdl.CreateParamDataTable()
            ' The id is bound as Int here, whereas insSeikyu and upSeikyu bind SEIKYU_ID as
            ' Decimal. The timeout arrives as a separate string argument instead of a row column.
            CommonMdl.AddParamDataTable(prmDt, "@SEIKYU_ID", SqlDbType.Int, _seikyu_id)

            'DELETE処理
            If CommonMdl.ExecSqlCommand(command, sql.ToString, prmDt, _strTimeout) = False Then
                'DELETEコマンドエラー
                log.Info(CommonMdl.mdlCommandTextWithParameters)
                ' A failure reported by ExecSqlCommand is logged and returned as False.
                Return False
            End If

            log.Info(CommonMdl.mdlCommandTextWithParameters)

        Catch ex As Exception

            log.Error(ex.Message)
            ' StackTrace is already a string, so ToString() logs the same text the other methods
            ' log.
            log.Error(ex.StackTrace.ToString())

            Return False

        End Try

        ' True only after the DELETE ran without a reported failure or exception.
        Return True

    End Function


    ''' <summary>
    ''' -------------------------------------
    ''' 概要：SQL UPDATE(Seikyu)処理
    ''' 戻り：true or false
    '''       (true:正常　false:異常)
    ''' 備考：キーに該当する行を更新
    ''' -------------------------------------
    ''' </summary>
    ''' <param name="command">SQLコマンド</param>
    ''' <param name="_pDt">update list</param>
    ''' <returns>true, false</returns>
    Public Function upSeikyu(ByVal command As SqlClient.SqlCommand, ByVal _pDt As DataTable) As Boolean

        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim _Dt As New DataTable()

        Try
            Dim sql As New StringBuilder

            '----------------------------------------------------------------------------
            'updateコマンドの編集
            '----------------------------------------------------------------------------
            '請求データの入金額更新
            sql.Append("UPDATE T_SEIKYU ")
            ' The payment, read from the row's KINGAKU column, is added to the running total
            ' rather than replacing it.
            sql.Append("   SET NYUKIN_GAKU_TOTAL = NYUKIN_GAKU_TOTAL + @NYUKIN_GAKU")
            ' Each subquery reads the row's current total by the same SEIKYU_ID and adds the
            ' payment, so the flag reflects the new total. With SEIKYU_GAKU_TOTAL 10000 and 4000
            ' already paid, a 6000 payment gives 10000 and flag 1. A 3000 payment gives 7000 and
            ' flag 2. A 7000 payment gives 11000 and flag 3. A -4000 payment gives 0 and flag 0.
            sql.Append("      ,NYUKIN_FLG    = CASE WHEN (SELECT NYUKIN_GAKU_TOTAL FROM T_SEIKYU WHERE SEIKYU_ID = @SEIKYU_ID) + @NYUKIN_GAKU = 0 THEN 0  ")
            sql.Append("                       ELSE  ")
            ' The zero test above runs first, so a new total of 0 yields 0 even when
            ' SEIKYU_GAKU_TOTAL is also 0 and would otherwise match flag 1.
            sql.Append("                         CASE WHEN SEIKYU_GAKU_TOTAL = (SELECT NYUKIN_GAKU_TOTAL FROM T_SEIKYU WHERE SEIKYU_ID = @SEIKYU_ID) + @NYUKIN_GAKU THEN 1   ")
            sql.Append("                              WHEN SEIKYU_GAKU_TOTAL > (SELECT NYUKIN_GAKU_TOTAL FROM T_SEIKYU WHERE SEIKYU_ID = @SEIKYU_ID) + @NYUKIN_GAKU THEN 2   ")
            sql.Append("                              WHEN SEIKYU_GAKU_TOTAL < (SELECT NYUKIN_GAKU_TOTAL FROM T_SEIKYU WHERE SEIKYU_ID = @SEIKYU_ID) + @NYUKIN_GAKU THEN 3   ")
            sql.Append("                         END")
            sql.Append("                       END")
            sql.Append("      ,UPDATEID    = @UPDATEID")
            sql.Append("      ,UPDATETIME  = @UPDATETIME")
            sql.Append(" WHERE SEIKYU_ID   = @SEIKYU_ID ")

            'パラメータ設定
            Dim prmDt As DataTable = CommonMdl.CreateParamDataTable()
            ' UPDATEID and UPDATETIME come from the row here, not from the login info as in
            ' insSeikyu.
            CommonMdl.AddParamDataTable(prmDt, "@SEIKYU_ID", SqlDbType.Decimal, _pDt.Rows(0)("SEIKYU_ID"))
            CommonMdl.AddParamDataTable(prmDt, "@NYUKIN_GAKU", SqlDbType.Decimal, _pDt.Rows(0)("KINGAKU"))
            CommonMdl.AddParamDataTable(prmDt, "@UPDATEID", SqlDbType.VarChar, _pDt.Rows(0)("UPDATEID"))
            CommonMdl.AddParamDataTable(prmDt, "@UPDATETIME", SqlDbType.DateTime2, _pDt.Rows(0)("UPDATETIME"))

            'UPDATE処理
            If CommonMdl.ExecSqlCommand(command, sql.ToString, prmDt, _pDt.Rows(0)("TIMEOUT")) = False Then
                'UPDATEコマンドエラー
                log.Info(CommonMdl.mdlCommandTextWithParameters)
                ' A failure reported by ExecSqlCommand is logged and returned as False.
                Return False
            End If

            log.Info(CommonMdl.mdlCommandTextWithParameters)

        Catch ex As Exception

            log.Error(ex.Message)
            log.Error(ex.StackTrace.ToString())

            Return False

        End Try

        ' True only after the UPDATE ran without a reported failure or exception.
        Return True

    End Function

    ''' <summary>
    ''' -------------------------------------
    ''' 概要：SQL DELETE(Seikyum)処理
    ''' 戻り：true or false
    '''       (true:正常　false:異常)
    ''' 備考：キーに該当する行を削除
    ''' --------------------------------------
    ''' </summary>
    ''' <param name="command">SQLコマンド</param>
    ''' <param name="_seikyu_id">請求ID</param>
    ''' <param name="_strTimeout">タイムアウト</param>
    ''' <returns>true, false</returns>
    Public Function delSeikyum(ByVal command As SqlClient.SqlCommand, ByVal _seikyu_id As Integer, ByVal _strTimeout As String) As Boolean

        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim _Dt As New DataTable()

        Try
            Dim sql As New StringBuilder

            '----------------------------------------------------------------------------
            'deleteコマンドの編集
            '----------------------------------------------------------------------------
            '請求明細データの削除
            sql.Append("DELETE FROM T_SEIKYUM")
            ' Removes every detail line of the billing id, whatever its SEQ_NO. delSeikyu and
            ' delSeikyum do not call each other, so removing a header together with its lines
            ' takes both calls on the caller's command.
            sql.Append(" WHERE SEIKYU_ID = @SEIKYU_ID ")

            'パラメータ設定
            Dim prmDt As DataTable = CommonMdl.CreateParamDataTable
            ' Bound as Int like in delSeikyu; the timeout again comes from the string argument.
            CommonMdl.AddParamDataTable(prmDt, "@SEIKYU_ID", SqlDbType.Int, _seikyu_id)

            'DELETE処理
            If CommonMdl.ExecSqlCommand(command, sql.ToString, prmDt, _strTimeout) = False Then
                'DELETEコマンドエラー
                log.Info(CommonMdl.mdlCommandTextWithParameters)
                ' A failure reported by ExecSqlCommand is logged and returned as False.
                Return False
            End If

            log.Info(CommonMdl.mdlCommandTextWithParameters)

        Catch ex As Exception

            log.Error(ex.Message)
            log.Error(ex.StackTrace)

            Return False

        End Try

        ' True only after the DELETE ran without a reported failure or exception.
        Return True

    End Function


    ''' <summary>
    ''' -------------------------------------
    ''' 概要：SQL UPDATE(Seikyum)処理
    ''' 戻り：true or false
    '''       (true:正常　false:異常)
    ''' 備考：キーに該当する行を更新
    ''' -------------------------------------
    ''' </summary>
    ''' <param name="command">SQLコマンド</param>
    ''' <param name="_pDt">update list</param>
    ''' <returns>true, false</returns>
    Public Function upSeikyum(ByVal command As SqlClient.SqlCommand, ByVal _pDt As DataTable) As Boolean
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim _Dt As New DataTable()

        Try
            Dim sql As New StringBuilder

            '----------------------------------------------------------------------------
            'updateコマンドの編集
            '----------------------------------------------------------------------------
            '請求明細データの入金額更新
            sql.Append("UPDATE T_SEIKYUM ")
            ' Adds the payment to one line's NYUKIN_GAKU, e.g. 3000 + 2000 = 5000. Unlike
            ' upSeikyu, no flag is recomputed.
            sql.Append("   SET NYUKIN_GAKU = NYUKIN_GAKU + @KINGAKU")
            sql.Append("      ,UPDATEID    = @UPDATEID")
            sql.Append("      ,UPDATETIME  = @UPDATETIME")
            sql.Append(" WHERE SEIKYU_ID   = @SEIKYU_ID ")
            ' Both keys are required, so only the single line named by SEIKYU_ID and SEQ_NO
            ' changes.
            sql.Append("   AND SEQ_NO      = @SEQ_NO ")

            'パラメータ設定
            Dim prmDt As DataTable = CommonMdl.CreateParamDataTable()
            CommonMdl.AddParamDataTable(prmDt, "@SEIKYU_ID", SqlDbType.Decimal, _pDt.Rows(0)("SEIKYU_ID"))
            ' The sequence number is read from the row's SEIKYU_SEQ_NO column, not SEQ_NO, and is
            ' bound as Int here.
            CommonMdl.AddParamDataTable(prmDt, "@SEQ_NO", SqlDbType.Int, _pDt.Rows(0)("SEIKYU_SEQ_NO"))
            CommonMdl.AddParamDataTable(prmDt, "@KINGAKU", SqlDbType.Decimal, _pDt.Rows(0)("KINGAKU"))
            CommonMdl.AddParamDataTable(prmDt, "@UPDATEID", SqlDbType.VarChar, _pDt.Rows(0)("UPDATEID"))
            CommonMdl.AddParamDataTable(prmDt, "@UPDATETIME", SqlDbType.DateTime2, _pDt.Rows(0)("UPDATETIME"))

            'UPDATE処理
            If CommonMdl.ExecSqlCommand(command, sql.ToString, prmDt, _pDt.Rows(0)("TIMEOUT")) = False Then
                'UPDATEコマンドエラー
                log.Info(CommonMdl.mdlCommandTextWithParameters)
                ' A failure reported by ExecSqlCommand is logged and returned as False.
                Return False
            End If

            log.Info(CommonMdl.mdlCommandTextWithParameters)

        Catch ex As Exception

            log.Error(ex.Message)
            log.Error(ex.StackTrace)

            Return False

        End Try

        ' True only after the UPDATE ran without a reported failure or exception.
        Return True

    End Function

End Class
