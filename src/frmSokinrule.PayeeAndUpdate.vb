' Handles picking a payee (送金先) and saving the remittance rules for one record. A typed payee ID
' is checked against the owner master, then fills the account combo box, whose committed choice
' sets the account label. UpdateSQL writes everything in one transaction. It locks the rule row
' and compares its UPDATETIME with txtUpdateTime, rewrites T_SKRULE and the T_SKRULE_SOUKIN or
' T_SKRULE_KOUJO rows of each grid flagged as changed, and, when _blnUpKeiyaku_Sokinrule is set,
' rewrites the per-contract T_SOKIN_RULE rows found by selectKey. The fields _isValidationFailed
' and _beforeSokinsaki carry state from the Validating event to the Validated event and between
' successive payee entries.
Partial Public Class frmSokinrule
    Inherits System.Windows.Forms.Form

    '共通関数クラス読み込み

    Private Sub txtSokin_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtSokin.Validating
        ' The outcome of the check is kept in _isValidationFailed and e is left untouched, so
        ' txtSokin_Validated reads the flag to decide whether to load accounts.
        Dim objCommon As New CommonControl()

        If Not String.IsNullOrWhiteSpace(txtSokin.Text) Then
            ' The text is converted with CInt and looked up in the owner master. A blank result
            ' means no owner has that ID: entering 999 with no such owner shows E0100 naming 家主マスタ
            ' and leaves the text selected for retyping.
            Dim strOwnerID As String = objCommon.GetOwnerMei(CInt(txtSokin.Text), 0)
            If String.IsNullOrWhiteSpace(strOwnerID) Then
                comMsg.DispMsg("E0100", _strDefaultFormText, txtSokin.Text, "家主マスタ", "", "", "")
                txtSokin.SelectAll()
                txtSokin.Focus()
                _isValidationFailed = True
                Exit Sub
            End If
            ' Clearing the flag both for a found owner and for an empty box lets Validated either
            ' load the accounts or reset the payee fields.
            _isValidationFailed = False
        Else
            _isValidationFailed = False
        End If
    End Sub

    '送金先選択後処理
    Private Sub txtSokin_Validated(sender As Object, e As System.EventArgs) Handles txtSokin.Validated
        Dim objCommon As New CommonControl()
        ' After a failed lookup nothing is changed, so the old combo contents and labels stay as
        ' they were.
        If _isValidationFailed = False Then
            If Not String.IsNullOrWhiteSpace(txtSokin.Text) Then
                cmbSokin.Enabled = True
                'コンボボックス復元
                If Not _beforeSokinsaki = txtSokin.Text Then
                    ' Reached only when the ID differs from the last loaded one; leaving the box
                    ' twice with 123 loads accounts once and keeps the current selection.
                    ' Reloading makes the old selection stale, so lblKoza is cleared and the new
                    ' ID remembered.
                    getSokinsakikouza()
                    _beforeSokinsaki = txtSokin.Text
                    lblKoza.Text = ""
                End If
            Else
                ' An empty box resets the remembered ID, so re-entering any ID, even the previous
                ' one, reloads the accounts; the owner and account labels and the combo are
                ' cleared too.
                _beforeSokinsaki = ""
                lblYanushi.Text = ""
                lblKoza.Text = ""
                cmbSokin.DataSource = Nothing
                cmbSokin.Enabled = False
            End If
        End If
    End Sub

    '送金先ボタンクリック
    Private Sub btnYanushi_Click(sender As Object, e As System.EventArgs) Handles btnYanushi.Click
        ' The owner list opens modeless with this form passed in and set as Owner, and this form
        ' is disabled so nothing here can be edited while the list is shown.
        Dim objfrmOwner As New frmYanushiList(Me, 0, 1, -1, False)
        objfrmOwner.Owner = Me
        objfrmOwner.Show()
        Me.Enabled = False
    End Sub

    '家主マスタから引渡
    Public Sub txtSokin_Edit(ByVal sYanushiMst As Object)
        '送金先
        txtSokin.Text = sYanushiMst.OWNERID
        ' The record arrives as Object and OWNERID is read by late binding. Unlike typing, this
        ' path skips the owner-master lookup in txtSokin_Validating and goes straight to enabling
        ' the combo, with the same reload-on-change rule as txtSokin_Validated.
        cmbSokin.Enabled = True
        'コンボボックス復元
        If Not _beforeSokinsaki = txtSokin.Text Then
            getSokinsakikouza()
            _beforeSokinsaki = txtSokin.Text
            lblKoza.Text = ""
        End If
    End Sub

    '送金先選択後処理
    Private Sub cmbSokin_SelectionChangeCommitted(sender As Object, e As System.EventArgs) Handles cmbSokin.SelectionChangeCommitted
        ' lblKoza shows the combo text after its first colon, so 0012:Main gives Main. Text with
        ' no colon gives the whole text, because IndexOf returns -1 and the start becomes 0. A
        ' blank SelectedValue clears the label.
        If Not IsNothing(cmbSokin.SelectedValue.ToString) Then
            If Not String.IsNullOrWhiteSpace(cmbSokin.SelectedValue.ToString) Then
                lblKoza.Text = cmbSokin.Text.Substring(cmbSokin.Text.IndexOf(":") + 1)
            Else
                lblKoza.Text = ""
            End If
        Else
            lblKoza.Text = ""
        End If
    End Sub

    '----------------------------------------------------------------------
    ' 処理概要　: 更新処理
    ' 返り値　　: 処理結果(0:成功、9:失敗)
    '----------------------------------------------------------------------
    Private Function UpdateSQL() As Integer

        ' Returns 0 on commit and 9 on any failure. Each step returns a Boolean and later steps
        ' run only while earlier ones succeeded, so the first failure skips the rest and leads to
        ' rollback.
        Dim comMsg As New CommonMsg
        'ログ出力宣言
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim tm As String '2021/07/01 ADD 需要連番2604対応 SQL実行タイムアウト 追加
        ' One timestamp is taken for the whole save and passed to the lock and to every insert, so
        ' they all receive the same value.
        Dim _CreateDate As DateTime = com.GetDateTime
        Dim rst As Boolean
        ' bln starts True so that, when _blnUpKeiyaku_Sokinrule is off, the skipped contract steps
        ' do not affect the commit decision. When the flag is on, bln holds selectKey's result and
        ' then each per-contract step's result.
        Dim bln As Boolean = True

        Try
            ''--------------------------------------------------------------------------begin 需要連番3544
            If _blnUpKeiyaku_Sokinrule Then
                ' selectKey runs before the connection and transaction are opened, through a
                ' GetDataTable call that takes no command, and fills _keiyakuSKrule for the loop
                ' below. A False result does not stop the save here but blocks the commit later.
                bln = selectKey()
            End If
            ''--------------------------------------------------------------------------end 需要連番3544
            If (ConnectionSet(Nothing) = False) Then
                ' A failed connection returns 9 before any transaction exists; Finally still calls
                ' ConnectionClose.
                UpdateSQL = 9
                Exit Function
            End If

            '2021/07/01 ADD 需要連番2604対応 SQL実行タイムアウト START
            tm = GetDBCommandTimeOutSet()
            '2021/07/01 ADD 需要連番2604対応 SQL実行タイムアウト END

            Using command As New SqlClient.SqlCommand
                Dim tran As SqlClient.SqlTransaction
                ' All statements share this one command and transaction, so the lock taken by
                ' lockSkRule holds until the Commit or Rollback below.
                tran = Con.BeginTransaction
                command.Connection = Con
                command.Transaction = tran

                'テーブル排他
                rst = lockSkRule(command, _CreateDate, tm)
                'T_SKRULE削除
                If rst = True Then
                    ' T_SKRULE is rewritten as a delete followed by an insert rather than an
                    ' update.
                    rst = delSkRule(command, tm)
                End If
                '登録処理
                If rst = True Then
                    rst = insSkRule(command, _Key, _CreateDate, tm)
                End If

                ' Each payment grid is rewritten only if its change flag is set, so an untouched
                ' grid keeps its stored rows. The number passed to the delete is 1, 2 or 3, paired
                ' with dgvMaitsuki, dgvKeiyaku and dgvKoshin in turn.
                If (rst = True And _blnUpdgvMaitsuki = True) Then
                    'T_SKRULE_SOUKIN削除
                    If rst = True Then
                        rst = delSkRule_Soukin(command, _Key, tm, 1)
                    End If
                    '登録処理
                    If rst = True Then
                        rst = insSkRule_Soukin(command, _Key, _CreateDate, tm, dgvMaitsuki)
                    End If
                End If
                If (rst = True And _blnUpdgvKeiyaku = True) Then
                    'T_SKRULE_SOUKIN削除
                    If rst = True Then
                        rst = delSkRule_Soukin(command, _Key, tm, 2)
                    End If
                    '登録処理
                    If rst = True Then
                        rst = insSkRule_Soukin(command, _Key, _CreateDate, tm, dgvKeiyaku)
                    End If
                End If
                If (rst = True And _blnUpdgvKoshin = True) Then
                    'T_SKRULE_SOUKIN削除
                    If rst = True Then
                        rst = delSkRule_Soukin(command, _Key, tm, 3)
                    End If
                    '登録処理
                    If rst = True Then
                        rst = insSkRule_Soukin(command, _Key, _CreateDate, tm, dgvKoshin)
                    End If
                End If

                ' The deduction grids follow the same pattern against T_SKRULE_KOUJO, with the
                ' same number also passed to the insert.
                If (rst = True And _blnUpdgvMaitsuki_koujo = True) Then
                    'T_SKRULE_KOUJO削除
                    If rst = True Then
                        rst = delSkRule_Koujo(command, _Key, tm, 1)
                    End If
                    '登録処理
                    If rst = True Then
                        rst = insSkRule_Koujo(command, _Key, _CreateDate, tm, dgvMaitsuki_koujo, 1)
                    End If
                End If
                If (rst = True And _blnUpdgvKeiyaku_koujo = True) Then
                    'T_SKRULE_KOUJO削除
                    If rst = True Then
                        rst = delSkRule_Koujo(command, _Key, tm, 2)
                    End If
                    '登録処理
                    If rst = True Then
                        rst = insSkRule_Koujo(command, _Key, _CreateDate, tm, dgvKeiyaku_koujo, 2)
                    End If
                End If
                If (rst = True And _blnUpdgvKoshin_koujo = True) Then
                    'T_SKRULE_KOUJO削除
                    If rst = True Then
                        rst = delSkRule_Koujo(command, _Key, tm, 3)
                    End If
                    '登録処理
                    If rst = True Then
                        rst = insSkRule_Koujo(command, _Key, _CreateDate, tm, dgvKoshin_koujo, 3)
                    End If
                End If
                ' Contract rules are rewritten only when the flag is set and selectKey found rows.
                ' The end-date step runs only when dtpShuryoDate has text.
                If _blnUpKeiyaku_Sokinrule = True And bln = True Then
                    If Not String.IsNullOrWhiteSpace(dtpShuryoDate.Text) Then
                        If rst = True Then
                            rst = delSeikyu_SokinEnd(command, tm)
                        End If
                    End If
                    If rst = True Then
                        ' For each contract row from selectKey, its T_SOKIN_RULE row is deleted
                        ' and reinserted, then the rules of all six grids are replaced for that
                        ' contract. Unlike the T_SKRULE steps above, these run for every grid
                        ' whatever its change flag and track success in bln rather than rst.
                        For i As Integer = 0 To _keiyakuSKrule.Rows.Count - 1
                            If bln = True Then
                                ' Once bln turns False, each remaining step and row is skipped,
                                ' since every call in the loop is guarded by bln.
                                bln = delSokin(command, tm, _keiyakuSKrule.Rows(i))
                            End If
                            If bln = True Then
                                bln = insSokin(command, _CreateDate, tm, _keiyakuSKrule.Rows(i))
                            End If
                            If bln = True Then
                                If bln = True Then
                                    bln = delKeiyakuSokinRule(command, tm, 1, _keiyakuSKrule.Rows(i))
                                End If
                                If bln = True Then
                                    bln = insSokin_Maitsuki(command, _CreateDate, tm, dgvMaitsuki, _keiyakuSKrule.Rows(i))
                                End If
                            End If
                            If bln = True Then
                                If bln = True Then
                                    bln = delKeiyakuSokinRule(command, tm, 2, _keiyakuSKrule.Rows(i))
                                End If
                                If bln = True Then
                                    bln = insSokin_Maitsuki(command, _CreateDate, tm, dgvKeiyaku, _keiyakuSKrule.Rows(i))
                                End If
                            End If
                            If bln = True Then
                                If bln = True Then
                                    bln = delKeiyakuSokinRule(command, tm, 3, _keiyakuSKrule.Rows(i))
                                End If
                                If bln = True Then
                                    bln = insSokin_Maitsuki(command, _CreateDate, tm, dgvKoshin, _keiyakuSKrule.Rows(i))
                                End If
                            End If

                            If bln = True Then
                                If bln = True Then
                                    bln = delKeiyakuSokinRuleKoujo(command, tm, 1, _keiyakuSKrule.Rows(i))
                                End If
                                If bln = True Then
                                    bln = insSokin_Maitsuki_Koujo(command, _CreateDate, tm, dgvMaitsuki_koujo, 1, _keiyakuSKrule.Rows(i))
                                End If
                            End If
                            If bln = True Then
                                If bln = True Then
                                    bln = delKeiyakuSokinRuleKoujo(command, tm, 2, _keiyakuSKrule.Rows(i))
                                End If
                                If bln = True Then
                                    bln = insSokin_Maitsuki_Koujo(command, _CreateDate, tm, dgvKeiyaku_koujo, 2, _keiyakuSKrule.Rows(i))
                                End If
                            End If
                            If bln = True Then
                                If bln = True Then
                                    bln = delKeiyakuSokinRuleKoujo(command, tm, 3, _keiyakuSKrule.Rows(i))
                                End If
                                If bln = True Then
                                    bln = insSokin_Maitsuki_Koujo(command, _CreateDate, tm, dgvKoshin_koujo, 3, _keiyakuSKrule.Rows(i))
                                End If
                            End If
                        Next
                    End If
                End If
                ' Without the contract update only rst decides; with it both rst and bln must
                ' hold. So rst True with bln False, as when selectKey found no contracts, still
                ' rolls back and returns 9. _flgDirty is cleared only after a commit.
                If _blnUpKeiyaku_Sokinrule = False Then
                    If rst = True Then
                        '更新成功
                        tran.Commit()
                        _flgDirty = False
                        UpdateSQL = 0
                        Exit Function
                    Else
                        tran.Rollback()
                        UpdateSQL = 9
                        Exit Function
                    End If
                Else
                    If rst = True And bln = True Then
                        '更新成功
                        tran.Commit()
                        _flgDirty = False
                        UpdateSQL = 0
                        Exit Function
                    Else
                        tran.Rollback()
                        UpdateSQL = 9
                        Exit Function
                    End If
                End If

            End Using

        Catch ex As Exception
            ' Exceptions show the message, log the stack trace and return 9; Finally closes the
            ' connection on every exit, including the early returns above.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            UpdateSQL = 9
            Exit Function
        Finally
            ConnectionClose()
        End Try

    End Function

    ''' <summary>
    ''' 内部メソッド（テーブル排他を行う）
    ''' 戻り値(True:成功、False:失敗)
    ''' </summary>
    Private Function lockSkRule(ByVal command As SqlClient.SqlCommand, _CreateDate As DateTime, _strTimeout As String) As Boolean
        ' Locks the M_SKRULE_BUKKEN_ROOM row for _Key through the caller's transaction, then
        ' checks that the row still carries the UPDATETIME shown on screen. A save made after
        ' someone else's save of the same row is rejected.
        Dim objFmt As New CommonFormat

        '変数定義
        Dim param As DataTable = New DataTable
        Dim data As New DataTable
        Dim strSQL As New System.Text.StringBuilder
        'ログ出力宣言
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        param = CreateParamDataTable()
        AddParamDataTable(param, "@SEQ_NO", SqlDbType.Int, _Key)

        ' UPDLOCK with ROWLOCK keeps the row locked until the transaction ends; NOWAIT makes SQL
        ' Server fail at once, rather than wait, when another session already holds a conflicting
        ' lock.
        strSQL.Append("SELECT UPDATETIME FROM M_SKRULE_BUKKEN_ROOM WITH(UPDLOCK, ROWLOCK, NOWAIT) ")
        strSQL.Append("WHERE SEQ_NO = @SEQ_NO ")

        data = GetDataTable(command, strSQL.ToString(), param)

        ' The command text is logged only when csLog4NetLvl is DEBUG.
        If csLog4NetLvl.Equals("DEBUG") Then log.Info(mdlCommandTextWithParameters)

        ' Zero rows and more than one row both report E0028 for the table lock.
        If data.Rows.Count <> 1 Then
            comMsg.DispMsg("E0028", _strDefaultFormText, "テーブルロック", "", "", "", "")
            log.Error(comMsg.GetMsg("E0028", "テーブルロック", "", "", "", ""))
            Return False
        Else
            ' UPDATETIME is formatted with CNGStringDateTime and compared as a string with
            ' txtUpdateTime; any difference gives E0015 and False.
            If txtUpdateTime.Text.Equals(objFmt.CNGStringDateTime(CDate(data.Rows(0).Item("UPDATETIME")))) = False Then
                '排他エラー
                comMsg.DispMsg("E0015", _strDefaultFormText, "", "", "", "", "")
                log.Error(comMsg.GetMsg("E0015", "", "", "", "", ""))
                Return False
            Else
                Return True
            End If
        End If
    End Function

    Private Function selectKey() As Boolean
        ' Loads one rule row per contract for the property in txtBukken_id into _keiyakuSKrule,
        ' which UpdateSQL loops over. No rows gives E0022 and any exception gives E0028; both
        ' return False.
        Dim comMsg As New CommonMsg
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try

            Dim objFmt As New CommonFormat                    'フォーマットクラス
            Dim strSQL As New System.Text.StringBuilder
            Dim param As DataTable

            'SQL作成
            'SELECT文
            strSQL.Append("SELECT KEIYAKU_ID, KY_SEQ, GYOMU_KIKAN_FROM, SHITEI_KOZA_SOKIN_KBN, KOUZA_COUNT, FRACTION_RECORDING, PROPORTIONAL_KBN ")
            strSQL.Append("FROM (")
            strSQL.Append(" SELECT KEIYAKU_ID, KY_SEQ, GYOMU_KIKAN_FROM, SHITEI_KOZA_SOKIN_KBN, KOUZA_COUNT, FRACTION_RECORDING,")
            ' The outer ROW_NUMBER keeps, per contract, the single row with the latest
            ' GYOMU_KIKAN_FROM among those left by the inner level.
            strSQL.Append("  PROPORTIONAL_KBN, ROW_NUMBER() OVER (PARTITION BY KEIYAKU_ID ORDER BY GYOMU_KIKAN_FROM DESC) row ")
            strSQL.Append(" FROM (")
            ' The inner RANK keeps, per KEIYAKU_ID, the rows with the highest KY_SEQ, and ties all
            ' stay. Contract 10 with KY_SEQ 1 and 2, where KY_SEQ 2 has two periods, yields the
            ' KY_SEQ 2 row with the later period.
            strSQL.Append("     SELECT KEIYAKU_ID, KY_SEQ, GYOMU_KIKAN_FROM, SHITEI_KOZA_SOKIN_KBN, KOUZA_COUNT, FRACTION_RECORDING,")
            strSQL.Append("      PROPORTIONAL_KBN, RANK() OVER (PARTITION BY KEIYAKU_ID ORDER BY KY_SEQ DESC) rank ")
            strSQL.Append("     FROM T_SOKIN_RULE ")
            strSQL.Append("     WHERE BUKKEN_ID = @BUKKEN_ID ")
            ' Grouping on every selected column collapses rows that are identical in all of them
            ' before ranking.
            strSQL.Append("     GROUP BY KEIYAKU_ID, GYOMU_KIKAN_FROM, SHITEI_KOZA_SOKIN_KBN, KOUZA_COUNT, FRACTION_RECORDING, PROPORTIONAL_KBN, KY_SEQ ")
            strSQL.Append(" ) b ")
            strSQL.Append(" WHERE rank = 1 ")
            strSQL.Append(" GROUP BY KEIYAKU_ID, GYOMU_KIKAN_FROM, SHITEI_KOZA_SOKIN_KBN, KOUZA_COUNT, FRACTION_RECORDING, PROPORTIONAL_KBN, KY_SEQ ")
            strSQL.Append(") a ")
            strSQL.Append("WHERE row = 1 ")

            'パラメタ設定
            param = CreateParamDataTable()
            ' The property ID is passed as the text of txtBukken_id with type Int.
            AddParamDataTable(param, "@BUKKEN_ID", SqlDbType.Int, txtBukken_id.Text)
            _keiyakuSKrule = GetDataTable(strSQL.ToString(), param)

            log.Info(mdlCommandTextWithParameters)

            If _keiyakuSKrule.Rows.Count <= 0 Then
                'エラーメッセージ表示
                comMsg.DispMsg("E0022", _strDefaultFormText, "契約情報", "", "", "", "")

                selectKey = False
                Exit Function
            End If

            selectKey = True
            Exit Function

        Catch ex As Exception
            'エラーメッセージ表示
            comMsg.DispMsg("E0028", _strDefaultFormText, "契約情報の取得", "", "", "", "")

            'エラーログ
            log.Error(ex.StackTrace)

            selectKey = False
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' 内部メソッド（契約の送金ルールを削除する）
    ''' 戻り値(True:成功、False:失敗)
    ''' </summary>
    Private Function delSokin(ByVal command As SqlClient.SqlCommand, _strTimeout As String, _data As DataRow) As Boolean
        'ログ出力宣言
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            ' Deletes one contract's T_SOKIN_RULE rows inside the caller's transaction. The
            ' command text is logged whether or not ExecSqlCommand succeeds, and exceptions become
            ' False, so UpdateSQL rolls back instead of reaching its Catch.
            Dim strSQL As New System.Text.StringBuilder

            'DELETE文
            strSQL.Append("DELETE FROM T_SOKIN_RULE ")
            strSQL.Append(" WHERE KEIYAKU_ID = @KEIYAKU_ID ")
            strSQL.Append("   AND KY_SEQ = @KY_SEQ ")
            strSQL.Append("   AND BUKKEN_ID = @BUKKEN_ID ")
            strSQL.Append("   AND GYOMU_KIKAN_FROM = @GYOMU_KIKAN_FROM ")

            'パラメタ設定
            Dim param As DataTable = CreateParamDataTable()
            AddParamDataTable(param, "@KEIYAKU_ID", SqlDbType.Int, _data("KEIYAKU_ID"))
            AddParamDataTable(param, "@KY_SEQ", SqlDbType.SmallInt, _data("KY_SEQ"))
            AddParamDataTable(param, "@BUKKEN_ID", SqlDbType.Int, txtBukken_id.Text)
            ' GYOMU_KIKAN_FROM is formatted to the first of its month, so a value on the 17th
            ' matches as the 1st of the same month and year.
            AddParamDataTable(param, "@GYOMU_KIKAN_FROM", SqlDbType.DateTime, Format(_data("GYOMU_KIKAN_FROM"), "yyyy/MM/01"))

            If ExecSqlCommand(command, strSQL.ToString(), param, _strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                delSokin = False
                Exit Function
            End If

            log.Info(mdlCommandTextWithParameters)
            delSokin = True

        Catch ex As Exception
            'エラーログ
            log.Error(ex.StackTrace)
            delSokin = False
        End Try
    End Function

End Class
