' Prepares the management-information form when it loads. It attaches key filters and change
' tracking to the controls of each tab and group box, and applies the operation permission. It
' then fills the combo lists, clears every control, and loads company, tax, account, billing and
' deduction rule, and transfer data through a chain of loaders that stops at the first failure. If
' the chain fails, the form closes. If it succeeds, the change flags are reset and each grid tab
' is shown with no row selected. Outside grids, Enter moves focus the way Tab does.
Partial Public Class frmKanrizyoho
    Inherits System.Windows.Forms.Form

    Private Sub FrmKanrizyoho_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'フォームの位置
        Me.Top = 1
        Me.Left = 1

        ' KeyPreview lets the form's KeyDown see a key before the focused control does. The
        ' Enter-as-Tab handling in FrmKanrizyoho_KeyDown depends on this.
        Me.KeyPreview = True
        AddHandler Me.KeyDown, AddressOf FrmKanrizyoho_KeyDown

        'イベントをセット
        SetCtrlEvent()

        '操作権限チェック
        SosaKengen()

        'ログ出力設定
        CreateCustomLog(_log4netLogName)

        ' SetCmb must run before SetUpd, because Init inside SetUpd sets each "cmb" combo to index
        ' 0, and a ComboBox with no items throws on that.
        SetCmb()
        ' When loading fails, Return skips the tab and grid setup below for a form that is already
        ' closing.
        If SetUpd() = False Then
            'フォームを閉じる
            Me.Close()
            Return
        End If

        '見た目（必要ならUI上の操作性向上で表示可能させる）
        Me.tabMain.SelectedTab = Me.tabGeneral
        Me.tabSub.SelectedTab = Me.tabTax
        Me.dgvTaxList.ClearSelection()
        Me.tabSub.SelectedTab = Me.tabYachin
        Me.dgvBankList.ClearSelection()
        Me.tabSub.SelectedTab = Me.tabBase


        Me.tabMain.SelectedTab = Me.tabBukken

        Me.tabSub2.SelectedTab = Me.tabSeikyuNyukin
        Me.dgvSeikyuNyukinList_Maitsuki.ClearSelection()
        Me.dgvSeikyuNyukinList_Keiyaku.ClearSelection()
        Me.dgvSeikyuNyukinList_Koshin.ClearSelection()
        Me.tabSub2.SelectedTab = Me.tabKojoNyukin
        Me.dgvKojoNyukinList_Maitsuki.ClearSelection()
        Me.dgvKojoNyukinList_Keiyaku.ClearSelection()
        Me.dgvKojoNyukinList_Koshin.ClearSelection()
        Me.tabSub2.SelectedTab = Me.tabSokinRule

        Me.tabMain.SelectedTab = Me.tabSokin
        Me.dgvSokinsakiList.ClearSelection()

        Me.tabMain.SelectedTab = Me.tabFurikae
        Me.dgvFurikaeInfoList.ClearSelection()

        'フォーカスを先頭に
        Me.tabMain.SelectedTab = Me.tabGeneral
    End Sub


    ''' <summary>
    ''' Enter acts as Tab, and Shift+Enter as Shift+Tab, through ProcessTabKey, unless a grid has
    ''' focus, where Enter keeps its normal grid meaning. Setting e.Handled keeps the Enter key from
    ''' reaching the control.
    ''' </summary>
    Private Sub FrmKanrizyoho_KeyDown(sender As Object, e As KeyEventArgs)
        Dim activeControl As Control = Me.ActiveControl
        Dim activeControlName As String = ""

        ' With no active control the name stays empty, so Enter is still turned into a tab move.
        If Not activeControl Is Nothing Then
            activeControlName = activeControl.ToString
        End If

        'データグリッドビューかどうか
        If Not (activeControlName.Contains("DataGridView") Or activeControlName.Contains("dgv")) Then
            Select Case e.KeyCode
                Case Keys.Enter
                    Me.ProcessTabKey(Not e.Shift)
                    e.Handled = True
            End Select
        End If
    End Sub


    ''' <summary>
    ''' イベント追加
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetCtrlEvent()
        ' SetEvent walks only the direct children of the collection it receives. Each tab page and
        ' group box that holds inputs is therefore passed separately, and a container left off
        ' this list gets no key filter and no change tracking.
        SetEvent(Me.tabBase.Controls)
        SetEvent(Me.tabBukken.Controls)
        SetEvent(Me.tabSeikyu.Controls)
        SetEvent(Me.tabSokin.Controls)

        SetEvent(Me.tabGeneral.Controls)

        SetEvent(Me.tabTax.Controls)
        SetEvent(Me.tabYachin.Controls)

        SetEvent(Me.tabSokinRule.Controls)

        SetEvent(Me.tabSeikyuNyukin.Controls)
        SetEvent(Me.tabKojoNyukin.Controls)
        SetEvent(Me.grpCALC_RULE_KBN.Controls)

        SetEvent(Me.grpHIWARI.Controls)
        SetEvent(Me.grpKANRI.Controls)

        '物件/契約情報
        SetEvent(Me.tabBukkenMain.Controls)
        SetEvent(Me.tabKeiyaku.Controls)

        '振替依頼
        SetEvent(Me.tabFurikae.Controls)


        'お知らせ一覧
        SetEvent(Me.tabOshirase.Controls)

        SetEvent(Me.grpMokuhyo.Controls)

    End Sub

    ''' <summary>
    ''' The parameter is untyped, so the For Each is late-bound. For each child it picks handlers by
    ''' control type: a key filter for text input, and the change event of every input kind is
    ''' routed to ControlsChanged. Nested containers are not descended into.
    ''' </summary>
    Private Sub SetEvent(Controls)

        For Each ctrl As Control In Controls
            If TypeOf ctrl Is TextBox Then

                With DirectCast(ctrl, TextBox)
                    ' A text box with IME disabled gets a filter chosen by name. POST_CD, TEL or
                    ' FAX gets NumericHyphenText_KeyPress, MAIL gets TextBox_KeyPress, and
                    ' anything else gets NumericText_KeyPress. For example, txtTEL takes the
                    ' hyphen-numeric filter and txtMAIL the general one.
                    If (.ImeMode = System.Windows.Forms.ImeMode.Disable) Then


                        'Textbox_KeyPress
                        If (ctrl.Name.Contains("POST_CD") = True) Or (ctrl.Name.Contains("TEL") = True) Or (ctrl.Name.Contains("FAX") = True) Then


                            AddHandler DirectCast(ctrl, TextBox).KeyPress, AddressOf NumericHyphenText_KeyPress
                        ElseIf (ctrl.Name.Contains("MAIL") = True) = True Then

                            AddHandler DirectCast(ctrl, TextBox).KeyPress, AddressOf TextBox_KeyPress '2021/05/07
                        Else

                            AddHandler DirectCast(ctrl, TextBox).KeyPress, AddressOf NumericText_KeyPress
                        End If

                    Else

                        ' A text box with IME enabled always gets the general filter, whatever its
                        ' name.
                        AddHandler DirectCast(ctrl, TextBox).KeyPress, AddressOf TextBox_KeyPress

                    End If
                End With

                ' Every text box reports edits to ControlsChanged, whichever key filter it
                ' received.
                AddHandler DirectCast(ctrl, TextBox).TextChanged, AddressOf ControlsChanged

            End If

            If TypeOf ctrl Is ComboBox Then
                AddHandler DirectCast(ctrl, ComboBox).SelectedValueChanged, AddressOf ControlsChanged
            End If

            If TypeOf ctrl Is DataGridView Then
                AddHandler DirectCast(ctrl, DataGridView).CellValueChanged, AddressOf ControlsChanged
            End If

            If TypeOf ctrl Is CustomDataGridView Then
                AddHandler DirectCast(ctrl, CustomDataGridView).CellValueChanged, AddressOf ControlsChanged
            End If

            If TypeOf ctrl Is RadioButton Then
                AddHandler DirectCast(ctrl, RadioButton).CheckedChanged, AddressOf ControlsChanged
            End If

            ' MaskedTextBox does not derive from TextBox, so it needs its own branch. It always
            ' gets the hyphen-numeric filter.
            If TypeOf ctrl Is MaskedTextBox Then
                AddHandler DirectCast(ctrl, MaskedTextBox).KeyPress, AddressOf NumericHyphenText_KeyPress
                AddHandler DirectCast(ctrl, MaskedTextBox).TextChanged, AddressOf ControlsChanged
            End If

            If TypeOf ctrl Is CheckBox Then
                AddHandler DirectCast(ctrl, CheckBox).CheckedChanged, AddressOf ControlsChanged
            End If

            If TypeOf ctrl Is DateTimePicker Then
                AddHandler DirectCast(ctrl, DateTimePicker).ValueChanged, AddressOf ControlsChanged
            End If

        Next
    End Sub

    Private Sub SosaKengen()
        Dim cmnCls As New Common
        Dim aryControls() As Control
        Dim c As Control

        ' When the logged-in user lacks the KANRIZYOHO_02 permission, every control from
        ' GetAllControls whose name contains "btn" is disabled.
        If Not cmnCls.isSosakengen(sLoginInfo.LoginUserID, "KANRIZYOHO_02") Then
            aryControls = cmnCls.GetAllControls(Me)
            For Each c In aryControls
                If c.Name.Contains("btn") = True Then
                    c.Enabled = False
                End If
            Next
        End If
        ' btnEnd is re-enabled in every case, so the form can always be closed even after all
        ' buttons were disabled.
        Me.btnEnd.Enabled = True
    End Sub

    '2021/03/09　会社
    Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs)

        Dim cmnCls As New Common

        ' Each key-filter wrapper creates a fresh Common and forwards sender and e. Whether the
        ' key is accepted is decided in Common's method of the same name.
        cmnCls.TextBox_KeyPress(sender, e)

    End Sub
    Private Sub NumericText_KeyPress(sender As Object, e As KeyPressEventArgs)

        Dim cmnCls As New Common

        cmnCls.NumericText_KeyPress(sender, e)

    End Sub

    Private Sub NumericHyphenText_KeyPress(sender As Object, e As KeyPressEventArgs)

        Dim cmnCls As New Common

        cmnCls.NumericHyphenText_KeyPress(sender, e)

    End Sub
    Private Sub NumericHyphenDotText_KeyPress(sender As Object, e As KeyPressEventArgs)

        Dim cmnCls As New Common

        cmnCls.NumericHyphenDotText_KeyPress(sender, e)

    End Sub

    '2021/03/18
    Private Sub ControlsChanged(sender As Object, e As EventArgs)
        ' Any change marks the form dirty, and the sender's name, resolved at run time because
        ' sender is Object, picks the part that needs saving. For example, a cell edit in
        ' dgvKojoNyukinList_Koshin sets only _flgDirty and _blnUpdKojoNyukin_Koshin. Any control
        ' not named in a case, text boxes and other grids alike, falls to Case Else and sets
        ' _blnUpdCompany.
        _flgDirty = True
        Select Case sender.name.ToString
            Case dgvTaxList.Name '消費税率
                _blnUpdTax = True
            Case dgvBankList.Name '銀行
                _blnUpdBank = True
            Case dgvSeikyuNyukinList_Maitsuki.Name '請求
                _blnUpdSeikyuNyukin_Maitsuki = True
            Case dgvSeikyuNyukinList_Keiyaku.Name '請求
                _blnUpdSeikyuNyukin_Keiyaku = True
            Case dgvSeikyuNyukinList_Koshin.Name '請求
                _blnUpdSeikyuNyukin_Koshin = True
            Case dgvKojoNyukinList_Maitsuki.Name '控除入金
                _blnUpdKojoNyukin_Maitsuki = True
            Case dgvKojoNyukinList_Keiyaku.Name '控除入金
                _blnUpdKojoNyukin_Keiyaku = True
            Case dgvKojoNyukinList_Koshin.Name '控除入金
                _blnUpdKojoNyukin_Koshin = True
            Case Else '会社
                _blnUpdCompany = True
        End Select
    End Sub

    Private Sub SetCmb()

        ' The number passed picks the list, so controls given the same number share a list. The
        ' four *_HASU_KBN combos all take 7, and the two *_KETA combos take 8.
        Common.SetComboBox.SetCmbKbn(cmbTAX_HASU_KBN, True, 7, 0)
        Common.SetComboBox.SetCmbKbn(cmbDAILY_CALC_KETA, True, 8, 0)
        Common.SetComboBox.SetCmbKbn(cmbDAILY_CALC_HASU_KBN, True, 7, 0)
        Common.SetComboBox.SetCmbKbn(cmbKANRI_FEE_CALC_KETA, True, 8, 0)
        Common.SetComboBox.SetCmbKbn(cmbKANRI_FEE_CALC_HASU_KBN, True, 7, 0)
        Common.SetComboBox.SetCmbKbn(cmbOTHER_HASU_KBN, True, 7, 0)
        '2021/05/07
        Common.SetComboBox.SetCmbKbn(colKOUZA_KIND, True, 24, 0)
        Common.SetComboBox.SetCmbKbn(cmbNYUKIN_MONTH_KBN, True, 10, 0)
        Common.SetComboBox.SetCmbKbn(cmbNYUKIN_DATE_KBN, True, 12, 0)
        Common.SetComboBox.SetCmbKbn(cmbSOKIN_MONTH_KBN, True, 10, 0)
        Common.SetComboBox.SetCmbKbn(cmbSOKIN_DATE, True, 12, 0)

        '請求の入金項目
        Dim nykkmk_kbn As New List(Of Integer)
        ' One list object is reused. It is cleared and refilled before each call, so the three
        ' billing columns get 1, 2 and 3 respectively, and all three deduction columns get 9.
        nykkmk_kbn.Add(1)
        Common.SetComboBox.SetCmbNyukinkoumoku(colNYUKIN_ITEM_Maitsuki, True, nykkmk_kbn)
        nykkmk_kbn.Clear()
        nykkmk_kbn.Add(2)
        Common.SetComboBox.SetCmbNyukinkoumoku(colNYUKIN_ITEM_Keiyaku, True, nykkmk_kbn)
        nykkmk_kbn.Clear()
        nykkmk_kbn.Add(3)
        Common.SetComboBox.SetCmbNyukinkoumoku(colNYUKIN_ITEM_Koshin, True, nykkmk_kbn)
        '控除入金の入金項目
        nykkmk_kbn.Clear()
        nykkmk_kbn.Add(9)
        Common.SetComboBox.SetCmbNyukinkoumoku((colKOUJO_ITEM_Maitsuki), True, nykkmk_kbn)
        Common.SetComboBox.SetCmbKbn(colTAX_KBN_Maitsuki, True, 22, 0)
        Common.SetComboBox.SetCmbTax(colTAX_RATE_Maitsuki, True)
        Common.SetComboBox.SetCmbNyukinkoumoku((colKOUJO_ITEM_Keiyaku), True, nykkmk_kbn)
        Common.SetComboBox.SetCmbKbn(colTAX_KBN_Keiyaku, True, 22, 0)
        Common.SetComboBox.SetCmbTax(colTAX_RATE_Keiyaku, True)
        Common.SetComboBox.SetCmbNyukinkoumoku(colKOUJO_ITEM_Koshin, True, nykkmk_kbn)
        Common.SetComboBox.SetCmbKbn(colTAX_KBN_Koshin, True, 22, 0)
        Common.SetComboBox.SetCmbTax(colTAX_RATE_Koshin, True)

        '物件/契約情報
        Dim commonkbn As New List(Of Integer)

        commonkbn.Add(2)  '契約中のみ
        Common.SetComboBox.SetCmbKbnCd(cmbKEIYAKU_STATUS_DEFAULT, True, 18, commonkbn, 0)

        Common.SetComboBox.SetCmbKbn(Me.cmbSEIKYU_MONTH_KBN, True, 10, 0)             '請求月区分
        Common.SetComboBox.SetCmbKbn(Me.cmbSEIKYU_DATE, True, 12, 0)                  '請求日

    End Sub

    '更新権限チェックの制御　起動時にセット
    'データセットするメソッド
    Private Function SetUpd() As Boolean

        ' Loaders run in a fixed order, each only if every earlier one returned True, so the first
        ' False skips the rest. GetConfigCompanyId must come first because GetCompany queries by
        ' the _intCompanyId it sets.
        Try
            '各リストボックスをクリアする
            Init()

            'お知らせ一覧画面の表示部分の設定一覧
            lblMessage.Text = "「お知らせ一覧」画面の各集計表示部・背景色設定用　しきい値"

            Dim blnRtn As Boolean

            blnRtn = Me.GetConfigCompanyId()
            If blnRtn = True Then
                blnRtn = Me.GetCompany()
            End If

            If blnRtn = True Then
                blnRtn = Me.GetTax()
            End If

            If blnRtn = True Then
                blnRtn = Me.GetCompany_Kouza()
            End If

            If blnRtn = True Then
                blnRtn = Me.GetRule_Seikyu(1)
            End If
            If blnRtn = True Then
                blnRtn = Me.GetRule_Seikyu(2)
            End If
            If blnRtn = True Then
                blnRtn = Me.GetRule_Seikyu(3)
            End If
            If blnRtn = True Then
                blnRtn = Me.GetRule_Kojo(1)
            End If
            If blnRtn = True Then
                blnRtn = Me.GetRule_Kojo(2)
            End If
            If blnRtn = True Then
                blnRtn = Me.GetRule_Kojo(3)
            End If
            '2023/01/23
            If blnRtn = True Then
                blnRtn = GetSogo_Koza()
            End If

            If blnRtn = True Then
                blnRtn = Me.GetFurikae_Info()  '振替依頼
            End If
            ' Filling the controls raised ControlsChanged through the handlers wired in
            ' SetCtrlEvent, so _flgDirty and each _blnUpd flag are reset here. From then on they
            ' reflect only user edits. On failure the flags are left as loading set them.
            If blnRtn = True Then
                _flgDirty = False
                _blnUpdTax = False
                _blnUpdBank = False
                _blnUpdSeikyuNyukin_Maitsuki = False
                _blnUpdSeikyuNyukin_Keiyaku = False
                _blnUpdSeikyuNyukin_Koshin = False
                _blnUpdKojoNyukin_Maitsuki = False
                _blnUpdKojoNyukin_Keiyaku = False
                _blnUpdKojoNyukin_Koshin = False
                _blnUpdCompany = False
            Else
                'フォームを閉じる
                Return False
            End If
            'フォーカスを先頭に
            Me.tabMain.SelectedTab = Me.tabGeneral
            Me.tabSub.SelectedTab = Me.tabBase
            Me.txtCOMPANY_MEI.Focus()

            Return True

        Catch ex As Exception
            ' Any exception in the chain shows its message, logs the stack trace under this
            ' method's name, and returns False, which makes the Load handler close the form.
            MessageBox.Show(ex.Message)

            Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            'フォームを閉じる
            Return False
        End Try

    End Function

    'クリア
    Private Sub Init()

        Dim cmnClass As New Common
        Dim aryControls() As Control
        Dim c As Control

        ' Select Case True takes the first case whose name test holds, so a control whose name
        ' contains both "lbl" and "cmb" is treated as a label. lblMessage is emptied here as well,
        ' which is why SetUpd sets its text only after Init.
        aryControls = cmnClass.GetAllControls(Me)
        For Each c In aryControls
            Select Case (True)
                Case c.Name.Contains("lbl"), c.Name.Contains("txt")
                    ' "" rather than Nothing: Mono's MaskedTextBox (txtPOST_CD) throws on Nothing.
                    c.Text = ""
                    ' This runs for every label and text box, after that control's own Text is
                    ' emptied. lblRow therefore ends as "-1" even when the loop itself has just
                    ' blanked it.
                    lblRow.Text = -1
                Case c.Name.Contains("cmb")
                    ' This needs the combo to hold items already, which SetCmb provides before
                    ' SetUpd runs.
                    DirectCast(c, ComboBox).SelectedIndex = 0
                    c.Controls.Clear()
                Case c.Name.Contains("dgv")
                    DirectCast(c, DataGridView).Rows.Clear()
                Case c.Name.Contains("grpCALC_RULE_KBN")
                    ' Visiting the group box resets the calculation rule to optTEIRITSU, whatever
                    ' option was checked before.
                    optTEIRITSU.Checked = True '集計区分
            End Select
        Next

    End Sub

    '会社キー
    Private Function GetConfigCompanyId() As Boolean

        Dim dispMsg As New CommonMsg
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            ' A missing Company_id key yields Nothing, and Integer.Parse then throws
            ' ArgumentNullException; a non-numeric value throws FormatException. Both reach the
            ' catch, show E0028 and return False, which stops SetUpd's chain before any company
            ' data loads.
            _intCompanyId = Integer.Parse(System.Configuration.ConfigurationManager.AppSettings.Get("Company_id"))
            Return True
        Catch ex As Exception
            dispMsg.DispMsg("E0028", _strDefaultFormText, "設定ファイルの会社キーの取得", "", "", "", "")
            logger.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    '会社マスタ
    Private Function GetCompany() As Boolean

        Dim dspMsg As New CommonMsg
        Dim cmnFm As New CommonFormat

        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim sql = New System.Text.StringBuilder()
            Dim dt = New DataTable
            Dim dtResult = New DataTable

            ' The company row is looked up by the configured id, passed as a SmallInt parameter
            ' rather than written into the SQL text.
            sql.Append("SELECT * FROM M_COMPANY ")
            sql.Append("WHERE COMPANY_ID = @COMPANY_ID ")

            'パラメータ設定
            dt = CreateParamDataTable()
            AddParamDataTable(dt, "@COMPANY_ID", SqlDbType.SmallInt, _intCompanyId)

            dtResult = GetDataTable(sql.ToString, dt)
            logger.Info(mdlCommandTextWithParameters)

            ' No row for the id shows E0022 and fails the load. When rows come back, only the
            ' first one is displayed and used.
            If dtResult.Rows.Count = 0 Then
                dspMsg.DispMsg("E0022", _strDefaultFormText, "会社マスタ", "", "", "", "")
                Return False
            End If

            '画面項目に値設定
            If DispCompany(dtResult.Rows(0)) = False Then
                dspMsg.DispMsg("E0028", _strDefaultFormText, "会社情報の表示", "", "", "", "")
                Return False
            End If

            ' _beforeUpdateTime is set only after DispCompany succeeds, so a failed display leaves
            ' its earlier value unchanged.
            _beforeUpdateTime = cmnFm.CNGStringDateTime(dtResult.Rows(0).Item("UPDATETIME")) '2021/05/11

            Return True
        Catch ex As Exception
            ' Any exception during the query or display shows E0028 for the company fetch, logs
            ' the stack trace and returns False.
            dspMsg.DispMsg("E0028", _strDefaultFormText, "会社情報の取得", "", "", "", "")
            logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function

End Class
