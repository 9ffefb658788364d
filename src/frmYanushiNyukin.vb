' Lets the user register, change or delete one payment against one owner or vendor billing line,
' and keeps the line's and the bill header's paid totals in step with the payment rows. On load
' the form fills its labels from the billing line (getSeikyu). Then, by the mode given to the
' constructor, it either leaves the entry fields empty or loads the existing payment (getNyukin),
' and finally applies button permissions. The execute button validates and then runs one
' transaction whose helpers all share one SqlCommand: an insert, or a timestamp-checked update or
' delete, each paired with adding a signed amount to the line total and the header total. When the
' form is disposed, the list form that opened it is enabled again and searched again.
Option Explicit On

Imports log4net

Public Class frmYanushiNyukin
    Inherits Form

#Region "項目宣言"
    'ロガー名
    Private ReadOnly _log4netLogName As String = "家主・業者入金"

    ''' <summary>
    ''' Title passed to most messages. It starts as the designer's title and is replaced by the
    ''' mode-specific title in setIns, setUpd or setDel.
    ''' </summary>
    Private _strDefaultFormText As String

    ''' <summary>
    ''' List form that opened this one. The Disposed handler enables it and reruns its search, so
    ''' the constructor must receive a non-null form or that handler throws.
    ''' </summary>
    Private _frmYanushiNyukinList As frmYanushiNyukinList
    Private com As New Common
    Private comMsg As New CommonMsg
    ''' <summary>
    ''' Read by Load, btnExc_Click and SaveDataCheck. A value outside 1 to 3 is reported in Load,
    ''' and the confirmation step in btnExc_Click refuses it, so nothing is saved.
    ''' </summary>
    Private ReadOnly intMode As Integer       'フォームモード(1:新規 2:変更 3:削除)
    ''' <summary>
    ''' Raised by every change handler wired in setEvent and by the payment-date handler. In
    ''' register and update modes, SaveDataCheck refuses to save while it is False. Only setUpd
    ''' lowers it again.
    ''' </summary>
    Private _flgDirty As Boolean = False
    Property sBukkenList As CommonStruct.BukkenList = Nothing

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(frmOya As frmYanushiNyukinList, mode As Integer, Optional key1 As String = "", Optional key2 As String = "", Optional key3 As String = "")

        intMode = mode

        'This call is required by the designer.
        InitializeComponent()

        _frmYanushiNyukinList = frmOya

        ' The keys are the billing ID, the billing line number and the payment ID. Load copies
        ' them into the text boxes only after init has blanked every txt control, so writing them
        ' into the boxes here would be lost.
        _OWNER_SEIKYU_ID = key1
        _SEQ_NO = key2
        _OWNER_NYUKIN_ID = key3

        'フォーム名を変数に入れておく
        _strDefaultFormText = Me.Text

    End Sub

#End Region

    ''' <summary>
    ''' Keys as passed to the constructor. After Load, every query reads the text boxes, not these
    ''' fields.
    ''' </summary>
    Private _OWNER_SEIKYU_ID As String
    Private _SEQ_NO As String
    Private _OWNER_NYUKIN_ID As String


    ''' <summary>
    ''' Formが破棄された場合
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FrmYanushiNyukin_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Disposing hands control back to the list: it is enabled again, its search is rerun so
        ' totals changed here appear, and its selected-row label is reset to -1.
        Me._frmYanushiNyukinList.Enabled = True
        Me._frmYanushiNyukinList.btnSearch_Click(sender, e)
        Me._frmYanushiNyukinList.lblRow.Text = -1
    End Sub

    ''' <summary>
    ''' 終了ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnEnd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEnd.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' TextBox入力規制イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        com.TextBox_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' NumericText入力規制イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub NumericText_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        com.NumericText_KeyPress(sender, e)
    End Sub
    ''' <summary>
    ''' NumericHyphenText入力規制イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub NumericHyphenText_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        com.NumericHyphenText_KeyPress(sender, e)
    End Sub


    ''' <summary>
    ''' フォームロード時処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmYanushiNyukin_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim CF As New CommonFormat

        '画面の初期表示
        Me.KeyPreview = True
        ' Enter handling relies on KeyPreview set just above, so the form sees keys before the
        ' focused control does.
        AddHandler Me.KeyDown, AddressOf frmYanushiNyukin_KeyDown

        'Validatedイベントへのハンドラを追加
        setCtrlEvent()

        'log4net出力名設定（変更不可）
        CreateCustomLog(_log4netLogName)
        setCmb()

        '初期化
        init()

        '請求ID、シーケンス番号をセット
        txtSeikyu_id.Text = _OWNER_SEIKYU_ID
        txtSeikyu_seq.Text = _SEQ_NO
        txtNyukin_id.Text = _OWNER_NYUKIN_ID

        ' Everything else depends on the billing line. If getSeikyu fails (it has already shown
        ' its message), mode setup and the permission check are skipped and only the execute
        ' button is disabled.
        If getSeikyu() Then
            '0;処理モード分け
            Select Case intMode
                Case 1
                    setIns()
                Case 2
                    setUpd()
                Case 3
                    setDel()
                Case Else
                    ' An unknown mode only shows a message here. The form stays open, and
                    ' btnExc_Click rejects the same mode again before any database work.
                    comMsg.DispMsg("E0028", Me.Text, "処理モードが不正なため家主・業者入金の起動")
            End Select
            'データ取得終わったらここで操作権限設定実施する
            Call SosaKengen()
        Else
            btnExc.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' EnterキーでTabキーの動作をさせる
    ''' </summary>
    Private Sub frmYanushiNyukin_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Dim ActiveCtrl As Control = Me.ActiveControl
        Dim ActiveCtrlName As String = ""
        If ActiveCtrl IsNot Nothing Then
            ActiveCtrlName = ActiveCtrl.ToString
        End If
        ' Enter acts as Tab and Shift+Enter as Shift+Tab, except while a grid is active. The test
        ' matches the active control's ToString text, which for a grid contains its type name, so
        ' grids keep their own Enter handling.
        If ActiveCtrlName.Contains("DataGridView") = False And ActiveCtrlName.Contains("dgv") = False Then

            If e.KeyCode = Keys.Enter Then
                Me.ProcessTabKey(Not e.Shift)
                e.Handled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' コントロールのイベント設定を行う。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setCtrlEvent()
        setEvent(Me.Controls)
    End Sub

    ''' <summary>
    ''' 画面表示項目にイベントを設定する。
    ''' </summary>
    ''' <param name="Controls"></param>
    ''' <remarks></remarks>
    Private Sub setEvent(Controls As Object)
        ' Only the controls in the collection passed in are visited. There is no recursion into
        ' containers, so controls placed inside a group or panel get no handlers here.
        For Each ctl As Control In Controls
            'IMEMode=Disableの場合(英数小文字)
            If TypeOf ctl Is TextBox Then
                If DirectCast(ctl, TextBox).ImeMode = ImeMode.Disable Then
                    AddHandler DirectCast(ctl, TextBox).KeyPress, AddressOf Me.NumericText_KeyPress
                    'それ以外
                Else
                    AddHandler DirectCast(ctl, TextBox).KeyPress, AddressOf Me.TextBox_KeyPress
                End If
                ' Every wired control kind sends its change event to ControlsChanged, so any edit,
                ' including one made in code, marks the form dirty.
                AddHandler DirectCast(ctl, TextBox).TextChanged, AddressOf ControlsChanged
            End If
            If TypeOf ctl Is ComboBox Then
                AddHandler DirectCast(ctl, ComboBox).SelectedValueChanged, AddressOf ControlsChanged
            End If
            If TypeOf ctl Is DataGridView Then
                AddHandler DirectCast(ctl, DataGridView).CellValueChanged, AddressOf ControlsChanged
            End If
            If TypeOf ctl Is NullableDateTimePicker2 Then
                AddHandler DirectCast(ctl, NullableDateTimePicker2).ValueChanged, AddressOf ControlsChanged
                ' KeyDown on this picker counts as a change too, so pressing any key in it marks
                ' the form dirty even if the value stays the same.
                AddHandler DirectCast(ctl, NullableDateTimePicker2).KeyDown, AddressOf ControlsChanged
            End If
            If TypeOf ctl Is DateTimePicker Then
                AddHandler DirectCast(ctl, DateTimePicker).ValueChanged, AddressOf ControlsChanged
            End If
        Next
    End Sub

    ''' <summary>
    ''' Shared handler for all wired change events. It only raises the flag.
    ''' </summary>
    Private Sub ControlsChanged(sender As Object, e As EventArgs)
        _flgDirty = True
    End Sub

    ''' <summary>
    ''' コンボボックス設定処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setCmb()
        ' Fills the payment-type list with kind 35 from the code table. That is the same kind
        ' getSeikyu joins to show the payment type name, so the value getNyukin assigns to
        ' SelectedValue matches an entry.
        Call Common.SetComboBox.SetCmbKbn(Me.cmbNyukin_KBN, True, 35, 0)
    End Sub

    ''' <summary>
    ''' 初期処理
    ''' </summary>
    Private Sub init()
        ' Blanks the form before any data is loaded. Label and text controls lose their Text, and
        ' each grid's bound DataTable goes through ClearDataGridList and is bound again. Matching
        ' is by substring of the control name, so any control whose name contains lbl or txt
        ' anywhere is cleared.
        Dim com As New Common
        Dim ctrlArray() As Control = com.GetAllControls(Me)
        For Each ctl As Control In ctrlArray
            If ctl.Name.Contains("lbl") = True Or ctl.Name.Contains("txt") = True Then
                ctl.Text = Nothing
            ElseIf ctl.Name.Contains("cmb") Then
                ctl.Controls.Clear()
            ElseIf ctl.Name.Contains("dgv") Then
                Dim dgv As DataGridView = DirectCast(ctl, DataGridView)
                Dim dt As DataTable = CType(dgv.DataSource, DataTable)
                Call ClearDataGridList(dt)
                dgv.DataSource = dt
            End If
        Next
    End Sub
    ''' <summary>
    ''' 操作権限チェック　操作権限によって使用できるコントロールを決定する。
    ''' </summary>
    Private Sub SosaKengen()
        Dim com As New Common

        ' A user without the operation right for this screen has every control whose name contains
        ' btn disabled. The end button is enabled afterwards in every case, so the form can always
        ' be closed.
        If com.isSosakengen(sLoginInfo.LoginUserID, "KEIYAKU_NYUKIN_02") = False Then
            Dim ctrlArray() As Control = com.GetAllControls(Me)
            For Each ctl As Control In ctrlArray
                If ctl.Name.Contains("btn") = True Then
                    ctl.Enabled = False
                End If
            Next
        End If
        btnEnd.Enabled = True
    End Sub

    ''' <summary>
    ''' 入力画面を登録モードで立ち上げる
    ''' </summary>
    Private Function setIns() As Boolean
        ' Register mode loads no payment. It only sets the title, and the entry fields stay as
        ' init and Load left them.
        Try
            Me.Text = "家主入金入力(登録)"
            _strDefaultFormText = "家主入金入力(登録)"
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim _log4net As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            _log4net.Error(ex.StackTrace)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' 入力画面を編集モードで立ち上げる
    ''' </summary>
    Private Function setUpd() As Boolean
        Dim com As New Common
        '0;画面起動制御
        Dim _log4net As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' bRet starts True, so getNyukin always runs; the flag only carries its result to the
        ' branch below.
        Dim bRet As Boolean = True
        Try
            'フォームタイトル設定
            Me.Text = "家主入金入力(更新)"
            _strDefaultFormText = "家主入金入力(更新)"

            If bRet = True Then
                bRet = getNyukin()
            End If

            If bRet = True Then
                ' Clearing the flag after the load means change events raised while getNyukin
                ' filled the fields do not count as an edit. W0101 in SaveDataCheck then stops a
                ' save when the user changed nothing.
                _flgDirty = False
                Return True
            Else
                ' With no payment loaded there is nothing to update, so execution is blocked; in
                ' delete mode setDel sets the button again from the same result.
                btnExc.Enabled = False
                Return False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            _log4net.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 請求情報データ取得
    ''' </summary>
    ''' <remarks></remarks>
    Private Function getSeikyu() As Boolean
        ' Reads the billing line named by the ID and sequence boxes, together with its header,
        ' contract, property, room, payee and code-table names, and fills the read-only labels. A
        ' False result stops all mode setup in Load.
        Dim CF As New CommonFormat
        Dim _log4net = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim SQL As New System.Text.StringBuilder()
            Dim dtParam As New DataTable
            Dim dt1 As DataTable = New DataTable

            SQL.Append("SELECT")
            SQL.Append("  BUKKEN_NO, ")
            SQL.Append("  BUKKEN_MEI, ")
            SQL.Append("  ROOM_NO, ")
            SQL.Append("  SEIKYU_KBN_MEI.KBN_MEI AS SEIKYU_KBN, ")
            ' SEIKYU_KBN 200 takes the owner master name and 310 the vendor master name. chkSeikyu
            ' maps the type label back to the same two codes. Any other code yields NULL here.
            SQL.Append("  CASE SEIKYU_KBN WHEN 200 THEN M_OWNER.OWNER_MEI WHEN 310 THEN M_KANREN_GYS.KANREN_GYS_MEI END AS SEIKYUSAKI, ")
            SQL.Append("  FORMAT(SEIKYU_MONTH, 'yyyy/MM') AS SEIKYU_MONTH, ")
            SQL.Append("  FORMAT(SEIKYU_DATE, 'yyyy/MM/dd') AS SEIKYU_DATE, ")
            SQL.Append("  NYUKIN_ITEM_MEI, ")
            SQL.Append("  T_OWNER_SEIKYUM.NYUKIN_ITEM, ")
            SQL.Append("  SEIKYU_GAKU, ")
            SQL.Append("  TAX_KBN_MEI.KBN_MEI AS TAX_KBN, ")
            SQL.Append("  TAX_RATE, ")
            SQL.Append("  TAX_GAKU, ")
            SQL.Append("  NYUKIN_KBN_MEI.KBN_MEI AS NYUKIN_KBN, ")
            SQL.Append("  T_OWNER_NYUKIN.NYUKIN_GAKU, ")
            SQL.Append("  FORMAT(NYUKIN_DATE, 'yyyy/MM/dd') AS NYUKIN_DATE, ")
            SQL.Append("  T_OWNER_SEIKYUM.OWNER_SEIKYU_ID, ")
            SQL.Append("  T_OWNER_SEIKYUM.SEQ_NO, ")
            SQL.Append("  OWNER_NYUKIN_ID, ")
            SQL.Append("  T_OWNER_SEIKYU.KEIYAKU_ID, ")
            SQL.Append("  T_OWNER_SEIKYU.KY_SEQ, ")
            SQL.Append("  T_OWNER_SEIKYU.NYUKIN_GAKU_TOTAL, ")
            ' This line's paid total, summed from its payments. T_OWNER_SEIKYUM.NYUKIN_GAKU cannot be
            ' used: 家主請求登録 stores it as NULL and upOwnSeikyum's NULL + amount stays NULL.
            SQL.Append("  (SELECT SUM(NK.NYUKIN_GAKU) FROM T_OWNER_NYUKIN NK WHERE NK.OWNER_SEIKYU_ID = T_OWNER_SEIKYUM.OWNER_SEIKYU_ID AND NK.OWNER_SEIKYU_SEQ_NO = T_OWNER_SEIKYUM.SEQ_NO AND NK.DFG = 0) AS SEIKYUM_NYUKIN_GAKU, ")
            SQL.Append("  SEIKYUSAKI_ID, ")
            SQL.Append("  T_OWNER_NYUKIN.UPDATETIME ")
            SQL.Append("FROM ")
            SQL.Append("  T_OWNER_SEIKYU ")
            SQL.Append("    LEFT JOIN T_KEIYAKU ON T_OWNER_SEIKYU.KEIYAKU_ID = T_KEIYAKU.KEIYAKU_ID AND T_OWNER_SEIKYU.KY_SEQ = T_KEIYAKU.KY_SEQ ")
            SQL.Append("    LEFT JOIN T_BUKKEN ON T_KEIYAKU.BUKKEN_ID = T_BUKKEN.BUKKEN_ID ")
            SQL.Append("    LEFT JOIN T_ROOM ON T_KEIYAKU.BUKKEN_ID = T_ROOM.BUKKEN_ID AND T_KEIYAKU.ROOM_ID = T_ROOM.ROOM_ID")
            SQL.Append(" ,T_OWNER_SEIKYUM ")
            ' The payment join can return one row per payment on this line, and only the first row
            ' is read below, with no ORDER BY. So the per-line paid total comes from the subquery,
            ' and the UPDATETIME taken here is replaced by getNyukin in update and delete modes.
            SQL.Append("    LEFT JOIN T_OWNER_NYUKIN ON T_OWNER_SEIKYUM.OWNER_SEIKYU_ID = T_OWNER_NYUKIN.OWNER_SEIKYU_ID AND T_OWNER_SEIKYUM.SEQ_NO = T_OWNER_NYUKIN.OWNER_SEIKYU_SEQ_NO ")
            SQL.Append("    LEFT JOIN M_OWNER        ON T_OWNER_SEIKYUM.SEIKYUSAKI_ID   = M_OWNER.OWNER_ID ")
            SQL.Append("    LEFT JOIN M_KANREN_GYS   ON T_OWNER_SEIKYUM.SEIKYUSAKI_ID   = M_KANREN_GYS.KANREN_GYS_ID ")
            SQL.Append("    LEFT JOIN M_NYUKIN_ITEM  ON T_OWNER_SEIKYUM.NYUKIN_ITEM     = M_NYUKIN_ITEM.NYUKIN_ITEM ")
            ' Each M_KBN subquery limits the code table to one kind (41 for billing type, 22 for
            ' tax type, 35 for payment type), so the KBN_CD join picks the name from that kind
            ' only.
            SQL.Append("    LEFT JOIN (SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND = 41) AS SEIKYU_KBN_MEI ON T_OWNER_SEIKYUM.SEIKYU_KBN = SEIKYU_KBN_MEI.KBN_CD ")
            SQL.Append("    LEFT JOIN (SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND = 22) AS TAX_KBN_MEI    ON T_OWNER_SEIKYUM.TAX_KBN    = TAX_KBN_MEI.KBN_CD ")
            SQL.Append("    LEFT JOIN (SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND = 35) AS NYUKIN_KBN_MEI ON T_OWNER_NYUKIN.NYUKIN_KBN  = NYUKIN_KBN_MEI.KBN_CD ")

            SQL.Append("WHERE ")
            SQL.Append("      T_OWNER_SEIKYU.OWNER_SEIKYU_ID  = T_OWNER_SEIKYUM.OWNER_SEIKYU_ID ")
            SQL.Append("  AND T_OWNER_SEIKYUM.OWNER_SEIKYU_ID = @OWNER_SEIKYU_ID ")
            SQL.Append("  AND T_OWNER_SEIKYUM.SEQ_NO          = @SEQ_NO ")

            'パラメータ設定
            dtParam = CreateParamDataTable()
            AddParamDataTable(dtParam, "@OWNER_SEIKYU_ID", SqlDbType.Int, txtSeikyu_id.Text)
            AddParamDataTable(dtParam, "@SEQ_NO", SqlDbType.SmallInt, txtSeikyu_seq.Text)

            'パラメータを付加してデータ取得
            dt1 = GetDataTable(SQL.ToString(), dtParam)

            _log4net.Info(mdlCommandTextWithParameters)
            ' No row means the line was not found. E0022 names the billing information, and False
            ' stops further setup in Load.
            If dt1.Rows.Count = 0 Then
                comMsg.DispMsg("E0022", _strDefaultFormText, "家主請求情報")
                Return False
            End If
            'データ取得完了時点で画面項目に設定
            lblBukken_no.Text = com.FncConvEmpty(dt1.Rows(0)("BUKKEN_NO"))
            lblBukken_mei.Text = com.FncConvEmpty(dt1.Rows(0)("BUKKEN_MEI"))
            lblRoom_no.Text = com.FncConvEmpty(dt1.Rows(0)("ROOM_NO"))
            ' These columns are assigned without FncConvEmpty. A NULL in any of them makes the
            ' String conversion throw, which ends in the Catch with E0028.
            lblSeikyu_kbn.Text = dt1.Rows(0)("SEIKYU_KBN")
            lblSeikyusaki_id.Text = dt1.Rows(0)("SEIKYUSAKI_ID")
            lblSeikyusaki_mei.Text = dt1.Rows(0)("SEIKYUSAKI")
            lblSeikyutsuki.Text = dt1.Rows(0)("SEIKYU_MONTH")
            lblSeikyuhi.Text = dt1.Rows(0)("SEIKYU_DATE")
            lblSeikyu_item_mei.Text = dt1.Rows(0)("NYUKIN_ITEM_MEI")
            ' Amounts are shown with thousands separators, so 110000 becomes 110,000.
            ' txtNyukin_Gaku_Validated later reads the bill, tax and paid-total label texts back
            ' to compute the unpaid amount.
            lblSeikyu_gaku.Text = Format(dt1.Rows(0)("SEIKYU_GAKU"), "#,0")
            lblTax_kbn.Text = dt1.Rows(0)("TAX_KBN")
            lblTax_rate.Text = dt1.Rows(0)("TAX_RATE").ToString
            lblTax_gaku.Text = Format(com.FncConvZeno(dt1.Rows(0)("TAX_GAKU")), "#,0")
            lblNyukin_End_gaku.Text = Format(com.FncConvZeno(dt1.Rows(0)("SEIKYUM_NYUKIN_GAKU")), "#,0")
            txtKeiyaku_id.Text = com.FncConvEmpty(dt1.Rows(0)("KEIYAKU_ID"))
            txtKy_seq.Text = com.FncConvEmpty(dt1.Rows(0)("KY_SEQ"))

            '請求項目を保持
            lblSeikyu_item.Text = dt1.Rows(0)("NYUKIN_ITEM")

            '排他用更新日時設定
            If Not String.IsNullOrWhiteSpace(dt1.Rows(0)("UPDATETIME").ToString) Then
                txtUpdateTime.Text = CF.CNGStringDateTime(dt1.Rows(0)("UPDATETIME"))
            End If

            Return True

        Catch ex As Exception

            'エラーメッセージ表示
            comMsg.DispMsg("E0028", _strDefaultFormText, "家主請求報表示")
            _log4net.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 入金情報データ取得
    ''' </summary>
    ''' <remarks></remarks>
    Private Function getNyukin() As Boolean
        ' Loads the payment named by txtNyukin_id into the entry fields. The payment and its
        ' billing line must both have DFG 0, or E0022 is shown and False is returned.
        Dim CF As New CommonFormat
        Dim _log4net = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim SQL As New System.Text.StringBuilder()
            Dim dtParam As New DataTable
            Dim dt1 As DataTable = New DataTable

            SQL.Append("SELECT ")
            SQL.Append(" T_OWNER_NYUKIN.OWNER_NYUKIN_ID ")
            SQL.Append(",T_OWNER_NYUKIN.NYUKIN_GAKU ")
            ' MISHUGAKU subtracts only this payment. For a line of 100,000 plus 10,000 tax with
            ' this payment at 30,000 it is 80,000, even if other payments exist. Once the amount
            ' is validated, the Validated handler recomputes the figure from the line's paid total
            ' instead.
            SQL.Append(",SEIKYU_GAKU + TAX_GAKU - T_OWNER_NYUKIN.NYUKIN_GAKU AS MISHUGAKU ")
            SQL.Append(",NYUKIN_DATE ")
            SQL.Append(",T_OWNER_NYUKIN.NYUKIN_KBN ")
            SQL.Append(",T_OWNER_NYUKIN.UPDATETIME ")
            SQL.Append(" FROM T_OWNER_NYUKIN, T_OWNER_SEIKYUM ")
            SQL.Append("WHERE T_OWNER_NYUKIN.OWNER_SEIKYU_ID     = T_OWNER_SEIKYUM.OWNER_SEIKYU_ID")
            SQL.Append("  AND T_OWNER_NYUKIN.OWNER_SEIKYU_SEQ_NO = T_OWNER_SEIKYUM.SEQ_NO")
            SQL.Append("  AND T_OWNER_NYUKIN.OWNER_NYUKIN_ID     = @OWNER_NYUKIN_ID")
            SQL.Append("  AND T_OWNER_NYUKIN.DFG                 = 0")
            SQL.Append("  AND T_OWNER_SEIKYUM.DFG                = 0")

            'パラメータ設定
            dtParam = CreateParamDataTable()
            AddParamDataTable(dtParam, "@OWNER_NYUKIN_ID", SqlDbType.Decimal, txtNyukin_id.Text)

            'パラメータを付加してデータ取得
            dt1 = GetDataTable(SQL.ToString(), dtParam)

            _log4net.Info(mdlCommandTextWithParameters)
            If dt1.Rows.Count = 0 Then
                comMsg.DispMsg("E0022", _strDefaultFormText, "家主入金情報")
                Return False
            End If

            txtNyukin_id.Text = dt1.Rows(0)("OWNER_NYUKIN_ID")
            txtNyukin_Gaku.Text = Format(com.FncConvZeno(dt1.Rows(0)("NYUKIN_GAKU")), "#,0")
            lblMishu_gaku.Text = Format(com.FncConvZeno(dt1.Rows(0)("MISHUGAKU")), "#,0")
            txtNyukinHi.Text = dt1.Rows(0)("NYUKIN_DATE")
            cmbNyukin_KBN.SelectedValue = dt1.Rows(0)("NYUKIN_KBN")
            ' Keeps the amount as loaded. chkSeikyu subtracts it from the new amount in update
            ' mode, and the Validated handler adds it back before subtracting the line's paid
            ' total.
            txtNyukin_gaku_pre.Text = Format(com.FncConvZeno(dt1.Rows(0)("NYUKIN_GAKU")), "#,0")
            ' Formatted with the same CNGStringDateTime that lockOwnNyukin applies to the locked
            ' row, so the two strings are compared in one text form.
            txtUpdateTime.Text = CF.CNGStringDateTime(dt1.Rows(0)("UPDATETIME"))

            Return True

        Catch ex As Exception

            'エラーメッセージ表示
            comMsg.DispMsg("E0028", _strDefaultFormText, "家主入金情報表示")
            _log4net.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Delete mode loads the payment through setUpd, so messages raised during that load carry the
    ''' update title. Afterwards every input and button is disabled by name fragment and the delete
    ''' title is set. btnExc is enabled only when the load succeeded, and btnEnd so the form can be
    ''' closed.
    ''' </summary>
    Private Function setDel() As Boolean

        Dim com As New Common

        '値を設定しておく
        Dim blnLoaded As Boolean = setUpd()

        '画面項目を使用不可にする
        Dim ctrlArray() As Control = com.GetAllControls(Me)
        For Each ctl As Control In ctrlArray
            ' SosaKengen still runs after this in Load and can disable btnExc again for a user
            ' without the operation right.
            If ctl.Name.Contains("btn") Or
                 ctl.Name.Contains("lst") Or
                 ctl.Name.Contains("txt") Or
                 ctl.Name.Contains("dgv") Or
                 ctl.Name.Contains("cmb") Or
                 ctl.Name.Contains("grp") Or
                 ctl.Name.Contains("dtp") Or
                 ctl.Name.Contains("chk") Then

                'Textbox系
                ctl.Enabled = False

            End If
        Next


        'フォームタイトル設定
        Me.Text = "家主入金入力(削除)"
        _strDefaultFormText = "家主入金入力(削除)"

        '入金情報を取得できた場合のみ実行ボタンは使用可能にする
        btnExc.Enabled = blnLoaded
        btnEnd.Enabled = True

    End Function

    ''' <summary>
    ''' 入金額フォーカス喪失時処理（未入金額の計算）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtNyukin_Gaku_Validated(sender As Object, e As EventArgs) Handles txtNyukin_Gaku.Validated
        ' Reformats the entered amount and recomputes the unpaid label each time the amount box
        ' loses focus. SaveDataCheck reads that label, so the unpaid warning reflects the last run
        ' of this handler.
        Dim irc As Decimal

        If Not String.IsNullOrWhiteSpace(txtNyukin_Gaku.Text) Then
            If IsNumeric(txtNyukin_Gaku.Text) Then

                ' IsNumeric and Decimal.TryParse both accept thousands separators, so text already
                ' shown as 50,000 passes again. Formatting with #,0 rounds to a whole number
                ' (1234.6 shows as 1,235), and that rounded text is what chkSeikyu later parses
                ' and saves.
                Decimal.TryParse(txtNyukin_Gaku.Text, irc)
                txtNyukin_Gaku.Text = irc.ToString("#,0")

                ' Unpaid = bill + tax + this payment's loaded amount - line's paid total - entered
                ' amount. The loaded amount is added back because the line's paid total contains
                ' it. Example: 100,000 + 10,000 + 30,000 - 30,000 - 50,000 = 60,000. In
                ' registration mode the loaded amount field stays as init left it.
                Dim mishu_gaku As Decimal = com.FncConvZeno(lblSeikyu_gaku.Text) + com.FncConvZeno(lblTax_gaku.Text) + com.FncConvZeno(txtNyukin_gaku_pre.Text) - com.FncConvZeno(lblNyukin_End_gaku.Text) - txtNyukin_Gaku.Text
                lblMishu_gaku.Text = mishu_gaku.ToString("#,0")
            Else
                ' Text that is not a number is discarded, and the unpaid figure is blanked with
                ' it.
                txtNyukin_Gaku.Text = ""
                lblMishu_gaku.Text = ""
            End If
        Else
            ' A blank amount clears the unpaid figure. SaveDataCheck then stops on the missing
            ' amount in register and update modes.
            lblMishu_gaku.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' 実行ボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnExc_Click(sender As Object, e As EventArgs) Handles btnExc.Click

        Dim _log4net As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        CreateCustomLog(_log4netLogName)

        Dim intRec As Integer
        Try
            Dim msgRet As DialogResult
            '実行確認メッセージ表示
            Select Case intMode
                Case 1
                    msgRet = comMsg.DispMsg("Q0001", _strDefaultFormText)
                Case 2
                    msgRet = comMsg.DispMsg("Q0003", _strDefaultFormText)
                Case 3
                    msgRet = comMsg.DispMsg("Q0002", _strDefaultFormText)
                Case Else
                    comMsg.DispMsg("E0028", _strDefaultFormText, "処理モードが不正なため実行確認メッセージの表示")
                    Return
            End Select

            If msgRet = vbNo Then
                Exit Sub
            End If

            'データチェック未入力と前回と同じ値の場合の処理、入金完了チェックはロジック参照
            If Not SaveDataCheck() Then
                Exit Sub
            End If

            ' A failure to write the operation log only shows E0001; the save still goes ahead.
            If Not FuncOperationLog(CreateOperationLog(LogLevel.Info, _log4netLogName, btnExc.Text & "処理開始")) Then
                comMsg.DispMsg("E0001", Me.Text, "操作ログ")
            End If

            ' Each writer opens the connection, works in one transaction and returns 0 after
            ' commit, or 9 after rollback or an exception. Modes other than 1 to 3 have already
            ' returned above.
            Select Case intMode
                '家主請求書入金トランSQL登録
                Case 1
                    intRec = InsNyukinSQL()
                Case 2
                    '家主請求書入金トランSQL更新
                    intRec = UpdNyukinSQL()
                Case 3
                    '家主請求書入金トランSQL削除
                    intRec = DelNyukinSQL()
            End Select

            ' 0 and 9 are the only values the three writers return.
            Select Case intRec
                Case 0
                    comMsg.DispMsg("I0002", Me.Text, Me.Text)

                Case 9
                    '異常終了
                    comMsg.DispMsg("E0028", Me.Text, Me.Text)
                    If Not FuncOperationLog(CreateOperationLog(LogLevel.Error, _log4netLogName, "異常終了：" & btnExc.Text & "処理")) Then
                        comMsg.DispMsg("E0001", Me.Text, "操作ログ")
                    End If
            End Select


            If Not FuncOperationLog(CreateOperationLog(LogLevel.Info, _log4netLogName, btnExc.Text & "処理終了")) Then
                comMsg.DispMsg("E0001", Me.Text, "操作ログ")
            End If

            ' The form closes after both outcomes 0 and 9. Only an exception thrown in this
            ' handler keeps it open.
            Call BtnEnd_Click(sender, e)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' データチェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SaveDataCheck() As Boolean


        '登録と更新の時
        If intMode = 1 Or intMode = 2 Then
            ' Only register and update modes are checked, and delete passes straight through. If
            ' nothing was edited, W0101 appears and nothing is saved.
            If Not _flgDirty Then
                comMsg.DispMsg("W0101", _strDefaultFormText)
                Return False
            End If

            '入金額入力チェック
            If String.IsNullOrWhiteSpace(txtNyukin_Gaku.Text) Then
                comMsg.DispMsg("E0002", Me.Text, "入金額")
                'エラーの場合、カーソルを項目にフォーカスする
                txtNyukin_Gaku.Focus()
                Return False
            End If

            '入金日入力チェック
            If String.IsNullOrWhiteSpace(com.FncConvEmpty(txtNyukinHi.Text)) Then
                comMsg.DispMsg("E0002", Me.Text, "入金日")
                'エラーの場合、カーソルを項目にフォーカスする
                txtNyukinHi.Focus()
                Return False
            End If

            '入金区分入力チェック
            If String.IsNullOrWhiteSpace(com.FncConvEmpty(cmbNyukin_KBN.SelectedValue)) Then
                comMsg.DispMsg("E0002", Me.Text, "入金区分")
                'エラーの場合、カーソルを項目にフォーカスする
                cmbNyukin_KBN.Focus()
                Return False
            End If

            '入金額が０の場合
            If Decimal.Parse(com.FncConvZeno(txtNyukin_Gaku.Text)) = 0 Then
                comMsg.DispMsg("E0020", Me.Text, "入金額", "0より大きい数字")
                txtNyukin_Gaku.Focus()
                Return False
            End If

            '未収額と入金が異なる場合は警告メッセージ表示

            Dim MishuG As Decimal = Decimal.Parse(com.FncConvZeno(lblMishu_gaku.Text))
            If Not MishuG = 0 Then
                If comMsg.DispMsg("Q0102", _strDefaultFormText) = vbNo Then
                    txtNyukin_Gaku.SelectAll()
                    txtNyukin_Gaku.Focus()
                    Return False
                End If
            End If

        End If

        Return True
    End Function


    ''' <summary>
    ''' 家主請求書入金トランSQL登録
    ''' </summary>
    ''' <remarks></remarks>
    Private Function InsNyukinSQL() As Integer
        ' Register path: inserts the new payment, then adds its amount to the line, then to the
        ' header, all in one transaction on the shared connection Con. Any step returning False
        ' rolls everything back and gives 9.
        Dim _log4net As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim strTimeout As String
        Dim dateNow As DateTime = com.GetDateTime()
        Dim blnRec As Boolean = True
        Dim dtWork As DataTable
        Dim errKingaku As Decimal = 0D
        Dim errCnt As Decimal = 1D
        Dim blnUpdSeikyuFlg As Boolean

        Try

            '接続 
            If Not ConnectionSet() Then
                Return 9
            End If

            'データ取得のタイムアウト値取得
            strTimeout = GetDBCommandTimeOutSet()

            ' The command carries the transaction to every helper, so the sequence read, the
            ' insert and both updates commit or roll back together.
            Using command As New SqlClient.SqlCommand
                'コネクション
                Dim Transaction As SqlClient.SqlTransaction
                'データセット
                Transaction = Con.BeginTransaction
                command.Connection = Con
                command.Transaction = Transaction

                '※元コードでは請求書で更新していた列の更新データをロジックで抽出
                dtWork = chkSeikyu(dateNow, strTimeout, 1)

                ' chkSeikyu returns exactly one row, so this loop runs once, and the helpers read
                ' row 0 themselves rather than row i.
                For i = 0 To dtWork.Rows.Count - 1 Step +1

                    errKingaku = errKingaku + com.FncConvZeno(dtWork.Rows(i)("KINGAKU"))

                    If blnRec = True Then
                        blnRec = insOwnNyukin(command, dtWork)
                    End If

                    If blnRec = True Then
                        blnRec = upOwnSeikyum(command, dtWork)
                        ' The header update below runs once after the loop, and only if a line
                        ' update was attempted and every step so far succeeded.
                        blnUpdSeikyuFlg = True
                    End If

                    errCnt = errCnt + 1
                Next
                If blnUpdSeikyuFlg = True Then
                    If blnRec = True Then
                        blnRec = upOwnSeikyu(command, dtWork)
                    End If
                End If

                If blnRec = True Then
                    Transaction.Commit()
                    Return 0 ' 正常処理            
                Else
                    Transaction.Rollback()
                    Return 9
                End If

            End Using

        Catch ex As Exception
            ' An exception shows its message and logs the stack. The Finally block still closes
            ' the connection, and 9 reports the failure to btnExc_Click.
            MessageBox.Show(ex.Message)
            _log4net.Error(ex.StackTrace.ToString())
            Return 9
        Finally

            '接続解除  
            ConnectionClose()

        End Try

    End Function

    ''' <summary>
    ''' 家主請求書入金トランSQL更新
    ''' </summary>
    ''' <remarks></remarks>
    Private Function UpdNyukinSQL() As Integer

        ' Update path. KINGAKU from chkSeikyu is the difference between the new and the loaded
        ' amount. For example, 50,000 entered over 30,000 loaded adds 20,000 to both totals, while
        ' the payment row itself receives the full 50,000.
        Dim _log4net As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim strTimeout As String
        Dim dateNow As DateTime = com.GetDateTime()
        Dim blnRec As Boolean
        Dim dtWork As DataTable

        Try

            '接続 
            If Not ConnectionSet() Then
                Return 9
            End If

            'データ取得のタイムアウト値取得
            strTimeout = GetDBCommandTimeOutSet()

            Using command As New SqlClient.SqlCommand
                'コネクション
                Dim Transaction As SqlClient.SqlTransaction
                'データセット
                Transaction = Con.BeginTransaction
                command.Connection = Con
                command.Transaction = Transaction

                '※元コードでは請求書で更新していた列の更新データをロジックで抽出
                dtWork = chkSeikyu(dateNow, strTimeout, 2)

                ' Update order is the payment row's lock check, then the detail line, then the
                ' header total, then the payment row. Each step runs only if the one before it
                ' succeeded.
                blnRec = lockOwnNyukin(command)
                If blnRec = True Then
                    blnRec = upOwnSeikyum(command, dtWork)
                End If
                If blnRec = True Then
                    blnRec = upOwnSeikyu(command, dtWork)
                End If
                If blnRec = True Then
                    blnRec = updOwnNyukin(command, dtWork)
                End If

                If blnRec = True Then
                    Transaction.Commit()
                    Return 0 ' 正常処理            
                Else
                    Transaction.Rollback()
                    Return 9
                End If

            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            _log4net.Error(ex.StackTrace.ToString())
            Return 9
        Finally

            '接続解除  
            ConnectionClose()

        End Try
    End Function

    ''' <summary>
    ''' 家主請求書入金トランSQL削除
    ''' </summary>
    ''' <remarks></remarks>
    Private Function DelNyukinSQL() As Integer

        ' Delete path. KINGAKU is the loaded amount negated, so a 30,000 payment takes 30,000 off
        ' the line and header totals before the row is removed. The same lock and timestamp check
        ' as in update runs first, and each step runs only if the one before succeeded.
        Dim _log4net As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim strTimeout As String
        Dim dateNow As DateTime = com.GetDateTime()
        Dim blnRec As Boolean
        Dim dtWork As DataTable

        Try

            '接続 
            If Not ConnectionSet() Then
                Return 9
            End If

            'データ取得のタイムアウト値取得
            strTimeout = GetDBCommandTimeOutSet()

            Using command As New SqlClient.SqlCommand
                'コネクション
                Dim Transaction As SqlClient.SqlTransaction
                'データセット
                Transaction = Con.BeginTransaction
                command.Connection = Con
                command.Transaction = Transaction

                '※元コードでは請求書で更新していた列の更新データをロジックで抽出
                dtWork = chkSeikyu(dateNow, strTimeout, 3)

                blnRec = lockOwnNyukin(command)
                If blnRec = True Then
                    blnRec = upOwnSeikyum(command, dtWork)
                End If
                If blnRec = True Then
                    blnRec = upOwnSeikyu(command, dtWork)
                End If
                If blnRec = True Then
                    blnRec = delOwnNyukin(command, dtWork)
                End If

                If blnRec = True Then
                    Transaction.Commit()
                    Return 0 ' 正常処理            
                Else
                    Transaction.Rollback()
                    Return 9
                End If

            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            _log4net.Error(ex.StackTrace.ToString())
            Return 9
        Finally

            '接続解除  
            ConnectionClose()

        End Try

    End Function

    ''' <summary>
    ''' 家主請求書入金トランのレコードロック
    ''' </summary>
    ''' <remarks></remarks>
    Private Function lockOwnNyukin(command As SqlClient.SqlCommand) As Boolean

        ' Must run on the caller's transaction command, since the lock it takes lasts only as long
        ' as that transaction. Register mode does not call it, as there is no existing payment row
        ' to check.
        Dim _log4net As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim CF As New CommonFormat
        Dim dtParam As DataTable = CreateParamDataTable()

        ' The ID is read from txtNyukin_id, the same box getNyukin filled, not from the data table
        ' the other helpers use.
        AddParamDataTable(dtParam, "@OWNER_NYUKIN_ID", SqlDbType.Int, txtNyukin_id.Text)

        ' UPDLOCK holds the payment row until the transaction ends; NOWAIT makes a row held by
        ' another session raise an error at once, which ends in the caller's Catch.
        Dim dt As DataTable = GetDataTable(command, "SELECT UPDATETIME FROM T_OWNER_NYUKIN WITH(UPDLOCK, ROWLOCK, NOWAIT) WHERE OWNER_NYUKIN_ID = @OWNER_NYUKIN_ID ", dtParam)
        _log4net.Info(mdlCommandTextWithParameters)

        ' The payment must still exist with the UPDATETIME getNyukin loaded; otherwise another user
        ' changed it since, and the totals are left alone.
        If dt.Rows.Count <> 1 Then
            comMsg.DispMsg("E0028", _strDefaultFormText, "テーブルロック")
            _log4net.Error(comMsg.GetMsg("E0028", "テーブルロック"))
            Return False
        ElseIf txtUpdateTime.Text.Equals(CF.CNGStringDateTime(CDate(dt.Rows(0)("UPDATETIME")))) = False Then
            comMsg.DispMsg("E0015", _strDefaultFormText)
            _log4net.Error(comMsg.GetMsg("E0015"))
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' 家主請求書入金トランSQL用データセット作成
    ''' </summary>
    ''' <remarks></remarks>
    Private Function chkSeikyu(_createDate As DateTime, _strTimeout As String, intMode As Integer) As DataTable
        ' Packs the form's values into a one-row table that every writer reads from row 0. The
        ' intMode parameter hides the form field of the same name, so the amount rule follows the
        ' value the caller passes.
        Dim dtWork As New DataTable()

        Dim drRow As DataRow

        'データテーブル定義
        dtWork.Columns.Add("OWNER_SEIKYU_ID")
        dtWork.Columns.Add("SEQ_NO")
        dtWork.Columns.Add("KINGAKU", GetType(Decimal))
        dtWork.Columns.Add("OWNER_NYUKIN_ID")
        dtWork.Columns.Add("NYUKIN_DATE", GetType(DateTime))
        dtWork.Columns.Add("NYUKIN_KBN")
        dtWork.Columns.Add("NYUKIN_GAKU", GetType(Decimal))
        dtWork.Columns.Add("URIKAKE_KBN")
        dtWork.Columns.Add("URIKAKESAKI_ID")
        dtWork.Columns.Add("DFG")
        dtWork.Columns.Add("CREATEID", GetType(String))
        dtWork.Columns.Add("CREATEDATE", GetType(DateTime))
        dtWork.Columns.Add("UPDATEID", GetType(String))
        dtWork.Columns.Add("UPDATETIME", GetType(DateTime))
        dtWork.Columns.Add("TIMEOUT", GetType(String))

        '行の作成
        drRow = dtWork.NewRow()

        '検索条件の請求ID
        drRow("OWNER_SEIKYU_ID") = txtSeikyu_id.Text

        'ヘッダ部より取得
        drRow("SEQ_NO") = txtSeikyu_seq.Text

        ' KINGAKU is the signed change applied to the line and header totals. Register adds the
        ' entered amount. Update adds new minus loaded: 50,000 over 30,000 gives 20,000, and
        ' 20,000 over 30,000 gives -10,000. Delete subtracts the amount shown, which is the loaded
        ' one because setDel disabled the box.
        Select Case intMode
            Case 1
                drRow("KINGAKU") = txtNyukin_Gaku.Text
            Case 2
                drRow("KINGAKU") = Decimal.Parse(txtNyukin_Gaku.Text) - Decimal.Parse(txtNyukin_gaku_pre.Text)
            Case 3
                drRow("KINGAKU") = Decimal.Negate(Decimal.Parse(txtNyukin_Gaku.Text))
        End Select

        drRow("OWNER_NYUKIN_ID") = txtNyukin_id.Text
        ' Formatting as yyyy/MM/dd drops the time part of the picker value before it goes into the
        ' DateTime column.
        drRow("NYUKIN_DATE") = Format(txtNyukinHi.Value, "yyyy/MM/dd")
        ' NYUKIN_GAKU is always the full entered amount and is what updOwnNyukin stores.
        ' insOwnNyukin writes KINGAKU, which holds the same value in register mode.
        drRow("NYUKIN_GAKU") = Decimal.Parse(txtNyukin_Gaku.Text)
        drRow("NYUKIN_KBN") = cmbNyukin_KBN.SelectedValue

        ' The billing type label decides the code: exactly 家主 gives 200 and anything else gives
        ' 310, the same pair the SEIKYU_KBN case in getSeikyu uses.
        drRow("URIKAKE_KBN") = IIf(lblSeikyu_kbn.Text.Equals("家主"), 200, 310)
        drRow("URIKAKESAKI_ID") = lblSeikyusaki_id.Text
        drRow("DFG") = 0
        drRow("CREATEID") = sLoginInfo.LoginUserID
        ' The single time the caller took from com.GetDateTime fills both the create and update
        ' stamps, so every row written in the transaction carries the same time.
        drRow("CREATEDATE") = _createDate
        drRow("UPDATEID") = sLoginInfo.LoginUserID
        drRow("UPDATETIME") = _createDate
        drRow("TIMEOUT") = _strTimeout

        'データテーブルに追加
        dtWork.Rows.Add(drRow)

        Return dtWork

    End Function

    ''' <summary>
    ''' 売掛金テーブル作成
    ''' </summary>
    ''' <remarks></remarks>
    Private Function setUrikakeList(_KYS_ID As String, _KINGAKU As String, CreateDate As DateTime, _strTimeout As String, intKbn As Integer) As DataTable

        Dim dtWork As New DataTable()

        'データテーブル定義
        dtWork.Columns.Add("KYS_ID", GetType(Integer))
        dtWork.Columns.Add("KINGAKU", GetType(Decimal))
        dtWork.Columns.Add("CREATEID", GetType(String))
        dtWork.Columns.Add("CREATEDATE", GetType(DateTime))
        dtWork.Columns.Add("UPDATEID", GetType(String))
        dtWork.Columns.Add("UPDATETIME", GetType(DateTime))
        dtWork.Columns.Add("TIMEOUT", GetType(String))

        '行の作成
        Dim drRow As DataRow
        drRow = dtWork.NewRow()

        drRow("KYS_ID") = _KYS_ID

        If intKbn = 1 Then
            drRow("KINGAKU") = Decimal.Negate(Decimal.Parse(_KINGAKU))
        Else
            drRow("KINGAKU") = Decimal.Parse(_KINGAKU)
        End If

        drRow("TIMEOUT") = _strTimeout

        '登録項目
        drRow("CREATEID") = sLoginInfo.LoginUserID
        drRow("CREATEDATE") = CreateDate
        drRow("UPDATEID") = sLoginInfo.LoginUserID
        drRow("UPDATETIME") = CreateDate
        drRow("TIMEOUT") = _strTimeout

        'データテーブルに追加
        dtWork.Rows.Add(drRow)

        Return dtWork

    End Function

    ''' <summary>
    ''' シーケンス取得処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Function getSeq_OwnNyukin(command As SqlClient.SqlCommand) As Decimal

        ' Draws the next payment ID from the database sequence on the transaction's command. -1
        ' comes back if the query returns other than one row or throws. A number drawn from a
        ' sequence is not given back on rollback, so rolled-back registrations leave gaps in the
        ' IDs.
        Dim sql As New System.Text.StringBuilder()
        Dim dtParam As DataTable
        Dim dtSelect As DataTable
        Dim errSeq As Decimal = -1D
        Try

            dtParam = Nothing

            dtParam = CreateParamDataTable()

            sql.Append("SELECT NEXT VALUE FOR seq_OWNER_NYUKIN AS SEQ")

            dtSelect = GetDataTable(command, sql.ToString(), dtParam)

            If dtSelect.Rows.Count <> 1 Then
                Return errSeq
            End If

            Return Decimal.Parse(dtSelect.Rows(0)("SEQ"))

        Catch ex As Exception
            MessageBox.Show(ex.Message)

            Dim _log4net As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            _log4net.Error(ex.StackTrace.ToString())
            Return errSeq

        End Try

    End Function

    ''' <summary>
    ''' 家主請求書入金トランINSERT
    ''' </summary>
    ''' <remarks></remarks>
    Public Function insOwnNyukin(command As SqlClient.SqlCommand, _pDt As DataTable) As Boolean

        ' Inserts the payment under a fresh sequence ID, which is used only in this statement,
        ' with KINGAKU as the amount. The command text is logged on both outcomes, and False makes
        ' the caller roll back.
        Dim _log4net As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim sql As New System.Text.StringBuilder()

            sql.Append("INSERT INTO T_OWNER_NYUKIN ")
            sql.Append("(OWNER_NYUKIN_ID")
            sql.Append(",OWNER_SEIKYU_ID")
            sql.Append(",OWNER_SEIKYU_SEQ_NO")
            sql.Append(",NYUKIN_DATE")
            sql.Append(",NYUKIN_KBN")
            sql.Append(",NYUKIN_GAKU")
            sql.Append(",DFG")
            sql.Append(",CREATEID")
            sql.Append(",CREATEDATE")
            sql.Append(",UPDATEID")
            sql.Append(",UPDATETIME")
            sql.Append(" ) VALUES ")
            sql.Append("(@OWNER_NYUKIN_ID")
            sql.Append(",@OWNER_SEIKYU_ID")
            sql.Append(",@OWNER_SEIKYU_SEQ_NO")
            sql.Append(",@NYUKIN_DATE")
            sql.Append(",@NYUKIN_KBN")
            sql.Append(",@NYUKIN_GAKU")
            sql.Append(",@DFG")
            sql.Append(",@CREATEID")
            sql.Append(",@CREATEDATE")
            sql.Append(",@UPDATEID")
            sql.Append(",@UPDATETIME")
            sql.Append(" ) ")

            Dim dtParam As DataTable = CreateParamDataTable()

            ' Values are parsed from the data table's text columns here; SEQ_NO, for example, is
            ' parsed as a number for the smallint parameter. A parse failure ends in the Catch and
            ' returns False.
            AddParamDataTable(dtParam, "@OWNER_NYUKIN_ID", SqlDbType.Int, getSeq_OwnNyukin(command))
            AddParamDataTable(dtParam, "@OWNER_SEIKYU_ID", SqlDbType.Int, Int32.Parse(_pDt.Rows(0)("OWNER_SEIKYU_ID")))
            AddParamDataTable(dtParam, "@OWNER_SEIKYU_SEQ_NO", SqlDbType.SmallInt, Decimal.Parse(_pDt.Rows(0)("SEQ_NO")))
            AddParamDataTable(dtParam, "@NYUKIN_DATE", SqlDbType.DateTime, _pDt.Rows(0)("NYUKIN_DATE"))
            AddParamDataTable(dtParam, "@NYUKIN_KBN", SqlDbType.SmallInt, Decimal.Parse(_pDt.Rows(0)("NYUKIN_KBN")))
            AddParamDataTable(dtParam, "@NYUKIN_GAKU", SqlDbType.Decimal, Decimal.Parse(_pDt.Rows(0)("KINGAKU")))
            AddParamDataTable(dtParam, "@DFG", SqlDbType.SmallInt, Int32.Parse(_pDt.Rows(0)("DFG")))
            AddParamDataTable(dtParam, "@CREATEID", SqlDbType.VarChar, _pDt.Rows(0)("CREATEID"))
            AddParamDataTable(dtParam, "@CREATEDATE", SqlDbType.DateTime2, _pDt.Rows(0)("CREATEDATE"))
            AddParamDataTable(dtParam, "@UPDATEID", SqlDbType.VarChar, _pDt.Rows(0)("UPDATEID"))
            AddParamDataTable(dtParam, "@UPDATETIME", SqlDbType.DateTime2, _pDt.Rows(0)("UPDATETIME"))

            If Not ExecSqlCommand(command, sql.ToString(), dtParam, _pDt.Rows(0)("TIMEOUT")) Then
                _log4net.Info(mdlCommandTextWithParameters)
                Return False
            Else
                _log4net.Info(mdlCommandTextWithParameters)
            End If

        Catch ex As Exception
            _log4net.Error(ex.StackTrace)
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' 家主請求書UPDATE
    ''' </summary>
    ''' <remarks></remarks>
    Private Function upOwnSeikyum(command As SqlClient.SqlCommand, _pDt As DataTable) As Boolean

        ' Adds the signed KINGAKU to the billing line's paid amount. It is the second step in all
        ' three writers: after the insert in register mode, and after the lock check in update and
        ' delete modes.
        Dim _log4net As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim sql As New System.Text.StringBuilder()
        Dim dtWork As DataTable = New DataTable()

        Try

            sql.Append("UPDATE T_OWNER_SEIKYUM ")
            sql.Append("   SET NYUKIN_GAKU     = NYUKIN_GAKU + @KINGAKU")
            sql.Append("      ,UPDATEID        = @UPDATEID")
            sql.Append("      ,UPDATETIME      = @UPDATETIME")
            sql.Append(" WHERE OWNER_SEIKYU_ID = @OWNER_SEIKYU_ID ")
            sql.Append("   AND SEQ_NO          = @SEQ_NO ")

            Dim dtParam As DataTable = CreateParamDataTable()

            AddParamDataTable(dtParam, "@OWNER_SEIKYU_ID", SqlDbType.Int, _pDt.Rows(0)("OWNER_SEIKYU_ID"))
            AddParamDataTable(dtParam, "@SEQ_NO", SqlDbType.SmallInt, _pDt.Rows(0)("SEQ_NO"))
            AddParamDataTable(dtParam, "@KINGAKU", SqlDbType.Decimal, _pDt.Rows(0)("KINGAKU"))
            AddParamDataTable(dtParam, "@UPDATEID", SqlDbType.VarChar, _pDt.Rows(0)("UPDATEID"))
            AddParamDataTable(dtParam, "@UPDATETIME", SqlDbType.DateTime2, _pDt.Rows(0)("UPDATETIME"))

            If Not ExecSqlCommand(command, sql.ToString(), dtParam, _pDt.Rows(0)("TIMEOUT")) Then
                _log4net.Info(mdlCommandTextWithParameters)
                Return False
            Else
                _log4net.Info(mdlCommandTextWithParameters)
            End If

        Catch ex As Exception
            _log4net.Error(ex.StackTrace.ToString())
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' 家主請求UPDATE
    ''' </summary>
    ''' <remarks></remarks>
    Private Function upOwnSeikyu(command As SqlClient.SqlCommand, _pDt As DataTable) As Boolean

        ' Adds KINGAKU to the header's paid total and recomputes NYUKIN_FLG from that same new
        ' total, in one statement.
        Dim _log4net As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim sql As New System.Text.StringBuilder()
        Dim dtWork As DataTable = New DataTable()

        Try

            sql.Append("UPDATE T_OWNER_SEIKYU ")
            sql.Append("   SET NYUKIN_GAKU_TOTAL = NYUKIN_GAKU_TOTAL + @KINGAKU")
            ' Each subquery reads this header's total as it was before the statement, so every
            ' test compares old total plus @KINGAKU. A result of 0 gives flag 0, equal to
            ' SEIKYU_GAKU_TOTAL gives 1, below it 2, above it 3. For example, billed 110,000 and
            ' paid 60,000 with @KINGAKU 50,000 gives 110,000 and flag 1.
            sql.Append("      ,NYUKIN_FLG    = CASE WHEN (SELECT NYUKIN_GAKU_TOTAL FROM T_OWNER_SEIKYU WHERE OWNER_SEIKYU_ID = @OWNER_SEIKYU_ID) + @KINGAKU = 0 THEN 0  ")
            sql.Append("                       ELSE  ")
            sql.Append("                         CASE WHEN SEIKYU_GAKU_TOTAL = (SELECT NYUKIN_GAKU_TOTAL FROM T_OWNER_SEIKYU WHERE OWNER_SEIKYU_ID = @OWNER_SEIKYU_ID) + @KINGAKU THEN 1   ")
            sql.Append("                              WHEN SEIKYU_GAKU_TOTAL > (SELECT NYUKIN_GAKU_TOTAL FROM T_OWNER_SEIKYU WHERE OWNER_SEIKYU_ID = @OWNER_SEIKYU_ID) + @KINGAKU THEN 2   ")
            sql.Append("                              WHEN SEIKYU_GAKU_TOTAL < (SELECT NYUKIN_GAKU_TOTAL FROM T_OWNER_SEIKYU WHERE OWNER_SEIKYU_ID = @OWNER_SEIKYU_ID) + @KINGAKU THEN 3   ")
            sql.Append("                         END")
            sql.Append("                       END")
            sql.Append("      ,UPDATEID    = @UPDATEID")
            sql.Append("      ,UPDATETIME  = @UPDATETIME")
            sql.Append(" WHERE OWNER_SEIKYU_ID   = @OWNER_SEIKYU_ID ")

            Dim dtParam As DataTable = CreateParamDataTable()

            'データ種別	データベース型	        サイズ	                データ長	        有効範囲
            '請求書ID	int	                    4 バイト	                4 バイト(符号付き)	-2^31 から 2^31-1
            'シーケンス番号	smallint    	    2 バイト	                2 バイト(符号付き)	-2^15 から 2^15-1
            '金額	decimal(9,0) 	            5または9バイト	            '-

            AddParamDataTable(dtParam, "@OWNER_SEIKYU_ID", SqlDbType.Int, _pDt.Rows(0)("OWNER_SEIKYU_ID"))
            AddParamDataTable(dtParam, "@KINGAKU", SqlDbType.Decimal, _pDt.Rows(0)("KINGAKU"))
            AddParamDataTable(dtParam, "@UPDATEID", SqlDbType.VarChar, _pDt.Rows(0)("UPDATEID"))
            AddParamDataTable(dtParam, "@UPDATETIME", SqlDbType.DateTime2, _pDt.Rows(0)("UPDATETIME"))

            If Not ExecSqlCommand(command, sql.ToString(), dtParam, _pDt.Rows(0)("TIMEOUT")) Then
                _log4net.Info(mdlCommandTextWithParameters)
                Return False
            Else
                _log4net.Info(mdlCommandTextWithParameters)
            End If

        Catch ex As Exception
            _log4net.Error(ex.StackTrace.ToString())
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' 家主請求書入金トランDELETE
    ''' </summary>
    ''' <remarks></remarks>
    Private Function delOwnNyukin(command As SqlClient.SqlCommand, _pDt As DataTable) As Boolean

        ' Removes the payment row outright rather than setting DFG, so the paid-total subquery in
        ' getSeikyu and the lookup in getNyukin no longer find it.
        Dim _log4net As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim sql As New System.Text.StringBuilder()
        Dim dtWork As DataTable = New DataTable()

        Try

            sql.Append("DELETE FROM T_OWNER_NYUKIN ")
            sql.Append(" WHERE OWNER_NYUKIN_ID  = @OWNER_NYUKIN_ID ")

            Dim dtParam As DataTable = CreateParamDataTable()

            AddParamDataTable(dtParam, "@OWNER_NYUKIN_ID", SqlDbType.Int, _pDt.Rows(0)("OWNER_NYUKIN_ID"))

            If Not ExecSqlCommand(command, sql.ToString(), dtParam, _pDt.Rows(0)("TIMEOUT")) Then
                _log4net.Info(mdlCommandTextWithParameters)
                Return False
            Else
                _log4net.Info(mdlCommandTextWithParameters)
            End If

        Catch ex As Exception
            _log4net.Error(ex.StackTrace.ToString())
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' 家主請求書入金トランUPDATE
    ''' </summary>
    ''' <remarks></remarks>
    Private Function updOwnNyukin(command As SqlClient.SqlCommand, _pDt As DataTable) As Boolean

        ' Runs last in the update path, after both totals have taken the difference. It stores the
        ' full new amount, date and type with a new UPDATETIME, so a form still holding the old
        ' timestamp fails the check in lockOwnNyukin.
        Dim _log4net As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim sql As New System.Text.StringBuilder()
        Dim dtWork As DataTable = New DataTable()

        Try

            sql.Append("UPDATE T_OWNER_NYUKIN ")
            sql.Append("   SET NYUKIN_DATE = @NYUKIN_DATE ")
            sql.Append("      ,NYUKIN_KBN  = @NYUKIN_KBN ")
            sql.Append("      ,NYUKIN_GAKU = @NYUKIN_GAKU ")
            sql.Append("      ,UPDATEID    = @UPDATEID ")
            sql.Append("      ,UPDATETIME  = @UPDATETIME ")
            sql.Append(" WHERE OWNER_NYUKIN_ID  = @OWNER_NYUKIN_ID ")

            Dim dtParam As DataTable = CreateParamDataTable()

            AddParamDataTable(dtParam, "@OWNER_NYUKIN_ID", SqlDbType.Int, _pDt.Rows(0)("OWNER_NYUKIN_ID"))
            AddParamDataTable(dtParam, "@NYUKIN_DATE", SqlDbType.DateTime, _pDt.Rows(0)("NYUKIN_DATE"))
            AddParamDataTable(dtParam, "@NYUKIN_KBN", SqlDbType.SmallInt, _pDt.Rows(0)("NYUKIN_KBN"))
            AddParamDataTable(dtParam, "@NYUKIN_GAKU", SqlDbType.Decimal, _pDt.Rows(0)("NYUKIN_GAKU"))
            AddParamDataTable(dtParam, "@UPDATEID", SqlDbType.VarChar, _pDt.Rows(0)("UPDATEID"))
            AddParamDataTable(dtParam, "@UPDATETIME", SqlDbType.DateTime2, _pDt.Rows(0)("UPDATETIME"))

            If Not ExecSqlCommand(command, sql.ToString(), dtParam, _pDt.Rows(0)("TIMEOUT")) Then
                _log4net.Info(mdlCommandTextWithParameters)
                Return False
            Else
                _log4net.Info(mdlCommandTextWithParameters)
            End If

        Catch ex As Exception
            _log4net.Error(ex.StackTrace.ToString())
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' 入金日が変更された時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtNyukinHi_ValueChanged(sender As Object, e As EventArgs) Handles txtNyukinHi.ValueChanged
        ' The payment-date picker marks the form dirty through its own handler as well, whether or
        ' not setEvent reached it as a direct child of the form.
        _flgDirty = True
    End Sub
End Class
