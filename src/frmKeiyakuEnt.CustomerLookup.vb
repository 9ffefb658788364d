' Handles the customer and property parts of contract entry. It checks a contract for payments,
' closes the previous remittance rule, validates customer and property numbers against master
' tables, binds the guarantor combo boxes, and writes customers picked in child forms back into
' the grids. Each grid button cell opens frmKYSList or frmKYSEnt, passing this form, a target
' code, the row index and an add flag, and then disables this form. The public setKys and
' setKys_dgvKys then copy the shared sKYSMst into the matching row. Validating handlers set
' _isValidationFailed, which txtBukken_no_Validated reads. _beforeBukkenNo and intSeqNo track the
' current property, so ctlRoomNo can clear the room and billing grids when the property changes.
Imports System.Text
Imports log4net

Partial Public Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 既存チェック
    ''' </summary>
    ''' <returns>
    ''' 0:成功
    ''' 3:入金あり
    ''' 9:失敗
    ''' </returns>
    Private Function IsNotExistNyukin() As Integer
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim strSQL As New Text.StringBuilder

            ' Claim headers are joined to claim details, and the details are inner-joined to
            ' payment details on claim ID and claim sequence. Only details with at least one
            ' payment row are returned.
            strSQL.Append("SELECT ")
            strSQL.Append("  a.SEIKYU_ID, ")
            strSQL.Append("  b.SEQ_NO AS SEIKYU_SEQ_NO, ")
            strSQL.Append("  a.KEIYAKU_ID,")
            strSQL.Append("  a.KY_SEQ,")
            strSQL.Append("  b.NYUKIN_ITEM")
            strSQL.Append(" FROM ")
            strSQL.Append("   T_SEIKYU a")
            strSQL.Append("  ,T_SEIKYUM b")
            strSQL.Append("  INNER JOIN T_NYUKINM c ON b.SEIKYU_ID = c.SEIKYU_ID AND b.SEQ_NO = c.SEIKYU_SEQ_NO ")
            strSQL.Append("WHERE a.KEIYAKU_ID = @KEIYAKU_ID ")
            strSQL.Append("  AND a.SEIKYU_ID = b.SEIKYU_ID ")

            Dim paramSeikyu As DataTable = CreateParamDataTable()
            ' The contract ID goes in as raw textbox text; its conversion to Int is left to
            ' AddParamDataTable or the database.
            AddParamDataTable(paramSeikyu, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            Dim dtSeikyu As DataTable = GetDataTable(strSQL.ToString, paramSeikyu)
            log.Info(mdlCommandTextWithParameters)
            ' Any returned row means a payment exists. For example, a contract with two claim
            ' details, one of them paid, returns one row, so the result is 3.
            If dtSeikyu.Rows.Count > 0 Then
                Return 3
            Else
                Return 0
            End If
        Catch ex As Exception
            ' The user sees the exception text and the caller gets 9. Callers must tell 9 apart
            ' from 0, because both mean "not 3".
            MessageBox.Show(ex.Message)
            log.[Error](ex.StackTrace.ToString)
            Return 9
        End Try
    End Function

    ''' <summary>
    ''' 送金ルール差分更新処理
    ''' </summary>
    ''' <param name="command">外部トランザクション</param>
    ''' <param name="_CreateDate">登録日時</param>
    Private Function upSokin_Old(ByVal command As SqlClient.SqlCommand, ByVal _CreateDate As DateTime, ByVal _strTimeout As String) As Boolean
        ' Closes the period of the previous remittance rule. If getBeforeRecord returns a blank
        ' start date, nothing is updated and True is returned. Otherwise the rule with that start
        ' date gets an end date one day before the new start in dtpKaishiDate. For example, a new
        ' start on the 10th ends the old rule on the 9th.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim strSQL As New StringBuilder
        Try
            Dim paramCommSokin As DataTable
            ' getBeforeRecord receives the caller's command, so the lookup runs on the same
            ' command object as the update below.
            Dim beforeKyu As String = getBeforeRecord(command)
            If Not String.IsNullOrWhiteSpace(beforeKyu) Then
                strSQL.Append("UPDATE T_SOKIN_RULE SET ")
                strSQL.Append(" GYOMU_KIKAN_TO = @GYOMU_KIKAN_TO")
                strSQL.Append(",UPDATEID = @UPDATEID")
                strSQL.Append(",UPDATETIME = @UPDATETIME")
                strSQL.Append(" WHERE KEIYAKU_ID = @KEIYAKU_ID")
                strSQL.Append("   AND KY_SEQ = @KY_SEQ")
                strSQL.Append("   AND GYOMU_KIKAN_FROM = @GYOMU_KIKAN_FROM")

                paramCommSokin = CreateParamDataTable()
                AddParamDataTable(paramCommSokin, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
                AddParamDataTable(paramCommSokin, "@KY_SEQ", SqlDbType.SmallInt, txtKySeq.Text)
                ' DateTime.Parse uses the current culture. Text that does not parse throws, lands
                ' in the Catch, and makes the method return False.
                AddParamDataTable(paramCommSokin, "@GYOMU_KIKAN_FROM", SqlDbType.DateTime, DateTime.Parse(beforeKyu))
                AddParamDataTable(paramCommSokin, "@GYOMU_KIKAN_TO", SqlDbType.DateTime, dtpKaishiDate.Value.AddDays(-1))
                AddParamDataTable(paramCommSokin, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                ' The update stamp is the caller's _CreateDate, not a clock reading taken here.
                AddParamDataTable(paramCommSokin, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)

                ' The command text is logged on both outcomes; only a failed execution returns
                ' False.
                If ExecSqlCommand(command, strSQL.ToString, paramCommSokin, _strTimeout) Then
                    log.Info(mdlCommandTextWithParameters)
                Else
                    log.Info(mdlCommandTextWithParameters)
                    Return False
                End If
            End If
            Return True
        Catch ex As Exception
            ' Unlike IsNotExistNyukin, failures here are only logged; no message box is shown.
            log.[Error](ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' When this form is disposed, _frmKL is re-enabled and its search handler runs again so its
    ''' list reloads.
    ''' </summary>
    Private Sub frmKeiyakuEnt_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        _frmKL.Enabled = True
        _frmKL.BtnSearch_Click(sender, e)
    End Sub

    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' 物件検索ボタンをクリックしたとき
    ''' </summary>
    Private Sub btnBukkenkensaku_Click(sender As Object, e As EventArgs) Handles btnBukkenkensaku.Click

        '物件検索画面表示
        Dim frmBKS As New frmBukken_kensaku(Me, -1)

        frmBKS.Owner = Me

        ' Show is non-modal and returns at once. This form is disabled to block input while the
        ' search form is open; nothing in this method re-enables it.
        frmBKS.Show()
        Me.Enabled = False
    End Sub

#Region "契約者コンボボックス処理"
    ''' <summary>
    ''' 契約者マスタデータテーブルを返す
    ''' </summary>
    ''' <param name="_Kysis">契約者ID</param>
    ''' <returns>データテーブル</returns>
    Private Function getKys(ByVal _Kysis As String) As DataTable
        ' Returns the customer's names, category name and one contact number. RENRAKU follows
        ' P_TEL_KBN: 1 gives TEL1, 2 gives TEL2, 11 gives MOBILE1, 12 gives MOBILE2, and any other
        ' value gives an empty string. For example, P_TEL_KBN 11 yields MOBILE1.
        Dim sbSQL As New StringBuilder
        sbSQL.Append("SELECT KYS_MEI,KYS_MEI_KANA,KBN_MEI, ")
        sbSQL.Append("CASE P_TEL_KBN WHEN 1 THEN TEL1 ")
        sbSQL.Append("WHEN 2 THEN TEL2 ")
        sbSQL.Append("WHEN 11 THEN MOBILE1 ")
        sbSQL.Append("WHEN 12 THEN MOBILE2 ")
        sbSQL.Append("ELSE '' END AS RENRAKU")
        ' The derived table limits M_KBN to the requested kind and to rows whose DFG equals
        ' Kbn.Deleteflg.Avaiable. A customer whose category has no such row returns nothing. The
        ' flag is concatenated as an integer literal, not passed as a parameter.
        sbSQL.Append(" FROM M_KYS , (SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND=@KBN_KIND AND DFG=" & CInt(Kbn.Deleteflg.Avaiable) & ") AS CODE")
        sbSQL.Append(" WHERE KYS_ID = @KYS_ID ")
        sbSQL.Append(" AND KYS_KBN = KBN_CD ")
        sbSQL.Append(" AND M_KYS.DFG = " & CInt(Kbn.Deleteflg.Avaiable))


        Dim paramKys As DataTable = CreateParamDataTable()
        AddParamDataTable(paramKys, "@KBN_KIND", SqlDbType.SmallInt, 48)
        ' _Kysis must be numeric text. Integer.Parse throws FormatException otherwise, and nothing
        ' here catches it.
        AddParamDataTable(paramKys, "@KYS_ID", SqlDbType.Int, Integer.Parse(_Kysis))
        Return GetDataTable(sbSQL.ToString, paramKys)
    End Function

    ''' <summary>
    ''' KYSMst is typed Object, so KYSID and KYSMei are resolved by late binding at run time and
    ''' must exist on the object passed in.
    ''' </summary>
    Public Sub txtKYS_ID_Edit(ByVal KYSMst As Object)
        txtKys_id.Text = KYSMst.KYSID
        lblKys_mei.Text = KYSMst.KYSMei
    End Sub

    Public Sub txtKys_id_Validated(sender As Object, e As EventArgs) Handles txtKys_id.Validated
        '契約者名取得処理
        If Not String.IsNullOrWhiteSpace(txtKys_id.Text) Then
            ' Rebinds both guarantor combo boxes for the entered customer. A blank ID unbinds them
            ' instead.
            getKys_Hosho()
        Else
            lblKys_mei.Text = ""
            cmbKys_hosho_seq_no1.DataSource = Nothing
            cmbKys_hosho_seq_no1.DisplayMember = Nothing
            cmbKys_hosho_seq_no1.ValueMember = Nothing
            cmbKys_hosho_seq_no2.DataSource = Nothing
            cmbKys_hosho_seq_no2.DisplayMember = Nothing
            cmbKys_hosho_seq_no2.ValueMember = Nothing

        End If
        ' setkysId runs on both paths, whether the ID is blank or not.
        setkysId()
        If Not String.IsNullOrWhiteSpace(txtKys_id.Text) Then

            Dim table As DataTable = New DataTable
            ' The master is queried again, independently of the Validating result. The button
            ' reads "照" only when a live customer row exists, and "登" when the ID is blank or not
            ' found.
            table = getKys(txtKys_id.Text)

            If table.Rows.Count = 0 Then
                btnKys_New.Text = "登"

            Else

                btnKys_New.Text = "照"

            End If

        Else
            btnKys_New.Text = "登"
        End If
    End Sub

    Private Sub txtKys_id_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtKys_id.Validating
        '契約者名取得処理
        If Not String.IsNullOrWhiteSpace(txtKys_id.Text) Then
            Dim table As DataTable = New DataTable
            table = getKys(txtKys_id.Text)
            ' On an unknown ID the name is cleared, message E0100 is shown with the ID and table
            ' label, focus returns with the text selected, and the failure is recorded in
            ' _isValidationFailed.
            If table.Rows.Count = 0 Then
                lblKys_mei.Text = ""
                comMsg.DispMsg("E0100", Me._strDefaultFormText, txtKys_id.Text, "契約者マスタ", "", "", "")
                txtKys_id.Focus()
                txtKys_id.SelectAll()
                _isValidationFailed = True
                Exit Sub
            End If
            ' Only the first returned row supplies the displayed name.
            lblKys_mei.Text = CStr(table.Rows(0)("KYS_MEI"))
            getKys_Hosho()
        Else
            ' DataSource is cleared before DisplayMember and ValueMember, so both combos are fully
            ' unbound when the ID is blank.
            lblKys_mei.Text = ""
            cmbKys_hosho_seq_no1.DataSource = Nothing
            cmbKys_hosho_seq_no1.DisplayMember = Nothing
            cmbKys_hosho_seq_no1.ValueMember = Nothing
            cmbKys_hosho_seq_no2.DataSource = Nothing
            cmbKys_hosho_seq_no2.DisplayMember = Nothing
            cmbKys_hosho_seq_no2.ValueMember = Nothing

        End If
        ' Reached both when the customer was found and when the ID was blank; both count as valid.
        _isValidationFailed = False
    End Sub

    Private Sub getKys_Hosho()
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim sbSQL As New StringBuilder
            Dim paramKS As New DataTable
            Dim dt As New DataTable


            ' The leading NULL row gives each combo an empty choice. UNION also drops duplicate
            ' SEQ_NO/HOSHO_MEI pairs.
            sbSQL.Append("SELECT NULL AS SEQ_NO,NULL AS HOSHO_MEI ")
            sbSQL.Append("UNION ")
            sbSQL.Append("SELECT SEQ_NO,HOSHO_MEI ")
            sbSQL.Append(" FROM M_KYS_HOSHO ")
            sbSQL.Append(" WHERE KYS_ID = @KYS_ID ")
            sbSQL.Append(" AND DFG = " & CInt(Kbn.Deleteflg.Avaiable))
            paramKS = CreateParamDataTable()
            AddParamDataTable(paramKS, "@KYS_ID", SqlDbType.Int, Integer.Parse(txtKys_id.Text))
            dt = GetDataTable(sbSQL.ToString, paramKS)

            cmbKys_hosho_seq_no1.DataSource = dt
            cmbKys_hosho_seq_no1.DisplayMember = "HOSHO_MEI"
            cmbKys_hosho_seq_no1.ValueMember = "SEQ_NO"

            ' The second combo gets its own copy of the table. Binding both to the same DataTable
            ' would share one CurrencyManager, so a selection in one combo would move the other.
            Dim dt2 As DataTable = dt.Copy
            cmbKys_hosho_seq_no2.DataSource = dt2
            cmbKys_hosho_seq_no2.DisplayMember = "HOSHO_MEI"
            cmbKys_hosho_seq_no2.ValueMember = "SEQ_NO"

        Catch ex As Exception
            ' Errors are only logged, and both combos keep whatever binding they had before.
            log.[Error](ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' 契約者情報同時更新
    ''' </summary>
    Private Sub dgvKys_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgvKys.CellValidating
        ' Works from CurrentRow and CurrentCell rather than from the event arguments. Only column
        ' 0, the customer ID column, is checked.
        Dim dgvRow As DataGridViewRow = dgvKys.CurrentRow
        Dim dgvCell As DataGridViewCell = dgvKys.CurrentCell
        '契約者ID列ならば処理をする
        If dgvCell.ColumnIndex = 0 Then
            If Not String.IsNullOrWhiteSpace(CStr(dgvCell.EditedFormattedValue)) Then
                Dim table As DataTable = New DataTable
                table = getKys(CStr(dgvCell.EditedFormattedValue))
                ' Setting e.Cancel keeps the cell in edit mode until a known ID or a blank is
                ' entered.
                If table.Rows.Count = 0 Then
                    comMsg.DispMsg("E0100", Me._strDefaultFormText, CStr(dgvCell.EditedFormattedValue), "契約者マスタ", "", "", "")
                    dgvKys.Focus()
                    e.Cancel = True
                    _isValidationFailed = True
                    Exit Sub
                End If
                ' A found customer fills name, kana, category and contact from the first row of
                ' getKys and sets the button caption to "照".
                dgvRow.Cells("btnBase_kys_New").Value = "照"
                dgvRow.Cells("txtBase_kys_mei").Value = table.Rows(0)("KYS_MEI")
                dgvRow.Cells("txtBase_kys_kana").Value = table.Rows(0)("KYS_MEI_KANA")
                dgvRow.Cells("txtBase_kubun").Value = table.Rows(0)("KBN_MEI")
                dgvRow.Cells("txtBase_renraku").Value = table.Rows(0)("RENRAKU")

                _isValidationFailed = False
            Else
                ' A blank ID clears the detail cells and sets the caption back to "登".
                dgvRow.Cells("btnBase_kys_New").Value = "登"
                dgvRow.Cells("txtBase_kys_mei").Value = ""
                dgvRow.Cells("txtBase_kys_kana").Value = ""
                dgvRow.Cells("txtBase_kubun").Value = ""
                dgvRow.Cells("txtBase_renraku").Value = ""

                _isValidationFailed = False
            End If

        End If
    End Sub

    Private Sub dgvKys_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvKys.CellContentClick
        Dim dgvc As DataGridViewCell = dgvKys.CurrentCell
        Dim dgvr As DataGridViewRow = dgvKys.CurrentRow

        Dim blnAdd As Boolean = False

        ' Column 1 opens the customer list. blnAdd is True only when the current row is the last
        ' one, for example index 2 in a grid of 3 rows. That tells setKys to add a row before
        ' writing.
        If dgvc.ColumnIndex = 1 Then

            If dgvKys.Rows.Count - 1 = dgvKys.CurrentRow.Index Then
                blnAdd = True
            End If

            Dim frmKL As New frmKYSList(Me, 0, CodeMasterValue.bettoka_targetsecKYSlist.keiyakusyasearchbutton, dgvr.Index, blnAdd)

            frmKL.Owner = Me

            frmKL.Show()
            Me.Enabled = False

        End If


        ' Column 2 opens customer entry: new mode when the row has no customer ID, view mode with
        ' that ID otherwise. The property ID and row index are passed in both cases.
        If dgvc.ColumnIndex = 2 Then

            If dgvKys.Rows.Count - 1 = dgvKys.CurrentRow.Index Then
                blnAdd = True
            End If

            ' String.IsNullOrWhiteSpace accepts Nothing, so an empty new cell also takes the
            ' new-mode branch.
            If String.IsNullOrWhiteSpace(CStr(dgvKys.CurrentRow.Cells("txtBase_kys_id").Value)) Then
                Dim frmKYSEnt As New frmKYSEnt(Me, CodeMasterValue.KYSEntMode.[new], -1, txtBukken_id.Text, CodeMasterValue.KYSKbn.Keiyakusya, dgvr.Index, blnAdd)

                frmKYSEnt.Owner = Me

                frmKYSEnt.Show()
            Else
                ' CInt needs the cell value to convert to an integer.
                Dim frmKYSEnt As New frmKYSEnt(Me, CodeMasterValue.KYSEntMode.view, CInt(dgvKys.CurrentRow.Cells("txtBase_kys_id").Value), txtBukken_id.Text, CodeMasterValue.KYSKbn.Keiyakusya, dgvr.Index, blnAdd)

                frmKYSEnt.Owner = Me

                frmKYSEnt.Show()
            End If
            Me.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' intKbn picks the target grid, and the rest of the data comes from the shared sKYSMst. For
    ''' the two customer-grid codes, _intRow is not used. Every dgvKys row whose ID equals
    ''' sKYSMst.KYSID is refreshed, so a customer not already in the grid is not written.
    ''' </summary>
    Public Sub setKys(ByVal intKbn As Integer, ByVal _intRow As Integer, ByVal _blnAdd As Boolean)
        Select Case intKbn
            Case CodeMasterValue.bettoka_targetsecKYSlist.keiyakusyasearchbutton, CodeMasterValue.bettoka_targetsecKYSlist.keiyakusyabutton
                If _blnAdd Then
                    dgvKys.Rows.Add()
                End If
                For row As Integer = 0 To dgvKys.Rows.Count - 1
                    If Not String.IsNullOrWhiteSpace(CStr(dgvKys.Rows(row).Cells("txtBase_kys_id").Value)) Then
                        ' The comparison is late-bound between sKYSMst.KYSID and the cell's Object
                        ' value.
                        If sKYSMst.KYSID = dgvKys.Rows(row).Cells("txtBase_kys_id").Value Then
                            dgvKys.Rows(row).Cells("txtBase_kys_id").Value = sKYSMst.KYSID
                            dgvKys.Rows(row).Cells("txtBase_kys_mei").Value = sKYSMst.KYSMei
                            dgvKys.Rows(row).Cells("txtBase_kys_kana").Value = sKYSMst.KYSMeiKana
                            dgvKys.Rows(row).Cells("txtBase_kubun").Value = sKYSMst.KBN_MEI
                            dgvKys.Rows(row).Cells("txtBase_renraku").Value = sKYSMst.RENRAKU
                        End If
                    End If
                Next
            Case CodeMasterValue.bettoka_targetsecKYSlist.yokutsukibutton
                ' With _blnAdd, one row is added to each of four grids, so each grows by one, but
                ' only dgvYokutsuki row _intRow is written.
                If _blnAdd Then
                    dgvYokutsuki.Rows.Add()
                    dgvTougetsu.Rows.Add()
                    dgvJikaiMaitsuki.Rows.Add()
                    dgvMaitsuki.Rows.Add()
                End If
                ' _intRow must be a valid index after any row is added, or the Item lookup throws.
                dgvYokutsuki.Rows.Item(_intRow).Cells("txtYokutsuki_Seikyu").Value = sKYSMst.KYSID
                dgvYokutsuki.Rows.Item(_intRow).Cells("txtYokutsuki_Seikyusaki").Value = sKYSMst.KYSMei
            Case CodeMasterValue.bettoka_targetsecKYSlist.tougetsubutton
                If _blnAdd Then
                    dgvTougetsu.Rows.Add()
                End If
                dgvTougetsu.Rows.Item(_intRow).Cells("txtTougetsu_Seikyu").Value = sKYSMst.KYSID
                dgvTougetsu.Rows.Item(_intRow).Cells("txtTougetsu_Seikyusaki").Value = sKYSMst.KYSMei
            Case CodeMasterValue.bettoka_targetsecKYSlist.keiyakushabutton
                If _blnAdd Then
                    dgvKeiyakusha.Rows.Add()
                End If
                dgvKeiyakusha.Rows.Item(_intRow).Cells("txtKeiyakusha_Seikyu").Value = sKYSMst.KYSID
                dgvKeiyakusha.Rows.Item(_intRow).Cells("txtKeiyakusha_Seikyusakimei").Value = sKYSMst.KYSMei
                ' Exit Sub has the same effect as leaving the Select here, since nothing follows
                ' End Select.
                Exit Sub
            Case CodeMasterValue.bettoka_targetsecKYSlist.jikaibutton
                If _blnAdd Then
                    dgvJikai.Rows.Add()
                End If
                dgvJikai.Rows.Item(_intRow).Cells("txtJikai_Seikyu").Value = sKYSMst.KYSID
                dgvJikai.Rows.Item(_intRow).Cells("txtJikai_Seikyusaki").Value = sKYSMst.KYSMei
            Case CodeMasterValue.bettoka_targetsecKYSlist.jikaimaitsukibutton
                If _blnAdd Then
                    dgvJikaiMaitsuki.Rows.Add()
                End If
                dgvJikaiMaitsuki.Rows.Item(_intRow).Cells("txtJikaiMaitsuki_Seikyu").Value = sKYSMst.KYSID
                dgvJikaiMaitsuki.Rows.Item(_intRow).Cells("txtJikaiMaitsuki_Seikyusaki").Value = sKYSMst.KYSMei
                Exit Sub
        End Select

    End Sub

    ''' <summary>
    ''' Writes sKYSMst straight into row _intRow of dgvKys and marks it "照", adding a row first when
    ''' _blnAdd is set.
    ''' </summary>
    Public Sub setKys_dgvKys(ByVal _intRow As Integer, ByVal _blnAdd As Boolean)
        If _blnAdd Then
            dgvKys.Rows.Add()
        End If
        dgvKys.Rows(_intRow).Cells("txtBase_kys_id").Value = sKYSMst.KYSID
        dgvKys.Rows(_intRow).Cells("btnBase_kys_New").Value = "照"
        dgvKys.Rows(_intRow).Cells("txtBase_kys_mei").Value = sKYSMst.KYSMei
        dgvKys.Rows(_intRow).Cells("txtBase_kys_kana").Value = sKYSMst.KYSMeiKana
        dgvKys.Rows(_intRow).Cells("txtBase_kubun").Value = sKYSMst.KBN_MEI
        dgvKys.Rows(_intRow).Cells("txtBase_renraku").Value = sKYSMst.RENRAKU
    End Sub

    Private Sub dgvYokutsuki_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvYokutsuki.CellContentClick
        Dim dgvc As DataGridViewCell = dgvYokutsuki.CurrentCell
        Dim dgvr As DataGridViewRow = dgvYokutsuki.CurrentRow
        Dim blnAdd As Boolean = False

        ' Column 8 is the customer button in this grid; the list form is opened with the
        ' yokutsukibutton code.
        If dgvc.ColumnIndex = 8 Then

            If dgvYokutsuki.Rows.Count - 1 = dgvYokutsuki.CurrentRow.Index Then
                blnAdd = True
            End If

            Dim frmKL As New frmKYSList(Me, 0, CodeMasterValue.bettoka_targetsecKYSlist.yokutsukibutton, dgvr.Index, blnAdd)
            frmKL.Owner = Me

            frmKL.Show()
            Me.Enabled = False

        End If

    End Sub

    Private Sub dgvTougetsu_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvTougetsu.CellContentClick
        Dim dgvc As DataGridViewCell = dgvTougetsu.CurrentCell
        Dim dgvr As DataGridViewRow = dgvTougetsu.CurrentRow
        Dim blnAdd As Boolean = False

        ' Column 8 opens the list with the tougetsubutton code, and setKys writes only
        ' dgvTougetsu.
        If dgvc.ColumnIndex = 8 Then

            If dgvTougetsu.Rows.Count - 1 = dgvTougetsu.CurrentRow.Index Then
                blnAdd = True
            End If

            Dim frmKL As New frmKYSList(Me, 0, CodeMasterValue.bettoka_targetsecKYSlist.tougetsubutton, dgvr.Index, blnAdd)

            frmKL.Owner = Me

            frmKL.Show()
            Me.Enabled = False

        End If

    End Sub

    Private Sub dgvKeiyakusha_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvKeiyakusha.CellContentClick
        Dim dgvc As DataGridViewCell = dgvKeiyakusha.CurrentCell
        Dim dgvr As DataGridViewRow = dgvKeiyakusha.CurrentRow
        Dim blnAdd As Boolean = False

        ' In this grid the button is column 9, and the list form gets the keiyakushabutton code.
        If dgvc.ColumnIndex = 9 Then

            If dgvKeiyakusha.Rows.Count - 1 = dgvKeiyakusha.CurrentRow.Index Then
                blnAdd = True
            End If

            Dim frmKL As New frmKYSList(Me, 0, CodeMasterValue.bettoka_targetsecKYSlist.keiyakushabutton, dgvr.Index, blnAdd)

            frmKL.Owner = Me

            frmKL.Show()
            Me.Enabled = False

        End If

    End Sub

    Private Sub dgvJikai_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvJikai.CellContentClick
        Dim dgvc As DataGridViewCell = dgvJikai.CurrentCell
        Dim dgvr As DataGridViewRow = dgvJikai.CurrentRow
        Dim blnAdd As Boolean = False

        ' Column 9 opens the list with the jikaibutton code.
        If dgvc.ColumnIndex = 9 Then

            If dgvJikai.Rows.Count - 1 = dgvJikai.CurrentRow.Index Then
                blnAdd = True
            End If

            Dim frmKL As New frmKYSList(Me, 0, CodeMasterValue.bettoka_targetsecKYSlist.jikaibutton, dgvr.Index, blnAdd)

            frmKL.Owner = Me

            frmKL.Show()
            Me.Enabled = False

        End If

    End Sub

    Private Sub dgvJikaiMaitsuki_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvJikaiMaitsuki.CellContentClick
        Dim dgvc As DataGridViewCell = dgvJikaiMaitsuki.CurrentCell
        Dim dgvr As DataGridViewRow = dgvJikaiMaitsuki.CurrentRow
        Dim blnAdd As Boolean = False

        ' Column 8 opens the list with the jikaimaitsukibutton code.
        If dgvc.ColumnIndex = 8 Then

            If dgvJikaiMaitsuki.Rows.Count - 1 = dgvJikaiMaitsuki.CurrentRow.Index Then
                blnAdd = True
            End If

            Dim frmKL As New frmKYSList(Me, 0, CodeMasterValue.bettoka_targetsecKYSlist.jikaimaitsukibutton, dgvr.Index, blnAdd)

            frmKL.Owner = Me

            frmKL.Show()
            Me.Enabled = False

        End If

    End Sub

#End Region

    Public Sub txtBukken_no_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtBukken_no.Validating

        ' _blnFirst stays False from here until txtBukken_no_Validated finishes successfully.
        _blnFirst = False
        '物件名取得処理
        If Not String.IsNullOrWhiteSpace(txtBukken_no.Text) Then
            Dim strSQL As New Text.StringBuilder
            Dim table As DataTable = New DataTable

            strSQL.Append("SELECT BUKKEN_ID, BUKKEN_MEI ")
            strSQL.Append(" FROM T_BUKKEN")
            strSQL.Append(" WHERE BUKKEN_NO = @BUKKEN_NO ")
            strSQL.Append(" AND DFG = " & CInt(Kbn.Deleteflg.Avaiable))

            Dim paramSearchBukken As DataTable = CreateParamDataTable()
            ' BUKKEN_NO is bound as Int from the raw text, and only rows whose DFG equals
            ' Kbn.Deleteflg.Avaiable are matched.
            AddParamDataTable(paramSearchBukken, "@BUKKEN_NO", SqlDbType.Int, txtBukken_no.Text)

            table = GetDataTable(strSQL.ToString, paramSearchBukken)

            ' An unknown property number shows E0100 and records the failure for the Validated
            ' handler. The textbox keeps its text.
            If table.Rows.Count = 0 Then
                comMsg.DispMsg("E0100", Me._strDefaultFormText, txtBukken_no.Text, "物件情報", "", "", "")
                txtBukken_no.Focus()
                txtBukken_no.SelectAll()
                _isValidationFailed = True
                Return
            End If

            _isValidationFailed = False

        Else
            _isValidationFailed = False
        End If
    End Sub

    Public Sub txtBukken_no_Validated(sender As Object, e As EventArgs) Handles txtBukken_no.Validated

        _blnFirst = False

        ' After a failed Validating, nothing is loaded and _blnFirst is restored to True before
        ' leaving.
        If _isValidationFailed Then
            _blnFirst = True
            Exit Sub
        End If

        '物件名取得処理
        If Not String.IsNullOrWhiteSpace(txtBukken_no.Text) Then
            Dim strSQL As New Text.StringBuilder
            Dim table As DataTable = New DataTable

            strSQL.Append("SELECT BUKKEN_ID, BUKKEN_MEI ")
            strSQL.Append(" FROM T_BUKKEN")
            strSQL.Append(" WHERE BUKKEN_NO = @BUKKEN_NO ")
            strSQL.Append(" AND DFG = " & CInt(Kbn.Deleteflg.Avaiable))

            Dim paramSearchBukken As DataTable = CreateParamDataTable()
            AddParamDataTable(paramSearchBukken, "@BUKKEN_NO", SqlDbType.Int, txtBukken_no.Text)

            ' Rows(0) is read without a count check. It relies on the Validating handler having
            ' just found a row for the same text.
            table = GetDataTable(strSQL.ToString, paramSearchBukken)
            txtBukken_id.Text = CStr(table.Rows(0)("BUKKEN_ID"))
            lblBukken_mei.Text = CStr(table.Rows(0)("BUKKEN_MEI"))
        Else
            txtBukken_id.Text = ""
            lblBukken_mei.Text = ""
            ' Clearing the property also resets _beforeBukkenNo and intSeqNo, so the next property
            ' entered counts as a change.
            _beforeBukkenNo = ""
            intSeqNo = 0

        End If

        ' ctlRoomNo must run before _beforeBukkenNo is updated, because it compares the old value
        ' with the new text. For example, changing from 100 to 200 with a room entered clears the
        ' room and the grids, and only then is _beforeBukkenNo set to 200.
        ctlRoomNo()

        If _beforeBukkenNo <> txtBukken_no.Text Then
            _beforeBukkenNo = txtBukken_no.Text
        End If

        ' Other code reading _blnFirst sees False for the whole time this handler runs.
        _blnFirst = True
    End Sub

#Region "部屋コントロール制御"

    ''' <summary>
    ''' With a property number, the room controls are enabled. Room and grid data are cleared only
    ''' when the property differs from _beforeBukkenNo and a room number was already entered.
    ''' Without one, the room controls are disabled and emptied whatever their state.
    ''' </summary>
    Private Sub ctlRoomNo()
        If Not String.IsNullOrWhiteSpace(txtBukken_no.Text) Then
            '部屋Noと部屋一覧ボタンを活性化
            txtRoom_no.Enabled = True
            btnLst.Enabled = True
            lstRoom.Enabled = True
            If _beforeBukkenNo <> txtBukken_no.Text Then
                ' If the room is blank, a property change leaves the grids as they are.
                If Not String.IsNullOrWhiteSpace(txtRoom_no.Text) Then
                    txtRoom_no.Text = ""
                    txtRoom_id.Text = ""
                    intSeqNo = 0
                    ' Eleven billing and contract grids are cleared along with the room; dgvKys is
                    ' not touched.
                    dgvYokutsuki.Rows.Clear()
                    dgvTougetsu.Rows.Clear()
                    dgvKeiyakusha.Rows.Clear()
                    dgvJikai.Rows.Clear()
                    dgvJikaiMaitsuki.Rows.Clear()
                    dgvMaitsuki.Rows.Clear()
                    dgvMaitsuki_koujo.Rows.Clear()
                    dgvKeiyaku.Rows.Clear()
                    dgvKeiyaku_koujo.Rows.Clear()
                    dgvKoshin.Rows.Clear()
                    dgvKoshin_koujo.Rows.Clear()
                End If
            End If

        Else
            '部屋Noと部屋一覧ボタンを非活性化
            txtRoom_no.Text = ""
            ' Room number, room ID, intSeqNo and the same eleven grids are cleared unconditionally
            ' on this path.
            txtRoom_id.Text = ""

            txtRoom_no.Enabled = False
            btnLst.Enabled = False
            lstRoom.Enabled = False

            intSeqNo = 0
            dgvYokutsuki.Rows.Clear()
            dgvTougetsu.Rows.Clear()
            dgvKeiyakusha.Rows.Clear()
            dgvJikai.Rows.Clear()
            dgvJikaiMaitsuki.Rows.Clear()
            dgvMaitsuki.Rows.Clear()
            dgvMaitsuki_koujo.Rows.Clear()
            dgvKeiyaku.Rows.Clear()
            dgvKeiyaku_koujo.Rows.Clear()
            dgvKoshin.Rows.Clear()
            dgvKoshin_koujo.Rows.Clear()
        End If
    End Sub

#End Region

End Class
