' Edits one surplus-money record (T_SURPLUS) in insert, update or delete mode. The mode, the
' owning detail form and the record key come from the constructor. Load wires change tracking and
' Enter-as-Tab handling and applies the permission check. SetIns, SetUpd or SetDel then clears the
' fields and, for update and delete, loads the row and remembers its UPDATETIME. Lookups of user,
' contract, property, room and tenant fill labels as fields are validated, or through public
' callbacks that receive a selection object. BtnExc_Click confirms, validates, writes operation
' logs and runs the change in one transaction, where update and delete first lock the row and
' compare UPDATETIME.
Imports REMS.CommonStruct

Public Class frmKazyoEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Owning detail form. It is re-enabled when this form closes or is disposed and refreshed on
    ''' close, and its txtKYS_ID is the tenant that every saved entry must match.
    ''' </summary>
    Private _frmKazyoDetail As frmKazyoDetail
    ''' <summary>
    ''' Set from the constructor argument. Load and BtnExc_Click act only on 1, 2 and 3 and show an
    ''' error for any other value, including 0.
    ''' </summary>
    Private ReadOnly intMode As Integer    '0:一覧　1:登録　2:更新　3:削除

    Private ReadOnly _log4netLogName As String = "過剰金登録"
    ''' <summary>
    ''' Caption used as the title of every message box. It starts as the designer text and is
    ''' replaced with the mode caption by SetIns, SetUpd or SetDel.
    ''' </summary>
    Private _strDefaultFormText As String

    ''' <summary>
    ''' Set by any wired change event. Only update mode reads it: SaveDataCheck refuses to save an
    ''' unchanged record. SetUpd and a successful UpdateSQL reset it after programmatic field loads,
    ''' which also raise change events.
    ''' </summary>
    Private _flgDirty As Boolean = False

    ''' <summary>
    ''' Key of the record being edited, kept as text and passed to the queries as an Int parameter.
    ''' It is empty in insert mode, where nothing reads it.
    ''' </summary>
    Private _SURPLUS_ID As String
    ''' <summary>
    ''' UPDATETIME of the loaded row in the string form produced by CNGStringDateTime. LockSurplus
    ''' compares the locked row's value with it to detect a save by someone else after loading.
    ''' </summary>
    Private _beforeUpdateTime As String

    ''' <summary>
    ''' While one of these flags is True, the matching search button does not open another search
    ''' form.
    ''' </summary>
    Private _ShowUserKensaku As Boolean = False

    Private _ShowKeiyaku_Kensaku As Boolean = False
    Private _ShowBukkenKensaku As Boolean = False
    Private _ShowKYSKensaku As Boolean = False

    ''' <summary>
    ''' Property number as last accepted. ctlRoomNo clears the room only when the current number
    ''' differs from this value. Code that fills property and room together therefore sets it, so
    ''' the next property validation does not wipe the room.
    ''' </summary>
    Private _beforeBukkenNo As String = ""

    Private _sKeiyakuList As New KeiyakuList
    Public Property sKeiyakuList As KeiyakuList
        Set(value As KeiyakuList)
            _sKeiyakuList = value
        End Set
        Get
            Return _sKeiyakuList
        End Get
    End Property

    ''' <summary>
    ''' key is the surplus ID as text for update and delete; mode takes the values listed at
    ''' intMode.
    ''' </summary>
    Public Sub New(frmOya As frmKazyoDetail, mode As Integer, Optional key As String = "")

        ' この呼び出しはデザイナーで必要です。
        intMode = mode

        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        _frmKazyoDetail = frmOya

        _strDefaultFormText = Me.Text

        _SURPLUS_ID = key

    End Sub

    ''' <summary>
    ''' Order matters here. Events are wired before any field is filled, the permission check runs
    ''' before the mode setup, and the room controls start disabled until a property is known.
    ''' </summary>
    Private Sub FrmKazyoEnt_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim objFormat As New CommonFormat

        ' KeyPreview lets the form's KeyDown see keys before the focused control does, which the
        ' Enter-as-Tab handling needs.
        Me.KeyPreview = True
        AddHandler Me.KeyDown, AddressOf FrmKazyoEnt_KeyDown

        setCtrlEvent()
        '-----ログ出力-----
        CreateCustomLog(_log4netLogName)

        ' The payment type combo is filled here, before Init sets its index to 0 in every mode.
        Common.SetComboBox.SetCmbKbn(cmbNYUKIN_KBN, True, 35, 0)

        SosaKengen()

        txtROOM_NO.Enabled = False
        btnLst.Enabled = False
        lstROOM_NO.Enabled = False

        Dim msg As New CommonMsg

        Select Case intMode
            Case 1
                SetIns()
            Case 2
                SetUpd()
            Case 3
                SetDel()
            Case Else
                ' Any other mode skips Init, so the fields and caption stay in their designer
                ' state.
                msg.DispMsg("E0028", Me.Text, "処理モードが不正なため過剰金登録の起動", "", "", "", "")
        End Select
    End Sub
    ''' <summary>
    ''' Turns Enter into Tab: ProcessTabKey(True) moves forward, so Shift+Enter moves backward.
    ''' Grids are skipped, recognised by the active control's ToString containing "DataGridView" or
    ''' "dgv", so Enter keeps its grid behaviour there. Handled stops the key from reaching the
    ''' control.
    ''' </summary>
    Private Sub FrmKazyoEnt_KeyDown(sender As Object, e As KeyEventArgs)
        ' Enterキーが押されたときの処理
        Dim control As Control = Me.ActiveControl
        Dim ss As String = ""
        If Not control Is Nothing Then
            ss = control.ToString
        End If
        '処理項目を設定します
        '全てのコントロールについて以下を設定
        If Not (ss.Contains("DataGridView") Or ss.Contains("dgv")) Then
            If e.KeyCode = Keys.Enter Then
                '次のコントロールへ移動する
                Me.ProcessTabKey(Not e.Shift)
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub setCtrlEvent()
        setEvent(Me.Controls)
    End Sub

    ''' <summary>
    ''' Walks only the collection passed in and does not recurse, so only controls placed directly
    ''' on the form get these handlers. Text boxes whose ImeMode is Disable get the numeric key
    ''' filter and other text boxes get the general one. Every text box, combo box and date picker
    ''' marks the form dirty on change.
    ''' </summary>
    Private Sub setEvent(Controls)
        Dim ctl As Control

        For Each ctl In Controls
            If TypeOf ctl Is TextBox Then
                If CType(ctl, TextBox).ImeMode = ImeMode.Disable Then
                    AddHandler CType(ctl, TextBox).KeyPress, AddressOf NumericText_KeyPress
                Else
                    AddHandler CType(ctl, TextBox).KeyPress, AddressOf TextBox_KeyPress
                End If
                ' TextChanged also fires on programmatic changes, so every load or lookup that
                ' fills a text box marks the form dirty.
                AddHandler CType(ctl, TextBox).TextChanged, AddressOf ControlsChanged
            End If

            If TypeOf ctl Is ComboBox Then
                AddHandler CType(ctl, ComboBox).SelectedValueChanged, AddressOf ControlsChanged
            End If

            'NullableDateTimePickerは自前のイベントを設定 
            If TypeOf ctl Is NullableDateTimePicker2 Then
                AddHandler CType(ctl, NullableDateTimePicker2).ValueChanged, AddressOf ControlsChanged
                ' KeyDown also counts as a change for this picker, so a key press marks the form
                ' dirty even if the value stays the same.
                AddHandler CType(ctl, NullableDateTimePicker2).KeyDown, AddressOf ControlsChanged
            End If

            If TypeOf ctl Is DateTimePicker Then
                AddHandler CType(ctl, DateTimePicker).ValueChanged, AddressOf ControlsChanged
            End If
        Next
    End Sub

    Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim com As New Common
        com.TextBox_KeyPress(sender, e)
    End Sub
    Private Sub NumericText_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim com As New Common
        com.NumericText_KeyPress(sender, e)
    End Sub

    'コントロール変更フラグをオンにする
    Private Sub ControlsChanged(sender As Object, e As EventArgs)
        _flgDirty = True
    End Sub

    ''' <summary>
    ''' If the logged-in user lacks the KAZYO_02 permission, each control whose name contains "btn"
    ''' is disabled, btnExc and the search buttons included. The close button is then re-enabled so
    ''' the form can still be left.
    ''' </summary>
    Private Sub SosaKengen()
        Dim com As New Common

        If Not com.isSosakengen(sLoginInfo.LoginUserID, "KAZYO_02") = True Then

            Dim ctrList As Control() = com.GetAllControls(Me)
            For Each ctr As Control In ctrList
                If ctr.Name.Contains("btn") Then
                    ctr.Enabled = False
                End If
            Next
        End If

        'この画面の終了ボタンは無条件有効
        btnEnd.Enabled = True
    End Sub

    ''' <summary>
    ''' Clears every field and leaves focus on the deposit date. BtnExc_Click also calls it after a
    ''' successful insert. It returns False only after an exception has been shown and logged.
    ''' </summary>
    Private Function SetIns() As Boolean
        Try
            Me.Text = "過剰金登録(登録)"
            _strDefaultFormText = "過剰金登録(登録)"

            Init()

            txtDEPOSIT_DATE.Focus()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim Logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            Logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads the record after clearing the fields. The room controls are enabled only when the
    ''' loaded row has a property ID, because Load disabled them.
    ''' </summary>
    Private Function SetUpd() As Boolean
        Try
            Me.Text = "過剰金登録(更新)"
            _strDefaultFormText = "過剰金登録(更新)"

            Init()

            Dim blnRet As Boolean
            blnRet = GetSurplus()

            If Not String.IsNullOrWhiteSpace(lblBUKKEN_ID.Text) Then
                txtROOM_NO.Enabled = True
                btnLst.Enabled = True
            End If

            If blnRet Then
                ' Loading the fields raised change events. Clearing the flag here makes an
                ' unchanged record fail SaveDataCheck's no-change check.
                _flgDirty = False
            Else
                Return False
            End If

            ' Seeds the property number so that validating txtBUKKEN_NO without changing it keeps
            ' the loaded room.
            _beforeBukkenNo = txtBUKKEN_NO.Text

            txtDEPOSIT_DATE.Focus()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim Logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            Logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Shows the record read-only. After loading, every control except those named btnExc or btnEnd
    ''' is disabled, even when loading failed.
    ''' </summary>
    Private Function SetDel() As Boolean
        Try
            Me.Text = "過剰金登録(削除)"
            _strDefaultFormText = "過剰金登録(削除)"

            Init()

            Dim blnRet As Boolean
            blnRet = GetSurplus()

            Dim ComObj As New Common
            Dim objLst As Control() = ComObj.GetAllControls(Me)
            For Each obj As Control In objLst
                If obj.Name.Contains("btnExc") = False AndAlso obj.Name.Contains("btnEnd") = False Then
                    obj.Enabled = False
                End If
            Next

            If blnRet = False Then
                Return False
            End If

            ' Focus goes to the execute button because nothing else is editable.
            btnExc.Focus()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim Logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            Logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Blanks every control whose name contains "lbl" or "txt", including hidden ID labels such as
    ''' lblBUKKEN_ID, lblROOM_ID and txtNYUKIN_ID. It puts every "cmb" combo back on index 0.
    ''' Setting SelectedIndex to 0 on an empty combo throws, so combos must be filled first, as Load
    ''' does.
    ''' </summary>
    Private Sub Init()
        Dim ComObj As New Common
        Dim objLst As Control() = ComObj.GetAllControls(Me)
        For Each obj As Control In objLst
            If obj.Name.Contains("lbl") Or obj.Name.Contains("txt") Then
                obj.Text = Nothing
            ElseIf obj.Name.Contains("cmb") Then
                CType(obj, ComboBox).SelectedIndex = 0
                obj.Controls.Clear()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads the record named by _SURPLUS_ID, taking the names of its user, room and tenant from
    ''' subqueries. The INNER JOIN to T_BUKKEN means a record whose property row is missing is
    ''' reported as not found (E0022). On success the fields are filled and the row's UPDATETIME is
    ''' kept. Any failure shows a message and returns False.
    ''' </summary>
    Private Function GetSurplus() As Boolean
        Dim msg As New CommonMsg

        Dim Logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim objFormat As New CommonFormat

            Dim sql As New System.Text.StringBuilder
            sql.Append("SELECT a.*, " &
                       "(SELECT USER_MEI FROM M_USER WHERE USER_ID = a.SURPLUS_TANTO_ID) AS TANTO_MEI, " &
                       "BUKKEN_MEI, BUKKEN_NO, ")
            sql.Append(" (SELECT ROOM_NO FROM T_ROOM WHERE BUKKEN_ID = a.BUKKEN_ID AND ROOM_ID = a.ROOM_ID) AS ROOM_NO, " &
                       "(SELECT KYS_MEI FROM M_KYS WHERE KYS_ID = a.SURPLUS_TARGET_ID) AS KYS_MEI ")
            sql.Append("FROM T_SURPLUS a ")
            sql.Append("INNER JOIN T_BUKKEN b ON b.BUKKEN_ID = a.BUKKEN_ID ")
            sql.Append("WHERE SURPLUS_ID = @SURPLUS_ID ")

            Dim param As DataTable = CreateParamDataTable()
            AddParamDataTable(param, "@SURPLUS_ID", SqlDbType.Int, _SURPLUS_ID)

            Dim dt As DataTable
            dt = GetDataTable(sql.ToString, param)
            Logger.Info(mdlCommandTextWithParameters)

            If dt.Rows.Count = 0 Then   '対象がない
                msg.DispMsg("E0022", _strDefaultFormText, "過剰金情報", "", "", "", "")
                Return False
            End If

            If DispSurplus(dt.Rows(0)) = False Then
                msg.DispMsg("E0028", _strDefaultFormText, "過剰金情報の表示", "", "", "", "")
                Return False
            End If

            ' Stored only after the display succeeds, in the same string form that LockSurplus
            ' produces, so the two can be compared with Equals.
            _beforeUpdateTime = objFormat.CNGStringDateTime(dt.Rows(0)("UPDATETIME"))

            Return True
        Catch ex As Exception
            msg.DispMsg("E0028", _strDefaultFormText, "過剰金情報の取得", "", "", "", "")
            Logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies one T_SURPLUS row into the controls. ToString on a DBNull column gives an empty
    ''' string, so null columns leave the field blank. The amount gets thousands separators: 1234567
    ''' shows as 1,234,567. The hidden payment ID is kept for DeleteSQL. Any exception is logged and
    ''' returned as False.
    ''' </summary>
    Private Function DispSurplus(dr As DataRow) As Boolean
        Try
            txtDEPOSIT_DATE.Text = dr("SURPLUS_DATE").ToString
            If IsDBNull(dr("SURPLUS_GAKU")) Then
                txtDEPOSIT_GAKU.Text = ""
            Else
                txtDEPOSIT_GAKU.Text = Format(dr("SURPLUS_GAKU"), "#,0")
            End If
            cmbNYUKIN_KBN.SelectedValue = dr("NYUKIN_KBN")
            txtTANTO_ID.Text = dr("SURPLUS_TANTO_ID").ToString
            lblTANTO_MEI.Text = dr("TANTO_MEI").ToString
            txtBIKO.Text = dr("BIKO").ToString
            txtKEIYAKU_ID.Text = dr("KEIYAKU_ID").ToString
            lblKY_SEQ.Text = dr("KY_SEQ").ToString
            txtBUKKEN_NO.Text = dr("BUKKEN_NO").ToString
            lblBUKKEN_MEI.Text = dr("BUKKEN_MEI").ToString
            lblBUKKEN_ID.Text = dr("BUKKEN_ID").ToString
            txtROOM_NO.Text = dr("ROOM_NO").ToString
            lblROOM_ID.Text = dr("ROOM_ID").ToString
            txtKYS_ID.Text = dr("SURPLUS_TARGET_ID").ToString
            lblKYS_MEI.Text = dr("KYS_MEI").ToString

            '非表示フィールド
            txtNYUKIN_ID.Text = dr("NYUKIN_ID").ToString

            Return True
        Catch ex As Exception
            Dim Logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            Logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens the contract search, owned by this form, and disables this form. The form is disabled
    ''' even when the flag stops a new search from opening.
    ''' </summary>
    Private Sub BtnKeiyakuSearch_Click(sender As Object, e As EventArgs) Handles btnKeiyaku.Click
        If ShowKeiyaku_kensaku = False Then
            Dim frmKeiyakuKensaku As New frmKeiyaku_kensaku(Me, -1)
            frmKeiyakuKensaku.Owner = Me
            frmKeiyakuKensaku.Show()
            frmKeiyakuKensaku.Activate()
        End If
        'この画面は無効状態にする
        Me.Enabled = False
    End Sub
    Public Property ShowKeiyaku_kensaku() As Boolean
        Get
            Return _ShowKeiyaku_Kensaku
        End Get
        Set(ByVal value As Boolean)
            _ShowKeiyaku_Kensaku = value
        End Set
    End Property

    ''' <summary>
    ''' Same pattern for the property search: this form is disabled whether or not a new search
    ''' opens.
    ''' </summary>
    Private Sub btnBukkenSearch_Click(sender As Object, e As EventArgs) Handles btnBukken.Click
        If ShowBukkenKensaku = False Then
            Dim Frm As New frmBukken_kensaku(Me, -1)
            Frm.Owner = Me
            Frm.Show()
            Frm.Activate()
        End If
        'この画面は無効状態にする
        Me.Enabled = False
    End Sub
    Public Property ShowBukkenKensaku() As Boolean
        Get
            Return _ShowBukkenKensaku
        End Get
        Set(ByVal value As Boolean)
            _ShowBukkenKensaku = value
        End Set
    End Property
    ''' <summary>
    ''' Unlike the other search buttons, this one disables the form only when it actually opens the
    ''' tenant list.
    ''' </summary>
    Private Sub BtnKys_Click(sender As Object, e As EventArgs) Handles btnKys.Click
        If ShowKYSKensaku = False Then
            Dim frmKYSListObj As New frmKYSList(Me, KYSListMode.KEIYAKU_LIST, -1, -1, False)
            frmKYSListObj.Owner = Me
            frmKYSListObj.Show()
            frmKYSListObj.Activate()
            Me.Enabled = False
        End If
    End Sub
    Public Property ShowKYSKensaku() As Boolean
        Get
            Return _ShowKYSKensaku
        End Get
        Set(ByVal value As Boolean)
            _ShowKYSKensaku = value
        End Set
    End Property

    ''' <summary>
    ''' Receives a tenant selection as Object and reads KYSID and KYSMei by late binding, so the
    ''' object must expose those members. Setting Text in code does not raise Validating, so no
    ''' lookup check runs here.
    ''' </summary>
    Public Sub txtKYS_ID_Edit(ByVal KYSMst As Object)
        txtKYS_ID.Text = KYSMst.KYSID
        lblKYS_MEI.Text = KYSMst.KYSMei
    End Sub

    ''' <summary>
    ''' Opens the user search with the same flag and disable pattern as the other search buttons.
    ''' </summary>
    Private Sub btnTanto_Click(sender As Object, e As EventArgs) Handles btnTanto.Click
        If ShowUserKensaku = False Then
            Dim Frm As New frmUser(Me, 0, 1, -1)
            Frm.Owner = Me
            Frm.Show()
            Frm.Activate()
        End If
        'この画面は無効状態にする
        Me.Enabled = False
    End Sub

    Public Property ShowUserKensaku() As Boolean
        Get
            Return _ShowUserKensaku
        End Get
        Set(ByVal value As Boolean)
            _ShowUserKensaku = value
        End Set
    End Property


    ''' <summary>
    ''' Runs only after txtBUKKEN_NO_Validating has accepted the number. GetBukkenNo's result is
    ''' split on commas: the first part goes to the property ID label and the second to the name.
    ''' ctlRoomNo must run before _beforeBukkenNo is updated so that it still sees the old number.
    ''' For example, old "12" and new "15" clears the room, and then the stored number becomes "15".
    ''' </summary>
    Public Sub txtBUKKEN_NO_Validated(sender As Object, e As EventArgs) Handles txtBUKKEN_NO.Validated


        '物件名の取得
        Dim objControle As New CommonControl
        If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
            Dim arrList As String() = objControle.GetBukkenNo(CInt(txtBUKKEN_NO.Text)).Split(","c)
            lblBUKKEN_ID.Text = IIf(String.IsNullOrWhiteSpace(arrList(0)), "", arrList(0))
            lblBUKKEN_MEI.Text = IIf(String.IsNullOrWhiteSpace(arrList(1)), "", arrList(1))
        Else
            lblBUKKEN_ID.Text = ""
            lblBUKKEN_MEI.Text = ""
            ' Clearing the stored number means that re-entering any property later counts as a
            ' change.
            _beforeBukkenNo = ""
        End If

        ctlRoomNo()

        If _beforeBukkenNo <> txtBUKKEN_NO.Text Then
            _beforeBukkenNo = txtBUKKEN_NO.Text
        End If
    End Sub

    ''' <summary>
    ''' Public entry that fills the property from a selection object, reading BukkenNO, BukkenMei
    ''' and BukkenID late bound. Setting the text does not run validation, so ctlRoomNo is called
    ''' here to enable the room controls and clear a room left from another property.
    ''' </summary>
    Public Sub txtBUKKEN_NO_Edit(ByVal sBukkenList As Object)
        txtBUKKEN_NO.Text = sBukkenList.BukkenNO
        lblBUKKEN_MEI.Text = sBukkenList.BukkenMei
        lblBUKKEN_ID.Text = sBukkenList.BukkenID

        ctlRoomNo()

        If _beforeBukkenNo <> txtBUKKEN_NO.Text Then
            _beforeBukkenNo = txtBUKKEN_NO.Text
        End If
    End Sub

    ''' <summary>
    ''' With a property number, the room controls are enabled, and an existing room is cleared only
    ''' when the number differs from _beforeBukkenNo. Without one, the room and its ID are cleared
    ''' and the controls disabled. This method does not update _beforeBukkenNo; its callers do that
    ''' afterwards.
    ''' </summary>
    Private Sub ctlRoomNo()
        If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
            txtROOM_NO.Enabled = True
            btnLst.Enabled = True
            lstROOM_NO.Enabled = True

            If _beforeBukkenNo <> txtBUKKEN_NO.Text Then
                If Not String.IsNullOrWhiteSpace(txtROOM_NO.Text) Then
                    txtROOM_NO.Text = ""
                    lblROOM_ID.Text = ""
                End If
            End If
        Else
            txtROOM_NO.Text = ""
            lblROOM_ID.Text = ""
            txtROOM_NO.Enabled = False
            btnLst.Enabled = False
            lstROOM_NO.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' A non-empty ID must resolve to a user name; otherwise E0100 is shown and Cancel keeps focus
    ''' in the box. The label is set from the lookup result, so an empty or unknown ID leaves it
    ''' blank.
    ''' </summary>
    Private Sub txtTANTO_ID_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtTANTO_ID.Validating
        Dim objControle As New CommonControl
        Dim Msg As New CommonMsg
        Dim strTantoName As String = ""
        If Not String.IsNullOrWhiteSpace(txtTANTO_ID.Text) Then
            strTantoName = objControle.GetTantoMei(txtTANTO_ID.Text, 0)
            If String.IsNullOrWhiteSpace(strTantoName) Then
                Msg.DispMsg("E0100", _strDefaultFormText, txtTANTO_ID.Text, "ユーザマスタ", "", "", "")
                e.Cancel = True
                txtTANTO_ID.SelectAll()
            End If
        End If
        lblTANTO_MEI.Text = strTantoName
    End Sub

    ''' <summary>
    ''' Blocks leaving the box when the contract ID is not found. CInt converts the text, so the box
    ''' is expected to hold digits only.
    ''' </summary>
    Private Sub txtKEIYAKU_ID_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtKEIYAKU_ID.Validating
        Dim objControle As New CommonControl
        Dim msg As New CommonMsg

        '契約IDの存在チェック
        If Not String.IsNullOrWhiteSpace(txtKEIYAKU_ID.Text) Then
            Dim drKeiyaku As DataTable = GetKeiyakuID(CInt(txtKEIYAKU_ID.Text))
            If drKeiyaku.Rows.Count = 0 Then
                msg.DispMsg("E0100", _strDefaultFormText, txtKEIYAKU_ID.Text, "契約情報", "", "", "")
                e.Cancel = True
                txtKEIYAKU_ID.SelectAll()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validated follows only an uncancelled Validating, so a non-empty ID here was just found and
    ''' Rows(0) exists. The contract's property, room and tenant are copied over, _beforeBukkenNo is
    ''' synced so the room is kept, and the room controls are enabled. An emptied ID clears all
    ''' those dependent fields.
    ''' </summary>
    Private Sub txtKEIYAKU_ID_Validated(sender As Object, e As System.EventArgs) Handles txtKEIYAKU_ID.Validated

        '契約IDの存在チェック
        If Not String.IsNullOrWhiteSpace(txtKEIYAKU_ID.Text) Then
            Dim drKeiyaku As DataTable = GetKeiyakuID(CInt(txtKEIYAKU_ID.Text))
            lblKY_SEQ.Text = drKeiyaku.Rows(0)("KY_SEQ")
            lblBUKKEN_ID.Text = drKeiyaku.Rows(0)("BUKKEN_ID")
            txtBUKKEN_NO.Text = drKeiyaku.Rows(0)("BUKKEN_NO")
            lblBUKKEN_MEI.Text = drKeiyaku.Rows(0)("BUKKEN_MEI")
            lblROOM_ID.Text = drKeiyaku.Rows(0)("ROOM_ID")
            txtROOM_NO.Text = drKeiyaku.Rows(0)("ROOM_NO")
            txtKYS_ID.Text = drKeiyaku.Rows(0)("KYS_ID")
            lblKYS_MEI.Text = drKeiyaku.Rows(0)("KYS_MEI")
            _beforeBukkenNo = txtBUKKEN_NO.Text
            txtROOM_NO.Enabled = True
            btnLst.Enabled = True
            lstROOM_NO.Enabled = True
        Else
            lblKY_SEQ.Text = ""
            txtBUKKEN_NO.Text = ""
            lblBUKKEN_MEI.Text = ""
            lblBUKKEN_ID.Text = ""
            txtROOM_NO.Text = ""
            lblROOM_ID.Text = ""
            txtKYS_ID.Text = ""
            lblKYS_MEI.Text = ""
            _beforeBukkenNo = ""
            txtROOM_NO.Enabled = False
            btnLst.Enabled = False
            lstROOM_NO.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Integer Nothing is 0, so ID 0 returns an empty table without querying, and the Validating
    ''' handler reports it as not found. The query groups by every column except KY_SEQ and takes
    ''' MAX(KY_SEQ), giving the latest sequence per contract, property, room and tenant. Callers use
    ''' the first row. After an exception the message is shown and the empty table is returned.
    ''' </summary>
    Private Function GetKeiyakuID(ByVal intKeiyakuID As Integer) As DataTable
        Dim dtRet As New DataTable
        Dim sql As New System.Text.StringBuilder

        If intKeiyakuID = Nothing Then
            Return dtRet
        End If

        Try
            '契約情報存在チェック
            sql.Append("SELECT a.KEIYAKU_ID,MAX(a.KY_SEQ) AS KY_SEQ, a.BUKKEN_ID, a.ROOM_ID, " &
                       "b.BUKKEN_NO AS BUKKEN_NO, b.BUKKEN_MEI AS BUKKEN_MEI, ")
            sql.Append("c.ROOM_NO AS ROOM_NO, c.OWNER_ID AS OWNER_ID, " &
                       "d.OWNER_MEI AS OWNER_MEI, " &
                       "e.KYS_ID AS KYS_ID, e.KYS_MEI AS KYS_MEI ")
            sql.Append("FROM T_KEIYAKU a ")
            sql.Append("JOIN T_BUKKEN b ON a.BUKKEN_ID = b.BUKKEN_ID ")
            sql.Append("JOIN T_ROOM c ON a.BUKKEN_ID = c.BUKKEN_ID AND a.ROOM_ID = c.ROOM_ID ")
            sql.Append("LEFT JOIN M_OWNER d ON c.OWNER_ID = d.OWNER_ID ")
            sql.Append("LEFT JOIN M_KYS e ON a.KYS_ID = e.KYS_ID ")
            sql.Append("WHERE a.KEIYAKU_ID = @KEIYAKU_ID ")
            sql.Append("GROUP BY a.KEIYAKU_ID, a.BUKKEN_ID, a.ROOM_ID, b.BUKKEN_NO, b.BUKKEN_MEI, c.ROOM_NO, c.OWNER_ID, d.OWNER_MEI, e.KYS_ID, e.KYS_MEI")

            Dim paramList As DataTable = CreateParamDataTable()
            AddParamDataTable(paramList, "@KEIYAKU_ID", SqlDbType.Int, intKeiyakuID)

            dtRet = GetDataTable(sql.ToString, paramList)
            ' Here the statement text is logged only when the log level is DEBUG.
            If csLog4NetLvl.Equals("DEBUG") Then
                Dim Logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
                Logger.Info(mdlCommandTextWithParameters)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim Logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            Logger.Error(ex.StackTrace)
        End Try

        Return dtRet
    End Function


    ''' <summary>
    ''' Public entry that fills the contract, property, room and tenant fields from a selection
    ''' object read by late binding. Syncing _beforeBukkenNo keeps the room when the property box is
    ''' validated later.
    ''' </summary>
    Public Sub txtKEIYAKU_ID_Edit(ByVal sKeiyakuList As Object)
        txtKEIYAKU_ID.Text = sKeiyakuList.KeiyakuID
        lblKY_SEQ.Text = sKeiyakuList.KYSEQ
        txtBUKKEN_NO.Text = sKeiyakuList.BukkenNO
        lblBUKKEN_MEI.Text = sKeiyakuList.BukkenMei
        lblBUKKEN_ID.Text = sKeiyakuList.BukkenID
        lblROOM_ID.Text = sKeiyakuList.RoomID
        txtROOM_NO.Text = sKeiyakuList.RoomNO
        txtKYS_ID.Text = sKeiyakuList.KYSID
        lblKYS_MEI.Text = sKeiyakuList.KYSMei
        _beforeBukkenNo = txtBUKKEN_NO.Text
        txtROOM_NO.Enabled = True
        btnLst.Enabled = True
        lstROOM_NO.Enabled = True
    End Sub

    ''' <summary>
    ''' Only checks that GetBukkenNo finds the number; the ID and name labels are filled in the
    ''' Validated handler.
    ''' </summary>
    Private Sub txtBUKKEN_NO_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtBUKKEN_NO.Validating
        Dim objControle As New CommonControl
        Dim msg As New CommonMsg
        If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
            If String.IsNullOrWhiteSpace(objControle.GetBukkenNo(CInt(txtBUKKEN_NO.Text))) Then
                msg.DispMsg("E0100", _strDefaultFormText, txtBUKKEN_NO.Text, "物件情報", "", "", "")
                e.Cancel = True
                txtBUKKEN_NO.SelectAll()
            End If
        End If

    End Sub

    ''' <summary>
    ''' GetRoomNo takes the room number and the property ID, and its result is stored as the room
    ''' ID, blank when not found. CInt needs lblBUKKEN_ID to hold a number; the property handlers
    ''' fill it before the room box is enabled.
    ''' </summary>
    Private Sub txtROOM_NO_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtROOM_NO.Validating
        Dim objControle As New CommonControl
        Dim msg As New CommonMsg
        Dim strRoomNo As String = ""
        If Not String.IsNullOrWhiteSpace(txtROOM_NO.Text) Then
            strRoomNo = objControle.GetRoomNo(txtROOM_NO.Text, CInt(lblBUKKEN_ID.Text))
            If String.IsNullOrWhiteSpace(strRoomNo) Then
                msg.DispMsg("E0100", _strDefaultFormText, txtROOM_NO.Text, "部屋情報", "", "", "")
                e.Cancel = True
                txtROOM_NO.SelectAll()
            End If
        End If
        lblROOM_ID.Text = strRoomNo
    End Sub


    Private Sub btnLst_Click(sender As Object, e As EventArgs) Handles btnLst.Click

        GetRoomNo()

    End Sub

    ''' <summary>
    ''' Lists the property's rooms with DFG = 0 in the drop-down list. Height is 17 per row plus two
    ''' rows of margin, capped at 130. For example, 3 rooms give (3+2)*17 = 85 and 5 rooms give 119,
    ''' while 6 would give 136, so 130 is used. With no rooms the list is left as it was.
    ''' </summary>
    Private Function GetRoomNo() As Boolean
        Dim Logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim sql As New System.Text.StringBuilder
        sql.Clear()
        sql.Append("SELECT ROOM_NO ")
        sql.Append("FROM T_ROOM ")
        sql.Append("WHERE BUKKEN_ID = @BUKKEN_ID ")
        sql.Append("AND DFG = 0")

        Dim param As DataTable = CreateParamDataTable()
        AddParamDataTable(param, "@BUKKEN_ID", SqlDbType.Int, lblBUKKEN_ID.Text)


        Dim dt As DataTable
        dt = GetDataTable(sql.ToString, param)
        Logger.Info(mdlCommandTextWithParameters)

        If dt.Rows.Count > 0 Then
            If (dt.Rows.Count + 2) * 17 < 130 Then
                lstROOM_NO.Height = (dt.Rows.Count + 2) * 17
            Else
                lstROOM_NO.Height = 130
            End If

            lstROOM_NO.Visible = True
            lstROOM_NO.Enabled = True
            lstROOM_NO.DataSource = dt
            lstROOM_NO.DisplayMember = "ROOM_NO"
            ' Focus in the list lets its Leave handler hide it once the user moves elsewhere.
            lstROOM_NO.Focus()
        End If
    End Function

    ''' <summary>
    ''' Copying the text does not set lblROOM_ID; that happens in txtROOM_NO_Validating when focus
    ''' leaves the room box.
    ''' </summary>
    Private Sub lstROOM_NO_Click(sender As Object, e As EventArgs) Handles lstROOM_NO.Click
        txtROOM_NO.Text = lstROOM_NO.Text
        txtROOM_NO.Focus()

        lstROOM_NO.Visible = False 'リストを削除（非表示にしても再表示できない）

    End Sub

    ''' <summary>
    ''' Any key press, not only Enter, takes the current selection and closes the list.
    ''' </summary>
    Private Sub lstROOM_NO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lstROOM_NO.KeyPress
        txtROOM_NO.Text = lstROOM_NO.Text

        lstROOM_NO.Visible = False 'リストを削除（非表示にしても再表示できない）
    End Sub

    Private Sub lstROOM_NO_Leave(sender As Object, e As EventArgs) Handles lstROOM_NO.Leave
        lstROOM_NO.Visible = False 'リストを削除（非表示にしても再表示できない）
    End Sub

    ''' <summary>
    ''' Same lookup pattern as the user ID: an unknown tenant ID keeps focus and blanks the name.
    ''' CInt expects a numeric ID.
    ''' </summary>
    Private Sub txtKYS_ID_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtKYS_ID.Validating
        Dim objControle As New CommonControl
        Dim msg As New CommonMsg
        Dim strKYSMei As String = ""
        If Not String.IsNullOrWhiteSpace(txtKYS_ID.Text) Then
            strKYSMei = objControle.GetKYSMei(CInt(txtKYS_ID.Text), 0)
            If String.IsNullOrWhiteSpace(strKYSMei) Then
                msg.DispMsg("E0100", _strDefaultFormText, txtKYS_ID.Text, "契約者マスタ", "", "", "")
                e.Cancel = True
                txtKYS_ID.SelectAll()
            End If
        End If
        lblKYS_MEI.Text = strKYSMei
    End Sub

    ''' <summary>
    ''' Steps run in a fixed order: confirmation for the mode, input checks, start log, database
    ''' work, result message, end log, then closing on success. Only a No answer stops at the
    ''' confirmation. A failed start log stops before any data changes. A failed end log returns
    ''' without closing even though the data was already saved.
    ''' </summary>
    Private Sub BtnExc_Click(sender As Object, e As EventArgs) Handles btnExc.Click
        Dim msg As New CommonMsg

        Dim Logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        CreateCustomLog(_log4netLogName)

        Dim resultExist As Integer
        Try
            Dim result As System.Windows.Forms.DialogResult

            '-----実行確認-----
            Select Case intMode
                Case 1
                    result = msg.DispMsg("Q0001", _strDefaultFormText, "", "", "", "", "")
                Case 2
                    result = msg.DispMsg("Q0003", _strDefaultFormText, "", "", "", "", "")
                Case 3
                    result = msg.DispMsg("Q0002", _strDefaultFormText, "", "", "", "", "")
                Case Else
                    msg.DispMsg("E0028", _strDefaultFormText, "処理モードが不正なため実行確認メッセージの表示", "", "", "", "")

                    Exit Sub
            End Select
            'キャンセルなら終了
            If result = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            '-----データチェック-----
            If Not SaveDataCheck() Then
                Exit Sub
            End If

            '-----操作ログ出力(処理開始)-----
            If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, btnExc.Text & "処理開始")) = False Then
                msg.DispMsg("E0001", _strDefaultFormText, "操作ログ", "", "", "", "")
                Exit Sub
            End If

            '-----処理の実行-----
            Select Case intMode
                Case 1
                    ' InsertSQL, UpdateSQL and DeleteSQL return 0 for success and 9 for failure.
                    resultExist = InsertSQL()
                Case 2
                    resultExist = UpdateSQL()
                Case 3
                    resultExist = DeleteSQL()
            End Select

            '-----完了メッセージの表示-----
            Select Case resultExist
                Case 0
                    msg.DispMsg("I0002", Me.Text, Me.Text, "", "", "", "")

                    ' The form is reset after an insert or update; a delete leaves nothing to
                    ' show. On success the form closes shortly after this anyway.
                    Select Case intMode
                        Case 3
                        Case 1
                            SetIns()
                        Case 2
                            SetUpd()
                    End Select

                Case 9
                    msg.DispMsg("E0028", _strDefaultFormText, _strDefaultFormText, "", "", "", "")
                    '-----操作ログ出力(異常終了)-----
                    If FuncOperationLog(CreateOperationLog(2, _strDefaultFormText, "異常終了：" & btnExc.Text & "処理")) = False Then
                        msg.DispMsg("E0001", _strDefaultFormText, "操作ログ", "", "", "", "")
                        Exit Sub
                    End If
            End Select

            '-----操作ログ出力(処理終了)-----
            If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, btnExc.Text & "処理終了")) = False Then
                msg.DispMsg("E0001", _strDefaultFormText, "操作ログ", "", "", "", "")
                Exit Sub
            End If

            '-----処理が正常終了した時,閉じる-----
            If resultExist = 0 Then
                BtnEnd_Click(sender, e)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Logger.Error(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Delete mode skips every check and returns True. For insert and update, the first missing
    ''' required field shows E0002 and receives focus, so fields are checked in screen order. The
    ''' tenant must equal the one on the detail form. GetKeiyaku must confirm that the contract
    ''' belongs to the chosen property, and to the room when a room ID is known.
    ''' </summary>
    Private Function SaveDataCheck() As Boolean
        Dim msg As New CommonMsg
        Dim objControl As New CommonControl
        Dim objCommon As New Common

        Try
            If intMode = 1 OrElse intMode = 2 Then
                'データ項目のチェック
                '更新時変更なければ処理終了
                If intMode = 2 AndAlso Not _flgDirty Then
                    msg.DispMsg("W0101", _strDefaultFormText)
                    Return False
                End If

                If String.IsNullOrWhiteSpace(txtDEPOSIT_DATE.Text) Then
                    msg.DispMsg("E0002", _strDefaultFormText, "預り日")
                    txtDEPOSIT_DATE.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(txtDEPOSIT_GAKU.Text) Then
                    msg.DispMsg("E0002", _strDefaultFormText, "預り金額")
                    txtDEPOSIT_GAKU.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(cmbNYUKIN_KBN.Text) Then
                    msg.DispMsg("E0002", _strDefaultFormText, "入金区分")
                    cmbNYUKIN_KBN.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(txtKEIYAKU_ID.Text) Then
                    msg.DispMsg("E0002", _strDefaultFormText, "契約ID")
                    txtKEIYAKU_ID.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
                    msg.DispMsg("E0002", _strDefaultFormText, "物件")
                    txtBUKKEN_NO.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(txtROOM_NO.Text) Then
                    msg.DispMsg("E0002", _strDefaultFormText, "部屋")
                    txtROOM_NO.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(txtKYS_ID.Text) Then
                    msg.DispMsg("E0002", _strDefaultFormText, "契約者")
                    txtKYS_ID.Focus()
                    Return False
                End If

                ' The text comparison is exact, so the entry must be for the tenant the detail
                ' form is showing.
                If Not txtKYS_ID.Text = _frmKazyoDetail.txtKYS_ID.Text Then
                    msg.DispMsg("E0103", _strDefaultFormText, "契約者", "")
                    txtKYS_ID.Focus()
                    Return False
                End If

                '契約情報存在チェック
                If Not String.IsNullOrWhiteSpace(txtKEIYAKU_ID.Text) Then
                    If GetKeiyaku() = False Then
                        msg.DispMsg("E0143", _strDefaultFormText, "契約情報")
                        txtKEIYAKU_ID.SelectAll()
                        txtKEIYAKU_ID.Focus()
                        Return False
                    End If
                End If

            End If

            Return True
        Catch ex As Exception
            msg.DispMsg("E0028", _strDefaultFormText, "入力データチェック")
            Dim Logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            Logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True when T_KEIYAKU has a row for the contract ID with the shown property ID. The
    ''' room filter and its parameter are added together only when lblROOM_ID is not blank, so the
    ''' SQL text and the parameters stay matched.
    ''' </summary>
    Private Function GetKeiyaku() As Boolean
        Dim msg As New CommonMsg

        Dim Logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim objFormat As New CommonFormat

            Dim sql As New System.Text.StringBuilder
            sql.Append("SELECT KEIYAKU_ID, BUKKEN_ID, ROOM_ID ")
            sql.Append("FROM T_KEIYAKU ")
            sql.Append("WHERE KEIYAKU_ID = @KEIYAKU_ID ")
            sql.Append("AND BUKKEN_ID = @BUKKEN_ID ")
            If Not String.IsNullOrWhiteSpace(lblROOM_ID.Text) Then
                sql.Append("AND ROOM_ID = @ROOM_ID ")
            End If

            Dim param As DataTable = CreateParamDataTable()
            AddParamDataTable(param, "@KEIYAKU_ID", SqlDbType.Int, txtKEIYAKU_ID.Text)
            AddParamDataTable(param, "@BUKKEN_ID", SqlDbType.Int, lblBUKKEN_ID.Text)
            If Not String.IsNullOrWhiteSpace(lblROOM_ID.Text) Then
                AddParamDataTable(param, "@ROOM_ID ", SqlDbType.Int, lblROOM_ID.Text)
            End If

            Dim dt As DataTable = GetDataTable(sql.ToString, param)
            Logger.Info(mdlCommandTextWithParameters)

            If dt.Rows.Count = 0 Then   '契約情報がない
                Return False
            End If

            Return True
        Catch ex As Exception
            msg.DispMsg("E0028", _strDefaultFormText, "契約情報の取得", "", "", "", "")
            Logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' One timestamp from GetDateTime serves as both CREATEDATE and UPDATETIME. The ID is drawn
    ''' inside the transaction, the row is written, and the commit happens only if the insert
    ''' succeeded. ConnectionClose runs in Finally on every path, early returns included.
    ''' </summary>
    Private Function InsertSQL() As Integer
        Dim Logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim msg As New CommonMsg
            Dim myObj As New Common
            Dim strQueryTimeout As String

            Dim dtmWHENS As DateTime = myObj.GetDateTime()

            'DB接続
            If Not ConnectionSet(Nothing) Then
                Return 9
            End If

            strQueryTimeout = GetDBCommandTimeOutSet()
            Using cmd As New SqlClient.SqlCommand
                'トランザクション
                Dim cnttran As SqlClient.SqlTransaction = Con.BeginTransaction
                ' The command is bound to the shared connection and transaction, so every helper
                ' that receives it runs inside the same transaction.
                cmd.Connection = Con
                cmd.Transaction = cnttran

                '採番
                Dim decID As Decimal = Decimal.Parse(CStr(-1))

                decID = getSeq(cmd)
                If decID = -1 Then   '採番エラー
                    MessageBox.Show("採番取得エラー")
                    Logger.Error("採番取得エラー")
                    Return 9
                End If

                '過剰金登録
                If SetSurplus(cmd, dtmWHENS, strQueryTimeout, decID) Then
                    cnttran.Commit()
                Else
                    cnttran.Rollback()
                    Return 9
                End If

                Return 0

            End Using
        Catch ex As Exception
            Logger.Error(ex.StackTrace)
            Return 9
        Finally
            ConnectionClose()
        End Try
    End Function

    '連番取得
    Private Function getSeq(ByVal command As SqlClient.SqlCommand) As Decimal

        Dim sql As New System.Text.StringBuilder
        Dim paramList As DataTable
        Dim dt As DataTable
        Dim decNoSeq As Decimal = Decimal.Parse(CStr(-1))
        Try
            paramList = CreateParamDataTable()
            sql.Append("SELECT NEXT VALUE FOR seq_SURPLUS_ID AS SEQ")
            dt = GetDataTable(command, sql.ToString, paramList)

            If dt.Rows.Count <> 1 Then
                Return decNoSeq
            Else
                Return Decimal.Parse(dt.Rows(0)("SEQ"))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim Logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            Logger.Error(ex.StackTrace)
            Return decNoSeq
        Finally
            dt = Nothing
        End Try
    End Function

    ''' <summary>
    ''' The column list and the value list must stay in the same order and count, 18 each.
    ''' AddParamDataTable_Surplus supplies 13 parameters shared with the update, and the five
    ''' insert-only ones are added here: item, target, payment ID, creator and creation time.
    ''' Failure logs the statement and returns False so that InsertSQL rolls back.
    ''' </summary>
    Private Function SetSurplus(command As SqlClient.SqlCommand, createDate As DateTime, strTimeout As String, _seq As Decimal) As Boolean

        Dim Logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            'パラメータの設定

            Dim sql As New System.Text.StringBuilder

            '過剰金
            sql.Append("INSERT INTO T_SURPLUS ")
            sql.Append("(SURPLUS_ID") '１
            sql.Append(",SURPLUS_DATE")
            sql.Append(",NYUKIN_ITEM")
            sql.Append(",NYUKIN_KBN")
            sql.Append(",SURPLUS_GAKU")
            sql.Append(",SURPLUS_TARGET")   '20210127追加
            sql.Append(",SURPLUS_TARGET_ID")
            sql.Append(",BUKKEN_ID")
            sql.Append(",ROOM_ID")
            sql.Append(",KEIYAKU_ID")
            sql.Append(",KY_SEQ")
            sql.Append(",SURPLUS_TANTO_ID")
            sql.Append(",BIKO")
            sql.Append(",NYUKIN_ID")
            sql.Append(",CREATEID")
            sql.Append(",CREATEDATE")
            sql.Append(",UPDATEID")
            sql.Append(",UPDATETIME")       '//2021/04/20 v1.5
            sql.Append(" ) VALUES ")
            sql.Append("(@SURPLUS_ID")   '１
            sql.Append(",@SURPLUS_DATE")
            sql.Append(",@NYUKIN_ITEM")
            sql.Append(",@NYUKIN_KBN")
            sql.Append(",@SURPLUS_GAKU")
            sql.Append(",@SURPLUS_TARGET")      '20210127追加
            sql.Append(",@SURPLUS_TARGET_ID")
            sql.Append(",@BUKKEN_ID")
            sql.Append(",@ROOM_ID")
            sql.Append(",@KEIYAKU_ID")
            sql.Append(",@KY_SEQ")
            sql.Append(",@SURPLUS_TANTO_ID")
            sql.Append(",@BIKO")
            sql.Append(",@NYUKIN_ID")
            sql.Append(",@CREATEID")
            sql.Append(",@CREATEDATE")
            sql.Append(",@UPDATEID")    '//2021/04/20 v1.5
            sql.Append(",@UPDATETIME")    '//2021/04/20 v1.5
            sql.Append(" ) ")

            Dim param As DataTable = CreateParamDataTable()
            AddParamDataTable_Surplus(param, createDate, _seq)
            AddParamDataTable(param, "@NYUKIN_ITEM", SqlDbType.SmallInt, 6920)      '修繕差引額
            AddParamDataTable(param, "@SURPLUS_TARGET", SqlDbType.SmallInt, 100)
            AddParamDataTable(param, "@NYUKIN_ID", SqlDbType.Int, "")
            AddParamDataTable(param, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(param, "@CREATEDATE", SqlDbType.DateTime2, createDate)

            '過剰金登録
            If Not ExecSqlCommand(command, sql.ToString, param, strTimeout) Then
                Logger.Info(mdlCommandTextWithParameters)
                Return False
            End If

            Logger.Info(mdlCommandTextWithParameters)

            Return True
        Catch ex As Exception
            Logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds the parameters shared by insert and update, taking the values as control text except
    ''' for the ID and the timestamp. _seq is the new ID on insert and the existing one on update.
    ''' Exceptions are rethrown to the caller's handler.
    ''' </summary>
    Private Function AddParamDataTable_Surplus(ByRef dt As DataTable,
                                             createDate As DateTime,
                                             _seq As Decimal) As Boolean

        Try
            '過剰金
            AddParamDataTable(dt, "@SURPLUS_ID", SqlDbType.Int, Decimal.ToInt32(_seq))
            AddParamDataTable(dt, "@SURPLUS_DATE", SqlDbType.DateTime2, txtDEPOSIT_DATE.Text)
            ' When no item is selected, an empty string is passed in place of the code.
            AddParamDataTable(dt, "@NYUKIN_KBN", SqlDbType.SmallInt, IIf(IsNothing(cmbNYUKIN_KBN.SelectedValue), "", cmbNYUKIN_KBN.SelectedValue))
            AddParamDataTable(dt, "@SURPLUS_GAKU", SqlDbType.Decimal, txtDEPOSIT_GAKU.Text)
            AddParamDataTable(dt, "@SURPLUS_TARGET_ID", SqlDbType.Int, txtKYS_ID.Text)
            AddParamDataTable(dt, "@BUKKEN_ID", SqlDbType.Int, lblBUKKEN_ID.Text)
            AddParamDataTable(dt, "@ROOM_ID", SqlDbType.Int, lblROOM_ID.Text)
            AddParamDataTable(dt, "@KEIYAKU_ID", SqlDbType.Int, txtKEIYAKU_ID.Text)
            AddParamDataTable(dt, "@KY_SEQ", SqlDbType.Int, lblKY_SEQ.Text)
            AddParamDataTable(dt, "@SURPLUS_TANTO_ID", SqlDbType.Int, txtTANTO_ID.Text)
            AddParamDataTable(dt, "@BIKO", SqlDbType.VarChar, txtBIKO.Text)

            AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)           '更新者ID
            AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)     '更新日時

            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Locks and checks the row, then updates it, in one transaction; failure of either step rolls
    ''' back. The dirty flag is cleared after the commit, so the form counts as unchanged.
    ''' </summary>
    Private Function UpdateSQL() As Integer
        Dim Logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim myObj As New Common
            Dim strQueryTimeout As String

            Dim dtmWHENS As DateTime = myObj.GetDateTime()

            ' Decimal.Parse throws on a non-numeric key, and the Catch then returns 9.
            Dim decSURPLUS_ID As Decimal = Decimal.Parse(_SURPLUS_ID)

            'DB接続
            If Not ConnectionSet(Nothing) Then
                Return 9
            End If

            strQueryTimeout = GetDBCommandTimeOutSet()
            Using cmd As New SqlClient.SqlCommand
                'トランザクション
                Dim cnttran As SqlClient.SqlTransaction = Con.BeginTransaction
                cmd.Connection = Con
                cmd.Transaction = cnttran

                'T_SURPLUSをロック
                Dim bolRet As Boolean = LockSurplus(cmd)

                '過剰金を更新
                If bolRet Then
                    bolRet = UpdSurplus(cmd, dtmWHENS, strQueryTimeout, decSURPLUS_ID)
                End If

                If bolRet Then
                    cnttran.Commit()
                    _flgDirty = False
                    Return 0
                Else
                    cnttran.Rollback()
                    Return 9
                End If
            End Using

        Catch ex As Exception
            Logger.Error(ex.StackTrace)
            Return 9
        Finally
            ConnectionClose()
        End Try
    End Function

    '過剰金をロックする
    Private Function LockSurplus(command As SqlClient.SqlCommand) As Boolean

        Dim Logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim msg As New CommonMsg

        Try
            Dim objFormat As New CommonFormat

            Dim sql As New System.Text.StringBuilder

            Dim param As DataTable = CreateParamDataTable()
            AddParamDataTable(param, "@SURPLUS_ID", SqlDbType.Int, _SURPLUS_ID)

            sql.Append("SELECT UPDATETIME FROM T_SURPLUS WITH(UPDLOCK, ROWLOCK, NOWAIT) ")
            sql.Append("WHERE SURPLUS_ID = @SURPLUS_ID ")

            Dim dt As DataTable = GetDataTable(command, sql.ToString, param)

            Logger.Info(mdlCommandTextWithParameters)

            If dt.Rows.Count <> 1 Then   'ロック失敗
                msg.DispMsg("E0028", _strDefaultFormText, "テーブルロック", "", "", "", "")
                Logger.Error(msg.GetMsg("E0028", "テーブルロック", "", "", "", ""))
                Return False
            End If

            If Not _beforeUpdateTime.Equals(objFormat.CNGStringDateTime(dt.Rows(0)("UPDATETIME"))) Then             'ロック前と更新日時が一致しない場合は異常終了とする
                msg.DispMsg("E0015", _strDefaultFormText, "", "", "", "", "")
                Logger.Error(msg.GetMsg("E0015", "", "", "", "", ""))
                Return False
            End If

            Return True
        Catch ex As Exception
            msg.DispMsg("E0028", Me.Text, "過剰金情報のロック", "", "", "", "")
            Logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    '過剰金を更新する
    Private Function UpdSurplus(command As SqlClient.SqlCommand, createDate As DateTime, strTimeout As String, _seq As Decimal) As Boolean

        Dim Logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim msg As New CommonMsg

        Try
            Dim sql As New System.Text.StringBuilder
            sql.Append("UPDATE T_SURPLUS SET ")
            sql.Append("SURPLUS_DATE = @SURPLUS_DATE")
            sql.Append(",NYUKIN_KBN = @NYUKIN_KBN")
            sql.Append(",SURPLUS_GAKU = @SURPLUS_GAKU")
            sql.Append(",SURPLUS_TARGET_ID = @SURPLUS_TARGET_ID")
            sql.Append(",BUKKEN_ID = @BUKKEN_ID")
            sql.Append(",ROOM_ID = @ROOM_ID")
            sql.Append(",KEIYAKU_ID = @KEIYAKU_ID")
            sql.Append(",KY_SEQ = @KY_SEQ")
            sql.Append(",SURPLUS_TANTO_ID = @SURPLUS_TANTO_ID")
            sql.Append(",BIKO = @BIKO")
            sql.Append(",UPDATEID = @UPDATEID")
            sql.Append(",UPDATETIME = @UPDATETIME")
            sql.Append(" WHERE SURPLUS_ID = @SURPLUS_ID ")

            Dim param As DataTable = CreateParamDataTable()
            AddParamDataTable_Surplus(param, createDate, _seq)

            If Not ExecSqlCommand(command, sql.ToString, param, strTimeout) Then
                Logger.Info(mdlCommandTextWithParameters)
                Return False
            End If

            Logger.Info(mdlCommandTextWithParameters)

            Return True
        Catch ex As Exception
            msg.DispMsg("E0028", _strDefaultFormText, "過剰金情報の更新", "", "", "", "")
            Logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The lock check, the delete and, for a record with a payment ID in the hidden txtNYUKIN_ID,
    ''' the import-row update all run in one transaction. If any later step fails, the delete is
    ''' rolled back as well.
    ''' </summary>
    Private Function DeleteSQL() As Integer
        Dim Logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim myObj As New Common
            Dim strQueryTimeout As String

            'DB接続
            If Not ConnectionSet(Nothing) Then
                Return 9
            End If

            strQueryTimeout = GetDBCommandTimeOutSet()
            Using cmd As New SqlClient.SqlCommand
                'トランザクション
                Dim cnttran As SqlClient.SqlTransaction = Con.BeginTransaction
                cmd.Connection = Con
                cmd.Transaction = cnttran

                'T_SURPLUSをロック
                Dim bolRet As Boolean = LockSurplus(cmd)

                '過剰金を削除
                If bolRet Then
                    bolRet = DelSurplus(cmd, strQueryTimeout)
                End If

                '入金明細が存在する場合(一括入力からの過剰金)
                If Not String.IsNullOrWhiteSpace(txtNYUKIN_ID.Text) Then
                    If bolRet Then
                        bolRet = Upd_T_IMP_NYUKINM(cmd, strQueryTimeout, txtNYUKIN_ID.Text)
                    End If
                End If

                If bolRet Then
                    cnttran.Commit()
                    Return 0
                Else
                    cnttran.Rollback()
                    Return 9
                End If
            End Using

        Catch ex As Exception
            Logger.Error(ex.StackTrace)
            Return 9
        Finally
            ConnectionClose()
        End Try
    End Function

    ''' <summary>
    ''' Deletes by _SURPLUS_ID; DeleteSQL calls it only after LockSurplus has found the row with an
    ''' unchanged UPDATETIME.
    ''' </summary>
    Private Function DelSurplus(command As SqlClient.SqlCommand, strTimeout As String) As Boolean

        Dim Logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim msg As New CommonMsg

        Try
            Dim sql As New System.Text.StringBuilder

            sql.Append("DELETE FROM T_SURPLUS ")
            sql.Append("WHERE SURPLUS_ID = @SURPLUS_ID ")

            Dim param As DataTable = CreateParamDataTable()
            AddParamDataTable(param, "@SURPLUS_ID", SqlDbType.Int, _SURPLUS_ID)

            If Not ExecSqlCommand(command, sql.ToString, param, strTimeout) Then
                Logger.Info(mdlCommandTextWithParameters)
                Return False
            End If

            Logger.Info(mdlCommandTextWithParameters)

            Return True
        Catch ex As Exception
            msg.DispMsg("E0028", _strDefaultFormText, "過剰金情報の削除", "", "", "", "")
            Logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sets NYUKIN_TARGET to 3 on each T_IMP_NYUKINM row whose IMP_ID and SEQ_NO pair is listed in
    ''' T_IMP_RESULT for the payment ID. The pair is matched as one string with "@" between the
    ''' parts: IMP_ID 12 and SEQ_NO 3 become "12@3", which the separator keeps apart from IMP_ID 1
    ''' and SEQ_NO 23, "1@23". Decimal.Parse requires a numeric payment ID.
    ''' </summary>
    Private Function Upd_T_IMP_NYUKINM(command As SqlClient.SqlCommand, strTimeout As String, _NYUKIN_ID As String) As Boolean

        Dim Logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim msg As New CommonMsg

        Try
            Dim sql As New System.Text.StringBuilder

            sql.Append("UPDATE T_IMP_NYUKINM ")
            sql.Append("   SET NYUKIN_TARGET = " & CStr(3) & " ")
            sql.Append("WHERE CONVERT(varchar,IMP_ID)+'@'+CONVERT(varchar,SEQ_NO) IN (SELECT CONVERT(varchar,IMP_ID)+'@'+CONVERT(varchar,SEQ_NO) FROM T_IMP_RESULT WHERE NYUKIN_ID = @NYUKIN_ID ) ")

            Dim param As DataTable = CreateParamDataTable()
            AddParamDataTable(param, "@NYUKIN_ID", SqlDbType.Int, Decimal.Parse(_NYUKIN_ID))

            If Not ExecSqlCommand(command, sql.ToString, param, strTimeout) Then
                Logger.Info(mdlCommandTextWithParameters)
                Return False
            End If

            Logger.Info(mdlCommandTextWithParameters)

            Return True
        Catch ex As Exception
            msg.DispMsg("E0028", _strDefaultFormText, "過剰金情報の削除", "", "", "", "")
            Logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Re-enables the detail form and closes this one, then refreshes the detail form with setData
    ''' and selects its first row when it has a current row. The statements after Close still run
    ''' within this handler.
    ''' </summary>
    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        _frmKazyoDetail.Enabled = True
        Me.Close()
        '一覧に戻る時は、一覧を再表示する
        '一覧から詳細を表示したときはそこからここを呼んでいるので、Nothingはありえないと思う
        _frmKazyoDetail.setData()
        If Not _frmKazyoDetail.dgvDetail.CurrentRow Is Nothing Then
            _frmKazyoDetail.dgvDetail.Rows(0).Selected = True

        End If

    End Sub

    ''' <summary>
    ''' Re-enables the detail form however this form goes away, including through the window's close
    ''' box, which does not pass through BtnEnd_Click.
    ''' </summary>
    Private Sub FrmJishashiharaiEnt_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        _frmKazyoDetail.Enabled = True
    End Sub

    ''' <summary>
    ''' Uses the same format as DispSurplus, so "1234567" becomes "1,234,567". Reformatting can
    ''' repeat because Decimal.TryParse accepts the separators. Non-numeric text is cleared, and
    ''' SaveDataCheck then reports it as missing. MaxLength limits only typing, so the formatted
    ''' text can be longer than 9 characters.
    ''' </summary>
    Private Sub txtDEPOSIT_GAKU_Validated(sender As Object, e As EventArgs) Handles txtDEPOSIT_GAKU.Validated
        If Not String.IsNullOrWhiteSpace(txtDEPOSIT_GAKU.Text) Then
            Dim decDepositGaku As Decimal
            ' TryParse reads the text with the current culture's number format.
            If Decimal.TryParse(txtDEPOSIT_GAKU.Text, decDepositGaku) Then
                txtDEPOSIT_GAKU.Text = Format(decDepositGaku, "#,0")
            Else
                txtDEPOSIT_GAKU.Text = ""
            End If
        End If
    End Sub

End Class
