' Loads the remittance rule for the property or room entered on the contract form, shows it in the
' form's controls, and fills grids with billing and deduction rule rows and validates cells in two
' grids. setSokinRule reads the property's OWN_CLASS_CD to decide whether to look up a room-level
' or property-level rule, takes the newest matching rule row and stores its SEQ_NO in intSeqNo.
' setSokinRule_Seikyu and setSokinRule_Koujo query their child tables by that intSeqNo plus a
' setting category, so they rely on setSokinRule having found a rule first; otherwise they use
' whatever value intSeqNo already holds. The two CellValidating handlers check the entry-item
' column and the column 7 contracting-party code, and record each outcome in the shared
' _isValidationFailed flag.
Imports System.Text
Imports System.Windows.Forms
Imports log4net
Imports System.Reflection
Imports System.Diagnostics

Partial Public Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

    ' 契約SEQ保持用

#Region "プロシージャ"
    ''' <summary>
    ''' 送金機能ルール設定取得
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setSokinRule()
        ' Log
        Dim log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' One builder is reused for both queries; it is cleared before the rule query is built.
        Dim strSQL As StringBuilder = New StringBuilder

        strSQL.Append("SELECT OWN_CLASS_CD ")
        strSQL.Append(" FROM T_BUKKEN ")
        strSQL.Append(" WHERE BUKKEN_ID = @BUKKEN_ID ")
        ' Only rows whose DFG is 0 are read; the 0 is written into the SQL text as a literal, not
        ' passed as a parameter.
        strSQL.Append(" AND DFG = " & CStr(0))

        Dim prmDr As DataTable = CreateParamDataTable()
        ' プロパティー値をパラメータに追加
        AddParamDataTable(prmDr, "@BUKKEN_ID", SqlDbType.Int, txtBukken_id.Text)

        ' GetDataTable runs the text with the parameter table built above; the next line logs the
        ' last executed command text with its parameters, as held by CommonMdl.
        Dim dtBukken As DataTable = GetDataTable(strSQL.ToString, prmDr)

        log.Info(CommonMdl.mdlCommandTextWithParameters)

        ' With no matching property row, message E0022 is shown and the method returns before any
        ' control or intSeqNo is touched.
        If dtBukken.Rows.Count = 0 Then
            comMsg.DispMsg("E0022", _strDefaultFormText, "物件情報", "", "", "", "")
            Exit Sub
        End If

        Dim drBukken As DataRow = dtBukken.Rows(0)

        Dim ownClassCd As String = drBukken("OWN_CLASS_CD")

        Dim drSKRule As DataTable
        Dim dtSKRule As DataTable

        strSQL.Clear()
        strSQL.Append("SELECT TOP (1) M_SKRULE_BUKKEN_ROOM.* ")
        strSQL.Append(" FROM M_SKRULE_BUKKEN_ROOM ")
        strSQL.Append(" WHERE BUKKEN_ID = @BUKKEN_ID ")


        ' An OWN_CLASS_CD that parses to 2 selects the rule for the specific room; any other value
        ' selects the property-wide rule whose ROOM_ID is null. Example: code "2", property 10,
        ' room 3 gives BUKKEN_ID = 10 AND ROOM_ID = 3.
        If Integer.Parse(ownClassCd).Equals(2) Then
            strSQL.Append(" AND ROOM_ID = @ROOM_ID ")
        Else
            strSQL.Append(" AND ROOM_ID IS NULL ")
        End If
        strSQL.Append(" AND DFG = " & CStr(0))

        ' With TOP (1) this picks the rule with the latest GYOMU_KIKAN_FROM, and among equal dates
        ' the highest SEQ_NO.
        strSQL.Append(" ORDER BY GYOMU_KIKAN_FROM DESC,SEQ_NO DESC ")

        drSKRule = CreateParamDataTable()
        ' プロパティー値をパラメータに追加
        AddParamDataTable(drSKRule, "@BUKKEN_ID", SqlDbType.Int, txtBukken_id.Text)
        ' @ROOM_ID is added under the same condition as the ROOM_ID = @ROOM_ID clause, so the
        ' parameters always match the SQL text.
        If Integer.Parse(ownClassCd).Equals(2) Then
            AddParamDataTable(drSKRule, "@ROOM_ID", SqlDbType.Int, txtRoom_id.Text)
        End If

        dtSKRule = GetDataTable(strSQL.ToString, drSKRule)

        log.Info(CommonMdl.mdlCommandTextWithParameters)

        Dim decTeigaku As Decimal

        ' TOP (1) returns at most one row; with none, every control and intSeqNo keep their
        ' current values.
        If dtSKRule.Rows.Count = 1 Then
            ' 業務期間自
            If Not String.IsNullOrWhiteSpace(dtSKRule.Rows(0)("GYOMU_KIKAN_FROM").ToString) Then
                dtpKaishiDate.Value = Date.Parse(dtSKRule.Rows(0)("GYOMU_KIKAN_FROM"))
            Else
                ' A blank start date shows as the picker's minimum date, because a DateTimePicker
                ' cannot hold an empty value.
                dtpKaishiDate.Value = DateTimePicker.MinimumDateTime
            End If

            ' 管理形態
            Select Case Integer.Parse(dtSKRule.Rows(0)("KANRI_KEITAI"))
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
                ' Codes 1 to 5 map to optKanri1 to optKanri5. Any other code shows a message, logs
                ' it and returns, so the start date stays set but the later fields and intSeqNo
                ' are not updated.
                Case Else
                    ' コード値エラー
                    MsgBox("管理形態のコード値エラー")
                    log.Error("管理形態のコード値エラー")
                    Exit Sub
            End Select

            ' 仲介手数料
            ' 契約
            chkKeiyaku.Checked = IIf(Integer.Parse(dtSKRule.Rows(0)("CHUKAI_KEIYAKU_COST")).Equals(0), False, True)
            ' 更新
            chkKoushin.Checked = IIf(Integer.Parse(dtSKRule.Rows(0)("CHUKAI_RENEW_COST")).Equals(0), False, True)
            ' 解約
            chkKaiyaku.Checked = IIf(Integer.Parse(dtSKRule.Rows(0)("CHUKAI_CANCEL_COST")).Equals(0), False, True)

            ' 入金月区分
            cmbNyukintsuki.SelectedValue = dtSKRule.Rows(0)("NYUKIN_MONTH_KBN")

            ' 入金日区分
            cmbNyukinhi.SelectedValue = dtSKRule.Rows(0)("NYUKIN_DATE_KBN")

            ' 送金月区分
            cmbSokintsuki.SelectedValue = dtSKRule.Rows(0)("SOKIN_MONTH_KBN")

            ' 送金日
            cmbSokinhi.SelectedValue = dtSKRule.Rows(0)("SOKIN_DATE")

            ' 定率／定額区分
            If Integer.Parse(dtSKRule.Rows(0)("CALC_RULE_KBN")).Equals(0) Then
                ' 定率
                optTeiritsu.Checked = True
            Else
                ' 定額
                optTeigaku.Checked = True
            End If

            ' 手数料税込区分
            chkZeikomi.Checked = IIf(Integer.Parse(dtSKRule.Rows(0)("TAX_INC_KBN")).Equals(0), False, True)

            ' 定額
            If Not String.IsNullOrWhiteSpace(dtSKRule.Rows(0)("TEIGAKU").ToString) Then
                ' The TryParse result is not checked, so a value that fails to parse leaves
                ' decTeigaku at 0. The "#,0" format adds grouping with no decimals, for example
                ' 150000 becomes "150,000".
                Decimal.TryParse(dtSKRule.Rows(0)("TEIGAKU"), decTeigaku)
                txtTeigaku.Text = decTeigaku.ToString("#,0")
            Else
                ' A blank amount shows as 0.
                txtTeigaku.Text = 0
            End If

            ' 管理料課税区分
            chkKanri.Checked = IIf(Integer.Parse(dtSKRule.Rows(0)("KANRI_FEE_KAZEI_KBN")).Equals(0), False, True)

            ' 管理料内税区分
            chkUchizei.Checked = IIf(Integer.Parse(dtSKRule.Rows(0)("KANRI_FEE_INC_KBN")).Equals(0), False, True)

            ' 仲介手数料請求区分(契約)
            chkKanri_Keiyaku.Checked = IIf(Integer.Parse(dtSKRule.Rows(0)("KANRI_FEE_SEIKYU_KBN_KEIYAKU")).Equals(0), False, True)

            ' 仲介手数料請求区分(解約)
            chkKanri_Kaiyaku.Checked = IIf(Integer.Parse(dtSKRule.Rows(0)("KANRI_FEE_SEIKYU_KBN_CANCEL")).Equals(0), False, True)

            ' 全額送金区分
            chkMangaku.Checked = IIf(Integer.Parse(dtSKRule.Rows(0)("MANGAKU_SOKIN_KBN")).Equals(0), False, True)

            ' 送金先
            txtSokinsaki.Text = dtSKRule.Rows(0)("SOKINSAKI_ID").ToString

            ' getSokinsakikouza is called only when the rule has a remittance destination ID;
            ' without one the account label is cleared.
            If Not String.IsNullOrWhiteSpace(txtSokinsaki.Text) Then
                Call getSokinsakikouza()
            Else
                lblKoza.Text = ""
            End If

            '送金先口座
            cmbSokinsaki_kouza_seq.SelectedValue = dtSKRule.Rows(0)("SOKINSAKI_KOUZA_SEQ")

            ' The label gets the combo's display text after its first ":". For example, "1:Savings
            ' 1234" gives "Savings 1234". With no colon, IndexOf returns -1 and the whole text is
            ' used. After this, the rule's SEQ_NO is kept in intSeqNo for the grid loaders.
            If Not IsNothing(cmbSokinsaki_kouza_seq.SelectedValue) Then
                If Not String.IsNullOrWhiteSpace(cmbSokinsaki_kouza_seq.SelectedValue.ToString) Then
                    lblKoza.Text = cmbSokinsaki_kouza_seq.Text.Substring(cmbSokinsaki_kouza_seq.Text.IndexOf(":") + 1)
                End If
            End If

            ' SEQ_NOを保持
            intSeqNo = dtSKRule.Rows(0)("SEQ_NO")
        End If

    End Sub

    ''' <summary>
    ''' 送金機能ルール設定取得(請求)
    ''' </summary>
    ''' <param name="_tarDgv">対象データグリッドビュー</param>
    ''' <param name="_motoDgv">元データグリッドビュー</param>
    ''' <param name="_intSettei">設定区分(1:賃料 2:契約時 3:その他)</param>
    ''' <returns>True:正常処理 False:異常処理</returns>
    ''' <remarks></remarks>
    Private Function setSokinRule_Seikyu(_tarDgv As CustomDataGridView, _motoDgv As CustomDataGridView, _intSettei As Integer) As Object

        ' Log
        Dim log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Any exception is logged with its stack trace and turned into a False result. On success
        ' the function returns True, although it is declared As Object.
        Try

            Dim strSQL As StringBuilder = New StringBuilder
            Dim prmDr As DataTable = New DataTable
            Dim dt As DataTable = New DataTable

            strSQL.Append("SELECT M_SKRULE_SEIKYU_BUKKEN_ROOM.* ")
            strSQL.Append(" FROM M_SKRULE_SEIKYU_BUKKEN_ROOM,M_NYUKIN_ITEM ")
            strSQL.Append("  WHERE SEQ_NO   = @SEQ_NO")
            strSQL.Append("  AND SETTEI_KBN = @SETTEI_KBN")
            ' The comma join with M_NYUKIN_ITEM returns only the rule rows whose entry item also
            ' exists in that table.
            strSQL.Append("  AND M_SKRULE_SEIKYU_BUKKEN_ROOM.NYUKIN_ITEM = M_NYUKIN_ITEM.NYUKIN_ITEM")

            prmDr = CreateParamDataTable()
            ' プロパティー値をパラメータに追加
            AddParamDataTable(prmDr, "@SEQ_NO", SqlDbType.Int, intSeqNo)
            ' SETTEI_KBN picks the group: 1 rent, 2 at contract, 3 other.
            AddParamDataTable(prmDr, "@SETTEI_KBN", SqlDbType.SmallInt, _intSettei)

            dt = GetDataTable(strSQL.ToString, prmDr)

            log.Info(CommonMdl.mdlCommandTextWithParameters)

            ' 画面クリア
            _tarDgv.Rows.Clear()

            ' With no stored rules, the target grid gets one row per source grid row with only the
            ' entry item copied. The loop stops at Count - 2, which skips the source grid's last
            ' row (the empty new-entry row in a grid that allows adding). For example, 4 source
            ' rows give 3 target rows.
            If dt.Rows.Count = 0 Then
                ' 該当データなし
                For intIdx As Integer = 0 To _motoDgv.Rows.Count - 2
                    _tarDgv.Rows.Add()
                    _tarDgv.Rows(intIdx).Cells(0).Value = _motoDgv.Rows(intIdx).Cells(0).Value
                Next

            Else

                ' Grid rows are added in query order, so row index intIdx in the grid matches row
                ' intIdx in the result.
                For intIdx As Integer = 0 To dt.Rows.Count - 1

                    _tarDgv.Rows.Add()

                    ' 入金項目
                    _tarDgv.Rows(intIdx).Cells(0).Value = dt.Rows(intIdx)("NYUKIN_ITEM").ToString
                    ' 送金率
                    _tarDgv.Rows(intIdx).Cells(1).Value = Format(com.FncConvZeno(dt.Rows(intIdx)("SOKIN_RATE")), "#0.##")
                    ' 手数料率
                    _tarDgv.Rows(intIdx).Cells(2).Value = Format(com.FncConvZeno(dt.Rows(intIdx)("TESURYO_RATE")), "#0.##")
                    ' 滞納保証フラグ
                    _tarDgv.Rows(intIdx).Cells(3).Value = IIf(dt.Rows(intIdx)("TAINOU_HOSHO_FLG") = 0, False, True)
                Next

            End If

            ' Clearing the selection leaves no row highlighted after the refill.
            _tarDgv.ClearSelection()

            Return True
        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 送金機能ルール設定取得(控除)
    ''' </summary>
    ''' <param name="_tarDgv">対象データグリッドビュー</param>
    ''' <param name="_intSettei">設定区分(1:賃料 2:契約時 3:その他)</param>
    ''' <returns>True:正常処理 False:異常処理</returns>
    ''' <remarks></remarks>
    Private Function setSokinRule_Koujo(_tarDgv As CustomDataGridView, _intSettei As Integer) As Boolean

        ' Log
        Dim log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Like the billing loader, any exception is logged and returned as False.
        Try
            Dim strSQL As StringBuilder = New StringBuilder
            Dim prmDr As DataTable = New DataTable
            Dim dt As DataTable = New DataTable

            strSQL.Append("SELECT M_SKRULE_KOUJO_BUKKEN_ROOM.* ")
            strSQL.Append("FROM M_SKRULE_KOUJO_BUKKEN_ROOM ")
            strSQL.Append("WHERE SEQ_NO    = @SEQ_NO")
            strSQL.Append(" AND SETTEI_KBN = @SETTEI_KBN")

            prmDr = CreateParamDataTable()
            ' プロパティー値をパラメータに追加
            AddParamDataTable(prmDr, "@SEQ_NO", SqlDbType.Int, intSeqNo)
            AddParamDataTable(prmDr, "@SETTEI_KBN", SqlDbType.SmallInt, _intSettei)

            dt = GetDataTable(strSQL.ToString, prmDr)

            log.Info(CommonMdl.mdlCommandTextWithParameters)

            ' 画面クリア
            _tarDgv.Rows.Clear()

            ' There is no fallback here: with no deduction rules the grid is simply left empty.
            For intIdx As Integer = 0 To dt.Rows.Count - 1

                _tarDgv.Rows.Add()

                ' 控除項目
                _tarDgv.Rows(intIdx).Cells(0).Value = dt.Rows(intIdx)("KOUJO_ITEM").ToString
                ' 控除額
                _tarDgv.Rows(intIdx).Cells(1).Value = CommonFormat.NumberFormat(CStr(com.FncConvZeno(dt.Rows(intIdx)("KOUJO_GAKU"))))
                ' 税区分
                _tarDgv.Rows(intIdx).Cells(2).Value = dt.Rows(intIdx)("TAX_KBN")
                ' 税率
                _tarDgv.Rows(intIdx).Cells(3).Value = dt.Rows(intIdx)("TAX_RATE")
                ' 控除税額
                _tarDgv.Rows(intIdx).Cells(4).Value = CommonFormat.NumberFormat(CStr(com.FncConvZeno(dt.Rows(intIdx)("TAX_GAKU"))))
            Next

            _tarDgv.ClearSelection()

            Return True
        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

#End Region

#Region "イベント"

    ''' <summary>
    ''' 個別設定(賃料)セルの検証中にユーザーがセル外へナビゲートする時に発生します
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgvYokutsuki_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgvYokutsuki.CellValidating
        ' The current row and cell of the grid are used rather than the event's indices. Both this
        ' handler and the Tougetsu one write to the same _isValidationFailed flag, so it reflects
        ' whichever check ran last. Columns other than 0 and 7 leave the flag unchanged.
        Dim BaseRow As DataGridViewRow = dgvYokutsuki.CurrentRow
        Dim BaseCel As DataGridViewCell = dgvYokutsuki.CurrentCell

        '入金項目
        If BaseCel.ColumnIndex = 0 Then

            ' When chkNyukin rejects the entry item, focus returns to the grid and e.Cancel keeps
            ' the user in the cell until it is corrected.
            If Not chkNyukin(sender, e, dgvYokutsuki) Then
                dgvYokutsuki.Focus()
                e.Cancel = True
                ' 検証失敗をマーク
                _isValidationFailed = True
                Exit Sub
            End If
            ' 検証失敗フラグをリセット
            _isValidationFailed = False
        End If

        ' Column 7 holds a contracting-party code, which is checked against the contracting-party
        ' master through getKys.
        If BaseCel.ColumnIndex = 7 Then

            If Not String.IsNullOrWhiteSpace(BaseCel.EditedFormattedValue) Then
                '契約者マスタ存在チェック
                Dim dt As DataTable = New DataTable
                dt = getKys(BaseCel.EditedFormattedValue)

                If dt.Rows.Count = 0 Then
                    ' An unknown code shows E0100 with the entered text and cancels leaving the
                    ' cell.
                    comMsg.DispMsg("E0100", _strDefaultFormText, BaseCel.EditedFormattedValue, "契約者マスタ", "", "", "")
                    dgvYokutsuki.Focus()
                    e.Cancel = True
                    ' 検証失敗をマーク
                    _isValidationFailed = True
                    Exit Sub
                End If
                ' A found code copies KYS_MEI from the first matching row into the row's
                ' billing-name column.
                BaseRow.Cells("txtYokutsuki_Seikyusaki").Value = dt.Rows(0)("KYS_MEI")
                ' 検証失敗フラグをリセット
                _isValidationFailed = False
            Else
                ' A blank code clears the billing name and counts as valid.
                BaseRow.Cells("txtYokutsuki_Seikyusaki").Value = ""
                ' 検証失敗フラグをリセット
                _isValidationFailed = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' 登録個別設定(当月分)セルの検証中にユーザーがセル外へナビゲートする時に発生します
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgvTougetsu_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgvTougetsu.CellValidating
        ' Uses the same checks as the Yokutsuki handler, applied to dgvTougetsu and its own
        ' billing-name column.
        Dim BaseRow As DataGridViewRow = dgvTougetsu.CurrentRow
        Dim BaseCel As DataGridViewCell = dgvTougetsu.CurrentCell

        '入金項目
        If BaseCel.ColumnIndex = 0 Then

            If Not chkNyukin(sender, e, dgvTougetsu) Then
                dgvTougetsu.Focus()
                e.Cancel = True
                ' 検証失敗をマーク
                _isValidationFailed = True
                Exit Sub
            End If
            ' 検証失敗フラグをリセット
            _isValidationFailed = False
        End If

        ' Contracting-party code column, checked against the master as in the other grid.
        If BaseCel.ColumnIndex = 7 Then

            If Not String.IsNullOrWhiteSpace(BaseCel.EditedFormattedValue) Then
                '契約者マスタ存在チェック
                Dim dt As DataTable = New DataTable
                dt = getKys(BaseCel.EditedFormattedValue)

                If dt.Rows.Count = 0 Then
                    ' An unknown code shows E0100 with the entered text and cancels leaving the
                    ' cell.
                    comMsg.DispMsg("E0100", _strDefaultFormText, BaseCel.EditedFormattedValue, "契約者マスタ", "", "", "")
                    dgvTougetsu.Focus()
                    e.Cancel = True
                    ' 検証失敗をマーク
                    _isValidationFailed = True
                    Exit Sub
                End If
                ' A found code copies KYS_MEI into txtTougetsu_Seikyusaki.
                BaseRow.Cells("txtTougetsu_Seikyusaki").Value = dt.Rows(0)("KYS_MEI")
                ' 検証失敗フラグをリセット
                _isValidationFailed = False
            Else
                ' A blank code clears the name and resets the flag.
                BaseRow.Cells("txtTougetsu_Seikyusaki").Value = ""
                ' 検証失敗フラグをリセット
                _isValidationFailed = False
            End If
        End If

    End Sub

#End Region

End Class
