' Computes free-rent amounts for rows of the dgvTougetsu grid and the grid's monthly billing
' total. calc_dgvTougetsu_FreeRent is the entry point for a row: when both free-rent dates are
' filled and the start is before the end, it runs the _End step and then the _tekiyou step;
' otherwise it clears that row's result cells. The two steps share the row's hidden base amount
' and tax cells, and _tekiyou reads the billed amount that _End writes, so _End must run first.
' calc_dgvTougetsu then sums the visible billed and tax cells across rows into a label.
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports log4net
Imports System.Reflection
Partial Public Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

    Private Sub calc_dgvTougetsu_FreeRent(ByVal i As Integer)
        If Not String.IsNullOrEmpty(com.FncConvEmpty(dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Freerent_from").Value)) And _
            Not String.IsNullOrEmpty(com.FncConvEmpty(dgvTougetsu.Rows(rowNo).Cells("txtTougetsu_Freerent_to").Value)) Then
            ' Values are held as Object, so the comparison below is late-bound; only a start
            ' strictly earlier than the end proceeds, and equal or reversed dates fall through to
            ' the clearing lines.
            Dim fromd As Object = Date.Parse(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_from").Value)
            Dim tod As Object = Date.Parse(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_to").Value)
            If fromd < tod Then
                calc_dgvTougetsu_FreeRent_End(i)
                calc_dgvTougetsu_FreeRent_tekiyou(i)
                Exit Sub
            End If
        End If

        ' Reached when a date is blank or the range is not forward, so stale results from an
        ' earlier calculation are removed.
        dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_seikyugaku").Value = ""
        dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_tekiyougaku").Value = ""


    End Sub

    Private Sub calc_dgvTougetsu_FreeRent_End(ByVal i As Integer)
        ' Formatting to "yyyy/MM/dd" and parsing again drops any time part, so the day arithmetic
        ' below uses whole days.
        Dim ev_to As Date = Date.Parse(Format(Date.Parse(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_to").Value), "yyyy/MM/dd"))
        Dim sd As Date = New Date(ev_to.Year, ev_to.Month(), 1)
        ' term_s is the length of the end date's month and term_t counts the days after the end
        ' date; for an end of 2024/03/20, term_s = 31 and term_t = 31 - 20 = 11.
        Dim term_s As Double = (sd.AddMonths(1).AddDays(-1) - sd).TotalDays + 1
        Dim term_t As Double = (sd.AddMonths(1).AddDays(-1) - ev_to).TotalDays

        ' The billed free-rent amount is the base amount and its tax, each passed to CalcHiwari
        ' with the month length and the days remaining after the end date.
        dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_seikyugaku").Value = _
            CalcHiwari(com.FncConvZeno(dgvTougetsu.Rows(i).Cells("hidTougetsu_Seikyugaku").Value), CInt(term_s), CInt(term_t)) + _
            CalcHiwari(com.FncConvZeno(dgvTougetsu.Rows(i).Cells("hidTougetsu_Zeigaku").Value), CInt(term_s), CInt(term_t))

        '消費税の見直し
        dgvTougetsu.Rows(i).Cells("hidTougetsu_Freerent_Zei").Value = CalcHiwari(com.FncConvZeno(dgvTougetsu.Rows(i).Cells("hidTougetsu_Zeigaku").Value), CInt(term_s), CInt(term_t))

        ' A category of 1 is the accrual case; any other value leaves the visible billed and tax
        ' cells untouched.
        If FncConvZeno(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_tekiyokbn").Value).Equals(1) Then
            '未収計上の場合
            If CDec(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_seikyugaku").Value) > 0 Then

                Dim ev_to_y As String = Format(Date.Parse(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_to").Value), "yyyy/MM")
                Dim ke_s_y As String = Format(Date.Parse(txtKeiyaku_kikan_from.Text), "yyyy/MM")
                ' Comparing "yyyy/MM" strings checks year and month only, e.g. an end of
                ' 2024/04/25 and a contract start of 2024/04/01 match, so both cells are prorated
                ' rather than set to zero.
                If ev_to_y = ke_s_y Then
                    '契約終了日が契約開始日と同年月の場合は日割りして計上
                    dgvTougetsu.Rows(i).Cells("txtTougetsu_Seikyugaku").Value = CalcHiwari(CDec(dgvTougetsu.Rows(i).Cells("hidTougetsu_Seikyugaku").Value), CInt(term_s), CInt(term_t))
                    dgvTougetsu.Rows(i).Cells("txtTougetsu_Zeigaku").Value = CalcHiwari(com.FncConvZeno(dgvTougetsu.Rows(i).Cells("hidTougetsu_Zeigaku").Value), CInt(term_s), CInt(term_t))
                Else
                    dgvTougetsu.Rows(i).Cells("txtTougetsu_Seikyugaku").Value = 0
                    dgvTougetsu.Rows(i).Cells("txtTougetsu_Zeigaku").Value = 0
                End If
            Else
                ' A zero or negative prorated amount also zeroes the visible billed and tax cells.
                dgvTougetsu.Rows(i).Cells("txtTougetsu_Seikyugaku").Value = 0
                dgvTougetsu.Rows(i).Cells("txtTougetsu_Zeigaku").Value = 0
            End If
        Else
            '現金主義の場合なにもしない
        End If
    End Sub

    Private Sub calc_dgvTougetsu_FreeRent_tekiyou(ByVal i As Integer)
        ' The logger is named after this method, so the error entries written below are grouped
        ' under it.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim fst_term_s As Double = 0
            Dim fst_term_t As Double = 0
            Dim lst_term_s As Double = 0
            Dim lst_term_t As Double = 0
            Dim mid_term_s As Double = 0
            Dim mid_term_t As Double = 0

            Dim ev_from As Date = New Date(Date.Parse(Format(Date.Parse(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_from").Value), "yyyy/MM/dd")).Year(), _
                Date.Parse(Format(Date.Parse(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_from").Value), "yyyy/MM/dd")).Month(), 1)
            Dim fst_month_end As Date = ev_from.AddMonths(1).AddDays(-1)
            ' fst_days_s is the length of the start month and fst_days_t counts the days from the
            ' start date to month end inclusive; a start of 2024/04/10 gives 30 and 21.
            Dim fst_days_s As Double = (fst_month_end - ev_from).TotalDays + 1
            Dim fst_days_t As Double = (fst_month_end - Date.Parse(Format(Date.Parse(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_from").Value), "yyyy/MM/dd"))).TotalDays + 1

            Dim ev_to As Date = New Date(Date.Parse(Format(Date.Parse(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_to").Value), "yyyy/MM/dd")).Year(), _
                Date.Parse(Format(Date.Parse(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_to").Value), "yyyy/MM/dd")).Month(), 1)
            Dim lst_days_s As Double = (ev_to.AddMonths(1).AddDays(-1) - ev_to).TotalDays + 1
            ' lst_days_t counts from the first of the end month to the end date inclusive; an end
            ' of 2024/06/15 gives 15 of 30.
            Dim lst_days_t As Double = (Date.Parse(Format(Date.Parse(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_to").Value), "yyyy/MM/dd")) - ev_to).TotalDays + 1

            Dim fromy As String = Format(Date.Parse(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_from").Value), "yyyy/MM")
            Dim Y As String = Format(Date.Parse(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_to").Value), "yyyy/MM")
            If fromy <> Y Then
                ' 期間が一か月でない場合
                fst_term_t = CalcHiwari(com.FncConvZeno(dgvTougetsu.Rows(i).Cells("hidTougetsu_Seikyugaku").Value), CInt(fst_days_s), CInt(fst_days_t))
                fst_term_s = CalcHiwari(com.FncConvZeno(dgvTougetsu.Rows(i).Cells("hidTougetsu_Zeigaku").Value), CInt(fst_days_s), CInt(fst_days_t))
                lst_term_t = CalcHiwari(com.FncConvZeno(dgvTougetsu.Rows(i).Cells("hidTougetsu_Seikyugaku").Value), CInt(lst_days_s), CInt(lst_days_t))
                lst_term_s = CalcHiwari(com.FncConvZeno(dgvTougetsu.Rows(i).Cells("hidTougetsu_Zeigaku").Value), CInt(lst_days_s), CInt(lst_days_t))
                Dim kak_yea As Decimal = 0
                ' Month difference across years: 2024/04 to 2024/06 gives 2, and 2023/11 to
                ' 2024/02 gives 2 - 11 + 12 = 3.
                kak_yea = CDec(DateTime.Parse(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_to").Value).month - DateTime.Parse(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_from").Value).month + 12 * (DateTime.Parse(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_to").Value).Year - DateTime.Parse(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_from").Value).Year))
                ' The months strictly between the first and last month are charged at the full
                ' amount; a difference of 2 gives one middle month, and a difference of 1 gives
                ' none.
                If kak_yea >= 2 Then
                    ' 中間月の金額を算出する
                    mid_term_s = ((kak_yea - 1) * CDec(com.FncConvZeno(dgvTougetsu.Rows(i).Cells("hidTougetsu_Seikyugaku").Value)))
                    mid_term_t = ((kak_yea - 1) * CDec(com.FncConvZeno(dgvTougetsu.Rows(i).Cells("hidTougetsu_Zeigaku").Value)))
                End If
            Else
                ' 期間が同一年月の場合
                fst_days_s = (Date.Parse(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_to").Value) - Date.Parse(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_from").Value)).TotalDays + 1
                fst_term_t = CalcHiwari(com.FncConvZeno(dgvTougetsu.Rows(i).Cells("hidTougetsu_Seikyugaku").Value), CInt((fst_month_end - ev_from).TotalDays + 1), CInt(fst_days_s))
                fst_term_s = CalcHiwari(com.FncConvZeno(dgvTougetsu.Rows(i).Cells("hidTougetsu_Zeigaku").Value), CInt((fst_month_end - ev_from).TotalDays + 1), CInt(fst_days_s))
            End If

            ' The total sums the base and tax portions of the first, last and middle months; the
            ' two hidden cells below split that total into the base share and the tax share.
            dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_tekiyougaku").Value = fst_term_t + fst_term_s + lst_term_t + lst_term_s + mid_term_s + mid_term_t
            dgvTougetsu.Rows(i).Cells("hidTougetsu_Freerent_seikyugaku").Value = fst_term_t + lst_term_t + mid_term_s
            dgvTougetsu.Rows(i).Cells("hidTougetsu_Freerent_zeigaku").Value = fst_term_s + lst_term_s + mid_term_t
            If Not String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvTougetsu.Rows(i).Cells("cmbTougetsu_Zeiritsu").Value)) Then
                '消費税の見直し
                dgvTougetsu.Rows(i).Cells("hidTougetsu_Freerent_Zei").Value = dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_seikyugaku").Value - _
                    dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_seikyugaku").Value / (1 + com.FncConvZeno(dgvTougetsu.Rows(i).Cells("cmbTougetsu_Zeiritsu").Value / 100))
            Else
                dgvTougetsu.Rows(i).Cells("hidTougetsu_Freerent_Zei").Value = ""
            End If

        Catch ex As Exception
            ' Errors are shown to the user and logged with the stack trace, and cells already
            ' written before the failure keep their new values.
            MessageBox.Show(ex.Message)
            log.Error(ex.Message)
            log.Error(ex.StackTrace)
        End Try
    End Sub

    Private Sub calc_dgvTougetsu()
        Dim totaly As Decimal = 0
        ' The loop ends at Rows.Count - 2, which leaves out the grid's last row.
        For i As Integer = 0 To dgvTougetsu.Rows.Count() - 2
            totaly = totaly + com.FncConvZeno(dgvTougetsu.Rows(i).Cells("txtTougetsu_Seikyugaku").Value) + com.FncConvZeno(dgvTougetsu.Rows(i).Cells("txtTougetsu_Zeigaku").Value)
        Next

        ' The "#,0" format gives thousands separators and no decimals, e.g. 1234567 becomes
        ' "1,234,567".
        lblMaitsuki_Tougetsu_Goukei.Text = Format(totaly, "#,0")
    End Sub
End Class
