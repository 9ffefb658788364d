Imports System.ComponentModel
Public Class frmBukkenNenkanSokinList
    '---------------------------------------------------------------------
    ' 機能　 物件別年間送金一覧クラス
    '---------------------------------------------------------------------

    '定数定義
    '※起動モード
    Private ReadOnly intMode As Integer
    '画面変数定義
    Private _strDefaultFormText As String
    Private _frm As Form
    '処理コントロールバッファ変数定義
    Private ReadOnly _log4netLogName As String = "物件別年間送金一覧"
    '物件情報
    Private _sBukkenList As New CommonStruct.BukkenList

    ''' <summary>
    ''' When True, BtnBukkenSearch_Click does not open another frmBukken_kensaku; within this class
    ''' it changes only through the public ShowBukkenKensaku property.
    ''' </summary>
    Private _ShowBukkenKensaku As Boolean = False
    ''' <summary>
    ''' When True, BtnOwnerSearch_Click does not open another frmYanushiList; within this class it
    ''' changes only through the public ShowYanushiKensaku property.
    ''' </summary>
    Private _ShowYanushiKensaku As Boolean = False

    ''' <summary>
    ''' Key of the last clicked dgvBukkenSokinList row, as GetBukkenRowKey returns it. It starts at
    ''' 0, so a sort made before any click restores the bound table's first row.
    ''' </summary>
    Private intRow As Integer

    ''' <summary>
    ''' NYUKIN_ITEM codes in the order getNyukinItem reads them: the SAKUSEI_MOTO_KBN 1 items first,
    ''' then kbn 2, then kbn 3, each block sorted by code. Position n-1 holds the code that the SQL
    ''' column with suffix n picks out. The field is typed Object, so Clear, Add and the indexer are
    ''' late-bound calls on the List it holds.
    ''' </summary>
    Private _nyukinItem As Object = New List(Of String)
    ''' <summary>
    ''' Display names parallel to _nyukinItem at the same positions; insCol writes them into the
    ''' item column headers.
    ''' </summary>
    Private _nyukinItemMei As Object = New List(Of String)
    ''' <summary>
    ''' Becomes True once insCol has built the item columns. Until then each selection retries
    ''' getNyukinItem and insCol, and CellPainting leaves the grouped headers alone. Nothing resets
    ''' it, so the columns are built once per form instance and later changes in the item list are
    ''' not picked up.
    ''' </summary>
    Private _flgFirst As Boolean = False
    ''' <summary>
    ''' Item counts that drive every loop below. Suffixes run RENT 1.._col(0), KOJO
    ''' _col(0)+1.._col(0)+_col(2), and HENKIN after those, while the grid shows RENT, HENKIN, KOJO.
    ''' Example {2,1,3}: RENT1-2, KOJO3-5 and HENKIN6, placed at grid columns 5-6 (RENT), 7
    ''' (HENKIN6) and 8-10 (KOJO3-5).
    ''' </summary>
    Private _col(2) As Integer
    ''' <summary>
    ''' True while BtnSearch_Click is rebinding dgvBukkenSokinList;
    ''' dgvBukkenSokinList_SelectionChanged returns at once while it is set.
    ''' </summary>
    Private blnSearch As Boolean = False
    Private blnFlg As Boolean = False
    ''' <summary>
    ''' The first-of-month date of the month that the shown property list was searched for.
    ''' </summary>
    Private _dtmSearchSokinDate As DateTime
    ''' <summary>
    ''' The key of the last clicked row of dgvNenkanSokinList, used to restore it after a sort.
    ''' </summary>
    Private intNenkanRow As Integer

    ''' <summary>
    ''' BUKKEN_ID and ROOM_ID of every dgvBukkenSokinList row, rebuilt on each btnOutput_Click and
    ''' handed to repBukkenNenkanSokinList; the two lists share positions, so entry k of each
    ''' belongs to the same grid row.
    ''' </summary>
    Private _arrBukkenIdList As New ArrayList
    Private _arrRoomIdList As New ArrayList

    '**********************************************************************
    ' * 機能     : プロパティ(_Bukken_Kensaku)
    ' * 処理     : 物件検索画面表示済フラグ設定
    ' * 戻り値   : なし
    ' * 備考     : フォーム間のデータ受け渡しを行う場合に使用
    ' **********************************************************************    
    Public Property ShowBukkenKensaku() As Boolean
        Get
            Return _ShowBukkenKensaku
        End Get
        Set(ByVal value As Boolean)
            _ShowBukkenKensaku = value
        End Set
    End Property
    '**********************************************************************
    ' * 機能     : プロパティ(frmYanushi_kensaku)
    ' * 機能説明 : 家主検索画面表示済フラグ設定
    ' **********************************************************************
    Public Property ShowYanushiKensaku() As Boolean
        Get
            Return _ShowYanushiKensaku
        End Get
        Set(ByVal value As Boolean)
            _ShowYanushiKensaku = value
        End Set
    End Property

    Property sBukkenList As CommonStruct.BukkenList
        Get
            ' Assigning to the property name sets the value the Get returns.
            sBukkenList = _sBukkenList
        End Get
        Set(ByVal value As CommonStruct.BukkenList)
            _sBukkenList = value
        End Set
    End Property


    '**********************************************************************
    ' * 機能　  : 明細フォームのフォームインスタンス保持
    ' * 引数　  : なし
    ' * 戻り値　: FormInstance
    ' **********************************************************************
    Public Shared Property FormInstance As REMS.frmBukkenNenkanSokinList
    '**********************************************************************
    ' * 機能　  : フォーム第二コンストラクタ
    ' * 引数　  : 呼出元フォームオブジェクト
    ' * 　　　  : 起動モード
    ' * 機能説明: フォーム起動の際に起動モードを引き継ぐ
    ' **********************************************************************
    Public Sub New(frmOya As Form, mode As Integer)
        '起動モード
        intMode = mode

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        _frm = frmOya

        ' Only mode 0 sets the caption here; any other mode keeps the designer caption.
        If (intMode.CompareTo(0) = 0) Then
            Me.Text = "物件別年間送金一覧"
        End If

        ' The caption captured after the mode check is the title every message box and operation
        ' log entry of this form uses.
        _strDefaultFormText = Me.Text

    End Sub

    '**********************************************************************
    ' * 機能　　 : フォームのDisposedイベント
    ' **********************************************************************
    Private Sub FrmBukkenNenkanSokinList_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        'フォームを閉じる
        Me.Close()
    End Sub
    '**********************************************************************
    ' * 機能     : 終了ボタンクリック
    ' **********************************************************************
    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        'フォームを閉じる
        Me.Close()
    End Sub

    '**********************************************************************
    ' * 機能     : フォームのKeyDownイベント
    ' **********************************************************************
    Private Sub FrmBukkenNenkanSokinList_KeyDown(sender As Object, e As KeyEventArgs)
        ' Makes Enter act like Tab outside the grids. It is attached in Load with AddHandler, and
        ' KeyPreview there lets the form see the key before the focused control does.
        Dim activeControl As Control = Me.ActiveControl
        Dim strActiveControl As String = ""

        If activeControl IsNot Nothing Then
            strActiveControl = activeControl.ToString()
        End If

        ' The test is on the ToString text of the active control, which for WinForms controls
        ' begins with the type name, so a DataGridView keeps its own Enter handling.
        If Not (strActiveControl.Contains("DataGridView") Or strActiveControl.Contains("dgv")) Then
            If e.KeyCode = Keys.Enter Then
                ' Enter moves focus forward and Shift+Enter backward; Handled stops the key from
                ' reaching the control.
                Me.ProcessTabKey(Not e.Shift)
                e.Handled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Places the form at the top left, wires the keyboard handlers, writes the start log and puts
    ''' the screen into its empty state, the same state btnClear_Click restores.
    ''' </summary>
    Private Sub FrmBukkenNenkanSokinList_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Top = 1
        Me.Left = 1

        Me.KeyPreview = True
        AddHandler Me.KeyDown, AddressOf FrmBukkenNenkanSokinList_KeyDown
        ' Only direct children of the form are visited, so a TextBox inside a panel or group box
        ' gets no KeyPress handler from here. Boxes with ImeMode.Disable get the numeric filter;
        ' all others get the general one.
        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is TextBox Then
                'IMEモードが半角英数の時
                If CType(ctrl, TextBox).ImeMode = ImeMode.Disable Then
                    AddHandler DirectCast(ctrl, TextBox).KeyPress, AddressOf NumericText_KeyPress
                    'IMEモードが半角英数ではない時
                Else
                    AddHandler DirectCast(ctrl, TextBox).KeyPress, AddressOf TextBox_KeyPress
                End If
            End If
        Next ctrl

        'カスタムログの設定
        CommonMdl.CreateCustomLog(_log4netLogName)

        '操作ログ(処理開始)
        If Not CommonMdl.FuncOperationLog(CommonMdl.CreateOperationLog(0, _strDefaultFormText, "処理開始")) Then
            ' If the start entry cannot be written, loading stops before the screen is cleared and
            ' the buttons disabled.
            Exit Sub
        End If

        '初期化
        ClearDisp()
        ' Both grids start empty and disabled, and the CSV and report buttons stay off until a
        ' breakdown has been shown.
        CommonMdl.ClearDataGridList(dgvBukkenSokinList.DataSource)
        CommonMdl.ClearDataGridList(dgvNenkanSokinList.DataSource)
        btnCsv.Enabled = False
        btnOutput.Enabled = False
        dgvBukkenSokinList.Enabled = False
        dgvNenkanSokinList.Enabled = False

    End Sub

    '**********************************************************************
    ' * 機能     : 物件送金一覧表示ボタンクリック
    ' **********************************************************************
    Private Sub BtnSearch_Click(sender As Object, e As EventArgs) Handles _
            btnSearch.Click
        'メッセージクラス
        Dim clsMsg As New CommonMsg

        ' Runs the summary search for one owner and the twelve months ending with the entered
        ' month, binds the result to dgvBukkenSokinList and selects its first row so the breakdown
        ' loads. An empty result clears both grids and shows I0001.
        Dim strSql As New Text.StringBuilder
        Dim strSqlWhere As New Text.StringBuilder
        Dim strCmdTxt As String
        Dim sDataTable As DataTable
        Dim MyLog As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim dtmSDate As DateTime = New DateTime()

        'CONFIGファイル設定ファイル内の「log4net.csLogLVL key="ログレベル設定値"」を取得する
        CommonMdl.CreateCustomLog(_log4netLogName)
        '操作ログ(開始)
        If Not CommonMdl.FuncOperationLog(CommonMdl.CreateOperationLog(0, _strDefaultFormText, "検索処理開始")) Then Exit Sub
        ' Set before any check so that SelectionChanged ignores the grid events while DataSource
        ' is replaced. It is cleared again when the search ends, whether or not rows are bound.
        blnSearch = True

        Try


            '検索条件入力チェック
            If Not ChkSerchExec() Then Exit Sub
            '検索準備
            sDataTable = CommonMdl.CreateParamDataTable
            ' Filter appended to every T_SOKINM read below: SOKIN_YOTEI_DATE inside the window and
            ' the one owner. Each use appends the same text, so the three parameters are added
            ' only once.
            strSqlWhere.Append(" AND TSM.SOKIN_YOTEI_DATE >= @SOKINYOTEI_FROM ")
            strSqlWhere.Append(" AND TSM.SOKIN_YOTEI_DATE <= @SOKINYOTEI_TO ")
            strSqlWhere.Append(" AND TSM.OWNER_ID = @OWNER_ID ")

            ' Two halves joined by UNION ALL. The first gives one row per BUKKEN_ID and OWNER_ID
            ' for T_BUKKEN rows with OWN_CLASS_CD = 1, with ROOM_NO NULL and ROOM_ID 0. The second
            ' gives one row per room for every other T_BUKKEN row. The breakdown reads that
            ' ROOM_ID 0 as 'whole BUKKEN_ID, no room filter'.
            strSql.Append("SELECT ")
            strSql.Append("  TB.BUKKEN_MEI,  ")
            strSql.Append("  NULL AS ROOM_NO,  ")
            strSql.Append("  SUB.BUKKEN_ID,  ")
            strSql.Append("  SUB.OWNER_ID,  ")
            strSql.Append("  0 AS ROOM_ID,  ")
            ' SOKIN_GAKU adds the three kinds of T_SOKINM sum, FURIKOMI_FEE is the fee alone, and
            ' FURIKOMI_GAKU is both together. Example: SOUKIN 100000, HENKIN 5000, KOUJO 3000 and
            ' a fee of 440 give 108000, 440 and 108440.
            strSql.Append("  SUM(SUB.SOUKIN + SUB.HENKIN + SUB.KOUJO) AS SOKIN_GAKU,  ")
            strSql.Append("  SUM(SUB.FEE) AS FURIKOMI_FEE,  ")
            strSql.Append("  SUM(SUB.SOUKIN + SUB.HENKIN + SUB.KOUJO + SUB.FEE) AS FURIKOMI_GAKU ")
            strSql.Append("FROM ")
            strSql.Append("  ( ")
            ' Each UNION ALL branch fills only its own column and zeroes the others, so the outer
            ' SUM adds them per BUKKEN_ID and OWNER_ID. SAKUSEI_MOTO_KBN 1 feeds SOUKIN, 3 feeds
            ' HENKIN and 2 feeds KOUJO.
            strSql.Append("  SELECT ")
            strSql.Append("    TSM.BUKKEN_ID,  ")
            strSql.Append("    TSM.OWNER_ID,  ")
            strSql.Append("    SUM(TSM.SOKIN_GAKU) AS SOUKIN,  ")
            strSql.Append("    0 AS HENKIN,  ")
            strSql.Append("    0 AS KOUJO,  ")
            strSql.Append("    0 AS FEE ")
            strSql.Append("  FROM ")
            strSql.Append("    T_SOKINM TSM ")
            strSql.Append("  WHERE ")
            strSql.Append("    SAKUSEI_MOTO_KBN=1 ")
            strSql.Append(strSqlWhere.ToString)
            strSql.Append("  GROUP BY ")
            strSql.Append("    TSM.BUKKEN_ID,  ")
            strSql.Append("    TSM.OWNER_ID  ")
            strSql.Append("  UNION ALL ")
            strSql.Append("  SELECT ")
            strSql.Append("    TSM.BUKKEN_ID,  ")
            strSql.Append("    TSM.OWNER_ID,  ")
            strSql.Append("    0 AS SOUKIN,  ")
            strSql.Append("    SUM(TSM.SOKIN_GAKU) AS HENKIN,  ")
            strSql.Append("    0 AS KOUJO,  ")
            strSql.Append("    0 AS FEE ")
            strSql.Append("  FROM ")
            strSql.Append("    T_SOKINM TSM ")
            strSql.Append("  WHERE ")
            strSql.Append("    SAKUSEI_MOTO_KBN=3 ")
            strSql.Append(strSqlWhere.ToString)
            strSql.Append("  GROUP BY ")
            strSql.Append("    TSM.BUKKEN_ID,  ")
            strSql.Append("    TSM.OWNER_ID  ")
            strSql.Append("  UNION ALL ")
            strSql.Append("  SELECT ")
            strSql.Append("    TSM.BUKKEN_ID,  ")
            strSql.Append("    TSM.OWNER_ID,  ")
            strSql.Append("    0 AS SOUKIN,  ")
            strSql.Append("    0 AS HENKIN,  ")
            strSql.Append("    SUM(TSM.SOKIN_GAKU) AS KOUJO,  ")
            strSql.Append("    0 AS FEE ")
            strSql.Append("  FROM ")
            strSql.Append("    T_SOKINM TSM ")
            strSql.Append("  WHERE ")
            strSql.Append("    SAKUSEI_MOTO_KBN=2 ")
            strSql.Append(strSqlWhere.ToString)
            strSql.Append("  GROUP BY ")
            strSql.Append("    TSM.BUKKEN_ID,  ")
            strSql.Append("    TSM.OWNER_ID  ")
            ' Fee branch. A transfer is one SOKIN_TAISHO_DATE, OWNER_ID and SOKINSAKI_KOUZA_SEQ.
            ' Its FURIKOMI_FEE from T_SOKIN_RESULT is counted once, on the lowest BUKKEN_ID that
            ' took part in it, so a fee shared by several BUKKEN_ID rows is not added to each of
            ' them.
            strSql.Append("  UNION ")
            strSql.Append("    ALL ")
            strSql.Append("  SELECT ")
            strSql.Append("      SUB.BUKKEN_ID, ")
            strSql.Append("      SUB.OWNER_ID, ")
            strSql.Append("      0 AS SOUKIN, ")
            strSql.Append("      0 AS HENKIN, ")
            strSql.Append("      0 AS KOUJO, ")
            strSql.Append("      SUM(FEE) AS FEE ")
            strSql.Append("  FROM ")
            strSql.Append("    ( ")
            strSql.Append("    SELECT ")
            strSql.Append("      FORMAT    (SUB.SOKIN_TAISHO_DATE,  'yyyy年MM月') AS SOKIN_YM, ")
            strSql.Append("      SUB.OWNER_ID, ")
            strSql.Append("      SUB.BUKKEN_ID, ")
            strSql.Append("      TSRs.FURIKOMI_FEE AS FEE ")
            strSql.Append("    FROM ")
            strSql.Append("      ( ")
            strSql.Append("      SELECT ")
            strSql.Append("        TSM.SOKIN_TAISHO_DATE, ")
            strSql.Append("        TSM.OWNER_ID, ")
            ' MIN picks the single BUKKEN_ID that carries this transfer's fee; the other BUKKEN_ID
            ' rows of the same group get no fee row.
            strSql.Append("        MIN(TSM.BUKKEN_ID) AS BUKKEN_ID, ")
            strSql.Append("        TSR.SOKINSAKI_KOUZA_SEQ ")
            strSql.Append("      FROM ")
            strSql.Append("        ( ")
            ' DISTINCT keeps one row per BUKKEN_ID, ROOM_ID, KEIYAKU_ID, KY_SEQ and
            ' SOKIN_TAISHO_DATE. Only which groups exist matters after the GROUP BY, not how many
            ' rows each group has.
            strSql.Append("        SELECT DISTINCT ")
            strSql.Append("          BUKKEN_ID, ")
            strSql.Append("          OWNER_ID, ")
            strSql.Append("          ROOM_ID, ")
            strSql.Append("          KEIYAKU_ID, ")
            strSql.Append("          KY_SEQ, ")
            strSql.Append("          SOKIN_TAISHO_DATE ")
            strSql.Append("        FROM ")
            strSql.Append("          T_SOKINM TSM ")
            strSql.Append("        WHERE ")
            strSql.Append("          SAKUSEI_MOTO_KBN = 1 ")
            strSql.Append(strSqlWhere.ToString)
            strSql.Append("        ) TSM ")
            ' The rule row taken is the one for the same KEIYAKU_ID and KY_SEQ whose
            ' GYOMU_KIKAN_FROM to GYOMU_KIKAN_TO span holds SOKIN_TAISHO_DATE, with both ends
            ' excluded. An open GYOMU_KIKAN_TO is replaced by a far-future date. The rule's
            ' SOKINSAKI_KOUZA_SEQ decides which transfer the row belongs to.
            strSql.Append("      INNER JOIN T_SOKIN_RULE TSR ON TSM.KEIYAKU_ID = TSR.KEIYAKU_ID ")
            strSql.Append("                                 AND TSM.KY_SEQ = TSR.KY_SEQ ")
            strSql.Append("                                 AND TSM.SOKIN_TAISHO_DATE > TSR.GYOMU_KIKAN_FROM ")
            strSql.Append("                                 AND TSM.SOKIN_TAISHO_DATE < ISNULL(TSR.GYOMU_KIKAN_TO, '9999/12/31') ")
            strSql.Append("      GROUP BY ")
            strSql.Append("        TSM.SOKIN_TAISHO_DATE, ")
            strSql.Append("        TSM.OWNER_ID, ")
            strSql.Append("        TSR.SOKINSAKI_KOUZA_SEQ ")
            strSql.Append("      ) SUB ")
            ' The INNER JOIN drops transfers that have no T_SOKIN_RESULT row, so those add no fee.
            strSql.Append("      INNER JOIN T_SOKIN_RESULT TSRs ON SUB.SOKIN_TAISHO_DATE=TSRs.SOKIN_TAISHO_DATE ")
            strSql.Append("                                    AND SUB.OWNER_ID=TSRs.OWNER_ID ")
            strSql.Append("                                    AND SUB.SOKINSAKI_KOUZA_SEQ=TSRs.SOKINSAKI_KOUZA_SEQ ")
            strSql.Append("    ) SUB ")
            strSql.Append("  GROUP BY ")
            strSql.Append("    SUB.OWNER_ID, ")
            strSql.Append("    SUB.BUKKEN_ID ")
            strSql.Append("  ) SUB ")
            ' OWN_CLASS_CD = 1 half, grouped to BUKKEN_ID level with no room detail.
            strSql.Append("INNER JOIN T_BUKKEN TB ON SUB.BUKKEN_ID=TB.BUKKEN_ID ")
            strSql.Append("WHERE OWN_CLASS_CD = 1 ")
            ' An empty BUKKEN_NO leaves out both the filter and its parameter, which lists every
            ' BUKKEN_ID of the owner. The same test guards the second half and the parameter
            ' below, so the SQL text and the parameters always agree.
            If Not String.IsNullOrWhiteSpace(txtBukkenNo.Text) Then
                strSql.Append(" AND TB.BUKKEN_NO = @BUKKEN_NO ")
            End If
            strSql.Append("GROUP BY ")
            strSql.Append("  TB.BUKKEN_MEI,  ")
            strSql.Append("  SUB.BUKKEN_ID,  ")
            strSql.Append("  SUB.OWNER_ID  ")
            ' Second half: the same four branches, kept per ROOM_ID, for T_BUKKEN rows whose
            ' OWN_CLASS_CD is not 1.
            strSql.Append("UNION ALL ")
            strSql.Append("SELECT ")
            strSql.Append("  TB.BUKKEN_MEI,  ")
            strSql.Append("  TR.ROOM_NO,  ")
            strSql.Append("  SUB.BUKKEN_ID,  ")
            strSql.Append("  SUB.OWNER_ID,  ")
            strSql.Append("  SUB.ROOM_ID,  ")
            strSql.Append("  SUM(SUB.SOUKIN + SUB.HENKIN + SUB.KOUJO) AS SOKIN_GAKU,  ")
            strSql.Append("  SUM(SUB.FEE) AS FURIKOMI_FEE,  ")
            strSql.Append("  SUM(SUB.SOUKIN + SUB.HENKIN + SUB.KOUJO + SUB.FEE) AS FURIKOMI_GAKU ")
            strSql.Append("FROM ")
            strSql.Append("  ( ")
            strSql.Append("  SELECT ")
            strSql.Append("    TSM.BUKKEN_ID,  ")
            strSql.Append("    TSM.OWNER_ID,  ")
            strSql.Append("    TSM.ROOM_ID,  ")
            strSql.Append("    SUM(TSM.SOKIN_GAKU) AS SOUKIN,  ")
            strSql.Append("    0 AS HENKIN,  ")
            strSql.Append("    0 AS KOUJO,  ")
            strSql.Append("    0 AS FEE ")
            strSql.Append("  FROM ")
            strSql.Append("    T_SOKINM TSM ")
            strSql.Append("  WHERE ")
            strSql.Append("    SAKUSEI_MOTO_KBN=1 ")
            strSql.Append(strSqlWhere.ToString)
            strSql.Append("  GROUP BY ")
            strSql.Append("    TSM.BUKKEN_ID,  ")
            strSql.Append("    TSM.OWNER_ID,  ")
            strSql.Append("    TSM.ROOM_ID  ")
            strSql.Append("  UNION ALL ")
            strSql.Append("  SELECT ")
            strSql.Append("    TSM.BUKKEN_ID,  ")
            strSql.Append("    TSM.OWNER_ID,  ")
            strSql.Append("    TSM.ROOM_ID,  ")
            strSql.Append("    0 AS SOUKIN,  ")
            strSql.Append("    SUM(TSM.SOKIN_GAKU) AS HENKIN,  ")
            strSql.Append("    0 AS KOUJO,  ")
            strSql.Append("    0 AS FEE ")
            strSql.Append("  FROM ")
            strSql.Append("    T_SOKINM TSM ")
            strSql.Append("  WHERE ")
            strSql.Append("    SAKUSEI_MOTO_KBN=3 ")
            strSql.Append(strSqlWhere.ToString)
            strSql.Append("  GROUP BY ")
            strSql.Append("    TSM.BUKKEN_ID,  ")
            strSql.Append("    TSM.OWNER_ID,  ")
            strSql.Append("    TSM.ROOM_ID  ")
            strSql.Append("  UNION ALL ")
            strSql.Append("  SELECT ")
            strSql.Append("    TSM.BUKKEN_ID,  ")
            strSql.Append("    TSM.OWNER_ID,  ")
            strSql.Append("    TSM.ROOM_ID,  ")
            strSql.Append("    0 AS SOUKIN,  ")
            strSql.Append("    0 AS HENKIN,  ")
            strSql.Append("    SUM(TSM.SOKIN_GAKU) AS KOUJO,  ")
            strSql.Append("    0 AS FEE ")
            strSql.Append("  FROM ")
            strSql.Append("    T_SOKINM TSM ")
            strSql.Append("  WHERE ")
            strSql.Append("    SAKUSEI_MOTO_KBN=2 ")
            strSql.Append(strSqlWhere.ToString)
            strSql.Append("  GROUP BY ")
            strSql.Append("    TSM.BUKKEN_ID,  ")
            strSql.Append("    TSM.OWNER_ID,  ")
            strSql.Append("    TSM.ROOM_ID  ")
            strSql.Append("  UNION ")
            strSql.Append("    ALL ")
            strSql.Append("  SELECT ")
            strSql.Append("    SUB.BUKKEN_ID, ")
            strSql.Append("    SUB.OWNER_ID, ")
            strSql.Append("    SUB.ROOM_ID, ")
            strSql.Append("    0 AS SOUKIN, ")
            strSql.Append("    0 AS HENKIN, ")
            strSql.Append("    0 AS KOUJO, ")
            strSql.Append("    SUM(FEE) AS FEE ")
            strSql.Append("  FROM ")
            strSql.Append("    ( ")
            strSql.Append("    SELECT ")
            strSql.Append("      FORMAT    (SUB.SOKIN_TAISHO_DATE,  'yyyy年MM月') AS SOKIN_YM, ")
            strSql.Append("      SUB.OWNER_ID, ")
            strSql.Append("      SUB.BUKKEN_ID, ")
            strSql.Append("      SUB.ROOM_ID, ")
            strSql.Append("      TSRs.FURIKOMI_FEE AS FEE ")
            strSql.Append("    FROM ")
            strSql.Append("      ( ")
            strSql.Append("      SELECT ")
            strSql.Append("        TSM.SOKIN_TAISHO_DATE, ")
            strSql.Append("        TSM.OWNER_ID, ")
            strSql.Append("        MIN(TSM.BUKKEN_ID) AS BUKKEN_ID, ")
            ' Here a transfer's fee is also carried by the lowest ROOM_ID in its group, so one
            ' room row per transfer shows it.
            strSql.Append("        MIN(TSM.ROOM_ID) AS ROOM_ID, ")
            strSql.Append("        TSR.SOKINSAKI_KOUZA_SEQ ")
            strSql.Append("      FROM ")
            strSql.Append("        ( ")
            strSql.Append("        SELECT DISTINCT ")
            strSql.Append("          BUKKEN_ID, ")
            strSql.Append("          OWNER_ID, ")
            strSql.Append("          ROOM_ID, ")
            strSql.Append("          KEIYAKU_ID, ")
            strSql.Append("          KY_SEQ, ")
            strSql.Append("          SOKIN_TAISHO_DATE ")
            strSql.Append("        FROM ")
            strSql.Append("          T_SOKINM TSM ")
            strSql.Append("        WHERE ")
            strSql.Append("          SAKUSEI_MOTO_KBN = 1 ")
            strSql.Append(strSqlWhere.ToString)
            strSql.Append("        ) TSM ")
            strSql.Append("      INNER JOIN T_SOKIN_RULE TSR ON TSM.KEIYAKU_ID = TSR.KEIYAKU_ID ")
            strSql.Append("                                 AND TSM.KY_SEQ = TSR.KY_SEQ ")
            strSql.Append("                                 AND TSM.SOKIN_TAISHO_DATE > TSR.GYOMU_KIKAN_FROM ")
            strSql.Append("                                 AND TSM.SOKIN_TAISHO_DATE < ISNULL(TSR.GYOMU_KIKAN_TO, '9999/12/31') ")
            strSql.Append("      GROUP BY ")
            strSql.Append("        TSM.SOKIN_TAISHO_DATE, ")
            strSql.Append("        TSM.OWNER_ID, ")
            strSql.Append("        TSR.SOKINSAKI_KOUZA_SEQ ")
            strSql.Append("      ) SUB ")
            strSql.Append("      INNER JOIN T_SOKIN_RESULT TSRs ON SUB.SOKIN_TAISHO_DATE=TSRs.SOKIN_TAISHO_DATE ")
            strSql.Append("                                    AND SUB.OWNER_ID=TSRs.OWNER_ID ")
            strSql.Append("                                    AND SUB.SOKINSAKI_KOUZA_SEQ=TSRs.SOKINSAKI_KOUZA_SEQ ")
            strSql.Append("    ) SUB ")
            strSql.Append("  GROUP BY ")
            strSql.Append("    SUB.OWNER_ID, ")
            strSql.Append("    SUB.BUKKEN_ID, ")
            strSql.Append("    SUB.ROOM_ID ")
            strSql.Append("  ) SUB ")
            strSql.Append("INNER JOIN T_BUKKEN TB ON SUB.BUKKEN_ID=TB.BUKKEN_ID ")
            ' LEFT JOIN keeps the row even when T_ROOM has no match; ROOM_NO is then NULL.
            strSql.Append("LEFT JOIN T_ROOM TR ON SUB.ROOM_ID = TR.ROOM_ID AND SUB.BUKKEN_ID = TR.BUKKEN_ID ")
            strSql.Append("WHERE OWN_CLASS_CD <> 1 ")
            If Not String.IsNullOrWhiteSpace(txtBukkenNo.Text) Then
                strSql.Append(" AND TB.BUKKEN_NO = @BUKKEN_NO ")
            End If
            strSql.Append("GROUP BY ")
            strSql.Append("  TB.BUKKEN_MEI,  ")
            strSql.Append("  TR.ROOM_NO,  ")
            strSql.Append("  SUB.BUKKEN_ID,  ")
            strSql.Append("  SUB.OWNER_ID,  ")
            strSql.Append("  SUB.ROOM_ID  ")
            ' The ORDER BY applies to the whole UNION ALL, so rows from both halves are
            ' interleaved by BUKKEN_ID and OWNER_ID.
            strSql.Append("ORDER BY  SUB.BUKKEN_ID, SUB.OWNER_ID, ROOM_ID ")

            CommonMdl.AddParamDataTable(sDataTable, "@OWNER_ID", SqlDbType.Int, txtOWNER_ID.Text)
            If Not String.IsNullOrWhiteSpace(txtBukkenNo.Text) Then
                CommonMdl.AddParamDataTable(sDataTable, "@BUKKEN_NO", SqlDbType.Int, txtBukkenNo.Text)
            End If
            ' CDate of the entered text with "/01" appended gives the first day of the searched
            ' month. A value it cannot read throws and is reported by the Catch.
            dtmSDate = CDate(txtSokinDate.Text + "/01")
            ' The window is the searched month and the eleven before it, sent as yyyy/MM/dd text.
            ' For a searched month of March, it runs from the first of April a year earlier to the
            ' last of March. AddMonths(+1).AddDays(-1) gives the last day whatever the month's
            ' length.
            CommonMdl.AddParamDataTable(sDataTable, "@SOKINYOTEI_FROM", SqlDbType.VarChar, Format(dtmSDate.AddMonths(-11), "yyyy/MM/dd"))
            CommonMdl.AddParamDataTable(sDataTable, "@SOKINYOTEI_TO", SqlDbType.VarChar, Format(dtmSDate.AddMonths(+1).AddDays(-1), "yyyy/MM/dd"))

            Cursor.Current = Cursors.WaitCursor

            '検索実行
            If sDataTable.Rows.Count = 0 Then
                sDataTable = CommonMdl.GetDataTable(strSql.ToString)
                strCmdTxt = strSql.ToString
            Else
                sDataTable = CommonMdl.GetDataTable(strSql.ToString, sDataTable)
                ' With parameters, the logged text is the one CommonMdl builds with the values
                ' filled in.
                strCmdTxt = CommonMdl.mdlCommandTextWithParameters
            End If
            MyLog.Info(strCmdTxt)

            '実行結果
            If sDataTable.Rows.Count > 0 Then
                'データグリッドビューにデータセット
                dgvBukkenSokinList.DataSource = sDataTable
                ' Stored only after a successful bind; the breakdown and the report read it, so an
                ' empty or failed search leaves the previous month in place.
                _dtmSearchSokinDate = dtmSDate

            Else
                '操作ログ(データ無し)
                If Not CommonMdl.FuncOperationLog(CommonMdl.CreateOperationLog(0, _strDefaultFormText, "表示するデータがありません。")) Then
                    Exit Sub
                End If

                ' Both grids are emptied so that no breakdown from an earlier search stays beside
                ' an empty summary.
                CommonMdl.ClearDataGridList(dgvBukkenSokinList.DataSource)
                CommonMdl.ClearDataGridList(dgvNenkanSokinList.DataSource)

                'データ無しメッセージを表示する
                clsMsg.DispMsg("I0001", _strDefaultFormText)

                '再検索ボタンと入力項目のEnable設定
                btnCsv.Enabled = False
                btnOutput.Enabled = False
                dgvBukkenSokinList.Enabled = False
                dgvNenkanSokinList.Enabled = False

                Exit Sub
            End If

            ' Order matters here. Binding raised SelectionChanged while blnSearch was True, so it
            ' was ignored. Clearing the flag before selecting row 0 lets that selection load the
            ' breakdown with the month just stored.
            dgvBukkenSokinList.ClearSelection()
            blnSearch = False
            dgvBukkenSokinList.Rows(0).Selected = True
            dgvBukkenSokinList.Enabled = True

            '操作ログ(データ取得件数)
            strCmdTxt = CStr(sDataTable.Rows.Count) + "件取得"
            If Not CommonMdl.FuncOperationLog(CommonMdl.CreateOperationLog(0, _strDefaultFormText, strCmdTxt)) Then
                Exit Sub
            End If

        Catch ex As Exception
            ' Any failure in building, running or binding lands here; Finally still clears
            ' blnSearch and restores the cursor.
            clsMsg.DispMsg("E0028", _strDefaultFormText, "物件情報の取得")
            MyLog.Error(ex.Message)
        Finally
            blnSearch = False

            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Loads the twelve-month breakdown for the current dgvBukkenSokinList row. The result has
    ''' month rows ORD 1 to 12, oldest to the searched month, plus a total row with ORD 99. Its
    ''' columns are RENTn, HENKINn, KOJOn, FEE and TOTAL, so the item columns must exist first, and
    ''' the first run builds them.
    ''' </summary>
    Private Sub dgvBukkenSokinList_SelectionChanged(sender As Object, e As EventArgs) Handles dgvBukkenSokinList.SelectionChanged
        'メッセージクラス
        Dim clsMsg As New CommonMsg

        Dim strSql As New Text.StringBuilder

        Dim strCmdTxt As String
        Dim sDataTable As DataTable
        Dim sDataTable2 As DataTable

        Dim MyLog As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim intBukkenID As Integer
        Dim intRoomID As Integer
        Dim dtmSDate As DateTime = New DateTime


        'CONFIGファイル設定ファイル内の「log4net.csLogLVL key="ログレベル設定値"」を取得する
        CommonMdl.CreateCustomLog(_log4netLogName)
        ' Skips events raised while BtnSearch_Click rebinds the grid, and events with no current
        ' row.
        If blnSearch Then Exit Sub
        If dgvBukkenSokinList.CurrentRow Is Nothing Then Exit Sub

        '操作ログ(開始)
        If Not CommonMdl.FuncOperationLog(CommonMdl.CreateOperationLog(0, _strDefaultFormText, "年間送金情報抽出処理開始")) Then Exit Sub
        ' One-time column setup; _flgFirst stays False on failure, so the next selection tries
        ' again.
        If Not _flgFirst Then
            Dim blnResult As Boolean = False
            ' blnResult starts False, so the test means 'getNyukinItem returned True'. insCol runs
            ' only then, and the method leaves when either step returns False.
            If blnResult <> getNyukinItem() Then
                blnResult = insCol()
            End If
            If Not blnResult Then
                Exit Sub
            End If
        End If


        Try
            Cursor.Current = Cursors.WaitCursor


            '検索準備
            sDataTable = CommonMdl.CreateParamDataTable

            ' The SQL is rebuilt on every selection because the item columns come from _col and
            ' the room filters depend on the current row.
            strSql.Append("SELECT ")
            strSql.Append("    AA.ORD, ")
            ' Scalar subqueries repeat the BUKKEN_MEI, ROOM_NO and OWNER_MEI of the selected row
            ' on every result row.
            strSql.Append("    (SELECT BUKKEN_MEI FROM T_BUKKEN WHERE BUKKEN_ID = @BUKKEN_ID) AS BUKKEN_MEI, ")
            strSql.Append("    (SELECT ROOM_NO FROM T_ROOM WHERE BUKKEN_ID = @BUKKEN_ID AND ROOM_ID = @ROOM_ID) AS ROOM_NO, ")
            strSql.Append("    (SELECT OWNER_MEI FROM M_OWNER WHERE OWNER_ID = @OWNER_ID) AS OWNER_MEI, ")
            strSql.Append("    AA.SOKIN_YM, ")
            ' Item columns are listed RENT, then HENKIN, then KOJO, matching the grid order from
            ' insCol. Because of the suffix numbering, the HENKIN numbers come after the KOJO
            ' numbers.
            For lngIdx = 1 To _col(0)
                strSql.Append("    RENT" & lngIdx & ", ")
            Next
            For lngIdx = (_col(0) + _col(2)) + 1 To (_col(0) + _col(1) + _col(2))
                strSql.Append("    HENKIN" & lngIdx & ", ")
            Next
            For lngIdx = (_col(0) + 1) To _col(0) + _col(2)
                strSql.Append("    KOJO" & lngIdx & ", ")
            Next
            ' The month TOTAL is recomputed here from the item sums plus BB.FEE, because the FEE
            ' coming through AA is always 0: MakeSQL and MakeTotalSQL only write 0 AS FEE.
            strSql.Append("    IsNull(BB.FEE,0) AS FEE, (")
            ' Summed in suffix order: suffixes up to _col(0) as RENT, up to _col(0)+_col(2) as
            ' KOJO, and the rest as HENKIN. Each item column is added once, whatever its display
            ' place.
            For intHenkinIdx = 1 To _col(0) + _col(1) + _col(2)
                If intHenkinIdx <= _col(0) Then
                    strSql.Append("    RENT" & intHenkinIdx & " +  ")

                ElseIf intHenkinIdx <= (_col(0) + _col(2)) Then
                    strSql.Append("    KOJO" & intHenkinIdx & " +  ")
                Else
                    strSql.Append("    HENKIN" & intHenkinIdx & " +  ")
                End If
            Next
            strSql.Append("    IsNull(BB.FEE,0)) AS TOTAL ")
            strSql.Append("FROM ")
            strSql.Append("( ")
            ' AA is the twelve month rows, each summed to one row per ORD, united with the single
            ' total row from MakeTotalSQL.
            strSql.Append("SELECT ")
            strSql.Append("    ORD, ")
            strSql.Append("    SOKIN_YM, ")
            For lngIdx = 1 To _col(0)
                strSql.Append("    SUM(RENT" & lngIdx & ") AS RENT" & lngIdx & ", ")
            Next
            For lngIdx = (_col(0) + _col(2)) + 1 To (_col(0) + _col(1) + _col(2))
                strSql.Append("    SUM(HENKIN" & lngIdx & ") AS HENKIN" & lngIdx & ", ")
            Next
            For lngIdx = (_col(0) + 1) To _col(0) + _col(2)
                strSql.Append("    SUM(KOJO" & lngIdx & ") AS KOJO" & lngIdx & ", ")
            Next
            strSql.Append("    (")
            For intHenkinIdx = 1 To _col(0) + _col(1) + _col(2)
                If intHenkinIdx <= _col(0) Then
                    strSql.Append("    SUM(RENT" & intHenkinIdx & ") +  ")

                ElseIf intHenkinIdx <= (_col(0) + _col(2)) Then
                    strSql.Append("    SUM(KOJO" & intHenkinIdx & ") +  ")
                Else
                    strSql.Append("    SUM(HENKIN" & intHenkinIdx & ") +  ")
                End If
            Next
            strSql.Append("    SUM(FEE)) AS TOTAL ")
            strSql.Append("FROM ")
            strSql.Append("( ")
            ' One block per month, twelve in all, identical except for ORD and the pair of date
            ' parameters.
            strSql.Append("    SELECT A.SOKIN_YM, ")
            For lngIdx = 1 To _col(0)
                strSql.Append("    RENT" & lngIdx & ", ")
            Next
            For lngIdx = (_col(0) + _col(2)) + 1 To (_col(0) + _col(1) + _col(2))
                strSql.Append("    HENKIN" & lngIdx & ", ")
            Next
            For lngIdx = (_col(0) + 1) To _col(0) + _col(2)
                strSql.Append("    KOJO" & lngIdx & ", ")
            Next
            strSql.Append("    FEE, 1 AS ORD ")
            strSql.Append("    FROM ")
            ' A is a one-row table holding the month label built from the month's first day, so
            ' the month appears even when it has no T_SOKINM rows.
            strSql.Append("      (SELECT FORMAT(CONVERT(DATETIME, @KENSAKUBI_FROM_1),'yyyy年MM月') AS SOKIN_YM) A ")
            ' LEFT JOIN keeps that row. With no matching B rows the item columns are NULL, and the
            ' SUM in the GROUP BY leaves them NULL, which chkNyukinItem treats as empty.
            strSql.Append("       LEFT JOIN ")
            strSql.Append("        ( ")
            ' MakeSQL picks rows by SOKIN_YOTEI_DATE inside this month's window and labels them
            ' with that same month, so every row in the window counts here.
            strSql.Append(MakeSQL("@KENSAKUBI_FROM_1", "@KENSAKUBI_TO_1"))
            strSql.Append("      ) B ON A.SOKIN_YM = B.SOKIN_YM ")
            strSql.Append("    UNION ALL ")
            strSql.Append("    SELECT A.SOKIN_YM, ")
            For lngIdx = 1 To _col(0)
                strSql.Append("    RENT" & lngIdx & ", ")
            Next
            For lngIdx = (_col(0) + _col(2)) + 1 To (_col(0) + _col(1) + _col(2))
                strSql.Append("    HENKIN" & lngIdx & ", ")
            Next
            For lngIdx = (_col(0) + 1) To _col(0) + _col(2)
                strSql.Append("    KOJO" & lngIdx & ", ")
            Next
            strSql.Append("    FEE, 2 AS ORD ")
            strSql.Append("    FROM ")
            strSql.Append("      (SELECT FORMAT(CONVERT(DATETIME, @KENSAKUBI_FROM2),'yyyy年MM月') AS SOKIN_YM) A ")
            strSql.Append("       LEFT JOIN ")
            strSql.Append("        ( ")
            strSql.Append(MakeSQL("@KENSAKUBI_FROM2", "@KENSAKUBI_TO2"))
            strSql.Append("      ) B ON A.SOKIN_YM = B.SOKIN_YM ")
            strSql.Append("    UNION ALL ")
            strSql.Append("    SELECT A.SOKIN_YM, ")
            For lngIdx = 1 To _col(0)
                strSql.Append("    RENT" & lngIdx & ", ")
            Next
            For lngIdx = (_col(0) + _col(2)) + 1 To (_col(0) + _col(1) + _col(2))
                strSql.Append("    HENKIN" & lngIdx & ", ")
            Next
            For lngIdx = (_col(0) + 1) To _col(0) + _col(2)
                strSql.Append("    KOJO" & lngIdx & ", ")
            Next
            strSql.Append("    FEE, 3 AS ORD ")
            strSql.Append("    FROM ")
            strSql.Append("      (SELECT FORMAT(CONVERT(DATETIME, @KENSAKUBI_FROM3),'yyyy年MM月') AS SOKIN_YM) A ")
            strSql.Append("       LEFT JOIN ")
            strSql.Append("        ( ")
            strSql.Append(MakeSQL("@KENSAKUBI_FROM3", "@KENSAKUBI_TO3"))
            strSql.Append("      ) B ON A.SOKIN_YM = B.SOKIN_YM ")
            strSql.Append("    UNION ALL ")
            strSql.Append("    SELECT A.SOKIN_YM, ")
            For lngIdx = 1 To _col(0)
                strSql.Append("    RENT" & lngIdx & ", ")
            Next
            For lngIdx = (_col(0) + _col(2)) + 1 To (_col(0) + _col(1) + _col(2))
                strSql.Append("    HENKIN" & lngIdx & ", ")
            Next
            For lngIdx = (_col(0) + 1) To _col(0) + _col(2)
                strSql.Append("    KOJO" & lngIdx & ", ")
            Next
            strSql.Append("    FEE, 4 AS ORD ")
            strSql.Append("    FROM ")
            strSql.Append("      (SELECT FORMAT(CONVERT(DATETIME, @KENSAKUBI_FROM4),'yyyy年MM月') AS SOKIN_YM) A ")
            strSql.Append("       LEFT JOIN ")
            strSql.Append("        ( ")
            strSql.Append(MakeSQL("@KENSAKUBI_FROM4", "@KENSAKUBI_TO4"))
            strSql.Append("      ) B ON A.SOKIN_YM = B.SOKIN_YM ")
            strSql.Append("    UNION ALL ")
            strSql.Append("    SELECT A.SOKIN_YM, ")
            For lngIdx = 1 To _col(0)
                strSql.Append("    RENT" & lngIdx & ", ")
            Next
            For lngIdx = (_col(0) + _col(2)) + 1 To (_col(0) + _col(1) + _col(2))
                strSql.Append("    HENKIN" & lngIdx & ", ")
            Next
            For lngIdx = (_col(0) + 1) To _col(0) + _col(2)
                strSql.Append("    KOJO" & lngIdx & ", ")
            Next
            strSql.Append("    FEE, 5 AS ORD ")
            strSql.Append("    FROM ")
            strSql.Append("      (SELECT FORMAT(CONVERT(DATETIME, @KENSAKUBI_FROM5),'yyyy年MM月') AS SOKIN_YM) A ")
            strSql.Append("       LEFT JOIN ")
            strSql.Append("        ( ")
            strSql.Append(MakeSQL("@KENSAKUBI_FROM5", "@KENSAKUBI_TO5"))
            strSql.Append("      ) B ON A.SOKIN_YM = B.SOKIN_YM ")
            strSql.Append("    UNION ALL ")
            strSql.Append("    SELECT A.SOKIN_YM, ")
            For lngIdx = 1 To _col(0)
                strSql.Append("    RENT" & lngIdx & ", ")
            Next
            For lngIdx = (_col(0) + _col(2)) + 1 To (_col(0) + _col(1) + _col(2))
                strSql.Append("    HENKIN" & lngIdx & ", ")
            Next
            For lngIdx = (_col(0) + 1) To _col(0) + _col(2)
                strSql.Append("    KOJO" & lngIdx & ", ")
            Next
            strSql.Append("    FEE, 6 AS ORD ")
            strSql.Append("    FROM ")
            strSql.Append("      (SELECT FORMAT(CONVERT(DATETIME, @KENSAKUBI_FROM6),'yyyy年MM月') AS SOKIN_YM) A ")
            strSql.Append("       LEFT JOIN ")
            strSql.Append("        ( ")
            strSql.Append(MakeSQL("@KENSAKUBI_FROM6", "@KENSAKUBI_TO6"))
            strSql.Append("      ) B ON A.SOKIN_YM = B.SOKIN_YM ")
            strSql.Append("    UNION ALL ")
            strSql.Append("    SELECT A.SOKIN_YM, ")
            For lngIdx = 1 To _col(0)
                strSql.Append("    RENT" & lngIdx & ", ")
            Next
            For lngIdx = (_col(0) + _col(2)) + 1 To (_col(0) + _col(1) + _col(2))
                strSql.Append("    HENKIN" & lngIdx & ", ")
            Next
            For lngIdx = (_col(0) + 1) To _col(0) + _col(2)
                strSql.Append("    KOJO" & lngIdx & ", ")
            Next
            strSql.Append("    FEE, 7 AS ORD ")
            strSql.Append("    FROM ")
            strSql.Append("      (SELECT FORMAT(CONVERT(DATETIME, @KENSAKUBI_FROM7),'yyyy年MM月') AS SOKIN_YM) A ")
            strSql.Append("       LEFT JOIN ")
            strSql.Append("        ( ")
            strSql.Append(MakeSQL("@KENSAKUBI_FROM7", "@KENSAKUBI_TO7"))
            strSql.Append("      ) B ON A.SOKIN_YM = B.SOKIN_YM ")
            strSql.Append("    UNION ALL ")
            strSql.Append("    SELECT A.SOKIN_YM, ")
            For lngIdx = 1 To _col(0)
                strSql.Append("    RENT" & lngIdx & ", ")
            Next
            For lngIdx = (_col(0) + _col(2)) + 1 To (_col(0) + _col(1) + _col(2))
                strSql.Append("    HENKIN" & lngIdx & ", ")
            Next
            For lngIdx = (_col(0) + 1) To _col(0) + _col(2)
                strSql.Append("    KOJO" & lngIdx & ", ")
            Next
            strSql.Append("    FEE, 8 AS ORD ")
            strSql.Append("    FROM ")
            strSql.Append("      (SELECT FORMAT(CONVERT(DATETIME, @KENSAKUBI_FROM8),'yyyy年MM月') AS SOKIN_YM) A ")
            strSql.Append("       LEFT JOIN ")
            strSql.Append("        ( ")
            strSql.Append(MakeSQL("@KENSAKUBI_FROM8", "@KENSAKUBI_TO8"))
            strSql.Append("      ) B ON A.SOKIN_YM = B.SOKIN_YM ")
            strSql.Append("    UNION ALL ")
            strSql.Append("    SELECT A.SOKIN_YM, ")
            For lngIdx = 1 To _col(0)
                strSql.Append("    RENT" & lngIdx & ", ")
            Next
            For lngIdx = (_col(0) + _col(2)) + 1 To (_col(0) + _col(1) + _col(2))
                strSql.Append("    HENKIN" & lngIdx & ", ")
            Next
            For lngIdx = (_col(0) + 1) To _col(0) + _col(2)
                strSql.Append("    KOJO" & lngIdx & ", ")
            Next
            strSql.Append("    FEE, 9 AS ORD ")
            strSql.Append("    FROM ")
            strSql.Append("      (SELECT FORMAT(CONVERT(DATETIME, @KENSAKUBI_FROM9),'yyyy年MM月') AS SOKIN_YM) A ")
            strSql.Append("       LEFT JOIN ")
            strSql.Append("        ( ")
            strSql.Append(MakeSQL("@KENSAKUBI_FROM9", "@KENSAKUBI_TO9"))
            strSql.Append("      ) B ON A.SOKIN_YM = B.SOKIN_YM ")
            strSql.Append("    UNION ALL ")
            strSql.Append("    SELECT A.SOKIN_YM, ")
            For lngIdx = 1 To _col(0)
                strSql.Append("    RENT" & lngIdx & ", ")
            Next
            For lngIdx = (_col(0) + _col(2)) + 1 To (_col(0) + _col(1) + _col(2))
                strSql.Append("    HENKIN" & lngIdx & ", ")
            Next
            For lngIdx = (_col(0) + 1) To _col(0) + _col(2)
                strSql.Append("    KOJO" & lngIdx & ", ")
            Next
            strSql.Append("    FEE, 10 AS ORD ")
            strSql.Append("    FROM ")
            strSql.Append("      (SELECT FORMAT(CONVERT(DATETIME, @KENSAKUBI_FROM1_0),'yyyy年MM月') AS SOKIN_YM) A ")
            strSql.Append("       LEFT JOIN ")
            strSql.Append("        ( ")
            strSql.Append(MakeSQL("@KENSAKUBI_FROM1_0", "@KENSAKUBI_TO1_0"))
            strSql.Append("      ) B ON A.SOKIN_YM = B.SOKIN_YM ")
            strSql.Append("    UNION ALL ")
            strSql.Append("    SELECT A.SOKIN_YM, ")
            For lngIdx = 1 To _col(0)
                strSql.Append("    RENT" & lngIdx & ", ")
            Next
            For lngIdx = (_col(0) + _col(2)) + 1 To (_col(0) + _col(1) + _col(2))
                strSql.Append("    HENKIN" & lngIdx & ", ")
            Next
            For lngIdx = (_col(0) + 1) To _col(0) + _col(2)
                strSql.Append("    KOJO" & lngIdx & ", ")
            Next
            strSql.Append("    FEE, 11 AS ORD ")
            strSql.Append("    FROM ")
            strSql.Append("      (SELECT FORMAT(CONVERT(DATETIME, @KENSAKUBI_FROM1_1),'yyyy年MM月') AS SOKIN_YM) A ")
            strSql.Append("       LEFT JOIN ")
            strSql.Append("        ( ")
            strSql.Append(MakeSQL("@KENSAKUBI_FROM1_1", "@KENSAKUBI_TO1_1"))
            strSql.Append("      ) B ON A.SOKIN_YM = B.SOKIN_YM ")
            strSql.Append("    UNION ALL ")
            strSql.Append("    SELECT A.SOKIN_YM, ")
            For lngIdx = 1 To _col(0)
                strSql.Append("    RENT" & lngIdx & ", ")
            Next
            For lngIdx = (_col(0) + _col(2)) + 1 To (_col(0) + _col(1) + _col(2))
                strSql.Append("    HENKIN" & lngIdx & ", ")
            Next
            For lngIdx = (_col(0) + 1) To _col(0) + _col(2)
                strSql.Append("    KOJO" & lngIdx & ", ")
            Next
            strSql.Append("    FEE, 12 AS ORD ")
            strSql.Append("    FROM ")
            strSql.Append("      (SELECT FORMAT(CONVERT(DATETIME, @KENSAKUBI_FROM1_2),'yyyy年MM月') AS SOKIN_YM) A ")
            strSql.Append("       LEFT JOIN ")
            strSql.Append("        ( ")
            strSql.Append(MakeSQL("@KENSAKUBI_FROM1_2", "@KENSAKUBI_TO1_2"))
            strSql.Append("      ) B ON A.SOKIN_YM = B.SOKIN_YM ")
            strSql.Append("    ) SUB ")
            ' Each month block yields at least one row, from A. Grouping by SOKIN_YM and ORD folds
            ' several B rows into one, so there is exactly one row for each ORD from 1 to 12.
            strSql.Append("GROUP BY SOKIN_YM, ORD ")
            ' UNION pairs columns by position, so MakeTotalSQL must list ORD, SOKIN_YM, the item
            ' sums in the same order, and TOTAL. Its ORD of 99 keeps it apart from the month rows.
            strSql.Append("UNION ")
            ' The total covers the whole window in one pass, from the first day of ORD 1 to the
            ' last day of ORD 12. It therefore equals the sum of the twelve month windows, which
            ' tile the same span.
            strSql.Append(MakeTotalSQL("@KENSAKUBI_FROM_1", "@KENSAKUBI_TO1_2"))
            strSql.Append(") AA ")
            strSql.Append("LEFT JOIN ")
            strSql.Append("( ")
            strSql.Append(MakeFeeSQL("@KENSAKUBI_FROM_1", "@KENSAKUBI_TO1_2"))
            ' This joins on ORD only. MakeFeeSQL numbers each month's fee by its
            ' SOKIN_TAISHO_DATE month counted from @KENSAKUBI_FROM_1, so it goes to that month's
            ' row. Its 99 row, labelled 'TOTAL', meets the '※※ 合計 ※※' row.
            strSql.Append(") BB ON AA.ORD = BB.ORD ")
            ' With ORD 1 to 12 and then 99, row index 12 is the total row; SetDGVCellStyle relies
            ' on that.
            strSql.Append("ORDER BY  ORD ")

            ' The owner comes from the selected row, so it is the owner the list was searched
            ' for.
            CommonMdl.AddParamDataTable(sDataTable, "@OWNER_ID", SqlDbType.Int, CType(dgvBukkenSokinList.CurrentRow.Cells("colOwner_ID").Value, Integer))
            ' The ids come from the current summary row. A ROOM_ID of 0 marks a row of the
            ' OWN_CLASS_CD = 1 half and turns the room filters off in MakeSQL, MakeTotalSQL and
            ' MakeFeeSQL.
            intBukkenID = CType(dgvBukkenSokinList.CurrentRow.Cells("colBukken_ID").Value, Integer)
            CommonMdl.AddParamDataTable(sDataTable, "@BUKKEN_ID", SqlDbType.Int, intBukkenID)
            intRoomID = CType(dgvBukkenSokinList.CurrentRow.Cells("colRoom_ID").Value, Integer)
            CommonMdl.AddParamDataTable(sDataTable, "@ROOM_ID", SqlDbType.Int, intRoomID)
            ' The month the list was searched for, as a first-of-month date.
            dtmSDate = _dtmSearchSokinDate
            ' Twelve from/to pairs, one per ORD, each the first and last day of a month counted
            ' back from _dtmSearchSokinDate. ORD 1 is eleven months back and ORD 12 is the
            ' searched month. For a searched month of March, @KENSAKUBI_FROM_1 is the first of
            ' April a year earlier and @KENSAKUBI_TO_1 the last of April.
            CommonMdl.AddParamDataTable(sDataTable, "@KENSAKUBI_FROM_1", SqlDbType.VarChar, Format(dtmSDate.AddMonths(-11), "yyyy/MM/01"))
            CommonMdl.AddParamDataTable(sDataTable, "@KENSAKUBI_TO_1", SqlDbType.VarChar, Format(dtmSDate.AddMonths(-10).AddDays(-1), "yyyy/MM/dd"))
            CommonMdl.AddParamDataTable(sDataTable, "@KENSAKUBI_FROM2", SqlDbType.VarChar, Format(dtmSDate.AddMonths(-10), "yyyy/MM/01"))
            CommonMdl.AddParamDataTable(sDataTable, "@KENSAKUBI_TO2", SqlDbType.VarChar, Format(dtmSDate.AddMonths(-9).AddDays(-1), "yyyy/MM/dd"))
            CommonMdl.AddParamDataTable(sDataTable, "@KENSAKUBI_FROM3", SqlDbType.VarChar, Format(dtmSDate.AddMonths(-9), "yyyy/MM/01"))
            CommonMdl.AddParamDataTable(sDataTable, "@KENSAKUBI_TO3", SqlDbType.VarChar, Format(dtmSDate.AddMonths(-8).AddDays(-1), "yyyy/MM/dd"))
            CommonMdl.AddParamDataTable(sDataTable, "@KENSAKUBI_FROM4", SqlDbType.VarChar, Format(dtmSDate.AddMonths(-8), "yyyy/MM/01"))
            CommonMdl.AddParamDataTable(sDataTable, "@KENSAKUBI_TO4", SqlDbType.VarChar, Format(dtmSDate.AddMonths(-7).AddDays(-1), "yyyy/MM/dd"))
            CommonMdl.AddParamDataTable(sDataTable, "@KENSAKUBI_FROM5", SqlDbType.VarChar, Format(dtmSDate.AddMonths(-7), "yyyy/MM/01"))
            CommonMdl.AddParamDataTable(sDataTable, "@KENSAKUBI_TO5", SqlDbType.VarChar, Format(dtmSDate.AddMonths(-6).AddDays(-1), "yyyy/MM/dd"))
            CommonMdl.AddParamDataTable(sDataTable, "@KENSAKUBI_FROM6", SqlDbType.VarChar, Format(dtmSDate.AddMonths(-6), "yyyy/MM/01"))
            CommonMdl.AddParamDataTable(sDataTable, "@KENSAKUBI_TO6", SqlDbType.VarChar, Format(dtmSDate.AddMonths(-5).AddDays(-1), "yyyy/MM/dd"))
            CommonMdl.AddParamDataTable(sDataTable, "@KENSAKUBI_FROM7", SqlDbType.VarChar, Format(dtmSDate.AddMonths(-5), "yyyy/MM/01"))
            CommonMdl.AddParamDataTable(sDataTable, "@KENSAKUBI_TO7", SqlDbType.VarChar, Format(dtmSDate.AddMonths(-4).AddDays(-1), "yyyy/MM/dd"))
            CommonMdl.AddParamDataTable(sDataTable, "@KENSAKUBI_FROM8", SqlDbType.VarChar, Format(dtmSDate.AddMonths(-4), "yyyy/MM/01"))
            CommonMdl.AddParamDataTable(sDataTable, "@KENSAKUBI_TO8", SqlDbType.VarChar, Format(dtmSDate.AddMonths(-3).AddDays(-1), "yyyy/MM/dd"))
            CommonMdl.AddParamDataTable(sDataTable, "@KENSAKUBI_FROM9", SqlDbType.VarChar, Format(dtmSDate.AddMonths(-3), "yyyy/MM/01"))
            CommonMdl.AddParamDataTable(sDataTable, "@KENSAKUBI_TO9", SqlDbType.VarChar, Format(dtmSDate.AddMonths(-2).AddDays(-1), "yyyy/MM/dd"))
            CommonMdl.AddParamDataTable(sDataTable, "@KENSAKUBI_FROM1_0", SqlDbType.VarChar, Format(dtmSDate.AddMonths(-2), "yyyy/MM/01"))
            CommonMdl.AddParamDataTable(sDataTable, "@KENSAKUBI_TO1_0", SqlDbType.VarChar, Format(dtmSDate.AddMonths(-1).AddDays(-1), "yyyy/MM/dd"))
            CommonMdl.AddParamDataTable(sDataTable, "@KENSAKUBI_FROM1_1", SqlDbType.VarChar, Format(dtmSDate.AddMonths(-1), "yyyy/MM/01"))
            ' The day before the searched month's first day, which is the last day of the month
            ' before.
            CommonMdl.AddParamDataTable(sDataTable, "@KENSAKUBI_TO1_1", SqlDbType.VarChar, Format(dtmSDate.AddDays(-1), "yyyy/MM/dd"))
            CommonMdl.AddParamDataTable(sDataTable, "@KENSAKUBI_FROM1_2", SqlDbType.VarChar, Format(dtmSDate, "yyyy/MM/01"))
            ' AddMonths(1).AddDays(-1) gives the searched month's last day, 28 to 31 as the month
            ' needs.
            CommonMdl.AddParamDataTable(sDataTable, "@KENSAKUBI_TO1_2", SqlDbType.VarChar, Format(dtmSDate.AddMonths(1).AddDays(-1), "yyyy/MM/dd"))


            '検索実行
            sDataTable2 = CommonMdl.GetDataTable(strSql.ToString, sDataTable)
            strCmdTxt = CommonMdl.mdlCommandTextWithParameters
            MyLog.Info(strCmdTxt)

            '実行結果
            If sDataTable2.Rows.Count > 0 Then
                'データグリッドビューにデータセット
                dgvNenkanSokinList.DataSource = sDataTable2
                ' The total row is shaded after binding, once its cells exist.
                SetDGVCellStyle()
            Else
                '操作ログ(データ無し)
                If Not CommonMdl.FuncOperationLog(CommonMdl.CreateOperationLog(0, _strDefaultFormText, "表示するデータがありません。")) Then
                    Exit Sub
                End If
                ' Only the breakdown grid is cleared; the summary grid and its selection stay.
                CommonMdl.ClearDataGridList(dgvNenkanSokinList.DataSource)

                'データ無しメッセージを表示する
                clsMsg.DispMsg("I0001", _strDefaultFormText)

                '再検索ボタンと入力項目のEnable設定
                btnCsv.Enabled = False
                btnOutput.Enabled = False
                dgvNenkanSokinList.Enabled = False
                Exit Sub
            End If
            ' Hides item columns that have no nonzero value in any row; it runs after binding so
            ' the cells hold the new values.
            chkNyukinItem()
            dgvNenkanSokinList.ClearSelection()
            btnCsv.Enabled = True
            btnOutput.Enabled = True
            dgvNenkanSokinList.Enabled = True

            '操作ログ(データ取得件数)
            strCmdTxt = CStr(sDataTable2.Rows.Count) + "件取得"
            If Not CommonMdl.FuncOperationLog(CommonMdl.CreateOperationLog(0, _strDefaultFormText, strCmdTxt)) Then
                Exit Sub
            End If

        Catch ex As Exception
            clsMsg.DispMsg("E0028", _strDefaultFormText, "物件情報の取得")
            MyLog.Error(ex.Message)
        Finally

            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Builds one month's T_SOKINM rows as SQL text for one breakdown block. It has three UNION ALL
    ''' branches, for SAKUSEI_MOTO_KBN 1, 3 and 2, each filling only its own kind of item column and
    ''' writing 0 elsewhere. The column list matches the block SELECT in the caller.
    ''' </summary>
    Private Function MakeSQL(ByVal strSokinDateFrom As String, ByVal strSokinDateTo As String)

        Dim strSql As New Text.StringBuilder
        strSql.Append("SELECT ")
        strSql.Append("    FORMAT(SOKIN_YOTEI_DATE,'yyyy年MM月') AS SOKIN_YM, ")
        For lngIdx = 1 To _col(0)
            ' One column per item: SOKIN_GAKU goes to the column whose suffix n has code
            ' _nyukinItem(n-1), and 0 goes to all others, so summing a column gives that item's
            ' amount. The code is written into the SQL as a literal.
            strSql.Append("        CASE NYUKIN_ITEM WHEN " & _nyukinItem(lngIdx - 1) & " THEN SOKIN_GAKU ELSE 0 END AS RENT" & lngIdx & ",  ")
        Next
        For lngIdx = (_col(0) + _col(2)) + 1 To (_col(0) + _col(1) + _col(2))
            strSql.Append("        0 AS HENKIN" & lngIdx & ", ")
        Next
        For lngIdx = (_col(0) + 1) To _col(0) + _col(2)
            strSql.Append("        0 AS KOJO" & lngIdx & ", ")
        Next
        strSql.Append("    0 AS FEE ")
        strSql.Append("FROM ")
        strSql.Append("    T_SOKINM ")
        strSql.Append("WHERE ")
        strSql.Append("    SAKUSEI_MOTO_KBN = 1 ")
        ' The date bounds passed in are parameter names, not values; the caller adds the values
        ' under those names.
        strSql.Append("    AND SOKIN_YOTEI_DATE >= " & strSokinDateFrom)
        strSql.Append("    AND SOKIN_YOTEI_DATE <= " & strSokinDateTo)
        strSql.Append("    AND OWNER_ID = @OWNER_ID ")
        strSql.Append("    AND BUKKEN_ID = @BUKKEN_ID ")
        ' ROOM_ID 0 selects the whole BUKKEN_ID, and any other value restricts the rows to that
        ' room. The same test repeats in each branch here and in the other two builders.
        If dgvBukkenSokinList.CurrentRow.Cells("colRoom_ID").Value <> 0 Then
            strSql.Append("    AND ROOM_ID = @ROOM_ID ")
        End If
        strSql.Append("UNION ALL ")
        strSql.Append("SELECT ")
        strSql.Append("    FORMAT(SOKIN_YOTEI_DATE,'yyyy年MM月') AS SOKIN_YM, ")
        For lngIdx = 1 To _col(0)
            strSql.Append("        0 AS RENT" & lngIdx & ", ")
        Next
        For lngIdx = (_col(0) + _col(2)) + 1 To (_col(0) + _col(1) + _col(2))
            strSql.Append("        CASE NYUKIN_ITEM WHEN " & _nyukinItem(lngIdx - 1) & " THEN SOKIN_GAKU ELSE 0 END AS HENKIN" & lngIdx & ",  ")
        Next
        For lngIdx = (_col(0) + 1) To _col(0) + _col(2)
            strSql.Append("        0 AS KOJO" & lngIdx & ", ")
        Next
        strSql.Append("    0 AS FEE ")
        strSql.Append("FROM ")
        strSql.Append("    T_SOKINM ")
        strSql.Append("WHERE ")
        strSql.Append("    SAKUSEI_MOTO_KBN = 3 ")
        strSql.Append("    AND SOKIN_YOTEI_DATE >= " & strSokinDateFrom)
        strSql.Append("    AND SOKIN_YOTEI_DATE <= " & strSokinDateTo)
        strSql.Append("    AND OWNER_ID = @OWNER_ID ")
        strSql.Append("    AND BUKKEN_ID = @BUKKEN_ID ")
        If dgvBukkenSokinList.CurrentRow.Cells("colRoom_ID").Value <> 0 Then
            strSql.Append("    AND ROOM_ID = @ROOM_ID ")
        End If
        strSql.Append("UNION ALL ")
        strSql.Append("SELECT ")
        strSql.Append("    FORMAT(SOKIN_YOTEI_DATE,'yyyy年MM月') AS SOKIN_YM, ")
        For lngIdx = 1 To _col(0)
            strSql.Append("        0 AS RENT" & lngIdx & ", ")
        Next
        For lngIdx = (_col(0) + _col(2)) + 1 To (_col(0) + _col(1) + _col(2))
            strSql.Append("        0 AS HENKIN" & lngIdx & ", ")
        Next
        For lngIdx = (_col(0) + 1) To _col(0) + _col(2)
            strSql.Append("        CASE NYUKIN_ITEM WHEN " & _nyukinItem(lngIdx - 1) & " THEN SOKIN_GAKU ELSE 0 END AS KOJO" & lngIdx & ",  ")
        Next
        strSql.Append("    0 AS FEE ")
        strSql.Append("FROM ")
        strSql.Append("    T_SOKINM ")
        strSql.Append("WHERE ")
        strSql.Append("    SAKUSEI_MOTO_KBN = 2 ")
        strSql.Append("    AND SOKIN_YOTEI_DATE >= " & strSokinDateFrom)
        strSql.Append("    AND SOKIN_YOTEI_DATE <= " & strSokinDateTo)
        strSql.Append("    AND OWNER_ID = @OWNER_ID ")
        strSql.Append("    AND BUKKEN_ID = @BUKKEN_ID ")
        If dgvBukkenSokinList.CurrentRow.Cells("colRoom_ID").Value <> 0 Then
            strSql.Append("    AND ROOM_ID = @ROOM_ID ")
        End If

        ' The StringBuilder itself is returned; the caller's Append writes its text.
        Return strSql
    End Function

    ''' <summary>
    ''' Builds the total row of the breakdown: one aggregate over the whole window with no GROUP BY,
    ''' so it returns exactly one row, with NULL sums when nothing matches. Its inner rows are
    ''' shaped like MakeSQL's but have no SOKIN_YM, since the label is fixed here.
    ''' </summary>
    Private Function MakeTotalSQL(ByVal strSokinDateFrom As String, ByVal strSokinDateTo As String)

        Dim strSql As New Text.StringBuilder
        strSql.Append("SELECT ")
        ' 99 sorts after ORD 12 and meets the 99 row of MakeFeeSQL in the caller's join.
        strSql.Append("    99 AS ORD, ")
        strSql.Append("    '※※ 合計 ※※' AS SOKIN_YM,  ")
        For lngIdx = 1 To _col(0)
            strSql.Append("    SUM(RENT" & lngIdx & ") AS RENT" & lngIdx & ", ")
        Next
        For lngIdx = (_col(0) + _col(2)) + 1 To (_col(0) + _col(1) + _col(2))
            strSql.Append("    SUM(HENKIN" & lngIdx & ") AS HENKIN" & lngIdx & ", ")
        Next
        For lngIdx = (_col(0) + 1) To _col(0) + _col(2)
            strSql.Append("    SUM(KOJO" & lngIdx & ") AS KOJO" & lngIdx & ", ")
        Next
        ' Same suffix order as the caller's TOTAL. FEE inside is 0 here too, so the TOTAL the
        ' caller recomputes is the one shown.
        strSql.Append("    (")
        For intHenkinIdx = 1 To _col(0) + _col(1) + _col(2)
            If intHenkinIdx <= _col(0) Then
                strSql.Append("    SUM(RENT" & intHenkinIdx & ") +  ")
            ElseIf intHenkinIdx <= (_col(0) + _col(2)) Then
                strSql.Append("    SUM(KOJO" & intHenkinIdx & ") +  ")
            Else
                strSql.Append("    SUM(HENKIN" & intHenkinIdx & ") +  ")
            End If
        Next
        strSql.Append("    SUM(FEE)) AS TOTAL ")
        strSql.Append("FROM ")
        strSql.Append("    ( ")
        strSql.Append("    SELECT ")
        For lngIdx = 1 To _col(0)
            strSql.Append("        CASE NYUKIN_ITEM WHEN " & _nyukinItem(lngIdx - 1) & " THEN SOKIN_GAKU ELSE 0 END AS RENT" & lngIdx & ",  ")
        Next
        For lngIdx = (_col(0) + _col(2)) + 1 To (_col(0) + _col(1) + _col(2))
            strSql.Append("        0 AS HENKIN" & lngIdx & ", ")
        Next
        For lngIdx = (_col(0) + 1) To _col(0) + _col(2)
            strSql.Append("        0 AS KOJO" & lngIdx & ", ")
        Next
        strSql.Append("      0 AS FEE ")
        strSql.Append("    FROM ")
        strSql.Append("      T_SOKINM ")
        strSql.Append("    WHERE ")
        strSql.Append("      SAKUSEI_MOTO_KBN = 1 ")
        strSql.Append("      AND SOKIN_YOTEI_DATE >= " & strSokinDateFrom)
        strSql.Append("      AND SOKIN_YOTEI_DATE <= " & strSokinDateTo)
        strSql.Append("      AND OWNER_ID = @OWNER_ID ")
        strSql.Append("      AND BUKKEN_ID = @BUKKEN_ID ")
        If dgvBukkenSokinList.CurrentRow.Cells("colRoom_ID").Value <> 0 Then
            strSql.Append("      AND ROOM_ID = @ROOM_ID ")
        End If
        strSql.Append("    UNION ")
        strSql.Append("      ALL ")
        strSql.Append("    SELECT ")
        For lngIdx = 1 To _col(0)
            strSql.Append("        0 AS RENT" & lngIdx & ", ")
        Next
        For lngIdx = (_col(0) + _col(2)) + 1 To (_col(0) + _col(1) + _col(2))
            strSql.Append("        CASE NYUKIN_ITEM WHEN " & _nyukinItem(lngIdx - 1) & " THEN SOKIN_GAKU ELSE 0 END AS HENKIN" & lngIdx & ",  ")
        Next
        For lngIdx = (_col(0) + 1) To _col(0) + _col(2)
            strSql.Append("        0 AS KOJO" & lngIdx & ", ")
        Next
        strSql.Append("      0 AS FEE ")
        strSql.Append("    FROM ")
        strSql.Append("      T_SOKINM ")
        strSql.Append("    WHERE ")
        strSql.Append("      SAKUSEI_MOTO_KBN = 3 ")
        strSql.Append("      AND SOKIN_YOTEI_DATE >= " & strSokinDateFrom)
        strSql.Append("      AND SOKIN_YOTEI_DATE <= " & strSokinDateTo)
        strSql.Append("      AND OWNER_ID = @OWNER_ID ")
        strSql.Append("      AND BUKKEN_ID = @BUKKEN_ID ")
        If dgvBukkenSokinList.CurrentRow.Cells("colRoom_ID").Value <> 0 Then
            strSql.Append("      AND ROOM_ID = @ROOM_ID ")
        End If
        strSql.Append("    UNION ")
        strSql.Append("      ALL ")
        strSql.Append("    SELECT ")
        For lngIdx = 1 To _col(0)
            strSql.Append("        0 AS RENT" & lngIdx & ", ")
        Next
        For lngIdx = (_col(0) + _col(2)) + 1 To (_col(0) + _col(1) + _col(2))
            strSql.Append("        0 AS HENKIN" & lngIdx & ", ")
        Next
        For lngIdx = (_col(0) + 1) To _col(0) + _col(2)
            strSql.Append("        CASE NYUKIN_ITEM WHEN " & _nyukinItem(lngIdx - 1) & " THEN SOKIN_GAKU ELSE 0 END AS KOJO" & lngIdx & ",  ")
        Next
        strSql.Append("      0 AS FEE ")
        strSql.Append("    FROM ")
        strSql.Append("      T_SOKINM ")
        strSql.Append("    WHERE ")
        strSql.Append("      SAKUSEI_MOTO_KBN = 2 ")
        strSql.Append("      AND SOKIN_YOTEI_DATE >= " & strSokinDateFrom)
        strSql.Append("      AND SOKIN_YOTEI_DATE <= " & strSokinDateTo)
        strSql.Append("      AND OWNER_ID = @OWNER_ID ")
        strSql.Append("      AND BUKKEN_ID = @BUKKEN_ID ")
        If dgvBukkenSokinList.CurrentRow.Cells("colRoom_ID").Value <> 0 Then
            strSql.Append("      AND ROOM_ID = @ROOM_ID ")
        End If
        strSql.Append("    ) SUB  ")

        Return strSql
    End Function

    ''' <summary>
    ''' Builds BB: the fee for each ORD of the selected BUKKEN_ID, and of its room when one is set,
    ''' plus a 99 row with the year's fee. Transfers are found from the whole owner's kbn 1 rows in
    ''' the window and grouped per SOKIN_TAISHO_DATE, OWNER_ID and SOKINSAKI_KOUZA_SEQ. A transfer's
    ''' FURIKOMI_FEE counts only when the selected BUKKEN_ID is the lowest in its group, the same
    ''' rule the summary search uses.
    ''' </summary>
    Private Function MakeFeeSQL(ByVal strSokinDateFrom As String, ByVal strSokinDateTo As String)
        Dim strSql As New Text.StringBuilder
        strSql.Append("  SELECT ")
        ' Numbers each fee row by its month, 1 for the month of strSokinDateFrom, and sums the
        ' fees of one month so that UNION keeps one row per month; the caller joins on ORD.
        strSql.Append("    DATEDIFF(MONTH, CONVERT(DATETIME, " & strSokinDateFrom & "), SUB.SOKIN_TAISHO_DATE) + 1 AS ORD, ")
        strSql.Append("    FORMAT  (SUB.SOKIN_TAISHO_DATE, 'yyyy年MM月') AS SOKIN_YM, ")
        ' Example: two transfers in one month with fees 440 and 220 both get 660, and the UNION
        ' leaves a single ORD row with a FEE of 660.
        strSql.Append("    SUM(TSRs.FURIKOMI_FEE) OVER (PARTITION BY FORMAT(SUB.SOKIN_TAISHO_DATE, 'yyyy年MM月')) AS FEE ")
        strSql.Append("  FROM ")
        strSql.Append("    ( ")
        strSql.Append("    SELECT ")
        strSql.Append("      TSM.SOKIN_TAISHO_DATE, ")
        strSql.Append("      TSM.OWNER_ID, ")
        strSql.Append("      MIN(TSM.BUKKEN_ID) AS BUKKEN_ID, ")
        ' The MIN(ROOM_ID) column is added under the same test as the ROOM_ID filter below, which
        ' reads it.
        If dgvBukkenSokinList.CurrentRow.Cells("colRoom_ID").Value <> 0 Then
            strSql.Append("      MIN(TSM.ROOM_ID) AS ROOM_ID, ")
        End If
        strSql.Append("      TSR.SOKINSAKI_KOUZA_SEQ ")
        strSql.Append("    FROM ")
        strSql.Append("      ( ")
        strSql.Append("      SELECT distinct ")
        strSql.Append("        BUKKEN_ID, ")
        strSql.Append("        OWNER_ID, ")
        strSql.Append("        ROOM_ID, ")
        strSql.Append("        KEIYAKU_ID, ")
        strSql.Append("        KY_SEQ, ")
        strSql.Append("        SOKIN_TAISHO_DATE ")
        strSql.Append("      FROM ")
        strSql.Append("        T_SOKINM ")
        strSql.Append("      WHERE ")
        strSql.Append("        SAKUSEI_MOTO_KBN = 1 ")
        strSql.Append("        AND SOKIN_YOTEI_DATE >= " & strSokinDateFrom)
        strSql.Append("        AND SOKIN_YOTEI_DATE <= " & strSokinDateTo)
        ' There is no BUKKEN_ID filter here: every BUKKEN_ID of the owner takes part in the
        ' grouping, so MIN sees all the BUKKEN_ID rows that share a transfer before the outer
        ' WHERE keeps the selected one.
        strSql.Append("        AND OWNER_ID = @OWNER_ID ")
        strSql.Append("      ) TSM ")
        strSql.Append("      INNER JOIN ")
        strSql.Append("        T_SOKIN_RULE TSR ON TSM.KEIYAKU_ID = TSR.KEIYAKU_ID ")
        strSql.Append("                        AND TSM.KY_SEQ = TSR.KY_SEQ ")
        strSql.Append("                        AND TSM.SOKIN_TAISHO_DATE > TSR.GYOMU_KIKAN_FROM ")
        strSql.Append("                        AND TSM.SOKIN_TAISHO_DATE < ISNULL(TSR.GYOMU_KIKAN_TO, '9999/12/31') ")
        strSql.Append("    GROUP BY ")
        strSql.Append("      TSM.SOKIN_TAISHO_DATE, ")
        strSql.Append("      TSM.OWNER_ID, ")
        strSql.Append("      TSR.SOKINSAKI_KOUZA_SEQ ")
        strSql.Append("    ) SUB ")
        strSql.Append("  INNER JOIN ")
        ' Transfers with no T_SOKIN_RESULT row are dropped and add no fee.
        strSql.Append("    T_SOKIN_RESULT TSRs ON SUB.SOKIN_TAISHO_DATE=TSRs.SOKIN_TAISHO_DATE ")
        strSql.Append("                      AND SUB.OWNER_ID=TSRs.OWNER_ID ")
        strSql.Append("                      AND SUB.SOKINSAKI_KOUZA_SEQ=TSRs.SOKINSAKI_KOUZA_SEQ ")
        strSql.Append("  WHERE ")
        ' Applied after grouping, so a transfer stays only if the selected BUKKEN_ID is the one
        ' MIN chose.
        strSql.Append("    BUKKEN_ID = @BUKKEN_ID ")
        If dgvBukkenSokinList.CurrentRow.Cells("colRoom_ID").Value <> 0 Then
            strSql.Append("    AND ROOM_ID = @ROOM_ID ")
        End If
        strSql.Append("  UNION ")
        strSql.Append("  SELECT ")
        ' Year total of the same transfers. Its 'TOTAL' label is not shown, since the caller takes
        ' only FEE from BB.
        strSql.Append("    99 AS ORD, ")
        strSql.Append("    'TOTAL' AS SOKIN_YM, ")
        strSql.Append("    SUM(FEE) AS FEE ")
        strSql.Append("  FROM ")
        strSql.Append("    ( ")
        strSql.Append("    SELECT ")
        strSql.Append("      FORMAT  (SUB.SOKIN_TAISHO_DATE, 'yyyy年MM月') AS SOKIN_YM, ")
        strSql.Append("      TSRs.FURIKOMI_FEE AS FEE ")
        strSql.Append("    FROM ")
        strSql.Append("      ( ")
        strSql.Append("      SELECT ")
        strSql.Append("        TSM.SOKIN_TAISHO_DATE, ")
        strSql.Append("        TSM.OWNER_ID, ")
        strSql.Append("        MIN(TSM.BUKKEN_ID) AS BUKKEN_ID, ")
        If dgvBukkenSokinList.CurrentRow.Cells("colRoom_ID").Value <> 0 Then
            strSql.Append("        MIN(TSM.ROOM_ID) AS ROOM_ID, ")
        End If
        strSql.Append("        TSR.SOKINSAKI_KOUZA_SEQ ")
        strSql.Append("      FROM ")
        strSql.Append("        ( ")
        strSql.Append("        SELECT distinct ")
        strSql.Append("          BUKKEN_ID, ")
        strSql.Append("          OWNER_ID, ")
        strSql.Append("          ROOM_ID, ")
        strSql.Append("          KEIYAKU_ID, ")
        strSql.Append("          KY_SEQ, ")
        strSql.Append("          SOKIN_TAISHO_DATE ")
        strSql.Append("        FROM ")
        strSql.Append("          T_SOKINM ")
        strSql.Append("        WHERE ")
        strSql.Append("          SAKUSEI_MOTO_KBN = 1 ")
        strSql.Append("          AND SOKIN_YOTEI_DATE >= " & strSokinDateFrom)
        strSql.Append("          AND SOKIN_YOTEI_DATE <= " & strSokinDateTo)
        strSql.Append("          AND OWNER_ID = @OWNER_ID ")
        strSql.Append("        ) TSM ")
        strSql.Append("        INNER JOIN ")
        strSql.Append("          T_SOKIN_RULE TSR ON TSM.KEIYAKU_ID = TSR.KEIYAKU_ID ")
        strSql.Append("                          AND TSM.KY_SEQ = TSR.KY_SEQ ")
        strSql.Append("                          AND TSM.SOKIN_TAISHO_DATE > TSR.GYOMU_KIKAN_FROM ")
        strSql.Append("                          AND TSM.SOKIN_TAISHO_DATE < ISNULL(TSR.GYOMU_KIKAN_TO, '9999/12/31') ")
        strSql.Append("      GROUP BY ")
        strSql.Append("        TSM.SOKIN_TAISHO_DATE, ")
        strSql.Append("        TSM.OWNER_ID, ")
        strSql.Append("        TSR.SOKINSAKI_KOUZA_SEQ ")
        strSql.Append("      ) SUB ")
        strSql.Append("    INNER JOIN ")
        strSql.Append("      T_SOKIN_RESULT TSRs ON SUB.SOKIN_TAISHO_DATE=TSRs.SOKIN_TAISHO_DATE ")
        strSql.Append("                         AND SUB.OWNER_ID=TSRs.OWNER_ID ")
        strSql.Append("                         AND SUB.SOKINSAKI_KOUZA_SEQ=TSRs.SOKINSAKI_KOUZA_SEQ ")
        strSql.Append("    WHERE ")
        strSql.Append("      BUKKEN_ID = @BUKKEN_ID ")
        If dgvBukkenSokinList.CurrentRow.Cells("colRoom_ID").Value <> 0 Then
            strSql.Append("      AND ROOM_ID = @ROOM_ID ")
        End If
        strSql.Append("    ) SUB ")
        Return strSql
    End Function

    ''' <summary>
    ''' Fills _nyukinItem and _nyukinItemMei from every NYUKIN_ITEM found in T_SOKINM rows with DFG
    ''' 0 joined to M_NYUKIN_ITEM. With no rows it returns False and leaves the lists as they were.
    ''' A failure shows E0028, logs the stack trace and returns False.
    ''' </summary>
    Private Function getNyukinItem() As Boolean
        'メッセージクラス
        Dim clsMsg As New CommonMsg
        Dim cmFormat As New CommonFormat
        Dim MyLog As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim sql As New Text.StringBuilder

            Dim Data As New DataTable
            sql.Append("SELECT a.NYUKIN_ITEM, NYUKIN_ITEM_MEI ")
            sql.Append("FROM T_SOKINM a, M_NYUKIN_ITEM c ")
            sql.Append("WHERE a.NYUKIN_ITEM = c.NYUKIN_ITEM ")
            sql.Append("AND a.DFG = " & 0)
            ' Grouping by SAKUSEI_MOTO_KBN as well means an item used under two kinds appears once
            ' for each, taking a position in both blocks; insCol counts it in both too.
            sql.Append(" GROUP BY a.NYUKIN_ITEM, NYUKIN_ITEM_MEI, SAKUSEI_MOTO_KBN ")
            ' Ordering by kind and then by code fixes the positions: kbn 1 first, then 2, then 3,
            ' the block order that the suffix numbers assume.
            sql.Append(" ORDER BY SAKUSEI_MOTO_KBN, a.NYUKIN_ITEM ")
            Data = CommonMdl.GetDataTable(sql.ToString)
            MyLog.Info(sql.ToString)
            If Data.Rows.Count > 0 Then
                ' Cleared before the refill, so a second call does not append a second copy.
                _nyukinItem.clear()
                _nyukinItemMei.clear()
                For i As Integer = 0 To Data.Rows.Count - 1 Step 1
                    _nyukinItem.Add(Data.Rows.Item(i).Item("NYUKIN_ITEM"))
                    _nyukinItemMei.Add(Data.Rows.Item(i).Item("NYUKIN_ITEM_MEI"))
                Next
            Else
                ' No rows: False with no message, and SelectionChanged stops.
                Return False
            End If
            Return True
        Catch ex As Exception
            clsMsg.DispMsg("E0028", _strDefaultFormText, "入金項目の取得")
            MyLog.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads how many distinct NYUKIN_ITEM codes each SAKUSEI_MOTO_KBN has, stores the counts in
    ''' _col, and adds one dgvNenkanSokinList column per item after the fixed columns. The designer
    ''' columns colTsujo, colSokin and colKojo are reused as the first column of their blocks.
    ''' _flgFirst is set only when all of this succeeds.
    ''' </summary>
    Private Function insCol() As Boolean
        'メッセージクラス
        Dim clsMsg As New CommonMsg
        Dim cmFormat As New CommonFormat
        Dim MyLog As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim sql As New Text.StringBuilder

            Dim Data As New DataTable
            ' The counts must match the block sizes in _nyukinItem. Both queries group T_SOKINM
            ' rows with DFG 0 by item and kind, and getNyukinItem also joins M_NYUKIN_ITEM.
            sql.Append("SELECT COUNT(*) AS SPAN, SAKUSEI_MOTO_KBN ")
            sql.Append("FROM ( ")
            sql.Append("  SELECT NYUKIN_ITEM, SAKUSEI_MOTO_KBN ")
            sql.Append("  FROM T_SOKINM ")
            sql.Append("  WHERE DFG = " & 0)
            sql.Append("  GROUP BY NYUKIN_ITEM, SAKUSEI_MOTO_KBN ) a ")
            sql.Append("GROUP BY SAKUSEI_MOTO_KBN ")
            Data = CommonMdl.GetDataTable(sql.ToString)
            MyLog.Info(sql.ToString)
            If Data.Rows.Count > 0 Then
                ' Counts are taken by SAKUSEI_MOTO_KBN: kbn 1 goes to _col(0), kbn 3 to _col(1)
                ' and kbn 2 to _col(2). The suffix scheme needs _col(2) to count the second block
                ' of _nyukinItem and _col(1) the third. A kbn without rows keeps a count of 0.
                SetSpanBySakuseiMotoKbn(Data, _col)
                ' Column 5 is the first item column; columns 0 to 4 come before the items.
                Dim i As Integer = 5
                For colSpanCount As Integer = 0 To _col(0) - 1 Step 1
                    ' Only the first RENT pass can match, because colTsujo is renamed below and
                    ' later passes insert new columns after it. Its designer DataPropertyName gets
                    ' "1" appended.
                    If Me.dgvNenkanSokinList.Columns(5).Name.Equals("colTsujo") Then
                        Me.dgvNenkanSokinList.Columns(5).DataPropertyName &= CStr(colSpanCount + 1)
                    Else
                        Dim column = New System.Windows.Forms.DataGridViewTextBoxColumn()
                        column.DataPropertyName = "RENT" & colSpanCount + 1
                        Me.dgvNenkanSokinList.Columns.Insert(i, column)
                    End If
                    ' Every item column is named colNYUKIN_ITEM plus its suffix, the name
                    ' chkNyukinItem looks up; the header shows the item name at the same list
                    ' position.
                    Me.dgvNenkanSokinList.Columns(i).Name = "colNYUKIN_ITEM" & colSpanCount + 1
                    Me.dgvNenkanSokinList.Columns(i).HeaderCell.Value = _nyukinItemMei(colSpanCount)
                    Me.dgvNenkanSokinList.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    Me.dgvNenkanSokinList.Columns(i).DefaultCellStyle.Format = "#,0"
                    i = i + 1
                Next
                ' HENKIN block: suffixes from _col(0)+_col(2)+1, placed right after the RENT
                ' columns. With _col {2,1,3}, the one pass has colSpanCount 5, binds HENKIN6 and
                ' sits at grid column 7.
                For colSpanCount As Integer = (_col(0) + _col(2)) To (_col(0) + _col(1) + _col(2)) - 1 Step 1
                    ' colSokin is reused for the first HENKIN column; later passes find the column
                    ' that followed it and insert in front of that.
                    If Me.dgvNenkanSokinList.Columns(i).Name.Equals("colSokin") Then
                        Me.dgvNenkanSokinList.Columns(i).DataPropertyName &= CStr(colSpanCount + 1)
                    Else
                        Dim column = New System.Windows.Forms.DataGridViewTextBoxColumn()
                        column.DataPropertyName = "HENKIN" & colSpanCount + 1
                        Me.dgvNenkanSokinList.Columns.Insert(i, column)
                    End If
                    Me.dgvNenkanSokinList.Columns(i).Name = "colNYUKIN_ITEM" & colSpanCount + 1
                    Me.dgvNenkanSokinList.Columns(i).HeaderCell.Value = _nyukinItemMei(colSpanCount)
                    Me.dgvNenkanSokinList.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    Me.dgvNenkanSokinList.Columns(i).DefaultCellStyle.Format = "#,0"
                    i = i + 1
                Next
                ' KOJO block: suffixes _col(0)+1 to _col(0)+_col(2), placed last among the items.
                ' With {2,1,3}, KOJO3 to KOJO5 land at grid columns 8 to 10.
                For colSpanCount As Integer = (_col(0) + 0) To (_col(0) + _col(2)) - 1 Step 1
                    If Me.dgvNenkanSokinList.Columns(i).Name.Equals("colKojo") Then
                        Me.dgvNenkanSokinList.Columns(i).DataPropertyName &= CStr(colSpanCount + 1)
                    Else
                        Dim column = New System.Windows.Forms.DataGridViewTextBoxColumn()
                        column.DataPropertyName = "KOJO" & colSpanCount + 1
                        Me.dgvNenkanSokinList.Columns.Insert(i, column)
                    End If
                    Me.dgvNenkanSokinList.Columns(i).Name = "colNYUKIN_ITEM" & colSpanCount + 1
                    Me.dgvNenkanSokinList.Columns(i).HeaderCell.Value = _nyukinItemMei(colSpanCount)
                    Me.dgvNenkanSokinList.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    Me.dgvNenkanSokinList.Columns(i).DefaultCellStyle.Format = "#,0"
                    i = i + 1
                Next

            Else
                ' No counts means no columns are added and _flgFirst stays False.
                Return False
            End If
            _flgFirst = True
            Return True
        Catch ex As Exception
            clsMsg.DispMsg("E0028", _strDefaultFormText, "送金明細情報の取得")
            MyLog.Error(ex.StackTrace)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Hides every item column that holds only NULL or 0 in all rows and fits the others to their
    ''' displayed cells. lngIdx is the display position counted from column 5, so each loop maps it
    ''' back to a suffix: RENT as it is, HENKIN plus _col(2), KOJO minus _col(1).
    ''' </summary>
    Private Sub chkNyukinItem()
        For lngIdx = 1 To _col(0)
            Dim blnChk = False
            For rowNo As Integer = 0 To dgvNenkanSokinList.Rows.Count - 1 Step 1
                ' DBNull is tested first so that the comparison with 0 only sees numbers. One
                ' nonzero value in any row, the total row included, keeps the column visible.
                If Not IsDBNull(Me.dgvNenkanSokinList.Rows(rowNo).Cells("colNYUKIN_ITEM" & lngIdx).Value) Then

                    If Not dgvNenkanSokinList.Rows(rowNo).Cells("colNYUKIN_ITEM" & lngIdx).Value = 0 Then
                        blnChk = True
                        Exit For
                    End If
                End If
            Next
            If blnChk Then
                Me.dgvNenkanSokinList.Columns(4 + lngIdx).Visible = True
                Me.dgvNenkanSokinList.AutoResizeColumn(4 + lngIdx, DataGridViewAutoSizeColumnMode.DisplayedCells)
            Else
                Me.dgvNenkanSokinList.Columns(4 + lngIdx).Visible = False
            End If
        Next
        For lngIdx = _col(0) + 1 To (_col(0) + _col(1))
            Dim blnChk = False
            For rowNo As Integer = 0 To dgvNenkanSokinList.Rows.Count - 1 Step 1
                ' With _col {2,1,3}, lngIdx 3 reads colNYUKIN_ITEM6, the HENKIN6 column at grid
                ' index 7.
                If Not IsDBNull(Me.dgvNenkanSokinList.Rows(rowNo).Cells("colNYUKIN_ITEM" & lngIdx + _col(2)).Value) Then

                    If Not dgvNenkanSokinList.Rows(rowNo).Cells("colNYUKIN_ITEM" & lngIdx + _col(2)).Value = 0 Then
                        blnChk = True
                        Exit For
                    End If
                End If
            Next
            If blnChk Then
                Me.dgvNenkanSokinList.Columns(4 + lngIdx).Visible = True
                Me.dgvNenkanSokinList.AutoResizeColumn(4 + lngIdx, DataGridViewAutoSizeColumnMode.DisplayedCells)
            Else
                Me.dgvNenkanSokinList.Columns(4 + lngIdx).Visible = False
            End If
        Next
        For lngIdx = (_col(0) + _col(1) + 1) To (_col(0) + _col(1) + _col(2))
            Dim blnChk = False
            For rowNo As Integer = 0 To dgvNenkanSokinList.Rows.Count - 1 Step 1
                ' With {2,1,3}, lngIdx 4 to 6 read colNYUKIN_ITEM3 to 5, the KOJO columns at grid
                ' indexes 8 to 10.
                If Not IsDBNull(Me.dgvNenkanSokinList.Rows(rowNo).Cells("colNYUKIN_ITEM" & lngIdx - _col(1)).Value) Then

                    If Not dgvNenkanSokinList.Rows(rowNo).Cells("colNYUKIN_ITEM" & lngIdx - _col(1)).Value = 0 Then
                        blnChk = True
                        Exit For
                    End If
                End If
            Next
            If blnChk Then
                Me.dgvNenkanSokinList.Columns(4 + lngIdx).Visible = True
                Me.dgvNenkanSokinList.AutoResizeColumn(4 + lngIdx, DataGridViewAutoSizeColumnMode.DisplayedCells)
            Else
                Me.dgvNenkanSokinList.Columns(4 + lngIdx).Visible = False
            End If
        Next
    End Sub

    '**********************************************************************
    ' * 機能     : 物件年間送金一覧CSV出力ボタンクリック
    ' **********************************************************************
    Private Sub btnCsv_Click(sender As Object, e As EventArgs) Handles btnCsv.Click
        ' Exports dgvNenkanSokinList under the form caption; the button is enabled only while a
        ' breakdown is shown.
        Dim clss As New Common
        clss.OutPutCsv(dgvNenkanSokinList, _strDefaultFormText, True, 1)
    End Sub

    '***********************************************************************
    ' * 機能     : 物件検索画面表示
    ' **********************************************************************
    Private Sub BtnBukkenSearch_Click(sender As Object, e As EventArgs) Handles _
            btnBukkenSearch.Click

        ' A new frmBukken_kensaku opens only when the flag is False; this form is disabled in both
        ' cases.
        If Not Me.ShowBukkenKensaku Then
            'フォームの表示
            Dim frmNext As New frmBukken_kensaku(Me, 0)
            frmNext.Owner = Me
            frmNext.Show()
            frmNext.Activate()
        End If
        Me.Enabled = False

    End Sub
    '**********************************************************************
    ' * 機能     : 物件検索画面->本画面（物件）へのデータ受け渡し
    ' * 戻り値　 : なし
    ' * 機能説明 : 物件表示項目を設定する
    ' **********************************************************************
    Public Sub txtBUKKEN_NO_Edit(sBukkenList As Object)

        '物件検索画面->本画面へのデータ受け渡し
        txtBukkenNo.Text = sBukkenList.BukkenNO
        ' sBukkenList is late-bound, so any object with BukkenNO and BukkenMei members works.
        ' Setting Text from code raises no Validating, so the name is taken as passed.
        lblBukkenMei.Text = sBukkenList.BukkenMei

    End Sub

    '**********************************************************************
    ' * 機能　  : 物件IDテキストボックス Validatingイベント
    ' * 機能説明: 物件名を表示
    ' **********************************************************************
    Private Sub TxtBukkenNo_Validating(sender As Object, e As CancelEventArgs) Handles _
            txtBukkenNo.Validating

        ' Looks up the typed BUKKEN_NO among rows with DFG 0. An unknown number shows E0100,
        ' selects the text and cancels, keeping focus in the box and clearing the label. A blank
        ' box just clears the label.
        Dim clsMsg As New CommonMsg
        Dim strBukkenMei As String = ""

        If Not String.IsNullOrWhiteSpace(txtBukkenNo.Text) Then

            strBukkenMei = GetBukkenMei(CInt(txtBukkenNo.Text), 0)

            If String.IsNullOrWhiteSpace(strBukkenMei) Then
                clsMsg.DispMsg("E0100", _strDefaultFormText, txtBukkenNo.Text, "物件情報")
                txtBukkenNo.SelectAll()
                e.Cancel = True
            End If
        End If

        lblBukkenMei.Text = strBukkenMei
    End Sub
    ''' <summary>
    ''' General key filter from Common, attached in Load to top-level TextBoxes whose ImeMode is not
    ''' Disable.
    ''' </summary>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim clss As New Common
        clss.TextBox_KeyPress(sender, e)
    End Sub
    ''' <summary>
    ''' Numeric key filter from Common for text boxes that take half-width digits.
    ''' </summary>
    Private Sub NumericText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBukkenNo.KeyPress
        Dim clss As New Common
        clss.NumericText_KeyPress(sender, e)
    End Sub


    '**************************************************************************
    ' * 機能     : 物件年間送金一覧クリアボタンクリック
    ' **************************************************************************
    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        '初期化
        ClearDisp()
        ' Same reset as Load: empty inputs, empty and disabled grids, and output buttons off.
        CommonMdl.ClearDataGridList(dgvBukkenSokinList.DataSource)
        CommonMdl.ClearDataGridList(dgvNenkanSokinList.DataSource)
        btnCsv.Enabled = False
        btnOutput.Enabled = False
        dgvBukkenSokinList.Enabled = False
        dgvNenkanSokinList.Enabled = False
    End Sub

    '**********************************************************************
    ' * 機能     : 動作中の画面のコントロールの項目クリア
    ' **********************************************************************
    Private Sub ClearDisp()
        ' Clears the Text of every direct child control whose Name contains txt or lbl anywhere,
        ' then puts the first of the current month into txtSokinDate.
        Dim sokinDate As String


        '物件検索条件の項目クリア
        For Each ctrl As Control In Me.Controls
            If ctrl.Name.Contains("txt") Then
                ctrl.Text = Nothing
            End If
            If ctrl.Name.Contains("lbl") Then
                ctrl.Text = Nothing
            End If
        Next

        sokinDate = Format(Today, "yyyy/MM/01")
        txtSokinDate.Text = sokinDate
    End Sub
    '**********************************************************************
    ' * 機能     : 物件案内表検索条件チェック処理
    ' **********************************************************************
    Private Function ChkSerchExec()

        'コントロールクラス
        Dim clsCtrl As New CommonControl
        '"メッセージクラス"
        Dim clsMsg As New CommonMsg

        ' The owner is checked before the date, so only the first missing field is reported and
        ' focused. Declared without As, the function returns an Object holding a Boolean.
        If String.IsNullOrWhiteSpace(txtOWNER_ID.Text) Then
            clsMsg.DispMsg("E0002", _strDefaultFormText, "家主ID")
            txtOWNER_ID.Focus()
            Return False
        ElseIf String.IsNullOrWhiteSpace(txtSokinDate.Text) Then
            clsMsg.DispMsg("E0002", _strDefaultFormText, "送金日")
            txtSokinDate.Focus()
            Return False
        End If


        Return True

    End Function
    ''' <summary>
    ''' Shades the total row, index 12 after the ORDER BY, across every column: the fixed ones, the
    ''' item columns, FEE and TOTAL.
    ''' </summary>
    Private Sub SetDGVCellStyle()
        Dim dgv As DataGridView = dgvNenkanSokinList
        ' The upper bound 5+items+1 is the TOTAL column's index. With _col {2,1,3}, the loop
        ' covers 0 to 12, thirteen columns.
        For i As Integer = 0 To 5 + _col(0) + _col(1) + _col(2) + 1 Step 1
            dgv(i, 12).Style.BackColor = Color.Silver
        Next
    End Sub
    ''' <summary>
    ''' Returns the BUKKEN_MEI of the first T_BUKKEN row with that BUKKEN_NO, or an empty string
    ''' when none is found or the query fails. intDfg -1 drops the DFG filter; any other value
    ''' requires that DFG.
    ''' </summary>
    Private Function GetBukkenMei(intBukken_NO As Integer, intDfg As Integer) As String

        Dim MyLog As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim clsMsg As New CommonMsg
        Dim objDT_Bukken As DataTable
        Dim strSQL As New System.Text.StringBuilder
        Dim objDR As DataRow
        Dim objDT_Param As DataTable

        Dim strResult As String = String.Empty

        If String.IsNullOrWhiteSpace(intBukken_NO) Then Return strResult

        Try
            strSQL.Append("SELECT BUKKEN_MEI FROM T_BUKKEN ")
            strSQL.Append("WHERE BUKKEN_NO = @BUKKEN_NO ")
            If intDfg <> -1 Then
                strSQL.Append(" AND DFG = @DFG")
            End If

            objDT_Param = CommonMdl.CreateParamDataTable()
            CommonMdl.AddParamDataTable(objDT_Param, "@BUKKEN_NO", SqlDbType.Int, intBukken_NO)
            If intDfg <> -1 Then
                CommonMdl.AddParamDataTable(objDT_Param, "@DFG", SqlDbType.SmallInt, intDfg)
            End If

            objDT_Bukken = CommonMdl.GetDataTable(strSQL.ToString, objDT_Param)
            ' The filled-in SQL is logged only at DEBUG level.
            If CommonMdl.csLog4NetLvl.Equals("DEBUG") Then
                MyLog.Info(CommonMdl.mdlCommandTextWithParameters)
            End If

            If objDT_Bukken.Rows.Count > 0 Then
                objDR = objDT_Bukken.Rows(0)
                strResult = objDR("BUKKEN_MEI").ToString()
            End If

            Return strResult

        Catch ex As Exception
            ' A failure shows the exception text and returns empty, which TxtBukkenNo_Validating
            ' treats as not found.
            MessageBox.Show(ex.Message)
            MyLog.Error(ex.Message)
            Return strResult
        End Try

    End Function
    Private Sub dgvBukkenSokinList_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvBukkenSokinList.CellClick
        If dgvBukkenSokinList.CurrentRow Is Nothing Then Exit Sub
        ' The key is the row's position in the bound table, which a sort does not change.
        intRow = GetBukkenRowKey(dgvBukkenSokinList.CurrentRow)
    End Sub
    ''' <summary>
    ''' Returns -1 for a row not bound to a DataRowView; no bound row has that key.
    ''' </summary>
    Private Function GetBukkenRowKey(row As DataGridViewRow) As Integer
        Dim drv As DataRowView = TryCast(row.DataBoundItem, DataRowView)
        If drv Is Nothing Then Return -1
        Return drv.Row.Table.Rows.IndexOf(drv.Row)
    End Function
    ''' <summary>
    ''' After a sort, makes the row clicked last current again, found by its table position, and
    ''' reloads the breakdown for it.
    ''' </summary>
    Private Sub dgvBukkenSokinList_Sorted(sender As Object, e As EventArgs) Handles dgvBukkenSokinList.Sorted
        For rowNo As Integer = 0 To dgvBukkenSokinList.Rows.Count - 1 Step 1
            If intRow = GetBukkenRowKey(dgvBukkenSokinList.Rows(rowNo)) Then
                ' Setting CurrentCell moves to the restored row; the explicit call below then
                ' loads the breakdown for it.
                dgvBukkenSokinList.CurrentCell = dgvBukkenSokinList.Item(1, rowNo)
                '再表示のため発火
                dgvBukkenSokinList_SelectionChanged(sender, e)
                Exit For
            End If
        Next
        blnFlg = False
    End Sub
    Private Sub dgvNenkanSokinList_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvNenkanSokinList.CellClick
        If dgvNenkanSokinList.CurrentRow Is Nothing Then Exit Sub
        ' Cell 0 holds ORD, 1 to 12 or 99, which identifies a breakdown row whatever the sort
        ' order.
        intNenkanRow = CInt(dgvNenkanSokinList.CurrentRow.Cells(0).Value)
    End Sub
    Private Sub dgvNenkanSokinList_Sorted(sender As Object, e As EventArgs) Handles dgvNenkanSokinList.Sorted
        For rowNo As Integer = 0 To dgvNenkanSokinList.Rows.Count - 1 Step 1
            If intNenkanRow = dgvNenkanSokinList.Rows(rowNo).Cells(0).Value Then
                dgvNenkanSokinList.CurrentCell = dgvNenkanSokinList.Item(4, rowNo)
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Places the grouped header cells on every paint once the item columns exist. Cell 4 spans the
    ''' RENT columns, cell 5 starts after them and spans HENKIN, cell 6 spans KOJO, and cells 7 and
    ''' 8 sit over FEE and TOTAL. With _col {2,1,3}: cell 5 at column 7 spanning 1, cell 6 at column
    ''' 8 spanning 3, cell 7 at 11 and cell 8 at 12.
    ''' </summary>
    Private Sub dgvNenkanSokinList_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles dgvNenkanSokinList.CellPainting
        If _flgFirst Then
            dgvNenkanSokinList.HeaderCells(4).ColumnSpan = _col(0)
            dgvNenkanSokinList.HeaderCells(5).Column = 5 + _col(0)
            dgvNenkanSokinList.HeaderCells(5).ColumnSpan = _col(1)
            dgvNenkanSokinList.HeaderCells(6).Column = 5 + _col(0) + _col(1)
            dgvNenkanSokinList.HeaderCells(6).ColumnSpan = _col(2)
            dgvNenkanSokinList.HeaderCells(7).Column = 5 + _col(0) + _col(1) + _col(2)
            dgvNenkanSokinList.HeaderCells(8).Column = 5 + _col(0) + _col(1) + _col(2) + 1
        End If
    End Sub

    '家主検索
    Private Sub BtnOwnerSearch_Click(sender As Object, e As EventArgs) Handles _
            btnOwnerSearch.Click

        '家主表示済みでなければ、家主検索画面を表示する
        If Not Me.ShowYanushiKensaku Then

            ' The owner list is opened with this form as its owner, and the flag keeps a second
            ' copy from opening; this form is disabled either way.
            Dim frm As New frmYanushiList(Me, 0, -1, -1, False)
            frm.Owner = Me
            frm.Show()
            frm.Activate()

        End If

        Me.Enabled = False

    End Sub
    ''' <summary>
    ''' Looks up the owner name through CommonControl with 0 as the second argument. An unknown
    ''' owner clears the name, shows E0100, selects the text and cancels. A blank box clears the
    ''' name without a message, and ChkSerchExec reports it at search time.
    ''' </summary>
    Private Sub TxtOWNER_ID_Validating(sender As Object, e As CancelEventArgs) Handles txtOWNER_ID.Validating

        If Not String.IsNullOrWhiteSpace(txtOWNER_ID.Text) Then
            Dim clsCtrl As New CommonControl
            Dim clsMsg As New CommonMsg
            Dim strOwnerMei As String

            strOwnerMei = clsCtrl.GetOwnerMeiOfText(txtOWNER_ID.Text, 0)

            '対象データが存在しない場合、エラーメッセージを表示する
            If String.IsNullOrWhiteSpace(strOwnerMei) Then
                lblOWNER_MEI.Text = ""

                clsMsg.DispMsg("E0100", _strDefaultFormText, txtOWNER_ID.Text, "家主マスタ")
                txtOWNER_ID.SelectAll()

                e.Cancel = True
                Exit Sub
            End If
            lblOWNER_MEI.Text = strOwnerMei
        Else
            lblOWNER_MEI.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Builds repBukkenNenkanSokinList for every summary row and runs its OutPut on a thread-pool
    ''' thread so the UI stays responsive. The form is disabled for the run and enabled again in
    ''' Finally, which runs after the Await, whether the run succeeded or failed.
    ''' </summary>
    Private Async Sub btnOutput_Click(sender As Object, e As EventArgs) Handles _
            btnOutput.Click

        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cls As New CommonMsg
        Dim intProcessCount As Integer
        CommonMdl.CreateCustomLog(_log4netLogName)
        Try
            Dim rep As repBukkenNenkanSokinList

            ' The lists are fields reused on each click, so they are cleared first; the disabled
            ' form blocks a second click while a run is using them.
            _arrBukkenIdList.Clear()
            _arrRoomIdList.Clear()
            For i As Integer = 0 To dgvBukkenSokinList.Rows.Count - 1 Step 1
                ' Rows are taken in displayed order, so sorting the summary grid changes the order
                ' handed to the report.
                _arrBukkenIdList.Add(Integer.Parse(dgvBukkenSokinList.Rows(i).Cells("colBukken_ID").Value))
                _arrRoomIdList.Add(Integer.Parse(dgvBukkenSokinList.Rows(i).Cells("colRoom_ID").Value))
            Next
            ' The owner of row 0 stands for all rows, since the summary search filters on one
            ' OWNER_ID. The month is the one stored at search time, not the current text box
            ' value.
            rep = New repBukkenNenkanSokinList(_arrBukkenIdList, _arrRoomIdList, _dtmSearchSokinDate, dgvBukkenSokinList.Rows(0).Cells("colOwner_ID").Value)


            Me.Enabled = False


            ' An exception from OutPut comes back at the Await and is caught below on the UI
            ' thread.
            Await Task.Run(
             Sub()
                 '印刷処理
                 intProcessCount = rep.OutPut()
             End Sub
            )

        Catch ex As Exception
            cls.DispMsg("E0028", _strDefaultFormText, "送金先物件別年間送金一覧発行")
            log.Error(ex.StackTrace)
        Finally
            Me.Enabled = True
        End Try
    End Sub
End Class
