' Loads one stored rule, keyed by the form's _Key sequence number, into the form's controls and
' grids, and runs the insert, update or delete selected by intMode when the execute button is
' clicked. getSkRule_Bukken_Room fills the header controls from a single M_SKRULE_BUKKEN_ROOM row.
' getSkRule_Seikyu and getSkRule_Koujo each refill a caller-supplied grid from
' M_SKRULE_SEIKYU_BUKKEN_ROOM or M_SKRULE_KOUJO_BUKKEN_ROOM for one SETTEI_KBN value. All three
' share _Key, and each shows the exception message and returns False on failure. btnExc_Click
' confirms, validates, writes a start operation log, dispatches to the write routine for the mode,
' then reports the result and writes an end log.
Partial Public Class frmSokinrule
    Inherits System.Windows.Forms.Form

    '初期表示フォーム名称

    '前回選択値

    '契約送金ルール更新チェック

#Region "メンバー変数。アクセス用"
    '送金ルール取得（物件部屋）
    Private Function getSkRule_Bukken_Room() As Boolean

        Dim com As New CommonFormat
        Dim log As log4net.ILog
        log = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)

        ' Receives TEIGAKU through Decimal.TryParse, which leaves it at 0 when parsing fails, so
        ' an unparsable value is displayed as "0".
        Dim sTeigaku As Decimal

        Dim strSql As New Text.StringBuilder

        Try
            strSql.Append("SELECT * ")
            strSql.Append(" FROM M_SKRULE_BUKKEN_ROOM ")
            strSql.Append(" WHERE SEQ_NO = @SEQ_NO ")

            Dim paramData As DataTable = CommonMdl.CreateParamDataTable()
            CommonMdl.AddParamDataTable(paramData, "@SEQ_NO", SqlDbType.Int, _Key)
            Dim dt As DataTable = CommonMdl.GetDataTable(strSql.ToString(), paramData)

            If csLog4NetLvl.Equals("DEBUG") = True Then
                log.Info(mdlCommandTextWithParameters)
            End If

            ' Only the first row is read; if no row matches _Key, the index access throws and the
            ' Catch reports the error and returns False.
            dtpKaishiDate.Value = dt.Rows(0)("GYOMU_KIKAN_FROM")

            ' KANRI_KEITAI values 1 to 5 each check one radio button; any other code shows an
            ' error and leaves through Exit Function, which returns the default False with the
            ' remaining controls not loaded.
            Select Case Int32.Parse(dt.Rows(0)("KANRI_KEITAI"))

                Case 1
                    optKanri1.Checked = True

                Case 2
                    optKanri2.Checked = True

                Case 3
                    optKanri3.Checked = True

                Case 4
                    optKanri4.Checked = True

                Case 5
                    optKanri5.Checked = True

                Case Else
                    MsgBox("管理形態のコード値エラー")
                    log.Error("管理形態のコード値エラー")
                    Exit Function

            End Select

            ' Any nonzero flag checks the box, so both 1 and 2 give True and only 0 gives False;
            ' the later flag checkboxes follow the same rule.
            chkKeiyaku.Checked = IIf(Int32.Parse(dt.Rows(0)("CHUKAI_KEIYAKU_COST")).Equals(0), False, True)
            chkKoushin.Checked = IIf(Int32.Parse(dt.Rows(0)("CHUKAI_RENEW_COST")).Equals(0), False, True)
            chkKaiyaku.Checked = IIf(Int32.Parse(dt.Rows(0)("CHUKAI_CANCEL_COST")).Equals(0), False, True)

            cmbNyukintsuki.SelectedValue = dt.Rows(0)("NYUKIN_MONTH_KBN")
            ' The previous-value field is recorded straight after the month combo is set and
            ' before the day combo is assigned, as the existing ordering note requires.
            _strBeforecmbNyukintsuki = cmbNyukintsuki.SelectedValue     '===下段チェンジイベントより上に===
            cmbNyukinhi.SelectedValue = dt.Rows(0)("NYUKIN_DATE_KBN")

            cmbSokintsuki.SelectedValue = dt.Rows(0)("SOKIN_MONTH_KBN")
            _strBeforecmbSokintsuki = cmbSokintsuki.SelectedValue
            cmbSokinhi.SelectedValue = dt.Rows(0)("SOKIN_DATE")

            ' A CALC_RULE_KBN of 0 selects the rate option with the tax-included box enabled and
            ' the fixed amount cleared; any other value selects the fixed-amount option, forces
            ' the tax box off and loads TEIGAKU.
            If Int32.Parse(dt.Rows(0)("CALC_RULE_KBN")).Equals(0) Then
                optTeiritsu.Checked = True
                chkZeikomi.Enabled = True
                chkZeikomi.Checked = IIf(Int32.Parse(dt.Rows(0)("TAX_INC_KBN")).Equals(0), False, True)
                txtTeigaku.Enabled = False
                txtTeigaku.Text = Nothing
            Else
                optTeigaku.Checked = True
                chkZeikomi.Enabled = False
                chkZeikomi.Checked = False
                txtTeigaku.Enabled = True
                If String.IsNullOrWhiteSpace(dt.Rows(0)("TEIGAKU")) Then
                    txtTeigaku.Text = Nothing
                Else
                    Decimal.TryParse(dt.Rows(0)("TEIGAKU"), sTeigaku)
                    ' Formats with a group separator and no decimals, e.g. 1234567 is shown as
                    ' "1,234,567" under a comma-grouping culture.
                    txtTeigaku.Text = sTeigaku.ToString("#,0")
                End If
            End If

            chkKanri.Checked = IIf(Int32.Parse(dt.Rows(0)("KANRI_FEE_KAZEI_KBN")).Equals(0), False, True)
            chkUchizei.Checked = IIf(Int32.Parse(dt.Rows(0)("KANRI_FEE_INC_KBN")).Equals(0), False, True)
            chkKanri_Keiyaku.Checked = IIf(Int32.Parse(dt.Rows(0)("KANRI_FEE_SEIKYU_KBN_KEIYAKU")).Equals(0), False, True)
            chkKanri_Kaiyaku.Checked = IIf(Int32.Parse(dt.Rows(0)("KANRI_FEE_SEIKYU_KBN_CANCEL")).Equals(0), False, True)

            chkMangaku.Checked = IIf(Int32.Parse(dt.Rows(0)("MANGAKU_SOKIN_KBN")).Equals(0), False, True)

            txtSokin.Text = dt.Rows(0)("SOKINSAKI_ID").ToString()
            ' getSokinsakikouza runs before the account combo is assigned, so the
            ' SOKINSAKI_KOUZA_SEQ selection below is applied after that call; with a blank ID only
            ' the account label is cleared.
            If Not String.IsNullOrWhiteSpace(txtSokin.Text) Then
                getSokinsakikouza()
            Else
                lblKoza.Text = ""
            End If
            cmbSokin.SelectedValue = dt.Rows(0)("SOKINSAKI_KOUZA_SEQ")
            If Not IsNothing(cmbSokin.SelectedValue) AndAlso Not String.IsNullOrWhiteSpace(cmbSokin.SelectedValue.ToString()) Then
                ' Keeps the text after the first colon, e.g. "001:ABC" becomes "ABC"; with no
                ' colon IndexOf gives -1, so the whole text is kept.
                lblKoza.Text = cmbSokin.Text.Substring(cmbSokin.Text.IndexOf(":") + 1)
            End If

            txtUpdateTime.Text = com.CNGStringDateTime(dt.Rows(0)("UPDATETIME"))

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try

        Return True
    End Function
    '送金ルール取得（請求）
    Private Function getSkRule_Seikyu(_tarDgv As CustomDataGridView, _intSettei As Integer) As Boolean

        Dim log As log4net.ILog
        log = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)

        Try
            Dim strSql As New Text.StringBuilder

            Dim dtParam As New DataTable
            Dim dt As New DataTable

            strSql.Append("SELECT M_SKRULE_SEIKYU_BUKKEN_ROOM.* ")
            strSql.Append("FROM M_SKRULE_SEIKYU_BUKKEN_ROOM,M_NYUKIN_ITEM ")
            strSql.Append("WHERE SEQ_NO    = @SEQ_NO")
            strSql.Append(" AND SETTEI_KBN = @SETTEI_KBN")
            strSql.Append(" AND M_SKRULE_SEIKYU_BUKKEN_ROOM.NYUKIN_ITEM = M_NYUKIN_ITEM.NYUKIN_ITEM")

            dtParam = CommonMdl.CreateParamDataTable()
            CommonMdl.AddParamDataTable(dtParam, "@SEQ_NO", SqlDbType.Int, _Key)
            CommonMdl.AddParamDataTable(dtParam, "@SETTEI_KBN", SqlDbType.SmallInt, _intSettei)

            ' The wait cursor is reset to the default on both the success path and in the Catch.
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            dt = CommonMdl.GetDataTable(strSql.ToString(), dtParam)

            If csLog4NetLvl.Equals("DEBUG") = True Then
                log.Info(mdlCommandTextWithParameters)
            End If

            ' The grid is cleared first, so the row added for data row i is at index i and the
            ' Cells(i) assignments land on it.
            _tarDgv.Rows.Clear()
            For i As Integer = 0 To dt.Rows.Count - 1
                _tarDgv.Rows.Add()
                _tarDgv.Rows(i).Cells(0).Value = dt.Rows(i)("NYUKIN_ITEM").ToString()

                ' The "#0.##" pattern drops trailing zeros and rounds to two places, e.g. 10
                ' becomes "10", 5.5 becomes "5.5" and 3.456 becomes "3.46".
                _tarDgv.Rows(i).Cells(1).Value = Format(com.FncConvZeno(dt.Rows(i)("SOKIN_RATE")), "#0.##")
                _tarDgv.Rows(i).Cells(2).Value = Format(com.FncConvZeno(dt.Rows(i)("TESURYO_RATE")), "#0.##")
                ' TAINOU_HOSHO_FLG of 0 gives an unchecked cell; any other value gives a checked
                ' one.
                _tarDgv.Rows(i).Cells(3).Value = IIf(dt.Rows(i)("TAINOU_HOSHO_FLG") = 0, False, True)
            Next

            System.Windows.Forms.Cursor.Current = Cursors.Default

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Return False
        End Try
    End Function
    '送金ルール取得（控除）
    Private Function getSkRule_Koujo(_tarDgv As CustomDataGridView, _intSettei As Integer) As Boolean

        Dim log As log4net.ILog
        log = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)

        Try
            Dim strSql As New Text.StringBuilder

            Dim dtParam As New DataTable
            Dim dt As New DataTable

            strSql.Append("SELECT M_SKRULE_KOUJO_BUKKEN_ROOM.* ")
            strSql.Append("FROM M_SKRULE_KOUJO_BUKKEN_ROOM ")
            strSql.Append("WHERE SEQ_NO    = @SEQ_NO")
            strSql.Append(" AND SETTEI_KBN = @SETTEI_KBN")

            dtParam = CommonMdl.CreateParamDataTable()
            CommonMdl.AddParamDataTable(dtParam, "@SEQ_NO", SqlDbType.Int, _Key)
            CommonMdl.AddParamDataTable(dtParam, "@SETTEI_KBN", SqlDbType.SmallInt, _intSettei)

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            dt = CommonMdl.GetDataTable(strSql.ToString(), dtParam)

            If csLog4NetLvl.Equals("DEBUG") = True Then
                log.Info(mdlCommandTextWithParameters)
            End If

            ' Cleared before refilling, so calling this again for the same grid replaces rather
            ' than appends rows.
            _tarDgv.Rows.Clear()

            For i As Integer = 0 To dt.Rows.Count - 1

                _tarDgv.Rows.Add()

                _tarDgv.Rows(i).Cells(0).Value = dt.Rows(i)("KOUJO_ITEM").ToString()
                _tarDgv.Rows(i).Cells(1).Value = dt.Rows(i)("KOUJO_GAKU")
                _tarDgv.Rows(i).Cells(2).Value = dt.Rows(i)("TAX_KBN")
                _tarDgv.Rows(i).Cells(3).Value = dt.Rows(i)("TAX_RATE")
                _tarDgv.Rows(i).Cells(4).Value = dt.Rows(i)("TAX_GAKU")

                ' TAX_KBN decides which tax cells can be edited: 0 or 1 lock both rate and amount;
                ' 3 leaves only the amount editable; any other value, e.g. 2, leaves both
                ' editable.
                If com.FncConvZeno(_tarDgv.Rows(i).Cells(2).Value).Equals(0D) Or com.FncConvZeno(_tarDgv.Rows(i).Cells(2).Value).Equals(1D) Then
                    '非課税及び内税欄は入力項目から除外とする
                    _tarDgv.Rows(i).Cells(3).ReadOnly = True
                    _tarDgv.Rows(i).Cells(4).ReadOnly = True

                ElseIf com.FncConvZeno(_tarDgv.Rows(i).Cells(2).Value).Equals(3D) Then
                    '消費税額のみ

                    _tarDgv.Rows(i).Cells(4).ReadOnly = False
                    _tarDgv.Rows(i).Cells(3).ReadOnly = True
                Else
                    _tarDgv.Rows(i).Cells(3).ReadOnly = False
                    _tarDgv.Rows(i).Cells(4).ReadOnly = False
                End If

            Next

            System.Windows.Forms.Cursor.Current = Cursors.Default

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Return False
        End Try
    End Function
#End Region

#Region "ボタンイベント。更新関連"
    '実行
    Private Sub btnExc_Click(sender As Object, e As EventArgs) Handles btnExc.Click
        Dim msg As New CommonMsg
        Dim ctlcom As New CommonControl

        ' The custom log named by _log4netLogName is created before the logger is obtained.
        CommonMdl.CreateCustomLog(_log4netLogName)
        Dim log As log4net.ILog
        log = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)

        Dim intReturn As Integer
        Try
            'フォーカスをクリア

            dgvMaitsuki.ClearSelection()
            ' Selections are cleared on all six grids before any dialog is shown.
            dgvKeiyaku.ClearSelection()
            dgvKoshin.ClearSelection()
            dgvMaitsuki_koujo.ClearSelection()
            dgvKeiyaku_koujo.ClearSelection()
            dgvKoshin_koujo.ClearSelection()

            Dim intResult As DialogResult
            ' 削除処理はメッセージボックスを表示する。
            Select Case intMode
                Case 1
                    '更新確認メッセージボックスの表示
                    intResult = msg.DispMsg("Q0001", Me._strDefaultFormText)
                Case 2
                    '更新確認メッセージボックスの表示
                    intResult = msg.DispMsg("Q0003", Me._strDefaultFormText)

                Case 3
                    '削除確認メッセージボックスの表示
                    intResult = msg.DispMsg("Q0002", Me._strDefaultFormText)

                Case Else
                    '処理モードが不正な場合処理を終了する
                    msg.DispMsg("E0028", Me._strDefaultFormText, "処理モードが不正なため実行確認メッセージの表示")
                    Exit Sub
            End Select

            'いいえが選択された場合は処理なし
            If intResult = DialogResult.No Then
                Exit Sub
            End If

            '契約送金ルールの更新も
            If intResult = DialogResult.Yes And intMode = 2 Then
                intResult = msg.DispMsg("Q0003", Me._strDefaultFormText, "契約送金ルールの更新も")
                If intResult = DialogResult.Yes Then
                    _blnUpKeiyaku_Sokinrule = True
                End If
            End If

            'ルール設定画面の必須チェック
            If SaveDataCheck() = False Then
                Exit Sub
            End If

            '実行開始「確認」操作ログの追加
            If CommonMdl.FuncOperationLog(CommonMdl.CreateOperationLog(0, Me.Text, Me.btnExc.Text & "処理開始")) = False Then
                msg.DispMsg("E0001", Me.Text, "操作ログ", "")  '以下の文言を設定；"" 処理に失敗しました。    失敗処理：操作ログ"
                Exit Sub
            End If

            '更新処理
            ' 処理モードに応じた処理実行関数を呼び出す     戻り値：０・・・正常終了 　１・・・論理エラー 　９・・・異常終了
            Select Case intMode
                Case 1
                    intReturn = InsertSQL()
                Case 2
                    intReturn = UpdateSQL()
                Case 3
                    intReturn = DeleteSQL()

            End Select

            '戻り値によりメッセージ区分ＩＤを設定      "Ｉ０００２"を設定;  "Ｅ００２８"を設定
            If intReturn = 0 Then
                msg.DispMsg("I0002", Me.Text, Me.Text)
                Select Case intMode
                    Case 1
                        setIns()
                    Case 2
                        setUpd()
                    Case 3
                        setDel()
                End Select
            ElseIf intReturn = 9 Then   'intReturn = 1:処理エラー（更新経歴あり）のため処理なし

                msg.DispMsg("E0028", Me.Text, Me.Text)

                If CommonMdl.FuncOperationLog(CommonMdl.CreateOperationLog(2, Me.Text, "異常終了：" & Me.btnExc.Text & "処理")) = False Then
                    msg.DispMsg("E0001", Me.Text, "操作ログ", "")  '以下の文言を設定；"" 処理に失敗しました。    失敗処理：操作ログ"
                    Exit Sub
                End If
            End If

            '実行終了「成功」操作ログの追加
            If CommonMdl.FuncOperationLog(CommonMdl.CreateOperationLog(0, Me.Text, Me.btnExc.Text & "処理終了")) = False Then
                msg.DispMsg("E0001", Me.Text, "操作ログ", "")  '以下の文言を設定；"" 処理に失敗しました。    失敗処理：操作ログ"
                Exit Sub
            End If

            ' Only a successful run calls frmSokinrule_Disposed directly, passing on the button's
            ' sender and arguments.
            If intReturn = 0 Then
                frmSokinrule_Disposed(sender, e)
            End If

        Catch ex As Exception
            ' Exceptions here are only shown to the user; unlike the loading functions, no stack
            ' trace is logged.
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region
End Class
