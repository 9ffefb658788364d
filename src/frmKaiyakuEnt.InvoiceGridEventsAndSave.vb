' Handles editing in the two invoice grids, dgvSeikyu and dgvYanushi, and the execute button that
' saves the form. Each grid runs the same cycle. EditingControlShowing attaches a KeyPress
' handler, and CellEndEdit detaches it, formats amounts and recalculates tax from the tax
' category, rate and amount. CellValidating checks column 0 through chkNyukin and looks up a name
' for the code in column 6. btnExc_Click asks for confirmation based on intMode, then runs
' SaveDataCheck and IsNotExistNyukin. Only if those pass does it call InsertSQL, UpdateSQL or
' DeleteSQL, with operation-log entries written before and after. The form-level fields colNo,
' rowNo and _isValidationFailed are shared across these handlers.
Imports log4net

Partial Public Class frmKaiyakuEnt
    Inherits System.Windows.Forms.Form

    '処理モード(1：登録、2：更新、3：削除)


    ''' <summary>
    ''' セル編集完了時処理(dgvSeikyu)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>最終税額計算結果はコントロールの値変更時に行う</remarks>
    Private Sub dgvSeikyu_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSeikyu.CellEndEdit
        ' The edited position is stored in form-level fields that CellEnter also overwrites, and
        ' the rest of this method reads those fields rather than e.
        colNo = e.ColumnIndex  '編集列
        rowNo = e.RowIndex  '編集行
        Select Case colNo
            Case 1, 4, 6
                ' EditingControlShowing adds this KeyPress handler each time an edit starts, and
                ' the grid reuses its editing control. Removing it here keeps one handler per
                ' edit. EditingControlShowing also removes it before adding it, so the other
                ' text columns keep one handler too. Only columns 1, 4 and 6 remove it here.
                RemoveHandler TextEditCtrl_dgvSeikyu.KeyPress, AddressOf TextEditCtrl_dgvSeikyu_KeyPress
                ' A blank or whitespace cell is left as it is, so a cleared amount stays empty
                ' instead of being formatted. Column 6 only has its handler detached.
                If colNo = 1 Or colNo = 4 Then
                    '数値に変更があればカンマ編集
                    If Not String.IsNullOrWhiteSpace(dgvSeikyu.Rows(rowNo).Cells(colNo).Value) Then
                        dgvSeikyu.Rows(rowNo).Cells(colNo).Value = CommonFormat.NumberFormat(dgvSeikyu.Rows(rowNo).Cells(colNo).Value)
                    End If
                End If
                ' Only column 1 triggers tax work here, so column 4 ends after comma formatting.
                Select Case colNo
                    Case 1
                        '金額が0または空白の時は税額を削除
                        If com.FncConvZeno(dgvSeikyu.Rows(rowNo).Cells("colSeikyugaku_Seikyu").Value) = 0 Then
                            dgvSeikyu.Rows(rowNo).Cells("colZeigaku_Seikyu").Value = ""
                        Else
                            ' Only categories 2 and 3 get an automatic tax. For categories 0 and
                            ' 1, the tax cell is left untouched when the amount changes.
                            If FncConvZeno(dgvSeikyu.Rows(rowNo).Cells("colZeikubun_Seikyu").Value).Equals(2) Or FncConvZeno(dgvSeikyu.Rows(rowNo).Cells("colZeikubun_Seikyu").Value).Equals(3) Then
                                ' A zero or blank rate exits without clearing the tax, unlike the
                                ' zero-amount branch. Column 2 leaves the rate blank and read-only
                                ' for category 3, so a category 3 row normally exits here and its
                                ' tax is typed by hand.
                                If com.FncConvZeno(dgvSeikyu.Rows(rowNo).Cells("colZeiritsu_Seikyu").Value) = 0 Then Exit Sub
                                '税額計算
                                dgvSeikyu.Rows(rowNo).Cells("colZeigaku_Seikyu").Value = CommonFormat.NumberFormat(CalcTax(dgvSeikyu.Rows(rowNo).Cells("colSeikyugaku_Seikyu").Value, dgvSeikyu.Rows(rowNo).Cells("colZeiritsu_Seikyu").Value))
                            End If
                        End If
                    Case Else

                End Select
            ' Column 2 holds the tax category and column 3 the tax rate. Both rebuild the rate and
            ' tax cells of the edited row.
            Case 2, 3
                If colNo = 2 Then
                    ' Categories 0 and 1 carry no tax, so both the rate and tax cells are emptied
                    ' and locked.
                    If FncConvZeno(dgvSeikyu.Rows(rowNo).Cells("colZeikubun_Seikyu").Value).Equals(0) Or FncConvZeno(dgvSeikyu.Rows(rowNo).Cells("colZeikubun_Seikyu").Value).Equals(1) Then
                        dgvSeikyu.Rows(rowNo).Cells("colZeiritsu_Seikyu").Value = ""
                        dgvSeikyu.Rows(rowNo).Cells("colZeiritsu_Seikyu").ReadOnly = True
                        dgvSeikyu.Rows(rowNo).Cells("colZeigaku_Seikyu").Value = ""
                        dgvSeikyu.Rows(rowNo).Cells("colZeigaku_Seikyu").ReadOnly = True
                    Else
                        ' Category 3 clears and locks the rate but leaves the tax cell editable
                        ' for manual entry.
                        If FncConvZeno(dgvSeikyu.Rows(rowNo).Cells("colZeikubun_Seikyu").Value).Equals(3) Then
                            dgvSeikyu.Rows(rowNo).Cells("colZeiritsu_Seikyu").Value = ""
                            dgvSeikyu.Rows(rowNo).Cells("colZeiritsu_Seikyu").ReadOnly = True
                            dgvSeikyu.Rows(rowNo).Cells("colZeigaku_Seikyu").Value = ""
                            dgvSeikyu.Rows(rowNo).Cells("colZeigaku_Seikyu").ReadOnly = False
                        Else
                            ' Any other category, for example 2, resets the rate to
                            ' _decDefaultTaxRate and discards a rate typed earlier. For example,
                            ' switching a row from 0 to 2 unlocks both cells, fills the default
                            ' rate and, if the amount is nonzero, computes the tax at once.
                            dgvSeikyu.Rows(rowNo).Cells("colZeiritsu_Seikyu").Value = _decDefaultTaxRate
                            dgvSeikyu.Rows(rowNo).Cells("colZeiritsu_Seikyu").ReadOnly = False
                            dgvSeikyu.Rows(rowNo).Cells("colZeigaku_Seikyu").Value = ""
                            dgvSeikyu.Rows(rowNo).Cells("colZeigaku_Seikyu").ReadOnly = False
                            ' If the amount is zero or the default rate is zero, the tax stays
                            ' blank after the reset above.
                            If com.FncConvZeno(dgvSeikyu.Rows(rowNo).Cells("colSeikyugaku_Seikyu").Value) <> 0 AndAlso com.FncConvZeno(dgvSeikyu.Rows(rowNo).Cells("colZeiritsu_Seikyu").Value) <> 0 Then
                                dgvSeikyu.Rows(rowNo).Cells("colZeigaku_Seikyu").Value = CommonFormat.NumberFormat(CalcTax(dgvSeikyu.Rows(rowNo).Cells("colSeikyugaku_Seikyu").Value, dgvSeikyu.Rows(rowNo).Cells("colZeiritsu_Seikyu").Value))
                            End If
                        End If
                    End If
                End If
                ' A zero rate clears the tax. A nonzero rate recomputes it only when the amount is
                ' nonzero and the category is not 0 or 1. With a zero amount, the existing tax
                ' value is kept.
                If colNo = 3 Then
                    If com.FncConvZeno(dgvSeikyu.Rows(rowNo).Cells("colZeiritsu_Seikyu").Value) = 0 Then
                        dgvSeikyu.Rows(rowNo).Cells("colZeigaku_Seikyu").Value = ""
                    Else
                        If com.FncConvZeno(dgvSeikyu.Rows(rowNo).Cells("colSeikyugaku_Seikyu").Value) <> 0 Then
                            If Not (FncConvZeno(dgvSeikyu.Rows(rowNo).Cells("colZeikubun_Seikyu").Value).Equals(0) Or FncConvZeno(dgvSeikyu.Rows(rowNo).Cells("colZeikubun_Seikyu").Value).Equals(1)) Then
                                dgvSeikyu.Rows(rowNo).Cells("colZeigaku_Seikyu").Value = CommonFormat.NumberFormat(CalcTax(dgvSeikyu.Rows(rowNo).Cells("colSeikyugaku_Seikyu").Value, dgvSeikyu.Rows(rowNo).Cells("colZeiritsu_Seikyu").Value))
                            End If
                        End If
                    End If
                End If

            ' Column 5 and any unlisted column such as 0 get no post-edit processing.
            Case 5
                Exit Sub
        End Select

    End Sub

    ''' <summary>
    ''' The same shared colNo and rowNo fields are updated on entry, so they hold the entered cell
    ''' even before any edit ends.
    ''' </summary>
    Private Sub dgvSeikyu_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSeikyu.CellEnter
        colNo = e.ColumnIndex  '編集列
        rowNo = e.RowIndex  '編集行
        Select Case e.ColumnIndex
            Case 1, 4, 6
                ' IME input is disabled for the amount and code columns 1, 4 and 6. Nothing in
                ' this file sets it back when other columns are entered.
                dgvSeikyu.ImeMode = ImeMode.Disable
        End Select
    End Sub

    ''' <summary>
    ''' 入力検証後処理(dgvSeikyu)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgvSeikyu_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgvSeikyu.CellValidating

        ' During CellValidating, the current cell is still the one being left, so it identifies
        ' the cell under validation.
        Dim rownum As DataGridViewRow = Me.dgvSeikyu.CurrentRow '行
        Dim cellnum As DataGridViewCell = Me.dgvSeikyu.CurrentCell '列

        ' Column 0 is validated by chkNyukin, which receives the grid. Setting e.Cancel keeps the
        ' user in the cell until the value passes.
        If cellnum.ColumnIndex = 0 Then
            If Not chkNyukin(sender, e, dgvSeikyu) Then
                'エラーとなった場合の処理
                Me.dgvSeikyu.Focus()
                e.Cancel = True
                ' _isValidationFailed is form-level and shared by both grids. It is set only for
                ' columns 0 and 6, so other columns leave the last result in place.
                _isValidationFailed = True
                Exit Sub
            Else
                _isValidationFailed = False
            End If
        End If

        ' EditedFormattedValue is the text typed in the cell, which is not yet committed to Value
        ' when this event runs.
        If cellnum.ColumnIndex = 6 Then
            '空は許可
            If Not String.IsNullOrWhiteSpace(cellnum.EditedFormattedValue) Then
                ' A blank name from GetKYSMei counts as not found. The E0100 message receives the
                ' entered code and the master name.
                Dim SeikyusakiMei As String = comCtl.GetKYSMei(cellnum.EditedFormattedValue, 0)
                If String.IsNullOrWhiteSpace(SeikyusakiMei) Then
                    comMsg.DispMsg("E0100", _strDefaultFormText, cellnum.EditedFormattedValue, "契約者マスタ")
                    Me.dgvSeikyu.Focus()
                    e.Cancel = True
                    _isValidationFailed = True
                    Exit Sub
                Else
                    ' The looked-up name is written into the same row. Clearing the code in the
                    ' else branch also clears that name.
                    rownum.Cells("colSeikyusakimei_Seikyu").Value = SeikyusakiMei
                    _isValidationFailed = False
                End If
            Else
                rownum.Cells("colSeikyusakimei_Seikyu").Value = ""
                _isValidationFailed = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fires each time an edit starts. The editing control is cached in a field so CellEndEdit can
    ''' detach the same handler later.
    ''' </summary>
    Private Sub dgvSeikyu_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvSeikyu.EditingControlShowing
        ' Non-text editing controls get no KeyPress handler, and the cached field keeps pointing
        ' at the last text control.
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            TextEditCtrl_dgvSeikyu = CType(e.Control, DataGridViewTextBoxEditingControl)
            'セルに独自のイベントハンドラを付加する  GotFocus
            RemoveHandler TextEditCtrl_dgvSeikyu.KeyPress, AddressOf TextEditCtrl_dgvSeikyu_KeyPress
            ' Removing before adding keeps exactly one subscription when the grid reuses its
            ' editing control. RemoveHandler on a handler that is not attached has no effect.
            AddHandler TextEditCtrl_dgvSeikyu.KeyPress, AddressOf TextEditCtrl_dgvSeikyu_KeyPress
        End If
    End Sub


    ''' <summary>
    ''' セル編集完了時処理(dgvYansuhi)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgvYanushi_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvYanushi.CellEndEdit
        ' Mirrors dgvSeikyu_CellEndEdit on the _Yanushi columns, so any change to the tax rules
        ' has to be made in both methods.
        colNo = e.ColumnIndex  '編集列
        rowNo = e.RowIndex  '編集行
        Select Case colNo
            Case 1, 4, 6
                ' Detaches the handler that dgvYanushi_EditingControlShowing attached, so one edit
                ' keeps one KeyPress subscription.
                RemoveHandler TextEditCtrl_dgvYanushi.KeyPress, AddressOf TextEditCtrl_dgvYanushi_KeyPress
                If colNo = 1 Or colNo = 4 Then
                    '数値に変更があればカンマ編集
                    If Not String.IsNullOrWhiteSpace(dgvYanushi.Rows(rowNo).Cells(colNo).Value) Then
                        dgvYanushi.Rows(rowNo).Cells(colNo).Value = CommonFormat.NumberFormat(dgvYanushi.Rows(rowNo).Cells(colNo).Value)
                    End If
                End If
                Select Case colNo
                    Case 1
                        '金額が0または空白の時は税額を削除
                        If com.FncConvZeno(dgvYanushi.Rows(rowNo).Cells("colSeikyugaku_Yanushi").Value) = 0 Then
                            dgvYanushi.Rows(rowNo).Cells("colZeigaku_Yanushi").Value = ""
                        Else
                            If FncConvZeno(dgvYanushi.Rows(rowNo).Cells("colZeikubun_Yanushi").Value).Equals(2) Or FncConvZeno(dgvYanushi.Rows(rowNo).Cells("colZeikubun_Yanushi").Value).Equals(3) Then
                                ' As in dgvSeikyu, a zero rate exits and leaves the existing tax
                                ' value in place.
                                If com.FncConvZeno(dgvYanushi.Rows(rowNo).Cells("colZeiritsu_Yanushi").Value) = 0 Then Exit Sub
                                dgvYanushi.Rows(rowNo).Cells("colZeigaku_Yanushi").Value = CommonFormat.NumberFormat(CalcTax(dgvYanushi.Rows(rowNo).Cells("colSeikyugaku_Yanushi").Value, dgvYanushi.Rows(rowNo).Cells("colZeiritsu_Yanushi").Value))
                            End If
                        End If
                    Case Else

                End Select
            Case 2, 3
                If colNo = 2 Then
                    If FncConvZeno(dgvYanushi.Rows(rowNo).Cells("colZeikubun_Yanushi").Value).Equals(0) Or FncConvZeno(dgvYanushi.Rows(rowNo).Cells("colZeikubun_Yanushi").Value).Equals(1) Then
                        dgvYanushi.Rows(rowNo).Cells("colZeiritsu_Yanushi").Value = ""
                        dgvYanushi.Rows(rowNo).Cells("colZeiritsu_Yanushi").ReadOnly = True
                        dgvYanushi.Rows(rowNo).Cells("colZeigaku_Yanushi").Value = ""
                        dgvYanushi.Rows(rowNo).Cells("colZeigaku_Yanushi").ReadOnly = True
                    Else
                        If FncConvZeno(dgvYanushi.Rows(rowNo).Cells("colZeikubun_Yanushi").Value).Equals(3) Then
                            dgvYanushi.Rows(rowNo).Cells("colZeiritsu_Yanushi").Value = ""
                            dgvYanushi.Rows(rowNo).Cells("colZeiritsu_Yanushi").ReadOnly = True
                            dgvYanushi.Rows(rowNo).Cells("colZeigaku_Yanushi").Value = ""
                            dgvYanushi.Rows(rowNo).Cells("colZeigaku_Yanushi").ReadOnly = False
                        Else
                            ' Categories other than 0, 1 and 3 reset the rate to the default and
                            ' recompute the tax when the amount and rate are both nonzero.
                            dgvYanushi.Rows(rowNo).Cells("colZeiritsu_Yanushi").Value = _decDefaultTaxRate
                            dgvYanushi.Rows(rowNo).Cells("colZeiritsu_Yanushi").ReadOnly = False
                            dgvYanushi.Rows(rowNo).Cells("colZeigaku_Yanushi").Value = ""
                            dgvYanushi.Rows(rowNo).Cells("colZeigaku_Yanushi").ReadOnly = False
                            If com.FncConvZeno(dgvYanushi.Rows(rowNo).Cells("colSeikyugaku_Yanushi").Value) <> 0 AndAlso com.FncConvZeno(dgvYanushi.Rows(rowNo).Cells("colZeiritsu_Yanushi").Value) <> 0 Then
                                dgvYanushi.Rows(rowNo).Cells("colZeigaku_Yanushi").Value = CommonFormat.NumberFormat(CalcTax(dgvYanushi.Rows(rowNo).Cells("colSeikyugaku_Yanushi").Value, dgvYanushi.Rows(rowNo).Cells("colZeiritsu_Yanushi").Value))
                            End If
                        End If
                    End If
                End If
                If colNo = 3 Then
                    ' A rate change recomputes the tax only for a nonzero amount and a category
                    ' other than 0 or 1.
                    If com.FncConvZeno(dgvYanushi.Rows(rowNo).Cells("colZeiritsu_Yanushi").Value) = 0 Then
                        dgvYanushi.Rows(rowNo).Cells("colZeigaku_Yanushi").Value = ""
                    Else
                        If com.FncConvZeno(dgvYanushi.Rows(rowNo).Cells("colSeikyugaku_Yanushi").Value) <> 0 Then
                            If Not (FncConvZeno(dgvYanushi.Rows(rowNo).Cells("colZeikubun_Yanushi").Value).Equals(0) Or FncConvZeno(dgvYanushi.Rows(rowNo).Cells("colZeikubun_Yanushi").Value).Equals(1)) Then
                                dgvYanushi.Rows(rowNo).Cells("colZeigaku_Yanushi").Value = CommonFormat.NumberFormat(CalcTax(dgvYanushi.Rows(rowNo).Cells("colSeikyugaku_Yanushi").Value, dgvYanushi.Rows(rowNo).Cells("colZeiritsu_Yanushi").Value))
                            End If
                        End If
                    End If
                End If
            Case 5
                Exit Sub
        End Select
    End Sub

    Private Sub dgvYanushi_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvYanushi.EditingControlShowing
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            TextEditCtrl_dgvYanushi = CType(e.Control, DataGridViewTextBoxEditingControl)
            'セルに独自のイベントハンドラを付加する  GotFocus
            RemoveHandler TextEditCtrl_dgvYanushi.KeyPress, AddressOf TextEditCtrl_dgvYanushi_KeyPress
            ' The remove-then-add pattern keeps a single KeyPress subscription on the reused
            ' editing control.
            AddHandler TextEditCtrl_dgvYanushi.KeyPress, AddressOf TextEditCtrl_dgvYanushi_KeyPress
        End If
    End Sub

    ''' <summary>
    ''' Updates the same shared colNo and rowNo fields as dgvSeikyu_CellEnter, so they follow
    ''' whichever grid was entered last.
    ''' </summary>
    Private Sub dgvYanushi_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvYanushi.CellEnter
        colNo = e.ColumnIndex  '編集列
        rowNo = e.RowIndex  '編集行
        Select Case e.ColumnIndex
            Case 1, 4, 6
                dgvYanushi.ImeMode = ImeMode.Disable
        End Select
    End Sub

    ''' <summary>
    ''' 入力検証後処理(dgvYanushi)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgvYanushi_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgvYanushi.CellValidating

        ' Same structure as dgvSeikyu_CellValidating, except that column 6 is resolved with
        ' GetOwnerMei against a different master.
        Dim rownum As DataGridViewRow = Me.dgvYanushi.CurrentRow '行
        Dim cellnum As DataGridViewCell = Me.dgvYanushi.CurrentCell '列

        If cellnum.ColumnIndex = 0 Then
            If Not chkNyukin(sender, e, dgvYanushi) Then
                'エラーとなった場合の処理
                Me.dgvYanushi.Focus()
                e.Cancel = True
                _isValidationFailed = True
                Exit Sub
            Else
                _isValidationFailed = False
            End If
        End If

        If cellnum.ColumnIndex = 6 Then
            '空は許可
            If Not String.IsNullOrWhiteSpace(cellnum.EditedFormattedValue) Then
                ' A blank result means the code was not found. The error names 家主マスタ and cancels
                ' leaving the cell.
                Dim YanushiMei As String = comCtl.GetOwnerMei(cellnum.EditedFormattedValue, 0)
                If String.IsNullOrWhiteSpace(YanushiMei) Then
                    comMsg.DispMsg("E0100", _strDefaultFormText, cellnum.EditedFormattedValue, "家主マスタ")
                    Me.dgvYanushi.Focus()
                    e.Cancel = True
                    _isValidationFailed = True
                    Exit Sub
                Else
                    ' The name goes into colSeikyusakimei_Yanushi of the current row. An empty
                    ' code clears it.
                    rownum.Cells("colSeikyusakimei_Yanushi").Value = YanushiMei
                    _isValidationFailed = False
                End If
            Else
                rownum.Cells("colSeikyusakimei_Yanushi").Value = ""
                _isValidationFailed = False
            End If
        End If
    End Sub


    ''' <summary>
    ''' 登録処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnExc_Click(sender As Object, e As EventArgs) Handles btnExc.Click

        ' The custom log is created before GetLogger so the logger named after this method is
        ' obtained after that setup.
        CreateCustomLog(_log4netLogName)
        Dim log1 As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            '削除・更新・登録処理処理時に
            Dim result As DialogResult
            ' intMode chooses the confirmation text for insert, update or delete. An unknown mode
            ' reports E0028 and stops before any check or write.
            Select Case intMode
                Case 1
                    result = comMsg.DispMsg("Q0001", _strDefaultFormText)
                Case 2
                    result = comMsg.DispMsg("Q0003", _strDefaultFormText)
                Case 3
                    result = comMsg.DispMsg("Q0002", _strDefaultFormText)
                Case Else
                    comMsg.DispMsg("E0028", _strDefaultFormText, "処理モードが不正なため実行確認メッセージの表示")
                    Exit Sub
            End Select

            ' Only No aborts. Any other dialog result continues.
            If result = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            '解約日が過ぎていた場合の削除確認
            If (txtCancel_date.Value < Date.Today) And intMode = 3 Then
                result = comMsg.DispMsg("Q0002", _strDefaultFormText, "解約日を過ぎていますが、")

                If result = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
            End If

            If intMode = 3 Then
                ' A settlement status value of 1 blocks deletion.
                If (FncConvZeno(cmbSeisan_status.SelectedValue) = 1) Then
                    '精算ステータスが精算済なら削除不可
                    comMsg.DispMsg("E0156", _strDefaultFormText)
                    Exit Sub
                End If
            End If

            '総諸経費にマイナス金額、0円以下、空がある場合、処理を中断する
            If Not SaveDataCheck() Then
                Exit Sub
            End If


            Dim exeInsert As Integer
            ' Results 0 and 1 continue, 9 stops silently, and 3 shows E0153 for inserts or E0154
            ' otherwise before stopping. Any other value continues, because there is no Case Else.
            Select Case IsNotExistNyukin()
                Case 0, 1  '入金情報あり（0:解約賃料・解約費用、1:解約解除予定情報）

                Case 9  '既に削除されている
                    Exit Sub
                Case 3  '0件
                    Select Case intMode
                        Case 1
                            comMsg.DispMsg("E0153", Me.Text)
                        Case Else
                            comMsg.DispMsg("E0154", Me.Text)
                    End Select
                    Exit Sub
            End Select


            ' A failed operation-log write is reported but does not stop the save.
            If Not FuncOperationLog(CreateOperationLog(0, Me.Text, btnExc.Text + "処理開始")) Then
                comMsg.DispMsg("E0001", Me.Text, "操作ログ")
            End If

            '処理中にボタンやコントロールを操作できないようにする

            Me.Enabled = False

            ' Every path after the form is disabled re-enables it: the Case Else exit, the line
            ' after the result handling, and the Catch block.
            Select Case intMode
                Case 1  '登録
                    exeInsert = InsertSQL()
                Case 2  '更新
                    exeInsert = UpdateSQL()
                Case 3  '削除
                    exeInsert = DeleteSQL()
                Case Else
                    Me.Enabled = True
                    Exit Sub
            End Select

            ' 0 means success and 9 means failure. Any other value shows no message but still
            ' reaches the end log.
            Select Case exeInsert
                Case 0
                    comMsg.DispMsg("I0002", Me.Text, Me.Text)

                    ' _blnFirst is reset only after a successful write.
                    _blnFirst = False

                Case 9
                    comMsg.DispMsg("E0028", Me.Text, Me.Text)

                    If Not FuncOperationLog(CreateOperationLog(2, Me.Text, "異常終了：" + btnExc.Text + "処理")) Then
                        comMsg.DispMsg("E0001", Me.Text, "操作ログ")
                    End If
            End Select

            ' The form is re-enabled before the end log and before the close-and-refresh step.
            Me.Enabled = True

            If Not FuncOperationLog(CreateOperationLog(0, Me.Text, btnExc.Text + "処理終了")) Then
                comMsg.DispMsg("E0001", Me.Text, "操作ログ")
            End If

            '終了
            If exeInsert = 0 Then
                ' On success, the end button's handler runs first. Then the list form _frmKL
                ' reruns its search, and its lblRow text is set to -1.
                btnEnd_Click(sender, e)

                _frmKL.BtnSearch_Click(sender, e)
                _frmKL.lblRow.Text = -1
            End If

        Catch ex As Exception
            ' The exception message is shown and the form is re-enabled. No abnormal-end operation
            ' log is written on this path.
            MessageBox.Show(ex.Message)
            Me.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Returns False at the first failed check. The order is: the dirty flag for insert and update
    ''' only, the cancellation receipt date, the cancellation date, then six grids in a fixed order.
    ''' Each failing check reports to the user and, for the header fields, focuses the control.
    ''' </summary>
    Private Function SaveDataCheck() As Boolean

        'クリックしたときのデータグリッドビューに残るブルーを消している
        dgvKaiyakutsuki.ClearSelection()
        ' Selection is cleared in all eight grids before any check, so it happens even when
        ' validation fails.
        dgvKaiyakuhi.ClearSelection()
        dgvSeikyu.ClearSelection()
        dgvYanushi.ClearSelection()
        dgvKaiyakutsuki_sokin.ClearSelection()
        dgvKaiyakuhi_sokin.ClearSelection()
        dgvKaiyakutsuki_koujo.ClearSelection()
        dgvKaiyakuhi_koujo.ClearSelection()


        '新規登録・更新時に、何も更新していなかった場合
        If (intMode = 1 Or intMode = 2) AndAlso _flgDirty = False Then
            comMsg.DispMsg("W0101", _strDefaultFormText)
            Return False

        'ヘッダの必須項目が空の場合
        ElseIf String.IsNullOrWhiteSpace(txtCancel_rcpt_date.Text) Then
            comMsg.DispMsg("E0002", _strDefaultFormText, "解約受付日")
            ' The base tab is selected before Focus so that the focused date field is visible.
            Me.tabInfo.SelectedTab = Me.tabBase
            Me.txtCancel_rcpt_date.Focus()
            Return False

        ElseIf String.IsNullOrWhiteSpace(txtCancel_date.Text) Then
            comMsg.DispMsg("E0002", _strDefaultFormText, "解約日")
            Me.tabInfo.SelectedTab = Me.tabBase
            Me.txtCancel_date.Focus()
            Return False

        Else

            'データグリッドの必須、マイナス、0円以下をチェック
            Dim isValid As Boolean

            ' Each grid check runs only while every earlier one has passed, so the user sees
            ' messages only from the first grid that fails. Two grids use chkItem, two use
            ' chkSokinTesuryou and two use chkKoujo.
            isValid = True

            If isValid Then
                isValid = chkItem(dgvKaiyakutsuki)
            End If

            If isValid Then
                isValid = chkItem(dgvKaiyakuhi)
            End If

            If isValid Then
                isValid = chkSokinTesuryou(dgvKaiyakutsuki_sokin)
            End If

            If isValid Then
                isValid = chkSokinTesuryou(dgvKaiyakuhi_sokin)
            End If

            If isValid Then
                isValid = chkKoujo(dgvKaiyakutsuki_koujo)
            End If

            If isValid Then
                isValid = chkKoujo(dgvKaiyakuhi_koujo)
            End If

            ' True only if all six grid checks passed, which lets btnExc_Click continue to the
            ' IsNotExistNyukin check.
            Return isValid

        End If
    End Function

End Class
