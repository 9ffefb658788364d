' A Windows Forms screen that shows, for each BUKKEN, room, KYS and contract, twelve consecutive
' months of summed NYUKINGAKU and SEIKYU_GAKU_TOTAL figures. Each month cell is coloured, and a
' remaining balance from T_SURPLUS is shown beside them. The month in txtNyukinHi is the last of
' the twelve: BtnSearch_Click joins twelve MakeSQL fragments into one pivoting query, binds 48
' date parameters derived from that month plus optional owner, BUKKEN_NO range and KYS filters,
' and fills the grid. SetColumenHeader writes the same months into the grid headers, which
' CellDoubleClick later reads back as dates; getSeikyu then finds the SEIKYU_ID and a detail form
' opens, while arrRow and SelectedCol remember that cell for the next search. In mode 0 the parent
' is frmOshiraseList, whose date and target fields seed the filters before an immediate search.
Imports System.Reflection
Imports System.Text
Imports log4net
Public Class frmNyukinJokyo
    ''' <summary>
    ''' Fixed at construction. 0 makes Load copy filters from the parent frmOshiraseList and search
    ''' at once; any other value leaves the defaults set by ClearDisp.
    ''' </summary>
    ReadOnly intMode As Integer
    ''' <summary>
    ''' Caption captured in the constructor, used as the title for every message box and
    ''' operation-log entry this form writes.
    ''' </summary>
    Private _strDefaultFormText As String
    ''' <summary>
    ''' Form passed in by the opener; on dispose it is re-enabled only when its Name is
    ''' frmOshiraseList.
    ''' </summary>
    Private _frm As Form
    Public Property sBukkenList As CommonStruct.BukkenList = New CommonStruct.BukkenList
    Public Property sKYSMst As CommonStruct.KYSMst = New CommonStruct.KYSMst
    ''' <summary>
    ''' When True the two BUKKEN buttons skip opening a new picker, though they still disable this
    ''' form.
    ''' </summary>
    Private _ShowBukkenKensaku As Boolean = False
    Private _ShowKYSKensaku As Boolean = False
    ''' <summary>
    ''' Holds the detail form opened by a month-cell double click; replaced on each open.
    ''' </summary>
    Dim _frmKeiyakuNyukinDetail As frmKeiyakuNyukinDetail
    ''' <summary>
    ''' Same object as _frm but typed, set only in mode 0, so Load can read the parent's date and
    ''' target controls.
    ''' </summary>
    Dim _frmOshiraseList As frmOshiraseList
    ''' <summary>
    ''' Memory of the last double-clicked cell: index 0 takes the Cells(17) value and index 1 the
    ''' Cells(3) value. -1 in index 0 means nothing to reselect; it is kept as the text -1 because
    ''' the array holds strings.
    ''' </summary>
    Public arrRow(1) As String
    ''' <summary>
    ''' Grid column index of the last double-clicked month cell, reused as the column of CurrentCell
    ''' after the next search.
    ''' </summary>
    Public SelectedCol As Integer

    Public Sub New(ByVal frmOya As Form, ByVal mode As Integer)
        intMode = mode
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _frm = frmOya
        ' The Form-typed parent is converted to frmOshiraseList at run time, so in mode 0 the
        ' parent must really be that form or the assignment throws.
        If intMode = 0 Then _frmOshiraseList = frmOya
        ' Read after InitializeComponent, so it holds the designer caption.
        _strDefaultFormText = Me.Text
        ' -1 tells BtnSearch_Click to clear the selection instead of looking for a remembered row.
        arrRow(0) = -1

        ' Columns 0 to 4 stay in place while the twelve month columns, indexes 5 to 16, scroll
        ' horizontally.
        For i = 0 To 4
            Me.dgvNyukinJokyoList.Columns(i).Frozen = True
        Next

    End Sub

    Public Property ShowBukkenKensaku As Boolean
        Get
            Return _ShowBukkenKensaku
        End Get
        Set(ByVal value As Boolean)
            _ShowBukkenKensaku = value
        End Set
    End Property
    Public Property ShowKYSKensaku As Boolean
        Get
            Return _ShowKYSKensaku
        End Get
        Set(ByVal value As Boolean)
            _ShowKYSKensaku = value
        End Set
    End Property
    ''' <summary>
    ''' Shared slot across all instances; this class only stores and returns it and never assigns it
    ''' itself.
    ''' </summary>
    Public Shared Property FormInstance() As frmNyukinJokyo
        Get
            Return _formInstance
        End Get
        Set(ByVal Value As frmNyukinJokyo)
            _formInstance = Value
        End Set
    End Property
    Private Shared _formInstance As frmNyukinJokyo

    ''' <summary>
    ''' The opener is identified by its Name rather than its type; other openers are not re-enabled
    ''' here.
    ''' </summary>
    Private Sub FrmNyukinJokyo_Disposed(sender As System.Object, e As EventArgs) Handles Me.Disposed
        If _frm.Name = "frmOshiraseList" Then
            _frm.Enabled = True
        End If
        Me.Close()
    End Sub

    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Turns Enter into Tab navigation for every control except grids. The test uses the active
    ''' control's ToString text, so a control whose description contains DataGridView or dgv keeps
    ''' its own Enter handling. Marking the event handled stops the Enter from also reaching the
    ''' focused control.
    ''' </summary>
    Private Sub FrmNyukinJokyo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        'アクティブコントロールのチェック
        Dim ac As Control = Me.ActiveControl
        Dim strACName As String = ""
        If Not ac Is Nothing Then strACName = ac.ToString()

        'Enterキー押下時のTabキーに変換
        If strACName.Contains("DataGridView") Or strACName.Contains("dgv") Then
        Else
            If e.KeyCode = Keys.Enter Then
                ' ProcessTabKey(True) moves forward, so Not e.Shift gives forward for plain Enter
                ' and backward for Shift+Enter.
                Me.ProcessTabKey(Not e.Shift)
                e.Handled = True
            End If
        End If

    End Sub
    ''' <summary>
    ''' Runs once when shown: places the form at the top-left corner, wires keyboard handling, logs
    ''' the start, and resets the inputs and grid. In mode 0 it then copies the parent's filters and
    ''' searches.
    ''' </summary>
    Private Sub FrmNyukinJokyo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Top = 1
        Me.Left = 1

        '12.5 項目12 ｼｮｰﾄｶｯﾄ機能の実装
        Me.KeyPreview = True    'フォームを追加する前に設定しておく
        ' Wired after KeyPreview is on, so the form sees key presses before the focused control
        ' does.
        AddHandler Me.KeyDown, AddressOf FrmNyukinJokyo_KeyDown

        'KeyPress イベントと、ImeMode プロパティを利用して、
        '引数で指定した TextBox コントロールに数字のみの入力制限を設定する
        'ShowDialog() を利用した場合サブフォーム呼出元のフォームの設定を引き継ぐ為にここに記述
        For Each ctl As Control In Me.Controls
            ' Only direct children of the form are visited, so text boxes inside panels or group
            ' boxes get no extra KeyPress handler. ImeMode.Disable is the marker that picks the
            ' numeric handler.
            If TypeOf ctl Is TextBox Then
                If DirectCast(ctl, TextBox).ImeMode = ImeMode.Disable Then   '英数半角
                    AddHandler DirectCast(ctl, TextBox).KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Me.NumericText_KeyPress)
                Else
                    '数値以外モードの場合は小文字を禁止入力文字に変換
                    AddHandler DirectCast(ctl, TextBox).KeyPress, New System.Windows.Forms.KeyPressEventHandler(AddressOf Me.TextBox_KeyPress)
                End If
            End If
        Next

        'ログファイルが１日１ファイルで作成されるための処理
        CreateCustomLog(_strDefaultFormText)

        '処理開始ログ
        If FuncOperationLog(CreateOperationLog(Functions.ProcStart, _strDefaultFormText, "処理開始")) = False Then
            ' A failed operation-log write ends Load before clearing, so the inputs keep their
            ' designer values and no search runs.
            Exit Sub
        End If

        'クリア処理
        Call ClearDisp()

        '更新時の一覧がクリアされない
        With dgvNyukinJokyoList
            ' The grid's bound table, if any, is passed to ClearDataGridList and bound again so
            ' the grid reflects the cleared table.
            Dim dt As DataTable = CType(.DataSource, DataTable)
            Call ClearDataGridList(dt)
            .DataSource = dt
        End With

        'csvボタン非活性
        btnCsv.Enabled = False
        ' The grid and CSV button stay disabled until a search returns rows.
        dgvNyukinJokyoList.Enabled = False

        Select Case intMode
            Case 0
                ' Month mode copies the parent's date text as is. Year mode formats the parent's
                ' date value as month 12 of its year, so the twelve columns run from month 1 to
                ' month 12 of that year. Any other text keeps the default from ClearDisp.
                If _frmOshiraseList.cmbDATE_KBN.Text = "月別" Then
                    txtNyukinHi.Text = _frmOshiraseList.txtTAISHO_DATE.Text
                ElseIf _frmOshiraseList.cmbDATE_KBN.Text = "年別" Then
                    txtNyukinHi.Text = Format(_frmOshiraseList.txtTAISHO_DATE.Value, "yyyy/12")
                End If
                ' A single-BUKKEN target puts the same number in both bounds, so the range filter
                ' matches exactly that BUKKEN_NO. An owner target goes to lblOwnerID, which
                ' BtnSearch_Click turns into the OWNER_ID filter.
                If _frmOshiraseList.cmbTAISHO_KBN.Text = "物件別" Then
                    txtBukken_From.Text = _frmOshiraseList.txtTAISHO_NO.Text
                    lblBukken_From.Text = _frmOshiraseList.lblTAISHO_MEI.Text
                    txtBukken_To.Text = _frmOshiraseList.txtTAISHO_NO.Text
                    lblBukken_To.Text = _frmOshiraseList.lblTAISHO_MEI.Text
                ElseIf _frmOshiraseList.cmbTAISHO_KBN.Text = "家主別" Then
                    lblOwnerID.Text = _frmOshiraseList.txtTAISHO_NO.Text
                End If
                ' Clear is disabled so the seeded filters cannot be wiped. The search runs at once
                ' with Load's own sender and arguments.
                btnClear.Enabled = False
                BtnSearch_Click(sender, e)
        End Select

    End Sub

    ''' <summary>
    ''' Validates input, builds one query over twelve monthly windows ending at the entered month,
    ''' runs it, and rebuilds the grid row by row. Load and the six-month buttons call it directly,
    ''' so it does not depend on its sender. An exception inside the Try shows E0028 and logs the
    ''' exception message.
    ''' </summary>
    Sub BtnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click

        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)   'log4net インスタンス生成
        Dim cMsg As New CommonMsg()
        Dim strSQL As New StringBuilder
        Dim i As Integer
        Dim dtTmp As DataTable
        Dim dPayMonthFrom As DateTime

        'ログファイルが１日１ファイルで作成されるための処理
        CreateCustomLog(_strDefaultFormText)

        '処理開始ログ
        If FuncOperationLog(CreateOperationLog(Functions.ProcStart, _strDefaultFormText, "検索処理開始")) = False Then
            ' A failed log write ends the search before validation.
            Exit Sub
        End If

        Try
            '入力チェック
            If Not (ChkSerchExec()) Then
                ' ChkSerchExec has already shown its message and moved focus.
                Exit Sub
            End If

            Dim SrchFLG As Boolean
            ' Parameter table filled below; it needs one entry for each @name placed in the SQL
            ' text.
            Dim cmd As DataTable = CreateParamDataTable()
            ' Column order matters because the fill loop reads results by position: 0 to 4 are the
            ' name, room, KYS name, BUKKEN_ID and balance; 5 to 16 are NYUKINGAKU01 to 12; 17 and
            ' 18 are the two ids; and 19 to 30 are SEIKYU_GAKU_TOTAL01 to 12, exactly 14 after
            ' their NYUKINGAKU partner.
            strSQL.Append("SELECT ")
            strSQL.Append("  BUKKEN_MEI,  ")
            strSQL.Append("  ROOM_NO,  ")
            strSQL.Append("  MK.KYS_MEI,  ")
            strSQL.Append("  BUKKEN_ID,  ")
            strSQL.Append("  SURPLUS_ZANDAKA,  ")
            ' Each unioned row carries amounts in one month pair only and zeros in the rest.
            ' Summing per group therefore folds the twelve windows into one row per group, with
            ' every month in its own column.
            strSQL.Append("  SUM(NYUKINGAKU01) AS NYUKINGAKU01, ")
            strSQL.Append("  SUM(NYUKINGAKU02) AS NYUKINGAKU02, ")
            strSQL.Append("  SUM(NYUKINGAKU03) AS NYUKINGAKU03, ")
            strSQL.Append("  SUM(NYUKINGAKU04) AS NYUKINGAKU04, ")
            strSQL.Append("  SUM(NYUKINGAKU05) AS NYUKINGAKU05, ")
            strSQL.Append("  SUM(NYUKINGAKU06) AS NYUKINGAKU06, ")
            strSQL.Append("  SUM(NYUKINGAKU07) AS NYUKINGAKU07, ")
            strSQL.Append("  SUM(NYUKINGAKU08) AS NYUKINGAKU08, ")
            strSQL.Append("  SUM(NYUKINGAKU09) AS NYUKINGAKU09, ")
            strSQL.Append("  SUM(NYUKINGAKU10) AS NYUKINGAKU10, ")
            strSQL.Append("  SUM(NYUKINGAKU11) AS NYUKINGAKU11, ")
            strSQL.Append("  SUM(NYUKINGAKU12) AS NYUKINGAKU12, ")
            ' These two ids sit between the month blocks, which is why the second block starts 14
            ' columns after the first.
            strSQL.Append("  SUB.KEIYAKU_ID, ")
            strSQL.Append("  SUB.SEIKYUSAKI_ID, ")
            strSQL.Append("  SUM(SEIKYU_GAKU_TOTAL01) AS SEIKYU_GAKU_TOTAL01, ")
            strSQL.Append("  SUM(SEIKYU_GAKU_TOTAL02) AS SEIKYU_GAKU_TOTAL02, ")
            strSQL.Append("  SUM(SEIKYU_GAKU_TOTAL03) AS SEIKYU_GAKU_TOTAL03, ")
            strSQL.Append("  SUM(SEIKYU_GAKU_TOTAL04) AS SEIKYU_GAKU_TOTAL04, ")
            strSQL.Append("  SUM(SEIKYU_GAKU_TOTAL05) AS SEIKYU_GAKU_TOTAL05, ")
            strSQL.Append("  SUM(SEIKYU_GAKU_TOTAL06) AS SEIKYU_GAKU_TOTAL06, ")
            strSQL.Append("  SUM(SEIKYU_GAKU_TOTAL07) AS SEIKYU_GAKU_TOTAL07, ")
            strSQL.Append("  SUM(SEIKYU_GAKU_TOTAL08) AS SEIKYU_GAKU_TOTAL08, ")
            strSQL.Append("  SUM(SEIKYU_GAKU_TOTAL09) AS SEIKYU_GAKU_TOTAL09, ")
            strSQL.Append("  SUM(SEIKYU_GAKU_TOTAL10) AS SEIKYU_GAKU_TOTAL10, ")
            strSQL.Append("  SUM(SEIKYU_GAKU_TOTAL11) AS SEIKYU_GAKU_TOTAL11, ")
            strSQL.Append("  SUM(SEIKYU_GAKU_TOTAL12) AS SEIKYU_GAKU_TOTAL12 ")
            strSQL.Append("FROM ")
            strSQL.Append("  ( ")

            '1 から12の12か月間のデータを取得
            strSQL.Append(MakeSQL("@KENSAKUBI_FROM1", "@KENSAKUBI_TO1", 1, "@PAYMONTH_FROM1", "@PAYMONTH_TO1"))
            strSQL.Append(" UNION ALL ")
            strSQL.Append(MakeSQL("@KENSAKUBI_FROM2", "@KENSAKUBI_TO2", 2, "@PAYMONTH_FROM2", "@PAYMONTH_TO2"))
            strSQL.Append(" UNION ALL ")
            strSQL.Append(MakeSQL("@KENSAKUBI_FROM3", "@KENSAKUBI_TO3", 3, "@PAYMONTH_FROM3", "@PAYMONTH_TO3"))
            strSQL.Append(" UNION ALL ")
            strSQL.Append(MakeSQL("@KENSAKUBI_FROM4", "@KENSAKUBI_TO4", 4, "@PAYMONTH_FROM4", "@PAYMONTH_TO4"))
            strSQL.Append(" UNION ALL ")
            strSQL.Append(MakeSQL("@KENSAKUBI_FROM5", "@KENSAKUBI_TO5", 5, "@PAYMONTH_FROM5", "@PAYMONTH_TO5"))
            strSQL.Append(" UNION ALL ")
            strSQL.Append(MakeSQL("@KENSAKUBI_FROM6", "@KENSAKUBI_TO6", 6, "@PAYMONTH_FROM6", "@PAYMONTH_TO6"))
            strSQL.Append(" UNION ALL ")
            strSQL.Append(MakeSQL("@KENSAKUBI_FROM7", "@KENSAKUBI_TO7", 7, "@PAYMONTH_FROM7", "@PAYMONTH_TO7"))
            strSQL.Append(" UNION ALL ")
            strSQL.Append(MakeSQL("@KENSAKUBI_FROM8", "@KENSAKUBI_TO8", 8, "@PAYMONTH_FROM8", "@PAYMONTH_TO8"))
            strSQL.Append(" UNION ALL ")
            strSQL.Append(MakeSQL("@KENSAKUBI_FROM9", "@KENSAKUBI_TO9", 9, "@PAYMONTH_FROM9", "@PAYMONTH_TO9"))
            strSQL.Append(" UNION ALL ")
            strSQL.Append(MakeSQL("@KENSAKUBI_FROM1_0", "@KENSAKUBI_TO1_0", 10, "@PAYMONTH_FROM1_0", "@PAYMONTH_TO1_0"))
            strSQL.Append(" UNION ALL ")
            strSQL.Append(MakeSQL("@KENSAKUBI_FROM1_1", "@KENSAKUBI_TO1_1", 11, "@PAYMONTH_FROM1_1", "@PAYMONTH_TO1_1"))
            strSQL.Append(" UNION ALL ")
            strSQL.Append(MakeSQL("@KENSAKUBI_FROM1_2", "@KENSAKUBI_TO1_2", 12, "@PAYMONTH_FROM1_2", "@PAYMONTH_TO1_2"))
            strSQL.Append("  ) SUB ")
            ' UNION ALL names columns after its first SELECT, so SEIKYUSAKI_ID carries
            ' TSM.SEIKYUSAKI_ID from the T_SEIKYU half and TJ.PAYEE_ID from the T_JISHA_PAY half.
            ' Both are matched to M_KYS here, and the inner join drops rows whose id has no M_KYS
            ' entry.
            strSQL.Append("  INNER JOIN M_KYS MK ON SUB.SEIKYUSAKI_ID = MK.KYS_ID ")
            ' Left join: rows with no positive remaining balance keep SURPLUS_ZANDAKA null, which
            ' leaves the grid's balance cell blank.
            strSQL.Append("  LEFT JOIN (")
            strSQL.Append("      SELECT SURPLUS_TARGET_ID, SURPLUS_ZANDAKA ")
            strSQL.Append("      FROM (")
            ' For each T_SURPLUS row the remainder is SURPLUS_GAKU minus summed T_NYUKINM amounts,
            ' minus T_REPAY and T_JISHA_PAY amounts with their tax; the SOKIN_END_FLG 9 and non-9
            ' rows are subtracted as separate joins. ISNULL treats a missing join as zero.
            ' Example: 50000 minus 10000 received minus 5000 repaid gives 35000.
            strSQL.Append("          SELECT a.SURPLUS_TARGET_ID, SUM(ISNULL(SURPLUS_GAKU, 0) - ISNULL(NYUKIN_GAKU, 0) - ISNULL(c.HENKIN_GAKU, 0) - ISNULL(e.PAY_GAKU, 0) - ISNULL(d.HENKIN_GAKU, 0) - ISNULL(f.PAY_GAKU, 0)) AS SURPLUS_ZANDAKA ")
            strSQL.Append("          FROM T_SURPLUS a ")
            strSQL.Append("          LEFT JOIN (SELECT SURPLUS_ID, SUM(ISNULL(NYUKIN_GAKU, 0)) AS NYUKIN_GAKU FROM T_NYUKINM GROUP BY SURPLUS_ID) b ON a.SURPLUS_ID = b.SURPLUS_ID ")
            strSQL.Append("          LEFT JOIN (SELECT SURPLUS_ID, SUM(ISNULL(REPAY_GAKU, 0) + ISNULL(TAX_GAKU, 0)) AS HENKIN_GAKU FROM T_REPAY WHERE SOKIN_END_FLG = " & 9 & " AND DFG = " & Common.DFG.Collect & " GROUP BY SURPLUS_ID) c ON a.SURPLUS_ID = c.SURPLUS_ID ")
            strSQL.Append("          LEFT JOIN (SELECT SURPLUS_ID, SUM(ISNULL(REPAY_GAKU, 0) + ISNULL(TAX_GAKU, 0)) AS HENKIN_GAKU FROM T_REPAY WHERE SOKIN_END_FLG <> " & 9 & " AND DFG = " & Common.DFG.Collect & " GROUP BY SURPLUS_ID) d ON a.SURPLUS_ID = d.SURPLUS_ID ")
            strSQL.Append("          LEFT JOIN (SELECT SURPLUS_ID, SUM(ISNULL(PAY_GAKU, 0) + ISNULL(TAX_GAKU, 0)) AS PAY_GAKU FROM T_JISHA_PAY WHERE SOKIN_END_FLG = " & 9 & " AND DFG = " & Common.DFG.Collect & " GROUP BY SURPLUS_ID) e ON a.SURPLUS_ID = e.SURPLUS_ID ")
            strSQL.Append("          LEFT JOIN (SELECT SURPLUS_ID, SUM(ISNULL(PAY_GAKU, 0) + ISNULL(TAX_GAKU, 0)) AS PAY_GAKU FROM T_JISHA_PAY WHERE SOKIN_END_FLG <> " & 9 & " AND DFG = " & Common.DFG.Collect & " GROUP BY SURPLUS_ID) f ON a.SURPLUS_ID = f.SURPLUS_ID ")
            ' Filtering before grouping means a surplus row that is used up or negative adds
            ' nothing to its target, rather than reducing the target's total.
            strSQL.Append("          WHERE ISNULL(SURPLUS_GAKU, 0) - ISNULL(NYUKIN_GAKU, 0) - ISNULL(c.HENKIN_GAKU, 0) - ISNULL(e.PAY_GAKU, 0) - ISNULL(d.HENKIN_GAKU, 0) - ISNULL(f.PAY_GAKU, 0) > 0 ")
            strSQL.Append("          GROUP BY a.SURPLUS_TARGET_ID ")
            strSQL.Append("      ) aa ")
            ' The balance attaches by KYS_ID, so every row of one KYS shows the same figure.
            strSQL.Append("  ) SP ON SP.SURPLUS_TARGET_ID = SUB.KYS_ID ")

            ' True means no WHERE has been written yet; the owner and both bound filters clear
            ' it. The filters act on the unioned rows, so every month is narrowed the same way.
            SrchFLG = True

            '検索項目の絞り込み
            If Not String.IsNullOrWhiteSpace(lblOwnerID.Text) Then
                strSQL.Append(" WHERE OWNER_ID = @OWNER_ID ")
                SrchFLG = False
            End If

            ' From and To are independent bounds. Either alone gives an open-ended range; both
            ' give an inclusive range that ChkSerchExec has checked is not reversed.
            If Not String.IsNullOrWhiteSpace(txtBukken_From.Text) Then
                If SrchFLG Then
                    strSQL.Append(" WHERE ")
                Else
                    strSQL.Append(" AND ")
                End If
                strSQL.Append(" BUKKEN_NO >= @BUKKEN_NO_FROM ")
                SrchFLG = False
            End If

            If Not String.IsNullOrWhiteSpace(txtBukken_To.Text) Then
                If SrchFLG Then
                    strSQL.Append(" WHERE ")
                Else
                    strSQL.Append(" AND ")
                End If
                strSQL.Append(" BUKKEN_NO <= @BUKKEN_NO_TO ")
                SrchFLG = False
            End If

            If Not String.IsNullOrWhiteSpace(txtKysId.Text) Then
                If SrchFLG Then
                    strSQL.Append(" WHERE ")
                Else
                    strSQL.Append(" AND ")
                End If
                ' Qualified with SUB because M_KYS also has a KYS_ID column.
                strSQL.Append(" SUB.KYS_ID = @KYS_ID ")
            End If

            ' SURPLUS_ZANDAKA is grouped on rather than summed because it is already one value per
            ' KYS_ID. Grouping by SEIKYUSAKI_ID keeps rows with different ids apart, including
            ' payee ids from T_JISHA_PAY.
            strSQL.Append(" GROUP BY BUKKEN_MEI, ROOM_NO, BUKKEN_ID, MK.KYS_MEI, SUB.KEIYAKU_ID, SUB.SEIKYUSAKI_ID, SURPLUS_ZANDAKA")
            strSQL.Append(" ORDER BY BUKKEN_ID, ROOM_NO, MK.KYS_MEI")

            'パラメータの追加
            '2022/03/29 タグ5011対応=================================================START
            'これらのパラメータを設定しないとSQLインジェクション攻撃を受ける可能性がある
            If Not String.IsNullOrWhiteSpace(lblOwnerID.Text) Then
                AddParamDataTable(cmd, "@OWNER_ID", SqlDbType.Int, lblOwnerID.Text)
            End If

            If Not String.IsNullOrWhiteSpace(txtBukken_From.Text) Then
                AddParamDataTable(cmd, "@BUKKEN_NO_FROM", SqlDbType.Int, txtBukken_From.Text)
            End If

            If Not String.IsNullOrWhiteSpace(txtBukken_To.Text) Then
                AddParamDataTable(cmd, "@BUKKEN_NO_TO", SqlDbType.Int, txtBukken_To.Text)
            End If

            If Not String.IsNullOrWhiteSpace(txtKysId.Text) Then
                AddParamDataTable(cmd, "@KYS_ID", SqlDbType.Int, txtKysId.Text)
            End If
            '2022/03/29 タグ5011対応=================================================End

            dPayMonthFrom = txtNyukinHi.Text & "/01"

            ' dPayMonthFrom is built by appending /01 to txtNyukinHi's text, giving day one of the
            ' entered month M. Window k runs from day one of month M-12+k to the day before the
            ' next month starts. Example: entering month 6 makes window 1 cover month 7 of the
            ' prior year and window 11 cover month 5. Window 12 starts and ends on day one of M.
            AddParamDataTable(cmd, "@KENSAKUBI_FROM1", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-11), "yyyy/MM/01"))
            AddParamDataTable(cmd, "@KENSAKUBI_TO1", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-10).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(cmd, "@KENSAKUBI_FROM2", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-10), "yyyy/MM/01"))
            AddParamDataTable(cmd, "@KENSAKUBI_TO2", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-9).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(cmd, "@KENSAKUBI_FROM3", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-9), "yyyy/MM/01"))
            AddParamDataTable(cmd, "@KENSAKUBI_TO3", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-8).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(cmd, "@KENSAKUBI_FROM4", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-8), "yyyy/MM/01"))
            AddParamDataTable(cmd, "@KENSAKUBI_TO4", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-7).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(cmd, "@KENSAKUBI_FROM5", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-7), "yyyy/MM/01"))
            AddParamDataTable(cmd, "@KENSAKUBI_TO5", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-6).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(cmd, "@KENSAKUBI_FROM6", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-6), "yyyy/MM/01"))
            AddParamDataTable(cmd, "@KENSAKUBI_TO6", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-5).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(cmd, "@KENSAKUBI_FROM7", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-5), "yyyy/MM/01"))
            AddParamDataTable(cmd, "@KENSAKUBI_TO7", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-4).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(cmd, "@KENSAKUBI_FROM8", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-4), "yyyy/MM/01"))
            AddParamDataTable(cmd, "@KENSAKUBI_TO8", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-3).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(cmd, "@KENSAKUBI_FROM9", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-3), "yyyy/MM/01"))
            AddParamDataTable(cmd, "@KENSAKUBI_TO9", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-2).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(cmd, "@KENSAKUBI_FROM1_0", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-2), "yyyy/MM/01"))
            AddParamDataTable(cmd, "@KENSAKUBI_TO1_0", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-1).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(cmd, "@KENSAKUBI_FROM1_1", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-1), "yyyy/MM/01"))
            AddParamDataTable(cmd, "@KENSAKUBI_TO1_1", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(0).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(cmd, "@KENSAKUBI_FROM1_2", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(0), "yyyy/MM/01"))
            AddParamDataTable(cmd, "@KENSAKUBI_TO1_2", SqlDbType.VarChar, Format(dPayMonthFrom.AddDays(0), "yyyy/MM/dd"))

            ' The PAYMONTH set repeats the KENSAKUBI dates exactly. MakeSQL applies one set to
            ' SEIKYU_MONTH and the other to PAY_MONTH, so both halves of a window cover the same
            ' dates.
            AddParamDataTable(cmd, "@PAYMONTH_FROM1", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-11), "yyyy/MM/01"))
            AddParamDataTable(cmd, "@PAYMONTH_TO1", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-10).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(cmd, "@PAYMONTH_FROM2", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-10), "yyyy/MM/01"))
            AddParamDataTable(cmd, "@PAYMONTH_TO2", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-9).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(cmd, "@PAYMONTH_FROM3", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-9), "yyyy/MM/01"))
            AddParamDataTable(cmd, "@PAYMONTH_TO3", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-8).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(cmd, "@PAYMONTH_FROM4", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-8), "yyyy/MM/01"))
            AddParamDataTable(cmd, "@PAYMONTH_TO4", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-7).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(cmd, "@PAYMONTH_FROM5", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-7), "yyyy/MM/01"))
            AddParamDataTable(cmd, "@PAYMONTH_TO5", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-6).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(cmd, "@PAYMONTH_FROM6", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-6), "yyyy/MM/01"))
            AddParamDataTable(cmd, "@PAYMONTH_TO6", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-5).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(cmd, "@PAYMONTH_FROM7", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-5), "yyyy/MM/01"))
            AddParamDataTable(cmd, "@PAYMONTH_TO7", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-4).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(cmd, "@PAYMONTH_FROM8", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-4), "yyyy/MM/01"))
            AddParamDataTable(cmd, "@PAYMONTH_TO8", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-3).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(cmd, "@PAYMONTH_FROM9", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-3), "yyyy/MM/01"))
            AddParamDataTable(cmd, "@PAYMONTH_TO9", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-2).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(cmd, "@PAYMONTH_FROM1_0", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-2), "yyyy/MM/01"))
            AddParamDataTable(cmd, "@PAYMONTH_TO1_0", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-1).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(cmd, "@PAYMONTH_FROM1_1", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(-1), "yyyy/MM/01"))
            AddParamDataTable(cmd, "@PAYMONTH_TO1_1", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(0).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(cmd, "@PAYMONTH_FROM1_2", SqlDbType.VarChar, Format(dPayMonthFrom.AddMonths(0), "yyyy/MM/01"))
            AddParamDataTable(cmd, "@PAYMONTH_TO1_2", SqlDbType.VarChar, Format(dPayMonthFrom.AddDays(0), "yyyy/MM/dd"))

            ' Reset to the default at the end of the success path and in the Catch.
            Cursor.Current = Cursors.WaitCursor

            Dim strLogText As String
            ' The 48 date parameters are added unconditionally above, so cmd has rows by this
            ' point and the parameterised call is the one taken.
            If cmd.Rows.Count = 0 Then
                'パラメータ無しの場合（本来なし得ない）
                'ログ出力用にコマンドテキストの作成
                dtTmp = GetDataTable(strSQL.ToString)
                strLogText = strSQL.ToString
            Else
                'パラメータ有の場合
                dtTmp = GetDataTable(strSQL.ToString, cmd)
                ' mdlCommandTextWithParameters is read right after the call and logged in place of
                ' the raw SQL.
                strLogText = mdlCommandTextWithParameters
            End If

            'SQLをログ出力
            logger.Info(strLogText)

            ' With rows, the grid is rebuilt from scratch. With none, the grid is emptied, I0001
            ' is shown, and the method returns before headers or reselection.
            If dtTmp.Rows.Count > 0 Then

                dgvNyukinJokyoList.Rows.Clear()

                ' Grid rows are added in result order, so index i addresses the same record in
                ' both.
                For i = 0 To dtTmp.Rows.Count - 1
                    dgvNyukinJokyoList.Rows.Add()
                    dgvNyukinJokyoList.Rows(i).Cells("colBUKKEN_MEI").Value = dtTmp.Rows(i)("BUKKEN_MEI")
                    dgvNyukinJokyoList.Rows(i).Cells("colROOM_NO").Value = dtTmp.Rows(i)("ROOM_NO")
                    dgvNyukinJokyoList.Rows(i).Cells("colKYS_MEI").Value = dtTmp.Rows(i)("KYS_MEI")
                    dgvNyukinJokyoList.Rows(i).Cells("colBUKKEN_ID").Value = dtTmp.Rows(i)("BUKKEN_ID")            'SEIKYUSAKI_ID→BUKKEN_IDに変更
                    ' A null balance leaves the cell empty instead of writing DBNull.
                    If Not IsDBNull(dtTmp.Rows(i)("SURPLUS_ZANDAKA")) Then
                        dgvNyukinJokyoList.Rows(i).Cells("colSURPLUS_GAKU").Value = dtTmp.Rows(i)("SURPLUS_ZANDAKA")
                    End If

                    dgvNyukinJokyoList.Rows(i).Cells("colKEIYAKU_ID").Value = dtTmp.Rows(i)("KEIYAKU_ID")
                    dgvNyukinJokyoList.Rows(i).Cells("colSEIKYUSAKI_ID").Value = dtTmp.Rows(i)("SEIKYUSAKI_ID")

                    ' j walks grid columns 5 to 16, which are also result columns NYUKINGAKU01 to
                    ' 12; j+14 is the matching SEIKYU_GAKU_TOTAL. The cell shows the total only
                    ' when it is non-zero. The colour compares the two: NYUKINGAKU of 0 is red, at
                    ' or above the total is blue, below it is green. Example: a total of 80000
                    ' with 50000 gives green, with 80000 blue, with 0 red. When both are 0 the
                    ' cell is empty and red.
                    For j = 5 To 16
                        If dtTmp.Rows(i)(j + 14) <> 0 Then
                            dgvNyukinJokyoList.Rows(i).Cells(j).Value = dtTmp.Rows(i)(j + 14)
                        End If

                        If dtTmp.Rows(i)(j) = 0 Then
                            ' Cells(j).ColumnIndex is j itself. SelectionForeColor is set to the
                            ' same colour so it still shows on a selected cell.
                            dgvNyukinJokyoList.Rows(i).Cells(dgvNyukinJokyoList.Rows(i).Cells(j).ColumnIndex).Style.ForeColor = Color.Red                            '赤文字表示
                            dgvNyukinJokyoList.Rows(i).Cells(dgvNyukinJokyoList.Rows(i).Cells(j).ColumnIndex).Style.SelectionForeColor = Color.Red           '赤文字表示
                        ElseIf dtTmp.Rows(i)(j) >= dtTmp.Rows(i)(j + 14) Then
                            dgvNyukinJokyoList.Rows(i).Cells(dgvNyukinJokyoList.Rows(i).Cells(j).ColumnIndex).Style.ForeColor = Color.Blue                        '青文字表示
                            dgvNyukinJokyoList.Rows(i).Cells(dgvNyukinJokyoList.Rows(i).Cells(j).ColumnIndex).Style.SelectionForeColor = Color.Blue       '青文字表示
                        ElseIf dtTmp.Rows(i)(j) < dtTmp.Rows(i)(j + 14) Then
                            dgvNyukinJokyoList.Rows(i).Cells(dgvNyukinJokyoList.Rows(i).Cells(j).ColumnIndex).Style.ForeColor = Color.Green                        '緑文字表示
                            dgvNyukinJokyoList.Rows(i).Cells(dgvNyukinJokyoList.Rows(i).Cells(j).ColumnIndex).Style.SelectionForeColor = Color.Green       '緑文字表示
                        End If
                    Next

                Next

                '2022/03/02 項目番号(5)(II) ==========START
                Call SetColumenHeader(dPayMonthFrom)
                '2022/03/02 項目番号(5)(II) =======END

            Else

                '処理内容ログ
                If FuncOperationLog(CreateOperationLog(Functions.ProcStart, _strDefaultFormText, "表示するデータがありません。")) = False Then
                    ' A failed log write here skips the message and leaves the previous rows on
                    ' screen.
                    Exit Sub
                End If

                dgvNyukinJokyoList.Rows.Clear()

                '2022/03/08　対応(5)(VI)へ　表示するデータ無しの場合該当メッセージ出なかった ==========START
                Call cMsg.DispMsg("I0001", _strDefaultFormText, "", "", "", "", "")
                '2022/03/08　対応(5)(VI)へ　表示するデータ無しの場合該当メッセージ出なかった =======END

                'csvボタン非活性
                btnCsv.Enabled = False
                dgvNyukinJokyoList.Enabled = False
                ' Returns without touching arrRow, so the remembered cell survives an empty
                ' search.
                Exit Sub

            End If

            ' arrRow(0) is text, so its value must parse as an integer here, as the -1 written by
            ' the constructor and btnClear_Click does.
            Dim row As Integer = Integer.Parse(arrRow(0))
            If row.Equals(-1) Then
                ' Removes the grid's default selection of the first cell after a fresh fill.
                dgvNyukinJokyoList.ClearSelection()
            Else
                For i = 0 To dgvNyukinJokyoList.Rows.Count - 1
                    ' Cells(17) is colKEIYAKU_ID and Cells(3) is colKYS_MEI. From the first row of
                    ' the matching contract onward, the row with both the contract and the name is
                    ' taken, and SelectedCol restores the month column.
                    If arrRow(0) = dgvNyukinJokyoList.Rows(i).Cells(17).Value Then
                        For j = i To dgvNyukinJokyoList.Rows.Count - 1
                            If arrRow(0) = dgvNyukinJokyoList.Rows(j).Cells(17).Value AndAlso arrRow(1) = dgvNyukinJokyoList.Rows(j).Cells(3).Value Then
                                ' The indexer takes the column first, so SelectedCol picks the
                                ' month column on row j.
                                dgvNyukinJokyoList.CurrentCell = dgvNyukinJokyoList(SelectedCol, j)
                                Exit For
                            End If
                        Next
                        ' Stops after the first contract match even when the inner scan finds no
                        ' row that also matches on Cells(3); the grid then keeps its default
                        ' selection.
                        Exit For
                    End If
                Next
            End If

            'csvボタン活性
            btnCsv.Enabled = True
            dgvNyukinJokyoList.Enabled = True
            ' Counts result rows, which equals the grid rows added above.
            Dim strMsg As String = dtTmp.Rows.Count & "件取得"

            '処理内容ログ
            If FuncOperationLog(CreateOperationLog(Functions.ProcStart, _strDefaultFormText, strMsg)) = False Then
                Exit Sub
            End If


            Cursor.Current = Cursors.Default
        Catch ex As Exception
            ' The Catch covers validation, query and fill. The message names the failed step, and
            ' only the exception message is logged.
            Call cMsg.DispMsg("E0028", _strDefaultFormText, "入金状況データの取得", "", "", "", "")
            logger.Error(ex.Message)
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub btnCsv_Click(sender As Object, e As EventArgs) Handles btnCsv.Click

        Dim objCommon As Common = New Common
        ' Exports from the grid's rows rather than from the query result, so it covers what is
        ' currently displayed.
        objCommon.OutPutCsv(Me.dgvNyukinJokyoList, _strDefaultFormText, True, 0)

    End Sub

    Private Sub BtnBukken_From_Click(sender As Object, e As EventArgs) Handles btnBukken_From.Click

        ' Mode 0 here and mode 1 on the To button are the only difference between the two picker
        ' buttons. Setting Owner ties the picker to this form for stacking and minimising.
        If Not ShowBukkenKensaku Then
            Dim frm As New frmBukken_kensaku(Me, 0)
            '2021.11.10 所有者や連帯者が親画面のままなのでオーナーを変更するためにフォームの Owner を Me 化する
            frm.Owner = Me
            frm.Show()
            frm.Activate()
        End If

        ' This form is disabled whether or not a picker opened; re-enabling it is left to code
        ' outside this method.
        Me.Enabled = False

    End Sub

    Private Sub BtnBukken_To_Click(sender As Object, e As EventArgs) Handles btnBukken_To.Click
        If Not ShowBukkenKensaku Then
            ' Same as the From button but with mode 1.
            Dim frm As New frmBukken_kensaku(Me, 1)
            '2021.11.10 所有者や連帯者が親画面のままなのでオーナーを変更するためにフォームの Owner を Me 化する
            frm.Owner = Me
            frm.Show()
            frm.Activate()
        End If

        Me.Enabled = False
    End Sub

    Private Sub BtnKYS_Mei_Kensaku_Click(sender As Object, e As EventArgs) Handles btnKYS_Mei_Kensaku.Click

        If Not ShowKYSKensaku Then
            ' Opens the KYS list owned by this form, and disables this form, the same way as the
            ' BUKKEN buttons.
            Dim frm As New frmKYSList(Me, 0, -1, -1, False)
            '2021.11.10 所有者や連帯者が親画面のままなのでオーナーを変更するためにフォームの Owner を Me 化する
            frm.Owner = Me
            frm.Show()
            frm.Activate()
        End If

        Me.Enabled = False
    End Sub
    ''' <summary>
    ''' Late-bound: KYSMst has no declared type, so any object with KYSID and KYSMei members works,
    ''' and a missing member fails at run time. Setting Text does not raise Validating, so no lookup
    ''' is repeated.
    ''' </summary>
    Public Sub txtKYS_ID_Edit(ByVal KYSMst)
        Me.txtKysId.Text = KYSMst.KYSID
        Me.lblKysMei.Text = KYSMst.KYSMei
    End Sub

    ''' <summary>
    ''' Shifts the twelve-month window six months back and searches again. Example: a window ending
    ''' at month 12 then ends at month 6. Date.Parse throws on an empty or unreadable box, and
    ''' nothing in this handler catches it.
    ''' </summary>
    Private Sub btn6MosBefore_Click(sender As Object, e As EventArgs) Handles btn6MosBefore.Click
        Dim wDt As Date = Date.Parse(txtNyukinHi.Text)
        txtNyukinHi.Text = wDt.AddMonths(-6).ToString("yyyy/MM/01")
        Call BtnSearch_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Same as the button above but six months forward.
    ''' </summary>
    Private Sub btn6MosLater_Click(sender As Object, e As EventArgs) Handles btn6MosLater.Click
        Dim wDt As Date = Date.Parse(txtNyukinHi.Text)
        txtNyukinHi.Text = wDt.AddMonths(6).ToString("yyyy/MM/01")
        Call BtnSearch_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Blank input clears the name label and passes. Otherwise the number must exist in T_BUKKEN
    ''' with DFG equal to Common.DFG.Collect, or validation is cancelled, which keeps focus in the
    ''' box with its text selected. The label is written in every case, so a failed lookup blanks
    ''' it.
    ''' </summary>
    Private Sub txtBukken_From_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtBukken_From.Validating

        '物件番号
        Dim cMsg As New CommonMsg()

        Dim strBukkenMei As String = ""

        ' CInt throws on text that is not a number; this handler has no Try.
        If Not String.IsNullOrWhiteSpace(txtBukken_From.Text) Then

            '物件名取得
            strBukkenMei = GetBukkenMei(CInt(txtBukken_From.Text), Common.DFG.Collect)
            If String.IsNullOrWhiteSpace(strBukkenMei) Then
                '物件が存在しない場合
                Call cMsg.DispMsg("E0100", _strDefaultFormText, txtBukken_From.Text, "物件情報", "", "", "")
                e.Cancel = True
                txtBukken_From.SelectAll()
            End If
        End If
        lblBukken_From.Text = strBukkenMei

    End Sub
    ''' <summary>
    ''' Same check as the From box, applied to the upper bound.
    ''' </summary>
    Private Sub txtBukken_To_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtBukken_To.Validating

        '物件番号
        Dim cMsg As New CommonMsg()

        Dim strBukkenMei As String = ""

        If Not String.IsNullOrWhiteSpace(txtBukken_To.Text) Then

            '物件名取得
            strBukkenMei = GetBukkenMei(CInt(txtBukken_To.Text), Common.DFG.Collect)
            If String.IsNullOrWhiteSpace(strBukkenMei) Then
                '物件が存在しない場合
                Call cMsg.DispMsg("E0100", _strDefaultFormText, txtBukken_To.Text, "物件情報", "", "", "")
                e.Cancel = True
                txtBukken_To.SelectAll()
            End If
        End If
        lblBukken_To.Text = strBukkenMei

    End Sub


    ''' <summary>
    ''' Late-bound like txtKYS_ID_Edit. The parameter shadows the sBukkenList property, so the
    ''' object passed in is read, not the property.
    ''' </summary>
    Public Sub txtBUKKEN_NO_From_Edit(ByVal sBukkenList)
        Me.txtBukken_From.Text = sBukkenList.BukkenNO
        Me.lblBukken_From.Text = sBukkenList.BukkenMei
    End Sub
    ''' <summary>
    ''' Fills the upper bound and its label the same way as the From box.
    ''' </summary>
    Public Sub txtBUKKEN_NO_To_Edit(ByVal sBukkenList)
        Me.txtBukken_To.Text = sBukkenList.BukkenNO
        Me.lblBukken_To.Text = sBukkenList.BukkenMei
    End Sub
    ''' <summary>
    ''' Checks txtKysId against the KYS master through CommonControl.GetKYSMei, with the same
    ''' cancel-and-select behaviour as the BUKKEN boxes.
    ''' </summary>
    Private Sub TxtKysId_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtKysId.Validating

        Dim cCommon As New CommonControl()
        Dim cMsg As New CommonMsg()

        Dim strKYSMei As String = ""

        If Not String.IsNullOrWhiteSpace(txtKysId.Text) Then
            '契約者マスタ存在チェック
            strKYSMei = cCommon.GetKYSMei(CInt(txtKysId.Text), Common.DFG.Collect)
            If String.IsNullOrWhiteSpace(strKYSMei) Then
                Call cMsg.DispMsg("E0100", _strDefaultFormText, txtKysId.Text, "契約者マスタ", "", "", "")
                e.Cancel = True
                txtKysId.SelectAll()
            End If
        End If
        lblKysMei.Text = strKYSMei
    End Sub
    ''' <summary>
    ''' Registered in Load for top-level text boxes not marked ImeMode.Disable; the work is done in
    ''' Common.
    ''' </summary>
    Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim objCommon As Common = New Common()
        objCommon.TextBox_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' Delegates to Common.NumericText_KeyPress for the three number boxes and any top-level
    ''' ImeMode.Disable text box.
    ''' </summary>
    Private Sub NumericText_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBukken_From.KeyPress, txtBukken_To.KeyPress, txtKysId.KeyPress
        Dim objCommon As Common = New Common()
        objCommon.NumericText_KeyPress(sender, e)
    End Sub

    '検索処理前のチェック
    Private Function ChkSerchExec()

        ' Returns True only when a month is entered and, if both BUKKEN bounds are filled, From is
        ' not greater than To. Example: From 120 and To 100 fails. On failure it shows the message
        ' and moves focus before returning False.
        Dim Common As New CommonControl()
        Dim cMsg As New CommonMsg()

        '入金日入力チェック
        If String.IsNullOrWhiteSpace(txtNyukinHi.Text) Then
            Call cMsg.DispMsg("E0002", Me.Text, "入金日", "", "", "", "")
            txtNyukinHi.Focus()
            Return False
        End If

        '物件範囲チェック
        If Not String.IsNullOrWhiteSpace(txtBukken_From.Text) AndAlso Not String.IsNullOrWhiteSpace(txtBukken_To.Text) Then
            If CInt(txtBukken_From.Text) > CInt(txtBukken_To.Text) Then
                Call cMsg.DispMsg("E0101", _strDefaultFormText, "物件番号", "", "", "", "")
                txtBukken_From.SelectAll()
                txtBukken_From.Focus()
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Resets the inputs to their defaults, empties the grid, and forgets the remembered cell, so
    ''' the next search clears the selection.
    ''' </summary>
    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click

        '表示クリア用処理呼び出し
        Call ClearDisp()
        dgvNyukinJokyoList.Rows.Clear()

        'csvボタン非活性
        btnCsv.Enabled = False
        dgvNyukinJokyoList.Enabled = False
        arrRow(0) = -1
    End Sub

    '表示クリア処理
    Private Sub ClearDisp()

        '各コントロールを捜査し各項目をクリアする
        For Each ctl As Control In Me.Controls
            ' Matches by name substring over top-level controls only. Any control whose name
            ' contains txt, cmb or lbl is reset, including lblOwnerID, which removes the owner
            ' filter.
            If ctl.Name.Contains("txt") Then
                ctl.Text = Nothing
            End If
            If ctl.Name.Contains("cmb") Then
                ' SelectedIndex 0 needs each such combo box to hold at least one item.
                CType(ctl, ComboBox).SelectedIndex = 0
                ctl.Controls.Clear()
            End If
            If ctl.Name.Contains("lbl") Then
                ctl.Text = Nothing
            End If

        Next ctl

        '入金日の初期値設定
        Dim wDt As Date = Today
        Dim strWDt As String

        ' The default window ends six months after the current month, so it covers five months
        ' back through six ahead.
        wDt = wDt.AddMonths(6)

        strWDt = wDt.ToString("yyyy/MM/01")


        txtNyukinHi.Text = strWDt
        ' The string is converted to DateTime for the parameter, so the headers match the default
        ' month before any search.
        Call SetColumenHeader(strWDt)
    End Sub

    ''' <summary>
    ''' Returns one window's SQL as two SELECTs joined by UNION ALL. The first reads T_SEIKYU and
    ''' T_SEIKYUM within SEIKYU_MONTH bounds; the second reads T_JISHA_PAY within PAY_MONTH bounds,
    ''' with PAY_KBN 100 and SOUSAI_FLG 0. Both emit the same 33 columns in the same order, as UNION
    ''' ALL requires. intTgtPeriod from 1 to 12 picks the one month pair that gets sums; any other
    ''' value leaves all pairs 0.
    ''' </summary>
    Private Function MakeSQL(ByVal strNKDateFrom As String, ByVal strNKDateTo As String, ByVal intTgtPeriod As Integer, ByVal strPYDateFrom As String, ByVal strPYDateTo As String)

        Dim strSQL As New StringBuilder

        '中間処理の為
        '入金SQL
        ' 2023/11/10
        ' タグNo.202304170901 
        ' 一部入金を表示するために追加
        strSQL.Append("SELECT ")
        ' KBN tags the half, 1 for T_SEIKYU and 2 for T_JISHA_PAY; the outer query in
        ' BtnSearch_Click does not select it.
        strSQL.Append("  1 AS KBN, ")
        strSQL.Append("  TK.BUKKEN_ID, ")
        strSQL.Append("  TB.BUKKEN_MEI, ")
        strSQL.Append("  TB.BUKKEN_NO, ")
        strSQL.Append("  TR.ROOM_NO, ")
        strSQL.Append("  TR.OWNER_ID, ")
        strSQL.Append("  TK.KYS_ID, ")
        strSQL.Append("  TS.KEIYAKU_ID, ")
        strSQL.Append("  TSM.SEIKYUSAKI_ID, ")
        ' NYUKINGAKU is the sum of TSM.NYUKIN_GAKU, and the total is SEIKYU_GAKU plus TAX_GAKU,
        ' with null tax counted as zero. Example: intTgtPeriod 3 fills NYUKINGAKU03 and
        ' SEIKYU_GAKU_TOTAL03 and writes 0 to the other eleven pairs.
        If intTgtPeriod = 1 Then
            '1か月目の場合
            strSQL.Append("  SUM(TSM.NYUKIN_GAKU) AS NYUKINGAKU01, SUM(SEIKYU_GAKU + ISNULL(TAX_GAKU,0)) AS SEIKYU_GAKU_TOTAL01, ")
        Else
            strSQL.Append("  0 AS NYUKINGAKU01, 0 AS SEIKYU_GAKU_TOTAL01, ")
        End If
        If intTgtPeriod = 2 Then
            '2か月目の場合
            strSQL.Append("  SUM(TSM.NYUKIN_GAKU) AS NYUKINGAKU02, SUM(SEIKYU_GAKU + ISNULL(TAX_GAKU,0)) AS SEIKYU_GAKU_TOTAL02, ")
        Else
            strSQL.Append("  0 AS NYUKINGAKU02, 0 AS SEIKYU_GAKU_TOTAL02, ")
        End If
        If intTgtPeriod = 3 Then
            '3か月目の場合
            strSQL.Append("  SUM(TSM.NYUKIN_GAKU) AS NYUKINGAKU03, SUM(SEIKYU_GAKU + ISNULL(TAX_GAKU,0)) AS SEIKYU_GAKU_TOTAL03, ")
        Else
            strSQL.Append("  0 AS NYUKINGAKU03, 0 AS SEIKYU_GAKU_TOTAL03, ")
        End If
        If intTgtPeriod = 4 Then
            '4か月目の場合
            strSQL.Append("  SUM(TSM.NYUKIN_GAKU) AS NYUKINGAKU04, SUM(SEIKYU_GAKU + ISNULL(TAX_GAKU,0)) AS SEIKYU_GAKU_TOTAL04, ")
        Else
            strSQL.Append("  0 AS NYUKINGAKU04, 0 AS SEIKYU_GAKU_TOTAL04, ")
        End If
        If intTgtPeriod = 5 Then
            '5か月目の場合
            strSQL.Append("  SUM(TSM.NYUKIN_GAKU) AS NYUKINGAKU05, SUM(SEIKYU_GAKU + ISNULL(TAX_GAKU,0)) AS SEIKYU_GAKU_TOTAL05, ")
        Else
            strSQL.Append("  0 AS NYUKINGAKU05, 0 AS SEIKYU_GAKU_TOTAL05, ")
        End If
        If intTgtPeriod = 6 Then
            '6か月目の場合
            strSQL.Append("  SUM(TSM.NYUKIN_GAKU) AS NYUKINGAKU06, SUM(SEIKYU_GAKU + ISNULL(TAX_GAKU,0)) AS SEIKYU_GAKU_TOTAL06, ")
        Else
            strSQL.Append("  0 AS NYUKINGAKU06, 0 AS SEIKYU_GAKU_TOTAL06, ")
        End If
        If intTgtPeriod = 7 Then
            '7か月目の場合
            strSQL.Append("  SUM(TSM.NYUKIN_GAKU) AS NYUKINGAKU07, SUM(SEIKYU_GAKU + ISNULL(TAX_GAKU,0)) AS SEIKYU_GAKU_TOTAL07, ")
        Else
            strSQL.Append("  0 AS NYUKINGAKU07, 0 AS SEIKYU_GAKU_TOTAL07, ")
        End If
        If intTgtPeriod = 8 Then
            '8か月目の場合
            strSQL.Append("  SUM(TSM.NYUKIN_GAKU) AS NYUKINGAKU08, SUM(SEIKYU_GAKU + ISNULL(TAX_GAKU,0)) AS SEIKYU_GAKU_TOTAL08, ")
        Else
            strSQL.Append("  0 AS NYUKINGAKU08, 0 AS SEIKYU_GAKU_TOTAL08, ")
        End If
        If intTgtPeriod = 9 Then
            '9か月目の場合
            strSQL.Append("  SUM(TSM.NYUKIN_GAKU) AS NYUKINGAKU09, SUM(SEIKYU_GAKU + ISNULL(TAX_GAKU,0)) AS SEIKYU_GAKU_TOTAL09, ")
        Else
            strSQL.Append("  0 AS NYUKINGAKU09, 0 AS SEIKYU_GAKU_TOTAL09, ")
        End If
        If intTgtPeriod = 10 Then
            '10か月目の場合
            strSQL.Append("  SUM(TSM.NYUKIN_GAKU) AS NYUKINGAKU10, SUM(SEIKYU_GAKU + ISNULL(TAX_GAKU,0)) AS SEIKYU_GAKU_TOTAL10, ")
        Else
            strSQL.Append("  0 AS NYUKINGAKU10, 0 AS SEIKYU_GAKU_TOTAL10, ")
        End If
        If intTgtPeriod = 11 Then
            '11か月目の場合
            strSQL.Append("  SUM(TSM.NYUKIN_GAKU) AS NYUKINGAKU11, SUM(SEIKYU_GAKU + ISNULL(TAX_GAKU,0)) AS SEIKYU_GAKU_TOTAL11, ")
        Else
            strSQL.Append("  0 AS NYUKINGAKU11, 0 AS SEIKYU_GAKU_TOTAL11, ")
        End If
        If intTgtPeriod = 12 Then
            '12か月目の場合
            strSQL.Append("  SUM(TSM.NYUKIN_GAKU) AS NYUKINGAKU12, SUM(SEIKYU_GAKU + ISNULL(TAX_GAKU,0)) AS SEIKYU_GAKU_TOTAL12 ")
        Else
            ' The twelfth pair has no trailing comma because FROM follows.
            strSQL.Append("  0 AS NYUKINGAKU12, 0 AS SEIKYU_GAKU_TOTAL12 ")
        End If
        strSQL.Append("FROM ")
        strSQL.Append("  T_SEIKYU  TS ")
        strSQL.Append("  INNER JOIN T_SEIKYUM TSM ON TSM.SEIKYU_ID = TS.SEIKYU_ID ")
        ' Matching on both KEIYAKU_ID and KY_SEQ ties each T_SEIKYU row to its contract sequence;
        ' rows without matching contract, BUKKEN or room records are dropped by the inner joins.
        strSQL.Append("  INNER JOIN T_KEIYAKU TK  ON TS.KEIYAKU_ID = TK.KEIYAKU_ID AND TS.KY_SEQ = TK.KY_SEQ ")
        strSQL.Append("  INNER JOIN T_BUKKEN  TB  ON TK.BUKKEN_ID = TB.BUKKEN_ID ")
        strSQL.Append("  INNER JOIN T_ROOM    TR  ON TK.ROOM_ID = TR.ROOM_ID ")
        ' 2024/03/25
        ' タグNo.202403221301 
        strSQL.Append("WHERE TS.SEIKYU_MONTH >= " & strNKDateFrom)
        ' Both bounds are inclusive. The values appended are placeholder names, bound to dates by
        ' BtnSearch_Click.
        strSQL.Append("  AND TS.SEIKYU_MONTH <= " & strNKDateTo)
        ' Header and detail rows must both carry DFG equal to Common.DFG.Collect.
        strSQL.Append("  AND TS.DFG  = " & CStr(Common.DFG.Collect))
        strSQL.Append("  AND TSM.DFG = " & CStr(Common.DFG.Collect))
        ' One row per BUKKEN, room, owner, KYS, contract and SEIKYUSAKI_ID for this window.
        strSQL.Append(" GROUP BY TK.BUKKEN_ID, TB.BUKKEN_MEI, TB.BUKKEN_NO, TR.ROOM_NO, TR.OWNER_ID, TK.KYS_ID, TS.KEIYAKU_ID, TSM.SEIKYUSAKI_ID ")

        ' In the second half, T_JISHA_PAY amounts go negated into the SEIKYU_GAKU_TOTAL column
        ' while NYUKINGAKU stays 0. After the outer SUM a month's total is SEIKYU_GAKU plus tax
        ' minus these payments. Example: 100000 plus 10000 tax with a 20000 payment gives 90000,
        ' and NYUKINGAKU is unchanged.
        strSQL.Append("UNION ALL ")

        '支払SQL
        strSQL.Append("SELECT ")
        strSQL.Append("  2 AS KBN, ")
        strSQL.Append("  TK.BUKKEN_ID, ")
        strSQL.Append("  TB.BUKKEN_MEI, ")
        strSQL.Append("  TB.BUKKEN_NO, ")
        strSQL.Append("  TR.ROOM_NO, ")
        strSQL.Append("  TR.OWNER_ID, ")
        strSQL.Append("  TK.KYS_ID, ")
        strSQL.Append("  TJ.KEIYAKU_ID, ")
        ' PAYEE_ID fills the SEIKYUSAKI_ID position of the union.
        strSQL.Append("  TJ.PAYEE_ID, ")
        If intTgtPeriod = 1 Then
            '1か月目の場合
            strSQL.Append("  0 AS NYUKINGAKU01, -SUM(TJ.PAY_GAKU+ ISNULL(TAX_GAKU,0)) AS SEIKYU_GAKU_TOTAL01, ")
        Else
            strSQL.Append("  0 AS NYUKINGAKU01, 0 AS SEIKYU_GAKU_TOTAL01, ")
        End If
        If intTgtPeriod = 2 Then
            '2か月目の場合
            strSQL.Append("  0 AS NYUKINGAKU02, -SUM(TJ.PAY_GAKU + ISNULL(TAX_GAKU,0)) AS SEIKYU_GAKU_TOTAL02, ")
        Else
            strSQL.Append("  0 AS NYUKINGAKU02, 0 AS SEIKYU_GAKU_TOTAL02, ")
        End If
        If intTgtPeriod = 3 Then
            '3か月目の場合
            strSQL.Append("  0 AS NYUKINGAKU03, -SUM(TJ.PAY_GAKU + ISNULL(TAX_GAKU,0)) AS SEIKYU_GAKU_TOTAL03, ")
        Else
            strSQL.Append("  0 AS NYUKINGAKU03, 0 AS SEIKYU_GAKU_TOTAL03, ")
        End If
        If intTgtPeriod = 4 Then
            '4か月目の場合
            strSQL.Append("  0 AS NYUKINGAKU04, -SUM(TJ.PAY_GAKU + ISNULL(TAX_GAKU,0)) AS SEIKYU_GAKU_TOTAL04, ")
        Else
            strSQL.Append("  0 AS NYUKINGAKU04, 0 AS SEIKYU_GAKU_TOTAL04, ")
        End If
        If intTgtPeriod = 5 Then
            '5か月目の場合
            strSQL.Append("  0 AS NYUKINGAKU05, -SUM(TJ.PAY_GAKU + ISNULL(TAX_GAKU,0)) AS SEIKYU_GAKU_TOTAL05, ")
        Else
            strSQL.Append("  0 AS NYUKINGAKU05, 0 AS SEIKYU_GAKU_TOTAL05, ")
        End If
        If intTgtPeriod = 6 Then
            '6か月目の場合
            strSQL.Append("  0 AS NYUKINGAKU06, -SUM(TJ.PAY_GAKU + ISNULL(TAX_GAKU,0)) AS SEIKYU_GAKU_TOTAL06, ")
        Else
            strSQL.Append("  0 AS NYUKINGAKU06, 0 AS SEIKYU_GAKU_TOTAL06, ")
        End If
        If intTgtPeriod = 7 Then
            '7か月目の場合
            strSQL.Append("  0 AS NYUKINGAKU07, -SUM(TJ.PAY_GAKU + ISNULL(TAX_GAKU,0)) AS SEIKYU_GAKU_TOTAL07, ")
        Else
            strSQL.Append("  0 AS NYUKINGAKU07, 0 AS SEIKYU_GAKU_TOTAL07, ")
        End If
        If intTgtPeriod = 8 Then
            '8か月目の場合
            strSQL.Append("  0 AS NYUKINGAKU08, -SUM(TJ.PAY_GAKU + ISNULL(TAX_GAKU,0)) AS SEIKYU_GAKU_TOTAL08, ")
        Else
            strSQL.Append("  0 AS NYUKINGAKU08, 0 AS SEIKYU_GAKU_TOTAL08, ")
        End If
        If intTgtPeriod = 9 Then
            '9か月目の場合
            strSQL.Append("  0 AS NYUKINGAKU09, -SUM(TJ.PAY_GAKU + ISNULL(TAX_GAKU,0)) AS SEIKYU_GAKU_TOTAL09, ")
        Else
            strSQL.Append("  0 AS NYUKINGAKU09, 0 AS SEIKYU_GAKU_TOTAL09, ")
        End If
        If intTgtPeriod = 10 Then
            '10か月目の場合
            strSQL.Append("  0 AS NYUKINGAKU10, -SUM(TJ.PAY_GAKU + ISNULL(TAX_GAKU,0)) AS SEIKYU_GAKU_TOTAL10, ")
        Else
            strSQL.Append("  0 AS NYUKINGAKU10, 0 AS SEIKYU_GAKU_TOTAL10, ")
        End If
        If intTgtPeriod = 11 Then
            '11か月目の場合
            strSQL.Append("  0 AS NYUKINGAKU11, -SUM(TJ.PAY_GAKU + ISNULL(TAX_GAKU,0)) AS SEIKYU_GAKU_TOTAL11, ")
        Else
            strSQL.Append("  0 AS NYUKINGAKU11, 0 AS SEIKYU_GAKU_TOTAL11, ")
        End If
        If intTgtPeriod = 12 Then
            '12か月目の場合
            strSQL.Append("  0 AS NYUKINGAKU12, -SUM(TJ.PAY_GAKU + ISNULL(TAX_GAKU,0)) AS SEIKYU_GAKU_TOTAL12 ")
        Else
            strSQL.Append("  0 AS NYUKINGAKU12, 0 AS SEIKYU_GAKU_TOTAL12 ")
        End If
        strSQL.Append("FROM ")
        strSQL.Append("  T_JISHA_PAY  TJ ")
        strSQL.Append("  INNER JOIN T_KEIYAKU TK  ON TJ.KEIYAKU_ID = TK.KEIYAKU_ID AND TJ.KY_SEQ = TK.KY_SEQ ")
        strSQL.Append("  INNER JOIN T_BUKKEN  TB  ON TK.BUKKEN_ID = TB.BUKKEN_ID ")
        strSQL.Append("  INNER JOIN T_ROOM    TR  ON TK.ROOM_ID = TR.ROOM_ID ")
        ' Uses the PAYMONTH placeholders, bound to the same dates as the SEIKYU_MONTH ones.
        strSQL.Append("WHERE TJ.PAY_MONTH >= " & strPYDateFrom)
        strSQL.Append("  AND TJ.PAY_MONTH <= " & strPYDateTo)
        strSQL.Append("  AND TJ.DFG  = " & CStr(Common.DFG.Collect))
        '2022/05/06 20220501_4 支払区分により入金状況対象とするかを判断するよう修正===START
        strSQL.Append("  AND TJ.PAY_KBN = " & CStr(100))
        '2022/05/06 20220501_4 支払区分により入金状況対象とするかを判断するよう修正===END

        strSQL.Append("  AND TJ.SOUSAI_FLG = 0 ")
        ' TJ.PAY_GAKU is also a grouping column, so payments of different amounts stay on separate
        ' rows here; the outer query does not group by it, so its SUM adds them back together.
        strSQL.Append(" GROUP BY TK.BUKKEN_ID, TB.BUKKEN_MEI, TB.BUKKEN_NO, TR.ROOM_NO, TR.OWNER_ID, TK.KYS_ID, TJ.KEIYAKU_ID, TJ.PAYEE_ID, TJ.PAY_GAKU ")

        Return strSQL
    End Function

    ''' <summary>
    ''' Writes yyyy/MM headers on columns 5 to 16, oldest first, ending at the given month to match
    ''' the twelve windows. The headers are also data: CellDoubleClick passes a header to getSeikyu
    ''' as the month, so changing their format changes what that lookup receives.
    ''' </summary>
    Private Sub SetColumenHeader(dtmFixedDate As DateTime)

        '2022/03/02 項目番号(5)(II) ==========START
        dgvNyukinJokyoList.Columns(5).HeaderText = Format(dtmFixedDate.AddMonths(-11), "yyyy/MM")
        dgvNyukinJokyoList.Columns(6).HeaderText = Format(dtmFixedDate.AddMonths(-10), "yyyy/MM")
        dgvNyukinJokyoList.Columns(7).HeaderText = Format(dtmFixedDate.AddMonths(-9), "yyyy/MM")
        dgvNyukinJokyoList.Columns(8).HeaderText = Format(dtmFixedDate.AddMonths(-8), "yyyy/MM")
        dgvNyukinJokyoList.Columns(9).HeaderText = Format(dtmFixedDate.AddMonths(-7), "yyyy/MM")
        dgvNyukinJokyoList.Columns(10).HeaderText = Format(dtmFixedDate.AddMonths(-6), "yyyy/MM")
        dgvNyukinJokyoList.Columns(11).HeaderText = Format(dtmFixedDate.AddMonths(-5), "yyyy/MM")
        dgvNyukinJokyoList.Columns(12).HeaderText = Format(dtmFixedDate.AddMonths(-4), "yyyy/MM")
        dgvNyukinJokyoList.Columns(13).HeaderText = Format(dtmFixedDate.AddMonths(-3), "yyyy/MM")
        dgvNyukinJokyoList.Columns(14).HeaderText = Format(dtmFixedDate.AddMonths(-2), "yyyy/MM")
        dgvNyukinJokyoList.Columns(15).HeaderText = Format(dtmFixedDate.AddMonths(-1), "yyyy/MM")
        dgvNyukinJokyoList.Columns(16).HeaderText = Format(dtmFixedDate, "yyyy/MM")
        '2022/03/02 項目番号(5)(II) =======END

    End Sub

    ''' <summary>
    ''' Returns BUKKEN_MEI for a BUKKEN_NO, or an empty string when no row matches or the query
    ''' throws. Callers treat empty as not found. intDfg -1 drops the DFG condition. When several
    ''' rows match, the first returned is used. An exception shows its message in a box and is
    ''' logged.
    ''' </summary>
    Private Function GetBukkenMei(ByVal intBukken_NO As Integer, ByVal intDfg As Integer) As String

        Dim cMsg As New CommonMsg()

        Dim sbSelect As New StringBuilder

        Dim dt As DataTable
        Dim cmd As DataTable

        Dim strBukkenMei As String = String.Empty

        If String.IsNullOrWhiteSpace(intBukken_NO) Then
            Return strBukkenMei
        End If

        Try

            sbSelect.Append("SELECT BUKKEN_MEI FROM T_BUKKEN ")
            sbSelect.Append("WHERE BUKKEN_NO = @BUKKEN_NO ")
            ' The condition and the @DFG parameter are added under the same test, so they stay
            ' paired.
            If intDfg <> -1 Then '初期の -1で未指定にする、指定はintDfgで取得した値
                sbSelect.Append(" AND DFG = @DFG")
            End If

            cmd = CreateParamDataTable()
            AddParamDataTable(cmd, "@BUKKEN_NO", SqlDbType.Int, intBukken_NO)
            If intDfg <> -1 Then
                AddParamDataTable(cmd, "@DFG", SqlDbType.SmallInt, intDfg)
            End If

            dt = GetDataTable(sbSelect.ToString, cmd)

            'SQLをログ出力
            If (csLog4NetLvl.Equals("DEBUG")) Then
                Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)   'log4net インスタンス生成
                logger.Info(mdlCommandTextWithParameters)
            End If


            If (dt.Rows.Count > 0) Then
                strBukkenMei = dt.Rows(0).Item("BUKKEN_MEI").ToString()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)   'log4net インスタンス生成
            logger.Error(ex.Message)
        End Try

        Return strBukkenMei
    End Function

    ''' <summary>
    ''' Double-clicking a month cell, columns 5 to 16, on a data row looks up the SEIKYU_ID for that
    ''' row's contract, its SEIKYUSAKI_ID and the column's header month, then opens the detail form.
    ''' Other columns and the header row do nothing.
    ''' </summary>
    Private Sub dgvNyukinJokyoList_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvNyukinJokyoList.CellDoubleClick
        Dim col As Integer = e.ColumnIndex
        Dim row As Integer = e.RowIndex
        If row = -1 Then            '行ヘッダーの場合はなにもしない
            Exit Sub
        Else
            If 5 <= col And col <= 16 Then      '収入の月の範囲のみ変更する
                Dim seikyuID As String = getSeikyu(dgvNyukinJokyoList.Rows(row).Cells("colKEIYAKU_ID").Value, dgvNyukinJokyoList.Columns(col).HeaderText, dgvNyukinJokyoList.Rows(row).Cells("colSEIKYUSAKI_ID").Value)
                ' Stored whether or not a SEIKYU_ID was found, so even a failed lookup changes the
                ' cell BtnSearch_Click reselects.
                arrRow(0) = dgvNyukinJokyoList.CurrentRow.Cells(17).Value
                arrRow(1) = dgvNyukinJokyoList.CurrentRow.Cells(3).Value
                SelectedCol = col
                If Not String.IsNullOrWhiteSpace(seikyuID) Then
                    ' The header text and row ids are passed on as they stand. This form stays
                    ' disabled while the detail form is open.
                    _frmKeiyakuNyukinDetail = New frmKeiyakuNyukinDetail(Me, Integer.Parse(seikyuID), 1, dgvNyukinJokyoList.Rows(row).Cells("colSEIKYUSAKI_ID").Value, dgvNyukinJokyoList.Columns(col).HeaderText, dgvNyukinJokyoList.Rows(row).Cells("colKEIYAKU_ID").Value)
                    '2021.11.10 所有者や連帯者が親画面のままなのでオーナーを変更するためにフォームの Owner を Me 化する
                    _frmKeiyakuNyukinDetail.Owner = Me
                    _frmKeiyakuNyukinDetail.Show()
                    Me.Enabled = False
                End If
            End If
        End If
    End Sub
    '2024/01/24
    '連番が正しく取れない為修正
    '契約入金詳細画面呼び出しの際に連番を取り込む処理を追加
    Private Function getSeikyu(ByVal _id As Integer, ByVal _month As Date, ByVal _seikyusaki As String) As String
        ' _month arrives as header text converted to Date, day one of the header month. The query
        ' matches SEIKYU_MONTH to that day exactly, together with the contract and SEIKYUSAKI_ID.
        ' It returns the first distinct SEIKYU_ID as text. It returns an empty string after
        ' showing E0022 when nothing matches, or after E0028 when the query throws, and the caller
        ' then opens nothing.
        Dim _Common As CommonFormat = New CommonFormat()
        Dim cMsg As New CommonMsg()
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim _seikyu As String = String.Empty

        Try
            Dim sbSelect As New StringBuilder
            Dim cmd As New DataTable
            Dim dt As New DataTable

            sbSelect.Append("SELECT DISTINCT TS.SEIKYU_ID ")
            sbSelect.Append("FROM T_SEIKYU TS")
            sbSelect.Append("     INNER JOIN T_SEIKYUM TSM ON TS.SEIKYU_ID = TSM.SEIKYU_ID ")
            sbSelect.Append("WHERE TS.SEIKYU_MONTH = @SEIKYU_MONTH ")
            sbSelect.Append("AND TS.KEIYAKU_ID = @KEIYAKU_ID ")
            sbSelect.Append("AND TSM.SEIKYUSAKI_ID = @SEIKYUSAKI_ID ")

            cmd = CreateParamDataTable()
            ' Formatting to day one keeps the match on the month even if _month carried another
            ' day.
            AddParamDataTable(cmd, "@SEIKYU_MONTH", SqlDbType.Date, Format(_month, "yyyy/MM/01"))
            AddParamDataTable(cmd, "@KEIYAKU_ID", SqlDbType.Int, _id)
            AddParamDataTable(cmd, "@SEIKYUSAKI_ID", SqlDbType.Int, _seikyusaki)

            dt = GetDataTable(sbSelect.ToString, cmd)

            logger.Info(mdlCommandTextWithParameters)

            If dt.Rows.Count > 0 Then
                ' With several distinct ids, the first row returned is used; no ORDER BY fixes
                ' which.
                _seikyu = dt.Rows(0).Item("SEIKYU_ID")
                Return _seikyu
            Else
                cMsg.DispMsg("E0022", _strDefaultFormText, "請求情報", "", "", "", "")
                Return _seikyu
            End If

        Catch ex As Exception
            cMsg.DispMsg("E0028", _strDefaultFormText, "請求情報の表示", "", "", "", "")
            logger.Error(ex.StackTrace)
            Return _seikyu
        End Try

    End Function
End Class
