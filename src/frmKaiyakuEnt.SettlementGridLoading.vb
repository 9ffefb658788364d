' Fills five grids on the termination form from the database: termination-month charges, deposits,
' termination fees, unpaid billings and overpayments. Each method builds a SQL string, passes the
' contract id and sequence from the form's text boxes through CreateParamDataTable and
' AddParamDataTable, runs GetDataTable, logs the resulting command text, and then copies the
' result rows into its grid by index. All five share one failure path: message E0028 with a
' section label, a logged stack trace, the cursor reset to default, and a False return. Only
' getKaiyakutsuki keeps its result table, in _bkKaiyakutsuki. The deposit, unpaid and overpayment
' grids are cleared first and enabled only when rows exist.
Imports System.Text
Imports REMS.clsUtility_Ver5
Imports REMS.com

Partial Public Class frmKaiyakuEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 解約月賃料情報の表示を行う実行関数
    ''' </summary>
    Private Function getKaiyakutsuki(ByVal _NYUKIN_CLASS As Integer) As Boolean
        'ログ設定
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' The wait cursor is set inside the Try, so the Catch resets it to default as well as the
        ' normal path.
        Try
            Dim strSQL As New StringBuilder '取得SQL
            Dim dt_Data As New DataTable '検索用DataTable
            Dim dt_BaseData As New DataTable '検索結果格納DataTable

            ' Besides every column of the charge row and the payer name, the amount and tax of a
            ' matching baseline row are pulled through the BASE self-join under aliases, so both
            ' values can sit side by side in one grid row.
            strSQL.Append("SELECT T_KEIYAKU_SEIKYU.*,KYS_MEI ")
            strSQL.Append(",BASE.SEIKYU_GAKU AS BASE_SEIKYU_GAKU")
            strSQL.Append(",BASE.TAX_GAKU AS BASE_TAX_GAKU ")
            strSQL.Append(" FROM T_KEIYAKU_SEIKYU ")
            strSQL.Append(" LEFT JOIN M_KYS ON T_KEIYAKU_SEIKYU.SEIKYUSAKI_ID = M_KYS.KYS_ID ")
            strSQL.Append(" LEFT JOIN M_NYUKIN_ITEM ON T_KEIYAKU_SEIKYU.NYUKIN_ITEM = M_NYUKIN_ITEM.NYUKIN_ITEM ")
            ' BASE is the same contract and payment item under payment class 41. Because it is a
            ' LEFT JOIN, a charge with no baseline row is still returned, with DBNull in
            ' BASE_SEIKYU_GAKU and BASE_TAX_GAKU.
            strSQL.Append(" LEFT JOIN T_KEIYAKU_SEIKYU AS BASE ")
            strSQL.Append("   ON BASE.KEIYAKU_ID = T_KEIYAKU_SEIKYU.KEIYAKU_ID ")
            ' When intMode is 2 or 3, the baseline comes from the previous contract sequence; for
            ' example, showing sequence 3 compares against sequence 2 rows. Any other mode
            ' compares against the same sequence.
            If intMode = 2 Or intMode = 3 Then
                strSQL.Append("  AND BASE.KY_SEQ = T_KEIYAKU_SEIKYU.KY_SEQ -1 ")
            Else
                strSQL.Append("  AND BASE.KY_SEQ = T_KEIYAKU_SEIKYU.KY_SEQ ")
            End If
            strSQL.Append("  AND BASE.NYUKIN_CLASS = " & 41)
            strSQL.Append("  AND BASE.NYUKIN_ITEM = T_KEIYAKU_SEIKYU.NYUKIN_ITEM ")
            ' These filters apply to the outer charge rows only. The payment class comes from the
            ' caller, so the same method can load different classes into this grid.
            strSQL.Append("WHERE T_KEIYAKU_SEIKYU.KEIYAKU_ID   = @KEIYAKU_ID")
            strSQL.Append("  AND T_KEIYAKU_SEIKYU.KY_SEQ       = @KY_SEQ")
            strSQL.Append("  AND T_KEIYAKU_SEIKYU.NYUKIN_CLASS = @NYUKIN_CLASS")
            strSQL.Append("  AND SETTEI_KBN = @SETTEI_KBN")

            dt_Data = CreateParamDataTable()
            ' Contract id and sequence are read from the form's text boxes, so those boxes must
            ' already hold the contract being shown before this method is called.
            AddParamDataTable(dt_Data, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(dt_Data, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)
            AddParamDataTable(dt_Data, "@NYUKIN_CLASS", SqlDbType.SmallInt, _NYUKIN_CLASS)
            ' The setting category here is fixed at 1, whereas getKaiyakuhi uses 4 for its rows.
            AddParamDataTable(dt_Data, "@SETTEI_KBN", SqlDbType.SmallInt, 1)

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' The command text with its parameter values is logged only after the query returns;
            ' if the query throws, the Catch logs only the stack trace.
            dt_BaseData = GetDataTable(strSQL.ToString, dt_Data)
            'ログ出力
            log.Info(mdlCommandTextWithParameters)

            ' Rows are written by position starting at index 0, and this method never clears
            ' dgvKaiyakutsuki, so the grid is expected to be empty on entry. An empty result adds
            ' no rows.
            For intRow As Integer = 0 To dt_BaseData.Rows.Count - 1

                'セルの設定
                dgvKaiyakutsuki.Rows.Add()
                ' The payment item is stored as its code string, not a name; the raw amounts, tax
                ' category, rate and payer id go in unformatted.
                dgvKaiyakutsuki.Rows(intRow).Cells("colNyukin_Kaiyaku").Value = dt_BaseData.Rows(intRow)("NYUKIN_ITEM").ToString()
                dgvKaiyakutsuki.Rows(intRow).Cells("colSeikyugaku_Kaiyaku").Value = dt_BaseData.Rows(intRow)("SEIKYU_GAKU")
                ' The hidden columns keep the baseline amount and tax next to the editable ones,
                ' so later code can compare against them without querying again.
                dgvKaiyakutsuki.Rows(intRow).Cells("hidSeikyugaku_Kaiyaku").Value = dt_BaseData.Rows(intRow)("BASE_SEIKYU_GAKU")
                dgvKaiyakutsuki.Rows(intRow).Cells("colZeikubun_Kaiyaku").Value = dt_BaseData.Rows(intRow)("TAX_KBN")
                dgvKaiyakutsuki.Rows(intRow).Cells("colZeiritsu_Kaiyaku").Value = dt_BaseData.Rows(intRow)("TAX_RATE")
                dgvKaiyakutsuki.Rows(intRow).Cells("colZeigaku_Kaiyaku").Value = dt_BaseData.Rows(intRow)("TAX_GAKU")
                dgvKaiyakutsuki.Rows(intRow).Cells("hidZeigaku_Kaiyaku").Value = dt_BaseData.Rows(intRow)("BASE_TAX_GAKU")
                dgvKaiyakutsuki.Rows(intRow).Cells("colNyukinkubun_Kaiyaku").Value = dt_BaseData.Rows(intRow)("NYUKIN_KBN")
                dgvKaiyakutsuki.Rows(intRow).Cells("colKeiyakusha_Kaiyaku").Value = dt_BaseData.Rows(intRow)("SEIKYUSAKI_ID")
                dgvKaiyakutsuki.Rows(intRow).Cells("colKeiyakushamei_Kaiyaku").Value = dt_BaseData.Rows(intRow)("KYS_MEI")

                'フラグにより編集不可にする
                If FncConvZeno(dgvKaiyakutsuki.Rows(intRow).Cells(2).Value).Equals(0) Or FncConvZeno(dgvKaiyakutsuki.Rows(intRow).Cells(2).Value).Equals(1) Then
                    ' The lock rule reads the cell at index 2 back after filling it and converts
                    ' it with FncConvZeno. A value of 0 or 1 locks both the cell at index 3 and
                    ' the cell at index 4. Which named columns these are depends on the designer's
                    ' column order, so reordering columns changes what gets locked.
                    dgvKaiyakutsuki.Rows(intRow).Cells(3).ReadOnly = True
                    dgvKaiyakutsuki.Rows(intRow).Cells(4).ReadOnly = True
                ElseIf FncConvZeno(dgvKaiyakutsuki.Rows(intRow).Cells(2).Value).Equals(3) Then
                    ' A value of 3 leaves only the cell at index 4 editable.
                    dgvKaiyakutsuki.Rows(intRow).Cells(4).ReadOnly = False
                    dgvKaiyakutsuki.Rows(intRow).Cells(3).ReadOnly = True
                Else
                    ' Any other value, including codes not listed above, leaves both cells
                    ' editable.
                    dgvKaiyakutsuki.Rows(intRow).Cells(3).ReadOnly = False
                    dgvKaiyakutsuki.Rows(intRow).Cells(4).ReadOnly = False
                End If
            Next

            ' The full result table is kept, including the baseline columns, and only after every
            ' row has been filled; a failure leaves the previous value in place.
            _bkKaiyakutsuki = dt_BaseData

            System.Windows.Forms.Cursor.Current = Cursors.Default

            Return True
        Catch ex As Exception
            ' The label passed with E0028 tells the user which section failed; the other methods
            ' pass their own labels.
            comMsg.DispMsg("E0028", _strDefaultFormText, "解約月賃料情報表示")
            log.Error(ex.StackTrace)
            System.Windows.Forms.Cursor.Current = Cursors.Default

            Return False
        End Try

    End Function

    ''' <summary>
    ''' 預り情報の表示を行う実行関数
    ''' </summary>
    Private Function getAzukari() As Boolean
        'ログ設定
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim strSQL As New StringBuilder '取得SQL
            Dim dt_Data As New DataTable '検索用DataTable
            Dim dt_BaseData As New DataTable '検索結果格納DataTable
            Dim dt_TaxData As New DataTable '税率履歴用DataTable

            ' Deposit history rows are returned with display names for the payment item, the tax
            ' category and the refund recipient, plus the raw codes that go into the hidden
            ' columns.
            strSQL.Append("SELECT NYUKIN_ITEM_MEI,DEPOSIT_GAKU,KBN_MEI,TAX_RATE,TAX_GAKU,T_DEPOSIT_HIST.KYS_ID,KYS_MEI,T_DEPOSIT_HIST.NYUKIN_ITEM,TAX_KBN,NYUKIN_KBN ")
            strSQL.Append("  FROM T_DEPOSIT_HIST ")
            strSQL.Append("  LEFT JOIN M_KYS ON T_DEPOSIT_HIST.KYS_ID = M_KYS.KYS_ID ")
            strSQL.Append("  LEFT JOIN T_NYUKINM ON T_DEPOSIT_HIST.NYUKIN_ID = T_NYUKINM.NYUKIN_ID AND T_DEPOSIT_HIST.NYUKIN_SEQ_NO = T_NYUKINM.SEQ_NO ")
            ' The inner join keeps only deposits whose item is the NYUKIN_ITEM_KEIYAKU of an
            ' M_NYUKIN_ITEM entry with setting category 4 and CLASS_KBN 400 or 420. The shown name
            ' comes from that mapped item. If two such entries map to the same deposit item, the
            ' deposit row appears twice.
            strSQL.Append("  INNER JOIN (SELECT NYUKIN_ITEM ,NYUKIN_ITEM_MEI ,NYUKIN_ITEM_KEIYAKU FROM M_NYUKIN_ITEM")
            strSQL.Append("              WHERE SETTEI_KBN = " & 4)
            strSQL.Append("                AND CLASS_KBN IN (" & 400 & ", " & 420)
            ' The first parenthesis closes the IN list and the second closes the derived table z.
            strSQL.Append("  )) z ")
            strSQL.Append("    ON z.NYUKIN_ITEM_KEIYAKU = T_DEPOSIT_HIST.NYUKIN_ITEM ")
            ' The code list is comma-joined and tied to the deposit row by TAX_KBN = KBN_CD in the
            ' WHERE clause, which makes it an inner match. A deposit whose tax category has no
            ' active kind-22 code is therefore dropped from the result.
            strSQL.Append(",(SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND=@KBN_KIND AND DFG=" & 0 & ") AS CODE ")
            strSQL.Append("WHERE KEIYAKU_ID = @KEIYAKU_ID")
            strSQL.Append("  AND T_DEPOSIT_HIST.TAX_KBN = KBN_CD")
            ' Only history rows with PROC_KBN 1 are shown.
            strSQL.Append("  AND PROC_KBN = " & 1)

            dt_Data = CreateParamDataTable()
            AddParamDataTable(dt_Data, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(dt_Data, "@KBN_KIND", SqlDbType.SmallInt, 22)

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            dt_BaseData = GetDataTable(strSQL.ToString, dt_Data)
            'ログ出力
            log.Info(mdlCommandTextWithParameters)
            ' Clearing before the loop lets this method be rerun and replace the grid instead of
            ' appending to it, which the index-based writes below rely on.
            dgvAzukari.Rows.Clear()

            ' With no deposits the grid is disabled rather than left as an empty editable area.
            If dt_BaseData.Rows.Count > 0 Then
                dgvAzukari.Enabled = True
            Else
                dgvAzukari.Enabled = False
            End If

            For intRow As Integer = 0 To dt_BaseData.Rows.Count - 1

                'セルの設定
                dgvAzukari.Rows.Add()
                dgvAzukari.Rows(intRow).Cells("colNyukin_Azukari").Value = dt_BaseData.Rows(intRow)("NYUKIN_ITEM_MEI").ToString()
                dgvAzukari.Rows(intRow).Cells("colHenkingaku_Azukari").Value = dt_BaseData.Rows(intRow)("DEPOSIT_GAKU")
                dgvAzukari.Rows(intRow).Cells("colZeikubun_Azukari").Value = dt_BaseData.Rows(intRow)("KBN_MEI")
                dgvAzukari.Rows(intRow).Cells("colZeiritsu_Azukari").Value = dt_BaseData.Rows(intRow)("TAX_RATE")
                dgvAzukari.Rows(intRow).Cells("colZeigaku_Azukari").Value = dt_BaseData.Rows(intRow)("TAX_GAKU")
                dgvAzukari.Rows(intRow).Cells("colHenkinsaki_Azukari").Value = dt_BaseData.Rows(intRow)("KYS_ID")
                dgvAzukari.Rows(intRow).Cells("colHenkinsakimei_Azukari").Value = dt_BaseData.Rows(intRow)("KYS_MEI")

                ' The hidden columns keep the item, tax category and payment category codes behind
                ' the display names shown above.
                dgvAzukari.Rows(intRow).Cells("hidNyukin_Azukari").Value = dt_BaseData.Rows(intRow)("NYUKIN_ITEM")
                dgvAzukari.Rows(intRow).Cells("hidZeikubun_Azukari").Value = dt_BaseData.Rows(intRow)("TAX_KBN")
                dgvAzukari.Rows(intRow).Cells("hidNyukinkubun_Azukari").Value = dt_BaseData.Rows(intRow)("NYUKIN_KBN")
            Next

            System.Windows.Forms.Cursor.Current = Cursors.Default

            Return True
        Catch ex As Exception
            comMsg.DispMsg("E0028", _strDefaultFormText, "預り情報表示")
            log.Error(ex.StackTrace)
            System.Windows.Forms.Cursor.Current = Cursors.Default

            Return False
        End Try

    End Function


    ''' <summary>
    ''' 解約費情報の表示を行う実行関数
    ''' </summary>
    Private Function getKaiyakuhi() As Boolean
        'ログ設定
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim strSQL As New StringBuilder '取得SQL
            Dim dt_Data As New DataTable '検索用DataTable
            Dim dt_BaseData As New DataTable '検索結果格納DataTable

            ' Unlike getKaiyakutsuki, there is no baseline join here, so this grid has no hidden
            ' comparison columns.
            strSQL.Append("SELECT T_KEIYAKU_SEIKYU.*,KYS_MEI ")
            strSQL.Append(" FROM T_KEIYAKU_SEIKYU ")
            strSQL.Append(" LEFT JOIN M_KYS ON T_KEIYAKU_SEIKYU.SEIKYUSAKI_ID = M_KYS.KYS_ID ")
            strSQL.Append(" LEFT JOIN M_NYUKIN_ITEM ON T_KEIYAKU_SEIKYU.NYUKIN_ITEM = M_NYUKIN_ITEM.NYUKIN_ITEM ")
            strSQL.Append("WHERE KEIYAKU_ID   = @KEIYAKU_ID")
            strSQL.Append("  AND KY_SEQ       = @KY_SEQ")
            strSQL.Append("  AND NYUKIN_CLASS = @NYUKIN_CLASS")
            strSQL.Append("  AND SETTEI_KBN   = @SETTEI_KBN")
            ' This excludes CLASS_KBN 400 and 420, the classes getAzukari includes. A charge whose
            ' item has no M_NYUKIN_ITEM row gets a NULL CLASS_KBN, and NULL NOT IN (...) is not
            ' true in SQL, so that charge is dropped too.
            strSQL.Append("  AND CLASS_KBN NOT IN (")
            strSQL.Append("  " & 400)
            strSQL.Append(", " & 420)
            strSQL.Append(" )")

            dt_Data = CreateParamDataTable()
            AddParamDataTable(dt_Data, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(dt_Data, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)
            ' Payment class 42 and setting category 4 are fixed here rather than passed by the
            ' caller.
            AddParamDataTable(dt_Data, "@NYUKIN_CLASS", SqlDbType.SmallInt, 42)
            AddParamDataTable(dt_Data, "@SETTEI_KBN", SqlDbType.SmallInt, 4)

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            dt_BaseData = GetDataTable(strSQL.ToString, dt_Data)
            'ログ出力
            log.Info(mdlCommandTextWithParameters)

            ' As in getKaiyakutsuki, rows are written by index without clearing or toggling
            ' Enabled, so dgvKaiyakuhi is expected to be empty on entry.
            For intRow As Integer = 0 To dt_BaseData.Rows.Count - 1

                'セルの設定
                dgvKaiyakuhi.Rows.Add()
                dgvKaiyakuhi.Rows(intRow).Cells("colNyukin_Kaiyakuhi").Value = dt_BaseData.Rows(intRow)("NYUKIN_ITEM").ToString()
                dgvKaiyakuhi.Rows(intRow).Cells("colSeikyugaku_Kaiyakuhi").Value = dt_BaseData.Rows(intRow)("SEIKYU_GAKU")
                dgvKaiyakuhi.Rows(intRow).Cells("colZeikubun_Kaiyakuhi").Value = dt_BaseData.Rows(intRow)("TAX_KBN")
                dgvKaiyakuhi.Rows(intRow).Cells("colZeiritsu_Kaiyakuhi").Value = dt_BaseData.Rows(intRow)("TAX_RATE")
                dgvKaiyakuhi.Rows(intRow).Cells("colZeigaku_Kaiyakuhi").Value = dt_BaseData.Rows(intRow)("TAX_GAKU")
                dgvKaiyakuhi.Rows(intRow).Cells("colNyukinkubun_Kaiyakuhi").Value = dt_BaseData.Rows(intRow)("NYUKIN_KBN")
                dgvKaiyakuhi.Rows(intRow).Cells("colSeilyusaki_Kaiyakuhi").Value = dt_BaseData.Rows(intRow)("SEIKYUSAKI_ID")
                dgvKaiyakuhi.Rows(intRow).Cells("colSeikyusakimei_Kaiyakuhi").Value = dt_BaseData.Rows(intRow)("KYS_MEI")

                'フラグにより編集不可にする
                If FncConvZeno(dgvKaiyakuhi.Rows(intRow).Cells(2).Value).Equals(0) Or FncConvZeno(dgvKaiyakuhi.Rows(intRow).Cells(2).Value).Equals(1) Then
                    ' This is the same lock rule as getKaiyakutsuki, driven by the cell at index
                    ' 2: 0 or 1 locks cells 3 and 4, 3 locks only cell 3, and anything else
                    ' unlocks both.
                    dgvKaiyakuhi.Rows(intRow).Cells(3).ReadOnly = True
                    dgvKaiyakuhi.Rows(intRow).Cells(4).ReadOnly = True
                ElseIf FncConvZeno(dgvKaiyakuhi.Rows(intRow).Cells(2).Value).Equals(3) Then
                    dgvKaiyakuhi.Rows(intRow).Cells(4).ReadOnly = False
                    dgvKaiyakuhi.Rows(intRow).Cells(3).ReadOnly = True
                Else
                    dgvKaiyakuhi.Rows(intRow).Cells(3).ReadOnly = False
                    dgvKaiyakuhi.Rows(intRow).Cells(4).ReadOnly = False
                End If
            Next

            System.Windows.Forms.Cursor.Current = Cursors.Default

            Return True
        Catch ex As Exception
            comMsg.DispMsg("E0028", _strDefaultFormText, "解約費賃料情報表示")
            log.Error(ex.StackTrace)
            System.Windows.Forms.Cursor.Current = Cursors.Default

            Return False
        End Try

    End Function

    ''' <summary>
    ''' 未収金情報の表示を行う実行関数
    ''' </summary>
    Private Function getMishu() As Boolean
        'ログ設定
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim strSQL As New StringBuilder '取得SQL
            Dim dt_Data As New DataTable '検索用DataTable
            Dim dt_BaseData As New DataTable '検索結果格納DataTable

            ' T_SEIKYU and T_SEIKYUM are comma-joined, with the LEFT JOINs attached to T_SEIKYUM;
            ' the header-to-detail link is made in the WHERE clause.
            strSQL.Append("SELECT SEIKYU_DATE,T_SEIKYUM.*,NYUKIN_ITEM_MEI,KYS_MEI,KBN_MEI ")
            strSQL.Append(" FROM T_SEIKYU,T_SEIKYUM ")
            strSQL.Append(" LEFT JOIN M_KYS ON T_SEIKYUM.SEIKYUSAKI_ID = M_KYS.KYS_ID ")
            strSQL.Append(" LEFT JOIN M_NYUKIN_ITEM ON T_SEIKYUM.NYUKIN_ITEM = M_NYUKIN_ITEM.NYUKIN_ITEM ")
            ' The kind-35 code list supplies the payment category name through NYUKIN_KBN =
            ' KBN_CD. A detail whose category has no active code is left out.
            strSQL.Append(",(SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND=@KBN_KIND AND DFG=" & 0 & ") AS CODE ")
            strSQL.Append(" WHERE T_SEIKYU.KEIYAKU_ID = @KEIYAKU_ID ")
            strSQL.Append(" AND T_SEIKYU.KY_SEQ       = @KY_SEQ")
            strSQL.Append(" AND T_SEIKYU.SEIKYU_ID = T_SEIKYUM.SEIKYU_ID ")
            strSQL.Append(" AND NYUKIN_KBN = KBN_CD ")
            ' Only billings whose expected payment date is earlier than the database's current
            ' time count as overdue.
            strSQL.Append(" AND NYUKIN_YOTEI_DATE < CURRENT_TIMESTAMP ")
            ' NULLs count as 0. For example, an amount of 100000 with tax of 10000 against 50000
            ' paid gives 110000 > 50000, so the row is included; once 110000 has been paid, it
            ' drops out.
            strSQL.Append(" AND ISNULL(SEIKYU_GAKU,0) + ISNULL(TAX_GAKU,0) > ISNULL(NYUKIN_GAKU,0) ")

            dt_Data = CreateParamDataTable()
            AddParamDataTable(dt_Data, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(dt_Data, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)
            AddParamDataTable(dt_Data, "@KBN_KIND", SqlDbType.SmallInt, 35)

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            dt_BaseData = GetDataTable(strSQL.ToString, dt_Data)
            'ログ出力
            log.Info(mdlCommandTextWithParameters)
            ' The grid is cleared and then enabled only when overdue rows exist, the same pattern
            ' as the deposit grid.
            dgvMishu.Rows.Clear()

            If dt_BaseData.Rows.Count > 0 Then
                dgvMishu.Enabled = True
            Else
                dgvMishu.Enabled = False
            End If

            For intRow As Integer = 0 To dt_BaseData.Rows.Count - 1

                'セルの設定
                dgvMishu.Rows.Add()
                dgvMishu.Rows(intRow).Cells("colNyukin_Mishu").Value = dt_BaseData.Rows(intRow)("NYUKIN_ITEM_MEI")
                ' The billing date is reduced to year and month, shown as yyyy/MM.
                dgvMishu.Rows(intRow).Cells("colGaitoutsuki_Mishu").Value = Format(dt_BaseData.Rows(intRow)("SEIKYU_DATE"), "yyyy/MM")
                dgvMishu.Rows(intRow).Cells("colZeikubun_Mishu").Value = dt_BaseData.Rows(intRow)("SEIKYU_GAKU")
                dgvMishu.Rows(intRow).Cells("colSeikyusaki_Mishu").Value = dt_BaseData.Rows(intRow)("SEIKYUSAKI_ID")
                dgvMishu.Rows(intRow).Cells("colSeikyusakimei_Mishu").Value = dt_BaseData.Rows(intRow)("KYS_MEI")
                dgvMishu.Rows(intRow).Cells("colNyukinkubun_Mishu").Value = dt_BaseData.Rows(intRow)("KBN_MEI")
            Next

            System.Windows.Forms.Cursor.Current = Cursors.Default

            Return True
        Catch ex As Exception
            comMsg.DispMsg("E0028", _strDefaultFormText, "未収金情報表示")
            log.Error(ex.StackTrace)
            System.Windows.Forms.Cursor.Current = Cursors.Default

            Return False
        End Try

    End Function

    ''' <summary>
    ''' 過剰金情報の表示を行う実行関数
    ''' </summary>
    Private Function getKazyo() As Boolean
        'ログ設定
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim strSQL As New StringBuilder '取得SQL
            Dim dt_Data As New DataTable '検索用DataTable
            Dim dt_BaseData As New DataTable '検索結果格納DataTable

            ' NYUKIN_GAKU is taken explicitly from T_SEIKYUM, while NYUKIN_DATE comes through the
            ' payment detail and header joins.
            strSQL.Append("SELECT NYUKIN_ITEM_MEI,NYUKIN_DATE,T_SEIKYUM.NYUKIN_GAKU,SEIKYUSAKI_ID,KYS_MEI ")
            strSQL.Append(" FROM T_SEIKYU,T_SEIKYUM ")
            strSQL.Append(" LEFT JOIN M_KYS ON T_SEIKYUM.SEIKYUSAKI_ID = M_KYS.KYS_ID ")
            strSQL.Append(" LEFT JOIN M_NYUKIN_ITEM ON T_SEIKYUM.NYUKIN_ITEM = M_NYUKIN_ITEM.NYUKIN_ITEM ")
            ' A billing line matched by several payment details returns one row per detail, each
            ' with its own payment date. A line with no detail still appears, with an empty date.
            strSQL.Append(" LEFT JOIN T_NYUKINM ON T_NYUKINM.SEIKYU_ID = T_SEIKYUM.SEIKYU_ID AND T_NYUKINM.SEIKYU_SEQ_NO = T_SEIKYUM.SEQ_NO ")
            strSQL.Append(" LEFT JOIN T_NYUKIN ON T_NYUKINM.NYUKIN_ID = T_NYUKIN.NYUKIN_ID ")
            strSQL.Append(" WHERE T_SEIKYU.KEIYAKU_ID = @KEIYAKU_ID ")
            strSQL.Append(" AND T_SEIKYU.KY_SEQ       = @KY_SEQ")
            strSQL.Append(" AND T_SEIKYU.SEIKYU_ID = T_SEIKYUM.SEIKYU_ID ")
            ' Absolute values make the check work for credit lines as well. For example, billed
            ' 50000 plus 5000 tax against 60000 paid gives 55000 < 60000, which is included;
            ' billed -10000 against -12000 paid gives 10000 < 12000, which is also included.
            strSQL.Append(" AND ABS(ISNULL(SEIKYU_GAKU,0) + ISNULL(TAX_GAKU,0)) < ABS(ISNULL(T_SEIKYUM.NYUKIN_GAKU,0)) ")

            dt_Data = CreateParamDataTable()
            AddParamDataTable(dt_Data, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(dt_Data, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            dt_BaseData = GetDataTable(strSQL.ToString, dt_Data)
            'ログ出力
            log.Info(mdlCommandTextWithParameters)
            ' The grid is cleared first and disabled when no overpayment rows are found.
            dgvKazyo.Rows.Clear()

            If dt_BaseData.Rows.Count > 0 Then
                dgvKazyo.Enabled = True
            Else
                dgvKazyo.Enabled = False
            End If

            For intRow As Integer = 0 To dt_BaseData.Rows.Count - 1

                'セルの設定
                dgvKazyo.Rows.Add()
                dgvKazyo.Rows(intRow).Cells("colNyukin_Kazyo").Value = dt_BaseData.Rows(intRow)("NYUKIN_ITEM_MEI")
                ' The payment date is shown as the full yyyy/MM/dd, unlike the month-only date in
                ' the unpaid grid.
                dgvKazyo.Rows(intRow).Cells("colNyukinhi_Kazyo").Value = Format(dt_BaseData.Rows(intRow)("NYUKIN_DATE"), "yyyy/MM/dd")
                dgvKazyo.Rows(intRow).Cells("colNyukingaku_Kazyo").Value = dt_BaseData.Rows(intRow)("NYUKIN_GAKU")
                dgvKazyo.Rows(intRow).Cells("colSeikyusaki_Kazyo").Value = dt_BaseData.Rows(intRow)("SEIKYUSAKI_ID")
                dgvKazyo.Rows(intRow).Cells("colSeikyusakimei_Kazyo").Value = dt_BaseData.Rows(intRow)("KYS_MEI")
            Next

            System.Windows.Forms.Cursor.Current = Cursors.Default

            Return True
        Catch ex As Exception
            comMsg.DispMsg("E0028", _strDefaultFormText, "過剰金情報表示")
            log.Error(ex.StackTrace)
            System.Windows.Forms.Cursor.Current = Cursors.Default

            Return False
        End Try

    End Function

End Class
