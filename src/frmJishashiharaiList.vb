' Drives a list-and-search screen for company payment records (T_JISHA_PAY), combining a payee
' kind, payee ID, property number, room number and contract ID into one parameterised query whose
' rows fill dgvShiharaiList. Payee, property and contract lookups open modeless search forms that
' report back through the public *_Edit methods, while Validating handlers check typed IDs against
' the masters and fill the hidden ID and name labels. Hidden labels (lblPAY_KBN, lblBUKKEN_ID,
' lblROOM_ID, lblKY_SEQ, lblRow) carry state between handlers. btnSearch_Click saves the
' conditions it used, and the insert, update and delete buttons pass them or the chosen row's keys
' to frmJishashiharaiEnt.
Imports log4net
Imports System.Text
Imports System.ComponentModel

Public Class frmJishashiharaiList
    Inherits Form

#Region "変数"
    ''' <summary>
    ''' The last entry form opened by the insert, update or delete buttons; each of those buttons
    ''' replaces it.
    ''' </summary>
    Private _frmJishashiharaiEnt As frmJishashiharaiEnt
    Private _frm As Form
    ''' <summary>
    ''' Name passed to CreateCustomLog on load and before each search, so this screen writes to its
    ''' own log.
    ''' </summary>
    Private ReadOnly _log4netLogName As String = "自社支払一覧"
    ''' <summary>
    ''' Caption read right after InitializeComponent, before anything can change it, and used as the
    ''' title of every message this form shows.
    ''' </summary>
    Private _strDefaultFormText As String

    ''' <summary>
    ''' Guard flags read by the search buttons, which open a search form only while the flag is
    ''' False. Each is exposed through a public property.
    ''' </summary>
    Private _ShowKYSKensaku As Boolean = False
    Private _ShowOwnerKensaku As Boolean = False
    Private _ShowGyoshaKensaku As Boolean = False

    Private _ShowBukkenKensaku As Boolean = False
    Private _ShowKeiyaku_Kensaku As Boolean = False

    ''' <summary>
    ''' Key and payee kind of the grid row picked in ChkSelectedDgvList. They stay at -1 until a row
    ''' is picked and are passed to the entry form for update and delete.
    ''' </summary>
    Private _payID As Integer = -1
    Private _payKBN As Integer = -1

    ''' <summary>
    ''' Five conditions saved by the last search: payee ID, property ID, room ID, contract ID and
    ''' contract sequence, in that order. The insert form receives them.
    ''' </summary>
    Private _arrSearch(4) As String
    ''' <summary>
    ''' Property number that was current when the room inputs were last synced. ctlRoomNo compares
    ''' against it to see whether the property changed.
    ''' </summary>
    Private _beforeBukkenNo As String = ""
    ''' <summary>
    ''' Payee kind saved by the last search for the insert form. It is 100 after a clear and when
    ''' "all" was selected.
    ''' </summary>
    Private _payKBNSearch As Integer
#End Region

#Region "コンストラクタ"
    ''' <summary>
    ''' frmOya is stored in _frm. The caption is captured here because it only becomes available
    ''' after InitializeComponent.
    ''' </summary>
    Public Sub New(ByVal frmOya As Form)
        InitializeComponent()

        _frm = frmOya
        _strDefaultFormText = Me.Text
    End Sub
#End Region

#Region "フォームロード"
    Private Sub FrmJishashiharaiList_Load(
            ByVal sender As Object,
            ByVal e As EventArgs) Handles Me.Load

        ' Pins the form to the top-left corner and turns on KeyPreview, so the form-level KeyDown
        ' handler sees keys before the focused control does.
        Me.Top = 1
        Me.Left = 1
        Me.KeyPreview = True
        AddHandler Me.KeyDown, AddressOf FrmJishashiharaiList_KeyDown

        ' Only direct children of the form are visited. A text box with IME disabled gets the
        ' numeric key filter, and any other text box gets the general one.
        Dim ctl As System.Windows.Forms.Control
        For Each ctl In Me.Controls
            If TypeOf ctl Is System.Windows.Forms.TextBox Then
                If CType(ctl, System.Windows.Forms.TextBox).ImeMode = Windows.Forms.ImeMode.Disable Then
                    AddHandler CType(ctl, System.Windows.Forms.TextBox).KeyPress, AddressOf NumericText_KeyPress
                Else
                    AddHandler CType(ctl, System.Windows.Forms.TextBox).KeyPress, AddressOf TextBox_KeyPress
                End If
            End If
        Next

        '専用ログ作成
        CreateCustomLog(_log4netLogName)

        'リストを初期化
        lstROOM_NO.Items.Clear()

        ' Reuses the clear button's logic to put every input, button and grid into its start state
        ' before the first search.
        btnClear_Click(sender, e)
        grpPAY_KBN.Focus()
    End Sub
#End Region

#Region "Enterキー押下によるタブ"
    ''' <summary>
    ''' Makes Enter act like Tab (Shift+Enter like Shift+Tab) on every control except a grid. The
    ''' grid is found by its ToString text, which for a control includes its type name.
    ''' </summary>
    Private Sub FrmJishashiharaiList_KeyDown(sender As Object, e As KeyEventArgs)
        'アクティブコントロールの取得
        Dim ctl As Control = Me.ActiveControl
        Dim ctlNm As String = ""

        If ctl IsNot Nothing Then
            ctlNm = ctl.ToString
        End If

        'データグリッドビュー以外でのEnter押下処理
        If (ctlNm.Contains("DataGridView") Or ctlNm.Contains("dgv")) <> True Then
            If e.KeyCode = Keys.Enter Then       'Enter
                Me.ProcessTabKey(Not e.Shift)
                e.Handled = True
            End If
        End If
    End Sub
#End Region

#Region "テキストボックスイベント"
    Private Sub TextBox_KeyPress(
                   ByVal sender As Object,
                   ByVal e As KeyPressEventArgs)

        Dim common As New Common
        common.TextBox_KeyPress(sender, e)
    End Sub
#End Region

#Region "数値テキストボックスイベント"
    Private Sub NumericText_KeyPress(
                   ByVal sender As Object,
                   ByVal e As KeyPressEventArgs)

        Dim common As New Common
        common.NumericText_KeyPress(sender, e)
    End Sub
#End Region

#Region "検索結果のクリア"
    ''' <summary>
    ''' Clears controls according to their name prefix. Only direct children of the form are
    ''' visited, so controls nested in containers are not reached here.
    ''' </summary>
    Private Sub ClearDisp()

        '画面クリア
        Dim ctl As Control
        For Each ctl In Me.Controls
            If ctl.Name.Contains("txt") Then
                ctl.Text = Nothing
            End If
            ' Checking optAll raises its CheckedChanged handler, which disables the payee ID input
            ' and its search button as a side effect.
            If ctl.Name.Contains("grp") Then
                optAll.Checked = True
            End If
            If ctl.Name.Contains("lbl") Then
                ctl.Text = Nothing
                ' -1 in lblRow means no row to reselect. btnSearch_Click tests for this value
                ' after each search.
                lblRow.Text = -1
            End If
            If ctl.Name.Contains("dgv") Then
                ctl.Controls.Clear()
            End If
        Next
    End Sub
#End Region

#Region "支払区分変更時処理"  'チェックした段階で実行
    ''' <summary>
    ''' Each option handler first resets the payee inputs, then sets lblPAY_KBN only for the option
    ''' that became checked. CheckedChanged also fires for the option being unchecked, so the reset
    ''' runs twice per switch.
    ''' </summary>
    Private Sub optAll_CheckedChanged(sender As Object, e As EventArgs) Handles optAll.CheckedChanged

        Shiharai_KBN_Changed()

        If optAll.Checked Then
            ' An empty lblPAY_KBN stands for "all payee kinds". The payee ID validation and getID
            ' branch on this label.
            lblPAY_KBN.Text = Nothing
        End If
    End Sub
    Private Sub optKys_CheckedChanged(sender As Object, e As EventArgs) Handles optKys.CheckedChanged
        Shiharai_KBN_Changed()

        If optKys.Checked Then
            ' 100 selects the M_KYS lookup in getID and the KYS_MEI branch of the search's CASE
            ' column. 200 selects M_OWNER and 310 selects M_KANREN_GYS in the same way.
            lblPAY_KBN.Text = 100
        End If
    End Sub

    Private Sub optYanushi_CheckedChanged(sender As Object, e As EventArgs) Handles optYanushi.CheckedChanged
        Shiharai_KBN_Changed()

        If optYanushi.Checked Then
            lblPAY_KBN.Text = 200
        End If
    End Sub

    Private Sub optGyosha_CheckedChanged(sender As Object, e As EventArgs) Handles optGyosha.CheckedChanged
        Shiharai_KBN_Changed()

        If optGyosha.Checked Then
            lblPAY_KBN.Text = 310
        End If
    End Sub

    ''' <summary>
    ''' Clears any entered payee on every kind switch, so an ID typed for one master is not reused
    ''' against another. Payee entry is enabled only when a specific kind is chosen.
    ''' </summary>
    Private Sub Shiharai_KBN_Changed()
        txtPAYEE_ID.Text = ""
        lblPAYEE_MEI.Text = ""

        If optAll.Checked = True Then
            txtPAYEE_ID.Text = Nothing
            lblPAYEE_MEI.Text = Nothing
            txtPAYEE_ID.Enabled = False
            btnPayee.Enabled = False
        Else
            txtPAYEE_ID.Enabled = True
            btnPayee.Enabled = True
        End If
    End Sub
#End Region

#Region "支払先Validating"
    ''' <summary>
    ''' For a non-blank payee ID, getID looks up the name in the master chosen by lblPAY_KBN. If
    ''' nothing is found, the message names that master and e.Cancel keeps focus in the box with the
    ''' text selected.
    ''' </summary>
    Private Sub txtSHIHARAISAKI_ID_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtPAYEE_ID.Validating

        Dim msgClass As New CommonMsg

        If String.IsNullOrWhiteSpace(txtPAYEE_ID.Text) = False Then
            If getID(e) = False Then
                Select Case lblPAY_KBN.Text
                    Case 100
                        msgClass.DispMsg("E0100", _strDefaultFormText, txtPAYEE_ID.Text, "契約者マスタ", "", "", "")
                        txtPAYEE_ID.SelectAll()
                        e.Cancel = True
                    Case 200
                        msgClass.DispMsg("E0100", _strDefaultFormText, txtPAYEE_ID.Text, "家主マスタ", "", "", "")
                        txtPAYEE_ID.SelectAll()
                        e.Cancel = True
                    Case 310
                        msgClass.DispMsg("E0100", _strDefaultFormText, txtPAYEE_ID.Text, "関連業者マスタ", "", "", "")
                        txtPAYEE_ID.SelectAll()
                        e.Cancel = True
                End Select
            End If
        Else
            ' A blank ID is accepted, and the stale name is cleared.
            lblPAYEE_MEI.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Looks up the payee name with the CommonControl getter that matches lblPAY_KBN (100, 200 or
    ''' 310). It writes the name or an empty string to lblPAYEE_MEI and returns whether a non-blank
    ''' name was found.
    ''' </summary>
    Private Function getID(e As CancelEventArgs) As Boolean
        Dim CC As New CommonControl

        If lblPAY_KBN.Text = 100 Then
            Dim KyoamMei As String = CC.GetKYSMei(txtPAYEE_ID.Text, 0)

            If String.IsNullOrWhiteSpace(KyoamMei) Then
                lblPAYEE_MEI.Text = ""
                Return False
            Else
                lblPAYEE_MEI.Text = KyoamMei
                Return True
            End If

        ElseIf lblPAY_KBN.Text = 200 Then
            Dim OwnerMei As String = CC.GetOwnerMei(txtPAYEE_ID.Text, 0)

            If String.IsNullOrWhiteSpace(OwnerMei) Then
                lblPAYEE_MEI.Text = ""
                Return False
            Else
                lblPAYEE_MEI.Text = OwnerMei
                Return True
            End If

        ElseIf lblPAY_KBN.Text = 310 Then
            Dim GYSMei As String = CC.GetGYSMei(txtPAYEE_ID.Text, 0)

            If String.IsNullOrWhiteSpace(GYSMei) Then
                lblPAYEE_MEI.Text = ""
                Return False
            Else
                lblPAYEE_MEI.Text = GYSMei
                Return True
            End If
        End If

    End Function
#End Region

#Region "物件Validating"
    ''' <summary>
    ''' Rejects a non-blank property number for which GetBukkenNo returns a blank result, and keeps
    ''' focus here. Because of this check, the Validated handler only parses results that passed.
    ''' </summary>
    Private Sub txtBUKKEN_NO_Validating(
                ByVal sender As Object,
                ByVal e As CancelEventArgs) Handles txtBUKKEN_NO.Validating

        Dim comCon As New CommonControl
        Dim msgClass As New CommonMsg

        If String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) = False Then
            Dim strBukken = comCon.GetBukkenNo(txtBUKKEN_NO.Text)

            If String.IsNullOrWhiteSpace(strBukken) Then
                'E0100="対象の<×××>が存在しません。"
                msgClass.DispMsg("E0100", _strDefaultFormText, txtBUKKEN_NO.Text, "物件情報", "", "", "")
                txtBUKKEN_NO.SelectAll()
                e.Cancel = True

            End If
        End If
    End Sub
#End Region

#Region "部屋番号Validating"
    ''' <summary>
    ''' Checks the room number within the property whose ID sits in lblBUKKEN_ID. That label is
    ''' filled by the property Validated handler or by txtBUKKEN_NO_Edit, so the property must be
    ''' resolved first.
    ''' </summary>
    Private Sub txtROOM_NO_Validating(
              ByVal sender As Object,
              ByVal e As CancelEventArgs) Handles txtROOM_NO.Validating

        Dim comCon As New CommonControl
        Dim msgClass As New CommonMsg
        Dim strRoom As String = ""

        If String.IsNullOrWhiteSpace(txtROOM_NO.Text) = False Then
            strRoom = comCon.GetRoomNo(txtROOM_NO.Text, lblBUKKEN_ID.Text)

            If String.IsNullOrWhiteSpace(strRoom) Then
                'E0100="対象の<×××>が存在しません。"
                msgClass.DispMsg("E0100", _strDefaultFormText, txtROOM_NO.Text, "部屋情報", "", "", "")
                txtROOM_NO.SelectAll()
                e.Cancel = True
            End If
        End If

        ' Runs on every path, so lblROOM_ID ends up empty when the input is blank or the room was
        ' not found.
        lblROOM_ID.Text = strRoom
    End Sub

    ''' <summary>
    ''' Fills the drop-down list with the room numbers (DFG = 0) of the current property and shows
    ''' it.
    ''' </summary>
    Private Sub btnLst_Click(sender As Object, e As EventArgs) Handles btnLst.Click
        Dim strSQL As New StringBuilder
        Dim dt As New DataTable

        strSQL.Clear()
        strSQL.Append("SELECT ROOM_NO ")
        strSQL.Append("FROM T_ROOM ")
        strSQL.Append("WHERE BUKKEN_ID = @BUKKEN_ID ")
        strSQL.Append("AND DFG = 0")

        'パラメータークリア
        dt = CreateParamDataTable()
        AddParamDataTable(dt, "@BUKKEN_ID", SqlDbType.Int, lblBUKKEN_ID.Text)
        Dim _Dt As System.Data.DataTable = GetDataTable(strSQL.ToString, dt)
        ' The full command text is written to the log only when the configured log4net level is
        ' DEBUG.
        If (csLog4NetLvl.Equals("DEBUG")) Then
            LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Info(mdlCommandTextWithParameters)
        End If

        If _Dt.Rows.Count > 0 Then
            ' The list grows 17 pixels per row, with room for two more rows, up to 255. For
            ' example, 5 rooms give (5+2)*17 = 119. Thirteen rooms give exactly 255 and take the
            ' else branch, which has the same result, and 14 or more are capped at 255.
            If (_Dt.Rows.Count + 2) * 17 < 255 Then
                lstROOM_NO.Height = (_Dt.Rows.Count + 2) * 17
            Else
                lstROOM_NO.Height = 255
            End If

            lstROOM_NO.Visible = True
            lstROOM_NO.Enabled = True
            lstROOM_NO.DataSource = _Dt
            lstROOM_NO.DisplayMember = "ROOM_NO"
            lstROOM_NO.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Picking a room copies its number into txtROOM_NO and hides the list. The Validating handler
    ''' of txtROOM_NO then resolves it when focus leaves that box.
    ''' </summary>
    Private Sub lstROOM_NO_Click(sender As Object, e As EventArgs) Handles lstROOM_NO.Click
        txtROOM_NO.Text = lstROOM_NO.Text

        txtROOM_NO.Focus()
        lstROOM_NO.Visible = False
    End Sub
    ''' <summary>
    ''' Any key pressed in the list accepts the current item the same way a click does.
    ''' </summary>
    Private Sub lstROOM_NO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lstROOM_NO.KeyPress
        txtROOM_NO.Text = lstROOM_NO.Text
        lstROOM_NO.Visible = False
    End Sub
    Private Sub lstROOM_NO_Leave(sender As Object, e As EventArgs) Handles lstROOM_NO.Leave
        lstROOM_NO.Visible = False
    End Sub
#End Region

#Region "契約IDValidating"
    ''' <summary>
    ''' Accepts a blank contract ID. Otherwise GetKeiyakuID must find the contract, or a message is
    ''' shown and focus stays in the box.
    ''' </summary>
    Private Sub txtKEIYAKU_ID_Validating(
            ByVal sender As Object,
            ByVal e As CancelEventArgs) Handles txtKEIYAKU_ID.Validating

        Dim comCon As New CommonControl
        Dim msgClass As New CommonMsg

        If String.IsNullOrWhiteSpace(txtKEIYAKU_ID.Text) = False Then
            If GetKeiyakuID(txtKEIYAKU_ID.Text) = False Then
                'E0100="対象の<×××>が存在しません。"
                msgClass.DispMsg("E0100", _strDefaultFormText, txtKEIYAKU_ID.Text, "契約情報", "", "", "")
                txtKEIYAKU_ID.SelectAll()
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Gets the highest KY_SEQ for the contract by grouping on KEIYAKU_ID and stores it in
    ''' lblKY_SEQ. The search saves that value as the fifth condition. Returns True when a row
    ''' exists, False when there is none or the query throws.
    ''' </summary>
    Private Function GetKeiyakuID(ByVal intKeiyakuID As Integer) As Boolean

        Dim dt As System.Data.DataTable
        Dim strSQL As New System.Text.StringBuilder

        If txtKEIYAKU_ID.Text Is Nothing = True Then
            Return True
        Else
            Try
                strSQL.Append("SELECT KEIYAKU_ID, MAX(KY_SEQ) AS KY_SEQ FROM T_KEIYAKU ")
                strSQL.Append("WHERE KEIYAKU_ID = @KEIYAKU_ID GROUP BY KEIYAKU_ID")

                Dim dtParam As DataTable = CreateParamDataTable()
                AddParamDataTable(dtParam, "@KEIYAKU_ID", SqlDbType.Int, intKeiyakuID)

                dt = GetDataTable(strSQL.ToString, dtParam)
                If (csLog4NetLvl.Equals("DEBUG")) Then
                    LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Info(mdlCommandTextWithParameters)
                End If

                ' GROUP BY gives at most one row per contract, so row 0 holds the maximum
                ' sequence.
                If dt.Rows.Count > 0 Then
                    lblKY_SEQ.Text = dt.Rows(0).Item("KY_SEQ")
                    Return True
                End If

            Catch ex As Exception
                ' A query failure is shown to the user and its stack trace is logged. The ID is
                ' then treated as not found.
                Windows.Forms.MessageBox.Show(ex.Message)
                LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
                Return False
            End Try
        End If

        Return False
    End Function

#End Region

#Region "支払先検索処理"
    ''' <summary>
    ''' Opens the search form for the selected payee kind, modeless and owned by this form, then
    ''' disables this form. The child then behaves like a modal dialog for input.
    ''' </summary>
    Private Sub BtnShiharaisaki_Click(sender As Object, e As EventArgs) Handles btnPayee.Click
        If optKys.Checked Then
            If ShowKYSKensaku = False Then
                Dim KYSList As New frmKYSList(Me, 0, -1, -1, False)
                'フォームをモーダレスで開く
                KYSList.Owner = Me
                KYSList.Show()
                'フォームをアクティブにする
                KYSList.Activate()
                Me.Enabled = False
            End If
        ElseIf optYanushi.Checked Then
            If ShowOwnerKensaku = False Then
                Dim OwnerList As New frmYanushiList(Me, 0, -1, -1, False)
                'フォームをモーダレスで開く
                OwnerList.Owner = Me
                OwnerList.Show()
                'フォームをアクティブにする
                OwnerList.Activate()
                Me.Enabled = False
            End If
        ElseIf optGyosha.Checked Then
            If ShowGyoshaKensaku = False Then
                Dim GyoshaList As New frmGyousha(Me, 0, -1, -1, False)
                'フォームをモーダレスで開く
                GyoshaList.Owner = Me
                GyoshaList.Show()
                'フォームをアクティブにする
                GyoshaList.Activate()
                Me.Enabled = False
            End If
        End If
    End Sub

    Public Property ShowKYSKensaku As Boolean
        Get
            Return _ShowKYSKensaku
        End Get
        Set(value As Boolean)
            _ShowKYSKensaku = value
        End Set
    End Property

    Public Property ShowOwnerKensaku As Boolean
        Get
            Return _ShowOwnerKensaku
        End Get
        Set(value As Boolean)
            _ShowOwnerKensaku = value
        End Set
    End Property

    Public Property ShowGyoshaKensaku As Boolean
        Get
            Return _ShowGyoshaKensaku
        End Get
        Set(value As Boolean)
            _ShowGyoshaKensaku = value
        End Set
    End Property

    ''' <summary>
    ''' Callback that receives a chosen payee as a late-bound object and copies its KYSID and KYSMei
    ''' members into the ID box and the name label.
    ''' </summary>
    Public Sub txtPAYEE_ID_Edit(KYSMst As Object)
        txtPAYEE_ID.Text = KYSMst.KYSID
        lblPAYEE_MEI.Text = KYSMst.KYSMei
    End Sub

#End Region

#Region "物件検索処理"
    ''' <summary>
    ''' Opens the property search form when ShowBukkenKensaku is False and disables this form. The
    ''' chosen property comes back through txtBUKKEN_NO_Edit.
    ''' </summary>
    Private Sub btnBukkenSearch_Click(sender As Object, e As EventArgs) Handles btnBukken.Click
        Select Case ShowBukkenKensaku
            Case False
                Dim objBukkenKensaku As New frmBukken_kensaku(Me, -1)
                'フォームをモーダレスで開く
                objBukkenKensaku.Owner = Me
                objBukkenKensaku.Show()
                'フォームをアクティブにする
                objBukkenKensaku.Activate()
        End Select

        Me.Enabled = False
    End Sub

    Public Property ShowBukkenKensaku As Boolean
        Get
            Return _ShowBukkenKensaku
        End Get
        Set(value As Boolean)
            _ShowBukkenKensaku = value
        End Set
    End Property

#End Region

#Region "建物Validated"
    ''' <summary>
    ''' GetBukkenNo returns the ID and name joined by a comma. Element 0 goes to lblBUKKEN_ID and
    ''' element 1 to lblBUKKEN_MEI. The room lookup and the search conditions depend on
    ''' lblBUKKEN_ID.
    ''' </summary>
    Public Sub txtBUKKEN_NO_Validated(
                ByVal sender As Object,
                ByVal e As EventArgs) Handles txtBUKKEN_NO.Validated

        Dim comCon As New CommonControl

        If String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) = False Then
            Dim arr As String()

            arr = comCon.GetBukkenNo(txtBUKKEN_NO.Text).Split(CChar(","))
            lblBUKKEN_ID.Text = IIf(String.IsNullOrWhiteSpace(arr(0)), "", arr(0))
            lblBUKKEN_MEI.Text = IIf(String.IsNullOrWhiteSpace(arr(1)), "", arr(1))
        Else
            lblBUKKEN_ID.Text = ""
            lblBUKKEN_MEI.Text = ""
            _beforeBukkenNo = ""
        End If
        ' ctlRoomNo must run before _beforeBukkenNo is updated. It compares the old number with
        ' the new one to decide whether to clear the room.
        Call ctlRoomNo()
        If Not _beforeBukkenNo = txtBUKKEN_NO.Text Then
            _beforeBukkenNo = txtBUKKEN_NO.Text
        End If
    End Sub

    ''' <summary>
    ''' Callback from the property search form. It reads the late-bound BukkenNO, BukkenMei and
    ''' BukkenID members, then applies the same room syncing as manual entry.
    ''' </summary>
    Public Sub txtBUKKEN_NO_Edit(sBukkenList As Object)

        txtBUKKEN_NO.Text = sBukkenList.BukkenNO
        lblBUKKEN_MEI.Text = sBukkenList.BukkenMei
        lblBUKKEN_ID.Text = sBukkenList.BukkenID
        Call ctlRoomNo()
        If Not _beforeBukkenNo = txtBUKKEN_NO.Text Then
            _beforeBukkenNo = txtBUKKEN_NO.Text
        End If
    End Sub

    ''' <summary>
    ''' Room input is usable only when a property number is present. A room typed for a different
    ''' property is cleared when the number changes, and a blank property clears and disables all
    ''' room controls.
    ''' </summary>
    Private Sub ctlRoomNo()
        If String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) = False Then
            txtROOM_NO.Enabled = True
            btnLst.Enabled = True
            lstROOM_NO.Enabled = True
            If Not _beforeBukkenNo = txtBUKKEN_NO.Text Then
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
#End Region

#Region "契約画面から呼び出される処理"
    ''' <summary>
    ''' Opens the contract search form when its flag is False and disables this form. The result
    ''' comes back through txtKEIYAKU_ID_Edit.
    ''' </summary>
    Private Sub BtnKeiyakuSearch_Click(sender As Object, e As EventArgs) Handles btnKeiyaku.Click
        Select Case ShowKeiyaku_kensaku
            Case False
                Dim objKeiyakuKensaku As New frmKeiyaku_kensaku(Me, -1)
                'フォームをモーダレスで開く
                objKeiyakuKensaku.Owner = Me
                objKeiyakuKensaku.Show()
                'フォームをアクティブにする
                objKeiyakuKensaku.Activate()
        End Select

        Me.Enabled = False
    End Sub

    Public Property ShowKeiyaku_kensaku As Boolean
        Get
            Return _ShowKeiyaku_Kensaku
        End Get
        Set(value As Boolean)
            _ShowKeiyaku_Kensaku = value
        End Set
    End Property

    ''' <summary>
    ''' Callback that sets the contract ID and its sequence from the late-bound KeiyakuID and KYSEQ
    ''' members. No database check is run here.
    ''' </summary>
    Public Sub txtKEIYAKU_ID_Edit(
                        ByVal sKeiyakuList As Object)
        txtKEIYAKU_ID.Text = sKeiyakuList.KeiyakuID
        lblKY_SEQ.Text = sKeiyakuList.KYSEQ
    End Sub
#End Region

#Region "検索処理"
    ''' <summary>
    ''' The search is cancelled before any query runs if the "search start" operation log cannot be
    ''' written.
    ''' </summary>
    Public Sub btnSearch_Click(
            ByVal sender As Object,
            ByVal e As EventArgs) Handles btnSearch.Click

        Dim objMsg As New CommonMsg
        Dim objSQL As New StringBuilder

        '専用ログ作成
        CreateCustomLog(_log4netLogName)
        Dim log4 As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "検索処理開始")) = False Then
                log4.Error(objMsg.GetMsg("E0001", "操作ログ", "", "", "", ""))
                Exit Sub
            End If

            '初期化
            Dim dtCheck As DataTable = CreateParamDataTable()

            ' The payee ID is left-joined to all three payee masters, and the CASE column keeps
            ' only the name from the master that matches PAY_KBN. The M_KBN subqueries turn tax,
            ' payee-kind and remittance codes into display names.
            objSQL.Append("SELECT FORMAT(a.PAY_MONTH, 'yyyy/MM') AS PAY_MONTH, FORMAT(a.PAY_YOTEI_DATE, 'yyyy/MM/dd') AS PAY_YOTEI_DATE, c.KBN_MEI AS PAY_KBN, ")
            objSQL.Append("g.NYUKIN_ITEM_MEI AS PAY_ITEM, a.PAY_GAKU AS PAY_GAKU, b.KBN_MEI AS TAX_KBN, a.TAX_RATE AS TAX_RATE, ")
            objSQL.Append("a.TAX_GAKU AS TAX_GAKU, a.SOUSAI_FLG AS SOUSAI_FLG, e.BUKKEN_MEI AS BUKKEN_MEI, ")
            objSQL.Append("f.ROOM_NO AS ROOM_NO, d.KBN_MEI AS SOKIN_END_FLG, a.PAY_ID AS PAY_ID, a.PAYEE_ID AS PAYEE_ID ")
            objSQL.Append(",CASE A.PAY_KBN WHEN 100 THEN KYS_MEI WHEN 200 THEN OWNER_MEI WHEN 310 THEN KANREN_GYS_MEI ELSE NULL END AS NAME ")
            objSQL.Append("FROM T_JISHA_PAY a ")
            objSQL.Append("INNER JOIN (SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND=22) b ON a.TAX_KBN = b.KBN_CD ")
            objSQL.Append("INNER JOIN (SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND=42) c ON a.PAY_KBN = c.KBN_CD ")
            objSQL.Append("INNER JOIN (SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND=40) d ON a.SOKIN_END_FLG = d.KBN_CD ")
            objSQL.Append("LEFT JOIN T_BUKKEN e ON a.BUKKEN_ID = e.BUKKEN_ID ")
            objSQL.Append("LEFT JOIN T_ROOM f ON a.ROOM_ID = f.ROOM_ID AND a.BUKKEN_ID = f.BUKKEN_ID ")
            objSQL.Append("INNER JOIN M_NYUKIN_ITEM g ON a.PAY_ITEM = g.NYUKIN_ITEM ")
            objSQL.Append("LEFT JOIN  M_KYS ON M_KYS.KYS_ID = a.PAYEE_ID ")
            objSQL.Append("LEFT JOIN  M_OWNER ON M_OWNER.OWNER_ID = a.PAYEE_ID ")
            objSQL.Append("LEFT JOIN  M_KANREN_GYS ON M_KANREN_GYS.KANREN_GYS_ID = a.PAYEE_ID ")
            objSQL.Append("WHERE a.DFG = 0")

            '支払区分を検索条件に追加
            If optKys.Checked Then
                objSQL.Append(" AND a.PAY_KBN = 100 ")
            End If

            If optYanushi.Checked Then
                objSQL.Append(" AND a.PAY_KBN = 200 ")
            End If

            If optGyosha.Checked Then
                objSQL.Append(" AND a.PAY_KBN = 310 ")
            End If

            '支払先IDを検索条件に追加
            If String.IsNullOrWhiteSpace(txtPAYEE_ID.Text) = False Then
                objSQL.Append(" AND a.PAYEE_ID = @PAYEE_ID ")
            End If

            '物件番号を検索条件に追加
            If String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) = False Then
                objSQL.Append(" AND e.BUKKEN_NO = @BUKKEN_NO ")
            End If

            '部屋番号を検索条件に追加
            If String.IsNullOrWhiteSpace(txtROOM_NO.Text) = False Then
                objSQL.Append(" AND f.ROOM_NO = @ROOM_NO ")
            End If

            '契約IDを検索条件に追加
            If String.IsNullOrWhiteSpace(txtKEIYAKU_ID.Text) = False Then
                objSQL.Append(" AND a.KEIYAKU_ID = @KEIYAKU_ID ")
            End If

            objSQL.Append(" ORDER BY PAY_MONTH, a.PAY_YOTEI_DATE, PAY_ITEM")

            If String.IsNullOrWhiteSpace(txtPAYEE_ID.Text) = False Then
                AddParamDataTable(dtCheck, "@PAYEE_ID", SqlDbType.Int, txtPAYEE_ID.Text)
            End If

            If String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) = False Then
                ' The property number is bound as Int and the room number as NVarChar, matching
                ' how the two inputs are compared in the WHERE clause.
                AddParamDataTable(dtCheck, "@BUKKEN_NO", SqlDbType.Int, txtBUKKEN_NO.Text)
            End If

            If String.IsNullOrWhiteSpace(txtROOM_NO.Text) = False Then
                AddParamDataTable(dtCheck, "@ROOM_NO", SqlDbType.NVarChar, txtROOM_NO.Text)
            End If

            If String.IsNullOrWhiteSpace(txtKEIYAKU_ID.Text) = False Then
                AddParamDataTable(dtCheck, "@KEIYAKU_ID", SqlDbType.Int, txtKEIYAKU_ID.Text)
            End If

            Cursor.Current = Cursors.WaitCursor

            Dim dt As DataTable
            Dim logStr As String

            ' With no inputs the parameterless overload is used and the raw SQL is logged.
            ' Otherwise mdlCommandTextWithParameters is logged.
            If dtCheck.Rows.Count = 0 Then
                dt = GetDataTable(objSQL.ToString)
                logStr = objSQL.ToString
            Else
                dt = GetDataTable(objSQL.ToString, dtCheck)
                logStr = mdlCommandTextWithParameters
            End If
            log4.Info(logStr)
            '支払区分の取得
            If optYanushi.Checked Then
                _payKBNSearch = 200
            Else
                If optGyosha.Checked Then
                    _payKBNSearch = 310
                Else
                    _payKBNSearch = 100
                End If
            End If

            '検索条件
            _arrSearch(0) = txtPAYEE_ID.Text
            _arrSearch(1) = lblBUKKEN_ID.Text
            _arrSearch(2) = lblROOM_ID.Text
            _arrSearch(3) = txtKEIYAKU_ID.Text
            _arrSearch(4) = lblKY_SEQ.Text

            'データが取得できる場合
            If dt.Rows.Count > 0 Then
                'データグリッドビューに値をセット
                dgvShiharaiList.Rows.Clear()
                ' The grid is filled column by column. Column 3 (payee name) is set last, and
                ' column 13 holds PAY_ID, which the row-restore loop below compares against
                ' lblRow.
                For i As Integer = 0 To dt.Rows.Count - 1
                    dgvShiharaiList.Rows.Add()
                    dgvShiharaiList.Rows(i).Cells(0).Value = dt.Rows(i).Item("PAY_MONTH")
                    dgvShiharaiList.Rows(i).Cells(1).Value = dt.Rows(i).Item("PAY_YOTEI_DATE")
                    dgvShiharaiList.Rows(i).Cells(2).Value = dt.Rows(i).Item("PAY_KBN")
                    dgvShiharaiList.Rows(i).Cells(4).Value = dt.Rows(i).Item("PAY_ITEM")
                    dgvShiharaiList.Rows(i).Cells(5).Value = dt.Rows(i).Item("PAY_GAKU")
                    dgvShiharaiList.Rows(i).Cells(6).Value = dt.Rows(i).Item("TAX_KBN")
                    dgvShiharaiList.Rows(i).Cells(7).Value = dt.Rows(i).Item("TAX_RATE").ToString
                    ' A null tax amount shows as an empty string. A value is shown with thousands
                    ' separators, for example 12345 becomes "12,345".
                    If IsDBNull(dt.Rows(i).Item("TAX_GAKU")) Then
                        dgvShiharaiList.Rows(i).Cells(8).Value = dt.Rows(i).Item("TAX_GAKU").ToString
                    Else
                        dgvShiharaiList.Rows(i).Cells(8).Value = Format(dt.Rows(i).Item("TAX_GAKU"), "#,0")
                    End If
                    ' An offset flag of 0 shows "しない", and any other value shows "する".
                    If dt.Rows(i).Item("SOUSAI_FLG") = 0 Then
                        dgvShiharaiList.Rows(i).Cells(9).Value = "しない"
                    Else
                        dgvShiharaiList.Rows(i).Cells(9).Value = "する"
                    End If
                    dgvShiharaiList.Rows(i).Cells(10).Value = dt.Rows(i).Item("BUKKEN_MEI")
                    dgvShiharaiList.Rows(i).Cells(11).Value = dt.Rows(i).Item("ROOM_NO").ToString
                    dgvShiharaiList.Rows(i).Cells(12).Value = dt.Rows(i).Item("SOKIN_END_FLG")
                    dgvShiharaiList.Rows(i).Cells(13).Value = dt.Rows(i).Item("PAY_ID")
                    dgvShiharaiList.Rows(i).Cells(14).Value = dt.Rows(i).Item("PAYEE_ID").ToString
                    dgvShiharaiList.Rows(i).Cells(3).Value = dt.Rows(i).Item("NAME").ToString
                Next

                ' Update, delete, CSV and the grid are enabled only when rows exist. The else
                ' branch disables them again.
                dgvShiharaiList.ClearSelection()
                btnUpd.Enabled = True
                btnDel.Enabled = True
                btnCsv.Enabled = True
                dgvShiharaiList.Enabled = True
            Else
                If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "表示するデータがありません。")) = False Then
                    Exit Sub
                End If

                dgvShiharaiList.Rows.Clear()

                'I0001=表示するデータがありません。
                objMsg.DispMsg("I0001", _strDefaultFormText, "", "", "", "", "")

                btnUpd.Enabled = False
                btnDel.Enabled = False
                btnCsv.Enabled = False
                dgvShiharaiList.Enabled = False

                Exit Sub
            End If

            '行数があればカレント行を設定する
            Dim cntR As Integer = Integer.Parse(lblRow.Text)
            If Not cntR.Equals(-1) Then
                cntR = dgvShiharaiList.Rows.Count - 1
                For i As Integer = 0 To cntR
                    If lblRow.Text = dgvShiharaiList.Rows(i).Cells(13).Value Then
                        dgvShiharaiList.CurrentCell = dgvShiharaiList(0, i)
                        Exit For
                    End If
                Next
            Else
                dgvShiharaiList.ClearSelection()
            End If

            ' The row count is written to the operation log as the end of the search.
            logStr = dt.Rows.Count & "件取得"
            If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, logStr)) = False Then
                Exit Sub
            End If

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            'E0028=データの操作に失敗しました。（処理名：{0}）
            objMsg.DispMsg("E0028", _strDefaultFormText, "自社支払情報の取得", "", "", "", "")
            log4.Error(ex.Message)
            Cursor.Current = Cursors.Default
        End Try

    End Sub
#End Region

#Region "支払先名（契約者）の取得"
    Private Function GetKYS(_id As Integer) As String
        Dim msg As New CommonMsg
        Dim common As New CommonFormat

        Dim log4 As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim objSQL As New StringBuilder
            Dim dt As New DataTable
            Dim dtTmp As New DataTable

            objSQL.Append("SELECT a.KYS_MEI ")
            objSQL.Append("FROM M_KYS a, T_JISHA_PAY b ")
            objSQL.Append("WHERE a.KYS_ID = b.PAYEE_ID ")
            objSQL.Append("AND a.KYS_ID = @KYS_ID ")
            objSQL.Append("AND a.DFG = 0")

            dt = CreateParamDataTable()
            AddParamDataTable(dt, "@KYS_ID", SqlDbType.Int, _id)
            dtTmp = GetDataTable(objSQL.ToString, dt)
            log4.Info(mdlCommandTextWithParameters)

            '存在しない場合
            If dtTmp.Rows.Count = 0 Then
                '対象の<×××>が存在しません
                msg.DispMsg("E0022", _strDefaultFormText, "契約者マスタ", "", "", "", "")
                Return False
            Else
                Return dtTmp.Rows(0).Item("KYS_MEI")
            End If

        Catch ex As Exception
            'E0028=データの操作に失敗しました。（処理名：{0}）
            msg.DispMsg("E0028", _strDefaultFormText, "契約者名の取得", "", "", "", "")
            log4.Error(ex.StackTrace)
            Return False
        End Try
    End Function
#End Region

#Region "支払先名（家主）の取得"
    Private Function GetYanushi(_id As Integer) As String
        Dim msg As New CommonMsg
        Dim common As New CommonFormat

        Dim log4 As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim objSQL As New StringBuilder
            Dim dt As New DataTable
            Dim dtTmp As New DataTable

            objSQL.Append("SELECT a.OWNER_MEI ")
            objSQL.Append("FROM M_OWNER a, T_JISHA_PAY b ")
            objSQL.Append("WHERE a.OWNER_ID = b.PAYEE_ID ")
            objSQL.Append("AND a.OWNER_ID = @OWNER_ID ")
            objSQL.Append("AND a.DFG = 0")

            dt = CreateParamDataTable()
            AddParamDataTable(dt, "@OWNER_ID", SqlDbType.Int, _id)
            dtTmp = GetDataTable(objSQL.ToString, dt)
            log4.Info(mdlCommandTextWithParameters)

            '存在しない場合
            If dtTmp.Rows.Count = 0 Then
                '対象の<×××>が存在しません
                msg.DispMsg("E0022", _strDefaultFormText, "家主マスタ", "", "", "", "")
                Return False
            Else
                Return dtTmp.Rows(0).Item("OWNER_MEI")
            End If

        Catch ex As Exception
            'E0028=データの操作に失敗しました。（処理名：{0}）
            msg.DispMsg("E0028", _strDefaultFormText, "家主名の取得", "", "", "", "")
            log4.Error(ex.StackTrace)
            Return False
        End Try
    End Function
#End Region

#Region "支払先名（関連業者）の取得"
    Private Function GetGyosha(_id As Integer) As String
        Dim msg As New CommonMsg
        Dim common As New CommonFormat

        Dim log4 As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim objSQL As New StringBuilder
            Dim dt As New DataTable
            Dim dtTmp As New DataTable

            objSQL.Append("SELECT a.KANREN_GYS_MEI ")
            objSQL.Append("FROM M_KANREN_GYS a, T_JISHA_PAY b ")
            objSQL.Append("WHERE a.KANREN_GYS_ID = b.PAYEE_ID ")
            objSQL.Append("AND a.KANREN_GYS_ID = @KANREN_GYS_ID ")
            objSQL.Append("AND a.DFG = 0")

            dt = CreateParamDataTable()
            AddParamDataTable(dt, "@KANREN_GYS_ID", SqlDbType.Int, _id)
            dtTmp = GetDataTable(objSQL.ToString, dt)
            log4.Info(mdlCommandTextWithParameters)

            '存在しない場合
            If dtTmp.Rows.Count = 0 Then
                '対象の<×××>が存在しません
                msg.DispMsg("E0022", _strDefaultFormText, "関連業者マスタ", "", "", "", "")
                Return False
            Else
                Return dtTmp.Rows(0).Item("KANREN_GYS_MEI")
            End If

        Catch ex As Exception
            'E0028=データの操作に失敗しました。（処理名：{0}）
            msg.DispMsg("E0028", _strDefaultFormText, "関連業者名の取得", "", "", "", "")
            log4.Error(ex.StackTrace)
            Return False
        End Try
    End Function
#End Region

#Region "クリア処理"
    ''' <summary>
    ''' Resets everything to the start state: payee and room inputs disabled, result buttons
    ''' disabled, saved conditions emptied, and saved payee kind back to 100.
    ''' </summary>
    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        ClearDisp()
        dgvShiharaiList.Rows.Clear()

        txtPAYEE_ID.Enabled = False
        btnPayee.Enabled = False
        txtROOM_NO.Enabled = False
        btnLst.Enabled = False
        lstROOM_NO.Enabled = False

        btnUpd.Enabled = False
        btnDel.Enabled = False
        btnCsv.Enabled = False
        dgvShiharaiList.Enabled = False
        _beforeBukkenNo = ""
        _arrSearch(0) = ""
        _arrSearch(1) = ""
        _arrSearch(2) = ""
        _arrSearch(3) = ""
        _arrSearch(4) = ""
        _payKBNSearch = 100
    End Sub
#End Region

#Region "CSV出力処理"
    Private Sub BtnCsv_Click(sender As Object, e As EventArgs) Handles btnCsv.Click

        Dim common As New Common
        ' Exports the current grid contents through the shared CSV routine, using the form
        ' caption.
        common.OutPutCsv(dgvShiharaiList, _strDefaultFormText, True, 1)

    End Sub
#End Region

#Region "登録処理"
    ''' <summary>
    ''' Opens the entry form in mode 1 with the payee kind and the conditions saved by the last
    ''' search. Values typed after that search are not passed.
    ''' </summary>
    Private Sub btnIns_Click(sender As Object, e As EventArgs) Handles btnIns.Click
        _frmJishashiharaiEnt = New frmJishashiharaiEnt(Me, 1, Nothing, _payKBNSearch, _arrSearch(0), Nothing, _arrSearch(1), _arrSearch(2), Nothing, _arrSearch(3), _arrSearch(4))

        'フォームをモーダレスで開く
        _frmJishashiharaiEnt.Owner = Me
        _frmJishashiharaiEnt.Show()

        Me.Enabled = False
    End Sub
#End Region

#Region "更新処理"
    ''' <summary>
    ''' Update needs exactly one selected row. Its PAY_ID is stored in lblRow so the next search can
    ''' reselect it, and the entry form opens in mode 2 with the key and payee kind from
    ''' ChkSelectedDgvList.
    ''' </summary>
    Private Sub BtnUpd_Click(sender As Object, e As EventArgs) Handles btnUpd.Click
        '行選択チェック
        If ChkSelectedDgvList() = False Then
            Exit Sub
        End If

        lblRow.Text = dgvShiharaiList.CurrentRow.Cells(13).Value

        _frmJishashiharaiEnt = New frmJishashiharaiEnt(Me, 2, _payID, _payKBN, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        'フォームをモーダレスで開く
        _frmJishashiharaiEnt.Owner = Me
        _frmJishashiharaiEnt.Show()

        Me.Enabled = False
    End Sub
#End Region

#Region "削除処理"
    ''' <summary>
    ''' Delete uses the same row check and opens the entry form in mode 3. It does not store lblRow.
    ''' </summary>
    Private Sub BtnDel_Click(sender As Object, e As EventArgs) Handles btnDel.Click
        '行選択チェック
        If ChkSelectedDgvList() = False Then
            Exit Sub
        End If

        _frmJishashiharaiEnt = New frmJishashiharaiEnt(Me, 3, _payID, _payKBN, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        'フォームをモーダレスで開く
        _frmJishashiharaiEnt.Owner = Me
        _frmJishashiharaiEnt.Show()

        Me.Enabled = False
    End Sub
#End Region

#Region "データグリッドビューの選択チェック"
    ''' <summary>
    ''' Succeeds only when exactly one row is selected. PAY_ID and the payee kind are then read from
    ''' the current row into _payID and _payKBN.
    ''' </summary>
    Private Function ChkSelectedDgvList() As Boolean
        Dim msg As New CommonMsg

        '選択された行がちょうど1行の場合
        If dgvShiharaiList.SelectedRows.Count = 1 Then
            _payID = Integer.Parse(dgvShiharaiList.Rows(dgvShiharaiList.CurrentRow.Index).Cells("colPAY_ID").Value)

            ' The payee kind is rebuilt from the displayed M_KBN name: "契約者" gives 100, "家主" gives
            ' 200, and any other text gives 310.
            If dgvShiharaiList.Rows(dgvShiharaiList.CurrentRow.Index).Cells("colPAY_KBN").Value.ToString = "契約者" Then
                _payKBN = 100
            ElseIf dgvShiharaiList.Rows(dgvShiharaiList.CurrentRow.Index).Cells("colPAY_KBN").Value.ToString = "家主" Then
                _payKBN = 200
            Else
                _payKBN = 310
            End If

        Else
            'E0019=1行が選択されていません
            msg.DispMsg("E0019", _strDefaultFormText, "", "", "", "", "")
            Return False
        End If

        Return True
    End Function
#End Region

#Region "終了処理"
    Private Sub btnEnd_Click(
            ByVal sender As Object,
            ByVal e As EventArgs) Handles btnEnd.Click

        Me.Close()
    End Sub

    Private Sub Frm_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Me.Close()
    End Sub
#End Region

#Region "DataGridView_ダブルクリック"
    ''' <summary>
    ''' Double-clicking the grid runs the same path as the update button, including the single-row
    ''' check.
    ''' </summary>
    Private Sub dgvShiharaiList_DoubleClick(sender As Object, e As EventArgs) Handles dgvShiharaiList.DoubleClick
        '選択行の更新画面を開く処理を呼ぶ
        BtnUpd_Click(sender, e)
    End Sub
#End Region

End Class
