' Drives the cancellation-entry (解約登録) form through its setup. The constructor stores the parent
' list form, the mode and up to two keys. Load then positions the form, makes Enter move focus,
' attaches change handlers to the controls of each tab, fills the grid and combo lists, and forces
' grid handles into existence. Only after that does it run the loader chosen by the mode and apply
' the permission limits. ControlsChanged feeds the shared flags: _flgDirty records any edit, and a
' set of per-grid flags records which grids were edited.
Imports REMS.CommonConst
Imports REMS.Common
Imports REMS.MainMdl
Imports System.Data.SqlClient
Imports REMS.com

Partial Public Class frmKaiyakuEnt
    ''' <summary>
    ''' 解約登録
    ''' </summary>
    ''' <remarks></remarks>

    Public Property sKYSMst As CommonStruct.KYSMst = Nothing
    Public Property sYanushiMst As CommonStruct.YanushiMst = Nothing
    Public Property sUserMst As CommonStruct.UserMst = Nothing
    ''' <summary>
    ''' Passed to CommonMdl.CreateCustomLog in Load, so it names this form's log.
    ''' </summary>
    Dim _log4netLogName As String = "解約登録"
    ''' <summary>
    ''' Set by ControlsChanged whenever any wired control raises a change event.
    ''' </summary>
    Dim _flgDirty As Boolean = False
    ''' <summary>
    ''' Becomes True only as the very last step of Load, after the mode loader and SosaKengen have
    ''' run.
    ''' </summary>
    Dim _blnFirst As Boolean = False
    Dim comMsg As New CommonMsg
    Dim comCtl As New CommonControl
    Dim com As New Common

    ''' <summary>
    ''' Per-grid change flags, set in ControlsChanged by matching the sender's Name against exact
    ''' grid names such as "dgvKaiyakutsuki".
    ''' </summary>
    Dim _blnUpdKaiyakutsuki As Boolean = False
    Dim _blnUpdAzukari As Boolean = False
    Dim _blnUpdKaiyakuhi As Boolean = False
    Dim _blnUpdSeikyu As Boolean = False
    Dim _blnUpdYanushi As Boolean = False

    '送金(他)追加
    Dim _blnUpdKaiyakutsuki_Sokin As Boolean = False
    Dim _blnUpdKaiyakuhi_Sokin As Boolean = False
    Dim _blnUpdKaiyakutsuki_Koujo_Sokin As Boolean = False
    Dim _blnUpdKaiyakuhi_Koujo_Sokin As Boolean = False

    Dim _bkKaiyakutsuki As New DataTable

    Private _isValidationFailed As Boolean = False

    '呼び出し元親フォーム
    '契約番号
    '解約番号
    '処理モード


    'コンストラクタ
    Public Sub New(ByVal frmOya As frmKeiyakuList, _
                   ByVal Mode As Integer, _
                   Optional ByVal Key As Object = Nothing, _
                   Optional ByVal Key2 As Object = Nothing, _
                   Optional ByVal targetUserInfo As Object = Nothing)

        ' この呼び出しは、Windowsフォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _frmKL = frmOya

        ' The mode decides which loader Load runs: 1 runs setIns, 2 runs setUpd, 3 runs SetDel.
        ' Any other value only shows message E0028. The mode is also checked again in SosaKengen.
        intMode = Mode
        sTargetUserInfo = targetUserInfo
        _Key = Key
        _Key_2 = Key2

        ' Holds the title as set by the designer, captured before anything at run time can change
        ' Me.Text.
        _strDefaultFormText = Me.Text

    End Sub

    ''' <summary>
    ''' setEvent attaches this handler to text boxes whose ImeMode is not Disable. The key filtering
    ''' itself is done by Common.
    ''' </summary>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        com.TextBox_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' setEvent attaches this handler to text boxes with ImeMode.Disable, so those boxes go through
    ''' the numeric key filter.
    ''' </summary>
    Private Sub NumericText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        com.NumericText_KeyPress(sender, e)
    End Sub

    Private Sub NumericHyphenText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        com.NumericHyphenText_KeyPress(sender, e)
    End Sub

    Private Sub NumericHyphenDotText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Uses a Common created just for this call rather than the form-level com field.
        Dim com As New Common
        com.NumericHyphenDotText_KeyPress(sender, e)
    End Sub

    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        ' The owner is re-enabled before closing, so focus can return to it when this form goes
        ' away.
        Me.Owner.Enabled = True
        Me.Close()
    End Sub

    Private Sub frmKaiyakuEnt_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Runs however the form ends up disposed, so the parent list form _frmKL is re-enabled
        ' even if btnEnd was never used.
        _frmKL.Enabled = True
    End Sub

    ''' <summary>
    ''' 画面Load
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmKaiyakuEnt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' 画面位置
        Me.Top = 11
        Me.Left = 11

        ' キープレビュー設定
        Me.KeyPreview = True
        ' KeyPreview makes the form receive KeyDown before the focused control, which
        ' frmKaiyakuEnt_KeyDown needs to turn Enter into tab moves.
        AddHandler Me.KeyDown, AddressOf frmKaiyakuEnt_KeyDown

        'イベント
        setCtrlEvent()

        'ログ作成
        CommonMdl.CreateCustomLog(_log4netLogName)

        'コンボボックス作成
        setCmb()

        ' Mono creates a grid's handle only when its tab is first shown, and then removes the new
        ' row (RowsRemoved), which marks that grid changed; creating the handles here, before the
        ' loaders run and the change flags are reset, keeps that out of the flags.
        For Each dgv As DataGridView In com.GetAllControls(Me).OfType(Of DataGridView)() : Dim h = dgv.Handle : Next

        ' setCtrlEvent and setCmb have already run at this point. The loader therefore fills
        ' controls that already have their handlers and list sources.
        Select Case intMode
            Case 1
                'モードが１のとき新規追加
                setIns()
            Case 2
                '２のとき編集
                setUpd()
            Case 3
                '３のとき削除
                SetDel()
            Case Else
                ' On an invalid mode no loader runs, but SosaKengen still runs and _blnFirst is
                ' still set, so the form stays open and empty.
                comMsg.DispMsg("E0028", Me.Text, "処理モードが不正なため解約登録の起動", "", "", "", "")
        End Select

        '操作制限
        SosaKengen()


        'フラグをたてる
        _blnFirst = True
    End Sub

    ''' <summary>
    ''' エンターキー押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmKaiyakuEnt_KeyDown(sender As Object, e As KeyEventArgs)
        ' If nothing has focus, the name stays empty, and the Enter handling below still applies.
        Dim ls_Name As String = ""
        Dim c As Control = Me.ActiveControl
        If c IsNot Nothing Then

            ' ToString of a control includes its type name, which is how a grid or its editing
            ' control is recognised here.
            ls_Name = c.ToString

        End If

        'データグリッドビューは除外する　2015.2.4
        If Not (ls_Name.Contains("DataGridView") Or ls_Name.Contains("dgv")) Then

            If e.KeyCode = Keys.Enter Then

                ' Enter moves focus to the next control and Shift+Enter to the previous one.
                ' Setting Handled stops the key from reaching the control itself. Grids are
                ' skipped so they keep Enter for their own cell navigation.
                Me.ProcessTabKey(Not e.Shift)
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' コンボボックス作成
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setCmb()

        ' Each column and combo box is filled through Common.SetComboBox. The numeric arguments
        ' are category codes passed through unchanged.
        Common.SetComboBox.SetCmbKbn(Me.cmbSeisan_status, True, 36, 0)

        '精算用
        Dim KOUMOKU_0_List As New List(Of Integer)
        KOUMOKU_0_List.Add(1)
        ' The same KOUMOKU_0_List object is cleared and refilled before each call, so each call
        ' receives only the codes added just before it. For example, colNyukin_Kaiyaku gets {1}.
        Common.SetComboBox.SetCmbNyukinkoumoku(Me.colNyukin_Kaiyaku, True, KOUMOKU_0_List)
        Common.SetComboBox.SetCmbKbn(Me.colZeikubun_Kaiyaku, True, 22, 0)
        Common.SetComboBox.SetCmbTax(Me.colZeiritsu_Kaiyaku, True)
        Common.SetComboBox.SetCmbKbn(Me.colNyukinkubun_Kaiyaku, True, 35, 0)

        KOUMOKU_0_List.Clear()
        KOUMOKU_0_List.Add(4)
        '2014.4最新仕様 2015.1.30

        Dim KOUMOKU_0_NotList As New List(Of Integer)
        KOUMOKU_0_NotList.Add(410)
        KOUMOKU_0_NotList.Add(430)
        KOUMOKU_0_NotList.Add(440)
        KOUMOKU_0_NotList.Add(490)

        ' This column gets {4} together with the second list {410, 430, 440, 490}, and False as
        ' the last argument. The later Seikyu and Yanushi columns pass True instead.
        Common.SetComboBox.SetCmbNyukinkoumoku(Me.colNyukin_Kaiyakuhi, True, KOUMOKU_0_List, KOUMOKU_0_NotList, False)

        Common.SetComboBox.SetCmbKbn(Me.colZeikubun_Kaiyakuhi, True, 22, 0)
        Common.SetComboBox.SetCmbTax(Me.colZeiritsu_Kaiyakuhi, True)
        Common.SetComboBox.SetCmbKbn(Me.colNyukinkubun_Kaiyakuhi, True, 35, 0)

        '精算（解約関連）
        KOUMOKU_0_List.Clear()
        KOUMOKU_0_List.Add(4)
        KOUMOKU_0_List.Add(5)
        KOUMOKU_0_List.Add(6)
        KOUMOKU_0_NotList.Clear()
        KOUMOKU_0_NotList.Add(490)
        ' For colNyukin_Seikyu the first list is {4, 5, 6} and the second is cleared down to
        ' {490}.
        Common.SetComboBox.SetCmbNyukinkoumoku(Me.colNyukin_Seikyu, True, KOUMOKU_0_List, KOUMOKU_0_NotList, True)
        Common.SetComboBox.SetCmbKbn(Me.colZeikubun_Seikyu, True, 22, 0)
        Common.SetComboBox.SetCmbTax(Me.colZeiritsu_Seikyu, True)
        Common.SetComboBox.SetCmbKbn(Me.colNyukinkubun_Seikyu, True, 35, 0)

        '入出金用
        KOUMOKU_0_List.Clear()
        KOUMOKU_0_List.Add(4)
        KOUMOKU_0_List.Add(6)
        KOUMOKU_0_List.Add(8)
        KOUMOKU_0_List.Add(9)
        KOUMOKU_0_NotList.Clear()
        KOUMOKU_0_NotList.Add(490)
        ' For colNyukin_Yanushi the first list becomes {4, 6, 8, 9}, again with {490} as the
        ' second list.
        Common.SetComboBox.SetCmbNyukinkoumoku(Me.colNyukin_Yanushi, True, KOUMOKU_0_List, KOUMOKU_0_NotList, True)
        Common.SetComboBox.SetCmbKbn(Me.colZeikubun_Yanushi, True, 22, 0)
        Common.SetComboBox.SetCmbTax(Me.colZeiritsu_Yanushi, True)
        Common.SetComboBox.SetCmbKbn(Me.colNyukinkubun_Yanushi, True, 35, 0)


        '解約月送金

        KOUMOKU_0_List.Clear()
        KOUMOKU_0_List.Add(1)

        Common.SetComboBox.SetCmbNyukinkoumoku(Me.colNyukin_Kaiyakutsuki_sokin, True, KOUMOKU_0_List)


        '解約月送金（控除）
        KOUMOKU_0_List.Clear()
        KOUMOKU_0_List.Add(9)
        ' The deduction (控除) columns are filled with code {9}, while the matching remittance
        ' columns use {1} and {4}.
        Common.SetComboBox.SetCmbNyukinkoumoku(Me.colKozyo_Kaiyakutsuki_koujo, True, KOUMOKU_0_List)
        Common.SetComboBox.SetCmbKbn(Me.colZeikubun_Kaiyakutsuki_koujo, True, 22, 0)
        Common.SetComboBox.SetCmbTax(Me.colZeiritsu_Kaiyakutsuki_koujo, True)

        '解約費
        KOUMOKU_0_List.Clear()
        KOUMOKU_0_List.Add(4)
        Common.SetComboBox.SetCmbNyukinkoumoku(Me.colNyukin_Kaiyakuhi_sokin, True, KOUMOKU_0_List)

        '解約費（控除）
        KOUMOKU_0_List.Clear()
        KOUMOKU_0_List.Add(9)
        Common.SetComboBox.SetCmbNyukinkoumoku(Me.colKozyo_Kaiyakuhi_koujo, True, KOUMOKU_0_List)
        Common.SetComboBox.SetCmbKbn(Me.colZeikubun_Kaiyakuhi_koujo, True, 22, 0)
        Common.SetComboBox.SetCmbTax(Me.colZeiritsu_Kaiyakuhi_koujo, True)


    End Sub

    ''' <summary>
    ''' コントロールのイベント
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setCtrlEvent()
        '物件情報
        setEvent(tabInfo.Controls)
        '契約情報
        setEvent(tabBase.Controls)
        '精算タブ
        setEvent(tabSeisan.Controls)
        '敷金明細
        setEvent(tabSokin.Controls)
        '契約情報
        setEvent(tabBase.Controls)
        '入金額
        setEvent(tabNyukin.Controls)
        '未入金額
        setEvent(tabMinyukin.Controls)
        '解約
        setEvent(tabKaiyaku.Controls)
        '解約月
        setEvent(tabKeiyakutsuki.Controls)
        '解約費
        setEvent(tabSeisankeiyakusha.Controls)
        '入出金
        setEvent(tabSeisanyanushi.Controls)
        '合計
        setEvent(tabSeisangoukei.Controls)
        '敷金明細
        setEvent(tabSeisan_detail.Controls)

    End Sub

    ''' <summary>
    ''' Looks only at the direct children of the collection it is given. A control nested inside
    ''' another container on a tab page gets no handler unless that container is listed itself.
    ''' </summary>
    Private Sub setEvent(ByVal Controls)
        For Each ctrl As Control In Controls

            If TypeOf ctrl Is TextBox Then
                ' Text boxes with ImeMode.Disable are treated as numeric fields and get the
                ' numeric key filter. All other text boxes get the general one.
                If CType(ctrl, TextBox).ImeMode() = ImeMode.Disable Then
                    AddHandler CType(ctrl, TextBox).KeyPress, AddressOf NumericText_KeyPress
                Else
                    AddHandler CType(ctrl, TextBox).KeyPress, AddressOf TextBox_KeyPress
                End If
                ' Every text box, numeric or not, also reports its changes through
                ' ControlsChanged.
                AddHandler CType(ctrl, TextBox).TextChanged, AddressOf ControlsChanged
            End If

            If TypeOf ctrl Is ComboBox Then
                AddHandler CType(ctrl, ComboBox).SelectedValueChanged, AddressOf ControlsChanged
            End If

            If TypeOf ctrl Is DataGridView Then
                AddHandler CType(ctrl, DataGridView).CellValueChanged, AddressOf ControlsChanged
            End If

            If TypeOf ctrl Is NullableDateTimePicker2 Then
                AddHandler CType(ctrl, NullableDateTimePicker2).ValueChanged, AddressOf ControlsChanged
                ' For this picker, a plain KeyDown also counts as a change, so pressing any key in
                ' it marks the form dirty.
                AddHandler CType(ctrl, NullableDateTimePicker2).KeyDown, AddressOf ControlsChanged
            End If

            If TypeOf ctrl Is DateTimePicker Then
                AddHandler CType(ctrl, DateTimePicker).ValueChanged, AddressOf ControlsChanged
            End If

            If TypeOf ctrl Is RadioButton Then
                AddHandler CType(ctrl, RadioButton).CheckedChanged, AddressOf ControlsChanged
            End If

            If TypeOf ctrl Is CheckBox Then
                AddHandler CType(ctrl, CheckBox).CheckedChanged, AddressOf ControlsChanged
            End If
        Next
    End Sub

    ''' <summary>
    ''' Every wired event marks the form dirty. Only the listed grid names also set a per-grid flag,
    ''' and other controls set nothing more.
    ''' </summary>
    Private Sub ControlsChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        _flgDirty = True
        ' sender.name is resolved late-bound at run time. The match is exact and case-sensitive,
        ' so a grid must keep exactly these names for its flag to be set.
        Select Case sender.name.ToString
            Case "dgvKaiyakutsuki"
                _blnUpdKaiyakutsuki = True
            Case "dgvAzukari"
                _blnUpdAzukari = True
            Case "dgvKaiyakuhi"
                _blnUpdKaiyakuhi = True
            Case "dgvSeikyu"
                _blnUpdSeikyu = True
            Case "dgvYanushi"
                _blnUpdYanushi = True

            '送金(他)追加
            Case "dgvKaiyakutsuki_sokin"
                _blnUpdKaiyakutsuki_Sokin = True
            Case "dgvKaiyakuhi_sokin"
                _blnUpdKaiyakuhi_Sokin = True
            '追加終わり
            Case "dgvKaiyakutsuki_koujo"
                _blnUpdKaiyakutsuki_Koujo_Sokin = True
            Case "dgvKaiyakuhi_koujo"
                _blnUpdKaiyakuhi_Koujo_Sokin = True

        End Select
    End Sub
    ''' <summary>
    ''' コントロール初期化
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub init()
        'L20240823 S
        Dim allControls = com.GetAllControls(Me)
        'L20240823 E

        For Each ctl As Control In allControls
            ' Controls are matched by substrings of their names, checked in order. A name
            ' containing both "lbl" and "dgv" is treated as a label and has its text cleared.
            If ctl.Name.Contains("lbl") Or ctl.Name.Contains("txt") Then
                ctl.Text = Nothing
            ElseIf ctl.Name.Contains("cmb") Then
                ' A control named with "cmb" is reset only if it really is a ComboBox, and
                ' SelectedIndex -1 leaves nothing selected.
                If TypeOf ctl Is ComboBox Then CType(ctl, ComboBox).SelectedIndex = -1
            ElseIf ctl.Name.Contains("dgv") Then
                ' This cast has no type check, so every control whose name contains "dgv" must be
                ' a DataGridView or the cast throws.
                CType(ctl, DataGridView).Rows.Clear()
            End If
        Next
    End Sub

    ''' <summary>
    ''' 操作制限
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SosaKengen()
        ' Without permission "KAIYAKU_ENT_02", every control whose name contains "btn" is
        ' disabled. Because this runs after the mode loader, it also overrides whatever state the
        ' loader left.
        If Not com.isSosakengen(CommonMdl.sLoginInfo.LoginUserID, "KAIYAKU_ENT_02") Then
            Dim allControls = com.GetAllControls(Me)

            For Each ctl As Control In allControls
                If ctl.Name.Contains("btn") Then
                    ctl.Enabled = False 'ボタンを無効にするには、Enabledプロパティセットする
                End If
            Next ctl
        End If
        ' btnEnd is re-enabled in every case, so the user can always close the form.
        btnEnd.Enabled = True
        '新規のとき実行ボタンを無効に
        If intMode = 1 Then
            ' In mode 1, btnExec starts disabled whatever the user's permission.
            btnExec.Enabled = False
        End If
    End Sub

End Class
