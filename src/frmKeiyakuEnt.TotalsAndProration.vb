' Supports a contract-entry form: it handles grid events, builds the payment summary lists,
' applies daily proration to the current-month charges, and runs a few summary queries. The dgvKys
' handlers share the colNo and rowNo fields and the TextEditCtrl_dgvKys field, and attach a
' KeyPress filter only while column 0 is being edited. Choosing the summary tab copies rows from
' dgvTougetsu, dgvYokutsuki and dgvKeiyakusha into dgvShokaiGoukei and adds a totals row. It then
' lists checked deposit rows in dgvShokaiAzukari and adds a net row. The proration button
' recomputes each dgvTougetsu amount through CalcHiwari, using the sCompanyInfo rounding settings.
' The query helpers build parameter tables with CreateParamDataTable and AddParamDataTable, run
' them through GetDataTable, and log mdlCommandTextWithParameters.
Imports System.ComponentModel
Imports System.Math
Imports System.Text
Imports log4net

Partial Public Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

    '----------------------------------------------
    ' 機能：dataGridView[粗利計算]セルの編集終了時に発生するイベント
    ' 引数：sender  ：呼び出し元オブジェクト
    '       e       ：発生時の詳細
    ' 戻値：void
    '----------------------------------------------
    Private Sub dgvKys_CellEndEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvKys.CellEndEdit

        ' colNo and rowNo are form-level fields that CellEnter also writes, so they always hold
        ' the cell most recently entered or left.
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        Select Case colNo
            Case 0
                ' Detaches the KeyPress filter that EditingControlShowing attached for column 0,
                ' so the filter is not still attached when another column is edited.
                RemoveHandler TextEditCtrl_dgvKys.KeyPress, AddressOf TextEditCtrl_dgvKys_KeyPress
        End Select

    End Sub

    '----------------------------------------------
    ' 機能：dataGridView[粗利計算]セルに入った時に発生するイベント
    ' 引数：sender  ：呼び出し元オブジェクト
    '       e       ：発生時の詳細
    ' 戻値：void
    '----------------------------------------------
    Private Sub dgvKys_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvKys.CellEnter

        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        Select Case e.ColumnIndex
            Case 0
                ' Column 0 is edited with the IME turned off, so keystrokes arrive as direct
                ' characters; every other column leaves the IME setting alone.
                dgvKys.ImeMode = ImeMode.Disable
            Case Else
                dgvKys.ImeMode = ImeMode.NoControl
        End Select

    End Sub

    '----------------------------------------------
    ' 機能：dataGridView[粗利計算]セルの入力の制御を行う時に発生するイベント
    ' 引数：sender  ：呼び出し元オブジェクト
    '       e       ：発生時の詳細
    ' 戻値：void
    '----------------------------------------------
    Private Sub dgvKys_EditingControlShowing(sender As Object, e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgvKys.EditingControlShowing
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            ' The editing control is kept in a field so that CellEndEdit can later remove the same
            ' KeyPress handler from it.
            Me.TextEditCtrl_dgvKys = CType(e.Control, DataGridViewTextBoxEditingControl)
            ' The handler is attached only for column 0; any earlier one is removed first.
            RemoveHandler TextEditCtrl_dgvKys.KeyPress, AddressOf TextEditCtrl_dgvKys_KeyPress
            ' The check uses the current cell's column rather than the event arguments, so the
            ' filter follows whichever cell started the edit.
            If dgvKys.CurrentCell.ColumnIndex = 0 Then
                AddHandler TextEditCtrl_dgvKys.KeyPress, AddressOf TextEditCtrl_dgvKys_KeyPress
            End If
        End If

    End Sub

    '----------------------------------------------
    ' 機能：一覧タブバー選択変更時に発生するイベント
    ' 引数：sender  ：呼び出し元オブジェクト
    '       e       ：発生時の詳細
    ' 戻値：void
    '----------------------------------------------
    Private Sub tabNyukin1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tabNyukin1.SelectedIndexChanged
        ' The selected page index is compared with tabShokai's TabIndex property, so the summary
        ' is rebuilt only when that property matches the page's position in tabNyukin1.
        Select Case tabNyukin1.SelectedIndex
            Case tabShokai.TabIndex
                ' n is the next row index in the grid being filled; it and all the Decimal totals
                ' start at zero, as VB initializes locals.
                Dim n As Integer
                Dim decSeikyuGakuGoukei As Decimal
                Dim decTaxGakuGoukei As Decimal
                Dim decZeiKomiGoukei As Decimal

                Dim decSeikyuGakuAzukari As Decimal
                Dim decTaxGakuAzukari As Decimal
                Dim decZeiKomiAzukari As Decimal

                Cursor.Current = Cursors.WaitCursor

                ' 一覧グリッドをクリア
                dgvShokaiGoukei.Rows.Clear()
                ' The loop stops at Rows.Count - 2, so it leaves out each grid's last row; when a
                ' grid has at most one row, the loop body never runs.
                For i As Integer = 0 To dgvTougetsu.Rows.Count - 2
                    ' 1行追加
                    dgvShokaiGoukei.Rows.Add()
                    dgvShokaiGoukei.Rows(n).Cells("txtNyukin_Shokai_Midashi").Value = "当月分"
                    If Not String.IsNullOrWhiteSpace(txtKeiyaku_kikan_from.Text) Then
                        ' Current-month rows show the contract start month as yyyy/MM; when the
                        ' start date is blank, the month cell is left empty.
                        dgvShokaiGoukei.Rows(n).Cells("txtNyukin_Shokai_Seikyu").Value = Format(txtKeiyaku_kikan_from.Value, "yyyy/MM")
                    Else
                        dgvShokaiGoukei.Rows(n).Cells("txtNyukin_Shokai_Seikyu").Value = ""
                    End If
                    dgvShokaiGoukei.Rows(n).Cells("txtNyukin_Shokai_Nyukin").Value = dgvTougetsu.Rows(i).Cells("cmbTougetsu_Nyukin").FormattedValue
                    dgvShokaiGoukei.Rows(n).Cells("txtNyukin_Shokai_Kingaku").Value = dgvTougetsu.Rows(i).Cells("txtTougetsu_Seikyugaku").Value
                    dgvShokaiGoukei.Rows(n).Cells("txtNyukin_Shokai_Zeigaku").Value = dgvTougetsu.Rows(i).Cells("txtTougetsu_Zeigaku").Value
                    ' The tax-included column is the amount plus the tax, each passed through
                    ' FncConvZeno first; for example, an amount of 10000 and a tax of 1000 give
                    ' 11000.
                    dgvShokaiGoukei.Rows(n).Cells("txtNyukin_Shokai_Zeikomi").Value = FncConvZeno(dgvTougetsu.Rows(i).Cells("txtTougetsu_Seikyugaku").Value) + FncConvZeno(dgvTougetsu.Rows(i).Cells("txtTougetsu_Zeigaku").Value)
                    ' These three running totals collect values from all three source grids and
                    ' feed the totals row and the net row below.
                    decSeikyuGakuGoukei += FncConvZeno(dgvTougetsu.Rows(i).Cells("txtTougetsu_Seikyugaku").Value)
                    decTaxGakuGoukei += FncConvZeno(dgvTougetsu.Rows(i).Cells("txtTougetsu_Zeigaku").Value)
                    decZeiKomiGoukei += FncConvZeno(dgvTougetsu.Rows(i).Cells("txtTougetsu_Seikyugaku").Value) + FncConvZeno(dgvTougetsu.Rows(i).Cells("txtTougetsu_Zeigaku").Value)
                    n += 1
                Next
                For i As Integer = 0 To dgvYokutsuki.Rows.Count - 2
                    ' 1行追加
                    dgvShokaiGoukei.Rows.Add()
                    dgvShokaiGoukei.Rows(n).Cells("txtNyukin_Shokai_Midashi").Value = "翌月分"
                    If Not String.IsNullOrWhiteSpace(txtKeiyaku_kikan_from.Text) Then
                        ' Next-month rows show the start month plus one. The value is turned into
                        ' a string and parsed back, so the result relies on the current culture's
                        ' date format.
                        dgvShokaiGoukei.Rows(n).Cells("txtNyukin_Shokai_Seikyu").Value = Format(DateTime.Parse(CStr(txtKeiyaku_kikan_from.Value.Value)).AddMonths(1), "yyyy/MM")
                    Else
                        dgvShokaiGoukei.Rows(n).Cells("txtNyukin_Shokai_Seikyu").Value = ""
                    End If
                    dgvShokaiGoukei.Rows(n).Cells("txtNyukin_Shokai_Nyukin").Value = dgvYokutsuki.Rows(i).Cells("cmbYokutsuki_Nyukin").FormattedValue
                    dgvShokaiGoukei.Rows(n).Cells("txtNyukin_Shokai_Kingaku").Value = dgvYokutsuki.Rows(i).Cells("txtYokutsuki_Seikyugaku").Value
                    dgvShokaiGoukei.Rows(n).Cells("txtNyukin_Shokai_Zeigaku").Value = dgvYokutsuki.Rows(i).Cells("txtYokutsuki_Zeigaku").Value
                    dgvShokaiGoukei.Rows(n).Cells("txtNyukin_Shokai_Zeikomi").Value = FncConvZeno(dgvYokutsuki.Rows(i).Cells("txtYokutsuki_Seikyugaku").Value) + FncConvZeno(dgvYokutsuki.Rows(i).Cells("txtYokutsuki_Zeigaku").Value)
                    decSeikyuGakuGoukei += FncConvZeno(dgvYokutsuki.Rows(i).Cells("txtYokutsuki_Seikyugaku").Value)
                    decTaxGakuGoukei += FncConvZeno(dgvYokutsuki.Rows(i).Cells("txtYokutsuki_Zeigaku").Value)
                    decZeiKomiGoukei += FncConvZeno(dgvYokutsuki.Rows(i).Cells("txtYokutsuki_Seikyugaku").Value) + FncConvZeno(dgvYokutsuki.Rows(i).Cells("txtYokutsuki_Zeigaku").Value)
                    n += 1
                Next
                For i As Integer = 0 To dgvKeiyakusha.Rows.Count - 2
                    ' 1行追加
                    dgvShokaiGoukei.Rows.Add()
                    dgvShokaiGoukei.Rows(n).Cells("txtNyukin_Shokai_Midashi").Value = "契約分"
                    If Not String.IsNullOrWhiteSpace(txtKeiyaku_kikan_from.Text) Then
                        ' AddMonths(0) leaves the month unchanged, so contract rows show the same
                        ' month as the current-month rows.
                        dgvShokaiGoukei.Rows(n).Cells("txtNyukin_Shokai_Seikyu").Value = Format(DateTime.Parse(CStr(txtKeiyaku_kikan_from.Value.Value)).AddMonths(0), "yyyy/MM")
                    Else
                        dgvShokaiGoukei.Rows(n).Cells("txtNyukin_Shokai_Seikyu").Value = ""
                    End If
                    dgvShokaiGoukei.Rows(n).Cells("txtNyukin_Shokai_Nyukin").Value = dgvKeiyakusha.Rows(i).Cells("cmbKeiyakusha_Nyukin").FormattedValue
                    dgvShokaiGoukei.Rows(n).Cells("txtNyukin_Shokai_Kingaku").Value = dgvKeiyakusha.Rows(i).Cells("txtKeiyakusha_Seikyugaku").Value
                    dgvShokaiGoukei.Rows(n).Cells("txtNyukin_Shokai_Zeigaku").Value = dgvKeiyakusha.Rows(i).Cells("txtKeiyakusha_Zeigaku").Value
                    dgvShokaiGoukei.Rows(n).Cells("txtNyukin_Shokai_Zeikomi").Value = FncConvZeno(dgvKeiyakusha.Rows(i).Cells("txtKeiyakusha_Seikyugaku").Value) + FncConvZeno(dgvKeiyakusha.Rows(i).Cells("txtKeiyakusha_Zeigaku").Value)
                    decSeikyuGakuGoukei += FncConvZeno(dgvKeiyakusha.Rows(i).Cells("txtKeiyakusha_Seikyugaku").Value)
                    decTaxGakuGoukei += FncConvZeno(dgvKeiyakusha.Rows(i).Cells("txtKeiyakusha_Zeigaku").Value)
                    decZeiKomiGoukei += FncConvZeno(dgvKeiyakusha.Rows(i).Cells("txtKeiyakusha_Seikyugaku").Value) + FncConvZeno(dgvKeiyakusha.Rows(i).Cells("txtKeiyakusha_Zeigaku").Value)
                    n += 1
                Next
                ' 合計行の追加
                dgvShokaiGoukei.Rows.Add()
                ' The totals row always follows the copied rows, even when all three grids are
                ' empty, in which case it shows zeros. Its LightCyan background sets it apart from
                ' the data rows.
                dgvShokaiGoukei.Rows(n).Cells("txtNyukin_Shokai_Midashi").Value = "合計"
                dgvShokaiGoukei.Rows(n).Cells("txtNyukin_Shokai_Seikyu").Value = ""
                dgvShokaiGoukei.Rows(n).Cells("txtNyukin_Shokai_Nyukin").Value = ""
                dgvShokaiGoukei.Rows(n).Cells("txtNyukin_Shokai_Kingaku").Value = decSeikyuGakuGoukei
                dgvShokaiGoukei.Rows(n).Cells("txtNyukin_Shokai_Zeigaku").Value = decTaxGakuGoukei
                dgvShokaiGoukei.Rows(n).Cells("txtNyukin_Shokai_Zeikomi").Value = decZeiKomiGoukei
                dgvShokaiGoukei.Rows(n).DefaultCellStyle.BackColor = Color.LightCyan

                ' 預り金一覧グリッドをクリア
                dgvShokaiAzukari.Rows.Clear()
                ' n is reused as the row index for the deposit grid, so it must be reset before
                ' that grid is filled.
                n = 0

                For i As Integer = 0 To dgvKeiyakusha.Rows.Count - 2
                    ' Only contract rows whose deposit checkbox holds a non-DBNull true value are
                    ' listed; their amounts go into separate deposit totals.
                    If Not IsDBNull(dgvKeiyakusha.Rows(i).Cells("chkKeiyakusha_Azukari").Value) AndAlso
                        CBool(dgvKeiyakusha.Rows(i).Cells("chkKeiyakusha_Azukari").Value) Then
                        ' 1行追加
                        dgvShokaiAzukari.Rows.Add()
                        dgvShokaiAzukari.Rows(n).Cells("txtNyukin_Shokai_Azukari_Midashi").Value = "預り金"
                        dgvShokaiAzukari.Rows(n).Cells("txtNyukin_Shokai_Azukari_Nyukin").Value = dgvKeiyakusha.Rows(i).Cells("cmbKeiyakusha_Nyukin").FormattedValue
                        dgvShokaiAzukari.Rows(n).Cells("txtNyukin_Shokai_Azukari_Kingaku").Value = dgvKeiyakusha.Rows(i).Cells("txtKeiyakusha_Seikyugaku").Value
                        dgvShokaiAzukari.Rows(n).Cells("txtNyukin_Shokai_Azukari_Zeigaku").Value = dgvKeiyakusha.Rows(i).Cells("txtKeiyakusha_Zeigaku").Value
                        dgvShokaiAzukari.Rows(n).Cells("txtNyukin_Shokai_Azukari_Zeikomigaku").Value = FncConvZeno(dgvKeiyakusha.Rows(i).Cells("txtKeiyakusha_Seikyugaku").Value) + FncConvZeno(dgvKeiyakusha.Rows(i).Cells("txtKeiyakusha_Zeigaku").Value)
                        decSeikyuGakuAzukari += FncConvZeno(dgvKeiyakusha.Rows(i).Cells("txtKeiyakusha_Seikyugaku").Value)
                        decTaxGakuAzukari += FncConvZeno(dgvKeiyakusha.Rows(i).Cells("txtKeiyakusha_Zeigaku").Value)
                        decZeiKomiAzukari += FncConvZeno(dgvKeiyakusha.Rows(i).Cells("txtKeiyakusha_Seikyugaku").Value) + FncConvZeno(dgvKeiyakusha.Rows(i).Cells("txtKeiyakusha_Zeigaku").Value)

                        n += 1
                    End If
                Next
                ' When no contract row is marked as a deposit, one placeholder deposit row is
                ' added. Its amounts are the still-zero deposit totals, so the net row always has
                ' a row above it.
                If n = 0 Then
                    dgvShokaiAzukari.Rows.Add()
                    dgvShokaiAzukari.Rows(n).Cells("txtNyukin_Shokai_Azukari_Midashi").Value = "預り金"
                    dgvShokaiAzukari.Rows(n).Cells("txtNyukin_Shokai_Azukari_Kingaku").Value = decSeikyuGakuAzukari
                    dgvShokaiAzukari.Rows(n).Cells("txtNyukin_Shokai_Azukari_Zeigaku").Value = decTaxGakuAzukari
                    dgvShokaiAzukari.Rows(n).Cells("txtNyukin_Shokai_Azukari_Zeikomigaku").Value = decZeiKomiAzukari

                    n += 1
                End If
                ' The net row subtracts the deposit totals from the grand totals; for example, a
                ' grand total of 110000 with deposits of 10000 shows 100000.
                dgvShokaiAzukari.Rows.Add()
                dgvShokaiAzukari.Rows(n).Cells("txtNyukin_Shokai_Azukari_Midashi").Value = "差引合計"
                dgvShokaiAzukari.Rows(n).Cells("txtNyukin_Shokai_Azukari_Kingaku").Value = decSeikyuGakuGoukei - decSeikyuGakuAzukari
                dgvShokaiAzukari.Rows(n).Cells("txtNyukin_Shokai_Azukari_Zeigaku").Value = decTaxGakuGoukei - decTaxGakuAzukari
                dgvShokaiAzukari.Rows(n).Cells("txtNyukin_Shokai_Azukari_Zeikomigaku").Value = decZeiKomiGoukei - decZeiKomiAzukari
                dgvShokaiAzukari.Rows(n).DefaultCellStyle.BackColor = Color.LightCyan
                ' Brings the main tab control to the payment page so that the rebuilt lists are
                ' shown.
                tabMain.SelectedTab = tabNyukin
                tabNyukin1.SelectedTab = tabShokai
                ' Clears the default selection so that no row is highlighted when the lists
                ' appear.
                dgvShokaiGoukei.ClearSelection()
                dgvShokaiAzukari.ClearSelection()
                Cursor.Current = Cursors.Default
        End Select
    End Sub

    '----------------------------------------------
    ' 機能：一覧クリック時に発生するイベント
    ' 引数：sender  ：呼び出し元オブジェクト
    '       e       ：発生時の詳細
    ' 戻値：void
    '----------------------------------------------
    Private Sub dgvGyosha_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvGyosha.CellContentClick
        Dim i As DataGridViewCell
        Dim r As DataGridViewRow

        i = dgvGyosha.CurrentCell
        r = dgvGyosha.CurrentRow
        Dim _isLast As Boolean = False

        ' Only a click in column 8 opens the selection form; clicks in other columns do nothing.
        If i.ColumnIndex = 8 Then
            ' _isLast is true when the clicked row is the grid's last row, at index Rows.Count -
            ' 1.
            If dgvGyosha.Rows.Count - 1 = dgvGyosha.CurrentRow.Index Then
                _isLast = True
            End If

            ' frmGyousha receives this form, the row index and the last-row flag. It is shown
            ' modelessly, so Show returns at once.
            Dim n As New frmGyousha(Me, 0, 1, r.Index, _isLast)
            n.Owner = Me
            n.Show()
            ' Disabling this form blocks further input here while the other form is open; nothing
            ' in this method re-enables it.
            Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' 業者選択画面より呼ばれるメソッド 取得した情報を設定する
    ''' </summary>
    ''' <param name="intKbn"></param>
    ''' <param name="_intRow"></param>
    ''' <param name="_blnAdd"></param>
    Public Sub setGyosha(intKbn As Integer, _intRow As Integer, ByVal _blnAdd As Boolean)
        ' Only intKbn 1 is handled; any other value leaves the grid unchanged.
        Select Case intKbn
            Case 1 '操作ボタン選択
                '追加の場合
                If _blnAdd Then
                    ' When _blnAdd is set, a row is appended and stamped with the current time.
                    ' _intRow must then point at that new row, because the cells below are written
                    ' by index.
                    dgvGyosha.Rows.Add()
                    Dim dtimes As DateTime = DateTime.Now
                    dgvGyosha.Rows(_intRow).Cells("txtGyosha_Jikkou").Value = dtimes
                End If

                ' The ID and name are copied from the shared sGyoshaMst record, so it must already
                ' hold the chosen entry when this method is called.
                dgvGyosha.Rows(_intRow).Cells("txtGyosha_Shiharai").Value = sGyoshaMst.GYSID
                dgvGyosha.Rows(_intRow).Cells("txtGyosha_Shiharaisaki").Value = sGyoshaMst.GYSMei

        End Select

    End Sub


    ''' <summary>
    ''' Fetches the ID and name for one related-vendor ID, limited to rows whose DFG is 0.
    ''' Integer.Parse throws when the ID text is empty or not a whole number.
    ''' </summary>
    Private Function getGyosha(_KANREN_GYS_ID As String) As DataTable
        Dim log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim sql As New StringBuilder
        Dim dtb As DataTable

        sql.Append("SELECT KANREN_GYS_ID,KANREN_GYS_MEI ")
        sql.Append("  FROM M_KANREN_GYS ")
        sql.Append(" WHERE KANREN_GYS_ID = @KANREN_GYS_ID ")
        sql.Append("   AND DFG = " & 0)

        Dim _SqlCmd As DataTable = CreateParamDataTable()
        AddParamDataTable(_SqlCmd, "@KANREN_GYS_ID", SqlDbType.Int, Integer.Parse(_KANREN_GYS_ID))

        dtb = GetDataTable(sql.ToString(), _SqlCmd)
        ' The command text with its parameters is logged after GetDataTable has run.
        log.Info(mdlCommandTextWithParameters)

        Return dtb

    End Function

    ''' <summary>
    ''' Prorates each current-month charge by the share of days from the contract start to the end
    ''' of that month, then shows the new grand total.
    ''' </summary>
    Private Sub btnHiwari_Click(sender As Object, e As EventArgs) Handles btnHiwari.Click

        Dim mc As New Common

        ' 契約開始日
        If String.IsNullOrWhiteSpace(txtKeiyaku_kikan_from.Text) Then
            comMsg.DispMsg("E0002", _strDefaultFormText, "契約開始日")
            txtKeiyaku_kikan_from.Focus()
            Exit Sub
        End If

        ' Formatting to yyyy/MM/dd and parsing back drops any time part, so the day counts below
        ' are whole numbers.
        Dim pStartDate As Date = Date.Parse(Format(txtKeiyaku_kikan_from.Value, "yyyy/MM/dd"))
        Dim pMonthFirstDate As Date = New Date(pStartDate.Year, pStartDate.Month, 1)
        ' The month's last day is the first day of the next month minus one day, which handles
        ' months of any length.
        Dim pMonthLastDate As Date = pMonthFirstDate.AddMonths(1).AddDays(-1)

        ' Both counts include the first and last days. For example, a start on the 20th of a
        ' 30-day month gives a month length of 30 and a prorated count of 11.
        Dim pDateCnt As Double = (pMonthLastDate - pMonthFirstDate).TotalDays + 1
        Dim pHiwariDateCnt As Double = (pMonthLastDate - pStartDate).TotalDays + 1
        ' Label3 shows the prorated day count that the calculation used.
        Label3.Text = "日数:" & pHiwariDateCnt

        Dim decGakuGoukei As Decimal
        For i As Integer = 0 To dgvTougetsu.Rows.Count - 2
            ' 契約日途中精算区分=「日割計算なし」の場合は計算しない
            If FncConvZeno(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_tekiyokbn").Value).Equals(1) Then Continue For

            '② 「請求金額」印字項目があれば、日割計算を行う
            If mc.FncConvZeno(dgvTougetsu.Rows(i).Cells("hidTougetsu_Seikyugaku").Value) <> 0 Then
                ' The hidden amount is used when it is nonzero, so repeated clicks prorate from it
                ' rather than from the visible amount that was already prorated. When it is zero,
                ' the visible amount itself is prorated.
                dgvTougetsu.Rows(i).Cells("txtTougetsu_Seikyugaku").Value = CalcHiwari(mc.FncConvZeno(dgvTougetsu.Rows(i).Cells("hidTougetsu_Seikyugaku").Value), pDateCnt, pHiwariDateCnt)
            Else
                dgvTougetsu.Rows(i).Cells("txtTougetsu_Seikyugaku").Value = CalcHiwari(mc.FncConvZeno(dgvTougetsu.Rows(i).Cells("txtTougetsu_Seikyugaku").Value), pDateCnt, pHiwariDateCnt)
            End If

            '③ 「請求金額（内税）」印字項目があれば、日割計算を行う
            If mc.FncConvZeno(dgvTougetsu.Rows(i).Cells("hidTougetsu_Zeigaku").Value) <> 0 Then
                ' Tax is prorated the same way as the amount, on its own, so amount and tax are
                ' each rounded separately.
                dgvTougetsu.Rows(i).Cells("txtTougetsu_Zeigaku").Value = CalcHiwari(mc.FncConvZeno(dgvTougetsu.Rows(i).Cells("hidTougetsu_Zeigaku").Value), pDateCnt, pHiwariDateCnt)
            Else
                dgvTougetsu.Rows(i).Cells("txtTougetsu_Zeigaku").Value = CalcHiwari(mc.FncConvZeno(dgvTougetsu.Rows(i).Cells("txtTougetsu_Zeigaku").Value), pDateCnt, pHiwariDateCnt)
            End If

            ' Rows skipped by the day-proration check never reach this line, so they add nothing
            ' to the displayed total.
            decGakuGoukei += mc.FncConvZeno(dgvTougetsu.Rows(i).Cells("txtTougetsu_Seikyugaku").Value) + mc.FncConvZeno(dgvTougetsu.Rows(i).Cells("txtTougetsu_Zeigaku").Value)

        Next

        '合計金額の設定
        lblMaitsuki_Tougetsu_Goukei.Text = Format(decGakuGoukei, "#,0")

    End Sub

    ''' <summary>
    ''' 日割り額を算出する（小数点第１位四捨五入） 
    ''' </summary>
    ''' <param name="Kingaku"></param>
    ''' <param name="pDateCnt"></param>
    ''' <param name="pHiwariDateCnt"></param>
    Private Function CalcHiwari(Kingaku As Decimal, pDateCnt As Integer, pHiwariDateCnt As Integer) As Decimal

        ' The result starts at zero, so an unrecognized rounding mode returns 0. The Double day
        ' counts from the caller are narrowed into the Integer parameters, and since they are
        ' whole numbers they keep their values.
        CalcHiwari = 0D

        Select Case sCompanyInfo.Dailycalchasukbn
            Case 0:
                '0:切り捨て
                CalcHiwari = Floor(CDbl(Kingaku * (pHiwariDateCnt / pDateCnt) / (10 ^ sCompanyInfo.Dailycalcketa))) * (10 ^ sCompanyInfo.Dailycalcketa)
            Case 1:
                '1:四捨五入
                CalcHiwari = Round(CDbl(Kingaku * (pHiwariDateCnt / pDateCnt) / (10 ^ sCompanyInfo.Dailycalcketa)), MidpointRounding.AwayFromZero) * (10 ^ sCompanyInfo.Dailycalcketa)
            Case 2:
                '2:切り上げ
                CalcHiwari = Ceiling(CDbl(Kingaku * (pHiwariDateCnt / pDateCnt) / (10 ^ sCompanyInfo.Dailycalcketa))) * (10 ^ sCompanyInfo.Dailycalcketa)
        End Select

    End Function

    Private Sub txtKeiyaku_kikan_to_Validating(sender As Object, e As CancelEventArgs) Handles txtKeiyaku_kikan_to.Validating
        ' A filled end date sets the planned notice date to two months earlier, and DateTime.Parse
        ' throws if the text is not a date. A blank end date copies the blank text instead.
        If Not txtKeiyaku_kikan_to.Text.Equals("") Then
            txtRenew_notice_yotei_date.Text = DateTime.Parse(txtKeiyaku_kikan_to.Text).AddMonths(-2)
        Else
            txtRenew_notice_yotei_date.Text = txtKeiyaku_kikan_to.Text
        End If
    End Sub


    ''' <summary>
    ''' 相殺の合算値を取得するSQL文を抽出
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="_seq"></param>
    ''' <param name="_kyseq"></param>
    ''' <returns></returns>
    Private Function getSosaiSum(command As SqlClient.SqlCommand, _seq As Decimal, _kyseq As Integer) As DataTable
        Dim log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim sql As New StringBuilder
        Dim dtb As DataTable

        ' Because the query aggregates with no GROUP BY, it always returns one row, and ISNULL
        ' turns an empty match into zeros.
        sql.Append("SELECT ISNULL(SUM(SEIKYU_GAKU),0) AS SOSAI_GAKU ")
        sql.Append("      ,ISNULL(SUM(TAX_GAKU),0) AS SOSAI_TAX ")
        sql.Append("  FROM T_SEIKYU,T_SEIKYUM ")
        sql.Append(" WHERE T_SEIKYU.SEIKYU_ID = T_SEIKYUM.SEIKYU_ID ")
        sql.Append("   AND KEIYAKU_ID = @KEIYAKU_ID ")
        sql.Append("   AND KY_SEQ     = @KY_SEQ")
        sql.Append("   AND T_SEIKYUM.NYUKIN_KBN IN (" & 6 & ", " & 98 & ") ")

        Dim _SqlCmd As DataTable = CreateParamDataTable()
        AddParamDataTable(_SqlCmd, "@KEIYAKU_ID", SqlDbType.Decimal, _seq)
        AddParamDataTable(_SqlCmd, "@KY_SEQ", SqlDbType.SmallInt, _kyseq)

        dtb = GetDataTable(command, sql.ToString(), _SqlCmd)
        log.Info(mdlCommandTextWithParameters)

        Return dtb

    End Function

    ''' <summary>
    ''' 請求データより金額を抽出するSQL文を作成
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="_dcmSeikyuid"></param>
    ''' <returns></returns>
    Private Function getSeikyuSum(command As SqlClient.SqlCommand, _dcmSeikyuid As Decimal) As DataTable
        Dim log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim sql As New StringBuilder
        Dim dtb As DataTable

        sql.Append("SELECT ISNULL(SUM(SEIKYU_GAKU),0) AS SEIKYU_GAKU ")
        sql.Append("      ,ISNULL(SUM(TAX_GAKU),0) AS TAX_GAKU ")
        sql.Append("  FROM T_SEIKYUM ")
        ' WHERE 0 = 0 lets every later condition begin with AND.
        sql.Append(" WHERE 0 = 0 ")
        sql.Append("   AND SEIKYU_ID = @SEIKYU_ID ")
        sql.Append("   AND T_SEIKYUM.NYUKIN_KBN NOT IN (" & 6 & ", " & 98 & ") ")

        Dim _SqlCmd As DataTable = CreateParamDataTable()
        ' The Decimal ID is sent as an Int parameter, so it must fit in that range.
        AddParamDataTable(_SqlCmd, "@SEIKYU_ID", SqlDbType.Int, _dcmSeikyuid)

        dtb = GetDataTable(command, sql.ToString(), _SqlCmd)
        log.Info(mdlCommandTextWithParameters)

        Return dtb

    End Function

End Class
