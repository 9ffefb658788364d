' Lets the signed-in user change their own password, checking the entries against the hashed
' values in M_USER and saving the new hash with an optimistic-concurrency check. On load the form
' reads the user's UPDATETIME into dateLoad. The update button validates the inputs and compares
' hashes, and UpdateSQL then re-reads UPDATETIME under a row lock through ExecTableLock. The
' update runs only if that value still equals dateLoad. The owner form passed to the constructor
' is re-enabled when the form is ended or disposed.
Imports System.Reflection
Imports System.Text

Imports log4net

Public Class frmPassword
    ''' <summary>
    ''' Chooses which stored hash the current password must match: 1 accepts PASSWD, or INIT_PASSWD
    ''' while PASSWD is null; any other value accepts only INIT_PASSWD.
    ''' </summary>
    Private ReadOnly intMode As Integer
#Region "メンバー変数"
    Private _strDefaultFormText As String
    ''' <summary>
    ''' Owner form; btnEnd_Click and the Disposed handler both set it back to enabled.
    ''' </summary>
    Private _frm As Form
    Private _frmLogin As frmLogin
    ''' <summary>
    ''' UPDATETIME of the user's row as read at load, formatted by CNGStringDateTime; UpdateSQL
    ''' compares it with the locked row's value to detect changes made since then.
    ''' </summary>
    Dim dateLoad As String
#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="mode"></param> 
    Public Sub New(mode As Integer, frmOya As Form)
        ' この呼び出しはデザイナーで必要です。
        intMode = mode
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _frm = frmOya
        ' Read after InitializeComponent so it holds the designer's form title, which is used for
        ' the operation log and message captions even if Me.Text changes later.
        _strDefaultFormText = Me.Text
    End Sub
#End Region

#Region "フォームイベント"
    ''' <summary>
    ''' フォームロード時にコントロールを初期化する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub frmPassword_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' KeyPreview lets the form's KeyDown see Enter before the focused control does.
        Me.KeyPreview = True
        AddHandler Me.KeyDown, AddressOf FrmPassword_KeyDown

        ' Only direct children of the form are scanned, so TextBoxes nested inside containers do
        ' not get the KeyPress handler.
        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is TextBox Then
                AddHandler CType(ctrl, TextBox).KeyPress, AddressOf TextBox_KeyPress
            End If
        Next

        '操作ログファイル作成
        Call CreateCustomLog(_strDefaultFormText)

        ' The permission check runs only in mode 1; in other modes every button stays enabled.
        If intMode = 1 Then
            Call SosaKengen()
        End If

        Dim log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim clsMsg As New CommonMsg
        Dim clsFmt As New CommonFormat
        Dim sbSelect As New StringBuilder
        Dim dtMain As DataTable
        Dim dtParam As DataTable

        ' This query fills dateLoad, the baseline for the concurrency check in UpdateSQL.
        dtParam = CreateParamDataTable()

        sbSelect.Append("SELECT UPDATETIME FROM M_USER ")
        sbSelect.Append("WHERE USER_ID = @USER_ID")

        Call AddParamDataTable(dtParam, "@USER_ID", SqlDbType.VarChar, sLoginInfo.LoginUserID)

        dtMain = GetDataTable(sbSelect.ToString, dtParam)
        log.Info(mdlCommandTextWithParameters)

        ' With no row, the method returns and dateLoad stays Nothing, so the later
        ' dateServer.Equals(dateLoad) comparison cannot match.
        If dtMain.Rows.Count = 0 Then
            'E0002 = {0}を入力してください。
            clsMsg.DispMsg("E0002", Me.Text, "ユーザ", "", "", "", "")
            Exit Sub
        End If

        ' Formatted with the same CNGStringDateTime call as ExecTableLock, so the two timestamps
        ' are compared as equal strings.
        dateLoad = clsFmt.CNGStringDateTime(CDate(dtMain.Rows(0).Item("UPDATETIME")))

    End Sub

    ''' <summary>
    ''' エンターキー押下でフォーカス移動
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FrmPassword_KeyDown(sender As Object, e As KeyEventArgs)
        Dim activeCtrl As Control = Me.ActiveControl
        Dim activeCtrlName As String = ""
        If activeCtrl IsNot Nothing Then
            activeCtrlName = activeCtrl.GetType().FullName & " " & activeCtrl.Name
        End If

        ' Enter moves focus forward and Shift+Enter moves it back. Controls whose type or name
        ' contains "DataGridView" or "dgv" keep their own Enter handling.
        If Not (activeCtrlName.Contains("DataGridView") Or activeCtrlName.Contains("dgv")) AndAlso
            e.KeyCode = Keys.Enter Then
            ' Not e.Shift is True for plain Enter (forward) and False for Shift+Enter (backward).
            Me.ProcessTabKey(Not e.Shift)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' 操作者の権限チェック
    ''' </summary>
    Private Sub SosaKengen()
        Dim clsCon As New Common

        ' Without the PASSWORD_02 permission, all button controls are disabled.
        If Not clsCon.isSosakengen(sLoginInfo.LoginUserID, "PASSWORD_02") Then
            Dim cs() = clsCon.GetAllControls(Me)
            For Each ctrl As Control In cs
                ' Substring match on the name also catches btnExc and btnEnd; btnEnd is re-enabled
                ' afterwards so the form can always be closed.
                If ctrl.Name.Contains("btn") Then
                    ctrl.Enabled = False
                End If
            Next
        End If
        'btnEnd
        btnEnd.Enabled = True
    End Sub
#End Region

#Region "ボタンイベント"
    ''' <summary>
    ''' 更新ボタンイベント 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnUpdate_Click(sender As Object, e As EventArgs) Handles btnExc.Click
        Dim clsMsg As New CommonMsg
        Dim sbSelect As New StringBuilder
        Dim dtMain As DataTable
        Dim dtParam As DataTable
        Dim log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        '操作ログファイル作成
        Call CreateCustomLog(_strDefaultFormText)

        '必須項目チェック
        If String.IsNullOrWhiteSpace(txtPASSWD.Text) Then
            'E0002 = {0}を入力してください。
            clsMsg.DispMsg("E0002", Me.Text, "現パスワード", "", "", "", "")
            ' Checks run in order: current, new and confirmation are required, new must differ
            ' from current as plain text, and confirmation must equal new. The first failure
            ' focuses its field and stops.
            txtPASSWD.Focus()
            Exit Sub
        End If
        If String.IsNullOrWhiteSpace(txtNewPASSWD.Text) Then
            'E0002 = {0}を入力してください。
            clsMsg.DispMsg("E0002", Me.Text, "新パスワード", "", "", "", "")
            txtNewPASSWD.Focus()
            Exit Sub
        End If
        If String.IsNullOrWhiteSpace(txtNewPASSWD2.Text) Then
            'E0002 = {0}を入力してください。
            clsMsg.DispMsg("E0002", Me.Text, "新パスワード(確認)", "", "", "", "")
            txtNewPASSWD2.Focus()
            Exit Sub
        End If
        '現パスワード 同じかチェック
        If txtPASSWD.Text = txtNewPASSWD.Text Then
            'E0002 = {0}を入力してください。
            clsMsg.DispMsg("E0002", Me.Text, "現パスワードと異なる新パスワード", "", "", "", "")
            txtNewPASSWD.SelectAll()
            txtNewPASSWD.Focus()
            Exit Sub
        End If
        '新パスワード　フラグ
        If txtNewPASSWD.Text <> txtNewPASSWD2.Text Then
            'E0002 = {0}を入力してください。
            clsMsg.DispMsg("E0002", Me.Text, "新パスワードと同じ新パスワード(確認)", "", "", "", "")
            txtNewPASSWD2.SelectAll()
            txtNewPASSWD2.Focus()
            Exit Sub
        End If

        '***初期パスワードが設定されている場合***
        '現在のパスワードか, ２回とも初期パスワードと一致か
        dtParam = CreateParamDataTable()

        ' Fetches both stored hashes; the plain-text inputs are compared only after GetHashValue.
        sbSelect.Append("SELECT INIT_PASSWD,PASSWD FROM M_USER ")
        sbSelect.Append("WHERE USER_ID = @USER_ID")

        AddParamDataTable(dtParam, "@USER_ID", SqlDbType.VarChar, sLoginInfo.LoginUserID)

        ' Rows(0) is read below without a row-count check.
        dtMain = GetDataTable(sbSelect.ToString, dtParam)
        log.Info(mdlCommandTextWithParameters)

        ' HashPW first holds the current password's hash. It is reassigned to the new password's
        ' hash in both branches, and that value goes to UpdateSQL.
        Dim HashPW As String = GetHashValue(txtPASSWD.Text)

        ' Example: in mode 1 with PASSWD null, the current entry is checked against INIT_PASSWD.
        ' Once PASSWD is set, only PASSWD is accepted.
        If intMode = 1 Then
            ' A null PASSWD means no password has been saved beyond the initial one. DBNull never
            ' equals a string, so the later "new equals PASSWD" check also passes in that case.
            If IsDBNull(dtMain.Rows(0).Item("PASSWD")) Then
                '初回の初期パスワードチェック
                If Not dtMain.Rows(0).Item("INIT_PASSWD").Equals(HashPW) Then
                    'E0002 = {0}を入力してください。
                    clsMsg.DispMsg("E0002", Me.Text, "正しいパスワード", "", "", "", "")
                    txtPASSWD.SelectAll()
                    txtPASSWD.Focus()
                    Exit Sub
                End If
            Else
                '初期パスワードでない
                If Not dtMain.Rows(0).Item("PASSWD").Equals(HashPW) Then
                    'E0002 = {0}を入力してください。
                    clsMsg.DispMsg("E0002", Me.Text, "正しいパスワード", "", "", "", "")
                    txtPASSWD.SelectAll()
                    txtPASSWD.Focus()
                    Exit Sub
                End If
            End If

            '新パスワードが初期パスワード, 現在パスワードでないこと
            HashPW = GetHashValue(txtNewPASSWD.Text)

            '新パスワードが初期パスワードであってはならない
            If dtMain.Rows(0).Item("INIT_PASSWD").Equals(HashPW) Then
                'E0002 = {0}を入力してください。
                clsMsg.DispMsg("E0002", Me.Text, "新しいパスワード", "", "", "", "")
                txtNewPASSWD.SelectAll()
                txtNewPASSWD.Focus()
                Exit Sub
            End If

            '新パスワードが現在パスワードであってはならない
            If dtMain.Rows(0).Item("PASSWD").Equals(HashPW) Then
                'E0002 = {0}を入力してください。
                clsMsg.DispMsg("E0002", Me.Text, "新しいパスワード", "", "", "", "")
                txtNewPASSWD.SelectAll()
                txtNewPASSWD.Focus()
                Exit Sub
            End If

        Else
            '初期パスワードチェック
            If Not dtMain.Rows(0).Item("INIT_PASSWD").Equals(HashPW) Then
                'E0002 = {0}を入力してください。
                clsMsg.DispMsg("E0002", Me.Text, "正しいパスワード", "", "", "", "")
                txtPASSWD.SelectAll()
                txtPASSWD.Focus()
                Exit Sub
            End If

            '新パスワードが初期パスワードであってはならない
            'txtPasswd の内容を新パスワードエリアに移しておかないと動かない
            HashPW = GetHashValue(txtNewPASSWD.Text)

            ' Outside mode 1, only the initial-password rule applies; the new hash is not compared
            ' with PASSWD.
            If dtMain.Rows(0).Item("INIT_PASSWD").Equals(HashPW) Then
                'E0002 = {0}を入力してください。
                clsMsg.DispMsg("E0002", Me.Text, "新しいパスワード", "", "", "", "")
                txtNewPASSWD.SelectAll()
                txtNewPASSWD.Focus()
                Exit Sub
            End If
        End If

        '更新SQL実行 strPasswd引数に渡す値を引数にする
        Select Case UpdateSQL(HashPW)
            ' UpdateSQL returns only 0 or 9. Success falls through to the normal operation log
            ' entry and then closes the form.
            Case 0
                '登録、更新、取消完了メッセージ
                'I0002={0}しました。 パスワード「{0}」
                clsMsg.DispMsg("I0002", _strDefaultFormText, "更新", "", "", "", "")
            ' Failure writes an operation log entry of kind 2 and leaves the form open for another
            ' try.
            Case 9
                'エラーメッセージ
                'E0028 = {0}に失敗しました。
                clsMsg.DispMsg("E0028", _strDefaultFormText, "更新", "", "", "", "")
                '操作ログの書き込み
                If Not FuncOperationLog(CreateOperationLog(2, _strDefaultFormText, "異常終了：更新処理が異常終了しました")) Then
                    'E0001={0}の書き込みに失敗しました。
                    log.Error(clsMsg.GetMsg("E0001", "操作ログ", "", "", "", ""))
                    Exit Sub
                End If
                Exit Sub
        End Select

        '操作ログの書き込み
        If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "更新処理を終了しました")) Then
            'E0001={0}の書き込みに失敗しました。
            log.Error(clsMsg.GetMsg("E0001", "操作ログ", "", "", "", ""))
            ' If the success log entry cannot be written, the form stays open even though the new
            ' password has already been committed.
            Exit Sub
        End If

        '終了ボタンイベント発生
        btnEnd_Click(sender, e)

    End Sub

    ''' <summary>
    ''' 更新SQL文実行
    ''' </summary>
    ''' <param name="hashPW">パスワードハッシュ</param>
    ''' <returns>0:処理成功 9:処理失敗</returns>
    Private Function UpdateSQL(hashPW) As Integer
        Dim clsMsg As New CommonMsg
        Dim clsFmt As New CommonFormat
        Dim sbUpdate As New StringBuilder
        Dim dtParam As DataTable
        Dim dateServer As String = String.Empty
        Dim log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Finally closes the connection on every return, including the early Return 9 when
        ' ConnectionSet fails.
        Try
            'コネクション生成
            If ConnectionSet(Nothing) = False Then
                Return 9
            End If

            'コマンド生成
            Using command As New SqlClient.SqlCommand
                'トランザクション開始
                Dim sqlTrn As SqlClient.SqlTransaction
                ' The lock read and the update share this transaction, so the row lock from
                ' ExecTableLock holds until Commit or Rollback.
                sqlTrn = Con.BeginTransaction()
                command.Connection = Con
                command.Transaction = sqlTrn

                'SQL文設定
                dtParam = CreateParamDataTable()
                ' One parameter table serves both statements; the lock query uses only @USER_ID.
                AddParamDataTable(dtParam, "@PASSWD", SqlDbType.VarChar, hashPW)
                AddParamDataTable(dtParam, "@USER_ID", SqlDbType.VarChar, sLoginInfo.LoginUserID)

                ' Returns the locked row's formatted UPDATETIME, or an empty string if the lock or
                ' read failed.
                dateServer = ExecTableLock(command, dtParam)

                If String.IsNullOrEmpty(dateServer) Then
                    sqlTrn.Rollback()
                    Return 9
                End If

                ' Example: if the row's UPDATETIME changes after load, for instance through
                ' another session, the formatted strings differ, the transaction rolls back and
                ' the exclusive-error message appears.
                If Not dateServer.Equals(dateLoad) Then
                    sqlTrn.Rollback()
                    'E0015=排他エラーです。
                    clsMsg.DispMsg("E0015", _strDefaultFormText, "", "", "", "", "")
                    log.Error(clsMsg.GetMsg("E0015", "", "", "", "", ""))
                    Return 9
                End If

                ' Setting UPDATETIME to SYSDATETIME() moves the row's timestamp, so a form loaded
                ' before this commit then fails the comparison above.
                sbUpdate.Append("UPDATE M_USER ")
                sbUpdate.Append("SET PASSWD=@PASSWD ")
                sbUpdate.Append(",UPDATETIME = SYSDATETIME() ")
                sbUpdate.Append("WHERE USER_ID=@USER_ID")

                'SQL実行
                If ExecSqlCommand(command, sbUpdate.ToString, dtParam, "") = True Then
                    'コミット
                    sqlTrn.Commit()
                Else
                    sqlTrn.Rollback()
                    Return 9
                End If
                ' Logged only after a successful commit; the failure paths return before this
                ' line.
                log.Info(sbUpdate.ToString)
                Return 0
            End Using
        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return 9
        Finally
            'コネクションクローズ
            ConnectionClose()
        End Try
    End Function
#End Region

#Region "関数"
    Private Function ExecTableLock(command As SqlClient.SqlCommand, dt As DataTable) As String
        Dim clsMsg As New CommonMsg
        Dim clsFmt As New CommonFormat
        Dim sbSQL As New StringBuilder
        Dim dtL As DataTable
        Dim dateServer As String = String.Empty
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            ' NOWAIT makes SQL Server raise an error at once if another transaction holds the row,
            ' instead of waiting. The Catch turns that error into an empty return.
            sbSQL.Append("SELECT * FROM M_USER WITH(UPDLOCK, ROWLOCK, NOWAIT) ")
            sbSQL.Append("WHERE USER_ID = @USER_ID ")

            dtL = GetDataTable(command, sbSQL.ToString, dt)
            ' The command text is logged only when the configured log level is DEBUG.
            If csLog4NetLvl.Equals("DEBUG") Then log.Info(mdlCommandTextWithParameters)

            ' Anything other than exactly one row shows E0028 here; the caller then returns 9, so
            ' btnUpdate_Click shows E0028 for the update as well.
            If dtL.Rows.Count <> 1 Then
                'E0028 = {0}に失敗しました。
                clsMsg.DispMsg("E0028", _strDefaultFormText, "テーブルロック", "", "", "", "")
                log.Error(clsMsg.GetMsg("E0028", "テーブルロック", "", "", "", ""))
                Return dateServer
            End If

            dateServer = clsFmt.CNGStringDateTime(CDate(dtL.Rows(0).Item("UPDATETIME")))

            Return dateServer

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return dateServer
        Finally
            ' Runs on both the normal and the exception path.
            dtL = Nothing
        End Try
    End Function
#End Region

#Region "ボタンメソッド"
    ''' <summary>
    ''' 終了ボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        ' The owner is re-enabled before Close, so it is usable again once this form goes away.
        _frm.Enabled = True
        'フォームを閉じる
        Me.Close()
    End Sub

    ''' <summary>
    ''' 破棄イベント
    ''' </summary>
    ''' <param name="sender">sender オブジェクト</param>
    ''' <param name="e">e イベントハンドラ</param>
    Private Sub frmPassword_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        ' Re-enables the owner however the form ends up disposed, not only through btnEnd.
        _frm.Enabled = True
    End Sub
#End Region

#Region "共通イベント"
    ''' <summary>
    ''' テキストボックス 改行文字・タブ入力不可
    ''' </summary>
    ''' <param name="sender">sender オブジェクト</param>
    ''' <param name="e">e イベントハンドラ</param>
    Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' The shared Common routine handles the key filtering for every TextBox hooked in the Load
        ' handler.
        Dim clsComn As New Common
        clsComn.TextBox_KeyPress(sender, e)
    End Sub
#End Region

End Class
