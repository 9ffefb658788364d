' Edits the single M_OWNER_TRANSFER row for one owner and sequence pair, as a child window of
' frmYanushi that receives its keys and labels in a string array. On load it binds the combo
' boxes, applies the operation permission, clears every input and fills it from the stored row.
' When no row exists it selects the shared option and locks the individual panel. Radio buttons
' switch between shared and individual use and between automatic and fixed calculation, and every
' tracked change sets a dirty flag that saving requires. Saving validates, writes operation logs,
' then in one transaction deletes the row and inserts a new one only when individual use is
' chosen.
Imports System.ComponentModel
Imports System.Text
Imports log4net
Imports REMS.Common
Imports REMS.Common.SetComboBox

Public Class frmYanushiFurikomi

    ''' <summary>
    ''' Captured in the constructor from the designer caption, so messages and operation logs use
    ''' that caption even if Text is changed later.
    ''' </summary>
    Private _strDefaultFormText As String
    ''' <summary>
    ''' Parent window; it is re-enabled both when the close button is used and when this form is
    ''' disposed.
    ''' </summary>
    Private _frmYanushi As frmYanushi
    ''' <summary>
    ''' Replaced by the constructor argument. Index 0 is used as SEQ_NO and shown in lblSEQ_NO,
    ''' indexes 1 to 3 are joined with spaces into lblOWNER_KOUZA, and index 4 is used as OWNER_ID,
    ''' so callers must pass at least five elements.
    ''' </summary>
    Private arrBank As String() = New String(4) {} ' 銀行配列
    ''' <summary>
    ''' Set by ControlsChanged and cleared after each load in SetUpd and after a commit;
    ''' SaveDataCheck refuses to save while it is False.
    ''' </summary>
    Private _flgDirty As Boolean = False
    ''' <summary>
    ''' Stays False until the end of Load, so the tax combo SelectedIndexChanged handlers ignore the
    ''' events raised while the combos are bound and first filled.
    ''' </summary>
    Private _flgFirstDisp As Boolean = False

    Public Sub New(ByVal frmOya As frmYanushi, ByVal bankInfo As String())

        MyBase.New()
        InitializeComponent()
        _frmYanushi = frmOya

        arrBank = bankInfo

        ' Read right after InitializeComponent, before anything can alter the caption.
        _strDefaultFormText = Me.Text

    End Sub

    Private Sub frmYanushiFurikomi_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' KeyPreview lets this form's KeyDown see keys before the focused control does, which is
        ' what makes Enter act as Tab.
        Me.KeyPreview = True
        AddHandler Me.KeyDown, AddressOf FrmYanushiFurikomi_KeyDown
        ' コントロールのイベントセット
        SetCtrlEvent()
        Dim cm As New CommonMsg                                       'メッセージ共通クラス

        'ログ出力開始
        CreateCustomLog(_strDefaultFormText)

        '操作権限による制御
        SosaKengen()

        ' Handlers are attached before this point, so binding and filling the combos marks the
        ' form dirty; SetUpd clears the flag after loading. The combos must be bound before
        ' SetUpd, because Init sets SelectedIndex to 0 on every cmb control, which throws on an
        ' empty list.
        Call SetCmbKoza(cmbKOUZA_SEQ_NO, True)

        Call SetCmbKbn(cmbTESURYO_PAY_KBN, True, 28, 0)
        Call SetCmbKbn(cmbTAX_KBN, False, 22, 0)
        Call SetCmbTax(cmbTAX_RATE, True)
        SetUpd()
        ' Set last, so from here on changing the tax combos re-enables the rate and recomputes
        ' totals.
        _flgFirstDisp = True
    End Sub

    Private Sub FrmYanushiFurikomi_KeyDown(sender As Object, e As KeyEventArgs)

        ' The active control's ToString text is used to recognise grids, so Enter keeps its normal
        ' meaning inside any control whose text contains "DataGridView" or "dgv".
        Dim ctl As Control = ActiveControl
        Dim ctlType As String = ""

        If Not ctl Is Nothing Then
            ctlType = ctl.ToString()
        End If


        ' Enter moves focus forward and Shift+Enter moves it backward through ProcessTabKey;
        ' marking the key handled stops the focused control from also receiving Enter.
        If Not (ctlType.Contains("DataGridView") Or ctlType.Contains("dgv")) AndAlso
            e.KeyCode = Keys.Enter Then
            ' Shiftキーが押されているかどうか検査
            ProcessTabKey(Not e.Shift)
            ' すでに処理をしたので押されたキーを受け取られないようにする
            ' (キーが押されていないような状態にする)
            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' Controlイベントのセット
    ''' </summary>
    Private Sub SetCtrlEvent()
        ' Only the direct children of these four containers are visited; controls nested one level
        ' deeper inside them get no change tracking.
        SetEvent(pnlKOBETSU.Controls)
        SetEvent(pnlCALC.Controls)
        SetEvent(grpUSE_TYPE.Controls)
        SetEvent(grpCALC_KBN.Controls)
    End Sub

    ''' <summary>
    ''' Controlイベントのセット
    ''' </summary>
    ''' <param name="Controls"></param>
    Private Sub SetEvent(ByVal Controls As Object)
        ' The parameter is typed Object and iterated late-bound as a collection of Control.
        For Each ctlControl As Control In Controls
            If TypeOf ctlControl Is TextBox Then
                'テキストボックスの場合
                If CType(ctlControl, TextBox).ImeMode = ImeMode.Disable Then
                    ' Only text boxes with IME disabled are treated as numeric fields; other text
                    ' boxes get neither the key filter nor dirty tracking.
                    AddHandler CType(ctlControl, TextBox).KeyPress, AddressOf NumericText_KeyPress
                    AddHandler CType(ctlControl, TextBox).TextChanged, AddressOf ControlsChanged
                End If
            End If
            If TypeOf ctlControl Is ComboBox Then
                ' Combos report through SelectedValueChanged and radios through CheckedChanged,
                ' and programmatic changes count as edits just like user input.
                AddHandler CType(ctlControl, ComboBox).SelectedValueChanged, AddressOf ControlsChanged
            End If
            If TypeOf ctlControl Is RadioButton Then
                AddHandler CType(ctlControl, RadioButton).CheckedChanged, AddressOf ControlsChanged
            End If

        Next ctlControl
    End Sub
    ''' <summary>
    ''' テキストボックスに数値のみ入力を許可する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub NumericText_KeyPress(ByVal sender As System.Object,
                   ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Key filtering is delegated to the shared Common helper, with a new instance created on
        ' every key press.
        Dim clsComFnc As New Common

        clsComFnc.NumericText_KeyPress(sender, e)

    End Sub
    ''' <summary>
    ''' Controlの内容が変更された場合
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ControlsChanged(ByVal sender As System.Object,
                    ByVal e As System.EventArgs)

        ' Any tracked change marks the form as edited; nothing here compares against the stored
        ' values.
        _flgDirty = True

    End Sub

    ''' <summary>
    ''' 操作権限
    ''' </summary>
    Private Sub SosaKengen()
        ' Without the "YANUSHI_02" permission for the logged-in user, every control anywhere on
        ' the form whose name contains "btn" is disabled, including the execute button. The end
        ' button is then re-enabled unconditionally so the form can still be closed.
        Dim cm As New Common

        '操作権限チェック
        If cm.isSosakengen(sLoginInfo.LoginUserID, "YANUSHI_02") = False Then
            '修正系のボタンコントロール
            For Each ctlControl As Control In cm.GetAllControls(Me)
                If ctlControl.Name.Contains("btn") Then
                    ctlControl.Enabled = False
                End If
            Next

        End If
        '終了だけは常に使用可能
        btnEnd.Enabled = True
    End Sub

    ''' <summary>
    ''' 登録銀行番号コンボボックスの設定
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function SetCmbKoza(ByVal objCmb As Object, ByVal blnBlank As Boolean) As Boolean

        ' The function's return variable starts as False and is what the final Return passes back.
        SetCmbKoza = False

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim sql As New StringBuilder
        Dim dt As DataTable
        Dim adr As DataRow
        Dim dtList As New DataTable
        Dim mapParam As DataTable

        ' The id column is typed Object so the blank row's "" and the numeric KOUZA_SEQ_NO values
        ' can share it.
        dtList.Columns.Add("id", GetType(Object))
        dtList.Columns.Add("Name", GetType(String))

        ' The blank row goes first, at index 0, which is the entry Init and the shared-option
        ' reset select.
        If blnBlank = True Then
            dtList.Rows.Add("", "") '空白行追加
        End If

        Try
            ' The display text is the sequence number, a full-width colon, the bank name, a space
            ' and the branch name. The LEFT JOIN keeps accounts that have no M_BANK match, and
            ' CONCAT turns their missing names into empty text.
            sql.Append("SELECT a.KOUZA_SEQ_NO ")
            sql.Append(", CONCAT(CONCAT(a.KOUZA_SEQ_NO, CONCAT( '：', b.BANK_MEI)), CONCAT(' ', b.BRANCH_MEI)) AS KOUZA_NAME ")
            sql.Append("FROM M_COMPANY_KOUZA a ")
            sql.Append("LEFT JOIN M_BANK b ON a.BANK_CD = b.BANK_CD AND a.BRANCH_CD = b.BRANCH_CD ")
            ' Only accounts of the current company (sCompanyInfo.Companyid) are listed, ordered by
            ' sequence number.
            sql.Append("WHERE a.COMPANY_ID = @COMPANY_ID ")
            sql.Append("ORDER BY a.KOUZA_SEQ_NO")

            mapParam = CreateParamDataTable()
            AddParamDataTable(mapParam, "@COMPANY_ID", SqlDbType.Int, sCompanyInfo.Companyid)

            dt = GetDataTable(sql.ToString, mapParam)

            ' The SQL text with its parameters is logged only when csLog4NetLvl is "DEBUG".
            If csLog4NetLvl.Equals("DEBUG") Then
                log.Info(mdlCommandTextWithParameters)
            End If

            For Each adr In dt.Rows
                dtList.Rows.Add(adr.Item("KOUZA_SEQ_NO"), adr.Item("KOUZA_NAME").ToString())
            Next

        Catch ex As Exception
            ' A failure is only logged; the combo is still bound below with whatever rows were
            ' added, which is at least the blank row when one was requested.
            log.Error(ex.StackTrace)

        Finally
            dt = Nothing
            adr = Nothing
        End Try
        ' The combo is late-bound through Object, so any control with these properties is
        ' accepted.
        With objCmb
            .DataSource = dtList
            .ValueMember = "id"
            .DisplayMember = "Name"
        End With

        Return SetCmbKoza
    End Function
    ''' <summary>
    ''' 家主書込情報設定
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetUpd() As Boolean
        ' Used both at load and after a successful save, to redisplay what the database now holds.
        Try
            '初期処理
            Init()

            'マスタからデータ取得
            If GetYanushi_Furikomi() = True Then          '継承

                ' Loading values through the tracked controls sets the dirty flag, so it is reset
                ' here so the freshly loaded screen counts as unedited.
                _flgDirty = False

            Else
                ' On a read failure this returns before the bank labels are refilled, leaving them
                ' as Init cleared them.
                Return False
            End If

            ' Enables or locks the tax rate according to the tax class just loaded.
            ctlEnabledTaxRate()
            ' These labels are refilled from the constructor array because Init cleared every lbl
            ' control.
            lblSEQ_NO.Text = arrBank(0)
            lblOWNER_KOUZA.Text = arrBank(1) & " " & arrBank(2) & " " & arrBank(3)
            grpUSE_TYPE.Focus()

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)

            Return False
        End Try
    End Function

    ''' <summary>
    ''' 初期処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Sub Init()
        ' Name substrings decide the reset: txt and lbl controls are cleared, cmb controls go to
        ' index 0, and the two groups get their default radios. Because the tests are ElseIf, a
        ' name that matches several substrings is handled only by the first. For cmbTAX_KBN, which
        ' is bound without a blank row, index 0 is its first real entry.
        Dim cm As New Common

        For Each ctlControl As Control In cm.GetAllControls(Me)

            If ctlControl.Name.Contains("txt") Then
                ctlControl.Text = Nothing
            ElseIf ctlControl.Name.Contains("lbl") Then
                ctlControl.Text = Nothing
            ElseIf ctlControl.Name.Contains("cmb") Then
                CType(ctlControl, ComboBox).SelectedIndex = 0
                ctlControl.Controls.Clear()
            ElseIf ctlControl.Name.Contains("grpUSE_TYPE") Then
                ' Defaults are individual use and fixed calculation; GetYanushi_Furikomi overrides
                ' them when a row exists.
                optKOBETSU.Checked = True
            ElseIf ctlControl.Name.Contains("grpCALC_KBN") Then
                optKOTEI.Checked = True
            End If
        Next

    End Sub

    ''' <summary>
    ''' 家主書込情報マスタからデータを取得する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetYanushi_Furikomi() As Boolean
        Dim cm As New CommonMsg
        Dim fm As New CommonFormat
        '共通クラスインスタンス化
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            Dim sql As New StringBuilder
            'SQL文コマンド
            Dim mapParam As DataTable = New DataTable

            Dim dt As DataTable = New DataTable
            ' Rows are matched on DFG 0, OWNER_ID from arrBank(4) and SEQ_NO from arrBank(0) as
            ' SmallInt.
            sql.Append("SELECT * ")
            sql.Append("FROM M_OWNER_TRANSFER ")
            sql.Append("WHERE DFG = " & 0)
            sql.Append("AND OWNER_ID = @OWNER_ID ")
            sql.Append("AND SEQ_NO = @SEQ_NO")

            mapParam = CreateParamDataTable()
            AddParamDataTable(mapParam, "@OWNER_ID", SqlDbType.Int, arrBank(4))
            AddParamDataTable(mapParam, "@SEQ_NO", SqlDbType.SmallInt, arrBank(0))

            dt = GetDataTable(sql.ToString, mapParam)
            log.Info(mdlCommandTextWithParameters)

            ' With no row, shared use is selected and the individual panel is locked; this still
            ' counts as a successful read.
            If dt.Rows.Count = 0 Then
                optKYOTSU.Checked = True
                pnlKOBETSU.Enabled = False
            Else
                ' A blank stored KOUZA_SEQ_NO maps to "" so the blank row is selected.
                cmbKOUZA_SEQ_NO.SelectedValue = IIf(String.IsNullOrWhiteSpace(dt.Rows(0)("KOUZA_SEQ_NO").ToString),
                                         "", dt.Rows(0)("KOUZA_SEQ_NO"))

                cmbTESURYO_PAY_KBN.SelectedValue = dt.Rows(0)("TESURYO_PAY_KBN")

                ' CALC_KBN 1 selects automatic and every other number selects fixed. A null or
                ' blank value makes Integer.Parse throw, which ends in the E0028 message below.
                If Integer.Parse(dt.Rows(0)("CALC_KBN").ToString()).Equals(1) Then
                    optJIDO.Checked = True
                Else
                    optKOTEI.Checked = True
                End If

                ' Each amount is reformatted after loading, and the standard value is mirrored
                ' into both labels, as the Validating handler does.
                txtSTANDARD_VALUE.Text = dt.Rows(0)("STANDARD_VALUE").ToString()
                FormatText(txtSTANDARD_VALUE)
                lblKOTEI_UNDER.Text = txtSTANDARD_VALUE.Text
                lblKOTEI_ABOVE.Text = txtSTANDARD_VALUE.Text
                txtFEE_UNDER.Text = dt.Rows(0)("FEE_UNDER").ToString()
                FormatText(txtFEE_UNDER)
                txtFEE_ABOVE.Text = dt.Rows(0)("FEE_ABOVE").ToString()
                FormatText(txtFEE_ABOVE)
                ' A blank tax class or rate maps to "" so the combo shows its blank entry where
                ' one exists.
                cmbTAX_KBN.SelectedValue = IIf(String.IsNullOrWhiteSpace(dt.Rows(0)("TAX_KBN").ToString()),
                                       "", dt.Rows(0)("TAX_KBN"))
                cmbTAX_RATE.SelectedValue = IIf(String.IsNullOrWhiteSpace(dt.Rows(0)("TAX_RATE").ToString()),
                                         "", dt.Rows(0)("TAX_RATE"))

                ' Totals are computed explicitly because during the first load _flgFirstDisp is
                ' still False and the tax combo handlers skip the recalculation.
                TaxGakuChanged()
            End If
            Return True

        Catch ex As Exception
            ' Any exception while reading shows E0028 naming the table and returns False, which
            ' makes SetUpd return False as well.
            cm.DispMsg("E0028", _strDefaultFormText, "家主振込情報マスタの取得")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 実行
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BtnExc_Click(sender As Object, e As EventArgs) Handles btnExc.Click

        '共通クラスのインスタンス化
        Dim cm As New CommonMsg
        ' UpdateSQL returns 0 on success and 9 on any failure.
        Dim result As Integer
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        CreateCustomLog(_strDefaultFormText)
        Try
            '確認メッセージ
            If cm.DispMsg("Q0003", _strDefaultFormText) = 7 Then
                Return
            End If

            ' Validation runs before the start log, so a rejected input leaves no operation log
            ' entry.
            If SaveDataCheck() = False Then
                Return

            End If

            'ログ登録
            If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, btnExc.Text & "処理開始")) = False Then
                ' If the start log cannot be written, the save is abandoned before the database is
                ' touched.
                cm.DispMsg("E0001", Me.Text, "操作ログ")
                Return
            End If

            result = UpdateSQL()

            Select Case result
                ' On success a message is shown and SetUpd reloads the screen from the database,
                ' which also resets the dirty flag.
                Case 0
                    cm.DispMsg("I0002", Me.Text, Me.Text)
                    SetUpd()

                ' On failure an error and an abnormal-end log are written; the normal end log
                ' below is still written afterwards.
                Case 9

                    cm.DispMsg("E0028", _strDefaultFormText, _strDefaultFormText)

                    'ログ登録
                    If FuncOperationLog(CreateOperationLog(2, _strDefaultFormText, "異常終了：" & btnExc.Text & "処理")) = False Then
                        cm.DispMsg("E0001", _strDefaultFormText, "操作ログ")
                        Return
                    End If

            End Select

            'ログ登録
            If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, btnExc.Text & "処理終了")) = False Then
                cm.DispMsg("E0001", _strDefaultFormText, "操作ログ")
                Return
            End If
            ' The form closes only after a successful save; after a failure it stays open with the
            ' user's input intact.
            If result = 0 Then
                BtnEnd_Click(sender, e)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' 入力チェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SaveDataCheck() As Boolean
        ' Checks run in order: edited at all, both radio groups chosen, then the individual-only
        ' fields. The first failure shows a message, focuses the offending control and returns
        ' False.
        Dim cm As New CommonMsg
        Try
            'コントロールが編集されていない
            If _flgDirty = False Then
                cm.DispMsg("W0101", _strDefaultFormText)
                Return False
            End If

            If optKYOTSU.Checked = False And optKOBETSU.Checked = False Then
                cm.DispMsg("E0002", Me.Text, "使用区分")
                grpUSE_TYPE.Focus()
                Return False
            End If

            If optJIDO.Checked = False And optKOTEI.Checked = False Then
                cm.DispMsg("E0002", Me.Text, "計算方法")
                grpCALC_KBN.Focus()
                Return False
            End If

            ' Account and fee-payer are required only for individual use; shared use skips every
            ' remaining check.
            If optKOBETSU.Checked = True Then
                ' The blank row's "" value fails this check, so a real account must be chosen.
                If String.IsNullOrWhiteSpace(cmbKOUZA_SEQ_NO.SelectedValue.ToString) Then
                    cm.DispMsg("E0002", _strDefaultFormText, "登録銀行番号")
                    cmbKOUZA_SEQ_NO.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(cmbTESURYO_PAY_KBN.SelectedValue.ToString) Then
                    cm.DispMsg("E0002", _strDefaultFormText, "手数料負担")
                    cmbTESURYO_PAY_KBN.Focus()
                    Return False
                End If

                ''計算方法が固定のチェック
                If optKOTEI.Checked = True Then
                    ' The three amounts are required only for fixed calculation.
                    If String.IsNullOrWhiteSpace(txtSTANDARD_VALUE.Text) Then
                        cm.DispMsg("E0002", Me.Text, "固定額基準値")
                        txtSTANDARD_VALUE.Focus()
                        Return False
                    End If

                    If String.IsNullOrWhiteSpace(txtFEE_UNDER.Text) Then
                        cm.DispMsg("E0002", Me.Text, "手数料(未満)")
                        txtFEE_UNDER.Focus()
                        Return False
                    End If

                    If String.IsNullOrWhiteSpace(txtFEE_ABOVE.Text) Then
                        cm.DispMsg("E0002", Me.Text, "手数料(以上)")
                        txtFEE_ABOVE.Focus()
                        Return False
                    End If

                    ' A tax rate is required only when the tax class value is "2".
                    If cmbTAX_KBN.SelectedValue.ToString.Equals("2") AndAlso
                        String.IsNullOrWhiteSpace(cmbTAX_RATE.SelectedValue) Then
                        cm.DispMsg("E0002", Me.Text, "税率")
                        cmbTAX_RATE.Focus()
                        Return False
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            ' If any SelectedValue is Nothing, its ToString call throws and lands here, which
            ' shows E0028 and blocks the save.
            cm.DispMsg("E0028", Me.Text, "入力データチェック")
            Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' データ更新処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function UpdateSQL() As Integer

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim strTimeout As String
        Try
            Dim clsComFnc As New Common
            ' One timestamp is taken for the whole save and used for both CREATEDATE and
            ' UPDATETIME.
            Dim _CreateDate As DateTime = clsComFnc.GetDateTime          '更新時間取得

            '接続文字列にパスワードを含める必要がある場合
            If Not ConnectionSet(Nothing) Then
                ' When the connection cannot be set up, this returns 9 without starting a
                ' transaction; the Finally block still closes the connection.
                Return 9
            End If

            strTimeout = GetDBCommandTimeOutSet()

            Using command As New SqlClient.SqlCommand

                'トランザクション開始
                Dim tran As SqlClient.SqlTransaction = Con.BeginTransaction()

                'トランザクション内のSQLを実行する設定
                command.Connection = Con
                ' Binding the shared connection and transaction to one command makes the delete
                ' and the insert commit or roll back together.
                command.Transaction = tran

                '振込情報の更新
                If UpdYanushiFurikomi(command, _CreateDate, strTimeout) Then


                    'コミット
                    tran.Commit()

                    ' After a commit the screen matches the database, so it no longer counts as
                    ' edited.
                    _flgDirty = False
                    Return 0
                Else
                    'ロールバック
                    tran.Rollback()

                    Return 9
                End If
            End Using

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return 9
        Finally
            ' Runs on every return path, including the early failure return and any exception.
            Call ConnectionClose()
        End Try
    End Function

    ''' <summary>
    ''' 家主振込情報更新処理
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="createDate"></param>
    ''' <param name="strTimeout"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function UpdYanushiFurikomi(ByVal command As SqlClient.SqlCommand,
                                        ByVal createDate As DateTime,
                                        ByVal strTimeout As String) As Boolean

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cm As New CommonMsg
        Try
            ' When individual use is chosen, the insert's result replaces the delete's, so the
            ' returned value reflects the insert. Otherwise it reflects the delete alone, which
            ' leaves no row for the pair.
            Dim sucess As Boolean = False

            ' The delete always runs first, so each save rewrites the row instead of adding a
            ' second one for the same pair.
            sucess = delYanushi_Furikomi(command, createDate, strTimeout)

            If optKOBETSU.Checked = True Then
                sucess = SetYanushi_Furikomi(command, createDate, strTimeout)
            End If
            If sucess Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            cm.DispMsg("E0028", _strDefaultFormText, "家主振込情報マスタの更新")
            log.Error(ex.StackTrace)
            Return False

        End Try

    End Function
    ''' <summary>
    ''' Removes every row for the owner and sequence pair, whatever its DFG value. There is no Try,
    ''' so an exception propagates to UpdYanushiFurikomi's Catch.
    ''' </summary>
    Private Function delYanushi_Furikomi(ByVal command As SqlClient.SqlCommand,
                                        ByVal _CreateDate As DateTime,
                                        ByVal _strTimeout As String) As Boolean
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim sql As New StringBuilder
        sql.Append("DELETE FROM M_OWNER_TRANSFER ")
        sql.Append("WHERE OWNER_ID = @OWNER_ID ")
        sql.Append("AND SEQ_NO = @SEQ_NO ")

        Dim mapParam As DataTable = CreateParamDataTable()
        AddParamDataTable(mapParam, "@OWNER_ID", SqlDbType.Int, arrBank(4))
        AddParamDataTable(mapParam, "@SEQ_NO", SqlDbType.SmallInt, arrBank(0))

        ' The executed SQL is logged on both success and failure.
        If ExecSqlCommand(command, sql.ToString, mapParam, _strTimeout) = False Then
            log.Info(mdlCommandTextWithParameters)
            Return False
        End If
        log.Info(mdlCommandTextWithParameters)
        Return True
    End Function

    ''' <summary>
    ''' 家主振込情報マスタに登録する
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="createDate"></param>
    ''' <param name="strTimeout"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetYanushi_Furikomi(ByVal command As SqlClient.SqlCommand,
                                         ByVal createDate As DateTime,
                                         ByVal strTimeout As String) As Boolean

        '共通クラスインスタンス化
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cm As New CommonMsg

        Try

            Dim sql As New StringBuilder
            ' Inserts the full row from the screen using the same key taken from arrBank.
            sql.Append("INSERT INTO M_OWNER_TRANSFER ")
            sql.Append("(OWNER_ID")
            sql.Append(",SEQ_NO")
            sql.Append(",USE_TYPE")
            sql.Append(",KOUZA_SEQ_NO")
            sql.Append(",TESURYO_PAY_KBN")
            sql.Append(",CALC_KBN")
            sql.Append(",STANDARD_VALUE")
            sql.Append(",FEE_UNDER")
            sql.Append(",FEE_ABOVE")
            sql.Append(",TAX_KBN")
            sql.Append(",TAX_RATE")
            sql.Append(",DFG")
            sql.Append(",CREATEID")
            sql.Append(",CREATEDATE")
            sql.Append(",UPDATEID")
            sql.Append(",UPDATETIME")
            sql.Append(" ) VALUES ")
            sql.Append("(@OWNER_ID")
            sql.Append(",@SEQ_NO")
            sql.Append(",@USE_TYPE")
            sql.Append(",@KOUZA_SEQ_NO")
            sql.Append(",@TESURYO_PAY_KBN")
            sql.Append(",@CALC_KBN")
            sql.Append(",@STANDARD_VALUE")
            sql.Append(",@FEE_UNDER")
            sql.Append(",@FEE_ABOVE")
            sql.Append(",@TAX_KBN")
            sql.Append(",@TAX_RATE")
            sql.Append(",@DFG")
            sql.Append(",@CREATEID")
            sql.Append(",@CREATEDATE")
            sql.Append(",@UPDATEID")
            sql.Append(",@UPDATETIME")
            sql.Append(" ) ")

            Dim mapParam As DataTable = CreateParamDataTable()
            AddParamDataTable(mapParam, "@OWNER_ID", SqlDbType.Int, arrBank(4))
            AddParamDataTable(mapParam, "@SEQ_NO", SqlDbType.SmallInt, arrBank(0))
            ' USE_TYPE is 1 for shared and 2 for individual. CALC_KBN is 1 for automatic and 2 for
            ' fixed, matching how GetYanushi_Furikomi maps 1 to optJIDO.
            AddParamDataTable(mapParam, "@USE_TYPE", SqlDbType.SmallInt, IIf(optKYOTSU.Checked, 1, 2))
            ' A combo with no selected value sends "" instead of Nothing.
            AddParamDataTable(mapParam, "@KOUZA_SEQ_NO", SqlDbType.SmallInt, IIf(IsNothing(cmbKOUZA_SEQ_NO.SelectedValue), "", cmbKOUZA_SEQ_NO.SelectedValue))
            AddParamDataTable(mapParam, "@TESURYO_PAY_KBN", SqlDbType.SmallInt, IIf(IsNothing(cmbTESURYO_PAY_KBN.SelectedValue), "", cmbTESURYO_PAY_KBN.SelectedValue))
            AddParamDataTable(mapParam, "@CALC_KBN", SqlDbType.SmallInt, IIf(optJIDO.Checked, 1, 2))
            ' The amounts are passed as the text in the boxes, including any thousands separators
            ' FormatText inserted.
            AddParamDataTable(mapParam, "@STANDARD_VALUE", SqlDbType.Decimal, txtSTANDARD_VALUE.Text)
            AddParamDataTable(mapParam, "@FEE_UNDER", SqlDbType.Decimal, txtFEE_UNDER.Text)
            AddParamDataTable(mapParam, "@FEE_ABOVE", SqlDbType.Decimal, txtFEE_ABOVE.Text)
            AddParamDataTable(mapParam, "@TAX_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(cmbTAX_KBN.SelectedValue.ToString), "", cmbTAX_KBN.SelectedValue))

            ' TAX_RATE is "" unless the tax class value is "2". Even then a rate is sent only when
            ' the tax class combo's SelectedIndex is also 2 and a rate is selected.
            If cmbTAX_KBN.SelectedValue.ToString.Equals("2") = False Then
                AddParamDataTable(mapParam, "@TAX_RATE", SqlDbType.SmallInt, "")
            Else
                AddParamDataTable(mapParam, "@TAX_RATE", SqlDbType.SmallInt,
                                  IIf((cmbTAX_KBN.SelectedIndex <> 2) Or IsNothing(cmbTAX_RATE.SelectedValue), "", cmbTAX_RATE.SelectedValue))
            End If
            ' DFG 0 is the value GetYanushi_Furikomi filters on, so the new row is found on
            ' reload.
            AddParamDataTable(mapParam, "@DFG", SqlDbType.SmallInt, 0)
            ' Creator and updater get the same user and time because the row is deleted and
            ' recreated on every save.
            AddParamDataTable(mapParam, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(mapParam, "@CREATEDATE", SqlDbType.DateTime2, createDate)
            AddParamDataTable(mapParam, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(mapParam, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            If ExecSqlCommand(command, sql.ToString, mapParam, strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)
            Return True
        Catch ex As Exception
            cm.DispMsg("E0028", Me.Text, "家主振込情報マスタの登録")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Choosing shared use clears the individual panel's direct children: labels are emptied,
    ''' combos go to index 0, and a grpCALC_KBN child would reset calculation to fixed. The
    ''' calculation panel's texts and labels are cleared too, then the panel is locked. These resets
    ''' fire the change handlers, so the form becomes dirty.
    ''' </summary>
    Private Sub optKYOTSU_CheckedChanged(sender As Object, e As EventArgs) Handles optKYOTSU.CheckedChanged
        If optKYOTSU.Checked Then
            Dim cm As New Common
            For Each ctlControl As Control In pnlKOBETSU.Controls
                If ctlControl.Name.Contains("lbl") Then
                    ctlControl.Text = Nothing
                ElseIf ctlControl.Name.Contains("cmb") Then
                    CType(ctlControl, ComboBox).SelectedIndex = 0
                    ctlControl.Controls.Clear()
                ElseIf ctlControl.Name.Contains("grpCALC_KBN") Then
                    optKOTEI.Checked = True
                End If
            Next
            For Each ctlControl As Control In pnlCALC.Controls
                If ctlControl.Name.Contains("txt") Then
                    ctlControl.Text = Nothing
                ElseIf ctlControl.Name.Contains("lbl") Then
                    ctlControl.Text = Nothing
                End If
            Next
            pnlKOBETSU.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Only unlocks the panel; values cleared when shared use was chosen are not restored.
    ''' </summary>
    Private Sub optKOBETSU_CheckedChanged(sender As Object, e As EventArgs) Handles optKOBETSU.CheckedChanged
        If optKOBETSU.Checked Then
            pnlKOBETSU.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Automatic calculation needs no amounts, so the calculation panel's texts and labels are
    ''' cleared and the panel is locked; choosing fixed unlocks it again.
    ''' </summary>
    Private Sub optJIDO_CheckedChanged(sender As Object, e As EventArgs) Handles optJIDO.CheckedChanged
        If optJIDO.Checked Then
            Dim cm As New Common
            For Each ctlControl As Control In pnlCALC.Controls
                If ctlControl.Name.Contains("txt") Then
                    ctlControl.Text = Nothing
                ElseIf ctlControl.Name.Contains("lbl") Then
                    ctlControl.Text = Nothing
                End If
            Next
            pnlCALC.Enabled = False
        End If
    End Sub

    Private Sub optKOTEI_CheckedChanged(sender As Object, e As EventArgs) Handles optKOTEI.CheckedChanged
        If optKOTEI.Checked Then
            pnlCALC.Enabled = True
        End If
    End Sub

    Private Sub cmbTAX_KBN_Validating(sender As Object, e As CancelEventArgs) Handles cmbTAX_KBN.Validating
        Dim cm As New CommonMsg
        ' A tax class value of 3 is rejected by cancelling validation, which keeps focus on the
        ' combo. Totals are recomputed either way.
        If Integer.Parse(cmbTAX_KBN.SelectedValue.ToString).Equals(3) Then
            cm.DispMsg("E0020", Me.Text, "税区分", "「税入力」以外")
            e.Cancel = True
        End If
        TaxGakuChanged()
    End Sub

    Private Sub CmbTAX_KBN_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTAX_KBN.SelectedIndexChanged
        ' Skipped until Load finishes so binding the combos does not touch the rate or the totals.
        If _flgFirstDisp = True Then
            ctlEnabledTaxRate()
            TaxGakuChanged()
        End If
    End Sub

    Private Sub CmbTAX_RATE_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTAX_RATE.SelectedIndexChanged
        If _flgFirstDisp = True Then
            TaxGakuChanged()
        End If
    End Sub


    ''' <summary>
    ''' 税区分が対象外のときは、税率は使用不可とする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ctlEnabledTaxRate()
        ' Only the tax class value "2" allows a rate. Any other class resets the rate to index 0,
        ' the blank row added at binding, and locks it.
        If cmbTAX_KBN.SelectedValue.ToString() = "2" Then
            cmbTAX_RATE.Enabled = True
        Else
            cmbTAX_RATE.SelectedIndex = 0
            cmbTAX_RATE.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' 税込み計算
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub TaxGakuChanged()
        ' Nothing changes while the tax class is blank. For class 2 each total is the fee plus
        ' CalcTax of the fee and rate, formatted with grouping and no decimals, and a blank fee or
        ' rate empties that total. Any other class empties both totals. Decimal.Parse accepts the
        ' separators FormatText adds, so "1,000" parses as 1000.
        If Not (String.IsNullOrWhiteSpace(cmbTAX_KBN.SelectedValue.ToString)) Then
            Dim cm As New Common
            If Integer.Parse(cmbTAX_KBN.SelectedValue.ToString).Equals(2) Then '税区分が内税の場合

                '固定額（未満:lblTOTAL_UNDER
                If Not (String.IsNullOrWhiteSpace(txtFEE_UNDER.Text)) AndAlso
                    Not (String.IsNullOrWhiteSpace(cmbTAX_RATE.SelectedValue.ToString)) Then
                    lblTOTAL_UNDER.Text = Format(Decimal.Add(Decimal.Parse(txtFEE_UNDER.Text), CalcTax(
                        Decimal.Parse(txtFEE_UNDER.Text), Integer.Parse(cmbTAX_RATE.SelectedValue))), "#,#0")
                Else
                    lblTOTAL_UNDER.Text = ""
                End If

                '固定額（以上）lblTOTAL_ABOVE
                If Not (String.IsNullOrWhiteSpace(txtFEE_ABOVE.Text)) AndAlso
                    Not (String.IsNullOrWhiteSpace(cmbTAX_RATE.SelectedValue.ToString)) Then
                    lblTOTAL_ABOVE.Text =
                        Format(Decimal.Add(Decimal.Parse(txtFEE_ABOVE.Text), CalcTax(Decimal.Parse(txtFEE_ABOVE.Text),
                                                                                        Integer.Parse(cmbTAX_RATE.SelectedValue))), "#,#0")
                Else
                    lblTOTAL_ABOVE.Text = ""
                End If
            Else
                lblTOTAL_UNDER.Text = ""
                lblTOTAL_ABOVE.Text = ""
            End If

        End If
    End Sub
    ''' <summary>
    ''' Re-enables the parent however the form was closed, including from the window's title bar.
    ''' </summary>
    Private Sub FrmYanushiSeikyuEnt_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        _frmYanushi.Enabled = True
    End Sub

    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        _frmYanushi.Enabled = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reformats the standard value and copies it into both fixed-amount labels so they always show
    ''' the same base amount.
    ''' </summary>
    Private Sub txtSTANDARD_VALUE_Validating(sender As Object, e As CancelEventArgs) Handles txtSTANDARD_VALUE.Validating
        FormatText(txtSTANDARD_VALUE)
        lblKOTEI_UNDER.Text = txtSTANDARD_VALUE.Text
        lblKOTEI_ABOVE.Text = txtSTANDARD_VALUE.Text
    End Sub

    ''' <summary>
    ''' After a fee changes, the taxed totals are recomputed from the reformatted text.
    ''' </summary>
    Private Sub txtFEE_UNDER_Validated(sender As Object, e As EventArgs) Handles txtFEE_UNDER.Validated
        FormatText(txtFEE_UNDER)
        TaxGakuChanged()
    End Sub

    Private Sub txtFEE_ABOVE_Validated(sender As Object, e As EventArgs) Handles txtFEE_ABOVE.Validated
        FormatText(txtFEE_ABOVE)
        TaxGakuChanged()
    End Sub

    ''' <summary>
    ''' Blank or whitespace-only text is left unchanged. Numeric text is reformatted with grouping
    ''' and no decimals, so "1234567" becomes "1,234,567" and "1,000" stays "1,000". Any non-numeric
    ''' text becomes "0", so "abc" becomes "0".
    ''' </summary>
    Private Sub FormatText(ByVal txt As TextBox)
        If Not (String.IsNullOrWhiteSpace(txt.Text)) Then
            If IsNumeric(txt.Text) = True Then
                txt.Text = Format(Decimal.Parse(txt.Text), "#,0")
            Else
                txt.Text = "0"
            End If
        End If
    End Sub
End Class
