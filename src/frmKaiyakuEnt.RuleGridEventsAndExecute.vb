' Handles cell edits in the form's two deduction grids (dgvKaiyakutsuki_koujo, dgvKaiyakuhi_koujo)
' and two remittance grids (dgvKaiyakutsuki_sokin, dgvKaiyakuhi_sokin), marks the form dirty when
' rows are removed, and runs the execute button's save. In the deduction grids, finishing an edit
' reformats numbers and keeps the tax category, tax rate and tax amount cells in step, computing
' tax with CalcTax. Each time a text editor is shown, a KeyPress filter is attached to it. The
' shared colNo and rowNo fields, written on cell enter and end edit, tell the filters which column
' is active. Column 0 of every grid is checked with chkNyukin, and btnExec_Click confirms,
' validates, calls InsertGenzyoKaifuku inside one database transaction and reports the result.
#Region "Option & Imports"

Imports REMS.CommonMdl
Imports REMS.CommonDbMdl
Imports REMS.CommonFormat
Imports REMS.com
Imports REMS.comMsg
Imports REMS.GlobalVariables
Imports System.Reflection
Imports log4net
Imports Newtonsoft.Json

#End Region

Partial Public Class frmKaiyakuEnt
    Inherits Form

#Region "KeyPress"
    ''' <summary>
    ''' Runs when an edit in dgvKaiyakutsuki_koujo ends. It stores the cell in colNo/rowNo. For
    ''' columns 1 and 4 it reformats the value, and for column 1 it also refreshes the tax. For
    ''' columns 2 and 3 it resets the rate and tax cells from the tax category.
    ''' dgvKaiyakuhi_koujo_CellEndEdit repeats this logic for the other deduction grid, so a change
    ''' here usually has to be mirrored there.
    ''' </summary>
    Private Sub dgvKaiyakutsuki_koujo_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKaiyakutsuki_koujo.CellEndEdit
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        Select Case colNo
            Case 1, 4
                ' Detaches the KeyPress filter because the grid reuses one editing control for its
                ' text cells. EditingControlShowing attaches it again the next time a text cell
                ' goes into edit.
                RemoveHandler TextEditCtrl_dgvKaiyakutsuki_koujo.KeyPress, AddressOf TextEditCtrl_dgvKaiyakutsuki_koujo_KeyPress

                ''値があるなら数値のフォーマットをする
                If Not String.IsNullOrWhiteSpace(dgvKaiyakutsuki_koujo.Rows(rowNo).Cells(colNo).Value) Then
                    ' Only non-blank values go through NumberFormat, so a cell the user emptied
                    ' stays empty instead of becoming a formatted number.
                    dgvKaiyakutsuki_koujo.Rows(rowNo).Cells(colNo).Value = NumberFormat(dgvKaiyakutsuki_koujo.Rows(rowNo).Cells(colNo).Value)
                End If

                ' Only column 1 edits drive a tax recalculation; column 4 edits stop after
                ' formatting.
                If colNo = 1 Then
                    '控除額が入っていた時の処理
                    If com.FncConvZeno(dgvKaiyakutsuki_koujo.Rows(rowNo).Cells("colKozyogaku_Kaiyakutsuki_koujo").Value) Then
                        ' Tax is recomputed only for categories 2 and 3, and only when the rate
                        ' converts to a non-zero value; otherwise the existing tax amount is kept.
                        ' Choosing category 3 in column 2 clears and locks the rate, so under
                        ' category 3 this branch normally finds no rate and leaves a hand-entered
                        ' tax amount untouched.
                        If FncConvZeno(dgvKaiyakutsuki_koujo.Rows(rowNo).Cells("colZeikubun_Kaiyakutsuki_koujo").Value).Equals(2) _
                           Or FncConvZeno(dgvKaiyakutsuki_koujo.Rows(rowNo).Cells("colZeikubun_Kaiyakutsuki_koujo").Value).Equals(3) Then
                            '税込みか内税の時に税率が入っていれば
                            If com.FncConvZeno(dgvKaiyakutsuki_koujo.Rows(rowNo).Cells("colZeiritsu_Kaiyakutsuki_koujo").Value) Then
                                '消費税計算する
                                dgvKaiyakutsuki_koujo.Rows(rowNo).Cells("colZeigaku_Kaiyakutsuki_koujo").Value _
                                = NumberFormat(CalcTax(dgvKaiyakutsuki_koujo.Rows(rowNo).Cells("colKozyogaku_Kaiyakutsuki_koujo").Value, dgvKaiyakutsuki_koujo.Rows(rowNo).Cells("colZeiritsu_Kaiyakutsuki_koujo").Value))
                            End If
                        End If
                    Else
                        '控除額が未入力時は消費税額も空に
                        dgvKaiyakutsuki_koujo.Rows(rowNo).Cells("colZeigaku_Kaiyakutsuki_koujo").Value = ""
                    End If
                End If
            Case 2, 3
                ' Column 2's value is treated as the tax category. Switching to 0 or 1 clears and
                ' locks both rate and tax. Switching to 3 clears and locks the rate but leaves the
                ' tax amount open for manual entry. Any other value fills in the default rate and
                ' recomputes the tax.
                If colNo = 2 Then
                    '税込み・税抜き・非課税なら税率を空にする
                    If FncConvZeno(dgvKaiyakutsuki_koujo.Rows(rowNo).Cells(colNo).Value).Equals(0) _
                       Or FncConvZeno(dgvKaiyakutsuki_koujo.Rows(rowNo).Cells(colNo).Value).Equals(1) Then

                        ' ReadOnly is set per cell, so the lock belongs to this row only and is
                        ' undone only by a later category change in the same row.
                        dgvKaiyakutsuki_koujo.Rows(rowNo).Cells("colZeiritsu_Kaiyakutsuki_koujo").Value = ""
                        dgvKaiyakutsuki_koujo.Rows(rowNo).Cells("colZeiritsu_Kaiyakutsuki_koujo").ReadOnly = True
                        dgvKaiyakutsuki_koujo.Rows(rowNo).Cells("colZeigaku_Kaiyakutsuki_koujo").Value = ""
                        dgvKaiyakutsuki_koujo.Rows(rowNo).Cells("colZeigaku_Kaiyakutsuki_koujo").ReadOnly = True
                    Else
                        If FncConvZeno(dgvKaiyakutsuki_koujo.Rows(rowNo).Cells("colZeikubun_Kaiyakutsuki_koujo").Value).Equals(3) Then
                            '内税の場合
                            dgvKaiyakutsuki_koujo.Rows(rowNo).Cells("colZeiritsu_Kaiyakutsuki_koujo").Value = ""
                            dgvKaiyakutsuki_koujo.Rows(rowNo).Cells("colZeiritsu_Kaiyakutsuki_koujo").ReadOnly = True
                            dgvKaiyakutsuki_koujo.Rows(rowNo).Cells("colZeigaku_Kaiyakutsuki_koujo").Value = ""
                            dgvKaiyakutsuki_koujo.Rows(rowNo).Cells("colZeigaku_Kaiyakutsuki_koujo").ReadOnly = False
                        Else
                            ' _decDefaultTaxRate overwrites any rate typed earlier, so every
                            ' change to such a category resets the rate to the default.
                            dgvKaiyakutsuki_koujo.Rows(rowNo).Cells("colZeiritsu_Kaiyakutsuki_koujo").Value = _decDefaultTaxRate
                            dgvKaiyakutsuki_koujo.Rows(rowNo).Cells("colZeiritsu_Kaiyakutsuki_koujo").ReadOnly = False
                            dgvKaiyakutsuki_koujo.Rows(rowNo).Cells("colZeigaku_Kaiyakutsuki_koujo").Value = ""
                            dgvKaiyakutsuki_koujo.Rows(rowNo).Cells("colZeigaku_Kaiyakutsuki_koujo").ReadOnly = False
                            '控除額に値が入っていて税率が0でなければ、消費税計算する
                            If com.FncConvZeno(dgvKaiyakutsuki_koujo.Rows(rowNo).Cells("colKozyogaku_Kaiyakutsuki_koujo").Value) _
                                    AndAlso com.FncConvZeno(dgvKaiyakutsuki_koujo.Rows(rowNo).Cells("colZeiritsu_Kaiyakutsuki_koujo").Value) Then
                                ' Tax is filled only when both the deduction amount and the rate
                                ' just set are non-zero, so a row with no amount yet keeps an
                                ' empty tax cell.
                                dgvKaiyakutsuki_koujo.Rows(rowNo).Cells("colZeigaku_Kaiyakutsuki_koujo").Value _
                                = NumberFormat(CalcTax(dgvKaiyakutsuki_koujo.Rows(rowNo).Cells("colKozyogaku_Kaiyakutsuki_koujo").Value, dgvKaiyakutsuki_koujo.Rows(rowNo).Cells("colZeiritsu_Kaiyakutsuki_koujo").Value))
                            End If
                        End If
                    End If
                End If

                If colNo = 3 Then
                    ' For column 3 edits, a rate that converts to zero clears the tax amount.
                    ' Otherwise the tax is recomputed when an amount is present, unless the
                    ' category is 0 or 1.
                    If com.FncConvZeno(dgvKaiyakutsuki_koujo.Rows(rowNo).Cells("colZeiritsu_Kaiyakutsuki_koujo").Value) Then
                        '控除額に値が入っていて税率が0でなければ、消費税計算する
                        If com.FncConvZeno(dgvKaiyakutsuki_koujo.Rows(rowNo).Cells("colKozyogaku_Kaiyakutsuki_koujo").Value) Then
                            If FncConvZeno(dgvKaiyakutsuki_koujo.Rows(rowNo).Cells("colZeikubun_Kaiyakutsuki_koujo").Value).Equals(0) _
                                Or FncConvZeno(dgvKaiyakutsuki_koujo.Rows(rowNo).Cells("colZeikubun_Kaiyakutsuki_koujo").Value).Equals(1) Then
                                ' Exit Select leaves the whole Select Case, and nothing follows
                                ' End Select, so this only skips the recalculation and keeps the
                                ' current tax cell.
                                Exit Select
                            Else
                                dgvKaiyakutsuki_koujo.Rows(rowNo).Cells("colZeigaku_Kaiyakutsuki_koujo").Value _
                                = NumberFormat(CalcTax(dgvKaiyakutsuki_koujo.Rows(rowNo).Cells("colKozyogaku_Kaiyakutsuki_koujo").Value, dgvKaiyakutsuki_koujo.Rows(rowNo).Cells("colZeiritsu_Kaiyakutsuki_koujo").Value))
                            End If
                        End If
                    Else
                        '税率がなければ空白
                        dgvKaiyakutsuki_koujo.Rows(rowNo).Cells("colZeigaku_Kaiyakutsuki_koujo").Value = ""
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Writes colNo/rowNo before editing starts. Every grid's CellEnter overwrites the same fields,
    ''' so they describe the cell most recently entered or edited. Columns 1 and 4 get IME disabled
    ''' so amounts are typed without IME composition.
    ''' </summary>
    Private Sub dgvKaiyakutsuki_koujo_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKaiyakutsuki_koujo.CellEnter
        colNo = e.ColumnIndex
        rowNo = e.RowIndex
        Select Case e.ColumnIndex
            Case 1, 4
                dgvKaiyakutsuki_koujo.ImeMode = Windows.Forms.ImeMode.Disable
        End Select
    End Sub

    ''' <summary>
    ''' 入金種別の必須入力チェック
    ''' </summary>
    Private Sub dgvKaiyakutsuki_koujo_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgvKaiyakutsuki_koujo.CellValidating
        Dim curRow As DataGridViewRow = dgvKaiyakutsuki_koujo.CurrentRow
        ' The check uses CurrentCell's column rather than e.ColumnIndex, and only column 0 is
        ' checked. On failure, e.Cancel keeps the user in the cell and _isValidationFailed is
        ' raised; a later passing check of column 0 clears it.
        If dgvKaiyakutsuki_koujo.CurrentCell.ColumnIndex = 0 Then
            If Not chkNyukin(sender, e, dgvKaiyakutsuki_koujo) Then
                dgvKaiyakutsuki_koujo.Focus()
                e.Cancel = True
                _isValidationFailed = True
            Else
                _isValidationFailed = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removing before adding leaves a single subscription. The grid hands back the same editor for
    ''' repeated edits, and a second AddHandler would run the filter twice per key. Other editing
    ''' control types get no filter.
    ''' </summary>
    Private Sub dgvKaiyakutsuki_koujo_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvKaiyakutsuki_koujo.EditingControlShowing
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            TextEditCtrl_dgvKaiyakutsuki_koujo = CType(e.Control, DataGridViewTextBoxEditingControl)
            RemoveHandler TextEditCtrl_dgvKaiyakutsuki_koujo.KeyPress, AddressOf TextEditCtrl_dgvKaiyakutsuki_koujo_KeyPress
            AddHandler TextEditCtrl_dgvKaiyakutsuki_koujo.KeyPress, AddressOf TextEditCtrl_dgvKaiyakutsuki_koujo_KeyPress
        End If
    End Sub

    ''' <summary>
    ''' Same steps, column numbers and category rules as dgvKaiyakutsuki_koujo_CellEndEdit, applied
    ''' to dgvKaiyakuhi_koujo's own named cells.
    ''' </summary>
    Private Sub dgvKaiyakuhi_koujo_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKaiyakuhi_koujo.CellEndEdit
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        Select Case colNo
            Case 1, 4
                ' This grid also uses the field and handler named after dgvKaiyakutsuki_koujo (see
                ' dgvKaiyakuhi_koujo_EditingControlShowing). The filter is therefore detached from
                ' whichever deduction-grid editor was stored there last.
                RemoveHandler TextEditCtrl_dgvKaiyakutsuki_koujo.KeyPress, AddressOf TextEditCtrl_dgvKaiyakutsuki_koujo_KeyPress

                ''値があるなら数値のフォーマットをする
                If Not String.IsNullOrWhiteSpace(dgvKaiyakuhi_koujo.Rows(rowNo).Cells(colNo).Value) Then
                    dgvKaiyakuhi_koujo.Rows(rowNo).Cells(colNo).Value = NumberFormat(dgvKaiyakuhi_koujo.Rows(rowNo).Cells(colNo).Value)
                End If

                If colNo = 1 Then
                    '控除額が入っていた時の処理
                    If com.FncConvZeno(dgvKaiyakuhi_koujo.Rows(rowNo).Cells("colKozyogaku_Kaiyakuhi_koujo").Value) Then
                        If FncConvZeno(dgvKaiyakuhi_koujo.Rows(rowNo).Cells("colZeikubun_Kaiyakuhi_koujo").Value).Equals(2) _
                           Or FncConvZeno(dgvKaiyakuhi_koujo.Rows(rowNo).Cells("colZeikubun_Kaiyakuhi_koujo").Value).Equals(3) Then
                            '税込みか内税の時に税率が入っていれば
                            If com.FncConvZeno(dgvKaiyakuhi_koujo.Rows(rowNo).Cells("colZeiritsu_Kaiyakuhi_koujo").Value) Then
                                '消費税計算する
                                dgvKaiyakuhi_koujo.Rows(rowNo).Cells("colZeigaku_Kaiyakuhi_koujo").Value _
                                = NumberFormat(CalcTax(dgvKaiyakuhi_koujo.Rows(rowNo).Cells("colKozyogaku_Kaiyakuhi_koujo").Value, dgvKaiyakuhi_koujo.Rows(rowNo).Cells("colZeiritsu_Kaiyakuhi_koujo").Value))
                            End If
                        End If
                    Else
                        '控除額が未入力時は消費税額も空に
                        dgvKaiyakuhi_koujo.Rows(rowNo).Cells("colZeigaku_Kaiyakuhi_koujo").Value = ""
                    End If
                End If
            Case 2, 3
                ' Same category handling as the other deduction grid: 0 or 1 locks and clears rate
                ' and tax, 3 locks the rate only, and other values take the default rate.
                If colNo = 2 Then
                    '税込み・税抜き・非課税なら税率を空にする
                    If FncConvZeno(dgvKaiyakuhi_koujo.Rows(rowNo).Cells(colNo).Value).Equals(0) _
                       Or FncConvZeno(dgvKaiyakuhi_koujo.Rows(rowNo).Cells(colNo).Value).Equals(1) Then

                        dgvKaiyakuhi_koujo.Rows(rowNo).Cells("colZeiritsu_Kaiyakuhi_koujo").Value = ""
                        dgvKaiyakuhi_koujo.Rows(rowNo).Cells("colZeiritsu_Kaiyakuhi_koujo").ReadOnly = True
                        dgvKaiyakuhi_koujo.Rows(rowNo).Cells("colZeigaku_Kaiyakuhi_koujo").Value = ""
                        dgvKaiyakuhi_koujo.Rows(rowNo).Cells("colZeigaku_Kaiyakuhi_koujo").ReadOnly = True
                    Else
                        If FncConvZeno(dgvKaiyakuhi_koujo.Rows(rowNo).Cells("colZeikubun_Kaiyakuhi_koujo").Value).Equals(3) Then
                            '内税の場合
                            dgvKaiyakuhi_koujo.Rows(rowNo).Cells("colZeiritsu_Kaiyakuhi_koujo").Value = ""
                            dgvKaiyakuhi_koujo.Rows(rowNo).Cells("colZeiritsu_Kaiyakuhi_koujo").ReadOnly = True
                            dgvKaiyakuhi_koujo.Rows(rowNo).Cells("colZeigaku_Kaiyakuhi_koujo").Value = ""
                            dgvKaiyakuhi_koujo.Rows(rowNo).Cells("colZeigaku_Kaiyakuhi_koujo").ReadOnly = False
                        Else
                            ' The default rate replaces any earlier rate, and the tax below is
                            ' then recomputed from it when an amount is present.
                            dgvKaiyakuhi_koujo.Rows(rowNo).Cells("colZeiritsu_Kaiyakuhi_koujo").Value = _decDefaultTaxRate
                            dgvKaiyakuhi_koujo.Rows(rowNo).Cells("colZeiritsu_Kaiyakuhi_koujo").ReadOnly = False
                            dgvKaiyakuhi_koujo.Rows(rowNo).Cells("colZeigaku_Kaiyakuhi_koujo").Value = ""
                            dgvKaiyakuhi_koujo.Rows(rowNo).Cells("colZeigaku_Kaiyakuhi_koujo").ReadOnly = False
                            '控除額に値が入っていて税率が0でなければ、消費税計算する
                            If com.FncConvZeno(dgvKaiyakuhi_koujo.Rows(rowNo).Cells("colKozyogaku_Kaiyakuhi_koujo").Value) _
                                    AndAlso com.FncConvZeno(dgvKaiyakuhi_koujo.Rows(rowNo).Cells("colZeiritsu_Kaiyakuhi_koujo").Value) Then
                                dgvKaiyakuhi_koujo.Rows(rowNo).Cells("colZeigaku_Kaiyakuhi_koujo").Value _
                                = NumberFormat(CalcTax(dgvKaiyakuhi_koujo.Rows(rowNo).Cells("colKozyogaku_Kaiyakuhi_koujo").Value, dgvKaiyakuhi_koujo.Rows(rowNo).Cells("colZeiritsu_Kaiyakuhi_koujo").Value))
                            End If
                        End If
                    End If
                End If

                If colNo = 3 Then
                    If com.FncConvZeno(dgvKaiyakuhi_koujo.Rows(rowNo).Cells("colZeiritsu_Kaiyakuhi_koujo").Value) Then
                        '控除額に値が入っていて税率が0でなければ、消費税計算する
                        If com.FncConvZeno(dgvKaiyakuhi_koujo.Rows(rowNo).Cells("colKozyogaku_Kaiyakuhi_koujo").Value) Then
                            If FncConvZeno(dgvKaiyakuhi_koujo.Rows(rowNo).Cells("colZeikubun_Kaiyakuhi_koujo").Value).Equals(0) _
                                Or FncConvZeno(dgvKaiyakuhi_koujo.Rows(rowNo).Cells("colZeikubun_Kaiyakuhi_koujo").Value).Equals(1) Then
                                ' Skips the recalculation for categories 0 and 1 by leaving the
                                ' Select Case; the tax cell keeps its value.
                                Exit Select
                            Else
                                dgvKaiyakuhi_koujo.Rows(rowNo).Cells("colZeigaku_Kaiyakuhi_koujo").Value _
                                = NumberFormat(CalcTax(dgvKaiyakuhi_koujo.Rows(rowNo).Cells("colKozyogaku_Kaiyakuhi_koujo").Value, dgvKaiyakuhi_koujo.Rows(rowNo).Cells("colZeiritsu_Kaiyakuhi_koujo").Value))
                            End If
                        End If
                    Else
                        '税率がなければ空白
                        dgvKaiyakuhi_koujo.Rows(rowNo).Cells("colZeigaku_Kaiyakuhi_koujo").Value = ""
                    End If
                End If
        End Select
    End Sub

    '数字とハイフンと小数点のみの入力に制限するKeyPressメソッド
    Private Sub TextEditCtrl_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' Filtering applies only while colNo is 1 or 2. colNo comes from the shared field set by
        ' the CellEnter handlers, not from sender, so it reflects the cell entered just before
        ' editing began. Keys in other columns pass through unchanged.
        Select Case colNo
            Case 1, 2
                NumericHyphenDotText_KeyPress(sender, e)
        End Select
    End Sub

    ''' <summary>
    ''' In the remittance grids, columns 1 and 2 get IME disabled, the same columns
    ''' TextEditCtrl_KeyPress restricts.
    ''' </summary>
    Private Sub dgvKaiyakutsuki_sokin_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKaiyakutsuki_sokin.CellEnter
        colNo = e.ColumnIndex
        rowNo = e.RowIndex
        Select Case e.ColumnIndex
            Case 1, 2
                dgvKaiyakutsuki_sokin.ImeMode = Windows.Forms.ImeMode.Disable
        End Select
    End Sub

    ''' <summary>
    ''' 入金種別の必須入力チェック
    ''' </summary>
    Private Sub dgvKaiyakutsuki_sokin_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgvKaiyakutsuki_sokin.CellValidating
        Dim curRow As DataGridViewRow = dgvKaiyakutsuki_sokin.CurrentRow
        ' All four grids write the single _isValidationFailed field, so its value reflects
        ' whichever grid last validated column 0.
        If dgvKaiyakutsuki_sokin.CurrentCell.ColumnIndex = 0 Then
            If Not chkNyukin(sender, e, dgvKaiyakutsuki_sokin) Then
                dgvKaiyakutsuki_sokin.Focus()
                e.Cancel = True
                _isValidationFailed = True
            Else
                _isValidationFailed = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The TextEditCtrl field and TextEditCtrl_KeyPress are shared with dgvKaiyakuhi_sokin.
    ''' Remove-then-add prevents duplicate subscriptions on the reused editor, and the filter itself
    ''' checks colNo to skip columns other than 1 and 2.
    ''' </summary>
    Private Sub dgvKaiyakutsuki_sokin_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvKaiyakutsuki_sokin.EditingControlShowing
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            TextEditCtrl = CType(e.Control, DataGridViewTextBoxEditingControl)
            RemoveHandler TextEditCtrl.KeyPress, AddressOf TextEditCtrl_KeyPress
            AddHandler TextEditCtrl.KeyPress, AddressOf TextEditCtrl_KeyPress
        End If
    End Sub

    ''' <summary>
    ''' Keeps colNo current for TextEditCtrl_KeyPress while this grid is being edited, and disables
    ''' IME on its numeric columns 1 and 2.
    ''' </summary>
    Private Sub dgvKaiyakuhi_sokin_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKaiyakuhi_sokin.CellEnter
        colNo = e.ColumnIndex
        rowNo = e.RowIndex
        Select Case e.ColumnIndex
            Case 1, 2
                dgvKaiyakuhi_sokin.ImeMode = Windows.Forms.ImeMode.Disable
        End Select
    End Sub

    ''' <summary>
    ''' 入金種別の必須入力チェック
    ''' </summary>
    Private Sub dgvKaiyakuhi_sokin_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgvKaiyakuhi_sokin.CellValidating
        Dim curRow As DataGridViewRow = dgvKaiyakuhi_sokin.CurrentRow
        ' On failure, focus returns to this grid and the cell edit is cancelled, so the user
        ' cannot move on until chkNyukin accepts column 0.
        If dgvKaiyakuhi_sokin.CurrentCell.ColumnIndex = 0 Then
            If Not chkNyukin(sender, e, dgvKaiyakuhi_sokin) Then
                dgvKaiyakuhi_sokin.Focus()
                e.Cancel = True
                _isValidationFailed = True
            Else
                _isValidationFailed = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Attaches the same TextEditCtrl_KeyPress filter as dgvKaiyakutsuki_sokin through the shared
    ''' TextEditCtrl field.
    ''' </summary>
    Private Sub dgvKaiyakuhi_sokin_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvKaiyakuhi_sokin.EditingControlShowing
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            TextEditCtrl = CType(e.Control, DataGridViewTextBoxEditingControl)
            RemoveHandler TextEditCtrl.KeyPress, AddressOf TextEditCtrl_KeyPress
            AddHandler TextEditCtrl.KeyPress, AddressOf TextEditCtrl_KeyPress
        End If
    End Sub

    ''' <summary>
    ''' Disables IME for columns 1 and 4, the columns dgvKaiyakuhi_koujo_CellEndEdit formats as
    ''' numbers.
    ''' </summary>
    Private Sub dgvKaiyakuhi_koujo_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKaiyakuhi_koujo.CellEnter
        colNo = e.ColumnIndex
        rowNo = e.RowIndex
        Select Case e.ColumnIndex
            Case 1, 4
                dgvKaiyakuhi_koujo.ImeMode = Windows.Forms.ImeMode.Disable
        End Select
    End Sub

    ''' <summary>
    ''' 入金種別の必須入力チェック
    ''' </summary>
    Private Sub dgvKaiyakuhi_koujo_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgvKaiyakuhi_koujo.CellValidating
        Dim curRow As DataGridViewRow = dgvKaiyakuhi_koujo.CurrentRow
        ' Same column-0 rule as the other grids; a failure also sets the shared
        ' _isValidationFailed flag.
        If dgvKaiyakuhi_koujo.CurrentCell.ColumnIndex = 0 Then
            If Not chkNyukin(sender, e, dgvKaiyakuhi_koujo) Then
                dgvKaiyakuhi_koujo.Focus()
                e.Cancel = True
                _isValidationFailed = True
            Else
                _isValidationFailed = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores the editor in the field named after dgvKaiyakutsuki_koujo and attaches that grid's
    ''' handler, so both deduction grids share one field and one filter.
    ''' </summary>
    Private Sub dgvKaiyakuhi_koujo_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvKaiyakuhi_koujo.EditingControlShowing
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            TextEditCtrl_dgvKaiyakutsuki_koujo = CType(e.Control, DataGridViewTextBoxEditingControl)
            RemoveHandler TextEditCtrl_dgvKaiyakutsuki_koujo.KeyPress, AddressOf TextEditCtrl_dgvKaiyakutsuki_koujo_KeyPress
            AddHandler TextEditCtrl_dgvKaiyakutsuki_koujo.KeyPress, AddressOf TextEditCtrl_dgvKaiyakutsuki_koujo_KeyPress
        End If
    End Sub

#End Region
#Region "DGV"
    ''' <summary>
    ''' Each RowsRemoved handler sets _flgDirty plus one grid-specific update flag. WinForms also
    ''' raises this event for rows removed by code, such as clearing the grid, so reloading rows
    ''' sets these flags too.
    ''' </summary>
    Private Sub dgvKaiyakutsuki_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles dgvKaiyakutsuki.RowsRemoved
        _flgDirty = True
        _blnUpdKaiyakutsuki = True
    End Sub

    Private Sub dgvKaiyakuhi_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles dgvKaiyakuhi.RowsRemoved
        _flgDirty = True
        _blnUpdKaiyakuhi = True
    End Sub

    Private Sub dgvKaiyakutsuki_sokin_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles dgvKaiyakutsuki_sokin.RowsRemoved
        _flgDirty = True
        _blnUpdKaiyakutsuki_Sokin = True
    End Sub

    Private Sub dgvKaiyakuhi_sokin_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles dgvKaiyakuhi_sokin.RowsRemoved
        _flgDirty = True
        _blnUpdKaiyakuhi_Sokin = True
    End Sub

    ''' <summary>
    ''' The deduction grids set the _Koujo_Sokin flags rather than flags named after koujo alone.
    ''' </summary>
    Private Sub dgvKaiyakutsuki_koujo_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles dgvKaiyakutsuki_koujo.RowsRemoved
        _flgDirty = True
        _blnUpdKaiyakutsuki_Koujo_Sokin = True
    End Sub

    Private Sub dgvKaiyakuhi_koujo_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles dgvKaiyakuhi_koujo.RowsRemoved
        _flgDirty = True
        _blnUpdKaiyakuhi_Koujo_Sokin = True
    End Sub

#End Region

#Region "CLICK"

    ''' <summary>
    ''' 実行ボタン
    ''' </summary>
    Private Sub btnExec_Click(sender As Object, e As EventArgs) Handles btnExec.Click
        ' Order of steps: log setup, confirmation, SaveDataCheck_Genzyo, then InsertGenzyoKaifuku.
        ' Cancelling the dialog or a failed check returns before anything is written or logged.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)
        Dim intEnableUpdateOL As Integer = -1 '操作ログ記録可否
        Dim intResult As Integer '登録結果。0:登録成功,1:操作ログ失敗,9:異常終了

        CreateCustomLog(_log4netLogName)
        If comMsg.DispMsg("Q0006", _strDefaultFormText, "解約修繕(原状回復)費の登録", "実行") = MsgBoxResult.Cancel Then
            Exit Sub
        End If

        '原状回復費
        If SaveDataCheck_Genzyo() = False Then Exit Sub
        ' InsertGenzyoKaifuku returns only 0 or 9 in the code shown, which are the two cases
        ' handled below.
        intResult = InsertGenzyoKaifuku() '解約修繕(原状回復)費の登録

        Select Case intResult
            Case 0 '解約修繕(原状回復)費登録処理
                comMsg.DispMsg("I0002", _strDefaultFormText, "解約修繕(原状回復)費の登録")
                ' After a successful save the screen is reset by mode: 1 calls setIns, 2 calls
                ' setUpd, and any other mode leaves the screen as it is.
                Select Case intMode
                    Case 1
                        setIns()
                    Case 2
                        setUpd()
                End Select
            Case 9 '異常終了時
                comMsg.DispMsg("E0028", _strDefaultFormText, "解約修繕(原状回復)費の登録")
                ' A failed save writes an operation log of type 2 here and still writes the
                ' end-of-processing log below, so a failure produces two log entries.
                If FuncOperationLog(CreateOperationLog(2, _strDefaultFormText, "異常終了：解約修繕(原状回復)費の登録処理")) = False Then
                    comMsg.DispMsg("E0001", Me.Text, "操作ログ")
                End If
        End Select

        '操作ログ:解約修繕(原状回復)費の登録処理終了
        If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "解約修繕(原状回復)費の登録処理終了")) = False Then
            comMsg.DispMsg("E0001", Me.Text, "操作ログ")
        End If
    End Sub

    ''' <summary>
    ''' 請求及び契約者請求・充当データ生成
    ''' </summary>
    ''' <returns>処理結果(0:成功、9:異常終了)</returns>
    Private Function InsertGenzyoKaifuku() As Integer
        ' Starting at 9 makes any early Exit Function, such as a failed ConnectionSet, report
        ' failure. The Finally block still calls ConnectionClose on that path.
        InsertGenzyoKaifuku = 9

        Dim log As log4net.ILog = log4net.LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)
        Dim strCmdTimeOut As String '//タイムアウト
        ' Read once, so every insert in the transaction receives the same timestamp.
        Dim dtmSysDate As DateTime = com.GetDateTime()
        Dim blnRet As Boolean = True
        Dim bytChangeFlg_Seikyu As Decimal = -1D '請求データ作成対象:1
        Dim bytChangeFlg_Yanushi As Decimal = 0D '請求データ作成対象:1
        Dim intDefaultFuriDateAdd As Integer = 1 '振替日付加算日数:当月

        Try
            '//DBオープン
            If ConnectionSet(Nothing) = False Then Exit Function

            'コマンドタイムアウト取得
            strCmdTimeOut = CStr(GetDBCommandTimeOutSet())

            ' One command object carries the transaction, so every Insert*SQL call runs on Con
            ' inside the same transaction, and the calls commit or roll back together.
            Using sqlTran As SqlClient.SqlCommand = New SqlClient.SqlCommand
                Dim objSQLTrans As SqlClient.SqlTransaction = CType(Con.BeginTransaction(), SqlClient.SqlTransaction)
                sqlTran.Connection = Con
                sqlTran.Transaction = objSQLTrans

                ' Example: with _blnUpdSeikyu False, _blnUpdYanushi True and rbKozyo checked, only
                ' InsertYanushiKoujoSQL runs. If neither flag is set, blnRet stays True and an
                ' empty transaction commits with result 0.
                If _blnUpdSeikyu Then
                    blnRet = InsertSeikyuSQL(sqlTran, dtmSysDate, strCmdTimeOut)
                End If

                ' The Yanushi step runs only if the Seikyu step did not fail. rbKozyo selects the
                ' deduction insert and rbSeikyu the billing insert, and each call's return value
                ' replaces blnRet.
                If blnRet AndAlso _blnUpdYanushi Then
                    '控除の場合
                    If rbKozyo.Checked Then
                        blnRet = InsertYanushiKoujoSQL(sqlTran, dtmSysDate, strCmdTimeOut)
                    End If

                    '請求の場合
                    If rbSeikyu.Checked Then
                        blnRet = InsertYanushiSeikyuSQL(sqlTran, dtmSysDate, strCmdTimeOut)
                    End If

                End If

                ' A commit marks the form clean, but the per-grid _blnUpd flags are not reset
                ' here.
                If blnRet = True Then
                    objSQLTrans.Commit()
                    _flgDirty = False
                    InsertGenzyoKaifuku = 0
                Else
                    objSQLTrans.Rollback()
                    InsertGenzyoKaifuku = 9
                End If
            End Using

        Catch ex As Exception
            ' Errors from the connection, the transaction or any insert are shown to the user,
            ' logged with their stack trace, and reported as 9. The Using block disposes the
            ' command on the way out.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            InsertGenzyoKaifuku = 9
        Finally
            'DBクローズ
            ConnectionClose()
        End Try

    End Function

#End Region

End Class
