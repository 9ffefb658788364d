' Loads the billing detail lines and the own-company payment lines for one contract, one month and
' one billing recipient into the dgvSeikyu grid. A single UNION query returns KBN 1 rows and KBN 2
' rows. KBN 1 rows are billing lines left-joined to their deposit lines, so one billing line
' yields one row per deposit. KBN 2 rows are payments with negated amounts. The loop adds one grid
' row per result row at the same index, blanks repeated billing columns on consecutive rows of the
' same billing line, and colours the deposit amount by the sign of the outstanding amount. The
' fields _keiyakuid, _seikyumonth and _seikyusaki must be set before the call.
Imports log4net

Partial Public Class frmKeiyakuNyukinDetail
    Inherits System.Windows.Forms.Form

#Region "請求情報"
    ''' <summary>
    ''' 請求情報の表示
    ''' </summary>
    ''' <returns>True:正常  False:異常</returns>
    Private Function getSeikyum_Nyukin() As Boolean

        ' The logger is named after the current method, so its entries carry the method name.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim fmt As New CommonFormat
        CreateCustomLog(_log4netLogName)

        Try

            Dim _sql As New Text.StringBuilder
            Dim dt As New DataTable
            Dim getDt As New DataTable

            _sql.Append("SELECT  ")
            ' KBN 1 marks billing-line rows; the loop branches on it and it is the first sort key.
            _sql.Append(" 1 AS KBN, ")
            _sql.Append(" T_SEIKYUM.SEIKYU_ID, ")
            _sql.Append(" T_SEIKYUM.SEQ_NO AS SEIKYU_SEQ_NO, ")
            _sql.Append(" NYUKIN_ITEM_MEI, ")
            _sql.Append(" ISNULL(SEIKYU_GAKU, 0)  AS SEIKYU_GAKU, ")
            _sql.Append(" KBN.KBN_MEI AS TAX_KBN, ")
            _sql.Append(" ISNULL(TAX_GAKU, 0)    AS TAX_GAKU, ")
            _sql.Append(" T_NYUKINM.NYUKIN_ID, ")
            _sql.Append(" T_NYUKINM.SEQ_NO AS NYUKIN_SEQ,")
            _sql.Append(" T_NYUKIN.NYUKIN_DATE,")
            _sql.Append(" T_NYUKINM.NYUKIN_GAKU,")
            _sql.Append(" KBN_35.KBN_MEI AS NYUKIN_KBN, ")
            ' The outstanding amount is billed plus tax minus the received total held on the
            ' billing line itself, not the single deposit on this row, e.g. 10000 + 1000 - 8000 =
            ' 3000; it is therefore the same on every row of one billing line.
            _sql.Append(" ISNULL(SEIKYU_GAKU, 0) + ISNULL(TAX_GAKU, 0) - T_SEIKYUM.NYUKIN_GAKU AS MISHU_GAKU")
            _sql.Append(" FROM T_SEIKYU,T_SEIKYUM ")
            _sql.Append(" INNER JOIN M_NYUKIN_ITEM ON T_SEIKYUM.NYUKIN_ITEM = M_NYUKIN_ITEM.NYUKIN_ITEM ")
            ' LEFT JOIN keeps billing lines with no deposit; their deposit columns come back NULL,
            ' which later skips the colouring.
            _sql.Append(" LEFT JOIN T_NYUKINM ON T_SEIKYUM.SEIKYU_ID = T_NYUKINM.SEIKYU_ID AND T_SEIKYUM.SEQ_NO = T_NYUKINM.SEIKYU_SEQ_NO ")
            _sql.Append(" LEFT JOIN T_NYUKIN ON T_NYUKINM.NYUKIN_ID = T_NYUKIN.NYUKIN_ID ")
            _sql.Append(" LEFT JOIN (SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND = " & 35 & ") AS KBN_35 ON  T_NYUKINM.NYUKIN_KBN = KBN_35.KBN_CD ")
            ' The comma join plus the TAX_KBN condition below acts as an inner join, so a line
            ' whose tax code has no kind-22 entry is left out.
            _sql.Append(" ,(SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND = " & 22 & ") AS KBN ")
            _sql.Append("WHERE ")
            _sql.Append("      T_SEIKYU.KEIYAKU_ID = @KEIYAKU_ID ")
            _sql.Append("  AND T_SEIKYU.SEIKYU_ID = T_SEIKYUM.SEIKYU_ID ")
            ' The month is compared as a 'yyyy/MM' string, so _seikyumonth must use a four-digit
            ' year, a slash and a two-digit month.
            _sql.Append("  AND FORMAT(T_SEIKYU.SEIKYU_MONTH,'yyyy/MM') = @SEIKYU_MONTH ")
            _sql.Append("  AND T_SEIKYUM.SEIKYUSAKI_ID = @SEIKYUSAKI_ID ")
            _sql.Append("  AND T_SEIKYUM.DFG = " & 0 & " ")
            _sql.Append("  AND KBN.KBN_CD =T_SEIKYUM.TAX_KBN ")
            ' UNION drops duplicate rows, and the result columns take the first SELECT's names, so
            ' PAY_ID is read as SEIKYU_ID and PAY_YOTEI_DATE as NYUKIN_DATE.
            _sql.Append("UNION ")

            _sql.Append("SELECT  ")
            _sql.Append(" 2 AS KBN, ")
            _sql.Append(" T_JISHA_PAY.PAY_ID, ")
            _sql.Append(" 0 AS SEIKYU_SEQ_NO, ")
            _sql.Append(" NYUKIN_ITEM_MEI, ")
            ' Payment amounts are negated so they appear as deductions beside the billed amounts.
            _sql.Append(" -ISNULL(PAY_GAKU, 0)  AS SEIKYU_GAKU, ")
            _sql.Append(" KBN.KBN_MEI AS TAX_KBN, ")
            _sql.Append(" -ISNULL(TAX_GAKU, 0)    AS TAX_GAKU, ")
            _sql.Append(" 0, ")
            _sql.Append(" 0 AS NYUKIN_SEQ,")
            _sql.Append(" T_JISHA_PAY.PAY_YOTEI_DATE,")
            ' The payment's total is stored as the deposit amount; PAY_GAKU is not wrapped in
            ' ISNULL, so a NULL PAY_GAKU makes this NULL and the row gets no colour.
            _sql.Append(" - (PAY_GAKU + ISNULL(TAX_GAKU,0)),")
            _sql.Append(" NULL AS NYUKIN_KBN, ")
            ' This works out to zero whenever PAY_GAKU is not NULL, e.g. PAY 5000, tax 500: -5000
            ' - 500 - (-5500) = 0.
            _sql.Append(" - ISNULL(PAY_GAKU, 0) - ISNULL(TAX_GAKU, 0) - (- (PAY_GAKU + ISNULL(TAX_GAKU,0))) AS MISHU_GAKU")
            _sql.Append(" FROM T_JISHA_PAY ")
            _sql.Append(" INNER JOIN M_NYUKIN_ITEM ON T_JISHA_PAY.PAY_ITEM = M_NYUKIN_ITEM.NYUKIN_ITEM ")
            _sql.Append(" ,(SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND = " & 22 & ") AS KBN ")
            _sql.Append("WHERE ")
            _sql.Append("      T_JISHA_PAY.KEIYAKU_ID = @KEIYAKU_ID ")
            _sql.Append("  AND FORMAT(T_JISHA_PAY.PAY_MONTH,'yyyy/MM') = @SEIKYU_MONTH ")
            _sql.Append("  AND T_JISHA_PAY.PAYEE_ID = @SEIKYUSAKI_ID ")
            _sql.Append("  AND T_JISHA_PAY.DFG = " & 0 & " ")
            _sql.Append("  AND KBN.KBN_CD =T_JISHA_PAY.TAX_KBN ")
            ' Only payments of kind 100 whose SOUSAI_FLG is 0 are included.
            _sql.Append("  AND T_JISHA_PAY.PAY_KBN = " & 100)
            _sql.Append("  AND T_JISHA_PAY.SOUSAI_FLG = 0 ")
            ' The ORDER BY applies to the whole UNION; billing rows come before payments, and all
            ' rows of one billing line stay adjacent, which the blanking in the loop depends on.
            _sql.Append(" ORDER BY KBN, SEIKYU_ID, SEIKYU_SEQ_NO, NYUKIN_ID, NYUKIN_SEQ ")
            dt = CreateParamDataTable()
            AddParamDataTable(dt, "@KEIYAKU_ID", SqlDbType.Int, _keiyakuid)
            AddParamDataTable(dt, "@SEIKYU_MONTH", SqlDbType.VarChar, _seikyumonth)
            AddParamDataTable(dt, "@SEIKYUSAKI_ID", SqlDbType.Int, _seikyusaki)

            ' The wait cursor is reset on both the success path and the Catch path.
            Cursor.Current = Cursors.WaitCursor
            getDt = GetDataTable(_sql.ToString(), dt)

            log.Info(mdlCommandTextWithParameters)

            ' Clearing first keeps grid row i aligned with result row i, since exactly one grid
            ' row is added per result row.
            Me.dgvSeikyu.Rows.Clear()
            ' These hold the previous row's billing ID, sequence and outstanding amount; they
            ' start empty, so the first row is always shown in full.
            Dim seikyuID As String = String.Empty
            Dim seikyuSEQ As String = String.Empty
            Dim nyukingaku As String = String.Empty

            For i As Integer = 0 To getDt.Rows.Count - 1
                Me.dgvSeikyu.Rows.Add()

                If getDt.Rows(i).Item("KBN") = 1 Then
                    ' A match with the previous row means another deposit on the same billing
                    ' line, so the billing columns are blanked and only the deposit columns are
                    ' shown.
                    If seikyuID.Equals(getDt.Rows(i).Item("SEIKYU_ID").ToString()) And seikyuSEQ.Equals(getDt.Rows(i).Item("SEIKYU_SEQ_NO").ToString()) Then
                        Me.dgvSeikyu.Rows(i).Cells("colSeikyu").Value = ""
                        Me.dgvSeikyu.Rows(i).Cells("colSeikyuSeq").Value = ""
                        Me.dgvSeikyu.Rows(i).Cells("colSeikyukoumoku").Value = ""
                        Me.dgvSeikyu.Rows(i).Cells("colSeikyugaku").Value = ""
                        Me.dgvSeikyu.Rows(i).Cells("colZeikubun").Value = ""
                        Me.dgvSeikyu.Rows(i).Cells("colZeigaku").Value = ""

                        ' The outstanding amount is shown only when it differs from the previous
                        ' row's amount, which in practice means only on the first row of a billing
                        ' line.
                        If nyukingaku.Equals(getDt.Rows(i).Item("MISHU_GAKU").ToString()) Then
                            Me.dgvSeikyu.Rows(i).Cells("colMishugaku").Value = ""
                        Else
                            Me.dgvSeikyu.Rows(i).Cells("colMishugaku").Value = getDt.Rows(i).Item("MISHU_GAKU")
                        End If

                    Else
                        Me.dgvSeikyu.Rows(i).Cells("colSeikyu").Value = getDt.Rows(i).Item("SEIKYU_ID")
                        Me.dgvSeikyu.Rows(i).Cells("colSeikyuSeq").Value = getDt.Rows(i).Item("SEIKYU_SEQ_NO")
                        Me.dgvSeikyu.Rows(i).Cells("colSeikyukoumoku").Value = getDt.Rows(i).Item("NYUKIN_ITEM_MEI")
                        Me.dgvSeikyu.Rows(i).Cells("colSeikyugaku").Value = getDt.Rows(i).Item("SEIKYU_GAKU")
                        Me.dgvSeikyu.Rows(i).Cells("colZeikubun").Value = getDt.Rows(i).Item("TAX_KBN")
                        Me.dgvSeikyu.Rows(i).Cells("colZeigaku").Value = getDt.Rows(i).Item("TAX_GAKU")
                        Me.dgvSeikyu.Rows(i).Cells("colMishugaku").Value = getDt.Rows(i).Item("MISHU_GAKU")
                    End If

                    ' The hidden key columns are filled on every row, including blanked
                    ' continuation rows, so each grid row still identifies its billing line and
                    ' deposit.
                    Me.dgvSeikyu.Rows(i).Cells("colSeikyu_hid").Value = getDt.Rows(i).Item("SEIKYU_ID")
                    Me.dgvSeikyu.Rows(i).Cells("colSeikyuSeq_hid").Value = getDt.Rows(i).Item("SEIKYU_SEQ_NO")
                    Me.dgvSeikyu.Rows(i).Cells("colNyukinid").Value = getDt.Rows(i).Item("NYUKIN_ID")
                    Me.dgvSeikyu.Rows(i).Cells("colNyukinbi").Value = getDt.Rows(i).Item("NYUKIN_DATE")
                    Me.dgvSeikyu.Rows(i).Cells("colNyukinSeq").Value = getDt.Rows(i).Item("NYUKIN_SEQ")
                    Me.dgvSeikyu.Rows(i).Cells("colNyukingaku").Value = getDt.Rows(i).Item("NYUKIN_GAKU")

                    ' Colouring runs only when there is a deposit amount: blue when the
                    ' outstanding amount is 0, green when positive (still owed), red when negative
                    ' (overpaid). For example, 3000 outstanding gives green.
                    If Not IsDBNull(dgvSeikyu.Rows(i).Cells("colNyukingaku").Value) Then
                        If Not dgvSeikyu.Rows(i).Cells("colMishugaku").Value.Equals("") Then
                            ' Int32.Parse needs an integer string; any other value raises an
                            ' exception that ends in the Catch block.
                            If Int32.Parse(dgvSeikyu.Rows(i).Cells("colMishugaku").Value) = 0 Then
                                dgvSeikyu.Rows(i).Cells(dgvSeikyu.Rows(i).Cells("colNyukingaku").ColumnIndex).Style.ForeColor = Color.Blue
                            ElseIf Int32.Parse(dgvSeikyu.Rows(i).Cells("colMishugaku").Value) > 0 Then
                                dgvSeikyu.Rows(i).Cells(dgvSeikyu.Rows(i).Cells("colNyukingaku").ColumnIndex).Style.ForeColor = Color.Green
                            Else
                                dgvSeikyu.Rows(i).Cells(dgvSeikyu.Rows(i).Cells("colNyukingaku").ColumnIndex).Style.ForeColor = Color.Red
                            End If
                        Else
                            ' On continuation rows the outstanding cell was blanked, so the value
                            ' is read from the result row instead.
                            Dim misha = getDt.Rows(i).Item("MISHU_GAKU").ToString()
                            If Int32.Parse(misha) = 0 Then
                                dgvSeikyu.Rows(i).Cells(dgvSeikyu.Rows(i).Cells("colNyukingaku").ColumnIndex).Style.ForeColor = Color.Blue
                            ElseIf Int32.Parse(misha) > 0 Then
                                dgvSeikyu.Rows(i).Cells(dgvSeikyu.Rows(i).Cells("colNyukingaku").ColumnIndex).Style.ForeColor = Color.Green
                            Else
                                dgvSeikyu.Rows(i).Cells(dgvSeikyu.Rows(i).Cells("colNyukingaku").ColumnIndex).Style.ForeColor = Color.Red
                            End If
                        End If
                    End If

                    Me.dgvSeikyu.Rows(i).Cells("colNyukinkbn").Value = getDt.Rows(i).Item("NYUKIN_KBN")
                    Me.dgvSeikyu.Rows(i).Cells("colKBN").Value = getDt.Rows(i).Item("KBN")

                    ' The current row becomes the comparison basis for the next row.
                    seikyuID = getDt.Rows(i).Item("SEIKYU_ID").ToString()
                    seikyuSEQ = getDt.Rows(i).Item("SEIKYU_SEQ_NO").ToString()
                    nyukingaku = getDt.Rows(i).Item("MISHU_GAKU").ToString()

                ElseIf getDt.Rows(i).Item("KBN") = 2 Then
                    ' For payment rows the visible ID column stays blank; the payment ID is kept
                    ' only in the hidden column.
                    Me.dgvSeikyu.Rows(i).Cells("colSeikyu").Value = ""
                    Me.dgvSeikyu.Rows(i).Cells("colSeikyuSeq").Value = getDt.Rows(i).Item("SEIKYU_SEQ_NO")
                    Me.dgvSeikyu.Rows(i).Cells("colSeikyukoumoku").Value = getDt.Rows(i).Item("NYUKIN_ITEM_MEI")
                    Me.dgvSeikyu.Rows(i).Cells("colSeikyugaku").Value = getDt.Rows(i).Item("SEIKYU_GAKU")
                    Me.dgvSeikyu.Rows(i).Cells("colZeikubun").Value = getDt.Rows(i).Item("TAX_KBN")
                    Me.dgvSeikyu.Rows(i).Cells("colZeigaku").Value = getDt.Rows(i).Item("TAX_GAKU")
                    Me.dgvSeikyu.Rows(i).Cells("colMishugaku").Value = getDt.Rows(i).Item("MISHU_GAKU")

                    Me.dgvSeikyu.Rows(i).Cells("colSeikyu_hid").Value = getDt.Rows(i).Item("SEIKYU_ID")
                    Me.dgvSeikyu.Rows(i).Cells("colSeikyuSeq_hid").Value = getDt.Rows(i).Item("SEIKYU_SEQ_NO")
                    Me.dgvSeikyu.Rows(i).Cells("colNyukinid").Value = getDt.Rows(i).Item("NYUKIN_ID")
                    Me.dgvSeikyu.Rows(i).Cells("colNyukinbi").Value = getDt.Rows(i).Item("NYUKIN_DATE")
                    Me.dgvSeikyu.Rows(i).Cells("colNyukinSeq").Value = getDt.Rows(i).Item("NYUKIN_SEQ")
                    Me.dgvSeikyu.Rows(i).Cells("colNyukingaku").Value = getDt.Rows(i).Item("NYUKIN_GAKU")

                    ' Payment rows normally have an outstanding amount of 0, so their deposit
                    ' amount is shown in blue unless it is NULL.
                    If Not IsDBNull(dgvSeikyu.Rows(i).Cells("colNyukingaku").Value) Then
                        If Not dgvSeikyu.Rows(i).Cells("colMishugaku").Value.Equals("") Then
                            If Int32.Parse(dgvSeikyu.Rows(i).Cells("colMishugaku").Value) = 0 Then
                                dgvSeikyu.Rows(i).Cells(dgvSeikyu.Rows(i).Cells("colNyukingaku").ColumnIndex).Style.ForeColor = Color.Blue
                            ElseIf Int32.Parse(dgvSeikyu.Rows(i).Cells("colMishugaku").Value) > 0 Then
                                dgvSeikyu.Rows(i).Cells(dgvSeikyu.Rows(i).Cells("colNyukingaku").ColumnIndex).Style.ForeColor = Color.Green
                            Else
                                dgvSeikyu.Rows(i).Cells(dgvSeikyu.Rows(i).Cells("colNyukingaku").ColumnIndex).Style.ForeColor = Color.Red
                            End If
                        Else
                            If Int32.Parse(dgvSeikyu.Rows(i).Cells("colMishugaku").Value) = 0 Then
                                dgvSeikyu.Rows(i).Cells(dgvSeikyu.Rows(i).Cells("colNyukingaku").ColumnIndex).Style.ForeColor = Color.Blue
                            ElseIf Int32.Parse(dgvSeikyu.Rows(i).Cells("colMishugaku").Value) > 0 Then
                                dgvSeikyu.Rows(i).Cells(dgvSeikyu.Rows(i).Cells("colNyukingaku").ColumnIndex).Style.ForeColor = Color.Green
                            Else
                                dgvSeikyu.Rows(i).Cells(dgvSeikyu.Rows(i).Cells("colNyukingaku").ColumnIndex).Style.ForeColor = Color.Red
                            End If
                        End If
                    End If

                    Me.dgvSeikyu.Rows(i).Cells("colNyukinkbn").Value = getDt.Rows(i).Item("NYUKIN_KBN")
                    Me.dgvSeikyu.Rows(i).Cells("colKBN").Value = getDt.Rows(i).Item("KBN")

                    ' These are updated for consistency, although rows after a payment row are
                    ' also payment rows, given the sort order.
                    seikyuID = getDt.Rows(i).Item("SEIKYU_ID").ToString()
                    seikyuSEQ = getDt.Rows(i).Item("SEIKYU_SEQ_NO").ToString()
                    nyukingaku = getDt.Rows(i).Item("MISHU_GAKU").ToString()
                End If
            Next
            Cursor.Current = Cursors.Default
            Return True

        Catch ex As Exception
            ' On any failure, message E0028 is shown and the stack trace is logged; grid rows
            ' added before the failure remain, and the caller gets False.
            comMsg.DispMsg("E0028", _strDefaultFormText, "請求明細情報表示", "", "", "", "")
            log.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
            Return False
        End Try

    End Function

#End Region

End Class
