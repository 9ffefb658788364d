' Registers, updates or soft-deletes one individual billing record: a T_SEIKYU header plus one
' T_SEIKYUM detail row. The mode passed to the constructor picks the path (1 insert, 2 update, 3
' delete). Load wires key and change handlers, fills the combo boxes, prepares the screen through
' SetIns, SetUpd or SetDel, and then applies the user's permission. The execute button confirms,
' validates through SaveDataCheck and writes an operation log, then runs InsertSQL, UpdateSQL or
' DeleteSQL. Each of those runs in one transaction that also adjusts the customer's receivable
' through upUrikake. Update reverses the old record and inserts a new one under a freshly numbered
' ID, while delete locks the row and compares it with the UPDATETIME captured at load.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Text
Imports log4net

''' <summary>
''' The fields below are shared by every path. intMode and _seikyuID are fixed in the constructor.
''' _flgDirty and _flgFirstDisp gate validation and tax recalculation. _beforeUpdateTime links the
''' load step to the lock check made at delete time.
''' </summary>
Public Class frmKeiyakushaSeikyuEnt

    '// メンバー宣言
    Private ReadOnly _log4netLogName As String = "個別請求登録"
    ''' <summary>
    ''' Both are assigned only in the constructor. intMode drives the Select Case in Load,
    ''' BtnExc_Click and SaveDataCheck. _seikyuID stays -1 for an insert, and SaveDataCheck rejects
    ''' any value below 1 in modes 2 and 3.
    ''' </summary>
    Private ReadOnly intMode As Integer, _seikyuID As Integer

    ''' <summary>
    ''' Set only by UpdateSQL after its commit, and shown with the old ID in the update completion
    ''' message. It stays -1 in the other modes.
    ''' </summary>
    Private _newSeikyuID As Integer = -1
    ''' <summary>
    ''' Title used in every message box and operation-log entry. The constructor stores the designer
    ''' caption, and SetIns, SetUpd or SetDel then replace it with the mode-specific title.
    ''' </summary>
    Private _strDefaultFormText As String
    ''' <summary>
    ''' List form that opened this one. It is re-enabled when this form is closed or disposed,
    ''' receives the new ID in lblRow after an update, and is notified through
    ''' ExcSeikyuEnt_Validated after execution.
    ''' </summary>
    Private _frmKYSSeikyuList As frmKeiyakushaSeikyuList
    ''' <summary>
    ''' Set by ControlsChanged on any wired text, combo or date change. SaveDataCheck refuses modes
    ''' 1 and 2 while it is False, so a save needs at least one edit.
    ''' </summary>
    Private _flgDirty As Boolean = False        '// データ更新チェックフラグ
    ''' <summary>
    ''' Stays False until Load finishes. This stops the tax combo handlers from recalculating tax or
    ''' toggling enabled states while SetCmb, Init and DispSeikyu assign values.
    ''' </summary>
    Private _flgFirstDisp As Boolean = False    '// 再表示フラグ
    ''' <summary>
    ''' Read by the search button handler. When True, no new customer search form is opened, but
    ''' this form is still disabled.
    ''' </summary>
    Private _ShowKYSKensaku As Boolean = False  '// 契約者検索画面オープンチェックフラグ
    ''' <summary>
    ''' Same role as the flag above, but for the contract search form opened by btnKeiyakuSearch.
    ''' </summary>
    Private _ShowKeiyaku_kensaku As Boolean = False  '// 契約検索画面オープンチェックフラグ
    ''' <summary>
    ''' String form of T_SEIKYU.UPDATETIME taken by GetSeikyu when the record is loaded. LockSeikyu
    ''' compares it with the current value to detect edits made by someone else in between.
    ''' </summary>
    Private _beforeUpdateTime As String
    Private _SKYSMst As CommonStruct.KYSMst = New CommonStruct.KYSMst
    Private _sKeiyakuList As CommonStruct.KeiyakuList = New CommonStruct.KeiyakuList

    Public Property SKYSMst As CommonStruct.KYSMst
        Get
            Return _SKYSMst
        End Get
        Set(value As CommonStruct.KYSMst)
            _SKYSMst = value
        End Set
    End Property

    Public Property sKeiyakuList As CommonStruct.KeiyakuList
        Get
            Return _sKeiyakuList
        End Get
        Set(value As CommonStruct.KeiyakuList)
            _sKeiyakuList = value
        End Set
    End Property

    ''' <summary>
    ''' mode and seikyuID are stored before InitializeComponent. The form caption is read after it,
    ''' so _strDefaultFormText starts as the designer caption until the mode setup overwrites it.
    ''' </summary>
    Public Sub New(ByVal frmOya As frmKeiyakushaSeikyuList, ByVal mode As Integer, Optional seikyuID As Integer = -1)
        '// 処理モード設定
        intMode = mode
        '// 個別請求情報を設定
        _seikyuID = seikyuID
        InitializeComponent()
        '// 親フォーム設定
        _frmKYSSeikyuList = frmOya
        '// 初期表示テキスト
        _strDefaultFormText = Me.Text

    End Sub

    Public Property ShowKYSKensaku As Boolean
        Get
            Return _ShowKYSKensaku
        End Get
        Set(value As Boolean)
            _ShowKYSKensaku = value
        End Set
    End Property

    Public Property ShowKeiyaku_kensaku As Boolean
        Get
            Return _ShowKeiyaku_kensaku
        End Get
        Set(value As Boolean)
            _ShowKeiyaku_kensaku = value
        End Set
    End Property

    ''' <summary>
    ''' Re-enables the parent list however this form goes away, including closing from the title
    ''' bar, which does not pass through BtnEnd_Click.
    ''' </summary>
    Private Sub FrmKeiyakushaSeikyuEnt_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        '// 画面Disable解除
        _frmKYSSeikyuList.Enabled = True
    End Sub

    ''' <summary>
    ''' Also called by BtnExc_Click after execution, so the parent is re-enabled before
    ''' ExcSeikyuEnt_Validated runs on it.
    ''' </summary>
    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        '// 画面Disable解除
        _frmKYSSeikyuList.Enabled = True
        '// 個別請求登録画面終了
        Me.Close()

    End Sub

    ''' <summary>
    ''' Order matters here. Handlers are attached before SetCmb and the mode setup, so their value
    ''' assignments also fire ControlsChanged. SosaKengen runs after the mode setup so its button
    ''' disabling wins. _flgFirstDisp is raised last to enable the tax handlers.
    ''' </summary>
    Private Sub FrmKeiyakushaSeikyuEnt_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' With KeyPreview on, the form-level KeyDown handler sees Enter before the focused control
        ' does. This lets Enter act as Tab.
        Me.KeyPreview = True

        AddHandler Me.KeyDown, AddressOf FrmKeiyakushaSeikyEnt_KeyDown

        '// すべてのコントロールにイベントを追加
        SetCtrlEvent()

        '操作ログ出力の定型開始メソッド
        CreateCustomLog(_log4netLogName)

        '// コンボボックスを設定
        SetCmb()

        Dim cMsg As New CommonMsg
        '// 処理モードにより初期処理を行う
        Select Case intMode
            ' The Boolean results of SetIns, SetUpd and SetDel are not used here. Each one reports
            ' its own failure through a message.
            Case 1
                '// 新規データ登録
                SetIns()
            Case 2
                '// データの更新
                SetUpd()
            Case 3
                '// データの削除
                SetDel()
            ' An unknown mode shows E0028 and leaves the screen unprepared. BtnExc_Click also
            ' stops on the same mode before touching the database.
            Case Else
                Call cMsg.DispMsg("E0028", Me.Text, "処理モードが不正なため個別請求登録の起動", "", "", "", "")
        End Select

        '// 操作権限
        SosaKengen()

        ' Raised only after all initial values are set. Later combo changes made by the user then
        ' trigger the tax enable logic and the recalculation.
        _flgFirstDisp = True   '再表示フラグを立てる

    End Sub

    Private Sub SetCtrlEvent()

        ' Passes only the form's direct child controls, so SetEvent wires exactly those.
        SetEvent(Me.Controls)

    End Sub

    ''' <summary>
    ''' Loops over one collection without descending into containers, so controls placed inside
    ''' panels or group boxes get no handlers here. The parameter is untyped and is enumerated
    ''' late-bound.
    ''' </summary>
    Private Sub SetEvent(ByVal Controls)
        Dim ctl As Control
        For Each ctl In Controls

            ' A TextBox with ImeMode.Disable is treated as numeric and gets NumericText_KeyPress.
            ' Every other TextBox gets TextBox_KeyPress. Both kinds also mark the form dirty on
            ' TextChanged.
            If TypeOf ctl Is TextBox Then
                '// テキストボックスの場合　値の変更イベントを追加
                If CType(ctl, TextBox).ImeMode = ImeMode.Disable Then
                    '//入力切替モードが無効の場合、半角数値以外は入力不可にする
                    AddHandler CType(ctl, TextBox).KeyPress, AddressOf NumericText_KeyPress
                Else
                    '//その他の場合、何が入力されても文字をクリア
                    AddHandler CType(ctl, TextBox).KeyPress, AddressOf TextBox_KeyPress
                End If
                ' TextChanged also fires for values set from code, which is why SetUpd clears
                ' _flgDirty after DispSeikyu has filled the fields.
                AddHandler CType(ctl, TextBox).TextChanged, AddressOf ControlsChanged
            End If

            ' Combos mark dirty only through SelectedValueChanged, so picking an item with the
            ' same value does not count as an edit.
            If TypeOf ctl Is ComboBox Then
                '// コンボボックスの場合　値の変更イベントを追加
                AddHandler CType(ctl, ComboBox).SelectedValueChanged, AddressOf ControlsChanged
            End If

            ' Date pickers get three handlers. Because of KeyDown, any key pressed inside a picker
            ' marks the form dirty, even a key that does not change the date.
            If TypeOf ctl Is NullableDateTimePicker2 Then
                '// 日付の場合
                AddHandler CType(ctl, NullableDateTimePicker2).ValueChanged, AddressOf ControlsChanged '日付が変わった後に発生するイベント
                AddHandler CType(ctl, NullableDateTimePicker2).TextChanged, AddressOf ControlsChanged  '日付が変わった場合に発生するイベント
                AddHandler CType(ctl, NullableDateTimePicker2).KeyDown, AddressOf ControlsChanged  '選択されている日付フィールドのキー入力が検出された場合に発生するイベント
            End If

        Next
    End Sub

    ''' <summary>
    ''' Enter moves focus like Tab, and Shift+Enter moves backwards, since ProcessTabKey receives
    ''' Not e.Shift. Grids are excluded by checking whether the active control's ToString contains
    ''' "DataGridView" or "dgv". When no control is active the name is empty, so Enter is still
    ''' converted.
    ''' </summary>
    Private Sub FrmKeiyakushaSeikyEnt_KeyDown(sender As Object, e As KeyEventArgs)
        Dim APControl As Control = Me.ActiveControl
        Dim PartsName As String = ""

        If Not APControl Is Nothing Then
            PartsName = APControl.ToString
        End If

        '//Enter押下時はTABキー送りにする
        If Not (PartsName.Contains("DataGridView") Or PartsName.Contains("dgv")) Then
            If e.KeyCode = Keys.Enter Then
                ProcessTabKey(Not e.Shift)
                ' Marks the key as handled so the focused control does not also act on Enter.
                e.Handled = True
            End If
        End If

    End Sub

    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        ' The per-keystroke work is done by Common. This handler only forwards the event arguments
        ' so that Common can change or cancel the keystroke.
        Dim cm As New Common
        '// テキストボックスに文字入力時、セットされた文字をクリア
        cm.TextBox_KeyPress(sender, e)

    End Sub

    Private Sub NumericText_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)

        ' Hooked by SetEvent to every direct-child TextBox whose ImeMode is Disable.
        Dim cm As New Common
        '// テキストボックスの文字を半角数値のみ入力可
        cm.NumericText_KeyPress(sender, e)

    End Sub

    Private Sub NumericHyphenText_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Forwards to Common in the same way as the other key handlers. SetEvent does not attach
        ' it.
        Dim cm As New Common

        '// テキストボックスに半角数字又は-ハイフンのみ入力可とする処理
        cm.NumericHyphenText_KeyPress(sender, e)

    End Sub

    ''' <summary>
    ''' 画面操作に関する権限を読み込み、制御する
    ''' </summary>
    Private Sub SosaKengen()

        '// 機能権限　'有：表示、 無：非表示
        Dim clsCm As New Common
        Dim bolSosakengen As Boolean
        Dim allControls As Control()

        ' Checks permission under the function code KEIYAKUSHA_SEIKYU_ENT_02 for the logged-in
        ' user.
        bolSosakengen = clsCm.isSosakengen(sLoginInfo.LoginUserID, "KEIYAKUSHA_SEIKYU_ENT_02")
        ' Without that permission, every control whose Name contains "btn" is disabled. This
        ' includes btnExc and both search buttons.
        If Not bolSosakengen Then
            '//登録、編集の権限がない場合、ボタンはすべて使用不可とする
            allControls = clsCm.GetAllControls(Me)
            ' GetAllControls is given the form itself, so nested buttons are covered here, unlike
            ' in SetEvent.
            For Each Ctl As Control In allControls
                If Ctl.Name.Contains("btn") Then
                    Ctl.Enabled = False
                End If
            Next
        End If
        ' Re-enabled unconditionally after the loop, so the user can always close the form. It
        ' also undoes any disabling done above or by SetDel.
        btnEnd.Enabled = True
    End Sub


    ''' <summary>コンボボックスの値を設定</summary>
    Private Sub SetCmb()

        ' Restricts the payment-item combo to these category IDs; any ID outside the list is not
        ' offered.
        Dim kbnIdList As New List(Of Integer) From {1, 2, 3, 4, 5, 6, 8}
        ' All combos are filled here, before the mode setup. Init depends on this, because it sets
        ' SelectedIndex = 0 on every combo, and that would fail on an empty one.
        Common.SetComboBox.SetCmbNyukinkoumoku(cmbNyukinItem, True, kbnIdList)
        Common.SetComboBox.SetCmbKbn(cmbTaxKbn, False, 22, 0)
        Common.SetComboBox.SetCmbTax(cmbTaxRate, True)
        Common.SetComboBox.SetCmbKbn(cmbSeikyushoHakkoFlg, False, 16, 0)
        Common.SetComboBox.SetCmbKbn(cmbNyukin_KBN, True, 35, 0)

    End Sub

    ''' <summary>データ更新チェック</summary>
    Private Sub ControlsChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Shared by all wired text, combo and date events. It only raises the flag, and the flag
        ' is lowered again only in SetUpd.
        _flgDirty = True
    End Sub

    ''' <summary>
    ''' Clears Text on every control whose Name contains "lbl" or "txt", found with a substring test
    ''' over the whole control tree. Each control whose name contains "cmb" is reset to its first
    ''' item and has its child controls removed. Clearing the text fires TextChanged on the wired
    ''' boxes.
    ''' </summary>
    Private Sub Init()

        Dim cm As New Common
        Dim Ctls As Control() = cm.GetAllControls(Me)
        For Each Ctl As Control In Ctls
            If Ctl.Name.Contains("lbl") Or Ctl.Name.Contains("txt") Then
                Ctl.Text = Nothing
            ElseIf Ctl.Name.Contains("cmb") Then
                ' Any control whose name contains "cmb" must really be a ComboBox with at least
                ' one item, otherwise the CType or the index assignment throws.
                CType(Ctl, ComboBox).SelectedIndex = 0
                Ctl.Controls.Clear()
            End If
        Next

    End Sub

    Private Function SetIns() As Boolean
        Try

            '// 個別請求情報の初期化
            Me.Text = "個別請求(登録)"
            ' Every later message and log entry uses this title.
            _strDefaultFormText = "個別請求(登録)"
            '// 個別請求項目の初期化
            Init()

            Dim cCtl As New CommonControl

            ' Uses the same category kind, 21, that GetSeikyu joins to M_KBN for NYUKIN_FLG_MEI,
            ' here with code 0. SetSeikyuPara also writes NYUKIN_FLG = 0 for new records.
            lblNYUKIN_FLG.Text = cCtl.GetKbnMei(21, 0)

            ' The ID is numbered inside InsertSQL, so it cannot be typed in.
            txtSEIKYU_ID.Enabled = False
            ' Rate and tax amount start disabled. CmbTaxKbn_SelectedIndexChanged enables them once
            ' the tax category is set to 2, or to 3 for the amount only.
            cmbTaxRate.Enabled = False
            txtTAX_GAKU.Enabled = False

            ' Preselects the payment category whose value is 2; SetSeikyum later copies this value
            ' into NYUKIN_KBN.
            cmbNyukin_KBN.SelectedValue = 2

            '// 家賃月項目へのフォーカス設定
            txtSEIKYU_MONTH.Focus()

            '// エラーがなければTrueを返す
            Return True
        Catch ex As Exception
            ' On any exception the message is shown and the stack trace logged, and False is
            ' returned to Load, which does not act on it.
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            '// エラーがあればFalseを返す
            Return False
        End Try
    End Function

    ''' <summary>
    ''' newSeikyuID lets a caller reload a different ID. Load calls this without an argument, so
    ''' _seikyuID is used.
    ''' </summary>
    Private Function SetUpd(Optional ByVal newSeikyuID As Integer = -1) As Boolean
        Try

            '// 個別請求情報の初期化
            Me.Text = "個別請求(更新)"
            _strDefaultFormText = "個別請求(更新)"
            '// 個別請求項目の初期化
            Init()

            ' CompareTo returns 0 only when the argument equals -1, which means no explicit ID was
            ' given.
            If newSeikyuID.CompareTo(-1) = 0 Then
                txtSEIKYU_ID.Text = _seikyuID.ToString
            Else
                txtSEIKYU_ID.Text = newSeikyuID.ToString
            End If
            txtSEIKYU_ID.Enabled = False

            '// 請求情報の取得
            If Not GetSeikyu() Then
                Return False
            End If

            '// 更新前状態
            _flgDirty = False

            '// 画面項目使用可否制御
            If cmbTaxKbn.SelectedValue <> 2 Then
                '// 税区分:「外税」以外の場合
                '// 税率不能
                cmbTaxRate.Enabled = False
            End If
            If cmbTaxKbn.SelectedValue = 1 Or cmbTaxKbn.SelectedValue = 0 Then
                '税額不能(「税区分」選択値が1、0の場合)
                txtTAX_GAKU.Enabled = False
            End If

            '// 家賃月項目へのフォーカス設定
            txtSEIKYU_MONTH.Focus()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' The delete screen shows the stored record read-only. Only btnExc and btnEnd stay usable, so
    ''' the user can just confirm or leave.
    ''' </summary>
    Private Function SetDel() As Boolean
        Try

            '// 個別請求情報の初期化
            Me.Text = "個別請求(削除)"
            _strDefaultFormText = "個別請求(削除)"
            '// 個別請求項目の初期化
            Init()

            '// 個別請求情報の表示
            txtSEIKYU_ID.Text = _seikyuID.ToString
            ' The load result is kept but acted on only after the controls are disabled. This
            ' keeps the screen read-only even when the record could not be read.
            Dim bolReturn As Boolean = GetSeikyu()

            '// すべての制御を選択不可
            Dim cm As New Common
            Dim allControls As Control() = cm.GetAllControls(Me)
            For Each Ctl As Control In allControls
                ' Substring match on the name, so any control whose name includes btnExc or btnEnd
                ' keeps its enabled state.
                If Not Ctl.Name.Contains("btnExc") AndAlso Not Ctl.Name.Contains("btnEnd") Then
                    Ctl.Enabled = False
                End If
            Next

            '// 請求情報の取得
            If Not bolReturn Then
                Return False
            End If

            '// 実行ボタンへのフォーカス設定
            btnExc.Focus()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Runs the full save sequence: confirmation, validation, start log, database work, result
    ''' message, end log, then closing and notifying the parent. An early Exit Sub leaves the form
    ''' open with nothing written.
    ''' </summary>
    Private Sub BtnExc_Click(sender As Object, e As EventArgs) Handles btnExc.Click

        Dim intReturn As Integer
        Dim log = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Dim cMsg As New CommonMsg

        '操作ログ出力の定型開始メソッド
        CreateCustomLog(_log4netLogName)

        Try

            Dim result As DialogResult

            ' Each mode shows its own confirmation message. An unknown mode shows E0028 and
            ' returns before any validation or database work.
            Select Case intMode
                Case 1
                    result = cMsg.DispMsg("Q0001", _strDefaultFormText, "", "", "", "", "")
                Case 2
                    result = cMsg.DispMsg("Q0003", _strDefaultFormText, "", "", "", "", "")
                Case 3
                    result = cMsg.DispMsg("Q0002", _strDefaultFormText, "", "", "", "", "")
                Case Else
                    Call cMsg.DispMsg("E0028", _strDefaultFormText, "処理モードが不正なため実行確認メッセージの表示", "", "", "", "")
                    Exit Sub
            End Select

            ' Only DialogResult.No cancels. Any other result from the dialog continues to
            ' validation.
            If result = DialogResult.No Then
                Exit Sub
            End If

            '// データチェック
            If SaveDataCheck() = False Then '//データの妥当性チェック
                Exit Sub
            End If

            '操作ログの開始出力
            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, btnExc.Text & "処理開始")) Then
                Call cMsg.DispMsg("E0001", _strDefaultFormText, "操作ログ", "", "", "", "")
                Exit Sub
            End If

            ' Each routine returns 0 on success and 9 on failure, handles its own connection and
            ' transaction, and commits or rolls back before returning.
            Select Case intMode
                Case 1
                    intReturn = InsertSQL()
                Case 2
                    intReturn = UpdateSQL()
                Case 3
                    intReturn = DeleteSQL()
            End Select

            '// 戻り値確認
            Select Case intReturn
                ' Mode 1 shows no message here, because InsertSQL already showed I0100 with the
                ' new ID after its commit.
                Case 0
                    Select Case intMode
                        Case 1
                        Case 2
                            '// 個別請求(更新)
                            Call cMsg.DispMsg("I0101", _strDefaultFormText, "個別請求(更新)" _
                                              , "旧請求ID：" & _seikyuID & " → 新請求ID：" & _newSeikyuID, "", "", "")
                        Case 3
                            '// 個別請求(削除)
                            Call cMsg.DispMsg("I0101", _strDefaultFormText, "個別請求(削除)" _
                                              , "請求ID：" & _seikyuID, "", "", "")
                        Case Else
                            Call cMsg.DispMsg("E0028", _strDefaultFormText, "処理モードが不正なためユーザ入力の起動", "", "", "", "")
                    End Select

                ' After a failure, E0028 and an abnormal-end log entry are written. The flow then
                ' still reaches the end log, the close, and the parent notification below.
                Case 9
                    Call cMsg.DispMsg("E0028", _strDefaultFormText, _strDefaultFormText, "", "", "", "")

                    '操作ログの異常終了出力
                    If Not FuncOperationLog(CreateOperationLog(2, _strDefaultFormText, "異常終了：" & btnExc.Text & "処理")) Then
                        Call cMsg.DispMsg("E0001", _strDefaultFormText, "操作ログ", "", "", "", "")
                        Exit Sub
                    End If

            End Select

            '操作ログの終了出力
            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, btnExc.Text & "処理終了")) Then
                Call cMsg.DispMsg("E0001", _strDefaultFormText, "操作ログ", "", "", "", "")
                Exit Sub

            End If

            ' Closes this form and re-enables the parent first, then asks the parent to react to
            ' the finished entry.
            BtnEnd_Click(sender, e)
            _frmKYSSeikyuList.ExcSeikyuEnt_Validated(sender, e)

        Catch ex As Exception
            ' Any unexpected exception is shown and its stack trace logged. The form stays open in
            ' that case.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' 請求情報、請求内訳情報更新前入力チェック
    ''' </summary>
    ''' <returns>True:チェックOK</returns>
    ''' <remarks></remarks>
    Private Function SaveDataCheck() As Boolean

        ' Only cMsg and cCom are used in the checks below.
        Dim cMsg As New CommonMsg
        Dim cCtl As New CommonControl
        Dim cCom As New Common
        Dim cFmt As New CommonFormat

        Try
            ' Field checks for insert and update run in screen order. The first empty or invalid
            ' field gets the message and the focus, and later fields are not checked.
            If intMode = 1 OrElse intMode = 2 Then

                ' W0101 is shown when nothing was edited since load. In insert mode the flag can
                ' already be set by Init clearing the text boxes.
                If Not _flgDirty Then
                    Call cMsg.DispMsg("W0101", _strDefaultFormText, "", "", "", "", "")
                    Return False
                End If

                If String.IsNullOrWhiteSpace(txtSEIKYU_MONTH.Text) Then
                    Call cMsg.DispMsg("E0002", _strDefaultFormText, "家賃月", "", "", "", "")
                    Call txtSEIKYU_MONTH.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(txtSEIKYU_DATE.Text) Then
                    Call cMsg.DispMsg("E0002", _strDefaultFormText, "請求締日", "", "", "", "")
                    Call txtSEIKYU_DATE.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(txtSEIKYUSAKI_ID.Text) Then
                    Call cMsg.DispMsg("E0002", _strDefaultFormText, "請求先ID", "", "", "", "")
                    Call txtSEIKYUSAKI_ID.Focus()
                    Return False
                End If

                ' SelectedValue must not be Nothing here. If it is, ToString throws, and the Catch
                ' shows E0028 instead of a field message.
                If String.IsNullOrWhiteSpace(cmbNyukinItem.SelectedValue.ToString) Then
                    Call cMsg.DispMsg("E0002", _strDefaultFormText, "入金項目", "", "", "", "")
                    Call cmbNyukinItem.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(txtSEIKYU_GAKU.Text) Then
                    Call cMsg.DispMsg("E0002", _strDefaultFormText, "請求額", "", "", "", "")
                    Call txtSEIKYU_GAKU.Focus()
                    Return False
                End If

                '0は許容しない
                If txtSEIKYU_GAKU.Text.Equals("0") Then
                    '// 入力エラーメッセージ
                    Call cMsg.DispMsg("E0020", _strDefaultFormText, "請求額", "0以外の数値", "", "", "")
                    Call txtSEIKYU_GAKU.SelectAll()
                    Call txtSEIKYU_GAKU.Focus()
                    Return False
                End If

                ' Category 2 (外税) requires both a rate and a tax amount. The amount is normally
                ' filled by TaxGakuChanged from the rate.
                If (Integer.Parse(cmbTaxKbn.SelectedValue.ToString)).Equals(2) Then
                    If String.IsNullOrWhiteSpace(cmbTaxRate.SelectedValue.ToString) Then
                        Call cMsg.DispMsg("E0002", _strDefaultFormText, "税率", "", "", "", "")
                        Call cmbTaxRate.Focus()
                        Return False
                    End If

                    If String.IsNullOrWhiteSpace(txtTAX_GAKU.Text) Then
                        Call cMsg.DispMsg("E0002", _strDefaultFormText, "税額", "", "", "", "")
                        Call txtTAX_GAKU.Focus()
                        Return False
                    End If
                End If

                ' Category 3 requires a tax amount but no rate. TaxGakuChanged clears the amount
                ' for this category, so the user has to type it.
                If (Integer.Parse(cmbTaxKbn.SelectedValue.ToString)).Equals(3) Then
                    If String.IsNullOrWhiteSpace(txtTAX_GAKU.Text) Then
                        Call cMsg.DispMsg("E0002", _strDefaultFormText, "税額", "", "", "", "")
                        Call txtTAX_GAKU.Focus()
                        Return False
                    End If
                End If

                ' The tax amount must be strictly below the billed amount. Decimal.Parse accepts
                ' the thousands separators added by formatting, so "11,000" reads as 11000. A tax
                ' of 1,000 on a bill of 1,000 is rejected, while 100 on 1,000 passes.
                If _
                    cCom.FncConvZeno(txtTAX_GAKU.Text).CompareTo(Decimal.Parse(txtSEIKYU_GAKU.Text)) >= 0 Then
                    Call cMsg.DispMsg("E0140", _strDefaultFormText, "", "", "", "", "") '// 税額が請求額以上の場合エラー
                    Call txtTAX_GAKU.SelectAll()
                    Call txtTAX_GAKU.Focus()
                    Return False
                End If

            End If

            ' Checks for update and delete need a loaded ID and look at the payment state shown in
            ' txtNYUKIN_FLG.
            If intMode = 2 OrElse intMode = 3 Then


                If _seikyuID < 1 Then
                    Call cMsg.DispMsg("E0028", _strDefaultFormText, "請求IDの取得", "", "", "", "")
                    Return False
                End If

                ' Any text other than "0" counts as paid here, including an empty box. Update only
                ' asks for confirmation with Q0103, and only Cancel stops it. Delete is refused
                ' outright with E0119.
                If Not txtNYUKIN_FLG.Text.Equals("0") Then
                    If intMode = 2 Then
                        '// 個別請求更新時
                        If cMsg.DispMsg("Q0103", _strDefaultFormText, "", "", "", "", "") = DialogResult.Cancel Then
                            '// Q0103:入金状態の請求を更新してしまいます。よろしいですか？  「いいえ」選択
                            Return False
                        End If
                    End If

                    If intMode = 3 Then
                        '// 個別請求削除時
                        Call cMsg.DispMsg("E0119", _strDefaultFormText, "", "", "", "", "")
                        Return False
                    End If

                End If
            End If

            Return True

        Catch ex As Exception
            '// エラーがあればFalseを返す
            Call cMsg.DispMsg("E0028", _strDefaultFormText, "入力データチェック", "", "", "", "")
            Dim log = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Reads the latest billing-confirmation month from M_SEIKYU_KANRI as yyyyMM and returns it as
    ''' a six-digit integer. It returns -1 when the row count with SAISHIN_FLG = 1 is not exactly
    ''' one, or on any error.
    ''' </summary>
    Private Function GetSeikyuKakuteiDate() As Integer

        Dim cMsg As New CommonMsg
        Dim cFmt As New CommonFormat
        Dim log = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Dim sb As New StringBuilder '//SQLステートメント作成用
        Dim dtppa As DataTable = New DataTable '//パラメータ
        Dim dttb As DataTable = New DataTable '//戻り値用データテーブル

        Try

            ' Parameters go through CreateParamDataTable and AddParamDataTable, and
            ' mdlCommandTextWithParameters is logged after each query.
            dtppa = CreateParamDataTable()
            AddParamDataTable(dtppa, "@SAISHIN_FLG", SqlDbType.SmallInt, 1)

            sb.Append("SELECT FORMAT(a.SEIKYU_KAKUTEI_YM, 'yyyyMM') AS SEIKYU_KAKUTEI_DATE")
            sb.Append(" FROM M_SEIKYU_KANRI a")
            sb.Append(" WHERE a.SAISHIN_FLG = @SAISHIN_FLG")
            dttb = GetDataTable(sb.ToString, dtppa)

            log.Info(mdlCommandTextWithParameters)

            ' Zero rows, or more than one row flagged latest, are both treated as an error rather
            ' than picking one of them.
            If dttb.Rows.Count = 1 Then
                Return Integer.Parse(dttb.Rows(0).Item("SEIKYU_KAKUTEI_DATE").ToString)

            Else
                Call cMsg.DispMsg("E0028", _strDefaultFormText, "請求管理マスタの最新の請求確定日の取得", "", "", "", "")
                Return -1

            End If

        Catch ex As Exception
            Call cMsg.DispMsg("E0028", _strDefaultFormText, "請求確定日取得", "", "", "", "")
            log.Error(ex.StackTrace)
            Return -1
        End Try

    End Function

    Private Function GetSeikyu() As Boolean
        Dim cMsg As New CommonMsg
        Dim log = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try
            Dim cFmt As New CommonFormat
            Dim sb As New StringBuilder '//SQLステートメント作成用
            Dim dttb As DataTable '//戻り値用datatable
            Dim dtppa As DataTable '//パラメータ

            ' The detail table is joined with INNER JOIN and DFG = 0, so a header without a live
            ' detail row is reported as not found. The customer name and the paid-state name come
            ' from LEFT JOINs and may be empty.
            sb.Append("SELECT a.*, b.*, c.KYS_MEI AS SEIKYUSAKI_MEI, f.KBN_MEI AS NYUKIN_FLG_MEI")
            sb.Append(" FROM T_SEIKYU a")
            sb.Append("  INNER JOIN T_SEIKYUM b ON a.SEIKYU_ID = b.SEIKYU_ID AND b.DFG = 0")
            sb.Append("  LEFT JOIN M_KYS c ON b.SEIKYUSAKI_ID = c.KYS_ID")
            ' Kind 21 supplies NYUKIN_FLG_MEI, the same kind SetIns uses for the initial
            ' paid-state label.
            sb.Append("  LEFT JOIN ( SELECT KBN_CD, KBN_MEI FROM M_KBN WHERE KBN_KIND = " & 21 & " ) f ON a.NYUKIN_FLG = f.KBN_CD")
            sb.Append(" WHERE a.SEIKYU_ID = @SEIKYU_ID")
            ' Only records written by this screen match, since SetSeikyuPara stores
            ' SAKUSEI_MOTO_FUNC = 2. Billing rows produced by other functions cannot be opened
            ' here.
            sb.Append("   AND a.SAKUSEI_MOTO_FUNC = " & 2)
            sb.Append("   AND a.DFG = " & 0)

            dtppa = CreateParamDataTable()
            ' The ID is taken from the text box, which SetUpd and SetDel fill just before the
            ' call.
            AddParamDataTable(dtppa, "@SEIKYU_ID", SqlDbType.Int, txtSEIKYU_ID.Text)
            dttb = GetDataTable(sb.ToString, dtppa)

            log.Info(mdlCommandTextWithParameters)

            If dttb.Rows.Count = 0 Then
                Call cMsg.DispMsg("E0022", _strDefaultFormText, "請求情報", "", "", "", "")
                Return False
            End If

            ' Only the first row is displayed. A header with several live detail rows yields
            ' several rows, and the rest are ignored.
            If Not DispSeikyu(dttb.Rows(0)) Then
                Call cMsg.DispMsg("E0028", _strDefaultFormText, "請求情報の表示", "", "", "", "")
                Return False
            End If

            ' Captured after a successful display, converted to the same string form LockSeikyu
            ' uses when it compares.
            _beforeUpdateTime = cFmt.CNGStringDateTime(CDate(dttb.Rows(0).Item("UPDATETIME")))

            Return True

        Catch ex As Exception
            Call cMsg.DispMsg("E0028", _strDefaultFormText, "請求情報の取得", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    Private Function DispSeikyu(ByVal dr As DataRow) As Boolean
        Try
            txtSEIKYU_ID.Text = dr("SEIKYU_ID").ToString
            ' Reading Handle forces the picker's window to be created before its Text is assigned.
            ' The returned value itself is not used.
            Dim dha As IntPtr = txtSEIKYU_MONTH.Handle
            txtSEIKYU_MONTH.Text = dr("SEIKYU_MONTH").ToString
            Dim eeh As IntPtr = txtSEIKYU_DATE.Handle
            txtSEIKYU_DATE.Text = dr("SEIKYU_DATE").ToString
            txtSEIKYUSAKI_ID.Text = dr("SEIKYUSAKI_ID").ToString

            lblSEIKYUSAKI_MEI.Text = dr("SEIKYUSAKI_MEI").ToString

            ' IIf evaluates both branches, and a blank database value becomes "", which selects
            ' nothing if no combo item has that value.
            cmbNyukinItem.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr("NYUKIN_ITEM").ToString), "", dr("NYUKIN_ITEM").ToString)
            ' Amounts are shown with thousands separators and no decimals, so 11000 becomes
            ' "11,000". The later parse steps accept this form.
            txtSEIKYU_GAKU.Text = Format(dr("SEIKYU_GAKU"), "#,0")
            cmbTaxKbn.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr("TAX_KBN").ToString), "", dr("TAX_KBN"))
            cmbTaxRate.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr("TAX_RATE").ToString), "", dr("TAX_RATE"))
            ' A NULL tax amount gives an empty box. SaveDataCheck then requires it again only for
            ' tax categories 2 and 3.
            If IsDBNull(dr("TAX_GAKU")) Then
                txtTAX_GAKU.Text = ""
            Else
                txtTAX_GAKU.Text = Format(dr("TAX_GAKU"), "#,0")
            End If
            txtKEIYAKU_ID.Text = IIf(String.IsNullOrWhiteSpace(dr("KEIYAKU_ID").ToString), "", dr("KEIYAKU_ID").ToString)
            txtKy_seq.Text = IIf(String.IsNullOrWhiteSpace(dr("KY_SEQ").ToString), "", dr("KY_SEQ").ToString)
            cmbSeikyushoHakkoFlg.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr("SEIKYUSHO_HAKKO_FLG").ToString), "", dr("SEIKYUSHO_HAKKO_FLG"))
            cmbNyukin_KBN.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr("NYUKIN_KBN").ToString), "", dr("NYUKIN_KBN"))
            txtNYUKIN_FLG.Text = IIf(String.IsNullOrWhiteSpace(dr("NYUKIN_FLG").ToString), "", dr("NYUKIN_FLG").ToString)
            lblNYUKIN_FLG.Text = IIf(String.IsNullOrWhiteSpace(dr("NYUKIN_FLG_MEI").ToString), "", dr("NYUKIN_FLG_MEI"))
            lblNYUKIN_GAKU_TOTAL.Text = Format(dr("NYUKIN_GAKU_TOTAL"), "#,0")                          '入金合計額
            ' Billed total minus paid total, as the payment screens show 未収. For example, 5,000
            ' paid on 11,000 billed shows 6,000, and a fully paid invoice shows 0.
            lblMisyu_gaku.Text = Format(Decimal.Parse(dr("SEIKYU_GAKU_TOTAL").ToString) - Decimal.Parse(dr("NYUKIN_GAKU_TOTAL").ToString), "#,0")  '未収額
            ' OWNER_ID is kept in a box on the form because SetSeikyuPara receives it from here
            ' when the record is re-inserted on update.
            txtOWNER_ID.Text = dr("OWNER_ID").ToString

            Return True

        Catch ex As Exception
            ' Any column failure ends here. For example, a NULL total makes Decimal.Parse throw.
            ' False is returned, and GetSeikyu turns that into E0028.
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 請求情報、請求内訳情報新規登録処理
    ''' </summary>
    ''' <返り値>0:成功、9:失敗</返り値>
    Private Function InsertSQL() As Integer

        ' All three SQL routines follow one pattern. They open the shared connection, start a
        ' transaction on it, run steps chained through bolSQLstr, commit or roll back, and close
        ' the connection in Finally.
        Dim log = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try
            Dim cCom As New Common
            Dim cMsg As New CommonMsg
            Dim strTimeout As String        '//タイムアウト値
            ' One timestamp is used for the receivable rows and for both CREATEDATE and UPDATETIME
            ' of the new rows, so they match exactly.
            Dim datCreateDatetime As DateTime = cCom.GetDateTime
            Dim bolSQLstr As Boolean = True
            Dim dttb As DataTable
            Dim dttbSeikyuM As DataTable
            Dim dttbUr As DataTable
            Dim seikyu_gaku As Decimal = 0D
            Dim tax_gaku As Decimal = 0D
            Dim sougaku As Decimal = 0D
            Dim intRow As Integer = 1
            Dim seq As Decimal = -1D

            ' If no connection can be opened, 9 is returned before any transaction exists. Finally
            ' still calls ConnectionClose.
            If Not ConnectionSet(Nothing) Then
                Return 9
            End If
            strTimeout = GetDBCommandTimeOutSet()

            Using command = New SqlClient.SqlCommand()

                ' The transaction belongs to the shared con. Every helper below gets the same
                ' command so its statements join this transaction.
                Dim tran As SqlClient.SqlTransaction = con.BeginTransaction
                command.Connection = con
                command.Transaction = tran

                '新規シーケンスNo採番
                seq = Common.getSeq(command)
                If seq.CompareTo(-1D) = 0 Then
                    MessageBox.Show("採番取得エラー")
                    log.Error("採番取得エラー")
                    Return 9
                End If

                ' The total is the bill plus the tax. For example, 10,000 plus 1,000 gives 11,000,
                ' which is added to the customer's receivable and stored as SEIKYU_GAKU_TOTAL.
                seikyu_gaku = Decimal.Parse(cCom.FncConvZeno(txtSEIKYU_GAKU.Text))
                tax_gaku = Decimal.Parse(cCom.FncConvZeno(txtTAX_GAKU.Text))
                sougaku = seikyu_gaku + tax_gaku

                ' The last argument is 1 here, the adding case per the 加算 comment in UpdateSQL.
                ' Update and delete pass 0 to subtract a record's old total.
                dttbUr = cCom.setUrikakeList(txtSEIKYUSAKI_ID.Text, sougaku, datCreateDatetime, strTimeout, 1)
                ' The receivable is updated first. The detail and header inserts run only while
                ' every earlier step returned True.
                bolSQLstr = cCom.upUrikake(command, dttbUr)

                If bolSQLstr Then
                    '請求内訳情報登録データセット
                    dttbSeikyuM = SetSeikyum(seq, intRow, seikyu_gaku, tax_gaku, datCreateDatetime, strTimeout)
                    '請求内訳情報の更新処理を行う
                    bolSQLstr = cCom.insSeikyum(command, dttbSeikyuM)
                End If

                If bolSQLstr Then
                    '請求情報登録データセット
                    dttb = SetSeikyuPara(seq, txtKEIYAKU_ID.Text, txtKy_seq.Text, txtSEIKYU_DATE.Value.ToString, txtOWNER_ID.Text, sougaku, CInt(cmbSeikyushoHakkoFlg.SelectedValue), datCreateDatetime, strTimeout)
                    '請求情報の更新処理を行う
                    bolSQLstr = cCom.insSeikyu(command, dttb)
                End If

                ' The completion message with the new ID is shown only after the commit, so a
                ' rollback never announces an ID.
                If bolSQLstr Then
                    '// トランザクション処理を確定する
                    tran.Commit()
                    '// 個別請求(登録)完了
                    Call cMsg.DispMsg("I0100", _strDefaultFormText, "個別請求(登録)" _
                                  , "請求ID：" & seq.ToString, "", "", "")

                    Return 0
                Else
                    '// トランザクション処理を取り消す
                    tran.Rollback()

                    Return 9
                End If

            End Using

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return 9
        Finally
            ' Runs on every exit path, including the early Return 9 statements and the exceptions
            ' caught above.
            ConnectionClose()
        End Try

    End Function

    ''' <summary>
    ''' 請求情報、請求内訳情報更新処理
    ''' </summary>
    ''' <返り値>0:成功、9:失敗</返り値>
    Private Function UpdateSQL() As Integer

        Dim log = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try
            Dim cCom As New Common
            Dim cMsg As New CommonMsg
            Dim strTimeout As String        '//タイムアウト値
            Dim datCreateDatetime As DateTime = cCom.GetDateTime
            Dim bolSQLstr As Boolean = True
            Dim dttbChk As DataTable
            Dim dttb As DataTable
            Dim dttbSeikyuM As DataTable
            Dim dttbUr As DataTable
            Dim seikyu_gaku As Decimal = 0D
            Dim tax_gaku As Decimal = 0D
            Dim sougaku As Decimal = 0D
            Dim intSeq As Integer = 1
            Dim seq As Decimal = -1D

            If Not ConnectionSet(Nothing) Then
                Return 9
            End If
            strTimeout = GetDBCommandTimeOutSet()

            Using command = New SqlClient.SqlCommand()

                Dim tran As SqlClient.SqlTransaction = con.BeginTransaction
                command.Connection = con
                command.Transaction = tran

                ' Reads the old customer ID and the old total inside the transaction, before
                ' anything is changed. Rows(0) must exist, or the exception handler returns 9.
                dttbChk = ChkSeikyu(command)
                '減算売掛データセット
                dttbUr = cCom.setUrikakeList(dttbChk.Rows(0)("SEIKYUSAKI_ID"), dttbChk.Rows(0)("SOUGAKU"), datCreateDatetime, strTimeout, 0)

                bolSQLstr = cCom.upUrikake(command, dttbUr)

                If bolSQLstr Then
                    '請求内訳情報の削除処理を行う
                    bolSQLstr = cCom.delSeikyum(command, _seikyuID, strTimeout)
                End If

                If bolSQLstr Then
                    '請求情報の削除処理を行う
                    bolSQLstr = cCom.delSeikyu(command, _seikyuID, strTimeout)
                End If

                If bolSQLstr Then
                    '新規シーケンスNo採番
                    seq = Common.getSeq(command)
                    If seq = -1 Then
                        MessageBox.Show("採番取得エラー")
                        log.Error("採番取得エラー")
                        Return 9
                    End If

                    seikyu_gaku = Decimal.Parse(cCom.FncConvZeno(txtSEIKYU_GAKU.Text))
                    tax_gaku = Decimal.Parse(cCom.FncConvZeno(txtTAX_GAKU.Text))
                    sougaku = seikyu_gaku + tax_gaku

                    '加算売掛データセット
                    dttbUr = cCom.setUrikakeList(txtSEIKYUSAKI_ID.Text, sougaku, datCreateDatetime, strTimeout, 1)
                    bolSQLstr = cCom.upUrikake(command, dttbUr)

                End If

                If bolSQLstr Then
                    '請求内訳情報登録データセット
                    dttbSeikyuM = SetSeikyum(seq, intSeq, seikyu_gaku, tax_gaku, datCreateDatetime, strTimeout)
                    '請求内訳情報の更新処理を行う
                    bolSQLstr = cCom.insSeikyum(command, dttbSeikyuM)
                End If

                If bolSQLstr Then
                    '請求情報登録データセット(新規シーケンスNoで登録）
                    dttb = SetSeikyuPara(seq, txtKEIYAKU_ID.Text, txtKy_seq.Text, txtSEIKYU_DATE.Value.ToString, txtOWNER_ID.Text, sougaku, cmbSeikyushoHakkoFlg.SelectedValue, datCreateDatetime, strTimeout)
                    '請求情報の更新処理を行う
                    bolSQLstr = cCom.insSeikyu(command, dttb)
                End If

                If bolSQLstr Then
                    '// トランザクション処理を確定する
                    tran.Commit()

                    ' The new ID is published only after the commit. It appears in the completion
                    ' message and in the parent's lblRow.
                    _newSeikyuID = seq
                    _frmKYSSeikyuList.lblRow.Text = _newSeikyuID

                    Return 0
                Else
                    '// トランザクション処理を取り消す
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
    ''' 請求情報、請求内訳情報削除更新処理
    ''' </summary>
    ''' <返り値>0:成功、9:失敗</返り値>
    Private Function DeleteSQL() As Integer

        Dim log = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try
            Dim cCom As New Common
            Dim cMsg As New CommonMsg
            Dim strTimeout As String        '//タイムアウト値
            Dim datCreateDatetime As DateTime = cCom.GetDateTime
            Dim bolSQLstr As Boolean = True
            Dim dttbChk As DataTable
            Dim dttbUr As DataTable
            Dim seikyu_gaku As Decimal = 0D
            Dim tax_gaku As Decimal = 0D
            Dim sougaku As Decimal = 0D
            Dim intSeq As Integer = 0
            Dim intRow As Integer = 1

            If Not ConnectionSet(Nothing) Then
                Return 9
            End If
            strTimeout = GetDBCommandTimeOutSet()

            Using command = New SqlClient.SqlCommand()

                Dim tran As SqlClient.SqlTransaction = con.BeginTransaction
                command.Connection = con
                command.Transaction = tran

                ' The lock and the concurrency check come first. If another user changed or locked
                ' the row, nothing else in the transaction runs.
                bolSQLstr = LockSeikyu(command)

                If bolSQLstr Then
                    ' Same lookup as in UpdateSQL. The old total is subtracted from the stored
                    ' customer's receivable before the rows are flagged.
                    dttbChk = ChkSeikyu(command)

                    '減算売掛データセット
                    dttbUr = cCom.setUrikakeList(dttbChk.Rows(0)("SEIKYUSAKI_ID"), dttbChk.Rows(0)("SOUGAKU"), datCreateDatetime, strTimeout, 0)

                    bolSQLstr = cCom.upUrikake(command, dttbUr)
                End If

                If bolSQLstr Then
                    '請求内訳情報の更新処理を行う
                    bolSQLstr = DelSeikyum(command, datCreateDatetime, strTimeout)
                End If

                If bolSQLstr Then
                    '請求情報の更新処理を行う
                    bolSQLstr = DelSeikyu(command, datCreateDatetime, strTimeout)
                End If

                If bolSQLstr Then
                    '// トランザクション処理を確定する
                    tran.Commit()

                    Return 0
                Else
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
    ''' Returns the header ID, customer ID and total for _seikyuID, where NULL amounts count as 0. A
    ''' bill of 10,000 with a NULL tax gives 10,000. It runs through the caller's command, so it
    ''' reads inside the open transaction.
    ''' </summary>
    Private Function ChkSeikyu(ByVal command As SqlClient.SqlCommand) As DataTable
        ' On an exception the empty table created here is returned, and the callers then fail when
        ' they index Rows(0).
        ChkSeikyu = New DataTable
        Dim log = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try
            Dim sb As New StringBuilder

            sb.Append("SELECT a.SEIKYU_ID, b.SEIKYUSAKI_ID, ISNULL(b.SEIKYU_GAKU,0)+ISNULL(b.TAX_GAKU,0) AS SOUGAKU")
            sb.Append(" FROM T_SEIKYU a")
            sb.Append("     ,T_SEIKYUM b ")
            sb.Append("WHERE a.SEIKYU_ID = @SEIKYU_ID ")
            sb.Append("  AND a.SEIKYU_ID = b.SEIKYU_ID ")
            sb.Append("  AND a.DFG = " & 0)
            ' Only live rows are read. A record already flagged deleted yields no row.
            sb.Append("  AND b.DFG = " & 0)

            Dim dtppa As DataTable = CreateParamDataTable()
            AddParamDataTable(dtppa, "@SEIKYU_ID", SqlDbType.Int, _seikyuID)

            ChkSeikyu = GetDataTable(command, sb.ToString, dtppa)

            log.Info(mdlCommandTextWithParameters)


        Catch ex As Exception
            log.Error(ex.StackTrace)
        End Try

    End Function

    ''' <summary>
    ''' Builds the single detail row handed to insSeikyum. Columns without a type hold strings, and
    ''' only the two timestamps are typed DateTime.
    ''' </summary>
    Private Function SetSeikyum(_seq As Decimal, intRow As Integer, decSeikyu As Decimal, decTax As Decimal, createDate As DateTime, strTimeout As String) As DataTable
        Dim dttbNew As DataTable
        Dim drNew As DataRow

        dttbNew = New DataTable
        With dttbNew.Columns
            .Add("SEIKYU_ID")
            .Add("SEQ_NO")
            .Add("SEIKYUSAKI_ID")
            .Add("NYUKIN_ITEM")
            .Add("SEIKYU_GAKU")
            .Add("TAX_KBN")
            .Add("TAX_RATE")
            .Add("TAX_GAKU")
            .Add("NYUKIN_KBN")
            .Add("NYUKIN_GAKU")
            .Add("SOKIN_END_FLG")
            .Add("DFG")
            .Add("CREATEID")
            .Add("CREATEDATE", GetType(DateTime))
            .Add("UPDATEID")
            .Add("UPDATETIME", GetType(DateTime))
            .Add("TIMEOUT")

        End With

        drNew = dttbNew.NewRow

        drNew.Item("SEIKYU_ID") = _seq
        ' The sequence number within the bill. Both insert and update pass 1, because this screen
        ' writes exactly one detail row.
        drNew.Item("SEQ_NO") = intRow
        drNew.Item("SEIKYUSAKI_ID") = txtSEIKYUSAKI_ID.Text
        drNew.Item("NYUKIN_ITEM") = cmbNyukinItem.SelectedValue
        drNew.Item("SEIKYU_GAKU") = decSeikyu
        drNew.Item("TAX_KBN") = IIf(String.IsNullOrWhiteSpace(cmbTaxKbn.SelectedValue.ToString), "", cmbTaxKbn.SelectedValue)
        ' A rate is stored only for category 2 (外税). Other categories get an empty rate even if a
        ' combo item is still selected.
        If cmbTaxKbn.SelectedValue.ToString.Equals((2).ToString) Then
            drNew.Item("TAX_RATE") = IIf(String.IsNullOrWhiteSpace(cmbTaxRate.SelectedValue.ToString), "", cmbTaxRate.SelectedValue)
        Else
            drNew.Item("TAX_RATE") = ""
        End If

        ' An empty tax box is stored as an empty value, not as the 0 that decTax may hold.
        drNew.Item("TAX_GAKU") = IIf(String.IsNullOrWhiteSpace(txtTAX_GAKU.Text), "", decTax)
        drNew.Item("NYUKIN_KBN") = IIf(String.IsNullOrWhiteSpace(cmbNyukin_KBN.SelectedValue.ToString), "", cmbNyukin_KBN.SelectedValue)
        ' A new detail row starts with nothing paid and the remittance flag off.
        drNew.Item("NYUKIN_GAKU") = 0
        drNew.Item("SOKIN_END_FLG") = 0
        drNew.Item("DFG") = 0
        drNew.Item("CREATEID") = sLoginInfo.LoginUserID
        drNew.Item("CREATEDATE") = createDate
        drNew.Item("UPDATEID") = sLoginInfo.LoginUserID
        drNew.Item("UPDATETIME") = createDate
        drNew.Item("TIMEOUT") = strTimeout

        dttbNew.Rows.Add(drNew)

        Return dttbNew

    End Function

    ''' <summary>
    ''' Builds the single header row handed to insSeikyu. The billing month is taken straight from
    ''' txtSEIKYU_MONTH, while the other screen values arrive as parameters.
    ''' </summary>
    Private Function SetSeikyuPara(ByVal seq As Decimal, _KEIYAKU_ID As String, _KY_SEQ As String, _SEIKYU_DATE As String, _OWNER_ID As String, _SEIKYU_GAKU_TOTAL As Decimal,
                                   _SEIKYUSHO_HAKKO_FLG As Integer, _CREATEDATE As DateTime, _strTimeout As String) As DataTable

        Dim log = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Dim dttbNew As New DataTable
        Dim drNew As DataRow
        Dim cFmt As New CommonFormat

        '// DataTableの必要項目作成
        With dttbNew.Columns
            .Add("SEIKYU_ID")
            .Add("KEIYAKU_ID")
            .Add("KY_SEQ")
            .Add("OWNER_ID")
            .Add("SEIKYU_MONTH", GetType(DateTime))
            .Add("SEIKYU_DATE", GetType(DateTime))
            .Add("SEIKYU_GAKU_TOTAL")
            .Add("NYUKIN_GAKU_TOTAL")
            .Add("NYUKIN_FLG")
            .Add("NYUKIN_YOTEI_DATE", GetType(DateTime))
            .Add("SEIKYUSHO_HAKKO_FLG")
            .Add("SAKUSEI_MOTO_FUNC")
            .Add("HIWARI_KBN")
            .Add("DFG")
            .Add("CREATEID")
            .Add("CREATEDATE", GetType(DateTime))
            .Add("UPDATEID")
            .Add("UPDATETIME", GetType(DateTime))
            .Add("TIMEOUT")
        End With

        '// DataTableにレコード追加
        drNew = dttbNew.NewRow
        drNew.Item("SEIKYU_ID") = seq                                              '新規シーケンスNoを採番
        ' These guards substitute "" for Nothing.
        drNew.Item("KEIYAKU_ID") = IIf(IsNothing(_KEIYAKU_ID), "", _KEIYAKU_ID)         '契約ID
        drNew.Item("KY_SEQ") = IIf(IsNothing(_KY_SEQ), "", _KY_SEQ)                     '契約SEQ
        drNew.Item("OWNER_ID") = IIf(IsNothing(_OWNER_ID), "", _OWNER_ID)               '家主ID
        ' Uses the picker's nullable Value, so an empty billing month throws here, before any
        ' insert.
        drNew.Item("SEIKYU_MONTH") = cFmt.GetFirstDate(Date.Parse(txtSEIKYU_MONTH.Value.Value))  '家賃月
        ' The closing date is formatted as text and stored in a DateTime column, which converts it
        ' back to a date at midnight.
        drNew.Item("SEIKYU_DATE") = Format(Date.Parse(_SEIKYU_DATE), "yyyy/MM/dd")      '請求締日
        Dim dateBufFirst As New Date(drNew.Item("SEIKYU_DATE").Year, drNew.Item("SEIKYU_DATE").Month, 1)
        ' The expected payment date is the last day of the closing date's month: first of that
        ' month, plus one month, minus one day. A closing date on the 15th of a 30-day month gives
        ' the 30th, and a leap-year February gives the 29th.
        Dim dateBufLast As Date = dateBufFirst.AddMonths(1).AddDays(-1)
        drNew.Item("NYUKIN_YOTEI_DATE") = dateBufLast                                   '入金予定日
        drNew.Item("SEIKYU_GAKU_TOTAL") = _SEIKYU_GAKU_TOTAL                            '請求額
        drNew.Item("NYUKIN_GAKU_TOTAL") = 0                                             '入金額
        ' Always starts unpaid. SaveDataCheck treats any value other than "0" as paid.
        drNew.Item("NYUKIN_FLG") = 0                                                    '入金フラグ　未入金
        drNew.Item("SEIKYUSHO_HAKKO_FLG") = _SEIKYUSHO_HAKKO_FLG                        '請求書発行フラグ
        ' Must match the SAKUSEI_MOTO_FUNC = 2 filter in GetSeikyu, or the saved record could not
        ' be reopened on this screen.
        drNew.Item("SAKUSEI_MOTO_FUNC") = 2                                             '作成元機能　個別請求
        drNew.Item("HIWARI_KBN") = 0                                                    '日割対象
        drNew.Item("DFG") = 0                                                           '0:利用中、1:削除
        drNew.Item("CREATEID") = sLoginInfo.LoginUserID                                 '作成者ID
        drNew.Item("CREATEDATE") = _CREATEDATE                                          '作成日
        drNew.Item("UPDATEID") = sLoginInfo.LoginUserID                                 '更新者ID
        drNew.Item("UPDATETIME") = _CREATEDATE                                          '更新日
        drNew.Item("TIMEOUT") = _strTimeout                                             'タイムアウト

        dttbNew.Rows.Add(drNew)

        Return dttbNew

    End Function

    ''' <summary>
    ''' Takes an update lock on the header row within the caller's transaction. It then checks that
    ''' UPDATETIME still equals the value captured by GetSeikyu.
    ''' </summary>
    Private Function LockSeikyu(ByVal command As SqlClient.SqlCommand) As Boolean

        Dim log = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim cMsg As New CommonMsg

        Try
            Dim cFmt As New CommonFormat
            Dim sb As New StringBuilder
            Dim dtppa As DataTable = CreateParamDataTable()
            AddParamDataTable(dtppa, "@SEIKYU_ID", SqlDbType.Int, _seikyuID)
            ' UPDLOCK keeps the row locked until the transaction ends. NOWAIT makes the statement
            ' fail at once if another transaction holds a conflicting lock, and that failure lands
            ' in the Catch with a lock message.
            sb.Append("SELECT UPDATETIME FROM T_SEIKYU WITH(UPDLOCK, ROWLOCK, NOWAIT) ")
            sb.Append("WHERE SEIKYU_ID = @SEIKYU_ID ")
            Dim dt As DataTable = GetDataTable(command, sb.ToString, dtppa)
            log.Info(mdlCommandTextWithParameters)

            ' Exactly one row is required. A missing ID is reported as a lock failure.
            If dt.Rows.Count <> 1 Then
                Call cMsg.DispMsg("E0028", _strDefaultFormText, "テーブルロック", "", "", "", "")
                log.Error(cMsg.GetMsg("E0028", "テーブルロック", "", "", "", ""))
                Return False
            End If

            ' Both sides go through CNGStringDateTime, so any change to the record after it was
            ' loaded fails here with E0015.
            If Not _beforeUpdateTime.Equals(cFmt.CNGStringDateTime(CDate(dt.Rows(0)("UPDATETIME")))) Then
                'E0015 対象のデータは、他のユーザーにより変更されています。
                Call cMsg.DispMsg("E0015", _strDefaultFormText, "", "", "", "", "")
                log.Error(cMsg.GetMsg("E0015", "", "", "", "", ""))
                Return False
            End If

            Return True

        Catch ex As Exception
            Call cMsg.DispMsg("E0028", _strDefaultFormText, "請求情報のロック", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Sets DFG = 1 and the update stamp on the header of _seikyuID, using the caller's command and
    ''' transaction. It returns False when ExecSqlCommand fails or throws.
    ''' </summary>
    Public Function DelSeikyu(ByVal command As SqlClient.SqlCommand, createDate As DateTime, strTimeout As String) As Boolean

        Dim dttb As New DataTable
        Dim log = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try
            Dim sb As New StringBuilder '//SQLステートメント作成用
            '// SQLステートメント作成
            sb.Append("UPDATE T_SEIKYU SET ")
            sb.Append("DFG = " & 1) '// 削除フラグON
            sb.Append(",UPDATEID = @UPDATEID")
            sb.Append(",UPDATETIME = @UPDATETIME")
            sb.Append(" WHERE SEIKYU_ID = @SEIKYU_ID ")

            Dim dtppa = CreateParamDataTable()
            AddParamDataTable(dtppa, "@SEIKYU_ID", SqlDbType.Int, _seikyuID)
            AddParamDataTable(dtppa, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dtppa, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            ' The command text is logged in both cases, so a failed statement can be traced.
            If Not ExecSqlCommand(command, sb.ToString, dtppa, strTimeout) Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If

            log.Info(mdlCommandTextWithParameters)

        Catch ex As Exception
            log.Error(ex.StackTrace.ToString)
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Same soft delete as DelSeikyu but on T_SEIKYUM. Every detail row of the bill is flagged, not
    ''' just the first one.
    ''' </summary>
    Public Function DelSeikyum(ByVal command As SqlClient.SqlCommand, createDate As DateTime, strTimeout As String) As Boolean

        Dim dttb As New DataTable
        Dim log = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try
            Dim sb As New StringBuilder '//SQLステートメント作成用
            '// SQLステートメント作成
            sb.Append("UPDATE T_SEIKYUM SET ")
            sb.Append("DFG = " & 1) '// 削除フラグON
            sb.Append(",UPDATEID = @UPDATEID")
            sb.Append(",UPDATETIME = @UPDATETIME")
            sb.Append(" WHERE SEIKYU_ID = @SEIKYU_ID ")

            Dim dtppa = CreateParamDataTable()
            AddParamDataTable(dtppa, "@SEIKYU_ID", SqlDbType.Int, _seikyuID)
            AddParamDataTable(dtppa, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dtppa, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            If Not ExecSqlCommand(command, sb.ToString, dtppa, strTimeout) Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If

            log.Info(mdlCommandTextWithParameters)

        Catch ex As Exception
            log.Error(ex.StackTrace.ToString)
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' 契約IDから物件の家主IDと契約SEQを取得する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetOwnID(ByVal keiyakuID As Integer) As DataTable
        Dim cMsg As New CommonMsg
        Dim cFmt As New CommonFormat
        Dim log = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Dim sb As New StringBuilder '//SQLステートメント作成用
        Dim dtppa As DataTable = New DataTable '//パラメータ
        Dim dttb As DataTable = New DataTable '//戻り値用データテーブル

        Try

            dtppa = CreateParamDataTable()
            AddParamDataTable(dtppa, "@KEIYAKU_ID", SqlDbType.Int, keiyakuID)

            sb.Append("SELECT a.OWNER_ID")
            sb.Append(" ,c.KY_SEQ")
            sb.Append(" FROM T_ROOM a")
            ' The inner query takes, for each contract and room, the highest KY_SEQ. Joining it to
            ' T_ROOM then yields that room's owner.
            sb.Append("     ,(SELECT b.BUKKEN_ID, b.ROOM_ID, b.KY_SEQ ")        '//契約内の契約SEQが最も大きい契約を抽出
            sb.Append("         FROM (SELECT y.KEIYAKU_ID, MAX(y.KY_SEQ) KY_SEQ, y.BUKKEN_ID, y.ROOM_ID ")
            sb.Append("                 FROM T_KEIYAKU y GROUP BY y.KEIYAKU_ID, y.BUKKEN_ID, y.ROOM_ID) b ")
            sb.Append("        WHERE b.KEIYAKU_ID = @KEIYAKU_ID ) c")
            sb.Append(" WHERE a.BUKKEN_ID = c.BUKKEN_ID")
            sb.Append("   AND a.ROOM_ID = c.ROOM_ID")
            ' Only live rooms count, so a contract whose room is flagged deleted is reported as
            ' not found.
            sb.Append("   AND a.DFG = " & 0) '// 利用中フラグ

            dttb = GetDataTable(sb.ToString, dtppa)
            log.Info(mdlCommandTextWithParameters)
            ' Both branches return the same table. With several rows, one per room, the caller
            ' uses the first one.
            If dttb.Rows.Count = 1 Then
                '' OWNER_IDを返す
                Return dttb
            End If

        Catch ex As Exception
            ' On an error, E0028 is shown and the table returned may be empty. The validating
            ' handler then also shows its not-found message.
            Call cMsg.DispMsg("E0028", _strDefaultFormText, "家主IDの取得", "", "", "", "")
            log.Error(ex.StackTrace)
        End Try

        Return dttb

    End Function

    Private Sub BtnSeikyusakiSearch_Click(sender As Object, e As EventArgs) Handles btnSeikyusakiSearch.Click
        ' A customer search form is opened only while ShowKYSKensaku is False. This form is
        ' disabled in both cases.
        If Not ShowKYSKensaku Then

            '子フォームを宣言
            Dim myForm = New frmKYSList(Me, 0, -1, -1, False) With {
            .Owner = Me
        }
            myForm.Show()
            myForm.Activate()

        End If
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' Copies the chosen customer's ID and name from a late-bound object. The argument must expose
    ''' KYSID and KYSMei, or a runtime error follows.
    ''' </summary>
    Public Sub txtKYS_ID_Edit(ByVal KYSMst)
        Me.txtSEIKYUSAKI_ID.Text = KYSMst.KYSID
        Me.lblSEIKYUSAKI_MEI.Text = KYSMst.KYSMei

    End Sub

    Private Sub BtnKeiyakuSearch_Click(sender As Object, e As EventArgs) Handles btnKeiyakuSearch.Click
        ' A contract search form is opened only while ShowKeiyaku_kensaku is False. This form is
        ' disabled in both cases.
        If Not ShowKeiyaku_kensaku Then

            '子フォームを宣言
            Dim myForm = New frmKeiyaku_kensaku(Me, -1) With {
            .Owner = Me
        }
            myForm.Show()
            myForm.Activate()

        End If
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' Fills the contract ID, contract sequence and owner from a late-bound object that must expose
    ''' KeiyakuID, KYSEQ and OwnerID.
    ''' </summary>
    Public Sub txtKEIYAKU_ID_Edit(ByVal sKeiyakuList)
        Me.txtKEIYAKU_ID.Text = sKeiyakuList.KeiyakuID
        Me.txtKy_seq.Text = sKeiyakuList.KYSEQ
        Me.txtOWNER_ID.Text = sKeiyakuList.OwnerID

    End Sub

    ''' <summary>
    ''' Looks up the customer name for the typed ID. An unknown ID shows E0100 and cancels
    ''' validation, which keeps focus in the box. The label is set to the result either way, so it
    ''' is cleared for an unknown ID.
    ''' </summary>
    Private Sub TxtSEIKYUSAKI_ID_Validating(sender As Object, e As CancelEventArgs) Handles txtSEIKYUSAKI_ID.Validating
        If Not String.IsNullOrWhiteSpace(txtSEIKYUSAKI_ID.Text) Then
            Dim cCtl As New CommonControl
            Dim cMsg As New CommonMsg
            ' CInt requires numeric text. The boxes wired by SetEvent may restrict keystrokes, but
            ' pasted text is not checked here.
            Dim KYSMei As String = cCtl.GetKYSMei(CInt(txtSEIKYUSAKI_ID.Text), 0)
            If String.IsNullOrWhiteSpace(KYSMei) Then
                Call cMsg.DispMsg("E0100", _strDefaultFormText, txtSEIKYUSAKI_ID.Text, "契約者マスタ", "", "", "")
                e.Cancel = True
                Call Me.txtSEIKYUSAKI_ID.SelectAll()
            End If
            Me.lblSEIKYUSAKI_MEI.Text = KYSMei
        Else
            Me.lblSEIKYUSAKI_MEI.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Resolves the owner and the latest contract sequence from the typed contract ID. If nothing
    ''' is found, E0100 is shown and focus stays in the box.
    ''' </summary>
    Private Sub TxtKEIYAKU_ID_Validating(sender As Object, e As CancelEventArgs) Handles txtKEIYAKU_ID.Validating
        If Not String.IsNullOrWhiteSpace(txtKEIYAKU_ID.Text) Then
            Dim cCtl As New CommonControl
            Dim cMsg As New CommonMsg
            Dim dttb As DataTable = GetOwnID(txtKEIYAKU_ID.Text)
            If dttb.Rows.Count = 0 Then
                Call cMsg.DispMsg("E0100", _strDefaultFormText, txtKEIYAKU_ID.Text, "契約情報", "", "", "")
                e.Cancel = True
                Call Me.txtKEIYAKU_ID.SelectAll()
                Exit Sub
            End If
            Me.txtOWNER_ID.Text = dttb.Rows(0)("OWNER_ID")
            Me.txtKy_seq.Text = dttb.Rows(0)("KY_SEQ")
        Else
            ' Clearing the contract ID also clears the owner and sequence, so SetSeikyuPara stores
            ' them as empty.
            Me.txtOWNER_ID.Text = ""
            Me.txtKy_seq.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Reformats the amount with thousands separators and recalculates the tax. "12000" becomes
    ''' "12,000", "1234.6" becomes "1,235", and text that does not parse is cleared.
    ''' </summary>
    Private Sub TxtSEIKYU_GAKU_Validated(sender As Object, e As EventArgs) Handles txtSEIKYU_GAKU.Validated
        If Not String.IsNullOrWhiteSpace(txtSEIKYU_GAKU.Text) Then
            Dim seikyuGaku As Decimal
            If Decimal.TryParse(txtSEIKYU_GAKU.Text, seikyuGaku) Then
                txtSEIKYU_GAKU.Text = Format(seikyuGaku, "#,0")
            Else
                txtSEIKYU_GAKU.Text = ""
            End If
        End If

        ' Runs even when the box is empty, so TaxGakuChanged clears the tax for category 2 when no
        ' amount is entered.
        Call TaxGakuChanged()

    End Sub

    ''' <summary>
    ''' Only reformats a typed tax amount: "1000" becomes "1,000" and unparsable text is cleared. It
    ''' does not check the amount against the bill; SaveDataCheck does that.
    ''' </summary>
    Private Sub TxtTAX_GAKU_Validated(sender As Object, e As EventArgs) Handles txtTAX_GAKU.Validated
        If Not String.IsNullOrWhiteSpace(txtTAX_GAKU.Text) Then
            Dim taxGaku As Decimal
            If Decimal.TryParse(txtTAX_GAKU.Text, taxGaku) Then
                txtTAX_GAKU.Text = Format(taxGaku, "#,0")
            Else
                txtTAX_GAKU.Text = ""
            End If
        End If

    End Sub

    Private Sub CmbTaxRate_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTaxRate.SelectedIndexChanged
        ' Recalculates only after the first display, so loading a stored rate keeps the stored tax
        ' amount.
        If _flgFirstDisp = True Then
            Call TaxGakuChanged()
        End If
    End Sub

    Private Sub CmbTaxKbn_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTaxKbn.SelectedIndexChanged
        ' The enable states are set first, then the tax. ctlEnabledTaxRate may reset the rate,
        ' which fires the rate handler and recalculates once more.
        If _flgFirstDisp = True Then
            Call ctlEnabledTaxRate()
            Call ctlEnabledTaxGaku()
            Call TaxGakuChanged()
        End If
    End Sub

    ''' <summary>
    ''' Only category 2 (外税) takes a rate. Any other category resets the rate combo to its first
    ''' item and locks it.
    ''' </summary>
    Private Sub ctlEnabledTaxRate()
        If cmbTaxKbn.SelectedValue.ToString = CStr(2) Then
            cmbTaxRate.Enabled = True

        Else
            cmbTaxRate.SelectedIndex = 0
            cmbTaxRate.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Categories 2 and 3 allow a tax amount. Other categories lock the box, and TaxGakuChanged
    ''' empties it.
    ''' </summary>
    Private Sub ctlEnabledTaxGaku()
        Select Case cmbTaxKbn.SelectedValue.ToString
            Case CStr(2), CStr(3)
                txtTAX_GAKU.Enabled = True

            Case Else
                txtTAX_GAKU.Enabled = False

        End Select

    End Sub

    ''' <summary>
    ''' Only category 2 computes the tax, through CalcTax from the amount and the integer rate, and
    ''' writes it with separators. Any other category clears the tax text. An empty category value
    ''' leaves the text unchanged.
    ''' </summary>
    Private Sub TaxGakuChanged()
        If Not String.IsNullOrWhiteSpace(cmbTaxKbn.SelectedValue.ToString) Then
            If (Integer.Parse(cmbTaxKbn.SelectedValue.ToString)).Equals(2) Then
                ' Both an amount and a rate are required. If either is missing the tax is cleared,
                ' and SaveDataCheck then asks for it.
                If Not String.IsNullOrWhiteSpace(txtSEIKYU_GAKU.Text) AndAlso Not String.IsNullOrWhiteSpace(cmbTaxRate.SelectedValue.ToString) Then
                    txtTAX_GAKU.Text = Format(CalcTax(Decimal.Parse(txtSEIKYU_GAKU.Text), Integer.Parse(cmbTaxRate.SelectedValue)), "#,#0")
                Else
                    txtTAX_GAKU.Text = ""
                End If
            Else
                txtTAX_GAKU.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Snaps the chosen billing month to the first day of that month when the calendar closes. This
    ''' only happens after the first display, so stored values are left as loaded.
    ''' </summary>
    Private Sub TxtSEIKYU_MONTH_CloseUp(sender As Object, e As EventArgs) Handles txtSEIKYU_MONTH.CloseUp
        If _flgFirstDisp Then
            If Not String.IsNullOrWhiteSpace(txtSEIKYU_MONTH.Value.ToString) Then
                Dim dateBufFirst As New Date(Date.Parse(txtSEIKYU_MONTH.Value.Value).Year, Date.Parse(txtSEIKYU_MONTH.Value.Value).Month, 1)
                txtSEIKYU_MONTH.Value = dateBufFirst
            End If
        End If
    End Sub
End Class
