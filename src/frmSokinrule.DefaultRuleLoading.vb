' Fills the form's rule settings with defaults read from the database. getCompanyInit sets dates,
' combo boxes, option buttons and check boxes from the company row picked by the Company_id app
' setting. getSokinsaki fills the owner and account fields for the entered property and room. The
' other two methods clear a given grid and refill it from an init table filtered by a setting
' code. Each method catches any exception, shows its message, logs the stack trace and returns
' False; otherwise it returns True.
Imports System.ComponentModel
Imports System.Configuration
Imports System.Reflection
Imports System.Text
Imports log4net
Partial Public Class frmSokinrule
	Inherits System.Windows.Forms.Form

	'共通関数クラス呼び出し

	''' <summary>
	''' 会社規約ロード
	''' </summary>
	''' <returns></returns>
	Private Function getCompanyInit() As Boolean
		'定数宣言
		Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
		Dim strSql As New StringBuilder
		Dim dtConfig As New DataTable
		Dim dtSokinCompany As New DataTable

		Try
			'**取得SQL作成**
			strSql.Append("SELECT * ")
			strSql.Append(" FROM M_COMPANY ")
			strSql.Append(" WHERE COMPANY_ID = @COMPANY_ID ")
			dtConfig = CreateParamDataTable()
			' The company id comes from the Company_id app setting and is sent as a SmallInt
			' parameter.
			AddParamDataTable(dtConfig, "@COMPANY_ID", SqlDbType.SmallInt, ConfigurationManager.AppSettings.Get("Company_id"))

			'**クエリー実行**
			dtSokinCompany = GetDataTable(strSql.ToString, dtConfig)

			' The SQL text with its parameters is logged only when csLog4NetLvl is exactly
			' "DEBUG".
			If csLog4NetLvl.Equals("DEBUG") Then
				log.Info(mdlCommandTextWithParameters)
			End If

			dtpKaishiDate.Value = Date.Now
			optKanri1.Checked = True
			' Rows(0) needs at least one company row. An empty result throws into the Catch and
			' returns False, with the start date and optKanri1 already set.
			cmbNyukintsuki.SelectedValue = dtSokinCompany.Rows(0)("NYUKIN_MONTH_KBN")
			cmbNyukinhi.SelectedValue = dtSokinCompany.Rows(0)("NYUKIN_DATE_KBN")
			cmbSokintsuki.SelectedValue = dtSokinCompany.Rows(0)("SOKIN_MONTH_KBN")
			cmbSokinhi.SelectedValue = dtSokinCompany.Rows(0)("SOKIN_DATE")
			' CALC_RULE 0 means rate calculation: the tax-inclusive box is enabled and set from
			' TAX_INC_KBN, and the fixed amount is cleared and disabled. Any other value selects
			' fixed amount, which clears and disables the tax box.
			If Integer.Parse(dtSokinCompany.Rows(0)("CALC_RULE")).Equals(0) Then '率計算
				optTeiritsu.Checked = True
				chkZeikomi.Enabled = True
				chkZeikomi.Checked = IIf(Integer.Parse(dtSokinCompany.Rows(0)("TAX_INC_KBN")).Equals(0), False, True)
				txtTeigaku.Enabled = False
				txtTeigaku.Text = vbNullString
			Else
				optTeigaku.Checked = True
				chkZeikomi.Enabled = False
				chkZeikomi.Checked = False
				txtTeigaku.Enabled = True
				If Not String.IsNullOrWhiteSpace(dtSokinCompany.Rows(0)("TEIGAKU")) Then
					Dim dclTeigaku As Decimal
					' If TryParse fails, dclTeigaku stays 0 and the box shows "0". "#,0" drops
					' decimals and groups thousands, e.g. 12345.6 becomes "12,346".
					Decimal.TryParse(dtSokinCompany.Rows(0)("TEIGAKU"), dclTeigaku)
					txtTeigaku.Text = dclTeigaku.ToString("#,0")
				Else
					txtTeigaku.Text = vbNullString
				End If
			End If
			' Each flag maps 0 to unchecked and any other integer, e.g. 1 or 2, to checked.
			chkKanri.Checked = IIf(Integer.Parse(dtSokinCompany.Rows(0)("KANRI_FEE_KAZEI_KBN")).Equals(0), False, True)
			chkUchizei.Checked = IIf(Integer.Parse(dtSokinCompany.Rows(0)("KANRI_FEE_INC_KBN")).Equals(0), False, True)
			chkKanri_Keiyaku.Checked = IIf(Integer.Parse(dtSokinCompany.Rows(0)("KANRI_FEE_SEIKYU_KBN_KEIYAKU")).Equals(0), False, True)
			chkKanri_Kaiyaku.Checked = IIf(Integer.Parse(dtSokinCompany.Rows(0)("KANRI_FEE_SEIKYU_KBN_CANCEL")).Equals(0), False, True)
			chkMangaku.Checked = IIf(Integer.Parse(dtSokinCompany.Rows(0)("MANGAKU_SOKIN_KBN")).Equals(0), False, True)

			Return True
		Catch ex As Exception
			MessageBox.Show(ex.Message)
			log.Error(ex.StackTrace)
			Return False
		End Try
	End Function
	''' <summary>
	''' 送金先ロード
	''' </summary>
	''' <returns></returns>
	Private Function getSokinsaki() As Boolean
		'定数宣言
		Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
		Try
			' Rows(0) requires getOwnInfo to return a row for the property and room; otherwise the
			' Catch returns False.
			Dim dtSokinsaki As DataTable = getOwnInfo(txtBukken_id.Text, txtRoom_id.Text)
			txtSokin.Text = dtSokinsaki.Rows(0)("OWNER_ID").ToString

			If Not String.IsNullOrWhiteSpace(txtSokin.Text) Then
				getSokinsakikouza()
				' Selecting value 1 only sticks if getSokinsakikouza bound an item with that
				' value; otherwise SelectedValue stays Nothing and lblKoza is left unchanged.
				cmbSokin.SelectedValue = 1
				If Not IsNothing(cmbSokin.SelectedValue) AndAlso Not String.IsNullOrWhiteSpace(cmbSokin.SelectedValue.ToString) Then
					' The label takes the combo text after the first colon, using a length of the
					' text length minus 2. For "1:ABCD" that is start 2, length 4, giving "ABCD".
					lblKoza.Text = cmbSokin.Text.Substring(cmbSokin.Text.IndexOf(":") + 1, cmbSokin.Text.Length - 2)
				End If
			Else
				' With no owner id, the labels are blanked and the combo is unbound so no stale
				' accounts remain.
				lblYanushi.Text = ""
				lblKoza.Text = ""
				cmbSokin.DataSource = Nothing
			End If
			Return True
		Catch ex As Exception
			MessageBox.Show(ex.Message)
			log.Error(ex.StackTrace)
			Return False
		End Try
	End Function

	''' <summary>
	''' Refills the given grid with per-item rates for the setting code _intSettei. The join with
	''' M_NYUKIN_ITEM means only items found there appear.
	''' </summary>
	Private Function getSokinRuleInit(_tarDgv As CustomDataGridView, _intSettei As Integer) As Boolean
		'定数宣言
		Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

		Try
			'**取得SQL作成**
			Dim strSql As New StringBuilder
			Dim dtParameter As New DataTable
			Dim dtSokinIinit As New DataTable

			strSql.Append("SELECT M_SKRULE_SEIKYU_INIT.* ")
			strSql.Append("FROM M_SKRULE_SEIKYU_INIT,M_NYUKIN_ITEM ")
			strSql.Append(" WHERE SETTEI_KBN       = @SETTEI_KBN")
			strSql.Append(" AND M_SKRULE_SEIKYU_INIT.NYUKIN_ITEM = M_NYUKIN_ITEM.NYUKIN_ITEM")

			'**クエリーパラメーター作成**
			dtParameter = CreateParamDataTable()
			AddParamDataTable(dtParameter, "@SETTEI_KBN", SqlDbType.SmallInt, _intSettei)
			' The wait cursor is reset on both the success and the failure path.
			Cursor.Current = Cursors.WaitCursor
			'**クエリー実行**
			dtSokinIinit = GetDataTable(strSql.ToString(), dtParameter)

			If csLog4NetLvl.Equals("DEBUG") Then
				log.Info(mdlCommandTextWithParameters)
			End If

			'入金項目
			_tarDgv.Rows.Clear()
			'レコード分処理を行う
			For intRowCnt = 0 To dtSokinIinit.Rows.Count - 1
				_tarDgv.Rows.Add()
				_tarDgv.Rows(intRowCnt).Cells(0).Value = dtSokinIinit.Rows(intRowCnt)("NYUKIN_ITEM").ToString
				' "#0.##" keeps up to two decimals and no trailing zeros, e.g. 10 becomes "10",
				' 5.5 stays "5.5" and 3.456 becomes "3.46".
				_tarDgv.Rows(intRowCnt).Cells(1).Value = Format(dtSokinIinit.Rows(intRowCnt)("SOKIN_RATE"), "#0.##")
				_tarDgv.Rows(intRowCnt).Cells(2).Value = Format(dtSokinIinit.Rows(intRowCnt)("TESURYO_RATE"), "#0.##")
				' Zero becomes an unchecked cell and any other value a checked one.
				_tarDgv.Rows(intRowCnt).Cells(3).Value = IIf(dtSokinIinit.Rows(intRowCnt)("TAINOU_HOSHO_FLG") = 0, False, True)
			Next
			Cursor.Current = Cursors.Default
			Return True
		Catch ex As Exception
			MessageBox.Show(ex.Message)
			log.Error(ex.StackTrace)
			Cursor.Current = Cursors.Default
			Return False

		End Try
	End Function
	''' <summary>
	''' Refills the given grid with deduction defaults for _intSettei: item, amount, tax category,
	''' tax rate and tax amount in columns 0 to 4.
	''' </summary>
	Private Function getSokinKoujoRuleInit(_tarDgv As CustomDataGridView, _intSettei As Integer) As Boolean
		'定数宣言
		Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

		Try
			'**取得SQL作成**
			Dim strSql As New StringBuilder
			Dim dtParameter As New DataTable
			Dim dtKoujoIinit As New DataTable

			strSql.Append("SELECT M_SKRULE_KOUJO_INIT.* ")
			strSql.Append("FROM M_SKRULE_KOUJO_INIT ")
			strSql.Append(" WHERE SETTEI_KBN       = @SETTEI_KBN")

			'**クエリーパラメーター作成**
			dtParameter = CreateParamDataTable()
			AddParamDataTable(dtParameter, "@SETTEI_KBN", SqlDbType.SmallInt, _intSettei)
			Cursor.Current = Cursors.WaitCursor
			'**クエリー実行**
			dtKoujoIinit = GetDataTable(strSql.ToString(), dtParameter)

			If csLog4NetLvl.Equals("DEBUG") Then
				log.Info(mdlCommandTextWithParameters)
			End If

			'送金控除項目
			_tarDgv.Rows.Clear()
			'レコード分処理を行う
			For intKoujoRowCnt = 0 To dtKoujoIinit.Rows.Count - 1
				_tarDgv.Rows.Add()
				_tarDgv.Rows(intKoujoRowCnt).Cells(0).Value = dtKoujoIinit.Rows(intKoujoRowCnt)("KOUJO_ITEM").ToString
				_tarDgv.Rows(intKoujoRowCnt).Cells(1).Value = dtKoujoIinit.Rows(intKoujoRowCnt)("KOUJO_GAKU")
				_tarDgv.Rows(intKoujoRowCnt).Cells(2).Value = dtKoujoIinit.Rows(intKoujoRowCnt)("TAX_KBN")
				_tarDgv.Rows(intKoujoRowCnt).Cells(3).Value = dtKoujoIinit.Rows(intKoujoRowCnt)("TAX_RATE")
				_tarDgv.Rows(intKoujoRowCnt).Cells(4).Value = dtKoujoIinit.Rows(intKoujoRowCnt)("TAX_GAKU")
				'消費税区分対応　2019/07/30	START
				If com.FncConvZeno(_tarDgv.Rows(intKoujoRowCnt).Cells(2).Value).Equals(2D) Then
					_tarDgv.Rows(intKoujoRowCnt).Cells(3).ReadOnly = False
					_tarDgv.Rows(intKoujoRowCnt).Cells(4).ReadOnly = False
				ElseIf com.FncConvZeno(_tarDgv.Rows(intKoujoRowCnt).Cells(2).Value).Equals(3D) Then
					_tarDgv.Rows(intKoujoRowCnt).Cells(3).ReadOnly = True
					_tarDgv.Rows(intKoujoRowCnt).Cells(4).ReadOnly = False
				Else
					_tarDgv.Rows(intKoujoRowCnt).Cells(3).ReadOnly = True
					_tarDgv.Rows(intKoujoRowCnt).Cells(4).ReadOnly = True
				End If
				'消費税区分対応　2019/07/30	END
			Next
			Cursor.Current = Cursors.Default
			Return True
		Catch ex As Exception
			MessageBox.Show(ex.Message)
			log.Error(ex.StackTrace)
			Cursor.Current = Cursors.Default
			Return False

		End Try
	End Function
End Class
