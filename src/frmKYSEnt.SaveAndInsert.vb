' Loads the current contractor's guarantor rows into the grid and runs the execute button, which
' handles insert, update and delete for the contractor record. Execution asks for confirmation for
' the current mode and validates input. In delete mode it also refuses when a contract still
' references the contractor. It then writes an operation-log entry before and after calling the
' insert, update or delete routine. The insert routine chains several table writes through one
' command and transaction on the shared connection, and commits only if every step succeeds. After
' a successful save, the result is passed back to the form that opened this one, chosen by that
' form's Name. The fields intMode, _KYS_ID and txtKYS_ID are read across all of these steps, so
' their values must be set before the button is pressed.
Imports System.Text
Imports System.Text.RegularExpressions
Imports log4net

Partial Public Class frmKYSEnt
    Inherits System.Windows.Forms.Form

#Region "保証人情報表示"

    '''-------------------------------------------------------------------------------
    ''' <summary>
    '''     保証人情報を取得します。 </summary>
    ''' <returns>
    '''     成否</returns>
    '''-------------------------------------------------------------------------------
    Private Function GetKYS_HOSHO() As Boolean
        ' Returns True when the guarantor list was loaded or cleared and False after an error,
        ' which has already been shown to the user, so callers only need to branch on the result.
        Dim objMsg As New CommonMsg
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            'データセット
            Dim dt As DataTable
            'SQL文
            Dim sbSql As New StringBuilder

            '保証人情報取得
            sbSql.Append("SELECT a.RELATION, a.HOSHO_MEI, a.TEL1, a.MOBILE1")
            sbSql.Append(", a.SEQ_NO, a.UPDATETIME")
            sbSql.Append(" FROM M_KYS_HOSHO a")
            ' The literal 0 is joined straight into the SQL text, so only rows whose DFG column
            ' equals 0 are listed, while the contractor ID is passed as a parameter.
            sbSql.Append(" WHERE a.DFG = " & 0)
            sbSql.Append(" AND a.KYS_ID = @KYS_ID")
            ' Ordering by SEQ_NO keeps grid rows in sequence-number order, so row positions match
            ' the order in which the guarantors were numbered.
            sbSql.Append(" ORDER BY a.SEQ_NO")

            'パラメータクリア
            Dim dpc As DataTable = CreateParamDataTable()
            '契約者ID
            AddParamDataTable(dpc, "@KYS_ID", SqlDbType.Int, _KYS_ID)
            ' The wait cursor is set before the query and restored both after a normal finish and
            ' in the catch block, so a failed query does not leave the busy cursor showing.
            Cursor.Current = Cursors.WaitCursor

            dt = GetDataTable(sbSql.ToString(), dpc)
            ' mdlCommandTextWithParameters is logged only after GetDataTable returns, so the log
            ' entry is written once the query call has finished.
            logger.Info(mdlCommandTextWithParameters)

            ' With no rows, the grid is cleared and the update and delete buttons are disabled, so
            ' those buttons can be used only while at least one guarantor row is listed.
            If dt.Rows.Count > 0 Then
                '保証人情報が存在する場合
                dgvKYSHoshoList.DataSource = dt
                '更新・削除ボタンを使用可にする
                btnUpd_Hosho.Enabled = True
                btnDel_Hosho.Enabled = True
            Else
                '保証人情報が存在しない場合

                'データグリッドビューのデータをクリアする
                ClearDataGridList(dgvKYSHoshoList.DataSource)
                '更新・削除ボタンを使用不可にする
                btnUpd_Hosho.Enabled = False
                btnDel_Hosho.Enabled = False
            End If
            Cursor.Current = Cursors.Default

            Return True
        Catch ex As Exception
            ' Any failure, including a query exception, shows E0028 naming the guarantor master
            ' fetch and returns False instead of rethrowing.
            objMsg.DispMsg("E0028", _strDefaultFormText, "契約者保証人マスタの取得")
            logger.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
            Return False
        End Try
    End Function

#End Region

    ''' <summary>
    ''' The save runs in a fixed order: confirm, validate, check for linked contracts when deleting,
    ''' write the start log, run the database action, report the result, write the end log, and on
    ''' success hand the data back to the calling form and close.
    ''' </summary>
    Private Sub BtnExc_Click(sender As Object, e As EventArgs) Handles btnExc.Click

        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim objMsg As New CommonMsg

        ' The custom log named by _log4netLogName is created before any database work, so the
        ' later logger calls in this handler have a target.
        Call CreateCustomLog(_log4netLogName)

        Dim db_result As Integer
        Dim intRet As DialogResult

        Try
            ' Each known mode shows its own confirmation question; any value other than 1, 2 or 3
            ' shows E0028 and stops before anything is validated or saved.
            Select Case intMode
                Case 1
                    '登録モードの場合
                    intRet = objMsg.DispMsg("Q0001", _strDefaultFormText)

                Case 2
                    '更新モードの場合
                    intRet = objMsg.DispMsg("Q0003", _strDefaultFormText)

                Case 3
                    '削除モードの場合
                    intRet = objMsg.DispMsg("Q0002", _strDefaultFormText)

                Case Else
                    objMsg.DispMsg("E0028", _strDefaultFormText, "処理モードが不正なため実行確認メッセージの表示")

                    Exit Sub
            End Select

            'いいえが選択された場合は終了
            If intRet = DialogResult.No Then Exit Sub

            ' SaveDataCheck checks input only in modes 1 and 2 and returns True in delete mode, so
            ' a delete passes straight on to the linked-contract check below.
            If Not SaveDataCheck() Then
                Exit Sub
            End If

            '削除モードの場合
            If intMode = 3 Then


                ' A result of 3 means at least one latest contract row still points at this
                ' contractor, so the delete is refused with E0157. A result of 9 means the lookup
                ' failed; that error was already shown inside the function, so the handler returns
                ' without a second message.
                Dim intChk As Integer
                intChk = IsNotExistKysHosho()
                If intChk = 3 Then
                    objMsg.DispMsg("E0157", _strDefaultFormText, "契約者")
                    Return
                ElseIf intChk = 9 Then
                    Return
                End If

            End If

            ' The start entry must be written before any database change; if logging fails, the
            ' handler exits and nothing is inserted, updated or deleted.
            If Not FuncOperationLog(CreateOperationLog(0, Text, btnExc.Text & "処理開始")) Then
                objMsg.DispMsg("E0001", Text, "操作ログ")
                Exit Sub
            End If

            Select Case intMode
                Case 1

                    ' The new ID from the seq_KYS sequence is placed in txtKYS_ID before InsertSQL
                    ' runs, because InsertSQL reads the ID back from this text box when it numbers
                    ' the guarantor rows.
                    txtKYS_ID.Text = CommonControl.GetSeqNum("seq_KYS")
                    'データベースへの挿入処理
                    db_result = InsertSQL()

                Case 2
                    'データベースの更新処理
                    db_result = UpdateSQL()

                Case 3

                    db_result = DeleteSQL()

            End Select


            ' The shown InsertSQL returns only 0 for success or 9 for failure; on 9 an E0028
            ' message and a level-2 log entry are written, and the handler then still writes the
            ' normal end entry.
            Select Case db_result

                Case 0
                    '正常終了の場合

                    ' The ID box now holds the saved ID; Mono validates the form's controls again as it
                    ' closes, and the box would refuse its own new ID as taken (E0011).
                    If intMode = 1 Then RemoveHandler txtKYS_ID.Validating, AddressOf TxtKYS_ID_Validating

                    'メッセージボックスを表示し利用者に通知します
                    objMsg.DispMsg("I0002", Text, Text)

                    ' After a successful save, only update mode refreshes the form through SetUpd;
                    ' insert and delete leave the form as it is, since the caller-handling code
                    ' below closes it.
                    Select Case intMode
                        Case 1

                        Case 3

                        Case 2

                            Call SetUpd()
                    End Select

                Case 9
                    '異常終了の場合

                    'メッセージボックスを表示し利用者に通知します
                    objMsg.DispMsg("E0028", Text, Text)

                    '操作ログに書き込み
                    If Not FuncOperationLog(
                        CreateOperationLog(
                            2,
                            Text,
                            "異常終了：" & btnExc.Text & "処理")) Then
                        objMsg.DispMsg("E0001", Text, "操作ログ")
                        Exit Sub
                    End If
            End Select

            '操作ログに書き込み
            If Not FuncOperationLog(CreateOperationLog(0, Text, btnExc.Text & "処理終了")) Then
                objMsg.DispMsg("E0001", Text, "操作ログ")
                Exit Sub
            End If


            ' Passing data back to the caller happens only when db_result is 0; after a failure
            ' the form stays open with the user's input intact.
            If db_result = 0 Then
                ' The calling form is recognised by its Name string, and a caller with any other
                ' name receives nothing and the form is not closed here.
                If _frm.Name = "frmKYSList" Then


                    BtnEnd_Click(sender, e)
                    ' The list form's lblRow is set to -1 after this form is closed, through VB's
                    ' implicit conversion of the number to text.
                    _frmKYSList.lblRow.Text = -1


                ElseIf _frm.Name = "frmKeiyakuEnt" Then

                    ' The phone number passed back follows the selected phone kind: 1 uses TEL1, 2
                    ' uses TEL2, 11 uses MOBILE1 and 12 uses MOBILE2. Any other value leaves
                    ' _telNo as it was before.
                    Select Case cmbP_TelKbn.SelectedValue
                        Case 1
                            _telNo = txtTEL1.Text
                        Case 2
                            _telNo = txtTEL2.Text
                        Case 11
                            _telNo = txtMOBILE1.Text
                        Case 12
                            _telNo = txtMOBILE2.Text
                    End Select

                    ' The contractor kind is stored as 1 when optKojin is checked and 2 otherwise,
                    ' and the label text of the chosen option is passed with it, so the values
                    ' sent back match what the user picked.
                    sKYSMst.SetKYSMst(CInt(txtKYS_ID.Text), txtKYS_MEI.Text, txtKYS_MEI_KANA.Text,
                        CInt(IIf(optKojin.Checked, 1, 2)), "", IIf(optKojin.Checked, optKojin.Text, optHojin.Text),
                        _telNo)

                    _frmKeiyakuEnt.sKYSMst = sKYSMst

                    ' _intKbn decides how the contract entry form is updated: 1 refills its main
                    ' contractor fields, 2 works on its contractor grid, and any other value only
                    ' calls setKys.
                    If _intKbn = 1 Then


                        _frmKeiyakuEnt.txtKys_id.Text = txtKYS_ID.Text
                        _frmKeiyakuEnt.lblKys_mei.Text = txtKYS_MEI.Text
                        _frmKeiyakuEnt.txtKys_id_Validated(sender, e)

                        If intMode = 2 Then
                            _frmKeiyakuEnt.setKys(_intKbn, _intRow, _blnAdd)
                        End If

                    ElseIf _intKbn = 2 Then
                        ' The main contractor fields are refreshed only if they already show the
                        ' ID being edited. For example, a main field of "105" with _KYS_ID 105 is
                        ' refreshed, while an empty field or a different ID is left alone.
                        If Not String.IsNullOrWhiteSpace(_frmKeiyakuEnt.txtKys_id.Text) AndAlso _frmKeiyakuEnt.txtKys_id.Text = _KYS_ID Then
                            _frmKeiyakuEnt.txtKys_id.Text = txtKYS_ID.Text
                            _frmKeiyakuEnt.lblKys_mei.Text = txtKYS_MEI.Text
                            _frmKeiyakuEnt.txtKys_id_Validated(sender, e)
                        End If
                        ' A new contractor is added to the contract form's grid through
                        ' setKys_dgvKys, an edited one is refreshed through setKys, and a delete
                        ' changes neither.
                        If intMode = 1 Then
                            _frmKeiyakuEnt.setKys_dgvKys(_intRow, _blnAdd)
                        ElseIf intMode = 2 Then
                            _frmKeiyakuEnt.setKys(_intKbn, _intRow, _blnAdd)
                        End If
                    Else
                        _frmKeiyakuEnt.setKys(_intKbn, _intRow, _blnAdd)
                    End If

                    BtnEnd_Click(sender, e)

                End If
            End If
        Catch ex As Exception
            ' Any unexpected exception in the flow is shown as its raw message and logged; by this
            ' point some steps, such as the start log entry, may already have been done.
            Call MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' 投入前チェック
    ''' </summary>
    Private Function SaveDataCheck() As Boolean

        ' Returns False on the first failed rule after showing its message, switching to the tab
        ' that holds the field and focusing it, so the user sees only one problem at a time.
        Dim objMsg As New CommonMsg
        Dim objCommonControl As New CommonControl
        Dim cm As New Common
        '必須入力項目
        Try
            '登録・更新モードの場合のみ実施
            If intMode = 1 _
            OrElse intMode = 2 Then
                ' If nothing on the form has changed since loading, warning W0101 is shown and the
                ' save is stopped, since there is nothing to write.
                If Not _flgDirty Then
                    objMsg.DispMsg("W0101", _strDefaultFormText)
                    Return False
                End If

                ' One of the individual or corporate options must be checked, because the kind
                ' value sent back to the contract form (1 or 2) depends on it.
                If Not optKojin.Checked And Not optHojin.Checked Then
                    Call objMsg.DispMsg("E0002", Text, "契約者区分")
                    tabMain.SelectedTab = tabBase
                    grpKYS_KBN.Focus()
                    Return False
                End If
                If String.IsNullOrWhiteSpace(txtKYS_MEI.Text) Then
                    Call objMsg.DispMsg("E0002", Text, "契約者名")
                    tabMain.SelectedTab = tabBase
                    txtKYS_MEI.Focus()
                    Return False
                End If
                If String.IsNullOrWhiteSpace(txtKYS_MEI_KANA.Text) Then
                    Call objMsg.DispMsg("E0002", Text, "契約者名カナ")
                    tabMain.SelectedTab = tabBase
                    txtKYS_MEI_KANA.Focus()
                    Return False
                End If

                '必須チェック
                '文字チェック
                '契約者カナ名
                If Not String.IsNullOrWhiteSpace(txtKYS_MEI_KANA.Text) Then
                    ' The pattern allows only printable ASCII from space to tilde, the half-width
                    ' katakana block U+FF61 to U+FF9F, and the yen sign. For example, "ABC
                    ' ｶﾌﾞｼｷｶﾞｲｼｬ" passes, but full-width "カブシキ" fails.
                    If Not Regex.IsMatch(txtKYS_MEI_KANA.Text, "^[\u0020-\u007E\uFF61-\uFF9F\u00A5]+$") Then
                        Call objMsg.DispMsg("E0151", Text, "契約者名カナ")
                        tabMain.SelectedTab = tabBase
                        txtKYS_MEI_KANA.SelectAll()
                        txtKYS_MEI_KANA.Focus()
                        ' On a failed kana check the IME is switched to half-width katakana, so
                        ' the user's next input comes in the accepted form.
                        txtKYS_MEI_KANA.ImeMode = ImeMode.KatakanaHalf
                        Return False
                    End If
                End If
                '会社カナ名
                If Not String.IsNullOrWhiteSpace(txtKINMU_MEI_KANA.Text) Then
                    If Not Regex.IsMatch(txtKINMU_MEI_KANA.Text, "^[\u0020-\u007E\uFF61-\uFF9F\u00A5]+$") Then
                        Call objMsg.DispMsg("E0151", Text, "会社名カナ")
                        tabMain.SelectedTab = tabBase
                        txtKINMU_MEI_KANA.SelectAll()
                        txtKINMU_MEI_KANA.Focus()
                        txtKINMU_MEI_KANA.ImeMode = ImeMode.KatakanaHalf
                        Return False
                    End If
                End If
                '郵便番号
                If Not String.IsNullOrWhiteSpace(txtPOST_CD.Text.Replace("-", "").Replace(" ", "")) Then
                    If Not cm.IsPostCD(txtPOST_CD.Text) Then
                        Call objMsg.DispMsg("E0103", Me.Text, "郵便番号")
                        tabMain.SelectedTab = tabBase
                        txtPOST_CD.SelectAll()
                        txtPOST_CD.Focus()
                        Return False
                    End If
                End If
                '勤務先郵便番号
                If Not String.IsNullOrWhiteSpace(txtKINMU_POST_CD.Text.Replace("-", "").Replace(" ", "")) Then
                    If Not cm.IsPostCD(txtKINMU_POST_CD.Text) Then
                        Call objMsg.DispMsg("E0103", Me.Text, "勤務先郵便番号")
                        tabMain.SelectedTab = tabBase
                        txtKINMU_POST_CD.SelectAll()
                        txtKINMU_POST_CD.Focus()
                        Return False
                    End If
                End If

                '連絡先カナ名
                If Not String.IsNullOrWhiteSpace(txtRENRAKU_MEI_KANA.Text) Then
                    If Not Regex.IsMatch(txtRENRAKU_MEI_KANA.Text, "^[\u0020-\u007E\uFF61-\uFF9F\u00A5]+$") Then
                        Call objMsg.DispMsg("E0151", Text, "連絡先名カナ")
                        tabMain.SelectedTab = tabRenraku
                        txtRENRAKU_MEI_KANA.SelectAll()
                        txtRENRAKU_MEI_KANA.Focus()
                        txtRENRAKU_MEI_KANA.ImeMode = ImeMode.KatakanaHalf
                        Return False
                    End If
                End If
                '連絡先郵便番号
                If Not String.IsNullOrWhiteSpace(txtRENRAKU_POST_CD.Text.Replace("-", "").Replace(" ", "")) Then
                    If Not cm.IsPostCD(txtRENRAKU_POST_CD.Text) Then
                        Call objMsg.DispMsg("E0103", Me.Text, "連絡先郵便番号")
                        tabMain.SelectedTab = tabRenraku
                        txtRENRAKU_POST_CD.SelectAll()
                        txtRENRAKU_POST_CD.Focus()
                        Return False
                    End If
                End If
                '送付先カナ名
                If Not String.IsNullOrWhiteSpace(txtSOFU_MEI_KANA.Text) Then
                    If Not Regex.IsMatch(txtSOFU_MEI_KANA.Text, "^[\u0020-\u007E\uFF61-\uFF9F\u00A5]+$") Then
                        Call objMsg.DispMsg("E0151", Text, "送付先名カナ")
                        tabMain.SelectedTab = tabSofu
                        txtSOFU_MEI_KANA.SelectAll()
                        txtSOFU_MEI_KANA.Focus()
                        txtSOFU_MEI_KANA.ImeMode = ImeMode.KatakanaHalf
                        Return False
                    End If
                End If
                '送付先郵便番号
                If Not String.IsNullOrWhiteSpace(txtSOFU_POST_CD.Text.Replace("-", "").Replace(" ", "")) Then
                    If Not cm.IsPostCD(txtSOFU_POST_CD.Text) Then
                        Call objMsg.DispMsg("E0103", Me.Text, "送付先郵便番号")
                        tabMain.SelectedTab = tabSofu
                        txtSOFU_POST_CD.SelectAll()
                        txtSOFU_POST_CD.Focus()
                        Return False
                    End If
                End If
                '普通口座名義
                If Not String.IsNullOrWhiteSpace(txtKOUZA_MEIGI_KANA_F.Text) Then
                    ' The account holder pattern is narrower than the name pattern. It allows the
                    ' half-width range ｱ to ﾝ, the two voicing marks, space, ASCII letters and
                    ' digits, and / ( ) . , -. Small kana such as ｧ, the long mark ｰ and the yen
                    ' sign fail, so "ｺｰﾎﾟ" is rejected because of ｰ.
                    If Not Regex.IsMatch(txtKOUZA_MEIGI_KANA_F.Text, "^[ｱ-ﾝﾞﾟ a-zA-Z0-9/().,\-]+$") Then
                        Call objMsg.DispMsg("E0151", Text, "普通 口座名義カナ")
                        tabMain.SelectedTab = tabKouza
                        txtKOUZA_MEIGI_KANA_F.SelectAll()
                        txtKOUZA_MEIGI_KANA_F.Focus()
                        txtKOUZA_MEIGI_KANA_F.ImeMode = ImeMode.KatakanaHalf
                        Return False
                    End If
                End If
                '返金口座名義
                If Not String.IsNullOrWhiteSpace(txtKOUZA_MEIGI_KANA_R.Text) Then
                    If Not Regex.IsMatch(txtKOUZA_MEIGI_KANA_R.Text, "^[ｱ-ﾝﾞﾟ a-zA-Z0-9/().,\-]+$") Then
                        Call objMsg.DispMsg("E0151", Text, "返金 口座名義カナ")
                        tabMain.SelectedTab = tabKouza
                        txtKOUZA_MEIGI_KANA_R.SelectAll()
                        txtKOUZA_MEIGI_KANA_R.Focus()
                        txtKOUZA_MEIGI_KANA_R.ImeMode = ImeMode.KatakanaHalf
                        Return False
                    End If
                End If

                '金融機関マスタへの存在チェック
                '入金
                If Not String.IsNullOrWhiteSpace(txtBANK_CD_F.Text) And Not String.IsNullOrWhiteSpace(txtBRANCH_CD_F.Text) Then
                    ' The bank lookup runs only when both bank and branch codes are filled. A
                    ' non-numeric code makes CInt throw, which ends in the catch block with E0028
                    ' and False rather than the E0100 message.
                    Dim strBranchMei As String = objCommonControl.GetBranchMei(CInt(txtBANK_CD_F.Text), CInt(txtBRANCH_CD_F.Text))
                    If String.IsNullOrWhiteSpace(strBranchMei) Then
                        Call objMsg.DispMsg("E0100", Text, "金融機関：" & txtBANK_CD_F.Text & ", " & _
                                                                        "支店：" & txtBRANCH_CD_F.Text, _
                                                        "金融機関マスタ")
                        tabMain.SelectedTab = tabKouza
                        txtBANK_CD_F.SelectAll()
                        txtBANK_CD_F.Focus()
                        Return False
                    End If
                End If

                '返金
                If Not String.IsNullOrWhiteSpace(txtBANK_CD_R.Text) And Not String.IsNullOrWhiteSpace(txtBRANCH_CD_R.Text) Then
                    Dim strBranchMei As String = objCommonControl.GetBranchMei(CInt(txtBANK_CD_R.Text), CInt(txtBRANCH_CD_R.Text))
                    If String.IsNullOrWhiteSpace(strBranchMei) Then
                        Call objMsg.DispMsg("E0100", Text, "金融機関：" & txtBANK_CD_R.Text & ", " & _
                                                                            "支店：" & txtBRANCH_CD_R.Text, _
                                                            "金融機関マスタ")
                        tabMain.SelectedTab = tabKouza
                        txtBANK_CD_R.SelectAll()
                        txtBANK_CD_R.Focus()
                        Return False
                    End If
                End If
            End If

            ' Delete mode reaches this line without running any rule, so every delete passes
            ' validation.
            Return True

        Catch ex As Exception

            ' A thrown check, for example from CInt or the bank lookup, is reported as a generic
            ' input-check failure and treated as invalid input.
            Call objMsg.DispMsg("E0028", Text, "入力データチェック")

            Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            logger.Error(ex.StackTrace)

            Return False

        End Try
    End Function

    ''' <summary>
    ''' 契約者と関連がないことを検索
    ''' </summary>
    ''' <returns>0:存在しない　3:存在する　9:エラー</returns>
    Private Function IsNotExistKysHosho() As Integer
        ' Returns 0 when no contract refers to the contractor, 3 when one does, and 9 after
        ' showing the exception message, so callers stay silent on 9.
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim objBuilder As New StringBuilder
            Dim dtResult As DataTable

            objBuilder.Append("SELECT ")
            objBuilder.Append("  a.KEIYAKU_ID, b.KY_SEQ, a.KYS_ID, a.KYS_HOSHO_SEQ_NO1, a.KYS_HOSHO_SEQ_NO2 ")
            objBuilder.Append(" FROM ")
            objBuilder.Append("   T_KEIYAKU a ")
            objBuilder.Append("  INNER JOIN ")
            ' The inner query picks the highest KY_SEQ for each KEIYAKU_ID, so only the latest row
            ' of each contract is tested. For example, if contract 10 has seq 1 with KYS_ID 5 and
            ' seq 2 with KYS_ID 7, a check for contractor 5 finds no row and returns 0.
            objBuilder.Append("    (SELECT z.KEIYAKU_ID, MAX(z.KY_SEQ) AS KY_SEQ FROM T_KEIYAKU z GROUP BY z.KEIYAKU_ID) b ")
            objBuilder.Append("    ON a.KEIYAKU_ID = b.KEIYAKU_ID AND a.KY_SEQ = b.KY_SEQ ")
            objBuilder.Append("WHERE a.KYS_ID = @KYS_ID ")

            'パラメータクリア
            Dim dpc As DataTable = CreateParamDataTable()
            '契約者ID
            AddParamDataTable(dpc, "@KYS_ID", SqlDbType.Int, _KYS_ID)

            dtResult = GetDataTable(objBuilder.ToString, dpc)
            logger.Info(mdlCommandTextWithParameters)

            If dtResult.Rows.Count > 0 Then
                '存在する時は、3を返す
                Return 3
            Else
                Return 0
            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace.ToString())
            Return 9 'エラーの場合は９を返す。

        End Try
    End Function

    ''' <summary>
    ''' 契約者マスタ・契約者保証人マスタの登録
    ''' </summary>
    Private Function InsertSQL() As Integer
        'ロギング用
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Returns 0 only after every write succeeds and the transaction is committed; every other
        ' path returns 9, and the Finally block closes the connection in all cases.
        Try
            Dim cm As New Common
            'システム日付を取得する
            Dim sysDate As DateTime = cm.GetDateTime
            'DB接続
            If Not ConnectionSet() Then
                Return 9
            End If

            Dim DbcmdTimeout As String = GetDBCommandTimeOutSet()

            'DBコマンドオブジェクト生成
            Using dbcm As New SqlClient.SqlCommand()

                'トランザクションオブジェクト生成
                Dim tran As SqlClient.SqlTransaction = Con.BeginTransaction()

                ' Binding the one command to the shared connection and its transaction makes every
                ' helper below write inside the same unit of work.
                With dbcm
                    '内部に渡す
                    .Connection = Con
                    .Transaction = tran
                End With

                '契約者マスタ 登録処理
                Dim flgTran As Boolean = SetKYS(dbcm, sysDate, DbcmdTimeout)
                ' Each later write runs only while flgTran is still True, so the first failing
                ' step stops all remaining writes and leads to the rollback.
                If flgTran Then
                    '契約者マスタ（口座情報） 登録処理
                    flgTran = SetKYS_Kouza(dbcm, sysDate, DbcmdTimeout)
                End If
                If flgTran Then
                    '契約者マスタ（署名欄） 登録処理
                    flgTran = SetKYS_Shougou(dbcm, sysDate, DbcmdTimeout, True)
                End If

                '採番の取得
                Dim dbSeqNo As Short
                If flgTran Then
                    ' The guarantor sequence number is requested through the same command, so it
                    ' is read inside the open transaction for the ID just placed in txtKYS_ID; -1
                    ' marks a failed lookup.
                    dbSeqNo = cm.GetHoshoSeq(dbcm, Integer.Parse(txtKYS_ID.Text))
                    If dbSeqNo = -1 Then
                        MessageBox.Show("採番取得エラー")
                        logger.Error("採番取得エラー")
                        flgTran = False
                    End If
                End If

                '契約者保証人マスタ 登録処理
                If flgTran Then
                    flgTran = SetKYS_Hosho(dbcm, dbSeqNo, sysDate, DbcmdTimeout)
                End If

                ' Commit happens only when every step succeeded; otherwise all earlier writes in
                ' this transaction are rolled back and 9 is returned.
                If flgTran Then
                    tran.Commit()
                    Return 0
                Else
                    tran.Rollback()
                    Return 9
                End If

            End Using

        Catch ex As Exception
            'ロギング
            logger.Error(ex.StackTrace)

            ' An exception from any step is logged with its stack trace and reported as 9, the
            ' same code the caller treats as abnormal termination.
            Return 9

        Finally
            'DB切断
            ConnectionClose()

        End Try
    End Function

End Class
