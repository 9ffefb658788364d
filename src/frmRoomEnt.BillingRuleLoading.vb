' Loads one room's rows from T_ROOM_SEIKYU and M_SKRULE_BUKKEN_ROOM into the form's grids, with
' the room picked by the form fields _bukkenID and _roomID. Three loaders fill dgvMaitsuki,
' dgvKeiyaku and dgvKoshin from the same SQL text built by GetRoomSeikyu_SQL, each binding its own
' @SETTEI_KBN value. GetSokinRole fills dgvSokinRoleList and, for each rule row, calls GetRoomOwn
' to find the ownership that covers the rule's start date and GetGyomuKikanTo to work out the
' rule's end month. It then enables or disables the update and delete controls, switches to
' tabSeikyu and restores the selection held in lblRow. Every loader catches its own exceptions,
' logs the stack trace and reports failure through its return value instead of throwing.
Imports System.ComponentModel
Imports log4net

Partial Public Class frmRoomEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 部屋売上P取得(日常) 
    ''' </summary>
    Private Function GetRoomSeikyu_Maitsuki() As Boolean
        ' The logger is named after the method, so log lines show which of the three loaders wrote
        ' them.
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim sb As New System.Text.StringBuilder
            Dim dtParam As New DataTable
            Dim dt As New DataTable
            Dim comFnc As New Common

            ' The SQL text is shared with the other two loaders; only the @SETTEI_KBN value bound
            ' below, 1 here, makes this grid's rows differ from theirs.
            sb = Me.GetRoomSeikyu_SQL
            dtParam = CreateParamDataTable()
            AddParamDataTable(dtParam, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            AddParamDataTable(dtParam, "@ROOM_ID", SqlDbType.Int, _roomID)
            AddParamDataTable(dtParam, "@SETTEI_KBN", SqlDbType.SmallInt, 1)

            '画面制御
            Cursor.Current = Cursors.WaitCursor

            ' Every parameter must be added before this call because the shared SQL text names
            ' @BUKKEN_ID, @ROOM_ID and @SETTEI_KBN.
            dt = GetDataTable(sb.ToString(), dtParam)
            logger.Info(mdlCommandTextWithParameters)    '追加ログの出力

            ' Rows are written by position i, and this method never clears dgvMaitsuki, so the
            ' grid must start empty for row i to match data row i. If the query returns no rows,
            ' the grid is left as it is and the method still returns True.
            For i As Integer = 0 To dt.Rows.Count - 1
                Me.dgvMaitsuki.Rows.Add()
                ' Only the item code is turned into a string, which suits the combo cell. The
                ' other columns are copied as raw values, so a DBNull reaches the cell unchanged.
                Me.dgvMaitsuki.Rows(i).Cells("cmbMaitsuki_Nyukin").Value = dt.Rows(i)("NYUKIN_ITEM").ToString
                Me.dgvMaitsuki.Rows(i).Cells("txtMaitsuki_Seikyugaku").Value = dt.Rows(i)("SEIKYU_GAKU")
                Me.dgvMaitsuki.Rows(i).Cells("cmbMaitsuki_Zeikubun").Value = dt.Rows(i)("TAX_KBN")
                Me.dgvMaitsuki.Rows(i).Cells("cmbMaitsuki_Zeiritsu").Value = dt.Rows(i)("TAX_RATE")
                Me.dgvMaitsuki.Rows(i).Cells("cmbMaitsuki_Seikyutsuki").Value = dt.Rows(i)("SEIKYU_MONTH_KBN")

                ' Equals(2D) matches only a Decimal equal to 2, so the tax-rate combo becomes
                ' editable only when FncConvZeno yields that value. Any other value makes the cell
                ' read-only, and the loaded rate is still shown.
                If comFnc.FncConvZeno(Me.dgvMaitsuki.Rows(i).Cells("cmbMaitsuki_Zeikubun").Value).Equals(2D) Then
                    Me.dgvMaitsuki.Rows(i).Cells("cmbMaitsuki_Zeiritsu").ReadOnly = False
                Else
                    Me.dgvMaitsuki.Rows(i).Cells("cmbMaitsuki_Zeiritsu").ReadOnly = True
                End If
            Next

            ' The wait cursor is reset on both the success path and the failure path, so it never
            ' stays on after the load.
            Cursor.Current = Cursors.Default

            Return True
        Catch ex As Exception
            ' Only the stack trace is logged and no message is shown. A caller sees the failure
            ' only as False, and rows added before the exception stay in the grid.
            logger.Error(ex.StackTrace)

            Cursor.Current = Cursors.Default

            Return False
        End Try

    End Function

    ''' <summary>
    ''' 部屋売上P取得(契約)
    ''' </summary>
    Private Function GetRoomSeikyu_Keiyaku() As Boolean
        ' This loader mirrors GetRoomSeikyu_Maitsuki but fills dgvKeiyaku and copies four more
        ' columns per row.
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim sb As New System.Text.StringBuilder
            Dim dtParam As New DataTable
            Dim dt As New DataTable
            Dim comFnc As New Common

            sb = Me.GetRoomSeikyu_SQL
            dtParam = CreateParamDataTable()
            AddParamDataTable(dtParam, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            AddParamDataTable(dtParam, "@ROOM_ID", SqlDbType.Int, _roomID)
            ' Binding the value 2 selects this grid's item set through the join in
            ' GetRoomSeikyu_SQL.
            AddParamDataTable(dtParam, "@SETTEI_KBN", SqlDbType.SmallInt, 2)

            '画面制御
            Cursor.Current = Cursors.WaitCursor

            dt = GetDataTable(sb.ToString(), dtParam)
            logger.Info(mdlCommandTextWithParameters)    '追加ログの出力

            ' dgvKeiyaku is not cleared here, so the same empty-grid precondition as in the other
            ' loaders applies.
            For i As Integer = 0 To dt.Rows.Count - 1
                Me.dgvKeiyaku.Rows.Add()
                Me.dgvKeiyaku.Rows(i).Cells("cmbKeiyaku_Nyukin").Value = dt.Rows(i)("NYUKIN_ITEM").ToString
                Me.dgvKeiyaku.Rows(i).Cells("txtKeiyaku_Seikyugaku").Value = dt.Rows(i)("SEIKYU_GAKU")
                Me.dgvKeiyaku.Rows(i).Cells("cmbKeiyaku_Zeikubun").Value = dt.Rows(i)("TAX_KBN")
                Me.dgvKeiyaku.Rows(i).Cells("cmbKeiyaku_Zeiritsu").Value = dt.Rows(i)("TAX_RATE")
                Me.dgvKeiyaku.Rows(i).Cells("cmbKeiyaku_Seikyutsuki").Value = dt.Rows(i)("SEIKYU_MONTH_KBN")
                Me.dgvKeiyaku.Rows(i).Cells("txtKeiyaku_Tsuki").Value = dt.Rows(i)("MONTH_CNT")
                ' IIf evaluates both branches. A DEPOSIT_FLG of 0 unticks the box and any other
                ' number ticks it, for example 1 gives True. A DBNull compared with 0 throws,
                ' which sends control to the Catch block, and the method returns False with a
                ' partly filled grid.
                Me.dgvKeiyaku.Rows(i).Cells("chkKeiyaku_Azukari").Value = IIf(dt.Rows(i)("DEPOSIT_FLG") = 0, False, True)
                Me.dgvKeiyaku.Rows(i).Cells("cmbKeiyaku_Azukari").Value = dt.Rows(i)("DEPOSIT_KBN")
                Me.dgvKeiyaku.Rows(i).Cells("txtKeiyaku_Biko").Value = dt.Rows(i)("BIKO")

                ' The same rule as in the other loaders applies: only a converted tax kind equal
                ' to Decimal 2 leaves the rate cell editable.
                If comFnc.FncConvZeno(Me.dgvKeiyaku.Rows(i).Cells("cmbKeiyaku_Zeikubun").Value).Equals(2D) Then
                    Me.dgvKeiyaku.Rows(i).Cells("cmbKeiyaku_Zeiritsu").ReadOnly = False
                Else
                    Me.dgvKeiyaku.Rows(i).Cells("cmbKeiyaku_Zeiritsu").ReadOnly = True
                End If
            Next

            Cursor.Current = Cursors.Default

            Return True
        Catch ex As Exception
            ' On failure the rows already added remain, and the caller gets False.
            logger.Error(ex.StackTrace)

            Cursor.Current = Cursors.Default

            Return False
        End Try

    End Function

    ''' <summary>
    ''' 部屋売上P取得(更新) 
    ''' </summary>
    Private Function GetRoomSeikyu_Koshin() As Boolean
        ' This loader is a third copy of the pattern for dgvKoshin. It has month count and note
        ' columns but no deposit columns.
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim sb As New System.Text.StringBuilder
            Dim dtParam As New DataTable
            Dim dt As New DataTable
            Dim comFnc As New Common

            sb = Me.GetRoomSeikyu_SQL
            dtParam = CreateParamDataTable()
            AddParamDataTable(dtParam, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            AddParamDataTable(dtParam, "@ROOM_ID", SqlDbType.Int, _roomID)
            ' The value 3 picks this grid's item set; the SQL and the other parameters are
            ' identical to those of the other two loaders.
            AddParamDataTable(dtParam, "@SETTEI_KBN", SqlDbType.SmallInt, 3)

            '画面制御
            Cursor.Current = Cursors.WaitCursor

            dt = GetDataTable(sb.ToString(), dtParam)
            logger.Info(mdlCommandTextWithParameters)    '追加ログの出力

            ' Rows are again addressed by index without clearing dgvKoshin first, so the grid must
            ' be empty on entry.
            For i As Integer = 0 To dt.Rows.Count - 1
                Me.dgvKoshin.Rows.Add()
                Me.dgvKoshin.Rows(i).Cells("cmbKoshin_Nyukin").Value = dt.Rows(i)("NYUKIN_ITEM").ToString
                Me.dgvKoshin.Rows(i).Cells("txtKoshin_Seikyugaku").Value = dt.Rows(i)("SEIKYU_GAKU")
                Me.dgvKoshin.Rows(i).Cells("cmbKoshin_Zeikubun").Value = dt.Rows(i)("TAX_KBN")
                Me.dgvKoshin.Rows(i).Cells("cmbKoshin_Zeiritsu").Value = dt.Rows(i)("TAX_RATE")
                Me.dgvKoshin.Rows(i).Cells("cmbKoshin_Seikyutsuki").Value = dt.Rows(i)("SEIKYU_MONTH_KBN")
                Me.dgvKoshin.Rows(i).Cells("txtKoshin_Tsuki").Value = dt.Rows(i)("MONTH_CNT")
                Me.dgvKoshin.Rows(i).Cells("txtKoshin_Biko").Value = dt.Rows(i)("BIKO")

                ' The tax-rate cell is editable only when the converted tax kind is Decimal 2;
                ' otherwise it is locked.
                If comFnc.FncConvZeno(Me.dgvKoshin.Rows(i).Cells("cmbKoshin_Zeikubun").Value).Equals(2D) Then
                    Me.dgvKoshin.Rows(i).Cells("cmbKoshin_Zeiritsu").ReadOnly = False
                Else
                    Me.dgvKoshin.Rows(i).Cells("cmbKoshin_Zeiritsu").ReadOnly = True
                End If
            Next

            Cursor.Current = Cursors.Default

            Return True
        Catch ex As Exception
            logger.Error(ex.StackTrace)

            Cursor.Current = Cursors.Default

            Return False
        End Try

    End Function

    ''' <summary>
    ''' 部屋売上P取得SQL作成
    ''' </summary>
    Private Function GetRoomSeikyu_SQL() As System.Text.StringBuilder
        ' The builder is created outside Try, so a caller always gets a non-null builder, even if
        ' an Append fails.
        Dim sb As New System.Text.StringBuilder

        Try
            sb.Append("SELECT a.* ")
            sb.Append(" FROM T_ROOM_SEIKYU a")
            ' The inner join keeps a room row only when its item code exists in M_NYUKIN_ITEM
            ' under the bound @SETTEI_KBN. This is what splits one room's rows among the three
            ' grids.
            sb.Append(" INNER JOIN M_NYUKIN_ITEM b ON a.NYUKIN_ITEM = b.NYUKIN_ITEM AND b.SETTEI_KBN = @SETTEI_KBN")
            ' Callers must bind @BUKKEN_ID, @ROOM_ID and @SETTEI_KBN, because this method returns
            ' text only and adds no parameters.
            sb.Append(" WHERE a.BUKKEN_ID = @BUKKEN_ID")
            sb.Append("   AND a.ROOM_ID = @ROOM_ID")
        Catch ex As Exception
            Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            logger.Error(ex.StackTrace)
        End Try

        ' After a failure the partly built text is returned, and the caller's query then fails
        ' inside its own Try block.
        Return sb

    End Function

    ''' <summary>
    ''' 送金ルール情報読込
    ''' </summary>
    Private Function GetSokinRole() As Boolean
        ' comMsg shows the E0028 message in the Catch block; comFnc converts the column values
        ' read in the loop.
        Dim comMsg As New CommonMsg
        Dim comFmt As New CommonFormat
        Dim comFnc As New Common

        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim sb As New System.Text.StringBuilder
            Dim dtParam As New DataTable
            Dim dt As New DataTable

            ' Each display column is built in SQL. Dates come back as 'yyyy/MM/dd' text, and each
            ' code is mapped to its name through its own M_KBN alias.
            sb.Append("SELECT a.* , c.OWNER_MEI")
            sb.Append(" , FORMAT(j.OWN_START_DATE, 'yyyy/MM/dd') AS OWN_KIKAN_FR")
            sb.Append(" , FORMAT(j.OWN_END_DATE, 'yyyy/MM/dd') AS OWN_KIKAN_TO")
            sb.Append(" , d.KBN_MEI AS KANRI_KEITAI_MEI")
            sb.Append(" , FORMAT(a.GYOMU_KIKAN_FROM, 'yyyy/MM/dd') AS GYOMU_KIKAN_FR")
            ' CONCAT treats NULL as an empty string. If both names are missing, the result is ''
            ' with no suffix; otherwise the two names are joined and '締め' is added, so names A and
            ' B give 'AB締め'.
            sb.Append(" , CASE CONCAT(e.KBN_MEI, f.KBN_MEI) WHEN '' THEN '' ELSE CONCAT(CONCAT(e.KBN_MEI, f.KBN_MEI), '締め') END AS NYUKIN_DATE_MEI")
            sb.Append(" , CASE CONCAT(g.KBN_MEI, h.KBN_MEI) WHEN '' THEN '' ELSE CONCAT(CONCAT(g.KBN_MEI, h.KBN_MEI), '送金') END AS SOKIN_DATE_MEI")
            ' The CALC_RULE_KBN name is followed by the fixed amount only when CALC_RULE_KBN is 1.
            ' A TEIGAKU of 5000 gives '(5,000円)', and '(課税)' is added when KANRI_FEE_KAZEI_KBN is
            ' 1.
            sb.Append(" , CONCAT(CONCAT(i.KBN_MEI, CASE a.CALC_RULE_KBN WHEN 1 THEN CONCAT('(', CONCAT(FORMAT(a.TEIGAKU, '#,##0'), '円)')) ELSE '' END), CASE a.KANRI_FEE_KAZEI_KBN WHEN 1 THEN '(課税)' ELSE '' END) AS KANRI_FEE")
            sb.Append(" FROM M_SKRULE_BUKKEN_ROOM a")
            sb.Append("  LEFT JOIN T_BUKKEN b ON a.BUKKEN_ID = b.BUKKEN_ID")
            ' T_ROOM is matched through b.BUKKEN_ID, so a rule whose T_BUKKEN row is missing also
            ' gets no room, owner or ownership dates.
            sb.Append("  LEFT JOIN T_ROOM j ON a.ROOM_ID = j.ROOM_ID AND b.BUKKEN_ID = j.BUKKEN_ID")
            sb.Append("  LEFT JOIN M_OWNER c ON j.OWNER_ID = c.OWNER_ID")
            ' Each M_KBN alias is limited to one KBN_KIND, so every code resolves to at most one
            ' name. Aliases e and g share one kind, and f and h share another.
            sb.Append("  LEFT JOIN M_KBN d ON a.KANRI_KEITAI = d.KBN_CD AND d.KBN_KIND = " & 31)
            sb.Append("  LEFT JOIN M_KBN e ON a.NYUKIN_MONTH_KBN = e.KBN_CD AND e.KBN_KIND = " & 10)
            sb.Append("  LEFT JOIN M_KBN f ON a.NYUKIN_DATE_KBN = f.KBN_CD AND f.KBN_KIND = " & 12)
            sb.Append("  LEFT JOIN M_KBN g ON a.SOKIN_MONTH_KBN = g.KBN_CD AND g.KBN_KIND = " & 10)
            sb.Append("  LEFT JOIN M_KBN h ON a.SOKIN_DATE = h.KBN_CD AND h.KBN_KIND = " & 12)
            sb.Append("  LEFT JOIN M_KBN i ON a.CALC_RULE_KBN = i.KBN_CD AND i.KBN_KIND = " & 13)
            sb.Append(" WHERE a.BUKKEN_ID = @BUKKEN_ID")
            sb.Append("   AND a.ROOM_ID = @ROOM_ID")
            ' Only rules whose DFG is 0 are listed, and GetGyomuKikanTo applies the same filter.
            sb.Append("   AND a.DFG = " & 0)
            ' The newest start date comes first, so row 0 of the grid is the most recent rule.
            sb.Append(" ORDER BY a.GYOMU_KIKAN_FROM desc")

            dtParam = CreateParamDataTable()
            AddParamDataTable(dtParam, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            AddParamDataTable(dtParam, "@ROOM_ID", SqlDbType.Int, _roomID)

            '画面制御
            Cursor.Current = Cursors.WaitCursor

            ' This method clears the grid before adding rows, unlike the three loaders above, so
            ' indexes line up on every reload.
            dt = GetDataTable(sb.ToString(), dtParam)
            logger.Info(mdlCommandTextWithParameters)    '追加ログの出力

            If dt.Rows.Count > 0 Then
                Me.dgvSokinRoleList.Rows.Clear()

                '送金ルールを表示
                For index As Integer = 0 To dt.Rows.Count - 1
                    Me.dgvSokinRoleList.Rows.Add()
                    ' The SEQ_NO stored here identifies the row; the selection step below compares
                    ' lblRow.Text with each row's first cell.
                    Me.dgvSokinRoleList.Rows(index).Cells("colSOKIN_SEQ_NO").Value = dt.Rows(index)("SEQ_NO")

                    'データが存在する時
                    '開始日と終了日がないケースも考慮
                    If Not String.IsNullOrWhiteSpace(comFnc.FncConvEmpty(dt.Rows(index)("GYOMU_KIKAN_FR"))) Then
                        '取得した業務期間開始日で部屋所有より所有者を再度特定する
                        Dim dtOwnTemp As DataTable = Me.GetRoomOwn(comFnc.FncConvEmpty(dt.Rows(index)("GYOMU_KIKAN_FR")))

                        ' GetRoomOwn returns at most one row because of TOP(1). It returns an
                        ' empty table when nothing covers the date or the lookup fails, and in
                        ' either case the owner joined in this method's own query is used instead.
                        If dtOwnTemp.Rows.Count = 1 Then
                            Me.dgvSokinRoleList.Rows(index).Cells("colSOKIN_OWNER_MEI").Value = dtOwnTemp.Rows(0)("OWNER_MEI")

                            Dim ownKikanFr As String = Format(dtOwnTemp.Rows(0)("OWN_START_DATE"), "yyyy/MM/dd")
                            Dim ownKikanTo As String = String.Empty
                            ' A NULL end date becomes an empty string through ToString, so an
                            ' open-ended ownership leaves To blank.
                            If Not String.IsNullOrWhiteSpace(dtOwnTemp.Rows(0)("OWN_END_DATE").ToString) Then
                                ownKikanTo = Format(dtOwnTemp.Rows(0)("OWN_END_DATE"), "yyyy/MM/dd")
                            End If
                            If String.IsNullOrWhiteSpace(ownKikanFr) And String.IsNullOrWhiteSpace(ownKikanTo) Then
                                Me.dgvSokinRoleList.Rows(index).Cells("colOWN_KIKAN").Value = ""
                            Else
                                ' For example, start 2023/04/01 and end 2024/03/31 give
                                ' "2023/04/01", a new line, then "～ 2024/03/31". An open end gives
                                ' "2023/04/01", a new line, then "～ " alone.
                                Me.dgvSokinRoleList.Rows(index).Cells("colOWN_KIKAN").Value = ownKikanFr & vbNewLine & "～ " & ownKikanTo
                            End If
                        Else
                            ' The fallback uses the owner and dates from the T_ROOM join, which
                            ' are not tied to the rule's start date.
                            Me.dgvSokinRoleList.Rows(index).Cells("colSOKIN_OWNER_MEI").Value = dt.Rows(index)("OWNER_MEI")

                            Dim own_kikan_fr As String = comFnc.FncConvEmpty(dt.Rows(index)("OWN_KIKAN_FR"))
                            Dim own_kikan_to As String = comFnc.FncConvEmpty(dt.Rows(index)("OWN_KIKAN_TO"))
                            If String.IsNullOrWhiteSpace(own_kikan_fr) And String.IsNullOrWhiteSpace(own_kikan_to) Then
                                Me.dgvSokinRoleList.Rows(index).Cells("colOWN_KIKAN").Value = ""
                            Else
                                Me.dgvSokinRoleList.Rows(index).Cells("colOWN_KIKAN").Value = own_kikan_fr & vbNewLine & "～ " & own_kikan_to
                            End If
                        End If
                    Else
                        ' A rule with no start date cannot be matched by date, so the T_ROOM owner
                        ' and period are shown.
                        Me.dgvSokinRoleList.Rows(index).Cells("colSOKIN_OWNER_MEI").Value = dt.Rows(index)("OWNER_MEI")

                        Dim own_kikan_fr As String = comFnc.FncConvEmpty(dt.Rows(index)("OWN_KIKAN_FR"))
                        Dim own_kikan_to As String = comFnc.FncConvEmpty(dt.Rows(index)("OWN_KIKAN_TO"))
                        If String.IsNullOrWhiteSpace(own_kikan_fr) And String.IsNullOrWhiteSpace(own_kikan_to) Then
                            Me.dgvSokinRoleList.Rows(index).Cells("colOWN_KIKAN").Value = ""
                        Else
                            Me.dgvSokinRoleList.Rows(index).Cells("colOWN_KIKAN").Value = own_kikan_fr & vbNewLine & "～ " & own_kikan_to
                        End If
                    End If

                    Me.dgvSokinRoleList.Rows(index).Cells("colKANRI_KEITAI_MEI").Value = dt.Rows(index)("KANRI_KEITAI_MEI")

                    '条件式　：　契約開始月のみ入力する場合○　開始月・終了月を入力する場合◎　開始月の入力なしはCheck不要
                    Dim gyomu_kikan_fr_1 As String = Strings.Left(comFnc.FncConvEmpty(dt.Rows(index)("GYOMU_KIKAN_FR")), 7)                                '業務対象期間From（年／月入力）
                    ' The From text on the line above is cut to "yyyy/MM" by its first seven
                    ' characters; an empty start date leaves From and To blank. Together with this To
                    ' the cell reads, for example, "2023/04" & vbNewLine & "～ 2024/03".
                    Dim gyomu_kikan_to_1 As String = If(String.IsNullOrEmpty(gyomu_kikan_fr_1), "", GetGyomuKikanTo(dt.Rows(index)("GYOMU_KIKAN_FR")))                                                                     '業務対象期間To（年／月入力）
                    ' Both parts are blank only when the start date is blank, because
                    ' GetGyomuKikanTo is called only for a non-empty From.
                    If String.IsNullOrWhiteSpace(gyomu_kikan_fr_1) And String.IsNullOrWhiteSpace(gyomu_kikan_to_1) Then                                             '業務対象期間From（年／月入力）：空白、業務対象期間To（年／月入力）：空白
                        Me.dgvSokinRoleList.Rows(index).Cells("colGYOMU_KIKAN").Value = ""
                    Else
                        Me.dgvSokinRoleList.Rows(index).Cells("colGYOMU_KIKAN").Value = gyomu_kikan_fr_1 & vbNewLine & "～ " & gyomu_kikan_to_1
                    End If

                    ' The two names are always joined by a new line, so when both are empty the
                    ' cell holds just the line break.
                    Me.dgvSokinRoleList.Rows(index).Cells("colSOKIN_DATE").Value = dt.Rows(index)("NYUKIN_DATE_MEI") & vbNewLine & dt.Rows(index)("SOKIN_DATE_MEI")
                    Me.dgvSokinRoleList.Rows(index).Cells("colKANRI_FEE").Value = dt.Rows(index)("KANRI_FEE")
                Next

                '送金ルールを発行 有効
                Me.btnUpdSokin.Enabled = True
                ' The update and delete buttons and the grid are enabled only when at least one
                ' rule row exists.
                Me.btnDelSokin.Enabled = True
                Me.dgvSokinRoleList.Enabled = True
            Else
                '送金ルールがない場合
                '送金ルールを発行 無効
                Me.dgvSokinRoleList.Rows.Clear()
                ' With no rules, the grid is cleared and locked, and the update and delete buttons
                ' are disabled.
                Me.btnUpdSokin.Enabled = False
                Me.btnDelSokin.Enabled = False
                Me.dgvSokinRoleList.Enabled = False
            End If

            '送金タブを表示
            Me.tabMain.SelectedTab = Me.tabSeikyu

            '選択行設定
            Dim sl As Integer = Integer.Parse(Me.lblRow.Text)      '選択行インデックス

            ' lblRow.Text must hold an integer, otherwise Integer.Parse throws and the Catch block
            ' reports failure. -1 means that no row is to be selected.
            If Not sl.Equals(-1) Then
                ' sl is reused as the last row index. An empty grid gives -1, so the loop does not
                ' run.
                sl = Me.dgvSokinRoleList.Rows.Count - 1
                For I As Integer = 0 To sl
                    ' The label text is compared with each row's first cell, and the first match
                    ' becomes the current cell. If nothing matches, the selection is left as the
                    ' grid set it.
                    If Me.lblRow.Text = Me.dgvSokinRoleList.Rows(I).Cells(0).Value Then
                        Me.dgvSokinRoleList.CurrentCell = Me.dgvSokinRoleList.Item(0, I)
                        Exit For
                    End If
                Next I
            Else
                Me.dgvSokinRoleList.ClearSelection()
            End If

            Cursor.Current = Cursors.Default

            Return True
        Catch ex As Exception
            ' The message names the failed step; the stack trace follows in the log, and the
            ' method returns False.
            comMsg.DispMsg("E0028", _strDefaultFormText, "送金ルール情報の取得", "", "", "", "")    '処理に失敗しました。（{0}）
            logger.Error(ex.StackTrace)

            Cursor.Current = Cursors.Default

            Return False
        End Try

    End Function

    ''' <summary>
    ''' 部屋所有情報の取得
    ''' </summary>
    ''' <param name="_GYOMU_KIKAN_FROM">業務開始期間</param>
    Private Function GetRoomOwn(_GYOMU_KIKAN_FROM As String) As DataTable
        ' comMsg is used only in the Catch block; the method returns whatever dt holds at the end.
        Dim comMsg As New CommonMsg
        Dim comFmt As New CommonFormat
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim sb As New System.Text.StringBuilder
        Dim dtParam As New DataTable
        Dim dt As New DataTable

        Try
            sb.Append("SELECT ")
            sb.Append("  TOP(1) ")
            sb.Append("  OWNER_MEI ")
            sb.Append(" ,OWN_START_DATE ")
            sb.Append(" ,OWN_END_DATE ")
            sb.Append(" FROM T_ROOM_OWN ")
            sb.Append("     ,M_OWNER ")
            sb.Append(" WHERE BUKKEN_ID = @BUKKEN_ID")
            sb.Append("   AND ROOM_ID = @ROOM_ID")
            ' An ownership matches when it starts on or before the date and either ends on or
            ' after it or has no end. For the date 2023/06/01, a period from 2023/04/01 to NULL
            ' matches, and a period from 2022/04/01 to 2023/03/31 does not.
            sb.Append("   AND ((OWN_START_DATE <= @GYOMU_KIKAN_FROM AND OWN_END_DATE >= @GYOMU_KIKAN_FROM) OR (OWN_START_DATE <= @GYOMU_KIKAN_FROM AND OWN_END_DATE IS NULL)) ")
            sb.Append("   AND T_ROOM_OWN.DFG = " & 0)
            ' The comma join with this condition works as an inner join, so an ownership without
            ' an M_OWNER row is dropped.
            sb.Append("   AND M_OWNER.OWNER_ID = T_ROOM_OWN.OWNER_ID")
            ' When ownerships overlap, the one that started latest wins because of TOP(1).
            sb.Append(" ORDER BY OWN_START_DATE DESC ")

            dtParam = CreateParamDataTable()
            AddParamDataTable(dtParam, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            AddParamDataTable(dtParam, "@ROOM_ID", SqlDbType.Int, _roomID)
            ' DateTime.Parse reads the 'yyyy/MM/dd' text passed by GetSokinRole. Text it cannot
            ' parse throws here and is handled by the Catch block.
            AddParamDataTable(dtParam, "@GYOMU_KIKAN_FROM", SqlDbType.DateTime, DateTime.Parse(_GYOMU_KIKAN_FROM))

            dt = GetDataTable(sb.ToString(), dtParam)
            logger.Info(mdlCommandTextWithParameters)    '追加ログの出力
        Catch ex As Exception
            comMsg.DispMsg("E0028", _strDefaultFormText, "部屋所有情報の取得", "", "", "", "")    '処理に失敗しました。（{0}）
            logger.Error(ex.StackTrace)
        End Try

        ' On failure dt is still the new empty table, so callers see zero rows, the same result as
        ' when no ownership matches.
        Return dt

    End Function

    ''' <summary>
    ''' 業務対象期間ToをMAXの送金ルールの開始・終了期間より取得する
    ''' </summary>
    Private Function GetGyomuKikanTo(_GYOMU_KIKAN_FROM As String) As String
        Dim comMsg As New CommonMsg
        Dim comFmt As New CommonFormat
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim retStr As String = ""

        Try
            Dim sb As New System.Text.StringBuilder
            Dim dtParam As New DataTable
            Dim dtDb As New DataTable

            ' The UNION joins two one-row queries. x gives the month before the next later rule's
            ' start, and y gives the end month recorded in T_SOKIN_RULE for a rule with this exact
            ' start.
            sb.Append("SELECT x.GYOMU_KIKAN_TO ")
            sb.Append("  FROM")
            sb.Append("     (SELECT TOP(1) ")
            ' For a next rule starting 2024/04/01, DATEADD gives 2024/03/01 and FORMAT gives
            ' '2024/03'.
            sb.Append("             FORMAT(DATEADD(month, -1, a.GYOMU_KIKAN_FROM), 'yyyy/MM') AS GYOMU_KIKAN_TO ")
            sb.Append("        FROM M_SKRULE_BUKKEN_ROOM a ")
            sb.Append("       WHERE a.BUKKEN_ID = @BUKKEN_ID ")
            sb.Append("         AND a.ROOM_ID = @ROOM_ID ")
            sb.Append("         AND a.DFG = " & 0)
            sb.Append("         AND a.GYOMU_KIKAN_FROM > @GYOMU_KIKAN_FROM ")
            sb.Append("       ORDER BY a.GYOMU_KIKAN_FROM ")
            sb.Append("      ) x ")
            sb.Append(" UNION ")
            sb.Append("SELECT y.GYOMU_KIKAN_TO ")
            sb.Append("  FROM")
            sb.Append("     (SELECT TOP(1) ")
            sb.Append("             FORMAT(b.GYOMU_KIKAN_TO, 'yyyy/MM') AS GYOMU_KIKAN_TO ")
            sb.Append("        FROM T_SOKIN_RULE b ")
            sb.Append("       WHERE b.BUKKEN_ID = @BUKKEN_ID ")
            sb.Append("         AND b.ROOM_ID = @ROOM_ID ")
            sb.Append("         AND b.DFG = " & 0)
            sb.Append("         AND b.GYOMU_KIKAN_FROM = @GYOMU_KIKAN_FROM ")
            ' When several rows share the start date, the one with the highest KY_SEQ supplies the
            ' end month.
            sb.Append("       ORDER BY b.KY_SEQ DESC ")
            sb.Append("      ) y ")

            dtParam = CreateParamDataTable()
            ' The 'yyyy/MM/dd' text from the caller is parsed once and bound for both halves of
            ' the UNION.
            AddParamDataTable(dtParam, "@GYOMU_KIKAN_FROM", SqlDbType.DateTime, DateTime.Parse(_GYOMU_KIKAN_FROM))
            AddParamDataTable(dtParam, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            AddParamDataTable(dtParam, "@ROOM_ID", SqlDbType.Int, _roomID)

            dtDb = GetDataTable(sb.ToString(), dtParam)
            logger.Info(mdlCommandTextWithParameters)    '追加ログの出力

            ' UNION removes duplicates, so matching results from x and y collapse into one row.
            ' Differing results give two rows, and no result gives none, and in both cases an
            ' empty string is returned. A NULL month also yields empty text.
            If dtDb.Rows.Count = 1 AndAlso (Not String.IsNullOrEmpty(dtDb.Rows.Item(0).Item("GYOMU_KIKAN_TO").ToString)) Then
                ' The value is always 'yyyy/MM' from FORMAT, so the first seven characters are the
                ' whole month text.
                retStr = dtDb.Rows.Item(0).Item("GYOMU_KIKAN_TO").ToString.Substring(0, 7)    '業務期間To(yyyy/MM)
            End If

            Return retStr

        Catch ex As Exception
            ' The message is shown and an empty string is returned, so the grid cell then shows
            ' the From month with a blank To.
            comMsg.DispMsg("E0028", _strDefaultFormText, "業務対象期間Toの取得", "", "", "", "")    '処理に失敗しました。（{0}）
            logger.Error(ex.StackTrace)

            Return retStr

        End Try

    End Function

End Class
