' Loads the contract entry form and prepares it for one of three processing modes held in intMode:
' 1 for add, 2 for update and 3 for delete. During Load, change handlers are attached to the
' controls on the main panel, tabs and groups, so any later edit sets _flgDirty and, for the named
' grids, a per-grid update flag. The mode then selects setIns, setUpd or setDel, and each of these
' clears the form through init first (setDel does so by calling setUpd). setUpd fills the form
' through a chain of loaders that stops at the first one returning False. After permissions are
' applied, Load visits the tabs to clear grid selections and finally resets the dirty flag, so
' values written during setup do not count as user edits.
Imports DataTable = System.Data.DataTable

Partial Public Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

#Region " 変数等の定義 "
    '画面のCommonクラス

    '初期表示時のフォームのテキスト

    '契約ID

    '契約SEQ

    '更新・削除チェック用

    '更新であればTrue、新規であればFalse

#End Region

    ''' <summary>
    ''' setCtrlEvent runs before the mode setup, so every value the setup writes into a tracked
    ''' control fires ControlsChanged. That is why _flgDirty is set back to False at the very end,
    ''' and why _blnFirst is only set True once setup has finished.
    ''' </summary>
    Private Sub frmKeiyakuEnt_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        Dim comFmt As New CommonFormat
        Me.Top = 11 '上から11分開ける
        Me.Left = 11 '左から11分開ける
        Me.KeyPreview = True
        AddHandler KeyDown, AddressOf frmKeiyakuEnt_KeyDown

        setCtrlEvent()
        'log4Net用カスタムログファイルパス設定
        CommonMdl.CreateCustomLog(_log4netLogName)
        Dim comMsg As New CommonMsg

        '更新時であればKeiyaku_idから更新 or 新規かを調査（初期表示のため）
        If intMode = 2 Then
            _isKyRenew = IsKyRenew(_Key)
            If _isKyRenew Then
                '更新であれば["契約時"->"更新時"]に変更
                tabKeiyaku.Text = "更新時"
                tabNyukin1.TabPages.Remove(tabShokai)
            Else
                '新規であれば["更新時"->"契約時"]に変更
                tabKeiyaku.Text = "契約時"
                '契約時タブ追加
                If tabNyukin1.TabCount < 4 Then
                    tabNyukin1.TabPages.Insert(tabShokai.TabIndex, tabShokai)
                End If
            End If
        End If

        ' Combo lists are filled here, before setIns or setUpd assign Text and SelectedValue to
        ' those combos.
        setCmb()

        Select Case intMode
            Case 1
                '処理モードが追加の場合
                setIns()
            Case 2
                '処理モードが更新の場合
                setUpd()
            Case 3
                '処理モードが削除の場合
                setDel()
            ' For an unknown mode, only error E0028 is shown and no setup runs, but permissions,
            ' tab visits and the flag resets below still execute.
            Case Else
                comMsg.DispMsg("E0028", Me.Text, "処理モードが不正なため契約登録の起動", "", "", "", "")
        End Select

        SosaKengen()

        ' Update and delete modes both go through setCancel; add mode never does.
        If intMode <> 1 Then
            setCancel()
        End If

        '顧客情報タブに合わせる
        tabMain.SelectedTab = tabBase
        ' Each tab is made current before its grids' selections are cleared. The walk ends on
        ' tabKihon and then tabBase, so the form opens on the customer tab.
        dgvKys.ClearSelection()
        dgvKeiyakuRireki.ClearSelection()
        tabMain.SelectedTab = tabNyukin

        '賃料サブタブを儲時に
        tabNyukin1.SelectedTab = tabMaitsuki
        dgvTougetsu.ClearSelection()

        '賃料サブタブを契約時に
        tabNyukin1.SelectedTab = tabKeiyaku
        dgvKeiyakusha.ClearSelection()

        '賃料サブタブを更新時に
        dgvGyosha.ClearSelection()

        '賃料サブタブを次回に
        tabNyukin1.SelectedTab = tabJikai
        dgvJikai.ClearSelection()

        dgvJikaiMaitsuki.ClearSelection()

        '賃料サブタブを翌月に
        tabNyukin1.SelectedTab = tabMaitsuki
        dgvYokutsuki.ClearSelection()


        'クレーム登録へ遷移した際に、初期表示が毎月送金ではなく送金ルールになっていることがあったため、下記のように送金ルールのサブタブへ移動している箇所が一部存在している
        tabMain.SelectedTab = tabSokin
        tabSokin1.SelectedTab = tabRule

        dgvMaitsuki.ClearSelection()
        dgvKeiyaku.ClearSelection()
        dgvKoshin.ClearSelection()
        dgvMaitsuki_koujo.ClearSelection()
        dgvKeiyaku_koujo.ClearSelection()
        dgvKoshin_koujo.ClearSelection()

        tabSokin1.SelectedTab = tabKihon
        tabMain.SelectedTab = tabBase

        dgvKys.ClearSelection()
        ' Only in add mode is focus put on the property number box, with Show called from inside
        ' Load so the focus applies to the displayed form.
        If intMode = 1 Then
            ActiveControl = txtBukken_no
            Show()
        End If

        _flgDirty = False

        _blnFirst = True

    End Sub

    ''' <summary>
    ''' setEvent does not recurse, so only the direct children of each listed container are tracked.
    ''' A control nested one level deeper inside a container that is not listed here never marks the
    ''' form dirty.
    ''' </summary>
    Private Sub setCtrlEvent()

        setEvent(Panel1.Controls)

        setEvent(tabBase.Controls)
        setEvent(tabSokin1.Controls)
        setEvent(tabDetail.Controls)
        setEvent(tabNyukin.Controls)
        setEvent(tabSokin.Controls)
        setEvent(tabMaitsuki.Controls)
        setEvent(tabKeiyaku.Controls)
        setEvent(tabJikai.Controls)
        setEvent(tabShokai.Controls)
        setEvent(tabKihon.Controls)
        setEvent(tabSokinsaki.Controls)
        setEvent(tabRule.Controls)

        setEvent(grpKanri.Controls)
        setEvent(grpSanshutsu.Controls)

    End Sub

    '変更チェック
    Private Sub setEvent(Controls As Object)
        ' The argument is typed Object, so the loop is late-bound and each element is taken as a
        ' Control. The type checks are independent Ifs, not ElseIf. TextBoxes with ImeMode.Disable
        ' get the numeric key filter, and all other TextBoxes get the general one.
        For Each ctrl As Control In Controls

            If TypeOf (ctrl) Is TextBox Then
                If DirectCast(ctrl, TextBox).ImeMode = ImeMode.Disable Then
                    AddHandler DirectCast(ctrl, TextBox).KeyPress, AddressOf NumericText_KeyPress
                Else
                    AddHandler DirectCast(ctrl, TextBox).KeyPress, AddressOf TextBox_KeyPress
                End If
                AddHandler DirectCast(ctrl, TextBox).TextChanged, AddressOf ControlsChanged
            End If
            If TypeOf (ctrl) Is ComboBox Then
                AddHandler DirectCast(ctrl, ComboBox).SelectedValueChanged, AddressOf ControlsChanged
            End If
            If TypeOf (ctrl) Is DataGridView Then
                AddHandler DirectCast(ctrl, DataGridView).CellValueChanged, AddressOf ControlsChanged
            End If
            If TypeOf (ctrl) Is NullableDateTimePicker2 Then
                AddHandler DirectCast(ctrl, NullableDateTimePicker2).ValueChanged, AddressOf ControlsChanged
                ' KeyDown is wired to the same handler, so a key press on this picker marks the
                ' form dirty even when its value does not change.
                AddHandler DirectCast(ctrl, NullableDateTimePicker2).KeyDown, AddressOf ControlsChanged
            End If
            If TypeOf (ctrl) Is DateTimePicker Then
                AddHandler DirectCast(ctrl, DateTimePicker).ValueChanged, AddressOf ControlsChanged
            End If
            If TypeOf (ctrl) Is RadioButton Then
                AddHandler DirectCast(ctrl, RadioButton).CheckedChanged, AddressOf ControlsChanged
            End If
            If TypeOf (ctrl) Is CheckBox Then
                AddHandler DirectCast(ctrl, CheckBox).CheckedChanged, AddressOf ControlsChanged
            End If

        Next
    End Sub

    ''' <summary>
    ''' sender.name is resolved late-bound at run time. _flgDirty is set for every sender, while a
    ''' per-grid flag is set only for the listed grid names. dgvJikai and dgvJikaiMaitsuki share
    ''' _blnUpdgvJikai, so an edit in either one sets it.
    ''' </summary>
    Private Sub ControlsChanged(sender As Object, e As EventArgs)

        _flgDirty = True

        Select Case sender.name.ToString

            Case "dgvKys"                   '顧客情報グリッド

                _blnUpdgvKys = True

            Case "dgvYokutsuki"             '翌月賃料グリッド

                _blnUpdgvYokutsuki = True

            Case "dgvTougetsu"             '当月賃料グリッド

                _blnUpdgvTougetsu = True

            Case "dgvKeiyakusha"        '契約者追加セットグリッド

                _blnUpdgvKeiyakusha = True

            Case "dgvGyosha"        '行者追加セットグリッド

                _blnUpdgvGyosha = True

            Case "dgvJikai"        '次回追加セットグリッド

                _blnUpdgvJikai = True
            Case "dgvJikaiMaitsuki"        '次回追加セットグリッド

                _blnUpdgvJikai = True

            Case "dgvMaitsuki"          '賃料グリッド

                _blnUpdgvMaitsuki = True

            Case "dgvKeiyaku"          '契約時グリッド

                _blnUpdgvKeiyaku = True

            Case "dgvKoshin"          '更新時グリッド

                _blnUpdgvKoshin = True

            Case "dgvMaitsuki_koujo"        '賃料グリッド項目

                _blnUpdgvMaitsuki_koujo = True

            Case "dgvKeiyaku_koujo"        '契約時グリッド項目

                _blnUpdgvKeiyaku_koujo = True

            Case "dgvKoshin_koujo"        '更新時グリッド項目

                _blnUpdgvKoshin_koujo = True

            Case Else

        End Select

    End Sub

    ''' <summary>
    ''' Controls are reset by a substring of their name, and the first matching branch wins. lbl and
    ''' txt controls get their Text cleared, and cmb controls get their child Controls collection
    ''' cleared rather than their items. Every control whose name contains dgv must be a
    ''' CustomDataGridView, or the DirectCast throws.
    ''' </summary>
    Private Sub init()

        Dim com As New Common
        For Each ctrl As Control In com.GetAllControls(Me) '全コントロールの配列を得る
            If ctrl.Name.Contains("lbl") Or ctrl.Name.Contains("txt") Then
                ctrl.Text = Nothing
            ElseIf ctrl.Name.Contains("cmb") Then
                ctrl.Controls.Clear()
            ElseIf ctrl.Name.Contains("dgv") Then
                DirectCast(ctrl, CustomDataGridView).Rows.Clear()
            End If
        Next
    End Sub

    ''' <summary>
    ''' 操作モードと操作権限に応じた画面制御
    ''' </summary>
    Private Sub SosaKengen()
        'ログインユーザーの操作権限が「閲覧のみ」の場合は、ボタン制御系をすべて無効化する
        Dim com As New Common
        ' Without the KEIYAKU_ENT_02 permission, every control whose name contains btn is
        ' disabled. Because this runs after setDel, delete mode also loses btnExc in that case.
        ' btnEnd is always re-enabled below, and so is btnKeiyaku in update mode, whatever the
        ' permission.
        If Not com.isSosakengen(CommonMdl.sLoginInfo.LoginUserID, "KEIYAKU_ENT_02") Then
            For Each ctrl As Control In com.GetAllControls(Me)
                If ctrl.Name.Contains("btn") Then
                    ctrl.Enabled = False
                End If
            Next
        End If

        '閲覧のみの権限であっても、終了ボタンは有効にする
        btnEnd.Enabled = True

        '更新モードの場合、契約ボタンは押下可能にする
        If intMode = 2 Then
            btnKeiyaku.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' 新規登録時の追加処理
    ''' </summary>
    ''' <returns>処理が正常終了したら True を、不正終了した場合は False を返す</returns>
    Private Function setIns() As Boolean

        Try
            Me.Text = "契約登録(登録)"
            _strDefaultFormText = "契約登録(登録)"

            Call init()

            '物件コード・部屋Noが指定された状態でフォームがロードされた場合の初期表示
            txtBukken_no.Text = _bukkenNO

            txtRoom_no.Text = _roomNO

            ' Room-based data is loaded only when a room number was passed in. dt.Rows(0) requires
            ' getRoomNo to return at least one row. The three rule grid pairs use keys 1, 2 and 3,
            ' matching the monthly, contract-time and renewal-time grids that setUpd loads with
            ' the same keys.
            If Not String.IsNullOrWhiteSpace(txtRoom_no.Text) Then
                Dim dt As DataTable = getRoomNo()

                txtRoom_id.Text = CStr(dt.Rows(0).Item("ROOM_ID"))

                '家賃変動情報を取得
                setYachinInfo()
                '部屋最新請求情報取得
                setRoomSeikyu()
                '送金ルール情報を設定
                setSokinRule()

                '送金・請求ルールグリッド
                setSokinRule_Seikyu(dgvMaitsuki, dgvYokutsuki, 1)
                setSokinRule_Seikyu(dgvKeiyaku, dgvKeiyakusha, 2)
                setSokinRule_Seikyu(dgvKoshin, dgvJikai, 3)

                setSokinRule_Koujo(dgvMaitsuki_koujo, 1)
                setSokinRule_Koujo(dgvKeiyaku_koujo, 2)
                setSokinRule_Koujo(dgvKoshin_koujo, 3)
            End If

            ' The customer ID, staff, contract class, guarantor and renewal values are copied
            ' straight from the fields set before the form loads.
            txtKys_id.Text = _kysID

            '担当者は顧客情報およびログインユーザー情報どちらにも保持されている
            txtKeiyaku_tanto_id.Text = _tantoID

            '請求担当者
            txtSeikyu_tanto_id.Text = _tantoID

            '契約分類
            cmbKeiyaku_class_cd.Text = _keiyakuClass

            txtHosho_gys_id.Text = _hoshoGysID

            ' The contract class and renewal combos fall back to SelectedValue = 1 further down
            ' only when no value was passed in.
            cmbKeiyaku_renew_flg.Text = _keiyakuRenewKbn

            ' The destination account controls stay disabled until a remittance destination
            ' exists, which matches the empty-destination branch in setUpd.
            cmbSokinsaki_kouza_seq.Enabled = False
            chkShitei_koza_sokin_kbn.Enabled = False
            chgEnable(False)

            ' The cancellation days and the default contract status come from the company
            ' settings.
            txtCancel_days.Text = CommonMdl.sCompanyInfo.Canceldays

            '【追加】（契約状態）初期値：有効
            cmbKeiyaku_status.SelectedValue = CommonMdl.sCompanyInfo.Keiyakustatusdefault

            '決定日は現在日付
            txtKeiyaku_kakutei_date.Value = Format(DateTime.Now, "yyyy/MM/dd")

            '契約分類は初期値契約
            If String.IsNullOrEmpty(_keiyakuClass) Then
                cmbKeiyaku_class_cd.SelectedValue = 1
            End If

            '更新区分は初期値、更新なし
            If String.IsNullOrEmpty(_keiyakuRenewKbn) Then
                cmbKeiyaku_renew_flg.SelectedValue = 1
            End If

            ' These fields record the property number and remittance destination as they stand
            ' when setup ends.
            _beforeBukkenNo = txtBukken_no.Text
            _beforeSokinsaki = txtSokinsaki.Text

            '=========================================================================
            '最新の消費税率取得
            '=========================================================================
            _decDefaultTaxRate = com.GetDefaultTax()
            '_decDefaultTaxRateに値が取得できない場合、システムエラー
            If _decDefaultTaxRate <= 0 Then
                comMsg.DispMsg("E0028", _strDefaultFormText, "最新の消費税率取得", "", "", "", "")
                Return False
            End If

        Catch ex As Exception
            ''エラーメッセージ
            MessageBox.Show(ex.Message)
            ''スタックトレースのログ出力
            log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' 更新登録時の追加処理
    ''' </summary>
    ''' <returns>処理が正常終了したら True を、不正終了した場合は False を返す</returns>
    Private Function setUpd() As Boolean

        Dim com As New Common
        Dim _log4net As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Me.Text = "契約登録(更新)"
            _strDefaultFormText = "契約登録(更新)"

            Call init()

            txtKeiyaku_id.Text = _Key

            ' When getKySeq returns False, the sequence passed in through _KySeq is displayed
            ' instead.
            Dim ky_sql_result As Boolean = getKySeq()
            If ky_sql_result = False Then
                '値を設定
                txtKySeq.Text = _KySeq
            End If

            ' In update mode, the property, room and customer that identify the contract are
            ' locked, along with their search buttons.
            txtBukken_no.Enabled = False
            btnBukkenkensaku.Enabled = False
            txtRoom_no.Enabled = False
            btnLst.Enabled = False
            txtKys_id.Enabled = False
            btnKys.Enabled = False
            btnKys_New.Enabled = False
            '=========================================================================
            '最新の消費税率取得
            '=========================================================================
            _decDefaultTaxRate = com.GetDefaultTax()
            Dim sql_result As Boolean
            '_decDefaultTaxRateに値が取得できない場合、システムエラー
            If _decDefaultTaxRate <= 0 Then
                comMsg.DispMsg("E0028", _strDefaultFormText, "最新の消費税率取得", "", "", "", "")
                sql_result = False
            Else
                sql_result = True
            End If

            'getKeiyaku()が失敗(False)の時、後続の処理はパスされる
            If sql_result = True Then
                sql_result = getKeiyaku()
            End If

            If sql_result = True Then
                sql_result = getKeiyakuChinshaku()
            End If

            If sql_result = True Then
                sql_result = getKeiyakuSeikyu_Yokutsuki()
            End If

            If sql_result = True Then
                sql_result = getKeiyakuSeikyu_Tougetsu()
            End If

            If sql_result = True Then
                sql_result = getKeiyakuSeikyu_Keiyakusha()
            End If

            If sql_result = True Then
                sql_result = getKeiyakuSeikyu_Gyosha()
            End If

            If sql_result = True Then
                sql_result = getKeiyakuSeikyu_Nyukin_Jikai()
            End If

            If sql_result = True Then
                sql_result = getKeiyakuSeikyu_Nyukin_Jikai_Next()
            End If

            If sql_result = True Then
                sql_result = getSokin(3)
            End If

            If sql_result = True Then
                sql_result = getSokinRule(dgvMaitsuki, 1)
            End If

            If sql_result = True Then
                sql_result = getSokinRule(dgvKeiyaku, 2)
            End If

            If sql_result = True Then
                sql_result = getSokinRule(dgvKoshin, 3)
            End If

            If sql_result = True Then
                sql_result = getSokinKoujoRule(dgvMaitsuki_koujo, 1)
            End If

            If sql_result = True Then
                sql_result = getSokinKoujoRule(dgvKeiyaku_koujo, 2)
            End If

            If sql_result = True Then
                sql_result = getSokinKoujoRule(dgvKoshin_koujo, 3)
            End If

            If sql_result = True Then
                sql_result = getKeiyakuRireki()
            End If

            '送金ルールの先が指定されている場合のみ、送金元講座枝番号によってプルダウン制御が実行される
            If Not String.IsNullOrWhiteSpace(txtSokinsaki.Text) Then
                cmbSokinsaki_kouza_seq.Enabled = True
                chkShitei_koza_sokin_kbn.Enabled = True
                If chkShitei_koza_sokin_kbn.Checked = True Then
                    chgEnable(True)
                Else
                    chgEnable(False)
                End If
            Else
                cmbSokinsaki_kouza_seq.Enabled = False
                chkShitei_koza_sokin_kbn.Enabled = False
                chgEnable(False)
            End If
            _beforeSokinsaki = txtSokinsaki.Text

            ' The dirty flag and all twelve per-grid flags are cleared only when every loader
            ' succeeded. Load clears _flgDirty again in any case.
            If sql_result = True Then

                '各グリッドの変更チェック
                _flgDirty = False
                _blnUpdgvKys = False
                _blnUpdgvYokutsuki = False
                _blnUpdgvTougetsu = False
                _blnUpdgvKeiyakusha = False
                _blnUpdgvGyosha = False
                _blnUpdgvJikai = False
                _blnUpdgvMaitsuki = False
                _blnUpdgvKeiyaku = False
                _blnUpdgvKoshin = False
                _blnUpdgvMaitsuki_koujo = False
                _blnUpdgvKeiyaku_koujo = False
                _blnUpdgvKoshin_koujo = False

                Return True

            Else
                Return False

            End If

        Catch ex As Exception
            ''エラーメッセージ
            MessageBox.Show(ex.Message)
            ''スタックトレースのログ出力
            _log4net.Error(ex.StackTrace)

            Return False
        End Try
    End Function

    ''' <summary>
    ''' 削除時の初期表示制御
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function setDel() As Boolean

        ' The form is filled exactly as in update mode, and the return value of setUpd is not
        ' checked. Every control whose name contains btn, lst, txt, dgv, cmb, grp, dtp or chk is
        ' then disabled. Disabled group boxes also make their children unusable. Only btnExc and
        ' btnEnd are re-enabled, and the title set by setUpd is overwritten.
        Dim com As New Common

        setUpd()

        'コントロールの使用の制御
        For Each ctrl As Control In com.GetAllControls(Me) '全コントロールの配列を得る
            If ctrl.Name.Contains("btn") Or ctrl.Name.Contains("lst") Or ctrl.Name.Contains("txt") Or ctrl.Name.Contains("dgv") Or ctrl.Name.Contains("cmb") Or ctrl.Name.Contains("grp") Or ctrl.Name.Contains("dtp") Or ctrl.Name.Contains("chk") Then
                ctrl.Enabled = False
            End If
        Next

        Me.Text = "契約登録(削除)"
        _strDefaultFormText = "契約登録(削除)"
        btnExc.Enabled = True
        btnEnd.Enabled = True

    End Function

End Class
