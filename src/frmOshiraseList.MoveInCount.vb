' Counts rooms and parking for twelve consecutive periods, plus one earlier period, and shows the
' latest total and two percentage ratios on the form. Nyukyo_Count builds one SQL text that unions
' thirteen MakeSQL_Nyukyo subqueries, each tied to its own @TAISHO_DATEnn parameter, and runs it
' through GetDataTable. It then fills the form-level arrays valuesC (ROOM) and valuesD (PARK),
' sets three labels and calls PaintGraphNyukyo. Monthly or yearly mode comes from cmbDATE_KBN, and
' the grouping kind comes from cmbTAISHO_KBN.
Imports System.Diagnostics.Eventing
Imports System.Net.Mail
Imports System.Windows.Forms.Design
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.DatePicker
Imports log4net
Imports ScottPlot

Partial Public Class frmOshiraseList
    Inherits System.Windows.Forms.Form

    '2023.09.21 コメント:初期稼働確認事項 以下
    '2023.09.21 コメント:初期稼働確認事項 以上

    '入居者数推移用 2024.02.24

    '離脱者数推移用 2024.02.24

    Private Function Nyukyo_Count() As Boolean
        ' Returns True once the counts are shown, including when the operation log call fails.
        ' Returns False only when an exception reaches the Catch, after message E0028 is shown.
        Dim objCommonMsg As New CommonMsg
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim cf As New CommonFormat
            Dim strSQL As New Text.StringBuilder
            Dim strMsg As String

            ' Both branches build the same thirteen-part query and differ only in the second
            ' argument to MakeSQL_Nyukyo: 1 for 物件別 and 2 for 家主別.
            If cmbTAISHO_KBN.Text = "物件別" Then
                strSQL.Append("SELECT SUM(ROOM) AS ROOM, SUM(PARK) AS PARK, DATE ")
                strSQL.Append("FROM (")

                ' The third argument is the period offset. It runs -11 through 0 for parameters 01
                ' to 12 and is -12 for 13, matching the offsets used when the parameters are
                ' filled below.
                strSQL.Append(MakeSQL_Nyukyo("@TAISHO_DATE01", 1, -11))
                strSQL.Append(" UNION ")

                strSQL.Append(MakeSQL_Nyukyo("@TAISHO_DATE02", 1, -10))
                strSQL.Append(" UNION ")

                strSQL.Append(MakeSQL_Nyukyo("@TAISHO_DATE03", 1, -9))
                strSQL.Append(" UNION ")

                strSQL.Append(MakeSQL_Nyukyo("@TAISHO_DATE04", 1, -8))
                strSQL.Append(" UNION ")

                strSQL.Append(MakeSQL_Nyukyo("@TAISHO_DATE05", 1, -7))
                strSQL.Append(" UNION ")

                strSQL.Append(MakeSQL_Nyukyo("@TAISHO_DATE06", 1, -6))
                strSQL.Append(" UNION ")

                strSQL.Append(MakeSQL_Nyukyo("@TAISHO_DATE07", 1, -5))
                strSQL.Append(" UNION ")

                strSQL.Append(MakeSQL_Nyukyo("@TAISHO_DATE08", 1, -4))
                strSQL.Append(" UNION ")

                strSQL.Append(MakeSQL_Nyukyo("@TAISHO_DATE09", 1, -3))
                strSQL.Append(" UNION ")

                strSQL.Append(MakeSQL_Nyukyo("@TAISHO_DATE10", 1, -2))
                strSQL.Append(" UNION ")

                strSQL.Append(MakeSQL_Nyukyo("@TAISHO_DATE11", 1, -1))
                strSQL.Append(" UNION ")

                strSQL.Append(MakeSQL_Nyukyo("@TAISHO_DATE12", 1, 0))
                strSQL.Append(" UNION ")

                '2025.03.12 振り返り期間対応 13か月前から24か月前までの分
                strSQL.Append(MakeSQL_Nyukyo("@TAISHO_DATE13", 1, -12))

                ' The union is wrapped as derived table a so the outer query can sum ROOM and PARK
                ' per DATE. The ORDER BY DATE puts the earliest period in row 0, and the row
                ' indexing further down depends on that order.
                strSQL.Append(") a ")

                strSQL.Append("GROUP BY DATE ")
                strSQL.Append("ORDER BY DATE")
            ElseIf cmbTAISHO_KBN.Text = "家主別" Then
                strSQL.Append("SELECT SUM(ROOM) AS ROOM, SUM(PARK) AS PARK, DATE ")
                strSQL.Append("FROM (")

                strSQL.Append(MakeSQL_Nyukyo("@TAISHO_DATE01", 2, -11))
                strSQL.Append(" UNION ")

                strSQL.Append(MakeSQL_Nyukyo("@TAISHO_DATE02", 2, -10))
                strSQL.Append(" UNION ")

                strSQL.Append(MakeSQL_Nyukyo("@TAISHO_DATE03", 2, -9))
                strSQL.Append(" UNION ")

                strSQL.Append(MakeSQL_Nyukyo("@TAISHO_DATE04", 2, -8))
                strSQL.Append(" UNION ")

                strSQL.Append(MakeSQL_Nyukyo("@TAISHO_DATE05", 2, -7))
                strSQL.Append(" UNION ")

                strSQL.Append(MakeSQL_Nyukyo("@TAISHO_DATE06", 2, -6))
                strSQL.Append(" UNION ")

                strSQL.Append(MakeSQL_Nyukyo("@TAISHO_DATE07", 2, -5))
                strSQL.Append(" UNION ")

                strSQL.Append(MakeSQL_Nyukyo("@TAISHO_DATE08", 2, -4))
                strSQL.Append(" UNION ")

                strSQL.Append(MakeSQL_Nyukyo("@TAISHO_DATE09", 2, -3))
                strSQL.Append(" UNION ")

                strSQL.Append(MakeSQL_Nyukyo("@TAISHO_DATE10", 2, -2))
                strSQL.Append(" UNION ")

                strSQL.Append(MakeSQL_Nyukyo("@TAISHO_DATE11", 2, -1))
                strSQL.Append(" UNION ")

                strSQL.Append(MakeSQL_Nyukyo("@TAISHO_DATE12", 2, 0))
                strSQL.Append(" UNION ")

                '2025.03.12 振り返り期間対応 13か月前から24か月前までの分
                strSQL.Append(MakeSQL_Nyukyo("@TAISHO_DATE13", 2, -12))

                strSQL.Append(") a ")

                strSQL.Append("GROUP BY DATE ")
                strSQL.Append("ORDER BY DATE")

            End If


            Dim prmTable As DataTable = CreateParamDataTable()

            ' @TAISHO_ID is added only when txtTAISHO_NO has text, and its value is taken from
            ' lblTAISHO_ID rather than from the text box.
            If Not String.IsNullOrWhiteSpace(txtTAISHO_NO.Text) Then
                Call AddParamDataTable(prmTable, "@TAISHO_ID", SqlDbType.Int, lblTAISHO_ID.Text)
            End If

            ' In 月別 mode with a target of 2024/03, DATE01 becomes "2023/04", DATE12 "2024/03" and
            ' DATE13 "2023/03". In 年別 mode the same offsets are applied in years with format
            ' "yyyy". If txtTAISHO_DATE.Value cannot be parsed, the exception goes to the Catch.
            Call AddParamDataTable(prmTable, "@TAISHO_DATE01", SqlDbType.VarChar, IIf(cmbDATE_KBN.Text = "月別", Format(Date.Parse(txtTAISHO_DATE.Value).AddMonths(-11), "yyyy/MM"), Format(Date.Parse(txtTAISHO_DATE.Value).AddYears(-11), "yyyy")))
            Call AddParamDataTable(prmTable, "@TAISHO_DATE02", SqlDbType.VarChar, IIf(cmbDATE_KBN.Text = "月別", Format(Date.Parse(txtTAISHO_DATE.Value).AddMonths(-10), "yyyy/MM"), Format(Date.Parse(txtTAISHO_DATE.Value).AddYears(-10), "yyyy")))
            Call AddParamDataTable(prmTable, "@TAISHO_DATE03", SqlDbType.VarChar, IIf(cmbDATE_KBN.Text = "月別", Format(Date.Parse(txtTAISHO_DATE.Value).AddMonths(-9), "yyyy/MM"), Format(Date.Parse(txtTAISHO_DATE.Value).AddYears(-9), "yyyy")))
            Call AddParamDataTable(prmTable, "@TAISHO_DATE04", SqlDbType.VarChar, IIf(cmbDATE_KBN.Text = "月別", Format(Date.Parse(txtTAISHO_DATE.Value).AddMonths(-8), "yyyy/MM"), Format(Date.Parse(txtTAISHO_DATE.Value).AddYears(-8), "yyyy")))
            Call AddParamDataTable(prmTable, "@TAISHO_DATE05", SqlDbType.VarChar, IIf(cmbDATE_KBN.Text = "月別", Format(Date.Parse(txtTAISHO_DATE.Value).AddMonths(-7), "yyyy/MM"), Format(Date.Parse(txtTAISHO_DATE.Value).AddYears(-7), "yyyy")))
            Call AddParamDataTable(prmTable, "@TAISHO_DATE06", SqlDbType.VarChar, IIf(cmbDATE_KBN.Text = "月別", Format(Date.Parse(txtTAISHO_DATE.Value).AddMonths(-6), "yyyy/MM"), Format(Date.Parse(txtTAISHO_DATE.Value).AddYears(-6), "yyyy")))
            Call AddParamDataTable(prmTable, "@TAISHO_DATE07", SqlDbType.VarChar, IIf(cmbDATE_KBN.Text = "月別", Format(Date.Parse(txtTAISHO_DATE.Value).AddMonths(-5), "yyyy/MM"), Format(Date.Parse(txtTAISHO_DATE.Value).AddYears(-5), "yyyy")))
            Call AddParamDataTable(prmTable, "@TAISHO_DATE08", SqlDbType.VarChar, IIf(cmbDATE_KBN.Text = "月別", Format(Date.Parse(txtTAISHO_DATE.Value).AddMonths(-4), "yyyy/MM"), Format(Date.Parse(txtTAISHO_DATE.Value).AddYears(-4), "yyyy")))
            Call AddParamDataTable(prmTable, "@TAISHO_DATE09", SqlDbType.VarChar, IIf(cmbDATE_KBN.Text = "月別", Format(Date.Parse(txtTAISHO_DATE.Value).AddMonths(-3), "yyyy/MM"), Format(Date.Parse(txtTAISHO_DATE.Value).AddYears(-3), "yyyy")))
            Call AddParamDataTable(prmTable, "@TAISHO_DATE10", SqlDbType.VarChar, IIf(cmbDATE_KBN.Text = "月別", Format(Date.Parse(txtTAISHO_DATE.Value).AddMonths(-2), "yyyy/MM"), Format(Date.Parse(txtTAISHO_DATE.Value).AddYears(-2), "yyyy")))
            Call AddParamDataTable(prmTable, "@TAISHO_DATE11", SqlDbType.VarChar, IIf(cmbDATE_KBN.Text = "月別", Format(Date.Parse(txtTAISHO_DATE.Value).AddMonths(-1), "yyyy/MM"), Format(Date.Parse(txtTAISHO_DATE.Value).AddYears(-1), "yyyy")))
            Call AddParamDataTable(prmTable, "@TAISHO_DATE12", SqlDbType.VarChar, IIf(cmbDATE_KBN.Text = "月別", Format(Date.Parse(txtTAISHO_DATE.Value), "yyyy/MM"), Format(Date.Parse(txtTAISHO_DATE.Value), "yyyy")))
            '2025.03.12 振り返り期間対応 13か月前から24か月前までの分
            Call AddParamDataTable(prmTable, "@TAISHO_DATE13", SqlDbType.VarChar, IIf(cmbDATE_KBN.Text = "月別", Format(Date.Parse(txtTAISHO_DATE.Value).AddMonths(-12), "yyyy/MM"), Format(Date.Parse(txtTAISHO_DATE.Value).AddYears(-12), "yyyy")))

            Cursor.Current = Cursors.WaitCursor

            Dim table As DataTable = GetDataTable(strSQL.ToString, prmTable)

            ' Logs the command text with its parameter values, as kept in
            ' mdlCommandTextWithParameters by the data access code.
            logger.Info(mdlCommandTextWithParameters)

            ' New Double(11) gives twelve elements. Index 0 is the earliest charted period and 11
            ' is the target period. Both arrays are replaced on every call, so nothing from an
            ' earlier search is kept.
            valuesC = New Double(11) {}
            valuesD = New Double(11) {}

            ' Both an empty result and an all-zero total show 0人 and "-". When this check passes,
            ' the indexing below assumes thirteen rows, one per period.
            If table.Rows.Count = 0 OrElse
               table.Compute("Sum(ROOM)", Nothing) +
               table.Compute("Sum(PARK)", Nothing) = 0 Then

                lblNyukyo_Count.Text = "0人"
                lblMonth_Nyukyo.Text = "-"
                lblYear_Nyukyo.Text = "-"
            Else
                ' Starts at row 1 because row 0 holds the extra earliest period. That row is used
                ' only by the monthly year-over-year ratio, not by the chart.
                For i As Integer = 1 To 12
                    If cmbDATE_KBN.Text = "月別" Then
                        valuesC(i - 1) = table.Rows(i).Item("ROOM")
                        valuesD(i - 1) = table.Rows(i).Item("PARK")
                    ElseIf cmbDATE_KBN.Text = "年別" Then
                        '時系列分析のときで期間区分で年別の場合は、当年を月割計算で表示する。
                        If txtTAISHO_DATE.Text = Date.Now.Year.ToString And i = 12 Then
                            ' The current year is averaged over the months elapsed so far. For
                            ' example, 30 rooms by March gives Math.Ceiling(30 / 3) = 10.
                            valuesC(i - 1) = Math.Ceiling(table.Rows(i).Item("ROOM") / Date.Now.Month)
                            valuesD(i - 1) = Math.Ceiling(table.Rows(i).Item("PARK") / Date.Now.Month)
                        Else
                            ' Past years are averaged over twelve months and rounded up. For
                            ' example, 100 rooms gives Math.Ceiling(8.33) = 9.
                            valuesC(i - 1) = Math.Ceiling(table.Rows(i).Item("ROOM") / 12)
                            valuesD(i - 1) = Math.Ceiling(table.Rows(i).Item("PARK") / 12)
                        End If
                    End If
                Next

                ' The headline count is the target period's ROOM plus PARK, taken after any yearly
                ' averaging.
                lblNyukyo_Count.Text = CStr(valuesC(11) + valuesD(11)) & "人"

                If valuesC(10) + valuesD(10) = 0 Then
                    lblMonth_Nyukyo.Text = "-"
                Else
                    ' Ratio of the target period to the one before it. For example, 12 against 10
                    ' gives 120%. A zero previous total shows "-" instead of dividing by zero.
                    lblMonth_Nyukyo.Text = CStr(Math.Round((valuesC(11) + valuesD(11)) / (valuesC(10) + valuesD(10)) * 100, MidpointRounding.AwayFromZero)) & "%"
                End If

                If cmbDATE_KBN.Text = "月別" Then
                    ' In monthly mode the yearly ratio compares raw row 12 (target month) with row
                    ' 0 (twelve months earlier). For example, 15 against 12 gives 125%. A zero in
                    ' row 0 shows "-".
                    If table.Rows(0).Item("ROOM") + table.Rows(0).Item("PARK") = 0 Then
                        lblYear_Nyukyo.Text = "-"
                    Else
                        lblYear_Nyukyo.Text = Math.Round((table.Rows(12).Item("ROOM") + table.Rows(12).Item("PARK")) / (table.Rows(0).Item("ROOM") + table.Rows(0).Item("PARK")) * 100, MidpointRounding.AwayFromZero) & "%"
                    End If
                ElseIf cmbDATE_KBN.Text = "年別" Then
                    ' In yearly mode the yearly ratio uses the averaged values of the last two
                    ' years, the same pair the month ratio used.
                    If valuesC(10) + valuesD(10) = 0 Then
                        lblYear_Nyukyo.Text = "-"
                    Else
                        lblYear_Nyukyo.Text = Math.Round((valuesC(11) + valuesD(11)) / (valuesC(10) + valuesD(10)) * 100, MidpointRounding.AwayFromZero) & "%"
                    End If
                End If
            End If

            ' In 年別 mode the month-over-month label is always "-", overriding whatever the
            ' branches above set.
            If cmbDATE_KBN.Text = "年別" Then
                lblMonth_Nyukyo.Text = "-"
            End If

            ' Called after valuesC and valuesD are filled, so the chart drawing sees this call's
            ' values, or all zeros when no data was found.
            Call PaintGraphNyukyo()

            strMsg = CStr(table.Rows.Count) & "件取得"

            '操作履歴
            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, strMsg)) Then
                ' When the operation log fails, this returns True here, before the cursor reset
                ' below.
                Return True
            End If

            Cursor.Current = Cursors.Default

            Return True
        Catch ex As Exception
            ' The error path tells the user that fetching 入居者数 failed, logs only the stack trace,
            ' and restores the default cursor.
            objCommonMsg.DispMsg("E0028", Me._strDefaultFormText, "入居者数の取得", "", "", "", "")

            logger.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default

            Return False
        End Try
    End Function

End Class
