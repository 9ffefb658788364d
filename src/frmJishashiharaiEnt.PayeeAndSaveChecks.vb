' Code-behind for the payment-entry form: picking and checking the payee, the run button, and the
' pre-save checks that consult billing, remittance-rule and contract tables. The payee kind (by
' the radio buttons here, or by _payKBN in the Validated handler) decides which name lookup runs
' and whether the remittance-account combo must be reloaded, which is tracked through
' _beforePayeeId. BtnExc_Click confirms by intMode, runs SaveDataCheck, writes start and end
' operation logs around InsertSQL/UpdateSQL/DeleteSQL, then refreshes the calling form named in
' _frm and closes. SaveDataCheck stops at the first failing rule, focusing the control at fault,
' and calls GetSeikyu, GetKeiyaku and GetSokinRule for database-backed checks.
Imports REMS.CommonConst
Imports System.Text
Imports System.Net.Mail
Imports System.Reflection
Imports REMS.REMSMOM020
Imports REMS.REMSMOM130

Partial Public Class frmJishashiharaiEnt
    Inherits Form

    ''' <summary>
    ''' 支払先ID変更
    ''' </summary>
    Public Sub txtPAYEE_ID_Edit(targetStruct As Object)

        ' targetStruct is late bound, so it must expose the ID and name members of whichever payee
        ' kind is selected; a missing member raises a runtime error rather than a compile error.
        If optKys.Checked Then
            txtPAYEE_ID.Text = targetStruct.KYSID
            lblPAYEE_MEI.Text = targetStruct.KYSMei
        ElseIf optYanushi.Checked Then
            txtPAYEE_ID.Text = targetStruct.OwnerID
            lblPAYEE_MEI.Text = targetStruct.OwnerMei
            ' Only the owner kind has remittance accounts, so the account combo is rebuilt and its
            ' label cleared just when the ID actually changed; re-picking the same owner keeps the
            ' chosen account.
            If _beforePayeeId <> txtPAYEE_ID.Text Then
                _beforePayeeId = txtPAYEE_ID.Text 'update 2022/4/11
                SetCmbKoza(cmbSOKINSAKI_KOUZA_SEQ, True)
                lblSOKINSAKI_KOUZA_MEI.Text = ""
            End If
        Else
            txtPAYEE_ID.Text = targetStruct.GYSID
            lblPAYEE_MEI.Text = targetStruct.GYSMei
        End If

    End Sub

    ''' <summary>
    ''' 支払先ID検証
    ''' </summary>
    Public Sub txtPAYEE_ID_Validated(sender As Object, e As EventArgs) Handles txtPAYEE_ID.Validated

        Dim Common As New CommonControl
        Dim payeeMei As String

        ' When another field's validation already failed, the lookup is skipped so the name labels
        ' are not overwritten while the user is sent back to fix the error.
        If _isValidationFailed Then
            Return
        End If

        ' Branches on _payKBN, not on the radio buttons: 100 looks up the KYS name, 200 the owner
        ' name, and any other value the GYS name, each with a second argument of 0.
        If Not String.IsNullOrWhiteSpace(txtPAYEE_ID.Text) Then
            If _payKBN = 100 Then
                payeeMei = Common.GetKYSMei(txtPAYEE_ID.Text, 0)
                lblPAYEE_MEI.Text = payeeMei
            ElseIf _payKBN = 200 Then
                payeeMei = Common.GetOwnerMei(txtPAYEE_ID.Text, 0)
                lblPAYEE_MEI.Text = payeeMei
                ' As in txtPAYEE_ID_Edit, a changed owner ID rebuilds the account list; here the
                ' selection is also cleared after the rebuild, so no account from the previous
                ' owner stays selected.
                If _beforePayeeId <> txtPAYEE_ID.Text Then
                    _beforePayeeId = txtPAYEE_ID.Text
                    SetCmbKoza(cmbSOKINSAKI_KOUZA_SEQ, True)
                    lblSOKINSAKI_KOUZA_MEI.Text = ""
                    cmbSOKINSAKI_KOUZA_SEQ.SelectedValue = ""
                End If
            Else    '業者の場合
                payeeMei = Common.GetGYSMei(txtPAYEE_ID.Text, 0)
                lblPAYEE_MEI.Text = payeeMei
            End If
        Else
            ' A blank ID resets _beforePayeeId, so entering any owner ID afterwards counts as a
            ' change and reloads the accounts.
            _beforePayeeId = ""
            lblSOKINSAKI_KOUZA_MEI.Text = ""
            lblPAYEE_MEI.Text = ""
            cmbSOKINSAKI_KOUZA_SEQ.SelectedValue = ""   '2022/2/9
            SetCmbKoza(cmbSOKINSAKI_KOUZA_SEQ, True)

        End If

    End Sub

    ''' <summary>
    ''' 支払先検索
    ''' </summary>
    Private Sub BtnShiharaisaki_Click(sender As Object, e As EventArgs) Handles btnPayee.Click
        ' Each search window is opened only if its Show*Kensaku flag is False, which keeps a
        ' second copy from opening; the flag is read here and written through the matching
        ' property.
        If optKys.Checked Then
            If Not ShowKYSKensaku Then
                '管理組合検索画面上で行った検索条件は記録しない
                Dim frm As New frmKYSList(Me, 0, -1, -1, False)
                frm.Owner = Me
                frm.Show()
                frm.Activate()
                ' Disabling this form makes the search window effectively modal while still using
                ' Show; re-enabling this form is left to code outside this method.
                Me.Enabled = False
            End If
        ElseIf optYanushi.Checked Then
            If Not ShowOwnerKensaku Then
                '管理組合検索画面上で行った検索条件は記録しない
                Dim frm As New frmYanushiList(Me, 0, -1, -1, False)
                frm.Owner = Me
                frm.Show()
                frm.Activate()
                Me.Enabled = False
            End If
        ElseIf optGyosha.Checked Then
            If Not ShowGyoshaKensaku Then
                Dim frm As New frmGyousha(Me, 0, -1, -1, False)
                frm.Owner = Me
                frm.Show()
                frm.Activate()
                Me.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' 支払先検索画面を表示したか
    ''' </summary>
    Public Property ShowKYSKensaku As Boolean
        Get
            ' The three Show*Kensaku properties wrap backing fields with no extra logic; each
            ' flags whether its search window is already shown.
            Return _ShowKYSKensaku
        End Get
        Set(value As Boolean)
            _ShowKYSKensaku = value
        End Set
    End Property

    ''' <summary>
    ''' 支払先検索画面を表示したか
    ''' </summary>
    Public Property ShowOwnerKensaku As Boolean
        Get
            Return _ShowOwnerKensaku
        End Get
        Set(value As Boolean)
            _ShowOwnerKensaku = value
        End Set
    End Property

    ''' <summary>
    ''' 支払先検索画面を表示したか
    ''' </summary>
    Public Property ShowGyoshaKensaku As Boolean
        Get
            Return _ShowGyoshaKensaku
        End Get
        Set(value As Boolean)
            _ShowGyoshaKensaku = value
        End Set
    End Property

    ''' <summary>
    ''' 実行ボタン処理
    ''' </summary>
    Private Sub BtnExc_Click(sender As Object, e As EventArgs) Handles btnExc.Click

        Dim Common As New CommonMsg
        Dim result As Integer
        Dim errorCode As Integer
        Dim Log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' The custom log is set up before the Try, so a failure here is not caught by the handler
        ' below.
        CreateCustomLog(_log4netLogName)

        Try

            '確認ダイアログ出力
            If intMode = Mode_ACT.MODE_INS Then
                ' Each valid mode gets its own confirmation text; any other intMode shows E0028
                ' and returns before anything is checked or logged.
                result = Common.DispMsg("Q0001", _strDefaultFormText, "", "", "", "", "")
            ElseIf intMode = Mode_ACT.MODE_UPD Then
                result = Common.DispMsg("Q0003", _strDefaultFormText, "", "", "", "", "")
            ElseIf intMode = Mode_ACT.MODE_DEL Then
                result = Common.DispMsg("Q0002", _strDefaultFormText, "", "", "", "", "")
            Else
                'エラーメッセージを取得
                result = Common.DispMsg("E0028", _strDefaultFormText, "処理モードが不正なため実行確認メッセージの表示", "", "", "", "")
                Return
            End If

            ' Only an explicit No cancels; any other result of DispMsg carries on into the input
            ' checks.
            If result = System.Windows.Forms.DialogResult.No Then
                Exit Sub
            End If


            ' Validation runs after confirmation and before the start log, so a rejected input
            ' leaves no operation-log entry.
            If Not SaveDataCheck() Then
                Exit Sub
            End If

            ' A failed start log stops the run before any data is written.
            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, btnExc.Text & "処理開始")) Then
                result = Common.DispMsg("E0001", _strDefaultFormText, "操作ログ", "", "", "", "")
                Exit Sub
            End If


            ' errorCode is always set here, because unknown modes already returned above.
            If intMode = Mode_ACT.MODE_INS Then
                errorCode = InsertSQL()
            ElseIf intMode = Mode_ACT.MODE_UPD Then
                errorCode = UpdateSQL()
            ElseIf intMode = Mode_ACT.MODE_DEL Then
                errorCode = DeleteSQL()
            End If

            ' Only 0 and 9 are handled; any other code shows no message, still writes the end log,
            ' and leaves the form open because the closing step needs 0.
            Select Case errorCode
                Case 0
                    ' After success, delete (3) leaves the screen as is, insert (1) clears it
                    ' through SetIns, and any other mode reloads it with SetUpd(-1); intMode is
                    ' compared with the literals here, not with Mode_ACT.
                    result = Common.DispMsg("I0002", Me.Text, Me.Text, "", "", "", "")

                    ' 新規時に画面クリア　　2021/08/10 修正 ーーーーー↓
                    If intMode = 3 Then
                        '削除時には処理なし
                    ElseIf intMode = 1 Then
                        SetIns()
                    Else
                        SetUpd(-1)
                    End If
                    ' 新規時に画面クリア　　2021/08/10 修正 ーーーーー↑

                Case 9
                    ' Code 9 shows E0028 and writes a type-2 operation log marking an abnormal
                    ' end; the end log below is still written afterwards.
                    result = Common.DispMsg("E0028", _strDefaultFormText, _strDefaultFormText, "", "", "", "")
                    If Not FuncOperationLog(CreateOperationLog(2, _strDefaultFormText, "異常終了：" & btnExc.Text & "処理")) Then
                        result = Common.DispMsg("E0001", _strDefaultFormText, "操作ログ", "", "", "", "")
                        Exit Sub
                    End If
            End Select

            ' The end log is written for every errorCode; if it fails, the calling form is not
            ' refreshed and this form stays open.
            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, btnExc.Text & "処理終了")) Then
                result = Common.DispMsg("E0001", _strDefaultFormText, "操作ログ", "", "", "", "")
                Exit Sub
            End If

            ' The calling form is refreshed before closing: the list re-runs its search, and the
            ' detail form reloads and selects its first row, which assumes it has at least one
            ' row.
            If errorCode = 0 Then
                ' 画面を閉じる
                If _frm.Name = "frmJishashiharaiList" Then
                    _frmJishashiharaiList.btnSearch_Click(sender, e) '20220329
                ElseIf _frm.Name = "frmKazyoDetail" Then
                    _frmKazyoDetail.setData()
                    _frmKazyoDetail.dgvDetail.Rows(0).Selected = True '支払先間違えた時のためのコード 20220808
                End If

                BtnEnd_Click(sender, e)
            End If

        Catch ex As Exception
            ' Any exception, including one from the DB calls or the calling form's refresh, is
            ' shown as a message box and its stack trace logged; no operation-log entry marks it.
            MessageBox.Show(ex.Message)
            Log.Error(ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' 入力データチェック
    '''  モード: 新規登録、更新時
    ''' </summary>
    Private Function SaveDataCheck() As Boolean
        ' Returns True only when every rule for the current mode passes; every failure shows
        ' exactly one message, and most also focus the field at fault.
        Dim Common As New CommonMsg
        Dim msg As New CommonControl
        Dim Format As New Common
        Dim result As Integer
        Dim Log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim CheckData As DateTime
        Dim Rule As String

        Try
            '新規入力 and 更新
            If intMode = Mode_ACT.MODE_INS OrElse intMode = Mode_ACT.MODE_UPD Then

                ' With no edit made (_flgDirty False), insert and update are refused with W0101
                ' before any field is checked.
                If Not _flgDirty Then
                    result = Common.DispMsg("W0101", _strDefaultFormText, "", "", "", "", "")
                    Return False

                End If

                '支払月未入力チェック
                If String.IsNullOrWhiteSpace(txtPAY_MONTH.Text) Then
                    ' The required-field checks run in screen order and stop at the first blank
                    ' field, so the user fixes one field per run.
                    result = Common.DispMsg("E0002", _strDefaultFormText, "支払対象月", "", "", "", "")
                    txtPAY_MONTH.Focus()
                    Return False
                End If
                '支払日未入力チェック
                If String.IsNullOrWhiteSpace(txtPAY_YOTEI_DATE.Text) Then
                    result = Common.DispMsg("E0002", _strDefaultFormText, "支払予定日", "", "", "", "")
                    txtPAY_YOTEI_DATE.Focus()
                    Return False
                End If

                ' A contract ID is required only for the KYS kind; for owners it is optional and
                ' decides which remittance-rule lookup is used further down.
                If optKys.Checked Then
                    '契約ID未入力チェック
                    If String.IsNullOrWhiteSpace(txtKEIYAKU_ID.Text) Then
                        result = Common.DispMsg("E0002", _strDefaultFormText, "契約ID", "", "", "", "")
                        txtKEIYAKU_ID.Focus()
                        Return False
                    End If
                End If

                '支払区分 未選択チェック
                If Not optKys.Checked And Not optYanushi.Checked And Not optGyosha.Checked Then
                    result = Common.DispMsg("E0002", _strDefaultFormText, "支払区分", "", "", "", "")
                    grpPAY_KBN.Focus()
                    Return False
                End If

                '支払先ID未入力チェック
                If String.IsNullOrWhiteSpace(txtPAYEE_ID.Text) Then
                    result = Common.DispMsg("E0002", _strDefaultFormText, "支払先ID", "", "", "", "")
                    txtPAYEE_ID.Focus()
                    Return False
                End If

                '物件番号未入力チェック
                If String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
                    result = Common.DispMsg("E0002", _strDefaultFormText, "物件番号", "", "", "", "")
                    txtBUKKEN_NO.Focus()
                    Return False
                End If

                '支払項目未入力チェック
                If String.IsNullOrWhiteSpace(cmbPAY_ITEM.SelectedValue.ToString) Then
                    ' SelectedValue.ToString throws when nothing is selected; the exception is
                    ' caught at the end and reported as E0028 instead of E0002.
                    result = Common.DispMsg("E0002", _strDefaultFormText, "支払項目", "", "", "", "")
                    cmbPAY_ITEM.Focus()
                    Return False
                End If

                '支払額未入力チェック
                If String.IsNullOrWhiteSpace(txtPAY_GAKU.Text) Then
                    result = Common.DispMsg("E0002", _strDefaultFormText, "支払額", "", "", "", "")
                    txtPAY_GAKU.Focus()
                    Return False
                End If


                '税区分 未選択チェック
                If String.IsNullOrWhiteSpace(cmbTAX_KBN.SelectedValue.ToString) Then
                    result = Common.DispMsg("E0002", _strDefaultFormText, "税区分", "", "", "", "")
                    cmbTAX_KBN.Focus()
                    Return False
                End If

                '管理者の際、送金先情報未入力チェック
                If optYanushi.Checked Then
                    ' Owner payments need a remittance account; the same value is compared with
                    ' the remittance rule's account in GetSokinRule.
                    If String.IsNullOrWhiteSpace(cmbSOKINSAKI_KOUZA_SEQ.SelectedValue.ToString) Then
                        result = Common.DispMsg("E0002", _strDefaultFormText, "送金先口座", "", "", "", "")
                        cmbSOKINSAKI_KOUZA_SEQ.Focus()
                        Return False
                    End If
                End If

                ' On insert the month count must be present and not 0; the Text-to-number
                ' comparison is done by VB, so non-numeric text throws and ends in the E0028
                ' handler.
                If intMode = Mode_ACT.MODE_INS Then
                    '繰り返し未入力チェック
                    If String.IsNullOrWhiteSpace(txtRepeat.Text) Then
                        result = Common.DispMsg("E0002", _strDefaultFormText, "月数", "", "", "", "")
                        txtRepeat.Focus()
                        Return False
                    End If

                    '繰り返し値チェック
                    If txtRepeat.Text = 0 Then
                        result = Common.DispMsg("E0007", _strDefaultFormText, "月数", "1以上", "", "", "")
                        txtRepeat.SelectAll()
                        txtRepeat.Focus()
                        Return False
                    End If
                End If

                ' Tax category 2 needs a tax rate other than 1 and a tax amount; category 3 needs
                ' only a tax amount; any other category skips both checks.
                If Int32.Parse(cmbTAX_KBN.SelectedValue.ToString).Equals(2) Then
                    '課税の場合
                    If String.IsNullOrWhiteSpace(cmbTAX_RATE.SelectedValue.ToString) OrElse cmbTAX_RATE.SelectedValue.Equals(1) Then
                        result = Common.DispMsg("E0002", _strDefaultFormText, "税率", "", "", "", "")
                        cmbTAX_RATE.Focus()
                        Return False
                    End If

                    '税区分が課税の場合、税額必須
                    If String.IsNullOrWhiteSpace(txtTAX_GAKU.Text) Then
                        '未入力
                        result = Common.DispMsg("E0002", _strDefaultFormText, "税額", "", "", "", "")
                        txtTAX_GAKU.Focus()
                        Return False
                    End If
                End If

                If Int32.Parse(cmbTAX_KBN.SelectedValue.ToString).Equals(3) Then
                    '非課税の場合
                    If String.IsNullOrWhiteSpace(txtTAX_GAKU.Text) Then
                        '未入力
                        result = Common.DispMsg("E0002", _strDefaultFormText, "税額", "", "", "", "")
                        txtTAX_GAKU.Focus()
                        Return False
                    End If
                End If

                '税額 >= 支払額
                If Format.FncConvZeno(txtTAX_GAKU.Text).CompareTo(Decimal.Parse(txtPAY_GAKU.Text)) >= 0 Then
                    ' The tax must be lower than the payment, e.g. tax 1000 with payment 1000
                    ' gives CompareTo = 0 and is rejected.
                    result = Common.DispMsg("E0125", _strDefaultFormText, "", "", "", "", "")
                    txtTAX_GAKU.SelectAll()
                    txtTAX_GAKU.Focus()
                    Return False
                End If

                '支払額 <= 委託者預り額
                If _frm.Name = "frmKazyoDetail" And optKys.Checked Then
                    ' Only when opened from frmKazyoDetail for a KYS payment: held surplus plus
                    ' _payGaku minus the new payment must stay at or above 0, e.g. 10000 + 3000 -
                    ' 15000 = -2000 fails with E0010.
                    If Format.FncConvZeno(lblSURPLUS_GAKU.Text) + _payGaku - CDbl(txtPAY_GAKU.Text) < 0 Then
                        '支払額が預り額より多い場合エラーとする
                        result = Common.DispMsg("E0010", _strDefaultFormText, "支払額", "預り額", "", "", "")
                        txtPAY_GAKU.SelectAll()
                        txtPAY_GAKU.Focus()
                        Return False
                    End If
                End If

                '支払予定日 = 送金ルール[送金日]
                If optYanushi.Checked Then
                    '契約IDが存在する場合、契約使用
                    If Not String.IsNullOrWhiteSpace(txtKEIYAKU_ID.Text) Then
                        '契約情報の取得
                        If Not GetKeiyaku() Then
                            ' GetKeiyaku returns False both when no contract matches and after its
                            ' own error message, so an exception there shows E0028 followed by
                            ' E0143.
                            result = Common.DispMsg("E0143", _strDefaultFormText, "契約情報", "", "", "", "")
                            txtPAYEE_ID.SelectAll()
                            txtPAYEE_ID.Focus()
                            Return False
                        End If

                        '送金ルール情報の取得
                        Rule = GetSokinRule()
                        ' "False" means the message was already shown, so this path returns
                        ' without a second one.
                        If Rule = "False" Then
                            Return False
                        End If

                        'Ruleなし
                        If Rule = Nothing Then
                            ' VB's = treats Nothing and an empty string as equal, so an empty day
                            ' value also ends here with E0128.
                            result = Common.DispMsg("E0128", _strDefaultFormText, "", "", "", "", "")
                            txtPAY_YOTEI_DATE.Focus()
                            Return False
                        End If

                        ' The scheduled date must fall on the rule's day, e.g. rule "25" accepts
                        ' day 25 and rejects day 24 with E0127 naming 25.
                        CheckData = Date.Parse(txtPAY_YOTEI_DATE.Text)
                        If CheckData.Day.ToString = Rule Then
                            '問題なし
                        Else
                            'NG
                            If Rule = "31" Then
                                ' Rule "31" is reported as month end (末) instead of the number.
                                result = Common.DispMsg("E0127", _strDefaultFormText, "末", "", "", "", "")
                            Else
                                result = Common.DispMsg("E0127", _strDefaultFormText, Rule, "", "", "", "")
                            End If
                            txtPAY_YOTEI_DATE.Focus()
                            Return False
                        End If
                    Else
                        '物件IDを使用
                        If Not GetBukken() Then
                            ' Without a contract ID, GetBukken must succeed, and the rule comes
                            ' from GetSokinRule_NotKeiyaku; the results are checked the same way
                            ' as in the contract branch.
                            result = Common.DispMsg("E0143", _strDefaultFormText, "物件情報", "", "", "", "")
                            txtBUKKEN_NO.SelectAll()
                            txtBUKKEN_NO.Focus()
                            Return False
                        End If

                        '送金ルール情報の取得
                        Rule = GetSokinRule_NotKeiyaku()
                        If Rule = "False" Then
                            Return False
                        End If

                        'Ruleなし
                        If Rule = Nothing Then
                            result = Common.DispMsg("E0128", _strDefaultFormText, "", "", "", "", "")
                            txtPAY_YOTEI_DATE.Focus()
                            Return False
                        End If

                        CheckData = Date.Parse(txtPAY_YOTEI_DATE.Text)
                        If CheckData.Day.ToString = Rule Then
                            '問題なし
                        Else
                            'NG
                            If Rule = "31" Then
                                result = Common.DispMsg("E0127", _strDefaultFormText, "末", "", "", "", "")
                            Else
                                result = Common.DispMsg("E0127", _strDefaultFormText, Rule, "", "", "", "")
                            End If
                            txtPAY_YOTEI_DATE.Focus()
                            Return False
                        End If

                    End If
                End If
            End If

            '相殺チェック
            If intMode = Mode_ACT.MODE_INS AndAlso optKys.Checked AndAlso chkSOUSAI_FLG.Checked Then
                '相殺項目必須チェック
                If String.IsNullOrWhiteSpace(cmbSOUSAI_ITEM.SelectedValue.ToString) Then
                    result = Common.DispMsg("E0002", _strDefaultFormText, "相殺項目", "", "", "", "")
                    cmbSOUSAI_ITEM.Focus()
                    Return False
                End If
                ' Offsetting on insert first needs at least one bill line for this payee and
                ' offset item; GetSeikyu returns 0 after an exception too, so a failed query also
                ' ends here with E0147.
                Dim count As Decimal = GetSeikyu(0)
                If count = 0 Then
                    Me.txtRepeat.Focus()
                    result = Common.DispMsg("E0147", _strDefaultFormText, "", "", "", "", "")
                    Return False
                End If

                ' Then the month count may not exceed the bill lines inside the payment months
                ' whose unpaid balance covers payment plus tax, e.g. repeat 3 needs at least 3
                ' such lines.
                count = GetSeikyu(1)
                If txtRepeat.Text > count Then
                    Me.txtRepeat.Focus()
                    result = Common.DispMsg("E0146", _strDefaultFormText, "", "", "", "", "")
                    Return False
                End If

            End If

            '更新 And 削除
            If intMode = Mode_ACT.MODE_UPD OrElse intMode = Mode_ACT.MODE_DEL Then

                '送金済データは変更不可とする。
                If txtSOKIN_END_FLG.Text.Equals("9") Then
                    ' Flag "9" blocks both update and delete with E0124, naming 変更 or 削除.
                    If intMode = Mode_ACT.MODE_UPD Then
                        result = Common.DispMsg("E0124", _strDefaultFormText, "変更", "", "", "", "")
                        Return False
                    ElseIf intMode = Mode_ACT.MODE_DEL Then
                        result = Common.DispMsg("E0124", _strDefaultFormText, "削除", "", "", "", "")
                        Return False
                    End If
                End If

                If txtSOKIN_END_FLG.Text.Equals("1") Then
                    ' DispMsg returning 2 (the value of DialogResult.Cancel) aborts; any other
                    ' answer shows the warning and lets the save go on.
                    If Common.DispMsg("Q0104", _strDefaultFormText, "", "", "", "", "") = 2 Then
                        Return False
                    Else
                        '送金済にする場合、警告メッセージを表示し、処理は継続する。
                        Common.DispMsg("W0104", _strDefaultFormText, "", "", "", "", "")
                    End If
                ElseIf txtSOKIN_END_FLG.Text.Equals("2") Then
                    If Common.DispMsg("Q0105", _strDefaultFormText, "", "", "", "", "") = 2 Then
                        Return False
                    Else
                        '取止にする場合、警告メッセージを表示し、処理は継続する。
                        Common.DispMsg("W0105", _strDefaultFormText, "", "", "", "", "")
                    End If
                End If

                ' A record already offset against a receipt cannot be updated or deleted until
                ' that receipt is removed.
                If Not String.IsNullOrWhiteSpace(lblSOSAI_NYUKIN_ID.Text) Then
                    'E0023 = {0}し{1}してください。
                    result = Common.DispMsg("E0023", _strDefaultFormText, "相殺済は", "相殺している入金を削除ください。", "", "", "")
                    Return False
                End If
            End If

            ' Offset checks apply only to insert and the flag and offset checks only to update and
            ' delete, so a delete with no flag set and no offset receipt reaches True without any
            ' field check.
            Return True

        Catch ex As Exception
            ' Exceptions from parsing, conversions or the lookup helpers end here as E0028 with a
            ' stack-trace log, and the save is refused.
            result = Common.DispMsg("E0028", _strDefaultFormText, "入力データチェック", "", "", "", "")
            Log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 入力データチェック
    '''  金額明細から遷移時、相殺項目、相殺上限は設定されているか
    ''' </summary>
    Private Function GetSeikyu(_intKbn As Integer) As Decimal
        ' With _intKbn 0 it counts every bill line for the payee and offset item; with 1 it counts
        ' only lines in the payment months whose unpaid balance covers payment plus tax.
        Dim Common As New CommonMsg
        Dim Log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim SQL As StringBuilder
        Dim dt As DataTable
        Dim cmnFormat As New CommonFormat
        Dim sqlParam As DataTable

        Try
            SQL = New StringBuilder
            ' COUNT is taken over the inner join of bill headers and bill lines via SEIKYU_ID, so
            ' one bill with three lines counts 3.
            SQL.Append("SELECT ISNULL(COUNT(SEQ_NO),0) AS COUNT ")
            SQL.Append("  FROM T_SEIKYU,T_SEIKYUM ")
            SQL.Append(" WHERE T_SEIKYU.SEIKYU_ID = T_SEIKYUM.SEIKYU_ID ")
            SQL.Append("   AND SEIKYUSAKI_ID      = @SEIKYUSAKI_ID ")
            SQL.Append("   AND NYUKIN_ITEM        = @NYUKIN_ITEM ")
            If _intKbn = 1 Then
                SQL.Append("   AND SEIKYU_MONTH      >= @SEIKYU_MONTH ")
                SQL.Append("   AND SEIKYU_MONTH      <= @SEIKYU_MONTH_TO ")
                SQL.Append("   AND SEIKYU_GAKU + ISNULL(TAX_GAKU,0) - NYUKIN_GAKU >= @PAY_GAKU ")
            End If

            sqlParam = CreateParamDataTable()
            AddParamDataTable(sqlParam, "@SEIKYUSAKI_ID", System.Data.SqlDbType.Int, txtPAYEE_ID.Text)
            AddParamDataTable(sqlParam, "@NYUKIN_ITEM", System.Data.SqlDbType.Int, cmbSOUSAI_ITEM.SelectedValue)
            If _intKbn = 1 Then
                ' The range starts on the first of the payment month; for repeat 3 it ends on the
                ' first of the month two later, i.e. month M to M+2.
                AddParamDataTable(sqlParam, "@SEIKYU_MONTH", System.Data.SqlDbType.DateTime, Format(txtPAY_MONTH.Value, "yyyy/MM/01"))
                AddParamDataTable(sqlParam, "@SEIKYU_MONTH_TO", System.Data.SqlDbType.DateTime, (DateTime.Parse(Format(txtPAY_MONTH.Value, "yyyy/MM/01")).AddMonths(Int32.Parse(txtRepeat.Text) - 1)))
                ' The payment counts with its tax, as MakeSousai settles it.
                AddParamDataTable(sqlParam, "@PAY_GAKU", System.Data.SqlDbType.Decimal, New Common().FncConvZeno(txtPAY_GAKU.Text) + New Common().FncConvZeno(txtTAX_GAKU.Text))
            End If

            dt = CommonMdl.GetDataTable(SQL.ToString, sqlParam)
            Log.Info(mdlCommandTextWithParameters)
            ' The count comes back as an object and is widened to Decimal by VB's implicit
            ' conversion.
            Return dt.Rows(0).Item("COUNT")

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Log.Error(ex.Message)
            Log.Error(ex.StackTrace)
            ' After an error message, Nothing becomes Decimal 0, which the caller treats as "no
            ' bill lines".
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' 送金ルール情報の取得
    ''' </summary>
    Private Function GetSokinRule() As String
        Dim Common As New CommonMsg
        Dim Log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim SQL As StringBuilder
        Dim dt As DataTable
        Dim sqlParam As DataTable
        Dim Format As New CommonFormat

        Try
            ' Looks for an undeleted (DFG = 0) rule of the contract whose business period contains
            ' the scheduled date, an open-ended period included; with several matches the first
            ' row returned is used.
            SQL = New StringBuilder
            SQL.Append("SELECT SOKIN_DATE, SOKINSAKI_KOUZA_SEQ ")
            SQL.Append("FROM T_SOKIN_RULE ")
            SQL.Append("WHERE KEIYAKU_ID = @KEIYAKU_ID ")
            SQL.Append("AND GYOMU_KIKAN_FROM <= @PAY_YOTEI_DATE ")
            SQL.Append("AND (GYOMU_KIKAN_TO is null OR GYOMU_KIKAN_TO >= @PAY_YOTEI_DATE) ")
            SQL.Append("AND DFG = 0 ")

            sqlParam = CreateParamDataTable()
            AddParamDataTable(sqlParam, "@KEIYAKU_ID", System.Data.SqlDbType.Int, txtKEIYAKU_ID.Text)
            AddParamDataTable(sqlParam, "@PAY_YOTEI_DATE", System.Data.SqlDbType.DateTime, txtPAY_YOTEI_DATE.Text)

            dt = CommonMdl.GetDataTable(SQL.ToString, sqlParam)
            Log.Info(mdlCommandTextWithParameters)

            ' Nothing tells the caller that no rule applies, and the caller reports that as E0128.
            If dt.Rows.Count = 0 Then
                Return Nothing
            Else
                ' When a rule exists, its account must equal the selected remittance account; the
                ' comparison is late bound on the two object values.
                If dt.Rows(0).Item("SOKINSAKI_KOUZA_SEQ") <> cmbSOKINSAKI_KOUZA_SEQ.SelectedValue Then
                    '支払先銀行情報 ERROR for 送金ルールが存在する場合、送金ルールの口座区分を必須
                    Common.DispMsg("E0132", _strDefaultFormText, "", "", "", "", "")
                    ' False returned from a String function becomes "False", which is the error
                    ' marker the caller tests for.
                    Return False
                End If

                ' The day is returned as text so the caller can compare it with the Day of the
                ' scheduled date as a string.
                Return dt.Rows(0).Item("SOKIN_DATE")
            End If
        Catch ex As Exception
            Common.DispMsg("E0028", _strDefaultFormText, "送金ルール情報の取得", "", "", "", "")
            Log.Error(ex.StackTrace)
            ' Same "False" marker as above, after E0028 is shown.
            Return False
        End Try


    End Function

    ''' <summary>
    ''' 契約情報の取得 
    ''' </summary>
    Private Function GetKeiyaku() As Boolean
        Dim Common As New CommonMsg
        Dim Log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim SQL As StringBuilder
        Dim dt As DataTable
        Dim sqlParam As DataTable
        Dim Format As New CommonFormat

        Try

            ' Confirms that the contract belongs to the shown bukken and, when a room is shown, to
            ' that room; only whether a row exists matters.
            SQL = New StringBuilder
            SQL.Append("SELECT KEIYAKU_ID, BUKKEN_ID, ROOM_ID ")
            SQL.Append("FROM T_KEIYAKU ")
            SQL.Append("WHERE KEIYAKU_ID = @KEIYAKU_ID ")
            SQL.Append("AND BUKKEN_ID = @BUKKEN_ID ")
            ' The room condition and its parameter are added under the same test, so the SQL and
            ' the parameter list stay in step.
            If Not String.IsNullOrWhiteSpace(lblROOM_ID.Text) Then
                SQL.Append("AND ROOM_ID = @ROOM_ID ")
            End If

            sqlParam = CreateParamDataTable()
            AddParamDataTable(sqlParam, "@KEIYAKU_ID", System.Data.SqlDbType.Int, txtKEIYAKU_ID.Text)
            AddParamDataTable(sqlParam, "@BUKKEN_ID", System.Data.SqlDbType.Int, lblBUKKEN_ID.Text)
            If Not String.IsNullOrWhiteSpace(lblROOM_ID.Text) Then
                AddParamDataTable(sqlParam, "@ROOM_ID ", System.Data.SqlDbType.Int, lblROOM_ID.Text)
            End If

            dt = CommonMdl.GetDataTable(SQL.ToString, sqlParam)
            Log.Info(mdlCommandTextWithParameters)

            ' A missing row returns False with no message; the caller shows E0143.
            If dt.Rows.Count = 0 Then
                Return False
            End If

            Return True


        Catch ex As Exception

            ' The exception is reported here, and the caller still adds its own E0143 because the
            ' result is False.
            Common.DispMsg("E0028", _strDefaultFormText, "契約情報の取得", "", "", "", "")
            Log.Error(ex.StackTrace)

            Return False

        End Try


    End Function

End Class
