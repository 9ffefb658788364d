' Edits one row of the M_HOSHO_GYS master table in one of three modes chosen by the caller: 1
' inserts, 2 updates and 3 soft-deletes. On load the form wires key and change handlers, applies
' the user's permission, then runs the mode's setup, which clears the inputs and, for update and
' delete, reads the row and remembers its UPDATETIME. The execute button asks for confirmation,
' validates, writes operation logs and calls InsertSQL, UpdateSQL or DeleteSQL. Each of these
' opens the shared connection Con, runs its statements in one transaction and commits only when
' every step succeeds. Update and delete first lock the row and compare its UPDATETIME with the
' remembered value, so a change by another user makes them roll back; delete sets DFG to 1 instead
' of removing the row.
Imports System.ComponentModel
Imports System.Text
Imports System.Text.RegularExpressions

Public Class frmHoshoGYSEnt

    ''' <summary>
    ''' Selects the behaviour of Load, BtnExc_Click and SaveDataCheck: 1 is insert, 2 update, 3
    ''' delete. Any other value gets an E0028 message and no setup. Being ReadOnly, it can only be
    ''' assigned in the constructor.
    ''' </summary>
    Private ReadOnly intMode As Integer                                 '処理モード
    ''' <summary>
    ''' Logger name passed to CommonMdl.CreateCustomLog, both on load and on each execute click.
    ''' </summary>
    Private ReadOnly _log4netLogName As String = "保証会社入力"         'log4net用Logger名

    ''' <summary>
    ''' Holds the designer title, captured before any mode setup replaces Me.Text with a mode label.
    ''' It is used where a message should not carry the mode label: the invalid-mode message in
    ''' BtnExc_Click and the no-change warning in SaveDataCheck.
    ''' </summary>
    Private _strDefaultFormText As String                               'フォームのデフォルトテキスト
    ''' <summary>
    ''' When this form is disposed, this parent is re-enabled and its lblRow is set to "-1".
    ''' </summary>
    Private _frmHoshoGYS As frmHoshoGYS                                 '親フォーム
    ''' <summary>
    ''' Defaults to -1 when the caller omits it, as insert mode does. SetUpd and SetDel copy it into
    ''' txtHOSHO_GYS_ID, and GetHoshoGYS then reads the ID back from that box.
    ''' </summary>
    Private _HoshoGYSID As Integer                                      '対象保証会社ID

    ''' <summary>
    ''' Read by BtnPostal_Click, which opens the postal-code popup only while this is False; it is
    ''' set only through the ShowPostal property.
    ''' </summary>
    Private _ShowPostal As Boolean = False                              '郵便番号検索フラグ
    ''' <summary>
    ''' Only written and read through the ShowHoshoGYSEnt property in this form.
    ''' </summary>
    Private _ShowHoshoGYSEnt As Boolean = False                         '保証会社照会フラグ

    ''' <summary>
    ''' Every TextBox TextChanged sets this, including text filled in by code, so it must be cleared
    ''' after the screen is loaded from the database. txtPOST_CD is a MaskedTextBox, not a TextBox;
    ''' its TextChanged sets it as well.
    ''' </summary>
    Private _flgDirty As Boolean = False                                'フォーム内でデータに変更が行われたことを示す
    ''' <summary>
    ''' String form of the row's UPDATETIME, made by CNGStringDateTime when the row is loaded.
    ''' LockHoshoGys formats the locked row's current value the same way and compares the two, so an
    ''' update or delete fails with E0015 if the row was saved by someone else in between. It stays
    ''' Nothing in insert mode, which never reads it.
    ''' </summary>
    Private _beforeUpdateTime As String                                 '更新前の更新日時

    ''' <summary>
    ''' Me.Text is read after InitializeComponent, so _strDefaultFormText receives the designer
    ''' title before the Load handler overwrites it.
    ''' </summary>
    Public Sub New(ByVal frmOya As frmHoshoGYS,
                   ByVal mode As Integer,
                   Optional ByVal targetHoshoGYSID As Integer = -1)

        ' この呼び出しはデザイナーで必要です。
        intMode = mode
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        '親フォームを設定
        _frmHoshoGYS = frmOya

        '対象保証会社IDを設定
        _HoshoGYSID = targetHoshoGYSID

        '呼び出し元フォームタイトルを退避
        Me._strDefaultFormText = Me.Text

    End Sub

    ''' <summary>
    ''' 郵便番号検索フラグプロパティ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ShowPostal As Boolean
        Set(value As Boolean)
            _ShowPostal = value
        End Set
        Get
            Return _ShowPostal
        End Get
    End Property

    ''' <summary>
    ''' 保証会社照会フラグプロパティ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ShowHoshoGYSEnt As Boolean
        Set(value As Boolean)
            _ShowHoshoGYSEnt = value
        End Set
        Get
            Return _ShowHoshoGYSEnt
        End Get
    End Property

    ''' <summary>
    ''' フォームロード時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmHoshoGYSEnt_Load(sender As Object, e As EventArgs) Handles Me.Load

        'キープレビュー設定
        Me.KeyPreview = True
        ' With KeyPreview set, the form sees KeyDown before the focused control does, so Enter
        ' moves focus from whichever box has it.
        AddHandler Me.KeyDown, AddressOf FrmHoshoGYSEnt_KeyDown

        'コントロールイベント設定
        SetCtrlEvent()

        Dim cmsg As New CommonMsg()
        ' Also called at the start of each execute click, with the same logger name.
        CommonMdl.CreateCustomLog(_log4netLogName)

        'ユーザー操作権限設定
        SosaKengen()

        'フォーム初期処理
        Select Case intMode
            ' SosaKengen has already run at this point. SetDel only disables controls, so a btnExc
            ' disabled for lack of permission stays disabled in delete mode too. The setup's
            ' return value is not used; each setup shows its own message on failure, and the form
            ' stays open either way.
            Case 1 '新規登録モード
                SetIns()
            Case 2 '更新モード
                SetUpd()
            Case 3 '削除モード
                SetDel()
            Case Else
                ' Init is skipped here, so the boxes keep their designer contents and the title
                ' stays the designer text.
                cmsg.DispMsg("E0028", Me.Text, "処理モードが不正なため保証会社入力の起動")
        End Select

    End Sub

    ''' <summary>
    ''' コントロールイベント設定処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetCtrlEvent()

        'テキストボックスイベント設定
        SetEvent(Me.Controls)
        AddHandler txtPOST_CD.TextChanged, AddressOf ControlsChanged

    End Sub

    ''' <summary>
    ''' テキストボックスイベント設定
    ''' </summary>
    ''' <param name="Controls"></param>
    ''' <remarks></remarks>
    Private Sub SetEvent(ByVal Controls As Object)

        ' Only direct children of the form are visited; every box here sits on the form itself.
        ' TypeOf ... Is TextBox excludes the MaskedTextBox txtPOST_CD, so it gets no key filter
        ' here; SetCtrlEvent adds its dirty handler.
        For Each ctrl As Control In Controls
            'テキストボックスのイベントを設定
            If TypeOf ctrl Is TextBox Then
                ' The designer's ImeMode setting decides which boxes get a key filter. Setting a
                ' box's ImeMode to Disable in the designer makes this loop restrict its keys.
                If DirectCast(ctrl, TextBox).ImeMode = ImeMode.Disable Then
                    ' Matched by control name, so txtHOSHO_GYS_ID gets the digits-only filter and
                    ' every other IME-disabled TextBox gets the digits-and-hyphen filter.
                    If DirectCast(ctrl, TextBox).Name = txtHOSHO_GYS_ID.Name Then
                        '保証会社IDは数字のみ入力可能
                        AddHandler DirectCast(ctrl, TextBox).KeyPress, AddressOf NumericText_KeyPress
                    Else
                        '数字及びハイフンのみ入力可能
                        AddHandler DirectCast(ctrl, TextBox).KeyPress, AddressOf NumericHyphenText_KeyPress
                    End If
                End If
                ' Added to every TextBox, whatever its ImeMode.
                AddHandler DirectCast(ctrl, TextBox).TextChanged, AddressOf ControlsChanged
            End If
        Next

    End Sub

    ''' <summary>
    ''' キーダウンイベント処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FrmHoshoGYSEnt_KeyDown(sender As Object, e As KeyEventArgs)

        Dim activeCtrl As Control = Me.ActiveControl
        If Not IsNothing(activeCtrl) Then
            Dim frmName As String = activeCtrl.ToString
        End If

        ' Enter acts as Tab: it moves focus forward, and Shift+Enter moves it backward through the
        ' tab order. Setting e.Handled marks the key as consumed.
        If e.KeyCode = Keys.Enter Then
            Me.ProcessTabKey(Not e.Shift)
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' テキストボックス入力制限処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        Dim cf As New Common()
        cf.TextBox_KeyPress(sender, e)

    End Sub

    ''' <summary>
    ''' 保証会社ID入力制限処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub NumericText_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        ' Attached only to txtHOSHO_GYS_ID. A new Common is created for each key press, and Common
        ' decides which characters survive.
        Dim cf As New Common()
        cf.NumericText_KeyPress(sender, e)

    End Sub

    ''' <summary>
    ''' 保証会社ID以外のテキストボックス入力制限
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub NumericHyphenText_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        ' Attached to the IME-disabled text boxes other than the ID box.
        Dim cf As New Common()
        cf.NumericHyphenText_KeyPress(sender, e)

    End Sub

    ''' <summary>
    ''' フォーム内のデータが変更されたとき、フラグを設定
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ControlsChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Only ever set to True here. It is cleared by SetUpd after loading and by UpdateSQL after
        ' a commit. Only update mode consults it, in SaveDataCheck.
        _flgDirty = True
    End Sub

    ''' <summary>
    ''' ユーザー操作権限設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SosaKengen()

        Dim cf As New Common()
        Dim bRet As Boolean = False 'メソッドの戻り値
        Dim ctrl() As Control       'コントロール配列

        'ユーザー操作権限チェック
        bRet = cf.isSosakengen(sLoginInfo.LoginUserID, "HOSHOGYS_02")

        ' When the check for "HOSHO_GYS_02" fails, every control whose name contains "btn" is
        ' disabled. The match is on the substring, so a button whose name lacks "btn" would stay
        ' enabled.
        If bRet = False Then
            'ボタンすべてdisabled
            ctrl = cf.GetAllControls(Me) 'すべてのコントロール取得
            For Each btn As Control In ctrl
                If btn.Name.Contains("btn") Then
                    btn.Enabled = False
                End If
            Next
        End If

        ' Re-enabled after the loop so the user can always close the form, even without
        ' permission.
        btnEnd.Enabled = True

    End Sub

    ''' <summary>
    ''' 登録モード時画面項目制御
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetIns() As Boolean

        Try

            ' The title is set before Init, and later messages pass Me.Text, so they carry the
            ' mode label.
            Me.Text = "保証会社入力(登録)"
            ' Clearing the boxes fires TextChanged and sets _flgDirty; insert mode never checks
            ' that flag.
            Init()

            ' The ID box is empty at this point; in insert mode BtnExc_Click fills it from the
            ' sequence.
            txtHOSHO_GYS_ID.Focus()

            Return True

        Catch ex As Exception
            ' The raw exception message is shown, and the stack trace is logged under a logger
            ' named after this method; the caller gets False.
            MessageBox.Show(ex.Message)
            Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 更新モード時画面項目制御
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetUpd() As Boolean

        Try

            Me.Text = "保証会社入力(更新)"
            Init()

            ' The ID must be in the box before GetHoshoGYS runs, because the query takes its
            ' parameter from txtHOSHO_GYS_ID.Text.
            Me.txtHOSHO_GYS_ID.Text = _HoshoGYSID
            If GetHoshoGYS() Then
                ' DispHoshoGYS raises TextChanged on every box it fills, so the flag is reset only
                ' after a successful load; later edits then mark the form dirty again.
                _flgDirty = False
            Else
                ' On a failed load, GetHoshoGYS has already shown its message; the form stays open
                ' with cleared boxes apart from the ID.
                Return False
            End If

            txtHOSHO_GYS_ID.Focus()

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 削除モード時画面項目制御
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetDel() As Boolean

        Try

            Me.Text = "保証会社入力(削除)"
            Init()

            ' As in update mode, the ID must be in the box before GetHoshoGYS and DelHoshoGys read
            ' it.
            Me.txtHOSHO_GYS_ID.Text = _HoshoGYSID

            ' If loading fails, the controls are not disabled and the method returns before the
            ' loop.
            If Not GetHoshoGYS() Then
                Return False
            End If

            'アクティブコントロールを全て非活性にする
            Dim cf As New Common()
            ' Every control except btnExc and btnEnd is disabled, text boxes included, so the
            ' loaded values can only be viewed before the delete is confirmed.
            Dim ctrl() As Control = cf.GetAllControls(Me)
            For Each btn As Control In ctrl
                If Not btn.Name.Contains("btnExc") AndAlso
                   Not btn.Name.Contains("btnEnd") Then
                    btn.Enabled = False
                End If
            Next

            txtHOSHO_GYS_ID.Focus()

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 入力項目初期化
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Init()

        Dim cf As New Common()
        ' Clears every control whose name contains "txt", which covers the ID box and the
        ' postal-code MaskedTextBox. Each clear raises TextChanged.
        Dim ctrl() As Control = cf.GetAllControls(Me)

        For Each ctl As Control In ctrl
            If ctl.Name.Contains("txt") Then
                ' "" rather than Nothing: Mono's MaskedTextBox (the postal codes) throws on a Nothing text.
                ctl.Text = ""
            End If
        Next

    End Sub

    ''' <summary>
    ''' 保証会社マスタから情報を取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetHoshoGYS() As Boolean

        Dim cmsg As New CommonMsg
        Dim cf As New CommonFormat
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim strSQL As New StringBuilder
            Dim dtParam As New DataTable
            Dim dt As New DataTable

            ' Reads only the columns this screen shows, plus UPDATETIME for the concurrency check.
            strSQL.Append("SELECT a.HOSHO_GYS_ID")
            strSQL.Append(", a.HOSHO_GYS_MEI")
            strSQL.Append(", a.HOSHO_GYS_MEI_KANA")
            strSQL.Append(", a.POST_CD")
            strSQL.Append(", a.ADDR1")
            strSQL.Append(", a.ADDR2")
            strSQL.Append(", a.ADDR3")
            strSQL.Append(", a.TEL1")
            strSQL.Append(", a.TEL2")
            strSQL.Append(", a.MOBILE1")
            strSQL.Append(", a.MOBILE2")
            strSQL.Append(", a.UPDATETIME")
            strSQL.Append(" FROM M_HOSHO_GYS a")
            strSQL.Append(" WHERE a.HOSHO_GYS_ID = @HOSHO_GYS_ID")
            ' The literal 0 is appended to the SQL text. Rows that DelHoshoGys marked with DFG = 1
            ' are therefore not found and give E0022.
            strSQL.Append(" AND a.DFG = " & 0)

            dtParam = CreateParamDataTable()
            ' The ID comes from the box rather than from _HoshoGYSID, so the two must agree when
            ' this runs.
            AddParamDataTable(dtParam, "@HOSHO_GYS_ID", SqlDbType.Int, txtHOSHO_GYS_ID.Text)
            dt = GetDataTable(strSQL.ToString, dtParam)
            ' Logs the command text with parameters that CommonMdl keeps after the query.
            log.Info(CommonMdl.mdlCommandTextWithParameters)

            ' Zero rows means the ID is missing or soft-deleted. The message names the table, and
            ' the caller aborts its setup.
            If dt.Rows.Count = 0 Then
                cmsg.DispMsg("E0022", Me.Text, "保証会社マスタ")
                Return False
            End If

            ' Only Rows(0) is displayed and used for the timestamp.
            If Not DispHoshoGYS(dt.Rows(0)) Then
                cmsg.DispMsg("E0028", Me.Text, "保証会社情報の表示")
                Return False
            End If

            ' The timestamp is stored only after the display succeeds, so a failed display leaves
            ' _beforeUpdateTime unchanged.
            _beforeUpdateTime = cf.CNGStringDateTime(dt.Rows(0).Item("UPDATETIME"))

            Return True

        Catch ex As Exception
            ' Any exception, including one from the query, gives the generic E0028 message; the
            ' stack trace goes to the log.
            cmsg.DispMsg("E0028", Me.Text, "保証会社情報の取得")
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 保証会社情報を表示
    ''' </summary>
    ''' <param name="dr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DispHoshoGYS(ByVal dr As DataRow) As Boolean

        Try

            ' ToString on a DBNull item yields an empty string, so NULL columns show as blank
            ' boxes.
            txtHOSHO_GYS_ID.Text = dr.Item("HOSHO_GYS_ID").ToString
            txtHOSHO_GYS_MEI.Text = dr.Item("HOSHO_GYS_MEI").ToString
            txtHOSHO_GYS_MEI_KANA.Text = dr.Item("HOSHO_GYS_MEI_KANA").ToString
            ' The value is assigned to a MaskedTextBox, which fits it into its mask.
            txtPOST_CD.Text = dr.Item("POST_CD").ToString
            txtADDR1.Text = dr.Item("ADDR1").ToString
            txtADDR2.Text = dr.Item("ADDR2").ToString
            txtADDR3.Text = dr.Item("ADDR3").ToString
            txtTEL1.Text = dr.Item("TEL1").ToString
            txtTEL2.Text = dr.Item("TEL2").ToString
            txtMOBILE1.Text = dr.Item("MOBILE1").ToString
            txtMOBILE2.Text = dr.Item("MOBILE2").ToString

            Return True

        Catch ex As Exception
            ' No message is shown here; the caller GetHoshoGYS reports the failure with E0028.
            Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 実行ボタンクリック時、確認メッセージの後登録モードならINSERT更新モードならUPDATE処理を実行
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnExc_Click(sender As Object, e As EventArgs) Handles btnExc.Click

        Dim cmsg As New CommonMsg
        Dim cc As New CommonControl
        Dim dlgResult As DialogResult
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' Repeated on every click; it uses the same logger name as the Load handler.
        CommonMdl.CreateCustomLog(_log4netLogName)

        Try

            '処理モードによる実行確認メッセージの表示
            Select Case intMode
                Case 1 '登録モード
                    dlgResult = cmsg.DispMsg("Q0001", Me.Text)       '「○○○？」
                Case 2 '更新モード
                    dlgResult = cmsg.DispMsg("Q0003", Me.Text)       '「○○○？」
                Case 3 '削除モード
                    dlgResult = cmsg.DispMsg("Q0002", Me.Text)       '「○○○しますか？」
                Case Else
                    cmsg.DispMsg("E0028", Me._strDefaultFormText, "処理モードが不正なため実行確認メッセージの表示")
                    Exit Sub
            End Select

            ' Only No cancels; any other answer goes on to validation.
            If dlgResult = DialogResult.No Then
                Exit Sub
            End If

            '保存データチェック
            If Not SaveDataCheck() Then
                Exit Sub
            End If

            '操作ログ
            If Not CommonMdl.FuncOperationLog(
                CommonMdl.CreateOperationLog(
                0,
                Me.Text,
                btnExc.Text + "処理開始")) Then
                ' If the start entry of the operation log (kind 0) cannot be written, processing
                ' stops before any database change.
                cmsg.DispMsg("E0001", Me.Text, "操作ログ")
                Exit Sub
            End If

            'データベース処理
            Dim intRes = 0
            ' In insert mode, the new ID is taken from the seq_HOSHO_GYS sequence and written into
            ' the box, because AddParamDataTable_HoshoGys reads the ID from txtHOSHO_GYS_ID. If
            ' the insert then fails, the box keeps that number.
            Select Case intMode
                Case 1 '新規登録モード
                    '採番
                    txtHOSHO_GYS_ID.Text = CommonControl.GetSeqNum("seq_HOSHO_GYS")
                    intRes = InsertSQL()
                Case 2 '更新モード
                    intRes = UpdateSQL()
                Case 3 '削除モード
                    intRes = DeleteSQL()
            End Select
            ' InsertSQL, UpdateSQL and DeleteSQL each return only 0 for success or 9 for failure.
            Select Case intRes
                Case 0
                    '実行完了（正常終了）メッセージ表示
                    cmsg.DispMsg("I0002", Me.Text, Me.Text)
                    ' After success, SetIns clears the boxes and SetUpd reloads the saved row from
                    ' the database. Delete mode has no follow-up here.
                    Select Case intMode
                        Case 1 '新規登録モード
                            SetIns()
                        Case 2 '更新モード
                            SetUpd()
                        Case 3 '削除モード
                    End Select
                ' On failure, the user sees E0028 and an entry of kind 2 is written to the
                ' operation log. If that entry cannot be written, the click ends there.
                Case 9
                    '実行処理失敗メッセージ表示
                    cmsg.DispMsg("E0028", Me.Text, Me.Text)
                    '操作ログ
                    If Not CommonMdl.FuncOperationLog(
                       CommonMdl.CreateOperationLog(
                       2,
                       Me.Text,
                       "異常終了：" + btnExc.Text + "処理")) Then
                        cmsg.DispMsg("E0001", Me.Text, "操作ログ")
                        Exit Sub
                    End If
            End Select

            '操作ログ
            If Not CommonMdl.FuncOperationLog(
               CommonMdl.CreateOperationLog(
               0,
               Me.Text,
               btnExc.Text + "処理終了")) Then
                ' The end entry is written for success and failure alike, unless the failure log
                ' step already exited.
                cmsg.DispMsg("E0001", Me.Text, "操作ログ")
                Exit Sub
            End If

            ' The form closes only after a successful save, through the same handler as the end
            ' button.
            If intRes = 0 Then
                'データ更新以降の処理
                BtnEnd_Click(sender, e)
            End If

        Catch ex As Exception
            ' Exceptions from any step shown here, including the sequence call, are reported with
            ' their raw message and logged.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' データチェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SaveDataCheck() As Boolean

        Dim cmsg As New CommonMsg
        Dim cf As New Common

        Try

            '更新モードではデータ更新がおこなわれていなければ処理を行わない
            If intMode.Equals(2) AndAlso
              Not _flgDirty Then
                cmsg.DispMsg("W0101", Me._strDefaultFormText)
                ' Exit Function returns the Boolean default, False, so BtnExc_Click stops after
                ' the W0101 warning.
                Exit Function
            End If

            'Insert・Update時の入力値チェック
            If intMode.Equals(1) OrElse
               intMode.Equals(2) Then

                '業者名の入力が無い場合エラー
                If String.IsNullOrWhiteSpace(txtHOSHO_GYS_MEI.Text) Then
                    ' On each validation failure, a message is shown, focus moves to the offending
                    ' box and the caller gets False, stopping at the first error.
                    cmsg.DispMsg("E0002", Me.Text, "業者名")
                    Me.txtHOSHO_GYS_MEI.Focus()
                    Return False
                End If

                '業者名カナの入力が無い場合エラー
                If String.IsNullOrWhiteSpace(txtHOSHO_GYS_MEI_KANA.Text) Then
                    cmsg.DispMsg("E0002", Me.Text, "業者名カナ")
                    Me.txtHOSHO_GYS_MEI_KANA.Focus()
                    Return False
                End If

                '業者名カナに半角カナおよび各種半角記号以外の文字が指定された場合はエラー
                If Not (String.IsNullOrWhiteSpace(txtHOSHO_GYS_MEI_KANA.Text) OrElse
                        Regex.IsMatch(Me.txtHOSHO_GYS_MEI_KANA.Text, "^[\u0020-\u007E\uFF61-\uFF9F\u00A5]+$")) Then
                    cmsg.DispMsg("E0151", Me.Text, "業者名カナ")
                    Me.txtHOSHO_GYS_MEI_KANA.SelectAll()
                    Me.txtHOSHO_GYS_MEI_KANA.Focus()
                    ' The box is switched to halfwidth-katakana IME input, so retyped text matches
                    ' the pattern.
                    Me.txtHOSHO_GYS_MEI_KANA.ImeMode = ImeMode.KatakanaHalf
                    Return False
                End If

                '郵便番号チェック
                If Not (String.IsNullOrWhiteSpace(txtPOST_CD.Text.Replace("-", "").Replace(" ", "")) OrElse
                        cf.IsPostCD(Me.txtPOST_CD.Text)) Then
                    cmsg.DispMsg("E0103", Me.Text, "郵便番号")
                    Me.txtPOST_CD.SelectAll()
                    Me.txtPOST_CD.Focus()
                    Return False
                End If
            End If

            ' Delete mode reaches this line without any field checks.
            Return True

        Catch ex As Exception
            cmsg.DispMsg("E0028", Me.Text, "入力データチェック")
            Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' データ挿入処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Function InsertSQL() As Integer
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim cm As New CommonMsg()           '共通メッセージクラス
            Dim cf As New Common()              '共通関数クラス
            Dim currentDateTime As DateTime     '現在日時
            Dim strTimeout As String            '設定ファイルから取得するタイムアウト値
            '現在日時取得
            currentDateTime = cf.GetDateTime()
            'データベース接続
            If Not ConnectionSet() Then
                Return 9
            End If
            ' The command timeout from settings is passed to ExecSqlCommand as a string.
            strTimeout = CStr(GetDBCommandTimeOutSet())
            Using command As New SqlClient.SqlCommand()
                Dim tran As SqlClient.SqlTransaction
                'トランザクションの開始
                tran = Con.BeginTransaction()
                command.Connection = Con
                command.Transaction = tran
                '保証会社マスタINSERT
                If SetHoshoGYS(command, currentDateTime, strTimeout) Then
                    'すべてが正常に終了した場合のみコミット
                    tran.Commit()
                    ' Commit happens only when SetHoshoGYS reports success; otherwise the row is
                    ' rolled back.
                    Return 0
                Else
                    'トランザクションのロールバック
                    tran.Rollback()
                    Return 9
                End If
            End Using
        Catch ex As Exception
            ' Exceptions are only logged here, and the caller gets 9.
            log.Error(ex.StackTrace)
            Return 9
        Finally
            ' Runs on every path, including the early Return and the Returns inside the Using
            ' block.
            ConnectionClose()
        End Try

    End Function

    ''' <summary>
    ''' 保証会社マスタINSERT処理
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="createDate"></param>
    ''' <param name="strTimeout"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetHoshoGYS(ByVal command As SqlClient.SqlCommand,
                                  ByVal createDate As DateTime,
                                  ByVal strTimeout As String) As Boolean

        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            'SQL文の作成
            Dim strSQL As New StringBuilder
            ' The insert names every column of the master. Those this screen does not edit receive
            ' empty values through AddParamDataTable_HoshoGys.
            strSQL.Append("INSERT INTO M_HOSHO_GYS ")
            strSQL.Append("(HOSHO_GYS_ID")
            strSQL.Append(",HOSHO_GYS_MEI")
            strSQL.Append(",HOSHO_GYS_MEI_KANA")
            strSQL.Append(",HOSHO_GYS_KEISHO")
            strSQL.Append(",HOSHO_GYS_KBN")
            strSQL.Append(",POST_CD")
            strSQL.Append(",ADDR1")
            strSQL.Append(",ADDR2")
            strSQL.Append(",ADDR3")
            strSQL.Append(",TEL1")
            strSQL.Append(",TEL2")
            strSQL.Append(",MOBILE1")
            strSQL.Append(",MOBILE2")
            strSQL.Append(",GENDER")
            strSQL.Append(",RENRAKU_P_TEL_KBN")
            strSQL.Append(",RENRAKU_RELATION")
            strSQL.Append(",RENRAKU_BIKO")
            strSQL.Append(",SOFU_KBN")
            strSQL.Append(",SOFU_MEI")
            strSQL.Append(",SOFU_MEI_KANA")
            strSQL.Append(",SOFU_KEISHO")
            strSQL.Append(",SOFU_POST_CD")
            strSQL.Append(",SOFU_ADDR1")
            strSQL.Append(",SOFU_ADDR2")
            strSQL.Append(",SOFU_ADDR3")
            strSQL.Append(",SOFU_TEL1")
            strSQL.Append(",SOFU_TEL2")
            strSQL.Append(",SOFU_FAX")
            strSQL.Append(",SOFU_BIKO")
            strSQL.Append(",DFG")
            strSQL.Append(",CREATEID")
            strSQL.Append(",CREATEDATE")
            strSQL.Append(",UPDATEID")
            strSQL.Append(",UPDATETIME")
            strSQL.Append(" ) VALUES ")
            strSQL.Append("(@HOSHO_GYS_ID")
            strSQL.Append(",@HOSHO_GYS_MEI")
            strSQL.Append(",@HOSHO_GYS_MEI_KANA")
            strSQL.Append(",@HOSHO_GYS_KEISHO")
            strSQL.Append(",@HOSHO_GYS_KBN")
            strSQL.Append(",@POST_CD")
            strSQL.Append(",@ADDR1")
            strSQL.Append(",@ADDR2")
            strSQL.Append(",@ADDR3")
            strSQL.Append(",@TEL1")
            strSQL.Append(",@TEL2")
            strSQL.Append(",@MOBILE1")
            strSQL.Append(",@MOBILE2")
            strSQL.Append(",@GENDER")
            strSQL.Append(",@RENRAKU_P_TEL_KBN")
            strSQL.Append(",@RENRAKU_RELATION")
            strSQL.Append(",@RENRAKU_BIKO")
            strSQL.Append(",@SOFU_KBN")
            strSQL.Append(",@SOFU_MEI")
            strSQL.Append(",@SOFU_MEI_KANA")
            strSQL.Append(",@SOFU_KEISHO")
            strSQL.Append(",@SOFU_POST_CD")
            strSQL.Append(",@SOFU_ADDR1")
            strSQL.Append(",@SOFU_ADDR2")
            strSQL.Append(",@SOFU_ADDR3")
            strSQL.Append(",@SOFU_TEL1")
            strSQL.Append(",@SOFU_TEL2")
            strSQL.Append(",@SOFU_FAX")
            strSQL.Append(",@SOFU_BIKO")
            strSQL.Append(",@DFG")
            strSQL.Append(",@CREATEID")
            strSQL.Append(",@CREATEDATE")
            strSQL.Append(",@UPDATEID")
            strSQL.Append(",@UPDATETIME")
            strSQL.Append(" ) ")

            '登録用パラメータの作成と設定
            Dim dtParam As DataTable = CreateParamDataTable()
            ' The shared helper adds the ID, the screen fields, the blank extra columns and
            ' UPDATEID/UPDATETIME. The columns only an insert needs (DFG, CREATEID, CREATEDATE)
            ' are added here.
            AddParamDataTable_HoshoGys(dtParam, createDate)
            AddParamDataTable(dtParam, "@DFG", SqlDbType.SmallInt, 0)
            AddParamDataTable(dtParam, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dtParam, "@CREATEDATE", SqlDbType.DateTime2, createDate)

            'インサート実行
            If ExecSqlCommand(command, strSQL.ToString(), dtParam, strTimeout) Then
                log.Info(CommonMdl.mdlCommandTextWithParameters)
                Return True
            Else
                log.Info(CommonMdl.mdlCommandTextWithParameters)
                Return False
            End If

        Catch ex As Exception
            ' Logs the message and the stack trace; the False result makes InsertSQL roll back.
            log.Error(ex.Message & ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 保証会社マスタ登録・更新用パラメータ設定処理
    ''' </summary>
    ''' <param name="dt"></param>
    ''' <param name="createDate"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function AddParamDataTable_HoshoGys(ByRef dt As DataTable, ByVal createDate As Date) As Boolean

        ' Shared by the insert and the update. The UPDATE statement references only some of these
        ' parameters; the blank extra columns matter only for the insert.
        Try

            '保証会社マスタにパラメータを追加
            AddParamDataTable(dt, "@HOSHO_GYS_ID", SqlDbType.Int, Me.txtHOSHO_GYS_ID.Text)                                                 '保証会社ID
            AddParamDataTable(dt, "@HOSHO_GYS_MEI", SqlDbType.NVarChar, Me.txtHOSHO_GYS_MEI.Text)                                          '業者名
            ' StrConv with Narrow turns full-width characters into halfwidth before the kana is
            ' stored.
            AddParamDataTable(dt, "@HOSHO_GYS_MEI_KANA", SqlDbType.NVarChar, StrConv(Me.txtHOSHO_GYS_MEI_KANA.Text, VbStrConv.Narrow))     '業者名カナ
            AddParamDataTable(dt, "@HOSHO_GYS_KEISHO", SqlDbType.NVarChar, "")                                                              '敬称
            AddParamDataTable(dt, "@HOSHO_GYS_KBN", SqlDbType.SmallInt, "")                                                                 '会社個人区分
            ' ReplacePostCD stores an empty string when only mask characters were left in the box.
            AddParamDataTable(dt, "@POST_CD", SqlDbType.VarChar, ReplacePostCD(Me.txtPOST_CD.Text))                                        '郵便番号
            AddParamDataTable(dt, "@ADDR1", SqlDbType.NVarChar, Me.txtADDR1.Text)                                                           '住所1
            AddParamDataTable(dt, "@ADDR2", SqlDbType.NVarChar, Me.txtADDR2.Text)                                                           '住所2
            AddParamDataTable(dt, "@ADDR3", SqlDbType.NVarChar, Me.txtADDR3.Text)                                                           '住所3
            AddParamDataTable(dt, "@TEL1", SqlDbType.VarChar, Me.txtTEL1.Text)                                                              'TEL1
            AddParamDataTable(dt, "@TEL2", SqlDbType.VarChar, Me.txtTEL2.Text)                                                              'TEL2
            AddParamDataTable(dt, "@MOBILE1", SqlDbType.VarChar, Me.txtMOBILE1.Text)                                                        '携帯1
            AddParamDataTable(dt, "@MOBILE2", SqlDbType.VarChar, Me.txtMOBILE2.Text)                                                        '携帯2
            AddParamDataTable(dt, "@GENDER", SqlDbType.SmallInt, "")                                                                        '性別
            AddParamDataTable(dt, "@RENRAKU_P_TEL_KBN", SqlDbType.SmallInt, "")                                                             '連絡先電話番号区分
            AddParamDataTable(dt, "@RENRAKU_RELATION", SqlDbType.NVarChar, "")                                                              '連絡人続柄
            AddParamDataTable(dt, "@RENRAKU_BIKO", SqlDbType.NVarChar, "")                                                                  '連絡人備考
            AddParamDataTable(dt, "@SOFU_KBN", SqlDbType.SmallInt, "")                                                                      '送付先区分
            AddParamDataTable(dt, "@SOFU_MEI", SqlDbType.NVarChar, "")                                                                      '送付先名
            AddParamDataTable(dt, "@SOFU_MEI_KANA", SqlDbType.NVarChar, "")                                                                 '送付先名カナ
            AddParamDataTable(dt, "@SOFU_KEISHO", SqlDbType.NVarChar, "")                                                                   '敬称
            AddParamDataTable(dt, "@SOFU_POST_CD", SqlDbType.VarChar, "")                                                                   '送付先郵便番号
            AddParamDataTable(dt, "@SOFU_ADDR1", SqlDbType.NVarChar, "")                                                                    '送付先住所1
            AddParamDataTable(dt, "@SOFU_ADDR2", SqlDbType.NVarChar, "")                                                                    '送付先住所2
            AddParamDataTable(dt, "@SOFU_ADDR3", SqlDbType.NVarChar, "")                                                                    '送付先住所3
            AddParamDataTable(dt, "@SOFU_TEL1", SqlDbType.VarChar, "")                                                                      '送付先TEL1
            AddParamDataTable(dt, "@SOFU_TEL2", SqlDbType.VarChar, "")                                                                      '送付先TEL2
            AddParamDataTable(dt, "@SOFU_FAX", SqlDbType.VarChar, "")                                                                       '送付先FAX
            AddParamDataTable(dt, "@SOFU_BIKO", SqlDbType.NVarChar, "")                                                                     '送付先備考
            AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            Return True

        Catch ex As Exception
            ' Rethrows, so the calling SetHoshoGYS or UpdHoshoGys handles the failure in its own
            ' Catch.
            Throw
        End Try

    End Function

    ''' <summary>
    ''' データ更新処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Function UpdateSQL() As Integer

        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim cf As New Common()              '共通関数クラス
            Dim currentDateTime As DateTime     '現在日時
            Dim strTimeout As String            '設定ファイルから取得するタイムアウト値
            '現在日時取得
            currentDateTime = cf.GetDateTime()
            'データベース接続
            If Not ConnectionSet() Then
                Return 9
            End If
            strTimeout = CStr(GetDBCommandTimeOutSet())
            Using command As New SqlClient.SqlCommand()
                Dim tran As SqlClient.SqlTransaction
                'トランザクションの開始
                tran = Con.BeginTransaction()
                command.Connection = Con
                command.Transaction = tran
                '保証会社マスタテーブルをロック
                Dim bLockHoshoGys As Boolean = LockHoshoGys(command)

                '保証会社マスタテーブルをアップデート
                Dim bSetHoshoGys As Boolean = False
                If bLockHoshoGys Then
                    bSetHoshoGys = UpdHoshoGys(command, currentDateTime, strTimeout)
                End If

                If bLockHoshoGys AndAlso bSetHoshoGys Then
                    'すべてが正常に終了した場合のみコミット
                    tran.Commit()
                    ' Cleared after the commit; SetUpd then reloads the row in BtnExc_Click.
                    _flgDirty = False
                    Return 0
                Else
                    'トランザクションのロールバック
                    tran.Rollback()
                    Return 9
                End If
            End Using
        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return 9
        Finally
            ConnectionClose()
        End Try

    End Function

    ''' <summary>
    ''' 保証会社マスタテーブルロック
    ''' </summary>
    ''' <param name="command"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LockHoshoGys(ByVal command As SqlClient.SqlCommand) As Boolean

        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cmsg As New CommonMsg()

        Try

            Dim cf As New CommonFormat()
            Dim strSQL As New StringBuilder
            Dim dt As DataTable
            Dim dtParam As DataTable

            dtParam = CreateParamDataTable()

            ' The ID is taken from the box, as loaded by SetUpd or SetDel.
            AddParamDataTable(dtParam, "@HOSHO_GYS_ID", SqlDbType.Int, txtHOSHO_GYS_ID.Text)

            ' These SQL Server hints take an update lock on just this row, held until the
            ' transaction ends. NOWAIT makes the statement fail at once when another transaction
            ' holds a conflicting lock, so the Catch block reports E0028 instead of waiting. This
            ' SELECT has no DFG filter.
            strSQL.Append("SELECT UPDATETIME FROM M_HOSHO_GYS WITH(UPDLOCK, ROWLOCK, NOWAIT) ")
            strSQL.Append("WHERE HOSHO_GYS_ID = @HOSHO_GYS_ID ")

            ' This overload runs through the transaction's command, so the lock belongs to the
            ' open transaction.
            dt = GetDataTable(command, strSQL.ToString, dtParam)
            log.Info(CommonMdl.mdlCommandTextWithParameters)

            '該当データのチェック
            If dt.Rows.Count <> 1 Then
                cmsg.DispMsg("E0028", Me.Text, "テーブルロック")
                log.Error(cmsg.GetMsg("E0028", "テーブルロック"))
                Return False
            End If

            '更新日時のチェック
            If Not _beforeUpdateTime.Equals(cf.CNGStringDateTime(dt.Rows(0).Item("UPDATETIME"))) Then
                cmsg.DispMsg("E0015", Me.Text)
                log.Error(cmsg.GetMsg("E0015"))
                Return False
            End If

            Return True

        Catch ex As Exception
            cmsg.DispMsg("E0028", Me.Text, "保証会社マスタのロック")
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 保証会社マスタアップデート
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="createDate"></param>
    ''' <param name="strTimeout"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function UpdHoshoGys(ByVal command As SqlClient.SqlCommand,
                                  ByVal createDate As DateTime,
                                  ByVal strTimeout As String) As Boolean

        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cmsg As New CommonMsg()

        Try

            'SQL文の作成
            Dim strSQL As New StringBuilder
            ' Sets only the columns shown on screen plus the audit columns; CREATEID, CREATEDATE,
            ' DFG and the extra columns keep their stored values.
            strSQL.Append("UPDATE M_HOSHO_GYS SET")
            strSQL.Append(" HOSHO_GYS_MEI = @HOSHO_GYS_MEI ")
            strSQL.Append(",HOSHO_GYS_MEI_KANA = @HOSHO_GYS_MEI_KANA ")
            strSQL.Append(",POST_CD = @POST_CD ")
            strSQL.Append(",ADDR1 = @ADDR1 ")
            strSQL.Append(",ADDR2 = @ADDR2 ")
            strSQL.Append(",ADDR3 = @ADDR3 ")
            strSQL.Append(",TEL1 = @TEL1 ")
            strSQL.Append(",TEL2 = @TEL2 ")
            strSQL.Append(",MOBILE1 = @MOBILE1 ")
            strSQL.Append(",MOBILE2 = @MOBILE2 ")
            strSQL.Append(",UPDATEID = @UPDATEID ")
            strSQL.Append(",UPDATETIME = @UPDATETIME ")
            ' Matches by ID only; LockHoshoGys has already confirmed that exactly one such row
            ' exists.
            strSQL.Append(" WHERE HOSHO_GYS_ID = @HOSHO_GYS_ID ")

            '更新用パラメータの作成と設定
            Dim dtParam As DataTable = CreateParamDataTable()
            AddParamDataTable_HoshoGys(dtParam, createDate)

            'アップデート実行
            If ExecSqlCommand(command, strSQL.ToString(), dtParam, strTimeout) Then
                log.Info(CommonMdl.mdlCommandTextWithParameters)
                Return True
            Else
                log.Info(CommonMdl.mdlCommandTextWithParameters)
                Return False
            End If

        Catch ex As Exception
            '保証会社マスタの更新に失敗しました。
            cmsg.DispMsg("E0028", Me.Text, "保証会社マスタの更新")
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' データ削除
    ''' </summary>
    ''' <remarks></remarks>
    Private Function DeleteSQL() As Integer
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim cf As New Common()              '共通関数クラス
            Dim currentDateTime As DateTime     '現在日時
            Dim strTimeout As String            '設定ファイルから取得するタイムアウト値
            '現在日時取得
            currentDateTime = cf.GetDateTime()
            'データベース接続
            If Not ConnectionSet() Then
                Return 9
            End If
            strTimeout = CStr(GetDBCommandTimeOutSet())
            Using command As New SqlClient.SqlCommand()
                Dim tran As SqlClient.SqlTransaction
                'トランザクションの開始
                tran = Con.BeginTransaction()
                command.Connection = Con
                command.Transaction = tran
                '保証会社マスタテーブルをロック
                Dim bLockHoshoGys As Boolean = LockHoshoGys(command)

                '保証会社マスタテーブルをデリート
                Dim bDelHoshoGys As Boolean = False
                If bLockHoshoGys Then
                    bDelHoshoGys = DelHoshoGys(command, currentDateTime, strTimeout)
                End If
                If bLockHoshoGys AndAlso bDelHoshoGys Then
                    'すべてが正常に終了した場合のみコミット
                    tran.Commit()
                    ' Unlike UpdateSQL, _flgDirty is left unchanged; delete mode never reads it.
                    Return 0
                Else
                    'トランザクションのロールバック
                    tran.Rollback()
                    Return 9
                End If
            End Using
        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return 9
        Finally
            ConnectionClose()
        End Try

    End Function

    ''' <summary>
    ''' 保証会社マスタデリート
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="createDate"></param>
    ''' <param name="strTimeout"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DelHoshoGys(ByVal command As SqlClient.SqlCommand,
                                  ByVal createDate As Date,
                                  ByVal strTimeout As String) As Boolean

        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cmsg As New CommonMsg()


        Try

            'SQL文の作成
            Dim strSQL As New StringBuilder
            ' Soft delete: the row stays in the table with DFG set to 1, and GetHoshoGYS then no
            ' longer finds it.
            strSQL.Append("UPDATE M_HOSHO_GYS SET")
            strSQL.Append(" DFG = " & 1)
            strSQL.Append(", UPDATEID = @UPDATEID ")
            strSQL.Append(", UPDATETIME = @UPDATETIME ")
            strSQL.Append(" WHERE HOSHO_GYS_ID = @HOSHO_GYS_ID ")

            '削除用パラメータの作成と設定
            Dim dtParam As DataTable = CreateParamDataTable()
            ' Only the ID and the audit values are bound here; the screen fields are not written.
            AddParamDataTable(dtParam, "@HOSHO_GYS_ID", SqlDbType.Int, Me.txtHOSHO_GYS_ID.Text)                            '保証会社ID
            AddParamDataTable(dtParam, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dtParam, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            'デリート実行
            If ExecSqlCommand(command, strSQL.ToString(), dtParam, strTimeout) Then
                log.Info(CommonMdl.mdlCommandTextWithParameters)
                Return True
            Else
                log.Info(CommonMdl.mdlCommandTextWithParameters)
                Return False
            End If

        Catch ex As Exception
            cmsg.DispMsg("E0028", Me.Text, "保証会社マスタの削除")
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 郵便番号をPopup表示
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnPostal_Click(sender As Object, e As EventArgs) Handles btnPostal.Click

        '郵便番号のPopupを表示
        If Not Me.ShowPostal Then
            ' The popup receives this form and -1, and gets this form as its Owner, so it stays
            ' above this window.
            Dim frmNewPost As New frmPostal(Me, -1) With {
                .Owner = Me
            }
            frmNewPost.Show()
            frmNewPost.Activate()
        End If

        ' This form is disabled whether or not a new popup was opened.
        Me.Enabled = False

    End Sub

    ''' <summary>
    ''' Post_CD入力欄が未入力なら空文字を返す
    ''' </summary>
    ''' <param name="value"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReplacePostCD(ByVal value As String) As String

        Dim rrUserPostCD As String = ""
        ' For example, " - " gives "" after hyphens and spaces are stripped, while "123-4567" is
        ' returned unchanged, hyphen included.
        If Not value.Replace("-", "").Replace(" ", "").Length > 0 Then
            Return rrUserPostCD
        End If
        rrUserPostCD = value

        Return rrUserPostCD

    End Function

    ''' <summary>
    ''' 郵便番号検証、住所取得
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TxtPOST_CD_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtPOST_CD.Validating


        ' Underscores and hyphens are stripped before the blank test, and IsNullOrWhiteSpace also
        ' treats leftover spaces as blank. An untouched box therefore clears the address fields
        ' instead of looking up an address.
        If Not String.IsNullOrWhiteSpace(Me.txtPOST_CD.Text.Replace("_", "").Replace("-", "")) Then

            Dim cc As New CommonControl
            Dim cmsg As New CommonMsg()

            '郵便番号から住所を取得
            Dim strGetPostCD As String = cc.GetAddress(Me.txtPOST_CD.Text)
            If strGetPostCD = String.Empty Then
                Me.txtADDR1.Text = ""
                Me.txtADDR2.Text = ""
                cmsg.DispMsg("E0100", Me.Text, Me.txtPOST_CD.Text, "郵便番号マスタ")
                Me.txtPOST_CD.SelectAll()
                ' Cancelling validation keeps focus in the postal box until a code that can be
                ' found is entered or the box is cleared.
                e.Cancel = True
                Exit Sub
            End If
            ' The first two comma-separated parts fill ADDR1 and ADDR2; ADDR3 is left as the user
            ' typed it.
            Dim values() As String = strGetPostCD.Split(","c)
            Me.txtADDR1.Text = IIf(String.IsNullOrWhiteSpace(values(0)), "", values(0))
            Me.txtADDR2.Text = IIf(String.IsNullOrWhiteSpace(values(1)), "", values(1))

        Else

            ' Clearing the postal code also clears ADDR1 and ADDR2, but not ADDR3.
            Me.txtADDR1.Text = ""
            Me.txtADDR2.Text = ""

        End If

    End Sub

    ''' <summary>
    ''' TEL1検証
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TxtTEL1_Validating(sender As Object, e As CancelEventArgs) Handles txtTEL1.Validating
        Dim cf As New Common()
        Dim cmsg As New CommonMsg()
        ' Runs each time focus leaves the box; cf.IsValidTelNumber decides what counts as valid.
        ' On failure the text is selected and e.Cancel keeps focus in the box.
        If Not cf.IsValidTelNumber(txtTEL1.Text) Then
            cmsg.DispMsg("E0103", Me.Text, "TEL1")
            Me.txtTEL1.SelectAll()
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' TEL2検証
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TxtTEL2_Validating(sender As Object, e As CancelEventArgs) Handles txtTEL2.Validating
        Dim cf As New Common()
        Dim cmsg As New CommonMsg()
        ' Same check and focus behaviour as for TEL1, applied to the second number.
        If Not cf.IsValidTelNumber(txtTEL2.Text) Then
            cmsg.DispMsg("E0103", Me.Text, "TEL2")
            Me.txtTEL2.SelectAll()
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' MOBILE1検証
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TxtMOBILE1_Validating(sender As Object, e As CancelEventArgs) Handles txtMOBILE1.Validating
        Dim cf As New Common()
        Dim cmsg As New CommonMsg()
        ' Uses the mobile-number rule from cf.IsValidMobileNumber instead of the landline rule,
        ' and keeps focus in the box on failure.
        If Not cf.IsValidMobileNumber(txtMOBILE1.Text) Then
            cmsg.DispMsg("E0103", Me.Text, "携帯1")
            Me.txtMOBILE1.SelectAll()
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' MOBILE2検証
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TxtMOBILE2_Validating(sender As Object, e As CancelEventArgs) Handles txtMOBILE2.Validating
        Dim cf As New Common()
        Dim cmsg As New CommonMsg()
        ' Same mobile-number check as for MOBILE1, applied to the second number.
        If Not cf.IsValidMobileNumber(txtMOBILE2.Text) Then
            cmsg.DispMsg("E0103", Me.Text, "携帯2")
            Me.txtMOBILE2.SelectAll()
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' フォームが破棄されたとき親フォームの編集を可能にする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FrmHoshoGYSEnt_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed

        '親フォームを編集可能にする
        _frmHoshoGYS.Enabled = True
        ' Runs whenever this form is disposed, whether it was closed by the end button or after a
        ' successful save.
        _frmHoshoGYS.lblRow.Text = "-1"

    End Sub

    ''' <summary>
    ''' 終了ボタン押下時、フォームを閉じる
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        ' Also reached from BtnExc_Click after a successful save.
        Me.Close()
    End Sub

    ''' <summary>
    ''' 業者名カナが空なら業者名をカナに変換して業者名カナに設定する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtHOSHO_GYS_MEI_Leave(sender As Object, e As EventArgs) Handles txtHOSHO_GYS_MEI.Leave
        ' The kana is generated only while the kana box is blank, so kana the user typed is never
        ' overwritten when leaving the name box.
        If String.IsNullOrWhiteSpace(txtHOSHO_GYS_MEI_KANA.Text) Then
            txtHOSHO_GYS_MEI_KANA.Text = CommonFormat.CngKana(txtHOSHO_GYS_MEI.Text)
        End If
    End Sub
End Class
