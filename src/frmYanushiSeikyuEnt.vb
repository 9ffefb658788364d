' Registers, updates or logically deletes one owner bill: a T_OWNER_SEIKYU header with one
' T_OWNER_SEIKYUM detail row at SEQ_NO 1. In the same transaction it moves the billed party's
' T_OWNER_URIKAKE balance by the same money. The constructor fixes the mode and IDs; Load wires
' change tracking, fills the combos, applies permissions and runs SetIns, SetUpd or SetDel, which
' clear the screen with Init and, for update and delete, load the bill through GetSeikyu and
' DispSeikyu. BtnExc_Click confirms, validates with SaveDataCheck, writes operation logs and calls
' InsertSQL, UpdateSQL or DeleteSQL, which return 0 on commit and 9 otherwise. Update and delete
' lock the header and compare its UPDATETIME with the value saved at load.
Imports System.ComponentModel
Imports System.Text
Imports log4net

''' <summary>
''' Entry form opened from frmYanushiSeikyu; the parent reference is kept so the parent can be
''' re-enabled and re-searched when this form finishes.
''' </summary>
Public Class frmYanushiSeikyuEnt

    ''' <summary>
    ''' Processing mode: 1 registers, 2 updates, 3 deletes. Any other value makes Load show E0028
    ''' without setting up the screen, and BtnExc_Click refuses to run.
    ''' </summary>
    Private ReadOnly intMode As Integer
    ''' <summary>
    ''' Custom log name handed to CreateCustomLog at load, on each execution and on each
    ''' billing-target validation.
    ''' </summary>
    Private ReadOnly _log4netLogName As String = "家主請求登録"
    ''' <summary>
    ''' Title used in every message box; the constructor takes the designer caption, then SetIns,
    ''' SetUpd or SetDel replace it with the mode's own title.
    ''' </summary>
    Private _strDefaultFormText As String
    Private _frmYanushiSeikyu As frmYanushiSeikyu
    ''' <summary>
    ''' Raised by ControlsChanged on any wired control change. SaveDataCheck stops a register or
    ''' update with W0101 while it is False. SetUpd clears it after loading and UpdateSQL clears it
    ''' after a commit, because filling the screen also fires the change events.
    ''' </summary>
    Private _flgDirty As Boolean = False
    ''' <summary>
    ''' Bill ID from the caller. The Optional Object argument is converted to Integer on assignment,
    ''' so an omitted argument becomes 0, which SaveDataCheck rejects for update and delete.
    ''' </summary>
    Private ReadOnly _seikyuOwnerID As Integer
    ''' <summary>
    ''' Holds SEIKYU_GAKU plus TAX_GAKU of the loaded bill. DispSeikyu is the only place that sets it, so it stays
    ''' 0 when registering.
    ''' </summary>
    Private _urikake As Integer
    ''' <summary>
    ''' Billing-target kind: 200 goes with the owner radio and M_OWNER, 310 with the gyosha radio
    ''' and M_KANREN_GYS. The constructor overwrites the -1 (an omitted argument gives 0), and
    ''' optYANUSHI_CheckedChanged keeps it in step with the radios afterwards.
    ''' </summary>
    Private _seikyuKBN As Integer = -1
    ''' <summary>
    ''' UPDATETIME of the loaded header as formatted by CNGStringDateTime; LockOwnerSeikyu compares
    ''' the locked row's value against it to detect changes made since load.
    ''' </summary>
    Private _beforeUpdateTime As String
    ''' <summary>
    ''' Stays False until Load finishes, so the tax combo handlers ignore the selection changes
    ''' caused by SetCmb, Init and DispSeikyu and do not recompute tax or toggle fields during
    ''' setup.
    ''' </summary>
    Private _flgFirstDisp As Boolean = False
    ''' <summary>
    ''' When True, the matching search button opens no new window, but it still disables this form;
    ''' the three flags are set through the public properties below.
    ''' </summary>
    Private _ShowOwnerKensaku As Boolean = False
    Private _ShowGyoshaKensaku As Boolean = False
    Private _ShowKeiyaku_kensaku As Boolean = False
    ''' <summary>
    ''' Target ID and issue flag passed by the caller; SetIns uses them only to prefill a new bill.
    ''' </summary>
    Private _seikyusakiID As String
    Private _seikyushoFLG As String

    ''' <summary>
    ''' Fields are copied before InitializeComponent and the caption is read after it, so
    ''' _strDefaultFormText starts as the designer title until the mode setup replaces it.
    ''' </summary>
    Public Sub New(ByVal frmOya As frmYanushiSeikyu, ByVal mode As Integer, Optional ByVal seikyuOwnerID As Object = Nothing, Optional ByVal seikyuKBN As Object = Nothing, Optional ByVal seikyusakiID As Object = Nothing, Optional ByVal seikyushoFLG As Object = Nothing)
        intMode = mode
        Me._seikyuOwnerID = seikyuOwnerID
        Me._seikyusakiID = seikyusakiID
        Me._seikyushoFLG = seikyushoFLG
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()
        Me._frmYanushiSeikyu = frmOya
        Me._seikyuKBN = seikyuKBN
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _strDefaultFormText = MyBase.Text
    End Sub

    ''' <summary>
    ''' Setup order matters: combos must have items before Init sets SelectedIndex 0, and
    ''' permissions are applied before the mode setup so SetUpd and SetDel can disable further
    ''' controls on top.
    ''' </summary>
    Private Sub FrmYanushiSeikyuEnt_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' With KeyPreview on, the form's KeyDown handler sees Enter before the focused control
        ' does.
        Me.KeyPreview = True 'キー入力をフォームで受け取る
        AddHandler Me.KeyDown, AddressOf FrmYanushiSeikyuEnt_KeyDown
        ' Only the form's direct children are passed; the loop in SetEvent does not descend into
        ' containers.
        SetEvent(Controls)

        Call CreateCustomLog(_log4netLogName)
        Call SetCmb()               'コンボボックスセット
        Call SosaKengen()           '操作権限設定
        Dim msgClass As New CommonMsg
        '処理モードにより表示設定
        Select Case intMode
            Case 1
                Call SetIns()
            Case 2
                Call SetUpd()
            Case 3
                Call SetDel()
            Case Else
                msgClass.DispMsg("E0028", Me.Text, "処理モードが不正なため家主請求登録の起動")
        End Select
        ' From here on, changes to the tax combos recompute the tax amount.
        _flgFirstDisp = True
    End Sub

    ''' <summary>
    ''' キー押下時処理
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">キーデータ</param>
    ''' <remarks></remarks>
    Private Sub FrmYanushiSeikyuEnt_KeyDown(sender As Object, e As KeyEventArgs)
        ' The control's ToString includes its type name, so grids, by type or by a dgv name, keep
        ' their own Enter handling.
        Dim con As Control = Me.ActiveControl
        Dim conName As String = ""
        If con IsNot Nothing Then
            conName = con.ToString()
        End If

        If conName.Contains("DataGridView") Or conName.Contains("dgv") Then Exit Sub

        'Enterキーでフォーカスを次に移動する
        If e.KeyCode = Windows.Forms.Keys.Enter Then
            ' Enter moves focus forward like Tab and Shift+Enter moves it backward; marking the
            ' key handled stops the control from also acting on it.
            Me.ProcessTabKey(Not e.Shift)
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' コントロールのイベント割当
    ''' </summary>
    ''' <param name="Controls">コントロール</param>
    ''' <remarks>イベント割当（テキストボックス内容変更、キー操作の判断）</remarks>
    Private Sub SetEvent(ByVal Controls As Object)
        ' Controls is typed Object, so the For Each is late bound; any collection of Control
        ' works.
        For Each con As Control In Controls
            If TypeOf con Is TextBox Then
                ' Text boxes whose ImeMode value is 3 get the numeric-only key filter, all others
                ' the general filter from Common; every text box also marks the form dirty on
                ' change.
                If CType(con, TextBox).ImeMode = 3 Then
                    AddHandler CType(con, TextBox).KeyPress, AddressOf NumericText_KeyPress
                Else
                    AddHandler CType(con, TextBox).KeyPress, AddressOf TextBox_KeyPress
                End If
                AddHandler CType(con, TextBox).TextChanged, AddressOf ControlsChanged
            End If

            If TypeOf con Is ComboBox Then
                AddHandler CType(con, ComboBox).SelectedValueChanged, AddressOf ControlsChanged
            End If

            ' The date picker is wired three ways, so a key press inside it marks the form dirty
            ' even when the date does not change.
            If TypeOf con Is NullableDateTimePicker2 Then
                AddHandler CType(con, NullableDateTimePicker2).ValueChanged, AddressOf ControlsChanged
                AddHandler CType(con, NullableDateTimePicker2).TextChanged, AddressOf ControlsChanged
                AddHandler CType(con, NullableDateTimePicker2).KeyDown, AddressOf ControlsChanged
            End If

            If TypeOf con Is RadioButton Then
                AddHandler CType(con, RadioButton).CheckedChanged, AddressOf ControlsChanged
            End If
        Next
    End Sub

    ''' <summary>
    ''' テキストボックス入力時処理
    ''' </summary>
    ''' <param name="Sender">イベント発生元</param>
    ''' <param name="e">キーデータ</param>
    ''' <remarks>半角英数字のみの入力を許容</remarks>
    Private Sub TextBox_KeyPress(ByVal sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        ' Delegates the key filtering to Common, which may cancel the key through e.
        Dim commonClass As New Common
        Call commonClass.TextBox_KeyPress(sender, e)
    End Sub


    ''' <summary>
    ''' テキストボックス入力時処理
    ''' </summary>
    ''' <param name="Sender">イベント発生元</param>
    ''' <param name="e">キーデータ</param>
    ''' <remarks>半角数字のみの入力を許容</remarks>
    Private Sub NumericText_KeyPress(ByVal sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim commonClass As New Common
        Call commonClass.NumericText_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' テキストボックス入力時処理
    ''' </summary>
    ''' <param name="Sender">イベント発生元</param>
    ''' <param name="e">キーデータ</param>
    ''' <remarks>半角数字、半角ハイフンのみの入力を許容</remarks>
    Private Sub NumericHyphenText_KeyPress(ByVal sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim commonClass As New Common
        Call commonClass.NumericHyphenText_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' 画面内に変更があったかのチェック
    ''' </summary>
    ''' <param name="sender">イベントの発生元</param>
    ''' <param name="e">イベントデータ</param>
    ''' <remarks>コントロールの内容が変更された時、フラグを上げる。</remarks>
    Private Sub ControlsChanged(ByVal sender As Object, e As EventArgs)
        ' Fires for any wired change, including those made by code during Init and DispSeikyu.
        _flgDirty = True
    End Sub

    ''' <summary>
    ''' コンボボックスの設定
    ''' </summary>
    ''' <remarks>コンボボックスの設定</remarks>
    Private Sub SetCmb()
        'コンボボックスセット
        Dim conditionList As New List(Of Integer)


        ' Entry-item codes handed to SetCmbNyukinkoumoku as its condition list; the codes
        ' themselves are defined outside this form.
        conditionList.Add(1)
        conditionList.Add(2)
        conditionList.Add(3)
        conditionList.Add(4)
        conditionList.Add(5)
        conditionList.Add(6)
        conditionList.Add(8)
        conditionList.Add(9)

        '入金項目
        Call Common.SetComboBox.SetCmbNyukinkoumoku(cmbNYUKIN_ITEM, True, conditionList)
        '税区分
        Call Common.SetComboBox.SetCmbKbn(cmbTAX_KBN, False, 22, 0)
        '消費税取得
        Call Common.SetComboBox.SetCmbTax(cmbTAX_RATE, True)
        '請求書発行フラグ
        Call Common.SetComboBox.SetCmbKbn(cmbSEIKYUSHO_HAKKO_FLG, False, 16, 0)
    End Sub

    ''' <summary>
    ''' 操作権限の設定
    ''' </summary>
    ''' <remarks>操作権限の設定</remarks>
    Private Sub SosaKengen()
        Dim cm As New Common
        ' Without the YANUSHI_SEIKYU_02 permission, every control whose name contains btn is
        ' disabled, execution and search buttons included.
        If Not cm.isSosakengen(sLoginInfo.LoginUserID, "YANUSHI_SEIKYU_02") Then
            For Each ctrl As Control In cm.GetAllControls(Me)
                If ctrl.Name.Contains("btn") Then
                    ctrl.Enabled = False
                End If
            Next
        End If
        ' Re-enabled unconditionally so the form can be closed whatever the permission result.
        btnEnd.Enabled = True       '一旦enableにする
    End Sub


    ''' <summary>
    ''' 表示設定(新規登録)
    ''' </summary>
    ''' <remarks>表示設定(新規登録)</remarks>
    Private Function SetIns() As Boolean
        Try
            Dim strOwnerMei As String
            Dim strGyousyaMei As String
            ' Register setup: clears the screen, picks the target kind, prefills the caller's
            ' target and issue flag, and starts with tax rate and tax amount locked until a tax
            ' kind is chosen.
            Me.Text = "家主請求(登録)"
            _strDefaultFormText = "家主請求(登録)"
            Init()
            Dim commonControlClass As New CommonControl
            ' Only 310 selects the gyosha radio; 200, 0 from an omitted argument and any other
            ' value select the owner radio.
            If _seikyuKBN = 310 Then
                Me.optGYOSHA.Checked = True
            Else
                Me.optYANUSHI.Checked = True
            End If
            ' Must follow the radio selection, because a change of radio state runs
            ' optYANUSHI_CheckedChanged, which blanks the ID and name.
            If String.IsNullOrWhiteSpace(_seikyusakiID) = False Then
                Me.txtSEIKYUSAKI_ID.Text = _seikyusakiID
                If optYANUSHI.Checked Then
                    ' The name is looked up in the master chosen by the radio; a blank result just
                    ' leaves the label empty here, and TxtSEIKYUSAKI_ID_Validating reports it when
                    ' focus leaves the box.
                    strOwnerMei = commonControlClass.GetOwnerMei(Me.txtSEIKYUSAKI_ID.Text, 0)
                    Me.lblSEIKYUSAKI_MEI.Text = strOwnerMei
                Else
                    If optGYOSHA.Checked Then
                        strGyousyaMei = commonControlClass.GetGYSMei(Me.txtSEIKYUSAKI_ID.Text, 0)
                        Me.lblSEIKYUSAKI_MEI.Text = strGyousyaMei
                    End If
                End If

            End If
            Me.cmbSEIKYUSHO_HAKKO_FLG.Text = _seikyushoFLG
            ' CmbTAX_KBN_SelectedIndexChanged enables these again once the user changes the tax
            ' kind.
            Me.cmbTAX_RATE.Enabled = False
            Me.txtTAX_GAKU.Enabled = False
            Me.txtSEIKYU_MONTH.Focus()
            Return True
        Catch ex As Exception
            ' On any error the message is shown and the stack logged; Load ignores the False
            ' result and the form stays open.
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name).Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 表示設定(更新)
    ''' </summary>
    ''' <remarks>表示設定(更新)</remarks>
    Private Function SetUpd(Optional ByVal newOwnerSeikyuID As Integer = -1) As Boolean
        Try

            Me.Text = "家主請求(更新)"
            _strDefaultFormText = "家主請求(更新)"
            Init()
            ' -1 means use the constructor's bill ID; BtnExc_Click calls this without an argument
            ' after a successful update, which reloads the same bill and its new UPDATETIME.
            If newOwnerSeikyuID.CompareTo(-1) = 0 Then
                Me.txtOWNER_SEIKYU_ID.Text = _seikyuOwnerID.ToString
            Else
                Me.txtOWNER_SEIKYU_ID.Text = newOwnerSeikyuID.ToString
            End If

            ' Loading fires the change events, so the dirty flag is reset only after a successful
            ' load; on failure GetSeikyu has already shown the message.
            If GetSeikyu() Then
                _flgDirty = False
            Else
                Return False
            End If

            '消費税率
            If Me.cmbTAX_KBN.SelectedIndex <> 2 Then
                Me.cmbTAX_RATE.Enabled = False
            End If
            '消費税額
            If Me.cmbTAX_KBN.SelectedIndex = 1 Or Me.cmbTAX_KBN.SelectedIndex = 0 Then
                Me.txtTAX_GAKU.Enabled = False
            End If


            '請求区分
            grpSEIKYU_KBN.Enabled = False
            '請求先ID
            txtSEIKYUSAKI_ID.Enabled = False
            btnSEIKYUSAKI.Enabled = False
            '契約ID
            txtKEIYAKU_ID.Enabled = False
            btnKEIYAKU.Enabled = False

            Me.txtSEIKYU_MONTH.Focus()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name).Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 表示設定(削除)
    ''' </summary>
    ''' <remarks>表示設定(削除)</remarks>
    Private Function SetDel() As Boolean
        ' Holds the load result so the controls are disabled whether or not the bill was found.
        Dim flgSeikyuChk As Boolean
        Try

            Me.Text = "家主請求(削除)"
            _strDefaultFormText = "家主請求(削除)"
            Init()

            Me.txtOWNER_SEIKYU_ID.Text = _seikyuOwnerID.ToString
            flgSeikyuChk = GetSeikyu()

            Dim cm As New Common
            Dim ctrls = cm.GetAllControls(Me)
            ' Every control is disabled except those whose names contain btnExc or btnEnd, so the
            ' bill is shown read-only; the match is by name substring.
            For ctlCount = 0 To ctrls.Length - 1
                Dim ctrl As Control = CType(ctrls(ctlCount), Control)
                If Not ctrl.Name.Contains("btnExc") Then
                    If Not ctrl.Name.Contains("btnEnd") Then
                        ctrl.Enabled = False
                    End If
                End If
            Next ctlCount


            ' On a failed load the form stays open and fully locked apart from the two buttons,
            ' and the False result is ignored by Load.
            If flgSeikyuChk Then
                Me.btnExc.Focus()
            Else
                Return False
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name).Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 項目の初期化
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Init()
        Dim cm As New Common
        Dim ctrls = cm.GetAllControls(Me)
        For ctlCount = 0 To ctrls.Length - 1
            Dim ctrl As Control = CType(ctrls(ctlCount), Control)
            ' Clearing is by name substring: any control whose name contains lbl or txt is
            ' blanked, and any whose name contains cmb is cast to ComboBox, so that substring must
            ' be used only on combo boxes.
            If ctrl.Name.Contains("lbl") = True Or ctrl.Name.Contains("txt") = True Then
                ctrl.Text = Nothing
            ElseIf ctrl.Name.Contains("cmb") = True Then
                ' SelectedIndex 0 requires the combo to have items, which SetCmb provides before
                ' the mode setup runs.
                CType(ctrl, ComboBox).SelectedIndex = 0
                ctrl.Controls.Clear()
            End If
        Next ctlCount
    End Sub

    ''' <summary>
    ''' 家主請求情報の取得
    ''' </summary>
    ''' <remarks>家主請求情報の取得</remarks>
    Private Function GetSeikyu() As Boolean
        Dim ComMsg As New CommonMsg
        Dim log = LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name)
        Try


            Dim commonFormat As New CommonFormat

            Dim sqlSentence As New StringBuilder
            sqlSentence.Append("SELECT a.*, b.*, ")
            ' The name column and its join follow _seikyuKBN. For any value other than 200 or 310
            ' neither is added, the row has no SEIKYU_MAI column, DispSeikyu fails, and E0028 is
            ' shown.
            If _seikyuKBN = 200 Then
                sqlSentence.Append("c.OWNER_MEI AS SEIKYUSAKI_MEI ")
            ElseIf _seikyuKBN = 310 Then
                sqlSentence.Append("c.KANREN_GYS_MEI AS SEIKYUSAKI_MEI ")
            End If
            ' The LEFT JOIN binds to b, the table written just before it, which is why its ON
            ' clause can reference b.SEIKYUSAKI_ID.
            sqlSentence.Append("FROM T_OWNER_SEIKYU a, T_OWNER_SEIKYUM b ")
            If _seikyuKBN = 200 Then
                sqlSentence.Append("LEFT JOIN M_OWNER c ON b.SEIKYUSAKI_ID = c.OWNER_ID ")
            ElseIf _seikyuKBN = 310 Then
                sqlSentence.Append("LEFT JOIN M_KANREN_GYS c ON b.SEIKYUSAKI_ID = c.KANREN_GYS_ID ")
            End If
            sqlSentence.Append("WHERE a.OWNER_SEIKYU_ID = @OWNER_SEIKYU_ID ")
            sqlSentence.Append("AND a.OWNER_SEIKYU_ID = b.OWNER_SEIKYU_ID ")
            ' Only headers with DFG 0 load, so a bill flagged by DelOwnerSeikyu gives E0022 here.
            sqlSentence.Append(" AND a.DFG = " & 0)

            Dim paramList As DataTable = CreateParamDataTable()
            ' The ID is read from the text box, which SetUpd and SetDel fill just before calling.
            AddParamDataTable(paramList, "@OWNER_SEIKYU_ID", SqlDbType.Int, Me.txtOWNER_SEIKYU_ID.Text)
            Dim seikyuTable As DataTable = GetDataTable(sqlSentence.ToString, paramList)
            log.Info(mdlCommandTextWithParameters)
            If seikyuTable.Rows.Count = 0 Then
                ComMsg.DispMsg("E0022", _strDefaultFormText, "家主請求情報")
                Return False
            End If

            ' Only the first row is shown; the joined detail is expected to be the single SEQ_NO 1
            ' row.
            If DispSeikyu(seikyuTable.Rows(0)) = False Then
                ComMsg.DispMsg("E0028", _strDefaultFormText, "家主請求情報の表示")
                Return False
            End If
            ' Saved only after a successful display, for the optimistic check in LockOwnerSeikyu.
            _beforeUpdateTime = commonFormat.CNGStringDateTime(seikyuTable.Rows(0)("UPDATETIME"))
            Return True
        Catch ex As Exception
            ComMsg.DispMsg("E0028", _strDefaultFormText, "家主請求情報の取得")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 家主請求情報の表示
    ''' </summary>
    ''' <param name="dr">データレコード</param>
    ''' <remarks></remarks>
    Private Function DispSeikyu(ByVal dr As DataRow) As Boolean
        Try
            ' A missing column or a value that cannot be converted throws, and the Catch turns
            ' that into False, which GetSeikyu reports as E0028.
            Me.txtOWNER_SEIKYU_ID.Text = dr.Item("OWNER_SEIKYU_ID").ToString
            ' The stored kind is compared as text converted to a number: 200 selects the owner
            ' radio and anything else the gyosha radio.
            If dr.Item("SEIKYU_KBN").ToString = 200 Then
                Me.optYANUSHI.Checked = True
            Else
                Me.optGYOSHA.Checked = True
            End If

            ' Reading Handle forces the picker's window handle to exist before its Text is
            ' assigned.
            If Me.txtSEIKYU_MONTH.Handle.ToString <> Nothing Then
                Me.txtSEIKYU_MONTH.Text = dr.Item("SEIKYU_MONTH").ToString
            End If

            If Me.txtSEIKYU_DATE.Handle.ToString <> Nothing Then
                Me.txtSEIKYU_DATE.Text = dr.Item("SEIKYU_DATE").ToString
            End If
            ' Filled after the radio, because the radio change handler blanks the ID and name.
            Me.txtSEIKYUSAKI_ID.Text = dr.Item("SEIKYUSAKI_ID").ToString
            Me.lblSEIKYUSAKI_MEI.Text = dr.Item("SEIKYUSAKI_MEI").ToString
            ' An empty stored value selects the empty value instead of passing DBNull to the
            ' combo.
            Me.cmbNYUKIN_ITEM.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr.Item("NYUKIN_ITEM").ToString), "",
                dr.Item("NYUKIN_ITEM").ToString)
            ' Formatted with grouping, for example 10000 shows as 10,000.
            Me.txtSEIKYU_GAKU.Text = Format(dr.Item("SEIKYU_GAKU"), "#,0")
            ' UpdOwnerUrikake and DelOwnerUrikake adjust URIKAKE_GAKU by this loaded amount plus
            ' the loaded 税額.
            _urikake = Convert.ToInt32(dr.Item("SEIKYU_GAKU")) + If(IsDBNull(dr.Item("TAX_GAKU")), 0, Convert.ToInt32(dr.Item("TAX_GAKU")))
            Me.cmbTAX_KBN.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr.Item("TAX_KBN").ToString), "",
               dr.Item("TAX_KBN"))
            Me.cmbTAX_RATE.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr.Item("TAX_RATE").ToString), "",
               dr.Item("TAX_RATE"))
            If IsDBNull(dr.Item("TAX_GAKU")) Then
                Me.txtTAX_GAKU.Text = ""
            Else
                Me.txtTAX_GAKU.Text = Format(dr.Item("TAX_GAKU"), "#,0")
            End If
            Me.txtKEIYAKU_ID.Text = dr.Item("KEIYAKU_ID").ToString
            Me.txtKy_seq.Text = dr.Item("KY_SEQ").ToString
            Me.cmbSEIKYUSHO_HAKKO_FLG.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr.Item("SEIKYUSHO_HAKKO_FLG").ToString), "",
              dr.Item("SEIKYUSHO_HAKKO_FLG"))
            ' The stored payment flag is kept on screen; SaveDataCheck treats "0" as unpaid and
            ' anything else, blank included, as paid.
            Me.txtNYUKIN_FLG.Text = IIf(String.IsNullOrWhiteSpace(dr.Item("NYUKIN_FLG").ToString), "",
                   dr.Item("NYUKIN_FLG"))
            Me.txtNYUKIN_GAKU_TOTAL.Text = Format(dr.Item("NYUKIN_GAKU_TOTAL"), "#,0")
            ' Unpaid amount is total billed minus total received, for example 11,000 - 4,000 shows
            ' 7,000; a null total makes Decimal.Parse throw and the method return False.
            Me.txtMISYU_GAKU.Text = Format(Decimal.Parse(dr.Item("SEIKYU_GAKU_TOTAL").ToString) - Decimal.Parse(dr.Item("NYUKIN_GAKU_TOTAL").ToString), "#,0")
            Return True
        Catch ex As Exception
            LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name).Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 家主請求項目のチェック(請求先ID)
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">データ</param>
    ''' <remarks>家主請求項目のチェック(請求先ID)</remarks>
    Private Sub TxtSEIKYUSAKI_ID_Validating(sender As Object, e As CancelEventArgs) Handles txtSEIKYUSAKI_ID.Validating
        ' A blank ID is accepted here and just clears the name; SaveDataCheck later insists on a
        ' value.
        If Not String.IsNullOrWhiteSpace(Me.txtSEIKYUSAKI_ID.Text) Then
            Dim commonControlClass As New CommonControl
            Dim ComMsg As New CommonMsg
            Dim strOwnerMei As String
            Dim strGyousyaMei As String
            CreateCustomLog(_log4netLogName)
            ' The ID is looked up in the master matching the radio; an unknown ID shows E0100,
            ' selects the text and cancels so focus stays in the box.
            If optYANUSHI.Checked Then
                strOwnerMei = commonControlClass.GetOwnerMei(Me.txtSEIKYUSAKI_ID.Text, 0)
                If String.IsNullOrWhiteSpace(strOwnerMei) Then
                    ComMsg.DispMsg("E0100", _strDefaultFormText, Me.txtSEIKYUSAKI_ID.Text, "家主マスタ")
                    Me.txtSEIKYUSAKI_ID.SelectAll()
                    e.Cancel = True
                End If
                ' The label is set even when the lookup fails, so a rejected ID leaves the name
                ' blank.
                Me.lblSEIKYUSAKI_MEI.Text = strOwnerMei
            Else
                If optGYOSHA.Checked Then
                    strGyousyaMei = commonControlClass.GetGYSMei(Me.txtSEIKYUSAKI_ID.Text, 0)
                    If String.IsNullOrWhiteSpace(strGyousyaMei) Then
                        ComMsg.DispMsg("E0100", _strDefaultFormText, Me.txtSEIKYUSAKI_ID.Text, "関連業者マスタ")
                        Me.txtSEIKYUSAKI_ID.SelectAll()
                        e.Cancel = True
                    End If
                    Me.lblSEIKYUSAKI_MEI.Text = strGyousyaMei
                End If
            End If
        Else
            Me.lblSEIKYUSAKI_MEI.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' 「請求先検索」ボタンクリック
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">データ</param>
    ''' <remarks>請求先検索の呼び出し</remarks>
    Private Sub BtnSeikyusakiSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSEIKYUSAKI.Click
        ' The search window is opened modeless, owned by this form, and receives Me so it can hand
        ' its choice back.
        If optYANUSHI.Checked Then
            If Me.ShowOwnerKensaku = False Then
                Dim oyalist As New frmYanushiList(Me, 0, -1, -1, False) With {
                    .Owner = Me
                }
                oyalist.Show()
                oyalist.Activate()
            End If
        Else
            If optGYOSHA.Checked Then
                If Me.ShowGyoshaKensaku = False Then
                    Dim gyoshalist As New frmGyousha(Me, 0, -1, -1, False) With {
                        .Owner = Me
                    }
                    gyoshalist.Show()
                    gyoshalist.Activate()
                End If
            End If
        End If
        ' This form is disabled even when no window opens here, for example when the flag says one
        ' is already shown or neither radio is checked.
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' 家主検索の呼び出し要否フラグ
    ''' </summary>
    ''' <remarks>家主検索の呼び出し要否フラグ</remarks>
    Public Property ShowOwnerKensaku() As Boolean
        Get
            Return _ShowOwnerKensaku
        End Get
        Set(ByVal Value As Boolean)
            _ShowOwnerKensaku = Value
        End Set
    End Property

    ''' <summary>
    ''' 関連業者検索の呼び出し要否フラグ
    ''' </summary>
    ''' <remarks>関連業者検索の呼び出し要否フラグ</remarks>
    Public Property ShowGyoshaKensaku() As Boolean
        Get
            Return _ShowGyoshaKensaku
        End Get
        Set(ByVal Value As Boolean)
            _ShowGyoshaKensaku = Value
        End Set
    End Property


    ''' <summary>
    ''' 「契約検索」ボタンクリック時の契約検索の呼び出し制御
    ''' </summary>
    ''' <param name="sender">イベント発生元</param>
    ''' <param name="e">データ</param>
    ''' <remarks>「契約検索」ボタンクリック時の契約検索の呼び出し制御</remarks>
    Private Sub BtnKeiyakuSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnKEIYAKU.Click
        If ShowKeiyaku_kensaku = False Then
            ' The contract search receives Me and -1; the chosen contract is pushed back through
            ' txtKEIYAKU_ID_Edit.
            Dim frmYachinKeiyakuList As New frmKeiyaku_kensaku(Me, -1) With {
            .Owner = Me
        }
            frmYachinKeiyakuList.Show()
            frmYachinKeiyakuList.Activate()
        End If
        ' Disabled whether or not a new search window was opened.
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' 契約検索の呼び出し要否フラグ
    ''' </summary>
    ''' <remarks>契約検索の呼び出し要否フラグ</remarks>
    Public Property ShowKeiyaku_kensaku() As Boolean
        Get
            Return _ShowKeiyaku_kensaku
        End Get
        Set(ByVal Value As Boolean)
            _ShowKeiyaku_kensaku = Value
        End Set
    End Property

    '''<summary>
    ''' 契約検索によるテキストセット
    ''' </summary>
    ''' <param name="sKeiyakuList">画面情報</param>
    ''' <remarks>契約検索によるテキストセット</remarks>
    Public Sub txtKEIYAKU_ID_Edit(ByVal sKeiyakuList As Object)
        ' The argument is late bound: any object with KeiyakuID and KYSEQ members works, and a
        ' missing member throws at run time.
        Me.txtKEIYAKU_ID.Text = sKeiyakuList.KeiyakuID
        Me.txtKy_seq.Text = sKeiyakuList.KYSEQ
    End Sub

    Private Sub CmbTAX_RATE_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbTAX_RATE.SelectedIndexChanged
        ' Ignored during setup; afterwards each rate change recomputes the tax amount.
        If _flgFirstDisp Then TaxGakuChanged()
    End Sub

    Private Sub CmbTAX_KBN_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbTAX_KBN.SelectedIndexChanged
        ' Enabling is settled before the recompute, so a rate reset to index 0 by
        ' ctlEnabledTaxRate is already in place when TaxGakuChanged runs.
        If _flgFirstDisp Then
            ctlEnabledTaxRate()
            ctlEnabledTaxGaku()
            TaxGakuChanged()
        End If

    End Sub

    Private Sub ctlEnabledTaxRate()
        '外税の場合，税率コンボを有効化し、常時ではないため初期値を設定する
        If cmbTAX_KBN.SelectedValue.ToString = "2" Then
            cmbTAX_RATE.Enabled = True
        Else
            cmbTAX_RATE.SelectedIndex = 0
            cmbTAX_RATE.Enabled = False
        End If
    End Sub
    Private Sub ctlEnabledTaxGaku()
        ' Kinds "2" and "3" allow entering a tax amount; every other kind locks it.
        Select Case cmbTAX_KBN.SelectedValue.ToString
            Case "2", "3"
                txtTAX_GAKU.Enabled = True
            Case Else
                txtTAX_GAKU.Enabled = False
        End Select
    End Sub

    Private Sub TaxGakuChanged()

        ' A blank tax kind leaves the tax amount unchanged; a kind other than 2 blanks it, so a
        ' kind-3 amount must be typed by the user.
        If Not String.IsNullOrWhiteSpace(cmbTAX_KBN.SelectedValue.ToString) Then
            If Integer.Parse(cmbTAX_KBN.SelectedValue.ToString).Equals(2) Then
                If Not String.IsNullOrWhiteSpace(txtSEIKYU_GAKU.Text) _
                AndAlso Not String.IsNullOrWhiteSpace(cmbTAX_RATE.SelectedValue.ToString) Then
                    ' Decimal.Parse accepts the grouped text written by txtSEIKYU_GAKU_Validated,
                    ' such as 10,000. The rate value must parse as an Integer, and the result is
                    ' formatted with grouping.
                    txtTAX_GAKU.Text = Format(CalcTax(Decimal.Parse(txtSEIKYU_GAKU.Text), Integer.Parse(cmbTAX_RATE.SelectedValue)), "#,#0")
                Else
                    txtTAX_GAKU.Text = ""
                End If
            Else
                txtTAX_GAKU.Text = ""
            End If
        End If

    End Sub

    ''' <summary>
    ''' 実行ボタンクリック
    ''' </summary>
    ''' <param name="sender">イベントの発生元</param>
    ''' <param name="e">イベントデータ</param>
    ''' <remarks>ボタンをクリックしたときの家主請求情報の登録、更新、削除の実行</remarks>
    Private Sub BtnExc_Click(sender As Object, e As EventArgs) Handles btnExc.Click
        Dim comMsg As New CommonMsg
        Dim execKbn As Integer
        Dim log = LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name)
        CreateCustomLog(_log4netLogName)
        Try
            Dim msgResult As DialogResult
            ' Each mode asks its own confirmation; only an explicit No stops, and any other answer
            ' goes on.
            Select Case intMode
                Case 1
                    msgResult = comMsg.DispMsg("Q0001", _strDefaultFormText)
                Case 2
                    msgResult = comMsg.DispMsg("Q0003", _strDefaultFormText)
                Case 3
                    msgResult = comMsg.DispMsg("Q0002", _strDefaultFormText)
                Case Else
                    comMsg.DispMsg("E0028", _strDefaultFormText, "処理モードが不正なため実行確認メッセージの表示")
                    Exit Sub
            End Select

            If msgResult = DialogResult.No Then Exit Sub
            ' Validation runs after confirmation, and a failing check has already shown its
            ' message and moved focus.
            If Not SaveDataCheck() Then Exit Sub


            ' If the start log cannot be written, nothing is sent to the database.
            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, Me.btnExc.Text & "処理開始")) Then
                comMsg.DispMsg("E0001", _strDefaultFormText, "操作ログ")
                Exit Sub
            End If
            '実行処理
            Select Case intMode
                Case 1
                    execKbn = InsertSQL()
                Case 2
                    execKbn = UpdateSQL()
                Case 3
                    execKbn = DeleteSQL()
            End Select

            '実行終了処理
            Select Case execKbn
                ' On success the register screen is cleared for the next entry and the update
                ' screen reloads the bill with its new UPDATETIME; delete needs no reset.
                Case 0
                    comMsg.DispMsg("I0002", Me.Text, Me.Text)
                    Select Case intMode
                        Case 3
                        Case 1
                            Call SetIns()
                        Case 2
                            Call SetUpd()
                    End Select
                ' A failed run shows E0028 and writes an abnormal-end log before the normal end
                ' log below.
                Case 9
                    comMsg.DispMsg("E0028", _strDefaultFormText, _strDefaultFormText)
                    If Not FuncOperationLog(CreateOperationLog(2, _strDefaultFormText, "異常終了：" & Me.btnExc.Text & "処理")) Then
                        comMsg.DispMsg("E0001", _strDefaultFormText, "操作ログ")
                        Exit Sub
                    End If
            End Select

            ' If the end log fails, the method exits before refreshing the parent and closing,
            ' even after a committed change.
            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, Me.btnExc.Text & "処理終了")) Then
                comMsg.DispMsg("E0001", _strDefaultFormText, "操作ログ")
                Exit Sub
            End If

            If execKbn = 0 Then
                ' The parent re-runs its search, its row marker is set to -1, and this form closes
                ' through the same path as the end button.
                _frmYanushiSeikyu.BtnSearch_Click(sender, e)
                _frmYanushiSeikyu.lblRow.Text = -1
                BtnEnd_Click(sender, e)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
        End Try
    End Sub  '実行ボタンClick

    ''' <summary>
    ''' 処理実行時のデータチェック
    ''' </summary>
    ''' <remarks></remarks>
    Private Function SaveDataCheck() As Boolean
        Dim msg As New CommonMsg
        Dim commonCtl As New CommonControl
        Dim cmn As New Common
        Try
            ' Input rules apply to register and update only; delete checks only the ID and payment
            ' state further down.
            If intMode = 1 Or intMode = 2 Then
                '更新時、変更が無ければ終了
                If _flgDirty = False Then
                    msg.DispMsg("W0101", _strDefaultFormText)
                    Exit Function
                End If
                '必須チェック
                '請求先ID
                If String.IsNullOrWhiteSpace(Me.txtSEIKYUSAKI_ID.Text) Then
                    msg.DispMsg("E0002", _strDefaultFormText, "請求先ID")
                    Me.txtSEIKYUSAKI_ID.Focus()
                    Return False
                End If
                '家賃月
                If String.IsNullOrWhiteSpace(Me.txtSEIKYU_MONTH.Text) Then
                    msg.DispMsg("E0002", _strDefaultFormText, "家賃月")
                    Me.txtSEIKYU_MONTH.Focus()
                    Return False
                End If
                '請求締日
                If String.IsNullOrWhiteSpace(Me.txtSEIKYU_DATE.Text) Then
                    msg.DispMsg("E0002", _strDefaultFormText, "請求締日")
                    Me.txtSEIKYU_DATE.Focus()
                    Return False
                End If
                '入金項目
                If String.IsNullOrWhiteSpace(Me.cmbNYUKIN_ITEM.SelectedValue.ToString) Then
                    msg.DispMsg("E0002", _strDefaultFormText, "入金項目")
                    Me.cmbNYUKIN_ITEM.Focus()
                    Return False
                End If

                '請求額
                If String.IsNullOrWhiteSpace(Me.txtSEIKYU_GAKU.Text) Then
                    msg.DispMsg("E0002", _strDefaultFormText, "請求額")
                    Me.txtSEIKYU_GAKU.Focus()
                    Return False
                End If
                '税区分
                If String.IsNullOrWhiteSpace(Me.cmbTAX_KBN.SelectedValue.ToString) Then
                    msg.DispMsg("E0002", _strDefaultFormText, "税区分")
                    Me.cmbTAX_KBN.Focus()
                    Return False
                End If

                ' For kind 2 a rate is required and the rate value 1 is also refused, then a tax
                ' amount is required.
                If Integer.Parse(cmbTAX_KBN.SelectedValue.ToString).Equals(2) Then
                    If String.IsNullOrWhiteSpace(Me.cmbTAX_RATE.SelectedValue.ToString) _
                    OrElse Me.cmbTAX_RATE.SelectedValue.Equals(1) Then
                        msg.DispMsg("E0002", _strDefaultFormText, "税率")
                        Me.cmbTAX_RATE.Focus()
                        Return False
                    End If
                    If String.IsNullOrWhiteSpace(Me.txtTAX_GAKU.Text) Then
                        msg.DispMsg("E0002", _strDefaultFormText, "税額")
                        Me.txtTAX_GAKU.Focus()
                        Return False
                    End If
                End If
                '内税の場合、税額が必須
                If Integer.Parse(Me.cmbTAX_KBN.SelectedValue.ToString).Equals(3) Then
                    If String.IsNullOrWhiteSpace(Me.txtTAX_GAKU.Text) Then
                        msg.DispMsg("E0002", _strDefaultFormText, "税額")
                        Me.txtTAX_GAKU.Focus()
                        Return False
                    End If
                End If

                '税額<請求額
                If cmn.FncConvZeno(Me.txtTAX_GAKU.Text).CompareTo(Decimal.Parse(Me.txtSEIKYU_GAKU.Text)) >= 0 Then
                    msg.DispMsg("E0140", _strDefaultFormText)
                    Me.txtTAX_GAKU.SelectAll()
                    Me.txtTAX_GAKU.Focus()
                    Return False
                End If
            End If

            If intMode = 2 Or intMode = 3 Then
                ' An ID of 0 or less, such as the 0 from an omitted constructor argument, cannot
                ' be updated or deleted.
                If _seikyuOwnerID.CompareTo(0) < 1 Then
                    msg.DispMsg("E0028", _strDefaultFormText, "家主請求IDの取得")
                    Return False
                End If

                ' A bill with a payment flag other than "0" can be updated only after Q0103 is not
                ' cancelled, and cannot be deleted at all.
                If Me.txtNYUKIN_FLG.Text.Equals("0") = False Then
                    If intMode = 2 Then
                        If msg.DispMsg("Q0103", _strDefaultFormText) = DialogResult.Cancel Then
                            Return False
                        End If
                    End If
                    If intMode = 3 Then
                        msg.DispMsg("E0119", _strDefaultFormText)
                        Return False
                    End If
                End If

            End If
            Return True
        Catch ex As Exception
            ' Any exception, such as a combo without a value, fails validation with E0028.
            msg.DispMsg("E0028", _strDefaultFormText, "入力データチェック")
            LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name).Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 家主請求管理テーブルへのインサート
    ''' </summary>
    ''' <remarks>家主請求管理テーブルへインサート</remarks>
    Private Function InsertSQL() As Integer
        Dim log = LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name)
        Try
            Dim comMsg As New CommonMsg
            Dim cmn As New Common
            Dim createDate As Date = cmn.GetDateTime
            Dim tmpOwnerSeikyuPara As DataTable
            Dim tmpOwnerSeikyumPara As DataTable
            Dim seikyu As Decimal = 0D
            Dim tax As Decimal = 0D
            Dim SeikyuGakuTotal As Decimal = 0D
            ' Passed as the detail row number, so the new detail gets SEQ_NO 1, the row the update
            ' and delete statements target.
            Dim SeikyuKbn As Integer = 1

            If ConnectionSet() = False Then
                Return 9
            End If
            Dim strTimeout As String = GetDBCommandTimeOutSet()
            Using command As New SqlClient.SqlCommand
                ' Every step below shares this command and transaction; nothing is committed until
                ' all succeed.
                Dim tran = Con.BeginTransaction()
                command.Connection = Con
                command.Transaction = tran

                '採番
                Dim ownerSeikyuSeq As Decimal = -1D
                ' The new bill ID is numbered inside the transaction; -1 means numbering failed
                ' and returns 9 before anything is inserted.
                ownerSeikyuSeq = Common.getOwnerSeq(command)
                If ownerSeikyuSeq = -1 Then
                    MessageBox.Show("採番取得エラー")
                    log.Error("採番取得エラー")
                    Return 9
                End If

                ' Amount and tax are summed for the header total, for example 10,000 + 1,000 =
                ' 11,000.
                seikyu = Decimal.Parse(cmn.FncConvZeno((txtSEIKYU_GAKU.Text)))
                tax = Decimal.Parse(cmn.FncConvZeno((txtTAX_GAKU.Text)))
                SeikyuGakuTotal = Decimal.Add(seikyu, tax)
                ' If a balance row already exists for this kind and target, it is adjusted;
                ' otherwise one is created. With _urikake 0 when registering, UpdOwnerUrikake adds
                ' 0 - 10,000 - 1,000 = -11,000, the same as the insert.
                Dim flgProc As Boolean = ChkID(command)
                If flgProc = False Then
                    flgProc = InsOwnerUrikake(command, createDate, strTimeout)
                Else
                    flgProc = UpdOwnerUrikake(command, createDate, strTimeout)
                End If

                If flgProc Then
                    'Sales
                    tmpOwnerSeikyuPara = SetOwnerSeikyuPara(ownerSeikyuSeq, txtKEIYAKU_ID.Text, txtKy_seq.Text, txtSEIKYU_DATE.Value.ToString, SeikyuGakuTotal, cmbSEIKYUSHO_HAKKO_FLG.SelectedIndex, createDate, strTimeout)
                    flgProc = cmn.insOwnerSeikyu(command, tmpOwnerSeikyuPara)
                End If
                'DetailsSales
                If flgProc Then
                    tmpOwnerSeikyumPara = SetOwnerSeikyum(ownerSeikyuSeq, SeikyuKbn, seikyu, tax, createDate, strTimeout)
                    flgProc = cmn.insOwnerSeikyum(command, tmpOwnerSeikyumPara)
                End If
                ' Any failed step rolls the whole transaction back and returns 9; an exception
                ' also returns 9, and Finally closes the connection on every path.
                If flgProc Then
                    'コミットする
                    tran.Commit()
                    Return 0
                Else
                    tran.Rollback()
                    Return 9
                End If
            End Using
        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return 9
        Finally
            Call ConnectionClose()
        End Try
    End Function

    ''' <summary>
    ''' 家主売掛情報の取得
    ''' </summary>
    ''' <remarks>家主売掛情報の取得</remarks>
    Private Function ChkID(ByVal command As SqlClient.SqlCommand) As Boolean
        Dim log = LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name)
        Try
            Dim sqlSentence As New StringBuilder
            ' Runs on the caller's command and transaction, so it sees rows inserted earlier in
            ' the same transaction.
            sqlSentence.Append("SELECT URIKAKESAKI_ID, URIKAKE_KBN ")
            sqlSentence.Append("FROM T_OWNER_URIKAKE ")
            sqlSentence.Append("WHERE URIKAKESAKI_ID = @URIKAKESAKI_ID ")
            sqlSentence.Append("AND URIKAKE_KBN = @URIKAKE_KBN ")
            sqlSentence.Append("AND DFG = " & 0)

            Dim paramList As DataTable = CreateParamDataTable()
            AddParamDataTable(paramList, "@URIKAKESAKI_ID", SqlDbType.Int, Me.txtSEIKYUSAKI_ID.Text)
            ' The kind comes from the radio: 200 for the owner radio, 310 otherwise.
            AddParamDataTable(paramList, "@URIKAKE_KBN", SqlDbType.SmallInt, IIf(optYANUSHI.Checked, 200, 310))
            Dim uriTable As DataTable = GetDataTable(command, sqlSentence.ToString, paramList)
            log.Info(mdlCommandTextWithParameters)
            ' No row means no balance yet, and an exception also returns False, so InsertSQL then
            ' takes the insert path.
            If uriTable.Rows.Count = 0 Then
                Return False
            End If
            Return True

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 家主売掛管理テーブルへのインサート
    ''' </summary>
    ''' <remarks>家主売掛管理テーブルへインサート</remarks>
    Private Function InsOwnerUrikake(ByVal command As SqlClient.SqlCommand,
                             ByVal createDate As Date,
                             ByVal strTimeout As String) As Boolean
        Dim log = LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name)
        Try
            Dim sqlSentence As New StringBuilder
            Dim paramList As DataTable
            Dim cmn As New Common
            sqlSentence.Append("INSERT INTO T_OWNER_URIKAKE ")
            sqlSentence.Append("(URIKAKE_KBN")
            sqlSentence.Append(",URIKAKESAKI_ID")
            sqlSentence.Append(",URIKAKE_GAKU")
            sqlSentence.Append(",DFG")
            sqlSentence.Append(",CREATEID")
            sqlSentence.Append(",CREATEDATE")
            sqlSentence.Append(",UPDATEID")
            sqlSentence.Append(",UPDATETIME")
            sqlSentence.Append(" ) VALUES ")
            sqlSentence.Append("(@URIKAKE_KBN")
            sqlSentence.Append(",@URIKAKESAKI_ID")
            sqlSentence.Append(",@URIKAKE_GAKU")
            sqlSentence.Append(",@DFG")
            sqlSentence.Append(",@CREATEID")
            sqlSentence.Append(",@CREATEDATE")
            sqlSentence.Append(",@UPDATEID")
            sqlSentence.Append(",@UPDATETIME")
            sqlSentence.Append(" ) ")
            ' A new balance row starts at minus the bill total, and its creation and update stamps
            ' share the run's timestamp.
            paramList = CreateParamDataTable()
            AddParamDataTable(paramList, "@URIKAKE_KBN", SqlDbType.SmallInt, IIf(optYANUSHI.Checked, 200, 310))
            AddParamDataTable(paramList, "@URIKAKESAKI_ID", SqlDbType.Int, txtSEIKYUSAKI_ID.Text)
            ' A bill lowers the balance, as frmKaiyakuEnt books owner charges: 請求額 10,000 plus
            ' 税額 1,000 gives -11,000. UpdOwnerUrikake and DelOwnerUrikake keep the same sign.
            Dim uriage As Integer = Convert.ToInt32((cmn.FncConvZeno(Me.txtSEIKYU_GAKU.Text) + cmn.FncConvZeno(Me.txtTAX_GAKU.Text)) * -1)
            AddParamDataTable(paramList, "@URIKAKE_GAKU", SqlDbType.Decimal, Decimal.Parse(uriage))
            AddParamDataTable(paramList, "@DFG", SqlDbType.SmallInt, 0)
            AddParamDataTable(paramList, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(paramList, "@CREATEDATE", SqlDbType.DateTime2, createDate)
            AddParamDataTable(paramList, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(paramList, "@UPDATETIME", SqlDbType.DateTime2, createDate)
            ' The command text is logged on both outcomes; a failed execution returns False so
            ' InsertSQL rolls back.
            If ExecSqlCommand(command, sqlSentence.ToString, paramList, strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)
            Return True
        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function      '家主売掛管理テーブルへのインサート

    ''' <summary>
    ''' 家主請求情報テーブルのデータレコード作成
    ''' </summary>
    ''' <remarks></remarks>
    Private Function SetOwnerSeikyuPara(ByVal seq As Decimal, ByVal _KEIYAKU_ID As String, ByVal _KY_SEQ As String, ByVal _SEIKYU_DATE As String, ByVal _SEIKYU_GAKU_TOTAL As Decimal, ByVal _SEIKYUSHO_HAKKO_FLG As Integer, ByVal _CREATEDATE As Date, ByVal _strTimeout As String) As DataTable
        Dim log = LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name)
        ' Builds the one-row table cmn.insOwnerSeikyu reads; only the date columns are typed, so
        ' other values are stored as objects or text.
        Dim tbl As New DataTable
        Dim row As DataRow
        Dim commonFormat As New CommonFormat

        tbl.Columns.Add("OWNER_SEIKYU_ID")
        tbl.Columns.Add("KEIYAKU_ID")
        tbl.Columns.Add("KY_SEQ")
        tbl.Columns.Add("SEIKYU_MONTH", GetType(Date))
        tbl.Columns.Add("SEIKYU_DATE", GetType(Date))
        tbl.Columns.Add("SEIKYU_GAKU_TOTAL")
        tbl.Columns.Add("NYUKIN_GAKU_TOTAL")
        tbl.Columns.Add("NYUKIN_FLG")
        tbl.Columns.Add("NYUKIN_YOTEI_DATE", GetType(Date))
        tbl.Columns.Add("SEIKYUSHO_HAKKO_FLG")
        tbl.Columns.Add("SAKUSEI_MOTO_FUNC")
        tbl.Columns.Add("DFG")
        tbl.Columns.Add("CREATEID")
        tbl.Columns.Add("CREATEDATE", GetType(Date))
        tbl.Columns.Add("UPDATEID")
        tbl.Columns.Add("UPDATETIME", GetType(Date))
        tbl.Columns.Add("TIMEOUT")
        row = tbl.NewRow
        row("OWNER_SEIKYU_ID") = seq
        row("KEIYAKU_ID") = IIf(IsNothing(_KEIYAKU_ID), "", _KEIYAKU_ID)
        row("KY_SEQ") = IIf(IsNothing(_KY_SEQ), "", _KY_SEQ)
        ' The bill month is stored as the first day of the picker's month; the picker must hold a
        ' value, which SaveDataCheck ensures through its Text.
        row("SEIKYU_MONTH") = commonFormat.GetFirstDate(Date.Parse(Me.txtSEIKYU_MONTH.Value.Value))
        row("SEIKYU_DATE") = Format(Date.Parse(_SEIKYU_DATE), "yyyy/MM/dd")

        Dim addnum As Integer
        ' The payment due month is the bill month shifted by the company setting: 1 to 5 give -2
        ' to +2 months, and any other value leaves the Integer default of 0.
        Select Case sCompanyInfo.Seikyumonthkbn
            Case 1
                addnum = 2 * -1
            Case 2
                addnum = 1 * -1
            Case 3
                addnum = 0
            Case 4
                addnum = 1
            Case 5
                addnum = 2
        End Select
        Dim wk_date As Date = Date.Parse(Me.txtSEIKYU_MONTH.Value.Value).AddMonths(addnum)

        Dim num As Integer = Date.DaysInMonth(wk_date.Year, wk_date.Month)
        Dim nyukinYoteiDate As Date
        ' The due day is the company's billing day capped at the month length: a 30-day month with
        ' billing day 31 gives day 30, and with day 25 gives day 25.
        If num.CompareTo(sCompanyInfo.Seikyudate) < 0 Then
            nyukinYoteiDate = New Date(wk_date.Year, wk_date.Month, num)
        Else
            nyukinYoteiDate = New Date(wk_date.Year, wk_date.Month, sCompanyInfo.Seikyudate)
        End If

        row("NYUKIN_YOTEI_DATE") = nyukinYoteiDate
        row("SEIKYU_GAKU_TOTAL") = _SEIKYU_GAKU_TOTAL
        ' A new bill starts with nothing received and payment flag 0, the state SaveDataCheck
        ' treats as freely editable.
        row("NYUKIN_GAKU_TOTAL") = 0
        row("NYUKIN_FLG") = 0
        row("SEIKYUSHO_HAKKO_FLG") = _SEIKYUSHO_HAKKO_FLG
        row("SAKUSEI_MOTO_FUNC") = 2
        row("DFG") = 0
        row("CREATEID") = sLoginInfo.LoginUserID
        row("CREATEDATE") = _CREATEDATE
        row("UPDATEID") = sLoginInfo.LoginUserID
        row("UPDATETIME") = _CREATEDATE
        ' The command timeout travels inside the row for the insert helper to read.
        row("TIMEOUT") = _strTimeout
        tbl.Rows.Add(row)
        Return tbl
    End Function

    ''' <summary>
    ''' 家主請求明細情報テーブルのデータレコード作成
    ''' </summary>
    ''' <remarks></remarks>
    Private Function SetOwnerSeikyum(ByVal _seq As Decimal, ByVal intRow As Integer, ByVal decSeikyu As Decimal, ByVal decTax As Decimal, ByVal createDate As Date, ByVal strTimeout As String) As DataTable

        ' Builds the single detail row for cmn.insOwnerSeikyum, tied to the header by the shared
        ' bill ID.
        Dim tbl As New DataTable
        tbl.Columns.Add("OWNER_SEIKYU_ID")
        tbl.Columns.Add("SEQ_NO")
        tbl.Columns.Add("SEIKYU_KBN")
        tbl.Columns.Add("SEIKYUSAKI_ID")
        tbl.Columns.Add("NYUKIN_ITEM")
        tbl.Columns.Add("SEIKYU_GAKU")
        tbl.Columns.Add("TAX_KBN")
        tbl.Columns.Add("TAX_RATE")
        tbl.Columns.Add("TAX_GAKU")
        tbl.Columns.Add("NYUKIN_KBN")
        tbl.Columns.Add("NYUKIN_GAKU")
        tbl.Columns.Add("DFG")
        tbl.Columns.Add("CREATEID")
        tbl.Columns.Add("CREATEDATE", GetType(Date))
        tbl.Columns.Add("UPDATEID")
        tbl.Columns.Add("UPDATETIME", GetType(Date))
        tbl.Columns.Add("TIMEOUT")
        Dim row As DataRow = tbl.NewRow
        row("OWNER_SEIKYU_ID") = _seq
        row("SEQ_NO") = intRow
        ' Any kind other than 200 is stored as 310; optYANUSHI_CheckedChanged keeps _seikyuKBN
        ' matching the radio.
        row("SEIKYU_KBN") = IIf(_seikyuKBN = 200, 200, 310)
        row("SEIKYUSAKI_ID") = txtSEIKYUSAKI_ID.Text
        row("NYUKIN_ITEM") = Me.cmbNYUKIN_ITEM.SelectedValue
        row("SEIKYU_GAKU") = decSeikyu
        row("TAX_KBN") = IIf(String.IsNullOrWhiteSpace(Me.cmbTAX_KBN.SelectedValue.ToString), "", Me.cmbTAX_KBN.SelectedValue)
        '外税の場合，税率を登録，それ以外はブランク
        If Not Me.cmbTAX_KBN.SelectedValue.ToString.Equals("2") Then
            row("TAX_RATE") = ""
        Else
            row("TAX_RATE") = IIf(cmbTAX_KBN.SelectedIndex <> 2 _
                               Or IsNothing(Me.cmbTAX_RATE.SelectedValue) _
                               , "", Me.cmbTAX_RATE.SelectedValue)
        End If
        row("TAX_GAKU") = decTax
        ' Payment fields start blank; this form never writes them.
        row("NYUKIN_KBN") = ""
        row("NYUKIN_GAKU") = ""
        row("DFG") = 0
        row("CREATEID") = sLoginInfo.LoginUserID
        row("CREATEDATE") = createDate
        row("UPDATEID") = sLoginInfo.LoginUserID
        row("UPDATETIME") = createDate
        row("TIMEOUT") = strTimeout
        tbl.Rows.Add(row)
        Return tbl
    End Function

    ''' <summary>
    ''' 家主請求管理テーブルの更新
    ''' </summary>
    ''' <remarks>家主請求管理テーブルの更新</remarks>
    Private Function UpdateSQL() As Integer
        Dim log = LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name)
        Try
            Dim cmn As New Common
            Dim createDate As Date = cmn.GetDateTime


            If ConnectionSet() = False Then
                Return 9
            End If
            Dim strTimeout As String = GetDBCommandTimeOutSet()

            Using command As New SqlClient.SqlCommand
                ' Lock, balance, header and detail run in that order in one transaction; the lock
                ' comes first so a changed or locked bill stops before any write.
                Dim tran = Con.BeginTransaction()
                command.Connection = Con
                command.Transaction = tran

                Dim flgProc As Boolean
                flgProc = LockOwnerSeikyu(command)

                '家主売掛情報の更新
                If flgProc Then
                    flgProc = UpdOwnerUrikake(command, createDate, strTimeout)
                End If

                If flgProc Then
                    '家主請求情報の更新
                    flgProc = UpdOwnerSeikyu(command, createDate, strTimeout)
                End If
                If flgProc Then
                    '家主請求明細情報の更新
                    flgProc = UpdOwnerSeikyum(command, createDate, strTimeout)
                End If

                ' The dirty flag is cleared only after a commit, so a failed update still counts
                ' as unsaved.
                If flgProc Then
                    'コミットする
                    tran.Commit()
                    _flgDirty = False
                    Return 0
                Else
                    tran.Rollback()
                    Return 9
                End If

            End Using

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return 9
        Finally
            Call ConnectionClose()
        End Try
    End Function

    ''' <summary>
    ''' 家主請求情報テーブルのロック
    ''' </summary>
    ''' <param name="command">SQLオブジェクト</param>
    ''' <remarks></remarks>
    Private Function LockOwnerSeikyu(ByVal command As SqlClient.SqlCommand) As Boolean
        Dim log = LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name)
        Dim ComMsg As New CommonMsg
        Try
            Dim commonFormat As New CommonFormat
            Dim sqlSentence As New StringBuilder
            Dim paramList As DataTable = CreateParamDataTable()
            AddParamDataTable(paramList, "@OWNER_SEIKYU_ID", SqlDbType.Int, Me.txtOWNER_SEIKYU_ID.Text)
            ' UPDLOCK with ROWLOCK holds the row until the transaction ends, and NOWAIT makes SQL
            ' Server fail at once instead of waiting when another session holds it; that error
            ' reaches the Catch as E0028.
            sqlSentence.Append("SELECT UPDATETIME FROM T_OWNER_SEIKYU WITH(UPDLOCK, ROWLOCK, NOWAIT) ")
            sqlSentence.Append("WHERE OWNER_SEIKYU_ID = @OWNER_SEIKYU_ID ")
            Dim seikyuTable As DataTable = GetDataTable(command, sqlSentence.ToString, paramList)
            log.Info(mdlCommandTextWithParameters)
            ' No DFG filter here, so a bill deleted by someone else still matches, but its
            ' UPDATETIME has changed and the next test refuses it.
            If seikyuTable.Rows.Count <> 1 Then
                ComMsg.DispMsg("E0028", _strDefaultFormText, "テーブルロック")
                log.Error(ComMsg.GetMsg("E0028", "テーブルロック"))
                Return False
            End If
            ' A differing timestamp means the bill changed since it was loaded; E0015 is shown and
            ' the caller rolls back.
            If _beforeUpdateTime.Equals(commonFormat.CNGStringDateTime(seikyuTable.Rows(0)("UPDATETIME"))) = False Then
                ComMsg.DispMsg("E0015", _strDefaultFormText)
                log.Error(ComMsg.GetMsg("E0015"))
                Return False
            End If
            Return True

        Catch ex As Exception
            ComMsg.DispMsg("E0028", Me.Text, "家主請求情報のロック")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 家主売掛管理テーブルの更新
    ''' </summary>
    ''' <param name="command">SQLオブジェクト</param>
    ''' <param name="createDate">作成日時</param>
    ''' <param name="strTimeout">タイムアウト値</param>
    ''' <returns>実行結果</returns>
    ''' <remarks></remarks>
    Private Function UpdOwnerUrikake(ByVal command As SqlClient.SqlCommand,
                           ByVal createDate As Date,
                           ByVal strTimeout As String) As Boolean
        Dim log = LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name)
        Dim ComMsg As New CommonMsg
        Dim cmn As New Common
        Try

            Dim sqlSentence As New StringBuilder
            sqlSentence.Append("UPDATE T_OWNER_URIKAKE SET ")
            sqlSentence.Append("URIKAKE_GAKU = URIKAKE_GAKU + @URIKAKE_GAKU")
            sqlSentence.Append(",UPDATEID = @UPDATEID")
            sqlSentence.Append(",UPDATETIME = @UPDATETIME")
            sqlSentence.Append(" WHERE URIKAKE_KBN = @URIKAKE_KBN ")
            sqlSentence.Append(" AND URIKAKESAKI_ID = @URIKAKESAKI_ID")

            Dim paramList As DataTable = CreateParamDataTable()
            AddParamDataTable(paramList, "@URIKAKE_KBN", SqlDbType.SmallInt, IIf(optYANUSHI.Checked, 200, 310))
            AddParamDataTable(paramList, "@URIKAKESAKI_ID", SqlDbType.Int, txtSEIKYUSAKI_ID.Text)
            ' The balance moves by the old total minus the new one: loaded 11,000 with a new
            ' 12,000 plus 1,200 tax adds 11,000 - 13,200 = -2,200.
            Dim uriage As Integer = Convert.ToInt32((cmn.FncConvZeno(_urikake) - cmn.FncConvZeno(Me.txtSEIKYU_GAKU.Text) - cmn.FncConvZeno(Me.txtTAX_GAKU.Text)))

            AddParamDataTable(paramList, "@URIKAKE_GAKU", SqlDbType.Decimal, Decimal.Parse(uriage))
            AddParamDataTable(paramList, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(paramList, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            If ExecSqlCommand(command, sqlSentence.ToString, paramList, strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            ComMsg.DispMsg("E0028", _strDefaultFormText, "家主売掛情報の更新")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 家主請求管理テーブルの更新
    ''' </summary>
    ''' <param name="command">SQLオブジェクト</param>
    ''' <param name="createDate">作成日時</param>
    ''' <param name="strTimeout">タイムアウト値</param>
    ''' <returns>実行結果</returns>
    ''' <remarks></remarks>
    Private Function UpdOwnerSeikyu(ByVal command As SqlClient.SqlCommand,
                           ByVal createDate As Date,
                           ByVal strTimeout As String) As Boolean
        Dim log = LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name)
        Dim ComMsg As New CommonMsg
        Try

            Dim sqlSentence As New StringBuilder
            sqlSentence.Append("UPDATE T_OWNER_SEIKYU SET ")
            sqlSentence.Append("SEIKYU_MONTH = @SEIKYU_MONTH")
            sqlSentence.Append(",SEIKYU_DATE = @SEIKYU_DATE")
            sqlSentence.Append(",SEIKYU_GAKU_TOTAL = @SEIKYU_GAKU_TOTAL")
            sqlSentence.Append(",NYUKIN_YOTEI_DATE = @NYUKIN_YOTEI_DATE")
            sqlSentence.Append(",UPDATEID = @UPDATEID")
            sqlSentence.Append(",UPDATETIME = @UPDATETIME")
            sqlSentence.Append(" WHERE OWNER_SEIKYU_ID = @OWNER_SEIKYU_ID ")

            Dim paramList As DataTable = CreateParamDataTable()
            AddParamDataTable(paramList, "@OWNER_SEIKYU_ID", SqlDbType.Int, Me.txtOWNER_SEIKYU_ID.Text)
            ' The month is passed as the picker's text; the date conversion is left to
            ' AddParamDataTable.
            AddParamDataTable(paramList, "@SEIKYU_MONTH", SqlDbType.Date, Me.txtSEIKYU_MONTH.Text)
            AddParamDataTable(paramList, "@SEIKYU_DATE", SqlDbType.DateTime, Format(Date.Parse(Me.txtSEIKYU_DATE.Text), "yyyy/MM/dd"))
            Dim cmn As New Common
            ' The header total is amount plus tax, the same sum InsertSQL stores.
            AddParamDataTable(paramList, "@SEIKYU_GAKU_TOTAL", SqlDbType.Decimal, cmn.FncConvZeno(Me.txtSEIKYU_GAKU.Text) + cmn.FncConvZeno(Me.txtTAX_GAKU.Text))

            ' Same due-date rule as SetOwnerSeikyuPara; change both together.
            Dim addnum As Integer
            Select Case sCompanyInfo.Seikyumonthkbn
                Case 1
                    addnum = 2 * -1
                Case 2
                    addnum = 1 * -1
                Case 3
                    addnum = 0
                Case 4
                    addnum = 1
                Case 5
                    addnum = 2
            End Select
            Dim wk_date As Date = Date.Parse(Me.txtSEIKYU_MONTH.Value.Value).AddMonths(addnum)

            Dim num As Integer = Date.DaysInMonth(wk_date.Year, wk_date.Month)
            Dim nyukinYoteiDate As Date
            If num.CompareTo(sCompanyInfo.Seikyudate) < 0 Then
                nyukinYoteiDate = New Date(wk_date.Year, wk_date.Month, num)
            Else
                nyukinYoteiDate = New Date(wk_date.Year, wk_date.Month, sCompanyInfo.Seikyudate)
            End If
            AddParamDataTable(paramList, "@NYUKIN_YOTEI_DATE", SqlDbType.DateTime, nyukinYoteiDate)
            AddParamDataTable(paramList, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(paramList, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            If ExecSqlCommand(command, sqlSentence.ToString, paramList, strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            ComMsg.DispMsg("E0028", _strDefaultFormText, "家主請求情報の更新")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 家主請求明細情報テーブルの更新
    ''' </summary>
    ''' <param name="command">SQLオブジェクト</param>
    ''' <param name="createDate">作成日時</param>
    ''' <param name="strTimeout">タイムアウト値</param>
    ''' <returns>実行結果</returns>
    ''' <remarks></remarks>
    Private Function UpdOwnerSeikyum(ByVal command As SqlClient.SqlCommand,
                           ByVal createDate As Date,
                           ByVal strTimeout As String) As Boolean
        Dim log = LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name)
        Dim ComMsg As New CommonMsg
        Try

            Dim sqlSentence As New StringBuilder
            sqlSentence.Append("UPDATE T_OWNER_SEIKYUM SET ")
            sqlSentence.Append("NYUKIN_ITEM = @NYUKIN_ITEM")
            sqlSentence.Append(",SEIKYU_GAKU = @SEIKYU_GAKU")
            sqlSentence.Append(",TAX_KBN = @TAX_KBN")
            sqlSentence.Append(",TAX_RATE = @TAX_RATE")
            sqlSentence.Append(",TAX_GAKU = @TAX_GAKU")
            sqlSentence.Append(",UPDATEID = @UPDATEID")
            sqlSentence.Append(",UPDATETIME = @UPDATETIME")
            sqlSentence.Append(" WHERE OWNER_SEIKYU_ID = @OWNER_SEIKYU_ID ")
            ' Only the SEQ_NO 1 detail row is updated, the single row InsertSQL creates.
            sqlSentence.Append(" AND SEQ_NO = 1")

            Dim paramList As DataTable = CreateParamDataTable()
            AddParamDataTable(paramList, "@OWNER_SEIKYU_ID", SqlDbType.Int, Me.txtOWNER_SEIKYU_ID.Text)
            AddParamDataTable(paramList, "@NYUKIN_ITEM", SqlDbType.SmallInt, Me.cmbNYUKIN_ITEM.SelectedValue)
            AddParamDataTable(paramList, "@SEIKYU_GAKU", SqlDbType.Decimal, Me.txtSEIKYU_GAKU.Text)
            ' TAX_KBN is written from the combo's position.
            AddParamDataTable(paramList, "@TAX_KBN", SqlDbType.SmallInt, Me.cmbTAX_KBN.SelectedIndex)
            ' As on insert, a rate is written only for tax kind "2" and is left blank otherwise.
            If Not Me.cmbTAX_KBN.SelectedValue.ToString.Equals("2") Then
                AddParamDataTable(paramList, "@TAX_RATE", SqlDbType.Decimal, "")
            Else
                AddParamDataTable(paramList, "@TAX_RATE", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(Me.cmbTAX_RATE.SelectedValue.ToString), "", Me.cmbTAX_RATE.SelectedValue))
            End If
            AddParamDataTable(paramList, "@TAX_GAKU", SqlDbType.Decimal, Me.txtTAX_GAKU.Text)
            AddParamDataTable(paramList, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(paramList, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            If ExecSqlCommand(command, sqlSentence.ToString, paramList, strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            ComMsg.DispMsg("E0028", _strDefaultFormText, "家主請求明細情報の更新")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 家主請求管理テーブルへの論理削除
    ''' </summary>
    ''' <remarks></remarks>
    Private Function DeleteSQL() As Integer
        Dim log = LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name)
        Try
            Dim cmn As New Common
            Dim ComMsg As New CommonMsg
            Dim createDate As Date = cmn.GetDateTime

            Dim flagProc As Boolean = True
            Dim seikyu As Decimal = 0D
            Dim tax As Decimal = 0D
            Dim SeikyuGakuTotal As Decimal = 0D
            Dim SeikyuKbn As Integer = 0
            Dim SeikyuBikouNbr As Integer = 1

            If ConnectionSet() = False Then
                Return 9
            End If
            Dim strTimeout As String = GetDBCommandTimeOutSet()

            Using command As New SqlClient.SqlCommand
                Dim tran = Con.BeginTransaction()
                command.Connection = Con
                command.Transaction = tran


                ' The same lock and timestamp check as UpdateSQL guards the delete.
                flagProc = LockOwnerSeikyu(command)

                '家主売掛情報の更新
                If flagProc Then
                    ' The balance is corrected before the bill is flagged, all inside the same
                    ' transaction.
                    flagProc = DelOwnerUrikake(command, createDate, strTimeout)
                End If


                '家主請求情報の削除
                If flagProc Then
                    flagProc = DelOwnerSeikyu(command, createDate, strTimeout)
                End If

                '家主請求明細情報の削除
                If flagProc Then
                    flagProc = DelOwnerSeikyum(command, createDate, strTimeout)
                End If

                ' Rows are only flagged, never removed; any failed step rolls the others back and
                ' returns 9.
                If flagProc Then
                    'コミットする
                    tran.Commit()
                    Return 0
                Else
                    tran.Rollback()
                    Return 9
                End If

            End Using

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return 9
        Finally
            Call ConnectionClose()
        End Try
    End Function

    ''' <summary>
    ''' 家主売掛管理テーブルの更新
    ''' </summary>
    ''' <param name="command">SQLオブジェクト</param>
    ''' <param name="createDate">作成日時</param>
    ''' <param name="strTimeout">タイムアウト値</param>
    ''' <returns>実行結果</returns>
    ''' <remarks></remarks>
    Private Function DelOwnerUrikake(ByVal command As SqlClient.SqlCommand,
                           ByVal createDate As Date,
                           ByVal strTimeout As String) As Boolean
        Dim log = LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name)
        Dim ComMsg As New CommonMsg

        Dim cmn As New Common
        Try
            Dim sqlSentence As New StringBuilder
            'UPDATE TEXT
            sqlSentence.Append("UPDATE T_OWNER_URIKAKE SET ")
            sqlSentence.Append("URIKAKE_GAKU = URIKAKE_GAKU + @URIKAKE_GAKU")
            sqlSentence.Append(",UPDATEID = @UPDATEID")
            sqlSentence.Append(",UPDATETIME = @UPDATETIME")
            sqlSentence.Append(" WHERE URIKAKE_KBN = @URIKAKE_KBN ")
            sqlSentence.Append(" AND URIKAKESAKI_ID = @URIKAKESAKI_ID")

            Dim paramList As DataTable = CreateParamDataTable()
            AddParamDataTable(paramList, "@URIKAKE_KBN", SqlDbType.SmallInt, IIf(optYANUSHI.Checked, 200, 310))
            AddParamDataTable(paramList, "@URIKAKESAKI_ID", SqlDbType.Int, txtSEIKYUSAKI_ID.Text)

            ' The loaded total is added back: a bill booked at -11,000 raises the balance by
            ' 11,000, using the loaded values rather than the locked screen.
            Dim uriage As Integer = Convert.ToInt32(cmn.FncConvZeno(_urikake))

            AddParamDataTable(paramList, "@URIKAKE_GAKU", SqlDbType.Decimal, Decimal.Parse(uriage))
            AddParamDataTable(paramList, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(paramList, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            If ExecSqlCommand(command, sqlSentence.ToString, paramList, strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            ComMsg.DispMsg("E0028", _strDefaultFormText, "家主売掛情報の更新")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 家主請求テーブルへの更新
    ''' </summary>
    ''' <param name="command">SQLオブジェクト</param>
    ''' <param name="createDate">作成日時</param>
    ''' <param name="strTimeout">タイムアウト値</param>
    Public Function DelOwnerSeikyu(ByVal command As SqlClient.SqlCommand,
                           ByVal createDate As Date,
                           ByVal strTimeout As String) As Boolean
        Dim Ds As New DataTable
        Dim log = LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name)
        Try
            '家主請求情報の更新
            Dim sqlSentence As New StringBuilder
            sqlSentence.Append("UPDATE T_OWNER_SEIKYU SET ")
            ' Logical delete: DFG 1 hides the header from GetSeikyu, which loads only DFG 0.
            sqlSentence.Append("DFG = " & 1)
            sqlSentence.Append(",UPDATEID = @UPDATEID")
            sqlSentence.Append(",UPDATETIME = @UPDATETIME")
            sqlSentence.Append(" WHERE OWNER_SEIKYU_ID = @OWNER_SEIKYU_ID ")

            Dim paramList As DataTable = CreateParamDataTable()
            AddParamDataTable(paramList, "@OWNER_SEIKYU_ID", SqlDbType.Int, txtOWNER_SEIKYU_ID.Text)
            AddParamDataTable(paramList, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(paramList, "@UPDATETIME", SqlDbType.DateTime2, createDate)
            If ExecSqlCommand(command, sqlSentence.ToString, paramList, strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)
        Catch ex As Exception
            log.Error(ex.StackTrace.ToString)
            Return False
        End Try
        ' Reached only when the update ran without an exception and ExecSqlCommand reported
        ' success.
        Return True
    End Function

    ''' <summary>
    ''' 家主請求明細テーブルへの更新
    ''' </summary>
    ''' <param name="command">SQLオブジェクト</param>
    ''' <param name="createDate">作成日時</param>
    ''' <param name="strTimeout">タイムアウト値</param>
    Public Function DelOwnerSeikyum(ByVal command As SqlClient.SqlCommand,
                           ByVal createDate As Date,
                           ByVal strTimeout As String) As Boolean
        Dim Ds As New DataTable
        Dim log = LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name)
        Try
            '家主請求明細情報の更新
            Dim sqlSentence As New StringBuilder
            sqlSentence.Append("UPDATE T_OWNER_SEIKYUM SET ")
            sqlSentence.Append("DFG = " & 1)
            sqlSentence.Append(",UPDATEID = @UPDATEID")
            sqlSentence.Append(",UPDATETIME = @UPDATETIME")
            sqlSentence.Append(" WHERE OWNER_SEIKYU_ID = @OWNER_SEIKYU_ID ")
            ' Only the SEQ_NO 1 detail row is flagged, matching what InsertSQL creates.
            sqlSentence.Append(" AND SEQ_NO = 1 ")

            Dim paramList As DataTable = CreateParamDataTable()
            AddParamDataTable(paramList, "@OWNER_SEIKYU_ID", SqlDbType.Int, txtOWNER_SEIKYU_ID.Text)
            AddParamDataTable(paramList, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(paramList, "@UPDATETIME", SqlDbType.DateTime2, createDate)
            If ExecSqlCommand(command, sqlSentence.ToString, paramList, strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)
        Catch ex As Exception
            log.Error(ex.StackTrace.ToString)
            Return False
        End Try
        ' Success is returned after the Try when no step failed.
        Return True
    End Function

    ''' <summary>
    ''' FORMCLOSED PROCESS
    ''' </summary>
    ''' <param name="sender">イベントの発生元</param>
    ''' <param name="e">イベントデータ</param>
    ''' <remarks>FORMCLOSED</remarks>
    Private Sub FrmYanushiSeikyuEnt_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Disposed
        'disableにしたボタンをenableに戻す
        _frmYanushiSeikyu.Enabled = True
    End Sub


    ''' <summary>
    ''' 終了ボタンクリック
    ''' </summary>
    ''' <param name="sender">イベントの発生元</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub BtnEnd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEnd.Click
        'disableにしたボタンをenableに戻す
        _frmYanushiSeikyu.Enabled = True
        ' The parent is re-enabled here and again by the Disposed handler, which also covers
        ' closing by other means.
        Close()
    End Sub

    ''' <summary>
    ''' 家主ラジオボタンのチェック切替
    ''' </summary>
    ''' <param name="sender">イベントの発生元</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub optYANUSHI_CheckedChanged(sender As Object, e As EventArgs) Handles optYANUSHI.CheckedChanged
        ' Fires when the owner radio turns on or off, which covers both radios; each switch resets
        ' the kind and blanks the target so an ID from one master is not kept under the other.
        If Me.optYANUSHI.Checked Then
            _seikyuKBN = 200
            txtSEIKYUSAKI_ID.Text = Nothing
            lblSEIKYUSAKI_MEI.Text = Nothing
        Else
            _seikyuKBN = 310
            txtSEIKYUSAKI_ID.Text = Nothing
            lblSEIKYUSAKI_MEI.Text = Nothing
        End If
    End Sub


    ''' <summary>
    ''' Runs after focus leaves the box: numeric text is regrouped, for example 10000 to 10,000,
    ''' other text is blanked, and the tax is recomputed.
    ''' </summary>
    Private Sub txtSEIKYU_GAKU_Validated(sender As Object, e As EventArgs) Handles txtSEIKYU_GAKU.Validated
        If Not String.IsNullOrWhiteSpace(txtSEIKYU_GAKU.Text) Then
            If IsNumeric(txtSEIKYU_GAKU.Text) Then
                Me.txtSEIKYU_GAKU.Text = Format(Decimal.Parse(txtSEIKYU_GAKU.Text), "#,0")
            Else
                Me.txtSEIKYU_GAKU.Text = ""
            End If
        End If
        TaxGakuChanged()
    End Sub

    ''' <summary>
    ''' Same regrouping for a typed tax amount, without any recompute.
    ''' </summary>
    Private Sub txtTAX_GAKU_Validated(sender As Object, e As EventArgs) Handles txtTAX_GAKU.Validated
        If Not String.IsNullOrWhiteSpace(txtTAX_GAKU.Text) Then
            If IsNumeric(txtTAX_GAKU.Text) Then
                Me.txtTAX_GAKU.Text = Format(Decimal.Parse(txtTAX_GAKU.Text), "#,0")
            Else
                Me.txtTAX_GAKU.Text = ""
            End If
        End If
    End Sub

    Private Sub txtKEIYAKU_ID_Validating(sender As Object, e As CancelEventArgs) Handles txtKEIYAKU_ID.Validating
        Dim commonControlClass As New CommonControl
        Dim ComMsg As New CommonMsg

        If Not String.IsNullOrWhiteSpace(Me.txtKEIYAKU_ID.Text) Then
            ' The text is converted to Integer for the call; an unknown contract shows E0100 and
            ' keeps focus in the box.
            If Not GetKeiyakuID(Me.txtKEIYAKU_ID.Text) Then
                ComMsg.DispMsg("E0100", _strDefaultFormText, Me.txtKEIYAKU_ID.Text, "契約情報")
                Me.txtKEIYAKU_ID.SelectAll()
                e.Cancel = True
            End If
        End If
    End Sub

    Private Function GetKeiyakuID(ByVal intKeiyakuID As Integer) As Boolean
        Dim log = LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name)
        Dim sqlSentence As New StringBuilder
        If Me.txtKEIYAKU_ID.Text Is Nothing Then
            Return True
        End If

        Try
            ' Takes the highest KY_SEQ for the contract and writes it to txtKy_seq, so a typed
            ' contract ID gets its latest sequence.
            sqlSentence.Append("SELECT KEIYAKU_ID, MAX(KY_SEQ) AS KY_SEQ FROM T_KEIYAKU ")
            sqlSentence.Append("WHERE KEIYAKU_ID = @KEIYAKU_ID GROUP BY KEIYAKU_ID")

            Dim paramList As DataTable = CreateParamDataTable()
            AddParamDataTable(paramList, "@KEIYAKU_ID", SqlDbType.Int, intKeiyakuID)
            ' Runs outside any transaction; no rows means the contract does not exist.
            Dim keiyakuDt As DataTable = GetDataTable(sqlSentence.ToString, paramList)
            log.Info(mdlCommandTextWithParameters)
            If keiyakuDt.Rows.Count = 0 Then
                Return False
            End If
            Me.txtKy_seq.Text = keiyakuDt.Rows(0)("KY_SEQ").ToString
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

End Class
