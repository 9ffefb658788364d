' Prepares the property entry form for its register, update and delete modes and fills its
' controls from the database. SetCmb fills the combo boxes. Each mode method retitles the form and
' clears every control through Init. Register mode then shows the next free property number.
' Update and delete modes load the property row, then its rooms, parking, owner history and
' remittance rules in that order, stopping at the first load that fails. The dirty flag is reset
' to False only after every load succeeds, and delete mode afterwards locks almost every control.
Imports System.Text
Imports System.Configuration
Imports System.Reflection
Imports log4net

Partial Public Class frmBukkenEnt
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Fills the class-code combos and the two deposit-account combos; Init later selects index 0
    ''' in every combo, so each one needs at least one item by then or the assignment throws.
    ''' </summary>
    Private Sub SetCmb()
        ' オーナー区分
        Call Common.SetComboBox.SetCmbKbn(cmbOwnClassCD, False, 4, 0)

        ' 物件区分
        Call Common.SetComboBox.SetCmbKbn(cmbBkClassCD, False, 5, 0)

        ' 入金口座1、2
        Dim dt1 As DataTable = GetCompanyKouza()

        ' Each account item shows MEISHO and carries KOUZA_SEQ_NO as its value, which is the value
        ' DispBukken selects from NYUKIN_KOUZA1 and NYUKIN_KOUZA2.
        cmbNyukin_kouza1.DataSource = dt1
        cmbNyukin_kouza1.DisplayMember = "MEISHO"
        cmbNyukin_kouza1.ValueMember = "KOUZA_SEQ_NO"

        ' The second combo gets its own copy because two combos bound to the same DataTable share
        ' one currency manager, so picking an account in one combo would also move the other.
        Dim dt2 As DataTable = dt1.Copy
        cmbNyukin_kouza2.DataSource = dt2
        cmbNyukin_kouza2.DisplayMember = "MEISHO"
        cmbNyukin_kouza2.ValueMember = "KOUZA_SEQ_NO"

        ' 請求月区分
        Call Common.SetComboBox.SetCmbKbn(cmbSeikyuMonthKbnDef, True, 10, 0)
    End Sub

    ''' <summary>
    ''' Marks the form as having unsaved edits; SetIns and SetUpd set the flag back to False once
    ''' their loading has finished.
    ''' </summary>
    Private Sub ControlsChanged(sender As Object, e As EventArgs)
        _flgDirty = True
    End Sub

    ''' <summary>
    ''' Resets controls according to their names, and the first matching substring wins, so a
    ''' control whose name contains both "lbl" and "cmb" is only cleared as text.
    ''' </summary>
    Private Sub Init()
        Dim _common As New Common

        ' 各コントロールの初期化
        Dim _ctrls() As Control = _common.GetAllControls(Me)
        For Each _ctrl In _ctrls

            If _ctrl.Name.Contains("lbl") Or _ctrl.Name.Contains("txt") Then
                ' String.Empty, not Nothing: Mono's MaskedTextBox (txtPOST_CD) throws on a Nothing text.
                _ctrl.Text = String.Empty
                ' This runs after the current control is cleared, so lblRow ends at -1 even when
                ' lblRow is itself one of the controls being cleared.
                lblRow.Text = -1
            ElseIf _ctrl.Name.Contains("cmb") Then                      ' コンボボックス
                ' For the account combos, index 0 is the all-NULL row from GetCompanyKouza, so the
                ' selection starts out blank.
                CType(_ctrl, ComboBox).SelectedIndex = 0
                _ctrl.Controls.Clear()
            ElseIf _ctrl.Name.Contains("dgv") Then                      ' データグリッドビュー
                ' Only CustomDataGridView grids lose their rows; any other control whose name
                ' contains "dgv" only loses its child controls.
                If TypeOf _ctrl Is CustomDataGridView Then
                    CType(_ctrl, CustomDataGridView).Rows.Clear()
                Else
                    _ctrl.Controls.Clear()
                End If
            ElseIf _ctrl.Name.Contains("grpRent_nyukin_kbn") Then   ' 供給・個別指定
                ' The shared-deposit option is the default; DispBukken switches to the individual
                ' option when RENT_NYUKIN_KBN is not 0.
                optKyoyu.Checked = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the company's active accounts joined to their kind names and bank data, plus one
    ''' all-NULL row that serves as the blank choice.
    ''' </summary>
    Private Function GetCompanyKouza() As DataTable

        Dim _sql As StringBuilder = New StringBuilder
        ' An all-NULL row sorts ahead of the numbered accounts in ascending order, so it becomes
        ' the first item. UNION also drops any duplicate rows.
        _sql.Append("SELECT NULL AS MEISHO,NULL AS KOUZA_SEQ_NO,NULL AS BANK_MEI,NULL AS BRANCH_MEI,NULL AS KBN_MEI,NULL AS KOUZA_NO,NULL AS KOUZA_MEIGI ")
        _sql.Append("UNION ")
        ' MEISHO is built as "seq:bank<TAB>branch<TAB>kind<TAB>number<TAB>holder"; for example,
        ' seq 3 gives "3:" followed by the five tab-separated fields. DispBukken depends on
        ' exactly this layout when it splits the text.
        _sql.Append("SELECT CONCAT(KOUZA_SEQ_NO,':',BANK_MEI,char(9),BRANCH_MEI,char(9),KBN_MEI,char(9),KOUZA_NO,char(9),KOUZA_MEIGI) AS MEISHO ")
        _sql.Append(", KOUZA_SEQ_NO,BANK_MEI,BRANCH_MEI,KBN_MEI,KOUZA_NO,KOUZA_MEIGI ")
        _sql.Append(" FROM M_COMPANY_KOUZA ")
        ' The account kind is resolved through the M_KBN rows of the kind passed as @KBN_KIND,
        ' keeping only rows whose DFG is 0.
        _sql.Append(" , (SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND=@KBN_KIND AND DFG=0) AS CODE")
        _sql.Append(" , M_BANK")
        _sql.Append(" WHERE COMPANY_ID = @COMPANY_ID ")
        _sql.Append(" AND KOUZA_KIND = KBN_CD ")
        _sql.Append(" AND M_COMPANY_KOUZA.BANK_CD = M_BANK.BANK_CD")
        _sql.Append(" AND M_COMPANY_KOUZA.BRANCH_CD = M_BANK.BRANCH_CD")
        _sql.Append(" AND M_COMPANY_KOUZA.DFG = 0")
        _sql.Append(" ORDER BY KOUZA_SEQ_NO ")

        Dim dt As DataTable = CreateParamDataTable()
        AddParamDataTable(dt, "@KBN_KIND", SqlDbType.Int, 24)
        ' The company comes from the Company_id app setting, so the list only covers accounts of
        ' the configured company.
        AddParamDataTable(dt, "@COMPANY_ID", SqlDbType.SmallInt, ConfigurationManager.AppSettings.Get("Company_id"))

        Return GetDataTable(_sql.ToString(), dt)
    End Function

    ''' <summary>
    ''' Register mode: clears the form, disables the ID and every child-data area, and proposes the
    ''' next property number. It returns False if that number cannot be obtained.
    ''' </summary>
    Private Function SetIns() As Boolean
        Dim _Common As New CommonFormat

        Try
            '----------------------------------------------------------------------------
            ' コントロール初期化
            '----------------------------------------------------------------------------
            ' タイトル設定
            Me.Text = "物件情報(登録)"
            ' _strDefaultFormText is the title passed to DispMsg by the loading methods, so it
            ' must be set before any of them run.
            _strDefaultFormText = "物件情報(登録)"

            ' 各コントロールの初期化
            Call Init()

            ' 物件IDの設定
            txtBukken_id.Text = String.Empty            ' 物件ID
            txtBukkenInfo_Bukken_no.Text = String.Empty ' 物件No
            lblBukkenInfo_Bukken_mei.Text = String.Empty ' 物件名

            ' 物件IDを使用不可
            Me.txtBukken_id.Enabled = False

            ' 全てのボタンを使用不可
            btnUpdBukkenOwn.Enabled = False
            ' Rooms, parking and remittance rules belong to an existing property ID, so their
            ' panels and grids stay disabled while registering.
            pnlButtonRoom.Enabled = False       ' 部屋
            pnlButtonParking.Enabled = False    ' 駐車場
            pnlButtonSokin.Enabled = False      ' 送金指定

            ' 全てのデータグリッドを使用不可
            Me.dgvRoomList.Enabled = False
            Me.dgvParkingList.Enabled = False
            Me.dgvBukkenOwnList.Enabled = False
            Me.dgvSokinRoleList.Enabled = False

            '----------------------------------------------------------------------------
            ' コントロール設定・表示
            '----------------------------------------------------------------------------
            ' 新しい物件Noの取得
            If GetNewBukkenNo() Then
                ' The dirty flag is cleared only after the number is shown, because writing the
                ' number into txtBUKKEN_NO may itself have marked the form dirty.
                _flgDirty = False
            Else
                ' If no number is available, the execute button stays disabled so the form cannot
                ' be submitted.
                btnExc.Enabled = False
                Return False
            End If

            ' オーナー開始日を初期化(基底日付)
            Dim _dummy = txtOWN_START_DATE.Handle
            ' Reading Handle first forces the date control's window handle to be created before
            ' Text is assigned; _dummy is not used otherwise. The default value comes from
            ' sCompanyInfo.
            txtOWN_START_DATE.Text = sCompanyInfo.Ownstartdatedefault.ToString()
            '----------------------------------------------------------------------------
            ' カーソル移動
            '----------------------------------------------------------------------------
            ' カーソル移動
            ' タブを基本に
            tabMain.SelectedTab = tabBase

            txtBUKKEN_NO.Focus()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod.Name).Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Update mode: takes the header values from sBukkenList, then loads the property and its child
    ''' data through the short-circuit chain below.
    ''' </summary>
    Private Function SetUpd() As Boolean

        Try
            '----------------------------------------------------------------------------
            ' コントロール初期化
            '----------------------------------------------------------------------------
            ' タイトル設定
            Me.Text = "物件情報(更新)"
            _strDefaultFormText = "物件情報(更新)"

            ' 各コントロールの初期化
            Call Init()

            ' 物件IDの設定
            txtBukken_id.Text = sBukkenList.BukkenID.ToString           ' 物件ID
            ' These header fields are filled before loading, and DispBukken later overwrites them
            ' with the database values.
            txtBukkenInfo_Bukken_no.Text = sBukkenList.BukkenNO.ToString      ' 物件No
            lblBukkenInfo_Bukken_mei.Text = sBukkenList.BukkenMei.ToString    ' 物件名

            ' 物件IDを使用不可
            Me.txtBukken_id.Enabled = False


            '----------------------------------------------------------------------------
            ' コントロール設定・表示
            '----------------------------------------------------------------------------
            Dim _ret As Boolean

            ' 物件情報の設定
            _ret = Me.GetBukken()

            ' 部屋情報
            If _ret Then _ret = Me.GetRoom()

            ' 駐車場情報
            If _ret Then _ret = Me.GetParking()

            ' 所有者履歴
            If _ret Then _ret = Me.GetBukkenOwn()

            ' 送金指定
            If _ret Then _ret = Me.GetShokinRole()

            ' A failure at any step leaves _ret False and skips the remaining loads; the execute
            ' button is then disabled and the method returns False.
            If _ret Then
                _flgDirty = False
            Else
                btnExc.Enabled = False
                Return False
            End If

            ' Only when the owner class converts to 1 and IsNoExistGyomuKikanToSokinRule returns
            ' True does the owner end date open for entry, and _isEntryEndDate records that it
            ' did.
            If FncConvZeno(cmbOwnClassCD.SelectedValue).Equals(1) AndAlso IsNoExistGyomuKikanToSokinRule() Then
                ' 業務期間に紐づく送金ルールが存在するとき
                ' オーナー終了日のラベル、テキストボックスを有効にする
                LabelOWN_END_DATE.Enabled = True
                txtOWN_END_DATE.Enabled = True

                _isEntryEndDate = True
            End If

            ' The remittance tab is locked or unlocked according to the loaded owner class, before
            ' the owner class combo itself is disabled.
            LockSokinTab(cmbOwnClassCD.SelectedValue)

            ' オーナー区分を使用不可
            cmbOwnClassCD.Enabled = False


            '----------------------------------------------------------------------------
            ' カーソル移動
            '----------------------------------------------------------------------------
            ' カーソル移動
            ' タブを基本に
            tabMain.SelectedTab = tabBase

            txtBUKKEN_NO.Focus()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod.Name).Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Delete mode: loads the same data as update mode so it can be reviewed, then disables the
    ''' controls so nothing can be edited.
    ''' </summary>
    Private Function SetDel() As Boolean

        Try
            '----------------------------------------------------------------------------
            ' コントロール初期化
            '----------------------------------------------------------------------------
            ' タイトル設定
            Me.Text = "物件情報(削除)"
            _strDefaultFormText = "物件情報(削除)"

            ' 各コントロールの初期化
            Call Init()

            ' 物件IDの設定
            txtBukken_id.Text = sBukkenList.BukkenID.ToString           ' 物件ID
            txtBukkenInfo_Bukken_no.Text = sBukkenList.BukkenNO.ToString       ' 物件No
            lblBukkenInfo_Bukken_mei.Text = sBukkenList.BukkenMei.ToString    ' 物件名

            ' 物件IDを使用不可
            Me.txtBukken_id.Enabled = False

            '----------------------------------------------------------------------------
            ' コントロール設定・表示
            '----------------------------------------------------------------------------
            Dim _ret As Boolean
            ' 物件情報の設定
            _ret = Me.GetBukken()

            ' 部屋情報
            If _ret Then _ret = Me.GetRoom()

            ' 駐車場情報
            If _ret Then _ret = Me.GetParking()

            ' 所有者履歴
            If _ret Then _ret = Me.GetBukkenOwn()

            ' 送金指定
            If _ret Then _ret = Me.GetShokinRole()

            '----------------------------------------------------------------------------
            ' コントロール使用不可
            '----------------------------------------------------------------------------
            Dim _Community As New Common
            ' Every control is disabled except those whose names contain "tab" or "btnEnd". This
            ' keeps the tabs browsable and the end button usable, and it also disables btnExc. The
            ' loop runs even if a load failed.
            For Each _ctrl As Control In _Community.GetAllControls(Me)

                If Not _ctrl.Name.Contains("tab") AndAlso Not _ctrl.Name.Contains("btnEnd") Then
                    _ctrl.Enabled = False
                End If

            Next

            '----------------------------------------------------------------------------
            ' 参照ができない項目の設定
            '----------------------------------------------------------------------------

            If Not _ret Then
                ' On failure, btnExc stays disabled from the loop above, so the delete cannot be
                ' executed.
                Return False
            End If

            ' btnExc is re-enabled only here, after every load succeeded, because the loop above
            ' disabled it.
            btnExc.Enabled = True

            '----------------------------------------------------------------------------
            ' カーソル移動
            '----------------------------------------------------------------------------
            ' カーソル移動
            ' タブを基本に
            tabMain.SelectedTab = tabBase

            ' Focus moves to the execute button, since every input control is disabled.
            btnExc.Focus()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod.Name).Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Proposes the next property number as the largest existing BUKKEN_NO plus one. It shows
    ''' message E0028 and returns False if the query or the display fails.
    ''' </summary>
    Private Function GetNewBukkenNo() As Boolean

        Dim _msg As New CommonMsg

        Dim _Common As New CommonFormat


        Dim _logger As ILog = log4net.LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)
        Try
            Dim _sql As New StringBuilder

            Dim _dt As New DataTable
            Dim _dataTable As New DataTable

            ' MAX without GROUP BY returns one row even when T_BUKKEN is empty, with a NULL value
            ' in that case, so the value goes through FncConvZeno.
            _sql.Append("SELECT MAX(BUKKEN_NO) AS MAX_BKN_NO")
            _sql.Append(" FROM T_BUKKEN")

            _dataTable = GetDataTable(_sql.ToString())
            _logger.Info(_sql.ToString())

            Dim I_MAX_BKN_NO As Integer
            If _dataTable.Rows.Count = 0 Then
                ' If no row comes back, the numbering starts from 0, which makes the first
                ' proposed number 1.
                I_MAX_BKN_NO = 0
            Else
                I_MAX_BKN_NO = FncConvZeno(_dataTable.Rows(0).Item("MAX_BKN_NO"))
            End If

            If Not Me.DispNewBukkenNo(I_MAX_BKN_NO) Then
                ' The two E0028 messages differ only in their context text: this one covers a
                ' failure to display the number, and the one in the Catch block covers a failure
                ' to fetch it.
                _msg.DispMsg("E0028", _strDefaultFormText, "新規登録用の物件Noの表示", , , , )
                Return False
            End If

            Return True
        Catch ex As Exception

            _msg.DispMsg("E0028", _strDefaultFormText, "新規登録用の物件Noの取得", , , , )
            _logger.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    Private Function DispNewBukkenNo(pBukkenNo As Integer) As Boolean
        Try
            ' The Integer sum is converted implicitly to text; for example, a maximum of 1024
            ' shows "1025". At Integer.MaxValue the addition overflows, and the Catch block
            ' returns False.
            txtBUKKEN_NO.Text = pBukkenNo + 1
            Return True
        Catch ex As Exception
            LogManager.GetLogger(MethodBase.GetCurrentMethod.Name).Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 物件情報の取得
    ''' </summary>
    ''' <returns></returns>
    Private Function GetBukken() As Boolean

        ' Loads the single non-deleted property row for _bukkenID, shows it through DispBukken,
        ' and records its UPDATETIME. It returns False with message E0022 or E0028 on failure.
        Dim _msg As New CommonMsg

        Dim _Common As New CommonFormat

        Dim _logger As ILog = log4net.LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)
        Try
            Dim _sql As New StringBuilder

            Dim _param As New DataTable
            Dim _dataTable As New DataTable

            ' LEFT JOINs keep the property row even when the person in charge, the lender or the
            ' owner is missing; their names then come back NULL and display as empty.
            _sql.Append("SELECT a.*, b.USER_MEI, c.OWNER_MEI AS KASHINUSHI_MEI, d.OWNER_MEI")
            _sql.Append(" FROM T_BUKKEN a")
            ' 担当者
            _sql.Append("  LEFT JOIN M_USER b ON a.TANTO_ID = b.USER_ID")
            ' 貸主
            _sql.Append("  LEFT JOIN M_OWNER c ON a.KASHINUSHI_ID = c.OWNER_ID")
            ' オーナー
            _sql.Append("  LEFT JOIN M_OWNER d ON a.OWNER_ID = d.OWNER_ID")
            _sql.Append(" WHERE a.BUKKEN_ID = @BUKKEN_ID")
            _sql.Append("   AND a.DFG = " & 0)
            _param = CreateParamDataTable()
            AddParamDataTable(_param, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)

            _dataTable = GetDataTable(_sql.ToString(), _param)
            ' The log entry records the command text together with its parameter values.
            _logger.Info(mdlCommandTextWithParameters)

            ' No row means the ID does not exist or the property is flagged as deleted.
            If _dataTable.Rows.Count = 0 Then
                _msg.DispMsg("E0022", _strDefaultFormText, "物件情報", , , , )
                Return False
            End If

            If Not Me.DispBukken(_dataTable.Rows(0)) Then
                _msg.DispMsg("E0028", _strDefaultFormText, "物件情報の表示", , , , )
                Return False
            End If
            ' UPDATETIME is stored only after the row has been displayed successfully.
            _beforeUpdateTime = _Common.CNGStringDateTime(_dataTable.Rows(0)("UPDATETIME"))

            Return True
        Catch ex As Exception

            _msg.DispMsg("E0028", _strDefaultFormText, "物件情報の取得", , , , )
            _logger.Error(ex.StackTrace)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Copies one property row into the form controls; any conversion error is logged and the
    ''' method returns False.
    ''' </summary>
    Private Function DispBukken(dr As DataRow) As Boolean
        Dim _Common As New Common
        Try
            ' 物件ID
            txtBukken_id.Text = dr("BUKKEN_ID")             ' 物件ID
            txtBukkenInfo_Bukken_no.Text = dr("BUKKEN_NO") '物件No
            lblBukkenInfo_Bukken_mei.Text = dr("BUKKEN_MEI") '物件名

            ' 基本情報
            txtBUKKEN_NO.Text = dr("BUKKEN_NO")             ' 物件No
            txtBUKKEN_MEI.Text = dr("BUKKEN_MEI")           ' 物件名
            txtBUKKEN_MEI_KANA.Text = dr("BUKKEN_MEI_KANA").ToString ' カナ
            txtPOST_CD.Text = dr("POST_CD").ToString        ' 郵便番号
            txtADDR1.Text = dr("ADDR1").ToString            ' 都道府県
            txtADDR2.Text = dr("ADDR2").ToString            ' 市区町村
            txtADDR3.Text = dr("ADDR3").ToString            ' その他住所

            ' 担当者ID
            txtTANTO_ID.Text = IIf(String.IsNullOrWhiteSpace(dr("TANTO_ID").ToString), "", dr("TANTO_ID"))
            lblTANTO_MEI.Text = dr("USER_MEI").ToString
            ' オーナー区分
            cmbOwnClassCD.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr("OWN_CLASS_CD").ToString), "", dr("OWN_CLASS_CD"))
            ' 物件区分
            cmbBkClassCD.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr("BK_CLASS_CD").ToString), "", dr("BK_CLASS_CD"))

            txtBIKO.Text = dr("BIKO").ToString              ' 備考

            ' 入金
            If Integer.Parse(dr("RENT_NYUKIN_KBN")).Equals(0) Then
                optKyoyu.Checked = True
                optKobetsu.Checked = False
            Else
                optKyoyu.Checked = False
                optKobetsu.Checked = True
            End If

            ' 入金口座1、2
            cmbNyukin_kouza1.SelectedValue = dr("NYUKIN_KOUZA1")
            ' A NULL account leaves the blank row selected with no value, so the detail labels
            ' keep the empty text set by Init.
            If Not String.IsNullOrWhiteSpace(Convert.ToString(cmbNyukin_kouza1.SelectedValue)) Then
                ' The text after the first ":" is split on tabs, so the five parts map in order to
                ' bank, branch, kind, number and holder, following the MEISHO layout in
                ' GetCompanyKouza.
                Dim _kouza() As String = Split(cmbNyukin_kouza1.Text.Substring(cmbNyukin_kouza1.Text.IndexOf(":") + 1), vbTab)
                lblKinyu1.Text = _kouza(0)
                lblShien1.Text = _kouza(1)
                lblKozashubetsu1.Text = _kouza(2)
                lblKozabangou1.Text = _kouza(3)
                lblKozameigi1.Text = _kouza(4)
            End If

            cmbNyukin_kouza2.SelectedValue = dr("NYUKIN_KOUZA2")
            If Not String.IsNullOrWhiteSpace(Convert.ToString(cmbNyukin_kouza2.SelectedValue)) Then
                Dim _kouza() As String = Split(Me.cmbNyukin_kouza2.Text.Substring(cmbNyukin_kouza2.Text.IndexOf(":") + 1), vbTab)
                lblKinyu2.Text = _kouza(0)
                lblShien2.Text = _kouza(1)
                lblKozashubetsu2.Text = _kouza(2)
                lblKozabangou2.Text = _kouza(3)
                lblKozameigi2.Text = _kouza(4)
            End If
            ' 請求月区分
            cmbSeikyuMonthKbnDef.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr("SEIKYU_MONTH_KBN_DEF").ToString), "", dr("SEIKYU_MONTH_KBN_DEF"))

            ' 貸主ID
            txtKASHINUSHI_ID.Text = dr("KASHINUSHI_ID").ToString
            ' 貸主名
            lblKASHINUSHI_MEI.Text = dr("KASHINUSHI_MEI").ToString

            ' オーナーID
            txtOWNER_ID.Text = dr("OWNER_ID").ToString
            ' オーナー名
            lblOWNER_MEI.Text = dr("OWNER_MEI").ToString

            ' 開始日
            Dim _dummy = txtOWN_START_DATE.Handle
            ' As with the start date, the handle is created before the date text is assigned.
            txtOWN_START_DATE.Text = dr("OWN_START_DATE").ToString

            ' 終了日
            _dummy = txtOWN_END_DATE.Handle
            txtOWN_END_DATE.Text = dr("OWN_END_DATE").ToString
            ' A stored end date opens its label and text box even when the rule check in SetUpd
            ' would not.
            If Not String.IsNullOrWhiteSpace(txtOWN_END_DATE.Text) Then
                ' 存在するとき
                LabelOWN_END_DATE.Enabled = True
                txtOWN_END_DATE.Enabled = True
            End If

            ' 空室数（自）
            If Not String.IsNullOrWhiteSpace(_Common.FncConvEmpty(dr("EMPTY_COUNT_L"))) Then
                ' 登録前
                If Not dr("EMPTY_COUNT_L") = -1 Then
                    chkEMPTY_COUNT.Checked = True
                    txtEMPTY_COUNT_L.Text = dr("EMPTY_COUNT_L").ToString
                    txtEMPTY_COUNT_H.Text = dr("EMPTY_COUNT_H").ToString
                End If
            End If

            ' キャンセル率（自）
            If Not String.IsNullOrWhiteSpace(_Common.FncConvEmpty(dr("CANCEL_RATE_L"))) Then
                ' 登録前
                If Not dr("CANCEL_RATE_L") = -1 Then
                    chkCANCEL_RATE.Checked = True
                    txtCANCEL_RATE_L.Text = dr("CANCEL_RATE_L").ToString
                    txtCANCEL_RATE_H.Text = dr("CANCEL_RATE_H").ToString
                End If
            End If

            ' 空室期間
            If Not String.IsNullOrWhiteSpace(_Common.FncConvEmpty(dr("EMPTY_KIKAN_L"))) Then
                ' 登録前
                If Not dr("EMPTY_KIKAN_L") = -1 Then
                    chkEMPTY_KIKAN.Checked = True
                    txtEMPTY_KIKAN_L.Text = dr("EMPTY_KIKAN_L").ToString
                    txtEMPTY_KIKAN_H.Text = dr("EMPTY_KIKAN_H").ToString
                End If
            End If

            ' 家賃未回収
            If Not String.IsNullOrWhiteSpace(_Common.FncConvEmpty(dr("YACHIN_MIKAISHU_L"))) Then
                ' 登録前
                If Not dr("YACHIN_MIKAISHU_L") = -1 Then
                    chkYACHIN_MIKAISHU.Checked = True
                    ' The amounts are formatted with thousands separators; for example, 1234567
                    ' shows as "1,234,567". A value that Integer.Parse rejects throws.
                    txtYACHIN_MIKAISHU_L.Text = Format(Integer.Parse(dr("YACHIN_MIKAISHU_L")), "#,0")
                    txtYACHIN_MIKAISHU_H.Text = Format(Integer.Parse(dr("YACHIN_MIKAISHU_H")), "#,0")
                End If
            End If
            Return True
        Catch ex As Exception
            LogManager.GetLogger(MethodBase.GetCurrentMethod.Name).Error(ex.StackTrace)
            Return False
        End Try
    End Function


End Class
