' Shows a dialog, opened from frmKazyoDetail, that registers, updates or logically deletes one
' T_REPAY refund row drawn against a surplus amount. Load fills the combo boxes, applies the
' operator's permission and then calls SetIns, SetUpd or SetDel for the mode passed to the
' constructor. Validating and Validated handlers then look up the contract, property, room and
' payee, and keep the dependent fields enabled or cleared. BtnExc_Click confirms the action,
' checks input with SaveDataCheck and runs InsertSQL, UpdateSQL or DeleteSQL inside one
' transaction on the shared connection. A contractor refund with a contract ID can also post an
' offsetting payment against a billing line through MakeSousai, in that same transaction. Update
' and delete lock the row and compare its UPDATETIME with the snapshot taken at load, and a
' successful save reloads the parent and closes this form.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Text
Imports System.Data.SqlClient
Imports log4net

Public Class frmHenkinEnt
    ''' <summary>
    ''' Parent detail form. It is re-enabled when this form is closed or disposed. After a
    ''' successful save, its setData is called and the first row of its dgvDetail grid is selected.
    ''' </summary>
    Private _frmKazyoDetail As frmKazyoDetail         '過剰金詳細画面
    ''' <summary>
    ''' Set in the constructor before InitializeComponent runs, so any event raised during designer
    ''' setup already sees the mode. Load, BtnExc_Click, SaveDataCheck and the radio handlers branch
    ''' on 1, 2 and 3. Any other value shows E0028 at load and stops execution in BtnExc_Click.
    ''' </summary>
    Private ReadOnly intMode As Integer            '処理モード（1:登録、2:更新、3:削除）
    Private ReadOnly _log4netLogName As String = "返金登録"
    '呼び出し元画面からセットされるパラメータ
    Private _strDefaultFormText As String               'フォームデフォルトのテキスト
    ''' <summary>
    ''' Raised by ControlsChanged whenever a wired text box, combo or date picker changes. SetUpd
    ''' clears it after GetRepay fills the screen, and UpdateSQL clears it after commit.
    ''' SaveDataCheck reads it in insert and update modes.
    ''' </summary>
    Private _flgDirty As Boolean = False                '更新フラグ
    ''' <summary>
    ''' REPAY_ID of the row to load in update and delete modes. In insert mode it is unused, because
    ''' the ID comes from the seq_REPAY sequence in getSeq.
    ''' </summary>
    Private _REPAY_ID As String 'キー項目
    Private _SURPLUS_ID As String '過剰金ID
    ''' <summary>
    ''' Holds 100 (contractor), 200 (owner) or 310 (related vendor), matching the radio buttons. It
    ''' picks the master-table join in GetRepay, the lookup in getID and the error text in
    ''' txtREPAYSAKI_ID_Validating. A Nothing argument converts to 0, which matches none of these,
    ''' and only the insert-mode radio handlers change it later.
    ''' </summary>
    Private _repayKBN As Integer '返金区分
    ''' <summary>
    ''' Stays False until Load has finished. The tax combo handlers check it, so the combo
    ''' assignments made by SetCmb, Init and DispRepay do not trigger tax recalculation.
    ''' </summary>
    Private _flgFirstDisp As Boolean = False '初回表示フラグ
    ''' <summary>
    ''' REPAY_GAKU of the loaded row, 0 in insert mode. SaveDataCheck adds it back to the surplus,
    ''' so when a saved refund is edited its own earlier amount is not counted against the surplus a
    ''' second time.
    ''' </summary>
    Private _payGaku As Decimal = 0 '返金額
    Private _id As String = "" 'ID
    Private _bukkenID As String '物件ID
    Private _roomID As String '部屋ID
    ''' <summary>
    ''' Kept as the raw string from the caller. It is shown in lblSURPLUS_GAKU, and in insert mode
    ''' it is also put into txtREPAY_GAKU as the default refund amount.
    ''' </summary>
    Private _surplusGaku As String '過剰金額
    Private _repaysakiID As String '返金先ID
    Private _keiyakuID As String '契約ID
    Private _kySeq As String '契約SEQ
    ''' <summary>
    ''' UPDATETIME of the loaded row as formatted by CNGStringDateTime in GetRepay. LockRepay
    ''' formats the current database value the same way and compares the two strings.
    ''' </summary>
    Private _beforeUpdateTime As String '更新前の更新時間

    ''' <summary>
    ''' Each flag is checked before the matching search window opens, so a second copy is not
    ''' opened. Nothing in this form sets them; they are only read here and exposed through the
    ''' public properties further down.
    ''' </summary>
    Private _ShowKYSKensaku As Boolean = False
    Private _ShowOwnerKensaku As Boolean = False
    Private _ShowGyoshaKensaku As Boolean = False
    Private _ShowBukkenKensaku As Boolean = False
    Private _ShowKeiyaku_Kensaku As Boolean = False
    ''' <summary>
    ''' Property number last accepted. ctlRoomNo compares it with txtBUKKEN_NO.Text to decide
    ''' whether the room entry belongs to another property and must be cleared. It is refreshed
    ''' after property validation, a property search result, contract validation and a contract
    ''' search result.
    ''' </summary>
    Private _beforeBukkenNo As String = ""

    ''' <summary>
    ''' 1 when the row being saved is eligible for offsetting. AddParamDataTable_Repay computes it
    ''' and writes it to SOUSAI_FLG. InsertSQL and UpdateSQL read it afterwards to decide whether to
    ''' call MakeSousai, so it is only current once the parameters have been built.
    ''' </summary>
    Private _intSousaiFlg As Integer = 0                   '相殺フラグ
    ''' <summary>
    ''' True only when the loaded SOUSAI_FLG text is "1"; it stays False in insert mode. It keeps an
    ''' already flagged row flagged on update and stops UpdateSQL from posting the offset a second
    ''' time.
    ''' </summary>
    Private _beforeSousaiFlg As Boolean                    '相殺フラグ
    ''' <summary>
    ''' MakeSousai sets it to False on entry and to True only after all four posting steps succeed.
    ''' BtnExc_Click reads it to choose the error message when a save returns 9.
    ''' </summary>
    Private _resultSousaiFlg As Boolean                    '相殺可能フラグ

    ''' <summary>
    ''' Only mode is needed for insert; update and delete also need key. The optional Object
    ''' arguments are stored into String fields and the Integer _repayKBN by implicit conversion, so
    ''' an omitted argument leaves a String field as Nothing and _repayKBN as 0.
    ''' </summary>
    Public Sub New(ByVal frmOya As frmKazyoDetail,
                    ByVal mode As Integer,
                    Optional ByVal key As String = "",
                    Optional ByVal repayKBN As Object = Nothing,
                    Optional ByVal surplusGaku As Object = Nothing,
                    Optional ByVal surplusID As Object = Nothing,
                    Optional ByVal bukkenID As Object = Nothing,
                    Optional ByVal roomID As Object = Nothing,
                    Optional ByVal repaysakiID As Object = Nothing,
                    Optional ByVal keiyakuID As Object = Nothing,
                    Optional ByVal kySeq As Object = Nothing)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        intMode = mode
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        '親画面のオブジェクトを受け取る
        Me._frmKazyoDetail = frmOya

        ' Reads the designer caption after InitializeComponent. SetIns, SetUpd and SetDel then
        ' replace it with the caption for the mode, which every message on this form uses as its
        ' title.
        _strDefaultFormText = Me.Text
        _REPAY_ID = key
        _repayKBN = repayKBN
        _SURPLUS_ID = surplusID
        _bukkenID = bukkenID '物件ID
        _roomID = roomID '部屋ID
        _surplusGaku = surplusGaku '過剰金額
        _repaysakiID = repaysakiID '返金先ID
        _keiyakuID = keiyakuID '契約ID
        _kySeq = kySeq '契約SEQ
    End Sub
    ''' <summary>
    ''' The order matters. Handlers are wired first, so later text changes mark the form dirty. The
    ''' combos are filled before Init sets their SelectedIndex to 0. The permission check runs
    ''' before the mode setup, so mode setup can enable or disable controls on top of its result.
    ''' </summary>
    Private Sub FrmHenkinEnt_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cFormat As New CommonFormat

        'フォームのキープレビューをTRUE
        Me.KeyPreview = True
        ' Wired with AddHandler rather than Handles. KeyPreview makes the form receive key events
        ' before the focused control does.
        AddHandler Me.KeyDown, AddressOf FrmHenkinEnt_KeyDown
        'コントロールイベントセット
        setCtrlEvent()

        'ログファイル設定
        CommonMdl.CreateCustomLog(_log4netLogName)

        'コンボボックスのセット
        SetCmb()

        '操作権限判定
        SosaKengen()
        ' The room controls start disabled. They are enabled only once a property or contract is
        ' known, by ctlRoomNo, contract validation, txtKEIYAKU_ID_Edit or the radio handlers.
        txtROOM_NO.Enabled = False
        btnLst.Enabled = False
        lstROOM_NO.Enabled = False

        '処理モード値による分岐
        Dim cMsg As New CommonMsg
        ' The Boolean results of SetIns, SetUpd and SetDel are ignored, so a failed load leaves
        ' the form open with whatever was filled before the failure.
        Select Case intMode
            Case 1
                Call SetIns()   '登録モードの場合は初期表示処理
            Case 2
                Call SetUpd()   '更新モードの場合は初期表示処理
            Case 3
                Call SetDel()   '削除モードの場合は初期表示処理
            Case Else
                cMsg.DispMsg("E0028", Me.Text,
                                      "処理モードが不正なため返金登録の起動")
        End Select

        _flgFirstDisp = True

    End Sub
    ''' <summary>
    ''' Makes Enter act like Tab: forward normally, backward with Shift held. A control whose
    ''' ToString contains "DataGridView" or "dgv" is skipped, so Enter keeps its normal meaning in
    ''' grids. Handled stops the Enter from reaching the focused control.
    ''' </summary>
    Private Sub FrmHenkinEnt_KeyDown(sender As Object, e As KeyEventArgs)
        Dim cActiveControl As Control =
            Me.ActiveControl
        Dim strActiveControlName As String = ""
        If cActiveControl IsNot Nothing Then
            strActiveControlName = cActiveControl.ToString
        End If
        If Not (strActiveControlName.Contains("DataGridView") Or
                strActiveControlName.Contains("dgv")) Then
            If e.KeyCode.Equals(Keys.Enter) Then
                Call ProcessTabKey(Not e.Shift)
                e.Handled = True
            End If
        End If
    End Sub
    '-------------------------------------------------------------------------------
    '　Sub     : setCtrlEvent
    '　Overview: フォーム中の各コントロールに必要なイベントをセットする
    '-------------------------------------------------------------------------------
    Private Sub setCtrlEvent()
        Call setEvent(Me.Controls)
    End Sub

    ''' <summary>
    ''' Visits only the direct members of the collection passed in and does not recurse, so controls
    ''' inside containers such as grpREPAY_KBN get none of these handlers. A TextBox with
    ''' ImeMode.Disable is treated as a numeric field. Each TextBox, ComboBox and date picker
    ''' visited marks the form dirty on change, and NullableDateTimePicker2 also does so on any key
    ''' down.
    ''' </summary>
    Private Sub setEvent(ByVal Controls)

        For Each ctl As Control In Controls

            If TypeOf (ctl) Is TextBox Then '全てのテキストボックス
                If CType(ctl, TextBox).ImeMode = ImeMode.Disable Then
                    '数字入力TEXTBOX
                    AddHandler CType(ctl, TextBox).KeyPress, AddressOf NumericText_KeyPress
                Else
                    AddHandler CType(ctl, TextBox).KeyPress, AddressOf TextBox_KeyPress
                End If
                AddHandler CType(ctl, TextBox).TextChanged, AddressOf ControlsChanged
            End If

            If TypeOf (ctl) Is ComboBox Then '全てのコンボボックス
                AddHandler CType(ctl, ComboBox).SelectedValueChanged, AddressOf ControlsChanged
            End If
            If TypeOf (ctl) Is NullableDateTimePicker2 Then
                AddHandler CType(ctl, NullableDateTimePicker2).ValueChanged, AddressOf ControlsChanged
                AddHandler CType(ctl, NullableDateTimePicker2).KeyDown, AddressOf ControlsChanged
            End If
            If TypeOf (ctl) Is DateTimePicker Then
                AddHandler CType(ctl, DateTimePicker).ValueChanged, AddressOf ControlsChanged
            End If
        Next
    End Sub
    Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs)

        Dim cCmn As New Common
        cCmn.TextBox_KeyPress(sender, e)
    End Sub
    Private Sub NumericText_KeyPress(sender As Object, e As KeyPressEventArgs)

        Dim cCmn As New Common
        cCmn.NumericText_KeyPress(sender, e)
    End Sub
    ''' <summary>
    ''' Shared change handler for every control wired in setEvent. It only raises the dirty flag and
    ''' never lowers it.
    ''' </summary>
    Private Sub ControlsChanged(ByVal sender As Object, ByVal e As EventArgs)
        _flgDirty = True
    End Sub
    'コンボボックスアイテムのセット
    Private Sub SetCmb()
        Dim NYUKINMOKU As New List(Of Integer)
        NYUKINMOKU.Add(8)   '8:返金
        ' The refund item combo receives only code 8 from the list built above. The tax class and
        ' tax rate combos are filled through the shared helpers with the arguments shown.
        Common.SetComboBox.SetCmbNyukinkoumoku(cmbREPAY_ITEM, True, NYUKINMOKU)
        Common.SetComboBox.SetCmbKbn(cmbTAX_KBN, False, 22, 0)   '22:税区分
        Common.SetComboBox.SetCmbTax(cmbTAX_RATE, True)

        lstROOM_NO.Items.Clear()
    End Sub
    '-------------------------------------------------------------------------------
    '　Sub     : SosaKengen
    '　Overview: 操作権限判定処理
    '-------------------------------------------------------------------------------
    Private Sub SosaKengen()
        Dim cm As New Common
        '操作制限判定（TRUE:操作OK、FALSE:操作NG）
        If cm.isSosakengen(sLoginInfo.LoginUserID, "KAZYO_02") = False _
           Then  '返金登録権限なしの場合はボタン使用不可

            '画面上のボタン使用不可
            For Each ctlMain As Control In cm.GetAllControls(Me)
                If ctlMain.Name.Contains("btn") Then
                    ctlMain.Enabled = False
                End If
            Next
        End If
        ' btnEnd is re-enabled whatever the permission result, so the form can always be closed.
        btnEnd.Enabled = True
    End Sub
    '-------------------------------------------------------------------------------
    '　Function   : Boolean = SetIns
    '　Return     : True/False
    '　Arguments  : なし
    '　Overview   : 指定された処理モードが登録の場合の初期表示処理
    '-------------------------------------------------------------------------------
    Private Function SetIns() As Boolean
        ' Init clears and locks the fields, SetTransfer fills them from the constructor values,
        ' and SetEnabled locks the fields that depend on the contract or tax class. Exceptions are
        ' shown and logged, and the function returns False.
        Try
            Me.Text = "返金登録(登録)"
            _strDefaultFormText = "返金登録(登録)"

            Call Init()     'コントロールを初期化

            Call SetTransfer() '遷移元から渡された情報の表示
            Call SetEnabled()
            ' The property number is recorded after SetTransfer has filled it. Otherwise the first
            ' property validation would see a change and ctlRoomNo would clear the prefilled room.
            _beforeBukkenNo = Me.txtBUKKEN_NO.Text

            Me.txtREPAY_YOTEI_DATE.Focus()

            Return True
        Catch ex As Exception
            Call MessageBox.Show(ex.Message)
            Call LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills payee, property, room and contract from the constructor arguments. Each lookup runs
    ''' only when the IDs it needs are non-blank, and each keeps only rows with DFG = 0, the value
    ''' DelRepay replaces with 1 when it marks a refund deleted. A lookup that finds nothing shows
    ''' E0100 and clears the fields that depend on it.
    ''' </summary>
    Private Sub SetTransfer()
        Dim oLog As log4net.ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim cMsg As New CommonMsg

        ' The payee is always looked up in the contractor master through GetKYSMei, whatever
        ' _repayKBN is. An ID with no name leaves the payee fields empty.
        If Not String.IsNullOrWhiteSpace(_repaysakiID) Then
            Dim cCtlCmn As New CommonControl
            Dim strKeiyakusyaName As String = cCtlCmn.GetKYSMei(_repaysakiID, 0)
            If String.IsNullOrWhiteSpace(strKeiyakusyaName) Then
                Call cMsg.DispMsg("E0100", _strDefaultFormText, Me.txtREPAY_ID.Text, "契約者マスタ")
            Else
                Me.txtREPAYSAKI_ID.Text = _repaysakiID
                Me.lblREPAYSAKI_MEI.Text = strKeiyakusyaName
            End If
        End If


        If Not String.IsNullOrWhiteSpace(_bukkenID) Then
            Dim strBukkenSql As New StringBuilder

            strBukkenSql.Append("SELECT BUKKEN_NO, BUKKEN_MEI ")
            strBukkenSql.Append(" FROM T_BUKKEN")
            strBukkenSql.Append(" WHERE BUKKEN_ID = @BUKKEN_ID ")
            strBukkenSql.Append(" AND DFG = " & 0)

            Dim paramBukken As DataTable = CreateParamDataTable()
            AddParamDataTable(paramBukken, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            Dim dtBukken As DataTable = GetDataTable(strBukkenSql.ToString, paramBukken)
            oLog.Info(mdlCommandTextWithParameters)
            ' A property ID with no live row clears the property and room fields and disables room
            ' entry, so a room cannot be picked for a property that does not exist.
            If dtBukken.Rows.Count = 0 Then
                Call cMsg.DispMsg("E0100", _strDefaultFormText, Me.txtBUKKEN_NO.Text, "物件情報")
                Me.lblBUKKEN_ID.Text = ""
                Me.lblBUKKEN_MEI.Text = ""
                Me.txtROOM_NO.Text = ""
                Me.txtROOM_NO.Enabled = False
                Me.btnLst.Enabled = False
                Me.lstROOM_NO.Enabled = False
                Me.lblROOM_ID.Text = ""
                Me.txtBUKKEN_NO.Focus()
            Else
                txtBUKKEN_NO.Text = dtBukken.Rows(0).Item("BUKKEN_NO")
                lblBUKKEN_MEI.Text = dtBukken.Rows(0).Item("BUKKEN_MEI")
                lblBUKKEN_ID.Text = _bukkenID
            End If
        Else
            Me.txtROOM_NO.Enabled = False
            Me.btnLst.Enabled = False
            Me.lstROOM_NO.Enabled = False
        End If

        ' Runs only when both the room ID and the property ID are non-blank. Plain And evaluates
        ' both IsNullOrWhiteSpace calls, which is harmless here.
        If Not String.IsNullOrWhiteSpace(_roomID) And Not String.IsNullOrWhiteSpace(_bukkenID) Then
            Dim strRoomSql As New StringBuilder

            strRoomSql.Append("SELECT ROOM_NO ")
            strRoomSql.Append(" FROM T_ROOM")
            strRoomSql.Append(" WHERE BUKKEN_ID = @BUKKEN_ID ")
            strRoomSql.Append(" AND ROOM_ID = @ROOM_ID ")
            strRoomSql.Append(" AND DFG = " & 0)

            Dim paramRoom As DataTable = CreateParamDataTable()
            AddParamDataTable(paramRoom, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            AddParamDataTable(paramRoom, "@ROOM_ID", SqlDbType.Int, _roomID)
            Dim dtRoom As DataTable = GetDataTable(strRoomSql.ToString, paramRoom)
            oLog.Info(mdlCommandTextWithParameters)
            If dtRoom.Rows.Count = 0 Then
                Call cMsg.DispMsg("E0100", _strDefaultFormText, Me.txtROOM_NO.Text, "部屋情報")
                Me.txtROOM_NO.Text = ""
                Me.txtROOM_NO.Enabled = False
                Me.lblROOM_ID.Text = ""
                Me.txtROOM_NO.Focus()
            Else
                Me.txtROOM_NO.Text = dtRoom.Rows(0).Item("ROOM_NO")
            End If
        End If

        ' With a KY_SEQ the contract row is matched exactly. The ElseIf branch handles a missing
        ' KY_SEQ by taking the latest sequence of that contract. Both also require the contract to
        ' belong to the given property and room.
        If Not String.IsNullOrWhiteSpace(_keiyakuID) And Not String.IsNullOrWhiteSpace(_kySeq) And
           Not String.IsNullOrWhiteSpace(_roomID) And Not String.IsNullOrWhiteSpace(_bukkenID) Then
            Dim strKeiyakuSql As New StringBuilder

            strKeiyakuSql.Append("SELECT KEIYAKU_ID, KY_SEQ ")
            strKeiyakuSql.Append(" FROM T_KEIYAKU")
            strKeiyakuSql.Append(" WHERE KEIYAKU_ID = @KEIYAKU_ID ")
            strKeiyakuSql.Append(" AND KY_SEQ = @KY_SEQ ")
            strKeiyakuSql.Append(" AND BUKKEN_ID = @BUKKEN_ID ")
            strKeiyakuSql.Append(" AND ROOM_ID = @ROOM_ID ")
            strKeiyakuSql.Append(" AND DFG = " & 0)

            Dim paramPay As DataTable = CreateParamDataTable()
            AddParamDataTable(paramPay, "@KEIYAKU_ID", SqlDbType.Int, _keiyakuID)
            AddParamDataTable(paramPay, "@KY_SEQ", SqlDbType.SmallInt, _kySeq)
            AddParamDataTable(paramPay, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            AddParamDataTable(paramPay, "@ROOM_ID", SqlDbType.Int, _roomID)
            Dim dtKeiyaku As DataTable = GetDataTable(strKeiyakuSql.ToString, paramPay)
            oLog.Info(mdlCommandTextWithParameters)

            If dtKeiyaku.Rows.Count = 0 Then
                Call cMsg.DispMsg("E0100", _strDefaultFormText, Me.txtROOM_NO.Text, "契約情報")
                Me.txtBUKKEN_NO.Text = ""
                Me.lblBUKKEN_ID.Text = ""
                Me.lblBUKKEN_MEI.Text = ""
                Me.txtROOM_NO.Enabled = False
                Me.btnLst.Enabled = False
                Me.lstROOM_NO.Enabled = False
                Me.txtROOM_NO.Text = ""
                Me.lblROOM_ID.Text = ""
                Me.txtKEIYAKU_ID.Focus()
            Else
                txtKEIYAKU_ID.Text = dtKeiyaku.Rows(0).Item("KEIYAKU_ID")
                txtKY_SEQ.Text = dtKeiyaku.Rows(0).Item("KY_SEQ")
            End If

        ElseIf Not String.IsNullOrWhiteSpace(_keiyakuID) And String.IsNullOrWhiteSpace(_kySeq) And
           Not String.IsNullOrWhiteSpace(_roomID) And Not String.IsNullOrWhiteSpace(_bukkenID) Then
            Dim strKeiyakuSql As New StringBuilder

            strKeiyakuSql.Append("SELECT KEIYAKU_ID, KY_SEQ ")
            ' The derived table keeps only rows for which no row of the same KEIYAKU_ID has a
            ' larger KY_SEQ. Example: a contract with KY_SEQ 1, 2 and 3 leaves only the row with
            ' 3, and the outer WHERE then checks property, room and DFG on that row.
            strKeiyakuSql.Append(" FROM (SELECT * " & _
                                 "FROM T_KEIYAKU " & _
                                 "WHERE NOT EXISTS  (" & _
                                 "SELECT 1 FROM T_KEIYAKU AS SUB " & _
                                 "WHERE T_KEIYAKU.KEIYAKU_ID = SUB.KEIYAKU_ID " & _
                                 "AND T_KEIYAKU.KY_SEQ < SUB.KY_SEQ)) a")
            strKeiyakuSql.Append(" WHERE KEIYAKU_ID = @KEIYAKU_ID ")
            strKeiyakuSql.Append(" AND BUKKEN_ID = @BUKKEN_ID ")
            strKeiyakuSql.Append(" AND ROOM_ID = @ROOM_ID ")
            strKeiyakuSql.Append(" AND DFG = " & 0)

            Dim paramPay As DataTable = CreateParamDataTable()
            AddParamDataTable(paramPay, "@KEIYAKU_ID", SqlDbType.Int, _keiyakuID)
            AddParamDataTable(paramPay, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            AddParamDataTable(paramPay, "@ROOM_ID", SqlDbType.Int, _roomID)
            Dim dtKeiyaku As DataTable = GetDataTable(strKeiyakuSql.ToString, paramPay)
            oLog.Info(mdlCommandTextWithParameters)

            ' Same handling as the exact-sequence branch. On failure the property and room fields
            ' are cleared and focus moves to the contract ID.
            If dtKeiyaku.Rows.Count = 0 Then
                Call cMsg.DispMsg("E0100", _strDefaultFormText, Me.txtROOM_NO.Text, "契約情報")
                Me.txtBUKKEN_NO.Text = ""
                Me.lblBUKKEN_ID.Text = ""
                Me.lblBUKKEN_MEI.Text = ""
                Me.txtROOM_NO.Enabled = False
                Me.btnLst.Enabled = False
                Me.lstROOM_NO.Enabled = False
                Me.txtROOM_NO.Text = ""
                Me.lblROOM_ID.Text = ""
                Me.txtKEIYAKU_ID.Focus()
            Else
                txtKEIYAKU_ID.Text = dtKeiyaku.Rows(0).Item("KEIYAKU_ID")
                txtKY_SEQ.Text = dtKeiyaku.Rows(0).Item("KY_SEQ")
            End If

        End If
        ' These are assigned after all the lookups. As a result, lblROOM_ID shows the passed room
        ' ID even when the room lookup above cleared it, and txtREPAY_GAKU starts with the whole
        ' surplus amount.
        lblSURPLUS_ID.Text = _SURPLUS_ID
        lblSURPLUS_GAKU.Text = _surplusGaku
        lblROOM_ID.Text = _roomID
        txtREPAY_GAKU.Text = _surplusGaku


    End Sub

    '---------------------------------------------------------------
    '　  Sub       : SetUpd()
    '　  Arguments : なし
    '　  Overview  : 処理モードが更新の場合の初期表示処理
    '--------------------------------------------------------------
    Private Function SetUpd() As Boolean
        ' Init clears the fields, GetRepay loads and shows the saved row, and _flgDirty is then
        ' reset because filling the controls raised the change handlers. If the load fails, the
        ' function returns before SetEnabled, so the fields stay as Init left them.
        Try
            Me.Text = "返金登録(更新)"
            _strDefaultFormText = "返金登録(更新)"

            Call Init()

            If GetRepay() = True Then
                _flgDirty = False
            Else
                Return False
            End If
            _beforeBukkenNo = Me.txtBUKKEN_NO.Text

            Call SetEnabled()

            ' DispRepay does not fill the surplus amount and Init has cleared it, so it is
            ' restored from the constructor value.
            lblSURPLUS_GAKU.Text = _surplusGaku

            Me.txtREPAY_YOTEI_DATE.Focus()

            Return True
        Catch ex As Exception
            Call MessageBox.Show(ex.Message)
            Call LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return False
        End Try
    End Function

    '---------------------------------------------------------------
    '　  Sub       : SetDel()
    '　  Arguments : なし
    '　  Overview  : 処理モードが削除の場合の初期表示処理
    '--------------------------------------------------------------
    Private Function SetDel() As Boolean
        ' Every control is disabled except those whose names contain "btnExc" or "btnEnd", and
        ' this happens even when GetRepay failed. A btnExc that SosaKengen already disabled stays
        ' disabled.
        Try
            Me.Text = "返金登録(削除)"
            _strDefaultFormText = "返金登録(削除)"
            Dim bGetDataFlg As Boolean

            Call Init()

            bGetDataFlg = GetRepay()

            'コントロール使用不可
            Dim cmn As Common = New Common
            For Each ctlMain As Control In cmn.GetAllControls(Me)
                If Not ctlMain.Name.Contains("btnExc") AndAlso Not ctlMain.Name.Contains("btnEnd") Then
                    ctlMain.Enabled = False
                End If
            Next
            If bGetDataFlg = False Then
                Return False
            Else
                btnExc.Focus()
                Return True
            End If
        Catch ex As Exception
            Call MessageBox.Show(ex.Message)
            Call LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Requires the combos to have items already, because SelectedIndex 0 is assigned. Controls are
    ''' reset by name: names containing "lbl" or "txt" lose their Text, and names containing "cmb"
    ''' go to their first item. The refund type group, contract, payee, property and room controls
    ''' are then disabled, and callers enable only what their mode needs.
    ''' </summary>
    Private Sub Init()
        '各テキストを初期化
        Dim cmn As Common = New Common
        For Each ctlMain As Control In cmn.GetAllControls(Me)
            If ctlMain.Name.Contains("lbl") Or ctlMain.Name.Contains("txt") Then
                ctlMain.Text = Nothing
            ElseIf ctlMain.Name.Contains("cmb") Then
                CType(ctlMain, ComboBox).SelectedIndex = 0
                ctlMain.Controls.Clear()
            End If
        Next
        grpREPAY_KBN.Enabled = False
        txtKEIYAKU_ID.Enabled = False
        btnKeiyaku.Enabled = False
        txtREPAYSAKI_ID.Enabled = False
        btnRepaysaki.Enabled = False
        txtBUKKEN_NO.Enabled = False
        btnBukken.Enabled = False
        txtROOM_NO.Enabled = False
        btnLst.Enabled = False
        lstROOM_NO.Enabled = False
    End Sub

    '--------------------------------------------------------------------------------------------
    '　　Funciton : Boolean = GetRepay()
    '　　Return　 : True/False
    '  　Arguments : なし
    '　　Overview　: DBテーブルから該当データを取得し、画面に表示する
    '--------------------------------------------------------------------------------------------
    Private Function GetRepay() As Boolean
        ' Builds the SELECT from _repayKBN. Only 100, 200 and 310 add the payee-name column and
        ' its join. DispRepay reads REPAYSAKI_MEI, so with any other value it fails and this
        ' function shows E0028 and returns False.
        Dim cMsg As New CommonMsg
        Dim oLog As log4net.ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try
            Dim cFormat As New CommonFormat
            Dim sbSelectRepay As New StringBuilder

            sbSelectRepay.Append("SELECT a.*, ")
            If _repayKBN = 100 Then
                sbSelectRepay.Append("b.KYS_MEI AS REPAYSAKI_MEI, ")
            ElseIf _repayKBN = 200 Then
                sbSelectRepay.Append("b.OWNER_MEI AS REPAYSAKI_MEI, ")
            ElseIf _repayKBN = 310 Then
                sbSelectRepay.Append("b.KANREN_GYS_MEI AS REPAYSAKI_MEI, ")
            End If

            sbSelectRepay.Append("c.BUKKEN_NO, c.BUKKEN_MEI, d.ROOM_NO ")
            sbSelectRepay.Append("FROM T_REPAY a ")
            If _repayKBN = 100 Then
                sbSelectRepay.Append("LEFT JOIN M_KYS b ON a.REPAYSAKI_ID = b.KYS_ID ")
            ElseIf _repayKBN = 200 Then
                sbSelectRepay.Append("LEFT JOIN M_OWNER b ON a.REPAYSAKI_ID = b.OWNER_ID ")
            ElseIf _repayKBN = 310 Then
                sbSelectRepay.Append("LEFT JOIN M_KANREN_GYS b ON a.REPAYSAKI_ID = b.KANREN_GYS_ID ")
            End If
            sbSelectRepay.Append("LEFT JOIN T_BUKKEN c ON a.BUKKEN_ID = c.BUKKEN_ID ")
            ' LEFT JOINs keep the refund row even when the property, room or payee master row is
            ' missing. The missing columns come back null, and DispRepay shows them as empty
            ' through ToString.
            sbSelectRepay.Append("LEFT JOIN T_ROOM d ON a.ROOM_ID = d.ROOM_ID AND a.BUKKEN_ID = d.BUKKEN_ID ")

            sbSelectRepay.Append("WHERE a.REPAY_ID = @REPAY_ID ")
            ' Only rows not marked deleted are found, so a refund deleted through DeleteSQL gives
            ' E0022 here.
            sbSelectRepay.Append("  AND a.DFG = " & 0)

            Dim paramRepay As DataTable = CreateParamDataTable()
            AddParamDataTable(paramRepay, "@REPAY_ID", SqlDbType.Int, _REPAY_ID)
            Dim dtRepay As DataTable = GetDataTable(sbSelectRepay.ToString, paramRepay)
            oLog.Info(mdlCommandTextWithParameters)

            If dtRepay.Rows.Count = 0 Then
                Call cMsg.DispMsg("E0022", _strDefaultFormText, "返金情報")
                Return False
            End If
            If Not DispRepay(dtRepay.Rows(0)) Then
                Call cMsg.DispMsg("E0028", _strDefaultFormText, "返金情報の表示")
                Return False
            End If
            ' The snapshot is taken only after the row has been shown successfully. LockRepay
            ' compares it with the database at save time.
            _beforeUpdateTime = cFormat.CNGStringDateTime(dtRepay.Rows(0).Item("UPDATETIME"))

            _payGaku = IIf(String.IsNullOrWhiteSpace(dtRepay.Rows(0).Item("REPAY_GAKU").ToString), 0D, dtRepay.Rows(0).Item("REPAY_GAKU"))

            ' Any SOUSAI_FLG value other than the text "1", including null, gives False.
            _beforeSousaiFlg = IIf(String.IsNullOrWhiteSpace(dtRepay.Rows(0).Item("SOUSAI_FLG").ToString), False, IIf(dtRepay.Rows(0).Item("SOUSAI_FLG").ToString.Equals("1"), True, False))

            Return True
        Catch ex As Exception
            Call cMsg.DispMsg("E0028", _strDefaultFormText,
                                "返金情報の取得")
            Call oLog.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    '--------------------------------------------------------------------------------------------
    '　　Funciton : Boolean = DispRepay(ByVal dr As DataRow)
    '　　Return　 : True/False
    '　　Arguments : DR
    '　　Overview　: 取得した返金情報を画面へ設定
    '--------------------------------------------------------------------------------------------
    Private Function DispRepay(ByVal dr As DataRow) As Boolean
        ' Setting a radio button here raises its CheckedChanged handler, but those handlers act
        ' only in insert mode, which never reaches this function, so they do not clear the fields
        ' loaded here. Any REPAY_KBN other than 100 or 200 selects the vendor button. A null value
        ' makes Integer.Parse throw, and the function returns False.
        Try
            '取得した返金情報を画面へ設定

            If Integer.Parse(dr.Item("REPAY_KBN").ToString).Equals(100) Then '='100'
                Me.optKys.Checked = True
            ElseIf Integer.Parse(dr.Item("REPAY_KBN").ToString).Equals(200) Then  '='200'
                Me.optYanushi.Checked = True
            Else    '=310
                Me.optGyosha.Checked = True
            End If

            Me.txtREPAY_ID.Text = dr.Item("REPAY_ID").ToString
            Me.txtREPAY_YOTEI_DATE.Text = dr.Item("REPAY_YOTEI_DATE").ToString
            Me.txtKEIYAKU_ID.Text = dr.Item("KEIYAKU_ID").ToString

            _id = Me.txtKEIYAKU_ID.Text

            Me.txtKY_SEQ.Text = dr.Item("KY_SEQ").ToString
            Me.txtBUKKEN_NO.Text = dr.Item("BUKKEN_NO").ToString
            Me.lblBUKKEN_MEI.Text = dr.Item("BUKKEN_MEI").ToString
            Me.lblBUKKEN_ID.Text = dr.Item("BUKKEN_ID").ToString
            Me.txtROOM_NO.Text = dr.Item("ROOM_NO").ToString
            Me.lblROOM_ID.Text = dr.Item("ROOM_ID").ToString

            Me.txtREPAYSAKI_ID.Text = dr.Item("REPAYSAKI_ID").ToString
            Me.lblREPAYSAKI_MEI.Text = dr.Item("REPAYSAKI_MEI").ToString

            Me.cmbREPAY_ITEM.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr.Item("REPAY_ITEM").ToString), "", dr.Item("REPAY_ITEM").ToString)

            ' "#,0" adds thousands separators and drops decimals. Example: 1234567 is shown as
            ' "1,234,567".
            Me.txtREPAY_GAKU.Text = Format(dr.Item("REPAY_GAKU"), "#,0")
            Me.cmbTAX_KBN.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr.Item("TAX_KBN").ToString), "", dr.Item("TAX_KBN"))
            Me.cmbTAX_RATE.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr.Item("TAX_RATE").ToString), "", dr.Item("TAX_RATE"))
            ' A null tax amount leaves the box empty instead of passing DBNull to Format.
            If IsDBNull(dr.Item("TAX_GAKU")) Then
                Me.txtTAX_GAKU.Text = ""
            Else
                Me.txtTAX_GAKU.Text = Format(dr.Item("TAX_GAKU"), "#,0")
            End If
            Me.txtBIKO.Text = dr.Item("BIKO").ToString
            Me.lblSURPLUS_ID.Text = dr.Item("SURPLUS_ID").ToString

            Return True
        Catch ex As Exception

            Call LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return False

        End Try
    End Function

    '-------------------------------------------------------------------------------
    '　Sub     : SetEnabled
    '　Overview: 使用不可項目の設定
    '-------------------------------------------------------------------------------
    Private Sub SetEnabled()
        ' Works on combo indexes and only ever disables. The tax rate stays enabled only at index
        ' 2, and the tax amount is disabled at index 0 or 1. Re-enabling after the user changes
        ' the tax class is done by ctlEnabledTaxRate and ctlEnabledTaxGaku.
        If Not cmbTAX_KBN.SelectedIndex = 2 Then
            cmbTAX_RATE.Enabled = False
        End If

        If cmbTAX_KBN.SelectedIndex = 1 Or
           cmbTAX_KBN.SelectedIndex = 0 Then
            txtTAX_GAKU.Enabled = False
        End If
        '契約ID入力されている場合
        If Not String.IsNullOrWhiteSpace(txtKEIYAKU_ID.Text) Then
            txtBUKKEN_NO.Enabled = False
            btnBukken.Enabled = False

            grpREPAY_KBN.Enabled = False
            txtREPAYSAKI_ID.Enabled = False
            btnRepaysaki.Enabled = False
        Else
            txtKEIYAKU_ID.Enabled = True
            btnKeiyaku.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Lists the live rooms of the property in lblBUKKEN_ID and shows them under the room text box.
    ''' When there are no rooms, nothing is shown.
    ''' </summary>
    Private Sub btnLst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLst.Click
        Dim strSQL As New System.Text.StringBuilder
        Dim oLog As log4net.ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        strSQL.Clear()
        strSQL.Append("SELECT ROOM_NO ")
        strSQL.Append("FROM T_ROOM ")
        strSQL.Append("WHERE BUKKEN_ID = @BUKKEN_ID ")
        strSQL.Append("AND DFG = " & 0)
        Dim paramRoom As DataTable = CreateParamDataTable()
        AddParamDataTable(paramRoom, "@BUKKEN_ID", SqlDbType.Int, lblBUKKEN_ID.Text)
        Dim dtRoom As DataTable = GetDataTable(strSQL.ToString, paramRoom)
        oLog.Info(mdlCommandTextWithParameters)
        If dtRoom.Rows.Count > 0 Then
            ' The height allows 17 pixels per row plus two spare rows, up to 200. Example: 5 rooms
            ' give (5 + 2) × 17 = 119, while 10 rooms give 204, which is capped at 200.
            If (dtRoom.Rows.Count + 2) * 17 < 200 Then
                lstROOM_NO.Height = (dtRoom.Rows.Count + 2) * 17
            Else
                lstROOM_NO.Height = 200
            End If
            lstROOM_NO.Visible = True
            lstROOM_NO.Enabled = True
            lstROOM_NO.DataSource = dtRoom
            lstROOM_NO.DisplayMember = "ROOM_NO"
            lstROOM_NO.Focus()
        End If
    End Sub
    '-------------------------------------------------------------------------------
    '　Sub     : txtKEIYAKU_ID_Validating
    '　Overview: 契約ＩＤ入力値判定処理
    '-------------------------------------------------------------------------------
    Private Sub txtKEIYAKU_ID_Validating(sender As Object, e As CancelEventArgs) Handles txtKEIYAKU_ID.Validating
        ' Blank input passes. "0" also fails, because GetKeiyakuID returns an empty table for 0
        ' without querying. Setting Cancel keeps focus in the box until a known contract is
        ' entered.
        Dim cCtlCmn As New CommonControl
        Dim cMsg As New CommonMsg

        If Not String.IsNullOrWhiteSpace(txtKEIYAKU_ID.Text) Then
            If GetKeiyakuID(txtKEIYAKU_ID.Text).Rows.Count = 0 Then
                Call cMsg.DispMsg("E0100", _strDefaultFormText, txtKEIYAKU_ID.Text, "契約情報")
                e.Cancel = True
                txtKEIYAKU_ID.SelectAll()
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs only after Validating has accepted the value, so Rows(0) exists whenever the text is
    ''' non-blank. The query is run a second time to fill the fields. Clearing the contract reopens
    ''' manual entry of property, payee and refund type and empties everything that came from the
    ''' contract.
    ''' </summary>
    Private Sub txtKEIYAKU_ID_Validated(sender As Object, e As EventArgs) Handles txtKEIYAKU_ID.Validated
        If Not String.IsNullOrWhiteSpace(txtKEIYAKU_ID.Text) Then
            Dim dt As DataTable = GetKeiyakuID(txtKEIYAKU_ID.Text)
            txtKY_SEQ.Text = dt.Rows(0).Item("KY_SEQ")      '契約SEQ

            lblBUKKEN_ID.Text = dt.Rows(0).Item("BUKKEN_ID")    '物件ID
            lblROOM_ID.Text = dt.Rows(0).Item("ROOM_ID")        '部屋ID

            txtBUKKEN_NO.Text = dt.Rows(0).Item("BUKKEN_NO")     '物件番号
            lblBUKKEN_MEI.Text = dt.Rows(0).Item("BUKKEN_MEI")     '物件名

            txtROOM_NO.Text = dt.Rows(0).Item("ROOM_NO")

            ' The payee is filled only for the owner and contractor types. With the vendor type
            ' selected, the payee already entered is kept.
            If optYanushi.Checked = True Then
                txtREPAYSAKI_ID.Text = dt.Rows(0).Item("OWNER_ID")     '返金先ID
                lblREPAYSAKI_MEI.Text = dt.Rows(0).Item("OWNER_MEI").ToString     '返金先名
            End If
            If optKys.Checked = True Then
                txtREPAYSAKI_ID.Text = dt.Rows(0).Item("KYS_ID")     '返金先ID
                lblREPAYSAKI_MEI.Text = dt.Rows(0).Item("KYS_MEI")     '返金先名
            End If

            _beforeBukkenNo = Me.txtBUKKEN_NO.Text
            Me.txtROOM_NO.Enabled = True
            Me.btnLst.Enabled = True
            Me.lstROOM_NO.Enabled = True
        Else
            Me.txtBUKKEN_NO.Enabled = True
            Me.btnBukken.Enabled = True

            Me.grpREPAY_KBN.Enabled = True
            Me.txtREPAYSAKI_ID.Enabled = True
            Me.btnRepaysaki.Enabled = True
            Me.txtROOM_NO.Enabled = False
            Me.btnLst.Enabled = False
            Me.lstROOM_NO.Enabled = False
            _beforeBukkenNo = ""
            Me.txtKY_SEQ.Text = ""
            Me.txtBUKKEN_NO.Text = ""
            Me.lblBUKKEN_MEI.Text = ""
            Me.lblBUKKEN_ID.Text = ""
            Me.txtROOM_NO.Text = ""
            Me.lblROOM_ID.Text = ""
            Me.txtREPAYSAKI_ID.Text = ""
            Me.lblREPAYSAKI_MEI.Text = ""
        End If
        _id = txtKEIYAKU_ID.Text


    End Sub
    '---------------------------------------------------------------
    '　 Function  : DataTable = GetKeiyakuID(id As Integer)
    '　 Arguments : 契約ID　
    '　 Overview  : 入力された契約ID、枝番の情報を取得する
    '---------------------------------------------------------------
    Private Function GetKeiyakuID(ByVal intKeiyakuID As Integer) As DataTable
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim dt As New DataTable
        Dim strSQL As New System.Text.StringBuilder
        If intKeiyakuID = 0 Then
            Return dt
        End If
        Try
            strSQL.Append("SELECT a.KEIYAKU_ID,MAX(a.KY_SEQ) AS KY_SEQ, a.BUKKEN_ID, a.ROOM_ID, ")
            strSQL.Append("b.BUKKEN_NO AS BUKKEN_NO, b.BUKKEN_MEI AS BUKKEN_MEI, ")
            strSQL.Append("c.ROOM_NO AS ROOM_NO, c.OWNER_ID AS OWNER_ID, ")
            strSQL.Append("d.OWNER_MEI AS OWNER_MEI, ")
            strSQL.Append("e.KYS_ID AS KYS_ID, ")
            strSQL.Append("e.KYS_MEI AS KYS_MEI ")
            strSQL.Append("FROM T_KEIYAKU a ")
            strSQL.Append("JOIN T_BUKKEN b ON a.BUKKEN_ID = b.BUKKEN_ID ")
            strSQL.Append("JOIN T_ROOM c ON a.BUKKEN_ID = c.BUKKEN_ID AND a.ROOM_ID = c.ROOM_ID ")
            strSQL.Append("LEFT JOIN M_OWNER d ON c.OWNER_ID = d.OWNER_ID ")
            strSQL.Append("LEFT JOIN M_KYS e ON a.KYS_ID = e.KYS_ID ")
            strSQL.Append("WHERE a.KEIYAKU_ID = @KEIYAKU_ID ")

            strSQL.Append("GROUP BY a.KEIYAKU_ID")
            strSQL.Append("        ,a.BUKKEN_ID")
            strSQL.Append("        ,a.ROOM_ID")
            strSQL.Append("        ,b.BUKKEN_NO")
            strSQL.Append("        ,b.BUKKEN_MEI")
            strSQL.Append("        ,c.ROOM_NO")
            strSQL.Append("        ,c.OWNER_ID")
            strSQL.Append("        ,d.OWNER_MEI")
            strSQL.Append("        ,e.KYS_ID")
            strSQL.Append("        ,e.KYS_MEI")

            Dim paramPay As DataTable = CreateParamDataTable()
            AddParamDataTable(paramPay, "@KEIYAKU_ID", SqlDbType.Int, intKeiyakuID)
            dt = GetDataTable(strSQL.ToString, paramPay)
            log.Info(mdlCommandTextWithParameters)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' 親画面から引渡されたオブジェクトを格納する
    ''' </summary>
    ''' <param name="sKeiyakuList"></param>
    ''' <remarks></remarks>
    Public Sub txtKEIYAKU_ID_Edit(sKeiyakuList As Object)
        txtKEIYAKU_ID.Text = sKeiyakuList.KeiyakuID        '契約ID
        txtKY_SEQ.Text = sKeiyakuList.KYSEQ                '契約SEQ

        txtBUKKEN_NO.Text = sKeiyakuList.BukkenNO          '物件番号
        lblBUKKEN_MEI.Text = sKeiyakuList.BukkenMei        '物件名
        lblBUKKEN_ID.Text = sKeiyakuList.BukkenID          '物件ID
        lblROOM_ID.Text = sKeiyakuList.RoomID          '部屋ID
        txtROOM_NO.Text = sKeiyakuList.RoomNO


        If optYanushi.Checked Then
            txtREPAYSAKI_ID.Text = sKeiyakuList.OwnerID                '返金先ID
            lblREPAYSAKI_MEI.Text = sKeiyakuList.OwnerMei              '返金先名
        Else
            txtREPAYSAKI_ID.Text = sKeiyakuList.KYSID                '返金先ID
            lblREPAYSAKI_MEI.Text = sKeiyakuList.KYSMei              '返金先名
        End If


        _beforeBukkenNo = Me.txtBUKKEN_NO.Text
        Me.txtROOM_NO.Enabled = True
        Me.btnLst.Enabled = True
        Me.lstROOM_NO.Enabled = True
    End Sub
    '-------------------------------------------------------------------------------
    '　Sub     : txtBUKKEN_NO_Validating
    '　Overview: 物件番号入力値判定処理
    '-------------------------------------------------------------------------------
    Private Sub txtBUKKEN_NO_Validating(sender As Object, e As CancelEventArgs) Handles txtBUKKEN_NO.Validating
        Dim cCmnCntrl As New CommonControl
        Dim cMsg As New CommonMsg
        If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
            If String.IsNullOrWhiteSpace(cCmnCntrl.GetBukkenNo(txtBUKKEN_NO.Text)) Then
                Call cMsg.DispMsg("E0100", _strDefaultFormText, txtBUKKEN_NO.Text, "物件情報")
                e.Cancel = True
                txtBUKKEN_NO.SelectAll()
                Exit Sub
            End If
        End If
    End Sub

    '-------------------------------------------------------------------------------
    '　Sub     : txtROOM_NO_Validating
    '　Overview: 部屋番号入力値判定処理
    '-------------------------------------------------------------------------------
    Private Sub txtROOM_NO_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtROOM_NO.Validating
        Dim cCmnCntrl As New CommonControl
        Dim cMsg As New CommonMsg
        Dim strRoomNo As String = ""
        If Not String.IsNullOrWhiteSpace(txtROOM_NO.Text) Then
            strRoomNo = cCmnCntrl.GetRoomNo(txtROOM_NO.Text, lblBUKKEN_ID.Text)
            If String.IsNullOrWhiteSpace(strRoomNo) Then
                Call cMsg.DispMsg("E0100", _strDefaultFormText, txtROOM_NO.Text, "部屋情報")
                e.Cancel = True
                txtROOM_NO.SelectAll()
            End If
        End If
        lblROOM_ID.Text = strRoomNo
    End Sub
    ''' <summary>
    ''' Copies the chosen room and moves focus back to the text box, so the room's Validating check
    ''' runs when the user leaves it.
    ''' </summary>
    Private Sub lstROOM_NO_Click(sender As Object, e As EventArgs) Handles lstROOM_NO.Click
        txtROOM_NO.Text = lstROOM_NO.Text
        txtROOM_NO.Focus()
        lstROOM_NO.Visible = False
    End Sub

    ''' <summary>
    ''' Any key press, typed characters included, takes the current list item and hides the list.
    ''' </summary>
    Private Sub lstROOM_NO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lstROOM_NO.KeyPress
        txtROOM_NO.Text = lstROOM_NO.Text
        lstROOM_NO.Visible = False
    End Sub

    Private Sub lstROOM_NO_Leave(sender As Object, e As EventArgs) Handles lstROOM_NO.Leave
        lstROOM_NO.Visible = False
    End Sub
    '-------------------------------------------------------------------------------
    '　Sub     : optKYS_CheckedChanged
    '　Overview: 返金区分によるボタンイベント
    '-------------------------------------------------------------------------------
    Private Sub optKys_CheckedChanged(sender As Object, e As EventArgs) Handles optKys.CheckedChanged
        ' Acts only in insert mode. Both the button being unchecked and the one being checked
        ' raise CheckedChanged, so PAY_KBN_Changed runs twice per switch, while _repayKBN is set
        ' only by the handler of the newly checked button.
        If intMode = 1 Then
            Call PAY_KBN_Changed()
            If optKys.Checked = True Then   '契約者が選択された場合
                _repayKBN = 100
            End If
        End If

    End Sub

    Private Sub optYanushi_CheckedChanged(sender As Object, e As EventArgs) Handles optYanushi.CheckedChanged
        If intMode = 1 Then
            Call PAY_KBN_Changed()
            If optYanushi.Checked = True Then   '家主が選択された場合
                _repayKBN = 200
            End If
        End If
    End Sub

    Private Sub optGyosha_CheckedChanged(sender As Object, e As EventArgs) Handles optGyosha.CheckedChanged
        If intMode = 1 Then
            Call PAY_KBN_Changed()
            If optGyosha.Checked = True Then   '関連業者が選択された場合
                _repayKBN = 310
            End If
        End If
    End Sub

    ''' <summary>
    ''' The payee and contract fields are cleared because they belong to the previous type.
    ''' Contractor and owner can take a contract and vendor cannot. The contractor branch leaves the
    ''' room controls as they were, while owner and vendor open room entry directly.
    ''' </summary>
    Private Sub PAY_KBN_Changed()
        txtREPAYSAKI_ID.Text = ""
        lblREPAYSAKI_MEI.Text = ""
        txtKEIYAKU_ID.Text = ""
        txtKY_SEQ.Text = ""

        If optKys.Checked Then   '契約者が選択された場合
            txtKEIYAKU_ID.Enabled = True
            btnKeiyaku.Enabled = True
        ElseIf optYanushi.Checked Then  '家主が選択された場合
            txtKEIYAKU_ID.Enabled = True
            btnKeiyaku.Enabled = True
            txtROOM_NO.Enabled = True
            btnLst.Enabled = True
            lstROOM_NO.Enabled = True
        ElseIf optGyosha.Checked Then  '関連業者
            txtKEIYAKU_ID.Enabled = False
            btnKeiyaku.Enabled = False
            txtROOM_NO.Enabled = True
            btnLst.Enabled = True
            lstROOM_NO.Enabled = True
        End If
    End Sub
    '-------------------------------------------------------------------------------
    '　Sub     : txtREPAYSAKI_ID_Validating
    '　Overview: 返金先ＩＤ入力値判定処理
    '-------------------------------------------------------------------------------
    Private Sub txtREPAYSAKI_ID_Validating(sender As Object, e As CancelEventArgs) Handles txtREPAYSAKI_ID.Validating

        Dim cMsg As New CommonMsg

        If Not String.IsNullOrWhiteSpace(txtREPAYSAKI_ID.Text) Then
            If getID(e) = False Then

                Select Case _repayKBN
                    Case 100     'NYUKIN_KBN='100'
                        Call cMsg.DispMsg("E0100", _strDefaultFormText, txtREPAYSAKI_ID.Text, "契約者マスタ")
                        e.Cancel = True
                    Case 200     'NYUKIN_KBN='200'
                        Call cMsg.DispMsg("E0100", _strDefaultFormText, txtREPAYSAKI_ID.Text, "家主マスタ")
                        e.Cancel = True
                    Case 310 '関連業者
                        Call cMsg.DispMsg("E0100", _strDefaultFormText, txtREPAYSAKI_ID.Text, "関連業者マスタ")
                        e.Cancel = True
                End Select

                txtREPAYSAKI_ID.SelectAll()
                Exit Sub
            End If
        Else
            lblREPAYSAKI_MEI.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Looks up the name in the master chosen by _repayKBN and writes it, or an empty string, to
    ''' lblREPAYSAKI_MEI. The result stays False when _repayKBN is none of the three values.
    ''' </summary>
    Private Function getID(e As CancelEventArgs) As Boolean
        Dim cCtlCmn As New CommonControl
        Dim retBln As Boolean

        If _repayKBN = 100 Then '契約者
            Dim strKeiyakusyaName As String = cCtlCmn.GetKYSMei(txtREPAYSAKI_ID.Text, 0)
            If String.IsNullOrWhiteSpace(strKeiyakusyaName) Then
                lblREPAYSAKI_MEI.Text = ""
                retBln = False
            Else
                lblREPAYSAKI_MEI.Text = strKeiyakusyaName
                retBln = True
            End If
        ElseIf _repayKBN = 200 Then '家主
            Dim strOwnerName As String = cCtlCmn.GetOwnerMei(txtREPAYSAKI_ID.Text, 0)
            If String.IsNullOrWhiteSpace(strOwnerName) Then
                lblREPAYSAKI_MEI.Text = ""
                retBln = False
            Else
                lblREPAYSAKI_MEI.Text = strOwnerName
                retBln = True
            End If
        ElseIf _repayKBN = 310 Then '関連業者
            Dim strGyoshaName As String = cCtlCmn.GetGYSMei(txtREPAYSAKI_ID.Text, 0)
            If String.IsNullOrWhiteSpace(strGyoshaName) Then
                lblREPAYSAKI_MEI.Text = ""
                retBln = False
            Else
                lblREPAYSAKI_MEI.Text = strGyoshaName
                retBln = True
            End If
        End If
        Return retBln
    End Function
    '-------------------------------------------------------------------------------
    '　Sub     : CmbTAX_RATE_SelectedIndexChanged
    '　Overview: 税率選択項目の変更処理
    '-------------------------------------------------------------------------------
    Private Sub CmbTAX_RATE_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTAX_RATE.SelectedIndexChanged

        ' Tax is recalculated only after the first display, so loading a saved rate does not
        ' overwrite the saved tax amount.
        If _flgFirstDisp Then
            Call TaxGakuChanged()
        End If
    End Sub
    '-------------------------------------------------------------------------------
    '　Sub     : CmbTAX_KBN_SelectedIndexChanged
    '　Overview: 税区分選択項目の変更処理
    '-------------------------------------------------------------------------------
    Private Sub CmbTAX_KBN_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTAX_KBN.SelectedIndexChanged

        If Not _flgFirstDisp Then
            Exit Sub
        End If

        ' Enabling runs before recalculation, so TaxGakuChanged sees the tax rate already reset to
        ' its first item when the class is not 2.
        Call ctlEnabledTaxRate()
        Call ctlEnabledTaxGaku()
        Call TaxGakuChanged()

    End Sub

    '-------------------------------------------------------------------------------
    '　Sub     : ctlEnabledTaxRate
    '　Overview: 税率選択項目の有効・無効制御
    '-------------------------------------------------------------------------------
    Private Sub ctlEnabledTaxRate()
        ' Compares the selected value, not the index, with "2". Any other class resets the rate to
        ' its first item before disabling it.
        If cmbTAX_KBN.SelectedValue.ToString = CStr(2) Then   '外税
            Me.cmbTAX_RATE.Enabled = True
        Else
            cmbTAX_RATE.SelectedIndex = 0
            Me.cmbTAX_RATE.Enabled = False
        End If
    End Sub
    '-------------------------------------------------------------------------------
    '　Sub     : ctlEnabledTaxGaku
    '　Overview: 税額の有効・無効制御
    '-------------------------------------------------------------------------------
    Private Sub ctlEnabledTaxGaku()
        ' The tax amount can be typed only for classes 2 and 3; every other class locks it.
        Select Case cmbTAX_KBN.SelectedValue.ToString
            Case CStr(2), CStr(3)   '外税、内税
                txtTAX_GAKU.Enabled = True
            Case Else
                txtTAX_GAKU.Enabled = False
        End Select
    End Sub

    '-------------------------------------------------------------------------------
    '　Sub     : Sub TaxGakuChanged()
    '　Overview: 返金額または消費税選択変更時の処理
    '-------------------------------------------------------------------------------
    Private Sub TaxGakuChanged()
        ' Requires SelectedValue to be non-Nothing, because ToString is called on it. Only class 2
        ' computes the tax, and every other class clears the box, so for class 3 the amount is
        ' typed by hand afterwards.
        If Not String.IsNullOrWhiteSpace(cmbTAX_KBN.SelectedValue.ToString) Then    '消費税区分が選択されている。
            If Integer.Parse(cmbTAX_KBN.SelectedValue.ToString).Equals(2) Then   '外税
                If Not String.IsNullOrWhiteSpace(txtREPAY_GAKU.Text) AndAlso
               Not String.IsNullOrWhiteSpace(cmbTAX_RATE.SelectedValue.ToString) Then
                    ' Decimal.Parse accepts thousands separators, so "10,000" parses as 10000. The
                    ' rate value is passed to CalcTax as an Integer, and the result is shown with
                    ' separators.
                    txtTAX_GAKU.Text = Format(CalcTax(Decimal.Parse(txtREPAY_GAKU.Text), Integer.Parse(cmbTAX_RATE.SelectedValue)), "#,#0")   '消費税額を計算
                Else
                    txtTAX_GAKU.Text = ""
                End If
            Else
                txtTAX_GAKU.Text = ""
            End If
        End If
    End Sub
    '-------------------------------------------------------------------------------
    '　Sub     : btnKeiyakuSearch_Click
    '　Overview: 契約ＩＤ検索ボタンのイベント処理
    '-------------------------------------------------------------------------------
    Private Sub BtnKeiyakuSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnKeiyaku.Click
        ' The current _repayKBN is handed to the search window. This form is disabled whether or
        ' not a new window was opened.
        If Not Me.ShowKeiyaku_kensaku Then '契約検索画面が表示中で無い場合

            Dim frm As New frmKeiyaku_kensaku(Me, _repayKBN)
            frm.Owner = Me
            frm.Show()
            frm.Activate()

        End If
        Me.Enabled = False

    End Sub
    Public Property ShowKeiyaku_kensaku() As Boolean 'Get/Set
        Get
            Return Me._ShowKeiyaku_Kensaku
        End Get
        Set(ByVal myBoolVar As Boolean)
            Me._ShowKeiyaku_Kensaku = myBoolVar
        End Set
    End Property
    '-------------------------------------------------------------------------------
    '　Sub     : btnBukkenSearch_Click
    '　Overview: 物件検索ボタンのイベント処理
    '-------------------------------------------------------------------------------
    Private Sub btnBukkenSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBukken.Click
        If Not Me.ShowBukkenKensaku Then '物件検索画面が表示中で無い場合

            Dim frm As New frmBukken_kensaku(Me, -1)
            frm.Owner = Me
            frm.Show()
            frm.Activate()

        End If
        Me.Enabled = False
    End Sub
    ''' <summary>
    ''' Read by btnBukkenSearch_Click before it opens another property search window; the setter
    ''' only stores the value.
    ''' </summary>
    Public Property ShowBukkenKensaku() As Boolean 'Get/Set
        Get
            Return Me._ShowBukkenKensaku
        End Get
        Set(ByVal myBoolVar As Boolean)
            Me._ShowBukkenKensaku = myBoolVar
        End Set
    End Property


    ''' <summary>
    ''' GetBukkenNo returns a comma-separated string whose first part goes to lblBUKKEN_ID and
    ''' second part to lblBUKKEN_MEI, so the string must contain a comma. ctlRoomNo runs before the
    ''' snapshot is refreshed so that it can see the change. Example: the snapshot is "B1" and the
    ''' user enters "B2"; the room is cleared, then the snapshot becomes "B2", and validating again
    ''' without a change keeps the room.
    ''' </summary>
    Public Sub txtBUKKEN_NO_Validated(sender As Object, e As EventArgs) Handles txtBUKKEN_NO.Validated
        Dim cCmnCntrl As New CommonControl
        If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
            Dim arrWk As String() = cCmnCntrl.GetBukkenNo(txtBUKKEN_NO.Text).Split(CChar(","))
            lblBUKKEN_ID.Text = IIf(String.IsNullOrWhiteSpace(arrWk(0)), "", arrWk(0))
            lblBUKKEN_MEI.Text = IIf(String.IsNullOrWhiteSpace(arrWk(1)), "", arrWk(1))

        Else
            lblBUKKEN_ID.Text = ""
            lblBUKKEN_MEI.Text = ""
            _beforeBukkenNo = ""
        End If

        '部屋番号制御
        Call ctlRoomNo()

        If _beforeBukkenNo <> txtBUKKEN_NO.Text Then
            _beforeBukkenNo = txtBUKKEN_NO.Text
        End If
    End Sub
    ''' <summary>
    ''' 親画面から引渡されたオブジェクトを格納する
    ''' </summary>
    ''' <param name="sBukkenList"></param>
    ''' <remarks></remarks>
    Public Sub txtBUKKEN_NO_Edit(sBukkenList As Object)
        ' Public entry that fills the property fields from any object exposing BukkenNO, BukkenMei
        ' and BukkenID, read through late binding.
        txtBUKKEN_NO.Text = sBukkenList.BukkenNO          '物件番号
        lblBUKKEN_MEI.Text = sBukkenList.BukkenMei        '物件名
        lblBUKKEN_ID.Text = sBukkenList.BukkenID          '物件ID

        ' ctlRoomNo runs before the snapshot is updated, so it sees the changed number and
        ' clears the room number and room ID.
        If _beforeBukkenNo <> txtBUKKEN_NO.Text Then
            '部屋番号制御
            Call ctlRoomNo()

            _beforeBukkenNo = txtBUKKEN_NO.Text
        End If

    End Sub
    '-------------------------------------------------------------------------------
    '　Sub     : ctlRoomNo
    '　Overview: 部屋番号項目の有効・無効制御
    '-------------------------------------------------------------------------------
    Private Sub ctlRoomNo()

        ' A property number enables room entry. The room is cleared only when the number differs
        ' from the last accepted one and a room was entered.
        If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
            Me.txtROOM_NO.Enabled = True
            Me.btnLst.Enabled = True
            Me.lstROOM_NO.Enabled = True
            If _beforeBukkenNo <> txtBUKKEN_NO.Text Then
                If Not String.IsNullOrWhiteSpace(txtROOM_NO.Text) Then
                    txtROOM_NO.Text = ""
                    lblROOM_ID.Text = ""
                End If
            End If
        Else
            txtROOM_NO.Text = ""
            lblROOM_ID.Text = ""
            ' With the property cleared, room entry is locked only for the contractor type. Owner
            ' and vendor keep the room controls PAY_KBN_Changed enabled.
            If optKys.Checked = True Then
                Me.txtROOM_NO.Enabled = False
                Me.btnLst.Enabled = False
                Me.lstROOM_NO.Enabled = False
            End If
        End If
    End Sub
    '-------------------------------------------------------------------------------
    '　Sub     : btnRepaysakiSearch_Click
    '　Overview: 返金先検索ボタンのイベント処理
    '-------------------------------------------------------------------------------
    Private Sub BtnRepaysaki_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRepaysaki.Click
        '契約者が選択の場合は契約者マスタから
        If optKys.Checked Then
            ' Opens the master search for the selected refund type and disables this form only
            ' when a window was actually opened. With no type selected, nothing happens.
            If Not Me.ShowKYSKensaku Then    '契約者検索画面が表示中で無い場合
                Dim frm As New frmKYSList(Me, 0, -1, -1, False)
                frm.Owner = Me
                frm.Show()
                frm.Activate()
                Me.Enabled = False
            End If
        ElseIf optYanushi.Checked Then
            If Not Me.ShowOwnerKensaku Then    '家主検索画面が表示中で無い場合
                Dim frm As New frmYanushiList(Me, 0, -1, -1, False)
                frm.Owner = Me
                frm.Show()
                frm.Activate()
                Me.Enabled = False
            End If
        ElseIf optGyosha.Checked Then
            If Not Me.ShowGyoshaKensaku Then   '関連業者検索画面が表示中で無い場合
                Dim frm As New frmGyousha(Me, 0, -1, -1, False)
                frm.Owner = Me
                frm.Show()
                frm.Activate()
                Me.Enabled = False
            End If
        End If
    End Sub

    '-------------------------------------------------------------------------------
    '　Property   : ShowKYSKensaku() As Boolean
    '　Overview   : ShowKYSKensakuプロパティの定義
    '-------------------------------------------------------------------------------
    Public Property ShowKYSKensaku() As Boolean 'Get/Set
        Get
            Return Me._ShowKYSKensaku
        End Get
        Set(ByVal myBoolVar As Boolean)
            Me._ShowKYSKensaku = myBoolVar
        End Set
    End Property
    '-------------------------------------------------------------------------------
    '　Property   : ShowOwnerKensaku() As Boolean
    '　Overview   : ShowOwnerKensakuプロパティの定義
    '-------------------------------------------------------------------------------
    Public Property ShowOwnerKensaku() As Boolean 'Get/Set
        Get
            Return Me._ShowOwnerKensaku
        End Get
        Set(ByVal myBoolVar As Boolean)
            Me._ShowOwnerKensaku = myBoolVar
        End Set
    End Property
    '-------------------------------------------------------------------------------
    '　Property   : ShowGyoshaKensaku() As Boolean
    '　Overview   : ShowGyoshaKensakuプロパティの定義
    '-------------------------------------------------------------------------------
    Public Property ShowGyoshaKensaku() As Boolean 'Get/Set
        Get
            Return Me._ShowGyoshaKensaku
        End Get
        Set(ByVal myBoolVar As Boolean)
            Me._ShowGyoshaKensaku = myBoolVar
        End Set
    End Property

    ''' <summary>
    ''' 親画面から引渡されたオブジェクトを格納する
    ''' </summary>
    ''' <param name="KYSMst"></param>
    ''' <remarks></remarks>
    Public Sub txtREPAYSAKI_ID_Edit(KYSMst As Object)
        ' Always reads the contractor members KYSID and KYSMei from the passed object, through
        ' late binding, whatever refund type is selected.
        txtREPAYSAKI_ID.Text = KYSMst.KYSID                '返金先ID
        lblREPAYSAKI_MEI.Text = KYSMst.KYSMei              '返金先名
    End Sub

    ''' <summary>
    ''' Runs in this order: confirm by mode, check input, write the start log, run the mode's SQL,
    ''' report the result, write the end log, then refresh the parent and close on success. A
    ''' failure to write the start log aborts before any data changes.
    ''' </summary>
    Private Sub BtnExc_Click(sender As Object, e As EventArgs) Handles btnExc.Click
        Dim oLog As log4net.ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim cMsg As New CommonMsg
        '操作ログ生成
        Call CommonMdl.CreateCustomLog(_log4netLogName)

        Dim iRet As Integer
        Try
            Dim iConf As DialogResult
            Select Case intMode
                Case 1
                    iConf = cMsg.DispMsg("Q0001", _strDefaultFormText)
                Case 2
                    iConf = cMsg.DispMsg("Q0003", _strDefaultFormText)
                Case 3
                    iConf = cMsg.DispMsg("Q0002", _strDefaultFormText)
                Case Else
                    cMsg.DispMsg("E0028", _strDefaultFormText, "処理モードが不正なため実行確認メッセージの表示")
                    Exit Sub
            End Select

            ' Only an explicit No aborts; any other dialog result continues.
            If iConf = DialogResult.No Then
                Exit Sub
            End If
            '-------------------------------------------------------------------------------
            '　入力チェック
            '-------------------------------------------------------------------------------
            If SaveDataCheck() = False Then Exit Sub

            '処理開始ログ出力
            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, btnExc.Text + "処理開始")) Then
                cMsg.DispMsg("E0001", _strDefaultFormText, "操作ログ")
                Exit Sub
            End If

            ' Each of InsertSQL, UpdateSQL and DeleteSQL returns 0 after commit or 9 after a
            ' rollback or failure.
            Select Case intMode
                Case 1
                    iRet = InsertSQL()
                Case 2
                    iRet = UpdateSQL()
                Case 3
                    iRet = DeleteSQL()
            End Select
            Select Case iRet
                ' After success, insert and update re-run their setup and delete does nothing. The
                ' form is closed further down in every mode anyway.
                Case 0
                    cMsg.DispMsg("I0002", Me.Text, Me.Text)
                    Select Case intMode
                        Case 3
                        Case 1
                            SetIns()
                        Case 2
                            SetUpd()
                    End Select
                '-------------------------------------------------------------------------------
                '　異常終了の場合
                '-------------------------------------------------------------------------------
                Case 9
                    ' _resultSousaiFlg is False whenever MakeSousai did not run or did not finish,
                    ' so E0161 is shown for those failures. E0028 is shown only when the flag was
                    ' left True.
                    If _resultSousaiFlg = False Then
                        cMsg.DispMsg("E0161", _strDefaultFormText)
                    Else
                        cMsg.DispMsg("E0028", _strDefaultFormText, _strDefaultFormText)
                    End If

                    If Not FuncOperationLog(CreateOperationLog(2, _strDefaultFormText, "異常終了：" + btnExc.Text + "処理")) Then
                        cMsg.DispMsg("E0001", _strDefaultFormText, "操作ログ")
                        Exit Sub
                    End If
            End Select

            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, btnExc.Text + "処理終了")) Then
                cMsg.DispMsg("E0001", _strDefaultFormText, "操作ログ")
                Exit Sub
            End If

            ' The parent reloads its data before this form closes, so its grid includes the change
            ' just saved.
            If iRet = 0 Then
                Call _frmKazyoDetail.setData() '親の過剰金詳細情報を再取得
                If _frmKazyoDetail.dgvDetail.Rows.Count > 0 Then
                    _frmKazyoDetail.dgvDetail.Rows(0).Selected = True
                End If

                Call BtnEnd_Click(sender, e)

            End If

        Catch ex As Exception
            Call MessageBox.Show(ex.Message)
            Call oLog.Error(ex.StackTrace)
        End Try
    End Sub
    ''' <summary>
    ''' Checks run in the order of the fields on screen, and the first failure shows E0002 or a
    ''' specific message, focuses that control and returns False. Delete mode skips every check and
    ''' returns True. Exceptions show E0028 and return False.
    ''' </summary>
    Private Function SaveDataCheck() As Boolean
        Dim cMsg As New CommonMsg
        Dim cCtlcmn As New CommonControl
        Dim cCmn As New Common
        Try
            If intMode.Equals(1) Or intMode.Equals(2) Then
                If _flgDirty = False Then
                    cMsg.DispMsg("W0101", _strDefaultFormText)
                    Exit Try
                End If

                If String.IsNullOrWhiteSpace(txtREPAY_YOTEI_DATE.Text) Then
                    cMsg.DispMsg("E0002", _strDefaultFormText, "返金予定日")
                    txtREPAY_YOTEI_DATE.Focus()
                    Return False
                End If


                ' At least one refund type radio button must be checked.
                If optKys.Checked = False And optYanushi.Checked = False And optGyosha.Checked = False Then
                    cMsg.DispMsg("E0002", _strDefaultFormText, "返金区分")
                    grpREPAY_KBN.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(txtREPAYSAKI_ID.Text) Then
                    cMsg.DispMsg("E0002", _strDefaultFormText, "返金先ID")
                    txtREPAYSAKI_ID.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
                    cMsg.DispMsg("E0002", _strDefaultFormText, "物件番号")
                    txtBUKKEN_NO.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(cmbREPAY_ITEM.SelectedValue.ToString) Then
                    cMsg.DispMsg("E0002", _strDefaultFormText, "返金項目")
                    cmbREPAY_ITEM.Focus()
                    Return False

                End If

                If String.IsNullOrWhiteSpace(txtREPAY_GAKU.Text) Then
                    cMsg.DispMsg("E0002", _strDefaultFormText, "返金額")
                    txtREPAY_GAKU.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(cmbTAX_KBN.SelectedValue.ToString) Then
                    cMsg.DispMsg("E0002", _strDefaultFormText, "税区分")
                    cmbTAX_KBN.Focus()
                    Return False
                Else
                    ' For tax class 2, an empty tax rate and the rate value 1 are both rejected,
                    ' and a tax amount is required.
                    If Integer.Parse(cmbTAX_KBN.SelectedValue.ToString).Equals(2) Then   '外税
                        If String.IsNullOrWhiteSpace(cmbTAX_RATE.SelectedValue.ToString) OrElse
                            cmbTAX_RATE.SelectedValue.Equals(1) Then   '非課税
                            cMsg.DispMsg("E0002", _strDefaultFormText, "税率")
                            cmbTAX_RATE.Focus()
                            Return False
                        End If
                        If String.IsNullOrWhiteSpace(txtTAX_GAKU.Text) Then
                            cMsg.DispMsg("E0002", _strDefaultFormText, "税額")
                            txtTAX_GAKU.Focus()
                            Return False
                        End If
                    End If

                End If
                ' Class 3 also requires a typed tax amount, because TaxGakuChanged clears it
                ' instead of computing it.
                If Integer.Parse(cmbTAX_KBN.SelectedValue.ToString).Equals(3) Then   '内税
                    If String.IsNullOrWhiteSpace(txtTAX_GAKU.Text) Then
                        cMsg.DispMsg("E0002", _strDefaultFormText, "税額")
                        txtTAX_GAKU.Focus()
                        Return False
                    End If
                End If
                ' The tax must be less than the refund amount. Example: a tax of 1,200 on 12,000
                ' passes, while 12,000 on 12,000 is rejected with E0152.
                If cCmn.FncConvZeno(txtTAX_GAKU.Text) >= Decimal.Parse(txtREPAY_GAKU.Text) Then
                    cMsg.DispMsg("E0152", _strDefaultFormText)
                    txtTAX_GAKU.SelectAll()
                    txtTAX_GAKU.Focus()
                    Return False
                End If
                ' The surplus plus the amount already saved on this row must cover the new amount;
                ' the text values are converted implicitly. Example: a surplus of 30,000, a saved
                ' amount of 10,000 and a new amount of 35,000 leave 5,000, which passes. In insert
                ' mode _payGaku is 0, so 35,000 against a surplus of 30,000 fails.
                If lblSURPLUS_GAKU.Text + _payGaku - txtREPAY_GAKU.Text < 0 Then
                    cMsg.DispMsg("E0010", _strDefaultFormText, "返金額", "預り額")
                    txtREPAY_GAKU.SelectAll()
                    txtREPAY_GAKU.Focus()
                    Return False
                End If

                ' Checks only owner refunds. With a contract ID, the contract must exist for the
                ' chosen property and, if given, room. Without one, the payee must equal the owner
                ' of the room, or of the property when no room is set.
                If optYanushi.Checked = True Then
                    '契約ID入力あり
                    If Not String.IsNullOrWhiteSpace(txtKEIYAKU_ID.Text) Then
                        '契約に該当データがあればOK
                        If GetKeiyaku() = True Then

                        Else
                            '該当データ無しの場合はエラー
                            cMsg.DispMsg("E0143", _strDefaultFormText, "契約情報")
                            txtREPAYSAKI_ID.SelectAll()
                            txtREPAYSAKI_ID.Focus()
                            Return False
                        End If
                    Else
                        '契約ID入力無ければif文の中に入る
                        '物件に該当データがあればOK
                        If GetBukken() = True Then

                        Else
                            '該当データ無しの場合はエラー
                            cMsg.DispMsg("E0143", _strDefaultFormText, "物件情報")
                            txtBUKKEN_NO.SelectAll()
                            txtBUKKEN_NO.Focus()
                            Return False
                        End If
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            cMsg.DispMsg("E0028", _strDefaultFormText,
                          "入力データチェック")
            Call LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return False
        End Try
    End Function
    '----------------------------------------------------------------------------
    '　Function     : Boolean = GetKeiyaku()
    '　Overview     : 契約ＩＤ入力値判定処理
    '　Arguments    :
    '　　In         :
    '　　Out        :
    '   Return      : True-データあり False-データ無し
    '----------------------------------------------------------------------------
    Private Function GetKeiyaku() As Boolean
        Dim cMsg As New CommonMsg
        Dim oLog As log4net.ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try
            Dim cFormat As New CommonFormat
            Dim sbSelect As New StringBuilder

            sbSelect.Append("SELECT KEIYAKU_ID, BUKKEN_ID, ROOM_ID ")
            sbSelect.Append("FROM T_KEIYAKU ")
            sbSelect.Append("WHERE KEIYAKU_ID = @KEIYAKU_ID ")
            sbSelect.Append("AND BUKKEN_ID = @BUKKEN_ID ")


            If Not String.IsNullOrWhiteSpace(lblROOM_ID.Text) Then
                sbSelect.Append("AND ROOM_ID = @ROOM_ID ")
            End If

            Dim paramKeiyaku As DataTable = CreateParamDataTable()
            AddParamDataTable(paramKeiyaku, "@KEIYAKU_ID", SqlDbType.Int, txtKEIYAKU_ID.Text)
            AddParamDataTable(paramKeiyaku, "@BUKKEN_ID", SqlDbType.Int, lblBUKKEN_ID.Text)

            If Not String.IsNullOrWhiteSpace(lblROOM_ID.Text) Then
                AddParamDataTable(paramKeiyaku, "@ROOM_ID ", SqlDbType.Int, lblROOM_ID.Text)
            End If

            Dim dtkeiyaku As DataTable = GetDataTable(sbSelect.ToString, paramKeiyaku)
            oLog.Info(mdlCommandTextWithParameters)

            '存在エラーの場合
            If dtkeiyaku.Rows.Count = 0 Then
                Return False
            End If

            Return True
        Catch ex As Exception
            Call cMsg.DispMsg("E0028", _strDefaultFormText,
                            "契約情報の取得")
            Call oLog.Error(ex.StackTrace)

            Return False
        End Try
    End Function
    ''' <summary>
    ''' Adds the room join, column and condition only when lblROOM_ID is non-blank. The payee ID is
    ''' compared with the room owner in that case, and with the property owner otherwise. Example:
    ''' room owner 77 and payee "77" give True, and payee "78" gives False.
    ''' </summary>
    Private Function GetBukken() As Boolean

        Dim cMsg As New CommonMsg
        Dim oLog As log4net.ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Try
            Dim cFormat As New CommonFormat
            Dim sbSelect As New StringBuilder

            sbSelect.Append("SELECT ")
            sbSelect.Append("  T_BUKKEN.BUKKEN_ID ")
            If Not String.IsNullOrWhiteSpace(lblROOM_ID.Text) Then
                sbSelect.Append(" ,ROOM_ID ")
            End If
            sbSelect.Append(" ,T_BUKKEN.OWNER_ID AS B_OWNER_ID ")
            If Not String.IsNullOrWhiteSpace(lblROOM_ID.Text) Then
                sbSelect.Append(" ,T_ROOM.OWNER_ID AS R_OWNER_ID ")
            End If

            sbSelect.Append("FROM T_BUKKEN ")
            If Not String.IsNullOrWhiteSpace(lblROOM_ID.Text) Then
                sbSelect.Append("     LEFT JOIN T_ROOM ON T_BUKKEN.BUKKEN_ID = T_ROOM.BUKKEN_ID ")
            End If
            sbSelect.Append("WHERE T_BUKKEN.BUKKEN_ID = @BUKKEN_ID ")
            If Not String.IsNullOrWhiteSpace(lblROOM_ID.Text) Then
                sbSelect.Append("AND ROOM_ID = @ROOM_ID ")
            End If

            Dim paramData As DataTable = CreateParamDataTable()
            AddParamDataTable(paramData, "@BUKKEN_ID", SqlDbType.Int, lblBUKKEN_ID.Text)
            If Not String.IsNullOrWhiteSpace(lblROOM_ID.Text) Then
                AddParamDataTable(paramData, "@ROOM_ID ", SqlDbType.Int, lblROOM_ID.Text)
            End If

            Dim dtBukken As DataTable = GetDataTable(sbSelect.ToString, paramData)
            oLog.Info(mdlCommandTextWithParameters)

            '存在エラーの場合
            If dtBukken.Rows.Count = 0 Then
                Return False
            End If
            If Not String.IsNullOrWhiteSpace(lblROOM_ID.Text) Then
                If txtREPAYSAKI_ID.Text = dtBukken.Rows(0).Item("R_OWNER_ID") Then
                    Return True
                Else
                    Return False
                End If
            Else
                If txtREPAYSAKI_ID.Text = dtBukken.Rows(0).Item("B_OWNER_ID").ToString Then
                    Return True
                Else
                    Return False
                End If
            End If
        Catch ex As Exception
            Call cMsg.DispMsg("E0028", _strDefaultFormText, "物件、部屋情報の取得")
            Call oLog.Error(ex.StackTrace)

            Return False
        End Try
    End Function
    '--------------------------------------------------------------------------------------------
    '　Function : Integer = InsertSQL()
    '　Return　 : 0 :正常終了
    '　　　　　 : 9 :異常終了（SQL実行失敗）
    '　Arguments : なし
    '　Overview  : SQLを実行する
    '--------------------------------------------------------------------------------------------
    Private Function InsertSQL() As Integer
        Dim oLog As log4net.ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try
            Dim cMsg As New CommonMsg
            Dim cCmn As New Common
            Dim _createDate As DateTime = cCmn.GetDateTime()
            Dim _strTimeout As String

            ' ConnectionSet opens the shared connection con, and the Finally below closes it on
            ' every path.
            If Not ConnectionSet() Then
                Return 9    '異常終了（DBコネクションエラー）
            End If

            _strTimeout = GetDBCommandTimeOutSet()

            ' Every statement of the insert runs on this one command and transaction, so the
            ' refund row and any offset posting are committed or rolled back together.
            Using Command As New SqlCommand
                'トランザクション開始
                Dim Tran As SqlClient.SqlTransaction = con.BeginTransaction

                Command.Connection = con
                Command.Transaction = Tran

                Dim _seq As Decimal = -1D

                'シーケンス取得
                _seq = getSeq(Command)
                ' -1 is getSeq's failure sentinel. The function returns 9 here and the Finally
                ' closes the connection.
                If _seq = -1 Then
                    System.Windows.Forms.MessageBox.Show("採番取得エラー")
                    oLog.Error("採番取得エラー")
                    Return 9    '異常終了（DBコネクションエラー）
                End If

                'T_REPAYテーブルへの登録
                Dim blnResult As Boolean = SetRepay(Command, _createDate, _strTimeout, _seq)
                '　返金区分が契約者かつ相殺処理の対象となる入金データがある場合
                If blnResult AndAlso optKys.Checked AndAlso _intSousaiFlg.Equals(1) Then
                    ' SetRepay has to run before this check, because AddParamDataTable_Repay sets
                    ' _intSousaiFlg while building its parameters. When MakeSousai returns False,
                    ' including the case of no matching billing line, the whole insert is rolled
                    ' back.
                    blnResult = MakeSousai(Command, _createDate, _strTimeout, _seq)
                End If

                If blnResult = True Then
                    Tran.Commit()   'コミット
                    Return 0
                Else
                    Tran.Rollback() 'ロールバック
                    Return 9    '異常終了（DBコネクションエラー）
                End If

            End Using

        Catch ex As Exception
            oLog.Error(ex.StackTrace)
            Return 9    '異常終了（DBコネクションエラー）
        Finally
            ConnectionClose()
        End Try

    End Function
    '----------------------------------------------------------------------------
    '　Function     : Decimal = getSeq()
    '　Overview     : シーケンス値の取得
    '　Arguments    : command:SQLコマンド
    '   Return      : 返金IDのシーケンス値（取得失敗時は-1）
    '----------------------------------------------------------------------------
    Private Function getSeq(ByVal command As SqlCommand) As Decimal
        Dim sb As New System.Text.StringBuilder
        Dim ret As System.Data.DataTable
        Dim retDec As Decimal = -1D
        Try

            Dim params As DataTable

            params = CreateParamDataTable()
            sb.Append("SELECT NEXT VALUE FOR seq_REPAY AS SEQ")
            ret = GetDataTable(command, sb.ToString(), params)

            ' Anything other than exactly one row is treated as a failure and returns -1.
            If ret.Rows.Count <> 1 Then
                Return retDec
            Else
                With ret.Rows(0)
                    Return Decimal.Parse(.Item("SEQ"))
                End With
            End If

        Catch ex As System.Exception
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return retDec
        Finally
            ret = Nothing
        End Try

    End Function
    '----------------------------------------------------------------------------
    '　Function     : Boolean = SetRepay()
    '　Overview     : 返金情報登録SQL
    '　Arguments    : command:SQLコマンド, createDate:生成日, strTimeout:タイムアウト値, _seq:返金ID
    '   Return      : True-正常 False-異常
    '----------------------------------------------------------------------------
    Private Function SetRepay(ByVal command As SqlCommand, ByVal createDate As DateTime, ByVal strTimeout As String, ByVal _seq As Decimal) As Boolean
        Dim oLog As log4net.ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try
            Dim sbSQL As New StringBuilder

            '共通構文：INSERT INTO
            sbSQL.Append("INSERT INTO T_REPAY ")
            '共通構文：カラム
            sbSQL.Append("(REPAY_ID")
            sbSQL.Append(",REPAY_YOTEI_DATE")
            sbSQL.Append(",REPAY_ITEM")
            sbSQL.Append(",REPAY_GAKU")
            sbSQL.Append(",TAX_KBN")
            sbSQL.Append(",TAX_RATE")
            sbSQL.Append(",TAX_GAKU")
            sbSQL.Append(",SOUSAI_FLG")
            sbSQL.Append(",REPAY_KBN")
            sbSQL.Append(",REPAYSAKI_ID")
            sbSQL.Append(",BUKKEN_ID")
            sbSQL.Append(",ROOM_ID")
            sbSQL.Append(",KEIYAKU_ID")
            sbSQL.Append(",KY_SEQ")
            sbSQL.Append(",SOKINSAKI_KOUZA_SEQ")
            sbSQL.Append(",SOKIN_END_FLG")
            sbSQL.Append(",BIKO")
            sbSQL.Append(",SURPLUS_ID")
            sbSQL.Append(",METHOD_PROCESS")
            sbSQL.Append(",DFG")
            sbSQL.Append(",CREATEID")
            sbSQL.Append(",CREATEDATE")
            sbSQL.Append(",UPDATEID")
            sbSQL.Append(",UPDATETIME")
            sbSQL.Append(" ) VALUES ")
            '共通構文：バリュー
            sbSQL.Append("(@REPAY_ID")
            sbSQL.Append(",@REPAY_YOTEI_DATE")
            sbSQL.Append(",@REPAY_ITEM")
            sbSQL.Append(",@REPAY_GAKU")
            sbSQL.Append(",@TAX_KBN")
            sbSQL.Append(",@TAX_RATE")
            sbSQL.Append(",@TAX_GAKU")
            sbSQL.Append(",@SOUSAI_FLG")
            sbSQL.Append(",@REPAY_KBN")
            sbSQL.Append(",@REPAYSAKI_ID")
            sbSQL.Append(",@BUKKEN_ID")
            sbSQL.Append(",@ROOM_ID")
            sbSQL.Append(",@KEIYAKU_ID")
            sbSQL.Append(",@KY_SEQ")
            sbSQL.Append(",@SOKINSAKI_KOUZA_SEQ")
            sbSQL.Append(",@SOKIN_END_FLG")
            sbSQL.Append(",@BIKO")
            sbSQL.Append(",@SURPLUS_ID")
            sbSQL.Append(",@METHOD_PROCESS")
            sbSQL.Append(",@DFG")
            sbSQL.Append(",@CREATEID")
            sbSQL.Append(",@CREATEDATE")
            sbSQL.Append(",@UPDATEID")
            sbSQL.Append(",@UPDATETIME")
            sbSQL.Append(" ) ")

            Dim paramData As DataTable = CreateParamDataTable()
            Call AddParamDataTable_Repay(paramData, createDate, _seq)
            AddParamDataTable(paramData, "@SOKIN_END_FLG", SqlDbType.SmallInt, 0)
            AddParamDataTable(paramData, "@SOKINSAKI_KOUZA_SEQ", SqlDbType.SmallInt, "")
            AddParamDataTable(paramData, "@METHOD_PROCESS", SqlDbType.SmallInt, 0)
            AddParamDataTable(paramData, "@DFG", SqlDbType.SmallInt, 0)
            AddParamDataTable(paramData, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(paramData, "@CREATEDATE", SqlDbType.DateTime2, createDate)

            ' The command text is logged in both outcomes.
            If Not ExecSqlCommand(command, sbSQL.ToString, paramData, strTimeout) Then     'SQL実行（ロールバック対象）
                oLog.Info(mdlCommandTextWithParameters)
                Return False
            End If
            oLog.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            oLog.Error(ex.StackTrace)
            Return False
        End Try
    End Function
    '----------------------------------------------------------------------------
    '　Function     : Boolean = AddParamDataTable_Repay()
    '　Overview     : 返金情報登録SQLのパラメータセット
    '　Arguments    : dt:パラメータを格納するデータテーブル, createDate:生成日, _seq:返金ID
    '   Return      : True-正常
    '----------------------------------------------------------------------------
    Private Function AddParamDataTable_Repay(ByRef dt As DataTable, ByVal createDate As DateTime, ByVal _seq As Decimal) As Boolean
        Try
            ' The sequence value arrives as a Decimal and is converted to Int32 for the Int
            ' column.
            AddParamDataTable(dt, "@REPAY_ID", SqlDbType.Int, Decimal.ToInt32(_seq))
            AddParamDataTable(dt, "@REPAY_YOTEI_DATE", SqlDbType.DateTime2, Me.txtREPAY_YOTEI_DATE.Text)
            AddParamDataTable(dt, "@REPAY_ITEM", SqlDbType.SmallInt, IIf(IsNothing(cmbREPAY_ITEM.SelectedValue), "", cmbREPAY_ITEM.SelectedValue))
            AddParamDataTable(dt, "@REPAY_GAKU", SqlDbType.Decimal, Me.txtREPAY_GAKU.Text)
            AddParamDataTable(dt, "@TAX_KBN", SqlDbType.SmallInt, IIf(IsNothing(cmbTAX_KBN.SelectedValue), "", cmbTAX_KBN.SelectedIndex))
            ' The rate is written only when the tax class is at index 2; otherwise an empty value
            ' is passed.
            AddParamDataTable(dt, "@TAX_RATE", SqlDbType.Decimal, IIf(Not (cmbTAX_KBN.SelectedIndex = 2) Or IsNothing(cmbTAX_RATE.SelectedValue), "", cmbTAX_RATE.SelectedValue))
            AddParamDataTable(dt, "@TAX_GAKU", SqlDbType.Decimal, Me.txtTAX_GAKU.Text)
            '契約者、契約ID入力、相殺可能な入金がある場合区分が契約者の場合
            If _beforeSousaiFlg OrElse (optKys.Checked AndAlso Not String.IsNullOrEmpty(txtKEIYAKU_ID.Text)) Then
                _intSousaiFlg = 1
            Else
                _intSousaiFlg = 0
            End If
            ' _intSousaiFlg is 1 when the loaded row was already flagged, or when the contractor
            ' type is selected and a contract ID is entered. Example: a new owner refund gives 0,
            ' a new contractor refund with a contract gives 1, and an update of a row that was
            ' flagged stays 1 whatever the type.
            AddParamDataTable(dt, "@SOUSAI_FLG", SqlDbType.SmallInt, _intSousaiFlg)
            If optKys.Checked = True Then   'REPAY_KBN='100'
                AddParamDataTable(dt, "@REPAY_KBN", SqlDbType.SmallInt, 100)
            ElseIf optYanushi.Checked = True Then   'REPAY_KBN='200'
                AddParamDataTable(dt, "@REPAY_KBN", SqlDbType.SmallInt, 200)
            Else 'REPAY_KBN='310'
                AddParamDataTable(dt, "@REPAY_KBN", SqlDbType.SmallInt, 310)
            End If
            AddParamDataTable(dt, "@REPAYSAKI_ID", SqlDbType.Int, Me.txtREPAYSAKI_ID.Text)
            AddParamDataTable(dt, "@BUKKEN_ID", SqlDbType.Int, Me.lblBUKKEN_ID.Text)
            AddParamDataTable(dt, "@ROOM_ID", SqlDbType.Int, Me.lblROOM_ID.Text)
            AddParamDataTable(dt, "@KEIYAKU_ID", SqlDbType.Int, Me.txtKEIYAKU_ID.Text)
            AddParamDataTable(dt, "@KY_SEQ", SqlDbType.SmallInt, Me.txtKY_SEQ.Text)
            AddParamDataTable(dt, "@BIKO", SqlDbType.NVarChar, Me.txtBIKO.Text)
            AddParamDataTable(dt, "@SURPLUS_ID", SqlDbType.Int, Me.lblSURPLUS_ID.Text)
            AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            Return True

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Posts the refund as an offsetting payment: it finds an open billing line, allocates a
    ''' payment ID, then inserts the payment detail, updates the billing detail, updates the billing
    ''' header and inserts the payment header. Each step runs only if the one before succeeded. When
    ''' no billing line is found it returns False, which rolls back the caller's whole save.
    ''' </summary>
    Private Function MakeSousai(ByVal command As SqlCommand, ByVal createDate As DateTime, ByVal strTimeout As String, ByVal _seq As Decimal) As Boolean

        Dim oLog As log4net.ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim cMsg As New CommonMsg
        Dim cCmn As New Common
        Dim blnResult As Boolean = False    '処理結果'

        Try

            '入金ＩＤ
            Dim _seqNyukin As Decimal = -1D
            '処理区分'入金
            Dim _shoriKbn As Integer = 1
            Dim drSeikyu As DataRow
            Dim dtNyukinM As New System.Data.DataTable

            _resultSousaiFlg = False

            '相殺可能な請求を取得する。
            drSeikyu = GetSeikyuM(command)
            ' Nothing here means no billing line qualifies, or the lookup itself failed.
            If Not IsNothing(drSeikyu) Then
                '入金ID採番
                _seqNyukin = Common.getSeq_Nyukin(command)
                If _seqNyukin = -1 Then
                    System.Windows.Forms.MessageBox.Show("採番取得エラー")
                    oLog.Error("採番取得エラー")
                    Return blnResult
                End If
                '返金額＋消費税額を取得
                Dim decPayGaku As Decimal = cCmn.FncConvZeno(txtREPAY_GAKU.Text) + cCmn.FncConvZeno(txtTAX_GAKU.Text)
                '入金ワークパラメータの設定（98:送金）
                dtNyukinM = cCmn.setNyukinmPara(_seqNyukin, _shoriKbn, drSeikyu("SEIKYU_ID"), drSeikyu("SEQ_NO"), 98, decPayGaku.ToString, "", createDate, strTimeout)
                '******Sprint-70 Upd Start********
                blnResult = cCmn.insNyukinm(command, dtNyukinM)
                '入金済額更新
                If blnResult Then
                    ' Each later step runs on the same command and transaction and only while
                    ' blnResult is still True.
                    blnResult = cCmn.upSeikyum(command, dtNyukinM)
                End If
                '******Sprint-70 Upd End********
                If blnResult Then
                    blnResult = cCmn.upSeikyu(command, dtNyukinM)
                End If
                '入金パラメータの作成
                '******Sprint-70 Upd Start********
                If blnResult Then
                    ' The payment date keeps only the day part of the planned refund date; the
                    ' time is dropped.
                    Dim dtmPayDate As DateTime = DateTime.Parse(Format(txtREPAY_YOTEI_DATE.Value, "yyyy/MM/dd"))
                    Dim dtNyukin As DataTable = cCmn.setNyukinPara(_seqNyukin, dtmPayDate, decPayGaku.ToString, "", drSeikyu("SEIKYU_ID"), createDate, strTimeout)
                    blnResult = cCmn.insNyukin(command, dtNyukin)
                End If
                '相殺結果の設定
                If blnResult Then
                    ' Set only after all four steps succeed. BtnExc_Click reads it to choose the
                    ' failure message.
                    _resultSousaiFlg = True
                End If
            Else
                _resultSousaiFlg = False
                Return False
            End If
            Return blnResult
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            oLog.Error(ex.Message)
            oLog.Error(ex.StackTrace)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Reads through the transaction's command, so the search sees this transaction's own earlier
    ''' writes. Only the first qualifying row is used, and the query has no ORDER BY, so which line
    ''' is picked when several qualify is not fixed. An exception returns Nothing.
    ''' </summary>
    Private Function GetSeikyuM(ByVal command As SqlCommand) As DataRow
        Dim _oLog As log4net.ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim sbSelect As New StringBuilder
        Dim returnValue As DataRow
        Dim cCmn As New Common
        'T_SEIKYUMのデータを取得
        Try
            sbSelect.Append("SELECT a.SEIKYU_ID, b.SEQ_NO, ")
            sbSelect.Append("       b.NYUKIN_ITEM, b.SEIKYU_GAKU, b.TAX_KBN, b.TAX_RATE, b.TAX_GAKU, b.NYUKIN_KBN, b.NYUKIN_GAKU ")
            sbSelect.Append("  FROM T_SEIKYU a, T_SEIKYUM b, T_KEIYAKU c ")
            sbSelect.Append(" WHERE a.SEIKYU_ID     = b.SEIKYU_ID ")
            sbSelect.Append("   AND a.KEIYAKU_ID    = c.KEIYAKU_ID ")
            sbSelect.Append("   AND a.KY_SEQ        = c.KY_SEQ ")
            sbSelect.Append("   AND b.SEIKYUSAKI_ID = @SEIKYUSAKI_ID ")
            sbSelect.Append("   AND a.SEIKYU_MONTH  = @SEIKYU_MONTH ")
            sbSelect.Append("   AND c.KEIYAKU_ID    = @KEIYAKU_ID ")
            ' A line qualifies when amount plus tax (NULL tax counts as 0) minus the amount
            ' already received is at least @PAY_GAKU. Example: 50,000 + 5,000 - 40,000 = 15,000
            ' remaining, so a refund of 12,000 with no tax qualifies. @PAY_GAKU is the refund
            ' amount plus tax, the amount MakeSousai pays.
            sbSelect.Append("   AND b.SEIKYU_GAKU + ISNULL(b.TAX_GAKU,0) - b.NYUKIN_GAKU >= @PAY_GAKU ")


            Dim paramData As DataTable = CreateParamDataTable()
            AddParamDataTable(paramData, "@SEIKYUSAKI_ID", SqlDbType.Int, txtREPAYSAKI_ID.Text)
            ' The billing month is the first day of the planned refund date's month. Example: a
            ' refund planned for the 20th of a month matches bills whose SEIKYU_MONTH is the 1st
            ' of that month.
            AddParamDataTable(paramData, "@SEIKYU_MONTH", SqlDbType.DateTime, DateTime.Parse(Format(txtREPAY_YOTEI_DATE.Value, "yyyy/MM/01")))
            AddParamDataTable(paramData, "@KEIYAKU_ID", SqlDbType.Int, txtKEIYAKU_ID.Text)
            ' Uses the same refund-plus-tax sum that MakeSousai posts, so the selected line can
            ' absorb the whole payment.
            Dim decPayGaku As Decimal = cCmn.FncConvZeno(txtREPAY_GAKU.Text) + cCmn.FncConvZeno(txtTAX_GAKU.Text)
            AddParamDataTable(paramData, "@PAY_GAKU", SqlDbType.Decimal, decPayGaku)


            Dim dt As DataTable = GetDataTable(command, sbSelect.ToString, paramData)
            _oLog.Info(mdlCommandTextWithParameters)
            If dt.Rows.Count > 0 Then
                returnValue = dt.Rows(0)
            Else
                returnValue = Nothing
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            _oLog.Error(ex.StackTrace)
            Return Nothing
        End Try
        Return returnValue
    End Function

    ''' <summary>
    ''' Locks and checks the row, updates it, then posts an offset if one is newly needed, all in
    ''' one transaction. The refund ID is parsed from txtREPAY_ID, which DispRepay filled.
    ''' </summary>
    Private Function UpdateSQL() As Integer
        Dim oLog As log4net.ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Try
            Dim cCmn As New Common
            Dim _strTimeout As String
            Dim _createDate As DateTime = cCmn.GetDateTime()
            Dim _seq As Decimal = Decimal.Parse(txtREPAY_ID.Text)
            If Not ConnectionSet() Then
                Return 9    '異常終了（DBコネクションエラー）
            End If

            _strTimeout = GetDBCommandTimeOutSet()

            Using Command As New SqlCommand
                'トランザクション開始
                Dim Tran As SqlClient.SqlTransaction = con.BeginTransaction

                Command.Connection = con
                Command.Transaction = Tran

                ' If the lock or the UPDATETIME check fails, nothing is written and the
                ' transaction is rolled back below.
                Dim blnResult As Boolean = LockRepay(Command)   'ロック処理

                If blnResult Then
                    blnResult = UpdRepay(Command, _createDate, _strTimeout, _seq)   '返金更新SQL
                End If
                '　返金区分が契約者かつ相殺処理の対象となる入金データ無しかつ相殺フラグが立っている場合
                If blnResult AndAlso optKys.Checked AndAlso Not _beforeSousaiFlg AndAlso _intSousaiFlg <> 0 Then
                    ' _intSousaiFlg was just recalculated by UpdRepay. The offset is posted only
                    ' for a contractor refund that was not flagged at load and now has a contract
                    ' ID, so a row is offset at most once through this form.
                    blnResult = MakeSousai(Command, _createDate, _strTimeout, _seq)
                End If
                If blnResult = True Then
                    Tran.Commit()   'コミット
                    ' Cleared only after commit, so a failed update keeps the form marked as
                    ' changed.
                    _flgDirty = False   '更新フラグを初期化
                    Return 0
                Else
                    Tran.Rollback() 'ロールバック
                    Return 9    '異常終了（DBコネクションエラー）
                End If
            End Using
        Catch ex As Exception
            oLog.Error(ex.StackTrace)
            Return 9    '異常終了（DBコネクションエラー）
        Finally
            ConnectionClose()
        End Try
    End Function
    '-------------------------------------------------------------------------------
    '　Function   : LockRepay(ByVal command As SqlCommand）
    '　Return     : True/False
    '　Arguments  : command:登録更新用SQLコマンド
    '　Overview   : 更新対象のレコードをロックする
    '-------------------------------------------------------------------------------
    Private Function LockRepay(ByVal command As SqlCommand) As Boolean
        Dim cMsg As New CommonMsg
        Dim oLog As log4net.ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try

            Dim cFormat As New CommonFormat
            Dim sb As New StringBuilder
            Dim paramData As DataTable = CreateParamDataTable()
            AddParamDataTable(paramData, "@REPAY_ID", SqlDbType.Int, txtREPAY_ID.Text)
            sb.Append("SELECT UPDATETIME FROM T_REPAY WITH(UPDLOCK, ROWLOCK, NOWAIT) ")
            sb.Append("WHERE REPAY_ID = @REPAY_ID ")
            Dim dt As DataTable = GetDataTable(command, sb.ToString, paramData)
            oLog.Info(mdlCommandTextWithParameters)
            If dt.Rows.Count <> 1 Then
                cMsg.DispMsg("E0028", _strDefaultFormText, "テーブルロック")
                oLog.Error(cMsg.GetMsg("E0028", "テーブルロック"))
                Return False
            End If
            ' Every update and DelRepay write a new UPDATETIME, so any save of this row after it
            ' was loaded here makes the strings differ and gives E0015.
            If _beforeUpdateTime.Equals(cFormat.CNGStringDateTime(dt.Rows(0).Item("UPDATETIME"))) = False Then
                cMsg.DispMsg("E0015", _strDefaultFormText)
                oLog.Error(cMsg.GetMsg("E0015"))
                Return False
            End If
            Return True
        Catch ex As Exception
            cMsg.DispMsg("E0028", Me.Text, "返金情報のロック")
            oLog.Error(ex.StackTrace)
            Return False
        End Try
    End Function
    '-----------------------------------------------------------------------------------------------------------
    '　Function : UpdRepay(ByVal command As SqlCommand, ByVal createDate As DateTime, ByVal strTimeout As String, ByVal _seq As Decimal)
    '　Return　 : True/False
    '　Arguments : command:更新用SQLコマンド, createDate:更新日時, strTimeout:タイムアウト値, _seq:返金ID
    '　Overview  : 返金情報更新SQLを実行する
    '-----------------------------------------------------------------------------------------------------------
    Private Function UpdRepay(ByVal command As SqlCommand, ByVal createDate As DateTime, ByVal strTimeout As String, ByVal _seq As Decimal) As Boolean
        Dim oLog As log4net.ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim cMsg As New CommonMsg

        Try

            Dim sbSQL As New StringBuilder
            sbSQL.Append("UPDATE T_REPAY SET ")
            '共通構文：カラム
            sbSQL.Append("REPAY_YOTEI_DATE = @REPAY_YOTEI_DATE")
            sbSQL.Append(",REPAY_ITEM = @REPAY_ITEM")
            sbSQL.Append(",REPAY_GAKU = @REPAY_GAKU")
            sbSQL.Append(",TAX_KBN = @TAX_KBN")
            sbSQL.Append(",TAX_RATE = @TAX_RATE")
            sbSQL.Append(",TAX_GAKU = @TAX_GAKU")
            sbSQL.Append(",SOUSAI_FLG = @SOUSAI_FLG")
            sbSQL.Append(",REPAY_KBN = @REPAY_KBN")
            sbSQL.Append(",REPAYSAKI_ID = @REPAYSAKI_ID")
            sbSQL.Append(",BUKKEN_ID = @BUKKEN_ID")
            sbSQL.Append(",ROOM_ID = @ROOM_ID")
            sbSQL.Append(",KEIYAKU_ID = @KEIYAKU_ID")
            sbSQL.Append(",BIKO = @BIKO")
            sbSQL.Append(",UPDATEID = @UPDATEID")
            sbSQL.Append(",UPDATETIME = @UPDATETIME")
            sbSQL.Append(" WHERE REPAY_ID = @REPAY_ID ")

            Dim paramData As DataTable = CreateParamDataTable()
            Call AddParamDataTable_Repay(paramData, createDate, _seq)
            If Not ExecSqlCommand(command, sbSQL.ToString, paramData, strTimeout) Then     'SQL実行（ロールバック対象）
                oLog.Info(mdlCommandTextWithParameters)
                Return False
            End If

            oLog.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            cMsg.DispMsg("E0028", _strDefaultFormText, "返金情報の更新")
            oLog.Error(ex.StackTrace)
            Return False
        End Try
    End Function
    '--------------------------------------------------------------------------------------------
    '　Function : Integer = DeleteSQL()
    '　Return　 : 0 :正常終了
    '　　　　　 : 9 :異常終了（SQL実行失敗）
    '　Arguments : なし
    '　Overview  : SQLを実行する
    '--------------------------------------------------------------------------------------------
    Private Function DeleteSQL() As Integer
        Dim oLog As log4net.ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try
            Dim cCmn As New Common
            Dim _strTimeout As String
            Dim _createDate As DateTime = cCmn.GetDateTime()
            'コネクションオープン（エラーの場合）
            If Not ConnectionSet() Then
                Return 9    '異常終了（DBコネクションエラー）
            End If

            _strTimeout = GetDBCommandTimeOutSet()

            Using Command As New SqlCommand
                'トランザクション開始
                Dim Tran As SqlClient.SqlTransaction = con.BeginTransaction

                Command.Connection = con
                Command.Transaction = Tran

                'ロック処理
                Dim blnResult As Boolean = LockRepay(Command)   'ロック処理

                '返金論理削除処理SQL
                If blnResult Then
                    blnResult = DelRepay(Command, _createDate, _strTimeout)
                End If

                If blnResult = True Then
                    Tran.Commit()   'コミット
                    Return 0
                Else
                    Tran.Rollback() 'ロールバック
                    Return 9    '異常終了（DBコネクションエラー）
                End If
            End Using
        Catch ex As Exception
            oLog.Error(ex.StackTrace)
            Return 9    '異常終了（DBコネクションエラー）
        Finally
            ConnectionClose()
        End Try

    End Function

    '-----------------------------------------------------------------------------------------------------------
    '　Function : DelRepay(ByVal command As SqlCommand, ByVal createDate As DateTime, ByVal strTimeout As String) 
    '　Return　 : True/False
    '　Arguments : command:更新用SQLコマンド, createDate:更新日時, strTimeout:タイムアウト値
    '　Overview  : T_REPAYを論理削除するSQLを実行する
    '-----------------------------------------------------------------------------------------------------------
    Private Function DelRepay(ByVal command As SqlCommand, ByVal createDate As DateTime, ByVal strTimeout As String) As Boolean
        Dim oLog As log4net.ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim cMsg As New CommonMsg

        Try
            Dim sbSQL As New StringBuilder

            sbSQL.Append("UPDATE T_REPAY SET ")
            sbSQL.Append("DFG = " & 1)
            sbSQL.Append(",UPDATEID = @UPDATEID")
            sbSQL.Append(",UPDATETIME = @UPDATETIME")
            sbSQL.Append(" WHERE REPAY_ID = @REPAY_ID ")

            Dim paramData As DataTable = CreateParamDataTable()
            AddParamDataTable(paramData, "@REPAY_ID", SqlDbType.Int, txtREPAY_ID.Text)
            AddParamDataTable(paramData, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(paramData, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            If Not ExecSqlCommand(command, sbSQL.ToString, paramData, strTimeout) Then     'SQL実行（ロールバック対象）
                oLog.Info(mdlCommandTextWithParameters)
                Return False
            End If
            oLog.Info(mdlCommandTextWithParameters)
            Return True
        Catch ex As Exception
            cMsg.DispMsg("E0028", _strDefaultFormText, "返金情報の削除")
            oLog.Error(ex.StackTrace)
            Return False
        End Try
    End Function


    '----------------------------------------------------------------------------
    '　Sub     : BtnEnd_Click
    '　Overview: [終了]ボタン押下時処理
    '----------------------------------------------------------------------------
    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        ' The parent is re-enabled before Close, because the search and edit flow leaves it
        ' disabled while this form is open.
        _frmKazyoDetail.Enabled = True
        Me.Close()

    End Sub

    '----------------------------------------------------------------------------
    '　Sub     : FrmJishashiharaiEnt_Disposed
    '　Overview: フォームのDispose時処理
    '----------------------------------------------------------------------------
    Private Sub FrmJishashiharaiEnt_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Re-enables the parent on every path that disposes this form, not only the End button.
        _frmKazyoDetail.Enabled = True
    End Sub
    ''' <summary>
    ''' Reformats a valid amount with separators, for example "12000" to "12,000", and clears text
    ''' that is not a number. The tax is then recalculated without the first-display check, because
    ''' this runs only on user input.
    ''' </summary>
    Private Sub txtREPAY_GAKU_Validated(sender As Object, e As EventArgs) Handles txtREPAY_GAKU.Validated
        '返金額設定
        If Not String.IsNullOrWhiteSpace(txtREPAY_GAKU.Text) Then
            Dim decRepayGaku As Decimal
            If Decimal.TryParse(txtREPAY_GAKU.Text, decRepayGaku) Then
                txtREPAY_GAKU.Text = Format(decRepayGaku, "#,0")
            Else
                txtREPAY_GAKU.Text = ""
            End If
        End If
        Call TaxGakuChanged()
    End Sub

    ''' <summary>
    ''' Formats the tax amount the same way. There is no recalculation, so a typed tax is kept as
    ''' entered.
    ''' </summary>
    Private Sub txtTAX_GAKU_Validated(sender As Object, e As EventArgs) Handles txtTAX_GAKU.Validated
        If Not String.IsNullOrWhiteSpace(txtTAX_GAKU.Text) Then
            Dim decTaxGaku As Decimal
            If Decimal.TryParse(txtTAX_GAKU.Text, decTaxGaku) Then
                txtTAX_GAKU.Text = Format(decTaxGaku, "#,0")
            Else
                txtTAX_GAKU.Text = ""
            End If
        End If

    End Sub
End Class
