' Searches surplus-money records and shows them in a grid, one row per record with its remaining
' balance, followed by a subtotal row for each customer. The grid can then be exported or used to
' open a detail form for the chosen customer. btnSearch_Click turns the customer-ID and date range
' boxes into a two-part UNION ALL query and runs it through GetDataTable with matching parameters.
' Before the detail form opens, the chosen row's keys are stored in arrRow, and the next search
' uses them to put the cursor back on that row. ClearDisp resets that memory to -1, and opening
' the customer search or detail form disables this form.
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Text
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports log4net

Public Class frmKazyoList

    ''' <summary>Actionインスタンス</summary>
    Private _frmKazyoDetail As frmKazyoDetail

    ''' <summary>親Formインスタンス</summary>
    Private _frm As Form

    ''' <summary>フォーム名</summary>
    Private _strDefaultFormText As String

    ''' <summary>log4net出力名</summary>
    Private ReadOnly _log4netLogName As String = "過剰金一覧"

    Sub New(ByVal frmOya As Form)

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        _frm = frmOya

        ' Captured after InitializeComponent, because the designer code is what sets Me.Text.
        _strDefaultFormText = Me.Text

    End Sub

    ''' <summary>フォームロード</summary>
    ''' <param name="sender">object</param>
    ''' <param name="e">EventArgs</param>
    Private Sub FrmKazyoList_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Top = 1
        Me.Left = 1

        ' KeyPreview lets the form-level KeyDown handler see keys before the focused control does,
        ' which the Enter-as-Tab handling relies on.
        Me.KeyPreview = True
        AddHandler Me.KeyDown, AddressOf FrmKazyoList_KeyDown

        ' Only direct children of the form are visited, so a text box inside a container gets
        ' neither KeyPress filter.
        For Each ctl As Control In Me.Controls
            If TypeOf ctl Is TextBox Then
                ' A text box whose IME is disabled is treated as numeric input and gets the
                ' numeric key filter; every other text box gets the general filter.
                If CType(ctl, TextBox).ImeMode = ImeMode.Disable Then
                    AddHandler CType(ctl, TextBox).KeyPress, AddressOf NumericText_KeyPress
                Else
                    AddHandler CType(ctl, TextBox).KeyPress, AddressOf TextBox_KeyPress
                End If
            End If
        Next

        CreateCustomLog(_log4netLogName)

        ' Runs ClearDisp before the first search so that arrRow(0) holds "-1" when btnSearch_Click
        ' parses it.
        ClearDisp()

        ' The export, detail and grid controls stay disabled until a search returns at least one
        ' row.
        btnCsv.Enabled = False
        btnDetail.Enabled = False
        dgvSurplusList.Enabled = False

        btnSearch.Focus()

    End Sub

    '''<summary>キー押下</summary>
    Private Sub FrmKazyoList_KeyDown(sender As Object, e As KeyEventArgs)
        '現在選択されているコントロールを取得
        Dim activeCtrlName As Control = Me.ActiveControl
        ' Control.ToString returns the type name plus the text, so a grid yields a string
        ' containing "DataGridView"; an empty string means no control has focus and Enter is still
        ' handled.
        Dim sActiveCtrlName As String = ""
        If Not activeCtrlName Is Nothing Then
            sActiveCtrlName = activeCtrlName.ToString
        End If

        ' Enter inside the grid is left to the grid. Anywhere else, Enter moves focus forward like
        ' Tab and Shift+Enter moves it back, and the key is marked handled so the focused control
        ' never receives it.
        If Not sActiveCtrlName.Contains("DataGridView") And Not sActiveCtrlName.Contains("dgv") Then
            'DataGridView以外でEnterキー
            If e.KeyCode = Keys.Enter Then
                'Shiftキーが押されているか調べる
                If Not e.Shift Then
                    'Shiftキーが押されていない時は、次のコントロールへ
                    Me.ProcessTabKey(True)
                Else
                    '前のコントロールへ
                    Me.ProcessTabKey(False)
                End If
                'イベントをキャンセルする
                e.Handled = True
                Return
            End If
        End If
    End Sub

    ''' <summary>テキストフィールド  KeyPress</summary>
    ''' <param name="sender">object</param>
    ''' <param name="e">KeyPressEventArgs</param>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' A new Common instance is created per keystroke; the filtering itself is done by
        ' Common.TextBox_KeyPress, which can cancel the key through e.
        Dim ct As New Common()

        '共通関数 テキストフィールド KeyPress
        ct.TextBox_KeyPress(sender, e)

    End Sub

    ''' <summary>数値入力テキストフィールド KeyPress</summary>
    ''' <param name="sender">object</param>
    ''' <param name="e">KeyPressEventArgs</param>
    Private Sub NumericText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim ct As New Common()

        ' Numeric-only boxes delegate to Common.NumericText_KeyPress in the same way.
        ct.NumericText_KeyPress(sender, e)

    End Sub

    ''' <summary>画面項目の初期化</summary>
    Private Sub ClearDisp()

        ' Controls are matched by name fragment rather than type, so any direct child whose name
        ' contains "txt", "lbl" or "dgv" is affected whatever its type; check boxes are matched by
        ' type instead.
        For Each ctl As Control In Me.Controls

            If ctl.Name.Contains("txt") Then
                ctl.Text = Nothing
            End If
            If ctl.Name.Contains("lbl") Then
                ctl.Text = Nothing
            End If
            If ctl.Name.Contains("dgv") Then
                ctl.Controls.Clear()
            End If
            If TypeOf ctl Is CheckBox Then
                CType(ctl, CheckBox).Checked = False
            End If
        Next

        ' -1 in slot 0 means no row is remembered; btnSearch_Click checks for it before trying to
        ' reselect a row.
        arrRow(0) = -1

    End Sub

    ''' <summary>
    ''' 選択行情報格納配列
    ''' 0 契約者ID
    ''' 1 預り日
    ''' 2 預り額
    '''</summary>
    Public arrRow(2) As String

    ''' <summary>契約者名 Validating</summary>
    ''' <param name="sender">object</param>
    ''' <param name="e">CancelEventArgs</param>
    Private Sub txtKYS_ID_FROM_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtKYS_ID_FROM.Validating

        Dim cmn As New CommonControl
        Dim cmnMsg As New CommonMsg
        Dim Meisho As String = ""

        ' A blank ID skips the lookup and clears the name label, so an empty From bound passes
        ' validation.
        If Not String.IsNullOrWhiteSpace(txtKYS_ID_FROM.Text) Then

            '入力された契約者IDを契約者マスタから検索
            Meisho = cmn.GetKYSMei(txtKYS_ID_FROM.Text, 0)

            'データが存在しない場合
            If String.IsNullOrWhiteSpace(Meisho) Then

                ' E0100 is shown with the typed ID and the master table name as its arguments.
                cmnMsg.DispMsg("E0100", _strDefaultFormText, txtKYS_ID_FROM.Text, "契約者マスタ", "", "", "")
                ' Cancelling keeps focus in the box, and SelectAll lets the user retype at once;
                ' the name label is still set to the empty result below.
                e.Cancel = True
                txtKYS_ID_FROM.SelectAll()
            End If
        End If

        '契約者名表示
        lblKYS_MEI_FROM.Text = Meisho

    End Sub

    ''' <summary>契約者名 Validating</summary>
    ''' <param name="sender">object</param>
    ''' <param name="e">CancelEventArgs</param>
    Private Sub txtKYS_ID_TO_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtKYS_ID_TO.Validating

        Dim cmn As New CommonControl
        Dim cmnMsg As New CommonMsg
        Dim Meisho As String = ""

        ' Same rules as the From box: blank passes, and an unknown ID cancels validation and
        ' leaves the label empty.
        If Not String.IsNullOrWhiteSpace(txtKYS_ID_TO.Text) Then

            '入力された契約者IDを契約者マスタから検索
            Meisho = cmn.GetKYSMei(txtKYS_ID_TO.Text, 0)

            'データが存在しない場合
            If String.IsNullOrWhiteSpace(Meisho) Then

                cmnMsg.DispMsg("E0100", _strDefaultFormText, txtKYS_ID_TO.Text, "契約者マスタ", "", "", "")
                e.Cancel = True
                txtKYS_ID_TO.SelectAll()

            End If
        End If

        '契約者名表示
        lblKYS_MEI_TO.Text = Meisho

    End Sub

    ''' <summary>契約者検索画面起動(開始)</summary>
    ''' <param name="sender">object</param>
    ''' <param name="e">EventArgs</param>
    Private Sub btnKysFrom_Click(sender As Object, e As EventArgs) Handles btnKysFrom.Click

        ' The search list is only created while ShowKYSKensaku is False; the From and To buttons
        ' differ only in the third constructor argument, 1 here and 2 for To.
        If Not Me.ShowKYSKensaku Then

            ' 一覧画面オープン   
            Dim frm As New frmKYSList(Me, 0, 1, -1, False)

            frm.Owner = Me
            frm.Show()
            frm.Activate()
        End If

        ' Runs whether or not a list was opened, leaving this form inert until other code sets
        ' Enabled back to True.
        Me.Enabled = False

    End Sub

    ''' <summary>契約者検索画面起動(至)</summary>
    ''' <param name="sender">object</param>
    ''' <param name="e">EventArgs</param>
    Private Sub btnKysTo_Click(sender As Object, e As EventArgs) Handles btnKysTo.Click

        If Not Me.ShowKYSKensaku Then

            ' 一覧画面オープン   
            Dim frm As New frmKYSList(Me, 0, 2, -1, False)

            frm.Owner = Me
            frm.Show()
            frm.Activate()
        End If

        Me.Enabled = False

    End Sub

    ''' <summary>
    ''' Gate read by the customer-search buttons; while True they open no new frmKYSList.
    ''' </summary>
    Private _ShowKYSKensaku As Boolean = False

    Public Property ShowKYSKensaku() As Boolean
        Get
            Return _ShowKYSKensaku
        End Get
        Set(ByVal value As Boolean)
            _ShowKYSKensaku = value
        End Set
    End Property

    ''' <summary>契約者選択</summary>
    Public Sub txtKYS_ID_FROM_Edit(KYSMst As Object)

        ' KYSMst is declared As Object, so KYSID and KYSMei are resolved by late binding at run
        ' time, and an object without those members throws here.
        txtKYS_ID_FROM.Text = KYSMst.KYSID
        lblKYS_MEI_FROM.Text = KYSMst.KYSMei

    End Sub

    ''' <summary>契約者選択</summary>
    Public Sub txtKYS_ID_TO_Edit(KYSMst As Object)

        ' Mirrors txtKYS_ID_FROM_Edit for the To box, with the same late-bound member lookups.
        txtKYS_ID_TO.Text = KYSMst.KYSID
        lblKYS_MEI_TO.Text = KYSMst.KYSMei

    End Sub

    ''' <summary>検索ボタンClick</summary>
    ''' <param name="sender">object</param>
    ''' <param name="e">EventArgs</param>
    Public Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        ' The logger is named after the executing method, so entries from this search appear under
        ' "btnSearch_Click".
        Dim log As ILog = log4net.LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim cmnMsg As New CommonMsg
        Dim strSQL As New StringBuilder

        CreateCustomLog(_log4netLogName)

        Try

            '操作開始ログ出力
            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "検索処理開始")) Then

                log.Error(cmnMsg.GetMsg("E0001", "操作ログ", "", "", "", ""))

                Exit Sub
            End If

            '検索可のチェック
            If Not ChkSerchExec() Then

                'データ取得不可の場合(関数の中でメッセージ表示)
                Exit Sub
            End If


            '検索SQL作成
            Dim dtParam As DataTable = CreateParamDataTable()

            ' First half of the UNION: one KBN=0 row per T_SURPLUS record. Each grouped subquery
            ' (b, c, d, e, f) yields at most one row per SURPLUS_ID, so the LEFT JOINs do not
            ' multiply rows, and ISNULL turns a missing match into 0.
            strSQL.Append("SELECT 0 AS KBN, a.SURPLUS_TARGET_ID, (SELECT KYS_MEI FROM M_KYS WHERE KYS_ID = a.SURPLUS_TARGET_ID) AS SURPLUS_MEI, FORMAT(SURPLUS_DATE, 'yyyy/MM/dd') AS SURPLUS_DATE, ")
            strSQL.Append(" ISNULL(SURPLUS_GAKU, 0) AS SURPLUS_GAKU, ISNULL(NYUKIN_GAKU, 0) AS NYUKIN_GAKU, ISNULL(c.HENKIN_GAKU, 0) AS HENKIN_GAKU_SUMI, ISNULL(e.PAY_GAKU, 0) AS PAY_GAKU_SUMI, ")
            strSQL.Append(" ISNULL(d.HENKIN_GAKU, 0) AS HENKIN_GAKU_YOTEI, ISNULL(f.PAY_GAKU, 0) AS PAY_GAKU_YOTEI, ")
            ' Balance is the surplus minus deposits, finished repayments, finished payments,
            ' pending repayments and pending payments. Example: 10000 − 3000 − 2000 − 1000 − 500 −
            ' 0 gives 3500.
            strSQL.Append(" ISNULL(SURPLUS_GAKU, 0) - ISNULL(NYUKIN_GAKU, 0) - ISNULL(c.HENKIN_GAKU, 0) - ISNULL(e.PAY_GAKU, 0) - ISNULL(d.HENKIN_GAKU, 0) - ISNULL(f.PAY_GAKU, 0) AS SURPLUS_ZANDAKA, ")
            strSQL.Append(" NULL AS MISHU_GAKU, BIKO, 0 AS SURPLUS_DATE1, ISNULL(SURPLUS_GAKU, 0) AS SURPLUS_GAKU1 ")
            strSQL.Append("FROM T_SURPLUS a ")
            strSQL.Append("LEFT JOIN (SELECT SURPLUS_ID, SUM(ISNULL(NYUKIN_GAKU, 0)) AS NYUKIN_GAKU FROM T_NYUKINM GROUP BY SURPLUS_ID) b ON a.SURPLUS_ID = b.SURPLUS_ID ")
            ' Joins c and e take rows with SOKIN_END_FLG = 9 into the *_SUMI columns, d and f take
            ' all other flag values into the *_YOTEI columns, and all four count only DFG = 0
            ' rows; amounts include TAX_GAKU.
            strSQL.Append("LEFT JOIN (SELECT SURPLUS_ID, SUM(ISNULL(REPAY_GAKU, 0) + ISNULL(TAX_GAKU, 0)) AS HENKIN_GAKU FROM T_REPAY WHERE SOKIN_END_FLG = 9 AND DFG = " & 0 & " GROUP BY SURPLUS_ID) c ON a.SURPLUS_ID = c.SURPLUS_ID ")
            strSQL.Append("LEFT JOIN (SELECT SURPLUS_ID, SUM(ISNULL(REPAY_GAKU, 0) + ISNULL(TAX_GAKU, 0)) AS HENKIN_GAKU FROM T_REPAY WHERE SOKIN_END_FLG <> 9 AND DFG = " & 0 & " GROUP BY SURPLUS_ID) d ON a.SURPLUS_ID = d.SURPLUS_ID ")
            strSQL.Append("LEFT JOIN (SELECT SURPLUS_ID, SUM(ISNULL(PAY_GAKU, 0) + ISNULL(TAX_GAKU, 0)) AS PAY_GAKU FROM T_JISHA_PAY WHERE SOKIN_END_FLG = 9 AND DFG = " & 0 & " GROUP BY SURPLUS_ID) e ON a.SURPLUS_ID = e.SURPLUS_ID ")
            strSQL.Append("LEFT JOIN (SELECT SURPLUS_ID, SUM(ISNULL(PAY_GAKU, 0) + ISNULL(TAX_GAKU, 0)) AS PAY_GAKU FROM T_JISHA_PAY WHERE SOKIN_END_FLG <> 9 AND DFG = " & 0 & " GROUP BY SURPLUS_ID) f ON a.SURPLUS_ID = f.SURPLUS_ID ")
            ' Unless chkTaisho is checked, records whose balance is 0 or less are hidden. WHERE 0
            ' = 0 gives the AND filters below a clause to attach to in either case.
            If Not chkTaisho.Checked Then
                strSQL.Append("WHERE ISNULL(SURPLUS_GAKU, 0) - ISNULL(NYUKIN_GAKU, 0) - ISNULL(c.HENKIN_GAKU, 0) - ISNULL(e.PAY_GAKU, 0) - ISNULL(d.HENKIN_GAKU, 0) - ISNULL(f.PAY_GAKU, 0) > 0 ")
            Else
                strSQL.Append("WHERE 0 = 0 ")
            End If

            '契約者ID
            If Not String.IsNullOrWhiteSpace(txtKYS_ID_FROM.Text) Then
                strSQL.Append("AND a.SURPLUS_TARGET_ID >= @SURPLUS_TARGET_ID_FROM ")
            End If
            If Not String.IsNullOrWhiteSpace(txtKYS_ID_TO.Text) Then
                strSQL.Append("AND a.SURPLUS_TARGET_ID <= @SURPLUS_TARGET_ID_TO ")
            End If

            '預り日
            If Not String.IsNullOrWhiteSpace(txtSURPLUS_DATE_FROM.Text) Then
                ' The date is compared as text in zero-padded yyyy/MM/dd form; this orders
                ' correctly only when the box text uses the same form, for example "2023/01/05"
                ' rather than "2023/1/5".
                strSQL.Append("AND FORMAT(a.SURPLUS_DATE, 'yyyy/MM/dd') >= @SURPLUS_DATE_FROM ")
            End If
            If Not String.IsNullOrWhiteSpace(txtSURPLUS_DATE_TO.Text) Then
                strSQL.Append("AND FORMAT(a.SURPLUS_DATE, 'yyyy/MM/dd') <= @SURPLUS_DATE_TO ")
            End If

            ' UNION ALL requires both halves to have the same column count and compatible types;
            ' the second half fills detail-only columns with NULL and supplies the hidden *1 key
            ' columns.
            strSQL.Append("UNION ALL ")

            ' Second half: one KBN=1 subtotal row per customer, named '合計'. The CellPainting
            ' handler recognises these rows by that text.
            strSQL.Append("SELECT 1 AS KBN, SURPLUS_TARGET_ID, '合計' AS SURPLUS_MEI, NULL AS SURPLUS_DATE, NULL AS SURPLUS_GAKU, NULL AS NYUKIN_GAKU, NULL AS HENKIN_GAKU_SUMI, ")
            strSQL.Append(" NULL AS PAY_GAKU_SUMI, NULL AS HENKIN_GAKU_YOTEI, NULL AS PAY_GAKU_YOTEI, SURPLUS_ZANDAKA, MISHU_GAKU, NULL AS BIKO, SURPLUS_TARGET_ID AS SURPLUS_DATE1, 0 AS SURPLUS_GAKU1 ")
            strSQL.Append("FROM (")
            ' The subtotal sums the same per-record balance expression over the same joins and
            ' filters as the first half, so it equals the total of that customer's visible detail
            ' rows.
            strSQL.Append("  SELECT a.SURPLUS_TARGET_ID, SUM(ISNULL(SURPLUS_GAKU, 0) - ISNULL(NYUKIN_GAKU, 0) - ISNULL(c.HENKIN_GAKU, 0) - ISNULL(e.PAY_GAKU, 0) - ISNULL(d.HENKIN_GAKU, 0) - ISNULL(f.PAY_GAKU, 0)) AS SURPLUS_ZANDAKA ")
            strSQL.Append("  FROM T_SURPLUS a ")
            strSQL.Append("  LEFT JOIN (SELECT SURPLUS_ID, SUM(ISNULL(NYUKIN_GAKU, 0)) AS NYUKIN_GAKU FROM T_NYUKINM GROUP BY SURPLUS_ID) b ON a.SURPLUS_ID = b.SURPLUS_ID ")
            strSQL.Append("  LEFT JOIN (SELECT SURPLUS_ID, SUM(ISNULL(REPAY_GAKU, 0) + ISNULL(TAX_GAKU, 0)) AS HENKIN_GAKU FROM T_REPAY WHERE SOKIN_END_FLG = 9 AND DFG = " & 0 & " GROUP BY SURPLUS_ID) c ON a.SURPLUS_ID = c.SURPLUS_ID ")
            strSQL.Append("  LEFT JOIN (SELECT SURPLUS_ID, SUM(ISNULL(REPAY_GAKU, 0) + ISNULL(TAX_GAKU, 0)) AS HENKIN_GAKU FROM T_REPAY WHERE SOKIN_END_FLG <> 9 AND DFG = " & 0 & " GROUP BY SURPLUS_ID) d ON a.SURPLUS_ID = d.SURPLUS_ID ")
            strSQL.Append("  LEFT JOIN (SELECT SURPLUS_ID, SUM(ISNULL(PAY_GAKU, 0) + ISNULL(TAX_GAKU, 0)) AS PAY_GAKU FROM T_JISHA_PAY WHERE SOKIN_END_FLG = 9 AND DFG = " & 0 & " GROUP BY SURPLUS_ID) e ON a.SURPLUS_ID = e.SURPLUS_ID ")
            strSQL.Append("  LEFT JOIN (SELECT SURPLUS_ID, SUM(ISNULL(PAY_GAKU, 0) + ISNULL(TAX_GAKU, 0)) AS PAY_GAKU FROM T_JISHA_PAY WHERE SOKIN_END_FLG <> 9 AND DFG = " & 0 & " GROUP BY SURPLUS_ID) f ON a.SURPLUS_ID = f.SURPLUS_ID ")
            If Not chkTaisho.Checked Then
                strSQL.Append("  WHERE ISNULL(SURPLUS_GAKU, 0) - ISNULL(NYUKIN_GAKU, 0) - ISNULL(c.HENKIN_GAKU, 0) - ISNULL(e.PAY_GAKU, 0) - ISNULL(d.HENKIN_GAKU, 0) - ISNULL(f.PAY_GAKU, 0) > 0 ")
            Else
                strSQL.Append("WHERE 0 = 0 ")
            End If

            '契約者ID
            If Not String.IsNullOrWhiteSpace(txtKYS_ID_FROM.Text) Then
                strSQL.Append("    AND a.SURPLUS_TARGET_ID >= @SURPLUS_TARGET_ID_FROM ")
            End If
            If Not String.IsNullOrWhiteSpace(txtKYS_ID_TO.Text) Then
                strSQL.Append("  AND a.SURPLUS_TARGET_ID <= @SURPLUS_TARGET_ID_TO ")
            End If

            '預り日
            If Not String.IsNullOrWhiteSpace(txtSURPLUS_DATE_FROM.Text) Then
                strSQL.Append("  AND FORMAT(a.SURPLUS_DATE, 'yyyy/MM/dd') >= @SURPLUS_DATE_FROM ")
            End If
            If Not String.IsNullOrWhiteSpace(txtSURPLUS_DATE_TO.Text) Then
                strSQL.Append("    AND FORMAT(a.SURPLUS_DATE, 'yyyy/MM/dd') <= @SURPLUS_DATE_TO ")
            End If
            strSQL.Append("  GROUP BY a.SURPLUS_TARGET_ID ")

            strSQL.Append(") aa ")

            ' 請求(累計)
            strSQL.Append("LEFT JOIN (")
            ' Past-due receivable per customer: billed minus received for bills dated before
            ' today, kept only when positive. Through the LEFT JOIN, a customer with nothing
            ' outstanding gets NULL MISHU_GAKU, and detail rows always carry NULL.
            strSQL.Append("  SELECT KYS_ID, SUM(SEIKYU_GAKU_TOTAL) AS SEIKYU_TOTAL, SUM(NYUKIN_GAKU_TOTAL) AS NYUKIN_TOTAL, SUM(SEIKYU_GAKU_TOTAL) - SUM(NYUKIN_GAKU_TOTAL) AS MISHU_GAKU ")
            strSQL.Append("  FROM T_SEIKYU a ")
            strSQL.Append("  INNER JOIN T_KEIYAKU b ON a.KEIYAKU_ID = b.KEIYAKU_ID AND a.KY_SEQ = b.KY_SEQ ")
            strSQL.Append("  WHERE FORMAT(SEIKYU_DATE, 'yyyy/MM/dd') < FORMAT(GETDATE(), 'yyyy/MM/dd') ")
            strSQL.Append("  GROUP BY KYS_ID ")
            strSQL.Append("  HAVING SUM(SEIKYU_GAKU_TOTAL) - SUM(NYUKIN_GAKU_TOTAL) > 0 ")
            strSQL.Append(") bb ON aa.SURPLUS_TARGET_ID = bb.KYS_ID ")

            ' Sorting by customer, then KBN, then date puts each customer's records in date order,
            ' followed by that customer's subtotal row.
            strSQL.Append("ORDER BY SURPLUS_TARGET_ID, KBN, SURPLUS_DATE ")


            '契約者ID
            If Not String.IsNullOrWhiteSpace(txtKYS_ID_FROM.Text) Then
                ' Each parameter is added under the same blank-check that appended its
                ' placeholder, so the SQL and dtParam stay in step; IDs are sent as Int and dates
                ' as VarChar text.
                AddParamDataTable(dtParam, "@SURPLUS_TARGET_ID_FROM", SqlDbType.Int, txtKYS_ID_FROM.Text)
            End If
            If Not String.IsNullOrWhiteSpace(txtKYS_ID_TO.Text) Then
                AddParamDataTable(dtParam, "@SURPLUS_TARGET_ID_TO", SqlDbType.Int, txtKYS_ID_TO.Text)
            End If

            '預り日
            If Not String.IsNullOrWhiteSpace(txtSURPLUS_DATE_FROM.Text) Then
                AddParamDataTable(dtParam, "@SURPLUS_DATE_FROM", SqlDbType.VarChar, txtSURPLUS_DATE_FROM.Text)
            End If
            If Not String.IsNullOrWhiteSpace(txtSURPLUS_DATE_TO.Text) Then
                AddParamDataTable(dtParam, "@SURPLUS_DATE_TO", SqlDbType.VarChar, txtSURPLUS_DATE_TO.Text)
            End If

            '検索SQL実行
            Cursor.Current = Cursors.WaitCursor


            '検索結果取得
            Dim strCmdText As String

            Dim dt As DataTable
            ' With no filter entered, the parameterless GetDataTable overload is used and the raw
            ' SQL is logged; otherwise the logged text is mdlCommandTextWithParameters.
            If dtParam.Rows.Count = 0 Then
                dt = GetDataTable(strSQL.ToString)
                strCmdText = strSQL.ToString
            Else
                dt = GetDataTable(strSQL.ToString, dtParam)
                strCmdText = mdlCommandTextWithParameters
            End If

            log.Info(strCmdText)

            ' The row count includes subtotal rows, so a single record for one customer returns 2
            ' rows.
            If dt.Rows.Count > 0 Then

                '一覧にデータをセットする

                '検索結果を表示する
                Me.dgvSurplusList.DataSource = dt

                btnCsv.Enabled = True
                btnDetail.Enabled = True
                dgvSurplusList.Enabled = True
            Else
                '操作ログ出力
                If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "表示するデータがありません。")) Then

                    Exit Sub
                End If

                ClearDataGridList(dgvSurplusList.DataSource)
                cmnMsg.DispMsg("I0001", _strDefaultFormText, "", "", "", "", "")

                btnDetail.Enabled = False
                btnCsv.Enabled = False
                dgvSurplusList.Enabled = False

                Exit Sub
            End If

            'フォーカス設定
            Dim idx = Integer.Parse(arrRow(0))
            If Not idx.Equals(-1) Then

                ' idx is reused as the last row index to bound the loop.
                idx = dgvSurplusList.Rows.Count - 1
                For i As Integer = 0 To idx

                    ' The row must match the customer, the date key and the amount key. The hidden
                    ' *1 columns stand in for the NULL date and amount on subtotal rows.
                    If arrRow(0) = dgvSurplusList.Rows(i).Cells.Item("colSURPLUS_TARGET_ID").Value AndAlso
                       arrRow(1) = CStr(IIf(IsDBNull(dgvSurplusList.Rows(i).Cells.Item("colSURPLUS_DATE").Value), dgvSurplusList.Rows(i).Cells.Item("colSURPLUS_DATE1").Value, dgvSurplusList.Rows(i).Cells.Item("colSURPLUS_DATE").Value)) AndAlso
                       arrRow(2) = IIf(IsDBNull(dgvSurplusList.Rows(i).Cells.Item("colSURPLUS_GAKU").Value), dgvSurplusList.Rows(i).Cells.Item("colSURPLUS_GAKU1").Value, dgvSurplusList.Rows(i).Cells.Item("colSURPLUS_GAKU").Value) Then
                        ' Keeps the current column and moves to row i, so the selection lands on
                        ' the remembered row; if no row matches, the grid's default current cell
                        ' is left unchanged.
                        dgvSurplusList.CurrentCell = dgvSurplusList(dgvSurplusList.CurrentCell.ColumnIndex, i)
                        Exit For
                    End If
                Next
            Else
                ' With nothing remembered, no row starts out highlighted.
                dgvSurplusList.ClearSelection()
            End If

            ' strCmdText is reused for the result log entry, for example 12 rows gives "12件取得".
            strCmdText = dt.Rows.Count.ToString & "件取得"

            '操作ログ出力
            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, strCmdText)) Then

                Exit Sub
            End If

            Cursor.Current = Cursors.Default

        Catch ex As Exception

            ' Any exception during the search shows E0028, logs only the exception message, and
            ' restores the cursor; the grid keeps its previous contents.
            cmnMsg.DispMsg("E0028", _strDefaultFormText, "過剰金情報の取得", "", "", "", "")

            log.Error(ex.Message)

            Cursor.Current = Cursors.Default

        End Try

    End Sub

    ''' <summary>検索実行が可能か判定</summary>
    Private Function ChkSerchExec()

        Dim cmn As New CommonControl
        Dim cmnMsg As New CommonMsg

        ' Each range is only compared when both ends are filled; a single bound is always
        ' accepted.
        If Not String.IsNullOrWhiteSpace(txtKYS_ID_FROM.Text) And Not String.IsNullOrWhiteSpace(txtKYS_ID_TO.Text) Then
            ' IDs are compared as integers, so From 200 with To 100 shows E0101 for 契約者ID, puts
            ' focus in the To box and blocks the search.
            If Integer.Parse(txtKYS_ID_FROM.Text) > Integer.Parse(txtKYS_ID_TO.Text) Then
                'Fromのほうが大きい場合

                cmnMsg.DispMsg("E0101", _strDefaultFormText, "契約者ID", "", "", "", "")
                txtKYS_ID_TO.SelectAll()
                txtKYS_ID_TO.Focus()

                Return False
            End If
        End If

        If Not String.IsNullOrWhiteSpace(txtSURPLUS_DATE_FROM.Text) And Not String.IsNullOrWhiteSpace(txtSURPLUS_DATE_TO.Text) Then
            ' Dates are compared through the control's Value formatted as zero-padded yyyy/MM/dd
            ' strings, which sort in date order.
            If Format(txtSURPLUS_DATE_FROM.Value, "yyyy/MM/dd") > Format(txtSURPLUS_DATE_TO.Value, "yyyy/MM/dd") Then
                'Fromのほうが大きい場合

                cmnMsg.DispMsg("E0101", _strDefaultFormText, "預り日", "", "", "", "")
                txtSURPLUS_DATE_TO.Focus()

                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>クリアボタンClick</summary>
    ''' <param name="sender">object</param>
    ''' <param name="e">EventArgs</param>
    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click

        '画面クリア
        ClearDisp()

        ' ClearDisp has already reset arrRow(0) to -1, so the next search will not try to reselect
        ' a row.
        ClearDataGridList(dgvSurplusList.DataSource)

        btnDetail.Enabled = False
        btnCsv.Enabled = False
        dgvSurplusList.Enabled = False

    End Sub

    ''' <summary>CSVボタンClick</summary>
    ''' <param name="sender">object</param>
    ''' <param name="e">EventArgs</param>
    Private Sub BtnCsv_Click(sender As Object, e As EventArgs) Handles btnCsv.Click

        Dim ct As New Common()

        'フォームタイトル
        ct.OutPutCsv(dgvSurplusList, _strDefaultFormText, True, 1)

        Exit Sub

    End Sub

    ''' <summary>終了ボタンClick</summary>
    ''' <param name="sender">object</param>
    ''' <param name="e">EventArgs</param>
    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click

        Me.Close()

    End Sub

    ''' <summary>フォーム終了</summary>
    ''' <param name="sender">object</param>
    ''' <param name="e">EventArgs</param>
    Private Sub Frm_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed

        Me.Close()

    End Sub

    ''' <summary>詳細ボタンClick</summary>
    ''' <param name="sender">object</param>
    ''' <param name="e">EventArgs</param>
    Private Sub btnDetail_Click(sender As Object, e As EventArgs) Handles btnDetail.Click

        Dim cmnMsg As New CommonMsg

        ' The detail form is only opened when exactly one row is selected; otherwise E0019 is
        ' shown.
        If dgvSurplusList.SelectedRows.Count <> 1 Then
            cmnMsg.DispMsg("E0019", _strDefaultFormText, "", "", "", "", "")

            Exit Sub
        End If

        ' The row's keys are saved before the detail form opens so that a later search can find
        ' the same row. A subtotal row has NULL date and amount, so its hidden *1 columns are used
        ' instead.
        arrRow(0) = dgvSurplusList.CurrentRow.Cells.Item("colSURPLUS_TARGET_ID").Value
        arrRow(1) = IIf(IsDBNull(dgvSurplusList.CurrentRow.Cells.Item("colSURPLUS_DATE").Value), dgvSurplusList.CurrentRow.Cells.Item("colSURPLUS_DATE1").Value, dgvSurplusList.CurrentRow.Cells.Item("colSURPLUS_DATE").Value)

        arrRow(2) = IIf(IsDBNull(dgvSurplusList.CurrentRow.Cells.Item("colSURPLUS_GAKU").Value), dgvSurplusList.CurrentRow.Cells.Item("colSURPLUS_GAKU1").Value, dgvSurplusList.CurrentRow.Cells.Item("colSURPLUS_GAKU").Value)

        '過剰金詳細オープン
        _frmKazyoDetail = New frmKazyoDetail(Me, dgvSurplusList.Rows(dgvSurplusList.CurrentRow.Index).Cells.Item("colSURPLUS_TARGET_ID").Value)

        _frmKazyoDetail.Owner = Me
        _frmKazyoDetail.Show()

        'データグリッドビューの1行目を選択する
        If _frmKazyoDetail.dgvDetail.Rows.Count > 0 Then
            ' Highlights the first detail row when the detail form has loaded any rows.
            _frmKazyoDetail.dgvDetail.Rows(0).Selected = True
        End If

        ' This form stays disabled while the detail form is open; something outside this class
        ' must enable it again.
        Me.Enabled = False

    End Sub

    ''' <summary>過剰金ダブルClick</summary>
    ''' <param name="sender">object</param>
    ''' <param name="e">EventArgs</param>
    Private Sub dgvSurplusList_DoubleClick(sender As Object, e As EventArgs) Handles dgvSurplusList.DoubleClick

        Dim cmnMsg As New CommonMsg

        ' Double-clicking repeats the btnDetail_Click steps exactly, so a change to either handler
        ' must be copied to the other.
        If dgvSurplusList.SelectedRows.Count <> 1 Then

            cmnMsg.DispMsg("E0019", _strDefaultFormText, "", "", "", "", "")

            Exit Sub
        End If

        arrRow(0) = dgvSurplusList.CurrentRow.Cells.Item("colSURPLUS_TARGET_ID").Value
        arrRow(1) = IIf(IsDBNull(dgvSurplusList.CurrentRow.Cells.Item("colSURPLUS_DATE").Value), dgvSurplusList.CurrentRow.Cells.Item("colSURPLUS_DATE1").Value, dgvSurplusList.CurrentRow.Cells.Item("colSURPLUS_DATE").Value)

        arrRow(2) = IIf(IsDBNull(dgvSurplusList.CurrentRow.Cells.Item("colSURPLUS_GAKU").Value), dgvSurplusList.CurrentRow.Cells.Item("colSURPLUS_GAKU1").Value, dgvSurplusList.CurrentRow.Cells.Item("colSURPLUS_GAKU").Value)

        '過剰金詳細オープン
        _frmKazyoDetail = New frmKazyoDetail(Me, dgvSurplusList.Rows(dgvSurplusList.CurrentRow.Index).Cells.Item("colSURPLUS_TARGET_ID").Value)
        _frmKazyoDetail.Owner = Me
        _frmKazyoDetail.Show()

        'データグリッドビューの1行目を選択する
        If _frmKazyoDetail.dgvDetail.Rows.Count > 0 Then
            _frmKazyoDetail.dgvDetail.Rows(0).Selected = True
        End If

        Me.Enabled = False

    End Sub

    ''' <summary>セル描画</summary>
    ''' <param name="sender">object</param>
    ''' <param name="e">DataGridViewCellPaintingEventArgs</param>
    Private Sub dgvSurplusList_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles dgvSurplusList.CellPainting
        ' Negative row indexes are header cells and are skipped.
        If Not e.RowIndex < 0 Then
            ' Only subtotal rows carry '合計' in the name column, so every cell of those rows is
            ' tinted.
            If dgvSurplusList.Rows(e.RowIndex).Cells("colSURPLUS_MEI").Value = "合計" Then
                'セルを取得する
                Dim cell As DataGridViewCell = dgvSurplusList(e.ColumnIndex, e.RowIndex)
                cell.Style.BackColor = Color.Aquamarine

                ' Column 8 is chosen by position, so reordering the grid's columns changes which
                ' cell becomes read-only on subtotal rows.
                If e.ColumnIndex = 8 Then
                    cell.ReadOnly = True
                End If
            End If
        End If
    End Sub


End Class
