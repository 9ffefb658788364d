' Chintai_Shunyu builds one SQL query out of thirteen period subqueries from MakeSQL_Chintai and
' binds each period parameter from the selected date. It runs the query through GetDataTable and
' turns the result into label text and two twelve-slot arrays. cmbDATE_KBN picks months or years
' as the period unit, and cmbTAISHO_KBN picks the second argument passed to MakeSQL_Chintai.
' valuesA and valuesB are form-level state that is reset on every call, and PaintGraphChintai is
' called only after they and the labels are filled. Success returns True after an operation log
' entry; any exception shows message E0028 and returns False.
Imports System.Text
' ************************************************
'　処理概要：お知らせ一覧 画面クラス
'　備考　　：
'　作成日　：2011/04/05
'**************************************************
Partial Public Class frmOshiraseList
    Inherits System.Windows.Forms.Form

#Region "変数定義"
#End Region


#Region "Functions"
#Region "賃貸収入フレームの検索処理"
    '賃貸収入を取得し、画面に表示


    ''' <summary>
    ''' 賃貸収入の取得
    ''' </summary>
    ''' <returns>True:取得成功 False:取得失敗</returns>
    Private Function Chintai_Shunyu() As Boolean
        Dim cm As New CommonMsg()
        ' The logger is named from the running method, so entries from this routine carry the name
        ' Chintai_Shunyu.
        Dim _log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Try
            Dim CmnFunc As New CommonFormat()
            Dim strLogMessage As String
            Dim strSelect As New StringBuilder


            'SQL文の設定
            If cmbTAISHO_KBN.Text = "物件別" Then
                '物件別のSQL作成
                strSelect.Append("SELECT a.KBN, SUM(ISNULL(m.SHUNYU, 0)) AS m, SUM(ISNULL(a.SHUNYU, 0)) AS a, SUM(ISNULL(b.SHUNYU, 0)) AS b,")
                ' Column order is KBN, m, then a through l. In the result, KBN is index 0, the
                ' extra period m is index 1 and the twelve display periods a..l are indexes 2 to
                ' 13; the copy loops below depend on this order.
                strSelect.Append(" SUM(ISNULL(c.SHUNYU, 0)) AS c, SUM(ISNULL(d.SHUNYU, 0)) AS d, SUM(ISNULL(e.SHUNYU, 0)) AS e, SUM(ISNULL(f.SHUNYU, 0)) AS f,")
                strSelect.Append(" SUM(ISNULL(g.SHUNYU, 0)) AS g, SUM(ISNULL(h.SHUNYU, 0)) AS h, SUM(ISNULL(i.SHUNYU, 0)) AS i, SUM(ISNULL(j.SHUNYU, 0)) AS j,")
                strSelect.Append(" SUM(ISNULL(k.SHUNYU, 0)) AS k, SUM(ISNULL(l.SHUNYU, 0)) AS l ")
                strSelect.Append("FROM (")
                ' Subquery a, the oldest display period, drives the query and every other period
                ' is LEFT JOINed to it on KBN. A KBN value therefore appears in the result only if
                ' it appears in a, and a period without that KBN adds 0 through ISNULL.
                strSelect.Append(MakeSQL_Chintai("@TAISHO_DATE01", 1))
                strSelect.Append(") a ")
                strSelect.Append("LEFT JOIN (")
                strSelect.Append(MakeSQL_Chintai("@TAISHO_DATE02", 1))
                strSelect.Append(") b ON a.KBN = b.KBN ")
                strSelect.Append("LEFT JOIN (")
                strSelect.Append(MakeSQL_Chintai("@TAISHO_DATE03", 1))
                strSelect.Append(") c ON a.KBN = c.KBN ")
                strSelect.Append("LEFT JOIN (")
                strSelect.Append(MakeSQL_Chintai("@TAISHO_DATE04", 1))
                strSelect.Append(") d ON a.KBN = d.KBN ")
                strSelect.Append("LEFT JOIN (")
                strSelect.Append(MakeSQL_Chintai("@TAISHO_DATE05", 1))
                strSelect.Append(") e ON a.KBN = e.KBN ")
                strSelect.Append("LEFT JOIN (")
                strSelect.Append(MakeSQL_Chintai("@TAISHO_DATE06", 1))
                strSelect.Append(") f ON a.KBN = f.KBN ")
                strSelect.Append("LEFT JOIN (")
                strSelect.Append(MakeSQL_Chintai("@TAISHO_DATE07", 1))
                strSelect.Append(") g ON a.KBN = g.KBN ")
                strSelect.Append("LEFT JOIN (")
                strSelect.Append(MakeSQL_Chintai("@TAISHO_DATE08", 1))
                strSelect.Append(") h ON a.KBN = h.KBN ")
                strSelect.Append("LEFT JOIN (")
                strSelect.Append(MakeSQL_Chintai("@TAISHO_DATE09", 1))
                strSelect.Append(") i ON a.KBN = i.KBN ")
                strSelect.Append("LEFT JOIN (")
                strSelect.Append(MakeSQL_Chintai("@TAISHO_DATE10", 1))
                strSelect.Append(") j ON a.KBN = j.KBN ")
                strSelect.Append("LEFT JOIN (")
                strSelect.Append(MakeSQL_Chintai("@TAISHO_DATE11", 1))
                strSelect.Append(") k ON a.KBN = k.KBN ")
                strSelect.Append("LEFT JOIN (")
                strSelect.Append(MakeSQL_Chintai("@TAISHO_DATE12", 1))
                strSelect.Append(") l ON a.KBN = l.KBN ")
                strSelect.Append("LEFT JOIN (")
                strSelect.Append(MakeSQL_Chintai("@TAISHO_DATE13", 1))
                ' m is bound to TAISHO_DATE13, twelve periods before the current one, and is read
                ' only as the base of the year-on-year ratio.
                strSelect.Append(") m ON a.KBN = m.KBN ")
                ' GROUP BY gives one row per KBN, and the ORDER BY puts the KBN = 2 row after any
                ' other row; the KBN check when filling the arrays relies on this.
                strSelect.Append("GROUP BY a.KBN ORDER BY CASE WHEN a.KBN = 2 THEN 1 ELSE 0 END")
            ElseIf cmbTAISHO_KBN.Text = "家主別" Then
                '家主別のSQL作成
                strSelect.Append("SELECT a.KBN, SUM(ISNULL(m.SHUNYU, 0)) AS m, SUM(ISNULL(a.SHUNYU, 0)) AS a, SUM(ISNULL(b.SHUNYU, 0)) AS b,")
                strSelect.Append(" SUM(ISNULL(c.SHUNYU, 0)) AS c, SUM(ISNULL(d.SHUNYU, 0)) AS d, SUM(ISNULL(e.SHUNYU, 0)) AS e, SUM(ISNULL(f.SHUNYU, 0)) AS f,")
                strSelect.Append(" SUM(ISNULL(g.SHUNYU, 0)) AS g, SUM(ISNULL(h.SHUNYU, 0)) AS h, SUM(ISNULL(i.SHUNYU, 0)) AS i, SUM(ISNULL(j.SHUNYU, 0)) AS j,")
                strSelect.Append(" SUM(ISNULL(k.SHUNYU, 0)) AS k, SUM(ISNULL(l.SHUNYU, 0)) AS l ")
                strSelect.Append("FROM (")
                strSelect.Append(MakeSQL_Chintai("@TAISHO_DATE01", 2))
                strSelect.Append(") a ")
                strSelect.Append("LEFT JOIN (")
                strSelect.Append(MakeSQL_Chintai("@TAISHO_DATE02", 2))
                strSelect.Append(") b ON a.KBN = b.KBN ")
                strSelect.Append("LEFT JOIN (")
                strSelect.Append(MakeSQL_Chintai("@TAISHO_DATE03", 2))
                strSelect.Append(") c ON a.KBN = c.KBN ")
                strSelect.Append("LEFT JOIN (")
                strSelect.Append(MakeSQL_Chintai("@TAISHO_DATE04", 2))
                strSelect.Append(") d ON a.KBN = d.KBN ")
                strSelect.Append("LEFT JOIN (")
                strSelect.Append(MakeSQL_Chintai("@TAISHO_DATE05", 2))
                strSelect.Append(") e ON a.KBN = e.KBN ")
                strSelect.Append("LEFT JOIN (")
                strSelect.Append(MakeSQL_Chintai("@TAISHO_DATE06", 2))
                strSelect.Append(") f ON a.KBN = f.KBN ")
                strSelect.Append("LEFT JOIN (")
                strSelect.Append(MakeSQL_Chintai("@TAISHO_DATE07", 2))
                strSelect.Append(") g ON a.KBN = g.KBN ")
                strSelect.Append("LEFT JOIN (")
                strSelect.Append(MakeSQL_Chintai("@TAISHO_DATE08", 2))
                strSelect.Append(") h ON a.KBN = h.KBN ")
                strSelect.Append("LEFT JOIN (")
                strSelect.Append(MakeSQL_Chintai("@TAISHO_DATE09", 2))
                strSelect.Append(") i ON a.KBN = i.KBN ")
                strSelect.Append("LEFT JOIN (")
                strSelect.Append(MakeSQL_Chintai("@TAISHO_DATE10", 2))
                strSelect.Append(") j ON a.KBN = j.KBN ")
                strSelect.Append("LEFT JOIN (")
                strSelect.Append(MakeSQL_Chintai("@TAISHO_DATE11", 2))
                strSelect.Append(") k ON a.KBN = k.KBN ")
                strSelect.Append("LEFT JOIN (")
                strSelect.Append(MakeSQL_Chintai("@TAISHO_DATE12", 2))
                strSelect.Append(") l ON a.KBN = l.KBN ")
                strSelect.Append("LEFT JOIN (")
                strSelect.Append(MakeSQL_Chintai("@TAISHO_DATE13", 2))
                strSelect.Append(") m ON a.KBN = m.KBN ")
                strSelect.Append("GROUP BY a.KBN ORDER BY CASE WHEN a.KBN = 2 THEN 1 ELSE 0 END")
            End If

            'パラメータ設定
            Dim prmData As DataTable = CreateParamDataTable()
            '対象ID
            If Not String.IsNullOrWhiteSpace(txtTAISHO_NO.Text) Then
                ' @TAISHO_ID is bound only when the number box has text, and its value is taken
                ' from lblTAISHO_ID rather than from the box itself.
                AddParamDataTable(prmData, "@TAISHO_ID", SqlDbType.Int, lblTAISHO_ID.Text)
            End If

            '対象日付
            AddParamDataTable(prmData, "@TAISHO_DATE01", SqlDbType.VarChar, IIf(cmbDATE_KBN.Text = "月別", Format(DateTime.Parse(txtTAISHO_DATE.Value.Value).AddMonths(-11), "yyyy/MM"), Format(DateTime.Parse(txtTAISHO_DATE.Value.Value).AddYears(-11), "yyyy")))
            AddParamDataTable(prmData, "@TAISHO_DATE02", SqlDbType.VarChar, IIf(cmbDATE_KBN.Text = "月別", Format(DateTime.Parse(txtTAISHO_DATE.Value.Value).AddMonths(-10), "yyyy/MM"), Format(DateTime.Parse(txtTAISHO_DATE.Value.Value).AddYears(-10), "yyyy")))
            AddParamDataTable(prmData, "@TAISHO_DATE03", SqlDbType.VarChar, IIf(cmbDATE_KBN.Text = "月別", Format(DateTime.Parse(txtTAISHO_DATE.Value.Value).AddMonths(-9), "yyyy/MM"), Format(DateTime.Parse(txtTAISHO_DATE.Value.Value).AddYears(-9), "yyyy")))
            AddParamDataTable(prmData, "@TAISHO_DATE04", SqlDbType.VarChar, IIf(cmbDATE_KBN.Text = "月別", Format(DateTime.Parse(txtTAISHO_DATE.Value.Value).AddMonths(-8), "yyyy/MM"), Format(DateTime.Parse(txtTAISHO_DATE.Value.Value).AddYears(-8), "yyyy")))
            AddParamDataTable(prmData, "@TAISHO_DATE05", SqlDbType.VarChar, IIf(cmbDATE_KBN.Text = "月別", Format(DateTime.Parse(txtTAISHO_DATE.Value.Value).AddMonths(-7), "yyyy/MM"), Format(DateTime.Parse(txtTAISHO_DATE.Value.Value).AddYears(-7), "yyyy")))
            AddParamDataTable(prmData, "@TAISHO_DATE06", SqlDbType.VarChar, IIf(cmbDATE_KBN.Text = "月別", Format(DateTime.Parse(txtTAISHO_DATE.Value.Value).AddMonths(-6), "yyyy/MM"), Format(DateTime.Parse(txtTAISHO_DATE.Value.Value).AddYears(-6), "yyyy")))
            AddParamDataTable(prmData, "@TAISHO_DATE07", SqlDbType.VarChar, IIf(cmbDATE_KBN.Text = "月別", Format(DateTime.Parse(txtTAISHO_DATE.Value.Value).AddMonths(-5), "yyyy/MM"), Format(DateTime.Parse(txtTAISHO_DATE.Value.Value).AddYears(-5), "yyyy")))
            AddParamDataTable(prmData, "@TAISHO_DATE08", SqlDbType.VarChar, IIf(cmbDATE_KBN.Text = "月別", Format(DateTime.Parse(txtTAISHO_DATE.Value.Value).AddMonths(-4), "yyyy/MM"), Format(DateTime.Parse(txtTAISHO_DATE.Value.Value).AddYears(-4), "yyyy")))
            AddParamDataTable(prmData, "@TAISHO_DATE09", SqlDbType.VarChar, IIf(cmbDATE_KBN.Text = "月別", Format(DateTime.Parse(txtTAISHO_DATE.Value.Value).AddMonths(-3), "yyyy/MM"), Format(DateTime.Parse(txtTAISHO_DATE.Value.Value).AddYears(-3), "yyyy")))
            AddParamDataTable(prmData, "@TAISHO_DATE10", SqlDbType.VarChar, IIf(cmbDATE_KBN.Text = "月別", Format(DateTime.Parse(txtTAISHO_DATE.Value.Value).AddMonths(-2), "yyyy/MM"), Format(DateTime.Parse(txtTAISHO_DATE.Value.Value).AddYears(-2), "yyyy")))
            AddParamDataTable(prmData, "@TAISHO_DATE11", SqlDbType.VarChar, IIf(cmbDATE_KBN.Text = "月別", Format(DateTime.Parse(txtTAISHO_DATE.Value.Value).AddMonths(-1), "yyyy/MM"), Format(DateTime.Parse(txtTAISHO_DATE.Value.Value).AddYears(-1), "yyyy")))
            AddParamDataTable(prmData, "@TAISHO_DATE12", SqlDbType.VarChar, IIf(cmbDATE_KBN.Text = "月別", Format(DateTime.Parse(txtTAISHO_DATE.Value.Value), "yyyy/MM"), Format(DateTime.Parse(txtTAISHO_DATE.Value.Value), "yyyy")))
            ' Parameter 13 reaches one step further back than 01: twelve periods before the
            ' selected one, which is the same month a year earlier in monthly mode.
            AddParamDataTable(prmData, "@TAISHO_DATE13", SqlDbType.VarChar, IIf(cmbDATE_KBN.Text = "月別", Format(DateTime.Parse(txtTAISHO_DATE.Value.Value).AddMonths(-12), "yyyy/MM"), Format(DateTime.Parse(txtTAISHO_DATE.Value.Value).AddYears(-12), "yyyy")))

            Cursor.Current = Cursors.WaitCursor
            'SQL文の実行
            Dim dtData As DataTable = GetDataTable(strSelect.ToString(), prmData)
            _log.Info(mdlCommandTextWithParameters)

            ' Re-dimensioning to 0..11 gives twelve zeroed slots on every call, one per column
            ' a..l, so values from an earlier search never stay in the arrays.
            ReDim valuesA(11), valuesB(11)

            '取得した値を画面に表示
            If dtData.Rows.Count = 0 Then
                '0件の場合
                lblShunyu_Gaku.Text = "0円"
                ' With no rows there is no base to divide by, so both ratio labels show "-".
                lblMonth_Shunyu.Text = "-"
                lblYear_Shunyu.Text = "-"

            Else
                ' Because KBN 2 sorts last, a first row with KBN 2 means it is the only row. Its
                ' values go to valuesB, and valuesA stays all zero.
                If dtData.Rows(0)("KBN") = 2 Then
                    For i As Integer = 2 To dtData.Columns.Count - 1
                        ' i starts at 2 to skip KBN and m, so i − 2 maps columns a..l to slots
                        ' 0..11, and each sum is divided by 10000 before it is stored.
                        valuesB(i - 2) = dtData.Rows(0).Item(i) / 10000
                    Next
                Else
                    ' valuesA takes the first row and valuesB the second. A second row is read
                    ' only when present; otherwise valuesB stays zero.
                    For i As Integer = 2 To dtData.Columns.Count - 1
                        valuesA(i - 2) = dtData.Rows(0).Item(i) / 10000
                        If dtData.Rows.Count > 1 Then valuesB(i - 2) = dtData.Rows(1).Item(i) / 10000
                    Next
                End If

                ' Sum(l) adds the current period across all KBN rows, so the total covers every
                ' group returned; a sum of 1234567 shows as 1,234,567円.
                lblShunyu_Gaku.Text = Format(dtData.Compute("Sum(l)", Nothing), "#,0") & "円"
                If cmbDATE_KBN.Text = "月別" Then

                    '当月分合計が０でない場合
                    If dtData.Compute("Sum(k)", Nothing) <> 0 Then
                        ' The month-on-month ratio is current period l over previous period k, in
                        ' percent, rounded half away from zero. For example, l = 1,205,000 and k =
                        ' 1,000,000 give 120.5, shown as 121%.
                        lblMonth_Shunyu.Text = Math.Round(dtData.Compute("Sum(l)", Nothing) / dtData.Compute("Sum(k)", Nothing) * 100, MidpointRounding.AwayFromZero) & "%"
                    Else
                        lblMonth_Shunyu.Text = "-"
                    End If

                    '本年度分合計が０でない場合
                    If dtData.Compute("Sum(m)", Nothing) <> 0 Then
                        ' The year-on-year ratio uses m, the period twelve months earlier, as its
                        ' base, and shows "-" when that base sums to zero.
                        lblYear_Shunyu.Text = Math.Round(dtData.Compute("Sum(l)", Nothing) / dtData.Compute("Sum(m)", Nothing) * 100, MidpointRounding.AwayFromZero) & "%"
                    Else
                        lblYear_Shunyu.Text = "-"
                    End If
                ElseIf cmbDATE_KBN.Text = "年別" Then

                    '当年分合計が０でない場合
                    If dtData.Compute("Sum(k)", Nothing) <> 0 Then
                        ' In yearly mode k is the previous year, so the same l/k formula gives the
                        ' year-on-year ratio, and the month label is cleared further down.
                        lblYear_Shunyu.Text = Math.Round(dtData.Compute("Sum(l)", Nothing) / dtData.Compute("Sum(k)", Nothing) * 100, MidpointRounding.AwayFromZero) & "%"
                    Else
                        lblYear_Shunyu.Text = "-"
                    End If
                End If


            End If


            '日付区分が年度の場合、前月度比を表示しない
            If cmbDATE_KBN.Text = "年別" Then
                ' This also runs after a zero-row result, where the label already holds "-".
                lblMonth_Shunyu.Text = "-"
            End If
            ' This is called after the arrays and labels are set, including the zero-row case
            ' where both arrays are all zero.
            PaintGraphChintai()

            '操作ログ出力
            strLogMessage = dtData.Rows.Count & "件取得"
            ' The logged count is the number of KBN rows returned, not of source records, and a
            ' failed log write still returns True.
            If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, strLogMessage)) = False Then
                Return True
            End If

            Cursor.Current = Cursors.Default
            Return True
        Catch ex As Exception
            ' Any failure, whether in date parsing, the query or converting result values, shows
            ' E0028 naming this operation, logs only the stack trace, restores the cursor and
            ' returns False.
            cm.DispMsg("E0028", _strDefaultFormText, "賃貸収入の取得", "", "", "", "")
            _log.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
            Return False
        End Try
    End Function

#End Region


#End Region
End Class
