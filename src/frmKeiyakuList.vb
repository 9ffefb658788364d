' Lists T_KEIYAKU rows in dgvKeiyakuList, keeping only the highest KY_SEQ per KEIYAKU_ID, joined
' with BUKKEN, ROOM, KYS, owner, user and T_KEIYAKU_CANCEL data, and opens entry forms to insert,
' update or delete those rows or their cancel records. Validating handlers check each typed code
' against its master table. BtnSearch_Click then turns the filled conditions into a SQL string
' with a matching parameter table and binds the result to the grid. The selected row's key is kept
' in lblRow so the selection can be restored after a search or a sort, and the last search values
' are kept in _arrSearch to prefill a new entry. Opening any child form disables this form, and
' disposing this form re-enables the parent passed to the constructor.
Imports System.ComponentModel
Imports System.Text

Public Class frmKeiyakuList

    ''' <summary>
    ''' Set once in the constructor; Load compares it with FormMode.KeiyakuListMode to decide
    ''' whether search conditions are copied from the parent and a search runs straight away.
    ''' </summary>
    Private ReadOnly _intMode As Integer                     'フォームモード
    Private ReadOnly _log4netLogName As String = "契約一覧"  'ログ用名前

    ''' <summary>
    ''' Captured in the constructor after the optional title change, then passed as the screen name
    ''' to every operation log and message box on this form.
    ''' </summary>
    Private _strDefaultFormText As String

    ''' <summary>
    ''' The calling form; the Disposed handler sets its Enabled back to True, so it must not be
    ''' Nothing.
    ''' </summary>
    Private _frm As Form                                    '親フォーム
    Private _frmKeiyakuEnt As frmKeiyakuEnt
    ''' <summary>
    ''' Only assigned when the parent's Name is "frmOshiraseList"; Load reads its date and target
    ''' controls in KeiyakuListMode.
    ''' </summary>
    Private _frmOshiraseList As frmOshiraseList

    ''' <summary>
    ''' These three flags are checked by the picker buttons before a picker form is opened, and are
    ''' exposed through public properties so other code can set them.
    ''' </summary>
    Private _ShowOwnerKensaku As Boolean = False            '家主検索画面呼出フラグ
    Private _ShowUserKensaku As Boolean = False             '利用者検索画面呼出フラグ
    Private _ShowKYSKensaku As Boolean = False              '契約者検索画面呼出フラグ
    ''' <summary>
    ''' The BUKKEN number seen at the last validation; ctlRoomNo compares it with the current text
    ''' to decide whether the room number must be cleared.
    ''' </summary>
    Private _beforeBukkenNo As String = ""                  '検索物件番号
    ''' <summary>
    ''' Set by chkKaiyakuExist when its query throws, because that function then also returns False;
    ''' btnCancelIns reads it so a failed query is not treated as "no cancel record".
    ''' </summary>
    Private _kaiyakuChkError As Boolean = False             '解約情報確認エラーフラグ
    Dim sKeiyakuList As CommonStruct.KeiyakuList = New CommonStruct.KeiyakuList
    Public Property sUserMst As CommonStruct.UserMst = New CommonStruct.UserMst
    Public Property sKYSMst As CommonStruct.KYSMst = New CommonStruct.KYSMst

    ''' <summary>
    ''' Seven slots, indexes 0 to 6, filled after each successful query and cleared by
    ''' btnClear_Click; btnIns_Click passes them in this order to frmKeiyakuEnt as prefill values.
    ''' </summary>
    Public _arrSearch(6) As String

    Public Sub New(frmOya As Form,
                   mode As Integer)
        ' Stored before InitializeComponent so the mode is fixed before any designer-created
        ' control can raise an event.
        _intMode = mode

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        _frm = frmOya
        ' Mode 0 gets a fixed title; every other mode keeps the title set by the designer.
        If _intMode.CompareTo(0) = 0 Then
            Me.Text = "契約一覧"
        End If
        _strDefaultFormText = Me.Text
        ' The cast is only done when the parent's Name matches, so _frmOshiraseList stays Nothing
        ' for any other caller.
        If _frm.Name = "frmOshiraseList" Then
            _frmOshiraseList = CType(frmOya, frmOshiraseList)
        End If

        '各列の固定設定
        For i As Integer = 0 To 3
            ' Setting Frozen on columns 0 through 3 keeps the first four grid columns in view
            ' while the user scrolls horizontally.
            dgvKeiyakuList.Columns(i).Frozen = True
        Next
    End Sub

    ''' <summary>
    ''' Shared by the whole class rather than each instance, and reached only through the
    ''' FormInstance property.
    ''' </summary>
    Private Shared _formInstance As frmKeiyakuList

    Public Property ShowOwnerKensaku() As Boolean
        Get
            Return _ShowOwnerKensaku
        End Get
        Set(ByVal value As Boolean)
            _ShowOwnerKensaku = value
        End Set
    End Property

    Public Property ShowUserKensaku() As Boolean
        Get
            Return _ShowUserKensaku
        End Get
        Set(ByVal value As Boolean)
            _ShowUserKensaku = value
        End Set
    End Property

    Public Property ShowKYSKensaku() As Boolean
        Get
            Return _ShowKYSKensaku
        End Get
        Set(ByVal value As Boolean)
            _ShowKYSKensaku = value
        End Set
    End Property

    Public Shared Property FormInstance As frmKeiyakuList
        Get
            Return _formInstance
        End Get
        Set(ByVal Value As frmKeiyakuList)
            _formInstance = Value
        End Set
    End Property

    'フォーム終了
    Private Sub FrmKeiyakuList_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Undoes the Enabled = False that a parent sets on itself before showing this form.
        _frm.Enabled = True
        Me.Close()
    End Sub

    '閉じるボタン押下
    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        Dim SelectedRowCount = dgvKeiyakuList.SelectedRows.Count

        Me.Close()

    End Sub

    Private Sub FrmKeiyakuList_KeyDown(sender As Object, e As KeyEventArgs)
        ' The active control's ToString text is checked instead of its type, so a grid or a
        ' control whose text contains "dgv" is matched by substring.
        Dim active = Me.ActiveControl
        Dim activeClass As String = ""

        If active IsNot Nothing Then
            activeClass = active.ToString()
        End If

        ' Enter is left alone inside a grid so the grid keeps its own Enter behaviour; elsewhere
        ' Enter moves focus forward and Shift+Enter moves it back, like Tab and Shift+Tab.
        If (activeClass.Contains("DataGridView") Or activeClass.Contains("dgv")) Then
        ElseIf e.KeyCode = Keys.Enter Then
            Me.ProcessTabKey(Not e.Shift)
            e.Handled = True
        End If

    End Sub

    Private Sub FrmKeiyakuList_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim sStart As String                'ログメッセージ編集用
        Dim msg As New CommonMsg 'メッセージに関する処理
        ' The form opens at the top-left corner of the screen.
        Me.Top = 1
        Me.Left = 1

        ' KeyPreview lets the form-level KeyDown handler see keys before the focused control does.
        Me.KeyPreview = True
        ' イベントに登録
        AddHandler Me.KeyDown, AddressOf Me.FrmKeiyakuList_KeyDown

        ' Only direct children of the form are scanned, so a TextBox inside a panel or group box
        ' gets no KeyPress handler from this loop. Boxes with IME disabled get the numeric filter
        ' and all others get the general one.
        For Each obj As Control In Controls
            If TypeOf obj Is TextBox Then
                If CType(obj, TextBox).ImeMode = ImeMode.Disable Then
                    AddHandler CType(obj, TextBox).KeyPress, AddressOf NumericText_KeyPress
                Else
                    AddHandler CType(obj, TextBox).KeyPress, AddressOf TextBox_KeyPress
                End If
            End If
        Next

        'ログ設定取得
        CreateCustomLog(_log4netLogName)



        ' If the start log cannot be written, Load stops before the combo boxes are filled and the
        ' controls are reset.
        If FuncOperationLog(CreateOperationLog(OperationMode.InfoLog, _strDefaultFormText, "処理開始")) = False Then
            Exit Sub
        End If

        ' SetComboBox must run before ClearDisp, because ClearDisp sets SelectedIndex to 0 or 1
        ' and that throws on a ComboBox with too few items.
        Call SetComboBox()
        lstROOM_NO.Items.Clear()
        Call ClearDisp()
        ' Buttons that act on a selected row, the room controls and the grid itself stay disabled
        ' until a search returns rows.
        ClearDataGridList(dgvKeiyakuList.DataSource)
        'ボタンコントロール（非活性）
        Me.btnCsv.Enabled = False
        Me.btnKeiyakuUpd.Enabled = False
        Me.btnKeiyakuDel.Enabled = False
        Me.btnCancelIns.Enabled = False
        Me.btnCancelUpd.Enabled = False
        Me.btnCancelDel.Enabled = False

        Me.txtRoomNo.Enabled = False
        Me.btnLst.Enabled = False
        Me.lstROOM_NO.Enabled = False

        Me.dgvKeiyakuList.Enabled = False

        Select Case _intMode
            Case FormMode.KeiyakuListMode
                cmbKensakuTaisho.SelectedIndex = 3
                cmbKensakuKbn.SelectedIndex = 5

                '期間区分の引継ぎ
                If _frmOshiraseList.cmbDATE_KBN.Text = "月別" Then
                    ' Month mode searches the twelve months that end with the parent's month. For
                    ' month 4, From is day 1 of month 5 of the previous year, and To is day 1 of
                    ' month 5 minus one day, which is the last day of month 4.
                    txtKensakubi_From.Text = CStr(DateTime.Parse(_frmOshiraseList.txtTAISHO_DATE.Text & "/1").AddMonths(-11))
                    txtKensakubi_To.Value = DateTime.Parse(_frmOshiraseList.txtTAISHO_DATE.Text & "/1").AddMonths(1).AddDays(-1)
                ElseIf _frmOshiraseList.cmbDATE_KBN.Text = "年別" Then
                    ' Year mode uses the fixed format pattern to produce the first and last day of
                    ' the parent's year.
                    txtKensakubi_From.Text = Microsoft.VisualBasic.Strings.Format(_frmOshiraseList.txtTAISHO_DATE.Value, "yyyy/01/01")
                    txtKensakubi_To.Text = Microsoft.VisualBasic.Strings.Format(_frmOshiraseList.txtTAISHO_DATE.Value, "yyyy/12/31")
                End If

                '対象区分の引継ぎ
                If _frmOshiraseList.cmbTAISHO_KBN.Text = "物件別" Then
                    txtBukkenNo.Text = _frmOshiraseList.txtTAISHO_NO.Text
                ElseIf _frmOshiraseList.cmbTAISHO_KBN.Text = "家主別" Then
                    ' lblOwnerID is set after ClearDisp has blanked the labels, so the owner
                    ' filter survives into the search that follows.
                    lblOwnerID.Text = _frmOshiraseList.txtTAISHO_NO.Text
                End If
                btnClear.Enabled = False
                ' The search runs with Load's own sender and arguments; Clear is disabled so the
                ' copied conditions cannot be wiped in this mode.
                Call BtnSearch_Click(sender, e)
        End Select

    End Sub

    Sub BtnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim msg As New CommonMsg 'メッセージに関する処理
        Dim sbSQL As New StringBuilder
        Dim dtList As DataTable
        Dim dtParams As DataTable
        Dim sLogName As String
        ' The logger is named after the running method and receives the executed SQL and any
        ' exception message.
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(Reflection.MethodBase.GetCurrentMethod().Name)
        Dim sMsg As String                     'メッセージ編集用

        'ログ設定取得
        CreateCustomLog(_log4netLogName)

        '検索処理開始
        If FuncOperationLog(CreateOperationLog(OperationMode.InfoLog, _strDefaultFormText, "検索処理開始")) = False Then
            Exit Sub
        End If

        Try
            ' ChkSerchExec shows its own message, so this method simply stops when it returns
            ' False.
            If ChkSerchExec() = False Then Exit Sub

            dtParams = CreateParamDataTable()

            sbSQL.Append("SELECT")
            sbSQL.Append("  BKN.BUKKEN_NO   AS BUKKEN_NO, ")
            sbSQL.Append("  BKN.BUKKEN_MEI  AS BUKKEN_MEI, ")
            sbSQL.Append("  RM.ROOM_NO      AS ROOM_NO, ")
            sbSQL.Append("  KYS.KYS_MEI     AS KYS_MEI, ")
            sbSQL.Append("  KCLS.KBN_MEI    AS KEIYAKU_CLASS, ")
            sbSQL.Append("  KSTS.KBN_MEI    AS KEIYAKU_STATUS, ")
            sbSQL.Append("  FORMAT(KY.KEIYAKU_DATE, 'yyyy/MM/dd') AS KEIYAKU_DATE, ")
            sbSQL.Append("  FORMAT(KY.KEIYAKU_KIKAN_FROM, 'yyyy/MM/dd') AS KEIYAKU_KIKAN_FROM, ")
            sbSQL.Append("  FORMAT(KY.KEIYAKU_KIKAN_TO, 'yyyy/MM/dd') AS KEIYAKU_KIKAN_TO, ")
            sbSQL.Append("  FORMAT(KY.RENEW_NOTICE_YOTEI_DATE, 'yyyy/MM/dd') AS RENEW_NOTICE_YOTEI_DATE, ")
            sbSQL.Append("  FORMAT(KCL.CANCEL_DATE, 'yyyy/MM/dd') AS CANCEL_DATE, ")
            sbSQL.Append("  BCLS.KBN_MEI    AS BK_CLASS, ")
            sbSQL.Append("  KTNT.USER_MEI   AS KTANTO_MEI, ")
            sbSQL.Append("  STNT.USER_MEI   AS STANTO_MEI, ")
            sbSQL.Append("  HGS.HOSHO_GYS_MEI AS HOSYO_GYS_MEI, ")
            sbSQL.Append("  OW.OWNER_MEI    AS OWNER_MEI, ")
            sbSQL.Append("  ISNULL(KY.BIKO1, '') +ISNULL(KY.BIKO2, '') AS BIKO, ")
            sbSQL.Append("  KY.BUKKEN_ID    AS BUKKEN_ID, ")
            sbSQL.Append("  KY.ROOM_ID      AS ROOM_ID, ")
            sbSQL.Append("  KY.KYS_ID       AS KYS_ID, ")
            sbSQL.Append("  KY.KEIYAKU_ID   AS KEIYAKU_ID, ")
            sbSQL.Append("  KY.KY_SEQ       AS KY_SEQ, ")
            sbSQL.Append("  KY.KY_RENEW_SEQ AS KY_RENEW_SEQ, ")
            sbSQL.Append("  KY.KY_UPD_SEQ   AS KY_UPD_SEQ ")
            sbSQL.Append("FROM ")
            ' The derived table KY keeps one row per KEIYAKU_ID: the row whose KY_SEQ equals the
            ' maximum for that id. With KY_SEQ values 1, 2 and 3 for one id, only the row with
            ' KY_SEQ 3 is listed.
            sbSQL.Append("  (SELECT x.* FROM T_KEIYAKU x ")
            sbSQL.Append("             INNER JOIN (SELECT y.KEIYAKU_ID, MAX(y.KY_SEQ) KY_SEQ ")
            sbSQL.Append("              FROM T_KEIYAKU y ")
            sbSQL.Append("             GROUP BY y.KEIYAKU_ID) z ")
            sbSQL.Append("                     ON x.KEIYAKU_ID = z.KEIYAKU_ID AND x.KY_SEQ = z.KY_SEQ) KY ")
            ' T_KEIYAKU_TENANT is joined only when a KYS id is entered, because only the
            ' KYT.KYS_ID filter added later refers to the KYT alias; the two conditions must stay
            ' identical.
            If String.IsNullOrWhiteSpace(txtKysId.Text) = False Then
                sbSQL.Append("  INNER JOIN T_KEIYAKU_TENANT KYT  ON KY.KEIYAKU_ID = KYT.KEIYAKU_ID AND KY.KY_SEQ = KYT.KY_SEQ")
            End If
            sbSQL.Append("  INNER JOIN M_KYS            KYS  ON KY.KYS_ID = KYS.KYS_ID ")
            sbSQL.Append("  INNER JOIN T_BUKKEN         BKN  ON KY.BUKKEN_ID = BKN.BUKKEN_ID ")
            sbSQL.Append("  INNER JOIN T_ROOM           RM   ON KY.BUKKEN_ID = RM.BUKKEN_ID AND KY.ROOM_ID = RM.ROOM_ID ")
            ' Value 3 turns the cancel join into an INNER JOIN, so only rows that have a
            ' T_KEIYAKU_CANCEL match are returned; any other value keeps the join optional.
            If cmbKensakuTaisho.SelectedValue = 3 Then
                sbSQL.Append("  INNER JOIN T_KEIYAKU_CANCEL  KCL  ON KY.KEIYAKU_ID = KCL.KEIYAKU_ID AND KY.KY_SEQ = KCL.KY_SEQ")
            Else
                sbSQL.Append("  LEFT JOIN T_KEIYAKU_CANCEL  KCL  ON KY.KEIYAKU_ID = KCL.KEIYAKU_ID AND KY.KY_SEQ = KCL.KY_SEQ")
            End If
            ' KCL2 contains only cancel rows whose CANCEL_DATE is before today, and it is joined
            ' only for value 1; the Keiyakuchu filter below refers to the KCL2 alias.
            If cmbKensakuTaisho.SelectedValue = 1 Then
                sbSQL.Append("  LEFT JOIN ")
                sbSQL.Append("    (SELECT * ")
                sbSQL.Append("     FROM T_KEIYAKU_CANCEL ")
                sbSQL.Append("     WHERE CANCEL_DATE < CONVERT(date,GETDATE()) ")
                sbSQL.Append("    ) KCL2 ON KY.KEIYAKU_ID = KCL2.KEIYAKU_ID AND  KY.KY_SEQ = KCL2.KY_SEQ  ")
            End If

            sbSQL.Append("  LEFT JOIN M_HOSHO_GYS       HGS  ON KY.HOSHO_GYS_ID = HGS.HOSHO_GYS_ID ")
            sbSQL.Append("  LEFT JOIN M_OWNER           OW   ON BKN.OWNER_ID = OW.OWNER_ID ")
            sbSQL.Append("  LEFT JOIN M_USER            KTNT ON KY.KEIYAKU_TANTO_ID = KTNT.USER_ID ")
            sbSQL.Append("  LEFT JOIN M_USER            STNT ON KY.SEIKYU_TANTO_ID = STNT.USER_ID ")
            ' Each M_KBN subquery restricts the code table to one KBN_KIND, so a KBN_CD shared by
            ' different kinds cannot match the wrong name.
            sbSQL.Append("  LEFT JOIN (SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND = " & KbnKind.KeiyakuStatus & ") KSTS ON KY.KEIYAKU_STATUS=KSTS.KBN_CD ")
            sbSQL.Append("  LEFT JOIN (SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND = " & KbnKind.KeiyakuClass & ") KCLS ON KY.KEIYAKU_CLASS_CD=KCLS.KBN_CD ")
            sbSQL.Append("  LEFT JOIN (SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND = " & KbnKind.BukkenClass & ")  BCLS ON BKN.BK_CLASS_CD=BCLS.KBN_CD ")
            ' Logically deleted T_KEIYAKU rows are excluded for every search.
            sbSQL.Append(" WHERE KY.DFG = " & DeleteFlg.False)
            ' Searches for other values of the target combo get no extra filter here beyond the
            ' join choice made above.
            Select Case cmbKensakuTaisho.SelectedValue
                Case KensakuTaishoKbn.Kokuchizumi   '御通知済
                    sbSQL.Append(" AND KY.RENEW_NOTICE_YOTEI_DATE IS NOT NULL AND KCL.CANCEL_RCPT_DATE IS NULL")
                Case KensakuTaishoKbn.Kaiyakuzumi   '解約済
                    sbSQL.Append(" AND KCL.CANCEL_RCPT_DATE IS NOT NULL ")
                Case KensakuTaishoKbn.Keiyakuchu    '契約中
                    sbSQL.Append(" AND KCL2.KEIYAKU_ID IS NULL ")
                    sbSQL.Append(" AND KY.KEIYAKU_STATUS = " & KeiyakuStatus.Keiyakuzumi)
            End Select

            ' The date filter depends on the chosen date column; From and To are each optional,
            ' and only the bounds that were entered become conditions.
            If String.IsNullOrWhiteSpace(cmbKensakuKbn.SelectedValue) = False Then
                Select Case cmbKensakuKbn.SelectedValue
                    Case KensakuKbn.Keiyakuhi    '契約日
                        If String.IsNullOrWhiteSpace(txtKensakubi_From.Text) = False Then
                            sbSQL.Append(" AND KY.KEIYAKU_DATE >= @KENSAKUBI_FROM ")
                        End If
                        If String.IsNullOrWhiteSpace(txtKensakubi_To.Text) = False Then
                            sbSQL.Append(" AND KY.KEIYAKU_DATE <= @KENSAKUBI_TO ")
                        End If
                    Case KensakuKbn.KeiyakuKikanKaishibi    '契約期間開始日
                        If String.IsNullOrWhiteSpace(txtKensakubi_From.Text) = False Then
                            sbSQL.Append(" AND KY.KEIYAKU_KIKAN_FROM >= @KENSAKUBI_FROM ")
                        End If
                        If String.IsNullOrWhiteSpace(txtKensakubi_To.Text) = False Then
                            sbSQL.Append(" AND KY.KEIYAKU_KIKAN_FROM <= @KENSAKUBI_TO ")
                        End If
                    Case KensakuKbn.KeiyakuKikanShuryobi    '契約期間終了日
                        If String.IsNullOrWhiteSpace(txtKensakubi_From.Text) = False Then
                            sbSQL.Append(" AND KY.KEIYAKU_KIKAN_TO >= @KENSAKUBI_FROM ")
                        End If
                        If String.IsNullOrWhiteSpace(txtKensakubi_To.Text) = False Then
                            sbSQL.Append(" AND KY.KEIYAKU_KIKAN_TO <= @KENSAKUBI_TO ")
                        End If
                    Case KensakuKbn.KoushinTsuchiYoteibi    '更新通知予定日
                        If String.IsNullOrWhiteSpace(txtKensakubi_From.Text) = False Then
                            sbSQL.Append(" AND KY.RENEW_NOTICE_YOTEI_DATE >= @KENSAKUBI_FROM ")
                        End If
                        If String.IsNullOrWhiteSpace(txtKensakubi_To.Text) = False Then
                            sbSQL.Append(" AND KY.RENEW_NOTICE_YOTEI_DATE <= @KENSAKUBI_TO ")
                        End If
                    Case KensakuKbn.Kaiyakuhi    '解約日
                        If String.IsNullOrWhiteSpace(txtKensakubi_From.Text) = False Then
                            sbSQL.Append(" AND KCL.CANCEL_DATE >= @KENSAKUBI_FROM ")
                        End If
                        If String.IsNullOrWhiteSpace(txtKensakubi_To.Text) = False Then
                            sbSQL.Append(" AND KCL.CANCEL_DATE <= @KENSAKUBI_TO ")
                        End If
                End Select
            End If
            ' Every filter below is added only when its input is filled, and the parameter block
            ' further down must use exactly the same tests, otherwise a placeholder would have no
            ' value or a value would go unused.
            If String.IsNullOrWhiteSpace(txtBukkenNo.Text) = False Then
                sbSQL.Append(" AND BKN.BUKKEN_NO = @BUKKEN_NO ")
            End If
            If String.IsNullOrWhiteSpace(txtBukkenMei.Text) = False Then
                sbSQL.Append(" AND BKN.BUKKEN_MEI LIKE @BUKKEN_MEI ")
            End If
            If String.IsNullOrWhiteSpace(txtBukkenMeiKana.Text) = False Then
                sbSQL.Append(" AND BKN.BUKKEN_MEI_KANA LIKE @BUKKENMEIKANA ")
            End If
            If String.IsNullOrWhiteSpace(txtRoomNo.Text) = False Then
                sbSQL.Append(" AND RM.ROOM_NO = @ROOM_NO ")
            End If
            If String.IsNullOrWhiteSpace(txtKysId.Text) = False Then
                sbSQL.Append(" AND KYT.KYS_ID = @KYS_ID ")
            End If
            If String.IsNullOrWhiteSpace(txtTantoId.Text) = False Then
                ' One assignee id matches rows where that user is either the KEIYAKU_TANTO_ID or
                ' the SEIKYU_TANTO_ID.
                sbSQL.Append(" AND (KY.KEIYAKU_TANTO_ID = @TANTO_ID OR KY.SEIKYU_TANTO_ID = @TANTO_ID ) ")
            End If
            ' The combo's Text decides whether to filter, but the SelectedValue is what is sent as
            ' the parameter.
            If String.IsNullOrWhiteSpace(cmbKeiyakuClass.Text) = False Then
                sbSQL.Append(" AND KY.KEIYAKU_CLASS_CD = @KEIYAKU_CLASS_CD ")
            End If
            If String.IsNullOrWhiteSpace(cmbBukkenClass.Text) = False Then
                sbSQL.Append(" AND BKN.BK_CLASS_CD = @BK_CLASS_CD ")
            End If
            If String.IsNullOrWhiteSpace(txtHosyoGaisya.Text) = False Then
                sbSQL.Append(" AND KY.HOSHO_GYS_ID = @HOSHO_GYS_ID ")
            End If
            If String.IsNullOrWhiteSpace(cmbKeiyakuRenewKbn.SelectedValue) = False Then
                sbSQL.Append(" AND KY.KEIYAKU_RENEW_FLG = @KEIYAKU_RENEW_FLG ")
            End If
            ' The owner filter uses the hidden lblOwnerID label, which is filled only by the
            ' frmOshiraseList handoff in Load.
            If String.IsNullOrWhiteSpace(lblOwnerID.Text) = False Then
                sbSQL.Append(" AND RM.OWNER_ID = @OWNER_ID ")
            End If
            sbSQL.Append(" ORDER BY KY.BUKKEN_ID,KY.ROOM_ID,KY.KEIYAKU_DATE")

            If String.IsNullOrWhiteSpace(txtBukkenNo.Text) = False Then
                AddParamDataTable(dtParams, "@BUKKEN_NO", SqlDbType.Int, txtBukkenNo.Text)
            End If
            If String.IsNullOrWhiteSpace(txtBukkenMei.Text) = False Then
                ' Both name fields are wrapped in percent signs for a contains match: "ABC"
                ' becomes "%ABC%".
                AddParamDataTable(dtParams, "@BUKKEN_MEI", SqlDbType.NVarChar, "%" & txtBukkenMei.Text & "%")
            End If
            If String.IsNullOrWhiteSpace(txtBukkenMeiKana.Text) = False Then
                AddParamDataTable(dtParams, "@BUKKENMEIKANA", SqlDbType.NVarChar, "%" & txtBukkenMeiKana.Text & "%")
            End If
            If String.IsNullOrWhiteSpace(txtRoomNo.Text) = False Then
                AddParamDataTable(dtParams, "@ROOM_NO", SqlDbType.VarChar, txtRoomNo.Text)
            End If
            If String.IsNullOrWhiteSpace(txtKysId.Text) = False Then
                AddParamDataTable(dtParams, "@KYS_ID", SqlDbType.Int, txtKysId.Text)
            End If
            If String.IsNullOrWhiteSpace(txtTantoId.Text) = False Then
                AddParamDataTable(dtParams, "@TANTO_ID", SqlDbType.VarChar, txtTantoId.Text)
            End If
            If String.IsNullOrWhiteSpace(cmbKeiyakuClass.Text) = False Then
                AddParamDataTable(dtParams, "@KEIYAKU_CLASS_CD", SqlDbType.VarChar, cmbKeiyakuClass.SelectedValue)
            End If
            If String.IsNullOrWhiteSpace(cmbBukkenClass.Text) = False Then
                AddParamDataTable(dtParams, "@BK_CLASS_CD", SqlDbType.VarChar, cmbBukkenClass.SelectedValue)
            End If
            If String.IsNullOrWhiteSpace(txtHosyoGaisya.Text) = False Then
                AddParamDataTable(dtParams, "@HOSHO_GYS_ID", SqlDbType.VarChar, txtHosyoGaisya.Text)
            End If
            If String.IsNullOrWhiteSpace(cmbKeiyakuRenewKbn.SelectedValue) = False Then
                AddParamDataTable(dtParams, "@KEIYAKU_RENEW_FLG", SqlDbType.VarChar, cmbKeiyakuRenewKbn.SelectedValue)
            End If
            If String.IsNullOrWhiteSpace(lblOwnerID.Text) = False Then
                AddParamDataTable(dtParams, "@OWNER_ID", SqlDbType.Int, lblOwnerID.Text)
            End If
            ' Date parameters are sent as yyyy/MM/dd strings typed as DateTime, with the same
            ' filled tests as the SQL conditions above.
            If String.IsNullOrWhiteSpace(cmbKensakuKbn.SelectedValue) = False Then
                If String.IsNullOrWhiteSpace(txtKensakubi_From.Text) = False Then
                    AddParamDataTable(dtParams, "@KENSAKUBI_FROM", SqlDbType.DateTime, Format(txtKensakubi_From.Value, "yyyy/MM/dd"))
                End If
                If String.IsNullOrWhiteSpace(txtKensakubi_To.Text) = False Then
                    AddParamDataTable(dtParams, "@KENSAKUBI_TO", SqlDbType.DateTime, Format(txtKensakubi_To.Value, "yyyy/MM/dd"))
                End If
            End If
            '処理中カーソルに変更
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            '契約一覧を取得する
            If dtParams.Rows.Count = 0 Then
                dtList = GetDataTable(sbSQL.ToString())
                sLogName = sbSQL.ToString
            Else
                dtList = GetDataTable(sbSQL.ToString, dtParams)
                sLogName = mdlCommandTextWithParameters
            End If

            '実行SQL文のログを取っておく
            logger.Info(sLogName)

            '保持パラメタ
            _arrSearch(0) = txtBukkenNo.Text
            _arrSearch(1) = txtRoomNo.Text
            _arrSearch(2) = txtKysId.Text
            _arrSearch(3) = txtTantoId.Text
            _arrSearch(4) = cmbKeiyakuClass.Text
            _arrSearch(5) = txtHosyoGaisya.Text
            _arrSearch(6) = cmbKeiyakuRenewKbn.Text

            '検索結果件数チェック
            If dtList.Rows.Count > 0 Then
                '検索結果有り.一覧を描画
                Me.dgvKeiyakuList.DataSource = dtList
            Else
                ' With no rows the grid is emptied, the row buttons and the grid are disabled, and
                ' the method returns before restoring the selection.
                If FuncOperationLog(CreateOperationLog(OperationMode.InfoLog, _strDefaultFormText, "表示するデータがありません。")) = False Then
                    Exit Sub
                End If
                '検索結果０件
                ClearDataGridList(dgvKeiyakuList.DataSource)
                msg.DispMsg("I0001", _strDefaultFormText)
                Me.btnCsv.Enabled = False
                Me.btnKeiyakuUpd.Enabled = False
                Me.btnKeiyakuDel.Enabled = False
                Me.btnCancelIns.Enabled = False
                Me.btnCancelUpd.Enabled = False
                Me.btnCancelDel.Enabled = False

                Me.dgvKeiyakuList.Enabled = False
                Exit Sub
            End If

            '選択行の把握
            Dim cnt As Integer
            ' lblRow holds -1 after ClearDisp or a sort, otherwise the last chosen key;
            ' Integer.Parse assumes it is numeric text.
            cnt = Integer.Parse(lblRow.Text)
            If Not cnt.Equals(-1) Then
                '前回選択行を選択
                For i As Integer = 0 To dgvKeiyakuList.Rows.Count - 1
                    ' Cell 20 is compared with lblRow, which btnUpd_Click and btnDel_Click fill
                    ' from colKeiyaku_id, so both must refer to the same grid column.
                    If lblRow.Text = dgvKeiyakuList.Rows(i).Cells(20).Value Then
                        dgvKeiyakuList.CurrentCell = dgvKeiyakuList(0, i)
                        Exit For
                    End If
                Next
            Else
                ' When lblRow is -1, nothing is selected, so the row buttons report an error until
                ' the user picks a row.
                dgvKeiyakuList.ClearSelection()
            End If

            'ボタンコントロール(活性)
            Me.btnCsv.Enabled = True
            Me.btnKeiyakuUpd.Enabled = True
            Me.btnKeiyakuDel.Enabled = True
            Me.btnCancelIns.Enabled = True
            Me.btnCancelUpd.Enabled = True
            Me.btnCancelDel.Enabled = True

            Me.dgvKeiyakuList.Enabled = True

            '件数取得ログ出力
            sLogName = dtList.Rows.Count & "件取得"
            ' The row count is logged as, for example, "25件取得" for twenty-five rows.
            If FuncOperationLog(CreateOperationLog(OperationMode.InfoLog, _strDefaultFormText, sLogName)) = False Then
                Exit Sub
            End If

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        Catch ex As Exception

            'エラーメッセージ
            msg.DispMsg("E0028", _strDefaultFormText, "物件情報の取得")

            'SQL例外ログ出力
            logger.Error(ex.Message)

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    Private Sub DgvKeiyakuList_DoubleClick(sender As Object, e As EventArgs) Handles dgvKeiyakuList.DoubleClick
        Dim msg As New CommonMsg 'メッセージに関する処理

        Dim sr As DataGridViewRow = dgvKeiyakuList.Rows(dgvKeiyakuList.CurrentRow.Index)

        ' The action goes ahead only when exactly one row is selected; the chosen key goes into
        ' lblRow so the same row can be found again after the child form's changes.
        If dgvKeiyakuList.SelectedRows.Count = 1 Then
            sr = dgvKeiyakuList.Rows(dgvKeiyakuList.CurrentRow.Index)
            lblRow.Text = dgvKeiyakuList.CurrentRow.Cells(20).Value
            SaveStruct(sr)
        Else
            msg.DispMsg("E0019", _strDefaultFormText)
            Exit Sub
        End If

        '契約精算の有無によって画面開き分け
        If String.IsNullOrWhiteSpace(dgvKeiyakuList.Rows(dgvKeiyakuList.CurrentRow.Index).Cells("colKaiyakubi").Value.ToString) Then
            Dim f As New frmKeiyakuEnt(Me, IntMode.Update_update, dgvKeiyakuList.Rows(dgvKeiyakuList.CurrentRow.Index).Cells("colKeiyaku_id").Value, dgvKeiyakuList.Rows(dgvKeiyakuList.CurrentRow.Index).Cells("colKy_seq").Value, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            f.Owner = Me
            f.Show()
        Else
            Dim f As New frmKaiyakuEnt(Me, IntMode.Update_update, dgvKeiyakuList.Rows(dgvKeiyakuList.CurrentRow.Index).Cells("colKeiyaku_id").Value, dgvKeiyakuList.Rows(dgvKeiyakuList.CurrentRow.Index).Cells("colKy_seq").Value, Nothing)
            f.Owner = Me
            f.Show()
        End If
        ' The list stays disabled while the child form is open; this form uses the same pattern
        ' with its own parent in the Disposed handler.
        Me.Enabled = False
    End Sub

    'データグリッドを選択、データを取得する
    Private Sub SaveStruct(r As DataGridViewRow)
        ' The arguments are positional and must match SetKeiyakuList's parameter order; the empty
        ' strings and the 0 fill fields the grid does not hold.
        sKeiyakuList.SetKeiyakuList(r.Cells(colBukken_no.Name).Value,
                                    r.Cells(colBukken_mei.Name).Value,
                                    "",
                                    r.Cells(colRoom_no.Name).Value,
                                    "",
                                    "",
                                    "",
                                    r.Cells(colKYS_mei.Name).Value,
                                    r.Cells(colKeiyaku_id.Name).Value,
                                    r.Cells(colBukken_id.Name).Value,
                                    r.Cells(colRoom_id.Name).Value,
                                    0,
                                    "",
                                    r.Cells(colKys_id.Name).Value,
                                    r.Cells(colKy_seq.Name).Value
                                    )

    End Sub

    Private Sub btnCsv_Click(sender As Object, e As EventArgs) Handles btnCsv.Click
        Dim cm As New Common
        cm.OutPutCsv(dgvKeiyakuList, _strDefaultFormText, True, 0)
    End Sub

    Private Sub BtnTantosya_Kensaku_Click(sender As Object, e As EventArgs) Handles btnTantosya_Kensaku.Click
        '①利用者一覧(単一選択モード)を呼び出し(複数まとめて一気には無し)
        If ShowUserKensaku = False Then
            Dim f As frmUser = New frmUser(Me, 0, -1, -1)
            f.Owner = Me
            f.Show()
            f.Activate()
        End If
        '②利用者一覧描画(自動)
        Me.Enabled = False
    End Sub

    Private Sub BtnKYS_Mei_Kensaku_Click(sender As Object, e As EventArgs) Handles btnKYS_Mei_Kensaku.Click
        '①契約者一覧(単一選択モード)を呼び出し
        If ShowKYSKensaku = False Then
            Dim f As frmKYSList = New frmKYSList(Me, 0, -1, -1, False)
            f.Owner = Me
            f.Show()
            f.Activate()
        End If

        '②契約者一覧描画(自動)
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' The parameter has no type, so KYSID and KYSMei are resolved late-bound at run time; any
    ''' object passed in must expose both members.
    ''' </summary>
    Public Sub txtKYS_ID_Edit(KYSMst)
        '契約者一覧から契約者IDを受け取る
        txtKysId.Text = KYSMst.KYSID      '契約者ID取得
        lblKysMei.Text = KYSMst.KYSMei    '契約者名取得
    End Sub

    Private Sub btnIns_Click(sender As Object, e As EventArgs) Handles btnKeiyakuIns.Click
        ' A new entry gets no KEIYAKU_ID or KY_SEQ, but it is given the seven saved search values
        ' in _arrSearch order.
        Dim f As New frmKeiyakuEnt(Me, IntMode.Insert, Nothing, Nothing, Nothing, _arrSearch(0), _arrSearch(1), _arrSearch(2), _arrSearch(3), _arrSearch(4), _arrSearch(5), _arrSearch(6))
        f.Owner = Me
        f.Show()
        Me.Enabled = False
    End Sub

    Private Sub btnUpd_Click(sender As Object, e As EventArgs) Handles btnKeiyakuUpd.Click
        Dim msg As New CommonMsg 'メッセージに関する処理
        If dgvKeiyakuList.SelectedRows.Count = 1 Then
            Dim sr As DataGridViewRow = dgvKeiyakuList.Rows(dgvKeiyakuList.CurrentRow.Index)
            ' Unlike the other handlers, this key is read by column name, so lblRow gets the
            ' colKeiyaku_id value.
            lblRow.Text = dgvKeiyakuList.CurrentRow.Cells(colKeiyaku_id.Name).Value
            SaveStruct(sr)
        Else
            msg.DispMsg("E0019", _strDefaultFormText)
            Exit Sub
        End If

        Dim f As New frmKeiyakuEnt(Me, IntMode.Update_update, dgvKeiyakuList.Rows(dgvKeiyakuList.CurrentRow.Index).Cells("colKeiyaku_id").Value, dgvKeiyakuList.Rows(dgvKeiyakuList.CurrentRow.Index).Cells("colKy_seq").Value, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        f.Owner = Me
        f.Show()
        Me.Enabled = False
    End Sub
    Private Sub btnDel_Click(sender As Object, e As EventArgs) Handles btnKeiyakuDel.Click
        Dim msg As New CommonMsg 'メッセージに関する処理
        If dgvKeiyakuList.SelectedRows.Count = 1 Then
            Dim sr As DataGridViewRow = dgvKeiyakuList.Rows(dgvKeiyakuList.CurrentRow.Index)
            lblRow.Text = dgvKeiyakuList.CurrentRow.Cells(colKeiyaku_id.Name).Value
            SaveStruct(sr)
        Else
            msg.DispMsg("E0019", _strDefaultFormText)
            Exit Sub
        End If

        Dim F As New frmKeiyakuEnt(Me, IntMode.Delete, dgvKeiyakuList.Rows(dgvKeiyakuList.CurrentRow.Index).Cells("colKeiyaku_id").Value, dgvKeiyakuList.Rows(dgvKeiyakuList.CurrentRow.Index).Cells("colKy_seq").Value, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
        F.Owner = Me
        F.Show()
        Me.Enabled = False
    End Sub
    Private Sub btnCancelIns_Click(sender As Object, e As EventArgs) Handles btnCancelIns.Click
        Dim msg As New CommonMsg 'メッセージに関する処理
        If dgvKeiyakuList.SelectedRows.Count = 1 Then
            Dim sr As DataGridViewRow = dgvKeiyakuList.Rows(dgvKeiyakuList.CurrentRow.Index)
            SaveStruct(sr)
        Else
            msg.DispMsg("E0019", _strDefaultFormText)
            Exit Sub
        End If

        ' The cancel record is looked up again in the database instead of reading the grid's
        ' cancel date, so a record added after the search is still found.
        Dim blnExist As Boolean = chkKaiyakuExist(dgvKeiyakuList.Rows(dgvKeiyakuList.CurrentRow.Index).Cells("colKeiyaku_id").Value, dgvKeiyakuList.Rows(dgvKeiyakuList.CurrentRow.Index).Cells("colKy_seq").Value)
        ' chkKaiyakuExist returns False when its query throws, so the error flag must be checked
        ' first; otherwise a failed lookup would open the insert form.
        If _kaiyakuChkError Then Exit Sub
        If blnExist = True Then
            msg.DispMsg("E0116", _strDefaultFormText, "解約情報", dgvKeiyakuList.Rows(dgvKeiyakuList.CurrentRow.Index).Cells("colKeiyaku_id").Value)
            Exit Sub
        Else
            Dim F As New frmKaiyakuEnt(Me, IntMode.Insert, dgvKeiyakuList.Rows(dgvKeiyakuList.CurrentRow.Index).Cells("colKeiyaku_id").Value, dgvKeiyakuList.Rows(dgvKeiyakuList.CurrentRow.Index).Cells("colKy_seq").Value, Nothing)
            F.Owner = Me
            F.Show()
            Me.Enabled = False
        End If

    End Sub

    Private Sub btnCancelUpd_Click(sender As Object, e As EventArgs) Handles btnCancelUpd.Click
        Dim msg As New CommonMsg 'メッセージに関する処理
        If dgvKeiyakuList.SelectedRows.Count = 1 Then
            Dim sr As DataGridViewRow = dgvKeiyakuList.Rows(dgvKeiyakuList.CurrentRow.Index)
            lblRow.Text = dgvKeiyakuList.CurrentRow.Cells(20).Value
            SaveStruct(sr)
        Else
            msg.DispMsg("E0019", _strDefaultFormText)
            Exit Sub
        End If

        ' Update and delete of a cancel record both require an existing T_KEIYAKU_CANCEL row for
        ' the selected KEIYAKU_ID and KY_SEQ.
        If chkKaiyakuExist(dgvKeiyakuList.Rows(dgvKeiyakuList.CurrentRow.Index).Cells("colKeiyaku_id").Value, dgvKeiyakuList.Rows(dgvKeiyakuList.CurrentRow.Index).Cells("colKy_seq").Value) = False Then
            msg.DispMsg("E0022", _strDefaultFormText, "解約情報")
            Exit Sub
        Else
            Dim f As New frmKaiyakuEnt(Me, IntMode.Update_update, dgvKeiyakuList.Rows(dgvKeiyakuList.CurrentRow.Index).Cells("colKeiyaku_id").Value, dgvKeiyakuList.Rows(dgvKeiyakuList.CurrentRow.Index).Cells("colKy_seq").Value, Nothing)
            f.Owner = Me
            f.Show()
            Me.Enabled = False
        End If
    End Sub

    Private Sub btnCancelDel_Click(sender As Object, e As EventArgs) Handles btnCancelDel.Click
        Dim msg As New CommonMsg 'メッセージに関する処理
        If dgvKeiyakuList.SelectedRows.Count = 1 Then
            Dim sr As DataGridViewRow = dgvKeiyakuList.Rows(dgvKeiyakuList.CurrentRow.Index)
            SaveStruct(sr)
        Else
            msg.DispMsg("E0019", _strDefaultFormText)
            Exit Sub
        End If

        If chkKaiyakuExist(dgvKeiyakuList.Rows(dgvKeiyakuList.CurrentRow.Index).Cells("colKeiyaku_id").Value, dgvKeiyakuList.Rows(dgvKeiyakuList.CurrentRow.Index).Cells("colKy_seq").Value) = False Then
            msg.DispMsg("E0022", _strDefaultFormText, "解約情報")
            Exit Sub
        Else
            Dim F As New frmKaiyakuEnt(Me, IntMode.Delete, dgvKeiyakuList.Rows(dgvKeiyakuList.CurrentRow.Index).Cells("colKeiyaku_id").Value, dgvKeiyakuList.Rows(dgvKeiyakuList.CurrentRow.Index).Cells("colKy_seq").Value, Nothing)
            F.Owner = Me
            F.Show()
            Me.Enabled = False
        End If
    End Sub

    Private Sub cmbKensakuKbn_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbKensakuKbn.SelectedIndexChanged
        ' Clearing the date type empties and locks both date boxes, so ChkSerchExec and
        ' BtnSearch_Click then add no date condition.
        If String.IsNullOrWhiteSpace(cmbKensakuKbn.Text) Then
            '期間を空にして、入力不可とする
            Me.txtKensakubi_From.Text = Nothing
            Me.txtKensakubi_From.Enabled = False
            Me.txtKensakubi_To.Text = Nothing
            Me.txtKensakubi_To.Enabled = False
        Else
            Me.txtKensakubi_From.Enabled = True
            Me.txtKensakubi_To.Enabled = True
        End If
    End Sub

    Private Sub TxtKysId_Validating(sender As Object, e As CancelEventArgs) Handles txtKysId.Validating
        Dim cc As New CommonControl 'コントロール全般に関する処理
        Dim msg As New CommonMsg 'メッセージに関する処理
        Dim strKYSMei = ""

        ' An empty id is accepted and leaves the name label blank; a filled id must resolve to a
        ' name, or focus stays in the box with its text selected.
        If String.IsNullOrWhiteSpace(txtKysId.Text) = False Then

            '契約者名を取得する
            strKYSMei = cc.GetKYSMei(txtKysId.Text, 0)
            '契約者名チェック
            If String.IsNullOrWhiteSpace(strKYSMei) = True Then
                'エラーメッセージ
                msg.DispMsg("E0100", _strDefaultFormText, txtKysId.Text, "契約者マスタ")
                e.Cancel = True
                CType(sender, System.Windows.Forms.TextBox).SelectAll()
            End If
        End If
        ' The label is written even when validation is cancelled, so an unknown id leaves the name
        ' label empty.
        lblKysMei.Text = strKYSMei
    End Sub

    Private Sub TxtTantoId_Validating(sender As Object, e As CancelEventArgs) Handles txtTantoId.Validating
        Dim cc As New CommonControl 'コントロール全般に関する処理
        Dim msg As New CommonMsg 'メッセージに関する処理
        Dim strTantoMei = ""

        If String.IsNullOrWhiteSpace(txtTantoId.Text) = False Then

            '担当者名を取得する
            strTantoMei = cc.GetTantoMei(txtTantoId.Text, 0)
            '担当者名チェック
            If String.IsNullOrWhiteSpace(strTantoMei) = True Then
                'エラーメッセージ
                msg.DispMsg("E0100", _strDefaultFormText, txtTantoId.Text, "ユーザマスタ")
                e.Cancel = True
                CType(sender, System.Windows.Forms.TextBox).SelectAll()
            End If
        End If
        lblTantoMei.Text = strTantoMei
    End Sub

    Private Sub TxtHosyoGaisya_Validating(sender As Object, e As CancelEventArgs) Handles txtHosyoGaisya.Validating
        Dim cc As New CommonControl 'コントロール全般に関する処理
        Dim msg As New CommonMsg 'メッセージに関する処理
        Dim strHosyoGys = ""

        If String.IsNullOrWhiteSpace(txtHosyoGaisya.Text) = False Then

            '家賃保証会社を取得する
            strHosyoGys = cc.GetHoshoGysMei(txtHosyoGaisya.Text)
            '家賃保証会社名チェック
            If String.IsNullOrWhiteSpace(strHosyoGys) = True Then
                'エラーメッセージ
                msg.DispMsg("E0100", _strDefaultFormText, txtHosyoGaisya.Text, "保証会社マスタ")
                e.Cancel = True
                CType(sender, System.Windows.Forms.TextBox).SelectAll()
            End If
        End If
        lblHosyoGaisyaMei.Text = strHosyoGys
    End Sub

    'バリデーションチェック
    Private Function ChkSerchExec()
        Dim cc As New CommonControl 'コントロール全般に関する処理
        Dim msg As New CommonMsg 'メッセージに関する処理

        ' Rules apply only when a date type is chosen: at least one of From and To must be filled,
        ' and a filled From must not be after To. For example, From day 10 with To day 5 fails and
        ' focus moves to From.
        If String.IsNullOrWhiteSpace(cmbKensakuKbn.Text) = False Then
            '日付検索区分が指定されている場合
            If String.IsNullOrWhiteSpace(txtKensakubi_From.Text) = True And String.IsNullOrWhiteSpace(txtKensakubi_To.Text) = True Then
                'エラーメッセージ
                msg.DispMsg("E0002", _strDefaultFormText, "日付")
                Return False
            End If
            '期間（自）が入力されている場合、期間（自）≦期間（至）であること
            If String.IsNullOrWhiteSpace(txtKensakubi_From.Text) = False Then
                If txtKensakubi_From.Value > txtKensakubi_To.Value Then
                    'エラーメッセージ
                    msg.DispMsg("E0101", _strDefaultFormText, "検索日")
                    txtKensakubi_From.Focus()
                    Return False
                End If
            End If
        End If

        Return True
    End Function

    '解約情報が存在する場合、Trueを返す
    Private Function chkKaiyakuExist(ByVal _KEIYAKU_ID As String, ByVal _KY_SEQ As String) As Boolean
        Const _THIS_METHOD_NAME As String = NameOf(chkKaiyakuExist)  ' メソッド名
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(Reflection.MethodBase.GetCurrentMethod().Name)
        Dim msg As New CommonMsg 'メッセージに関する処理
        Dim sLogName As String   ' ログ出力名

        '例外が発生する可能性がある処理を記述
        _kaiyakuChkError = False
        Try
            Dim sbSql As New StringBuilder
            Dim dtResults As DataTable = New DataTable
            Dim dtCheck As DataTable = New DataTable
            Dim dtParams As DataTable

            sbSql.Append("SELECT T_KEIYAKU_CANCEL.* ")
            sbSql.Append(" FROM T_KEIYAKU_CANCEL ")
            sbSql.Append("WHERE T_KEIYAKU_CANCEL.KEIYAKU_ID = @KEIYAKU_ID")
            sbSql.Append("  AND T_KEIYAKU_CANCEL.KY_SEQ = @KY_SEQ")
            ' Deleted cancel rows do not count as existing.
            sbSql.Append("  AND T_KEIYAKU_CANCEL.DFG    = " & DeleteFlg.False)

            dtParams = CreateParamDataTable()
            ' KEIYAKU_ID is sent as Int and KY_SEQ as SmallInt, while both arrive here as String.
            AddParamDataTable(dtParams, "@KEIYAKU_ID", SqlDbType.Int, _KEIYAKU_ID)
            AddParamDataTable(dtParams, "@KY_SEQ", SqlDbType.SmallInt, _KY_SEQ)

            '解約情報を取得する
            dtResults = GetDataTable(sbSql.ToString, dtParams)

            '実行SQL文のログを取っておく
            logger.Info(mdlCommandTextWithParameters)

            '検索結果件数チェック
            If dtResults.Rows.Count = 0 Then
                ' Any non-deleted row for the pair, even more than one, returns True.
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            ' A failure shows a message, sets _kaiyakuChkError, logs the stack trace and returns
            ' False, the same value as "not found".
            msg.DispMsg("E0028", _strDefaultFormText, "解約情報表示")
            _kaiyakuChkError = True

            'SQL例外ログ出力
            logger.Error(ex.StackTrace)

            Return False
        End Try
    End Function

    '初期化処理
    Private Sub SetComboBox()
        ' The KEIYAKU_CLASS, BUKKEN_CLASS and renew-flag combos are filled from M_KBN by kind,
        ' with the same options passed to each.
        Common.SetComboBox.SetCmbKensakuTaisho(cmbKensakuTaisho)        '検索対象選択コンボボックス
        Common.SetComboBox.SetCmbKensakuDateKbn(cmbKensakuKbn)          '検索日選択コンボボックス
        Common.SetComboBox.SetCmbKbn(cmbKeiyakuClass, True, KbnKind.KeiyakuClass, False)     '契約分類
        Common.SetComboBox.SetCmbKbn(cmbBukkenClass, True, KbnKind.BukkenClass, False)     '物件分類
        Common.SetComboBox.SetCmbKbn(cmbKeiyakuRenewKbn, True, KbnKind.KeiyakuRenewFlg, False)    '契約更新区分
    End Sub

    '各種テキストボックスのキー入力チェック
    Private Sub TextBox_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim cm As New Common
        cm.TextBox_KeyPress(sender, e)
    End Sub
    ''' <summary>
    ''' Also attached to txtBukkenNo and txtKysId through Handles, in addition to any handler that
    ''' Load adds by IME mode.
    ''' </summary>
    Private Sub NumericText_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtBukkenNo.KeyPress, txtKysId.KeyPress
        Dim cm As New Common
        cm.NumericText_KeyPress(sender, e)
    End Sub
    'クリアーボタン押下時
    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        ' The grid and buttons return to the state Load leaves them in, and the hidden keys
        ' _beforeBukkenNo and _arrSearch are reset so the next new entry gets no prefill.
        Call ClearDisp()

        With dgvKeiyakuList
            ClearDataGridList(.DataSource)
        End With

        '初期状態ではボタンは非活性とする
        Me.btnCsv.Enabled = False
        Me.btnKeiyakuUpd.Enabled = False
        Me.btnKeiyakuDel.Enabled = False
        Me.btnCancelIns.Enabled = False
        Me.btnCancelUpd.Enabled = False
        Me.btnCancelDel.Enabled = False
        Me.txtKensakubi_From.Enabled = False
        Me.txtKensakubi_To.Enabled = False

        Me.txtRoomNo.Enabled = False
        Me.btnLst.Enabled = False
        Me.lstROOM_NO.Enabled = False

        Me.dgvKeiyakuList.Enabled = False

        '物件番号初期化
        _beforeBukkenNo = ""
        '検索パラメタ
        _arrSearch(0) = ""
        _arrSearch(1) = ""
        _arrSearch(2) = ""
        _arrSearch(3) = ""
        _arrSearch(4) = ""
        _arrSearch(5) = ""
        _arrSearch(6) = ""
    End Sub

    '各項目の初期化
    Private Sub ClearDisp()
        ' Controls are matched by name substring and only direct children of the form are visited.
        ' "txt" boxes are blanked, cmbKensakuTaisho is set to index 1, every other "cmb" is set to
        ' index 0, and every "lbl" is blanked.
        For Each obj As Control In Controls
            If obj.Name.Contains("txt") Then
                obj.Text = Nothing
            End If

            ' cmbKensakuTaisho also contains "cmb", so it must be tested first or it would be
            ' reset to index 0.
            If obj.Name.Contains("cmbKensakuTaisho") Then
                CType(obj, ComboBox).SelectedIndex = 1
                obj.Controls.Clear()
            ElseIf obj.Name.Contains("cmb") Then
                CType(obj, ComboBox).SelectedIndex = 0
                obj.Controls.Clear()
            End If

            If obj.Name.Contains("lbl") Then
                obj.Text = Nothing
                ' Runs for each label, so lblRow ends at -1 even after being blanked itself; the
                ' hidden labels lblOwnerID and lblBUKKEN_ID are cleared as well, which removes
                ' their filters.
                lblRow.Text = -1
            End If

        Next

    End Sub

    'ソート後選択行を再選択
    Private Sub dgvKeiyakuList_Sorted(sender As Object, e As EventArgs) Handles dgvKeiyakuList.Sorted
        ' After a column sort the row whose cell 20 equals lblRow is made current again, then
        ' lblRow is reset to -1, so a later search does not restore that selection unless a row is
        ' clicked again.
        For i As Integer = 0 To dgvKeiyakuList.Rows.Count - 1
            If lblRow.Text = dgvKeiyakuList.Rows(i).Cells(20).Value Then
                dgvKeiyakuList.CurrentCell = dgvKeiyakuList(0, i)
                Exit For
            End If
        Next
        lblRow.Text = -1
    End Sub

    '選択行取得（選択行の把握のため）
    Private Sub dgvKeiyakuList_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKeiyakuList.CellClick
        ' Every cell click records the current row's key, which the search and sort handlers use
        ' to find that row again.
        If Not dgvKeiyakuList.CurrentRow Is Nothing Then
            lblRow.Text = dgvKeiyakuList.CurrentRow.Cells(20).Value
        End If
    End Sub

    Private Sub btnHosyo_Gys_Kensaku_Click(sender As System.Object, e As System.EventArgs) Handles btnHosyo_Gys_Kensaku.Click

        ' The -1 argument is passed as given; the picker's result comes back through code outside
        ' this method while this form stays disabled.
        Dim f As New frmHoshokaish_kensaku(Me, -1)
        f.Owner = Me
        f.Show()
        Me.Enabled = False
        Exit Sub

    End Sub

    Private Sub txtBukkenNo_Validating(sender As Object, e As CancelEventArgs) Handles txtBukkenNo.Validating
        Dim cc As New CommonControl 'コントロール全般に関する処理
        Dim msg As New CommonMsg 'メッセージに関する処理

        If Not String.IsNullOrWhiteSpace(txtBukkenNo.Text) Then
            ' GetBukkenNo returns an empty or blank string when the number is unknown, which keeps
            ' focus in the box.
            If String.IsNullOrWhiteSpace(cc.GetBukkenNo(txtBukkenNo.Text)) = True Then
                'エラーメッセージ
                msg.DispMsg("E0100", _strDefaultFormText, txtBukkenNo.Text, "物件情報")
                CType(sender, System.Windows.Forms.TextBox).SelectAll()
                e.Cancel = True
                Exit Sub
            End If
        End If
    End Sub

    Private Sub txtRoomNo_Validating(sender As Object, e As CancelEventArgs) Handles txtRoomNo.Validating
        Dim cc As New CommonControl 'コントロール全般に関する処理
        Dim msg As New CommonMsg 'メッセージに関する処理

        If Not String.IsNullOrWhiteSpace(txtRoomNo.Text) Then
            ' The room is checked within the BUKKEN held in lblBUKKEN_ID, which
            ' txtBukkenNo_Validated fills.
            If String.IsNullOrWhiteSpace(cc.GetRoomNo(txtRoomNo.Text, lblBUKKEN_ID.Text)) = True Then
                '存在しない場合はエラー
                msg.DispMsg("E0100", _strDefaultFormText, txtRoomNo.Text, "部屋情報")
                CType(sender, System.Windows.Forms.TextBox).SelectAll()
                e.Cancel = True
                Exit Sub
            End If
        End If
    End Sub

    Private Sub txtBukkenNo_Validated(sender As Object, e As EventArgs) Handles txtBukkenNo.Validated
        Dim cc As New CommonControl 'コントロール全般に関する処理
        If Not String.IsNullOrWhiteSpace(txtBukkenNo.Text) Then
            ' GetBukkenNo returns comma-separated text, and its first field is kept as the hidden
            ' BUKKEN_ID used by the room check and the room list.
            Dim buf As String() = cc.GetBukkenNo(txtBukkenNo.Text).Split(","c)
            lblBUKKEN_ID.Text = IIf(String.IsNullOrWhiteSpace(buf(0)), "", buf(0))
        Else
            lblBUKKEN_ID.Text = ""
            _beforeBukkenNo = ""
        End If

        '部屋番号の制御
        ctlRoomNo()

        If _beforeBukkenNo <> txtBukkenNo.Text Then
            _beforeBukkenNo = txtBukkenNo.Text
        End If

    End Sub

    Private Sub ctlRoomNo()
        If Not String.IsNullOrWhiteSpace(txtBukkenNo.Text) Then
            txtRoomNo.Enabled = True
            btnLst.Enabled = True
            lstROOM_NO.Enabled = True
            ' The room number is cleared only when the BUKKEN number has changed since the last
            ' validation.
            If _beforeBukkenNo <> txtBukkenNo.Text Then
                If Not String.IsNullOrWhiteSpace(txtRoomNo.Text) Then
                    txtRoomNo.Text = ""
                End If
            End If
        Else
            txtRoomNo.Text = ""
            txtRoomNo.Enabled = False
            btnLst.Enabled = False
            lstROOM_NO.Enabled = False
        End If
    End Sub

    Private Sub btnLst_Click(sender As Object, e As EventArgs) Handles btnLst.Click
        Const _THIS_METHOD_NAME As String = NameOf(btnLst_Click)  ' メソッド名
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(Reflection.MethodBase.GetCurrentMethod().Name)
        Dim msg As New CommonMsg 'メッセージに関する処理
        Dim sbSql As New StringBuilder
        Dim sLogName As String   ' ログ出力名

        '例外が発生する可能性がある処理を記述
        Try

            sbSql.Clear()
            sbSql.Append("SELECT ROOM_NO ")
            sbSql.Append("FROM T_ROOM ")
            sbSql.Append("WHERE BUKKEN_ID = @BUKKEN_ID ")
            ' Lists non-deleted room numbers of the BUKKEN whose id is in lblBUKKEN_ID.
            sbSql.Append("AND DFG = " & DeleteFlg.False)

            Dim dtParams As DataTable = CreateParamDataTable()
            AddParamDataTable(dtParams, "@BUKKEN_ID", SqlDbType.Int, lblBUKKEN_ID.Text)

            Dim dtResults As DataTable = GetDataTable(sbSql.ToString, dtParams)

            logger.Info(mdlCommandTextWithParameters)

            'データ取得結果判定
            If dtResults.Rows.Count > 0 Then
                '部屋情報がある場合、画面項目に表示
                'ListBoxの高さ設定
                If (dtResults.Rows.Count + 2) * 17 < 255 Then
                    lstROOM_NO.Height = (dtResults.Rows.Count + 2) * 17
                Else
                    lstROOM_NO.Height = 255
                End If
                lstROOM_NO.Visible = True
                lstROOM_NO.Enabled = True
                lstROOM_NO.DataSource = dtResults
                lstROOM_NO.DisplayMember = "ROOM_NO"
                lstROOM_NO.Focus()
            End If
        Catch ex As Exception
            msg.DispMsg("E0028", _strDefaultFormText, "部屋番号の表示")
            logger.Error(ex.StackTrace)
        End Try
    End Sub

    Private Sub lstROOM_NO_Click(sender As Object, e As EventArgs) Handles lstROOM_NO.Click
        ' Copying the chosen room into txtRoomNo and moving focus there means the room is checked
        ' by txtRoomNo_Validating when focus leaves it.
        txtRoomNo.Text = lstROOM_NO.Text
        txtRoomNo.Focus()
        lstROOM_NO.Visible = False
    End Sub

    Private Sub lstROOM_NO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lstROOM_NO.KeyPress
        ' Any key press in the list takes its current item and hides the list.
        txtRoomNo.Text = lstROOM_NO.Text
        lstROOM_NO.Visible = False
    End Sub

    Private Sub lstROOM_NO_Leave(sender As Object, e As EventArgs) Handles lstROOM_NO.Leave
        ' The list is hidden whenever it loses focus, so it only shows while it is in use.
        lstROOM_NO.Visible = False
    End Sub

End Class
