' Saves the company settings form to the database as a single transaction. UpdateSQL opens the
' shared connection Con and starts a transaction on one SqlCommand. It locks the company row and
' checks that the row is unchanged since it was read, then runs each section update whose flag is
' set, giving every step the same command, timestamp and timeout. Every step returns a Boolean:
' after the first False the remaining steps are skipped and the work is rolled back, otherwise it
' is committed and _flgDirty is cleared. Bank accounts are replaced by deleting the company's rows
' and reinserting them from the grid.
Imports System.Data.SqlClient
Imports System.Text
Imports log4net

Partial Public Class frmKanrizyoho
    Inherits System.Windows.Forms.Form

#Region "更新"
    ''' <summary>
    ''' データ更新処理を行う
    ''' </summary>
    Private Function UpdateSQL() As Integer
        ' The logger is named after the current method, so log lines show which step wrote them.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim clsLogic As New Common
            ' One timestamp is taken for the whole save, so every step writes the same UPDATETIME
            ' and CREATEDATE values.
            Dim createDate As DateTime = clsLogic.GetDateTime

            ' A failed connection returns 9 before any transaction exists; the Finally block still
            ' runs ConnectionClose.
            If (ConnectionSet(Nothing) = False) Then   'データベースへのコネクション確立
                Return 9
            End If

            ' The timeout setting is read once and passed as a string to each update step; the
            ' lock query does not receive it.
            Dim strDBTimeoutSet As String = GetDBCommandTimeOutSet()

            ' A single command object is shared by all steps, so every statement they run belongs
            ' to the same transaction.
            Using command As New SqlCommand

                'トランザクション開始
                Dim tran As SqlTransaction = Con.BeginTransaction()

                ' With a transaction pending on the connection, ADO.NET rejects a command whose
                ' Transaction property is not set, so both assignments are needed before any step
                ' runs.
                command.Connection = Con
                command.Transaction = tran

                'テーブルロック
                Dim blnResult As Boolean = LockCompany(command)

                '会社マスタ更新
                If (blnResult And _blnUpdCompany) Then
                    ' Each block runs only when every earlier step succeeded and its own flag is
                    ' set. For example, if UpdCompany returns False, all later blocks are skipped
                    ' even when their flags are True. The operands of And are plain Booleans, so
                    ' its lack of short-circuiting has no side effect here.
                    blnResult = UpdCompany(command, createDate, strDBTimeoutSet)
                End If

                '会社口座マスタ更新
                If (blnResult And _blnUpdBank) Then
                    blnResult = UpdCompanyKouza(command, createDate, strDBTimeoutSet)
                End If

                '消費税率マスタ更新
                If (blnResult And _blnUpdTax) Then
                    blnResult = UpdTax(command, createDate, strDBTimeoutSet)
                End If

                '請求入金見込マスタ更新（毎月）
                If (blnResult And _blnUpdSeikyuNyukin_Maitsuki) Then
                    ' The last argument selects which of the three schedules is written: 1 for
                    ' monthly, 2 for at contract and 3 for at renewal, matching the comments above
                    ' each call.
                    blnResult = UpdSeikyuNyukin(command, createDate, strDBTimeoutSet, 1)
                End If

                '請求入金見込マスタ更新（契約時）
                If (blnResult And _blnUpdSeikyuNyukin_Keiyaku) Then
                    blnResult = UpdSeikyuNyukin(command, createDate, strDBTimeoutSet, 2)
                End If

                '請求入金見込マスタ更新（更新時）
                If (blnResult And _blnUpdSeikyuNyukin_Koshin) Then
                    blnResult = UpdSeikyuNyukin(command, createDate, strDBTimeoutSet, 3)
                End If

                '個人入金見込マスタ更新（毎月）
                If (blnResult And _blnUpdKojoNyukin_Maitsuki) Then
                    ' The same 1, 2 and 3 selector is used here as for the billing schedules
                    ' above.
                    blnResult = UpdKojoNyukin(command, createDate, strDBTimeoutSet, 1)
                End If

                '個人入金見込マスタ更新（契約時）
                If (blnResult And _blnUpdKojoNyukin_Keiyaku) Then
                    blnResult = UpdKojoNyukin(command, createDate, strDBTimeoutSet, 2)
                End If

                '個人入金見込マスタ更新（更新時）
                If (blnResult And _blnUpdKojoNyukin_Koshin) Then
                    blnResult = UpdKojoNyukin(command, createDate, strDBTimeoutSet, 3)
                End If

                ' The transaction commits only when the lock check and every flagged step returned
                ' True. If no flags are set, the locked row is still checked and an empty
                ' transaction commits with 0.
                If blnResult Then
                    tran.Commit()
                    ' The dirty flag is cleared only after a successful commit, so a failed save
                    ' leaves the form marked as changed.
                    _flgDirty = False
                    Return 0
                Else
                    ' Rollback undoes any step that already ran. For example, when the company row
                    ' was updated but the bank insert failed, both are discarded and the old
                    ' account rows come back.
                    tran.Rollback()
                    Return 9
                End If
            End Using

        Catch ex As Exception
            ' Only the stack trace is logged here; the individual steps show their own messages
            ' before returning False.
            log.Error(ex.StackTrace)
            Return 9
        Finally
            ' The connection is closed on every path out of the Try, including the success return.
            ConnectionClose()   'データベースのクローズ処理
        End Try
    End Function

#Region "会社マスタ"
    ''' <summary>
    ''' 会社マスタテーブルのロックを行う
    ''' </summary>
    ''' <param name="command">SqlCommand</param>
    ''' <returns>True：成功、False：失敗</returns>
    Private Function LockCompany(ByVal command As SqlCommand) As Boolean
        ' Locks the company row for the current transaction and checks optimistic concurrency
        ' against the timestamp captured when the data was loaded.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim msgLogic As New CommonMsg

        Try
            Dim clsFormat As New CommonFormat
            Dim sql As New StringBuilder
            Dim dtSQLParam As DataTable = CreateParamDataTable()

            ' The company id is typed as SmallInt to match the parameter used by the other
            ' statements for this company.
            AddParamDataTable(dtSQLParam, "@COMPANY_ID", SqlDbType.SmallInt, _intCompanyId)

            ' UPDLOCK with ROWLOCK holds an update lock on this one row until the transaction
            ' ends. NOWAIT makes SQL Server raise an error at once, instead of blocking, when
            ' another session holds the row; that error ends up in the Catch below.
            sql.Append("SELECT UPDATETIME FROM M_COMPANY WITH(UPDLOCK, ROWLOCK, NOWAIT) ")
            sql.Append("WHERE COMPANY_ID = @COMPANY_ID ")

            ' The query runs through the shared command, so the lock belongs to the transaction
            ' that UpdateSQL later commits or rolls back.
            Dim dt As DataTable = GetDataTable(command, sql.ToString, dtSQLParam)

            log.Info(mdlCommandTextWithParameters)

            ' Exactly one row is expected. Zero rows, for example because the company was deleted,
            ' is reported as a lock failure with E0028.
            If dt.Rows.Count = 1 Then
                ' The stored UPDATETIME is converted to a string and compared with
                ' _beforeUpdateTime. A mismatch means another save changed the row after this form
                ' read it, so E0015 is shown and the save is abandoned.
                If _beforeUpdateTime.Equals(clsFormat.CNGStringDateTime(dt.Rows(0)("UPDATETIME"))) = False Then
                    msgLogic.DispMsg("E0015", _strDefaultFormText)
                    log.Error(msgLogic.GetMsg("E0015"))
                    Return False
                End If
            Else
                msgLogic.DispMsg("E0028", _strDefaultFormText, "テーブルロック", "", "", "", "")
                log.Error(msgLogic.GetMsg("E0028", "テーブルロック"))
                Return False
            End If
            Return True
        Catch ex As Exception
            ' The caption here comes from Me.Text, while the other messages use
            ' _strDefaultFormText.
            msgLogic.DispMsg("E0028", Me.Text, "会社マスタのロック", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 会社マスタの更新を行う
    ''' </summary>
    ''' <param name="command">SqlCommand</param>
    ''' <param name="createDate">更新日時</param>
    ''' <param name="strTimeout">タイムアウト時間</param>
    ''' <returns>True：成功、False：失敗</returns>
    Private Function UpdCompany(ByVal command As SqlCommand, ByVal createDate As Date, ByVal strTimeout As String) As Boolean
        ' Rewrites every editable company column, plus UPDATEID and UPDATETIME, for the current
        ' company in one UPDATE statement.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim msgLogic As New CommonMsg

        Try
            Dim sql As New StringBuilder

            ' Every @name in this statement must have a matching parameter from
            ' AddParamDataTable_Company; they are bound by name, so the order in which parameters
            ' are added does not matter.
            sql.Append("UPDATE M_COMPANY SET ")
            sql.Append("COMPANY_MEI = @COMPANY_MEI")
            sql.Append(",COMPANY_MEI_KANA = @COMPANY_MEI_KANA")
            sql.Append(",DAIHYO_MEI = @DAIHYO_MEI")
            sql.Append(",TEL = @TEL")
            sql.Append(",FAX = @FAX")
            sql.Append(",MAIL = @MAIL")

            sql.Append(",POST_CD = @POST_CD")
            sql.Append(",ADDR1 = @ADDR1")
            sql.Append(",ADDR2 = @ADDR2")
            sql.Append(",ADDR3 = @ADDR3")

            sql.Append(",TAX_HASU_KBN = @TAX_HASU_KBN")
            sql.Append(",DAILY_CALC_KETA = @DAILY_CALC_KETA")
            sql.Append(",DAILY_CALC_HASU_KBN = @DAILY_CALC_HASU_KBN")
            sql.Append(",KANRI_FEE_CALC_KETA = @KANRI_FEE_CALC_KETA")
            sql.Append(",KANRI_FEE_CALC_HASU_KBN = @KANRI_FEE_CALC_HASU_KBN")
            sql.Append(",OTHER_HASU_KBN = @OTHER_HASU_KBN")

            sql.Append(",NYUKIN_MONTH_KBN = @NYUKIN_MONTH_KBN")
            sql.Append(",NYUKIN_DATE_KBN = @NYUKIN_DATE_KBN")
            sql.Append(",SOKIN_MONTH_KBN = @SOKIN_MONTH_KBN")
            sql.Append(",SOKIN_DATE = @SOKIN_DATE")

            sql.Append(",CALC_RULE = @CALC_RULE")
            sql.Append(",TAX_INC_KBN = @TAX_INC_KBN")
            sql.Append(",TEIGAKU = @TEIGAKU")
            sql.Append(",KANRI_FEE_KAZEI_KBN = @KANRI_FEE_KAZEI_KBN")
            sql.Append(",KANRI_FEE_INC_KBN = @KANRI_FEE_INC_KBN")
            sql.Append(",KANRI_FEE_SEIKYU_KBN_KEIYAKU = @KANRI_FEE_SEIKYU_KBN_KEIYAKU")
            sql.Append(",KANRI_FEE_SEIKYU_KBN_CANCEL = @KANRI_FEE_SEIKYU_KBN_CANCEL")
            sql.Append(",MANGAKU_SOKIN_KBN = @MANGAKU_SOKIN_KBN")

            sql.Append(",SEIKYU_MONTH_KBN = @SEIKYU_MONTH_KBN")
            sql.Append(",SEIKYU_DATE = @SEIKYU_DATE")

            sql.Append(",OWN_START_DATE_DEFAULT = @OWN_START_DATE_DEFAULT")
            sql.Append(",AUTO_HIWARI_CALC = @AUTO_HIWARI_CALC")
            sql.Append(",KEIYAKU_STATUS_DEFAULT = @KEIYAKU_STATUS_DEFAULT")
            sql.Append(",CANCEL_DAYS = @CANCEL_DAYS")

            sql.Append(",EMPTY_COUNT_L = @EMPTY_COUNT_L")
            sql.Append(",EMPTY_COUNT_H = @EMPTY_COUNT_H")
            sql.Append(",EMPTY_COUNT_ALERT = @EMPTY_COUNT_ALERT")
            sql.Append(",CANCEL_RATE_L = @CANCEL_RATE_L")
            sql.Append(",CANCEL_RATE_H = @CANCEL_RATE_H")
            sql.Append(",CANCEL_RATE_ALERT = @CANCEL_RATE_ALERT")
            sql.Append(",EMPTY_KIKAN_L = @EMPTY_KIKAN_L")
            sql.Append(",EMPTY_KIKAN_H = @EMPTY_KIKAN_H")
            sql.Append(",EMPTY_KIKAN_ALERT = @EMPTY_KIKAN_ALERT")
            sql.Append(",YACHIN_MIKAISHU_L = @YACHIN_MIKAISHU_L")
            sql.Append(",YACHIN_MIKAISHU_H = @YACHIN_MIKAISHU_H")
            sql.Append(",YACHIN_MIKAISHU_ALERT = @YACHIN_MIKAISHU_ALERT")

            sql.Append(",REG_NUMBER = @REG_NUMBER")

            sql.Append(",UPDATEID = @UPDATEID")
            sql.Append(",UPDATETIME = @UPDATETIME")

            sql.Append(" WHERE COMPANY_ID = @COMPANY_ID ")

            Dim dt As DataTable = CreateParamDataTable()

            ' Form values are added first and the WHERE key last; both go into the same parameter
            ' table.
            AddParamDataTable_Company(dt, createDate)
            AddParamDataTable(dt, "@COMPANY_ID", SqlDbType.SmallInt, _intCompanyId)

            ' On failure the command text with its parameters is logged and False is returned,
            ' which makes UpdateSQL roll back.
            If ExecSqlCommand(command, sql.ToString, dt, strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If

            log.Info(mdlCommandTextWithParameters)
            Return True
        Catch ex As Exception
            ' An exception rethrown by AddParamDataTable_Company is reported and logged here.
            msgLogic.DispMsg("E0028", _strDefaultFormText, "会社マスタの更新", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' パラメータへの設定を行う（SQL用）
    ''' </summary>
    ''' <param name="dt">データテーブル</param>
    ''' <param name="createDate">更新日時</param>
    Private Function AddParamDataTable_Company(ByRef dt As DataTable, ByVal createDate As Date) As Boolean

        ' clsCommon supplies FncConvZeno, used for the fixed-amount field.
        Dim clsCommon As New Common

        Try
            ' Reads each form control into a named, typed parameter. Checkboxes become 1 or 0, and
            ' range fields whose checkbox is off become -1. Exceptions are rethrown to the caller.
            AddParamDataTable(dt, "@COMPANY_MEI", System.Data.SqlDbType.NVarChar, _
                txtCOMPANY_MEI.Text)
            ' StrConv with vbNarrow turns full-width characters in the kana name into half-width
            ' ones before storage.
            AddParamDataTable(dt, "@COMPANY_MEI_KANA", System.Data.SqlDbType.NVarChar, _
                StrConv(txtCOMPANY_MEI_KANA.Text, vbNarrow))
            AddParamDataTable(dt, "@DAIHYO_MEI", System.Data.SqlDbType.NVarChar, _
                txtDAIHYO_MEI.Text)
            AddParamDataTable(dt, "@TEL", System.Data.SqlDbType.VarChar, _
                txtTEL.Text)
            AddParamDataTable(dt, "@FAX", System.Data.SqlDbType.VarChar, _
                txtFAX.Text)
            AddParamDataTable(dt, "@MAIL", System.Data.SqlDbType.VarChar, _
                txtMAIL.Text)

            ' A postal code made up only of hyphens and spaces is stored as an empty string.
            AddParamDataTable(dt, "@POST_CD", System.Data.SqlDbType.VarChar, _
                ReplacePostCD(txtPOST_CD.Text))
            AddParamDataTable(dt, "@ADDR1", System.Data.SqlDbType.NVarChar, _
                txtADDR1.Text)
            AddParamDataTable(dt, "@ADDR2", System.Data.SqlDbType.NVarChar, _
                txtADDR2.Text)
            AddParamDataTable(dt, "@ADDR3", System.Data.SqlDbType.NVarChar, _
                txtADDR3.Text)

            ' Combo box SelectedValue objects are passed as they are; the SmallInt type tells the
            ' database how to read them.
            AddParamDataTable(dt, "@TAX_HASU_KBN", System.Data.SqlDbType.SmallInt, _
                cmbTAX_HASU_KBN.SelectedValue)
            AddParamDataTable(dt, "@DAILY_CALC_KETA", System.Data.SqlDbType.SmallInt, _
                cmbDAILY_CALC_KETA.SelectedValue)
            AddParamDataTable(dt, "@DAILY_CALC_HASU_KBN", System.Data.SqlDbType.SmallInt, _
                cmbDAILY_CALC_HASU_KBN.SelectedValue)
            AddParamDataTable(dt, "@KANRI_FEE_CALC_KETA", System.Data.SqlDbType.SmallInt, _
                cmbKANRI_FEE_CALC_KETA.SelectedValue)
            AddParamDataTable(dt, "@KANRI_FEE_CALC_HASU_KBN", System.Data.SqlDbType.SmallInt, _
                cmbKANRI_FEE_CALC_HASU_KBN.SelectedValue)
            AddParamDataTable(dt, "@OTHER_HASU_KBN", System.Data.SqlDbType.SmallInt, _
                cmbOTHER_HASU_KBN.SelectedValue)

            AddParamDataTable(dt, "@NYUKIN_MONTH_KBN", System.Data.SqlDbType.SmallInt, _
                cmbNYUKIN_MONTH_KBN.SelectedValue)
            AddParamDataTable(dt, "@NYUKIN_DATE_KBN", System.Data.SqlDbType.SmallInt, _
                cmbNYUKIN_DATE_KBN.SelectedValue)
            AddParamDataTable(dt, "@SOKIN_MONTH_KBN", System.Data.SqlDbType.SmallInt, _
                cmbSOKIN_MONTH_KBN.SelectedValue)
            AddParamDataTable(dt, "@SOKIN_DATE", System.Data.SqlDbType.SmallInt, _
                cmbSOKIN_DATE.SelectedValue)

            ' CALC_RULE is 0 when the optTEIRITSU option is selected and 1 for any other choice.
            AddParamDataTable(dt, "@CALC_RULE", System.Data.SqlDbType.SmallInt, _
                IIf(optTEIRITSU.Checked, 0, 1))
            AddParamDataTable(dt, "@TAX_INC_KBN", System.Data.SqlDbType.SmallInt, _
                IIf(chkTAX_INC_KBN.Checked, 1, 0))
            ' The fixed amount passes through FncConvZeno before being bound as a Decimal.
            AddParamDataTable(dt, "@TEIGAKU", System.Data.SqlDbType.Decimal, _
                clsCommon.FncConvZeno(txtTEIGAKU.Text))
            AddParamDataTable(dt, "@KANRI_FEE_KAZEI_KBN", System.Data.SqlDbType.SmallInt, _
                IIf(chkKANRI_FEE_KAZEI_KBN.Checked, 1, 0))
            AddParamDataTable(dt, "@KANRI_FEE_INC_KBN", System.Data.SqlDbType.SmallInt, _
                IIf(chkKANRI_FEE_INC_KBN.Checked, 1, 0))
            AddParamDataTable(dt, "@KANRI_FEE_SEIKYU_KBN_KEIYAKU", System.Data.SqlDbType.SmallInt, _
                IIf(chkKANRI_FEE_SEIKYU_KBN_KEIYAKU.Checked, 1, 0))
            AddParamDataTable(dt, "@KANRI_FEE_SEIKYU_KBN_CANCEL", System.Data.SqlDbType.SmallInt, _
                IIf(chkKANRI_FEE_SEIKYU_KBN_CANCEL.Checked, 1, 0))
            AddParamDataTable(dt, "@MANGAKU_SOKIN_KBN", System.Data.SqlDbType.SmallInt, _
                IIf(chkMANGAKU_SOKIN_KBN.Checked, 1, 0))

            AddParamDataTable(dt, "@SEIKYU_MONTH_KBN", System.Data.SqlDbType.SmallInt, _
                cmbSEIKYU_MONTH_KBN.SelectedValue)
            AddParamDataTable(dt, "@SEIKYU_DATE", System.Data.SqlDbType.SmallInt, _
                cmbSEIKYU_DATE.SelectedValue)

            AddParamDataTable(dt, "@AUTO_HIWARI_CALC", System.Data.SqlDbType.SmallInt, _
                IIf(chkAUTO_HIWARI_CALC.Checked, 1, 0))
            AddParamDataTable(dt, "@KEIYAKU_STATUS_DEFAULT", System.Data.SqlDbType.SmallInt, _
                cmbKEIYAKU_STATUS_DEFAULT.SelectedValue)
            ' The default start date is taken straight from the date picker, including its time
            ' part.
            AddParamDataTable(dt, "@OWN_START_DATE_DEFAULT", System.Data.SqlDbType.DateTime, _
                dtpOWN_START_DATE_DEFAULT.Value)
            ' Cancel days are passed as raw text, and conversion to SmallInt happens when the
            ' parameter is applied.
            AddParamDataTable(dt, "@CANCEL_DAYS", System.Data.SqlDbType.SmallInt, _
                txtCANCEL_DAYS.Text)

            ' When the range checkbox is off, both bounds are stored as -1 whatever the text boxes
            ' hold. For example, with chkEMPTY_COUNT unchecked, L = -1 and H = -1. The alert flag
            ' has its own checkbox and is stored separately.
            AddParamDataTable(dt, "@EMPTY_COUNT_L", System.Data.SqlDbType.Int, _
                IIf(chkEMPTY_COUNT.Checked, txtEMPTY_COUNT_L.Text, -1))
            AddParamDataTable(dt, "@EMPTY_COUNT_H", System.Data.SqlDbType.Int, _
                IIf(chkEMPTY_COUNT.Checked, txtEMPTY_COUNT_H.Text, -1))
            AddParamDataTable(dt, "@EMPTY_COUNT_ALERT", System.Data.SqlDbType.SmallInt, _
                IIf(chkEMPTY_COUNT_ALERT.Checked, 1, 0))

            ' Cancel rate bounds are Decimal rather than Int, so fractional values are kept; -1
            ' again marks the range as off.
            AddParamDataTable(dt, "@CANCEL_RATE_L", System.Data.SqlDbType.Decimal, _
                IIf(chkCANCEL_RATE.Checked, txtCANCEL_RATE_L.Text, -1))
            AddParamDataTable(dt, "@CANCEL_RATE_H", System.Data.SqlDbType.Decimal, _
                IIf(chkCANCEL_RATE.Checked, txtCANCEL_RATE_H.Text, -1))
            AddParamDataTable(dt, "@CANCEL_RATE_ALERT", System.Data.SqlDbType.SmallInt, _
                IIf(chkCANCEL_RATE_ALERT.Checked, 1, 0))

            AddParamDataTable(dt, "@EMPTY_KIKAN_L", System.Data.SqlDbType.Int, _
                IIf(chkEMPTY_KIKAN.Checked, txtEMPTY_KIKAN_L.Text, -1))
            AddParamDataTable(dt, "@EMPTY_KIKAN_H", System.Data.SqlDbType.Int, _
                IIf(chkEMPTY_KIKAN.Checked, txtEMPTY_KIKAN_H.Text, -1))
            AddParamDataTable(dt, "@EMPTY_KIKAN_ALERT", System.Data.SqlDbType.SmallInt, _
                IIf(chkEMPTY_KIKAN_ALERT.Checked, 1, 0))

            ' Uncollected rent bounds follow the same pattern: Decimal values, or -1 when
            ' chkYACHIN_MIKAISHU is off.
            AddParamDataTable(dt, "@YACHIN_MIKAISHU_L", System.Data.SqlDbType.Decimal, _
                IIf(chkYACHIN_MIKAISHU.Checked, txtYACHIN_MIKAISHU_L.Text, -1))
            AddParamDataTable(dt, "@YACHIN_MIKAISHU_H", System.Data.SqlDbType.Decimal, _
                IIf(chkYACHIN_MIKAISHU.Checked, txtYACHIN_MIKAISHU_H.Text, -1))
            AddParamDataTable(dt, "@YACHIN_MIKAISHU_ALERT", System.Data.SqlDbType.SmallInt, _
                IIf(chkYACHIN_MIKAISHU_ALERT.Checked, 1, 0))


            AddParamDataTable(dt, "@REG_NUMBER", System.Data.SqlDbType.VarChar, _
                txtREG_NUMBER.Text)

            ' The logged-in user id and the shared save timestamp identify who last changed the
            ' row and when.
            AddParamDataTable(dt, "@UPDATEID", System.Data.SqlDbType.VarChar, _
                sLoginInfo.LoginUserID)
            AddParamDataTable(dt, "@UPDATETIME", System.Data.SqlDbType.DateTime2, _
                createDate)

            Return True
        Catch ex As Exception
            ' Rethrowing keeps the original stack trace for the caller's Catch block.
            Throw
        End Try
    End Function
#End Region

    ''' <summary>
    ''' 郵便番号の不要文字チェック
    ''' </summary>
    ''' <param name="value">郵便番号</param>
    ''' <returns>不要文字無</returns>
    Private Function ReplacePostCD(ByVal value As String) As String
        ' Returns the input unchanged, hyphens included, when any character other than a hyphen or
        ' space is left. For example, "123-4567" stays "123-4567", while "-" or three spaces give
        ' "".
        Dim returnVal As String = ""
        If value.Replace("-", "").Replace(" ", "").Length > 0 Then
            returnVal = value
        End If
        Return returnVal
    End Function

#Region "会社口座マスタ"
    ''' <summary>
    ''' 会社口座マスタの更新を行う
    ''' </summary>
    ''' <param name="command">SqlCommand</param>
    ''' <param name="createDate">作成日</param>
    ''' <param name="strTimeout">タイムアウト</param>
    ''' <returns>True：成功、False：失敗</returns>
    Private Function UpdCompanyKouza(ByVal command As SqlCommand, ByVal createDate As Date, ByVal strTimeout As String) As Boolean
        ' Replaces the company's bank accounts as a whole set: delete all, then insert what the
        ' grid shows.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim msgLogic As New CommonMsg

        Try
            'まず削除を行う
            If delCompany_Kouza(command, createDate, strTimeout) = False Then
                Return False
            End If

            '入力は登録でOK
            If InsCompany_Kouza(command, createDate, strTimeout) Then
                Return True
            End If

            Return False
        Catch ex As Exception
            msgLogic.DispMsg("E0028", _strDefaultFormText, "会社口座マスタの更新", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 会社口座マスタの削除を行う
    ''' </summary>
    ''' <param name="command">SqlCommand</param>
    ''' <param name="_CreateDate">作成日時</param>
    ''' <param name="_strTimeout">タイムアウト時間</param>
    ''' <returns>True：成功、False：失敗</returns>
    Private Function delCompany_Kouza(ByVal command As SqlCommand, ByVal _CreateDate As Date, ByVal _strTimeout As String) As Boolean
        ' There is no Try block here, so an exception reaches UpdCompanyKouza's Catch.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim sql As New StringBuilder

        ' Removes every account row for the company, whatever its sequence number.
        sql.Append("DELETE FROM M_COMPANY_KOUZA ")
        sql.Append("WHERE COMPANY_ID = @COMPANY_ID ")

        Dim dt As DataTable = CreateParamDataTable()

        AddParamDataTable(dt, "@COMPANY_ID", SqlDbType.SmallInt, _intCompanyId)

        If ExecSqlCommand(command, sql.ToString, dt, _strTimeout) = False Then
            log.Info(mdlCommandTextWithParameters)
            Return False
        End If

        log.Info(mdlCommandTextWithParameters)
        Return True
    End Function

    ''' <summary>
    ''' 会社口座マスタの登録を行う
    ''' </summary>
    ''' <param name="command">SqlCommand</param>
    ''' <param name="createDate">更新日時</param>
    ''' <param name="strTimeout">タイムアウト時間</param>
    ''' <returns>True：成功、False：失敗</returns>
    Private Function InsCompany_Kouza(ByVal command As SqlCommand, ByVal createDate As Date, ByVal strTimeout As String) As Boolean
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim msgLogic As New CommonMsg

        Try
            Dim sql As New StringBuilder

            ' The sequence number starts at 0 and is increased before each insert, so saved
            ' accounts are numbered 1 to n with no gaps.
            Dim KOUZA_SEQ_NO As Integer = 0

            ' The INSERT text is built once and reused for each grid row; only the parameters
            ' change.
            sql.Append("INSERT INTO M_COMPANY_KOUZA ")
            sql.Append("(COMPANY_ID")
            sql.Append(",KOUZA_SEQ_NO")
            sql.Append(",BANK_CD")
            sql.Append(",BRANCH_CD")
            sql.Append(",KOUZA_KIND")
            sql.Append(",KOUZA_NO")
            sql.Append(",KOUZA_MEIGI")
            sql.Append(",KOUZA_MEIGI_KANA")
            sql.Append(",YUCHO_KIGO1")
            sql.Append(",YUCHO_KIGO2")
            sql.Append(",YUCHO_BANGO")

            sql.Append(",DFG")
            sql.Append(",CREATEID")
            sql.Append(",CREATEDATE")
            sql.Append(",UPDATEID")
            sql.Append(",UPDATETIME")
            sql.Append(" ) VALUES ")
            sql.Append("(@COMPANY_ID")
            sql.Append(",@KOUZA_SEQ_NO")
            sql.Append(",@BANK_CD")
            sql.Append(",@BRANCH_CD")
            sql.Append(",@KOUZA_KIND")
            sql.Append(",@KOUZA_NO")
            sql.Append(",@KOUZA_MEIGI")
            sql.Append(",@KOUZA_MEIGI_KANA")
            sql.Append(",@YUCHO_KIGO1")
            sql.Append(",@YUCHO_KIGO2")
            sql.Append(",@YUCHO_BANGO")

            sql.Append(",@DFG")
            sql.Append(",@CREATEID")
            sql.Append(",@CREATEDATE")
            sql.Append(",@UPDATEID")
            sql.Append(",@UPDATETIME")
            sql.Append(" ) ")

            Dim dt As DataTable = CreateParamDataTable()
            ' Grid rows whose bank code is empty or whitespace are skipped and get no sequence
            ' number. For example, rows 0 and 2 with codes and row 1 blank are saved as sequences
            ' 1 and 2.
            For i = 0 To dgvBankList.Rows.Count - 1
                If Not String.IsNullOrWhiteSpace(dgvBankList.Rows(i).Cells("colBANK_CD").Value) Then
                    ' Fills this row's column values into the parameter table, then the sequence
                    ' number is added.
                    AddParamDataTable_CompanyKouza(dt, createDate, i)
                    KOUZA_SEQ_NO = KOUZA_SEQ_NO + 1
                    AddParamDataTable(dt, "@KOUZA_SEQ_NO", SqlDbType.SmallInt, KOUZA_SEQ_NO)
                    ' The first failed insert stops the loop and returns False, leaving later rows
                    ' unsaved until UpdateSQL rolls back.
                    If ExecSqlCommand(command, sql.ToString, dt, strTimeout) = False Then
                        log.Info(mdlCommandTextWithParameters)
                        Return False
                    End If
                End If
                ' Clearing the table after each row, skipped rows included, keeps parameters from
                ' one row out of the next insert.
                dt.Clear()
            Next

            ' Only the last statement's text is logged here, after all rows have been inserted.
            log.Info(mdlCommandTextWithParameters)
            Return True
        Catch ex As Exception
            ' Like LockCompany's Catch, this message uses Me.Text as its caption.
            msgLogic.DispMsg("E0028", Me.Text, "会社口座マスタの登録", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function
#End Region

#End Region

End Class
