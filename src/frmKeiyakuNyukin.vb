''' <summary>
''' A form that lists invoices with unpaid balances and their amounts, filtered by contract holder,
''' billing party, month, date, guarantor, transfer info and payment kinds. From the list the user
''' can export CSV, open one invoice's detail, or post one payment to every checked invoice. Load
''' wires keys, fills combos, clears every control through init and applies the permission check. A
''' successful btnSearch_Click binds dgvMinyukin and enables the result buttons. btnIkkatsu_Click
''' runs SaveDataCheck, then IkkatsuNyukinSQL in one transaction, then searches again. lblRow holds
''' the grid key of the row last opened for detail, or -1, and the search uses it to re-select that
''' row.
''' </summary>
Public Class frmKeiyakuNyukin
    ''' <summary>
    ''' Set by btnSeikyu_Click to the detail form it opens. Each click replaces the reference.
    ''' </summary>
    Private _frmKeiyakuNyukinDetail As frmKeiyakuNyukinDetail
    '---------------------------------------------------------------------------
    'ログ出力名設定
    '---------------------------------------------------------------------------
    Private ReadOnly _log4netLogName As String = "契約者別入金一覧"

    ''' <summary>
    ''' The form title, captured in Load before anything changes it. Message captions and
    ''' operation-log entries use it.
    ''' </summary>
    Private _strDefaultFormText As String
    Private _flgDirty As Boolean = False
    Private com As New Common
    Private comMsg As New CommonMsg

    ''' <summary>
    ''' Number of checked invoices that had no outstanding lines in the last bulk run.
    ''' IkkatsuNyukinSQL resets it to 0 at the start of each run, and btnIkkatsu_Click reads it for
    ''' the partial-success message.
    ''' </summary>
    Private _intKeshikomiNonCnt As Integer

    ''' <summary>
    ''' When True, both lookup buttons skip opening frmKYSList but still disable this form.
    ''' </summary>
    Private _ShowKYSKensaku As Boolean = False

    ''' <summary>
    ''' Backing field of sKYSMst. It starts as a new instance rather than an unset value.
    ''' </summary>
    Private _sKYSMst As New CommonStruct.KYSMst

    Public Property sKYSMst() As CommonStruct.KYSMst
        Get
            Return _sKYSMst
        End Get
        Set(ByVal value As CommonStruct.KYSMst)
            _sKYSMst = value
        End Set
    End Property

    ''' <summary>
    ''' Checked by btnKeiyakusha_Click and btnSeikyusaki_Click before they open the contract-holder
    ''' list.
    ''' </summary>
    Public Property ShowKYSKensaku() As Boolean
        Get
            Return _ShowKYSKensaku
        End Get
        Set(ByVal value As Boolean)
            _ShowKYSKensaku = value
        End Set
    End Property

    ''' <summary>
    ''' Order matters here. The log name is switched first. Combos are filled before init sets their
    ''' SelectedIndex to -1, so they start blank. SosaKengen runs after init. The last four lines
    ''' disable every result-dependent control because no search has run yet, whatever the
    ''' permission check left enabled.
    ''' </summary>
    Private Sub frmKeiyakuNyukin_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim CommonFormat As New CommonFormat

        '画面表示位置設定
        Me.Top = 1
        ' Places the window at the top-left corner of the screen.
        Me.Left = 1

        ' With KeyPreview on, the form's KeyDown sees keys before the focused control does, which
        ' the Enter-as-Tab handling needs.
        Me.KeyPreview = True

        'KeyDownイベントの追加
        AddHandler Me.KeyDown, AddressOf frmKeiyakuNyukin_KeyDown

        ' Captured before any other code can change Me.Text.
        _strDefaultFormText = Me.Text
        setCtrlEvent()

        '---------------------------------------------------------------------------
        '   log4net処理：ログファイル名切替①
        '---------------------------------------------------------------------------
        CreateCustomLog(_log4netLogName)

        ' Must run before init, which clears the selection these calls would otherwise leave.
        setCmb()

        ' Resets all labels, text boxes, combos and grids, and sets lblRow to -1 so the first
        ' search clears the grid selection.
        init()

        '操作権限チェック
        SosaKengen()

        ' These stay disabled until btnSearch_Click returns rows.
        btnCsv.Enabled = False
        btnIkkatsu.Enabled = False
        btnSeikyu.Enabled = False
        dgvMinyukin.Enabled = False

    End Sub

    ''' <summary>
    ''' Makes Enter behave like Tab and Shift+Enter like Shift+Tab. ProcessTabKey(Not e.Shift) moves
    ''' forward when Shift is up and backward when it is down.
    ''' </summary>
    Private Sub frmKeiyakuNyukin_KeyDown(sender As Object, e As KeyEventArgs)
        'Enter押下

        Dim ctrlActive As Control = ActiveControl
        Dim strName As String = ""
        If ctrlActive IsNot Nothing Then
            strName = ctrlActive.ToString
        End If
        ' The test uses the active control's ToString, which includes its type name. A grid
        ' therefore keeps its own Enter handling, and so does any control whose text contains
        ' "dgv".
        If (Not (strName.Contains("DataGridView") Or strName.Contains("dgv")) AndAlso e.KeyCode = Keys.Enter) Then
            Me.ProcessTabKey(Not e.Shift)
            e.Handled = True
        End If

    End Sub

    Private Sub setCtrlEvent()
        Call setEvent(Me.Controls)
    End Sub

    ''' <summary>
    ''' Only the direct children of the collection passed in are visited. Text boxes nested inside
    ''' panels or group boxes get no KeyPress handler from here.
    ''' </summary>
    Private Sub setEvent(Controls As Object)
        For Each ctrl As Control In Controls
            If TypeOf ctrl Is TextBox Then
                ' A text box with ImeMode.Disable is treated as numeric entry and gets the numeric
                ' filter. Every other text box gets the general filter.
                If CType(ctrl, TextBox).ImeMode = ImeMode.Disable Then
                    AddHandler CType(ctrl, TextBox).KeyPress, AddressOf NumericText_KeyPress
                Else
                    AddHandler CType(ctrl, TextBox).KeyPress, AddressOf TextBox_KeyPress
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Walks every control returned by GetAllControls and dispatches on its name. Names containing
    ''' "lbl" or "txt" are tested first, so a name that also contains "cmb" or "dgv" falls into that
    ''' first branch.
    ''' </summary>
    Private Sub init()
        Dim _Common As New Common
        Dim ctrlList() As Control = _Common.GetAllControls(Me)

        For i As Integer = 0 To ctrlList.Length - 1
            Dim ctrl As Control = ctrlList(i)
            ' lblRow itself matches "lbl" and is cleared here. Because the next line sets it to -1
            ' on every match, it always ends at -1 whatever order the controls come in.
            If ctrl.Name.Contains("lbl") Or ctrl.Name.Contains("txt") Then
                'ラベル／テキストボックスの場合
                ctrl.Text = Nothing
                lblRow.Text = -1
            ElseIf ctrl.Name.Contains("cmb") Then
                'コンボボックスの場合
                CType(ctrl, ComboBox).SelectedIndex = -1
                ctrl.Controls.Clear()
            ElseIf ctrl.Name.Contains("dgv") Then
                'DataGridViewの処理
                Dim objDgv As DataGridView = CType(ctrl, DataGridView)
                ' The grid's DataSource is treated as a DataTable, emptied in place and bound
                ' again, so the columns stay while the rows go.
                Dim dt As DataTable = DirectCast(objDgv.DataSource, DataTable)
                CommonMdl.ClearDataGridList(dt)
                objDgv.DataSource = dt
            End If
        Next

        '先頭から７列までフリーズ
        For i = 0 To 6
            ' Freezes columns 0 to 6 so they stay visible during horizontal scrolling. This needs
            ' the grid to have at least seven columns.
            dgvMinyukin.Columns(i).Frozen = True
        Next

    End Sub

    ''' <summary>
    ''' If the login user fails the check for "KEIYAKU_NYUKIN_02", every control whose name contains
    ''' "btn" is disabled, including search, clear and the lookups. btnEnd is then re-enabled so the
    ''' form can still be closed.
    ''' </summary>
    Private Sub SosaKengen()

        Dim com As New Common

        ' The permission key is passed as it stands and not interpreted here.
        If Not com.isSosakengen(sLoginInfo.LoginUserID, "KEIYAKU_NYUKIN_02") Then

            Dim ctrlList() As Control = com.GetAllControls(Me)

            For i As Integer = 0 To ctrlList.Length - 1
                Dim ctrl As Control = ctrlList(i)
                If ctrl.Name.Contains("btn") Then
                    'ボタンの場合
                    ctrl.Enabled = False
                End If
            Next
        End If

        '終了ボタンは常に表示
        btnEnd.Enabled = True

    End Sub

    ''' <summary>
    ''' Fills the three combos from the shared code list by kind number. The payment-kind combo and
    ''' the monthly-payment combo both use kind 35, the same kind the search SQL joins from M_KBN to
    ''' show MONTHLY_NYUKIN_KBN.
    ''' </summary>
    Private Sub setCmb()
        Call Common.SetComboBox.SetCmbKbn(cmbNyukin_Flag, True, 21, 0)
        Call Common.SetComboBox.SetCmbKbn(cmbNyukin_KBN, True, 35, 0)
        Call Common.SetComboBox.SetCmbKbn(cmbMONTHLY_NYUKIN_KBN, True, 35, 0)
    End Sub

#Region "キーイベント"
    ''' <summary>
    ''' These wrappers only forward to the shared Common instance. setEvent attaches them to each
    ''' text box.
    ''' </summary>
    Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs)
        Call com.TextBox_KeyPress(sender, e)
    End Sub

    Private Sub NumericText_KeyPress(sender As Object, e As KeyPressEventArgs)
        Call com.NumericText_KeyPress(sender, e)
    End Sub

    Private Sub NumericHyphenText_KeyPress(sender As Object, e As KeyPressEventArgs)
        Call com.NumericHyphenText_KeyPress(sender, e)
    End Sub
#End Region

    ''' <summary>
    ''' Opens the detail form for one invoice and remembers which row it came from, so the grid can
    ''' return to that row after a later search.
    ''' </summary>
    Private Sub btnSeikyu_Click(sender As Object, e As EventArgs) Handles btnSeikyu.Click
        Dim intDatagridSelectCnt As Integer
        With dgvMinyukin
            intDatagridSelectCnt = .SelectedRows.Count
        End With

        ' Exactly one selected row is required. Zero rows and multi-row selections are both
        ' refused with E0019.
        If intDatagridSelectCnt <> 1 Then
            comMsg.DispMsg("E0019", _strDefaultFormText, "", "", "", "", "")
            Exit Sub
        End If

        ' Stores cell index 10 of the current row. btnSearch_Click compares the same cell index
        ' when it re-selects a row after refreshing.
        lblRow.Text = dgvMinyukin.CurrentRow.Cells(10).Value

        ' The detail form receives this form, the invoice ID, an empty string, the billing-party
        ' ID, the billing month and the contract ID, all read from the current row.
        _frmKeiyakuNyukinDetail = New frmKeiyakuNyukinDetail(Me, dgvMinyukin.Rows(dgvMinyukin.CurrentRow.Index).
                                                           Cells("colSeikyuID").Value,
                                                           "",
                                                           dgvMinyukin.Rows(dgvMinyukin.CurrentRow.Index).
                                                           Cells("colSEIKYUSAKI_ID").Value,
                                                           dgvMinyukin.Rows(dgvMinyukin.CurrentRow.Index).
                                                           Cells("colSeikyutsuki").Value,
                                                           dgvMinyukin.Rows(dgvMinyukin.CurrentRow.Index).
                                                           Cells("colKeiyakuID").Value) With {.Owner = Me}
        _frmKeiyakuNyukinDetail.Show()
        ' The detail form is opened modeless, so this form disables itself to block input while it
        ' is open.
        Me.Enabled = False

    End Sub

    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        Call Me.Close()
    End Sub

#Region "契約者"
    ''' <summary>
    ''' Checks the typed contract-holder ID against the master and shows the name in lblKysMei. If
    ''' the ID is blank, the label is simply cleared.
    ''' </summary>
    Private Sub txtKysId_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtKysId.Validating
        Dim objControl As New CommonControl
        Dim strKysMei As String = ""

        ' For an unknown ID, GetKYSMei returns a blank name, so the label ends up empty. e.Cancel
        ' keeps focus in the box with its text selected, and the user cannot leave until the ID is
        ' fixed or erased.
        If Not String.IsNullOrWhiteSpace(txtKysId.Text) Then

            'Txtの値からＬabelの値を取得
            strKysMei = objControl.GetKYSMei(txtKysId.Text, 0)
            If String.IsNullOrWhiteSpace(strKysMei) Then
                comMsg.DispMsg("E0100", _strDefaultFormText, txtKysId.Text, "契約者マスタ", "", "", "")
                e.Cancel = True
                txtKysId.SelectAll()
            End If
        End If

        '取得した名称をlabelに表示
        lblKysMei.Text = strKysMei

    End Sub

    ''' <summary>
    ''' Opens the contract-holder list modeless and disables this form. The third constructor
    ''' argument is 1 here and 2 in btnSeikyusaki_Click, which is the only difference between the
    ''' two calls.
    ''' </summary>
    Private Sub btnKeiyakusha_Click(sender As Object, e As EventArgs) Handles btnKeiyakusha.Click
        ' When ShowKYSKensaku is True, no list opens, but the form is still disabled below.
        If ShowKYSKensaku = False Then
            Dim frmKYS As New frmKYSList(Me, 0, 1, -1, False) With {.Owner = Me}
            frmKYS.Show()
            frmKYS.Activate()
        End If
        Me.Enabled = False

    End Sub

    '検索値の部分的な入れ替え
    Sub txtKYS_ID_Edit(KYSMst)
        ' The parameter has no type, so KYSID and KYSMei are resolved late, at run time. Setting
        ' Text in code does not raise Validating, so the master check is not repeated for the
        ' value written here.
        txtKysId.Text = KYSMst.KYSID
        lblKysMei.Text = KYSMst.KYSMei
    End Sub
#End Region

#Region "請求先"
    ''' <summary>
    ''' Same check as txtKysId_Validating, applied to the billing-party ID. It uses the same
    ''' GetKYSMei lookup and the same contract-holder master name in the error message.
    ''' </summary>
    Private Sub txtSeikyusaki_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtSeikyusaki.Validating
        Dim objControl As New CommonControl
        Dim strKysMei As String = ""

        If Not String.IsNullOrWhiteSpace(txtSeikyusaki.Text) Then

            'Txtの値からＬabelの値を取得
            strKysMei = objControl.GetKYSMei(txtSeikyusaki.Text, 0)
            If String.IsNullOrWhiteSpace(strKysMei) Then
                comMsg.DispMsg("E0100", _strDefaultFormText, txtSeikyusaki.Text, "契約者マスタ", "", "", "")
                e.Cancel = True
                txtSeikyusaki.SelectAll()
            End If
        End If

        '取得した名称をlabelに表示
        lblSeikyusaki.Text = strKysMei

    End Sub

    ''' <summary>
    ''' Same as btnKeiyakusha_Click but with 2 as the third argument. The results come back through
    ''' txtSeikyusaki_Edit.
    ''' </summary>
    Private Sub btnSeikyusaki_Click(sender As Object, e As EventArgs) Handles btnSeikyusaki.Click
        If ShowKYSKensaku = False Then
            Dim frmKYS As New frmKYSList(Me, 0, 2, -1, False) With {.Owner = Me}
            frmKYS.Show()
            frmKYS.Activate()
        End If
        Me.Enabled = False
    End Sub

    '検索値の部分的な入れ替え
    Sub txtSeikyusaki_Edit(KYSMst)
        ' As in txtKYS_ID_Edit, the untyped parameter is read late-bound, and writing Text does
        ' not trigger Validating.
        txtSeikyusaki.Text = KYSMst.KYSID
        lblSeikyusaki.Text = KYSMst.KYSMei
    End Sub
#End Region

    ''' <summary>
    ''' Ticks colChk on every grid row. SaveDataCheck and IkkatsuNyukinSQL act only on ticked rows.
    ''' </summary>
    Private Sub btnZensentaku_Click(sender As Object, e As EventArgs) Handles btnZensentaku.Click
        For i As Integer = 0 To dgvMinyukin.Rows.Count - 1
            dgvMinyukin.Rows(i).Cells("colChk").Value = True
        Next
    End Sub

    Private Sub btnKaizyo_Click(sender As Object, e As EventArgs) Handles btnKaizyo.Click
        For i As Integer = 0 To dgvMinyukin.Rows.Count - 1
            dgvMinyukin.Rows(i).Cells("colChk").Value = False
        Next
    End Sub

    ''' <summary>
    ''' Order of steps: switch the log file, ask for confirmation, validate, write a start log, post
    ''' the payments, report by result code, write an end log, then refresh. An exception anywhere
    ''' in the block, including in SaveDataCheck, is shown in a message box and nothing after it
    ''' runs.
    ''' </summary>
    Private Sub btnIkkatsu_Click(sender As Object, e As EventArgs) Handles btnIkkatsu.Click
        '---------------------------------------------------------------------------
        '   log4net処理：ログファイル名切替①
        '---------------------------------------------------------------------------
        CreateCustomLog(_log4netLogName)

        Try
            ' Answering No to Q0001 stops the run before any validation or database work.
            If comMsg.DispMsg("Q0001", _strDefaultFormText, "", "", "", "", "") = vbNo Then
                Exit Sub
            End If

            ' SaveDataCheck shows its own message and moves focus when it fails. It can also stop
            ' here when the user cancels an already-paid prompt.
            If Not SaveDataCheck() Then
                Exit Sub
            End If

            '操作ログ処理
            If Not FuncOperationLog(CreateOperationLog(0, Me.Text, btnIkkatsu.Text & "処理開始")) Then
                comMsg.DispMsg("E0001", Me.Text, "操作ログ", "", "", "", "")
            End If

            ' Case 9 also writes a second operation-log entry with level 2, alongside the error
            ' message.
            Select Case IkkatsuNyukinSQL()
                Case 0
                    '   正常
                    comMsg.DispMsg("I0002", Me.Text, btnIkkatsu.Text, "", "", "", "")
                Case 1
                    '   正常（一部消込対象が無いものがあった場合)
                    comMsg.DispMsg("I0103", Me.Text, btnIkkatsu.Text, "一部消込対象が無いものが " & CStr(_intKeshikomiNonCnt) & "件ありました。", "", "", "")
                ' A failed operation-log write only shows E0001. It does not stop the flow or undo
                ' the payments.
                Case 9
                    '   異常
                    comMsg.DispMsg("E0028", Me.Text, btnIkkatsu.Text, "", "", "", "")
                    '操作ログ処理
                    If Not FuncOperationLog(CreateOperationLog(2, Me.Text, "異常終了：" & btnIkkatsu.Text & "処理")) Then
                        comMsg.DispMsg("E0001", Me.Text, "操作ログ", "", "", "", "")
                    End If
            End Select

            '操作ログ処理
            If Not FuncOperationLog(CreateOperationLog(0, Me.Text, btnIkkatsu.Text & "処理終了")) Then
                comMsg.DispMsg("E0001", Me.Text, "操作ログ", "", "", "", "")
            End If

            '画面再表示
            lblRow.Text = -1
            ' lblRow was just set to -1, so the refreshed grid clears its selection instead of
            ' jumping to a detail row. The refresh shows the balances after the posting.
            Call btnSearch_Click(sender, e)

        Catch ex As Exception
            ' Any exception here is shown as a message box with the exception text.
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only when a payment date is entered, a payment kind is chosen, at least one row
    ''' is ticked, and the user has not cancelled any already-paid prompt. Each failing check shows
    ''' E0002 naming the missing item and focuses the related control.
    ''' </summary>
    Private Function SaveDataCheck() As Boolean
        Dim blnSelectFlg As Boolean

        If String.IsNullOrWhiteSpace(txtNyukin.Text) Then
            comMsg.DispMsg("E0002", Me.Text, "入金日", "", "", "", "")
            txtNyukin.Focus()
            Return False
        End If

        ' FncConvEmpty turns the combo's SelectedValue into text, so a combo with nothing chosen
        ' counts as blank.
        If String.IsNullOrWhiteSpace(com.FncConvEmpty(cmbNyukin_KBN.SelectedValue)) Then
            comMsg.DispMsg("E0002", Me.Text, "入金区分", "", "", "", "")
            cmbNyukin_KBN.Focus()
            Return False
        End If

        'データグリッドの選択チェック
        For i As Integer = 0 To dgvMinyukin.Rows.Count - 1
            ' The first ticked row is enough to pass this check, so the loop stops there.
            If CType(dgvMinyukin.Rows(i).Cells("colChk").Value, Boolean) Then
                blnSelectFlg = True
                Exit For
            End If
        Next

        If Not blnSelectFlg Then
            comMsg.DispMsg("E0002", Me.Text, "チェック", "", "", "", "")
            dgvMinyukin.Focus()
            Return False

        Else
            ' Second pass over every ticked row that has an invoice ID, warning about invoices
            ' that already carry payments.
            For i As Integer = 0 To dgvMinyukin.Rows.Count - 1
                If CType(dgvMinyukin.Rows(i).Cells("colChk").Value, Boolean) AndAlso
                    Not String.IsNullOrWhiteSpace(dgvMinyukin.Rows(i).Cells("colSeikyuID").Value) Then

                    Dim strBuild As New System.Text.StringBuilder

                    Dim pKeijouDt As DataTable

                    ' The query groups the invoice's lines by contract-holder name and billing
                    ' month and keeps only groups whose summed NYUKIN_GAKU is not zero. For
                    ' example, an invoice with 5,000 already received gives one row, and one with
                    ' nothing received gives none.
                    strBuild.Append("SELECT KYS_MEI,SEIKYU_MONTH ")
                    strBuild.Append(",SUM(ISNULL(NYUKIN_GAKU,0)) ")
                    strBuild.Append(" FROM T_SEIKYU,T_SEIKYUM LEFT JOIN M_KYS ON T_SEIKYUM.SEIKYUSAKI_ID = M_KYS.KYS_ID ")
                    strBuild.Append("WHERE T_SEIKYU.SEIKYU_ID = @SEIKYU_ID ")
                    strBuild.Append("  AND T_SEIKYUM.SEIKYU_ID = T_SEIKYU.SEIKYU_ID ")
                    strBuild.Append("  GROUP BY KYS_MEI,SEIKYU_MONTH ")
                    strBuild.Append("  HAVING SUM(ISNULL(NYUKIN_GAKU,0))<>0 ")

                    Dim Param As DataTable = CreateParamDataTable()
                    ' The cell value is parsed as an Integer. A non-numeric value throws, and the
                    ' exception reaches btnIkkatsu_Click's Catch.
                    AddParamDataTable(Param, "@SEIKYU_ID", SqlDbType.Int, Integer.Parse(dgvMinyukin.Rows(i).Cells("colSeikyuID").Value))

                    pKeijouDt = GetDataTable(strBuild.ToString, Param)

                    ' The SQL text with its parameters is logged only when the configured log
                    ' level is DEBUG.
                    If csLog4NetLvl.Equals("DEBUG") Then
                        With log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod().Name)
                            .Info(mdlCommandTextWithParameters)
                        End With
                    End If

                    ' One Q0101 prompt appears per returned group, showing the name and the month
                    ' as yyyy/MM. Only Cancel aborts. Any other answer continues to the next group
                    ' or row.
                    For j As Integer = 0 To pKeijouDt.Rows.Count - 1

                        '入金済なら問い合わせ
                        If comMsg.DispMsg("Q0101", _strDefaultFormText, pKeijouDt.Rows(j)("KYS_MEI"), Format(pKeijouDt.Rows(j)("SEIKYU_MONTH"), "yyyy/MM"), "", "", "") = vbCancel Then
                            Return False
                        End If
                    Next

                End If
            Next
            ' Reached only after every ticked row's prompts have passed.
            Return True
        End If

    End Function

    ''' <summary>
    ''' Posts the entered date and payment type to every checked invoice inside one transaction.
    ''' Returns 0 when all were posted. Returns 1 when it committed but some checked invoices had no
    ''' outstanding lines, with the count in _intKeshikomiNonCnt. Returns 9 when the connection
    ''' could not be opened, chkSeikyu failed, fncNyukin returned False, or an exception was caught.
    ''' </summary>
    Private Function IkkatsuNyukinSQL() As Integer
        ' The timeout is read once as a string and handed to fncNyukin for each invoice.
        Dim timeout As String
        '日付取得
        Dim currentDate As DateTime = com.GetDateTime()
        ' currentDate is taken once above, so every payment in this run shares the same timestamp.
        Dim trn As SqlClient.SqlTransaction

        Dim ret As Boolean = True
        Dim dt As DataTable

        '   log4net処理：ログファイル名切替①
        CreateCustomLog(_log4netLogName)
        With log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod().Name)

            Try
                ' ConnectionSet opens the shared connection Con. If it fails, nothing is started
                ' and 9 is returned.
                If Not ConnectionSet(Nothing) Then
                    Return 9
                End If

                'TimeOutを取得
                timeout = CStr(GetDBCommandTimeOutSet())

                Using SqlCmd As New SqlClient.SqlCommand()
                    ' One transaction covers all ticked rows. chkSeikyu and fncNyukin both run
                    ' through this SqlCmd, so every read and write joins the same transaction.
                    trn = Con.BeginTransaction
                    SqlCmd.Connection = Con
                    SqlCmd.Transaction = trn

                    ' Reset here so the count reflects only this run.
                    _intKeshikomiNonCnt = 0

                    For i As Integer = 0 To dgvMinyukin.Rows.Count - 1
                        If CType(dgvMinyukin.Rows(i).Cells("colChk").Value, Boolean) Then
                            ' chkSeikyu returns the invoice's unpaid lines, an empty table when
                            ' nothing is outstanding, or Nothing when its query failed.
                            dt = chkSeikyu(SqlCmd, dgvMinyukin.Rows(i).Cells("colSeikyuID").Value)
                            If dt Is Nothing Then
                                ret = False
                            ElseIf dt.Rows.Count > 0 Then
                                ' Posts the payment date (formatted yyyy/MM/dd) and the chosen
                                ' payment kind against the rows chkSeikyu returned. Only the
                                ' retBool part of the result decides whether the loop goes on.
                                ret = com.fncNyukin(SqlCmd, dt, Format(txtNyukin.Value, "yyyy/MM/dd"), cmbNyukin_KBN.SelectedValue, 1, currentDate, timeout, "", Nothing).retBool
                            Else
                                ' An invoice with no outstanding lines is counted and skipped. It
                                ' does not set ret, so it is not treated as a failure.
                                _intKeshikomiNonCnt += 1
                            End If
                            '   ２度目の消込があった場合、処理OVER
                            If Not ret Then
                                Exit For
                            End If

                        End If
                    Next

                    ' The loop ends early on the first failure. For example, with three ticked
                    ' rows where the second fails, the third is never read and the rollback also
                    ' undoes the first, so 9 is returned.
                    If ret Then
                        trn.Commit()
                        If _intKeshikomiNonCnt = 0 Then
                            Return 0
                        Else
                            Return 1
                        End If
                    Else
                        trn.Rollback()
                        Return 9
                    End If
                End Using

            Catch ex As Exception
                ' An exception shows its message, logs the stack trace and returns 9. No Commit or
                ' Rollback is called on this path.
                MessageBox.Show(ex.Message)
                .Error(ex.StackTrace.ToString)
                Return 9
            Finally
                ' Finally runs after every Return above as well, so ConnectionClose is called on
                ' every path that gets past the first line of the Try.
                ConnectionClose()
            End Try
        End With

    End Function

    ''' <summary>
    ''' Builds a one-row DataTable describing a payment header record. The amount goes in column
    ''' KINGAKU, DFG is 0, both creator and updater are the login user, UPDATETIME equals
    ''' CREATEDATE, and the timeout travels as an ordinary column.
    ''' </summary>
    Private Function setNyukinPara(_NYUKIN_ID As Decimal,
                                _NYUKIN_DATE As Date,
                                _NYUKIN_GAKU As String,
                                _RCV_NO As String,
                                _SEIKYU_ID As Decimal,
                                     _CREATEDATE As Date, _strTimeout As String) As DataTable
        With log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod().Name)

            '    テーブル定義
            Dim dt As New DataTable
            dt.Columns.Add("NYUKIN_ID")
            dt.Columns.Add("NYUKIN_DATE", GetType(Date))
            dt.Columns.Add("KINGAKU")
            dt.Columns.Add("RCV_NO")
            dt.Columns.Add("SEIKYU_ID")
            ' DFG is always written as 0, the same value the queries in this form filter on.
            dt.Columns.Add("DFG")
            dt.Columns.Add("CREATEID")
            dt.Columns.Add("CREATEDATE", GetType(Date))
            dt.Columns.Add("UPDATEID")
            dt.Columns.Add("UPDATETIME", GetType(Date))
            dt.Columns.Add("TIMEOUT")

            '   データセット
            Dim dtRow As DataRow = dt.NewRow
            dtRow("NYUKIN_ID") = _NYUKIN_ID
            dtRow("NYUKIN_DATE") = _NYUKIN_DATE
            dtRow("KINGAKU") = _NYUKIN_GAKU
            dtRow("RCV_NO") = _RCV_NO
            dtRow("SEIKYU_ID") = _SEIKYU_ID
            dtRow("DFG") = 0
            dtRow("CREATEID") = sLoginInfo.LoginUserID
            dtRow("CREATEDATE") = _CREATEDATE
            dtRow("UPDATEID") = sLoginInfo.LoginUserID
            dtRow("UPDATETIME") = _CREATEDATE
            dtRow("TIMEOUT") = _strTimeout

            dt.Rows.Add(dtRow)
            setNyukinPara = dt

        End With

    End Function

    ''' <summary>
    ''' Builds a one-row DataTable for a payment detail line, keyed by the payment ID and SEQ_NO and
    ''' linked to the invoice line through SEIKYU_ID and SEIKYU_SEQ_NO. The audit columns are filled
    ''' as in setNyukinPara.
    ''' </summary>
    Private Function setNyukinmPara(_NYUKIN_ID As Decimal,
                                _SEQ_NO As Integer,
                                _SEIKYU_ID As Decimal,
                                _SEIKYU_SEQ_NO As Integer,
                                _NYUKIN_KBN As String,
                                _NYUKIN_GAKU As String,
                                    _CREATEDATE As Date, _strTimeout As String) As DataTable

        With log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod().Name)

            '   テーブル定義
            Dim dt As New DataTable
            dt.Columns.Add("NYUKIN_ID")
            dt.Columns.Add("SEQ_NO")
            dt.Columns.Add("SEIKYU_ID")
            dt.Columns.Add("SEIKYU_SEQ_NO")
            dt.Columns.Add("NYUKIN_KBN")
            dt.Columns.Add("KINGAKU")
            dt.Columns.Add("DFG")
            dt.Columns.Add("CREATEID")
            dt.Columns.Add("CREATEDATE", GetType(Date))
            dt.Columns.Add("UPDATEID")
            dt.Columns.Add("UPDATETIME", GetType(Date))
            dt.Columns.Add("TIMEOUT")

            '   データセット
            Dim dtRow As DataRow = dt.NewRow
            dtRow("NYUKIN_ID") = _NYUKIN_ID
            dtRow("SEQ_NO") = _SEQ_NO
            dtRow("SEIKYU_ID") = _SEIKYU_ID
            dtRow("SEIKYU_SEQ_NO") = _SEIKYU_SEQ_NO
            dtRow("NYUKIN_KBN") = _NYUKIN_KBN
            dtRow("KINGAKU") = _NYUKIN_GAKU
            dtRow("DFG") = 0
            dtRow("CREATEID") = sLoginInfo.LoginUserID
            dtRow("CREATEDATE") = _CREATEDATE
            dtRow("UPDATEID") = sLoginInfo.LoginUserID
            dtRow("UPDATETIME") = _CREATEDATE
            dtRow("TIMEOUT") = _strTimeout

            dt.Rows.Add(dtRow)
            setNyukinmPara = dt

        End With


    End Function

    ''' <summary>
    ''' Identical to setNyukinmPara except for the name of the amount column, which is NYUKIN_GAKU
    ''' here instead of KINGAKU.
    ''' </summary>
    Private Function setNyukinmUpPara(_NYUKIN_ID As Decimal,
                                _SEQ_NO As Integer,
                                _SEIKYU_ID As Decimal,
                                _SEIKYU_SEQ_NO As Integer,
                                _NYUKIN_KBN As String,
                                _NYUKIN_GAKU As String,
                                    _CREATEDATE As Date, _strTimeout As String) As DataTable

        With log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod().Name)

            '   テーブル定義
            Dim dt As New DataTable
            dt.Columns.Add("NYUKIN_ID")
            dt.Columns.Add("SEQ_NO")
            dt.Columns.Add("SEIKYU_ID")
            dt.Columns.Add("SEIKYU_SEQ_NO")
            dt.Columns.Add("NYUKIN_KBN")
            ' This column name is the only difference from setNyukinmPara.
            dt.Columns.Add("NYUKIN_GAKU")
            dt.Columns.Add("DFG")
            dt.Columns.Add("CREATEID")
            dt.Columns.Add("CREATEDATE", GetType(Date))
            dt.Columns.Add("UPDATEID")
            dt.Columns.Add("UPDATETIME", GetType(Date))
            dt.Columns.Add("TIMEOUT")

            'データセット
            Dim dtRow As DataRow = dt.NewRow
            dtRow("NYUKIN_ID") = _NYUKIN_ID
            dtRow("SEQ_NO") = _SEQ_NO
            dtRow("SEIKYU_ID") = _SEIKYU_ID
            dtRow("SEIKYU_SEQ_NO") = _SEIKYU_SEQ_NO
            dtRow("NYUKIN_KBN") = _NYUKIN_KBN
            dtRow("NYUKIN_GAKU") = _NYUKIN_GAKU
            dtRow("DFG") = 0
            dtRow("CREATEID") = sLoginInfo.LoginUserID
            dtRow("CREATEDATE") = _CREATEDATE
            dtRow("UPDATEID") = sLoginInfo.LoginUserID
            dtRow("UPDATETIME") = _CREATEDATE
            dtRow("TIMEOUT") = _strTimeout

            dt.Rows.Add(dtRow)
            setNyukinmUpPara = dt

        End With


    End Function

    ''' <summary>
    ''' Runs on the caller's command, and so inside its transaction. It returns each line of the
    ''' invoice that is not deleted and still has a positive balance, together with any
    ''' payment-detail rows already linked to it.
    ''' </summary>
    Private Function chkSeikyu(command As SqlClient.SqlCommand, _seikyuid As String) As DataTable
        Dim rtnTable As New DataTable

        With log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod().Name)

            Try
                Dim strBuild As New System.Text.StringBuilder

                strBuild.Append("SELECT ")
                strBuild.Append(" T_SEIKYUM.SEIKYU_ID, ")
                strBuild.Append(" T_SEIKYUM.SEQ_NO AS SEIKYU_SEQ_NO, ")
                strBuild.Append(" SEIKYUSAKI_ID, ")
                strBuild.Append(" ISNULL(SEIKYU_GAKU, 0)  AS KINGAKU, ")
                strBuild.Append(" ISNULL(TAX_GAKU, 0)    AS TAX_GAKU, ")
                strBuild.Append(" ISNULL(T_NYUKINM.NYUKIN_GAKU, 0) AS NYUKIN_GAKU, ")
                strBuild.Append(" NYUKIN_ID, ")
                strBuild.Append(" T_NYUKINM.SEQ_NO AS NYUKIN_SEQ,")
                strBuild.Append(" T_SEIKYUM.NYUKIN_ITEM,")
                strBuild.Append(" T_SEIKYU.KEIYAKU_ID,")
                strBuild.Append(" T_SEIKYU.KY_SEQ")
                strBuild.Append(" FROM T_SEIKYU,T_SEIKYUM ")
                ' The LEFT JOIN matches payment rows on both the invoice ID and the line number. A
                ' line with no payment still appears, with NYUKIN_GAKU read as 0, and a line with
                ' two payment rows appears twice.
                strBuild.Append(" LEFT JOIN T_NYUKINM ON T_SEIKYUM.SEIKYU_ID = T_NYUKINM.SEIKYU_ID AND T_SEIKYUM.SEQ_NO = T_NYUKINM.SEQ_NO ")
                strBuild.Append("WHERE T_SEIKYUM.SEIKYU_ID = @SEIKYU_ID ")
                strBuild.Append("  AND T_SEIKYU.SEIKYU_ID = T_SEIKYUM.SEIKYU_ID ")
                ' Amount plus tax minus the amount already received on the line must be above
                ' zero. For example, 10,000 + 1,000 − 11,000 = 0 is excluded, while 10,000 + 1,000
                ' − 4,000 = 7,000 is kept.
                strBuild.Append("  AND ISNULL(SEIKYU_GAKU,0) + ISNULL(TAX_GAKU,0) - ISNULL(T_SEIKYUM.NYUKIN_GAKU,0) > 0 ")
                strBuild.Append("  AND T_SEIKYUM.DFG = " & 0 & " ")

                Dim Param As DataTable = CreateParamDataTable()
                '   パラメータセット
                AddParamDataTable(Param, "@SEIKYU_ID", SqlDbType.Decimal, _seikyuid)

                ' This overload of GetDataTable takes the command, so the read uses the open
                ' transaction rather than a new connection.
                rtnTable = GetDataTable(command, strBuild.ToString, Param)

                ' Unlike SaveDataCheck, this logs the parameterised SQL at Info level on every
                ' call, not only under DEBUG.
                .Info(mdlCommandTextWithParameters)


            Catch ex As Exception
                ' On an error the message is shown and logged and Nothing is returned.
                ' IkkatsuNyukinSQL treats that as a failure and rolls back.
                MessageBox.Show(ex.Message.ToString)
                .Error(ex.StackTrace.ToString)
                rtnTable = Nothing
            End Try
            Return rtnTable
        End With

    End Function

#Region "クリア"
    ''' <summary>
    ''' Resets every control the same way Load does, including lblRow set to -1, and disables the
    ''' result-dependent buttons until the next successful search.
    ''' </summary>
    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        Call init()
        btnCsv.Enabled = False
        btnIkkatsu.Enabled = False
        btnSeikyu.Enabled = False
        dgvMinyukin.Enabled = False
    End Sub
#End Region

#Region "CSV出力"
    ''' <summary>
    ''' Writes the grid's contents to CSV through the shared helper, with the form title as caption.
    ''' </summary>
    Private Sub btnCsv_Click(sender As Object, e As EventArgs) Handles btnCsv.Click
        Dim com As New Common

        com.OutPutCsv(dgvMinyukin, _strDefaultFormText, False, 0)

    End Sub

#End Region

#Region "検索"
    ''' <summary>
    ''' Public so it can be called directly. btnIkkatsu_Click calls it to refresh. If the
    ''' start-of-search operation-log write fails, it returns silently before any validation or
    ''' query.
    ''' </summary>
    Public Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        Dim errorLog As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        Dim msgCommon As New CommonMsg
        Dim sbSQL As New System.Text.StringBuilder

        Dim Param As DataTable
        Dim dt As DataTable
        Dim msg As String

        CreateCustomLog(_log4netLogName)

        If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "検索処理開始")) Then
            Exit Sub
        End If

        Try
            ' ChkSerchExec rejects a From month or date later than its To value, and shows its own
            ' message when it does.
            If Not ChkSerchExec() Then
                Exit Sub
            End If

            'パラメータ格納用データーテーブルをクリア
            Param = CreateParamDataTable()

            ' The outer query turns each invoice's totals into display columns. CHK starts as
            ' false for every row. SEIKYU_GAKU_TOTAL is billed minus PAY_GAKU minus TJ.TAX_GAKU,
            ' and MISHU is that minus the amount received. For example, billed 110,000 with 10,000
            ' paid and 1,000 tax in TJ and 50,000 received gives 99,000 and 49,000.
            sbSQL.Append("SELECT")
            sbSQL.Append("  CONVERT(BIT, 'FALSE') AS CHK, ")
            sbSQL.Append("  BUKKEN_MEI, ")
            sbSQL.Append("  ROOM_NO, ")
            sbSQL.Append("  KYS.KYS_MEI AS KYS_MEI, ")
            sbSQL.Append("  SKY.KYS_MEI AS SKY_MEI, ")
            sbSQL.Append("  FORMAT(SEIKYU_MONTH, 'yyyy/MM') AS SEIKYU_MONTH, ")
            sbSQL.Append("  FORMAT(SEIKYU_DATE, 'yyyy/MM/dd') AS SEIKYU_DATE, ")
            sbSQL.Append("  SEIKYU_GAKU - ISNULL(PAY_GAKU,0) - ISNULL(TJ.TAX_GAKU,0) AS SEIKYU_GAKU_TOTAL, ")
            sbSQL.Append("  NYUKIN_GAKU AS NYUKIN_GAKU_TOTAL, ")
            sbSQL.Append("  SEIKYU_GAKU - ISNULL(PAY_GAKU,0) - ISNULL(TJ.TAX_GAKU,0) - NYUKIN_GAKU AS MISHU, ")
            sbSQL.Append("  SUB.SEIKYU_ID, ")
            sbSQL.Append("  SUB.KEIYAKU_ID, ")
            sbSQL.Append("  SUB.SEIKYUSAKI_ID, ")
            sbSQL.Append("  M_HOSHO_GYS.HOSHO_GYS_MEI, ")
            sbSQL.Append("  M_FURIKAE_INFO.FURIKAE_INFO_MEI, ")
            sbSQL.Append("  MNLS.KBN_MEI AS MONTHLY_NYUKIN_KBN ")
            sbSQL.Append("FROM ( ")
            sbSQL.Append("  SELECT ")
            sbSQL.Append("    TK.BUKKEN_ID, TK.ROOM_ID, TS.OWNER_ID, TS.SEIKYU_MONTH, TS.SEIKYU_DATE, TK.KYS_ID, TS.SEIKYU_ID,TS.KEIYAKU_ID, ")
            sbSQL.Append("    TSM.SEIKYUSAKI_ID, TK.NYUKIN_KOUZA1, TK.NYUKIN_KOUZA2, TK.HOSHO_GYS_ID, TK.MONTHLY_NYUKIN_KBN,TS.KY_SEQ, NYUKIN_FLG, ")
            ' Sums over all of an invoice's non-deleted lines, giving one row per invoice.
            ' SEIKYU_GAKU here already includes tax, taken as 0 when null.
            sbSQL.Append("    SUM(TSM.NYUKIN_GAKU) AS NYUKIN_GAKU, SUM(SEIKYU_GAKU + ISNULL(TAX_GAKU, 0)) AS SEIKYU_GAKU ")
            sbSQL.Append("  FROM T_SEIKYU TS ")
            sbSQL.Append("    INNER JOIN  T_SEIKYUM TSM ON TSM.SEIKYU_ID = TS.SEIKYU_ID ")
            sbSQL.Append("    INNER JOIN  T_KEIYAKU TK ON TS.KEIYAKU_ID = TK.KEIYAKU_ID AND TS.KY_SEQ = TK.KY_SEQ ")
            sbSQL.Append("  WHERE ")
            ' Month bounds compare yyyy/MM strings. These are zero-padded with the year first, so
            ' text order matches calendar order.
            sbSQL.Append("        TS.DFG = " & 0)
            sbSQL.Append("    AND TSM.DFG = " & 0)
            If Not String.IsNullOrWhiteSpace(txtSeikyutsuki_From.Text) Then
                sbSQL.Append(" AND FORMAT(SEIKYU_MONTH,'yyyy/MM') >= @SEIKYU_MONTH_FROM ")
            End If
            If Not String.IsNullOrWhiteSpace(txtSeikyutsuki_To.Text) Then
                sbSQL.Append(" AND FORMAT(SEIKYU_MONTH,'yyyy/MM') <= @SEIKYU_MONTH_TO ")
            End If
            sbSQL.Append("  GROUP BY ")
            sbSQL.Append("    TK.BUKKEN_ID, TK.ROOM_ID, TS.OWNER_ID, TS.SEIKYU_MONTH, TS.SEIKYU_DATE, TK.KYS_ID, TS.SEIKYU_ID, TS.KEIYAKU_ID,  ")
            sbSQL.Append("    TSM.SEIKYUSAKI_ID, TK.NYUKIN_KOUZA1, TK.NYUKIN_KOUZA2, TK.HOSHO_GYS_ID, TK.MONTHLY_NYUKIN_KBN, TS.KY_SEQ, NYUKIN_FLG ")
            sbSQL.Append("  ) SUB ")
            sbSQL.Append("    LEFT JOIN M_KYS AS SKY ON SUB.SEIKYUSAKI_ID = SKY.KYS_ID ")
            sbSQL.Append("    LEFT JOIN T_BUKKEN ON SUB.BUKKEN_ID = T_BUKKEN.BUKKEN_ID ")
            sbSQL.Append("    LEFT JOIN T_ROOM   ON SUB.BUKKEN_ID = T_ROOM.BUKKEN_ID AND SUB.ROOM_ID = T_ROOM.ROOM_ID")
            sbSQL.Append("    LEFT JOIN M_KYS AS KYS ON SUB.KYS_ID = KYS.KYS_ID ")
            sbSQL.Append("    LEFT JOIN M_HOSHO_GYS ON SUB.HOSHO_GYS_ID = M_HOSHO_GYS.HOSHO_GYS_ID ")
            sbSQL.Append("    LEFT JOIN M_FURIKAE_INFO ON SKY.FURIKAE_INFO_ID = M_FURIKAE_INFO.FURIKAE_INFO_ID ")
            sbSQL.Append("    LEFT JOIN (SELECT KBN_MEI, KBN_CD FROM M_KBN WHERE KBN_KIND = " & 35 & " ) MNLS ON MNLS.KBN_CD = SUB.MONTHLY_NYUKIN_KBN ")
            ' TJ sums the T_JISHA_PAY rows with PAY_KBN 100, DFG 0 and SOUSAI_FLG 0 per contract,
            ' sequence, month and scheduled date. It is matched to the invoice by contract,
            ' sequence and billing month.
            sbSQL.Append("    LEFT JOIN (SELECT SUM(PAY_GAKU) AS PAY_GAKU, SUM(TAX_GAKU) AS TAX_GAKU, KEIYAKU_ID, KY_SEQ, PAY_MONTH, PAY_YOTEI_DATE FROM T_JISHA_PAY WHERE PAY_KBN = " & 100 & " AND DFG = " & 0 & "  AND SOUSAI_FLG = 0")
            sbSQL.Append("     GROUP BY KEIYAKU_ID, KY_SEQ, PAY_MONTH, PAY_YOTEI_DATE) TJ ON SUB.KEIYAKU_ID = TJ.KEIYAKU_ID AND SUB.KY_SEQ = TJ.KY_SEQ AND SUB.SEIKYU_MONTH = TJ.PAY_MONTH ")

            ' These bounds are added to TJ's ON clause, not to WHERE. A TJ row outside the range
            ' only fails to join, and because of the LEFT JOIN and ISNULL the invoice still
            ' appears with PAY_GAKU and TAX_GAKU counted as 0.
            If Not String.IsNullOrWhiteSpace(txtSeikyutsuki_From.Text) Then
                sbSQL.Append(" AND FORMAT(TJ.PAY_MONTH,'yyyy/MM') >= @SEIKYU_MONTH_FROM ")
            End If
            If Not String.IsNullOrWhiteSpace(txtSeikyutsuki_To.Text) Then
                sbSQL.Append(" AND FORMAT(TJ.PAY_MONTH,'yyyy/MM') <= @SEIKYU_MONTH_TO ")
            End If
            If Not String.IsNullOrWhiteSpace(txtSeikyubi_From.Text) Then
                sbSQL.Append(" AND FORMAT(TJ.PAY_YOTEI_DATE,'yyyy/MM/dd') >= @SEIKYU_DATE_FROM ")
            End If
            If Not String.IsNullOrWhiteSpace(txtSeikyubi_To.Text) Then
                sbSQL.Append(" AND FORMAT(TJ.PAY_YOTEI_DATE,'yyyy/MM/dd') <= @SEIKYU_DATE_TO ")
            End If
            sbSQL.Append(" WHERE ")
            ' 0 = 0 lets each optional filter below begin with AND, whichever of them are present.
            sbSQL.Append("   0 = 0 ")

            ' Filters on the billing party match any invoice that has at least one line with that
            ' SEIKYUSAKI_ID.
            If Not String.IsNullOrWhiteSpace(txtKysId.Text) Then
                sbSQL.Append(" AND SUB.KYS_ID = @KYS_ID ")
            End If
            If Not String.IsNullOrWhiteSpace(txtSeikyusaki.Text) Then
                sbSQL.Append(" AND SUB.SEIKYU_ID IN (SELECT SEIKYU_ID FROM T_SEIKYUM WHERE SEIKYUSAKI_ID = @SEIKYUSAKI_ID) ")
            End If
            If Not String.IsNullOrWhiteSpace(txtSeikyutsuki_From.Text) Then
                sbSQL.Append(" AND FORMAT(SUB.SEIKYU_MONTH,'yyyy/MM') >= @SEIKYU_MONTH_FROM ")
            End If
            If Not String.IsNullOrWhiteSpace(txtSeikyutsuki_To.Text) Then
                sbSQL.Append(" AND FORMAT(SUB.SEIKYU_MONTH,'yyyy/MM') <= @SEIKYU_MONTH_TO ")
            End If
            If Not String.IsNullOrWhiteSpace(txtSeikyubi_From.Text) Then
                sbSQL.Append(" AND FORMAT(SUB.SEIKYU_DATE,'yyyy/MM/dd') >= @SEIKYU_DATE_FROM ")
            End If
            If Not String.IsNullOrWhiteSpace(txtSeikyubi_To.Text) Then
                sbSQL.Append(" AND FORMAT(SUB.SEIKYU_DATE,'yyyy/MM/dd') <= @SEIKYU_DATE_TO ")
            End If
            If Not String.IsNullOrWhiteSpace(cmbNyukin_Flag.SelectedValue) Then
                sbSQL.Append(" AND SUB.NYUKIN_FLG = @NYUKIN_FLG ")
            End If
            If Not String.IsNullOrWhiteSpace(txtHOSHO_GYS_ID.Text) Then
                sbSQL.Append(" AND SUB.HOSHO_GYS_ID = @HOSHO_GYS_ID ")
            End If
            If Not String.IsNullOrWhiteSpace(txtFURIKAE_INFO_ID.Text) Then
                sbSQL.Append(" AND SKY.FURIKAE_INFO_ID = @FURIKAE_INFO_ID ")
            End If
            If Not String.IsNullOrWhiteSpace(cmbMONTHLY_NYUKIN_KBN.SelectedValue) Then
                sbSQL.Append(" AND SUB.MONTHLY_NYUKIN_KBN = @MONTHLY_NYUKIN_KBN ")
            End If
            ' Each parameter is added at most once, although a name such as @SEIKYU_MONTH_FROM can
            ' appear in three places in the SQL. One value serves every place it appears.
            sbSQL.Append(" ORDER BY SUB.BUKKEN_ID,SUB.ROOM_ID,SEIKYU_MONTH,SEIKYU_DATE")

            '   パラメータセット
            If Not String.IsNullOrWhiteSpace(txtKysId.Text) Then
                ' Each parameter is added under the same blank test that added its condition
                ' above, so the SQL and the parameter list stay in step.
                AddParamDataTable(Param, "@KYS_ID", SqlDbType.Int, txtKysId.Text)
            End If
            If Not String.IsNullOrWhiteSpace(txtSeikyusaki.Text) Then
                AddParamDataTable(Param, "@SEIKYUSAKI_ID", SqlDbType.Int, txtSeikyusaki.Text)
            End If
            If Not String.IsNullOrWhiteSpace(txtSeikyutsuki_From.Text) Then
                AddParamDataTable(Param, "@SEIKYU_MONTH_FROM", SqlDbType.VarChar, Format(txtSeikyutsuki_From.Value, "yyyy/MM"))
            End If
            If Not String.IsNullOrWhiteSpace(txtSeikyutsuki_To.Text) Then
                AddParamDataTable(Param, "@SEIKYU_MONTH_TO", SqlDbType.VarChar, Format(txtSeikyutsuki_To.Value, "yyyy/MM"))
            End If
            If Not String.IsNullOrWhiteSpace(txtSeikyubi_From.Text) Then
                AddParamDataTable(Param, "@SEIKYU_DATE_FROM", SqlDbType.VarChar, Format(txtSeikyubi_From.Value, "yyyy/MM/dd"))
            End If
            If Not String.IsNullOrWhiteSpace(txtSeikyubi_To.Text) Then
                AddParamDataTable(Param, "@SEIKYU_DATE_TO", SqlDbType.VarChar, Format(txtSeikyubi_To.Value, "yyyy/MM/dd"))
            End If
            If Not String.IsNullOrWhiteSpace(cmbNyukin_Flag.Text) Then
                AddParamDataTable(Param, "@NYUKIN_FLG", SqlDbType.Int, cmbNyukin_Flag.SelectedValue)
            End If
            If Not String.IsNullOrWhiteSpace(txtHOSHO_GYS_ID.Text) Then
                AddParamDataTable(Param, "@HOSHO_GYS_ID", SqlDbType.Int, txtHOSHO_GYS_ID.Text)
            End If
            If Not String.IsNullOrWhiteSpace(txtFURIKAE_INFO_ID.Text) Then
                AddParamDataTable(Param, "@FURIKAE_INFO_ID", SqlDbType.Int, txtFURIKAE_INFO_ID.Text)
            End If
            If Not String.IsNullOrWhiteSpace(cmbMONTHLY_NYUKIN_KBN.Text) Then
                AddParamDataTable(Param, "@MONTHLY_NYUKIN_KBN", SqlDbType.SmallInt, cmbMONTHLY_NYUKIN_KBN.SelectedValue)
            End If

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' With no filters, the overload without parameters is used and the raw SQL is logged.
            ' Otherwise the logged text is the parameterised form.
            If Param.Rows.Count = 0 Then
                dt = GetDataTable(sbSQL.ToString)
                msg = sbSQL.ToString
            Else
                dt = GetDataTable(sbSQL.ToString, Param)
                msg = mdlCommandTextWithParameters
            End If

            With log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod().Name)
                .Info(msg)
            End With

            If dt.Rows.Count > 0 Then
                dgvMinyukin.DataSource = dt

                ' DataTable.Compute sums the columns over every row, and "#,0" adds thousands
                ' separators. For example, 1234567 is shown as 1,234,567.
                lblSeikyu_Gaku_Gokei.Text = Format(dt.Compute("Sum(SEIKYU_GAKU_TOTAL)", Nothing), "#,0")
                lblNyukin_Gaku_Gokei.Text = Format(dt.Compute("Sum(NYUKIN_GAKU_TOTAL)", Nothing), "#,0")
                lblMishu_Gaku_Gokei.Text = Format(dt.Compute("Sum(MISHU)", Nothing), "#,0")
                lblRowCount.Text = Format(dt.Rows.Count, "#,0")
            Else
                ' In the no-data branch, a failed operation-log write also ends the method, before
                ' the grid is cleared or the message is shown.
                If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "表示するデータがありません。")) Then
                    Exit Sub
                End If

                ' Clears the existing grid, zeroes the totals, shows I0001 and disables the result
                ' buttons, the same state as after Load.
                CommonMdl.ClearDataGridList(dgvMinyukin.DataSource)
                lblSeikyu_Gaku_Gokei.Text = 0
                lblNyukin_Gaku_Gokei.Text = 0
                lblMishu_Gaku_Gokei.Text = 0
                lblRowCount.Text = 0

                msgCommon.DispMsg("I0001", _strDefaultFormText, "", "", "", "", "")
                btnCsv.Enabled = False
                btnIkkatsu.Enabled = False
                btnSeikyu.Enabled = False
                dgvMinyukin.Enabled = False

                Exit Sub
            End If

            'データを再表示した際にフォーカスを元の位置に戻す処理である
            'フォーカスを当てたい行を取得して、保存しておく
            '再表示した際に、保存が空ではない場合にフォーカスを特定できる
            Dim befRowNo As Integer = Integer.Parse(lblRow.Text)

            If Not befRowNo.Equals(-1) Then
                For i As Integer = 0 To dgvMinyukin.Rows.Count - 1
                    'ID一致するならカーソル移動
                    If lblRow.Text = dgvMinyukin.Rows(i).Cells(10).Value Then
                        ' Setting CurrentCell to column 0 of the matching row selects it and
                        ' scrolls it into view. Column 0 is frozen, so it is always on screen. If
                        ' no row matches, the grid keeps its default current cell.
                        dgvMinyukin.CurrentCell = dgvMinyukin(0, i)
                        Exit For
                    End If
                Next
            Else
                'フォーカスを外す
                dgvMinyukin.ClearSelection()
            End If

            ' Enabled only after rows are bound. Together with the no-data branch, this means the
            ' buttons work only on a filled grid.
            btnCsv.Enabled = True
            btnIkkatsu.Enabled = True
            btnSeikyu.Enabled = True
            dgvMinyukin.Enabled = True

            ' The row count is logged. A failed log write exits before the cursor is set back to
            ' default.
            msg = dt.Rows.Count & "件取得"
            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, msg)) Then
                Exit Sub
            End If

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            ' Any failure in building, running or binding the query shows E0028, logs the message
            ' and stack trace, and resets the cursor.
            msgCommon.DispMsg("E0028", _strDefaultFormText, "物件情報の取得", "", "", "", "")
            errorLog.Error(ex.Message)
            errorLog.Error(ex.StackTrace)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try

    End Sub

    '****************************************************************************************
    '* NAME :ChkSerchExec
    '*
    '* PARAM : 
    '* RETURN:
    '*
    '*
    '****************************************************************************************
    Private Function ChkSerchExec()
        ' Returns True unless a From/To pair is both filled and reversed. Both sides are compared
        ' as formatted strings, so a From in May and a To in March of the same year gives
        ' "yyyy/05" > "yyyy/03" and is rejected. A range with only one end filled always passes.
        Dim objControl As New CommonControl
        Dim comMsg As New CommonMsg

        '*******************
        'コントロールエラー
        '*******************
        If Not String.IsNullOrWhiteSpace(txtSeikyutsuki_From.Text) And Not String.IsNullOrWhiteSpace(txtSeikyutsuki_To.Text) Then
            ' Only the month pair is checked here. The day pair below is checked the same way
            ' using yyyy/MM/dd.
            If Format(txtSeikyutsuki_From.Value, "yyyy/MM") > Format(txtSeikyutsuki_To.Value, "yyyy/MM") Then
                comMsg.DispMsg("E0101", _strDefaultFormText, "検索月", "", "", "", "")
                txtSeikyutsuki_From.Focus()
                Return False
            End If
        End If

        If Not String.IsNullOrWhiteSpace(txtSeikyubi_From.Text) And Not String.IsNullOrWhiteSpace(txtSeikyubi_To.Text) Then
            If Format(txtSeikyubi_From.Value, "yyyy/MM/dd") > Format(txtSeikyubi_To.Value, "yyyy/MM/dd") Then
                comMsg.DispMsg("E0101", _strDefaultFormText, "検索日", "", "", "", "")
                txtSeikyubi_From.Focus()
                Return False
            End If
        End If

        Return True

    End Function

    Private Sub btnHOSHO_GYS_ID_Click(sender As Object, e As EventArgs) Handles btnHOSHO_GYS_ID.Click

        ' Opens the guarantor lookup modeless with this form as owner and disables this form while
        ' it is open.
        Dim frm As New frmHoshokaish_kensaku(Me, -1) With {.Owner = Me}

        Call frm.Show()

        Me.Enabled = False

    End Sub

    Private Sub btnFURIKAE_INFO_ID_Click(sender As Object, e As EventArgs) Handles btnFURIKAE_INFO_ID.Click
        ' Same pattern as the guarantor lookup, for the transfer-info lookup.
        Dim frm As New frmTransfer_kensaku(Me) With {.Owner = Me}

        Call frm.Show()

        Me.Enabled = False


    End Sub

    Private Sub txtHOSHO_GYS_ID_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtHOSHO_GYS_ID.Validating

        ' A blank ID clears the name label and allows focus to leave.
        If Not String.IsNullOrWhiteSpace(txtHOSHO_GYS_ID.Text) Then
            Dim comMsg As New CommonMsg
            Dim Serch() As String = {"HOSHO_GYS_ID", txtHOSHO_GYS_ID.Text}
            ' Serch is a column-name and value pair passed to the shared lookup, which returns
            ' HOSHO_GYS_MEI from M_HOSHO_GYS. A blank result means the ID was not found, so the
            ' label is cleared, E0100 is shown and focus stays in the box.
            Dim HoshoMst As String = GetTableData("M_HOSHO_GYS", "HOSHO_GYS_MEI", 1, Serch)
            If String.IsNullOrWhiteSpace(HoshoMst) Then
                lblHOSHO_GYS_MEI.Text = String.Empty
                comMsg.DispMsg("E0100", _strDefaultFormText, txtHOSHO_GYS_ID.Text, "保証会社マスタ", "", "", "")
                e.Cancel = True
                txtHOSHO_GYS_ID.SelectAll()
            Else
                lblHOSHO_GYS_MEI.Text = HoshoMst
            End If
        Else
            lblHOSHO_GYS_MEI.Text = String.Empty
        End If

    End Sub

    Private Sub txtFURIKAE_INFO_ID_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtFURIKAE_INFO_ID.Validating

        If Not String.IsNullOrWhiteSpace(txtFURIKAE_INFO_ID.Text) Then

            Dim errorLog As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod().Name)
            Dim sbSQL As New System.Text.StringBuilder

            ' Only non-deleted rows (DFG 0) count as found.
            sbSQL.Append("SELECT FURIKAE_INFO_ID, FURIKAE_INFO_MEI ")
            sbSQL.Append(" FROM M_FURIKAE_INFO")
            sbSQL.Append(" WHERE FURIKAE_INFO_ID = @FURIKAE_INFO_ID ")
            sbSQL.Append(" AND DFG = " & 0)

            Dim dtKeisanKoumoku As DataTable
            Dim dt As DataTable

            dtKeisanKoumoku = CreateParamDataTable()
            'パラメータのセット
            AddParamDataTable(dtKeisanKoumoku, "@FURIKAE_INFO_ID", SqlDbType.Int, txtFURIKAE_INFO_ID.Text)
            ' The typed text is sent as an Int parameter, and the query text with its parameters
            ' is logged at Info level.
            dt = GetDataTable(sbSQL.ToString, dtKeisanKoumoku)

            errorLog.Info(CommonMdl.mdlCommandTextWithParameters)

            ' With no row found, the label is cleared, E0100 is shown and e.Cancel keeps focus in
            ' the box. Otherwise the first row's name is shown.
            If dt.Rows.Count = 0 Then
                'マスタに存在しない場合、エラーメッセージを表示する
                comMsg.DispMsg("E0100", _strDefaultFormText, txtFURIKAE_INFO_ID.Text, "口座振替情報マスタ", "", "", "")
                'フォーカスを戻す
                lblFURIKAE_INFO_MEI.Text = ""
                e.Cancel = True
                txtFURIKAE_INFO_ID.SelectAll()
            Else
                'ラベルに表示
                lblFURIKAE_INFO_MEI.Text = CStr(dt.Rows(0)("FURIKAE_INFO_MEI"))
            End If
        Else
            lblFURIKAE_INFO_MEI.Text = ""
        End If

    End Sub
#End Region

End Class
