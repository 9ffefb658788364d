''' <summary>
''' A building search dialog that lists buildings and rooms matching number, name, kana, owner and
''' staff filters, and hands the picked row back to the form that opened it. The opener is passed to
''' the constructor and must also be set as Owner: Load keeps a typed reference to it by comparing
''' its Name, and the double-click handler uses the same Name test to call that form's
''' txtBUKKEN_NO_Edit, or its From/To variant chosen by the row index. The opener is re-enabled when
''' a row is picked, on End and on Disposed. Load wires Enter and key filtering for the text boxes,
''' then runs a first search with whatever filters are empty.
''' </summary>
Public Class frmBukken_kensaku
    ''' <summary>
    ''' Name handed to CreateCustomLog before each search, so search logging goes to a log set up
    ''' under this name.
    ''' </summary>
    Private ReadOnly _log4netLogName As String = "物件検索"
    ''' <summary>
    ''' Opening form. It is re-enabled on every exit path, and its Name selects which typed
    ''' reference below is filled and called.
    ''' </summary>
    Private _frm As Form
    ''' <summary>
    ''' Which input on the opener receives the pick: 0 means the From field and 1 the To field, for
    ''' the two openers that have a range. The default of -1 updates neither.
    ''' </summary>
    Private _intRow As Integer
    ''' <summary>
    ''' One typed handle per possible opener. Load fills only the one whose form name matches
    ''' _frm.Name; the rest stay Nothing.
    ''' </summary>
    Private _frmKeiyakuEnt As frmKeiyakuEnt
    Private _frmKozaNyukin As frmKozaNyukin
    Private _frmYanushiNyukin As frmYanushiNyukin
    Private _frmYanushiKozyoList As frmYanushiKozyoList
    Private _frmYanushiKozyoEnt As frmYanushiKozyoEnt
    Private _frmJishashiharaiEnt As frmJishashiharaiEnt
    Private _frmJishashiharaiList As frmJishashiharaiList
    Private _frmToiawaseList As frmToiawaseList
    Private _frmToiawaseEnt As frmToiawaseEnt
    Private _frmBukkenSokinList As frmBukkenSokinList
    Private _frmSokinMeisai As frmSokinMeisai
    Private _frmNyukinJokyo As frmNyukinJokyo
    Private _frmNenkanSokin As frmBukkenNenkanSokinList
    Private _frmYanushiNyukinList As frmYanushiNyukinList
    Private _frmKeiyakushaSeikyuList As frmKeiyakushaSeikyuList
    Private _frmKoteiKoujoList As frmKoteiKoujoList
    Private _frmKoteiKoujoEnt As frmKoteiKoujoEnt
    Private _frmMinyuikinList As frmMinyuikinList
    Private _frmKazyoEnt As frmKazyoEnt
    Private _frmHenkinEnt As frmHenkinEnt
    Private _frmOshiraseList As frmOshiraseList
    Private _frmAtena As frmAtena

    ''' <summary>
    ''' When True, the matching search button does not open another owner or user child.
    ''' </summary>
    Private _ShowOwnerKensaku As Boolean = False
    Private _ShowUserKensaku As Boolean = False

    ''' <summary>
    ''' Holds the row picked by the last double-click, filled by SaveStruct and passed to the
    ''' opener's edit method.
    ''' </summary>
    Private sBukkenList As CommonStruct.BukkenList = Nothing
    Private _sUserMst As CommonStruct.UserMst = Nothing
    Private _sYanushiMst As CommonStruct.YanushiMst = Nothing

    ''' <summary>
    ''' The caller must also assign Owner to the same form, because Load casts Me.Owner, not frmOya,
    ''' to the typed field.
    ''' </summary>
    Sub New(ByVal frmOya As Form, Optional ByVal intRow As Integer = -1)

        ' この呼び出しは、Windows フォームデザイナで必要です。
        InitializeComponent()
        _frm = frmOya
        _intRow = intRow
        ' InitializeComponent() 呼び出しの後で初期化を追加します。
    End Sub
    Public Property sUserMst() As CommonStruct.UserMst
        Set(ByVal Value As CommonStruct.UserMst)
            _sUserMst = Value
        End Set
        Get
            Return _sUserMst
        End Get
    End Property
    Public Property sYanushiMst() As CommonStruct.YanushiMst
        Set(ByVal Value As CommonStruct.YanushiMst)
            _sYanushiMst = Value
        End Set
        Get
            Return _sYanushiMst
        End Get
    End Property
    Public Property ShowOwnerKensaku() As Boolean
        Set(ByVal Value As Boolean)
            _ShowOwnerKensaku = Value
        End Set
        Get
            Return _ShowOwnerKensaku
        End Get
    End Property
    Public Property ShowUserKensaku() As Boolean
        Set(ByVal Value As Boolean)
            _ShowUserKensaku = Value
        End Set
        Get
            Return _ShowUserKensaku
        End Get
    End Property
    ''' <summary>
    ''' Re-enables the opener however the dialog goes away, including the window's own close box.
    ''' </summary>
    Private Sub FrmBukken_kensaku_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        _frm.Enabled = True
    End Sub

    ''' <summary>
    ''' With exactly one row selected, End works like a double-click and returns that row. Otherwise
    ''' it only re-enables the opener. Search clears the selection, so End returns nothing until a
    ''' row is chosen.
    ''' </summary>
    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        If dgvBukkenList.SelectedRows.Count = 1 Then
            DgvBukkenList_DoubleClick(sender, e)
        Else
            _frm.Enabled = True
        End If
        ' Also runs after the double-click path, which has queued its own Close through
        ' BeginInvoke.
        Close()
    End Sub

    ''' <summary>
    ''' Active only when KeyPreview is on, as set in Load. Enter moves focus like Tab, and
    ''' Shift+Enter moves backward, except when the focused control's ToString contains
    ''' "DataGridView" or "dgv", so Enter keeps its normal meaning in the grid.
    ''' </summary>
    Private Sub FrmBukken_kensaku_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim currentControl As Control = Me.ActiveControl
        Dim strControlName As String = ""
        If currentControl IsNot Nothing Then
            strControlName = currentControl.ToString()
        End If
        If Not (strControlName.Contains("DataGridView") Or strControlName.Contains("dgv")) Then
            If e.KeyCode = Windows.Forms.Keys.Enter Then
                ProcessTabKey(Not e.Shift)
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub FrmBukken_kensaku_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim Ctrl As Control
        ' KeyPreview lets the form see key presses before the focused control does, so the KeyDown
        ' handler can turn Enter into Tab.
        Me.KeyPreview = True
        AddHandler Me.KeyDown, AddressOf Me.FrmBukken_kensaku_KeyDown

        ' Only walks the form's direct children. Text boxes inside a panel or group box get no
        ' KeyPress handler from this loop.
        For Each Ctrl In Me.Controls
            'もしコントロールがTextBoxコントロールだったときは
            If TypeOf Ctrl Is TextBox Then
                ' ImeMode.Disable marks a text box as numeric. It gets the numeric key filter, and
                ' the others get the common Enter handling.
                If CType(Ctrl, TextBox).ImeMode = Windows.Forms.ImeMode.Disable Then
                    AddHandler CType(Ctrl, TextBox).KeyPress, AddressOf Me.NumericText_KeyPress
                Else
                    AddHandler CType(Ctrl, TextBox).KeyPress, AddressOf Me.TextBox_KeyPress
                End If
            End If
        Next

        ' If Owner is not the type that matches _frm.Name, CType throws here. If Owner was never
        ' set, the field stays Nothing and the double-click call on it fails.
        If _frm.Name = "frmKeiyakuEnt" Then
            _frmKeiyakuEnt = CType(Me.Owner, frmKeiyakuEnt)
        ElseIf _frm.Name = "frmKozaNyukin" Then
            _frmKozaNyukin = CType(Me.Owner, frmKozaNyukin)
        ElseIf _frm.Name = "frmYanushiNyukin" Then
            _frmYanushiNyukin = CType(Me.Owner, frmYanushiNyukin)
        ElseIf _frm.Name = "frmYanushiKozyoList" Then
            _frmYanushiKozyoList = CType(Me.Owner, frmYanushiKozyoList)
        ElseIf _frm.Name = "frmYanushiKozyoEnt" Then
            _frmYanushiKozyoEnt = CType(Me.Owner, frmYanushiKozyoEnt)
        ElseIf _frm.Name = "frmJishashiharaiEnt" Then
            _frmJishashiharaiEnt = CType(Me.Owner, frmJishashiharaiEnt)
        ElseIf _frm.Name = "frmToiawaseList" Then
            _frmToiawaseList = CType(Me.Owner, frmToiawaseList)
        ElseIf _frm.Name = "frmToiawaseEnt" Then
            _frmToiawaseEnt = CType(Me.Owner, frmToiawaseEnt)
        ElseIf _frm.Name = "frmBukkenSokinList" Then
            _frmBukkenSokinList = CType(Me.Owner, frmBukkenSokinList)
        ElseIf _frm.Name = "frmSokinMeisai" Then
            _frmSokinMeisai = CType(Me.Owner, frmSokinMeisai)
        ElseIf _frm.Name = "frmBukkenNenkanSokinList" Then
            _frmNenkanSokin = CType(Me.Owner, frmBukkenNenkanSokinList)
        ElseIf _frm.Name = "frmNyukinJokyo" Then
            _frmNyukinJokyo = CType(Me.Owner, frmNyukinJokyo)
        ElseIf _frm.Name = "frmJishashiharaiList" Then
            _frmJishashiharaiList = CType(Me.Owner, frmJishashiharaiList)
        ElseIf _frm.Name = "frmYanushiNyukinList" Then
            _frmYanushiNyukinList = CType(Me.Owner, frmYanushiNyukinList)
        ElseIf _frm.Name = "frmKeiyakushaSeikyuList" Then
            _frmKeiyakushaSeikyuList = CType(Me.Owner, frmKeiyakushaSeikyuList)
        ElseIf _frm.Name = "frmKoteiKoujoList" Then
            _frmKoteiKoujoList = CType(Owner, frmKoteiKoujoList)
        ElseIf _frm.Name = "frmKoteiKoujoEnt" Then
            _frmKoteiKoujoEnt = CType(Me.Owner, frmKoteiKoujoEnt)
        ElseIf _frm.Name = "frmMinyuikinList" Then
            _frmMinyuikinList = CType(Me.Owner, frmMinyuikinList)
        ElseIf _frm.Name = "frmKazyoEnt" Then
            _frmKazyoEnt = CType(Me.Owner, frmKazyoEnt)
        ElseIf _frm.Name = "frmHenkinEnt" Then
            _frmHenkinEnt = CType(Me.Owner, frmHenkinEnt)
        ElseIf _frm.Name = "frmOshiraseList" Then
            _frmOshiraseList = CType(Me.Owner, frmOshiraseList)
        ElseIf _frm.Name = "frmAtena" Then
            _frmAtena = CType(Me.Owner, frmAtena)
        End If

        ' Runs the search at once, so the grid opens filled with every current building before the
        ' user types a filter.
        BtnSearch_Click(sender, e)

    End Sub

    Private Sub BtnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cMsg As New CommonMsg

        ' Sets up the named log before the logger is used in this method.
        CreateCustomLog(_log4netLogName)
        Try
            Dim StrSQL As New System.Text.StringBuilder
            Dim StrWHERE As New System.Text.StringBuilder
            Dim StrOrderSQL As New System.Text.StringBuilder
            Dim dtParams As DataTable = CreateParamDataTable()

            ' The number, name and kana conditions refer only to TB columns. The same text is
            ' appended to both halves of the UNION below, so both halves filter on the building
            ' row.
            If Not String.IsNullOrWhiteSpace(Me.txtBUKKEN_NO.Text) Then
                StrWHERE.Append(" AND TB.BUKKEN_NO = @BUKKEN_NO ")
            End If

            If Not String.IsNullOrWhiteSpace(Me.txtBUKKEN_MEI.Text) Then
                StrWHERE.Append(" AND TB.BUKKEN_MEI LIKE @BUKKEN_MEI ")
            End If

            If Not String.IsNullOrWhiteSpace(Me.txtBUKKEN_MEI_KANA.Text) Then
                StrWHERE.Append(" AND TB.BUKKEN_MEI_KANA LIKE @BUKKENMEIKANA ")
            End If

            ' First half: buildings whose ownership class is 1, with owner, staff and end date
            ' taken from the building row itself.
            StrSQL.Append("SELECT ")
            StrSQL.Append("  TB.BUKKEN_NO , ")
            StrSQL.Append("  TB.BUKKEN_MEI , ")
            StrSQL.Append("  TB.BUKKEN_MEI_KANA , ")
            StrSQL.Append("  KB4.KBN_MEI AS OWN_CLASS_MEI, ")
            StrSQL.Append("  MO.OWNER_MEI , ")
            ' The end date is formatted to text, with '' for NULL, so that both halves of the
            ' UNION give the same column type.
            StrSQL.Append("  IIF(TB.OWN_END_DATE IS NULL, '', FORMAT(TB.OWN_END_DATE, 'yyyy/MM/dd')) AS OWN_END_DATE , ")
            StrSQL.Append("  MU.USER_MEI AS TANTO_MEI , ")
            StrSQL.Append("  TB.BUKKEN_ID , ")
            StrSQL.Append("  TB.OWNER_ID , ")
            StrSQL.Append("  TB.TANTO_ID ")
            StrSQL.Append("FROM ")
            StrSQL.Append("  T_BUKKEN TB ")
            StrSQL.Append("  LEFT JOIN  M_OWNER MO ON TB.OWNER_ID = MO.OWNER_ID ")
            StrSQL.Append("  LEFT JOIN  M_USER MU ON TB.TANTO_ID = MU.USER_ID ")
            ' The inner join drops any building whose OWN_CLASS_CD has no active (DFG = 0) kind-4
            ' entry in M_KBN.
            StrSQL.Append("  INNER JOIN ( SELECT KBN_CD, KBN_MEI FROM M_KBN WHERE KBN_KIND = " & 4 & " AND DFG = " & 0 & " ) KB4 ON TB.OWN_CLASS_CD = KB4.KBN_CD ")
            StrSQL.Append("WHERE ")
            StrSQL.Append("  TB.DFG = " & 0)
            StrSQL.Append("  AND OWN_CLASS_CD = " & 1)
            StrSQL.Append(StrWHERE.ToString)

            ' Owner and staff filters are added per half, because the first half compares building
            ' columns (TB) and the second compares room columns (TR).
            If Not String.IsNullOrWhiteSpace(Me.txtOWNER_ID.Text) Then
                StrSQL.Append(" AND TB.OWNER_ID = @OWNER_ID ")
            End If

            If Not String.IsNullOrWhiteSpace(Me.txtTANTO_ID.Text) Then
                StrSQL.Append(" AND TB.TANTO_ID = @TANTO_ID ")
            End If
            ' Unless chkTaisho is ticked, only rows with no end date, or an end date later than
            ' today, are kept. Both sides are formatted as yyyy/MM/dd, so text order matches date
            ' order. A row ending today is excluded, because the test is strictly greater.
            If Not chkTaisho.Checked Then
                StrSQL.Append(" AND (TB.OWN_END_DATE IS NULL ")
                StrSQL.Append("   OR (TB.OWN_END_DATE IS NOT NULL AND FORMAT(TB.OWN_END_DATE, 'yyyy/MM/dd') > FORMAT(GETDATE(), 'yyyy/MM/dd'))) ")
            End If
            ' UNION, not UNION ALL, also removes duplicate rows across and within the halves.
            ' Rooms of one building that share the same owner, staff and end date therefore show
            ' as one line.
            StrSQL.Append("  UNION ")
            ' Second half: buildings of ownership class 2 listed through their rooms, with owner,
            ' staff, end date and IDs taken from each room, and number, name and class name from
            ' its building.
            StrSQL.Append("SELECT distinct ")
            StrSQL.Append("  TB.BUKKEN_NO , ")
            StrSQL.Append("  TB.BUKKEN_MEI , ")
            StrSQL.Append("  TB.BUKKEN_MEI_KANA , ")
            StrSQL.Append("  KB4.KBN_MEI AS OWN_CLASS_MEI, ")
            StrSQL.Append("  MO.OWNER_MEI , ")
            StrSQL.Append("  IIF(TR.OWN_END_DATE IS NULL, '', FORMAT(TR.OWN_END_DATE, 'yyyy/MM/dd')) AS OWN_END_DATE , ")
            StrSQL.Append("  MU.USER_MEI AS TANTO_MEI , ")
            StrSQL.Append("  TR.BUKKEN_ID , ")
            StrSQL.Append("  TR.OWNER_ID , ")
            StrSQL.Append("  TR.TANTO_ID ")
            StrSQL.Append("FROM ")
            StrSQL.Append("  T_ROOM TR ")
            ' The inner join keeps only rooms whose building exists, and the filters on TB name
            ' columns apply through it.
            StrSQL.Append("  INNER JOIN T_BUKKEN TB ON TR.BUKKEN_ID = TB.BUKKEN_ID ")
            StrSQL.Append("  LEFT JOIN  M_OWNER MO ON TR.OWNER_ID = MO.OWNER_ID ")
            StrSQL.Append("  LEFT JOIN  M_USER MU ON TR.TANTO_ID = MU.USER_ID ")
            StrSQL.Append("  INNER JOIN ( SELECT KBN_CD, KBN_MEI FROM M_KBN WHERE KBN_KIND = " & 4 & " AND DFG = " & 0 & " ) KB4 ON TB.OWN_CLASS_CD = KB4.KBN_CD ")
            StrSQL.Append("WHERE TR.DFG = " & 0)
            StrSQL.Append("  AND OWN_CLASS_CD = " & 2)
            StrSQL.Append(StrWHERE.ToString)

            If Not String.IsNullOrWhiteSpace(Me.txtOWNER_ID.Text) Then
                StrSQL.Append(" AND TR.OWNER_ID = @OWNER_ID ")
            End If

            If Not String.IsNullOrWhiteSpace(Me.txtTANTO_ID.Text) Then
                StrSQL.Append(" AND TR.TANTO_ID = @TANTO_ID ")
            End If
            If Not chkTaisho.Checked Then
                StrSQL.Append(" AND (TR.OWN_END_DATE IS NULL ")
                StrSQL.Append("   OR (TR.OWN_END_DATE IS NOT NULL AND FORMAT(TR.OWN_END_DATE, 'yyyy/MM/dd') > FORMAT(GETDATE(), 'yyyy/MM/dd'))) ")
            End If
            ' ORDER BY applies to the whole UNION, sorting by building number and then owner, so a
            ' class-2 building's owner rows sit together.
            StrSQL.Append(" ORDER BY ")
            StrSQL.Append("  BUKKEN_NO, OWNER_ID ")

            ' Each parameter is added only under the same condition that put its placeholder into
            ' the SQL. A name used in both halves, such as @OWNER_ID, needs only one row.
            If Not String.IsNullOrWhiteSpace(Me.txtBUKKEN_NO.Text) Then
                AddParamDataTable(dtParams, "@BUKKEN_NO", SqlDbType.Int, Me.txtBUKKEN_NO.Text)
            End If
            If Not String.IsNullOrWhiteSpace(Me.txtBUKKEN_MEI.Text) Then
                ' Wrapped in % on both sides for a contains match. For example, typing "ABC" sends
                ' "%ABC%", which matches any name that contains ABC.
                AddParamDataTable(dtParams, "@BUKKEN_MEI", SqlDbType.NVarChar, "%" & Me.txtBUKKEN_MEI.Text & "%")
            End If
            If Not String.IsNullOrWhiteSpace(Me.txtBUKKEN_MEI_KANA.Text) Then
                AddParamDataTable(dtParams, "@BUKKENMEIKANA", SqlDbType.NVarChar, "%" & Me.txtBUKKEN_MEI_KANA.Text & "%")
            End If

            If Not String.IsNullOrWhiteSpace(Me.txtOWNER_ID.Text) Then
                AddParamDataTable(dtParams, "@OWNER_ID", SqlDbType.Int, Me.txtOWNER_ID.Text)
            End If

            If Not String.IsNullOrWhiteSpace(Me.txtTANTO_ID.Text) Then
                ' The staff ID is sent as VarChar, while the building and owner IDs are sent as
                ' Int. The numeric key filter covers txtBUKKEN_NO and txtOWNER_ID, but not this
                ' box.
                AddParamDataTable(dtParams, "@TANTO_ID", SqlDbType.VarChar, Me.txtTANTO_ID.Text)
            End If


            Cursor.Current = Cursors.WaitCursor
            Dim dt As DataTable
            Dim sql As String = ""
            ' With no filters the plain overload runs and the raw SQL is logged. Otherwise the
            ' parameter overload runs and mdlCommandTextWithParameters is logged in place of the
            ' raw text.
            If dtParams.Rows.Count = 0 Then
                dt = GetDataTable(StrSQL.ToString)
                sql = StrSQL.ToString
            Else
                dt = GetDataTable(StrSQL.ToString, dtParams)
                sql = mdlCommandTextWithParameters
            End If
            log.Info(sql)
            ' A result with rows is bound directly. With none, the grid is emptied, the I0001
            ' message is shown and the grid is disabled, so nothing stale can be double-clicked.
            If dt.Rows.Count > 0 Then
                dgvBukkenList.DataSource = dt
                dgvBukkenList.Enabled = True
            Else
                ClearDataGridList(dgvBukkenList.DataSource)
                cMsg.DispMsg("I0001", Me.Text)
                dgvBukkenList.Enabled = False
            End If
            ' Clears the row that binding selects by default, so End and double-click need an
            ' explicit user choice.
            dgvBukkenList.ClearSelection()
            Cursor.Current = Cursors.Default

        Catch ex As Exception
            ' On any failure the grid keeps what it showed before. The user sees E0028 and the
            ' stack trace is logged.
            cMsg.DispMsg("E0028", Me.Text, "物件情報の取得")
            log.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Private Sub DgvBukkenList_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles dgvBukkenList.DoubleClick
        Dim cMsg As New CommonMsg

        ' E0019 is shown unless exactly one row is selected. Multi-select or no selection stops
        ' here, and the dialog stays open.
        If dgvBukkenList.SelectedRows.Count <> 1 Then
            cMsg.DispMsg("E0019", Me.Text)
            Exit Sub
        End If

        ' The row is read through CurrentRow, which is assumed to be the single selected row
        ' checked above.
        Dim r As DataGridViewRow = dgvBukkenList.Rows(dgvBukkenList.CurrentRow.Index)
        SaveStruct(r)
        ' Dispatch mirrors the Name chain in Load. An opener name not listed here gets no
        ' callback, but it is still re-enabled and the dialog still closes.
        If _frm.Name = "frmKeiyakuEnt" Then         ' 契約エントリー画面..物件番号
            _frmKeiyakuEnt.txtBUKKEN_NO_Edit(sBukkenList)
        ElseIf _frm.Name = "frmKozaNyukin" Then         ' 口座入金画面..物件番号
            _frmKozaNyukin.txtBUKKEN_NO_Edit(sBukkenList)
        ElseIf _frm.Name = "frmYanushiKozyoList" Then         ' 家主控除一覧表画面..物件番号
            _frmYanushiKozyoList.txtBUKKEN_NO_Edit(sBukkenList)
        ElseIf _frm.Name = "frmYanushiKozyoEnt" Then         ' 家主控除登録画面..物件番号
            _frmYanushiKozyoEnt.txtBUKKEN_NO_Edit(sBukkenList)
        ElseIf _frm.Name = "frmJishashiharaiEnt" Then         ' 自社支払登録画面
            _frmJishashiharaiEnt.txtBUKKEN_NO_Edit(sBukkenList)
        ElseIf _frm.Name = "frmToiawaseList" Then         ' 契約問合せ連絡記録一覧画面
            _frmToiawaseList.txtBUKKEN_NO_Edit(sBukkenList)
        ElseIf _frm.Name = "frmToiawaseEnt" Then         ' 問合せ連絡記録詳細画面
            _frmToiawaseEnt.txtBUKKEN_NO_Edit(sBukkenList)
        ElseIf _frm.Name = "frmBukkenSokinList" Then         ' 物件別送金一覧画面
            _frmBukkenSokinList.txtBUKKEN_NO_Edit(sBukkenList)
        ElseIf _frm.Name = "frmSokinMeisai" Then         ' 送金明細画面
            _frmSokinMeisai.txtBUKKEN_NO_Edit(sBukkenList)
        ElseIf _frm.Name = "frmBukkenNenkanSokinList" Then          ' 個人対応年間送金一覧画面
            _frmNenkanSokin.txtBUKKEN_NO_Edit(sBukkenList)
        ElseIf _frm.Name = "frmNyukinJokyo" Then          ' 入金状況明細画面
            ' _intRow comes from the constructor. 0 fills the From box and 1 the To box, and any
            ' other value fills neither.
            If _intRow = 0 Then
                _frmNyukinJokyo.txtBUKKEN_NO_From_Edit(sBukkenList)
            ElseIf _intRow = 1 Then
                _frmNyukinJokyo.txtBUKKEN_NO_To_Edit(sBukkenList)
            End If
        ElseIf _frm.Name = "frmJishashiharaiList" Then         ' 自社支払一覧画面
            _frmJishashiharaiList.txtBUKKEN_NO_Edit(sBukkenList)
        ElseIf _frm.Name = "frmYanushiNyukinList" Then         ' 家主入金一覧画面..物件番号
            _frmYanushiNyukinList.txtBUKKEN_NO_Edit(sBukkenList)
        ElseIf _frm.Name = "frmKeiyakushaSeikyuList" Then         ' 契約者請求一覧画面..物件番号
            _frmKeiyakushaSeikyuList.txtBUKKEN_NO_Edit(sBukkenList)
        ElseIf _frm.Name = "frmKoteiKoujoList" Then         ' 固定控除一覧画面..物件番号
            _frmKoteiKoujoList.txtBUKKEN_NO_Edit(sBukkenList)
        ElseIf _frm.Name = "frmKoteiKoujoEnt" Then         ' 固定控除登録画面
            _frmKoteiKoujoEnt.txtBUKKEN_NO_Edit(sBukkenList)
        ElseIf _frm.Name = "frmMinyuikinList" Then         ' 未入金一覧画面
            If _intRow = 0 Then
                _frmMinyuikinList.txtBUKKEN_NO_From_Edit(sBukkenList)
            ElseIf _intRow = 1 Then
                _frmMinyuikinList.txtBUKKEN_NO_To_Edit(sBukkenList)
            End If
        ElseIf _frm.Name = "frmKazyoEnt" Then         ' 仮受金の取消処理画面
            _frmKazyoEnt.txtBUKKEN_NO_Edit(sBukkenList)
        ElseIf _frm.Name = "frmHenkinEnt" Then         ' 返金処理画面
            _frmHenkinEnt.txtBUKKEN_NO_Edit(sBukkenList)
        ElseIf _frm.Name = "frmOshiraseList" Then         ' おしらせ一覧
            _frmOshiraseList.txtBUKKEN_NO_Edit(sBukkenList)
        ElseIf _frm.Name = "frmAtena" Then         ' 宛名設定
            _frmAtena.txtBUKKEN_NO_Edit(sBukkenList)
        End If

        ' Re-enabled here as well as in Disposed, so the opener is usable as soon as it receives
        ' the value.
        _frm.Enabled = True
        ' Closed once the grid's double-click has finished: Mono's grid goes on to read the mouse
        ' position from its window after this handler, and a window closed here is already gone.
        BeginInvoke(New MethodInvoker(AddressOf Close))

    End Sub
    ''' <summary>
    ''' Copies only the building number, name, kana and ID from the grid. The other slots of the
    ''' structure are fixed blanks and a 0, so owner and staff columns shown in the grid are not
    ''' passed back.
    ''' </summary>
    Private Sub SaveStruct(ByVal r As DataGridViewRow)
        sBukkenList.SetBukkenList(r.Cells(colBUKKEN_NO.Name).Value _
                                     , r.Cells(colBUKKEN_MEI.Name).Value _
                                     , r.Cells(colBUKKEN_MEI_KANA.Name).Value _
                                     , "" _
                                     , "" _
                                     , r.Cells(colBUKKEN_ID.Name).Value _
                                     , 0 _
                                     , "")
    End Sub

    ''' <summary>
    ''' Opens the user picker with this form as both parent and Owner, unless ShowUserKensaku says
    ''' not to. This form is disabled in both branches.
    ''' </summary>
    Private Sub BtnUserSearch_Click(sender As Object, e As EventArgs) Handles btnUserSearch.Click
        If Not ShowUserKensaku Then
            Dim frmU As New frmUser(Me, 0, -1, -1) With {
                .Owner = Me
            }
            frmU.Show()
            frmU.Activate()
        End If
        Me.Enabled = False
    End Sub
    ''' <summary>
    ''' Owner picker counterpart of the user search button. ShowOwnerKensaku decides whether the
    ''' list is opened.
    ''' </summary>
    Private Sub BtnOwnerSearch_Click(sender As Object, e As EventArgs) Handles btnOwnerSearch.Click
        If Not ShowOwnerKensaku Then
            Dim frmY As New frmYanushiList(Me, 0, -1, -1, False) With {
                .Owner = Me
            }
            frmY.Show()
            frmY.Activate()
        End If
        Me.Enabled = False
    End Sub
    ''' <summary>
    ''' Checks a typed owner ID against the owner master. Blank input skips the lookup and clears
    ''' the name label. An unknown ID shows E0100, selects the text and cancels validation, so focus
    ''' stays in the box.
    ''' </summary>
    Private Sub TxtOWNER_ID_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtOWNER_ID.Validating
        Dim cControl As New CommonControl
        Dim cMsg As New CommonMsg

        Dim strName As String = ""
        If Not String.IsNullOrWhiteSpace(Me.txtOWNER_ID.Text) Then
            strName = cControl.GetOwnerMeiOfText(Me.txtOWNER_ID.Text, 0)
            If String.IsNullOrWhiteSpace(strName) Then
                cMsg.DispMsg("E0100", Me.Text, Me.txtOWNER_ID.Text, "家主マスタ")
                Me.txtOWNER_ID.SelectAll()
                e.Cancel = True
            End If
        End If
        ' Written on every pass, so a failed lookup also blanks any name shown earlier.
        Me.lblOWNER_MEI.Text = strName
    End Sub

    ''' <summary>
    ''' Same check as the owner box, but against the user master, filling the staff name label.
    ''' </summary>
    Private Sub TxtTANTO_ID_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTANTO_ID.Validating
        Dim cControl As New CommonControl
        Dim cMsg As New CommonMsg

        Dim strName As String = ""
        If Not String.IsNullOrWhiteSpace(Me.txtTANTO_ID.Text) Then
            strName = cControl.GetTantoMei(Me.txtTANTO_ID.Text, 0)
            If String.IsNullOrWhiteSpace(strName) Then
                cMsg.DispMsg("E0100", Me.Text, Me.txtTANTO_ID.Text, "ユーザマスタ")
                Me.txtTANTO_ID.SelectAll()
                e.Cancel = True
            End If
        End If
        Me.lblTANTO_MEI.Text = strName
    End Sub

    ''' <summary>
    ''' Hooked in Load for text boxes whose ImeMode is not Disable. The shared Common handler does
    ''' the Enter-to-next-field work.
    ''' </summary>
    Private Sub TextBox_KeyPress(ByVal sender As Object _
                ,                           ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim comm As New Common

        '共通処理のEnterで次項目に移動するイベントを呼ぶ
        comm.TextBox_KeyPress(sender, e)

    End Sub

    ''' <summary>
    ''' The Handles clause wires it to txtOWNER_ID and txtBUKKEN_NO directly. Load also attaches it
    ''' to any direct-child text box with ImeMode.Disable.
    ''' </summary>
    Private Sub NumericText_KeyPress(ByVal sender As Object _
                                             , ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOWNER_ID.KeyPress, txtBUKKEN_NO.KeyPress

        Dim comm As New Common

        comm.NumericText_KeyPress(sender, e)

    End Sub

    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        ClearDisp()
    End Sub

    ''' <summary>
    ''' Resets the filter inputs only. It does not search again, and the grid keeps its rows until
    ''' the next search.
    ''' </summary>
    Private Sub ClearDisp()
        Dim Ctrl As Control

        ' Only direct children are visited, the same as in Load.
        For Each Ctrl In Me.Controls
            If TypeOf Ctrl Is TextBox Then
                CType(Ctrl, TextBox).Clear()
            End If
            If TypeOf Ctrl Is Label Then
                If CType(Ctrl, Label).Name = Me.lblTANTO_MEI.Name _
                    Or CType(Ctrl, Label).Name = Me.lblOWNER_MEI.Name Then
                    CType(Ctrl, Label).Text = ""
                End If
            End If
            ' Unticking chkTaisho puts back the default that hides rows whose end date has passed.
            If TypeOf (Ctrl) Is System.Windows.Forms.CheckBox Then
                CType(Ctrl, CheckBox).Checked = False
            End If
        Next

    End Sub
    ''' <summary>
    ''' The first-column value of the last clicked row, kept so the Sorted handler can find the same
    ''' row again after a header sort.
    ''' </summary>
    Dim intRow As Integer
    ''' <summary>
    ''' Reads the value from CurrentRow rather than from the event's row index.
    ''' </summary>
    Private Sub dgvBukkenList_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvBukkenList.CellClick
        If Not (dgvBukkenList.CurrentRow Is Nothing) Then
            intRow = dgvBukkenList.CurrentRow.Cells(0).Value
        End If
    End Sub

    ''' <summary>
    ''' After a sort, makes the first row whose first cell equals the saved value current again, so
    ''' the highlight follows that record. If two rows share the value, the first match in the new
    ''' order wins. If nothing was clicked, the field stays 0.
    ''' </summary>
    Private Sub dgvBukkenList_Sorted(sender As Object, e As EventArgs) Handles dgvBukkenList.Sorted
        For i As Integer = 0 To dgvBukkenList.Rows.Count - 1 Step 1
            If intRow = dgvBukkenList.Rows(i).Cells(0).Value Then
                dgvBukkenList.CurrentCell = dgvBukkenList.Item(0, i)
                Exit For
            End If
        Next
    End Sub
End Class
