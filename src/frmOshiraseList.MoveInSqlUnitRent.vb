' Builds the SQL that counts contracted rooms and parking per billing month, works out an average
' rent per room, and shows the vacant-room count with a colour band. All three read the same form
' controls: cmbDATE_KBN chooses monthly ("月別") or yearly ("年別") periods, cmbTAISHO_KBN chooses
' property ("物件別") or owner ("家主別") scope, and a non-blank txtTAISHO_NO adds an @TAISHO_ID filter.
' MakeSQL_Nyukyo only returns a StringBuilder that may reference @TAISHO_ID, so its caller must
' bind that parameter. getYachin_Tanka runs its own query and returns -1 as its failure value.
' Yachin_Tanka and EmptyRoom_Count write the results to labels and report success as a Boolean.
Option Strict Off
Option Explicit On

Imports System.Text
Imports log4net
Imports System.Reflection

Partial Public Class frmOshiraseList
    Inherits System.Windows.Forms.Form


    ''' <param name="strTaishoDate">対象日付</param>
    Private Function MakeSQL_Nyukyo(ByVal strTaishoDate As String, ByVal intKbn As Integer, ByVal i As Integer)

        ' With no declared return type and Option Strict Off, this returns the StringBuilder
        ' itself as Object. intKbn 1 filters contracts by BUKKEN_ID, intKbn 2 joins T_ROOM and
        ' filters by OWNER_ID, and any other value yields an empty builder. strTaishoDate is
        ' spliced in unquoted, both as the DATE column and in every comparison, so the caller must
        ' pass it as a ready SQL expression in the format of the chosen period. i offsets the year
        ' in yearly mode.
        Dim SQL As New StringBuilder

        ' Both branches produce the same column shape: ROOM, PARK and DATE. They differ only in
        ' how a contract is tied to the search target.
        If intKbn = 1 Then

            ' COUNT skips NULLs. A grouped row adds to ROOM only when the d join matched and to
            ' PARK only when the e join matched.
            SQL.Append("SELECT COUNT(ROOM) AS ROOM, COUNT(PARK) AS PARK, " & strTaishoDate & " AS DATE ")
            SQL.Append("FROM (")
            SQL.Append("  SELECT")
            SQL.Append("     d.KEIYAKU_ID AS ROOM, e.KEIYAKU_ID AS PARK, FORMAT(SEIKYU_MONTH,'yyyy/MM') AS DATE")
            SQL.Append("    FROM")
            SQL.Append("     M_NYUKIN_ITEM a ")
            SQL.Append("   INNER JOIN")
            SQL.Append("     T_SEIKYUM b ON a.NYUKIN_ITEM = b.NYUKIN_ITEM ")
            SQL.Append("   INNER JOIN")
            SQL.Append("     T_SEIKYU c ON b.SEIKYU_ID = c.SEIKYU_ID")
            ' Monthly mode keeps only billings for the target month. Yearly mode keeps a
            ' January-to-December range of months.
            If cmbDATE_KBN.Text = "月別" Then
                SQL.Append("      AND FORMAT(SEIKYU_MONTH,'yyyy/MM') = " & strTaishoDate)
            ElseIf cmbDATE_KBN.Text = "年別" Then
                ' For the current year at offset 0, the range stops at the current month, so
                ' months not yet billed are left out. Otherwise the full year of the entered date
                ' shifted by i is used, so i = -1 covers January to December of the previous year.
                ' txtTAISHO_DATE.Value must parse with Date.Parse.
                If txtTAISHO_DATE.Text = Date.Now.Year.ToString And i = 0 Then
                    SQL.Append("      AND FORMAT(SEIKYU_MONTH,'yyyy/MM') <= '" & Format(Date.Now.Date, "yyyy/MM") & "' AND FORMAT(SEIKYU_MONTH,'yyyy/MM') >= '" & Date.Now.Year & "/01'")
                Else
                    SQL.Append("      AND FORMAT(SEIKYU_MONTH,'yyyy/MM') <= '" & Date.Parse(CType(txtTAISHO_DATE.Value, String)).AddYears(i).Year & "/12'")
                    SQL.Append("      AND FORMAT(SEIKYU_MONTH,'yyyy/MM') >= '" & Date.Parse(CType(txtTAISHO_DATE.Value, String)).AddYears(i).Year & "/01'")
                End If
            End If
            SQL.Append("    LEFT JOIN")
            ' ROW_NUMBER numbers each contract's rows from the highest KY_SEQ down, and the later
            ' rank1 = 1 filter keeps only the latest sequence of each contract.
            SQL.Append("     (SELECT * FROM (SELECT KEIYAKU_ID, KY_SEQ, ROW_NUMBER() OVER(PARTITION BY KEIYAKU_ID ORDER BY KY_SEQ DESC) rank1 FROM T_KEIYAKU")
            If cmbDATE_KBN.Text = "月別" Then
                ' A contract qualifies when its period spans the target and its DFG equals
                ' DFG.使用中. Yearly mode compares only the year part.
                SQL.Append("     WHERE FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM') <= " & strTaishoDate & " AND " & "FORMAT(KEIYAKU_KIKAN_TO,'yyyy/MM') >= " & strTaishoDate & " AND DFG = " & DFG.使用中)
            ElseIf cmbDATE_KBN.Text = "年別" Then
                SQL.Append("     WHERE FORMAT(KEIYAKU_KIKAN_FROM,'yyyy') <= " & strTaishoDate & " AND " & "FORMAT(KEIYAKU_KIKAN_TO,'yyyy') >= " & strTaishoDate & " AND DFG = " & DFG.使用中)
            End If
            ' This condition must appear exactly when the caller binds @TAISHO_ID. Otherwise the
            ' query references an undeclared parameter.
            If Not String.IsNullOrWhiteSpace(txtTAISHO_NO.Text) Then
                SQL.Append("    AND BUKKEN_ID = @TAISHO_ID")
            End If
            If cmbDATE_KBN.Text = "月別" Then
                ' Drops any contract with a cancellation dated in or before the target period,
                ' even when the contract period itself still spans it.
                SQL.Append("     ) SUB WHERE KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL WHERE FORMAT(CANCEL_DATE,'yyyy/MM') <= " & strTaishoDate & ") AND rank1 = 1")
            ElseIf cmbDATE_KBN.Text = "年別" Then
                SQL.Append("     ) SUB WHERE KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL WHERE FORMAT(CANCEL_DATE,'yyyy') <= " & strTaishoDate & ") AND rank1 = 1")
            End If
            ' The CLASS_KBN test splits billing headers: those not equal to 120 can match d and
            ' fill ROOM, and those equal to 120 can match e and fill PARK.
            SQL.Append("     ) d ON c.KEIYAKU_ID = d.KEIYAKU_ID AND CLASS_KBN <> 120 ")
            SQL.Append("    LEFT JOIN")
            ' Same latest-sequence, active-period and cancellation filter as d, repeated so the
            ' CLASS_KBN = 120 join sees the same contract set.
            SQL.Append("     (SELECT * FROM (SELECT KEIYAKU_ID, KY_SEQ, ROW_NUMBER() OVER(PARTITION BY KEIYAKU_ID ORDER BY KY_SEQ DESC) rank1 FROM T_KEIYAKU")
            If cmbDATE_KBN.Text = "月別" Then
                SQL.Append("     WHERE FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM') <= " & strTaishoDate & " AND " & "FORMAT(KEIYAKU_KIKAN_TO,'yyyy/MM') >= " & strTaishoDate & " AND DFG = " & DFG.使用中)
            ElseIf cmbDATE_KBN.Text = "年別" Then
                SQL.Append("     WHERE FORMAT(KEIYAKU_KIKAN_FROM,'yyyy') <= " & strTaishoDate & " AND " & "FORMAT(KEIYAKU_KIKAN_TO,'yyyy') >= " & strTaishoDate & " AND DFG = " & DFG.使用中)
            End If
            If Not String.IsNullOrWhiteSpace(txtTAISHO_NO.Text) Then
                SQL.Append("    AND BUKKEN_ID = @TAISHO_ID")
            End If
            If cmbDATE_KBN.Text = "月別" Then
                SQL.Append("     ) SUB WHERE KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL WHERE FORMAT(CANCEL_DATE,'yyyy/MM') <= " & strTaishoDate & ") AND rank1 = 1")
            ElseIf cmbDATE_KBN.Text = "年別" Then
                SQL.Append("     ) SUB WHERE KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL WHERE FORMAT(CANCEL_DATE,'yyyy') <= " & strTaishoDate & ") AND rank1 = 1")
            End If
            SQL.Append("     ) e ON c.KEIYAKU_ID = e.KEIYAKU_ID AND CLASS_KBN = 120 ")
            ' Grouping by both contract columns and month collapses a contract's several billing
            ' detail lines into one row, so it counts once per month.
            SQL.Append("   GROUP BY d.KEIYAKU_ID, e.KEIYAKU_ID, SEIKYU_MONTH")
            SQL.Append(") a ")

        ElseIf intKbn = 2 Then

            SQL.Append("SELECT COUNT(ROOM) AS ROOM, COUNT(PARK) AS PARK, " & strTaishoDate & " AS DATE ")
            SQL.Append("FROM (")
            SQL.Append("  SELECT")
            SQL.Append("     d.KEIYAKU_ID AS ROOM, e.KEIYAKU_ID AS PARK, FORMAT(SEIKYU_MONTH,'yyyy/MM') AS DATE")
            SQL.Append("    FROM")
            SQL.Append("     M_NYUKIN_ITEM a ") '--------------入金項目マスタ
            SQL.Append("   INNER JOIN")
            SQL.Append("     T_SEIKYUM b ON a.NYUKIN_ITEM = b.NYUKIN_ITEM ") '--------請求明細データ
            SQL.Append("   INNER JOIN")
            SQL.Append("     T_SEIKYU c ON b.SEIKYU_ID = c.SEIKYU_ID") '-----------請求ヘッダーデータ

            If cmbDATE_KBN.Text = "月別" Then
                SQL.Append("      AND FORMAT(SEIKYU_MONTH,'yyyy/MM') = " & strTaishoDate)
            ElseIf cmbDATE_KBN.Text = "年別" Then
                If txtTAISHO_DATE.Text = Date.Now.Year.ToString And i = 0 Then
                    SQL.Append("      AND FORMAT(SEIKYU_MONTH,'yyyy/MM') <= '" & Format(Date.Now.Date, "yyyy/MM") & "' AND FORMAT(SEIKYU_MONTH,'yyyy/MM') >= '" & Date.Now.Year & "/01'")
                Else
                    SQL.Append("      AND FORMAT(SEIKYU_MONTH,'yyyy/MM') <= '" & Date.Parse(CType(txtTAISHO_DATE.Value, String)).AddYears(i).Year & "/12'")
                    SQL.Append("      AND FORMAT(SEIKYU_MONTH,'yyyy/MM') >= '" & Date.Parse(CType(txtTAISHO_DATE.Value, String)).AddYears(i).Year & "/01'")
                End If
            End If
            SQL.Append("    LEFT JOIN")
            ' Owner scope needs T_ROOM because OWNER_ID is filtered there. The DFG test is
            ' therefore qualified as a.DFG to avoid ambiguity with T_ROOM.
            SQL.Append("     (SELECT * FROM (SELECT KEIYAKU_ID, KY_SEQ, ROW_NUMBER() OVER(PARTITION BY KEIYAKU_ID ORDER BY KY_SEQ DESC) rank1 FROM T_KEIYAKU a") '----部屋ケース 
            SQL.Append("   INNER JOIN T_ROOM b ON a.BUKKEN_ID = b.BUKKEN_ID AND a.ROOM_ID = b.ROOM_ID")
            If cmbDATE_KBN.Text = "月別" Then
                SQL.Append("     WHERE FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM') <= " & strTaishoDate & " AND " & "FORMAT(KEIYAKU_KIKAN_TO,'yyyy/MM') >= " & strTaishoDate & " AND a.DFG = " & DFG.使用中)
            ElseIf cmbDATE_KBN.Text = "年別" Then
                SQL.Append("     WHERE FORMAT(KEIYAKU_KIKAN_FROM,'yyyy') <= " & strTaishoDate & " AND " & "FORMAT(KEIYAKU_KIKAN_TO,'yyyy') >= " & strTaishoDate & " AND a.DFG = " & DFG.使用中)
            End If
            If Not String.IsNullOrWhiteSpace(txtTAISHO_NO.Text) Then
                ' Unlike intKbn 1, the bound @TAISHO_ID is compared with OWNER_ID, so the caller's
                ' value must be an owner identifier in this mode.
                SQL.Append("    AND OWNER_ID = @TAISHO_ID")
            End If
            If cmbDATE_KBN.Text = "月別" Then
                SQL.Append("     ) SUB WHERE KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL WHERE FORMAT(CANCEL_DATE,'yyyy/MM') <= " & strTaishoDate & ") AND rank1 = 1")
            ElseIf cmbDATE_KBN.Text = "年別" Then
                SQL.Append("     ) SUB WHERE KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL WHERE FORMAT(CANCEL_DATE,'yyyy') <= " & strTaishoDate & ") AND rank1 = 1")
            End If
            SQL.Append("     ) d ON c.KEIYAKU_ID = d.KEIYAKU_ID AND CLASS_KBN <> 120 ")
            SQL.Append("    LEFT JOIN")
            ' Mirrors the room subquery for the CLASS_KBN = 120 join, including the same owner
            ' filter.
            SQL.Append("     (SELECT * FROM (SELECT KEIYAKU_ID, KY_SEQ, ROW_NUMBER() OVER(PARTITION BY KEIYAKU_ID ORDER BY KY_SEQ DESC) rank1 FROM T_KEIYAKU a") '----駐車場ケース
            SQL.Append("   INNER JOIN T_ROOM b ON a.BUKKEN_ID = b.BUKKEN_ID AND a.ROOM_ID = b.ROOM_ID")
            If cmbDATE_KBN.Text = "月別" Then
                SQL.Append("     WHERE FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM') <= " & strTaishoDate & " AND " & "FORMAT(KEIYAKU_KIKAN_TO,'yyyy/MM') >= " & strTaishoDate & " AND a.DFG = " & DFG.使用中)
            ElseIf cmbDATE_KBN.Text = "年別" Then
                SQL.Append("     WHERE FORMAT(KEIYAKU_KIKAN_FROM,'yyyy') <= " & strTaishoDate & " AND " & "FORMAT(KEIYAKU_KIKAN_TO,'yyyy') >= " & strTaishoDate & " AND a.DFG = " & DFG.使用中)
            End If
            If Not String.IsNullOrWhiteSpace(txtTAISHO_NO.Text) Then
                SQL.Append("    AND OWNER_ID = @TAISHO_ID")
            End If
            If cmbDATE_KBN.Text = "月別" Then
                SQL.Append("     ) SUB WHERE KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL WHERE FORMAT(CANCEL_DATE,'yyyy/MM') <= " & strTaishoDate & ") AND rank1 = 1")
            ElseIf cmbDATE_KBN.Text = "年別" Then
                SQL.Append("     ) SUB WHERE KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL WHERE FORMAT(CANCEL_DATE,'yyyy') <= " & strTaishoDate & ") AND rank1 = 1")
            End If
            SQL.Append("     ) e ON c.KEIYAKU_ID = e.KEIYAKU_ID AND CLASS_KBN = 120 ")
            SQL.Append("   GROUP BY d.KEIYAKU_ID, e.KEIYAKU_ID, SEIKYU_MONTH")
            SQL.Append(") a ")

        End If

        ' The caller receives the builder and must convert it with ToString before running it.
        Return SQL

    End Function

    ''' <summary>
    ''' 家賃単価を求める
    ''' </summary>
    Private Function Yachin_Tanka() As Boolean
        ' getYachin_Tanka signals failure with -1. In that case the label keeps its previous text
        ' and False is returned.
        Dim intYachin_Tanka As Integer = getYachin_Tanka(cmbTAISHO_KBN.Text, cmbDATE_KBN.Text)
        If intYachin_Tanka <> -1 Then
            ' "#,0" adds thousands separators, so 85000 displays as "85,000円/人".
            lblYachin_Tanka.Text = Format(intYachin_Tanka, "#,0") & "円/人"
            Return True
        Else
            Return False
        End If
    End Function

    Public Function getYachin_Tanka(kbn As String, Tdate As String) As Integer
        Dim c As New CommonMsg
        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        ' -1 stays in place only when an exception occurs before the average is assigned. A
        ' successful empty result yields 0 instead.
        Dim Yachin_Tanka As Integer = -1

        Try
            Dim cfmt As New CommonFormat

            Dim r As String

            Dim sql As New StringBuilder

            If kbn = "物件別" Then
                sql.Append("SELECT SUM(YACHIN) AS YACHIN, ROOM_ID")
                sql.Append("  FROM (")
                ' The rent join is a LEFT JOIN, so a room without a matching rent line still
                ' yields one row with YACHIN 0. That row lowers the average rather than being
                ' dropped.
                sql.Append("     SELECT ISNULL(SEIKYU_GAKU,0) + ISNULL(TAX_GAKU,0) AS YACHIN, a.ROOM_ID")
                sql.Append("       FROM (SELECT * FROM T_KEIYAKU")
                sql.Append("      WHERE DFG = " & CType(DFG.使用中, Integer))
                If Not String.IsNullOrWhiteSpace(txtTAISHO_NO.Text) Then
                    sql.Append("     AND BUKKEN_ID = @TAISHO_ID")
                End If
                If Tdate = "月別" Then
                    sql.Append("      AND FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM') <= @TAISHO_DATE AND FORMAT(KEIYAKU_KIKAN_TO,'yyyy/MM') >= @TAISHO_DATE")
                ElseIf Tdate = "年別" Then
                    sql.Append("      AND FORMAT(KEIYAKU_KIKAN_FROM,'yyyy') <= @TAISHO_DATE AND FORMAT(KEIYAKU_KIKAN_TO,'yyyy') >= @TAISHO_DATE")
                End If
                sql.Append("        AND KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL")
                If Tdate = "月別" Then
                    sql.Append("    WHERE FORMAT(CANCEL_DATE,'yyyy/MM') <= @TAISHO_DATE)")
                ElseIf Tdate = "年別" Then
                    sql.Append("    WHERE FORMAT(CANCEL_DATE,'yyyy') <= @TAISHO_DATE)")
                End If
                ' Keeps only the row with no higher KY_SEQ for the same contract, the same
                ' latest-sequence rule that MakeSQL_Nyukyo applies with ROW_NUMBER.
                sql.Append("        AND NOT EXISTS(")
                sql.Append("            SELECT 1 FROM T_KEIYAKU AS SUB")
                sql.Append("             WHERE T_KEIYAKU.KEIYAKU_ID = SUB.KEIYAKU_ID")
                sql.Append("               AND T_KEIYAKU.KY_SEQ < SUB.KY_SEQ)")
                sql.Append("      ) a")
                ' Only billing lines of NyukinClass.賃料 whose NYUKIN_ITEM is in the strNyukinItemT
                ' list contribute to YACHIN. That list is inserted verbatim into the IN clause.
                sql.Append("      LEFT JOIN T_KEIYAKU_SEIKYU b ON a.KEIYAKU_ID = b.KEIYAKU_ID AND a.KY_SEQ = b.KY_SEQ AND NYUKIN_CLASS = " & CType(NyukinClass.賃料, Integer) & " AND NYUKIN_ITEM IN (" & strNyukinItemT & ")")
                sql.Append("      INNER JOIN T_ROOM c ON a.BUKKEN_ID = c.BUKKEN_ID AND a.ROOM_ID = c.ROOM_ID")
                ' Keeps rooms with no ownership end date or an end date at or after the target.
                sql.Append("        AND (c.OWN_END_DATE IS NULL OR FORMAT(c.OWN_END_DATE,'yyyy/MM') >= @TAISHO_DATE )")
                sql.Append("        AND c.ROOM_CLASS_ID IN ( ")
                sql.Append("          SELECT ROOM_CLASS_ID FROM M_ROOM_CLASS ")
                ' Restricts rooms to classes whose kind is below the RoomClass.用途_駐車場 value and
                ' whose class row is in use.
                sql.Append("          WHERE ROOM_CLASS_KIND < " & CType(RoomClass.用途_駐車場, Integer))
                sql.Append("            AND DFG = " & CType(DFG.使用中, Integer) & ")")
                ' The inner grouping merges rows with identical room and amounts. The outer SUM
                ' then gives one total per ROOM_ID, so dt has one row per room.
                sql.Append("     GROUP BY a.ROOM_ID, SEIKYU_GAKU, TAX_GAKU) Sub")
                sql.Append(" GROUP BY ROOM_ID")

            ElseIf kbn = "家主別" Then

                sql.Append("SELECT SUM(YACHIN) AS YACHIN, ROOM_ID")
                sql.Append("  FROM (")
                sql.Append("     SELECT ISNULL(SEIKYU_GAKU,0) + ISNULL(TAX_GAKU,0) AS YACHIN, a.ROOM_ID")
                sql.Append("       FROM (SELECT * FROM T_KEIYAKU")
                sql.Append("      WHERE DFG = " & CType(DFG.使用中, Integer))
                If Tdate = "月別" Then
                    sql.Append("      AND FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM') <= @TAISHO_DATE AND FORMAT(KEIYAKU_KIKAN_TO,'yyyy/MM') >= @TAISHO_DATE")
                ElseIf Tdate = "年別" Then
                    sql.Append("      AND FORMAT(KEIYAKU_KIKAN_FROM,'yyyy') <= @TAISHO_DATE AND FORMAT(KEIYAKU_KIKAN_TO,'yyyy') >= @TAISHO_DATE")
                End If
                sql.Append("        AND KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL")
                If Tdate = "月別" Then
                    sql.Append("    WHERE FORMAT(CANCEL_DATE,'yyyy/MM') <= @TAISHO_DATE)")
                ElseIf Tdate = "年別" Then
                    sql.Append("    WHERE FORMAT(CANCEL_DATE,'yyyy') <= @TAISHO_DATE)")
                End If
                sql.Append("        AND NOT EXISTS(")
                sql.Append("            SELECT 1 FROM T_KEIYAKU AS SUB")
                sql.Append("             WHERE T_KEIYAKU.KEIYAKU_ID = SUB.KEIYAKU_ID")
                sql.Append("               AND T_KEIYAKU.KY_SEQ < SUB.KY_SEQ)")
                sql.Append("      ) a")
                ' Same statement as the property branch, except the rent class is written as the
                ' literal 2 and the target filter moves onto the T_ROOM join.
                sql.Append("      LEFT JOIN T_KEIYAKU_SEIKYU b ON a.KEIYAKU_ID = b.KEIYAKU_ID AND a.KY_SEQ = b.KY_SEQ AND NYUKIN_CLASS = 2 AND NYUKIN_ITEM IN (" & strNyukinItemT & ")")
                sql.Append("      INNER JOIN T_ROOM c ON a.BUKKEN_ID = c.BUKKEN_ID AND a.ROOM_ID = c.ROOM_ID")
                ' Placing OWNER_ID in the INNER JOIN condition drops rooms of other owners just as
                ' a WHERE clause would.
                If Not String.IsNullOrWhiteSpace(txtTAISHO_NO.Text) Then
                    sql.Append("     AND OWNER_ID = @TAISHO_ID")
                End If
                sql.Append("        AND (c.OWN_END_DATE IS NULL OR FORMAT(c.OWN_END_DATE,'yyyy/MM') >= @TAISHO_DATE )")
                sql.Append("        AND c.ROOM_CLASS_ID IN ( ")
                sql.Append("          SELECT ROOM_CLASS_ID FROM M_ROOM_CLASS ")
                sql.Append("          WHERE ROOM_CLASS_KIND < " & CType(RoomClass.用途_駐車場, Integer))
                sql.Append("            AND DFG = " & CType(DFG.使用中, Integer) & ")")
                sql.Append("     GROUP BY a.ROOM_ID, SEIKYU_GAKU, TAX_GAKU) SUB")
                sql.Append(" GROUP BY ROOM_ID")

            End If

            ' @TAISHO_ID is bound only under the same non-blank test that added it to the SQL. Its
            ' value comes from lblTAISHO_ID, not from the text box.
            Dim prmData As DataTable = CreateParamDataTable()
            If Not String.IsNullOrWhiteSpace(txtTAISHO_NO.Text) Then
                AddParamDataTable(prmData, "@TAISHO_ID", SqlDbType.Int, lblTAISHO_ID.Text)
            End If
            ' The date parameter is rendered as "yyyy/MM" in monthly mode and "yyyy" otherwise, to
            ' match the FORMAT patterns chosen above.
            AddParamDataTable(prmData, "@TAISHO_DATE", SqlDbType.VarChar, IIf(Tdate = "月別", Format(txtTAISHO_DATE.Value, "yyyy/MM"), Format(txtTAISHO_DATE.Value, "yyyy")))

            Cursor.Current = Cursors.WaitCursor

            Dim dt As DataTable = GetDataTable(sql.ToString(), prmData)

            logger.Info(CommonMdl.mdlCommandTextWithParameters)

            ' The mean is the summed YACHIN divided by the number of room rows. With 60000, 70000
            ' and 0, that is 130000 / 3 = 43333.33, which the implicit conversion to Integer
            ' rounds to 43333.
            If dt.Rows.Count = 0 Then
                Yachin_Tanka = 0
            Else
                Yachin_Tanka = dt.Compute("Sum(YACHIN)", Nothing) / dt.Rows.Count
            End If

            ' The operation log records the number of room rows fetched.
            r = dt.Rows.Count & "件取得"

            ' The computed value is returned whether or not the log write succeeds. Only the path
            ' below resets the cursor.
            If Not (FuncOperationLog(CreateOperationLog(OutputLogKbn.検索, _strDefaultFormText, r))) Then
                Return Yachin_Tanka
            End If

            Cursor.Current = Cursors.Default
            Return Yachin_Tanka

        Catch ex As Exception

            ' Shows message E0028, logs the stack trace and returns whatever value is held. That
            ' is -1 if the failure came before the average was computed.
            c.DispMsg("E0028", _strDefaultFormText, "家賃単価の取得", "", "", "", "")
            logger.Error(ex.StackTrace)

            Cursor.Current = Cursors.Default
            Return Yachin_Tanka
        End Try

    End Function

    ''' <summary>
    ''' 空室数を求める
    ''' </summary>
    ''' <remarks>
    ''' 色分け機能あり
    ''' </remarks>
    Private Function EmptyRoom_Count(Optional ByVal altL As String = Nothing, Optional ByVal altH As String = Nothing) As Boolean
        ' Only monthly mode queries the count. Yearly mode shows "-", and any other combo text
        ' falls through to the default False.
        If cmbDATE_KBN.Text = "月別" Then
            Dim EmptyRoom As Integer = getEmptyRoom_Count(cmbTAISHO_KBN.Text)
            If EmptyRoom <> -1 Then
                lblEmptyRoom_Count.Text = EmptyRoom & "部屋"
                ' altL and altH are numeric strings. "-1" in either one, or Nothing or "" in
                ' either one, falls back to the single sCompanyInfo.EmptyCountl threshold. VB
                ' compares Nothing as an empty string, so Nothing passes this test and is caught
                ' by the next one.
                If altL <> "-1" And altH <> "-1" Then
                    If (altL IsNot Nothing) And (altL <> "") And (altH IsNot Nothing) And (altH <> "") Then
                        ' With both thresholds given, a count at or below altL is blue, a count at
                        ' or above altH is pink, and anything between is white. For altL "2" and
                        ' altH "5", counts 1, 3 and 5 give blue, white and pink. A non-numeric
                        ' value makes Integer.Parse throw.
                        If Integer.Parse(altL) >= EmptyRoom Then
                            lblEmptyRoom_Count.BackColor = Color.LightSkyBlue
                        ElseIf Integer.Parse(altH) <= EmptyRoom Then
                            lblEmptyRoom_Count.BackColor = Color.LightPink
                        Else
                            lblEmptyRoom_Count.BackColor = Color.White
                        End If
                    Else
                        ' With one threshold the two tests cover every count. A count at or below
                        ' EmptyCountl is blue and any larger count is pink, so for EmptyCountl 3,
                        ' counts 3 and 4 give blue and pink. EmptyCountl of -1 means no colouring.
                        If sCompanyInfo.EmptyCountl <> -1 Then
                            If sCompanyInfo.EmptyCountl >= EmptyRoom Then
                                lblEmptyRoom_Count.BackColor = Color.LightSkyBlue
                            ElseIf sCompanyInfo.EmptyCountl <= EmptyRoom Then
                                lblEmptyRoom_Count.BackColor = Color.LightPink
                            Else
                                lblEmptyRoom_Count.BackColor = Color.White
                            End If
                        Else
                            lblEmptyRoom_Count.BackColor = Color.White
                        End If
                    End If
                Else
                    ' Same single-threshold colouring as above, used when a caller passes "-1" for
                    ' either threshold.
                    If sCompanyInfo.EmptyCountl <> -1 Then
                        If sCompanyInfo.EmptyCountl >= EmptyRoom Then
                            lblEmptyRoom_Count.BackColor = Color.LightSkyBlue
                        ElseIf sCompanyInfo.EmptyCountl <= EmptyRoom Then
                            lblEmptyRoom_Count.BackColor = Color.LightPink
                        Else
                            lblEmptyRoom_Count.BackColor = Color.White
                        End If
                    Else
                        lblEmptyRoom_Count.BackColor = Color.White
                    End If
                End If
                ' True is returned once the count text is set, whichever colour was chosen.
                Return True
            Else
                Return False
            End If
        ElseIf cmbDATE_KBN.Text = "年別" Then
            ' A vacant-room count is not shown for yearly periods, so the label gets a dash and
            ' the colour resets to white.
            lblEmptyRoom_Count.Text = "-"
            lblEmptyRoom_Count.BackColor = Color.White
            Return True
        End If
    End Function

End Class
