' Sets up the contract-holder entry form and loads a record into it for insert, update or delete
' mode. SetEvent attaches key filters and change tracking. ControlsChanged turns later edits into
' a general dirty flag plus per-section flags for the accounts and the titles grid. SetIns, SetUpd
' and SetDel each call Init first. SetUpd and SetDel then copy _KYS_ID into txtKYS_ID, because
' GetKYS reads that text as its @KYS_ID parameter. GetKYS runs three queries in order (M_KYS, then
' M_KYS_KOUZA, then M_KYS_SHOUGOU), all sharing one parameter table, and hands the rows to
' DispKYS, DispKYSKouza and the titles grid.
Imports System.Text
Imports log4net

Partial Public Class frmKYSEnt
    Inherits Form

#Region "フォームイベント"

    ''' <summary>
    ''' コントロールにイベント設定
    ''' </summary>
    ''' <param name="Controls"></param>
    Private Sub SetEvent(Controls As Object)
        ' Controls is late-bound, so each item of whatever collection is passed is cast to Control
        ' and only that collection's own items are visited. A MaskedTextBox is not a TextBox, so
        ' it gets only the TextChanged handler at the end of the loop, with no key filter.
        For Each ctl As Control In Controls
            If TypeOf ctl Is TextBox Then
                ' The name checks run in order and the first match wins. For example,
                ' txtMOBILE_MAIL contains "MAIL" and so gets the general filter even though it
                ' also contains "MOBILE", while txtKINMU_TEL1 gets the digits-and-hyphen filter.
                ' Any other IME-disabled box accepts digits only.
                If CType(ctl, TextBox).ImeMode = ImeMode.Disable Then
                    If CType(ctl, TextBox).Name.Contains("MAIL") Then
                        AddHandler CType(ctl, TextBox).KeyPress, AddressOf TextBox_KeyPress
                    ElseIf CType(ctl, TextBox).Name.Contains("POST_CD") Or
                           CType(ctl, TextBox).Name.Contains("TEL") Or
                           CType(ctl, TextBox).Name.Contains("FAX") Or
                           CType(ctl, TextBox).Name.Contains("MOBILE") Then
                        AddHandler CType(ctl, TextBox).KeyPress, AddressOf NumericHyphenText_KeyPress
                    Else
                        AddHandler CType(ctl, TextBox).KeyPress, AddressOf NumericText_KeyPress
                    End If
                Else
                    AddHandler CType(ctl, TextBox).KeyPress, AddressOf TextBox_KeyPress
                End If
                ' Every TextBox is tracked for changes, whichever key filter it received above.
                AddHandler CType(ctl, TextBox).TextChanged, AddressOf ControlsChanged
            End If
            If TypeOf ctl Is ComboBox Then AddHandler CType(ctl, ComboBox).SelectedValueChanged, AddressOf ControlsChanged
            If TypeOf ctl Is DataGridView Then AddHandler CType(ctl, DataGridView).CellValueChanged, AddressOf ControlsChanged
            If TypeOf ctl Is CustomDataGridView Then AddHandler CType(ctl, CustomDataGridView).CellValueChanged, AddressOf ControlsChanged
            ' KeyDown on the date picker also marks the form dirty. Its KeyEventArgs is accepted
            ' by the EventArgs parameter of ControlsChanged.
            If TypeOf ctl Is NullableDateTimePicker2 Then
                AddHandler CType(ctl, NullableDateTimePicker2).ValueChanged, AddressOf ControlsChanged
                AddHandler CType(ctl, NullableDateTimePicker2).KeyDown, AddressOf ControlsChanged
            End If
            If TypeOf ctl Is RadioButton Then AddHandler CType(ctl, RadioButton).CheckedChanged, AddressOf ControlsChanged
            If TypeOf ctl Is MaskedTextBox Then AddHandler CType(ctl, MaskedTextBox).TextChanged, AddressOf ControlsChanged
        Next
    End Sub

    ''' <summary>
    ''' フォームのKeyDownイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FrmKYSEnt_KeyDown(sender As Object, e As KeyEventArgs)

        '(SHIFT+)TABキーで項目移動を可能にする
        Dim ctl As Control = ActiveControl
        ' When no control is active, s stays empty, so Enter still moves focus.
        Dim s As String = ""
        If ctl IsNot Nothing Then
            s = ctl.ToString
        End If
        ' When the active control's text mentions a grid, Enter is left alone so the grid keeps
        ' its own Enter behaviour.
        If Not (s.Contains("DataGridView") Or s.Contains("dgv")) Then
            If e.KeyCode = Keys.Enter Then
                ' Enter moves to the next control and Shift+Enter to the previous one. Handled
                ' stops any further default Enter handling.
                ProcessTabKey(Not e.Shift)
                e.Handled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each keystroke creates a new Common instance and delegates the filtering to it. The two
    ''' handlers below work the same way with other filters.
    ''' </summary>
    Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim cm As New Common
        cm.TextBox_KeyPress(sender, e)
    End Sub

    Private Sub NumericText_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim cm As New Common
        cm.NumericText_KeyPress(sender, e)
    End Sub

    Private Sub NumericHyphenText_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim cm As New Common
        cm.NumericHyphenText_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' 操作可能な処理を設定する
    ''' </summary>
    Private Sub SosaKengen()

        Dim cm As New Common

        ' Without the KEIYAKUSHA_02 permission, every control found by GetAllControls whose name
        ' contains "btn" is disabled.
        If Not cm.isSosakengen(sLoginInfo.LoginUserID, "KEIYAKUSHA_02") Then
            For Each ctl As Control In cm.GetAllControls(Me)
                If ctl.Name.Contains("btn") Then
                    ctl.Enabled = False
                End If
            Next
        End If

        ' The end button is re-enabled unconditionally, so the form can still be closed after the
        ' loop above has disabled it.
        btnEnd.Enabled = True

    End Sub

    ''' <summary>
    ''' コンボボックアイテムの設定
    ''' </summary>
    Private Sub SetCmb()
        ' Combos given the same number receive the same list. 50 feeds both phone-type combos, 24
        ' both account-kind combos, and 51 and 52 the mail and send-to types.
        Common.SetComboBox.SetCmbKeisho(cmbKYS_Keisho)     '敬称
        Common.SetComboBox.SetCmbKbn(cmbP_TelKbn, False, 50, 0)          '代表電話区分
        Common.SetComboBox.SetCmbKbn(cmbP_MailKbn, False, 51, 0)
        Common.SetComboBox.SetCmbKeisho(cmbRenrakuKeisho)  '連絡敬称
        Common.SetComboBox.SetCmbKbn(cmbRenraku_P_TelKbn, False, 50, 0)  '連絡代表電話区分
        Common.SetComboBox.SetCmbKeisho(cmbSofuKeisho)     '送付先敬称
        Common.SetComboBox.SetCmbKbn(cmbSofuKbn, True, 52, 0) '送付先区分
        '口座種類
        Common.SetComboBox.SetCmbKbn(cmbKouzaKIND_F, True, 24, 0)
        Common.SetComboBox.SetCmbKbn(cmbKouzaKIND_R, True, 24, 0)
    End Sub

#End Region

#Region "その他のイベント"

    ''' <summary>
    ''' コントロールの値が変わったらフラグを更新
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ControlsChanged(sender As Object, e As EventArgs)
        ' Any tracked change marks the form dirty. Only account and titles-grid changes also set a
        ' section flag.
        _flgDirty = True

        Dim ctlName As String

        ' sender.name is resolved late-bound, so the sender must expose a Name member.
        ctlName = sender.name.ToString

        '契約者口座
        If ctlName.Contains("txtBANK_CD") OrElse
            ctlName.Contains("txtBRANCH_CD") OrElse
            ctlName.Contains("cmbKouza") OrElse
            ctlName.Contains("txtKOUZA_") OrElse
            ctlName.Contains("txtYUCHO_") Then
            _blnUpdKYSKouza = True
            Exit Sub
        End If

        '契約者称号DGV
        If ctlName.Contains("dgvKYSShougouList") Then
            _blnUpdKYSShougou = True
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' コントロール初期化
    ''' </summary>
    Private Sub Init()
        ' Branches are tested in order and the first name match wins, so any name containing "lbl"
        ' or "txt" is blanked by the first branch.
        Dim cm As New Common
        For Each ctl As Control In cm.GetAllControls(Me)
            If ctl.Name.Contains("lbl") Or ctl.Name.Contains("txt") Then
                ' "" rather than Nothing: Mono's MaskedTextBox (the postal codes) throws on a Nothing text.
                ctl.Text = ""
            ElseIf ctl.Name.Contains("cmb") Then
                ' Setting SelectedIndex to 0 needs at least one item, so the combos must already
                ' be filled (SetCmb does this). A control whose name contains "cmb" must also be a
                ' ComboBox, or the cast throws.
                CType(ctl, ComboBox).SelectedIndex = 0
                ' Clear removes child controls only. It does not remove combo items or a grid's
                ' DataSource.
                ctl.Controls.Clear()
            ElseIf ctl.Name.Contains("dgv") Then
                ctl.Controls.Clear()
            ElseIf ctl.Name.Contains("grpKYS_KBN") Then
                optKojin.Checked = True
            ElseIf ctl.Name.Contains("grpGENDER") Then
                optMen.Checked = True
            ElseIf ctl.Name.Contains("lblAge") Then
                lblAge.Text = String.Empty
            End If

        Next
    End Sub

#End Region

#Region "登録モード"

    ''' <summary>
    ''' 登録モードでコントロールをセット
    ''' </summary>
    ''' <returns></returns>
    Private Function SetIns() As Boolean

        Try
            Me.Text = "契約者入力(登録)"
            _strDefaultFormText = "契約者入力(登録)"

            '初期化
            Init()

            ' Only when opened from frmKeiyakuEnt does the guarantee panel stay usable. With no
            ' entries in _dicKYSHosho its update and delete buttons are disabled; otherwise the
            ' entries are loaded. Any other caller gets pnlBottom disabled.
            If _frm.Name = NameOf(frmKeiyakuEnt) Then
                If _dicKYSHosho.Count = 0 Then
                    btnUpd_Hosho.Enabled = False
                    btnDel_Hosho.Enabled = False
                Else
                    GetKYS_HOSHO()
                End If
            Else
                pnlBottom.Enabled = False
            End If

            ' No account is loaded on insert, so branch entry and branch search start disabled for
            ' both accounts. This matches what DispKYSKouza does when a bank code is empty. The
            ' form ends on tabBase.
            tabMain.SelectedTab = tabKouza
            txtBRANCH_CD_F.Enabled = False
            btnBranchSerach_F.Enabled = False
            txtBRANCH_CD_R.Enabled = False
            btnBranchSerach_R.Enabled = False
            tabMain.SelectedTab = tabBase

            txtKYS_ID.Focus()

            Return True

        Catch ex As Exception
            ' Any failure is shown to the user and its stack trace is logged under this method's
            ' name. The caller receives False.
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(Reflection.MethodInfo.GetCurrentMethod.Name).Error(ex.StackTrace)
            Return False
        End Try

    End Function

#End Region

#Region "更新モード"

    ''' <summary>
    ''' 更新モードでコントロールをセット
    ''' </summary>
    ''' <returns></returns>
    Private Function SetUpd() As Boolean

        Try
            Me.Text = "契約者入力(更新)"
            _strDefaultFormText = "契約者入力(更新)"

            '初期化
            Init()
            '契約者開放時にスタッフ入力内でも開放できるように契約者を変更するとKYS_IDが設定されるタイミングが異なる
            txtKYS_ID.Text = _KYS_ID

            Dim blnBool As Boolean
            blnBool = GetKYS()

            ' The guarantee data is fetched only if the contract-holder load succeeded, so the
            ' first failure ends the chain.
            If blnBool Then
                blnBool = GetKYS_HOSHO()
            End If

            '契約者情報と契約者保証情報がtrueの場合取得成功
            If blnBool Then
                ' Filling the controls can raise the handlers SetEvent attached, so all three
                ' flags are cleared only after a complete load. On failure they keep whatever the
                ' load set.
                _flgDirty = False
                _blnUpdKYSKouza = False
                _blnUpdKYSShougou = False
            Else
                Return False
            End If

            txtKYS_ID.Focus()

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(Reflection.MethodInfo.GetCurrentMethod.Name).Error(ex.StackTrace)
            Return False
        End Try

    End Function

#End Region

#Region "削除モード"

    ''' <summary>
    ''' 削除モードでコントロールをセット
    ''' </summary>
    ''' <returns></returns>
    Private Function SetDel() As Boolean

        Try
            Me.Text = "契約者入力(削除)"
            _strDefaultFormText = "契約者入力(削除)"

            '初期化
            Init()
            '契約者開放時にスタッフ入力内でも開放できるように契約者を変更するとKYS_IDが設定されるタイミングが異なる
            txtKYS_ID.Text = _KYS_ID

            ' Unlike SetUpd, neither load result affects the return value. The form still turns
            ' read-only and SetDel returns True.
            If GetKYS() Then
                GetKYS_HOSHO()
            End If

            'すべてのコントロールの使用不可
            Dim cm As New Common
            For Each ctl As Control In cm.GetAllControls(Me)
                ' Every control is disabled except names containing "tab", "btnExc" or "btnEnd",
                ' so pages can still be switched and the execute and end buttons remain.
                If Not (ctl.Name.Contains("tab") Or ctl.Name.Contains("btnExc") Or ctl.Name.Contains("btnEnd")) Then
                    ctl.Enabled = False
                End If
            Next

            tabMain.SelectedTab = tabBase

            txtKYS_ID.Focus()

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(Reflection.MethodInfo.GetCurrentMethod.Name).Error(ex.StackTrace)
            Return False
        End Try

    End Function

#End Region

#Region "データ取得"

    ''' <summary>
    ''' 契約者情報(M_KYS,M_KYS_KOUZA,M_KYS_SHOUGOU)取得
    ''' </summary>
    ''' <returns></returns>
    Private Function GetKYS() As Boolean

        Dim cm As New CommonMsg
        Dim cf As New CommonFormat
        Dim logger As ILog = LogManager.GetLogger(Reflection.MethodInfo.GetCurrentMethod.Name)

        ' Any exception in the three queries shows E0028, logs the stack trace, restores the
        ' cursor and returns False.
        Try
            '契約者情報(M_KYS)
            Dim sbSql As New StringBuilder
            Dim dt As New DataTable
            Dim dtKYS As New DataTable

            sbSql.Append("SELECT a.*, b.FURIKAE_INFO_MEI")
            sbSql.Append(" FROM M_KYS a")
            sbSql.Append("  LEFT JOIN M_FURIKAE_INFO b ON a.FURIKAE_INFO_ID = b.FURIKAE_INFO_ID")
            sbSql.Append(" WHERE a.KYS_ID = @KYS_ID")
            ' Only rows with DFG 0 are read. The same filter is used for the accounts and titles
            ' below.
            sbSql.Append("  AND a.DFG = " & 0)

            dt = CreateParamDataTable()
            ' This parameter table is reused unchanged by the account and title queries, so all
            ' three read the same KYS_ID.
            AddParamDataTable(dt, "@KYS_ID", SqlDbType.Int, txtKYS_ID.Text)
            dtKYS = GetDataTable(sbSql.ToString, dt)
            logger.Info(mdlCommandTextWithParameters)

            ' A missing master row stops the load before any control is filled from it.
            If dtKYS.Rows.Count = 0 Then
                cm.DispMsg("E0022", _strDefaultFormText, "契約者マスタ", "", "", "", "")
                Return False
            End If

            If Not DispKYS(dtKYS.Rows(0)) Then
                cm.DispMsg("E0028", _strDefaultFormText, "契約者情報の表示", "", "", "", "")
                Return False
            End If

            ' The UPDATETIME of the loaded row is kept in _beforeUpdateTime, converted by
            ' CNGStringDateTime.
            _beforeUpdateTime = cf.CNGStringDateTime(dtKYS.Rows(0).Item("UPDATETIME"))

            '契約者口座(M_KYS_KOUZA)
            Dim dtKouza As DataTable = GetDataTable(CreateSqlGetKYSKouza, dt)
            logger.Info(mdlCommandTextWithParameters)

            ' Exactly two account rows are required. For example, one or three rows show E0022 and
            ' stop the load before the titles are read.
            If dtKouza.Rows.Count <> 2 Then
                cm.DispMsg("E0022", _strDefaultFormText, "契約者口座マスタ", "", "", "", "")
                Return False
            End If
            If Not DispKYSKouza(dtKouza) Then
                cm.DispMsg("E0028", _strDefaultFormText, "契約者口座情報の表示", "", "", "", "")
                Return False
            End If

            '契約者称号(M_KYS_SHOUGOU)
            Dim strSql As String
            Dim dtShougou As DataTable

            strSql = CreateSqlGetKYSShougou()

            ' The wait cursor is reset both after the grid is filled and in the catch block.
            Cursor.Current = Cursors.WaitCursor
            dtShougou = GetDataTable(strSql, dt)
            logger.Info(mdlCommandTextWithParameters)

            ' A non-empty result is bound to the grid. An empty one is passed to ClearDataGridList
            ' with the grid's current DataSource instead of binding an empty table.
            If dtShougou.Rows.Count > 0 Then
                dgvKYSShougouList.DataSource = dtShougou
            Else
                With dgvKYSShougouList
                    ClearDataGridList(.DataSource)
                End With
            End If
            Cursor.Current = Cursors.Default

            Return True

        Catch ex As Exception
            cm.DispMsg("E0028", _strDefaultFormText, "契約者情報の取得", "", "", "", "")
            logger.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
            Return False
        End Try

    End Function

    ''' <summary>
    ''' DataRowの値をコントロールに設定
    ''' </summary>
    ''' <param name="dr"></param>
    ''' <returns></returns>
    Private Function DispKYS(dr As DataRow) As Boolean

        Dim cd As New Common
        Try
            ' KYS_ID, KYS_KBN and KYS_MEI are used without ToString, so a NULL in any of them
            ' throws. The catch then logs it and GetKYS reports E0028.
            txtKYS_ID.Text = dr("KYS_ID")
            ' Only the KOJIN value selects the individual option; any other number selects the
            ' corporate one.
            If Int32.Parse(dr("KYS_KBN")) = KYS_KBN.KOJIN Then
                optKojin.Checked = True
                optHojin.Checked = False
            Else
                optKojin.Checked = False
                optHojin.Checked = True
            End If
            txtKYS_MEI.Text = dr("KYS_MEI")
            txtKYS_MEI_KANA.Text = dr("KYS_MEI_KANA").ToString
            ' The stored title is picked by its text: the items are DataRowViews, so setting SelectedItem to the
            ' text matches none, and Mono then clears the selection (Windows keeps the first item).
            cmbKYS_Keisho.SelectedIndex = Math.Max(cmbKYS_Keisho.FindStringExact(dr("KYS_KEISHO").ToString), 0)
            ' A blank GENDER falls back to the men option. Otherwise Gender.Man selects men and
            ' any other value selects women.
            If Not String.IsNullOrWhiteSpace(dr("GENDER").ToString) Then
                If Int32.Parse(dr("GENDER")) = Gender.Man Then
                    optMen.Checked = True
                    optWomen.Checked = False
                Else
                    optMen.Checked = False
                    optWomen.Checked = True
                End If
            Else
                optMen.Checked = True
                optWomen.Checked = False
            End If
            txtPOST_CD.Text = dr("POST_CD").ToString
            txtADDR1.Text = dr("ADDR1").ToString
            txtADDR2.Text = dr("ADDR2").ToString
            txtADDR3.Text = dr("ADDR3").ToString
            txtTEL1.Text = dr("TEL1").ToString
            txtTEL2.Text = dr("TEL2").ToString
            txtMOBILE1.Text = dr("MOBILE1").ToString
            txtMOBILE2.Text = dr("MOBILE2").ToString
            txtFAX.Text = dr("FAX").ToString
            txtMAIL.Text = dr("MAIL").ToString
            txtMOBILE_MAIL.Text = dr("MOBILE_MAIL").ToString
            ' IIf evaluates both arguments and returns an Object. A blank code selects by "",
            ' otherwise by the raw column value, which must match a value in the combo's list.
            cmbP_TelKbn.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr("P_TEL_KBN").ToString), "", dr("P_TEL_KBN"))
            cmbP_MailKbn.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr("P_MAIL_KBN").ToString), "", dr("P_MAIL_KBN"))

            ' SetAge runs after this line, so the age shown is computed from the birth date just
            ' set.
            txtBIRTH_DATE.Text = dr("BIRTH_DATE").ToString
            txtBiko.Text = dr("BIKO").ToString
            txtKINMU_MEI.Text = dr("KINMU_MEI").ToString
            txtKINMU_MEI_KANA.Text = dr("KINMU_MEI_KANA").ToString
            txtKINMU_POST_CD.Text = dr("KINMU_POST_CD").ToString
            txtKINMU_ADDR1.Text = dr("KINMU_ADDR1").ToString
            txtKINMU_ADDR2.Text = dr("KINMU_ADDR2").ToString
            txtKINMU_ADDR3.Text = dr("KINMU_ADDR3").ToString
            txtKINMU_TEL1.Text = dr("KINMU_TEL1").ToString
            txtKINMU_TEL2.Text = dr("KINMU_TEL2").ToString
            txtKINMU_FAX.Text = dr("KINMU_FAX").ToString
            txtKINMU_GYOSHU.Text = dr("KINMU_GYOSHU").ToString
            txtKINMU_BUSHO_YAKU.Text = dr("KINMU_BUSHO_YAKU").ToString
            txtKINMU_JOIN_YM.Text = dr("KINMU_JOIN_YM").ToString
            txtKINMU_ENTRY_DATE.Text = dr("KINMU_ENTRY_DATE").ToString
            txtRENRAKU_MEI.Text = dr("RENRAKU_MEI").ToString
            txtRENRAKU_MEI_KANA.Text = dr("RENRAKU_MEI_KANA").ToString
            cmbRenrakuKeisho.SelectedIndex = Math.Max(cmbRenrakuKeisho.FindStringExact(dr("RENRAKU_KEISHO").ToString), 0)
            txtRENRAKU_POST_CD.Text = dr("RENRAKU_POST_CD").ToString
            txtRENRAKU_ADDR1.Text = dr("RENRAKU_ADDR1").ToString
            txtRENRAKU_ADDR2.Text = dr("RENRAKU_ADDR2").ToString
            txtRENRAKU_ADDR3.Text = dr("RENRAKU_ADDR3").ToString
            txtRENRAKU_TEL1.Text = dr("RENRAKU_TEL1").ToString
            txtRENRAKU_TEL2.Text = dr("RENRAKU_TEL2").ToString
            txtRENRAKU_MOBILE1.Text = dr("RENRAKU_MOBILE1").ToString
            txtRENRAKU_MOBILE2.Text = dr("RENRAKU_MOBILE2").ToString
            txtRENRAKU_FAX.Text = dr("RENRAKU_FAX").ToString
            cmbRenraku_P_TelKbn.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr("RENRAKU_P_TEL_KBN").ToString), "", dr("RENRAKU_P_TEL_KBN"))
            txtRENRAKU_RELATION.Text = dr("RENRAKU_RELATION").ToString
            txtRENRAKU_BIKO.Text = dr("RENRAKU_BIKO").ToString
            cmbSofuKbn.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr("SOFU_KBN").ToString), "", dr("SOFU_KBN"))
            txtSOFU_MEI.Text = dr("SOFU_MEI").ToString
            txtSOFU_MEI_KANA.Text = dr("SOFU_MEI_KANA").ToString
            cmbSofuKeisho.SelectedIndex = Math.Max(cmbSofuKeisho.FindStringExact(dr("SOFU_KEISHO").ToString), 0)
            txtSOFU_POST_CD.Text = dr("SOFU_POST_CD").ToString
            txtSOFU_ADDR1.Text = dr("SOFU_ADDR1").ToString
            txtSOFU_ADDR2.Text = dr("SOFU_ADDR2").ToString
            txtSOFU_ADDR3.Text = dr("SOFU_ADDR3").ToString
            txtSOFU_TEL1.Text = dr("SOFU_TEL1").ToString
            txtSOFU_TEL2.Text = dr("SOFU_TEL2").ToString
            txtSOFU_FAX.Text = dr("SOFU_FAX").ToString
            txtSOFU_BIKO.Text = dr("SOFU_BIKO").ToString

            ' FURIKAE_INFO_MEI comes from the LEFT JOIN, so it is blank when no M_FURIKAE_INFO row
            ' matches the ID.
            txtFURIKAE_INFO_ID.Text = IIf(String.IsNullOrWhiteSpace(dr("FURIKAE_INFO_ID").ToString), "", dr("FURIKAE_INFO_ID"))
            lblFURIKAE_INFO_MEI.Text = dr("FURIKAE_INFO_MEI").ToString

            '年齢表示
            SetAge()

            Return True

        Catch ex As Exception
            LogManager.GetLogger(Reflection.MethodInfo.GetCurrentMethod.Name).Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 契約者口座情報データテーブルの値をコントロールにセット
    ''' </summary>
    ''' <param name="dt">表示対象データテーブル</param>
    ''' <returns>True:成功、False:失敗</returns>
    Private Function DispKYSKouza(dt As DataTable) As Boolean

        Try
            '口座情報１
            With dt.Rows(0)
                txtBANK_CD_F.Text = .Item("BANK_CD").ToString
                lblBANK_MEI_F.Text = .Item("BANK_MEI").ToString
                txtBRANCH_CD_F.Text = .Item("BRANCH_CD").ToString
                lblBRANCH_MEI_F.Text = .Item("BRANCH_MEI").ToString
                cmbKouzaKIND_F.SelectedValue = IIf(String.IsNullOrWhiteSpace(.Item("KOUZA_KIND").ToString), "", .Item("KOUZA_KIND"))
                txtKOUZA_NO_F.Text = .Item("KOUZA_NO").ToString
                txtYUCHO_KIGO1_F.Text = .Item("YUCHO_KIGO1").ToString
                txtYUCHO_KIGO2_F.Text = .Item("YUCHO_KIGO2").ToString
                txtYUCHO_BANGO_F.Text = .Item("YUCHO_BANGO").ToString
                txtKOUZA_MEIGI_F.Text = .Item("KOUZA_MEIGI").ToString
                txtKOUZA_MEIGI_KANA_F.Text = .Item("KOUZA_MEIGI_KANA").ToString
                txtKOUZA_BIKO_F.Text = .Item("BIKO").ToString

                ' With no bank code, branch entry and branch search are disabled for this account.
                If String.IsNullOrEmpty(.Item("BANK_CD").ToString) Then
                    txtBRANCH_CD_F.Enabled = False
                    btnBranchSerach_F.Enabled = False
                End If

            End With

            '口座情報２
            With dt.Rows(1)
                txtBANK_CD_R.Text = .Item("BANK_CD").ToString
                lblBANK_MEI_R.Text = .Item("BANK_MEI").ToString
                txtBRANCH_CD_R.Text = .Item("BRANCH_CD").ToString
                lblBRANCH_MEI_R.Text = .Item("BRANCH_MEI").ToString
                cmbKouzaKIND_R.SelectedValue = IIf(String.IsNullOrWhiteSpace(.Item("KOUZA_KIND").ToString), "", .Item("KOUZA_KIND"))
                txtKOUZA_NO_R.Text = .Item("KOUZA_NO").ToString
                txtYUCHO_KIGO1_R.Text = .Item("YUCHO_KIGO1").ToString
                txtYUCHO_KIGO2_R.Text = .Item("YUCHO_KIGO2").ToString
                txtYUCHO_BANGO_R.Text = .Item("YUCHO_BANGO").ToString
                txtKOUZA_MEIGI_R.Text = .Item("KOUZA_MEIGI").ToString
                txtKOUZA_MEIGI_KANA_R.Text = .Item("KOUZA_MEIGI_KANA").ToString
                txtKOUZA_BIKO_R.Text = .Item("BIKO").ToString

                ' The same rule applies to the second account.
                If String.IsNullOrEmpty(.Item("BANK_CD").ToString) Then
                    txtBRANCH_CD_R.Enabled = False
                    btnBranchSerach_R.Enabled = False
                End If

            End With

            '更新の場合
            Select Case intMode
                Case 2
                    If String.IsNullOrEmpty(_strBANK_CD_F) Then
                        _strBANK_CD_F = dt.Rows(0).Item("BANK_CD").ToString
                    End If
                    If String.IsNullOrEmpty(_strBANK_CD_R) Then
                        _strBANK_CD_R = dt.Rows(1).Item("BANK_CD").ToString
                    End If
            End Select

            Return True

        Catch ex As Exception
            LogManager.GetLogger(Reflection.MethodInfo.GetCurrentMethod.Name).Error(ex.StackTrace)
            Return False
        End Try
    End Function

#Region "契約者口座情報取得SQL"

    ''' <summary>
    ''' 契約者口座情報を取得するSQLを返す
    ''' </summary>
    ''' <returns></returns>
    Private Function CreateSqlGetKYSKouza() As String

        Dim sbSql As New StringBuilder

        sbSql.Append("SELECT a.*, b.BANK_MEI, b.BRANCH_MEI")
        sbSql.Append(" FROM")
        sbSql.Append("  M_KYS_KOUZA a")
        ' Bank and branch names come from one join on both codes. If the pair has no M_BANK row,
        ' both BANK_MEI and BRANCH_MEI are blank.
        sbSql.Append("  LEFT JOIN M_BANK b ON a.BANK_CD = b.BANK_CD AND a.BRANCH_CD = b.BRANCH_CD")
        sbSql.Append(" WHERE a.DFG = " & 0)
        sbSql.Append(" AND a.KYS_ID = @KYS_ID")
        ' This ordering fixes which row DispKYSKouza treats as the first and which as the second
        ' account.
        sbSql.Append(" ORDER BY a.KYS_KOUZA_KBN")

        CreateSqlGetKYSKouza = sbSql.ToString
    End Function

#End Region

#Region "CreateSql関数契約者称号情報取得"
    ''' <summary>
    ''' 契約者称号情報を取得するSQLを返す
    ''' </summary>
    ''' <returns></returns>
    Private Function CreateSqlGetKYSShougou() As String
        Dim sbSql As New StringBuilder

        ' Only the kana title column is returned, in SEQ_NO order, and it is bound directly to the
        ' titles grid.
        sbSql.Append("SELECT a.SHOUGOU_MEI_KANA")
        sbSql.Append(" FROM M_KYS_SHOUGOU a")
        sbSql.Append(" WHERE a.KYS_ID = @KYS_ID")
        sbSql.Append(" AND a.DFG = " & 0)
        sbSql.Append(" ORDER BY a.SEQ_NO")


        Return sbSql.ToString
    End Function

    ''' <summary>
    ''' 契約者称号最大SEQ_NOを取得するSQLを返す
    ''' </summary>
    ''' <returns></returns>
    Private Function CreateSqlGetKYSShougouMaxSeqNo() As String
        Dim sbSql As New StringBuilder

        ' Unlike the title query above, this one has no DFG filter, so every row of the holder
        ' counts. With no rows at all, MAX returns a single NULL row.
        sbSql.Append("SELECT MAX(a.SEQ_NO) AS MAX_SEQ_NO")
        sbSql.Append(" FROM M_KYS_SHOUGOU a")
        sbSql.Append(" WHERE a.KYS_ID = @KYS_ID")

        Return sbSql.ToString
    End Function
#End Region

#End Region

End Class
