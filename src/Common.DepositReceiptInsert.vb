' Records receipt data in the database through a SqlCommand supplied by the caller. insDepositHist
' reads a contract's billing rows for two fixed NYUKIN_CLASS values. For each row flagged as a
' deposit, it looks up the room owner and inserts one T_DEPOSIT_HIST row. insNyukinm inserts a
' single T_NYUKINM row from the first row of a parameter table. fncupdNyukin builds a parameter
' table with setParame, then runs a chain of update helpers in a fixed order and stops at the
' first one that returns False. All three report failure by returning False, and none of them
' commits or rolls back the command.
Imports System.Text
Imports System.Data.SqlClient

Partial Public Class Common

    ''' <summary>
    ''' Returns True when every flagged billing row has been written, including when no row matches
    ''' and nothing is inserted. Every history row written in one call shares NYUKIN_ID = seq and
    ''' NYUKIN_SEQ_NO = wRow, so one call covers one receipt line. The rows differ by a fresh
    ''' DEPOSIT_HIST_NO, by PROC_KBN and by the billing item.
    ''' </summary>
    Public Function insDepositHist(command As SqlCommand, _pDr As DataRow, _NYUKIN_DATE As Date, _CREATEDATE As Date,
                               strTimeout As String, seq As Decimal, wRow As Integer) As Boolean

        Dim dtShunou As New DataTable
        Dim dtOwner As New DataTable
        Dim logger As log4net.ILog
        ' The logger is named after the current method, so log lines from each function can be
        ' told apart.
        logger = log4net.LogManager.GetLogger(
            System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try

            Dim _sSQL As New Text.StringBuilder
            Dim _sdbParam As DataTable

            '領収履歴データ取得
            _sSQL.Append("SELECT ")
            ' The constant KBN tags which half of the UNION a row came from: 1 for class 31 and 2
            ' for class 43. It is later stored as PROC_KBN.
            _sSQL.Append("       1 AS KBN,")
            _sSQL.Append("       KEIYAKU_ID,")
            _sSQL.Append("       KY_SEQ,")
            _sSQL.Append("       NYUKIN_CLASS,")
            _sSQL.Append("       NYUKIN_ITEM,")
            _sSQL.Append("       SEIKYU_GAKU,")
            _sSQL.Append("       TAX_KBN,")
            _sSQL.Append("       TAX_RATE,")
            _sSQL.Append("       TAX_GAKU,")
            _sSQL.Append("       DEPOSIT_FLG,")
            _sSQL.Append("       DEPOSIT_KBN, ")
            _sSQL.Append("       BIKO ")
            _sSQL.Append("  FROM T_KEIYAKU_SEIKYU ")
            _sSQL.Append(" WHERE KEIYAKU_ID     = @KEIYAKU_ID ")
            _sSQL.Append("   AND KY_SEQ = @KY_SEQ ")
            ' Only the class number is concatenated as a literal; the contract, sequence and item
            ' filters are bound as parameters.
            _sSQL.Append("   AND NYUKIN_CLASS = " & 31)
            _sSQL.Append("   AND NYUKIN_ITEM = @NYUKIN_ITEM ")
            ' UNION drops exact duplicate rows. Because KBN differs between the halves, rows from
            ' class 31 and class 43 are never merged with each other.
            _sSQL.Append("UNION ")
            _sSQL.Append("SELECT ")
            _sSQL.Append("       2 AS KBN,")
            _sSQL.Append("       KEIYAKU_ID,")
            _sSQL.Append("       KY_SEQ,")
            _sSQL.Append("       NYUKIN_CLASS,")
            _sSQL.Append("       NYUKIN_ITEM,")
            _sSQL.Append("       SEIKYU_GAKU,")
            _sSQL.Append("       TAX_KBN,")
            _sSQL.Append("       TAX_RATE,")
            _sSQL.Append("       TAX_GAKU,")
            _sSQL.Append("       DEPOSIT_FLG,")
            _sSQL.Append("       DEPOSIT_KBN, ")
            _sSQL.Append("       BIKO ")
            _sSQL.Append("  FROM T_KEIYAKU_SEIKYU ")
            _sSQL.Append(" WHERE KEIYAKU_ID     = @KEIYAKU_ID ")
            _sSQL.Append("   AND KY_SEQ = @KY_SEQ ")
            _sSQL.Append("   AND NYUKIN_CLASS = " & 43)
            _sSQL.Append("   AND NYUKIN_ITEM = @NYUKIN_ITEM ")

            _sdbParam = CreateParamDataTable()

            ' Both halves of the query use the same parameter names, so one value per name filters
            ' both branches.
            AddParamDataTable(_sdbParam, "@KEIYAKU_ID", SqlDbType.Int, _pDr("KEIYAKU_ID")) 'パラメータ設定
            AddParamDataTable(_sdbParam, "@KY_SEQ", SqlDbType.Int, _pDr("KY_SEQ")) 'パラメータ設定
            AddParamDataTable(_sdbParam, "@NYUKIN_ITEM", SqlDbType.Int, _pDr("NYUKIN_ITEM")) 'パラメータ設定

            dtShunou = GetDataTable(command, _sSQL.ToString(), _sdbParam)
            ' The text of the command just run is logged after the select, as after each statement
            ' below.
            logger.Info(mdlCommandTextWithParameters)

            For ii = 0 To dtShunou.Rows.Count - 1
                ' Billing rows whose DEPOSIT_FLG does not convert to 1 are skipped and produce no
                ' history row.
                If FncConvZeno(dtShunou.Rows(ii)("DEPOSIT_FLG")).Equals(1D) Then
                    _sSQL.Clear()
                    _sdbParam = Nothing

                    ' The owner comes from the room tied to the contract. The lookup runs again
                    ' for each flagged row with the same contract and sequence, so it returns the
                    ' same owner every time.
                    _sSQL.Append("SELECT ")
                    _sSQL.Append(" OWNER_ID ")
                    _sSQL.Append(" FROM T_ROOM ")
                    _sSQL.Append("     ,T_KEIYAKU ")
                    _sSQL.Append("WHERE T_ROOM.BUKKEN_ID = T_KEIYAKU.BUKKEN_ID")
                    _sSQL.Append("  AND T_ROOM.ROOM_ID = T_KEIYAKU.ROOM_ID")
                    _sSQL.Append("  AND T_KEIYAKU.KEIYAKU_ID = @KEIYAKU_ID")
                    _sSQL.Append("  AND T_KEIYAKU.KY_SEQ = @KY_SEQ")

                    _sdbParam = CreateParamDataTable()

                    AddParamDataTable(_sdbParam, "@KEIYAKU_ID", SqlDbType.Int, _pDr("KEIYAKU_ID")) 'パラメータ設定
                    AddParamDataTable(_sdbParam, "@KY_SEQ", SqlDbType.Int, _pDr("KY_SEQ")) 'パラメータ設定

                    dtOwner = GetDataTable(command, _sSQL.ToString(), _sdbParam)
                    logger.Info(mdlCommandTextWithParameters)

                    ' A missing owner aborts the whole call with False. History rows already
                    ' inserted in earlier iterations stay on the command until the caller decides
                    ' what to do with them.
                    If dtOwner.Rows.Count = 0 Then
                        logger.Error("所有者データなし")
                        Return False
                    End If

                    _sSQL.Clear()
                    _sdbParam = Nothing
                    _sSQL.Append("INSERT INTO T_DEPOSIT_HIST ")
                    _sSQL.Append("(DEPOSIT_HIST_NO")
                    _sSQL.Append(",KEIYAKU_ID")
                    _sSQL.Append(",KY_SEQ")
                    _sSQL.Append(",NYUKIN_ID")
                    _sSQL.Append(",NYUKIN_SEQ_NO")
                    _sSQL.Append(",KYS_ID") '契約者
                    _sSQL.Append(",DEPOSIT_TARGET") '入金対象
                    _sSQL.Append(",DEPOSIT_TARGET_ID") '対象者ID
                    _sSQL.Append(",PROC_KBN")
                    _sSQL.Append(",DEPOSIT_DATE")
                    _sSQL.Append(",NYUKIN_ITEM")
                    _sSQL.Append(",DEPOSIT_GAKU")
                    _sSQL.Append(",TAX_KBN")
                    _sSQL.Append(",TAX_RATE")
                    _sSQL.Append(",TAX_GAKU")
                    _sSQL.Append(",BIKO")
                    _sSQL.Append(",DFG")
                    _sSQL.Append(",CREATEID")
                    _sSQL.Append(",CREATEDATE")
                    _sSQL.Append(",UPDATEID")
                    _sSQL.Append(",UPDATETIME")
                    _sSQL.Append(" ) VALUES ")
                    _sSQL.Append("(@DEPOSIT_HIST_NO")
                    _sSQL.Append(",@KEIYAKU_ID")
                    _sSQL.Append(",@KY_SEQ")
                    _sSQL.Append(",@NYUKIN_ID")
                    _sSQL.Append(",@NYUKIN_SEQ_NO")
                    _sSQL.Append(",@KYS_ID") '契約者
                    _sSQL.Append(",@DEPOSIT_TARGET") '入金対象
                    _sSQL.Append(",@DEPOSIT_TARGET_ID") '対象者ID
                    _sSQL.Append(",@PROC_KBN")
                    _sSQL.Append(",@DEPOSIT_DATE")
                    _sSQL.Append(",@NYUKIN_ITEM")
                    _sSQL.Append(",@DEPOSIT_GAKU")
                    _sSQL.Append(",@TAX_KBN")
                    _sSQL.Append(",@TAX_RATE")
                    _sSQL.Append(",@TAX_GAKU")
                    _sSQL.Append(",@BIKO")
                    _sSQL.Append(",@DFG")
                    _sSQL.Append(",@CREATEID")
                    _sSQL.Append(",@CREATEDATE")
                    _sSQL.Append(",@UPDATEID")
                    _sSQL.Append(",@UPDATETIME")
                    _sSQL.Append(" ) ")

                    _sdbParam = CreateParamDataTable()

                    ' getSeq_Dep is called once per inserted row, so each history row gets its own
                    ' number.
                    AddParamDataTable(_sdbParam, "@DEPOSIT_HIST_NO", SqlDbType.Decimal, getSeq_Dep(command))
                    ' The contract keys are bound as Decimal here, even though the earlier selects
                    ' bound them as Int.
                    AddParamDataTable(_sdbParam, "@KEIYAKU_ID", SqlDbType.Decimal, Decimal.Parse(_pDr("KEIYAKU_ID")))
                    AddParamDataTable(_sdbParam, "@KY_SEQ", SqlDbType.Decimal, Decimal.Parse(_pDr("KY_SEQ")))
                    AddParamDataTable(_sdbParam, "@NYUKIN_ID", SqlDbType.Decimal, seq)
                    AddParamDataTable(_sdbParam, "@NYUKIN_SEQ_NO", SqlDbType.SmallInt, wRow)
                    ' The contractor ID is taken from the caller's SEIKYUSAKI_ID column, not from
                    ' the billing row.
                    AddParamDataTable(_sdbParam, "@KYS_ID", SqlDbType.Decimal, Decimal.Parse(_pDr("SEIKYUSAKI_ID")))
                    AddParamDataTable(_sdbParam, "@DEPOSIT_TARGET", SqlDbType.Int, Integer.Parse(dtShunou.Rows(ii)("DEPOSIT_KBN")))
                    ' When DEPOSIT_KBN equals 200, the target is the room owner; otherwise it is
                    ' the Company_id app setting. IIf evaluates both arguments before choosing, so
                    ' the setting is read either way.
                    AddParamDataTable(_sdbParam, "@DEPOSIT_TARGET_ID", SqlDbType.Int, IIf(dtShunou.Rows(ii)("DEPOSIT_KBN").Equals(200),
                    dtOwner.Rows(0)("OWNER_ID"), System.Configuration.ConfigurationManager.AppSettings.Get("Company_id")))
                    AddParamDataTable(_sdbParam, "@PROC_KBN", SqlDbType.Int, Integer.Parse(dtShunou.Rows(ii)("KBN")))
                    ' Formatting to yyyy/MM/dd drops any time of day from the receipt date before
                    ' it is bound.
                    AddParamDataTable(_sdbParam, "@DEPOSIT_DATE", SqlDbType.DateTime, Format(_NYUKIN_DATE, "yyyy/MM/dd"))
                    AddParamDataTable(_sdbParam, "@NYUKIN_ITEM", SqlDbType.Int, Integer.Parse(dtShunou.Rows(ii)("NYUKIN_ITEM")))
                    ' The deposit amount includes tax; for example, SEIKYU_GAKU 10000 and TAX_GAKU
                    ' 1000 give 11000. Null amounts are passed through FncConvZeno before adding.
                    AddParamDataTable(_sdbParam, "@DEPOSIT_GAKU", SqlDbType.Decimal, Decimal.Add(FncConvZeno(dtShunou.Rows(ii)("SEIKYU_GAKU")), FncConvZeno(dtShunou.Rows(ii)("TAX_GAKU"))))
                    AddParamDataTable(_sdbParam, "@TAX_KBN", SqlDbType.Int, Integer.Parse(dtShunou.Rows(ii)("TAX_KBN")))
                    AddParamDataTable(_sdbParam, "@TAX_RATE", SqlDbType.Decimal, FncConvEmpty(dtShunou.Rows(ii)("TAX_RATE")))

                    ' When TAX_KBN is 2, the tax is recalculated by CalcTax from the tax-inclusive
                    ' total and the rate converted to Int32. Convert.ToInt32 rounds a fractional
                    ' rate rather than truncating it. For example, 11000 and rate 10 become
                    ' CalcTax(11000, 10).
                    If Integer.Parse(dtShunou.Rows(ii)("TAX_KBN")).Equals(2) Then
                        AddParamDataTable(_sdbParam, "@TAX_GAKU", SqlDbType.Decimal, CalcTax(FncConvZeno(dtShunou.Rows(ii)("SEIKYU_GAKU")) + FncConvZeno(dtShunou.Rows(ii)("TAX_GAKU")), Convert.ToInt32(FncConvZeno(dtShunou.Rows(ii)("TAX_RATE")))))
                    Else
                        AddParamDataTable(_sdbParam, "@TAX_GAKU", SqlDbType.Decimal, "")

                    End If

                    AddParamDataTable(_sdbParam, "@BIKO", SqlDbType.VarChar, FncConvEmpty(dtShunou.Rows(ii)("BIKO")))
                    AddParamDataTable(_sdbParam, "@DFG", SqlDbType.SmallInt, 0)
                    AddParamDataTable(_sdbParam, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    ' The same timestamp is used for both creation and update, so a fresh row
                    ' shows no later change.
                    AddParamDataTable(_sdbParam, "@CREATEDATE", SqlDbType.DateTime2, _CREATEDATE)
                    AddParamDataTable(_sdbParam, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(_sdbParam, "@UPDATETIME", SqlDbType.DateTime2, _CREATEDATE)

                    ' A failed insert logs the command and returns False at once, leaving the
                    ' remaining billing rows unprocessed.
                    If Not ExecSqlCommand(command, _sSQL.ToString(), _sdbParam, strTimeout) Then
                        logger.Info(mdlCommandTextWithParameters)
                        Return False
                    End If

                    logger.Info(mdlCommandTextWithParameters)
                End If
            Next ii


        Catch ex As Exception
            ' Any exception, including a failed Parse on a column value, shows a message box, is
            ' logged with its stack trace and becomes False. It is not rethrown.
            MessageBox.Show(ex.Message)
            logger.Error(ex.Message)
            logger.Error(ex.StackTrace)
            Return False
        End Try


        Return True
    End Function

    ''' <summary>
    ''' Only Rows(0) of _pDt is used: one call inserts one detail row, and any further rows are
    ''' ignored. An empty table makes Rows(0) throw, which the catch turns into False.
    ''' </summary>
    Public Function insNyukinm(command As SqlCommand, _pDt As DataTable) As Boolean

        Dim logger As log4net.ILog
        logger = log4net.LogManager.GetLogger(
            System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try

            Dim _sSQL As New Text.StringBuilder
            Dim _sdbParam As DataTable

            _sSQL.Append("INSERT INTO T_NYUKINM ")
            _sSQL.Append("(NYUKIN_ID")
            _sSQL.Append(",SEQ_NO")
            _sSQL.Append(",SEIKYU_ID")
            _sSQL.Append(",SEIKYU_SEQ_NO")
            _sSQL.Append(",NYUKIN_KBN")
            _sSQL.Append(",NYUKIN_GAKU")
            _sSQL.Append(",SURPLUS_ID")
            _sSQL.Append(",DFG")
            _sSQL.Append(",CREATEID")
            _sSQL.Append(",CREATEDATE")
            _sSQL.Append(",UPDATEID")
            _sSQL.Append(",UPDATETIME")
            _sSQL.Append(" ) VALUES ")
            _sSQL.Append("(@NYUKIN_ID")
            _sSQL.Append(",@SEQ_NO")
            _sSQL.Append(",@SEIKYU_ID")
            _sSQL.Append(",@SEIKYU_SEQ_NO")
            _sSQL.Append(",@NYUKIN_KBN")
            _sSQL.Append(",@NYUKIN_GAKU")
            _sSQL.Append(",@SURPLUS_ID")
            _sSQL.Append(",@DFG")
            _sSQL.Append(",@CREATEID")
            _sSQL.Append(",@CREATEDATE")
            _sSQL.Append(",@UPDATEID")
            _sSQL.Append(",@UPDATETIME")
            _sSQL.Append(" ) ")

            _sdbParam = CreateParamDataTable()

            AddParamDataTable(_sdbParam, "@NYUKIN_ID", SqlDbType.Int, Integer.Parse(_pDt.Rows(0)("NYUKIN_ID"))) 'パラメータ設定
            ' Some target columns are fed from source columns with different names: SEQ_NO from
            ' NYUKIN_SEQ, and below, NYUKIN_GAKU from KINGAKU.
            AddParamDataTable(_sdbParam, "@SEQ_NO", SqlDbType.SmallInt, Integer.Parse(_pDt.Rows(0)("NYUKIN_SEQ"))) 'パラメータ設定
            AddParamDataTable(_sdbParam, "@SEIKYU_ID", SqlDbType.Decimal, Decimal.Parse(_pDt.Rows(0)("SEIKYU_ID")))
            AddParamDataTable(_sdbParam, "@SEIKYU_SEQ_NO", SqlDbType.SmallInt, Integer.Parse(_pDt.Rows(0)("SEIKYU_SEQ_NO")))
            AddParamDataTable(_sdbParam, "@NYUKIN_KBN", SqlDbType.Decimal, Decimal.Parse(_pDt.Rows(0)("NYUKIN_KBN")))
            AddParamDataTable(_sdbParam, "@NYUKIN_GAKU", SqlDbType.Decimal, Decimal.Parse(_pDt.Rows(0)("KINGAKU")))
            ' A blank or whitespace SURPLUS_ID is passed as an empty string instead of the
            ' original value.
            AddParamDataTable(_sdbParam, "@SURPLUS_ID", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(_pDt.Rows(0)("SURPLUS_ID")), "", _pDt.Rows(0)("SURPLUS_ID")))
            AddParamDataTable(_sdbParam, "@DFG", SqlDbType.SmallInt, Integer.Parse(_pDt.Rows(0)("DFG")))
            AddParamDataTable(_sdbParam, "@CREATEID", SqlDbType.VarChar, _pDt.Rows(0)("CREATEID"))
            AddParamDataTable(_sdbParam, "@CREATEDATE", SqlDbType.DateTime2, _pDt.Rows(0)("CREATEDATE"))
            AddParamDataTable(_sdbParam, "@UPDATEID", SqlDbType.VarChar, _pDt.Rows(0)("UPDATEID"))
            AddParamDataTable(_sdbParam, "@UPDATETIME", SqlDbType.DateTime2, _pDt.Rows(0)("UPDATETIME"))

            ' The timeout is read from the TIMEOUT column of the same row, unlike insDepositHist,
            ' which receives it as an argument.
            If Not ExecSqlCommand(command, _sSQL.ToString(), _sdbParam, _pDt.Rows(0)("TIMEOUT")) Then

                logger.Info(mdlCommandTextWithParameters)

                Return False

            End If


            logger.Info(mdlCommandTextWithParameters)

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            logger.Error(ex.Message)
            logger.Error(ex.StackTrace)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' The update runs in dependency order: the billing title, billing, receipt detail, receipt and
    ''' deposit history are each updated only if the previous step returned True. A False anywhere
    ''' skips the remaining steps. Steps that have already run are not undone here.
    ''' </summary>
    Public Function fncupdNyukin(ByVal command As SqlCommand, ByVal _pDr As DataRow, _NyukinDate As Date, _Nyukin_KBN As Integer, _createDate As DateTime, _strTimeout As String) As Boolean
        Dim clsCommon As New Common
        fncupdNyukin = False
        Dim result As Boolean = False
        Dim dtParam As DataTable
        Dim logger As log4net.ILog
        logger = log4net.LogManager.GetLogger(
            System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try

            ' The single parameter table built here is shared by every update step below, so they
            ' all see the same row values, creation date and timeout.
            dtParam = setParame(_pDr, _createDate, _strTimeout, 2)

            '請求タイトルマスタ
            result = upSeikyum(command, dtParam)
            If result = True Then
                ' upSeikyu runs only after upSeikyum succeeds, keeping the title-level update
                ' ahead of the billing-level one.
                result = upSeikyu(command, dtParam)
            End If

            '入金明細データ
            If result = True Then
                result = updNyukinm(command, dtParam)
            End If

            '入金データ
            If result = True Then
                result = uplNyukin(command, dtParam)
            End If

            '入金履歴
            If result = True Then
                ' The deposit history is updated last, after the receipt rows it belongs to have
                ' been updated.
                result = updDepositHist(command, dtParam)
            End If

            If result = True Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ' Exceptions from setParame or any update step are shown, logged and returned as
            ' False, like the two insert functions above.
            MessageBox.Show(ex.Message)
            logger.Error(ex.Message)
            logger.Error(ex.StackTrace)
            Return False

        End Try

    End Function

End Class
