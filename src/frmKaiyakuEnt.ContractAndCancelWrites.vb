' Supports a contract cancellation form with three kinds of work: a billing-period date
' calculation, a one-row billing detail DataTable built from a grid row, and SQL writes on a
' caller-supplied SqlCommand. insKeiyaku, insKeiyakuRireki and insKeiyakuChinshaku copy the
' contract, contract history and tenant rows of one KY_SEQ into new rows at KY_SEQ + 1. insKaiyaku
' inserts the cancellation record and updKaiyaku rewrites it. Each write method builds its SQL in
' a StringBuilder, collects parameters through CreateParamDataTable and AddParamDataTable, runs
' them with ExecSqlCommand, logs mdlCommandTextWithParameters and returns True or False. All of
' them take their creation and update stamps from the caller's _CreateDate and the login user, so
' one call sequence can share one timestamp.
Option Explicit On
Imports log4net
Imports System.Text

Partial Public Class frmKaiyakuEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 請求月を返す関数
    ''' </summary>
    ''' <param name="_date">対象日付</param>
    ''' <param name="pSeikyuTsuki">請求月区分</param>
    ''' <returns>請求月区分が1の時は2か月前、2の時は1か月前、それ以外はその月を基準に、
    ''' その1か月後の前日を返します。</returns>
    Private Function getSeikyuMonth(ByVal _date As Date, ByVal pSeikyuTsuki As Integer) As Date
        ' Each method gets a logger named after itself, so log lines show which step produced
        ' them.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' The result is assigned only on the last line, so if anything throws, the caller gets the
        ' default Date value rather than an error.
        Try
            Dim months As Integer
            ' Category 1 starts two months back, category 2 one month back, and any other value
            ' starts from the given date itself.
            Select Case pSeikyuTsuki
                Case 1
                    months = -2
                Case 2
                    months = -1
                Case Else
                    months = 0
            End Select
            ' Two separate AddMonths calls are made, and each one clamps the day to the end of a
            ' shorter month. For example, with category 1 and day 31 of a month whose
            ' month-two-back has 30 days, the day becomes 30, stays 30 after adding a month, and
            ' the result is day 29.
            Dim wDate As Date = _date.AddMonths(months)
            wDate = wDate.AddMonths(1)
            ' Worked example: day 15 of month M with category 1 goes to day 15 of M-2, then to day
            ' 15 of M-1, and minus one day gives day 14 of M-1. With category 2 the same input
            ' gives day 14 of M.
            getSeikyuMonth = wDate.AddDays(-1)

        Catch ex As Exception
            ' The error is shown to the user and the stack trace is logged; no exception reaches
            ' the caller.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
        End Try
    End Function

    ''' <summary>
    ''' 請求明細データテーブル作成
    ''' </summary>
    Private Function setSeikyum_grid(ByVal _dcmSeikyuid As Decimal, ByVal _intSeikyuSeq As Integer, ByVal row As DataGridViewRow _
                       , ByVal _CreateDate As DateTime, ByVal _strTimeout As String) As DataTable
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' The table is created outside the Try and returned after it, so the caller always gets a
        ' table. After an exception it may have its columns but no row.
        Dim pDt As New DataTable
        Try
            'ヘッダ領域
            makePtable(pDt)

            Dim pRow As DataRow
            ' Grid cells are read by position: cell 6 is the billing party, 0 the item, 1 the
            ' amount, 2 the tax type, 3 the rate, 4 the tax amount and 5 the payment type.
            ' Reordering the grid columns changes what is stored.
            pRow = pDt.NewRow
            pRow("SEIKYU_ID") = _dcmSeikyuid
            pRow("SEQ_NO") = _intSeikyuSeq
            pRow("SEIKYUSAKI_ID") = row.Cells(6).Value
            pRow("NYUKIN_ITEM") = row.Cells(0).Value
            ' The amount goes through com.FncConvZeno before it is stored.
            pRow("SEIKYU_GAKU") = com.FncConvZeno(row.Cells(1).Value)
            ' An empty (Nothing) tax type cell is stored as an empty string.
            pRow("TAX_KBN") = IIf(IsNothing(row.Cells(2).Value), "", row.Cells(2).Value)

            ' Nothing is checked in its own Case before ToString is called. IIf evaluates all of
            ' its arguments, so folding both checks into one IIf would call ToString on Nothing
            ' and throw.
            Select Case True
                Case IsNothing(row.Cells(3).Value) : pRow("TAX_RATE") = ""
                ' A rate that is blank or whitespace is also stored as an empty string.
                Case Else : pRow("TAX_RATE") = IIf(String.IsNullOrWhiteSpace(row.Cells(3).Value.ToString), "", row.Cells(3).Value)
            End Select
            Select Case True
                Case IsNothing(row.Cells(4).Value) : pRow("TAX_GAKU") = ""
                ' The tax amount follows the same rule: Nothing or whitespace becomes an empty
                ' string.
                Case Else : pRow("TAX_GAKU") = IIf(String.IsNullOrWhiteSpace(row.Cells(4).Value.ToString), "", row.Cells(4).Value)
            End Select

            pRow("NYUKIN_KBN") = IIf(IsNothing(row.Cells(5).Value), "", row.Cells(5).Value)

            ' A new detail row starts with nothing received, the sent flag off, no remark and DFG
            ' 0.
            pRow("NYUKIN_GAKU") = 0
            pRow("SOKIN_END_FLG") = 0
            pRow("BIKO") = String.Empty
            pRow("DFG") = 0

            ' Creation and update stamps use the same user and the same _CreateDate, so a new row
            ' shows identical create and update times.
            pRow("CREATEID") = sLoginInfo.LoginUserID
            pRow("CREATEDATE") = _CreateDate
            pRow("UPDATEID") = sLoginInfo.LoginUserID
            pRow("UPDATETIME") = _CreateDate
            ' The timeout string travels with the row in its own column.
            pRow("TIMEOUT") = _strTimeout

            pDt.Rows.Add(pRow)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
        End Try
        Return pDt
    End Function
    ''' <summary>
    ''' データテーブル定義
    ''' </summary>
    ''' <param name="pDt"></param>
    ''' <remarks></remarks>
    Private Sub makePtable(ByVal pDt As DataTable)

        ' Column names must match the keys used in setSeikyum_grid; an unknown name throws there
        ' and is caught. Columns added without a type hold strings, so numeric values are stored
        ' as text.
        pDt.Columns.Add("SEIKYU_ID")
        pDt.Columns.Add("SEQ_NO")
        pDt.Columns.Add("SEIKYUSAKI_ID")
        pDt.Columns.Add("NYUKIN_ITEM")
        pDt.Columns.Add("SEIKYU_GAKU")
        pDt.Columns.Add("TAX_KBN")
        pDt.Columns.Add("TAX_RATE")
        pDt.Columns.Add("TAX_GAKU")
        pDt.Columns.Add("NYUKIN_KBN")
        pDt.Columns.Add("NYUKIN_GAKU")
        pDt.Columns.Add("SOKIN_END_FLG")
        pDt.Columns.Add("BIKO")
        pDt.Columns.Add("DFG")
        pDt.Columns.Add("CREATEID")
        ' Only the two timestamp columns are typed as DateTime.
        pDt.Columns.Add("CREATEDATE", GetType(DateTime))
        pDt.Columns.Add("UPDATEID")
        pDt.Columns.Add("UPDATETIME", GetType(DateTime))
        pDt.Columns.Add("TIMEOUT")
    End Sub
    ''' <summary>
    ''' 契約　テーブル追加
    ''' </summary>
    ''' <param name="command"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function insKeiyaku(ByVal command As SqlClient.SqlCommand, ByVal _seq As Decimal, ByVal _kyseq As Integer _
                                , ByVal _CreateDate As DateTime, ByVal _strTimeout As String) As Boolean

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' Copies the contract row identified by KEIYAKU_ID and KY_SEQ into a new row with KY_SEQ +
        ' 1. KY_RENEW_SEQ and KEIYAKU_HIST_INFO_CNT are also raised by one, and all other columns
        ' are copied unchanged. For example, source KY_SEQ 3 with renewal count 1 yields KY_SEQ 4
        ' with renewal count 2.
        Try
            ' SQL生成
            Dim sql As New StringBuilder()
            ' The INSERT column list and the SELECT list are matched by position, so a column
            ' added to one list must be added at the same position in the other.
            sql.Append("INSERT INTO T_KEIYAKU ")
            sql.Append("(KEIYAKU_ID")
            sql.Append(",KY_SEQ")
            sql.Append(",KY_RENEW_SEQ")
            sql.Append(",KY_UPD_SEQ")
            sql.Append(",BUKKEN_ID")
            sql.Append(",ROOM_ID")
            sql.Append(",KYS_ID")
            sql.Append(",KEIYAKU_DATE")
            sql.Append(",KEIYAKU_KIKAN_From")
            sql.Append(",KEIYAKU_KIKAN_To")
            sql.Append(",KEIYAKU_CLASS_CD")
            sql.Append(",USAGE")
            sql.Append(",KEIYAKU_RENEW_FLG")
            sql.Append(",RENEW_NOTICE_YOTEI_DATE")
            sql.Append(",NOTICE_PRINT_DATE")
            sql.Append(",CANCEL_DAYS")
            sql.Append(",KEIYAKU_TANTO_ID")
            sql.Append(",SEIKYU_TANTO_ID")
            sql.Append(",HOSHO_GYS_ID")
            sql.Append(",HOSHO_DETAIL")
            sql.Append(",CUSTOMER_NO")
            sql.Append(",KYS_HOSHO_SEQ_NO1")
            sql.Append(",KYS_HOSHO_SEQ_NO2")
            sql.Append(",KEIYAKU_STATUS")
            sql.Append(",KEIYAKU_KAKUTEI_DATE")
            sql.Append(",RENT_NYUKIN_KBN")
            sql.Append(",NYUKIN_KOUZA1")
            sql.Append(",NYUKIN_KOUZA2")
            sql.Append(",MONTHLY_NYUKIN_KBN")
            sql.Append(",FURIKAE_START_MONTH")
            sql.Append(",NYUKIN_CUTOFF_MONTH_KBN")
            sql.Append(",NYUKIN_CUTOFF_DATE")
            sql.Append(",FURIKAE_FEE")
            sql.Append(",BIKO1")
            sql.Append(",BIKO2")
            sql.Append(",KEIYAKU_HIST_INFO_CNT")
            sql.Append(",DFG")
            sql.Append(",CREATEID")
            sql.Append(",CREATEDATE")
            sql.Append(",UPDATEID")
            sql.Append(",UPDATETIME")
            sql.Append(" ) ")
            sql.Append(" SELECT ")
            sql.Append(" KEIYAKU_ID")
            ' KY_SEQ + 1 must not already exist for this contract, or the insert would create a
            ' duplicate sequence.
            sql.Append(",KY_SEQ + 1 ")
            sql.Append(",KY_RENEW_SEQ + 1")
            sql.Append(",KY_UPD_SEQ")
            sql.Append(",BUKKEN_ID")
            sql.Append(",ROOM_ID")
            sql.Append(",KYS_ID")
            sql.Append(",KEIYAKU_DATE")
            sql.Append(",KEIYAKU_KIKAN_From")
            sql.Append(",KEIYAKU_KIKAN_To")
            sql.Append(",KEIYAKU_CLASS_CD")
            sql.Append(",USAGE")
            sql.Append(",KEIYAKU_RENEW_FLG")
            sql.Append(",RENEW_NOTICE_YOTEI_DATE")
            sql.Append(",NOTICE_PRINT_DATE")
            sql.Append(",CANCEL_DAYS")
            sql.Append(",KEIYAKU_TANTO_ID")
            sql.Append(",SEIKYU_TANTO_ID")
            sql.Append(",HOSHO_GYS_ID")
            sql.Append(",HOSHO_DETAIL")
            sql.Append(",CUSTOMER_NO")
            sql.Append(",KYS_HOSHO_SEQ_NO1")
            sql.Append(",KYS_HOSHO_SEQ_NO2")
            sql.Append(",KEIYAKU_STATUS")
            sql.Append(",KEIYAKU_KAKUTEI_DATE")
            sql.Append(",RENT_NYUKIN_KBN")
            sql.Append(",NYUKIN_KOUZA1")
            sql.Append(",NYUKIN_KOUZA2")
            sql.Append(",MONTHLY_NYUKIN_KBN")
            sql.Append(",FURIKAE_START_MONTH")
            sql.Append(",NYUKIN_CUTOFF_MONTH_KBN")
            sql.Append(",NYUKIN_CUTOFF_DATE")
            sql.Append(",FURIKAE_FEE")
            sql.Append(",BIKO1")
            sql.Append(",BIKO2")
            sql.Append(",KEIYAKU_HIST_INFO_CNT + 1")
            sql.Append(",DFG")
            sql.Append(",@CREATEID")
            sql.Append(",@CREATEDATE")
            sql.Append(",@UPDATEID")
            sql.Append(",@UPDATETIME")
            ' The source is read from the same table, so the SELECT runs before the new row
            ' exists. If no source row matches, no row is inserted.
            sql.Append(" FROM T_KEIYAKU ")
            sql.Append(" WHERE ")
            sql.Append(" KEIYAKU_ID = @KEIYAKU_ID ")
            sql.Append(" AND KY_SEQ = @KY_SEQ ")
            ' SQLパラメータ設定
            Dim param = CreateParamDataTable()
            ' Unlike the other copy methods, the key here comes from the arguments rather than
            ' from the form's text boxes. The Decimal _seq is sent as an Int parameter.
            AddParamDataTable(param, "@KEIYAKU_ID", SqlDbType.Int, _seq)
            AddParamDataTable(param, "@KY_SEQ", SqlDbType.SmallInt, _kyseq)
            AddParamDataTable(param, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(param, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
            AddParamDataTable(param, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(param, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)
            ' SQL実行
            If Not (ExecSqlCommand(command, sql.ToString(), param, _strTimeout)) Then
                ' The command text with its parameters is logged on both failure and success, so
                ' the exact SQL that ran can be traced.
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            ' The user sees the message and the method returns False, so the caller can stop its
            ' sequence.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' 契約履歴　テーブル追加
    ''' </summary>
    ''' <param name="command"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function insKeiyakuRireki(ByVal command As SqlClient.SqlCommand, ByVal _CreateDate As DateTime, ByVal _strTimeout As String) As Boolean

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            ' SQL生成
            Dim sql As New StringBuilder()
            ' Copies every history row of the current KEIYAKU_ID and KY_SEQ to KY_SEQ + 1,
            ' carrying the contract period and DFG unchanged and restamping the audit columns.
            sql.Append("INSERT INTO T_KEIYAKU_RIREKI ")
            sql.Append("(KEIYAKU_ID")
            sql.Append(",KY_SEQ")
            sql.Append(",KEIYAKU_KIKAN_FROM")
            sql.Append(",KEIYAKU_KIKAN_TO")
            sql.Append(",DFG")
            sql.Append(",CREATEID")
            sql.Append(",CREATEDATE")
            sql.Append(",UPDATEID")
            sql.Append(",UPDATETIME")
            sql.Append(" ) ")
            sql.Append(" SELECT ")
            sql.Append(" KEIYAKU_ID")
            sql.Append(",KY_SEQ + 1 ")
            sql.Append(",KEIYAKU_KIKAN_FROM")
            sql.Append(",KEIYAKU_KIKAN_TO")
            sql.Append(",DFG")
            sql.Append(",@CREATEID")
            sql.Append(",@CREATEDATE")
            sql.Append(",@UPDATEID")
            sql.Append(",@UPDATETIME")
            sql.Append(" FROM T_KEIYAKU_RIREKI ")
            sql.Append(" WHERE ")
            sql.Append(" KEIYAKU_ID = @KEIYAKU_ID ")
            sql.Append(" AND KY_SEQ = @KY_SEQ ")
            ' SQLパラメータ設定
            Dim param = CreateParamDataTable()
            ' The key is taken as text from txtKeiyaku_id and txtKy_seq and bound as Int and
            ' SmallInt parameters, so those boxes must hold numbers that still identify the source
            ' sequence when this runs.
            AddParamDataTable(param, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(param, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)
            AddParamDataTable(param, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(param, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
            AddParamDataTable(param, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(param, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)
            ' SQL実行
            If Not (ExecSqlCommand(command, sql.ToString(), param, _strTimeout)) Then
                ' As with the contract copy, False is returned with the SQL logged, leaving it to
                ' the caller to undo earlier writes.
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' 契約借主　テーブル追加
    ''' </summary>
    ''' <param name="command"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function insKeiyakuChinshaku(ByVal command As SqlClient.SqlCommand, ByVal _CreateDate As DateTime, ByVal _strTimeout As String) As Boolean

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            ' SQL生成
            Dim sql As New StringBuilder()
            ' Copies all tenant rows of the source sequence to KY_SEQ + 1. Each SEQ_NO and KYS_ID
            ' is kept, so a contract with several tenants gets the same tenants, one for one, in
            ' the new sequence.
            sql.Append("INSERT INTO T_KEIYAKU_TENANT ")
            sql.Append("(KEIYAKU_ID")
            sql.Append(",KY_SEQ")
            sql.Append(",SEQ_NO")
            sql.Append(",KYS_ID")
            sql.Append(",DFG")
            sql.Append(",CREATEID")
            sql.Append(",CREATEDATE")
            sql.Append(",UPDATEID")
            sql.Append(",UPDATETIME")
            sql.Append(" ) ")
            sql.Append(" SELECT ")
            sql.Append(" KEIYAKU_ID")
            ' The KY_SEQ + 1 here has to match the value produced by the contract and history
            ' copies for the new rows to line up.
            sql.Append(",KY_SEQ +1 ")
            sql.Append(",SEQ_NO")
            sql.Append(",KYS_ID")
            sql.Append(",DFG")
            sql.Append(",@CREATEID")
            sql.Append(",@CREATEDATE")
            sql.Append(",@UPDATEID")
            sql.Append(",@UPDATETIME")
            sql.Append(" FROM T_KEIYAKU_TENANT ")
            sql.Append(" WHERE ")
            sql.Append(" KEIYAKU_ID = @KEIYAKU_ID ")
            sql.Append(" AND KY_SEQ = @KY_SEQ ")
            ' SQLパラメータ設定
            Dim param = CreateParamDataTable()
            ' The key comes from the same text boxes as insKeiyakuRireki, so both copies read the
            ' same source sequence.
            AddParamDataTable(param, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(param, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)
            AddParamDataTable(param, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(param, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
            AddParamDataTable(param, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(param, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)
            ' SQL実行
            If Not (ExecSqlCommand(command, sql.ToString(), param, _strTimeout)) Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' 解約 insert
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function insKaiyaku(ByVal command As SqlClient.SqlCommand, ByVal _CreateDate As DateTime, ByVal _strTimeout As String) As Boolean
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            ' SQL生成
            Dim sql As New StringBuilder()
            ' A plain VALUES insert: every cancellation field comes from the form controls. KY_SEQ
            ' is the txtKy_seq value itself, not + 1, so the record carries the sequence the copy
            ' methods read from.
            sql.Append("INSERT INTO T_KEIYAKU_CANCEL ")
            sql.Append("(KEIYAKU_ID")
            sql.Append(",KY_SEQ")
            sql.Append(",BUKKEN_ID")
            sql.Append(",ROOM_ID")
            sql.Append(",KYS_ID")
            sql.Append(",CANCEL_RCPT_DATE")
            sql.Append(",CANCEL_RCPT_TANTO_ID")
            sql.Append(",CANCEL_DATE")
            sql.Append(",CANCEL_REASON")
            sql.Append(",SEISANGAK_FIX_DATE")
            sql.Append(",SEISAN_STATUS")
            sql.Append(",DFG")
            sql.Append(",CREATEID")
            sql.Append(",CREATEDATE")
            sql.Append(",UPDATEID")
            sql.Append(",UPDATETIME")
            sql.Append(" ) VALUES ")
            sql.Append(" (@KEIYAKU_ID")
            sql.Append(",@KY_SEQ")
            sql.Append(",@BUKKEN_ID")
            sql.Append(",@ROOM_ID")
            sql.Append(",@KYS_ID")
            sql.Append(",@CANCEL_RCPT_DATE")
            sql.Append(",@CANCEL_RCPT_TANTO_ID")
            sql.Append(",@CANCEL_DATE")
            sql.Append(",@CANCEL_REASON")
            sql.Append(",@SEISANGAK_FIX_DATE")
            sql.Append(",@SEISAN_STATUS")
            sql.Append(",@DFG")
            sql.Append(",@CREATEID")
            sql.Append(",@CREATEDATE")
            sql.Append(",@UPDATEID")
            sql.Append(",@UPDATETIME")
            sql.Append(" ) ")
            ' SQLパラメータ設定
            Dim param = CreateParamDataTable()
            ' The property, room and contract holder IDs are passed as text from their boxes and
            ' bound as Int parameters.
            AddParamDataTable(param, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(param, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)
            AddParamDataTable(param, "@BUKKEN_ID", SqlDbType.Int, txtBukken_id.Text)
            AddParamDataTable(param, "@ROOM_ID", SqlDbType.Int, txtRoom_id.Text)
            AddParamDataTable(param, "@KYS_ID", SqlDbType.Int, txtKys_id.Text)
            ' Each date picker value is formatted as yyyy/MM/dd before binding, which drops the
            ' time of day, so only the date is stored.
            AddParamDataTable(param, "@CANCEL_RCPT_DATE", SqlDbType.DateTime, Format(txtCancel_rcpt_date.Value, "yyyy/MM/dd"))
            AddParamDataTable(param, "@CANCEL_RCPT_TANTO_ID", SqlDbType.VarChar, txtCancel_rcpt_tanto_id.Text)

            AddParamDataTable(param, "@CANCEL_DATE", SqlDbType.DateTime, Format(txtCancel_date.Value, "yyyy/MM/dd"))
            AddParamDataTable(param, "@CANCEL_REASON", SqlDbType.VarChar, txtCancel_reason.Text)
            AddParamDataTable(param, "@SEISANGAK_FIX_DATE", SqlDbType.DateTime, Format(txtSeisangak_fix_date.Value, "yyyy/MM/dd"))
            AddParamDataTable(param, "@SEISAN_STATUS", SqlDbType.SmallInt, IIf(IsNothing(cmbSeisan_status.SelectedValue), "", cmbSeisan_status.SelectedValue))
            ' A new cancellation record is always inserted with DFG 0.
            AddParamDataTable(param, "@DFG", SqlDbType.SmallInt, 0)
            AddParamDataTable(param, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(param, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
            AddParamDataTable(param, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(param, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)
            ' SQL実行
            If Not (ExecSqlCommand(command, sql.ToString(), param, _strTimeout)) Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            ' The statement is logged after success as well as after failure.
            log.Info(mdlCommandTextWithParameters)

            Return True
        Catch ex As Exception
            ' Unlike the contract copy methods, this catch only logs; no message box is shown, and
            ' the caller sees just False.
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' 解約 update
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function updKaiyaku(ByVal command As SqlClient.SqlCommand, ByVal _CreateDate As DateTime, ByVal _strTimeout As String) As Boolean
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            ' SQL生成
            Dim sql As New StringBuilder()
            ' Rewrites the cancellation fields and the update stamp of the record keyed by
            ' KEIYAKU_ID and KY_SEQ. CREATEID and CREATEDATE are not in the SET list, so the
            ' original creation stamp survives.
            sql.Append("UPDATE T_KEIYAKU_CANCEL SET ")
            sql.Append(" CANCEL_RCPT_DATE = @CANCEL_RCPT_DATE")
            sql.Append(",CANCEL_RCPT_TANTO_ID= @CANCEL_RCPT_TANTO_ID")
            sql.Append(",CANCEL_DATE= @CANCEL_DATE")
            sql.Append(",CANCEL_REASON= @CANCEL_REASON")
            sql.Append(",SEISANGAK_FIX_DATE= @SEISANGAK_FIX_DATE")
            sql.Append(",SEISAN_STATUS= @SEISAN_STATUS")
            sql.Append(",UPDATEID = @UPDATEID")
            sql.Append(",UPDATETIME= @UPDATETIME")
            sql.Append(" WHERE ")
            sql.Append("  KEIYAKU_ID = @KEIYAKU_ID ")
            sql.Append("  AND KY_SEQ = @KY_SEQ ")

            ' SQLパラメータ設定
            Dim param = CreateParamDataTable()
            ' The key comes from the same text boxes as insKaiyaku, so this reaches the record
            ' that insKaiyaku wrote for the same form values.
            AddParamDataTable(param, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(param, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)
            ' Dates are cut to the day in the same way as in insKaiyaku, so the insert and the
            ' update store values in the same form.
            AddParamDataTable(param, "@CANCEL_RCPT_DATE", SqlDbType.DateTime, Format(txtCancel_rcpt_date.Value, "yyyy/MM/dd"))
            AddParamDataTable(param, "@CANCEL_RCPT_TANTO_ID", SqlDbType.VarChar, txtCancel_rcpt_tanto_id.Text)
            AddParamDataTable(param, "@CANCEL_DATE", SqlDbType.DateTime, Format(txtCancel_date.Value, "yyyy/MM/dd"))
            AddParamDataTable(param, "@CANCEL_REASON", SqlDbType.NVarChar, txtCancel_reason.Text)
            AddParamDataTable(param, "@SEISANGAK_FIX_DATE", SqlDbType.DateTime, Format(txtSeisangak_fix_date.Value, "yyyy/MM/dd"))
            AddParamDataTable(param, "@SEISAN_STATUS", SqlDbType.SmallInt, IIf(IsNothing(cmbSeisan_status.SelectedValue), "", cmbSeisan_status.SelectedValue))

            AddParamDataTable(param, "@DFG", SqlDbType.SmallInt, 0)
            AddParamDataTable(param, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(param, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)

            ' SQL実行
            If Not (ExecSqlCommand(command, sql.ToString(), param, _strTimeout)) Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            ' The executed SQL is logged whether or not the update succeeded.
            log.Info(mdlCommandTextWithParameters)

            Return True
        Catch ex As Exception
            ' As in insKaiyaku, failures are only logged, and False is the caller's only signal.
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function
End Class
