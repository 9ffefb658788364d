' Provides a Windows Forms dialog that adds, updates or logically deletes one row of M_USER,
' according to the mode passed to the constructor (1, 2 or 3). Load sets up Enter-to-Tab handling,
' disables buttons for users without the "USER_02" permission, fills the role combo box and
' prepares the screen for the mode; modes 2 and 3 prefill fields from the passed UserMst. The
' execute button asks for confirmation, validates with SaveDataCheck, writes start and end
' operation logs around InsertSQL, UpdateSQL or DeleteSQL, which return 0 on success and 9 on
' failure, and closes the form on success. Update, delete and password clearing first lock the row
' through ExecTableLock and compare its UPDATETIME with the loaded value, so a row changed since
' loading is rejected. Disposing the form re-enables the parent frmUser and sets its lblRow to
' "-1".
#Region "参照Imports文"
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports log4net
#End Region

Public Class frmUserDetail

#Region "定数宣言"
    '入力モード用のセット
    Private ReadOnly intMode As Integer
    ''' <summary>
    ''' Logger name passed to CreateCustomLog in both Load and BtnExc_Click.
    ''' </summary>
    Private ReadOnly _log4netLogName As String = "ユーザ入力"
#End Region
    ''' <summary>
    ''' Title from the designer, captured before a mode suffix such as "(更新)" is added. Also used as
    ''' the caption of every message.
    ''' </summary>
    Private _strDefaultFormText As String
    ''' <summary>
    ''' Parent list form. FrmUserDetail_Disposed re-enables it and resets its lblRow.
    ''' </summary>
    Private _frmUser As frmUser
    ''' <summary>
    ''' Set by ControlsChanged, which is attached only in update mode. SaveDataCheck refuses an
    ''' update while this is still False.
    ''' </summary>
    Private _flgDirty As Boolean = False
    ''' <summary>
    ''' Row being edited. It supplies the prefilled values in SetDisp and the UpdateTime used in
    ''' every concurrency check.
    ''' </summary>
    Private sTargetUserInfo As CommonStruct.UserMst

    ''' <summary>
    ''' Openイベントフォームコンストラクタ
    ''' </summary>
    Public Sub New(ByVal frmOya As frmUser, ByVal mode As Integer, Optional ByVal targetUserInfo As Object = Nothing)
        ' A ReadOnly field can be assigned only in the constructor, so the mode is fixed for the
        ' life of the form.
        intMode = mode
        ' The argument is typed Object. When the caller passes nothing (insert mode), an empty
        ' UserMst is used so later member access has an instance to read.
        Me.sTargetUserInfo = If(targetUserInfo, New CommonStruct.UserMst)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _frmUser = frmOya
        ' Read after InitializeComponent so it holds the designer title and not a default one.
        _strDefaultFormText = Me.Text

    End Sub

#Region "画面共通処理"
    ''' <summary>
    ''' キーダウンイベント
    ''' </summary>
    Private Sub FrmUserDetail_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        'Enterで次のコントロールにフォーカス移動
        Dim activeControlName As String = ""
        ' ActiveControl is Nothing when no control has focus. The empty default name then simply
        ' fails the grid test.
        If Me.ActiveControl IsNot Nothing Then
            ' A control's ToString includes its type name, so a DataGridView is recognised by that
            ' text.
            activeControlName = Me.ActiveControl.ToString
        End If
        ' Inside grids Enter keeps its normal behaviour. Everywhere else it acts as Tab.
        If Not (activeControlName.Contains("DataGridView") Or activeControlName.Contains("dgv")) _
        AndAlso e.KeyCode = Keys.Enter Then
            ' Shift+Enter passes False and moves focus backwards, like Shift+Tab.
            Me.ProcessTabKey(Not e.Shift)
            ' Marks the key handled so the focused control does not also act on Enter.
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' ロードイベント
    ''' </summary>
    Private Sub FrmUserDetail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Enterキー
        Me.KeyPreview = True
        ' Attached here rather than with Handles. KeyPreview above lets the form see keys before
        ' the focused child does.
        AddHandler Me.KeyDown, AddressOf FrmUserDetail_KeyDown

        Dim msgClass As CommonMsg

        '子コントロールのキーイベントで発生した時、親のプロパティを起動
        For Each ChildControl As Control In Me.Controls
            ' Me.Controls lists only direct children of the form, so TextBoxes inside panels such
            ' as pnlInitPW do not get this handler.
            If TypeOf ChildControl Is TextBox Then AddHandler ChildControl.KeyPress, AddressOf TextBox_KeyPress
        Next

        CreateCustomLog(_log4netLogName)

        ' Runs before the mode setup, so the mode methods start from the buttons as permission
        ' left them.
        Call SosaKengen()

        'ComboBoxのセット
        Common.SetComboBox.SetCmbKengen(cmbRole, True)

        ' The mode chosen in the constructor decides which screen setup runs.
        msgClass = New CommonMsg
        Select Case intMode
            Case 1
                SetIns()

            Case 2
                SetUpd()

            Case 3
                SetDel()

            Case Else
                ' An unknown mode leaves the form open with no mode setup applied.
                msgClass.DispMsg("E0028", Me._strDefaultFormText, "処理モードが不正なためユーザ入力の起動", "", "", "", "")
        End Select

    End Sub

    ''' <summary>
    ''' 操作権限
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SosaKengen()
        Dim clsSosaKengen As New Common
        ' Without the "USER_02" permission, every control at any depth whose name contains "btn"
        ' is disabled.
        If clsSosaKengen.isSosakengen(sLoginInfo.LoginUserID, "USER_02") = False Then
            For Each cnt As Control In clsSosaKengen.GetAllControls(Me)
                If cnt.Name.Contains("btn") Then
                    cnt.Enabled = False
                End If
            Next
        End If
        ' Re-enabled after the loop so the user can always close the form.
        btnEnd.Enabled = True

    End Sub

    ''' <summary>
    ''' 新規登録時
    ''' </summary>
    Private Function SetIns() As Boolean
        ' Used only for GetAllControls, which also reaches controls nested in panels.
        Dim clsFormChk As New Common
        Try

            '上部ボタン
            btnExc.Text = "登録"
            ' Example: a designer title "ユーザ" becomes "ユーザ(登録)".
            Me.Text = Me._strDefaultFormText & "(登録)"

            For Each cnt As Control In clsFormChk.GetAllControls(Me)
                ' Controls are chosen by name fragment: "lbl" and "txt" get empty text. Names with
                ' "dgv" or "cmb" have their child control collections cleared, not their items.
                If cnt.Name.Contains("lbl") Or cnt.Name.Contains("txt") Then
                    cnt.Text = ""
                ElseIf cnt.Name.Contains("dgv") Or cnt.Name.Contains("cmb") Then
                    cnt.Controls.Clear()
                End If

            Next
            ' Relies on SetCmbKengen having filled cmbRole earlier in Load. Setting index 0 on an
            ' empty list would throw and land in the Catch.
            cmbRole.SelectedIndex = 0

        Catch ex As Exception
            ' Each setup method reports a failure to the user, logs the stack trace and returns
            ' False. Load ignores the return value.
            MessageBox.Show(ex.Message)
            Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            logger.Error(ex.StackTrace)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' 更新処理のための初期画面設定
    ''' </summary>
    Private Function SetUpd() As Boolean
        Try
            '上部ボタン
            btnExc.Text = "更新"
            Me.Text = Me._strDefaultFormText & "(更新)"
            ' Fields are filled before the change handlers below are attached, so prefilling does
            ' not set _flgDirty.
            SetDisp()

            ' The user ID is the WHERE key of the update, so it cannot be edited.
            txtUSER_ID.Enabled = False
            ' Password clearing is offered only in update mode.
            btnClear.Visible = True


            ' テキストボックスのイベント追加
            For Each ChildControl As Control In Me.Controls
                ' ComboBoxes use SelectedValueChanged, so a role change also counts as an edit.
                If TypeOf ChildControl Is TextBox Then AddHandler ChildControl.TextChanged, AddressOf ControlsChanged
                If TypeOf ChildControl Is ComboBox Then AddHandler DirectCast(ChildControl, ComboBox).SelectedValueChanged, AddressOf ControlsChanged
            Next

            ' Handled separately because the password TextBoxes sit inside pnlInitPW, which the
            ' loop over Me.Controls does not reach.
            For Each ChildControl As Control In Me.pnlInitPW.Controls
                If TypeOf ChildControl Is TextBox Then AddHandler ChildControl.TextChanged, AddressOf ControlsChanged
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            logger.Error(ex.StackTrace)
            Return False

        End Try

        Return True
    End Function

    ''' <summary>
    ''' 削除処理のための初期画面設定
    ''' </summary>
    Private Function SetDel() As Boolean
        Try
            '上部ボタン
            btnExc.Text = "削除"
            Me.Text = Me._strDefaultFormText & "(削除)"
            ' Fields are filled for display only. Every input is then disabled and the password
            ' panel hidden, leaving nothing to edit in delete mode.
            SetDisp()

            txtUSER_ID.Enabled = False
            txtUSER_MEI.Enabled = False
            txtUSER_MEI_KANA.Enabled = False
            cmbRole.Enabled = False
            pnlInitPW.Visible = False
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            logger.Error(ex.StackTrace)
            Return False

        End Try

        Return True
    End Function

    ''' <summary>
    ''' 画面にtextやコンボボックス、チェックボックスの値を設定する
    ''' </summary>
    Private Sub SetDisp()
        Try
            Dim selectedIndex As Integer = -1
            ' A blank value leaves the text box as it was instead of overwriting it with blanks.
            If Not String.IsNullOrWhiteSpace(sTargetUserInfo.UserID) Then
                txtUSER_ID.Text = sTargetUserInfo.UserID
            End If
            If Not String.IsNullOrWhiteSpace(sTargetUserInfo.UserMei) Then
                txtUSER_MEI.Text = sTargetUserInfo.UserMei
            End If
            If Not String.IsNullOrWhiteSpace(sTargetUserInfo.UserMeiKana) Then
                txtUSER_MEI_KANA.Text = sTargetUserInfo.UserMeiKana
            End If

            ' FindStringExact matches the display text and returns -1 when nothing matches.
            selectedIndex = cmbRole.FindStringExact(sTargetUserInfo.RoleMei)
            If selectedIndex < 0 Then
                ' Example: a RoleMei missing from the list gives -1 and falls back to the first
                ' entry.
                selectedIndex = 0
            End If
            cmbRole.SelectedIndex = selectedIndex

        Catch ex As Exception
            ' Errors are shown and logged only. The mode setup continues after SetDisp either way.
            MessageBox.Show(ex.Message)
            Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            logger.Error(ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' フォームクローズイベント
    ''' </summary>
    Private Sub FrmUserDetail_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Disposed
        ' Runs on every path that disposes the form, including Close, so the parent is never left
        ' disabled.
        _frmUser.Enabled = True
        _frmUser.lblRow.Text = "-1"
    End Sub

    ''' <summary>
    ''' 終了ボタンクリックイベント
    ''' </summary>
    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' パスワードランダム作成
    ''' </summary>
    Private Sub btnRandom_Click(sender As Object, e As EventArgs) Handles btnRandom.Click
        ' Fills the initial password box with a random value.
        Dim strPW As String
        Dim id As Guid = Guid.NewGuid
        ' The "N" format gives 32 hex digits without hyphens, and the first GetInitPWLengthSet()
        ' of them are kept. Example: a length of 8 keeps 8 hex characters. A length above 32 makes
        ' Substring throw.
        strPW = id.ToString("N").Substring(0, GetInitPWLengthSet())
        txtINIT_PASSWD.Text = strPW
    End Sub

    ''' <summary>
    ''' 登録ボタンクリックイベント
    ''' </summary>
    Private Sub BtnExc_Click(sender As Object, e As EventArgs) Handles btnExc.Click

        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' Log setup is repeated on each run, as in Load.
        CreateCustomLog(_log4netLogName)

        Try
            Dim msgClass As New CommonMsg
            Dim clsControl As New CommonControl
            Dim intRet As Integer
            Dim drResult As DialogResult
            ' The confirmation message depends on the mode. The update prompt includes the user
            ' ID.
            Select Case intMode
                Case 1
                    drResult = msgClass.DispMsg("Q0001", Me._strDefaultFormText, "", "", "", "", "")
                Case 2
                    drResult = msgClass.DispMsg("Q0003", Me._strDefaultFormText, txtUSER_ID.Text & "の更新を", "", "", "", "")
                Case 3
                    drResult = msgClass.DispMsg("Q0002", Me._strDefaultFormText, "", "", "", "", "")
                Case Else
                    msgClass.DispMsg("E0028", Me._strDefaultFormText, "処理モードが不正なため実行確認メッセージの表示", "", "", "", "")
                    Exit Sub
            End Select

            ' Only a No answer stops here. Any other dialog result goes on to validation.
            If drResult = DialogResult.No Then
                Exit Sub
            End If

            ' Validation runs after confirmation and shows its own messages, so a False result
            ' exits without anything more.
            If SaveDataCheck() = False Then
                Exit Sub
            End If

            '操作ログ格納処理呼び出し
            If FuncOperationLog(CreateOperationLog(0, Me._strDefaultFormText, Me.btnExc.Text & "処理開始")) = False Then
                logger.Error(msgClass.GetMsg("E0001", "操作ログ", "", "", "", ""))
                Exit Sub
            End If

            ' An unknown mode already exited above, so intRet is always set by one of these three.
            Select Case intMode
                Case 1
                    intRet = InsertSQL()
                Case 2
                    intRet = UpdateSQL()
                Case 3
                    intRet = DeleteSQL()
            End Select

            ' 0 shows the completion message and falls through to the end log. 9 shows an error,
            ' records an abnormal-end log (kind 2) and keeps the form open so the user can retry.
            Select Case intRet
                Case 0
                    msgClass.DispMsg("I0002", Me._strDefaultFormText, btnExc.Text, "", "", "", "")
                Case 9
                    msgClass.DispMsg("E0028", Me._strDefaultFormText, btnExc.Text, "", "", "", "")
                    '操作ログ格納処理呼び出し
                    If FuncOperationLog(CreateOperationLog(2, Me._strDefaultFormText, "異常終了：" & Me.btnExc.Text & "処理")) = False Then
                        logger.Error(msgClass.GetMsg("E0001", "操作ログ", "", "", "", ""))
                    End If
                    Exit Sub
            End Select

            '操作ログ格納処理呼び出し
            If FuncOperationLog(CreateOperationLog(0, Me._strDefaultFormText, Me.btnExc.Text & "処理終了")) = False Then
                logger.Error(msgClass.GetMsg("E0001", "操作ログ", "", "", "", ""))
                Exit Sub
            End If

            BtnEnd_Click(sender, e)

        Catch ex As Exception
            ' Exceptions here are only logged. The user sees no message and the form stays open.
            logger.Error(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' インサートSQL実行
    ''' </summary>
    Private Function InsertSQL() As Integer

        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim msgClass As New CommonMsg
            Dim sb As New System.Text.StringBuilder
            ' A failed connection returns 9 before any transaction exists.
            If ConnectionSet(Nothing) = False Then
                Return 9
            End If

            Dim cmd As SqlCommand = New SqlCommand
            Using cmd
                ' The transaction belongs to the shared Con connection. Every exit path rolls it
                ' back or commits it.
                Dim trn As SqlTransaction = Con.BeginTransaction
                cmd.Connection = Con
                cmd.Transaction = trn

                sb.Append("INSERT INTO M_USER ")
                sb.Append(" (USER_ID ")
                sb.Append(" ,USER_MEI ")
                sb.Append(" ,USER_MEI_KANA ")
                sb.Append(" ,INIT_PASSWD ")
                sb.Append(" ,PASSWD ")
                sb.Append(" ,ROLE_ID ")
                sb.Append(" ,DFG ")
                sb.Append(" ,CREATEID ")
                sb.Append(" ,CREATEDATE ")
                sb.Append(" ,UPDATEID ")
                sb.Append(" ,UPDATETIME ")
                sb.Append(" ) VALUES ")
                sb.Append(" (@USER_ID ")
                sb.Append(" ,@USER_MEI ")
                sb.Append(" ,@USER_MEI_KANA ")
                sb.Append(" ,@INIT_PASSWD ")
                ' A new row starts with a NULL PASSWD, DFG 0, and both timestamps set by
                ' SYSDATETIME() on the database server.
                sb.Append(" ,NULL ")
                sb.Append(" ,@ROLE_ID ")
                sb.Append(" ,0 ")
                sb.Append(" ,@CREATEID ")
                sb.Append(" ,SYSDATETIME() ")
                sb.Append(" ,@UPDATEID ")
                sb.Append(" ,SYSDATETIME() ")
                sb.Append(" ) ")

                Dim aryParam As DataTable
                aryParam = CreateParamDataTable()
                AddParamDataTable(aryParam, "@USER_ID", SqlDbType.VarChar, txtUSER_ID.Text)
                AddParamDataTable(aryParam, "@USER_MEI", SqlDbType.NVarChar, txtUSER_MEI.Text)
                ' vbNarrow turns full-width characters into half-width before saving. Example:
                ' "ヤマダ" is stored as "ﾔﾏﾀﾞ".
                AddParamDataTable(aryParam, "@USER_MEI_KANA", SqlDbType.NVarChar, StrConv(txtUSER_MEI_KANA.Text, vbNarrow))
                ' The plain text is not written. INIT_PASSWD receives the value returned by
                ' GetHashValue.
                AddParamDataTable(aryParam, "@INIT_PASSWD", SqlDbType.VarChar, GetHashValue(txtINIT_PASSWD.Text))
                ' The stored role is the combo's SelectedValue, not its display text.
                AddParamDataTable(aryParam, "@ROLE_ID", SqlDbType.VarChar, cmbRole.SelectedValue)
                AddParamDataTable(aryParam, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                AddParamDataTable(aryParam, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)

                ' Table更新処理
                If ExecSqlCommand(cmd, sb.ToString(), aryParam, "") = True Then
                    trn.Commit()
                Else
                    trn.Rollback()
                    Return 9
                End If
                ' The executed command text kept in mdlCommandTextWithParameters is written to the
                ' info log.
                logger.Info(mdlCommandTextWithParameters)

            End Using

            Return 0

        Catch ex As Exception
            logger.Error(ex.StackTrace)
            Return 9
        Finally
            ' Finally closes the connection on every path, including the early Return statements
            ' inside Using.
            ConnectionClose()
        End Try

    End Function

    ''' <summary>
    ''' アップデートSQL実行
    ''' </summary>
    Private Function UpdateSQL() As Integer
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim msgClass As New CommonMsg
            Dim clsFormat As New CommonFormat
            Dim sb As New System.Text.StringBuilder
            Dim aryParamLock As DataTable
            Dim strUpdtTimeAfter As String = String.Empty

            If ConnectionSet(Nothing) = False Then
                Return 9
            End If

            Dim cmd As SqlCommand = New SqlCommand
            Using cmd

                Dim trn As SqlTransaction = Con.BeginTransaction
                cmd.Connection = Con
                cmd.Transaction = trn


                ' The same parameter table serves the lock SELECT and then, with more rows added,
                ' the UPDATE. @USER_ID is therefore added only once and used by both WHERE
                ' clauses.
                aryParamLock = CreateParamDataTable()
                AddParamDataTable(aryParamLock, "@USER_ID", SqlDbType.VarChar, txtUSER_ID.Text)
                strUpdtTimeAfter = ExecTableLock(cmd, aryParamLock)

                ' An empty string means the row was missing, duplicated, or could not be locked.
                ' ExecTableLock has already shown or logged the reason.
                If String.IsNullOrEmpty(strUpdtTimeAfter) Then
                    trn.Rollback()
                    Return 9
                End If

                ' KEY項目以外の項目の排他チェック
                If Not strUpdtTimeAfter.Equals(sTargetUserInfo.UpdateTime) Then
                    trn.Rollback()
                    msgClass.DispMsg("E0015", Me._strDefaultFormText, "", "", "", "", "")
                    logger.Error(msgClass.GetMsg("E0015", "", "", "", "", ""))
                    Return 9
                End If

                sb.Append("UPDATE M_USER ")
                sb.Append(" SET ")
                sb.Append("  USER_MEI = @USER_MEI ")
                sb.Append(" ,USER_MEI_KANA = @USER_MEI_KANA ")
                ' INIT_PASSWD is updated only when a new value is typed. The same test is repeated
                ' for the parameter below so the SQL and the parameters stay in step.
                If Not String.IsNullOrWhiteSpace(txtINIT_PASSWD.Text) Then
                    sb.Append(" ,INIT_PASSWD = @INIT_PASSWD ")
                End If
                sb.Append(" ,ROLE_ID = @ROLE_ID ")
                sb.Append(" ,UPDATEID = @UPDATEID ")
                sb.Append(" ,UPDATETIME = SYSDATETIME() ")
                sb.Append("WHERE USER_ID = @USER_ID ")

                AddParamDataTable(aryParamLock, "@USER_MEI", SqlDbType.NVarChar, txtUSER_MEI.Text)
                ' Unlike InsertSQL, the kana is passed without StrConv conversion.
                AddParamDataTable(aryParamLock, "@USER_MEI_KANA", SqlDbType.NVarChar, txtUSER_MEI_KANA.Text)
                If Not String.IsNullOrWhiteSpace(txtINIT_PASSWD.Text) Then
                    AddParamDataTable(aryParamLock, "@INIT_PASSWD", SqlDbType.VarChar, GetHashValue(txtINIT_PASSWD.Text))
                End If
                AddParamDataTable(aryParamLock, "@ROLE_ID", SqlDbType.VarChar, cmbRole.SelectedValue)
                AddParamDataTable(aryParamLock, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)

                ' Table更新処理
                If ExecSqlCommand(cmd, sb.ToString(), aryParamLock, "") = True Then
                    trn.Commit()
                Else
                    trn.Rollback()
                    Return 9
                End If

                logger.Info(mdlCommandTextWithParameters)

            End Using

            Return 0

        Catch ex As Exception
            logger.Error(ex.StackTrace)
            Return 9
        Finally
            ConnectionClose()
        End Try

    End Function

    ''' <summary>
    ''' デリートSQL実行
    ''' </summary>
    Private Function DeleteSQL() As Integer
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim msgClass As New CommonMsg
            Dim sb As New System.Text.StringBuilder
            Dim aryParamLock As DataTable
            Dim strUpdtTimeAfter As String

            If ConnectionSet(Nothing) = False Then
                Return 9
            End If

            Dim cmd As SqlCommand = New SqlCommand
            Using cmd
                Dim trn As SqlTransaction = Con.BeginTransaction
                cmd.Connection = Con
                cmd.Transaction = trn


                aryParamLock = CreateParamDataTable()
                AddParamDataTable(aryParamLock, "@USER_ID", SqlDbType.VarChar, txtUSER_ID.Text)
                strUpdtTimeAfter = ExecTableLock(cmd, aryParamLock)

                If String.IsNullOrEmpty(strUpdtTimeAfter) Then
                    trn.Rollback()
                    Return 9
                End If

                ' KEY項目以外の項目の排他チェック
                If Not strUpdtTimeAfter.Equals(sTargetUserInfo.UpdateTime) Then
                    trn.Rollback()
                    msgClass.DispMsg("E0015", Me._strDefaultFormText, "", "", "", "", "")
                    logger.Error(msgClass.GetMsg("E0015", "", "", "", "", ""))
                    Return 9
                End If

                ' A delete is logical: DFG is set to 1 and the row remains in M_USER.
                sb.Append("UPDATE M_USER ")
                sb.Append(" SET ")
                sb.Append(" DFG = @DFG ")
                sb.Append(" ,UPDATEID = @UPDATEID ")
                sb.Append(" ,UPDATETIME = SYSDATETIME() ")
                sb.Append("WHERE USER_ID = @USER_ID ")

                ' DFG is sent as SmallInt 1, the opposite of the 0 written by InsertSQL.
                AddParamDataTable(aryParamLock, "@DFG", SqlDbType.SmallInt, 1)
                AddParamDataTable(aryParamLock, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)

                ' Table更新処理
                If ExecSqlCommand(cmd, sb.ToString(), aryParamLock, "") = True Then
                    trn.Commit()
                Else
                    trn.Rollback()
                    Return 9
                End If
                logger.Info(mdlCommandTextWithParameters)
            End Using

            Return 0

        Catch ex As Exception
            logger.Error(ex.StackTrace)
            Return 9
        Finally
            ConnectionClose()
        End Try
    End Function

    ''' <summary>
    ''' ユーザマスタの排他制御チェック
    ''' </summary>
    Private Function ExecTableLock(command As SqlCommand, dt As DataTable) As String
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim dtRcd As DataTable = Nothing
        Dim strUpdtTimeAfter As String = String.Empty

        Try
            Dim msgClass As New CommonMsg
            Dim clsFormat As New CommonFormat
            Dim sb As New System.Text.StringBuilder
            ' UPDLOCK with ROWLOCK holds an update lock on this one row inside the caller's
            ' transaction until commit or rollback. NOWAIT makes an already locked row fail at
            ' once instead of waiting, and that failure reaches the Catch below.
            sb.Append("SELECT * FROM M_USER WITH(UPDLOCK, ROWLOCK, NOWAIT) ")
            sb.Append("WHERE USER_ID = @USER_ID ")

            ' The SELECT runs on the caller's command, so it joins the caller's transaction and
            ' the lock lasts until that transaction ends.
            dtRcd = GetDataTable(command, sb.ToString(), dt)
            logger.Info(mdlCommandTextWithParameters)

            '対象レコードの存在チェック
            If dtRcd.Rows.Count <> 1 Then
                msgClass.DispMsg("E0028", Me._strDefaultFormText, "テーブルロック", "", "", "", "")
                logger.Error(msgClass.GetMsg("E0028", "テーブルロック", "", "", "", ""))
                Return strUpdtTimeAfter
            End If

            ' UPDATETIME is converted with CNGStringDateTime so callers can compare it with
            ' sTargetUserInfo.UpdateTime as a string.
            strUpdtTimeAfter = clsFormat.CNGStringDateTime(dtRcd.Rows(0)("UPDATETIME"))
            Return strUpdtTimeAfter
        Catch ex As Exception
            ' Unlike the other methods, only the message is logged here. The caller sees the same
            ' empty result as for a missing row.
            logger.Error(ex.Message)
            Return strUpdtTimeAfter
        Finally
            dtRcd = Nothing
        End Try
    End Function

    ''' <summary>
    ''' 入力チェック
    ''' </summary>
    Private Function SaveDataCheck() As Boolean
        Dim _msgClass As New CommonMsg
        Dim _control As New CommonControl
        Try

            ' Field checks apply only to add and update. Delete goes straight to the existence
            ' check.
            If intMode = 1 OrElse intMode = 2 Then

                If intMode = 2 Then
                    '変更がない場合は登録を行わない
                    If Not _flgDirty Then
                        _msgClass.DispMsg("W0101", Me._strDefaultFormText, "", "", "", "", "")
                        Return False
                    End If
                End If
                ' Required fields are checked in screen order, and focus goes to the first empty
                ' one.
                If String.IsNullOrWhiteSpace(txtUSER_ID.Text) Then
                    _msgClass.DispMsg("E0002", Me._strDefaultFormText, "担当者ID", "", "", "", "")
                    txtUSER_ID.Focus()
                    Return False
                End If
                If String.IsNullOrWhiteSpace(txtUSER_MEI.Text) Then
                    _msgClass.DispMsg("E0002", Me._strDefaultFormText, "担当者名", "", "", "", "")
                    txtUSER_MEI.Focus()
                    Return False
                End If
                If String.IsNullOrWhiteSpace(txtUSER_MEI_KANA.Text) Then
                    _msgClass.DispMsg("E0002", Me._strDefaultFormText, "カナ名", "", "", "", "")
                    txtUSER_MEI_KANA.Focus()
                    Return False
                End If
                If Me.cmbRole.SelectedValue.Equals("") Then
                    _msgClass.DispMsg("E0002", Me._strDefaultFormText, "操作権限", "", "", "", "")
                    cmbRole.Focus()
                    Return False
                End If

                '入力された文字のヒラガナ、カタカナ、コード
                If Not String.IsNullOrWhiteSpace(txtUSER_MEI_KANA.Text) Then
                    ' Allows only printable ASCII, the half-width katakana block and the yen sign.
                    ' Example: "ﾔﾏﾀﾞ 1" passes, while full-width "ヤマダ" fails.
                    If Not Regex.IsMatch(txtUSER_MEI_KANA.Text, "^[\u0020-\u007E\uFF61-\uFF9F\u00A5]+$") Then
                        _msgClass.DispMsg("E0151", Me.Text, "カナ名", "", "", "", "")
                        txtUSER_MEI_KANA.SelectAll()
                        txtUSER_MEI_KANA.Focus()
                        ' The IME is switched to half-width katakana so the user can retype in an
                        ' accepted form.
                        txtUSER_MEI_KANA.ImeMode = ImeMode.KatakanaHalf
                        Return False
                    End If
                End If

                '新規登録の場合
                If intMode = 1 Then
                    ' パスワード必須チェック
                    If String.IsNullOrWhiteSpace(txtINIT_PASSWD.Text) Then
                        _msgClass.DispMsg("E0002", Me._strDefaultFormText, "初期パスワード", "", "", "", "")
                        txtINIT_PASSWD.Focus()
                        Return False

                    End If

                End If

            End If

            ' 該当重複チェック
            If _control.CheckTantoshaExist(Me.txtUSER_ID.Text, Me, -1) Then
                If intMode = 1 Then
                    _msgClass.DispMsg("E0011", Me._strDefaultFormText, "担当者ID", "", "", "", "")
                    txtUSER_ID.SelectAll()
                    txtUSER_ID.Focus()
                    Return False
                End If
            Else
                ' Example: a user deleted elsewhere after the list was loaded fails here in modes
                ' 2 and 3 before any lock is taken.
                If intMode = 2 OrElse intMode = 3 Then
                    _msgClass.DispMsg("E0022", Me._strDefaultFormText, "担当者ID", "", "", "", "")
                    If intMode = 2 Then
                        txtUSER_ID.SelectAll()
                        txtUSER_ID.Focus()
                    End If
                    Return False
                End If

            End If

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function
#End Region

#Region "子画面入力用"
    ''' <summary>
    ''' Marks the form as edited. It is attached only in update mode by SetUpd.
    ''' </summary>
    Private Sub ControlsChanged(ByVal sender As Object, ByVal e As EventArgs)
        _flgDirty = True
    End Sub

    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim clsFrom As New Common
        ' Key filtering is left to Common.TextBox_KeyPress.
        clsFrom.TextBox_KeyPress(sender, e)
    End Sub

    Private Sub txtUSER_MEI_Leave(sender As Object, e As EventArgs) Handles txtUSER_MEI.Leave
        ' The kana is filled from the name only while the kana box is empty, so kana the user
        ' typed is never overwritten.
        If String.IsNullOrWhiteSpace(txtUSER_MEI_KANA.Text) Then
            txtUSER_MEI_KANA.Text = CommonFormat.CngKana(txtUSER_MEI.Text)
        End If
    End Sub

    ''' <summary>
    ''' パスワード初期化（担当者ID選択時のみ）
    ''' </summary>
    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        ' Available only in update mode, because SetUpd is the only place btnClear is made
        ' visible.
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim msgClass As New CommonMsg
            Dim clsFormat As New CommonFormat
            Dim sb As New System.Text.StringBuilder
            Dim aryParamLock As DataTable
            Dim strUpdtTimeAfter As String = String.Empty
            Dim drResult As DialogResult

            drResult = msgClass.DispMsg("Q0006", Me._strDefaultFormText, "パスワード", "初期化", "", "", "")
            ' Only Cancel stops here, not No.
            If drResult = DialogResult.Cancel Then
                Exit Sub
            End If

            '操作ログ格納処理呼び出し
            If FuncOperationLog(CreateOperationLog(0, Me._strDefaultFormText, Me.btnClear.Text & "処理開始")) = False Then
                logger.Error(msgClass.GetMsg("E0001", "操作ログ", "", "", "", ""))
                Exit Sub
            End If

            If ConnectionSet(Nothing) = False Then
                Exit Sub
            End If

            Dim cmd As SqlCommand = New SqlCommand
            Using cmd
                Dim trn As SqlTransaction = Con.BeginTransaction
                cmd.Connection = Con
                cmd.Transaction = trn

                'ロックチェック
                aryParamLock = CreateParamDataTable()
                AddParamDataTable(aryParamLock, "@USER_ID", SqlDbType.VarChar, txtUSER_ID.Text)
                ' Uses the same lock and UPDATETIME comparison as UpdateSQL, so a row changed
                ' since loading is not touched.
                strUpdtTimeAfter = ExecTableLock(cmd, aryParamLock)

                If String.IsNullOrEmpty(strUpdtTimeAfter) Then
                    trn.Rollback()
                    Exit Sub
                End If

                ' KEY項目以外の項目の排他チェック
                If Not strUpdtTimeAfter.Equals(sTargetUserInfo.UpdateTime) Then
                    trn.Rollback()
                    msgClass.DispMsg("E0015", Me._strDefaultFormText, "", "", "", "", "")
                    logger.Error(msgClass.GetMsg("E0015", "", "", "", "", ""))
                    Exit Sub
                End If

                sb.Append("UPDATE M_USER ")
                sb.Append(" SET ")
                sb.Append(" PASSWD = @PASSWD ")
                sb.Append(" ,UPDATEID = @UPDATEID ")
                sb.Append(" ,UPDATETIME = SYSDATETIME() ")
                sb.Append("WHERE USER_ID = @USER_ID ")

                ' PASSWD is written as an empty string.
                AddParamDataTable(aryParamLock, "@PASSWD", SqlDbType.VarChar, "")
                AddParamDataTable(aryParamLock, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)

                ' Table更新処理
                If ExecSqlCommand(cmd, sb.ToString(), aryParamLock, "") = True Then
                    trn.Commit()
                    msgClass.DispMsg("I0002", Me._strDefaultFormText, btnClear.Text, "", "", "", "")
                Else
                    trn.Rollback()
                    msgClass.DispMsg("I0003", Me._strDefaultFormText, btnClear.Text, "", "", "", "")
                End If

                logger.Info(mdlCommandTextWithParameters)

            End Using


            '操作ログ格納処理呼び出し
            If FuncOperationLog(CreateOperationLog(0, Me._strDefaultFormText, Me.btnClear.Text & "処理終了")) = False Then
                logger.Error(msgClass.GetMsg("E0001", "操作ログ", "", "", "", ""))
                Exit Sub
            End If
            ' Cleared before closing, although the form is closed right after.
            Me._flgDirty = False
            ' Closing is reached only after the end log is stored, whether or not the update
            ' committed.
            BtnEnd_Click(sender, e)

        Catch ex As Exception
            logger.Error(ex.StackTrace)
        Finally
            ' Closes the connection, including after the early Exit Sub statements inside Using.
            ConnectionClose()
        End Try
    End Sub

#End Region

End Class
