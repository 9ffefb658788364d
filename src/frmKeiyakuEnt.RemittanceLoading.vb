' Loads a contract's remittance rule from T_SOKIN_RULE into the form's controls and, when a rule
' is found, fills the designated-account split and the six rule grids. getSokin chooses the rule
' row and pushes each column into its control. It calls getSokinSaki only after the start-date
' picker holds the loaded date, because that query keys on the picker. The grid loaders run one
' after another, and the first that returns False stops the rest. When there is no rule row, the
' form is reset to defaults instead.
Imports System.Reflection.MethodBase
Imports System.Text
Imports log4net

Partial Public Class frmKeiyakuEnt
	Inherits System.Windows.Forms.Form

	''' <summary>
	'''送金ルール取得処理
	''' </summary>
	Private Function getSokin(ByVal _intKbn As Integer) As Boolean

		Dim log As ILog = LogManager.GetLogger(GetCurrentMethod().Name)

		Try

			Dim strSQL As New StringBuilder
			Dim prmData As DataTable = New DataTable
			Dim dt As DataTable = New DataTable

			''SELECT
			strSQL.Append("SELECT TOP(1) * ")

			''FROM
			strSQL.Append(" FROM T_SOKIN_RULE ")

			''条件
			strSQL.Append(" WHERE KEIYAKU_ID=@KEIYAKU_ID ")
			strSQL.Append("   AND KY_SEQ    = @KY_SEQ")
			' Kind 1 picks the open-ended rule (no end date). Kind 2 picks the rule whose start
			' equals the picker's date. Any other kind adds no extra filter.
			Select Case _intKbn
				Case 1
					' 現在有効な送金ルール
					strSQL.Append(" AND GYOMU_KIKAN_TO IS NULL ")
				Case 2
					' 履歴のある送金ルール
					strSQL.Append(" AND GYOMU_KIKAN_FROM = @GYOMU_KIKAN_FROM ")
			End Select

			''ORDER BY
			strSQL.Append(" ORDER BY KY_SEQ,GYOMU_KIKAN_FROM DESC ")

			'---------------------------------
			'パラメータを設定
			'---------------------------------
			prmData = CreateParamDataTable()

			AddParamDataTable(prmData, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
			AddParamDataTable(prmData, "@KY_SEQ", SqlDbType.SmallInt, txtKySeq.Text)
			' The start-date parameter is added only for kind 2, because only that branch's SQL
			' references it.
			Select Case _intKbn
				Case 2
					AddParamDataTable(prmData, "@GYOMU_KIKAN_FROM", SqlDbType.DateTime, dtpKaishiDate.Value)
			End Select

			dt = GetDataTable(strSQL.ToString, prmData)

			log.Info(mdlCommandTextWithParameters)

			' TOP(1) returns 0 or 1 rows, so this branch means a rule was found.
			If dt.Rows.Count = 1 Then

				'DB値に不整合な値があればダイアログを出してfalseを返す

				If String.IsNullOrWhiteSpace(dt.Rows(0).Item("GYOMU_KIKAN_FROM").ToString) Then

					' A blank start date in the row sets the picker to the Date default instead of
					' parsing.
					dtpKaishiDate.Value = CDate(Nothing)

				Else

					' The value is set once: Mono's DateTimePicker reads Text only in its display format.
					dtpKaishiDate.Value = Date.Parse(dt.Rows(0).Item("GYOMU_KIKAN_FROM"))
					dtpKaishiDate.Update()

				End If

				' Keeps the start date as loaded, before the user can edit it.
				_dtmBeforedtpKaishiDate = dtpKaishiDate.Value


				' Reading Handle makes the picker's window handle exist before Text is assigned.
				' The variable itself is not used.
				Dim hwnd As IntPtr = dtpShuryoDate.Handle
				dtpShuryoDate.Text = dt.Rows(0).Item("GYOMU_KIKAN_TO").ToString
				_strBeforeGyomuKikanTo = dt.Rows(0).Item("GYOMU_KIKAN_TO").ToString

				' KANRI_KEITAI values 1–5 select the matching radio button. Any other value shows
				' an error and exits with the default False, leaving the controls filled so far as
				' they are and skipping the rest.
				Select Case Integer.Parse(dt.Rows(0).Item("KANRI_KEITAI"))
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

				' Any nonzero code checks the box and 0 clears it. For example, 3 gives checked.
				' The same test is used for the other flag columns below.
				chkKeiyaku.Checked = IIf(Integer.Parse(dt.Rows(0).Item("CHUKAI_KEIYAKU_COST")).Equals(0), False, True)
				chkKoushin.Checked = IIf(Integer.Parse(dt.Rows(0).Item("CHUKAI_RENEW_COST")).Equals(0), False, True)
				chkKaiyaku.Checked = IIf(Integer.Parse(dt.Rows(0).Item("CHUKAI_CANCEL_COST")).Equals(0), False, True)

				cmbNyukintsuki.SelectedValue = dt.Rows(0).Item("NYUKIN_MONTH_KBN")
				' Read back from the combo, so this holds what the list actually matched rather
				' than the raw column value.
				_strBeforecmbNyukintsuki = cmbNyukintsuki.SelectedValue

				cmbNyukinhi.SelectedValue = dt.Rows(0).Item("NYUKIN_DATE_KBN")

				cmbSokintsuki.SelectedValue = dt.Rows(0).Item("SOKIN_MONTH_KBN")
				_strBeforecmbSokintsuki = cmbSokintsuki.SelectedValue

				cmbSokinhi.SelectedValue = dt.Rows(0).Item("SOKIN_DATE")

				' Calculation rule 0 means rate-based, where the tax-included box applies and the
				' fixed amount is cleared. Any other value means fixed amount, with the tax box
				' forced off.
				If Integer.Parse(dt.Rows(0).Item("CALC_RULE_KBN")).Equals(0) Then
					optTeiritsu.Checked = True
					chkZeikomi.Enabled = True
					chkZeikomi.Checked = IIf(Integer.Parse(dt.Rows(0).Item("TAX_INC_KBN")).Equals(0), False, True)
					txtTeigaku.Enabled = False
					txtTeigaku.Text = Nothing

				Else
					optTeigaku.Checked = True
					chkZeikomi.Enabled = False
					chkZeikomi.Checked = False
					txtTeigaku.Enabled = True
					Dim deciTeigaku As Decimal

					If Not String.IsNullOrWhiteSpace(dt.Rows(0).Item("TEIGAKU").ToString) Then
						' A value that fails to parse leaves 0, which displays as "0". For
						' example, 1234567 becomes "1,234,567".
						Decimal.TryParse(dt.Rows(0).Item("TEIGAKU"), deciTeigaku)
						txtTeigaku.Text = deciTeigaku.ToString("#,0")

					Else
						txtTeigaku.Text = Nothing
					End If
				End If

				chkKanri.Checked = IIf(Integer.Parse(dt.Rows(0).Item("KANRI_FEE_KAZEI_KBN")).Equals(0), False, True)
				chkUchizei.Checked = IIf(Integer.Parse(dt.Rows(0).Item("KANRI_FEE_INC_KBN")).Equals(0), False, True)

				chkKanri_Keiyaku.Checked = IIf(Integer.Parse(dt.Rows(0).Item("KANRI_FEE_SEIKYU_KBN_KEIYAKU")).Equals(0), False, True)
				chkKanri_Kaiyaku.Checked = IIf(Integer.Parse(dt.Rows(0).Item("KANRI_FEE_SEIKYU_KBN_CANCEL")).Equals(0), False, True)

				chkMangaku.Checked = IIf(Integer.Parse(dt.Rows(0).Item("MANGAKU_SOKIN_KBN")).Equals(0), False, True)

				txtSokinsaki.Text = dt.Rows(0).Item("SOKINSAKI_ID").ToString
				' getSokinsakikouza runs only when a payee id exists. The label may be overwritten
				' below from the account-sequence combo.
				If Not String.IsNullOrWhiteSpace(txtSokinsaki.Text) Then
					getSokinsakikouza()
				Else
					Me.lblKoza.Text = ""
				End If

				'★T_MEI_BUNRUI.KUBUN_CODE_MEI='振込先口座連番'で表示
				cmbSokinsaki_kouza_seq.SelectedValue = dt.Rows(0).Item("SOKINSAKI_KOUZA_SEQ")

				If Not IsNothing(cmbSokinsaki_kouza_seq.SelectedValue) AndAlso
					Not String.IsNullOrWhiteSpace(cmbSokinsaki_kouza_seq.SelectedValue.ToString) Then

					' Takes all of the text after the first colon. For example, "1:ABC" gives
					' "ABC".
					Me.lblKoza.Text = Me.cmbSokinsaki_kouza_seq.Text.Substring(Me.cmbSokinsaki_kouza_seq.Text.IndexOf(":") + 1)

				End If

				' The split-transfer fields are read only when the designated-account flag column
				' is non-blank. Otherwise the box is cleared and the split controls are disabled.
				If Not String.IsNullOrWhiteSpace(com.FncConvEmpty(dt.Rows(0).Item("SHITEI_KOZA_SOKIN_KBN"))) Then

					chkShitei_koza_sokin_kbn.Checked = IIf(Integer.Parse(dt.Rows(0).Item("SHITEI_KOZA_SOKIN_KBN")).Equals(0), False, True)

					If chkShitei_koza_sokin_kbn.Checked Then
						chgEnable(True)
						cmbKouza_count.SelectedItem = dt.Rows(0).Item("KOUZA_COUNT").ToString
						cmbFraction_recording.SelectedValue = dt.Rows(0).Item("FRACTION_RECORDING")
						chkProportional_kbn.Checked = IIf(Integer.Parse(dt.Rows(0).Item("PROPORTIONAL_KBN")).Equals(0), False, True)

						' Must follow the start-date assignment above, since getSokinSaki filters
						' on dtpKaishiDate.Value.
						Dim dtSaki As DataTable = getSokinSaki()

						' Row 0 fills the fixed-amount account and its SOKIN_GAKU. Rows 1 and 2
						' fill the two rate-based accounts from SOKIN_RATE. Rows beyond index 2
						' are not shown.
						For intCnt As Integer = 0 To dtSaki.Rows.Count - 1
							If intCnt = 0 Then
								cmbKoteiSokin.SelectedValue = dtSaki.Rows(intCnt).Item("OWN_SEQ_NO")
								If Not IsNothing(cmbKoteiSokin.SelectedValue) Then
									If Not String.IsNullOrWhiteSpace(cmbKoteiSokin.SelectedValue.ToString) Then
										Me.lblKoteiKoza.Text = Me.cmbKoteiSokin.Text.Substring(Me.cmbKoteiSokin.Text.IndexOf(":") + 1)
									Else
										Me.lblKoteiKoza.Text = ""
									End If
								Else
									Me.lblKoteiKoza.Text = ""
								End If
								txtSokin.Text = dtSaki.Rows(intCnt).Item("SOKIN_GAKU").ToString
							End If

							If intCnt = 1 Then
								cmbSokin1.SelectedValue = dtSaki.Rows(intCnt).Item("OWN_SEQ_NO")
								If Not IsNothing(cmbSokin1.SelectedValue) Then
									If Not String.IsNullOrWhiteSpace(cmbSokin1.SelectedValue.ToString) Then
										Me.lblKoza1.Text = Me.cmbSokin1.Text.Substring(Me.cmbSokin1.Text.IndexOf(":") + 1)
									Else
										Me.lblKoza1.Text = ""
									End If
								Else
									Me.lblKoza1.Text = ""
								End If
								txtSokin1.Text = dtSaki.Rows(intCnt).Item("SOKIN_RATE").ToString
							End If

							If intCnt = 2 Then
								cmbSokin2.SelectedValue = dtSaki.Rows(intCnt).Item("OWN_SEQ_NO")
								If Not IsNothing(cmbSokin2.SelectedValue) Then
									If Not String.IsNullOrWhiteSpace(cmbSokin2.SelectedValue.ToString) Then
										Me.lblKoza2.Text = Me.cmbSokin2.Text.Substring(Me.cmbSokin2.Text.IndexOf(":") + 1)
									Else
										Me.lblKoza2.Text = ""
									End If
								Else
									Me.lblKoza2.Text = ""
								End If
								txtSokin2.Text = dtSaki.Rows(intCnt).Item("SOKIN_RATE").ToString
							End If

						Next
					Else
						chgEnable(False)
					End If
				Else
					chkShitei_koza_sokin_kbn.Checked = False
					chgEnable(False)
				End If
				' Grid kinds 1, 2 and 3 are monthly, contract and renewal. Each later load runs
				' only while the previous one returned True, so getSokin reports the first
				' failure.
				getSokin = getSokinRule(dgvMaitsuki, 1)

				If getSokin Then
					getSokin = getSokinRule(dgvKeiyaku, 2)
				End If

				If getSokin Then
					getSokin = getSokinRule(dgvKoshin, 3)
				End If

				'送金控除ルール情報取得
				If getSokin Then
					' The deduction grids use the same kind numbers and the same stop-on-failure
					' chain.
					getSokin = getSokinKoujoRule(dgvMaitsuki_koujo, 1)
				End If

				If getSokin Then
					getSokin = getSokinKoujoRule(dgvKeiyaku_koujo, 2)
				End If

				If getSokin Then
					getSokin = getSokinKoujoRule(dgvKoshin_koujo, 3)
				End If

			Else
				' 送金ルール情報がない場合
				setSokinRule()								'送金ルール
				' With no rule row, the rule grids and deduction grids are set up fresh with the
				' same kinds 1–3 used in the load path.
				setSokinRule_Seikyu(dgvMaitsuki, dgvYokutsuki, 1) '送金ルール
				setSokinRule_Seikyu(dgvKeiyaku, dgvKeiyakusha, 2) '送金ルール
				setSokinRule_Seikyu(dgvKoshin, dgvJikai, 3) '送金ルール
				setSokinRule_Koujo(dgvMaitsuki_koujo, 1)
				setSokinRule_Koujo(dgvKeiyaku_koujo, 2)
				setSokinRule_Koujo(dgvKoshin_koujo, 3)

				Dim hwnd As IntPtr = dtpShuryoDate.Handle
				' The end date is cleared, and the result is True, so a contract without a rule is
				' not treated as an error.
				dtpShuryoDate.Text = ""
				getSokin = True

			End If

		Catch ex As Exception
			' Any exception during loading is shown and logged, and getSokin returns False.
			MessageBox.Show(ex.Message)
			log.Error(ex.StackTrace)
			getSokin = False
		End Try

	End Function

	''' <summary>
	''' Enables or disables every designated-account split control together, so none is left
	''' editable on its own.
	''' </summary>
	Private Sub chgEnable(ByVal bln As Boolean)
		Me.cmbKouza_count.Enabled = bln
		Me.cmbKoteiSokin.Enabled = bln
		Me.txtSokin.Enabled = bln
		Me.cmbSokin1.Enabled = bln
		Me.txtSokin1.Enabled = bln
		Me.cmbSokin2.Enabled = bln
		Me.txtSokin2.Enabled = bln
		Me.cmbFraction_recording.Enabled = bln
		Me.chkProportional_kbn.Enabled = bln
	End Sub

	'===============================================================================
	' 送金先取得
	'-------------------------------------------------------------------------------
	Private Function getSokinSaki() As DataTable
		' Returns the split-transfer rows for the current contract, sequence and start date.
		Dim log As ILog = LogManager.GetLogger(GetCurrentMethod().Name)

		Dim strSQL As New StringBuilder
		Dim prmData As DataTable = New DataTable
		Dim dt As DataTable = New DataTable

		Try

			'-------------------------------
			'SQL作成
			'-------------------------------
			strSQL.Append("SELECT * ")
			strSQL.Append("FROM T_KEIYAKU_SOKIN_SOSAKI_RULE ")

			'条件
			strSQL.Append("WHERE KEIYAKU_ID      = @KEIYAKU_ID")
			strSQL.Append(" AND  KY_SEQ          = @KY_SEQ")
			' The key includes the rule's start date, so these rows belong to one rule period.
			strSQL.Append(" AND GYOMU_KIKAN_FROM = @GYOMU_KIKAN_FROM")

			'---------------------------------
			'パラメータを設定
			'---------------------------------
			prmData = CreateParamDataTable()

			AddParamDataTable(prmData, "@KEIYAKU_ID", SqlDbType.Int, Me.txtKeiyaku_id.Text)
			AddParamDataTable(prmData, "@KY_SEQ", SqlDbType.SmallInt, Me.txtKySeq.Text)
			AddParamDataTable(prmData, "@GYOMU_KIKAN_FROM", SqlDbType.DateTime, Me.dtpKaishiDate.Value)

			Cursor.Current = Cursors.WaitCursor

			' If this call throws, dt stays the empty table created above, so the caller's loop
			' runs zero times.
			dt = GetDataTable(strSQL.ToString, prmData)
			log.Info(mdlCommandTextWithParameters)

		Catch ex As Exception
			MessageBox.Show(ex.Message)
			log.Error(ex.StackTrace)

			Cursor.Current = Cursors.Default
		End Try

		Return dt
	End Function

End Class
