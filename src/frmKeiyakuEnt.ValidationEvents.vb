' Validates the contract entry form's grids and text boxes, and handles several of its buttons and
' combo boxes. In every grid handler, column 0 is checked for duplicates across rows by chkNyukin.
' In some grids a code column is also looked up in a master table, and the name found is written
' into a sibling cell of the same row. The ID text boxes are looked up the same way, and the name
' found is shown in a label. Each validation handler writes the form-level _isValidationFailed
' flag, so its value reflects whichever handler ran last. Button handlers open search forms
' without blocking and disable this form, or fill a date list from T_SOKIN_RULE.
Imports REMS.CommonConst
Imports REMS.MessageConst
Imports REMS.CommonStruct
Imports REMS.ControlConst
Imports log4net
Imports System.ComponentModel
Imports System.Text
Imports System.Reflection

Partial Public Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

#Region "画面内変数定義"


#End Region

#Region "データグリッドバリデーション"


    ''' <summary>
    ''' Decides which check to run from CurrentCell rather than e.ColumnIndex. Column 0 gets the
    ''' duplicate check. Column 8 holds a contractor code that is looked up through getKys, and the
    ''' name found is copied into txtKeiyakusha_Seikyusakimei. A duplicate in column 0 exits early,
    ''' before the column 8 branch.
    ''' </summary>
    Private Sub dgvKeiyakusha_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgvKeiyakusha.CellValidating
        Dim dgvRow As DataGridViewRow = dgvKeiyakusha.CurrentRow
        Dim dgvCell As DataGridViewCell = dgvKeiyakusha.CurrentCell
        If dgvCell.ColumnIndex = 0 Then
            If chkNyukin(sender, e, dgvKeiyakusha) = False Then
                dgvKeiyakusha.Focus()
                ' Cancelling keeps the grid on this cell, so the user must change the duplicate
                ' before leaving it.
                e.Cancel = True
                ' 検証失敗を表す
                _isValidationFailed = True
                Exit Sub
            Else
                _isValidationFailed = False
            End If
        End If
        If dgvCell.ColumnIndex = 8 Then
            ' A blank or whitespace code clears the name cell and counts as valid, so the code is
            ' optional.
            If Not String.IsNullOrWhiteSpace(dgvCell.EditedFormattedValue) Then
                Dim dtbKYS As New DataTable

                '契約者マスタから存在チェック
                dtbKYS = getKys(CStr(dgvCell.EditedFormattedValue))
                ' Zero rows means the code is not in the contractor master: message E0100 names
                ' the value and the master, and the edit is cancelled.
                If dtbKYS.Rows.Count = 0 Then
                    comMsg.DispMsg("E0100", _strDefaultFormText, CStr(dgvCell.EditedFormattedValue), "契約者マスタ")
                    dgvKeiyakusha.Focus()
                    e.Cancel = True
                    _isValidationFailed = True
                    Exit Sub
                Else
                    'データグリッドに値セット
                    dgvRow.Cells("txtKeiyakusha_Seikyusakimei").Value = dtbKYS.Rows(0)("KYS_MEI")
                    _isValidationFailed = False
                End If
            Else
                dgvRow.Cells("txtKeiyakusha_Seikyusakimei").Value = ""
                _isValidationFailed = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the same pattern as the contractor grid, but the code is in column 7, it is checked
    ''' through getGyosha, and KANREN_GYS_MEI is written into txtGyosha_Shiharaisaki.
    ''' </summary>
    Private Sub dgvGyosha_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgvGyosha.CellValidating
        Dim dgvRow As DataGridViewRow = dgvGyosha.CurrentRow
        Dim dgvCell As DataGridViewCell = dgvGyosha.CurrentCell
        If dgvCell.ColumnIndex = 0 Then
            If chkNyukin(sender, e, dgvGyosha) = False Then
                dgvGyosha.Focus()
                e.Cancel = True
                ' 検証失敗を表す
                _isValidationFailed = True
                Exit Sub
            Else
                _isValidationFailed = False
            End If
        End If
        ' This index must match this grid's column layout; it differs from the column 8 used by
        ' dgvKeiyakusha and dgvJikai.
        If dgvCell.ColumnIndex = 7 Then
            If Not String.IsNullOrWhiteSpace(dgvCell.EditedFormattedValue) Then
                Dim dtbKYS As New DataTable

                '関連業者マスタから存在チェック
                dtbKYS = getGyosha(CStr(dgvCell.EditedFormattedValue))
                If dtbKYS.Rows.Count = 0 Then
                    comMsg.DispMsg("E0100", _strDefaultFormText, CStr(dgvCell.EditedFormattedValue), "関連業者マスタ")
                    dgvGyosha.Focus()
                    e.Cancel = True
                    _isValidationFailed = True
                    Exit Sub
                Else
                    'データグリッドに値セット
                    dgvRow.Cells("txtGyosha_Shiharaisaki").Value = dtbKYS.Rows(0)("KANREN_GYS_MEI")
                    _isValidationFailed = False
                End If
            Else
                dgvRow.Cells("txtGyosha_Shiharaisaki").Value = ""
                _isValidationFailed = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same checks as dgvKeiyakusha: a duplicate check on column 0, and a contractor lookup on
    ''' column 8 that fills txtJikai_Seikyusaki.
    ''' </summary>
    Private Sub dgvJikai_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgvJikai.CellValidating
        Dim dgvRow As DataGridViewRow = dgvJikai.CurrentRow
        Dim dgvCell As DataGridViewCell = dgvJikai.CurrentCell
        If dgvCell.ColumnIndex = 0 Then
            If chkNyukin(sender, e, dgvJikai) = False Then
                dgvJikai.Focus()
                e.Cancel = True
                ' 検証失敗を表す
                _isValidationFailed = True
                Exit Sub
            Else
                _isValidationFailed = False
            End If
        End If
        If dgvCell.ColumnIndex = 8 Then
            If Not String.IsNullOrWhiteSpace(dgvCell.EditedFormattedValue) Then
                Dim dtbKYS As New DataTable

                '契約者マスタから存在チェック
                dtbKYS = getKys(CStr(dgvCell.EditedFormattedValue))
                If dtbKYS.Rows.Count = 0 Then
                    comMsg.DispMsg("E0100", _strDefaultFormText, CStr(dgvCell.EditedFormattedValue), "契約者マスタ")
                    dgvJikai.Focus()
                    e.Cancel = True
                    _isValidationFailed = True
                    Exit Sub
                Else
                    'データグリッドに値セット
                    dgvRow.Cells("txtJikai_Seikyusaki").Value = dtbKYS.Rows(0)("KYS_MEI")
                    _isValidationFailed = False
                End If
            Else
                dgvRow.Cells("txtJikai_Seikyusaki").Value = ""
                _isValidationFailed = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The contractor code sits in column 7 here; a name that is found goes into
    ''' txtJikaiMaitsuki_Seikyusaki.
    ''' </summary>
    Private Sub dgvJikaiMaitsuki_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgvJikaiMaitsuki.CellValidating
        Dim dgvRow As DataGridViewRow = dgvJikaiMaitsuki.CurrentRow
        Dim dgvCell As DataGridViewCell = dgvJikaiMaitsuki.CurrentCell
        If dgvCell.ColumnIndex = 0 Then
            If chkNyukin(sender, e, dgvJikaiMaitsuki) = False Then
                dgvJikaiMaitsuki.Focus()
                e.Cancel = True
                ' 検証失敗を表す
                _isValidationFailed = True
                Exit Sub
            Else
                _isValidationFailed = False
            End If
        End If
        If dgvCell.ColumnIndex = 7 Then
            If Not String.IsNullOrWhiteSpace(dgvCell.EditedFormattedValue) Then
                Dim dtbKYS As New DataTable

                '契約者マスタから存在チェック
                dtbKYS = getKys(CStr(dgvCell.EditedFormattedValue))
                If dtbKYS.Rows.Count = 0 Then
                    comMsg.DispMsg("E0100", _strDefaultFormText, CStr(dgvCell.EditedFormattedValue), "契約者マスタ")
                    dgvJikaiMaitsuki.Focus()
                    e.Cancel = True
                    _isValidationFailed = True
                    Exit Sub
                Else
                    'データグリッドに値セット
                    dgvRow.Cells("txtJikaiMaitsuki_Seikyusaki").Value = dtbKYS.Rows(0)("KYS_MEI")
                    _isValidationFailed = False
                End If
            Else
                dgvRow.Cells("txtJikaiMaitsuki_Seikyusaki").Value = ""
                _isValidationFailed = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the column 0 duplicate check applies; edits in other columns pass without touching the
    ''' failure flag.
    ''' </summary>
    Private Sub dgvMaitsuki_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgvMaitsuki.CellValidating
        If dgvMaitsuki.CurrentCell.ColumnIndex = 0 Then
            If chkNyukin(sender, e, dgvMaitsuki) = False Then
                dgvMaitsuki.Focus()
                e.Cancel = True
                ' 検証失敗を表す
                _isValidationFailed = True
                Exit Sub
            Else
                _isValidationFailed = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs only the column 0 duplicate check, like dgvMaitsuki.
    ''' </summary>
    Private Sub dgvKeiyaku_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgvKeiyaku.CellValidating
        If dgvKeiyaku.CurrentCell.ColumnIndex = 0 Then
            If chkNyukin(sender, e, dgvKeiyaku) = False Then
                dgvKeiyaku.Focus()
                e.Cancel = True
                ' 検証失敗を表す
                _isValidationFailed = True
                Exit Sub
            Else
                _isValidationFailed = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs only the column 0 duplicate check.
    ''' </summary>
    Private Sub dgvKoshin_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgvKoshin.CellValidating
        If dgvKoshin.CurrentCell.ColumnIndex = 0 Then
            If chkNyukin(sender, e, dgvKoshin) = False Then
                dgvKoshin.Focus()
                e.Cancel = True
                ' 検証失敗を表す
                _isValidationFailed = True
                Exit Sub
            Else
                _isValidationFailed = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs only the column 0 duplicate check.
    ''' </summary>
    Private Sub dgvMaitsuki_koujo_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgvMaitsuki_koujo.CellValidating
        If dgvMaitsuki_koujo.CurrentCell.ColumnIndex = 0 Then
            If chkNyukin(sender, e, dgvMaitsuki_koujo) = False Then
                dgvMaitsuki_koujo.Focus()
                e.Cancel = True
                ' 検証失敗を表す
                _isValidationFailed = True
                Exit Sub
            Else
                _isValidationFailed = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs only the column 0 duplicate check.
    ''' </summary>
    Private Sub dgvKeiyaku_koujo_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgvKeiyaku_koujo.CellValidating
        If dgvKeiyaku_koujo.CurrentCell.ColumnIndex = 0 Then
            If chkNyukin(sender, e, dgvKeiyaku_koujo) = False Then
                dgvKeiyaku_koujo.Focus()
                e.Cancel = True
                ' 検証失敗を表す
                _isValidationFailed = True
                Exit Sub
            Else
                _isValidationFailed = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs only the column 0 duplicate check.
    ''' </summary>
    Private Sub dgvKoshin_koujo_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgvKoshin_koujo.CellValidating
        If dgvKoshin_koujo.CurrentCell.ColumnIndex = 0 Then
            If chkNyukin(sender, e, dgvKoshin_koujo) = False Then
                dgvKoshin_koujo.Focus()
                e.Cancel = True
                ' 検証失敗を表す
                _isValidationFailed = True
                Exit Sub
            Else
                _isValidationFailed = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' チェック処理（入金項目）
    ''' </summary>
    ''' <param name="tardgv">テーブル</param>
    Private Function chkNyukin(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs, tardgv As CustomDataGridView) As Boolean

        ' Compares the pending text of the current column 0 cell with column 0 of every other row.
        ' At the first match it shows E0011 with the value and returns False. An empty value
        ' returns True without scanning. If anything throws, the Catch logs it and the function
        ' ends without a Return, so Visual Basic returns the Boolean default False and the caller
        ' treats it as a failed check.
        Try
            Dim dgvRow As DataGridViewRow = tardgv.CurrentRow
            Dim dgvCell As DataGridViewCell = tardgv.CurrentCell
            If dgvCell.ColumnIndex = 0 Then
                If Not dgvCell.EditedFormattedValue.Equals("") Then
                    ' The upper bound Rows.Count - 2 leaves the last row out of the scan. For
                    ' example, with 5 rows only indices 0 to 3 are compared.
                    For rowIndex As Integer = 0 To tardgv.Rows.Count - 2
                        If rowIndex <> dgvRow.Index Then
                            ' The = between two Object values is a late-bound comparison of the
                            ' edited formatted values, so what is compared is the text as
                            ' displayed.
                            If dgvCell.EditedFormattedValue = tardgv.Rows(rowIndex).Cells(0).EditedFormattedValue Then
                                comMsg.DispMsg("E0011", _strDefaultFormText, dgvCell.EditedFormattedValue.ToString())
                                Return False
                            End If
                        End If
                    Next
                End If
            End If
            Return True
        Catch ex As Exception
            'ログ出力
            Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
            log.Error(ex.Message + ex.StackTrace)
        End Try
    End Function

    ''' <summary>
    ''' チェック処理（入金項目）
    ''' </summary>
    ''' <param name="tardgv">テーブル</param>
    Private Function chkNyukin(ByVal tardgv As CustomDataGridView, ByVal pNyukinItem As Integer) As Boolean
        ' Checks the integer, as text, against column 0 Value of each row except the last,
        ' including the current row. String.Equals(Object) is True only when Value is a String
        ' with the same characters. A match returns False without a message. An exception is
        ' logged and yields the default False.
        Try
            Dim dgvRow As DataGridViewRow = tardgv.CurrentRow
            Dim dgvCell As DataGridViewCell = tardgv.CurrentCell
            If dgvCell.ColumnIndex = 0 Then
                If Not pNyukinItem.ToString().Equals("") Then
                    For rowIndex As Integer = 0 To tardgv.Rows.Count - 2
                        If pNyukinItem.ToString().Equals(tardgv.Rows(rowIndex).Cells(0).Value) Then
                            Return False
                        End If
                    Next
                End If
            End If
            Return True
        Catch ex As Exception
            'ログ出力
            Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
            log.Error(ex.Message + ex.StackTrace)
        End Try
    End Function
#End Region

#Region "テキストボックスバリデーション"

    ''' <summary>
    ''' ルームフォーカスアウト処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub lstRoom_Leave(sender As Object, e As EventArgs) Handles lstRoom.Leave
        ' Hides the room list once it loses focus, so it behaves like a drop-down.
        Me.lstRoom.Visible = False
    End Sub

    ''' <summary>
    '''契約者表示ボタンクリック時の処理
    ''' </summary>
    ''' <param name="sender">イベント発生オブジェクト</param>
    ''' <param name="e">イベントデータ</param>
    ''' <remarks></remarks>
    Private Sub btnKys_Click(sender As Object, e As EventArgs) Handles btnKys.Click

        ' The contractor search form is shown without blocking, so Show returns at once; disabling
        ' this form afterwards blocks input to it while the search is open.
        Dim frm As New frmKYSList(Me, 0, 1, -1, False)               '契約者検索画面起動
        frm.Owner = Me
        frm.Show()
        Me.Enabled = False

    End Sub

    ''' <summary>
    ''' 契約担当ID_Validating
    ''' </summary>
    ''' <param name="sender">イベント発生オブジェクト</param>
    ''' <param name="e">イベントデータ</param>
    ''' <remarks></remarks>
    Private Sub txtKeiyaku_tanto_id_Validating(sender As Object, e As CancelEventArgs) Handles txtKeiyaku_tanto_id.Validating

        ' A blank ID clears the name label and counts as valid. Otherwise GetTantoMei is asked for
        ' the name, and an empty result means no user matched.
        If Not String.IsNullOrWhiteSpace(txtKeiyaku_tanto_id.Text) Then
            Dim commonControl As New CommonControl
            Dim userNm As String = commonControl.GetTantoMei(txtKeiyaku_tanto_id.Text, 0)

            '検索結果0件の場合
            If userNm = String.Empty Then
                lblKeiyaku_tanto_mei.Text = ""
                comMsg.DispMsg("E0100", _strDefaultFormText, txtKeiyaku_tanto_id.Text, "ユーザマスタ")        '該当データなし
                ' On a miss, focus and a full selection return to the ID box so the user can
                ' retype it at once.
                txtKeiyaku_tanto_id.Focus()
                txtKeiyaku_tanto_id.SelectAll()
                _isValidationFailed = True
                Exit Sub
            Else
                lblKeiyaku_tanto_mei.Text = userNm
                _isValidationFailed = False
            End If
        Else
            lblKeiyaku_tanto_mei.Text = ""
            _isValidationFailed = False
        End If

    End Sub

    ''' <summary>
    ''' 請求担当ID_Validating
    ''' </summary>
    ''' <param name="sender">イベント発生オブジェクト</param>
    ''' <param name="e">イベントデータ</param>
    ''' <remarks></remarks>
    Private Sub txtSeikyu_tanto_id_Validating(sender As Object, e As CancelEventArgs) Handles txtSeikyu_tanto_id.Validating

        ' Same lookup as the contract staff ID, but for the billing staff label. On a miss the
        ' label is set to the empty result.
        If Not String.IsNullOrWhiteSpace(txtSeikyu_tanto_id.Text) Then
            Dim commonControl As New CommonControl
            Dim userNm As String = commonControl.GetTantoMei(txtSeikyu_tanto_id.Text, 0)

            '検索結果0件の場合
            If userNm = String.Empty Then
                lblSeikyu_tanto_mei.Text = userNm
                comMsg.DispMsg("E0100", _strDefaultFormText, txtSeikyu_tanto_id.Text, "ユーザマスタ")        '該当データなし
                txtSeikyu_tanto_id.Focus()
                txtSeikyu_tanto_id.SelectAll()
                _isValidationFailed = True
                Exit Sub
            Else
                lblSeikyu_tanto_mei.Text = userNm
                _isValidationFailed = False
            End If
        Else
            lblSeikyu_tanto_mei.Text = String.Empty
            _isValidationFailed = False
        End If

    End Sub

    ''' <summary>
    ''' 保証会社ID_Validating
    ''' </summary>
    ''' <param name="sender">イベント発生オブジェクト</param>
    ''' <param name="e">イベントデータ</param>
    ''' <remarks></remarks>
    Private Sub txtHosho_gys_id_Validating(sender As Object, e As CancelEventArgs) Handles txtHosho_gys_id.Validating

        If Not String.IsNullOrWhiteSpace(txtHosho_gys_id.Text) Then
            ' The two-element array holds the column name, then the value to match. GetTableData
            ' uses it with a count of 1 to read HOSHO_GYS_MEI from M_HOSHO_GYS, and a blank or
            ' whitespace result is treated as not found.
            Dim arrParam(1) As String
            Dim hoshoGysMei As String

            '引数の設定
            arrParam(0) = "HOSHO_GYS_ID"
            arrParam(1) = txtHosho_gys_id.Text

            '共通関数コール
            hoshoGysMei = CommonMdl.GetTableData("M_HOSHO_GYS", "HOSHO_GYS_MEI", 1, arrParam)

            '検索結果0件の場合
            If String.IsNullOrWhiteSpace(hoshoGysMei) Then
                ' Message E0100 names the entered ID and the guarantor master.
                comMsg.DispMsg("E0100", _strDefaultFormText, txtHosho_gys_id.Text, "保証会社マスタ")        '該当データなし
                ' エラー発生時のフォーカス設定
                txtHosho_gys_id.Focus()
                txtHosho_gys_id.SelectAll()
                ' 検証失敗を表す
                _isValidationFailed = True
                Exit Sub
            Else
                ' 検証成功
                lblHosho_gys_mei.Text = hoshoGysMei
                _isValidationFailed = False
            End If
        Else
            lblHosho_gys_mei.Text = String.Empty
            _isValidationFailed = False
        End If

    End Sub

    ''' <summary>
    ''' 入金口座1 SelectionChangeCommitted
    ''' </summary>
    ''' <param name="sender">イベント発生オブジェクト</param>
    ''' <param name="e">イベントデータ</param>
    ''' <remarks></remarks>
    Private Sub cmbNyukin_kouza1_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmbNyukin_kouza1.SelectionChangeCommitted

        ' The five labels are filled from the combo's display text. SelectedValue only decides
        ' whether a real item was chosen, and a blank value clears all the labels.
        If Not IsNothing(cmbNyukin_kouza1.SelectedValue.ToString) Then
            If Not String.IsNullOrWhiteSpace(cmbNyukin_kouza1.SelectedValue.ToString) Then
                Dim arrKozaSplit As String()

                'チェックされている場合はテキストフィールドに名前を出力する
                arrKozaSplit = Split(cmbNyukin_kouza1.Text.Substring(cmbNyukin_kouza1.Text.IndexOf(":") + 1), vbTab)
                ' The text after the first colon is split on tabs. For example,
                ' "7:A<tab>B<tab>C<tab>D<tab>E" gives A to E for bank, branch, account type,
                ' number and holder. With no colon, IndexOf returns -1 and the whole text is
                ' split. Fewer than five parts throws IndexOutOfRangeException.
                lblKinyu1.Text = arrKozaSplit(0)                                'MSTから銀行名を出力
                lblShien1.Text = arrKozaSplit(1)                                'MSTから支店名を出力
                lblKozashubetsu1.Text = arrKozaSplit(2)                         'MSTから預金種別を出力
                lblKozabangou1.Text = arrKozaSplit(3)                           'MSTから口座番号を出力
                lblKozameigi1.Text = arrKozaSplit(4)                            'MSTから口座名義を出力
            Else
                lblKinyu1.Text = ""
                lblShien1.Text = ""
                lblKozashubetsu1.Text = ""
                lblKozabangou1.Text = ""
                lblKozameigi1.Text = ""
            End If
        Else
            lblKinyu1.Text = ""
            lblShien1.Text = ""
            lblKozashubetsu1.Text = ""
            lblKozabangou1.Text = ""
            lblKozameigi1.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' 入金口座2 SelectionChangeCommitted
    ''' </summary>
    ''' <param name="sender">イベント発生オブジェクト</param>
    ''' <param name="e">イベントデータ</param>
    ''' <remarks></remarks>
    Private Sub cmbNyukin_kouza2_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmbNyukin_kouza2.SelectionChangeCommitted

        ' Same parsing as account 1, filling the second set of five labels.
        If Not IsNothing(cmbNyukin_kouza2.SelectedValue.ToString) Then
            If Not String.IsNullOrWhiteSpace(cmbNyukin_kouza2.SelectedValue.ToString) Then
                Dim arrKozaSplit As String()

                'チェックされている場合はテキストフィールドに名前を出力する
                arrKozaSplit = Split(cmbNyukin_kouza2.Text.Substring(cmbNyukin_kouza2.Text.IndexOf(":") + 1), vbTab)
                lblKinyu2.Text = arrKozaSplit(0)                                'MSTから銀行名を出力
                lblShien2.Text = arrKozaSplit(1)                                'MSTから支店名を出力
                lblKozashubetsu2.Text = arrKozaSplit(2)                         'MSTから預金種別を出力
                lblKozabangou2.Text = arrKozaSplit(3)                           'MSTから口座番号を出力
                lblKozameigi2.Text = arrKozaSplit(4)                            'MSTから口座名義を出力
            Else
                lblKinyu2.Text = ""
                lblShien2.Text = ""
                lblKozashubetsu2.Text = ""
                lblKozabangou2.Text = ""
                lblKozameigi2.Text = ""
            End If
        Else
            lblKinyu2.Text = ""
            lblShien2.Text = ""
            lblKozashubetsu2.Text = ""
            lblKozabangou2.Text = ""
            lblKozameigi2.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' 定額_Validated イベント
    ''' 3桁ごとにカンマを表示させる
    ''' </summary>
    ''' <param name="sender">イベント発生オブジェクト</param>
    ''' <param name="e">イベントデータ</param>
    ''' <remarks></remarks>
    Private Sub txtTeigaku_Validated(sender As Object, e As EventArgs) Handles txtTeigaku.Validated

        ' Runs only after validation has passed. Decimal.Parse uses the current culture with
        ' number style, which accepts thousands separators, so a value already shown as "1,234"
        ' parses again. Text that is not numeric throws FormatException, which is not caught here.
        If Not String.IsNullOrWhiteSpace(txtTeigaku.Text) Then
            Dim teigaku As Decimal
            teigaku = Decimal.Parse(txtTeigaku.Text)
            ' The "#,0" format drops decimals by rounding: 1234567.8 becomes "1,234,568".
            txtTeigaku.Text = teigaku.ToString("#,0")
        End If

    End Sub

#End Region

#Region "イベント"

    ''' <summary>
    ''' 業務開始日ボタンクリックの処理
    ''' </summary>
    ''' <param name="sender">イベント発生オブジェクト</param>
    ''' <param name="e">イベントデータ</param>
    ''' <remarks></remarks>
    Private Sub btnGyomu_Click(sender As Object, e As EventArgs) Handles btnGyomu.Click

        Dim strSQL As New StringBuilder
        Dim prmComDt As DataTable
        Dim getDt As DataTable
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        CommonMdl.CreateCustomLog(_log4netLogName)

        Try
            ' Fetches every GYOMU_KIKAN_FROM for this contract ID and sequence with DFG 0, newest
            ' first.
            strSQL.Append("SELECT GYOMU_KIKAN_FROM ")
            strSQL.Append(" FROM T_SOKIN_RULE")
            strSQL.Append(" WHERE KEIYAKU_ID = @KEIYAKU_ID ")
            strSQL.Append(" AND KY_SEQ = @KY_SEQ")
            strSQL.Append(" AND DFG = " & 0)
            strSQL.Append(" ORDER BY GYOMU_KIKAN_FROM DESC ")
            'パラメータの設定
            prmComDt = CommonMdl.CreateParamDataTable()
            ' The raw text of the contract ID and sequence boxes is passed as the value for the
            ' Int and SmallInt parameters.
            CommonMdl.AddParamDataTable(prmComDt, "@KEIYAKU_ID", SqlDbType.Int, Me.txtKeiyaku_id.Text)
            CommonMdl.AddParamDataTable(prmComDt, "@KY_SEQ", SqlDbType.SmallInt, Me.txtKySeq.Text)

            getDt = CommonMdl.GetDataTable(strSQL.ToString(), prmComDt)

            ' Logs the command text together with its parameters, read from CommonMdl after the
            ' query.
            log.Info(CommonMdl.mdlCommandTextWithParameters)

            If getDt.Rows.Count > 0 Then
                ' The list height grows with the row count: 3 rows give (3 + 2) * 17 = 85 pixels.
                ' With zero rows the list is left as it was.
                Me.lstGyomu.Height = (getDt.Rows.Count + 2) * 17
                Me.lstGyomu.Visible = True

                Me.lstGyomu.DataSource = getDt
                ' The start date serves as both the displayed text and the value of each list
                ' item.
                Me.lstGyomu.DisplayMember = "GYOMU_KIKAN_FROM"
                Me.lstGyomu.ValueMember = "GYOMU_KIKAN_FROM"
                Me.lstGyomu.Focus()
            End If

        Catch ex As Exception
            ' Any failure in building or running the query shows E0028 with the action name and
            ' logs the stack trace.
            comMsg.DispMsg("E0028", _strDefaultFormText, "業務開始日の取得")
            log.Error(ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    '''家主表示ボタンクリック時の処理
    ''' </summary>
    ''' <param name="sender">イベント発生オブジェクト</param>
    ''' <param name="e">イベントデータ</param>
    ''' <remarks></remarks>
    Private Sub btnYanushi_Click(sender As Object, e As EventArgs) Handles btnYanushi.Click

        ' Opens the owner search the same way as the contractor search: it is shown without
        ' blocking and this form is disabled.
        Dim frm As New frmYanushiList(Me, 0, 1, -1, False)               '家主検索画面起動
        frm.Owner = Me
        frm.Show()
        Me.Enabled = False

    End Sub

    ''' <summary>
    '''表示ボタンクリック時の処理_家主
    ''' </summary>
    ''' <param name="sYanushiMst">家主マスタ</param>
    ''' <remarks></remarks>
    Public Sub txtSokin_Edit(sYanushiMst As Object)

        ' OWNERID is read through late binding on the Object argument, so a record without that
        ' member fails at run time.
        Me.txtSokinsaki.Text = sYanushiMst.OWNERID
        Me.cmbSokinsaki_kouza_seq.Enabled = True        '送金先口座選択を表示
        Me.chkShitei_koza_sokin_kbn.Enabled = True      '指定口座送金区分を表示

        ' _beforeSokinsaki keeps the last owner ID whose accounts were loaded. Only a different ID
        ' reloads the account list through getSokinsakikouza and clears the seven account fields;
        ' choosing the same owner again keeps the current account entries.
        If _beforeSokinsaki <> Me.txtSokinsaki.Text Then
            getSokinsakikouza() '家主口座情報
            ' Updated after the reload, so the next call with the same ID skips it.
            _beforeSokinsaki = Me.txtSokinsaki.Text

            Me.lblKoza.Text = ""
            Me.lblKoteiKoza.Text = ""
            Me.txtSokin.Text = ""
            Me.txtSokin1.Text = ""
            Me.lblKoza1.Text = ""
            Me.txtSokin2.Text = ""
            Me.lblKoza2.Text = ""

        End If

        ' chgEnable runs on every call, whether or not the owner changed, and follows the
        ' designated-account checkbox.
        If Me.chkShitei_koza_sokin_kbn.Checked Then
            chgEnable(True)
        Else
            chgEnable(False)
        End If

    End Sub

    ''' <summary>
    ''' 送金先_Validating
    ''' </summary>
    ''' <param name="sender">イベント発生オブジェクト</param>
    ''' <param name="e">イベントデータ</param>
    ''' <remarks></remarks>
    Private Sub txtSokin_Validating(sender As Object, e As CancelEventArgs) Handles txtSokinsaki.Validating

        '共通関数コール
        Dim commonControl As New CommonControl
        Dim ownerMei As String

        ' A blank owner counts as valid. Otherwise CInt converts the text, so text that is not
        ' numeric throws InvalidCastException, which is not caught here. GetOwnerMei then returns
        ' a blank name when there is no match.
        If Not String.IsNullOrWhiteSpace(Me.txtSokinsaki.Text) Then

            '共通関数コール
            ownerMei = commonControl.GetOwnerMei(CInt(Me.txtSokinsaki.Text), 0)

            '検索結果0件の場合
            If String.IsNullOrWhiteSpace(ownerMei) Then
                ' Message E0100 names the entered value and the owner master; a match sets only
                ' the flag and no label.
                comMsg.DispMsg("E0100", _strDefaultFormText, Me.txtSokinsaki.Text, "家主マスタ")      '該当データなし

                ' エラー発生時のフォーカス設定
                Me.txtSokinsaki.Focus()
                Me.txtSokinsaki.SelectAll()
                ' 検証失敗を表す
                _isValidationFailed = True
                Exit Sub
            Else
                ' 検証成功
                _isValidationFailed = False
            End If
        Else
            ' 検証成功
            _isValidationFailed = False
        End If

    End Sub

#End Region

End Class
