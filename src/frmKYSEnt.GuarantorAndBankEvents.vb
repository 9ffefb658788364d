' Event handlers and helpers for a Windows Forms entry form. It keeps the guarantor list in two
' places: _dicKYSHosho, which maps a sequence number to an SQL string and a DataTable, and
' dgvKYSHoshoList, whose rows show those entries. The insert, update and delete buttons open
' frmKYSHoshoEnt and disable this form; when this form becomes enabled again with one of those
' buttons still active, GetKYS_HOSHO runs. ChkSelectedDgvList must run before update or delete,
' because it sets _HOSHO_SEQ_NO and _intRowHosho, which setKYSHosho also uses. The code validators
' and the tab guard share the _isValidationFailed flag.
Imports System.Text.RegularExpressions
Imports log4net
Imports System.Reflection

Partial Public Class frmKYSEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds, replaces or removes one guarantor in both _dicKYSHosho and the grid. A Nothing or
    ''' empty pDt means removal. Any other pDt adds a new entry when pKYSHoshoSeq is not a key (the
    ''' default -1 never is) and updates the entry when it is. Update and removal both use
    ''' _intRowHosho as the grid row, so that index must point at the row holding pKYSHoshoSeq.
    ''' </summary>
    Public Sub setKYSHosho(pKYSHosho_Sql As String, pDt As DataTable, pRelation As String, pHoshoMei As String, pTel1 As String, pMobile1 As String, Optional pKYSHoshoSeq As Integer = -1)

        Dim log4net As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        'カスタムtxtログ出力設定
        CreateCustomLog(_log4netLogName)

        ' 保証人マスタSEQ_NO
        Dim hoshoSeq As Integer
        ' 行数
        Dim pRowCount As Integer

        Try

            ' An empty table is the signal to delete rather than to store data.
            If (IsNothing(pDt) OrElse pDt.Rows.Count = 0) Then

                ' There is nothing to remove for a sequence below 1, such as the default -1, so
                ' the call does nothing.
                If (pKYSHoshoSeq < 1) Then
                    Exit Sub
                Else
                    ' Dictionary削除
                    _dicKYSHosho.Remove(pKYSHoshoSeq)

                    '行数取得
                    pRowCount = _intRowHosho

                    ' dgvKYSHoshoListの行を削除する
                    dgvKYSHoshoList.Rows.RemoveAt(pRowCount)
                End If
            Else

                ' Dictionaryが未使用もしくは使用中辞書に保証人マスタSEQ_NOがない場合
                If _dicKYSHosho.Count = 0 OrElse Not _dicKYSHosho.ContainsKey(pKYSHoshoSeq) Then
                    ' Dictionaryの要素数が0の場合
                    If _dicKYSHosho.Count = 0 Then
                        ' 追加時要素数が0の場合は初期値1を設定
                        hoshoSeq = 1
                    Else
                        ' 既存Dictionaryのkey(保証人マスタSEQ_NO)の最大値取得
                        For Each KYSHosho As KeyValuePair(Of Integer, Tuple(Of String, DataTable)) In _dicKYSHosho
                            ' hoshoSeq starts at 0, so the new key is the largest existing key
                            ' plus 1, not the count plus 1. With keys 1 and 3 it becomes 4, so
                            ' gaps left by deletions are not reused and Dictionary.Add never gets
                            ' a duplicate key.
                            If KYSHosho.Key > hoshoSeq Then
                                hoshoSeq = KYSHosho.Key
                            End If
                        Next

                        ' インクリメント
                        hoshoSeq = hoshoSeq + 1
                    End If

                    ' Sql文、データテーブル格納 ※同一保証人マスタSEQ_NOは追加できないため+1
                    _dicKYSHosho.Add(hoshoSeq, Tuple.Create(pKYSHosho_Sql, pDt))

                    ' DataGridViewの新しい行を追加
                    dgvKYSHoshoList.Rows.Add()

                    '行数取得
                    pRowCount = dgvKYSHoshoList.Rows.Count - 1
                Else
                    ' Dictionaryのvalue更新
                    Dim sql As String = _dicKYSHosho(pKYSHoshoSeq).Item1
                    ' The SQL stored when the entry was added is kept; only the DataTable is
                    ' replaced.
                    _dicKYSHosho(pKYSHoshoSeq) = Tuple.Create(sql, pDt)

                    ' The key stays the same, so the row's SEQ cell still matches its dictionary
                    ' entry.
                    hoshoSeq = pKYSHoshoSeq

                    '行数取得
                    pRowCount = _intRowHosho
                End If

                ' 値を設定
                dgvKYSHoshoList.Rows(pRowCount).Cells("colRELATION").Value = pRelation
                dgvKYSHoshoList.Rows(pRowCount).Cells("colHOSHO_MEI").Value = pHoshoMei
                dgvKYSHoshoList.Rows(pRowCount).Cells("colTEL1").Value = pTel1
                dgvKYSHoshoList.Rows(pRowCount).Cells("colMobile1").Value = pMobile1
                ' ChkSelectedDgvList reads this cell back into _HOSHO_SEQ_NO, which ties the grid
                ' row to its dictionary key.
                dgvKYSHoshoList.Rows(pRowCount).Cells("colHOSHO_SEQ_NO").Value = hoshoSeq

                ' dgvKYSHoshoを未選択状態にする
                dgvKYSHoshoList.ClearSelection()

            End If

        Catch ex As Exception

            ' Errors are shown and logged but not rethrown. A failure after the dictionary changed
            ' but before the grid changed leaves the two out of step.
            MessageBox.Show(ex.Message)
            log4net.Error(ex.StackTrace)

        End Try

    End Sub

    ''' <summary>
    ''' 金融機関コード（金融機関３）LostFocusイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub TxtBANK_CD_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
            Handles txtBANK_CD_F.Validating, txtBANK_CD_R.Validating

        ' Common初期化
        Dim clsComFnc As New CommonControl
        ' One handler serves both the transfer (F) and refund (R) bank code boxes. The sender's
        ' name picks which box and which name label are used.
        Dim clsComMsg As New CommonMsg
        Dim getBankMei As String = String.Empty
        Dim tb As TextBox = DirectCast(sender, TextBox)
        Dim bkCD As String = String.Empty


        '' 金融機関マスタから金融機関名を取得し、表示エリアへ表示する
        Select Case tb.Name
            Case txtBANK_CD_F.Name
                bkCD = txtBANK_CD_F.Text
            Case txtBANK_CD_R.Name
                bkCD = txtBANK_CD_R.Text
        End Select

        ' 金融機関コードが入力されている場合
        If Not String.IsNullOrWhiteSpace(bkCD) Then

            ' An empty or whitespace result from the lookup counts as "code not found".
            getBankMei = clsComFnc.GetBankMei(bkCD)

            'メッセージ表示
            If String.IsNullOrWhiteSpace(getBankMei) Then
                ' Shows E0100 with the code and the master table name, then selects and refocuses
                ' the text. e.Cancel is not set, so focus can still move; only the tab change is
                ' blocked, through _isValidationFailed.
                clsComMsg.DispMsg("E0100", Me.Text, bkCD, "金融機関マスタ", "", "", "")
                tb.SelectAll()
                tb.Focus()
                _isValidationFailed = True
            Else
                _isValidationFailed = False
            End If

            ' The label is written even when the lookup failed, which leaves it blank;
            ' ctlEnabledBranchCD then uses that blank to lock the branch fields.
            Select Case tb.Name
                Case txtBANK_CD_F.Name
                    lblBANK_MEI_F.Text = getBankMei
                Case txtBANK_CD_R.Name
                    lblBANK_MEI_R.Text = getBankMei
            End Select

            '' 金融機関コードが未入力の場合
        Else
            Select Case tb.Name
                Case txtBANK_CD_F.Name
                    lblBANK_MEI_F.Text = ""
                Case txtBANK_CD_R.Name
                    lblBANK_MEI_R.Text = ""
            End Select
            _isValidationFailed = False
        End If
        ' This must run after the label is updated, because the branch controls are enabled or
        ' disabled from the label text, not from the code box.
        ctlEnabledBranchCD(tb.Name)

    End Sub

    ''' <summary>
    ''' 支店コード制御
    ''' </summary>
    ''' <param name="tbName"></param>
    Private Sub ctlEnabledBranchCD(tbName As String)

        ' Any name other than the F bank box is treated as the R side.
        If tbName.Equals(txtBANK_CD_F.Name) Then
            ' A blank bank name (no code, or an unknown code) clears the branch code and name and
            ' disables the branch box and its search button. A stale branch therefore cannot stay
            ' under a changed bank.
            If lblBANK_MEI_F.Text.Equals("") Then
                txtBRANCH_CD_F.Text = ""
                lblBRANCH_MEI_F.Text = ""
                txtBRANCH_CD_F.Enabled = False
                btnBranchSerach_F.Enabled = False
            Else
                txtBRANCH_CD_F.Enabled = True
                btnBranchSerach_F.Enabled = True
            End If
        Else
            If lblBANK_MEI_R.Text.Equals("") Then
                txtBRANCH_CD_R.Text = ""
                lblBRANCH_MEI_R.Text = ""
                txtBRANCH_CD_R.Enabled = False
                btnBranchSerach_R.Enabled = False
            Else
                txtBRANCH_CD_R.Enabled = True
                btnBranchSerach_R.Enabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' 支店コードLostFocusイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TxtBRANCHCD_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
            Handles txtBRANCH_CD_F.Validating, txtBRANCH_CD_R.Validating

        ' Common初期化
        Dim clsComFnc As New CommonControl
        ' Handles both branch boxes. The lookup needs both the bank code and the branch code of
        ' the same side.
        Dim clsComMsg As New CommonMsg
        Dim getBranchMei As String = String.Empty
        Dim tb As TextBox = DirectCast(sender, TextBox)
        Dim bkCD As String = String.Empty
        Dim brCD As String = String.Empty

        Select Case tb.Name
            Case txtBRANCH_CD_F.Name
                bkCD = txtBANK_CD_F.Text
                brCD = txtBRANCH_CD_F.Text
            Case txtBRANCH_CD_R.Name
                bkCD = txtBANK_CD_R.Text
                brCD = txtBRANCH_CD_R.Text
        End Select

        ' If either code is blank, no lookup is made, the flag is cleared and the label below is
        ' set to empty.
        If Not String.IsNullOrWhiteSpace(bkCD) AndAlso Not String.IsNullOrWhiteSpace(brCD) Then

            getBranchMei = clsComFnc.GetBranchMei(bkCD, brCD)

            If String.IsNullOrWhiteSpace(getBranchMei) Then
                ' E0100 is shown with the branch code; the table name passed is the bank master.
                clsComMsg.DispMsg("E0100", Me.Text, brCD, "金融機関マスタ", "", "", "")
                tb.SelectAll()
                tb.Focus()
                _isValidationFailed = True
            Else
                _isValidationFailed = False
            End If
        Else
            _isValidationFailed = False
        End If

        ' The label is written on every path, so it is blank after a failed or skipped lookup.
        Select Case tb.Name
            Case txtBRANCH_CD_F.Name
                lblBRANCH_MEI_F.Text = getBranchMei
            Case txtBRANCH_CD_R.Name
                lblBRANCH_MEI_R.Text = getBranchMei
        End Select
    End Sub

    ''' <summary>
    ''' 口座振替情報IDvalidated、LostFocusイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TxtFURIKAE_INFO_ID_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
            Handles txtFURIKAE_INFO_ID.Validating

        ' Common初期化
        Dim clsComFnc As New CommonControl
        Dim clsComMsg As New CommonMsg
        Dim getFurikaeInfoMei As String = String.Empty

        ' A blank ID is allowed and clears the flag; a non-blank ID must resolve to a name.
        If Not String.IsNullOrWhiteSpace(txtFURIKAE_INFO_ID.Text) Then

            getFurikaeInfoMei = clsComFnc.GetFurikaeInfoMei(txtFURIKAE_INFO_ID.Text)
            If String.IsNullOrWhiteSpace(getFurikaeInfoMei) Then
                clsComMsg.DispMsg("E0100", Me.Text, txtFURIKAE_INFO_ID.Text, "口座振替情報マスタ", "", "", "")
                txtFURIKAE_INFO_ID.SelectAll()
                txtFURIKAE_INFO_ID.Focus()
                _isValidationFailed = True
            Else
                _isValidationFailed = False
            End If
        Else
            _isValidationFailed = False
        End If

        ' The label is set on every path and is empty when the ID is blank or not found.
        lblFURIKAE_INFO_MEI.Text = getFurikaeInfoMei

    End Sub

    ''' <summary>
    ''' 照合用文字列セルLostFocus
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgvKYSShougouList_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) _
        Handles dgvKYSShougouList.CellValidating

        ' Common初期化
        Dim clsComMsg As New CommonMsg

        ' Only column 0, the matching string, is checked; other columns pass without changing the
        ' flag.
        Select Case e.ColumnIndex

            ' 照合用文字列
            Case 0

                'メッセージ表示
                If Not String.IsNullOrWhiteSpace(e.FormattedValue.ToString) Then

                    ' 照合用文字列のチェック
                    If Not Regex.IsMatch(e.FormattedValue.ToString, "^[ｱ-ﾝﾞﾟ a-zA-Z0-9/().,\-]+$") Then
                        ' This runs when the text has any character outside half-width katakana ｱ
                        ' to ﾝ, the voiced marks ﾞ and ﾟ, space, ASCII letters, digits and / ( ) .
                        ' , - . For example "ｶﾌﾞｼｷ ABC-1" passes, but "株式" fails, and so do
                        ' half-width small kana and ｰ, which lie outside the ｱ to ﾝ range.
                        clsComMsg.DispMsg("E0151", Me.Text, "照合用文字列", "", "", "", "")
                        dgvKYSShougouList.Focus()
                        ' Cancel keeps the cell in edit mode until the value passes or is cleared.
                        e.Cancel = True
                        _isValidationFailed = True
                    Else
                        _isValidationFailed = False
                    End If
                Else
                    _isValidationFailed = False
                End If
        End Select
    End Sub

    ''' <summary>
    ''' 振替口座情報を返金口座へコピーする処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnCopyToRefund_Click(sender As Object, e As EventArgs) _
            Handles btnCopyToRefund.Click

        ' Copies the transfer account fields into the refund fields. The bank and branch names are
        ' copied from the labels instead of being looked up again, and _isValidationFailed is not
        ' changed.
        txtBANK_CD_R.Text = txtBANK_CD_F.Text
        txtBRANCH_CD_R.Text = txtBRANCH_CD_F.Text
        lblBANK_MEI_R.Text = lblBANK_MEI_F.Text
        lblBRANCH_MEI_R.Text = lblBRANCH_MEI_F.Text
        cmbKouzaKIND_R.SelectedValue = cmbKouzaKIND_F.SelectedValue
        txtKOUZA_NO_R.Text = txtKOUZA_NO_F.Text
        txtKOUZA_MEIGI_R.Text = txtKOUZA_MEIGI_F.Text
        txtKOUZA_MEIGI_KANA_R.Text = txtKOUZA_MEIGI_KANA_F.Text
        txtKOUZA_BIKO_R.Text = txtKOUZA_BIKO_F.Text
        ' The refund branch controls are enabled without checking whether the copied bank name is
        ' blank.
        txtBRANCH_CD_R.Enabled = True
        btnBranchSerach_R.Enabled = True
        txtYUCHO_KIGO1_R.Text = txtYUCHO_KIGO1_F.Text
        txtYUCHO_KIGO2_R.Text = txtYUCHO_KIGO2_F.Text
        txtYUCHO_BANGO_R.Text = txtYUCHO_BANGO_F.Text
    End Sub
    '''<summary>郵便番号置き換え</summary>
    Private Function ReplacePostCD(ByVal value As String) As String

        ' Returns value unchanged if anything other than hyphens and spaces is left after removing
        ' them, and "" otherwise. For example "   -    " gives "" and "123-4567" is returned as
        ' is. value must not be Nothing, because Replace is called on it.
        Dim strReturn As String = ""

        If value.Replace("-", "").Replace(" ", "").Length > 0 Then
            strReturn = value
        End If

        Return strReturn

    End Function

    ''' <summary>
    ''' Handling DataError lets the grid's conversion errors be shown as a plain message box and
    ''' logged with the stack trace.
    ''' </summary>
    Private Sub DgvList_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) _
            Handles dgvKYSShougouList.DataError

        ' Common初期化
        Dim clsComMsg As New CommonMsg

        ' Log4net
        Dim log4net As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Dim errExcept As Exception = e.Exception

        MessageBox.Show(errExcept.Message)
        log4net.Error(errExcept.StackTrace)

    End Sub

    ''' <summary>
    ''' 登録画面クローズ時の処理
    ''' </summary>
    Private Sub FrmKYSEnt_Disposed(sender As Object, e As EventArgs) _
            Handles Me.Disposed

        '呼び出し元が契約申込書登録画面の場合の処理
        If _frm.Name = "frmKeiyakuEnt" Then
            ' 保証人マスタForm初期化
            _dicKYSHosho.Clear()

            ' 契約申込書基本IDを親Formに設定
            If _KYS_ID > -1 Then
                ' Writes the new ID into the parent's box and calls the parent's Validated handler
                ' directly, as if the user had left that box. An ID of -1 means none was set, so
                ' this is skipped.
                _frmKeiyakuEnt.txtKys_id.Text = _KYS_ID
                _frmKeiyakuEnt.txtKys_id_Validated(sender, e)
            End If
        End If

        ' The calling form is re-enabled on every close path, whichever form called this one.
        _frm.Enabled = True

    End Sub

    ''' <summary>
    ''' 終了ボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) _
            Handles btnEnd.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Opens the child form in mode 1. When called from frmKeiyakuEnt with no _KYS_ID yet, the
    ''' child gets -1 and True; otherwise it gets the real ID and False. The sequence is -1 in both
    ''' cases because no guarantor exists yet.
    ''' </summary>
    Private Sub BtnIns_Hosho_Click(sender As Object, e As EventArgs) Handles btnIns_Hosho.Click

        ' 新規登録且つ契約申込書基本IDが取得できない場合
        If _frm.Name = "frmKeiyakuEnt" AndAlso _KYS_ID = -1 Then
            ' No record ID exists yet in this case, so the child is given -1 for both the ID and
            ' the sequence.
            _frmKYSHoshoEnt = New frmKYSHoshoEnt(Me, 1, -1, -1, True, Nothing)
        Else
            _frmKYSHoshoEnt = New frmKYSHoshoEnt(Me, 1, _KYS_ID, -1, False, Nothing)
        End If

        ' frmKYSHoshoEntの親をfrmKYSEntにする
        _frmKYSHoshoEnt.Owner = Me

        ' frmKYSHoshoEntを重ねて表示
        _frmKYSHoshoEnt.Show()

        ' frmKYSHoshoEntをアクティブにする
        _frmKYSHoshoEnt.Activate()

        ' frmKYSEntを無効化
        Me.Enabled = False

    End Sub

    ''' <summary>
    ''' The selection check must pass first, because it sets _HOSHO_SEQ_NO and _intRowHosho, which
    ''' the child form and later setKYSHosho rely on.
    ''' </summary>
    Private Sub BtnUpd_Hosho_Click(sender As Object, e As EventArgs) Handles btnUpd_Hosho.Click
        If Not ChkSelectedDgvList() Then
            Exit Sub
        End If

        ' 契約登録からの新規登録の場合
        If _frm.Name = "frmKeiyakuEnt" And intMode.Equals(1) Then
            ' In this mode the guarantor's DataTable from _dicKYSHosho is passed to the child
            ' instead of an ID. The indexer throws if _HOSHO_SEQ_NO is not a key.
            _frmKYSHoshoEnt = New frmKYSHoshoEnt(Me, 2, -1, _HOSHO_SEQ_NO, True, _dicKYSHosho(_HOSHO_SEQ_NO).Item2)
        Else
            _frmKYSHoshoEnt = New frmKYSHoshoEnt(Me, 2, _KYS_ID, _HOSHO_SEQ_NO, False, Nothing)
        End If

        ' frmKYSHoshoEntの親をfrmKYSEntにする
        _frmKYSHoshoEnt.Owner = Me

        ' frmKYSHoshoEntを重ねて表示
        _frmKYSHoshoEnt.Show()

        ' frmKYSHoshoEntをアクティブにする
        _frmKYSHoshoEnt.Activate()

        ' frmKYSEntを無効化
        Me.Enabled = False

    End Sub

    ''' <summary>
    ''' Works like update but opens the child in mode 3. The same selection check and the same
    ''' choice between the in-memory table and the stored ID apply.
    ''' </summary>
    Private Sub BtnDel_Hosho_Click(sender As Object, e As EventArgs) Handles btnDel_Hosho.Click
        If Not ChkSelectedDgvList() Then
            Exit Sub
        End If

        ' 契約登録からの新規登録の場合
        If _frm.Name = "frmKeiyakuEnt" And intMode.Equals(1) Then
            ' In this mode the in-memory guarantor table is passed to the child, the same way as
            ' in the update case.
            _frmKYSHoshoEnt = New frmKYSHoshoEnt(Me, 3, -1, _HOSHO_SEQ_NO, True, _dicKYSHosho(_HOSHO_SEQ_NO).Item2)
        Else
            _frmKYSHoshoEnt = New frmKYSHoshoEnt(Me, 3, _KYS_ID, _HOSHO_SEQ_NO, False, Nothing)
        End If

        ' frmKYSHoshoEntの親をfrmKYSEntにする
        _frmKYSHoshoEnt.Owner = Me

        ' frmKYSHoshoEntを重ねて表示
        _frmKYSHoshoEnt.Show()

        ' frmKYSHoshoEntをアクティブにする
        _frmKYSHoshoEnt.Activate()

        ' frmKYSEntを無効化
        Me.Enabled = False

    End Sub

    ''' <summary>
    ''' dgvKYSHoshoListの選択行チェック
    ''' </summary>
    ''' <returns>True(選択OK)/False(選択NG)</returns>
    Private Function ChkSelectedDgvList() As Boolean

        ' Returns True only when exactly one row is selected. In that case it stores the row's SEQ
        ' cell in _HOSHO_SEQ_NO and the CurrentRow index in _intRowHosho.
        Dim clsComMsg As New CommonMsg

        ' dgvKYSHoshoListが1行選択されている場合
        If dgvKYSHoshoList.SelectedRows.Count = 1 Then
            Dim row As DataGridViewRow

            ' 行オブジェクト
            row = dgvKYSHoshoList.Rows(dgvKYSHoshoList.CurrentRow.Index)

            ' SEQ_NOを取得
            _HOSHO_SEQ_NO = row.Cells(colHOSHO_SEQ_NO.Name).Value

            ' 選択行番号を取得
            _intRowHosho = dgvKYSHoshoList.CurrentRow.Index

        Else
            'E0019=選択可能な保証人を 1 人に絞ってください
            clsComMsg.DispMsg("E0019", _strDefaultFormText, "", "", "", "", "")

            ' With zero or several rows selected, E0019 is shown and neither field is changed, so
            ' earlier values remain.
            Return False
        End If

        Return True


    End Function

    ''' <summary>
    ''' This form is disabled while frmKYSHoshoEnt is open. When it becomes enabled again and focus
    ''' is still on one of the three guarantor buttons, GetKYS_HOSHO runs.
    ''' </summary>
    Private Sub Frm_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged

        ' frmKYSEntが有効になった場合
        If Me.Enabled = True Then

            ' アクティブコントロールが登録、更新、削除ボタンの場合
            If Me.ActiveControl.Name.Equals(btnIns_Hosho.Name) OrElse
                       Me.ActiveControl.Name.Equals(btnUpd_Hosho.Name) OrElse
                       Me.ActiveControl.Name.Equals(btnDel_Hosho.Name) Then

                ' 契約申込書保証人更新処理呼び出し
                GetKYS_HOSHO()

            End If
        End If

    End Sub

    ''' <summary>
    ''' 物件入管理者情報選択イベント(表変数に値を持つ)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub dgvKYSHoshoList_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKYSHoshoList.CellClick

        '選択行が0件の場合
        If dgvKYSHoshoList.CurrentRow Is Nothing Then
            Exit Sub
        End If

        ' Saves the value of cell index 5 of the clicked row so the Sorted handler can find that
        ' row again after its index changes.
        intRow = dgvKYSHoshoList.CurrentRow.Cells(5).Value


    End Sub

    ''' <summary>
    ''' ソート完了後、新しいインデックスに従って行の選択状態を復元(行を見つける)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub dgvKYSHoshoList_Sorted(sender As Object, e As EventArgs) Handles dgvKYSHoshoList.Sorted

        'ソート完了後、新しいインデックスに従って行の選択状態を復元(行を見つける)
        For i As Integer = 0 To dgvKYSHoshoList.Rows.Count - 1

            ' Finds the first row whose cell 5 equals the saved value and makes column 1 of that
            ' row current. If no row matches, the selection is left as the sort set it.
            If intRow = dgvKYSHoshoList.Rows(i).Cells(5).Value Then

                dgvKYSHoshoList.CurrentCell = dgvKYSHoshoList(1, i)

                Exit Sub

            End If

        Next


    End Sub

    ''' <summary>
    ''' 氏名カナauto
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub txtKYS_MEI_Leave(sender As Object, e As EventArgs) Handles txtKYS_MEI.Leave
        '氏名カナ;
        If String.IsNullOrWhiteSpace(txtKYS_MEI_KANA.Text) Then
            ' The kana is filled only while the kana box is empty, so a reading the user typed is
            ' never overwritten. The same rule applies to the other Leave handlers below.
            txtKYS_MEI_KANA.Text = CngKana(txtKYS_MEI.Text)
        End If
    End Sub

    ''' <summary>
    ''' 勤務先カナauto
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub txtKINMU_MEI_Leave(sender As Object, e As EventArgs) Handles txtKINMU_MEI.Leave
        '氏名カナ;
        If String.IsNullOrWhiteSpace(txtKINMU_MEI_KANA.Text) Then
            txtKINMU_MEI_KANA.Text = CngKana(txtKINMU_MEI.Text)
        End If
    End Sub

    ''' <summary>
    ''' 緊急連絡先カナauto
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub txtRENRAKU_MEI_Leave(sender As Object, e As EventArgs) Handles txtRENRAKU_MEI.Leave
        '氏名カナ;
        If String.IsNullOrWhiteSpace(txtRENRAKU_MEI_KANA.Text) Then
            txtRENRAKU_MEI_KANA.Text = CngKana(txtRENRAKU_MEI.Text)
        End If
    End Sub

    ''' <summary>
    ''' 送付先カナauto
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub txtSOFU_MEI_Leave(sender As Object, e As EventArgs) Handles txtSOFU_MEI.Leave
        '氏名カナ;
        If String.IsNullOrWhiteSpace(txtSOFU_MEI_KANA.Text) Then
            txtSOFU_MEI_KANA.Text = CngKana(txtSOFU_MEI.Text)
        End If
    End Sub

    ''' <summary>
    ''' 口座名義人カナauto
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub txtKOUZA_MEIGI_F_Leave(sender As Object, e As EventArgs) Handles txtKOUZA_MEIGI_F.Leave
        '口座名義人カナ（依頼元）
        If String.IsNullOrWhiteSpace(txtKOUZA_MEIGI_KANA_F.Text) Then
            txtKOUZA_MEIGI_KANA_F.Text = CngKana(txtKOUZA_MEIGI_F.Text)
        End If
    End Sub


    ''' <summary>
    ''' 口座名義人カナauto
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub txtKOUZA_MEIGI_R_Leave(sender As Object, e As EventArgs) Handles txtKOUZA_MEIGI_R.Leave
        '口座名義人カナ（依頼先）
        If String.IsNullOrWhiteSpace(txtKOUZA_MEIGI_KANA_R.Text) Then
            txtKOUZA_MEIGI_KANA_R.Text = CngKana(txtKOUZA_MEIGI_R.Text)
        End If
    End Sub


    ''' <summary>
    ''' 郵便住所取得
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnZyusho_Click(sender As Object, e As EventArgs) Handles btnZyusho.Click

        ' Fills the postal code and address boxes from T_BUKKEN for the current _BUKKEN_ID. A
        ' blank ID does nothing.
        Dim log4net As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try
            If Not String.IsNullOrWhiteSpace(_BUKKEN_ID) Then
                Dim sqlSb As New Text.StringBuilder
                Dim param As New DataTable
                Dim tbl As New DataTable
                'SQL文の作成
                With sqlSb
                    .Append("SELECT ")
                    .Append("  POST_CD ")
                    .Append(" ,ADDR1 ")
                    .Append(" ,ADDR2 ")
                    .Append(" ,ADDR3 ")
                    .Append("FROM  ")
                    .Append(" T_BUKKEN ")
                    .Append("WHERE BUKKEN_ID = @BUKKEN_ID")
                End With
                'パラメータ設定
                param = CreateParamDataTable()
                ' Integer.Parse throws on a non-numeric ID; the Catch below shows and logs that
                ' error.
                AddParamDataTable(param, "@BUKKEN_ID", SqlDbType.Int, Integer.Parse(_BUKKEN_ID))
                '郵便番号など取得
                tbl = GetDataTable(sqlSb.ToString(), param)
                'ログ出力
                log4net.Info(mdlCommandTextWithParameters)
                ' Only an exact single-row result fills the boxes. Zero or several rows leave the
                ' existing text unchanged.
                If tbl.Rows.Count = 1 Then
                    Me.txtPOST_CD.Text = tbl.Rows(0).Item("POST_CD").ToString()
                    Me.txtADDR1.Text = tbl.Rows(0).Item("ADDR1").ToString()
                    Me.txtADDR2.Text = tbl.Rows(0).Item("ADDR2").ToString()
                    Me.txtADDR3.Text = tbl.Rows(0).Item("ADDR3").ToString()
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log4net.Error(ex.StackTrace)
        End Try

    End Sub

    Private Sub txtBIRTH_DATE_Validated(sender As Object, e As EventArgs) Handles txtBIRTH_DATE.Validated
        ' Validated and CloseUp both recompute the age, so typing a date and picking one from the
        ' calendar both update the label.
        SetAge()
    End Sub

    Private Sub txtBIRTH_DATE_CloseUp(sender As Object, e As EventArgs) Handles txtBIRTH_DATE.CloseUp
        SetAge()
    End Sub

    Private Sub SetAge()
        Dim clsCom As New Common
        If (IsNothing(Me.txtBIRTH_DATE.Value)) Then
            lblAge.Text = ""
        Else
            ' The date is formatted as yyyy/MM/dd text before it is passed to GetAge with the
            ' current time. An empty value clears the label instead.
            lblAge.Text = "現在 " & clsCom.GetAge(Format(Me.txtBIRTH_DATE.Value, "yyyy/MM/dd"), Now()) & " 歳"
        End If

    End Sub

    Private Sub tabMain_Deselecting(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles tabMain.Deselecting
        ' Blocks leaving the tab while the last validation failed. The flag is shared, so the
        ' handler that ran last decides. For example, a failed bank code followed by a valid
        ' transfer ID clears the flag.
        If (_isValidationFailed) Then
            e.Cancel = True
        End If
    End Sub

End Class
