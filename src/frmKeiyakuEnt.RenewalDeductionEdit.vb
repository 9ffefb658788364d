' Keeps three DataGridView grids consistent while the user edits amounts, tax categories and tax
' rates: dgvJikaiMaitsuki, dgvMaitsuki_koujo and dgvKeiyaku_koujo. Each CellEndEdit handler writes
' the edited position into the form-level colNo and rowNo fields. It reformats numeric amount
' cells and recomputes the row's tax cell through CalcTax when the category, rate and amount allow
' it. A change of category or rate also clears, fills or locks the rate and tax cells. Only
' dgvJikaiMaitsuki edits go on to call calc_dgvJikaiMaitsuki, which refreshes that grid's total
' label. For dgvMaitsuki_koujo, EditingControlShowing attaches a KeyPress handler to the text
' editor, and CellEndEdit on columns 1 and 4 detaches it again.
Partial Public Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

#Region "'   関数・サブルーチン"
    ''' <summary>
    ''' Sums the amount and tax cells of every row of dgvJikai and shows the grand total in
    ''' lblJikai_Goukei.
    ''' </summary>
    Private Sub calc_dgvJikai()

        ' Set to Rows.Count - 2, so the loop stops one row short of the last grid row. With 3 rows
        ' only indexes 0 and 1 are summed. With 0 or 1 rows the loop body never runs and the label
        ' shows 0.
        Dim intMaxRowIndex As Integer
        Dim decGoukeiKingaku As Decimal

        '   行数を取得するよ
        intMaxRowIndex = dgvJikai.Rows.Count - 2

        ' The total starts at 0 on every call, so the label always reflects the grid's current
        ' contents and never a running total.
        decGoukeiKingaku = 0

        '   行数分ループ
        For dgvRowsNo As Integer = 0 To intMaxRowIndex

            ' Both cells of a row go through com.FncConvZeno before adding. The code treats its
            ' result of 0 as "no value", so blank cells add nothing. If a row gives 10000 and 1000
            ' and the next gives 5000 and 0, the label shows 16,000.
            decGoukeiKingaku = decGoukeiKingaku + com.FncConvZeno(dgvJikai.Rows(dgvRowsNo).Cells("txtJikai_Seikyugaku").Value) + com.FncConvZeno(dgvJikai.Rows(dgvRowsNo).Cells("txtJikai_Zeigaku").Value)

        Next

        '   合計金額を表示する
        lblJikai_Goukei.Text = Format(decGoukeiKingaku, "#,0")

    End Sub
#End Region

#Region "★ｸﾞﾘｯﾄﾞ"

#Region "gvJikaiMaitsuki　clickイベント"
    ''' <summary>
    ''' Runs after any cell of dgvJikaiMaitsuki is edited: it normalises the value, recomputes the
    ''' row's tax where the column requires it, and always refreshes the grid total for the columns
    ''' it handles.
    ''' </summary>
    Private Sub dgvJikaiMaitsuki_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvJikaiMaitsuki.CellEndEdit

        'ｸﾘｯｸされたセルの位置を取得
        colNo = e.ColumnIndex
        ' colNo and rowNo are form fields, not locals, so every handler that assigns them replaces
        ' the position recorded by the previous one.
        rowNo = e.RowIndex

        ' Column 1 and columns 4 and 7 are typed numbers, column 2 is the tax category and column
        ' 3 is the tax rate; any other column is ignored.
        Select Case colNo

            Case 1, 4, 7
                ' Pairs with the AddHandler done when the text editor appears, so the reused
                ' editing control does not gather a second subscription on the next edit.
                RemoveHandler TextEditCtrl_dgvJikaiMaitsuki.KeyPress, AddressOf TextEditCtrl_dgvJikaiMaitsuki_KeyPress
                ' IsNumeric is False for blank or text input, which sends control to the Else
                ' branch that clears the amount and tax cells.
                If IsNumeric(dgvJikaiMaitsuki.Rows(rowNo).Cells(colNo).Value) Then
                    '2019.09.24 Stringから数値型に変換する処理を追加する▶▶▶
                    If (colNo = 1 Or colNo = 4) Then '   2023.08.09 発生条件変更
                        ' The cell is reformatted through CommonFormat.NumberFormat only when
                        ' retValue does not give "0". Column 7 is never reformatted and never
                        ' re-totalled here.
                        If retValue(dgvJikaiMaitsuki.Rows(rowNo).Cells(colNo).Value) <> "0" Then
                            dgvJikaiMaitsuki.Rows(rowNo).Cells(colNo).Value = CommonFormat.NumberFormat(CStr(dgvJikaiMaitsuki.Rows(rowNo).Cells(colNo).Value))
                        End If
                        ' This total is taken before any tax recalculation below, so for column 1
                        ' a second call follows once the tax cell has been rewritten.
                        calc_dgvJikaiMaitsuki() '   2023.08.02
                    End If
                    ' Only a change of the amount column leads to tax recalculation. Categories 2
                    ' and 3 compute tax from the amount, while 0 and 1 leave the tax cell as it
                    ' is.
                    If colNo = 1 Then
                        '2019.09.24 ◀◀◀
                        '   課税区分別に計算処理を分岐
                        If FncConvZeno(dgvJikaiMaitsuki.Rows(rowNo).Cells("cmbJikaiMaitsuki_Zeikubun").Value).Equals(2) Or FncConvZeno(dgvJikaiMaitsuki.Rows(rowNo).Cells("cmbJikaiMaitsuki_Zeikubun").Value).Equals(3) Then

                            ' A rate that FncConvZeno turns into 0 (blank or zero) skips the
                            ' calculation and keeps the existing tax value.
                            If Not com.FncConvZeno(dgvJikaiMaitsuki.Rows(rowNo).Cells("cmbJikaiMaitsuki_Zeiritsu").Value) = 0 Then

                                ' An empty or whitespace amount blanks the tax cell instead of
                                ' passing an empty string to CDec.
                                If Not String.IsNullOrWhiteSpace(dgvJikaiMaitsuki.Rows(rowNo).Cells("txtJikaiMaitsuki_Seikyugaku").Value) Then
                                    ' The amount is converted with CDec and the rate with CInt,
                                    ' passed to CalcTax, and the result is formatted before being
                                    ' stored back as text.
                                    dgvJikaiMaitsuki.Rows(rowNo).Cells("txtJikaiMaitsuki_Zeigaku").Value = CommonFormat.NumberFormat(CStr(CalcTax(CDec(dgvJikaiMaitsuki.Rows(rowNo).Cells("txtJikaiMaitsuki_Seikyugaku").Value), CInt(dgvJikaiMaitsuki.Rows(rowNo).Cells("cmbJikaiMaitsuki_Zeiritsu").Value))))
                                Else
                                    dgvJikaiMaitsuki.Rows(rowNo).Cells("txtJikaiMaitsuki_Zeigaku").Value = ""
                                End If

                            End If

                        End If

                        '   2023.08.02
                        calc_dgvJikaiMaitsuki()
                    End If
                Else
                    ' Non-numeric input in column 1, 4 or 7 clears the amount and tax cells by
                    ' name, not only the edited cell, and then re-totals the grid so the cleared
                    ' amounts drop out of the label.
                    dgvJikaiMaitsuki.Rows(rowNo).Cells("txtJikaiMaitsuki_Seikyugaku").Value = ""
                    dgvJikaiMaitsuki.Rows(rowNo).Cells("txtJikaiMaitsuki_Zeigaku").Value = ""
                    calc_dgvJikaiMaitsuki()
                End If

            ' Columns 2 and 3 re-derive the row's tax and editability from the current category
            ' and rate.
            Case 2, 3

                ' The category decides which cells the user may edit. 0 and 1 lock both rate and
                ' tax, 3 locks the rate but allows typed tax, and every other value sets the
                ' default rate and unlocks both.
                If colNo = 2 Then

                    '   課税区分が非課税(0)又は不課税(1)の場合
                    If FncConvZeno(dgvJikaiMaitsuki.Rows(rowNo).Cells("cmbJikaiMaitsuki_Zeikubun").Value).Equals(0) Or FncConvZeno(dgvJikaiMaitsuki.Rows(rowNo).Cells("cmbJikaiMaitsuki_Zeikubun").Value).Equals(1) Then

                        '   各セルの値を初期化する
                        dgvJikaiMaitsuki.Rows(rowNo).Cells("cmbJikaiMaitsuki_Zeiritsu").Value = ""                      '   税率
                        ' Making the rate read-only after blanking it stops a rate from being
                        ' entered for an untaxed row.
                        dgvJikaiMaitsuki.Rows(rowNo).Cells("cmbJikaiMaitsuki_Zeiritsu").ReadOnly = True
                        dgvJikaiMaitsuki.Rows(rowNo).Cells("txtJikaiMaitsuki_Zeigaku").Value = ""                      '   税額
                        dgvJikaiMaitsuki.Rows(rowNo).Cells("txtJikaiMaitsuki_Zeigaku").ReadOnly = True

                        '   課税区分が外税(3)の場合
                    ElseIf FncConvZeno(dgvJikaiMaitsuki.Rows(rowNo).Cells("cmbJikaiMaitsuki_Zeikubun").Value).Equals(3) Then

                        '   各セルの値を初期化する
                        dgvJikaiMaitsuki.Rows(rowNo).Cells("cmbJikaiMaitsuki_Zeiritsu").Value = ""                      '   税率
                        ' Category 3 clears and locks the rate but leaves the tax cell writable,
                        ' so the tax is typed in by hand.
                        dgvJikaiMaitsuki.Rows(rowNo).Cells("cmbJikaiMaitsuki_Zeiritsu").ReadOnly = True
                        dgvJikaiMaitsuki.Rows(rowNo).Cells("txtJikaiMaitsuki_Zeigaku").Value = ""                      '   税額
                        ' The tax cell is unlocked here because category 3 rows take a typed tax
                        ' value instead of a computed one.
                        dgvJikaiMaitsuki.Rows(rowNo).Cells("txtJikaiMaitsuki_Zeigaku").ReadOnly = False

                    Else    '   課税区分が内税(2)の場合

                        ' Any category other than 0, 1 or 3 lands here, receives
                        ' _decDefaultTaxRate and has both cells unlocked.
                        dgvJikaiMaitsuki.Rows(rowNo).Cells("cmbJikaiMaitsuki_Zeiritsu").Value = _decDefaultTaxRate        '   税率
                        dgvJikaiMaitsuki.Rows(rowNo).Cells("cmbJikaiMaitsuki_Zeiritsu").ReadOnly = False
                        dgvJikaiMaitsuki.Rows(rowNo).Cells("txtJikaiMaitsuki_Zeigaku").Value = ""                              '   税額
                        dgvJikaiMaitsuki.Rows(rowNo).Cells("txtJikaiMaitsuki_Zeigaku").ReadOnly = False

                        '   請求金額と税率が入っている場合（SIN201502112 - 消費税対応 2015.02.16）
                        If Not com.FncConvZeno(dgvJikaiMaitsuki.Rows(rowNo).Cells("txtJikaiMaitsuki_Seikyugaku").Value) = 0 AndAlso Not com.FncConvZeno(dgvJikaiMaitsuki.Rows(rowNo).Cells("cmbJikaiMaitsuki_Zeiritsu").Value) = 0 Then
                            ' Tax is computed at once only when both the amount and the rate are
                            ' non-zero. Otherwise the tax cell stays blank, as cleared above.
                            dgvJikaiMaitsuki.Rows(rowNo).Cells("txtJikaiMaitsuki_Zeigaku").Value = CommonFormat.NumberFormat(CStr(CalcTax(CDec(dgvJikaiMaitsuki.Rows(rowNo).Cells("txtJikaiMaitsuki_Seikyugaku").Value), CInt(dgvJikaiMaitsuki.Rows(rowNo).Cells("cmbJikaiMaitsuki_Zeiritsu").Value))))
                        End If

                    End If

                    '   2023.08.02
                    calc_dgvJikaiMaitsuki()

                End If

                ' A rate change recomputes tax from the current amount but never changes which
                ' cells are read-only.
                If colNo = 3 Then

                    '   税率が0又は" "の場合
                    If com.FncConvZeno(dgvJikaiMaitsuki.Rows(rowNo).Cells("cmbJikaiMaitsuki_Zeiritsu").Value) = 0 Then

                        ' A zero or blank rate always blanks the tax, whatever the category.
                        dgvJikaiMaitsuki.Rows(rowNo).Cells("txtJikaiMaitsuki_Zeigaku").Value = ""

                    Else

                        ' A zero or blank amount leaves the tax cell untouched instead of writing
                        ' a zero tax.
                        If Not com.FncConvZeno(dgvJikaiMaitsuki.Rows(rowNo).Cells("txtJikaiMaitsuki_Seikyugaku").Value) = 0 Then
                            ' Categories 0 and 1 never receive a computed tax here, even if a rate
                            ' is somehow present.
                            If Not (FncConvZeno(dgvJikaiMaitsuki.Rows(rowNo).Cells("cmbJikaiMaitsuki_Zeikubun").Value).Equals(0) Or FncConvZeno(dgvJikaiMaitsuki.Rows(rowNo).Cells("cmbJikaiMaitsuki_Zeikubun").Value).Equals(1)) Then
                                dgvJikaiMaitsuki.Rows(rowNo).Cells("txtJikaiMaitsuki_Zeigaku").Value = CommonFormat.NumberFormat(CStr(CalcTax(CDec(dgvJikaiMaitsuki.Rows(rowNo).Cells("txtJikaiMaitsuki_Seikyugaku").Value), CInt(dgvJikaiMaitsuki.Rows(rowNo).Cells("cmbJikaiMaitsuki_Zeiritsu").Value))))    '   2018.01.19 消費税の計算の誤り
                            End If
                        End If

                    End If

                    '   2023.08.02
                    calc_dgvJikaiMaitsuki()

                End If

        End Select

    End Sub
#End Region

    ''' <summary>
    ''' Same summing as calc_dgvJikai, applied to dgvJikaiMaitsuki and written to
    ''' lblJikaiMaitsuki_Goukei. It is called after every handled edit in that grid.
    ''' </summary>
    Private Sub calc_dgvJikaiMaitsuki()

        ' Holds Rows.Count - 2, so the last grid row is left out of the sum, and an empty or
        ' one-row grid gives a total of 0.
        Dim intMaxRowIndex As Integer
        Dim decGoukeiKingaku As Decimal

        '   行数を取得するよ
        intMaxRowIndex = dgvJikaiMaitsuki.Rows.Count - 2

        decGoukeiKingaku = 0

        '   行数分ループ
        For dgvRowsNo As Integer = 0 To intMaxRowIndex

            ' Amount plus tax for each row, with FncConvZeno turning blank cells into 0.
            decGoukeiKingaku = decGoukeiKingaku + com.FncConvZeno(dgvJikaiMaitsuki.Rows(dgvRowsNo).Cells("txtJikaiMaitsuki_Seikyugaku").Value) + com.FncConvZeno(dgvJikaiMaitsuki.Rows(dgvRowsNo).Cells("txtJikaiMaitsuki_Zeigaku").Value)

        Next

        '   合計金額を表示する
        lblJikaiMaitsuki_Goukei.Text = Format(decGoukeiKingaku, "#,0")   '   2023.08.02

    End Sub


#Region "dgvMaitsuki_koujo clickイベント"

    ''' <summary>
    ''' Mirrors the dgvJikaiMaitsuki handler for dgvMaitsuki_koujo, using the deduction amount in
    ''' place of the billed amount. It has no column 7 and never refreshes any total label.
    ''' </summary>
    Private Sub dgvMaitsuki_koujo_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMaitsuki_koujo.CellEndEdit

        'ｸﾘｯｸされたセルの位置を取得
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        Select Case colNo

            ' Unlike dgvJikaiMaitsuki, both columns 1 and 4 are reformatted here when numeric.
            Case 1, 4
                ' Detaches the KeyPress handler added in dgvMaitsuki_koujo_EditingControlShowing,
                ' so each editing session has exactly one attached handler.
                RemoveHandler TextEditCtrl_dgvMaitsuki_koujo.KeyPress, AddressOf TextEditCtrl_dgvMaitsuki_koujo_KeyPress
                If IsNumeric(dgvMaitsuki_koujo.Rows(rowNo).Cells(colNo).Value) Then
                    ' A value for which retValue gives "0" keeps its text as typed; any other
                    ' numeric value is passed through CommonFormat.NumberFormat.
                    If retValue(dgvMaitsuki_koujo.Rows(rowNo).Cells(colNo).Value) <> "0" Then
                        dgvMaitsuki_koujo.Rows(rowNo).Cells(colNo).Value = CommonFormat.NumberFormat(CStr(dgvMaitsuki_koujo.Rows(rowNo).Cells(colNo).Value))
                    End If

                    ' Only column 1 drives tax recalculation, using txtMaitsuki_Koujo_Koujo as the
                    ' base amount for categories 2 and 3 with a non-zero rate.
                    If colNo = 1 Then

                        '   課税区分別に計算処理を分岐
                        If FncConvZeno(dgvMaitsuki_koujo.Rows(rowNo).Cells("cmbMaitsuki_Koujo_Zeikubun").Value).Equals(2) Or FncConvZeno(dgvMaitsuki_koujo.Rows(rowNo).Cells("cmbMaitsuki_Koujo_Zeikubun").Value).Equals(3) Then

                            If Not com.FncConvZeno(dgvMaitsuki_koujo.Rows(rowNo).Cells("cmbMaitsuki_Koujo_Zeiritsu").Value) = 0 Then

                                If Not String.IsNullOrWhiteSpace(dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Koujo_Koujo").Value) Then
                                    dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Koujo_Zeigaku").Value = CommonFormat.NumberFormat(CStr(CalcTax(CDec(dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Koujo_Koujo").Value), CInt(dgvMaitsuki_koujo.Rows(rowNo).Cells("cmbMaitsuki_Koujo_Zeiritsu").Value))))
                                Else
                                    dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Koujo_Zeigaku").Value = ""
                                End If

                            End If

                        End If
                    End If
                Else
                    ' Non-numeric input in column 1 or 4 blanks both the deduction and its tax.
                    dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Koujo_Koujo").Value = ""
                    dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Koujo_Zeigaku").Value = ""
                End If

            ' Category and rate changes follow the same rules as in dgvJikaiMaitsuki, but without
            ' a total refresh afterwards.
            Case 2, 3

                If colNo = 2 Then

                    '   課税区分が非課税(0)又は不課税(1)の場合
                    If FncConvZeno(dgvMaitsuki_koujo.Rows(rowNo).Cells("cmbMaitsuki_Koujo_Zeikubun").Value).Equals(0) Or FncConvZeno(dgvMaitsuki_koujo.Rows(rowNo).Cells("cmbMaitsuki_Koujo_Zeikubun").Value).Equals(1) Then

                        '   各セルの値を初期化する
                        dgvMaitsuki_koujo.Rows(rowNo).Cells("cmbMaitsuki_Koujo_Zeiritsu").Value = ""                      '   税率
                        ' Categories 0 and 1 blank and lock both the rate and the tax cell.
                        dgvMaitsuki_koujo.Rows(rowNo).Cells("cmbMaitsuki_Koujo_Zeiritsu").ReadOnly = True
                        dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Koujo_Zeigaku").Value = ""                      '   税額
                        dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Koujo_Zeigaku").ReadOnly = True

                        '   課税区分が外税(3)の場合
                    ElseIf FncConvZeno(dgvMaitsuki_koujo.Rows(rowNo).Cells("cmbMaitsuki_Koujo_Zeikubun").Value).Equals(3) Then

                        '   各セルの値を初期化する
                        dgvMaitsuki_koujo.Rows(rowNo).Cells("cmbMaitsuki_Koujo_Zeiritsu").Value = ""                      '   税率
                        dgvMaitsuki_koujo.Rows(rowNo).Cells("cmbMaitsuki_Koujo_Zeiritsu").ReadOnly = True
                        dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Koujo_Zeigaku").Value = ""                      '   税額
                        ' Category 3 keeps the tax cell editable for manual entry while its rate
                        ' is blank and locked.
                        dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Koujo_Zeigaku").ReadOnly = False

                    Else    '   課税区分が内税(2)の場合

                        ' Other categories take _decDefaultTaxRate and compute tax only when both
                        ' the deduction and the rate are non-zero.
                        dgvMaitsuki_koujo.Rows(rowNo).Cells("cmbMaitsuki_Koujo_Zeiritsu").Value = _decDefaultTaxRate        '   税率
                        dgvMaitsuki_koujo.Rows(rowNo).Cells("cmbMaitsuki_Koujo_Zeiritsu").ReadOnly = False
                        dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Koujo_Zeigaku").Value = ""                              '   税額
                        dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Koujo_Zeigaku").ReadOnly = False

                        '   控除金額と税率が入っている場合
                        If Not com.FncConvZeno(dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Koujo_Koujo").Value) = 0 AndAlso Not com.FncConvZeno(dgvMaitsuki_koujo.Rows(rowNo).Cells("cmbMaitsuki_Koujo_Zeiritsu").Value) = 0 Then
                            dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Koujo_Zeigaku").Value = CommonFormat.NumberFormat(CStr(CalcTax(CDec(dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Koujo_Koujo").Value), CInt(dgvMaitsuki_koujo.Rows(rowNo).Cells("cmbMaitsuki_Koujo_Zeiritsu").Value))))
                        End If

                    End If

                End If

                ' A rate change blanks the tax when the rate is 0 or blank. Otherwise it
                ' recomputes only for a non-zero deduction and a category other than 0 or 1.
                If colNo = 3 Then

                    '   税率が0又は" "の場合
                    If com.FncConvZeno(dgvMaitsuki_koujo.Rows(rowNo).Cells("cmbMaitsuki_Koujo_Zeiritsu").Value) = 0 Then

                        dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Koujo_Zeigaku").Value = ""

                    Else

                        ' A zero or blank deduction leaves whatever tax value is already in the
                        ' cell.
                        If Not com.FncConvZeno(dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Koujo_Koujo").Value) = 0 Then
                            If Not (FncConvZeno(dgvMaitsuki_koujo.Rows(rowNo).Cells("cmbMaitsuki_Koujo_Zeikubun").Value).Equals(0) Or FncConvZeno(dgvMaitsuki_koujo.Rows(rowNo).Cells("cmbMaitsuki_Koujo_Zeikubun").Value).Equals(1)) Then
                                dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Koujo_Zeigaku").Value = CommonFormat.NumberFormat(CStr(CalcTax(CDec(dgvMaitsuki_koujo.Rows(rowNo).Cells("txtMaitsuki_Koujo_Koujo").Value), CInt(dgvMaitsuki_koujo.Rows(rowNo).Cells("cmbMaitsuki_Koujo_Zeiritsu").Value))))
                            End If
                        End If

                    End If

                End If

        End Select

    End Sub

    ''' <summary>
    ''' Also overwrites the shared colNo and rowNo, so they track the cell being entered as well as
    ''' the one just edited.
    ''' </summary>
    Private Sub dgvMaitsuki_koujo_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMaitsuki_koujo.CellEnter

        'ｸﾘｯｸされたセルの位置を取得
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        '   選択された列によって処理を分岐
        Select Case e.ColumnIndex

            ' The numeric columns 1 and 4 turn the IME off before typing begins, so digits go
            ' straight into the cell.
            Case 1, 4 '控除額、今回控除額

                ' ImeMode is set on the whole grid, not the cell, so it stays off when focus moves
                ' to other columns until something else changes it.
                dgvMaitsuki_koujo.ImeMode = ImeMode.Off '   IMEをオフにする

        End Select

    End Sub

#End Region

    '****************************************************************************
    '機能      :テキストボックスの編集コントロールが表示される時の処理
    '
    '返り値    :なし
    '****************************************************************************
    Private Sub dgvMaitsuki_koujo_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvMaitsuki_koujo.EditingControlShowing
        '表示されているのがテキストボックスの場合
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            'オブジェクト変数に編集コントロールを代入
            TextEditCtrl_dgvMaitsuki_koujo = DirectCast(e.Control, DataGridViewTextBoxEditingControl)
            'KeyPressイベントハンドラを追加
            AddHandler TextEditCtrl_dgvMaitsuki_koujo.KeyPress, AddressOf TextEditCtrl_dgvMaitsuki_koujo_KeyPress
        End If
    End Sub

#Region "gvKeiyaku_koujo　clickイベント"
    ''' <summary>
    ''' Same flow as dgvMaitsuki_koujo_CellEndEdit, applied to dgvKeiyaku_koujo and its own Koujo,
    ''' Zeigaku, Zeikubun and Zeiritsu cells. No total is recalculated.
    ''' </summary>
    Private Sub dgvKeiyaku_koujo_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKeiyaku_koujo.CellEndEdit

        'ｸﾘｯｸされたセルの位置を取得
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        Select Case colNo

            Case 1, 4
                RemoveHandler TextEditCtrl_dgvMaitsuki_koujo.KeyPress, AddressOf TextEditCtrl_dgvMaitsuki_koujo_KeyPress
                ' Blank or text input fails IsNumeric and clears the row's deduction and tax cells
                ' below.
                If IsNumeric(dgvKeiyaku_koujo.Rows(rowNo).Cells(colNo).Value) Then
                    If retValue(dgvKeiyaku_koujo.Rows(rowNo).Cells(colNo).Value) <> "0" Then
                        dgvKeiyaku_koujo.Rows(rowNo).Cells(colNo).Value = CommonFormat.NumberFormat(CStr(dgvKeiyaku_koujo.Rows(rowNo).Cells(colNo).Value))
                    End If

                    ' Only an edit in column 1 leads to tax recalculation, and only for categories
                    ' 2 and 3 with a non-zero rate.
                    If colNo = 1 Then

                        '   課税区分別に計算処理を分岐
                        If FncConvZeno(dgvKeiyaku_koujo.Rows(rowNo).Cells("cmbKeiyaku_Koujo_Zeikubun").Value).Equals(2) Or FncConvZeno(dgvKeiyaku_koujo.Rows(rowNo).Cells("cmbKeiyaku_Koujo_Zeikubun").Value).Equals(3) Then

                            If Not com.FncConvZeno(dgvKeiyaku_koujo.Rows(rowNo).Cells("cmbKeiyaku_Koujo_Zeiritsu").Value) = 0 Then

                                If Not String.IsNullOrWhiteSpace(dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Koujo_Koujo").Value) Then
                                    dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Koujo_Zeigaku").Value = CommonFormat.NumberFormat(CStr(CalcTax(CDec(dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Koujo_Koujo").Value), CInt(dgvKeiyaku_koujo.Rows(rowNo).Cells("cmbKeiyaku_Koujo_Zeiritsu").Value))))
                                Else
                                    dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Koujo_Zeigaku").Value = ""
                                End If

                            End If

                        End If
                    End If
                Else
                    dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Koujo_Koujo").Value = ""
                    dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Koujo_Zeigaku").Value = ""
                End If

            ' Column 2 sets editability and a default rate by category, while column 3 recomputes
            ' tax from the new rate.
            Case 2, 3

                ' Categories 0 and 1 lock both cells, 3 locks only the rate, and any other value
                ' unlocks both and applies _decDefaultTaxRate.
                If colNo = 2 Then

                    '   課税区分が非課税(0)又は不課税(1)の場合
                    If FncConvZeno(dgvKeiyaku_koujo.Rows(rowNo).Cells("cmbKeiyaku_Koujo_Zeikubun").Value).Equals(0) Or FncConvZeno(dgvKeiyaku_koujo.Rows(rowNo).Cells("cmbKeiyaku_Koujo_Zeikubun").Value).Equals(1) Then

                        '   各セルの値を初期化する
                        dgvKeiyaku_koujo.Rows(rowNo).Cells("cmbKeiyaku_Koujo_Zeiritsu").Value = ""                      '   税率
                        dgvKeiyaku_koujo.Rows(rowNo).Cells("cmbKeiyaku_Koujo_Zeiritsu").ReadOnly = True
                        dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Koujo_Zeigaku").Value = ""                      '   税額
                        dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Koujo_Zeigaku").ReadOnly = True

                        '   課税区分が外税(3)の場合
                    ElseIf FncConvZeno(dgvKeiyaku_koujo.Rows(rowNo).Cells("cmbKeiyaku_Koujo_Zeikubun").Value).Equals(3) Then

                        '   各セルの値を初期化する
                        dgvKeiyaku_koujo.Rows(rowNo).Cells("cmbKeiyaku_Koujo_Zeiritsu").Value = ""                      '   税率
                        dgvKeiyaku_koujo.Rows(rowNo).Cells("cmbKeiyaku_Koujo_Zeiritsu").ReadOnly = True
                        dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Koujo_Zeigaku").Value = ""                      '   税額
                        dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Koujo_Zeigaku").ReadOnly = False

                    Else    '   課税区分が内税(2)の場合

                        ' Tax for this category is filled in at once only if the deduction and the
                        ' default rate are both non-zero.
                        dgvKeiyaku_koujo.Rows(rowNo).Cells("cmbKeiyaku_Koujo_Zeiritsu").Value = _decDefaultTaxRate        '   税率
                        dgvKeiyaku_koujo.Rows(rowNo).Cells("cmbKeiyaku_Koujo_Zeiritsu").ReadOnly = False
                        dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Koujo_Zeigaku").Value = ""                              '   税額
                        dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Koujo_Zeigaku").ReadOnly = False

                        '   控除金額と税率が入っている場合
                        If Not com.FncConvZeno(dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Koujo_Koujo").Value) = 0 AndAlso Not com.FncConvZeno(dgvKeiyaku_koujo.Rows(rowNo).Cells("cmbKeiyaku_Koujo_Zeiritsu").Value) = 0 Then
                            dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Koujo_Zeigaku").Value = CommonFormat.NumberFormat(CStr(CalcTax(CDec(dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Koujo_Koujo").Value), CInt(dgvKeiyaku_koujo.Rows(rowNo).Cells("cmbKeiyaku_Koujo_Zeiritsu").Value))))
                        End If

                    End If

                End If

                ' A blank or zero rate clears the tax; a non-zero rate recomputes it unless the
                ' deduction is zero or the category is 0 or 1.
                If colNo = 3 Then

                    '   税率が0又は" "の場合
                    If com.FncConvZeno(dgvKeiyaku_koujo.Rows(rowNo).Cells("cmbKeiyaku_Koujo_Zeiritsu").Value) = 0 Then

                        dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Koujo_Zeigaku").Value = ""

                    Else

                        ' A zero deduction keeps the current tax cell unchanged.
                        If Not com.FncConvZeno(dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Koujo_Koujo").Value) = 0 Then
                            If Not (FncConvZeno(dgvKeiyaku_koujo.Rows(rowNo).Cells("cmbKeiyaku_Koujo_Zeikubun").Value).Equals(0) Or FncConvZeno(dgvKeiyaku_koujo.Rows(rowNo).Cells("cmbKeiyaku_Koujo_Zeikubun").Value).Equals(1)) Then
                                dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Koujo_Zeigaku").Value = CommonFormat.NumberFormat(CStr(CalcTax(CDec(dgvKeiyaku_koujo.Rows(rowNo).Cells("txtKeiyaku_Koujo_Koujo").Value), CInt(dgvKeiyaku_koujo.Rows(rowNo).Cells("cmbKeiyaku_Koujo_Zeiritsu").Value))))
                            End If
                        End If

                    End If

                End If

        End Select

    End Sub
#End Region

#End Region

End Class
