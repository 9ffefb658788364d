' Builds the settlement summary grid and fills default categories in the detail grids of the
' contract-cancellation form. When the summary tab is selected, the code rebuilds dgvIchiran from
' scratch by copying rows from six section grids in a fixed order, splitting amounts into charge
' and refund columns, and then appending a total row and the refund label. The CellValueChanged
' handlers are gated by the shared flags _blnFirst and, for two of the grids, intMode, and they
' pass the edited row to a SetDefaultValue method that writes a category only into blank cells.
' The RowsAdded handlers lock cells by position on each grid's last row.
Imports System.ComponentModel
Imports log4net

Partial Public Class frmKaiyakuEnt
    Inherits Form

    ''' <summary>
    ''' Compares SelectedIndex with the summary page's TabIndex property rather than with its index
    ''' in the tab control, so the list is built only while those two numbers agree. Nothing is kept
    ''' between visits: every selection of that page discards and rebuilds the whole list.
    ''' </summary>
    Private Sub tabSeisan_detail_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tabSeisan_detail.SelectedIndexChanged
        '明細一覧の作成

        If tabSeisan_detail.SelectedIndex = tabSeisangoukei.TabIndex Then

            ' Clearing first lets curRow start at 0 and match the index of each row added below.
            dgvIchiran.Rows.Clear()

            ' The list is enabled only when at least one of the six source grids has more than one
            ' row, even though sections ①, ② and ⑥ below copy every row they have.
            If dgvKaiyakutsuki.Rows.Count > 1 OrElse dgvKaiyakuhi.Rows.Count > 1 OrElse dgvAzukari.Rows.Count > 1 OrElse dgvMishu.Rows.Count > 1 OrElse dgvSeikyu.Rows.Count > 1 OrElse dgvKazyo.Rows.Count > 1 Then
                dgvIchiran.Enabled = True
            Else
                dgvIchiran.Enabled = False
            End If

            ' Counts the rows added so far, so after each Rows.Add it is the index of the row just
            ' added and every Cells write targets that row.
            Dim curRow As Integer = 0

            '①敷金・保証金の取り込み
            If dgvAzukari.Rows.Count = 0 Then
                ' An empty section still gets one row holding only its Lavender label, so each of
                ' the six sections always shows at least one row. With all six empty the list ends
                ' up with 8 rows: six labels, the blank separator and the total.
                dgvIchiran.Rows.Add()
                dgvIchiran.Rows(curRow).Cells("colNyukin_Class_ichiran").Value = "敷金・保証金"
                dgvIchiran.Rows(curRow).Cells("colNyukin_Class_ichiran").Style.BackColor = Color.Lavender
                curRow = curRow + 1
            Else
                ' Unlike sections ③ to ⑤, this loop copies every row of dgvAzukari, including the
                ' last one.
                For i As Integer = 0 To dgvAzukari.Rows.Count - 1
                    dgvIchiran.Rows.Add()
                    dgvIchiran.Rows(curRow).Cells("colNyukin_Class_ichiran").Value = "敷金・保証金"
                    dgvIchiran.Rows(curRow).Cells("colNyukin_Class_ichiran").Style.BackColor = Color.Lavender
                    dgvIchiran.Rows(curRow).Cells("colNyukin_Ichiran").Value = dgvAzukari.Rows(i).Cells("colNyukin_Azukari").Value
                    dgvIchiran.Rows(curRow).Cells("colHenkingaku_Ichiran").Value = dgvAzukari.Rows(i).Cells("colHenkingaku_Azukari").Value
                    ' A deposit only ever fills the refund columns. The total is the amount plus
                    ' its tax, e.g. 100000 + 0 gives 100000.
                    dgvIchiran.Rows(curRow).Cells("colHenkinzeigaku_Ichiran").Value = com.FncConvZeno(dgvAzukari.Rows(i).Cells("colZeigaku_Azukari").Value)
                    dgvIchiran.Rows(curRow).Cells("colHenkinzngaku_Ichiran").Value = com.FncConvZeno(dgvAzukari.Rows(i).Cells("colHenkingaku_Azukari").Value) + com.FncConvZeno(dgvAzukari.Rows(i).Cells("colZeigaku_Azukari").Value)
                    curRow = curRow + 1
                Next
            End If

            '②解約月以前の取り込み
            If dgvMishu.Rows.Count = 0 Then
                dgvIchiran.Rows.Add()
                dgvIchiran.Rows(curRow).Cells("colNyukin_Class_ichiran").Value = "解約月以前"
                dgvIchiran.Rows(curRow).Cells("colNyukin_Class_ichiran").Style.BackColor = Color.Lavender
                curRow = curRow + 1
            Else
                For i As Integer = 0 To dgvMishu.Rows.Count - 1
                    dgvIchiran.Rows.Add()
                    dgvIchiran.Rows(curRow).Cells("colNyukin_Class_ichiran").Value = "解約月以前"
                    dgvIchiran.Rows(curRow).Cells("colNyukin_Class_ichiran").Style.BackColor = Color.Lavender
                    ' FormattedValue copies the text the source cell displays rather than its
                    ' stored value, whereas sections ① and ⑥ copy Value.
                    dgvIchiran.Rows(curRow).Cells("colNyukin_Ichiran").Value = dgvMishu.Rows(i).Cells("colNyukin_Mishu").FormattedValue
                    ' The charge comes from the colZeikubun_Mishu cell as it stands. Tax is fixed
                    ' at 0, so the tax-included amount equals that charge once converted.
                    dgvIchiran.Rows(curRow).Cells("colSeikyugaku_Ichiran").Value = dgvMishu.Rows(i).Cells("colZeikubun_Mishu").Value
                    dgvIchiran.Rows(curRow).Cells("colSeikyuzeigaku_Ichiran").Value = 0D
                    dgvIchiran.Rows(curRow).Cells("colSeikyuzeikomigaku_Ichiran").Value = com.FncConvZeno(dgvMishu.Rows(i).Cells("colZeikubun_Mishu").Value)
                    curRow = curRow + 1
                Next
            End If

            '③解約月分を取り込み
            If dgvKaiyakutsuki.Rows.Count - 1 = 0 Then
                dgvIchiran.Rows.Add()
                dgvIchiran.Rows(curRow).Cells("colNyukin_Class_ichiran").Value = "解約月"
                dgvIchiran.Rows(curRow).Cells("colNyukin_Class_ichiran").Style.BackColor = Color.Lavender
                curRow = curRow + 1
            Else
                ' Stops at Count - 2, so the grid's last row is never copied, and a grid holding
                ' only that row gets the placeholder above. For example, with Count = 3, rows 0
                ' and 1 are copied.
                For i As Integer = 0 To dgvKaiyakutsuki.Rows.Count - 2
                    dgvIchiran.Rows.Add()
                    dgvIchiran.Rows(curRow).Cells("colNyukin_Class_ichiran").Value = "解約月"
                    dgvIchiran.Rows(curRow).Cells("colNyukin_Class_ichiran").Style.BackColor = Color.Lavender
                    dgvIchiran.Rows(curRow).Cells("colNyukin_Ichiran").Value = dgvKaiyakutsuki.Rows(i).Cells("colNyukin_Kaiyaku").FormattedValue
                    ' The sign of the charge picks the columns. For example, 5000 with tax 500
                    ' fills the charge columns as 5000, 500 and 5500, while -5000 with tax -500
                    ' fills the refund columns as -5000, -500 and -5500.
                    If com.FncConvZeno(dgvKaiyakutsuki.Rows(i).Cells("colSeikyugaku_Kaiyaku").Value) >= 0 Then
                        dgvIchiran.Rows(curRow).Cells("colSeikyugaku_Ichiran").Value = dgvKaiyakutsuki.Rows(i).Cells("colSeikyugaku_Kaiyaku").Value
                        dgvIchiran.Rows(curRow).Cells("colSeikyuzeigaku_Ichiran").Value = com.FncConvZeno(dgvKaiyakutsuki.Rows(i).Cells("colZeigaku_Kaiyaku").Value)
                        dgvIchiran.Rows(curRow).Cells("colSeikyuzeikomigaku_Ichiran").Value = com.FncConvZeno(dgvKaiyakutsuki.Rows(i).Cells("colSeikyugaku_Kaiyaku").Value) + com.FncConvZeno(dgvKaiyakutsuki.Rows(i).Cells("colZeigaku_Kaiyaku").Value)
                    Else
                        dgvIchiran.Rows(curRow).Cells("colHenkingaku_Ichiran").Value = dgvKaiyakutsuki.Rows(i).Cells("colSeikyugaku_Kaiyaku").Value
                        dgvIchiran.Rows(curRow).Cells("colHenkinzeigaku_Ichiran").Value = com.FncConvZeno(dgvKaiyakutsuki.Rows(i).Cells("colZeigaku_Kaiyaku").Value)
                        dgvIchiran.Rows(curRow).Cells("colHenkinzngaku_Ichiran").Value = com.FncConvZeno(dgvKaiyakutsuki.Rows(i).Cells("colSeikyugaku_Kaiyaku").Value) + com.FncConvZeno(dgvKaiyakutsuki.Rows(i).Cells("colZeigaku_Kaiyaku").Value)
                    End If
                    curRow = curRow + 1
                Next
            End If

            '④解約費の取り込み

            If dgvKaiyakuhi.Rows.Count - 1 = 0 Then
                dgvIchiran.Rows.Add()
                dgvIchiran.Rows(curRow).Cells("colNyukin_Class_ichiran").Value = "解約費"
                dgvIchiran.Rows(curRow).Cells("colNyukin_Class_ichiran").Style.BackColor = Color.Lavender
                curRow = curRow + 1
            Else
                ' Same rules as section ③: the last row is left out, and a non-negative amount
                ' goes to the charge columns while a negative one goes to the refund columns.
                For i As Integer = 0 To dgvKaiyakuhi.Rows.Count - 2
                    dgvIchiran.Rows.Add()
                    dgvIchiran.Rows(curRow).Cells("colNyukin_Class_ichiran").Value = "解約費"
                    dgvIchiran.Rows(curRow).Cells("colNyukin_Class_ichiran").Style.BackColor = Color.Lavender
                    dgvIchiran.Rows(curRow).Cells("colNyukin_Ichiran").Value = dgvKaiyakuhi.Rows(i).Cells("colNyukin_Kaiyakuhi").FormattedValue
                    If com.FncConvZeno(dgvKaiyakuhi.Rows(i).Cells("colSeikyugaku_Kaiyakuhi").Value) >= 0 Then
                        dgvIchiran.Rows(curRow).Cells("colSeikyugaku_Ichiran").Value = dgvKaiyakuhi.Rows(i).Cells("colSeikyugaku_Kaiyakuhi").Value
                        dgvIchiran.Rows(curRow).Cells("colSeikyuzeigaku_Ichiran").Value = com.FncConvZeno(dgvKaiyakuhi.Rows(i).Cells("colZeigaku_Kaiyakuhi").Value)
                        dgvIchiran.Rows(curRow).Cells("colSeikyuzeikomigaku_Ichiran").Value = com.FncConvZeno(dgvKaiyakuhi.Rows(i).Cells("colSeikyugaku_Kaiyakuhi").Value) + com.FncConvZeno(dgvKaiyakuhi.Rows(i).Cells("colZeigaku_Kaiyakuhi").Value)
                    Else
                        dgvIchiran.Rows(curRow).Cells("colHenkingaku_Ichiran").Value = dgvKaiyakuhi.Rows(i).Cells("colSeikyugaku_Kaiyakuhi").Value
                        dgvIchiran.Rows(curRow).Cells("colHenkinzeigaku_Ichiran").Value = com.FncConvZeno(dgvKaiyakuhi.Rows(i).Cells("colZeigaku_Kaiyakuhi").Value)
                        dgvIchiran.Rows(curRow).Cells("colHenkinzngaku_Ichiran").Value = com.FncConvZeno(dgvKaiyakuhi.Rows(i).Cells("colSeikyugaku_Kaiyakuhi").Value) + com.FncConvZeno(dgvKaiyakuhi.Rows(i).Cells("colZeigaku_Kaiyakuhi").Value)
                    End If
                    curRow = curRow + 1
                Next
            End If

            '⑤修繕費の取り込み

            If dgvSeikyu.Rows.Count - 1 = 0 Then
                dgvIchiran.Rows.Add()
                dgvIchiran.Rows(curRow).Cells("colNyukin_Class_ichiran").Value = "修繕費"
                dgvIchiran.Rows(curRow).Cells("colNyukin_Class_ichiran").Style.BackColor = Color.Lavender
                curRow = curRow + 1
            Else
                ' Same rules as sections ③ and ④, applied to dgvSeikyu.
                For i As Integer = 0 To dgvSeikyu.Rows.Count - 2
                    dgvIchiran.Rows.Add()
                    dgvIchiran.Rows(curRow).Cells("colNyukin_Class_ichiran").Value = "修繕費"
                    dgvIchiran.Rows(curRow).Cells("colNyukin_Class_ichiran").Style.BackColor = Color.Lavender
                    dgvIchiran.Rows(curRow).Cells("colNyukin_Ichiran").Value = dgvSeikyu.Rows(i).Cells("colNyukin_Seikyu").FormattedValue
                    If com.FncConvZeno(dgvSeikyu.Rows(i).Cells("colSeikyugaku_Seikyu").Value) >= 0 Then
                        dgvIchiran.Rows(curRow).Cells("colSeikyugaku_Ichiran").Value = dgvSeikyu.Rows(i).Cells("colSeikyugaku_Seikyu").Value
                        dgvIchiran.Rows(curRow).Cells("colSeikyuzeigaku_Ichiran").Value = com.FncConvZeno(dgvSeikyu.Rows(i).Cells("colZeigaku_Seikyu").Value)
                        dgvIchiran.Rows(curRow).Cells("colSeikyuzeikomigaku_Ichiran").Value = com.FncConvZeno(dgvSeikyu.Rows(i).Cells("colSeikyugaku_Seikyu").Value) + com.FncConvZeno(dgvSeikyu.Rows(i).Cells("colZeigaku_Seikyu").Value)
                    Else
                        dgvIchiran.Rows(curRow).Cells("colHenkingaku_Ichiran").Value = dgvSeikyu.Rows(i).Cells("colSeikyugaku_Seikyu").Value
                        dgvIchiran.Rows(curRow).Cells("colHenkinzeigaku_Ichiran").Value = com.FncConvZeno(dgvSeikyu.Rows(i).Cells("colZeigaku_Seikyu").Value)
                        dgvIchiran.Rows(curRow).Cells("colHenkinzngaku_Ichiran").Value = com.FncConvZeno(dgvSeikyu.Rows(i).Cells("colSeikyugaku_Seikyu").Value) + com.FncConvZeno(dgvSeikyu.Rows(i).Cells("colZeigaku_Seikyu").Value)
                    End If
                    curRow = curRow + 1
                Next
            End If

            '⑥過剰精算金の取り込み
            If dgvKazyo.Rows.Count = 0 Then
                ' Like sections ① and ②, the placeholder appears only when the grid has no rows at
                ' all, not when it holds a single row.
                dgvIchiran.Rows.Add()
                dgvIchiran.Rows(curRow).Cells("colNyukin_Class_ichiran").Value = "過剰金"
                dgvIchiran.Rows(curRow).Cells("colNyukin_Class_ichiran").Style.BackColor = Color.Lavender
                curRow = curRow + 1
            Else
                '⑥過剰精算金の取り込み
                For i As Integer = 0 To dgvKazyo.Rows.Count - 1
                    dgvIchiran.Rows.Add()
                    dgvIchiran.Rows(curRow).Cells("colNyukin_Class_ichiran").Value = "過剰金"
                    dgvIchiran.Rows(curRow).Cells("colNyukin_Class_ichiran").Style.BackColor = Color.Lavender
                    ' An excess payment fills only the refund columns, with its tax fixed at 0, so
                    ' its refund total is the converted colNyukingaku_Kazyo value.
                    dgvIchiran.Rows(curRow).Cells("colNyukin_Ichiran").Value = dgvKazyo.Rows(i).Cells("colNyukin_Kazyo").Value
                    dgvIchiran.Rows(curRow).Cells("colHenkingaku_Ichiran").Value = dgvKazyo.Rows(i).Cells("colNyukingaku_Kazyo").Value
                    dgvIchiran.Rows(curRow).Cells("colHenkinzeigaku_Ichiran").Value = 0D
                    dgvIchiran.Rows(curRow).Cells("colHenkinzngaku_Ichiran").Value = com.FncConvZeno(dgvKazyo.Rows(i).Cells("colNyukingaku_Kazyo").Value)
                    curRow = curRow + 1
                Next
            End If

            '合計
            Dim Seikyu_Gaku As Decimal = 0
            Dim Seikyu_Zeigaku As Decimal = 0
            Dim Kaiyaku_Gaku As Decimal = 0
            Dim Kaiyaku_Zeigaku As Decimal = 0

            ' Runs over every row built so far, placeholders included, and before the separator
            ' and total rows are added, so the totals never count themselves.
            For i As Integer = 0 To dgvIchiran.Rows.Count - 1
                Dim SeiGaku As Decimal
                Dim KaiGaku As Decimal
                '請求額合計
                SeiGaku = com.FncConvZeno(dgvIchiran.Rows(i).Cells("colSeikyugaku_Ichiran").Value)
                ' A blank cell counts as 0, and a negative charge is skipped together with its tax.
                If SeiGaku >= 0 Then
                    Seikyu_Gaku += SeiGaku
                    Seikyu_Zeigaku += com.FncConvZeno(dgvIchiran.Rows(i).Cells("colSeikyuzeigaku_Ichiran").Value)
                End If
                '解約額合計
                KaiGaku = com.FncConvZeno(dgvIchiran.Rows(i).Cells("colHenkingaku_Ichiran").Value)
                ' Rows from sections ③ to ⑤ with a negative amount go to the refund columns with
                ' their sign kept. They are credits to the tenant, so they are added to the refund
                ' total as their absolute value, with their tax alike.
                If KaiGaku >= 0 Then
                    Kaiyaku_Gaku += KaiGaku
                    Kaiyaku_Zeigaku += com.FncConvZeno(dgvIchiran.Rows(i).Cells("colHenkinzeigaku_Ichiran").Value)
                Else
                    ' The absolute-value rule also reaches rows from sections ① and ⑥ whenever
                    ' their copied refund amount is negative. For example, -5000 with tax -500
                    ' adds 5000 and 500.
                    Kaiyaku_Gaku -= KaiGaku
                    Kaiyaku_Zeigaku -= com.FncConvZeno(dgvIchiran.Rows(i).Cells("colHenkinzeigaku_Ichiran").Value)
                End If
            Next

            ' A blank separator row, with only its label cell colored Lavender, sits between the
            ' detail rows and the total.
            dgvIchiran.Rows.Add()
            dgvIchiran.Rows(curRow).Cells("colNyukin_Class_ichiran").Style.BackColor = Color.Lavender
            curRow = curRow + 1
            dgvIchiran.Rows.Add()
            ' Each tax-included total is recomputed here as amount plus tax, not summed from the
            ' per-row tax-included cells.
            dgvIchiran.Rows(curRow).Cells("colNyukin_Class_ichiran").Value = "合　計"
            dgvIchiran.Rows(curRow).Cells("colNyukin_Class_ichiran").Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgvIchiran.Rows(curRow).Cells("colSeikyugaku_Ichiran").Value = Seikyu_Gaku
            dgvIchiran.Rows(curRow).Cells("colSeikyuzeigaku_Ichiran").Value = Seikyu_Zeigaku
            dgvIchiran.Rows(curRow).Cells("colSeikyuzeikomigaku_Ichiran").Value = Seikyu_Gaku + Seikyu_Zeigaku
            dgvIchiran.Rows(curRow).Cells("colHenkingaku_Ichiran").Value = Kaiyaku_Gaku
            dgvIchiran.Rows(curRow).Cells("colHenkinzeigaku_Ichiran").Value = Kaiyaku_Zeigaku
            dgvIchiran.Rows(curRow).Cells("colHenkinzngaku_Ichiran").Value = Kaiyaku_Gaku + Kaiyaku_Zeigaku
            ' The whole-row PeachPuff style marks the total row, whose label cell receives no
            ' Lavender color.
            dgvIchiran.Rows(curRow).DefaultCellStyle.BackColor = Color.PeachPuff

            '返金額の計算
            Dim Azukarigaku As Decimal = (Kaiyaku_Gaku + Kaiyaku_Zeigaku) - (Seikyu_Gaku + Seikyu_Zeigaku)
            ' The refund is the refund total minus the charge total, both including tax. For
            ' example, 110000 - 33000 = 77000 is shown as "77,000". A result of zero or below
            ' leaves the label blank.
            If Azukarigaku > 0 Then
                lblHenkin_Gaku.Text = Format(Azukarigaku, "#,0")
            Else
                lblHenkin_Gaku.Text = ""
            End If

            ' Leaves no row highlighted after the rebuild.
            dgvIchiran.ClearSelection()

        End If


    End Sub

    ''' <summary>
    ''' The trigger is a change in the column of CurrentCell, the payment column. If no cell is current the
    ''' lookup throws. Like any other error here, it is shown in a message box and only the stack
    ''' trace is logged.
    ''' </summary>
    Private Sub dgvKaiyakutsuki_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKaiyakutsuki.CellValueChanged
        ' A logger is fetched on every call, keyed by the method name.
        Dim logger As ILog = LogManager.GetLogger(Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            '描画中は無視する
            If _blnFirst = False Then Exit Sub

            '入金区分が変更された場合、消費税区分・入金区分のデフォルト値を設定
            If dgvKaiyakutsuki.CurrentCell.ColumnIndex.Equals(dgvKaiyakutsuki.Columns("colNyukin_Kaiyaku").Index) AndAlso e.ColumnIndex = dgvKaiyakutsuki.CurrentCell.ColumnIndex Then
                ' e.RowIndex identifies the edited row, so the defaults land in the row whose
                ' payment cell changed.
                SetDefaultValueDgvKaiyakutsuki(e.RowIndex)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Each category is filled only when its cell is blank, so a value the user already chose is
    ''' kept. Writing a cell raises CellValueChanged for a column that is not the current one, so
    ''' this method does not run again.
    ''' </summary>
    Private Sub SetDefaultValueDgvKaiyakutsuki(curRow As Integer)
        '消費税区分のデフォルト値設定
        If String.IsNullOrWhiteSpace(dgvKaiyakutsuki.Rows(curRow).Cells("colZeikubun_Kaiyaku").Value) Then
            dgvKaiyakutsuki.Rows(curRow).Cells("colZeikubun_Kaiyaku").Value = 1
        End If

        '入金区分のデフォルト値設定
        If String.IsNullOrWhiteSpace(dgvKaiyakutsuki.Rows(curRow).Cells("colNyukinkubun_Kaiyaku").Value) Then
            dgvKaiyakutsuki.Rows(curRow).Cells("colNyukinkubun_Kaiyaku").Value = 2
        End If
    End Sub


    ''' <summary>
    ''' Same flow as the dgvKaiyakutsuki handler, including the failure when no cell is current.
    ''' Unlike the dgvSeikyu and dgvYanushi handlers, it does not check intMode.
    ''' </summary>
    Private Sub dgvKaiyakuhi_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKaiyakuhi.CellValueChanged
        Dim logger As ILog = LogManager.GetLogger(Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            '描画中は無視する
            If _blnFirst = False Then Exit Sub

            '入金区分が変更された場合、消費税区分・入金区分のデフォルト値を設定
            If dgvKaiyakuhi.CurrentCell.ColumnIndex.Equals(dgvKaiyakuhi.Columns("colNyukin_Kaiyakuhi").Index) AndAlso e.ColumnIndex = dgvKaiyakuhi.CurrentCell.ColumnIndex Then
                SetDefaultValueDgvKaiyakuhi(e.RowIndex)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps any category already set and fills blanks with 1 for the tax category and 2 for the
    ''' payment category, as for dgvKaiyakutsuki.
    ''' </summary>
    Private Sub SetDefaultValueDgvKaiyakuhi(curRow As Integer)
        '消費税区分のデフォルト値設定
        If String.IsNullOrWhiteSpace(dgvKaiyakuhi.Rows(curRow).Cells("colZeikubun_Kaiyakuhi").Value) Then
            dgvKaiyakuhi.Rows(curRow).Cells("colZeikubun_Kaiyakuhi").Value = 1
        End If

        '入金区分のデフォルト値設定
        If String.IsNullOrWhiteSpace(dgvKaiyakuhi.Rows(curRow).Cells("colNyukinkubun_Kaiyakuhi").Value) Then
            dgvKaiyakuhi.Rows(curRow).Cells("colNyukinkubun_Kaiyakuhi").Value = 2
        End If
    End Sub

    ''' <summary>
    ''' Defaults are applied only when intMode is 2 and _blnFirst is True, and only when the changed
    ''' cell is the current cell in the payment column.
    ''' </summary>
    Private Sub dgvSeikyu_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSeikyu.CellValueChanged
        Dim logger As ILog = LogManager.GetLogger(Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            '描画中は無視する
            If intMode <> 2 Then Exit Sub
            ' Both gates must pass. With intMode = 2 but _blnFirst = False, the handler returns
            ' without changes.
            If _blnFirst = False Then Exit Sub

            '入金区分が変更された場合、消費税区分・入金区分のデフォルト値を設定
            If dgvSeikyu.CurrentCell.ColumnIndex.Equals(dgvSeikyu.Columns("colNyukin_Seikyu").Index) AndAlso e.ColumnIndex = dgvSeikyu.CurrentCell.ColumnIndex Then
                SetDefaultValueDgvSeikyu(e.RowIndex)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace)
        End Try
    End Sub

    Private Sub SetDefaultValueDgvSeikyu(curRow As Integer)
        '消費税区分のデフォルト値設定
        If String.IsNullOrWhiteSpace(dgvSeikyu.Rows(curRow).Cells("colZeikubun_Seikyu").Value) Then
            dgvSeikyu.Rows(curRow).Cells("colZeikubun_Seikyu").Value = 1
        End If

        '入金区分のデフォルト値設定
        If String.IsNullOrWhiteSpace(dgvSeikyu.Rows(curRow).Cells("colNyukinkubun_Seikyu").Value) Then
            dgvSeikyu.Rows(curRow).Cells("colNyukinkubun_Seikyu").Value = 2
        End If
    End Sub


    ''' <summary>
    ''' Same gates as the dgvSeikyu handler. An error, including the one raised when no cell is
    ''' current, goes to a message box and its stack trace to the log.
    ''' </summary>
    Private Sub dgvYanushi_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvYanushi.CellValueChanged
        Dim logger As ILog = LogManager.GetLogger(Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            '描画中は無視する
            If intMode <> 2 Then Exit Sub
            If _blnFirst = False Then Exit Sub

            '入金区分が変更された場合、消費税区分・入金区分のデフォルト値を設定
            ' 再表示(行の読込)で値を設定したセルでも発生するため、変更されたのが現在のセルの場合のみ
            If dgvYanushi.CurrentCell.ColumnIndex.Equals(dgvYanushi.Columns("colNyukin_Yanushi").Index) AndAlso e.ColumnIndex = dgvYanushi.CurrentCell.ColumnIndex Then
                SetDefaultValueDgvYanushi(e.RowIndex)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace)
        End Try
    End Sub


    ''' <summary>
    ''' Fills only blank cells, with 1 for the tax category and 2 for the payment category. A cell
    ''' already holding a value, such as 3, is left alone.
    ''' </summary>
    Private Sub SetDefaultValueDgvYanushi(curRow As Integer)
        '消費税区分のデフォルト値設定
        If String.IsNullOrWhiteSpace(dgvYanushi.Rows(curRow).Cells("colZeikubun_Yanushi").Value) Then
            dgvYanushi.Rows(curRow).Cells("colZeikubun_Yanushi").Value = 1
        End If

        '入金区分のデフォルト値設定
        If String.IsNullOrWhiteSpace(dgvYanushi.Rows(curRow).Cells("colNyukinkubun_Yanushi").Value) Then
            dgvYanushi.Rows(curRow).Cells("colNyukinkubun_Yanushi").Value = 2
        End If
    End Sub

    ''' <summary>
    ''' Turns a cell value into an Integer: DBNull, Nothing and blank text all become 0, and
    ''' anything else goes to Integer.Parse. The callers shown in this file use com.FncConvZeno, not
    ''' this function.
    ''' </summary>
    Public Function FncConvZeno(pVal As Object) As Integer
        If pVal Is DBNull.Value Then
            pVal = 0
        End If
        If IsNothing(pVal) Then
            pVal = 0
        End If
        ' pVal is an Object passed where a String is expected, so it is converted to text first. A
        ' number such as 0 becomes "0", which is not whitespace.
        If String.IsNullOrWhiteSpace(pVal) Then
            pVal = 0
        End If

        ' Integer.Parse with default settings accepts only an optionally signed whole number. Text
        ' such as "1,000" or "12.5" throws FormatException, and the exception reaches the caller.
        FncConvZeno = Integer.Parse(pVal)
    End Function

#Region "RowStyle"
    ''' <summary>
    ''' Locks the cells at positions 3 and 4 of the grid's last row, whatever e.RowIndex reports, so
    ''' reordering the columns changes which cells become read-only.
    ''' </summary>
    Private Sub dgvKaiyakutsuki_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles dgvKaiyakutsuki.RowsAdded
        dgvKaiyakutsuki.Rows(dgvKaiyakutsuki.Rows.Count() - 1).Cells(3).ReadOnly = True
        dgvKaiyakutsuki.Rows(dgvKaiyakutsuki.Rows.Count() - 1).Cells(4).ReadOnly = True
    End Sub

    Private Sub dgvKaiyakuhi_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles dgvKaiyakuhi.RowsAdded
        dgvKaiyakuhi.Rows(dgvKaiyakuhi.Rows.Count() - 1).Cells(3).ReadOnly = True
        dgvKaiyakuhi.Rows(dgvKaiyakuhi.Rows.Count() - 1).Cells(4).ReadOnly = True
    End Sub

    Private Sub dgvSeikyu_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles dgvSeikyu.RowsAdded
        dgvSeikyu.Rows(dgvSeikyu.Rows.Count() - 1).Cells(3).ReadOnly = True
        dgvSeikyu.Rows(dgvSeikyu.Rows.Count() - 1).Cells(4).ReadOnly = True
    End Sub

    Private Sub dgvYanushi_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles dgvYanushi.RowsAdded
        dgvYanushi.Rows(dgvYanushi.Rows.Count() - 1).Cells(3).ReadOnly = True
        dgvYanushi.Rows(dgvYanushi.Rows.Count() - 1).Cells(4).ReadOnly = True
    End Sub

    ''' <summary>
    ''' Applies the same positional lock to the two koujo grids, which have no CellValueChanged
    ''' handler in this file.
    ''' </summary>
    Private Sub dgvKaiyakutsuki_koujo_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles dgvKaiyakutsuki_koujo.RowsAdded
        dgvKaiyakutsuki_koujo.Rows(dgvKaiyakutsuki_koujo.Rows.Count() - 1).Cells(3).ReadOnly = True
        dgvKaiyakutsuki_koujo.Rows(dgvKaiyakutsuki_koujo.Rows.Count() - 1).Cells(4).ReadOnly = True
    End Sub

    Private Sub dgvKaiyakuhi_koujo_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles dgvKaiyakuhi_koujo.RowsAdded
        dgvKaiyakuhi_koujo.Rows(dgvKaiyakuhi_koujo.Rows.Count() - 1).Cells(3).ReadOnly = True
        dgvKaiyakuhi_koujo.Rows(dgvKaiyakuhi_koujo.Rows.Count() - 1).Cells(4).ReadOnly = True
    End Sub

#End Region

End Class
