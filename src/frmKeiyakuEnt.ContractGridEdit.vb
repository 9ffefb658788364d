' Recalculates per-row tax and running totals in three grids, dgvKeiyakusha, dgvGyosha and
' dgvJikai, whenever a cell edit ends. Each CellEndEdit handler stores the edited position in the
' form-level colNo and rowNo, then branches on the column. Numeric columns are reformatted and
' range-checked. Column 2 decides from the tax category which of the rate and tax cells can be
' edited and fills in a default rate, and column 3 recomputes tax from the rate. Tax always comes
' from CalcTax on the row's amount and rate, shown through NumberFormat. After a change, each
' handler rebuilds its grid's total, and calc_dgvKeiyakusha and calc_dgvGyosha sum amount plus tax
' into a label.
Imports REMS.CommonFormat
Imports REMS.CommonMdl
Imports REMS.AppLogManager

Partial Public Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

#Region "d. 契約 - コントロール関連"
#Region "契約者情報一覧作成"
    ''' <summary>
    ''' dgvKeiyakushaでCellEndEdit発生時、税額と合計を求めて表示する
    ''' </summary>
    Private Sub dgvKeiyakusha_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKeiyakusha.CellEndEdit
        ' Holds the parsed column-7 value for the upper-limit check; if Decimal.TryParse fails it
        ' stays 0, so that value is never capped.
        Dim decLastValue As Decimal

        ' colNo and rowNo are form-level fields, not locals, so every branch below reads this
        ' grid's edited cell, and the other two grid handlers overwrite the same fields when they
        ' fire.
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        ' Columns 1, 4, 7 and 8 take numeric text; column 2 edits drive the tax-category rules and
        ' column 3 edits drive the rate rules. An edit in any other column ends with no formatting
        ' or recalculation.
        Select Case colNo
            Case 1, 4, 7, 8
                ' Detaches the KeyPress handler from this grid's editing control once an edit in a
                ' numeric column ends, so that handler stops receiving key presses from the
                ' control until it is attached again.
                RemoveHandler TextEditCtrl_dgvKeiyakusha.KeyPress, AddressOf TextEditCtrl_dgvKeiyakusha_KeyPress
                ' Visual Basic's IsNumeric also accepts grouped text such as "1,200", so an amount
                ' already formatted by NumberFormat still counts as numeric on a later edit.
                If IsNumeric(dgvKeiyakusha.Rows(rowNo).Cells(colNo).Value) Then
                    If colNo = 1 Or colNo = 4 Then
                        ' Formatting is skipped when retValue of the cell returns "0"; the total
                        ' is refreshed in both cases.
                        If retValue(dgvKeiyakusha.Rows(rowNo).Cells(colNo).Value) <> "0" Then dgvKeiyakusha.Rows(rowNo).Cells(colNo).Value = NumberFormat(dgvKeiyakusha.Rows(rowNo).Cells(colNo).Value)

                        ' 列の集計計算を実行
                        calc_dgvKeiyakusha()
                    End If

                    ' A column-1 edit recomputes tax only for category 2 or 3 with a nonzero rate;
                    ' for category 0 or 1 the tax cell is left untouched, and a blank amount
                    ' blanks the tax.
                    If colNo = 1 Then
                        If FncConvZeno(dgvKeiyakusha.Rows(rowNo).Cells("cmbKeiyakusha_Zeikubun").Value).Equals(2) Or
                           FncConvZeno(dgvKeiyakusha.Rows(rowNo).Cells("cmbKeiyakusha_Zeikubun").Value).Equals(3) Then
                            If Not com.FncConvZeno(dgvKeiyakusha.Rows(rowNo).Cells("cmbKeiyakusha_Zeiritsu").Value) = 0 Then
                                If Not String.IsNullOrWhiteSpace(dgvKeiyakusha.Rows(rowNo).Cells("txtKeiyakusha_Seikyugaku").Value) Then
                                    ' Example trace: category 2, a nonzero rate and amount
                                    ' "10,000" put NumberFormat(CalcTax(amount, rate)) into the
                                    ' tax cell, and the total that follows adds amount plus that
                                    ' tax for this row.
                                    dgvKeiyakusha.Rows(rowNo).Cells("txtKeiyakusha_Zeigaku").Value =
                                        NumberFormat(CalcTax(dgvKeiyakusha.Rows(rowNo).Cells("txtKeiyakusha_Seikyugaku").Value, dgvKeiyakusha.Rows(rowNo).Cells("cmbKeiyakusha_Zeiritsu").Value))
                                Else
                                    dgvKeiyakusha.Rows(rowNo).Cells("txtKeiyakusha_Zeigaku").Value = ""
                                End If
                            End If
                        End If

                        ' 列の集計計算を実行
                        calc_dgvKeiyakusha()
                    End If

                    ' Only column 7 gets an extra range check; column 8 passes on the numeric test
                    ' alone and column 4 is only reformatted.
                    If colNo = 7 Then
                        ' FncConvEmpty is applied before the blank test, so a cleared cell skips
                        ' both the cap and the decimal step.
                        If Not String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvKeiyakusha.Rows(rowNo).Cells(colNo).Value)) Then
                            ' The TryParse result is not checked; the value has already passed
                            ' IsNumeric. Example: 150 becomes 99 and 99.5 stays, and either is
                            ' then passed to fncFormatDecPoint with 1.
                            Decimal.TryParse(dgvKeiyakusha.Rows(rowNo).Cells(colNo).Value, decLastValue)

                            ' 上限値チェック
                            If decLastValue >= 100 Then dgvKeiyakusha.Rows(rowNo).Cells(colNo).Value = 99

                            ' 小数制限チェック
                            dgvKeiyakusha.Rows(rowNo).Cells(colNo).Value = com.fncFormatDecPoint(dgvKeiyakusha.Rows(rowNo).Cells(colNo).Value, 1)
                        End If
                    End If
                Else
                    ' Any non-numeric entry in columns 1, 4, 7 or 8, including a cleared cell,
                    ' blanks the row's amount and tax, and the grand total label is then
                    ' recalculated.
                    dgvKeiyakusha.Rows(rowNo).Cells("txtKeiyakusha_Seikyugaku").Value = ""
                    dgvKeiyakusha.Rows(rowNo).Cells("txtKeiyakusha_Zeigaku").Value = ""

                    ' 列の集計計算を実行
                    calc_dgvKeiyakusha()
                End If
            ' Column 2 sets which cells of the row are editable and may reset the rate; column 3
            ' only recomputes tax from the current rate.
            Case 2, 3
                If colNo = 2 Then
                    ' Category 0 or 1 clears and locks both the rate and the tax, so the row adds
                    ' only its amount to the total and a later rate edit cannot give it tax.
                    If FncConvZeno(dgvKeiyakusha.Rows(rowNo).Cells("cmbKeiyakusha_Zeikubun").Value).Equals(0) Or
                       FncConvZeno(dgvKeiyakusha.Rows(rowNo).Cells("cmbKeiyakusha_Zeikubun").Value).Equals(1) Then
                        dgvKeiyakusha.Rows(rowNo).Cells("cmbKeiyakusha_Zeiritsu").Value = ""
                        dgvKeiyakusha.Rows(rowNo).Cells("cmbKeiyakusha_Zeiritsu").ReadOnly = True
                        dgvKeiyakusha.Rows(rowNo).Cells("txtKeiyakusha_Zeigaku").Value = ""
                        dgvKeiyakusha.Rows(rowNo).Cells("txtKeiyakusha_Zeigaku").ReadOnly = True
                    ElseIf FncConvZeno(dgvKeiyakusha.Rows(rowNo).Cells("cmbKeiyakusha_Zeikubun").Value).Equals(3) Then
                        ' Category 3 clears and locks the rate but leaves the tax cell editable,
                        ' so tax on these rows is typed in by hand.
                        dgvKeiyakusha.Rows(rowNo).Cells("cmbKeiyakusha_Zeiritsu").Value = ""
                        dgvKeiyakusha.Rows(rowNo).Cells("cmbKeiyakusha_Zeiritsu").ReadOnly = True
                        dgvKeiyakusha.Rows(rowNo).Cells("txtKeiyakusha_Zeigaku").Value = ""
                        dgvKeiyakusha.Rows(rowNo).Cells("txtKeiyakusha_Zeigaku").ReadOnly = False
                    Else
                        ' Any other category, such as 2, resets the rate to _decDefaultTaxRate,
                        ' overwriting a rate chosen before, and unlocks both cells.
                        dgvKeiyakusha.Rows(rowNo).Cells("cmbKeiyakusha_Zeiritsu").Value = _decDefaultTaxRate
                        dgvKeiyakusha.Rows(rowNo).Cells("cmbKeiyakusha_Zeiritsu").ReadOnly = False
                        dgvKeiyakusha.Rows(rowNo).Cells("txtKeiyakusha_Zeigaku").Value = ""
                        dgvKeiyakusha.Rows(rowNo).Cells("txtKeiyakusha_Zeigaku").ReadOnly = False
                        ' Tax is recomputed only when both amount and rate are nonzero after
                        ' FncConvZeno; otherwise the tax stays blank from the line above.
                        If Not com.FncConvZeno(dgvKeiyakusha.Rows(rowNo).Cells("txtKeiyakusha_Seikyugaku").Value) = 0 Then
                            If Not com.FncConvZeno(dgvKeiyakusha.Rows(rowNo).Cells("cmbKeiyakusha_Zeiritsu").Value) = 0 Then
                                dgvKeiyakusha.Rows(rowNo).Cells("txtKeiyakusha_Zeigaku").Value =
                                    NumberFormat(CalcTax(dgvKeiyakusha.Rows(rowNo).Cells("txtKeiyakusha_Seikyugaku").Value, dgvKeiyakusha.Rows(rowNo).Cells("cmbKeiyakusha_Zeiritsu").Value))
                            End If
                        End If
                    End If

                    ' 列の集計計算を実行
                    calc_dgvKeiyakusha()
                End If

                If colNo = 3 Then
                    ' A rate that converts to zero blanks the tax whatever the category.
                    If com.FncConvZeno(dgvKeiyakusha.Rows(rowNo).Cells("cmbKeiyakusha_Zeiritsu").Value) = 0 Then
                        dgvKeiyakusha.Rows(rowNo).Cells("txtKeiyakusha_Zeigaku").Value = ""
                    Else
                        If Not com.FncConvZeno(dgvKeiyakusha.Rows(rowNo).Cells("txtKeiyakusha_Seikyugaku").Value) = 0 Then
                            ' Rows of category 0 or 1 never get tax here, which keeps this branch
                            ' consistent with the column-2 rule that locks their rate.
                            If Not FncConvZeno(dgvKeiyakusha.Rows(rowNo).Cells("cmbKeiyakusha_Zeikubun").Value).Equals(0) And
                            Not FncConvZeno(dgvKeiyakusha.Rows(rowNo).Cells("cmbKeiyakusha_Zeikubun").Value).Equals(1) Then
                                dgvKeiyakusha.Rows(rowNo).Cells("txtKeiyakusha_Zeigaku").Value =
                                    NumberFormat(CalcTax(dgvKeiyakusha.Rows(rowNo).Cells("txtKeiyakusha_Seikyugaku").Value, dgvKeiyakusha.Rows(rowNo).Cells("cmbKeiyakusha_Zeiritsu").Value))
                            End If
                        End If
                    End If

                    ' 列の集計計算を実行
                    calc_dgvKeiyakusha()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' dgvKeiyakusha列集計計算
    ''' </summary>
    Private Sub calc_dgvKeiyakusha()
        ' The local Decimal starts at 0 on every call, so the total is rebuilt from all rows
        ' rather than adjusted by the edited row alone.
        Dim decWork As Decimal

        ' 新規行を除いた最終行まで繰り返し処理
        For intRowIndex As Integer = 0 To dgvKeiyakusha.Rows.Count - 2
            ' Each row adds amount plus tax through FncConvZeno. The loop stops at Rows.Count - 2:
            ' three data rows plus the new-row placeholder give Count 4, so indices 0 to 2 are
            ' summed; with only the placeholder the loop runs zero times.
            decWork += com.FncConvZeno(dgvKeiyakusha.Rows(intRowIndex).Cells("txtKeiyakusha_Seikyugaku").Value) +
                com.FncConvZeno(dgvKeiyakusha.Rows(intRowIndex).Cells("txtKeiyakusha_Zeigaku").Value)
        Next intRowIndex

        ' "#,0" groups thousands and drops decimals, so 1234567.8 shows as "1,234,568" and a grid
        ' with no data rows shows "0".
        lblKeiyaku_Keiyakusha_Goukei.Text = Format(decWork, "#,0")
    End Sub
#End Region

#Region "業者情報一覧作成"
    ''' <summary>
    ''' dgvGyoshaでCellEndEdit発生時、税額と合計を求めて表示する
    ''' </summary>
    Private Sub dgvGyosha_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvGyosha.CellEndEdit
        ' These are the same shared colNo and rowNo fields the dgvKeiyakusha handler sets.
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        ' Only columns 1, 4 and 7 are numeric here, and column 7 gets no upper limit or decimal
        ' step, only the IsNumeric test and the handler detach.
        Select Case colNo
            Case 1, 4, 7
                RemoveHandler TextEditCtrl_dgvGyosha.KeyPress, AddressOf TextEditCtrl_dgvGyosha_KeyPress

                If IsNumeric(dgvGyosha.Rows(rowNo).Cells(colNo).Value) Then
                    If colNo = 1 Or colNo = 4 Then
                        ' The value is left as it is when retValue returns "0" and formatted
                        ' otherwise; the total is refreshed either way.
                        If retValue(dgvGyosha.Rows(rowNo).Cells(colNo).Value) <> "0" Then dgvGyosha.Rows(rowNo).Cells(colNo).Value = NumberFormat(dgvGyosha.Rows(rowNo).Cells(colNo).Value)

                        ' 列の集計計算を実行
                        calc_dgvGyosha()
                    End If

                    If colNo = 1 Then
                        ' Tax is computed from txtGyosha_Kingaku; the category and rate conditions
                        ' are the same as in the dgvKeiyakusha grid.
                        If FncConvZeno(dgvGyosha.Rows(rowNo).Cells("cmbGyosha_Zeikubun").Value).Equals(2) Or
                           FncConvZeno(dgvGyosha.Rows(rowNo).Cells("cmbGyosha_Zeikubun").Value).Equals(3) Then
                            If Not com.FncConvZeno(dgvGyosha.Rows(rowNo).Cells("cmbGyosha_Zeiritsu").Value) = 0 Then
                                If Not String.IsNullOrWhiteSpace(dgvGyosha.Rows(rowNo).Cells("txtGyosha_Kingaku").Value) Then
                                    dgvGyosha.Rows(rowNo).Cells("txtGyosha_Zeigaku").Value =
                                        NumberFormat(CalcTax(dgvGyosha.Rows(rowNo).Cells("txtGyosha_Kingaku").Value, dgvGyosha.Rows(rowNo).Cells("cmbGyosha_Zeiritsu").Value))
                                Else
                                    dgvGyosha.Rows(rowNo).Cells("txtGyosha_Zeigaku").Value = ""
                                End If
                            End If
                        End If

                        ' 列の集計計算を実行
                        calc_dgvGyosha()
                    End If
                Else
                    ' A non-numeric entry blanks the amount and tax, and the total is refreshed.
                    dgvGyosha.Rows(rowNo).Cells("txtGyosha_Kingaku").Value = ""
                    dgvGyosha.Rows(rowNo).Cells("txtGyosha_Zeigaku").Value = ""

                    ' 列の集計計算を実行
                    calc_dgvGyosha()
                End If
            Case 2, 3
                If colNo = 2 Then
                    ' Same three-way rule as dgvKeiyakusha: 0 or 1 locks rate and tax, 3 locks
                    ' only the rate, and any other category applies _decDefaultTaxRate and unlocks
                    ' both.
                    If FncConvZeno(dgvGyosha.Rows(rowNo).Cells("cmbGyosha_Zeikubun").Value).Equals(0) Or
                        FncConvZeno(dgvGyosha.Rows(rowNo).Cells("cmbGyosha_Zeikubun").Value).Equals(1) Then
                        dgvGyosha.Rows(rowNo).Cells("cmbGyosha_Zeiritsu").Value = ""
                        dgvGyosha.Rows(rowNo).Cells("cmbGyosha_Zeiritsu").ReadOnly = True
                        dgvGyosha.Rows(rowNo).Cells("txtGyosha_Zeigaku").Value = ""
                        dgvGyosha.Rows(rowNo).Cells("txtGyosha_Zeigaku").ReadOnly = True
                    ElseIf FncConvZeno(dgvGyosha.Rows(rowNo).Cells("cmbGyosha_Zeikubun").Value).Equals(3) Then
                        dgvGyosha.Rows(rowNo).Cells("cmbGyosha_Zeiritsu").Value = ""
                        dgvGyosha.Rows(rowNo).Cells("cmbGyosha_Zeiritsu").ReadOnly = True
                        dgvGyosha.Rows(rowNo).Cells("txtGyosha_Zeigaku").Value = ""
                        dgvGyosha.Rows(rowNo).Cells("txtGyosha_Zeigaku").ReadOnly = False
                    Else
                        dgvGyosha.Rows(rowNo).Cells("cmbGyosha_Zeiritsu").Value = _decDefaultTaxRate
                        dgvGyosha.Rows(rowNo).Cells("cmbGyosha_Zeiritsu").ReadOnly = False
                        dgvGyosha.Rows(rowNo).Cells("txtGyosha_Zeigaku").Value = ""
                        dgvGyosha.Rows(rowNo).Cells("txtGyosha_Zeigaku").ReadOnly = False
                        ' A recomputed tax needs both a nonzero amount and a nonzero default rate;
                        ' otherwise the tax cell stays blank.
                        If Not com.FncConvZeno(dgvGyosha.Rows(rowNo).Cells("txtGyosha_Kingaku").Value) = 0 Then
                            If Not com.FncConvZeno(dgvGyosha.Rows(rowNo).Cells("cmbGyosha_Zeiritsu").Value) = 0 Then
                                dgvGyosha.Rows(rowNo).Cells("txtGyosha_Zeigaku").Value =
                                    NumberFormat(CalcTax(dgvGyosha.Rows(rowNo).Cells("txtGyosha_Kingaku").Value, dgvGyosha.Rows(rowNo).Cells("cmbGyosha_Zeiritsu").Value))
                            End If
                        End If
                    End If

                    ' 列の集計計算を実行
                    calc_dgvGyosha()
                End If

                If colNo = 3 Then
                    ' A zero rate blanks the tax; a nonzero rate recomputes it only for rows with
                    ' an amount and a category other than 0 or 1.
                    If com.FncConvZeno(dgvGyosha.Rows(rowNo).Cells("cmbGyosha_Zeiritsu").Value) = 0 Then
                        dgvGyosha.Rows(rowNo).Cells("txtGyosha_Zeigaku").Value = ""
                    Else
                        If Not com.FncConvZeno(dgvGyosha.Rows(rowNo).Cells("txtGyosha_Kingaku").Value) = 0 Then
                            If Not FncConvZeno(dgvGyosha.Rows(rowNo).Cells("cmbGyosha_Zeikubun").Value).Equals(0) And
                            Not FncConvZeno(dgvGyosha.Rows(rowNo).Cells("cmbGyosha_Zeikubun").Value).Equals(1) Then
                                dgvGyosha.Rows(rowNo).Cells("txtGyosha_Zeigaku").Value =
                                    NumberFormat(CalcTax(dgvGyosha.Rows(rowNo).Cells("txtGyosha_Kingaku").Value, dgvGyosha.Rows(rowNo).Cells("cmbGyosha_Zeiritsu").Value))
                            End If
                        End If
                    End If

                    ' 列の集計計算を実行
                    calc_dgvGyosha()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' dgvGyoshaの金額列を集計計算
    ''' </summary>
    Private Sub calc_dgvGyosha()
        ' Starts from 0 on each call, so the label always reflects every current row.
        Dim decWork As Decimal

        ' 新規行を除いた最終行まで繰り返し処理
        For intRowIndex As Integer = 0 To dgvGyosha.Rows.Count - 2
            ' Sums amount plus tax over every row except the last, the same as calc_dgvKeiyakusha,
            ' with the result going to lblKeiyaku_Gyosha_Goukei.
            decWork += com.FncConvZeno(dgvGyosha.Rows(intRowIndex).Cells("txtGyosha_Kingaku").Value) +
                com.FncConvZeno(dgvGyosha.Rows(intRowIndex).Cells("txtGyosha_Zeigaku").Value)
        Next intRowIndex

        lblKeiyaku_Gyosha_Goukei.Text = Format(decWork, "#,0")
    End Sub
#End Region

#Region "次回作業情報一覧作成"
    ''' <summary>
    ''' dgvJikaiでCellEndEdit発生時、税額と合計を求めて表示する
    ''' </summary>
    Private Sub dgvJikai_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvJikai.CellEndEdit
        ' Used only for the column-7 upper-limit check; it stays 0 when parsing fails.
        Dim decLastValue As Decimal

        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        ' Uses the same column layout and rules as dgvKeiyakusha, including the column-7 cap, with
        ' the row's amount taken from txtJikai_Seikyugaku and totals rebuilt through
        ' calc_dgvJikai.
        Select Case colNo
            Case 1, 4, 7, 8
                ' Detaches this grid's own KeyPress handler from TextEditCtrl_dgvJikai when a
                ' numeric edit ends.
                RemoveHandler TextEditCtrl_dgvJikai.KeyPress, AddressOf TextEditCtrl_dgvJikai_KeyPress

                If IsNumeric(dgvJikai.Rows(rowNo).Cells(colNo).Value) Then
                    If colNo = 1 Or colNo = 4 Then
                        If retValue(dgvJikai.Rows(rowNo).Cells(colNo).Value) <> "0" Then dgvJikai.Rows(rowNo).Cells(colNo).Value = NumberFormat(dgvJikai.Rows(rowNo).Cells(colNo).Value)

                        ' 列の集計計算を実行
                        calc_dgvJikai()
                    End If

                    If colNo = 1 Then
                        ' Tax follows an amount edit only for category 2 or 3 with a nonzero rate,
                        ' and a blank amount blanks the tax.
                        If FncConvZeno(dgvJikai.Rows(rowNo).Cells("cmbJikai_Zeikubun").Value).Equals(2) Or
                           FncConvZeno(dgvJikai.Rows(rowNo).Cells("cmbJikai_Zeikubun").Value).Equals(3) Then
                            If Not com.FncConvZeno(dgvJikai.Rows(rowNo).Cells("cmbJikai_Zeiritsu").Value) = 0 Then
                                If Not String.IsNullOrWhiteSpace(dgvJikai.Rows(rowNo).Cells("txtJikai_Seikyugaku").Value) Then
                                    dgvJikai.Rows(rowNo).Cells("txtJikai_Zeigaku").Value =
                                        NumberFormat(CalcTax(dgvJikai.Rows(rowNo).Cells("txtJikai_Seikyugaku").Value, dgvJikai.Rows(rowNo).Cells("cmbJikai_Zeiritsu").Value))
                                Else
                                    dgvJikai.Rows(rowNo).Cells("txtJikai_Zeigaku").Value = ""
                                End If
                            End If
                        End If

                        ' 列の集計計算を実行
                        calc_dgvJikai()
                    End If

                    If colNo = 7 Then
                        If Not String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvJikai.Rows(rowNo).Cells(colNo).Value)) Then
                            ' Example: 250 is capped to 99 and 12.34 stays under the limit; both
                            ' are then passed to fncFormatDecPoint with 1.
                            Decimal.TryParse(dgvJikai.Rows(rowNo).Cells(colNo).Value, decLastValue)

                            ' 上限値チェック
                            If decLastValue >= 100 Then dgvJikai.Rows(rowNo).Cells(colNo).Value = 99

                            ' 小数制限チェック
                            dgvJikai.Rows(rowNo).Cells(colNo).Value = com.fncFormatDecPoint(dgvJikai.Rows(rowNo).Cells(colNo).Value, 1)
                        End If
                    End If
                Else
                    ' A non-numeric entry in columns 1, 4, 7 or 8 blanks the amount and tax, and
                    ' the total is then refreshed.
                    dgvJikai.Rows(rowNo).Cells("txtJikai_Seikyugaku").Value = ""
                    dgvJikai.Rows(rowNo).Cells("txtJikai_Zeigaku").Value = ""

                    ' 列の集計計算を実行
                    calc_dgvJikai()
                End If
            Case 2, 3
                If colNo = 2 Then
                    ' Category 0 or 1 locks rate and tax, 3 locks only the rate, and any other
                    ' category takes _decDefaultTaxRate and may get tax at once.
                    If FncConvZeno(dgvJikai.Rows(rowNo).Cells("cmbJikai_Zeikubun").Value).Equals(0) Or
                       FncConvZeno(dgvJikai.Rows(rowNo).Cells("cmbJikai_Zeikubun").Value).Equals(1) Then
                        dgvJikai.Rows(rowNo).Cells("cmbJikai_Zeiritsu").Value = ""
                        dgvJikai.Rows(rowNo).Cells("cmbJikai_Zeiritsu").ReadOnly = True
                        dgvJikai.Rows(rowNo).Cells("txtJikai_Zeigaku").Value = ""
                        dgvJikai.Rows(rowNo).Cells("txtJikai_Zeigaku").ReadOnly = True
                    ElseIf FncConvZeno(dgvJikai.Rows(rowNo).Cells("cmbJikai_Zeikubun").Value).Equals(3) Then
                        dgvJikai.Rows(rowNo).Cells("cmbJikai_Zeiritsu").Value = ""
                        dgvJikai.Rows(rowNo).Cells("cmbJikai_Zeiritsu").ReadOnly = True
                        dgvJikai.Rows(rowNo).Cells("txtJikai_Zeigaku").Value = ""
                        dgvJikai.Rows(rowNo).Cells("txtJikai_Zeigaku").ReadOnly = False
                    Else
                        dgvJikai.Rows(rowNo).Cells("cmbJikai_Zeiritsu").Value = _decDefaultTaxRate
                        dgvJikai.Rows(rowNo).Cells("cmbJikai_Zeiritsu").ReadOnly = False
                        dgvJikai.Rows(rowNo).Cells("txtJikai_Zeigaku").Value = ""
                        dgvJikai.Rows(rowNo).Cells("txtJikai_Zeigaku").ReadOnly = False
                        ' Tax is filled in only when both the amount and the default rate are
                        ' nonzero.
                        If Not com.FncConvZeno(dgvJikai.Rows(rowNo).Cells("txtJikai_Seikyugaku").Value) = 0 Then
                            If Not com.FncConvZeno(dgvJikai.Rows(rowNo).Cells("cmbJikai_Zeiritsu").Value) = 0 Then
                                dgvJikai.Rows(rowNo).Cells("txtJikai_Zeigaku").Value =
                                    NumberFormat(CalcTax(dgvJikai.Rows(rowNo).Cells("txtJikai_Seikyugaku").Value, dgvJikai.Rows(rowNo).Cells("cmbJikai_Zeiritsu").Value))
                            End If
                        End If
                    End If

                    ' 列の集計計算を実行
                    calc_dgvJikai()
                End If

                If colNo = 3 Then
                    ' A zero rate blanks the tax on any row.
                    If com.FncConvZeno(dgvJikai.Rows(rowNo).Cells("cmbJikai_Zeiritsu").Value) = 0 Then
                        dgvJikai.Rows(rowNo).Cells("txtJikai_Zeigaku").Value = ""
                    Else
                        If Not com.FncConvZeno(dgvJikai.Rows(rowNo).Cells("txtJikai_Seikyugaku").Value) = 0 Then
                            ' Rows of category 0 or 1 keep a blank tax even when a rate is
                            ' present.
                            If Not FncConvZeno(dgvJikai.Rows(rowNo).Cells("cmbJikai_Zeikubun").Value).Equals(0) And
                            Not FncConvZeno(dgvJikai.Rows(rowNo).Cells("cmbJikai_Zeikubun").Value).Equals(1) Then
                                dgvJikai.Rows(rowNo).Cells("txtJikai_Zeigaku").Value =
                                    NumberFormat(CalcTax(dgvJikai.Rows(rowNo).Cells("txtJikai_Seikyugaku").Value, dgvJikai.Rows(rowNo).Cells("cmbJikai_Zeiritsu").Value))
                            End If
                        End If
                    End If

                    ' 列の集計計算を実行
                    calc_dgvJikai()
                End If
        End Select
    End Sub

#End Region

#End Region

End Class
