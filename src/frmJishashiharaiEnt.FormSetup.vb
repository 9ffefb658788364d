' Sets up the own-company payment entry form and loads its starting state. The constructor records
' the calling form, the processing mode and the optional payment, payee, property, room, surplus
' and contract identifiers, and preselects a payee-kind radio button. On Load the form makes Enter
' act as Tab, wires change handlers that mark the form dirty, fills the combo boxes, applies the
' user's operation permission and then runs the setup for the chosen mode. The transfer-account
' combo and its description label are both read from M_OWNER_KOUZA for the payee ID currently in
' txtPAYEE_ID.
Imports REMS.Common

Imports log4net
Imports System.Text
Imports System.Reflection

Partial Public Class frmJishashiharaiEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Passed to CommonMdl.CreateCustomLog on Load.
    ''' </summary>
    Private ReadOnly _log4netLogName As String = "自社支払登録"

    ''' <summary>
    ''' Set True by ControlsChanged whenever a wired text, combo, date, radio or check control
    ''' changes; nothing in this file resets it.
    ''' </summary>
    Private _flgDirty As Boolean = False
    ''' <summary>
    ''' Becomes True only at the end of Load, after the mode-specific setup has finished.
    ''' </summary>
    Private _flgFirstDisp As Boolean = False

    Private _payGaku As Decimal = 0

    ''' <summary>
    ''' 戻り値
    ''' </summary>
    Private _id As String = ""


    Private _ShowKYSKensaku As Boolean = False
    Private _ShowOwnerKensaku As Boolean = False
    Private _ShowGyoshaKensaku As Boolean = False
    Private _ShowBukkenKensaku As Boolean = False
    Private _ShowKeiyaku_Kensaku As Boolean = False

    '■■■2020.04.16 Topborderline追加対応 ---Start
    '■■■2020.04.16 Topborderline追加対応 ---End


    Private _beforeBukkenNo As String = ""
    ''' <summary>
    ''' Together with _beforeBukkenNo, these hold the property number, payee ID and contract ID as
    ''' they stood at the end of SetIns.
    ''' </summary>
    Private _beforePayeeId As String = ""
    Private _beforeKeiyakuId As String = ""
    Private _isValidationFailed As Boolean = False

    ''' <summary>
    ''' フォーム起動部品部署種類設定用コンストラクタ
    ''' </summary>
    ''' <param name="mode">1：新規、2：変更、3：削除</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal frmOya As Form, ByVal mode As Integer,
        Optional ByVal payID As Object = Nothing,
        Optional ByVal payKBN As Object = Nothing,
        Optional ByVal payeeId As Object = Nothing,
        Optional surplusGaku As Object = Nothing,
        Optional ByVal bukkenID As Object = Nothing,
        Optional ByVal roomID As Object = Nothing,
        Optional ByVal surplusID As Object = Nothing,
        Optional ByVal keiyakuID As Object = Nothing,
        Optional ByVal kySeq As Object = Nothing)

        ' Load dispatches on this value; anything other than 1, 2 or 3 produces error E0028
        ' instead of a setup.
        intMode = mode

        _payID = payID


        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '■■■2020.04.16 Topborderline追加対応 ---Start
        _frm = frmOya
        ' frmOya must not be Nothing because its Name is read here; callers with other names are
        ' kept only in _frm.
        If _frm.Name = "frmJishashiharaiList" Then
            _frmJishashiharaiList = frmOya
        ElseIf _frm.Name = "frmSokinShuturyoku" Then
            _frmSokinShuturyoku_New = frmOya

        ElseIf _frm.Name = "frmKazyoDetail" Then
            '過剰徴収-詳細
            _frmKazyoDetail = frmOya

        End If

        _payKBN = payKBN

        ' The radio buttons exist only after InitializeComponent, so they are set here. Example: a
        ' new record from frmJishashiharaiList with payKBN 310 checks optGyosha, while a payKBN
        ' other than 100, 200 or 310 leaves none checked by this code. Every other mode or caller
        ' checks optKys for frmKazyoDetail and optYanushi otherwise, so mode 2 from the list gets
        ' optYanushi whatever payKBN is.
        If mode = 1 And _frm.Name.Equals("frmJishashiharaiList") Then
            '■■■ 2021.09.19
            '新規の時、呼び出し元によって決める。
            If _payKBN = 100 Then
                optKys.Checked = True
            ElseIf _payKBN = 200 Then
                optYanushi.Checked = True
            ElseIf _payKBN = 310 Then
                optGyosha.Checked = True
            End If
        Else
            If _frm.Name = "frmKazyoDetail" Then
                optKys.Checked = True
            Else
                optYanushi.Checked = True
            End If
            '■■■
        End If

        ' These stay Object and are Nothing when the caller omits them.
        _payeeId = payeeId
        _bukkenID = bukkenID
        _roomID = roomID
        _surplusID = surplusID
        _surplusGaku = surplusGaku
        _keiyakuID = keiyakuID
        _kySeq = kySeq

        '■■■2020.04.16 Topborderline追加対応 ---End

        Me._strDefaultFormText = Me.Text

    End Sub


    Private Sub FrmJishashiharaiEnt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' KeyPreview lets the form's KeyDown handler see keys before the focused control does.
        Me.KeyPreview = True
        AddHandler Me.KeyDown, AddressOf FrmJishashiharaiEnt_KeyDown

        ''内外消費税対応 2019.10.14 INSERT
        ''内外消費税対応 2019.10.14 START
        SetEvent(Me.Controls)
        ''内外消費税対応 2019.10.14 END

        CommonMdl.CreateCustomLog(_log4netLogName)


        ' Combos are filled before the mode-specific setup so they already hold their lists when
        ' it runs.
        SetCmb()

        SosaKengen()

        Dim objClass As New CommonMsg

        Select Case intMode
            Case 1
                SetIns()
                ' A new record that arrives with contract ID, contract sequence, room number and
                ' property number all filled runs the contract-ID validation handler at once, as
                ' if the user had left that field.
                If String.IsNullOrWhiteSpace(txtKEIYAKU_ID.Text) = False And String.IsNullOrWhiteSpace(txtKY_SEQ.Text) = False And
                   String.IsNullOrWhiteSpace(txtROOM_NO.Text) = False And String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) = False Then
                    txtKEIYAKU_ID_Validated(sender, e)
                End If

            Case 2
                SetUpd(-1)
                ' Modes 2 and 3 call the drop-down handler directly so the account description
                ' label is filled without the user opening the list.
                Call cmbSOKINSAKI_KOUZA_SEQ_DropDownClosed(sender, e)
            Case 3
                SetDel()
                Call cmbSOKINSAKI_KOUZA_SEQ_DropDownClosed(sender, e)

            Case Else
                objClass.DispMsg("E0028", Me.Text, "処理モードが不正なため自社支払登録の起動", "", "", "", "")
        End Select

        _flgFirstDisp = True



    End Sub


    ''' <summary>
    ''' Enterでタブキー動作
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FrmJishashiharaiEnt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' The control's string form is checked for "DataGridView" or "dgv" so grids such as the
        ' date calendar keep their own Enter handling.
        Dim sCon As Control = Me.ActiveControl 'アクティブコントロールを取得する

        Dim tagName = ""
        If sCon IsNot Nothing Then
            tagName = sCon.ToString()
        End If


        If Not (tagName.Contains("DataGridView") Or tagName.Contains("dgv")) Then
            'Enterが押されたか調べる
            'DataGridView(日付選択用カレンダー等)の場合ENTER動作から除外
            If e.KeyCode = Keys.Enter Then
                'Shiftキーが押されている時は、逆順に移動する
                Me.ProcessTabKey(Not e.Shift)

                'この後KeyPressイベントが発生するのを防ぐ
                e.Handled = True

            End If
        End If
    End Sub


    ''' <summary>
    ''' ChangeイベントをFormLoadに移動
    ''' </summary>
    ''' <param name="Controls"></param>
    ''' <remarks></remarks>
    Private Sub SetEvent(ByVal Controls As Object)
        ' Only the direct children of the collection passed in are visited; controls nested inside
        ' containers get no handlers here.
        For Each ctr As Control In Controls

            'TextBoxの時
            If TypeOf ctr Is TextBox Then
                ' Text boxes with IME disabled get the numeric key filter; all others get the
                ' general text filter.
                If DirectCast(ctr, TextBox).ImeMode = ImeMode.Disable Then
                    AddHandler DirectCast(ctr, TextBox).KeyPress, AddressOf NumericText_KeyPress
                Else

                    AddHandler DirectCast(ctr, TextBox).KeyPress, AddressOf TextBox_KeyPress
                End If
                AddHandler DirectCast(ctr, TextBox).TextChanged, AddressOf ControlsChanged

            End If

            'ComboBoxのSelectedValueChanged
            If TypeOf ctr Is ComboBox Then
                AddHandler DirectCast(ctr, ComboBox).SelectedValueChanged, AddressOf ControlsChanged
            End If

            If TypeOf ctr Is NullableDateTimePicker2 Then
                AddHandler DirectCast(ctr, NullableDateTimePicker2).ValueChanged, AddressOf ControlsChanged
                AddHandler DirectCast(ctr, NullableDateTimePicker2).TextChanged, AddressOf ControlsChanged
                ' KeyDown is also wired, so any key pressed in a date picker marks the form dirty
                ' even if the value does not change.
                AddHandler DirectCast(ctr, NullableDateTimePicker2).KeyDown, AddressOf ControlsChanged
            End If

            If TypeOf ctr Is RadioButton Then
                AddHandler DirectCast(ctr, RadioButton).CheckedChanged, AddressOf ControlsChanged
            End If

            If TypeOf ctr Is CheckBox Then
                AddHandler DirectCast(ctr, CheckBox).CheckedChanged, AddressOf ControlsChanged
            End If


        Next ctr

    End Sub
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim obj As New Common
        obj.TextBox_KeyPress(sender, e)

    End Sub


    Private Sub NumericText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim obj As New Common
        obj.NumericText_KeyPress(sender, e)

    End Sub

    ''' <summary>
    ''' 数字のみ入力（ハイフン許可）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub NumericHyphenText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim obj As New Common
        obj.NumericHyphenText_KeyPress(sender, e)

    End Sub

    Private Sub ControlsChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        _flgDirty = True
    End Sub

    Private Sub SetCmb()

        '内外消費税対応 2019.10.14 START
        Dim ExcludeList As New List(Of Integer)
        ' Codes 8 and 9 are passed as exclusions for the payment item list.
        ExcludeList.Add(8)
        ExcludeList.Add(9)
        SetComboBox.SetCmbNyukinkoumoku(cmbPAY_ITEM, True, ExcludeList)
        SetComboBox.SetCmbKbn(cmbTAX_KBN, False, 22, 0)
        SetComboBox.SetCmbTax(cmbTAX_RATE, True)
        '内外消費税対応 2019.10.14 END

        lstROOM_NO.Items.Clear()

        ' True adds a blank first entry so no account is selected initially.
        SetCmbKoza(cmbSOKINSAKI_KOUZA_SEQ, True)

        '総額項目の設定
        Dim blackList As New List(Of Integer)
        ' Codes 1 to 6 are passed as exclusions for the offset item list.
        blackList.Add(1)
        blackList.Add(2)
        blackList.Add(3)
        blackList.Add(4)
        blackList.Add(5)
        blackList.Add(6)
        SetComboBox.SetCmbNyukinkoumoku(cmbSOUSAI_ITEM, True, blackList)
    End Sub


    ''' <summary>
    ''' Builds an id/Name table from the owner's account sequence numbers and binds it to objCmb.
    ''' Example: with blnBlank True and accounts 1 and 3, the items are "", "1" and "3".
    ''' </summary>
    Public Function SetCmbKoza(ByVal objCmb As Object, ByVal blnBlank As Boolean) As Boolean

        Dim logger As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim dt As DataTable
        Dim row As DataRow

        Dim sb As New StringBuilder

        Dim ListName As DataTable
        Dim dt2 As New DataTable

        dt2.Columns.Add("id", GetType(Object))
        dt2.Columns.Add("Name", GetType(String))

        If blnBlank Then
            dt2.Rows.Add(New Object() {"", ""})
        End If
        Try


            sb.Append("SELECT SEQ_NO ")
            sb.Append("FROM M_OWNER_KOUZA ")
            sb.Append("WHERE OWNER_ID = @OWNER_ID ")
            sb.Append("ORDER BY SEQ_NO")
            dt = CreateParamDataTable()

            ' The payee text box supplies the owner ID as an Int parameter, so the list depends on
            ' what is typed there when this runs.
            CommonMdl.AddParamDataTable(dt, "@OWNER_ID", SqlDbType.Int, Me.txtPAYEE_ID.Text)

            ListName = GetDataTable(sb.ToString, dt)


            ' The full command text is logged only when the log level is DEBUG.
            If csLog4NetLvl.Equals("DEBUG") Then
                logger.Info(CommonMdl.mdlCommandTextWithParameters)
            End If



            For Each row In ListName.Rows
                dt2.Rows.Add(New Object() {row("SEQ_NO"), row("SEQ_NO").ToString})
            Next row
        Catch ex As Exception
            ' On failure only the stack trace is logged; the combo is still bound below with
            ' whatever rows were collected, at least the blank row when requested.
            logger.Error(ex.StackTrace)
        Finally
            ListName = Nothing
            row = Nothing

        End Try

        ' objCmb is Object, so these assignments bind late; DataSource is set before the value and
        ' display members.
        objCmb.DataSource = dt2
        objCmb.ValueMember = "id"
        objCmb.DisplayMember = "Name"


    End Function

    ''' <summary>
    ''' Shows the bank name, branch name, account kind name and account number for the selected
    ''' account sequence of the current payee.
    ''' </summary>
    Private Sub cmbSOKINSAKI_KOUZA_SEQ_DropDownClosed(ByVal sender As Object, ByVal e As EventArgs) Handles cmbSOKINSAKI_KOUZA_SEQ.DropDownClosed

        Dim logger As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)


        Dim sb As New StringBuilder
        Dim dt As New DataTable

        Dim dtb As DataTable

        sb.Append("SELECT b.BANK_MEI, b.BRANCH_MEI, c.KBN_MEI AS KOUZA_KIND, KOUZA_NO ")
        sb.Append("FROM M_OWNER_KOUZA a ")
        sb.Append("LEFT JOIN M_BANK b ON a.BANK_CD = b.BANK_CD AND a.BRANCH_CD = b.BRANCH_CD, ")
        ' The comma join with the KOUZA_KIND = KBN_CD filter acts as an inner join, so an account
        ' whose kind code is missing from that list returns no row.
        sb.Append("(SELECT KBN_MEI, KBN_CD FROM M_KBN WHERE KBN_KIND = " & 24 & ") c ")
        sb.Append("WHERE a.OWNER_ID = @OWNER_ID ")
        sb.Append("AND a.SEQ_NO = @SEQ_NO ")
        sb.Append("AND a.KOUZA_KIND = c.KBN_CD")

        dt = CreateParamDataTable()

        CommonMdl.AddParamDataTable(dt, "@OWNER_ID", SqlDbType.Int, Me.txtPAYEE_ID.Text)
        CommonMdl.AddParamDataTable(dt, "@SEQ_NO", SqlDbType.SmallInt, Me.cmbSOKINSAKI_KOUZA_SEQ.SelectedValue)

        dtb = GetDataTable(sb.ToString, dt)
        logger.Info(CommonMdl.mdlCommandTextWithParameters)


        ' With no matching row the label keeps its previous text.
        If dtb.Rows.Count > 0 Then
            ' Fields are joined with single spaces; a missing bank or branch from the left join
            ' becomes an empty string, leaving two adjacent spaces.
            Me.lblSOKINSAKI_KOUZA_MEI.Text = dtb.Rows(0).Item("BANK_MEI").ToString() & " " & _
               dtb.Rows(0).Item("BRANCH_MEI").ToString() & " " & _
               dtb.Rows(0).Item("KOUZA_KIND").ToString() & " " & _
               dtb.Rows(0).Item("KOUZA_NO").ToString()
        End If

    End Sub


    ''' <summary>
    ''' Without permission JISHASHIHARAI_ENT_02, every control whose name contains "btn" is
    ''' disabled.
    ''' </summary>
    Private Sub SosaKengen()


        '操作権限
        Dim CommonObj As New Common  '■■■2020.08.10 追加

        '自社支払登録区分
        If CommonObj.isSosakengen(CommonMdl.sLoginInfo.LoginUserID, "JISHASHIHARAI_ENT_02") = False Then


            Dim ctlArray() As Control '■■■2020.08.10 追加
            ctlArray = CommonObj.GetAllControls(Me)
            For Each ctl As Control In ctlArray
                If ctl.Name.Contains("btn") Then
                    ctl.Enabled = False
                End If
            Next

        End If
        ' btnEnd also contains "btn" and would be disabled above, so it is re-enabled
        ' unconditionally to keep the close button usable.
        btnEnd.Enabled = True   '元々有効のものは有効にする

    End Sub

    ''
    ''<summary>追加処理</summary>
    ''
    Private Function SetIns() As Boolean

        ' Prepares the form for a new record; Load ignores the returned success flag.
        Try

            '各コントロールを初期表示
            Me.Text = "自社支払登録(登録)"
            ' Overwrites the designer title captured in the constructor.
            Me._strDefaultFormText = "自社支払登録(登録)"

            Call Init()

            Call SetTransfer()

            SetEnabled()

            ' Snapshot is taken after Init, SetTransfer and SetEnabled, so it reflects any values
            ' those steps place in the boxes.
            _beforeBukkenNo = txtBUKKEN_NO.Text
            _beforePayeeId = txtPAYEE_ID.Text
            _beforeKeiyakuId = txtKEIYAKU_ID.Text

            'ラジオグリープにフォーカス
            grpPAY_KBN.Focus()

            txtRepeat.Enabled = True
            ' The Integer 1 is converted to the text "1" as the default repeat count.
            txtRepeat.Text = 1

            Return True

        Catch ex As Exception
            ' Errors are shown to the user and logged, and the method returns False instead of
            ' raising.
            MessageBox.Show(ex.Message)
            Dim logger As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            logger.Error(ex.StackTrace)
            Return False

        End Try

    End Function


End Class
