' Saves, logically deletes and checks one owner record for the frmYanushi form, and opens the
' postal-code lookup. DeleteSQL opens the form connection and starts one transaction. On that
' command it locks the owner row with LockYanushi, which also compares UPDATETIME against
' _beforeUpdateTime as a stale-data check. It then sets DFG = 1 in M_OWNER, M_OWNER_KOUZA and
' M_OWNER_TRANSFER, committing only if every step succeeds. UpdYanushi and UpdYanushiKouza write
' on whatever command the caller passes, so they join its transaction. Every Validating handler
' overwrites the shared _isValidationFailed flag with the result of its own field.
Imports REMS.CommonMdl
Imports log4net
Imports ScottPlot
Imports System.Text
Imports System.Data.Common
Imports System.Security.Policy
Imports System.Reflection
Imports System.Data.SqlClient

Partial Public Class frmYanushi
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 家主マスタのロック
    ''' </summary>
    ''' <param name="command">データベースコマンド</param>
    ''' <returns></returns>
    ''' <remarks>False:エラーあり、True:エラーなし</remarks>
    Private Function LockYanushi(ByVal command As SqlCommand) As Boolean

        '開始ログ出力
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' Only the failure branches and the Catch use cMsg, to show a message box and to build the
        ' same text for the log.
        Dim cMsg As New CommonMsg

        ' Every failure, including an exception, turns into a False return, so the caller only
        ' needs to check the Boolean before going on to roll back.
        Try

            '家主テーブルロック
            '-------------------------------
            '1.ローカル変数の定義/初期化
            '-------------------------------
            Dim cFormat As New CommonFormat
            ' cFormat is needed only to format the locked row's UPDATETIME the same way
            ' _beforeUpdateTime was formatted, so the two strings can be compared.
            Dim sbSQL As New StringBuilder
            'パラメータ用DataTableの作成
            Dim prmDt As System.Data.DataTable = CommonMdl.CreateParamDataTable()

            '-------------------------------
            '2.SQL文の設定
            '-------------------------------
            'パラメータ設定
            AddParamDataTable(prmDt, "@OWNER_ID", SqlDbType.Int, txtOWNER_ID.Text)

            'SELECT文の設定
            sbSQL.Append("SELECT UPDATETIME FROM M_OWNER WITH(UPDLOCK, ROWLOCK, NOWAIT) ")
            ' UPDLOCK holds an update lock on the row until the command's transaction commits or
            ' rolls back. ROWLOCK keeps that lock at row level. NOWAIT makes SQL Server fail the
            ' statement at once, instead of waiting, when another transaction already holds the
            ' row. The command must therefore carry a transaction, or the lock ends with the
            ' statement.
            sbSQL.Append("WHERE OWNER_ID = @OWNER_ID ")

            '-------------------------------
            '3.データロック実行
            '-------------------------------
            '家主データロック
            Dim dtOwner As System.Data.DataTable
            ' The query runs on the caller's command, so the lock belongs to the same transaction
            ' as the writes that follow it.
            dtOwner = GetDataTable(command, sbSQL.ToString(), prmDt)
            logger.Info(mdlCommandTextWithParameters)

            '家主テーブル情報が取得できない場合、エラーメッセージを表示する
            If dtOwner.Rows.Count <> 1 Then
                '対象データ無し
                cMsg.DispMsg("E0028", Me._strDefaultFormText, "テーブルロック", "", "", "", "")
                ' The lock and stale-data check expect exactly one row for the ID. Zero rows (the
                ' owner ID is not in M_OWNER) or several rows both end here with E0028.
                logger.Error(cMsg.GetMsg("E0028", "テーブルロック", "", "", "", ""))
                ' Nothing has been written at this point, so the caller can roll back with no side
                ' effects.
                Return False
            End If
            ' This is the optimistic-concurrency check. The stored UPDATETIME is run through
            ' CNGStringDateTime and must equal _beforeUpdateTime exactly. Suppose another user
            ' saved after this screen read the row: the stored time has moved on, the strings
            ' differ, and the method returns False. A NULL UPDATETIME makes CDate throw, which
            ' lands in the Catch instead.
            If _beforeUpdateTime.Equals(cFormat.CNGStringDateTime(CDate(dtOwner.Rows(0)("UPDATETIME")))) = False Then
                '他のユーザーにより更新されている場合
                cMsg.DispMsg("E0015", Me._strDefaultFormText, "", "", "", "", "")
                ' The log gets the same E0015 text that the user sees, so the log shows why the
                ' lock step refused.
                logger.Error(cMsg.GetMsg("E0015", "", "", "", "", ""))
                Return False
            End If

            ' True means the row is locked and unchanged since it was read. The lock stays held
            ' until the caller ends the transaction.
            Return True
        Catch ex As Exception
            ' Exceptions, such as a NOWAIT lock timeout or the CDate cast failing, are reported as
            ' E0028. The caption is the form's current Text, not _strDefaultFormText.
            cMsg.DispMsg("E0028", Me.Text, "家主マスタのロック", "", "", "", "")
            ' Only the stack trace is logged, not the exception message.
            logger.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 家主テーブルの更新
    ''' </summary>
    ''' <param name="command">データベースコマンド</param>
    ''' <param name="createDate">更新日付</param>
    ''' <param name="strTimeout">コマンドタイムアウト</param>
    ''' <returns></returns>
    ''' <remarks>False:エラーあり、True:エラーなし</remarks>
    Private Function UpdYanushi(ByVal command As SqlCommand, ByVal createDate As DateTime, strTimeout As String) As Boolean

        '開始ログ出力
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' cMsg is used only in the Catch. A False from ExecSqlCommand returns without showing any
        ' message from this method.
        Dim cMsg As New CommonMsg

        Try

            '-------------------------------
            '1.ローカル変数の定義/初期化
            '-------------------------------
            Dim sbSQL As New StringBuilder

            '-------------------------------
            '2.SQL文の設定
            '-------------------------------
            'SQL文の設定
            sbSQL.Append("UPDATE M_OWNER SET ")
            ' Every @name in this SET list must have a matching entry added to prmDt by
            ' AddParamDataTable_Yanushi. SQL Server rejects a statement that refers to an
            ' undeclared parameter, so when a column is added, both places have to change.
            sbSQL.Append("OWNER_KBN = @OWNER_KBN")
            sbSQL.Append(",OWNER_MEI = @OWNER_MEI")
            sbSQL.Append(",OWNER_MEI_KANA = @OWNER_MEI_KANA")
            sbSQL.Append(",OWNER_KEISHO = @OWNER_KEISHO")

            ' Personal contact columns: gender, address, phone, mail, birth date and remarks.
            sbSQL.Append(",GENDER = @GENDER")
            sbSQL.Append(",POST_CD = @POST_CD")
            sbSQL.Append(",ADDR1 = @ADDR1")
            sbSQL.Append(",ADDR2 = @ADDR2")
            sbSQL.Append(",ADDR3 = @ADDR3")
            sbSQL.Append(",TEL1 = @TEL1")
            sbSQL.Append(",TEL2 = @TEL2")
            sbSQL.Append(",MOBILE1 = @MOBILE1")
            sbSQL.Append(",MOBILE2 = @MOBILE2")
            sbSQL.Append(",FAX = @FAX")
            sbSQL.Append(",MAIL = @MAIL")
            sbSQL.Append(",MOBILE_MAIL = @MOBILE_MAIL")
            sbSQL.Append(",P_TEL_KBN = @P_TEL_KBN")
            sbSQL.Append(",P_MAIL_KBN = @P_MAIL_KBN")
            sbSQL.Append(",BIRTH_DATE = @BIRTH_DATE")
            sbSQL.Append(",BIKO = @BIKO")

            ' Workplace (KINMU_) columns.
            sbSQL.Append(",KINMU_MEI = @KINMU_MEI")
            sbSQL.Append(",KINMU_MEI_KANA = @KINMU_MEI_KANA")
            sbSQL.Append(",KINMU_POST_CD = @KINMU_POST_CD")
            sbSQL.Append(",KINMU_ADDR1 = @KINMU_ADDR1")
            sbSQL.Append(",KINMU_ADDR2 = @KINMU_ADDR2")
            sbSQL.Append(",KINMU_ADDR3 = @KINMU_ADDR3")
            sbSQL.Append(",KINMU_TEL1 = @KINMU_TEL1")
            sbSQL.Append(",KINMU_TEL2 = @KINMU_TEL2")
            sbSQL.Append(",KINMU_FAX = @KINMU_FAX")
            sbSQL.Append(",KINMU_GYOSHU = @KINMU_GYOSHU")
            sbSQL.Append(",KINMU_BUSHO_YAKU = @KINMU_BUSHO_YAKU")
            sbSQL.Append(",KINMU_JOIN_YM = @KINMU_JOIN_YM")
            sbSQL.Append(",KINMU_ENTRY_DATE = @KINMU_ENTRY_DATE")

            ' Contact-person (RENRAKU_) columns.
            sbSQL.Append(",RENRAKU_MEI = @RENRAKU_MEI")
            sbSQL.Append(",RENRAKU_MEI_KANA = @RENRAKU_MEI_KANA")
            sbSQL.Append(",RENRAKU_KEISHO = @RENRAKU_KEISHO")
            sbSQL.Append(",RENRAKU_POST_CD = @RENRAKU_POST_CD")
            sbSQL.Append(",RENRAKU_ADDR1 = @RENRAKU_ADDR1")
            sbSQL.Append(",RENRAKU_ADDR2 = @RENRAKU_ADDR2")
            sbSQL.Append(",RENRAKU_ADDR3 = @RENRAKU_ADDR3")
            sbSQL.Append(",RENRAKU_TEL1 = @RENRAKU_TEL1")
            sbSQL.Append(",RENRAKU_TEL2 = @RENRAKU_TEL2")
            sbSQL.Append(",RENRAKU_MOBILE1 = @RENRAKU_MOBILE1")
            sbSQL.Append(",RENRAKU_MOBILE2 = @RENRAKU_MOBILE2")
            sbSQL.Append(",RENRAKU_FAX = @RENRAKU_FAX")
            sbSQL.Append(",RENRAKU_P_TEL_KBN = @RENRAKU_P_TEL_KBN")
            sbSQL.Append(",RENRAKU_RELATION = @RENRAKU_RELATION")
            sbSQL.Append(",RENRAKU_BIKO = @RENRAKU_BIKO")

            ' Mailing-destination (SOFU_) columns, including SOFU_KBN.
            sbSQL.Append(",SOFU_KBN = @SOFU_KBN")
            sbSQL.Append(",SOFU_MEI = @SOFU_MEI")
            sbSQL.Append(",SOFU_MEI_KANA = @SOFU_MEI_KANA")
            sbSQL.Append(",SOFU_KEISHO = @SOFU_KEISHO")
            sbSQL.Append(",SOFU_POST_CD = @SOFU_POST_CD")
            sbSQL.Append(",SOFU_ADDR1 = @SOFU_ADDR1")
            sbSQL.Append(",SOFU_ADDR2 = @SOFU_ADDR2")
            sbSQL.Append(",SOFU_ADDR3 = @SOFU_ADDR3")
            sbSQL.Append(",SOFU_TEL1 = @SOFU_TEL1")
            sbSQL.Append(",SOFU_TEL2 = @SOFU_TEL2")
            sbSQL.Append(",SOFU_FAX = @SOFU_FAX")
            sbSQL.Append(",SOFU_BIKO = @SOFU_BIKO")

            ' UPDATEID and UPDATETIME are stamped on every save. The UPDATETIME written here is
            ' the value a later LockYanushi reads back and compares.
            sbSQL.Append(",UPDATEID = @UPDATEID")
            sbSQL.Append(",UPDATETIME = @UPDATETIME")


            ' The WHERE clause has no UPDATETIME condition. Stale data is caught only if
            ' LockYanushi ran earlier on the same command and transaction.
            sbSQL.Append(" WHERE OWNER_ID = @OWNER_ID ")

            'パラメータ設定
            Dim prmDt As System.Data.DataTable = CommonMdl.CreateParamDataTable()
            ' createDate is passed in so that the stamp matches the time used by the other writes
            ' in the same save.
            AddParamDataTable_Yanushi(prmDt, createDate)

            '-------------------------------
            '3.データの設定
            '-------------------------------
            'データの設定
            If ExecSqlCommand(command, sbSQL.ToString(), prmDt, strTimeout) = False Then
                ' The SQL text and its parameters are logged on the failure path as well as the
                ' success path, both at Info level.
                logger.Info(mdlCommandTextWithParameters)
                ' The failed statement stays part of the caller's transaction. Rolling back is the
                ' caller's job.
                Return False
            End If

            logger.Info(mdlCommandTextWithParameters)
            ' True only says that ExecSqlCommand reported success. The code here does not check
            ' how many rows were affected.
            Return True

        Catch ex As Exception
            ' Exceptions thrown while building parameters or running the statement are reported as
            ' an E0028 update error.
            cMsg.DispMsg("E0028", Me._strDefaultFormText, "家主マスタの更新", "", "", "", "")
            logger.Error(ex.StackTrace)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' 家主口座テーブルの更新
    ''' </summary>
    ''' <param name="command">データベースコマンド</param>
    ''' <param name="createDate">更新日付</param>
    ''' <param name="strTimeout">コマンドタイムアウト</param>
    ''' <returns></returns>
    ''' <remarks>False:エラーあり、True:エラーなし</remarks>
    Private Function UpdYanushiKouza(ByVal command As SqlCommand, ByVal createDate As DateTime, strTimeout As String) As Boolean

        '開始ログ出力
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' cMsg is used only by the Catch. Exceptions thrown inside delYanushi_Kouza or
        ' SetYanushi_Kouza also end up there, because the Catch wraps both calls.
        Dim cMsg As New CommonMsg

        ' The owner's account rows are replaced, not merged: every existing row is deleted and
        ' then re-inserted from the screen. Both statements use the caller's command, so a
        ' rollback there restores the old rows. A failed delete returns False before the insert
        ' runs.
        Try

            '既存データの削除処理
            If delYanushi_Kouza(command, createDate, strTimeout) = False Then
                ' delYanushi_Kouza shows no message of its own, so a False here returns to the
                ' caller without any message box.
                Return False
            End If

            '家主口座マスタ入力
            If SetYanushi_Kouza(command, createDate, strTimeout) = False Then
                '処理終了
                Return False
            Else
                '処理終了
                Return True
            End If

        Catch ex As Exception
            ' This Catch also handles exceptions raised inside delYanushi_Kouza, which has no Try
            ' block of its own.
            cMsg.DispMsg("E0028", Me._strDefaultFormText, "家主口座マスタの更新", "", "", "", "")
            logger.Error(ex.StackTrace)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' 家主口座テーブルの削除
    ''' 
    ''' </summary>
    ''' <param name="command">データベースコマンド</param>
    ''' <param name="_CreateDate">作成日付</param>
    ''' <param name="_strTimeout">コマンドタイムアウト</param>
    ''' <returns></returns>
    ''' <remarks>False:エラーあり、True:エラーなし</remarks>
    Private Function delYanushi_Kouza(command As SqlCommand, ByVal _CreateDate As DateTime, _strTimeout As String) As Boolean

        '開始ログ出力
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        '家主口座マスタ情報を削除する
        '-------------------------------
        '1.ローカル変数の定義/初期化
        '-------------------------------
        Dim sbSQL As New StringBuilder

        '-------------------------------
        '2.SQL文の設定
        '-------------------------------
        'DELETE文の設定
        sbSQL.Append("DELETE FROM M_OWNER_KOUZA ")
        ' This is a physical DELETE of every account row for the owner, whatever their DFG value.
        ' DelYanushiKouza, used by DeleteSQL, only sets DFG = 1 on the same table.
        sbSQL.Append("WHERE OWNER_ID = @OWNER_ID ")

        '-------------------------------
        '3.データ取得
        '-------------------------------
        'パラメータ設定
        Dim prmDt As System.Data.DataTable = CommonMdl.CreateParamDataTable()
        ' The owner ID is read from txtOWNER_ID at run time, so the text box must still hold the
        ' ID of the record being saved.
        AddParamDataTable(prmDt, "@OWNER_ID", SqlDbType.Int, txtOWNER_ID.Text)

        'データ取得
        If ExecSqlCommand(command, sbSQL.ToString(), prmDt, _strTimeout) = False Then
            ' There is no Try here. An exception from ExecSqlCommand passes straight to the
            ' caller's handler.
            logger.Info(mdlCommandTextWithParameters)
            Return False
        End If

        logger.Info(mdlCommandTextWithParameters)
        ' Removing zero rows (an owner with no accounts yet) does not by itself make this method
        ' return False, since only ExecSqlCommand's result is checked.
        Return True

    End Function

#Region "データの削除処理"
    ''' <summary>
    ''' データの削除
    ''' </summary>
    ''' <returns>
    ''' 0:正常終了
    ''' 9:失敗
    ''' </returns>
    ''' <remarks></remarks>
    Private Function DeleteSQL() As Integer

        '開始ログ出力
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Returns 0 on success and 9 on any failure. The Finally closes the connection on every
        ' path, including the early Return 9.
        Try

            '処理日付の取得
            Dim cCommon As New Common
            ' One timestamp is taken before any write, so every row flagged in this transaction
            ' gets the same UPDATETIME.
            Dim _CreateDate As DateTime = cCommon.GetDateTime


            'DBオープン
            If ConnectionSet(Nothing) = False Then
                ' The connection could not be opened. No transaction exists yet, so there is
                ' nothing to roll back.
                Return 9
            End If

            'DBコマンドタイムアウト取得
            Dim _strTimeout As String = CStr(CommonMdl.GetDBCommandTimeOutSet())


            'SQLクエリ設定
            Using command As SqlCommand = New SqlCommand()
                ' The transaction is started on the form-level connection Con that ConnectionSet
                ' opened. Each helper below receives this command and therefore runs inside it.
                Dim sqlTrn As SqlTransaction = Con.BeginTransaction()
                'クエリのトランザクションを開始
                command.Connection = Con
                ' SqlCommand refuses to execute on a connection with a pending transaction unless
                ' Transaction is set. It is assigned before any helper runs for that reason.
                command.Transaction = sqlTrn

                '家主マスタテーブルのロック処理
                Dim blnInsUpd As Boolean = LockYanushi(command)

                '家主マスタテーブルの更新
                If blnInsUpd = True Then
                    '家主マスタの削除
                    blnInsUpd = DelYanushi(command, _CreateDate, _strTimeout)
                End If

                '家主口座マスタテーブルの更新
                If blnInsUpd = True Then
                    '家主口座マスタの削除
                    blnInsUpd = DelYanushiKouza(command, _CreateDate, _strTimeout)
                End If

                '家主振込先マスタテーブルの更新
                If blnInsUpd = True Then
                    '家主振込先マスタの削除
                    blnInsUpd = DelYanushiFurikomi(command, _CreateDate, _strTimeout)
                End If


                ' Each step runs only if every earlier step returned True, so the first failure
                ' skips the rest. For example, if M_OWNER is flagged but the M_OWNER_KOUZA update
                ' fails, the rollback also clears the M_OWNER flag. It also releases the row lock
                ' from LockYanushi.
                If blnInsUpd = True Then
                    '全てのレコードがコミットされます。
                    sqlTrn.Commit()
                    ' Returning from inside Using disposes the command before the Finally closes
                    ' the connection.
                    Return 0
                Else
                    'すべての操作が元に戻りデータ変更前の状態になります。
                    sqlTrn.Rollback()
                    ' A False from any step, the lock step included, ends here. Every change made
                    ' in this transaction is undone.
                    Return 9
                End If

            End Using

        Catch ex As Exception
            ' Exceptions are logged only. No message box is shown from this method.
            logger.Error(ex.StackTrace)
            ' The caller sees only the number 9, with no way to tell which step failed.
            Return 9
        Finally
            'DBクローズ
            ConnectionClose()
        End Try

    End Function

    ''' <summary>
    ''' Logically deletes the owner by setting DFG = 1 and stamping the updater instead of removing
    ''' the row. It takes the caller's command so the change commits or rolls back with the rest of
    ''' DeleteSQL.
    ''' </summary>
    Private Function DelYanushi(ByVal command As SqlCommand, ByVal createDate As DateTime, strTimeout As String) As Boolean

        '開始ログ出力
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' cMsg is used only for the exception message.
        Dim cMsg As New CommonMsg

        Try

            '-------------------------------
            '1.ローカル変数の定義/初期化
            '-------------------------------
            Dim sbSQL As New StringBuilder

            '-------------------------------
            '2.SQL文の設定
            '-------------------------------
            'SQL文の設定
            sbSQL.Append("UPDATE M_OWNER SET ")

            ' The flag value is joined into the SQL text as the literal "DFG = 1". Only the ID and
            ' the stamp values are parameters.
            sbSQL.Append("DFG = " & 1)

            sbSQL.Append(",UPDATEID = @UPDATEID")
            sbSQL.Append(",UPDATETIME = @UPDATETIME")


            ' Only the row with this OWNER_ID is changed. That row is locked beforehand when
            ' called from DeleteSQL.
            sbSQL.Append(" WHERE OWNER_ID = @OWNER_ID ")

            'パラメータ設定
            Dim prmDt As System.Data.DataTable = CommonMdl.CreateParamDataTable()
            ' The ID is converted from the text box as an Int parameter, so the box must still
            ' hold the loaded owner's ID.
            AddParamDataTable(prmDt, "@OWNER_ID", SqlDbType.Int, txtOWNER_ID.Text)
            ' The logged-in user's ID is recorded as the updater.
            AddParamDataTable(prmDt, "@UPDATEID", SqlDbType.VarChar, CommonMdl.sLoginInfo.LoginUserID)
            ' The shared DeleteSQL timestamp goes in as DateTime2, so all three tables record the
            ' same time.
            AddParamDataTable(prmDt, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            '-------------------------------
            '3.データの設定
            '-------------------------------
            'データの設定
            If ExecSqlCommand(command, sbSQL.ToString(), prmDt, strTimeout) = False Then
                ' Failure is logged and returned with no message box. DeleteSQL responds by
                ' rolling back.
                logger.Info(mdlCommandTextWithParameters)
                Return False
            End If

            ' The statement text is logged on success as well, at Info level.
            logger.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            ' An exception is reported as E0028 with the owner-master delete label, then turns
            ' into False so DeleteSQL rolls back.
            cMsg.DispMsg("E0028", Me._strDefaultFormText, "家主マスタの削除", "", "", "", "")
            logger.Error(ex.StackTrace)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Flags every M_OWNER_KOUZA row of the owner with DFG = 1 and stamps the updater, all in
    ''' DeleteSQL's transaction. This is a different method from delYanushi_Kouza, which physically
    ''' deletes the rows.
    ''' </summary>
    Private Function DelYanushiKouza(ByVal command As SqlCommand, ByVal createDate As DateTime, strTimeout As String) As Boolean

        '開始ログ出力
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' cMsg is used only for the exception message.
        Dim cMsg As New CommonMsg

        ' Any exception becomes False, so DeleteSQL rolls back the flags already set on M_OWNER.
        Try

            '-------------------------------
            '1.ローカル変数の定義/初期化
            '-------------------------------
            Dim sbSQL As New StringBuilder

            '-------------------------------
            '2.SQL文の設定
            '-------------------------------
            'SQL文の設定
            sbSQL.Append("UPDATE M_OWNER_KOUZA SET ")

            ' Same literal flag as on M_OWNER. Every account row matching the ID is flagged.
            sbSQL.Append("DFG = " & 1)

            sbSQL.Append(",UPDATEID = @UPDATEID")
            sbSQL.Append(",UPDATETIME = @UPDATETIME")


            sbSQL.Append(" WHERE OWNER_ID = @OWNER_ID ")

            'パラメータ設定
            Dim prmDt As System.Data.DataTable = CommonMdl.CreateParamDataTable()
            ' Same three parameters as DelYanushi, so the owner and its accounts carry the same
            ' updater and time.
            AddParamDataTable(prmDt, "@OWNER_ID", SqlDbType.Int, txtOWNER_ID.Text)
            AddParamDataTable(prmDt, "@UPDATEID", SqlDbType.VarChar, CommonMdl.sLoginInfo.LoginUserID)
            AddParamDataTable(prmDt, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            '-------------------------------
            '3.データの設定
            '-------------------------------
            'データの設定
            If ExecSqlCommand(command, sbSQL.ToString(), prmDt, strTimeout) = False Then
                ' On failure DeleteSQL skips DelYanushiFurikomi and rolls back.
                logger.Info(mdlCommandTextWithParameters)
                Return False
            End If

            logger.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            ' The message label names the account master, so the user can tell which table failed.
            cMsg.DispMsg("E0028", Me._strDefaultFormText, "家主口座マスタの削除", "", "", "", "")
            logger.Error(ex.StackTrace)
            Return False

        End Try

    End Function


    ''' <summary>
    ''' Flags every M_OWNER_TRANSFER row of the owner with DFG = 1. It is the last step of
    ''' DeleteSQL, so its result alone decides between commit and rollback once the earlier steps
    ''' have succeeded.
    ''' </summary>
    Private Function DelYanushiFurikomi(ByVal command As SqlCommand, ByVal createDate As DateTime, strTimeout As String) As Boolean

        '開始ログ出力
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' cMsg is used only for the exception message.
        Dim cMsg As New CommonMsg

        ' Any exception becomes False, which rolls back the owner and account flags set earlier.
        Try

            '-------------------------------
            '1.ローカル変数の定義/初期化
            '-------------------------------
            Dim sbSQL As New StringBuilder

            '-------------------------------
            '2.SQL文の設定
            '-------------------------------
            'SQL文の設定
            sbSQL.Append("UPDATE M_OWNER_TRANSFER SET ")

            ' Same literal flag as the other two tables.
            sbSQL.Append("DFG = " & 1)

            sbSQL.Append(",UPDATEID = @UPDATEID")
            sbSQL.Append(",UPDATETIME = @UPDATETIME")


            sbSQL.Append(" WHERE OWNER_ID = @OWNER_ID ")

            'パラメータ設定
            Dim prmDt As System.Data.DataTable = CommonMdl.CreateParamDataTable()
            ' Same ID, updater and timestamp parameters as the other two delete steps.
            AddParamDataTable(prmDt, "@OWNER_ID", SqlDbType.Int, txtOWNER_ID.Text)
            AddParamDataTable(prmDt, "@UPDATEID", SqlDbType.VarChar, CommonMdl.sLoginInfo.LoginUserID)
            AddParamDataTable(prmDt, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            '-------------------------------
            '3.データの設定
            '-------------------------------
            'データの設定
            If ExecSqlCommand(command, sbSQL.ToString(), prmDt, strTimeout) = False Then
                ' Failure returns False and DeleteSQL rolls back the whole transaction.
                logger.Info(mdlCommandTextWithParameters)
                Return False
            End If

            logger.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            ' An exception is reported as E0028 with the transfer-information master delete label.
            cMsg.DispMsg("E0028", Me._strDefaultFormText, "家主振込情報マスタの削除", "", "", "", "")
            logger.Error(ex.StackTrace)
            Return False

        End Try

    End Function

#End Region


#Region "Control Event"
    ''' <summary>
    ''' Acts only when this option becomes checked. The event raised when it is unchecked is
    ''' ignored, and the other option's handler sets grpGENDER. Disabling the group does not clear
    ''' the gender already chosen in it.
    ''' </summary>
    Private Sub OptHojin_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optHojin.CheckedChanged
        '区分　：法人
        If optHojin.Checked Then
            '性別のコントロールを無効とする
            grpGENDER.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Re-enables the gender group when the individual option becomes checked. Whatever was chosen
    ''' in the group while it was disabled is still there.
    ''' </summary>
    Private Sub OptKojin_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optKojin.CheckedChanged
        '区分　：個人
        If optKojin.Checked Then
            '性別のコントロールを有効とする
            grpGENDER.Enabled = True
        End If
    End Sub
#End Region

#Region "Vaildatingイベント"
    ''' <summary>
    ''' 家主IDの検証
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TxtOWNER_ID_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtOWNER_ID.Validating

        ' CheckOwnerExist receives this form and -1 along with the parsed ID. Its result decides
        ' which mode rule below applies.
        Dim cControl As New CommonControl
        ' Both error messages use the label 家主ID.
        Dim cMsg As New CommonMsg


        ' A blank ID skips the existence check. A blank or valid ID clears the failure flag.
        If Not String.IsNullOrWhiteSpace(txtOWNER_ID.Text) Then
            '家主ID=ユニークチェック
            If cControl.CheckOwnerExist(CInt(txtOWNER_ID.Text), Me, -1) Then
                ' 家主マスタに存在する場合
                If intMode = 1 Then
                    ' In intMode 1 an ID that already exists is rejected. When the ID exists in
                    ' other modes, the code falls through and clears the flag.
                    cMsg.DispMsg("E0011", Me._strDefaultFormText, "家主ID", "", "", "", "")
                    '-------------------------------
                    '5.指定されたコントロールにフォーカスを設定します。
                    '-------------------------------
                    Me.txtOWNER_ID.SelectAll()
                    ' e.Cancel is not set, so WinForms still lets focus leave the box. The handler
                    ' puts focus back itself and records the failure in _isValidationFailed.
                    Me.txtOWNER_ID.Focus()
                    ' The flag is form-wide and shared by every Validating handler. Code that
                    ' saves reads it as the result of the most recent validation.
                    Me._isValidationFailed = True
                    ' Returning here skips the reset below, so the True flag remains.
                    Return
                End If
            ElseIf intMode = 2 OrElse intMode = 3 Then
                ' intMode 2 and 3 require the ID to exist. A non-existent ID gives E0022. In any
                ' other mode a non-existent ID is accepted.
                cMsg.DispMsg("E0022", Me._strDefaultFormText, "家主ID", "", "", "", "")
                '-------------------------------
                '5.指定されたコントロールにフォーカスを設定します。
                '-------------------------------
                Me.txtOWNER_ID.SelectAll()
                Me.txtOWNER_ID.Focus()
                ' Same handling as the duplicate case: focus goes back to the box and the flag is
                ' set.
                Me._isValidationFailed = True
                Return
            End If
        End If
        ' Reached for a blank ID, for an ID that passes the mode rule, and for any intMode without
        ' a rule. Because of this, validating a good value clears a failure left by an earlier
        ' field.
        Me._isValidationFailed = False

    End Sub

    ''' <summary>
    ''' Each Validating handler in this region follows one pattern. It checks the text with a Common
    ''' helper. If the check fails, it shows E0103 with the field label, selects the text, refocuses
    ''' the box and sets _isValidationFailed. If it passes, it clears the flag.
    ''' </summary>
    Private Sub TxtTEL1_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTEL1.Validating
        ' A new Common instance is created on every validation, just to call the checker.
        Dim cImpFnc As New Common
        Dim cMsg As New CommonMsg

        ' TEL1の入力チェック
        If cImpFnc.IsValidTelNumber(txtTEL1.Text) = False Then
            ' The field label is the first substitution in E0103, so one message code serves every
            ' field.
            cMsg.DispMsg("E0103", Me._strDefaultFormText, "TEL1", "", "", "", "")
            Me.txtTEL1.SelectAll()
            Me.txtTEL1.Focus()
            Me._isValidationFailed = True
            Return
        End If

        ' This resets the flag even if another field failed earlier. The flag only describes this
        ' field.
        Me._isValidationFailed = False

    End Sub

    ''' <summary>
    ''' Same telephone rule as TEL1, applied to the second number.
    ''' </summary>
    Private Sub TxtTEL2_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTEL2.Validating
        Dim cImpFnc As New Common
        Dim cMsg As New CommonMsg

        ' TEL2の入力チェック
        If cImpFnc.IsValidTelNumber(txtTEL2.Text) = False Then
            cMsg.DispMsg("E0103", Me._strDefaultFormText, "TEL2", "", "", "", "")
            Me.txtTEL2.SelectAll()
            Me.txtTEL2.Focus()
            Me._isValidationFailed = True
            Return
        End If

        Me._isValidationFailed = False

    End Sub

    ''' <summary>
    ''' Mobile fields use IsValidMobileNumber rather than the landline check.
    ''' </summary>
    Private Sub TxtMOBILE_TEL1_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMOBILE_TEL1.Validating
        Dim cImpFnc As New Common
        Dim cMsg As New CommonMsg

        ' 携帯1の入力チェック
        If cImpFnc.IsValidMobileNumber(txtMOBILE_TEL1.Text) = False Then
            cMsg.DispMsg("E0103", Me._strDefaultFormText, "携帯1", "", "", "", "")
            Me.txtMOBILE_TEL1.SelectAll()
            Me.txtMOBILE_TEL1.Focus()
            Me._isValidationFailed = True
            Return
        End If

        Me._isValidationFailed = False

    End Sub

    ''' <summary>
    ''' Second mobile number, same mobile rule as 携帯1.
    ''' </summary>
    Private Sub TxtMOBILE_TEL2_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMOBILE_TEL2.Validating
        Dim cImpFnc As New Common
        Dim cMsg As New CommonMsg

        ' 携帯2の入力チェック
        If cImpFnc.IsValidMobileNumber(txtMOBILE_TEL2.Text) = False Then
            cMsg.DispMsg("E0103", Me._strDefaultFormText, "携帯2", "", "", "", "")
            Me.txtMOBILE_TEL2.SelectAll()
            Me.txtMOBILE_TEL2.Focus()
            Me._isValidationFailed = True
            Return
        End If

        Me._isValidationFailed = False

    End Sub

    ''' <summary>
    ''' FAX numbers are checked with the landline telephone rule.
    ''' </summary>
    Private Sub TxtFAX_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtFAX.Validating
        Dim cImpFnc As New Common
        Dim cMsg As New CommonMsg

        ' FAXの入力チェック
        If cImpFnc.IsValidTelNumber(txtFAX.Text) = False Then
            cMsg.DispMsg("E0103", Me._strDefaultFormText, "FAX", "", "", "", "")
            Me.txtFAX.SelectAll()
            Me.txtFAX.Focus()
            Me._isValidationFailed = True
            Return
        End If

        Me._isValidationFailed = False

    End Sub

    ''' <summary>
    ''' Mail fields use IsValidMailAddress.
    ''' </summary>
    Private Sub TxtMAIL_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMAIL.Validating
        Dim cImpFnc As New Common
        Dim cMsg As New CommonMsg

        ' MAILの入力チェック
        If cImpFnc.IsValidMailAddress(txtMAIL.Text) = False Then
            cMsg.DispMsg("E0103", Me._strDefaultFormText, "メール", "", "", "", "")
            Me.txtMAIL.SelectAll()
            Me.txtMAIL.Focus()
            Me._isValidationFailed = True
            Return
        End If

        Me._isValidationFailed = False

    End Sub

    ''' <summary>
    ''' The mobile mail address uses the same mail rule as the main address.
    ''' </summary>
    Private Sub TxtMOBILE_MAIL_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMOBILE_MAIL.Validating
        Dim cImpFnc As New Common
        Dim cMsg As New CommonMsg

        ' 携帯メールの入力チェック
        If cImpFnc.IsValidMailAddress(txtMOBILE_MAIL.Text) = False Then
            cMsg.DispMsg("E0103", Me._strDefaultFormText, "携帯メール", "", "", "", "")
            Me.txtMOBILE_MAIL.SelectAll()
            Me.txtMOBILE_MAIL.Focus()
            Me._isValidationFailed = True
            Return
        End If

        Me._isValidationFailed = False

    End Sub

    ''' <summary>
    ''' The workplace phone numbers use the landline rule.
    ''' </summary>
    Private Sub TxtKINMU_TEL1_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtKINMU_TEL1.Validating
        Dim cImpFnc As New Common
        Dim cMsg As New CommonMsg

        ' 勤務先 TEL1の入力チェック
        If cImpFnc.IsValidTelNumber(txtKINMU_TEL1.Text) = False Then
            cMsg.DispMsg("E0103", Me._strDefaultFormText, "勤務先 TEL1", "", "", "", "")
            Me.txtKINMU_TEL1.SelectAll()
            Me.txtKINMU_TEL1.Focus()
            Me._isValidationFailed = True
            Return
        End If

        Me._isValidationFailed = False

    End Sub

    ''' <summary>
    ''' Second workplace number, checked the same way as 勤務先 TEL1.
    ''' </summary>
    Private Sub TxtKINMU_TEL2_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtKINMU_TEL2.Validating
        Dim cImpFnc As New Common
        Dim cMsg As New CommonMsg

        ' 勤務先 TEL2の入力チェック
        If cImpFnc.IsValidTelNumber(txtKINMU_TEL2.Text) = False Then
            cMsg.DispMsg("E0103", Me._strDefaultFormText, "勤務先 TEL2", "", "", "", "")
            Me.txtKINMU_TEL2.SelectAll()
            Me.txtKINMU_TEL2.Focus()
            Me._isValidationFailed = True
            Return
        End If

        Me._isValidationFailed = False

    End Sub

    ''' <summary>
    ''' Workplace FAX, checked with the landline rule.
    ''' </summary>
    Private Sub TxtKINMU_FAX_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtKINMU_FAX.Validating
        Dim cImpFnc As New Common
        Dim cMsg As New CommonMsg

        ' 勤務先 FAXの入力チェック
        If cImpFnc.IsValidTelNumber(txtKINMU_FAX.Text) = False Then
            cMsg.DispMsg("E0103", Me._strDefaultFormText, "勤務先 FAX", "", "", "", "")
            Me.txtKINMU_FAX.SelectAll()
            Me.txtKINMU_FAX.Focus()
            Me._isValidationFailed = True
            Return
        End If

        Me._isValidationFailed = False

    End Sub

    ''' <summary>
    ''' Contact-person phone numbers use the landline rule.
    ''' </summary>
    Private Sub TxtRENRAKU_TEL1_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtRENRAKU_TEL1.Validating
        Dim cImpFnc As New Common
        Dim cMsg As New CommonMsg

        ' 連絡先 TEL1の入力チェック
        If cImpFnc.IsValidTelNumber(txtRENRAKU_TEL1.Text) = False Then
            cMsg.DispMsg("E0103", Me._strDefaultFormText, "連絡先 TEL1", "", "", "", "")
            Me.txtRENRAKU_TEL1.SelectAll()
            Me.txtRENRAKU_TEL1.Focus()
            Me._isValidationFailed = True
            Return
        End If

        Me._isValidationFailed = False

    End Sub

    Private Sub TxtRENRAKU_TEL2_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtRENRAKU_TEL2.Validating
        Dim cImpFnc As New Common
        Dim cMsg As New CommonMsg

        ' 連絡先 TEL2の入力チェック
        If cImpFnc.IsValidTelNumber(txtRENRAKU_TEL2.Text) = False Then
            cMsg.DispMsg("E0103", Me._strDefaultFormText, "連絡先 TEL2", "", "", "", "")
            Me.txtRENRAKU_TEL2.SelectAll()
            Me.txtRENRAKU_TEL2.Focus()
            Me._isValidationFailed = True
            Return
        End If

        Me._isValidationFailed = False

    End Sub

    ''' <summary>
    ''' Contact-person mobile numbers use the mobile rule.
    ''' </summary>
    Private Sub TxtRENRAKU_MOBILE1_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtRENRAKU_MOBILE1.Validating
        Dim cImpFnc As New Common
        Dim cMsg As New CommonMsg

        ' 連絡先 携帯1の入力チェック
        If cImpFnc.IsValidMobileNumber(txtRENRAKU_MOBILE1.Text) = False Then
            cMsg.DispMsg("E0103", Me._strDefaultFormText, "連絡先 携帯1", "", "", "", "")
            Me.txtRENRAKU_MOBILE1.SelectAll()
            Me.txtRENRAKU_MOBILE1.Focus()
            Me._isValidationFailed = True
            Return
        End If

        Me._isValidationFailed = False

    End Sub

    ''' <summary>
    ''' Second contact mobile, checked the same way as 連絡先 携帯1.
    ''' </summary>
    Private Sub TxtRENRAKU_MOBILE2_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtRENRAKU_MOBILE2.Validating
        Dim cImpFnc As New Common
        Dim cMsg As New CommonMsg

        ' 連絡先 携帯2の入力チェック
        If cImpFnc.IsValidMobileNumber(txtRENRAKU_MOBILE2.Text) = False Then
            cMsg.DispMsg("E0103", Me._strDefaultFormText, "連絡先 携帯2", "", "", "", "")
            Me.txtRENRAKU_MOBILE2.SelectAll()
            Me.txtRENRAKU_MOBILE2.Focus()
            Me._isValidationFailed = True
            Return
        End If

        Me._isValidationFailed = False

    End Sub

    ''' <summary>
    ''' Contact-person FAX, checked with the landline rule.
    ''' </summary>
    Private Sub TxtRENRAKU_FAX_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtRENRAKU_FAX.Validating
        Dim cImpFnc As New Common
        Dim cMsg As New CommonMsg

        ' 連絡先 FAXの入力チェック
        If cImpFnc.IsValidTelNumber(txtRENRAKU_FAX.Text) = False Then
            cMsg.DispMsg("E0103", Me._strDefaultFormText, "連絡先 FAX", "", "", "", "")
            Me.txtRENRAKU_FAX.SelectAll()
            Me.txtRENRAKU_FAX.Focus()
            Me._isValidationFailed = True
            Return
        End If

        Me._isValidationFailed = False

    End Sub

    ''' <summary>
    ''' Mailing-destination phone numbers use the landline rule.
    ''' </summary>
    Private Sub TxtSOFU_TEL1_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSOFU_TEL1.Validating
        Dim cImpFnc As New Common
        Dim cMsg As New CommonMsg

        ' 送付先 TEL1の入力チェック
        If cImpFnc.IsValidTelNumber(txtSOFU_TEL1.Text) = False Then
            cMsg.DispMsg("E0103", Me._strDefaultFormText, "送付先 TEL1", "", "", "", "")
            Me.txtSOFU_TEL1.SelectAll()
            Me.txtSOFU_TEL1.Focus()
            Me._isValidationFailed = True
            Return
        End If

        Me._isValidationFailed = False

    End Sub

    ''' <summary>
    ''' Second mailing-destination phone, checked the same way as 送付先 TEL1.
    ''' </summary>
    Private Sub TxtSOFU_TEL2_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSOFU_TEL2.Validating
        Dim cImpFnc As New Common
        Dim cMsg As New CommonMsg

        ' 送付先 TEL2の入力チェック
        If cImpFnc.IsValidTelNumber(txtSOFU_TEL2.Text) = False Then
            cMsg.DispMsg("E0103", Me._strDefaultFormText, "送付先 TEL2", "", "", "", "")
            Me.txtSOFU_TEL2.SelectAll()
            Me.txtSOFU_TEL2.Focus()
            Me._isValidationFailed = True
            Return
        End If

        Me._isValidationFailed = False

    End Sub

    ''' <summary>
    ''' Mailing-destination FAX is the last field checked in this region. It sets or clears the
    ''' shared flag like the rest.
    ''' </summary>
    Private Sub TxtSOFU_FAX_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSOFU_FAX.Validating
        Dim cImpFnc As New Common
        Dim cMsg As New CommonMsg

        ' 送付先 FAXの入力チェック
        If cImpFnc.IsValidTelNumber(txtSOFU_FAX.Text) = False Then
            cMsg.DispMsg("E0103", Me._strDefaultFormText, "送付先 FAX", "", "", "", "")
            Me.txtSOFU_FAX.SelectAll()
            Me.txtSOFU_FAX.Focus()
            Me._isValidationFailed = True
            Return
        End If

        Me._isValidationFailed = False

    End Sub

#End Region

#Region "ボタン押下"
    ''' <summary>
    ''' One handler serves four postal-search buttons. The button is identified by comparing the
    ''' sender's Name with each button's Name.
    ''' </summary>
    Private Sub BtnPostal_Click(sender As Object, e As EventArgs) Handles btnPostal.Click, btnKinmu_Postal.Click, btnRenraku_Postal.Click, btnSofu_Postal.Click
        ' The cast succeeds because every button in the Handles list is a Button.
        Dim btn = CType(sender, Button)

        ' -1 stays in place only if the sender's name matches none of the four cases. It is then
        ' passed to frmPostal unchanged.
        Dim iMode = -1
        ' 郵便番号検索ボタン
        Select Case btn.Name
            ' The selected value goes to the frmPostal constructor together with this form. Value
            ' 4 is not used by any button here.
            Case btnPostal.Name
                ' 家主の場合
                iMode = 1
            Case btnKinmu_Postal.Name
                ' 勤務先の場合
                iMode = 2
            Case btnRenraku_Postal.Name
                ' 連絡先の場合
                iMode = 3
            Case btnSofu_Postal.Name
                ' 送付先の場合
                iMode = 5
        End Select

        ' A new lookup window is opened only while ShowPostal is False.
        If ShowPostal = False Then
            ' The constructor receives this form, so frmPostal can reach back to it.
            With New frmPostal(Me, iMode)
                ' Making this form the Owner keeps the lookup window in front of it and minimizes
                ' it along with the form.
                .Owner = Me
                .Show()
                .Activate()
            End With
        End If
        ' Show is modeless, so disabling the form blocks input while the lookup is open. This line
        ' runs even when no new window was opened. Nothing in this method enables the form again.
        Me.Enabled = False

    End Sub
#End Region

#Region "Private Method"
    ''' <summary>
    ''' Returns the input unchanged if it contains any character other than hyphens and spaces, and
    ''' an empty string otherwise. For example, "123-4567" comes back as "123-4567" with the hyphen
    ''' kept, while " - " and "" both come back as "".
    ''' </summary>
    Private Function ReplacePostCD(value As String) As String
        ' Defaults to an empty string, so an input made only of separators yields "".
        Dim strPostCD As String = ""
        ' Hyphens and spaces are removed only for this length test. The value returned is never
        ' stripped.
        If value.Replace("-", "").Replace(" ", "").Length > 0 Then
            strPostCD = value
        End If
        ' The result is returned by assigning to the function name.
        ReplacePostCD = strPostCD
    End Function

#End Region


End Class
