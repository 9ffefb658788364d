' Works out the transfer fee and net transfer amount for an owner remittance, and loads the
' per-owner remittance summary grid. GetTesuryoInfo first reads the owner's own transfer setting
' through GetOwnerTransfer and, for one specific setting combination, charges a fixed fee above or
' below a threshold. Any other case goes to GetTesuryo, which takes tax-inclusive fee tiers from
' the database and picks one by comparing the destination bank and branch with the source account
' in _sFurikomiMotoKouzaInfo. GetOwner fills dgvOwnerSokin from the search controls and then
' selects its first row. dgvOwnerSokin_SelectionChanged ignores selections while blnSearch is
' True; otherwise it loads the dependent grids through GetBukkenRoom and GetKouza.
Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Text
Imports System.Windows.Forms
Imports log4net

Partial Public Class frmSokinShuturyoku
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 手数料の取得（振込手数料含む）
    ''' </summary>
    ''' <returns>TesuryoInfo</returns>
    ''' <remarks></remarks>
    Private Function GetTesuryoInfo(ByVal command As SqlCommand,
                                    ByVal bankcd As Integer,
                                    ByVal branchcd As Integer,
                                    ByVal sokingaku As Integer,
                                    ByVal sokinbi As String,
                                    ByVal ownid As String,
                                    ByVal ownseqno As String) As TesuryoInfo
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim ownerinfo As DataTable
        Dim tesuryoinfo As TesuryoInfo
        ' Only exactly one setting row enables the owner-specific fee; zero rows or duplicate rows
        ' fall back to the bank-table fee. GetOwnerTransfer returns an empty table when it fails,
        ' so a failure also falls back.
        ownerinfo = GetOwnerTransfer(command, ownid, ownseqno)
        If (ownerinfo.Rows.Count = 1) Then
            tesuryoinfo.result = True
            ' And does not short-circuit, so all three columns are parsed even when the first test
            ' is already false.
            If (Integer.Parse(ownerinfo.Rows(0)("USE_TYPE")).Equals(2) And
                Integer.Parse(ownerinfo.Rows(0)("TESURYO_PAY_KBN")).Equals(0) And
                Integer.Parse(ownerinfo.Rows(0)("CALC_KBN")).Equals(2)) Then
                ' The comparison is strict, so an amount equal to STANDARD_VALUE is charged
                ' FEE_UNDER. For example, with STANDARD_VALUE 30000, an amount of 30000 uses
                ' FEE_UNDER and 30001 uses FEE_ABOVE.
                If (sokingaku > Decimal.Parse(ownerinfo.Rows(0)("STANDARD_VALUE"))) Then
                    ' When TAX_RATE is null the fee is used as stored; otherwise the result of
                    ' CalcTax on the fee and rate is added to it.
                    If (IsDBNull(ownerinfo.Rows(0).Item("TAX_RATE"))) Then
                        tesuryoinfo.tesuryo = Integer.Parse(ownerinfo.Rows(0)("FEE_ABOVE"))
                    Else
                        tesuryoinfo.tesuryo = Decimal.Parse(ownerinfo.Rows(0)("FEE_ABOVE")) + CalcTax(Decimal.Parse(ownerinfo.Rows(0)("FEE_ABOVE")), Integer.Parse(ownerinfo.Rows(0)("TAX_RATE")))
                    End If
                Else
                    If (IsDBNull(ownerinfo.Rows(0).Item("TAX_RATE"))) Then
                        tesuryoinfo.tesuryo = Integer.Parse(ownerinfo.Rows(0)("FEE_UNDER"))
                    Else
                        tesuryoinfo.tesuryo = Decimal.Parse(ownerinfo.Rows(0)("FEE_UNDER")) + CalcTax(Decimal.Parse(ownerinfo.Rows(0)("FEE_UNDER")), Integer.Parse(ownerinfo.Rows(0)("TAX_RATE")))
                    End If
                End If
                ' The net amount is the remittance minus the fee, e.g. 50000 with a fee of 440
                ' gives 49560.
                tesuryoinfo.furikomigaku = sokingaku - tesuryoinfo.tesuryo
            Else
                ' The setting row exists but is not the fixed-fee combination, so the shared
                ' bank-table lookup is used.
                tesuryoinfo = GetTesuryo(command, bankcd, branchcd, sokingaku, sokinbi)
            End If
        Else
            tesuryoinfo = GetTesuryo(command, bankcd, branchcd, sokingaku, sokinbi)
        End If
        Return tesuryoinfo
    End Function

    ''' <summary>
    ''' 家主別　送金精算情報の抽出
    ''' </summary>
    ''' <returns>家主別送金精算情報 DataTable</returns>
    ''' <remarks></remarks>
    Private Function GetOwnerTransfer(ByVal command As SqlCommand,
                                      ByVal ownid As String,
                                      ByVal ownseqno As String) As DataTable
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim dt As New DataTable()
        Dim sql As New StringBuilder()
        Dim param As DataTable
        Try
            sql.Append("SELECT ")
            sql.Append("  *    ")
            sql.Append("  FROM ")
            sql.Append("  M_OWNER_TRANSFER ")
            ' The owner ID and sequence number together select the setting row; GetTesuryoInfo
            ' treats more than one returned row as having no usable setting.
            sql.Append("WHERE OWNER_ID = @OWNER_ID ")
            sql.Append("  AND SEQ_NO   = @SEQ_NO ")
            param = CreateParamDataTable()
            ' Integer.Parse runs inside the Try, so a non-numeric ID ends in the Catch and not in
            ' the caller.
            AddParamDataTable(param, "@OWNER_ID", SqlDbType.Int, Integer.Parse(ownid))
            AddParamDataTable(param, "@SEQ_NO", SqlDbType.Int, Integer.Parse(ownseqno))

            dt = GetDataTable(command, sql.ToString, param)

            logger.Info(mdlCommandTextWithParameters)

        Catch ex As Exception
            ' On any failure the message is shown and the empty table created above is returned,
            ' so callers get zero rows instead of an exception.
            MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' 手数料の取得（振込手数料含む）
    ''' </summary>
    ''' <returns>TesuryoInfo</returns>
    ''' <remarks></remarks>
    Private Function GetTesuryo(ByVal command As SqlCommand,
                                ByVal bankcd As Integer,
                                ByVal branchcd As Integer,
                                ByVal sokingaku As Integer,
                                ByVal sokinbi As String) As TesuryoInfo
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim sql As New StringBuilder()
        Dim param As DataTable
        Dim dt As DataTable
        Dim tesuryoinfo As TesuryoInfo
        Dim cMsgErr As New CommonMsg

        ' 負担区分が1の時は振込手数料を0円とする
        If _sFurikomiMotoKouzaInfo.futankbn = 1 Then
            tesuryoinfo.result = True
            tesuryoinfo.tesuryo = 0
            tesuryoinfo.furikomigaku = sokingaku
            ' This returns before any query, so no database access or fee-tier check happens for
            ' this charge type.
            Return tesuryoinfo
        End If

        param = CreateParamDataTable()
        AddParamDataTable(param, "@SOKINBI", SqlDbType.VarChar, sokinbi)
        ' Company_id from the application settings selects the company whose TAX_HASU_KBN decides
        ' how tax is rounded below.
        AddParamDataTable(param, "@COMPANY_ID", SqlDbType.SmallInt, ConfigurationManager.AppSettings.[Get]("Company_id"))
        AddParamDataTable(param, "@FURIKOMIGAKU", SqlDbType.Int, sokingaku)
        ' Only tiers with FURIKOMISAKI_KBN equal to 2 are considered.
        AddParamDataTable(param, "@KBN", SqlDbType.Int, 2S)

        ' Each of the three fee columns is returned tax-inclusive, rounded by TAX_HASU_KBN: 0
        ' floors, 2 ceils, and any other value rounds. For a fee of 145 at 8%, the tax is 11.6,
        ' giving 156 when floored and 157 when ceiled or rounded.
        sql.Append("SELECT ")
        sql.Append("        CASE ")
        sql.Append("          WHEN TAX_HASU_KBN = 0 THEN ")
        sql.Append("            DNSN_DOKO_DOSHITEN + FLOOR(DNSN_DOKO_DOSHITEN * SHOHIZEIRITSU / 100) ")
        sql.Append("          WHEN TAX_HASU_KBN = 2 THEN ")
        sql.Append("            DNSN_DOKO_DOSHITEN + CEILING(DNSN_DOKO_DOSHITEN * SHOHIZEIRITSU / 100) ")
        sql.Append("          ELSE ")
        sql.Append("            DNSN_DOKO_DOSHITEN + ROUND(DNSN_DOKO_DOSHITEN * SHOHIZEIRITSU / 100, 0) ")
        sql.Append("        END AS DNSN_DOKO_DOSHITEN ")
        sql.Append("      , CASE ")
        sql.Append("          WHEN TAX_HASU_KBN = 0 THEN ")
        sql.Append("            DNSN_DOKO_TASHITEN + FLOOR(DNSN_DOKO_TASHITEN * SHOHIZEIRITSU / 100) ")
        sql.Append("          WHEN TAX_HASU_KBN = 2 THEN ")
        sql.Append("            DNSN_DOKO_TASHITEN + CEILING(DNSN_DOKO_TASHITEN * SHOHIZEIRITSU / 100) ")
        sql.Append("          ELSE ")
        sql.Append("            DNSN_DOKO_TASHITEN + ROUND(DNSN_DOKO_TASHITEN * SHOHIZEIRITSU / 100, 0) ")
        sql.Append("        END AS DNSN_DOKO_TASHITEN ")
        sql.Append("      , CASE ")
        sql.Append("          WHEN TAX_HASU_KBN = 0 THEN ")
        sql.Append("            DNSN_TAKO + FLOOR(DNSN_TAKO * SHOHIZEIRITSU / 100) ")
        sql.Append("          WHEN TAX_HASU_KBN = 2 THEN ")
        sql.Append("            DNSN_TAKO + CEILING(DNSN_TAKO * SHOHIZEIRITSU / 100) ")
        sql.Append("          ELSE ")
        sql.Append("            DNSN_TAKO + ROUND(DNSN_TAKO * SHOHIZEIRITSU / 100, 0) ")
        sql.Append("        END AS DNSN_TAKO ")
        sql.Append("FROM ")
        sql.Append("( ")
        sql.Append("  SELECT aa.* ")
        ' The tax rate is the one with the latest UNYOBI_FROM on or before the remittance date.
        sql.Append("        ,(SELECT TOP 1 TAX_RATE FROM M_SHOHIZEI WHERE UNYOBI_FROM <= @SOKINBI ORDER BY UNYOBI_FROM DESC) AS SHOHIZEIRITSU" & vbTab)
        sql.Append("        ,(SELECT TAX_HASU_KBN FROM M_COMPANY WHERE COMPANY_ID = @COMPANY_ID) AS TAX_HASU_KBN ")
        sql.Append("  FROM ")
        sql.Append("  ( ")
        sql.Append("    SELECT  TOP 1 DNSN_DOKO_DOSHITEN ")
        sql.Append("                , DNSN_DOKO_TASHITEN ")
        sql.Append("                , DNSN_TAKO ")
        sql.Append("    FROM    M_KOUZA_FURIKOMI_GAKU ")
        ' The tier is the largest FURIKOMI_GAKU not above the amount. With tiers at 1 and 30000,
        ' an amount of 29999 uses tier 1 and 30000 uses tier 30000. An amount below the lowest
        ' tier returns no row.
        sql.Append("    WHERE   FURIKOMI_GAKU <= @FURIKOMIGAKU ")
        sql.Append("      AND   FURIKOMISAKI_KBN = @KBN ")
        sql.Append("    ORDER BY  FURIKOMI_GAKU DESC ")
        sql.Append("  ) aa ")
        sql.Append(") a ")
        dt = GetDataTable(command, sql.ToString(), param)

        logger.Info(mdlCommandTextWithParameters)

        ' No matching tier shows E0108 and returns result False, leaving the fee and net amount
        ' unset.
        If dt.Rows.Count < 1 Then
            cMsgErr.DispMsg("E0108", _strDefaultFormText, "振込手数料")
            logger.Error(cMsgErr.GetMsg("E0108", "振込手数料"))
            tesuryoinfo.result = False
        Else
            tesuryoinfo.result = True
            ' Same bank and same branch uses DNSN_DOKO_DOSHITEN, same bank but another branch uses
            ' DNSN_DOKO_TASHITEN, and a different bank uses DNSN_TAKO.
            If _sFurikomiMotoKouzaInfo.bankcd.CompareTo(bankcd) = 0 Then
                If _sFurikomiMotoKouzaInfo.branchcd.CompareTo(branchcd) = 0 Then
                    tesuryoinfo.tesuryo = CInt(dt.Rows(0)("DNSN_DOKO_DOSHITEN"))
                Else
                    tesuryoinfo.tesuryo = CInt(dt.Rows(0)("DNSN_DOKO_TASHITEN"))
                End If
            Else
                tesuryoinfo.tesuryo = CInt(dt.Rows(0)("DNSN_TAKO"))
            End If
            tesuryoinfo.furikomigaku = sokingaku - tesuryoinfo.tesuryo
        End If
        Return tesuryoinfo
    End Function


    ''' <summary>
    ''' 家主情報一覧取得処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetOwner() As Boolean
        Dim cMsg As New CommonMsg
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' If the operation log cannot be written, the search is abandoned before any query runs.
        If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "送金額(送金先口座ごと)情報抽出処理開始")) Then _
            Return False

        Try
            Dim cfm As New CommonFormat
            Dim dt As DataTable
            Dim sql As New StringBuilder
            Dim param As DataTable
            Dim strFilter As String

            ' 実行SQL生成
            sql.Append("WITH SOKINM_BUKKEN AS (")
            sql.Append(" SELECT SOKIN_DATE, aa.OWNER_ID, aa.BUKKEN_ID, BUKKEN_MEI ")
            sql.Append(" FROM (")
            sql.Append("     SELECT SOKIN_YOTEI_DATE AS SOKIN_DATE, OWNER_ID, BUKKEN_ID ")
            sql.Append("     FROM T_SOKINM ")
            sql.Append("     GROUP BY SOKIN_YOTEI_DATE, OWNER_ID, BUKKEN_ID")
            sql.Append(" ) aa ")
            sql.Append(" INNER JOIN T_BUKKEN bb ON aa.BUKKEN_ID = bb.BUKKEN_ID ")
            sql.Append(") ")
            ' The contract count comes from a LEFT JOIN, so owners without contracts show '-'. The
            ' status shown is the highest SOKIN_END_FLG of the owner's result rows, translated to
            ' a name.
            sql.Append("SELECT FORMAT(a.SOKIN_DATE,'yyyy/MM/dd') AS SOKIN_DATE, OWNER_MEI, SOKIN_GAKU, FURIKOMI_FEE, FURIKOMI_GAKU, ISNULL(CONVERT(varchar,CNT),'-') AS KEIYAKU_CNT, BUKKEN_INFO, a.OWNER_ID, KBN_MEI AS SOKIN_STATUS ")
            sql.Append("FROM (")
            sql.Append(" SELECT SOKIN_TAISHO_DATE AS SOKIN_DATE, OWNER_ID, SUM(SOKIN_GAKU) AS SOKIN_GAKU, SUM(FURIKOMI_FEE) AS FURIKOMI_FEE, SUM(FURIKOMI_GAKU) AS FURIKOMI_GAKU, MAX(SOKIN_END_FLG) AS SOKIN_STATUS ")
            sql.Append(" FROM T_SOKIN_RESULT ")
            sql.Append(" GROUP BY SOKIN_TAISHO_DATE, OWNER_ID ) a ")
            sql.Append("INNER JOIN M_OWNER b ON a.OWNER_ID = b.OWNER_ID ")
            sql.Append("LEFT JOIN (")
            sql.Append(" SELECT SOKIN_DATE, OWNER_ID, COUNT(OWNER_ID) AS CNT ")
            sql.Append(" FROM (")
            sql.Append("     SELECT SOKIN_YOTEI_DATE AS SOKIN_DATE, OWNER_ID, COUNT(KEIYAKU_ID) AS CNT ")
            ' The inner query groups by KEIYAKU_ID, so the outer COUNT gives the number of
            ' distinct contracts, not the number of rows.
            sql.Append("     FROM T_SOKINM WHERE KEIYAKU_ID IS NOT NULL GROUP BY SOKIN_YOTEI_DATE, OWNER_ID, KEIYAKU_ID")
            sql.Append(" ) A ")
            sql.Append(" GROUP BY SOKIN_DATE, OWNER_ID ")
            sql.Append(") c ON a.SOKIN_DATE = c.SOKIN_DATE AND a.OWNER_ID = c.OWNER_ID ")
            sql.Append("INNER JOIN (")
            ' FOR XML PATH joins names as "A, B, ". LEN ignores the trailing space and gives 5, so
            ' SUBSTRING up to position 4 yields "A, B".
            sql.Append(" SELECT SOKIN_DATE, OWNER_ID, SUBSTRING(BUKKEN_INFO, 1, LEN(BUKKEN_INFO) - 1) AS BUKKEN_INFO ")
            sql.Append(" FROM (")
            sql.Append("     SELECT SOKIN_DATE, OWNER_ID, (")
            sql.Append("         SELECT BUKKEN_MEI + ', ' FROM SOKINM_BUKKEN WHERE SOKIN_DATE = x.SOKIN_DATE AND OWNER_ID = x.OWNER_ID ORDER BY BUKKEN_ID FOR XML PATH('')")
            sql.Append("     ) AS BUKKEN_INFO FROM SOKINM_BUKKEN x")
            sql.Append(" ) y ")
            ' This is an inner join, so owners with no T_SOKINM rows for that date are dropped
            ' from the list.
            sql.Append(") d ON a.SOKIN_DATE = d.SOKIN_DATE AND a.OWNER_ID = d.OWNER_ID ")
            ' Rows whose status has no entry of kind 40 in M_KBN are dropped by this inner join.
            sql.Append("INNER JOIN (SELECT KBN_MEI, KBN_CD FROM M_KBN WHERE KBN_KIND = " & CStr(40) & ") e ON a.SOKIN_STATUS = e.KBN_CD ")
            ' Both sides are zero-padded 'yyyy/MM' strings, so string order matches month order.
            sql.Append("WHERE FORMAT(a.SOKIN_DATE,'yyyy/MM') >= @SOKIN_YOTEI_DATE_FROM ")
            sql.Append("AND FORMAT(a.SOKIN_DATE,'yyyy/MM') <= @SOKIN_YOTEI_DATE_TO ")
            ' Each optional filter is appended only when its control is not blank. The matching
            ' parameter is added under the same test below, so the two blocks must stay in step.
            If Not String.IsNullOrWhiteSpace(txtOWNER_ID_FROM.Text) Then
                sql.Append(" AND a.OWNER_ID >= @OWNER_ID_FROM ")
            End If
            If Not String.IsNullOrWhiteSpace(txtOWNER_ID_TO.Text) Then
                sql.Append(" AND a.OWNER_ID <= @OWNER_ID_TO ")
            End If
            If Not String.IsNullOrWhiteSpace(cmbSOKIN_KAKUTEI.Text) Then
                sql.Append(" AND SOKIN_STATUS = @SOKIN_END_FLG ")
            End If
            ' Property names come from one subquery row per property, so the owner row repeats;
            ' grouping on every output column collapses those duplicates.
            sql.Append("GROUP BY a.SOKIN_DATE, OWNER_MEI, SOKIN_GAKU, FURIKOMI_FEE, FURIKOMI_GAKU, CNT, BUKKEN_INFO, a.OWNER_ID, KBN_MEI ")
            sql.Append("ORDER BY a.SOKIN_DATE, a.OWNER_ID")
            Cursor.Current = Cursors.WaitCursor

            param = CreateParamDataTable()
            AddParamDataTable(param, "@SOKIN_YOTEI_DATE_FROM", SqlDbType.VarChar, Format(txtSHORI_NENGETSU_FROM.Value, "yyyy/MM"))
            AddParamDataTable(param, "@SOKIN_YOTEI_DATE_TO", SqlDbType.VarChar, Format(txtSHORI_NENGETSU_TO.Value, "yyyy/MM"))
            If Not String.IsNullOrWhiteSpace(txtOWNER_ID_FROM.Text) Then
                AddParamDataTable(param, "@OWNER_ID_FROM", SqlDbType.Int, txtOWNER_ID_FROM.Text)
            End If
            If Not String.IsNullOrWhiteSpace(txtOWNER_ID_TO.Text) Then
                AddParamDataTable(param, "@OWNER_ID_TO", SqlDbType.Int, txtOWNER_ID_TO.Text)
            End If
            If Not String.IsNullOrWhiteSpace(cmbSOKIN_KAKUTEI.Text) Then
                AddParamDataTable(param, "@SOKIN_END_FLG", SqlDbType.SmallInt, cmbSOKIN_KAKUTEI.SelectedValue)
            End If

            Cursor.Current = Cursors.WaitCursor
            dt = GetDataTable(sql.ToString, param)

            strFilter = mdlCommandTextWithParameters
            log.Info(strFilter)
            ' An empty result clears and disables every grid and action button, shows I0001, and
            ' returns False.
            If (dt.Rows.Count > 0) Then
                dgvOwnerSokin.DataSource = dt
            Else
                If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "表示するデータがありません。")) Then _
                    Return False
                ClearDataGridList(dgvOwnerSokin.DataSource)
                cMsg.DispMsg("I0001")
                ClearDataGridList(dgvKeiyakuSokin.DataSource)
                ClearDataGridList(dgvSokinDetail.DataSource)
                dgvKouzaSokin.Rows.Clear()
                dgvOwnerSokin.Enabled = False
                dgvKeiyakuSokin.Enabled = False
                dgvSokinDetail.Enabled = False
                dgvKouzaSokin.Enabled = False
                btnSentaku.Enabled = False
                btnKaijo.Enabled = False
                btnBrSokinKakutei.Enabled = False
                btnBrSokinKaijo.Enabled = False
                btnSokinTeisei.Enabled = False
                btnOwnerKoujo.Enabled = False
                btnJishaPay.Enabled = False
                btnSokinMake.Enabled = False
                btnFeeUpd.Enabled = False
                btnSokinKakutei.Enabled = False
                Return False
            End If

            ' Clearing blnSearch before selecting row 0 lets the selection handler pass its first
            ' guard, so the first owner's details load.
            dgvOwnerSokin.ClearSelection()
            blnSearch = False

            dgvOwnerSokin.Rows(0).Selected = True
            dgvOwnerSokin.Enabled = True

            ' The row count is written to the operation log; a log-write failure makes the search
            ' report False even though the grid is already filled.
            strFilter = CStr(dt.Rows.Count) & "件取得"
            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, strFilter)) Then Return False

            Cursor.Current = Cursors.Default

            Return True

        Catch ex As Exception
            ' Any exception during query or binding is reported as E0028, and the wait cursor is
            ' reset.
            cMsg.DispMsg("E0028", _strDefaultFormText, "家主ごとの送金額の合計値情報の取得")
            log.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
            Return False
        End Try

    End Function

    Private Sub dgvOwnerSokin_SelectionChanged(sender As Object, e As EventArgs) Handles dgvOwnerSokin.SelectionChanged
        ' This flag is set on every selection event, before any of the guards below.
        blnDgvOwnerSokin = True

        If blnSearch Then Return
        If dgvOwnerSokin.CurrentRow Is Nothing Then Return
        If Not dgvOwnerSokin.CurrentRow.Selected Then Return


        ' Account data is loaded only after the property and contract load succeeds, and both must
        ' succeed for the grids to be enabled.
        Dim bukkenKeiyaku As Boolean = GetBukkenRoom()
        Dim furikomiMoto As Boolean = False
        If bukkenKeiyaku Then
            furikomiMoto = GetKouza()
        End If

        If bukkenKeiyaku AndAlso furikomiMoto Then
            dgvKeiyakuSokin.Enabled = True

            dgvKouzaSokin.Enabled = True

        Else
            ' On failure the dependent grids are cleared and every action button is disabled, so
            ' no action can run against stale details.
            ClearDataGridList(dgvKeiyakuSokin.DataSource)
            dgvKouzaSokin.Rows.Clear()
            ClearDataGridList(dgvSokinDetail.DataSource)
            btnSentaku.Enabled = False
            btnKaijo.Enabled = False
            btnBrSokinKakutei.Enabled = False
            btnBrSokinKaijo.Enabled = False
            dgvSokinDetail.Enabled = False
            btnSokinTeisei.Enabled = False
            btnOwnerKoujo.Enabled = False
            btnJishaPay.Enabled = False
            btnSokinMake.Enabled = False
            btnFeeUpd.Enabled = False
            btnSokinKakutei.Enabled = False
        End If
    End Sub

End Class
