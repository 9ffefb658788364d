' Backs the form's field-level behaviour and the soft delete of two related master tables.
' DelKYSKouza and DelKYSShougou flag rows as deleted for the ID typed in txtKYS_ID, running on a
' command the caller supplies. The Validating handlers check phone, mobile, mail, ID and postal
' fields, show a message and record the outcome in the shared _isValidationFailed flag instead of
' setting e.Cancel. Lookup buttons open child forms and disable this form. The grid handlers use
' colNo to attach and detach a KeyPress filter on the first column's editor.
Imports System.ComponentModel
Imports System.Text

Partial Public Class frmKYSEnt
    Inherits System.Windows.Forms.Form

#Region "契約者口座マスタの削除"
    ''' <summary>
    ''' 契約者口座マスタ削除
    ''' </summary>
    Private Function DelKYSKouza(ByVal command As SqlClient.SqlCommand,
                               ByVal createDate As DateTime,
                               ByVal strTimeout As String) As Boolean
        ' The logger is named after the running method through reflection, so these entries appear
        ' under the method's own name.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        Dim objCom As New CommonMsg

        Try
            ' The flag is written into the SQL text as the literal 1; no row is removed, only its
            ' DFG column changes.
            Const DeleteFlg = 1

            Dim strSql As New StringBuilder()
            strSql.Append("UPDATE M_KYS_KOUZA SET ")
            strSql.Append("DFG = " & DeleteFlg)
            strSql.Append(",UPDATEID = @UPDATEID")
            strSql.Append(",UPDATETIME = @UPDATETIME")
            ' The filter uses KYS_ID alone, so every account row belonging to that ID is flagged
            ' in one statement, and zero matching rows is not treated as an error here.
            strSql.Append(" WHERE KYS_ID = @KYS_ID ")
            ' The parameter rows are collected in a DataTable for ExecSqlCommand. KYS_ID is sent
            ' as Int straight from the text box. UPDATETIME takes the caller's createDate, so
            ' callers that pass one value to both delete methods get matching timestamps.
            Dim dt As DataTable = CreateParamDataTable()
            AddParamDataTable(dt, "@KYS_ID", SqlDbType.Int, txtKYS_ID.Text)
            AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            ' ログ出力
            If Not ExecSqlCommand(command, strSql.ToString, dt, strTimeout) Then
                ' The command text is logged on both the failure and the success path, so a failed
                ' update still leaves the statement in the log.
                log.Info(mdlCommandTextWithParameters)
                Return False
            Else
                log.Info(mdlCommandTextWithParameters)
                Return True
            End If

        Catch ex As Exception
            ' Any exception shows message E0028 with this table's label, logs only the stack trace
            ' and reports False; the caller decides what happens next.
            objCom.DispMsg("E0028", _strDefaultFormText, "契約者口座マスタの削除")
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function
#End Region


#Region "契約者照合マスタの削除"
    ''' <summary>
    ''' 契約者照合マスタ削除
    ''' </summary>
    Private Function DelKYSShougou(ByVal command As SqlClient.SqlCommand,
                               ByVal createDate As DateTime,
                               ByVal strTimeout As String) As Boolean
        ' Same steps as DelKYSKouza but against M_KYS_SHOUGOU. Both methods run on the command
        ' object they are given, so they share whatever connection and transaction the caller has
        ' set on it.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        Dim objCom As New CommonMsg

        Try
            Const DeleteFlg = 1

            Dim strSql As New StringBuilder()
            strSql.Append("UPDATE M_KYS_SHOUGOU SET ")
            strSql.Append("DFG = " & DeleteFlg)
            strSql.Append(",UPDATEID = @UPDATEID")
            strSql.Append(",UPDATETIME = @UPDATETIME")
            ' As with the account table, every row with this KYS_ID is flagged, not a single row.
            strSql.Append(" WHERE KYS_ID = @KYS_ID ")
            Dim dt As DataTable = CreateParamDataTable()
            AddParamDataTable(dt, "@KYS_ID", SqlDbType.Int, txtKYS_ID.Text)
            AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            ' ログ出力
            If Not ExecSqlCommand(command, strSql.ToString, dt, strTimeout) Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            Else
                log.Info(mdlCommandTextWithParameters)
                Return True
            End If

        Catch ex As Exception
            objCom.DispMsg("E0028", _strDefaultFormText, "契約者照合マスタの削除")
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function
#End Region


    ''' <summary>
    ''' Only the newly checked side of the radio pair acts. The event that fires for the button
    ''' being unchecked sees Checked False and does nothing, so gender input is switched off exactly
    ''' when this option becomes selected.
    ''' </summary>
    Private Sub OptHojin_CheckedChanged(sender As Object, e As EventArgs) Handles optHojin.CheckedChanged
        If optHojin.Checked Then
            grpGENDER.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Reverses the rule above: the gender group becomes usable again when this option is selected.
    ''' </summary>
    Private Sub OptKojin_CheckedChanged(sender As Object, e As EventArgs) Handles optKojin.CheckedChanged
        If optKojin.Checked Then
            grpGENDER.Enabled = True
        End If
    End Sub

#Region "契約者タブ"

#Region "Validating 電話番号"
    ''' <summary>
    ''' Each phone, mobile, FAX and mail handler follows one pattern: run the format check, and on
    ''' failure show E0103 with the field's label, select the text and return focus to the box.
    ''' e.Cancel is never set; the result is kept only in _isValidationFailed.
    ''' </summary>
    Private Sub TxtTEL1_Validating(sender As Object, e As CancelEventArgs) Handles txtTEL1.Validating
        Dim objComm As New Common
        Dim objCom As New CommonMsg
        '電話番号チェック
        If objComm.IsValidTelNumber(txtTEL1.Text) = False Then
            objCom.DispMsg("E0103", _strDefaultFormText, "TEL1")
            'エラーの場合は、テキストボックスを選択状態にする
            Me.txtTEL1.SelectAll()
            Me.txtTEL1.Focus()
            ' The flag is shared by all Validating handlers in the form, so it reflects only the
            ' field validated most recently. A later valid field resets it to False.
            _isValidationFailed = True
            Exit Sub
        End If

        ' Reached only when the check passes; success clears any failure left by an earlier field.
        _isValidationFailed = False
    End Sub
#End Region

#Region "Validating TEL2"
    ''' <summary>
    ''' Same landline check as TEL1; only the label passed to the message differs.
    ''' </summary>
    Private Sub TxtTEL2_Validating(sender As Object, e As CancelEventArgs) Handles txtTEL2.Validating
        Dim objComm As New Common
        Dim objCom As New CommonMsg
        '電話番号チェック
        If objComm.IsValidTelNumber(txtTEL2.Text) = False Then
            objCom.DispMsg("E0103", _strDefaultFormText, "TEL2")
            'エラーの場合は、テキストボックスを選択状態にする
            Me.txtTEL2.SelectAll()
            Me.txtTEL2.Focus()
            _isValidationFailed = True
            Exit Sub
        End If

        _isValidationFailed = False
    End Sub
#End Region

#Region "Validating 携帯1"
    ''' <summary>
    ''' Uses the mobile-number rule rather than the landline rule used for TEL and FAX fields.
    ''' </summary>
    Private Sub TxtMOBILE1_Validating(sender As Object, e As CancelEventArgs) Handles txtMOBILE1.Validating
        Dim objComm As New Common
        Dim objCom As New CommonMsg
        '電話番号チェック
        If objComm.IsValidMobileNumber(txtMOBILE1.Text) = False Then
            objCom.DispMsg("E0103", _strDefaultFormText, "携帯1")
            'エラーの場合は、テキストボックスを選択状態にする
            Me.txtMOBILE1.SelectAll()
            Me.txtMOBILE1.Focus()
            _isValidationFailed = True
            Exit Sub
        End If

        _isValidationFailed = False
    End Sub
#End Region


#Region "Validating 携帯2"
    ''' <summary>
    ''' Second mobile field, same mobile rule, labelled separately in the message.
    ''' </summary>
    Private Sub TxtMOBILE2_Validating(sender As Object, e As CancelEventArgs) Handles txtMOBILE2.Validating
        Dim objComm As New Common
        Dim objCom As New CommonMsg
        '電話番号チェック
        If objComm.IsValidMobileNumber(txtMOBILE2.Text) = False Then
            objCom.DispMsg("E0103", _strDefaultFormText, "携帯2")
            'エラーの場合は、テキストボックスを選択状態にする
            Me.txtMOBILE2.SelectAll()
            Me.txtMOBILE2.Focus()
            _isValidationFailed = True
            Exit Sub
        End If

        _isValidationFailed = False
    End Sub
#End Region

#Region "Validating FAX"
    ''' <summary>
    ''' FAX numbers are checked with the landline rule.
    ''' </summary>
    Private Sub TxtFAX_Validating(sender As Object, e As CancelEventArgs) Handles txtFAX.Validating
        Dim objComm As New Common
        Dim objCom As New CommonMsg
        '電話番号チェック
        If objComm.IsValidTelNumber(txtFAX.Text) = False Then
            objCom.DispMsg("E0103", _strDefaultFormText, "FAX")
            'エラーの場合は、テキストボックスを選択状態にする
            Me.txtFAX.SelectAll()
            Me.txtFAX.Focus()
            _isValidationFailed = True
            Exit Sub
        End If

        _isValidationFailed = False
    End Sub
#End Region

#Region "Validating MAIL"
    ''' <summary>
    ''' Mail fields use the address check; the same message code E0103 is reused with a mail label.
    ''' </summary>
    Private Sub TxtMAIL_Validating(sender As Object, e As CancelEventArgs) Handles txtMAIL.Validating
        Dim objComm As New Common
        Dim objCom As New CommonMsg
        'メールアドレスチェック
        If objComm.IsValidMailAddress(txtMAIL.Text) = False Then
            objCom.DispMsg("E0103", _strDefaultFormText, "メール")
            'エラーの場合は、テキストボックスを選択状態にする
            Me.txtMAIL.SelectAll()
            Me.txtMAIL.Focus()
            _isValidationFailed = True
            Exit Sub
        End If

        _isValidationFailed = False
    End Sub
#End Region

#Region "Validating 携帯MAIL"
    ''' <summary>
    ''' The mobile mail box is checked with the same address rule as the main mail field.
    ''' </summary>
    Private Sub TxtMOBILE_MAIL_Validating(sender As Object, e As CancelEventArgs) Handles txtMOBILE_MAIL.Validating
        Dim objComm As New Common
        Dim objCom As New CommonMsg
        'メールアドレスチェック
        If objComm.IsValidMailAddress(txtMOBILE_MAIL.Text) = False Then
            objCom.DispMsg("E0103", _strDefaultFormText, "携帯メール")
            'エラーの場合は、テキストボックスを選択状態にする
            Me.txtMOBILE_MAIL.SelectAll()
            Me.txtMOBILE_MAIL.Focus()
            _isValidationFailed = True
            Exit Sub
        End If

        _isValidationFailed = False
    End Sub
#End Region

#End Region

#Region "勤務先タブ"

#Region "Validating TEL1"
    ''' <summary>
    ''' The workplace tab repeats the landline check, with labels prefixed so the message names the
    ''' tab.
    ''' </summary>
    Private Sub TxtKINMU_TEL1_Validating(sender As Object, e As CancelEventArgs) Handles txtKINMU_TEL1.Validating
        Dim objComm As New Common
        Dim objCom As New CommonMsg
        '電話番号チェック
        If objComm.IsValidTelNumber(txtKINMU_TEL1.Text) = False Then
            objCom.DispMsg("E0103", _strDefaultFormText, "勤務先 TEL1")
            'エラーの場合は、テキストボックスを選択状態にする
            Me.txtKINMU_TEL1.SelectAll()
            Me.txtKINMU_TEL1.Focus()
            _isValidationFailed = True
            Exit Sub
        End If

        _isValidationFailed = False
    End Sub
#End Region


#Region "Validating TEL2"
    ''' <summary>
    ''' Workplace TEL2, landline rule.
    ''' </summary>
    Private Sub TxtKINMU_TEL2_Validating(sender As Object, e As CancelEventArgs) Handles txtKINMU_TEL2.Validating
        Dim objComm As New Common
        Dim objCom As New CommonMsg
        '電話番号チェック
        If objComm.IsValidTelNumber(txtKINMU_TEL2.Text) = False Then
            objCom.DispMsg("E0103", _strDefaultFormText, "勤務先 TEL2")
            'エラーの場合は、テキストボックスを選択状態にする
            Me.txtKINMU_TEL2.SelectAll()
            Me.txtKINMU_TEL2.Focus()
            _isValidationFailed = True
            Exit Sub
        End If

        _isValidationFailed = False
    End Sub
#End Region

#Region "Validating FAX"
    ''' <summary>
    ''' Workplace FAX, landline rule.
    ''' </summary>
    Private Sub TxtKINMU_FAX_Validating(sender As Object, e As CancelEventArgs) Handles txtKINMU_FAX.Validating
        Dim objComm As New Common
        Dim objCom As New CommonMsg
        '電話番号チェック
        If objComm.IsValidTelNumber(txtKINMU_FAX.Text) = False Then
            objCom.DispMsg("E0103", _strDefaultFormText, "勤務先 FAX")
            'エラーの場合は、テキストボックスを選択状態にする
            Me.txtKINMU_FAX.SelectAll()
            Me.txtKINMU_FAX.Focus()
            _isValidationFailed = True
            Exit Sub
        End If

        _isValidationFailed = False
    End Sub
#End Region

#End Region

#Region "連絡先タブ"

#Region "Validating TEL1"
    ''' <summary>
    ''' The contact tab repeats the pattern with its own prefixed labels.
    ''' </summary>
    Private Sub TxtRENRAKU_TEL1_Validating(sender As Object, e As CancelEventArgs) Handles txtRENRAKU_TEL1.Validating
        Dim objComm As New Common
        Dim objCom As New CommonMsg
        '電話番号チェック
        If objComm.IsValidTelNumber(txtRENRAKU_TEL1.Text) = False Then
            objCom.DispMsg("E0103", _strDefaultFormText, "連絡先 TEL1")
            'エラーの場合は、テキストボックスを選択状態にする
            Me.txtRENRAKU_TEL1.SelectAll()
            Me.txtRENRAKU_TEL1.Focus()
            _isValidationFailed = True
            Exit Sub
        End If

        _isValidationFailed = False
    End Sub
#End Region


#Region "Validating TEL2"
    ''' <summary>
    ''' Contact TEL2, landline rule.
    ''' </summary>
    Private Sub TxtRENRAKU_TEL2_Validating(sender As Object, e As CancelEventArgs) Handles txtRENRAKU_TEL2.Validating
        Dim objComm As New Common
        Dim objCom As New CommonMsg
        '電話番号チェック
        If objComm.IsValidTelNumber(txtRENRAKU_TEL2.Text) = False Then
            objCom.DispMsg("E0103", _strDefaultFormText, "連絡先 TEL2")
            'エラーの場合は、テキストボックスを選択状態にする
            Me.txtRENRAKU_TEL2.SelectAll()
            Me.txtRENRAKU_TEL2.Focus()
            _isValidationFailed = True
            Exit Sub
        End If

        _isValidationFailed = False
    End Sub
#End Region

#Region "Validating 携帯1"
    ''' <summary>
    ''' Contact mobile fields use the mobile rule, like the contractor tab's mobile boxes.
    ''' </summary>
    Private Sub TxtRENRAKU_MOBILE1_Validating(sender As Object, e As CancelEventArgs) Handles txtRENRAKU_MOBILE1.Validating
        Dim objComm As New Common
        Dim objCom As New CommonMsg
        '電話番号チェック
        If objComm.IsValidMobileNumber(txtRENRAKU_MOBILE1.Text) = False Then
            objCom.DispMsg("E0103", _strDefaultFormText, "連絡先 携帯1")
            'エラーの場合は、テキストボックスを選択状態にする
            Me.txtRENRAKU_MOBILE1.SelectAll()
            Me.txtRENRAKU_MOBILE1.Focus()
            _isValidationFailed = True
            Exit Sub
        End If

        _isValidationFailed = False
    End Sub
#End Region


#Region "Validating 携帯2"
    ''' <summary>
    ''' Second contact mobile field, mobile rule.
    ''' </summary>
    Private Sub TxtRENRAKU_MOBILE2_Validating(sender As Object, e As CancelEventArgs) Handles txtRENRAKU_MOBILE2.Validating
        Dim objComm As New Common
        Dim objCom As New CommonMsg
        '電話番号チェック
        If objComm.IsValidMobileNumber(txtRENRAKU_MOBILE2.Text) = False Then
            objCom.DispMsg("E0103", _strDefaultFormText, "連絡先 携帯2")
            'エラーの場合は、テキストボックスを選択状態にする
            Me.txtRENRAKU_MOBILE2.SelectAll()
            Me.txtRENRAKU_MOBILE2.Focus()
            _isValidationFailed = True
            Exit Sub
        End If

        _isValidationFailed = False
    End Sub
#End Region


#Region "Validating FAX"
    ''' <summary>
    ''' Contact FAX, landline rule.
    ''' </summary>
    Private Sub TxtRENRAKU_FAX_Validating(sender As Object, e As CancelEventArgs) Handles txtRENRAKU_FAX.Validating
        Dim objComm As New Common
        Dim objCom As New CommonMsg
        '電話番号チェック
        If objComm.IsValidTelNumber(txtRENRAKU_FAX.Text) = False Then
            objCom.DispMsg("E0103", _strDefaultFormText, "連絡先 FAX")
            'エラーの場合は、テキストボックスを選択状態にする
            Me.txtRENRAKU_FAX.SelectAll()
            Me.txtRENRAKU_FAX.Focus()
            _isValidationFailed = True
            Exit Sub
        End If

        _isValidationFailed = False
    End Sub
#End Region

#End Region

#Region "送付先タブ"

#Region "Validating TEL1"
    ''' <summary>
    ''' The delivery tab repeats the landline check with prefixed labels.
    ''' </summary>
    Private Sub TxtSOFU_TEL1_Validating(sender As Object, e As CancelEventArgs) Handles txtSOFU_TEL1.Validating
        Dim objComm As New Common
        Dim objCom As New CommonMsg
        '電話番号チェック
        If objComm.IsValidTelNumber(txtSOFU_TEL1.Text) = False Then
            objCom.DispMsg("E0103", _strDefaultFormText, "送付先 TEL1")
            'エラーの場合は、テキストボックスを選択状態にする
            Me.txtSOFU_TEL1.SelectAll()
            Me.txtSOFU_TEL1.Focus()
            _isValidationFailed = True
            Exit Sub
        End If

        _isValidationFailed = False
    End Sub
#End Region


#Region "Validating TEL2"
    ''' <summary>
    ''' Delivery TEL2, landline rule.
    ''' </summary>
    Private Sub TxtSOFU_TEL2_Validating(sender As Object, e As CancelEventArgs) Handles txtSOFU_TEL2.Validating
        Dim objComm As New Common
        Dim objCom As New CommonMsg
        '電話番号チェック
        If objComm.IsValidTelNumber(txtSOFU_TEL2.Text) = False Then
            objCom.DispMsg("E0103", _strDefaultFormText, "送付先 TEL2")
            'エラーの場合は、テキストボックスを選択状態にする
            Me.txtSOFU_TEL2.SelectAll()
            Me.txtSOFU_TEL2.Focus()
            _isValidationFailed = True
            Exit Sub
        End If

        _isValidationFailed = False
    End Sub
#End Region

#Region "Validating FAX"
    ''' <summary>
    ''' Delivery FAX, landline rule.
    ''' </summary>
    Private Sub TxtSOFU_FAX_Validating(sender As Object, e As CancelEventArgs) Handles txtSOFU_FAX.Validating
        Dim objComm As New Common
        Dim objCom As New CommonMsg
        '電話番号チェック
        If objComm.IsValidTelNumber(txtSOFU_FAX.Text) = False Then
            objCom.DispMsg("E0103", _strDefaultFormText, "送付先 FAX")
            'エラーの場合は、テキストボックスを選択状態にする
            Me.txtSOFU_FAX.SelectAll()
            Me.txtSOFU_FAX.Focus()
            _isValidationFailed = True
            Exit Sub
        End If

        _isValidationFailed = False
    End Sub
#End Region

#End Region

#Region "契約者口座サブ"

#Region "口座番号F Leave"
    ''' <summary>
    ''' Leaving the account number moves focus straight to the holder name, past any controls
    ''' between them in tab order.
    ''' </summary>
    Private Sub TxtKOUZA_NO_F_Leave(sender As Object, e As EventArgs) Handles txtKOUZA_NO_F.Leave
        '次の項目へ
        Me.txtKOUZA_MEIGI_F.Focus()
    End Sub
#End Region

#Region "Leave 口座番号R"
    ''' <summary>
    ''' The R-side number leads to the R-side holder name, keeping each side's input separate.
    ''' </summary>
    Private Sub TxtKOUZA_NO_R_Leave(sender As Object, e As EventArgs) Handles txtKOUZA_NO_R.Leave
        '次の項目へ
        Me.txtKOUZA_MEIGI_R.Focus()
    End Sub
#End Region

#Region "Leave 郵貯番号F"
    ''' <summary>
    ''' The postal-savings number shares its destination with the account number on the same side,
    ''' so either number field leads to one name box.
    ''' </summary>
    Private Sub TxtYUCHO_BANGO_F_Leave(sender As Object, e As EventArgs) Handles txtYUCHO_BANGO_F.Leave
        '次の項目へ
        Me.txtKOUZA_MEIGI_F.Focus()
    End Sub
#End Region

#Region "Leave 郵貯番号R"
    ''' <summary>
    ''' R-side postal-savings number also lands on the R-side name box.
    ''' </summary>
    Private Sub TxtYUCHO_BANGO_R_Leave(sender As Object, e As EventArgs) Handles txtYUCHO_BANGO_R.Leave
        '次の項目へ
        Me.txtKOUZA_MEIGI_R.Focus()
    End Sub
#End Region

#End Region

#Region "契約者照合サブ"

#Region "DataGridView CellEnter"
    ''' <summary>
    ''' Stores the entered cell's column and row. The later editing handlers read colNo, so this
    ''' event must have run for the cell being edited before they act.
    ''' </summary>
    Private Sub DataGridView_CellEnter(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvKYSShougouList.CellEnter
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        Select Case e.ColumnIndex
            Case 0
                ' Entering column 0 switches the input method to half-width katakana. Other
                ' columns leave whatever mode was last set.
                Me.dgvKYSShougouList.ImeMode = ImeMode.KatakanaHalf

        End Select
    End Sub
#End Region

#Region "DataGridView EditingControlShowing"
    ''' <summary>
    ''' Runs when a cell editor appears. For column 0 it keeps the text editor in TextEditCtrl so
    ''' CellEndEdit can later detach the same instance.
    ''' </summary>
    Private Sub DataGridView_EditingControlShowing(sender As System.Object, e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgvKYSShougouList.EditingControlShowing

        Select Case colNo
            Case 0
                Me.TextEditCtrl = DirectCast(e.Control, DataGridViewTextBoxEditingControl)
                ' The grid can reuse one editing control across edits. Without the matching
                ' RemoveHandler in CellEndEdit, handlers would pile up and TextBox_KeyPress would
                ' run once per attachment for each key.
                AddHandler TextEditCtrl.KeyPress, AddressOf TextEditCtrl_KeyPress
        End Select
    End Sub
#End Region

#Region "TextEditCtrl KeyPress"
    ''' <summary>
    ''' Routes keys typed into the column 0 editor to TextBox_KeyPress, so the grid cell gets the
    ''' same key handling as that method gives.
    ''' </summary>
    Private Sub TextEditCtrl_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Select Case colNo
            Case 0
                TextBox_KeyPress(sender, e)
        End Select
    End Sub
#End Region

#Region "DataGridView CellEndEdit"
    Private Sub DataGridView_CellEndEdit(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvKYSShougouList.CellEndEdit
        Select Case colNo
            Case 0
                ' Detaches the handler attached in EditingControlShowing, keeping exactly one
                ' attachment per edit session of column 0.
                RemoveHandler TextEditCtrl.KeyPress, AddressOf TextEditCtrl_KeyPress
        End Select
    End Sub
#End Region

#Region "照会ボタン　クリック"
    ''' <summary>
    ''' One handler serves both bank lookup buttons. The sender's name picks index 1 for the F side
    ''' or 2 for the R side and passes it to frmFinancial. An unmatched name would leave -1.
    ''' </summary>
    Private Sub BtnBankSerach_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBankSerach_F.Click, btnBankSerach_R.Click
        'ボタン名を取得
        Dim objButton As Button = DirectCast(sender, Button)
        Dim index As Integer = -1
        Select Case objButton.Name
            Case Me.btnBankSerach_F.Name
                index = 1
            Case Me.btnBankSerach_R.Name
                index = 2
        End Select

        'すでに開かれている場合は、開かない
        If ShowFinancial = False Then
            ' The empty last argument is the bank name. Bank lookup starts with none, while branch
            ' lookup passes the chosen bank.
            Dim FinancialFrm = New frmFinancial(Me, -1, index, "") With {
                .Owner = Me
            }
            FinancialFrm.Show()
            FinancialFrm.Activate()
        End If
        ' This form is disabled whether or not a new window was opened, so the lookup window is
        ' left as the only usable input.
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' Branch lookup mirrors bank lookup but also reads the bank name already shown on the matching
    ''' side and hands it to frmFinancial.
    ''' </summary>
    Private Sub BtnBranchSerach_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBranchSerach_F.Click, btnBranchSerach_R.Click
        Dim objCom As New CommonMsg
        'ボタン名を取得
        Dim objButton As Button = DirectCast(sender, Button)
        Dim index As Integer = -1
        Dim bankName As String = String.Empty
        Select Case objButton.Name
            Case Me.btnBranchSerach_F.Name
                index = 1
                ' For example, pressing the F-side button sends index 1 together with
                ' lblBANK_MEI_F's text; the R side sends 2 with lblBANK_MEI_R's text.
                bankName = Me.lblBANK_MEI_F.Text
            Case Me.btnBranchSerach_R.Name
                index = 2
                bankName = Me.lblBANK_MEI_R.Text
        End Select

        'すでに開かれている場合は、開かない
        If ShowFinancial = False Then
            ' The child gets this form both as an argument and as Owner, so it stays above this
            ' form.
            Dim FinancialFrm = New frmFinancial(Me, -1, index, bankName) With {
                .Owner = Me
            }
            FinancialFrm.Show()
            FinancialFrm.Activate()
        End If
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' Four postal-code buttons share this handler. Each maps to a fixed index: 1, 2, 3 and 5, with
    ''' 4 not used by these buttons.
    ''' </summary>
    Private Sub BtnPostal_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPostal.Click, btnKinmuPostal.Click, btnRenraku_Postal.Click, btnSofu_Postal.Click
        Dim objButton As Button = DirectCast(sender, Button)

        Dim Index As Integer = -1
        Select Case objButton.Name
            Case Me.btnPostal.Name
                Index = 1
            Case Me.btnKinmuPostal.Name
                Index = 2
            Case Me.btnRenraku_Postal.Name
                Index = 3
            Case Me.btnSofu_Postal.Name
                Index = 5
        End Select

        ' ShowPostal stops a second postal window from opening while one is already open.
        If ShowPostal = False Then
            Dim PostalFrm = New frmPostal(Me, Index) With {
                                .Owner = Me
                            }
            PostalFrm.Show()
            PostalFrm.Activate()
        End If
        ' As with the other lookups, the form is disabled after the click even when no new window
        ' was created.
        Me.Enabled = False
    End Sub
#End Region

#Region "振込先照会ボタン　クリック"
    ''' <summary>
    ''' Opens the transfer-destination search, passing this form, unless ShowTransfer reports one
    ''' already open.
    ''' </summary>
    Private Sub BtnTransferSerach_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTransferSerach.Click
        If ShowTransfer = False Then
            Dim FinancialFrm = New frmTransfer_kensaku(Me) With {
                .Owner = Me
            }
            FinancialFrm.Show()
            FinancialFrm.Activate()
        End If

        ' The form stays disabled until other code re-enables it.
        Me.Enabled = False
    End Sub
#End Region

#End Region

#Region "Validating"

#Region "Validating 契約者ID"
    ''' <summary>
    ''' Checks the typed ID against existing contractors, with opposite rules per mode. Adding fails
    ''' when the ID already exists (E0011); updating fails when it does not exist (E0022).
    ''' </summary>
    Private Sub TxtKYS_ID_Validating(sender As Object, e As CancelEventArgs) Handles txtKYS_ID.Validating
        Dim objCon As New CommonControl
        Dim objComm As New CommonMsg

        ' A blank or whitespace ID skips the lookup and counts as valid. A non-blank, non-numeric
        ' value would reach CInt.
        If String.IsNullOrWhiteSpace(txtKYS_ID.Text) = False Then
            '契約者IDの存在チェック
            If objCon.CheckKYSExist(CInt(txtKYS_ID.Text), Me, -1) = True Then
                '新規登録時
                If intMode = Mode.Add Then
                    'エラーの場合は、テキストボックスを選択状態にする
                    objComm.DispMsg("E0011", _strDefaultFormText, "契約者ID")
                    ' Add mode with an existing ID: select the text, refocus and record the
                    ' failure.
                    Me.txtKYS_ID.SelectAll()
                    Me.txtKYS_ID.Focus()
                    _isValidationFailed = True
                    Exit Sub
                End If
            Else
                '修正の場合
                If intMode = Mode.Update Then
                    'エラーの場合は、テキストボックスを選択状態にする
                    objComm.DispMsg("E0022", _strDefaultFormText, "契約者ID")
                    ' Update mode with an unknown ID: the same select and refocus treatment.
                    Me.txtKYS_ID.SelectAll()
                    Me.txtKYS_ID.Focus()
                    _isValidationFailed = True
                    Exit Sub
                End If
                ' Any other mode and existence combination falls through to success, for example
                ' an existing ID in Update mode or a new ID in Add mode.
                _isValidationFailed = False
            End If

        End If
        _isValidationFailed = False
    End Sub
#End Region

#Region "Validating 郵便番号"
    ''' <summary>
    ''' Looks up the typed postal code and fills both address boxes. A failed lookup clears them and
    ''' reports E0100 with the code and the master's label.
    ''' </summary>
    Private Sub TxtPOST_CD_Validating(sender As Object, e As CancelEventArgs) Handles txtPOST_CD.Validating
        ' The mask characters '_' and '-' are removed before the blank test, so an untouched
        ' masked box such as "___-____" counts as empty, clears the addresses and passes.
        If String.IsNullOrWhiteSpace(txtPOST_CD.Text.Replace("_", "").Replace("-", "")) = False Then
            Dim objValidation As New CommonControl
            Dim objComm As New CommonMsg
            ' GetAddress returns a comma-separated string, with an empty string meaning no match.
            Dim address As String = objValidation.GetAddress(txtPOST_CD.Text)

            '存在チェック
            If address = String.Empty Then
                'エラーの場合は、テキストボックスを選択状態にする
                Me.txtADDR1.Text = ""
                Me.txtADDR2.Text = ""
                ' The addresses are cleared before the message, so a rejected code never leaves
                ' the previous address on screen.
                objComm.DispMsg("E0100", _strDefaultFormText, Me.txtPOST_CD.Text, "郵便番号マスタ")
                Me.txtPOST_CD.SelectAll()
                Me.txtPOST_CD.Focus()
                _isValidationFailed = True
                Exit Sub
            Else
                '表示
                Dim Zipcode() As String = address.Split(","c)
                ' Part 0 goes to ADDR1 and part 1 to ADDR2. For "X,Y" ADDR1 gets X and ADDR2 gets
                ' Y; parts past the second are ignored, and whitespace-only parts become empty.
                Me.txtADDR1.Text = IIf(String.IsNullOrWhiteSpace(Zipcode(0)), "", Zipcode(0))
                Me.txtADDR2.Text = IIf(String.IsNullOrWhiteSpace(Zipcode(1)), "", Zipcode(1))
                _isValidationFailed = False
                Exit Sub
            End If

        Else
            ' A blank code empties both address boxes, so clearing the code also clears the
            ' address.
            Me.txtADDR1.Text = ""
            Me.txtADDR2.Text = ""
        End If

        _isValidationFailed = False
    End Sub
#End Region

#Region "Validating 勤務先 郵便番号"
    ''' <summary>
    ''' Same lookup as the contractor postal code, but it fills and clears the workplace address
    ''' boxes.
    ''' </summary>
    Private Sub TxtKINMU_POST_CD_Validating(sender As Object, e As CancelEventArgs) Handles txtKINMU_POST_CD.Validating
        If String.IsNullOrWhiteSpace(txtKINMU_POST_CD.Text.Replace("_", "").Replace("-", "")) = False Then
            Dim objValidation As New CommonControl
            Dim objComm As New CommonMsg
            Dim address As String = objValidation.GetAddress(txtKINMU_POST_CD.Text)

            '存在チェック
            If address = String.Empty Then
                'エラーの場合は、テキストボックスを選択状態にする
                Me.txtKINMU_ADDR1.Text = ""
                Me.txtKINMU_ADDR2.Text = ""
                objComm.DispMsg("E0100", _strDefaultFormText, Me.txtKINMU_POST_CD.Text, "郵便番号マスタ")
                Me.txtKINMU_POST_CD.SelectAll()
                Me.txtKINMU_POST_CD.Focus()
                _isValidationFailed = True
                Exit Sub
            Else
                '表示
                Dim Zipcode() As String = address.Split(","c)
                Me.txtKINMU_ADDR1.Text = IIf(String.IsNullOrWhiteSpace(Zipcode(0)), "", Zipcode(0))
                Me.txtKINMU_ADDR2.Text = IIf(String.IsNullOrWhiteSpace(Zipcode(1)), "", Zipcode(1))
                _isValidationFailed = False
                Exit Sub
            End If

        Else
            Me.txtKINMU_ADDR1.Text = ""
            Me.txtKINMU_ADDR2.Text = ""
        End If

        _isValidationFailed = False
    End Sub
#End Region

#Region "Validating 連絡先 郵便番号"
    ''' <summary>
    ''' Same lookup for the contact tab, writing to the contact address boxes.
    ''' </summary>
    Private Sub TxtRENRAKU_POST_CD_Validating(sender As Object, e As CancelEventArgs) Handles txtRENRAKU_POST_CD.Validating
        If String.IsNullOrWhiteSpace(txtRENRAKU_POST_CD.Text.Replace("_", "").Replace("-", "")) = False Then
            Dim objValidation As New CommonControl
            Dim objComm As New CommonMsg
            Dim address As String = objValidation.GetAddress(txtRENRAKU_POST_CD.Text)

            '存在チェック
            If address = String.Empty Then
                'エラーの場合は、テキストボックスを選択状態にする
                Me.txtRENRAKU_ADDR1.Text = ""
                Me.txtRENRAKU_ADDR2.Text = ""
                objComm.DispMsg("E0100", _strDefaultFormText, Me.txtRENRAKU_POST_CD.Text, "郵便番号マスタ")
                Me.txtRENRAKU_POST_CD.SelectAll()
                Me.txtRENRAKU_POST_CD.Focus()
                _isValidationFailed = True
                Exit Sub
            Else
                '表示
                Dim Zipcode() As String = address.Split(","c)
                Me.txtRENRAKU_ADDR1.Text = IIf(String.IsNullOrWhiteSpace(Zipcode(0)), "", Zipcode(0))
                Me.txtRENRAKU_ADDR2.Text = IIf(String.IsNullOrWhiteSpace(Zipcode(1)), "", Zipcode(1))
                _isValidationFailed = False
                Exit Sub
            End If

        Else
            Me.txtRENRAKU_ADDR1.Text = ""
            Me.txtRENRAKU_ADDR2.Text = ""
        End If

        _isValidationFailed = False
    End Sub
#End Region

#Region "Validating 送付先 郵便番号"
    ''' <summary>
    ''' Same lookup for the delivery tab; like the others it leaves _isValidationFailed False on
    ''' every path except a failed lookup.
    ''' </summary>
    Private Sub TxtSOFU_POST_CD_Validating(sender As Object, e As CancelEventArgs) Handles txtSOFU_POST_CD.Validating
        If String.IsNullOrWhiteSpace(txtSOFU_POST_CD.Text.Replace("_", "").Replace("-", "")) = False Then
            Dim objValidation As New CommonControl
            Dim objComm As New CommonMsg
            Dim address As String = objValidation.GetAddress(txtSOFU_POST_CD.Text)

            '存在チェック
            If address = String.Empty Then
                'エラーの場合は、テキストボックスを選択状態にする
                Me.txtSOFU_ADDR1.Text = ""
                Me.txtSOFU_ADDR2.Text = ""
                objComm.DispMsg("E0100", _strDefaultFormText, Me.txtSOFU_POST_CD.Text, "郵便番号マスタ")
                Me.txtSOFU_POST_CD.SelectAll()
                Me.txtSOFU_POST_CD.Focus()
                _isValidationFailed = True
                Exit Sub
            Else
                '表示
                Dim Zipcode() As String = address.Split(","c)
                Me.txtSOFU_ADDR1.Text = IIf(String.IsNullOrWhiteSpace(Zipcode(0)), "", Zipcode(0))
                Me.txtSOFU_ADDR2.Text = IIf(String.IsNullOrWhiteSpace(Zipcode(1)), "", Zipcode(1))
                _isValidationFailed = False
                Exit Sub
            End If

        Else
            Me.txtSOFU_ADDR1.Text = ""
            Me.txtSOFU_ADDR2.Text = ""
        End If

        _isValidationFailed = False
    End Sub

#End Region

#End Region

End Class
