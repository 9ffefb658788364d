' Validates the property entry form before saving, and inserts a new property record.
' SaveDataCheck checks the new and edit modes in a fixed order and stops at the first failure: it
' shows a message, switches to the tab holding the field, focuses it and returns False. Along the
' way it queries the database through CheckBukkenExist for property-number clashes. In every mode
' it also calls CheckSeisanStatus to look for unsettled cancellations. InsertSQL opens one
' transaction on the shared connection Con, draws a new id with GetSeq, writes the row with
' SetBUKKEN and, for ownership class 1, the ownership row, committing only if every step
' succeeded.
Imports System.Text
Imports System.Text.RegularExpressions
Imports log4net

Partial Public Class frmBukkenEnt
    Inherits Form

#Region "入力データチェック"

    ''' <summary>
    ''' [入力]データチェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SaveDataCheck() As Boolean
        ' Helper objects are created per call: clsMsg shows every message below, clsFormat
        ' converts the date values, and clsComm checks the postal code and converts the range
        ' bounds.
        Dim clsMsg As New CommonMsg
        Dim clsControl As New CommonControl
        Dim clsFormat As New CommonFormat
        Dim clsComm As New Common

        ' Any exception inside the checks ends in the Catch below, which reports E0028 and returns
        ' False, so a crash never counts as a pass. This includes a failed Integer.Parse or an
        ' empty grid row lookup.
        Try

            ' Only modes 1 (new) and 2 (edit) run the field checks. Any other value of intMode,
            ' such as the condition-search case, skips straight to the settlement check near the
            ' end.
            If intMode = 1 Or intMode = 2 Then
                'データ変更チェック
                If Not _flgDirty Then
                    'W0101    更新するデータがありません。
                    clsMsg.DispMsg("W0101", _strDefaultFormText)
                    ' Exit Function leaves without a Return, so the function yields Boolean's
                    ' default of False. Unlike the other failures, no tab or focus is changed.
                    Exit Function
                End If

                '物件番号の入力チェック
                If String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
                    'E0002    有効な値を入力してください 
                    '[]が入力されていません。入力してください。
                    clsMsg.DispMsg("E0002", _strDefaultFormText, "物件番号")
                    ' The tab holding the field is selected before Focus is called, because
                    ' WinForms won't focus a control on a hidden tab page. Every failure below
                    ' follows this tab-then-focus order.
                    tabMain.SelectedTab = tabBase
                    txtBUKKEN_NO.Focus()
                    Return False
                End If

                '物件名の入力チェック
                If String.IsNullOrWhiteSpace(txtBUKKEN_MEI.Text) Then
                    'E0002    有効な値を入力してください 
                    '[]が入力されていません。入力してください。
                    clsMsg.DispMsg("E0002", _strDefaultFormText, "物件名")
                    tabMain.SelectedTab = tabBase
                    txtBUKKEN_MEI.Focus()
                    Return False
                End If

                '物件名カナの入力チェック
                If String.IsNullOrWhiteSpace(txtBUKKEN_MEI_KANA.Text) Then
                    'E0002    有効な値を入力してください 
                    '[]が入力されていません。入力してください。
                    clsMsg.DispMsg("E0002", _strDefaultFormText, "物件名カナ")
                    tabMain.SelectedTab = tabBase
                    txtBUKKEN_MEI_KANA.Focus()
                    Return False
                End If

                '共同所有の場合
                If cmbOwnClassCD.SelectedValue = 1 Then
                    '貸主ID・所有者ID・所有開始日
                    '貸主 必須チェック
                    If String.IsNullOrWhiteSpace(txtKASHINUSHI_ID.Text) Then
                        'E0002    有効な値を入力してください 
                        '[]が入力されていません。入力してください。
                        clsMsg.DispMsg("E0002", _strDefaultFormText, "貸主")
                        tabMain.SelectedTab = tabKeiyaku
                        tabKeiyakuSub.SelectedTab = tabBukkenOwn
                        txtKASHINUSHI_ID.Focus()
                        Return False
                    End If

                    '所有者 必須チェック
                    If String.IsNullOrWhiteSpace(txtOWNER_ID.Text) Then
                        'E0002    有効な値を入力してください 
                        '[]が入力されていません。入力してください。
                        clsMsg.DispMsg("E0002", _strDefaultFormText, "所有者")
                        tabMain.SelectedTab = tabKeiyaku
                        tabKeiyakuSub.SelectedTab = tabBukkenOwn
                        txtOWNER_ID.Focus()
                        Return False
                    End If

                    '所有開始日 必須チェック
                    If String.IsNullOrWhiteSpace(txtOWN_START_DATE.Text) Then
                        'E0002    有効な値を入力してください 
                        '[]が入力されていません。入力してください。
                        clsMsg.DispMsg("E0002", _strDefaultFormText, "所有開始日")
                        tabMain.SelectedTab = tabKeiyaku
                        tabKeiyakuSub.SelectedTab = tabBukkenOwn
                        txtOWN_START_DATE.Focus()
                        Return False
                    End If

                Else
                    '共同所有に無い場合は空白にして登録
                    If Not String.IsNullOrWhiteSpace(txtKASHINUSHI_ID.Text) Then
                        '共同所有以外の場合、貸主・所有者・所有開始日をクリアしてください。
                        clsMsg.DispMsg("E0104", _strDefaultFormText, "区分所有物件", "貸主")
                        tabMain.SelectedTab = tabKeiyaku
                        tabKeiyakuSub.SelectedTab = tabBukkenOwn
                        txtKASHINUSHI_ID.Focus()
                        Return False
                    End If

                    If Not String.IsNullOrWhiteSpace(txtOWNER_ID.Text) Then
                        '共同所有以外の場合、貸主・所有者・所有開始日をクリアしてください。
                        clsMsg.DispMsg("E0104", _strDefaultFormText, "区分所有物件", "所有者")
                        tabMain.SelectedTab = tabKeiyaku
                        tabKeiyakuSub.SelectedTab = tabBukkenOwn
                        txtOWNER_ID.Focus()
                        Return False
                    End If

                    ' For a class other than 1, a filled start date is not an error. It is cleared
                    ' here and validation carries on, so the record is saved with an empty start
                    ' date.
                    If Not String.IsNullOrWhiteSpace(txtOWN_START_DATE.Text) Then
                        ' Reading Handle makes WinForms create the control's native handle if it
                        ' doesn't exist yet, before the next line clears its text.
                        Dim dummy = txtOWN_START_DATE.Handle
                        txtOWN_START_DATE.Text = String.Empty
                    End If

                End If

                '所有終了日 入力チェック　新規登録の時は入力できない
                If intMode = 1 Then
                    ' In new mode an ownership end date is refused for every ownership class,
                    ' because this check sits outside the class test.
                    If Not String.IsNullOrWhiteSpace(txtOWN_END_DATE.Text) Then
                        '[]は入力出来ません。
                        clsMsg.DispMsg("E0104", _strDefaultFormText, "新規登録", "所有終了日")
                        tabMain.SelectedTab = tabKeiyaku
                        tabKeiyakuSub.SelectedTab = tabBukkenOwn
                        txtOWN_END_DATE.Focus()
                        Return False
                    End If
                End If

                '修正の場合
                If intMode = 2 Then
                    '共同所有の場合
                    If cmbOwnClassCD.SelectedValue = 1 Then
                        ' The start date is converted with CNGLong so it can be compared as a
                        ' plain Long. The end date and the grid's stored start date get the same
                        ' conversion, which keeps all three comparable.
                        Dim lngDate As Long = clsFormat.CNGLong(txtOWN_START_DATE.Value)

                        '所有終了日が入力されている場合、所有開始日 ≦ 所有終了日チェック
                        If Not String.IsNullOrWhiteSpace(txtOWN_END_DATE.Text) Then
                            Dim lngEndDATE As Long = clsFormat.CNGLong(txtOWN_END_DATE.Value)
                            ' Equal values pass; only a start value strictly greater than the end
                            ' value shows E0004.
                            If lngDate > lngEndDATE Then
                                '[所有開始日]は[所有終了日]より小さい日にしてください。 
                                clsMsg.DispMsg("E0004", _strDefaultFormText, "所有開始日", "所有終了日")
                                tabMain.SelectedTab = tabKeiyaku
                                tabKeiyakuSub.SelectedTab = tabBukkenOwn
                                txtOWN_START_DATE.Focus()
                                Return False
                            End If
                        End If

                        '貸主、所有者、所有開始日が変更してないと更新不可にする
                        If Not txtKASHINUSHI_ID.Text.Equals(_ownKashinushiID.ToString) OrElse Not txtOWNER_ID.Text.Equals(_ownOwnerID.ToString) Then
                            clsMsg.DispMsg("E0141", _strDefaultFormText)
                            tabMain.SelectedTab = tabKeiyaku
                            tabKeiyakuSub.SelectedTab = tabBukkenOwn
                            btnUpdBukkenOwn.Focus()
                            Return False
                        Else
                            If txtKASHINUSHI_ID.Text.Equals(_ownKashinushiID.ToString) AndAlso txtOWNER_ID.Text.Equals(_ownOwnerID.ToString) Then
                                '所有終了日が入力されてないと変更不可
                                Dim lngOldDate As Long = clsFormat.CNGLong(dgvBukkenOwnList.Rows(0).Cells("colOWN_START_DATE").Value)
                                ' The start date is locked only when row 0 already has an end
                                ' date; with no end date it may change freely. Example: stored
                                ' start converts to 100 and an end date is filled in. A form start
                                ' of 105 gives E0034, while 100 passes.
                                If Not String.IsNullOrWhiteSpace(dgvBukkenOwnList.Rows(0).Cells("colOWN_END_DATE").Value.ToString) Then
                                    If Not lngDate.Equals(lngOldDate) Then
                                        '[]について登録されている[]は変更できません。 
                                        '[]から[]へ変更して下さい。
                                        clsMsg.DispMsg("E0034", _strDefaultFormText, "既に所有終了日が登録されている貸主、所有者について", "所有開始日を変更")
                                        tabMain.SelectedTab = tabKeiyaku
                                        tabKeiyakuSub.SelectedTab = tabBukkenOwn
                                        txtKASHINUSHI_ID.SelectAll()
                                        txtKASHINUSHI_ID.Focus()
                                        Return False
                                    End If
                                End If

                            End If

                        End If

                    End If

                End If

                '物件名カナの入力チェック
                '半角（ｶﾀｶﾅ, 英数, 一部記号 [ . &- \ ]）のみ許可する (空白、¥、ｶﾀｶﾅに変換)
                If Not String.IsNullOrWhiteSpace(txtBUKKEN_MEI_KANA.Text) Then
                    ' Allowed characters are U+0020–U+007E (every printable ASCII character, space
                    ' included), U+FF61–U+FF9F (half-width katakana and its punctuation) and
                    ' U+00A5 (yen sign). The anchors and + require every character to fall in
                    ' those ranges. Example: "ﾋﾞﾙ A-1" matches, while full-width "ビル" fails and
                    ' shows E0151.
                    Dim regex5 As New Regex("^[\u0020-\u007E\uFF61-\uFF9F\u00A5]+$")
                    If Not regex5.IsMatch(txtBUKKEN_MEI_KANA.Text) Then
                        'E0151   ○○に入力できない文字が使われています。
                        clsMsg.DispMsg("E0151", Me.Text, "物件名カナ")
                        tabMain.SelectedTab = tabBase
                        txtBUKKEN_MEI_KANA.SelectAll()
                        txtBUKKEN_MEI_KANA.Focus()
                        ' The IME is switched to half-width katakana after focusing, so the user
                        ' retypes the name in the accepted script.
                        txtBUKKEN_MEI_KANA.ImeMode = ImeMode.KatakanaHalf
                        Return False
                    End If
                End If

                '郵便番号の入力形式チェック（000-0000）※ハイフンのみセット
                If Not String.IsNullOrWhiteSpace(txtPOST_CD.Text.Replace("-", "").Replace(" ", "")) Then
                    If Not clsComm.IsPostCD(txtPOST_CD.Text) Then
                        'E0103    形式に沿った値を入力してください 
                        '入力した値は形式に沿っていません。入力された情報を確認してください。
                        clsMsg.DispMsg("E0103", _strDefaultFormText, "郵便番号")
                        tabMain.SelectedTab = tabBase
                        txtPOST_CD.Focus()
                        txtPOST_CD.SelectAll()
                        Return False
                    End If
                End If

                Dim intOwnClass As Integer
                ' The class is read here a second way, as the "id" field of SelectedItem parsed to
                ' Integer. Class 1 again needs both lender and owner; failure reports E0109 and
                ' focuses whichever is empty, lender first.
                If Not String.IsNullOrWhiteSpace(cmbOwnClassCD.SelectedValue) Then
                    intOwnClass = Integer.Parse(cmbOwnClassCD.SelectedItem("id"))
                    If intOwnClass = 1 Then
                        If String.IsNullOrWhiteSpace(txtKASHINUSHI_ID.Text) OrElse String.IsNullOrWhiteSpace(txtOWNER_ID.Text) Then
                            '区分所有物件の場合、貸主と所有者を入力してください。
                            clsMsg.DispMsg("E0109", _strDefaultFormText)
                            tabMain.SelectedTab = tabKeiyaku
                            tabKeiyakuSub.SelectedTab = tabBukkenOwn
                            If String.IsNullOrWhiteSpace(txtKASHINUSHI_ID.Text) Then
                                txtKASHINUSHI_ID.Focus()
                            Else
                                txtOWNER_ID.Focus()
                            End If
                            Return False
                        End If
                    End If

                End If

                '物件ID存在チェック
                If intMode = 1 OrElse (intMode = 2 And Not txtBUKKEN_NO.Text.Equals(txtBukkenInfo_Bukken_no.Text)) Then

                    'DBに登録されていないかチェック　（物件情報ボタンの時はチェックしない）
                    If Not CheckBukkenExist(2) Then
                    Else
                        'E0110 入力された物件番号はすでに登録されています。入力された情報をご確認ください。
                        clsMsg.DispMsg("E0110", _strDefaultFormText, txtBUKKEN_NO.Text)
                        tabMain.SelectedTab = tabBase
                        txtBUKKEN_NO.SelectAll()
                        txtBUKKEN_NO.Focus()
                        Return False
                    End If

                Else
                    'DBに登録されているかチェック　（物件情報ボタンの時はチェックする）
                    If Not CheckBukkenExist(3) Then
                        'E0022 指定された[]の情報が見つかりませんでした。
                        clsMsg.DispMsg("E0022", _strDefaultFormText, "物件ID")
                        tabMain.SelectedTab = tabBase
                        txtBUKKEN_NO.SelectAll()
                        txtBUKKEN_NO.Focus()
                        Return False
                    End If
                End If

                '空室数・解約率・平均空室期間・未回収家賃は空白許可

                '空室数From必須チェック
                If chkEMPTY_COUNT.Checked And String.IsNullOrWhiteSpace(txtEMPTY_COUNT_L.Text) Then
                    clsMsg.DispMsg("E0002", _strDefaultFormText, "空室数From")
                    tabMain.SelectedTab = tabOshirase
                    txtEMPTY_COUNT_L.Focus()
                    Return False
                End If

                '解約率From必須チェック
                If chkCANCEL_RATE.Checked And String.IsNullOrWhiteSpace(txtCANCEL_RATE_L.Text) Then
                    clsMsg.DispMsg("E0002", _strDefaultFormText, "解約率From")
                    tabMain.SelectedTab = tabOshirase
                    txtCANCEL_RATE_L.Focus()
                    Return False
                End If


                '平均空室From必須チェック
                If chkEMPTY_KIKAN.Checked And String.IsNullOrWhiteSpace(txtEMPTY_KIKAN_L.Text) Then
                    clsMsg.DispMsg("E0002", _strDefaultFormText, "平均空室期間From")
                    tabMain.SelectedTab = tabOshirase
                    txtEMPTY_KIKAN_L.Focus()
                    Return False
                End If

                '未回収家賃From必須チェック
                If chkYACHIN_MIKAISHU.Checked And String.IsNullOrWhiteSpace(txtYACHIN_MIKAISHU_L.Text) Then
                    clsMsg.DispMsg("E0002", _strDefaultFormText, "未回収家賃From")
                    tabMain.SelectedTab = tabOshirase
                    txtYACHIN_MIKAISHU_L.Focus()
                    Return False
                End If


                '空室数To必須チェック
                If chkEMPTY_COUNT.Checked And String.IsNullOrWhiteSpace(txtEMPTY_COUNT_H.Text) Then
                    clsMsg.DispMsg("E0002", _strDefaultFormText, "空室数To")
                    tabMain.SelectedTab = tabOshirase
                    txtEMPTY_COUNT_H.Focus()
                    Return False
                End If

                '解約率To必須チェック
                If chkCANCEL_RATE.Checked And String.IsNullOrWhiteSpace(txtCANCEL_RATE_H.Text) Then
                    clsMsg.DispMsg("E0002", _strDefaultFormText, "解約率To")
                    tabMain.SelectedTab = tabOshirase
                    txtCANCEL_RATE_H.Focus()
                    Return False
                End If

                '平均空室To必須チェック
                If chkEMPTY_KIKAN.Checked And String.IsNullOrWhiteSpace(txtEMPTY_KIKAN_H.Text) Then
                    clsMsg.DispMsg("E0002", _strDefaultFormText, "平均空室期間To")
                    tabMain.SelectedTab = tabOshirase
                    txtEMPTY_KIKAN_H.Focus()
                    Return False
                End If

                '未回収家賃To必須チェック
                If chkYACHIN_MIKAISHU.Checked And String.IsNullOrWhiteSpace(txtYACHIN_MIKAISHU_H.Text) Then
                    clsMsg.DispMsg("E0002", _strDefaultFormText, "未回収家賃To")
                    tabMain.SelectedTab = tabOshirase
                    txtYACHIN_MIKAISHU_H.Focus()
                    Return False
                End If

                '空室数From.Text < 空室数To.Text
                If chkEMPTY_COUNT.Checked Then
                    ' Both bounds go through FncConvZeno, and From must be strictly smaller than
                    ' To. Example: From 3, To 5 passes, while From 5, To 5 or From 6, To 5 fails
                    ' with E0020. The three ranges below follow the same strict rule.
                    If clsComm.FncConvZeno(txtEMPTY_COUNT_L.Text) >= clsComm.FncConvZeno(txtEMPTY_COUNT_H.Text) Then
                        'E0020 空室数Fromは空室数Toより小さい値を入力してください。
                        clsMsg.DispMsg("E0020", _strDefaultFormText, "空室数From", "空室数Toより小さい値")
                        tabMain.SelectedTab = tabOshirase
                        txtEMPTY_COUNT_L.Focus()
                        Return False
                    End If
                End If

                '解約率From.Text < 解約率To.Text
                If chkCANCEL_RATE.Checked Then
                    If clsComm.FncConvZeno(txtCANCEL_RATE_L.Text) >= clsComm.FncConvZeno(txtCANCEL_RATE_H.Text) Then
                        'E0020 解約率Fromは解約率Toより小さい値を入力してください。
                        clsMsg.DispMsg("E0020", _strDefaultFormText, "解約率From", "解約率Toより小さい値")
                        tabMain.SelectedTab = tabOshirase
                        txtCANCEL_RATE_L.Focus()
                        Return False
                    End If
                End If

                '平均空室期間From.Text < 平均空室期間To.Text
                If chkEMPTY_KIKAN.Checked Then
                    If clsComm.FncConvZeno(txtEMPTY_KIKAN_L.Text) >= clsComm.FncConvZeno(txtEMPTY_KIKAN_H.Text) Then
                        'E0020 平均空室期間Fromは平均空室期間Toより小さい値を入力してください。
                        clsMsg.DispMsg("E0020", _strDefaultFormText, "平均空室期間From", "平均空室期間Toより小さい値")
                        tabMain.SelectedTab = tabOshirase
                        txtEMPTY_KIKAN_L.Focus()
                        Return False
                    End If
                End If

                '未回収家賃From.Text < 未回収家賃To.Text
                If chkYACHIN_MIKAISHU.Checked Then
                    If clsComm.FncConvZeno(txtYACHIN_MIKAISHU_L.Text) >= clsComm.FncConvZeno(txtYACHIN_MIKAISHU_H.Text) Then
                        'E0020 未回収家賃Fromは未回収家賃Toより小さい値を入力してください。
                        clsMsg.DispMsg("E0020", _strDefaultFormText, "未回収家賃From", "未回収家賃Toより小さい値")
                        tabMain.SelectedTab = tabOshirase
                        txtYACHIN_MIKAISHU_L.Focus()
                        Return False
                    End If
                End If

            Else
                '条件検索の場合


            End If

            '精算未確定チェック
            If Not CheckSeisanStatus() Then
                '物件に精算未確定情報があります。物件の精算処理を確認して下さい。
                clsMsg.DispMsg("E0111", _strDefaultFormText)
                ' Focus goes to btnEnd because no input field on this form clears the condition;
                ' the message points the user to the settlement process.
                btnEnd.Focus()
                Return False
            End If

            ' True is returned only after every check that applies to the current mode has passed.
            Return True

        Catch ex As Exception
            clsMsg.DispMsg("E0028", _strDefaultFormText, "入力データチェック")
            ' The logger is named after the current method, and only the stack trace is logged,
            ' not the exception message.
            LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return False
        End Try

    End Function

#End Region

    ''' <summary>
    ''' 物件の存在チェック
    ''' </summary>
    ''' <param name="kbn">キーの物件番号のみ＝２、物件ID＋物件番号＝３</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckBukkenExist(kbn As Integer) As Boolean
        Dim clsMsg As New CommonMsg
        Dim clsFormat As New CommonFormat
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            'SQL文の作成
            Dim sbSelectSQL As New StringBuilder
            Dim paramList As New DataTable
            Dim dt As New DataTable
            paramList = CreateParamDataTable()

            ' The query lists live rows (DFG = 0) with the given property number, and any returned
            ' row means True. In mode 1 the whole table is searched, because the BUKKEN_ID
            ' condition and its parameter are added only in mode 2.
            sbSelectSQL.Append("SELECT a.BUKKEN_NO")
            sbSelectSQL.Append(" FROM T_BUKKEN a")
            sbSelectSQL.Append(" WHERE a.DFG = " & 0)
            sbSelectSQL.Append(" AND a.BUKKEN_NO = @BUKKEN_NO")
            '修正の時

            If intMode = 2 Then
                '物件IDが検索キーの時以外、自身は除いて存在チェックする
                If kbn <> 3 Then
                    sbSelectSQL.Append(" AND a.BUKKEN_ID <> @BUKKEN_ID")
                Else
                    '物件IDが検索キーの時、自身は存在チェックする
                    sbSelectSQL.Append(" AND a.BUKKEN_ID = @BUKKEN_ID")
                End If
                ' The id comes from txtBukken_id's text, not from _bukkenID, and is bound as an
                ' Int parameter.
                AddParamDataTable(paramList, "@BUKKEN_ID", SqlDbType.Int, txtBukken_id.Text)
            End If

            AddParamDataTable(paramList, "@BUKKEN_NO", SqlDbType.Int, txtBUKKEN_NO.Text)

            'SQLの実行
            dt = GetDataTable(sbSelectSQL.ToString, paramList)
            ' The statement text with its parameter values, as held in
            ' mdlCommandTextWithParameters after the query, is written at Info level.
            logger.Info(mdlCommandTextWithParameters)

            If dt.Rows.Count > 0 Then
                '該当情報あり
                Return True
            Else
                '該当情報なし
                Return False
            End If

        Catch ex As Exception
            ' On an exception it shows E0028 and returns False, which SaveDataCheck reads the same
            ' way as "no matching row".
            clsMsg.DispMsg("E0028", _strDefaultFormText, "物件番号存在チェック")
            logger.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns True when the property has no contract with a cancellation whose SEISAN_STATUS is 0,
    ''' and False when one exists or the query fails. The id comes from the form field _bukkenID.
    ''' T_BUKKEN is joined only to require that a matching property row exists, with no DFG filter.
    ''' </summary>
    Private Function CheckSeisanStatus() As Boolean
        Dim clsMsg As New CommonMsg
        Dim clsFormat As New CommonFormat
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            'SQL文の作成
            Dim sbSelectSQL As New StringBuilder
            Dim paramList As New DataTable
            Dim dt As New DataTable
            paramList = CreateParamDataTable()

            ' The constant column is never read; only the number of returned rows matters.
            sbSelectSQL.Append("SELECT 1 AS NG ")
            sbSelectSQL.Append(" FROM T_KEIYAKU a")
            sbSelectSQL.Append(" INNER JOIN T_KEIYAKU_CANCEL b ON a.KEIYAKU_ID = b.KEIYAKU_ID AND b.SEISAN_STATUS = 0")
            sbSelectSQL.Append(" ,T_BUKKEN c")
            sbSelectSQL.Append(" WHERE a.BUKKEN_ID = c.BUKKEN_ID")
            sbSelectSQL.Append(" AND a.BUKKEN_ID = @BUKKEN_ID")
            AddParamDataTable(paramList, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)

            'SQLの実行
            dt = GetDataTable(sbSelectSQL.ToString, paramList)
            logger.Info(mdlCommandTextWithParameters)

            ' A found row means failure here, the reverse of CheckBukkenExist. Example: one
            ' contract with two unsettled cancellations returns two rows and False, and none
            ' returns True.
            If dt.Rows.Count > 0 Then
                '該当情報あり
                Return False
            Else
                '該当情報なし
                Return True
            End If

        Catch ex As Exception
            ' An exception also returns False, so SaveDataCheck shows E0111 right after this E0028
            ' message.
            clsMsg.DispMsg("E0028", _strDefaultFormText, "契約終了チェック")
            logger.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' INSERT処理　新規登録時
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function InsertSQL() As Integer
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Returns 0 on success and 9 on every failure path: no connection, no sequence value, a
        ' failed insert, or any exception. Finally closes the connection on all of them.
        Try
            Dim clsComm As New Common
            Dim clsMsg As New CommonMsg
            Dim strCommandTimeout As String

            ' One timestamp from GetDateTime is taken before the transaction and passed to both
            ' inserts, so the property row and its ownership row share the same creation time.
            Dim createDate As DateTime = clsComm.GetDateTime()

            'SQLの実行
            If Not ConnectionSet(Nothing) Then
                Return 9
            End If

            'DBコマンドのタイムアウト設定取得
            strCommandTimeout = GetDBCommandTimeOutSet()

            ' The command is bound to the shared connection Con and to a transaction begun on it.
            ' GetSeq, SetBUKKEN and InsBukkenOwn all run through this one command.
            Using cmd As New SqlClient.SqlCommand
                Dim tran As SqlClient.SqlTransaction
                tran = Con.BeginTransaction
                cmd.Connection = Con
                cmd.Transaction = tran

                ' -1 is GetSeq's failure sentinel. A value drawn from a SQL Server sequence is not
                ' given back by a later rollback, so ids can have gaps.
                Dim seq As Decimal = -1D
                ''物件管理NO採番********************************************************
                seq = GetSeq(cmd)
                ' This path returns 9 without calling Commit or Rollback, and the Finally block
                ' still closes the connection.
                If seq = -1 Then
                    MessageBox.Show("採番取得エラー")
                    logger.Error("採番取得エラー")
                    Return 9
                End If

                ' SetBUKKEN gets the new id as Integer. CInt throws OverflowException for a
                ' sequence value beyond the Int32 range, and the Catch turns that into 9. The
                ' Boolean result gates every later step.
                Dim blnReturn As Boolean
                '物件マスタに登録********************************************************
                blnReturn = SetBUKKEN(cmd, CInt(seq), createDate, strCommandTimeout)

                '共同所有の時
                Dim ownClass As Short

                ' The ownership row is written only for class 1, and only after the property row
                ' succeeded. _bukkenID is set to the new id first, so form code reading it sees
                ' the new record. It keeps that value even if the ownership insert then fails and
                ' everything is rolled back.
                If cmbOwnClassCD.SelectedValue = 1 AndAlso blnReturn Then
                    _bukkenID = seq
                    ownClass = Short.Parse("1")
                    blnReturn = InsBukkenOwn(cmd, ownClass, createDate, strCommandTimeout)
                End If

                ' Commit happens only if every insert returned True; a single False rolls back the
                ' property and ownership rows together.
                If blnReturn Then
                    tran.Commit()
                    ' The number box now holds the saved number; Mono validates the form's controls again as
                    ' it closes, and the box would refuse its own new number as taken (E0110).
                    RemoveHandler txtBUKKEN_NO.Validating, AddressOf TxtBUKKEN_NO_Validating
                    ' The confirmation shows the saved number and appears only after the commit,
                    ' so it never reports a save that was rolled back.
                    clsMsg.DispMsg("I0100", _strDefaultFormText, "物件の登録", "物件番号：" & txtBUKKEN_NO.Text)
                    Return 0
                Else
                    tran.Rollback()
                    Return 9
                End If

            End Using

        Catch ex As Exception
            logger.Error(ex.StackTrace)
            Return 9

        Finally
            ConnectionClose()

        End Try

    End Function

    ''' <summary>
    ''' 採番の取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetSeq(command As SqlClient.SqlCommand) As Decimal
        Dim sbSelectSQL As New StringBuilder
        Dim dtTable As System.Data.DataTable
        Dim paramList As DataTable
        ' -1 is returned when the query gives anything other than exactly one row, or when it
        ' throws. InsertSQL tests for that value.
        Dim seq As Decimal = -1D

        Try
            paramList = CreateParamDataTable()
            ' NEXT VALUE FOR draws from the SQL Server sequence seq_BUKKEN through the caller's
            ' command and its connection.
            sbSelectSQL.Append("SELECT NEXT VALUE FOR seq_BUKKEN AS SEQ")

            'SQLの実行
            dtTable = GetDataTable(command, sbSelectSQL.ToString, paramList)

            If dtTable.Rows.Count = 1 Then
                ' The SEQ cell is converted to text and parsed with Decimal.Parse; a parse failure
                ' lands in the Catch and yields -1.
                seq = Decimal.Parse(dtTable.Rows.Item(0).Item("SEQ"))
                Return seq
            Else
                Return seq
            End If

        Catch ex As System.Exception
            ' The raw exception message is shown to the user here, and InsertSQL then adds its own
            ' "採番取得エラー" message on top.
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return seq

        Finally
            dtTable = Nothing

        End Try

    End Function

    ''' <summary>
    ''' 物件マスタにInsert
    ''' </summary>
    ''' <param name="command"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetBUKKEN(command As SqlClient.SqlCommand, seq As Integer, createDate As DateTime, strTimeout As String) As Boolean
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim clsMsg As New CommonMsg

        Try
            Dim sbInsertSQL As New StringBuilder
            Dim blnReturn As Boolean

            'SQL文の設定
            sbInsertSQL.Append("INSERT INTO T_BUKKEN ")
            ' The column list and VALUES list are built in the same order, and INSERT pairs them
            ' by position. A new column must be added at the same place in both lists and given a
            ' parameter.
            sbInsertSQL.Append("(BUKKEN_ID")
            sbInsertSQL.Append(",BUKKEN_NO")
            sbInsertSQL.Append(",BUKKEN_MEI")
            sbInsertSQL.Append(",BUKKEN_MEI_KANA")
            sbInsertSQL.Append(",POST_CD")
            sbInsertSQL.Append(",ADDR1")
            sbInsertSQL.Append(",ADDR2")
            sbInsertSQL.Append(",ADDR3")
            sbInsertSQL.Append(",TANTO_ID")
            sbInsertSQL.Append(",OWN_CLASS_CD")
            sbInsertSQL.Append(",BK_CLASS_CD")
            sbInsertSQL.Append(",BUILD_TYPE")
            sbInsertSQL.Append(",BIKO")
            sbInsertSQL.Append(",RENT_NYUKIN_KBN")
            sbInsertSQL.Append(",NYUKIN_KOUZA1")
            sbInsertSQL.Append(",NYUKIN_KOUZA2")
            sbInsertSQL.Append(",SEIKYU_MONTH_KBN_DEF")
            sbInsertSQL.Append(",KASHINUSHI_ID")
            sbInsertSQL.Append(",OWNER_ID")
            sbInsertSQL.Append(",OWN_START_DATE")
            sbInsertSQL.Append(",OWN_END_DATE")
            sbInsertSQL.Append(",EMPTY_COUNT_L ")
            sbInsertSQL.Append(",EMPTY_COUNT_H ")
            sbInsertSQL.Append(",CANCEL_RATE_L ")
            sbInsertSQL.Append(",CANCEL_RATE_H ")
            sbInsertSQL.Append(",EMPTY_KIKAN_L ")
            sbInsertSQL.Append(",EMPTY_KIKAN_H ")
            sbInsertSQL.Append(",YACHIN_MIKAISHU_L ")
            sbInsertSQL.Append(",YACHIN_MIKAISHU_H ")
            sbInsertSQL.Append(",DFG")
            sbInsertSQL.Append(",CREATEID")
            sbInsertSQL.Append(",CREATEDATE")
            sbInsertSQL.Append(",UPDATEID")
            sbInsertSQL.Append(",UPDATETIME")
            sbInsertSQL.Append(" ) VALUES ")
            sbInsertSQL.Append("(@BUKKEN_ID")
            sbInsertSQL.Append(",@BUKKEN_NO")
            sbInsertSQL.Append(",@BUKKEN_MEI")
            sbInsertSQL.Append(",@BUKKEN_MEI_KANA")
            sbInsertSQL.Append(",@POST_CD")
            sbInsertSQL.Append(",@ADDR1")
            sbInsertSQL.Append(",@ADDR2")
            sbInsertSQL.Append(",@ADDR3")
            sbInsertSQL.Append(",@TANTO_ID")
            sbInsertSQL.Append(",@OWN_CLASS_CD")
            sbInsertSQL.Append(",@BK_CLASS_CD")
            sbInsertSQL.Append(",@BUILD_TYPE")
            sbInsertSQL.Append(",@BIKO")
            sbInsertSQL.Append(",@RENT_NYUKIN_KBN")
            sbInsertSQL.Append(",@NYUKIN_KOUZA1")
            sbInsertSQL.Append(",@NYUKIN_KOUZA2")
            sbInsertSQL.Append(",@SEIKYU_MONTH_KBN_DEF")
            sbInsertSQL.Append(",@KASHINUSHI_ID")
            sbInsertSQL.Append(",@OWNER_ID")
            sbInsertSQL.Append(",@OWN_START_DATE")
            sbInsertSQL.Append(",@OWN_END_DATE")
            sbInsertSQL.Append(",@EMPTY_COUNT_L ")
            sbInsertSQL.Append(",@EMPTY_COUNT_H ")
            sbInsertSQL.Append(",@CANCEL_RATE_L ")
            sbInsertSQL.Append(",@CANCEL_RATE_H ")
            sbInsertSQL.Append(",@EMPTY_KIKAN_L ")
            sbInsertSQL.Append(",@EMPTY_KIKAN_H ")
            sbInsertSQL.Append(",@YACHIN_MIKAISHU_L ")
            sbInsertSQL.Append(",@YACHIN_MIKAISHU_H ")
            sbInsertSQL.Append(",@DFG")
            sbInsertSQL.Append(",@CREATEID")
            sbInsertSQL.Append(",@CREATEDATE")
            sbInsertSQL.Append(",@UPDATEID")
            sbInsertSQL.Append(",@UPDATETIME")
            sbInsertSQL.Append(" ) ")

            Dim listParam As DataTable = CreateParamDataTable()
            ' AddParamDataTable_BUKKEN receives the new id and the shared timestamp. This method
            ' adds only @DFG, @CREATEID and @CREATEDATE itself, so every other placeholder relies
            ' on entries already in listParam.
            AddParamDataTable_BUKKEN(listParam, seq, createDate)

            ' DFG 0 marks the row as live, the same filter CheckBukkenExist uses, so the new
            ' number is visible to later duplicate checks.
            AddParamDataTable(listParam, "@DFG", SqlDbType.SmallInt, 0)
            ' CREATEID is the logged-in user's id. CREATEDATE is the timestamp InsertSQL took
            ' once, before starting the transaction.
            AddParamDataTable(listParam, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(listParam, "@CREATEDATE", SqlDbType.DateTime2, createDate)

            'SQLの実行
            blnReturn = ExecSqlCommand(command, sbInsertSQL.ToString, listParam, strTimeout)
            logger.Info(mdlCommandTextWithParameters)

            ' A False from ExecSqlCommand is passed back as False, and InsertSQL then rolls the
            ' transaction back.
            If Not blnReturn Then
                Return False
            End If

            Return True

        Catch ex As Exception
            ' Exceptions are logged and turned into False rather than rethrown, so InsertSQL
            ' decides between commit and rollback from this result alone.
            logger.Error(ex.StackTrace)
            Return False

        End Try

    End Function
End Class
