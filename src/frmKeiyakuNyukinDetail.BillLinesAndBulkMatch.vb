' Shows one bill's detail lines with the payments recorded against them, alongside matching
' T_JISHA_PAY rows, and runs bulk clearing of the bill's open amounts. getSeikyum fills dgvSeikyu
' from one UNION query keyed on the bill id in txtSeikyu_id and the billing target in _seikyusaki.
' The bulk-clear button asks for confirmation first. SaveDataCheck then validates the payment date
' and kind and asks about bill months that already hold payments. IkkatsuNyukinSQL applies the
' payments in one transaction and returns 0, 1 or 9, which the click handler turns into messages
' and operation-log entries before reloading the form.
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Text

Partial Public Class frmKeiyakuNyukinDetail
    Inherits System.Windows.Forms.Form

#Region "請求データ取得"
    ''' <summary>
    ''' 請求データ取得
    ''' </summary>
    ''' <remarks></remarks>
    Private Function getSeikyum() As Boolean
        ' Fills the grid and returns True; on any failure it shows E0028, logs the stack trace and
        ' returns False.
        Dim Log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cf As New CommonFormat
        Call CreateCustomLog(Me._log4netLogName)

        Try
            Dim stSQL As New StringBuilder

            Dim dtW0 As New DataTable '条件
            Dim dtW1 As New DataTable '請求

            ' First branch (KBN 1) gives one row per bill detail line for the bill and billing
            ' target, repeated once per joined payment detail. Lines with no payment still appear,
            ' with NULL payment columns, because of the LEFT JOINs. MISHU_GAKU is bill amount plus
            ' tax minus the paid amount held on the bill line, e.g. 10000 + 1000 - 4000 = 7000.
            stSQL.Append("SELECT  ")
            stSQL.Append(" 1 AS KBN, ")
            stSQL.Append(" T_SEIKYUM.SEIKYU_ID, ")
            stSQL.Append(" T_SEIKYUM.SEQ_NO AS SEIKYU_SEQ_NO, ")
            stSQL.Append(" NYUKIN_ITEM_MEI, ")
            stSQL.Append(" ISNULL(SEIKYU_GAKU, 0)  AS SEIKYU_GAKU, ")
            stSQL.Append(" KBN.KBN_MEI AS TAX_KBN, ")
            stSQL.Append(" ISNULL(TAX_GAKU, 0)    AS TAX_GAKU, ")
            stSQL.Append(" T_NYUKINM.NYUKIN_ID, ")
            stSQL.Append(" T_NYUKINM.SEQ_NO AS NYUKIN_SEQ,")
            stSQL.Append(" T_NYUKIN.NYUKIN_DATE,")
            stSQL.Append(" T_NYUKINM.NYUKIN_GAKU,")
            stSQL.Append(" ISNULL(SEIKYU_GAKU, 0) + ISNULL(TAX_GAKU, 0) - ISNULL(T_SEIKYUM.NYUKIN_GAKU,0) AS MISHU_GAKU, ")
            stSQL.Append(" KBN_35.KBN_MEI ")
            stSQL.Append(" FROM T_SEIKYU,T_SEIKYUM ")
            stSQL.Append(" INNER JOIN M_NYUKIN_ITEM ON T_SEIKYUM.NYUKIN_ITEM = M_NYUKIN_ITEM.NYUKIN_ITEM ")
            stSQL.Append(" LEFT JOIN T_NYUKINM ON T_SEIKYUM.SEIKYU_ID = T_NYUKINM.SEIKYU_ID AND T_SEIKYUM.SEQ_NO = T_NYUKINM.SEIKYU_SEQ_NO ")
            stSQL.Append(" LEFT JOIN T_NYUKIN ON T_NYUKINM.NYUKIN_ID = T_NYUKIN.NYUKIN_ID ")
            ' Payment kind names (kind 35) come through a LEFT JOIN, so rows without a payment
            ' keep a NULL KBN_MEI.
            stSQL.Append(" LEFT JOIN (SELECT  KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND = " & 35 & ") AS KBN_35 ON T_NYUKINM.NYUKIN_KBN = KBN_35.KBN_CD ")
            ' Tax kind names (kind 22) come from a comma cross join filtered in the WHERE clause,
            ' so a line whose TAX_KBN has no kind-22 entry drops out of the result.
            stSQL.Append(" ,(SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND = " & 22 & ") AS KBN ")
            stSQL.Append("WHERE T_SEIKYUM.SEIKYU_ID = @SEIKYU_ID ")
            stSQL.Append("  AND T_SEIKYUM.SEIKYUSAKI_ID = @SEIKYUSAKI_ID ")
            stSQL.Append("  AND T_SEIKYU.SEIKYU_ID = T_SEIKYUM.SEIKYU_ID ")
            stSQL.Append("  AND T_SEIKYUM.DFG = " & 0 & " ")
            stSQL.Append("  AND KBN.KBN_CD =T_SEIKYUM.TAX_KBN ")
            ' UNION removes duplicate rows across both branches. The final ORDER BY sorts the
            ' combined set, putting every KBN 1 row before any KBN 2 row and each bill line's
            ' payments in NYUKIN_SEQ order; the repeat detection in the loop below relies on this.
            stSQL.Append("UNION  ")
            stSQL.Append("SELECT  ")
            ' Second branch (KBN 2) selects T_JISHA_PAY rows with the bill's contract, KY_SEQ and
            ' month, paid to the billing target, PAY_KBN 100 and SOUSAI_FLG 0. Amounts are negated
            ' and the payment column holds -(pay + tax), so with a non-null PAY_GAKU the unpaid
            ' amount is zero. For pay 1000 and tax 100: -1100 - (-1100) = 0.
            stSQL.Append(" 2 AS KBN, ")
            stSQL.Append(" T_JISHA_PAY.PAY_ID, ")
            stSQL.Append(" 0 AS SEIKYU_SEQ_NO, ")
            stSQL.Append(" NYUKIN_ITEM_MEI, ")
            stSQL.Append(" - ISNULL(PAY_GAKU, 0)  AS SEIKYU_GAKU, ")
            stSQL.Append(" KBN.KBN_MEI AS TAX_KBN, ")
            stSQL.Append(" - ISNULL(TAX_GAKU, 0)    AS TAX_GAKU, ")
            ' The NULL and 0 placeholders keep the column count and order aligned with the first
            ' branch, because UNION matches columns by position and takes the column names from
            ' the first SELECT.
            stSQL.Append(" NULL, ")
            stSQL.Append(" 0 AS NYUKIN_SEQ,")
            stSQL.Append(" T_JISHA_PAY.PAY_YOTEI_DATE,")
            stSQL.Append(" - (T_JISHA_PAY.PAY_GAKU + ISNULL(T_JISHA_PAY.TAX_GAKU,0)),")
            stSQL.Append(" - (ISNULL(PAY_GAKU, 0) + ISNULL(TAX_GAKU, 0)) - (- (T_JISHA_PAY.PAY_GAKU + ISNULL(T_JISHA_PAY.TAX_GAKU,0))) AS MISHU_GAKU, ")
            stSQL.Append(" NULL ")
            stSQL.Append(" FROM T_JISHA_PAY ")
            stSQL.Append(" INNER JOIN T_SEIKYU ON T_JISHA_PAY.KEIYAKU_ID = T_SEIKYU.KEIYAKU_ID AND T_JISHA_PAY.KY_SEQ = T_SEIKYU.KY_SEQ AND T_JISHA_PAY.PAY_MONTH = T_SEIKYU.SEIKYU_MONTH ")
            stSQL.Append(" INNER JOIN M_NYUKIN_ITEM ON T_JISHA_PAY.PAY_ITEM = M_NYUKIN_ITEM.NYUKIN_ITEM ")
            stSQL.Append(" ,(SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND = " & 22 & ") AS KBN ")
            stSQL.Append("WHERE T_SEIKYU.SEIKYU_ID = @SEIKYU_ID ")
            stSQL.Append("  AND T_JISHA_PAY.PAYEE_ID = @SEIKYUSAKI_ID ")
            stSQL.Append("  AND T_JISHA_PAY.DFG = " & 0 & " ")
            stSQL.Append("  AND KBN.KBN_CD = T_JISHA_PAY.TAX_KBN ")
            stSQL.Append("  AND T_JISHA_PAY.PAY_KBN = " & 100)
            stSQL.Append("  AND T_JISHA_PAY.SOUSAI_FLG = 0 ")
            stSQL.Append(" ORDER BY KBN, SEIKYU_ID, SEIKYU_SEQ_NO, NYUKIN_SEQ ")

            dtW0 = CommonMdl.CreateParamDataTable()
            Call CommonMdl.AddParamDataTable(dtW0, "@SEIKYU_ID", SqlDbType.Int, Me.txtSeikyu_id.Text)
            Call CommonMdl.AddParamDataTable(dtW0, "@SEIKYUSAKI_ID", SqlDbType.Int, Me._seikyusaki)

            Cursor.Current = Cursors.WaitCursor()
            dtW1 = GetDataTable(stSQL.ToString, dtW0)
            Log.Info(CommonMdl.mdlCommandTextWithParameters)
            ' Rows are cleared first and one grid row is added per data row, so grid row index i
            ' always matches data row index i.
            dgvSeikyu.Rows.Clear()
            ' These hold the previous row's bill id, line sequence and unpaid amount, so repeated
            ' rows of the same bill line can be detected.
            Dim seikyu_id As String = String.Empty
            Dim seikyu_seq As String = String.Empty
            Dim mishugaku As String = String.Empty
            For i As Integer = 0 To dtW1.Rows.Count - 1
                dgvSeikyu.Rows.Add()
                If dtW1.Rows(i)("KBN") = 1 Then
                    ' A repeat of the same bill line, meaning a further payment on it, blanks the
                    ' bill-side cells so the line's amounts show only once. The unpaid cell is
                    ' blanked too when it equals the previous row's value.
                    If seikyu_id.Equals(dtW1.Rows(i)("SEIKYU_ID").ToString()) And seikyu_seq.Equals(dtW1.Rows(i)("SEIKYU_SEQ_NO").ToString()) Then
                        dgvSeikyu.Rows(i).Cells("colSeikyu").Value = ""
                        dgvSeikyu.Rows(i).Cells("colSeikyuSeq").Value = ""
                        dgvSeikyu.Rows(i).Cells("colSeikyukoumoku").Value = ""
                        dgvSeikyu.Rows(i).Cells("colSeikyugaku").Value = ""
                        dgvSeikyu.Rows(i).Cells("colZeikubun").Value = ""
                        dgvSeikyu.Rows(i).Cells("colZeigaku").Value = ""

                        If mishugaku.Equals(dtW1.Rows(i)("MISHU_GAKU").ToString()) Then
                            dgvSeikyu.Rows(i).Cells("colMishugaku").Value = ""
                        Else
                            dgvSeikyu.Rows(i).Cells("colMishugaku").Value = dtW1.Rows(i)("MISHU_GAKU")
                        End If
                    Else
                        dgvSeikyu.Rows(i).Cells("colSeikyu").Value = dtW1.Rows(i)("SEIKYU_ID")
                        dgvSeikyu.Rows(i).Cells("colSeikyuSeq").Value = dtW1.Rows(i)("SEIKYU_SEQ_NO")
                        dgvSeikyu.Rows(i).Cells("colSeikyukoumoku").Value = dtW1.Rows(i)("NYUKIN_ITEM_MEI")
                        dgvSeikyu.Rows(i).Cells("colSeikyugaku").Value = dtW1.Rows(i)("SEIKYU_GAKU")
                        dgvSeikyu.Rows(i).Cells("colZeikubun").Value = dtW1.Rows(i)("TAX_KBN")
                        dgvSeikyu.Rows(i).Cells("colZeigaku").Value = dtW1.Rows(i)("TAX_GAKU")
                        dgvSeikyu.Rows(i).Cells("colMishugaku").Value = dtW1.Rows(i)("MISHU_GAKU")
                    End If
                    ' The hidden columns keep the bill id and line sequence even on blanked repeat
                    ' rows, so every grid row still carries its line key.
                    dgvSeikyu.Rows(i).Cells("colSeikyu_hid").Value = dtW1.Rows(i)("SEIKYU_ID")
                    dgvSeikyu.Rows(i).Cells("colSeikyuSeq_hid").Value = dtW1.Rows(i)("SEIKYU_SEQ_NO")
                    dgvSeikyu.Rows(i).Cells("colNyukinid").Value = dtW1.Rows(i)("NYUKIN_ID")
                    dgvSeikyu.Rows(i).Cells("colNyukinbi").Value = dtW1.Rows(i)("NYUKIN_DATE")
                    dgvSeikyu.Rows(i).Cells("colNyukinSeq").Value = dtW1.Rows(i)("NYUKIN_SEQ")
                    dgvSeikyu.Rows(i).Cells("colNyukingaku").Value = dtW1.Rows(i)("NYUKIN_GAKU")
                    ' Only rows that carry a payment are coloured. The payment cell turns blue
                    ' when the unpaid amount is 0, green when some is still due, and red when it
                    ' is negative, meaning more was paid than billed plus tax.
                    If Not IsDBNull(dgvSeikyu.Rows(i).Cells("colNyukingaku").Value) Then
                        If Not dgvSeikyu.Rows(i).Cells("colMishugaku").Value.Equals("") Then
                            If Integer.Parse(dgvSeikyu.Rows(i).Cells("colMishugaku").Value) = 0 Then
                                dgvSeikyu.Rows(i).Cells(dgvSeikyu.Rows(i).Cells("colNyukingaku").ColumnIndex).Style.ForeColor() = Color.Blue
                            ElseIf Integer.Parse(dgvSeikyu.Rows(i).Cells("colMishugaku").Value) > 0 Then
                                dgvSeikyu.Rows(i).Cells(dgvSeikyu.Rows(i).Cells("colNyukingaku").ColumnIndex).Style.ForeColor() = Color.Green
                            Else
                                dgvSeikyu.Rows(i).Cells(dgvSeikyu.Rows(i).Cells("colNyukingaku").ColumnIndex).Style.ForeColor() = Color.Red
                            End If
                        Else
                            ' On a blanked repeat row the unpaid cell is empty, so the colour
                            ' comes from the data row's MISHU_GAKU instead.
                            Dim mishugakuSeikyu As String = dtW1.Rows(i)("MISHU_GAKU").ToString()
                            If Integer.Parse(mishugakuSeikyu) = 0 Then
                                dgvSeikyu.Rows(i).Cells(dgvSeikyu.Rows(i).Cells("colNyukingaku").ColumnIndex).Style.ForeColor() = Color.Blue
                            ElseIf Integer.Parse(mishugakuSeikyu) > 0 Then
                                dgvSeikyu.Rows(i).Cells(dgvSeikyu.Rows(i).Cells("colNyukingaku").ColumnIndex).Style.ForeColor() = Color.Green
                            Else
                                dgvSeikyu.Rows(i).Cells(dgvSeikyu.Rows(i).Cells("colNyukingaku").ColumnIndex).Style.ForeColor() = Color.Red
                            End If
                        End If
                    End If
                    dgvSeikyu.Rows(i).Cells("colNyukinkbn").Value = dtW1.Rows(i)("KBN_MEI")
                    dgvSeikyu.Rows(i).Cells("colKBN").Value = dtW1.Rows(i)("KBN")

                    ' Kept for the next row's repeat check.
                    seikyu_id = dtW1.Rows(i)("SEIKYU_ID").ToString()
                    seikyu_seq = dtW1.Rows(i)("SEIKYU_SEQ_NO").ToString()
                    mishugaku = dtW1.Rows(i)("MISHU_GAKU").ToString()
                ElseIf dtW1.Rows(i)("KBN") = 2 Then
                    dgvSeikyu.Rows(i).Cells("colSeikyu").Value = ""
                    dgvSeikyu.Rows(i).Cells("colSeikyuSeq").Value = dtW1.Rows(i)("SEIKYU_SEQ_NO")
                    dgvSeikyu.Rows(i).Cells("colSeikyukoumoku").Value = dtW1.Rows(i)("NYUKIN_ITEM_MEI")
                    dgvSeikyu.Rows(i).Cells("colSeikyugaku").Value = dtW1.Rows(i)("SEIKYU_GAKU")
                    dgvSeikyu.Rows(i).Cells("colZeikubun").Value = dtW1.Rows(i)("TAX_KBN")
                    dgvSeikyu.Rows(i).Cells("colZeigaku").Value = dtW1.Rows(i)("TAX_GAKU")
                    dgvSeikyu.Rows(i).Cells("colMishugaku").Value = dtW1.Rows(i)("MISHU_GAKU")
                    dgvSeikyu.Rows(i).Cells("colSeikyu_hid").Value = dtW1.Rows(i)("SEIKYU_ID")
                    dgvSeikyu.Rows(i).Cells("colSeikyuSeq_hid").Value = dtW1.Rows(i)("SEIKYU_SEQ_NO")
                    dgvSeikyu.Rows(i).Cells("colNyukinid").Value = dtW1.Rows(i)("NYUKIN_ID")
                    dgvSeikyu.Rows(i).Cells("colNyukinbi").Value = dtW1.Rows(i)("NYUKIN_DATE")
                    dgvSeikyu.Rows(i).Cells("colNyukinSeq").Value = dtW1.Rows(i)("NYUKIN_SEQ")
                    dgvSeikyu.Rows(i).Cells("colNyukingaku").Value = dtW1.Rows(i)("NYUKIN_GAKU")
                    If Not IsDBNull(dgvSeikyu.Rows(i).Cells("colNyukingaku").Value) Then
                        If Not dgvSeikyu.Rows(i).Cells("colMishugaku").Value.Equals("") Then
                            If Integer.Parse(dgvSeikyu.Rows(i).Cells("colMishugaku").Value) = 0 Then
                                dgvSeikyu.Rows(i).Cells(dgvSeikyu.Rows(i).Cells("colNyukingaku").ColumnIndex).Style.ForeColor() = Color.Blue
                            ElseIf Integer.Parse(dgvSeikyu.Rows(i).Cells("colMishugaku").Value) > 0 Then
                                dgvSeikyu.Rows(i).Cells(dgvSeikyu.Rows(i).Cells("colNyukingaku").ColumnIndex).Style.ForeColor() = Color.Green
                            Else
                                dgvSeikyu.Rows(i).Cells(dgvSeikyu.Rows(i).Cells("colNyukingaku").ColumnIndex).Style.ForeColor() = Color.Red
                            End If
                        Else
                            If Integer.Parse(dgvSeikyu.Rows(i).Cells("colMishugaku").Value) = 0 Then
                                dgvSeikyu.Rows(i).Cells(dgvSeikyu.Rows(i).Cells("colNyukingaku").ColumnIndex).Style.ForeColor() = Color.Blue
                            ElseIf Integer.Parse(dgvSeikyu.Rows(i).Cells("colMishugaku").Value) > 0 Then
                                dgvSeikyu.Rows(i).Cells(dgvSeikyu.Rows(i).Cells("colNyukingaku").ColumnIndex).Style.ForeColor() = Color.Green
                            Else
                                dgvSeikyu.Rows(i).Cells(dgvSeikyu.Rows(i).Cells("colNyukingaku").ColumnIndex).Style.ForeColor() = Color.Red
                            End If
                        End If
                    End If
                    dgvSeikyu.Rows(i).Cells("colNyukinkbn").Value = dtW1.Rows(i)("KBN_MEI")
                    dgvSeikyu.Rows(i).Cells("colKBN").Value = dtW1.Rows(i)("KBN")

                    seikyu_id = dtW1.Rows(i)("SEIKYU_ID").ToString()
                    seikyu_seq = dtW1.Rows(i)("SEIKYU_SEQ_NO").ToString()
                    mishugaku = dtW1.Rows(i)("MISHU_GAKU").ToString()
                End If
            Next
            ' The cursor is reset on both the success path and the failure path.
            Cursor.Current = Cursors.Default()
            getSeikyum = True
        Catch ex As Exception
            Call comMsg.DispMsg("E0028", Me._strDefaultFormText, "請求明細情報表示")
            Log.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default()
            getSeikyum = False
        End Try
    End Function
#End Region
    ''' <summary>
    ''' Returns False after showing E0002 and focusing the field when the payment date or payment
    ''' kind is empty; otherwise it goes on to check for existing payments.
    ''' </summary>
    Private Function SaveDataCheck() As Boolean
        Dim Log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        If String.IsNullOrWhiteSpace(txtNyukin.Text) Then    '入金日
            Call comMsg.DispMsg("E0002", Me.Text, "入金日")
            txtNyukin.Focus()
            Return False
        ElseIf String.IsNullOrWhiteSpace(com.FncConvEmpty(cmbNyukin_KBN.SelectedValue)) Then    '入金区分
            Call comMsg.DispMsg("E0002", Me.Text, "入金区分")
            cmbNyukin_KBN.Focus()
            Return False
        Else
            'K057対応　追加
            Dim sqlSb As New StringBuilder()
            ' Groups every detail line of the bill, across all billing targets, by the M_KYS name
            ' and the bill date. Only groups whose summed NYUKIN_GAKU is nonzero are kept, i.e.
            ' groups where payments are already recorded.
            Call sqlSb.Append("SELECT KYS_MEI,SEIKYU_DATE ")
            Call sqlSb.Append(",SUM(ISNULL(NYUKIN_GAKU,0)) ")
            Call sqlSb.Append(" FROM T_SEIKYU,T_SEIKYUM LEFT JOIN M_KYS ON T_SEIKYUM.SEIKYUSAKI_ID = M_KYS.KYS_ID ")
            Call sqlSb.Append("WHERE T_SEIKYU.SEIKYU_ID = @SEIKYU_ID ")
            Call sqlSb.Append("  AND T_SEIKYUM.SEIKYU_ID = T_SEIKYU.SEIKYU_ID ")
            Call sqlSb.Append("  GROUP BY KYS_MEI,SEIKYU_DATE ")
            Call sqlSb.Append("  HAVING SUM(ISNULL(NYUKIN_GAKU,0))<>0 ")

            Dim dtParam As DataTable = CreateParamDataTable()
            Call AddParamDataTable(dtParam, "@SEIKYU_ID", SqlDbType.Int, Me.txtSeikyu_id.Text)
            Dim dt As DataTable = GetDataTable(sqlSb.ToString, dtParam)
            Log.Info(mdlCommandTextWithParameters)

            ' Asks Q0101 once per such group, showing the name and the bill date as yyyy/MM. A
            ' reply of 2 returns False at once; any other reply moves on to the next group. With
            ' no groups it returns True without asking.
            For i As Integer = 0 To dt.Rows.Count - 1
                If Me.comMsg.DispMsg("Q0101", Me._strDefaultFormText, dt.Rows.Item(i).Item("KYS_MEI"), Format(dt.Rows.Item(i).Item("SEIKYU_DATE"), "yyyy/MM")) = 2 Then
                    Return False
                End If
            Next

            Return True
        End If
    End Function

    ''' <summary>
    ''' 一括消込ボタン押下　
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnIkkatsu_Click(sender As Object, e As EventArgs) Handles btnIkkatsu.Click
        ' Order of steps is confirmation, validation, start log, update, end log, reload. A No at
        ' Q0001 or a failed check leaves before anything is logged or written.
        Call CreateCustomLog(Me._log4netLogName)

        Try
            Dim _Answer As Integer = comMsg.DispMsg("Q0001", Me._strDefaultFormText)

            If _Answer = MsgBoxResult.No Then Exit Sub

            If SaveDataCheck() = False Then
                Exit Sub
            End If

            ' A failed operation-log write only shows E0001; processing still continues.
            If FuncOperationLog(CreateOperationLog(0, Me.Text, btnIkkatsu.Text & "処理開始")) = False Then
                comMsg.DispMsg("E0001", Me.Text, "操作ログ")
            End If

            ' IkkatsuNyukinSQL returns 0 after a commit, 1 when no target rows were found, and 9
            ' on a connection, update or exception failure. Only 9 writes the extra abnormal-end
            ' log.
            Select Case Me.IkkatsuNyukinSQL
                Case 0      '一括消込処理
                    Call comMsg.DispMsg("I0002", Me.Text, Me.Text)
                Case 1      '一括消込処理
                    Call comMsg.DispMsg("I0102", Me.Text, "消込対象が無かったため「一括消込」")
                Case 9      '一括消込処理
                    Call comMsg.DispMsg("E0028", Me.Text, Me.Text)
                    If Not FuncOperationLog(CreateOperationLog(2, Me.Text, "異常終了：" & Me.btnIkkatsu.Text & "処理")) Then
                        comMsg.DispMsg("E0001", Me.Text, "操作ログ")
                    End If
            End Select

            ' The end log is written whatever the result was above.
            If FuncOperationLog(CreateOperationLog(0, Me.Text, btnIkkatsu.Text & "処理終了")) = False Then
                comMsg.DispMsg("E0001", Me.Text, "操作ログ")
            End If

            ' The Load handler is called again with the same arguments after every result,
            ' including failure.
            Call frmKeiyakuNyukinDetail_Load(sender, e)

            Return
        Catch ex As Exception
            ' An exception here only shows its message; no operation log is written for it.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the bulk clearing inside one transaction and returns a status: 0 committed, 1 nothing
    ''' to clear (rolled back), 9 failure.
    ''' </summary>
    Private Function IkkatsuNyukinSQL() As Integer

        Dim Log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim timeKbn As String
        ' The current time is taken once, before connecting, and handed to fncNyukin.
        Dim now As Date = com.GetDateTime()
        Dim retBool = True

        Try
            '---------------------------------------------------------------------------------
            'データベース接続
            '---------------------------------------------------------------------------------
            If ConnectionSet(Nothing) = False Then
                ' Returning from inside Try still runs the Finally block, so ConnectionClose is
                ' called on this path too.
                Return 9
            End If
            '---------------------------------------------------------------------------------
            'DBコマンド実行タイムアウト設定
            '---------------------------------------------------------------------------------
            timeKbn = GetDBCommandTimeOutSet()

            ' The command is bound to the shared connection Con and the new transaction, so
            ' chkSeikyu and fncNyukin run their statements through that transaction. Using
            ' disposes the command on every return below.
            Using cmd = New SqlCommand()
                With cmd
                    Dim tran As SqlTransaction = Con.BeginTransaction()
                    .Connection = Con
                    .Transaction = tran

                    '20240709　性能改善対応　↓↓↓↓
                    Dim dtW0 As DataTable

                    ' chkSeikyu selects the target rows for the bill. An empty result rolls back
                    ' and returns 1 without calling fncNyukin.
                    dtW0 = chkSeikyu(cmd, Me.txtSeikyu_id.Text)
                    If dtW0.Rows.Count > 0 Then

                        ' Passes the payment date as yyyy/MM/dd text, the selected payment kind,
                        ' the fixed value 1, the captured time and the timeout setting; only
                        ' retBool of the result is used.
                        retBool = com.fncNyukin(cmd, dtW0, Format(txtNyukin.Value, "yyyy/MM/dd"), cmbNyukin_KBN.SelectedValue, 1, now, timeKbn, "", Nothing).retBool
                    Else

                        tran.Rollback()
                        Return 1
                    End If

                    ' Commits only when retBool is True. A False result rolls back everything done
                    ' through cmd and returns 9.
                    If retBool = True Then
                        tran.Commit()
                    Else
                        tran.Rollback()
                        Return 9
                    End If
                End With
            End Using

            '---------------------------------------------------------------------------------
            '正常終了時処理
            '---------------------------------------------------------------------------------

            Return 0
        Catch ex As Exception
            ' Exceptions show their message, log the stack trace and return 9.
            MessageBox.Show(ex.Message)
            Log.Error(ex.StackTrace.ToString)
            Return 9
        Finally
            ' Runs on every exit path, including the early returns of 1 and 9.
            Call ConnectionClose()
        End Try
    End Function


End Class
