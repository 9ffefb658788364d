' Reacts to finished cell edits in the dgvYokutsuki and dgvTougetsu grids of frmKeiyakuEnt. Each
' handler stores the edited column and row in the form-level fields colNo and rowNo, branches on
' the column index, and rewrites other cells of the same row: number formatting, tax rate and tax
' cells, read-only flags and free-rent dates. An edit in column 0 of dgvYokutsuki also pushes its
' cmbYokutsuki_Nyukin value into the second-to-last row of dgvTougetsu and dgvJikaiMaitsuki, and
' into dgvMaitsuki when chkNyukin allows, recording the filled row indexes in the shared rowIndex
' array. After the branch the calc_ routines are called so the totals follow the edit. Exceptions
' are shown in a message box and logged, so they do not propagate out of the grid event.
Option Explicit On

Imports System.ComponentModel

Partial Public Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

    'О╦л╘╗╘кйсяб▓╩гч╩гтоИ╬╓к╘┐╖╧жАж┬╝д┴╒╩╦а╓к╘╖╟╗╕а╓к╘                                                  'УЬф─8╞№╩г▀ко╡╝ня╝н


    'О╦йсяб▓╩гч╩гтоАО═лД▓╩цд╩лментиоАоАО═
    Private Sub dgvYokutsuki_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvYokutsuki.CellEndEdit

        ' The logger is named after the current method, so its entries are grouped under
        ' dgvYokutsuki_CellEndEdit.
        Dim log As log4net.ILog =
       log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        'о═дпй╪лмеуеэе╩б╝лптсэ╬╓
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        Try

            ' Columns that no case lists, such as 5, 6 and 8 and up, go straight to the total
            ' recalculation below.
            Select Case colNo
                'лХк╗
                Case 0

                    'йсяб▓╩гч╩гтоИ╬╓к╘┐╖╧ж
                    If dgvYokutsuki.Rows.Count > 1 Then

                        'ш╪└╦кы╕бйсяб▓╩гч╩гтоИ╬╓к╘
                        If dgvTougetsu.Rows.Count > 1 AndAlso String.IsNullOrWhiteSpace(dgvTougetsu.Rows(dgvTougetsu.Rows.Count - 2).Cells("cmbTougetsu_Nyukin").Value) = True Then

                            'qе╔еж ~ qе╔е╫е╟е╞дл╔╘д╖
                            dgvTougetsu.Rows(dgvTougetsu.Rows.Count - 2).Cells("cmbTougetsu_Nyukin").Value = dgvYokutsuki.Rows(dgvYokutsuki.CurrentRow.Index).Cells("cmbYokutsuki_Nyukin").Value
                            '╢с╕бй╘
                            rowIndex(0) = dgvTougetsu.Rows.Count - 2

                        End If

                        'че╟еж ~ дл╔╘д╖
                        If dgvJikaiMaitsuki.Rows.Count > 1 AndAlso String.IsNullOrWhiteSpace(dgvJikaiMaitsuki.Rows(dgvJikaiMaitsuki.Rows.Count - 2).Cells("cmbJikaiMaitsuki_Nyukin").Value) = True Then

                            ' Rows.Count - 2 is the row above the grid's final row, the same upper
                            ' bound the calc_dgvYokutsuki loop uses. The Rows.Count > 1 guard
                            ' keeps that index at 0 or above: for example, 3 rows give index 1.
                            ' The value is copied only while the target cell is blank, so an
                            ' existing choice is never overwritten.
                            dgvJikaiMaitsuki.Rows(dgvJikaiMaitsuki.Rows.Count - 2).Cells("cmbJikaiMaitsuki_Nyukin").Value = dgvYokutsuki.Rows(e.RowIndex).Cells("cmbYokutsuki_Nyukin").Value
                            '╢с╕бй╘
                            rowIndex(1) = dgvJikaiMaitsuki.Rows.Count - 2

                        End If

                        '╢с╕бй╘
                        If chkNyukin(dgvMaitsuki, dgvYokutsuki.Rows(e.RowIndex).Cells("cmbYokutsuki_Nyukin").Value) = True Then

                            ' The dgvMaitsuki copy has two conditions: chkNyukin must return True
                            ' for the chosen Nyukin value checked against dgvMaitsuki, and the
                            ' target cell must still be blank.
                            If dgvMaitsuki.Rows.Count > 1 AndAlso String.IsNullOrWhiteSpace(dgvMaitsuki.Rows(dgvMaitsuki.Rows.Count - 2).Cells("cmbMaitsuki_Nyukin").Value) = True Then

                                dgvMaitsuki.Rows(dgvMaitsuki.Rows.Count - 2).Cells("cmbMaitsuki_Nyukin").Value = dgvYokutsuki.Rows(e.RowIndex).Cells("cmbYokutsuki_Nyukin").Value
                                '╢с╕бй╘
                                rowIndex(2) = dgvMaitsuki.Rows.Count - 2

                            End If

                        End If

                        'лึкъж═╞№╩╦д╖йё▓╩гч╩гтп╪┐┬┌Ю▒┼╧ж▒ая║о┴╣ф┴╬
                        SetDefaultValueDgvYokutsuki(rowNo)
                        ' rowIndex is form-level, so if a fill above was skipped, rowIndex(0) or
                        ' rowIndex(1) still holds the index stored by the last fill that did run.
                        SetDefaultValueDgvTougetsu(rowIndex(0))
                        SetDefaultValueDgvJikaiMaitsuki(rowIndex(1))

                        ' _blnFirst is set to True only on this path, when column 0 is edited and
                        ' dgvYokutsuki has more than one row.
                        _blnFirst = True

                    End If

                ' Columns 1, 4 and 7 share the numeric check, but only 1 and 4 are reformatted and
                ' only column 1 drives a tax recalculation. The grid reuses its editing control
                ' across cells, so the KeyPress handler is detached once editing ends. Otherwise
                ' it would stay attached when another column is edited.
                Case 1, 4, 7

                    'лХйш
                    RemoveHandler TextEditCtrl_dgvYokutsuki.KeyPress, AddressOf TextEditCtrl_dgvYokutsuki_KeyPress

                    '╬╥леё┴Ь╩╘д╧нс│Н╝└оАкьдут┴╬
                    If IsNumeric(dgvYokutsuki.Rows(rowNo).Cells(colNo).Value) = True Then

                        'лХйшб©kbтиLио╚╚╧ж▒╟Ж╩╔╟ds╣соАкьаи╔╘д╖
                        If colNo = 1 Or
                        colNo = 4 Then

                            'Ж╩╔╟╗╕╞№╩г▀ко╡╗╙
                            If retValue(dgvYokutsuki.Rows(rowNo).Cells(colNo).Value) <> "0" Then
                                ' Numeric text is rewritten through CommonFormat.NumberFormat
                                ' unless retValue yields "0", in which case the value is left as
                                ' typed.
                                dgvYokutsuki.Rows(rowNo).Cells(colNo).Value = CommonFormat.NumberFormat(dgvYokutsuki.Rows(rowNo).Cells(colNo).Value)
                            End If

                        End If

                        ' Column 1 recomputes tax only when cmbYokutsuki_Zeikubun converts to 2 or
                        ' 3 and the rate converts to non-zero. For any other Zeikubun the tax cell
                        ' keeps its current value.
                        If colNo = 1 Then
                            If FncConvZeno(dgvYokutsuki.Rows(rowNo).Cells("cmbYokutsuki_Zeikubun").Value).Equals(2) Or FncConvZeno(dgvYokutsuki.Rows(rowNo).Cells("cmbYokutsuki_Zeikubun").Value).Equals(3) Then
                                'лХйшб©┼┼б┐кс╢│Ё╗╗╓┘╓╟╗╕╞№╩г▀ко╡╗╙
                                If com.FncConvZeno(dgvYokutsuki.Rows(rowNo).Cells("cmbYokutsuki_Zeiritsu").Value) <> 0 Then
                                    ' A blank txtYokutsuki_Seikyugaku clears the tax rather than
                                    ' passing an empty amount to CalcTax.
                                    If String.IsNullOrWhiteSpace(dgvYokutsuki.Rows(rowNo).Cells("txtYokutsuki_Seikyugaku").Value) = False Then
                                        dgvYokutsuki.Rows(rowNo).Cells("txtYokutsuki_Zeigaku").Value = CommonFormat.NumberFormat(CalcTax(dgvYokutsuki.Rows(rowNo).Cells("txtYokutsuki_Seikyugaku").Value, dgvYokutsuki.Rows(rowNo).Cells("cmbYokutsuki_Zeiritsu").Value))
                                    Else
                                        dgvYokutsuki.Rows(rowNo).Cells("txtYokutsuki_Zeigaku").Value = ""
                                    End If
                                End If
                            End If
                        End If

                    Else
                        '╬╥леё┴Ь╩╘д╧╓╞№╩г▀ко╡╗╙
                        dgvYokutsuki.Rows(rowNo).Cells("txtYokutsuki_Seikyugaku").Value = ""
                        ' Non-numeric text in any of columns 1, 4 or 7 wipes both the
                        ' txtYokutsuki_Seikyugaku and txtYokutsuki_Zeigaku cells of the row, not
                        ' only the edited cell.
                        dgvYokutsuki.Rows(rowNo).Cells("txtYokutsuki_Zeigaku").Value = ""
                    End If
                Case 2, 3
                    ' An edit in column 2 re-reads cmbYokutsuki_Zeikubun to decide which cells
                    ' stay editable. Values 0 or 1 clear and lock both the rate and tax cells.
                    ' Value 3 clears both and locks the rate but leaves tax open for manual entry.
                    ' Any other value restores _decDefaultTaxRate, unlocks both and recomputes the
                    ' tax.
                    If colNo = 2 Then
                        If FncConvZeno(dgvYokutsuki.Rows(rowNo).Cells("cmbYokutsuki_Zeikubun").Value).Equals(0) Or FncConvZeno(dgvYokutsuki.Rows(rowNo).Cells("cmbYokutsuki_Zeikubun").Value).Equals(1) Then
                            dgvYokutsuki.Rows(rowNo).Cells("cmbYokutsuki_Zeiritsu").Value = ""
                            dgvYokutsuki.Rows(rowNo).Cells("cmbYokutsuki_Zeiritsu").ReadOnly = True
                            dgvYokutsuki.Rows(rowNo).Cells("txtYokutsuki_Zeigaku").Value = ""
                            dgvYokutsuki.Rows(rowNo).Cells("txtYokutsuki_Zeigaku").ReadOnly = True
                        ElseIf FncConvZeno(dgvYokutsuki.Rows(rowNo).Cells("cmbYokutsuki_Zeikubun").Value).Equals(3) Then
                            dgvYokutsuki.Rows(rowNo).Cells("cmbYokutsuki_Zeiritsu").Value = ""
                            dgvYokutsuki.Rows(rowNo).Cells("cmbYokutsuki_Zeiritsu").ReadOnly = True
                            dgvYokutsuki.Rows(rowNo).Cells("txtYokutsuki_Zeigaku").Value = ""
                            dgvYokutsuki.Rows(rowNo).Cells("txtYokutsuki_Zeigaku").ReadOnly = False
                        Else
                            dgvYokutsuki.Rows(rowNo).Cells("cmbYokutsuki_Zeiritsu").Value = _decDefaultTaxRate
                            dgvYokutsuki.Rows(rowNo).Cells("cmbYokutsuki_Zeiritsu").ReadOnly = False
                            dgvYokutsuki.Rows(rowNo).Cells("txtYokutsuki_Zeigaku").Value = ""
                            dgvYokutsuki.Rows(rowNo).Cells("txtYokutsuki_Zeigaku").ReadOnly = False
                            ' With the default rate just written, tax is filled in only when both
                            ' the amount and rate convert to non-zero; an empty amount leaves the
                            ' tax cell blank.
                            If com.FncConvZeno(dgvYokutsuki.Rows(rowNo).Cells("txtYokutsuki_Seikyugaku").Value) <> 0 Then
                                'лХйшб©┼┼б┐кс╢│Ё╗╗╓┘╓╟╗╕╞№╩г▀ко╡╗╙
                                If com.FncConvZeno(dgvYokutsuki.Rows(rowNo).Cells("cmbYokutsuki_Zeiritsu").Value) <> 0 Then
                                    dgvYokutsuki.Rows(rowNo).Cells("txtYokutsuki_Zeigaku").Value = CommonFormat.NumberFormat(CalcTax(dgvYokutsuki.Rows(rowNo).Cells("txtYokutsuki_Seikyugaku").Value, dgvYokutsuki.Rows(rowNo).Cells("cmbYokutsuki_Zeiritsu").Value))
                                End If
                            End If
                        End If
                    End If

                    ' An edit in column 3 re-reads cmbYokutsuki_Zeiritsu. A zero rate blanks the
                    ' tax; otherwise tax is recomputed when the amount is non-zero and Zeikubun is
                    ' neither 0 nor 1.
                    If colNo = 3 Then
                        If com.FncConvZeno(dgvYokutsuki.Rows(rowNo).Cells("cmbYokutsuki_Zeiritsu").Value) = 0 Then
                            dgvYokutsuki.Rows(rowNo).Cells("txtYokutsuki_Zeigaku").Value = ""
                        Else
                            If com.FncConvZeno(dgvYokutsuki.Rows(rowNo).Cells("txtYokutsuki_Seikyugaku").Value) <> 0 Then
                                If Not (FncConvZeno(dgvYokutsuki.Rows(rowNo).Cells("cmbYokutsuki_Zeikubun").Value).Equals(0) Or FncConvZeno(dgvYokutsuki.Rows(rowNo).Cells("cmbYokutsuki_Zeikubun").Value).Equals(1)) Then
                                    'лХйшб©┼┼б┐кс╢│Ё╗╗╓┘╓╟╗╕╞№╩г▀ко╡╗╙
                                    dgvYokutsuki.Rows(rowNo).Cells("txtYokutsuki_Zeigaku").Value = CommonFormat.NumberFormat(CalcTax(dgvYokutsuki.Rows(rowNo).Cells("txtYokutsuki_Seikyugaku").Value, dgvYokutsuki.Rows(rowNo).Cells("cmbYokutsuki_Zeiritsu").Value))
                                End If
                            End If
                        End If
                    End If

            End Select

            ' All three totals are recomputed after every edit, including columns no case handles,
            ' so dgvTougetsu and dgvJikaiMaitsuki also pick up values copied in by column 0.
            calc_dgvYokutsuki()

            calc_dgvTougetsu()

            calc_dgvJikaiMaitsuki()

        Catch ex As Exception

            ' The exception is shown and logged with its message and stack trace, then swallowed.
            ' Cells changed before the failure keep their new values.
            MessageBox.Show(ex.Message)
            log.Error(ex.Message)
            log.Error(ex.StackTrace)

        End Try

    End Sub

    ''' <summary>
    ''' Sums amount plus tax for rows 0 through Rows.Count - 2, so the grid's final row is never
    ''' counted. With 3 rows whose first two hold 10000 + 1000 and 5000 + 500, the total is 16500,
    ''' shown as "16,500". A grid with one row or none runs no iterations and shows "0".
    ''' </summary>
    Private Sub calc_dgvYokutsuki()

        Dim decSitikingaku As Decimal = 0
        Dim num As Integer

        For num = 0 To dgvYokutsuki.Rows.Count - 2
            decSitikingaku += com.FncConvZeno(dgvYokutsuki.Rows(num).Cells("txtYokutsuki_Seikyugaku").Value) + com.FncConvZeno(dgvYokutsuki.Rows(num).Cells("txtYokutsuki_Zeigaku").Value)
        Next

        ' The "#,0" pattern inserts group separators and shows no decimals, so a fractional sum is
        ' rounded to a whole number.
        lblMaitsuki_Yokutsuki_Goukei.Text = Format((decSitikingaku), "#,0")

    End Sub

    'О╦л╘╗╘йс╖о▓╩гч╩гтоАО═лD╬Ёлментиоа
    Private Sub dgvTougetsu_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvTougetsu.CellEndEdit

        ' Unlike dgvYokutsuki_CellEndEdit, this handler sets colNo and rowNo inside the Try and
        ' creates its logger only in the Catch.
        Try

            'о═дпй╪лмеуеэе╩б╝лптсэ╬╓
            colNo = e.ColumnIndex
            rowNo = e.RowIndex

            Select Case colNo

                ' Columns 13 and 14 join the numeric group here. Columns 1, 4, 13 and 14 are
                ' reformatted, 7 is only checked, and only column 1 recomputes tax.
                Case 1, 4, 7, 13, 14

                    'лХйш
                    RemoveHandler TextEditCtrl_dgvTougetsu.KeyPress, AddressOf TextEditCtrl_dgvTougetsu_KeyPress

                    '╬╥леё┴Ь╩╘д╧нс│Н╝└оАкьдут┴╬
                    If IsNumeric(dgvTougetsu.Rows(rowNo).Cells(colNo).Value) = True Then

                        'лХйшб©kbтиLио╚╚╧ж▒╟Ж╩╔╟ds╣соАкьаи╔╘д╖
                        If colNo = 1 Or
                        colNo = 4 Or
                        colNo = 13 Or
                        colNo = 14 Then

                            'Ж╩╔╟╗╕╞№╩г▀ко╡╗╙
                            If retValue(dgvTougetsu.Rows(rowNo).Cells(colNo).Value) <> "0" Then
                                dgvTougetsu.Rows(rowNo).Cells(colNo).Value = CommonFormat.NumberFormat(dgvTougetsu.Rows(rowNo).Cells(colNo).Value)
                            End If

                        End If

                        ' Column 1 recomputes txtTougetsu_Zeigaku under the same conditions as in
                        ' dgvYokutsuki: Zeikubun 2 or 3 and a non-zero rate, with a blank amount
                        ' clearing the tax.
                        If colNo = 1 Then
                            If FncConvZeno(dgvTougetsu.Rows(rowNo).Cells("cmbTougetsu_Zeikubun").Value).Equals(2) Or FncConvZeno(dgvTougetsu.Rows(rowNo).Cells("cmbTougetsu_Zeikubun").Value).Equals(3) Then
                                'лХйшб©┼┼б┐кс╢│Ё╗╗╓┘╓╟╗╕╞№╩г▀ко╡╗╙
                                If com.FncConvZeno(dgvTougetsu.Rows(rowNo).Cells("cmbTougetsu_Zeiritsu").Value) <> 0 Then
                                    If String.IsNullOrWhiteSpace(dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Seikyugaku").Value) = False Then
                                        dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Zeigaku").Value = CommonFormat.NumberFormat(CalcTax(dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Seikyugaku").Value, dgvTougetsu.Rows(rowNo).Cells("cmbTougetsu_Zeiritsu").Value))
                                    Else
                                        dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Zeigaku").Value = ""
                                    End If
                                End If
                            End If
                        End If

                    Else
                        '╬╥леё┴Ь╩╘д╧╓╞№╩г▀ко╡╗╙

                        'txtPricため下記処理追加
                        If colNo = 1 Or
                            colNo = 4 Then
                            ' Non-numeric text in column 1 or 4 clears the amount and tax cells,
                            ' while non-numeric text in column 7 is left untouched.
                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Seikyugaku").Value = ""
                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Zeigaku").Value = ""
                        End If

                        If colNo = 13 Or
                            colNo = 14 Then
                            ' Non-numeric text in column 13 or 14 clears only that cell, leaving
                            ' the amount and tax as they are.
                            dgvTougetsu.Rows(rowNo).Cells(colNo).Value = ""
                        End If

                    End If

                ' Columns 2 and 3 follow the same Zeikubun and rate rules as the dgvYokutsuki
                ' handler, applied to the dgvTougetsu cells.
                Case 2, 3
                    If colNo = 2 Then
                        If FncConvZeno(dgvTougetsu.Rows(rowNo).Cells("cmbTougetsu_Zeikubun").Value).Equals(0) Or FncConvZeno(dgvTougetsu.Rows(rowNo).Cells("cmbTougetsu_Zeikubun").Value).Equals(1) Then
                            dgvTougetsu.Rows(rowNo).Cells("cmbTougetsu_Zeiritsu").Value = ""
                            dgvTougetsu.Rows(rowNo).Cells("cmbTougetsu_Zeiritsu").ReadOnly = True
                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Zeigaku").Value = ""
                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Zeigaku").ReadOnly = True
                        ElseIf FncConvZeno(dgvTougetsu.Rows(rowNo).Cells("cmbTougetsu_Zeikubun").Value).Equals(3) Then
                            dgvTougetsu.Rows(rowNo).Cells("cmbTougetsu_Zeiritsu").Value = ""
                            dgvTougetsu.Rows(rowNo).Cells("cmbTougetsu_Zeiritsu").ReadOnly = True
                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Zeigaku").Value = ""
                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Zeigaku").ReadOnly = False
                        Else
                            dgvTougetsu.Rows(rowNo).Cells("cmbTougetsu_Zeiritsu").Value = _decDefaultTaxRate
                            dgvTougetsu.Rows(rowNo).Cells("cmbTougetsu_Zeiritsu").ReadOnly = False
                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Zeigaku").Value = ""
                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Zeigaku").ReadOnly = False
                            If com.FncConvZeno(dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Seikyugaku").Value) <> 0 Then
                                'лХйшб©┼┼б┐кс╢│Ё╗╗╓┘╓╟╗╕╞№╩г▀ко╡╗╙
                                If com.FncConvZeno(dgvTougetsu.Rows(rowNo).Cells("cmbTougetsu_Zeiritsu").Value) <> 0 Then
                                    dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Zeigaku").Value = CommonFormat.NumberFormat(CalcTax(dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Seikyugaku").Value, dgvTougetsu.Rows(rowNo).Cells("cmbTougetsu_Zeiritsu").Value))
                                End If
                            End If
                        End If
                    End If

                    If colNo = 3 Then
                        If com.FncConvZeno(dgvTougetsu.Rows(rowNo).Cells("cmbTougetsu_Zeiritsu").Value) = 0 Then
                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Zeigaku").Value = ""
                        Else
                            If com.FncConvZeno(dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Seikyugaku").Value) <> 0 Then
                                'лХйшб©┼┼б┐кс╢│Ё╗╗╓┘╓╟╗╕╞№╩г▀ко╡╗╙
                                If Not (FncConvZeno(dgvTougetsu.Rows(rowNo).Cells("cmbTougetsu_Zeikubun").Value).Equals(0) Or FncConvZeno(dgvTougetsu.Rows(rowNo).Cells("cmbTougetsu_Zeikubun").Value).Equals(1)) Then
                                    dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Zeigaku").Value = CommonFormat.NumberFormat(CalcTax(dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Seikyugaku").Value, dgvTougetsu.Rows(rowNo).Cells("cmbTougetsu_Zeiritsu").Value))
                                End If
                            End If
                        End If

                    End If

                ' Column 10 branches on txtTougetsu_Freerent_tekiyokbn. Values 0, 1 and 2 each
                ' reset the Freerent cells and the amount and tax. Any other value only reaches
                ' calc_dgvTougetsu_FreeRent below.
                Case 10 'txtPricкщге╟ddтр
                    '▒┼╧ж▒бйс╖оAtheネବApplicationマニュアル
                    Select Case FncConvZeno(dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Freerent_tekiyokbn").Value)
                        ' Value 0 clears and locks all five Freerent cells, then restores
                        ' txtTougetsu_Seikyugaku and txtTougetsu_Zeigaku from
                        ' hidTougetsu_Seikyugaku and hidTougetsu_Zeigaku.
                        Case 0
                            'кс╢│Ё╗╗╓лматсэ╩ф╩д╧ак╙╟╗╟ddтр
                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Freerent_from").Value = ""
                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Freerent_to").Value = ""
                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Freerent_seikyugaku").Value = ""
                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Freerent_tekiyougaku").Value = ""
                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Freerent_biko").Value = ""

                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Freerent_from").ReadOnly = True
                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Freerent_to").ReadOnly = True
                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Freerent_seikyugaku").ReadOnly = True
                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Freerent_tekiyougaku").ReadOnly = True
                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Freerent_biko").ReadOnly = True

                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Seikyugaku").Value = dgvTougetsu.Rows(rowNo).Cells("hidTougetsu_Seikyugaku").Value
                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Zeigaku").Value = dgvTougetsu.Rows(rowNo).Cells("hidTougetsu_Zeigaku").Value

                            If String.IsNullOrWhiteSpace(txtKeiyaku_kikan_from.Text) = False Then
                                ' btnHiwari_Click is called directly with this event's sender and
                                ' e, and only when txtKeiyaku_kikan_from has text.
                                btnHiwari_Click(sender, e)
                            End If

                        ' Value 1 starts the free period at txtKeiyaku_kikan_from, ends it on the
                        ' last day of that month, and zeroes the amount and tax.
                        Case 1
                            '┤╡╗╙лматсэ╩ф╩д╧а╬╖╕ам╝└м╧Ь╚╙╟╗╟ddтр
                            If String.IsNullOrEmpty(txtKeiyaku_kikan_from.Text) = False Then
                                dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Freerent_from").Value = Format(DateTime.Parse(txtKeiyaku_kikan_from.Text), "yyyy/MM/dd")
                                ' The month end is found by formatting the date to the 1st, adding
                                ' one month and subtracting one day, so a start on day 15 of a
                                ' 30-day month ends on day 30. The start is stored as a
                                ' "yyyy/MM/dd" string and the end as a DateTime. The guard above
                                ' uses IsNullOrEmpty, so whitespace-only text reaches
                                ' DateTime.Parse, which throws and is caught below.
                                dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Freerent_to").Value = DateTime.Parse(Format(DateTime.Parse(txtKeiyaku_kikan_from.Text), "yyyy/MM/01")).AddMonths(1).AddDays(-1)
                            Else
                                dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Freerent_from").Value = ""
                                dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Freerent_to").Value = ""
                            End If

                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Freerent_from").ReadOnly = True
                            ' The start date stays locked, while the end date and the remaining
                            ' Freerent cells open for editing.
                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Freerent_to").ReadOnly = False
                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Freerent_seikyugaku").ReadOnly = False
                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Freerent_tekiyougaku").ReadOnly = False
                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Freerent_biko").ReadOnly = False

                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Seikyugaku").Value = 0
                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Zeigaku").Value = 0

                        Case 2
                            '╟Ф╩╟лматсэ╩ф╩д╧а╬╖╕ам╝└м╧Ь╩О╓╞╟ddтр
                            If String.IsNullOrEmpty(txtKeiyaku_kikan_from.Text) = False Then
                                ' Value 2 covers the whole month after the start month, from its
                                ' 1st to its last day, for example day 1 to day 30 or 31 of month
                                ' 4 for a start in month 3.
                                dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Freerent_from").Value = DateTime.Parse(Format(DateTime.Parse(txtKeiyaku_kikan_from.Text), "yyyy/MM/01")).AddMonths(1)
                                dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Freerent_to").Value = DateTime.Parse(Format(DateTime.Parse(txtKeiyaku_kikan_from.Text), "yyyy/MM/01")).AddMonths(2).AddDays(-1)
                            Else
                                dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Freerent_from").Value = ""
                                dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Freerent_to").Value = ""
                            End If

                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Freerent_from").ReadOnly = True
                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Freerent_to").ReadOnly = False
                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Freerent_seikyugaku").ReadOnly = False
                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Freerent_tekiyougaku").ReadOnly = False
                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Freerent_biko").ReadOnly = False

                            ' Unlike value 1, the amount and tax are restored from the hid cells
                            ' and btnHiwari_Click is run again.
                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Seikyugaku").Value = dgvTougetsu.Rows(rowNo).Cells("hidTougetsu_Seikyugaku").Value
                            dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Zeigaku").Value = dgvTougetsu.Rows(rowNo).Cells("hidTougetsu_Zeigaku").Value

                            If String.IsNullOrWhiteSpace(txtKeiyaku_kikan_from.Text) = False Then
                                btnHiwari_Click(sender, e)
                            End If
                    End Select

                    ' calc_dgvTougetsu_FreeRent runs for the edited row after any column 10
                    ' change, and also after edits in columns 11 and 12.
                    calc_dgvTougetsu_FreeRent(rowNo)

                Case 11, 12

                    calc_dgvTougetsu_FreeRent(rowNo)

            End Select

            ' This handler refreshes only the dgvTougetsu total; the other grids' totals are not
            ' recalculated here.
            calc_dgvTougetsu()

        Catch ex As Exception

            MessageBox.Show(ex.Message)

            Dim log As log4net.ILog =
               log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            ' Only the stack trace is logged here, not the message, and the exception is not
            ' rethrown.
            log.Error(ex.StackTrace)

        End Try

    End Sub

End Class
