' Computes three figures for the notice-list form: the vacant room count, the outstanding rent
' total and the cancellation rate. Each fetcher builds a parameterized SQL query from the
' target-kind choice, the target ID and the target-date picker, runs it through GetDataTable, and
' reduces the rows in memory. Yachin_Mikaishu and Cancel_Rate call their fetchers, show the value
' in a label, and colour its background against a low/high threshold pair taken from their
' arguments or from sCompanyInfo; both treat a fetched -1 as failure. Every fetcher shows the wait
' cursor during the query, writes an operation-log entry with the row count, and shows message
' E0028 on any exception. Months are compared as 'yyyy/MM' text, which sorts in calendar order
' because both parts are zero-padded.
Imports System.Configuration.ConfigurationManager
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Reflection
Imports System.Text
Imports System.Text.RegularExpressions
Imports log4net

Partial Public Class frmOshiraseList
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 空室数の取得
    ''' </summary>
    ''' <param name="kbn"></param>
    Public Function getEmptyRoom_Count(ByVal kbn As String) As Integer
        Dim userMsg As CommonMsg = New CommonMsg()
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' Starts at -1 so an exception before the result is set reports failure. A real count is
        ' never negative, because each room row adds at least as much to ROOM as to ROOM_KY.
        Dim EmptyRoomCount As Integer = -1
        Try
            Dim cFormat As CommonFormat = New CommonFormat()

            Dim strMsg As String
            Dim sql As New StringBuilder

            ' Each room row is left-joined to contracts in force for the target month.
            ' COUNT(a.ROOM_ID) counts room rows and COUNT(b.ROOM_ID) counts only matched rows, so
            ' a room without a contract adds 1 more to ROOM than to ROOM_KY, and a matched room
            ' adds equally to both.
            sql.Append("SELECT COUNT(a.ROOM_ID) AS ROOM, COUNT(b.ROOM_ID) AS ROOM_KY, a.ROOM_ID")
            sql.Append("  FROM T_ROOM a")
            sql.Append("  LEFT JOIN ( ")
            sql.Append("    SELECT * FROM ( ")
            ' The DFG and period filters run before ROW_NUMBER, so rank1 = 1 keeps the highest
            ' KY_SEQ among the qualifying rows of each KEIYAKU_ID, and a contract with several
            ' revisions matches once.
            sql.Append("      SELECT KEIYAKU_ID, KY_SEQ, BUKKEN_ID, ROOM_ID, ROW_NUMBER() OVER(PARTITION BY KEIYAKU_ID ORDER BY KY_SEQ DESC) rank1 ")
            sql.Append("      FROM T_KEIYAKU ")
            sql.Append(" WHERE DFG = " & 0)
            ' A contract is in force when its period, truncated to months, spans the target month.
            sql.Append("   AND FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM') <= @TAISHO_DATE AND FORMAT(KEIYAKU_KIKAN_TO,'yyyy/MM') >= @TAISHO_DATE")
            ' Contracts with a cancellation dated in or before the target month are dropped, so
            ' their rooms count as vacant from that month on.
            sql.Append("   ) SUB WHERE KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL WHERE FORMAT(CANCEL_DATE,'yyyy/MM') <= @TAISHO_DATE) AND rank1 = 1")
            sql.Append("  ) b ON a.BUKKEN_ID = b.BUKKEN_ID AND a.ROOM_ID = b.ROOM_ID")
            ' Only rooms whose class is active (DFG = 0) and has ROOM_CLASS_KIND below 3 are
            ' counted.
            sql.Append(" WHERE a.ROOM_CLASS_ID IN ")
            sql.Append("   (SELECT ROOM_CLASS_ID FROM M_ROOM_CLASS ")
            sql.Append("    WHERE ROOM_CLASS_KIND < " & 3)
            sql.Append("    AND DFG = " & 0 & ")")
            ' The property or owner filter applies only when a target number is entered; otherwise
            ' every qualifying room is counted. The bound ID comes from lblTAISHO_ID, not from the
            ' text box.
            If kbn = "物件別" And String.IsNullOrWhiteSpace(txtTAISHO_NO.Text) = False Then
                sql.Append(" AND a.BUKKEN_ID = @TAISHO_ID")
            ElseIf kbn = "家主別" And String.IsNullOrWhiteSpace(txtTAISHO_NO.Text) = False Then
                sql.Append(" AND a.OWNER_ID = @TAISHO_ID")
            End If
            ' Rooms whose OWN_END_DATE falls before the target month are left out; a null end date
            ' keeps the room.
            sql.Append(" AND (OWN_END_DATE IS NULL OR FORMAT(OWN_END_DATE,'yyyy/MM') >= @TAISHO_DATE )")
            sql.Append(" GROUP BY a.ROOM_ID")

            Dim dtParam As DataTable = CreateParamDataTable()
            If String.IsNullOrWhiteSpace(txtTAISHO_NO.Text) = False Then
                AddParamDataTable(dtParam, "@TAISHO_ID", SqlDbType.Int, lblTAISHO_ID.Text)
            End If
            AddParamDataTable(dtParam, "@TAISHO_DATE", SqlDbType.VarChar, Format(txtTAISHO_DATE.Value, "yyyy/MM"))

            Cursor.Current = Cursors.WaitCursor
            Dim dtOyako_List As DataTable = GetDataTable(sql.ToString, dtParam)
            log.Info(mdlCommandTextWithParameters)
            ' No rows means no qualifying rooms, so the result is 0 rather than -1.
            If dtOyako_List.Rows.Count = 0 Then
                EmptyRoomCount = 0
            Else
                ' Example: 10 room rows, 7 of them matched to an active contract, give Sum(ROOM)
                ' 10 minus Sum(ROOM_KY) 7 = 3 vacant rooms.
                EmptyRoomCount = dtOyako_List.Compute("Sum(ROOM)", Nothing) - dtOyako_List.Compute("Sum(ROOM_KY)", Nothing)
            End If

            strMsg = dtOyako_List.Rows.Count & "件取得"
            ' The count is returned whether or not the operation log is written.
            If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, strMsg)) = False Then
                Return EmptyRoomCount
            End If
            Cursor.Current = Cursors.Default

            Return EmptyRoomCount

        Catch ex As Exception
            ' Returns the value held so far: -1, unless the count was already computed before the
            ' failure.
            userMsg.DispMsg("E0028", _strDefaultFormText, "空室数の取得")
            log.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
            Return EmptyRoomCount
        End Try

    End Function

    ''' <summary>
    ''' Fetches the outstanding rent for the chosen target kind and period and shows it. Returns
    ''' False when the fetch gave -1, leaving the label as it was.
    ''' </summary>
    Private Function Yachin_Mikaishu(Optional ByVal altL As String = Nothing, Optional ByVal altH As String = Nothing) As Boolean
        Dim rate As Integer = getYachin_Mikaishu(cmbTAISHO_KBN.Text, cmbDATE_KBN.Text)
        If rate = -1 Then
            Return False
        Else
            lblYachin_Mikaishu.Text = Format(rate, "#,0") & "円"

            ' An outstanding amount of exactly zero is shown in black, and any other amount in
            ' red.
            If rate = 0 Then
                lblYachin_Mikaishu.ForeColor = Color.Black
            Else
                lblYachin_Mikaishu.ForeColor = Color.Red
            End If

            'ユーザー設定かシステム設定の値で背景色を設定
            If altL <> "-1" And altH <> "-1" Then
                If altL IsNot Nothing And altL <> "" And altH IsNot Nothing And altH <> "" Then
                    ' The low threshold is tested first, so it wins where the two ranges overlap.
                    ' Example: low "0" and high "100000" colour 0 light blue, 50000 white and
                    ' 120000 pink. Non-empty arguments must parse as integers.
                    If Integer.Parse(altL) >= rate Then
                        lblYachin_Mikaishu.BackColor = Color.LightSkyBlue
                    ElseIf Integer.Parse(altH) <= rate Then
                        lblYachin_Mikaishu.BackColor = Color.LightPink
                    Else
                        lblYachin_Mikaishu.BackColor = Color.White
                    End If

                Else
                    ' A company low threshold of -1 leaves the background white. The high
                    ' threshold is consulted only when the low one is set.
                    If sCompanyInfo.YachinMikaishul <> -1 Then
                        If sCompanyInfo.YachinMikaishul >= rate Then
                            lblYachin_Mikaishu.BackColor = Color.LightSkyBlue
                        ElseIf sCompanyInfo.YachinMikaishuh <= rate Then
                            lblYachin_Mikaishu.BackColor = Color.LightPink
                        Else
                            lblYachin_Mikaishu.BackColor = Color.White
                        End If
                    Else
                        lblYachin_Mikaishu.BackColor = Color.White
                    End If

                End If
            Else
                ' Same company-setting rule as above, reached when either argument is "-1".
                If sCompanyInfo.YachinMikaishul <> -1 Then
                    If sCompanyInfo.YachinMikaishul >= rate Then
                        lblYachin_Mikaishu.BackColor = Color.LightSkyBlue
                    ElseIf sCompanyInfo.YachinMikaishuh <= rate Then
                        lblYachin_Mikaishu.BackColor = Color.LightPink
                    Else
                        lblYachin_Mikaishu.BackColor = Color.White
                    End If
                Else
                    lblYachin_Mikaishu.BackColor = Color.White
                End If
            End If

            Yachin_Mikaishu = True

        End If
    End Function

    ''' <summary>
    ''' 未回収家賃の取得
    ''' </summary>
    ''' <param name="kbn"></param>
    Public Function getYachin_Mikaishu(ByVal kbn As String, ByVal Tdate As String) As Integer
        Dim userMsg As CommonMsg = New CommonMsg()
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' -1 marks failure to the caller. A real total is at least 0, because only bills with a
        ' positive balance are selected.
        Dim MikaishuKingaku As Integer = -1
        Try
            Dim cFormat As CommonFormat = New CommonFormat()

            Dim strMsg As String
            Dim sql As New StringBuilder
            Dim seikyuMonth As String = Nothing

            ' Each row is one bill's remaining balance: amount plus tax minus payments, with nulls
            ' counted as 0.
            sql.Append("SELECT ISNULL(SEIKYU_GAKU,0) + ISNULL(TAX_GAKU,0) - ISNULL(NYUKIN_GAKU,0) AS MISHU")
            sql.Append("  FROM T_SEIKYU a")
            sql.Append("  LEFT JOIN T_SEIKYUM b ON a.SEIKYU_ID = b.SEIKYU_ID")
            sql.Append("  LEFT JOIN T_KEIYAKU c")
            sql.Append("    ON a.KEIYAKU_ID = c.KEIYAKU_ID AND a.KY_SEQ = c.KY_SEQ")
            sql.Append(" WHERE a.DFG = " & 0)
            ' 月別 limits bills to months up to the target month. A target month later than the
            ' current month is capped at the current month, so bills for later months are not
            ' counted.
            If Tdate = "月別" Then
                If Format(txtTAISHO_DATE.Value, "yyyy/MM") > Format(Date.Now.Date, "yyyy/MM") Then
                    seikyuMonth = Format(Date.Now.Date, "yyyy/MM")
                    sql.Append("   AND FORMAT(SEIKYU_MONTH,'yyyy/MM') <= @SEIKYU_MONTH")
                Else
                    seikyuMonth = Format(txtTAISHO_DATE.Value, "yyyy/MM")
                    sql.Append("   AND FORMAT(SEIKYU_MONTH,'yyyy/MM') <= @SEIKYU_MONTH")
                End If
            ElseIf Tdate = "年別" Then
                ' 年別 uses the current month as the limit when the entered year is this year, and
                ' otherwise the month of the picker's value. Any other Tdate adds no month limit
                ' and binds no @SEIKYU_MONTH.
                If txtTAISHO_DATE.Text = DateTime.Now.Year.ToString Then
                    seikyuMonth = Format(Date.Now.Date, "yyyy/MM")
                    sql.Append("   AND FORMAT(SEIKYU_MONTH,'yyyy/MM') <= @SEIKYU_MONTH")
                Else
                    seikyuMonth = Format(txtTAISHO_DATE.Value, "yyyy/MM")
                    sql.Append("   AND FORMAT(SEIKYU_MONTH,'yyyy/MM') <= @SEIKYU_MONTH")
                End If
            End If


            ' This compares the amounts with tax. A bill stays while its tax is still owed.
            sql.Append("   AND ISNULL(SEIKYU_GAKU,0) + ISNULL(TAX_GAKU,0) > ISNULL(NYUKIN_GAKU,0)")
            ' Same property or owner filter rule as in getEmptyRoom_Count.
            If kbn = "物件別" And String.IsNullOrWhiteSpace(txtTAISHO_NO.Text) = False Then
                sql.Append("   AND BUKKEN_ID = @TAISHO_ID")
            ElseIf kbn = "家主別" And String.IsNullOrWhiteSpace(txtTAISHO_NO.Text) = False Then
                sql.Append("   AND OWNER_ID = @TAISHO_ID")
            End If
            Dim dtParam As DataTable = CreateParamDataTable()
            If String.IsNullOrWhiteSpace(txtTAISHO_NO.Text) = False Then
                AddParamDataTable(dtParam, "@TAISHO_ID", SqlDbType.Int, lblTAISHO_ID.Text)
            End If
            AddParamDataTable(dtParam, "@TAISHO_DATE", SqlDbType.VarChar, IIf(Tdate = "月別", Format(txtTAISHO_DATE.Value, "yyyy/MM"), Format(txtTAISHO_DATE.Value, "yyyy")))
            ' @SEIKYU_MONTH is bound only when a month limit was appended to the SQL.
            If seikyuMonth IsNot Nothing Then
                AddParamDataTable(dtParam, "@SEIKYU_MONTH", SqlDbType.VarChar, seikyuMonth)
            End If

            Cursor.Current = Cursors.WaitCursor
            Dim dtOyako_List As DataTable = GetDataTable(sql.ToString, dtParam)
            log.Info(mdlCommandTextWithParameters)
            If dtOyako_List.Rows.Count = 0 Then
                MikaishuKingaku = 0
            Else
                ' Compute sums the balances and the result is converted to Integer. A total beyond
                ' the Integer range raises an overflow, which the Catch turns into -1.
                MikaishuKingaku = dtOyako_List.Compute("Sum(MISHU)", Nothing)
            End If

            strMsg = dtOyako_List.Rows.Count & "件取得"
            ' The total is returned whether or not the operation log is written.
            If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, strMsg)) = False Then
                Return MikaishuKingaku
            End If
            Cursor.Current = Cursors.Default

            Return MikaishuKingaku

        Catch ex As Exception
            userMsg.DispMsg("E0028", _strDefaultFormText, "未回収家賃の取得")
            log.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
            Return MikaishuKingaku
        End Try
    End Function

    ''' <summary>
    ''' Stores the fetched rate in the shared cancelRate field, even when it is -1, before checking
    ''' it. On success it shows the rate with a percent sign; unlike the rent figure, the text
    ''' colour is not changed.
    ''' </summary>
    Private Function Cancel_Rate(Optional ByVal altL As String = Nothing, Optional ByVal altH As String = Nothing) As Boolean
        cancelRate = getCancel_Rate(cmbTAISHO_KBN.Text, cmbDATE_KBN.Text)
        If cancelRate = -1 Then
            Return False
        Else
            lblCancel_Rate.Text = cancelRate & "%"

            'ユーザー設定かシステム設定の値で背景色を設定
            If altL <> "-1" And altH <> "-1" Then
                If altL IsNot Nothing And altL <> "" And altH IsNot Nothing And altH <> "" Then
                    If Integer.Parse(altL) >= cancelRate Then
                        lblCancel_Rate.BackColor = Color.LightSkyBlue
                    ElseIf Integer.Parse(altH) <= cancelRate Then
                        lblCancel_Rate.BackColor = Color.LightPink
                    Else
                        lblCancel_Rate.BackColor = Color.White
                    End If

                Else
                    If sCompanyInfo.CancelRatel <> -1 Then
                        If sCompanyInfo.CancelRatel >= cancelRate Then
                            lblCancel_Rate.BackColor = Color.LightSkyBlue
                        ElseIf sCompanyInfo.CancelRateh <= cancelRate Then
                            lblCancel_Rate.BackColor = Color.LightPink
                        Else
                            lblCancel_Rate.BackColor = Color.White
                        End If
                    Else
                        lblCancel_Rate.BackColor = Color.White
                    End If

                End If
            Else
                If sCompanyInfo.CancelRatel <> -1 Then
                    If sCompanyInfo.CancelRatel >= cancelRate Then
                        lblCancel_Rate.BackColor = Color.LightSkyBlue
                    ElseIf sCompanyInfo.CancelRateh <= cancelRate Then
                        lblCancel_Rate.BackColor = Color.LightPink
                    Else
                        lblCancel_Rate.BackColor = Color.White
                    End If
                Else
                    lblCancel_Rate.BackColor = Color.White
                End If
            End If

            Cancel_Rate = True
        End If
    End Function

    ''' <summary>
    ''' 解約率の取得
    ''' </summary>
    ''' <param name="kbn"></param>
    Public Function getCancel_Rate(ByVal kbn As String, ByVal Tdate As String) As Integer
        Dim userMsg As CommonMsg = New CommonMsg()
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim KaiyakuRitsu As Integer = -1
        Try
            Dim cFormat As CommonFormat = New CommonFormat()

            Dim strMsg As String
            Dim sql As New StringBuilder
            Dim cancelFrom As String = Nothing
            Dim cancelTo As String = Nothing

            ' The inner query yields one row per ROOM_ID with its count of cancellations in the
            ' window. The outer query counts those rows as ROOM and totals the cancellations as
            ' CANCEL.
            sql.Append("SELECT COUNT(ROOM_ID) AS ROOM, SUM(KEIYAKU_ID) AS CANCEL ")
            sql.Append("FROM (")
            sql.Append(" SELECT a.ROOM_ID, COUNT(KEIYAKU_ID) AS KEIYAKU_ID")
            sql.Append("   FROM T_ROOM a")
            ' The date window is appended to the ON clause rather than the WHERE clause. A room
            ' with no cancellation in the window still appears with a count of 0, so it stays in
            ' the denominator.
            sql.Append("   LEFT JOIN T_KEIYAKU_CANCEL b ON a.BUKKEN_ID = b.BUKKEN_ID AND a.ROOM_ID = b.ROOM_ID")
            If Tdate = "月別" Then
                ' 月別 uses a twelve-month window ending at the target month, since AddMonths(-11)
                ' and inclusive bounds give twelve months; for example, target month 12 starts at
                ' month 1 of the same year.
                cancelFrom = Format(DateTime.Parse(txtTAISHO_DATE.Value).AddMonths(-11), "yyyy/MM")
                sql.Append("    AND FORMAT(CANCEL_DATE,'yyyy/MM') >= @CANCEL_FROM AND FORMAT(CANCEL_DATE,'yyyy/MM') <= @TAISHO_DATE")
            ElseIf Tdate = "年別" Then
                ' 年別 runs from January of the entered year up to the current month when that year
                ' is this year, and otherwise up to the target month. Any other Tdate adds no
                ' window and counts every cancellation on record.
                If txtTAISHO_DATE.Text = DateTime.Now.Year.ToString Then
                    cancelFrom = DateTime.Now.Year & "/01"
                    cancelTo = Format(Date.Now.Date, "yyyy/MM")
                    sql.Append("    AND FORMAT(CANCEL_DATE,'yyyy/MM') >= @CANCEL_FROM AND FORMAT(CANCEL_DATE,'yyyy/MM') <= @CANCEL_TO")
                Else
                    cancelFrom = Format(txtTAISHO_DATE.Value, "yyyy/01")
                    sql.Append("    AND FORMAT(CANCEL_DATE,'yyyy/MM') >= @CANCEL_FROM AND FORMAT(CANCEL_DATE,'yyyy/MM') <= @TAISHO_DATE")
                End If
            End If
            ' Only rooms with DFG = 0 are counted.
            sql.Append("  WHERE a.DFG = " & 0)
            If kbn = "物件別" And String.IsNullOrWhiteSpace(txtTAISHO_NO.Text) = False Then
                sql.Append("    AND a.BUKKEN_ID = @TAISHO_ID")
            ElseIf kbn = "家主別" And String.IsNullOrWhiteSpace(txtTAISHO_NO.Text) = False Then
                sql.Append("    AND a.OWNER_ID = @TAISHO_ID")
            End If
            sql.Append(" GROUP BY a.ROOM_ID ")
            sql.Append(") a")

            Dim dtParam As DataTable = CreateParamDataTable()
            If String.IsNullOrWhiteSpace(txtTAISHO_NO.Text) = False Then
                AddParamDataTable(dtParam, "@TAISHO_ID", SqlDbType.Int, lblTAISHO_ID.Text)
            End If
            AddParamDataTable(dtParam, "@TAISHO_DATE", SqlDbType.VarChar, Format(txtTAISHO_DATE.Value, "yyyy/MM"))
            ' The window parameters are bound only when set; @CANCEL_TO exists only in the
            ' current-year case.
            If cancelFrom IsNot Nothing Then
                AddParamDataTable(dtParam, "@CANCEL_FROM", SqlDbType.VarChar, cancelFrom)
            End If
            If cancelTo IsNot Nothing Then
                AddParamDataTable(dtParam, "@CANCEL_TO", SqlDbType.VarChar, cancelTo)
            End If

            Cursor.Current = Cursors.WaitCursor
            Dim dtOyako_List As DataTable = GetDataTable(sql.ToString, dtParam)
            log.Info(mdlCommandTextWithParameters)
            ' An aggregate without GROUP BY returns one row even when no room matches, with ROOM 0
            ' and CANCEL null. The ROOM = 0 test below is therefore what prevents a division by
            ' zero.
            If dtOyako_List.Rows.Count = 0 Then
                KaiyakuRitsu = 0
            ElseIf dtOyako_List.Rows(0).Item("ROOM") = 0 Then
                KaiyakuRitsu = 0
            Else
                ' For example, 3 cancellations over 8 rooms gives 37.5, rounded away from zero to
                ' a whole number, so 37.5 becomes 38, and 1 over 8 (12.5) becomes 13.
                KaiyakuRitsu = Math.Round((dtOyako_List.Rows(0).Item("CANCEL") / dtOyako_List.Rows(0).Item("ROOM")) * 100, 0, MidpointRounding.AwayFromZero)
            End If

            strMsg = dtOyako_List.Rows.Count & "件取得"
            ' The rate is returned whether or not the operation log is written.
            If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, strMsg)) = False Then
                Return KaiyakuRitsu
            End If
            Cursor.Current = Cursors.Default

            Return KaiyakuRitsu

        Catch ex As Exception
            ' Returns -1 unless the rate was already computed before the failure.
            userMsg.DispMsg("E0028", _strDefaultFormText, "解約率の取得")
            log.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
            Return KaiyakuRitsu
        End Try

    End Function

End Class
