' Lists billed amounts not yet fully received, together with payment amounts entered as negatives,
' split into thirteen month buckets per property, room, KYS name and item, and can export the grid
' to CSV. BtnSearch_Click checks the filters through ChkSerchExec. It then joins thirteen MakeSQL
' fragments into one UNION ALL query that pivots the buckets into thirteen columns, binds date
' boundaries derived from the chosen month, and copies the result into dgvMinyukinList row by row.
' SetColumenHeader labels the month columns from that same month, and dgvMinyukinList_CellPainting
' draws borders so repeated rows read as one block. Opened in mode 0, Load copies the criteria of
' the calling frmOshiraseList and searches at once, and the parent form is re-enabled when this
' form is disposed.
Imports System.Data.SqlClient
Imports System.Text
Imports log4net
Imports System.Reflection

''' <summary>
''' Every search rebuilds the grid from a fresh query, so no result is kept between searches; the
''' picker flags and the parent reference are the only state carried across events.
''' </summary>
Public Class frmMinyuikinList
    ''' <summary>
    ''' Fixed after construction. Only the value 0 has behavior here: the constructor casts the
    ''' parent to frmOshiraseList, and Load copies its criteria and runs a search. Any other value
    ''' opens an empty search form.
    ''' </summary>
    Private ReadOnly intMode As Integer         ' 0:お知らせ一覧からの遷移
    ''' <summary>
    ''' Taken from Me.Text right after InitializeComponent, so it holds the designer caption. It is
    ''' passed as the title to every operation log entry and message box in this form.
    ''' </summary>
    Private _strDefaultFormText As String
    ''' <summary>
    ''' Parent form given to the constructor; the Disposed handler re-enables it, so it regains
    ''' input however this form is closed.
    ''' </summary>
    Private _frm As Form
    ''' <summary>
    ''' Assigned only when intMode is 0 and stays Nothing otherwise. Load reads its date kind,
    ''' target kind, target number and name controls only inside the mode-0 case.
    ''' </summary>
    Private _frmOshiraseList As frmOshiraseList

    ''' <summary>
    ''' Runs after the form is torn down, whether by btnEnd, the window's close box or code, and
    ''' hands input back to the parent.
    ''' </summary>
    Private Sub FrmMinyuikinList_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        _frm.Enabled = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' intMode is set first because it is read-only and must be assigned in the constructor. In
    ''' mode 0 the cast below throws InvalidCastException if the parent is any other form type.
    ''' </summary>
    Public Sub New(frmOya As Form, mode As Integer)

        intMode = mode

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _frm = frmOya

        If intMode = 0 Then
            _frmOshiraseList = CType(frmOya, frmOshiraseList)
        End If

        ' Read after InitializeComponent, so the caption set in the designer is stored rather than
        ' an empty one.
        _strDefaultFormText = Me.Text

        ' 列1～列6を固定する
        For I As Integer = 0 To 5
            ' Columns 0 to 5 stay in place when the grid scrolls sideways, keeping the identifying
            ' columns beside the month columns. The grid must already have at least six columns
            ' here or the index throws.
            dgvMinyukinList.Columns(I).Frozen = True
        Next

    End Sub

    ' 子画面表示状態
    Public Property ShowKYSKensaku As Boolean = False

    Public Property sKYSMst As New CommonStruct.KYSMst

    '描画用再処理用　追加

    Public Shared Property FormInstance As frmMinyuikinList

    ''' <summary>
    ''' Closing leads to disposal, which runs the Disposed handler and re-enables the parent.
    ''' </summary>
    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Makes Enter act like Tab for input fields. The active control's ToString is searched for
    ''' "DataGridView" or "dgv" so the grid keeps its own Enter handling; with no active control the
    ''' string stays empty and Enter is still remapped. It is wired in Load with AddHandler rather
    ''' than a Handles clause.
    ''' </summary>
    Private Sub FrmMinyuikinList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim ctl As Control = ActiveControl
        Dim ss As String = ""
        If ctl IsNot Nothing Then ss = ctl.ToString()
        If Not (ss.Contains("DataGridView") Or ss.Contains("dgv")) Then
            If e.KeyCode = Keys.Enter Then
                ' Not e.Shift passes True for plain Enter (focus moves forward) and False for
                ' Shift+Enter (focus moves back).
                ProcessTabKey(Not e.Shift)
                ' Marking the key handled stops Enter from also reaching the focused control.
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub FrmMinyuikinList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Top = 1
        Me.Left = 1
        ' Needed so the form's KeyDown sees keys before the focused control does; without it the
        ' Enter remapping never fires.
        Me.KeyPreview = True
        AddHandler KeyDown, AddressOf FrmMinyuikinList_KeyDown

        ' Only direct children of the form are visited, so text boxes inside panels or group boxes
        ' get neither handler. Boxes with the IME disabled get the numeric filter, and all others
        ' get the shared text handler.
        For Each ctl As Control In Me.Controls
            If TypeOf ctl Is TextBox Then
                If CType(ctl, System.Windows.Forms.TextBox).ImeMode = System.Windows.Forms.ImeMode.Disable Then
                    AddHandler ctl.KeyPress, AddressOf NumericText_KeyPress
                Else
                    AddHandler ctl.KeyPress, AddressOf TextBox_KeyPress
                End If
            End If
        Next

        ' ログクラス生成
        CreateCustomLog(_strDefaultFormText)
        ' If writing the start entry fails, Load stops here. The screen is not cleared, buttons
        ' keep their designer states and no mode-0 search runs.
        If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "処理開始")) = False Then
            Exit Sub
        End If

        ' ClearDisp must run before the mode-0 copy below, because it blanks every txt and lbl
        ' control, including lblOwnerID, and resets the month to the current one.
        ClearDisp()
        ClearDataGridList(dgvMinyukinList.DataSource)

        ' Export and the grid stay disabled until a search returns at least one row.
        btnCsv.Enabled = False
        dgvMinyukinList.Enabled = False

        Select Case intMode
            Case 0
                ' 始めに検索された条件項目を転記
                If _frmOshiraseList.cmbDATE_KBN.Text = "月別" Then
                    Me.txtSeikyuTsuki.Text = _frmOshiraseList.txtTAISHO_DATE.Text
                ElseIf _frmOshiraseList.cmbDATE_KBN.Text = "年別" Then
                    Me.txtSeikyuTsuki.Text = Format(_frmOshiraseList.txtTAISHO_DATE.Value, "yyyy/12")
                End If

                ' By property, both ends of the property range get the same number, so the search
                ' covers exactly that property. By owner, the ID goes into a label; this is the
                ' only place in the class that gives lblOwnerID a value.
                If _frmOshiraseList.cmbTAISHO_KBN.Text = "物件別" Then
                    Me.txtBUKKEN_NO_FROM.Text = _frmOshiraseList.txtTAISHO_NO.Text
                    Me.lblBukken_mei_From.Text = _frmOshiraseList.lblTAISHO_MEI.Text
                    Me.txtBUKKEN_NO_TO.Text = _frmOshiraseList.txtTAISHO_NO.Text
                    Me.lblBukken_mei_To.Text = _frmOshiraseList.lblTAISHO_MEI.Text
                ElseIf _frmOshiraseList.cmbTAISHO_KBN.Text = "家主別" Then
                    Me.lblOwnerID.Text = _frmOshiraseList.txtTAISHO_NO.Text
                End If

                ' With Clear disabled, the copied criteria cannot be wiped, including the owner
                ' ID, which no input control on this form can set again.
                btnClear.Enabled = False

                ' Calls the search handler directly with Load's own arguments, so the list is
                ' filled before the form is first displayed.
                BtnSearch_Click(sender, e)

        End Select

    End Sub

    ''' <summary>
    ''' Rebuilds and runs the whole query on each click. The order is: log, validate, build the
    ''' outer pivot over thirteen fragments, append optional filters, bind parameters, run, then
    ''' fill the grid while blanking repeated names. The SQL text holds only parameter names, and
    ''' every value goes through dtParams.
    ''' </summary>
    Private Sub BtnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        Dim log As ILog = LogManager.GetLogger(MethodInfo.GetCurrentMethod().Name)
        Dim objCommon As CommonMsg = New CommonMsg()
        Dim sqlsb As New StringBuilder
        Dim dtParams As DataTable
        Dim dt As DataTable
        Dim cmdText As String
        Dim boolWhereField As Boolean
        ' Despite its name, this ends up holding the first day of the chosen month, not today's
        ' date.
        Dim dtmToday As Date = Nothing

        ' ログクラス生成
        CreateCustomLog(_strDefaultFormText)
        If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "検索処理開始")) = False Then
            Exit Sub
        End If

        Try
            ' On a failed check, ChkSerchExec has already shown its message and moved focus. Exit
            ' Try skips the query and leaves the grid as it was.
            If Not ChkSerchExec() Then
                Exit Try
            End If

            ' パラメータクリア
            dtParams = CreateParamDataTable()

            'データ取得
            sqlsb.Append("SELECT ")
            sqlsb.Append("USER_MEI,  ")
            sqlsb.Append("BUKKEN_MEI,  ")
            sqlsb.Append("ROOM_NO,  ")
            sqlsb.Append("KYS_MEI,  ")
            sqlsb.Append("NYUKIN_ITEM_MEI,  ")
            sqlsb.Append("NYUKIN_KBN,  ")
            sqlsb.Append("FORMAT(FURIKAE_START_MONTH, 'yyyy/MM') AS FURIKAE_START_MONTH, ")
            sqlsb.Append("SUM(TAINOKIN13) AS TAINOKIN13, ")
            sqlsb.Append("SUM(TAINOKIN12) AS TAINOKIN12, ")
            sqlsb.Append("SUM(TAINOKIN11) AS TAINOKIN11, ")
            sqlsb.Append("SUM(TAINOKIN10) AS TAINOKIN10, ")
            sqlsb.Append("SUM(TAINOKIN09) AS TAINOKIN09, ")
            sqlsb.Append("SUM(TAINOKIN08) AS TAINOKIN08, ")
            sqlsb.Append("SUM(TAINOKIN07) AS TAINOKIN07, ")
            sqlsb.Append("SUM(TAINOKIN06) AS TAINOKIN06, ")
            sqlsb.Append("SUM(TAINOKIN05) AS TAINOKIN05, ")
            sqlsb.Append("SUM(TAINOKIN04) AS TAINOKIN04, ")
            sqlsb.Append("SUM(TAINOKIN03) AS TAINOKIN03, ")
            sqlsb.Append("SUM(TAINOKIN02) AS TAINOKIN02, ")
            sqlsb.Append("SUM(TAINOKIN01) AS TAINOKIN01, ")
            sqlsb.Append("SUM(TAINOKIN01 + TAINOKIN02 + TAINOKIN03 + TAINOKIN04 + TAINOKIN05 + TAINOKIN06 + TAINOKIN07 + TAINOKIN08 + TAINOKIN09 + TAINOKIN10 + TAINOKIN11 + TAINOKIN12 + TAINOKIN13) AS TOTAL ")
            sqlsb.Append("FROM ")
            sqlsb.Append("( ")
            ' Fragments run from bucket 13, open-ended and oldest, down to bucket 1, the chosen
            ' month. The date ranges bound below are back to back, so a source row falls into at
            ' most one fragment, and UNION ALL appends them without a duplicate check.
            sqlsb.Append(MakeSQL("@KENSAKUBI_FROM1_3", "@KENSAKUBI_TO1_3", "@PAYMONTH_FROM1_3", "@PAYMONTH_TO1_3", 13))
            sqlsb.Append("UNION ALL ")
            sqlsb.Append(MakeSQL("@KENSAKUBI_FROM1_2", "@KENSAKUBI_TO1_2", "@PAYMONTH_FROM1_2", "@PAYMONTH_TO1_2", 12))
            sqlsb.Append("UNION ALL ")
            sqlsb.Append(MakeSQL("@KENSAKUBI_FROM1_1", "@KENSAKUBI_TO1_1", "@PAYMONTH_FROM1_1", "@PAYMONTH_TO1_1", 11))
            sqlsb.Append("UNION ALL ")
            sqlsb.Append(MakeSQL("@KENSAKUBI_FROM1_0", "@KENSAKUBI_TO1_0", "@PAYMONTH_FROM1_0", "@PAYMONTH_TO1_0", 10))
            sqlsb.Append("UNION ALL ")
            sqlsb.Append(MakeSQL("@KENSAKUBI_FROM9", "@KENSAKUBI_TO9", "@PAYMONTH_FROM9", "@PAYMONTH_TO9", 9))
            sqlsb.Append("UNION ALL ")
            sqlsb.Append(MakeSQL("@KENSAKUBI_FROM8", "@KENSAKUBI_TO8", "@PAYMONTH_FROM8", "@PAYMONTH_TO8", 8))
            sqlsb.Append("UNION ALL ")
            sqlsb.Append(MakeSQL("@KENSAKUBI_FROM7", "@KENSAKUBI_TO7", "@PAYMONTH_FROM7", "@PAYMONTH_TO7", 7))
            sqlsb.Append("UNION ALL ")
            sqlsb.Append(MakeSQL("@KENSAKUBI_FROM6", "@KENSAKUBI_TO6", "@PAYMONTH_FROM6", "@PAYMONTH_TO6", 6))
            sqlsb.Append("UNION ALL ")
            sqlsb.Append(MakeSQL("@KENSAKUBI_FROM5", "@KENSAKUBI_TO5", "@PAYMONTH_FROM5", "@PAYMONTH_TO5", 5))
            sqlsb.Append("UNION ALL ")
            sqlsb.Append(MakeSQL("@KENSAKUBI_FROM4", "@KENSAKUBI_TO4", "@PAYMONTH_FROM4", "@PAYMONTH_TO4", 4))
            sqlsb.Append("UNION ALL ")
            sqlsb.Append(MakeSQL("@KENSAKUBI_FROM3", "@KENSAKUBI_TO3", "@PAYMONTH_FROM3", "@PAYMONTH_TO3", 3))
            sqlsb.Append("UNION ALL ")
            sqlsb.Append(MakeSQL("@KENSAKUBI_FROM2", "@KENSAKUBI_TO2", "@PAYMONTH_FROM2", "@PAYMONTH_TO2", 2))
            sqlsb.Append("UNION ALL ")
            sqlsb.Append(MakeSQL("@KENSAKUBI_FROM1", "@KENSAKUBI_TO1", "@PAYMONTH_FROM1", "@PAYMONTH_TO1", 1))
            ' SUB takes its column names from the first SELECT in MakeSQL. So for payment rows
            ' SEIKYUSAKI_ID carries PAYEE_ID, SEIKYU_DATE carries PAY_YOTEI_DATE and NYUKIN_ITEM
            ' carries PAY_ITEM.
            sqlsb.Append(") SUB ")
            ' The inner join drops any row whose SEIKYUSAKI_ID has no M_KYS entry. The left join
            ' below keeps rows with no matching user, leaving USER_MEI null.
            sqlsb.Append("  INNER JOIN M_KYS MK ON SUB.SEIKYUSAKI_ID = MK.KYS_ID ")
            sqlsb.Append("  LEFT JOIN M_USER MU ON SUB.SEIKYU_TANTO_ID = MU.USER_ID ")

            ' True means no WHERE has been written yet. Each filter that appends a clause sets it
            ' to False so the next one starts with AND. The owner filter is last and does not
            ' reset it, so a filter added after it must do so.
            boolWhereField = True
            ' Each clause is appended under the same blank test as its parameter further down. A
            ' clause whose parameter is not bound refers to an undeclared variable and the query
            ' fails. The filters apply to SUB columns, so payment rows are tested on
            ' PAY_YOTEI_DATE here.
            If Not String.IsNullOrWhiteSpace(txtSeikyuHi_from.Text) Then
                sqlsb.Append(" WHERE SEIKYU_DATE >= @SEIKYUBI_FROM ")
                boolWhereField = False
            End If
            If Not String.IsNullOrWhiteSpace(txtSeikyuHi_to.Text) Then
                If boolWhereField Then
                    sqlsb.Append(" WHERE ")
                Else
                    sqlsb.Append(" AND ")
                End If
                sqlsb.Append(" SEIKYU_DATE <= @SEIKYUBI_TO ")
                boolWhereField = False
            End If
            If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO_FROM.Text) Then
                If boolWhereField Then
                    sqlsb.Append(" WHERE ")
                Else
                    sqlsb.Append(" AND ")
                End If
                sqlsb.Append(" BUKKEN_NO >= @BUKKEN_NO_FROM ")
                boolWhereField = False
            End If
            If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO_TO.Text) Then
                If boolWhereField Then
                    sqlsb.Append(" WHERE ")
                Else
                    sqlsb.Append(" AND ")
                End If
                sqlsb.Append(" BUKKEN_NO <= @BUKKEN_NO_TO ")
                boolWhereField = False
            End If
            If Not String.IsNullOrWhiteSpace(txtKysId.Text) Then
                If boolWhereField Then
                    sqlsb.Append(" WHERE ")
                Else
                    sqlsb.Append(" AND ")
                End If
                ' The join equates MK.KYS_ID with SUB.SEIKYUSAKI_ID, so this selects both charge
                ' rows and payment rows for that ID.
                sqlsb.Append(" MK.KYS_ID = @KYS_ID ")
                boolWhereField = False
            End If
            If Not String.IsNullOrWhiteSpace(Me.lblOwnerID.Text) Then
                If boolWhereField Then
                    sqlsb.Append(" WHERE ")
                Else
                    sqlsb.Append(" AND ")
                End If
                ' Compares SUB.OWNER_ID, which is T_SEIKYU's owner for charge rows and T_ROOM's
                ' owner for payment rows.
                sqlsb.Append(" OWNER_ID = @OWNER_ID ")
            End If

            ' SEIKYU_DATE and OWNER_ID are not grouped, so all dates and buckets fold into one
            ' line per user, property, room, KYS name, item, kind and start month. NYUKIN_KBN is
            ' null on payment rows, so payments group apart from charges and show as their own
            ' lines.
            sqlsb.Append(" GROUP BY USER_MEI, BUKKEN_MEI, ROOM_NO, KYS_MEI, NYUKIN_ITEM, NYUKIN_ITEM_MEI, NYUKIN_KBN, FURIKAE_START_MONTH, BUKKEN_ID ")
            ' Drops lines whose thirteen buckets add up to zero, so a group whose amounts cancel
            ' out does not appear.
            sqlsb.Append(" HAVING SUM(TAINOKIN01 + TAINOKIN02 + TAINOKIN03 + TAINOKIN04 + TAINOKIN05 + TAINOKIN06 + TAINOKIN07 + TAINOKIN08 + TAINOKIN09 + TAINOKIN10 + TAINOKIN11 + TAINOKIN12 + TAINOKIN13) <> 0 ")
            ' The fill loop compares each row only with the previous one, so it relies on this
            ' order to keep rows of one property, room and KYS name next to each other.
            sqlsb.Append(" ORDER BY BUKKEN_ID, ROOM_NO, KYS_MEI, NYUKIN_ITEM ")

            ' 請求月
            AddParamDataTable(dtParams, "@SEIKYUTSUKI_FROM", SqlDbType.Date, Format(txtSeikyuTsuki.Value, "yyyy/MM"))

            If Not String.IsNullOrWhiteSpace(txtSeikyuHi_from.Text) Then
                AddParamDataTable(dtParams, "@SEIKYUBI_FROM", SqlDbType.DateTime, Format(txtSeikyuHi_from.Value, "yyyy/MM/dd"))
            End If
            If Not String.IsNullOrWhiteSpace(txtSeikyuHi_to.Text) Then

                AddParamDataTable(dtParams, "@SEIKYUBI_TO", SqlDbType.DateTime, Format(txtSeikyuHi_to.Value, "yyyy/MM/dd"))
            End If
            If Not String.IsNullOrWhiteSpace(txtKysId.Text) Then
                AddParamDataTable(dtParams, "@KYS_ID", SqlDbType.Int, txtKysId.Text)
            End If
            If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO_FROM.Text) Then
                AddParamDataTable(dtParams, "@BUKKEN_NO_FROM", SqlDbType.Int, txtBUKKEN_NO_FROM.Text)
            End If
            If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO_TO.Text) Then
                AddParamDataTable(dtParams, "@BUKKEN_NO_TO", SqlDbType.Int, txtBUKKEN_NO_TO.Text)
            End If
            If Not String.IsNullOrWhiteSpace(Me.lblOwnerID.Text) Then
                AddParamDataTable(dtParams, "@OWNER_ID", SqlDbType.Int, Me.lblOwnerID.Text)
            End If

            ' Every boundary below comes from this date. The month text with "/01" appended must
            ' parse as a date; otherwise CDate throws and the Catch shows E0028.
            dtmToday = CDate(txtSeikyuTsuki.Text & "/01")

            ' For chosen month M, bucket n runs from the first to the last day of month M-(n-1).
            ' Bucket 1 is M itself, bucket 2 is M-1 (it ends at dtmToday minus one day) and bucket
            ' 12 is M-11. Bucket 13 ends on the last day of M-12, and MakeSQL drops its lower
            ' bound, so it gathers every earlier month. Each end is the next month's first day
            ' minus one, which fits 28-, 30- and 31-day months alike.
            AddParamDataTable(dtParams, "@KENSAKUBI_FROM1_3", SqlDbType.Date, Format(dtmToday.AddMonths(-12), "yyyy/MM/01"))
            AddParamDataTable(dtParams, "@KENSAKUBI_TO1_3", SqlDbType.Date, Format(dtmToday.AddMonths(-11).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(dtParams, "@KENSAKUBI_FROM1_2", SqlDbType.Date, Format(dtmToday.AddMonths(-11), "yyyy/MM/01"))
            AddParamDataTable(dtParams, "@KENSAKUBI_TO1_2", SqlDbType.Date, Format(dtmToday.AddMonths(-10).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(dtParams, "@KENSAKUBI_FROM1_1", SqlDbType.Date, Format(dtmToday.AddMonths(-10), "yyyy/MM/01"))
            AddParamDataTable(dtParams, "@KENSAKUBI_TO1_1", SqlDbType.Date, Format(dtmToday.AddMonths(-9).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(dtParams, "@KENSAKUBI_FROM1_0", SqlDbType.Date, Format(dtmToday.AddMonths(-9), "yyyy/MM/01"))
            AddParamDataTable(dtParams, "@KENSAKUBI_TO1_0", SqlDbType.Date, Format(dtmToday.AddMonths(-8).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(dtParams, "@KENSAKUBI_FROM9", SqlDbType.Date, Format(dtmToday.AddMonths(-8), "yyyy/MM/01"))
            AddParamDataTable(dtParams, "@KENSAKUBI_TO9", SqlDbType.Date, Format(dtmToday.AddMonths(-7).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(dtParams, "@KENSAKUBI_FROM8", SqlDbType.Date, Format(dtmToday.AddMonths(-7), "yyyy/MM/01"))
            AddParamDataTable(dtParams, "@KENSAKUBI_TO8", SqlDbType.Date, Format(dtmToday.AddMonths(-6).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(dtParams, "@KENSAKUBI_FROM7", SqlDbType.Date, Format(dtmToday.AddMonths(-6), "yyyy/MM/01"))
            AddParamDataTable(dtParams, "@KENSAKUBI_TO7", SqlDbType.Date, Format(dtmToday.AddMonths(-5).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(dtParams, "@KENSAKUBI_FROM6", SqlDbType.Date, Format(dtmToday.AddMonths(-5), "yyyy/MM/01"))
            AddParamDataTable(dtParams, "@KENSAKUBI_TO6", SqlDbType.Date, Format(dtmToday.AddMonths(-4).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(dtParams, "@KENSAKUBI_FROM5", SqlDbType.Date, Format(dtmToday.AddMonths(-4), "yyyy/MM/01"))
            AddParamDataTable(dtParams, "@KENSAKUBI_TO5", SqlDbType.Date, Format(dtmToday.AddMonths(-3).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(dtParams, "@KENSAKUBI_FROM4", SqlDbType.Date, Format(dtmToday.AddMonths(-3), "yyyy/MM/01"))
            AddParamDataTable(dtParams, "@KENSAKUBI_TO4", SqlDbType.Date, Format(dtmToday.AddMonths(-2).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(dtParams, "@KENSAKUBI_FROM3", SqlDbType.Date, Format(dtmToday.AddMonths(-2), "yyyy/MM/01"))
            AddParamDataTable(dtParams, "@KENSAKUBI_TO3", SqlDbType.Date, Format(dtmToday.AddMonths(-1).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(dtParams, "@KENSAKUBI_FROM2", SqlDbType.Date, Format(dtmToday.AddMonths(-1), "yyyy/MM/01"))
            AddParamDataTable(dtParams, "@KENSAKUBI_TO2", SqlDbType.Date, Format(dtmToday.AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(dtParams, "@KENSAKUBI_FROM1", SqlDbType.Date, Format(dtmToday, "yyyy/MM/01"))
            AddParamDataTable(dtParams, "@KENSAKUBI_TO1", SqlDbType.Date, Format(dtmToday.AddMonths(1).AddDays(-1), "yyyy/MM/dd"))

            ' Same boundaries as the KENSAKUBI set but typed DateTime. The charge part of each
            ' fragment filters SEIKYU_MONTH with the KENSAKUBI names, and the payment part filters
            ' PAY_MONTH with these.
            AddParamDataTable(dtParams, "@PAYMONTH_FROM1_3", SqlDbType.DateTime, Format(dtmToday.AddMonths(-12), "yyyy/MM/01"))
            AddParamDataTable(dtParams, "@PAYMONTH_TO1_3", SqlDbType.DateTime, Format(dtmToday.AddMonths(-11).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(dtParams, "@PAYMONTH_FROM1_2", SqlDbType.DateTime, Format(dtmToday.AddMonths(-11), "yyyy/MM/01"))
            AddParamDataTable(dtParams, "@PAYMONTH_TO1_2", SqlDbType.DateTime, Format(dtmToday.AddMonths(-10).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(dtParams, "@PAYMONTH_FROM1_1", SqlDbType.DateTime, Format(dtmToday.AddMonths(-10), "yyyy/MM/01"))
            AddParamDataTable(dtParams, "@PAYMONTH_TO1_1", SqlDbType.DateTime, Format(dtmToday.AddMonths(-9).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(dtParams, "@PAYMONTH_FROM1_0", SqlDbType.DateTime, Format(dtmToday.AddMonths(-9), "yyyy/MM/01"))
            AddParamDataTable(dtParams, "@PAYMONTH_TO1_0", SqlDbType.DateTime, Format(dtmToday.AddMonths(-8).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(dtParams, "@PAYMONTH_FROM9", SqlDbType.DateTime, Format(dtmToday.AddMonths(-8), "yyyy/MM/01"))
            AddParamDataTable(dtParams, "@PAYMONTH_TO9", SqlDbType.DateTime, Format(dtmToday.AddMonths(-7).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(dtParams, "@PAYMONTH_FROM8", SqlDbType.DateTime, Format(dtmToday.AddMonths(-7), "yyyy/MM/01"))
            AddParamDataTable(dtParams, "@PAYMONTH_TO8", SqlDbType.DateTime, Format(dtmToday.AddMonths(-6).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(dtParams, "@PAYMONTH_FROM7", SqlDbType.DateTime, Format(dtmToday.AddMonths(-6), "yyyy/MM/01"))
            AddParamDataTable(dtParams, "@PAYMONTH_TO7", SqlDbType.DateTime, Format(dtmToday.AddMonths(-5).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(dtParams, "@PAYMONTH_FROM6", SqlDbType.DateTime, Format(dtmToday.AddMonths(-5), "yyyy/MM/01"))
            AddParamDataTable(dtParams, "@PAYMONTH_TO6", SqlDbType.DateTime, Format(dtmToday.AddMonths(-4).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(dtParams, "@PAYMONTH_FROM5", SqlDbType.DateTime, Format(dtmToday.AddMonths(-4), "yyyy/MM/01"))
            AddParamDataTable(dtParams, "@PAYMONTH_TO5", SqlDbType.DateTime, Format(dtmToday.AddMonths(-3).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(dtParams, "@PAYMONTH_FROM4", SqlDbType.DateTime, Format(dtmToday.AddMonths(-3), "yyyy/MM/01"))
            AddParamDataTable(dtParams, "@PAYMONTH_TO4", SqlDbType.DateTime, Format(dtmToday.AddMonths(-2).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(dtParams, "@PAYMONTH_FROM3", SqlDbType.DateTime, Format(dtmToday.AddMonths(-2), "yyyy/MM/01"))
            AddParamDataTable(dtParams, "@PAYMONTH_TO3", SqlDbType.DateTime, Format(dtmToday.AddMonths(-1).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(dtParams, "@PAYMONTH_FROM2", SqlDbType.DateTime, Format(dtmToday.AddMonths(-1), "yyyy/MM/01"))
            AddParamDataTable(dtParams, "@PAYMONTH_TO2", SqlDbType.DateTime, Format(dtmToday.AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(dtParams, "@PAYMONTH_FROM1", SqlDbType.DateTime, Format(dtmToday, "yyyy/MM/01"))
            AddParamDataTable(dtParams, "@PAYMONTH_TO1", SqlDbType.DateTime, Format(dtmToday.AddMonths(1).AddDays(-1), "yyyy/MM/dd"))

            ' 検索中カーソル表示 
            Cursor.Current = Cursors.WaitCursor

            ' When parameters are used, the logged text comes from mdlCommandTextWithParameters
            ' after GetDataTable runs; otherwise the raw SQL is logged.
            If dtParams.Rows.Count = 0 Then
                dt = GetDataTable(sqlsb.ToString)
                cmdText = sqlsb.ToString
            Else
                dt = GetDataTable(sqlsb.ToString, dtParams)
                cmdText = mdlCommandTextWithParameters
            End If
            log.Info(cmdText)

            If dt.Rows.Count > 0 Then
                ' Clearing first makes grid row i line up with result row i, which the Rows(i)
                ' lookups below rely on.
                dgvMinyukinList.Rows.Clear()

                ' These hold the previous result row's raw values. Because they start empty, the
                ' first row is blanked only if all four of its values are empty.
                Dim compareBkname = String.Empty
                Dim compareRoomNO = String.Empty
                Dim compareKysMei = String.Empty
                Dim compareUserMei = String.Empty

                For i As Integer = 0 To dt.Rows.Count - 1

                    dgvMinyukinList.Rows.Add()

                    ' When property name, room, KYS name and user all match the previous row,
                    ' those four cells are left blank, so a block shows its names once followed by
                    ' item lines. The test uses the raw USER_MEI, not the 設定無し substitute.
                    If (compareBkname.Equals(dt.Rows(i)("BUKKEN_MEI").ToString) And compareRoomNO.Equals(dt.Rows(i)("ROOM_NO").ToString) And compareKysMei.Equals(dt.Rows(i)("KYS_MEI").ToString) And compareUserMei.Equals(dt.Rows(i)("USER_MEI").ToString)) Then
                        dgvMinyukinList.Rows(i).Cells("colUSER_MEI").Value = ""
                        dgvMinyukinList.Rows(i).Cells("colBUKKEN_MEI").Value = ""
                        dgvMinyukinList.Rows(i).Cells("colROOM_NO").Value = ""
                        dgvMinyukinList.Rows(i).Cells("colKYS_MEI").Value = ""

                    Else
                        ' A null or blank user displays as 設定無し. IIf evaluates both branches,
                        ' which does no harm here because both are plain reads.
                        dgvMinyukinList.Rows(i).Cells("colUSER_MEI").Value = IIf(String.IsNullOrWhiteSpace(dt.Rows(i)("USER_MEI").ToString), "設定無し", dt.Rows(i)("USER_MEI"))
                        dgvMinyukinList.Rows(i).Cells("colBUKKEN_MEI").Value = dt.Rows(i)("BUKKEN_MEI")
                        dgvMinyukinList.Rows(i).Cells("colROOM_NO").Value = dt.Rows(i)("ROOM_NO")
                        dgvMinyukinList.Rows(i).Cells("colKYS_MEI").Value = dt.Rows(i)("KYS_MEI")
                    End If

                    dgvMinyukinList.Rows(i).Cells("colNYUKIN_ITEM").Value = dt.Rows(i)("NYUKIN_ITEM_MEI")
                    dgvMinyukinList.Rows(i).Cells("colNYUKIN_KBN").Value = dt.Rows(i)("NYUKIN_KBN")
                    dgvMinyukinList.Rows(i).Cells("colFURIKAE_START_MONTH").Value = dt.Rows(i)("FURIKAE_START_MONTH")
                    ' Bucket numbers pair with the colMonth suffixes: colMonth_13 gets the
                    ' open-ended oldest bucket and colMonth_01 gets the chosen month.
                    dgvMinyukinList.Rows(i).Cells("colMonth_13").Value = dt.Rows(i)("TAINOKIN13")
                    dgvMinyukinList.Rows(i).Cells("colMonth_12").Value = dt.Rows(i)("TAINOKIN12")
                    dgvMinyukinList.Rows(i).Cells("colMonth_11").Value = dt.Rows(i)("TAINOKIN11")
                    dgvMinyukinList.Rows(i).Cells("colMonth_10").Value = dt.Rows(i)("TAINOKIN10")
                    dgvMinyukinList.Rows(i).Cells("colMonth_09").Value = dt.Rows(i)("TAINOKIN09")
                    dgvMinyukinList.Rows(i).Cells("colMonth_08").Value = dt.Rows(i)("TAINOKIN08")
                    dgvMinyukinList.Rows(i).Cells("colMonth_07").Value = dt.Rows(i)("TAINOKIN07")
                    dgvMinyukinList.Rows(i).Cells("colMonth_06").Value = dt.Rows(i)("TAINOKIN06")
                    dgvMinyukinList.Rows(i).Cells("colMonth_05").Value = dt.Rows(i)("TAINOKIN05")
                    dgvMinyukinList.Rows(i).Cells("colMonth_04").Value = dt.Rows(i)("TAINOKIN04")
                    dgvMinyukinList.Rows(i).Cells("colMonth_03").Value = dt.Rows(i)("TAINOKIN03")
                    dgvMinyukinList.Rows(i).Cells("colMonth_02").Value = dt.Rows(i)("TAINOKIN02")
                    dgvMinyukinList.Rows(i).Cells("colMonth_01").Value = dt.Rows(i)("TAINOKIN01")
                    dgvMinyukinList.Rows(i).Cells("colTotal").Value = dt.Rows(i)("TOTAL")         ' 合計

                    compareBkname = dt.Rows(i)("BUKKEN_MEI").ToString
                    compareRoomNO = dt.Rows(i)("ROOM_NO").ToString
                    compareKysMei = dt.Rows(i)("KYS_MEI").ToString
                    compareUserMei = dt.Rows(i)("USER_MEI").ToString

                Next

                ' ヘッダ列の集計年を設定
                SetColumenHeader(dtmToday)

            Else
                ' ログクラス生成
                If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "表示するデータがありません。")) = False Then
                    Exit Sub
                End If


                ' An empty result also clears the previous list and disables export, so earlier
                ' rows do not stay next to the no-data message.
                dgvMinyukinList.Rows.Clear()

                objCommon.DispMsg("I0001", _strDefaultFormText)

                btnCsv.Enabled = False
                dgvMinyukinList.Enabled = False

                Exit Sub

            End If

            ' Places the current cell on row 0, in column 6, the first column past the six frozen
            ' ones. ClearSelection then removes the highlight so no cell looks selected.
            dgvMinyukinList.CurrentCell = dgvMinyukinList(6, 0)

            dgvMinyukinList.ClearSelection()

            btnCsv.Enabled = True
            dgvMinyukinList.Enabled = True

            ' ログクラス生成
            cmdText = CType(dt.Rows.Count, String) + "件取得"
            If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, cmdText)) = False Then
                Exit Sub
            End If

            ' 検索中カーソル解除 
            Cursor.Current = Cursors.Default

        Catch ex As Exception
            ' Any failure while building, running or copying shows E0028 and logs the exception
            ' message. The grid keeps whatever it held before the failure point.
            objCommon.DispMsg("E0028", _strDefaultFormText, "未入金情報の取得")
            log.Error(ex.Message)

            ' 検索中カーソル解除 
            Cursor.Current = Cursors.Default

        End Try

    End Sub

    ''' <summary>
    ''' Returns one bucket's SQL: detail charges still owed plus payments, each summed into the
    ''' TAINOKIN column named by intTgtPeriod, with zeros in the other twelve. The four string
    ''' arguments are parameter names pasted in as placeholders. There is no As clause, so the
    ''' result is typed Object; the caller's Append writes its ToString text.
    ''' </summary>
    Private Function MakeSQL(strNKDateFrom As String, strNKDateTo As String, strPYDateFrom As String, strPYDateTo As String, intTgtPeriod As Integer)

        Dim sqlsb As New StringBuilder

        sqlsb.Append("SELECT ")
        ' KBN is 1 here and 2 in the payment part, so rows from the two parts never match under
        ' the UNION below.
        sqlsb.Append("  1 AS KBN, ")
        sqlsb.Append("  c.SEIKYU_TANTO_ID, ")
        sqlsb.Append("  d.BUKKEN_MEI, ")
        sqlsb.Append("  d.BUKKEN_NO, ")
        sqlsb.Append("  d.BUKKEN_ID, ")
        sqlsb.Append("  e.ROOM_NO, ")
        sqlsb.Append("  b.OWNER_ID, ")
        sqlsb.Append("  a.SEIKYUSAKI_ID, ")
        sqlsb.Append("  a.NYUKIN_ITEM, ")
        sqlsb.Append("  f.NYUKIN_ITEM_MEI, ")
        sqlsb.Append("  g.KBN_MEI AS NYUKIN_KBN, ")
        sqlsb.Append("  b.SEIKYU_DATE, ")
        sqlsb.Append("  c.FURIKAE_START_MONTH, ")
        ' For bucket 13, only TAINOKIN13 gets SEIKYU_GAKU plus tax minus NYUKIN_GAKU summed per
        ' group, with a null tax counted as 0. The other twelve columns get 0, and the same
        ' pattern repeats for buckets 12 to 1.
        If intTgtPeriod = 13 Then
            sqlsb.Append("  SUM(SEIKYU_GAKU + ISNULL(TAX_GAKU,0) - NYUKIN_GAKU) AS TAINOKIN13, ")
        Else
            sqlsb.Append("  0 AS TAINOKIN13, ")
        End If

        If intTgtPeriod = 12 Then
            sqlsb.Append("  SUM(SEIKYU_GAKU + ISNULL(TAX_GAKU,0) - NYUKIN_GAKU) AS TAINOKIN12, ")
        Else
            sqlsb.Append("  0 AS TAINOKIN12, ")
        End If

        If intTgtPeriod = 11 Then
            sqlsb.Append("  SUM(SEIKYU_GAKU + ISNULL(TAX_GAKU,0) - NYUKIN_GAKU) AS TAINOKIN11, ")
        Else
            sqlsb.Append("  0 AS TAINOKIN11, ")
        End If

        If intTgtPeriod = 10 Then
            sqlsb.Append("  SUM(SEIKYU_GAKU + ISNULL(TAX_GAKU,0) - NYUKIN_GAKU) AS TAINOKIN10, ")
        Else
            sqlsb.Append("  0 AS TAINOKIN10, ")
        End If

        If intTgtPeriod = 9 Then
            sqlsb.Append("  SUM(SEIKYU_GAKU + ISNULL(TAX_GAKU,0) - NYUKIN_GAKU) AS TAINOKIN09, ")
        Else
            sqlsb.Append("  0 AS TAINOKIN09, ")
        End If

        If intTgtPeriod = 8 Then
            sqlsb.Append("  SUM(SEIKYU_GAKU + ISNULL(TAX_GAKU,0) - NYUKIN_GAKU) AS TAINOKIN08, ")
        Else
            sqlsb.Append("  0 AS TAINOKIN08, ")
        End If

        If intTgtPeriod = 7 Then
            sqlsb.Append("  SUM(SEIKYU_GAKU + ISNULL(TAX_GAKU,0) - NYUKIN_GAKU) AS TAINOKIN07, ")
        Else
            sqlsb.Append("  0 AS TAINOKIN07, ")
        End If

        If intTgtPeriod = 6 Then
            sqlsb.Append("  SUM(SEIKYU_GAKU + ISNULL(TAX_GAKU,0) - NYUKIN_GAKU) AS TAINOKIN06, ")
        Else
            sqlsb.Append("  0 AS TAINOKIN06, ")
        End If

        If intTgtPeriod = 5 Then
            sqlsb.Append("  SUM(SEIKYU_GAKU + ISNULL(TAX_GAKU,0) - NYUKIN_GAKU) AS TAINOKIN05, ")
        Else
            sqlsb.Append("  0 AS TAINOKIN05, ")
        End If

        If intTgtPeriod = 4 Then
            sqlsb.Append("  SUM(SEIKYU_GAKU + ISNULL(TAX_GAKU,0) - NYUKIN_GAKU) AS TAINOKIN04, ")
        Else
            sqlsb.Append("  0 AS TAINOKIN04, ")
        End If

        If intTgtPeriod = 3 Then
            sqlsb.Append("  SUM(SEIKYU_GAKU + ISNULL(TAX_GAKU,0) - NYUKIN_GAKU) AS TAINOKIN03, ")
        Else
            sqlsb.Append("  0 AS TAINOKIN03, ")
        End If

        If intTgtPeriod = 2 Then
            sqlsb.Append("  SUM(SEIKYU_GAKU + ISNULL(TAX_GAKU,0) - NYUKIN_GAKU) AS TAINOKIN02, ")
        Else
            sqlsb.Append("  0 AS TAINOKIN02, ")
        End If

        If intTgtPeriod = 1 Then
            sqlsb.Append("  SUM(SEIKYU_GAKU + ISNULL(TAX_GAKU,0) - NYUKIN_GAKU) AS TAINOKIN01 ")
        Else
            sqlsb.Append("  0 AS TAINOKIN01 ")
        End If

        sqlsb.Append("FROM ")
        sqlsb.Append("  T_SEIKYUM  a ")
        sqlsb.Append("  INNER JOIN T_SEIKYU b ON a.SEIKYU_ID = b.SEIKYU_ID ")
        sqlsb.Append("  INNER JOIN T_KEIYAKU c ON b.KEIYAKU_ID = c.KEIYAKU_ID AND b.KY_SEQ = c.KY_SEQ ")
        sqlsb.Append("  INNER JOIN T_BUKKEN d ON c.BUKKEN_ID = d.BUKKEN_ID ")
        sqlsb.Append("  INNER JOIN T_ROOM e ON c.ROOM_ID = e.ROOM_ID ")
        sqlsb.Append("  INNER JOIN M_NYUKIN_ITEM f ON a.NYUKIN_ITEM = f.NYUKIN_ITEM ")
        ' This comma join with the KBN_KIND 35 list, together with the NYUKIN_KBN = KBN_CD test
        ' further down, works as an inner join. A detail whose NYUKIN_KBN has no code in that list
        ' is left out.
        sqlsb.Append("  , (SELECT KBN_MEI, KBN_CD FROM M_KBN WHERE KBN_KIND = 35) g ")
        ' SEIKYU_MONTH goes through FORMAT before it is compared with the bound boundary. Bucket
        ' 13 gets only this upper bound.
        sqlsb.Append("WHERE FORMAT(b.SEIKYU_MONTH,'yyyy/MM/dd') <= " + strNKDateTo)
        If intTgtPeriod <> 13 Then
            sqlsb.Append("  AND FORMAT(b.SEIKYU_MONTH,'yyyy/MM/dd') >= " + strNKDateFrom)
        End If
        ' & 0 appends the digit 0. A row counts only when every joined table's DFG is 0.
        sqlsb.Append("  AND a.DFG = " & 0)
        sqlsb.Append("  AND b.DFG = " & 0)
        sqlsb.Append("  AND c.DFG = " & 0)
        sqlsb.Append("  AND d.DFG = " & 0)
        sqlsb.Append("  AND e.DFG = " & 0)
        sqlsb.Append("  AND f.DFG = " & 0)
        ' This test includes TAX_GAKU. A detail row is kept while SEIKYU_GAKU plus TAX_GAKU
        ' exceeds NYUKIN_GAKU.
        sqlsb.Append("  AND a.SEIKYU_GAKU + ISNULL(TAX_GAKU,0) > a.NYUKIN_GAKU ")
        sqlsb.Append("  AND a.NYUKIN_KBN = g.KBN_CD ")
        ' Billing date is a grouping key here, so one row per date and item reaches the outer
        ' query, which then folds the dates together.
        sqlsb.Append("GROUP BY c.SEIKYU_TANTO_ID, d.BUKKEN_MEI, d.BUKKEN_NO, d.BUKKEN_ID, e.ROOM_NO, b.OWNER_ID, a.SEIKYUSAKI_ID, a.NYUKIN_ITEM, f.NYUKIN_ITEM_MEI, g.KBN_MEI, b.SEIKYU_DATE, c.FURIKAE_START_MONTH ")

        ' 支払い分は合計する
        sqlsb.Append("UNION ")
        sqlsb.Append("SELECT ")
        sqlsb.Append("  2 AS KBN, ")
        sqlsb.Append("  c.SEIKYU_TANTO_ID, ")
        sqlsb.Append("  d.BUKKEN_MEI, ")
        sqlsb.Append("  d.BUKKEN_NO, ")
        sqlsb.Append("  d.BUKKEN_ID, ")
        sqlsb.Append("  e.ROOM_NO, ")
        sqlsb.Append("  e.OWNER_ID, ")
        sqlsb.Append("  a.PAYEE_ID, ")
        sqlsb.Append("  a.PAY_ITEM, ")
        sqlsb.Append("  f.NYUKIN_ITEM_MEI, ")
        ' NULL here keeps payment lines apart from charge lines in the outer GROUP BY.
        sqlsb.Append("  NULL AS NYUKIN_KBN, ")
        sqlsb.Append("  a.PAY_YOTEI_DATE, ")
        sqlsb.Append("  c.FURIKAE_START_MONTH, ")
        ' Payments enter as negatives: both the PAY_GAKU sum and the tax sum, with a null tax
        ' counted as 0, are subtracted from zero in the bucket's own column.
        If intTgtPeriod = 13 Then
            sqlsb.Append("  - SUM(PAY_GAKU) - SUM(ISNULL(TAX_GAKU,0)) AS TAINOKIN13, ")
        Else
            sqlsb.Append("  0 AS TAINOKIN13, ")
        End If

        If intTgtPeriod = 12 Then
            sqlsb.Append("  - SUM(PAY_GAKU) - SUM(ISNULL(TAX_GAKU,0)) AS TAINOKIN12, ")
        Else
            sqlsb.Append("  0 AS TAINOKIN12, ")
        End If

        If intTgtPeriod = 11 Then
            sqlsb.Append("  - SUM(PAY_GAKU) - SUM(ISNULL(TAX_GAKU,0)) AS TAINOKIN11, ")
        Else
            sqlsb.Append("  0 AS TAINOKIN11, ")
        End If

        If intTgtPeriod = 10 Then
            sqlsb.Append("  - SUM(PAY_GAKU) - SUM(ISNULL(TAX_GAKU,0)) AS TAINOKIN10, ")
        Else
            sqlsb.Append("  0 AS TAINOKIN10, ")
        End If

        If intTgtPeriod = 9 Then
            sqlsb.Append("  - SUM(PAY_GAKU) - SUM(ISNULL(TAX_GAKU,0)) AS TAINOKIN09, ")
        Else
            sqlsb.Append("  0 AS TAINOKIN09, ")
        End If

        If intTgtPeriod = 8 Then
            sqlsb.Append("  - SUM(PAY_GAKU) - SUM(ISNULL(TAX_GAKU,0)) AS TAINOKIN08, ")
        Else
            sqlsb.Append("  0 AS TAINOKIN08, ")
        End If

        If intTgtPeriod = 7 Then
            sqlsb.Append("  - SUM(PAY_GAKU) - SUM(ISNULL(TAX_GAKU,0)) AS TAINOKIN07, ")
        Else
            sqlsb.Append("  0 AS TAINOKIN07, ")
        End If

        If intTgtPeriod = 6 Then
            sqlsb.Append("  - SUM(PAY_GAKU) - SUM(ISNULL(TAX_GAKU,0)) AS TAINOKIN06, ")
        Else
            sqlsb.Append("  0 AS TAINOKIN06, ")
        End If

        If intTgtPeriod = 5 Then
            sqlsb.Append("  - SUM(PAY_GAKU) - SUM(ISNULL(TAX_GAKU,0)) AS TAINOKIN05, ")
        Else
            sqlsb.Append("  0 AS TAINOKIN05, ")
        End If

        If intTgtPeriod = 4 Then
            sqlsb.Append("  - SUM(PAY_GAKU) - SUM(ISNULL(TAX_GAKU,0)) AS TAINOKIN04, ")
        Else
            sqlsb.Append("  0 AS TAINOKIN04, ")
        End If

        If intTgtPeriod = 3 Then
            sqlsb.Append("  - SUM(PAY_GAKU) - SUM(ISNULL(TAX_GAKU,0)) AS TAINOKIN03, ")
        Else
            sqlsb.Append("  0 AS TAINOKIN03, ")
        End If

        If intTgtPeriod = 2 Then
            sqlsb.Append("  - SUM(PAY_GAKU) - SUM(ISNULL(TAX_GAKU,0)) AS TAINOKIN02, ")
        Else
            sqlsb.Append("  0 AS TAINOKIN02, ")
        End If

        If intTgtPeriod = 1 Then
            sqlsb.Append("  - SUM(PAY_GAKU) - SUM(ISNULL(TAX_GAKU,0)) AS TAINOKIN01 ")
        Else
            sqlsb.Append("  0 AS TAINOKIN01 ")
        End If

        sqlsb.Append("FROM ")
        sqlsb.Append("  T_JISHA_PAY  a ")
        sqlsb.Append("  INNER JOIN T_KEIYAKU c ON a.KEIYAKU_ID = c.KEIYAKU_ID AND a.KY_SEQ = c.KY_SEQ ")
        sqlsb.Append("  INNER JOIN T_BUKKEN d ON c.BUKKEN_ID = d.BUKKEN_ID ")
        sqlsb.Append("  INNER JOIN T_ROOM e ON c.ROOM_ID = e.ROOM_ID ")
        sqlsb.Append("  INNER JOIN M_NYUKIN_ITEM f ON a.PAY_ITEM = f.NYUKIN_ITEM ")
        ' Filters on PAY_MONTH with the PAYMONTH names, and like the charge part, bucket 13 gets
        ' only the upper bound.
        sqlsb.Append("WHERE FORMAT(a.PAY_MONTH,'yyyy/MM/dd') <= " + strPYDateTo)
        If intTgtPeriod <> 13 Then
            sqlsb.Append("  AND FORMAT(a.PAY_MONTH,'yyyy/MM/dd') >= " + strPYDateFrom)
        End If
        sqlsb.Append("  AND a.PAY_KBN = 100 ")
        sqlsb.Append("  AND a.SOKIN_END_FLG <> " & 9)
        sqlsb.Append("  AND a.DFG = " & 0)
        sqlsb.Append("  AND c.DFG = " & 0)
        sqlsb.Append("  AND d.DFG = " & 0)
        sqlsb.Append("  AND e.DFG = " & 0)
        sqlsb.Append("  AND f.DFG = " & 0)
        sqlsb.Append(" GROUP BY c.SEIKYU_TANTO_ID, d.BUKKEN_MEI, d.BUKKEN_NO, d.BUKKEN_ID, e.ROOM_NO, e.OWNER_ID, a.PAYEE_ID, a.PAY_ITEM, f.NYUKIN_ITEM_MEI, a.PAY_YOTEI_DATE, c.FURIKAE_START_MONTH ")

        Return sqlsb

    End Function

    Private Sub btnCsv_Click(sender As Object, e As EventArgs) Handles btnCsv.Click
        ' CSV出力関数呼出
        Dim objCommKys As New Common

        ' Passes the grid itself, not the query result, to Common.OutPutCsv along with the form
        ' caption.
        Call objCommKys.OutPutCsv(dgvMinyukinList, _strDefaultFormText, True, 0)

    End Sub

    ''' <summary>
    ''' Opens the KYS list with this form as owner and mode 0, then disables this form. Me.Enabled =
    ''' False runs whether or not a picker was opened on this click.
    ''' </summary>
    Private Sub BtnKeiyakusha_Click(sender As Object, e As EventArgs) Handles btnKeiyakusha.Click
        If Not ShowKYSKensaku Then
            Dim child As New frmKYSList(Me, 0) With {
                .Owner = Me
            }
            child.Show()
            child.Activate()
        End If
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' The parameter has no type, so KYSID and KYSMei are resolved late, at run time. Any object
    ''' with those members fills the ID box and its name label.
    ''' </summary>
    Public Sub txtKYS_ID_Edit(KYSMst)

        Me.txtKysId.Text = KYSMst.KYSID
        Me.lblKysMei.Text = KYSMst.KYSMei

    End Sub

    ''' <summary>
    ''' Checks a typed ID against the KYS master. CType throws if the text is not a whole number.
    ''' </summary>
    Private Sub TxtKysId_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtKysId.Validating
        Dim objCommon As New CommonControl
        Dim objComMsg As CommonMsg = New CommonMsg
        Dim strMei As String = ""
        If Not String.IsNullOrWhiteSpace(txtKysId.Text) Then
            strMei = objCommon.GetKYSMei(CType(txtKysId.Text, Integer), 0)
            If String.IsNullOrWhiteSpace(strMei) Then
                objComMsg.DispMsg("E0100", _strDefaultFormText, txtKysId.Text, "契約者マスタ")
                ' Cancel keeps focus in the box until the text is blank or names a known ID.
                e.Cancel = True
                txtKysId.SelectAll()
            End If
        End If
        ' Runs on every path, so a blank box or an unknown ID leaves the name label empty.
        lblKysMei.Text = strMei

    End Sub

    ' 検索前チェック
    Private Function ChkSerchExec()

        ' Returns False after showing a message and focusing the offending field. Checks run in
        ' order (month, billing-date range, property range) and stop at the first failure. Equal
        ' From and To values pass, and a range with only one end filled is not checked. The result
        ' has no As clause and is returned as Object.
        Dim objCommon As New CommonControl
        Dim objComMsg As CommonMsg = New CommonMsg

        ' 必須チェック

        ' 家賃月
        If String.IsNullOrWhiteSpace(txtSeikyuTsuki.Text) Then
            objComMsg.DispMsg("E0002", _strDefaultFormText, "家賃月")
            Call txtSeikyuTsuki.Focus()
            Return False
        End If

        ' 請求日(From-To)
        If Not String.IsNullOrWhiteSpace(txtSeikyuHi_from.Text) AndAlso Not String.IsNullOrWhiteSpace(txtSeikyuHi_to.Text) Then
            If txtSeikyuHi_from.Value > txtSeikyuHi_to.Value Then
                objComMsg.DispMsg("E0101", _strDefaultFormText, "請求締日")
                Call txtSeikyuHi_from.Focus()
                Return False
            End If
        End If

        ' 物件番号(From-To)
        If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO_FROM.Text) AndAlso Not String.IsNullOrWhiteSpace(txtBUKKEN_NO_TO.Text) Then
            ' Both ends are converted with CType, so non-numeric text throws here rather than
            ' failing the check.
            If CType(txtBUKKEN_NO_FROM.Text, Integer) > CType(txtBUKKEN_NO_TO.Text, Integer) Then

                objComMsg.DispMsg("E0101", _strDefaultFormText, "物件番号")
                Call txtBUKKEN_NO_FROM.SelectAll()
                Call txtBUKKEN_NO_FROM.Focus()
                Return False
            End If
        End If

        Return True

    End Function

    Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs)
        'TextBox共通処理
        Dim objCom As New Common
        ' Delegates to the shared Common handler for every non-numeric top-level text box wired in
        ' Load.
        Call objCom.TextBox_KeyPress(sender, e)

    End Sub

    ' 契約者IDテキストボックス　数値入力
    Private Sub NumericText_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtKysId.KeyPress

        'TextBoxにMsIME.Disabledが指定されたテキストボックスに共通する処理
        Dim objCom As New Common
        ' Attached to txtKysId by its Handles clause, and by AddHandler in Load to each
        ' direct-child text box whose IME is disabled.
        Call objCom.NumericText_KeyPress(sender, e)

    End Sub

    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click

        ' Unlike a search, this also resets the month to the current one and relabels the headers
        ' through ClearDisp.
        ClearDisp()
        dgvMinyukinList.Rows.Clear()
        btnCsv.Enabled = False
        dgvMinyukinList.Enabled = False
    End Sub

    ''' <summary>
    ''' Clears by name substring, so any direct child whose name contains txt, cmb or lbl is
    ''' affected, including lblOwnerID and the name labels beside the ID boxes. Each combo must hold
    ''' at least one item because index 0 is selected. Afterwards the month is reset to the current
    ''' one and the headers are relabelled, but grid rows are left alone.
    ''' </summary>
    Private Sub ClearDisp()
        ' フォーム内のコントロールをループする
        For Each ctl As Control In Me.Controls
            ' オブジェクト名に"txt"が含まれる場合
            If ctl.Name.Contains("txt") Then
                ' テキストをクリア
                ctl.Text = Nothing

            End If

            ' オブジェクト名に"cmb"が含まれる場合
            If ctl.Name.Contains("cmb") Then
                ' 先頭のアイテムを選択
                CType(ctl, System.Windows.Forms.ComboBox).SelectedIndex = 0
                ' Removes any child controls hosted inside the combo.
                ctl.Controls.Clear()
            End If

            If ctl.Name.Contains("lbl") Then
                ' テキストをクリア
                ctl.Text = Nothing
            End If
        Next

        ' 請求対象月
        Dim dtToday = Format(Today, "yyyy/MM/01")
        ' Sets the month to the first day of the current month; BtnSearch_Click later appends
        ' "/01" to this field's Text before parsing it.
        txtSeikyuTsuki.Text = dtToday

        ' Converts the formatted text back to a Date so the headers match the month just set.
        SetColumenHeader(CType(dtToday, Date))

    End Sub

    ''' <summary>
    ''' Column 7 is the open-ended bucket, labelled with month M-12 and 以前. Columns 8 to 19 are
    ''' months M-11 up to M, matching buckets 12 down to 1, so the header offsets must stay in step
    ''' with the bucket boundaries in BtnSearch_Click.
    ''' </summary>
    Private Sub SetColumenHeader(dtmFixedDate As Date)
        dgvMinyukinList.Columns(7).HeaderText = Format(dtmFixedDate.AddMonths(-12), "yyyy/MM") & "月以前"
        dgvMinyukinList.Columns(8).HeaderText = Format(dtmFixedDate.AddMonths(-11), "yyyy/MM") & "月分"
        dgvMinyukinList.Columns(9).HeaderText = Format(dtmFixedDate.AddMonths(-10), "yyyy/MM") & "月分"
        dgvMinyukinList.Columns(10).HeaderText = Format(dtmFixedDate.AddMonths(-9), "yyyy/MM") & "月分"
        dgvMinyukinList.Columns(11).HeaderText = Format(dtmFixedDate.AddMonths(-8), "yyyy/MM") & "月分"
        dgvMinyukinList.Columns(12).HeaderText = Format(dtmFixedDate.AddMonths(-7), "yyyy/MM") & "月分"
        dgvMinyukinList.Columns(13).HeaderText = Format(dtmFixedDate.AddMonths(-6), "yyyy/MM") & "月分"
        dgvMinyukinList.Columns(14).HeaderText = Format(dtmFixedDate.AddMonths(-5), "yyyy/MM") & "月分"
        dgvMinyukinList.Columns(15).HeaderText = Format(dtmFixedDate.AddMonths(-4), "yyyy/MM") & "月分"
        dgvMinyukinList.Columns(16).HeaderText = Format(dtmFixedDate.AddMonths(-3), "yyyy/MM") & "月分"
        dgvMinyukinList.Columns(17).HeaderText = Format(dtmFixedDate.AddMonths(-2), "yyyy/MM") & "月分"
        dgvMinyukinList.Columns(18).HeaderText = Format(dtmFixedDate.AddMonths(-1), "yyyy/MM") & "月分"
        dgvMinyukinList.Columns(19).HeaderText = Format(dtmFixedDate, "yyyy/MM") & "月分"

    End Sub

    ''' <summary>
    ''' The From and To buttons differ only in the mode argument, 0 or 1, passed to the property
    ''' picker. Both disable this form after the picker is opened.
    ''' </summary>
    Private Sub BtnBukkenFrom_Click(sender As Object, e As EventArgs) Handles btnBukkenFrom.Click
        If Not ShowBukkenKensaku Then
            Dim child As frmBukken_kensaku = New frmBukken_kensaku(Me, 0)
            child.Owner = Me
            child.Show()
            child.Activate()
        End If
        Me.Enabled = False
    End Sub
    Private Sub BtnBukkenTo_Click(sender As Object, e As EventArgs) Handles btnBukkenTo.Click
        If Not ShowBukkenKensaku Then
            Dim child As New frmBukken_kensaku(Me, 1) With {
                .Owner = Me
            }
            child.Show()
            child.Activate()
        End If
        Me.Enabled = False
    End Sub

    ' 子画面表示状態
    Public Property ShowBukkenKensaku As Boolean = False

    ''' <summary>
    ''' Late-bound like txtKYS_ID_Edit: BukkenNO and BukkenMei are read from whatever object is
    ''' passed, and fill the From side.
    ''' </summary>
    Public Sub txtBUKKEN_NO_From_Edit(sBukkenList)

        Me.txtBUKKEN_NO_FROM.Text = sBukkenList.BukkenNO
        Me.lblBukken_mei_From.Text = sBukkenList.BukkenMei

    End Sub
    ''' <summary>
    ''' Same as the From version but fills the To box and its name label.
    ''' </summary>
    Public Sub txtBUKKEN_NO_To_Edit(sBukkenList)

        Me.txtBUKKEN_NO_TO.Text = sBukkenList.BukkenNO
        Me.lblBukken_mei_To.Text = sBukkenList.BukkenMei

    End Sub

    ''' <summary>
    ''' Looks up the typed property number with DFG 0. An unknown number shows E0100, keeps focus
    ''' and selects the text. The label is always rewritten, so it ends up empty when the box is
    ''' blank or the number is unknown.
    ''' </summary>
    Private Sub txtBUKKEN_NO_FROM_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtBUKKEN_NO_FROM.Validating
        Dim objComMsg As CommonMsg = New CommonMsg
        Dim strMei As String = ""
        If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO_FROM.Text) Then
            strMei = GetBukkenMei(CType(txtBUKKEN_NO_FROM.Text, Integer), 0)
            If String.IsNullOrWhiteSpace(strMei) Then
                objComMsg.DispMsg("E0100", _strDefaultFormText, txtBUKKEN_NO_FROM.Text, "物件情報")
                e.Cancel = True
                txtBUKKEN_NO_FROM.SelectAll()
            End If
        End If
        lblBukken_mei_From.Text = strMei

    End Sub
    ''' <summary>
    ''' Mirror of the From check for the upper end of the range.
    ''' </summary>
    Private Sub txtBUKKEN_NO_TO_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtBUKKEN_NO_TO.Validating
        Dim objComMsg As CommonMsg = New CommonMsg
        Dim strMei As String = ""
        If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO_TO.Text) Then
            strMei = GetBukkenMei(CType(txtBUKKEN_NO_TO.Text, Integer), 0)
            If String.IsNullOrWhiteSpace(strMei) Then
                objComMsg.DispMsg("E0100", _strDefaultFormText, txtBUKKEN_NO_TO.Text, "物件情報")
                e.Cancel = True
                txtBUKKEN_NO_TO.SelectAll()
            End If
        End If
        lblBukken_mei_To.Text = strMei

    End Sub

    ''' <summary>
    ''' Looks up a property name by number. intDfg of -1 skips the DFG test; any other value adds
    ''' it. Returns the first row's BUKKEN_MEI, or an empty string when nothing matches or the query
    ''' throws, in which case the message is also shown in a box and logged.
    ''' </summary>
    Private Function GetBukkenMei(intBukken_NO As Integer, intDfg As Integer) As String

        Dim objCom As New CommonMsg
        Dim sqlsb As New StringBuilder
        Dim cmdParams As System.Data.DataTable

        GetBukkenMei = String.Empty

        If String.IsNullOrWhiteSpace(intBukken_NO) Then
            Exit Function
        Else
            Try
                ' 物件マスタチェック
                sqlsb.Append("SELECT BUKKEN_MEI FROM T_BUKKEN ")
                sqlsb.Append("WHERE BUKKEN_NO = @BUKKEN_NO ")
                If intDfg <> -1 Then
                    sqlsb.Append(" AND DFG = @DFG")
                End If

                ' パラメータクリア
                cmdParams = CreateParamDataTable()
                AddParamDataTable(cmdParams, "@BUKKEN_NO", SqlDbType.Int, intBukken_NO)
                If intDfg <> -1 Then
                    AddParamDataTable(cmdParams, "@DFG", SqlDbType.SmallInt, intDfg)
                End If

                Dim dataTable As System.Data.DataTable
                dataTable = GetDataTable(sqlsb.ToString, cmdParams)
                ' The bound command text is logged only when csLog4NetLvl is DEBUG.
                If csLog4NetLvl.Equals("DEBUG") Then
                    Dim log As ILog = LogManager.GetLogger(MethodInfo.GetCurrentMethod().Name)
                    log.Info(mdlCommandTextWithParameters)
                End If
                If dataTable.Rows.Count > 0 Then
                    Return dataTable.Rows(0).Item("BUKKEN_MEI").ToString
                End If

            Catch ex As Exception

                System.Windows.Forms.MessageBox.Show(ex.Message)

                Dim log As ILog = LogManager.GetLogger(MethodInfo.GetCurrentMethod().Name)
                log.Error(ex.Message)
                ' GetBukkenMei still holds the empty string set at the start, so a failure returns
                ' empty.
                Return GetBukkenMei

            End Try

        End If

    End Function

    ''' <summary>
    ''' Sets per-cell borders so rows sharing a property, room, KYS name and user read as one block.
    ''' Only the top and bottom edges are changed, and no bottom lines are drawn, so the line
    ''' between two rows is the lower row's top edge.
    ''' </summary>
    Private Sub dgvMinyukinList_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles dgvMinyukinList.CellPainting

        Dim objCom As New Common
        ' 明細行の罫線描画を制御する
        If e.RowIndex > 0 Then  '明細行のヘッダが２行のため本来の先頭行を０としている

            ' In columns 0 to 3, a cell that holds a value gets a top line, while a blank repeat
            ' cell gets none and merges visually with the row above.
            If e.ColumnIndex = 0 Then
                If String.IsNullOrWhiteSpace(objCom.FncConvEmpty(dgvMinyukinList.Item(0, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.Single
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If

            If e.ColumnIndex = 1 Then
                If String.IsNullOrWhiteSpace(objCom.FncConvEmpty(dgvMinyukinList.Item(1, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.Single
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If

            If e.ColumnIndex = 2 Then
                If String.IsNullOrWhiteSpace(objCom.FncConvEmpty(dgvMinyukinList.Item(2, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.Single
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If

            If e.ColumnIndex = 3 Then
                If String.IsNullOrWhiteSpace(objCom.FncConvEmpty(dgvMinyukinList.Item(3, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.Single
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If

            ' Columns after the fourth separate every data row with a top line, since item and
            ' amount cells are never blanked.
            If e.ColumnIndex > 3 Then
                e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.Single
                e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
            End If

        ElseIf e.RowIndex = 0 Then

            ' In the first data row, both branches set the same styles, so every column gets
            ' neither a top nor a bottom line regardless of the cell's content.
            If e.ColumnIndex = 0 Then
                If String.IsNullOrWhiteSpace(objCom.FncConvEmpty(dgvMinyukinList.Item(0, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If

            If e.ColumnIndex = 1 Then
                If String.IsNullOrWhiteSpace(objCom.FncConvEmpty(dgvMinyukinList.Item(1, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If

            If e.ColumnIndex = 2 Then
                If String.IsNullOrWhiteSpace(objCom.FncConvEmpty(dgvMinyukinList.Item(2, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If

            If e.ColumnIndex = 3 Then
                If String.IsNullOrWhiteSpace(objCom.FncConvEmpty(dgvMinyukinList.Item(3, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If

            ' Header cells have a row index of -1, match neither branch and keep their default
            ' borders.
            If e.ColumnIndex > 3 Then
                e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
            End If


        End If

    End Sub


End Class
