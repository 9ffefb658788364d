' Searches scheduled owner payouts (送金) by scheduled-date range, owner ID and property number. It
' lists one row per property, target date, owner and payout account in dgvSokinYoteiList, and
' shows the billed amounts behind the selected row in dgvBukkenInfo. On the first search, the
' payment items found in T_SOKINM are read and one grid column per item is inserted; the search
' SQL is then built from that same item list and its group counts, so column names, SQL aliases,
' visibility and header spans all depend on _nyukinItem and _col staying in step. The detail grid
' follows the same pattern with _nyukinItemBukken and _colBukken on the first selection. blnSearch
' keeps the selection handler quiet while results are rebound, and the CellClick and Sorted
' handlers keep the chosen row selected after a sort.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Text
Imports log4net
Imports REMS.CommonStruct

Public Class frmSokinMeisai
  Public Property sBukkenList As New CommonStruct.BukkenList
  Public Property sYanushiMst As New CommonStruct.YanushiMst
  ''' <summary>
  ''' Fixed at construction; mode 0 gives the window the 送金明細 caption before that caption is
  ''' captured as the screen name.
  ''' </summary>
  Private ReadOnly intMode As Integer
  ''' <summary>
  ''' Captured once in the constructor; every operation-log entry and message box on this form
  ''' passes it as the screen name.
  ''' </summary>
  Private _strDefaultFormText As String
  Private _frm As Form
  ''' <summary>
  ''' Backing field for ShowBukkenKensaku; while True, the property lookup button opens no further
  ''' frmBukken_kensaku.
  ''' </summary>
  Private _ShowBukkenKensaku As Boolean = False
  ''' <summary>
  ''' Backing field for ShowOwnerKensaku; while True, the owner lookup button opens no further
  ''' frmYanushiList.
  ''' </summary>
  Private _ShowOwnerKensaku As Boolean = False
  ''' <summary>
  ''' True from the start of a search until its Finally block; dgvSokinYoteiList_SelectionChanged
  ''' does nothing while it is set, so rebinding the upper grid does not run a detail query for
  ''' intermediate rows.
  ''' </summary>
  Private blnSearch As Boolean = False
  ''' <summary>
  ''' Property name and room number (cells 2 and 3) of the last clicked detail row, used by
  ''' dgvBukkenInfo_Sorted to find that row again.
  ''' </summary>
  Private strRow(1) As String
  ''' <summary>
  ''' Cells 0 to 2 of the last clicked row of the upper grid, kept as text and compared row by row
  ''' after a sort.
  ''' </summary>
  Private arrRow(2) As String  ' 選択されている行はサイン
  ''' <summary>
  ''' Reset to False at the end of every sort of the upper grid.
  ''' </summary>
  Private blnFlg As Boolean = False

  ' ******************************************************************************
  ' 機能          ：送金明細 初期処理
  ' 返り値        ：無し
  ' 機能説明      ：フォームを開いたときの処理
  ' 備考          ：無し
  ' ******************************************************************************
  Public Sub New(ByVal frmOya As Form, ByVal mode As Integer)
    ' The field is ReadOnly, so the constructor is the only place it can be assigned.
    intMode = mode

    InitializeComponent()

    _frm = frmOya

    ' Equivalent to intMode = 0; any other mode keeps the caption set by the designer.
    If intMode.CompareTo(0) = 0 Then
      Me.Text = "送金明細"
    End If

    ' Read after the caption change so that in mode 0 the logs and messages use 送金明細.
    _strDefaultFormText = Text

    ' Columns 0-7 are the fixed payout columns, from scheduled date through account-holder kana;
    ' insCol inserts the per-item columns from index 8, so freezing these keeps the identifying
    ' columns in view while the item columns scroll.
    For i = 0 To 7
      dgvSokinYoteiList.Columns(i).Frozen = True
    Next

    ' Columns 0-4 (billing month, billing date, property, room, tenant) stay fixed; insColBukken
    ' inserts the detail item columns from index 5.
    For i = 0 To 4
      dgvBukkenInfo.Columns(i).Frozen = True
    Next

  End Sub

  ''' <summary>
  ''' Read by BtnOwnerSearch_Click; while True, that button opens no new owner lookup.
  ''' </summary>
  Public Property ShowOwnerKensaku As Boolean
    Get
      Return _ShowOwnerKensaku
    End Get
    Set(value As Boolean)
      _ShowOwnerKensaku = value
    End Set
  End Property

  ''' <summary>
  ''' Read by BtnBukkenSearch_Click; while True, that button opens no new property lookup.
  ''' </summary>
  Public Property ShowBukkenKensaku As Boolean
    Get
      Return _ShowBukkenKensaku
    End Get
    Set(value As Boolean)
      _ShowBukkenKensaku = value
    End Set
  End Property

  Public Shared Property FormInstance As frmSokinMeisai

  Private Sub FrmSokinMeisai_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
    Me.Close()
  End Sub

  Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
    Me.Close()
  End Sub

  ''' <summary>
  ''' Attached in the Load handler rather than by Handles; with KeyPreview on, it sees keys before
  ''' the focused control does.
  ''' </summary>
  Private Sub FrmSokinMeisai_KeyDown(sender As Object, e As KeyEventArgs)
    ' The check below searches the string that ToString returns for the active control, which
    ' includes its type name.
    Dim objControl As Control = Me.ActiveControl
    Dim cName As String = ""
    If objControl IsNot Nothing Then
      cName = objControl.ToString
    End If

    'Enter押下でTabキー相当の処理（datagridview以外）
    If Not ((cName.Contains("DataGridView")) Or
            (cName.Contains("dgv"))) Then

      ' Shift+Enter passes False to ProcessTabKey and moves focus backwards.
      If e.KeyCode = Keys.Enter Then
        Me.ProcessTabKey(Not e.Shift)   'EnterキーをTabキーに置き換える
        e.Handled = True
      End If
    End If
  End Sub

  Private Sub FrmSokinMeisai_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    ' The form is placed at the top-left corner of the screen each time it loads.
    Me.Top = 1
    Me.Left = 1

    ' Lets the form's KeyDown handler see Enter before the focused text box does.
    Me.KeyPreview = True

    AddHandler Me.KeyDown, AddressOf FrmSokinMeisai_KeyDown

    'テキストボックスの書式設定
    For Each ctl As Control In Me.Controls
      ' Only direct children of the form are visited; text boxes placed inside panels or group
      ' boxes get neither KeyPress handler here.
      If TypeOf ctl Is TextBox Then
        ' Text boxes with IME disabled are treated as numeric fields; every other text box gets
        ' the general key filter.
        If CType(ctl, TextBox).ImeMode = ImeMode.Disable Then
          AddHandler CType(ctl, TextBox).KeyPress, AddressOf NumericText_KeyPress
        Else
          AddHandler CType(ctl, TextBox).KeyPress, AddressOf TextBox_KeyPress
        End If
      End If
    Next

    '操作ログ出力
    CreateCustomLog(_strDefaultFormText)
    ' If the operation log cannot be written, loading stops here and the inputs and grids are
    ' neither cleared nor disabled.
    If Not FuncOperationLog(CreateOperationLog(OPERATION_KIND.VISIBLE, _strDefaultFormText, "処理開始")) Then
      Exit Sub
    End If

    ' Starts from blank inputs and empty, disabled grids, so a search is needed before either grid
    ' can be used.
    ClearDisp()

    ClearDataGridList(dgvSokinYoteiList.DataSource)
    ClearDataGridList(dgvBukkenInfo.DataSource)

    dgvSokinYoteiList.Enabled = False
    dgvBukkenInfo.Enabled = False

  End Sub

  ''' <summary>
  ''' Builds one large SELECT. S1 gives the payout rows with bank and account data, and S2 gives the
  ''' per-item sums. Both are narrowed by the same optional filters and are left-joined on property,
  ''' target date, owner and account sequence.
  ''' </summary>
  Private Sub BtnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

    Dim objMsg As New CommonMsg()
    Dim SBsql As New StringBuilder
    Dim SBSqlWhere1 As New StringBuilder
    Dim SBSqlWhere2 As New StringBuilder
    Dim SBSqlWhere3 As New StringBuilder
    Dim dt As DataTable

    ' The logger is named after the method, so log lines show which handler wrote them.
    Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

    CreateCustomLog(_strDefaultFormText)

    ' Set first; Finally resets it on every exit from the Try, and the early return just below
    ' resets it by hand.
    blnSearch = True

    If Not FuncOperationLog(CreateOperationLog(OPERATION_KIND.VISIBLE, _strDefaultFormText, "検索処理開始")) Then
      blnSearch = False
      Exit Sub
    End If

    Try

      Cursor.Current = Cursors.WaitCursor

      '入力チェック
      If Not ChkSerchExec() Then
        Exit Sub
      End If

      ' Item columns are built once per form. _flgFirst is set only when insCol succeeds, so a
      ' failed first attempt is retried on the next search.
      If Not _flgFirst Then
        If Not getNyukinItem() OrElse Not insCol() Then
          Exit Sub
        End If
      End If

      dt = CreateParamDataTable()

      ' Each filter is written three times because it has to apply in three subqueries with
      ' different aliases: SUB in S1, TSM in both branches of the S2 item sums, and TSA in the
      ' rule-date subquery. Every fragment starts with AND, so it can follow 0 = 0 or another
      ' condition.
      If Not String.IsNullOrWhiteSpace(txtSokinYoteiDateFrom.Text) Then
        SBSqlWhere1.Append(" AND SUB.SOKIN_YOTEI_DATE >= @SOKINYOTEI_FROM ")
        SBSqlWhere2.Append(" AND TSM.SOKIN_YOTEI_DATE >= @SOKINYOTEI_FROM ")
        SBSqlWhere3.Append(" AND TSA.SOKIN_YOTEI_DATE >= @SOKINYOTEI_FROM ")
      End If

      If Not String.IsNullOrWhiteSpace(txtSokinYoteiDateTo.Text) Then
        SBSqlWhere1.Append(" AND SUB.SOKIN_YOTEI_DATE <= @SOKINYOTEI_TO ")
        SBSqlWhere2.Append(" AND TSM.SOKIN_YOTEI_DATE <= @SOKINYOTEI_TO ")
        SBSqlWhere3.Append(" AND TSA.SOKIN_YOTEI_DATE <= @SOKINYOTEI_TO ")
      End If

      If Not String.IsNullOrWhiteSpace(txtOwnerId.Text) Then
        SBSqlWhere1.Append(" AND SUB.OWNER_ID = @OWNER_ID ")
        SBSqlWhere2.Append(" AND TSM.OWNER_ID = @OWNER_ID ")
        SBSqlWhere3.Append(" AND TSA.OWNER_ID = @OWNER_ID ")
      End If

      ' All three subqueries join T_BUKKEN as TB, so the property-number filter uses the same
      ' alias in each.
      If Not String.IsNullOrWhiteSpace(txtBukkenNo.Text) Then
        SBSqlWhere1.Append(" AND TB.BUKKEN_NO = @BUKKEN_NO ")
        SBSqlWhere2.Append(" AND TB.BUKKEN_NO = @BUKKEN_NO ")
        SBSqlWhere3.Append(" AND TB.BUKKEN_NO = @BUKKEN_NO ")
      End If

      ' The selected column order must match the grid: 8 fixed columns, then the SOUKIN, HENKIN
      ' and KOUJO item columns, then FEE and TOTAL, then the hidden keys read by the selection
      ' handler.
      SBsql.Append("SELECT ")
      SBsql.Append("  S1.SOKIN_YOTEI_DATE, ")
      SBsql.Append("  S1.OWNER_MEI, ")
      SBsql.Append("  S1.BUKKEN_MEI, ")
      SBsql.Append("  S1.BANK_MEI, ")
      SBsql.Append("  S1.BRANCH_MEI, ")
      SBsql.Append("  S1.KOUZA_KIND, ")
      SBsql.Append("  S1.KOUZA_NO, ")
      SBsql.Append("  S1.KOUZA_MEIGI_KANA, ")

      ' Item numbers follow each item's position in _nyukinItem, which is ordered SOUKIN, KOUJO,
      ' HENKIN. With _col = {3, 1, 2} this gives SOUKIN1-3, KOUJO4-5 and HENKIN6. ISNULL turns a
      ' missing S2 row into 0.
      For cnt1 As Integer = 1 To _col(0)
        SBsql.Append("  ISNULL(S2.SOUKIN" & CStr(cnt1) & ", 0) AS SOUKIN" & CStr(cnt1) & ", ")
      Next

      ' HENKIN columns are selected before KOUJO even though they carry the higher numbers, so
      ' with _col = {3, 1, 2} the order is SOUKIN1-3, HENKIN6, KOUJO4-5.
      For i1 As Integer = _col(0) + _col(2) + 1 To _col(0) + _col(1) + _col(2)
        SBsql.Append("  ISNULL(S2.HENKIN" & CStr(i1) & ", 0) AS HENKIN" & CStr(i1) & ", ")
      Next

      For i1 As Integer = _col(0) + 1 To _col(0) + _col(2)
        SBsql.Append("  ISNULL(S2.KOUJO" & CStr(i1) & ", 0) AS KOUJO" & CStr(i1) & ", ")
      Next

      ' If either SOKIN_GAKU or FEE is NULL, the sum is NULL and ISNULL yields 0.
      SBsql.Append("  ISNULL(S1.FEE, 0) AS FEE, ")
      SBsql.Append("  ISNULL(S1.SOKIN_GAKU + S1.FEE, 0) AS TOTAL,  ")
      SBsql.Append("  S1.OWNER_ID, ")
      ' Read back by the selection handler through colSOKINSAKI_KOUZA_SEQ as @SOKINSAKI_KOUZA_SEQ;
      ' BUKKEN_NO is likewise read through colBUKKEN_NO as @BUKKEN_NO.
      SBsql.Append("  S1.ODR_OWN_KOUZA_SEQ AS SOKINSAKI_KOUZA_SEQ, ")
      SBsql.Append("  S1.BUKKEN_NO ")
      SBsql.Append("FROM ")

      ' S1 has one row per payout amount record (target date, owner, account sequence, property)
      ' from T_SOKIN_AMOUNT, joined to its transfer result for bank, account and fee.
      SBsql.Append("    ( ")
      SBsql.Append("    SELECT ")
      SBsql.Append("      SUB.BUKKEN_ID,  ")
      SBsql.Append("      TB.BUKKEN_NO, ")
      SBsql.Append("      TB.BUKKEN_MEI, ")
      SBsql.Append("      SUB.SOKIN_TAISHO_DATE,  ")
      SBsql.Append("      SUB.SOKIN_YOTEI_DATE,  ")
      SBsql.Append("      SUB.OWNER_ID,  ")
      SBsql.Append("      (SELECT OWNER_MEI FROM M_OWNER MO WHERE MO.OWNER_ID = SUB.OWNER_ID) AS OWNER_MEI, ")
      SBsql.Append("      MB.BANK_MEI, ")
      SBsql.Append("      MB.BRANCH_MEI, ")
      ' The account kind name comes from the M_KBN rows of kind 24, matched on the deposit kind
      ' code.
      SBsql.Append("      (SELECT KBN_MEI FROM M_KBN MK WHERE MK.KBN_CD = SUB.YOKIN_KIND AND MK.KBN_KIND = 24) AS KOUZA_KIND, ")
      SBsql.Append("      SUB.KOUZA_NO, ")
      SBsql.Append("      SUB.RCV_KOUZA_MEIGI_KANA AS KOUZA_MEIGI_KANA, ")
      SBsql.Append("      SUB.FURIKOMI_FEE AS FEE, ")
      SBsql.Append("      SUB.FURIKOMI_GAKU AS FURIKOMI_GAK, ")
      SBsql.Append("      SUB.SOKIN_GAKU AS SOKIN_GAKU, ")
      SBsql.Append("      SUB.OWNER_ID AS ORD_OWNER, ")
      SBsql.Append("      SUB.BUKKEN_ID AS ORD_BUKKEN, ")
      SBsql.Append("      SUB.OWN_SEQ_NO AS ODR_OWN_KOUZA_SEQ, ")
      SBsql.Append("      2 AS ORD_KBN ")
      SBsql.Append("    FROM ")
      SBsql.Append("        ( ")
      SBsql.Append("        SELECT  ")
      SBsql.Append("          TSA.SOKIN_TAISHO_DATE,  ")
      SBsql.Append("          TSA.BUKKEN_ID, ")
      SBsql.Append("          TSA.OWNER_ID,  ")
      SBsql.Append("          TSA.SOKINSAKI_KOUZA_SEQ AS OWN_SEQ_NO, ")
      SBsql.Append("          TSA.SOKIN_YOTEI_DATE,  ")
      SBsql.Append("          TSR.BANK_CD, ")
      SBsql.Append("          TSR.BRANCH_CD, ")
      SBsql.Append("          TSR.YOKIN_KIND, ")
      SBsql.Append("          TSR.KOUZA_NO, ")
      SBsql.Append("          TSR.RCV_KOUZA_MEIGI_KANA, ")
      SBsql.Append("          TSR.FURIKOMI_GAKU, ")
      SBsql.Append("          TSA.SOKIN_GAKU, ")
      SBsql.Append("          ISNULL(FEE.FURIKOMI_FEE,0) AS FURIKOMI_FEE ")
      SBsql.Append("        FROM ")
      SBsql.Append("            T_SOKIN_AMOUNT TSA ")
      ' The result side is keyed by target date, owner and account sequence only, so several
      ' property rows of one owner share the same transfer data.
      SBsql.Append("            INNER JOIN T_SOKIN_RESULT TSR ON TSA.SOKIN_TAISHO_DATE = TSR.SOKIN_TAISHO_DATE ")
      SBsql.Append("                                         AND TSA.OWNER_ID = TSR.OWNER_ID ")
      SBsql.Append("                                         AND TSA.SOKINSAKI_KOUZA_SEQ = TSR.SOKINSAKI_KOUZA_SEQ ")
      ' FEE attaches the transfer fee only to the property with the smallest BUKKEN_ID in each
      ' date/owner/account group; other properties get NULL, which becomes 0. For a transfer
      ' covering properties 101 and 105 with a fee of 500, row 101 shows 500 and row 105 shows 0,
      ' so the fee is not counted twice.
      SBsql.Append("            LEFT JOIN ( ")
      SBsql.Append("                SELECT ")
      SBsql.Append("                    TSR.SOKIN_TAISHO_DATE, ")
      SBsql.Append("                    TSR.OWNER_ID, ")
      SBsql.Append("                    TSR.SOKINSAKI_KOUZA_SEQ, ")
      SBsql.Append("                    SUB_A.BUKKEN_ID, ")
      SBsql.Append("                    TSR.FURIKOMI_FEE ")
      SBsql.Append("                FROM ")
      SBsql.Append("                    T_SOKIN_RESULT TSR ")
      SBsql.Append("                    INNER JOIN ( ")
      SBsql.Append("                        SELECT ")
      SBsql.Append("                            SOKIN_TAISHO_DATE, ")
      SBsql.Append("                            OWNER_ID, ")
      SBsql.Append("                            SOKINSAKI_KOUZA_SEQ, ")
      SBsql.Append("                            MIN(BUKKEN_ID) AS BUKKEN_ID ")
      SBsql.Append("                        FROM ")
      SBsql.Append("                            T_SOKIN_AMOUNT ")
      SBsql.Append("                        GROUP BY  ")
      SBsql.Append("                            SOKIN_TAISHO_DATE, ")
      SBsql.Append("                            OWNER_ID, ")
      SBsql.Append("                            SOKINSAKI_KOUZA_SEQ ")
      SBsql.Append("                        ) SUB_A ON TSR.SOKIN_TAISHO_DATE = SUB_A.SOKIN_TAISHO_DATE ")
      SBsql.Append("                               AND TSR.OWNER_ID = SUB_A.OWNER_ID ")
      SBsql.Append("                               AND TSR.SOKINSAKI_KOUZA_SEQ = SUB_A.SOKINSAKI_KOUZA_SEQ  ")
      SBsql.Append("                ) FEE ON TSA.SOKIN_TAISHO_DATE = FEE.SOKIN_TAISHO_DATE ")
      SBsql.Append("                     AND TSA.OWNER_ID = FEE.OWNER_ID ")
      SBsql.Append("                     AND TSA.SOKINSAKI_KOUZA_SEQ = FEE.SOKINSAKI_KOUZA_SEQ ")
      SBsql.Append("                     AND TSA.BUKKEN_ID = FEE.BUKKEN_ID ")
      SBsql.Append("        ) SUB ")
      ' These are inner joins: a payout whose property, or whose bank and branch pair, has no
      ' master row is dropped from the list.
      SBsql.Append("        INNER JOIN  T_BUKKEN TB ON SUB.BUKKEN_ID=TB.BUKKEN_ID ")
      SBsql.Append("        INNER JOIN  M_BANK MB ON SUB.BANK_CD = MB.BANK_CD AND SUB.BRANCH_CD = MB.BRANCH_CD ")
      SBsql.Append("    WHERE ")
      ' 0 = 0 gives the optional AND fragments something to follow when no filter is set.
      SBsql.Append("      0 = 0 ")
      SBsql.Append(SBSqlWhere1.ToString)
      SBsql.Append("  ) S1 ")

      ' S2 holds the per-item sums from T_SOKINM per property, target date, owner and account
      ' sequence. Because it is a LEFT JOIN, S1 rows without matching detail still appear, with 0
      ' in every item column.
      SBsql.Append("  LEFT JOIN ")
      SBsql.Append("  ( ")

      SBsql.Append("    SELECT  ")
      SBsql.Append("      BUKKEN_ID,  ")
      SBsql.Append("      BUKKEN_MEI,  ")
      SBsql.Append("      SOKIN_TAISHO_DATE,  ")

      SBsql.Append("      OWNER_ID,  ")
      ' SUB here is the alias of the derived table closed further down, not the alias used inside
      ' S1.
      SBsql.Append("      (SELECT OWNER_MEI FROM M_OWNER MO WHERE MO.OWNER_ID = SUB.OWNER_ID) AS OWNER_MEI, ")

      SBsql.Append("      SOKINSAKI_KOUZA_SEQ, ")

      For cnt1 As Integer = 1 To _col(0)
        SBsql.Append("      SUM(SOUKIN" & CStr(cnt1) & ") AS SOUKIN" & CStr(cnt1) & ", ")
      Next

      For i1 As Integer = _col(0) + _col(2) + 1 To _col(0) + _col(1) + _col(2)
        SBsql.Append("      SUM(HENKIN" & CStr(i1) & ") AS HENKIN" & CStr(i1) & ", ")
      Next

      For i1 As Integer = _col(0) + 1 To _col(0) + _col(2)
        SBsql.Append("      SUM(KOUJO" & CStr(i1) & ") AS KOUJO" & CStr(i1) & ", ")
      Next

      SBsql.Append("      OWNER_ID AS ORD_OWNER, ")
      SBsql.Append("      BUKKEN_ID AS ORD_BUKKEN, ")
      SBsql.Append("      SOKINSAKI_KOUZA_SEQ AS ODR_OWN_KOUZA_SEQ, ")
      SBsql.Append("      1 AS ORD_KBN ")
      SBsql.Append("    FROM ")
      SBsql.Append("        ( ")
      SBsql.Append("        SELECT ")
      SBsql.Append("          SUB_A.BUKKEN_ID,  ")
      SBsql.Append("          SUB_A.BUKKEN_MEI,  ")
      SBsql.Append("          SUB_A.SOKIN_TAISHO_DATE,  ")
      SBsql.Append("          SUB_A.SOKIN_YOTEI_DATE,  ")


      SBsql.Append("          SUB_A.OWNER_ID,  ")
      For cnt1 As Integer = 1 To _col(0)
        SBsql.Append("          SUB_A.SOUKIN" & CStr(cnt1) & ", ")
      Next
      For i1 As Integer = _col(0) + _col(2) + 1 To _col(0) + _col(1) + _col(2)
        SBsql.Append("          SUB_A.HENKIN" & CStr(i1) & ", ")
      Next
      For i1 As Integer = _col(0) + 1 To _col(0) + _col(2)
        SBsql.Append("          SUB_A.KOUJO" & CStr(i1) & ", ")
      Next

      SBsql.Append("          SUB_A.SOKINSAKI_KOUZA_SEQ, ")
      SBsql.Append("          0 AS FEE ")
      SBsql.Append("        FROM ")
      SBsql.Append("            ( ")
      SBsql.Append("            SELECT ")
      SBsql.Append("              SUB_B1.BUKKEN_ID,  ")
      SBsql.Append("              SUB_B1.BUKKEN_MEI,  ")
      SBsql.Append("              SUB_B1.SOKIN_TAISHO_DATE,  ")
      SBsql.Append("              SUB_B1.SOKIN_YOTEI_DATE,  ")
      SBsql.Append("              SUB_B1.OWNER_ID, ")
      For cnt1 As Integer = 1 To _col(0)
        SBsql.Append("              SUM(SUB_B1.SOUKIN" & CStr(cnt1) & ") AS SOUKIN" & CStr(cnt1) & ", ")
      Next
      For i1 As Integer = _col(0) + _col(2) + 1 To _col(0) + _col(1) + _col(2)
        SBsql.Append("              SUM(SUB_B1.HENKIN" & CStr(i1) & ") AS HENKIN" & CStr(i1) & ", ")
      Next
      For i1 As Integer = _col(0) + 1 To _col(0) + _col(2)
        SBsql.Append("              SUM(SUB_B1.KOUJO" & CStr(i1) & ") AS KOUJO" & CStr(i1) & ", ")
      Next
      ' The contract-less branch below always yields account sequence 0. When a group's largest
      ' sequence is 0, the sequence from the property-room rule (SUB_B2) is used instead, so those
      ' amounts can join to the S1 row of the account that rule names; otherwise the contract's
      ' sequence stands.
      SBsql.Append("              IIF(MAX(SUB_B1.SOKINSAKI_KOUZA_SEQ)=0,MAX(SUB_B2.SOKINSAKI_KOUZA_SEQ), MAX(SUB_B1.SOKINSAKI_KOUZA_SEQ) )  AS SOKINSAKI_KOUZA_SEQ ")
      ' Two branches are combined with UNION ALL: detail lines tied to a contract whose payout
      ' rule covers the target date, and detail lines with no contract.
      SBsql.Append("            FROM ( ")
      SBsql.Append("                SELECT ")
      SBsql.Append("                  TSM.BUKKEN_ID,  ")
      SBsql.Append("                  TB.BUKKEN_MEI,  ")
      SBsql.Append("                  TSM.SOKIN_TAISHO_DATE,  ")
      SBsql.Append("                  TSM.SOKIN_YOTEI_DATE,  ")
      SBsql.Append("                  TSM.OWNER_ID,  ")
      For cnt1 As Integer = 1 To _col(0)
        ' Each item column sums SOKIN_GAKU where NYUKIN_ITEM followed by SAKUSEI_MOTO_KBN equals
        ' the item code with the group digit appended: 1 for SOUKIN, 3 for HENKIN and 2 for KOUJO.
        ' For item code 10, that gives 101, 103 or 102.
        SBsql.Append("                  SUM(CASE concat(NYUKIN_ITEM,SAKUSEI_MOTO_KBN) WHEN " & _nyukinItem(cnt1 - 1) & 1 & " THEN (TSM.SOKIN_GAKU) ELSE 0 END ) AS SOUKIN" & cnt1 & ",  ")
      Next
      For i1 As Integer = _col(0) + _col(2) + 1 To _col(0) + _col(1) + _col(2)
        SBsql.Append("                  SUM(CASE concat(NYUKIN_ITEM,SAKUSEI_MOTO_KBN) WHEN " & _nyukinItem(i1 - 1) & 3 & " THEN (TSM.SOKIN_GAKU) ELSE 0 END ) AS HENKIN" & i1 & ",  ")
      Next
      For i1 As Integer = _col(0) + 1 To _col(0) + _col(2)
        SBsql.Append("                  SUM(CASE concat(NYUKIN_ITEM,SAKUSEI_MOTO_KBN) WHEN " & _nyukinItem(i1 - 1) & 2 & " THEN (TSM.SOKIN_GAKU) ELSE 0 END ) AS KOUJO" & i1 & ",  ")
      Next
      ' When SHITEI_KOZA_SOKIN_KBN is 0, the rule's own account sequence is used. Otherwise
      ' OWN_SEQ_NO is taken from the left-joined T_KEIYAKU_SOKIN_SOSAKI_RULE row with SEQ_NO 2,
      ' which is NULL when no such row exists.
      SBsql.Append("                  IIF(TSR.SHITEI_KOZA_SOKIN_KBN=0,TSR.SOKINSAKI_KOUZA_SEQ, TKSSR.OWN_SEQ_NO) AS SOKINSAKI_KOUZA_SEQ ")
      SBsql.Append("                FROM  ")
      SBsql.Append("                  T_SOKINM TSM ")
      SBsql.Append("                  INNER JOIN  T_BUKKEN TB ON TSM.BUKKEN_ID=TB.BUKKEN_ID ")
      SBsql.Append("                  INNER JOIN  T_SOKIN_RULE TSR ON TSM.KEIYAKU_ID = TSR.KEIYAKU_ID ")
      SBsql.Append("                                              AND TSM.KY_SEQ = TSR.KY_SEQ ")
      ' The rule applies when the target date falls within its business period; a NULL end is
      ' treated as having no end.
      SBsql.Append("                                              AND TSM.SOKIN_TAISHO_DATE >= TSR.GYOMU_KIKAN_FROM ")
      SBsql.Append("                                              AND TSM.SOKIN_TAISHO_DATE <= ISNULL(TSR.GYOMU_KIKAN_TO, '9999/12/31') ")
      SBsql.Append("                  LEFT JOIN T_KEIYAKU_SOKIN_SOSAKI_RULE TKSSR ON  TSR.KEIYAKU_ID = TKSSR.KEIYAKU_ID ")
      SBsql.Append("                                              AND TSR.KY_SEQ = TKSSR.KY_SEQ ")
      SBsql.Append("                                              AND TSR.GYOMU_KIKAN_FROM = TKSSR.GYOMU_KIKAN_FROM ")
      SBsql.Append("                                              AND TKSSR.SEQ_NO = 2 ")
      SBsql.Append("                WHERE ")
      SBsql.Append("                  0 = 0 ")
      ' Both branches use TSM and TB, so the same fragment is appended to each of them.
      SBsql.Append(SBSqlWhere2.ToString)
      SBsql.Append("                GROUP BY ")
      SBsql.Append("                  TSM.BUKKEN_ID,  ")
      SBsql.Append("                  TB.BUKKEN_MEI,  ")
      SBsql.Append("                  TSM.SOKIN_TAISHO_DATE,  ")
      SBsql.Append("                  TSM.SOKIN_YOTEI_DATE,  ")
      SBsql.Append("                  TSM.OWNER_ID, ")
      SBsql.Append("                  TSR.SHITEI_KOZA_SOKIN_KBN, ")
      SBsql.Append("                  TSR.SOKINSAKI_KOUZA_SEQ, ")
      SBsql.Append("                  TKSSR.OWN_SEQ_NO ")
      SBsql.Append("                UNION  ALL ")
      SBsql.Append("                SELECT ")
      SBsql.Append("                  TSM.BUKKEN_ID,  ")
      SBsql.Append("                  TB.BUKKEN_MEI,  ")
      SBsql.Append("                  TSM.SOKIN_TAISHO_DATE,  ")
      SBsql.Append("                  TSM.SOKIN_YOTEI_DATE,  ")
      SBsql.Append("                  TSM.OWNER_ID,  ")
      For cnt1 As Integer = 1 To _col(0)
        SBsql.Append("                  SUM(CASE concat(NYUKIN_ITEM,SAKUSEI_MOTO_KBN) WHEN " & _nyukinItem(cnt1 - 1) & 1 & " THEN (TSM.SOKIN_GAKU) ELSE 0 END ) AS SOUKIN" & cnt1 & ",  ")
      Next
      For i1 As Integer = _col(0) + _col(2) + 1 To _col(0) + _col(1) + _col(2)
        SBsql.Append("                  SUM(CASE concat(NYUKIN_ITEM,SAKUSEI_MOTO_KBN) WHEN " & _nyukinItem(i1 - 1) & 3 & " THEN (TSM.SOKIN_GAKU) ELSE 0 END ) AS HENKIN" & i1 & ",  ")
      Next
      For i1 As Integer = _col(0) + 1 To _col(0) + _col(2)
        SBsql.Append("                  SUM(CASE concat(NYUKIN_ITEM,SAKUSEI_MOTO_KBN) WHEN " & _nyukinItem(i1 - 1) & 2 & " THEN (TSM.SOKIN_GAKU) ELSE 0 END ) AS KOUJO" & i1 & ",  ")
      Next
      SBsql.Append("                  0 AS SOKINSAKI_KOUZA_SEQ ")
      SBsql.Append("                FROM ")
      SBsql.Append("                  T_SOKINM TSM ")
      SBsql.Append("                  INNER JOIN  T_BUKKEN TB ON TSM.BUKKEN_ID=TB.BUKKEN_ID ")
      SBsql.Append("                WHERE ")
      ' Only lines with no contract are taken here; the filters then follow as AND conditions.
      SBsql.Append("                  TSM.KEIYAKU_ID is Null ")
      SBsql.Append(SBSqlWhere2.ToString)
      SBsql.Append("                GROUP BY ")
      SBsql.Append("                  TSM.BUKKEN_ID,  ")
      SBsql.Append("                  TB.BUKKEN_MEI,  ")
      SBsql.Append("                  TSM.SOKIN_TAISHO_DATE,  ")
      SBsql.Append("                  TSM.SOKIN_YOTEI_DATE,  ")
      SBsql.Append("                  TSM.OWNER_ID ")
      SBsql.Append("                ) SUB_B1 ")
      SBsql.Append("                LEFT JOIN ( ")
      ' SUB_B2 supplies, per property, payee and target date, the account sequence of the matching
      ' property-room rule, for use when the contract-less branch has none. DISTINCT collapses
      ' rule rows that agree on every selected column.
      SBsql.Append("                    SELECT distinct ")
      SBsql.Append("                        MSBR.BUKKEN_ID, ")
      SBsql.Append("                        MSBR.GYOMU_KIKAN_FROM, ")
      SBsql.Append("                        MSBR.MANGAKU_SOKIN_KBN, ")
      SBsql.Append("                        MSBR.SOKINSAKI_ID, ")
      SBsql.Append("                        MSBR.SOKINSAKI_KOUZA_SEQ, ")
      SBsql.Append("                        SUB_C.SOKIN_TAISHO_DATE ")
      SBsql.Append("                    FROM ")
      SBsql.Append("                        M_SKRULE_BUKKEN_ROOM MSBR ")
      SBsql.Append("                        INNER JOIN ( ")
      SBsql.Append("                            SELECT ")
      SBsql.Append("                                MSBR.BUKKEN_ID, ")
      SBsql.Append("                                MSBR.SOKINSAKI_ID, ")
      SBsql.Append("                                TSA.SOKIN_TAISHO_DATE, ")
      SBsql.Append("                                MAX(MSBR.GYOMU_KIKAN_FROM) AS GYOMU_KIKAN_FROM ")
      SBsql.Append("                            FROM ")
      SBsql.Append("                                M_SKRULE_BUKKEN_ROOM MSBR ")
      SBsql.Append("                                INNER JOIN T_SOKIN_AMOUNT TSA ON MSBR.BUKKEN_ID = TSA.BUKKEN_ID ")
      SBsql.Append("                                                             AND MSBR.SOKINSAKI_ID = TSA.OWNER_ID ")
      ' Picks, per property, payee and target date, the latest property-room rule that starts strictly before
      ' the payout's target date.
      SBsql.Append("                                                             AND GYOMU_KIKAN_FROM < TSA.SOKIN_TAISHO_DATE ")
      SBsql.Append("                                INNER JOIN  T_BUKKEN TB ON TSA.BUKKEN_ID=TB.BUKKEN_ID ")
      SBsql.Append("                            WHERE ")
      SBsql.Append("                                0 = 0 ")
      ' The filters use the TSA alias here, together with the TB join just above.
      SBsql.Append(SBSqlWhere3.ToString)
      SBsql.Append("                            GROUP BY ")
      SBsql.Append("                                MSBR.BUKKEN_ID, MSBR.SOKINSAKI_ID, TSA.SOKIN_TAISHO_DATE ")
      SBsql.Append("                            ) SUB_C ON MSBR.BUKKEN_ID = SUB_C.BUKKEN_ID  ")
      SBsql.Append("                                   AND MSBR.SOKINSAKI_ID = SUB_C.SOKINSAKI_ID  ")
      SBsql.Append("                                   AND MSBR.GYOMU_KIKAN_FROM = SUB_C.GYOMU_KIKAN_FROM ")
      ' Matched on property, on owner against payee ID, and on target date.
      SBsql.Append("                     ) SUB_B2 ON SUB_B1.BUKKEN_ID = SUB_B2.BUKKEN_ID  ")
      SBsql.Append("                             AND SUB_B1.OWNER_ID = SUB_B2.SOKINSAKI_ID ")
      SBsql.Append("                             AND SUB_B1.SOKIN_TAISHO_DATE = SUB_B2.SOKIN_TAISHO_DATE ")
      SBsql.Append("            GROUP BY ")
      SBsql.Append("              SUB_B1.BUKKEN_ID,  ")
      SBsql.Append("              SUB_B1.BUKKEN_MEI,  ")
      SBsql.Append("              SUB_B1.SOKIN_TAISHO_DATE,  ")
      SBsql.Append("              SUB_B1.SOKIN_YOTEI_DATE,  ")
      SBsql.Append("              SUB_B1.OWNER_ID ")
      SBsql.Append("            ) SUB_A ")
      SBsql.Append("        ) SUB ")

      SBsql.Append("    GROUP BY ")
      SBsql.Append("      BUKKEN_ID,  ")
      SBsql.Append("      BUKKEN_MEI,  ")
      SBsql.Append("      SOKIN_TAISHO_DATE,  ")
      SBsql.Append("      SOKIN_YOTEI_DATE,  ")
      SBsql.Append("      OWNER_ID, ")
      SBsql.Append("      SOKINSAKI_KOUZA_SEQ ")
      ' All four keys must match; a mismatched account sequence leaves the S1 row with zero item
      ' amounts.
      SBsql.Append("  ) S2 ON S1.BUKKEN_ID = S2.BUKKEN_ID ")
      SBsql.Append("      AND S1.SOKIN_TAISHO_DATE = S2.SOKIN_TAISHO_DATE ")
      SBsql.Append("      AND S1.OWNER_ID = S2.OWNER_ID ")
      SBsql.Append("      AND S1.ODR_OWN_KOUZA_SEQ = S2.ODR_OWN_KOUZA_SEQ ")
      ' Rows without a scheduled payout date are left out.
      SBsql.Append("WHERE S1.SOKIN_YOTEI_DATE IS NOT NULL ")
      ' Sorted by owner, then property, target date and account sequence; sorting in the grid
      ' later changes only the display.
      SBsql.Append("ORDER BY ")
      SBsql.Append("  S1.OWNER_ID, ")
      SBsql.Append("  S1.BUKKEN_ID, ")
      SBsql.Append("  S1.SOKIN_TAISHO_DATE, ")
      SBsql.Append("  S1.ODR_OWN_KOUZA_SEQ ")

      ' Parameters are added under exactly the conditions that appended their WHERE fragments, so
      ' each @name in the text has a value. The date pickers' values are formatted as yyyy/MM/dd.
      If Not String.IsNullOrWhiteSpace(txtSokinYoteiDateFrom.Text) Then
        AddParamDataTable(dt, "@SOKINYOTEI_FROM", SqlDbType.DateTime, Format(txtSokinYoteiDateFrom.Value, "yyyy/MM/dd"))
      End If

      If Not String.IsNullOrWhiteSpace(txtSokinYoteiDateTo.Text) Then
        AddParamDataTable(dt, "@SOKINYOTEI_TO", SqlDbType.DateTime, Format(txtSokinYoteiDateTo.Value, "yyyy/MM/dd"))
      End If

      If Not String.IsNullOrWhiteSpace(txtOwnerId.Text) Then
        AddParamDataTable(dt, "@OWNER_ID", SqlDbType.Int, txtOwnerId.Text)
      End If

      If Not String.IsNullOrWhiteSpace(txtBukkenNo.Text) Then
        AddParamDataTable(dt, "@BUKKEN_NO", SqlDbType.Int, txtBukkenNo.Text)
      End If

      Dim daTa As DataTable
      Dim strSQL As String
      ' With no filter set there are no parameter rows, so the overload without parameters is used
      ' and the plain text is logged. Otherwise the logged text is mdlCommandTextWithParameters as
      ' it stands after the call.
      If dt.Rows.Count = 0 Then
        daTa = GetDataTable(SBsql.ToString)
        strSQL = SBsql.ToString
      Else
        daTa = GetDataTable(SBsql.ToString, dt)
        strSQL = mdlCommandTextWithParameters
      End If
      log.Info(strSQL)

      ' Binding raises SelectionChanged, which blnSearch still blocks at this point.
      If daTa.Rows.Count > 0 Then
        dgvSokinYoteiList.DataSource = daTa
      Else
        ' With no rows, the previous results and details are cleared, I0001 is shown and both
        ' grids are disabled; if writing the log fails, nothing is cleared.
        If Not FuncOperationLog(CreateOperationLog(OPERATION_KIND.VISIBLE, _strDefaultFormText, "表示するデータがありません。")) Then
          Exit Sub
        End If

        ClearDataGridList(dgvSokinYoteiList.DataSource)
        ClearDataGridList(dgvBukkenInfo.DataSource)

        objMsg.DispMsg("I0001", _strDefaultFormText)

        dgvSokinYoteiList.Enabled = False
        dgvBukkenInfo.Enabled = False

        Exit Sub
      End If

      'チェック後 入金項目非表示
      chkNyukinItem()

      ' The selection is cleared while blnSearch is still True. blnSearch is then dropped, so
      ' selecting row 0 below does raise SelectionChanged and loads the detail grid for the first
      ' payout.
      dgvSokinYoteiList.ClearSelection()
      blnSearch = False

      dgvSokinYoteiList.Rows(0).Selected = True

      dgvSokinYoteiList.Enabled = True
      ' strSQL is reused here for the row-count log message.
      strSQL = daTa.Rows.Count & "件取得(送金一覧)"
      If Not FuncOperationLog(CreateOperationLog(OPERATION_KIND.VISIBLE, _strDefaultFormText, strSQL)) Then
        Exit Sub
      End If

      Cursor.Current = Cursors.Default

    Catch ex As Exception
      ' Any failure while building, running or binding the query shows E0028 and logs only the
      ' exception message.
      objMsg.DispMsg("E0028", _strDefaultFormText, "物件情報の取得")
      log.Error(ex.Message)
      Cursor.Current = Cursors.Default
    Finally
      blnSearch = False
    End Try

  End Sub

  ' ******************************************************************************
  ' 返り値        ：Boolean
  ' 備考          ：無し
  ' ******************************************************************************
  Private _nyukinItem = New List(Of String)
  ''' <summary>
  ''' Both lists are declared without As, so they are typed Object and their List methods are called
  ''' late-bound. _nyukinItem holds item codes and _nyukinItemMei the matching names, index for
  ''' index, in the order getNyukinItem reads them.
  ''' </summary>
  Private _nyukinItemMei = New List(Of String)
  ''' <summary>
  ''' Set by insCol once the item columns exist; it gates the first-search setup and the header
  ''' layout in dgvSokinYoteiList_CellPainting.
  ''' </summary>
  Private _flgFirst As Boolean = False
  ''' <summary>
  ''' Three group sizes, filled in by insCol; every SOUKIN, HENKIN and KOUJO index range in the SQL,
  ''' the columns, the visibility check and the header spans is derived from them.
  ''' </summary>
  Private _col(2) As Integer

  ''' <summary>
  ''' Reads each distinct item code, name and SAKUSEI_MOTO_KBN among T_SOKINM rows with DFG 0,
  ''' ordered by kbn and then code. The list therefore runs SOUKIN, then KOUJO, then HENKIN items,
  ''' matching the numbering in the search SQL. An item that occurs under two kbns appears twice. No
  ''' rows returns False and leaves the lists unchanged.
  ''' </summary>
  Private Function getNyukinItem() As Boolean

    Dim objMsg As New CommonMsg()
    Dim objfrm As New CommonFormat()

    Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

    Try

      Dim sbSql As New StringBuilder
      Dim Data As New DataTable
      sbSql.Append("SELECT a.NYUKIN_ITEM, NYUKIN_ITEM_MEI ")
      sbSql.Append("FROM T_SOKINM a, M_NYUKIN_ITEM c ")
      sbSql.Append("WHERE a.NYUKIN_ITEM = c.NYUKIN_ITEM ")
      sbSql.Append("AND a.DFG = " & 0)
      sbSql.Append(" GROUP BY a.NYUKIN_ITEM, NYUKIN_ITEM_MEI, SAKUSEI_MOTO_KBN ")
      sbSql.Append(" ORDER BY SAKUSEI_MOTO_KBN, a.NYUKIN_ITEM ")
      Data = GetDataTable(sbSql.ToString)
      Dim strSQL As String = sbSql.ToString
      log.Info(strSQL)
      If Data.Rows.Count > 0 Then
        ' Cleared only when rows were found; the lists are replaced, not appended to.
        _nyukinItem.clear
        _nyukinItemMei.clear
        For i As Integer = 0 To Data.Rows.Count - 1
          _nyukinItem.add(Data.Rows(i)("NYUKIN_ITEM"))
          _nyukinItemMei.add(Data.Rows(i)("NYUKIN_ITEM_MEI"))
        Next
      Else
        Return False
      End If
      Return True
    Catch ex As Exception
      ' A failure shows E0028, logs the stack trace and returns False, which stops the search.
      objMsg.DispMsg("E0028", _strDefaultFormText, "入金項目の取得")
      log.Error(ex.StackTrace)
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Counts distinct items per SAKUSEI_MOTO_KBN, then inserts the item columns into
  ''' dgvSokinYoteiList from index 8 in SOUKIN, HENKIN, KOUJO order. Each column is named
  ''' colNYUKIN_ITEM&lt;n&gt;, with the same n as its SQL alias, and _flgFirst is set at the end. No
  ''' count rows returns False.
  ''' </summary>
  Private Function insCol() As Boolean
    Dim objMsg As New CommonMsg()
    Dim objfrm As New CommonFormat()

    Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

    Try
      Dim sbSql As New StringBuilder
      Dim Data As New DataTable
      ' The inner GROUP BY counts each item once per kbn; the outer one counts those items.
      sbSql.Append("SELECT COUNT(*) AS SPAN, SAKUSEI_MOTO_KBN ")
      sbSql.Append("FROM ( ")
      sbSql.Append("  SELECT NYUKIN_ITEM, SAKUSEI_MOTO_KBN ")
      sbSql.Append("  FROM T_SOKINM ")
      sbSql.Append("  WHERE DFG = " & 0)
      sbSql.Append("  GROUP BY NYUKIN_ITEM, SAKUSEI_MOTO_KBN ) a ")
      sbSql.Append("GROUP BY SAKUSEI_MOTO_KBN ")
      Data = GetDataTable(sbSql.ToString)
      Dim strSQL As String = sbSql.ToString
      log.Info(strSQL)
      If Data.Rows.Count > 0 Then

        ' insCol's query returns one row per SAKUSEI_MOTO_KBN. The counts are taken by kbn: kbn 1
        ' goes to _col(0) (SOUKIN items), kbn 3 to _col(1) (HENKIN items) and kbn 2 to _col(2)
        ' (KOUJO items), as the main query builds them. A kbn without rows keeps a count of 0.
        SetSpanBySakuseiMotoKbn(Data, _col)

        ' Index of the next item column; it keeps advancing across all three loops, so the groups
        ' sit side by side.
        Dim cnt As Integer = 8
        ' The designer column colTsujo1 at index 8 becomes the first SOUKIN column and gets 1
        ' appended to its DataPropertyName. Once renamed it no longer matches, so later items are
        ' inserted as new columns at cnt, which pushes the designer columns to the right.
        For i As Integer = 0 To _col(0) - 1
          If dgvSokinYoteiList.Columns(8).Name.Equals("colTsujo1") = True Then
            dgvSokinYoteiList.Columns(8).DataPropertyName = dgvSokinYoteiList.Columns(8).DataPropertyName & (i + 1)
          Else
            Dim col As New DataGridViewTextBoxColumn
            col.DataPropertyName = "SOUKIN" & (i + 1)
            dgvSokinYoteiList.Columns.Insert(cnt, col)
          End If
          dgvSokinYoteiList.Columns(cnt).Name = "colNYUKIN_ITEM" & (i + 1)
          dgvSokinYoteiList.Columns(cnt).HeaderCell.Value = _nyukinItemMei(i)
          dgvSokinYoteiList.Columns(cnt).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
          dgvSokinYoteiList.Columns(cnt).DefaultCellStyle.Format = "#,0"
          cnt += 1
        Next

        ' HENKIN columns take the numbers after the KOUJO numbers, matching their SQL aliases and
        ' their positions in _nyukinItemMei. With _col = {3, 1, 2}, the single HENKIN column lands
        ' at index 11 as colNYUKIN_ITEM6 with header _nyukinItemMei(5); the designer column
        ' colHenkinShiharai is reused for the first one.
        For i As Integer = _col(0) + _col(2) To _col(0) + _col(1) + _col(2) - 1
          If dgvSokinYoteiList.Columns(cnt).Name.Equals("colHenkinShiharai") = True Then
            dgvSokinYoteiList.Columns(cnt).DataPropertyName = dgvSokinYoteiList.Columns(cnt).DataPropertyName & (i + 1)
          Else
            Dim col As New DataGridViewTextBoxColumn
            col.DataPropertyName = "HENKIN" & (i + 1)
            dgvSokinYoteiList.Columns.Insert(cnt, col)
          End If
          dgvSokinYoteiList.Columns(cnt).Name = "colNYUKIN_ITEM" & (i + 1)
          dgvSokinYoteiList.Columns(cnt).HeaderCell.Value = _nyukinItemMei(i)
          dgvSokinYoteiList.Columns(cnt).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
          dgvSokinYoteiList.Columns(cnt).DefaultCellStyle.Format = "#,0"
          cnt += 1
        Next

        ' KOUJO columns come last but take the numbers right after SOUKIN. With _col = {3, 1, 2}
        ' they are colNYUKIN_ITEM4 and colNYUKIN_ITEM5 at indices 12 and 13, and colKojoKingaku is
        ' reused for the first.
        For i As Integer = _col(0) To _col(0) + _col(2) - 1
          If dgvSokinYoteiList.Columns(cnt).Name.Equals("colKojoKingaku") = True Then
            dgvSokinYoteiList.Columns(cnt).DataPropertyName = dgvSokinYoteiList.Columns(cnt).DataPropertyName & (i + 1)
          Else
            Dim col As New DataGridViewTextBoxColumn
            col.DataPropertyName = "KOUJO" & (i + 1)
            dgvSokinYoteiList.Columns.Insert(cnt, col)
          End If
          dgvSokinYoteiList.Columns(cnt).Name = "colNYUKIN_ITEM" & (i + 1)
          dgvSokinYoteiList.Columns(cnt).HeaderCell.Value = _nyukinItemMei(i)
          dgvSokinYoteiList.Columns(cnt).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
          dgvSokinYoteiList.Columns(cnt).DefaultCellStyle.Format = "#,0"
          cnt += 1
        Next

      Else
        Return False
      End If
      ' Reached only after all columns have been placed.
      _flgFirst = True
      Return True
    Catch ex As Exception
      objMsg.DispMsg("E0028", _strDefaultFormText, "送金明細情報の取得")
      log.Error(ex.StackTrace)
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Hides each item column that holds 0 in every row and autosizes the rest. Positions run from 8
  ''' onward in display order, but names follow the SQL numbering, so each loop maps a position to
  ''' its name. ISNULL in the query means every cell holds a number.
  ''' </summary>
  Private Sub chkNyukinItem()
    ' For SOUKIN, position 7 + i and the name colNYUKIN_ITEM i agree.
    For i As Integer = 1 To _col(0)
      Dim blnF As Boolean = False
      For j = 0 To dgvSokinYoteiList.Rows.Count - 1
        If dgvSokinYoteiList.Rows(j).Cells("colNYUKIN_ITEM" & i).Value <> 0 Then
          blnF = True
          Exit For
        End If
      Next
      If blnF = True Then
        dgvSokinYoteiList.Columns(7 + i).Visible = True
        dgvSokinYoteiList.AutoResizeColumn(7 + i, DataGridViewAutoSizeColumnMode.DisplayedCells)
      Else
        dgvSokinYoteiList.Columns(7 + i).Visible = False
      End If
    Next
    ' HENKIN positions follow SOUKIN, but their names are shifted by the KOUJO count.
    ' Concatenation binds looser than +, so the name is built from i + _col(2); with _col = {3, 1,
    ' 2}, position 11 is checked under colNYUKIN_ITEM6.
    For i As Integer = _col(0) + 1 To _col(0) + _col(1)
      Dim blnF As Boolean = False
      For j = 0 To dgvSokinYoteiList.Rows.Count - 1
        If dgvSokinYoteiList.Rows(j).Cells("colNYUKIN_ITEM" & i + _col(2)).Value <> 0 Then
          blnF = True
          Exit For
        End If
      Next
      If blnF = True Then
        dgvSokinYoteiList.Columns(7 + i).Visible = True
        dgvSokinYoteiList.AutoResizeColumn(7 + i, DataGridViewAutoSizeColumnMode.DisplayedCells)
      Else
        dgvSokinYoteiList.Columns(7 + i).Visible = False
      End If
    Next
    ' KOUJO positions come last, and their names are shifted back by the HENKIN count; with _col =
    ' {3, 1, 2}, positions 12 and 13 are checked under colNYUKIN_ITEM4 and colNYUKIN_ITEM5.
    For i As Integer = _col(0) + _col(1) + 1 To _col(0) + _col(1) + _col(2)
      Dim blnF As Boolean = False
      For j = 0 To dgvSokinYoteiList.Rows.Count - 1
        If dgvSokinYoteiList.Rows(j).Cells("colNYUKIN_ITEM" & i - _col(1)).Value <> 0 Then
          blnF = True
          Exit For
        End If
      Next
      If blnF = True Then
        dgvSokinYoteiList.Columns(7 + i).Visible = True
        dgvSokinYoteiList.AutoResizeColumn(7 + i, DataGridViewAutoSizeColumnMode.DisplayedCells)
      Else
        dgvSokinYoteiList.Columns(7 + i).Visible = False
      End If
    Next
  End Sub

  ''' <summary>
  ''' Runs the detail query only when no search is in progress and the current row is actually
  ''' selected, so clearing the selection or rebinding during a search does nothing.
  ''' </summary>
  Private Sub dgvSokinYoteiList_SelectionChanged(ByVal sender As Object, e As EventArgs) Handles dgvSokinYoteiList.SelectionChanged

    Dim objMsg As New CommonMsg()
    Dim sbSQL As New StringBuilder
    Dim sbSql2 As New StringBuilder
    Dim intOwner_ID As Integer
    Dim dteSokinYoteiDate As DateTime = Nothing

    Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

    CreateCustomLog(_strDefaultFormText)

    If Not blnSearch AndAlso Not dgvSokinYoteiList.CurrentRow Is Nothing AndAlso dgvSokinYoteiList.CurrentRow.Selected Then

      If Not FuncOperationLog(CreateOperationLog(OPERATION_KIND.VISIBLE, _strDefaultFormText, "送金明細情報抽出処理開始")) Then
        Exit Sub
      End If

      ' Detail item columns are built on the first selection; _flgFirstBukken is set only when
      ' insColBukken succeeds.
      If Not _flgFirstBukken Then
        If Not getNyukinItemBukken() OrElse Not insColBukken() Then
          Exit Sub
        End If
      End If

      Try

        Dim dtParam As DataTable = CreateParamDataTable()

        '送金調整明細情報の照会
        sbSQL.Append("SELECT ")
        ' Month and date are formatted in SQL, so these columns arrive as text.
        sbSQL.Append("  FORMAT(SEIKYU_MONTH, 'yyyy/MM') AS SEIKYU_MONTH, ")
        sbSQL.Append("  FORMAT(SEIKYU_DATE, 'yyyy/MM/dd') AS SEIKYU_DATE, ")
        sbSQL.Append("  BUKKEN_MEI, ")
        sbSQL.Append("  ROOM_NO, ")
        sbSQL.Append("  (SELECT KYS_MEI FROM M_KYS WHERE KYS_ID = SUB.KYS_ID) AS KYS_MEI, ")
        ' VB names are case-insensitive, so sbSql below is the same builder as sbSQL. SEIKYU
        ' columns cover list positions 1 to _colBukken(0); when i reaches _colBukken(0), it jumps
        ' ahead by _colBukken(1), so those positions become HENKIN columns instead. With 6 items
        ' and counts {4, 2}, this gives SEIKYU1-4 and then HENKIN5-6.
        For i As Integer = 1 To _nyukinItemBukken.Count
          sbSql.Append("    SUM(CASE NYUKIN_ITEM WHEN " & _nyukinItemBukken(i - 1) & " THEN (SEIKYU_GAKU + TAX_GAKU) ELSE 0 END) AS SEIKYU" & i & ",  ")
          If i = _colBukken(0) Then
            i += _colBukken(1)
          End If
        Next
        ' A nonzero count converts to True. With no SETTEI_KBN 8 items, a single HENKIN0 column is
        ' still produced, so the grid's HENKIN column always has a source.
        If _colBukken(1) Then
          For i As Integer = _colBukken(0) + 1 To _colBukken(0) + _colBukken(1)
            sbSql.Append("    SUM(CASE NYUKIN_ITEM WHEN " & _nyukinItemBukken(i - 1) & " THEN (SEIKYU_GAKU + TAX_GAKU) ELSE 0 END) AS HENKIN" & i & ", ")
          Next
        Else
          sbSql.Append("    SUM(CASE WHEN SUB.SETTEI_KBN = 8 THEN SUB.SEIKYU_GAKU + ISNULL(SUB.TAX_GAKU, 0) ELSE 0 END) AS HENKIN0, ")
        End If
        sbSql.Append("  SUM(SEIKYU_GAKU + TAX_GAKU) AS TOTAL, ")
        ' The contract status name comes from the M_KBN rows of kind 18.
        sbSql.Append("  (SELECT KBN_MEI FROM M_KBN WHERE KBN_KIND = 18 AND KBN_CD = SUB.KEIYAKU_STATUS ) AS KEIYAKU_STATUS ")
        sbSql.Append("FROM ")
        sbSql.Append("    ( ")
        ' DISTINCT removes repeated bill lines produced when several T_SOKINM rows match one bill.
        sbSql.Append("    SELECT distinct ")
        sbSql.Append("      TS.KEIYAKU_ID, ")
        sbSql.Append("      TS.SEIKYU_ID, ")
        sbSql.Append("      TK.KYS_ID, ")
        sbSql.Append("      TB.BUKKEN_MEI, ")
        sbSql.Append("      TR.ROOM_NO, ")
        sbSql.Append("      TS.SEIKYU_MONTH, ")
        sbSql.Append("      TS.SEIKYU_DATE, ")
        sbSql.Append("      MNI.SETTEI_KBN, ")
        sbSql.Append("      TSM.NYUKIN_ITEM AS NYUKIN_ITEM, ")
        sbSql.Append("      TSM.SEIKYU_GAKU AS SEIKYU_GAKU, ")
        sbSql.Append("      ISNULL(TSM.TAX_GAKU, 0) AS TAX_GAKU, ")
        sbSql.Append("      KEIYAKU_STATUS, ")
        sbSql.Append("      TS.KY_SEQ ")
        sbSql.Append("    FROM ")
        sbSql.Append("      T_SEIKYU TS  ")
        sbSql.Append("      INNER JOIN T_SEIKYUM TSM ON TS.SEIKYU_ID = TSM.SEIKYU_ID ")
        sbSql.Append("      INNER JOIN M_NYUKIN_ITEM MNI ON TSM.NYUKIN_ITEM = MNI.NYUKIN_ITEM  ")
        sbSql.Append("      INNER JOIN T_KEIYAKU TK ON  TK.KEIYAKU_ID = TS.KEIYAKU_ID AND  TK.KY_SEQ = TS.KY_SEQ ")
        sbSql.Append("      INNER JOIN T_BUKKEN TB ON TK.BUKKEN_ID = TB.BUKKEN_ID ")
        sbSql.Append("      INNER JOIN T_ROOM TR ON TK.BUKKEN_ID = TR.BUKKEN_ID AND TK.ROOM_ID = TR.ROOM_ID ")
        ' Only payout detail rows created from a bill (SAKUSEI_MOTO_KBN 1, with the source ID
        ' equal to the bill ID) link bills to the payout.
        sbSql.Append("      INNER JOIN T_SOKINM TSO ON TS.SEIKYU_ID = TSO.SAKUSEI_MOTO_ID AND TSO.SAKUSEI_MOTO_KBN = 1 ")
        ' As in the search query, the payout rule must cover the target date; its payee and
        ' account sequence are compared with the owner and account of the chosen row.
        sbSql.Append("      INNER JOIN T_SOKIN_RULE TSR ON TSO.KEIYAKU_ID = TSR.KEIYAKU_ID ")
        sbSql.Append("                                 AND TSO.KY_SEQ = TSR.KY_SEQ ")
        sbSql.Append("                                 AND TSO.SOKIN_TAISHO_DATE >= TSR.GYOMU_KIKAN_FROM ")
        sbSql.Append("                                 AND TSO.SOKIN_TAISHO_DATE <= ISNULL(TSR.GYOMU_KIKAN_TO, '9999/12/31') ")
        sbSql.Append("    WHERE ")
        sbSql.Append("      TSO.SOKIN_YOTEI_DATE = @SOKIN_YOTEI_DATE ")
        ' Bills are limited to the month of the scheduled payout date, because @SEIKYU_MONTH is
        ' that date formatted as the 1st of its month.
        sbSql.Append("      AND SEIKYU_MONTH = @SEIKYU_MONTH ")
        sbSql.Append("      AND TSR.SOKINSAKI_ID = @OWNER_ID ")
        sbSql.Append("      AND TB.BUKKEN_NO = @BUKKEN_NO ")
        sbSql.Append("      AND TSR.SOKINSAKI_KOUZA_SEQ = @SOKINSAKI_KOUZA_SEQ ")
        sbSql.Append("    ) SUB ")


        sbSql.Append("GROUP BY ")
        sbSql.Append("  SEIKYU_MONTH, ")
        sbSql.Append("  SEIKYU_DATE, ")
        sbSql.Append("  BUKKEN_MEI, ")
        sbSql.Append("  ROOM_NO, ")
        sbSql.Append("  KYS_ID, ")
        sbSql.Append("  KEIYAKU_STATUS ")
        sbSql.Append("ORDER BY ")
        sbSql.Append("  SEIKYU_MONTH, ")
        sbSql.Append("  SEIKYU_DATE, ")
        sbSql.Append("  BUKKEN_MEI, ")
        sbSql.Append("  ROOM_NO, ")
        sbSql.Append("  KYS_ID ")

        ' Every parameter comes from the current row of the upper grid, including its hidden key
        ' columns.
        intOwner_ID = CInt(dgvSokinYoteiList.CurrentRow.Cells("colOwner_ID").Value)
        AddParamDataTable(dtParam, "@OWNER_ID", SqlDbType.Int, intOwner_ID)
        AddParamDataTable(dtParam, "@SOKINSAKI_KOUZA_SEQ", SqlDbType.Int, dgvSokinYoteiList.CurrentRow.Cells("colSOKINSAKI_KOUZA_SEQ").Value)
        dteSokinYoteiDate = CDate(dgvSokinYoteiList.CurrentRow.Cells("colSOKIN_YOTEI_DATE").Value)
        ' Dates are passed as yyyy/MM/dd text.
        AddParamDataTable(dtParam, "@SOKIN_YOTEI_DATE", SqlDbType.VarChar, Format(dteSokinYoteiDate, "yyyy/MM/dd"))
        AddParamDataTable(dtParam, "@SEIKYU_MONTH", SqlDbType.VarChar, Format(dgvSokinYoteiList.CurrentRow.Cells("colSOKIN_YOTEI_DATE").Value, "yyyy/MM/01"))
        AddParamDataTable(dtParam, "@BUKKEN_NO", SqlDbType.Int, dgvSokinYoteiList.CurrentRow.Cells("colBUKKEN_NO").Value)
        Cursor.Current = Cursors.WaitCursor

        ' mdlCommandTextWithParameters is read right after the call so it can be logged.
        Dim ranTa As DataTable = GetDataTable(sbSQL.ToString, dtParam)
        Dim strSQL As String = mdlCommandTextWithParameters
        log.Info(strSQL)

        If ranTa.Rows.Count > 0 Then
          dgvBukkenInfo.DataSource = ranTa
        Else
          ' With no bills, only the detail grid is cleared and disabled; the payout list stays as
          ' it is.
          If Not FuncOperationLog(CreateOperationLog(OPERATION_KIND.VISIBLE, _strDefaultFormText, "表示するデータがありません。")) Then
            Exit Sub
          End If

          ClearDataGridList(dgvBukkenInfo.DataSource)

          objMsg.DispMsg("I0001", _strDefaultFormText)

          dgvBukkenInfo.Enabled = False

          Exit Sub
        End If

        'チェック後入金項目非表示
        chkNyukinItemBukken()

        ' The detail grid starts with no row selected.
        dgvBukkenInfo.ClearSelection()
        dgvBukkenInfo.Enabled = True

        strSQL = ranTa.Rows.Count & "件取得(送金明細)"
        If Not FuncOperationLog(CreateOperationLog(OPERATION_KIND.VISIBLE, _strDefaultFormText, strSQL)) Then
          Exit Sub
        End If

        Cursor.Current = Cursors.Default

      Catch ex As Exception
        ' Errors show E0028 and log the message; the detail grid keeps whatever it held.
        objMsg.DispMsg("E0028", _strDefaultFormText, "物件情報の取得")
        log.Error(ex.Message)
        Cursor.Current = Cursors.Default
      End Try

    End If


  End Sub

  ' ******************************************************************************
  ' 返り値        ：Boolean
  ' 備考          ：無し
  ' ******************************************************************************
  Private blnFlgBukken As Boolean = False
  ''' <summary>
  ''' Declared without As, like the search lists; these hold the item codes and names for the detail
  ''' grid, index for index, in item-code order.
  ''' </summary>
  Private _nyukinItemBukken = New List(Of String)
  Private _nyukinItemMeiBukken = New List(Of String)
  ''' <summary>
  ''' Set by insColBukken; it gates the first-selection setup and dgvBukkenInfo_CellPainting.
  ''' </summary>
  Private _flgFirstBukken As Boolean = False
  ''' <summary>
  ''' (0) counts the items with SETTEI_KBN below 8 and (1) the items with SETTEI_KBN 8; the detail
  ''' SQL, columns and headers skip over and place the HENKIN block using these two numbers.
  ''' </summary>
  Private _colBukken(1) As Integer

  ''' <summary>
  ''' Reads each item code and name found among T_SEIKYUM rows with DFG 0, ordered by item code. No
  ''' rows returns False and keeps the old lists.
  ''' </summary>
  Private Function getNyukinItemBukken() As Boolean

    Dim objMsg As New CommonMsg()
    Dim objfrm As New CommonFormat()
    Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

    Try
      Dim sbSql As New StringBuilder
      Dim Data As New DataTable
      sbSql.Append("SELECT a.NYUKIN_ITEM, NYUKIN_ITEM_MEI, SETTEI_KBN ")
      sbSql.Append("FROM T_SEIKYUM a, M_NYUKIN_ITEM b ")
      sbSql.Append("WHERE a.NYUKIN_ITEM = b.NYUKIN_ITEM ")
      sbSql.Append("AND a.DFG = " & 0)
      sbSql.Append(" GROUP BY a.NYUKIN_ITEM, NYUKIN_ITEM_MEI, SETTEI_KBN ")
      sbSql.Append(" ORDER BY a.NYUKIN_ITEM ")
      Data = GetDataTable(sbSql.ToString)
      Dim strSQL As String = sbSql.ToString
      log.Info(mdlCommandTextWithParameters)
      If Data.Rows.Count > 0 Then
        _nyukinItemBukken.clear
        _nyukinItemMeiBukken.clear
        For i As Integer = 0 To Data.Rows.Count - 1
          _nyukinItemBukken.add(Data.Rows(i)("NYUKIN_ITEM"))
          _nyukinItemMeiBukken.add(Data.Rows(i)("NYUKIN_ITEM_MEI"))
        Next
      Else
        Return False
      End If
      Return True
    Catch ex As Exception
      objMsg.DispMsg("E0028", _strDefaultFormText, "入金項目の取得")
      log.Error(ex.StackTrace)
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Each branch of the UNION ALL is an aggregate without GROUP BY, so the result always has two
  ''' rows: row 0 holds the count below 8 and row 1 the count equal to 8. Columns are then placed
  ''' from index 5, using the same skip as the detail SQL.
  ''' </summary>
  Private Function insColBukken() As Boolean
    Dim objMsg As New CommonMsg()
    Dim objfrm As New CommonFormat()
    Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

    Try
      Dim sbSql As New StringBuilder
      Dim Data As New DataTable
      sbSql.Append("SELECT COUNT(*) AS SPAN ")
      sbSql.Append("FROM ( ")
      sbSql.Append("  SELECT a.NYUKIN_ITEM ")
      sbSql.Append("  FROM T_SEIKYUM a, M_NYUKIN_ITEM b ")
      sbSql.Append("  WHERE a.NYUKIN_ITEM = b.NYUKIN_ITEM AND SETTEI_KBN < 8 AND a.DFG = " & 0)
      sbSql.Append("  GROUP BY a.NYUKIN_ITEM ) a ")
      sbSql.Append("UNION ALL ")
      sbSql.Append("SELECT COUNT(*) AS SPAN ")
      sbSql.Append("FROM ( ")
      sbSql.Append("  SELECT a.NYUKIN_ITEM ")
      sbSql.Append("  FROM T_SEIKYUM a, M_NYUKIN_ITEM b ")
      sbSql.Append("  WHERE a.NYUKIN_ITEM = b.NYUKIN_ITEM AND SETTEI_KBN = 8 AND a.DFG = " & 0)
      sbSql.Append("  GROUP BY a.NYUKIN_ITEM ) b ")
      Data = GetDataTable(sbSql.ToString)
      Dim strSQL As String = sbSql.ToString
      log.Info(strSQL)

      If Data.Rows.Count > 0 Then

        _colBukken(0) = CInt(Data.Rows(0)("SPAN"))
        _colBukken(1) = CInt(Data.Rows(1)("SPAN"))

        ' Index of the next item column, carried across both loops.
        Dim cnt As Integer = 5
        For i As Integer = 0 To _nyukinItemBukken.Count - 1
          ' The designer column colTsujo2 at index 5 becomes the first SEIKYU column and gets its
          ' number appended; later items are inserted ahead of the designer columns.
          If dgvBukkenInfo.Columns(5).Name.Equals("colTsujo2") = True Then
            dgvBukkenInfo.Columns(5).DataPropertyName = dgvBukkenInfo.Columns(5).DataPropertyName & (i + 1)
          Else
            Dim col As New DataGridViewTextBoxColumn
            col.DataPropertyName = "SEIKYU" & (i + 1)
            dgvBukkenInfo.Columns.Insert(cnt, col)
          End If
          dgvBukkenInfo.Columns(cnt).Name = "colNyukinItem" & CStr(i + 1)
          dgvBukkenInfo.Columns(cnt).HeaderCell.Value = _nyukinItemMeiBukken(i)
          dgvBukkenInfo.Columns(cnt).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
          dgvBukkenInfo.Columns(cnt).DefaultCellStyle.Format = "#,0"
          cnt += 1
          ' The same jump as in the SQL: after position _colBukken(0), the HENKIN positions are
          ' skipped here and placed by the loop below.
          If i = _colBukken(0) - 1 Then
            i += _colBukken(1)
          End If
        Next
        If _colBukken(1) Then
          ' HENKIN columns take numbers from _colBukken(0) + 1 onward, matching the HENKIN
          ' aliases; the designer column colHenkin is reused for the first one.
          For i As Integer = _colBukken(0) To _colBukken(0) + _colBukken(1) - 1
            If dgvBukkenInfo.Columns(cnt).Name.Equals("colHenkin") = True Then
              dgvBukkenInfo.Columns(cnt).DataPropertyName = dgvBukkenInfo.Columns(cnt).DataPropertyName & (i + 1)
            Else
              Dim col As New DataGridViewTextBoxColumn
              col.DataPropertyName = "HENKIN" & (i + 1)
              dgvBukkenInfo.Columns.Insert(cnt, col)
            End If
            dgvBukkenInfo.Columns(cnt).Name = "colNyukinItem" & CStr(i + 1)
            If Data.Rows.Item(1)("SPAN") <> 0 Then
              dgvBukkenInfo.Columns(cnt).HeaderCell.Value = _nyukinItemMeiBukken(i)
            End If
            dgvBukkenInfo.Columns(cnt).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvBukkenInfo.Columns(cnt).DefaultCellStyle.Format = "#,0"
            cnt += 1
          Next
        Else
          ' With no SETTEI_KBN 8 items, the designer column at cnt gets 0 appended to its
          ' DataPropertyName and is named colNyukinItem0.
          dgvBukkenInfo.Columns(cnt).DataPropertyName = dgvBukkenInfo.Columns(cnt).DataPropertyName & _colBukken(1)
          dgvBukkenInfo.Columns(cnt).Name = "colNyukinItem" & _colBukken(1)
          dgvBukkenInfo.Columns(cnt).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
          dgvBukkenInfo.Columns(cnt).DefaultCellStyle.Format = "#,0"
        End If
      Else
        Return False
      End If

      _flgFirstBukken = True
      Return True

    Catch ex As Exception
      objMsg.DispMsg("E0028", _strDefaultFormText, "送金明細情報の取得")
      log.Error(ex.StackTrace)
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Hides detail item columns that hold 0 in every row, walking the same positions and names as
  ''' insColBukken. Position cnt starts at 5, names are colNyukinItem&lt;i+1&gt;, and the loop makes
  ''' the same jump over the HENKIN block, which is handled afterwards.
  ''' </summary>
  Private Sub chkNyukinItemBukken()

    Dim cnt As Integer = 5
    For i As Integer = 0 To _nyukinItemBukken.Count - 1
      Dim blnF As Boolean = False
      For j = 0 To dgvBukkenInfo.Rows.Count - 1
        ' Concatenation binds looser than +, so the name uses i + 1.
        If dgvBukkenInfo.Rows(j).Cells("colNyukinItem" & i + 1).Value <> 0 Then
          blnF = True
          Exit For
        End If
      Next
      If blnF = True Then
        dgvBukkenInfo.Columns(cnt).Visible = True
        dgvBukkenInfo.AutoResizeColumn(cnt, DataGridViewAutoSizeColumnMode.DisplayedCells)
      Else
        dgvBukkenInfo.Columns(cnt).Visible = False
      End If
      cnt += 1
      If i = _colBukken(0) - 1 Then
        i += _colBukken(1)
      End If
    Next
    If _colBukken(1) Then
      For i As Integer = _colBukken(0) To _colBukken(0) + _colBukken(1) - 1
        Dim blnF As Boolean = False
        For j = 0 To dgvBukkenInfo.Rows.Count - 1
          If dgvBukkenInfo.Rows(j).Cells("colNyukinItem" & i + 1).Value <> 0 Then
            blnF = True
            Exit For
          End If
        Next
        If blnF = True Then
          dgvBukkenInfo.Columns(cnt).Visible = True
          dgvBukkenInfo.AutoResizeColumn(cnt, DataGridViewAutoSizeColumnMode.DisplayedCells)
        Else
          dgvBukkenInfo.Columns(cnt).Visible = False
        End If
        cnt += 1
      Next
    Else
      ' When there are no SETTEI_KBN 8 items, the single HENKIN0 column is always hidden.
      dgvBukkenInfo.Columns(cnt).Visible = False
    End If
  End Sub

  Private Function MakeSubQuery_A()

    Dim sbSQL As New StringBuilder

    sbSQL.Append("SELECT BUKKEN_ID, ROOM_ID ")
    sbSQL.Append("FROM T_ROOM_OWN ")
    sbSQL.Append("WHERE OWNER_ID = @OWNER_ID ")
    sbSQL.Append("  AND OWN_START_DATE <= @SOKIN_YOTEI_DATE ")
    sbSQL.Append("  AND ISNULL(OWN_END_DATE, '9999/12/31') >= @SOKIN_YOTEI_DATE ")

    Return sbSQL

  End Function

  Private Function MakeSubQuery_B()

    Dim sbSQL As New StringBuilder

    sbSQL.Append("SELECT SAKUSEI_MOTO_ID, SAKUSEI_MOTO_SEQ ")
    sbSQL.Append("FROM T_SOKINM ")
    sbSQL.Append("WHERE SOKIN_YOTEI_DATE = @SOKIN_YOTEI_DATE ")
    sbSQL.Append("  AND  OWNER_ID = @OWNER_ID ")

    Return sbSQL

  End Function

  ''' <summary>
  ''' Checks only that From is not after To when both dates are given. On failure it shows E0101,
  ''' focuses From and returns False, which ends the search before any query runs.
  ''' </summary>
  Private Function ChkSerchExec()

    Dim commonControl As New CommonControl
    Dim objMsg As New CommonMsg()

    If Not String.IsNullOrWhiteSpace(txtSokinYoteiDateFrom.Text) AndAlso Not String.IsNullOrWhiteSpace(txtSokinYoteiDateTo.Text) Then
      If (txtSokinYoteiDateFrom.Value > txtSokinYoteiDateTo.Value) Then
        objMsg.DispMsg("E0101", _strDefaultFormText, "送金予定日")
        txtSokinYoteiDateFrom.Focus()
        Return False
      End If
    End If

    Return True

  End Function

  ''' <summary>
  ''' Opens the owner lookup with this form as its owner unless ShowOwnerKensaku is True; this form
  ''' is disabled in both cases.
  ''' </summary>
  Private Sub BtnOwnerSearch_Click(sender As Object, e As EventArgs) Handles btnOwnerSearch.Click
    If Not ShowOwnerKensaku Then
      Dim frm As New frmYanushiList(Me, 0, -1, -1, False)
      frm.Owner = Me
      frm.Show()
      frm.Activate()
    End If
    Me.Enabled = False
  End Sub

  ''' <summary>
  ''' Opens the property lookup with this form as its owner unless ShowBukkenKensaku is True; this
  ''' form is disabled in both cases.
  ''' </summary>
  Private Sub BtnBukkenSearch_Click(sender As Object, e As EventArgs) Handles btnBukkenSearch.Click
    If Not ShowBukkenKensaku Then
      Dim frm As New frmBukken_kensaku(Me, 0)
      frm.Owner = Me
      frm.Show()
      frm.Activate()
    End If
    Me.Enabled = False
  End Sub

  ''' <summary>
  ''' Takes an untyped argument, read late-bound, whose name hides the sBukkenList property. It
  ''' fills the number and name directly, and setting Text does not raise TxtBukkenNo_Validating.
  ''' </summary>
  Public Sub txtBUKKEN_NO_Edit(sBukkenList)
    txtBukkenNo.Text = sBukkenList.BukkenNO
    lblBukkenMei.Text = sBukkenList.BukkenMei
  End Sub

  ''' <summary>
  ''' An unknown owner ID shows E0100, selects the text and cancels validation so focus stays put.
  ''' The label gets the owner name, or is blanked when the ID is empty or unknown.
  ''' </summary>
  Private Sub txtOwnerId_Validating(sender As Object, e As CancelEventArgs) Handles txtOwnerId.Validating
    Dim commonControl As New CommonControl
    Dim objMsg As New CommonMsg()

    Dim strOwnerMei As String = ""
    If Not String.IsNullOrWhiteSpace(txtOwnerId.Text) Then
      strOwnerMei = commonControl.GetOwnerMei(txtOwnerId.Text, DFG_VALUE_0)

      If String.IsNullOrWhiteSpace(strOwnerMei) Then
        objMsg.DispMsg("E0100", _strDefaultFormText, txtOwnerId.Text, "家主マスタ")
        txtOwnerId.SelectAll()
        e.Cancel = True
      End If
    End If

    lblOwnerMei.Text = strOwnerMei

  End Sub

  ''' <summary>
  ''' Follows the same pattern as the owner check, using GetBukkenMei with DFG_VALUE_0; the text is
  ''' converted implicitly to its Integer parameter.
  ''' </summary>
  Private Shadows Sub TxtBukkenNo_Validating(sender As Object, e As CancelEventArgs) Handles txtBukkenNo.Validating
    Dim objMsg As New CommonMsg()

    Dim strBukkenMei As String = ""
    If Not String.IsNullOrWhiteSpace(txtBukkenNo.Text) Then
      strBukkenMei = GetBukkenMei(txtBukkenNo.Text, DFG_VALUE_0)

      If String.IsNullOrWhiteSpace(strBukkenMei) Then
        objMsg.DispMsg("E0100", _strDefaultFormText, txtBukkenNo.Text, "物件情報")
        txtBukkenNo.SelectAll()
        e.Cancel = True
      End If
    End If

    lblBukkenMei.Text = strBukkenMei

  End Sub

  ''' <summary>
  ''' Delegates to TextBox_KeyPress on a new Common instance.
  ''' </summary>
  Private Shadows Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs)
    Dim objComFrm As New Common
    objComFrm.TextBox_KeyPress(sender, e)
  End Sub

  Private Shadows Sub NumericText_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBukkenNo.KeyPress
    Dim objComFrm As New Common
    objComFrm.NumericText_KeyPress(sender, e)
  End Sub

  ''' <summary>
  ''' The current row is deselected before the sources are cleared, and both grids are then
  ''' disabled, as after Load.
  ''' </summary>
  Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
    ClearDisp()

    If Not dgvSokinYoteiList.Rows.Count = 0 Then
      dgvSokinYoteiList.CurrentRow.Selected = False
    End If

    ClearDataGridList(dgvSokinYoteiList.DataSource)
    ClearDataGridList(dgvBukkenInfo.DataSource)

    dgvSokinYoteiList.Enabled = False
    dgvBukkenInfo.Enabled = False

  End Sub

  ''' <summary>
  ''' Blanks every top-level control whose name contains txt or lbl, so the name labels are reset
  ''' along with their inputs; controls inside containers are not reached.
  ''' </summary>
  Private Sub ClearDisp()
    For Each ctl As Control In Controls
      If ctl.Name.Contains("txt") = True Then
        ctl.Text = Nothing
      End If

      If ctl.Name.Contains("lbl") = True Then
        ctl.Text = Nothing
      End If
    Next
  End Sub

  ''' <summary>
  ''' With intDfg -1, the DFG condition and its parameter are left out; otherwise only rows with
  ''' that DFG match. Returns the first matching name, or an empty string.
  ''' </summary>
  Private Function GetBukkenMei(intBukken_NO As Integer, intDfg As Integer) As String

    Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
    Dim objMsg As New CommonMsg()

    Dim dt As DataTable
    Dim sbSQL As New StringBuilder
    Dim dtParam As DataTable
    Dim strBukkenMei As String = String.Empty

    If String.IsNullOrWhiteSpace(intBukken_NO) Then
      Return strBukkenMei
    End If

    Try
      If intDfg <> -1 Then '-1以外のとき
        sbSQL.Append("SELECT BUKKEN_MEI FROM T_BUKKEN ")
        sbSQL.Append("WHERE BUKKEN_NO = @BUKKEN_NO ")
        sbSQL.Append(" AND DFG = @DFG")
      Else '-1のとき
        sbSQL.Append("SELECT BUKKEN_MEI FROM T_BUKKEN ")
        sbSQL.Append("WHERE BUKKEN_NO = @BUKKEN_NO ")
      End If

      dtParam = CreateParamDataTable()
      AddParamDataTable(dtParam, "@BUKKEN_NO", SqlDbType.Int, intBukken_NO)

      If intDfg <> -1 Then
        AddParamDataTable(dtParam, "@DFG", SqlDbType.SmallInt, intDfg)
      End If

      dt = GetDataTable(sbSQL.ToString, dtParam)

      ' The parameterised text is logged only when csLog4NetLvl is DEBUG.
      If csLog4NetLvl.Equals("DEBUG") Then
        log.Info(mdlCommandTextWithParameters)
      End If

      If dt.Rows.Count > 0 Then
        strBukkenMei = dt.Rows(0).Item("BUKKEN_MEI").ToString
      End If

      Return strBukkenMei

    Catch s As Exception
      ' On error, a message box shows the exception and an empty name is returned, which
      ' TxtBukkenNo_Validating then reports as not found.
      MessageBox.Show(s.Message)
      log.Error(s.Message)

      Return strBukkenMei
    End Try

  End Function

  Private Sub dgvBukkenInfo_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvBukkenInfo.CellClick
    If dgvBukkenInfo.CurrentRow Is Nothing Then Exit Sub
    ' In the detail SQL's column order, cells 2 and 3 hold the property name and the room number.
    strRow(0) = dgvBukkenInfo.CurrentRow.Cells(2).Value
    strRow(1) = dgvBukkenInfo.CurrentRow.Cells(3).Value
  End Sub

  Private Sub dgvBukkenInfo_Sorted(sender As Object, e As EventArgs) Handles dgvBukkenInfo.Sorted
    For i As Integer = 0 To dgvBukkenInfo.Rows.Count - 1
      ' Same re-selection for the detail grid: the row whose property name and room number both match.
      If strRow(0) = dgvBukkenInfo.Rows(i).Cells(2).Value AndAlso strRow(1) = dgvBukkenInfo.Rows(i).Cells(3).Value Then
        ' Keeps the column of the current cell and moves only the row.
        dgvBukkenInfo.CurrentCell = dgvBukkenInfo(dgvBukkenInfo.CurrentCell.ColumnIndex, i)
        Exit Sub
      End If
    Next
  End Sub


  ' 選択されている行を取得
  Private Sub dgvSokinYoteiList_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSokinYoteiList.CellClick
    If dgvSokinYoteiList.CurrentRow Is Nothing Then Exit Sub
    ' In the search SQL's column order, cells 0 to 2 are the scheduled date, owner name and
    ' property name; they are stored as text.
    arrRow(0) = dgvSokinYoteiList.CurrentRow.Cells(0).Value
    arrRow(1) = dgvSokinYoteiList.CurrentRow.Cells(1).Value
    arrRow(2) = dgvSokinYoteiList.CurrentRow.Cells(2).Value
  End Sub

  ' ソート後に選択されていた行を再選択（再検索対策用）
  Private Sub dgvSokinYoteiList_Sorted(sender As Object, e As EventArgs) Handles dgvSokinYoteiList.Sorted
    ' 行をループさせてソート後同じ行を探す
    For i As Integer = 0 To dgvSokinYoteiList.Rows.Count - 1
      ' Looks for the row whose date, owner and property all match. If no row matches, the
      ' selection is left as the sort put it.
      If arrRow(0) = dgvSokinYoteiList.Rows(i).Cells(0).Value AndAlso arrRow(1) = dgvSokinYoteiList.Rows(i).Cells(1).Value AndAlso arrRow(2) = dgvSokinYoteiList.Rows(i).Cells(2).Value Then
        dgvSokinYoteiList.CurrentCell = dgvSokinYoteiList(dgvSokinYoteiList.CurrentCell.ColumnIndex, i)
        ' Called directly so the detail grid reloads for the re-selected payout.
        dgvSokinYoteiList_SelectionChanged(sender, e)
        Exit For
      End If
    Next
    blnFlg = False
  End Sub

  ''' <summary>
  ''' Once the item columns exist, each header cell gets a start column and span: header 8 spans the
  ''' SOUKIN columns, 9 and 10 move to and span the HENKIN and KOUJO blocks, and 11 and 12 move to
  ''' FEE and TOTAL. With _col = {3, 1, 2}: header 8 spans 8-10, 9 covers 11, 10 spans 12-13, 11
  ''' sits at 14 and 12 at 15. This is reapplied on every paint.
  ''' </summary>
  Private Sub dgvSokinYoteiList_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles dgvSokinYoteiList.CellPainting
    If _flgFirst Then
      dgvSokinYoteiList.HeaderCells(8).ColumnSpan = _col(0)
      dgvSokinYoteiList.HeaderCells(9).Column = 8 + _col(0)
      dgvSokinYoteiList.HeaderCells(9).ColumnSpan = _col(1)
      dgvSokinYoteiList.HeaderCells(10).Column = 8 + _col(0) + _col(1)
      dgvSokinYoteiList.HeaderCells(10).ColumnSpan = _col(2)
      dgvSokinYoteiList.HeaderCells(11).Column = 8 + _col(0) + _col(1) + _col(2)
      dgvSokinYoteiList.HeaderCells(12).Column = 8 + _col(0) + _col(1) + _col(2) + 1
    End If
  End Sub

  ''' <summary>
  ''' With SETTEI_KBN 8 items, header 5 spans the SEIKYU columns, header 6 the HENKIN block, and
  ''' headers 7 and 8 follow; with 6 items and counts {4, 2}, that is 5-8, 9-10, 11 and 12.
  ''' Otherwise header 5 spans all item columns, and header 6 covers the single HENKIN0 column over
  ''' two header rows.
  ''' </summary>
  Private Sub dgvBukkenInfo_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles dgvBukkenInfo.CellPainting
    If _flgFirstBukken Then
      If _colBukken(1) Then
        dgvBukkenInfo.HeaderCells(5).ColumnSpan = _nyukinItemBukken.count - _colBukken(1)
        dgvBukkenInfo.HeaderCells(6).Column = 5 + _nyukinItemBukken.count - _colBukken(1)
        dgvBukkenInfo.HeaderCells(6).ColumnSpan = _colBukken(1)
        dgvBukkenInfo.HeaderCells(7).Column = 5 + _nyukinItemBukken.count
        dgvBukkenInfo.HeaderCells(8).Column = 5 + _nyukinItemBukken.count + 1
      Else
        dgvBukkenInfo.HeaderCells(5).ColumnSpan = _nyukinItemBukken.count

        dgvBukkenInfo.HeaderCells(6).Column = 5 + _nyukinItemBukken.count
        dgvBukkenInfo.HeaderCells(6).ColumnSpan = 1
        dgvBukkenInfo.HeaderCells(6).RowSpan = 2

        dgvBukkenInfo.HeaderCells(7).Column = 5 + _nyukinItemBukken.count + 1
        dgvBukkenInfo.HeaderCells(8).Column = 5 + _nyukinItemBukken.count + 2
      End If
    End If
  End Sub

End Class
