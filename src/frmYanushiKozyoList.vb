' Searches the T_OWNER_KOUJO records and shows them in a grid with a combined amount total and a
' row count. The filters are a date range, a deduction-target owner ID, a property number and a
' room number. The search criteria also feed the frmYanushiKozyoEnt entry form, which is opened
' for insert, update or delete while this form disables itself. The selected record's
' OWNER_KOUJO_ID is kept as text in lblRow, with -1 meaning none. Searching and sorting use it to
' put the grid cursor back on the same record. _beforeBukkenNo remembers the last accepted
' property number, so changing the property clears any room already chosen.
Imports log4net
Imports System.Linq
Imports System.ComponentModel
Imports System.Reflection

Public Class frmYanushiKozyoList

    '****************************************
    '○　変数宣言
    '****************************************
    Private ReadOnly intMode As Integer '起動されたモード
    Private ReadOnly _log4netLogName As String = "家主控除一覧"
    Private _frm As Form                '号室表一覧 or 集金対象一覧
    Private _strDefaultFormText As String
    ''' <summary>
    ''' These flags only decide whether a new search window is created when a search button is
    ''' clicked. Nothing in this form sets them, so other code must set them through the public
    ''' properties.
    ''' </summary>
    Private _ShowYanushiKensaku As Boolean = False       '家主検索
    Private _ShowBukkenKensaku As Boolean = False        '物件検索
    ''' <summary>
    ''' Filled by ChkSelectedDgvList from the current grid row just before the entry form opens for
    ''' update or delete. It keeps its last value otherwise.
    ''' </summary>
    Private _ownKoujoID As Integer = -1 '家主控除ID
    Private _frmYanushiKozyoEnt As frmYanushiKozyoEnt
    ''' <summary>
    ''' Filled after each successful search with, in order, the deduction-target owner ID, the
    ''' property ID and the room ID text. Insert passes these to the entry form as defaults. Clear
    ''' empties all three.
    ''' </summary>
    Private _arrSearch(2) As String '0=物件ID、1=家主ID、2=部屋ID
    ''' <summary>
    ''' ctlRoomNo compares the current property number against this. Callers update it only after
    ''' ctlRoomNo runs, so the comparison sees the previous value.
    ''' </summary>
    Private _beforeBukkenNo As String = ""

    ''' <summary>
    ''' intMode is assigned before InitializeComponent because it is ReadOnly and must be set in the
    ''' constructor. The title captured after InitializeComponent is the designer text, and it is
    ''' used as the caption for every message and operation log.
    ''' </summary>
    Public Sub New(ByVal frmOya As Form, ByVal mode As Integer)
        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        intMode = mode
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _frm = frmOya
        _strDefaultFormText = Me.Text
    End Sub

    Public Property ShowYanushiKensaku() As Boolean
        Get
            Return _ShowYanushiKensaku
        End Get
        Set(ByVal value As Boolean)
            _ShowYanushiKensaku = value
        End Set
    End Property

    Public Property ShowBukkenKensaku() As Boolean
        Get
            Return _ShowBukkenKensaku
        End Get
        Set(ByVal value As Boolean)
            _ShowBukkenKensaku = value
        End Set
    End Property

    Private Sub Frm_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Me.Close()
    End Sub

    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The window is pinned to the top-left corner. KeyPreview lets the form see Enter before the
    ''' focused control does. BtnClear_Click runs Init a second time and leaves the grid and the
    ''' CSV, update and delete buttons disabled until a search returns rows.
    ''' </summary>
    Private Sub FrmYanushiKozyoList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Top = 1
        Me.Left = 1
        Me.KeyPreview = True
        AddHandler Me.KeyDown, AddressOf FrmYanushiKozyoList_KeyDown
        'コントロールのイベントを設定する
        SetCtrlEvent()

        'Log出力
        CommonMdl.CreateCustomLog(_log4netLogName)

        '画面項目・変数初期化
        Init()

        Call BtnClear_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Enter is turned into Tab (Shift+Enter moves backwards) so data entry can go field to field.
    ''' Grids are excluded by matching "DataGridView" or "dgv" in the active control's ToString, so
    ''' Enter keeps its normal grid behaviour there.
    ''' </summary>
    Private Sub FrmYanushiKozyoList_KeyDown(sender As Object, e As KeyEventArgs)
        Dim focusControl As Control = Me.ActiveControl
        Dim controlName As String = ""

        If focusControl IsNot Nothing Then
            controlName = focusControl.ToString()
        End If

        If controlName.Contains("DataGridView") = True Or controlName.Contains("dgv") = True Then
        Else
            If e.KeyCode = Keys.Enter Then
                Me.ProcessTabKey(Not e.Shift)
                e.Handled = True
            End If
        End If
    End Sub

    '*************************
    '*** 関数定義
    '*************************
    Private Sub SetCtrlEvent()
        SetEvent(Me.Controls)
    End Sub

    ''' <summary>
    ''' Only the direct children of the collection passed in are visited, so text boxes nested
    ''' inside panels or group boxes get no KeyPress handler. A text box with IME disabled is
    ''' treated as numeric-only and gets the numeric filter; all others get the general filter.
    ''' </summary>
    Private Sub SetEvent(ByVal Controls As Object)
        For Each cs As Control In Controls
            'イベントの追加
            If TypeOf cs Is TextBox Then
                If CType(cs, TextBox).ImeMode = Windows.Forms.ImeMode.Disable Then
                    AddHandler CType(cs, TextBox).KeyPress, AddressOf NumericText_KeyPress
                Else
                    AddHandler CType(cs, TextBox).KeyPress, AddressOf TextBox_KeyPress
                End If
            End If
        Next
    End Sub

    Private Sub TextBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim cKeyPress As New Common
        cKeyPress.TextBox_KeyPress(sender, e)
    End Sub

    Private Sub NumericText_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim cKeyPress As New Common
        cKeyPress.NumericText_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' This resets the filters, empties the grid source and returns the form to its no-result
    ''' state. It also forgets the insert defaults and the previous property number, so the next
    ''' property entry is treated as a change.
    ''' </summary>
    Private Sub BtnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        '画面項目初期化
        Init()

        With dgvYNSKojoList
            CommonMdl.ClearDataGridList(.DataSource)
        End With

        'ボタン利用可
        btnCsv.Enabled = False
        btnUpd.Enabled = False
        btnDel.Enabled = False
        dgvYNSKojoList.Enabled = False

        '大画面への連携変数追加
        _arrSearch(0) = ""
        _arrSearch(1) = ""
        _arrSearch(2) = ""

        '戻り先の画面に渡す物件番号を初期化
        _beforeBukkenNo = ""
    End Sub

    ''' <summary>
    ''' Controls are classified only by substrings of their names. lblRow itself contains "lbl" and
    ''' may be cleared during the loop. Because it is reset to -1 each time any lbl/txt control is
    ''' cleared, it always ends as -1 whatever order the controls come in. The room input, list
    ''' button and list start disabled until a property is set.
    ''' </summary>
    Private Sub Init()
        Dim common As New Common
        Dim controls As Control() = common.GetAllControls(Me)
        For index = 0 To controls.Length - 1
            If (controls(index).Name.Contains("lbl") Or controls(index).Name.Contains("txt")) Then
                controls(index).Text = Nothing
                'データグリッド行のIndexを初期化する
                Me.lblRow.Text = -1
            ElseIf controls(index).Name.Contains("lst") Then
                'コントロールのクリア
                controls(index).Controls.Clear()
            ElseIf controls(index).Name.Contains("dgv") Then
                'データグリッドのデータをクリア
                controls(index).Controls.Clear()
            End If
        Next
        txtROOM_NO.Enabled = False
        btnLst.Enabled = False
        lstRoom.Enabled = False
    End Sub

    ''' <summary>
    ''' The search only runs when writing the start entry to the operation log succeeds; otherwise
    ''' nothing happens.
    ''' </summary>
    Private Sub BtnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim sMsg As New CommonMsg
        Dim strSql As Text.StringBuilder = New System.Text.StringBuilder()
        Dim sql As String

        'Logファイル設定
        CommonMdl.CreateCustomLog(_log4netLogName)
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        If True = CommonMdl.FuncOperationLog(CommonMdl.CreateOperationLog(0, _strDefaultFormText, "検索処理開始")) Then

            Try
                '検索の条件入力エラーチェック
                If Not ChkSerchExec() Then
                    Exit Sub
                End If

                ' Parameters are added only for filters that have text. The SQL clauses above use
                ' the same IsNullOrWhiteSpace tests, so every placeholder in the query has a
                ' matching parameter.
                Dim Param As DataTable = CommonMdl.CreateParamDataTable()

                '抽出SQL 
                strSql.Append("SELECT")
                strSql.Append(" FORMAT(a.KOUJO_DATE, 'yyyy/MM/dd') AS KOUJO_DATE")
                strSql.Append(" ,i.NYUKIN_ITEM_MEI AS KOUJO_ITEM_MEI")
                strSql.Append(" ,a.KOUJO_GAKU")
                strSql.Append(" ,b.KBN_MEI AS TAX_KBN_MEI")
                strSql.Append(" ,a.TAX_GAKU")
                strSql.Append(" ,e.OWNER_MEI AS KOUJOSAKI_MEI")
                strSql.Append(" ,g.BUKKEN_MEI")
                strSql.Append(" ,h.ROOM_NO")
                strSql.Append(" ,d.KBN_MEI AS SOKIN_END_FLG_MEI")
                strSql.Append(" ,a.OWNER_KOUJO_ID")
                strSql.Append(" FROM")
                strSql.Append("  T_OWNER_KOUJO a")
                ' The deduction rows are inner-joined to the two M_KBN lookups, the property and
                ' the item master, so a row with no match in any of those is not listed. The owner
                ' and room are left-joined, so a missing target or room still shows the row with
                ' blank names.
                strSql.Append("   INNER JOIN M_KBN b ON a.TAX_KBN = b.KBN_CD AND b.KBN_KIND = " & 22)
                strSql.Append("   INNER JOIN M_KBN d ON a.SOKIN_END_FLG = d.KBN_CD AND d.KBN_KIND = " & 40)
                strSql.Append("   LEFT JOIN M_OWNER e ON a.KOUJOSAKI_ID = e.OWNER_ID")
                strSql.Append("   INNER JOIN T_BUKKEN g ON a.BUKKEN_ID = g.BUKKEN_ID")
                strSql.Append("   LEFT JOIN T_ROOM h ON a.BUKKEN_ID = h.BUKKEN_ID AND a.ROOM_ID = h.ROOM_ID")
                strSql.Append("   INNER JOIN M_NYUKIN_ITEM i ON a.KOUJO_ITEM = i.NYUKIN_ITEM")
                strSql.Append(" WHERE a.DFG = 0")
                strSql.Append("   AND a.KOUJO_KBN = " & 200)
                ' Dates are compared as zero-padded "yyyy/MM/dd" strings. That fixed-width form
                ' makes string order the same as date order, and both bounds are inclusive of the
                ' whole day.
                If Not String.IsNullOrWhiteSpace(txtKOUJO_DATE_FROM.Text) Then strSql.Append(" AND FORMAT(a.KOUJO_DATE,'yyyy/MM/dd') >= @KOUJO_DATE_FROM ")
                If Not String.IsNullOrWhiteSpace(txtKOUJO_DATE_TO.Text) Then strSql.Append(" AND FORMAT(a.KOUJO_DATE,'yyyy/MM/dd') <= @KOUJO_DATE_TO ")
                If Not String.IsNullOrWhiteSpace(Me.txtKOUJOSAKI_ID.Text) Then strSql.Append(" AND a.KOUJOSAKI_ID = @KOUJOSAKI_ID")
                If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then strSql.Append(" AND g.BUKKEN_NO = @BUKKEN_NO ")
                If Not String.IsNullOrWhiteSpace(txtROOM_NO.Text) Then strSql.Append(" AND h.ROOM_NO = @ROOM_NO ")
                strSql.Append(" ORDER BY a.KOUJO_DATE, a.KOUJO_ITEM")

                If Not String.IsNullOrWhiteSpace(txtKOUJO_DATE_FROM.Text) Then CommonMdl.AddParamDataTable(Param, "@KOUJO_DATE_FROM", SqlDbType.VarChar, Format(txtKOUJO_DATE_FROM.Value, "yyyy/MM/dd"))
                If Not String.IsNullOrWhiteSpace(txtKOUJO_DATE_TO.Text) Then CommonMdl.AddParamDataTable(Param, "@KOUJO_DATE_TO", SqlDbType.VarChar, Format(txtKOUJO_DATE_TO.Value, "yyyy/MM/dd"))
                If Not String.IsNullOrWhiteSpace(Me.txtKOUJOSAKI_ID.Text) Then CommonMdl.AddParamDataTable(Param, "@KOUJOSAKI_ID", SqlDbType.Int, txtKOUJOSAKI_ID.Text)
                ' The property number is sent as Int even though it comes from a text box.
                ' Non-numeric text would fail inside the query call and be reported by the Catch
                ' below.
                If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then CommonMdl.AddParamDataTable(Param, "@BUKKEN_NO", SqlDbType.Int, txtBUKKEN_NO.Text)
                If Not String.IsNullOrWhiteSpace(txtROOM_NO.Text) Then CommonMdl.AddParamDataTable(Param, "@ROOM_NO", SqlDbType.NVarChar, txtROOM_NO.Text)

                '抽出処理
                Cursor.Current = Cursors.WaitCursor
                Dim dt As DataTable
                ' With no filters the unparameterised call is used and the raw SQL is logged.
                ' Otherwise the logged text is what CommonMdl recorded for the parameterised
                ' command.
                If Param.Rows.Count = 0 Then
                    dt = CommonMdl.GetDataTable(strSql.ToString())
                    sql = strSql.ToString()
                Else
                    dt = CommonMdl.GetDataTable(strSql.ToString(), Param)
                    sql = CommonMdl.mdlCommandTextWithParameters
                End If
                log.Info(sql)

                '大画面への連携変数追加
                _arrSearch(0) = Me.txtKOUJOSAKI_ID.Text
                _arrSearch(1) = Me.txtBUKKEN_ID.Text
                _arrSearch(2) = Me.txtROOM_ID.Text

                '抽出データがある時
                If dt.Rows.Count > 0 Then
                    dgvYNSKojoList.DataSource = dt

                    ' Sum skips null values and returns DBNull only when no row has a tax amount,
                    ' so in that case only deduction amounts are totalled. Example: KOUJO_GAKU
                    ' 1000 and 2000 with TAX_GAKU 100 and null gives 3000 + 100, shown as "3,100".
                    If IsDBNull(dt.Compute("Sum(TAX_GAKU)", Nothing)) = True Then
                        lblKoujo_Gaku_Gokei.Text = Format(dt.Compute("Sum(KOUJO_GAKU)", Nothing), "#,0")
                    Else
                        lblKoujo_Gaku_Gokei.Text = Format(dt.Compute("Sum(KOUJO_GAKU)", Nothing) + dt.Compute("Sum(TAX_GAKU)", Nothing), "#,0")
                    End If
                    lblRowCount.Text = Format(dt.Rows.Count, "#,0")

                    '抽出データがない時
                Else
                    ' When no rows come back, the grid is emptied, the totals are zeroed, I0001 is
                    ' shown and the action buttons are disabled. If the no-data entry cannot be
                    ' logged, the method stops first and the previous results stay on screen.
                    If False = CommonMdl.FuncOperationLog(CommonMdl.CreateOperationLog(0, _strDefaultFormText, "表示するデータがありません。")) Then
                        Exit Sub
                    End If

                    With dgvYNSKojoList
                        CommonMdl.ClearDataGridList(.DataSource)
                    End With
                    lblKoujo_Gaku_Gokei.Text = 0
                    lblRowCount.Text = 0
                    sMsg.DispMsg("I0001", _strDefaultFormText, "", "", "", "", "")

                    'ボタン利用可
                    btnCsv.Enabled = False
                    btnUpd.Enabled = False
                    btnDel.Enabled = False
                    dgvYNSKojoList.Enabled = False

                    Exit Sub
                End If

                'フォーカスの復元
                Dim setLblRow As Integer = Integer.Parse(lblRow.Text)
                If setLblRow.Equals(-1) = False Then
                    For x As Integer = 0 To dgvYNSKojoList.Rows.Count - 1
                        If lblRow.Text = dgvYNSKojoList.Rows(x).Cells(9).Value Then
                            dgvYNSKojoList.CurrentCell = dgvYNSKojoList(0, x)
                            Exit For
                        End If
                    Next

                Else
                    '-1値ならクリアのみ
                    dgvYNSKojoList.ClearSelection()
                End If

                'ボタン利用可
                btnCsv.Enabled = True
                btnUpd.Enabled = True
                btnDel.Enabled = True
                dgvYNSKojoList.Enabled = True

                '取得件数
                sql = dt.Rows.Count & "件取得"
                ' If the count cannot be logged the method leaves before restoring the cursor,
                ' while the results and buttons are already in place.
                If False = CommonMdl.FuncOperationLog(CommonMdl.CreateOperationLog(0, _strDefaultFormText, sql)) Then
                    Exit Sub
                End If

                Cursor.Current = Cursors.Default

            Catch ex As Exception
                sMsg.DispMsg("E0028", _strDefaultFormText, "家主控除情報の取得", "", "", "", "")
                log.Error(ex.StackTrace)
                Cursor.Current = Cursors.Default
                Exit Sub
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Only the date range is checked, and only when both ends are filled; a single bound is always
    ''' accepted. The return type is undeclared, so the caller gets a boxed Boolean.
    ''' </summary>
    Private Function ChkSerchExec()
        Dim cComCtl As New CommonControl
        Dim sMsg As New CommonMsg

        '控除年月日From-To 関係チェック from <= to
        If Not String.IsNullOrWhiteSpace(txtKOUJO_DATE_FROM.Text) And Not String.IsNullOrWhiteSpace(txtKOUJO_DATE_TO.Text) Then
            If Format(txtKOUJO_DATE_FROM.Value, "yyyy/MM/dd") > Format(txtKOUJO_DATE_TO.Value, "yyyy/MM/dd") Then
                sMsg.DispMsg("E0101", _strDefaultFormText, "控除年月日", "", "", "", "")
                'FromTextBoxにフォーカス移動 
                txtKOUJO_DATE_FROM.Focus()
                Return False
            End If
        End If
        Return True

    End Function

    ''' <summary>
    ''' The export is built from the grid's current contents, so it reflects the last search and any
    ''' sort applied to it.
    ''' </summary>
    Private Sub BtnCsv_Click(sender As Object, e As EventArgs) Handles btnCsv.Click
        'カスタムButton具象クラス
        Dim cBtnCsv As New Common
        cBtnCsv.OutPutCsv(dgvYNSKojoList, _strDefaultFormText, False, 0)

    End Sub

    ''' <summary>
    ''' The ID text is converted with CInt before lookup. A name that comes back blank means no
    ''' matching owner: the name label is cleared, E0100 is shown, and focus stays in the box
    ''' because the event is cancelled. An empty box just clears the name and always passes.
    ''' </summary>
    Private Sub TxtKOUJOSAKI_ID_Validating(sender As Object, e As CancelEventArgs) Handles txtKOUJOSAKI_ID.Validating
        If String.IsNullOrWhiteSpace(txtKOUJOSAKI_ID.Text) = False Then
            Dim cCom As New CommonControl
            Dim sMsg As New CommonMsg

            '控除先を検索
            Dim strKOUJOSAKI_MEI As String = cCom.GetOwnerMei(CInt(txtKOUJOSAKI_ID.Text), 0)
            If String.IsNullOrWhiteSpace(strKOUJOSAKI_MEI) Then
                lblKOUJOSAKI_MEI.Text = ""
                sMsg.DispMsg("E0100", _strDefaultFormText, txtKOUJOSAKI_ID.Text, "家主マスタ", "", "", "")
                txtKOUJOSAKI_ID.SelectAll()
                e.Cancel = True
            Else
                lblKOUJOSAKI_MEI.Text = strKOUJOSAKI_MEI
            End If
        Else
            lblKOUJOSAKI_MEI.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Only whether the property lookup returns any row is checked here. Filling the ID and name
    ''' happens in the Validated handler, which runs only after this passes.
    ''' </summary>
    Private Sub TxtBukken_no_Validating(sender As Object, e As CancelEventArgs) Handles txtBUKKEN_NO.Validating
        Dim sMsg As New CommonMsg

        If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
            If Me.getBukkenninfo().Rows.Count = 0 Then
                sMsg.DispMsg("E0100", _strDefaultFormText, txtBUKKEN_NO.Text, "物件情報", "", "", "")
                txtBUKKEN_NO.SelectAll()
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The room is looked up only when a property number is also present, since GetRoomID filters
    ''' by the property ID. On success the hidden room ID is filled from the first matching row.
    ''' </summary>
    Private Sub TxtROOM_NO_Validating(sender As Object, e As CancelEventArgs) Handles txtROOM_NO.Validating
        '部屋番号 - 部屋ID取得
        If Not String.IsNullOrWhiteSpace(txtROOM_NO.Text) Then
            If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then

                Dim sMsg As New CommonMsg
                Dim dtRoomID As DataTable = GetRoomID()

                If dtRoomID.Rows.Count = 0 Then
                    sMsg.DispMsg("E0100", _strDefaultFormText, txtROOM_NO.Text, "部屋情報", "", "", "")
                    txtROOM_NO.SelectAll()
                    e.Cancel = True
                Else
                    txtROOM_ID.Text = dtRoomID.Rows(0).Item("ROOM_ID")
                End If
            End If
        End If

        '入力値がなければ部屋IDをクリア
        If String.IsNullOrWhiteSpace(txtROOM_NO.Text) Then
            txtROOM_ID.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' A new search window is created only when the flag is False, but this form is disabled in
    ''' either case. It relies on other code to re-enable it.
    ''' </summary>
    Private Sub BtnKojyosakiSearch_Click(sender As Object, e As EventArgs) Handles btnKojyosaki_Search.Click
        If Me.ShowYanushiKensaku = False Then
            Dim _frmYanushiKensaku As New frmYanushiList(Me, 0, -1, -1, False)
            _frmYanushiKensaku.Owner = Me
            _frmYanushiKensaku.Show()
            _frmYanushiKensaku.Activate()
        End If
        Me.Enabled = False
    End Sub

    Private Sub BtnBukkenSearch_Click(sender As Object, e As EventArgs) Handles btnBukken_Search.Click
        If Me.ShowBukkenKensaku = False Then
            Dim _frmBukkenKensaku As New frmBukken_kensaku(Me, 0)
            _frmBukkenKensaku.Owner = Me
            _frmBukkenKensaku.Show()
            _frmBukkenKensaku.Activate()
        End If
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' Lists the undeleted rooms of the current property ID, ordered by room class and number.
    ''' Nothing is shown when there are none. The SQL is logged only when CommonMdl's level is
    ''' DEBUG.
    ''' </summary>
    Private Sub BtnLst_Click(sender As Object, e As EventArgs) Handles btnLst.Click
        Dim strSql As New System.Text.StringBuilder
        Dim dtRoom As New DataTable
        Dim ParamRoom As DataTable

        'SQL
        strSql.Clear()

        strSql.Append("SELECT ROOM_NO, ROOM_ID ")
        strSql.Append(" FROM T_ROOM")
        strSql.Append(" WHERE BUKKEN_ID = @BUKKEN_ID ")
        strSql.Append(" AND DFG = 0")
        strSql.Append(" ORDER BY ROOM_CLASS_ID, ROOM_NO")
        'パラメーター
        ParamRoom = CommonMdl.CreateParamDataTable()
        CommonMdl.AddParamDataTable(ParamRoom, "@BUKKEN_ID", SqlDbType.Int, Me.txtBUKKEN_ID.Text)

        dtRoom = CommonMdl.GetDataTable(strSql.ToString(), ParamRoom)
        If CommonMdl.csLog4NetLvl.Equals("DEBUG") Then
            LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Info(CommonMdl.mdlCommandTextWithParameters)
        End If

        If dtRoom.Rows.Count > 0 Then
            '表示設定 ROOM.Count +2(空白、新規登録)
            If (dtRoom.Rows.Count + 2) * 17 < 255 Then
                lstRoom.Height = (dtRoom.Rows.Count + 2) * 17
            Else
                lstRoom.Height = 255
            End If
            lstRoom.Visible = True
            lstRoom.DataSource = dtRoom
            lstRoom.DisplayMember = "ROOM_NO"
            '内部的にRoomIDを持たせる
            lstRoom.ValueMember = "ROOM_ID"
            lstRoom.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Picking from the list sets the room text directly without running the room box's validation.
    ''' So the room ID must be looked up here; otherwise the ID would stay stale.
    ''' </summary>
    Private Sub lstRoom_Click(sender As Object, e As EventArgs) Handles lstRoom.Click
        txtROOM_NO.Text = lstRoom.Text
        lstRoom.Visible = False

        '部屋テキストに値をセット後、TextBoxを通さずにRoom検索を行っているのでRoomIDのセットが必要。
        Dim dtRoomID As DataTable = GetRoomID()

        If dtRoomID.Rows.Count = 0 Then
            Dim sMsg As New CommonMsg
            sMsg.DispMsg("E0100", _strDefaultFormText, txtROOM_NO.Text, "部屋情報", "", "", "")
            Exit Sub
        Else
            txtROOM_ID.Text = dtRoomID.Rows(0).Item("ROOM_ID")
        End If
    End Sub

    Private Sub LstRoom_Leave(sender As Object, e As EventArgs) Handles lstRoom.Leave
        lstRoom.Visible = False
    End Sub

    ''' <summary>
    ''' Runs only after TxtBukken_no_Validating has accepted the number, so the lookup is expected
    ''' to return a row. Its first row supplies the property ID and name. ctlRoomNo must run before
    ''' _beforeBukkenNo is updated so it can detect a change of property.
    ''' </summary>
    Public Sub txtBUKKEN_NO_Validated(sender As Object, e As EventArgs) Handles txtBUKKEN_NO.Validated
        If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
            '物件検索
            Dim dtBukken As DataTable = getBukkenninfo()

            '物件名をセット
            Me.txtBUKKEN_ID.Text = dtBukken.Rows(0).Item("BUKKEN_ID")
            Me.lblBUKKEN_MEI.Text = dtBukken.Rows(0).Item("BUKKEN_MEI")
        Else
            txtBUKKEN_ID.Text = ""
            lblBUKKEN_MEI.Text = ""

            'すべて空白
            _beforeBukkenNo = ""
        End If

        '物件番号状態による、部屋ボタン設定
        Call ctlRoomNo()

        '大画面への連携変数追加
        If _beforeBukkenNo <> txtBUKKEN_NO.Text Then
            _beforeBukkenNo = txtBUKKEN_NO.Text
        End If
    End Sub

    ''' <summary>
    ''' Any exception is shown in a message box and logged, and an empty table is returned. Callers
    ''' then see zero rows just as for an unknown number. Deleted properties (DFG not 0) are
    ''' excluded.
    ''' </summary>
    Private Function getBukkenninfo() As DataTable
        Dim sMsg As New CommonMsg
        Dim strSql As Text.StringBuilder = New System.Text.StringBuilder
        Dim Param As DataTable
        Dim dt As DataTable = New DataTable
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            'SQL
            strSql.Append("SELECT BUKKEN_ID, BUKKEN_MEI ,OWN_CLASS_CD")
            strSql.Append(" FROM T_BUKKEN")
            strSql.Append(" WHERE BUKKEN_NO = @BUKKEN_NO ")
            strSql.Append(" And DFG = 0")
            'パラメーター
            Param = CommonMdl.CreateParamDataTable()
            CommonMdl.AddParamDataTable(Param, "@BUKKEN_NO", SqlDbType.Int, txtBUKKEN_NO.Text)
            dt = CommonMdl.GetDataTable(strSql.ToString(), Param)
            log.Info(CommonMdl.mdlCommandTextWithParameters)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Requires txtBUKKEN_ID to already hold the property ID. It is sent as Int, and the room
    ''' number is matched exactly as VarChar among undeleted rooms.
    ''' </summary>
    Private Function GetRoomID() As DataTable
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim strSql As New System.Text.StringBuilder
        Dim Param As DataTable
        Dim dt As DataTable

        strSql.Append("SELECT ROOM_ID ")
        strSql.Append(" FROM T_ROOM ")
        strSql.Append(" WHERE BUKKEN_ID = @BUKKEN_ID ")
        strSql.Append("   AND ROOM_NO   = @ROOM_NO ")
        strSql.Append("   AND DFG       = 0 ")

        Param = CommonMdl.CreateParamDataTable()
        CommonMdl.AddParamDataTable(Param, "@BUKKEN_ID", SqlDbType.Int, txtBUKKEN_ID.Text)
        CommonMdl.AddParamDataTable(Param, "@ROOM_NO", SqlDbType.VarChar, txtROOM_NO.Text)

        dt = CommonMdl.GetDataTable(strSql.ToString(), Param)
        log.Info(CommonMdl.mdlCommandTextWithParameters)

        Return dt
    End Function

    ''' <summary>
    ''' The argument is late-bound: it must expose BukkenNO, BukkenMei and BukkenID members, which
    ''' are read at run time. It sets the same fields and room state as the Validated handler
    ''' without running any validation.
    ''' </summary>
    Public Sub txtBUKKEN_NO_Edit(sBukkenList As Object)

        Me.txtBUKKEN_NO.Text = sBukkenList.BukkenNO
        Me.lblBUKKEN_MEI.Text = sBukkenList.BukkenMei
        Me.txtBUKKEN_ID.Text = sBukkenList.BukkenID

        Call ctlRoomNo()

        '大画面への連携変数追加
        If _beforeBukkenNo <> txtBUKKEN_NO.Text Then
            _beforeBukkenNo = txtBUKKEN_NO.Text
        End If
    End Sub

    '物件番号状態による、部屋ボタン設定
    Private Sub ctlRoomNo()
        '物件がセットされている時
        If Not String.IsNullOrWhiteSpace(Me.txtBUKKEN_NO.Text) Then
            '部屋ボタン利用可
            txtROOM_NO.Enabled = True
            btnLst.Enabled = True
            lstRoom.Enabled = True

            '物件番号が変わっているとき
            If _beforeBukkenNo <> Me.txtBUKKEN_NO.Text Then
                '部屋クリア
                If Not String.IsNullOrWhiteSpace(Me.txtROOM_NO.Text) Then
                    txtROOM_NO.Text = ""
                    txtROOM_ID.Text = ""
                End If
            End If
            Exit Sub
        End If

        '物件がセットされていない時
        txtROOM_ID.Text = ""
        txtROOM_NO.Text = ""

        '部屋ボタン利用不可
        txtROOM_NO.Enabled = False
        btnLst.Enabled = False
        lstRoom.Enabled = False
    End Sub

    ''' <summary>
    ''' Opens the entry form with 1 and -1 as its first numeric arguments. The three values saved by
    ''' the last search are passed as defaults, and this form stays disabled meanwhile.
    ''' </summary>
    Private Sub BtnIns_Click(sender As Object, e As EventArgs) Handles btnIns.Click
        _frmYanushiKozyoEnt = New frmYanushiKozyoEnt(Me, 1, -1, _arrSearch(0), _arrSearch(1), _arrSearch(2), "", "")
        _frmYanushiKozyoEnt.Owner = Me
        _frmYanushiKozyoEnt.Show()
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' The selected record's ID is stored in lblRow before the entry form opens. A later search can
    ''' then find the same row again.
    ''' </summary>
    Private Sub BtnUpd_Click(sender As Object, e As EventArgs) Handles btnUpd.Click
        If ChkSelectedDgvList() = True Then
            lblRow.Text = dgvYNSKojoList.CurrentRow.Cells(9).Value
            _frmYanushiKozyoEnt = New frmYanushiKozyoEnt(Me, 2, _ownKoujoID, "", "", "", "", "")
            _frmYanushiKozyoEnt.Owner = Me
            _frmYanushiKozyoEnt.Show()
            Me.Enabled = False
        Else
            Exit Sub
        End If
    End Sub

    Private Sub BtnDel_Click(sender As Object, e As EventArgs) Handles btnDel.Click
        'データグリッドセルにフォーカス時のみ
        If ChkSelectedDgvList() = True Then
            '「家主控除」削除画面へ遷移
            _frmYanushiKozyoEnt = New frmYanushiKozyoEnt(Me, 3, _ownKoujoID, "", "", "", "", "")
            _frmYanushiKozyoEnt.Owner = Me
            _frmYanushiKozyoEnt.Show()
            Me.Enabled = False
        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Exactly one selected row is required. The ID is then read from the current row's
    ''' colOWNER_KOUJO_ID cell into _ownKoujoID. Zero or several selected rows show E0019 and leave
    ''' the stored ID unchanged.
    ''' </summary>
    Private Function ChkSelectedDgvList() As Boolean
        Dim sMsg As New CommonMsg

        If dgvYNSKojoList.SelectedRows.Count = 1 Then
            _ownKoujoID = Integer.Parse(dgvYNSKojoList.Rows(dgvYNSKojoList.CurrentRow.Index).Cells("colOWNER_KOUJO_ID").Value)
        Else
            sMsg.DispMsg("E0019", _strDefaultFormText, "", "", "", "", "")
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Re-runs the full search, which moves the grid cursor back to the record stored in lblRow.
    ''' lblRow is then reset to -1 so later searches don't jump to that record.
    ''' </summary>
    Public Sub ExcYanushiKozyoEnt_Validated(sender As Object, e As EventArgs)
        '更新・削除後の処理
        Call Me.BtnSearch_Click(sender, e)
        lblRow.Text = -1
    End Sub

    Private Sub dgvYNSKojoList_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvYNSKojoList.CellClick
        If Not dgvYNSKojoList.CurrentRow Is Nothing Then
            '選択行の家主控除IDを保持
            lblRow.Text = dgvYNSKojoList.CurrentRow.Cells(9).Value
        End If
    End Sub

    ''' <summary>
    ''' Sorting reorders the rows, so the current cell is moved back to the row whose tenth column
    ''' matches lblRow. The stored ID is then dropped to -1, so a later search starts with no
    ''' selection unless a row is clicked again.
    ''' </summary>
    Private Sub dgvYNSKojoList_Sorted(sender As Object, e As EventArgs) Handles dgvYNSKojoList.Sorted
        For index = 0 To dgvYNSKojoList.Rows.Count - 1
            If lblRow.Text = dgvYNSKojoList.Rows(index).Cells(9).Value Then
                dgvYNSKojoList.CurrentCell = dgvYNSKojoList(0, index)
                Exit For
            End If
        Next
        'データグリッドの行解除
        lblRow.Text = -1
    End Sub

    ''' <summary>
    ''' A double-click goes through the same selection check and update path as the update button.
    ''' </summary>
    Private Sub dgvYNSKojoList_DoubleClick(sender As Object, e As EventArgs) Handles dgvYNSKojoList.DoubleClick
        '更新ボタンコントロールのイベントの呼び出し
        Call Me.BtnUpd_Click(sender, e)
    End Sub
End Class
