' Registers this installation's license with a remote authentication service and records the
' result in the T_AUTHINFO table, either from a key the user types or as a trial with a generated
' key. Load reads the shared secret and the POST timeout into fields, then DispAuthInfo decides
' which buttons show. Both buttons follow the same path: HMAC the key with the secret, hash the
' device UUID, post both to the first auth URL, turn the reply into an integer with FncConvZeno,
' and on a non-zero reply upsert T_AUTHINFO through InsertSQL and InsAuthInfo inside one
' transaction. On success the form hides, any open menu form is closed and a new login form is
' shown; on failure the form closes.
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Text
Imports System.Text.RegularExpressions

Public Class frmLicenseAuth
    '/* ログ出力 */
    Private ReadOnly _log4netLogName As String = "ライセンス認証"
    Private ReadOnly comMsg As CommonMsg = New CommonMsg
    Private ReadOnly com As Common = New Common
    ''' <summary>
    ''' Parent form passed to the constructor; it is only tested for Nothing, to tell whether the
    ''' form was opened from another screen.
    ''' </summary>
    Private _frm As Form
    ''' <summary>
    ''' When True the expiry comment label is shown and, with no parent form, the trial button is
    ''' hidden.
    ''' </summary>
    Private _dispFlg As Boolean
    ''' <summary>
    ''' Secret read from comDBIni on load; it is the HMAC key for license keys and the key for
    ''' EncryptDate in InsAuthInfo.
    ''' </summary>
    Private _masterSecret As String
    ''' <summary>
    ''' Filled by reference from the settings file on load and passed as the timeout for every POST
    ''' to the auth service.
    ''' </summary>
    Private _intPostSendTimeOut As Integer

    ''' <summary>
    ''' 画面初期処理を行います　
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(Optional ByVal frmOya As frmAuthInfo = Nothing, Optional ByVal dispCommentFlg As Boolean = False)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _frm = frmOya
        ' The defaults make the form run standalone with the trial button available.
        _dispFlg = dispCommentFlg
    End Sub

    ''' <summary>
    '''  起動時イベントクラス　
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FrmLicenseAuth_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' These locals shadow the comMsg field for the rest of Load.
        Dim comFmt As CommonFormat = New CommonFormat
        Dim comMsg As CommonMsg = New CommonMsg

        '/**************************************************************************
        '*             キーの押下動作追加処理
        '**************************************************************************/
        Me.KeyPreview = True
        ' KeyPreview must be set first so the form sees key presses before the focused control
        ' does.
        AddHandler Me.KeyDown, AddressOf FrmLicenseAuth_KeyDown

        '/* コントロールのイベントを設定 */
        Call setCtrlEvent()

        ' Custom logging is set up before MsgInit and the settings reads, so their failures can be
        ' logged.
        Call CreateCustomLog(_log4netLogName)

        '/* メッセージファイル読込 */
        If Not MsgInit() Then
            Me.Close()
        End If

        ' Must be read before either button is used, because both HMAC calls depend on it.
        _masterSecret = comDBIni.EncryptKey

        ' A missing or unreadable timeout setting ends the form before any display setup runs.
        If Not com.GetPostSendTimeOut(_intPostSendTimeOut) Then
            comMsg.DispMsg("E0108", Me.Text, "設定ファイルのPOST送信時タイムアウト時間(POSTSendTimeOut)", "", "", "", "")
            Me.Close()
            Exit Sub
        End If

        '/* 入力項目の状態で遷移元を判断し表示モードを切り替える */
        DispAuthInfo()

    End Sub

    ''' <summary>
    '''  キーの押下動作追加クラス　
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FrmLicenseAuth_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        ' Only Enter is remapped; every other key passes through unchanged.
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter moves focus to the next control and Shift+Enter to the previous one, and
                ' Handled stops the Enter reaching the control itself.
                ProcessTabKey(Not e.Shift)
                e.Handled = True
        End Select
    End Sub

    ''' <summary>
    '''  コントロールのイベントを設定　
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub setCtrlEvent()

        ' Only the form's direct children are walked, because setEvent does not recurse into
        ' containers.
        setEvent(Me.Controls)

    End Sub

    ''' <summary>
    '''  コントロールのテキストカスタムイベント　
    ''' </summary>
    ''' <param name="Controls">フォーム上のコンポーネント</param>
    ''' <remarks>
    ''' </remarks>
    Private Sub setEvent(ByVal Controls As Object)
        ' Only TextBoxes whose ImeMode is Disable get the character filter, so the IME setting in
        ' the designer decides which boxes are restricted.
        For Each ctl As Control In Controls
            '/* コントロールがTextBoxか確認 */
            If TypeOf ctl Is TextBox Then
                If ctl.ImeMode = ImeMode.Disable Then
                    AddHandler ctl.KeyPress, AddressOf NumericAlphaUpperHyphenText_KeyPress
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Accepts digits, hyphen, uppercase A-Z and backspace; lowercase letters are rejected rather
    ''' than converted, so typing "a" adds nothing while "A" is kept.
    ''' </summary>
    Private Sub NumericAlphaUpperHyphenText_KeyPress(ByVal sender As System.Object,
                                      ByVal e As System.Windows.Forms.KeyPressEventArgs)

        '/* 数値（0～9）、英大文字(A-Z)、ハイフン、バックスペースを許可 */
        If Not ((e.KeyChar >= "0"c And e.KeyChar <= "9"c) Or (e.KeyChar = "-"c) Or (System.Text.RegularExpressions.Regex.IsMatch(e.KeyChar, "^[A-Z]+$")) Or (e.KeyChar = ControlChars.Back)) Then
            ' Marking the event handled discards the character before the TextBox inserts it.
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' ライセンスキーのマウスクリック時処理　
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' </remarks>
    Private Sub PasteLicenseKey_MouseClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLICENSE_KEY.MouseClick
        '/* クリップボードのテキストをtxtLICENSE_KEYへ貼付 */
        Me.txtLICENSE_KEY.Text = Clipboard.GetText()
    End Sub

    ''' <summary>
    ''' 認証登録状況に応じて表示内容を編集
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub DispAuthInfo()
        ' The logger is named after the current method, here "DispAuthInfo".
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Visibility follows three cases: no parent and no expiry flag shows the trial button; no
        ' parent with the expiry flag hides it; any parent hides it whatever the flag.
        Try
            '/* デフォルト:ライセンスキーをブランクにする */
            Me.txtLICENSE_KEY.Text = ""
            '/* デフォルト:ライセンス期限切れは非表示 */
            Me.LabelComment.Visible = _dispFlg
            '/* 親画面から呼ばれた場合仮認証ボタンを表示しない */
            If IsNothing(_frm) Then
                If _dispFlg = True Then
                    ' 期限切れの場合仮認証は無効
                    Me.btnTempAuth.Visible = False
                Else
                    Me.btnTempAuth.Visible = True
                End If
            Else
                Me.btnTempAuth.Visible = False
            End If
        Catch ex As Exception
            ' A failure here is reported but does not close the form.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' 認証ボタン押下時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnAuth_Click(sender As Object, e As EventArgs) Handles btnAuth.Click
        '/* ログ定義 */
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Every error inside, including a failed parse in FncConvZeno, ends in the Catch, which
        ' shows E0028 and closes the form.
        Try
            '/* 動作ログ出力 */
            If Not FuncOperationLog(CreateOperationLog(0, Me.Text, "認証処理開始")) Then
                log.Error(comMsg.GetMsg("E0001", "操作ログ", "", "", "", ""))
            End If

            ' A blank or whitespace-only key is refused before any network call, and focus returns
            ' to the key box.
            If String.IsNullOrWhiteSpace(Me.txtLICENSE_KEY.Text) Then
                comMsg.DispMsg("E0002", Me.Text, "ライセンスキー", "", "", "", "")
                Me.txtLICENSE_KEY.Focus()
                Exit Sub
            End If

            ' Only the HMAC of the typed key under _masterSecret is sent to the server, while the
            ' plain typed key is what InsertSQL stores.
            Dim pLicenseKey As String = com.GenerateHMACSHA256(_masterSecret, Me.txtLICENSE_KEY.Text)
            Dim pUUID As String = com.GetUUID()
            ' Without a device identifier no request is sent and the form closes.
            If String.IsNullOrEmpty(pUUID) Then
                comMsg.DispMsg("E0028", Me.Text, "端末IDの取得", "", "", "", "")
                Me.Close()
                Exit Sub
            End If
            ' The device identifier also goes out only as a hash.
            Dim mUUID As String = GetSHA256Hash(pUUID)
            Dim strAuthUrl As String = com.GetAuthUrl(1)
            ' Mode 0 marks a full authentication; the trial button sends 1 with the same other
            ' arguments.
            Dim datAuth = com.RunBatchProcessAsync(strAuthUrl, _intPostSendTimeOut,
                                                   0,
                                                   pLicenseKey, mUUID)

            ' Item1 holds the server's result; blank or null becomes 0 and counts as a rejection.
            Dim intAuthResult As Integer = FncConvZeno(datAuth.Item1)

            ' Zero is the rejection case: the user sees E0028, an NG log line is written, and the
            ' form closes without touching the database.
            If intAuthResult.Equals(0) Then
                comMsg.DispMsg("E0028", Me.Text, "認証", "", "", "", "")
                '/* 動作ログ出力 */
                If Not FuncOperationLog(CreateOperationLog(0, Me.Text, "認証処理終了（NG）")) Then
                    log.Error(comMsg.GetMsg("E0001", "操作ログ", "", "", "", ""))
                End If
                Me.Close()
            Else
                '/* 認証結果より期限を取得 */
                Dim intExpmonth As Integer = CInt(datAuth.Item1)
                ' The non-zero result is used as a month count added to today at midnight; a
                ' result of 12 gives today's date one year ahead at 00:00.
                Dim datExpDate = DateTime.Parse(Format(DateTime.Today, "yyyy/MM/dd")).AddMonths(intExpmonth)
                ' Only a return of 0 from InsertSQL moves on; on 9 the form stays open with no
                ' message from this method.
                If InsertSQL(Me.txtLICENSE_KEY.Text, datExpDate, 0).Equals(0) Then
                    '/* 動作ログ出力 */
                    If Not FuncOperationLog(CreateOperationLog(0, Me.Text, "認証処理終了（OK）")) Then
                        log.Error(comMsg.GetMsg("E0001", "操作ログ", "", "", "", ""))
                    End If
                    ' The form is hidden, not closed, before the menu is closed and the login form
                    ' opens.
                    Me.Hide()
                    CloseExistingForm(GetType(frmMenu))
                    '/* ログインフォームへ移動 */
                    Dim _frm As Form = New frmLogin
                    _frm.Show()
                End If
            End If
        Catch ex As Exception
            comMsg.DispMsg("E0028", Me.Text, "認証ボタン押下時の処理", "", "", "", "")
            log.Error(ex.Message)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' 仮認証ボタン押下時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnTempAuth_Click(sender As Object, e As EventArgs) Handles btnTempAuth.Click
        '/* ログ定義 */
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' Same flow as the full authentication, except that the key is generated here and business
        ' data must not exist yet.
        Try
            '/* 動作ログ出力 */
            If Not FuncOperationLog(CreateOperationLog(0, Me.Text, "仮認証処理開始")) Then
                log.Error(comMsg.GetMsg("E0001", "操作ログ", "", "", "", ""))
            End If
            '/* 既存データの有無チェック（現時点で存在していればエラーとする）。 */
            If Not IsNotExistBusinessData() Then
                comMsg.DispMsg("E0028", Me.Text, "認証", "", "", "", "")
                Me.Close()
                Exit Sub
            End If

            ' The generated key is 16 characters of A-Z and 0-9, so it matches what the key box's
            ' filter would accept.
            Dim strLicenseKey As String = GenerateLicenseKey()
            Dim pLicenseKey As String = com.GenerateHMACSHA256(_masterSecret, strLicenseKey)
            Dim pUUID As String = com.GetUUID()
            If String.IsNullOrEmpty(pUUID) Then
                comMsg.DispMsg("E0028", Me.Text, "端末IDの取得", "", "", "", "")
                Me.Close()
                Exit Sub
            End If
            Dim mUUID As String = GetSHA256Hash(pUUID)
            Dim strAuthUrl As String = com.GetAuthUrl(1)
            ' Mode 1 marks a trial request.
            Dim datAuth = com.RunBatchProcessAsync(strAuthUrl, _intPostSendTimeOut, 1, pLicenseKey, mUUID)
            ' As with the full authentication, zero or blank from the server means rejection.
            Dim dblAuthResult As Integer = FncConvZeno(datAuth.Item1)
            If dblAuthResult.Equals(0) Then
                comMsg.DispMsg("E0028", Me.Text, "認証", "", "", "", "")
                '/* 動作ログ出力 */
                If Not FuncOperationLog(CreateOperationLog(0, Me.Text, "仮認証処理終了（NG）")) Then
                    log.Error(comMsg.GetMsg("E0001", "操作ログ", "", "", "", ""))
                End If
                Me.Close()
            Else
                '/* 認証結果より試用期間を取得し、環境変数へセット */
                authResultTrialEndDate = datAuth.Item2

                ' Left at its default DateTime value, because InsAuthInfo ignores the expiry date
                ' when the trial flag is 1.
                Dim datExpDate As DateTime
                If InsertSQL(strLicenseKey, datExpDate, 1).Equals(0) Then
                    '/* 動作ログ出力 */
                    If Not FuncOperationLog(CreateOperationLog(0, Me.Text, "仮認証処理終了（OK）")) Then
                        log.Error(comMsg.GetMsg("E0001", "操作ログ", "", "", "", ""))
                    End If
                    Me.Hide()
                    CloseExistingForm(GetType(frmMenu))
                    '/* ログインフォームへ移動 */
                    Dim _frm As Form = New frmLogin
                    _frm.Show()
                End If
            End If
        Catch ex As Exception
            comMsg.DispMsg("E0028", Me.Text, "仮認証ボタン押下時の処理", "", "", "", "")
            log.Error(ex.Message)
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' フォームのDispose時イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FrmLicenceAuth_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Disposed
        ' Runs after the form has already been disposed.
        Me.Close()
    End Sub

    ''' <summary>
    ''' ライセンス認証テーブルへSQL登録を行います 
    ''' </summary>
    ''' <param name="pLicenseKey">ライセンスキー </param>
    ''' <param name="pExpDate">有効期限 </param>
    ''' <param name="pTrialFlg">試用フラグ </param>
    ''' <returns>0:正常、9:エラー</returns>
    ''' <remarks></remarks>
    Private Function InsertSQL(ByVal pLicenseKey As String, ByVal pExpDate As DateTime, ByVal pTrialFlg As Integer) As Integer
        '/* ログ定義 */
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' These locals shadow the form's com and comMsg fields inside this function.
        Dim com As Common = New Common
        Dim comMsg As CommonMsg = New CommonMsg
        Dim comFmt As CommonFormat = New CommonFormat
        Dim sb As StringBuilder = New StringBuilder
        ' One timestamp is taken up front, so CREATEDATE, UPDATETIME and the trial or auth date
        ' all come from the same instant.
        Dim createDate As DateTime = com.GetDateTime()
        Dim strTimeout As String

        ' Whatever the path, the Finally block closes the shared connection, including the early
        ' exits inside Using.
        Try
            '/* 接続文字列に含まれる"接続するデータベース"へ接続 */
            If Not ConnectionSet(Nothing) Then
                ' Returns 0 on success and 9 on any failure, which the callers test with
                ' Equals(0).
                InsertSQL = 9
                Exit Function
            End If

            '/* DBコマンドタイムアウト設定値取得 */
            strTimeout = GetDBCommandTimeOutSet()

            '/**************************************************************************
            '*             コマンド作成処理
            '**************************************************************************/
            Using command As SqlCommand = New SqlCommand
                '/* トランザクション開始 */
                Dim tran As SqlTransaction = Con.BeginTransaction
                ' The command is bound to the shared connection Con opened by ConnectionSet, and
                ' to the new transaction.
                command.Connection = Con
                command.Transaction = tran

                '/* 必要情報を登録 */
                If InsAuthInfo(command, createDate, strTimeout, pLicenseKey, pExpDate, pTrialFlg) Then
                    ' Commit happens only when InsAuthInfo reports success, and any False result
                    ' rolls the MERGE back.
                    tran.Commit()
                    InsertSQL = 0
                    Exit Function
                Else
                    tran.Rollback()
                    InsertSQL = 9
                    Exit Function
                End If
            End Using
        Catch ex As Exception
            ' Exceptions here are only logged; the caller sees 9 and shows nothing more.
            log.Error(ex.StackTrace)
            InsertSQL = 9
            Exit Function
        Finally
            '/* DB切断 */
            ConnectionClose()
        End Try
    End Function

    ''' <summary>
    ''' システムライセンス認証情報テーブル登録処理
    ''' </summary>
    ''' <param name="command">コネクション情報 </param>
    ''' <param name="createDate">システム日付時間 </param>
    ''' <param name="strTimeout">タイムアウト時間 </param>
    ''' <param name="pLicenseKey">ライセンスキー </param>
    ''' <param name="pExpDate">有効期限 </param>
    ''' <param name="pTrialFlg">試用フラグ </param>
    ''' <returns>True:正常、False:エラー</returns>
    ''' <remarks>
    ''' </remarks>
    Private Function InsAuthInfo(command As SqlCommand,
                                 createDate As DateTime,
                                 strTimeout As String,
                                 pLicenseKey As String,
                                 pExpDate As DateTime,
                                 pTrialFlg As Integer) As Boolean
        '/* ログ定義 */
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        '/* メッセージクラス */
        Dim comMsg As CommonMsg = New CommonMsg
        Dim sb As StringBuilder
        Dim paramDT As DataTable

        ' Exceptions show E0028 and return False, so InsertSQL rolls back.
        Try
            '/* 初期化 */
            sb = New StringBuilder

            ' An upsert keyed on LICENSE_KEY: an existing row gets only EXP_DATE and UPDATETIME
            ' replaced, keeping its TRIAL_FLG and dates, while a new key inserts the full row.
            sb.Append("MERGE INTO T_AUTHINFO AS a ")
            sb.Append("USING (SELECT @LICENSE_KEY AS LICENSE_KEY, @EXP_DATE AS EXP_DATE, @UPDATETIME AS UPDATETIME) AS b ")
            sb.Append("ON a.LICENSE_KEY = b.LICENSE_KEY ")
            sb.Append("WHEN MATCHED THEN ")
            sb.Append("    UPDATE SET ")
            sb.Append("        a.EXP_DATE = b.EXP_DATE, ")
            sb.Append("        a.UPDATETIME = b.UPDATETIME ")
            sb.Append("WHEN NOT MATCHED THEN ")
            sb.Append("INSERT ")
            sb.Append(" (LICENSE_KEY ")
            sb.Append(" ,TRIAL_FLG ")
            sb.Append(" ,EXP_DATE ")
            sb.Append(" ,TRIAL_START_DATE ")
            sb.Append(" ,AUTH_DATE ")
            sb.Append(" ,CREATEDATE ")
            sb.Append(" ,UPDATETIME ")
            sb.Append(" ) VALUES ")
            sb.Append(" (@LICENSE_KEY ")
            sb.Append(" ,@TRIAL_FLG ")
            sb.Append(" ,@EXP_DATE ")
            sb.Append(" ,@TRIAL_START_DATE ")
            sb.Append(" ,@AUTH_DATE ")
            sb.Append(" ,@CREATEDATE ")
            sb.Append(" ,@UPDATETIME ")
            sb.Append(" ); ")

            ' Parameters are collected in a DataTable that ExecSqlCommand applies, so no value is
            ' spliced into the SQL text.
            paramDT = CreateParamDataTable()
            AddParamDataTable(paramDT, "@LICENSE_KEY", SqlDbType.VarChar, pLicenseKey)
            AddParamDataTable(paramDT, "@TRIAL_FLG", SqlDbType.SmallInt, pTrialFlg)
            ' A full license stores its expiry encrypted with _masterSecret through EncryptDate,
            ' while a trial stores an empty string.
            If pTrialFlg.Equals(0) Then
                Dim strExpDate As String = com.EncryptDate(pExpDate, _masterSecret)
                AddParamDataTable(paramDT, "@EXP_DATE", SqlDbType.VarChar, strExpDate)
            Else
                AddParamDataTable(paramDT, "@EXP_DATE", SqlDbType.VarChar, "")
            End If
            ' A trial records today as TRIAL_START_DATE and leaves AUTH_DATE empty; a full license
            ' does the reverse.
            If pTrialFlg.Equals(0) Then
                AddParamDataTable(paramDT, "@TRIAL_START_DATE", SqlDbType.DateTime, "")
            Else
                AddParamDataTable(paramDT, "@TRIAL_START_DATE", SqlDbType.DateTime, Format(createDate.Date, "yyyy/MM/dd"))
            End If
            If pTrialFlg.Equals(0) Then
                AddParamDataTable(paramDT, "@AUTH_DATE", SqlDbType.DateTime, Format(createDate.Date, "yyyy/MM/dd"))
            Else
                AddParamDataTable(paramDT, "@AUTH_DATE", SqlDbType.DateTime, "")
            End If
            AddParamDataTable(paramDT, "@CREATEDATE", SqlDbType.DateTime2, createDate)
            AddParamDataTable(paramDT, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            If Not ExecSqlCommand(command, sb.ToString, paramDT, strTimeout) Then
                ' mdlCommandTextWithParameters is logged on both failure and success, whatever
                ' value that shared variable holds at this point.
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)

            Return True
        Catch ex As Exception
            comMsg.DispMsg("E0028", Me.Text, "ライセンス認証情報の登録", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 既存データの有無チェック処理 
    ''' </summary>
    ''' <returns>True:正常、False:エラー</returns>
    ''' <remarks>
    '''      【抽出条件】
    '''         ・特になし、該当テーブルのデータがあれば、存在しているものとする。
    ''' </remarks>
    Public Function IsNotExistBusinessData() As Boolean
        '/* ログ定義 */
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim sb As New StringBuilder
        Dim dt As DataTable

        Try
            ' DISTINCT over a UNION of both tables' IDs; any single row in either table makes the
            ' result non-empty.
            sb.Append("SELECT DISTINCT z.ID ")
            sb.Append("  FROM ( ")
            sb.Append("       SELECT a.BUKKEN_ID as ID FROM T_BUKKEN a ")
            sb.Append("    UNION ")
            sb.Append("       SELECT a.KEIYAKU_ID as ID FROM T_KEIYAKU a ")
            sb.Append("  ) z ")

            '/* 該当データ有無確認 */
            dt = GetDataTable(sb.ToString)
            ' Stored in the shared command-text variable so the same text is logged.
            mdlCommandTextWithParameters = sb.ToString
            log.Info(mdlCommandTextWithParameters)

            '/* 1件でもあればエラーとする */
            If dt.Rows.Count = 0 Then
                ' True means both tables are empty, which is the only case in which a trial is
                ' allowed.
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ' On an error the message box is shown and False is returned, so the trial is refused.
            MessageBox.Show(ex.Message)
            log.Error(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' ライセンスキー自動生成処理
    ''' </summary>
    ''' <returns>String:生成したライセンスキー</returns>
    ''' <remarks>
    '''     ランダムな文字列を生成する
    ''' </remarks>
    Private Function GenerateLicenseKey() As String
        ' 使用する文字を定義
        Dim chars As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789"
        ' Each pass draws 4 bytes from com.GenerateSalt as a UInt32 and takes it modulo 36; a
        ' value of 40 gives index 4, which is "E".
        Dim randomStr As String = ""

        ' 0 To 15 runs sixteen times, so the key is always 16 characters.
        For i As Integer = 0 To 15
            ' ランダムな文字を追加
            randomStr = _
                randomStr & chars.Chars(CInt(BitConverter.ToUInt32(com.GenerateSalt(4), 0) Mod CUInt(chars.Length)))
        Next

        GenerateLicenseKey = randomStr
    End Function

    ''' <summary>
    ''' 値の変換処理
    ''' </summary>
    ''' <param name="pVal"></param>
    ''' <returns>Integer:変換後の値</returns>
    ''' <remarks>
    ''' </remarks>
    Private Function FncConvZeno(ByVal pVal As Object) As Integer

        ' DBNull, Nothing and blank text are each turned into 0 first, so "" and a missing value
        ' both return 0.
        If pVal Is DBNull.Value Then
            pVal = 0
        End If

        If IsNothing(pVal) Then
            pVal = 0
        End If

        If String.IsNullOrWhiteSpace(pVal) Then
            pVal = 0
        End If

        ' Any other value must parse as an integer; "12" gives 12, while non-numeric text throws
        ' and the caller's Catch handles it.
        FncConvZeno = Integer.Parse(pVal)

    End Function

End Class
