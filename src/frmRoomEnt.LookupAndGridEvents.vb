' Resolves typed IDs to names and enforces input rules on the room entry form. Search buttons open
' modeless child forms owned by this form and disable it while they are open. The ID text boxes
' look up a name on Validating, and each result goes into a shared set of failed boxes; while that
' set is non-empty, both tab controls refuse to change page. The three fee grids share colNo and
' rowNo, which CellEnter and CellEndEdit set and the KeyPress dispatchers read to choose the key
' filter for the cell being edited. CellEndEdit then reformats amounts, resets the tax-rate cell,
' caps the rate column, and row removal marks the data dirty.
Imports System.Collections.Generic
Imports System.ComponentModel

''' <summary>
''' 部屋新規・更新クラス
''' </summary>
''' <remarks></remarks>
Partial Public Class frmRoomEnt
    Inherits System.Windows.Forms.Form

#Disable Warning IDE1006 ' 命名スタイル
    ''' <summary>
    ''' Opens the owner search as a modeless child unless ShowOwnerKensaku is True. Setting Owner
    ''' keeps the child above this form and minimizes it with this form.
    ''' </summary>
    Private Sub BtnOwnerSearch_Click(sender As Object, e As EventArgs) Handles btnOwnerSearch.Click
#Enable Warning IDE1006 ' 命名スタイル
        If Not ShowOwnerKensaku Then
            Dim frmChild As New REMS.frmYanushiList(Me, 0, 1, -1, False) With {
                .Owner = Me
            }
            ' Show returns at once, so the Enabled = False below runs while the child is still
            ' open and makes the child behave like a modal dialog.
            frmChild.Show()
            frmChild.Activate()
        End If
        ' Runs whether or not a child was opened above, so the form stays disabled until other
        ' code sets Enabled back to True.
        Me.Enabled = False
    End Sub

#Disable Warning IDE1006 ' 命名スタイル
    ''' <summary>
    ''' Same pattern as the owner search, gated by ShowUserKensaku and opening frmUser.
    ''' </summary>
    Private Sub BtnUserSearch_Click(sender As Object, e As EventArgs) Handles btnUserSearch.Click
#Enable Warning IDE1006 ' 命名スタイル
        If Not ShowUserKensaku Then
            Dim frmChild As New frmUser(Me, 0, -1, -1) With {
                .Owner = Me
            }
            frmChild.Show()
            frmChild.Activate()
        End If
        Me.Enabled = False
    End Sub

#Disable Warning IDE1006 ' 命名スタイル
    ''' <summary>
    ''' Has no gating flag, so each click opens a new guarantor-company search form and disables
    ''' this form.
    ''' </summary>
    Private Sub BtnHosho_Click(sender As Object, e As EventArgs) Handles btnHosho.Click
        Dim frmChild As New frmHoshokaish_kensaku(Me, -1) With {
            .Owner = Me
        }
        frmChild.Show()
        Me.Enabled = False
    End Sub
#Enable Warning IDE1006 ' 命名スタイル

#Disable Warning IDE1006 ' 命名スタイル
    ''' <summary>
    ''' Maps the staff ID to a name in lblTANTO_MEI. A blank box counts as valid and clears the
    ''' label. An ID with no name counts as a failure. Neither path sets e.Cancel, so focus can
    ''' still leave the box; only the tab lock below acts on the result.
    ''' </summary>
    Private Sub TxtTANTO_ID_Validating(sender As Object, e As CancelEventArgs) Handles txtTANTO_ID.Validating
#Enable Warning IDE1006 ' 命名スタイル
        Dim strTMei As String

        'nullでない場合
        If Not String.IsNullOrWhiteSpace(txtTANTO_ID.Text) Then
            Dim clsCmnCtl As New CommonControl
            Dim msg As New CommonMsg

            '担当者より担当者名を取得
            strTMei = clsCmnCtl.GetTantoMei(txtTANTO_ID.Text, 0)

            'nullと同形
            If String.IsNullOrWhiteSpace(strTMei) Then

                lblTANTO_MEI.Text = String.Empty
                ' Shows message E0100 with the entered ID and the master that was searched. The
                ' text is then selected and refocused so the user can retype it at once.
                msg.DispMsg("E0100", Me._strDefaultFormText, txtTANTO_ID.Text, "ユーザマスタ", "", "", "")
                txtTANTO_ID.SelectAll()
                txtTANTO_ID.Focus()
                '検証失敗
                _isValidationFailed = True
            Else
                '担当者取得成功
                lblTANTO_MEI.Text = strTMei
                '検証成功
                _isValidationFailed = False
            End If
        Else
            '空白にする
            lblTANTO_MEI.Text = String.Empty
            '検証成功
            _isValidationFailed = False
        End If
        ' Combines this box's result with the other ID boxes. Writing the local result straight to
        ' _isValidationFailed would let one passing box clear another box's failure.
        _isValidationFailed = TrackIdValidation(txtTANTO_ID, _isValidationFailed)
    End Sub

#Disable Warning IDE1006 ' 命名スタイル
    ''' <summary>
    ''' Same flow as the staff ID, but the name comes from the guarantor-company table through
    ''' GetTableData.
    ''' </summary>
    Private Sub TxtHosho_gys_id_Validating(sender As Object, e As CancelEventArgs) Handles txtHOSHO_GYS_ID.Validating
#Enable Warning IDE1006 ' 命名スタイル
        Dim sHoshoMei As String

        'null でない場合
        If Not String.IsNullOrWhiteSpace(txtHOSHO_GYS_ID.Text) Then
            Dim msg As New CommonMsg
            ' Two-element array holding the key column name at index 0 and the typed text at index
            ' 1, passed as the lookup condition.
            Dim userData(1) As String

            '保証会社名表示
            userData(0) = "HOSHO_GYS_ID"
            userData(1) = txtHOSHO_GYS_ID.Text
            '共通関数で該当データ取得(テーブル名、カラム名)
            sHoshoMei = GetTableData("M_HOSHO_GYS", "HOSHO_GYS_MEI", 1, userData)

            ' A blank or whitespace-only name is treated as "not found", the same as a missing
            ' row.
            If String.IsNullOrWhiteSpace(sHoshoMei) Then
                lblHOSHO_GYS_MEI.Text = String.Empty
                msg.DispMsg("E0100", _strDefaultFormText, txtHOSHO_GYS_ID.Text, "保証会社マスタ", "", "", "")
                txtHOSHO_GYS_ID.SelectAll()
                txtHOSHO_GYS_ID.Focus()
                _isValidationFailed = True
            Else
                lblHOSHO_GYS_MEI.Text = sHoshoMei
                _isValidationFailed = False
            End If
        Else
            'null と同値の場合空にする
            lblHOSHO_GYS_MEI.Text = String.Empty
            _isValidationFailed = False
        End If
        ' Records this box's result in the shared failed-box set, in the same way as the other ID
        ' boxes.
        _isValidationFailed = TrackIdValidation(txtHOSHO_GYS_ID, _isValidationFailed)
    End Sub

#Disable Warning IDE1006 ' 命名スタイル
    ''' <summary>
    ''' Unlike the staff and guarantor boxes, the landlord and owner boxes also set _flgDirty. They
    ''' do this on a successful lookup and on a cleared box, but not on a failure. The new value is
    ''' not compared with the earlier one, so leaving the box without changing it still marks the
    ''' form dirty.
    ''' </summary>
    Private Sub TxtKASHINUSHI_ID_Validating(sender As Object, e As CancelEventArgs) Handles txtKASHINUSHI_ID.Validating
#Enable Warning IDE1006 ' 命名スタイル
        Dim strOMei As String

        'nullでない場合
        If Not String.IsNullOrWhiteSpace(txtKASHINUSHI_ID.Text) Then
            Dim clsCmnCtl As New CommonControl
            Dim msg As New CommonMsg

            ' Text that is not a whole number within Integer range is handled as an ID that is not
            ' found.
            strOMei = clsCmnCtl.GetOwnerMeiOfText(txtKASHINUSHI_ID.Text, 0)

            'nullと同形
            If String.IsNullOrWhiteSpace(strOMei) Then
                lblKASHINUSHI_MEI.Text = String.Empty
                msg.DispMsg("E0100", Me._strDefaultFormText, txtKASHINUSHI_ID.Text, "家主マスタ", "", "", "")
                txtKASHINUSHI_ID.SelectAll()
                txtKASHINUSHI_ID.Focus()
                '検証失敗
                _isValidationFailed = True
            Else
                '家主取得成功
                lblKASHINUSHI_MEI.Text = strOMei
                _flgDirty = True
                '検証成功
                _isValidationFailed = False
            End If
        Else
            '空白にする
            lblKASHINUSHI_MEI.Text = String.Empty
            _flgDirty = True
            '検証成功
            _isValidationFailed = False
        End If
        _isValidationFailed = TrackIdValidation(txtKASHINUSHI_ID, _isValidationFailed)
    End Sub

#Disable Warning IDE1006 ' 命名スタイル
    ''' <summary>
    ''' Owner ID check, mirroring the landlord box but writing to lblOWNER_MEI.
    ''' </summary>
    Private Sub TxtOWNER_ID_Validating(sender As Object, e As CancelEventArgs) Handles txtOWNER_ID.Validating
#Enable Warning IDE1006 ' 命名スタイル
        Dim strOMei As String

        'nullでない場合
        If Not String.IsNullOrWhiteSpace(txtOWNER_ID.Text) Then
            Dim clsCmnCtl As New CommonControl
            Dim msg As New CommonMsg

            ' Same lookup and dirty rule as the landlord field.
            strOMei = clsCmnCtl.GetOwnerMeiOfText(txtOWNER_ID.Text, 0)

            'nullと同形
            If String.IsNullOrWhiteSpace(strOMei) Then
                lblOWNER_MEI.Text = String.Empty
                msg.DispMsg("E0100", Me._strDefaultFormText, txtOWNER_ID.Text, "家主マスタ", "", "", "")
                txtOWNER_ID.SelectAll()
                txtOWNER_ID.Focus()
                '検証失敗
                _isValidationFailed = True
            Else
                '家主取得成功
                lblOWNER_MEI.Text = strOMei
                _flgDirty = True
                '検証成功
                _isValidationFailed = False
            End If
        Else
            '空白にする
            lblOWNER_MEI.Text = String.Empty
            _flgDirty = True
            '検証成功
            _isValidationFailed = False
        End If
        _isValidationFailed = TrackIdValidation(txtOWNER_ID, _isValidationFailed)
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only for events it is attached to with AddHandler.
    ''' </summary>
    Public Sub ExcShokinRole_Validated(sender As Object, e As EventArgs)
        '送金権限取得
        GetSokinRole()
    End Sub

#Region "毎月 DatagridView設定"

    ''' <summary>
    ''' 毎月 EditingControlShowing
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
#Disable Warning IDE1006 ' 命名スタイル
    ''' <summary>
    ''' DataGridView reuses its text editing control between edits, so the control is stored in
    ''' TextEditCtrl_dgvMaitsuki. CellEndEdit can then detach the KeyPress handler added here.
    ''' </summary>
    Private Sub DgvMaitsuki_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles dgvMaitsuki.EditingControlShowing
#Enable Warning IDE1006 ' 命名スタイル
        'e.Controlをテキストボックス編集コントロールにキャスト
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            ' Only text-box cells get a key filter; combo-box editing controls fail the TypeOf
            ' test and are left alone.
            TextEditCtrl_dgvMaitsuki = CType(e.Control, DataGridViewTextBoxEditingControl)
            'キー入力イベントを追加
            AddHandler TextEditCtrl_dgvMaitsuki.KeyPress, AddressOf TextEditCtrl_dgvMaitsuki_KeyPress
        End If
    End Sub

    ''' <summary>
    ''' 毎月 KeyPress
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
#Disable Warning IDE1006 ' 命名スタイル
    ''' <summary>
    ''' Uses colNo, last set by CellEnter, to pick the filter. Only column 1 (the amount) is
    ''' restricted; other columns accept any key.
    ''' </summary>
    Private Sub TextEditCtrl_dgvMaitsuki_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
#Enable Warning IDE1006 ' 命名スタイル
        Select Case colNo
            Case 1
                NumericText_KeyPress(sender, e)
        End Select
    End Sub

#End Region

#Region "契約 DatagridView設定"

    ''' <summary>
    ''' 契約 EditingControlShowing
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
#Disable Warning IDE1006 ' 命名スタイル
    Private Sub DgvKeiyaku_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles dgvKeiyaku.EditingControlShowing
#Enable Warning IDE1006 ' 命名スタイル
        'e.Controlをテキストボックス編集コントロールにキャスト
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            ' The handler is removed before it is added. Because the editing control is reused,
            ' this keeps exactly one subscription even if CellEndEdit did not detach it, so each
            ' key is filtered once.
            TextEditCtrl_dgvKeiyaku = CType(e.Control, DataGridViewTextBoxEditingControl)
            'キー入力イベントを追加
            RemoveHandler TextEditCtrl_dgvKeiyaku.KeyPress, AddressOf TextEditCtrl_dgvKeiyaku_KeyPress
            AddHandler TextEditCtrl_dgvKeiyaku.KeyPress, AddressOf TextEditCtrl_dgvKeiyaku_KeyPress
        End If
    End Sub

    ''' <summary>
    ''' 契約 KeyPress
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
#Disable Warning IDE1006 ' 命名スタイル
    ''' <summary>
    ''' Column 1 gets the integer filter and column 5 the decimal filter, while column 8 goes
    ''' through TextBox_KeyPress. colNo is shared by all three grids, so it must have been set by
    ''' this grid's CellEnter before editing starts.
    ''' </summary>
    Private Sub TextEditCtrl_dgvKeiyaku_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
#Enable Warning IDE1006 ' 命名スタイル
        Select Case colNo
            Case 1
                NumericText_KeyPress(sender, e)
            Case 5
                NumericDotText_KeyPress(sender, e)
            Case 8
                TextBox_KeyPress(sender, e)
        End Select
    End Sub

#End Region

#Region "更新料 DatagridView設定"

    ''' <summary>
    ''' 更新料 EditingControlShowing
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
#Disable Warning IDE1006 ' 命名スタイル
    Private Sub DgvKoshin_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles dgvKoshin.EditingControlShowing
#Enable Warning IDE1006 ' 命名スタイル
        'e.Controlをテキストボックス編集コントロールにキャスト
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            ' Same single-subscription pattern as the contract grid.
            TextEditCtrl_dgvKoshin = CType(e.Control, DataGridViewTextBoxEditingControl)
            'キー入力イベントを追加
            RemoveHandler TextEditCtrl_dgvKoshin.KeyPress, AddressOf TextEditCtrl_dgvKoshin_KeyPress
            AddHandler TextEditCtrl_dgvKoshin.KeyPress, AddressOf TextEditCtrl_dgvKoshin_KeyPress
        End If
    End Sub

    ''' <summary>
    ''' 更新料 KeyPress
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
#Disable Warning IDE1006 ' 命名スタイル
    ''' <summary>
    ''' Same dispatch as the contract grid, except that the free-text column is 6 instead of 8.
    ''' </summary>
    Private Sub TextEditCtrl_dgvKoshin_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
#Enable Warning IDE1006 ' 命名スタイル
        Select Case colNo
            Case 1
                NumericText_KeyPress(sender, e)
            Case 5
                NumericDotText_KeyPress(sender, e)
            Case 6
                TextBox_KeyPress(sender, e)
        End Select
    End Sub

#End Region

#Region "毎月 CellEndEdit"
#Disable Warning IDE1006 ' 命名スタイル
    ''' <summary>
    ''' Runs after a cell leaves edit mode. It updates the shared colNo and rowNo and post-processes
    ''' the edited value.
    ''' </summary>
    Private Sub DgvMaitsuki_CellEndEdit(sender As System.Object, e As DataGridViewCellEventArgs) Handles dgvMaitsuki.CellEndEdit
#Enable Warning IDE1006 ' 命名スタイル
        Dim values As Decimal
        Dim cmm As New Common
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        Select Case colNo
            ' The KeyPress handler is detached only when column 1 finishes editing. Edits to other
            ' columns leave it attached on the reused editing control.
            Case 1
                '毎月料の時
                RemoveHandler TextEditCtrl_dgvMaitsuki.KeyPress, AddressOf TextEditCtrl_dgvMaitsuki_KeyPress
                '数値以外入力値として認めない
                If Not (String.IsNullOrWhiteSpace(Convert.ToString(dgvMaitsuki.Rows(rowNo).Cells(colNo).Value))) Then
                    ' A blank cell is left unchanged. Non-numeric text is cleared. A number is
                    ' parsed and shown with group separators and no fraction, so 1234567 becomes
                    ' "1,234,567".
                    If IsNumeric(dgvMaitsuki.Rows(rowNo).Cells(colNo).Value) Then
                        ' Decimal.TryParse accepts group separators by default, so an already
                        ' formatted "1,234" re-edited without change parses back to 1234 and keeps
                        ' its display.
                        Decimal.TryParse(dgvMaitsuki.Rows(rowNo).Cells(colNo).Value, values)

                        '3桁カンマ
                        Dim amount As String = values.ToString("#,0")
                        dgvMaitsuki.Rows(rowNo).Cells(colNo).Value = amount
                    Else
                        '数字以外は入力されないようにする
                        dgvMaitsuki.Rows(rowNo).Cells(colNo).Value = ""
                    End If
                End If
            ' Any edit to the tax-class cell clears the tax-rate cell on that row. The rate
            ' becomes editable only when FncConvZeno gives 2 for the class; otherwise the rate
            ' stays blank and read-only.
            Case 2

                If cmm.FncConvZeno(dgvMaitsuki.Rows(rowNo).Cells("cmbMaitsuki_Zeikubun").Value) = 2 Then
                    '常の税区分の内容をクリアしてReadOnlyの設定をFalseに
                    dgvMaitsuki.Rows(rowNo).Cells("cmbMaitsuki_Zeiritsu").Value = ""
                    dgvMaitsuki.Rows(rowNo).Cells("cmbMaitsuki_Zeiritsu").ReadOnly = (False)
                Else
                    '常の税区分の内容をクリアしてReadOnlyの設定をTRUEに
                    dgvMaitsuki.Rows(rowNo).Cells("cmbMaitsuki_Zeiritsu").Value = ""
                    dgvMaitsuki.Rows(rowNo).Cells("cmbMaitsuki_Zeiritsu").ReadOnly = (True)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' 契約 CellEndEdit
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
#Disable Warning IDE1006 ' 命名スタイル
    ''' <summary>
    ''' Same column 1 and column 2 handling as the monthly grid, plus a rate cap on column 5.
    ''' </summary>
    Private Sub DgvKeiyaku_CellEndEdit(sender As System.Object, e As DataGridViewCellEventArgs) Handles dgvKeiyaku.CellEndEdit
#Enable Warning IDE1006 ' 命名スタイル
        Dim values As Decimal
        Dim pars As Decimal
        Dim cmm As New Common
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        Select Case colNo
            Case 1
                '契約料の時
                RemoveHandler TextEditCtrl_dgvKeiyaku.KeyPress, AddressOf TextEditCtrl_dgvKeiyaku_KeyPress
                '数値以外入力値として認めない
                If Not (String.IsNullOrWhiteSpace(Convert.ToString(dgvKeiyaku.Rows(rowNo).Cells(colNo).Value))) Then
                    If IsNumeric(dgvKeiyaku.Rows(rowNo).Cells(colNo).Value) Then
                        Decimal.TryParse(dgvKeiyaku.Rows(rowNo).Cells(colNo).Value, values)

                        '3桁カンマ
                        Dim amount As String = values.ToString("#,0")
                        dgvKeiyaku.Rows(rowNo).Cells(colNo).Value = amount
                    Else
                        '数字以外は入力されないようにする
                        dgvKeiyaku.Rows(rowNo).Cells(colNo).Value = ""
                    End If
                End If
            Case 2
                If cmm.FncConvZeno(dgvKeiyaku.Rows(rowNo).Cells("cmbKeiyaku_Zeikubun").Value) = 2 Then
                    '常の税区分の内容をクリアしてReadOnlyの設定をFalseに
                    dgvKeiyaku.Rows(rowNo).Cells("cmbKeiyaku_Zeiritsu").Value = ""
                    dgvKeiyaku.Rows(rowNo).Cells("cmbKeiyaku_Zeiritsu").ReadOnly = (False)
                Else
                    '常の税区分の内容をクリアしてReadOnlyの設定をTRUEに
                    dgvKeiyaku.Rows(rowNo).Cells("cmbKeiyaku_Zeiritsu").Value = ""
                    dgvKeiyaku.Rows(rowNo).Cells("cmbKeiyaku_Zeiritsu").ReadOnly = (True)
                End If
            ' A blank column 5 is left unchanged. Otherwise the value is capped and then
            ' normalised through fncFormatDecPoint with argument 1.
            Case 5
                If Not String.IsNullOrWhiteSpace(cmm.FncConvEmpty(dgvKeiyaku.Rows(rowNo).Cells(colNo).Value)) Then
                    ' If parsing fails, pars stays 0, so the cap is skipped and the raw text goes
                    ' straight to fncFormatDecPoint.
                    Decimal.TryParse(dgvKeiyaku.Rows(rowNo).Cells(colNo).Value, pars)
                    ' Values of 100 or more become 99, so "150" becomes 99 before formatting.
                    ' Values below 100, such as 99.9, are not changed here.
                    If pars >= 100 Then
                        dgvKeiyaku.Rows(rowNo).Cells(colNo).Value = 99
                    End If
                    '入力値を戻す
                    dgvKeiyaku.Rows(rowNo).Cells(colNo).Value = cmm.fncFormatDecPoint(CStr(dgvKeiyaku.Rows(rowNo).Cells(colNo).Value), 1)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' 更新料 CellEndEdit
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
#Disable Warning IDE1006 ' 命名スタイル
    ''' <summary>
    ''' Identical rules to the contract grid for columns 1, 2 and 5, applied to dgvKoshin and its
    ''' tax cells.
    ''' </summary>
    Private Sub DgvKoshin_CellEndEdit(sender As System.Object, e As DataGridViewCellEventArgs) Handles dgvKoshin.CellEndEdit
#Enable Warning IDE1006 ' 命名スタイル
        Dim values As Decimal
        Dim pars As Decimal
        Dim cmm As New Common
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        Select Case colNo
            Case 1
                '更新料の時
                RemoveHandler TextEditCtrl_dgvKoshin.KeyPress, AddressOf TextEditCtrl_dgvKoshin_KeyPress
                '数値以外入力値として認めない
                If Not (String.IsNullOrWhiteSpace(Convert.ToString(dgvKoshin.Rows(rowNo).Cells(colNo).Value))) Then
                    If IsNumeric(dgvKoshin.Rows(rowNo).Cells(colNo).Value) Then
                        Decimal.TryParse(dgvKoshin.Rows(rowNo).Cells(colNo).Value, values)

                        '3桁カンマ
                        Dim amount As String = values.ToString("#,0")
                        dgvKoshin.Rows(rowNo).Cells(colNo).Value = amount
                    Else
                        '数字以外は入力されないようにする
                        dgvKoshin.Rows(rowNo).Cells(colNo).Value = ""
                    End If
                End If
            Case 2
                If cmm.FncConvZeno(dgvKoshin.Rows(rowNo).Cells("cmbKoshin_Zeikubun").Value) = 2 Then
                    '常の税区分の内容をクリアしてReadOnlyの設定をFalseに
                    dgvKoshin.Rows(rowNo).Cells("cmbKoshin_Zeiritsu").Value = ""
                    dgvKoshin.Rows(rowNo).Cells("cmbKoshin_Zeiritsu").ReadOnly = (False)
                Else
                    '常の税区分の内容をクリアしてReadOnlyの設定をTRUEに
                    dgvKoshin.Rows(rowNo).Cells("cmbKoshin_Zeiritsu").Value = ""
                    dgvKoshin.Rows(rowNo).Cells("cmbKoshin_Zeiritsu").ReadOnly = (True)
                End If

            Case 5
                If Not String.IsNullOrWhiteSpace(cmm.FncConvEmpty(dgvKoshin.Rows(rowNo).Cells(colNo).Value)) Then
                    Decimal.TryParse(dgvKoshin.Rows(rowNo).Cells(colNo).Value, pars)
                    If pars >= 100 Then
                        dgvKoshin.Rows(rowNo).Cells(colNo).Value = 99
                    End If
                    '入力値を戻す
                    dgvKoshin.Rows(rowNo).Cells(colNo).Value = cmm.fncFormatDecPoint(CStr(dgvKoshin.Rows(rowNo).Cells(colNo).Value), 1)
                End If
        End Select
    End Sub
#End Region

#Region "毎月 RowsRemoved"
    ''' <summary>
    ''' 毎月 RowsRemoved
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
#Disable Warning IDE1006 ' 命名スタイル
    ''' <summary>
    ''' Any row removal, including one from code, marks the form dirty and sets this grid's own
    ''' update flag.
    ''' </summary>
    Private Sub DgvMaitsuki_RowsRemoved(sender As System.Object, e As DataGridViewRowsRemovedEventArgs) Handles dgvMaitsuki.RowsRemoved
#Enable Warning IDE1006 ' 命名スタイル
        _flgDirty = True
        '行を削除した場合処理開始
        _blnUpdgvMaitsuki = True
    End Sub

    ''' <summary>
    ''' 契約 RowsRemoved
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
#Disable Warning IDE1006 ' 命名スタイル
    Private Sub DgvKeiyaku_RowsRemoved(sender As System.Object, e As DataGridViewRowsRemovedEventArgs) Handles dgvKeiyaku.RowsRemoved
#Enable Warning IDE1006 ' 命名スタイル
        _flgDirty = True
        '行を削除した場合処理開始
        _blnUpdgvKeiyaku = True
    End Sub

    ''' <summary>
    '''  更新料 RowsRemoved
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
#Disable Warning IDE1006 ' 命名スタイル
    Private Sub DgvKoshin_RowsRemoved(sender As System.Object, e As DataGridViewRowsRemovedEventArgs) Handles dgvKoshin.RowsRemoved
#Enable Warning IDE1006 ' 命名スタイル
        _flgDirty = True
        '行を削除した場合処理開始
        _blnUpdgvKoshin = True
    End Sub
#End Region

#Region "DatagridView ImeMode設定"
    ''' <summary>
    ''' DatagridView CellEnter
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
#Disable Warning IDE1006 ' 命名スタイル
    ''' <summary>
    ''' Records the cell position so that the KeyPress dispatcher filters by the column now being
    ''' edited.
    ''' </summary>
    Private Sub DgvMaitsuki_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMaitsuki.CellEnter
#Enable Warning IDE1006 ' 命名スタイル
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        ' ImeMode is set on the whole grid. Entering a column with no Case leaves the grid in the
        ' mode from the last column that had one.
        Select Case e.ColumnIndex
            Case 1
                dgvMaitsuki.ImeMode = ImeMode.Disable
        End Select
    End Sub

#Disable Warning IDE1006 ' 命名スタイル
    ''' <summary>
    ''' Turns the IME off for the amount and rate columns (1 and 5) and on for the free-text column
    ''' 8.
    ''' </summary>
    Private Sub DgvKeiyaku_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKeiyaku.CellEnter
#Enable Warning IDE1006 ' 命名スタイル
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        Select Case e.ColumnIndex
            Case 1, 5
                dgvKeiyaku.ImeMode = ImeMode.Disable
            ' Column 8 is the same column whose keys go through TextBox_KeyPress.
            Case 8
                dgvKeiyaku.ImeMode = ImeMode.On
        End Select
    End Sub

#Disable Warning IDE1006 ' 命名スタイル
    ''' <summary>
    ''' Same IME rule as the contract grid, with column 6 as the free-text column.
    ''' </summary>
    Private Sub DgvKoshin_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKoshin.CellEnter
#Enable Warning IDE1006 ' 命名スタイル
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        Select Case e.ColumnIndex
            Case 1, 5
                dgvKoshin.ImeMode = ImeMode.Disable
            Case 6
                dgvKoshin.ImeMode = ImeMode.On
        End Select
    End Sub


    ''' <summary>
    ''' DatagridView ROW追加
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
#Disable Warning IDE1006 ' 命名スタイル
    Private Sub dgvMaitsuki_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles dgvMaitsuki.RowsAdded
#Enable Warning IDE1006 ' 命名スタイル
        ' Always acts on the grid's last row, not on the e.RowIndex range, and makes its column 3
        ' read-only. This applies to every row added by the user or by code.
        dgvMaitsuki.Rows(dgvMaitsuki.Rows.Count - 1).Cells(3).ReadOnly = True
    End Sub

#Disable Warning IDE1006 ' 命名スタイル
    Private Sub DgvKeiyaku_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles dgvKeiyaku.RowsAdded
#Enable Warning IDE1006 ' 命名スタイル
        dgvKeiyaku.Rows(dgvKeiyaku.Rows.Count - 1).Cells(3).ReadOnly = True
    End Sub

#Disable Warning IDE1006 ' 命名スタイル
    Private Sub DgvKoshinu_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles dgvKoshin.RowsAdded
#Enable Warning IDE1006 ' 命名スタイル
        dgvKoshin.Rows(dgvKoshin.Rows.Count - 1).Cells(3).ReadOnly = True
    End Sub


#Disable Warning IDE1006 ' 命名スタイル
    ''' <summary>
    ''' A single flag is shared by all four ID validators, and it stays True while any of them
    ''' last failed. While it is True, neither tab control lets the user leave the current page. The
    ''' Validating handlers never set e.Cancel, so this is where a failed lookup blocks navigation.
    ''' </summary>
    Private Sub tabMain_Deselecting(sender As Object, e As CancelEventArgs) Handles tabMain.Deselecting
#Enable Warning IDE1006 ' 命名スタイル
        '検証失敗の場合はタブ移動中止
        If _isValidationFailed Then e.Cancel = True
    End Sub

#Disable Warning IDE1006 ' 命名スタイル
    ''' <summary>
    ''' Applies the same validation lock as tabMain to the detail tabs.
    ''' </summary>
    Private Sub tabDetail_Deselecting(sender As Object, e As CancelEventArgs) Handles tabDetail.Deselecting
#Enable Warning IDE1006 ' 命名スタイル
        '検証失敗の場合はタブ移動中止
        If _isValidationFailed Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Each ID box that failed its latest lookup. Because this is a set, a box that fails twice is
    ''' stored once, and removing a box that is not in the set does nothing.
    ''' </summary>
    Private ReadOnly _failedIdBoxes As New HashSet(Of Control)

    ''' <summary>
    ''' Records whether the given ID box failed its last check and returns True while any box has.
    ''' </summary>
    Private Function TrackIdValidation(box As Control, failed As Boolean) As Boolean
        ' Example: the owner box fails and the set becomes {owner}. Then the staff box passes, so
        ' the staff box is removed, but the set is still {owner}.
        If failed Then
            _failedIdBoxes.Add(box)
        Else
            _failedIdBoxes.Remove(box)
        End If
        ' In that example the result is still True, so the tabs stay locked until the owner box
        ' itself passes or is cleared.
        Return _failedIdBoxes.Count > 0
    End Function

#End Region

End Class
