' Shows the newest license record stored in T_AUTHINFO and lets the user either open the update
' form or release the license. On load, the form reads the DB encryption key into _masterSecret
' and the POST timeout into _intPostSendTimeOut, then calls DispAuthInfo. DispAuthInfo fills the
' labels and chooses which of the update button and the release link is visible. A release runs
' ExecLicenseKaijo, which sends hashed key and terminal values to the auth server and, on a
' non-zero reply, calls DeleteSQL and then DelAuthInfo to clear the table inside one transaction.
' The release reads the key back from lblLICENSE_KEY, so it depends on DispAuthInfo having filled
' that label first.
Imports REMS.Common
Imports System.Text
Imports log4net
Imports System.Data.SqlClient

Public Class frmAuthInfo
    ''' <summary>
    ''' Logger name handed to CreateCustomLog when the form loads.
    ''' </summary>
    Private ReadOnly _log4netLogName As String = "ライセンス情報"

    ' メッセージクラスのインスタンス作成
    Private ReadOnly comMsg As New CommonMsg

    ' 共通
    Private ReadOnly com As Common = New Common()

    ' メニューフォーム用
    Private _frm As frmMenu

    'マスタパスワード文字列
    Dim _masterSecret As String

    ''' <summary>
    ''' Passed to GetPostSendTimeOut in Load, and later given to the release request as its timeout.
    ''' </summary>
    Private _intPostSendTimeOut As Integer

    Sub New(ByVal frmOya As frmMenu)

        ' この呼び出しは、Windows フォーム デザイナによって必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _frm = frmOya

    End Sub

    Private Sub FrmAuthInfo_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' 帳票フォーマットクラスの作成
        Dim comFormat As New CommonFormat

        ' メッセージクラスのインスタンス作成
        Dim comMsg As New CommonMsg

        '全てのキー入力イベントを受け取るか
        Me.KeyPreview = True

        'キーダウンイベント追加
        AddHandler Me.KeyDown, AddressOf FrmAuthInfo_KeyDown

        Call CreateCustomLog(_log4netLogName)

        'バージョン情報の表示
        lblVer.Text = "Ver." & com.SetSystemVersion()

        '各環境定義の設定
        _masterSecret = comDBIni.EncryptKey      'DB暗号化キー

        'POST送信時タイムアウト時間の共通関数をコール
        If com.GetPostSendTimeOut(_intPostSendTimeOut) = False Then
            comMsg.DispMsg("E0108", Me.Text, "設定ファイルのPOST送信時タイムアウト時間(POSTSendTimeOut)", "", "", "", "")
            Me.Close()
            Exit Sub
        End If
        Call DispAuthInfo()
    End Sub
    Private Sub FrmAuthInfo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' ProcessTabKey(Not e.Shift) makes Enter move forward and Shift+Enter move backward.
        If e.KeyCode = Keys.Enter Then
            '次のコントロールにフォーカスを移す
            Me.ProcessTabKey(Not e.Shift)
            '既定のビープ音をならさないようにする
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' OKボタン押下イベント
    ''' </summary>
    Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' フォーム破棄イベント
    ''' </summary>
    Private Sub FrmLicenceAuth_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Me.Close()

    End Sub
    Private Sub BtnUpd_Click(sender As Object, e As EventArgs) Handles btnUpd.Click
        ' Opens the license form with this form and False, kept on top, and then closes this one.
        Dim frm As Form = New frmLicenseAuth(Me, False) With {.TopMost = True}
        frm.Show()
        Me.Close()
    End Sub

    Private Sub LnkLicenseKaijo_Click(sender As Object, e As EventArgs) Handles lnkLicenseKaijo.Click
        'ライセンス解除
        Call ExecLicenseKaijo()
        ' The form closes whether the release succeeded or failed.
        Me.Close()
    End Sub

    ''' <summary>
    ''' ライセンス登録内容の取得・表示
    ''' </summary>
    Private Function DispAuthInfo() As Integer
        ' ログ設定ファイルの読込
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        'SQL文
        Dim strSQL As New StringBuilder()

        ' The labels are cleared first, so any failure below leaves them blank instead of showing
        ' stale values.
        lblLICENSE_KEY.Text = ""
        lblEXP_DATE.Text = ""
        Try

            'ライセンス認証情報の取得
            strSQL.Append("SELECT TOP 1 a.LICENSE_KEY, a.TRIAL_FLG, a.EXP_DATE ")
            strSQL.Append("  FROM T_AUTHINFO a ")
            ' Only the most recently updated row is read; any older rows are ignored.
            strSQL.Append("ORDER BY a.UPDATETIME DESC")

            '取得した結果セットを返す
            Dim dtbRes As DataTable
            dtbRes = GetDataTable(strSQL.ToString())
            '実行結果
            mdlCommandTextWithParameters = strSQL.ToString()
            logger.Info(mdlCommandTextWithParameters)

            ' An empty table gives E0028 and 9. When a row is found, the function reaches End
            ' Function with no Return, so it yields the Integer default of 0.
            If dtbRes.Rows.Count = 0 Then
                comMsg.DispMsg("E0028", Me.Text, "ライセンス認証情報の取得", "", "", "", "")
                Return 9

            Else
                'レコードを取得していた場合
                With dtbRes.Rows(0)
                    'リストの先頭にあれば表示する。もし無ければそのまま表示する。試用期間中の認証情報は先頭に固定してあるため。
                    Dim flag As Integer = FncConvZeno(.Item("TRIAL_FLG"))
                    ' FncConvZeno turns a null or blank flag into 0, so only an exact 1 counts as
                    ' trial; anything else takes the registered branch.
                    If flag.Equals(1) Then
                        'ライセンスキー未登録、試用期間中：認証情報テーブルに試用期間中のレコードが存在していれば表示。
                        lblLICENSE_KEY.Text = "試用期間中"
                        LabelEXP_DATE.Text = "試用期限"
                        ' The trial end date comes from a shared value, not from this row's
                        ' EXP_DATE.
                        lblEXP_DATE.Text = authResultTrialEndDate '試用期限
                        'ボタン制御
                        lnkLicenseKaijo.Visible = False
                        btnUpd.Visible = True '試用期間中は更新ボタンを可視化

                    Else
                        'ライセンスキー登録済
                        lblLICENSE_KEY.Text = .Item("LICENSE_KEY").ToString()
                        LabelEXP_DATE.Text = "使用期限"
                        ' EXP_DATE is stored encrypted and is decrypted here with _masterSecret.
                        lblEXP_DATE.Text = CStr(com.DecryptDate(.Item("EXP_DATE").ToString(), _masterSecret))
                        'ボタン制御
                        lnkLicenseKaijo.Visible = True
                        ' Only a registered license gets the release link, and only a trial gets
                        ' the update button.
                        btnUpd.Visible = False

                    End If

                End With

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace)

            Return 9

        End Try
    End Function

    Private Function ExecLicenseKaijo() As Integer
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim strSQL As New StringBuilder()
        Dim intRet As Integer

        Try

            ' A failed operation-log write is only logged and does not stop the release.
            If FuncOperationLog(CreateOperationLog(0, Me.Text, "解除処理開始")) = False Then
                logger.Error(comMsg.GetMsg("E0001", "操作ログ", "", "", "", ""))
            End If

            ' The key is taken from the label text that DispAuthInfo filled in the registered
            ' branch.
            Dim lic As String = lblLICENSE_KEY.Text         'ライセンスキー
            Dim param1 As String = com.GenerateHMACSHA256(_masterSecret, lic)
            ' 端末IDの取得
            Dim strLicense As String = com.GetUUID
            ' With no terminal ID, the release stops before any server call.
            If String.IsNullOrEmpty(strLicense) Then
                comMsg.DispMsg("E0028", Me.Text, "端末IDの取得", "", "", "", "")
                Return 9
            End If

            Dim param2 As String = GetSHA256Hash(strLicense)

            Dim strAuthUrl As String = com.GetAuthUrl(3)

            ' Item1 of the reply is parsed as an integer. A value of 0 means the server refused; a
            ' non-numeric reply throws, and the Catch returns 9.
            Dim result As Tuple(Of String, String) = com.RunBatchProcessAsync(strAuthUrl, _intPostSendTimeOut, CStr(0), param1, param2)
            intRet = FncConvZeno(result.Item1)

            If intRet.Equals(0) Then
                comMsg.DispMsg("E0028", Me.Text, "認証解除", "", "", "", "")
                If FuncOperationLog(CreateOperationLog(0, Me.Text, "解除処理終了（NG）")) = False Then
                    logger.Error(comMsg.GetMsg("E0001", "操作ログ", "", "", "", ""))
                End If
                Return 9
            End If

            'ライセンスが正常に解除された場合
            'ライセンス認証情報の削除
            intRet = DeleteSQL()

            ' The local records are deleted only after the server has accepted the release.
            If intRet.Equals(0) Then
                'EXP_DATE Labelにメッセージ「ライセンス解除中」を表示
                lblEXP_DATE.Text = "ライセンス解除中"
                'ボタン制御
                lnkLicenseKaijo.Visible = False
                comMsg.DispMsg("I0002", Me.Text, "認証解除", "", "", "", "")

                If FuncOperationLog(CreateOperationLog(0, Me.Text, "解除処理終了（OK）")) = False Then
                    logger.Error(comMsg.GetMsg("E0001", "操作ログ", "", "", "", ""))
                End If
                Return 0
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace)
            Return 9
        End Try

    End Function

    ''' <summary>
    ''' Opens its own connection and its own transaction, commits when DelAuthInfo returns True, and
    ''' rolls back otherwise. The Finally block closes the connection on every path, including the
    ''' early Return 9.
    ''' </summary>
    Private Function DeleteSQL() As Integer

        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim comm As New Common()

        Dim sb As New StringBuilder()
        Dim currentDate As DateTime = comm.GetDateTime()
        Try
            'DB接続
            If ConnectionSet(Nothing) = False Then
                Return 9
            End If

            'SQLコマンドタイムアウト取得
            Dim strTimeout As String = CStr(GetDBCommandTimeOutSet())

            'コマンドを生成
            Using objCommand As New SqlCommand
                '呼び出し元処理ではトランザクションをかけない。SQL実行の都度、トランザクションを掛ける。
                'トランザクションをかける場合、メソッドの引数でcommand、createDateを渡す。
                'Transactionオブジェクトを生成
                Dim objTran As SqlTransaction = Con.BeginTransaction()

                'SELECTコマンドを作成
                objCommand.Connection = Con
                'トランザクションをコマンドに設定
                objCommand.Transaction = objTran

                ' The command already carries the connection and the transaction, so the delete
                ' joins this transaction.
                Dim resInt As Boolean = DelAuthInfo(objCommand, currentDate, strTimeout)

                'トランザクションのコミット
                If resInt = True Then
                    objTran.Commit()
                    Return 0
                Else
                    'トランザクションのロールバック
                    objTran.Rollback()
                    '終了
                    Return 9
                End If
            End Using

        Catch ex As Exception
            logger.Error(ex.StackTrace)
            Return 9
        Finally
            'DB切断
            ConnectionClose()
        End Try

    End Function

    ''' <summary>
    ''' Runs on the command given by the caller and leaves commit or rollback to that caller.
    ''' </summary>
    Private Function DelAuthInfo(ByVal command As SqlCommand, ByVal createDate As DateTime, ByVal strTimeout As String) As Boolean

        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        'メッセージクラスのインスタンス作成
        Dim comMsg As New CommonMsg

        Try
            Dim strSQL As New StringBuilder
            Dim dtbRes As New DataTable
            ' There is no WHERE clause, so every row in T_AUTHINFO is removed, including trial
            ' rows.
            strSQL.Append("DELETE FROM T_AUTHINFO ")

            'データ更新実行
            If ExecSqlCommand(command, strSQL.ToString, dtbRes, strTimeout) = False Then
                ' The command text is logged whether the execution succeeds or fails.
                logger.Info(mdlCommandTextWithParameters)
                Return False
            End If

            '実行結果
            logger.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            ' The exception is shown and logged, and False makes DeleteSQL roll back.
            comMsg.DispMsg("E0028", Me.Text, "ライセンス認証情報の全レコードの削除", "", "", "", "")
            logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    'Nothing又はDBNullの場合、0をセットし、Int型へ変換する
    Private Function FncConvZeno(ByVal pVal As Object) As Integer
        'DBNull対応
        If pVal Is DBNull.Value Then
            pVal = 0
        End If
        If IsNothing(pVal) Then
            pVal = 0
        End If
        If String.IsNullOrWhiteSpace(pVal) = True Then
            pVal = 0
        End If
        Return Integer.Parse(pVal)
    End Function
End Class
