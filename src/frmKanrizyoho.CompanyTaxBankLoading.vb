' Loads company settings, consumption-tax rates and company bank accounts into this form's
' controls. DispCompany copies one already-fetched company row into text boxes, combo boxes,
' option buttons and check boxes. GetTax and GetCompany_Kouza each run a query, clear their grid
' and refill it one row per result. Each method returns True on success, or logs the stack trace
' and returns False. The two query methods also show message E0028 and restore the default cursor.
' GetCompany_Kouza filters by _intCompanyId, so that field must hold the target company before it
' runs.
Imports System.Text
Imports log4net

Partial Public Class frmKanrizyoho
    Inherits System.Windows.Forms.Form

#Region "Display Info"
    ''' <summary>
    ''' Any exception, such as DBNull reaching Int32.Parse, ends the method with False and leaves
    ''' the controls partly filled up to the failing column.
    ''' </summary>
    Private Function DispCompany(dr As DataRow) As Boolean
        Try
            ' Unlike the other text fields, this has no ToString, so a DBNull COMPANY_MEI raises
            ' an exception and the method returns False.
            txtCOMPANY_MEI.Text = dr("COMPANY_MEI")
            txtCOMPANY_MEI_KANA.Text = dr("COMPANY_MEI_KANA").ToString
            txtDAIHYO_MEI.Text = dr("DAIHYO_MEI").ToString
            txtTEL.Text = dr("TEL").ToString
            txtFAX.Text = dr("FAX").ToString
            txtMAIL.Text = dr("MAIL").ToString
            txtPOST_CD.Text = dr("POST_CD").ToString
            txtADDR1.Text = dr("ADDR1").ToString
            txtADDR2.Text = dr("ADDR2").ToString
            txtADDR3.Text = dr("ADDR3").ToString

            ' Combo selections take the raw column values, so each value must match the bound
            ' items' values for the intended item to be selected.
            cmbTAX_HASU_KBN.SelectedValue = dr("TAX_HASU_KBN")

            cmbDAILY_CALC_KETA.SelectedValue = dr("DAILY_CALC_KETA")
            cmbDAILY_CALC_HASU_KBN.SelectedValue = dr("DAILY_CALC_HASU_KBN")

            cmbKANRI_FEE_CALC_KETA.SelectedValue = dr("KANRI_FEE_CALC_KETA")
            cmbKANRI_FEE_CALC_HASU_KBN.SelectedValue = dr("KANRI_FEE_CALC_HASU_KBN")

            cmbOTHER_HASU_KBN.SelectedValue = dr("OTHER_HASU_KBN")

            cmbNYUKIN_MONTH_KBN.SelectedValue = dr("NYUKIN_MONTH_KBN")
            cmbNYUKIN_DATE_KBN.SelectedValue = dr("NYUKIN_DATE_KBN")

            cmbSOKIN_MONTH_KBN.SelectedValue = dr("SOKIN_MONTH_KBN")
            cmbSOKIN_DATE.SelectedValue = dr("SOKIN_DATE")

            ' CALC_RULE 0 checks optTEIRITSU and enables chkTAX_INC_KBN from TAX_INC_KBN. Any
            ' other value checks optTEIGAKU, forces that box off and disabled, and shows TEIGAKU
            ' instead, so only one mode's inputs are ever active.
            If Int32.Parse(dr("CALC_RULE")).Equals(0) Then
                optTEIRITSU.Checked = True
                optTEIGAKU.Checked = False

                chkTAX_INC_KBN.Enabled = True

                If Int32.Parse(dr("TAX_INC_KBN")).Equals(0) Then
                    chkTAX_INC_KBN.Checked = False
                Else
                    chkTAX_INC_KBN.Checked = True
                End If
                txtTEIGAKU.Enabled = False
                ' Clearing the amount keeps an earlier row's TEIGAKU from lingering while rule 0
                ' is shown.
                txtTEIGAKU.Text = Nothing
            Else
                optTEIRITSU.Checked = False
                optTEIGAKU.Checked = True

                chkTAX_INC_KBN.Enabled = False
                chkTAX_INC_KBN.Checked = False

                txtTEIGAKU.Enabled = True
                txtTEIGAKU.Text = dr("TEIGAKU").ToString
            End If

            ' These five flags only ever set Checked to True on 1. A value of 0 leaves each box in
            ' whatever state it already had.
            If Int32.Parse(dr("KANRI_FEE_KAZEI_KBN")).Equals(1) Then chkKANRI_FEE_KAZEI_KBN.Checked = True

            If Int32.Parse(dr("KANRI_FEE_INC_KBN")).Equals(1) Then chkKANRI_FEE_INC_KBN.Checked = True

            If Int32.Parse(dr("KANRI_FEE_SEIKYU_KBN_KEIYAKU")).Equals(1) Then chkKANRI_FEE_SEIKYU_KBN_KEIYAKU.Checked = True

            If Int32.Parse(dr("KANRI_FEE_SEIKYU_KBN_CANCEL")).Equals(1) Then chkKANRI_FEE_SEIKYU_KBN_CANCEL.Checked = True

            If Int32.Parse(dr("MANGAKU_SOKIN_KBN")).Equals(1) Then chkMANGAKU_SOKIN_KBN.Checked = True

            cmbSEIKYU_MONTH_KBN.SelectedValue = dr("SEIKYU_MONTH_KBN")

            cmbSEIKYU_DATE.SelectedValue = dr("SEIKYU_DATE")

            ' The column value is converted implicitly to a string, which the picker then parses
            ' as its date.
            dtpOWN_START_DATE_DEFAULT.Text = dr("OWN_START_DATE_DEFAULT")

            If Int32.Parse(dr("AUTO_HIWARI_CALC")).Equals(0) Then
                chkAUTO_HIWARI_CALC.Checked = False
            Else
                chkAUTO_HIWARI_CALC.Checked = True
            End If

            cmbKEIYAKU_STATUS_DEFAULT.SelectedValue = dr("KEIYAKU_STATUS_DEFAULT")

            txtCANCEL_DAYS.Text = dr("CANCEL_DAYS").ToString

            ' When a limit is set, the alert box is checked only for ALERT = 1. In the -1 case
            ' only the alert box is disabled, and chkEMPTY_COUNT and both text boxes keep their
            ' prior contents.
            If dr("EMPTY_COUNT_L") <> -1 Then 'EMPTY_COUNT_L=-1がアラート禁止　その場合、アラートにすることができない
                chkEMPTY_COUNT.Checked = True
                txtEMPTY_COUNT_L.Text = dr("EMPTY_COUNT_L").ToString
                txtEMPTY_COUNT_H.Text = dr("EMPTY_COUNT_H").ToString
                If dr("EMPTY_COUNT_ALERT") = 1 Then
                    chkEMPTY_COUNT_ALERT.Checked = True
                Else
                    chkEMPTY_COUNT_ALERT.Checked = False
                End If
            Else
                chkEMPTY_COUNT_ALERT.Enabled = False
            End If

            ' Same handling as the empty-count block: -1 disables only the alert box.
            If dr("CANCEL_RATE_L") <> -1 Then
                chkCANCEL_RATE.Checked = True
                txtCANCEL_RATE_L.Text = dr("CANCEL_RATE_L").ToString
                txtCANCEL_RATE_H.Text = dr("CANCEL_RATE_H").ToString
                If dr("CANCEL_RATE_ALERT") = 1 Then
                    chkCANCEL_RATE_ALERT.Checked = True
                Else
                    chkCANCEL_RATE_ALERT.Checked = False
                End If
            Else
                chkCANCEL_RATE_ALERT.Enabled = False
            End If

            If dr("EMPTY_KIKAN_L") <> -1 Then
                chkEMPTY_KIKAN.Checked = True
                txtEMPTY_KIKAN_L.Text = dr("EMPTY_KIKAN_L").ToString
                txtEMPTY_KIKAN_H.Text = dr("EMPTY_KIKAN_H").ToString
                If dr("EMPTY_KIKAN_ALERT") = 1 Then
                    chkEMPTY_KIKAN_ALERT.Checked = True
                Else
                    chkEMPTY_KIKAN_ALERT.Checked = False
                End If
            Else
                chkEMPTY_KIKAN_ALERT.Enabled = False
            End If

            If dr("YACHIN_MIKAISHU_L") <> -1 Then
                chkYACHIN_MIKAISHU.Checked = True
                ' "#,0" adds digit grouping, so 1234567 shows as "1,234,567". A value outside the
                ' Integer range makes Parse throw, sending the method to its Catch.
                txtYACHIN_MIKAISHU_L.Text = Format(Integer.Parse(dr("YACHIN_MIKAISHU_L")), "#,0")
                txtYACHIN_MIKAISHU_H.Text = Format(Integer.Parse(dr("YACHIN_MIKAISHU_H")), "#,0")
                If dr("YACHIN_MIKAISHU_ALERT") = 1 Then
                    chkYACHIN_MIKAISHU_ALERT.Checked = True
                Else
                    chkYACHIN_MIKAISHU_ALERT.Checked = False
                End If
            Else
                chkYACHIN_MIKAISHU_ALERT.Enabled = False
            End If

            txtREG_NUMBER.Text = dr("REG_NUMBER").ToString

            Return True
        Catch ex As Exception
            ' The logger is named after the running method, and only the stack trace is written,
            ' not the exception message.
            Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    Private Function GetTax() As Boolean
        Dim Msg As New CommonMsg
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim sql As New StringBuilder
            Dim dt As New DataTable

            ' All rows of M_SHOHIZEI are read with no filter or ORDER BY, so the grid follows
            ' whatever order the database returns.
            sql.Append("SELECT * ")
            sql.Append("FROM M_SHOHIZEI")

            Cursor.Current = Cursors.WaitCursor
            dt = GetDataTable(sql.ToString)
            logger.Info(mdlCommandTextWithParameters)

            If dt.Rows.Count > 0 Then
                ' Clearing first makes Rows(i) the row just appended by Rows.Add, so each result
                ' row i fills grid row i.
                dgvTaxList.Rows.Clear()
                For i As Integer = 0 To dt.Rows.Count - 1
                    dgvTaxList.Rows.Add()
                    dgvTaxList.Rows(i).Cells("colTAX_RATE").Value = dt.Rows(i)("TAX_RATE")
                    dgvTaxList.Rows(i).Cells("colUNYOBI_FROM").Value = dt.Rows(i)("UNYOBI_FROM")
                    dgvTaxList.Rows(i).Cells("colBIKO").Value = dt.Rows(i)("BIKO").ToString
                    ' USE_FLG 0 becomes False and any other value becomes True for the check box
                    ' column.
                    dgvTaxList.Rows(i).Cells("colUSE_FLG").Value = IIf(dt.Rows(i)("USE_FLG") = 0, False, True)
                Next
            Else
                ' An empty result still clears the grid, so rows from an earlier load do not
                ' remain.
                dgvTaxList.Rows.Clear()
            End If

            dgvTaxList.ClearSelection()
            Cursor.Current = Cursors.Default
            GetTax = True

        Catch ex As Exception
            ' The third argument names the failed operation for the E0028 message.
            Msg.DispMsg("E0028", _strDefaultFormText, "消費税マスタの取得", "", "", "", "")
            logger.Error(ex.StackTrace)
            ' The success path's cursor reset is skipped on error, so it is repeated here.
            Cursor.Current = Cursors.Default
            Return False
        End Try
    End Function

    Private Function GetCompany_Kouza() As Boolean
        Dim Msg As New CommonMsg
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim sql As New StringBuilder
            Dim dt As New DataTable
            Dim dtbank As New DataTable

            ' The LEFT JOIN keeps accounts whose bank and branch codes have no M_BANK match; their
            ' BANK_MEI and BRANCH_MEI arrive as DBNull and the cells show blank.
            sql.Append("SELECT a.*, b.BANK_MEI, b.BRANCH_MEI ")
            sql.Append("FROM M_COMPANY_KOUZA a ")
            sql.Append("LEFT JOIN M_BANK b ON a.BANK_CD = b.BANK_CD AND a.BRANCH_CD = b.BRANCH_CD ")
            sql.Append("WHERE a.COMPANY_ID = @COMPANY_ID")

            Cursor.Current = Cursors.WaitCursor
            dtbank = CreateParamDataTable()
            ' The company id is sent as a SmallInt parameter rather than concatenated into the SQL
            ' text.
            AddParamDataTable(dtbank, "@COMPANY_ID", SqlDbType.SmallInt, _intCompanyId)

            dt = GetDataTable(sql.ToString, dtbank)
            logger.Info(mdlCommandTextWithParameters)

            If dt.Rows.Count > 0 Then
                dgvBankList.Rows.Clear()
                For i As Integer = 0 To dt.Rows.Count - 1
                    dgvBankList.Rows.Add()
                    dgvBankList.Rows(i).Cells("colBANK_MEI").Value = dt.Rows(i)("BANK_MEI")
                    dgvBankList.Rows(i).Cells("colBRANCH_MEI").Value = dt.Rows(i)("BRANCH_MEI")
                    dgvBankList.Rows(i).Cells("colKOUZA_KIND").Value = dt.Rows(i)("KOUZA_KIND")
                    dgvBankList.Rows(i).Cells("colKOUZA_NO").Value = dt.Rows(i)("KOUZA_NO")
                    dgvBankList.Rows(i).Cells("colKOUZA_MEIGI").Value = dt.Rows(i)("KOUZA_MEIGI")
                    dgvBankList.Rows(i).Cells("colKOUZA_MEIGI_KANA").Value = dt.Rows(i)("KOUZA_MEIGI_KANA")
                    dgvBankList.Rows(i).Cells("colYUCHO_KIGO1").Value = dt.Rows(i)("YUCHO_KIGO1")
                    dgvBankList.Rows(i).Cells("colYUCHO_KIGO2").Value = dt.Rows(i)("YUCHO_KIGO2")
                    dgvBankList.Rows(i).Cells("colYUCHO_BANGO").Value = dt.Rows(i)("YUCHO_BANGO")
                    ' The key columns COMPANY_ID, KOUZA_SEQ_NO, BANK_CD and BRANCH_CD are stored
                    ' in each grid row alongside the display values, keeping every row tied to its
                    ' account record.
                    dgvBankList.Rows(i).Cells("colCOMPANY_ID").Value = dt.Rows(i)("COMPANY_ID")
                    dgvBankList.Rows(i).Cells("colKOUZA_SEQ_NO").Value = dt.Rows(i)("KOUZA_SEQ_NO")
                    dgvBankList.Rows(i).Cells("colBANK_CD").Value = dt.Rows(i)("BANK_CD")
                    dgvBankList.Rows(i).Cells("colBRANCH_CD").Value = dt.Rows(i)("BRANCH_CD")
                Next
            Else
                dgvBankList.Rows.Clear()
            End If

            dgvBankList.ClearSelection()
            Cursor.Current = Cursors.Default
            ' Assigning to the function name sets the return value; control then leaves the Try
            ' normally.
            GetCompany_Kouza = True

        Catch ex As Exception
            Msg.DispMsg("E0028", _strDefaultFormText, "会社口座マスタの取得", "", "", "", "")
            logger.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
            Return False
        End Try
    End Function
#End Region

End Class
