' Handles editing in three grids (dgvMaitsuki_koujo, dgvKeiyaku_koujo, dgvKoshin_koujo) and a few
' header controls of frmSokinrule. Each grid has the same three handlers. CellEnter records the
' position and disables IME for columns 1 and 4. EditingControlShowing hooks a KeyPress filter
' onto the text editor, held in one field that all three grids share. CellEndEdit unhooks that
' filter, formats numbers and keeps the tax-rate and tax-amount cells consistent with the amount
' and tax category, calling CommonMdl.CalcTax. The form-level colNo and rowNo are overwritten by
' whichever grid fired last, and the other handlers format a fixed amount box and copy combo
' selections into labels.
Imports System.Linq.Expressions
Imports REMS.SokinLogicBase

Partial Public Class frmSokinrule
    Inherits Form

#Region "イベント"

    '  ***  右側を加算減算設定  ***

    Private Sub dgvMaitsuki_koujo_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMaitsuki_koujo.CellEndEdit
        ' A fresh Common is created per event only to reach FncConvEmpty and FncConvZeno, which
        ' turn the cell values into something safe to test before parsing.
        Dim c As Common = New Common()
        ' colNo and rowNo are form-level fields shared with CellEnter and with the other two
        ' grids, so they always hold the position of the most recent event from any grid.
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        Select Case colNo
            Case 1, 4
                ' Detaches the KeyPress filter that EditingControlShowing attached, so the reused
                ' editing control does not collect another copy of it each time editing starts.
                ' This removal only happens when editing ends in column 1 or 4.
                RemoveHandler TextEditCtrl_dgvMaitsuki_koujo.KeyPress, AddressOf TextEditCtrl_dgvMaitsuki_koujo_KeyPress

                ' 数字を編集している場合、3桁ごとにカンマ区切りの書式を設定する（本来数量はオートナンバーだが、将来機能変更のときを想定して入れておく）
                If Not String.IsNullOrWhiteSpace(dgvMaitsuki_koujo.Rows(rowNo).Cells(colNo).Value) Then
                    ' A non-numeric entry such as "12a" is cleared rather than kept, while "1234"
                    ' is passed to CommonFormat.NumberFormat for comma grouping. A blank cell
                    ' skips both branches and stays blank.
                    If IsNumeric(dgvMaitsuki_koujo.Rows(rowNo).Cells(colNo).Value) Then
                        dgvMaitsuki_koujo.Rows(rowNo).Cells(colNo).Value = CommonFormat.NumberFormat(dgvMaitsuki_koujo.Rows(rowNo).Cells(colNo).Value)
                    Else
                        dgvMaitsuki_koujo.Rows(rowNo).Cells(colNo).Value = ""
                    End If
                End If

                ' Only the amount column (1) triggers a tax recalculation here; column 4 is
                ' formatted but changes no other cell.
                If colNo = 1 Then
                    ' "控除額" に数値入力された場合、"消費税額" を自動計算する
                    If Not String.IsNullOrWhiteSpace(c.FncConvEmpty(dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Kozyo_Kozyo").Value).ToString) AndAlso
                            Not String.IsNullOrWhiteSpace(c.FncConvEmpty(dgvMaitsuki_koujo.Rows(rowNo).Cells("cmbMaitsuki_Kozyo_Zeiritsu").Value).ToString) Then
                        ' Decimal.Parse accepts the comma-grouped text written just above, so an
                        ' amount shown as 10,000 with rate 10 passes 10000 and 10 to CalcTax. The
                        ' result is shown with "#,#0", so 1234 appears as 1,234 and 0 as 0.
                        dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Kozyo_Zeigaku").Value = Format(CommonMdl.CalcTax(Decimal.Parse(dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Kozyo_Kozyo").Value.ToString), Integer.Parse(dgvMaitsuki_koujo.Rows(rowNo).Cells("cmbMaitsuki_Kozyo_Zeiritsu").Value.ToString)), "#,#0")
                    Else
                        ' If either the amount or the rate is blank, the tax amount is cleared so
                        ' that no stale value from an earlier amount is left behind.
                        dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Kozyo_Zeigaku").Value = ""
                    End If
                End If

            ' Column 2 is the tax category, and its value decides which tax cells may be edited
            ' and whether a rate is filled in.
            Case 2
                ' FncConvZeno turns the category into a number before it is compared with 0D and
                ' 1D, so a blank category is tested in the same way as any other value.
                If c.FncConvZeno(dgvMaitsuki_koujo.Rows(rowNo).Cells("cmbMaitsuki_Kozyo_Zeikubun").Value).Equals(0D) Or c.FncConvZeno(dgvMaitsuki_koujo.Rows(rowNo).Cells("cmbMaitsuki_Kozyo_Zeikubun").Value).Equals(1D) Then
                    ' ０や１（非課税・不課税）を選択した場合は "消費税率" と "消費税額" を空白にして変更不可能にする
                    dgvMaitsuki_koujo.Rows(rowNo).Cells("cmbMaitsuki_Kozyo_Zeiritsu").Value = ""
                    ' The lock stays on the cell until the category is changed again to a value
                    ' outside 0, 1 and 3, because only the Else branch sets ReadOnly back to
                    ' False.
                    dgvMaitsuki_koujo.Rows(rowNo).Cells("cmbMaitsuki_Kozyo_Zeiritsu").ReadOnly = True
                    dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Kozyo_Zeigaku").Value = ""
                    dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Kozyo_Zeigaku").ReadOnly = True
                ElseIf c.FncConvZeno(dgvMaitsuki_koujo.Rows(rowNo).Cells("cmbMaitsuki_Kozyo_Zeikubun").Value).Equals(3D) Then
                    '  3(内消費税)を選択時は消費税効果がないため消費税率を空白にし入力不可
                    dgvMaitsuki_koujo.Rows(rowNo).Cells("cmbMaitsuki_Kozyo_Zeiritsu").Value = ""
                    ' For category 3 the rate is cleared and locked like categories 0 and 1, but
                    ' the tax amount below is left editable, so it can only be entered by hand.
                    dgvMaitsuki_koujo.Rows(rowNo).Cells("cmbMaitsuki_Kozyo_Zeiritsu").ReadOnly = True
                    dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Kozyo_Zeigaku").Value = ""
                    dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Kozyo_Zeigaku").ReadOnly = False
                Else
                    ' A taxed category resets the rate to _decDefaultTaxRate, which overwrites any
                    ' rate the user chose earlier on this row.
                    dgvMaitsuki_koujo.Rows(rowNo).Cells("cmbMaitsuki_Kozyo_Zeiritsu").Value = _decDefaultTaxRate
                    dgvMaitsuki_koujo.Rows(rowNo).Cells("cmbMaitsuki_Kozyo_Zeiritsu").ReadOnly = False
                    ' The tax amount is cleared first, so it only ends up filled when the amount
                    ' and rate checks below both pass.
                    dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Kozyo_Zeigaku").Value = ""
                    dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Kozyo_Zeigaku").ReadOnly = False

                    ' This uses the rate just written above, so switching a row with an amount
                    ' already entered to a taxed category fills its tax amount at once.
                    If Not String.IsNullOrWhiteSpace(c.FncConvEmpty(dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Kozyo_Kozyo").Value).ToString) AndAlso
                            Not String.IsNullOrWhiteSpace(c.FncConvEmpty(dgvMaitsuki_koujo.Rows(rowNo).Cells("cmbMaitsuki_Kozyo_Zeiritsu").Value).ToString) Then
                        dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Kozyo_Zeigaku").Value = Format(CommonMdl.CalcTax(Decimal.Parse(dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Kozyo_Kozyo").Value.ToString), Integer.Parse(dgvMaitsuki_koujo.Rows(rowNo).Cells("cmbMaitsuki_Kozyo_Zeiritsu").Value.ToString)), "#,#0")
                    End If
                End If

            ' Column 3 is the rate. Changing it recalculates the tax from the current amount, and
            ' clearing either value clears the tax amount.
            Case 3
                If Not String.IsNullOrWhiteSpace(c.FncConvEmpty(dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Kozyo_Kozyo").Value).ToString) AndAlso
                       Not String.IsNullOrWhiteSpace(c.FncConvEmpty(dgvMaitsuki_koujo.Rows(rowNo).Cells("cmbMaitsuki_Kozyo_Zeiritsu").Value).ToString) Then
                    dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Kozyo_Zeigaku").Value = Format(CommonMdl.CalcTax(Decimal.Parse(dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Kozyo_Kozyo").Value.ToString), Integer.Parse(dgvMaitsuki_koujo.Rows(rowNo).Cells("cmbMaitsuki_Kozyo_Zeiritsu").Value.ToString)), "#,#0")
                Else
                    dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Kozyo_Zeigaku").Value = ""
                End If
        End Select

    End Sub
    ''' <summary>
    ''' CellEnter only records the position and switches input mode; it does not validate anything.
    ''' </summary>
    Private Sub dgvMaitsuki_koujo_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMaitsuki_koujo.CellEnter
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        Select Case e.ColumnIndex
            Case 1, 4
                ' IME is set on the whole grid, not on the cell. This handler only disables it, so
                ' the setting carries over to later cells in other columns.
                dgvMaitsuki_koujo.ImeMode = System.Windows.Forms.ImeMode.Disable
        End Select

    End Sub
    ''' <summary>
    ''' EditingControlShowing fires each time a cell editor is shown, for any column, before the
    ''' user types.
    ''' </summary>
    Private Sub dgvMaitsuki_koujo_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvMaitsuki_koujo.EditingControlShowing
        ' 数字のみ入力可

        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            ' The editor is stored in a field that all three grids share, and each grid's
            ' CellEndEdit later unhooks the handler through this same field.
            TextEditCtrl_dgvMaitsuki_koujo = CType(e.Control, DataGridViewTextBoxEditingControl)
            ' Combo-box editors fail the TypeOf test above, so only text cells get the KeyPress
            ' filter.
            AddHandler TextEditCtrl_dgvMaitsuki_koujo.KeyPress, AddressOf TextEditCtrl_dgvMaitsuki_koujo_KeyPress
        End If
    End Sub

    '  ***  左側を後払い敷金償却設定  ***
    Private Sub dgvKeiyaku_koujo_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKeiyaku_koujo.CellEndEdit
        ' Same flow as the dgvMaitsuki_koujo CellEndEdit, applied to the dgvKeiyaku_koujo columns
        ' of the same names.
        Dim c As Common = New Common()
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        Select Case colNo
            Case 1, 4
                ' Unhooks the filter through the shared TextEditCtrl_dgvMaitsuki_koujo field,
                ' which holds this grid's editor because this grid's EditingControlShowing stored
                ' it there.
                RemoveHandler TextEditCtrl_dgvMaitsuki_koujo.KeyPress, AddressOf TextEditCtrl_dgvMaitsuki_koujo_KeyPress

                ' 数字を編集している場合、3桁ごとにカンマ区切りの書式を設定する（本来数量はオートナンバーだが、将来機能変更のときを想定して入れておく）
                If Not String.IsNullOrWhiteSpace(dgvKeiyaku_koujo.Rows(rowNo).Cells(colNo).Value) Then
                    ' A non-numeric entry is cleared, a numeric one is comma-grouped, and a blank
                    ' one is left as it is.
                    If IsNumeric(dgvKeiyaku_koujo.Rows(rowNo).Cells(colNo).Value) Then
                        dgvKeiyaku_koujo.Rows(rowNo).Cells(colNo).Value = CommonFormat.NumberFormat(dgvKeiyaku_koujo.Rows(rowNo).Cells(colNo).Value)
                    Else
                        dgvKeiyaku_koujo.Rows(rowNo).Cells(colNo).Value = ""
                    End If
                End If

                If colNo = 1 Then
                    ' "控除額" に数値入力された場合、"消費税額" を自動計算する
                    If Not String.IsNullOrWhiteSpace(c.FncConvEmpty(dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Kozyo_Kozyo").Value).ToString) AndAlso
                            Not String.IsNullOrWhiteSpace(c.FncConvEmpty(dgvKeiyaku_koujo.Rows(rowNo).Cells("cmbKeiyaku_Kozyo_Zeiritsu").Value).ToString) Then
                        ' Same calculation as the other grids, e.g. an amount of 10,000 with rate
                        ' 10 becomes CalcTax(10000, 10), shown in "#,#0" form.
                        dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Kozyo_Zeigaku").Value = Format(CommonMdl.CalcTax(Decimal.Parse(dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Kozyo_Kozyo").Value.ToString), Integer.Parse(dgvKeiyaku_koujo.Rows(rowNo).Cells("cmbKeiyaku_Kozyo_Zeiritsu").Value.ToString)), "#,#0")
                    Else
                        dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Kozyo_Zeigaku").Value = ""
                    End If
                End If

            Case 2
                ' This grid compares the category with = against 0 and 1, where dgvMaitsuki_koujo
                ' uses Equals with decimal literals.
                If c.FncConvZeno(dgvKeiyaku_koujo.Rows(rowNo).Cells("cmbKeiyaku_Kozyo_Zeikubun").Value) = 0 Or c.FncConvZeno(dgvKeiyaku_koujo.Rows(rowNo).Cells("cmbKeiyaku_Kozyo_Zeikubun").Value) = 1 Then
                    ' ０や１（非課税・不課税）を選択した場合は "消費税率" と "消費税額" を空白にして変更不可能にする
                    dgvKeiyaku_koujo.Rows(rowNo).Cells("cmbKeiyaku_Kozyo_Zeiritsu").Value = ""
                    dgvKeiyaku_koujo.Rows(rowNo).Cells("cmbKeiyaku_Kozyo_Zeiritsu").ReadOnly = True
                    dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Kozyo_Zeigaku").Value = ""
                    dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Kozyo_Zeigaku").ReadOnly = True
                ElseIf c.FncConvZeno(dgvKeiyaku_koujo.Rows(rowNo).Cells("cmbKeiyaku_Kozyo_Zeikubun").Value) = 3 Then
                    '  3(内消費税)を選択時は消費税効果がないため消費税率を空白にし入力不可
                    dgvKeiyaku_koujo.Rows(rowNo).Cells("cmbKeiyaku_Kozyo_Zeiritsu").Value = ""
                    dgvKeiyaku_koujo.Rows(rowNo).Cells("cmbKeiyaku_Kozyo_Zeiritsu").ReadOnly = True
                    dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Kozyo_Zeigaku").Value = ""
                    ' As in the other grids, category 3 leaves the tax amount editable for manual
                    ' entry while the rate stays cleared and locked.
                    dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Kozyo_Zeigaku").ReadOnly = False
                Else
                    ' A taxed category resets the rate to the default and unlocks both tax cells,
                    ' then recalculates below if an amount is present.
                    dgvKeiyaku_koujo.Rows(rowNo).Cells("cmbKeiyaku_Kozyo_Zeiritsu").Value = _decDefaultTaxRate
                    dgvKeiyaku_koujo.Rows(rowNo).Cells("cmbKeiyaku_Kozyo_Zeiritsu").ReadOnly = False
                    dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Kozyo_Zeigaku").Value = ""
                    dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Kozyo_Zeigaku").ReadOnly = False

                    If Not String.IsNullOrWhiteSpace(c.FncConvEmpty(dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Kozyo_Kozyo").Value).ToString) AndAlso
                            Not String.IsNullOrWhiteSpace(c.FncConvEmpty(dgvKeiyaku_koujo.Rows(rowNo).Cells("cmbKeiyaku_Kozyo_Zeiritsu").Value).ToString) Then
                        dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Kozyo_Zeigaku").Value = Format(CommonMdl.CalcTax(Decimal.Parse(dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Kozyo_Kozyo").Value.ToString), Integer.Parse(dgvKeiyaku_koujo.Rows(rowNo).Cells("cmbKeiyaku_Kozyo_Zeiritsu").Value.ToString)), "#,#0")
                    End If
                End If

            Case 3
                ' A rate change recalculates the tax from the current amount, or clears it when
                ' either value is blank.
                If Not String.IsNullOrWhiteSpace(c.FncConvEmpty(dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Kozyo_Kozyo").Value).ToString) AndAlso
                       Not String.IsNullOrWhiteSpace(c.FncConvEmpty(dgvKeiyaku_koujo.Rows(rowNo).Cells("cmbKeiyaku_Kozyo_Zeiritsu").Value).ToString) Then
                    dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Kozyo_Zeigaku").Value = Format(CommonMdl.CalcTax(Decimal.Parse(dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Kozyo_Kozyo").Value.ToString), Integer.Parse(dgvKeiyaku_koujo.Rows(rowNo).Cells("cmbKeiyaku_Kozyo_Zeiritsu").Value.ToString)), "#,#0")
                Else
                    dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Kozyo_Zeigaku").Value = ""
                End If
        End Select

    End Sub
    Private Sub dgvKeiyaku_koujo_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKeiyaku_koujo.CellEnter
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        Select Case e.ColumnIndex
            Case 1, 4
                ' The grid-wide IME switch for the numeric columns 1 and 4, not restored by this
                ' handler.
                dgvKeiyaku_koujo.ImeMode = System.Windows.Forms.ImeMode.Disable
        End Select

    End Sub
    Private Sub dgvKeiyaku_koujo_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvKeiyaku_koujo.EditingControlShowing
        ' 数字のみ入力可

        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            ' Uses the same shared field as the other grids, so the last grid to open a text
            ' editor decides which control the next RemoveHandler acts on.
            TextEditCtrl_dgvMaitsuki_koujo = CType(e.Control, DataGridViewTextBoxEditingControl)
            AddHandler TextEditCtrl_dgvMaitsuki_koujo.KeyPress, AddressOf TextEditCtrl_dgvMaitsuki_koujo_KeyPress
        End If
    End Sub

    '  *** 更新料 ***
    Private Sub dgvKoshin_koujo_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKoshin_koujo.CellEndEdit
        ' Same flow again for dgvKoshin_koujo, using its own txtKoshin and cmbKoshin column names.
        Dim c As Common = New Common()
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        Select Case colNo
            Case 1, 4
                RemoveHandler TextEditCtrl_dgvMaitsuki_koujo.KeyPress, AddressOf TextEditCtrl_dgvMaitsuki_koujo_KeyPress

                ' 数字を編集している場合、3桁ごとにカンマ区切りの書式を設定する（本来数量はオートナンバーだが、将来機能変更のときを想定して入れておく）
                If Not String.IsNullOrWhiteSpace(dgvKoshin_koujo.Rows(rowNo).Cells(colNo).Value) Then
                    If IsNumeric(dgvKoshin_koujo.Rows(rowNo).Cells(colNo).Value) Then
                        ' The value is comma-grouped only after IsNumeric accepts it; other text
                        ' is cleared in the branch below.
                        dgvKoshin_koujo.Rows(rowNo).Cells(colNo).Value = CommonFormat.NumberFormat(dgvKoshin_koujo.Rows(rowNo).Cells(colNo).Value)
                    Else
                        dgvKoshin_koujo.Rows(rowNo).Cells(colNo).Value = ""
                    End If
                End If

                If colNo = 1 Then
                    ' "控除額" に数値入力された場合、"消費税額" を自動計算する
                    If Not String.IsNullOrWhiteSpace(c.FncConvEmpty(dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_Kozyo_Kozyo").Value).ToString) AndAlso
                            Not String.IsNullOrWhiteSpace(c.FncConvEmpty(dgvKoshin_koujo.Rows(rowNo).Cells("cmbKoshin_Kozyo_Zeiritsu").Value).ToString) Then
                        ' Recalculated only when both the amount and the rate are non-blank after
                        ' FncConvEmpty; otherwise the tax amount is cleared.
                        dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_Kozyo_Zeigaku").Value = Format(CommonMdl.CalcTax(Decimal.Parse(dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_Kozyo_Kozyo").Value.ToString), Integer.Parse(dgvKoshin_koujo.Rows(rowNo).Cells("cmbKoshin_Kozyo_Zeiritsu").Value.ToString)), "#,#0")
                    Else
                        dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_Kozyo_Zeigaku").Value = ""
                    End If
                End If

            Case 2
                ' Categories 0 and 1 clear and lock both the rate and the tax amount for this row.
                If c.FncConvZeno(dgvKoshin_koujo.Rows(rowNo).Cells("cmbKoshin_Kozyo_Zeikubun").Value) = 0 Or c.FncConvZeno(dgvKoshin_koujo.Rows(rowNo).Cells("cmbKoshin_Kozyo_Zeikubun").Value) = 1 Then
                    ' ０や１（非課税・不課税）を選択した場合は "消費税率" と "消費税額" を空白にして変更不可能にする
                    dgvKoshin_koujo.Rows(rowNo).Cells("cmbKoshin_Kozyo_Zeiritsu").Value = ""
                    dgvKoshin_koujo.Rows(rowNo).Cells("cmbKoshin_Kozyo_Zeiritsu").ReadOnly = True
                    dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_Kozyo_Zeigaku").Value = ""
                    dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_Kozyo_Zeigaku").ReadOnly = True
                ElseIf c.FncConvZeno(dgvKoshin_koujo.Rows(rowNo).Cells("cmbKoshin_Kozyo_Zeikubun").Value) = 3 Then
                    '  3(内消費税)を選択時は消費税効果がないため消費税率を空白にし入力不可
                    dgvKoshin_koujo.Rows(rowNo).Cells("cmbKoshin_Kozyo_Zeiritsu").Value = ""
                    dgvKoshin_koujo.Rows(rowNo).Cells("cmbKoshin_Kozyo_Zeiritsu").ReadOnly = True
                    dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_Kozyo_Zeigaku").Value = ""
                    ' Category 3 keeps the tax amount unlocked after clearing it, so a value can
                    ' only come from manual entry.
                    dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_Kozyo_Zeigaku").ReadOnly = False
                Else
                    ' Any other category restores the default rate and unlocks both cells before
                    ' recalculating.
                    dgvKoshin_koujo.Rows(rowNo).Cells("cmbKoshin_Kozyo_Zeiritsu").Value = _decDefaultTaxRate
                    dgvKoshin_koujo.Rows(rowNo).Cells("cmbKoshin_Kozyo_Zeiritsu").ReadOnly = False
                    dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_Kozyo_Zeigaku").Value = ""
                    dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_Kozyo_Zeigaku").ReadOnly = False

                    If Not String.IsNullOrWhiteSpace(c.FncConvEmpty(dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_Kozyo_Kozyo").Value).ToString) AndAlso
                            Not String.IsNullOrWhiteSpace(c.FncConvEmpty(dgvKoshin_koujo.Rows(rowNo).Cells("cmbKoshin_Kozyo_Zeiritsu").Value).ToString) Then
                        dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_Kozyo_Zeigaku").Value = Format(CommonMdl.CalcTax(Decimal.Parse(dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_Kozyo_Kozyo").Value.ToString), Integer.Parse(dgvKoshin_koujo.Rows(rowNo).Cells("cmbKoshin_Kozyo_Zeiritsu").Value.ToString)), "#,#0")
                    End If
                End If

            Case 3
                ' An edit of the rate recalculates from the current amount, and a blank amount or
                ' rate clears the tax amount.
                If Not String.IsNullOrWhiteSpace(c.FncConvEmpty(dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_Kozyo_Kozyo").Value).ToString) AndAlso
                       Not String.IsNullOrWhiteSpace(c.FncConvEmpty(dgvKoshin_koujo.Rows(rowNo).Cells("cmbKoshin_Kozyo_Zeiritsu").Value).ToString) Then
                    dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_Kozyo_Zeigaku").Value = Format(CommonMdl.CalcTax(Decimal.Parse(dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_Kozyo_Kozyo").Value.ToString), Integer.Parse(dgvKoshin_koujo.Rows(rowNo).Cells("cmbKoshin_Kozyo_Zeiritsu").Value.ToString)), "#,#0")
                Else
                    dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_Kozyo_Zeigaku").Value = ""
                End If
        End Select

    End Sub
    Private Sub dgvKoshin_koujo_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKoshin_koujo.CellEnter
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        Select Case e.ColumnIndex
            Case 1, 4
                ' Disables IME for the whole grid when entering a numeric column.
                dgvKoshin_koujo.ImeMode = System.Windows.Forms.ImeMode.Disable
        End Select

    End Sub
    Private Sub dgvKoshin_koujo_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvKoshin_koujo.EditingControlShowing
        ' 数字のみ入力可

        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            ' Stored in the shared editor field, so this grid's CellEndEdit can later find it and
            ' unhook the filter.
            TextEditCtrl_dgvMaitsuki_koujo = CType(e.Control, DataGridViewTextBoxEditingControl)
            AddHandler TextEditCtrl_dgvMaitsuki_koujo.KeyPress, AddressOf TextEditCtrl_dgvMaitsuki_koujo_KeyPress
        End If
    End Sub
    ''' <summary>
    ''' Validated runs after the text box loses focus and passes validation, so the comma form is
    ''' only shown once editing has finished.
    ''' </summary>
    Private Sub txtTeigaku_Validated(sender As Object, e As EventArgs) Handles txtTeigaku.Validated
        '  フォーカスを失った時点で数値型で変換できる場合、カンマをつけた値を入れる
        If IsNumeric(txtTeigaku.Text) Then
            ' IsNumeric has already accepted the text here. A value already grouped, such as
            ' "12,345", also passes and is rewritten unchanged.
            If Not String.IsNullOrWhiteSpace(txtTeigaku.Text) Then
                Dim d As Decimal = Decimal.Parse(txtTeigaku.Text)
                ' "#,0" groups thousands with no decimal places, so 1234567 becomes 1,234,567 and
                ' any fraction is rounded off.
                txtTeigaku.Text = d.ToString("#,0")
            End If
        Else
            ' Any text IsNumeric rejects, for example "abc", is cleared, so the box holds either a
            ' grouped number or nothing.
            txtTeigaku.Text = ""
        End If

    End Sub
    Private Sub cmbNyukintsuki_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbNyukintsuki.SelectedValueChanged
        ' The selected value is compared as a string, so the key 1 matches "1", which is what
        ' CStr(1) produces.
        Dim k As String = cmbNyukintsuki.SelectedValue.ToString
        ' Keys 1 to 5 show 8月 to 12月, e.g. 3 shows 10月. Any key other than 1 to 5 or -1 leaves the
        ' label unchanged.
        If k = CStr(1) Then
            lblNyukintsuki.Text = "8月"
        ElseIf k = CStr(2) Then
            lblNyukintsuki.Text = "9月"
        ElseIf k = CStr(3) Then
            lblNyukintsuki.Text = "10月"
        ElseIf k = CStr(4) Then
            lblNyukintsuki.Text = "11月"
        ElseIf k = CStr(5) Then
            lblNyukintsuki.Text = "12月"
        ElseIf k = CStr(-1) Then
            ' -1 clears the label, so it shows nothing when that key is selected.
            lblNyukintsuki.Text = ""
        End If
    End Sub
    Private Sub cmbSokintsuki_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbSokintsuki.SelectedValueChanged
        ' The same keys as cmbNyukintsuki, but each maps to the month before, e.g. 3 shows 9月 here
        ' against 10月 there.
        Dim k As String = cmbSokintsuki.SelectedValue.ToString
        If k = CStr(1) Then
            lblSokintsuki.Text = "7月"
        ElseIf k = CStr(2) Then
            lblSokintsuki.Text = "8月"
        ElseIf k = CStr(3) Then
            lblSokintsuki.Text = "9月"
        ElseIf k = CStr(4) Then
            lblSokintsuki.Text = "10月"
        ElseIf k = CStr(5) Then
            lblSokintsuki.Text = "11月"
        ElseIf k = CStr(-1) Then
            ' -1 clears the label, matching the handling in cmbNyukintsuki.
            lblSokintsuki.Text = ""
        End If
    End Sub
    Private Sub cmbNyukinhi_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbNyukinhi.SelectedValueChanged
        ' Copies the combo's display text, not its SelectedValue, into the label.
        lblNyukinhi.Text = cmbNyukinhi.Text
    End Sub
    Private Sub cmbSokinhi_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbSokinhi.SelectedValueChanged
        ' Copies the display text into the label, in the same way as for cmbNyukinhi.
        lblSokinhi.Text = cmbSokinhi.Text
    End Sub
    ''' <summary>
    ''' The row is located by Rows.Count - 1, not by e.RowIndex, so only the grid's last row has
    ''' cells 3 and 4 locked.
    ''' </summary>
    Private Sub dgvMaitsuki_koujo_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles dgvMaitsuki_koujo.RowsAdded
        '  新規行追加時は消費税額、控除額を算出するため手入力できないよう変更不可にする
        dgvMaitsuki_koujo.Rows(dgvMaitsuki_koujo.Rows.Count - 1).Cells(3).ReadOnly = True
        ' Cell 4 is locked in the same way as cell 3. The column-2 handler sets ReadOnly on the
        ' named tax-rate and tax-amount cells again when the category changes.
        dgvMaitsuki_koujo.Rows(dgvMaitsuki_koujo.Rows.Count - 1).Cells(4).ReadOnly = True

    End Sub

#End Region


End Class
