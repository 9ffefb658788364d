' Registers a new contract entered on this form as one SQL Server transaction. InsertSQL opens the
' connection, draws a new contract ID from a database sequence through getSeq, and then calls a
' chain of insert helpers: contract master, history, tenant, the billing-destination variants,
' remittance records, and one-time and cyclic billing. Each helper runs only if every earlier one
' returned True. All helpers share one SqlCommand whose Connection and Transaction are set once,
' so their statements commit or roll back together. insKeiyaku and insKeiyakuRireki build
' parameterized INSERTs from control values and report failure as False rather than throwing.
Imports log4net
Imports System.Text
Imports System.Reflection

Partial Public Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

#Region "登録処理"

    ''' <summary>
    ''' Returns 0 when every insert succeeded and the transaction was committed, and 9 on any
    ''' failure. The Finally block calls ConnectionClose on every path, including the early returns
    ''' inside the Using block.
    ''' </summary>
    Private Function InsertSQL() As Integer
        Dim _m As New CommonMsg
        Dim _com As New Common
        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim strTimeout As String
        ' The timestamp is taken once, before any insert, so every row written by this
        ' registration carries the same CREATEDATE and UPDATETIME.
        Dim _dtmdatetime As DateTime = _com.GetDateTime

        Try
            ' If the connection cannot be set up, no transaction has begun yet, so returning 9
            ' here leaves nothing to undo.
            If Not ConnectionSet() Then
                Return 9
            End If

            'コマンドタイムアウト取得
            strTimeout = GetDBCommandTimeOutSet()

            ' This single command object is handed to every helper below. Each helper reuses it
            ' with its own SQL text and parameters rather than creating a new command.
            Using command As New SqlClient.SqlCommand()
                'トランザクション作成
                Dim _tran = Con.BeginTransaction

                ' Binding the connection and the transaction once here is what puts every helper's
                ' statement in the same unit of work. ADO.NET refuses to execute a command on a
                ' connection with a pending local transaction unless the command's Transaction is
                ' set.
                command.Connection = Con 'コネクションオブジェクト設定
                command.Transaction = _tran    'トランザクションオブジェクト設定
                ' getSeq signals any failure by returning -1, so the sentinel is tested right
                ' after the call.
                Dim _seq As Decimal = -1D
                _seq = getSeq(command)

                '採番処理エラー
                If _seq = -1 Then
                    ' getSeq has already shown and logged its own message on an exception, so the
                    ' user can see two messages for one failure.
                    MessageBox.Show("採番取得エラー")
                    logger.Error("採番取得エラー")
                    Return 9
                End If


                '契約マスタに登録
                Dim _bSuccess As Boolean
                ' The three 1s are KY_SEQ, KY_RENEW_SEQ and KY_UPD_SEQ for a first registration.
                ' Every later helper receives the same _seq and a KY_SEQ of 1, so their rows point
                ' at this contract row.
                _bSuccess = insKeiyaku(command, _seq, 1, 1, 1, _dtmdatetime, strTimeout)
                ' Each following step is guarded by _bSuccess. The first helper that returns False
                ' skips all remaining inserts, and the flow falls through to the rollback.
                If _bSuccess = True Then
                    '契約履歴に登録
                    _bSuccess = insKeiyakuRireki(command, _seq, 1, _dtmdatetime, strTimeout)
                End If

                If _bSuccess = True Then
                    '賃借人テーブルに登録
                    _bSuccess = insKeiyakuChinshaku(command, _seq, 1, _dtmdatetime, strTimeout)
                End If

                ' The six billing-destination inserts take identical arguments and differ only in
                ' which destination they write. Their order matters only in that a failure stops
                ' the ones after it.
                If _bSuccess Then
                    '請求先(翌月)
                    _bSuccess = insKeiyakuSeikyu_Yokutsuki(command, _seq, 1, _dtmdatetime, strTimeout)
                End If
                If _bSuccess Then
                    '請求先(当月)
                    _bSuccess = insKeiyakuSeikyu_Tougetsu(command, _seq, 1, _dtmdatetime, strTimeout)
                End If
                If _bSuccess Then
                    '請求先(契約者)
                    _bSuccess = insKeiyakuSeikyu_Keiyakusha(command, _seq, 1, _dtmdatetime, strTimeout)
                End If
                If _bSuccess Then
                    '請求先(業者)
                    _bSuccess = insKeiyakuSeikyu_Gyosha(command, _seq, 1, _dtmdatetime, strTimeout)
                End If
                If _bSuccess Then
                    '請求先(次回)
                    _bSuccess = insKeiyakuSeikyu_Jikai(command, _seq, 1, _dtmdatetime, strTimeout)
                End If
                If _bSuccess Then
                    '請求先(次回毎月)
                    _bSuccess = insKeiyakuSeikyu_JikaiMaitsuki(command, _seq, 1, _dtmdatetime, strTimeout)

                End If

                ' The whole remittance block runs only when dtpKaishiDate has text. With a blank
                ' start date, no remittance rows are written and _bSuccess carries over unchanged
                ' to the billing steps.
                If _bSuccess AndAlso Not String.IsNullOrWhiteSpace(Me.dtpKaishiDate.Text) Then

                    '送金マスタに登録
                    _bSuccess = insSokin(command, _seq, 1, _dtmdatetime, strTimeout)

                    '送金先マスタに登録
                    If chkShitei_koza_sokin_kbn.Checked Then
                        ' When the checkbox is unchecked, no destination-account row is written,
                        ' and _bSuccess keeps the result of insSokin.
                        If _bSuccess Then
                            _bSuccess = insSokin_Sokinsaki(command, _seq, 1, _dtmdatetime, strTimeout)
                        End If

                    End If
                    If _bSuccess Then
                        ' The same routine is called three times, once per grid (dgvMaitsuki,
                        ' dgvKeiyaku, dgvKoshin). The grid passed in decides which rows are
                        ' written.
                        _bSuccess = insSokin_Maitsuki(command, _seq, 1, _dtmdatetime, strTimeout, Me.dgvMaitsuki)
                    End If

                    If _bSuccess Then
                        _bSuccess = insSokin_Maitsuki(command, _seq, 1, _dtmdatetime, strTimeout, Me.dgvKeiyaku)
                    End If
                    If _bSuccess Then
                        _bSuccess = insSokin_Maitsuki(command, _seq, 1, _dtmdatetime, strTimeout, Me.dgvKoshin)
                    End If


                    If _bSuccess Then
                        ' The three deduction grids go through one routine. The trailing 1, 2 and
                        ' 3 tell the calls apart, in the same grid order as the three calls above.
                        _bSuccess = insSokin_Maitsuki_Koujo(command, _seq, 1, _dtmdatetime, strTimeout, Me.dgvMaitsuki_koujo, 1)
                    End If
                    If _bSuccess Then
                        _bSuccess = insSokin_Maitsuki_Koujo(command, _seq, 1, _dtmdatetime, strTimeout, Me.dgvKeiyaku_koujo, 2)
                    End If
                    If _bSuccess Then
                        _bSuccess = insSokin_Maitsuki_Koujo(command, _seq, 1, _dtmdatetime, strTimeout, Me.dgvKoshin_koujo, 3)
                    End If

                End If


                ' The one-time billing step runs whether or not the remittance block ran, as long
                ' as nothing earlier failed.
                If _bSuccess Then
                    '契約請求マスタ（一回限り）に登録
                    _bSuccess = makeSeikyu_Once(command, _seq, 1, _dtmdatetime, strTimeout)
                End If

                If _bSuccess Then
                    ' The cyclic billing start is the first day of the month after the contract
                    ' start. The start date is truncated to day 1 and then one month is added, so
                    ' a contract starting on the 15th of month M yields the 1st of month M+1.
                    Dim KeiyakuDate As Date = Date.Parse(Format(txtKeiyaku_kikan_from.Value, "yyyy/MM/01")).AddMonths(+1)

                    ' The end bound is passed as text for the first day of the contract's end
                    ' month, not as the exact end date.
                    _bSuccess = makeSeikyu_Cycle(command, _seq, 1, _dtmdatetime, strTimeout, KeiyakuDate, Format(txtKeiyaku_kikan_to.Value, "yyyy/MM/01"))

                End If

                ' Commit happens only when every executed step reported success; any False leads
                ' to Rollback and a return of 9.
                If _bSuccess Then
                    _tran.Commit()
                    Return 0
                Else
                    _tran.Rollback()
                    Return 9
                End If

            End Using

        Catch ex As Exception
            ' Exceptions thrown anywhere in the steps above end up here. The user sees the
            ' message, the stack trace is logged, and 9 is returned; the Using block disposes the
            ' command on the way out.
            MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace)
            Return 9
        Finally
            ConnectionClose()
        End Try

    End Function

#End Region


#Region "契約システム管理番号取得"
    ''' <summary>
    ''' Fetches the next value of sequence seq_keiyaku through the caller's command, inside its
    ''' transaction, and returns it as a Decimal. It returns -1 when the query does not yield
    ''' exactly one row or when it throws. A SQL Server sequence value is consumed even if the
    ''' transaction later rolls back, so contract IDs can have gaps.
    ''' </summary>
    Private Function getSeq(command As SqlClient.SqlCommand) As Decimal

        Dim strSQL As New StringBuilder
        Dim _seq As Decimal = -1D
        Dim data As DataTable


        Try

            ' The query has no parameters, so an empty parameter table is passed to satisfy
            ' GetDataTable's signature.
            Dim paramData As DataTable = CreateParamDataTable()

            strSQL.Append("SELECT NEXT VALUE FOR seq_keiyaku AS SEQ")

            data = GetDataTable(command, strSQL.ToString(), paramData)

            ' Any row count other than exactly one is treated as failure, and the -1 sentinel is
            ' returned.
            If (data.Rows.Count <> 1) Then
                Return _seq
            Else
                ' The SEQ cell is parsed into a Decimal through its text form.
                Return (Decimal.Parse(data.Rows(0)("SEQ")))
            End If

        Catch ex As Exception
            ' Errors are shown and logged here and reported to the caller only as the -1 sentinel.
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return _seq
        Finally
            data = Nothing
        End Try

    End Function
#End Region

#Region "契約マスタ登録処理"
    ''' <summary>
    ''' Writes the contract master row. Fixed sequence numbers and the shared timestamp come from
    ''' the caller; every other column is read from the form's controls. Returns False when
    ''' ExecSqlCommand reports failure or when anything throws. In both the success and failure
    ''' paths, the command text with its parameters is logged at Info level.
    ''' </summary>
    Private Function insKeiyaku(
        ByVal command As SqlClient.SqlCommand,
        ByVal _seq As Decimal,
        ByVal _kyseq As Integer,
        ByVal _ky_renew_seq As Integer,
        ByVal _ky_upd_seq As Integer,
        ByVal _CreateDate As DateTime,
        ByVal _strTimeout As String _
        ) As Boolean

        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Try
            Dim strSQL As New StringBuilder

            ' The column list and the VALUES placeholder list are kept in the same order. Adding a
            ' column means adding it to both lists and adding a matching AddParamDataTable call.
            strSQL.Append("INSERT INTO T_KEIYAKU ")
            strSQL.Append("(KEIYAKU_ID")
            strSQL.Append(",KY_SEQ") '契約シーケンス※画面制御要
            strSQL.Append(",KY_RENEW_SEQ") '更新契約シーケンス
            strSQL.Append(",KY_UPD_SEQ") '修正登録シーケンス※画面制御要
            strSQL.Append(",BUKKEN_ID") '物件ID
            strSQL.Append(",ROOM_ID") '部屋ID
            strSQL.Append(",KYS_ID") '契約者ID
            strSQL.Append(",KEIYAKU_DATE") '契約日付
            strSQL.Append(",KEIYAKU_KIKAN_From") '契約期間
            strSQL.Append(",KEIYAKU_KIKAN_To") '契約期間
            strSQL.Append(",KEIYAKU_CLASS_CD") '契約種別区分
            strSQL.Append(",USAGE") '用途
            strSQL.Append(",KEIYAKU_RENEW_FLG") '契約更新有無区分
            strSQL.Append(",RENEW_NOTICE_YOTEI_DATE") '更新通知予定日
            strSQL.Append(",NOTICE_PRINT_DATE") '通知書発行日
            strSQL.Append(",CANCEL_DAYS") '解約日数
            strSQL.Append(",KEIYAKU_TANTO_ID") '契約担当者ID
            strSQL.Append(",SEIKYU_TANTO_ID") '請求担当者ID
            strSQL.Append(",HOSHO_GYS_ID") '保証会社コード
            strSQL.Append(",HOSHO_DETAIL") '保証内容
            strSQL.Append(",CUSTOMER_NO") '契約者管理番号
            strSQL.Append(",KYS_HOSHO_SEQ_NO1") '連帯保証人シーケンスNo.1
            strSQL.Append(",KYS_HOSHO_SEQ_NO2") '連帯保証人シーケンスNo.2
            strSQL.Append(",KEIYAKU_STATUS") '契約状況
            strSQL.Append(",KEIYAKU_KAKUTEI_DATE") '契約確定日
            strSQL.Append(",RENT_NYUKIN_KBN") '賃料入金区分
            strSQL.Append(",NYUKIN_KOUZA1") '入金口座１
            strSQL.Append(",NYUKIN_KOUZA2") '入金口座２
            strSQL.Append(",MONTHLY_NYUKIN_KBN") '月額入金設定　初回入金額区分
            strSQL.Append(",FURIKAE_START_MONTH") '振替スタート月
            strSQL.Append(",NYUKIN_CUTOFF_MONTH_KBN") '入金期日_集中管理年月区分
            strSQL.Append(",NYUKIN_CUTOFF_DATE") '入金期日_集中管理日
            strSQL.Append(",FURIKAE_FEE") '振替手数料
            strSQL.Append(",BIKO1") '備考1
            strSQL.Append(",BIKO2") '備考2
            strSQL.Append(",KEIYAKU_HIST_INFO_CNT") '契約履歴情報数
            strSQL.Append(",DFG")
            strSQL.Append(",CREATEID")
            strSQL.Append(",CREATEDATE")
            strSQL.Append(",UPDATEID")
            strSQL.Append(",UPDATETIME")
            strSQL.Append(" ) VALUES ")
            strSQL.Append(" (@KEIYAKU_ID")
            strSQL.Append(",@KY_SEQ") '契約シーケンス※画面制御要
            strSQL.Append(",@KY_RENEW_SEQ") '更新契約シーケンス
            strSQL.Append(",@KY_UPD_SEQ") '修正登録シーケンス※画面制御要
            strSQL.Append(",@BUKKEN_ID") '物件ID
            strSQL.Append(",@ROOM_ID") '部屋ID
            strSQL.Append(",@KYS_ID") '契約者ID
            strSQL.Append(",@KEIYAKU_DATE") '契約日付
            strSQL.Append(",@KEIYAKU_KIKAN_From") '契約期間
            strSQL.Append(",@KEIYAKU_KIKAN_To") '契約期間
            strSQL.Append(",@KEIYAKU_CLASS_CD") '契約種別区分
            strSQL.Append(",@USAGE") '用途
            strSQL.Append(",@KEIYAKU_RENEW_FLG") '契約更新有無区分
            strSQL.Append(",@RENEW_NOTICE_YOTEI_DATE") '更新通知予定日
            strSQL.Append(",@NOTICE_PRINT_DATE") '通知書発行日
            strSQL.Append(",@CANCEL_DAYS") '解約日数
            strSQL.Append(",@KEIYAKU_TANTO_ID") '契約担当者ID
            strSQL.Append(",@SEIKYU_TANTO_ID") '請求担当者ID
            strSQL.Append(",@HOSHO_GYS_ID") '保証会社コード
            strSQL.Append(",@HOSHO_DETAIL") '保証内容
            strSQL.Append(",@CUSTOMER_NO") '契約者管理番号
            strSQL.Append(",@KYS_HOSHO_SEQ_NO1") '連帯保証人シーケンスNo.1
            strSQL.Append(",@KYS_HOSHO_SEQ_NO2") '連帯保証人シーケンスNo.2
            strSQL.Append(",@KEIYAKU_STATUS") '契約状況
            strSQL.Append(",@KEIYAKU_KAKUTEI_DATE") '契約確定日
            strSQL.Append(",@RENT_NYUKIN_KBN") '賃料入金区分
            strSQL.Append(",@NYUKIN_KOUZA1") '入金口座１
            strSQL.Append(",@NYUKIN_KOUZA2") '入金口座２
            strSQL.Append(",@MONTHLY_NYUKIN_KBN") '月額入金設定　初回入金額区分
            strSQL.Append(",@FURIKAE_START_MONTH") '振替スタート月
            strSQL.Append(",@NYUKIN_CUTOFF_MONTH_KBN") '入金期日_集中管理年月区分
            strSQL.Append(",@NYUKIN_CUTOFF_DATE") '入金期日_集中管理日
            strSQL.Append(",@FURIKAE_FEE") '振替手数料
            strSQL.Append(",@BIKO1") '備考1
            strSQL.Append(",@BIKO2") '備考2
            strSQL.Append(",@KEIYAKU_HIST_INFO_CNT") '契約履歴情報数
            strSQL.Append(",@DFG")
            strSQL.Append(",@CREATEID")
            strSQL.Append(",@CREATEDATE")
            strSQL.Append(",@UPDATEID")
            strSQL.Append(",@UPDATETIME")
            strSQL.Append(" ) ")

            Dim paramData As DataTable = CreateParamDataTable()

            'パラメータ設定
            AddParamDataTable(paramData, "@KEIYAKU_ID", SqlDbType.Int, _seq)
            ' _kyseq is also written to KEIYAKU_HIST_INFO_CNT further down, so a first
            ' registration records a history count of 1. That matches the single row
            ' insKeiyakuRireki writes.
            AddParamDataTable(paramData, "@KY_SEQ", SqlDbType.SmallInt, _kyseq)
            AddParamDataTable(paramData, "@KY_RENEW_SEQ", SqlDbType.Int, _ky_renew_seq)
            AddParamDataTable(paramData, "@KY_UPD_SEQ", SqlDbType.Int, _ky_upd_seq)
            AddParamDataTable(paramData, "@BUKKEN_ID", SqlDbType.Int, txtBukken_id.Text)
            AddParamDataTable(paramData, "@ROOM_ID", SqlDbType.Int, txtRoom_id.Text)
            AddParamDataTable(paramData, "@KYS_ID", SqlDbType.Int, txtKys_id.Text)
            ' Dates are formatted to yyyy/MM/dd text, which drops any time-of-day part from the
            ' picker value.
            AddParamDataTable(paramData, "@KEIYAKU_DATE", SqlDbType.DateTime, Format(txtKeiyaku_date.Value, "yyyy/MM/dd"))
            AddParamDataTable(paramData, "@KEIYAKU_KIKAN_From", SqlDbType.DateTime, Format(txtKeiyaku_kikan_from.Value, "yyyy/MM/dd"))
            AddParamDataTable(paramData, "@KEIYAKU_KIKAN_To", SqlDbType.DateTime, Format(txtKeiyaku_kikan_to.Value, "yyyy/MM/dd"))
            ' When the combo has no selection, an empty string is passed in place of a value. The
            ' same pattern is used for the other combos and the optional date pickers below.
            AddParamDataTable(paramData, "@KEIYAKU_CLASS_CD", SqlDbType.SmallInt, IIf(IsNothing(cmbKeiyaku_class_cd.SelectedValue), "", cmbKeiyaku_class_cd.SelectedValue))
            AddParamDataTable(paramData, "@USAGE", SqlDbType.VarChar, txtUsage.Text)
            AddParamDataTable(paramData, "@KEIYAKU_RENEW_FLG", SqlDbType.SmallInt, IIf(IsNothing(cmbKeiyaku_renew_flg.SelectedValue), "", cmbKeiyaku_renew_flg.SelectedValue))
            AddParamDataTable(paramData, "@RENEW_NOTICE_YOTEI_DATE", SqlDbType.DateTime, IIf(IsNothing(txtRenew_notice_yotei_date.Value), "", Format(txtRenew_notice_yotei_date.Value, "yyyy/MM/dd")))
            AddParamDataTable(paramData, "@NOTICE_PRINT_DATE", SqlDbType.DateTime, IIf(IsNothing(txtNotice_print_date.Value), "", Format(txtNotice_print_date.Value, "yyyy/MM/dd")))
            AddParamDataTable(paramData, "@CANCEL_DAYS", SqlDbType.SmallInt, txtCancel_days.Text)
            AddParamDataTable(paramData, "@KEIYAKU_TANTO_ID", SqlDbType.VarChar, txtKeiyaku_tanto_id.Text)
            AddParamDataTable(paramData, "@SEIKYU_TANTO_ID", SqlDbType.VarChar, txtSeikyu_tanto_id.Text)
            AddParamDataTable(paramData, "@HOSHO_GYS_ID", SqlDbType.Int, txtHosho_gys_id.Text)
            AddParamDataTable(paramData, "@HOSHO_DETAIL", SqlDbType.VarChar, txtHosho_detail.Text)
            AddParamDataTable(paramData, "@CUSTOMER_NO", SqlDbType.VarChar, txtCustomer_no.Text)
            ' Here the test is on the text of SelectedValue rather than on Nothing, so a selected
            ' item whose value is blank also produces an empty string.
            AddParamDataTable(paramData, "@KYS_HOSHO_SEQ_NO1", SqlDbType.Int, IIf(String.IsNullOrWhiteSpace(cmbKys_hosho_seq_no1.SelectedValue.ToString), "", cmbKys_hosho_seq_no1.SelectedValue))
            AddParamDataTable(paramData, "@KYS_HOSHO_SEQ_NO2", SqlDbType.Int, IIf(String.IsNullOrWhiteSpace(cmbKys_hosho_seq_no2.SelectedValue.ToString), "", cmbKys_hosho_seq_no2.SelectedValue))
            AddParamDataTable(paramData, "@KEIYAKU_STATUS", SqlDbType.SmallInt, IIf(IsNothing(cmbKeiyaku_status.SelectedValue), "", cmbKeiyaku_status.SelectedValue))
            AddParamDataTable(paramData, "@KEIYAKU_KAKUTEI_DATE", SqlDbType.DateTime, IIf(IsNothing(txtKeiyaku_kakutei_date.Value), "", Format(txtKeiyaku_kakutei_date.Value, "yyyy/MM/dd")))
            ' The radio button maps directly to the code: 0 when optKyoyu is checked, 1 otherwise.
            AddParamDataTable(paramData, "@RENT_NYUKIN_KBN", SqlDbType.SmallInt, IIf(optKyoyu.Checked, 0, 1))
            AddParamDataTable(paramData, "@NYUKIN_KOUZA1", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(cmbNyukin_kouza1.SelectedValue.ToString), "", cmbNyukin_kouza1.SelectedValue))
            AddParamDataTable(paramData, "@NYUKIN_KOUZA2", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(cmbNyukin_kouza2.SelectedValue.ToString), "", cmbNyukin_kouza2.SelectedValue))
            AddParamDataTable(paramData, "@MONTHLY_NYUKIN_KBN", SqlDbType.SmallInt, IIf(IsNothing(cmbMonthly_nyukin_kbn.SelectedValue), "", cmbMonthly_nyukin_kbn.SelectedValue))
            ' Whatever day is picked, the transfer start month is stored as the first day of that
            ' month.
            AddParamDataTable(paramData, "@FURIKAE_START_MONTH", SqlDbType.DateTime, IIf(IsNothing(txtFurikae_start_month.Value), "", Format(txtFurikae_start_month.Value, "yyyy/MM/01")))
            ' These three columns always receive an empty string, whatever is on the form.
            AddParamDataTable(paramData, "@NYUKIN_CUTOFF_MONTH_KBN", SqlDbType.Decimal, "")
            AddParamDataTable(paramData, "@NYUKIN_CUTOFF_DATE", SqlDbType.Decimal, "")
            AddParamDataTable(paramData, "@FURIKAE_FEE", SqlDbType.Decimal, "")
            AddParamDataTable(paramData, "@BIKO1", SqlDbType.VarChar, txtBiko1.Text)
            AddParamDataTable(paramData, "@BIKO2", SqlDbType.VarChar, txtBiko2.Text)
            AddParamDataTable(paramData, "@KEIYAKU_HIST_INFO_CNT", SqlDbType.SmallInt, _kyseq)
            ' DFG is always 0 on insert.
            AddParamDataTable(paramData, "@DFG", SqlDbType.SmallInt, 0)
            ' On a new row, creator and updater are both the logged-in user, and both timestamps
            ' are the shared _CreateDate.
            AddParamDataTable(paramData, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(paramData, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
            AddParamDataTable(paramData, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(paramData, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)

            'Insert実行
            If Not ExecSqlCommand(command, strSQL.ToString(), paramData, _strTimeout) Then
                ' The statement is logged with its parameters before returning False, the same way
                ' as on success, so a failed insert can be reproduced from the log.
                logger.Info(mdlCommandTextWithParameters)
                Return False
            End If

            logger.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            ' Exceptions while building the parameters or executing the statement return False,
            ' which makes InsertSQL roll back the whole registration.
            MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function

#End Region
    ''' <summary>
    ''' Writes one history row keyed by the same KEIYAKU_ID and KY_SEQ as the master row, carrying
    ''' the same contract period, with the same logging and error handling as insKeiyaku.
    ''' </summary>
    Private Function insKeiyakuRireki(
    ByVal command As SqlClient.SqlCommand,
    ByVal _seq As Decimal,
    ByVal _kyseq As Integer,
    ByVal _CreateDate As DateTime,
    ByVal _strTimeout As String _
    ) As Boolean

        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Try
            Dim strSQL As New StringBuilder

            strSQL.Append("INSERT INTO T_KEIYAKU_RIREKI ")
            strSQL.Append("(KEIYAKU_ID")
            strSQL.Append(",KY_SEQ") '契約シーケンス※画面制御要
            strSQL.Append(",KEIYAKU_KIKAN_FROM") '契約期間
            strSQL.Append(",KEIYAKU_KIKAN_TO") '契約期間
            strSQL.Append(",DFG")
            strSQL.Append(",CREATEID")
            strSQL.Append(",CREATEDATE")
            strSQL.Append(",UPDATEID")
            strSQL.Append(",UPDATETIME")
            strSQL.Append(" ) VALUES ")
            strSQL.Append(" (@KEIYAKU_ID")
            strSQL.Append(",@KY_SEQ") '契約シーケンス※画面制御要
            strSQL.Append(",@KEIYAKU_KIKAN_FROM") '契約期間
            strSQL.Append(",@KEIYAKU_KIKAN_TO") '契約期間
            strSQL.Append(",@DFG")
            strSQL.Append(",@CREATEID")
            strSQL.Append(",@CREATEDATE")
            strSQL.Append(",@UPDATEID")
            strSQL.Append(",@UPDATETIME")
            strSQL.Append(" ) ")

            Dim paramData As DataTable = CreateParamDataTable()

            'パラメータ設定
            AddParamDataTable(paramData, "@KEIYAKU_ID", SqlDbType.Int, _seq)
            AddParamDataTable(paramData, "@KY_SEQ", SqlDbType.SmallInt, _kyseq)
            ' The period dates are formatted exactly as in insKeiyaku, so the history row and the
            ' master row hold identical period values.
            AddParamDataTable(paramData, "@KEIYAKU_KIKAN_FROM", SqlDbType.DateTime, Format(txtKeiyaku_kikan_from.Value, "yyyy/MM/dd"))
            AddParamDataTable(paramData, "@KEIYAKU_KIKAN_TO", SqlDbType.DateTime, Format(txtKeiyaku_kikan_to.Value, "yyyy/MM/dd"))
            AddParamDataTable(paramData, "@DFG", SqlDbType.SmallInt, 0)
            AddParamDataTable(paramData, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(paramData, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
            AddParamDataTable(paramData, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(paramData, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)

            'Insert実行
            If Not ExecSqlCommand(command, strSQL.ToString(), paramData, _strTimeout) Then
                ' Logging the statement before returning False matches insKeiyaku and records what
                ' failed inside the transaction.
                logger.Info(mdlCommandTextWithParameters)
                Return False
            End If

            logger.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            ' An exception here returns False, which stops the rest of the chain in InsertSQL and
            ' leads to its rollback.
            MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function
End Class
