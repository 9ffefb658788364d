' Handles input behaviour on this form for four postal-code/address blocks, the bank-account grid
' and tab switching. Each postal-code Validating handler looks up an address with
' CommonControl.GetAddress and splits the result into two address boxes. It records the outcome in
' the shared _isValidationFailed flag, which tabMain_Deselecting reads to keep the user on the
' current tab. The grid handlers track the current cell in colNo/rowNo and attach a KeyPress
' handler to the text editing control so that column 4 keystrokes pass through
' NumericText_KeyPress. The transfer button copies the single selected bank row into arrBank and
' opens frmYanushiFurikomi.
Imports System.ComponentModel

Partial Public Class frmYanushi
    Inherits System.Windows.Forms.Form

    Private Sub TxtPOST_CD_Validating(sender As Object, e As CancelEventArgs) Handles txtPOST_CD.Validating

        ' Underscores and hyphens are stripped before the blank check, so an unfilled mask made
        ' only of those characters counts as empty. It clears both address boxes instead of
        ' running a lookup.
        If Not String.IsNullOrWhiteSpace(txtPOST_CD.Text.Replace("_", "").Replace("-", "")) Then
            Dim cControl As New CommonControl
            Dim cMsg As New CommonMsg

            ' GetAddress gets the raw text, hyphen included. An empty return is the only failure
            ' signal and means the code was not found.
            Dim ret As String = cControl.GetAddress(txtPOST_CD.Text)
            If ret = String.Empty Then
                txtADDR1.Text = ""
                txtADDR2.Text = ""
                ' The event is not cancelled, so focus can still move. The failure is only
                ' recorded in _isValidationFailed, which blocks tab changes.
                cMsg.DispMsg("E0100", _strDefaultFormText, txtPOST_CD.Text, "郵便番号マスタ", "", "", "")
                txtPOST_CD.SelectAll()
                txtPOST_CD.Focus()
                _isValidationFailed = True
                Exit Sub
            End If

            ' The result must contain at least one comma, because index 1 is read unconditionally.
            ' For "A,B" the boxes get "A" and "B"; any text after a second comma is dropped.
            Dim arrAddress = ret.Split(","c)
            ' Whitespace-only parts are written as empty strings.
            txtADDR1.Text = IIf(String.IsNullOrWhiteSpace(arrAddress(0)), "", arrAddress(0))
            txtADDR2.Text = IIf(String.IsNullOrWhiteSpace(arrAddress(1)), "", arrAddress(1))
            _isValidationFailed = False
        Else
            txtADDR1.Text = ""
            txtADDR2.Text = ""
            _isValidationFailed = False
        End If

    End Sub

    ''' <summary>
    ''' This is the same lookup for the KINMU block. It writes the same flag, so the last validated
    ''' code wins: if the home code failed (True) and this one then succeeds, the flag returns to
    ''' False and tab changes are allowed again.
    ''' </summary>
    Private Sub TxtKINMU_POST_CD_Validating(sender As Object, e As CancelEventArgs) Handles txtKINMU_POST_CD.Validating

        If Not String.IsNullOrWhiteSpace(txtKINMU_POST_CD.Text.Replace("_", "").Replace("-", "")) Then
            Dim cControl As New CommonControl
            Dim cMsg As New CommonMsg

            Dim ret As String = cControl.GetAddress(txtKINMU_POST_CD.Text)
            If ret = String.Empty Then
                txtKINMU_ADDR1.Text = ""
                txtKINMU_ADDR2.Text = ""
                cMsg.DispMsg("E0100", _strDefaultFormText, txtKINMU_POST_CD.Text, "郵便番号マスタ", "", "", "")
                txtKINMU_POST_CD.SelectAll()
                txtKINMU_POST_CD.Focus()
                _isValidationFailed = True
                Exit Sub
            End If

            Dim arrAddress = ret.Split(","c)
            txtKINMU_ADDR1.Text = IIf(String.IsNullOrWhiteSpace(arrAddress(0)), "", arrAddress(0))
            txtKINMU_ADDR2.Text = IIf(String.IsNullOrWhiteSpace(arrAddress(1)), "", arrAddress(1))
            _isValidationFailed = False
        Else
            txtKINMU_ADDR1.Text = ""
            txtKINMU_ADDR2.Text = ""
            _isValidationFailed = False
        End If

    End Sub

    ''' <summary>
    ''' This is the same lookup for the RENRAKU block, sharing _isValidationFailed with the other
    ''' three handlers.
    ''' </summary>
    Private Sub TxtRENRAKU_POST_CD_Validating(sender As Object, e As CancelEventArgs) Handles txtRENRAKU_POST_CD.Validating

        If Not String.IsNullOrWhiteSpace(txtRENRAKU_POST_CD.Text.Replace("_", "").Replace("-", "")) Then
            Dim cControl As New CommonControl
            Dim cMsg As New CommonMsg

            Dim ret As String = cControl.GetAddress(txtRENRAKU_POST_CD.Text)
            If ret = String.Empty Then
                txtRENRAKU_ADDR1.Text = ""
                txtRENRAKU_ADDR2.Text = ""
                cMsg.DispMsg("E0100", _strDefaultFormText, txtRENRAKU_POST_CD.Text, "郵便番号マスタ", "", "", "")
                txtRENRAKU_POST_CD.SelectAll()
                txtRENRAKU_POST_CD.Focus()
                _isValidationFailed = True
                Exit Sub
            End If

            Dim arrAddress = ret.Split(","c)
            txtRENRAKU_ADDR1.Text = IIf(String.IsNullOrWhiteSpace(arrAddress(0)), "", arrAddress(0))
            txtRENRAKU_ADDR2.Text = IIf(String.IsNullOrWhiteSpace(arrAddress(1)), "", arrAddress(1))
            _isValidationFailed = False
        Else
            txtRENRAKU_ADDR1.Text = ""
            txtRENRAKU_ADDR2.Text = ""
            _isValidationFailed = False
        End If

    End Sub

    ''' <summary>
    ''' This is the same lookup for the SOFU block, sharing _isValidationFailed with the other three
    ''' handlers.
    ''' </summary>
    Private Sub TxtSOFU_POST_CD_Validating(sender As Object, e As CancelEventArgs) Handles txtSOFU_POST_CD.Validating

        If Not String.IsNullOrWhiteSpace(txtSOFU_POST_CD.Text.Replace("_", "").Replace("-", "")) Then
            Dim cControl As New CommonControl
            Dim cMsg As New CommonMsg

            Dim ret As String = cControl.GetAddress(txtSOFU_POST_CD.Text)
            If ret = String.Empty Then
                txtSOFU_ADDR1.Text = ""
                txtSOFU_ADDR2.Text = ""
                cMsg.DispMsg("E0100", _strDefaultFormText, txtSOFU_POST_CD.Text, "郵便番号マスタ", "", "", "")
                txtSOFU_POST_CD.SelectAll()
                txtSOFU_POST_CD.Focus()
                _isValidationFailed = True
                Exit Sub
            End If

            Dim arrAddress = ret.Split(","c)
            txtSOFU_ADDR1.Text = IIf(String.IsNullOrWhiteSpace(arrAddress(0)), "", arrAddress(0))
            txtSOFU_ADDR2.Text = IIf(String.IsNullOrWhiteSpace(arrAddress(1)), "", arrAddress(1))
            _isValidationFailed = False
        Else
            txtSOFU_ADDR1.Text = ""
            txtSOFU_ADDR2.Text = ""
            _isValidationFailed = False
        End If

    End Sub

    Private Sub FrmYanushi_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed

        ' Re-enables the list form whenever this form is disposed, whether it was closed by btnEnd
        ' or by other means.
        _frmYanushiList.Enabled = True

        'ー画面上に再表示時に選択された行を再選択するため、一覧画面にその行のインデックスを-1として保持
        _frmYanushiList.lblRow.Text = "-1"


    End Sub

    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        Me.Close()
    End Sub

    Private Sub dgvBankList_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvBankList.CellEndEdit

        ' Keeps the edited position current for TextEditCtrl_dgvBankList_KeyPress.
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        Select Case colNo
            Case 4
                ' Detaching after column 4 is edited, together with the remove-then-add in
                ' EditingControlShowing, keeps at most one KeyPress subscription on the editing
                ' control.
                RemoveHandler TextEditCtrl_dgvBankList.KeyPress, AddressOf TextEditCtrl_dgvBankList_KeyPress

        End Select

    End Sub

    Private Sub TextEditCtrl_dgvBankList_KeyPress(sender As Object, e As KeyPressEventArgs)

        ' colNo comes from CellEnter/CellEndEdit, so filtering follows the cell being edited. Keys
        ' in other columns pass through unchanged.
        Select Case colNo
            Case 4
                NumericText_KeyPress(sender, e)
        End Select

    End Sub

    Private Sub dgvBankList_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvBankList.CellEnter
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        'Selected Cell の IME Mode Setting
        Select Case e.ColumnIndex
            Case 4, 7, 8, 9 '口座番号、郵便番号

                dgvBankList.ImeMode = ImeMode.Disable
            Case 5

                dgvBankList.ImeMode = ImeMode.Hiragana
            Case 6
                dgvBankList.ImeMode = ImeMode.KatakanaHalf
            Case Else
                ' Other columns leave dgvBankList.ImeMode as the previously entered cell set it.
                Exit Sub
        End Select

    End Sub

    Private Sub dgvBankList_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvBankList.EditingControlShowing

        ' テキスト入力用コントロールの場合
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then

            ' KeyPressイベント(文字入力した場合)
            TextEditCtrl_dgvBankList = DirectCast(e.Control, DataGridViewTextBoxEditingControl)
            ' Removing before adding prevents a second subscription when the grid shows the same
            ' editing control again. A second subscription would run NumericText_KeyPress twice
            ' per key.
            RemoveHandler TextEditCtrl_dgvBankList.KeyPress, AddressOf TextEditCtrl_dgvBankList_KeyPress
            AddHandler TextEditCtrl_dgvBankList.KeyPress, AddressOf TextEditCtrl_dgvBankList_KeyPress

        End If
    End Sub

    Private Sub dgvBankList_UserDeletingRow() Handles dgvBankList.UserDeletingRow
        ' Marks the form as changed. The deletion itself is not cancelled.
        _flgDirty = True
    End Sub

    Private Sub btnFURIKKOMI_Click(sender As Object, e As EventArgs) Handles btnFURIKKOMI.Click
        ' The dialog is opened only after arrBank has been filled from exactly one valid row.
        If ChkSelectedDgvList() Then
            _frmYanushiFurikomi = New frmYanushiFurikomi(Me, arrBank)
            _frmYanushiFurikomi.Owner = Me
            _frmYanushiFurikomi.Show()
            ' The dialog is modeless (Show), so this form is disabled explicitly to block input
            ' while it is open.
            Me.Enabled = False
        End If
    End Sub

    Private Function ChkSelectedDgvList() As Boolean

        Dim cMsg As New CommonMsg
        ' Zero or several selected rows both fall to E0019.
        If dgvBankList.SelectedRows.Count = 1 Then
            ' Values are read from SelectedRows, not from CurrentRow.
            Dim selectedIndex = dgvBankList.SelectedRows(0).Index
            ' CStr of an empty cell value gives an empty string, which the check below catches.
            arrBank(0) = CStr(dgvBankList.Rows(selectedIndex).Cells("colSEQ_NO").Value)
            arrBank(1) = CStr(dgvBankList.Rows(selectedIndex).Cells("colBANK_MEI").Value)
            arrBank(2) = CStr(dgvBankList.Rows(selectedIndex).Cells("colBRANCH_MEI").Value)
            arrBank(3) = CStr(dgvBankList.Rows(selectedIndex).Cells("colKOUZA_NO").Value)
            arrBank(4) = CStr(dgvBankList.Rows(selectedIndex).Cells("colOWNER_ID").Value)
            ' A row without colSEQ_NO, such as the grid's new-row placeholder, is rejected with
            ' E0026. arrBank has already been overwritten by then.
            If String.IsNullOrWhiteSpace(arrBank(0)) Then
                cMsg.DispMsg("E0026", _strDefaultFormText, "口座情報が登録済みの", "", "", "", "")
                Return False
            End If
        Else
            cMsg.DispMsg("E0019", _strDefaultFormText, "", "", "", "", "")
            Return False
        End If
        Return True
    End Function

    Private Sub txtOWNER_MEI_Leave(sender As Object, e As EventArgs) Handles txtOWNER_MEI.Leave
        ' Kana is generated only while the kana box is blank, so kana the user typed is never
        ' overwritten.
        If String.IsNullOrWhiteSpace(txtOWNER_MEI_KANA.Text) Then
            txtOWNER_MEI_KANA.Text = CommonFormat.CngKana(txtOWNER_MEI.Text)
        End If
    End Sub

    Private Sub txtKINMU_MEI_Leave(sender As Object, e As EventArgs) Handles txtKINMU_MEI.Leave
        If String.IsNullOrWhiteSpace(txtKINMU_MEI_KANA.Text) Then
            txtKINMU_MEI_KANA.Text = CommonFormat.CngKana(txtKINMU_MEI.Text)
        End If
    End Sub

    Private Sub txtRENRAKU_MEI_Leave(sender As Object, e As EventArgs) Handles txtRENRAKU_MEI.Leave
        If String.IsNullOrWhiteSpace(txtRENRAKU_MEI_KANA.Text) Then
            txtRENRAKU_MEI_KANA.Text = CommonFormat.CngKana(txtRENRAKU_MEI.Text)
        End If
    End Sub

    Private Sub txtSOFU_MEI_Leave(sender As Object, e As EventArgs) Handles txtSOFU_MEI.Leave
        If String.IsNullOrWhiteSpace(txtSOFU_MEI_KANA.Text) Then
            txtSOFU_MEI_KANA.Text = CommonFormat.CngKana(txtSOFU_MEI.Text)
        End If
    End Sub

    Private Sub tabMain_Deselecting(sender As Object, e As CancelEventArgs) Handles tabMain.Deselecting

        ' The last postal-code validation that failed keeps the user on the current tab until a
        ' later validation clears the flag.
        If _isValidationFailed Then
            e.Cancel = True
        End If

    End Sub
End Class
