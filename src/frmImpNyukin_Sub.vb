' Shows one payment import as a three-level drill-down. getImpNyukinm fills dgvResult with the
' imported payment lines for _impID. Selecting one of those lines fills dgvImpNyukinm with the
' payments matched to it, grouped per invoice. Selecting one of those fills dgvImpResult with the
' invoice item lines and the matching T_JISHA_PAY lines. The flags blnSearch and blnSearch2 skip
' the next grid's SelectionChanged work while a grid is being rebound. When the form is disposed,
' it hands control back to the parent frmImpNyukin and makes it search again.
Imports log4net
Imports System.Reflection
Imports System.Text

Public Class frmImpNyukin_Sub
    ''' <summary>
    ''' Parent list form, cast in the constructor and used only by the Disposed handler to re-enable
    ''' and refresh it.
    ''' </summary>
    Private _frmNyukinImp As frmImpNyukin
    Private _strDefaultFormText As String
    Private _impID As Integer
    ''' <summary>
    ''' blnSearch is raised by getImpNyukinm and read by dgvResult_SelectionChanged, so selection
    ''' events fired while dgvResult is rebound do not query the middle grid.
    ''' </summary>
    Private blnSearch As Boolean = False    'SelectionChangedイベント発生時の処理スルー用 Trueなら処理をスキップ
    ''' <summary>
    ''' blnSearch2 is raised at the start of dgvResult_SelectionChanged and read by
    ''' dgvImpNyukinm_SelectionChanged, and is cleared only after the middle grid loads with rows.
    ''' </summary>
    Private blnSearch2 As Boolean = False    'SelectionChangedイベント発生時の処理スルー用 Trueなら処理をスキップ
    Sub New(ByVal frmOya As Form, _id As Integer)
        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        Call InitializeComponent()
        ' CType throws InvalidCastException if the owner passed in is not a frmImpNyukin.
        _frmNyukinImp = CType(frmOya, frmImpNyukin)
        _impID = _id
        _strDefaultFormText = Me.Text

    End Sub

    Private Sub frmImpNyukin_Sub_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cmn As CommonFormat = New CommonFormat

        Me.Top = 1
        Me.Left = 1
        Me.KeyPreview = True    'キーイベントの取得を可とする

        'イベントハンドラの登録
        AddHandler Me.KeyDown, AddressOf frmImpNyukin_Sub_KeyDown


        '画面タイトル設定
        Me._strDefaultFormText = Me.Text   '初期表示の際に取得しないとフォーム名称が取れないため

        CommonMdl.CreateCustomLog(Me._strDefaultFormText)

        'データグリッドビュー初期化
        Dim cm As Common = New Common
        ' Any control whose name contains "dgv" is cast to DataGridView, so only grids may carry
        ' that substring, since CType throws for other control types.
        For Each ctl As Control In cm.GetAllControls(Me)
            If ctl.Name.Contains("dgv") Then
                Dim dgv As DataGridView = CType(ctl, DataGridView)
                'データグリッドビューのデータソースをクリア
                Dim dt As DataTable = CType(dgv.DataSource, DataTable)
                Call CommonMdl.ClearDataGridList(dt)
                dgv.DataSource = dt
            End If
        Next

        ' If the box starts unchecked, this raises CheckedChanged, which loads the grid once
        ' before the explicit call below.
        chkTaisho.Checked = True
        'データの取得
        Call Me.getImpNyukinm()

    End Sub

    ''' <summary>
    ''' Turns Enter into Tab (Shift+Enter into Shift+Tab) for every control except grids, detected
    ''' by "DataGridView" or "dgv" in the active control's ToString, so grids keep their own Enter
    ''' behaviour.
    ''' </summary>
    Private Sub frmImpNyukin_Sub_KeyDown(sender As Object, e As KeyEventArgs)
        Dim activeCtl As Control = Me.ActiveControl
        Dim ctlName = ""
        If activeCtl IsNot Nothing Then
            ctlName = activeCtl.ToString
        End If
        Dim dgvStr = ctlName.Contains("DataGridView") Or ctlName.Contains("dgv")
        'Enterならタブにする
        If Not dgvStr Then
            If e.KeyCode = Keys.Enter Then
                Me.ProcessTabKey(Not e.Shift)
                e.Handled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' 入金取込明細情報(上段)の取得
    ''' </summary>
    ''' <remarks></remarks>
    Private Function getImpNyukinm() As Boolean
        ' Loads dgvResult. On no rows or an error it clears the grids and returns False; blnSearch
        ' then stays True until a later call clears it.
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim msgLogic As New CommonMsg

        blnSearch = True

        Try
            'SQL作成
            Dim sbSql As New System.Text.StringBuilder
            Dim dtImpNyukinm As New DataTable

            sbSql.Append("SELECT ")
            ' KINGAKU is converted to DECIMAL with SQL Server's default precision 18, scale 0. The
            ' inner join to the M_KBN kind 57 subquery drops any row whose NYUKIN_TARGET has no
            ' matching code.
            sbSql.Append("  NYUKIN_DATE, FURIKOMIMEI_KANA, BANK_MEI, BRANCH_MEI, CONVERT(DECIMAL, KINGAKU) AS KINGAKU, KBN_MEI AS NYUKIN_TARGET, SEQ_NO ")
            sbSql.Append("FROM ")
            sbSql.Append("  T_IMP_NYUKINM a ")
            sbSql.Append("INNER JOIN ")
            sbSql.Append("  (SELECT KBN_MEI, KBN_CD FROM M_KBN WHERE KBN_KIND = 57) b ON a.NYUKIN_TARGET = b.KBN_CD ")
            sbSql.Append("WHERE ")
            sbSql.Append("  IMP_ID = @IMP_ID ")
            ' With the checkbox cleared, rows whose NYUKIN_TARGET is 2 are excluded; checked shows
            ' all targets.
            If Not chkTaisho.Checked Then
                sbSql.Append("  AND NYUKIN_TARGET <> 2 ")
            End If

            dtImpNyukinm = CommonMdl.CreateParamDataTable
            Call CommonMdl.AddParamDataTable(dtImpNyukinm, "@IMP_ID", SqlDbType.Int, _impID)

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor   'カーソルの形状を変更

            'データテーブルの取得
            Dim dt As DataTable = CommonMdl.GetDataTable(sbSql.ToString, dtImpNyukinm)
            logger.Info(CommonMdl.mdlCommandTextWithParameters)

            ' Only a non-empty result is bound. On empty, all three grids are cleared, a message
            ' is shown and dgvResult is disabled.
            If dt.Rows.Count > 0 Then
                Me.dgvResult.DataSource = dt

            Else
                Call CommonMdl.ClearDataGridList(Me.dgvResult.DataSource)
                Call CommonMdl.ClearDataGridList(Me.dgvImpNyukinm.DataSource)
                Call CommonMdl.ClearDataGridList(Me.dgvImpResult.DataSource)

                'Msg0001=表示するデータがありません。
                Call msgLogic.DispMsg("I0001", "入金取込明細情報")
                Me.dgvResult.Enabled = False

                Return False

            End If

            ' ClearSelection runs while blnSearch is still True, so its SelectionChanged is
            ' skipped. Clearing the flag before selecting row 0 lets that selection load the
            ' middle grid for the first line.
            Me.dgvResult.ClearSelection()   '全選択解除
            blnSearch = False

            'カーソルInvalidパズル回避のため先頭行に再度カーソルフォーカス
            Me.dgvResult.Rows(0).Selected = True
            Me.dgvResult.Enabled = True

            System.Windows.Forms.Cursor.Current = Cursors.Default   'カーソルの形状を元に戻す

        Catch ex As Exception
            'Msg0028=*1の情報取得に失敗しました。<BR>失敗要因をログで確認してください。
            msgLogic.DispMsg("E0028", _strDefaultFormText, "入金取込明細情報の取得")
            ' Only the stack trace is logged here, not the exception message.
            logger.Error(ex.StackTrace)

            System.Windows.Forms.Cursor.Current = Cursors.Default   'カーソルの形状を元に戻す
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Loads dgvImpNyukinm for the SEQ_NO of the selected dgvResult line, one row per payment ID
    ''' and invoice month.
    ''' </summary>
    Private Sub dgvResult_SelectionChanged(sender As Object, e As EventArgs) Handles dgvResult.SelectionChanged
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim msgLogic As New CommonMsg
        ' Set before the blnSearch check, so the middle grid's rebinding never triggers the bottom
        ' grid's query. The flag stays True when no rows are found or the query fails.
        blnSearch2 = True
        If Not blnSearch Then
            ' Events from ClearSelection leave CurrentRow unselected and are ignored here.
            If Me.dgvResult.CurrentRow IsNot Nothing AndAlso Me.dgvResult.CurrentRow.Selected Then
                Try
                    'SQL作成
                    Dim sbSql As New System.Text.StringBuilder
                    Dim dtImpResult As New DataTable

                    sbSql.Append("SELECT ")
                    sbSql.Append("  BUKKEN_MEI, ROOM_NO, FORMAT(SEIKYU_MONTH,'yyyy/MM') AS SEIKYU_MONTH, KYS_MEI, ")
                    sbSql.Append("   SUM(SEIKYU_GAKU + ISNULL(z.TAX_GAKU,0)) - (ISNULL(PAY_GAKU,0) + ISNULL(h.TAX_GAKU,0)) AS SEIKYU_GAKU_TOTAL, KESHIKOMIGAKU, a.NYUKIN_ID, g.KYS_ID ")
                    sbSql.Append("FROM ")
                    ' Reconciled amounts are pre-summed per IMP_ID, SEQ_NO and NYUKIN_ID, so each
                    ' payment contributes one KESHIKOMIGAKU figure.
                    sbSql.Append("  (SELECT IMP_ID, SEQ_NO, NYUKIN_ID, SUM(KESHIKOMIGAKU) AS KESHIKOMIGAKU FROM T_IMP_RESULT GROUP BY IMP_ID, SEQ_NO, NYUKIN_ID) a ")
                    sbSql.Append("INNER JOIN ")
                    sbSql.Append("  T_NYUKINM b ON a.NYUKIN_ID = b.NYUKIN_ID ")
                    sbSql.Append("LEFT JOIN ")
                    sbSql.Append("  T_SEIKYU c ON b.SEIKYU_ID = c.SEIKYU_ID ")
                    sbSql.Append("LEFT JOIN ")
                    sbSql.Append("  T_SEIKYUM z ON b.SEIKYU_ID = z.SEIKYU_ID and b.SEIKYU_SEQ_NO = z.SEQ_NO ")
                    sbSql.Append("LEFT JOIN ")
                    sbSql.Append("  T_KEIYAKU d ON c.KEIYAKU_ID = d.KEIYAKU_ID AND c.KY_SEQ = d.KY_SEQ ")
                    sbSql.Append("LEFT JOIN ")
                    sbSql.Append("  T_BUKKEN e ON d.BUKKEN_ID = e.BUKKEN_ID ")
                    sbSql.Append("LEFT JOIN ")
                    sbSql.Append("  T_ROOM f ON d.BUKKEN_ID = f.BUKKEN_ID AND d.ROOM_ID = f.ROOM_ID ")
                    sbSql.Append("LEFT JOIN ")
                    sbSql.Append("  M_KYS g ON d.KYS_ID = g.KYS_ID ")
                    sbSql.Append("LEFT JOIN ")
                    sbSql.Append("  (SELECT SUM(PAY_GAKU) AS PAY_GAKU, SUM(TAX_GAKU) AS TAX_GAKU, KEIYAKU_ID, KY_SEQ, PAY_MONTH FROM T_JISHA_PAY WHERE PAY_KBN = 100 AND DFG = 0")
                    ' Payments match an invoice on contract, KY_SEQ and the same year/month,
                    ' compared as 'yyyy/MM' text. Only PAY_KBN 100 rows with DFG 0 are summed.
                    sbSql.Append("    GROUP BY KEIYAKU_ID, KY_SEQ, PAY_MONTH) h ON c.KEIYAKU_ID = h.KEIYAKU_ID And c.KY_SEQ = h.KY_SEQ And FORMAT(c.SEIKYU_MONTH,'yyyy/MM') = FORMAT(h.PAY_MONTH,'yyyy/MM') ")

                    sbSql.Append("WHERE ")
                    sbSql.Append("  IMP_ID = @IMP_ID ")
                    sbSql.Append("AND ")
                    sbSql.Append("  a.SEQ_NO = @SEQ_NO ")
                    sbSql.Append("GROUP BY ")
                    ' PAY_GAKU and h.TAX_GAKU are in the GROUP BY, so the matched payment total is
                    ' subtracted once per group rather than summed per invoice line.
                    sbSql.Append("  BUKKEN_MEI, ROOM_NO, SEIKYU_MONTH, KYS_MEI, KESHIKOMIGAKU, a.NYUKIN_ID, PAY_GAKU, h.TAX_GAKU, g.KYS_ID ")
                    sbSql.Append("ORDER BY ")
                    sbSql.Append("  BUKKEN_MEI, ROOM_NO, SEIKYU_MONTH ")

                    dtImpResult = CommonMdl.CreateParamDataTable
                    Call CommonMdl.AddParamDataTable(dtImpResult, "@IMP_ID", SqlDbType.Int, _impID)
                    ' SEQ_NO comes from the selected top-grid row's colSEQ_NO cell and is bound as
                    ' SmallInt.
                    Call CommonMdl.AddParamDataTable(dtImpResult, "@SEQ_NO", SqlDbType.SmallInt, Me.dgvResult.CurrentRow.Cells("colSEQ_NO").Value)
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor   'カーソルの形状を変更

                    'データテーブルの取得
                    Dim dt As DataTable = CommonMdl.GetDataTable(sbSql.ToString, dtImpResult)
                    logger.Info(CommonMdl.mdlCommandTextWithParameters)

                    If dt.Rows.Count > 0 Then
                        Me.dgvImpNyukinm.DataSource = dt

                    Else
                        Call CommonMdl.ClearDataGridList(Me.dgvImpNyukinm.DataSource)
                        Call CommonMdl.ClearDataGridList(Me.dgvImpResult.DataSource)

                        Me.dgvImpNyukinm.Enabled = False

                        ' Leaves without clearing blnSearch2, so the bottom grid stays suppressed
                        ' until a later successful load.
                        Exit Sub

                    End If

                    Me.dgvImpNyukinm.ClearSelection()   '全選択解除
                    ' Same order as the top grid: clear the selection under the flag, then drop
                    ' the flag so selecting row 0 loads the bottom grid.
                    blnSearch2 = False
                    'カーソルInvalidパズル回避のため先頭行に再度カーソルフォーカス
                    Me.dgvImpNyukinm.Rows(0).Selected = True
                    Me.dgvImpNyukinm.Enabled = True

                    System.Windows.Forms.Cursor.Current = Cursors.Default   'カーソルの形状を元に戻す

                Catch ex As Exception
                    'Msg0028=*1の情報取得に失敗しました。<BR>失敗要因をログで確認してください。
                    msgLogic.DispMsg("E0028", _strDefaultFormText, "入金取込結果情報の取得")
                    logger.Error(ex.Message)
                    logger.Error(ex.StackTrace)

                    System.Windows.Forms.Cursor.Current = Cursors.Default   'カーソルの形状を元に戻す

                    ' A failed middle-grid query also empties the bottom grid.
                    Call CommonMdl.ClearDataGridList(Me.dgvImpResult.DataSource)

                End Try
            End If
        End If


    End Sub

    ''' <summary>
    ''' Fills dgvImpResult for the selected middle-grid row. It lists that payment's item lines (KBN
    ''' 1), then the contractor's own-payment lines for the same month (KBN 2).
    ''' </summary>
    Private Sub dgvImpNyukinm_SelectionChanged(sender As Object, e As EventArgs) Handles dgvImpNyukinm.SelectionChanged
        Dim msgLogic As New CommonMsg

        Dim sbSql As New StringBuilder
        Dim param As DataTable
        Dim dt As DataTable
        Dim strSql As String
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        If Not blnSearch2 Then
            If Me.dgvImpNyukinm.CurrentRow IsNot Nothing AndAlso Me.dgvImpNyukinm.CurrentRow.Selected Then
                Try
                    param = CommonMdl.CreateParamDataTable

                    sbSql.Append("SELECT ")
                    ' Item amounts include tax from T_SEIKYUM when present. The inner join to
                    ' T_SEIKYU keeps only lines whose invoice header exists.
                    sbSql.Append("  1 AS KBN, NYUKIN_ITEM_MEI, SEIKYU_GAKU + ISNULL(b.TAX_GAKU,0) AS SEIKYU_GAKU, a.NYUKIN_GAKU, c.NYUKIN_ITEM,FORMAT(d.SEIKYU_MONTH,'yyyy/MM') AS SEIKYU_MONTH ")
                    sbSql.Append("FROM ")
                    sbSql.Append("  T_NYUKINM a ")
                    sbSql.Append("LEFT JOIN ")
                    sbSql.Append("  T_SEIKYUM b ON a.SEIKYU_ID = b.SEIKYU_ID AND a.SEIKYU_SEQ_NO = b.SEQ_NO ")
                    sbSql.Append("LEFT JOIN ")
                    sbSql.Append("  M_NYUKIN_ITEM c ON b.NYUKIN_ITEM = c.NYUKIN_ITEM ")

                    sbSql.Append("INNER JOIN ")
                    sbSql.Append("  T_SEIKYU d ON a.SEIKYU_ID = d.SEIKYU_ID ")
                    sbSql.Append("WHERE ")
                    sbSql.Append("  NYUKIN_ID = @NYUKIN_ID ")
                    ' UNION ALL keeps rows that are identical in every column, so two identical item
                    ' lines both appear.
                    sbSql.Append("UNION ALL ")
                    sbSql.Append("SELECT ")
                    ' Own-payment lines are shown negated with tax, e.g. PAY_GAKU 3000 and
                    ' TAX_GAKU 300 give -3300 in both amount columns.
                    sbSql.Append("  2 AS KBN, NYUKIN_ITEM_MEI, - PAY_GAKU - ISNULL(TAX_GAKU,0) AS SEIKYU_GAKU, - (PAY_GAKU + ISNULL(TAX_GAKU,0)) AS NYUKIN_GAKU, NYUKIN_ITEM,FORMAT(PAY_MONTH,'yyyy/MM') AS SEIKYU_MONTH ")
                    sbSql.Append("FROM ")
                    sbSql.Append("  T_JISHA_PAY a ")
                    sbSql.Append("LEFT JOIN ")
                    sbSql.Append("  M_NYUKIN_ITEM b ON a.PAY_ITEM = b.NYUKIN_ITEM ")
                    sbSql.Append("WHERE ")
                    sbSql.Append("  PAY_KBN = 100 ")
                    sbSql.Append("AND ")
                    sbSql.Append("  PAYEE_ID = @PAYEE_ID ")
                    sbSql.Append("AND ")
                    sbSql.Append("  FORMAT(PAY_MONTH,'yyyy/MM') = @PAY_MONTH ")
                    sbSql.Append("AND ")
                    sbSql.Append("  a.DFG = 0")
                    ' The ORDER BY applies to the whole union, so all KBN 1 rows come before KBN 2
                    ' rows.
                    sbSql.Append(" ORDER BY KBN, NYUKIN_ITEM ")

                    Call CommonMdl.AddParamDataTable(param, "@NYUKIN_ID", SqlDbType.Int, Me.dgvImpNyukinm.CurrentRow.Cells("colNYUKIN_ID").Value)
                    ' @PAYEE_ID is filled from the middle grid's colKYS_ID, so own payments are
                    ' matched by contractor ID.
                    Call CommonMdl.AddParamDataTable(param, "@PAYEE_ID", SqlDbType.Int, Me.dgvImpNyukinm.CurrentRow.Cells("colKYS_ID").Value)
                    ' The month cell already holds 'yyyy/MM' text. It is parsed and reformatted to
                    ' the same shape and compared as VarChar against FORMAT(PAY_MONTH,'yyyy/MM').
                    ' A cell that cannot be parsed throws into the Catch below.
                    Call CommonMdl.AddParamDataTable(param, "@PAY_MONTH", SqlDbType.VarChar, Format(DateTime.Parse(Me.dgvImpNyukinm.CurrentRow.Cells("colSEIKYU_MONTH").Value), "yyyy/MM"))

                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

                    dt = CommonMdl.GetDataTable(sbSql.ToString, param)
                    strSql = CommonMdl.mdlCommandTextWithParameters
                    logger.Info(strSql)

                    If dt.Rows.Count > 0 Then
                        Me.dgvImpResult.DataSource = dt
                    Else
                        Call CommonMdl.ClearDataGridList(Me.dgvImpResult.DataSource)
                        msgLogic.DispMsg("I0001", "入金明細情報")
                        Me.dgvImpResult.Enabled = False
                        Return
                    End If

                    ' The bottom grid has no SelectionChanged handler, so no flag is needed around
                    ' this.
                    Me.dgvImpResult.ClearSelection() '全選択解除

                    Me.dgvImpResult.Enabled = True

                    System.Windows.Forms.Cursor.Current = Cursors.Default
                Catch ex As Exception

                    msgLogic.DispMsg("E0028", _strDefaultFormText, "入金明細情報の取得")
                    logger.Error(ex.StackTrace)

                    System.Windows.Forms.Cursor.Current = Cursors.Default

                    Call CommonMdl.ClearDataGridList(Me.dgvImpResult.DataSource)

                End Try

            End If
        End If


    End Sub

    ''' <summary>
    ''' On close, the parent is re-enabled and activated and its search re-runs; then its first
    ''' arrRow entry is set to -1.
    ''' </summary>
    Private Sub frmImpNyukin_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed
        Me._frmNyukinImp.Enabled = True
        Me._frmNyukinImp.Activate()
        Me._frmNyukinImp.btnSearch_Click(sender, e)
        Me._frmNyukinImp.arrRow(0) = -1    '行選択初期化
    End Sub

    ''' <summary>
    ''' Every toggle re-queries dgvResult, adding or removing the NYUKIN_TARGET 2 rows.
    ''' </summary>
    Private Sub chkTaisho_CheckedChanged(sender As Object, e As EventArgs) Handles chkTaisho.CheckedChanged
        Call getImpNyukinm()

    End Sub


End Class
