' Edits one billing detail line and its linked remittance detail, working in one of two modes
' chosen by the Name of the parent form passed to the constructor. Load wires change tracking onto
' the controls, fills the combos, reads the row through GetData, and enables either the billing
' fields or the remittance amount. The execute button validates the input, writes operation logs
' and runs UpdateSQL in a single transaction. In billing mode UpdateSQL locks the header row and
' checks its update time, updates the line and the header totals, and turns a negative unpaid
' amount into surplus records by reversing the newest payments. In remittance mode it does the
' same lock and check on the remittance row and updates its amount. The form then closes,
' re-enables the parent and asks it to reload.
Imports System.Data.SqlClient
Imports System.Text

Public Class frmSeikyuSokin
    ''' <summary>
    ''' Parent form from the constructor. Its Name selects the mode that every later step follows,
    ''' and it is re-enabled when this form is disposed.
    ''' </summary>
    Dim _frm As Form
    ''' <summary>
    ''' Typed handle on the owner when the form is opened from frmKeiyakuNyukinDetail. Load takes it
    ''' from Me.Owner, and btnExc_Click uses it after a save to make that form reload. It stays
    ''' Nothing in the other mode.
    ''' </summary>
    Dim _frmKeiyakuNyukinDetail As frmKeiyakuNyukinDetail
    ''' <summary>
    ''' Typed handle on the owner when the form is opened from frmSokinShuturyoku. After a save its
    ''' grid selection handler is rerun.
    ''' </summary>
    Dim _frmSokinShuturyoku As frmSokinShuturyoku
    ''' <summary>
    ''' Name passed to CreateCustomLog both in Load and before each save.
    ''' </summary>
    Private ReadOnly _log4netLogName As String = "請求・送金更新"
    ''' <summary>
    ''' Caption for this form's message boxes. SetData assigns it.
    ''' </summary>
    Private _strDefaultFormText As String
    ''' <summary>
    ''' Raised by any tracked control change (see SetEvent) and cleared after a successful load and
    ''' after a committed save. SaveDataCheck refuses to save while it is False.
    ''' </summary>
    Dim _flgDirty As Boolean = False
    ''' <summary>
    ''' Keys of the billing detail row being edited, kept as text. When the constructor arguments
    ''' are omitted they hold "-1".
    ''' </summary>
    Dim _SEIKYU_ID As String
    Dim _SEQ_NO As String
    ''' <summary>
    ''' Stays False for the whole of Load, so the tax combo handlers do not recalculate the tax or
    ''' reset the rate while SetCmb and GetData fill in the loaded values.
    ''' </summary>
    Dim _flgFirstDisp As Boolean = False

    ''' <summary>
    ''' Only stores the parent form and the two keys. Nothing is read from the database until Load.
    ''' </summary>
    Public Sub New(ByVal frmOya As Form,
                   Optional ByVal key As Integer = -1,
                   Optional ByVal key2 As Integer = -1)

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        _frm = frmOya
        _SEIKYU_ID = key
        _SEQ_NO = key2
    End Sub

    ''' <summary>
    ''' Re-enables the parent form, then closes this one. The same routine runs on Disposed and is
    ''' called directly by btnEnd_Click, so control returns to the parent whichever way the form
    ''' closes.
    ''' </summary>
    Private Sub frmSeikyuSokin_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        _frm.Enabled = True
        Close()
    End Sub
    ''' <summary>
    ''' Also called after a save in btnExc_Click, before the parent is refreshed.
    ''' </summary>
    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        frmSeikyuSokin_Disposed(sender, e)
    End Sub

    ''' <summary>
    ''' The order matters. SetCmb must fill the combos before SetData, because Init inside SetData
    ''' sets each cmb control's SelectedIndex to 0, which needs items to exist. _flgFirstDisp is
    ''' raised only at the very end.
    ''' </summary>
    Private Sub frmSeikyuSokin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' KeyPreview lets the form's KeyDown handler see Enter before the focused control does.
        Me.KeyPreview = True
        AddHandler Me.KeyDown, AddressOf Me.frmSeikyuSokin_KeyDown

        ' The typed owner references assume that Me.Owner is the same form that was passed as
        ' frmOya. Only the reference matching the parent's Name is set.
        If _frm.Name = "frmKeiyakuNyukinDetail" Then
            _frmKeiyakuNyukinDetail = Me.Owner

        ElseIf _frm.Name = "frmSokinShuturyoku" Then
            _frmSokinShuturyoku = Me.Owner

        End If

        'キーイベントをフォームに追加
        SetCtrlEvent()

        'ログ情報設定
        CreateCustomLog(_log4netLogName)

        'コンボボックスの設定
        SetCmb()

        'メッセージ表示クラス
        Dim _msgHd As New CommonMsg

        'データセット
        SetData()

        'セキュリティ設定
        SosaKengen()

        ' Set last so that the tax combo handlers ignore the SelectedIndexChanged events raised
        ' while the combos were filled and loaded.
        _flgFirstDisp = True
    End Sub

    ''' <summary>コントロールイベントセット</summary>
    Private Sub SetCtrlEvent()
        ' Only the form's direct child controls are wired, because SetEvent walks the collection
        ' it is given and does not descend into containers.
        SetEvent(Me.Controls)
    End Sub

    ''' <summary>コントロールイベントセット</summary>
    ''' <param name="Controls">コントロール</param>
    Private Sub SetEvent(ByVal Controls As Object)
        ' Text boxes get a key filter plus change tracking. Combos, NullableDateTimePicker2
        ' controls, check boxes, and buttons whose name contains btnBunEnd only mark the form
        ' dirty.
        For Each ctl As Control In Controls
            If TypeOf ctl Is TextBox Then
                ' A text box whose ImeMode is Disable is treated as numeric and gets the numeric
                ' key filter; every other text box gets the general filter.
                If CType(ctl, TextBox).ImeMode = ImeMode.Disable Then
                    AddHandler DirectCast(ctl, TextBox).KeyPress, AddressOf Me.NumericText_KeyPress
                Else
                    AddHandler DirectCast(ctl, TextBox).KeyPress, AddressOf Me.TextBox_KeyPress
                End If
                ' TextChanged also fires when code sets the text, which is why SetData clears the
                ' dirty flag after loading.
                AddHandler DirectCast(ctl, TextBox).TextChanged, AddressOf ControlsChanged
            End If

            If TypeOf ctl Is ComboBox Then
                AddHandler DirectCast(ctl, ComboBox).SelectedValueChanged, AddressOf ControlsChanged
            End If

            If TypeOf ctl Is NullableDateTimePicker2 Then
                ' Three events are hooked, so picking a date, typing one, or pressing any key in
                ' the picker all count as a change.
                AddHandler DirectCast(ctl, NullableDateTimePicker2).ValueChanged, AddressOf ControlsChanged
                AddHandler DirectCast(ctl, NullableDateTimePicker2).TextChanged, AddressOf ControlsChanged
                AddHandler DirectCast(ctl, NullableDateTimePicker2).KeyDown, AddressOf ControlsChanged
            End If

            If TypeOf ctl Is Button Then
                If DirectCast(ctl, Button).Name.Contains("btnBunEnd") Then
                    AddHandler DirectCast(ctl, Button).Click, AddressOf ControlsChanged
                End If
            End If

            If TypeOf ctl Is CheckBox Then
                AddHandler DirectCast(ctl, CheckBox).CheckedChanged, AddressOf ControlsChanged
            End If
        Next
    End Sub

    ''' <summary>
    ''' フォームキーダウンイベント
    ''' </summary>
    ''' <param name="e">e</param>
    Private Sub frmSeikyuSokin_KeyDown(ByVal sender As Object, _
        ByVal e As KeyEventArgs)
        Dim activeCtrl As Control = Me.ActiveControl
        Dim str As String = ""
        If activeCtrl IsNot Nothing Then
            str = activeCtrl.ToString()
        End If

        ' Enter acts as Tab (Shift+Enter as Shift+Tab), except in a grid. A grid is detected when
        ' the active control's ToString text contains "DataGridView" or "dgv". With no active
        ' control the text is empty, so Enter is always converted.
        If Not (str.Contains("DataGridView") Or str.Contains("dgv")) AndAlso e.KeyCode = Keys.Enter Then
            Me.ProcessTabKey(Not e.Shift)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' キー入力（テキストボックス）
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">e</param>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Key filtering is delegated to a new Common instance on every key press; the numeric
        ' handler below works the same way.
        Dim _com As New Common
        _com.TextBox_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' キー入力（テキストボックス）（数値）
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">e</param>
    Private Sub NumericText_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim _com As New Common
        _com.NumericText_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' キー入力（テキストボックス）（数値とハイフン）
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">e</param>
    Private Sub NumericHyphenText_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim _com As New Common
        _com.NumericHyphenText_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' セキュリティ設定
    ''' </summary>
    Private Sub SosaKengen()
        ' If the login user lacks the permission checked here, every control whose name contains
        ' "btn" is disabled, which blocks the execute button.
        Dim _com As New Common
        Dim ctl As Control

        '操作権限のチェック
        If Not _com.isSosakengen(sLoginInfo.LoginUserID, "KEIYAKU_NYUKIN_02") Then
            '更新権限なし
            For Each ctl In _com.GetAllControls(Me)
                If ctl.Name.Contains("btn") Then
                    ctl.Enabled = False
                End If
            Next
        End If

        ' btnEnd is re-enabled in every case, so the form can always be closed even after the loop
        ' above disabled it.
        btnEnd.Enabled = True

    End Sub

    ''' <summary>
    ''' コンボボックスの設定
    ''' </summary>
    Private Sub SetCmb()
        ' Must run before SetData (see Load). cmbTAX_KBN and cmbNyukin_KBN are both filled by
        ' SetCmbKbn with different list arguments; cmbTAX_RATE is filled by SetCmbTax.
        Common.SetComboBox.SetCmbKbn(cmbTAX_KBN, False, 22, 0)
        Common.SetComboBox.SetCmbTax(cmbTAX_RATE, True)
        Common.SetComboBox.SetCmbKbn(cmbNyukin_KBN, True, 35, 0)
    End Sub

    ''' <summary>
    ''' 画面に変更があったことを示すイベントプロシージャ
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ControlsChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Shared handler for every tracked control. It only raises the flag and never clears it.
        _flgDirty = True
    End Sub

    ''' <summary>項目の初期化</summary>
    Private Sub Init()
        ' Clears controls by a substring of their name, tested in this order: lbl or txt clears
        ' the text, lst removes child controls, chk unchecks, and cmb selects the first item.
        ' Matching is by name alone, so a cmb control with no items makes SelectedIndex = 0 throw.
        Dim _Common As New Common
        Dim ctl As Control

        For Each ctl In _Common.GetAllControls(Me)
            If ctl.Name.Contains("lbl") Or ctl.Name.Contains("txt") Then
                ctl.Text = vbNullString
            ElseIf ctl.Name.Contains("lst") Then
                ctl.Controls.Clear()
            ElseIf ctl.Name.Contains("chk") Then
                CType(ctl, CheckBox).Checked = False
            ElseIf ctl.Name.Contains("cmb") Then
                CType(ctl, ComboBox).SelectedIndex = 0
                ctl.Controls.Clear()
            End If
        Next ctl

    End Sub

    ''' <summary>
    ''' データセット
    ''' </summary>
    ''' <returns>True:正常終了　False:異常終了</returns>
    Private Function SetData() As Boolean

        ' Returns True only when GetData found and displayed the row. Load ignores the result. Any
        ' exception is shown in a message box and its stack trace is logged.
        Dim _log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try

            Me.Text = "請求・送金更新"
            _strDefaultFormText = "請求・送金更新"

            '入力欄初期化
            Me.Init()

            ' Init has just cleared the key boxes, so they are refilled from the constructor keys
            ' before GetData, which reads its parameters from these boxes.
            txtSEIKYU_ID.Text = _SEIKYU_ID
            txtSEQ_NO.Text = _SEQ_NO

            Dim ret = GetData()

            ' Billing mode: the date, amount, tax category and payment category are editable and
            ' the remittance amount is locked. Whether the tax rate and tax amount are enabled
            ' follows the loaded tax category.
            If _frm.Name = "frmKeiyakuNyukinDetail" Then
                '各項目　使用制御
                txtSEIKYU_DATE.Enabled = True
                txtSEIKYU_GAKU.Enabled = True
                cmbTAX_KBN.Enabled = True
                cmbNyukin_KBN.Enabled = True
                txtSOKIN_GAKU.Enabled = False
                ctlEnabledTaxGaku()
                ctlEnabledTaxRate()

            ElseIf _frm.Name = "frmSokinShuturyoku" Then
                '各項目　使用制御
                txtSEIKYU_GAKU.Enabled = False
                ' Remittance mode locks the amount, tax and payment fields and leaves only the
                ' remittance amount editable.
                cmbTAX_KBN.Enabled = False
                cmbTAX_RATE.Enabled = False
                txtTAX_GAKU.Enabled = False
                cmbNyukin_KBN.Enabled = False
                txtSOKIN_GAKU.Enabled = True
            End If

            ' Loading the row fired change events on the tracked controls, so the dirty flag is
            ' cleared here and the freshly loaded screen counts as unchanged.
            If ret = True Then
                _flgDirty = False
            Else
                Return False
            End If

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            _log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 情報を取得する
    ''' </summary>
    Private Function GetData() As Boolean

        Dim Msghd As New CommonMsg

        Dim _log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim _Common As New CommonFormat

            'SQL文の設定
            Dim oSb As New StringBuilder

            ' Reads one billing detail row together with its header, payer, item, contract,
            ' contractor, building and room. The remittance detail is LEFT JOINed, so its columns
            ' are NULL when no remittance row exists for this line.
            oSb.Append("SELECT ")
            oSb.Append("   T_BUKKEN.BUKKEN_NO ")
            oSb.Append(" , T_BUKKEN.BUKKEN_MEI")
            oSb.Append(" , T_ROOM.ROOM_NO ")
            oSb.Append(" , T_KEIYAKU.KYS_ID ")
            oSb.Append(" , T_KEIYAKU.BUKKEN_ID ")
            oSb.Append(" , T_KEIYAKU.ROOM_ID ")
            oSb.Append(" , T_KEIYAKU.KEIYAKU_ID ")
            oSb.Append(" , T_KEIYAKU.KY_SEQ ")
            oSb.Append(" , M_KYS.KYS_MEI ")
            oSb.Append(" , T_SEIKYUM.SEIKYUSAKI_ID ")
            oSb.Append(" , SEIKYU.KYS_MEI AS SEIKYUSAKI_MEI")
            oSb.Append(" , T_SEIKYU.SEIKYU_MONTH ")
            oSb.Append(" , T_SEIKYU.SEIKYU_DATE ")
            oSb.Append(" , T_SEIKYUM.NYUKIN_ITEM ")
            oSb.Append(" , M_NYUKIN_ITEM.NYUKIN_ITEM_MEI ")
            oSb.Append(" , T_SEIKYUM.SEIKYU_GAKU ")
            oSb.Append(" , T_SEIKYUM.TAX_KBN ")
            oSb.Append(" , T_SEIKYUM.TAX_RATE ")
            oSb.Append(" , T_SEIKYUM.TAX_GAKU ")
            oSb.Append(" , T_SEIKYUM.NYUKIN_KBN ")
            oSb.Append(" , T_SEIKYUM.NYUKIN_GAKU ")
            ' Unpaid amount is the billed amount minus the paid amount. For example, billed 10,000
            ' and paid 12,000 gives -2,000, which later triggers surplus handling.
            oSb.Append(" , T_SEIKYUM.SEIKYU_GAKU - T_SEIKYUM.NYUKIN_GAKU AS MISHU")
            oSb.Append(" , T_SEIKYUM.BIKO ")
            oSb.Append(" , T_SOKINM.SOKIN_MEISAI_ID ")
            oSb.Append(" , T_SOKINM.SOKIN_GAKU ")
            oSb.Append(" , T_SEIKYU.UPDATETIME ")
            oSb.Append(" , T_SOKINM.UPDATETIME AS UPDATETIME_SO")
            oSb.Append(" FROM T_SEIKYUM ")
            ' A remittance row matches only when it was created from this billing line, keyed on
            ' both ID and sequence, with SAKUSEI_MOTO_KBN = 1.
            oSb.Append("  LEFT JOIN T_SOKINM ON T_SEIKYUM.SEIKYU_ID = T_SOKINM.SAKUSEI_MOTO_ID AND T_SEIKYUM.SEQ_NO = T_SOKINM.SAKUSEI_MOTO_SEQ AND SAKUSEI_MOTO_KBN = 1 ")
            oSb.Append("  INNER JOIN T_SEIKYU ON T_SEIKYUM.SEIKYU_ID = T_SEIKYU.SEIKYU_ID")
            oSb.Append("  INNER JOIN M_KYS AS SEIKYU ON T_SEIKYUM.SEIKYUSAKI_ID = SEIKYU.KYS_ID")
            oSb.Append("  INNER JOIN M_NYUKIN_ITEM ON T_SEIKYUM.NYUKIN_ITEM = M_NYUKIN_ITEM.NYUKIN_ITEM")
            oSb.Append("  INNER JOIN T_KEIYAKU ON T_SEIKYU.KEIYAKU_ID = T_KEIYAKU.KEIYAKU_ID AND T_SEIKYU.KY_SEQ = T_KEIYAKU.KY_SEQ")
            oSb.Append("  INNER JOIN M_KYS ON T_KEIYAKU.KYS_ID = M_KYS.KYS_ID")
            oSb.Append("  INNER JOIN T_BUKKEN ON T_KEIYAKU.BUKKEN_ID = T_BUKKEN.BUKKEN_ID")
            oSb.Append("  INNER JOIN T_ROOM ON T_KEIYAKU.ROOM_ID = T_ROOM.ROOM_ID AND T_BUKKEN.BUKKEN_ID = T_ROOM.BUKKEN_ID")
            oSb.Append(" WHERE T_SEIKYUM.SEIKYU_ID = @SEIKYU_ID")
            oSb.Append("   AND T_SEIKYUM.SEQ_NO = @SEQ_NO")
            ' Rows whose DFG differs from DeleteFlg.FuGenki are excluded.
            oSb.Append("   AND T_SEIKYUM.DFG = " & DeleteFlg.FuGenki)

            'パラメーター設定
            Dim _Params As DataTable = CreateParamDataTable()
            AddParamDataTable(_Params, "@SEIKYU_ID", SqlDbType.Int, txtSEIKYU_ID.Text)
            AddParamDataTable(_Params, "@SEQ_NO", SqlDbType.Int, txtSEQ_NO.Text)

            'SQLの実行
            Dim dt As DataTable = GetDataTable(oSb.ToString, _Params)
            _log.Info(mdlCommandTextWithParameters)

            ' When no row is found, a not-found message is shown and False is returned, leaving
            ' the screen cleared.
            If dt.Rows.Count = 0 Then
                Msghd.DispMsg("E0022", _strDefaultFormText, "請求・送金情報")
                Return False
            End If

            ' These hidden IDs are kept for setSurplusPara, which copies them into surplus
            ' records.
            txtBUKKEN_ID.Text = dt.Rows(0)("BUKKEN_ID")
            txtROOM_ID.Text = dt.Rows(0)("ROOM_ID")
            txtKEIYAKU_ID.Text = dt.Rows(0)("KEIYAKU_ID")
            txtKY_SEQ.Text = dt.Rows(0)("KY_SEQ")

            txtBUKKEN_NO.Text = dt.Rows(0)("BUKKEN_NO")
            lblBUKKEN_MEI.Text = dt.Rows(0)("BUKKEN_MEI")
            txtROOM_NO.Text = dt.Rows(0)("ROOM_NO")
            txtKYS_ID.Text = dt.Rows(0)("KYS_ID")
            lblKYS_MEI.Text = dt.Rows(0)("KYS_MEI")

            txtSEIKYUSAKI_ID.Text = dt.Rows(0)("SEIKYUSAKI_ID")
            lblSEIKYUSAKI_MEI.Text = dt.Rows(0)("SEIKYUSAKI_MEI")

            ' The month is displayed as the first day of the stored month.
            txtSEIKYU_MONTH.Text = Format(dt.Rows(0)("SEIKYU_MONTH"), "yyyy/MM/01")
            txtSEIKYU_DATE.Text = dt.Rows(0)("SEIKYU_DATE")

            txtNYUKIN_ITEM.Text = dt.Rows(0)("NYUKIN_ITEM")
            lblNYUKIN_ITEM_MEI.Text = dt.Rows(0)("NYUKIN_ITEM_MEI")

            Dim num As Decimal
            ' A NULL amount comes back as DBNull, whose ToString is empty, so it shows as 0. Other
            ' values are shown with separators, e.g. 12345 becomes "12,345".
            If Not String.IsNullOrWhiteSpace(dt.Rows(0)("SEIKYU_GAKU").ToString()) Then
                Decimal.TryParse(dt.Rows(0)("SEIKYU_GAKU"), num)
                txtSEIKYU_GAKU.Text = num.ToString("#,0")
            Else
                txtSEIKYU_GAKU.Text = 0
            End If
            txtNYUKIN_GAKU.Text = Format(dt.Rows(0)("NYUKIN_GAKU"), "#,0")
            txtMISHU.Text = Format(dt.Rows(0)("MISHU"), "#,0")
            ' The unformatted original amount is kept so that UpdSeikyu can subtract it from the
            ' header total before adding the new amount.
            txtSEIKYU_GAKU_BEFORE.Text = dt.Rows(0)("SEIKYU_GAKU")

            ' A NULL tax category or rate selects the empty value instead of keeping the previous
            ' selection.
            cmbTAX_KBN.SelectedValue = IIf(String.IsNullOrWhiteSpace(dt.Rows(0)("TAX_KBN").ToString()), "", dt.Rows(0)("TAX_KBN"))
            cmbTAX_RATE.SelectedValue = IIf(String.IsNullOrWhiteSpace(dt.Rows(0)("TAX_RATE").ToString()), "", dt.Rows(0)("TAX_RATE"))

            Dim num2 As Decimal
            If Not String.IsNullOrWhiteSpace(dt.Rows(0)("TAX_GAKU").ToString()) Then
                Decimal.TryParse(dt.Rows(0)("TAX_GAKU"), num2)
                txtTAX_GAKU.Text = num2.ToString("#,0")
            Else
                txtTAX_GAKU.Text = 0
            End If
            ' Original tax amount, kept raw for the same header-total adjustment. It is empty when
            ' the column is NULL.
            txtTAX_GAKU_BEFORE.Text = dt.Rows(0)("TAX_GAKU").ToString()

            cmbNyukin_KBN.SelectedValue = dt.Rows(0)("NYUKIN_KBN")
            txtBIKO.Text = dt.Rows(0)("BIKO").ToString()

            ' 送金額
            Dim num3 As Decimal
            ' The remittance amount shows 0 when no remittance row was joined.
            If Not String.IsNullOrWhiteSpace(dt.Rows(0)("SOKIN_GAKU").ToString()) Then
                Decimal.TryParse(dt.Rows(0)("SOKIN_GAKU"), num3)
                txtSOKIN_GAKU.Text = num3.ToString("#,0")
            Else
                txtSOKIN_GAKU.Text = 0
            End If

            ' 送金明細ID
            txtSOKIN_MEISAI_ID.Text = dt.Rows(0)("SOKIN_MEISAI_ID").ToString()

            '排他の為の情報保持
            txtUPDATETIME.Text = _Common.CNGStringDateTime(CType(dt.Rows(0)("UPDATETIME"), DateTime))
            ' Update times are stored as text for the concurrency check: LockRecord and
            ' LockRecord_SO compare these strings with the current row values. The remittance time
            ' stays blank when no remittance row exists.
            If Not String.IsNullOrWhiteSpace(dt.Rows(0)("UPDATETIME_SO").ToString()) Then
                txtUPDATETIME_SO.Text = _Common.CNGStringDateTime(CType(dt.Rows(0)("UPDATETIME_SO"), DateTime))
            End If

            Return True

        Catch ex As Exception
            Msghd.DispMsg("E0028", _strDefaultFormText, "請求・送金情報の取得")
            _log.Error(ex.Message)
            _log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 実行ボタン押下処理
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">e</param>
    Private Sub btnExc_Click(sender As Object, e As EventArgs) Handles btnExc.Click
        Dim _msgHd As New CommonMsg        'メッセージ表示クラス

        CreateCustomLog(_log4netLogName)
        'エラーログ出力用
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            ' A No answer, a failed input check or a failed start log exits here before any
            ' database change. A failed end log exits after the change, which skips the close and
            ' the parent refresh.
            If _msgHd.DispMsg("Q0003", _strDefaultFormText) = vbNo Then
                Exit Sub
            End If

            '入力チェック
            If Not SaveDataCheck() Then
                Exit Sub
            End If

            '操作ログ作成
            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, _
                                                       btnExc.Text + "処理開始") _
                                    ) Then
                _msgHd.DispMsg("E0001", _strDefaultFormText, "操作ログ")
                Exit Sub
            End If

            ' UpdateSQL returns 0 after a commit and 9 after a rollback or error. On 9, an error
            ' message and an extra failure log entry come before the normal end log.
            Select Case UpdateSQL()
                Case 0
                    _msgHd.DispMsg("I0002", _strDefaultFormText, _strDefaultFormText)

                Case 9
                    '異常終了の場合、操作ログ作成
                    _msgHd.DispMsg("E0028", _strDefaultFormText, _strDefaultFormText)

                    If Not FuncOperationLog(CreateOperationLog(2, _strDefaultFormText, "異常終了：" + btnExc.Text + "処理")) Then
                        _msgHd.DispMsg("E0001", _strDefaultFormText, "操作ログ")
                        Exit Sub
                    End If
            End Select

            '操作ログ作成
            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, _
                                                       btnExc.Text + "処理終了") _
                ) Then
                _msgHd.DispMsg("E0001", _strDefaultFormText, "操作ログ")
                Exit Sub
            End If

            ' The form closes and the parent is refreshed whatever UpdateSQL returned, as long as
            ' the end log was written.
            btnEnd_Click(sender, e)

            ' Parent refresh: the contract payment detail form reloads and gets -1 in lblRow. The
            ' remittance output form reruns its grid selection handler with this click's sender
            ' and args.
            If _frm.Name = "frmKeiyakuNyukinDetail" Then
                _frmKeiyakuNyukinDetail.setData()
                _frmKeiyakuNyukinDetail.lblRow.Text = -1

            ElseIf _frm.Name = "frmSokinShuturyoku" Then
                _frmSokinShuturyoku.dgvKeiyakuSokin_SelectionChanged(sender, e)

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' 入力チェック
    ''' </summary>
    ''' <returns>True：正常　False：異常</returns>
    ''' <remarks></remarks>
    Private Function SaveDataCheck() As Boolean

        Dim _log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim _Msghd As New CommonMsg
        Dim _Common As New Common

        Try
            'データチェック
            If Not _flgDirty Then
                ' With nothing changed, a warning is shown and Exit Function returns the Boolean
                ' default False, so the save is abandoned.
                _Msghd.DispMsg("W0101", _strDefaultFormText)
                Exit Function
            End If

            '請求額
            If String.IsNullOrWhiteSpace(txtSEIKYU_GAKU.Text) Then
                ' The billing amount must be present and non-zero. Decimal.Parse accepts the
                ' comma-formatted text, and a parse failure lands in the Catch, which also returns
                ' False.
                _Msghd.DispMsg("E0002", _strDefaultFormText, "請求額")
                txtSEIKYU_GAKU.Focus()
                Return False
            End If

            '請求額
            If Decimal.Parse(txtSEIKYU_GAKU.Text) = 0 Then
                _Msghd.DispMsg("E0002", _strDefaultFormText, "請求額")
                txtSEIKYU_GAKU.Focus()
                Return False
            End If

            '税区分が外税の場合
            If Int32.Parse(cmbTAX_KBN.SelectedValue.ToString).Equals(2) Then

                '税率
                If String.IsNullOrWhiteSpace(_Common.FncConvEmpty(cmbTAX_RATE.SelectedValue)) OrElse _Common.FncConvZeno(cmbTAX_RATE.SelectedValue).Equals(1D) Then
                    ' For tax category 2 a rate is required: an empty selection, or one whose
                    ' converted value equals 1, is rejected. The tax amount must not be blank
                    ' either.
                    _Msghd.DispMsg("E0002", _strDefaultFormText, "税率")
                    cmbTAX_RATE.Focus()
                    Return False
                End If

                '税額
                If String.IsNullOrWhiteSpace(txtTAX_GAKU.Text) Then
                    _Msghd.DispMsg("E0002", _strDefaultFormText, "税額")
                    txtTAX_GAKU.Focus()
                    Return False
                End If
            End If

            ' Category 3 also requires a tax amount. Other categories need none.
            If Int32.Parse(cmbTAX_KBN.SelectedValue.ToString).Equals(3) Then

                '税額
                If String.IsNullOrWhiteSpace(txtTAX_GAKU.Text) Then
                    _Msghd.DispMsg("E0002", _strDefaultFormText, "税額")
                    txtTAX_GAKU.Focus()
                    Return False
                End If
            End If

            ' When the billing amount is positive, the tax must be smaller than it. Billing 1,000
            ' with tax 1,000 is rejected, while tax 100 passes. Negative amounts skip this check.
            If Decimal.Parse(txtSEIKYU_GAKU.Text) > 0 Then
                If _Common.FncConvZeno(txtTAX_GAKU.Text).CompareTo(Decimal.Parse(txtSEIKYU_GAKU.Text)) >= 0 Then
                    _Msghd.DispMsg("E0140", _strDefaultFormText)
                    txtTAX_GAKU.Focus()
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            _Msghd.DispMsg("E0028", _strDefaultFormText, "入力データチェック")
            _log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 更新クエリ
    ''' </summary>
    Private Function UpdateSQL() As Integer

        Dim _log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim ret As Boolean

        Try

            Dim _Common As New Common
            Dim createDate As DateTime = _Common.GetDateTime()

            '接続開始
            If Not ConnectionSet(Nothing) Then
                'エラー
                Return 9
            End If

            'タイムアウト設定
            Dim _strTimeout As String = GetDBCommandTimeOutSet()

            ' All writes share one transaction on the module connection Con. Each step runs only
            ' if the previous one returned True, so the commit below happens only when every step
            ' of the chosen mode succeeded.
            Using command As New SqlCommand
                Dim tran As SqlTransaction = Con.BeginTransaction()
                command.Connection = Con
                command.Transaction = tran

                '請求送金情報　テーブルロック
                If _frm.Name = "frmKeiyakuNyukinDetail" Then
                    ' Billing mode runs in this order: lock and check the header, update the
                    ' detail line, update the header totals, and only when the unpaid amount is
                    ' negative, turn the excess into surplus records.
                    ret = LockRecord(command)

                    '請求明細情報　更新
                    If ret Then
                        ret = UpdSeikyuM(command, createDate, _strTimeout)
                    End If

                    '請求テーブル　更新
                    If ret Then
                        ret = UpdSeikyu(command, createDate, _strTimeout)
                    End If

                    '未収額　マイナスの場合
                    If Decimal.Parse(txtMISHU.Text) < 0 Then
                        ' The test above parses the comma-formatted unpaid box with Decimal.Parse.
                        ' A blank box throws, and the Catch below returns 9.
                        If ret Then
                            ret = insSurplus(command, createDate, _strTimeout)
                        End If
                    End If

                ElseIf _frm.Name = "frmSokinShuturyoku" Then
                    ' Remittance mode locks and checks the remittance row, then updates its
                    ' amount.
                    ret = LockRecord_SO(command)

                    '送金明細情報　更新
                    If ret Then
                        ret = UpdSokinM(command, createDate, _strTimeout)
                    End If

                End If

                ' When the parent's Name matches neither mode, ret stays False and the untouched
                ' transaction is rolled back with result 9.
                If ret Then
                    tran.Commit()
                    _flgDirty = False
                    Return 0
                Else
                    tran.Rollback()
                    Return 9
                End If

            End Using

        Catch ex As Exception
            _log.Error(ex.StackTrace)
            Return 9
        Finally
            ' The connection is closed on every path, including the early return when
            ' ConnectionSet fails.
            ConnectionClose()
        End Try
    End Function

    ''' <summary>
    ''' 入金処理用パラメータ設定
    ''' </summary>
    ''' <param name="_pDr">行データ</param>
    ''' <param name="_createDate">作成日時</param>
    ''' <param name="_strTimeout">タイムアウト設定</param>
    ''' <returns>入金処理用パラメータ</returns>
    Private Function setNyukinPara(ByVal _pDr As DataRow,
                                   ByVal _createDate As DateTime,
                                   ByVal _strTimeout As String) As DataTable

        ' Builds the one-row parameter table that Common's payment delete and update routines
        ' read. KINGAKU carries the negative remaining excess that insSurplus selects as @KAZYO.
        Dim Para As New DataTable

        With Para.Columns
            .Add("KINGAKU", GetType(Decimal))
            .Add("NYUKIN_ID")
            .Add("NYUKIN_SEQ")
            .Add("NYUKIN_KBN")
            .Add("UPDATEID", GetType(String))
            .Add("UPDATETIME", GetType(DateTime))
            .Add("TIMEOUT", GetType(String))
        End With

        Dim addRow As DataRow = Para.NewRow()
        addRow("KINGAKU") = _pDr("KINGAKU")
        addRow("NYUKIN_KBN") = _pDr("NYUKIN_KBN")
        addRow("NYUKIN_ID") = _pDr("NYUKIN_ID")
        addRow("NYUKIN_SEQ") = _pDr("NYUKIN_SEQ")
        addRow("UPDATEID") = sLoginInfo.LoginUserID
        addRow("UPDATETIME") = _createDate
        addRow("TIMEOUT") = _strTimeout
        Para.Rows.Add(addRow)

        Return Para
    End Function

    ''' <summary>
    ''' 過剰金処理用パラメーター設定
    ''' </summary>
    ''' <param name="pdr">行データ</param>
    ''' <param name="_SURPLUS_GAKU"></param>
    ''' <param name="_createDate">作成日時</param>
    ''' <param name="_strTimeout">タイムアウト設定</param>
    ''' <returns>過剰金処理用パラメーター</returns>
    Private Function setSurplusPara(ByVal pdr As DataRow, ByVal _SURPLUS_GAKU As Decimal,
                                    ByVal _createDate As DateTime,
                                    ByVal _strTimeout As String) As DataTable

        Dim Para As New DataTable

        With Para.Columns
            .Add("SURPLUS_ID") ' 過剰金ID
            .Add("SURPLUS_DATE", GetType(DateTime)) ' 発生日
            .Add("NYUKIN_ITEM") ' 入金項目
            .Add("NYUKIN_KBN") ' 入金区分
            .Add("SURPLUS_GAKU") ' 過剰金額
            .Add("KINGAKU") ' 金額(金額＋消費税額)
            .Add("SURPLUS_TARGET") ' 過剰金発生対象
            .Add("SURPLUS_TARGET_ID") ' 過剰金発生対象ID
            .Add("BUKKEN_ID") ' 物件ID
            .Add("ROOM_ID") ' 部屋ID
            .Add("KEIYAKU_ID") ' 契約ID
            .Add("KY_SEQ") ' 契約SEQ
            .Add("SURPLUS_TANTO_ID") ' 過剰金発生担当者ID
            .Add("BIKO") ' 備考
            .Add("NYUKIN_ID") ' 入金ID
            .Add("NYUKIN_SEQ") ' 入金SEQ
            .Add("CREATEID") ' 作成者
            .Add("CREATEDATE", GetType(DateTime)) ' 作成日時                
            .Add("UPDATEID") ' 更新者
            .Add("UPDATETIME", GetType(DateTime)) ' 更新日時
            .Add("TIMEOUT") ' タイムアウト値
        End With

        ' Builds the surplus record from the selected payment row and the hidden IDs on screen.
        ' The payment date becomes the surplus date, and the payer is the target ID.
        Dim addRow As DataRow = Para.NewRow()
        addRow("SURPLUS_ID") = "" ' 過剰金ID
        addRow("SURPLUS_DATE") = pdr("NYUKIN_DATE") ' 発生日
        ' The item and target codes are fixed by this form and are not taken from the payment row.
        addRow("NYUKIN_ITEM") = "6920" ' 入金項目
        addRow("NYUKIN_KBN") = pdr("NYUKIN_KBN") ' 入金区分
        ' The remaining excess is negative, so it is negated into a positive surplus amount, e.g.
        ' -2,000 becomes 2,000.
        addRow("SURPLUS_GAKU") = -_SURPLUS_GAKU ' 過剰金額
        addRow("SURPLUS_TARGET") = "100" ' 過剰金発生対象
        addRow("SURPLUS_TARGET_ID") = txtSEIKYUSAKI_ID.Text ' 過剰金発生対象ID
        addRow("BUKKEN_ID") = txtBUKKEN_ID.Text ' 物件ID
        addRow("ROOM_ID") = txtROOM_ID.Text ' 部屋ID
        addRow("KEIYAKU_ID") = txtKEIYAKU_ID.Text ' 契約ID
        addRow("KY_SEQ") = txtKY_SEQ.Text ' 契約SEQ
        addRow("SURPLUS_TANTO_ID") = sLoginInfo.LoginUserID ' 過剰金発生担当者ID
        addRow("BIKO") = "" ' 備考
        addRow("NYUKIN_ID") = pdr("NYUKIN_ID") ' 入金ID
        addRow("NYUKIN_SEQ") = pdr("NYUKIN_SEQ") ' 入金SEQ
        addRow("CREATEID") = sLoginInfo.LoginUserID ' 作成者
        addRow("CREATEDATE") = _createDate ' 作成日時
        addRow("UPDATEID") = sLoginInfo.LoginUserID ' 更新者
        addRow("UPDATETIME") = _createDate ' 更新日時
        addRow("TIMEOUT") = _strTimeout ' タイムアウト値
        Para.Rows.Add(addRow)

        Return Para
    End Function

    ''' <summary>
    ''' 入金から、過剰金を作成する
    ''' </summary>
    ''' <param name="command">SqlCommandオブジェクト</param>
    ''' <param name="_createDate">生成日時</param>
    ''' <param name="_strTimeout">タイムアウト設定値</param>
    ''' <returns>True:正常終了 False:異常終了</returns>
    Private Function insSurplus(ByVal command As SqlClient.SqlCommand _
                                , ByVal _createDate As DateTime _
                                , ByVal _strTimeout As String) As Boolean

        Dim _log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim _msgHd As New CommonMsg
        Dim _Common As New Common

        ' The result of the last step carries through the loop and is what this function returns.
        Dim rtn As Boolean = True           'リターンコード

        Try
            '過剰金額
            Dim SURPLUS_GAKU As Decimal = Decimal.Parse(txtMISHU.Text)

            ' Consumes payments newest first until the negative unpaid amount is used up. A
            ' payment no larger than the remaining excess is removed whole and the loop goes on; a
            ' larger one is reduced and the loop ends. A surplus record is written on each pass.
            Do While SURPLUS_GAKU < 0
                '取消対象の請求書明細ID、請求SEQに該当するデータを入金明細テーブル(T_NYUKINM)より取得する

                Dim oSb As New StringBuilder
                Dim dt As DataTable
                Dim Params As DataTable = CreateParamDataTable()

                AddParamDataTable(Params, "@SEIKYU_ID", SqlDbType.Int, txtSEIKYU_ID.Text)
                AddParamDataTable(Params, "@SEIKYU_SEQ_NO", SqlDbType.Int, txtSEQ_NO.Text)
                AddParamDataTable(Params, "@KAZYO", SqlDbType.Decimal, SURPLUS_GAKU)

                oSb.Append("SELECT ")
                oSb.Append("  TOP 1 ")
                oSb.Append("  T_NYUKINM.NYUKIN_ID ")
                oSb.Append(", T_NYUKINM.SEQ_NO AS NYUKIN_SEQ")
                oSb.Append(", T_NYUKINM.SEIKYU_ID ")
                oSb.Append(", T_NYUKINM.SEIKYU_SEQ_NO ")
                oSb.Append(", T_NYUKINM.NYUKIN_GAKU ")
                ' The current remaining excess comes back as KINGAKU, so setNyukinPara hands it to
                ' the reduce routines.
                oSb.Append(", @KAZYO AS KINGAKU")
                oSb.Append(", T_NYUKINM.NYUKIN_KBN ")
                oSb.Append(", T_NYUKIN.NYUKIN_DATE ")
                oSb.Append(" FROM T_NYUKINM ")
                oSb.Append("    , T_NYUKIN ")
                oSb.Append("WHERE T_NYUKINM.NYUKIN_ID     = T_NYUKIN.NYUKIN_ID ")
                oSb.Append("  AND T_NYUKINM.SEIKYU_ID     = @SEIKYU_ID ")
                oSb.Append("  AND T_NYUKINM.SEIKYU_SEQ_NO = @SEIKYU_SEQ_NO ")
                ' Highest NYUKIN_ID first, so the most recent payment is reversed first. A detail
                ' deleted on an earlier pass is no longer returned.
                oSb.Append("ORDER BY NYUKIN_ID DESC ")

                ' Passing command runs the query inside the open transaction, so changes made on
                ' earlier passes are visible.
                dt = GetDataTable(command, oSb.ToString, Params)
                _log.Info(mdlCommandTextWithParameters)

                ' Running out of payment rows while excess remains fails the whole save, and
                ' UpdateSQL then rolls it back.
                If dt.Rows.Count = 0 Then
                    '取得件数0の場合、処理終了
                    _msgHd.DispMsg("E0028", _strDefaultFormText, "入金情報")
                    _log.Error(_msgHd.GetMsg("E0028", "入金情報"))
                    Return False
                End If

                '入金処理用のパラメータ設定
                Dim nyukinPara As DataTable = setNyukinPara(dt.Rows(0), _createDate, _strTimeout)
                '過剰金処理用のパラメータ設定
                Dim surplusPara As DataTable = setSurplusPara(dt.Rows(0), SURPLUS_GAKU, _createDate, _strTimeout)


                ' The parameter tables above are built before SURPLUS_GAKU changes, so this pass's
                ' surplus record uses the excess as it stood on entry. Whole-payment case example:
                ' an excess of -3,000 against a 2,000 payment leaves -1,000, and the next pass
                ' takes the next-newest payment.
                If Math.Abs(SURPLUS_GAKU) >= Decimal.Parse(dt.Rows(0)("NYUKIN_GAKU")) Then
                    SURPLUS_GAKU += dt.Rows(0)("NYUKIN_GAKU")
                    '入金明細テーブル　削除処理
                    If rtn Then
                        ' The detail row and its deposit history are deleted. The payment header
                        ' is then deleted if getNyukinCount returns no rows for it; otherwise it
                        ' is updated.
                        rtn = _Common.delNyukinm(command, nyukinPara)
                    End If

                    '入金消込テーブル　削除処理
                    If rtn Then
                        rtn = _Common.delDepositHist(command, nyukinPara)
                    End If

                    '入金テーブル　データ有無チェック
                    If rtn Then
                        dt = _Common.getNyukinCount(command, nyukinPara)

                        If dt.Rows.Count = 0 Then
                            '入金テーブル　削除処理
                            rtn = _Common.delNyukin(command, nyukinPara)

                        Else
                            '入金テーブル　更新処理
                            rtn = _Common.uplNyukin(command, nyukinPara)

                        End If
                    End If
                Else
                    ' Partial case example: an excess of -2,000 against a 5,000 payment. The
                    ' payment detail and header are adjusted using the KINGAKU of -2,000, and the
                    ' loop ends.
                    SURPLUS_GAKU = 0

                    '入金明細テーブル　更新処理
                    If rtn Then
                        rtn = _Common.updNyukinm(command, nyukinPara)
                    End If

                    '入金テーブル　更新処理
                    If rtn Then
                        rtn = _Common.uplNyukin(command, nyukinPara)
                    End If
                End If

                '過剰金テーブル　登録処理
                If rtn Then
                    '過剰金処理用のパラメータ設定
                    nyukinPara = _Common.setSurpluPara(surplusPara.Rows(0), _createDate, _strTimeout)
                    ' Common.setSurpluPara reshapes the surplus row before the insert. Its result
                    ' replaces nyukinPara, which is not used again in this pass.
                    rtn = _Common.insSurplus(command, nyukinPara)
                End If
            Loop

            Return rtn

        Catch ex As Exception
            _msgHd.DispMsg("E0028", _strDefaultFormText, "過剰金の更新")
            _log.Error(ex.Message)
            _log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 請求情報テーブルのレコードロック
    ''' </summary>
    ''' <param name="command">SqlCommandオブジェクト</param>
    ''' <returns>True:正常終了 False:異常終了</returns>
    Private Function LockRecord(ByVal command As SqlClient.SqlCommand) As Boolean

        Dim _log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim _msgHd As New CommonMsg

        Try
            Dim _Common As New CommonFormat

            Dim oSb As New StringBuilder
            Dim dtLock As DataTable
            Dim Params As DataTable = CreateParamDataTable()

            AddParamDataTable(Params, "@SEIKYU_ID", SqlDbType.Int, txtSEIKYU_ID.Text)

            ' UPDLOCK with ROWLOCK holds the header row for the rest of the transaction. NOWAIT
            ' makes a row already locked by another session raise an error at once, and the Catch
            ' turns that into False.
            oSb.Append("SELECT SEIKYU_ID, UPDATETIME FROM T_SEIKYU WITH(UPDLOCK, ROWLOCK, NOWAIT) ")
            oSb.Append("WHERE SEIKYU_ID = @SEIKYU_ID ")

            dtLock = GetDataTable(command, oSb.ToString, Params)
            _log.Info(mdlCommandTextWithParameters)

            '請求情報テーブルを最新の状態に更新する為、レコードロック
            If dtLock.Rows.Count <> 1 Then
                ' Exactly one header row must exist.
                _msgHd.DispMsg("E0028", _strDefaultFormText, "テーブルロック")
                _log.Error(_msgHd.GetMsg("E0028", "テーブルロック"))
                Return False
            End If

            ' The header's current update time, formatted the same way as in GetData, must equal
            ' the time captured at load. Otherwise the row was saved since then and this save is
            ' refused.
            If Not txtUPDATETIME.Text.Equals(_Common.CNGStringDateTime(CType(dtLock.Rows(0)("UPDATETIME"), DateTime))) Then
                '排他エラー
                _msgHd.DispMsg("E0015", _strDefaultFormText)
                _log.Error(_msgHd.GetMsg("E0015"))
                Return False
            End If

            Return True

        Catch ex As Exception
            _msgHd.DispMsg("E0028", Text, "請求明細情報のロック")
            _log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 請求明細情報テーブル_更新処理
    ''' </summary>
    ''' <param name="command">SqlCommandオブジェクト</param>
    ''' <param name="createDate">生成日時</param>
    ''' <param name="strTimeout">タイムアウト設定値</param>
    ''' <returns>True:正常終了 False:異常終了</returns>
    Private Function UpdSeikyuM(ByVal command As SqlClient.SqlCommand _
                                , ByVal createDate As DateTime _
                                , ByVal strTimeout As String) As Boolean

        Dim _log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim _msgHd As New CommonMsg
        Dim _Common As New Common


        Try

            Dim oSb As New StringBuilder                    'SQL文

            oSb.Append("UPDATE T_SEIKYUM SET ")
            oSb.Append("SEIKYU_GAKU = @SEIKYU_GAKU")
            oSb.Append(",TAX_KBN    = @TAX_KBN")
            oSb.Append(",TAX_RATE   = @TAX_RATE")
            oSb.Append(",TAX_GAKU   = @TAX_GAKU")
            oSb.Append(",NYUKIN_KBN = @NYUKIN_KBN")
            ' The paid amount changes only when the unpaid amount is negative. @KINGAKU holds that
            ' negative value, or 0 otherwise. For example, -2,000 lowers NYUKIN_GAKU by 2,000,
            ' matching the payments that insSurplus reverses.
            oSb.Append(",NYUKIN_GAKU = NYUKIN_GAKU + @KINGAKU")
            oSb.Append(",BIKO       = @BIKO")

            oSb.Append(",UPDATEID   = @UPDATEID")
            oSb.Append(",UPDATETIME = @UPDATETIME")

            oSb.Append(" WHERE SEIKYU_ID = @SEIKYU_ID ")
            oSb.Append("   AND SEQ_NO    = @SEQ_NO ")

            Dim Params As DataTable = CreateParamDataTable()
            AddParamDataTable(Params, "@SEIKYU_ID", SqlDbType.Int, txtSEIKYU_ID.Text)
            AddParamDataTable(Params, "@SEQ_NO", SqlDbType.Int, txtSEQ_NO.Text)
            AddParamDataTable(Params, "@SEIKYU_GAKU", SqlDbType.Decimal, txtSEIKYU_GAKU.Text)
            AddParamDataTable(Params, "@TAX_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(cmbTAX_KBN.SelectedValue.ToString()), "", cmbTAX_KBN.SelectedValue))
            ' The rate is written only when the tax category combo's selected index is 2 and a
            ' rate is selected; otherwise 0 is stored.
            AddParamDataTable(Params, "@TAX_RATE", SqlDbType.Decimal, IIf(Not (cmbTAX_KBN.SelectedIndex = 2) Or (IsNothing(cmbTAX_RATE.SelectedValue)), 0, cmbTAX_RATE.SelectedValue))
            AddParamDataTable(Params, "@TAX_GAKU", SqlDbType.Decimal, _Common.FncConvZeno(txtTAX_GAKU.Text))
            AddParamDataTable(Params, "@NYUKIN_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(_Common.FncConvEmpty(cmbNyukin_KBN.SelectedValue)), "", cmbNyukin_KBN.SelectedValue))
            AddParamDataTable(Params, "@KINGAKU", SqlDbType.Decimal, IIf(_Common.FncConvZeno(txtMISHU.Text) < 0, _Common.FncConvZeno(txtMISHU.Text), 0))
            AddParamDataTable(Params, "@BIKO", SqlDbType.NVarChar, txtBIKO.Text)


            AddParamDataTable(Params, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(Params, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            '更新処理実行
            If Not ExecSqlCommand(command, oSb.ToString, Params, strTimeout) Then
                _log.Info(mdlCommandTextWithParameters)

                Return False
            End If

            _log.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            _msgHd.DispMsg("E0028", _strDefaultFormText, "請求明細情報の更新")
            _log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 請求情報テーブル_更新処理
    ''' </summary>
    ''' <param name="command">SqlCommandオブジェクト</param>
    ''' <param name="createDate">生成日時</param>
    ''' <param name="strTimeout">タイムアウト設定値</param>
    ''' <returns>True:正常終了 False:異常終了</returns>
    Private Function UpdSeikyu(ByVal command As SqlClient.SqlCommand _
                                , ByVal createDate As DateTime _
                                , ByVal strTimeout As String) As Boolean

        Dim _log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim _msgHd As New CommonMsg
        Dim _Common As New Common


        Try

            Dim oSb As New StringBuilder                    'SQL文
            oSb.Append("UPDATE T_SEIKYU SET ")
            ' Swaps this line's old amount and tax for the new ones in the header total. Example:
            ' a total of 50,000, old 10,000 + 1,000, new 8,000 + 800 gives 47,800. This relies on
            ' the *_BEFORE boxes still holding the values read at load.
            oSb.Append("SEIKYU_GAKU_TOTAL = SEIKYU_GAKU_TOTAL - @SEIKYU_GAKU_BEFORE - @TAX_GAKU_BEFORE + @SEIKYU_GAKU + @TAX_GAKU")
            oSb.Append(",NYUKIN_GAKU_TOTAL = NYUKIN_GAKU_TOTAL + @KINGAKU")
            oSb.Append(",SEIKYU_DATE = @SEIKYU_DATE")

            oSb.Append(",UPDATEID   = @UPDATEID")
            oSb.Append(",UPDATETIME = @UPDATETIME")

            oSb.Append(" WHERE SEIKYU_ID = @SEIKYU_ID ")

            Dim Params As DataTable = CreateParamDataTable()
            AddParamDataTable(Params, "@SEIKYU_ID", SqlDbType.Int, txtSEIKYU_ID.Text)
            ' Only the date part of the picker value is sent.
            AddParamDataTable(Params, "@SEIKYU_DATE", SqlDbType.DateTime, Format(txtSEIKYU_DATE.Value, "yyyy/MM/dd"))
            AddParamDataTable(Params, "@SEIKYU_GAKU_BEFORE", SqlDbType.Decimal, _Common.FncConvZeno(txtSEIKYU_GAKU_BEFORE.Text))
            AddParamDataTable(Params, "@TAX_GAKU_BEFORE", SqlDbType.Decimal, _Common.FncConvZeno(txtTAX_GAKU_BEFORE.Text))
            AddParamDataTable(Params, "@SEIKYU_GAKU", SqlDbType.Decimal, Decimal.Parse(_Common.FncConvZeno(txtSEIKYU_GAKU.Text)))
            AddParamDataTable(Params, "@TAX_GAKU", SqlDbType.Decimal, Decimal.Parse(_Common.FncConvZeno(txtTAX_GAKU.Text)))
            ' Computed exactly as in UpdSeikyuM, so the header paid total moves by the same amount
            ' as the detail line.
            AddParamDataTable(Params, "@KINGAKU", SqlDbType.Decimal, IIf(_Common.FncConvZeno(txtMISHU.Text) < 0, _Common.FncConvZeno(txtMISHU.Text), 0))

            AddParamDataTable(Params, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(Params, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            '更新処理実行
            If Not ExecSqlCommand(command, oSb.ToString, Params, strTimeout) Then
                _log.Info(mdlCommandTextWithParameters)

                Return False
            End If

            _log.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            _msgHd.DispMsg("E0028", _strDefaultFormText, "請求情報の更新")
            _log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 送金明細情報テーブルのレコードロック
    ''' </summary>
    ''' <param name="command">SqlCommandオブジェクト</param>
    ''' <returns>True:正常終了 False:異常終了</returns>
    Private Function LockRecord_SO(ByVal command As SqlClient.SqlCommand) As Boolean

        Dim _log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim _msgHd As New CommonMsg

        Try
            Dim _Common As New CommonFormat

            Dim oSb As New StringBuilder
            Dim dtLock As DataTable
            Dim Params As DataTable = CreateParamDataTable()

            AddParamDataTable(Params, "@SOKIN_MEISAI_ID", SqlDbType.Int, txtSOKIN_MEISAI_ID.Text)

            ' Same lock and check as LockRecord, applied to the remittance detail row keyed by the
            ' SOKIN_MEISAI_ID that GetData loaded.
            oSb.Append("SELECT SOKIN_MEISAI_ID, UPDATETIME FROM T_SOKINM WITH(UPDLOCK, ROWLOCK, NOWAIT) ")
            oSb.Append("WHERE SOKIN_MEISAI_ID = @SOKIN_MEISAI_ID ")

            dtLock = GetDataTable(command, oSb.ToString, Params)
            _log.Info(mdlCommandTextWithParameters)

            '送金明細情報テーブルを最新の状態に更新する為、レコードロック
            If dtLock.Rows.Count <> 1 Then
                _msgHd.DispMsg("E0028", _strDefaultFormText, "テーブルロック")
                _log.Error(_msgHd.GetMsg("E0028", "テーブルロック"))
                Return False
            End If

            ' Compared with the remittance update time captured at load.
            If Not txtUPDATETIME_SO.Text.Equals(_Common.CNGStringDateTime(CType(dtLock.Rows(0)("UPDATETIME"), DateTime))) Then
                '排他エラー
                _msgHd.DispMsg("E0015", _strDefaultFormText)
                _log.Error(_msgHd.GetMsg("E0015"))
                Return False
            End If

            Return True

        Catch ex As Exception
            _msgHd.DispMsg("E0028", Text, "送金明細情報のロック")
            _log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 送金明細情報テーブル_更新処理
    ''' </summary>
    ''' <param name="command">SqlCommandオブジェクト</param>
    ''' <param name="createDate">生成日時</param>
    ''' <param name="strTimeout">タイムアウト設定値</param>
    ''' <returns>True:正常終了 False:異常終了</returns>
    Private Function UpdSokinM(ByVal command As SqlClient.SqlCommand _
                                , ByVal createDate As DateTime _
                                , ByVal strTimeout As String) As Boolean

        Dim _log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim _msgHd As New CommonMsg


        Try

            Dim oSb As New StringBuilder                    'SQL文
            oSb.Append("UPDATE T_SOKINM SET ")
            ' Only the amount and the audit columns change.
            oSb.Append("SOKIN_GAKU = @SOKIN_GAKU")

            oSb.Append(",UPDATEID   = @UPDATEID")
            oSb.Append(",UPDATETIME = @UPDATETIME")

            oSb.Append(" WHERE SOKIN_MEISAI_ID = @SOKIN_MEISAI_ID ")

            Dim Params As DataTable = CreateParamDataTable()
            AddParamDataTable(Params, "@SOKIN_MEISAI_ID", SqlDbType.Int, txtSOKIN_MEISAI_ID.Text)
            AddParamDataTable(Params, "@SOKIN_GAKU", SqlDbType.Decimal, txtSOKIN_GAKU.Text)

            AddParamDataTable(Params, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(Params, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            '更新処理実行
            If Not ExecSqlCommand(command, oSb.ToString, Params, strTimeout) Then
                _log.Info(mdlCommandTextWithParameters)

                Return False
            End If

            _log.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            _msgHd.DispMsg("E0028", _strDefaultFormText, "送金明細情報の更新")
            _log.Error(ex.StackTrace)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' 請求額イベント
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">e</param>
    Private Sub txtSEIKYU_GAKU_Validated(sender As Object, e As EventArgs) Handles txtSEIKYU_GAKU.Validated

        '変数定義 ---------------------------------------------------------------------------------------
        Dim _log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim _msgHd As New CommonMsg
        Dim _Common As New Common

        Try
            '請求額
            If Not String.IsNullOrWhiteSpace(txtSEIKYU_GAKU.Text) Then
                ' Non-numeric input clears both boxes. Numeric input is shown again with
                ' separators and the unpaid amount is recomputed; for example, billing 8,000
                ' against 10,000 paid shows -2,000.
                If IsNumeric(txtSEIKYU_GAKU.Text) Then
                    Dim num As Decimal
                    Decimal.TryParse(txtSEIKYU_GAKU.Text, num)
                    Dim num2 As String = num.ToString("#,0")
                    txtSEIKYU_GAKU.Text = num2
                    txtMISHU.Text = Format(Decimal.Parse(_Common.FncConvZeno(txtSEIKYU_GAKU.Text)) - Decimal.Parse(_Common.FncConvZeno(txtNYUKIN_GAKU.Text)), "#,0")

                Else
                    txtSEIKYU_GAKU.Text = ""
                    txtMISHU.Text = ""
                End If
            Else
                txtMISHU.Text = ""
            End If

            ' Runs for every outcome above, so the tax amount follows the new billing amount.
            TaxGakuChanged()

        Catch ex As Exception
            _msgHd.DispMsg("E0028", _strDefaultFormText, "請求額更新")
            _log.Error(ex.StackTrace)
            Exit Sub
        End Try
    End Sub


    ''' <summary>
    ''' 税額イベント
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">e</param>
    Private Sub txtTAX_GAKU_Validated(sender As Object, e As EventArgs) Handles txtTAX_GAKU.Validated

        Dim _log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim _msgHd As New CommonMsg
        Dim _Common As New Common

        Try
            '税額
            If Not String.IsNullOrWhiteSpace(txtTAX_GAKU.Text) Then
                Dim num As Decimal
                ' A value that TryParse rejects leaves num at 0, so the box then shows "0". Blank
                ' input is left blank.
                Decimal.TryParse(txtTAX_GAKU.Text, num)
                Dim num2 As String = num.ToString("#,0")
                txtTAX_GAKU.Text = num2
            End If
        Catch ex As Exception
            _msgHd.DispMsg("E0028", _strDefaultFormText, "税額更新")
            _log.Error(ex.StackTrace)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' 送金額イベント
    ''' </summary>
    ''' <param name="sender">sender</param>
    ''' <param name="e">e</param>
    Private Sub txtSOKIN_GAKU_Validated(sender As Object, e As EventArgs) Handles txtSOKIN_GAKU.Validated

        Dim _log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim _msgHd As New CommonMsg
        Dim _Common As New Common

        Try
            '送金額
            If Not String.IsNullOrWhiteSpace(txtSOKIN_GAKU.Text) Then
                Dim num As Decimal
                ' Same reformatting as the tax amount: a rejected value becomes "0" and blank
                ' input stays blank.
                Decimal.TryParse(txtSOKIN_GAKU.Text, num)
                Dim num2 As String = num.ToString("#,0")
                txtSOKIN_GAKU.Text = num2
            End If
        Catch ex As Exception
            _msgHd.DispMsg("E0028", _strDefaultFormText, "送金額更新")
            _log.Error(ex.StackTrace)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Reacts to tax category changes only after Load. It enables or resets the rate, enables or
    ''' locks the tax amount box, then recomputes the tax.
    ''' </summary>
    Private Sub cmbTAX_KBN_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTAX_KBN.SelectedIndexChanged
        If _flgFirstDisp Then
            ctlEnabledTaxRate()
            ctlEnabledTaxGaku()
            TaxGakuChanged()
        End If
    End Sub

    ''' <summary>
    ''' 税率使用制御
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ctlEnabledTaxRate()

        '課税区分：「外税」の時のみ使用可
        If cmbTAX_KBN.SelectedValue.ToString = CStr(2) Then
            ' The rate is editable only for category 2. Any other category resets it to the first
            ' item and locks it, so an earlier rate is not kept.
            cmbTAX_RATE.Enabled = True
        Else
            cmbTAX_RATE.SelectedIndex = 0
            cmbTAX_RATE.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' 税額　使用制御
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ctlEnabledTaxGaku()

        '課税区分：［外税］［非課税］の時のみ入力可
        Select Case cmbTAX_KBN.SelectedValue.ToString
            ' The string value is compared with the numbers 2 and 3. Only these categories allow a
            ' tax amount to be entered by hand.
            Case 2, 3
                txtTAX_GAKU.Enabled = True

            Case Else
                txtTAX_GAKU.Enabled = False

        End Select
    End Sub

    ''' <summary>
    ''' 税額変更処理
    ''' </summary>
    Private Sub TaxGakuChanged()
        ' For category 2 the tax amount is recomputed from the billing amount and the rate. Any
        ' other non-blank category clears the box, so category 3 needs the amount entered again
        ' before SaveDataCheck accepts it. A blank category leaves the box untouched.
        If Not String.IsNullOrWhiteSpace(cmbTAX_KBN.SelectedValue.ToString()) Then

            '課税区分：「外税」の時消費税計算
            If Int32.Parse(cmbTAX_KBN.SelectedValue).Equals(2) Then
                If Not String.IsNullOrWhiteSpace(txtSEIKYU_GAKU.Text) AndAlso Not String.IsNullOrWhiteSpace(cmbTAX_RATE.SelectedValue) Then
                    ' The rate is parsed as a whole number before CommonMdl.CalcTax, and the
                    ' result is shown with separators.
                    txtTAX_GAKU.Text = Format(CommonMdl.CalcTax(Decimal.Parse(txtSEIKYU_GAKU.Text), Int32.Parse(cmbTAX_RATE.SelectedValue)), "#,#0")
                Else
                    txtTAX_GAKU.Text = ""
                End If
            Else
                txtTAX_GAKU.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Recomputes the tax only after Load, for the same reason as the tax category handler.
    ''' </summary>
    Private Sub cmbTAX_RATE_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTAX_RATE.SelectedIndexChanged
        If _flgFirstDisp Then
            TaxGakuChanged()
        End If
    End Sub
End Class
