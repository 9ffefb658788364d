' Builds a per-property remittance list: the search button turns the owner, property number and
' scheduled-date filters into one parameterised SQL query, binds the result to dgvBukkenSokinList
' and shows a total and a row count. The first successful search also loads the item codes
' (getNyukinItem) and inserts one grid column per item (insCol), filling _nyukinItem,
' _nyukinItemMei, _col and _flgFirst. The SQL builder, the header layout in CellPainting and the
' column hiding in chkNyukinItem all read those same counts, so they must stay in step. Lookup
' buttons open search forms, Validating handlers turn entered numbers into names, and sorting
' restores the row that was last clicked.
Imports Newtonsoft.Json
Imports log4net
Imports System.Reflection
Imports System.Text
Imports REMS.CommonStruct
Imports System.Security.Cryptography

''' <summary>
''' The item lists and counts from the first successful search stay for the life of the instance, so
''' item codes that appear in the data later are shown only by a new instance of the form.
''' </summary>
Public Class frmBukkenSokinList

#Region "定数定義"
    ''' <summary>画面モード</summary>
    ReadOnly intMode As Integer
#End Region

#Region "変数定義"
    ''' <summary>フォームロード時のフォームテキスト</summary>
    Dim _strDefaultFormText As String
    ''' <summary>呼び出し元の画面</summary>
    Dim _frm As Form
    ''' <summary>物件検索のフォームを表示しているかを表す Boolean値。</summary>
    Dim _ShowBukkenKensaku As Boolean = False
    ''' <summary>家主検索のフォームを表示しているかを表す Boolean値。</summary>
    Dim _ShowYanushiKensaku As Boolean = False

    ''' <summary>物件情報を格納するための構造体</summary>
    Dim _sBukkenList As New CommonStruct.BukkenList
    Public Property sBukkenList() As CommonStruct.BukkenList
        Get
            Return _sBukkenList
        End Get
        Set(ByVal value As CommonStruct.BukkenList)
            _sBukkenList = value
        End Set
    End Property
    ''' <summary>チェック行</summary>
    Dim arrRow(2) As String
    ''' <summary>
    ''' _nyukinItem holds item codes and _nyukinItemMei their names, in the same order (by
    ''' SAKUSEI_MOTO_KBN, then code), so index i-1 of both serves column number i. They are declared
    ''' without As, so they are typed Object and their clear, add and indexer calls bind late.
    ''' </summary>
    Dim _nyukinItem = New List(Of String)
    Dim _nyukinItemMei = New List(Of String)
    ''' <summary>
    ''' Turns True only after insCol has placed every item column; it stops later searches from
    ''' rebuilding the columns and gates the header layout in CellPainting.
    ''' </summary>
    Dim _flgFirst As Boolean = False
    ''' <summary>
    ''' Three counts: (0) SOUKIN items, (1) HENKIN items, (2) KOUJO items. Column numbers run SOUKIN
    ''' 1..c0, then KOUJO c0+1..c0+c2, then HENKIN c0+c2+1..c0+c1+c2, matching the order of the item
    ''' lists. For example, counts 3, 1 and 2 give SOUKIN1-3, KOUJO4-5 and HENKIN6.
    ''' </summary>
    Dim _col(2) As Integer

#End Region

#Region "共通"

    ''' <summary>
    ''' Mode 0 is the only value that changes the title. The resulting title is saved in
    ''' _strDefaultFormText and serves as the caption for messages and logs, so it has to be read
    ''' after the mode check.
    ''' </summary>
    Public Sub New(ByVal frmOya As Form, ByVal mode As Integer)

        intMode = mode
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()
        _frm = frmOya

        If intMode.CompareTo(0) = 0 Then
            Me.Text = "物件別送金一覧"
        End If

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _strDefaultFormText = Me.Text

        '物件名まで固定
        Dim intCounter As Integer
        ' Freezes grid columns 0 to 4 so they stay in view while the item columns scroll; item
        ' columns are inserted at index 10 and beyond, so this set is not shifted.
        For intCounter = 0 To 4
            Me.dgvBukkenSokinList.Columns(intCounter).Frozen = True
        Next
    End Sub

    Public Property ShowBukkenKensaku() As Boolean
        Get
            Return _ShowBukkenKensaku
        End Get
        Set(ByVal value As Boolean)
            _ShowBukkenKensaku = value
        End Set
    End Property

    Public Shared Property FormInstance() As frmBukkenSokinList

    Private Sub FrmBukkenSokinList_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' 後始末をする
        Me.Close()
    End Sub

    ''' <summary>
    ''' 終了クリックイベント
    ''' </summary>
    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' キーダウンイベント
    ''' </summary>
    Private Sub FrmBukkenSokinList_KeyDown(sender As Object, e As KeyEventArgs)
        ' Enter works like Tab in ordinary controls, and Shift+Enter moves backwards. The key is
        ' left alone when the active control's ToString names a grid, so the grid keeps its own
        ' Enter handling. The handler is attached in Load rather than through Handles.
        Dim currentForm As Control = Me.ActiveControl

        Dim strClassName As String = ""

        If Not currentForm Is Nothing Then
            strClassName = currentForm.ToString
        End If

        ' Or evaluates both sides. An empty string (no active control) fails both tests and falls
        ' through to the Enter check.
        If strClassName.Contains("DataGridView") Or strClassName.Contains("dgv") Then
            'なにもしない
        Else
            If e.KeyCode = Keys.Enter Then
                ' TABと同等の動き
                Me.ProcessTabKey(Not e.Shift)
                ' Marking the key handled keeps Enter from also reaching the control after focus
                ' has moved.
                e.Handled = True
            End If
        End If

    End Sub


    ''' <summary>
    ''' ロードイベント
    ''' </summary>
    Private Sub FrmBukkenSokinList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Places the form at the top-left corner of the screen each time it loads.
        Me.Top = 1
        Me.Left = 1

        'キープレビューの設定
        Me.KeyPreview = True

        'すべてのTextBoxにEnter→Tabの転換を行う
        AddHandler Me.KeyDown, AddressOf FrmBukkenSokinList_KeyDown

        ' Only direct children of the form are walked, so text boxes inside panels or group boxes
        ' get no KeyPress handler from this loop. A disabled IME is what marks a box as numeric
        ' input.
        For Each ctlControl As Control In Me.Controls
            If TypeOf ctlControl Is TextBox Then
                If DirectCast(ctlControl, TextBox).ImeMode = ImeMode.Disable Then
                    'NumericTextBoxの場合、イベント設定
                    AddHandler DirectCast(ctlControl, TextBox).KeyPress, AddressOf NumericText_KeyPress
                Else
                    'TextBoxの場合、イベント設定
                    AddHandler DirectCast(ctlControl, TextBox).KeyPress, AddressOf TextBox_KeyPress
                End If

            End If
        Next

        ' If FuncOperationLog reports failure, the load stops here, before the screen is cleared
        ' and before CSV export and the grid are disabled.
        CreateCustomLog(_strDefaultFormText)
        If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "処理開始")) = False Then Return
        '画面クリア
        ClearDisp()
        ' The grid and the CSV button start out disabled; BtnSearch_Click enables both only after
        ' rows come back.
        ClearDataGridList(dgvBukkenSokinList.DataSource)

        Me.btnCsv.Enabled = False
        Me.dgvBukkenSokinList.Enabled = False
    End Sub

    ''' <summary>
    ''' 検索処理イベント
    ''' </summary>
    Private Sub BtnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        '各種インスタンス生成
        Dim csMsg As New CommonMsg
        Dim sSQL As New StringBuilder
        Dim sSQLBanner As New StringBuilder
        Dim sSQLM As New StringBuilder
        Dim sSQLAmount As New StringBuilder
        Dim cDtSok As DataTable
        Dim cDtParamSok As DataTable
        ' The logger is named after the method, so the SQL and errors from a search are logged
        ' under BtnSearch_Click.
        Dim cLogger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim strSQL_log As String
        Dim strResult As String

        CreateCustomLog(_strDefaultFormText)
        If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "検索処理開始")) = False Then Return

        Try
            Cursor.Current = Cursors.WaitCursor

            ' A failed date-range check leaves the grid as it was; ChkSerchExec has already shown
            ' the message.
            If Not ChkSerchExec() Then Exit Try        '入力チェック

            Dim blnExec As Boolean = False

            ' Item columns are built once per form instance. blnExec starts False, so insCol runs
            ' only when getNyukinItem returns True. If either step fails, the search stops with
            ' _flgFirst still False, and the next click tries again.
            If _flgFirst = False Then

                blnExec = False

                '入金項目設定
                If blnExec <> getNyukinItem() Then
                    blnExec = insCol()
                End If

                If blnExec = False Then Exit Try

            End If

            'パラメータ用テーブル定義
            cDtParamSok = CreateParamDataTable()

            ' Each non-blank filter appends the same condition three times, once per subquery
            ' alias: SUB for the remittance rows, TSM for the item detail rows and TSA for the
            ' rule lookup. Every fragment starts with AND because the WHERE of each subquery
            ' already has a first condition.
            If String.IsNullOrWhiteSpace(Me.txtOWNER_ID.Text) = False Then
                sSQLBanner.Append(" AND SUB.OWNER_ID = @OWNER_ID ")
                sSQLM.Append(" AND TSM.OWNER_ID = @OWNER_ID ")
                sSQLAmount.Append(" AND TSA.OWNER_ID = @OWNER_ID ")
            End If
            If String.IsNullOrWhiteSpace(Me.txtBukkenNo.Text) = False Then
                sSQLBanner.Append(" AND TB.BUKKEN_NO = @BUKKEN_NO ")
                sSQLM.Append(" AND TB.BUKKEN_NO = @BUKKEN_NO ")
                sSQLAmount.Append(" AND TB.BUKKEN_NO = @BUKKEN_NO ")
            End If
            If String.IsNullOrWhiteSpace(Me.txtSokinYoteiDateFrom.Text) = False Then
                sSQLBanner.Append(" AND SUB.SOKIN_YOTEI_DATE >= @SOKINYOTEI_FROM ")
                sSQLM.Append(" AND TSM.SOKIN_YOTEI_DATE >= @SOKINYOTEI_FROM ")
                sSQLAmount.Append(" AND TSA.SOKIN_YOTEI_DATE >= @SOKINYOTEI_FROM ")
            End If

            If String.IsNullOrWhiteSpace(Me.txtSokinYoteiDateTo.Text) = False Then
                sSQLBanner.Append(" AND SUB.SOKIN_YOTEI_DATE <= @SOKINYOTEI_TO ")
                sSQLM.Append(" AND TSM.SOKIN_YOTEI_DATE <= @SOKINYOTEI_TO ")
                sSQLAmount.Append(" AND TSA.SOKIN_YOTEI_DATE <= @SOKINYOTEI_TO ")
            End If


            'メインSQL文作成
            sSQL.Append("SELECT ")
            sSQL.Append("  S1.BUKKEN_NO, ")
            sSQL.Append("  S1.BUKKEN_MEI, ")
            sSQL.Append("  S1.OWNER_ID, ")
            sSQL.Append("  S1.OWNER_MEI, ")
            sSQL.Append("  S1.SOKIN_YOTEI_DATE, ")
            sSQL.Append("  S1.BANK_MEI, ")
            sSQL.Append("  S1.BRANCH_MEI, ")
            sSQL.Append("  S1.KOUZA_KIND, ")
            sSQL.Append("  S1.KOUZA_NO, ")
            sSQL.Append("  S1.RCV_KOUZA_MEIGI_KANA, ")

            ' The outer select lists the item columns in SOUKIN, HENKIN, KOUJO order, using the
            ' numbering kept in _col. ISNULL turns into 0 the amounts of S1 rows that found no
            ' breakdown in the left-joined S2.
            For i As Integer = 1 To _col(0)
                sSQL.Append("  ISNULL(S2.SOUKIN" & i & ", 0) AS SOUKIN" & i & ", ")
            Next
            ' HENKIN numbers start after the KOUJO block, so with counts 3, 1 and 2 this loop
            ' emits HENKIN6 only.
            For i As Integer = _col(0) + _col(2) + 1 To _col(0) + _col(1) + _col(2)
                sSQL.Append("  ISNULL(S2.HENKIN" & i & ", 0) AS HENKIN" & i & ", ")
            Next
            For i As Integer = _col(0) + 1 To _col(0) + _col(2)
                sSQL.Append("  ISNULL(S2.KOUJO" & i & ", 0) AS KOUJO" & i & ", ")
            Next
            ' FURIKOMI_GAK is the remittance amount plus this row's share of the transfer fee.
            sSQL.Append("  ISNULL(S1.FEE, 0) AS FEE, ")
            sSQL.Append("  ISNULL(S1.SOKIN_GAKU + S1.FEE, 0) AS FURIKOMI_GAK  ")
            sSQL.Append("FROM ")
            sSQL.Append("    ( ")
            ' S1 has one row per T_SOKIN_AMOUNT record, joined to its transfer result by target
            ' date, owner and account sequence. The owner name, bank and branch names, and the
            ' account kind label (KBN_KIND 24) are looked up for each row.
            sSQL.Append("    SELECT ")
            sSQL.Append("      SUB.BUKKEN_ID,  ")
            sSQL.Append("      TB.BUKKEN_NO, ")
            sSQL.Append("      TB.BUKKEN_MEI, ")
            sSQL.Append("      SUB.SOKIN_TAISHO_DATE,  ")
            sSQL.Append("      SUB.SOKIN_YOTEI_DATE,  ")
            sSQL.Append("      SUB.OWNER_ID,  ")
            sSQL.Append("      (SELECT OWNER_MEI FROM M_OWNER MO WHERE MO.OWNER_ID = SUB.OWNER_ID) AS OWNER_MEI, ")
            sSQL.Append("      MB.BANK_MEI, ")
            sSQL.Append("      MB.BRANCH_MEI, ")
            sSQL.Append("      (SELECT KBN_MEI FROM M_KBN MK WHERE MK.KBN_CD = SUB.YOKIN_KIND AND MK.KBN_KIND = 24) AS KOUZA_KIND, ")
            sSQL.Append("      SUB.KOUZA_NO, ")
            sSQL.Append("      SUB.RCV_KOUZA_MEIGI_KANA, ")
            sSQL.Append("      SUB.FURIKOMI_FEE AS FEE, ")
            sSQL.Append("      SUB.FURIKOMI_GAKU AS FURIKOMI_GAK, ")
            sSQL.Append("      SUB.SOKIN_GAKU AS SOKIN_GAKU, ")
            sSQL.Append("      SUB.OWNER_ID AS ORD_OWNER, ")
            sSQL.Append("      SUB.BUKKEN_ID AS ORD_BUKKEN, ")
            sSQL.Append("      SUB.OWN_SEQ_NO AS ODR_OWN_KOUZA_SEQ, ")
            sSQL.Append("      2 AS ORD_KBN ")
            sSQL.Append("    FROM ")
            sSQL.Append("        ( ")
            sSQL.Append("        SELECT  ")
            sSQL.Append("          TSA.SOKIN_TAISHO_DATE,  ")
            sSQL.Append("          TSA.BUKKEN_ID, ")
            sSQL.Append("          TSA.OWNER_ID,  ")
            sSQL.Append("          TSA.SOKINSAKI_KOUZA_SEQ AS OWN_SEQ_NO, ")
            sSQL.Append("          TSA.SOKIN_YOTEI_DATE,  ")
            sSQL.Append("          TSR.BANK_CD, ")
            sSQL.Append("          TSR.BRANCH_CD, ")
            sSQL.Append("          TSR.YOKIN_KIND, ")
            sSQL.Append("          TSR.KOUZA_NO, ")
            sSQL.Append("          TSR.RCV_KOUZA_MEIGI_KANA, ")
            sSQL.Append("          TSR.FURIKOMI_GAKU, ")
            sSQL.Append("          TSA.SOKIN_GAKU, ")
            sSQL.Append("          ISNULL(FEE.FURIKOMI_FEE,0) AS FURIKOMI_FEE ")
            sSQL.Append("        FROM ")
            sSQL.Append("            T_SOKIN_AMOUNT TSA ")
            sSQL.Append("            INNER JOIN T_SOKIN_RESULT TSR ON TSA.SOKIN_TAISHO_DATE = TSR.SOKIN_TAISHO_DATE ")
            sSQL.Append("                                         AND TSA.OWNER_ID = TSR.OWNER_ID ")
            sSQL.Append("                                         AND TSA.SOKINSAKI_KOUZA_SEQ = TSR.SOKINSAKI_KOUZA_SEQ ")
            ' The FEE subquery charges each transfer's FURIKOMI_FEE to a single property. For each
            ' target date, owner and account sequence it picks MIN(BUKKEN_ID), and only the amount
            ' row with that BUKKEN_ID matches. For example, with properties 5 and 9 paid together
            ' and a fee of 440, row 5 gets 440 and row 9 gets 0 through ISNULL, so the total
            ' counts the fee once.
            sSQL.Append("            LEFT JOIN ( ")
            sSQL.Append("                SELECT ")
            sSQL.Append("                    TSR.SOKIN_TAISHO_DATE, ")
            sSQL.Append("                    TSR.OWNER_ID, ")
            sSQL.Append("                    TSR.SOKINSAKI_KOUZA_SEQ, ")
            sSQL.Append("                    SUB_A.BUKKEN_ID, ")
            sSQL.Append("                    TSR.FURIKOMI_FEE ")
            sSQL.Append("                FROM ")
            sSQL.Append("                    T_SOKIN_RESULT TSR ")
            sSQL.Append("                    INNER JOIN ( ")
            sSQL.Append("                        SELECT ")
            sSQL.Append("                            SOKIN_TAISHO_DATE, ")
            sSQL.Append("                            OWNER_ID, ")
            sSQL.Append("                            SOKINSAKI_KOUZA_SEQ, ")
            sSQL.Append("                            MIN(BUKKEN_ID) AS BUKKEN_ID ")
            sSQL.Append("                        FROM ")
            sSQL.Append("                            T_SOKIN_AMOUNT ")
            sSQL.Append("                        GROUP BY  ")
            sSQL.Append("                            SOKIN_TAISHO_DATE, ")
            sSQL.Append("                            OWNER_ID, ")
            sSQL.Append("                            SOKINSAKI_KOUZA_SEQ ")
            sSQL.Append("                        ) SUB_A ON TSR.SOKIN_TAISHO_DATE = SUB_A.SOKIN_TAISHO_DATE ")
            sSQL.Append("                               AND TSR.OWNER_ID = SUB_A.OWNER_ID ")
            sSQL.Append("                               AND TSR.SOKINSAKI_KOUZA_SEQ = SUB_A.SOKINSAKI_KOUZA_SEQ  ")
            sSQL.Append("                ) FEE ON TSA.SOKIN_TAISHO_DATE = FEE.SOKIN_TAISHO_DATE ")
            sSQL.Append("                     AND TSA.OWNER_ID = FEE.OWNER_ID ")
            sSQL.Append("                     AND TSA.SOKINSAKI_KOUZA_SEQ = FEE.SOKINSAKI_KOUZA_SEQ ")
            sSQL.Append("                     AND TSA.BUKKEN_ID = FEE.BUKKEN_ID ")
            sSQL.Append("        ) SUB ")
            sSQL.Append("        INNER JOIN  T_BUKKEN TB ON SUB.BUKKEN_ID=TB.BUKKEN_ID ")
            ' The inner joins drop remittance rows whose property is not in T_BUKKEN or whose bank
            ' and branch pair is not in M_BANK.
            sSQL.Append("        INNER JOIN  M_BANK MB ON SUB.BANK_CD = MB.BANK_CD AND SUB.BRANCH_CD = MB.BRANCH_CD ")
            sSQL.Append("    WHERE ")
            ' 0 = 0 lets every condition in sSQLBanner begin with AND, and keeps the WHERE valid
            ' when no filter is entered.
            sSQL.Append("      0 = 0 ")
            sSQL.Append(sSQLBanner.ToString)
            sSQL.Append("  ) S1 ")

            ' S2 holds per-item amounts from T_SOKINM, summed per property, target date, scheduled
            ' date, owner and account sequence, and left-joined to S1 so each S1 row gets its
            ' breakdown.
            sSQL.Append("  LEFT JOIN ")
            sSQL.Append("  ( ")
            sSQL.Append("    SELECT  ")
            sSQL.Append("      BUKKEN_ID,  ")
            sSQL.Append("      BUKKEN_MEI,  ")
            sSQL.Append("      SOKIN_TAISHO_DATE,  ")
            sSQL.Append("      OWNER_ID,  ")
            sSQL.Append("      (SELECT OWNER_MEI FROM M_OWNER MO WHERE MO.OWNER_ID = SUB.OWNER_ID) AS OWNER_MEI, ")
            sSQL.Append("      SOKINSAKI_KOUZA_SEQ, ")

            For i As Integer = 1 To _col(0)
                sSQL.Append("      SUM(SOUKIN" & i & ") AS SOUKIN" & i & ", ")
            Next
            For i As Integer = _col(0) + _col(2) + 1 To _col(0) + _col(1) + _col(2)
                sSQL.Append("      SUM(HENKIN" & i & ") AS HENKIN" & i & ", ")
            Next
            For i As Integer = _col(0) + 1 To _col(0) + _col(2)
                sSQL.Append("      SUM(KOUJO" & i & ") AS KOUJO" & i & ", ")
            Next

            sSQL.Append("      OWNER_ID AS ORD_OWNER, ")
            sSQL.Append("      BUKKEN_ID AS ORD_BUKKEN, ")
            sSQL.Append("      SOKINSAKI_KOUZA_SEQ AS ODR_OWN_KOUZA_SEQ, ")
            sSQL.Append("      1 AS ORD_KBN ")
            sSQL.Append("    FROM ")
            sSQL.Append("        ( ")
            sSQL.Append("        SELECT ")
            sSQL.Append("          SUB_A.BUKKEN_ID,  ")
            sSQL.Append("          SUB_A.BUKKEN_MEI,  ")
            sSQL.Append("          SUB_A.SOKIN_TAISHO_DATE,  ")
            sSQL.Append("          SUB_A.SOKIN_YOTEI_DATE,  ")
            sSQL.Append("          SUB_A.OWNER_ID,  ")

            For i As Integer = 1 To _col(0)
                sSQL.Append("          SUB_A.SOUKIN" & i & ", ")
            Next
            For i As Integer = _col(0) + _col(2) + 1 To _col(0) + _col(1) + _col(2)
                sSQL.Append("          SUB_A.HENKIN" & i & ", ")
            Next
            For i As Integer = _col(0) + 1 To _col(0) + _col(2)
                sSQL.Append("          SUB_A.KOUJO" & i & ", ")
            Next

            sSQL.Append("          SUB_A.SOKINSAKI_KOUZA_SEQ, ")
            ' This FEE is a constant 0 that the outer layers do not select; fees come only from
            ' S1.
            sSQL.Append("          0 AS FEE ")
            sSQL.Append("        FROM ")
            sSQL.Append("            ( ")
            sSQL.Append("            SELECT ")
            sSQL.Append("              SUB_B1.BUKKEN_ID,  ")
            sSQL.Append("              SUB_B1.BUKKEN_MEI,  ")
            sSQL.Append("              SUB_B1.SOKIN_TAISHO_DATE,  ")
            sSQL.Append("              SUB_B1.SOKIN_YOTEI_DATE,  ")
            sSQL.Append("              SUB_B1.OWNER_ID, ")


            For i As Integer = 1 To _col(0)
                sSQL.Append("              SUM(SUB_B1.SOUKIN" & i & ") AS SOUKIN" & i & ", ")
            Next
            For i As Integer = _col(0) + _col(2) + 1 To _col(0) + _col(1) + _col(2)
                sSQL.Append("              SUM(SUB_B1.HENKIN" & i & ") AS HENKIN" & i & ", ")
            Next
            For i As Integer = _col(0) + 1 To _col(0) + _col(2)
                sSQL.Append("              SUM(SUB_B1.KOUJO" & i & ") AS KOUJO" & i & ", ")
            Next
            ' A largest sequence of 0 (the no-contract branch always supplies 0) switches to the
            ' property rule's sequence from SUB_B2; otherwise the contract-based sequence is kept.
            sSQL.Append("              IIF(MAX(SUB_B1.SOKINSAKI_KOUZA_SEQ)=0,MAX(SUB_B2.SOKINSAKI_KOUZA_SEQ), MAX(SUB_B1.SOKINSAKI_KOUZA_SEQ) )  AS SOKINSAKI_KOUZA_SEQ ")

            sSQL.Append("            FROM ( ")
            sSQL.Append("                SELECT ")
            sSQL.Append("                  TSM.BUKKEN_ID,  ")
            sSQL.Append("                  TB.BUKKEN_MEI,  ")
            sSQL.Append("                  TSM.SOKIN_TAISHO_DATE,  ")
            sSQL.Append("                  TSM.SOKIN_YOTEI_DATE,  ")
            sSQL.Append("                  TSM.OWNER_ID,  ")

            For i As Integer = 1 To _col(0)
                ' Each SUM picks detail amounts whose item code and SAKUSEI_MOTO_KBN,
                ' concatenated, equal the code from _nyukinItem followed by the kind digit: 1 for
                ' SOUKIN, 3 for HENKIN and 2 for KOUJO. For example, item code 12 as SOUKIN
                ' produces WHEN 121, which is compared with the concatenated text 121.
                sSQL.Append("                  SUM(CASE concat(NYUKIN_ITEM,SAKUSEI_MOTO_KBN) WHEN " & _nyukinItem(i - 1) & 1 & " THEN (TSM.SOKIN_GAKU) ELSE 0 END ) AS SOUKIN" & i & ",  ")
            Next
            For i As Integer = _col(0) + _col(2) + 1 To _col(0) + _col(1) + _col(2)
                sSQL.Append("                  SUM(CASE concat(NYUKIN_ITEM,SAKUSEI_MOTO_KBN) WHEN " & _nyukinItem(i - 1) & 3 & " THEN (TSM.SOKIN_GAKU) ELSE 0 END ) AS HENKIN" & i & ",  ")
            Next
            For i As Integer = _col(0) + 1 To _col(0) + _col(2)
                sSQL.Append("                  SUM(CASE concat(NYUKIN_ITEM,SAKUSEI_MOTO_KBN) WHEN " & _nyukinItem(i - 1) & 2 & " THEN (TSM.SOKIN_GAKU) ELSE 0 END ) AS KOUJO" & i & ",  ")
            Next

            ' For contract-based rows the account comes from the rule. A SHITEI_KOZA_SOKIN_KBN of
            ' 0 keeps T_SOKIN_RULE's own sequence; any other value takes OWN_SEQ_NO from the
            ' SEQ_NO 2 row of T_KEIYAKU_SOKIN_SOSAKI_RULE, which is NULL when no such row exists.
            sSQL.Append("                  IIF(TSR.SHITEI_KOZA_SOKIN_KBN=0,TSR.SOKINSAKI_KOUZA_SEQ, TKSSR.OWN_SEQ_NO) AS SOKINSAKI_KOUZA_SEQ ")
            sSQL.Append("                FROM  ")
            sSQL.Append("                  T_SOKINM TSM ")
            sSQL.Append("                  INNER JOIN  T_BUKKEN TB ON TSM.BUKKEN_ID=TB.BUKKEN_ID ")
            sSQL.Append("                  INNER JOIN  T_SOKIN_RULE TSR ON TSM.KEIYAKU_ID = TSR.KEIYAKU_ID ")
            sSQL.Append("                                              AND TSM.KY_SEQ = TSR.KY_SEQ ")
            ' Only the rule whose business period covers the target date joins. An open end (a
            ' NULL GYOMU_KIKAN_TO) is treated as running to 9999/12/31.
            sSQL.Append("                                              AND TSM.SOKIN_TAISHO_DATE >= TSR.GYOMU_KIKAN_FROM ")
            sSQL.Append("                                              AND TSM.SOKIN_TAISHO_DATE <= ISNULL(TSR.GYOMU_KIKAN_TO, '9999/12/31') ")
            sSQL.Append("                  LEFT JOIN T_KEIYAKU_SOKIN_SOSAKI_RULE TKSSR ON  TSR.KEIYAKU_ID = TKSSR.KEIYAKU_ID ")
            sSQL.Append("                                              AND TSR.KY_SEQ = TKSSR.KY_SEQ ")
            sSQL.Append("                                              AND TSR.GYOMU_KIKAN_FROM = TKSSR.GYOMU_KIKAN_FROM ")
            sSQL.Append("                                              AND TKSSR.SEQ_NO = 2 ")
            sSQL.Append("                WHERE ")
            sSQL.Append("                  0 = 0 ")
            sSQL.Append(sSQLM.ToString)
            ' The account columns are part of the grouping, so one property and date can produce
            ' several rows here, one per account. The SUB_B1 grouping outside merges them into one
            ' row.
            sSQL.Append("                GROUP BY ")
            sSQL.Append("                  TSM.BUKKEN_ID,  ")
            sSQL.Append("                  TB.BUKKEN_MEI,  ")
            sSQL.Append("                  TSM.SOKIN_TAISHO_DATE,  ")
            sSQL.Append("                  TSM.SOKIN_YOTEI_DATE,  ")
            sSQL.Append("                  TSM.OWNER_ID, ")
            sSQL.Append("                  TSR.SHITEI_KOZA_SOKIN_KBN, ")
            sSQL.Append("                  TSR.SOKINSAKI_KOUZA_SEQ, ")
            sSQL.Append("                  TKSSR.OWN_SEQ_NO ")

            ' UNION ALL keeps duplicate rows, so the amounts from both branches are all summed
            ' later. This branch covers detail rows that have no contract and gives them sequence
            ' 0.
            sSQL.Append("                UNION  ALL ")

            sSQL.Append("                SELECT ")
            sSQL.Append("                  TSM.BUKKEN_ID,  ")
            sSQL.Append("                  TB.BUKKEN_MEI,  ")
            sSQL.Append("                  TSM.SOKIN_TAISHO_DATE,  ")
            sSQL.Append("                  TSM.SOKIN_YOTEI_DATE,  ")
            sSQL.Append("                  TSM.OWNER_ID,  ")

            For i As Integer = 1 To _col(0)
                sSQL.Append("                  SUM(CASE concat(NYUKIN_ITEM,SAKUSEI_MOTO_KBN) WHEN " & _nyukinItem(i - 1) & 1 & " THEN (TSM.SOKIN_GAKU) ELSE 0 END ) AS SOUKIN" & i & ",  ")
            Next
            For i As Integer = _col(0) + _col(2) + 1 To _col(0) + _col(1) + _col(2)
                sSQL.Append("                  SUM(CASE concat(NYUKIN_ITEM,SAKUSEI_MOTO_KBN) WHEN " & _nyukinItem(i - 1) & 3 & " THEN (TSM.SOKIN_GAKU) ELSE 0 END ) AS HENKIN" & i & ",  ")
            Next
            For i As Integer = _col(0) + 1 To _col(0) + _col(2)
                sSQL.Append("                  SUM(CASE concat(NYUKIN_ITEM,SAKUSEI_MOTO_KBN) WHEN " & _nyukinItem(i - 1) & 2 & " THEN (TSM.SOKIN_GAKU) ELSE 0 END ) AS KOUJO" & i & ",  ")
            Next

            sSQL.Append("                  0 AS SOKINSAKI_KOUZA_SEQ ")
            sSQL.Append("                FROM ")
            sSQL.Append("                  T_SOKINM TSM ")
            sSQL.Append("                  INNER JOIN  T_BUKKEN TB ON TSM.BUKKEN_ID=TB.BUKKEN_ID ")
            sSQL.Append("                WHERE ")
            ' sSQLM follows directly, and its leading AND joins onto the KEIYAKU_ID test.
            sSQL.Append("                  TSM.KEIYAKU_ID is Null ")
            sSQL.Append(sSQLM.ToString)
            sSQL.Append("                GROUP BY ")
            sSQL.Append("                  TSM.BUKKEN_ID,  ")
            sSQL.Append("                  TB.BUKKEN_MEI,  ")
            sSQL.Append("                  TSM.SOKIN_TAISHO_DATE,  ")
            sSQL.Append("                  TSM.SOKIN_YOTEI_DATE,  ")
            sSQL.Append("                  TSM.OWNER_ID ")
            sSQL.Append("                ) SUB_B1 ")
            ' SUB_B2 supplies, for each property, recipient and target date, the account sequence
            ' of the M_SKRULE_BUKKEN_ROOM rule in force before that date. It is used only through
            ' the fallback in the sequence IIF above.
            sSQL.Append("                LEFT JOIN ( ")
            sSQL.Append("                    SELECT distinct ")
            sSQL.Append("                        MSBR.BUKKEN_ID, ")
            sSQL.Append("                        MSBR.GYOMU_KIKAN_FROM, ")
            sSQL.Append("                        MSBR.MANGAKU_SOKIN_KBN, ")
            sSQL.Append("                        MSBR.SOKINSAKI_ID, ")
            sSQL.Append("                        MSBR.SOKINSAKI_KOUZA_SEQ, ")
            sSQL.Append("                        SUB_C.SOKIN_TAISHO_DATE ")
            sSQL.Append("                    FROM ")
            sSQL.Append("                        M_SKRULE_BUKKEN_ROOM MSBR ")
            sSQL.Append("                        INNER JOIN ( ")
            sSQL.Append("                            SELECT ")
            sSQL.Append("                                MSBR.BUKKEN_ID, ")
            sSQL.Append("                                MSBR.SOKINSAKI_ID, ")
            sSQL.Append("                                TSA.SOKIN_TAISHO_DATE, ")
            sSQL.Append("                                MAX(MSBR.GYOMU_KIKAN_FROM) AS GYOMU_KIKAN_FROM ")
            sSQL.Append("                            FROM ")
            sSQL.Append("                                M_SKRULE_BUKKEN_ROOM MSBR ")
            sSQL.Append("                                INNER JOIN T_SOKIN_AMOUNT TSA ON MSBR.BUKKEN_ID = TSA.BUKKEN_ID ")
            sSQL.Append("                                                             AND MSBR.SOKINSAKI_ID = TSA.OWNER_ID ")
            ' Only rules starting strictly before a target date count. SUB_C keeps the latest such
            ' start per property, recipient and target date, and DISTINCT collapses duplicate rows
            ' of that rule.
            sSQL.Append("                                                             AND GYOMU_KIKAN_FROM < TSA.SOKIN_TAISHO_DATE ")
            sSQL.Append("                                INNER JOIN  T_BUKKEN TB ON TSA.BUKKEN_ID=TB.BUKKEN_ID ")
            sSQL.Append("                            WHERE ")
            sSQL.Append("                                0 = 0 ")
            ' sSQLAmount applies the screen filters on the T_SOKIN_AMOUNT side, so rule lookups
            ' cover the same owners, properties and dates.
            sSQL.Append(sSQLAmount.ToString)
            sSQL.Append("                            GROUP BY ")
            sSQL.Append("                                MSBR.BUKKEN_ID, MSBR.SOKINSAKI_ID, TSA.SOKIN_TAISHO_DATE ")
            sSQL.Append("                            ) SUB_C ON MSBR.BUKKEN_ID = SUB_C.BUKKEN_ID  ")
            sSQL.Append("                                   AND MSBR.SOKINSAKI_ID = SUB_C.SOKINSAKI_ID  ")
            sSQL.Append("                                   AND MSBR.GYOMU_KIKAN_FROM = SUB_C.GYOMU_KIKAN_FROM ")
            ' Because this is a left join, detail groups with no property rule keep their amounts.
            ' If such a group also has only sequence 0, MAX over no rule rows gives NULL, and that
            ' group then matches no S1 row in the final join.
            sSQL.Append("                     ) SUB_B2 ON SUB_B1.BUKKEN_ID = SUB_B2.BUKKEN_ID  ")
            sSQL.Append("                             AND SUB_B1.OWNER_ID = SUB_B2.SOKINSAKI_ID ")
            sSQL.Append("                             AND SUB_B1.SOKIN_TAISHO_DATE = SUB_B2.SOKIN_TAISHO_DATE ")
            sSQL.Append("            GROUP BY ")
            sSQL.Append("              SUB_B1.BUKKEN_ID,  ")
            sSQL.Append("              SUB_B1.BUKKEN_MEI,  ")
            sSQL.Append("              SUB_B1.SOKIN_TAISHO_DATE,  ")
            sSQL.Append("              SUB_B1.SOKIN_YOTEI_DATE,  ")
            sSQL.Append("              SUB_B1.OWNER_ID ")
            sSQL.Append("            ) SUB_A ")
            sSQL.Append("        ) SUB ")
            sSQL.Append("    GROUP BY ")
            sSQL.Append("      BUKKEN_ID,  ")
            sSQL.Append("      BUKKEN_MEI,  ")
            sSQL.Append("      SOKIN_TAISHO_DATE,  ")
            sSQL.Append("      SOKIN_YOTEI_DATE,  ")
            sSQL.Append("      OWNER_ID, ")
            sSQL.Append("      SOKINSAKI_KOUZA_SEQ ")
            ' S1 and S2 meet on property, target date, owner and account sequence. S1 rows with no
            ' matching S2 group still appear, with every item column 0.
            sSQL.Append("  ) S2 ON S1.BUKKEN_ID = S2.BUKKEN_ID ")
            sSQL.Append("      AND S1.SOKIN_TAISHO_DATE = S2.SOKIN_TAISHO_DATE ")
            sSQL.Append("      AND S1.OWNER_ID = S2.OWNER_ID ")
            sSQL.Append("      AND S1.ODR_OWN_KOUZA_SEQ = S2.ODR_OWN_KOUZA_SEQ ")

            ' Rows are sorted by owner, then property, target date and account sequence; a column
            ' sort by the user replaces this order in the grid.
            sSQL.Append("ORDER BY ")
            sSQL.Append("  S1.OWNER_ID, ")
            sSQL.Append("  S1.BUKKEN_ID, ")
            sSQL.Append("  S1.SOKIN_TAISHO_DATE, ")
            sSQL.Append("  S1.ODR_OWN_KOUZA_SEQ ")

            ' Parameters are added under the same conditions as the SQL fragments, so every
            ' placeholder in the text has a value. Owner and property numbers are sent as Int, and
            ' the date boxes send their Value formatted to the day, so any time part is dropped.
            If String.IsNullOrWhiteSpace(Me.txtOWNER_ID.Text) = False Then
                AddParamDataTable(cDtParamSok, "@OWNER_ID", SqlDbType.Int, Me.txtOWNER_ID.Text)
            End If
            If String.IsNullOrWhiteSpace(Me.txtBukkenNo.Text) = False Then
                AddParamDataTable(cDtParamSok, "@BUKKEN_NO", SqlDbType.Int, Me.txtBukkenNo.Text)
            End If
            If String.IsNullOrWhiteSpace(Me.txtSokinYoteiDateFrom.Text) = False Then
                AddParamDataTable(cDtParamSok, "@SOKINYOTEI_FROM", SqlDbType.DateTime, Format(Me.txtSokinYoteiDateFrom.Value, "yyyy/MM/dd"))
            End If
            If String.IsNullOrWhiteSpace(Me.txtSokinYoteiDateTo.Text) = False Then
                AddParamDataTable(cDtParamSok, "@SOKINYOTEI_TO", SqlDbType.DateTime, Format(Me.txtSokinYoteiDateTo.Value, "yyyy/MM/dd"))
            End If


            ' With no parameters the plain overload runs and the SQL text itself is logged;
            ' otherwise mdlCommandTextWithParameters is logged.
            If cDtParamSok.Rows.Count = 0 Then
                cDtSok = GetDataTable(sSQL.ToString)
                strSQL_log = sSQL.ToString
            Else
                cDtSok = GetDataTable(sSQL.ToString, cDtParamSok)
                strSQL_log = mdlCommandTextWithParameters
            End If

            'SQL文をlog4netを使用し出力する
            cLogger.Info(strSQL_log)

            ' When rows come back they are bound first, because the column hiding that follows
            ' reads the bound cell values.
            If cDtSok.Rows.Count > 0 Then
                Me.dgvBukkenSokinList.DataSource = cDtSok

                'フッダ
                lblFurikomiGaku_Gokei.Text = Format(cDtSok.Compute("Sum(FURIKOMI_GAK)", Nothing), "#,0")
                lblRowCount.Text = Format(cDtSok.Rows.Count, "#,0")

            Else
                ' When nothing matches, the grid and footer are reset and the controls disabled.
                ' Exit Try then skips column hiding, the selection reset and the result-count log.
                If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "表示するデータがありません。")) = False Then Return
                ClearDataGridList(dgvBukkenSokinList.DataSource)
                lblFurikomiGaku_Gokei.Text = CStr(0)
                lblRowCount.Text = CStr(0)

                csMsg.DispMsg("I0001", _strDefaultFormText)

                Me.btnCsv.Enabled = False
                Me.dgvBukkenSokinList.Enabled = False
                Exit Try
            End If

            '入金額が0ならば項目非表示
            chkNyukinItem()

            '選択状態解除
            Me.dgvBukkenSokinList.ClearSelection()

            Me.btnCsv.Enabled = True
            Me.dgvBukkenSokinList.Enabled = True

            strResult = cDtSok.Rows.Count & "件取得"
            If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, strResult)) = False Then Return
            ' The default cursor is restored here on success and in the Catch block.
            Cursor.Current = Cursors.Default

        Catch ex As Exception
            ' Any error while building or running the query shows E0028 and logs only the message;
            ' the grid is not cleared here.
            csMsg.DispMsg("E0028", _strDefaultFormText, "物件情報の取得")
            cLogger.Error(ex.Message)
            Cursor.Current = Cursors.Default
            Exit Sub
        End Try

    End Sub

    '入金項目の設定
    Private Function getNyukinItem() As Boolean

        '各種クラスLocalインスタンス生成
        Dim csMsg As New CommonMsg
        Dim cFmt As New CommonFormat
        Dim cLogger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim i As Integer

        Try
            Dim sSQL As New StringBuilder
            Dim dtNyukin As New DataTable
            Dim strSQLLog As String

            '入金項目の取得
            sSQL.Append("SELECT a.NYUKIN_ITEM, NYUKIN_ITEM_MEI ")
            ' Lists each item code used in detail rows with DFG 0, together with its name.
            ' Grouping by SAKUSEI_MOTO_KBN as well means a code used under two kinds appears
            ' twice, once per kind. Sorting by kind, then code, fixes the positions that the
            ' SOUKIN, KOUJO and HENKIN numbering relies on.
            sSQL.Append("FROM T_SOKINM a, M_NYUKIN_ITEM c ")
            sSQL.Append("WHERE a.NYUKIN_ITEM = c.NYUKIN_ITEM ")
            sSQL.Append("AND a.DFG = " & 0)
            sSQL.Append(" GROUP BY a.NYUKIN_ITEM, NYUKIN_ITEM_MEI, SAKUSEI_MOTO_KBN ")
            sSQL.Append(" ORDER BY SAKUSEI_MOTO_KBN, a.NYUKIN_ITEM ")

            dtNyukin = GetDataTable(sSQL.ToString)
            strSQLLog = sSQL.ToString


            'SQL文をlog4netを使用し出力する
            cLogger.Info(strSQLLog)

            ' The lists are replaced only when rows come back. With no rows, the earlier contents
            ' stay and False stops the search.
            If dtNyukin.Rows.Count > 0 Then

                '初期化
                _nyukinItem.clear
                _nyukinItemMei.clear

                ' Codes and names are appended together, so the same index addresses both lists.
                For i = 0 To dtNyukin.Rows.Count - 1
                    _nyukinItem.add(dtNyukin.Rows(i).Item("NYUKIN_ITEM"))
                    _nyukinItemMei.add(dtNyukin.Rows(i).Item("NYUKIN_ITEM_MEI"))
                Next

            Else
                Return False
            End If

            Return True

        Catch ex As Exception
            ' The stack trace is logged here, not the message.
            csMsg.DispMsg("E0028", _strDefaultFormText, "入金項目の取得")
            cLogger.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    '列追加
    Private Function insCol() As Boolean

        '各種クラスLocalインスタンス生成
        Dim csMsg As New CommonMsg
        Dim cFmt As New CommonFormat
        Dim cLogger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' iRow is the grid position for the next item column. Index 10 is where the first item
        ' column goes, right after columns 0 to 9.
        Dim i As Integer, iRow As Integer = 10

        Try
            Dim sSQL As New StringBuilder
            Dim dtNyukin As New DataTable
            Dim strSQLLog As String

            '入金項目の件数取得
            sSQL.Append("SELECT COUNT(*) AS SPAN, SAKUSEI_MOTO_KBN ")
            ' Counts the distinct item codes per SAKUSEI_MOTO_KBN among detail rows with DFG 0.
            ' The loops below index _nyukinItemMei with these counts, so the counts have to match
            ' the length of the lists that getNyukinItem filled.
            sSQL.Append("FROM ( ")
            sSQL.Append("  SELECT NYUKIN_ITEM, SAKUSEI_MOTO_KBN ")
            sSQL.Append("  FROM T_SOKINM ")
            sSQL.Append("  WHERE DFG = " & 0)
            sSQL.Append("  GROUP BY NYUKIN_ITEM, SAKUSEI_MOTO_KBN ) a ")
            sSQL.Append("GROUP BY SAKUSEI_MOTO_KBN ")

            dtNyukin = GetDataTable(sSQL.ToString)
            strSQLLog = sSQL.ToString


            'SQL文をlog4netを使用し出力する
            cLogger.Info(strSQLLog)

            If dtNyukin.Rows.Count > 0 Then
                ' Counts are taken by SAKUSEI_MOTO_KBN: kind 1 feeds _col(0), kind 3 _col(1) and
                ' kind 2 _col(2), the SOUKIN, HENKIN and KOUJO counts. A kind without rows keeps 0.
                SetSpanBySakuseiMotoKbn(dtNyukin, _col)

                iRow = 10
                For i = 0 To _col(0) - 1
                    ' The designer column colTSUJO_MONTH at index 10 is reused for the first
                    ' SOUKIN column by appending the number to its DataPropertyName; later SOUKIN
                    ' columns are inserted after it. Once it has been renamed, index 10 no longer
                    ' matches, so only the first pass reuses it.
                    If dgvBukkenSokinList.Columns(10).Name.Equals("colTSUJO_MONTH") Then
                        dgvBukkenSokinList.Columns(10).DataPropertyName = dgvBukkenSokinList.Columns(10).DataPropertyName & i + 1
                    Else
                        Dim column As New System.Windows.Forms.DataGridViewTextBoxColumn()
                        column.DataPropertyName = "SOUKIN" & i + 1
                        dgvBukkenSokinList.Columns.Insert(iRow, column)
                    End If
                    dgvBukkenSokinList.Columns(iRow).Name = "colNYUKIN_ITEM" & i + 1
                    dgvBukkenSokinList.Columns(iRow).HeaderCell.Value = _nyukinItemMei(i)
                    dgvBukkenSokinList.Columns(iRow).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    dgvBukkenSokinList.Columns(iRow).DefaultCellStyle.Format = "#,0"
                    iRow += 1
                Next

                ' HENKIN columns follow the SOUKIN ones on screen but take numbers after the KOUJO
                ' block, so their names and headers use those indexes. A designer column named
                ' colHENKIN at the current position is reused once, as above. For example, counts
                ' 3, 1 and 2 put colNYUKIN_ITEM6 at index 13.
                For i = _col(0) + _col(2) To _col(0) + +_col(1) + +_col(2) - 1
                    If dgvBukkenSokinList.Columns(iRow).Name.Equals("colHENKIN") Then
                        dgvBukkenSokinList.Columns(iRow).DataPropertyName = dgvBukkenSokinList.Columns(iRow).DataPropertyName & i + 1
                    Else
                        Dim column As New System.Windows.Forms.DataGridViewTextBoxColumn()
                        column.DataPropertyName = "HENKIN" & i + 1
                        dgvBukkenSokinList.Columns.Insert(iRow, column)
                    End If
                    dgvBukkenSokinList.Columns(iRow).Name = "colNYUKIN_ITEM" & i + 1
                    dgvBukkenSokinList.Columns(iRow).HeaderCell.Value = _nyukinItemMei(i)
                    dgvBukkenSokinList.Columns(iRow).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    dgvBukkenSokinList.Columns(iRow).DefaultCellStyle.Format = "#,0"
                    iRow += 1
                Next

                ' KOUJO columns come last on screen but take numbers c0+1 to c0+c2, with a
                ' designer colKOJO column reused once. With counts 3, 1 and 2 they are
                ' colNYUKIN_ITEM4 and colNYUKIN_ITEM5, at indexes 14 and 15.
                For i = _col(0) To _col(0) + +_col(2) - 1
                    If dgvBukkenSokinList.Columns(iRow).Name.Equals("colKOJO") Then
                        dgvBukkenSokinList.Columns(iRow).DataPropertyName = dgvBukkenSokinList.Columns(iRow).DataPropertyName & i + 1
                    Else
                        Dim column As New System.Windows.Forms.DataGridViewTextBoxColumn()
                        column.DataPropertyName = "KOUJO" & i + 1
                        dgvBukkenSokinList.Columns.Insert(iRow, column)
                    End If
                    dgvBukkenSokinList.Columns(iRow).Name = "colNYUKIN_ITEM" & i + 1
                    dgvBukkenSokinList.Columns(iRow).HeaderCell.Value = _nyukinItemMei(i)
                    dgvBukkenSokinList.Columns(iRow).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    dgvBukkenSokinList.Columns(iRow).DefaultCellStyle.Format = "#,0"
                    iRow += 1
                Next

            Else
                Return False

            End If

            ' Set only after every column is placed, so a failure leaves the flag False and the
            ' next search runs the build again.
            _flgFirst = True

            Return True

        Catch ex As Exception
            csMsg.DispMsg("E0028", _strDefaultFormText, "送金明細情報の取得")
            cLogger.Error(ex.StackTrace)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' CSV出力クリックイベント
    ''' </summary>
    Private Sub btnCsv_Click(sender As Object, e As EventArgs) Handles btnCsv.Click
        Dim cCom As New Common
        ' Exports from dgvBukkenSokinList under the screen title; the button is enabled only after
        ' a search returns rows.
        cCom.OutPutCsv(dgvBukkenSokinList, _strDefaultFormText, True, 0)
    End Sub

    ''' <summary>
    ''' 物件検索クリックイベント
    ''' </summary>
    Private Sub BtnBukkenSearch_Click(sender As Object, e As EventArgs) Handles btnBukkenSearch.Click
        ' ShowBukkenKensaku is only read in this form and is written through its public property.
        ' This form is disabled in both cases. frmBukken_kensaku receives Me as its caller,
        ' through which the public txtBUKKEN_NO_Edit can be reached.
        If Me.ShowBukkenKensaku = False Then
            Dim newFrmBukkenKensaku As New frmBukken_kensaku(Me, 0)
            newFrmBukkenKensaku.Owner = Me
            newFrmBukkenKensaku.Show()
            newFrmBukkenKensaku.Activate()
        End If
        Me.Enabled = False
    End Sub


    ''' <summary>
    ''' The chosen record arrives late-bound, so the argument only needs BukkenNO and BukkenMei
    ''' members. Setting Text does not run TxtBukkenNo_Validating; that check runs when focus later
    ''' leaves the box.
    ''' </summary>
    Public Sub txtBUKKEN_NO_Edit(ByVal sBukkenList As Object)
        '物件検索画面からの選択値を設定
        Me.txtBukkenNo.Text = sBukkenList.BukkenNO
        Me.lblBukkenMei.Text = sBukkenList.BukkenMei
    End Sub


    ''' <summary>
    ''' Resolves the typed number to a name among rows with DFG 0. An unknown number shows E0100,
    ''' selects the text and cancels, so focus stays in the box. The label is overwritten each time,
    ''' so it is blank for empty or unknown input.
    ''' </summary>
    Private Sub TxtBukkenNo_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtBukkenNo.Validating
        Dim csMsg As New CommonMsg
        Dim strBukkenMei As String = ""

        If String.IsNullOrWhiteSpace(Me.txtBukkenNo.Text) = False Then
            strBukkenMei = GetBukkenMei(CInt(txtBukkenNo.Text), 0)
            If String.IsNullOrWhiteSpace(strBukkenMei) Then
                csMsg.DispMsg("E0100", _strDefaultFormText, Me.txtBukkenNo.Text, "物件情報")
                Me.txtBukkenNo.SelectAll()
                e.Cancel = True
            End If
        End If
        Me.lblBukkenMei.Text = strBukkenMei
    End Sub

    ''' <summary>
    ''' 検索実行チェック
    ''' </summary>
    ''' <returns>True:検索条件としてOK</returns>
    Private Function ChkSerchExec()

        Dim csCon As New CommonControl
        Dim csMsg As New CommonMsg

        If String.IsNullOrWhiteSpace(Me.txtSokinYoteiDateFrom.Text) = False Then
            ' Checked only when a From date is entered. A From date later than the To date shows
            ' E0101, moves focus to the To box and blocks the search; equal dates pass.
            If Me.txtSokinYoteiDateFrom.Value > Me.txtSokinYoteiDateTo.Value Then
                csMsg.DispMsg("E0101", _strDefaultFormText, "送金予定日")
                Me.txtSokinYoteiDateTo.Focus()
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Textboxで発生するKeyPressイベント
    ''' </summary>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Forwards to Common. Load attaches this handler to top-level text boxes whose IME is not
        ' disabled.
        Dim cCom As New Common
        cCom.TextBox_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' 数字入力項目でのキー制御
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub NumericText_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtBukkenNo.KeyPress
        ' Bound to txtBukkenNo through Handles, and also attached in Load to each top-level
        ' TextBox whose IME is disabled.
        Dim cCom As New Common
        cCom.NumericText_KeyPress(sender, e)
    End Sub

    '''<summary>
    '''クリアクリックイベント
    '''</summary>
    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        ' Resets the filters, labels and grid to the state after Load. Item columns built by
        ' earlier searches, and _flgFirst, are left as they are.
        ClearDisp()
        ClearDataGridList(dgvBukkenSokinList.DataSource)
        Me.btnCsv.Enabled = False
        Me.dgvBukkenSokinList.Enabled = False
    End Sub

    '''<summary>
    '''最左列以外の子コントロール（テキスト、コンボボックス)をクリア
    '''</summary>
    Private Sub ClearDisp()
        'すべての子コントロール分繰り返し
        For Each cControl As Control In Me.Controls
            ' Matches by name fragment, so each top-level txt or lbl control is blanked, including
            ' lblBukkenMei, lblOWNER_MEI, lblRowCount and lblFurikomiGaku_Gokei. Controls inside
            ' containers are not reached.
            If cControl.Name.Contains("txt") Then
                cControl.Text = Nothing
            End If
            If cControl.Name.Contains("lbl") Then
                cControl.Text = Nothing
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the BUKKEN_MEI for that BUKKEN_NO, or an empty string when nothing matches or the
    ''' query fails. An intDfg of -1 drops the DFG filter; any other value filters on it.
    ''' </summary>
    Private Function GetBukkenMei(ByVal intBukken_NO As Integer, ByVal intDfg As Integer) As String
        '物件名称取得処理
        Dim csMsg As New CommonMsg
        Dim strBukkenMei As String = String.Empty

        If String.IsNullOrWhiteSpace(intBukken_NO) Then
            Return strBukkenMei
        End If

        Try
            Dim sSQL As New StringBuilder
            Dim dtBukken As DataTable

            sSQL.Append("SELECT BUKKEN_MEI FROM T_BUKKEN ")
            sSQL.Append("WHERE BUKKEN_NO = @BUKKEN_NO ")
            If intDfg <> -1 Then
                sSQL.Append(" AND DFG = @DFG")
            End If
            Dim cDtParam As DataTable = CreateParamDataTable()
            AddParamDataTable(cDtParam, "@BUKKEN_NO", SqlDbType.Int, intBukken_NO)
            If intDfg <> -1 Then
                AddParamDataTable(cDtParam, "@DFG", SqlDbType.SmallInt, intDfg)
            End If
            dtBukken = GetDataTable(sSQL.ToString, cDtParam)

            'ログレベルがデバックの場合SQL文をlog4netを使用し出力する
            If csLog4NetLvl.Equals("DEBUG") Then
                'SQL文をlog4netを使用し出力する
                Dim cLogger As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
                cLogger.Info(mdlCommandTextWithParameters)
            End If

            If dtBukken.Rows.Count > 0 Then
                ' When several rows share the number, only the first row's name is used.
                strBukkenMei = dtBukken.Rows(0).Item("BUKKEN_MEI").ToString
            End If

            Return strBukkenMei

        Catch ex As Exception
            ' On error the message is shown in a dialog and logged, and the empty name is
            ' returned, which TxtBukkenNo_Validating treats as not found.
            MessageBox.Show(ex.Message)
            Dim cLogger As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            cLogger.Error(ex.Message)
            Return strBukkenMei
        End Try

    End Function

    ''' <summary>
    ''' Remembers the clicked row's first three cell values in the String array arrRow, so
    ''' dgvBukkenSokinList_Sorted can find that row again after a sort.
    ''' </summary>
    Private Sub dgvBukkenSokinList_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvBukkenSokinList.CellClick
        If Not Me.dgvBukkenSokinList.CurrentRow Is Nothing Then
            arrRow(0) = Me.dgvBukkenSokinList.CurrentRow.Cells(0).Value
            arrRow(1) = Me.dgvBukkenSokinList.CurrentRow.Cells(1).Value
            arrRow(2) = Me.dgvBukkenSokinList.CurrentRow.Cells(2).Value
        End If
    End Sub

    ''' <summary>
    ''' Searches in three narrowing passes: the first row whose cell 0 matches, then from there the
    ''' first row that also matches cell 1, then the first row that matches all three. The current
    ''' cell moves there and keeps its column. If no full match is found, the current cell stays
    ''' where the sort left it.
    ''' </summary>
    Private Sub dgvBukkenSokinList_Sorted(sender As Object, e As EventArgs) Handles dgvBukkenSokinList.Sorted
        For i As Integer = 0 To dgvBukkenSokinList.Rows.Count - 1
            If arrRow(0) = dgvBukkenSokinList.Rows(i).Cells(0).Value Then
                For n As Integer = i To dgvBukkenSokinList.Rows.Count - 1
                    If arrRow(0) = dgvBukkenSokinList.Rows(n).Cells(0).Value AndAlso arrRow(1) = dgvBukkenSokinList.Rows(n).Cells(1).Value Then
                        For m As Integer = n To dgvBukkenSokinList.Rows.Count - 1
                            If arrRow(0) = dgvBukkenSokinList.Rows(m).Cells(0).Value AndAlso arrRow(1) = dgvBukkenSokinList.Rows(m).Cells(1).Value AndAlso arrRow(2) = dgvBukkenSokinList.Rows(m).Cells(2).Value Then
                                dgvBukkenSokinList.CurrentCell = dgvBukkenSokinList.Item(dgvBukkenSokinList.CurrentCell.ColumnIndex, m)
                                Exit For
                            End If
                        Next
                        Exit For
                    End If
                Next
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' 家主検索ボタン押下処理
    ''' </summary>
    Private Sub BtnOwnerSearch_Click(sender As Object, e As EventArgs) Handles btnOwnerSearch.Click
        ' Opens frmYanushiList with Me as caller and the fixed arguments 0, -1, -1 and False. As
        ' with the property search, this form is disabled whether or not the list is opened.
        If Me.ShowYanushiKensaku = False Then
            Dim newForm As New frmYanushiList(Me, 0, -1, -1, False)

            newForm.Owner = Me
            newForm.Show()
            newForm.Activate()
        End If
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' Written by other forms through this property and only read in this form.
    ''' </summary>
    Public Property ShowYanushiKensaku() As Boolean
        Get
            Return _ShowYanushiKensaku
        End Get
        Set(ByVal value As Boolean)
            _ShowYanushiKensaku = value
        End Set
    End Property


    ''' <summary>
    ''' Looks up the owner name through CommonControl with 0. A blank result clears the label, shows
    ''' E0100, selects the text and cancels so focus stays in the box; an empty box just clears the
    ''' label.
    ''' </summary>
    Private Sub TxtOWNER_ID_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtOWNER_ID.Validating
        If String.IsNullOrWhiteSpace(Me.txtOWNER_ID.Text) = False Then
            Dim csCon As New CommonControl
            Dim csMsg As New CommonMsg
            Dim strOwner As String = ""

            strOwner = csCon.GetOwnerMeiOfText(Me.txtOWNER_ID.Text, 0)
            If String.IsNullOrWhiteSpace(strOwner) Then
                'ownerID無し
                Me.lblOWNER_MEI.Text = ""
                csMsg.DispMsg("E0100", _strDefaultFormText, Me.txtOWNER_ID.Text, "家主マスタ")
                Me.txtOWNER_ID.SelectAll()
                e.Cancel = True
                Exit Sub
            Else
                Me.lblOWNER_MEI.Text = strOwner
            End If
        Else
            Me.lblOWNER_MEI.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Runs on every cell paint once the item columns exist, placing group header cells 6 to 10
    ''' over the item blocks; each start is 10 plus the counts of the earlier blocks. For example,
    ''' with counts 3, 1 and 2, cell 6 spans 3 from its own start, cell 7 starts at 13 spanning 1,
    ''' cell 8 starts at 14 spanning 2, cell 9 is at 16 and cell 10 at 17, the same positions insCol
    ''' used.
    ''' </summary>
    Private Sub dgvBukkenSokinList_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles dgvBukkenSokinList.CellPainting
        If _flgFirst = True Then
            dgvBukkenSokinList.HeaderCells(6).ColumnSpan = _col(0)  ' 通常月 2行目 
            dgvBukkenSokinList.HeaderCells(7).Column = 10 + _col(0) ' 入金項目 2行目
            dgvBukkenSokinList.HeaderCells(7).ColumnSpan = _col(1)  ' 入金項目 2行目
            dgvBukkenSokinList.HeaderCells(8).Column = 10 + _col(0) + _col(1) ' 入金項目 2行目
            dgvBukkenSokinList.HeaderCells(8).ColumnSpan = _col(2)  ' 入金項目 2行目
            dgvBukkenSokinList.HeaderCells(9).Column = 10 + _col(0) + _col(1) + _col(2)  ' 送付手数料 2行目
            dgvBukkenSokinList.HeaderCells(10).Column = 10 + _col(0) + _col(1) + _col(2) + 1  ' 振込額 2行目
        End If

    End Sub

    '入金金額0の項目を非表示
    Private Sub chkNyukinItem()
        ' Hides each item column whose cells are all DBNull or 0 and auto-sizes the rest to their
        ' displayed cells. The loops walk screen positions 9+i with i from 1, so each block has to
        ' map a position to the column name that insCol gave it.
        Dim i As Integer

        ' SOUKIN block: position 9+i holds colNYUKIN_ITEM i.
        For i = 1 To _col(0)
            Dim flgExist As Boolean = False

            For index As Integer = 0 To dgvBukkenSokinList.Rows.Count - 1
                If IsDBNull(dgvBukkenSokinList.Rows(index).Cells("colNYUKIN_ITEM" + CStr(i)).Value) = False Then
                    ' The first non-zero value is enough to keep the column, so the scan stops
                    ' there.
                    If dgvBukkenSokinList.Rows(index).Cells("colNYUKIN_ITEM" + CStr(i)).Value <> 0 Then
                        flgExist = True
                        Exit For
                    End If
                End If
            Next

            If flgExist = True Then
                dgvBukkenSokinList.Columns(9 + i).Visible = True
                ' Only visible columns are auto-sized; hidden ones keep their width.
                dgvBukkenSokinList.AutoResizeColumn(9 + i, DataGridViewAutoSizeColumnMode.DisplayedCells)
            Else
                dgvBukkenSokinList.Columns(9 + i).Visible = False
            End If
        Next

        ' The HENKIN block comes next on screen, but its names are numbered after KOUJO, so
        ' position 9+i holds colNYUKIN_ITEM(i + c2). For example, with counts 3, 1 and 2, i = 4 at
        ' position 13 checks colNYUKIN_ITEM6.
        For i = _col(0) + 1 To _col(0) + _col(1)

            Dim flgExist As Boolean = False

            For index As Integer = 0 To dgvBukkenSokinList.Rows.Count - 1
                If IsDBNull(dgvBukkenSokinList.Rows(index).Cells("colNYUKIN_ITEM" + CStr(i + _col(2))).Value) = False Then
                    If dgvBukkenSokinList.Rows(index).Cells("colNYUKIN_ITEM" + CStr(i + _col(2))).Value <> 0 Then
                        flgExist = True
                        Exit For
                    End If
                End If
            Next


            If flgExist = True Then
                dgvBukkenSokinList.Columns(9 + i).Visible = True
                dgvBukkenSokinList.AutoResizeColumn(9 + i, DataGridViewAutoSizeColumnMode.DisplayedCells)
            Else
                dgvBukkenSokinList.Columns(9 + i).Visible = False
            End If

        Next

        ' The KOUJO block comes last: position 9+i holds colNYUKIN_ITEM(i − c1). With counts 3, 1
        ' and 2, i = 5 and 6 at positions 14 and 15 check colNYUKIN_ITEM4 and colNYUKIN_ITEM5.
        For i = _col(0) + _col(1) + 1 To _col(0) + _col(1) + _col(2)
            Dim flgExist As Boolean = False

            For index As Integer = 0 To dgvBukkenSokinList.Rows.Count - 1
                If IsDBNull(dgvBukkenSokinList.Rows(index).Cells("colNYUKIN_ITEM" + CStr(i - _col(1))).Value) = False Then
                    If dgvBukkenSokinList.Rows(index).Cells("colNYUKIN_ITEM" + CStr(i - _col(1))).Value <> 0 Then
                        flgExist = True
                        Exit For
                    End If
                End If
            Next

            If flgExist = True Then
                dgvBukkenSokinList.Columns(9 + i).Visible = True
                dgvBukkenSokinList.AutoResizeColumn(9 + i, DataGridViewAutoSizeColumnMode.DisplayedCells)
            Else
                dgvBukkenSokinList.Columns(9 + i).Visible = False
            End If

        Next

    End Sub

#End Region

End Class
