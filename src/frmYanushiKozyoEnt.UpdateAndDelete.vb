' Saves the owner deduction shown on the form and can also logically delete it, using one SQL
' transaction per save or delete. UpdateSQL and DeleteSQL open the connection, start a transaction
' and call LockOwnerKoujo first. That call row-locks the record and checks that nobody changed it
' since the form held it; only then do UpdOwnerKoujo, InsOwnerKoujo or DelOwnerKoujo write. All
' these steps share one SqlCommand bound to the transaction, and the writers build their
' parameters through AddParamDataTable_OwnerKoujo, which reads the form controls directly. The
' caller commits only when every step returned True. Two Validating handlers check the deduction
' target and property number against master data.
Imports System.Data.SqlClient
Imports System.Text
Imports log4net
Imports REMS.Common
Imports REMS.CommonMdl


Partial Public Class frmYanushiKozyoEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 家主控除のパラメータデータテーブル作成
    ''' </summary>
    ''' <param name="dt">データテーブル</param>
    ''' <param name="createDate">システム日付</param>
    ''' <param name="_seq">家主控除ID</param>
    ''' <returns>True：正常、False：異常</returns>
    Private Function AddParamDataTable_OwnerKoujo(ByRef dt As DataTable, createDate As DateTime, _seq As Integer) As Boolean
        ' The Catch only rethrows, so this either returns True or lets a parse or conversion
        ' failure propagate to UpdOwnerKoujo or InsOwnerKoujo, whose Catch shows E0028 and returns
        ' False.
        Try
            ' _seq is the row key: _koujoID when the existing row is updated, or a newly numbered
            ' ID for each split installment.
            AddParamDataTable(dt, "@OWNER_KOUJO_ID", SqlDbType.Int, _seq)
            ' The deduction category is fixed at 200 for every row written from this form.
            AddParamDataTable(dt, "@KOUJO_KBN", SqlDbType.SmallInt, 200)
            AddParamDataTable(dt, "@KOUJOSAKI_ID", SqlDbType.Int, txtKOUJOSAKI_ID.Text)
            ' The entered date is parsed and re-formatted to yyyy/MM/dd, dropping any time part;
            ' text that is not a date throws here.
            AddParamDataTable(dt, "@KOUJO_DATE", SqlDbType.DateTime, Format(DateTime.Parse(txtKOUJO_DATE.Text), "yyyy/MM/dd"))
            ' A blank selection is sent as an empty string, and AddParamDataTable decides how that
            ' is stored; SelectedValue must not be Nothing, since ToString is called on it.
            AddParamDataTable(dt, "@KOUJO_ITEM", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(cmbKoujo.SelectedValue.ToString()), "", cmbKoujo.SelectedValue))
            ' With the split box checked, the stored amount is one installment (a blank counts as
            ' 0); otherwise it is the full amount. IIf evaluates both branches, so txtKOUJO_GAKU
            ' must parse even when split is checked. Example: 10000 split at 3333 stores 3333 on
            ' this row.
            AddParamDataTable(dt, "@KOUJO_GAKU", SqlDbType.Decimal, IIf(chkBUNKATSU_FLG.Checked, Decimal.Parse(IIf(String.IsNullOrWhiteSpace(txtBUNKATSU_GAKU.Text), 0, txtBUNKATSU_GAKU.Text)), Decimal.Parse(txtKOUJO_GAKU.Text)))
            AddParamDataTable(dt, "@TAX_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(cmbTaxKbn.SelectedValue.ToString()), "", cmbTaxKbn.SelectedValue))
            ' A tax rate is sent only for tax category 2, the tax-inclusive case; every other
            ' category sends an empty value.
            If Not cmbTaxKbn.SelectedValue.ToString().Equals((2).ToString()) Then
                AddParamDataTable(dt, "@TAX_RATE", SqlDbType.Decimal, "")
            Else
                AddParamDataTable(dt, "@TAX_RATE", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(cmbTaxRate.SelectedValue.ToString()), "", cmbTaxRate.SelectedValue))
            End If
            ' Categories 2 and 3 carry a tax amount, and any other value is treated as non-taxable
            ' with an empty tax amount.
            Select Case cmbTaxKbn.SelectedValue.ToString()
                Case 2, 3
                    '内税 or 外税時
                    If chkBUNKATSU_FLG.Checked AndAlso cmbTaxKbn.SelectedValue.ToString().Equals((2).ToString()) Then
                        ' Tax-inclusive split: tax follows the one installment stored on this row.
                        AddParamDataTable(dt, "@TAX_GAKU", SqlDbType.Decimal, CalcTax(Decimal.Parse(IIf(String.IsNullOrWhiteSpace(txtBUNKATSU_GAKU.Text), 0, txtBUNKATSU_GAKU.Text)), Integer.Parse(cmbTaxRate.SelectedValue)))
                    Else
                        ' A tax-exclusive row, or an unsplit one, uses the tax typed on the form
                        ' as it is, so txtTAX_GAKU must hold a number.
                        AddParamDataTable(dt, "@TAX_GAKU", SqlDbType.Decimal, Decimal.Parse(txtTAX_GAKU.Text))
                    End If
                Case Else
                    '非課税時
                    AddParamDataTable(dt, "@TAX_GAKU", SqlDbType.Decimal, "")
            End Select
            ' The received amount starts at 0 on every row written here.
            AddParamDataTable(dt, "@NYUKIN_GAKU", SqlDbType.Decimal, 0D)
            AddParamDataTable(dt, "@BUKKEN_ID", SqlDbType.Int, txtBUKKEN_ID.Text)
            AddParamDataTable(dt, "@ROOM_ID", SqlDbType.Int, txtROOM_ID.Text)
            ' The contract ID and contract sequence come from form fields set outside this file; a
            ' blank becomes an empty value.
            AddParamDataTable(dt, "@KEIYAKU_ID", SqlDbType.Int, IIf(String.IsNullOrWhiteSpace(_keiyakuID), "", _keiyakuID))
            AddParamDataTable(dt, "@KY_SEQ", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(_kySeq), "", _kySeq))
            AddParamDataTable(dt, "@SOKINSAKI_KOUZA_SEQ", SqlDbType.SmallInt, txtSOKINSAKI_KOUZA_SEQ.Text)
            AddParamDataTable(dt, "@BIKO", SqlDbType.NVarChar, txtBiko.Text)
            ' The split columns are always zeroed, so every row, including each installment, is
            ' stored as a standalone deduction with its own amount. No row records the split count
            ' or the remainder.
            AddParamDataTable(dt, "@BUNKATSU_FLG", SqlDbType.SmallInt, 0)
            AddParamDataTable(dt, "@BUNKATSU_GAKU", SqlDbType.Decimal, 0D)
            AddParamDataTable(dt, "@BUNKATSU_NUM", SqlDbType.SmallInt, 0)
            AddParamDataTable(dt, "@BUNKATSU_ZAN_GAKU", SqlDbType.Decimal, 0D)
            ' createDate is the single system date taken at the start of UpdateSQL, so the updated
            ' row and all inserted installments share one timestamp.
            AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' 家主控除情報を更新する
    ''' </summary>
    ''' <returns>0:正常 9:その他エラー</returns>
    Private Function UpdateSQL() As Integer
        Dim log4net As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim co As New Common
        Dim sysDate As System.DateTime = co.GetDateTime                     'システム日付取得
        Dim strTimeout As String

        '1.DB接続済？
        If Not ConnectionSet(Nothing) Then

            ' Nothing has been started yet at this point, so there is no transaction to roll back.
            Return 9
        End If

        '2.各種df設定
        strTimeout = GetDBCommandTimeOutSet()

        ' The lock, the update and every installment insert run on this one transaction, so they
        ' commit or roll back together.
        Dim trn As SqlTransaction = Con.BeginTransaction()

        Try
            Using command As New SqlCommand()
                command.Connection = Con
                command.Transaction = trn
                ' This must run first: it holds the row lock for the life of the transaction and
                ' rejects the save if the stored UPDATETIME no longer matches.
                Dim bRtn As Boolean = LockOwnerKoujo(command) '排他
                If bRtn Then '明細ロック OK
                    bRtn = UpdOwnerKoujo(command, sysDate, strTimeout)
                End If

                ' When splitting, the existing row (already rewritten with one installment amount)
                ' becomes the first installment, and N-1 new rows are inserted for the rest.
                If chkBUNKATSU_FLG.Checked Then
                    ' The remainder starts as the full amount and drops by one installment per
                    ' pass, so InsOwnerKoujo can give the last row what is left. Example: 10000 in
                    ' 3 at 3333 gives rows of 3333, 3333 and 10000 - 2×3333 = 3334.
                    Me._bunkatsuZangaku = CType(txtKOUJO_GAKU.Text, Decimal)
                    ' With a count of 1 no rows are inserted; i also serves as the month offset
                    ' and the last-row test in InsOwnerKoujo.
                    For i As Integer = 1 To (CType(txtBUNKATSU_NUM.Text, Double) - 1)
                        Dim seq As Decimal = -1D
                        ' Each installment gets a new key through the same transactional command;
                        ' -1 signals that numbering failed.
                        seq = GetSeq(command)
                        If seq = -1 Then
                            MessageBox.Show("採番取得エラー")
                            log4net.Error("採番取得エラー")
                            Return 9
                        End If

                        ' Once a step fails, later inserts are skipped but the loop keeps running,
                        ' so bRtn stays False through to the rollback.
                        If bRtn Then '明細ロック OK
                            bRtn = InsOwnerKoujo(command, sysDate, strTimeout, seq, i)
                        End If
                        ' The subtraction runs after the insert, so during pass i the remainder
                        ' equals the total minus i-1 installments.
                        _bunkatsuZangaku -= Decimal.Parse(txtBUNKATSU_GAKU.Text)
                    Next
                End If
                ' The commit happens only when the lock, the update and every insert succeeded.
                If bRtn Then
                    trn.Commit()

                    'エラーなしの場合エラーフラグにFalseを設定
                    _flgDirty = False
                    ' _flgDirty is cleared only on this successful path; a failed save leaves it
                    ' unchanged.
                    Return 0
                End If

                trn.Rollback()
                Return 9
            End Using
        Catch ex As Exception
            ' Exceptions that the helper methods do not catch, such as a failed count conversion,
            ' end up here and roll the work back.
            trn.Rollback()
            log4net.Error(ex.StackTrace)
            Return 9
        Finally
            ' Finally runs on every exit, including the early Return inside the loop, so the
            ' connection is released in each case.
            ConnectionClose()

        End Try
    End Function

    ''' <summary>
    ''' 家主控除情報をロックする。
    ''' </summary>
    ''' <returns>True：正常終了、False：チェックエラーあり・異常終了</returns>
    Private Function LockOwnerKoujo(command As SqlCommand) As Boolean
        Dim log4net As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim ComMsg As New CommonMsg()
        Try
            Dim Comformat As New CommonFormat
            Dim sSQL As New StringBuilder()
            Dim dTable As DataTable

            dTable = CreateParamDataTable()
            AddParamDataTable(dTable, "@OWNER_KOUJO_ID", SqlDbType.Int, _koujoID)

            ' UPDLOCK with ROWLOCK holds an update lock on this one row until the transaction
            ' ends. NOWAIT makes a row already locked by another session raise an error at once
            ' instead of waiting, and the Catch reports that as E0028.
            sSQL.Append("SELECT SAKUSEI_MOTO_FLG, UPDATETIME FROM T_OWNER_KOUJO WITH(UPDLOCK, ROWLOCK, NOWAIT) ")
            sSQL.Append("WHERE OWNER_KOUJO_ID = @OWNER_KOUJO_ID ")


            ' The query runs on the transaction's command, so the lock belongs to the same
            ' transaction as the writes that follow.
            Dim dt As DataTable = GetDataTable(command, sSQL.ToString(), dTable) '検索パラメータ設定
            log4net.Info(mdlCommandTextWithParameters)

            ' Zero rows (the record is gone) and more than one row both count as a lock failure.
            If dt.Rows.Count <> 1 Then
                ComMsg.DispMsg("E0028", _strDefaultFormText, "テーブルロック", "", "", "", "")
                log4net.Error(ComMsg.GetMsg("E0028", "テーブルロック", "", "", "", ""))
                Return False
            Else
                '更新日付一致チェック
                If (Not _beforeUpdateTime.Equals(Comformat.CNGStringDateTime(dt.Rows(0)("UPDATETIME")))) Then
                    ' This is the optimistic check: _beforeUpdateTime must equal the stored
                    ' UPDATETIME after CNGStringDateTime formatting, and any difference means the
                    ' row was saved by someone else in between.
                    ComMsg.DispMsg("E0015", _strDefaultFormText, "", "", "", "", "")
                    log4net.Error(ComMsg.GetMsg("E0015", "", "", "", "", ""))
                    Return False
                End If

                ' The source flag read under the lock is kept on the form; Integer.Parse throws on
                ' a null column, which the Catch turns into E0028.
                Me._intSakuseiMoto = Integer.Parse(dt.Rows(0)("SAKUSEI_MOTO_FLG"))
            End If
            Return True

        Catch ex As Exception
            ComMsg.DispMsg("E0028", Text, "家主控除情報のロック", "", "", "", "")
            log4net.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 送金明細情報をロックする。
    ''' </summary>
    ''' <returns>True：正常終了、False：チェックエラーあり・異常終了</returns>
    Private Function LockSokinM(command As SqlCommand) As Boolean
        Dim log4net As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim ComMsg As New CommonMsg()
        Try
            Dim Comformat As New CommonFormat
            Dim sSQL As New StringBuilder()
            Dim dTable As DataTable

            dTable = CreateParamDataTable()
            ' Send detail rows tied to this deduction are found by source category 2 together with
            ' the deduction ID.
            AddParamDataTable(dTable, "@SAKUSEI_MOTO_KBN", SqlDbType.SmallInt, 2)
            AddParamDataTable(dTable, "@SAKUSEI_MOTO_ID", SqlDbType.Int, _koujoID)

            sSQL.Append("SELECT UPDATETIME FROM T_SOKINM WITH(UPDLOCK, ROWLOCK, NOWAIT) ")
            sSQL.Append("WHERE SAKUSEI_MOTO_KBN = @SAKUSEI_MOTO_KBN ")
            sSQL.Append("  AND SAKUSEI_MOTO_ID = @SAKUSEI_MOTO_ID ")

            Dim dt As DataTable = GetDataTable(command, sSQL.ToString(), dTable) '検索パラメータ設定
            log4net.Info(mdlCommandTextWithParameters)

            ' Exactly one detail row must exist; none or several shows E0131 and fails the lock.
            If dt.Rows.Count <> 1 Then
                ComMsg.DispMsg("E0131", _strDefaultFormText, "", "", "", "", "")
                log4net.Error(ComMsg.GetMsg("E0131", "", "", "", "", ""))
                Return False
            End If

            Return True

        Catch ex As Exception
            ComMsg.DispMsg("E0028", _strDefaultFormText, "送金明細情報のロック", "", "", "", "")
            log4net.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 家主控除情報を更新する。
    ''' </summary>
    ''' <returns>True：正常終了、False：チェックエラーあり・異常終了</returns>
    Private Function UpdOwnerKoujo(command As SqlCommand, ByVal createDate As DateTime, strTimeout As String) As Boolean
        Dim log4net As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim ComMsg As New CommonMsg()
        Try
            '更新
            Dim sSQL As New StringBuilder()
            ' Only the listed columns are rewritten. KOUJO_KBN, the split columns and the creation
            ' columns are left alone, even though the shared builder supplies values for some of
            ' them.
            sSQL.Append("UPDATE T_OWNER_KOUJO SET ")
            sSQL.Append("KOUJOSAKI_ID = @KOUJOSAKI_ID")
            sSQL.Append(",KOUJO_DATE = @KOUJO_DATE")
            sSQL.Append(",KOUJO_ITEM = @KOUJO_ITEM")
            sSQL.Append(",KOUJO_GAKU = @KOUJO_GAKU")
            sSQL.Append(",TAX_KBN = @TAX_KBN")
            sSQL.Append(",TAX_RATE = @TAX_RATE")
            sSQL.Append(",TAX_GAKU = @TAX_GAKU")
            sSQL.Append(",NYUKIN_GAKU = @NYUKIN_GAKU")
            sSQL.Append(",BUKKEN_ID = @BUKKEN_ID")
            sSQL.Append(",ROOM_ID = @ROOM_ID")
            sSQL.Append(",KEIYAKU_ID = @KEIYAKU_ID")
            sSQL.Append(",KY_SEQ = @KY_SEQ")
            sSQL.Append(",SOKINSAKI_KOUZA_SEQ = @SOKINSAKI_KOUZA_SEQ")
            sSQL.Append(",BIKO = @BIKO")
            sSQL.Append(",SOKIN_END_FLG = @SOKIN_END_FLG")
            sSQL.Append(",SAKUSEI_MOTO_FLG = @SAKUSEI_MOTO_FLG")
            sSQL.Append(",UPDATEID = @UPDATEID")
            sSQL.Append(",UPDATETIME = @UPDATETIME")
            sSQL.Append(" WHERE OWNER_KOUJO_ID = @OWNER_KOUJO_ID ")

            '追加パラメータ設定
            Dim dtIns As DataTable = CreateParamDataTable()
            AddParamDataTable_OwnerKoujo(dtIns, createDate, _koujoID)
            ' The sent flag is written back as shown on the form rather than reset, while inserted
            ' installments always start at 0.
            AddParamDataTable(dtIns, "@SOKIN_END_FLG", SqlDbType.SmallInt, txtSOKIN_END_FLG.Text)
            ' The source flag is written as 0 whatever value LockOwnerKoujo read into
            ' _intSakuseiMoto.
            AddParamDataTable(dtIns, "@SAKUSEI_MOTO_FLG", SqlDbType.SmallInt, 0)

            ' The command text with its parameters is logged whether execution succeeds or fails.
            If Not ExecSqlCommand(command, sSQL.ToString, dtIns, strTimeout) Then
                log4net.Info(mdlCommandTextWithParameters)
                Return False
            Else
                log4net.Info(mdlCommandTextWithParameters)
            End If
            Return True
        Catch ex As Exception
            ComMsg.DispMsg("E0028", _strDefaultFormText, "家主控除情報の更新", "", "", "", "")
            log4net.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 家主控除情報追加
    ''' </summary>
    Private Function InsOwnerKoujo(command As SqlCommand, ByVal createDate As DateTime, strTimeout As String, _seq As Integer, i As Integer) As Boolean
        Dim log4net As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim ComMsg As New CommonMsg()
        Dim kojoGaku As Decimal
        Try
            Dim sSQL As New StringBuilder
            sSQL.Append("INSERT INTO T_OWNER_KOUJO ")
            sSQL.Append("(OWNER_KOUJO_ID")            ' 家主控除ID
            sSQL.Append(",KOUJO_KBN")           '控除区分
            sSQL.Append(",KOUJOSAKI_ID")              '控除先ID
            sSQL.Append(",KOUJO_DATE")                 '控除日
            sSQL.Append(",KOUJO_ITEM")                 '控除項目
            sSQL.Append(",KOUJO_GAKU")            '控除額
            sSQL.Append(",TAX_KBN")                    '消費税区分
            sSQL.Append(",TAX_RATE")                   '消費税率
            sSQL.Append(",TAX_GAKU")                   '消費税額
            sSQL.Append(",NYUKIN_GAKU")                '入金額
            sSQL.Append(",BUKKEN_ID")                 '物件ID
            sSQL.Append(",ROOM_ID")                 '部屋ID
            sSQL.Append(",KEIYAKU_ID")                 '契約ID
            sSQL.Append(",KY_SEQ")                 '契約更新SEQ
            sSQL.Append(",SOKINSAKI_KOUZA_SEQ")                 '送金先口座SEQ
            sSQL.Append(",BIKO")
            sSQL.Append(",BUNKATSU_FLG")                 '分割フラグ
            sSQL.Append(",BUNKATSU_GAKU")                 '分割金額
            sSQL.Append(",BUNKATSU_NUM")                 '分割回数
            sSQL.Append(",BUNKATSU_ZAN_GAKU")                 '分割残額
            sSQL.Append(",SOKIN_END_FLG")                 '送金済フラグ
            sSQL.Append(",SAKUSEI_MOTO_FLG")                 '作成元フラグ
            sSQL.Append(",DFG")                   '削除Fg
            sSQL.Append(",CREATEID")
            sSQL.Append(",CREATEDATE")
            sSQL.Append(",UPDATEID")
            sSQL.Append(",UPDATETIME")
            sSQL.Append(" ) VALUES ")
            sSQL.Append("(@OWNER_KOUJO_ID")           '家主控除ID
            sSQL.Append(",@KOUJO_KBN")                  '控除区分
            sSQL.Append(",@KOUJOSAKI_ID")               '控除先ID
            ' Date, amount and tax use the installment-specific names @KOJO_DATE, @KOJO_GAKU and
            ' @TAX_GAK added below, so this INSERT does not use the shared builder's @KOUJO_DATE,
            ' @KOUJO_GAKU and @TAX_GAKU.
            sSQL.Append(",@KOJO_DATE")               '控除日
            sSQL.Append(",@KOUJO_ITEM")                 '控除項目
            sSQL.Append(",@KOJO_GAKU")        '控除額
            sSQL.Append(",@TAX_KBN")                    '消費税区分
            sSQL.Append(",@TAX_RATE")                   '消費税率
            sSQL.Append(",@TAX_GAK")                    '消費税金額
            sSQL.Append(",@NYUKIN_GAKU")                     '入金金額
            sSQL.Append(",@BUKKEN_ID")                  '物件ID
            sSQL.Append(",@ROOM_ID")                  '部屋ID
            sSQL.Append(",@KEIYAKU_ID")                 '契約ID
            sSQL.Append(",@KY_SEQ")                 '契約更新SEQ
            sSQL.Append(",@SOKINSAKI_KOUZA_SEQ")                 '送金先口座SEQ
            sSQL.Append(",@BIKO")
            sSQL.Append(",@BUNKATSU_FLG")                 '分割フラグ
            sSQL.Append(",@BUNKATSU_GAKU")                 '分割金額
            sSQL.Append(",@BUNKATSU_NUM")                 '分割回数
            sSQL.Append(",@BUNKATSU_ZAN_GAKU")                 '分割残額
            sSQL.Append(",@SOKIN_END_FLG")                 '送金済フラグ
            sSQL.Append(",@SAKUSEI_MOTO_FLG")                 '作成元フラグ
            sSQL.Append(",@DFG")                '削除Fg
            sSQL.Append(",@CREATEID")
            sSQL.Append(",@CREATEDATE")
            sSQL.Append(",@UPDATEID")
            sSQL.Append(",@UPDATETIME")
            sSQL.Append(" ) ")

            '追加パラメータ設定
            Dim dtIns As DataTable = CreateParamDataTable()
            ' Shared values come from the form, with _seq as the new row's key.
            AddParamDataTable_OwnerKoujo(dtIns, createDate, _seq)
            ' The last installment (i = N-1) takes the remainder, which is total minus i-1
            ' installments less one more; every other row gets the fixed installment amount.
            kojoGaku = IIf(i = txtBUNKATSU_NUM.Text - 1, _bunkatsuZangaku - Decimal.Parse(txtBUNKATSU_GAKU.Text), Decimal.Parse(txtBUNKATSU_GAKU.Text))
            ' Installment i is dated i months after the entered date, and AddMonths clamps to the
            ' last day when the target month is shorter.
            AddParamDataTable(dtIns, "@KOJO_DATE", SqlDbType.DateTime, Format(DateTime.Parse(txtKOUJO_DATE.Text).AddMonths(i), "yyyy/MM/dd"))
            AddParamDataTable(dtIns, "@KOJO_GAKU", SqlDbType.Decimal, kojoGaku)
            ' Tax-inclusive rows recompute tax from this row's own amount at the selected rate.
            ' Tax-exclusive installments carry 0, so the tax typed on the form stays only on the
            ' updated first row.
            Select Case cmbTaxKbn.SelectedValue.ToString()
                Case 2 '内税時
                    AddParamDataTable(dtIns, "@TAX_GAK", SqlDbType.Decimal, CalcTax(kojoGaku, Integer.Parse(cmbTaxRate.SelectedValue)))
                Case 3 '外税時
                    AddParamDataTable(dtIns, "@TAX_GAK", SqlDbType.Decimal, 0D)
                Case Else  '非課税時
                    AddParamDataTable(dtIns, "@TAX_GAK", SqlDbType.Decimal, "")
            End Select
            ' New installments start unsent and not deleted, with the same creator and timestamp
            ' as the update.
            AddParamDataTable(dtIns, "@SOKIN_END_FLG", SqlDbType.SmallInt, 0)
            AddParamDataTable(dtIns, "@SAKUSEI_MOTO_FLG", SqlDbType.SmallInt, 0)
            AddParamDataTable(dtIns, "@DFG", SqlDbType.SmallInt, 0)
            AddParamDataTable(dtIns, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dtIns, "@CREATEDATE", SqlDbType.DateTime2, createDate)

            If Not ExecSqlCommand(command, sSQL.ToString, dtIns, strTimeout) Then
                log4net.Info(mdlCommandTextWithParameters)
                Return False
            Else
                log4net.Info(mdlCommandTextWithParameters)
            End If
            Return True
        Catch ex As Exception
            ComMsg.DispMsg("E0028", _strDefaultFormText, "家主控除情報の更新", "", "", "", "")
            log4net.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 家主控除情報を削除する
    ''' </summary>
    ''' <returns>0:正常 9:その他エラー</returns>
    Private Function DeleteSQL() As Integer
        Dim log4net As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim co As New Common
        Dim sysDate As System.DateTime = co.GetDateTime                     'システム日付取得
        Dim strTimeout As String

        '1.DB接続済？
        If Not ConnectionSet(Nothing) Then

            Return 9
        End If

        '2.各種df設定
        strTimeout = GetDBCommandTimeOutSet()

        ' Deletion follows the same connection and transaction pattern as UpdateSQL, but runs only
        ' the lock and one logical delete.
        Dim trn As SqlTransaction = Con.BeginTransaction()

        Try
            Using command As New SqlCommand()
                command.Connection = Con
                command.Transaction = trn
                ' The same lock and stale-data check used for updates guards the delete.
                Dim bRtn As Boolean = LockOwnerKoujo(command) '明細チェック付

                If bRtn Then
                    bRtn = DelOwnerKoujo(command, sysDate, strTimeout)
                End If

                ' Unlike UpdateSQL, this path does not touch _flgDirty.
                If bRtn Then
                    trn.Commit()
                    Return 0
                Else
                    trn.Rollback()
                    Return 9
                End If
            End Using
        Catch ex As Exception
            trn.Rollback()
            log4net.Error(ex.StackTrace)
            Return 9
        Finally
            ConnectionClose()
        End Try

    End Function

    ''' <summary>
    ''' 家主控除情報を削除する。
    ''' </summary>
    ''' <returns>True：正常終了、False：チェックエラーあり・異常終了</returns>
    Private Function DelOwnerKoujo(command As SqlCommand, ByVal createDate As DateTime, strTimeout As String) As Boolean
        Dim log4net As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim ComMsg As New CommonMsg()
        Try
            '削除
            Dim sSQL As New StringBuilder()
            sSQL.Append("UPDATE T_OWNER_KOUJO SET ")
            ' This is a logical delete: DFG becomes 1, the row stays in the table, and the audit
            ' columns record who deleted it and when.
            sSQL.Append("DFG = " & 1)

            sSQL.Append(",UPDATEID = @UPDATEID")
            sSQL.Append(",UPDATETIME = @UPDATETIME")
            sSQL.Append(" WHERE OWNER_KOUJO_ID = @OWNER_KOUJO_ID ")

            '追加パラメータ設定
            Dim dtIns As DataTable = CreateParamDataTable()
            AddParamDataTable(dtIns, "@OWNER_KOUJO_ID", SqlDbType.Int, _koujoID)
            AddParamDataTable(dtIns, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dtIns, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            If Not ExecSqlCommand(command, sSQL.ToString, dtIns, strTimeout) Then
                log4net.Info(mdlCommandTextWithParameters)
                Return False
            Else
                log4net.Info(mdlCommandTextWithParameters)
            End If

            Return True

        Catch ex As Exception
            ComMsg.DispMsg("E0028", _strDefaultFormText, "家主控除情報の削除", "", "", "", "")
            log4net.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Looks up the owner name for the entered deduction target ID and shows it beside the box; an
    ''' ID with no name keeps focus in the field.
    ''' </summary>
    Private Sub TxtKOUJOSAKI_ID_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtKOUJOSAKI_ID.Validating
        If Not String.IsNullOrWhiteSpace(txtKOUJOSAKI_ID.Text) Then
            Dim comCnt As New CommonControl
            Dim ComMsg As New CommonMsg
            Dim mei As String = ""
            ' CType throws on non-numeric text, and nothing here catches it.
            mei = comCnt.GetOwnerMei(CType(txtKOUJOSAKI_ID.Text, Integer), 0)

            If String.IsNullOrWhiteSpace(mei) Then
                lblKOUJOSAKI_MEI.Text = ""
                ComMsg.DispMsg("E0100", _strDefaultFormText, txtKOUJOSAKI_ID.Text, "家主マスタ", "", "", "")
                txtKOUJOSAKI_ID.SelectAll()
                ' Cancelling keeps focus in the box with its text selected, so the user can
                ' retype.
                e.Cancel = True
                Exit Sub
            Else
                lblKOUJOSAKI_MEI.Text = mei
            End If
        Else
            ' A blank ID is allowed and simply clears the shown name.
            lblKOUJOSAKI_MEI.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' A blank property number is accepted; otherwise getBukkenninfo must return at least one row,
    ''' or focus stays in the box.
    ''' </summary>
    Private Sub TxtBukken_no_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtBUKKEN_NO.Validating
        Dim ComMsg As New CommonMsg
        '物件テーブル存在チェック
        If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
            If getBukkenninfo().Rows.Count = 0 Then
                ComMsg.DispMsg("E0100", _strDefaultFormText, txtBUKKEN_NO.Text, "物件情報", "", "", "")
                txtBUKKEN_NO.SelectAll()
                e.Cancel = True
            End If
        End If
    End Sub

End Class
