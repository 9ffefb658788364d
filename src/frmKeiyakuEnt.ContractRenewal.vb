' Implements the contract renewal on the contract entry form. The two deduction grids record the
' active cell, turn off the IME on item and amount columns, and attach a KeyPress filter to text
' editors; on the revision grid, ending an edit reformats amounts and keeps tax division, rate and
' tax amount consistent. The renewal button confirms, validates, then runs Update_KeiyakuSQL. That
' method moves the start date, writes every table under a sequence number one higher, clears
' unpaid billing from the new period onward, and regenerates billing, all in one transaction. The
' start-date handlers snap the date to the first of the month and reload remittance data.
Imports System.Text
Imports log4net

Partial Public Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 貸主控除CelEnter
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgvKeiyaku_koujo_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKeiyaku_koujo.CellEnter

        '列、行番号を格納
        colNo = e.ColumnIndex
        ' colNo and rowNo are form-level fields shared by the handlers of both deduction grids, so
        ' they always hold the cell most recently entered or finished editing.
        rowNo = e.RowIndex

        '列によって日本語入力の設定をする
        Select Case e.ColumnIndex
            ' Case Else changes nothing, so columns other than 1 and 4 keep whatever IME mode an
            ' earlier cell left on the grid.
            Case 1, 4
                '項目、金額の場合、日本語入力を無効にする
                dgvKeiyaku_koujo.ImeMode = ImeMode.Disable
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' 貸主控除EditingControlShowing
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgvKeiyaku_koujo_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvKeiyaku_koujo.EditingControlShowing
        ' TryCast returns Nothing for combo-box and other non-text editors, so only text cells
        ' receive the KeyPress handler.
        Dim tb As DataGridViewTextBoxEditingControl = TryCast(e.Control, DataGridViewTextBoxEditingControl)
        If tb Is Nothing Then
            Return
        End If

        ' The same field is used for this grid and for dgvKoshin_koujo, so it always points at the
        ' editor most recently shown; the handler is attached again on each edit and is detached
        ' in dgvKoshin_koujo_CellEndEdit for columns 1 and 4.
        TextEditCtrl_dgvMaitsuki_koujo = tb
        AddHandler TextEditCtrl_dgvMaitsuki_koujo.KeyPress, AddressOf TextEditCtrl_dgvMaitsuki_koujo_KeyPress
    End Sub

    ''' <summary>
    ''' 改定控除CellEndEdit
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgvKoshin_koujo_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKoshin_koujo.CellEndEdit
        ' The Catch is empty, so an exception from formatting or CalcTax leaves the row as it was
        ' when the exception occurred and shows no message.
        Try
            colNo = e.ColumnIndex
            rowNo = e.RowIndex
            Select Case colNo
                Case 1, 4 '控除項目,控除
                    ' Detaches the KeyPress handler attached in
                    ' dgvKoshin_koujo_EditingControlShowing, so the next edit does not add a
                    ' second copy.
                    RemoveHandler TextEditCtrl_dgvMaitsuki_koujo.KeyPress, AddressOf TextEditCtrl_dgvMaitsuki_koujo_KeyPress
                    If IsNumeric(dgvKoshin_koujo.Rows(rowNo).Cells(colNo).Value) = True Then
                        ' Values that retValue reports as "0" are left unformatted; every other
                        ' numeric value is rewritten through NumberFormat.
                        If retValue(dgvKoshin_koujo.Rows(rowNo).Cells(colNo).Value) <> "0" Then
                            dgvKoshin_koujo.Rows(rowNo).Cells(colNo).Value = NumberFormat(dgvKoshin_koujo.Rows(rowNo).Cells(colNo).Value)
                        End If

                        ' Only an edit to column 1 recomputes tax here, and only for tax divisions
                        ' 2 or 3 with a non-zero rate; under divisions 0 and 1 the tax cell is
                        ' locked and empty.
                        If colNo = 1 Then
                            If (FncConvZeno(dgvKoshin_koujo.Rows(rowNo).Cells("cmbKoshin_koujo_Zeikubun").Value).Equals(2) _
                                    Or FncConvZeno(dgvKoshin_koujo.Rows(rowNo).Cells("cmbKoshin_koujo_Zeikubun").Value).Equals(3)) _
                                    AndAlso com.FncConvZeno(dgvKoshin_koujo.Rows(rowNo).Cells("cmbKoshin_koujo_Zeiritsu").Value) <> 0 Then
                                ' A blank deduction amount clears the tax instead of passing an
                                ' empty value to CalcTax.
                                If Not String.IsNullOrWhiteSpace(dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_Koujo_Koujo").Value) Then
                                    dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_koujo_Zeigaku").Value = NumberFormat(CalcTax(dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_Koujo_Koujo").Value, dgvKoshin_koujo.Rows(rowNo).Cells("cmbKoshin_koujo_Zeiritsu").Value))
                                Else
                                    dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_koujo_Zeigaku").Value = ""
                                End If
                            End If
                        End If
                    Else
                        ' A non-numeric entry in either column 1 or column 4 clears both the
                        ' deduction amount and its tax, so no tax remains without an amount.
                        dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_Koujo_Koujo").Value = ""
                        dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_koujo_Zeigaku").Value = ""
                    End If
                Case 2, 3 '控除
                    ' Column 2 holds the tax division; each branch sets the rate and tax cells and
                    ' whether they can be edited.
                    If colNo = 2 Then
                        ' Divisions 0 and 1 carry no tax, so the rate and tax are cleared and
                        ' locked.
                        If FncConvZeno(dgvKoshin_koujo.Rows(rowNo).Cells("cmbKoshin_Koujo_Zeikubun").Value).Equals(0) Or FncConvZeno(dgvKoshin_koujo.Rows(rowNo).Cells("cmbKoshin_Koujo_Zeikubun").Value).Equals(1) Then  '控除項目が非課税の場合
                            dgvKoshin_koujo.Rows(rowNo).Cells("cmbKoshin_Koujo_Zeiritsu").Value = ""
                            dgvKoshin_koujo.Rows(rowNo).Cells("cmbKoshin_Koujo_Zeiritsu").ReadOnly = True
                            dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_Koujo_Zeigaku").Value = ""
                            dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_Koujo_Zeigaku").ReadOnly = True
                        ElseIf FncConvZeno(dgvKoshin_koujo.Rows(rowNo).Cells("cmbKoshin_Koujo_Zeikubun").Value).Equals(3) Then
                            ' Division 3 clears and locks the rate but leaves the tax cell
                            ' editable and empty, so the tax is typed in by hand.
                            dgvKoshin_koujo.Rows(rowNo).Cells("cmbKoshin_Koujo_Zeiritsu").Value = ""
                            dgvKoshin_koujo.Rows(rowNo).Cells("cmbKoshin_Koujo_Zeiritsu").ReadOnly = True
                            dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_Koujo_Zeigaku").Value = ""
                            dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_Koujo_Zeigaku").ReadOnly = False
                        Else
                            ' Any other division restores the default rate, unlocks both cells,
                            ' clears the old tax and then recomputes it below.
                            dgvKoshin_koujo.Rows(rowNo).Cells("cmbKoshin_Koujo_Zeiritsu").Value = _decDefaultTaxRate
                            dgvKoshin_koujo.Rows(rowNo).Cells("cmbKoshin_Koujo_Zeiritsu").ReadOnly = False
                            dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_Koujo_Zeigaku").Value = ""
                            dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_Koujo_Zeigaku").ReadOnly = False
                            ' Recomputes only when both amount and rate convert to non-zero
                            ' values; otherwise the tax stays blank.
                            If (com.FncConvZeno(dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_Koujo_Koujo").Value) <> 0 AndAlso com.FncConvZeno(dgvKoshin_koujo.Rows(rowNo).Cells("cmbKoshin_koujo_Zeiritsu").Value) <> 0) Then
                                dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_koujo_Zeigaku").Value = NumberFormat(CalcTax(dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_Koujo_Koujo").Value, dgvKoshin_koujo.Rows(rowNo).Cells("cmbKoshin_koujo_Zeiritsu").Value))
                            End If
                        End If
                    End If
                    If colNo = 3 Then
                        ' Column 3 holds the rate: a rate that converts to zero clears the tax,
                        ' and otherwise the tax is recomputed when the amount is non-zero and the
                        ' division is not 0 or 1.
                        If com.FncConvZeno(dgvKoshin_koujo.Rows(rowNo).Cells("cmbKoshin_koujo_Zeiritsu").Value) = 0 Then
                            dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_koujo_Zeigaku").Value = ""

                        ElseIf com.FncConvZeno(dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_Koujo_Koujo").Value) <> 0 Then
                            '控除項目が非課税、不課税の場合は計算しない
                            If FncConvZeno(dgvKoshin_koujo.Rows(rowNo).Cells("cmbKoshin_koujo_Zeikubun").Value).Equals(0) Or FncConvZeno(dgvKoshin_koujo.Rows(rowNo).Cells("cmbKoshin_koujo_Zeikubun").Value).Equals(1) Then
                            Else
                                dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_koujo_Zeigaku").Value = NumberFormat(CalcTax(dgvKoshin_koujo.Rows(rowNo).Cells("txtKoshin_Koujo_Koujo").Value, dgvKoshin_koujo.Rows(rowNo).Cells("cmbKoshin_koujo_Zeiritsu").Value))
                            End If
                        End If
                    End If
            End Select
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' 改定控除CellEnter
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgvKoshin_koujo_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKoshin_koujo.CellEnter
        '列、行番号を格納
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        '列によって日本語入力の設定をする
        Select Case e.ColumnIndex
            Case 1, 4
                '項目、金額の場合、日本語入力を無効にする
                dgvKoshin_koujo.ImeMode = ImeMode.Disable
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' 改定控除EditingControlShowing
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgvKoshin_koujo_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvKoshin_koujo.EditingControlShowing
        Dim tb As DataGridViewTextBoxEditingControl = TryCast(e.Control, DataGridViewTextBoxEditingControl)
        If tb Is Nothing Then
            Return
        End If

        TextEditCtrl_dgvMaitsuki_koujo = tb
        AddHandler TextEditCtrl_dgvMaitsuki_koujo.KeyPress, AddressOf TextEditCtrl_dgvMaitsuki_koujo_KeyPress
    End Sub

    ''' <summary>
    ''' 契約更新処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>企業拡張の追加の更新用</remarks>
    Private Sub btnKeiyaku_Click(sender As Object, e As EventArgs) Handles btnKeiyaku.Click
        ' Sets up the custom log before any message or database work, so the steps below write to
        ' _log4netLogName.
        CommonMdl.CreateCustomLog(_log4netLogName)

        Dim _msg As Integer = comMsg.DispMsg("Q0006", _strDefaultFormText, "契約更新", "実行", "", "", "")
        ' A result of 2 from the Q0006 confirmation means the user did not answer yes, and nothing
        ' is saved.
        If _msg = 2 Then
            'Y以外の場合は終了
            Exit Sub
        End If

        ' The general form checks run first and the renewal-specific end-date checks second; a
        ' failure in either stops the process before any connection is opened.
        If SaveDataCheck() = False Then
            Exit Sub
        End If
        If SaveDataCheck_Keiyaku() = False Then
            Exit Sub
        End If
        '契約の追加
        Dim _intRet = Update_KeiyakuSQL()
        ' Update_KeiyakuSQL returns 0 after a commit and 9 after a rollback or an exception; no
        ' other value is handled.
        Select Case _intRet
            Case 0
                comMsg.DispMsg("I0002", Me.Text, "契約更新", "", "", "", "")
                _blnFirst = False
                ' In mode 2 the form is refreshed through setUpd after a successful renewal.
                Select Case (intMode)
                    Case 2
                        setUpd()
                End Select
            Case 9
                comMsg.DispMsg("E0028", Me.Text, Me.Text, "", "", "", "")
                If Not CommonMdl.FuncOperationLog(CommonMdl.CreateOperationLog(2, Me.Text, "異常終了：" & Me.Text & btnKeiyaku.Text & "処理が異常終了しました")) Then
                    comMsg.DispMsg("E0001", Me.Text, "操作ログ", "", "", "", "") '操作ログ書込み失敗
                End If
        End Select
        ' The completion entry in the operation log is written whether the renewal succeeded or
        ' failed.
        If Not CommonMdl.FuncOperationLog(CommonMdl.CreateOperationLog(0, Me.Text, btnKeiyaku.Text & "処理を終了しました")) Then
            comMsg.DispMsg("E0001", Me.Text, "操作ログ", "", "", "", "") '操作ログ書込み失敗
        End If
        ' Only on success does the form run its end handler, re-run the list form's search and
        ' reset the list's selected-row label to -1.
        If _intRet = 0 Then
            btnEnd_Click(sender, e)
            _frmKL.BtnSearch_Click(sender, e)
            _frmKL.lblRow.Text = -1
        Else
        End If

    End Sub
    ''' <summary>
    ''' 契約情報チェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SaveDataCheck_Keiyaku() As Boolean
        ' Each failure shows a message, focuses the end-date box and leaves through Exit Function,
        ' which returns the default value False.
        Dim _msg As New CommonMsg

        '契約終了日
        If _dtmBeforetxtKeiyaku_kikan_to.Equals(Me.txtKeiyaku_kikan_to.Value) Then
            ' The end date must differ from the value saved in _dtmBeforetxtKeiyaku_kikan_to; the
            ' message asks the user to change it on this screen.
            _msg.DispMsg("E0105", _strDefaultFormText, "", "", "", "", "") '契約期間Toに変更がありません。更新対象データで改定情報を変更後、契約期間Toをこの画面上で変更してください。
            txtKeiyaku_kikan_to.Focus()
            Exit Function
        Else
            ' The new end must be later than the old end plus one day. If the old end is day D,
            ' then D+1 is rejected and D+2 passes, which matches the minimum shown in E0020.
            If Me.txtKeiyaku_kikan_to.Value > _dtmBeforetxtKeiyaku_kikan_to.AddDays(1) = False Then
                _msg.DispMsg("E0020", _strDefaultFormText, "契約期間To", Format(_dtmBeforetxtKeiyaku_kikan_to.AddDays(2), "yyyy/MM/dd") & "以上", "", "", "")
                txtKeiyaku_kikan_to.Focus()
                Exit Function
            Else

                ' The start date is compared as currently shown; Update_KeiyakuSQL later replaces
                ' it with the old end plus one day.
                If Me.txtKeiyaku_kikan_from.Value < Me.txtKeiyaku_kikan_to.Value = False Then
                    _msg.DispMsg("E0101", _strDefaultFormText, "契約期間To", "", "", "", "") '契約期間From<契約期間Toチェック
                    txtKeiyaku_kikan_to.Focus()
                    Exit Function
                End If
            End If
        End If

        ' True is reached only when all three date checks pass.
        Return True
    End Function
    ''' <summary>
    ''' 契約情報作成（改定）
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Update_KeiyakuSQL() As Integer

        Dim _msg As New CommonMsg
        Dim _cmn As New Common
        Dim _Log As ILog = LogManager.GetLogger(
                    System.Reflection.MethodBase.GetCurrentMethod().Name
                    )

        ' One timestamp is taken before any write and passed to every insert, so all rows from
        ' this renewal share the same creation time.
        Dim _dtmCreateDate As DateTime = _cmn.GetDateTime

        Dim _blnResult As Boolean = True

        Try
            ' A failed connection returns 9 before any transaction exists; the Finally block still
            ' closes the connection.
            If CommonMdl.ConnectionSet() = False Then
                Return 9
            End If
            'DBコマンドタイムアウト設定
            Dim _strTimeout As String = CommonMdl.GetDBCommandTimeOutSet
            'トランザクション処理を開始
            Using cmdDB As New SqlClient.SqlCommand
                Dim _trn As SqlClient.SqlTransaction
                ' Every read and write below goes through cmdDB on this transaction, so one
                ' failing step rolls back every earlier insert and delete.
                _trn = Con.BeginTransaction

                cmdDB.Connection = Con 'コネクションを指定 
                cmdDB.Transaction = _trn 'トランザクション

                ' If chkKeiyaku fails for the current contract id and sequence, nothing is written
                ' and _blnResult makes the transaction roll back.
                If _cmn.chkKeiyaku(txtKeiyaku_id.Text, txtKySeq.Text, cmdDB) = False Then
                    'エラー
                    _msg.DispMsg("E0030", Me.Text, "", "", "", "", "")
                    btnExc.Focus()
                    _blnResult = False
                Else
                    ' The new period starts the day after the old end. This value is set before
                    ' the inserts, and getSeikyu_koshin and makeSeikyu_Cycle_Renew read it later.
                    txtKeiyaku_kikan_from.Value = _dtmBeforetxtKeiyaku_kikan_to.AddDays(1) '契約期間の開始を更新
                    ' All new rows use the next sequence number: if txtKySeq shows 3, every insert
                    ' below writes 4, and the renewal counter is raised by one the same way.
                    Dim _KYseq As Integer = Integer.Parse(txtKySeq.Text) + 1  'KYseqを+1
                    '契約の追加
                    If _blnResult = True Then _blnResult = insKeiyaku(cmdDB, txtKeiyaku_id.Text, _KYseq, Integer.Parse(txtKyRenewSeq.Text) + 1, 1, _dtmCreateDate, _strTimeout)

                    '契約履歴の追加
                    If _blnResult = True Then _blnResult = insKeiyakuRireki(cmdDB, txtKeiyaku_id.Text, _KYseq, _dtmCreateDate, _strTimeout)

                    '契約賃借の追加
                    If _blnResult = True Then _blnResult = insKeiyakuChinshaku(cmdDB, txtKeiyaku_id.Text, _KYseq, _dtmCreateDate, _strTimeout)

                    If _blnResult = True Then _blnResult = insKeiyakuSeikyu_Yokutsuki_Jikai(cmdDB, txtKeiyaku_id.Text, _KYseq, _dtmCreateDate, _strTimeout)

                    If _blnResult = True Then _blnResult = insKeiyakuSeikyu_Tougetsu_Jikai(cmdDB, txtKeiyaku_id.Text, _KYseq, _dtmCreateDate, _strTimeout)

                    If _blnResult = True Then _blnResult = insKeiyakuSeikyu_Keiyakusha_Jikai(cmdDB, txtKeiyaku_id.Text, _KYseq, _dtmCreateDate, _strTimeout)

                    If _blnResult = True Then _blnResult = insKeiyakuSeikyu_Gyosha(cmdDB, txtKeiyaku_id.Text, _KYseq, _dtmCreateDate, _strTimeout)

                    '契約請求次回の追加
                    If _blnResult = True Then _blnResult = insKeiyakuSeikyu_Jikai(cmdDB, txtKeiyaku_id.Text, _KYseq, _dtmCreateDate, _strTimeout)

                    '契約請求次回毎月の追加
                    If _blnResult = True Then _blnResult = insKeiyakuSeikyu_JikaiMaitsuki(cmdDB, txtKeiyaku_id.Text, _KYseq, _dtmCreateDate, _strTimeout)

                    'T_SOKIN
                    If _blnResult = True Then _blnResult = insSokin(cmdDB, txtKeiyaku_id.Text, _KYseq, _dtmCreateDate, _strTimeout)

                    'T_SOKIN 旧　※適用開始日が変わった場合
                    If _blnResult = True Then
                        ' The old remittance rows are updated only when the start date differs
                        ' from the value in _dtmBeforedtpKaishiDate.
                        If _dtmBeforedtpKaishiDate <> dtpKaishiDate.Value Then
                            _blnResult = upSokin_Old(cmdDB, _dtmCreateDate, _strTimeout)
                        End If
                    End If
                    ' Remittance destination rows are inserted only when the designated-account
                    ' box is checked; the _blnResult chain continues either way.
                    If chkShitei_koza_sokin_kbn.Checked = True Then
                        'T_SOKIN_SOKINSAKI
                        If _blnResult = True Then _blnResult = insSokin_Sokinsaki(cmdDB, txtKeiyaku_id.Text, _KYseq, _dtmCreateDate, _strTimeout)
                    End If
                    'T_SOKINM 毎月
                    If _blnResult = True Then _blnResult = insSokin_Maitsuki(cmdDB, txtKeiyaku_id.Text, _KYseq, _dtmCreateDate, _strTimeout, dgvMaitsuki)

                    'T_SOKINM
                    If _blnResult = True Then _blnResult = insSokin_Maitsuki(cmdDB, txtKeiyaku_id.Text, _KYseq, _dtmCreateDate, _strTimeout, dgvKeiyaku)

                    'T_SOKINM 1センテンスで改定分の処理もやる
                    If _blnResult = True Then _blnResult = insSokin_Maitsuki(cmdDB, txtKeiyaku_id.Text, _KYseq, _dtmCreateDate, _strTimeout, dgvKoshin)

                    'T_SOKINM_KOUJO
                    If _blnResult = True Then _blnResult = insSokin_Maitsuki_Koujo(cmdDB, txtKeiyaku_id.Text, _KYseq, _dtmCreateDate, _strTimeout, dgvMaitsuki_koujo, 1)

                    'T_SOKINM_KOUJO
                    If _blnResult = True Then _blnResult = insSokin_Maitsuki_Koujo(cmdDB, txtKeiyaku_id.Text, _KYseq, _dtmCreateDate, _strTimeout, dgvKeiyaku_koujo, 2)

                    'T_SOKINM_KOUJO
                    If _blnResult = True Then _blnResult = insSokin_Maitsuki_Koujo(cmdDB, txtKeiyaku_id.Text, _KYseq, _dtmCreateDate, _strTimeout, dgvKoshin_koujo, 3)

                    '売上削除（月次更新済みで残っているのを削除する）
                    If _blnResult = True Then _blnResult = delSeikyu_koshin(cmdDB, _strTimeout)

                    '売上取得
                    If _blnResult = True Then _blnResult = makeSeikyu_Cycle_Renew(cmdDB, txtKeiyaku_id.Text, _KYseq, _dtmCreateDate, _strTimeout,
                                             Format(txtKeiyaku_kikan_from.Value, "yyyy/MM/01"), Format(txtKeiyaku_kikan_to.Value, "yyyy/MM/01"))

                    '売上（更新2）
                    If _blnResult = True Then _blnResult = insSeikyu_koshin(cmdDB, txtKeiyaku_id.Text, _KYseq, _dtmCreateDate, _strTimeout)
                End If

                ' Commit and Rollback run inside the Using block; after Return, the Finally block
                ' still closes the connection.
                If _blnResult = True Then
                    _trn.Commit()
                    Return 0
                Else
                    _trn.Rollback()
                    Return 9
                End If
            End Using
        Catch ex As Exception
            'エラー
            MessageBox.Show(ex.Message)
            ' The exception message is shown to the user and the stack trace is logged; returning
            ' 9 makes the button handler report failure.
            _Log.Error(ex.StackTrace)
            Return 9
        Finally
            CommonMdl.ConnectionClose()
        End Try
    End Function
    ''' <summary>
    ''' T_SEIKYU請求データの削除（改定の月次更新）
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="_strTimeout"></param>
    ''' <returns></returns>
    ''' <remarks>過去月は削除しない</remarks>
    Private Function delSeikyu_koshin(command As SqlClient.SqlCommand, _strTimeout As String) As Boolean
        Dim _Log As ILog = LogManager.GetLogger(
            System.Reflection.MethodBase.GetCurrentMethod().Name
            )
        Dim blnRetVal As Boolean = True
        Try
            Dim sql As New StringBuilder
            'データを取得
            Dim dtResult As DataTable

            dtResult = getSeikyu_koshin(command, txtKeiyaku_id.Text)
            ' Nothing means getSeikyu_koshin failed, and returning False makes Update_KeiyakuSQL
            ' roll back.
            If dtResult Is Nothing Then Return False

            ' Rows arrive in billing-month order; for each one the payment-clearing details are
            ' deleted before the billing record itself.
            For intLp As Integer = 0 To dtResult.Rows.Count - 1

                ' Any billing month in range with a payment total above zero stops the renewal
                ' with E0114, which shows that month and the payment date. Rows already deleted in
                ' this loop are undone by the caller's rollback.
                If dtResult.Rows(intLp).Item("NYUKIN_GAKU_TOTAL") > 0 Then
                    comMsg.DispMsg("E0114", Me.Text, Format(dtResult.Rows(intLp).Item("SEIKYU_MONTH"), "yyyy/MM"), Format(dtResult.Rows(intLp).Item("NYUKIN_DATE"), "yyyy/MM/dd"), "", "", "")
                    Return False
                End If

                '請求月の消し込み明細の削除
                If blnRetVal = True Then blnRetVal = com.delSeikyum(command, dtResult.Rows(intLp).Item("SEIKYU_ID"), _strTimeout)
                '請求月の削除
                If blnRetVal = True Then blnRetVal = com.delSeikyu(command, dtResult.Rows(intLp).Item("SEIKYU_ID"), _strTimeout)
            Next
        Catch ex As Exception
            'エラー
            MessageBox.Show(ex.Message)
            _Log.Error(ex.StackTrace)
            Return False
        End Try
        ' Returns True when no rows were found, because blnRetVal starts as True and the loop does
        ' not run.
        Return blnRetVal
    End Function
    ''' <summary>
    ''' T_SEIKYU請求データの取得（改定の月次更新用）
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="_KEIYAKU_ID"></param>
    ''' <returns></returns>
    ''' <remarks>過去月は取得しない</remarks>
    Private Function getSeikyu_koshin(command As SqlClient.SqlCommand, _KEIYAKU_ID As String) As DataTable
        Dim dt As New DataTable
        Dim _Log As ILog = LogManager.GetLogger(
           System.Reflection.MethodBase.GetCurrentMethod().Name
           )
        Try
            Dim sql As New StringBuilder

            sql.Append("SELECT ")
            sql.Append("  T_SEIKYU.SEIKYU_ID ")
            sql.Append(" ,SEIKYU_MONTH ")
            sql.Append(" ,NYUKIN_DATE ")
            sql.Append(" ,NYUKIN_GAKU_TOTAL ")
            sql.Append(" FROM ")
            sql.Append("   T_KEIYAKU ")
            sql.Append("  ,T_SEIKYU ")
            sql.Append("  LEFT JOIN T_NYUKINM ON T_NYUKINM.SEIKYU_ID = T_SEIKYU.SEIKYU_ID ")
            sql.Append("  LEFT JOIN T_NYUKIN ON T_NYUKIN.NYUKIN_ID = T_NYUKINM.NYUKIN_ID ")
            sql.Append("WHERE T_KEIYAKU.KEIYAKU_ID = @KEIYAKU_ID ")
            sql.Append("  AND T_SEIKYU.KEIYAKU_ID = T_KEIYAKU.KEIYAKU_ID ")
            sql.Append("  AND T_SEIKYU.KY_SEQ = T_KEIYAKU.KY_SEQ ")
            ' Selects only billing months on or after the first of the new start month, under the
            ' sequence number stored in T_KEIYAKU; earlier months are kept.
            sql.Append("  AND SEIKYU_MONTH   >= @SEIKYU_MONTH ")
            sql.Append("ORDER BY SEIKYU_MONTH ")

            Dim _Param As DataTable = CreateParamDataTable()
            AddParamDataTable(_Param, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            ' Formatting to the first of the month includes that whole month: a start on the 15th
            ' still selects billing for the 1st of the same month.
            AddParamDataTable(_Param, "@SEIKYU_MONTH", SqlDbType.Date, Format(txtKeiyaku_kikan_from.Value, "yyyy/MM/01"))

            dt = CommonMdl.GetDataTable(command, sql.ToString(), _Param)

            _Log.Info(CommonMdl.mdlCommandTextWithParameters)

        Catch ex As Exception
            'エラー
            MessageBox.Show(ex.Message)
            _Log.Error(ex.StackTrace.ToString)
            Return Nothing
        End Try
        ' On an exception Nothing is returned, so the caller stops the renewal.
        Return dt
    End Function
    ''' <summary>
    ''' 入金予定額作成
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="_seq"></param>
    ''' <param name="_kyseq"></param>
    ''' <param name="_CreateDate"></param>
    ''' <param name="_strTimeout"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function insSeikyu_koshin(command As SqlClient.SqlCommand,
                             ByVal _seq As Decimal,
                             ByVal _kyseq As Integer,
                             ByVal _CreateDate As DateTime,
                             _strTimeout As String) As Boolean

        Dim _Log As ILog = LogManager.GetLogger(
            System.Reflection.MethodBase.GetCurrentMethod().Name
            )

        Dim _RetB As Boolean = True
        Dim _Param As DataTable
        Dim _ParamD As DataTable
        Dim _Detno As Integer = 1
        Dim _Zeinukigaku As Decimal = 0D
        Dim _OwnSeq As Decimal = 0D
        Dim _SeikyuMonth As Date
        Dim _flg As Boolean = False

        Try

            ' Nothing is written when dgvJikai has no rows, and the method returns True.
            If dgvJikai.Rows.Count > 0 Then '支払月は1件のみ

                ' One sequence value is used as the key for the billing header and for all of its
                ' detail rows; -1 means numbering failed.
                Dim _miseq As Decimal = Common.getSeq(command)
                If _miseq = -1 Then
                    MessageBox.Show("採番取得エラー")
                    _Log.Error("採番取得エラー")
                    Return False
                Else

                    For intLp As Integer = 0 To dgvJikai.Rows.Count - 1

                        ' Only rows with a payment type selected become detail rows; detail
                        ' numbers start at 1 and increase only for these rows.
                        If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvJikai.Rows(intLp).Cells("cmbJikai_Nyukin").Value)) = False Then

                            'T_SEIKYUM_JIKAIの作成
                            _ParamD = setSeikyum_Jikai(_miseq, _Detno, dgvJikai.Rows(intLp), _CreateDate, _strTimeout)
                            If _RetB = True Then _RetB = com.insSeikyum(command, _ParamD)

                            'INC START 2021.04.07
                            _Detno = _Detno + 1

                            '請求額合計
                            _Zeinukigaku = _Zeinukigaku + com.FncConvZeno(dgvJikai.Rows(intLp).Cells("txtJikai_Seikyugaku").Value) + com.FncConvZeno(dgvJikai.Rows(intLp).Cells("txtJikai_Zeigaku").Value) '明細にデータ有の場合、次回請求額を加算
                            ' The total adds each qualifying row's billing amount and tax. For
                            ' example, 10,000 + 1,000 and 5,000 + 500 give 16,500 in details 1 and
                            ' 2.
                            _flg = True
                        End If
                    Next

                    ' If no row qualified, no header is inserted and the method still returns
                    ' True.
                    If _flg = True Then

                        '所有者SEQを取得
                        _OwnSeq = getOwnid(command, Me.txtKeiyaku_kikan_from.Value)

                        '次回請求月を取得 
                        _SeikyuMonth = getSeikyuMonth(Date.Parse(Format(Me.txtKeiyaku_kikan_from.Value, "yyyy/MM/01")), FncConvZeno(dgvJikai.Rows(0).Cells("cmbJikai_Seikyutsuki").Value))

                        'INC END 2021.04.07
                        'T_SEIKYUの作成
                        If _RetB = True Then
                            ' The header uses the first of the new start month, and a billing
                            ' month worked out from that date and the billing-month setting in the
                            ' first dgvJikai row.
                            _Param = setSeikyuPara(_miseq, _seq, _kyseq, _OwnSeq,
                                                Format(Me.txtKeiyaku_kikan_from.Value, "yyyy/MM/01"),
                                                _SeikyuMonth,
                                                _Zeinukigaku, Decimal.Zero, 0, _CreateDate, _strTimeout)

                            _RetB = com.insSeikyu(command, _Param)

                        End If
                    End If
                End If
            End If

            ' After a detail insert fails, later inserts are skipped through _RetB and False is
            ' returned here.
            Return _RetB
        Catch ex As Exception
            'エラー
            MessageBox.Show(ex.Message)
            _Log.Error(ex.StackTrace)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' 支払月変更時、売主を変更する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lstGyomu_Click(sender As Object, e As EventArgs) Handles lstGyomu.Click
        ' Setting the date text can raise dtpKaishiDate_ValueChanged, which in mode 2 already
        ' calls setGyomu before the explicit call below.
        dtpKaishiDate.Text = lstGyomu.Text
        setGyomu()
    End Sub
    ''' <summary>
    ''' 支払月変更時、売主を変更する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lstGyomu_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lstGyomu.KeyPress
        dtpKaishiDate.Text = lstGyomu.Text
        setGyomu()
    End Sub
    ''' <summary>
    ''' Shared by the list's click and key handlers and by the start-date change in mode 2.
    ''' </summary>
    Private Sub setGyomu()
        lstGyomu.Visible = False
        ' Hides the list and reloads remittance data with getSokin(2).
        getSokin(2)
    End Sub

    ''' <summary>
    ''' フォーカス喪失
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lstGyomu_Leave(sender As Object, e As EventArgs) Handles lstGyomu.Leave
        lstGyomu.Visible = False
    End Sub
    ''' <summary>
    ''' 適用開始日 ValueChanged
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dtpKaishiDate_ValueChanged(sender As Object, e As EventArgs) Handles dtpKaishiDate.ValueChanged
        ' The picked date is snapped to the first day of its month.
        Dim _dtmGet As New DateTime(dtpKaishiDate.Value.Year, dtpKaishiDate.Value.Month, 1)
        ' Setting Value raises ValueChanged again, but the second pass gets a date that is already
        ' the first of the month, so the value does not change again.
        dtpKaishiDate.Value = _dtmGet
        ' Remittance data is reloaded only in mode 2.
        If intMode = 2 Then
            setGyomu()
        End If

    End Sub

End Class
