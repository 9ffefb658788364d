' Loads the header of a single bill into the contract payment detail form. It runs one
' parameterised SQL query that nets the bill's line totals against matching self-payment rows,
' then copies the first result row into the form's text boxes and labels. The key fields _Key,
' _keiyakuid, _seikyumonth and _seikyusaki must be set before getSeikyu is called. The True or
' False result tells the caller whether the header loaded; on failure the user has already seen an
' error message.
Imports System.Reflection
Imports System.Text
Imports REMS.CommonMsg
Imports log4net

Partial Public Class frmKeiyakuNyukinDetail
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True once the header controls are filled. Returns False when no row matches or when
    ''' any exception is raised, after showing E0022 or E0028.
    ''' </summary>
    Private Function getSeikyu() As Boolean

        ' The logger is named after the running method, so entries written here are tagged
        ' "getSeikyu".
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim cmf As New CommonFormat

        CommonMdl.CreateCustomLog(_log4netLogName)

        Try
            'SQL文記録用
            Dim sqlSb As New StringBuilder
            Dim paramDt As New DataTable
            Dim dt As New DataTable

            ' The outer SELECT regroups the UNION of the two inner branches by bill and sums their
            ' totals again, collapsing billed and deducted amounts into one net row.
            sqlSb.Append("SELECT")
            sqlSb.Append("  a.KEIYAKU_ID, ")
            sqlSb.Append("  BUKKEN_MEI, ")
            sqlSb.Append("  ROOM_NO, ")
            sqlSb.Append("  a.KYS_MEI, ")
            sqlSb.Append("  a.SKY_MEI, ")
            ' A null date becomes the string "0" rather than NULL, and the label assignments below
            ' turn "0" into an empty label.
            sqlSb.Append("  ISNULL(FORMAT(KEIYAKU_DATE, 'yyyy/MM/dd'), 0) AS KEIYAKU_DATE, ")
            sqlSb.Append("  ISNULL(FORMAT(KEIYAKU_KIKAN_FROM, 'yyyy/MM/dd'), 0) AS KEIYAKU_KIKAN_FROM, ")
            sqlSb.Append("  ISNULL(FORMAT(KEIYAKU_KIKAN_TO, 'yyyy/MM/dd'), 0) AS KEIYAKU_KIKAN_TO, ")
            sqlSb.Append("  ISNULL(FORMAT(CANCEL_DATE, 'yyyy/MM/dd'), 0) AS CANCEL_DATE, ")
            sqlSb.Append("  SEIKYU_MONTH, ")
            sqlSb.Append("  SEIKYU_DATE, ")
            ' Example: bill lines of 10,000 plus 1,000 tax give 11,000 in the first branch; a
            ' self-payment of 3,000 plus 300 tax gives -3,300 in the second; this outer SUM yields
            ' 7,700.
            sqlSb.Append("  SUM(SEIKYU_GAKU_TOTAL) AS SEIKYU_GAKU_TOTAL, ")
            sqlSb.Append("  SUM(NYUKIN_GAKU_TOTAL) AS NYUKIN_GAKU_TOTAL, ")
            sqlSb.Append("  a.SEIKYU_ID, ")
            sqlSb.Append("  a.UPDATETIME ")
            sqlSb.Append("FROM( ")
            ' The first branch sums each bill's detail amounts plus tax (null tax counts as 0) and
            ' the received amounts, per billing recipient.
            sqlSb.Append("SELECT")
            sqlSb.Append("  T_KEIYAKU.KEIYAKU_ID, ")
            sqlSb.Append("  BUKKEN_MEI, ")
            sqlSb.Append("  ROOM_NO, ")
            sqlSb.Append("  KYS.KYS_MEI AS KYS_MEI, ")
            sqlSb.Append("  SKY.KYS_MEI AS SKY_MEI, ")
            sqlSb.Append("  KEIYAKU_DATE, ")
            sqlSb.Append("  KEIYAKU_KIKAN_FROM, ")
            sqlSb.Append("  KEIYAKU_KIKAN_TO, ")
            sqlSb.Append("  CANCEL_DATE, ")
            sqlSb.Append("  SEIKYU_MONTH, ")
            sqlSb.Append("  SEIKYU_DATE, ")
            ' The inner SUM adds tax per detail line, so a line with no tax row still contributes
            ' its SEIKYU_GAKU.
            sqlSb.Append("  SUM(SEIKYU_GAKU + ISNULL(TAX_GAKU, 0)) AS SEIKYU_GAKU_TOTAL, ")
            sqlSb.Append("  SUM(NYUKIN_GAKU_TOTAL) AS NYUKIN_GAKU_TOTAL, ")
            sqlSb.Append("  T_SEIKYU.SEIKYU_ID, ")
            sqlSb.Append("  T_SEIKYU.UPDATETIME ")
            sqlSb.Append("FROM ")
            sqlSb.Append("  T_SEIKYU ")
            sqlSb.Append("    INNER JOIN T_SEIKYUM ON T_SEIKYU.SEIKYU_ID = T_SEIKYUM.SEIKYU_ID ")
            sqlSb.Append("    LEFT JOIN M_KYS AS SKY ON T_SEIKYUM.SEIKYUSAKI_ID = SKY.KYS_ID ")
            sqlSb.Append("    LEFT JOIN T_KEIYAKU ON T_SEIKYU.KEIYAKU_ID = T_KEIYAKU.KEIYAKU_ID AND T_SEIKYU.KY_SEQ = T_KEIYAKU.KY_SEQ")
            sqlSb.Append("    LEFT JOIN T_KEIYAKU_CANCEL ON T_SEIKYU.KEIYAKU_ID = T_KEIYAKU_CANCEL.KEIYAKU_ID AND T_KEIYAKU.KEIYAKU_ID = T_KEIYAKU_CANCEL.KEIYAKU_ID")
            sqlSb.Append("    LEFT JOIN T_BUKKEN ON T_KEIYAKU.BUKKEN_ID = T_BUKKEN.BUKKEN_ID ")
            sqlSb.Append("    LEFT JOIN T_ROOM   ON T_KEIYAKU.BUKKEN_ID = T_ROOM.BUKKEN_ID AND T_KEIYAKU.ROOM_ID = T_ROOM.ROOM_ID")
            sqlSb.Append("    LEFT JOIN M_KYS AS KYS ON T_KEIYAKU.KYS_ID = KYS.KYS_ID ")
            sqlSb.Append("WHERE ")
            sqlSb.Append("      T_SEIKYU.KEIYAKU_ID = @KEIYAKU_ID ")
            ' The month is compared as formatted text, so _seikyumonth must be in "yyyy/MM" form
            ' (four-digit year, slash, two-digit month) or nothing matches.
            sqlSb.Append("  AND FORMAT(T_SEIKYU.SEIKYU_MONTH,'yyyy/MM') = @SEIKYU_MONTH ")
            sqlSb.Append("  AND T_SEIKYUM.SEIKYUSAKI_ID = @SEIKYUSAKI_ID ")
            sqlSb.Append("GROUP BY   ")
            sqlSb.Append("  T_KEIYAKU.KEIYAKU_ID, ")
            sqlSb.Append("  BUKKEN_MEI, ")
            sqlSb.Append("  ROOM_NO, ")
            sqlSb.Append("  KYS.KYS_MEI, ")
            sqlSb.Append("  SKY.KYS_MEI, ")
            sqlSb.Append("  KEIYAKU_DATE, ")
            sqlSb.Append("  KEIYAKU_KIKAN_FROM, ")
            sqlSb.Append("  KEIYAKU_KIKAN_TO, ")
            sqlSb.Append("  CANCEL_DATE, ")
            sqlSb.Append("  SEIKYU_MONTH,")
            sqlSb.Append("  SEIKYU_DATE,")
            sqlSb.Append("  T_SEIKYU.SEIKYU_ID,")
            sqlSb.Append("  T_SEIKYU.UPDATETIME ")
            sqlSb.Append("UNION ")
            ' The second branch takes self-payment rows for the same contract, month and payee,
            ' with each amount negated so they reduce the billed total; NYUKIN_GAKU_TOTAL is 0
            ' here.
            sqlSb.Append("SELECT")
            sqlSb.Append("  T_KEIYAKU.KEIYAKU_ID, ")
            sqlSb.Append("  BUKKEN_MEI, ")
            sqlSb.Append("  ROOM_NO, ")
            sqlSb.Append("  KYS.KYS_MEI AS KYS_MEI, ")
            sqlSb.Append("  SKY.KYS_MEI AS SKY_MEI, ")
            sqlSb.Append("  KEIYAKU_DATE, ")
            sqlSb.Append("  KEIYAKU_KIKAN_FROM, ")
            sqlSb.Append("  KEIYAKU_KIKAN_TO, ")
            sqlSb.Append("  CANCEL_DATE, ")
            ' PAY_MONTH fills the SEIKYU_MONTH position; the result columns take their names from
            ' the first branch.
            sqlSb.Append("  PAY_MONTH, ")
            sqlSb.Append("  SEIKYU_DATE, ")
            sqlSb.Append("  - SUM(PAY_GAKU) - SUM(ISNULL(TAX_GAKU, 0)) AS SEIKYU_GAKU_TOTAL, ")
            sqlSb.Append("  0 AS NYUKIN_GAKU_TOTAL, ")
            sqlSb.Append("  T_SEIKYU.SEIKYU_ID, ")
            sqlSb.Append("  T_SEIKYU.UPDATETIME ")
            sqlSb.Append("FROM ")
            sqlSb.Append("  T_JISHA_PAY ")
            ' A self-payment row is tied to a bill only when contract, contract sequence and month
            ' all match the bill.
            sqlSb.Append("    INNER JOIN T_SEIKYU ON T_SEIKYU.KEIYAKU_ID = T_JISHA_PAY.KEIYAKU_ID AND T_SEIKYU.KY_SEQ = T_JISHA_PAY.KY_SEQ AND T_JISHA_PAY.PAY_MONTH = T_SEIKYU.SEIKYU_MONTH")
            sqlSb.Append("    LEFT JOIN M_KYS AS SKY ON T_JISHA_PAY.PAYEE_ID = SKY.KYS_ID ")
            sqlSb.Append("    LEFT JOIN T_KEIYAKU ON T_JISHA_PAY.KEIYAKU_ID = T_KEIYAKU.KEIYAKU_ID AND T_JISHA_PAY.KY_SEQ = T_KEIYAKU.KY_SEQ ")
            sqlSb.Append("    LEFT JOIN T_KEIYAKU_CANCEL ON T_JISHA_PAY.KEIYAKU_ID = T_KEIYAKU_CANCEL.KEIYAKU_ID AND T_KEIYAKU.KEIYAKU_ID = T_KEIYAKU_CANCEL.KEIYAKU_ID")
            sqlSb.Append("    LEFT JOIN T_BUKKEN ON T_KEIYAKU.BUKKEN_ID = T_BUKKEN.BUKKEN_ID ")
            sqlSb.Append("    LEFT JOIN T_ROOM   ON T_KEIYAKU.BUKKEN_ID = T_ROOM.BUKKEN_ID AND T_KEIYAKU.ROOM_ID = T_ROOM.ROOM_ID")
            sqlSb.Append("    LEFT JOIN M_KYS AS KYS ON T_KEIYAKU.KYS_ID = KYS.KYS_ID ")
            sqlSb.Append("WHERE ")
            sqlSb.Append("      T_JISHA_PAY.KEIYAKU_ID = @KEIYAKU_ID ")
            sqlSb.Append("  AND FORMAT(T_JISHA_PAY.PAY_MONTH,'yyyy/MM') = @SEIKYU_MONTH ")
            sqlSb.Append("  AND T_JISHA_PAY.PAYEE_ID = @SEIKYUSAKI_ID ")
            ' The payment kind, the deletion flag and the offset flag are fixed literals here, not
            ' parameters; only rows with kind 100, flag 0 and offset flag 0 are deducted.
            sqlSb.Append("  AND T_JISHA_PAY.PAY_KBN = " & CStr(100))
            sqlSb.Append("  AND T_JISHA_PAY.DFG = " & CStr(0))
            sqlSb.Append("  AND T_JISHA_PAY.SOUSAI_FLG = 0 ")
            sqlSb.Append("GROUP BY   ")
            sqlSb.Append("  T_KEIYAKU.KEIYAKU_ID, ")
            sqlSb.Append("  BUKKEN_MEI, ")
            sqlSb.Append("  ROOM_NO, ")
            sqlSb.Append("  KYS.KYS_MEI, ")
            sqlSb.Append("  SKY.KYS_MEI, ")
            sqlSb.Append("  KEIYAKU_DATE, ")
            sqlSb.Append("  KEIYAKU_KIKAN_FROM, ")
            sqlSb.Append("  KEIYAKU_KIKAN_TO, ")
            sqlSb.Append("  CANCEL_DATE, ")
            sqlSb.Append("  PAY_MONTH, ")
            sqlSb.Append("  SEIKYU_DATE,")
            sqlSb.Append("  T_SEIKYU.SEIKYU_ID,")
            sqlSb.Append("  T_SEIKYU.UPDATETIME ")
            ' Only the bill identified by @SEIKYU_ID is kept from the combined rows before the
            ' final grouping.
            sqlSb.Append(") a ")
            sqlSb.Append("WHERE ")
            sqlSb.Append("      a.SEIKYU_ID = @SEIKYU_ID ")
            sqlSb.Append("GROUP BY   ")
            sqlSb.Append("  a.KEIYAKU_ID, ")
            sqlSb.Append("  BUKKEN_MEI, ")
            sqlSb.Append("  ROOM_NO, ")
            sqlSb.Append("  a.KYS_MEI, ")
            sqlSb.Append("  a.SKY_MEI, ")
            sqlSb.Append("  KEIYAKU_DATE, ")
            sqlSb.Append("  KEIYAKU_KIKAN_FROM, ")
            sqlSb.Append("  KEIYAKU_KIKAN_TO, ")
            sqlSb.Append("  CANCEL_DATE, ")
            sqlSb.Append("  SEIKYU_MONTH, ")
            sqlSb.Append("  SEIKYU_DATE, ")
            sqlSb.Append("  a.SEIKYU_ID, ")
            sqlSb.Append("  a.KEIYAKU_ID, ")
            sqlSb.Append("  a.UPDATETIME ")

            ' Parameter names must match the placeholders in the SQL; @SEIKYU_MONTH is sent as
            ' VarChar to match the formatted-month comparison.
            paramDt = CreateParamDataTable()
            AddParamDataTable(paramDt, "@SEIKYU_ID", SqlDbType.Int, _Key)
            AddParamDataTable(paramDt, "@KEIYAKU_ID", SqlDbType.Int, _keiyakuid)
            AddParamDataTable(paramDt, "@SEIKYU_MONTH", SqlDbType.VarChar, _seikyumonth)
            AddParamDataTable(paramDt, "@SEIKYUSAKI_ID", SqlDbType.Int, _seikyusaki)
            dt = GetDataTable(sqlSb.ToString, paramDt)

            'コマンドテキストのログへの記録
            log.Info(CommonMdl.mdlCommandTextWithParameters)

            ' No matching row means the bill, contract, month and recipient do not line up; the
            ' form then shows E0022 and stops.
            If dt.Rows.Count = 0 Then
                '契約の情報が1件も取得できない場合
                comMsg.DispMsg("E0022", _strDefaultFormText, "契約情報", "", "", "", "")
                Return False
            End If

            ' Only the first row is read; the outer GROUP BY normally yields one row for a single
            ' SEIKYU_ID.
            txtKeiyaku_id.Text = dt.Rows(0)("KEIYAKU_ID").ToString
            txtSeikyu_id.Text = dt.Rows(0)("SEIKYU_ID")
            lblBukkenmei.Text = dt.Rows(0)("BUKKEN_MEI").ToString
            lblHeyabangou.Text = dt.Rows(0)("ROOM_NO").ToString
            lblKeiyakusha.Text = dt.Rows(0)("KYS_MEI").ToString
            lblSeikyusaki.Text = dt.Rows(0)("SKY_MEI").ToString
            ' IIf evaluates both branches, which is harmless here because each is only a column
            ' read.
            lblKeiyakubi.Text = IIf(dt.Rows(0)("KEIYAKU_DATE") = "0", "", dt.Rows(0)("KEIYAKU_DATE"))
            lblKeiyakukikanFrom.Text = IIf(dt.Rows(0)("KEIYAKU_KIKAN_FROM") = "0", "", dt.Rows(0)("KEIYAKU_KIKAN_FROM"))
            lblKeiyakukikanTo.Text = IIf(dt.Rows(0)("KEIYAKU_KIKAN_TO") = "0", "", dt.Rows(0)("KEIYAKU_KIKAN_TO"))
            lblKaiyakubi.Text = IIf(dt.Rows(0)("CANCEL_DATE") = "0", "", dt.Rows(0)("CANCEL_DATE"))
            ' SEIKYU_MONTH and SEIKYU_DATE come back as dates and are formatted for display here,
            ' unlike the contract dates, which the SQL already formatted.
            lblSeikyutsuki.Text = Format(dt.Rows(0)("SEIKYU_MONTH"), "yyyy/MM")
            lblSeikyuhi.Text = Format(dt.Rows(0)("SEIKYU_DATE"), "yyyy/MM/dd")
            ' seikyugoukei starts at 0. TryParse also leaves 0 when the total is DBNull, because
            ' that converts to an empty string.
            Dim seikyugoukei As Decimal = Decimal.Parse(CStr(0))
            Decimal.TryParse(dt.Rows(0)("SEIKYU_GAKU_TOTAL").ToString, seikyugoukei)
            ' "#,0" adds thousands separators and drops decimals, so 7700 is shown as "7,700".
            lblSeikyugoukei.Text = Format(seikyugoukei, "#,0")
            ' CDate raises an exception on a null UPDATETIME, which the Catch below handles. The
            ' value is kept on the form as text through CNGStringDateTime.
            txtUpdateTime.Text = cmf.CNGStringDateTime(CDate(dt.Rows(0)("UPDATETIME")))

            Return True

        Catch ex As Exception
            ' Any failure, whether in SQL, a missing column or a conversion, shows E0028 with the
            ' "請求情報表示" label, logs only the stack trace and returns False.
            comMsg.DispMsg("E0028", _strDefaultFormText, "請求情報表示", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

End Class
