' Saves and logically deletes one guarantor row of M_KYS_HOSHO, keyed by _KYS_ID and _SEQ_NO, and
' runs the entry form's field checks, postal lookups and hand-back to the parent form. UpdateSQL
' and DeleteSQL each open the connection and start one transaction on a shared command. Each calls
' LockKYSHosho first and only then UpdKYSHosho or DelKYSHosho, committing when both succeed and
' rolling back otherwise. The lock step compares the row's UPDATETIME with _beforeUpdateTime, so a
' row changed since that value was taken is not overwritten. The Validating handlers keep focus in
' a field until its value passes, and BtnEnd_Click returns results to _frmKYSEnt and re-enables
' it.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Text
Imports log4net
Imports Microsoft.VisualBasic.CompilerServices

Partial Public Class frmKYSHoshoEnt
    Inherits System.Windows.Forms.Form

#Region " 宣言部 "

    ''/// <summary>タイトルキャプション</summary>

    ' 親フォームメンバー変数()

    ' 共通メンバー変数

    ''/// <summary>状態フラグ true:データ有り false:データなし</summary>

    ''/// <summary>最終更新日時</summary>

    ''/// <summary>一時保存用SQL</summary>

    ''/// <summary>一時保存用データテーブル</summary>

    ''/// <summary>郵便検索実施フラグ</summary>

#End Region

#Region " メソッド部 "

#Region "SQL文関連 "

    ''' <summary>
    ''' UpdateSQL実行関数
    ''' </summary>
    ''' <returns> 0:正常 9:異常 </returns>
    ''' <remarks></remarks>
    Private Function UpdateSQL() As Integer

        ' 関数名ログ出力
        Dim oLog As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        ' Any exception from here to the end of the Using block, including a lock or update call
        ' throwing past its own handler, ends up as result 9; the Finally block closes the
        ' connection on every path, including the early Return 9.
        Try
            Dim cmn As New Common
            ' One timestamp is read up front and passed down, so the same value is written to
            ' UPDATETIME for this save.
            Dim createDate As Date = cmn.GetDateTime()

            '接続
            If Not ConnectionSet(Nothing) Then
                ' A failed connection returns before any transaction exists, so there is nothing
                ' to roll back.
                Return 9        ' エラー
            End If
            ' The timeout is read once and applied only to the UPDATE statement; the lock query in
            ' LockKYSHosho is run through GetDataTable, which takes no timeout argument.
            Dim strTimeout As String = GetDBCommandTimeOutSet()
            ' トランザクション開始
            Using command As SqlClient.SqlCommand = New SqlClient.SqlCommand
                Dim _tran As SqlClient.SqlTransaction
                ' The lock and the update run on this one command and transaction, so the row lock
                ' taken by LockKYSHosho is held until the Commit or Rollback below.
                _tran = Con.BeginTransaction()
                command.Connection = Con
                command.Transaction = _tran

                ' The update is attempted only when the lock step returned True; a False from
                ' either step skips straight to the rollback.
                Dim ret As Boolean = True
                ' テーブルロック
                ret = LockKYSHosho(command)

                ' 契約者保証人マスタ更新
                If ret Then
                    ret = UpdKYSHosho(command, createDate, strTimeout)
                End If

                If ret Then
                    ' The dirty flag is cleared only after a successful commit, so a failed save
                    ' leaves the form marked as having unsaved changes.
                    _tran.Commit()
                    '状態フラグをクリア
                    _flgDirty = False
                    Return 0          ' 正常
                Else
                    ' Both helper methods show their own message before returning False, so no
                    ' further message is shown here.
                    _tran.Rollback()
                    Return 9          ' 異常
                End If
            End Using

        Catch ex As Exception
            ' Only the stack trace is logged, not the exception message.
            oLog.Error(ex.StackTrace)
            Return 9                             ' エラー

        Finally
            ConnectionClose()
        End Try
    End Function

    ''' <summary>
    ''' 契約者保証人マスタのテーブルロック処理
    ''' </summary>
    ''' <param name="command">コマンド</param>
    ''' <returns>True:正常 False:異常</returns>
    ''' <remarks></remarks>
    Private Function LockKYSHosho(ByVal command As SqlClient.SqlCommand) As Boolean

        ' 関数名ログ出力
        Dim oLog As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        ' The message object is created before the Try so that the Catch block can also use it.
        Dim oMsg As New CommonMsg

        Try
            Dim oFormat As New CommonFormat
            Dim strSQL As New StringBuilder
            ' The parameter table built here is used by this SELECT only; the UPDATE and the
            ' logical delete each build their own.
            Dim paramList As DataTable = CommonMdl.CreateParamDataTable()

            '契約者保証人マスタ 
            AddParamDataTable(paramList, "@KYS_ID", SqlDbType.Int, _KYS_ID)
            ' _SEQ_NO is sent as SmallInt and _KYS_ID as Int, matching the types used by the
            ' delete path for the same WHERE clause.
            AddParamDataTable(paramList, "@SEQ_NO", SqlDbType.SmallInt, _SEQ_NO)

            ' UPDLOCK with ROWLOCK takes an update lock on just this row for the rest of the
            ' transaction, and NOWAIT makes SQL Server raise an error at once instead of waiting
            ' when another session already holds a lock; that error lands in the Catch block
            ' below.
            strSQL.Append("SELECT UPDATETIME FROM M_KYS_HOSHO WITH(UPDLOCK, ROWLOCK, NOWAIT) ")
            strSQL.Append("WHERE KYS_ID = @KYS_ID")
            strSQL.Append(" AND  SEQ_NO = @SEQ_NO")

            ' The query runs inside the caller's transaction because it uses the caller's command
            ' object.
            Dim dt As DataTable = GetDataTable(command, strSQL.ToString, paramList)
            ' The expanded SQL text is logged only when the configured level string is exactly
            ' "DEBUG"; the comparison is case-sensitive.
            If csLog4NetLvl.Equals("DEBUG") Then
                oLog.Info(mdlCommandTextWithParameters)
            End If
            ' Zero rows (the key no longer exists) and more than one row are both treated as a
            ' lock failure; only exactly one row lets the check go on.
            If dt.Rows.Count <> 1 Then
                'データベースエラー : 他のユーザーが更新中です。
                oMsg.DispMsg("E0028", _strDefaultFormText, "テーブルロック", "", "", "", "")
                oLog.Error(oMsg.GetMsg("E0028", "テーブルロック", "", "", "", ""))
                Return False       ' 異常
            End If
            ' The stored UPDATETIME is turned into a string with CNGStringDateTime and compared as
            ' text with _beforeUpdateTime, so both must be in the same string format; any
            ' difference returns False and the caller rolls back.
            If Not _beforeUpdateTime.Equals(oFormat.CNGStringDateTime(dt.Rows(0)("UPDATETIME"))) Then
                ' Message E0015 is shown only when the row exists but its UPDATETIME differs from
                ' _beforeUpdateTime.
                oMsg.DispMsg("E0015", _strDefaultFormText, "", "", "", "", "")
                oLog.Error(oMsg.GetMsg("E0015", "", "", "", "", ""))
                Return False
            End If
            ' Returning True leaves the row lock in place for the UPDATE or logical delete that
            ' follows in the same transaction.
            Return True                     ' 正常
        Catch ex As Exception
            'データベースエラー : %1の%2に失敗しました。
            oMsg.DispMsg("E0028", _strDefaultFormText, "契約者保証人マスタのロック", "", "", "", "")
            ' Besides a SQL fault, this path also covers the immediate error raised by NOWAIT when
            ' the row is already locked, and it reports that case with the same E0028 message.
            oLog.Error(ex.StackTrace)
            Return False ' 異常
        End Try

    End Function

    ''' <summary>
    ''' 契約者保証人マスタを更新する
    ''' </summary>
    ''' <param name="command">コマンド</param>
    ''' <param name="createDate">処理実施日</param>
    ''' <returns>True:正常 False:異常</returns>
    ''' <remarks></remarks>
    Private Function UpdKYSHosho(ByVal command As SqlClient.SqlCommand, ByVal createDate As Date, ByVal strTimeout As String) As Boolean

        ' 関数名ログ出力
        Dim oLog As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        ' The message object is only used on the exception path; a False from ExecSqlCommand
        ' returns without showing a message here.
        Dim oMsg As New CommonMsg

        Try
            ' Every column of the row except the keys is overwritten, so each value must be
            ' supplied even if the user left it unchanged.
            Dim strSQL As New StringBuilder

            ' 契約者保証人マスタを更新
            strSQL.Append("UPDATE M_KYS_HOSHO SET ")
            ' Every @ name in this statement must have a matching entry in the parameter table
            ' built below, or the statement fails at run time.
            strSQL.Append("RELATION = @RELATION")
            strSQL.Append(",HOSHO_MEI = @HOSHO_MEI")
            strSQL.Append(",HOSHO_MEI_KANA = @HOSHO_MEI_KANA")
            strSQL.Append(",HOSHO_KEISHO = @HOSHO_KEISHO")
            strSQL.Append(",GENDER = @GENDER")
            strSQL.Append(",POST_CD = @POST_CD")
            strSQL.Append(",ADDR1 = @ADDR1")
            strSQL.Append(",ADDR2 = @ADDR2")
            strSQL.Append(",ADDR3 = @ADDR3")
            strSQL.Append(",TEL1 = @TEL1")
            strSQL.Append(",TEL2 = @TEL2")
            strSQL.Append(",MOBILE1 = @MOBILE1")
            strSQL.Append(",MOBILE2 = @MOBILE2")
            strSQL.Append(",FAX = @FAX")
            strSQL.Append(",MAIL = @MAIL")
            strSQL.Append(",MOBILE_MAIL = @MOBILE_MAIL")
            strSQL.Append(",P_TEL_KBN = @P_TEL_KBN")
            strSQL.Append(",P_MAIL_KBN = @P_MAIL_KBN")
            strSQL.Append(",BIRTH_DATE = @BIRTH_DATE")
            strSQL.Append(",BIKO = @BIKO")
            strSQL.Append(",KINMU_MEI = @KINMU_MEI")
            strSQL.Append(",KINMU_MEI_KANA = @KINMU_MEI_KANA")
            strSQL.Append(",KINMU_POST_CD = @KINMU_POST_CD")
            strSQL.Append(",KINMU_ADDR1 = @KINMU_ADDR1")
            strSQL.Append(",KINMU_ADDR2 = @KINMU_ADDR2")
            strSQL.Append(",KINMU_ADDR3 = @KINMU_ADDR3")
            strSQL.Append(",KINMU_TEL1 = @KINMU_TEL1")
            strSQL.Append(",KINMU_TEL2 = @KINMU_TEL2")
            strSQL.Append(",KINMU_FAX = @KINMU_FAX")
            strSQL.Append(",KINMU_GYOSHU = @KINMU_GYOSHU")
            strSQL.Append(",KINMU_BUSHO_YAKU = @KINMU_BUSHO_YAKU")
            strSQL.Append(",KINMU_JOIN_YM = @KINMU_JOIN_YM")
            strSQL.Append(",KINMU_ENTRY_DATE = @KINMU_ENTRY_DATE")
            ' UPDATEID and UPDATETIME are written on every save; UPDATETIME gets createDate from
            ' UpdateSQL, which becomes the value a later lock check compares against.
            strSQL.Append(",UPDATEID = @UPDATEID")
            strSQL.Append(",UPDATETIME = @UPDATETIME")
            ' The WHERE clause uses the same two keys as the lock query, so it touches exactly the
            ' row that was locked and checked.
            strSQL.Append(" WHERE KYS_ID = @KYS_ID")
            strSQL.Append(" AND  SEQ_NO = @SEQ_NO")
            Dim paramList As DataTable = CommonMdl.CreateParamDataTable()
            ' _SEQ_NO is converted to Short to fit the SmallInt key column; a value outside the
            ' Short range throws here and is handled by the Catch block.
            AddParamDataTable_KYSHosho(paramList, CType(_SEQ_NO, Short), createDate)

            ' The statement text with its parameters is logged after the call on both the failure
            ' and the success path.
            If Not ExecSqlCommand(command, strSQL.ToString, paramList, strTimeout) Then
                oLog.Info(mdlCommandTextWithParameters)

                ' Returning False makes UpdateSQL roll back the transaction, which also releases
                ' the row lock.
                Return False        ' 異常
            End If
            oLog.Info(mdlCommandTextWithParameters)
            Return True          ' 正常

        Catch ex As Exception
            'データベースエラー : %1の%2に失敗しました。
            oMsg.DispMsg("E0028", _strDefaultFormText, "契約者保証人マスタの更新", "", "", "", "")
            ' The screen message names the update as the failed step, while the log records only
            ' the stack trace.
            oLog.Error(ex.StackTrace)
            Return False        ' 異常
        End Try

    End Function

    ''' <summary>
    ''' DeleteSQL実行関数
    ''' </summary>
    ''' <returns> 0:正常 9:異常 </returns>
    ''' <remarks></remarks>
    Private Function DeleteSQL() As Integer

        ' 関数名ログ出力
        Dim oLog As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        ' The delete path follows the same connect, lock, then write sequence as UpdateSQL and
        ' returns the same 0 or 9 codes.
        Try
            Dim cmn As New Common
            ' The timestamp becomes the UPDATETIME of the logically deleted row.
            Dim createDate As Date = cmn.GetDateTime()

            '接続
            If Not ConnectionSet(Nothing) Then
                ' Returns before any transaction is started, so nothing needs rolling back.
                Return 9        ' エラー
            End If
            ' Read once and passed only to the UPDATE statement, as in UpdateSQL.
            Dim strTimeout As String = GetDBCommandTimeOutSet()
            ' トランザクション開始
            Using command As SqlClient.SqlCommand = New SqlClient.SqlCommand
                Dim _tran As SqlClient.SqlTransaction
                ' The lock and the logical delete share this transaction, so the row stays locked
                ' between the check and the write.
                _tran = Con.BeginTransaction()
                command.Connection = Con
                command.Transaction = _tran

                ' The delete is attempted only after LockKYSHosho confirms the row exists and its
                ' UPDATETIME is unchanged.
                Dim ret As Boolean = True
                ' テーブルロック
                ret = LockKYSHosho(command)

                ' 契約者保証人マスタ更新
                If ret Then
                    ret = DelKYSHosho(command, createDate, strTimeout)
                End If

                If ret Then
                    ' Unlike UpdateSQL, a successful delete does not change _flgDirty.
                    _tran.Commit()
                    Return 0          ' 正常
                Else
                    ' A rollback here leaves the DFG column and the timestamps as they were before
                    ' the call.
                    _tran.Rollback()
                    Return 9          ' 異常
                End If
            End Using

        Catch ex As Exception
            ' As in UpdateSQL, any exception gives result 9 and the Finally block still closes the
            ' connection.
            oLog.Error(ex.StackTrace)
            Return 9                             ' エラー

        Finally
            ConnectionClose()
        End Try
    End Function

    ''' <summary>
    ''' 契約者保証人マスタのデータを削除する
    ''' </summary>
    ''' <param name="command">コマンド</param>
    ''' <param name="createDate">処理実施日</param>
    ''' <returns>True:正常 False:異常</returns>
    ''' <remarks></remarks>
    Private Function DelKYSHosho(ByVal command As SqlClient.SqlCommand, ByVal createDate As Date, ByVal strTimeout As String) As Boolean

        ' 関数名ログ出力
        Dim oLog As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        ' As in UpdKYSHosho, a False from ExecSqlCommand returns without a message here.
        Dim oMsg As New CommonMsg

        Try
            ' The row is not removed; the delete is an UPDATE that sets the DFG flag.
            Dim strSQL As New StringBuilder

            ' 契約者保証人マスタを更新
            strSQL.Append("UPDATE M_KYS_HOSHO SET ")
            ' The integer 1 is concatenated into the SQL text, giving "DFG = 1" as a literal
            ' rather than a parameter.
            strSQL.Append("DFG = " & 1)
            strSQL.Append(",UPDATEID = @UPDATEID")
            strSQL.Append(",UPDATETIME = @UPDATETIME")
            strSQL.Append(" WHERE KYS_ID = @KYS_ID")
            strSQL.Append(" AND  SEQ_NO = @SEQ_NO")
            Dim paramList As DataTable = CommonMdl.CreateParamDataTable()
            ' Only the two keys and the audit columns are sent as parameters, because no other
            ' column is changed.
            AddParamDataTable(paramList, "@KYS_ID", SqlDbType.Int, _KYS_ID)
            AddParamDataTable(paramList, "@SEQ_NO", SqlDbType.SmallInt, _SEQ_NO)
            ' The login user ID is recorded as the updater of the flagged row.
            AddParamDataTable(paramList, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(paramList, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            ' The statement text with its parameters is logged on both outcomes.
            If Not ExecSqlCommand(command, strSQL.ToString, paramList, strTimeout) Then
                oLog.Info(mdlCommandTextWithParameters)
                Return False        ' 異常
            End If
            oLog.Info(mdlCommandTextWithParameters)
            Return True          ' 正常

        Catch ex As Exception
            'データベースエラー : %1の%2に失敗しました。
            oMsg.DispMsg("E0028", _strDefaultFormText, "契約者保証人マスタの削除", "", "", "", "")
            ' The screen message names the delete as the failed step, while the log records only
            ' the stack trace.
            oLog.Error(ex.StackTrace)
            Return False        ' 異常
        End Try

    End Function

#End Region

#Region " コントロールイベント "

    ''' <summary>
    ''' 郵便ボタンクリック
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベント</param>
    ''' <remarks></remarks>
    Private Sub BtnPostal_Click(sender As Object, e As EventArgs) Handles btnKinmuPostal.Click, btnPostal.Click

        ' The Handles clause wires exactly two buttons here, so the cast to Button holds for both
        ' sources.
        Dim btn As Button = sender
        ' fromCode tells frmPostal which address block the picked result belongs to: 1 for the
        ' guarantor's own address, 2 for the workplace address; -1 would remain only for a sender
        ' other than these two.
        Dim fromCode As Integer = -1
        Select Case btn.Name
            Case btnPostal.Name
                fromCode = 1
            Case btnKinmuPostal.Name
                fromCode = 2
        End Select

        ' A new postal form is opened only when ShowPostal is False; it is shown modeless with
        ' this form as owner.
        If ShowPostal = False Then
            ' The form passes itself and the code, so the postal form can write its result back
            ' into the matching fields.
            Dim frm As New frmPostal(Me, fromCode)  ' 郵便画面渡し値Thisに変更
            frm.Owner = Me
            frm.Show()
            frm.Activate()
        End If
        ' 親画面を使用不可にする
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' 郵便番号をチェックし、取得した値を返します.
    ''' </summary>
    ''' <param name="value">郵便番号</param>
    ''' <returns>整形した郵便番号</returns>
    ''' <remarks></remarks>
    Private Function ReplacePostCD(ByVal value As String) As String

        ' The result is the input unchanged when it holds any character other than "-" and space,
        ' otherwise an empty string: "123-4567" comes back as is, " - " becomes "". Underscores
        ' are not stripped, so a masked "___-____" is returned unchanged.
        Dim result As String = ""
        If value.Replace("-", "").Replace(" ", "").Length > 0 Then
            result = value
        End If
        Return result
    End Function

    ''' <summary>
    ''' TEL1フォーカスアウト処理
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベントデータを格納しているオブジェクト</param>
    ''' <remarks></remarks>
    Private Sub TxtTEL1_Validating(sender As Object, e As CancelEventArgs) Handles txtTEL1.Validating
        ' 共通処理クラスインスタンス生成
        Dim cmn As New Common
        ' Setting e.Cancel keeps focus in the text box, so the user cannot leave TEL1 until
        ' IsValidTelNumber accepts the text.
        Dim oMsg As New CommonMsg

        ' Whether an empty field passes depends on IsValidTelNumber; this handler adds no blank
        ' check of its own.
        If cmn.IsValidTelNumber(txtTEL1.Text()) = False Then
            oMsg.DispMsg("E0103", _strDefaultFormText, "TEL1", "", "", "", "")
            ' The text is selected so that typing replaces the rejected value.
            txtTEL1.SelectAll()    ' 全選択状態
            e.Cancel = True

        End If

    End Sub

    ''' <summary>
    ''' TEL2フォーカスアウト処理
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベントデータを格納しているオブジェクト</param>
    ''' <remarks></remarks>
    Private Sub TxtTEL2_Validating(sender As Object, e As CancelEventArgs) Handles txtTEL2.Validating
        ' 共通処理クラスインスタンス生成
        Dim cmn As New Common
        Dim oMsg As New CommonMsg

        ' Uses the same phone-number rule as TEL1; only the label in message E0103 differs.
        If cmn.IsValidTelNumber(txtTEL2.Text()) = False Then
            oMsg.DispMsg("E0103", _strDefaultFormText, "TEL2", "", "", "", "")
            txtTEL2.SelectAll()    ' 全選択状態
            e.Cancel = True
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' MOBILE1フォーカスアウト処理
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベントデータを格納しているオブジェクト</param>
    ''' <remarks></remarks>
    Private Sub TxtMOBILE1_Validating(sender As Object, e As CancelEventArgs) Handles txtMOBILE1.Validating
        ' 共通処理クラスインスタンス生成
        Dim cmn As New Common
        Dim oMsg As New CommonMsg

        ' Mobile fields use IsValidMobileNumber rather than the landline phone check used for TEL1
        ' and TEL2.
        If cmn.IsValidMobileNumber(txtMOBILE1.Text()) = False Then
            oMsg.DispMsg("E0103", _strDefaultFormText, "携帯1", "", "", "", "")
            txtMOBILE1.SelectAll()    ' 全選択状態
            e.Cancel = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' MOBILE2フォーカスアウト処理
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベントデータを格納しているオブジェクト</param>
    ''' <remarks></remarks>
    Private Sub TxtMOBILE2_Validating(sender As Object, e As CancelEventArgs) Handles txtMOBILE2.Validating
        ' 共通処理クラスインスタンス生成
        Dim cmn As New Common
        Dim oMsg As New CommonMsg

        ' Same mobile-number rule as MOBILE1; on failure focus stays in MOBILE2.
        If cmn.IsValidMobileNumber(txtMOBILE2.Text()) = False Then
            oMsg.DispMsg("E0103", _strDefaultFormText, "携帯2", "", "", "", "")
            txtMOBILE2.SelectAll()    ' 全選択状態
            e.Cancel = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' FAXフォーカスアウト処理
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベントデータを格納しているオブジェクト</param>
    ''' <remarks></remarks>
    Private Sub TxtFAX_Validating(sender As Object, e As CancelEventArgs) Handles txtFAX.Validating
        ' 共通処理クラスインスタンス生成
        Dim cmn As New Common
        Dim oMsg As New CommonMsg

        ' A fax number is checked with the landline phone rule, IsValidTelNumber.
        If cmn.IsValidTelNumber(txtFAX.Text()) = False Then

            oMsg.DispMsg("E0103", _strDefaultFormText, "FAX", "", "", "", "")
            txtFAX.SelectAll()    ' 全選択状態
            e.Cancel = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' MAILフォーカスアウト処理
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベントデータを格納しているオブジェクト</param>
    ''' <remarks></remarks>
    Private Sub TxtMAIL_Validating(sender As Object, e As CancelEventArgs) Handles txtMAIL.Validating
        ' 共通処理クラスインスタンス生成
        Dim cmn As New Common
        Dim oMsg As New CommonMsg

        ' Both mail fields share IsValidMailAddress; a failing address keeps focus in the field.
        If cmn.IsValidMailAddress(txtMAIL.Text()) = False Then
            oMsg.DispMsg("E0103", _strDefaultFormText, "メール", "", "", "", "")
            txtMAIL.SelectAll()    ' 全選択状態
            e.Cancel = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' MOBILE_MAILフォーカスアウト処理
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベントデータを格納しているオブジェクト</param>
    ''' <remarks></remarks>
    Private Sub TxtMOBILE_MAIL_Validating(sender As Object, e As CancelEventArgs) Handles txtMOBILE_MAIL.Validating
        ' 共通処理クラスインスタンス生成
        Dim cmn As New Common
        Dim oMsg As New CommonMsg

        ' Same address rule as MAIL; only the label in message E0103 differs.
        If cmn.IsValidMailAddress(txtMOBILE_MAIL.Text()) = False Then
            oMsg.DispMsg("E0103", _strDefaultFormText, "携帯メール", "", "", "", "")
            txtMOBILE_MAIL.SelectAll()    ' 全選択状態
            e.Cancel = True
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' KINMU_TEL1フォーカスアウト処理
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベントデータを格納しているオブジェクト</param>
    ''' <remarks></remarks>
    Private Sub TxtKINMU_TEL1_Validating(sender As Object, e As CancelEventArgs) Handles txtKINMU_TEL1.Validating

        ' 共通処理クラスインスタンス生成
        Dim cmn As New Common
        Dim oMsg As New CommonMsg

        ' The workplace phone fields reuse the landline rule, with a label that names the
        ' workplace field in message E0103.
        If cmn.IsValidTelNumber(txtKINMU_TEL1.Text()) = False Then
            oMsg.DispMsg("E0103", _strDefaultFormText, "勤務先 TEL1", "", "", "", "")
            txtKINMU_TEL1.SelectAll()    ' 全選択状態
            e.Cancel = True
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' KINMU_TEL2フォーカスアウト処理
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベントデータを格納しているオブジェクト</param>
    ''' <remarks></remarks>
    Private Sub TxtKINMU_TEL2_Validating(sender As Object, e As CancelEventArgs) Handles txtKINMU_TEL2.Validating

        ' 共通処理クラスインスタンス生成
        Dim cmn As New Common
        Dim oMsg As New CommonMsg

        ' Same check as the workplace TEL1, labeled as the workplace TEL2.
        If cmn.IsValidTelNumber(txtKINMU_TEL2.Text()) = False Then
            oMsg.DispMsg("E0103", _strDefaultFormText, "勤務先 TEL2", "", "", "", "")
            txtKINMU_TEL2.SelectAll()    ' 全選択状態
            e.Cancel = True
            Exit Sub
        End If

    End Sub
    ''' <summary>
    ''' KINMU_FAXフォーカスアウト処理
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベントデータを格納しているオブジェクト</param>
    ''' <remarks></remarks>
    Private Sub TxtKINMU_FAX_Validating(sender As Object, e As CancelEventArgs) Handles txtKINMU_FAX.Validating

        ' 共通処理クラスインスタンス生成
        Dim cmn As New Common
        Dim oMsg As New CommonMsg

        ' The workplace fax is checked with the landline phone rule, like the home FAX.
        If cmn.IsValidTelNumber(txtKINMU_FAX.Text()) = False Then
            oMsg.DispMsg("E0103", _strDefaultFormText, "勤務先 FAX", "", "", "", "")
            txtKINMU_FAX.SelectAll()    ' 全選択状態
            e.Cancel = True
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' POST_CDフォーカスアウト処理
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベントデータを格納しているオブジェクト</param>
    ''' <remarks></remarks>
    Private Sub TxtPOST_CD_Validating(sender As Object, e As CancelEventArgs) Handles txtPOST_CD.Validating

        ' The underscores and hyphens of an empty input mask are removed first, so an untouched
        ' "___-____" counts as blank and clears the address fields instead of starting a lookup.
        If Not String.IsNullOrWhiteSpace(txtPOST_CD.Text.Replace("_", "").Replace("-", "")) Then

            ' 共通処理クラスインスタンス生成
            Dim control As New CommonControl
            Dim oMsg As New CommonMsg
            ' GetAddress is given the raw text, hyphen included; an empty result means no match.
            Dim result As String = control.GetAddress(txtPOST_CD.Text)

            ' On no match, ADDR1 and ADDR2 are cleared, the message names the code, and e.Cancel
            ' keeps focus in the postal field until a known code or a blank is entered.
            If result = String.Empty Then
                txtADDR1.Text = ""
                txtADDR2.Text = ""
                oMsg.DispMsg("E0100", _strDefaultFormText, txtPOST_CD.Text(), "郵便番号マスタ", "", "", "")
                txtPOST_CD.SelectAll()    ' 全選択状態
                e.Cancel = True

            Else
                ' The lookup result is split on commas: the first part fills ADDR1 and the second
                ' fills ADDR2. ADDR3 is never changed by the lookup.
                Dim arr() As String = result.Split(","c)
                txtADDR1.Text = IIf(String.IsNullOrWhiteSpace(arr(0)), "", arr(0))
                txtADDR2.Text = IIf(String.IsNullOrWhiteSpace(arr(1)), "", arr(1))
            End If
        Else
            ' A blank postal code clears ADDR1 and ADDR2 but leaves ADDR3 as typed.
            txtADDR1.Text = ""
            txtADDR2.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' KINMU_POST_CDフォーカスアウト処理
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">イベントデータを格納しているオブジェクト</param>
    ''' <remarks></remarks>
    Private Sub TxtKINMU_POST_CD_Validating(sender As Object, e As CancelEventArgs) Handles txtKINMU_POST_CD.Validating

        ' Same rules as TxtPOST_CD_Validating, applied to the workplace postal code and its two
        ' address fields.
        If Not String.IsNullOrWhiteSpace(txtKINMU_POST_CD.Text.Replace("_", "").Replace("-", "")) Then
            ' 共通処理クラスインスタンス生成
            Dim control As New CommonControl
            Dim oMsg As New CommonMsg

            ' An empty result from GetAddress means the code was not found.
            Dim result As String = control.GetAddress(txtKINMU_POST_CD.Text)

            ' On no match the workplace address lines are cleared and focus stays in the postal
            ' field.
            If result = String.Empty Then
                txtKINMU_ADDR1.Text = ""
                txtKINMU_ADDR2.Text = ""
                oMsg.DispMsg("E0100", _strDefaultFormText, txtKINMU_POST_CD.Text(), "郵便番号マスタ", "", "", "")
                txtKINMU_POST_CD.SelectAll()    ' 全選択状態
                e.Cancel = True
            Else
                ' First part to workplace ADDR1, second to ADDR2; KINMU_ADDR3 is left alone.
                Dim arr() As String = result.Split(","c)
                txtKINMU_ADDR1.Text = IIf(String.IsNullOrWhiteSpace(arr(0)), "", arr(0))
                txtKINMU_ADDR2.Text = IIf(String.IsNullOrWhiteSpace(arr(1)), "", arr(1))

            End If
        Else
            ' Blanking the workplace postal code clears both looked-up workplace address lines.
            txtKINMU_ADDR1.Text = ""
            txtKINMU_ADDR2.Text = ""

        End If

    End Sub

    ''' <summary>
    ''' 画面破棄イベント
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">イベントデータ</param>
    ''' <remarks></remarks>
    Private Sub Frm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

        ' Runs whenever this form is disposed, including closing from the title bar, so the parent
        ' form is re-enabled even when the end button is not used.
        Me._frmKYSEnt.Enabled = True
    End Sub


    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        ' The parent form is re-enabled before the hand-back, and Frm_Disposed enables it again
        ' when Close disposes this form.
        Me._frmKYSEnt.Enabled = True
        ' Results are handed back only when _blnKeiyakuEntFlg is set; otherwise the form simply
        ' closes.
        If _blnKeiyakuEntFlg Then
            ' Passes the saved temporary SQL and data table together with relation, name, TEL1,
            ' mobile 1 and the sequence number, so the parent can update its guarantor list.
            Me._frmKYSEnt.setKYSHosho(_tempKYSHoshoSql, _tempKYSHoshoDt, txtRELATION.Text, txtHOSHO_MEI.Text, txtTEL1.Text, txtMOBILE1.Text, Me._SEQ_NO)
            ' The parent's update and delete buttons follow whether its guarantor grid has any
            ' rows after setKYSHosho runs: enabled with one or more rows, disabled with none.
            If Me._frmKYSEnt.dgvKYSHoshoList.Rows.Count > 0 Then
                Me._frmKYSEnt.btnUpd_Hosho.Enabled = True
                Me._frmKYSEnt.btnDel_Hosho.Enabled = True
            Else
                Me._frmKYSEnt.btnUpd_Hosho.Enabled = False
                Me._frmKYSEnt.btnDel_Hosho.Enabled = False
            End If
        End If
        ' Close on this modeless form disposes it, which raises Frm_Disposed.
        Me.Close()
    End Sub

    '保証人名称｜具象イベント
    Private Sub txtHOSHO_MEI_Leave(sender As Object, e As EventArgs) Handles txtHOSHO_MEI.Leave
        ' The reading is filled in only while the kana field is blank or whitespace, so kana the
        ' user typed is never overwritten.
        If String.IsNullOrWhiteSpace(txtHOSHO_MEI_KANA.Text) Then
            txtHOSHO_MEI_KANA.Text = CommonFormat.CngKana(txtHOSHO_MEI.Text)
        End If
    End Sub

    '勤務先名称｜具象イベント
    Private Sub txtKINMU_MEI_Leave(sender As Object, e As EventArgs) Handles txtKINMU_MEI.Leave
        ' Same rule for the workplace name: CngKana output is written only into an empty kana
        ' field.
        If String.IsNullOrWhiteSpace(txtKINMU_MEI_KANA.Text) Then
            txtKINMU_MEI_KANA.Text = CommonFormat.CngKana(txtKINMU_MEI.Text)
        End If
    End Sub

#End Region

#End Region

End Class
