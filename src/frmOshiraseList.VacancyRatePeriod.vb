' Computes two vacancy figures on this form and writes them into labels: a vacancy rate over a
' period, built from one SQL query, and a vacancy length in months with threshold coloring.
' EmptyRoom_Rate builds SQL text whose date filters depend on cmbDATE_KBN (月別 or 年別) and on
' whether txtTAISHO_DATE holds the current year. It binds three date parameters and an optional
' target id, then subtracts four per-room day counts from the total room-days to get a percentage.
' EmptyRoom_Kikan gets the month count from getEmptyRoom_Kikan, keeps it in the emptyKikan field
' and picks a label color from limits passed by the caller or from company-wide ones. Both read
' the same target and period combos, so those controls must be filled before either is called.
Imports System.Reflection
Imports log4net
Imports log4net.Config
Imports System.Text.RegularExpressions
Imports System.Text
Imports System.Net.Mail
Imports System.Drawing.Printing
Partial Public Class frmOshiraseList
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 期間空室率取得処理
    ''' </summary>
    Private Function EmptyRoom_Rate() As Boolean
        ' Returns True once lblEmptyRoom_Rate holds the percentage and the operation log was
        ' written, and False on any failure.
        Dim Msg As New CommonMsg
        Dim log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim cf As New CommonFormat
            Dim CommandText As String
            Dim EmptyDay As Integer

            Dim sb As New System.Text.StringBuilder()
            ' One row per T_ROOM room. Each of the four LEFT JOINed subqueries b to e adds a day
            ' count, and ISNULL turns a room with no match into 0 rather than NULL, so the sums
            ' below add numbers only.
            sb.Append("SELECT a.ROOM_ID, ISNULL(b.EMPTY,0) AS B_EMPTY, ISNULL(c.EMPTY,0) AS C_EMPTY, ISNULL(d.EMPTY,0) AS D_EMPTY, ISNULL(e.EMPTY,0) AS E_EMPTY")
            sb.Append("  FROM T_ROOM a")
            sb.Append("  LEFT JOIN (")                                                                                 '契約が解約している場合、解約日まで計算
            ' Dates are compared as 'yyyy/MM/dd' strings. Zero-padded, year-first text sorts in
            ' the same order as the dates, which is why the parameters are passed as VarChar in
            ' that same format.
            sb.Append("   SELECT a.BUKKEN_ID, a.ROOM_ID, DATEDIFF(DAY, FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM/dd'), FORMAT(CANCEL_DATE,'yyyy/MM/dd')) AS EMPTY")
            sb.Append("     FROM T_KEIYAKU a")
            sb.Append("     LEFT JOIN T_KEIYAKU_CANCEL b ON a.KEIYAKU_ID = b.KEIYAKU_ID AND a.KY_SEQ = b.KY_SEQ")
            ' With any other text in cmbDATE_KBN, no filter is added to this subquery.
            If Me.cmbDATE_KBN.Text = "月別" Then
                sb.Append("    WHERE FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM/dd') > @TAISHO_FROM AND FORMAT(CANCEL_DATE,'yyyy/MM/dd') < @TAISHO_TO")
            ElseIf Me.cmbDATE_KBN.Text = "年別" Then
                ' 年別 for the current year ends at the 1st of next month, computed from
                ' DateTime.Now, instead of @TAISHO_TO, so months after the current one are left
                ' out. The literal uses the yyyy/MM/01 form to match the string comparisons.
                If Me.txtTAISHO_DATE.Text = DateTime.Now.Year.ToString() Then
                    sb.Append("    WHERE FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM/dd') > @TAISHO_FROM")
                    sb.Append("      AND FORMAT(CANCEL_DATE,'yyyy/MM/dd') < '" & Format(DateTime.Now.Date.AddMonths(1), "yyyy/MM/01") & "'")
                Else
                    sb.Append("    WHERE FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM/dd') > @TAISHO_FROM AND FORMAT(CANCEL_DATE,'yyyy/MM/dd') < @TAISHO_TO")
                End If
            End If
            sb.Append("  ) b ON a.BUKKEN_ID = b.BUKKEN_ID AND a.ROOM_ID = b.ROOM_ID")
            sb.Append("  LEFT JOIN (")                                                                                 'アクティブな契約、もしくは定期日前で解約している契約の計算
            If Me.cmbDATE_KBN.Text = "月別" Then
                ' Days run from the contract start to the end of the period, so a contract that
                ' starts inside the period counts until @TAISHO_TO.
                sb.Append("   SELECT BUKKEN_ID, ROOM_ID, DATEDIFF(DAY, FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM/dd'), @TAISHO_TO) AS EMPTY ")
            ElseIf Me.cmbDATE_KBN.Text = "年別" Then
                If Me.txtTAISHO_DATE.Text = DateTime.Now.Year.ToString() Then
                    sb.Append("   SELECT BUKKEN_ID, ROOM_ID, DATEDIFF(DAY, FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM/dd'), '" & Format(DateTime.Now.Date.AddMonths(1), "yyyy/MM/01") & "') AS EMPTY ")
                Else
                    sb.Append("   SELECT BUKKEN_ID, ROOM_ID, DATEDIFF(DAY, FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM/dd'), @TAISHO_TO) AS EMPTY ")
                End If
            End If
            sb.Append("     FROM T_KEIYAKU")
            If Me.cmbDATE_KBN.Text = "月別" Then
                ' Keeps contracts that start strictly inside the period and are still running
                ' after it. Because the comparisons are strict, a contract starting exactly on
                ' @TAISHO_FROM or @TAISHO_TO falls outside this join.
                sb.Append("    WHERE FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM/dd') > @TAISHO_FROM AND FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM/dd') < @TAISHO_TO AND FORMAT(KEIYAKU_KIKAN_TO,'yyyy/MM/dd') > @TAISHO_TO")
                ' Drops any contract with a cancellation before the end of the period, leaving
                ' those to the cancellation-based joins.
                sb.Append("      AND KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL WHERE FORMAT(CANCEL_DATE,'yyyy/MM/dd') < @TAISHO_TO)")
            ElseIf Me.cmbDATE_KBN.Text = "年別" Then
                If Me.txtTAISHO_DATE.Text = DateTime.Now.Year.ToString() Then
                    sb.Append("    WHERE FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM/dd') > @TAISHO_FROM AND FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM/dd') < '" & Format(DateTime.Now.Date.AddMonths(1), "yyyy/MM/01") & "'")
                    sb.Append("      AND FORMAT(KEIYAKU_KIKAN_TO,'yyyy/MM/dd') > '" & Format(DateTime.Now.Date.AddMonths(1), "yyyy/MM/01") & "'")
                    sb.Append("      AND KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL WHERE FORMAT(CANCEL_DATE,'yyyy/MM/dd') < '" & Format(DateTime.Now.Date.AddMonths(1), "yyyy/MM/01") & "')")
                Else
                    sb.Append("    WHERE FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM/dd') > @TAISHO_FROM AND FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM/dd') < @TAISHO_TO AND FORMAT(KEIYAKU_KIKAN_TO,'yyyy/MM/dd') > @TAISHO_TO")
                    sb.Append("      AND KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL WHERE FORMAT(CANCEL_DATE,'yyyy/MM/dd') < @TAISHO_TO)")
                End If
            End If
            ' Only sequence 1 of each contract is taken, so later sequences under the same
            ' KEIYAKU_ID are not counted again here.
            sb.Append("      AND KY_SEQ = 1")
            sb.Append("  ) c ON a.BUKKEN_ID = c.BUKKEN_ID AND a.ROOM_ID = c.ROOM_ID")
            sb.Append("  LEFT JOIN (")                                                                                 '定期日に解約している場合、定期日からの計算
            ' Counts from the start of the period through the cancellation day inclusive, hence
            ' the + 1; a cancellation on @TAISHO_FROM gives 1.
            sb.Append("   SELECT a.BUKKEN_ID, a.ROOM_ID, DATEDIFF(DAY, @TAISHO_FROM, FORMAT(CANCEL_DATE,'yyyy/MM/dd')) + 1 AS EMPTY ")
            sb.Append("     FROM T_KEIYAKU_CANCEL a")
            sb.Append("     LEFT JOIN T_KEIYAKU b ON a.KEIYAKU_ID= b.KEIYAKU_ID AND a.KY_SEQ = b.KY_SEQ")
            If Me.cmbDATE_KBN.Text = "月別" Then
                sb.Append("    WHERE (FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM/dd') < @TAISHO_FROM OR FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM/dd') > @TAISHO_FROM_END)") 'between @TAISHO_FROM AND @TAISHO_FROM_ENDにしたら期間前に空室だった物件が計算に含まれなかった
                ' Only cancellations from @TAISHO_FROM through @TAISHO_FROM_END, the last day of
                ' the selected month, are taken.
                sb.Append("    AND FORMAT(CANCEL_DATE,'yyyy/MM/dd') >= @TAISHO_FROM AND FORMAT(CANCEL_DATE,'yyyy/MM/dd') <= @TAISHO_FROM_END")
            ElseIf Me.cmbDATE_KBN.Text = "年別" Then
                sb.Append("    WHERE (FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM/dd') < @TAISHO_FROM OR FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM/dd') > @TAISHO_FROM_END)")
                If Me.txtTAISHO_DATE.Text = DateTime.Now.Year.ToString() Then
                    ' The current-year cap is the last day of the current month: the 1st of next
                    ' month minus one day.
                    sb.Append("    AND FORMAT(CANCEL_DATE,'yyyy/MM/dd') >= @TAISHO_FROM AND FORMAT(CANCEL_DATE,'yyyy/MM/dd') <= '" & Format(DateTime.Parse(Format(DateTime.Now.Date.AddMonths(1), "yyyy/MM/01")).AddDays(-1), "yyyy/MM/dd") & "'")
                Else
                    sb.Append("    AND FORMAT(CANCEL_DATE,'yyyy/MM/dd') >= @TAISHO_FROM AND FORMAT(CANCEL_DATE,'yyyy/MM/dd') <= @TAISHO_FROM_END")
                End If
            End If
            sb.Append("  ) d ON a.BUKKEN_ID = d.BUKKEN_ID AND a.ROOM_ID = d.ROOM_ID")
            sb.Append("  LEFT JOIN (")                                                                                 '空室物件の定期日からの計算
            If Me.cmbDATE_KBN.Text = "月別" Then
                ' Rooms whose contract span covers the whole period get the full period length,
                ' for example 365 or 366 days for a twelve-month window.
                sb.Append("   SELECT BUKKEN_ID, ROOM_ID, DATEDIFF(DAY, @TAISHO_FROM, @TAISHO_TO) AS EMPTY ")
            ElseIf Me.cmbDATE_KBN.Text = "年別" Then
                If Me.txtTAISHO_DATE.Text = DateTime.Now.Year.ToString() Then
                    sb.Append("   SELECT BUKKEN_ID, ROOM_ID,  DATEDIFF(DAY, @TAISHO_FROM, '" & Format(DateTime.Now.Date.AddMonths(1), "yyyy/MM/01") & "') AS EMPTY ")
                Else
                    sb.Append("   SELECT BUKKEN_ID, ROOM_ID,  DATEDIFF(DAY, @TAISHO_FROM, @TAISHO_TO) AS EMPTY ")
                End If
            End If
            sb.Append("     FROM (")                                                                                    '新規契約のキャンセル新規契約を考慮して、契約期間を繋げる
            ' Pairs the start date of the lowest KY_SEQ row (aa) with the end date of the highest
            ' KY_SEQ row (bb) of the same KEIYAKU_ID, giving one span for the whole contract.
            sb.Append("      SELECT aa.BUKKEN_ID, aa.ROOM_ID, aa.KEIYAKU_KIKAN_FROM, bb.KEIYAKU_KIKAN_TO")
            sb.Append("        FROM (")
            sb.Append("         SELECT *")
            sb.Append("           FROM T_KEIYAKU")
            If Me.cmbDATE_KBN.Text = "月別" Then
                sb.Append("          WHERE KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL WHERE FORMAT(CANCEL_DATE,'yyyy/MM/dd') < @TAISHO_TO)")
            ElseIf Me.cmbDATE_KBN.Text = "年別" Then
                If Me.txtTAISHO_DATE.Text = DateTime.Now.Year.ToString() Then
                    sb.Append("          WHERE KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL WHERE FORMAT(CANCEL_DATE,'yyyy/MM/dd') < '" & Format(DateTime.Parse(Format(DateTime.Now.Date.AddMonths(1), "yyyy/MM/01")).AddDays(-1), "yyyy/MM/dd") & "')")
                Else
                    sb.Append("          WHERE KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL WHERE FORMAT(CANCEL_DATE,'yyyy/MM/dd') < @TAISHO_TO)")
                End If
            End If
            ' NOT EXISTS on a smaller KY_SEQ keeps only the earliest sequence row of each
            ' contract.
            sb.Append("            AND NOT EXISTS (SELECT 1 FROM T_KEIYAKU AS SUB WHERE T_KEIYAKU.KEIYAKU_ID = SUB.KEIYAKU_ID AND T_KEIYAKU.KY_SEQ > SUB.KY_SEQ)")
            sb.Append("        ) aa ")
            sb.Append("        LEFT JOIN (")
            sb.Append("         SELECT *")
            sb.Append("           FROM T_KEIYAKU")
            If Me.cmbDATE_KBN.Text = "月別" Then
                sb.Append("          WHERE KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL WHERE FORMAT(CANCEL_DATE,'yyyy/MM/dd') < @TAISHO_TO)")
            ElseIf Me.cmbDATE_KBN.Text = "年別" Then
                If Me.txtTAISHO_DATE.Text = DateTime.Now.Year.ToString() Then
                    sb.Append("          WHERE KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL WHERE FORMAT(CANCEL_DATE,'yyyy/MM/dd') < '" & Format(DateTime.Parse(Format(DateTime.Now.Date.AddMonths(1), "yyyy/MM/01")).AddDays(-1), "yyyy/MM/dd") & "')")
                Else
                    sb.Append("          WHERE KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL WHERE FORMAT(CANCEL_DATE,'yyyy/MM/dd') < @TAISHO_TO)")
                End If
            End If
            ' Mirror of the aa filter: it keeps only the latest sequence row, whose
            ' KEIYAKU_KIKAN_TO ends the span.
            sb.Append("            AND NOT EXISTS (SELECT 1 FROM T_KEIYAKU AS SUB WHERE T_KEIYAKU.KEIYAKU_ID = SUB.KEIYAKU_ID AND T_KEIYAKU.KY_SEQ < SUB.KY_SEQ)")
            sb.Append("        ) bb ON aa.KEIYAKU_ID = bb.KEIYAKU_ID")
            ' DFG is read only from the aa row; rows whose DFG is not 0 are dropped.
            sb.Append("       WHERE aa.DFG = 0")
            ' GROUP BY collapses identical (room, start, end) spans so each one appears once in e.
            sb.Append("       GROUP BY  aa.BUKKEN_ID, aa.ROOM_ID, aa.KEIYAKU_KIKAN_FROM, bb.KEIYAKU_KIKAN_TO")
            sb.Append("     ) a")
            If Me.cmbDATE_KBN.Text = "月別" Then
                ' The span must start before the period and end after it, so it covers all of it.
                sb.Append("    WHERE FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM/dd') < @TAISHO_FROM AND FORMAT(KEIYAKU_KIKAN_TO,'yyyy/MM/dd') > @TAISHO_TO")
            ElseIf Me.cmbDATE_KBN.Text = "年別" Then
                If Me.txtTAISHO_DATE.Text = DateTime.Now.Year.ToString() Then
                    sb.Append("    WHERE FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM/dd') < @TAISHO_FROM AND FORMAT(KEIYAKU_KIKAN_TO,'yyyy/MM/dd') > '" & Format(DateTime.Now.Date.AddMonths(1), "yyyy/MM/01") & "'")
                Else
                    sb.Append("    WHERE FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM/dd') < @TAISHO_FROM AND FORMAT(KEIYAKU_KIKAN_TO,'yyyy/MM/dd') > @TAISHO_TO")
                End If
            End If
            sb.Append("  ) e ON a.BUKKEN_ID = e.BUKKEN_ID AND a.ROOM_ID = e.ROOM_ID")

            ' The room filter applies only when txtTAISHO_NO has text: 物件別 filters by BUKKEN_ID
            ' and 家主別 by OWNER_ID. Otherwise all rooms are included.
            If Me.cmbTAISHO_KBN.Text = "物件別" And Not String.IsNullOrWhiteSpace(Me.txtTAISHO_NO.Text) Then
                sb.Append(" WHERE a.BUKKEN_ID = @TAISHO_ID")
            ElseIf Me.cmbTAISHO_KBN.Text = "家主別" And Not String.IsNullOrWhiteSpace(Me.txtTAISHO_NO.Text) Then
                sb.Append(" WHERE a.OWNER_ID = @TAISHO_ID")
            End If
            ' The ordering has no effect on the sums computed below.
            sb.Append(" ORDER BY a.ROOM_ID, b.EMPTY, c.EMPTY, d.EMPTY, e.EMPTY")

            Dim prmDt As DataTable = CreateParamDataTable()

            ' @TAISHO_ID is added whenever txtTAISHO_NO has text, and its value comes from
            ' lblTAISHO_ID, not from the text box.
            If Not String.IsNullOrWhiteSpace(Me.txtTAISHO_NO.Text) Then
                AddParamDataTable(prmDt, "@TAISHO_ID", SqlDbType.Int, Me.lblTAISHO_ID.Text)
            End If
            ' Last day of the selected month: the 1st of the following month minus one day.
            AddParamDataTable(prmDt, "@TAISHO_FROM_END", SqlDbType.VarChar, Format(DateTime.Parse(Format(DateTime.Parse(Me.txtTAISHO_DATE.Value).AddMonths(1), "yyyy/MM/01")).AddDays(-1), "yyyy/MM/dd"))
            ' First day of the month eleven months back. Together with @TAISHO_TO, the window
            ' spans twelve whole months ending with the selected month, and it is used in both
            ' modes.
            AddParamDataTable(prmDt, "@TAISHO_FROM", SqlDbType.VarChar, Format(DateTime.Parse(Me.txtTAISHO_DATE.Value).AddMonths(-11), "yyyy/MM/01"))
            ' First day of the month after the selected one. Most filters above compare against it
            ' with a strict <, so the bound itself is excluded.
            AddParamDataTable(prmDt, "@TAISHO_TO", SqlDbType.VarChar, Format(DateTime.Parse(Me.txtTAISHO_DATE.Value).AddMonths(1), "yyyy/MM/01"))

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' Runs the built SQL with the parameter table. A room gets more than one row when a
            ' join matches several of its contracts, and every row counts in Rows.Count below.
            Dim _dt As DataTable = GetDataTable(sb.ToString(), prmDt)

            log.Info(mdlCommandTextWithParameters)

            If Me.cmbDATE_KBN.Text = "月別" Then
                ' The monthly denominator is the days from @TAISHO_FROM (the first of the month
                ' eleven months earlier) to @TAISHO_TO (the first of the month after the selected
                ' one), so 365 or 366, times the number of
                ' result rows. For example, 365 days and 10 rows give 3650.
                EmptyDay = (DateTime.Parse(Format(DateTime.Parse(Me.txtTAISHO_DATE.Value).AddMonths(1), "yyyy/MM/01")) - DateTime.Parse(Format(DateTime.Parse(Me.txtTAISHO_DATE.Value).AddMonths(-11), "yyyy/MM/01"))).Days * _dt.Rows.Count
            ElseIf Me.cmbDATE_KBN.Text = "年別" Then
                If Me.txtTAISHO_DATE.Text = DateTime.Now.Year.ToString() Then
                    ' Current-year 年別: days from 1 January of the entered year to the 1st of next
                    ' month, so a run during month M covers months 1 to M, multiplied by the row
                    ' count.
                    EmptyDay = (DateTime.Parse(Format(DateTime.Now.Date.AddMonths(1), "yyyy/MM/01")) - DateTime.Parse(Format(Me.txtTAISHO_DATE.Value, "yyyy/01/01"))).Days * _dt.Rows.Count
                Else
                    ' Any other year: the whole year, 365 or 366 days per row.
                    EmptyDay = (DateTime.Parse(Format(DateTime.Parse(Me.txtTAISHO_DATE.Value).AddYears(1), "yyyy/01/01")) - DateTime.Parse(Format(Me.txtTAISHO_DATE.Value, "yyyy/01/01"))).Days * _dt.Rows.Count
                End If
            End If

            ' With no rows, EmptyDay is 0, so the division is skipped and 0.0% is shown.
            If _dt.Rows.Count = 0 Then
                Me.lblEmptyRoom_Rate.Text = "0.0%"
            Else
                ' The label briefly holds an intermediate number: total room-days minus the summed
                ' day counts of the four joins.
                Me.lblEmptyRoom_Rate.Text = EmptyDay - (_dt.Compute("Sum(B_EMPTY)", Nothing) + _dt.Compute("Sum(C_EMPTY)", Nothing) + _dt.Compute("Sum(D_EMPTY)", Nothing) + _dt.Compute("Sum(E_EMPTY)", Nothing))
                ' Turns that remainder into a percentage rounded to one decimal, with halves going
                ' away from zero. For example, 3650 room-days and 3285 counted days leave 365,
                ' which gives 10.0%.
                Me.lblEmptyRoom_Rate.Text = Math.Round(CDbl(Me.lblEmptyRoom_Rate.Text) / EmptyDay * 100, 1, MidpointRounding.AwayFromZero) & "%"
            End If

            ' Text for the operation log: the row count followed by 件取得.
            CommandText = _dt.Rows.Count & "件取得"

            ' If writing the operation log fails, the call returns False even though the label has
            ' already been updated.
            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, CommandText)) Then
                Return False
            End If
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Return True
        Catch ex As Exception
            ' Any exception, including a failed parse of txtTAISHO_DATE.Value, shows message
            ' E0028, logs the stack trace and returns False.
            Msg.DispMsg("E0028", _strDefaultFormText, "期間空室率の取得", "", "", "", "")
            log.Error(ex.StackTrace)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 期間空室取得処理
    ''' </summary>
    Private Function EmptyRoom_Kikan(Optional altL As String = Nothing, Optional altH As String = Nothing) As Boolean
        ' Gets the vacancy length in months for the same target and period combos, stores it in
        ' the emptyKikan field, and colors the label using altL/altH when given, otherwise the
        ' company limits.
        emptyKikan = getEmptyRoom_Kikan(Me.cmbTAISHO_KBN.Text, Me.cmbDATE_KBN.Text)

        ' A result of -1 is treated as failure: the label is left untouched and False is returned.
        If emptyKikan <> -1 Then
            Me.lblEmptyRoom_Kikan.Text = emptyKikan & "ヶ月"
            ' In VB, Nothing compares equal to an empty string, so the default arguments pass this
            ' test and then fall through to the company limits in the inner Else.
            If altL <> "-1" And altH <> "-1" Then            '予定一覧か繰り返し警告リマインドから起動時
                ' Both limits must be non-empty, and they must then be integer text, since
                ' Integer.Parse throws otherwise.
                If altL IsNot Nothing And altL <> "" And altH IsNot Nothing And altH <> "" Then
                    ' The low limit is checked first: a value at or below it is blue, at or above
                    ' the high limit is pink, and anything between is white. For example, limits 3
                    ' and 6 give blue for 2, white for 4 and pink for 6.
                    If Integer.Parse(altL) >= emptyKikan Then
                        Me.lblEmptyRoom_Kikan.BackColor = Color.LightSkyBlue
                    ElseIf Integer.Parse(altH) <= emptyKikan Then
                        Me.lblEmptyRoom_Kikan.BackColor = Color.LightPink
                    Else
                        Me.lblEmptyRoom_Kikan.BackColor = Color.White
                    End If
                Else
                    ' An EmptyKikanl of -1 turns coloring off and leaves the label white;
                    ' EmptyKikanh is then not read.
                    If sCompanyInfo.EmptyKikanl <> -1 Then
                        If sCompanyInfo.EmptyKikanl >= emptyKikan Then
                            Me.lblEmptyRoom_Kikan.BackColor = Color.LightSkyBlue
                        ElseIf sCompanyInfo.EmptyKikanh <= emptyKikan Then
                            Me.lblEmptyRoom_Kikan.BackColor = Color.LightPink
                        Else
                            Me.lblEmptyRoom_Kikan.BackColor = Color.White
                        End If
                    Else
                        Me.lblEmptyRoom_Kikan.BackColor = Color.White
                    End If
                End If
            Else
                ' Same company-limit coloring as above, used when either override is "-1".
                If sCompanyInfo.EmptyKikanl <> -1 Then
                    If sCompanyInfo.EmptyKikanl >= emptyKikan Then
                        Me.lblEmptyRoom_Kikan.BackColor = Color.LightSkyBlue
                    ElseIf sCompanyInfo.EmptyKikanh <= emptyKikan Then
                        Me.lblEmptyRoom_Kikan.BackColor = Color.LightPink
                    Else
                        Me.lblEmptyRoom_Kikan.BackColor = Color.White
                    End If
                Else
                    Me.lblEmptyRoom_Kikan.BackColor = Color.White
                End If
            End If
            ' True means the label text was updated, whatever color it received.
            Return True
        Else
            Return False
        End If

    End Function


End Class
