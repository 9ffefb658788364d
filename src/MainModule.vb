''' <summary>
''' Runs application startup. If the database settings load, it sets up logging and loads messages.
''' It refuses to start when the terminal clock is not later than the newest operation-log entry,
''' then writes a start log and chooses a form from the newest T_AUTHINFO row. When that row's
''' encrypted expiry is missing, null or past, ExecAuthProc posts the license-key HMAC, the hashed
''' terminal ID and the trial flag to the authentication URL. A result of 2 opens the login form, 1
''' opens the license form, and any other value ends the program with no form. _masterSecret must be
''' set before CheckExpDate runs, because decryption, hashing and re-encryption all use it.
''' </summary>
Module MainModule

    ''' <summary>
    ''' Source name passed to every operation-log entry and displayed message in this module, and
    ''' also used as the custom log name.
    ''' </summary>
    Private Const csHasseiMoto As String = "起動初期処理"

    Private Const csProcClass_Auth As Integer = 1

    ''' <summary>
    ''' Processing class passed to GetAuthUrl when ExecAuthProc builds the URL it posts to.
    ''' </summary>
    Private Const csProcClass_Login As Integer = 2

    ''' <summary>
    ''' Key from the INI file, shared by DecryptDate, GenerateHMACSHA256 and EncryptDate, so the
    ''' expiry written by UpdAuthInfo can be read back by CheckExpDate.
    ''' </summary>
    Private _masterSecret As String

    ''' <summary>
    ''' Passed to GetPostSendTimeOut, whose False result stops authentication, and then used as the
    ''' POST timeout.
    ''' </summary>
    Private _intPostSendTimeOut As Integer

    Public comDBIni As CommonDBIniFile = New CommonDBIniFile()

    Private ReadOnly _log4netLogName As String = csHasseiMoto

    Private ReadOnly com As Common = New Common

    ''' <summary>
    ''' Set True only when a trial license comes back as expired, and handed to frmLicenseAuth when
    ''' Main opens it.
    ''' </summary>
    Private _dispCommentFlg As Boolean = False

    ''' <summary>
    ''' アプリケーションのメイン エントリ ポイントです。
    ''' </summary>
    <STAThread>
    Public Sub Main()
        Application.EnableVisualStyles()
        ' When the database settings cannot be read, nothing below runs and Main returns without
        ' showing any form.
        If comDBIni.IsGetDbCon Then
            Try
                'log4net.config読込 ：SQLServer保存先設定
                GetLog4NetSQLDefaultPath()
                GetLogOutPutLevel()
                CreateCustomLog(_log4netLogName)
                'メッセージマスタ読込
                If MsgInit() = False Then
                    Return
                End If
                'システム日付⇔操作ログ登録日付の比較
                If CheckSysDate() = False Then
                    Return
                End If
                'システムログインログ書き込み
                If Not FuncOperationLog(CreateOperationLog(0, csHasseiMoto, "起動初期処理　開始")) Then
                    Return
                End If
                ' Must be assigned before CheckExpDate, which decrypts the stored expiry with this
                ' key.
                _masterSecret = comDBIni.EncryptKey
                '認証キーチェック結果で処理を分岐
                Dim checkResult As Integer = CheckExpDate()
                ' Only 2 and 1 open a form. Values such as 0 or 9 from ExecAuthProc fall through,
                ' and the application exits.
                If checkResult.Equals(2) Then
                    Using frm As New frmLogin()
                        Application.Run(frm)
                    End Using
                ElseIf checkResult.Equals(1) Then
                    Using frm As New frmLicenseAuth(Nothing, _dispCommentFlg)
                        Application.Run(frm)
                    End Using
                End If
            Catch ex As Exception
                ' Any startup exception is shown and its stack trace is logged, after which Main
                ' returns with no form.
                MessageBox.Show(ex.Message)
                log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod().Name).Error(ex.StackTrace)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' システム日付と操作ログ登録日付の比較
    ''' </summary>
    ''' <returns></returns>
    Private Function CheckSysDate() As Boolean
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod().Name)

        Dim format As CommonFormat = New CommonFormat
        Dim msg As CommonMsg = New CommonMsg

        Dim dt As DataTable
        Dim dr As DataRow

        Dim sbuilder As New System.Text.StringBuilder
        ' The current time is formatted with the same CNGStringDateTime as the stored CREATEDATE,
        ' so the two values can be compared directly below.
        Dim dtSysDate As String = format.CNGStringDateTime(Now())
        Try
            'SQL文の作成
            sbuilder.Append("SELECT TOP 1 a.CREATEDATE ")
            sbuilder.Append("  FROM T_OPERATIONLOG a ")
            sbuilder.Append(" ORDER BY a.CREATEDATE DESC")

            ' Fetches only the single newest CREATEDATE from the operation log.
            dt = GetDataTable(sbuilder.ToString())
            mdlCommandTextWithParameters = sbuilder.ToString()
            logger.Info(mdlCommandTextWithParameters)

            'レコードを取得できた場合
            If dt.Rows.Count = 1 Then
                dr = dt.Rows(0)
                ' A current time equal to or earlier than the last log entry means the clock is
                ' behind the recorded history. For example, a last entry at 10:00 and a clock
                ' showing 09:59 stops startup.
                If dtSysDate <= format.CNGStringDateTime(dr("CREATEDATE")) Then
                    msg.DispMsg("E0112", csHasseiMoto, "起動", "端末の日付をご確認ください")
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 認証期限日のチェック
    ''' </summary>
    ''' <returns>2:ログイン画面へ遷移、1:ライセンス認証画面へ遷移、その他:処理終了</returns>
    Private Function CheckExpDate() As Integer
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod().Name)

        Dim cmnFormat As CommonFormat = New CommonFormat
        Dim msg As CommonMsg = New CommonMsg
        Dim com As New Common

        Dim dt As DataTable
        Dim dr As DataRow

        Dim sbuilder As New System.Text.StringBuilder
        Try
            'SQL文の作成
            sbuilder.Append("SELECT TOP 1 a.EXP_DATE FROM T_AUTHINFO a ")
            sbuilder.Append("ORDER BY a.UPDATETIME DESC")
            ' Only the most recently updated T_AUTHINFO row decides the outcome.
            dt = GetDataTable(sbuilder.ToString())
            mdlCommandTextWithParameters = sbuilder.ToString()
            logger.Info(mdlCommandTextWithParameters)
            'レコードを取得した場合
            If dt.Rows.Count <> 0 Then
                dr = dt.Rows(0)
                'EXP_DATEがNULLの場合、認証処理を行なう
                If IsDBNull(dr("EXP_DATE")) Then
                    Return ExecAuthProc()
                Else
                    'EXP_DATEはNULLでない場合、末日が格納されている（昨日以前の日付が格納されている場合、再度認証処理実施）
                    '利用期限のDB取得値
                    Dim utilizeDeadline As Date = com.DecryptDate(dr("EXP_DATE").ToString(), _masterSecret)
                    'CNGLong型に変換した利用期限
                    Dim limitDate As Long = cmnFormat.CNGLong(DateTime.Parse(CStr(utilizeDeadline)))
                    'CNGLong型に変換した現在の日付
                    Dim nowDate As Long = cmnFormat.CNGLong(DateTime.Parse(Format(Date.Today, "yyyy/MM/dd")))
                    '利用期限が現在の日付より前の場合、認証処理を行なう
                    If nowDate.CompareTo(limitDate) > 0 Then
                        Return ExecAuthProc()
                    End If
                End If
            Else
                Return ExecAuthProc()
            End If
            ' A valid stored expiry goes straight to the login form without contacting the server.
            Return 2
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace)
        End Try
    End Function


    Private Function ExecAuthProc() As Integer
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        Dim msg As CommonMsg = New CommonMsg
        Dim dt As DataTable
        Dim dr As DataRow
        Dim sbuilder As New System.Text.StringBuilder
        Try
            sbuilder.Append("SELECT TOP 1 a.LICENSE_KEY, a.TRIAL_FLG, a.EXP_DATE ")
            sbuilder.Append("  FROM T_AUTHINFO a ")
            sbuilder.Append("ORDER BY a.UPDATETIME DESC")
            dt = GetDataTable(sbuilder.ToString())
            mdlCommandTextWithParameters = sbuilder.ToString()
            logger.Info(mdlCommandTextWithParameters)
            ' With no authentication record there is no key to send, so the license-entry form is
            ' requested.
            If dt.Rows.Count = 0 Then
                Return 1
            Else
                '操作ログ書き込み
                If Not FuncOperationLog(CreateOperationLog(0, csHasseiMoto, "ライセンス認証処理開始")) Then
                    logger.Error(msg.GetMsg("E0001", "操作ログ"))
                    ' A failed start log returns 0, which Main treats as stop.
                    Return 0
                End If
                dr = dt.Rows(0)
                'ライセンスキー
                Dim licenseKey As String = dr("LICENSE_KEY").ToString
                'ライセンスキーはGenerateHMACSHA256に設定するデータであるため、ここでは復号しない
                '端末ID
                Dim terminalId As String
                'パスワード（ハッシュ化）
                Dim password As String = com.GenerateHMACSHA256(_masterSecret, licenseKey)

                '１． 端末IDを取得
                terminalId = com.GetUUID()
                ' An empty device ID ends startup with code 9.
                If String.IsNullOrEmpty(terminalId) Then
                    msg.DispMsg("E0028", csHasseiMoto, "端末IDの取得")
                    Return 9
                End If
                '２． 取得した端末IDをハッシュ化
                Dim hashedTerminalId As String = GetSHA256Hash(terminalId)

                If Not com.GetPostSendTimeOut(_intPostSendTimeOut) Then
                    msg.DispMsg("E0108", csHasseiMoto, "設定ファイルのPOST送信時タイムアウト時間(POSTSendTimeOut)")
                    Return 9
                End If
                Dim url As String = com.GetAuthUrl(csProcClass_Login)
                '試用期間フラグ
                Dim isTrial As String
                ' Any TRIAL_FLG that FncConvZeno does not turn into zero is sent as "1".
                If com.FncConvZeno(dr("TRIAL_FLG")).Equals(0D) Then
                    isTrial = 0.ToString
                Else
                    isTrial = 1.ToString
                End If
                ' Item1 is the numeric result and Item2 is a text value. Both are read below.
                Dim result = com.RunBatchProcessAsync(url, _intPostSendTimeOut, isTrial, password, hashedTerminalId)

                ' A zero Item1 means the server did not grant use. A trial reported as "expired"
                ' goes to the license form with the comment flag set, and every other zero result
                ' shows an error and ends with 9.
                If com.FncConvZeno(result.Item1).Equals(0D) Then
                    If isTrial.Equals(1.ToString) AndAlso result.Item2.Equals("expired") Then
                        _dispCommentFlg = True
                        Return 1
                    Else
                        msg.DispMsg("E0028", csHasseiMoto, "認証")
                        ' The failure log is attempted, but 9 is returned whether or not the log
                        ' is written.
                        If Not FuncOperationLog(CreateOperationLog(0, csHasseiMoto, "認証処理終了（NG）")) Then
                            logger.Error(msg.GetMsg("E0001", "操作ログ"))
                            Return 9
                        End If
                        Return 9
                    End If
                Else
                    If (isTrial.Equals(0.ToString)) Then
                        ' For a full license, Item1 is a month count. For example, 12 sets the
                        ' next expiry to today plus 12 months.
                        Dim expireDuration As Integer = com.FncConvZeno(result.Item1)
                        Dim nextExpireDate As Date = DateTime.Parse(Format(Date.Today, "yyyy/MM/dd")).AddMonths(expireDuration)

                        Dim flg = UpdateSQL(licenseKey, nextExpireDate)
                        ' UpdateSQL returns 0 or 9, so any value other than 9 counts as a saved
                        ' expiry.
                        If Not flg.Equals(9) Then
                            GoTo CONTINUE_HANDLER
                        End If
                        Return 9
                    Else
                        ' A trial stores the server's end date in authResultTrialEndDate and
                        ' writes nothing to T_AUTHINFO.
                        authResultTrialEndDate = result.Item2
                    End If
                End If
' Reached by the trial branch falling through and by the GoTo after a successful expiry update.
CONTINUE_HANDLER:
                If Not FuncOperationLog(CreateOperationLog(0, csHasseiMoto, "認証処理終了（OK）")) Then
                    logger.Error(msg.GetMsg("E0001", "操作ログ"))
                    Return 9
                End If
                Return 2
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace)
            Return 9
        End Try
    End Function

    ''' <summary>
    ''' 使用期限日の更新用SQL処理
    ''' </summary>
    ''' <param name="pLicenseKey"></param>
    ''' <param name="pExpDate"></param>
    ''' <returns></returns>
    Private Function UpdateSQL(pLicenseKey As String, pExpDate As Date) As Integer
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        Dim com As Common = New Common
        Dim sbuilder As New System.Text.StringBuilder
        ' The timestamp is taken before connecting and becomes UPDATETIME, which makes this row
        ' the newest on the next startup.
        Dim createDate As Date = com.GetDateTime
        Dim strTimeout As String

        Try
            'DB接続
            If Not ConnectionSet(Nothing) Then
                Return 9
            End If
            strTimeout = CStr(GetDBCommandTimeOutSet())
            Using cm As New SqlClient.SqlCommand()
                ' The update runs in a transaction on Con, committed on success and rolled back
                ' when UpdAuthInfo reports failure.
                Dim TransAction As SqlClient.SqlTransaction = Con.BeginTransaction()
                cm.Connection = Con
                cm.Transaction = TransAction

                If Not UpdAuthInfo(cm, createDate, strTimeout, pLicenseKey, pExpDate) Then
                    TransAction.Rollback()
                    Return 9
                Else
                    TransAction.Commit()
                    Return 0
                End If
            End Using
        Catch ex As Exception
            logger.Error(ex.StackTrace)
            Return 9
        Finally
            ' Finally closes the connection on every path, including the Returns inside Try.
            ConnectionClose()
        End Try
    End Function

    ''' <summary>
    ''' T_AUTHINFOの更新処理
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="createDate"></param>
    ''' <param name="strTimeout"></param>
    ''' <param name="pLicenseKey"></param>
    ''' <param name="pExpDate"></param>
    ''' <returns></returns>
    Private Function UpdAuthInfo(command As SqlClient.SqlCommand, createDate As Date, strTimeout As String,
                                 pLicenseKey As String, pExpDate As Date) As Boolean
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        Dim msg As CommonMsg = New CommonMsg
        Try
            Dim sbuilder As New System.Text.StringBuilder
            ' Updates every row whose LICENSE_KEY matches, setting both the expiry and the update
            ' time.
            sbuilder.Append("UPDATE T_AUTHINFO SET ")
            sbuilder.Append(" EXP_DATE = @EXP_DATE")
            sbuilder.Append(",UPDATETIME = @UPDATETIME")
            sbuilder.Append(" WHERE LICENSE_KEY = @LICENSE_KEY ")

            Dim dt As DataTable = CreateParamDataTable()
            AddParamDataTable(dt, "@LICENSE_KEY", SqlDbType.VarChar, pLicenseKey)

            ' Encrypted with the same _masterSecret that CheckExpDate passes to DecryptDate.
            Dim encExpDate As String = com.EncryptDate(pExpDate, _masterSecret)
            AddParamDataTable(dt, "@EXP_DATE", SqlDbType.VarChar, encExpDate)
            AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            If Not ExecSqlCommand(command, sbuilder.ToString, dt, strTimeout) Then
                ' The command text is logged on both success and failure.
                logger.Info(mdlCommandTextWithParameters)
                Return False
            Else
                logger.Info(mdlCommandTextWithParameters)
                Return True
            End If
        Catch ex As Exception
            ' On an exception the user sees an error, and the False result makes UpdateSQL roll
            ' back.
            msg.DispMsg("E0028", csHasseiMoto, "ライセンス認証情報の使用期限日の更新")
            logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function


End Module
