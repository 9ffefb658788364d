' Searches charge detail rows from T_OWNER_SEIKYU and T_OWNER_SEIKYUM along with any matching
' T_OWNER_NYUKIN payment rows, shows them in a grid with totals, and opens frmYanushiNyukin to
' add, change or remove a payment. Filter inputs are resolved against the database in
' Validating/Validated handlers, or filled from objects through the public *_Edit methods, and
' each child form is shown with this form disabled. btnSearch_Click builds parameterised SQL from
' whichever filters are filled and enables CSV and edit buttons only when rows return. lblRow
' keeps the key of the last row sent to the edit form so the next search can reselect it.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Text
Imports log4net
Public Class frmYanushiNyukinList

  ''' <summary>
  ''' Passed to CreateCustomLog both at load and at the start of every search, so the custom log
  ''' variables are set again before each search is logged.
  ''' </summary>
  Private ReadOnly _log4netLogName As String = "家主・業者入金一覧"
  ''' <summary>
  ''' Holds the edit form last opened by the insert, update, delete or double-click handlers; each
  ''' of them creates a new instance here.
  ''' </summary>
  Dim _frmYanushiNyukin As frmYanushiNyukin
  ''' <summary>
  ''' Form caption captured at load; every message box in this file passes it as the title argument.
  ''' </summary>
  Dim _strDefaultFormText As String
  Private _ShowOwnerKensaku As Boolean = False
  Private _ShowGyoshaKensaku As Boolean = False
  ''' <summary>
  ''' Property number seen at the last Validated or txtBUKKEN_NO_Edit call. ctlRoomNo compares the
  ''' current number with it to decide whether the room fields belong to an older property; it is
  ''' emptied when the property number is blanked or the form is cleared.
  ''' </summary>
  Private _beforeBukkenNo As String = ""
  ''' <summary>
  ''' Shared instance used for key filters, CSV output and FncConvEmpty; Load, init and SosaKengen
  ''' declare locals named com that shadow it inside those methods.
  ''' </summary>
  Private com As Common = New Common
  Private comMsg As New CommonMsg

  ''' <summary>
  ''' When True, btnSeikyusaki_Click does not open the owner search form while rbYanushi is checked;
  ''' it is only read there.
  ''' </summary>
  Public Property ShowOwnerKensaku() As Boolean
    Get
      Return _ShowOwnerKensaku
    End Get
    Set
      _ShowOwnerKensaku = Value
    End Set
  End Property

  ''' <summary>
  ''' When True, btnSeikyusaki_Click does not open the frmGyousha search while rbGyosya is checked;
  ''' it is only read there.
  ''' </summary>
  Public Property ShowGyoshaKensaku() As Boolean
    Get
      Return _ShowGyoshaKensaku
    End Get
    Set
      _ShowGyoshaKensaku = Value
    End Set
  End Property


  ''' <summary>
  ''' Order matters here: KeyPress handlers are attached before init clears the text boxes, and
  ''' setCmb fills the flag combo before init sets its SelectedIndex to -1. The grid and the
  ''' CSV/insert/update/delete buttons then stay disabled until a search returns rows.
  ''' </summary>
  Private Sub frmYanushiNyukinList_Load(sender As Object, e As EventArgs) Handles Me.Load
    Dim com As New CommonFormat


    Me.Top = 1
    Me.Left = 1
    KeyPreview = True  'フォーム側のキープレビューをオン
    AddHandler Me.KeyDown, AddressOf frmYanushiNyukinList_KeyDown
    _strDefaultFormText = Me.Text
    setCtrlEvent()
    Call CreateCustomLog(_log4netLogName)  'log4net用カスタム変数の設定
    setCmb()
    init()
    SosaKengen()

    btnCsv.Enabled = False
    btnIns.Enabled = False
    btnUpd.Enabled = False
    btnDel.Enabled = False
    dgvYanishiNyukinList.Enabled = False
  End Sub

  ''' <summary>
  ''' Enter is turned into Tab navigation, moving backward with Shift because ProcessTabKey gets Not
  ''' e.Shift, except when the active control's string form contains DataGridView or dgv, where
  ''' Enter keeps the grid's own behaviour. Setting e.Handled keeps the Enter from reaching the
  ''' control.
  ''' </summary>
  Private Sub frmYanushiNyukinList_KeyDown(sender As Object, e As KeyEventArgs)
    Dim ctl As Control = Me.ActiveControl 'このフォームのアクティブなコントロールを取得
    Dim hantei As String = ""
    If (Not ctl Is Nothing) Then      'アクティブなコントロールがあるとき
      hantei = ctl.ToString   '型を文字列で取得
    End If
    If Not (hantei.Contains("DataGridView") Or hantei.Contains("dgv")) Then
      If e.KeyCode = Keys.Enter Then  'EnterキーならTABキーに見せかけて移動
        ' ターゲットとなるコントロールにフォーカスを移動
        Me.ProcessTabKey(Not e.Shift)
        e.Handled = True
      End If
    End If
  End Sub

  Private Sub setCtrlEvent()
    setEvent(Me.Controls)
  End Sub

  ''' <summary>
  ''' Only the controls in the passed collection are visited, with no recursion into containers, so
  ''' text boxes nested in panels or group boxes get no KeyPress filter here. A TextBox whose
  ''' ImeMode is Disable gets the numeric filter; any other TextBox gets the general filter.
  ''' </summary>
  Private Sub setEvent(Controls As Object)
    For Each ctl As Control In Controls
      If TypeOf ctl Is TextBox Then
        If DirectCast(ctl, TextBox).ImeMode = ImeMode.Disable Then
          AddHandler DirectCast(ctl, TextBox).KeyPress, AddressOf NumericText_KeyPress  'テキスト数字固定
        Else
          AddHandler DirectCast(ctl, TextBox).KeyPress, AddressOf TextBox_KeyPress '記号を受け付けない"\r\n",vbCrLf, vbCr, vbLf
        End If
      End If
    Next
  End Sub

  '<summary>
  'コントロール初期化
  '</summary>
  '<remarks></remarks>
  Private Sub init()
    Dim com As New Common()
    Dim ctls As Control() = com.GetAllControls(Me)

    For Each ctl As Control In ctls
      ' lblRow also matches lbl, so it can be emptied by this branch, but the next line resets it
      ' to -1 on every such pass, leaving -1 at the end; btnSearch_Click treats -1 as no row to
      ' reselect.
      If ctl.Name.Contains("lbl") Or ctl.Name.Contains("txt") Then
        ctl.Text = Nothing
        lblRow.Text = -1
      ElseIf ctl.Name.Contains("cmb") Then
        DirectCast(ctl, ComboBox).SelectedIndex = -1
        ctl.Controls.Clear()
      ElseIf ctl.Name.Contains("dgv") Then
        DirectCast(ctl, DataGridView).Rows.Clear()
      ElseIf ctl.Name.Contains("gb") Then
        ' Checking rbAll raises rbAll_CheckedChanged, which disables and empties the billing-party
        ' inputs.
        rbAll.Checked = True
      End If
    Next

    ' The first six grid columns stay in place when the grid scrolls sideways.
    For i As Integer = 0 To 5
      dgvYanishiNyukinList.Columns(i).Frozen = True
    Next
  End Sub

  ''' <summary>
  ''' If the login user lacks the KEIYAKU_NYUKIN_02 right, every control found whose name contains
  ''' btn is disabled. btnEnd is then enabled in either case, so the form can always be closed.
  ''' </summary>
  Private Sub SosaKengen()
    Dim com As New Common()

    '　共通関数の設定権限チェックに移行
    If com.isSosakengen(CommonMdl.sLoginInfo.LoginUserID, "KEIYAKU_NYUKIN_02") = False Then

      Dim ctls As Control() = com.GetAllControls(Me)
      For Each ctl As Control In ctls
        If ctl.Name.Contains("btn") Then
          ctl.Enabled = False
        End If
      Next
    End If
    btnEnd.Enabled = True
  End Sub

  '<summary>
  '各種コンボボックスの設定
  '</summary>
  '<remarks></remarks>
  Private Sub setCmb()
    ' Fills the payment-flag combo through the shared helper; btnSearch_Click filters on its
    ' SelectedValue.
    Common.SetComboBox.SetCmbKbn(cmbNyukin_Flag, True, 21, 0) '入金フラグコンボ設置
  End Sub

  Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs)
    com.TextBox_KeyPress(sender, e)
  End Sub

  Private Sub NumericText_KeyPress(sender As Object, e As KeyPressEventArgs)
    com.NumericText_KeyPress(sender, e)
  End Sub

  Private Sub NumericHyphenText_KeyPress(sender As Object, e As KeyPressEventArgs)
    com.NumericHyphenText_KeyPress(sender, e)
  End Sub

  Private Sub frmYanushiNyukinList_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
    Me.Close()
  End Sub

  ''' <summary>
  ''' The end button reuses the Disposed handler, whose Close call ends the form.
  ''' </summary>
  Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
    frmYanushiNyukinList_Disposed(sender, e)
  End Sub

  ''' <summary>
  ''' Lists the live rooms (DFG = 0) of the property held in txtBukken_id, so the property must
  ''' already be resolved; ctlRoomNo keeps this button disabled while the property number is blank.
  ''' </summary>
  Private Sub btnLst_Click(sender As Object, e As EventArgs) Handles btnLst.Click
    Dim sb As New StringBuilder()
    Dim dt As New DataTable
    sb.Clear()
    sb.Append("SELECT ROOM_NO, ROOM_ID ")
    sb.Append(" FROM T_ROOM")
    sb.Append(" WHERE BUKKEN_ID = @BUKKEN_ID ")
    sb.Append(" AND DFG = 0")
    dt = CreateParamDataTable()
    AddParamDataTable(dt, "@BUKKEN_ID", SqlDbType.Int, txtBukken_id.Text)

    Dim dtRoom As DataTable = GetDataTable(sb.ToString, dt)
    ' The SQL text with parameters is logged only when the configured log level is DEBUG.
    If csLog4NetLvl.Equals("DEBUG") Then
      Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
      log.Info(mdlCommandTextWithParameters)
    End If


    ' With no rooms, the list is left hidden and unbound.
    If dtRoom.Rows.Count > 0 Then
      ' Height is 17 pixels per room plus two, capped at 255. For example, 5 rooms give 7 × 17 =
      ' 119, while 13 rooms give exactly 255, which fails the < test and takes the cap, as does
      ' any larger count.
      If (dtRoom.Rows.Count + 2) * 17 < 255 Then
        lstRoom.Height = (dtRoom.Rows.Count + 2) * 17
      Else
        lstRoom.Height = 255
      End If

      lstRoom.Visible = True
      ' The list displays ROOM_NO; lstRoom_KeyPress reads ROOM_ID back through SelectedValue.
      lstRoom.DataSource = dtRoom
      lstRoom.DisplayMember = "ROOM_NO"
      lstRoom.ValueMember = "ROOM_ID"
      lstRoom.Focus()
    End If
  End Sub

  ''' <summary>
  ''' Opens the owner search when rbYanushi is checked, or frmGyousha when rbGyosya is checked,
  ''' unless the matching Show*Kensaku flag is True. With rbAll checked nothing happens, and the
  ''' button is disabled then. The opened form gets this form as Owner and this form is disabled, so
  ''' input goes only to the child.
  ''' </summary>
  Private Sub btnSeikyusaki_Click(sender As Object, e As EventArgs) Handles btnSeikyusaki.Click
    If rbYanushi.Checked Then
      If Not ShowOwnerKensaku Then
        Dim frmYanushi As New frmYanushiList(Me, 0, -1, -1, False)
        frmYanushi.Owner = Me
        frmYanushi.Show()
        frmYanushi.Activate()
        Me.Enabled = False: Exit Sub
      End If
    ElseIf rbGyosya.Checked Then
      If Not ShowGyoshaKensaku Then
        Dim frmGyoushaKensaku As New frmGyousha(Me, 0, -1, -1, False)
        frmGyoushaKensaku.Owner = Me
        frmGyoushaKensaku.Show()
        frmGyoushaKensaku.Activate()
        Me.Enabled = False: Exit Sub
      End If
    End If
  End Sub

  ''' <summary>
  ''' Same owner-and-disable pattern for the property search; txtBUKKEN_NO_Edit is the public method
  ''' here that fills the property fields from an object.
  ''' </summary>
  Private Sub btnBukken_Click(sender As Object, e As EventArgs) Handles btnBukken.Click
    Dim _frmBukkenKensaku As New frmBukken_kensaku(Me, -1)
    _frmBukkenKensaku.Owner = Me
    _frmBukkenKensaku.Show()
    Me.Enabled = False
  End Sub

  Private Sub btnKeiyaku_Click(sender As Object, e As EventArgs) Handles btnKeiyaku.Click
    Dim _frmKeiyakuKensaku As New frmKeiyaku_kensaku(Me, -1)
    _frmKeiyakuKensaku.Owner = Me
    _frmKeiyakuKensaku.Show()
    Me.Enabled = False
  End Sub

  ''' <summary>
  ''' Takes any object exposing KeiyakuID, read late-bound, and copies it into the contract filter
  ''' without a database check; btnSearch_Click sends that text as a Decimal parameter.
  ''' </summary>
  Public Sub txtKEIYAKU_ID_Edit(ByVal sKeiyakuList As Object)
    txtKeiyaku_id.Text = sKeiyakuList.KeiyakuID

  End Sub

  ''' <summary>
  ''' Blank input clears the name label and passes. Otherwise the text goes through CInt and is
  ''' looked up in the owner or the related master according to the checked radio. An empty name
  ''' shows E0100, cancels validation so focus stays, and selects the text for retyping.
  ''' </summary>
  Private Sub txtSeikyusaki_id_Validating(sender As Object, e As CancelEventArgs) Handles txtSeikyusaki_id.Validating
    If String.IsNullOrWhiteSpace(txtSeikyusaki_id.Text) Then
      lblSeikyusaki.Text = ""
      Exit Sub
    End If

    Dim ctl As New CommonControl
    Dim com As New CommonMsg

    If rbYanushi.Checked Then
      Dim ownername As String = ctl.GetOwnerMei(CInt(txtSeikyusaki_id.Text), 0)
      If String.IsNullOrWhiteSpace(ownername) Then
        lblSeikyusaki.Text = ""
        com.DispMsg("E0100", _strDefaultFormText, txtSeikyusaki_id.Text, "家主マスタ")
        e.Cancel = True
        txtSeikyusaki_id.SelectAll()
        Exit Sub
      End If
      lblSeikyusaki.Text = ownername

    ElseIf rbGyosya.Checked Then
      Dim gyoname As String = ctl.GetGYSMei(CInt(txtSeikyusaki_id.Text), 0)
      If String.IsNullOrWhiteSpace(gyoname) Then
        lblSeikyusaki.Text = ""
        com.DispMsg("E0100", _strDefaultFormText, txtSeikyusaki_id.Text, "関連業者マスタ")
        e.Cancel = True
        txtSeikyusaki_id.SelectAll()
        Exit Sub
      End If
      lblSeikyusaki.Text = gyoname

    End If

  End Sub

  ''' <summary>
  ''' Only checks that a live property with this number exists; filling BUKKEN_ID and the name is
  ''' done in txtBukken_no_Validated. Cancelling here keeps focus in the box and, under WinForms
  ''' rules, stops Validated from running, so Validated only sees numbers this check accepted.
  ''' </summary>
  Private Sub txtBukken_no_Validating(sender As Object, e As CancelEventArgs) Handles txtBukken_no.Validating
    If String.IsNullOrWhiteSpace(txtBukken_no.Text) Then Exit Sub

    Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
    Dim sb As New StringBuilder()
    sb.Append("SELECT BUKKEN_ID, BUKKEN_MEI ")
    sb.Append(" FROM T_BUKKEN")
    sb.Append(" WHERE BUKKEN_NO = @BUKKEN_NO ")
    sb.Append(" And DFG = 0")
    Dim pList As DataTable = CreateParamDataTable()
    AddParamDataTable(pList, "@BUKKEN_NO", SqlDbType.Int, txtBukken_no.Text)
    Dim dtBukken As DataTable = GetDataTable(sb.ToString, pList)
    log.Info(mdlCommandTextWithParameters)

    If dtBukken.Rows.Count = 0 Then
      comMsg.DispMsg("E0100", _strDefaultFormText, txtBukken_no.Text, "物件情報")
      e.Cancel = True
      txtBukken_no.SelectAll()
    End If
  End Sub

  ''' <summary>
  ''' The room lookup needs a property number as well as a room number, since getRoom_id filters by
  ''' txtBukken_id; the id of the first match is stored in txtRoom_id. A blank room number also
  ''' empties the stored id.
  ''' </summary>
  Private Sub txtRoom_no_Validating(sender As Object, e As CancelEventArgs) Handles txtRoom_no.Validating
    If Not String.IsNullOrWhiteSpace(txtRoom_no.Text) And Not String.IsNullOrWhiteSpace(txtBukken_no.Text) Then
      Dim dtRoom As DataTable = getRoom_id()
      If dtRoom.Rows.Count = 0 Then
        comMsg.DispMsg("E0100", _strDefaultFormText, txtRoom_no.Text, "部屋情報")
        e.Cancel = True
        txtRoom_no.SelectAll()
      Else
        txtRoom_id.Text = dtRoom.Rows(0)("ROOM_ID")
      End If
    End If
    If String.IsNullOrWhiteSpace(txtRoom_no.Text) Then
      txtRoom_id.Text = ""
    End If
  End Sub

  ''' <summary>
  ''' Matches on txtBukken_id and txtRoom_no, so both must already hold the values to look up;
  ''' callers use only the first returned row.
  ''' </summary>
  Private Function getRoom_id() As DataTable
    Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
    Dim sb As New StringBuilder

    sb.Append("SELECT ROOM_ID ")
    sb.Append(" FROM T_ROOM ")
    sb.Append(" WHERE BUKKEN_ID = @BUKKEN_ID ")
    sb.Append("   AND ROOM_NO   = @ROOM_NO ")
    sb.Append("   AND DFG       = 0 ")
    Dim pList As DataTable = CreateParamDataTable()
    AddParamDataTable(pList, "@BUKKEN_ID", SqlDbType.Int, txtBukken_id.Text)
    AddParamDataTable(pList, "@ROOM_NO", SqlDbType.VarChar, txtRoom_no.Text)

    Dim dtRoom As DataTable = GetDataTable(sb.ToString, pList)
    log.Info(mdlCommandTextWithParameters)


    Return dtRoom
  End Function

  ''' <summary>
  ''' Beyond init, this turns off the room inputs and the CSV/edit buttons, and empties
  ''' _beforeBukkenNo so ctlRoomNo treats the next property entered as new.
  ''' </summary>
  Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
    init()

    btnCsv.Enabled = False
    btnIns.Enabled = False
    btnUpd.Enabled = False
    btnDel.Enabled = False
    btnLst.Enabled = False
    txtRoom_no.Enabled = False
    lstRoom.Enabled = False
    dgvYanishiNyukinList.Enabled = False

    _beforeBukkenNo = ""
  End Sub

  Private Sub btnCsv_Click(sender As Object, e As EventArgs) Handles btnCsv.Click
    com.OutPutCsv(dgvYanishiNyukinList, _strDefaultFormText, False, 0)
  End Sub

  ''' <summary>
  ''' Each radio handler empties the billing-party id and name, so an id entered for one master is
  ''' never kept when the choice changes.
  ''' </summary>
  Private Sub rbYanushi_CheckedChanged(sender As Object, e As EventArgs) Handles rbYanushi.CheckedChanged
    If rbYanushi.Checked Then
      txtSeikyusaki_id.Enabled = True
      btnSeikyusaki.Enabled = True
    Else
      txtSeikyusaki_id.Enabled = False
      btnSeikyusaki.Enabled = False
    End If
    txtSeikyusaki_id.Text = ""
    lblSeikyusaki.Text = ""
  End Sub

  Private Sub rbGyosya_CheckedChanged(sender As Object, e As EventArgs) Handles rbGyosya.CheckedChanged
    If rbGyosya.Checked Then
      txtSeikyusaki_id.Enabled = True
      btnSeikyusaki.Enabled = True
    Else
      txtSeikyusaki_id.Enabled = False
      btnSeikyusaki.Enabled = False
    End If
    txtSeikyusaki_id.Text = ""
    lblSeikyusaki.Text = ""
  End Sub

  Private Sub rbAll_CheckedChanged(sender As Object, e As EventArgs) Handles rbAll.CheckedChanged
    If rbAll.Checked Then
      txtSeikyusaki_id.Enabled = False
      btnSeikyusaki.Enabled = False
    Else
      txtSeikyusaki_id.Enabled = True
      btnSeikyusaki.Enabled = True
    End If
    txtSeikyusaki_id.Text = ""
    lblSeikyusaki.Text = ""
  End Sub

  ''' <summary>
  ''' Takes the displayed room number, hides the list and queries the id again instead of reading
  ''' SelectedValue; no match shows E0100.
  ''' </summary>
  Private Sub lstRoom_Click(sender As Object, e As EventArgs) Handles lstRoom.Click
    txtRoom_no.Text = lstRoom.Text
    lstRoom.Visible = False

    Dim dtRoom As DataTable = getRoom_id()
    If dtRoom.Rows.Count = 0 Then
      comMsg.DispMsg("E0100", _strDefaultFormText, txtRoom_no.Text, "部屋情報")
    Else
      txtRoom_id.Text = dtRoom.Rows(0)("ROOM_ID")
    End If
  End Sub

  ''' <summary>
  ''' Hides the list on leave, so it is only visible while in use after btnLst_Click.
  ''' </summary>
  Private Sub lstRoom_Leave(sender As Object, e As EventArgs) Handles lstRoom.Leave
    lstRoom.Visible = False
  End Sub

  ''' <summary>
  ''' Runs only after txtBukken_no_Validating has accepted the number, so this repeated query is
  ''' expected to return the row that check found; id and name come from its first row. A blank
  ''' number empties the property id, name and _beforeBukkenNo.
  ''' </summary>
  Public Sub txtBukken_no_Validated(sender As Object, e As EventArgs) Handles txtBukken_no.Validated
    If Not String.IsNullOrWhiteSpace(txtBukken_no.Text) Then
      Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
      Dim sb As New StringBuilder()
      Dim dtBukken As New DataTable
      sb.Append("SELECT BUKKEN_ID, BUKKEN_MEI ")
      sb.Append(" FROM T_BUKKEN")
      sb.Append(" WHERE BUKKEN_NO = @BUKKEN_NO ")
      sb.Append(" And DFG = 0")
      dtBukken = CreateParamDataTable()
      AddParamDataTable(dtBukken, "@BUKKEN_NO", SqlDbType.Int, txtBukken_no.Text)
      Dim dt As DataTable = GetDataTable(sb.ToString, dtBukken)
      log.Info(mdlCommandTextWithParameters)

      txtBukken_id.Text = dt.Rows(0)("BUKKEN_ID")
      lblBukken_mei.Text = dt.Rows(0)("BUKKEN_MEI")
    Else
      txtBukken_id.Text = ""
      lblBukken_mei.Text = ""
      _beforeBukkenNo = ""
    End If

    ' ctlRoomNo must run before _beforeBukkenNo is updated below, because it compares the old
    ' value with the new number. For example, a change from 100 to 101 with room 203 entered
    ' empties the room number and id, and then _beforeBukkenNo becomes 101; updating first would
    ' make the two always equal.
    ctlRoomNo()

    If _beforeBukkenNo <> txtBukken_no.Text Then
      _beforeBukkenNo = txtBukken_no.Text
    End If
  End Sub


  '<summary>
  '物件検索画面からの呼び出し
  '</summary>
  '<remarks></remarks>
  Public Sub txtBUKKEN_NO_Edit(ByVal sBukkenList As Object)
    ' Fills the property fields from a late-bound object without the existence check done in
    ' Validating, then applies the same room reset and tracking as txtBukken_no_Validated.
    txtBukken_no.Text = sBukkenList.BukkenNO
    lblBukken_mei.Text = sBukkenList.BukkenMei
    txtBukken_id.Text = sBukkenList.BukkenID

    ctlRoomNo()

    If _beforeBukkenNo <> txtBukken_no.Text Then
      _beforeBukkenNo = txtBukken_no.Text
    End If
  End Sub

  ''' <summary>
  ''' With a property number, the room inputs are enabled, and the room fields are emptied only when
  ''' the number differs from _beforeBukkenNo. Without one, the room fields are emptied and the room
  ''' inputs disabled.
  ''' </summary>
  Private Sub ctlRoomNo()
    If Not String.IsNullOrWhiteSpace(txtBukken_no.Text) Then
      txtRoom_no.Enabled = True
      btnLst.Enabled = True
      lstRoom.Enabled = True

      If _beforeBukkenNo <> txtBukken_no.Text Then
        If Not String.IsNullOrWhiteSpace(txtRoom_no.Text) Then
          txtRoom_no.Text = ""
          txtRoom_id.Text = ""
        End If
      End If

    Else
      txtRoom_no.Text = ""
      txtRoom_id.Text = ""
      txtRoom_no.Enabled = False
      btnLst.Enabled = False
      lstRoom.Enabled = False

    End If
  End Sub

  ''' <summary>
  ''' The start of the search is written to the operation log first; if that write returns False,
  ''' the search is abandoned before any check or query.
  ''' </summary>
  Public Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
    Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
    Dim sb As New StringBuilder

    Call CommonMdl.CreateCustomLog(_log4netLogName)  'log4net用カスタム変数の設定
    If CommonMdl.FuncOperationLog(CommonMdl.CreateOperationLog(OpLogKbn.INFO, _strDefaultFormText, "検索処理開始")) = False Then
      Exit Sub
    End If

    Try
      ' ChkSerchExec shows its own message and sets focus before returning False.
      If Not ChkSerchExec() Then Exit Sub

      Dim pDt As DataTable = CreateParamDataTable()  'パラメータ格納用

      '=====================================
      '家主・業者入金一覧検索SQL設定
      '=====================================
      sb.Append("SELECT")
      sb.Append("  BUKKEN_MEI, ")
      sb.Append("  ROOM_NO, ")
      sb.Append("  SEIKYU_KBN_MEI.KBN_MEI AS SEIKYU_KBN, ")
      ' The billing-party name comes from M_OWNER for SEIKYU_KBN 200 and from M_KANREN_GYS for
      ' 310; any other value gives NULL. Both masters are joined on the same SEIKYUSAKI_ID, and
      ' the CASE picks which join to use.
      sb.Append("  CASE SEIKYU_KBN WHEN 200 THEN M_OWNER.OWNER_MEI WHEN 310 THEN M_KANREN_GYS.KANREN_GYS_MEI END AS SEIKYUSAKI_ID, ")
      sb.Append("  FORMAT(SEIKYU_MONTH, 'yyyy/MM') AS SEIKYU_MONTH, ")
      sb.Append("  FORMAT(SEIKYU_DATE, 'yyyy/MM/dd') AS SEIKYU_DATE, ")
      sb.Append("  NYUKIN_ITEM_MEI, ")
      sb.Append("  ISNULL(SEIKYU_GAKU,0) AS SEIKYU_GAKU, ")
      sb.Append("  TAX_KBN_MEI.KBN_MEI AS TAX_KBN, ")
      sb.Append("  TAX_RATE, ")
      sb.Append("  TAX_GAKU, ")
      sb.Append("  NYUKIN_KBN_MEI.KBN_MEI AS NYUKIN_KBN, ")
      sb.Append("  ISNULL(T_OWNER_NYUKIN.NYUKIN_GAKU,0) AS NYUKIN_GAKU, ")
      sb.Append("  (ISNULL(SEIKYU_GAKU,0) + ISNULL(TAX_GAKU,0)) - ISNULL(T_OWNER_NYUKIN.NYUKIN_GAKU,0) AS MISHU, ")
      sb.Append("  FORMAT(NYUKIN_DATE, 'yyyy/MM/dd') AS NYUKIN_DATE, ")
      sb.Append("  T_OWNER_SEIKYUM.OWNER_SEIKYU_ID, ")
      sb.Append("  T_OWNER_SEIKYUM.SEQ_NO, ")
      sb.Append("  OWNER_NYUKIN_ID ")
      sb.Append("FROM ")
      sb.Append("  T_OWNER_SEIKYU ")
      sb.Append("    LEFT JOIN T_KEIYAKU ON T_OWNER_SEIKYU.KEIYAKU_ID = T_KEIYAKU.KEIYAKU_ID AND T_OWNER_SEIKYU.KY_SEQ = T_KEIYAKU.KY_SEQ")
      sb.Append("    LEFT JOIN T_BUKKEN ON T_KEIYAKU.BUKKEN_ID = T_BUKKEN.BUKKEN_ID ")
      sb.Append("    LEFT JOIN T_ROOM ON T_KEIYAKU.BUKKEN_ID = T_ROOM.BUKKEN_ID AND T_KEIYAKU.ROOM_ID = T_ROOM.ROOM_ID")
      ' The comma join, together with the first WHERE condition, pairs each header with its detail
      ' rows. Each detail is then left-joined to payments, so a detail with n payments yields n
      ' rows, and one with none yields one row with NULL payment fields, which ISNULL turns into 0
      ' for NYUKIN_GAKU and MISHU.
      sb.Append(" ,T_OWNER_SEIKYUM ")
      sb.Append("    LEFT JOIN T_OWNER_NYUKIN ON T_OWNER_SEIKYUM.OWNER_SEIKYU_ID = T_OWNER_NYUKIN.OWNER_SEIKYU_ID AND T_OWNER_SEIKYUM.SEQ_NO = T_OWNER_NYUKIN.OWNER_SEIKYU_SEQ_NO ")
      sb.Append("    LEFT JOIN M_OWNER        ON T_OWNER_SEIKYUM.SEIKYUSAKI_ID   = M_OWNER.OWNER_ID ")
      sb.Append("    LEFT JOIN M_KANREN_GYS   ON T_OWNER_SEIKYUM.SEIKYUSAKI_ID   = M_KANREN_GYS.KANREN_GYS_ID ")
      sb.Append("    LEFT JOIN M_NYUKIN_ITEM  ON T_OWNER_SEIKYUM.NYUKIN_ITEM     = M_NYUKIN_ITEM.NYUKIN_ITEM ")
      ' Each M_KBN subquery keeps a single KBN_KIND, so a KBN_CD can only match a name of that
      ' kind.
      sb.Append("    LEFT JOIN (SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND = 41) AS SEIKYU_KBN_MEI ON T_OWNER_SEIKYUM.SEIKYU_KBN = SEIKYU_KBN_MEI.KBN_CD ")
      sb.Append("    LEFT JOIN (SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND = 22) AS TAX_KBN_MEI    ON T_OWNER_SEIKYUM.TAX_KBN    = TAX_KBN_MEI.KBN_CD ")
      sb.Append("    LEFT JOIN (SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND = 35) AS NYUKIN_KBN_MEI ON T_OWNER_NYUKIN.NYUKIN_KBN  = NYUKIN_KBN_MEI.KBN_CD ")
      sb.Append("WHERE ")
      sb.Append("      T_OWNER_SEIKYU.OWNER_SEIKYU_ID = T_OWNER_SEIKYUM.OWNER_SEIKYU_ID ")
      ' rbYanushi limits the rows to code 200 and rbGyosya to 310; with rbAll checked, neither
      ' clause is added.
      If rbYanushi.Checked Then
        sb.Append(" AND T_OWNER_SEIKYUM.SEIKYU_KBN = 200 ")
      End If
      If rbGyosya.Checked Then
        sb.Append(" AND T_OWNER_SEIKYUM.SEIKYU_KBN = 310 ")
      End If

      '請求先ID
      If Not String.IsNullOrWhiteSpace(txtSeikyusaki_id.Text) Then
        sb.Append(" AND T_OWNER_SEIKYUM.SEIKYUSAKI_ID = @SEIKYUSAKI_ID ")
      End If

      If Not String.IsNullOrWhiteSpace(txtSeikyutsuki_From.Text) Then
        ' Months are compared as 'yyyy/MM' strings; the fixed zero-padded width keeps string order
        ' equal to date order, for example '2023/09' < '2023/10'.
        sb.Append(" AND FORMAT(T_OWNER_SEIKYU.SEIKYU_MONTH,'yyyy/MM') >= @SEIKYU_MONTH_FROM ")
      End If
      If Not String.IsNullOrWhiteSpace(txtSeikyutsuki_To.Text) Then
        sb.Append(" AND FORMAT(T_OWNER_SEIKYU.SEIKYU_MONTH,'yyyy/MM') <= @SEIKYU_MONTH_TO ")
      End If
      If Not String.IsNullOrWhiteSpace(txtSeikyubi_From.Text) Then
        ' Days use the same string comparison with 'yyyy/MM/dd', for example '2024/01/31' <
        ' '2024/02/01'.
        sb.Append(" AND FORMAT(T_OWNER_SEIKYU.SEIKYU_DATE,'yyyy/MM/dd') >= @SEIKYU_DATE_FROM ")
      End If
      If Not String.IsNullOrWhiteSpace(txtSeikyubi_To.Text) Then
        sb.Append(" AND FORMAT(T_OWNER_SEIKYU.SEIKYU_DATE,'yyyy/MM/dd') <= @SEIKYU_DATE_TO ")
      End If
      If Not String.IsNullOrWhiteSpace(txtBukken_no.Text) Then
        sb.Append(" AND T_BUKKEN.BUKKEN_NO = @BUKKEN_NO ")
      End If
      If Not String.IsNullOrWhiteSpace(txtRoom_no.Text) Then
        sb.Append(" AND T_ROOM.ROOM_NO = @ROOM_NO ")
      End If
      If Not String.IsNullOrWhiteSpace(txtKeiyaku_id.Text) Then
        sb.Append(" AND T_OWNER_SEIKYU.KEIYAKU_ID = @KEIYAKU_ID ")
      End If

      '入金フラグ
      If Not String.IsNullOrWhiteSpace(cmbNyukin_Flag.SelectedValue) Then
        sb.Append(" AND T_OWNER_SEIKYU.NYUKIN_FLG = @NYUKIN_FLG ")
      End If

      ' Rows of the same property and room come together, sorted by month and date; the grid fill
      ' below blanks the charge columns when consecutive rows share OWNER_SEIKYU_ID and SEQ_NO.
      sb.Append(" ORDER BY T_KEIYAKU.BUKKEN_ID,T_KEIYAKU.ROOM_ID,SEIKYU_MONTH,SEIKYU_DATE")

      '=====================================
      'パラメータセット
      '=====================================
      If Not String.IsNullOrWhiteSpace(txtSeikyusaki_id.Text) Then
        ' Each text-box parameter below is added under the same blank test as its clause above,
        ' which keeps placeholders and parameters paired.
        AddParamDataTable(pDt, "@SEIKYUSAKI_ID", SqlDbType.Int, txtSeikyusaki_id.Text)
      End If
      If Not String.IsNullOrWhiteSpace(txtSeikyutsuki_From.Text) Then
        ' The value is formatted with the same 'yyyy/MM' pattern that the SQL applies to
        ' SEIKYU_MONTH, so both sides of the comparison are strings of one shape.
        AddParamDataTable(pDt, "@SEIKYU_MONTH_FROM", SqlDbType.VarChar, Format(txtSeikyutsuki_From.Value, "yyyy/MM"))
      End If
      If Not String.IsNullOrWhiteSpace(txtSeikyutsuki_To.Text) Then
        AddParamDataTable(pDt, "@SEIKYU_MONTH_TO", SqlDbType.VarChar, Format(txtSeikyutsuki_To.Value, "yyyy/MM"))
      End If
      If Not String.IsNullOrWhiteSpace(txtSeikyubi_From.Text) Then
        AddParamDataTable(pDt, "@SEIKYU_DATE_FROM", SqlDbType.DateTime, Format(txtSeikyubi_From.Value, "yyyy/MM/dd"))
      End If
      If Not String.IsNullOrWhiteSpace(txtSeikyubi_To.Text) Then
        AddParamDataTable(pDt, "@SEIKYU_DATE_TO", SqlDbType.DateTime, Format(txtSeikyubi_To.Value, "yyyy/MM/dd"))
      End If
      If Not String.IsNullOrWhiteSpace(txtBukken_no.Text) Then
        AddParamDataTable(pDt, "@BUKKEN_NO", SqlDbType.Int, txtBukken_no.Text)
      End If
      If Not String.IsNullOrWhiteSpace(txtRoom_no.Text) Then
        AddParamDataTable(pDt, "@ROOM_NO", SqlDbType.VarChar, txtRoom_no.Text)
      End If
      If Not String.IsNullOrWhiteSpace(txtKeiyaku_id.Text) Then
        AddParamDataTable(pDt, "@KEIYAKU_ID", SqlDbType.Decimal, txtKeiyaku_id.Text)
      End If

      '入金フラグ
      If Not String.IsNullOrWhiteSpace(cmbNyukin_Flag.Text) Then
        AddParamDataTable(pDt, "@NYUKIN_FLG", SqlDbType.SmallInt, cmbNyukin_Flag.SelectedValue)
      End If

      'マウスポインタを，待機カーソルにする
      Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

      '=====================================
      'データアダプタ作成
      '=====================================
      Dim dt As DataTable
      Dim sDbLogOutput As String
      ' With no filters filled there are no parameters, so the plain overload runs and the raw SQL
      ' is logged; otherwise the log gets mdlCommandTextWithParameters, read right after the call.
      If pDt.Rows.Count = 0 Then
        dt = GetDataTable(sb.ToString)
        sDbLogOutput = sb.ToString
      Else
        dt = GetDataTable(sb.ToString, pDt)
        sDbLogOutput = mdlCommandTextWithParameters
      End If

      'SQLログ
      log.Info(sDbLogOutput)

      If dt.Rows.Count > 0 Then

        'DataGridViewをクリア
        dgvYanishiNyukinList.Rows.Clear()

        ' prev* start empty, so the first row always shows its charge columns; seikyuKeys and
        ' seikyuGokei count each charge line once.
        Dim prevOWNER_SEIKYU_ID As String = ""
        Dim prevSEQ_NO As String = ""
        Dim seikyuKeys As New HashSet(Of String)
        Dim seikyuGokei As Decimal = 0

        'DataGridViewにデータロード
        For i As Integer = 0 To dt.Rows.Count - 1
          dgvYanishiNyukinList.Rows.Add()

          ' A key equal to the previous row's means another payment against the same charge line,
          ' so the charge columns are blanked and only the payment columns are filled. The
          ' blanking only covers such rows when they arrive next to each other.
          If prevOWNER_SEIKYU_ID.Equals(dt.Rows(i).Item("OWNER_SEIKYU_ID").ToString) And
             prevSEQ_NO.Equals(dt.Rows(i).Item("SEQ_NO").ToString) Then
            dgvYanishiNyukinList.Rows(i).Cells("colBUKKEN_MEI").Value = ""
            dgvYanishiNyukinList.Rows(i).Cells("colROOM_NO").Value = ""
            dgvYanishiNyukinList.Rows(i).Cells("colSEIKYU_KBN").Value = ""
            dgvYanishiNyukinList.Rows(i).Cells("colSEIKYUSAKI_ID").Value = ""
            dgvYanishiNyukinList.Rows(i).Cells("colSEIKYU_MONTH").Value = ""
            dgvYanishiNyukinList.Rows(i).Cells("colSEIKYU_DATE").Value = ""
            dgvYanishiNyukinList.Rows(i).Cells("colSEIKYU_ITEM").Value = ""
            dgvYanishiNyukinList.Rows(i).Cells("colSEIKYU_GAKU").Value = ""
            dgvYanishiNyukinList.Rows(i).Cells("colTAX_KBN").Value = ""
            dgvYanishiNyukinList.Rows(i).Cells("colTAX_RATE").Value = ""
            dgvYanishiNyukinList.Rows(i).Cells("colTAX_GAKU").Value = ""
          Else
            dgvYanishiNyukinList.Rows(i).Cells("colBUKKEN_MEI").Value = dt.Rows(i).Item("BUKKEN_MEI")
            dgvYanishiNyukinList.Rows(i).Cells("colROOM_NO").Value = dt.Rows(i).Item("ROOM_NO")
            dgvYanishiNyukinList.Rows(i).Cells("colSEIKYU_KBN").Value = dt.Rows(i).Item("SEIKYU_KBN")
            dgvYanishiNyukinList.Rows(i).Cells("colSEIKYUSAKI_ID").Value = dt.Rows(i).Item("SEIKYUSAKI_ID")
            dgvYanishiNyukinList.Rows(i).Cells("colSEIKYU_MONTH").Value = dt.Rows(i).Item("SEIKYU_MONTH")
            dgvYanishiNyukinList.Rows(i).Cells("colSEIKYU_DATE").Value = dt.Rows(i).Item("SEIKYU_DATE")
            dgvYanishiNyukinList.Rows(i).Cells("colSEIKYU_ITEM").Value = dt.Rows(i).Item("NYUKIN_ITEM_MEI")
            dgvYanishiNyukinList.Rows(i).Cells("colSEIKYU_GAKU").Value = dt.Rows(i).Item("SEIKYU_GAKU")
            dgvYanishiNyukinList.Rows(i).Cells("colTAX_KBN").Value = dt.Rows(i).Item("TAX_KBN")
            dgvYanishiNyukinList.Rows(i).Cells("colTAX_RATE").Value = dt.Rows(i).Item("TAX_RATE")
            dgvYanishiNyukinList.Rows(i).Cells("colTAX_GAKU").Value = dt.Rows(i).Item("TAX_GAKU")
          End If

          dgvYanishiNyukinList.Rows(i).Cells("colNYUKIN_KBN").Value = dt.Rows(i).Item("NYUKIN_KBN")
          dgvYanishiNyukinList.Rows(i).Cells("colNYUKIN_GAKU").Value = dt.Rows(i).Item("NYUKIN_GAKU")
          dgvYanishiNyukinList.Rows(i).Cells("colMISHU").Value = dt.Rows(i).Item("MISHU")
          dgvYanishiNyukinList.Rows(i).Cells("colNYUKIN_DATE").Value = dt.Rows(i).Item("NYUKIN_DATE")
          dgvYanishiNyukinList.Rows(i).Cells("colOWNER_SEIKYU_ID").Value = dt.Rows(i).Item("OWNER_SEIKYU_ID")
          dgvYanishiNyukinList.Rows(i).Cells("colSEQ_NO").Value = dt.Rows(i).Item("SEQ_NO")
          dgvYanishiNyukinList.Rows(i).Cells("colOWNER_NYUKIN_ID").Value = dt.Rows(i).Item("OWNER_NYUKIN_ID")

          ' The comparison above uses ToString on these values, and assigning to a String variable
          ' gives the same text for the next iteration.
          prevOWNER_SEIKYU_ID = dt.Rows(i).Item("OWNER_SEIKYU_ID")
          prevSEQ_NO = dt.Rows(i).Item("SEQ_NO")
          ' HashSet.Add returns False for a key already seen, so each charge is added once even
          ' when its rows are not adjacent. For example, a 10,000 charge with 1,000 tax and
          ' payments of 4,000 and 3,000 gives two rows: the charge sum gets 11,000 once, the
          ' payment sum is 7,000, and the unpaid total is 4,000.
          If seikyuKeys.Add(dt.Rows(i).Item("OWNER_SEIKYU_ID").ToString & "," & dt.Rows(i).Item("SEQ_NO").ToString) Then
            ' ISNULL in the SQL keeps SEIKYU_GAKU from being NULL, but TAX_GAKU is selected as
            ' stored, so DBNull is counted as 0.
            seikyuGokei += CDec(dt.Rows(i).Item("SEIKYU_GAKU")) + If(IsDBNull(dt.Rows(i).Item("TAX_GAKU")), 0D, CDec(dt.Rows(i).Item("TAX_GAKU")))
          End If

        Next

        '合計額をラベルに表示する
        lblSeikyu_Gaku_Gokei.Text = Format(seikyuGokei, "#,0")
        ' NYUKIN_GAKU is summed over every returned row without deduplication; charges without a
        ' payment contribute 0.
        lblNyukin_Gaku_Gokei.Text = Format(dt.Compute("Sum(NYUKIN_GAKU)", Nothing), "#,0")
        ' Per-row MISHU repeats the charge on every payment row, so the unpaid total is taken
        ' from the deduplicated charge total instead.
        lblMishu_Gaku_Gokei.Text = Format(seikyuGokei - dt.Compute("Sum(NYUKIN_GAKU)", Nothing), "#,0")

        '件数をラベルに表示する
        lblRowCount.Text = Format(dt.Rows.Count, "#,0")

      Else
        ' When no rows come back, the operation log is written first, and a False result leaves
        ' the previous grid and totals untouched.
        If CommonMdl.FuncOperationLog(CommonMdl.CreateOperationLog(OpLogKbn.INFO, _strDefaultFormText, "表示するデータがありません。")) = False Then
          Exit Sub
        End If

        dgvYanishiNyukinList.Rows.Clear()

        lblSeikyu_Gaku_Gokei.Text = 0
        lblNyukin_Gaku_Gokei.Text = 0
        lblMishu_Gaku_Gokei.Text = 0
        lblRowCount.Text = 0

        comMsg.DispMsg("I0001", _strDefaultFormText)

        btnCsv.Enabled = False
        btnIns.Enabled = False
        btnUpd.Enabled = False
        btnDel.Enabled = False
        dgvYanishiNyukinList.Enabled = False
        Exit Sub
      End If

      'フォーカス設定
      If Not String.IsNullOrWhiteSpace(lblRow.Text) And lblRow.Text.Equals("-1") = False Then
        ' lblRow holds 'OWNER_SEIKYU_ID,SEQ_NO' after btnIns_Click, matched against cells 15 and
        ' 16. After an update or double-click it holds one OWNER_NYUKIN_ID, matched against cell
        ' 17. IndexOf > 0 tells the two forms apart, and the first matching row becomes current.
        For i As Integer = 0 To dgvYanishiNyukinList.Rows.Count - 1
          If lblRow.Text.IndexOf(",") > 0 Then
            Dim c() As String = lblRow.Text.Split(",")
            If c(0) = dgvYanishiNyukinList.Rows(i).Cells(15).Value.ToString Then
              If c(1) = dgvYanishiNyukinList.Rows(i).Cells(16).Value.ToString Then
                dgvYanishiNyukinList.CurrentCell = dgvYanishiNyukinList(0, i)
                Exit For
              End If
            End If
          Else
            If lblRow.Text = dgvYanishiNyukinList.Rows(i).Cells(17).Value.ToString Then
              dgvYanishiNyukinList.CurrentCell = dgvYanishiNyukinList(0, i)
              Exit For
            End If
          End If
        Next
      Else
        ' With no remembered row (blank or -1), nothing is preselected.
        dgvYanishiNyukinList.ClearSelection()
      End If

      ' The buttons and grid are enabled only on this path, after rows were loaded.
      btnCsv.Enabled = True
      btnIns.Enabled = True
      btnUpd.Enabled = True
      btnDel.Enabled = True
      dgvYanishiNyukinList.Enabled = True



      Dim logMsg As String = dt.Rows.Count & "件取得"
      If CommonMdl.FuncOperationLog(CommonMdl.CreateOperationLog(OpLogKbn.INFO, _strDefaultFormText, logMsg)) = False Then
        Exit Sub
      End If
      Cursor.Current = System.Windows.Forms.Cursors.Default

    Catch ex As Exception
      ' Any exception in the checks, query or grid fill shows E0028 and logs the message and stack
      ' trace; the grid keeps whatever it held when the exception occurred.
      comMsg.DispMsg("E0028", _strDefaultFormText, "家主入金情報の取得")
      log.Error(ex.Message)
      log.Error(ex.StackTrace)
      Cursor.Current = System.Windows.Forms.Cursors.Default
    End Try
  End Sub

  ''' <summary>
  ''' Returns False after a message and focus on the From box when a range runs backwards; equal
  ''' ends pass, as does any range with one side blank. The comparison works on formatted strings,
  ''' so '2024/03' as From with '2024/01' as To fails.
  ''' </summary>
  Private Function ChkSerchExec()
    Dim ctl As New CommonControl
    Dim com As New CommonMsg

    '検索月の開始(from)と終了(to)の大小関係チェック
    If Not String.IsNullOrWhiteSpace(txtSeikyutsuki_From.Text) And
     Not String.IsNullOrWhiteSpace(txtSeikyutsuki_To.Text) Then
      If Format(txtSeikyutsuki_From.Value, "yyyy/MM") > Format(txtSeikyutsuki_To.Value, "yyyy/MM") Then
        com.DispMsg("E0101", _strDefaultFormText, "検索月")
        txtSeikyutsuki_From.Focus()
        Return False
      End If
    End If

    '検索日の開始(from)と終了(to)の大小関係チェック
    If Not String.IsNullOrWhiteSpace(txtSeikyubi_From.Text) And
     Not String.IsNullOrWhiteSpace(txtSeikyubi_To.Text) Then
      If Format(txtSeikyubi_From.Value, "yyyy/MM/dd") > Format(txtSeikyubi_To.Value, "yyyy/MM/dd") Then
        com.DispMsg("E0101", _strDefaultFormText, "検索日")
        txtSeikyubi_From.Focus()
        Return False
      End If
    End If


    Return True
  End Function


  ''' <summary>
  ''' Needs exactly one selected row, which may be a charge without payments. The key
  ''' 'OWNER_SEIKYU_ID,SEQ_NO' goes into lblRow so the next search reselects this charge, and
  ''' frmYanushiNyukin is opened with mode 1 and an empty payment id.
  ''' </summary>
  Private Sub btnIns_Click(sender As Object, e As EventArgs) Handles btnIns.Click


    '一行選択されていない場合は処理終了
    If dgvYanishiNyukinList.SelectedRows.Count <> 1 Then
      comMsg.DispMsg("E0019", _strDefaultFormText)
      Exit Sub
    End If

    lblRow.Text = String.Join(",", dgvYanishiNyukinList.Rows(dgvYanishiNyukinList.CurrentRow.Index).Cells("colOWNER_SEIKYU_ID").Value,
                              dgvYanishiNyukinList.Rows(dgvYanishiNyukinList.CurrentRow.Index).Cells("colSEQ_NO").Value)

    _frmYanushiNyukin = New frmYanushiNyukin(Me, 1, dgvYanishiNyukinList.Rows(dgvYanishiNyukinList.CurrentRow.Index).Cells("colOWNER_SEIKYU_ID").Value,
                                         dgvYanishiNyukinList.Rows(dgvYanishiNyukinList.CurrentRow.Index).Cells("colSEQ_NO").Value, "")
    _frmYanushiNyukin.Owner = Me
    _frmYanushiNyukin.Show()
    Me.Enabled = False

  End Sub

  ''' <summary>
  ''' Needs a row that carries a payment id; rows whose OWNER_NYUKIN_ID is empty after FncConvEmpty
  ''' show E0122. Mode 2 is passed with all three keys, and cell 17 goes into lblRow for
  ''' reselection.
  ''' </summary>
  Private Sub btnUpd_Click(sender As Object, e As EventArgs) Handles btnUpd.Click
    '一行選択されていない場合は処理終了
    If dgvYanishiNyukinList.SelectedRows.Count <> 1 Then
      comMsg.DispMsg("E0019", _strDefaultFormText)
      Exit Sub
    End If

    If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvYanishiNyukinList.Rows(dgvYanishiNyukinList.CurrentRow.Index).Cells("colOWNER_NYUKIN_ID").Value)) Then
      comMsg.DispMsg("E0122", _strDefaultFormText)
      Exit Sub
    End If

    lblRow.Text = dgvYanishiNyukinList.CurrentRow.Cells(17).Value

    _frmYanushiNyukin = New frmYanushiNyukin(Me, 2, dgvYanishiNyukinList.Rows(dgvYanishiNyukinList.CurrentRow.Index).Cells("colOWNER_SEIKYU_ID").Value,
                                         dgvYanishiNyukinList.Rows(dgvYanishiNyukinList.CurrentRow.Index).Cells("colSEQ_NO").Value,
                                         dgvYanishiNyukinList.Rows(dgvYanishiNyukinList.CurrentRow.Index).Cells("colOWNER_NYUKIN_ID").Value)
    _frmYanushiNyukin.Owner = Me
    _frmYanushiNyukin.Show()
    Me.Enabled = False
  End Sub

  ''' <summary>
  ''' Same checks as update, with mode 3. lblRow is not set here, so the next search reselects
  ''' whatever lblRow held before.
  ''' </summary>
  Private Sub btnDel_Click(sender As Object, e As EventArgs) Handles btnDel.Click
    '一行選択されていない場合は処理終了
    If dgvYanishiNyukinList.SelectedRows.Count <> 1 Then
      comMsg.DispMsg("E0019", _strDefaultFormText)
      Exit Sub
    End If

    If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvYanishiNyukinList.Rows(dgvYanishiNyukinList.CurrentRow.Index).Cells("colOWNER_NYUKIN_ID").Value)) Then
      comMsg.DispMsg("E0122", _strDefaultFormText)
      Exit Sub
    End If

    _frmYanushiNyukin = New frmYanushiNyukin(Me, 3, dgvYanishiNyukinList.Rows(dgvYanishiNyukinList.CurrentRow.Index).Cells("colOWNER_SEIKYU_ID").Value,
                                         dgvYanishiNyukinList.Rows(dgvYanishiNyukinList.CurrentRow.Index).Cells("colSEQ_NO").Value,
                                         dgvYanishiNyukinList.Rows(dgvYanishiNyukinList.CurrentRow.Index).Cells("colOWNER_NYUKIN_ID").Value)
    _frmYanushiNyukin.Owner = Me
    _frmYanushiNyukin.Show()
    Me.Enabled = False
  End Sub

  ''' <summary>
  ''' Any key press, not only Enter, takes the current selection: the text and SelectedValue
  ''' (ROOM_ID from the binding in btnLst_Click) are copied without the new query that lstRoom_Click
  ''' runs.
  ''' </summary>
  Private Sub lstRoom_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lstRoom.KeyPress
    txtRoom_no.Text = lstRoom.Text
    txtRoom_id.Text = lstRoom.SelectedValue
    lstRoom.Visible = False
  End Sub

  ''' <summary>
  ''' Double-click repeats btnUpd_Click: the same checks, lblRow taken from cell 17, and mode 2.
  ''' </summary>
  Private Sub dgvYanishiNyukinList_DoubleClick(sender As Object, e As EventArgs) Handles dgvYanishiNyukinList.DoubleClick
    '一行選択されていない場合は処理終了
    If dgvYanishiNyukinList.SelectedRows.Count <> 1 Then
      comMsg.DispMsg("E0019", _strDefaultFormText)
      Exit Sub
    End If

    If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvYanishiNyukinList.Rows(dgvYanishiNyukinList.CurrentRow.Index).Cells("colOWNER_NYUKIN_ID").Value)) Then
      comMsg.DispMsg("E0122", _strDefaultFormText)
      Exit Sub
    End If

    lblRow.Text = dgvYanishiNyukinList.CurrentRow.Cells(17).Value


    _frmYanushiNyukin = New frmYanushiNyukin(Me, 2, dgvYanishiNyukinList.Rows(dgvYanishiNyukinList.CurrentRow.Index).Cells("colOWNER_SEIKYU_ID").Value,
                                         dgvYanishiNyukinList.Rows(dgvYanishiNyukinList.CurrentRow.Index).Cells("colSEQ_NO").Value,
                                         dgvYanishiNyukinList.Rows(dgvYanishiNyukinList.CurrentRow.Index).Cells("colOWNER_NYUKIN_ID").Value)
    _frmYanushiNyukin.Owner = Me
    _frmYanushiNyukin.Show()
    Me.Enabled = False
  End Sub
End Class
