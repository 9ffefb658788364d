' Validates the landlord (家主) entry screen before saving, then inserts a new landlord record
' inside one SQL Server transaction. SaveDataCheck runs only in modes 1 and 2. It checks the dirty
' flag, required fields, the bank-account grid, kana-only fields and postal codes in a fixed
' order. On the first failure it shows a message, switches to the matching tab, focuses the
' control and returns False. InsertSQL opens the shared connection Con and starts a transaction.
' It passes the same SqlCommand to SetYanushi and then SetYanushi_Kouza, commits and returns 0
' only when both succeed, otherwise rolls back and returns 9, and always closes the connection in
' Finally.
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Data.SqlClient
Imports log4net

Partial Public Class frmYanushi
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 保存前チェック
    ''' </summary>
    ''' <returns></returns>
    Private Function SaveDataCheck() As Boolean
        '初始化
        Dim objCommonMsg As New CommonMsg
        ' clsCmn supplies FncConvEmpty, used to read grid cell values as text, and IsPostCD, used
        ' for the postal-code checks.
        Dim clsCmn As New Common
        ' Counts blank cells within one grid row; it is reset for every row before counting.
        Dim idx As Integer = 0
        ' Index of the first incomplete bank row; it is only read when checkMessage is non-empty,
        ' so its default of 0 is never used on its own.
        Dim checkminus As Integer
        ' Stays empty when every bank row passes; otherwise holds the column names reported in the
        ' E0002 message.
        Dim checkMessage As String = String.Empty

        Try
            ' Any other mode skips every check and falls through to Return True, so saving is
            ' allowed without validation.
            Select Case intMode
                Case 1, 2 '1:新規, 2:修正
                    '変更がない場合、処理しない
                    If Not _flgDirty Then
                        ' Nothing was edited since loading, so the save is refused with a warning
                        ' instead of writing an identical record.
                        Call objCommonMsg.DispMsg("W0101", _strDefaultFormText, "", "", "", "", "")
                        Return False
                    End If

                    '家主区分
                    If Not optKojin.Checked And Not optHojin.Checked Then
                        '必須チェック
                        Call objCommonMsg.DispMsg("E0002", Me.Text, "家主区分", "", "", "", "")
                        '基本情報MEI選択
                        tabMain.SelectedTab = tabBase
                        '家主区分選択
                        grpOWNER_KBN.Focus()
                        ' Each check returns as soon as it fails, so the user sees only the first
                        ' problem, in this order.
                        Return False
                    End If

                    '家主名
                    If String.IsNullOrWhiteSpace(txtOWNER_MEI.Text) Then
                        '必須チェック
                        Call objCommonMsg.DispMsg("E0002", Me.Text, "家主名", "", "", "", "")
                        '基本情報MEI選択
                        tabMain.SelectedTab = tabBase
                        '家主名テキストボックスフォーカス
                        txtOWNER_MEI.Focus()
                        Return False
                    End If

                    '家主名カナ
                    If String.IsNullOrWhiteSpace(txtOWNER_MEI_KANA.Text) Then
                        '必須チェック
                        Call objCommonMsg.DispMsg("E0002", Me.Text, "家主名カナ", "", "", "", "")
                        '基本情報MEI選択
                        tabMain.SelectedTab = tabBase
                        '家主名カナテキストボックスフォーカス
                        txtOWNER_MEI_KANA.Focus()
                        Return False
                    End If

                    '口座情報
                    For i As Integer = 0 To dgvBankList.Rows.Count - 1
                        ' Reset per row so blank counts from earlier rows do not carry over.
                        idx = 0
                        ' Cells 1 to 9 are tested by position and column 0 is not counted. A fully
                        ' blank row gives idx = 9 and is skipped. A row with only the account
                        ' number filled gives idx = 8 and must pass every required-column check
                        ' below.
                        For j As Integer = 1 To 9
                            If String.IsNullOrWhiteSpace(clsCmn.FncConvEmpty(dgvBankList.Rows(i).Cells(j).Value)) Then
                                '未入力ならカウント
                                idx += 1
                            End If
                        Next
                        '全て未入力ならチェックしない
                        If idx <> 9 Then
                            '金融機関
                            If String.IsNullOrWhiteSpace(clsCmn.FncConvEmpty(dgvBankList.Rows(i).Cells("colBANK_MEI").Value)) OrElse String.IsNullOrWhiteSpace(clsCmn.FncConvEmpty(dgvBankList.Rows(i).Cells("colBRANCH_MEI").Value)) Then
                                ' A missing bank name or a missing branch name produces the same
                                ' combined message.
                                checkMessage = "金融機関名、支店名"
                                checkminus = i
                                ' This Exit For leaves the row loop (the column loop has already
                                ' finished), so only the first incomplete row and its first
                                ' missing item are reported.
                                Exit For
                            End If

                            '口座種別
                            If String.IsNullOrWhiteSpace(clsCmn.FncConvEmpty(dgvBankList.Rows(i).Cells("colKOUZA_KIND").Value)) Then
                                checkMessage = "口座種別"
                                checkminus = i
                                Exit For
                            End If

                            '口座番号
                            If String.IsNullOrWhiteSpace(clsCmn.FncConvEmpty(dgvBankList.Rows(i).Cells("colKOUZA_NO").Value)) Then
                                checkMessage = "口座番号"
                                checkminus = i
                                Exit For
                            End If

                            '口座名義
                            If String.IsNullOrWhiteSpace(clsCmn.FncConvEmpty(dgvBankList.Rows(i).Cells("colKOUZA_MEIGI").Value)) Then
                                checkMessage = "口座名義"
                                checkminus = i
                                Exit For
                            End If

                            '口座名義カナ
                            If String.IsNullOrWhiteSpace(clsCmn.FncConvEmpty(dgvBankList.Rows(i).Cells("colKOUZAMEIGI_KANA").Value)) Then
                                checkMessage = "口座名義カナ"
                                checkminus = i
                                Exit For
                            End If
                        End If
                    Next
                    ' The grid is handled after the loop rather than inside it, so tab switching,
                    ' focus and the message happen once.
                    If Not String.IsNullOrEmpty(checkMessage) Then
                        tabMain.SelectedTab = tabKouza
                        dgvBankList.Focus()
                        ' Moves the current cell to column 0 of the failing row. This runs before
                        ' the message box, so that row is already shown while the user reads the
                        ' message.
                        dgvBankList.CurrentCell = dgvBankList.Item(0, checkminus)
                        Call objCommonMsg.DispMsg("E0002", Me.Text, checkMessage, "", "", "", "")
                        Return False
                    End If

                    '家主名カナ
                    If Not String.IsNullOrWhiteSpace(txtOWNER_MEI_KANA.Text) Then
                        ' Allows printable ASCII (U+0020–U+007E), half-width katakana and
                        ' half-width punctuation (U+FF61–U+FF9F), and the yen sign (U+00A5).
                        ' Full-width katakana, hiragana or kanji fail, so "ﾔﾏﾀﾞ" passes and "ヤマダ"
                        ' does not. Blank text never reaches this check because of the outer test.
                        If Not Regex.IsMatch(txtOWNER_MEI_KANA.Text, "^[\u0020-\u007E\uFF61-\uFF9F\u00A5]+$") Then
                            Call objCommonMsg.DispMsg("E0151", Me.Text, "家主名カナ", "", "", "", "")
                            '基本情報MEI選択
                            tabMain.SelectedTab = tabBase

                            '入力したが全選択させて欲しいため
                            txtOWNER_MEI_KANA.SelectAll()
                            '家主名カナテキストボックスフォーカス
                            txtOWNER_MEI_KANA.Focus()
                            ' Switches input to half-width katakana so that re-entered text fits
                            ' the pattern above.
                            txtOWNER_MEI_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
                            Return False
                        End If
                    End If
                    '会社カナ
                    If Not String.IsNullOrWhiteSpace(txtKINMU_MEI_KANA.Text) Then
                        ' Same character rule as the landlord kana; it runs only when the company
                        ' kana is filled in.
                        If Not Regex.IsMatch(txtKINMU_MEI_KANA.Text, "^[\u0020-\u007E\uFF61-\uFF9F\u00A5]+$") Then
                            Call objCommonMsg.DispMsg("E0151", Me.Text, "会社名カナ", "", "", "", "")
                            '基本情報MEI選択
                            tabMain.SelectedTab = tabBase

                            '入力したが全選択させて欲しいため
                            txtKINMU_MEI_KANA.SelectAll()
                            '会社名カナテキストボックスフォーカス
                            txtKINMU_MEI_KANA.Focus()
                            txtKINMU_MEI_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
                            Return False
                        End If
                    End If
                    '郵便番号
                    If Not String.IsNullOrWhiteSpace(txtPOST_CD.Text.Replace("-", "").Replace(" ", "")) Then
                        If Not clsCmn.IsPostCD(txtPOST_CD.Text) Then
                            Call objCommonMsg.DispMsg("E0103", Me.Text, "郵便番号", "", "", "", "")
                            '基本情報MEI選択
                            tabMain.SelectedTab = tabBase

                            '入力したが全選択させて欲しいため
                            txtPOST_CD.SelectAll()
                            txtPOST_CD.Focus()
                            Return False
                        End If
                    End If
                    '勤務先郵便番号
                    If Not String.IsNullOrWhiteSpace(txtKINMU_POST_CD.Text.Replace("-", "").Replace(" ", "")) Then
                        ' Workplace postal code follows the same rule: optional, but validated by
                        ' IsPostCD when anything besides hyphens or spaces is entered.
                        If Not clsCmn.IsPostCD(txtKINMU_POST_CD.Text) Then
                            Call objCommonMsg.DispMsg("E0103", Me.Text, "勤務先郵便番号", "", "", "", "")
                            '基本情報MEI選択
                            tabMain.SelectedTab = tabBase

                            '入力したが全選択させて欲しいため
                            txtKINMU_POST_CD.SelectAll()
                            txtKINMU_POST_CD.Focus()
                            Return False
                        End If
                    End If
                    '連絡先名カナ
                    If Not String.IsNullOrWhiteSpace(txtRENRAKU_MEI_KANA.Text) Then
                        ' Contact kana uses the same half-width pattern; a failure switches to the
                        ' contact tab instead of the base tab.
                        If Not Regex.IsMatch(txtRENRAKU_MEI_KANA.Text, "^[\u0020-\u007E\uFF61-\uFF9F\u00A5]+$") Then
                            Call objCommonMsg.DispMsg("E0151", Me.Text, "連絡先名カナ", "", "", "", "")
                            '連絡先情報MEI選択
                            tabMain.SelectedTab = tabRenraku

                            '入力したが全選択させて欲しいため
                            txtRENRAKU_MEI_KANA.SelectAll()
                            txtRENRAKU_MEI_KANA.Focus()
                            txtRENRAKU_MEI_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
                            Return False
                        End If
                    End If
                    '連絡先郵便番号
                    If Not String.IsNullOrWhiteSpace(txtRENRAKU_POST_CD.Text.Replace("-", "").Replace(" ", "")) Then
                        ' Contact postal code: optional, and checked with the raw text as above.
                        If Not clsCmn.IsPostCD(txtRENRAKU_POST_CD.Text) Then
                            Call objCommonMsg.DispMsg("E0103", Me.Text, "連絡先郵便番号", "", "", "", "")
                            '連絡先情報MEI選択
                            tabMain.SelectedTab = tabRenraku

                            '入力したが全選択させて欲しいため
                            txtRENRAKU_POST_CD.SelectAll()
                            txtRENRAKU_POST_CD.Focus()
                            Return False
                        End If
                    End If
                    '送付先名カナ
                    If Not String.IsNullOrWhiteSpace(txtSOFU_MEI_KANA.Text) Then
                        ' Delivery-address kana follows the same rule; a failure switches to the
                        ' delivery tab.
                        If Not Regex.IsMatch(txtSOFU_MEI_KANA.Text, "^[\u0020-\u007E\uFF61-\uFF9F\u00A5]+$") Then
                            Call objCommonMsg.DispMsg("E0151", Me.Text, "送付先名カナ", "", "", "", "")
                            '送付先情報MEI選択
                            tabMain.SelectedTab = tabSofu

                            '入力したが全選択させて欲しいため
                            txtSOFU_MEI_KANA.SelectAll()
                            txtSOFU_MEI_KANA.Focus()
                            txtSOFU_MEI_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
                            Return False
                        End If
                    End If

                    '送付先郵便番号
                    If Not String.IsNullOrWhiteSpace(txtSOFU_POST_CD.Text.Replace("-", "").Replace(" ", "")) Then
                        ' Delivery postal code is the last text-box check before the grid kana
                        ' check.
                        If Not clsCmn.IsPostCD(txtSOFU_POST_CD.Text) Then
                            Call objCommonMsg.DispMsg("E0103", Me.Text, "送付先郵便番号", "", "", "", "")
                            '送付先情報MEI選択
                            tabMain.SelectedTab = tabSofu

                            '入力したが全選択させて欲しいため
                            txtSOFU_POST_CD.SelectAll()
                            txtSOFU_POST_CD.Focus()
                            Return False
                        End If
                    End If

                    ' DataGridViewの全ての行の選択を解除
                    dgvBankList.ClearSelection()
                    '口座名義カナ
                    For i As Integer = 0 To dgvBankList.Rows.Count - 1
                        ' The rule here is narrower than the one for text boxes. It allows ｱ
                        ' through ﾝ plus the voiced marks ﾞ and ﾟ, space, ASCII letters and
                        ' digits, and / ( ) . , -. Small kana such as ｯ and the long-vowel mark ｰ
                        ' fall before ｱ in the code range, so "ｷｯﾌﾟ" fails while "ｶ)ﾔﾏﾀﾞ" passes.
                        If Not String.IsNullOrWhiteSpace(dgvBankList.Rows(i).Cells("colKOUZAMEIGI_KANA").Value) AndAlso
                            Not Regex.IsMatch(dgvBankList.Rows(i).Cells("colKOUZAMEIGI_KANA").Value, "^[ｱ-ﾝﾞﾟ a-zA-Z0-9/().,\-]+$") Then
                            Call objCommonMsg.DispMsg("E0151", Me.Text, "口座名義カナ", "", "", "", "")
                            '口座情報タブ選択
                            tabMain.SelectedTab = tabKouza
                            '不正な行を選択
                            dgvBankList.Rows(i).Selected = True
                            ' Unlike the required-column check, this path selects the whole row
                            ' and does not move the current cell.
                            Return False
                        End If
                    Next
            End Select
            ' Reached when every check passes, or when the mode is neither 1 nor 2.
            Return True
        Catch ex As Exception
            '異常終了メッセージ表示
            Call objCommonMsg.DispMsg("E0028", Me.Text, "入力データチェック", "", "", "", "")
            'エラーログ出力
            Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            ' Only the stack trace is logged, not the exception message. Returning False stops the
            ' save.
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' SQL実行
    ''' </summary>
    ''' <returns>0:正常終了  9:異常終了</returns>
    ''' <remarks></remarks>
    Private Function InsertSQL() As Integer

        ' Created before Try so the Catch block can log with it.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            '初期化
            Dim objCommonMsg As New CommonMsg
            Dim clsCmn As New Common
            ' One timestamp is taken here and passed to both insert steps, so the landlord row and
            ' its account rows carry the same time.
            Dim dtmNowTime As DateTime = clsCmn.GetDateTime
            Dim Timeout As String

            'データ接続
            If ConnectionSet(Nothing) = False Then
                ' This early Return still runs the Finally block, so ConnectionClose is called
                ' even though no transaction was started.
                Return 9
            End If

            'タイムアウト時間設定
            Timeout = GetDBCommandTimeOutSet()

            ' The command is reused by both insert steps; each step supplies its own SQL text and
            ' parameters.
            Using cmd As New SqlCommand

                'トランザクション開始
                Dim transaction As SqlTransaction = Con.BeginTransaction

                cmd.Connection = Con
                ' SqlClient requires every command on a connection with a pending local
                ' transaction to be enlisted in it, or execution throws InvalidOperationException.
                cmd.Transaction = transaction '実行されるコマンドのトランザクション
                Dim bolRet As Boolean = True

                ' The landlord row is inserted first; account rows are written only if it
                ' succeeded.
                bolRet = SetYanushi(cmd, dtmNowTime, Timeout)

                If bolRet Then
                    ' The account step runs in the same transaction, so a failure there also
                    ' undoes the landlord insert on rollback.
                    bolRet = SetYanushi_Kouza(cmd, dtmNowTime, Timeout)
                End If
                '確定
                If bolRet Then
                    '確定
                    transaction.Commit()
                    ' 0 is the success code documented above; the caller tests it.
                    Return 0
                Else
                    '取消
                    transaction.Rollback()
                    ' Any False from either step rolls back every insert from this call.
                    Return 9
                End If
            End Using


        Catch ex As Exception
            'エラーログ出力
            log.Error(ex.StackTrace)
            ' Exceptions are reported with the same failure code 9 as a returned False.
            Return 9
        Finally
            'データ接続解除
            Call ConnectionClose()
        End Try

    End Function
    ''' <summary>
    ''' Builds a parameterized INSERT for M_OWNER and runs it on the caller's command, so it joins
    ''' the caller's open transaction. It returns False on failure instead of throwing, which lets
    ''' InsertSQL decide between commit and rollback.
    ''' </summary>
    Private Function SetYanushi(command As SqlClient.SqlCommand, createDate As Date, strTimeout As String) As Boolean

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            '初期化


            Dim sbSql As New StringBuilder '動的SQL文用
            ' Parameter table of names, SQL types and values, consumed by ExecSqlCommand.
            Dim dtItem As DataTable


            sbSql.Append("INSERT INTO M_OWNER ")
            sbSql.Append("(OWNER_ID")
            sbSql.Append(",OWNER_KBN")
            sbSql.Append(",OWNER_MEI")
            sbSql.Append(",OWNER_MEI_KANA")
            sbSql.Append(",OWNER_KEISHO")
            sbSql.Append(",GENDER")
            sbSql.Append(",POST_CD")
            sbSql.Append(",ADDR1")
            sbSql.Append(",ADDR2")
            sbSql.Append(",ADDR3")
            sbSql.Append(",TEL1")
            sbSql.Append(",TEL2")
            sbSql.Append(",MOBILE1")
            sbSql.Append(",MOBILE2")
            sbSql.Append(",FAX")
            sbSql.Append(",MAIL")
            sbSql.Append(",MOBILE_MAIL")
            sbSql.Append(",P_TEL_KBN")
            sbSql.Append(",P_MAIL_KBN")
            sbSql.Append(",BIRTH_DATE")
            sbSql.Append(",BIKO")
            sbSql.Append(",KINMU_MEI")
            sbSql.Append(",KINMU_MEI_KANA")
            sbSql.Append(",KINMU_POST_CD")
            sbSql.Append(",KINMU_ADDR1")
            sbSql.Append(",KINMU_ADDR2")
            sbSql.Append(",KINMU_ADDR3")
            sbSql.Append(",KINMU_TEL1")
            sbSql.Append(",KINMU_TEL2")
            sbSql.Append(",KINMU_FAX")
            sbSql.Append(",KINMU_GYOSHU")
            sbSql.Append(",KINMU_BUSHO_YAKU")
            sbSql.Append(",KINMU_JOIN_YM")
            sbSql.Append(",KINMU_ENTRY_DATE")
            sbSql.Append(",RENRAKU_MEI")
            sbSql.Append(",RENRAKU_MEI_KANA")
            sbSql.Append(",RENRAKU_KEISHO")
            sbSql.Append(",RENRAKU_POST_CD")
            sbSql.Append(",RENRAKU_ADDR1")
            sbSql.Append(",RENRAKU_ADDR2")
            sbSql.Append(",RENRAKU_ADDR3")
            sbSql.Append(",RENRAKU_TEL1")
            sbSql.Append(",RENRAKU_TEL2")
            sbSql.Append(",RENRAKU_MOBILE1")
            sbSql.Append(",RENRAKU_MOBILE2")
            sbSql.Append(",RENRAKU_FAX")
            sbSql.Append(",RENRAKU_P_TEL_KBN")
            sbSql.Append(",RENRAKU_RELATION")
            sbSql.Append(",RENRAKU_BIKO")
            sbSql.Append(",SOFU_KBN")
            sbSql.Append(",SOFU_MEI")
            sbSql.Append(",SOFU_MEI_KANA")
            sbSql.Append(",SOFU_KEISHO")
            sbSql.Append(",SOFU_POST_CD")
            sbSql.Append(",SOFU_ADDR1")
            sbSql.Append(",SOFU_ADDR2")
            sbSql.Append(",SOFU_ADDR3")
            sbSql.Append(",SOFU_TEL1")
            sbSql.Append(",SOFU_TEL2")
            sbSql.Append(",SOFU_FAX")
            sbSql.Append(",SOFU_BIKO")
            sbSql.Append(",DFG")
            sbSql.Append(",CREATEID")
            sbSql.Append(",CREATEDATE")
            sbSql.Append(",UPDATEID")
            sbSql.Append(",UPDATETIME")
            ' The column list and the VALUES list must keep the same order and count, 66 entries
            ' each. A new column needs an entry in both lists and a matching parameter.
            sbSql.Append(" ) VALUES ")
            sbSql.Append("(@OWNER_ID")
            sbSql.Append(",@OWNER_KBN")
            sbSql.Append(",@OWNER_MEI")
            sbSql.Append(",@OWNER_MEI_KANA")
            sbSql.Append(",@OWNER_KEISHO")
            sbSql.Append(",@GENDER")
            sbSql.Append(",@POST_CD")
            sbSql.Append(",@ADDR1")
            sbSql.Append(",@ADDR2")
            sbSql.Append(",@ADDR3")
            sbSql.Append(",@TEL1")
            sbSql.Append(",@TEL2")
            sbSql.Append(",@MOBILE1")
            sbSql.Append(",@MOBILE2")
            sbSql.Append(",@FAX")
            sbSql.Append(",@MAIL")
            sbSql.Append(",@MOBILE_MAIL")
            sbSql.Append(",@P_TEL_KBN")
            sbSql.Append(",@P_MAIL_KBN")
            sbSql.Append(",@BIRTH_DATE")
            sbSql.Append(",@BIKO")
            sbSql.Append(",@KINMU_MEI")
            sbSql.Append(",@KINMU_MEI_KANA")
            sbSql.Append(",@KINMU_POST_CD")
            sbSql.Append(",@KINMU_ADDR1")
            sbSql.Append(",@KINMU_ADDR2")
            sbSql.Append(",@KINMU_ADDR3")
            sbSql.Append(",@KINMU_TEL1")
            sbSql.Append(",@KINMU_TEL2")
            sbSql.Append(",@KINMU_FAX")
            sbSql.Append(",@KINMU_GYOSHU")
            sbSql.Append(",@KINMU_BUSHO_YAKU")
            sbSql.Append(",@KINMU_JOIN_YM")
            sbSql.Append(",@KINMU_ENTRY_DATE")
            sbSql.Append(",@RENRAKU_MEI")
            sbSql.Append(",@RENRAKU_MEI_KANA")
            sbSql.Append(",@RENRAKU_KEISHO")
            sbSql.Append(",@RENRAKU_POST_CD")
            sbSql.Append(",@RENRAKU_ADDR1")
            sbSql.Append(",@RENRAKU_ADDR2")
            sbSql.Append(",@RENRAKU_ADDR3")
            sbSql.Append(",@RENRAKU_TEL1")
            sbSql.Append(",@RENRAKU_TEL2")
            sbSql.Append(",@RENRAKU_MOBILE1")
            sbSql.Append(",@RENRAKU_MOBILE2")
            sbSql.Append(",@RENRAKU_FAX")
            sbSql.Append(",@RENRAKU_P_TEL_KBN")
            sbSql.Append(",@RENRAKU_RELATION")
            sbSql.Append(",@RENRAKU_BIKO")
            sbSql.Append(",@SOFU_KBN")
            sbSql.Append(",@SOFU_MEI")
            sbSql.Append(",@SOFU_MEI_KANA")
            sbSql.Append(",@SOFU_KEISHO")
            sbSql.Append(",@SOFU_POST_CD")
            sbSql.Append(",@SOFU_ADDR1")
            sbSql.Append(",@SOFU_ADDR2")
            sbSql.Append(",@SOFU_ADDR3")
            sbSql.Append(",@SOFU_TEL1")
            sbSql.Append(",@SOFU_TEL2")
            sbSql.Append(",@SOFU_FAX")
            sbSql.Append(",@SOFU_BIKO")
            sbSql.Append(",@DFG")
            sbSql.Append(",@CREATEID")
            sbSql.Append(",@CREATEDATE")
            sbSql.Append(",@UPDATEID")
            sbSql.Append(",@UPDATETIME")
            sbSql.Append(" ) ")

            ' Created empty here; every @ name in the VALUES list must be added to it before
            ' execution.
            dtItem = CommonMdl.CreateParamDataTable

            ' AddParamDataTable_Yanushi receives createDate and adds the form-derived parameters.
            ' The three added here are fixed for a new row: DFG 0, the logged-in user ID and the
            ' shared timestamp.
            Call AddParamDataTable_Yanushi(dtItem, createDate)
            CommonMdl.AddParamDataTable(dtItem, "@DFG", SqlDbType.SmallInt, 0)
            CommonMdl.AddParamDataTable(dtItem, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            ' DateTime2 keeps the full precision of the value read once in InsertSQL.
            CommonMdl.AddParamDataTable(dtItem, "@CREATEDATE", SqlDbType.DateTime2, createDate)

            ' On failure the command text with its parameters is logged and False is returned,
            ' which makes InsertSQL roll back.
            If CommonMdl.ExecSqlCommand(command, sbSql.ToString, dtItem, strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If

            ' The executed statement and its parameters are also logged on success, giving a
            ' record of every landlord insert.
            log.Info(mdlCommandTextWithParameters)


            Return True

        Catch ex As Exception
            'エラーログ出力
            log.Error(ex.StackTrace)
            ' An exception becomes False, so InsertSQL skips the account step and rolls back.
            Return False
        End Try

    End Function
End Class
