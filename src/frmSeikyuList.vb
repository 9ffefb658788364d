' A Windows Forms screen that searches billing detail rows together with matching own-company
' payment rows, shows them in one grid and can export the grid to CSV. Load wires keyboard
' handlers, writes an operation log entry and clears the screen. The search button validates the
' date ranges, builds a two-part UNION query whose optional filters and parameters follow the same
' filled-in text boxes, and then enables or disables the grid and CSV button depending on the
' result. The client-code box can be filled by typing, which is checked on Validating, or by
' opening the client list form while this form is disabled. CellClick remembers two cell values of
' the current row so that Sorted can put the current cell back on that row.
Imports System.ComponentModel
Imports System.Text
Imports log4net
Imports REMS.CommonMdl
Imports REMS.CommonStruct
Imports System.Reflection
Imports System.Data.SqlClient

Public Class frmSeikyuList
    ''' <summary>
    ''' Set once in the constructor; only mode 0 changes the caption.
    ''' </summary>
    Private ReadOnly intMode As Integer
    ''' <summary>
    ''' Name passed to CreateCustomLog before each logged operation.
    ''' </summary>
    Private ReadOnly _log4netLogName As String = "請求一覧"
    ''' <summary>
    ''' Caption captured after any mode rename; it is used as the screen name in operation logs, in
    ''' message arguments and as the CSV title.
    ''' </summary>
    Private _strDefaultFormText As String
    Private _frm As Form
    ''' <summary>
    ''' When True, the client button skips opening the picker but still disables this form.
    ''' </summary>
    Private _ShowSeikyusakiKensaku As Boolean = False
    Public Property sKYSMst As KYSMst = Nothing
    ''' <summary>
    ''' Value of cell 11 of the last clicked row; Sorted looks for it again.
    ''' </summary>
    Private intRow As Integer
    ''' <summary>
    ''' Value of cell 13 of the last clicked row; together with intRow it picks out one row after a
    ''' sort.
    ''' </summary>
    Private intSeq As Integer
    ''' <summary>
    ''' The mode is stored before InitializeComponent, and the caption is saved only after the mode
    ''' may have replaced it.
    ''' </summary>
    Public Sub New(frmOya As Form, ByVal mode As Integer)
        ' この呼び出しはデザイナーで必要です。
        intMode = mode
        InitializeComponent()
        '親フォーム
        _frm = frmOya
        'モードによってフォーム名称を書き換える
        If intMode.CompareTo(0) = 0 Then
            ' Any other mode keeps the caption set in the designer.
            Text = "請求一覧"
        End If
        'フォームデフォルトのテキストを保存
        _strDefaultFormText = Text

    End Sub

    Public Property ShowSeikyusakiKensaku As Boolean
        Get
            Return _ShowSeikyusakiKensaku
        End Get
        Set
            _ShowSeikyusakiKensaku = Value
        End Set
    End Property

    '自フォームのインスタンスを作成 
    Public Shared Property FormInstance As frmSeikyuList

    Private Sub FrmSeikyuList_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        '閉じる
        Close()
    End Sub

    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        '閉じる
        Close()
    End Sub

    ''' <summary>
    ''' Turns Enter into Tab (Shift+Enter into Shift+Tab) for every control except grids, whose
    ''' ToString contains "DataGridView" or whose text contains "dgv", so the grid keeps its own
    ''' Enter behaviour.
    ''' </summary>
    Private Sub FrmSeikyuList_KeyDown(sender As Object, e As KeyEventArgs)
        Dim ctl As Control = Me.ActiveControl
        Dim ctrlFullName As String = ""

        If ctl IsNot Nothing Then
            ctrlFullName = ctl.ToString()
        End If
        If Not (ctrlFullName.Contains("DataGridView") Or ctrlFullName.Contains("dgv")) Then
            If e.KeyCode = Keys.Enter Then
                Call ProcessTabKey(Not e.Shift)
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The KeyDown handler is attached here rather than with Handles, and KeyPreview must be True
    ''' first so the form sees keys before the focused control.
    ''' </summary>
    Private Sub FrmSeikyuList_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'Form左上に表示
        Top = 1
        Left = 1
        '全てのフォームでキープレビューをTrueにする
        KeyPreview = True
        AddHandler KeyDown, AddressOf FrmSeikyuList_KeyDown

        'テキストボックスの処理
        For Each ctrl As Control In Controls
            ' Only controls placed directly on the form are visited; text boxes inside containers
            ' get no KeyPress filter here.
            If TypeOf ctrl Is TextBox Then
                '半角英数区分の場合、IME無効
                If DirectCast(ctrl, TextBox).ImeMode = ImeMode.Disable Then
                    ' A box with IME disabled is treated as numeric-only input.
                    AddHandler DirectCast(ctrl, TextBox).KeyPress, AddressOf NumericText_KeyPress
                Else
                    AddHandler DirectCast(ctrl, TextBox).KeyPress, AddressOf TextBox_KeyPress
                End If
            End If
        Next

        '操作ログ記録開始
        CreateCustomLog(_log4netLogName)
        '画面の初期化
        If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "処理開始")) Then
            ' If the operation log cannot be written, loading stops before the screen and grid are
            ' cleared.
            Exit Sub
        End If

        '画面初期化
        ClearDisp()
        '一覧クリア
        With dgvSeikyuList
            CommonMdl.ClearDataGridList(.DataSource)
        End With

        btnCsv.Enabled = False
        dgvSeikyuList.Enabled = False

    End Sub

    ''' <summary>
    ''' Runs validation, builds the SQL and parameter table from the same filled-in boxes, runs the
    ''' query, logs the executed SQL, then fills the grid or reports that nothing was found.
    ''' </summary>
    Private Sub BtnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        '変数定義
        Dim log4net As ILog = LogManager.GetLogger(MethodInfo.GetCurrentMethod().Name)   'ログ出力として使用
        Dim cMsg As New CommonMsg           'メッセージクラス    
        Dim oSQL As New StringBuilder
        Dim oParamDT As DataTable
        Dim oDT As DataTable
        Dim execSQL As String

        '操作ログ記録開始
        CreateCustomLog(_log4netLogName)
        If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "検索処理開始")) Then
            Exit Sub
        End If

        Try
            '検索条件チェック
            If Not ChkSerchExec() Then Exit Sub

            oParamDT = CreateParamDataTable()
            ' First half: billing header and detail rows, marked KBN 1.
            oSQL.Append("SELECT ")
            oSQL.Append("  1  AS KBN, ")
            oSQL.Append("  TSM.SEIKYUSAKI_ID  AS SEIKYUSAKI_ID, ")
            oSQL.Append("  MK.KYS_MEI         AS KYS_MEI, ")
            oSQL.Append("  FORMAT(TS.SEIKYU_MONTH, 'yyyy/MM') AS SEIKYU_MONTH, ")
            oSQL.Append("  FORMAT(TS.SEIKYU_DATE, 'yyyy/MM/dd') AS SEIKYU_DATE, ")
            oSQL.Append("  MN.NYUKIN_ITEM_MEI AS NYUKIN_ITEM, ")
            oSQL.Append("  TSM.SEIKYU_GAKU    AS SEIKYU_GAKU, ")
            oSQL.Append("  TSM.TAX_GAKU       AS TAX_GAKU, ")
            oSQL.Append("  TSM.TAX_KBN        AS TAX_KBN, ")
            oSQL.Append("  K16.KBN_MEI        AS SEIKYUSHO_HAKKO_FLG, ")
            oSQL.Append("  K21.KBN_MEI        AS NYUKIN_FLG, ")
            oSQL.Append("  K35.KBN_MEI        As NYUKIN_KBN, ")
            oSQL.Append("  TS.SEIKYU_ID       AS SEIKYU_ID, ")
            oSQL.Append("  TSM.SEQ_NO         AS SEQ_NO ")
            oSQL.Append("FROM ")
            oSQL.Append("  T_SEIKYU TS ")
            oSQL.Append("  INNER JOIN T_SEIKYUM TSM ON TS.SEIKYU_ID=TSM.SEIKYU_ID ")
            oSQL.Append("  INNER JOIN M_KYS MK ON TSM.SEIKYUSAKI_ID=MK.KYS_ID ")
            oSQL.Append("  INNER JOIN M_NYUKIN_ITEM MN ON TSM.NYUKIN_ITEM = MN.NYUKIN_ITEM ")
            ' Code names come from M_KBN by kind; the inner joins drop rows whose issue or payment
            ' flag has no matching code, while the left join on kind 35 keeps rows without one.
            oSQL.Append("  INNER JOIN (SELECT KBN_CD, KBN_MEI FROM M_KBN WHERE KBN_KIND = 16) K16 ON TS.SEIKYUSHO_HAKKO_FLG = K16.KBN_CD ")
            oSQL.Append("  INNER JOIN (SELECT KBN_CD, KBN_MEI FROM M_KBN WHERE KBN_KIND = 21) K21 ON TS.NYUKIN_FLG = K21.KBN_CD ")
            oSQL.Append("  LEFT JOIN (SELECT KBN_CD, KBN_MEI FROM M_KBN WHERE KBN_KIND = 35) K35 ON TSM.NYUKIN_KBN = K35.KBN_CD ")
            oSQL.Append("WHERE ")
            ' Deleted-flag filter is applied to both header and detail.
            oSQL.Append("   TS.DFG = " & CStr(0))
            oSQL.Append("   AND TSM.DFG = " & CStr(0))
            If Not String.IsNullOrWhiteSpace(txtSeikyutsuki_From.Text) Then
                ' Months are compared as fixed-width 'yyyy/MM' strings, so text order matches
                ' month order (month 9 is written "09" and sorts before "10").
                oSQL.Append(" AND FORMAT(TS.SEIKYU_MONTH, 'yyyy/MM') >= @KENSAKUTSUKI_FROM ")
            End If
            If Not String.IsNullOrWhiteSpace(txtSeikyutsuki_To.Text) Then
                oSQL.Append(" AND FORMAT(TS.SEIKYU_MONTH, 'yyyy/MM') <= @KENSAKUTSUKI_TO ")
            End If
            If Not String.IsNullOrWhiteSpace(txtSeikyuhi_From.Text) Then
                oSQL.Append(" AND TS.SEIKYU_DATE >= @KENSAKUBI_FROM ")
            End If
            If Not String.IsNullOrWhiteSpace(txtSeikyuhi_To.Text) Then
                oSQL.Append(" AND TS.SEIKYU_DATE <= @KENSAKUBI_TO ")
            End If
            If Not String.IsNullOrWhiteSpace(txtSeikyusaki.Text) Then
                oSQL.Append(" AND TSM.SEIKYUSAKI_ID = @SEIKYUSAKI_ID ")
            End If
            ' UNION, not UNION ALL, so identical rows across the combined result appear once.
            oSQL.Append(" UNION ")
            oSQL.Append("SELECT ")
            ' Second half: payment rows with PAY_KBN 100, marked KBN 2 and shaped to the same
            ' columns.
            oSQL.Append("  2  AS KBN, ")
            oSQL.Append("  TJ.PAYEE_ID             AS SEIKYUSAKI_ID, ")
            oSQL.Append("  MK.KYS_MEI              AS KYS_MEI, ")
            oSQL.Append("  FORMAT(TJ.PAY_MONTH, 'yyyy/MM')         AS SEIKYU_MONTH, ")
            oSQL.Append("  FORMAT(TJ.PAY_YOTEI_DATE, 'yyyy/MM/dd') AS SEIKYU_DATE, ")
            oSQL.Append("  MN.NYUKIN_ITEM_MEI  AS NYUKIN_ITEM, ")
            ' Amounts are negated so payments show as minus figures; a PAY_GAKU of 5000 appears as
            ' -5000, and a NULL tax becomes 0 before negation.
            oSQL.Append("  - TJ.PAY_GAKU           AS SEIKYU_GAKU, ")
            oSQL.Append("  - ISNULL(TJ.TAX_GAKU,0) AS TAX_GAKU, ")
            oSQL.Append("  TJ.TAX_KBN              AS TAX_KBN, ")
            ' Payments have no issue, payment or payment-type codes, so these columns are NULL and
            ' SEQ_NO is 0.
            oSQL.Append("  NULL                    AS SEIKYUSHO_HAKKO_FLG, ")
            oSQL.Append("  NULL                    AS NYUKIN_FLG, ")
            oSQL.Append("  NULL                    AS NYUKIN_KBN, ")
            oSQL.Append("  TJ.PAY_ID               AS SEIKYU_ID, ")
            oSQL.Append("  0                       AS SEQ_NO ")
            oSQL.Append("FROM ")
            oSQL.Append("  T_JISHA_PAY TJ ")
            oSQL.Append("  INNER JOIN M_KYS MK ON TJ.PAYEE_ID = MK.KYS_ID ")
            oSQL.Append("  INNER JOIN M_NYUKIN_ITEM MN ON TJ.PAY_ITEM = MN.NYUKIN_ITEM ")
            oSQL.Append("WHERE ")
            oSQL.Append("   TJ.DFG = " & CStr(0))
            oSQL.Append("   AND TJ.PAY_KBN = 100 ")
            If Not String.IsNullOrWhiteSpace(txtSeikyutsuki_From.Text) Then
                oSQL.Append(" AND FORMAT(TJ.PAY_MONTH, 'yyyy/MM') >= @KENSAKUTSUKI_FROM ")
            End If
            If Not String.IsNullOrWhiteSpace(txtSeikyutsuki_To.Text) Then
                oSQL.Append(" AND FORMAT(TJ.PAY_MONTH, 'yyyy/MM') <= @KENSAKUTSUKI_TO ")
            End If
            If Not String.IsNullOrWhiteSpace(txtSeikyuhi_From.Text) Then
                oSQL.Append(" AND TJ.PAY_YOTEI_DATE >= @KENSAKUBI_FROM ")
            End If
            If Not String.IsNullOrWhiteSpace(txtSeikyuhi_To.Text) Then
                oSQL.Append(" AND TJ.PAY_YOTEI_DATE <= @KENSAKUBI_TO ")
            End If
            If Not String.IsNullOrWhiteSpace(txtSeikyusaki.Text) Then
                oSQL.Append(" AND TJ.PAYEE_ID = @SEIKYUSAKI_ID")
            End If
            ' The ORDER BY sorts the whole union; KBN places billing rows before payment rows for
            ' the same client, month and date.
            oSQL.Append(" ORDER BY SEIKYUSAKI_ID, SEIKYU_MONTH, SEIKYU_DATE, KBN, SEIKYU_ID, SEQ_NO")

            ' Each parameter is added under exactly the same condition as its placeholder above,
            ' so every placeholder has a value; the two sets of checks must be changed together.
            If Not String.IsNullOrWhiteSpace(txtSeikyutsuki_From.Text) Then
                AddParamDataTable(oParamDT, "@KENSAKUTSUKI_FROM", SqlDbType.VarChar, Format(txtSeikyutsuki_From.Value, "yyyy/MM"))
            End If
            If Not String.IsNullOrWhiteSpace(txtSeikyutsuki_To.Text) Then
                AddParamDataTable(oParamDT, "@KENSAKUTSUKI_TO", SqlDbType.VarChar, Format(txtSeikyutsuki_To.Value, "yyyy/MM"))
            End If
            If Not String.IsNullOrWhiteSpace(txtSeikyuhi_From.Text) Then
                AddParamDataTable(oParamDT, "@KENSAKUBI_FROM", SqlDbType.DateTime, Format(txtSeikyuhi_From.Value, "yyyy/MM/dd"))
            End If
            If Not String.IsNullOrWhiteSpace(txtSeikyuhi_To.Text) Then
                AddParamDataTable(oParamDT, "@KENSAKUBI_TO", SqlDbType.DateTime, Format(txtSeikyuhi_To.Value, "yyyy/MM/dd"))
            End If
            If Not String.IsNullOrWhiteSpace(txtSeikyusaki.Text) Then
                AddParamDataTable(oParamDT, "@SEIKYUSAKI_ID", SqlDbType.Int, txtSeikyusaki.Text)
            End If

            Cursor.Current = Cursors.WaitCursor

            ' With no filters the query runs without parameters; otherwise the logged text is
            ' taken from mdlCommandTextWithParameters rather than the raw SQL.
            If oParamDT.Rows.Count = 0 Then
                oDT = GetDataTable(oSQL.ToString)
                execSQL = oSQL.ToString
            Else
                oDT = GetDataTable(oSQL.ToString, oParamDT)
                execSQL = mdlCommandTextWithParameters
            End If

            log4net.Info(execSQL)

            ' Binding the table directly means the grid shows the query columns as returned.
            If oDT.Rows.Count > 0 Then
                dgvSeikyuList.DataSource = oDT
            Else
                '操作ログを記録
                If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "表示するデータがありません。")) Then
                    Exit Sub
                End If

                With dgvSeikyuList
                    CommonMdl.ClearDataGridList(.DataSource)
                End With
                cMsg.DispMsg("I0001", "", "", "", "", "", "")

                btnCsv.Enabled = False
                dgvSeikyuList.Enabled = False
                Exit Sub
            End If

            ' Clears the initial selection so no row appears chosen right after a search.
            dgvSeikyuList.ClearSelection()
            btnCsv.Enabled = True
            dgvSeikyuList.Enabled = True

            '操作ログを記録
            execSQL = CStr(oDT.Rows.Count) & "件取得"
            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, execSQL)) Then
                Exit Sub
            End If

            Cursor.Current = Cursors.Default

        Catch ex As Exception
            cMsg.DispMsg("E0028", "", "請求情報の取得", "", "", "", "")
            log4net.Error(ex.Message)
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Exports the grid contents under the form caption.
    ''' </summary>
    Private Sub btnCsv_Click(sender As Object, e As EventArgs) Handles btnCsv.Click
        Dim cmd As New Common
        cmd.OutPutCsv(dgvSeikyuList, _strDefaultFormText, True, 0)

    End Sub

    Private Sub BtnSeikyusaki_Click(sender As Object, e As EventArgs) Handles btnSeikyusaki.Click
        If ShowSeikyusakiKensaku = False Then

            ' The picker is owned by this form; the form itself is disabled either way.
            Dim frmKYSList As New frmKYSList(Me, 0, -1, -1, False) With {.Owner = Me}
            frmKYSList.Show()
            frmKYSList.Activate()

        End If
        Enabled = False
    End Sub

    ''' <summary>
    ''' KYSMst is late-bound, so KYSID and KYSMei are resolved at run time and an object without
    ''' them throws.
    ''' </summary>
    Public Sub txtSeikyusaki_Edit(ByVal KYSMst As Object)

        txtSeikyusaki.Text = KYSMst.KYSID
        lblSeikyusaki.Text = KYSMst.KYSMei

    End Sub

    ''' <summary>
    ''' An empty box passes and clears the name label; otherwise the text must parse as an integer
    ''' and map to a client name, or E0100 is shown and focus is kept with the text selected. For
    ''' example, "abc" fails TryParse, strMei stays empty and the error path runs.
    ''' </summary>
    Private Sub txtSeikyusaki_Validating(sender As Object, e As CancelEventArgs) Handles txtSeikyusaki.Validating
        Dim cControl As New CommonControl
        Dim cMsg As New CommonMsg
        Dim strMei As String = ""

        If Not String.IsNullOrWhiteSpace(txtSeikyusaki.Text) Then
            Dim intKYSID As Integer
            If Integer.TryParse(txtSeikyusaki.Text, intKYSID) Then strMei = cControl.GetKYSMei(intKYSID, 0)
            If String.IsNullOrWhiteSpace(strMei) Then
                cMsg.DispMsg("E0100", _strDefaultFormText, txtSeikyusaki.Text, "契約者マスタ", "", "", "")
                e.Cancel = True
                txtSeikyusaki.SelectAll()
            End If
        End If

        ' Set even on failure, which blanks the label.
        lblSeikyusaki.Text = strMei

    End Sub

    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim cmd As New Common
        cmd.TextBox_KeyPress(sender, e)
    End Sub

    Private Sub NumericText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSeikyusaki.KeyPress
        Dim cmd As New Common
        cmd.NumericText_KeyPress(sender, e)
    End Sub

    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click

        '画面初期化
        ClearDisp()
        '一覧クリア
        With dgvSeikyuList
            CommonMdl.ClearDataGridList(.DataSource)
        End With

        btnCsv.Enabled = False
        dgvSeikyuList.Enabled = False
    End Sub

    ''' <summary>
    ''' Returns True only when each fully filled range has From not later than To; both sides are
    ''' compared as formatted strings. On failure focus goes to the From box.
    ''' </summary>
    Private Function ChkSerchExec()
        Dim cControl As New CommonControl
        Dim cMsg As New CommonMsg

        If Not String.IsNullOrWhiteSpace(txtSeikyutsuki_From.Text) And Not String.IsNullOrWhiteSpace(txtSeikyutsuki_To.Text) Then
            If Format(txtSeikyutsuki_From.Value, "yyyy/MM") > Format(txtSeikyutsuki_To.Value, "yyyy/MM") Then
                cMsg.DispMsg("E0101", _strDefaultFormText, "検索月", "", "", "", "")
                txtSeikyutsuki_From.Focus()
                Return False
            End If
        End If

        If Not String.IsNullOrWhiteSpace(txtSeikyuhi_From.Text) And Not String.IsNullOrWhiteSpace(txtSeikyuhi_To.Text) Then
            If Format(txtSeikyuhi_From.Value, "yyyy/MM/dd") > Format(txtSeikyuhi_To.Value, "yyyy/MM/dd") Then
                cMsg.DispMsg("E0101", _strDefaultFormText, "検索日", "", "", "", "")
                txtSeikyuhi_From.Focus()
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Controls are matched by name fragment, and only those directly on the form: "txt" and "lbl"
    ''' lose their text, "cmb" is reset to the first item.
    ''' </summary>
    Private Sub ClearDisp()
        '全てのTextBox, Label, ComboBox, CheckBoxをクリア, 未選択にする
        Dim ctrl As Control

        For Each ctrl In Controls
            If ctrl.Name.Contains("txt") Then
                ctrl.Text = Nothing
            End If
            If ctrl.Name.Contains("cmb") Then
                CType(ctrl, ComboBox).SelectedIndex = 0
                ctrl.Controls.Clear()
            End If
            If ctrl.Name.Contains("lbl") Then
                ctrl.Text = Nothing
            End If
        Next

    End Sub


    ''' <summary>
    ''' Records cell 11 and cell 13 of the current row so the row can be found again after sorting.
    ''' </summary>
    Private Sub dgvSeikyuList_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSeikyuList.CellClick
        Dim dr As DataGridViewRow
        dr = CType(dgvSeikyuList.CurrentRow, DataGridViewRow)
        If Not dr Is Nothing Then
            intRow = CInt(CType(dr.Cells.Item(11).Value, Integer))
            intSeq = CInt(CType(dr.Cells.Item(13).Value, Integer))
        End If
    End Sub

    ''' <summary>
    ''' Finds the first row whose cell 11 equals intRow, then scans forward from it for a row that
    ''' also matches intSeq and moves the current cell there, keeping the current column. For
    ''' example, with intRow 7 and intSeq 2, if row 4 holds 7 with 1 and row 5 holds 7 with 2, row 5
    ''' becomes current.
    ''' </summary>
    Private Sub dgvSeikyuList_Sorted(sender As Object, e As EventArgs) Handles dgvSeikyuList.Sorted
        For i As Integer = 0 To dgvSeikyuList.Rows.Count - 1
            If intRow = dgvSeikyuList.Rows(i).Cells(11).Value Then
                For j As Integer = i To dgvSeikyuList.Rows.Count - 1
                    If intRow = dgvSeikyuList.Rows(j).Cells(11).Value AndAlso intSeq = dgvSeikyuList.Rows(j).Cells(13).Value Then
                        dgvSeikyuList.CurrentCell = dgvSeikyuList(dgvSeikyuList.CurrentCell.ColumnIndex, j)
                        Exit Sub
                    End If
                Next
                ' Only the rows from the first intRow match onward are searched; if none matches
                ' intSeq too, the current cell is left as it is.
                Exit For
            End If
        Next
    End Sub
End Class
