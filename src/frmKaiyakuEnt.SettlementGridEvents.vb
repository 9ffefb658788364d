' Handles editing in three grids on the form: dgvKaiyakutsuki, dgvKaiyakuhi and dgvAzukari. Each
' grid follows the same cycle: CellEnter records the cell in the shared colNo/rowNo fields and
' disables IME on code or amount columns. EditingControlShowing then attaches a KeyPress filter to
' the reused text editing control for those columns only, and CellValidating checks the typed
' value before the edit is committed. CellEndEdit detaches the filter, formats numbers and, in the
' two tax-bearing grids, keeps the tax-category, rate and tax cells consistent with one another. A
' failed validation cancels the move, refocuses the grid and sets the shared _isValidationFailed
' flag; a pass clears it.
Imports System.Reflection
Imports log4net

Partial Public Class frmKaiyakuEnt
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナーで必要です。"

#End Region

    ''' <summary>
    ''' Runs after CellValidating has accepted the value, so the cell here already holds the
    ''' committed text, and Value (not EditedFormattedValue) is read throughout.
    ''' </summary>
    Private Sub dgvKaiyaku_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKaiyakutsuki.CellEndEdit
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        Select Case colNo
            Case 0
                ' Column 0 is the contract number already checked for duplicates in
                ' CellValidating; once it is accepted, row defaults are applied and _blnFirst is
                ' raised for other code to read.
                SetDefaultValueDgvKaiyakutsuki(rowNo)
                _blnFirst = True
            Case 1, 4, 6
                ' Undoes the AddHandler from EditingControlShowing. The grid reuses one text
                ' editing control for all columns, so without this the key filter would keep
                ' firing in columns that should accept free text.
                RemoveHandler TextEditCtrl_dgvKaiyaku.KeyPress, AddressOf TextEditCtrl_dgvKaiyaku_KeyPress
                '契約額/料率/宛先
                If (colNo = 1 Or colNo = 4) AndAlso Not String.IsNullOrWhiteSpace(dgvKaiyakutsuki.Rows(rowNo).Cells(colNo).Value) Then
                    ' Only columns 1 and 4 are reformatted; column 6 holds a code that
                    ' CellValidating resolved to a name and must stay as typed. Blank cells are
                    ' skipped so NumberFormat never sees empty input.
                    dgvKaiyakutsuki.Rows(rowNo).Cells(colNo).Value = NumberFormat(dgvKaiyakutsuki.Rows(rowNo).Cells(colNo).Value)
                End If

                ' A new amount triggers recalculation of tax only when the category is 2 or 3 and
                ' a non-zero rate is present; a zero amount clears the tax instead of computing
                ' zero.
                If colNo = 1 Then   '契約額

                    '契約額がゼロの場合
                    If com.FncConvZeno(dgvKaiyakutsuki.Rows(rowNo).Cells("colSeikyugaku_Kaiyaku").Value) = 0 Then
                        ' Clearing the tax on a zero amount leaves the cell blank rather than
                        ' formatting a 0, matching how the other branches blank dependent cells.
                        dgvKaiyakutsuki.Rows(rowNo).Cells("colZeigaku_Kaiyaku").Value = ""
                    Else
                        ' Categories 0 and 1 never reach CalcTax here because their rate and tax
                        ' cells are cleared and locked when the category is chosen.
                        If ((FncConvZeno(dgvKaiyakutsuki.Rows(rowNo).Cells("colZeikubun_Kaiyaku").Value).Equals(2) Or FncConvZeno(dgvKaiyakutsuki.Rows(rowNo).Cells("colZeikubun_Kaiyaku").Value).Equals(3)) _
                            AndAlso com.FncConvZeno(dgvKaiyakutsuki.Rows(rowNo).Cells("colZeiritsu_Kaiyaku").Value) <> 0) Then

                            '契約額計算セット
                            dgvKaiyakutsuki.Rows(rowNo).Cells("colZeigaku_Kaiyaku").Value =
                            NumberFormat(CalcTax(dgvKaiyakutsuki.Rows(rowNo).Cells("colSeikyugaku_Kaiyaku").Value, dgvKaiyakutsuki.Rows(rowNo).Cells("colZeiritsu_Kaiyaku").Value))
                        End If

                    End If
                End If

            ' Columns 2 and 3 share one case: column 2 changes which cells are editable, and
            ' column 3 recomputes the tax from the new rate.
            Case 2, 3
                If colNo = 2 Then
                    '課税区分
                    If FncConvZeno(dgvKaiyakutsuki.Rows(rowNo).Cells("colZeikubun_Kaiyaku").Value).Equals(0) Or FncConvZeno(dgvKaiyakutsuki.Rows(rowNo).Cells("colZeikubun_Kaiyaku").Value).Equals(1) Then
                        '課税区分が0,1の場合消費税率,消費税額セットできない
                        dgvKaiyakutsuki.Rows(rowNo).Cells("colZeiritsu_Kaiyaku").Value = ""
                        ' Locking the rate and tax cells for categories 0 and 1 keeps the user
                        ' from entering values that later steps would ignore.
                        dgvKaiyakutsuki.Rows(rowNo).Cells("colZeiritsu_Kaiyaku").ReadOnly = True
                        dgvKaiyakutsuki.Rows(rowNo).Cells("colZeigaku_Kaiyaku").Value = ""
                        dgvKaiyakutsuki.Rows(rowNo).Cells("colZeigaku_Kaiyaku").ReadOnly = True

                    ElseIf FncConvZeno(dgvKaiyakutsuki.Rows(rowNo).Cells("colZeikubun_Kaiyaku").Value).Equals(3) Then
                        '課税区分が課対(税込)の場合、consumptionTax取得しない
                        dgvKaiyakutsuki.Rows(rowNo).Cells("colZeiritsu_Kaiyaku").Value = ""
                        ' Category 3 takes no rate, but its tax cell stays editable so the amount
                        ' can be entered by hand.
                        dgvKaiyakutsuki.Rows(rowNo).Cells("colZeiritsu_Kaiyaku").ReadOnly = True
                        dgvKaiyakutsuki.Rows(rowNo).Cells("colZeigaku_Kaiyaku").Value = ""
                        ' Unlike categories 0 and 1, the tax cell is unlocked here; a row moving
                        ' from 0 to 3 regains an editable tax cell this way.
                        dgvKaiyakutsuki.Rows(rowNo).Cells("colZeigaku_Kaiyaku").ReadOnly = False
                    Else
                        '消費税率,消費税額両方任意入力できる
                        dgvKaiyakutsuki.Rows(rowNo).Cells("colZeiritsu_Kaiyaku").Value = _decDefaultTaxRate
                        ' Any other category, 2 for example, fills the rate with
                        ' _decDefaultTaxRate and unlocks both cells, so the user may override
                        ' either one.
                        dgvKaiyakutsuki.Rows(rowNo).Cells("colZeiritsu_Kaiyaku").ReadOnly = False
                        dgvKaiyakutsuki.Rows(rowNo).Cells("colZeigaku_Kaiyaku").Value = ""
                        ' The tax is blanked before the recalculation below, so a stale value
                        ' survives only when the amount or rate is zero.
                        dgvKaiyakutsuki.Rows(rowNo).Cells("colZeigaku_Kaiyaku").ReadOnly = False

                        ' Traced for category 2 on a row with a non-zero amount: rate becomes the
                        ' default, tax is cleared, then CalcTax fills it. With a zero amount the
                        ' tax stays blank.
                        If com.FncConvZeno(dgvKaiyakutsuki.Rows(rowNo).Cells("colSeikyugaku_Kaiyaku").Value) <> 0 _
                            AndAlso com.FncConvZeno(dgvKaiyakutsuki.Rows(rowNo).Cells("colZeiritsu_Kaiyaku").Value) <> 0 Then

                            ' CalcTax receives the raw cell values, and its result passes through
                            ' NumberFormat so it is displayed like the other amounts.
                            dgvKaiyakutsuki.Rows(rowNo).Cells("colZeigaku_Kaiyaku").Value =
                            NumberFormat(CalcTax(dgvKaiyakutsuki.Rows(rowNo).Cells("colSeikyugaku_Kaiyaku").Value, dgvKaiyakutsuki.Rows(rowNo).Cells("colZeiritsu_Kaiyaku").Value))
                        End If
                    End If
                End If

                ' A rate edit recomputes the tax only when the rate and amount are both non-zero
                ' and the category is neither 0 nor 1.
                If colNo = 3 Then
                    '消費税率
                    If com.FncConvZeno(dgvKaiyakutsuki.Rows(rowNo).Cells("colZeiritsu_Kaiyaku").Value) = 0 Then
                        ' A zero rate blanks the tax, just as a zero amount does in the column 1
                        ' branch.
                        dgvKaiyakutsuki.Rows(rowNo).Cells("colZeigaku_Kaiyaku").Value = ""
                    Else
                        ' With a zero amount the existing tax is left untouched rather than
                        ' cleared.
                        If com.FncConvZeno(dgvKaiyakutsuki.Rows(rowNo).Cells("colSeikyugaku_Kaiyaku").Value) <> 0 Then
                            '課税区分が0,1の場合消費税額セットできない
                            If Not (FncConvZeno(dgvKaiyakutsuki.Rows(rowNo).Cells("colZeikubun_Kaiyaku").Value).Equals(0) Or FncConvZeno(dgvKaiyakutsuki.Rows(rowNo).Cells("colZeikubun_Kaiyaku").Value).Equals(1)) Then
                                dgvKaiyakutsuki.Rows(rowNo).Cells("colZeigaku_Kaiyaku").Value =
                                    NumberFormat(CalcTax(dgvKaiyakutsuki.Rows(rowNo).Cells("colSeikyugaku_Kaiyaku").Value, dgvKaiyakutsuki.Rows(rowNo).Cells("colZeiritsu_Kaiyaku").Value))
                            End If

                        End If
                    End If
                End If
            Case 5
        End Select
    End Sub

    Private Sub dgvKaiyaku_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKaiyakutsuki.CellEnter
        ' These fields are shared with the other grids' handlers, so they always hold the cell
        ' most recently entered in any of the three grids.
        colNo = e.ColumnIndex
        rowNo = e.RowIndex
        Select Case e.ColumnIndex
            Case 1, 4, 6
                ' Columns 1, 4 and 6 take digits or codes, so IME input is switched off on the
                ' grid while they are entered.
                dgvKaiyakutsuki.ImeMode = ImeMode.Disable
        End Select
    End Sub

    Private Sub dgvKaiyaku_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvKaiyakutsuki.EditingControlShowing
        ' Only text editing controls are hooked; combo or check editors in other columns pass
        ' through untouched.
        If TypeOf (e.Control) Is DataGridViewTextBoxEditingControl Then
            TextEditCtrl_dgvKaiyaku = CType(e.Control, DataGridViewTextBoxEditingControl)
            ' Removing first guarantees at most one subscription; removing a handler that was
            ' never added has no effect in VB, so this is harmless on first use.
            RemoveHandler TextEditCtrl_dgvKaiyaku.KeyPress, AddressOf TextEditCtrl_dgvKaiyaku_KeyPress
            Select Case dgvKaiyakutsuki.CurrentCell.ColumnIndex
                Case 1, 4, 6
                    ' The filter is attached only for 1, 4 and 6, matching the columns whose
                    ' CellEndEdit removes it.
                    AddHandler TextEditCtrl_dgvKaiyaku.KeyPress, AddressOf TextEditCtrl_dgvKaiyaku_KeyPress
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Uses CurrentCell rather than e.ColumnIndex; while validating, these refer to the same cell.
    ''' e.Cancel keeps focus in the cell until the value passes.
    ''' </summary>
    Private Sub dgvKaiyaku_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgvKaiyakutsuki.CellValidating
        Dim dgv As DataGridView = dgvKaiyakutsuki
        Dim dgvr As DataGridViewRow = dgv.CurrentRow
        Dim dgvc As DataGridViewCell = dgv.CurrentCell
        ' Column 0 rejects a contract number that already appears in another row; chkNyukin shows
        ' its own message, so only the cancel happens here.
        If dgvc.ColumnIndex = 0 Then
            '入金消込用契約No存在チェック
            If Not chkNyukin(sender, e, dgvKaiyakutsuki) Then
                dgv.Focus()
                e.Cancel = True
                _isValidationFailed = True
                Exit Sub
            End If
            ' Resetting on success keeps an earlier failure from leaving the flag set once the
            ' user corrects the value.
            _isValidationFailed = False
        End If

        If dgvc.ColumnIndex = 6 Then '宛先
            ' A blank addressee code is allowed and simply clears the name cell below.
            If Not String.IsNullOrWhiteSpace(dgvc.EditedFormattedValue) Then

                ' The typed code is passed to GetKYSMei with 0; a blank result means no match and
                ' triggers error E0100 naming the master table.
                Dim strName As String = comCtl.GetKYSMei(dgvc.EditedFormattedValue, 0)

                If String.IsNullOrWhiteSpace(strName) Then
                    comMsg.DispMsg("E0100", _strDefaultFormText, dgvc.EditedFormattedValue, "契約者マスタ")
                    dgv.Focus()
                    e.Cancel = True
                    _isValidationFailed = True
                    Exit Sub
                End If

                ' The found name is written to the row before commit, so CellEndEdit sees both the
                ' code and its name.
                dgvr.Cells("colKeiyakushamei_Kaiyaku").Value = strName

                _isValidationFailed = False
            Else
                dgvr.Cells("colKeiyakushamei_Kaiyaku").Value = ""

                _isValidationFailed = False

            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns True to accept and False to reject. Non-zero columns and empty input are accepted at
    ''' once, so only a non-blank contract number is compared.
    ''' </summary>
    Private Function chkNyukin(sender As Object, e As DataGridViewCellValidatingEventArgs, tardgv As DataGridView) As Boolean

        Try

            Dim dgv As DataGridView = tardgv
            Dim dgvr As DataGridViewRow = dgv.CurrentRow
            Dim dgvc As DataGridViewCell = dgv.CurrentCell
            Dim vContNo As Object
            Dim chkRowCount As Integer = 0

            ' Equals("") means an empty edit always passes, even if other rows are empty too.
            If dgvc.ColumnIndex <> 0 OrElse dgvc.EditedFormattedValue.Equals("") Then Return True

            vContNo = dgvc.EditedFormattedValue '現在セルの値を取得

            ' The loop ends at Rows.Count - 2 and so never compares against the grid's last row;
            ' e.g. with 4 rows it checks rows 0 to 2, skipping the current one.
            For intRow As Integer = 0 To dgv.Rows.Count - 2
                ' The comparison uses EditedFormattedValue with late-bound =, so two rows match
                ' when their displayed text is equal.
                If Not intRow = dgvr.Index AndAlso vContNo = dgv.Rows(intRow).Cells(0).EditedFormattedValue Then
                    comMsg.DispMsg("E0011", _strDefaultFormText, vContNo.ToString()) '重複するコードが入力されました。
                    ' The first duplicate found stops the scan after showing E0011 with the
                    ' repeated number.
                    Return False
                End If
            Next

            Return True

        Catch ex As Exception
            ' Any exception is logged under the method's name and falls through to the False
            ' below, so an error rejects the edit just as a duplicate does.
            Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
            log.Error(ex.Message + ex.StackTrace)
        End Try

        Return False

    End Function

    ''' <summary>
    ''' This grid has no tax cells, so finishing an edit only detaches the key filter from column 5.
    ''' </summary>
    Private Sub dgvAzukari_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvAzukari.CellEndEdit
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        Select Case colNo
            Case 5
                RemoveHandler TextEditCtrl_dgvAzukari.KeyPress, AddressOf TextEditCtrl_dgvAzukari_KeyPress
        End Select
    End Sub

    Private Sub dgvAzukari_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvAzukari.CellEnter
        colNo = e.ColumnIndex
        rowNo = e.RowIndex
        Select Case e.ColumnIndex
            Case 5
                ' Column 5 is the only code column in this grid, so it alone gets IME disabled and
                ' the key filter.
                dgvAzukari.ImeMode = ImeMode.Disable
        End Select
    End Sub

    Private Sub dgvAzukari_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgvAzukari.CellValidating
        Dim dgv As DataGridView = dgvAzukari
        Dim dgvr As DataGridViewRow = dgv.CurrentRow
        Dim dgvc As DataGridViewCell = dgv.CurrentCell

        ' Same lookup as the other grids' column 6, but the name goes into
        ' colHenkinsakimei_Azukari; this grid has no duplicate check.
        If dgvc.ColumnIndex = 5 Then
            If Not String.IsNullOrWhiteSpace(dgvc.EditedFormattedValue) Then

                Dim strName As String = comCtl.GetKYSMei(dgvc.EditedFormattedValue, 0)

                If String.IsNullOrWhiteSpace(strName) Then
                    comMsg.DispMsg("E0100", _strDefaultFormText, dgvc.EditedFormattedValue, "契約者マスタ")
                    dgv.Focus()
                    e.Cancel = True
                    _isValidationFailed = True
                    Exit Sub
                End If

                dgvr.Cells("colHenkinsakimei_Azukari").Value = strName
                _isValidationFailed = False
            Else
                dgvr.Cells("colHenkinsakimei_Azukari").Value = ""
                _isValidationFailed = False

            End If
        End If

    End Sub

    Private Sub dgvAzukari_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvAzukari.EditingControlShowing
        If TypeOf (e.Control) Is DataGridViewTextBoxEditingControl Then
            TextEditCtrl_dgvAzukari = CType(e.Control, DataGridViewTextBoxEditingControl)
            RemoveHandler TextEditCtrl_dgvAzukari.KeyPress, AddressOf TextEditCtrl_dgvAzukari_KeyPress
            ' Only column 5 gets the filter here, mirroring the RemoveHandler in
            ' dgvAzukari_CellEndEdit.
            If dgvAzukari.CurrentCell.ColumnIndex = 5 Then
                AddHandler TextEditCtrl_dgvAzukari.KeyPress, AddressOf TextEditCtrl_dgvAzukari_KeyPress
            End If
        End If
    End Sub

    Private Sub dgvKaiyakuhi_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvKaiyakuhi.EditingControlShowing
        If TypeOf (e.Control) Is DataGridViewTextBoxEditingControl Then
            TextEditCtrl_dgvKaiyakuhi = CType(e.Control, DataGridViewTextBoxEditingControl)
            RemoveHandler TextEditCtrl_dgvKaiyakuhi.KeyPress, AddressOf TextEditCtrl_dgvKaiyakuhi_KeyPress
            ' Columns 1, 4 and 6 match the ones that dgvKaiyakuhi_CellEndEdit unhooks again.
            Select Case dgvKaiyakuhi.CurrentCell.ColumnIndex
                Case 1, 4, 6
                    AddHandler TextEditCtrl_dgvKaiyakuhi.KeyPress, AddressOf TextEditCtrl_dgvKaiyakuhi_KeyPress
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the dgvKaiyakutsuki version column for column against the _Kaiyakuhi cells, except
    ''' that column 0 has no default-setting step.
    ''' </summary>
    Private Sub dgvKaiyakuhi_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKaiyakuhi.CellEndEdit
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        Select Case colNo
            Case 1, 4, 6
                RemoveHandler TextEditCtrl_dgvKaiyakuhi.KeyPress, AddressOf TextEditCtrl_dgvKaiyakuhi_KeyPress
                '契約額/料率/宛先
                If (colNo = 1 Or colNo = 4) AndAlso Not String.IsNullOrWhiteSpace(dgvKaiyakuhi.Rows(rowNo).Cells(colNo).Value) Then
                    dgvKaiyakuhi.Rows(rowNo).Cells(colNo).Value = NumberFormat(dgvKaiyakuhi.Rows(rowNo).Cells(colNo).Value)
                End If

                If colNo = 1 Then   '契約額

                    '契約額がゼロの場合
                    If com.FncConvZeno(dgvKaiyakuhi.Rows(rowNo).Cells("colSeikyugaku_Kaiyakuhi").Value) = 0 Then
                        ' As in the other grid, a zero amount blanks the tax instead of computing
                        ' zero.
                        dgvKaiyakuhi.Rows(rowNo).Cells("colZeigaku_Kaiyakuhi").Value = ""
                    Else
                        If ((FncConvZeno(dgvKaiyakuhi.Rows(rowNo).Cells("colZeikubun_Kaiyakuhi").Value).Equals(2) Or FncConvZeno(dgvKaiyakuhi.Rows(rowNo).Cells("colZeikubun_Kaiyakuhi").Value).Equals(3)) _
                            AndAlso com.FncConvZeno(dgvKaiyakuhi.Rows(rowNo).Cells("colZeiritsu_Kaiyakuhi").Value) <> 0) Then

                            '契約額計算セット
                            dgvKaiyakuhi.Rows(rowNo).Cells("colZeigaku_Kaiyakuhi").Value =
                            NumberFormat(CalcTax(dgvKaiyakuhi.Rows(rowNo).Cells("colSeikyugaku_Kaiyakuhi").Value, dgvKaiyakuhi.Rows(rowNo).Cells("colZeiritsu_Kaiyakuhi").Value))
                        End If

                    End If
                End If

            Case 2, 3
                If colNo = 2 Then
                    '課税区分
                    If FncConvZeno(dgvKaiyakuhi.Rows(rowNo).Cells("colZeikubun_Kaiyakuhi").Value).Equals(0) Or FncConvZeno(dgvKaiyakuhi.Rows(rowNo).Cells("colZeikubun_Kaiyakuhi").Value).Equals(1) Then
                        '課税区分が0,1の場合消費税率,消費税額セットできない
                        dgvKaiyakuhi.Rows(rowNo).Cells("colZeiritsu_Kaiyakuhi").Value = ""
                        ' Categories 0 and 1 lock both cells, which keeps the amount and rate
                        ' branches from ever computing tax for them.
                        dgvKaiyakuhi.Rows(rowNo).Cells("colZeiritsu_Kaiyakuhi").ReadOnly = True
                        dgvKaiyakuhi.Rows(rowNo).Cells("colZeigaku_Kaiyakuhi").Value = ""
                        dgvKaiyakuhi.Rows(rowNo).Cells("colZeigaku_Kaiyakuhi").ReadOnly = True

                    ElseIf FncConvZeno(dgvKaiyakuhi.Rows(rowNo).Cells("colZeikubun_Kaiyakuhi").Value).Equals(3) Then
                        '課税区分が課対(税込)の場合、consumptionTax取得しない
                        dgvKaiyakuhi.Rows(rowNo).Cells("colZeiritsu_Kaiyakuhi").Value = ""
                        dgvKaiyakuhi.Rows(rowNo).Cells("colZeiritsu_Kaiyakuhi").ReadOnly = True
                        dgvKaiyakuhi.Rows(rowNo).Cells("colZeigaku_Kaiyakuhi").Value = ""
                        ' Category 3 keeps tax editable by hand while the rate stays blank and
                        ' locked.
                        dgvKaiyakuhi.Rows(rowNo).Cells("colZeigaku_Kaiyakuhi").ReadOnly = False
                    Else
                        '消費税率,消費税額両方任意入力できる
                        dgvKaiyakuhi.Rows(rowNo).Cells("colZeiritsu_Kaiyakuhi").Value = _decDefaultTaxRate
                        ' Default rate and unlocked cells for any other category, followed by
                        ' recalculation when amount and rate are both non-zero.
                        dgvKaiyakuhi.Rows(rowNo).Cells("colZeiritsu_Kaiyakuhi").ReadOnly = False
                        dgvKaiyakuhi.Rows(rowNo).Cells("colZeigaku_Kaiyakuhi").Value = ""
                        dgvKaiyakuhi.Rows(rowNo).Cells("colZeigaku_Kaiyakuhi").ReadOnly = False

                        If com.FncConvZeno(dgvKaiyakuhi.Rows(rowNo).Cells("colSeikyugaku_Kaiyakuhi").Value) <> 0 _
                            AndAlso com.FncConvZeno(dgvKaiyakuhi.Rows(rowNo).Cells("colZeiritsu_Kaiyakuhi").Value) <> 0 Then

                            ' The result is formatted the same way as in the column 1 branch so
                            ' both paths show the same style.
                            dgvKaiyakuhi.Rows(rowNo).Cells("colZeigaku_Kaiyakuhi").Value =
                            NumberFormat(CalcTax(dgvKaiyakuhi.Rows(rowNo).Cells("colSeikyugaku_Kaiyakuhi").Value, dgvKaiyakuhi.Rows(rowNo).Cells("colZeiritsu_Kaiyakuhi").Value))
                        End If
                    End If
                End If

                If colNo = 3 Then
                    '消費税率
                    If com.FncConvZeno(dgvKaiyakuhi.Rows(rowNo).Cells("colZeiritsu_Kaiyakuhi").Value) = 0 Then
                        ' A zero rate blanks the tax; a zero amount instead leaves the existing
                        ' tax as it was.
                        dgvKaiyakuhi.Rows(rowNo).Cells("colZeigaku_Kaiyakuhi").Value = ""
                    Else
                        If com.FncConvZeno(dgvKaiyakuhi.Rows(rowNo).Cells("colSeikyugaku_Kaiyakuhi").Value) <> 0 Then
                            '課税区分が0,1の場合消費税額セットできない
                            If Not (FncConvZeno(dgvKaiyakuhi.Rows(rowNo).Cells("colZeikubun_Kaiyakuhi").Value).Equals(0) Or FncConvZeno(dgvKaiyakuhi.Rows(rowNo).Cells("colZeikubun_Kaiyakuhi").Value).Equals(1)) Then
                                dgvKaiyakuhi.Rows(rowNo).Cells("colZeigaku_Kaiyakuhi").Value =
                                    NumberFormat(CalcTax(dgvKaiyakuhi.Rows(rowNo).Cells("colSeikyugaku_Kaiyakuhi").Value, dgvKaiyakuhi.Rows(rowNo).Cells("colZeiritsu_Kaiyakuhi").Value))
                            End If

                        End If
                    End If
                End If
            Case 5
        End Select

    End Sub

    ''' <summary>
    ''' Records position for the shared fields and disables IME for the amount, rate and addressee
    ''' columns.
    ''' </summary>
    Private Sub dgvKaiyakuhi_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKaiyakuhi.CellEnter
        colNo = e.ColumnIndex
        rowNo = e.RowIndex
        Select Case e.ColumnIndex
            Case 1, 4, 6 '契約額/料率/宛先
                dgvKaiyakuhi.ImeMode = ImeMode.Disable
        End Select

    End Sub

    Private Sub dgvKaiyakuhi_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgvKaiyakuhi.CellValidating
        Dim dgv As DataGridView = dgvKaiyakuhi
        Dim dgvr As DataGridViewRow = dgv.CurrentRow
        Dim dgvc As DataGridViewCell = dgv.CurrentCell
        ' The duplicate check reuses chkNyukin with this grid, so contract numbers are compared
        ' only within dgvKaiyakuhi.
        If dgvc.ColumnIndex = 0 Then
            '入金消込用契約No存在チェック
            If Not chkNyukin(sender, e, dgvKaiyakuhi) Then
                dgv.Focus()
                e.Cancel = True
                _isValidationFailed = True
                Exit Sub
            End If
            _isValidationFailed = False
        End If

        If dgvc.ColumnIndex = 6 Then
            If Not String.IsNullOrWhiteSpace(dgvc.EditedFormattedValue) Then

                Dim strName As String = comCtl.GetKYSMei(dgvc.EditedFormattedValue, 0)

                If String.IsNullOrWhiteSpace(strName) Then
                    comMsg.DispMsg("E0100", _strDefaultFormText, dgvc.EditedFormattedValue, "契約者マスタ")
                    dgv.Focus()
                    e.Cancel = True
                    _isValidationFailed = True
                    Exit Sub
                End If

                ' The resolved name goes into colSeikyusakimei_Kaiyakuhi, the counterpart of
                ' colKeiyakushamei_Kaiyaku in the other grid.
                dgvr.Cells("colSeikyusakimei_Kaiyakuhi").Value = strName
                _isValidationFailed = False
            Else
                ' A blank code clears the name and still counts as a pass, so the flag is reset.
                dgvr.Cells("colSeikyusakimei_Kaiyakuhi").Value = ""
                _isValidationFailed = False

            End If
        End If

    End Sub

End Class
