' Handles cell editing in three deduction grids (Maitsuki, Keiyaku, Koshin) and one billing grid
' (Seikyu Maitsuki), keeping each deduction row's tax cells consistent with its tax kind, rate and
' amount. Every grid follows the same cycle. CellEnter records the cell in the form-level colNo
' and rowNo fields, clears selection in the sibling grids and disables the IME for filtered
' columns. EditingControlShowing stores the grid's text editing control in a form field and
' attaches a KeyPress filter, which reads colNo to decide whether to screen keys. CellEndEdit
' detaches that filter, then reformats the edited value and refreshes the row's tax and rate
' cells. Because colNo and rowNo are shared by all four grids, the filter acts on whichever cell
' was entered or edited most recently.
Option Explicit On

Partial Public Class frmKanrizyoho
    Inherits Form

    '-------------------------------------------------------------------------------
    '控除入力リスト(毎月)   - 　 CellEndEdit
    '-------------------------------------------------------------------------------
    Private Sub dgvKojoNyukinList_Maitsuki_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKojoNyukinList_Maitsuki.CellEndEdit

        ' A fresh Common instance supplies FncConvZeno, whose results are compared with numbers
        ' below, and FncConvEmpty, whose results are tested for blank text.
        Dim cmd As New Common
        Dim DecNum As Decimal

        ' Overwriting the shared colNo and rowNo here makes every cell reference below, and the
        ' KeyPress filter, point at the cell whose edit just ended.
        colNo = e.ColumnIndex
        rowNo = e.RowIndex


        ' Columns 1 and 4 take numbers through the filtered text box, column 2 holds the tax kind,
        ' and an edit ending in column 3 recomputes the tax from the row's amount and rate.
        Select Case colNo
            Case 1, 4
                '数字のみ入力制御
                RemoveHandler TextEditCtrl_dgvKojoNyukinList_Maitsuki.KeyPress, AddressOf TextEditCtrl_dgvKojoNyukinList_Maitsuki_KeyPress

                ' Only a value IsNumeric accepts is reformatted here; anything else falls to the
                ' Else branch further down and is blanked.
                If IsNumeric(dgvKojoNyukinList_Maitsuki.Rows(rowNo).Cells(colNo).Value) Then
                    If Not String.IsNullOrWhiteSpace(dgvKojoNyukinList_Maitsuki.Rows(rowNo).Cells(colNo).Value) Then
                        Decimal.TryParse(dgvKojoNyukinList_Maitsuki.Rows(rowNo).Cells(colNo).Value, DecNum)
                        ' The format "#,0" writes whole-number text with group separators, so an
                        ' entry of 1500000 is stored back as the string 1,500,000 under a culture
                        ' using commas, and 1234.4 becomes 1,234.
                        Dim StrNum = DecNum.ToString("#,0")
                        dgvKojoNyukinList_Maitsuki.Rows(rowNo).Cells(colNo).Value = StrNum
                    Else
                        dgvKojoNyukinList_Maitsuki.Rows(rowNo).Cells(colNo).Value = ""
                    End If

                    ' Only column 1 refreshes the tax; column 4 is reformatted and left at that.
                    If colNo = 1 Then
                        '課税区分が「1：外税」の場合に「税額」を計算
                        If cmd.FncConvZeno(Me.dgvKojoNyukinList_Maitsuki.Rows(rowNo).Cells("colTAX_KBN_Maitsuki").Value).Equals(2D) Then
                            '税率
                            If cmd.FncConvZeno(Me.dgvKojoNyukinList_Maitsuki.Rows(rowNo).Cells("colTAX_RATE_Maitsuki").Value) <> 0 Then
                                ' The tax is rewritten only when the converted tax kind equals 2
                                ' and the converted rate is not zero. A blank rate clears the tax.
                                ' A different kind or a zero rate leaves whatever tax is already
                                ' there.
                                If Not String.IsNullOrWhiteSpace(Me.dgvKojoNyukinList_Maitsuki.Rows(rowNo).Cells("colTAX_RATE_Maitsuki").Value) Then
                                    ' CalcTax receives the raw amount and rate cell values, and
                                    ' NumberFormat turns its result into the text shown in the tax
                                    ' cell.
                                    Me.dgvKojoNyukinList_Maitsuki.Rows(rowNo).Cells("colTAX_GAKU_Maitsuki").Value = NumberFormat(CalcTax(Me.dgvKojoNyukinList_Maitsuki.Rows(rowNo).Cells("colKOUJO_GAKU_Maitsuki").Value, Me.dgvKojoNyukinList_Maitsuki.Rows(rowNo).Cells("colTAX_RATE_Maitsuki").Value))
                                Else
                                    Me.dgvKojoNyukinList_Maitsuki.Rows(rowNo).Cells("colTAX_GAKU_Maitsuki").Value = ""
                                End If
                            End If
                        End If
                    End If
                Else
                    ' A non-numeric entry blanks the edited cell, and in column 1 also its tax.
                    dgvKojoNyukinList_Maitsuki.Rows(rowNo).Cells(colNo).Value = ""
                    If colNo = 1 Then dgvKojoNyukinList_Maitsuki.Rows(rowNo).Cells("colTAX_GAKU_Maitsuki").Value = ""
                End If
            ' The tax kind decides which of rate and tax can be edited. Kinds 0 and 1 clear and
            ' lock both cells. Kind 3 clears both but unlocks only the tax, so a tax amount can be
            ' typed directly. Any other kind, such as 2, unlocks both cells without clearing them.
            Case 2
                '課税区分
                If cmd.FncConvZeno(Me.dgvKojoNyukinList_Maitsuki.Rows(rowNo).Cells("colTAX_KBN_Maitsuki").Value) = 0 Or cmd.FncConvZeno(Me.dgvKojoNyukinList_Maitsuki.Rows(rowNo).Cells("colTAX_KBN_Maitsuki").Value) = 1 Then
                    dgvKojoNyukinList_Maitsuki.Rows(rowNo).Cells("colTAX_RATE_Maitsuki").Value = ""
                    dgvKojoNyukinList_Maitsuki.Rows(rowNo).Cells("colTAX_RATE_Maitsuki").ReadOnly = True
                    dgvKojoNyukinList_Maitsuki.Rows(rowNo).Cells("colTAX_GAKU_Maitsuki").Value = ""
                    dgvKojoNyukinList_Maitsuki.Rows(rowNo).Cells("colTAX_GAKU_Maitsuki").ReadOnly = True
                Else
                    ' For kind 3 the rate is blanked and locked, so the column 3 and column 1
                    ' recalculations find no rate and do not overwrite a typed tax.
                    If cmd.FncConvZeno(Me.dgvKojoNyukinList_Maitsuki.Rows(rowNo).Cells("colTAX_KBN_Maitsuki").Value) = 3 Then
                        Me.dgvKojoNyukinList_Maitsuki.Rows(rowNo).Cells("colTAX_GAKU_Maitsuki").Value = ""
                        Me.dgvKojoNyukinList_Maitsuki.Rows(rowNo).Cells("colTAX_GAKU_Maitsuki").ReadOnly = False
                        dgvKojoNyukinList_Maitsuki.Rows(rowNo).Cells("colTAX_RATE_Maitsuki").Value = ""
                        dgvKojoNyukinList_Maitsuki.Rows(rowNo).Cells("colTAX_RATE_Maitsuki").ReadOnly = True
                    Else
                        ' Existing rate and tax values are kept here; the next amount or rate edit
                        ' recalculates the tax.
                        dgvKojoNyukinList_Maitsuki.Rows(rowNo).Cells("colTAX_RATE_Maitsuki").ReadOnly = False
                        dgvKojoNyukinList_Maitsuki.Rows(rowNo).Cells("colTAX_GAKU_Maitsuki").ReadOnly = False
                    End If
                End If
            ' Unlike the column 1 path, this recalculation does not check the tax kind: it runs
            ' whenever both amount and rate are non-blank, and a blank amount or rate clears the
            ' tax.
            Case 3
                '控除額の入力がある場合
                If Not String.IsNullOrWhiteSpace(cmd.FncConvEmpty(dgvKojoNyukinList_Maitsuki.Rows(rowNo).Cells("colKOUJO_GAKU_Maitsuki").Value)) Then
                    '課税区分が「1：外税」の場合に「税額」を計算
                    If Not String.IsNullOrWhiteSpace(cmd.FncConvEmpty(dgvKojoNyukinList_Maitsuki.Rows(rowNo).Cells("colTAX_RATE_Maitsuki").Value)) Then
                        ' Decimal.Parse accepts group separators, so grouped amount text such as
                        ' 1,500,000 parses. The rate text is parsed as an Integer, so it must be a
                        ' whole number. The result is shown with "#,#0", so a computed 12345 is
                        ' displayed as 12,345.
                        dgvKojoNyukinList_Maitsuki.Rows(rowNo).Cells("colTAX_GAKU_Maitsuki").Value = Format(CalcTax(Decimal.Parse(dgvKojoNyukinList_Maitsuki.Rows(rowNo).Cells("colKOUJO_GAKU_Maitsuki").Value.ToString()), Integer.Parse(dgvKojoNyukinList_Maitsuki.Rows(rowNo).Cells("colTAX_RATE_Maitsuki").Value.ToString())), "#,#0")
                    Else
                        dgvKojoNyukinList_Maitsuki.Rows(rowNo).Cells("colTAX_GAKU_Maitsuki").Value = ""
                    End If
                Else
                    dgvKojoNyukinList_Maitsuki.Rows(rowNo).Cells("colTAX_GAKU_Maitsuki").Value = ""
                End If
        End Select

    End Sub

    ''' <summary>
    ''' EditingControlShowing attaches this filter, so it sees keys for every text-box column. It
    ''' passes them through NumericText_KeyPress only while the shared colNo, set on CellEnter, is 1
    ''' or 4, and lets them through untouched elsewhere.
    ''' </summary>
    Private Sub TextEditCtrl_dgvKojoNyukinList_Maitsuki_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Select Case colNo
            Case 1, 4
                NumericText_KeyPress(sender, e)
        End Select
    End Sub

    ''' <summary>
    ''' CellEnter fires before editing begins, so colNo is already current when the filter first
    ''' runs. Clearing the two sibling deduction grids leaves only one of the three showing a
    ''' selection.
    ''' </summary>
    Private Sub dgvKojoNyukinList_Maitsuki_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKojoNyukinList_Maitsuki.CellEnter
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        dgvKojoNyukinList_Keiyaku.ClearSelection()
        dgvKojoNyukinList_Koshin.ClearSelection()

        Select Case e.ColumnIndex
            ' ImeMode is set on the whole grid rather than the cell, so it remains disabled for
            ' later cells until something else changes it.
            Case 1, 4
                '数字のみ入力制御
                Me.dgvKojoNyukinList_Maitsuki.ImeMode = ImeMode.Disable
        End Select
    End Sub

    ''' <summary>
    ''' Runs every time an edit starts. Any earlier copy of the handler is removed before it is
    ''' attached again.
    ''' </summary>
    Private Sub dgvKojoNyukinList_Maitsuki_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvKojoNyukinList_Maitsuki.EditingControlShowing
        ' Only text-box editors get the filter; any other editor type shown by the grid is left
        ' alone.
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            ' CellEndEdit uses this stored reference to detach the filter when the edit ends.
            TextEditCtrl_dgvKojoNyukinList_Maitsuki = CType(e.Control, DataGridViewTextBoxEditingControl)
            ' RemoveHandler does nothing when the handler is not attached, so this pair leaves
            ' exactly one subscription whether the control is new or reused.
            RemoveHandler TextEditCtrl_dgvKojoNyukinList_Maitsuki.KeyPress, AddressOf TextEditCtrl_dgvKojoNyukinList_Maitsuki_KeyPress
            AddHandler TextEditCtrl_dgvKojoNyukinList_Maitsuki.KeyPress, AddressOf TextEditCtrl_dgvKojoNyukinList_Maitsuki_KeyPress
        End If
    End Sub

    '-------------------------------------------------------------------------------
    '控除入力リスト(係争)   - 　 CellEndEdit
    '-------------------------------------------------------------------------------
    Private Sub dgvKojoNyukinList_Keiyaku_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKojoNyukinList_Keiyaku.CellEndEdit

        ' Same flow as the monthly grid, applied to the Keiyaku grid and its _Keiyaku columns.
        Dim cmd As New Common
        Dim DecNum As Decimal

        ' These assignments share the same form-level fields the monthly grid uses, replacing
        ' whatever cell was recorded there.
        colNo = e.ColumnIndex
        rowNo = e.RowIndex


        Select Case colNo
            Case 1, 4
                '数字のみ入力制御
                RemoveHandler TextEditCtrl_dgvKojoNyukinList_Keiyaku.KeyPress, AddressOf TextEditCtrl_dgvKojoNyukinList_Keiyaku_KeyPress

                ' As in the monthly grid, only numeric text is regrouped; for example, 250000
                ' becomes 250,000.
                If IsNumeric(dgvKojoNyukinList_Keiyaku.Rows(rowNo).Cells(colNo).Value) Then
                    If Not String.IsNullOrWhiteSpace(dgvKojoNyukinList_Keiyaku.Rows(rowNo).Cells(colNo).Value) Then
                        Decimal.TryParse(dgvKojoNyukinList_Keiyaku.Rows(rowNo).Cells(colNo).Value, DecNum)
                        Dim StrNum = DecNum.ToString("#,0")
                        dgvKojoNyukinList_Keiyaku.Rows(rowNo).Cells(colNo).Value = StrNum
                    Else
                        dgvKojoNyukinList_Keiyaku.Rows(rowNo).Cells(colNo).Value = ""
                    End If

                    If colNo = 1 Then
                        '課税区分が「1：外税」の場合に「税額」を計算
                        If cmd.FncConvZeno(Me.dgvKojoNyukinList_Keiyaku.Rows(rowNo).Cells("colTAX_KBN_Keiyaku").Value).Equals(2D) Then
                            '税率
                            If cmd.FncConvZeno(Me.dgvKojoNyukinList_Keiyaku.Rows(rowNo).Cells("colTAX_RATE_Keiyaku").Value) <> 0 Then
                                ' The Keiyaku tax is recalculated only for converted kind 2 with a
                                ' non-zero, non-blank rate; a blank rate clears it and other cases
                                ' keep the current value.
                                If Not String.IsNullOrWhiteSpace(Me.dgvKojoNyukinList_Keiyaku.Rows(rowNo).Cells("colTAX_RATE_Keiyaku").Value) Then
                                    Me.dgvKojoNyukinList_Keiyaku.Rows(rowNo).Cells("colTAX_GAKU_Keiyaku").Value = NumberFormat(CalcTax(Me.dgvKojoNyukinList_Keiyaku.Rows(rowNo).Cells("colKOUJO_GAKU_Keiyaku").Value, Me.dgvKojoNyukinList_Keiyaku.Rows(rowNo).Cells("colTAX_RATE_Keiyaku").Value))
                                Else
                                    Me.dgvKojoNyukinList_Keiyaku.Rows(rowNo).Cells("colTAX_GAKU_Keiyaku").Value = ""
                                End If
                            End If
                        End If
                    End If
                Else
                    ' A value IsNumeric rejects is blanked, and in column 1 the tax is blanked
                    ' too, so no tax stays beside a cleared amount.
                    dgvKojoNyukinList_Keiyaku.Rows(rowNo).Cells(colNo).Value = ""
                    If colNo = 1 Then dgvKojoNyukinList_Keiyaku.Rows(rowNo).Cells("colTAX_GAKU_Keiyaku").Value = ""
                End If
            ' Kinds 0 and 1 lock rate and tax, kind 3 unlocks only the tax, and any other kind
            ' unlocks both.
            Case 2
                '課税区分
                If cmd.FncConvZeno(Me.dgvKojoNyukinList_Keiyaku.Rows(rowNo).Cells("colTAX_KBN_Keiyaku").Value) = 0 Or cmd.FncConvZeno(Me.dgvKojoNyukinList_Keiyaku.Rows(rowNo).Cells("colTAX_KBN_Keiyaku").Value) = 1 Then
                    dgvKojoNyukinList_Keiyaku.Rows(rowNo).Cells("colTAX_RATE_Keiyaku").Value = ""
                    dgvKojoNyukinList_Keiyaku.Rows(rowNo).Cells("colTAX_RATE_Keiyaku").ReadOnly = True
                    dgvKojoNyukinList_Keiyaku.Rows(rowNo).Cells("colTAX_GAKU_Keiyaku").Value = ""
                    dgvKojoNyukinList_Keiyaku.Rows(rowNo).Cells("colTAX_GAKU_Keiyaku").ReadOnly = True
                Else
                    If cmd.FncConvZeno(Me.dgvKojoNyukinList_Keiyaku.Rows(rowNo).Cells("colTAX_KBN_Keiyaku").Value) = 3 Then
                        Me.dgvKojoNyukinList_Keiyaku.Rows(rowNo).Cells("colTAX_GAKU_Keiyaku").Value = ""
                        Me.dgvKojoNyukinList_Keiyaku.Rows(rowNo).Cells("colTAX_GAKU_Keiyaku").ReadOnly = False
                        dgvKojoNyukinList_Keiyaku.Rows(rowNo).Cells("colTAX_RATE_Keiyaku").Value = ""
                        dgvKojoNyukinList_Keiyaku.Rows(rowNo).Cells("colTAX_RATE_Keiyaku").ReadOnly = True
                    Else
                        dgvKojoNyukinList_Keiyaku.Rows(rowNo).Cells("colTAX_RATE_Keiyaku").ReadOnly = False
                        dgvKojoNyukinList_Keiyaku.Rows(rowNo).Cells("colTAX_GAKU_Keiyaku").ReadOnly = False
                    End If
                End If
            Case 3
                '控除額の入力がある場合
                If Not String.IsNullOrWhiteSpace(cmd.FncConvEmpty(dgvKojoNyukinList_Keiyaku.Rows(rowNo).Cells("colKOUJO_GAKU_Keiyaku").Value)) Then
                    '課税区分が「1：外税」の場合に「税額」を計算
                    If Not String.IsNullOrWhiteSpace(cmd.FncConvEmpty(dgvKojoNyukinList_Keiyaku.Rows(rowNo).Cells("colTAX_RATE_Keiyaku").Value)) Then
                        ' Same parse-and-format path as the monthly grid: grouped Decimal amount,
                        ' whole-number Integer rate, result shown with "#,#0".
                        dgvKojoNyukinList_Keiyaku.Rows(rowNo).Cells("colTAX_GAKU_Keiyaku").Value = Format(CalcTax(Decimal.Parse(dgvKojoNyukinList_Keiyaku.Rows(rowNo).Cells("colKOUJO_GAKU_Keiyaku").Value.ToString()), Integer.Parse(dgvKojoNyukinList_Keiyaku.Rows(rowNo).Cells("colTAX_RATE_Keiyaku").Value.ToString())), "#,#0")
                    Else
                        dgvKojoNyukinList_Keiyaku.Rows(rowNo).Cells("colTAX_GAKU_Keiyaku").Value = ""
                    End If
                Else
                    dgvKojoNyukinList_Keiyaku.Rows(rowNo).Cells("colTAX_GAKU_Keiyaku").Value = ""
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Screens keys only while the shared colNo is 1 or 4; other columns of the Keiyaku grid accept
    ''' any key.
    ''' </summary>
    Private Sub TextEditCtrl_dgvKojoNyukinList_Keiyaku_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Select Case colNo
            Case 1, 4
                NumericText_KeyPress(sender, e)
        End Select
    End Sub

    ''' <summary>
    ''' Clears the monthly and Koshin grids so that the Keiyaku grid alone shows a selection.
    ''' </summary>
    Private Sub dgvKojoNyukinList_Keiyaku_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKojoNyukinList_Keiyaku.CellEnter
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        dgvKojoNyukinList_Maitsuki.ClearSelection()
        dgvKojoNyukinList_Koshin.ClearSelection()

        Select Case e.ColumnIndex
            Case 1, 4
                '数字のみ入力制御
                Me.dgvKojoNyukinList_Keiyaku.ImeMode = ImeMode.Disable
        End Select
    End Sub

    ''' <summary>
    ''' Attaches the filter on every edit start, after removing any earlier copy.
    ''' </summary>
    Private Sub dgvKojoNyukinList_Keiyaku_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvKojoNyukinList_Keiyaku.EditingControlShowing
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            TextEditCtrl_dgvKojoNyukinList_Keiyaku = CType(e.Control, DataGridViewTextBoxEditingControl)
            ' Removing before adding keeps a single KeyPress subscription on the Keiyaku editing
            ' control across repeated edits.
            RemoveHandler TextEditCtrl_dgvKojoNyukinList_Keiyaku.KeyPress, AddressOf TextEditCtrl_dgvKojoNyukinList_Keiyaku_KeyPress
            AddHandler TextEditCtrl_dgvKojoNyukinList_Keiyaku.KeyPress, AddressOf TextEditCtrl_dgvKojoNyukinList_Keiyaku_KeyPress
        End If
    End Sub

    '-------------------------------------------------------------------------------
    '控除入力リスト(更新手数料)   - 　 CellEndEdit
    '-------------------------------------------------------------------------------
    Private Sub dgvKojoNyukinList_Koshin_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKojoNyukinList_Koshin.CellEndEdit

        ' Mirrors the other two deduction grids for the Koshin grid and its _Koshin columns.
        Dim cmd As New Common
        Dim DecNum As Decimal

        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        Select Case colNo
            Case 1, 4
                '数字のみ入力制御
                RemoveHandler TextEditCtrl_dgvKojoNyukinList_Koshin.KeyPress, AddressOf TextEditCtrl_dgvKojoNyukinList_Koshin_KeyPress

                If IsNumeric(dgvKojoNyukinList_Koshin.Rows(rowNo).Cells(colNo).Value) Then
                    If Not String.IsNullOrWhiteSpace(dgvKojoNyukinList_Koshin.Rows(rowNo).Cells(colNo).Value) Then
                        ' The parsed Decimal is rewritten as grouped whole-number text; for
                        ' example, 98765 becomes 98,765.
                        Decimal.TryParse(dgvKojoNyukinList_Koshin.Rows(rowNo).Cells(colNo).Value, DecNum)
                        Dim StrNum = DecNum.ToString("#,0")
                        dgvKojoNyukinList_Koshin.Rows(rowNo).Cells(colNo).Value = StrNum
                    Else
                        dgvKojoNyukinList_Koshin.Rows(rowNo).Cells(colNo).Value = ""
                    End If

                    If colNo = 1 Then
                        '課税区分が「1：外税」の場合に「税額」を計算
                        If cmd.FncConvZeno(Me.dgvKojoNyukinList_Koshin.Rows(rowNo).Cells("colTAX_KBN_Koshin").Value).Equals(2D) Then
                            '税率
                            If cmd.FncConvZeno(Me.dgvKojoNyukinList_Koshin.Rows(rowNo).Cells("colTAX_RATE_Koshin").Value) <> 0 Then
                                If Not String.IsNullOrWhiteSpace(Me.dgvKojoNyukinList_Koshin.Rows(rowNo).Cells("colTAX_RATE_Koshin").Value) Then
                                    ' The Koshin tax comes from CalcTax on the raw amount and
                                    ' rate, only for converted kind 2 with a non-zero rate.
                                    Me.dgvKojoNyukinList_Koshin.Rows(rowNo).Cells("colTAX_GAKU_Koshin").Value = NumberFormat(CalcTax(Me.dgvKojoNyukinList_Koshin.Rows(rowNo).Cells("colKOUJO_GAKU_Koshin").Value, Me.dgvKojoNyukinList_Koshin.Rows(rowNo).Cells("colTAX_RATE_Koshin").Value))
                                Else
                                    Me.dgvKojoNyukinList_Koshin.Rows(rowNo).Cells("colTAX_GAKU_Koshin").Value = ""
                                End If
                            End If
                        End If
                    End If
                Else
                    dgvKojoNyukinList_Koshin.Rows(rowNo).Cells(colNo).Value = ""
                    If colNo = 1 Then dgvKojoNyukinList_Koshin.Rows(rowNo).Cells("colTAX_GAKU_Koshin").Value = ""
                End If
            ' The same kind rules as the other grids decide whether the Koshin rate and tax cells
            ' are cleared and locked.
            Case 2
                '課税区分
                If cmd.FncConvZeno(Me.dgvKojoNyukinList_Koshin.Rows(rowNo).Cells("colTAX_KBN_Koshin").Value) = 0 Or cmd.FncConvZeno(Me.dgvKojoNyukinList_Koshin.Rows(rowNo).Cells("colTAX_KBN_Koshin").Value) = 1 Then
                    dgvKojoNyukinList_Koshin.Rows(rowNo).Cells("colTAX_RATE_Koshin").Value = ""
                    dgvKojoNyukinList_Koshin.Rows(rowNo).Cells("colTAX_RATE_Koshin").ReadOnly = True
                    dgvKojoNyukinList_Koshin.Rows(rowNo).Cells("colTAX_GAKU_Koshin").Value = ""
                    dgvKojoNyukinList_Koshin.Rows(rowNo).Cells("colTAX_GAKU_Koshin").ReadOnly = True
                Else
                    If cmd.FncConvZeno(Me.dgvKojoNyukinList_Koshin.Rows(rowNo).Cells("colTAX_KBN_Koshin").Value) = 3 Then
                        Me.dgvKojoNyukinList_Koshin.Rows(rowNo).Cells("colTAX_GAKU_Koshin").Value = ""
                        Me.dgvKojoNyukinList_Koshin.Rows(rowNo).Cells("colTAX_GAKU_Koshin").ReadOnly = False
                        dgvKojoNyukinList_Koshin.Rows(rowNo).Cells("colTAX_RATE_Koshin").Value = ""
                        dgvKojoNyukinList_Koshin.Rows(rowNo).Cells("colTAX_RATE_Koshin").ReadOnly = True
                    Else
                        dgvKojoNyukinList_Koshin.Rows(rowNo).Cells("colTAX_RATE_Koshin").ReadOnly = False
                        dgvKojoNyukinList_Koshin.Rows(rowNo).Cells("colTAX_GAKU_Koshin").ReadOnly = False
                    End If
                End If
            Case 3
                '控除額の入力がある場合
                If Not String.IsNullOrWhiteSpace(cmd.FncConvEmpty(dgvKojoNyukinList_Koshin.Rows(rowNo).Cells("colKOUJO_GAKU_Koshin").Value)) Then
                    '課税区分が「1：外税」の場合に「税額」を計算
                    If Not String.IsNullOrWhiteSpace(cmd.FncConvEmpty(dgvKojoNyukinList_Koshin.Rows(rowNo).Cells("colTAX_RATE_Koshin").Value)) Then
                        ' Runs without a tax-kind check, like the other column 3 paths, whenever
                        ' both amount and rate have text.
                        dgvKojoNyukinList_Koshin.Rows(rowNo).Cells("colTAX_GAKU_Koshin").Value = Format(CalcTax(Decimal.Parse(dgvKojoNyukinList_Koshin.Rows(rowNo).Cells("colKOUJO_GAKU_Koshin").Value.ToString()), Integer.Parse(dgvKojoNyukinList_Koshin.Rows(rowNo).Cells("colTAX_RATE_Koshin").Value.ToString())), "#,#0")
                    Else
                        dgvKojoNyukinList_Koshin.Rows(rowNo).Cells("colTAX_GAKU_Koshin").Value = ""
                    End If
                Else
                    dgvKojoNyukinList_Koshin.Rows(rowNo).Cells("colTAX_GAKU_Koshin").Value = ""
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Reads the shared colNo, so a key in the Koshin editor is filtered only while column 1 or 4
    ''' is current.
    ''' </summary>
    Private Sub TextEditCtrl_dgvKojoNyukinList_Koshin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Select Case colNo
            Case 1, 4
                NumericText_KeyPress(sender, e)
        End Select
    End Sub

    ''' <summary>
    ''' Clears the monthly and Keiyaku grids so that only the Koshin grid shows a selection.
    ''' </summary>
    Private Sub dgvKojoNyukinList_Koshin_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKojoNyukinList_Koshin.CellEnter
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        dgvKojoNyukinList_Maitsuki.ClearSelection()
        dgvKojoNyukinList_Keiyaku.ClearSelection()

        Select Case e.ColumnIndex
            Case 1, 4
                '数字のみ入力制御
                Me.dgvKojoNyukinList_Koshin.ImeMode = ImeMode.Disable
        End Select
    End Sub

    ''' <summary>
    ''' Attaches the filter on every edit start, after removing any earlier copy.
    ''' </summary>
    Private Sub dgvKojoNyukinList_Koshin_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvKojoNyukinList_Koshin.EditingControlShowing
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            ' Keeps the Koshin editing control so CellEndEdit can detach the filter from the same
            ' instance.
            TextEditCtrl_dgvKojoNyukinList_Koshin = CType(e.Control, DataGridViewTextBoxEditingControl)
            RemoveHandler TextEditCtrl_dgvKojoNyukinList_Koshin.KeyPress, AddressOf TextEditCtrl_dgvKojoNyukinList_Koshin_KeyPress
            AddHandler TextEditCtrl_dgvKojoNyukinList_Koshin.KeyPress, AddressOf TextEditCtrl_dgvKojoNyukinList_Koshin_KeyPress
        End If
    End Sub

    '請求入力リスト(毎月)   - 　 CellEndEdit
    '-------------------------------------------------------------------------------
    Private Sub dgvSeikyuNyukinList_Maitsuki_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSeikyuNyukinList_Maitsuki.CellEndEdit
        ' The billing grid only filters input; nothing is reformatted or recalculated when an edit
        ' ends.
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        Select Case colNo
            Case 1, 2
                ' Detaching here keeps the filter off after the edit; EditingControlShowing
                ' attaches it again when the next edit starts.
                RemoveHandler TextEditCtrl_dgvSeikyuNyukinList_Maitsuki.KeyPress, AddressOf TextEditCtrl_dgvSeikyuNyukinList_Maitsuki_KeyPress
        End Select

    End Sub

    ''' <summary>
    ''' Clears the Keiyaku and Koshin billing grids, so the selection shows only in this grid.
    ''' </summary>
    Private Sub dgvSeikyuNyukinList_Maitsuki_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSeikyuNyukinList_Maitsuki.CellEnter
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        dgvSeikyuNyukinList_Keiyaku.ClearSelection()
        dgvSeikyuNyukinList_Koshin.ClearSelection()

        Select Case e.ColumnIndex
            Case 1, 2
                '数字/ハイフン/ドット入力制御
                Me.dgvSeikyuNyukinList_Maitsuki.ImeMode = ImeMode.Disable
        End Select
    End Sub

    ''' <summary>
    ''' Attaches the filter on every edit start, after removing any earlier copy.
    ''' </summary>
    Private Sub dgvSeikyuNyukinList_Maitsuki_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvSeikyuNyukinList_Maitsuki.EditingControlShowing
        ' Captures the billing grid's text editor and attaches its filter once per edit, removing
        ' any earlier subscription first.
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            TextEditCtrl_dgvSeikyuNyukinList_Maitsuki = CType(e.Control, DataGridViewTextBoxEditingControl)
            RemoveHandler TextEditCtrl_dgvSeikyuNyukinList_Maitsuki.KeyPress, AddressOf TextEditCtrl_dgvSeikyuNyukinList_Maitsuki_KeyPress
            AddHandler TextEditCtrl_dgvSeikyuNyukinList_Maitsuki.KeyPress, AddressOf TextEditCtrl_dgvSeikyuNyukinList_Maitsuki_KeyPress
        End If
    End Sub

    ''' <summary>
    ''' Uses NumericHyphenDotText_KeyPress rather than the digits-only filter, applied only while
    ''' the shared colNo is 1 or 2.
    ''' </summary>
    Private Sub TextEditCtrl_dgvSeikyuNyukinList_Maitsuki_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Select Case colNo
            Case 1, 2
                NumericHyphenDotText_KeyPress(sender, e)
        End Select
    End Sub

End Class
