' Sets up and drives the room entry form. It attaches key and change handlers to the controls,
' fills the combo boxes and applies the user's permission. It then prepares the form for one of
' three modes (register, update or delete) before the execute button runs the matching database
' routine. SetIns, SetUpd and SetDel each call Init to blank the controls and then fill in the
' property and room fields; update and delete also load the room, owner history and billing grids
' in a chain that stops at the first failed load. ControlsChanged sets the shared dirty flag and
' the per-grid update flags, which SetUpd clears once loading succeeds. BtnExc_Click picks the
' confirmation message and the SQL routine from intMode, writes operation-log entries around the
' work, and closes the form only when the routine returns 0.
Imports REMS.Common
Imports REMS.CommonConst
Imports REMS.CommonDB
Imports REMS.CommonMdl
Imports REMS.frmBukkenEnt
Imports REMS.CommonStruct

Partial Public Class frmRoomEnt
    Inherits System.Windows.Forms.Form

    '外部引き渡し変数

    ''' <summary>
    ''' 全てのTextBoxに対してイベントハンドラ登録する
    ''' </summary>
    ''' <remarks>TextBoxにImeMode=Disableが設定済であること</remarks>
    Private Sub SetEvent(Controls)
        ' Only the controls directly in the passed collection are visited, so nested children get
        ' handlers only if the caller passes them in. Each TextBox gets exactly one KeyPress
        ' filter plus the change handler, and because AddHandler does not check for duplicates,
        ' calling this twice on the same controls would attach every handler twice.
        For Each item As Control In Controls
            If TypeOf item Is TextBox Then
                'キーイベントハンドラーの登録
                'ImeMode=3(Disable)の場合
                If CType(item, TextBox).ImeMode = ImeMode.Disable Then
                    ' Among IME-disabled text boxes, only those whose name contains ROOM_SIZE also
                    ' accept a decimal point, so a room size such as 25.5 can be typed there while
                    ' every other IME-disabled box takes digits only.
                    If CType(item, TextBox).Name.Contains("ROOM_SIZE") Then
                        '数字と小数点のみ入力可にするハンドラ登録
                        AddHandler CType(item, TextBox).KeyPress, AddressOf NumericDotText_KeyPress
                    Else
                        '数字のみ入力可にするハンドラ登録
                        AddHandler CType(item, TextBox).KeyPress, AddressOf NumericText_KeyPress
                    End If
                Else
                    'ImeMode=3(Disable以外の場合)
                    'デフォルトのキーイベント
                    AddHandler CType(item, TextBox).KeyPress, AddressOf TextBox_KeyPress
                End If
                '変更イベントハンドラーの登録
                AddHandler CType(item, TextBox).TextChanged, AddressOf ControlsChanged
            End If
            ' Combo boxes, grids, date pickers and radio buttons get no key filter; only their
            ' change events are routed to ControlsChanged.
            If TypeOf item Is ComboBox Then
                AddHandler CType(item, ComboBox).SelectedValueChanged, AddressOf ControlsChanged
            End If
            If TypeOf item Is DataGridView Then
                AddHandler CType(item, DataGridView).CellValueChanged, AddressOf ControlsChanged
            End If
            ' The date picker reports through three events, so one edit can call ControlsChanged
            ' several times, which does no harm because the handler only sets flags to True. A
            ' KeyDown alone, even one that changes nothing, marks the form dirty.
            If TypeOf item Is NullableDateTimePicker2 Then
                AddHandler CType(item, NullableDateTimePicker2).ValueChanged, AddressOf ControlsChanged
                AddHandler CType(item, NullableDateTimePicker2).TextChanged, AddressOf ControlsChanged
                AddHandler CType(item, NullableDateTimePicker2).KeyDown, AddressOf ControlsChanged
            End If
            If TypeOf item Is RadioButton Then
                AddHandler CType(item, RadioButton).CheckedChanged, AddressOf ControlsChanged
            End If
        Next
    End Sub

    ''' <summary>
    ''' Turns Enter into focus movement: ProcessTabKey(Not e.Shift) moves forward on Enter and
    ''' backward on Shift+Enter, and setting Handled stops the Enter from reaching the control.
    ''' </summary>
    Private Sub FrmRoomEnt_KeyDown(sender As Object, e As KeyEventArgs)
        Dim ctrlActive As Control
        Dim ctrlNm As String = ""
        'DatagridView以外でかつEnterキーが押下されたらTabキーイベント発生
        ctrlActive = Me.ActiveControl
        If ctrlActive IsNot Nothing Then
            ' The test uses the text ToString returns for the active control, so grids are
            ' recognised when that text contains DataGridView or dgv. With no active control the
            ' text stays empty and Enter is always converted.
            ctrlNm = ctrlActive.ToString
        End If
        If Not (ctrlNm.Contains("DataGridView") Or ctrlNm.Contains("dgv")) AndAlso e.KeyCode = Keys.Enter Then
            Me.ProcessTabKey(Not e.Shift)
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' Each call creates a fresh Common instance and hands the keystroke filtering to it; the
        ' numeric variants below follow the same pattern.
        Dim cmn As Common = New Common()
        cmn.TextBox_KeyPress(sender, e)
    End Sub

    '''<summary>
    ''' テキストボックスの数字のみ入力可とする
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <history>新規作成</history>
    Private Sub NumericText_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim cmn As Common = New Common()
        cmn.NumericText_KeyPress(sender, e)
    End Sub

    '''<summary>
    ''' テキストボックスの数字とハイフンのみ入力可とする
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <history>新規作成</history>
    Private Sub NumericHyphenText_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim cmn As Common = New Common()
        cmn.NumericHyphenText_KeyPress(sender, e)
    End Sub

    '''<summary>
    ''' テキストボックスの数字とドットのみ入力可とする
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <history>新規作成</history>
    Private Sub NumericDotText_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim cmn As Common = New Common()
        cmn.NumericDotText_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' 機能利用権限チェック(クリック無効、色不変)
    ''' </summary>
    ''' <remarks>クリック無効、色不変となる部品に'btn'を含めている前提</remarks>
    Private Sub SosaKengen()
        ' When isSosakengen reports that the logged-in user lacks the HEYA_ENT_02 right, every
        ' control whose name contains btn is disabled, which relies on action buttons following
        ' that naming. btnEnd is re-enabled afterwards in every case, so the form can always be
        ' closed.
        Dim cmn As Common = New Common()
        '機能利用権限チェック
        If cmn.isSosakengen(sLoginInfo.LoginUserID, "HEYA_ENT_02") = False Then
            For Each item As Control In cmn.GetAllControls(Me)
                'ボタンを使用不可にする
                If item.Name.Contains("btn") Then
                    item.Enabled = False
                End If
            Next
        End If
        '終了ボタンのみ利用可能
        btnEnd.Enabled = True
    End Sub

    ''' <summary>
    ''' Room class items come from GetRoomClass and are bound with ID as the stored value and NAME
    ''' as the shown text; the other combos are filled by SetComboBox using the numeric codes passed
    ''' in each call.
    ''' </summary>
    Private Sub SetCmb()
        '部屋種類
        Dim dt As DataTable = GetRoomClass()
        cmbRoomClass.DataSource = dt
        cmbRoomClass.ValueMember = "ID"
        cmbRoomClass.DisplayMember = "NAME"
        '間取り図
        SetComboBox.SetCmbKbn(cmbFloorPlan, False, 33, 0)
        '契約区分
        SetComboBox.SetCmbKbn(cmbKeiyakuClass, False, 19, 0)

        '月次_入金項目
        Dim lstLstKmk As List(Of Integer) = New List(Of Integer)
        ' The same list is reused: it holds only 1 for the monthly combo, is then cleared to hold
        ' only 2 for the contract combo, and finally only 3 for the renewal combo. Without the
        ' Clear calls, the later combos would also receive every earlier value.
        lstLstKmk.Add(1)
        SetComboBox.SetCmbNyukinkoumoku(cmbMaitsuki_Nyukin, True, lstLstKmk)
        '月次_税区分
        SetComboBox.SetCmbKbn(cmbMaitsuki_Zeikubun, True, 22, 0)
        '月次_消費税率
        SetComboBox.SetCmbTax(cmbMaitsuki_Zeiritsu, True)
        '月次_請求月
        SetComboBox.SetCmbKbn(cmbMaitsuki_Seikyutsuki, True, 10, 0)

        '契約時_入金項目
        lstLstKmk.Clear()
        lstLstKmk.Add(2)
        SetComboBox.SetCmbNyukinkoumoku(cmbKeiyaku_Nyukin, True, lstLstKmk)
        '契約時_税区分
        SetComboBox.SetCmbKbn(cmbKeiyaku_Zeikubun, True, 22, 0)
        '契約時_消費税率
        SetComboBox.SetCmbTax(cmbKeiyaku_Zeiritsu, True)
        '契約時_請求月
        SetComboBox.SetCmbKbn(cmbKeiyaku_Seikyutsuki, True, 10, 0)
        'キャンセル時_預り金返金区分
        SetComboBox.SetCmbKbn(cmbKeiyaku_Azukari, True, 47, 0)

        '更新時_入金項目
        lstLstKmk.Clear()
        lstLstKmk.Add(3)
        SetComboBox.SetCmbNyukinkoumoku(cmbKoshin_Nyukin, True, lstLstKmk)
        '更新時_税区分
        SetComboBox.SetCmbKbn(cmbKoshin_Zeikubun, True, 22, 0)
        '更新時_消費税率
        SetComboBox.SetCmbTax(cmbKoshin_Zeiritsu, True)
        '更新時_請求月
        SetComboBox.SetCmbKbn(cmbKoshin_Seikyutsuki, True, 10, 0)
    End Sub

    ''' <summary>
    ''' Any routed change marks the whole form dirty. A change raised by one of the three billing
    ''' grids also sets that grid's own flag.
    ''' </summary>
    Private Sub ControlsChanged(sender As Object, e As EventArgs)
        _flgDirty = True
        ' sender is late-bound, so its name is read at run time; any sender other than the three
        ' named grids only sets _flgDirty.
        Select Case sender.name.ToString
            Case "dgvMaitsuki"
                _blnUpdgvMaitsuki = True
            Case "dgvKeiyaku"
                _blnUpdgvKeiyaku = True
            Case "dgvKoshin"
                _blnUpdgvKoshin = True
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' 初期化処理
    ''' </summary>
    Private Sub Init()
        ' Blanks controls by naming convention: names with lbl or txt get empty text, names with
        ' cmb go back to their first item, and names with dgv lose their rows or child controls.
        Dim cmn As New Common
        For Each item As Control In cmn.GetAllControls(Me)
            If item.Name.Contains("lbl") Or item.Name.Contains("txt") Then
                item.Text = vbNullString
                ' This runs right after each blanking, so lblRow ends as -1 even when lblRow
                ' itself is the item being visited.
                lblRow.Text = -1
            ElseIf item.Name.Contains("cmb") Then
                ' Setting SelectedIndex to 0 needs every cmb-named control to be a ComboBox that
                ' already holds at least one item, so the combos must be filled before Init runs;
                ' an empty combo would throw here.
                CType(item, ComboBox).SelectedIndex = 0
                item.Controls.Clear()
                'dataGridView
            ElseIf item.Name.Contains("dgv") Then
                'ヘッダスタイルがカスタムの場合ヘッダも含めて全てクリア
                If TypeOf item Is CustomDataGridView Then
                    ' A CustomDataGridView has its rows removed, while other dgv-named controls
                    ' only lose their child controls.
                    CType(item, CustomDataGridView).Rows.Clear()
                Else
                    item.Controls.Clear()
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' 新規登録時の初期処理
    ''' </summary>
    ''' <returns>True(初期処理正常終了)、False(初期処理異常終了)</returns>
    Private Function SetIns() As Boolean
        Try
            '初期化
            Text = "部屋情報(登録)"
            Const STR_DEFAULT_FORM_TEXT As String = "部屋情報(登録)" 'フォームのデフォルトテキスト
            ' _strDefaultFormText keeps the mode's title, which BtnExc_Click passes to every
            ' message it shows.
            _strDefaultFormText = STR_DEFAULT_FORM_TEXT
            Init()

            txtRmInfo_BukkenNo.Text = sBukkenList.BukkenNO.ToString       '物件NO(部屋情報)
            lblRmInfo_BukkenMei.Text = sBukkenList.BukkenMei              '物件名(部屋情報)
            cmbRoomClass.Text = _frmBukkenEnt.cmbBkClassCD.Text           '物件種別(部屋情報)→種別のcd要素
            txtBukken_id.Text = _bukkenID.ToString                        '物件id(隠し)
            txtRoom_id.Text = String.Empty                                'Room_ID(隠し)
            '所有関連クラス
            Dim intOwnClass As Integer
            ' GetOwnClassCd returns a pair: Item1 tells whether the lookup succeeded and Item2 is
            ' the ownership class code. Only a successful lookup with code 1 copies the owner from
            ' the property.
            Dim tplGetData = GetOwnClassCd()
            intOwnClass = tplGetData.Item2
            '所有者が紐づく物件であれば
            If tplGetData.Item1 AndAlso intOwnClass.Equals(1) Then
                Dim dtOwnerBukkenInfo As DataTable = GetBukkenOwn()
                ' The owner fields are filled only when the property has exactly one owner row;
                ' zero or several rows leave them blank.
                If dtOwnerBukkenInfo.Rows.Count = 1 Then
                    Dim r As DataRow = dtOwnerBukkenInfo.Rows(0)
                    'オーナー変更有効開始日の設定値(dateNull対応)対応
                    txtKASHINUSHI_ID.Text = r.Item("KASHINUSHI_ID").ToString      '貸主ID
                    lblKASHINUSHI_MEI.Text = r.Item("KASHINUSHI_MEI").ToString    '貸主名
                    txtOWNER_ID.Text = r.Item("OWNER_ID").ToString         'オーナーID
                    lblOWNER_MEI.Text = r.Item("OWNER_MEI").ToString         'オーナー名
                    'オーナー変更有効開始日
                    Dim h = txtOWN_START_DATE.Handle
                    txtOWN_START_DATE.Text = r.Item("OWN_START_DATE").ToString
                End If
            End If

            'ボタン無効化
            txtBukken_id.Enabled = False                                  '物件id
            txtRoom_id.Enabled = False                                    '部屋id
            ' A new room has no owner history or deposit rules yet, so the owner update button,
            ' the deposit work buttons and both lists start disabled.
            btnUpdRoomOwn.Enabled = False                                 '所有者情報更新ボタン
            pnlButtonSokin.Enabled = False                                '作業ボタン(敷金の情報)
            dgvRoomOwnList.Enabled = False                                '所有者経緯一覧
            dgvSokinRoleList.Enabled = False                              '敷金精算ルール一覧

            'tab
            tabMain.SelectedTab = tabBase                     'main tab 基本情報タブ 初期表示
            tabDetail.SelectedTab = tabMadori                 '基本情報 間取図タブ 初期表示

            '初期フォーカス
            txtROOM_NO.Focus()

            Return True
        Catch ex As Exception
            ' Any exception is shown to the user, its stack trace is logged under a logger named
            ' after this method, and False is returned so the caller can treat setup as failed.
            MessageBox.Show(ex.Message)
            Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 更新時の初期処理
    ''' </summary>
    ''' <returns>True(初期処理正常終了)、False(初期処理異常終了)</returns>
    Private Function SetUpd() As Boolean
        Try
            '初期化
            Text = "部屋情報(更新)"
            Const STR_DEFAULT_FORM_TEXT As String = "部屋情報(更新)" 'フォームのデフォルトテキスト
            _strDefaultFormText = STR_DEFAULT_FORM_TEXT
            Init()
            txtRmInfo_BukkenNo.Text = sBukkenList.BukkenNO.ToString       '物件NO(部屋情報)
            lblRmInfo_BukkenMei.Text = sBukkenList.BukkenMei              '物件名(部屋情報)
            txtBukken_id.Text = _bukkenID.ToString                        '物件id(隠し項目)
            txtRoom_id.Text = _roomID.ToString                            '部屋id(隠し項目)
            txtBukken_id.Enabled = False                                  '物件id
            txtRoom_id.Enabled = False                                    '部屋id
            '表示・収集DB処理関数
            Dim blnGetData As Boolean = GetRoom()                         '表示・収集 ⇛ room tab RoomEntry basedata:部屋情報
            If blnGetData Then blnGetData = GetRoomOwn()                  '部屋 ⇛ roomOwn tab ownereditListLate:所有者経緯一覧
            If blnGetData Then blnGetData = GetRoomSeikyu_Maitsuki()      '請求設定_月次 ⇛ seikyuTab subTabMaitsuki:月次
            If blnGetData Then blnGetData = GetRoomSeikyu_Keiyaku()       '請求設定_契約 ⇛ seikyuTab subTabKeiyaku:契約時
            If blnGetData Then blnGetData = GetRoomSeikyu_Koshin()        '請求設定_更新 ⇛ seikyuTab subTabKoshin:更新時
            If blnGetData Then blnGetData = GetSokinRole()                '請求設定_敷金 ⇛ SeikyuTab subTabSokin:敷金
            If blnGetData Then
                ' The ownership class is fetched last; a failed lookup counts as a load failure,
                ' and the code is kept in _intOwnClassCd for the checks below.
                Dim tpl = GetOwnClassCd()
                blnGetData = tpl.Item1
                _intOwnClassCd = tpl.Item2
            End If
            'データ更新判断
            If blnGetData Then
                ' Filling the controls can raise ControlsChanged, so the dirty and per-grid flags
                ' are cleared only after every load has succeeded, leaving them to reflect later
                ' user edits alone.
                _flgDirty = False
                _blnUpdgvMaitsuki = False
                _blnUpdgvKeiyaku = False
                _blnUpdgvKoshin = False
            Else
                ' On any failed load the execute button is disabled and False is returned, before
                ' the tabs and focus are set.
                btnExc.Enabled = False
                Return False
            End If
            '所有者紐づき物件フラグを判定
            If _intOwnClassCd.Equals(1) Then
                txtKASHINUSHI_ID.Enabled = False                              '貸主ID
                txtOWNER_ID.Enabled = False                                   'オーナーID
                txtOWN_START_DATE.Enabled = False                             '経緯_有効開始日時
                txtOWN_END_DATE.Enabled = False
                btnUpdRoomOwn.Enabled = False                                 '経緯更新ボタン
                btnOwnerSearch.Enabled = False                                'オーナーサーチボタン
                btnOwnerSearch_K.Enabled = False
            Else
                '業務期間と清算ルールの有効期限をチェックする。
                If IsExistGyomuKikanToSokinRule() Then
                    LabelOWN_END_DATE.Enabled = True
                    txtOWN_END_DATE.Enabled = True
                    _isEntryEndDate = True
                End If
            End If

            'tab
            tabMain.SelectedTab = tabBase                     'main tab 基本情報タブ 初期表示
            tabDetail.SelectedTab = tabMadori                 '基本情報 間取図タブ 初期表示

            '初期フォーカス
            txtROOM_NO.Focus()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 削除時の初期処理
    ''' </summary>
    ''' <returns>True(初期処理正常終了)、False(初期処理異常終了)</returns>
    Private Function SetDel() As Boolean
        Dim blnGetData As Boolean
        Try
            '初期化
            Text = "部屋情報(削除)"
            Const STR_DEFAULT_FORM_TEXT As String = "部屋情報(削除)" 'フォームのデフォルトテキスト
            _strDefaultFormText = STR_DEFAULT_FORM_TEXT
            Init()
            txtRmInfo_BukkenNo.Text = sBukkenList.BukkenNO.ToString       '物件NO(部屋情報)
            lblRmInfo_BukkenMei.Text = sBukkenList.BukkenMei              '物件名(部屋情報)
            txtBukken_id.Text = _bukkenID.ToString                        '物件id(隠し項目)
            txtRoom_id.Text = _roomID.ToString                            '部屋id(隠し項目)

            '表示・収集DB処理関数
            blnGetData = GetRoom()                                        '表示・収集 ⇛ room tab RoomEntrybase
            If blnGetData Then blnGetData = GetRoomOwn()                  '部屋 ⇛ roomOwn tab ownereditListLate:所有者経緯一覧
            If blnGetData Then blnGetData = GetRoomSeikyu_Maitsuki()      '請求設定_月次 ⇛ seikyuTab subTabMaitsuki:月次
            If blnGetData Then blnGetData = GetRoomSeikyu_Keiyaku()       '請求設定_契約 ⇛ seikyuTab subTabKeiyaku:契約時
            If blnGetData Then blnGetData = GetRoomSeikyu_Koshin()        '請求設定_更新 ⇛ seikyuTab subTabKoshin:更新時
            ' The deposit rules load only after all earlier loads succeed. The billing tab is
            ' shown and the rule grid's selection cleared before the view returns to the basic tab
            ' further down.
            If blnGetData Then
                blnGetData = GetSokinRole()
                tabMain.SelectedTab = tabSeikyu                       'main tab 請求設定タブ表示　敷金情報
                dgvSokinRoleList.ClearSelection()
            End If

            'データ閲覧専用
            Dim cmn As Common = New Common()
            ' Every control is disabled except those whose name contains tab, so the tabs stay
            ' switchable, or btnEnd. This also disables btnExc, which is re-enabled below only
            ' when all loads succeeded.
            For Each item As Control In cmn.GetAllControls(Me)
                If Not item.Name.Contains("tab") Then
                    If Not item.Name.Contains("btnEnd") Then
                        item.Enabled = False
                    End If
                End If
            Next
            ' On a failed load the form stays read-only, with only tab and btnEnd controls usable,
            ' and False is returned.
            If Not blnGetData Then
                Return False
            End If

            btnExc.Enabled = blnGetData                                   '実行ボタン有効化
            tabMain.SelectedTab = tabBase                     'main tab 基本情報タブ 初期表示
            tabDetail.SelectedTab = tabMadori                 '基本情報 間取図タブ 初期表示

            '初期フォーカス
            btnExc.Focus()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 実行ボタンのクリック処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BtnExc_Click(sender As Object, e As EventArgs) Handles btnExc.Click
        Dim cMsgExeQuestion As CommonMsg = New CommonMsg()
        CreateCustomLog(_log4netLogName)
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            dgvMaitsuki.ClearSelection()
            dgvKeiyaku.ClearSelection()
            dgvKoshin.ClearSelection()

            Dim brtAnswer As DialogResult '実行確認メッセージの応答
            Dim intRes As Integer

            ' intMode picks the confirmation: 1 asks Q0001, 2 asks Q0003 and 3 asks Q0002,
            ' matching insert, update and delete below. Any other mode shows E0028 and returns
            ' before anything is written.
            Select Case intMode
                Case 1
                    brtAnswer = cMsgExeQuestion.DispMsg("Q0001", _strDefaultFormText, "", "", "", "", "")
                Case 2
                    brtAnswer = cMsgExeQuestion.DispMsg("Q0003", _strDefaultFormText, "", "", "", "", "")
                Case 3
                    brtAnswer = cMsgExeQuestion.DispMsg("Q0002", _strDefaultFormText, "", "", "", "", "")
                Case Else
                    cMsgExeQuestion.DispMsg("E0028", _strDefaultFormText, "処理モードが不正なため実行確認メッセージの表示", "", "", "", "")
                    Exit Sub
            End Select
            ' Only an explicit No cancels; any other dialog result goes on to SaveDataCheck, and a
            ' failed check also stops here.
            If brtAnswer = DialogResult.No Then Exit Sub
            '入力チェック
            If Not SaveDataCheck() Then Exit Sub

            ' The start entry of the operation log must be written before the database routine
            ' runs; if writing it fails, E0001 is shown and nothing is saved.
            If FuncOperationLog(CreateOperationLog(OPELOG_STARTEND_KBN.START, _strDefaultFormText, btnExc.Text & "処理開始")) = False Then
                '操作ログの出力に失敗した場合
                Call cMsgExeQuestion.DispMsg("E0001", _strDefaultFormText, "操作ログ", "", "", "", "")
                Exit Sub
            End If

            Select Case intMode
                Case 1
                    intRes = InsertSQL()
                Case 2
                    intRes = UpdateSQL()
                Case 3
                    intRes = DeleteSQL()
            End Select
            ' A result of 0 counts as success and 9 as failure. Success shows I0100 for update and
            ' delete but no message for insert, while failure shows E0028 and writes an
            ' abnormal-end log entry.
            Select Case intRes
                Case 0
                    Select Case intMode
                        Case 1

                        Case 2
                            cMsgExeQuestion.DispMsg("I0100", _strDefaultFormText, "部屋の更新", "部屋番号：" & txtROOM_NO.Text, "", "", "")

                        Case 3
                            cMsgExeQuestion.DispMsg("I0100", _strDefaultFormText, "部屋の削除", "部屋番号：" & txtROOM_NO.Text, "", "", "")

                    End Select
                Case 9
                    cMsgExeQuestion.DispMsg("E0028", _strDefaultFormText, _strDefaultFormText, "", "", "", "")
                    If Not FuncOperationLog(CreateOperationLog(OPELOG_STARTEND_KBN.END, _strDefaultFormText, "異常終了：" & btnExc.Text & "処理")) Then
                        cMsgExeQuestion.DispMsg("E0001", _strDefaultFormText, "操作ログ", "", "", "", "")
                        Exit Sub
                    End If
            End Select

            ' The completion entry is written for every result except a 9 whose abnormal-end log
            ' entry failed, which has already returned.
            If Not FuncOperationLog(CreateOperationLog(OPELOG_STARTEND_KBN.START, _strDefaultFormText, btnExc.Text & "処理終了")) Then
                cMsgExeQuestion.DispMsg("E0001", _strDefaultFormText, "操作ログ", "", "", "", "")
                Exit Sub
            End If
            ' Only a result of 0 closes the form through BtnEnd_Click; any other result leaves the
            ' form open with the entered data.
            If intRes = 0 Then
                BtnEnd_Click(sender, e)
            End If
        Catch ex As Exception
            ' Exceptions from any step, including the SQL routines, are shown and their stack
            ' trace is logged, and the form stays open.
            MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace)
        End Try
    End Sub

End Class
