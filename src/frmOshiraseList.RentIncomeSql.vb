Partial Public Class frmOshiraseList
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the text of a two-row income query for one target period and returns the
    ''' StringBuilder itself rather than a string. intKbn 1 narrows by a.BUKKEN_ID and intKbn 2 by
    ''' b.OWNER_ID. Any other value skips both branches and returns an empty builder. strTaishoDate
    ''' is pasted into the SQL as written, so it must already be a quoted literal in the same
    ''' yyyy/MM or yyyy shape that FORMAT produces for the selected mode.
    ''' </summary>
    Private Function MakeSQL_Chintai(ByVal strTaishoDate As String _
                                     , ByVal intKbn As Integer
                                     )
        ' Each appended fragment starts with spaces because the fragment before it ends without
        ' one; dropping that leading space would run keywords or values together.
        Dim sb As New System.Text.StringBuilder()

        '''''''''''''''''''''''''''''''''''''''''''''''''
        If (intKbn = 1) Then

            '''''''''''''''''''''''''''''''''''''''''''''''''
            sb.Append("SELECT ")
            ' Without GROUP BY, this aggregate yields exactly one row even when nothing matches,
            ' and then SUM returns NULL rather than 0. ISNULL inside SUM only treats NULL amounts
            ' as zero, so amounts 5000, NULL and 3000 give 8000.
            sb.Append("  1 AS KBN, SUM(ISNULL(NYUKIN_GAKU,0)) AS SHUNYU ")
            sb.Append("FROM")
            ' The caller must make sure cmbDATE_KBN holds one of these two texts. Any other text
            ' appends no derived table after FROM.
            If cmbDATE_KBN.Text = "月別" Then
                ' Removes contracts cancelled in or before the target period. The zero-padded
                ' yyyy/MM strings compare as text in the same order as the dates they come from.
                sb.Append("  (SELECT * FROM T_KEIYAKU WHERE KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL WHERE FORMAT(CANCEL_DATE,'yyyy/MM') <= " & strTaishoDate & ")) a")
            ElseIf cmbDATE_KBN.Text = "年別" Then
                sb.Append("  (SELECT * FROM T_KEIYAKU WHERE KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL WHERE FORMAT(CANCEL_DATE,'yyyy') <= " & strTaishoDate & ")) a")
            End If
            ' The room join only matters for the owner filter in the intKbn 2 branch; in this
            ' branch nothing reads b.
            sb.Append("  LEFT JOIN T_ROOM b ON a.BUKKEN_ID = b.BUKKEN_ID AND a.ROOM_ID = b.ROOM_ID")
            If cmbDATE_KBN.Text = "月別" Then
                ' The period test sits in the ON clause, so contracts with no billing in the
                ' period still survive this join, with NULL billing columns.
                sb.Append("  LEFT JOIN T_SEIKYU c ON a.KEIYAKU_ID = c.KEIYAKU_ID AND a.KY_SEQ = c.KY_SEQ AND FORMAT(SEIKYU_MONTH,'yyyy/MM') = " & strTaishoDate)
            ElseIf cmbDATE_KBN.Text = "年別" Then
                sb.Append("  LEFT JOIN T_SEIKYU c ON a.KEIYAKU_ID = c.KEIYAKU_ID AND a.KY_SEQ = c.KY_SEQ AND FORMAT(SEIKYU_MONTH,'yyyy') = " & strTaishoDate)
            End If
            ' strNyukinItemS goes inside IN (...) verbatim, so it must be a non-empty list of item
            ' codes that is valid SQL.
            sb.Append("  LEFT JOIN T_SEIKYUM d ON c.SEIKYU_ID = d.SEIKYU_ID AND NYUKIN_ITEM IN (" & strNyukinItemS & ")")
            ' This inner join drops every row where the detail join found nothing, because
            ' d.NYUKIN_ITEM is then NULL. Only detail lines for the listed items reach SUM.
            sb.Append(" INNER JOIN M_NYUKIN_ITEM e ON d.NYUKIN_ITEM = e.NYUKIN_ITEM")
            ' Concatenating the number 0 yields the text "a.DFG = 0", which keeps only contracts
            ' whose DFG is zero.
            sb.Append(" WHERE a.DFG = " & 0)
            If cmbDATE_KBN.Text = "月別" Then
                ' A contract counts when its period overlaps the target: its start period is not
                ' after the target and its end period is not before it.
                sb.Append("   AND FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM') <= " & strTaishoDate & " AND FORMAT(KEIYAKU_KIKAN_TO,'yyyy/MM') >= " & strTaishoDate)
            ElseIf cmbDATE_KBN.Text = "年別" Then
                sb.Append("   AND FORMAT(KEIYAKU_KIKAN_FROM,'yyyy') <= " & strTaishoDate & " AND FORMAT(KEIYAKU_KIKAN_TO,'yyyy') >= " & strTaishoDate)
            End If
            ' @TAISHO_ID is added to the text only when txtTAISHO_NO is non-blank. The code that
            ' runs this query has to supply that parameter under the same condition.
            If Not String.IsNullOrWhiteSpace(txtTAISHO_NO.Text) Then
                sb.Append("   AND a.BUKKEN_ID = @TAISHO_ID ")
            End If

            '''''''''''''''''''''''''''''''''''''''''''''''''
            sb.Append(" UNION ")

            '''''''''''''''''''''''''''''''''''''''''''''''''
            sb.Append("SELECT")
            ' The second row repeats the first query but picks detail lines by item class instead
            ' of by the strNyukinItemS list.
            sb.Append("  2 AS KBN, SUM(ISNULL(NYUKIN_GAKU,0)) AS SHUNYU ")
            sb.Append("FROM")
            If cmbDATE_KBN.Text = "月別" Then
                sb.Append("  (SELECT * FROM T_KEIYAKU WHERE KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL WHERE FORMAT(CANCEL_DATE,'yyyy/MM') <= " & strTaishoDate & ")) a")
            ElseIf cmbDATE_KBN.Text = "年別" Then
                sb.Append("  (SELECT * FROM T_KEIYAKU WHERE KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL WHERE FORMAT(CANCEL_DATE,'yyyy') <= " & strTaishoDate & ")) a")
            End If
            sb.Append("  LEFT JOIN T_ROOM b ON a.BUKKEN_ID = b.BUKKEN_ID AND a.ROOM_ID = b.ROOM_ID")
            If cmbDATE_KBN.Text = "月別" Then
                sb.Append("  LEFT JOIN T_SEIKYU c ON a.KEIYAKU_ID = c.KEIYAKU_ID AND a.KY_SEQ = c.KY_SEQ AND FORMAT(SEIKYU_MONTH,'yyyy/MM') = " & strTaishoDate)
            ElseIf cmbDATE_KBN.Text = "年別" Then
                sb.Append("  LEFT JOIN T_SEIKYU c ON a.KEIYAKU_ID = c.KEIYAKU_ID AND a.KY_SEQ = c.KY_SEQ AND FORMAT(SEIKYU_MONTH,'yyyy') = " & strTaishoDate)
            End If
            ' No item-list restriction here; the selection is made on M_NYUKIN_ITEM in the next
            ' join.
            sb.Append("  LEFT JOIN T_SEIKYUM d ON c.SEIKYU_ID = d.SEIKYU_ID")
            ' Only detail lines whose item master row has CLASS_KBN 120 are summed into KBN 2.
            sb.Append(" INNER JOIN M_NYUKIN_ITEM e ON d.NYUKIN_ITEM = e.NYUKIN_ITEM AND CLASS_KBN = 120")
            sb.Append(" WHERE a.DFG = " & 0)
            If cmbDATE_KBN.Text = "月別" Then
                sb.Append("   AND FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM') <= " & strTaishoDate & " AND FORMAT(KEIYAKU_KIKAN_TO,'yyyy/MM') >= " & strTaishoDate)
            ElseIf cmbDATE_KBN.Text = "年別" Then
                sb.Append("   AND FORMAT(KEIYAKU_KIKAN_FROM,'yyyy') <= " & strTaishoDate & " AND FORMAT(KEIYAKU_KIKAN_TO,'yyyy') >= " & strTaishoDate)
            End If
            If Not String.IsNullOrWhiteSpace(txtTAISHO_NO.Text) Then
                sb.Append("   AND a.BUKKEN_ID = @TAISHO_ID ")
            End If

        '''''''''''''''''''''''''''''''''''''''''''''''''
        ElseIf (intKbn = 2) Then

            '''''''''''''''''''''''''''''''''''''''''''''''''
            sb.Append("SELECT ")
            ' This branch matches the intKbn 1 branch text for text, except for the filter
            ' appended when txtTAISHO_NO is filled.
            sb.Append("  1 AS KBN, SUM(ISNULL(NYUKIN_GAKU,0)) AS SHUNYU ")
            sb.Append("FROM")
            If cmbDATE_KBN.Text = "月別" Then
                sb.Append("  (SELECT * FROM T_KEIYAKU WHERE KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL WHERE FORMAT(CANCEL_DATE,'yyyy/MM') <= " & strTaishoDate & ")) a")
            ElseIf cmbDATE_KBN.Text = "年別" Then
                sb.Append("  (SELECT * FROM T_KEIYAKU WHERE KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL WHERE FORMAT(CANCEL_DATE,'yyyy') <= " & strTaishoDate & ")) a")
            End If
            sb.Append("  LEFT JOIN T_ROOM b ON a.BUKKEN_ID = b.BUKKEN_ID AND a.ROOM_ID = b.ROOM_ID")
            If cmbDATE_KBN.Text = "月別" Then
                sb.Append("  LEFT JOIN T_SEIKYU c ON a.KEIYAKU_ID = c.KEIYAKU_ID AND a.KY_SEQ = c.KY_SEQ AND FORMAT(SEIKYU_MONTH,'yyyy/MM') = " & strTaishoDate)
            ElseIf cmbDATE_KBN.Text = "年別" Then
                sb.Append("  LEFT JOIN T_SEIKYU c ON a.KEIYAKU_ID = c.KEIYAKU_ID AND a.KY_SEQ = c.KY_SEQ AND FORMAT(SEIKYU_MONTH,'yyyy') = " & strTaishoDate)
            End If
            sb.Append("  LEFT JOIN T_SEIKYUM d ON c.SEIKYU_ID = d.SEIKYU_ID AND NYUKIN_ITEM IN (" & strNyukinItemS & ")")
            sb.Append(" INNER JOIN M_NYUKIN_ITEM e ON d.NYUKIN_ITEM = e.NYUKIN_ITEM")
            sb.Append(" WHERE a.DFG = " & 0)
            If cmbDATE_KBN.Text = "月別" Then
                sb.Append("   AND FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM') <= " & strTaishoDate & " AND FORMAT(KEIYAKU_KIKAN_TO,'yyyy/MM') >= " & strTaishoDate)
            ElseIf cmbDATE_KBN.Text = "年別" Then
                sb.Append("   AND FORMAT(KEIYAKU_KIKAN_FROM,'yyyy') <= " & strTaishoDate & " AND FORMAT(KEIYAKU_KIKAN_TO,'yyyy') >= " & strTaishoDate)
            End If
            If Not String.IsNullOrWhiteSpace(txtTAISHO_NO.Text) Then
                ' Filters on the room's OWNER_ID rather than the contract's BUKKEN_ID. A contract
                ' with no matching T_ROOM row has a NULL OWNER_ID and is excluded whenever this
                ' filter is present.
                sb.Append("   AND b.OWNER_ID = @TAISHO_ID ")
            End If

            '''''''''''''''''''''''''''''''''''''''''''''''''
            sb.Append(" UNION ")

            '''''''''''''''''''''''''''''''''''''''''''''''''
            sb.Append("SELECT")
            ' As in the first branch, this row sums the CLASS_KBN 120 detail lines under the same
            ' period, cancellation and DFG rules.
            sb.Append("  2 AS KBN, SUM(ISNULL(NYUKIN_GAKU,0)) AS SHUNYU ")
            sb.Append("FROM")
            If cmbDATE_KBN.Text = "月別" Then
                sb.Append("  (SELECT * FROM T_KEIYAKU WHERE KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL WHERE FORMAT(CANCEL_DATE,'yyyy/MM') <= " & strTaishoDate & ")) a")
            ElseIf cmbDATE_KBN.Text = "年別" Then
                sb.Append("  (SELECT * FROM T_KEIYAKU WHERE KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL WHERE FORMAT(CANCEL_DATE,'yyyy') <= " & strTaishoDate & ")) a")
            End If
            sb.Append("  LEFT JOIN T_ROOM b ON a.BUKKEN_ID = b.BUKKEN_ID AND a.ROOM_ID = b.ROOM_ID")
            If cmbDATE_KBN.Text = "月別" Then
                sb.Append("  LEFT JOIN T_SEIKYU c ON a.KEIYAKU_ID = c.KEIYAKU_ID AND a.KY_SEQ = c.KY_SEQ AND FORMAT(SEIKYU_MONTH,'yyyy/MM') = " & strTaishoDate)
            ElseIf cmbDATE_KBN.Text = "年別" Then
                sb.Append("  LEFT JOIN T_SEIKYU c ON a.KEIYAKU_ID = c.KEIYAKU_ID AND a.KY_SEQ = c.KY_SEQ AND FORMAT(SEIKYU_MONTH,'yyyy') = " & strTaishoDate)
            End If
            sb.Append("  LEFT JOIN T_SEIKYUM d ON c.SEIKYU_ID = d.SEIKYU_ID")
            sb.Append(" INNER JOIN M_NYUKIN_ITEM e ON d.NYUKIN_ITEM = e.NYUKIN_ITEM AND CLASS_KBN = 120")
            sb.Append(" WHERE a.DFG = " & 0)
            If cmbDATE_KBN.Text = "月別" Then
                sb.Append("   AND FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM') <= " & strTaishoDate & " AND FORMAT(KEIYAKU_KIKAN_TO,'yyyy/MM') >= " & strTaishoDate)
            ElseIf cmbDATE_KBN.Text = "年別" Then
                sb.Append("   AND FORMAT(KEIYAKU_KIKAN_FROM,'yyyy') <= " & strTaishoDate & " AND FORMAT(KEIYAKU_KIKAN_TO,'yyyy') >= " & strTaishoDate)
            End If
            If Not String.IsNullOrWhiteSpace(txtTAISHO_NO.Text) Then
                ' Uses the same owner filter as the KBN 1 row, so both rows of the result cover
                ' the same owner's contracts.
                sb.Append("   AND b.OWNER_ID = @TAISHO_ID ")
            End If
        End If

        ' The caller receives the builder and must convert it to text before running it; for an
        ' unrecognised intKbn it holds no text.
        Return sb
    End Function

End Class
