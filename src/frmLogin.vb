' Implements a login form that checks the entered user ID and password against the M_USER table,
' then either moves on to the menu or, for accounts with no stored password, opens a password
' form. The user row is first fetched by ID alone. When PASSWD is blank, the hashed input is
' compared with INIT_PASSWD. Otherwise, a second query matches both the ID and the hash. An
' operation log entry must be written before the menu opens.
Imports System.Reflection

Public Class frmLogin

#Region "フォームの初期化"
    ''' <summary>
    ''' When True, the initial-password branch of the login click skips creating frmPassword but
    ''' still disables this form.
    ''' </summary>
    Private _ShowPW As Boolean = False

    Public Property ShowPassword As Boolean
        Set(ByVal value As Boolean)
            _ShowPW = value
        End Set
        Get
            Return _ShowPW
        End Get
    End Property
#End Region

#Region "ログインボタンクリック"
    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        'アプリケーション終了
        End

    End Sub

    ''' <summary>
    ''' ログインボタン押下
    ''' </summary>
    Private Sub btnLogin_Click(sender As Object, e As EventArgs) Handles btnLogin.Click
        Dim cMsg As New CommonMsg
        Dim cCont As New CommonControl
        Dim sbSQL1 As New System.Text.StringBuilder

        Dim dt1stRow As DataRow
        Dim dt1stRowIndex As Integer
        Dim strPassword As String
        Dim sbSQL2 As New System.Text.StringBuilder
        Dim dt2ndRowIndex As Integer
        Dim dt2nd As DataTable
        ' The logger is named after the current method, which here is btnLogin_Click.
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        'ユーザIDチェック
        If String.IsNullOrWhiteSpace(txtUSER_ID.Text) = True Then
            cMsg.DispMsg("E0002", Me.Text, "ユーザID")
            txtUSER_ID.Focus()
            Exit Sub
        End If

        'パスワードチェック
        If String.IsNullOrWhiteSpace(txtPASSWD.Text) = True Then
            cMsg.DispMsg("E0002", Me.Text, "パスワード")
            txtPASSWD.Focus()
            Exit Sub
        End If

        Try
            'パメタライズto2クエリー1　・・・　ユーザーIDからデータセット取得
            Dim dtParam1 As DataTable = CreateParamDataTable()
            sbSQL1.Append("SELECT * FROM M_USER ")
            sbSQL1.Append("WHERE USER_ID = @USER_ID")
            sbSQL1.Append("  AND DFG =0")
            AddParamDataTable(dtParam1, "@USER_ID", SqlDbType.VarChar, txtUSER_ID.Text)
            'データable取得
            Dim dt1 As DataTable = GetDataTable(sbSQL1.ToString(), dtParam1)
            logger.Info(mdlCommandTextWithParameters)

            'データセットの１件目取得
            Select Case dt1.Rows.Count
                ' Exactly one active row (DFG = 0) is required; zero rows or duplicates give the
                ' same W0001 warning.
                Case 1
                    dt1stRowIndex = 0
                    dt1stRow = dt1.Rows(dt1stRowIndex)
                Case Else
                    cMsg.DispMsg("W0001")
                    Exit Sub
            End Select

            ' An empty PASSWD marks an account that still uses its initial password, so the hashed
            ' input is compared with INIT_PASSWD instead.
            If String.IsNullOrWhiteSpace(dt1stRow.Item("PASSWD").ToString()) Then
                strPassword = GetHashValue(txtPASSWD.Text)

                If dt1stRow.Item("INIT_PASSWD").Equals(strPassword) = False Then
                    'パスワード不一致のMSG出力
                    cMsg.DispMsg("W0001")
                    Exit Sub
                Else
                    '担当者変数にvalue格納
                    SetLoginTantosha(dt1)
                    ' Whether or not the password form is opened, this form is disabled and the
                    ' click handler exits without writing the operation log or opening the menu.
                    If Me.ShowPassword = False Then
                        Dim FrmPas As New frmPassword(2, Me)
                        FrmPas.Owner = Me
                        FrmPas.Show()
                        FrmPas.Activate()
                    End If
                    Me.Enabled = False
                    Exit Sub

                End If
            Else
                strPassword = GetHashValue(txtPASSWD.Text)
                'パメタライズto2クエリー2　・・・　ユーザーIDから1と同じデータセット取得
                If dt1stRow.Item("INIT_PASSWD").Equals(strPassword) = True Then
                    'パスワード不一致のMSG出力
                    cMsg.DispMsg("W0001")
                    Exit Sub
                End If
                sbSQL2.Append("SELECT * FROM M_USER ")
                sbSQL2.Append("WHERE USER_ID = @USER_ID AND PASSWD = @PASSWD")
                sbSQL2.Append("  AND DFG =0")
                ' The parameter table from the first query is reused, so it now carries both
                ' @USER_ID and @PASSWD.
                AddParamDataTable(dtParam1, "@PASSWD", SqlDbType.VarChar, strPassword)
                dt2nd = GetDataTable(sbSQL2.ToString(), dtParam1)
                logger.Info(mdlCommandTextWithParameters)

                'データセットの１件目取得
                Select Case dt2nd.Rows.Count
                    Case 1
                        dt2ndRowIndex = 0
                        '担当者変数にvalue格納
                        SetLoginTantosha(dt2nd)
                    Case Else
                        cMsg.DispMsg("W0001")
                        Exit Sub
                End Select
            End If
        Catch ex As Exception
            'エラーが発生した際にエラーメッセージを表示
            MessageBox.Show(ex.Message)
            ' The message box shows only the message, while the stack trace goes to the log; the
            ' handler stops before the operation log.
            logger.Error(ex.StackTrace)
            Exit Sub
        Finally
            dt2nd = Nothing
        End Try

        '操作ログ保存
        If FuncOperationLog(CreateOperationLog(0, Me.Text, "ログイン成功")) = False Then
            logger.Error(cMsg.GetMsg("E0001", "操作ログ"))
            Exit Sub
        End If

        'メニューフォームに遷移
        Hide()
        Dim frmM As New frmMenu
        frmM.Show()

    End Sub
#End Region

#Region "フォームの初期化"
    Private Sub frmLogin_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Only direct children of the form get the handler; controls nested inside containers are
        ' not covered.
        For Each item As Control In Controls
            AddHandler item.KeyPress, AddressOf FormLoginKeyDown
        Next
        'ログの初期設定
        CreateCustomLog(Me.Text)

        ' If MsgInit reports failure, the form closes during Load.
        If MsgInit() = False Then
            Me.Close()
        End If

    End Sub
#End Region

#Region "EnterKeyにてTabキーの動作"
    ''' <summary>
    ''' EnterKeyにてTabキーの動作
    ''' </summary>
    Private Sub FormLoginKeyDown(sender As Object, e As KeyPressEventArgs)
        'EnterKeyはKeyPressイベントで検出
        If e.KeyChar = ControlChars.Cr Then
            'TabキーをSendKeys.SendWaitメソッドを使用して押す
            Call SendKeys.SendWait("{Tab}")
            'KeyPressイベントをキャンセルする
            e.Handled = True
        End If
    End Sub
#End Region

End Class
