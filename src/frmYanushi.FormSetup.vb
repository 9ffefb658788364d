' Sets up the frmYanushi form and its controls. The constructor stores the processing mode, the
' parent list form and an owner ID. The Load handler then wires keyboard and change events on the
' tab pages, applies the YANUSHI_02 permission check, fills the combo boxes and hands off to
' SetIns, SetUpd or SetDel according to the mode. Enter moves focus like Tab except inside grids.
' A click on a bank search cell opens frmFinancial and disables this form.
Partial Public Class frmYanushi
    Inherits System.Windows.Forms.Form

    Public Sub New(ByVal frmOya As frmYanushiList, ByVal mode As Integer, Optional ByVal targetOWNERID As Integer = -1)
        MyBase.New()
        ' intMode is set before InitializeComponent and is read only in the Load handler, where 1
        ' calls SetIns, 2 calls SetUpd, 3 calls SetDel, and any other value shows message E0028
        ' instead.
        intMode = mode

        ' この呼び出しは、Windows フォームデザイナに必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me._frmYanushiList = frmOya
        ' When the caller passes no owner ID, this stays -1.
        Me._OWNER_ID = targetOWNERID
        ' This is read after InitializeComponent, so it holds the caption the designer assigned.
        _strDefaultFormText = MyBase.Text
    End Sub

    ''' <summary>
    ''' 権限の制約で変更できない仕様が、印刷の都合上は入力できた方が良い場合に
    ''' 入力をさせたり、禁止したりするフラグ。
    ''' </summary>
    Private _ShowPostal As Boolean = False
    Public Property ShowPostal() As Boolean
        Get
            Return _ShowPostal
        End Get
        Set(ByVal value As Boolean)
            _ShowPostal = value
        End Set
    End Property

    ''' <summary>
    ''' yanushi001からダブルクリック等で詳細表示するときにtrue
    ''' </summary>
    Private _ShowYanushi As Boolean = False
    ''' <summary>
    ''' When True, clicking the bank search cell can still add a spare grid row, but it does not
    ''' open frmFinancial.
    ''' </summary>
    Public Property ShowYanushi() As Boolean
        Get
            Return _ShowYanushi
        End Get
        Set(ByVal value As Boolean)
            _ShowYanushi = value
        End Set
    End Property

    ''' <summary>
    ''' This name is passed to CreateCustomLog when the form loads.
    ''' </summary>
    Private _log4netLogName As String = "家主入力"

    '**********************************
    'フォームロード時処理
    '返　値　なし
    '引き数　sender（呼出し元）
    '　　　　e（引き数)
    '機　能　画面が表示された時のイベント
    '**********************************
    Private Sub frmYanushi_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' KeyPreview lets FrmYanushi_KeyDown see keys before the focused control does, which the
        ' Enter-as-Tab handling needs.
        Me.KeyPreview = True '画面のキーを有効にする
        AddHandler Me.KeyDown, AddressOf FrmYanushi_KeyDown

        ' The change handlers are attached before SetCmb and the mode setup run, so any value
        ' changes those steps cause also go through ControlsChanged.
        SetCtrlEvent()
        '------権限セットここから-------------------------------------------------------------

        'メッセージクラスのインスタンス生成
        Dim cm As New CommonMsg
        'ログクラスのインスタンス生成
        Call CreateCustomLog(_log4netLogName)

        '操作権限設定
        Call SosaKengen()

        'コンボボックス名設定
        Call SetCmb()

        '処理モードによって画面を初期設定
        Select Case intMode
            Case 1
                Call SetIns()
            Case 2
                Call SetUpd()
            Case 3
                Call SetDel()
            Case Else
                ' On an invalid mode only the message is shown, and the form stays open with no
                ' mode setup applied.
                cm.DispMsg("E0028", Me.Text, "処理モードが不正なため家主入力の起動", "", "", "", "")
        End Select

        ' tabKouza is selected briefly so that ClearSelection acts on dgvBankList while its page
        ' is shown. The form then opens on tabBase.
        tabMain.SelectedTab = tabKouza
        Me.dgvBankList.ClearSelection()
        tabMain.SelectedTab = tabBase
    End Sub

    Private Sub DgvBankList_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvBankList.CellContentClick
        ' A RowIndex of -1 is the header row, so this only reacts to clicks on data cells in the
        ' search button column.
        If e.RowIndex >= 0 AndAlso CType(sender, DataGridView).Columns(e.ColumnIndex).Name = Me.colBank_Search.Name Then
            '金融機関検索ボタン
            If Me.dgvBankList.Rows.Count - 1 = Me.dgvBankList.CurrentRow.Index Then
                ' This keeps a spare row below the current one. For example, with 3 rows and the
                ' current row at index 2, a fourth row is added.
                Me.dgvBankList.Rows.Add()
            End If
            If Not Me.ShowYanushi Then
                ' frmFinancial receives this form and the clicked row index.
                Dim frm As New frmFinancial(Me, e.RowIndex, -1, "")
                frm.Owner = Me
                frm.Show()
                frm.Activate()
                ' Disabling this form keeps the user on frmFinancial, even though it is opened
                ' with Show rather than ShowDialog.
                Me.Enabled = False
            End If
        End If
    End Sub

    Private Sub SetCtrlEvent()
        ' SetEvent visits only the direct children of each container, so the two group boxes are
        ' passed separately to reach their radio buttons.
        SetEvent(Me.tabBase.Controls)
        SetEvent(Me.tabRenraku.Controls)
        SetEvent(Me.tabSofu.Controls)
        SetEvent(Me.tabKouza.Controls)
        SetEvent(Me.grpOWNER_KBN.Controls)
        SetEvent(Me.grpGENDER.Controls)
    End Sub

    Private Sub SetEvent(ByVal Controls As Object)
        For Each ctrl As Control In Controls
            If TypeOf ctrl Is TextBox Then
                ' Text boxes with IME disabled get a key filter chosen by name. MAIL is tested
                ' first, so a name containing both MAIL and TEL gets TextBox_KeyPress. POST_CD,
                ' TEL, FAX and MOBILE names get the digits-and-hyphen filter, and every other name
                ' gets the digits-only filter.
                If CType(ctrl, TextBox).ImeMode = ImeMode.Disable Then
                    If CType(ctrl, TextBox).Name.Contains("MAIL") Then
                        AddHandler CType(ctrl, TextBox).KeyPress, AddressOf TextBox_KeyPress
                    ElseIf CType(ctrl, TextBox).Name.Contains("POST_CD") Or
                        CType(ctrl, TextBox).Name.Contains("TEL") Or
                        CType(ctrl, TextBox).Name.Contains("FAX") Or
                        CType(ctrl, TextBox).Name.Contains("MOBILE") Then
                        AddHandler CType(ctrl, TextBox).KeyPress, AddressOf NumericHyphenText_KeyPress
                    Else
                        AddHandler CType(ctrl, TextBox).KeyPress, AddressOf NumericText_KeyPress
                    End If
                Else
                    AddHandler CType(ctrl, TextBox).KeyPress, AddressOf TextBox_KeyPress
                End If
                AddHandler CType(ctrl, TextBox).TextChanged, AddressOf ControlsChanged
            End If
            If TypeOf ctrl Is ComboBox Then
                AddHandler CType(ctrl, ComboBox).SelectedValueChanged, AddressOf ControlsChanged
            End If
            If TypeOf ctrl Is DataGridView Then
                AddHandler CType(ctrl, DataGridView).CellValueChanged, AddressOf ControlsChanged
            End If
            If TypeOf ctrl Is CustomDataGridView Then
                AddHandler CType(ctrl, CustomDataGridView).CellValueChanged, AddressOf ControlsChanged
            End If
            If TypeOf ctrl Is NullableDateTimePicker2 Then
                AddHandler CType(ctrl, NullableDateTimePicker2).ValueChanged, AddressOf ControlsChanged
                ' KeyDown is also routed to ControlsChanged, so key presses on the date picker
                ' count as changes too.
                AddHandler CType(ctrl, NullableDateTimePicker2).KeyDown, AddressOf ControlsChanged
            End If
            If TypeOf ctrl Is RadioButton Then
                AddHandler CType(ctrl, RadioButton).CheckedChanged, AddressOf ControlsChanged
            End If
            If TypeOf ctrl Is MaskedTextBox Then
                ' Masked boxes always get the digits-and-hyphen filter, whatever their name.
                AddHandler CType(ctrl, MaskedTextBox).KeyPress, AddressOf NumericHyphenText_KeyPress
                AddHandler CType(ctrl, MaskedTextBox).TextChanged, AddressOf ControlsChanged
            End If
        Next
    End Sub

    Private Sub FrmYanushi_KeyDown(sender As Object, e As KeyEventArgs)
        Dim activeControlName As String = ""
        If Not Me.ActiveControl Is Nothing Then
            ' A control's ToString begins with its type name, so a grid's cell editing control
            ' also matches "DataGridView" below and keeps its normal Enter behavior.
            activeControlName = Me.ActiveControl.ToString
        End If
        'グリッドに入力する可能性の吸っているコントロール以外でEnterが押されたら
        If Not (activeControlName.Contains("DataGridView") Or activeControlName.Contains("dgv")) Then
            If e.KeyCode = Keys.Enter Then
                ' Enter moves focus forward and Shift+Enter moves it backward. Setting Handled
                ' stops the Enter key from reaching the control.
                ProcessTabKey(Not e.Shift)
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' テキストボックス入力チェック（半角文字）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim cm As Common = New Common()
        ' A new Common instance is created on each key press, and the check itself is delegated to
        ' it.
        cm.TextBox_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' テキストボックス入力チェック（半角数字）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub NumericText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim cm As Common = New Common()
        cm.NumericText_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' テキストボックス入力チェック（半角数字'-'）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub NumericHyphenText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim cm As Common = New Common()
        cm.NumericHyphenText_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' 操作権限設定
    '''     'YANUSHI_02:家主入力・登録
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SosaKengen()
        Dim cm As New Common

        ' Users without YANUSHI_02 have every control whose name contains "btn" disabled, across
        ' all controls that GetAllControls returns.
        If Not cm.isSosakengen(CommonMdl.sLoginInfo.LoginUserID, "YANUSHI_02") Then

            Dim arrAllControls() As Control = cm.GetAllControls(Me)

            For Each ctrl1 As Control In arrAllControls
                'ボタンを操作不可
                If ctrl1.Name.Contains("btn") Then ctrl1.Enabled = False
            Next
        End If

        ' btnEnd is enabled after the loop, so the form can always be closed even when the loop
        ' disabled it.
        btnEnd.Enabled = True     '終了ボタンは常に操作可

    End Sub

    ''' <summary>
    ''' コンボボックスを表示させる
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetCmb()

        'ヘッダー部　敬称
        Common.SetComboBox.SetCmbKeisho(cmbOWNER_KEISHO)
        'ヘッダー部　電話区分
        Common.SetComboBox.SetCmbKbn(cmbP_TEL_KBN, False, 50, 0)
        'ヘッダー部　メール区分
        Common.SetComboBox.SetCmbKbn(cmbP_MAIL_KBN, False, 51, 0)
        '連絡先　敬称
        Common.SetComboBox.SetCmbKeisho(cmbRENRAKU_KEISHO)
        '連絡先　電話区分
        Common.SetComboBox.SetCmbKbn(cmbRENRAKU_P_TEL_KBN, False, 50, 0)
        '送付先　敬称
        Common.SetComboBox.SetCmbKeisho(cmbSOFU_KEISHO)
        '送付先　送付区分
        SetCmbKbn_OwnSohu(cmbSOFU_KBN, True, 52, 0)

        '口座区分
        Common.SetComboBox.SetCmbKbn(colKOUZA_KIND, True, 24, 0)

    End Sub

End Class
