' Sets up the property entry form and the state it shares across its partial class. The
' constructor stores the parent list form, the processing mode and the list row passed in. The
' Load handler then wires keyboard and change events, fills the combo boxes, runs the new, update
' or delete setup chosen by the mode, and finally applies operation permissions. SetCtrlEvent
' names the containers, and SetEvent attaches input filters and change handlers to their child
' controls. The parent list form is re-enabled both by the end button and when this form is
' disposed.
Partial Public Class frmBukkenEnt
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナーで必要です。"
#End Region

    ''' <summary>
    ''' Filled in the constructor from the optional argument; sUserMst and sYanushiMst are not
    ''' assigned in this code.
    ''' </summary>
    Public Property sBukkenList As CommonStruct.BukkenList
    Public Property sUserMst As CommonStruct.UserMst
    Public Property sYanushiMst As CommonStruct.YanushiMst

    ''' <summary>
    ''' Logger name passed to CreateCustomLog during Load.
    ''' </summary>
    Dim _log4netLogName As String = "物件登録"

    '呼び出し側のFormと部屋登録Formインスタンスを受けるためのフィールド(private)
    Private WithEvents _frmRoomEnt As frmRoomEnt
    Private WithEvents _frmParkEnt As frmRoomEnt_Park
    Private WithEvents _frmSokinrule As frmSokinrule

    ''' <summary>
    ''' Backing fields for the ShowPostal, ShowOwnerKensaku and ShowUserKensaku properties, so other
    ''' forms can set them.
    ''' </summary>
    Private _ShowPostal As Boolean = False               '郵便番号検索画面表示フラグ
    Private _ShowOwnerKensaku As Boolean = False         'オーナー検索画面表示フラグ
    Private _ShowUserKensaku As Boolean = False          '利用者検索画面表示フラグ
    Private _flgDirty As Boolean = False                 '変更があったか示すフラグ
    Private _isValidationFailed As Boolean = False '保存時に入力チェックに失敗したか示すフラグ
    Private _isEntryEndDate As Boolean = False
    '**********************************************************
    '処理名：コンストラクタ　_Frm_Load
    '機能　：初期表示時の処理
    '返り値：
    '引数　：ByVal frmBL As frmBukkenList:親画面
    '　　　：ByVal mode As Integer:処理モード
    '　　　：ByVal structBukkenList As struct_bukkenList=Nothing : 物件一覧から渡された構造体
    '備考　：
    '**********************************************************
    Public Sub New(ByVal frmOya As frmBukkenList, ByVal mode As Integer, Optional ByVal structBukkenList As Object = Nothing)
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '親フォームのオブジェクト変数にセットする
        _frmBL = frmOya

        intMode = mode

        ' The argument is cast to CommonStruct.BukkenList, and its BukkenID is copied to
        ' _bukkenID, so the record ID comes from what the list screen passes.
        sBukkenList = CType(structBukkenList, CommonStruct.BukkenList)
        _bukkenID = sBukkenList.BukkenID

        ' The caption is saved right after InitializeComponent, before any mode-specific setup
        ' could change Me.Text.
        _strDefaultFormText = Me.Text

    End Sub

    Public Property ShowPostal() As Boolean
        Get
            Return _ShowPostal
        End Get
        Set(ByVal value As Boolean)
            _ShowPostal = value
        End Set
    End Property

    Public Property ShowUserKensaku() As Boolean
        Get
            Return _ShowUserKensaku
        End Get
        Set(ByVal value As Boolean)
            _ShowUserKensaku = value
        End Set
    End Property

    Public Property ShowOwnerKensaku() As Boolean
        Get
            Return _ShowOwnerKensaku
        End Get
        Set(ByVal value As Boolean)
            _ShowOwnerKensaku = value
        End Set
    End Property

    ''' <summary>
    ''' Re-enables the parent list however the form ends up disposed, not only through the end
    ''' button.
    ''' </summary>
    Private Sub Frm_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        _frmBL.Enabled = True

    End Sub

    '**********************************************************
    '処理名：終了ボタン押下時処理
    '機能　：終了処理
    '返り値：なし
    '引数　：Sender As System.Object : コントロール自体
    '　　　：e As System.EventArgs : イベント引数
    '備考　：
    '**********************************************************
    Private Sub BtnEnd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        ' Re-enabling here before Close is repeated by Frm_Disposed; setting Enabled twice has no
        ' further effect.
        _frmBL.Enabled = True
        Me.Close()
    End Sub

    Private Sub frmBukkenEnt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Top = 11
        Me.Left = 11

        '-----Enter,Tabキーの全動作実装
        '現在のフォームのKeyPreviewをtrueにする
        Me.KeyPreview = True

        'イベントハンドラを追加
        AddHandler KeyDown, AddressOf frmBukkenEnt_Keydown

        'コントロールイベントをセット
        SetCtrlEvent()
        'カスタムロガー作成
        CreateCustomLog(_log4netLogName)
        'コンボボックスにデータを設定
        SetCmb()

        Dim objCommonMsg As New CommonMsg

        ' Mode 1 is new, 2 update and 3 delete; any other value, for example 0, only shows message
        ' E0028 and skips the mode setup.
        Select Case intMode
            Case 1    '新規追加モード
                '新規処理
                SetIns()
            Case 2    '更新処理モード
                '更新処理
                SetUpd()
            Case 3    '削除処理モード
                '更新処理
                SetDel()
            Case Else
                objCommonMsg.DispMsg("E0028", Me.Text, "処理モードが不正なため物件登録の起動", "", "", "", "")
        End Select

        lblMessage.Text = "「お知らせ一覧」画面の各集計表示部・背景色設定用　しきい値" & vbNewLine & "「管理情報設定」画面の設定と別に、物件ごとのしきい値を設定できます"

        '操作権限なし判定
        SosaKengen()
    End Sub

    'パネルごとに画面の項目あげていってイベントセット
    Private Sub SetCtrlEvent()
        ' SetEvent only walks the direct children of each container, so nested panels and tabs
        ' must each be listed to get handlers.
        SetEvent(pnlBukkenInfo.Controls)

        SetEvent(tabBase.Controls)

        SetEvent(tabRentDepositKouza.Controls)

        SetEvent(pnlRentDepositKouza.Controls)

        SetEvent(grpRent_nyukin_kbn.Controls)

        SetEvent(pnlMaituki.Controls)

        SetEvent(pnlKeiyaku.Controls)

        SetEvent(pnlKeiyakuCtlDefault.Controls)

        SetEvent(tabBukkenOwn.Controls)

        SetEvent(pnlBukkenOwn.Controls)

        SetEvent(tabSokin.Controls)

        SetEvent(pnlRoom.Controls)

        SetEvent(pnlParking.Controls)

        SetEvent(tabOshirase.Controls)

        SetEvent(grpMokuhyo.Controls)
    End Sub

    'イベントハンドラをセットするメソッド
    Private Sub SetEvent(ByVal Controls)
        ' Controls is untyped and late bound, and each item is cast to Control as it is read.
        For Each targetControl As Control In Controls
            '項目ごとにイベントをセット
            If TypeOf targetControl Is TextBox Then
                ' A Disabled IME mode marks a numeric-only field; a name containing POST_CD also
                ' allows hyphens, for postal codes.
                If DirectCast(targetControl, TextBox).ImeMode = ImeMode.Disable Then
                    'IMEモード：Disableの項目に関して、数字専用フォーマットを設定
                    If DirectCast(targetControl, TextBox).Name.Contains("POST_CD") Then
                        AddHandler DirectCast(targetControl, TextBox).KeyPress, AddressOf NumericHyphenText_KeyPress
                    Else
                        AddHandler DirectCast(targetControl, TextBox).KeyPress, AddressOf NumericText_KeyPress
                    End If
                Else
                    AddHandler DirectCast(targetControl, TextBox).KeyPress, AddressOf TextBox_KeyPress
                End If
                AddHandler DirectCast(targetControl, TextBox).TextChanged, AddressOf ControlsChanged
            End If
            If TypeOf targetControl Is ComboBox Then
                AddHandler DirectCast(targetControl, ComboBox).SelectedValueChanged, AddressOf ControlsChanged
            End If
            If TypeOf targetControl Is DataGridView Then
                AddHandler DirectCast(targetControl, DataGridView).CellValueChanged, AddressOf ControlsChanged
            End If
            If TypeOf targetControl Is CustomDataGridView Then
                AddHandler DirectCast(targetControl, CustomDataGridView).CellValueChanged, AddressOf ControlsChanged
            End If
            If TypeOf targetControl Is NullableDateTimePicker2 Then
                AddHandler DirectCast(targetControl, NullableDateTimePicker2).ValueChanged, AddressOf ControlsChanged
                AddHandler DirectCast(targetControl, NullableDateTimePicker2).TextChanged, AddressOf ControlsChanged
                ' KeyDown is also routed to ControlsChanged, so a key press in the picker reaches
                ' it even when neither the value nor the text changes.
                AddHandler DirectCast(targetControl, NullableDateTimePicker2).KeyDown, AddressOf ControlsChanged
            End If
            If TypeOf targetControl Is RadioButton Then
                AddHandler DirectCast(targetControl, RadioButton).CheckedChanged, AddressOf ControlsChanged
            End If
            If TypeOf targetControl Is CheckBox Then
                AddHandler DirectCast(targetControl, CheckBox).CheckedChanged, AddressOf ControlsChanged
            End If
            If TypeOf targetControl Is MaskedTextBox Then
                AddHandler DirectCast(targetControl, MaskedTextBox).TextChanged, AddressOf ControlsChanged
            End If
        Next
    End Sub

    Private Sub frmBukkenEnt_Keydown(sender As Object, e As System.Windows.Forms.KeyEventArgs)

        Dim activeControl As Control = Me.ActiveControl
        Dim controlTypeName As String = ""

        'activeControlがnullでない場合、型名を取得
        If activeControl IsNot Nothing Then
            ' ToString begins with the control's type name, so the test below can find grids by
            ' that name.
            controlTypeName = activeControl.ToString()
        End If

        ' Inside a grid, Enter is left to the grid; elsewhere Enter moves focus forward, and
        ' Shift+Enter moves it back because ProcessTabKey receives False.
        If Not (controlTypeName.Contains("DataGridView") Or controlTypeName.Contains("dgv")) Then

            If e.KeyCode = Keys.Enter Then

                Me.ProcessTabKey(Not e.Shift)
                ' Marking the key handled stops Enter from reaching the focused control after
                ' focus has moved.
                e.Handled = True

            End If

        End If
    End Sub

    Private Sub TextBox_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        ' Each KeyPress handler hands the event to the matching method of a new Common instance.
        Dim objCmn As New Common
        objCmn.TextBox_KeyPress(sender, e)
    End Sub

    Private Sub NumericText_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim objCmn As New Common
        objCmn.NumericText_KeyPress(sender, e)
    End Sub

    Private Sub NumericHyphenText_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim objCmn As New Common
        objCmn.NumericHyphenText_KeyPress(sender, e)
    End Sub

    Private Sub SosaKengen()

        Dim objCom As New Common

        '操作権限がなかったら、ボタンはすべて押せない
        If Not objCom.isSosakengen(sLoginInfo.LoginUserID, "BUKKEN_ENT_02") Then
            Dim arrControls() As Control
            Dim ctlItem As Control
            arrControls = objCom.GetAllControls(Me)
            For Each ctlItem In arrControls
                If ctlItem.Name.Contains("btn") Then ctlItem.Enabled = False
            Next
        End If

        ' The end button is enabled again after the loop, so a user without permission can still
        ' close the form.
        Me.btnEnd.Enabled = True

    End Sub

End Class
