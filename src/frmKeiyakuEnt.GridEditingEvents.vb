' Looks up the remittance owner typed into txtSokinsaki and loads that owner's bank accounts into
' five combo boxes, and handles the editing events of the form's grids. When txtSokinsaki is
' validated, getSokinsakikouza runs only if the text differs from _beforeSokinsaki, which limits
' the database round trip to real changes. Grid RowsRemoved handlers recalculate totals and set
' _flgDirty plus a per-grid update flag. When _blnFirst is set, some of them also remove the
' linked row, at an index held in rowIndex, from other grids, which raises those grids' own
' RowsRemoved handlers. CellEnter handlers store colNo and rowNo, and the KeyPress handlers
' attached in EditingControlShowing read colNo to choose a character filter for the cell being
' edited.
Imports log4net
Imports System.Reflection
Imports System.Text

Partial Public Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs two queries and rebinds the five account combos. It is called from txtSokin_Validated
    ''' after _beforeSokinsaki has already been updated, so the catch block's reset of that field
    ''' lets the same owner text retry the lookup on the next validation.
    ''' </summary>
    Public Sub getSokinsakikouza()

        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim strSql As StringBuilder = New StringBuilder

        CommonMdl.CreateCustomLog(_log4netLogName)
        Try
            ' The owner query only confirms the owner exists and supplies OWNER_MEI for
            ' lblYanushi; rows with DFG other than 0 are treated as not found.
            strSql.Append("SELECT OWNER_ID,OWNER_MEI ")
            strSql.Append(" FROM M_OWNER")
            strSql.Append(" WHERE OWNER_ID = @OWNER_ID ")
            strSql.Append(" AND DFG = " & 0)

            Dim dsParam As DataTable = CommonMdl.CreateParamDataTable()
            ' The owner id goes in as a parameter taken straight from the text box and is not
            ' spliced into the SQL text; the same is done again for the account query.
            CommonMdl.AddParamDataTable(dsParam, "@OWNER_ID", SqlDbType.Int, txtSokinsaki.Text)


            Dim dtM_Owner As DataTable = CommonMdl.GetDataTable(strSql.ToString(), dsParam)
            ' mdlCommandTextWithParameters is read right after GetDataTable, so it logs the
            ' command that was just run.
            logger.Info(CommonMdl.mdlCommandTextWithParameters)
            ' When no owner row is found, the message is shown and every account combo is
            ' unbound, so no combo keeps the previous owner's accounts.
            If dtM_Owner.Rows.Count = 0 Then

                comMsg.DispMsg("E0100", _strDefaultFormText, txtSokinsaki.Text, "家主マスタ", "", "", "")
                txtSokinsaki.Focus()
                lblYanushi.Text = ""
                lblKoza.Text = ""
                cmbSokinsaki_kouza_seq.DataSource = Nothing
                cmbKoteiSokin.DataSource = Nothing
                cmbSokin1.DataSource = Nothing
                cmbSokin2.DataSource = Nothing
                cmbFraction_recording.DataSource = Nothing
            Else
                ' Only the first row is used; the owner id is matched with equality, so one row
                ' per id is expected.
                lblYanushi.Text = CStr(dtM_Owner.Rows.Item(0).Item("OWNER_MEI"))
                lblKoza.Text = ""

                ' 家主口座マスタから家主口座情報を取得する
                strSql.Clear()
                ' The all-NULL first SELECT adds an empty entry to every account combo, so a combo
                ' can show no account. Its NULL SEQ_NO is what makes the SelectionChangeCommitted
                ' handler blank lblKoza.
                strSql.Append("SELECT NULL AS MEISHO,NULL AS SEQ_NO,NULL AS BANK_MEI,NULL AS BRANCH_MEI,NULL AS KBN_MEI,NULL AS KOUZA_NO,NULL AS KOUZA_MEIGI ")
                strSql.Append("UNION ")
                ' MEISHO is built as SEQ_NO, a colon, then the bank, branch, kind, number and
                ' holder joined by spaces. For example, sequence 3 gives "3:BankX BranchY Kind
                ' 1234567 Holder", and cmbSokin_SelectionChangeCommitted later shows only the part
                ' after the colon.
                strSql.Append("SELECT CONCAT(SEQ_NO,':',BANK_MEI,' ',BRANCH_MEI,' ',KBN_MEI,' ',KOUZA_NO,' ',KOUZA_MEIGI) AS MEISHO ")
                strSql.Append(", SEQ_NO,BANK_MEI,BRANCH_MEI,KBN_MEI,KOUZA_NO,KOUZA_MEIGI ")
                strSql.Append(" FROM M_OWNER_KOUZA ")
                ' The account kind name comes from M_KBN rows whose KBN_KIND equals the @KBN_KIND
                ' parameter (24 below), joined on KOUZA_KIND = KBN_CD. An account with no matching
                ' kind row, or with no M_BANK row for its bank and branch codes, drops out of the
                ' list.
                strSql.Append(" , (SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND=@KBN_KIND AND DFG=" & 0 & ") AS CODE")
                strSql.Append(" , M_BANK")
                strSql.Append(" WHERE OWNER_ID = @OWNER_ID ")
                strSql.Append(" AND KOUZA_KIND = KBN_CD ")
                strSql.Append(" AND M_OWNER_KOUZA.BANK_CD = M_BANK.BANK_CD")
                strSql.Append(" AND M_OWNER_KOUZA.BRANCH_CD = M_BANK.BRANCH_CD")
                strSql.Append(" AND M_OWNER_KOUZA.DFG = " & 0)
                strSql.Append(" ORDER BY SEQ_NO ")

                dsParam = Nothing
                dsParam = CommonMdl.CreateParamDataTable()
                CommonMdl.AddParamDataTable(dsParam, "@OWNER_ID", SqlDbType.Int, txtSokinsaki.Text)
                ' KBN_KIND is fixed at 24 for this lookup; only the owner id varies between calls.
                CommonMdl.AddParamDataTable(dsParam, "@KBN_KIND", SqlDbType.SmallInt, 24)

                Dim dtM_Owner_Kouza As DataTable = CommonMdl.GetDataTable(strSql.ToString(), dsParam)
                logger.Info(CommonMdl.mdlCommandTextWithParameters)

                ' SEQ_NO is the value member, so SelectedValue is the account sequence number and
                ' is DBNull for the blank row.
                cmbSokinsaki_kouza_seq.DataSource = dtM_Owner_Kouza
                Me.cmbSokinsaki_kouza_seq.DisplayMember = "MEISHO"
                Me.cmbSokinsaki_kouza_seq.ValueMember = "SEQ_NO"

                ' 定額送金先口座
                Dim dtTeisinsaki_kouza_seq As DataTable = dtM_Owner_Kouza.Copy
                cmbKoteiSokin.DataSource = dtTeisinsaki_kouza_seq
                Me.cmbKoteiSokin.DisplayMember = "MEISHO"
                Me.cmbKoteiSokin.ValueMember = "SEQ_NO"

                ' 送金先口座1
                Dim dtSokinsaki_kouza_seq1 As DataTable = dtM_Owner_Kouza.Copy
                cmbSokin1.DataSource = dtSokinsaki_kouza_seq1
                Me.cmbSokin1.DisplayMember = "MEISHO"
                Me.cmbSokin1.ValueMember = "SEQ_NO"

                ' 送金先口座2
                Dim dtSokinsaki_kouza_seq2 As DataTable = dtM_Owner_Kouza.Copy
                cmbSokin2.DataSource = dtSokinsaki_kouza_seq2
                Me.cmbSokin2.DisplayMember = "MEISHO"
                Me.cmbSokin2.ValueMember = "SEQ_NO"

                ' 件数按分記録先
                Dim dtFraction_recording As DataTable = dtM_Owner_Kouza.Copy
                Me.cmbFraction_recording.DataSource = dtFraction_recording
                Me.cmbFraction_recording.DisplayMember = "MEISHO"
                Me.cmbFraction_recording.ValueMember = "SEQ_NO"
            End If

        Catch ex As Exception
            ' Any failure in either query or in binding ends here. The combos keep whatever they
            ' were bound to before, and only the message and log record the error.
            comMsg.DispMsg("E0028", _strDefaultFormText, "家主口座情報の取得", "", "", "", "")
            ' Clearing the remembered owner text makes the next validation of the same text call
            ' getSokinsakikouza again instead of skipping it as unchanged.
            _beforeSokinsaki = ""
            logger.Error(ex.StackTrace)
        End Try
    End Sub
    ''' <summary>
    ''' Acts only when _isValidationFailed is False, so text rejected during validation leaves the
    ''' dependent controls untouched.
    ''' </summary>
    Private Sub txtSokin_Validated(sender As Object, e As EventArgs) Handles txtSokinsaki.Validated
        Dim cCom As CommonControl = New CommonControl()

        'バリデーションが成功の場合
        If Not _isValidationFailed Then
            'チェック
            If Not String.IsNullOrWhiteSpace(txtSokinsaki.Text) Then
                cmbSokinsaki_kouza_seq.Enabled = True
                chkShitei_koza_sokin_kbn.Enabled = True
                ' The reload and the clearing of account labels and amounts happen only when the
                ' owner text actually changed. Revalidating the same owner keeps the user's
                ' selections. The field is set before the call so the catch block in
                ' getSokinsakikouza can reset it.
                If Not _beforeSokinsaki = txtSokinsaki.Text Then
                    _beforeSokinsaki = txtSokinsaki.Text
                    getSokinsakikouza()
                    ' These labels and amount boxes describe accounts of the previous owner, so
                    ' they are blanked after the combos are rebound.
                    lblKoza.Text = ""
                    lblKoteiKoza.Text = ""
                    txtSokin.Text = ""
                    txtSokin1.Text = ""
                    lblKoza1.Text = ""
                    txtSokin2.Text = ""
                    lblKoza2.Text = ""
                End If
                ' This runs on every validation with a non-blank owner, whether or not the owner
                ' changed, so the enabled state always follows the checkbox.
                If chkShitei_koza_sokin_kbn.Checked Then
                    chgEnable(True)
                Else
                    ' 選択
                    chgEnable(False)
                End If
            Else
                'クリア
                _beforeSokinsaki = ""
                lblYanushi.Text = ""
                cmbSokinsaki_kouza_seq.Enabled = False
                cmbSokinsaki_kouza_seq.DataSource = Nothing
                lblKoza.Text = ""
                chkShitei_koza_sokin_kbn.Enabled = False
                cmbKoteiSokin.DataSource = Nothing
                lblKoteiKoza.Text = ""
                txtSokin.Text = ""
                cmbSokin1.DataSource = Nothing
                txtSokin1.Text = ""
                lblKoza1.Text = ""
                cmbSokin2.DataSource = Nothing
                txtSokin2.Text = ""
                lblKoza2.Text = ""
                cmbFraction_recording.DataSource = Nothing
                chgEnable(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills lblKoza from the display text rather than from the data row, so it depends on the
    ''' "SEQ_NO:" prefix built into MEISHO by getSokinsakikouza.
    ''' </summary>
    Private Sub cmbSokin_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmbSokinsaki_kouza_seq.SelectionChangeCommitted
        ' コンボボックスの選択した「口座番号」の取得
        If Not IsNothing(cmbSokinsaki_kouza_seq.SelectedValue.ToString()) Then
            ' The blank first row has a DBNull SEQ_NO, whose string form is empty, so it takes the
            ' branch that clears the label.
            If Not String.IsNullOrWhiteSpace(cmbSokinsaki_kouza_seq.SelectedValue.ToString()) Then
                ' IndexOf finds the first colon and Substring keeps everything after it. "3:BankX
                ' BranchY" becomes "BankX BranchY". With no colon, IndexOf returns -1, so the
                ' whole text is kept.
                lblKoza.Text = cmbSokinsaki_kouza_seq.Text.Substring(cmbSokinsaki_kouza_seq.Text.IndexOf(":") + 1)
            Else
                lblKoza.Text = ""
            End If
        Else
            lblKoza.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' The search popup is shown modeless with Show, and setting Me.Enabled to False is what blocks
    ''' input to this form meanwhile. This form stays disabled until some other code sets Enabled
    ''' back to True.
    ''' </summary>
    Private Sub btnHosho_Click(sender As Object, e As EventArgs) Handles btnHosho.Click
        '補償会社検索画面（ポップアップ）表示
        Dim f As New frmHoshokaish_kensaku(Me, -1)
        f.Owner = Me
        f.Show()
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' After recalculating totals, the row just removed here is also removed, at the indexes stored
    ''' in rowIndex, from dgvTougetsu, dgvJikaiMaitsuki and dgvMaitsuki. Each of those removals
    ''' raises that grid's own RowsRemoved handler, which sets its dirty and update flags and, for
    ''' the first two, recalculates their totals.
    ''' </summary>
    Private Sub dgvYokutsuki_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles dgvYokutsuki.RowsRemoved
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            '合計値を計算
            calc_dgvYokutsuki()

            _flgDirty = True
            _blnUpdgvYokutsuki = True
            ' A negative index means there is no linked row in that grid. Mirroring also requires
            ' _blnFirst to be True, so removals made while it is False affect this grid only. An
            ' exception from RemoveAt is logged, and the later removals in this block are skipped.
            If rowIndex(0) >= 0 And _blnFirst = True Then
                dgvTougetsu.Rows.RemoveAt(rowIndex(0))
            End If
            If rowIndex(1) >= 0 And _blnFirst = True Then
                dgvJikaiMaitsuki.Rows.RemoveAt(rowIndex(1))
            End If
            If rowIndex(2) >= 0 And _blnFirst = True Then
                dgvMaitsuki.Rows.RemoveAt(rowIndex(2))
            End If
        Catch ex As Exception
            logger.Error(ex.StackTrace)
        End Try

    End Sub

    Private Sub dgvTougetsu_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles dgvTougetsu.RowsRemoved
        '合計値を計算
        calc_dgvTougetsu()

        _flgDirty = True
        _blnUpdgvTougetsu = True
    End Sub

    Private Sub dgvKeiyakusha_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles dgvKeiyakusha.RowsRemoved
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' 契約情報／更新料
        Dim dgv As DataGridView
        ' The linked row lives in dgvKoshin in renewal mode (_isKyRenew) and in dgvKeiyaku
        ' otherwise. Only the grid chosen here is changed.
        If _isKyRenew Then
            dgv = dgvKoshin
        Else
            dgv = dgvKeiyaku
        End If
        Try
            '合計値を計算
            calc_dgvKeiyakusha()

            _flgDirty = True
            _blnUpdgvKeiyakusha = True
            ' Removing from the chosen grid raises its RowsRemoved handler, which marks that grid
            ' as updated too.
            If rowIndex(0) >= 0 And _blnFirst = True Then
                dgv.Rows.RemoveAt(rowIndex(0))
            End If
        Catch ex As Exception
            logger.Error(ex.StackTrace)
        End Try
    End Sub

    Private Sub dgvGyosha_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles dgvGyosha.RowsRemoved
        '合計値を計算
        calc_dgvGyosha()

        _flgDirty = True
        _blnUpdgvGyosha = True
    End Sub

    Private Sub dgvJikai_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles dgvJikai.RowsRemoved
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            '合計値を計算
            calc_dgvJikai()

            _flgDirty = True
            _blnUpdgvJikai = True
            ' Keeps dgvKoshin in step with dgvJikai, using the same rowIndex(0) and _blnFirst
            ' guard as the other mirrored removals.
            If rowIndex(0) >= 0 And _blnFirst = True Then
                dgvKoshin.Rows.RemoveAt(rowIndex(0))
            End If
        Catch ex As Exception
            logger.Error(ex.StackTrace)
        End Try
    End Sub

    Private Sub dgvJikaiMaitsuki_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles dgvJikaiMaitsuki.RowsRemoved
        '合計値を計算
        calc_dgvJikaiMaitsuki()

        _flgDirty = True
        _blnUpdgvJikaiMaitsuki = True
    End Sub

    ''' <summary>
    ''' This grid and the ones below have no totals to recompute, so a removal only marks the form
    ''' dirty and flags the grid for update.
    ''' </summary>
    Private Sub dgvMaitsuki_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles dgvMaitsuki.RowsRemoved
        _flgDirty = True
        _blnUpdgvMaitsuki = True
    End Sub

    Private Sub dgvKeiyaku_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles dgvKeiyaku.RowsRemoved
        _flgDirty = True
        _blnUpdgvKeiyaku = True
    End Sub

    Private Sub dgvKoshin_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles dgvKoshin.RowsRemoved
        _flgDirty = True
        _blnUpdgvKoshin = True
    End Sub

    Private Sub dgvMaitsuki_koujo_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles dgvMaitsuki_koujo.RowsRemoved
        _flgDirty = True
        _blnUpdgvMaitsuki_koujo = True
    End Sub

    Private Sub dgvKeiyaku_koujo_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles dgvKeiyaku_koujo.RowsRemoved
        _flgDirty = True
        _blnUpdgvKeiyaku_koujo = True
    End Sub

    Private Sub dgvKoshin_koujo_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles dgvKoshin_koujo.RowsRemoved
        _flgDirty = True
        _blnUpdgvKoshin_koujo = True
    End Sub

    Private Sub btnTantou_Click(sender As Object, e As EventArgs) Handles btnTantou.Click
        '担当者検索画面（ポップアップ）表示
        Dim f As New frmUser(Me, 0, 1, -1)
        f.Owner = Me
        f.Show()
        Me.Enabled = False
    End Sub

    Private Sub btnTantou2_Click(sender As Object, e As EventArgs) Handles btnTantou2.Click
        '担当者検索画面（ポップアップ）表示(社宅管理)
        Dim f As New frmUser(Me, 0, 2, -1)
        f.Owner = Me
        f.Show()
        Me.Enabled = False
    End Sub

    Private Sub dgvMaitsuki_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMaitsuki.CellEnter
        ' colNo and rowNo are shared by every grid. They hold the cell most recently entered in
        ' any of them, and the KeyPress handlers rely on them because the editing control's
        ' KeyPress does not say which column it is in.
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        '指定された列かを判定
        Select Case e.ColumnIndex
            ' Disabling the IME for the start and end month columns keeps typing in direct input
            ' mode, so characters reach the KeyPress filter unconverted.
            Case 1, 2 '請求開始/終了月
                dgvMaitsuki.ImeMode = Windows.Forms.ImeMode.Disable
        End Select
    End Sub

    Private Sub dgvKeiyaku_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKeiyaku.CellEnter
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        '指定された列かを判定
        Select Case e.ColumnIndex
            Case 1, 2 '請求開始/終了月
                dgvKeiyaku.ImeMode = Windows.Forms.ImeMode.Disable
        End Select
    End Sub

    Private Sub dgvKoshin_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKoshin.CellEnter
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        '指定された列かを判定
        Select Case e.ColumnIndex
            Case 1, 2 '請求開始/終了月
                dgvKoshin.ImeMode = Windows.Forms.ImeMode.Disable
        End Select
    End Sub

    Private Sub dgvYokutsuki_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvYokutsuki.CellEnter
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        '指定された列かを判定
        Select Case e.ColumnIndex
            Case 1, 4, 7
                dgvYokutsuki.ImeMode = Windows.Forms.ImeMode.Disable
        End Select

        'クリック時の処理
        dgvYokutsuki_CellClick(sender, e)

    End Sub

    Private Sub dgvTougetsu_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvTougetsu.CellEnter
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        '指定された列かを判定
        Select Case e.ColumnIndex
            Case 1, 4, 7, 13, 14
                dgvTougetsu.ImeMode = Windows.Forms.ImeMode.Disable
            ' Column 15 is a free-text column, so the IME is switched on there while the numeric
            ' columns keep it disabled.
            Case 15
                dgvTougetsu.ImeMode = Windows.Forms.ImeMode.On
        End Select
    End Sub

    Private Sub dgvKeiyakusha_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKeiyakusha.CellEnter
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        '指定された列かを判定
        Select Case e.ColumnIndex
            Case 1, 4, 7, 8

                dgvKeiyakusha.ImeMode = Windows.Forms.ImeMode.Disable
            ' Column 13 is the one whose keystrokes go to TextBox_KeyPress rather than a numeric
            ' filter, so the IME is turned on for it.
            Case 13
                dgvKeiyakusha.ImeMode = Windows.Forms.ImeMode.On
        End Select
    End Sub

    Private Sub dgvGyosha_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvGyosha.CellEnter
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        '指定された列かを判定
        Select Case e.ColumnIndex
            Case 1, 4, 7 '請求開始日
                dgvGyosha.ImeMode = Windows.Forms.ImeMode.Disable
        End Select
    End Sub

    Private Sub dgvJikai_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvJikai.CellEnter
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        '指定された列かを判定
        Select Case e.ColumnIndex
            Case 1, 4, 7, 8 '請求開始月
                dgvJikai.ImeMode = Windows.Forms.ImeMode.Disable
        End Select
    End Sub

    Private Sub dgvJikaiMaitsuki_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvJikaiMaitsuki.CellEnter
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        '指定された列かを判定
        Select Case e.ColumnIndex
            Case 1, 4, 7 '請求開始月
                dgvJikaiMaitsuki.ImeMode = Windows.Forms.ImeMode.Disable
        End Select
    End Sub

    ''' <summary>
    ''' A DataGridView reuses one editing control for all its text cells, so this event can fire
    ''' many times for the same control. Calling RemoveHandler first keeps exactly one KeyPress
    ''' subscription. TextEditCtrl is shared by dgvMaitsuki, dgvKeiyaku and dgvKoshin, which all use
    ''' TextEditCtrl_KeyPress.
    ''' </summary>
    Private Sub dgvMaitsuki_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvMaitsuki.EditingControlShowing
        'イベントのソースが DataGridViewTextBoxEditingControlの場合
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            'ソースをキャスト
            TextEditCtrl = CType(e.Control, DataGridViewTextBoxEditingControl)
            RemoveHandler TextEditCtrl.KeyPress, AddressOf TextEditCtrl_KeyPress
            'イベント追加
            AddHandler TextEditCtrl.KeyPress, AddressOf TextEditCtrl_KeyPress
        End If
    End Sub

    Private Sub dgvKeiyaku_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvKeiyaku.EditingControlShowing
        'イベントのソースが DataGridViewTextBoxEditingControlの場合
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            'ソースをキャスト
            TextEditCtrl = CType(e.Control, DataGridViewTextBoxEditingControl)
            RemoveHandler TextEditCtrl.KeyPress, AddressOf TextEditCtrl_KeyPress
            'イベント追加
            AddHandler TextEditCtrl.KeyPress, AddressOf TextEditCtrl_KeyPress
        End If
    End Sub

    Private Sub dgvKoshin_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvKoshin.EditingControlShowing
        'イベントのソースが DataGridViewTextBoxEditingControlの場合
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            'ソースをキャスト
            TextEditCtrl = CType(e.Control, DataGridViewTextBoxEditingControl)
            RemoveHandler TextEditCtrl.KeyPress, AddressOf TextEditCtrl_KeyPress
            'イベント追加
            AddHandler TextEditCtrl.KeyPress, AddressOf TextEditCtrl_KeyPress
        End If
    End Sub

    Private Sub dgvYokutsuki_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvYokutsuki.EditingControlShowing
        'イベントのソースが DataGridViewTextBoxEditingControlの場合
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            'ソースをキャスト
            TextEditCtrl_dgvYokutsuki = CType(e.Control, DataGridViewTextBoxEditingControl)
            'イベント追加
            AddHandler TextEditCtrl_dgvYokutsuki.KeyPress, AddressOf TextEditCtrl_dgvYokutsuki_KeyPress
        End If
    End Sub

    Private Sub dgvTougetsu_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvTougetsu.EditingControlShowing
        'イベントのソースが DataGridViewTextBoxEditingControlの場合
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            'ソースをキャスト
            TextEditCtrl_dgvTougetsu = CType(e.Control, DataGridViewTextBoxEditingControl)
            'イベント追加
            AddHandler TextEditCtrl_dgvTougetsu.KeyPress, AddressOf TextEditCtrl_dgvTougetsu_KeyPress
        End If
    End Sub

    Private Sub dgvKeiyakusha_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvKeiyakusha.EditingControlShowing
        'イベントのソースが DataGridViewTextBoxEditingControlの場合
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            'ソースをキャスト
            TextEditCtrl_dgvKeiyakusha = CType(e.Control, DataGridViewTextBoxEditingControl)
            'イベント追加
            AddHandler TextEditCtrl_dgvKeiyakusha.KeyPress, AddressOf TextEditCtrl_dgvKeiyakusha_KeyPress
        End If
    End Sub

    Private Sub dgvGyosha_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvGyosha.EditingControlShowing
        'イベントのソースが DataGridViewTextBoxEditingControlの場合
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            'ソースをキャスト
            TextEditCtrl_dgvGyosha = CType(e.Control, DataGridViewTextBoxEditingControl)
            'イベント追加
            AddHandler TextEditCtrl_dgvGyosha.KeyPress, AddressOf TextEditCtrl_dgvGyosha_KeyPress
        End If
    End Sub

    Private Sub dgvJikai_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvJikai.EditingControlShowing
        'イベントのソースが DataGridViewTextBoxEditingControlの場合
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            'ソースをキャスト
            TextEditCtrl_dgvJikai = CType(e.Control, DataGridViewTextBoxEditingControl)
            'イベント追加
            AddHandler TextEditCtrl_dgvJikai.KeyPress, AddressOf TextEditCtrl_dgvJikai_KeyPress
        End If
    End Sub

    Private Sub dgvJikaiMaitsuki_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvJikaiMaitsuki.EditingControlShowing
        'イベントのソースが DataGridViewTextBoxEditingControlの場合
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            'ソースをキャスト
            TextEditCtrl_dgvJikaiMaitsuki = CType(e.Control, DataGridViewTextBoxEditingControl)
            'イベント追加
            AddHandler TextEditCtrl_dgvJikaiMaitsuki.KeyPress, AddressOf TextEditCtrl_dgvJikaiMaitsuki_KeyPress
        End If
    End Sub

    ''' <summary>
    ''' Only columns 1 and 2 are filtered, and colNo must already have been set by the grid's
    ''' CellEnter handler. Keys typed in any other column pass through unchanged.
    ''' </summary>
    Private Sub TextEditCtrl_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        '指定された列かを判定
        Select Case colNo
            Case 1, 2
                Call NumericHyphenDotText_KeyPress(sender, e)
        End Select
    End Sub

    Private Sub TextEditCtrl_dgvKys_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        '指定された列かを判定
        Select Case colNo
            Case 0
                Call NumericText_KeyPress(sender, e)
        End Select
    End Sub

    Private Sub TextEditCtrl_dgvYokutsuki_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        '指定された列かを判定
        Select Case colNo
            Case 1, 4, 7
                Call NumericText_KeyPress(sender, e)
        End Select
    End Sub

    Private Sub TextEditCtrl_dgvTougetsu_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        '指定された列かを判定
        Select Case colNo
            Case 1, 4, 7, 13, 14
                Call NumericText_KeyPress(sender, e)
        End Select
    End Sub

    Private Sub TextEditCtrl_dgvKeiyakusha_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        '指定された列かを判定
        Select Case colNo
            ' Within dgvKeiyakusha, columns 1, 4 and 8 accept plain numbers, column 7 also allows
            ' a dot, and column 13 uses the general TextBox filter. These match the IME settings
            ' in dgvKeiyakusha_CellEnter.
            Case 1, 4, 8 '保証期間始期-終期
                Call NumericText_KeyPress(sender, e)
            Case 7 '保証内容
                Call NumericDotText_KeyPress(sender, e)
            Case 13 '保証料期間
                Call TextBox_KeyPress(sender, e)
        End Select
    End Sub

    Private Sub TextEditCtrl_dgvGyosha_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        '指定された列かを判定
        Select Case colNo
            Case 1, 4, 7 '請求開始日
                Call NumericText_KeyPress(sender, e)
        End Select
    End Sub

    Private Sub TextEditCtrl_dgvJikai_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        '指定された列かを判定
        Select Case colNo
            Case 1, 4, 8
                Call NumericText_KeyPress(sender, e)
            ' Column 7 of dgvJikai uses the filter that also allows a dot, while columns 1, 4 and
            ' 8 use the plain numeric filter.
            Case 7 '保険金額
                Call NumericDotText_KeyPress(sender, e)
        End Select
    End Sub

    Private Sub TextEditCtrl_dgvJikaiMaitsuki_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        '指定された列かを判定
        Select Case colNo
            Case 1, 4, 7 '請求開始月
                Call NumericText_KeyPress(sender, e)
        End Select
    End Sub

    Private Sub TextEditCtrl_dgvMaitsuki_koujo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        '指定された列かを判定
        Select Case colNo
            Case 1, 4
                Call NumericText_KeyPress(sender, e)
        End Select
    End Sub

    ''' <summary>
    ''' Turns a grid or database value into a string and treats missing values as zero. DBNull gives
    ''' "0", Nothing gives "0", "   " gives "0", and 1500 gives "1500".
    ''' </summary>
    Private Function retValue(pVal As Object) As String
        ' DBNull is replaced before any CStr call, because CStr throws on DBNull.Value.
        If pVal Is DBNull.Value Then
            pVal = 0
        End If

        If IsNothing(pVal) Then
            pVal = 0
        End If

        ' Once DBNull and Nothing have been replaced, CStr can be applied safely. An empty or
        ' whitespace-only string is the last case turned into 0.
        If String.IsNullOrWhiteSpace(CStr(pVal)) Then
            pVal = 0
        End If
        retValue = CStr(pVal)
    End Function

End Class
