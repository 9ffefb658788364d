''' <summary>
''' Searches inquiry records and lists them in a grid, then opens an entry form to add, change or
''' delete the chosen one. btnSearch_Click builds parameterised SQL over T_INQUIRY, with optional
''' filters taken from the criteria fields, and binds the result to dgvToiawaseList. Each criteria
''' field is checked against its master table when focus leaves it. The property number decides
''' whether room entry and the room picker are enabled. Lookup forms disable this form while open
''' and hand back values through the public Edit methods. lblRow holds the inquiry number of the
''' last chosen row (-1 for none), so a re-search or a sort can put the cursor back on it.
''' </summary>
Public Class frmToiawaseList
    Private ReadOnly _log4netLogName As String = "問い合わせ一覧"

    ''' <summary>
    ''' Only the value 1 changes behaviour: it skips the deadline panel and the search at load, the
    ''' deadline and status-4 filters, and the parent handling on close. The constructor default is
    ''' -1.
    ''' </summary>
    Private ReadOnly intMode As Integer '0:通常起動 1:物件から起動
    ''' <summary>
    ''' Captured right after InitializeComponent and used as the title for messages, operation logs
    ''' and CSV output.
    ''' </summary>
    Dim _strDefaultFormText As String 'デフォルト表示フォームテキスト

    Dim _sBukkenList As CommonStruct.BukkenList = Nothing
    Dim _sToiawaseMst As CommonStruct.ToiawaseMst = Nothing
    Dim _sKYSMst As CommonStruct.KYSMst = Nothing
    Dim _sUserMst As CommonStruct.UserMst = Nothing
    ''' <summary>
    ''' Replaced each time an entry form is opened for insert, update or delete.
    ''' </summary>
    Dim _frmToiawaseEnt As frmToiawaseEnt
    ''' <summary>
    ''' Parent form given to the constructor; btnEnd_Click re-enables it unless intMode is 1.
    ''' </summary>
    Dim _frm As Form
    ''' <summary>
    ''' Set only when the parent's Name is "frmOshiraseList", so that list can be refreshed on
    ''' close.
    ''' </summary>
    Dim _frmOshiraseList As frmOshiraseList
    ''' <summary>
    ''' These three flags are set from outside through their properties. While one is True, its
    ''' search button opens no new window but still disables this form.
    ''' </summary>
    Dim _ShowBukkenKensaku As Boolean = False
    Dim _ShowUserKensaku As Boolean = False
    Dim _ShowKYSKensaku As Boolean = False
    ''' <summary>
    ''' Inquiry number of the selected row, passed to frmToiawaseEnt for update and delete.
    ''' </summary>
    Dim _NO As Integer

    ''' <summary>
    ''' Property number last handled by ctlRoomNo. When txtBUKKEN_NO differs from it, a filled room
    ''' number is cleared because it belonged to another property.
    ''' </summary>
    Dim _beforeBukkenNo As String = ""
    ''' <summary>
    ''' btnEnd_Click runs from both the End button and the Disposed event. Closing a form shown with
    ''' Show disposes it, so without this flag the end logic would run twice.
    ''' </summary>
    Dim _endDone As Boolean = False

    Public Property sBukkenList As CommonStruct.BukkenList
        Get
            Return _sBukkenList
        End Get
        Set(ByVal Value As CommonStruct.BukkenList)
            _sBukkenList = Value
        End Set
    End Property

    Public Property sToiawaseMst As CommonStruct.ToiawaseMst
        Get
            Return _sToiawaseMst
        End Get
        Set(ByVal Value As CommonStruct.ToiawaseMst)
            _sToiawaseMst = Value
        End Set
    End Property

    Public Property sKYSMst As CommonStruct.KYSMst
        Get
            Return _sKYSMst
        End Get
        Set(ByVal Value As CommonStruct.KYSMst)
            _sKYSMst = Value
        End Set
    End Property

    Public Property sUserMst As CommonStruct.UserMst
        Get
            Return _sUserMst
        End Get
        Set(ByVal Value As CommonStruct.UserMst)
            _sUserMst = Value
        End Set
    End Property

    ''' <summary>
    ''' frmOya must not be Nothing, because its Name is read. intMode is assigned before
    ''' InitializeComponent.
    ''' </summary>
    Public Sub New(frmOya As Form, Optional mode As Integer = -1)
        ' この呼び出しはデザイナーで必要です。
        intMode = mode

        InitializeComponent()
        _frm = frmOya
        ' The parent is identified by its Name string, not by its type.
        If _frm.Name = "frmOshiraseList" Then
            _frmOshiraseList = frmOya
        End If
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _strDefaultFormText = Me.Text
    End Sub

    Private Sub frmToiawaseList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Top = 1
        Me.Left = 1

        ' KeyPreview lets the form-level KeyDown handler see Enter before the focused control
        ' does.
        Me.KeyPreview = True
        AddHandler Me.KeyDown, AddressOf FrmToiawaseList_KeyDown

        ' Only direct children of the form are scanned, so text boxes inside panels such as
        ' pnlKIGEN get no key handlers. Boxes with IME disabled get the numeric filter; all other
        ' boxes get the general text filter.
        For Each ctl As Control In Me.Controls
            If TypeOf ctl Is TextBox Then
                If CType(ctl, TextBox).ImeMode = ImeMode.Disable Then
                    If TypeOf ctl Is TextBox Then
                        AddHandler ctl.KeyPress, AddressOf NumericText_KeyPress
                    End If
                Else
                    AddHandler ctl.KeyPress, AddressOf TextBox_KeyPress
                End If
            End If
        Next

        Call CommonMdl.CreateCustomLog(_log4netLogName) '個別処理 log4net でカスタムログオブジェクトの生成
        ' Fills the status combo from division kind 38, the same kind that btnSearch_Click joins
        ' as the status name.
        Call Common.SetComboBox.SetCmbKbn(cmbINQUIRY_STATUS, True, 38, 0) 'ステータス

        lstROOM_NO.Items.Clear()

        ' ClearDisp also sets lblRow to -1, which the first search relies on so that no row is
        ' preselected.
        Call ClearDisp()
        cmbINQUIRY_STATUS.Focus()

        ' Room controls stay disabled until ctlRoomNo finds a property number.
        txtROOM_NO.Enabled = False
        btnLst.Enabled = False
        lstROOM_NO.Enabled = False

        btnUpd.Enabled = False
        btnDel.Enabled = False
        btnCsv.Enabled = False
        dgvToiawaseList.Enabled = False

        ' Outside mode 1 the deadline is set to today plus the "Toiawase_kigen" app setting in
        ' days, and a search runs at once. For example, a setting of 7 lists inquiries whose KIGEN
        ' is no later than a week from today.
        If intMode <> 1 Then
            pnlKIGEN.Visible = True
            Me.txtKIGEN.Text = Today.AddDays(System.Configuration.ConfigurationManager.AppSettings.Get("Toiawase_kigen"))
            btnSearch_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Makes Enter act as Tab (Shift+Enter as Shift+Tab) unless the active control's ToString
    ''' contains "DataGridView" or "dgv". In that case Enter keeps its normal grid behaviour.
    ''' </summary>
    Private Sub FrmToiawaseList_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Dim activeC As Control = Me.ActiveControl
        Dim activeCName As String = ""
        If activeC IsNot Nothing Then
            activeCName = activeC.ToString
        End If

        If activeCName.Contains("DataGridView") = False And activeCName.Contains("dgv") = False Then
            '前提条件としてdgv内部にフォーカスがあるときはfalse
            '上記条件か、明示的に指定された条件(以下同じ)
            If e.KeyCode = Keys.Enter Then
                Me.ProcessTabKey(Not e.Shift)
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each key press creates a new Common instance and delegates the filtering to it.
    ''' </summary>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim cm As New Common
        cm.TextBox_KeyPress(sender, e)
    End Sub

    Private Sub NumericText_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim cm As New Common
        cm.NumericText_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' Works by name convention. A control whose name contains "cmb" must be a ComboBox with at
    ''' least one item, otherwise the cast or SelectedIndex = 0 throws. Every "lbl" control sets
    ''' lblRow back to -1 after being cleared, so lblRow ends at -1 even though its own name
    ''' matches.
    ''' </summary>
    Private Sub ClearDisp()
        For Each ctl As Control In Controls
            If ctl.Name.Contains("txt") Then ctl.Text = Nothing
            If ctl.Name.Contains("cmb") Then
                Dim _ctlCombo As ComboBox = DirectCast(ctl, ComboBox)
                _ctlCombo.SelectedIndex = 0
                _ctlCombo.Controls.Clear()
            End If
            If ctl.Name.Contains("lbl") Then
                ctl.Text = Nothing
                lblRow.Text = -1
            End If
        Next
        ' pnlKIGEN's children are not in the form's Controls collection, so its text boxes are
        ' cleared separately.
        For Each ctl As Control In pnlKIGEN.Controls
            If ctl.Name.Contains("txt") Then ctl.Text = Nothing
        Next

    End Sub

    Public Property ShowBukkenKensaku As Boolean
        Get
            Return _ShowBukkenKensaku
        End Get
        Set(ByVal Value As Boolean)
            _ShowBukkenKensaku = Value
        End Set
    End Property

    Public Property ShowUserKensaku As Boolean
        Get
            Return _ShowUserKensaku
        End Get
        Set(ByVal Value As Boolean)
            _ShowUserKensaku = Value
        End Set
    End Property

    Public Property ShowKYSKensaku As Boolean
        Get
            Return _ShowKYSKensaku
        End Get
        Set(ByVal Value As Boolean)
            _ShowKYSKensaku = Value
        End Set
    End Property

    ''' <summary>
    ''' A blank ID is allowed. A non-blank ID must resolve to a user name; otherwise E0100 is shown,
    ''' the text is selected and Cancel keeps focus in the box. The label receives the name, or an
    ''' empty string on failure.
    ''' </summary>
    Private Sub txtRCPT_TANTO_ID_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtRCPT_TANTO_ID.Validating

        Dim ctlControl As New CommonControl
        Dim cm As New CommonMsg
        Dim RCPT_TANTO_MEI As String = ""

        ' 未入力はエラーにしない
        If Not String.IsNullOrWhiteSpace(txtRCPT_TANTO_ID.Text) Then

            'ユーザマスタ存在チェック
            RCPT_TANTO_MEI = ctlControl.GetTantoMei(txtRCPT_TANTO_ID.Text, 0)
            If String.IsNullOrWhiteSpace(RCPT_TANTO_MEI) Then
                cm.DispMsg("E0100", Me._strDefaultFormText, txtRCPT_TANTO_ID.Text, "ユーザマスタ", "", "", "")
                txtRCPT_TANTO_ID.SelectAll()
                e.Cancel = True
            End If
        End If
        lblUketanto.Text = RCPT_TANTO_MEI
    End Sub

    ''' <summary>
    ''' Same check as the reception user ID, writing to lblTanto.
    ''' </summary>
    Private Sub txtTAIO_TANTO_ID_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtTAIO_TANTO_ID.Validating

        Dim ctlControl As New CommonControl
        Dim cm As New CommonMsg
        Dim TAIO_TANTO_MEI As String = ""

        ' 未入力はエラーにしない
        If Not String.IsNullOrWhiteSpace(txtTAIO_TANTO_ID.Text) Then


            'ユーザマスタ存在チェック
            TAIO_TANTO_MEI = ctlControl.GetTantoMei(txtTAIO_TANTO_ID.Text, 0)
            If String.IsNullOrWhiteSpace(TAIO_TANTO_MEI) Then
                cm.DispMsg("E0100", Me._strDefaultFormText, txtTAIO_TANTO_ID.Text, "ユーザマスタ", "", "", "")
                txtTAIO_TANTO_ID.SelectAll()
                e.Cancel = True
            End If
        End If
        lblTanto.Text = TAIO_TANTO_MEI
    End Sub

    ''' <summary>
    ''' Checks only that the property exists. Its ID and name labels are filled in
    ''' txtBUKKEN_NO_Validated, which runs only when this check did not cancel.
    ''' </summary>
    Private Sub txtBUKKEN_NO_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtBUKKEN_NO.Validating


        Dim ctlControl As New CommonControl
        Dim cm As New CommonMsg

        ' 未入力はエラーにしない
        If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then

            '物件マスタ存在チェック
            If String.IsNullOrWhiteSpace(ctlControl.GetBukkenNo(txtBUKKEN_NO.Text)) Then
                cm.DispMsg("E0100", Me._strDefaultFormText, txtBUKKEN_NO.Text, "物件情報", "", "", "")
                txtBUKKEN_NO.SelectAll()
                e.Cancel = True
            End If
        End If

    End Sub
    ''' <summary>
    ''' The room is looked up within the property held in lblBUKKEN_ID, so the property must be
    ''' resolved first. lblROOM_ID receives the result or an empty string.
    ''' </summary>
    Private Sub txtROOM_NO_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtROOM_NO.Validating

        Dim ctlControl As New CommonControl
        Dim cm As New CommonMsg
        Dim RoomNo As String = ""

        ' 未入力はエラーにしない
        If Not String.IsNullOrWhiteSpace(txtROOM_NO.Text) Then

            '部屋マスタ存在チェック
            RoomNo = ctlControl.GetRoomNo(txtROOM_NO.Text, lblBUKKEN_ID.Text)
            If String.IsNullOrWhiteSpace(RoomNo) Then
                cm.DispMsg("E0100", Me._strDefaultFormText, txtROOM_NO.Text, "部屋情報", "", "", "")
                txtROOM_NO.SelectAll()

                e.Cancel = True
            End If
        End If
        lblROOM_ID.Text = RoomNo
    End Sub

    ''' <summary>
    ''' Lists the room numbers of the current property, with DFG 0, in a drop-down list under the
    ''' room box.
    ''' </summary>
    Private Sub btnLst_Click(sender As Object, e As EventArgs) Handles btnLst.Click

        Dim sql As New System.Text.StringBuilder
        Dim dt As DataTable
        Dim dtPrm As DataTable

        sql.Clear()

        sql.Append("SELECT ROOM_NO ")
        sql.Append("FROM T_ROOM ")
        sql.Append("WHERE BUKKEN_ID = @BUKKEN_ID ")
        sql.Append("AND DFG = 0")

        dtPrm = CommonMdl.CreateParamDataTable
        CommonMdl.AddParamDataTable(dtPrm, "@BUKKEN_ID", SqlDbType.Int, lblBUKKEN_ID.Text)


        dt = CommonMdl.GetDataTable(sql.ToString, dtPrm)

        ' The parameter-expanded SQL text is logged only when the log level is DEBUG.
        If CommonMdl.csLog4NetLvl.Equals("DEBUG") Then log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Info(CommonMdl.mdlCommandTextWithParameters)

        If dt.Rows.Count > 0 Then

            ' The height is 17 pixels per room plus room for two more rows, capped at 255. For
            ' example, 5 rooms give 7 × 17 = 119; 14 rooms give 16 × 17 = 272, which is capped to
            ' 255. With no rooms the list is not shown.
            If (dt.Rows.Count + 2) * 17 < 255 Then
                lstROOM_NO.Height = (dt.Rows.Count + 2) * 17
            Else
                lstROOM_NO.Height = 255
            End If

            lstROOM_NO.Visible = True
            lstROOM_NO.Enabled = True
            lstROOM_NO.DataSource = dt
            lstROOM_NO.DisplayMember = "ROOM_NO"

            lstROOM_NO.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Focus goes back to the text box so its Validating check runs when the user moves on.
    ''' </summary>
    Private Sub lstROOM_NO_Click(sender As Object, e As EventArgs) Handles lstROOM_NO.Click
        txtROOM_NO.Text = lstROOM_NO.Text
        txtROOM_NO.Focus()
        lstROOM_NO.Visible = False
    End Sub
    ''' <summary>
    ''' Any key press takes the highlighted item and hides the list, without moving focus.
    ''' </summary>
    Private Sub lstROOM_NO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lstROOM_NO.KeyPress
        txtROOM_NO.Text = lstROOM_NO.Text
        lstROOM_NO.Visible = False
    End Sub

    Private Sub lstROOM_NO_Leave(sender As Object, e As EventArgs) Handles lstROOM_NO.Leave
        lstROOM_NO.Visible = False
    End Sub

    Private Sub txtKYS_ID_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtKYS_ID.Validating

        Dim ctlControl As New CommonControl
        Dim cm As New CommonMsg
        Dim KYS_MEI As String = ""

        ' 未入力はエラーにしない
        If Not String.IsNullOrWhiteSpace(txtKYS_ID.Text) Then


            '契約者マスタ存在チェック
            KYS_MEI = ctlControl.GetKYSMei(txtKYS_ID.Text, 0)
            If String.IsNullOrWhiteSpace(KYS_MEI) Then
                cm.DispMsg("E0100", Me._strDefaultFormText, txtKYS_ID.Text, "契約者マスタ", "", "", "")
                txtKYS_ID.SelectAll()
                e.Cancel = True
            End If
        End If
        lblKYS_MEI.Text = KYS_MEI
    End Sub

    ''' <summary>
    ''' Opens the user search as an owned, non-modeless window and disables this form.
    ''' btnTanto_Click differs only in passing 2 instead of 1 as the third argument.
    ''' </summary>
    Private Sub btnUketanto_Click(sender As Object, e As EventArgs) Handles btnUketanto.Click
        If Me.ShowUserKensaku = False Then
            Dim frm As New frmUser(Me, 0, 1, -1) With {.Owner = Me}
            frm.Show()
            frm.Activate()
        End If

        Me.Enabled = False
    End Sub

    Private Sub btnTanto_Click(sender As Object, e As EventArgs) Handles btnTanto.Click
        If Me.ShowUserKensaku = False Then
            Dim frm As New frmUser(Me, 0, 2, -1) With {.Owner = Me}
            frm.Show()
            frm.Activate()
        End If

        Me.Enabled = False
    End Sub

    Private Sub btnBukkenSearch_Click(sender As Object, e As EventArgs) Handles btnBukken.Click
        If Me.ShowBukkenKensaku = False Then
            Dim frmBukken_kensaku As New frmBukken_kensaku(Me, -1) With {.Owner = Me}
            frmBukken_kensaku.Show()
            frmBukken_kensaku.Activate()
        End If

        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' GetBukkenNo returns "ID,name". For example, "12,Sample" sets lblBUKKEN_ID to "12" and
    ''' lblBUKKEN_MEI to "Sample". A blank number clears both labels and resets _beforeBukkenNo.
    ''' </summary>
    Public Sub txtBUKKEN_NO_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtBUKKEN_NO.Validated
        Dim ctlControl As New CommonControl
        If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
            Dim wkBukkenNo As String = ctlControl.GetBukkenNo(txtBUKKEN_NO.Text)

            Dim wk As String() = wkBukkenNo.Split(CType(",", Char()))
            lblBUKKEN_ID.Text = CType(IIf(String.IsNullOrWhiteSpace(wk(0)), "", wk(0)), String)
            lblBUKKEN_MEI.Text = CType(IIf(String.IsNullOrWhiteSpace(wk(1)), "", wk(1)), String)
        Else
            lblBUKKEN_ID.Text = ""
            lblBUKKEN_MEI.Text = ""
            _beforeBukkenNo = ""
        End If

        ' ctlRoomNo must run before _beforeBukkenNo is updated, because it compares against the
        ' previous number.
        ctlRoomNo()

        If Not _beforeBukkenNo = Me.txtBUKKEN_NO.Text Then _beforeBukkenNo = Me.txtBUKKEN_NO.Text

    End Sub

    ''' <summary>
    ''' Called by the property search form with an untyped, late-bound record. It fills the fields
    ''' directly, bypassing Validating, then applies the same room logic as txtBUKKEN_NO_Validated.
    ''' </summary>
    Public Sub txtBUKKEN_NO_Edit(ByVal sBukkenList)
        txtBUKKEN_NO.Text = sBukkenList.BukkenNO
        lblBUKKEN_MEI.Text = sBukkenList.BukkenMei
        lblBUKKEN_ID.Text = sBukkenList.BukkenID

        ctlRoomNo()

        If Not _beforeBukkenNo = Me.txtBUKKEN_NO.Text Then _beforeBukkenNo = Me.txtBUKKEN_NO.Text
    End Sub

    ''' <summary>
    ''' With a property number, room entry is enabled, and an entered room is cleared if the number
    ''' changed. For example, going from "100" with room "201" to "105" clears the room, while
    ''' staying on "100" keeps it. Without a number, room entry is cleared and disabled.
    ''' </summary>
    Private Sub ctlRoomNo()

        If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
            txtROOM_NO.Enabled = True
            btnLst.Enabled = True
            lstROOM_NO.Enabled = True

            If Not _beforeBukkenNo = Me.txtBUKKEN_NO.Text AndAlso Not String.IsNullOrWhiteSpace(Me.txtROOM_NO.Text) Then
                Me.txtROOM_NO.Text = ""
                lblROOM_ID.Text = ""
            End If
        Else
            lblROOM_ID.Text = ""
            txtROOM_NO.Text = ""
            txtROOM_NO.Enabled = False
            btnLst.Enabled = False
            lstROOM_NO.Enabled = False
        End If
    End Sub


    Private Sub btnKeiyakusha_Click(sender As Object, e As EventArgs) Handles btnKeiyakusha.Click
        If Me.ShowKYSKensaku = False Then
            Dim frmKYSList As New frmKYSList(Me, 0, 1, -1, False) With {.Owner = Me}      '2021.09.09 お知らせ対応
            frmKYSList.Show()
            frmKYSList.Activate()
        End If

        Me.Enabled = False

    End Sub

    ''' <summary>
    ''' Called by the contract-holder list with a late-bound record, to fill the ID and name.
    ''' </summary>
    Public Sub txtKYS_ID_Edit(ByVal KYSMst)
        txtKYS_ID.Text = KYSMst.KYSID
        lblKYS_MEI.Text = KYSMst.KYSMei

    End Sub
    ''' <summary>
    ''' Also called from Load. The search is abandoned before any query if the start entry cannot be
    ''' written to the operation log.
    ''' </summary>
    Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        Dim cm As New CommonMsg
        Dim dt As DataTable
        Dim sql As New System.Text.StringBuilder
        Dim dtPrm As DataTable
        Dim logMsg As String

        Call CommonMdl.CreateCustomLog(_log4netLogName) '個別処理 log4net でカスタムログオブジェクトの生成
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "検索処理開始")) Then
                log.Error(cm.GetMsg("E0001", "操作ログ", "", "", "", ""))
                Exit Sub
            End If

            dtPrm = CommonMdl.CreateParamDataTable()

            sql.Append("SELECT a.INQUIRY_NO AS INQUIRY_NO, b.KBN_MEI AS INQUIRY_STATUS, a.RCPT_DATE AS RCPT_DATE")
            sql.Append(", d.BUKKEN_MEI AS BUKKEN_MEI, e.ROOM_NO AS ROOM_NO")
            sql.Append(", a.RENRAKUSHA_MEI AS RENRAKUSHA_MEI, a.RENRAKUSAKI AS RENRAKUSAKI, c.KBN_MEI AS CLASS")
            sql.Append(" FROM T_INQUIRY a ")
            ' Division kinds 38 and 37 supply the status and class names. The LEFT JOINs keep
            ' inquiries that have no property, room or matching division entry.
            sql.Append("LEFT JOIN (SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND=38) b ON a.INQUIRY_STATUS = b.KBN_CD ")
            sql.Append("LEFT JOIN (SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND=37) c ON a.CLASS = c.KBN_CD ")
            sql.Append("LEFT JOIN T_BUKKEN d ON a.BUKKEN_ID = d.BUKKEN_ID ")
            sql.Append("LEFT JOIN T_ROOM e ON a.ROOM_ID = e.ROOM_ID AND a.BUKKEN_ID = e.BUKKEN_ID ")

            sql.Append("WHERE a.DFG = " & 0)

            ' A blank SelectedValue means no status filter.
            If Not String.IsNullOrWhiteSpace(Me.cmbINQUIRY_STATUS.SelectedValue) Then
                sql.Append(" AND a.INQUIRY_STATUS = @INQUIRY_STATUS")
            End If

            If Not String.IsNullOrWhiteSpace(txtRCPT_TANTO_ID.Text) Then
                sql.Append(" AND a.RCPT_TANTO_ID = @RCPT_TANTO_ID")
            End If

            If Not String.IsNullOrWhiteSpace(txtTAIO_TANTO_ID.Text) Then
                ' Matches inquiries with at least one history row for this responder. EXISTS adds
                ' no join rows.
                sql.Append(" AND EXISTS(SELECT INQUIRY_NO FROM T_INQUIRY_TAIO_HIST WHERE INQUIRY_NO = a.INQUIRY_NO AND TAIO_TANTO_ID = @TAIO_TANTO_ID)")
            End If

            If Not String.IsNullOrWhiteSpace(txtRENRAKUSHA_MEI.Text) Then
                sql.Append(" AND a.RENRAKUSHA_MEI LIKE @RENRAKUSHA_MEI")
            End If

            If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
                sql.Append(" AND d.BUKKEN_NO = @BUKKEN_NO")
            End If

            If Not String.IsNullOrWhiteSpace(Me.txtROOM_NO.Text) Then
                sql.Append(" AND e.ROOM_NO = @ROOM_NO")
            End If

            If Not String.IsNullOrWhiteSpace(Me.txtKYS_ID.Text) Then
                sql.Append(" AND a.KYS_ID = @KYS_ID")
            End If

            ' Outside mode 1 the deadline filter applies, and if no status is chosen, status 4 is
            ' excluded.
            If intMode <> 1 Then
                If Not String.IsNullOrWhiteSpace(txtKIGEN.Text) Then
                    sql.Append(" AND a.KIGEN <= @KIGEN")
                End If

                If String.IsNullOrWhiteSpace(Me.cmbINQUIRY_STATUS.SelectedValue) Then
                    sql.Append(" AND a.INQUIRY_STATUS <> 4")
                End If

            End If

            ' The GROUP BY covers every selected column, so identical result rows collapse into
            ' one.
            sql.Append(" GROUP BY a.INQUIRY_NO, b.KBN_MEI, a.RCPT_DATE, d.BUKKEN_MEI, e.ROOM_NO, a.RENRAKUSHA_MEI, a.RENRAKUSAKI, c.KBN_MEI")
            sql.Append(" ORDER BY a.INQUIRY_NO")

            ' パラメータの設定
            If Not String.IsNullOrWhiteSpace(Me.cmbINQUIRY_STATUS.SelectedValue) Then
                CommonMdl.AddParamDataTable(dtPrm, "@INQUIRY_STATUS", SqlDbType.SmallInt, Me.cmbINQUIRY_STATUS.SelectedValue)
            End If
            If Not String.IsNullOrWhiteSpace(txtRCPT_TANTO_ID.Text) Then
                CommonMdl.AddParamDataTable(dtPrm, "@RCPT_TANTO_ID", SqlDbType.VarChar, Me.txtRCPT_TANTO_ID.Text)
            End If
            If Not String.IsNullOrWhiteSpace(txtTAIO_TANTO_ID.Text) Then
                CommonMdl.AddParamDataTable(dtPrm, "@TAIO_TANTO_ID", SqlDbType.VarChar, Me.txtTAIO_TANTO_ID.Text)
            End If
            If Not String.IsNullOrWhiteSpace(txtRENRAKUSHA_MEI.Text) Then
                ' Wrapped in % for a contains match. For example, "山" becomes "%山%".
                CommonMdl.AddParamDataTable(dtPrm, "@RENRAKUSHA_MEI", SqlDbType.NVarChar, "%" & txtRENRAKUSHA_MEI.Text & "%")
            End If
            If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
                CommonMdl.AddParamDataTable(dtPrm, "@BUKKEN_NO", SqlDbType.Int, Me.txtBUKKEN_NO.Text)
            End If
            If Not String.IsNullOrWhiteSpace(Me.txtROOM_NO.Text) Then
                CommonMdl.AddParamDataTable(dtPrm, "@ROOM_NO", SqlDbType.NVarChar, Me.txtROOM_NO.Text)
            End If

            If Not String.IsNullOrWhiteSpace(Me.txtKYS_ID.Text) Then
                CommonMdl.AddParamDataTable(dtPrm, "@KYS_ID", SqlDbType.Int, Me.txtKYS_ID.Text)
            End If

            If Not String.IsNullOrWhiteSpace(txtKIGEN.Text) Then
                ' DateTime.Parse throws on unparseable text; the Catch below turns that into
                ' message E0028.
                CommonMdl.AddParamDataTable(dtPrm, "@KIGEN", SqlDbType.DateTime2, System.DateTime.Parse(txtKIGEN.Text))
            End If


            Cursor.Current = Cursors.WaitCursor

            ' With no parameters the plain overload is used, and the raw SQL is logged instead of
            ' the expanded text.
            If dtPrm.Rows.Count = 0 Then
                dt = CommonMdl.GetDataTable(sql.ToString)
                logMsg = sql.ToString
            Else
                dt = CommonMdl.GetDataTable(sql.ToString, dtPrm)
                logMsg = CommonMdl.mdlCommandTextWithParameters
            End If
            log.Info(logMsg)

            ' Buttons and the grid are enabled only when rows come back. An empty result is
            ' logged, clears the grid, shows I0001 and ends the search.
            If dt.Rows.Count > 0 Then
                dgvToiawaseList.DataSource = dt
                btnCsv.Enabled = True
                btnUpd.Enabled = True
                btnDel.Enabled = True
                dgvToiawaseList.Enabled = True
            Else
                If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "表示するデータがありません。")) Then Exit Sub
                CommonMdl.ClearDataGridList(dgvToiawaseList.DataSource)
                cm.DispMsg("I0001", _strDefaultFormText, "", "", "", "", "")
                btnUpd.Enabled = False
                btnDel.Enabled = False
                btnCsv.Enabled = False
                dgvToiawaseList.Enabled = False
                Exit Sub
            End If

            ' Moves the cursor to the row whose first cell equals lblRow, for example after
            ' returning from the entry form. A value of -1 clears the selection instead.
            Dim row As Integer = Integer.Parse(lblRow.Text)
            If Not row.Equals(-1) Then
                For i As Integer = 0 To dgvToiawaseList.Rows.Count - 1 Step 1
                    If lblRow.Text = dgvToiawaseList.Rows(i).Cells(0).Value Then
                        dgvToiawaseList.CurrentCell = dgvToiawaseList.Item(0, i)
                        Exit For
                    End If
                Next
            Else
                dgvToiawaseList.ClearSelection()
            End If
            ' Logs the row count. For example, 12 rows give "12件取得".
            logMsg = dt.Rows.Count & "件取得"
            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, logMsg)) Then Exit Sub

            Cursor.Current = Cursors.Default

        Catch ex As Exception
            cm.DispMsg("E0028", _strDefaultFormText, "問合せ情報の取得", "", "", "", "")
            log.Error(ex.Message)
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Also resets _beforeBukkenNo, so the next property entry does not clear a room number.
    ''' </summary>
    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        ClearDisp()

        _beforeBukkenNo = ""

        CommonMdl.ClearDataGridList(dgvToiawaseList.DataSource)

        txtROOM_NO.Enabled = False
        btnLst.Enabled = False

        btnUpd.Enabled = False
        btnDel.Enabled = False
        btnCsv.Enabled = False
        dgvToiawaseList.Enabled = False
    End Sub

    ''' <summary>
    ''' Mode 1 with number -1 opens the entry form for a new inquiry.
    ''' </summary>
    Private Sub btnIns_Click(sender As Object, e As EventArgs) Handles btnIns.Click
        _frmToiawaseEnt = New frmToiawaseEnt(Me, 1, -1) With {.Owner = Me}
        _frmToiawaseEnt.Show()
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' Exactly one selected row is required. Its inquiry number goes into lblRow so the next search
    ''' reselects it, and the row is copied by SaveStruct before the entry form opens in mode 2.
    ''' </summary>
    Private Sub btnUpd_Click(sender As Object, e As EventArgs) Handles btnUpd.Click
        Dim cm As New CommonMsg

        If dgvToiawaseList.SelectedRows.Count = 1 Then
            Dim row As DataGridViewRow = dgvToiawaseList.Rows(dgvToiawaseList.CurrentRow.Index)
            lblRow.Text = dgvToiawaseList.CurrentRow.Cells(0).Value

            Call SaveStruct(row)
            _NO = row.Cells(Me.colINQUIRY_NO.Name).Value
        Else
            cm.DispMsg("E0019", _strDefaultFormText, "", "", "", "", "")
            Exit Sub
        End If

        _frmToiawaseEnt = New frmToiawaseEnt(Me, 2, _NO) With {.Owner = Me}
        _frmToiawaseEnt.Show()
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' Same as update but opens mode 3, and does not record the row in lblRow.
    ''' </summary>
    Private Sub btnDel_Click(sender As Object, e As EventArgs) Handles btnDel.Click
        Dim cm As New CommonMsg

        If dgvToiawaseList.SelectedRows.Count = 1 Then
            Dim row As DataGridViewRow = dgvToiawaseList.Rows(dgvToiawaseList.CurrentRow.Index)

            Call SaveStruct(row)
            _NO = row.Cells(Me.colINQUIRY_NO.Name).Value
        Else
            cm.DispMsg("E0019", _strDefaultFormText, "", "", "", "", "")
            Exit Sub
        End If

        _frmToiawaseEnt = New frmToiawaseEnt(Me, 3, _NO) With {.Owner = Me}
        _frmToiawaseEnt.Show()
        Me.Enabled = False
    End Sub


    ''' <summary>
    ''' Copies the grid row into sToiawaseMst. The columns that come from LEFT JOINs, plus contact
    ''' name and contact details, turn DBNull into an empty string; number, status and date are
    ''' passed as they are.
    ''' </summary>
    Private Sub SaveStruct(ByVal r As DataGridViewRow)

        sToiawaseMst.SetToiawaseMst(r.Cells(Me.colINQUIRY_NO.Name).Value,
                                    r.Cells(Me.colINQUIRY_STATUS.Name).Value,
                                    r.Cells(Me.colRCPT_DATE.Name).Value,
                                    CType(IIf(IsDBNull(r.Cells(Me.colBUKKEN_MEI.Name).Value), String.Empty, r.Cells(Me.colBUKKEN_MEI.Name).Value), String),
                                    CType(IIf(IsDBNull(r.Cells(Me.colROOM_NO.Name).Value), String.Empty, r.Cells(Me.colROOM_NO.Name).Value), String),
                                    CType(IIf(IsDBNull(r.Cells(Me.colRENRAKUSHA_MEI.Name).Value), String.Empty, r.Cells(Me.colRENRAKUSHA_MEI.Name).Value), String),
                                    CType(IIf(IsDBNull(r.Cells(Me.colRENRAKUSAKI.Name).Value), String.Empty, r.Cells(Me.colRENRAKUSAKI.Name).Value), String),
                                    CType(IIf(IsDBNull(r.Cells(Me.colCLASS.Name).Value), String.Empty, r.Cells(Me.colCLASS.Name).Value), String)
                                    )

    End Sub


    ''' <summary>
    ''' Writes the grid's contents to CSV through Common.OutPutCsv.
    ''' </summary>
    Private Sub btnCsv_Click(sender As Object, e As EventArgs) Handles btnCsv.Click
        Dim cm As New Common
        Call cm.OutPutCsv(dgvToiawaseList, _strDefaultFormText, False, 0)
    End Sub

    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        If _endDone Then Exit Sub
        _endDone = True
        ' In mode 1 the parent is neither re-enabled nor refreshed.
        If intMode <> 1 Then
            _frm.Enabled = True
            If _frmOshiraseList IsNot Nothing Then
                ' Re-runs the notice list's search so it reflects changes made here.
                _frmOshiraseList.BtnSearch_Click(sender, e)
            End If
        End If
        Me.Close()
    End Sub


    ''' <summary>
    ''' Closing through the window frame also reaches the end logic this way.
    ''' </summary>
    Private Sub FrmToiawaseList_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Call btnEnd_Click(sender, e)
    End Sub


    ''' <summary>
    ''' Records the inquiry number of the clicked row in lblRow, so the next sort or search can
    ''' return to it.
    ''' </summary>
    Private Sub dgvToiawaseList_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvToiawaseList.CellClick
        ' 行の再選択を防止
        If Me.dgvToiawaseList.CurrentRow IsNot Nothing Then
            lblRow.Text = Me.dgvToiawaseList.CurrentRow.Cells(0).Value
        End If
    End Sub
    ''' <summary>
    ''' After a sort, puts the cursor back on the row recorded in lblRow, then resets lblRow to -1.
    ''' </summary>
    Private Sub dgvToiawaseList_Sorted(sender As Object, e As EventArgs) Handles dgvToiawaseList.Sorted
        For i As Integer = 0 To dgvToiawaseList.Rows.Count - 1 Step 1
            If lblRow.Text = dgvToiawaseList.Rows(i).Cells(0).Value Then
                dgvToiawaseList.CurrentCell = dgvToiawaseList.Item(0, i)
                Exit For
            End If
        Next
        lblRow.Text = -1
    End Sub

    ''' <summary>
    ''' A double-click behaves like the Update button and opens the entry form in mode 2.
    ''' </summary>
    Private Sub dgvToiawaseList_DoubleClick(sender As Object, e As EventArgs) Handles dgvToiawaseList.DoubleClick
        Dim cm As New CommonMsg

        If dgvToiawaseList.SelectedRows.Count = 1 Then
            Dim row As DataGridViewRow = dgvToiawaseList.Rows(dgvToiawaseList.CurrentRow.Index)
            lblRow.Text = dgvToiawaseList.CurrentRow.Cells(0).Value

            Call SaveStruct(row)
            _NO = row.Cells(Me.colINQUIRY_NO.Name).Value
        Else
            cm.DispMsg("E0019", _strDefaultFormText, "", "", "", "", "")
            Exit Sub
        End If

        _frmToiawaseEnt = New frmToiawaseEnt(Me, 2, _NO) With {.Owner = Me}
        _frmToiawaseEnt.Show()
        Me.Enabled = False
    End Sub

End Class
