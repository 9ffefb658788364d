' Runs when the remittance-rule form opens: it places the form, makes Enter behave like Tab,
' attaches change handlers that raise dirty flags, fills the combo boxes, clears the inputs, looks
' up the property and room by the IDs it was given, and then prepares insert, update or delete
' mode from intMode. The handlers are attached before any data is loaded, so loading values also
' sets _flgDirty and the per-grid flags. For that reason setUpd clears those flags again once
' loading succeeds. Closing the form re-enables the calling entry form and passes control back to
' it.
Imports System.Reflection
Imports System.Text
Imports log4net
Imports REMS.Common
Imports REMS.Common.SetComboBox

Partial Public Class frmSokinrule
    Inherits System.Windows.Forms.Form

    '物件建物から呼ばれる場合
    '部屋建物から呼ばれる場合

    Private Sub frmSokinrule_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim cFormat As New CommonFormat

        'Form左上表示
        Top = 95
        Left = 1

        ' Form-level KeyDown only sees keys ahead of the focused control when KeyPreview is on,
        ' and the Enter-as-Tab handler added next depends on that.
        MyBase.KeyPreview = True
        AddHandler Me.KeyDown, AddressOf frmSokinrule_KeyDown

        '各種イベント設定
        setCtrlEvent()

        ''ロガー作成
        CommonMdl.CreateCustomLog(_log4netLogName)

        ''コンボボックス設定
        setCmb()

        ''フォーム項目初期設定
        init()

        ''共通処理　起動フォーム
        setMeisho()

        '処理モード選択
        Select Case intMode
            ' The Boolean results of setIns, setUpd and setDel are ignored here, so a failed load
            ' still leaves the form open.
            Case 1
                ''追加
                setIns()

            Case 2
                ''更新
                setUpd()

            Case 3
                ''削除
                setDel()

            ' Any other mode value shows message E0028 and leaves the form open with the controls
            ' cleared by init.
            Case Else
                ''ここに来たらエラー
                comMsg.DispMsg("E0028", Text, "処理モードが不正なため送金ルールの起動", "", "", "", "")

        End Select

        ' The calling form is identified by its Name string, so the end-date label and picker are
        ' hidden only for these two callers.
        If _frm.Name = "frmBukkenEnt" OrElse _frm.Name = "frmRoomEnt" Then
            LabelShuryoDate.Visible = False
            dtpShuryoDate.Visible = False
        End If
        ' setUpd and getSokinInit select tabRule, but this line runs after them, so the form
        ' always opens on the basic tab.
        tabSokin1.SelectedTab = tabKihon

    End Sub


    ''' <summary>
    ''' Copies the property and room IDs held by the form into hidden text boxes, then shows the
    ''' property number and name, and the room number when a room ID exists; a missing property
    ''' clears the fields and returns early.
    ''' </summary>
    Private Sub setMeisho()
        txtBukken_id.Text = _bukken_Id
        txtRoom_id.Text = _room_Id

        '物件IDにデータが入っている場合コード名称を設定する
        If String.IsNullOrWhiteSpace(txtBukken_id.Text) = False Then
            Dim sql As New StringBuilder()
            Dim bukkenData As DataTable

            sql.Append("SELECT BUKKEN_NO, BUKKEN_MEI ")
            sql.Append(" FROM T_BUKKEN")
            sql.Append(" WHERE BUKKEN_ID = @BUKKEN_ID ")
            ' Only property rows whose DFG column is 0 are read.
            sql.Append(" And DFG = " & 0)

            ''条件設定
            Dim sqlprm = CommonMdl.CreateParamDataTable
            CommonMdl.AddParamDataTable(sqlprm, "@BUKKEN_ID", SqlDbType.Int, txtBukken_id.Text)

            bukkenData = CommonMdl.GetDataTable(sql.ToString, sqlprm)

            ' VB converts False to 0 in this comparison, so the branch runs exactly when the query
            ' returned no rows.
            If bukkenData.Rows.Count = False Then
                '物件情報がない場合
                comMsg.DispMsg("E0100", _strDefaultFormText, txtBukken_no.Text, "物件情報", "", "", "")
                ' The room number is cleared and disabled because a room cannot be shown without a
                ' valid property.
                txtBukken_id.Text = ""
                lblBukken_mei.Text = ""
                txtRoom_no.Text = ""
                txtRoom_no.Enabled = False
                txtBukken_no.Focus()
                Exit Sub
            Else
                ' Only the first row is used; the lookup is by BUKKEN_ID.
                txtBukken_no.Text = bukkenData.Rows(0)("BUKKEN_NO")
                lblBukken_mei.Text = bukkenData.Rows(0)("BUKKEN_MEI")

                If String.IsNullOrWhiteSpace(txtRoom_id.Text) = False Then
                    ' strWhere alternates column names and values, two pairs here, which matches
                    ' the 2 passed to GetTableData.
                    Dim strWhere(3) As String
                    strWhere(0) = "BUKKEN_ID"
                    strWhere(1) = txtBukken_id.Text
                    strWhere(2) = "ROOM_ID"
                    strWhere(3) = txtRoom_id.Text
                    Dim strData As String = CommonMdl.GetTableData("T_ROOM", "ROOM_NO", 2, strWhere)
                    ' If the room is not found, the room number stays as init left it, and no
                    ' message is shown.
                    If String.IsNullOrWhiteSpace(strData) = False Then
                        txtRoom_no.Text = strData
                    End If
                End If

            End If
        Else
            ' With no property ID, the room ID is also cleared so that a room is never kept
            ' without its property.
            txtBukken_id.Text = ""
            lblBukken_mei.Text = ""
            txtRoom_no.Text = ""
            txtRoom_id.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Enter moves focus forward and Shift+Enter moves it back, because ProcessTabKey receives True
    ''' only when Shift is not held. This does not happen when the active control's string form
    ''' contains "DataGridView" or "dgv", so grids keep their own Enter handling.
    ''' </summary>
    Private Sub frmSokinrule_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        'フォーカスのあるcontrol取得()

        Dim ActiveCtl As Control
        ActiveCtl = Me.ActiveControl

        Dim ActiveCtlName As String = ""
        If ActiveCtl IsNot Nothing Then
            ActiveCtlName = ActiveCtl.ToString
        End If

        Dim isTargetCtl As Boolean
        isTargetCtl = ActiveCtlName.Contains("DataGridView") Or ActiveCtlName.Contains("dgv")

        If isTargetCtl = False Then
            If e.KeyCode = Keys.Enter Then
                'タブに移動する
                ProcessTabKey(e.Shift = False)
                ' Marking the key handled stops the focused control from also acting on Enter.
                e.Handled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' setEvent looks only at the direct children of the collection it is given, so each nested tab
    ''' page and group box has to be listed here; a new container must be added to this list or its
    ''' controls will not mark the form dirty.
    ''' </summary>
    Private Sub setCtrlEvent()
        ''イベントセット
        setEvent(tabSokin1.Controls)

        setEvent(tabKihon.Controls)
        setEvent(tabSokinsaki.Controls)
        setEvent(tabRule.Controls)
        setEvent(grpKanri.Controls)
        setEvent(grpSanshutsu.Controls)
    End Sub
    ''' <summary>
    ''' The parameter is untyped and enumerated late-bound. A TextBox whose ImeMode is Disable gets
    ''' the numeric key filter, and any other TextBox gets the general one. Every supported input
    ''' type routes its change events to ControlsChanged. The type checks are separate Ifs, so a
    ''' control matching more than one type gets each matching handler.
    ''' </summary>
    Private Sub setEvent(ByVal Controls)
        For Each ctl As Control In Controls
            If TypeOf ctl Is TextBox Then
                If CType(ctl, TextBox).ImeMode = ImeMode.Disable Then
                    AddHandler CType(ctl, TextBox).KeyPress, AddressOf NumericText_KeyPress
                Else
                    AddHandler CType(ctl, TextBox).KeyPress, AddressOf TextBox_KeyPress
                End If
                AddHandler CType(ctl, TextBox).TextChanged, AddressOf ControlsChanged
            End If
            If TypeOf ctl Is ComboBox Then
                AddHandler CType(ctl, ComboBox).SelectedValueChanged, AddressOf ControlsChanged
            End If
            If TypeOf ctl Is DataGridView Then
                AddHandler CType(ctl, DataGridView).CellValueChanged, AddressOf ControlsChanged
            End If
            If TypeOf ctl Is DateTimePicker Then
                AddHandler CType(ctl, DateTimePicker).ValueChanged, AddressOf ControlsChanged
            End If
            If TypeOf ctl Is NullableDateTimePicker2 Then
                AddHandler CType(ctl, NullableDateTimePicker2).ValueChanged, AddressOf ControlsChanged
                AddHandler CType(ctl, NullableDateTimePicker2).TextChanged, AddressOf ControlsChanged
                ' For this picker KeyDown is also treated as a change, so any key pressed in it
                ' marks the form dirty even if the value stays the same.
                AddHandler CType(ctl, NullableDateTimePicker2).KeyDown, AddressOf ControlsChanged

            End If
            If TypeOf ctl Is RadioButton Then
                AddHandler CType(ctl, RadioButton).CheckedChanged, AddressOf ControlsChanged
            End If
            If TypeOf ctl Is CheckBox Then
                AddHandler CType(ctl, CheckBox).CheckedChanged, AddressOf ControlsChanged
            End If
        Next
    End Sub

    ''' <summary>
    ''' Every change sets _flgDirty. The control's name is read late-bound from the Object sender,
    ''' and a match against one of the six rule grid names also sets that grid's own update flag,
    ''' which records which grids were edited.
    ''' </summary>
    Private Sub ControlsChanged(ByVal sender As Object, ByVal e As EventArgs) '検索するコントロール変更時
        _flgDirty = True

        Select Case sender.name.ToString
            Case "dgvMaitsuki"
                _blnUpdgvMaitsuki = True
            Case "dgvKeiyaku"
                _blnUpdgvKeiyaku = True
            Case "dgvKoshin"
                _blnUpdgvKoshin = True
            Case "dgvMaitsuki_koujo"
                _blnUpdgvMaitsuki_koujo = True
            Case "dgvKeiyaku_koujo"
                _blnUpdgvKeiyaku_koujo = True
            Case "dgvKoshin_koujo"
                _blnUpdgvKoshin_koujo = True
        End Select

    End Sub

    ''' <summary>
    ''' Fills the combo boxes. Each rule-grid input-item combo is limited to one item code: 1, 2 and
    ''' 3 for the three rule grids and 9 for every deduction grid. The deduction grids also get
    ''' tax-category and tax-rate lists.
    ''' </summary>
    Private Sub setCmb()

        Dim intKoumoku As New List(Of Integer)

        ''入金月 
        SetCmbKbn(cmbNyukintsuki, False, 10, 0)

        ''入金日
        SetCmbKbn(cmbNyukinhi, False, 12, 0)

        ''送金月
        SetCmbKbn(cmbSokintsuki, False, 10, 0)

        ''送金日
        SetCmbKbn(cmbSokinhi, False, 12, 0)

        '送金ルール(月額賃料)
        intKoumoku.Clear()
        ' The shared list is cleared before each Add so that the previous grid's code is not
        ' carried into the next combo.
        intKoumoku.Add(1)
        ''入金項目
        SetCmbNyukinkoumoku(cmbMaitsuki_Nyukin, True, intKoumoku)

        '送金ルール(月額賃料 控除)
        intKoumoku.Clear()
        intKoumoku.Add(9) ''入金項目
        ''入金項目
        SetCmbNyukinkoumoku(cmbMaitsuki_Kozyo_Nyukin, True, intKoumoku)
        ''控除税区分
        SetCmbKbn(cmbMaitsuki_Kozyo_Zeikubun, True, 22, 0)
        ''消費税率
        SetCmbTax(cmbMaitsuki_Kozyo_Zeiritsu, True)


        '送金ルール(契約更新課金)
        intKoumoku.Clear()
        intKoumoku.Add(2) ''入金項目
        ''入金項目
        SetCmbNyukinkoumoku(cmbKeiyaku_Nyukin, True, intKoumoku)

        '送金ルール(契約更新課金 控除)
        intKoumoku.Clear()
        intKoumoku.Add(9)    ''入金項目
        ''入金項目
        SetCmbNyukinkoumoku(cmbKeiyaku_Kozyo_Nyukin, True, intKoumoku)
        ''控除税区分
        SetCmbKbn(cmbKeiyaku_Kozyo_Zeikubun, True, 22, 0)
        ''消費税率
        SetCmbTax(cmbKeiyaku_Kozyo_Zeiritsu, True)


        '送金ルール(更新料)
        intKoumoku.Clear()
        intKoumoku.Add(3)
        ''入金項目
        SetCmbNyukinkoumoku(cmbKoshin_Nyukin, True, intKoumoku)

        '送金ルール(更新料 控除)
        intKoumoku.Clear()
        intKoumoku.Add(9)
        ''入金項目
        SetCmbNyukinkoumoku(cmbKoshin_Kozyo_Nyukin, True, intKoumoku)
        ''控除税区分
        SetCmbKbn(cmbKoshin_Kozyo_Zeikubun, True, 22, 0)
        ''消費税率
        SetCmbTax(cmbKoshin_Kozyo_Zeiritsu, True)
    End Sub
    ''' <summary>
    ''' Prepares insert mode. It sets the title, records the remittance-destination code shown at
    ''' start and disables the account combo until a destination is looked up. It then requires a
    ''' positive default tax rate before loading the default rules.
    ''' </summary>
    Private Function setIns() As Boolean

        Try
            ''Form「テキスト」設定
            Me.Text = "送金ルール(登録)"
            _strDefaultFormText = "送金ルール(登録)" ' フォームデフォルトテキスト

            _beforeSokinsaki = txtSokin.Text

            cmbSokin.Enabled = False

            '消費税率最新取得
            _decDefaultTaxRate = com.GetDefaultTax()

            ' A rate of zero or below, for example 0, stops the load with message E0028 and
            ' returns False without filling any grid.
            If _decDefaultTaxRate <= 0 Then
                comMsg.DispMsg("E0028", _strDefaultFormText, "最新の消費税率取得", "", "", "", "")
                Return False
            End If

            '初期値をセットする
            Return getSokinInit()

        Catch ex As Exception
            ' Exceptions are shown to the user, and the stack trace is logged under a logger named
            ' after this method.
            MessageBox.Show(ex.Message)
            Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
            logger.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Prepares update mode. When the default tax rate is positive it loads the stored rules
    ''' through getSokin, and on failure it disables the execute button. The account combo is
    ''' enabled only when a destination code was loaded.
    ''' </summary>
    Private Function setUpd() As Boolean
        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Try
            ''Form「テキスト」設定
            Me.Text = "送金ルール(更新)"
            _strDefaultFormText = "送金ルール(更新)" ' フォームデフォルトテキスト

            '消費税率最新取得
            _decDefaultTaxRate = com.GetDefaultTax()

            Dim blnResult As Boolean
            If _decDefaultTaxRate <= 0 Then
                comMsg.DispMsg("E0028", _strDefaultFormText, "最新の消費税率取得", "", "", "", "")
                blnResult = False
            Else
                blnResult = True
            End If

            If blnResult Then
                blnResult = getSokin()
            End If

            If blnResult = False Then
                '失敗する場合でも、送金先コード選択可としてコード入力時点でエラー通知する
                If btnExc.Enabled = True Then
                    btnExc.Enabled = False
                End If
            End If

            If String.IsNullOrWhiteSpace(txtSokin.Text) = False Then
                ' A blank destination code has no accounts to choose from, so the combo is enabled
                ' only when txtSokin has text.
                cmbSokin.Enabled = True
            Else
                cmbSokin.Enabled = False
            End If

            ' Taken after getSokin so that it holds the code that was loaded, not the blank value
            ' left by init.
            _beforeSokinsaki = txtSokin.Text

            '最初に送金ルールのtabにフォーカスする
            tabSokin1.SelectedTab = tabRule

            'グリッドの1行目フォーカスを解除する
            dgvMaitsuki.ClearSelection()
            dgvKeiyaku.ClearSelection()
            dgvKoshin.ClearSelection()
            dgvMaitsuki_koujo.ClearSelection()
            dgvKeiyaku_koujo.ClearSelection()
            dgvKoshin_koujo.ClearSelection()

            ' Loading filled controls whose change handlers set the dirty flags, so the flags are
            ' cleared here, and only after a successful load. A failed load therefore leaves them
            ' set.
            If blnResult Then
                '初期値をundirty
                _flgDirty = False

                '初期値をundirty　まとめて　undirty = true　にする
                _blnUpdgvMaitsuki = False  'その他
                _blnUpdgvKeiyaku = False  'その他
                _blnUpdgvKoshin = False  'その他
                _blnUpdgvMaitsuki_koujo = False  'その他
                _blnUpdgvKeiyaku_koujo = False  'その他
                _blnUpdgvKoshin_koujo = False  'その他
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)

            logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Delete mode reuses setUpd to load the record and ignores its result. It then disables every
    ''' control except those whose names contain "tab", "btnExc" or "btnEnd". The title is set last
    ''' so it replaces the update title set by setUpd.
    ''' </summary>
    Private Function setDel() As Boolean
        Try

            ''Form「テキスト」設定
            'setUpdとほとんど同じなのでsetUpd使う
            setUpd()

            ''全項目deny
            Dim com As New Common
            Dim ctls As Control()

            ctls = com.GetAllControls(Me)

            For Each ctl As Control In ctls
                ' The empty branches and Continue For have the same effect: a matching control is
                ' left enabled. For example, tabRule stays usable for browsing while txtSokin
                ' inside it is disabled.
                If ctl.Name.Contains("tab") Then
                ElseIf ctl.Name.Contains("btnExc") Then
                ElseIf ctl.Name.Contains("btnEnd") Then
                    Continue For
                Else
                    ctl.Enabled = False
                End If
            Next

            Me.Text = "送金ルール(削除)"
            _strDefaultFormText = "送金ルール(削除)" ' フォームデフォルトテキスト

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
            logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Matching is a case-sensitive substring test on control names. Text boxes and "lbl" labels
    ''' are blanked, but a label named LabelShuryoDate keeps its text. Any control whose name
    ''' contains "dgv" must be a CustomDataGridView, or the cast throws.
    ''' </summary>
    Private Sub init()
        Dim ctls As Control()
        ctls = com.GetAllControls(Me)

        For Each ctl As Control In ctls
            If ctl.Name.Contains("lbl") Or ctl.Name.Contains("txt") Then
                ctl.Text = Nothing
            ElseIf ctl.Name.Contains("cmb") Then
                ctl.Controls.Clear()

            ElseIf ctl.Name.Contains("dgv") Then
                CType(ctl, CustomDataGridView).Rows.Clear()
            End If
        Next
    End Sub


    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        ' The End button runs the same routine as disposal, and that routine calls Close.
        frmSokinrule_Disposed(sender, e)
    End Sub
    ''' <summary>
    ''' Re-enables the calling form and calls its ExcShokinRole_Validated, closes this form, and
    ''' then sets the caller's lblRow to "-1" through implicit conversion of the integer.
    ''' </summary>
    Private Sub frmSokinrule_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed

        _frm.Enabled = True

        If _frm.Name = "frmBukkenEnt" Then
            _frmBukkenEnt.ExcShokinRole_Validated(sender, e)
        ElseIf _frm.Name = "frmRoomEnt" Then
            _frmRoomEnt.ExcShokinRole_Validated(sender, e)
        End If

        Close()

        If _frm.Name = "frmBukkenEnt" Then
            _frmBukkenEnt.lblRow.Text = -1
        ElseIf _frm.Name = "frmRoomEnt" Then
            _frmRoomEnt.lblRow.Text = -1
        End If
    End Sub

    '送金ルール取得　初期値
    Private Function getSokinInit() As Boolean
        ' The function name holds the result, and each step runs only if all earlier ones returned
        ' True. Company defaults come first, then the three rule grids with codes 1 to 3, then the
        ' three deduction grids. The tab selection and grid deselection run whether or not the
        ' steps succeeded.
        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Try
            getSokinInit = getCompanyInit()

            If getSokinInit = True Then
                getSokinInit = getSokinRuleInit(dgvMaitsuki, 1)
            End If

            If getSokinInit = True Then
                getSokinInit = getSokinRuleInit(dgvKeiyaku, 2)
            End If

            If getSokinInit = True Then
                getSokinInit = getSokinRuleInit(dgvKoshin, 3)
            End If
            If getSokinInit = True Then
                getSokinInit = getSokinKoujoRuleInit(dgvMaitsuki_koujo, 1)
            End If

            If getSokinInit = True Then
                getSokinInit = getSokinKoujoRuleInit(dgvKeiyaku_koujo, 2)
            End If

            If getSokinInit = True Then
                getSokinInit = getSokinKoujoRuleInit(dgvKoshin_koujo, 3)
            End If

            tabSokin1.SelectedTab = tabRule

            'グリッドの1行目フォーカスを解除する
            dgvMaitsuki.ClearSelection()
            dgvKeiyaku.ClearSelection()
            dgvKoshin.ClearSelection()
            dgvMaitsuki_koujo.ClearSelection()
            dgvKeiyaku_koujo.ClearSelection()
            dgvKoshin_koujo.ClearSelection()

        Catch ex As Exception
            ' An exception is logged but not shown here, and the function returns False.
            logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    '送金ルール取得
    Private Function getSokin() As Boolean
        ' Same short-circuit chain as getSokinInit over stored data. For example, if
        ' getSkRule_Seikyu for dgvKeiyaku returns False, dgvKoshin and all three deduction grids
        ' are not loaded and the result is False.
        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Try
            getSokin = getSkRule_Bukken_Room()
            If getSokin = True Then
                getSokin = getSkRule_Seikyu(dgvMaitsuki, 1)
            End If

            If getSokin = True Then
                getSokin = getSkRule_Seikyu(dgvKeiyaku, 2)
            End If

            If getSokin = True Then
                getSokin = getSkRule_Seikyu(dgvKoshin, 3)
            End If
            If getSokin = True Then
                getSokin = getSkRule_Koujo(dgvMaitsuki_koujo, 1)
            End If

            If getSokin = True Then
                getSokin = getSkRule_Koujo(dgvKeiyaku_koujo, 2)
            End If

            If getSokin = True Then
                getSokin = getSkRule_Koujo(dgvKoshin_koujo, 3)
            End If
        Catch ex As Exception
            logger.Error(ex.StackTrace)
            getSokin = False
        End Try
    End Function

    '物件の家主情報取得
    Private Function getOwnInfo(ByVal _strBukkenId As String, ByVal _strRoomId As String) As DataTable
        Dim sbsql As New StringBuilder()
        Dim dtGetData As New DataTable


        ''一覧データ取得
        If String.IsNullOrWhiteSpace(_strRoomId) = True Then
            'Room_idが空なら T_BUKKEN から取得
            sbsql.Append("SELECT OWNER_ID ")
            sbsql.Append(" FROM T_BUKKEN ")
            sbsql.Append(" WHERE BUKKEN_ID = @BUKKEN_ID ")
        Else
            sbsql.Append("SELECT OWNER_ID ")
            sbsql.Append(" FROM T_ROOM ")
            sbsql.Append(" WHERE BUKKEN_ID = @BUKKEN_ID ")
            sbsql.Append("   AND ROOM_ID = @ROOM_ID ")
        End If

        dtGetData = CommonMdl.CreateParamDataTable

        CommonMdl.AddParamDataTable(dtGetData, "@BUKKEN_ID", SqlDbType.Int, _strBukkenId)

        If String.IsNullOrWhiteSpace(_strRoomId) = False Then
            CommonMdl.AddParamDataTable(dtGetData, "@ROOM_ID", SqlDbType.Int, _strRoomId)
        End If

        getOwnInfo = CommonMdl.GetDataTable(sbsql.ToString, dtGetData)

    End Function

    ''' <summary>
    ''' 送金項目リスト表示
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub getSokinsakikouza()
        ' Looks up the destination owner from txtSokin. An unknown code shows E0100, clears the
        ' name, account label and account list, and returns focus to the code box. A known code
        ' shows the owner name and loads that owner's accounts into cmbSokin.
        Dim sbsql As New StringBuilder(), sokinsakiData As New DataTable

        sbsql.Append("SELECT OWNER_ID,OWNER_MEI ")
        sbsql.Append(" FROM M_OWNER")
        sbsql.Append(" WHERE OWNER_ID = @OWNER_ID ")
        sbsql.Append(" AND DFG = " & 0)

        ''条件設定
        Dim sqlprm = CommonMdl.CreateParamDataTable
        CommonMdl.AddParamDataTable(sqlprm, "@OWNER_ID", SqlDbType.Int, txtSokin.Text)

        ''一覧データ取得
        sokinsakiData = CommonMdl.GetDataTable(sbsql.ToString, sqlprm)

        '存在チェック
        If sokinsakiData.Rows.Count = False Then
            '送金先不明
            comMsg.DispMsg("E0100", _strDefaultFormText, txtSokin.Text, "家主マスタ", "", "", "")
            lblYanushi.Text = ""
            lblKoza.Text = ""
            cmbSokin.DataSource = Nothing
            txtSokin.Focus()
        Else
            ''送金先
            lblYanushi.Text = sokinsakiData.Rows(0)("OWNER_MEI")
            lblKoza.Text = ""

            ''送金項目リスト表示
            sbsql.Clear()
            With sbsql
                ' The all-NULL first SELECT adds a blank choice to the list. UNION also drops
                ' duplicate rows, and in SQL Server a NULL sorts first under ORDER BY, so the
                ' blank stays on top.
                .Append("SELECT NULL AS MEISHO,NULL AS SEQ_NO,NULL AS BANK_MEI,NULL AS BRANCH_MEI,NULL AS KBN_MEI,NULL AS KOUZA_NO,NULL AS KOUZA_MEIGI ")
                .Append("UNION ")
                ' For a given account, MEISHO is its sequence number and a colon followed by the
                ' bank, branch, account-kind name, account number and holder, separated by spaces.
                .Append("SELECT CONCAT(SEQ_NO,':',BANK_MEI,' ',BRANCH_MEI,' ',KBN_MEI,' ',KOUZA_NO,' ',KOUZA_MEIGI) AS MEISHO ")
                .Append(", SEQ_NO,BANK_MEI,BRANCH_MEI,KBN_MEI,KOUZA_NO,KOUZA_MEIGI ")
                .Append(" FROM M_OWNER_KOUZA ")
                ' Account kinds come from M_KBN rows of the kind given by @KBN_KIND, matched on
                ' KOUZA_KIND. Banks are matched on both bank and branch code, so an account
                ' without a matching kind or bank row is left out.
                .Append(" , (SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND = @KBN_KIND AND DFG=" & 0 & ") AS CODE")
            End With
            With sbsql
                .Append(" , M_BANK")
                .Append(" WHERE OWNER_ID = @OWNER_ID ")
                .Append(" AND KOUZA_KIND = KBN_CD ")
                .Append(" AND M_OWNER_KOUZA.BANK_CD = M_BANK.BANK_CD")
                .Append(" AND M_OWNER_KOUZA.BRANCH_CD = M_BANK.BRANCH_CD")
                .Append(" AND M_OWNER_KOUZA.DFG = " & 0)
            End With
            sbsql.Append(" ORDER BY SEQ_NO ")

            sqlprm = Nothing
            sqlprm = CommonMdl.CreateParamDataTable
            CommonMdl.AddParamDataTable(sqlprm, "@OWNER_ID", SqlDbType.Int, txtSokin.Text)
            CommonMdl.AddParamDataTable(sqlprm, "@KBN_KIND", SqlDbType.SmallInt, 24)

            sokinsakiData = CommonMdl.GetDataTable(sbsql.ToString, sqlprm)

            ' The combo shows MEISHO, and SelectedValue is SEQ_NO, which is DBNull for the blank
            ' row.
            cmbSokin.DataSource = sokinsakiData

            cmbSokin.DisplayMember = "MEISHO"
            cmbSokin.ValueMember = "SEQ_NO"
        End If
    End Sub

End Class
