' Sets up the form's input handling, prepares the screen for insert, update or delete mode, fills
' fields from the IDs passed in by the calling screen, and validates and runs the save. SetIns,
' SetUpd and SetDel each clear the screen with Init before loading data. Edits afterwards set the
' shared _flgDirty flag through ControlsChanged. BtnExc_Click confirms the action based on
' intMode, runs SaveDataCheck, and writes operation-log entries before and after InsertSQL,
' UpdateSQL or DeleteSQL. On success it closes through BtnEnd_Click and notifies the calling form
' held in _frm. Exceptions are shown in a message box and their stack traces are logged through
' log4net.
Imports log4net

Partial Public Class frmYanushiKozyoEnt
    Inherits Form

    ''' <summary>
    ''' Walks only the items of the collection it is given, casting each one to Control. Each call
    ''' adds handlers without removing earlier ones, so running it twice on the same collection
    ''' attaches every handler twice.
    ''' </summary>
    Private Sub SetEvent(Controls As Object)
        'コントロールに対するイベント処理
        For Each ctrl As Control In Controls

            'テキストボックスが変更されたらフラグをtrue
            If TypeOf ctrl Is TextBox Then
                ' ImeMode.Disable is the marker that routes a text box to the numeric-only key
                ' filter; every other text box gets the alphanumeric filter.
                If CType(ctrl, TextBox).ImeMode = ImeMode.Disable Then
                    AddHandler CType(ctrl, TextBox).KeyPress, AddressOf NumericText_KeyPress
                Else
                    AddHandler CType(ctrl, TextBox).KeyPress, AddressOf TextBox_KeyPress
                End If

                AddHandler CType(ctrl, TextBox).TextChanged, AddressOf ControlsChanged
            End If
            'コンボボックスが変更されたらフラグをtrue
            If TypeOf ctrl Is ComboBox Then
                AddHandler CType(ctrl, ComboBox).SelectedValueChanged, AddressOf ControlsChanged
            End If
            'NullableDateTimePickerが変更されたらフラグをtrue
            If TypeOf ctrl Is NullableDateTimePicker2 Then
                ' The picker reports changes through ValueChanged, TextChanged and KeyDown, so
                ' pressing any key in it marks the screen dirty even if the value stays the same.
                AddHandler CType(ctrl, NullableDateTimePicker2).ValueChanged, AddressOf ControlsChanged
                AddHandler CType(ctrl, NullableDateTimePicker2).TextChanged, AddressOf ControlsChanged
                AddHandler CType(ctrl, NullableDateTimePicker2).KeyDown, AddressOf ControlsChanged
            End If
            'ボタンは個別ではなく一括でフラグを立てる
            If TypeOf ctrl Is Button AndAlso ctrl.Name.Contains("btnBunEnd") Then
                ' Only buttons whose name contains "btnBunEnd" mark the screen dirty when clicked;
                ' other buttons never do.
                AddHandler CType(ctrl, Button).Click, AddressOf ControlsChanged
            End If
            'チェックボックスが変更されたらフラグをtrue
            If TypeOf (ctrl) Is CheckBox Then
                AddHandler CType(ctrl, CheckBox).CheckedChanged, AddressOf ControlsChanged
            End If
        Next ctrl
    End Sub
    ''' <summary>
    ''' FrmKeiyakushaSeikyEnt_KeyDown
    ''' </summary>
    ''' <remarks>エンターキーでタブ遷移する(DGVのエンターキーは標準動作)</remarks>
    Private Sub FrmKeiyakushaSeikyEnt_KeyDown(sender As Object, e As KeyEventArgs)
        ' Enter becomes focus navigation unless the active control's ToString contains
        ' "DataGridView" or "dgv", so grids keep their own Enter handling.
        Dim ctl As Control = ActiveControl
        Dim buf As String = ""

        ' With no active control, buf stays empty, neither text matches, and Enter still moves
        ' focus.
        If ctl IsNot Nothing Then
            buf = ctl.ToString
        End If

        If Not (buf.Contains("DataGridView") Or buf.Contains("dgv")) Then
            If e.KeyCode = Keys.Enter Then
                ' Not e.Shift makes Shift+Enter move backward. Setting e.Handled stops the Enter
                ' key from reaching the control.
                ProcessTabKey(Not e.Shift)
                e.Handled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' TextBox_KeyPress 英数字記号のみ入力可
    ''' </summary>
    Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' Creates a new Common for each key press and hands the event to its method of the same
        ' name.
        With New Common
            .TextBox_KeyPress(sender, e)
        End With
    End Sub
    ''' <summary>
    ''' NumericText_KeyPress 数値のみ入力可
    ''' </summary>
    Private Sub NumericText_KeyPress(sender As Object, e As KeyPressEventArgs)
        With New Common
            .NumericText_KeyPress(sender, e)
        End With
    End Sub
    ''' <summary>
    ''' NumericHyphenText_KeyPress
    ''' </summary>
    Private Sub NumericHyphenText_KeyPress(sender As Object, e As KeyPressEventArgs)
        With New Common
            .NumericHyphenText_KeyPress(sender, e)
        End With
    End Sub
    ''' <summary>
    ''' SosaKengen 操作権限チェック
    ''' </summary>
    Private Sub SosaKengen()
        With New Common
            '操作権限チェック（更新権限がない場合、実行ボタン使用不可とする）
            If Not .isSosakengen(sLoginInfo.LoginUserID, "YANUSHI_KOZYO_ENT_02") Then
                Dim Ctrls As Control() = .GetAllControls(Me)
                For Each cls As Control In Ctrls
                    'ボタンをロック
                    If cls.Name.Contains("btn") Then cls.Enabled = False
                Next
            End If
            '終了ボタンは有効
            btnEnd.Enabled = True
        End With
    End Sub
    ''' <summary>
    ''' SetCmb コンボボックスへのセット
    ''' </summary>
    Private Sub SetCmb()

        'コンボボックスへの値セット
        Dim na As New List(Of Integer)
        na.Add(9)

        ' The list holding 9 is passed together with cmbKoujo and True to fill the deduction item
        ' combo.
        Common.SetComboBox.SetCmbNyukinkoumoku(cmbKoujo, True, na)

        'kb_税区分コンボボックス
        Common.SetComboBox.SetCmbKbn(cmbTaxKbn, False, 22, 0)

        'kb_歳出入科目マスタから税率絞込
        Common.SetComboBox.SetCmbTax(cmbTaxRate, True)
    End Sub
    ''' <summary>
    ''' ControlsChanged
    ''' </summary>
    ''' <remarks>Dirtyフラグを立てる</remarks>
    Private Sub ControlsChanged(sender As Object, e As EventArgs)
        ' SaveDataCheck refuses insert and update while this flag is False. SetUpd clears it after
        ' loading, because filling the controls raises these same events.
        _flgDirty = True
    End Sub
    ''' <summary>
    ''' Clears controls by name: names containing "lbl" or "txt" lose their text, "lst" loses its
    ''' child controls, "chk" is unchecked and "cmb" moves to its first item. Branch order matters,
    ''' so a name containing both "txt" and "cmb" is only treated as text. Any "chk" or "cmb"
    ''' control that is not a CheckBox or ComboBox throws on the cast. An empty combo box throws on
    ''' SelectedIndex = 0. Clearing can fire the change handlers and set _flgDirty.
    ''' </summary>
    Private Sub Init()
        With New Common
            'コントロールをクリア
            Dim Ctrls As Control() = .GetAllControls(Me)
            For Each ctrl As Control In Ctrls
                If ctrl.Name.Contains("lbl") Or ctrl.Name.Contains("txt") Then
                    ctrl.Text = Nothing
                ElseIf ctrl.Name.Contains("lst") Then
                    ctrl.Controls.Clear()
                ElseIf ctrl.Name.Contains("chk") Then
                    CType(ctrl, CheckBox).Checked = False
                ElseIf ctrl.Name.Contains("cmb") Then
                    CType(ctrl, ComboBox).SelectedIndex = 0
                    ctrl.Controls.Clear()
                End If
            Next
        End With

    End Sub
    ''' <summary>
    ''' Insert mode: sets the title and _strDefaultFormText, which every message uses. It defaults
    ''' the deduction date to today at midnight by formatting and re-parsing the date. It locks tax,
    ''' room and split inputs until other handlers enable them. Returns False after showing and
    ''' logging any exception.
    ''' </summary>
    Private Function SetIns() As Boolean
        Try
            Me.Text = "家主控除(登録)"
            _strDefaultFormText = "家主控除(登録)"

            Init()

            With New CommonControl
                lblSOKIN_END_FLG_MEI.Text = .GetKbnMei(40, 0)
            End With

            '小項目入力欄のデフォルト値
            txtKOUJO_DATE.Value = CDate(Date.Now.ToString("yyyy/MM/dd"))

            cmbTaxRate.Enabled = False
            txtTAX_GAKU.Enabled = False
            txtROOM_NO.Enabled = False



            '分割初期設定は非アクティブ
            chkBUNKATSU_FLG.Enabled = False
            txtBUNKATSU_GAKU.Enabled = False
            txtBUNKATSU_NUM.Enabled = False


            'OwnerListの場合はロック 参照戻り時は非アクティブ
            btnLst.Enabled = False
            lstRoom.Enabled = False

            ' Must run after Init, which would otherwise erase what it fills. It may re-enable
            ' room inputs, which the "frmSokinShuturyoku" branch below locks again.
            SetTransfer()

            '前回の物件番号を保持する
            _beforeBukkenNo = txtBUKKEN_NO.Text

            ' When opened from the remittance output screen, the owner, property and room inputs
            ' and the property search button are locked, so only the deduction details can be
            ' edited.
            If _frm.Name = "frmSokinShuturyoku" Then
                '送金出力のとき
                txtKOUJOSAKI_ID.Enabled = False '入力不可で初期表示
                txtBUKKEN_NO.Enabled = False '入力不可で初期表示
                btnBukken_Search.Enabled = False '検索ボタン使用不可
                txtROOM_NO.Enabled = False
                btnLst.Enabled = False
                lstRoom.Enabled = False

            End If
            txtKOUJOSAKI_ID.Focus()

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Update mode: loads the record through GetOwnKoujo, sets which tax inputs are editable from
    ''' the loaded tax kind, and builds the room list but keeps it hidden.
    ''' </summary>
    Private Function SetUpd(Optional newSeikyuID As Integer = -1) As Boolean
        Try
            Me.Text = "家主控除(更新)"
            _strDefaultFormText = "家主控除(更新)"

            Init()
            lblKOUJO_ID.Text = _koujoID.ToString
            Dim ret As Boolean = GetOwnKoujo()
            '税区分が外税ならば
            Select Case cmbTaxKbn.SelectedValue.ToString
                ' Select Case compares the string SelectedValue with integer cases, so "2" matches
                ' Case 2. Kind 2 unlocks both rate and tax amount, kind 3 unlocks only the amount,
                ' and any other kind locks both. A Nothing SelectedValue throws and ends in the
                ' Catch.
                Case 2 ' 外税
                    cmbTaxRate.Enabled = True
                    txtTAX_GAKU.Enabled = True

                Case 3 ' 非課税
                    cmbTaxRate.Enabled = False
                    txtTAX_GAKU.Enabled = True


                Case Else ' 内税・消費税対象外
                    cmbTaxRate.Enabled = False
                    txtTAX_GAKU.Enabled = False

            End Select

            CreateRoomList()
            lstRoom.Visible = False

            '更新画面用にもっていた変更フラグを解除する
            If ret = True Then
                ' Loading the record raised change events, so the flag is cleared here. Otherwise
                ' Execute would accept the record without any user edit. If loading failed, the
                ' method returns False before recording _beforeBukkenNo or moving focus.
                _flgDirty = False
            Else
                Return False
            End If

            '前回の物件番号を保持する
            _beforeBukkenNo = txtBUKKEN_NO.Text
            '控除先IDにフォーカス
            txtKOUJOSAKI_ID.Focus()
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Delete mode: loads the record, then disables every control except those whose name contains
    ''' "btnExc" or "btnEnd". The disabling runs before the load result is checked, so the screen
    ''' stays locked even when loading fails.
    ''' </summary>
    Private Function SetDel() As Boolean      '呼び出し元から受け取った値を元に起動時表示
        Try
            Me.Text = "家主控除(削除)"
            _strDefaultFormText = "家主控除(削除)"
            Init()
            lblKOUJO_ID.Text = _koujoID.ToString
            Dim ret As Boolean = GetOwnKoujo()
            With New Common
                'コントロールを使用不可に
                Dim Ctrls As Control() = .GetAllControls(Me)
                For Each ctrl As Control In Ctrls
                    If Not ctrl.Name.Contains("btnExc") AndAlso Not ctrl.Name.Contains("btnEnd") Then
                        ctrl.Enabled = False
                    End If
                Next
            End With
            If ret = False Then Return False

            'ボタンにフォーカス
            btnExc.Focus()

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function
    ''' <summary>
    '''画面項目へ値をセットする
    ''' </summary>
    Private Sub SetTransfer()
        ' Fills the owner, property and room fields from _koujosakiID, _bukkenID and _roomID. It
        ' has no Try block, so a non-numeric owner ID or a failed query throws to the caller's
        ' Catch, such as the one in SetIns.
        Dim log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim msg As New CommonMsg()
        'gs_家主ID
        If Not String.IsNullOrWhiteSpace(_koujosakiID) Then
            With New CommonControl
                Dim retOwnerMei As String
                retOwnerMei = .GetOwnerMei(CInt(_koujosakiID), 0)

                '取得できたフォームの項目に表示する
                If String.IsNullOrWhiteSpace(retOwnerMei) Then
                    ' If no owner name is found, the message is shown and the ID is not written
                    ' into txtKOUJOSAKI_ID.
                    msg.DispMsg("E0100", _strDefaultFormText, _koujosakiID, "家主マスタ")
                Else
                    txtKOUJOSAKI_ID.Text = _koujosakiID
                    lblKOUJOSAKI_MEI.Text = retOwnerMei
                End If
            End With
        End If


        '物件番号
        If Not String.IsNullOrWhiteSpace(_bukkenID) Then
            ' Parameterised lookup of the property number and name, limited to rows with DFG = 0.
            Dim sbSql As New System.Text.StringBuilder
            Dim Dtb As DataTable
            sbSql.Append("SELECT BUKKEN_NO, BUKKEN_MEI ")
            sbSql.Append(" FROM T_BUKKEN")
            sbSql.Append(" WHERE BUKKEN_ID = @BUKKEN_ID ")
            sbSql.Append(" AND DFG = 0")
            Dtb = CommonMdl.CreateParamDataTable
            CommonMdl.AddParamDataTable(Dtb, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            Dim dt As DataTable = CommonMdl.GetDataTable(sbSql.ToString, Dtb)

            ' At DEBUG log level, writes out the last command text with its parameters.
            If csLog4NetLvl.Equals("DEBUG") Then
                log.Info(mdlCommandTextWithParameters)
            End If

            ' If the property is not found, its fields are cleared and the method exits, so the
            ' room lookup below never runs.
            If dt.Rows.Count = 0 Then
                msg.DispMsg("E0100", _strDefaultFormText, _bukkenID, "物件情報")
                '参照で取得された物件の値を画面上からクリア
                txtBUKKEN_ID.Text = ""
                lblBUKKEN_MEI.Text = ""
                txtROOM_NO.Text = ""
                txtROOM_NO.Enabled = False
                txtROOM_ID.Text = ""
                '物件番号にフォーカスを移す
                txtBUKKEN_NO.Focus()
                Exit Sub
            End If

            ' Only the first matching row is used.
            txtBUKKEN_NO.Text = dt.Rows(0)("BUKKEN_NO")
            lblBUKKEN_MEI.Text = dt.Rows(0)("BUKKEN_MEI")
            txtBUKKEN_ID.Text = _bukkenID

            ' IIf evaluates both branches, and a blank room ID becomes 0, which skips the room
            ' lookup. Otherwise the string is compared numerically, so "15" <> 0 is True. A
            ' non-numeric room ID throws here.
            If IIf(String.IsNullOrWhiteSpace(_roomID), 0, _roomID) <> 0 Then
                sbSql.Clear()
                sbSql.Append("SELECT ROOM_NO ")
                sbSql.Append(" FROM T_ROOM")
                sbSql.Append(" WHERE BUKKEN_ID = @BUKKEN_ID ")
                sbSql.Append(" AND ROOM_ID = @ROOM_ID ")
                sbSql.Append(" AND DFG = 0")
                Dtb = CommonMdl.CreateParamDataTable
                CommonMdl.AddParamDataTable(Dtb, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
                CommonMdl.AddParamDataTable(Dtb, "@ROOM_ID", SqlDbType.Int, _roomID)
                dt = CommonMdl.GetDataTable(sbSql.ToString, Dtb)

                If csLog4NetLvl.Equals("DEBUG") Then
                    log.Info(mdlCommandTextWithParameters)
                End If

                ' If the room is not found for that property, the room fields are cleared and the
                ' method exits before the building-class check.
                If dt.Rows.Count = 0 Then
                    msg.DispMsg("E0100", _strDefaultFormText, "部屋番号", "部屋情報")
                    '参照で取得された部屋番号の値を画面上からクリア
                    txtROOM_NO.Text = ""
                    txtROOM_NO.Enabled = False
                    txtROOM_ID.Text = ""
                    '部屋番号にフォーカスを移す
                    txtROOM_NO.Focus()
                    Exit Sub
                End If

                txtROOM_NO.Text = dt.Rows(0)("ROOM_NO")
                txtROOM_ID.Text = _roomID

                '部屋フラグ付き一棟建物なら 部屋番号はDisabled
                dt = getBukkenninfo()
                ' Reads OWN_CLASS_CD from the first row of getBukkenninfo. A value of 1 clears the
                ' room and locks the room inputs; any other value unlocks them. This check only
                ' runs when a room ID was passed in; without one, the room inputs keep the state
                ' SetIns gave them.
                If Integer.Parse(dt.Rows(0)("OWN_CLASS_CD")).Equals(1) Then
                    'ロック
                    txtROOM_ID.Text = String.Empty
                    txtROOM_NO.Text = String.Empty
                    btnLst.Enabled = False
                    lstRoom.Enabled = False
                    txtROOM_NO.Enabled = False
                Else
                    btnLst.Enabled = True
                    lstRoom.Enabled = True
                    txtROOM_NO.Enabled = True
                End If

            End If

        End If

    End Sub
    ''' <summary>
    ''' BtnExc_Click 登録・更新・削除の実行処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnExc_Click(sender As Object, e As EventArgs) Handles btnExc.Click
        Dim msg As New CommonMsg()
        CommonMdl.CreateCustomLog(_log4netLogName)
        Dim returnCode As Integer
        Dim retQ As DialogResult
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            ' Picks the confirmation message by mode: 1 insert, 2 update, 3 delete. Any other mode
            ' shows E0028 and stops before anything is written.
            Select Case intMode
                Case 1 '登録
                    retQ = msg.DispMsg("Q0001", _strDefaultFormText)
                Case 2 '更新
                    retQ = msg.DispMsg("Q0003", _strDefaultFormText)
                Case 3 '削除
                    retQ = msg.DispMsg("Q0002", _strDefaultFormText)
                Case Else
                    msg.DispMsg("E0028", _strDefaultFormText, "処理モードが不正なため実行確認メッセージの表示")
                    Exit Sub
            End Select

            ' Only an explicit No cancels; any other dialog result continues.
            If retQ = DialogResult.No Then Exit Sub

            'データチェックOK⇒ 処理実行⇒Cancelなら入力画面に戻る
            If SaveDataCheck() = False Then Exit Sub

            '操作ログ出力処理(処理開始)
            If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, btnExc.Text & "処理開始")) = False Then
                ' If the start entry cannot be logged, the method stops before any database write.
                msg.DispMsg("E0001", _strDefaultFormText, "操作ログ")
                Exit Sub
            End If

            '処理モードごとに分岐
            Select Case intMode
                ' Only modes 1 to 3 reach this point, because the first Select exits on any other
                ' mode.
                Case 1
                    returnCode = InsertSQL()
                Case 2
                    returnCode = UpdateSQL()
                Case 3
                    returnCode = DeleteSQL()
            End Select

            '処理結果メッセージ出力処理
            '返り値 0：正常終了、9:エラー
            Select Case returnCode
                ' On success, update and delete show a completion message with the deduction ID;
                ' insert shows none here.
                Case 0
                    Select Case intMode
                        Case 1
                        Case 2
                            msg.DispMsg("I0101", _strDefaultFormText, "家主控除更新", "控除ID：" & _koujoID)
                        Case 3
                            msg.DispMsg("I0101", _strDefaultFormText, "家主控除削除", "控除ID：" & _koujoID)
                    End Select

                ' Return code 9 shows the error and logs an abnormal end. If that log write fails,
                ' the method exits without logging the normal end or closing.
                Case 9
                    msg.DispMsg("E0028", _strDefaultFormText, _strDefaultFormText)
                    '操作ログ出力処理(異常終了)
                    If Not FuncOperationLog(CreateOperationLog(2, _strDefaultFormText, "異常終了：" & btnExc.Text & "処理")) Then
                        msg.DispMsg("E0001", _strDefaultFormText, "操作ログ")
                        Exit Sub
                    End If

            End Select

            '操作ログ出力処理(処理終了)
            If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, btnExc.Text & "処理終了")) = False Then
                ' A return code other than 0 or 9 shows no message but still logs the end and
                ' closes the form.
                msg.DispMsg("E0001", _strDefaultFormText, "操作ログ")
                Exit Sub
            End If

            'フォーム「家主控除一覧 : frmYanushiKozyoList」から起動された時の処理
            'ここでリストを更新し、リストを再表示する
            If returnCode <> 9 Then 'ERR_OTHER=9
                ' Closes the form first, then tells the calling screen to refresh. The list screen
                ' gets ExcYanushiKozyoEnt_Validated, and the remittance screen gets its
                ' selection-changed handler.
                BtnEnd_Click(sender, e)

                If _frm.Name = "frmYanushiKozyoList" Then
                    'リスト一覧デリゲート実行（選択一覧更新）
                    _frmYanushiKozyoList.ExcYanushiKozyoEnt_Validated(sender, e)
                ElseIf _frm.Name = "frmSokinShuturyoku" Then
                    _frmSokinShuturyoku_New.dgvKeiyakuSokin_SelectionChanged(sender, e)
                End If

            End If

        Catch ex As Exception
            ' An exception skips the end log and leaves the form open.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
        End Try

    End Sub
    ''' <summary>
    ''' Checks the input in a fixed order; the first failure shows a message, focuses the field and
    ''' returns False. Insert and update check the dirty flag, required fields, split rules, tax
    ''' rules, the account sequence and, for insert only, whether data was already sent. Update and
    ''' delete then check the remittance status. Delete therefore skips every field check.
    ''' </summary>
    Private Function SaveDataCheck() As Boolean
        Dim msg As New CommonMsg()
        Dim Com As New Common

        Try
            If intMode = ModeType.ModeInsert OrElse intMode = ModeType.ModeUpdate Then
                If _flgDirty = False Then
                    '変更がありません
                    msg.DispMsg("W0101", _strDefaultFormText)
                    Return False
                End If

                If String.IsNullOrWhiteSpace(txtKOUJOSAKI_ID.Text) Then
                    msg.DispMsg("E0002", _strDefaultFormText, "控除先ID")
                    txtKOUJOSAKI_ID.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(txtKOUJO_DATE.Text) Then
                    msg.DispMsg("E0002", _strDefaultFormText, "控除年月日")
                    txtKOUJO_DATE.Focus()
                    Return False
                End If

                ' A Nothing SelectedValue throws here, so the user sees the generic E0028 instead
                ' of the required-field message.
                If String.IsNullOrWhiteSpace(cmbKoujo.SelectedValue.ToString) Then
                    msg.DispMsg("E0002", _strDefaultFormText, "控除項目")
                    cmbKoujo.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(txtKOUJO_GAKU.Text) Then
                    msg.DispMsg("E0002", _strDefaultFormText, "控除額")
                    txtKOUJO_GAKU.Focus()
                    Return False
                End If

                ' Only the exact text "0" is rejected here; inputs such as "00" pass this test.
                If txtKOUJO_GAKU.Text.Equals("0") Then
                    msg.DispMsg("E0020", _strDefaultFormText, "控除額", "0以外の数値")
                    txtKOUJO_GAKU.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
                    msg.DispMsg("E0002", _strDefaultFormText, "物件番号")
                    txtBUKKEN_NO.Focus()
                    Return False
                End If

                ' Decimal.Parse throws on non-numeric text, which ends in the Catch and returns
                ' False.
                Dim KOUJO_GAKU As Decimal = Decimal.Parse(txtKOUJO_GAKU.Text)
                Dim TAX_GAKU As Decimal = Com.FncConvZeno(txtTAX_GAKU.Text)

                '5-2-1.未入力チェック START
                If chkBUNKATSU_FLG.Checked Then
                    If String.IsNullOrWhiteSpace(txtBUNKATSU_GAKU.Text) Then
                        msg.DispMsg("E0002", _strDefaultFormText, "分割後の金額")
                        txtBUNKATSU_GAKU.Focus()
                        Return False
                    End If

                    If String.IsNullOrWhiteSpace(txtBUNKATSU_NUM.Text) Then
                        msg.DispMsg("E0002", _strDefaultFormText, "分割回数")
                        txtBUNKATSU_NUM.Focus()
                        Return False
                    End If

                    ' The split count must be at least 2; a non-numeric count throws into the
                    ' Catch.
                    If Integer.Parse(txtBUNKATSU_NUM.Text) <= 1 Then
                        msg.DispMsg("E0020", _strDefaultFormText, "分割回数", "1より大きい値")
                        txtBUNKATSU_NUM.SelectAll()
                        txtBUNKATSU_NUM.Focus()
                        Return False
                    End If

                    ' The required count is the deduction divided by the split amount, rounded up.
                    ' For example, 10000 with splits of 3000 gives 10000 Mod 3000 = 1000, so
                    ' Floor(3.33) + 1 = 4. 9000 with splits of 3000 gives exactly 3. A split
                    ' amount of 0 throws on Mod before any check runs.
                    Dim BUNKATSU_GAKU As Decimal = Decimal.Parse(txtBUNKATSU_GAKU.Text)
                    Dim BUNKATSU_NUM As Decimal = Decimal.Parse(txtBUNKATSU_NUM.Text)
                    Dim FLOOR_KAISU As Decimal = 0
                    If KOUJO_GAKU Mod BUNKATSU_GAKU = 0 Then
                        FLOOR_KAISU = KOUJO_GAKU / BUNKATSU_GAKU
                    Else
                        FLOOR_KAISU = Math.Floor(KOUJO_GAKU / BUNKATSU_GAKU) + 1
                    End If

                    '入力チェック
                    If KOUJO_GAKU.CompareTo(BUNKATSU_GAKU) < 1 Then
                        msg.DispMsg("E0129", _strDefaultFormText)
                        txtBUNKATSU_GAKU.SelectAll()
                        txtBUNKATSU_GAKU.Focus()
                        Return False
                    End If

                    '入力チェック
                    If BUNKATSU_NUM.CompareTo(1) < 1 Then
                        msg.DispMsg("E0129", _strDefaultFormText)
                        txtBUNKATSU_NUM.SelectAll()
                        txtBUNKATSU_NUM.Focus()
                        Return False
                    End If

                    '入力チェック
                    If Not FLOOR_KAISU.Equals(BUNKATSU_NUM) Then
                        msg.DispMsg("E0129", _strDefaultFormText)
                        txtBUNKATSU_NUM.SelectAll()
                        txtBUNKATSU_NUM.Focus()
                        Return False
                    End If
                End If
                '5-2-1.未入力チェック END


                If Integer.Parse(cmbTaxKbn.SelectedValue.ToString).Equals(TAX_KBN_2) Then
                    ' For tax kind TAX_KBN_2, a rate must be chosen and not equal to Integer 0,
                    ' and a tax amount is required.
                    If String.IsNullOrWhiteSpace(cmbTaxRate.SelectedValue.ToString) OrElse cmbTaxRate.SelectedValue.Equals(0) Then
                        msg.DispMsg("E0002", _strDefaultFormText, "税率")
                        cmbTaxRate.Focus()
                        Return False
                    End If

                    If String.IsNullOrWhiteSpace(txtTAX_GAKU.Text) Then
                        msg.DispMsg("E0002", _strDefaultFormText, "税額")
                        txtTAX_GAKU.Focus()

                        Return False
                    End If
                End If

                ' For tax kind TAX_KBN_3, only the tax amount is required.
                If Integer.Parse(cmbTaxKbn.SelectedValue.ToString).Equals(TAX_KBN_3) Then
                    If String.IsNullOrWhiteSpace(txtTAX_GAKU.Text) Then
                        msg.DispMsg("E0002", _strDefaultFormText, "税額")
                        txtTAX_GAKU.Focus()
                        Return False
                    End If
                End If

                ' Tax must be below the deduction: with a deduction of 1000, tax 1000 is rejected
                ' and tax 999 passes.
                If TAX_GAKU.CompareTo(KOUJO_GAKU) >= 0 Then
                    msg.DispMsg("E0130", _strDefaultFormText)
                    txtTAX_GAKU.SelectAll()
                    txtTAX_GAKU.Focus()
                    Return False
                End If

                '入力されていたら振込先口座SEQの存在チェックを行う
                If Not String.IsNullOrWhiteSpace(txtSOKINSAKI_KOUZA_SEQ.Text) Then
                    ' A result of -1 means no account sequence was found. Any other result that
                    ' differs from the typed number also fails; for example, typed 3 against a
                    ' returned 2 shows E0132.
                    Dim ret As Integer = GetSokinsakiKouzaSeq()
                    If ret.Equals(-1) Then
                        msg.DispMsg("E0134", _strDefaultFormText)
                        txtSOKINSAKI_KOUZA_SEQ.SelectAll()
                        txtSOKINSAKI_KOUZA_SEQ.Focus()
                        Return False
                    ElseIf Not ret.Equals(Integer.Parse(txtSOKINSAKI_KOUZA_SEQ.Text)) Then
                        '住所テキストに含まれていたSEQと現在のSEQが異なる場合
                        msg.DispMsg("E0132", _strDefaultFormText)
                        txtSOKINSAKI_KOUZA_SEQ.SelectAll()
                        txtSOKINSAKI_KOUZA_SEQ.Focus()
                        Return False
                    End If
                End If
                '新規登録時に家主控除送信済みかチェック
                If intMode = CInt(CommonConst.ProcType.INSERT) AndAlso
                    GetSokinM_Sent.Rows.Count > 0 Then
                    ' Runs only for insert, because AndAlso skips GetSokinM_Sent otherwise. Any
                    ' returned row blocks the registration.
                    msg.DispMsg("E0124", _strDefaultFormText, "登録")
                    txtKOUJO_DATE.Focus()
                    Return False
                End If
            End If

            If intMode = ModeType.ModeUpdate OrElse intMode = ModeType.ModeDelete Then

                ' The status text is compared with ToString of each Sokin_End_Flg member. FIXED
                ' blocks both update and delete outright.
                If txtSOKIN_END_FLG.Text.Equals(CommonConst.Sokin_End_Flg.FIXED.ToString) Then
                    '変更の場合
                    If intMode = ModeType.ModeUpdate Then
                        msg.DispMsg("E0133", _strDefaultFormText, "変更")
                        Return False
                        '削除の場合
                    ElseIf intMode = ModeType.ModeDelete Then
                        msg.DispMsg("E0133", _strDefaultFormText, "削除")
                        Return False
                    End If
                End If

                If txtSOKIN_END_FLG.Text.Equals(CommonConst.Sokin_End_Flg.SEND.ToString) Then
                    '変更の場合
                    If msg.DispMsg("Q0106", _strDefaultFormText) = MsgBoxResult.No Then
                        Return False
                    Else
                        msg.DispMsg("W0104", _strDefaultFormText)
                    End If
                End If

                If txtSOKIN_END_FLG.Text.Equals(CommonConst.Sokin_End_Flg.RECEIVED.ToString) Then
                    '変更の場合
                    If msg.DispMsg("Q0104", _strDefaultFormText) = MsgBoxResult.No Then
                        Return False
                    Else
                        msg.DispMsg("W0104", _strDefaultFormText)
                    End If
                End If

                If txtSOKIN_END_FLG.Text.Equals(CommonConst.Sokin_End_Flg.CONFIRMED.ToString) Then
                    '変更の場合
                    If msg.DispMsg("Q0104", _strDefaultFormText) = MsgBoxResult.No Then
                        Return False
                    Else
                        msg.DispMsg("W0105", _strDefaultFormText)
                    End If
                End If
            End If

            ' Reaching here means every check that applies to the current mode has passed.
            Return True

        Catch ex As Exception
            ' Any exception, including parse failures above, shows E0028 and blocks the save.
            msg.DispMsg("E0028", _strDefaultFormText, "入力データチェック")
            Dim log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            Return False

        End Try
    End Function
End Class
