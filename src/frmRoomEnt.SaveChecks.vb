' Checks the room entry form before it is saved and returns True only when every check passes.
' Each failing check shows one message, brings the offending tab, grid row or control into view
' and returns False at once, so at most one problem is reported per call. In insert and update
' modes, SaveDataCheck checks the room number, the three billing grids on the payment tab and the
' owner fields on the contract tab. After those checks it calls CheckRoomExist to test the room
' number against the database. In any other mode it only calls CheckSeisanStatus. Both helper
' queries filter on the form's _bukkenID, and CheckSeisanStatus also filters on _roomID.
Partial Public Class frmRoomEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 登録時の部屋番号のキー項目存在チェック
    ''' </summary>
    ''' <returns></returns>
    Private Function SaveDataCheck() As Boolean

        ' Each check that fails goes through msgLogic.DispMsg, with _strDefaultFormText as the
        ' caption and any extra arguments filling the message placeholders.
        Dim msgLogic As New CommonMsg()
        Dim ctlLogic As New CommonControl()
        Dim fmtLogic As New CommonFormat()

        Dim comLogic As New Common()

        ' Any exception raised by the checks below lands in the Catch at the end and becomes the
        ' generic E0028 message. This includes Integer.Parse on a non-numeric cell, reading row 0
        ' of an empty owner grid, and CheckRoomExist rethrowing.
        Try

            '●処理方式：=1(INS), 新規登録＆=2(UPD), 更新登録の時：
            If intMode = CInt(DefineModule.EProcMode.INS) OrElse intMode = CInt(DefineModule.EProcMode.UPD) Then

                ' When _flgDirty is False the save is refused with W0101 before any field is
                ' looked at. The existing comment ties this to another user having already changed
                ' or deleted the record.
                If Not _flgDirty Then
                    '他ユーザにより先に更新・削除されている場合
                    msgLogic.DispMsg("W0101", _strDefaultFormText)
                    Return False
                End If

                'キー項目（ID項目あり）
                If String.IsNullOrWhiteSpace(txtROOM_NO.Text) Then
                    msgLogic.DispMsg("E0002", _strDefaultFormText, "部屋番号")
                    ' Every failure sets tabMain and, where needed, tabDetail before focusing or
                    ' selecting. Without that, the control named in the message could sit on a
                    ' hidden tab page.
                    tabMain.SelectedTab = tabBase
                    tabDetail.SelectedTab = tabMadori
                    txtROOM_NO.Focus()
                    Return False
                End If

                '■入金情報タブの情報：
                '---------------
                'Ⅰ．入金情報（つき毎）：

                '請求月の重複チェックを行う
                Dim first As Integer = -1
                ' first and second hold the parsed months of the two rows being compared. Their -1
                ' start values are never compared, because each is assigned right before it is
                ' used.
                Dim second As Integer = -1

                ' strBuf carries the tax-rate text of the current row and is empty when the rate
                ' cell holds Nothing, so one blank test covers both cases.
                Dim strBuf As String = String.Empty

                ' idx1 and idx2 hold the tax category of the current row, parsed as an integer.
                ' idx1 serves the first and third grids, and idx2 serves the second.
                Dim idx1 As Integer
                Dim idx2 As Integer

                ' The loop stops at Rows.Count - 2, so the grid's last row is never checked. For a
                ' grid that allows adding rows, that last row is the empty new-entry row. Rows
                ' whose month cell is blank skip every check below.
                For sel1 As Integer = 0 To dgvMaitsuki.Rows.Count - 2

                    '請求月１：
                    If Not String.IsNullOrWhiteSpace(CStr(dgvMaitsuki.Rows(sel1).Cells("cmbMaitsuki_Nyukin").Value)) Then

                        '第１請求月：
                        first = Integer.Parse(dgvMaitsuki.Rows(sel1).Cells("cmbMaitsuki_Nyukin").Value)

                        ' Each non-blank month is compared with every other row's month. Example:
                        ' months 3, 5 and 3 in rows 0, 1 and 2. With sel1 = 0, row 1 gives 5 and
                        ' does not match, then row 2 gives 3 and matches. E0115 is shown with "3"
                        ' and row 2 is selected.
                        For sel2 As Integer = 0 To dgvMaitsuki.Rows.Count - 2
                            '請求月２:
                            If sel2 <> sel1 AndAlso
                               Not String.IsNullOrWhiteSpace(CStr(dgvMaitsuki.Rows(sel2).Cells("cmbMaitsuki_Nyukin").Value)) Then

                                '第２請求月：
                                second = Integer.Parse(dgvMaitsuki.Rows(sel2).Cells("cmbMaitsuki_Nyukin").Value)

                                '重複時：
                                If first.CompareTo(second) = 0 Then
                                    '同じ請求月が存在しています。請求月が重複しているデータは登録できません。請求月が重複するデータを削除してから登録してください。（$1）
                                    msgLogic.DispMsg("E0115", _strDefaultFormText, second.ToString)
                                    tabMain.SelectedTab = tabBase
                                    tabDetail.SelectedTab = tabNyukin
                                    ' The row selected is sel2, the later row of the first
                                    ' matching pair found, not the row being examined.
                                    dgvMaitsuki.Rows(sel2).Selected = True
                                    Return False
                                End If

                            End If
                        Next sel2

                        '請求額の必須チェックを行う
                        If IsNothing(dgvMaitsuki.Rows(sel1).Cells("txtMaitsuki_Seikyugaku").Value) Then
                            ' IsNothing fails only on a cell value of Nothing. Any other object in
                            ' the amount cell passes this required check.
                            msgLogic.DispMsg("E0002", _strDefaultFormText, "請求額")
                            tabMain.SelectedTab = tabBase
                            tabDetail.SelectedTab = tabNyukin
                            dgvMaitsuki.Rows(sel1).Selected = True
                            Return False
                        End If

                        '税区分の必須チェックを行う
                        If IsNothing(dgvMaitsuki.Rows(sel1).Cells("cmbMaitsuki_Zeikubun").Value) Then
                            msgLogic.DispMsg("E0002", _strDefaultFormText, "税区分")
                            tabMain.SelectedTab = tabBase
                            tabDetail.SelectedTab = tabNyukin
                            dgvMaitsuki.Rows(sel1).Selected = True
                            Return False
                        End If

                        '請求月の必須チェックを行う
                        If IsNothing(dgvMaitsuki.Rows(sel1).Cells("cmbMaitsuki_Seikyutsuki").Value) Then
                            msgLogic.DispMsg("E0002", _strDefaultFormText, "請求月")
                            tabMain.SelectedTab = tabBase
                            tabDetail.SelectedTab = tabNyukin
                            dgvMaitsuki.Rows(sel1).Selected = True
                            Return False
                        End If

                        '税率の必須チェックを行う（税区分が未設定の場合以外は）
                        If IsNothing(dgvMaitsuki.Rows(sel1).Cells("cmbMaitsuki_Zeiritsu").Value) Then
                            ' A rate cell of Nothing becomes an empty string here, so the ToString
                            ' call in the Else branch never runs on Nothing.
                            strBuf = String.Empty
                        Else
                            strBuf = dgvMaitsuki.Rows(sel1).Cells("cmbMaitsuki_Zeiritsu").Value.ToString
                        End If

                        ' The tax category cell was shown to be non-Nothing just above, so
                        ' ToString is safe here. A non-numeric value still throws and ends in the
                        ' E0028 handler.
                        idx1 = Integer.Parse(dgvMaitsuki.Rows(sel1).Cells("cmbMaitsuki_Zeikubun").Value.ToString)

                        ' Categories below 2 (the message text calls them 「未設定」 or 「なし」) must
                        ' leave the rate blank. Example: category 0 with rate "10" gives E0104.
                        If idx1.CompareTo(2) < 0 Then

                            '未設定なしならば、
                            '税率未入力を求める：
                            If Not String.IsNullOrWhiteSpace(strBuf) Then
                                '$1が「未設定」または「なし」の場合、$2は空欄にしてください。
                                msgLogic.DispMsg("E0104", _strDefaultFormText, "税区分が「未設定」または「なし」", "税率")
                                tabMain.SelectedTab = tabBase
                                tabDetail.SelectedTab = tabNyukin
                                dgvMaitsuki.Rows(sel1).Selected = True
                                Return False
                            End If
                        Else

                            ' This reparses the same cell, so idx1 does not change. Only category
                            ' 2 makes the rate required. Categories 3 and above pass with or
                            ' without a rate, because neither branch tests them.
                            idx1 = Integer.Parse(dgvMaitsuki.Rows(sel1).Cells("cmbMaitsuki_Zeikubun").Value.ToString)

                            If idx1.CompareTo(2) = 0 Then
                                '数値（消費税／内税／外税の場合）ならば、
                                '必須となるので、
                                '入力必須チェック：
                                If String.IsNullOrWhiteSpace(strBuf) Then
                                    msgLogic.DispMsg("E0002", _strDefaultFormText, "税率")
                                    tabMain.SelectedTab = tabBase
                                    tabDetail.SelectedTab = tabNyukin
                                    dgvMaitsuki.Rows(sel1).Selected = True
                                    Return False
                                End If
                            End If

                        End If

                    End If

                Next sel1

                'Ⅱ．入金情報（契約用）：

                '請求月の重複チェックを行う
                first = -1
                ' first, second and strBuf are reset before the contract grid, although each is
                ' reassigned before its next read anyway.
                second = -1
                strBuf = String.Empty

                ' The contract-use grid, dgvKeiyaku, gets the same rules as the monthly grid in
                ' the same order: duplicate month, amount, tax category, billing month, then the
                ' rate rule. It uses its own column names and idx2.
                For sel1 As Integer = 0 To dgvKeiyaku.Rows.Count - 2

                    '請求月１：
                    If Not String.IsNullOrWhiteSpace(CStr(dgvKeiyaku.Rows(sel1).Cells("cmbKeiyaku_Nyukin").Value)) Then

                        '第１請求月：
                        first = Integer.Parse(dgvKeiyaku.Rows(sel1).Cells("cmbKeiyaku_Nyukin").Value)

                        For sel2 As Integer = 0 To dgvKeiyaku.Rows.Count - 2
                            '請求月２:
                            If sel2 <> sel1 AndAlso
                               Not String.IsNullOrWhiteSpace(CStr(dgvKeiyaku.Rows(sel2).Cells("cmbKeiyaku_Nyukin").Value)) Then

                                '第２請求月：
                                second = Integer.Parse(dgvKeiyaku.Rows(sel2).Cells("cmbKeiyaku_Nyukin").Value)

                                '重複時：
                                If first.CompareTo(second) = 0 Then
                                    '同じ請求月が存在しています。請求月が重複しているデータは登録できません。請求月が重複するデータを削除してから登録してください。（$1）
                                    msgLogic.DispMsg("E0115", _strDefaultFormText, second.ToString)
                                    tabMain.SelectedTab = tabBase
                                    tabDetail.SelectedTab = tabNyukin
                                    ' As in the first grid, the later row of the duplicate pair is
                                    ' the one selected.
                                    dgvKeiyaku.Rows(sel2).Selected = True
                                    Return False
                                End If

                            End If
                        Next sel2

                        '請求額の必須チェックを行う
                        If IsNothing(dgvKeiyaku.Rows(sel1).Cells("txtKeiyaku_Seikyugaku").Value) Then
                            msgLogic.DispMsg("E0002", _strDefaultFormText, "請求額")
                            tabMain.SelectedTab = tabBase
                            tabDetail.SelectedTab = tabNyukin
                            dgvKeiyaku.Rows(sel1).Selected = True
                            Return False
                        End If

                        '税区分の必須チェックを行う
                        If IsNothing(dgvKeiyaku.Rows(sel1).Cells("cmbKeiyaku_Zeikubun").Value) Then
                            msgLogic.DispMsg("E0002", _strDefaultFormText, "税区分")
                            tabMain.SelectedTab = tabBase
                            tabDetail.SelectedTab = tabNyukin
                            dgvKeiyaku.Rows(sel1).Selected = True
                            Return False
                        End If

                        '請求月の必須チェックを行う
                        If IsNothing(dgvKeiyaku.Rows(sel1).Cells("cmbKeiyaku_Seikyutsuki").Value) Then
                            msgLogic.DispMsg("E0002", _strDefaultFormText, "請求月")
                            tabMain.SelectedTab = tabBase
                            tabDetail.SelectedTab = tabNyukin
                            dgvKeiyaku.Rows(sel1).Selected = True
                            Return False
                        End If

                        '税率の必須チェックを行う（税区分が未設定の場合以外は）
                        If IsNothing(dgvKeiyaku.Rows(sel1).Cells("cmbKeiyaku_Zeiritsu").Value) Then
                            strBuf = String.Empty
                        Else
                            strBuf = dgvKeiyaku.Rows(sel1).Cells("cmbKeiyaku_Zeiritsu").Value.ToString
                        End If

                        ' idx2 follows the same rule as idx1 above: below 2 the rate must be
                        ' blank, exactly 2 it is required, and above 2 it is not checked.
                        idx2 = Integer.Parse(dgvKeiyaku.Rows(sel1).Cells("cmbKeiyaku_Zeikubun").Value.ToString)

                        If idx2.CompareTo(2) < 0 Then

                            '未設定、なしなら、
                            '税率未入力を求める：
                            If Not String.IsNullOrWhiteSpace(strBuf) Then
                                '$1が「未設定」または「なし」の場合、$2は空欄にしてください。
                                msgLogic.DispMsg("E0104", _strDefaultFormText, "税区分が「未設定」または「なし」", "税率")
                                tabMain.SelectedTab = tabBase
                                tabDetail.SelectedTab = tabNyukin
                                dgvKeiyaku.Rows(sel1).Selected = True
                                Return False
                            End If
                        Else

                            idx2 = Integer.Parse(dgvKeiyaku.Rows(sel1).Cells("cmbKeiyaku_Zeikubun").Value.ToString)

                            If idx2.CompareTo(2) = 0 Then
                                '数値（消費税／内税／外税の場合）ならば、
                                '必須となるので、
                                '入力必須チェック：
                                If String.IsNullOrWhiteSpace(strBuf) Then
                                    msgLogic.DispMsg("E0002", _strDefaultFormText, "税率")
                                    tabMain.SelectedTab = tabBase
                                    tabDetail.SelectedTab = tabNyukin
                                    dgvKeiyaku.Rows(sel1).Selected = True
                                    Return False
                                End If
                            End If

                        End If

                    End If

                Next sel1

                'Ⅲ．入金情報（更新用）：

                '請求月の重複チェックを行う
                first = -1
                second = -1
                strBuf = String.Empty

                ' The renewal grid, dgvKoshin, repeats the same checks with its own column names
                ' and reuses idx1.
                For sel1 As Integer = 0 To dgvKoshin.Rows.Count - 2

                    '請求月１：(更新用）
                    If Not String.IsNullOrWhiteSpace(CStr(dgvKoshin.Rows(sel1).Cells("cmbKoshin_Nyukin").Value)) Then

                        '第１請求月：
                        first = Integer.Parse(dgvKoshin.Rows(sel1).Cells("cmbKoshin_Nyukin").Value)

                        For sel2 As Integer = 0 To dgvKoshin.Rows.Count - 2
                            '請求月２：(更新用）
                            If sel2 <> sel1 AndAlso
                               Not String.IsNullOrWhiteSpace(CStr(dgvKoshin.Rows(sel2).Cells("cmbKoshin_Nyukin").Value)) Then

                                '第２請求月：
                                second = Integer.Parse(dgvKoshin.Rows(sel2).Cells("cmbKoshin_Nyukin").Value)

                                '重複時：
                                If first.CompareTo(second) = 0 Then
                                    '同じ請求月が存在しています。請求月が重複しているデータは登録できません。請求月が重複するデータを削除してから登録してください。（$1）
                                    msgLogic.DispMsg("E0115", _strDefaultFormText, second.ToString)
                                    tabMain.SelectedTab = tabBase
                                    tabDetail.SelectedTab = tabNyukin
                                    ' The later row of the duplicate pair is selected here as
                                    ' well.
                                    dgvKoshin.Rows(sel2).Selected = True
                                    Return False
                                End If

                            End If
                        Next sel2

                        '請求額の必須チェックを行う(更新用）
                        If IsNothing(dgvKoshin.Rows(sel1).Cells("txtKoshin_Seikyugaku").Value) Then
                            msgLogic.DispMsg("E0002", _strDefaultFormText, "請求額")
                            tabMain.SelectedTab = tabBase
                            tabDetail.SelectedTab = tabNyukin
                            dgvKoshin.Rows(sel1).Selected = True
                            Return False
                        End If

                        '税区分の必須チェックを行う(更新用）
                        If IsNothing(dgvKoshin.Rows(sel1).Cells("cmbKoshin_Zeikubun").Value) Then
                            msgLogic.DispMsg("E0002", _strDefaultFormText, "税区分")
                            tabMain.SelectedTab = tabBase
                            tabDetail.SelectedTab = tabNyukin
                            dgvKoshin.Rows(sel1).Selected = True
                            Return False
                        End If

                        '請求月の必須チェックを行う(更新用）
                        If IsNothing(dgvKoshin.Rows(sel1).Cells("cmbKoshin_Seikyutsuki").Value) Then
                            msgLogic.DispMsg("E0002", _strDefaultFormText, "請求月")
                            tabMain.SelectedTab = tabBase
                            tabDetail.SelectedTab = tabNyukin
                            dgvKoshin.Rows(sel1).Selected = True
                            Return False
                        End If

                        '税率の必須チェックを行う（税区分が未設定の場合以外は)(更新用）
                        If IsNothing(dgvKoshin.Rows(sel1).Cells("cmbKoshin_Zeiritsu").Value) Then
                            strBuf = String.Empty
                        Else
                            strBuf = dgvKoshin.Rows(sel1).Cells("cmbKoshin_Zeiritsu").Value.ToString
                        End If

                        ' A non-numeric tax category in the renewal grid also throws into the
                        ' E0028 handler.
                        idx1 = Integer.Parse(dgvKoshin.Rows(sel1).Cells("cmbKoshin_Zeikubun").Value.ToString)

                        If idx1.CompareTo(2) < 0 Then

                            '未設定なし
                            '税率未入力を求める：
                            If Not String.IsNullOrWhiteSpace(strBuf) Then
                                '$1が「未設定」または「なし」の場合、$2は空欄にしてください。
                                msgLogic.DispMsg("E0104", _strDefaultFormText, "税区分が「未設定」または「なし」", "税率")
                                tabMain.SelectedTab = tabBase
                                tabDetail.SelectedTab = tabNyukin
                                dgvKoshin.Rows(sel1).Selected = True
                                Return False
                            End If
                        Else

                            idx1 = Integer.Parse(dgvKoshin.Rows(sel1).Cells("cmbKoshin_Zeikubun").Value.ToString)

                            If idx1.CompareTo(2) = 0 Then
                                '数値（消費税／内税／外税の場合）ならば、
                                '必須となるので、
                                '入力必須チェック：
                                If String.IsNullOrWhiteSpace(strBuf) Then
                                    msgLogic.DispMsg("E0002", _strDefaultFormText, "税率")
                                    tabMain.SelectedTab = tabBase
                                    tabDetail.SelectedTab = tabNyukin
                                    dgvKoshin.Rows(sel1).Selected = True
                                    Return False
                                End If
                            End If

                        End If

                    End If

                Next sel1

                '■契約締結タブの情報：
                '---------------

                '貸主の必須チェックを行う
                If (String.IsNullOrWhiteSpace(txtKASHINUSHI_ID.Text)) Then
                    ' The contract tab's three required fields are checked in a fixed order:
                    ' lessor, owner, then start date. Only the first missing one is reported.
                    msgLogic.DispMsg("E0002", _strDefaultFormText, "貸主")
                    tabMain.SelectedTab = tabKeiyaku
                    txtKASHINUSHI_ID.Focus()
                    Return False
                End If

                '所有者の必須チェックを行う
                If (String.IsNullOrWhiteSpace(txtOWNER_ID.Text)) Then
                    msgLogic.DispMsg("E0002", _strDefaultFormText, "所有者")
                    tabMain.SelectedTab = tabKeiyaku
                    txtOWNER_ID.Focus()
                    Return False
                End If

                '所有開始日の必須チェックを行う
                If (String.IsNullOrWhiteSpace(txtOWN_START_DATE.Text)) Then
                    msgLogic.DispMsg("E0002", _strDefaultFormText, "所有開始日")
                    tabMain.SelectedTab = tabKeiyaku
                    txtOWN_START_DATE.Focus()
                    Return False
                End If

                '登録時に所有終了日を入力した場合
                If intMode = CInt(DefineModule.EProcMode.INS) AndAlso
                        Not String.IsNullOrWhiteSpace(txtOWN_END_DATE.Text) Then

                    '「E0104」を表示して終了
                    msgLogic.DispMsg("E0104", _strDefaultFormText, "新規登録", "所有終了日")
                    ' A new registration may not carry an ownership end date, whatever the owner
                    ' class.
                    tabMain.SelectedTab = tabKeiyaku
                    txtOWN_END_DATE.Focus()
                    Return False

                End If

                If intMode = CInt(DefineModule.EProcMode.UPD) Then

                    ' CNGLong turns the start date into a Long so it can be compared with the end
                    ' date and with the owner list's start date further down.
                    Dim longOwnStartDate As Long = _
                        fmtLogic.CNGLong(txtOWN_START_DATE.Value)

                    '自社物件＆事業用ならば新規＆更新では
                    '所有終了日の必須チェックを行う：
                    If _intOwnClassCd.Equals(DefineModule.EOwnerClass.Own) AndAlso
                       _isEntryEndDate Then

                        ' An end date is optional even in this branch. When one is given it must
                        ' not be earlier than the start date.
                        If Not String.IsNullOrWhiteSpace(txtOWN_END_DATE.Text) Then

                            '終了日付 > 開始日付に対するチェック：

                            Dim longOwnEndDate As Long =
                            fmtLogic.CNGLong(txtOWN_END_DATE.Value)

                            ' The check fails only when the start is after the end, so a start and
                            ' end on the same day pass.
                            If longOwnStartDate.CompareTo(longOwnEndDate) > 0 Then
                                msgLogic.DispMsg("E0004", _strDefaultFormText, "所有開始日", "所有終了日")
                                tabMain.SelectedTab = tabKeiyaku
                                txtOWN_END_DATE.Focus()
                                Return False
                            End If
                        End If
                        '直近の所有者には請求情報が存在しない場合、登録・更新は不可
                        If Not IsNoExistGyomuKikanToSeikyu() Then
                            ' This runs whether or not an end date was entered.
                            ' IsNoExistGyomuKikanToSeikyu must return True, or the save is refused
                            ' with E0160.
                            msgLogic.DispMsg("E0160", _strDefaultFormText)
                            tabMain.SelectedTab = tabKeiyaku
                            txtOWN_END_DATE.Focus()
                            Return False
                        End If
                    Else
                        '以下の条件以外で所有終了日を入力している場合
                        If Not String.IsNullOrWhiteSpace(txtOWN_END_DATE.Text) Then
                            '「E0104」を表示して終了
                            msgLogic.DispMsg("E0104", _strDefaultFormText, "所有者変更", "所有終了日")
                            ' Outside the own-property branch with _isEntryEndDate set, any end
                            ' date entered on update is rejected.
                            tabMain.SelectedTab = tabKeiyaku
                            txtOWN_END_DATE.Focus()
                            Return False
                        End If
                    End If

                    ' The text boxes are compared as strings with _ownKashinushiID and
                    ' _ownOwnerID. Any difference is refused with E0141, and focus moves to
                    ' btnUpdRoomOwn.
                    If Not txtKASHINUSHI_ID.Text.Equals(_ownKashinushiID.ToString) OrElse _
                       Not txtOWNER_ID.Text.Equals(_ownOwnerID.ToString) Then

                        '所有者変更ならば、部屋管理で行ってください（所有者を変更）。
                        msgLogic.DispMsg("E0141", _strDefaultFormText)
                        tabMain.SelectedTab = tabKeiyaku
                        btnUpdRoomOwn.Focus()
                        Return False

                    End If

                    ' Because the check above returns on any difference, this condition is always
                    ' True when reached. Row 0 of dgvRoomOwnList supplies the stored start and end
                    ' dates. An empty list, or an end-date cell of Nothing, throws and ends in the
                    ' E0028 handler.
                    If txtKASHINUSHI_ID.Text.Equals(_ownKashinushiID.ToString) AndAlso
                       txtOWNER_ID.Text.Equals(_ownOwnerID.ToString) Then
                        '新設（登録可能なもの）：
                        'ただし、
                        '"所有終了日"が設定されている可能性がある。
                        Dim longOwnStartDate2 As Long =
                        fmtLogic.CNGLong(CDate(dgvRoomOwnList.Rows(0).Cells("colOWN_START_DATE").Value))

                        If Not String.IsNullOrWhiteSpace(
                               dgvRoomOwnList.Rows(0).Cells("colOWN_END_DATE").Value.ToString()) Then
                            '＆既に所有終了日が登録されている‘貸主、所有者’について、‘所有開始日’は変更できません。
                            If Not longOwnStartDate.Equals(longOwnStartDate2) Then
                                ' The start date can only be changed while row 0 has no end date.
                                ' Once an end date is recorded, any change to the start date gives
                                ' E0034.
                                msgLogic.DispMsg("E0034", _strDefaultFormText, "既に所有終了日が登録されている貸主、所有者について", "所有開始日を変更")
                                tabMain.SelectedTab = tabKeiyaku
                                txtKASHINUSHI_ID.SelectAll()
                                txtKASHINUSHI_ID.Focus()
                                Return False
                            End If

                        End If

                        '新設＆登録可能
                    End If
                End If

                '2022/09/01　グリッドのチェック処理の後に移動
                If intMode = CInt(DefineModule.EProcMode.INS) OrElse (intMode = CInt(DefineModule.EProcMode.UPD) And Not txtROOM_NO.Text.Equals(txtRmInfo_RoomNo.Text)) Then

                    'キー項目存在チェック（部屋）
                    If CheckRoomExist(txtROOM_NO.Text, True) Then
                        '「E0113：入力した部屋番号（$1）は、部屋を管理する為に登録済みです。」
                        msgLogic.DispMsg("E0113", _strDefaultFormText, txtROOM_NO.Text)
                        ' This branch runs for an insert, or for an update whose room number
                        ' differs from txtRmInfo_RoomNo. Another valid room with the same ROOM_NO
                        ' under this property blocks the save. A query error here comes back as an
                        ' exception and is handled by the outer Catch.
                        tabMain.SelectedTab = tabBase
                        tabDetail.SelectedTab = tabMadori
                        txtROOM_NO.SelectAll()
                        txtROOM_NO.Focus()
                        Return False
                    End If
                Else
                    'キー項目存在チェック（部屋）
                    If Not CheckRoomExist(_roomID, False) Then
                        '「E0022：$1を取得できませんでした。」
                        msgLogic.DispMsg("E0022", _strDefaultFormText, "部屋IDの情報")
                        ' For an update that keeps its room number, the room's own ID must still
                        ' be found as a valid row. A query error makes CheckRoomExist show E0028
                        ' and return False, so E0022 is then shown as well.
                        tabMain.SelectedTab = tabBase
                        tabDetail.SelectedTab = tabMadori
                        btnEnd.Focus()
                        Return False
                    End If
                End If
            Else
                '請求の締結済みチェック
                If Not CheckSeisanStatus() Then
                    'E0111 「すでに請求を締結しているため、入居者情報を更新できません。
                    '請求ステータスを未締結へ戻してから入居者情報を更新してください。」を出力し、処理を行わない。
                    msgLogic.DispMsg("E0111", _strDefaultFormText)
                    ' In modes other than insert and update, the only check is the billing status
                    ' query. If that query fails, E0111 also follows its own E0028 message.
                    btnEnd.Focus()
                    Return False
                End If
            End If

            ' True is returned only after every check for the current mode has passed.
            Return True

        Catch ex As Exception
            'mymsg）データチェック時にエラーが発生。:データチェック
            msgLogic.DispMsg("E0028", _strDefaultFormText, "入力データチェック")
            ' The logger is named after the current method, and only the stack trace is written,
            ' not the exception message.
            Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 部屋番号存在チェック
    ''' </summary>
    ''' <param name="key"></param>
    ''' <param name="flgNo"></param>
    ''' <returns></returns>
    Private Function CheckRoomExist(ByVal key As String, ByVal Optional flgNo As Boolean = False) As Boolean

        ' Returns True when a valid room under _bukkenID matches key. With flgNo True, key is
        ' matched against ROOM_NO as text. Otherwise it is sent as an Int ROOM_ID parameter. On
        ' error with flgNo True the exception is passed to the caller. With flgNo False it shows
        ' E0028 and returns False, the same result as no match.
        Dim msgLogic As New CommonMsg()
        Dim fmtLogic As New CommonFormat()
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)

        Try

            ' The SQL is assembled in sbSql, and its parameter values are gathered in a DataTable
            ' built by CreateParamDataTable and filled by AddParamDataTable.
            Dim sbSql As New Text.StringBuilder()
            Dim dtb As New DataTable()
            Dim dtbResult As New DataTable()

            'パラメーターを作成する
            dtb = CreateParamDataTable()

            'パラメーターを追加する
            AddParamDataTable(dtb, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)

            sbSql.Append("SELECT a.ROOM_NO")
            sbSql.Append(" FROM T_ROOM a")

            ' The valid-status value is written into the SQL text as a number, while the property
            ' and room keys go through parameters.
            sbSql.Append(" WHERE a.DFG = " & CInt(DefineModule.EValStatus.Valid))

            sbSql.Append(" AND a.BUKKEN_ID = @BUKKEN_ID")

            ' The key is compared either to ROOM_NO or to ROOM_ID, never to both. The same string
            ' key is sent with SqlDbType.Int in the second case.
            If flgNo Then
                sbSql.Append(" AND a.ROOM_NO = @ROOM_NO")

                'パラメーターを追加する
                AddParamDataTable(dtb, "@ROOM_NO", SqlDbType.NVarChar, key)
            Else
                sbSql.Append(" AND a.ROOM_ID = @ROOM_ID")

                'パラメーターを追加する
                AddParamDataTable(dtb, "@ROOM_ID", SqlDbType.Int, key)
            End If

            'SQL実行
            dtbResult = GetDataTable(sbSql.ToString(), dtb)
            ' The command text with parameters is logged after the query runs, so a failed query
            ' never reaches this line.
            log.Info(mdlCommandTextWithParameters)
            ' One matching row is enough. The row count is only tested against zero, so duplicates
            ' give the same True.
            If dtbResult.Rows.Count > 0 Then

                Return True
            Else
                Return False
            End If


        Catch ex As Exception
            ' Throw with no argument rethrows the same exception, so the SaveDataCheck handler
            ' reports it under its own E0028 text.
            If flgNo Then Throw
            'mymsg）対象データが存在するかどうかの確認時にエラーが発生。:部屋番号存在チェック
            msgLogic.DispMsg("E0028", _strDefaultFormText, "部屋番号存在チェック")
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 請求ステータスの確認
    ''' </summary>
    ''' <returns></returns>
    Private Function CheckSeisanStatus() As Boolean

        ' Returns True when the room can be updated. Returns False when the query finds a row, or
        ' when the query itself fails.
        Dim subMsg As New CommonMsg()
        Dim subFmt As New CommonFormat()
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)

        Try
            Dim sbSql As New Text.StringBuilder()
            Dim dtbParam As New DataTable()
            Dim dtbResult As New DataTable()


            'パラメーターを作成する
            dtbParam = CreateParamDataTable()

            ' The query returns a constant row for each match, because only the number of rows is
            ' used.
            sbSql.Append("SELECT 1 AS NG ")
            ' The subquery keeps only the highest KY_SEQ for each KEIYAKU_ID, BUKKEN_ID and
            ' ROOM_ID. Example: a contract with sequences 1 and 2 is joined only at 2, so a
            ' status-0 cancel row at sequence 1 does not block.
            sbSql.Append(" FROM (SELECT y.KEIYAKU_ID, MAX(y.KY_SEQ) KY_SEQ, y.BUKKEN_ID, y.ROOM_ID FROM T_KEIYAKU y GROUP BY y.KEIYAKU_ID, y.BUKKEN_ID, y.ROOM_ID) a")
            sbSql.Append(" INNER JOIN T_KEIYAKU_CANCEL b ON a.KEIYAKU_ID = b.KEIYAKU_ID AND a.KY_SEQ = b.KY_SEQ AND a.BUKKEN_ID = b.BUKKEN_ID AND b.SEISAN_STATUS = 0")
            ' T_ROOM is joined through the WHERE clause that follows, matching on both BUKKEN_ID
            ' and ROOM_ID, and is then narrowed to this form's property and room.
            sbSql.Append(" ,T_ROOM c")
            sbSql.Append(" WHERE a.BUKKEN_ID = c.BUKKEN_ID")
            sbSql.Append(" AND a.ROOM_ID = c.ROOM_ID")
            sbSql.Append(" AND c.BUKKEN_ID = @BUKKEN_ID")
            sbSql.Append(" AND c.ROOM_ID = @ROOM_ID")

            'パラメーターを追加する
            AddParamDataTable(dtbParam, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            AddParamDataTable(dtbParam, "@ROOM_ID", SqlDbType.Int, _roomID)

            dtbResult = GetDataTable(sbSql.ToString(), dtbParam)
            log.Info(mdlCommandTextWithParameters)
            ' Any remaining row means the latest sequence of one of the room's contracts has a
            ' cancel record with SEISAN_STATUS 0, and that blocks the update.
            If dtbResult.Rows.Count > 0 Then
                Return False
            End If

            Return True

        Catch ex As Exception
            'mymsg）対象データが存在するかどうかの確認時にエラーが発生。:契約終了チェック
            subMsg.DispMsg("E0028", _strDefaultFormText, "契約終了チェック")
            log.Error(ex.StackTrace)
            ' A failed query also returns False, so the caller reacts the same way as when a
            ' blocking row is found.
            Return False
        End Try

    End Function

End Class
