' Shows one target's surplus balances as a detail grid, a payment and refund schedule for the
' selected surplus row, and a dated history with a running balance, and it opens child entry forms
' for adding, updating or deleting those records. Load clears the controls, applies the operation
' permission, and fills the detail grid through setData and getDetail. Selecting a detail row
' fills the schedule grid, and switching to the history tab runs btnSearch_Click. Each child form
' is shown modeless while this form is disabled. When this form is disposed it re-enables the
' calling list form and makes it search again.
Imports System.Reflection
Imports System.Text
Imports log4net
Imports REMS.CommonMdl
Public Class frmKazyoDetail
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the same calling form as _frm, typed as the list form so that Disposed can call its
    ''' btnSearch_Click and reset its arrRow.
    ''' </summary>
    Private _frmKazyoList As frmKazyoList
    ''' <summary>
    ''' The latest surplus entry form opened by the add, update or delete button of the detail grid.
    ''' </summary>
    Private _frmKazyoEnt As frmKazyoEnt
    ''' <summary>
    ''' The latest refund entry form, opened from the refund button or from the schedule grid when
    ''' the selected row is a refund row.
    ''' </summary>
    Private _frmHenkinEnt As frmHenkinEnt
    ''' <summary>
    ''' The latest payment entry form, opened from the pay button or from the schedule grid when the
    ''' selected row is not a refund row.
    ''' </summary>
    Private _frmJishashiharaiEnt As frmJishashiharaiEnt
    ''' <summary>
    ''' Calling form as a plain Form, used only to re-enable it in the Disposed handler.
    ''' </summary>
    Private _frm As Form
    ''' <summary>
    ''' Form caption captured in the constructor, before anything else can change Me.Text; it is
    ''' used as the title of every message and operation log entry.
    ''' </summary>
    Private _strDefaultFormText As String
    Private _Key As String
    ''' <summary>
    ''' Log name passed to CreateCustomLog in Load, getDetail and btnSearch_Click.
    ''' </summary>
    Private ReadOnly _log4netLogName As String = "過剰金詳細画面"
    Private comMsg As New CommonMsg
    ''' <summary>
    ''' True while getDetail rebuilds the detail grid, so that dgvDetail_SelectionChanged ignores
    ''' the selection events raised by Rows.Clear, Rows.Add and ClearSelection during the reload.
    ''' </summary>
    Private blnSearch As Boolean = False

    ''' <summary>
    ''' 配列コントロールの情報を返す
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public arrRow(2) As String

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="frmOya">呼び出し元フォーム</param>
    ''' <param name="key">キー情報</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal frmOya As Form, ByVal key As Integer)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _frm = frmOya
        ' Assigning a Form to the list-form field means the caller has to actually be that list
        ' form; otherwise the conversion fails at run time.
        _frmKazyoList = frmOya
        ' デフォルト画面名
        _strDefaultFormText = Me.Text
        ' The Integer key is stored as its text form.
        _Key = key
    End Sub

    ''' <summary>
    ''' 画面ロード
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FrmKazyoDetail_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' KeyPreview lets the form see key presses before the focused control does;
        ' FrmKazyoDetail_KeyDown relies on this to turn Enter into focus movement.
        Me.KeyPreview = True
        AddHandler Me.KeyDown, AddressOf Me.FrmKazyoDetail_KeyDown

        ' Sets up logging under this screen's name before init and the first query write any log
        ' entries.
        CreateCustomLog(_log4netLogName)
        '初期処理
        init()
        ' The permission pass runs before setData. getDetail calls it again after it re-enables
        ' the buttons, so a user without the permission still ends up with the buttons disabled.
        SosaKengen()
        setData()
        ' The key is written after init and setData because init empties every control whose name
        ' contains "txt", which would otherwise erase it.
        Me.txtKYS_ID.Text = _Key
    End Sub

    ''' <summary>
    ''' Makes Enter act like Tab and Shift+Enter like Shift+Tab, using ProcessTabKey with the
    ''' direction reversed when Shift is held. A control's ToString includes its type name, so grids
    ''' are recognised and keep their own Enter handling. Controls whose text contains "dgv" are
    ''' also left alone.
    ''' </summary>
    Private Sub FrmKazyoDetail_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        Dim ctl As Control = Me.ActiveControl
        Dim NamespaceChk As String = ""

        If Not IsNothing(ctl) Then
            ' With no active control the string stays empty, so the grid check passes and Enter
            ' still moves focus.
            NamespaceChk = ctl.ToString()
        End If

        'DataGridViewコントロールチェック
        If Not NamespaceChk.Contains("DataGridView") And Not NamespaceChk.Contains("dgv") Then

            If e.KeyCode = Keys.Enter Then
                'エンターキー
                'Shiftキーを押している時は逆順
                Call Me.ProcessTabKey(Not e.Shift)
                ' Marking the key handled stops the focused control from also processing the Enter
                ' key.
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' 初期処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub init()
        ' GetAllControls returns the form's controls, nested ones included. The loop chooses by
        ' name: names containing "txt" are emptied, and names containing "dgv" have their bound
        ' DataTable emptied.
        Dim FormCommon As New Common
        For Each ctr As Control In FormCommon.GetAllControls(Me)
            'テキスト項目クリア
            If ctr.Name.Contains("txt") Then
                ctr.Text = Nothing
            ElseIf ctr.Name.Contains("dgv") Then
                ' Any control whose name contains "dgv" is treated as a DataGridView. Its current
                ' DataSource is emptied with ClearDataGridList and then assigned back to the grid.
                Dim dgv As DataGridView = ctr
                Dim dt As DataTable = dgv.DataSource
                ClearDataGridList(dt)
                dgv.DataSource = dt
            End If
        Next
    End Sub

    ''' <summary>
    ''' 操作権限設定処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SosaKengen()
        ' isSosakengen decides for the logged-in user and the "KAZYO_02" permission. When it
        ' returns False, every control whose name contains "btn" is disabled.
        Dim FormCommon As New Common
        If FormCommon.isSosakengen(sLoginInfo.LoginUserID, "KAZYO_02") = False Then
            For Each ctr As Control In FormCommon.GetAllControls(Me)
                If ctr.Name.Contains("btn") Then
                    ctr.Enabled = False
                End If
            Next
        End If
        ' The end button is re-enabled in every case, so the screen can always be closed, even
        ' after the loop has disabled all buttons.
        Me.btnEnd.Enabled = True
    End Sub

    ''' <summary>
    ''' 過剰金データの設定処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function setData() As Boolean
        ' Public entry point for reloading the detail grid. It returns getDetail's result: True
        ' when rows were shown, False when there was no data, the log write failed, or an error
        ' was caught.
        Return getDetail()
    End Function

    ''' <summary>
    ''' 過剰金の明細情報を取得する処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getDetail() As Boolean
        ' Builds one SQL query that, for each surplus row of the target, totals what has been
        ' applied and what is planned, and returns only rows with a positive balance. The results
        ' go into dgvDetail, the total balance into txtZANGAKU, and the target name into
        ' lblKYS_MEI. blnSearch stays True while the grid is rebuilt.
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim FuncFormat As New CommonFormat
        Dim control As New CommonControl
        Me.blnSearch = True
        CreateCustomLog(_log4netLogName)
        Try
            'SQL文生成

            Dim sqlSelect As New StringBuilder
            Dim dtParams As DataTable = New DataTable
            Dim dtDetail As DataTable = New DataTable

            ' Names come from correlated subqueries, so a missing master row yields NULL rather
            ' than dropping the surplus row. The date is formatted on the server as yyyy/MM/dd
            ' text.
            sqlSelect.Append("SELECT (SELECT KYS_MEI FROM M_KYS WHERE KYS_ID = a.SURPLUS_TARGET_ID) AS SEIKYU_MEI, FORMAT(a.SURPLUS_DATE, 'yyyy/MM/dd') AS DEPOSIT_DATE, ")
            ' PROC_GAKU_SUMI adds the allocated deposits (b) to the refund and payment rows
            ' carrying SOKIN_END_FLG 9 (c and e). YOTEI_GAKU adds the refund and payment rows with
            ' any other flag value (d and f).
            sqlSelect.Append(" ISNULL(a.SURPLUS_GAKU, 0) AS DEPOSIT_GAKU, ISNULL(b.NYUKIN_GAKU, 0) + ISNULL(c.HENKIN_GAKU, 0) + ISNULL(e.PAY_GAKU, 0) AS PROC_GAKU_SUMI, ")
            sqlSelect.Append(" ISNULL(d.HENKIN_GAKU, 0) + ISNULL(f.PAY_GAKU, 0) AS YOTEI_GAKU, ")
            ' Example: surplus 50,000, allocated 10,000, flag-9 refund 5,000, other refund 3,000,
            ' other payment 2,000. That gives PROC_GAKU_SUMI 15,000, YOTEI_GAKU 5,000 and ZANGAKU
            ' 50,000 − 10,000 − 5,000 − 0 − 3,000 − 2,000 = 30,000.
            sqlSelect.Append(" ISNULL(a.SURPLUS_GAKU, 0) - ISNULL(b.NYUKIN_GAKU, 0) - ISNULL(c.HENKIN_GAKU, 0) - ISNULL(e.PAY_GAKU, 0) - ISNULL(d.HENKIN_GAKU, 0) - ISNULL(f.PAY_GAKU, 0) AS ZANGAKU, ")
            sqlSelect.Append(" (SELECT BUKKEN_MEI FROM T_BUKKEN WHERE BUKKEN_ID = a.BUKKEN_ID) AS BUKKEN_MEI, ")
            sqlSelect.Append(" (SELECT ROOM_NO FROM T_ROOM WHERE BUKKEN_ID = a.BUKKEN_ID AND ROOM_ID = a.ROOM_ID) AS ROOM_NO, ")
            sqlSelect.Append(" (SELECT USER_MEI FROM M_USER WHERE USER_ID = a.SURPLUS_TANTO_ID) AS TANTO_MEI, BIKO, ")
            sqlSelect.Append(" a.SURPLUS_ID, a.BUKKEN_ID, a.ROOM_ID, ")
            sqlSelect.Append(" g.KEIYAKU_ID, g.KY_SEQ ")
            sqlSelect.Append("FROM T_SURPLUS a ")
            ' Each LEFT JOIN subquery is grouped by SURPLUS_ID, so it adds at most one row per
            ' surplus and the sums are not multiplied. Surplus rows with no matches keep NULLs,
            ' which ISNULL turns into 0.
            sqlSelect.Append("LEFT JOIN (SELECT SURPLUS_ID, SUM(ISNULL(NYUKIN_GAKU, 0)) AS NYUKIN_GAKU FROM T_NYUKINM GROUP BY SURPLUS_ID) b ON a.SURPLUS_ID = b.SURPLUS_ID ")
            ' Refund amounts include tax. Only rows with DFG 0 are counted, and the flag test
            ' splits them into the processed sum c and the planned sum d.
            sqlSelect.Append("LEFT JOIN (SELECT SURPLUS_ID, SUM(ISNULL(REPAY_GAKU, 0) + ISNULL(TAX_GAKU, 0)) AS HENKIN_GAKU FROM T_REPAY WHERE SOKIN_END_FLG = 9 AND DFG = 0 GROUP BY SURPLUS_ID) c ON a.SURPLUS_ID = c.SURPLUS_ID ")
            sqlSelect.Append("LEFT JOIN (SELECT SURPLUS_ID, SUM(ISNULL(REPAY_GAKU, 0) + ISNULL(TAX_GAKU, 0)) AS HENKIN_GAKU FROM T_REPAY WHERE SOKIN_END_FLG <> 9 AND DFG = 0 GROUP BY SURPLUS_ID) d ON a.SURPLUS_ID = d.SURPLUS_ID ")
            ' Payment rows are split the same way as refunds: the flag-9 sum e and the other-flag
            ' sum f.
            sqlSelect.Append("LEFT JOIN (SELECT SURPLUS_ID, SUM(ISNULL(PAY_GAKU, 0) + ISNULL(TAX_GAKU, 0)) AS PAY_GAKU FROM T_JISHA_PAY WHERE SOKIN_END_FLG = 9 AND DFG = 0 GROUP BY SURPLUS_ID) e ON a.SURPLUS_ID = e.SURPLUS_ID ")
            sqlSelect.Append("LEFT JOIN (SELECT SURPLUS_ID, SUM(ISNULL(PAY_GAKU, 0) + ISNULL(TAX_GAKU, 0)) AS PAY_GAKU FROM T_JISHA_PAY WHERE SOKIN_END_FLG <> 9 AND DFG = 0 GROUP BY SURPLUS_ID) f ON a.SURPLUS_ID = f.SURPLUS_ID ")
            ' Only contracts with DFG 0 are joined, so KEIYAKU_ID and KY_SEQ are NULL when the
            ' matching contract is not in that set.
            sqlSelect.Append("LEFT JOIN (SELECT x.KEIYAKU_ID, x.KY_SEQ FROM T_KEIYAKU x WHERE DFG = 0) g ON a.KEIYAKU_ID = g.KEIYAKU_ID AND a.KY_SEQ = g.KY_SEQ ")
            sqlSelect.Append("WHERE a.SURPLUS_TARGET_ID = @KYS_ID ")
            ' Repeats the ZANGAKU expression in the WHERE clause, because the select alias cannot
            ' be used there; surplus rows whose balance is 0 or less are not returned.
            sqlSelect.Append("AND ISNULL(a.SURPLUS_GAKU, 0) - ISNULL(b.NYUKIN_GAKU, 0) - ISNULL(c.HENKIN_GAKU, 0) - ISNULL(e.PAY_GAKU, 0) - ISNULL(d.HENKIN_GAKU, 0) - ISNULL(f.PAY_GAKU, 0) > 0 ")
            sqlSelect.Append("ORDER BY a.SURPLUS_DATE ")

            'パラメータ設定
            dtParams = CreateParamDataTable()
            ' The stored text key is bound as an Int parameter.
            AddParamDataTable(dtParams, "@KYS_ID", SqlDbType.Int, _Key)

            '検索結果表示

            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor '砂時計

            dtDetail = GetDataTable(sqlSelect.ToString(), dtParams)
            ' mdlCommandTextWithParameters is logged right after the query runs; btnSearch_Click
            ' and dgvDetail_SelectionChanged do the same.
            log.Info(mdlCommandTextWithParameters)

            If dtDetail.Rows.Count > 0 Then

                Me.dgvDetail.Rows.Clear()

                Dim intZangaku As Integer = 0

                For intRow1 = 0 To dtDetail.Rows.Count - 1
                    ' Only rows with a positive deposit amount are added to the grid and counted
                    ' in the total balance.
                    If dtDetail.Rows(intRow1)("DEPOSIT_GAKU") > 0 Then
                        Me.dgvDetail.Rows.Add()
                        Me.dgvDetail.Rows(intRow1).Cells("colSEIKYU_MEI").Value = dtDetail.Rows(intRow1)("SEIKYU_MEI")
                        Me.dgvDetail.Rows(intRow1).Cells("colDEPOSIT_DATE").Value = dtDetail.Rows(intRow1)("DEPOSIT_DATE").ToString
                        ' Amounts are formatted as "#,0" text in the grid, so 30000 appears as
                        ' "30,000". Code that later reads colZANGAKU back gets this formatted
                        ' text.
                        Me.dgvDetail.Rows(intRow1).Cells("colDEPOSIT_GAKU").Value = Format(dtDetail.Rows(intRow1)("DEPOSIT_GAKU"), "#,0")
                        Me.dgvDetail.Rows(intRow1).Cells("colPROC_GAKU_SUMI").Value = Format(dtDetail.Rows(intRow1)("PROC_GAKU_SUMI"), "#,0")
                        Me.dgvDetail.Rows(intRow1).Cells("colYOTEI_GAKU").Value = Format(dtDetail.Rows(intRow1)("YOTEI_GAKU"), "#,0")
                        Me.dgvDetail.Rows(intRow1).Cells("colZANGAKU").Value = Format(dtDetail.Rows(intRow1)("ZANGAKU"), "#,0")
                        Me.dgvDetail.Rows(intRow1).Cells("colBUKKEN_MEI").Value = dtDetail.Rows(intRow1)("BUKKEN_MEI").ToString
                        Me.dgvDetail.Rows(intRow1).Cells("colROOM_NO").Value = dtDetail.Rows(intRow1)("ROOM_NO").ToString
                        Me.dgvDetail.Rows(intRow1).Cells("colTANTO_MEI_DETAIL").Value = dtDetail.Rows(intRow1)("TANTO_MEI").ToString
                        Me.dgvDetail.Rows(intRow1).Cells("colBIKO1").Value = dtDetail.Rows(intRow1)("BIKO").ToString
                        ' The hidden ID columns carry the keys that the edit, refund and pay
                        ' buttons pass to their child forms.
                        Me.dgvDetail.Rows(intRow1).Cells("colSURPLUS_ID").Value = dtDetail.Rows(intRow1)("SURPLUS_ID")
                        Me.dgvDetail.Rows(intRow1).Cells("colBUKKEN_ID").Value = dtDetail.Rows(intRow1)("BUKKEN_ID")
                        Me.dgvDetail.Rows(intRow1).Cells("colROOM_ID").Value = dtDetail.Rows(intRow1)("ROOM_ID")
                        Me.dgvDetail.Rows(intRow1).Cells("colKEIYAKU_ID").Value = dtDetail.Rows(intRow1)("KEIYAKU_ID")
                        Me.dgvDetail.Rows(intRow1).Cells("colKY_SEQ").Value = dtDetail.Rows(intRow1)("KY_SEQ")

                        ' The total balance is summed from the raw ZANGAKU values, not from the
                        ' formatted cells. With rows of 30,000 and 12,500, txtZANGAKU shows
                        ' "42,500".
                        intZangaku += dtDetail.Rows(intRow1)("ZANGAKU")

                    End If

                Next

                ' The target name is taken from the first returned row.
                lblKYS_MEI.Text = dtDetail.Rows(0)("SEIKYU_MEI")
                Me.txtZANGAKU.Text = Format(intZangaku, "#,0")

                ' The buttons may have been disabled by an earlier empty result. They are
                ' re-enabled here, and SosaKengen then removes them again if the user lacks the
                ' permission.
                Me.btnUpdEnt.Enabled = True
                Me.btnDelEnt.Enabled = True
                Me.btnHenkin.Enabled = True
                Me.btnPay.Enabled = True
                Me.dgvDetail.Enabled = True
                SosaKengen()

            Else

                ' In the no-data case the operation log is written first; if that write fails, the
                ' method returns at once and leaves the grid and buttons untouched.
                If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "表示するデータがありません。")) Then
                    Return False
                End If

                Me.dgvDetail.Rows.Clear()

                comMsg.DispMsg("I0001", _strDefaultFormText, "", "", "", "", "")

                Me.btnUpdEnt.Enabled = False
                Me.btnDelEnt.Enabled = False
                Me.btnHenkin.Enabled = False
                Me.btnPay.Enabled = False
                Me.dgvDetail.Enabled = False
                ' With no rows to read, the target name is looked up separately through GetKYSMei.
                lblKYS_MEI.Text = control.GetKYSMei(_Key, 0)
                ' Changing the selected tab raises tabMain_Selecting, which runs btnSearch_Click,
                ' so the history appears at once when no balance rows remain.
                Me.tabMain.SelectedTab = Me.tabHist
                Return False

            End If

            ' Clearing the selection while blnSearch is still True keeps SelectionChanged from
            ' loading a schedule; the user has to pick a row first.
            Me.dgvDetail.ClearSelection()
            Me.blnSearch = False
            Cursor.Current = System.Windows.Forms.Cursors.Default

            Return True

        Catch ex As Exception
            ' Any exception shows the E0022 message, clears the search flag, logs the stack trace,
            ' restores the cursor, and returns False.
            comMsg.DispMsg("E0022", _strDefaultFormText, "過剰金詳細情報表示", "", "", "", "")
            Me.blnSearch = False
            log.Error(ex.StackTrace)
            Cursor.Current = System.Windows.Forms.Cursors.Default
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Loads the payment and refund schedule of the surplus row under the current cell into
    ''' dgvYotei and totals it in txtYOTEI_TOTAL. It does nothing while getDetail is reloading or
    ''' when no row is current.
    ''' </summary>
    Public Sub dgvDetail_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgvDetail.SelectionChanged
        Dim sqlSelect As New StringBuilder()
        Dim dtParams As DataTable
        Dim dtPay As DataTable
        Dim msg As String
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        If Not Me.blnSearch Then
            If Me.dgvDetail.CurrentRow IsNot Nothing Then
                Try
                    Cursor.Current = System.Windows.Forms.Cursors.WaitCursor '砂時計
                    'パラメータ設定
                    dtParams = CreateParamDataTable()

                    'SQL文生成
                    sqlSelect.Append("SELECT A.PAY_DATE, A.PROC_KBN, A.PAY_GAKU,　A.PAY_KBN AS PAYEE_KBN,  A.PAYEE_ID, ")
                    ' The payee name lookup is chosen by the PAY_KBN code: 100, 200, 310 and 320
                    ' each read a different master table, and any other code gives a NULL name.
                    sqlSelect.Append(" CASE A.PAY_KBN WHEN 100 THEN (SELECT KYS_MEI FROM M_KYS WHERE KYS_ID = A.PAYEE_ID) WHEN 200 THEN (SELECT OWNER_MEI FROM M_OWNER WHERE OWNER_ID = A.PAYEE_ID) ")
                    sqlSelect.Append(" WHEN 310 THEN (SELECT KANREN_GYS_MEI FROM M_KANREN_GYS WHERE KANREN_GYS_ID = A.PAYEE_ID) WHEN 320 THEN (SELECT AGENT_GYS_MEI FROM M_AGENT_GYS WHERE AGENT_GYS_ID = A.PAYEE_ID) END AS PAYEE_MEI, ")
                    sqlSelect.Append(" A.SURPLUS_TANTO_ID, (SELECT USER_MEI FROM M_USER WHERE USER_ID = A.SURPLUS_TANTO_ID) AS TANTO_MEI, A.BIKO, A.SURPLUS_ID, A.PAY_ID ")
                    sqlSelect.Append("FROM (")
                    ' The inner UNION tags payments with KBN 1 and the label 支払, and refunds with
                    ' KBN 2 and the label 返金. Only rows with DFG 0 are included, and refund
                    ' columns are renamed to the payment names so both halves line up.
                    sqlSelect.Append("  SELECT b.PAY_YOTEI_DATE AS PAY_DATE, 1 AS KBN, '支払' AS PROC_KBN, ISNULL(b.PAY_GAKU, 0) + ISNULL(b.TAX_GAKU, 0) AS PAY_GAKU, b.PAY_KBN, b.PAYEE_ID, b.BIKO, a.SURPLUS_TANTO_ID, a.SURPLUS_ID, b.PAY_ID ")
                    sqlSelect.Append("  FROM T_SURPLUS a ")
                    sqlSelect.Append("  INNER JOIN T_JISHA_PAY b ON a.SURPLUS_ID = b.SURPLUS_ID AND b.DFG = 0")
                    sqlSelect.Append("  UNION")
                    sqlSelect.Append("  SELECT b.REPAY_YOTEI_DATE AS PAY_DATE, 2 AS KBN, '返金' AS PROC_KBN, ISNULL(b.REPAY_GAKU, 0) + ISNULL(b.TAX_GAKU, 0) AS PAY_GAKU, b.REPAY_KBN AS PAY_KBN, b.REPAYSAKI_ID AS PAYEE_ID, b.BIKO, a.SURPLUS_TANTO_ID, a.SURPLUS_ID, b.REPAY_ID AS PAY_ID ")
                    sqlSelect.Append("  FROM T_SURPLUS a ")
                    sqlSelect.Append("  INNER JOIN T_REPAY b ON a.SURPLUS_ID = b.SURPLUS_ID AND b.DFG = 0")
                    sqlSelect.Append(") A ")
                    sqlSelect.Append("WHERE a.SURPLUS_ID = @SURPLUS_ID ")
                    ' Sorting by date and then KBN puts a payment before a refund on the same day.
                    sqlSelect.Append("ORDER BY PAY_DATE, KBN ")

                    ' The surplus ID comes from the hidden colSURPLUS_ID cell that getDetail
                    ' filled.
                    AddParamDataTable(dtParams, "@SURPLUS_ID", SqlDbType.Int, Me.dgvDetail.Rows(Me.dgvDetail.CurrentRow.Index).Cells("colSURPLUS_ID").Value)

                    '検索結果表示
                    dtPay = GetDataTable(sqlSelect.ToString(), dtParams)
                    msg = mdlCommandTextWithParameters
                    log.Info(msg)

                    If dtPay.Rows.Count > 0 Then
                        ' The result table is bound directly as the grid's DataSource, so the
                        ' grid's columns follow the query's column names.
                        Me.dgvYotei.DataSource = dtPay

                        Dim intPay As Integer = 0

                        For Each row As DataRow In dtPay.Rows
                            ' Totals the raw PAY_GAKU values, tax included. A payment of 12,000
                            ' and a refund of 3,000 show as "15,000".
                            intPay = intPay + row("PAY_GAKU")
                        Next

                        txtYOTEI_TOTAL.Text = Format(intPay, "#,0")

                    Else

                        If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "表示するデータがありません。")) Then
                            Exit Sub
                        End If

                        ' For a surplus with no schedule rows, the bound table is emptied, and the
                        ' schedule buttons and grid are disabled until a row with data is
                        ' selected.
                        ClearDataGridList(Me.dgvYotei.DataSource)
                        Me.btnUpd.Enabled = False
                        Me.btnDel.Enabled = False
                        Me.dgvYotei.Enabled = False
                        txtYOTEI_TOTAL.Text = 0
                        Exit Sub

                    End If

                    Me.dgvYotei.ClearSelection()
                    ' The schedule buttons are enabled and SosaKengen runs again, so permission
                    ' limits still apply after each reload.
                    Me.btnUpd.Enabled = True
                    Me.btnDel.Enabled = True
                    Me.dgvYotei.Enabled = True
                    SosaKengen()

                    ' The number of rows fetched is recorded in the operation log.
                    msg = dtPay.Rows.Count & "件取得"
                    If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, msg)) Then
                        Exit Sub
                    End If

                    Cursor.Current = System.Windows.Forms.Cursors.Default

                Catch ex As Exception
                    ' Errors show the E0028 message with this step's name, log ex.Message, and
                    ' restore the cursor.
                    comMsg.DispMsg("E0028", _strDefaultFormText, "過剰金予定情報の取得", "", "", "", "")
                    log.Error(ex.Message)
                    Cursor.Current = System.Windows.Forms.Cursors.Default
                End Try
            End If

        End If


    End Sub

    ''' <summary>
    ''' [追加]押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnInsEnt_Click(sender As Object, e As EventArgs) Handles btnInsEnt.Click
        ' Opens the surplus entry form with 1 and an empty ID. The update and delete buttons pass
        ' 2 and 3 with the selected surplus ID. This form stays disabled while the child is open,
        ' and becomes usable again only if something re-enables it.
        _frmKazyoEnt = New frmKazyoEnt(Me, 1, "")
        _frmKazyoEnt.Owner = Me
        _frmKazyoEnt.Show()
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' [更新]押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnUpdEnt_Click(sender As Object, e As EventArgs) Handles btnUpdEnt.Click
        ' Exactly one selected detail row is required. Otherwise E0019 is shown and nothing opens.
        If Me.dgvDetail.SelectedRows.Count <> 1 Then
            comMsg.DispMsg("E0019", _strDefaultFormText, "", "", "", "", "")
            Exit Sub
        End If

        Dim control As New Common
        ' FncConvEmpty turns the cell value into text for the blank check. A row without a surplus
        ' ID shows E0122.
        If String.IsNullOrWhiteSpace(control.FncConvEmpty(Me.dgvDetail.Rows(Me.dgvDetail.CurrentRow.Index).Cells("colSURPLUS_ID").Value)) Then
            comMsg.DispMsg("E0122", _strDefaultFormText, "", "", "", "", "")
            Exit Sub
        End If

        _frmKazyoEnt = New frmKazyoEnt(Me, 2, Me.dgvDetail.Rows(Me.dgvDetail.CurrentRow.Index).Cells("colSURPLUS_ID").Value)
        _frmKazyoEnt.Owner = Me
        _frmKazyoEnt.Show()
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' [削除]押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnDelEnt_Click(sender As Object, e As EventArgs) Handles btnDelEnt.Click
        ' Applies the same single-row and ID checks as the update button before opening the entry
        ' form with 3.
        If Me.dgvDetail.SelectedRows.Count <> 1 Then
            comMsg.DispMsg("E0019", _strDefaultFormText, "", "", "", "", "")
            Exit Sub
        End If

        Dim control As New Common
        If String.IsNullOrWhiteSpace(control.FncConvEmpty(Me.dgvDetail.Rows(Me.dgvDetail.CurrentRow.Index).Cells("colSURPLUS_ID").Value)) Then
            comMsg.DispMsg("E0122", _strDefaultFormText, "", "", "", "", "")
            Exit Sub
        End If

        _frmKazyoEnt = New frmKazyoEnt(Me, 3, Me.dgvDetail.Rows(Me.dgvDetail.CurrentRow.Index).Cells("colSURPLUS_ID").Value)
        _frmKazyoEnt.Owner = Me
        _frmKazyoEnt.Show()
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' [返金]押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnHenkin_Click(sender As Object, e As EventArgs) Handles btnHenkin.Click
        ' Opens the refund entry form for the current detail row. It passes 1, Nothing and 100,
        ' then the row's ZANGAKU cell text, surplus ID, property ID, room ID, the target ID from
        ' txtKYS_ID, and the contract keys. No selection check comes first, so a current row must
        ' exist.
        _frmHenkinEnt = New frmHenkinEnt(Me, 1, Nothing, 100, Me.dgvDetail.Rows(Me.dgvDetail.CurrentRow.Index).Cells("colZANGAKU").Value,
                                         Me.dgvDetail.Rows(Me.dgvDetail.CurrentRow.Index).Cells("colSURPLUS_ID").Value, Me.dgvDetail.Rows(Me.dgvDetail.CurrentRow.Index).Cells("colBUKKEN_ID").Value.ToString,
                                         Me.dgvDetail.Rows(Me.dgvDetail.CurrentRow.Index).Cells("colROOM_ID").Value.ToString, Me.txtKYS_ID.Text, Me.dgvDetail.Rows(Me.dgvDetail.CurrentRow.Index).Cells("colKEIYAKU_ID").Value.ToString,
                                         Me.dgvDetail.Rows(Me.dgvDetail.CurrentRow.Index).Cells("colKY_SEQ").Value.ToString)
        _frmHenkinEnt.Owner = Me
        _frmHenkinEnt.Show()
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' [支払]押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnPay_Click(sender As Object, e As EventArgs) Handles btnPay.Click
        ' The payment entry form takes the same values as the refund form in a different order.
        ' Here the target ID comes before the balance and the surplus ID comes after the room ID,
        ' so check the order when changing either call.
        _frmJishashiharaiEnt = New frmJishashiharaiEnt(Me, 1, Nothing, 100, Me.txtKYS_ID.Text,
                                                      Me.dgvDetail.Rows(Me.dgvDetail.CurrentRow.Index).Cells("colZANGAKU").Value, Me.dgvDetail.Rows(Me.dgvDetail.CurrentRow.Index).Cells("colBUKKEN_ID").Value.ToString,
                                                      Me.dgvDetail.Rows(Me.dgvDetail.CurrentRow.Index).Cells("colROOM_ID").Value.ToString, Me.dgvDetail.Rows(Me.dgvDetail.CurrentRow.Index).Cells("colSURPLUS_ID").Value,
                                                      Me.dgvDetail.Rows(Me.dgvDetail.CurrentRow.Index).Cells("colKEIYAKU_ID").Value.ToString, Me.dgvDetail.Rows(Me.dgvDetail.CurrentRow.Index).Cells("colKY_SEQ").Value.ToString)
        _frmJishashiharaiEnt.Owner = Me
        _frmJishashiharaiEnt.Show()
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' [更新]押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnUpd_Click(sender As Object, e As EventArgs) Handles btnUpd.Click
        ' Acts on the selected schedule row. The form opened depends on the row's PROC_KBN text,
        ' which must equal the literal 返金 produced by the query in dgvDetail_SelectionChanged;
        ' every other value opens the payment form.
        If Me.dgvYotei.SelectedRows.Count <> 1 Then
            comMsg.DispMsg("E0019", _strDefaultFormText, "", "", "", "", "")
            Exit Sub
        End If

        Dim control As New Common
        If String.IsNullOrWhiteSpace(control.FncConvEmpty(Me.dgvYotei.Rows(Me.dgvYotei.CurrentRow.Index).Cells("colPAY_ID").Value)) Then
            comMsg.DispMsg("E0122", _strDefaultFormText, "", "", "", "", "")
            Exit Sub
        End If

        If Me.dgvYotei.Rows(Me.dgvYotei.CurrentRow.Index).Cells("colPROC_KBN").Value = "返金" Then
            ' A refund update passes 2, the schedule ID, the payee code, and the balance of the
            ' current detail row, leaving the other arguments as Nothing.
            _frmHenkinEnt = New frmHenkinEnt(Me, 2, Me.dgvYotei.Rows(Me.dgvYotei.CurrentRow.Index).Cells("colPAY_ID").Value,
                                             Me.dgvYotei.Rows(Me.dgvYotei.CurrentRow.Index).Cells("colPAYEE_KBN").Value, Me.dgvDetail.Rows(Me.dgvDetail.CurrentRow.Index).Cells("colZANGAKU").Value,
                                             Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            _frmHenkinEnt.Owner = Me
            _frmHenkinEnt.Show()
        Else
            ' A payment update also passes the payee ID, which the refund form does not receive.
            _frmJishashiharaiEnt = New frmJishashiharaiEnt(Me, 2, Me.dgvYotei.Rows(Me.dgvYotei.CurrentRow.Index).Cells("colPAY_ID").Value,
                                                           Me.dgvYotei.Rows(Me.dgvYotei.CurrentRow.Index).Cells("colPAYEE_KBN").Value, Me.dgvYotei.Rows(Me.dgvYotei.CurrentRow.Index).Cells("colPAYEE_ID").Value,
                                                           Me.dgvDetail.Rows(Me.dgvDetail.CurrentRow.Index).Cells("colZANGAKU").Value, Nothing, Nothing,
                                                           Nothing, Nothing, Nothing)
            _frmJishashiharaiEnt.Owner = Me
            _frmJishashiharaiEnt.Show()
        End If

        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' [削除]押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnDel_Click(sender As Object, e As EventArgs) Handles btnDel.Click
        ' Runs the same selection, ID and PROC_KBN checks as btnUpd_Click, but passes 3 and only
        ' the schedule ID and payee code.
        If Me.dgvYotei.SelectedRows.Count <> 1 Then
            comMsg.DispMsg("E0019", _strDefaultFormText, "", "", "", "", "")
            Exit Sub
        End If

        Dim control As New Common
        If String.IsNullOrWhiteSpace(control.FncConvEmpty(Me.dgvYotei.Rows(Me.dgvYotei.CurrentRow.Index).Cells("colPAY_ID").Value)) Then
            comMsg.DispMsg("E0122", _strDefaultFormText, "", "", "", "", "")
            Exit Sub
        End If

        If Me.dgvYotei.Rows(Me.dgvYotei.CurrentRow.Index).Cells("colPROC_KBN").Value = "返金" Then
            _frmHenkinEnt = New frmHenkinEnt(Me, 3, Me.dgvYotei.Rows(Me.dgvYotei.CurrentRow.Index).Cells("colPAY_ID").Value,
                                             Me.dgvYotei.Rows(Me.dgvYotei.CurrentRow.Index).Cells("colPAYEE_KBN").Value, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            _frmHenkinEnt.Owner = Me
            _frmHenkinEnt.Show()
        Else
            _frmJishashiharaiEnt = New frmJishashiharaiEnt(Me, 3, Me.dgvYotei.Rows(Me.dgvYotei.CurrentRow.Index).Cells("colPAY_ID").Value,
                                                           Me.dgvYotei.Rows(Me.dgvYotei.CurrentRow.Index).Cells("colPAYEE_KBN").Value, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
            _frmJishashiharaiEnt.Owner = Me
            _frmJishashiharaiEnt.Show()
        End If

        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' Selecting the history tab, whether by the user or by getDetail's no-data branch, runs the
    ''' history search with the current date range.
    ''' </summary>
    Private Sub tabMain_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles tabMain.Selecting
        Dim tabA As TabPage = e.TabPage
        If tabA IsNot Nothing AndAlso tabA.Name = "tabHist" Then
            btnSearch_Click(sender, e)
        End If
    End Sub


    ''' <summary>
    ''' 検索処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        ' Builds a four-part UNION of deposits (PROC_KBN 0), allocations (1), payments (2) and
        ' refunds (3) for the target, optionally limited by the date range. It fills dgvHist with
        ' a running balance down the sorted rows. ChkSerchExec must pass before any query runs.
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim sqlSelect As New StringBuilder()
        Dim msg As String
        Dim dtParams As DataTable
        Dim dtHist As DataTable
        CreateCustomLog(_log4netLogName)

        Try

            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "検索処理開始")) Then
                log.Error(comMsg.GetMsg("E0001", "操作ログ", "", "", "", ""))
                Exit Sub
            End If

            If Not ChkSerchExec() Then
                Exit Sub
            End If

            'パラメータ設定
            dtParams = CreateParamDataTable()

            'SQL文生成
            '過剰金
            sqlSelect.Append("SELECT FORMAT(a.SURPLUS_DATE, 'yyyy/MM/dd') AS SURPLUS_DATE, 0 AS PROC_KBN, '預り' AS PROC_MEI, a.SURPLUS_GAKU, NULL AS NYUKIN_GAKU, NULL AS PAY_HENKIN, a.BIKO, a.SURPLUS_ID AS SEQ_NO, a.NYUKIN_ITEM ")
            sqlSelect.Append("FROM T_SURPLUS a ")
            sqlSelect.Append("WHERE a.SURPLUS_TARGET_ID = @KYS_ID ")
            ' Dates are compared as zero-padded yyyy/MM/dd text, which sorts in the same order as
            ' the dates themselves. Each bound is added only when its text box is not blank.
            If Not String.IsNullOrWhiteSpace(txtPROC_DATE_FROM.Text) Then
                sqlSelect.Append("AND FORMAT(a.SURPLUS_DATE, 'yyyy/MM/dd') >= @PROC_DATE_FROM ")
            End If
            If Not String.IsNullOrWhiteSpace(txtPROC_DATE_TO.Text) Then
                sqlSelect.Append("AND FORMAT(a.SURPLUS_DATE, 'yyyy/MM/dd') <= @PROC_DATE_TO ")
            End If
            sqlSelect.Append("UNION ")

            '入金
            sqlSelect.Append("SELECT FORMAT(b.NYUKIN_DATE, 'yyyy/MM/dd') AS SURPLUS_DATE, 1 AS PROC_KBN, '引当' AS PROC_MEI, NULL AS SURPLUS_GAKU, ISNULL(b.NYUKIN_GAKU, 0) AS NYUKIN_GAKU, NULL AS PAY_HENKIN, b.BIKO, b.NYUKIN_ID AS SEQ_NO, b.NYUKIN_ITEM ")
            sqlSelect.Append("FROM T_SURPLUS a ")
            sqlSelect.Append("INNER JOIN (")
            sqlSelect.Append("  SELECT a.SURPLUS_ID, b.NYUKIN_DATE, d.NYUKIN_ITEM, ")
            ' For allocations, BIKO is built from the item name. When SETTEI_KBN is 1 or 5, the
            ' billing month is placed in front of it as yyyy/MM followed by 月分.
            sqlSelect.Append("   CASE WHEN e.SETTEI_KBN IN (1, 5) THEN CONVERT(VARCHAR, FORMAT(c.SEIKYU_MONTH, 'yyyy/MM')) + '月分' +e.NYUKIN_ITEM_MEI ELSE e.NYUKIN_ITEM_MEI END AS BIKO, ")
            sqlSelect.Append("   a.NYUKIN_ID, ISNULL(a.NYUKIN_GAKU, 0) AS NYUKIN_GAKU ")
            sqlSelect.Append("  FROM T_NYUKINM a ")
            sqlSelect.Append("  INNER JOIN T_NYUKIN b ON a.NYUKIN_ID = b.NYUKIN_ID ")
            sqlSelect.Append("  INNER JOIN T_SEIKYU c ON a.SEIKYU_ID = c.SEIKYU_ID ")
            sqlSelect.Append("  INNER JOIN T_SEIKYUM d ON a.SEIKYU_ID = d.SEIKYU_ID AND a.SEQ_NO = d.SEQ_NO ")
            sqlSelect.Append("  INNER JOIN M_NYUKIN_ITEM e ON d.NYUKIN_ITEM = e.NYUKIN_ITEM ")
            sqlSelect.Append(") b ON a.SURPLUS_ID = b.SURPLUS_ID ")
            sqlSelect.Append("WHERE a.SURPLUS_TARGET_ID = @KYS_ID ")
            If Not String.IsNullOrWhiteSpace(txtPROC_DATE_FROM.Text) Then
                sqlSelect.Append("AND FORMAT(b.NYUKIN_DATE, 'yyyy/MM/dd') >= @PROC_DATE_FROM ")
            End If
            If Not String.IsNullOrWhiteSpace(txtPROC_DATE_TO.Text) Then
                sqlSelect.Append("AND FORMAT(b.NYUKIN_DATE, 'yyyy/MM/dd') <= @PROC_DATE_TO ")
            End If
            sqlSelect.Append("UNION ")

            '支払
            sqlSelect.Append("SELECT FORMAT(b.PAY_YOTEI_DATE, 'yyyy/MM/dd') AS SURPLUS_DATE, 2 AS PROC_KBN, '支払' AS PROC_MEI, NULL AS SURPLUS_GAKU, NULL AS NYUKIN_GAKU, ISNULL(b.PAY_GAKU, 0) + ISNULL(b.TAX_GAKU, 0) AS PAY_HENKIN, b.BIKO, b.PAY_ID AS SEQ_NO, b.PAY_ITEM ")
            sqlSelect.Append("FROM T_SURPLUS a ")
            ' Unlike getDetail, the history parts do not filter on SOKIN_END_FLG.
            sqlSelect.Append("INNER JOIN T_JISHA_PAY b ON a.SURPLUS_ID = b.SURPLUS_ID AND b.DFG = 0 ")
            sqlSelect.Append("WHERE a.SURPLUS_TARGET_ID = @KYS_ID ")
            If Not String.IsNullOrWhiteSpace(txtPROC_DATE_FROM.Text) Then
                sqlSelect.Append("AND FORMAT(b.PAY_YOTEI_DATE, 'yyyy/MM/dd') >= @PROC_DATE_FROM ")
            End If
            If Not String.IsNullOrWhiteSpace(txtPROC_DATE_TO.Text) Then
                sqlSelect.Append("AND FORMAT(b.PAY_YOTEI_DATE, 'yyyy/MM/dd') <= @PROC_DATE_TO ")
            End If
            sqlSelect.Append("UNION ")

            '返金
            sqlSelect.Append("SELECT FORMAT(b.REPAY_YOTEI_DATE, 'yyyy/MM/dd') AS SURPLUS_DATE, 3 AS PROC_KBN, '返金' AS PROC_MEI, NULL AS SURPLUS_GAKU, NULL AS NYUKIN_GAKU, ISNULL(b.REPAY_GAKU, 0) + ISNULL(b.TAX_GAKU, 0) AS PAY_HENKIN, b.BIKO, b.REPAY_ID AS SEQ_NO, b.REPAY_ITEM ")
            sqlSelect.Append("FROM T_SURPLUS a ")
            sqlSelect.Append("INNER JOIN T_REPAY b ON a.SURPLUS_ID = b.SURPLUS_ID AND b.DFG = 0 ")
            sqlSelect.Append("WHERE a.SURPLUS_TARGET_ID = @KYS_ID ")
            If Not String.IsNullOrWhiteSpace(txtPROC_DATE_FROM.Text) Then
                sqlSelect.Append("AND FORMAT(b.REPAY_YOTEI_DATE, 'yyyy/MM/dd') >= @PROC_DATE_FROM ")
            End If
            If Not String.IsNullOrWhiteSpace(txtPROC_DATE_TO.Text) Then
                sqlSelect.Append("AND FORMAT(b.REPAY_YOTEI_DATE, 'yyyy/MM/dd') <= @PROC_DATE_TO ")
            End If
            ' SURPLUS_DATE here is the formatted text column, so rows sort by date and then by
            ' PROC_KBN, putting a deposit before allocations, payments and refunds on the same
            ' day.
            sqlSelect.Append("ORDER BY SURPLUS_DATE, PROC_KBN, SURPLUS_ID, NYUKIN_ITEM ")

            AddParamDataTable(dtParams, "@KYS_ID", SqlDbType.Int, _Key)
            ' Each date parameter is added under the same blank-text condition as the SQL
            ' placeholder it fills, so every placeholder in the query has a value. Change the two
            ' together.
            If Not String.IsNullOrWhiteSpace(txtPROC_DATE_FROM.Text) Then
                AddParamDataTable(dtParams, "@PROC_DATE_FROM", SqlDbType.VarChar, txtPROC_DATE_FROM.Text)
            End If
            If Not String.IsNullOrWhiteSpace(txtPROC_DATE_TO.Text) Then
                AddParamDataTable(dtParams, "@PROC_DATE_TO", SqlDbType.VarChar, txtPROC_DATE_TO.Text)
            End If

            '検索結果表示

            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor '砂時計

            dtHist = GetDataTable(sqlSelect.ToString(), dtParams)

            msg = mdlCommandTextWithParameters
            log.Info(msg)

            If dtHist.Rows.Count > 0 Then

                Me.dgvHist.Rows.Clear()

                For intRow1 = 0 To dtHist.Rows.Count - 1
                    Me.dgvHist.Rows.Add()
                    Me.dgvHist.Rows(intRow1).Cells("colPROC_DATE_HIST").Value = dtHist.Rows(intRow1)("SURPLUS_DATE").ToString
                    Me.dgvHist.Rows(intRow1).Cells("colPROC_KBN_HIST").Value = dtHist.Rows(intRow1)("PROC_KBN")
                    Me.dgvHist.Rows(intRow1).Cells("colPROC_HIST").Value = dtHist.Rows(intRow1)("PROC_MEI").ToString
                    ' A DBNull amount becomes an empty string through ToString, so each row shows
                    ' only its own kind of amount. Other amounts are formatted as "#,0".
                    If IsDBNull(dtHist.Rows(intRow1)("SURPLUS_GAKU")) Then
                        Me.dgvHist.Rows(intRow1).Cells("colSURPLUS_GAKU").Value = dtHist.Rows(intRow1)("SURPLUS_GAKU").ToString
                    Else
                        Me.dgvHist.Rows(intRow1).Cells("colSURPLUS_GAKU").Value = Format(dtHist.Rows(intRow1)("SURPLUS_GAKU"), "#,0")
                    End If
                    If IsDBNull(dtHist.Rows(intRow1)("NYUKIN_GAKU")) Then
                        Me.dgvHist.Rows(intRow1).Cells("colNYUKIN_GAKU").Value = dtHist.Rows(intRow1)("NYUKIN_GAKU").ToString
                    Else
                        Me.dgvHist.Rows(intRow1).Cells("colNYUKIN_GAKU").Value = Format(dtHist.Rows(intRow1)("NYUKIN_GAKU"), "#,0")
                    End If
                    If IsDBNull(dtHist.Rows(intRow1)("PAY_HENKIN")) Then
                        Me.dgvHist.Rows(intRow1).Cells("colPAY_HENKIN").Value = dtHist.Rows(intRow1)("PAY_HENKIN").ToString
                    Else
                        Me.dgvHist.Rows(intRow1).Cells("colPAY_HENKIN").Value = Format(dtHist.Rows(intRow1)("PAY_HENKIN"), "#,0")
                    End If
                    ' The running balance starts from 0 on the first row. Each later row takes the
                    ' previous row's balance, adding deposits and subtracting allocations,
                    ' payments and refunds. Example: deposit 50,000, then allocation 10,000, then
                    ' refund 5,000 gives 50,000, 40,000, 35,000.
                    If intRow1 = 0 Then
                        '1レコード目のみ
                        Select Case dtHist.Rows(intRow1)("PROC_KBN")
                            Case 0
                                Me.dgvHist.Rows(intRow1).Cells("colZANGAKU_HIST").Value = 0 + CDbl(dtHist.Rows(intRow1)("SURPLUS_GAKU").ToString)
                            Case 1
                                Me.dgvHist.Rows(intRow1).Cells("colZANGAKU_HIST").Value = 0 - CDbl(dtHist.Rows(intRow1)("NYUKIN_GAKU").ToString)
                            Case 2, 3
                                Me.dgvHist.Rows(intRow1).Cells("colZANGAKU_HIST").Value = 0 - CDbl(dtHist.Rows(intRow1)("PAY_HENKIN").ToString)
                        End Select

                    Else
                        '2レコード目以降
                        Select Case dtHist.Rows(intRow1)("PROC_KBN")
                            Case 0
                                Me.dgvHist.Rows(intRow1).Cells("colZANGAKU_HIST").Value =
                                    Me.dgvHist.Rows(intRow1 - 1).Cells("colZANGAKU_HIST").Value + dtHist.Rows(intRow1)("SURPLUS_GAKU").ToString
                            Case 1
                                Me.dgvHist.Rows(intRow1).Cells("colZANGAKU_HIST").Value =
                                    Me.dgvHist.Rows(intRow1 - 1).Cells("colZANGAKU_HIST").Value - dtHist.Rows(intRow1)("NYUKIN_GAKU").ToString
                            Case 2, 3
                                Me.dgvHist.Rows(intRow1).Cells("colZANGAKU_HIST").Value =
                                    Me.dgvHist.Rows(intRow1 - 1).Cells("colZANGAKU_HIST").Value - dtHist.Rows(intRow1)("PAY_HENKIN").ToString
                        End Select

                    End If

                    Me.dgvHist.Rows(intRow1).Cells("colDETAIL").Value = dtHist.Rows(intRow1)("BIKO").ToString
                    ' The record's own ID and its item code are kept in hidden columns.
                    Me.dgvHist.Rows(intRow1).Cells("colSEQ_NO").Value = dtHist.Rows(intRow1)("SEQ_NO")
                    Me.dgvHist.Rows(intRow1).Cells("colNYUKIN_ITEM").Value = dtHist.Rows(intRow1)("NYUKIN_ITEM")

                Next

                Me.dgvHist.Enabled = True


            Else

                ' An empty result writes the operation log, clears and disables the grid, and
                ' shows I0001. A failed log write returns before any of that.
                If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "表示するデータがありません。")) Then
                    Exit Sub
                End If

                Me.dgvHist.Rows.Clear()

                Me.dgvHist.Enabled = False

                comMsg.DispMsg("I0001", _strDefaultFormText, "", "", "", "", "")

                Exit Sub

            End If

            Me.dgvHist.ClearSelection()

            ' The row count is written to the operation log after the grid is filled.
            msg = dtHist.Rows.Count & "件取得"
            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, msg)) Then
                Exit Sub
            End If

            Cursor.Current = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            comMsg.DispMsg("E0028", _strDefaultFormText, "過剰金履歴情報の取得", "", "", "", "")
            log.Error(ex.Message)
            Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' 検索内容チェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ChkSerchExec()

        ' Returns False after showing E0101 and focusing the end date when both dates are filled
        ' and the start is later than the end. Example: 2/10 to 2/01 fails. If either date is
        ' blank, it returns True.
        Dim control As New CommonControl
        Dim CommonMsg As New CommonMsg

        '処理日付大小チェック
        If Not String.IsNullOrWhiteSpace(txtPROC_DATE_FROM.Text) And
                Not String.IsNullOrWhiteSpace(txtPROC_DATE_TO.Text) Then
            ' Both Values are formatted to yyyy/MM/dd so the text comparison follows date order.
            If Format(txtPROC_DATE_FROM.Value, "yyyy/MM/dd") > Format(txtPROC_DATE_TO.Value, "yyyy/MM/dd") Then
                CommonMsg.DispMsg("E0101", _strDefaultFormText, "処理年月", "", "", "", "")
                Me.txtPROC_DATE_TO.Focus()
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' [終了]押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Dispose処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FrmKazyoDetail_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed

        ' Re-enables the calling form, re-runs its search, and sets its arrRow(0) to -1.
        _frm.Enabled = True
        Me._frmKazyoList.btnSearch_Click(sender, e)
        Me._frmKazyoList.arrRow(0) = -1

    End Sub

    ''' <summary>
    ''' セルクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgvYotei_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvYotei.CellClick

        ' Records the clicked schedule row's date, kind and ID, so that dgvYotei_Sorted can find
        ' the same row after a column sort.
        If Me.dgvYotei.CurrentRow IsNot Nothing Then

            Me.arrRow(0) = dgvYotei.CurrentRow.Cells("colPAY_DATE").Value
            Me.arrRow(1) = dgvYotei.CurrentRow.Cells("colPROC_KBN").Value
            Me.arrRow(2) = dgvYotei.CurrentRow.Cells("colPAY_ID").Value

        End If
    End Sub

    ''' <summary>
    ''' ソート後処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgvYotei_Sorted(sender As Object, e As EventArgs) Handles dgvYotei.Sorted

        ' Looks for the remembered row one key at a time. It takes the first row with the
        ' remembered date, then the first row from there with the remembered kind, then the first
        ' row from there with the remembered ID, and makes that row current while keeping the
        ' current column. The search ends at the first date match, whether or not the later keys
        ' are found after it.
        For row = 0 To dgvYotei.Rows.Count - 1
            If Me.arrRow(0) = dgvYotei.Rows(row).Cells("colPAY_DATE").Value Then
                For row1 = row To dgvYotei.Rows.Count - 1
                    If Me.arrRow(1) = dgvYotei.Rows(row1).Cells("colPROC_KBN").Value Then
                        For row2 = row1 To dgvYotei.Rows.Count - 1
                            If Me.arrRow(2) = dgvYotei.Rows(row2).Cells("colPAY_ID").Value Then
                                dgvYotei.CurrentCell = Me.dgvYotei(dgvYotei.CurrentCell.ColumnIndex, row2)
                                Exit Sub
                            End If
                        Next

                        Exit Sub
                    End If
                Next

                Exit Sub
            End If
        Next

    End Sub
End Class
