' Lets the user add, change or delete one payment row against one billing line, with the mode
' fixed by the constructor. On load the form wires change tracking to its controls and clears
' them. It then loads the billing line (getSeikyu) before the surplus list (getSurplus), because
' the surplus query filters on the billing target that getSeikyu writes into lblSeikyusaki_id.
' After that, the mode-specific setup runs. The execute button confirms, validates through
' SaveDataCheck, and calls InsNyukinSQL, UpdNyukinSQL or DelNyukinSQL. Each of these opens the
' shared connection, builds a parameter row with chkSeikyu, passes one transactional command to
' the Common payment and surplus routines, and returns 0 to commit or 9 to roll back. Closing the
' form hands control back to the parent detail form and refreshes it.
Imports System.Text
Imports System.Data.SqlClient
Imports log4net


Public Class frmKeiyakuNyukinEnt

#Region "共通変数"
    '''<summary>button押下時のキャッチ用ｸﾗｽ</summary>
    Dim com As New Common()

    ''' <summary>
    ''' Shared by the handlers for every dialog; DispMsg returns the DialogResult that the Q-code
    ''' confirmations test against No or Yes.
    ''' </summary>
    Private comMsg As CommonMsg = New CommonMsg

    '''<summary>実行モード</summary>
    '''<remarks>1:登録、2:更新　3:削除</remarks>
    Private ReadOnly intMode As Integer

    '''<summary>本画面名（Log4Net出力用）</summary>
    Private ReadOnly _log4netLogName As String = "入金入力"

    '''<summary>フォームテキスト</summary>
    Private _strDefaultFormText As String

    '''<summary>入金詳細画面フォームオブジェクト</summary>
    Private _frmKeiyakuNyukinDetail As frmKeiyakuNyukinDetail

    '''<summary>初期表示データ保持用</summary>
    Private _flgDirty As Boolean = False

    '''<summary>請求ID</summary>
    Private _SEIKYU_ID As String

    '''<summary>請求SEQ</summary>
    Private _SEIKYU_SEQ_NO As String

    '''<summary>入金ID</summary>
    Private _NYUKIN_ID As String

    '''<summary>入金SEQ</summary>
    Private _NYUKIN_SEQ_NO As String

    '''<summary>過剰金登録フラグ</summary>
    Private _flgSurplus As Boolean = False

    '''<summary>入金状況からのアクセスかフラグ</summary>
    Private _modeNyukinjokyo As String

    '''<summary>対象ユーザ情報</summary>
    Private sTargetUserInfo As CommonStruct.UserMst
#End Region

#Region "初期処理"

    '2022.04.26 UPD START
    ''' <summary>
    ''' 初期処理
    ''' </summary>
    ''' <param name="frmOya">親フォームオブジェクト</param>
    ''' <param name="mode">処理モード（1：登録, 2:更新, 3,削除）</param>
    ''' <param name="key">請求ID</param>
    ''' <param name="key2">請求SEQ</param>
    ''' <param name="key3">入金ID</param>
    ''' <param name="key4">入金SEQ</param>
    Public Sub New(frmOya As frmKeiyakuNyukinDetail, ByVal mode As Integer,
                   Optional ByVal key As String = "", Optional ByVal key2 As String = "",
                   Optional ByVal key3 As String = "", Optional ByVal key4 As String = "",
                   Optional targetUserInfo As Object = Nothing, Optional modeNyukinjokyo As String = "")
        '2022.04.26 UPD END

        intMode = mode
        ' A Nothing argument stays Nothing; a non-Nothing argument of any other type makes the
        ' cast throw inside the constructor, so the form is never created.
        sTargetUserInfo = If(targetUserInfo Is Nothing, Nothing, CType(targetUserInfo, CommonStruct.UserMst))

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()
        ' Kept for the Disposed handler, which dereferences it without a check, so a Nothing
        ' parent would fail when the form closes.
        _frmKeiyakuNyukinDetail = frmOya

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _strDefaultFormText = Me.Text

        ' The keys stay as strings until Load copies them into text boxes; the queries later bind
        ' those texts as Int or SmallInt parameters. In insert mode the payment keys are empty
        ' until InsNyukinSQL writes back the new id.
        _SEIKYU_ID = key
        _SEIKYU_SEQ_NO = key2
        _NYUKIN_ID = key3
        _NYUKIN_SEQ_NO = key4

        _modeNyukinjokyo = modeNyukinjokyo
    End Sub
    ''' <summary>
    ''' Runs however the form ends, including the close after every execute. It re-enables the
    ''' parent, reloads the parent's data through whichever method _modeNyukinjokyo selects, and
    ''' writes the Integer -1 into lblRow, which converts to the text "-1".
    ''' </summary>
    Private Sub FrmKeiyakuNyukinDetail_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        _frmKeiyakuNyukinDetail.Enabled = True
        If Not String.IsNullOrWhiteSpace(_modeNyukinjokyo) Then
            _frmKeiyakuNyukinDetail.setData_Nyukin()
        Else
            _frmKeiyakuNyukinDetail.setData()
        End If
        _frmKeiyakuNyukinDetail.lblRow.Text = -1
    End Sub

    ''' <summary>
    '''  終了ボタン押下処理
    ''' </summary>
    ''' <param name="sender">終了ラベル</param>
    ''' <param name="e">イベントハンドラ</param>
    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        ' btnExc_Click also ends here after any run the user did not cancel, so the Disposed
        ' handler refreshes the parent whether or not the save succeeded.
        Me.Close()
    End Sub

    ''' <summary>
    ''' text KeyPress
    ''' </summary>
    ''' <param name="sender">Object</param>
    ''' <param name="e">KeyPressEventArgs</param>
    Private Sub TextBox_KeyPress(sender As Object, ByVal e As KeyPressEventArgs)
        ' Attached by setEvent to top-level text boxes whose ImeMode is not Off.
        com.TextBox_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' 数値項目のKeyPress
    ''' </summary>
    ''' <param name="sender">Object</param>
    ''' <param name="e">KeyPressEventArgs</param>
    Private Sub NumericText_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Attached by setEvent to top-level text boxes whose ImeMode is Off.
        com.NumericText_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' 数値項目のKeyPress 
    ''' </summary>
    ''' <param name="sender">Object</param>
    ''' <param name="e">KeyPressEventArgs</param>
    Private Sub NumericHyphenText_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        com.NumericHyphenText_KeyPress(sender, e)
    End Sub

#Region "Form Load"
    ''' <summary>
    ''' フォームロード
    ''' </summary>
    ''' <param name="sender">処理概念の接頭辞</param>
    ''' <param name="e">イベントハンドラ</param>
    Private Sub frmKeiyakuNyukinEnt_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim CmFrm As CommonFormat = New CommonFormat
        ' Without KeyPreview, the form-level KeyDown handler below would not see Enter before the
        ' focused control handles it.
        Me.KeyPreview = True

        AddHandler Me.KeyDown, AddressOf frmKeiyakuNyukinEnt_KeyDown

        ' The change handlers are wired before any values are loaded, so the loading itself raises
        ' ControlsChanged; this is why setUpd clears _flgDirty again after filling the fields.
        setCtrlEvent()
        Call CreateCustomLog(_log4netLogName)

        ' setCmb runs before init. The cmb branch of init clears only child controls, not the
        ' items, so the kind list survives.
        setCmb()
        init()

        ' The keys are copied only after init has blanked every control whose name contains "txt";
        ' otherwise they would be wiped before the queries read them.
        txtSeikyu_id.Text = _SEIKYU_ID
        txtSeikyu_seq.Text = _SEIKYU_SEQ_NO
        txtNyukin_id.Text = _NYUKIN_ID
        txtNyukin_seq.Text = _NYUKIN_SEQ_NO

        Dim success As Boolean
        ' The order matters: getSeikyu fills lblSeikyusaki_id, which getSurplus binds as
        ' @SURPLUS_TARGET_ID. getSurplus runs even when getSeikyu failed, and its result is not
        ' checked.
        success = getSeikyu()
        Call getSurplus()

        ' On a failed billing load, the form stays open with execute disabled and skips both the
        ' mode setup and SosaKengen.
        If Not success Then
            Me.btnExc.Enabled = False
            Exit Sub
        End If

        ' Delete mode goes through setDel, which reuses setUpd to load the payment before locking
        ' the controls.
        Select Case intMode
            Case 1
                Call setIns()
            Case 2
                Call setUpd()
            Case 3
                Call setDel()
            Case Else
                comMsg.DispMsg("E0028", Me.Text, "処理モードが不正なため入金入力の起動", "", "", "", "")
        End Select
        ' Runs last so that a missing permission can still disable the btnExc that setDel has just
        ' re-enabled.
        Call SosaKengen()
    End Sub

#End Region

    ''' <summary>
    ''' Makes Enter move focus like Tab, and Shift+Enter move backward. The check on the active
    ''' control's ToString text (type name plus text) leaves Enter alone for grids, where it has its
    ''' own meaning.
    ''' </summary>
    Private Sub frmKeiyakuNyukinEnt_KeyDown(sender As Object, e As KeyEventArgs)
        Dim objControl As Control = Me.ActiveControl
        Dim targetControlName As String = ""
        If objControl IsNot Nothing Then
            targetControlName = objControl.ToString
        End If

        If Not (targetControlName.Contains("DataGridView") Or targetControlName.Contains("dgv")) Then
            ' エンターキー押下時
            If e.KeyCode = Keys.Enter Then
                ' ProcessTabKey(True) moves forward; Shift inverts this to False.
                Me.ProcessTabKey(Not e.Shift)
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub setCtrlEvent()
        setEvent(Me.Controls)
    End Sub

    ''' <summary>
    ''' Walks only the collection passed in, with no recursion, so only the form's top-level
    ''' controls receive these handlers; controls nested in containers get none.
    ''' </summary>
    Private Sub setEvent(Controls)
        For Each ctrl As Control In Controls
            If TypeOf ctrl Is TextBox Then
                ' ImeMode decides the key filter: Off gets the numeric filter, anything else gets
                ' the general text filter.
                If CType(ctrl, TextBox).ImeMode = ImeMode.Off Then
                    AddHandler CType(ctrl, TextBox).KeyPress, AddressOf NumericText_KeyPress
                Else
                    AddHandler CType(ctrl, TextBox).KeyPress, AddressOf TextBox_KeyPress
                End If
                ' Every kind of change event below funnels into ControlsChanged, so any edit marks
                ' the form dirty.
                AddHandler CType(ctrl, TextBox).TextChanged, AddressOf ControlsChanged
            End If

            If TypeOf ctrl Is ComboBox Then
                AddHandler CType(ctrl, ComboBox).SelectedValueChanged, AddressOf ControlsChanged
            End If

            If TypeOf ctrl Is DataGridView Then
                AddHandler CType(ctrl, DataGridView).CellValueChanged, AddressOf ControlsChanged
            End If

            If TypeOf ctrl Is NullableDateTimePicker2 Then
                AddHandler CType(ctrl, NullableDateTimePicker2).ValueChanged, AddressOf ControlsChanged
                ' For this picker, even a KeyDown counts as a change, so pressing a key sets the
                ' flag without changing the value.
                AddHandler CType(ctrl, NullableDateTimePicker2).KeyDown, AddressOf ControlsChanged
            End If

            If TypeOf ctrl Is DateTimePicker Then
                AddHandler CType(ctrl, DateTimePicker).ValueChanged, AddressOf ControlsChanged
            End If
        Next
    End Sub

    ''' <summary>
    ''' Only ever sets the flag to True; setUpd is the only place that clears it.
    ''' </summary>
    Private Sub ControlsChanged(ByVal sender As Object, ByVal e As EventArgs)
        _flgDirty = True
    End Sub

    ''' <summary>
    ''' コンボボックヘスの設定
    ''' </summary>
    Private Sub setCmb()
        '区分設定
        '入金区分
        Call Common.SetComboBox.SetCmbKbn(Me.cmbNyukin_kbn, True, 35, 0)
    End Sub

    ''' <summary>
    ''' 画面の項目をクリアする
    ''' </summary>
    Private Sub init()
        'フォームの全てのコントロールを配列にする
        Dim cmm = New Common()
        ' Matching is by substring of the control name, so any name containing "lbl" or "txt" has
        ' its Text set to Nothing. For names containing "cmb", only child controls are cleared,
        ' not the items or the selection. For names containing "dgv", the DataSource is cast to
        ' DataTable, cleared with ClearDataGridList and rebound.
        Dim allControls As Control() = cmm.GetAllControls(Me)
        For Each ctrl As Control In allControls
            If ctrl.Name.Contains("lbl") Or ctrl.Name.Contains("txt") Then
                ctrl.Text = Nothing
            ElseIf ctrl.Name.Contains("cmb") Then
                ctrl.Controls.Clear()
            ElseIf ctrl.Name.Contains("dgv") Then
                With CType(ctrl, DataGridView)
                    Dim table As DataTable = CType(.DataSource, DataTable)
                    Call ClearDataGridList(table)
                    .DataSource = table
                End With
            End If
        Next

        ' Picking a surplus is possible only when inserting; getSurplus may disable the combo in
        ' any mode when no surplus rows exist.
        If intMode <> 1 Then
            cmbSurplus.Enabled = False
        End If
    End Sub

    Private Sub SosaKengen()
        Dim cmm = New Common()
        ' Checks the login user against the permission key KEIYAKU_NYUKIN_02. Without the
        ' permission, every control whose name contains "btn" is disabled.
        If Not cmm.isSosakengen(sLoginInfo.LoginUserID, "KEIYAKU_NYUKIN_02") Then
            Dim allControls As Control() = cmm.GetAllControls(Me)
            For Each ctrl As Control In allControls
                If ctrl.Name.Contains("btn") Then
                    ctrl.Enabled = False
                End If
            Next
        End If
        ' Re-enabled in every case so the user can always close the form.
        btnEnd.Enabled = True
    End Sub
    ''' <summary>
    ''' 登録モードでの設定
    ''' </summary>
    Private Function setIns() As Boolean

        ' Only sets the titles. The False returned from the catch is not checked by the load.
        Try
            Me.Text = "入金入力(登録)"
            _strDefaultFormText = "入金入力(登録)"
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Call LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name).Error(ex.StackTrace)
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' 更新モードでの設定
    ''' </summary>
    Private Function setUpd() As Boolean
        Dim cmm = New Common()
        Dim log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        ' Starts as True, so getNyukin always runs; the flag only decides whether the dirty state
        ' is reset.
        Dim getSuccess As Boolean = True
        Try
            Me.Text = "入金入力(更新)"
            _strDefaultFormText = "入金入力(更新)"

            If getSuccess Then
                getSuccess = getNyukin()
            End If

            If getSuccess Then
                ' 初期表示時にDirtyフラグがたつので再設定する 
                _flgDirty = False
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' 過剰金情報の取得
    ''' </summary>
    ''' <returns>True　OK/　False NG </returns>
    Private Function getSurplus() As Boolean
        ' Builds the surplus combo as id/Name pairs for the current billing target. An exception
        ' shows E0028 and returns False, which the load ignores.
        Dim surplusMsg As CommonMsg = New CommonMsg
        Dim dt As DataTable
        Dim dr As Data.DataRow
        Dim cmd As New StringBuilder
        Dim log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Dim paramList As DataTable

        Dim cmbTable As DataTable
        cmbTable = New DataTable()
        cmbTable.Columns.Add("id", GetType(System.Object))
        cmbTable.Columns.Add("Name", GetType(System.String))
        Try
            ' The first SELECT yields a row of two NULLs, so the combo gets an empty choice
            ' besides the real surplus rows. UNION also drops exact duplicate rows.
            cmd.Append("SELECT ")
            cmd.Append("    NULL AS SURPLUS_ID, ")
            cmd.Append("    NULL AS DISP ")
            cmd.Append("UNION ")

            cmd.Append("SELECT ")
            cmd.Append("    TS.SURPLUS_ID, ")
            ' Balance shown = surplus amount minus the payments, repayments (plus tax) and own
            ' payouts (plus tax) booked against it, each NULL counted as 0. For example, 50,000 −
            ' 20,000 − (10,000 + 1,000) − 0 = 19,000, shown as "19,000". The text is a 6-character
            ' prefix, a 10-character date and a 4-character " 残高:", so the amount starts at
            ' character 20, which cmbSurplus_SelectionChangeCommitted relies on.
            cmd.Append("    '過剰計上日:'+FORMAT(TS.SURPLUS_DATE,'yyyy/MM/dd')+' 残高:'+format(IsNull(TS.SURPLUS_GAKU,0) - IsNull(NKM.NKIN_GAK,0) - IsNull(RPY.RPY_GAK,0)- IsNull(PAY.PAY_GAK,0),'#,##0') AS DISP ")
            cmd.Append("FROM ")
            cmd.Append("    T_SURPLUS TS ")
            cmd.Append("    LEFT JOIN ( ")
            cmd.Append("        SELECT ")
            cmd.Append("            SURPLUS_ID, ")
            cmd.Append("            SUM(NYUKIN_GAKU) AS NKIN_GAK ")
            cmd.Append("        FROM ")
            cmd.Append("            dbo.T_NYUKINM ")
            cmd.Append("        GROUP BY ")
            cmd.Append("            SURPLUS_ID ")
            cmd.Append("    ) NKM ON TS.SURPLUS_ID = NKM.SURPLUS_ID ")
            cmd.Append("    LEFT JOIN ( ")
            cmd.Append("        SELECT ")
            cmd.Append("            SURPLUS_ID, ")
            cmd.Append("            SUM(REPAY_GAKU + IsNull(TAX_GAKU,0)) AS RPY_GAK ")
            cmd.Append("        FROM ")
            cmd.Append("            T_REPAY ")
            cmd.Append("        GROUP BY ")
            cmd.Append("            SURPLUS_ID ")
            cmd.Append("    ) RPY ON TS.SURPLUS_ID = RPY.SURPLUS_ID ")
            cmd.Append("    LEFT JOIN ( ")
            cmd.Append("        SELECT ")
            cmd.Append("            SURPLUS_ID, ")
            cmd.Append("            SUM(PAY_GAKU + IsNull(TAX_GAKU,0)) AS PAY_GAK ")
            cmd.Append("        FROM ")
            cmd.Append("            T_JISHA_PAY ")
            cmd.Append("        GROUP BY ")
            cmd.Append("            SURPLUS_ID ")
            cmd.Append("    ) PAY ON TS.SURPLUS_ID = PAY.SURPLUS_ID ")
            cmd.Append("WHERE ")
            cmd.Append("    SURPLUS_TARGET_ID = @SURPLUS_TARGET_ID ")
            ' Only insert mode hides surpluses with no balance left. Update and delete list them
            ' all, so that getNyukin can select the SURPLUS_ID already stored on the payment.
            If intMode = 1 Then
                cmd.Append(" AND IsNull(TS.SURPLUS_GAKU,0) - IsNull(NKM.NKIN_GAK,0) - IsNull(RPY.RPY_GAK,0)- IsNull(PAY.PAY_GAK,0) > 0 ")
            End If

            'パラメータ設定
            paramList = CreateParamDataTable()
            AddParamDataTable(paramList, "@SURPLUS_TARGET_ID", System.Data.SqlDbType.Int, lblSeikyusaki_id.Text)

            'データ取得
            dt = GetDataTable(cmd.ToString, paramList)
            log.Info(CommonMdl.mdlCommandTextWithParameters)

            ' More than one row means at least one real surplus besides the empty row; with only
            ' the empty row, the combo is disabled and keeps no data source.
            If dt.Rows.Count > 1 Then
                '取得データをコンボへセット
                For Each dr In dt.Rows
                    cmbTable.Rows.Add(dr("SURPLUS_ID"), dr("DISP").ToString)
                Next

                Me.cmbSurplus.DataSource = cmbTable
                Me.cmbSurplus.ValueMember = "id"
                Me.cmbSurplus.DisplayMember = "Name"
            Else
                cmbSurplus.Enabled = False
            End If
        Catch ex As Exception
            surplusMsg.DispMsg("E0028", _strDefaultFormText, "過剰金情報の取得", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 請求情報の取得
    ''' </summary>
    ''' <returns>True　OK/　False NG </returns>
    Private Function getSeikyu() As Boolean
        ' Loads the billing line's header, contract, property, room and customer names into the
        ' labels and hidden text boxes, which calc, chkSeikyu and setPara read later.
        Dim cmf As New CommonFormat
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)

        With Me
            Try
                Dim cmd As New StringBuilder()
                Dim paramList As New DataTable
                Dim dt As DataTable

                dt = New DataTable

                cmd.Append("SELECT")
                cmd.Append("  BUKKEN_NO, ")
                cmd.Append("  BUKKEN_MEI, ")
                cmd.Append("  ROOM_NO, ")
                cmd.Append("  T_KEIYAKU.KYS_ID, ")
                cmd.Append("  KYS.KYS_MEI AS KYS_MEI, ")
                cmd.Append("  T_SEIKYUM.SEIKYUSAKI_ID, ")
                cmd.Append("  SKY.KYS_MEI AS SKY_MEI, ")
                cmd.Append("  FORMAT(SEIKYU_MONTH, 'yyyy/MM') AS SEIKYU_MONTH, ")
                cmd.Append("  FORMAT(SEIKYU_DATE, 'yyyy/MM/dd') AS SEIKYU_DATE, ")
                cmd.Append("  NYUKIN_ITEM_MEI, ")
                cmd.Append("  T_SEIKYUM.NYUKIN_ITEM, ")
                cmd.Append("  SEIKYU_GAKU, ")
                cmd.Append("  KBN_MEI, ")
                cmd.Append("  TAX_RATE, ")
                cmd.Append("  TAX_GAKU, ")
                cmd.Append("  NYUKIN_GAKU, ")
                cmd.Append("  T_SEIKYU.KEIYAKU_ID, ")
                cmd.Append("  T_SEIKYU.KY_SEQ, ")
                cmd.Append("  T_SEIKYU.SEIKYU_ID, ")
                cmd.Append("  T_BUKKEN.BUKKEN_ID, ")
                cmd.Append("  T_ROOM.ROOM_ID, ")
                cmd.Append("  T_SEIKYUM.UPDATETIME ")
                cmd.Append("FROM ")
                cmd.Append("  T_SEIKYUM ")
                cmd.Append("    LEFT JOIN M_KYS AS SKY ON T_SEIKYUM.SEIKYUSAKI_ID = SKY.KYS_ID ")
                cmd.Append("    LEFT JOIN M_NYUKIN_ITEM ON T_SEIKYUM.NYUKIN_ITEM = M_NYUKIN_ITEM.NYUKIN_ITEM ")
                ' T_SEIKYU and the tax-label subquery are comma joins constrained in WHERE, so
                ' they act as inner joins. A line whose TAX_KBN has no match in M_KBN kind 22
                ' returns no row and ends in E0022.
                cmd.Append(" ,T_SEIKYU ")
                cmd.Append("    LEFT JOIN T_KEIYAKU ON T_KEIYAKU.KEIYAKU_ID = T_SEIKYU.KEIYAKU_ID AND T_KEIYAKU.KY_SEQ = T_SEIKYU.KY_SEQ")
                cmd.Append("    LEFT JOIN T_BUKKEN ON T_KEIYAKU.BUKKEN_ID = T_BUKKEN.BUKKEN_ID ")
                cmd.Append("    LEFT JOIN T_ROOM   ON T_KEIYAKU.BUKKEN_ID = T_ROOM.BUKKEN_ID AND T_KEIYAKU.ROOM_ID = T_ROOM.ROOM_ID")
                cmd.Append("    LEFT JOIN M_KYS AS KYS ON T_KEIYAKU.KYS_ID = KYS.KYS_ID ")
                cmd.Append(" ,(SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND = " & 22 & " ) AS TAX_KBN ")
                cmd.Append("WHERE ")
                ' The always-true 0 = 0 lets every following condition start with AND.
                cmd.Append("     0 = 0 ")
                cmd.Append(" AND T_SEIKYU.SEIKYU_ID = T_SEIKYUM.SEIKYU_ID ")
                cmd.Append(" AND T_SEIKYU.SEIKYU_ID = @SEIKYU_ID ")
                cmd.Append(" AND T_SEIKYUM.SEQ_NO = @SEQ_NO ")
                cmd.Append(" AND T_SEIKYUM.TAX_KBN = TAX_KBN.KBN_CD ")

                'パラメータ設定
                paramList = CreateParamDataTable()
                AddParamDataTable(paramList, "@SEIKYU_ID", System.Data.SqlDbType.Int, .txtSeikyu_id.Text)
                AddParamDataTable(paramList, "@SEQ_NO", System.Data.SqlDbType.SmallInt, .txtSeikyu_seq.Text)

                dt = GetDataTable(cmd.ToString, paramList)
                log.Info(CommonMdl.mdlCommandTextWithParameters)

                'データが無かったらエラーメッセージを出し、
                '入力項目の設定処理を行わない
                If dt.Rows.Count = 0 Then
                    comMsg.DispMsg("E0022", _strDefaultFormText, "請求情報", "", "", "", "")
                    Return False
                End If

                ' Only the first row is used; the parameters select a single line by id and
                ' sequence.
                .lblBukken_no.Text = dt.Rows(0)("BUKKEN_NO").ToString
                .lblBukken_mei.Text = dt.Rows(0)("BUKKEN_MEI").ToString
                .lblRoom_no.Text = dt.Rows(0)("ROOM_NO").ToString
                .lblKys_id.Text = dt.Rows(0)("KYS_ID").ToString
                .lblKys_mei.Text = dt.Rows(0)("KYS_MEI").ToString
                ' Fields assigned without ToString, here and below, throw on a DBNull value; the
                ' exception lands in the catch, which shows E0028 and returns False.
                .lblSeikyusaki_id.Text = dt.Rows(0)("SEIKYUSAKI_ID")
                .lblSeikyusaki_mei.Text = dt.Rows(0)("SKY_MEI").ToString

                .lblSeikyutsuki.Text = dt.Rows(0)("SEIKYU_MONTH")
                .lblSeikyuhi.Text = (dt.Rows(0)("SEIKYU_DATE"))
                .lblSeikyu_item_mei.Text = dt.Rows(0)("NYUKIN_ITEM_MEI")
                ' "#,0" adds grouping separators, so 100000 appears as "100,000". The later
                ' Decimal.Parse calls accept this because Decimal.Parse allows thousands
                ' separators by default.
                .lblSeikyu_gaku.Text = Format(dt.Rows(0)("SEIKYU_GAKU"), "#,0")
                .lblTax_kbn.Text = dt.Rows(0)("KBN_MEI")
                .lblTax_rate.Text = dt.Rows(0)("TAX_RATE").ToString
                .lblTax_gaku.Text = Format(com.FncConvZeno(dt.Rows(0)("TAX_GAKU")), "#,0")
                ' The total already paid on this billing line. calc and chkSeikyu subtract it to
                ' find what is still owed.
                .lblNyukin_End_gaku.Text = Format(com.FncConvZeno(dt.Rows(0)("NYUKIN_GAKU")), "#,0")
                .txtKeiyaku_id.Text = dt.Rows(0)("KEIYAKU_ID").ToString
                .txtKyseq.Text = dt.Rows(0)("KY_SEQ").ToString
                .lblSeikyu_item.Text = dt.Rows(0)("NYUKIN_ITEM")
                .txtBukken_id.Text = dt.Rows(0)("BUKKEN_ID")
                .txtRoom_id.Text = dt.Rows(0)("ROOM_ID")
                .txtUpdateTime.Text = cmf.CNGStringDateTime(dt.Rows(0)("UPDATETIME"))
                Return True
            Catch ex As Exception
                Call comMsg.DispMsg("E0028", _strDefaultFormText, "請求情報の表示", "", "", "", "")
                log.Error(ex.StackTrace)
                Return False
            End Try
        End With

    End Function

    ''' <summary>
    ''' 入金情報の取得
    ''' </summary>
    ''' <returns>True　OK/　False NG </returns>

    Private Function getNyukin() As Boolean
        ' Loads the payment being changed or deleted. It requires DFG = 0 on the payment row, its
        ' header and the billing line, so a row flagged otherwise is reported as not found
        ' (E0022).
        Dim cmf As New CommonFormat
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Try
            Dim cmd As New StringBuilder()
            Dim paramList As New DataTable
            Dim dt As New DataTable

            cmd.Append("SELECT ")
            cmd.Append(" T_NYUKINM.NYUKIN_ID ")
            cmd.Append(",T_NYUKINM.SEQ_NO ")
            cmd.Append(",T_NYUKINM.NYUKIN_GAKU ")
            ' Here the remaining balance is billed + tax − everything paid on the line: 100,000 +
            ' 10,000 − 50,000 = 60,000.
            cmd.Append(",SEIKYU_GAKU + TAX_GAKU - IsNull(T_SEIKYUM.NYUKIN_GAKU,0) AS MISHUGAKU ")
            cmd.Append(",NYUKIN_DATE ")
            cmd.Append(",T_NYUKINM.NYUKIN_KBN ")
            cmd.Append(",T_NYUKINM.UPDATETIME ")
            cmd.Append(",SURPLUS_ID ")
            cmd.Append(" FROM T_NYUKINM,T_NYUKIN, T_SEIKYUM ")
            cmd.Append("WHERE T_NYUKINM.NYUKIN_ID     = T_NYUKIN.NYUKIN_ID")
            cmd.Append("  AND T_NYUKINM.SEIKYU_ID     = T_SEIKYUM.SEIKYU_ID")
            cmd.Append("  AND T_NYUKINM.SEIKYU_SEQ_NO = T_SEIKYUM.SEQ_NO")
            cmd.Append("  AND T_NYUKINM.NYUKIN_ID     = @NYUKIN_ID")
            cmd.Append("  AND T_NYUKINM.SEQ_NO        = @SEQ_NO")
            cmd.Append("  AND T_NYUKINM.DFG           = 0")
            cmd.Append("  AND T_NYUKIN.DFG            = 0")
            cmd.Append("  AND T_SEIKYUM.DFG           = 0")

            'パラメータ設定
            paramList = CreateParamDataTable()
            AddParamDataTable(paramList, "@NYUKIN_ID", System.Data.SqlDbType.Int, txtNyukin_id.Text)
            AddParamDataTable(paramList, "@SEQ_NO", System.Data.SqlDbType.SmallInt, txtNyukin_seq.Text)

            dt = GetDataTable(cmd.ToString, paramList)
            log.Info(CommonMdl.mdlCommandTextWithParameters)

            'データが無かったらエラーメッセージを出し、
            '入力項目の設定処理を行わない
            If dt.Rows.Count = 0 Then
                comMsg.DispMsg("E0022", _strDefaultFormText, "入金情報", "", "", "", "")
                Return False
            End If

            txtNyukin_id.Text = dt.Rows(0)("NYUKIN_ID")
            txtNyukin_seq.Text = dt.Rows(0)("SEQ_NO")
            ' The same amount is also written to txtNyukin_gaku_pre. calc adds that baseline back,
            ' and chkSeikyu subtracts it, so an edit counts only its difference.
            txtNyukin_gaku.Text = Format(com.FncConvZeno(dt.Rows(0)("NYUKIN_GAKU")), "#,0")
            lblMishu_gaku.Text = Format(com.FncConvZeno(dt.Rows(0)("MISHUGAKU")), "#,0")
            txtNyukinhi.Text = (dt.Rows(0)("NYUKIN_DATE"))
            cmbNyukin_kbn.SelectedValue = dt.Rows(0)("NYUKIN_KBN")
            ' Selects the surplus stored on the payment; this relies on getSurplus having listed
            ' every surplus for the target when not inserting.
            cmbSurplus.SelectedValue = dt.Rows(0)("SURPLUS_ID")
            txtNyukin_gaku_pre.Text = Format(com.FncConvZeno(dt.Rows(0)("NYUKIN_GAKU")), "#,0")
            txtUpdateTime.Text = cmf.CNGStringDateTime(dt.Rows(0)("UPDATETIME"))
            Return True

        Catch ex As Exception
            Call comMsg.DispMsg("E0028", _strDefaultFormText, "入金情報の表示", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 削除モードでの設定
    ''' </summary>
    Private Function setDel() As Boolean
        ' Reuses setUpd to load the payment and clear the dirty flag, then locks the form. The
        ' titles set by setUpd are overwritten below.
        Dim cmm = New Common()

        '追加の更新処理を流用
        Call setUpd()

        '処理モードが削除モードなので変更不可とする
        Dim allControls As Control() = cmm.GetAllControls(Me)
        For Each ctrl As Control In allControls
            ' Disables by name substring, which covers every button, text box, list, grid, combo,
            ' group, picker and check box, including btnExc and btnEnd. The two buttons are then
            ' re-enabled afterwards.
            If ctrl.Name.Contains("btn") Or ctrl.Name.Contains("lst") Or ctrl.Name.Contains("txt") Or
               ctrl.Name.Contains("dgv") Or ctrl.Name.Contains("cmb") Or ctrl.Name.Contains("grp") Or
               ctrl.Name.Contains("dtp") Or ctrl.Name.Contains("chk") Then

                ctrl.Enabled = False

            End If
        Next

        Me.Text = "入金入力(削除)"
        _strDefaultFormText = "入金入力(削除)"
        Me.btnExc.Enabled = True
        Me.btnEnd.Enabled = True
    End Function

    ''' <summary>
    ''' Runs after the amount box loses focus and validates. A blank amount clears the
    ''' remaining-balance label instead of computing it.
    ''' </summary>
    Private Sub txtNyukin_gaku_Validated(sender As Object, e As EventArgs) Handles txtNyukin_gaku.Validated
        If Not String.IsNullOrWhiteSpace(txtNyukin_gaku.Text) Then
            Call calc()
        Else
            lblMishu_gaku.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Remaining = billed + tax + this payment's previous amount − total already paid − new amount.
    ''' For example, 100,000 + 10,000 + 30,000 − 50,000 − 40,000 = 50,000. A negative result means
    ''' overpayment, and the save routines turn it into a surplus.
    ''' </summary>
    Private Sub calc()
        If IsNumeric(txtNyukin_gaku.Text) Then
            Dim tmp As Decimal

            Decimal.TryParse(txtNyukin_gaku.Text, tmp)
            Dim strNyukinTmp As String = tmp.ToString("#,0")
            ' Rewrites the entry with grouping, so "40000" becomes "40,000".
            txtNyukin_gaku.Text = strNyukinTmp

            Dim DecmalMishu As Decimal
            DecmalMishu = com.FncConvZeno(lblSeikyu_gaku.Text) + com.FncConvZeno(lblTax_gaku.Text) + com.FncConvZeno(txtNyukin_gaku_pre.Text) - com.FncConvZeno(lblNyukin_End_gaku.Text) - tmp

            lblMishu_gaku.Text = DecmalMishu.ToString("#,0")
        Else
            ' Non-numeric input clears both the amount and the remaining balance.
            txtNyukin_gaku.Text = ""
            lblMishu_gaku.Text = ""
        End If
    End Sub

#End Region

#Region "実行ボタン"

    ''' <summary>
    ''' 実行ボタン押下処理
    ''' </summary>
    ''' <param name="sender">実行ラベル</param>
    ''' <param name="e">イベントハンドラ</param>
    Private Sub btnExc_Click(sender As Object, e As EventArgs) Handles btnExc.Click
        ' Holds 0 for success or 9 for failure from the SQL routine; it decides the final message.
        Dim result As Integer
        Try
            Dim msgResult As Windows.Forms.DialogResult

            Select Case intMode
                Case 1
                    msgResult = comMsg.DispMsg("Q0001", _strDefaultFormText, "", "", "", "", "")
                Case 2
                    msgResult = comMsg.DispMsg("Q0003", _strDefaultFormText, "", "", "", "", "")
                Case 3
                    msgResult = comMsg.DispMsg("Q0002", _strDefaultFormText, "", "", "", "", "")
                Case Else
                    Call comMsg.DispMsg("E0028", _strDefaultFormText, "処理モードが不正なため実行確認メッセージの表示", "", "", "", "")
                    Exit Sub
            End Select

            ' Only an explicit No cancels; any other result goes ahead.
            If msgResult = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            If intMode = 3 Then
                ' When deleting a payment with no surplus applied, Q0111 asks whether to keep the
                ' amount as a surplus, and a Yes sets _flgSurplus for DelNyukinSQL. This is asked
                ' before SaveDataCheck.
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(cmbSurplus.SelectedValue)) Then
                    msgResult = comMsg.DispMsg("Q0111", _strDefaultFormText, "", "", "", "", "")
                    If msgResult = Windows.Forms.DialogResult.Yes Then
                        _flgSurplus = True
                    End If
                End If
            End If

            If Not SaveDataCheck() Then
                Return
            End If

            ' A failed operation log only shows E0001; the save goes ahead regardless.
            If Not FuncOperationLog(CreateOperationLog(LogType.LOG_INFO, Me.Text,
                     btnExc.Text & "処理開始")) Then

                Call comMsg.DispMsg("E0001", Me.Text, "操作ログ", "", "", "", "")
            End If

            Select Case intMode
                Case 1
                    result = InsNyukinSQL()
                Case 2
                    result = UpdNyukinSQL()
                Case 3
                    result = DelNyukinSQL()
            End Select

            Select Case result
                Case 0
                    Call comMsg.DispMsg("I0002", Me.Text, Me.Text, "", "", "", "")
                Case 9
                    Call comMsg.DispMsg("E0028", Me.Text, Me.Text, "", "", "", "")
                    If Not FuncOperationLog(CreateOperationLog(LogType.LOG_ERROR, Me.Text,
                                                   "異常終了：" & btnExc.Text & "処理")) Then
                        Call comMsg.DispMsg("E0001", Me.Text, "操作ログ", "", "", "", "")
                    End If
            End Select

            If Not FuncOperationLog(CreateOperationLog(LogType.LOG_INFO, Me.Text,
                                           btnExc.Text & "処理終了")) Then
                Call comMsg.DispMsg("E0001", Me.Text, "操作ログ", "", "", "", "")
            End If

            ' Closes the form whatever the result, so a failed save also ends here. Only an
            ' exception keeps the form open.
            Call BtnEnd_Click(sender, e)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

#Region "チェック"
    ''' <summary>
    ''' チェック処理
    ''' </summary>
    ''' <returns> True　不正な値無し/　False 不正な値有り </returns>
    Private Function SaveDataCheck() As Boolean
        ' Insert and update require, in order: a change, an amount, a date, a kind, and an amount
        ' other than exactly 0. A nonzero remaining balance needs the user to confirm with Q0102.
        If intMode = 1 Or intMode = 2 Then
            If Not _flgDirty Then
                comMsg.DispMsg("W0101", _strDefaultFormText, "", "", "", "", "")
                Return False
            End If

            If String.IsNullOrWhiteSpace(txtNyukin_gaku.Text) Then
                comMsg.DispMsg("E0002", Me.Text, "入金額", "", "", "", "")
                txtNyukin_gaku.Focus()
                Return False
            End If

            If String.IsNullOrWhiteSpace(com.FncConvEmpty(txtNyukinhi.Text)) Then
                comMsg.DispMsg("E0002", Me.Text, "入金日", "", "", "", "")
                txtNyukinhi.Focus()
                Return False
            End If

            If String.IsNullOrWhiteSpace(com.FncConvEmpty(cmbNyukin_kbn.SelectedValue)) Then
                comMsg.DispMsg("E0002", Me.Text, "入金区分", "", "", "", "")
                cmbNyukin_kbn.Focus()
                Return False
            End If

            If Decimal.Parse(com.FncConvZeno(txtNyukin_gaku.Text)).Equals(0D) Then
                comMsg.DispMsg("E0020", Me.Text, "入金額", "0より大きい数字", "", "", "")
                txtNyukin_gaku.Focus()
                Return False
            End If

            ' Remaining 0 passes silently. Any other value, positive (part paid) or negative
            ' (overpaid), asks for confirmation first; No returns focus to the amount.
            If Not Decimal.Parse(com.FncConvZeno(lblMishu_gaku.Text)).Equals(0D) Then
                Dim msgResult As Windows.Forms.DialogResult = comMsg.DispMsg("Q0102", _strDefaultFormText, "", "", "", "", "")
                If msgResult = Windows.Forms.DialogResult.No Then
                    txtNyukin_gaku.SelectAll()
                    txtNyukin_gaku.Focus()
                    Return False
                End If
            End If
        End If

        ' In delete mode the check never blocks. It only shows I0105 with the date of a surplus
        ' linked to this payment that still has a balance.
        If intMode = 3 Then
            Dim retKazyo As String = ""
            chkKazyo(retKazyo)
            If Not String.IsNullOrWhiteSpace(retKazyo) Then
                Dim retKazyoDate = DateTime.Parse(retKazyo)
                comMsg.DispMsg("I0105", Me.Text, Format(retKazyoDate, "yyyy/MM/dd"), "", "", "", "")
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' 過剰金チェック処理
    ''' </summary>
    Private Sub chkKazyo(ByRef _retVal As String)
        ' Writes into _retVal the date of the first surplus tied to this payment whose balance is
        ' still above 0, using the same balance formula as getSurplus. With no such row, or on an
        ' exception (shown and logged), _retVal is left as the caller passed it.
        Dim log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)

        Dim dt As DataTable
        Dim cmd As New StringBuilder

        Try
            cmd.Append("SELECT ")
            cmd.Append("    TS.SURPLUS_DATE ")
            cmd.Append("FROM ")
            cmd.Append("    T_SURPLUS TS ")
            cmd.Append("    LEFT JOIN ( ")
            cmd.Append("        SELECT ")
            cmd.Append("            SURPLUS_ID, ")
            cmd.Append("            SUM(NYUKIN_GAKU) AS NKIN_GAK ")
            cmd.Append("        FROM ")
            cmd.Append("            T_NYUKINM ")
            cmd.Append("        GROUP BY ")
            cmd.Append("            SURPLUS_ID ")
            cmd.Append("    ) NKM ON TS.SURPLUS_ID = NKM.SURPLUS_ID ")
            cmd.Append("    LEFT JOIN ( ")
            cmd.Append("        SELECT ")
            cmd.Append("            SURPLUS_ID, ")
            cmd.Append("            SUM(REPAY_GAKU + IsNull(TAX_GAKU,0)) AS RPY_GAK ")
            cmd.Append("        FROM ")
            cmd.Append("            T_REPAY ")
            cmd.Append("        GROUP BY ")
            cmd.Append("            SURPLUS_ID ")
            cmd.Append("    ) RPY ON TS.SURPLUS_ID = RPY.SURPLUS_ID ")
            cmd.Append("    LEFT JOIN ( ")
            cmd.Append("        SELECT ")
            cmd.Append("            SURPLUS_ID, ")
            cmd.Append("            SUM(PAY_GAKU + IsNull(TAX_GAKU,0)) AS PAY_GAK ")
            cmd.Append("        FROM ")
            cmd.Append("            T_JISHA_PAY ")
            cmd.Append("        GROUP BY ")
            cmd.Append("            SURPLUS_ID ")
            cmd.Append("    ) PAY ON TS.SURPLUS_ID = PAY.SURPLUS_ID ")
            cmd.Append("WHERE ")
            cmd.Append("    TS.SURPLUS_ID IN (SELECT SURPLUS_ID FROM T_SURPLUS WHERE NYUKIN_ID = @NYUKIN_ID) ")
            cmd.Append(" AND IsNull(TS.SURPLUS_GAKU,0) - IsNull(NKM.NKIN_GAK,0) - IsNull(RPY.RPY_GAK,0)- IsNull(PAY.PAY_GAK,0) > 0 ")

            'パラメータ設定
            Dim paramList As DataTable
            paramList = CreateParamDataTable()
            AddParamDataTable(paramList, "@NYUKIN_ID", System.Data.SqlDbType.Int, txtNyukin_id.Text)
            AddParamDataTable(paramList, "@SEQ_NO", System.Data.SqlDbType.SmallInt, txtNyukin_seq.Text)

            dt = GetDataTable(cmd.ToString, paramList)
            log.Info(CommonMdl.mdlCommandTextWithParameters)

            If dt.Rows.Count >= 1 Then
                ' The date is stored as a string; SaveDataCheck parses it back with DateTime.Parse
                ' for display.
                _retVal = dt.Rows(0)("SURPLUS_DATE")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace.ToString)
        End Try
    End Sub

#End Region
#Region "登録SQL"
    ''' <summary>
    ''' 登録
    ''' </summary>
    ''' <returns>int 0：正常終了　9:異常終了　</returns>
    Private Function InsNyukinSQL() As Integer
        ' Inserts the payment in one transaction, plus a surplus row when the new payment overpays
        ' and no surplus was applied. Returns 0 after commit and 9 after rollback or error.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Dim strTimeout As String
        Dim CrtDate As Date = com.GetDateTime
        Dim flgResult As Boolean
        Dim paramList As DataTable
        Dim rtc As CommonStruct.NyukinResult = New CommonStruct.NyukinResult

        Try
            '接続文字を取得・設定・オープン
            If Not ConnectionSet(Nothing) Then
                Return 9
            End If

            'SQLタイムアウト時間を取得
            strTimeout = GetDBCommandTimeOutSet()

            Using cmd As New SqlClient.SqlCommand
                ' The transaction is attached to the one command that every Common call below
                ' receives, so all writes commit or roll back together.
                Dim trn As SqlClient.SqlTransaction = Con.BeginTransaction
                cmd.Connection = Con
                cmd.Transaction = trn

                '請求情報の整合チェック処理
                paramList = chkSeikyu(CrtDate, strTimeout, 1)

                '2022.04.26 UPD START
                Dim strSurplusId As String = ""
                If Not IsNothing(cmbSurplus.SelectedValue) AndAlso Not String.IsNullOrWhiteSpace(cmbSurplus.SelectedValue.ToString) Then
                    strSurplusId = cmbSurplus.SelectedValue.ToString
                End If
                ' The payment date is formatted and converted back to drop its time of day. An
                ' empty surplus id means none was picked.
                rtc = com.fncNyukin(cmd, paramList, CDate(Format(txtNyukinhi.Value, "yyyy/MM/dd")), cmbNyukin_kbn.SelectedValue, 0, CrtDate, strTimeout, strSurplusId, Nothing)
                '2022.04.26 UPD END

                flgResult = rtc.retBool
                ' The new payment id is written back before setPara runs, so a surplus created
                ' below records this payment in NYUKIN_ID.
                txtNyukin_id.Text = rtc.retNyukinid

                ' Surplus is created only when nothing was taken from an existing surplus and the
                ' remaining balance is negative. For example, billed 100,000, tax 10,000, already
                ' paid 50,000 and this entry 70,000 give −10,000, so a surplus of 10,000 is added.
                If flgResult AndAlso String.IsNullOrWhiteSpace(com.FncConvEmpty(cmbSurplus.SelectedValue)) AndAlso Decimal.Parse(lblMishu_gaku.Text) < 0 Then
                    Dim _dt As DataTable
                    _dt = setPara(CrtDate, strTimeout, 1)
                    _dt = com.setSurpluPara(_dt.Rows(0), CrtDate, strTimeout)
                    flgResult = com.insSurplus(cmd, _dt)
                End If

                If flgResult Then
                    trn.Commit()
                    Return 0
                Else
                    trn.Rollback()
                    Return 9
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace.ToString)
            Return 9
        Finally
            'コネクションクローズ
            ConnectionClose()
        End Try

    End Function
    ''' <summary>
    ''' Builds the single-row parameter table for one surplus record. It is dated with the payment
    ''' date, linked to the billing target, property, room, contract and payment, and stamped with
    ''' the login user and the given time.
    ''' </summary>
    Private Function setPara(_createDate As Date, _strTimeout As String, _mode As Integer) As DataTable
        'パラメータテーブル
        Dim paraTable As New DataTable
        paraTable.Columns.Add("SURPLUS_ID")
        paraTable.Columns.Add("SURPLUS_DATE", GetType(DateTime))
        paraTable.Columns.Add("NYUKIN_ITEM")
        paraTable.Columns.Add("NYUKIN_KBN")
        paraTable.Columns.Add("SURPLUS_GAKU")
        paraTable.Columns.Add("SURPLUS_TARGET")
        paraTable.Columns.Add("SURPLUS_TARGET_ID")
        paraTable.Columns.Add("BUKKEN_ID")
        paraTable.Columns.Add("ROOM_ID")
        paraTable.Columns.Add("KEIYAKU_ID")
        paraTable.Columns.Add("KY_SEQ")
        paraTable.Columns.Add("SURPLUS_TANTO_ID")
        paraTable.Columns.Add("BIKO")
        paraTable.Columns.Add("NYUKIN_ID")
        paraTable.Columns.Add("CREATEID")
        paraTable.Columns.Add("CREATEDATE", GetType(DateTime))
        paraTable.Columns.Add("UPDATEID")
        paraTable.Columns.Add("UPDATETIME", GetType(DateTime))
        paraTable.Columns.Add("TIMEOUT")

        Dim _row As DataRow

        _row = paraTable.NewRow()

        ' An empty id is passed on; the surplus routines receive it as is.
        _row.Item("SURPLUS_ID") = ""
        _row.Item("SURPLUS_DATE") = txtNyukinhi.Value
        _row.Item("NYUKIN_ITEM") = 6920
        _row.Item("NYUKIN_KBN") = cmbNyukin_kbn.SelectedValue
        ' Delete mode keeps the whole entered payment amount. Other modes keep the absolute
        ' remaining balance, so −10,000 becomes 10,000.
        If _mode = 3 Then
            _row.Item("SURPLUS_GAKU") = Math.Abs(Decimal.Parse(txtNyukin_gaku.Text))
        Else
            _row.Item("SURPLUS_GAKU") = Math.Abs(Decimal.Parse(lblMishu_gaku.Text))
        End If
        _row.Item("SURPLUS_TARGET") = 100
        _row.Item("SURPLUS_TARGET_ID") = lblSeikyusaki_id.Text
        _row.Item("BUKKEN_ID") = txtBukken_id.Text
        _row.Item("ROOM_ID") = txtRoom_id.Text
        _row.Item("KEIYAKU_ID") = txtKeiyaku_id.Text
        _row.Item("KY_SEQ") = txtKyseq.Text
        _row.Item("SURPLUS_TANTO_ID") = sLoginInfo.LoginUserID
        _row.Item("BIKO") = ""
        _row.Item("NYUKIN_ID") = txtNyukin_id.Text
        _row.Item("CREATEID") = sLoginInfo.LoginUserID
        _row.Item("CREATEDATE") = _createDate
        _row.Item("UPDATEID") = sLoginInfo.LoginUserID
        _row.Item("UPDATETIME") = _createDate
        _row.Item("TIMEOUT") = _strTimeout

        paraTable.Rows.Add(_row)
        Return paraTable
    End Function
#End Region

#Region "更新SQL"
    ''' <summary>
    ''' 更新
    ''' </summary>
    ''' <returns>int 0：正常終了　9:異常終了　</returns>
    Private Function UpdNyukinSQL() As Integer
        ' Updates the payment, replaces its surplus rows, and adds a new surplus when the edited
        ' amount now overpays. All of this runs in one transaction, returning 0 after commit or 9
        ' after rollback.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Dim strTimeout As String
        Dim CrtDate As Date = com.GetDateTime
        Dim flgResult As Boolean = True
        Dim paramList As DataTable

        Try
            '接続文字を取得・設定・オープン
            If Not ConnectionSet(Nothing) Then
                Return 9
            End If

            'SQLタイムアウト時間を取得
            strTimeout = GetDBCommandTimeOutSet()

            Using cmd As New SqlClient.SqlCommand
                Dim trn As SqlClient.SqlTransaction = Con.BeginTransaction
                cmd.Connection = Con
                cmd.Transaction = trn

                '請求情報の整合チェック処理
                paramList = chkSeikyu(CrtDate, strTimeout, 2)

                If flgResult Then
                    ' paramList carries the amount change computed by chkSeikyu mode 2, not the
                    ' new total; the new total travels in the NYUKIN_GAKU column.
                    flgResult = com.fncupdNyukin(cmd, paramList.Rows(0), CDate(Format(txtNyukinhi.Value, "yyyy/MM/dd")), cmbNyukin_kbn.SelectedValue, CrtDate, strTimeout)
                End If

                ' On update, this payment's surplus rows are removed, and a negative remaining
                ' balance then adds a surplus for the excess.
                If flgResult Then
                    flgResult = com.delSurplus(cmd, paramList)
                End If

                If flgResult AndAlso Decimal.Parse(lblMishu_gaku.Text) < 0 Then
                    Dim _dt As DataTable
                    _dt = setPara(CrtDate, strTimeout, 2)
                    _dt = com.setSurpluPara(_dt.Rows(0), CrtDate, strTimeout)
                    flgResult = com.insSurplus(cmd, _dt)
                End If

                If flgResult Then
                    trn.Commit()
                    Return 0
                Else
                    trn.Rollback()
                    Return 9
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace.ToString)
            Return 9
        Finally
            'コネクションクローズ
            ConnectionClose()
        End Try

    End Function
#End Region

#Region "削除SQL"
    ''' <summary>
    ''' 削除処理
    ''' </summary>
    ''' <returns>int 0：正常終了　9:異常終了　</returns>
    Private Function DelNyukinSQL() As Integer
        ' Deletes the payment and its surplus rows in one transaction, optionally keeping the
        ' amount as a new surplus. Returns 0 after commit or 9 after rollback.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Dim strTimeout As String
        Dim CrtDate As Date = com.GetDateTime
        Dim flgResult As Boolean
        Dim paramList As DataTable

        Try
            '接続文字を取得・設定・オープン
            If Not ConnectionSet(Nothing) Then
                Return 9
            End If

            'SQLタイムアウト時間を取得
            strTimeout = GetDBCommandTimeOutSet()

            Using cmd As New SqlClient.SqlCommand
                Dim trn As SqlClient.SqlTransaction = Con.BeginTransaction
                cmd.Connection = Con
                cmd.Transaction = trn

                '請求情報の整合チェック処理
                paramList = chkSeikyu(CrtDate, strTimeout, 3)

                ' Any failure here leaves flgResult False, which skips the surplus steps and
                ' reaches the rollback.
                flgResult = com.fncdelNyukin(cmd, paramList.Rows(0), CrtDate, strTimeout)

                If flgResult Then
                    ' _flgSurplus is set only when the user answered Yes to Q0111 while deleting.
                    ' In that case the deleted payment's amount is kept as a new surplus in place
                    ' of its earlier surplus rows.
                    If _flgSurplus Then
                        Dim _dt As DataTable
                        ' setPara only reads the form, so building it before delSurplus is
                        ' harmless. In this branch, unlike insert and update, the table goes to
                        ' insSurplus without passing through setSurpluPara.
                        _dt = setPara(CrtDate, strTimeout, 3)
                        flgResult = com.delSurplus(cmd, paramList)
                        If flgResult Then
                            flgResult = com.insSurplus(cmd, _dt)
                        End If
                    Else
                        flgResult = com.delSurplus(cmd, paramList)
                    End If
                End If

                If flgResult Then
                    trn.Commit()
                    Return 0
                Else
                    trn.Rollback()
                    Return 9
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace.ToString)
            Return 9
        Finally
            'コネクションクローズ
            ConnectionClose()
        End Try

    End Function
#End Region

#Region "請求情報確認"
    ''' <summary>
    ''' Gathers the billing line, the payment and the user stamps into one row for Common's payment
    ''' routines. The intMode parameter shadows the field, and callers pass the matching mode.
    ''' </summary>
    Private Function chkSeikyu(_createDate As Date, _strTimeout As String, intMode As Integer) As DataTable
        'パラメータテーブル
        Dim paraTable As New DataTable
        paraTable.Columns.Add("SEIKYU_ID")
        paraTable.Columns.Add("SEIKYU_SEQ_NO")
        paraTable.Columns.Add("KINGAKU", GetType(Decimal))
        paraTable.Columns.Add("TAX_GAKU", GetType(Decimal))
        paraTable.Columns.Add("NYUKIN_ITEM")
        paraTable.Columns.Add("NYUKIN_ID")
        paraTable.Columns.Add("NYUKIN_SEQ")
        paraTable.Columns.Add("NYUKIN_GAKU")
        paraTable.Columns.Add("NYUKIN_KBN")
        paraTable.Columns.Add("MISHU")
        paraTable.Columns.Add("KYS_ID")
        paraTable.Columns.Add("KEIYAKU_ID", GetType(String))
        paraTable.Columns.Add("KY_SEQ", GetType(String))
        paraTable.Columns.Add("SEIKYUSAKI_ID", GetType(String))
        paraTable.Columns.Add("CREATEID", GetType(String))
        paraTable.Columns.Add("CREATEDATE", GetType(DateTime))
        paraTable.Columns.Add("UPDATEID", GetType(String))
        paraTable.Columns.Add("UPDATETIME", GetType(DateTime))
        paraTable.Columns.Add("TIMEOUT", GetType(String))

        Dim _row As DataRow

        _row = paraTable.NewRow()
        _row.Item("SEIKYU_ID") = txtSeikyu_id.Text
        _row.Item("SEIKYU_SEQ_NO") = txtSeikyu_seq.Text

        ' For insert or delete with an overpayment, KINGAKU is billed minus already paid, so
        ' 100,000 − 50,000 = 50,000. Otherwise it is the entered amount, with its text parsed into
        ' the Decimal column.
        If intMode = 1 Or intMode = 3 Then
            If Decimal.Parse(lblMishu_gaku.Text) < 0 Then
                _row.Item("KINGAKU") = Decimal.Parse(lblSeikyu_gaku.Text) - Decimal.Parse(lblNyukin_End_gaku.Text)
                _row.Item("MISHU") = Decimal.Parse(lblSeikyu_gaku.Text) - Decimal.Parse(lblNyukin_End_gaku.Text)
            Else
                _row.Item("KINGAKU") = txtNyukin_gaku.Text
                _row.Item("MISHU") = txtNyukin_gaku.Text
            End If
        End If

        ' Update sends the change rather than the new total: previous 30,000 and new 50,000 gives
        ' 20,000. With an overpayment it sends billed plus tax minus the total already paid instead.
        If intMode = 2 Then
            If Decimal.Parse(lblMishu_gaku.Text) < 0 Then
                _row.Item("KINGAKU") = Decimal.Parse(lblSeikyu_gaku.Text) + Decimal.Parse(lblTax_gaku.Text) - Decimal.Parse(lblNyukin_End_gaku.Text)
                _row.Item("MISHU") = Decimal.Parse(lblSeikyu_gaku.Text) + Decimal.Parse(lblTax_gaku.Text) - Decimal.Parse(lblNyukin_End_gaku.Text)
            Else
                _row.Item("KINGAKU") = (Decimal.Parse(txtNyukin_gaku.Text)) - (Decimal.Parse(txtNyukin_gaku_pre.Text))
                _row.Item("MISHU") = (Decimal.Parse(txtNyukin_gaku.Text)) - (Decimal.Parse(txtNyukin_gaku_pre.Text))
            End If
        End If

        ' Tax is always sent as 0. NYUKIN_GAKU always carries the full entered amount, whatever
        ' the mode.
        _row.Item("TAX_GAKU") = 0
        _row.Item("NYUKIN_ITEM") = lblSeikyu_item.Text
        _row.Item("NYUKIN_ID") = txtNyukin_id.Text
        _row.Item("NYUKIN_SEQ") = txtNyukin_seq.Text
        ' A blank amount makes Decimal.Parse throw here; every caller runs this inside its Try, so
        ' the save returns 9.
        _row.Item("NYUKIN_GAKU") = Decimal.Parse(txtNyukin_gaku.Text)
        _row.Item("NYUKIN_KBN") = cmbNyukin_kbn.SelectedValue
        _row.Item("KYS_ID") = lblKys_id.Text
        _row.Item("KEIYAKU_ID") = txtKeiyaku_id.Text
        _row.Item("KY_SEQ") = txtKyseq.Text
        _row.Item("SEIKYUSAKI_ID") = lblSeikyusaki_id.Text

        _row.Item("CREATEID") = sLoginInfo.LoginUserID
        _row.Item("CREATEDATE") = _createDate
        _row.Item("UPDATEID") = sLoginInfo.LoginUserID
        _row.Item("UPDATETIME") = _createDate
        _row.Item("TIMEOUT") = _strTimeout

        paraTable.Rows.Add(_row)

        Return paraTable
    End Function
#End Region


    ''' <summary>
    ''' Marks the form dirty for any change of the payment date, even when setEvent did not reach
    ''' this picker.
    ''' </summary>
    Private Sub txtNyukinhi_ValueChanged(sender As Object, e As EventArgs) Handles txtNyukinhi.ValueChanged
        _flgDirty = True
    End Sub
#End Region

    ''' <summary>
    ''' Copies the chosen surplus's balance into the amount and recalculates the remaining balance.
    ''' </summary>
    Private Sub cmbSurplus_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmbSurplus.SelectionChangeCommitted
        Try
            ' The empty choice has a DBNull value whose text is blank, which clears the amount
            ' without recalculating. A Nothing value would throw here and be shown by the catch.
            If Not String.IsNullOrWhiteSpace(cmbSurplus.SelectedValue.ToString) Then
                ' Skips the 20 characters of label and date in the display text, leaving the
                ' formatted balance, such as "19,000".
                txtNyukin_gaku.Text = cmbSurplus.Text.Substring(20)
                Call calc()
            Else
                txtNyukin_gaku.Text = ""
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
