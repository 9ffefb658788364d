' Loads a contract's remittance rules, deduction rules and history into grids, fills the form's
' combo boxes, and runs the save, update or delete chosen by intMode. The three loaders share one
' pattern: they build a parameterised query, run it through CommonMdl.GetDataTable, log the
' command text, clear the target grid and refill it row by row. They return False after showing
' the error instead of throwing. The rule loaders and the history loader key on txtKeiyaku_id, and
' the rule loaders also use txtKySeq and dtpKaishiDate, so those fields must hold the current
' contract before they are called. cmdExc_Click confirms, validates, dispatches to InsertSQL,
' UpdateSQL or DeleteSQL, writes operation logs, and resets the shared wSousaiZanInfo table
' whatever the outcome.
Imports REMS.Common
Imports REMS.CommonConst
Imports REMS.CommonFormat
Imports System.Text
Imports System.Reflection
Imports log4net
Imports System.Data.SqlClient
Imports ScottPlot
Imports System.Net.Mime.MediaTypeNames
Imports System.Linq

Partial Public Class frmKeiyakuEnt
    Inherits Form

    ''' <summary>
    ''' Sokin rule initilize
    ''' </summary>
    ''' <param name="_tarDgv">Target Datagrid</param>
    ''' <param name="_intSettei">Settei type of mode</param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Private Function getSokinRule(ByVal _tarDgv As CustomDataGridView, ByVal _intSettei As Integer) As Boolean
        ' The logger is named after the method. Any exception shows its message, logs the stack
        ' trace, restores the cursor and returns False, so callers rely on the Boolean and never
        ' see the exception.
        Dim _loger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Try
            Dim _strSQL As New StringBuilder
            Dim _prmSQL As New DataTable
            Dim _rtnDt As New DataTable
            Dim i As Integer = 0
            ' The join to M_NYUKIN_ITEM means only rules whose payment item exists in that master
            ' are returned, while only the rule table's own columns are selected.
            _strSQL.Append("SELECT T_KEIYAKU_SOKIN_RULE.* ")
            _strSQL.Append("FROM T_KEIYAKU_SOKIN_RULE,M_NYUKIN_ITEM ")
            _strSQL.Append("WHERE KEIYAKU_ID      = @KEIYAKU_ID")
            _strSQL.Append(" AND  KY_SEQ          = @KY_SEQ")
            _strSQL.Append(" AND GYOMU_KIKAN_FROM = @GYOMU_KIKAN_FROM")
            _strSQL.Append(" AND SETTEI_KBN       = @SETTEI_KBN")
            _strSQL.Append(" AND T_KEIYAKU_SOKIN_RULE.NYUKIN_ITEM = M_NYUKIN_ITEM.NYUKIN_ITEM")
            _prmSQL = CommonMdl.CreateParamDataTable
            ' The id and sequence are passed as the text typed in the form, with Int and SmallInt
            ' declared as their SQL types.
            CommonMdl.AddParamDataTable(_prmSQL, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            CommonMdl.AddParamDataTable(_prmSQL, "@KY_SEQ", SqlDbType.SmallInt, txtKySeq.Text)
            CommonMdl.AddParamDataTable(_prmSQL, "@GYOMU_KIKAN_FROM", SqlDbType.DateTime, dtpKaishiDate.Value)
            ' The same rule table keeps separate rows for each SETTEI_KBN, so the caller's mode
            ' value picks which set fills this grid.
            CommonMdl.AddParamDataTable(_prmSQL, "@SETTEI_KBN", SqlDbType.SmallInt, _intSettei)
            Cursor.Current = Cursors.WaitCursor
            _rtnDt = CommonMdl.GetDataTable(_strSQL.ToString, _prmSQL)
            ' mdlCommandTextWithParameters is read after GetDataTable, so it logs the query just
            ' run.
            _loger.Info(CommonMdl.mdlCommandTextWithParameters)
            ' Clearing first keeps grid row i in step with result row i, because each Rows.Add
            ' appends at the end.
            _tarDgv.Rows.Clear()
            For i = 0 To _rtnDt.Rows.Count - 1
                _tarDgv.Rows.Add()
                _tarDgv.Rows(i).Cells(0).Value = _rtnDt.Rows(i)("NYUKIN_ITEM").ToString
                ' Rates pass through FncConvZeno and are formatted with "#0.##", which drops
                ' trailing zeros, e.g. 10 shows as "10" and 2.5 as "2.5".
                _tarDgv.Rows(i).Cells(1).Value = Format(FncConvZeno(_rtnDt.Rows(i)("SOKIN_RATE")), "#0.##")
                _tarDgv.Rows(i).Cells(2).Value = Format(FncConvZeno(_rtnDt.Rows(i)("TESURYO_RATE")), "#0.##")
                ' The flag column becomes a checkbox value: 0 gives False and any other value
                ' gives True.
                _tarDgv.Rows(i).Cells(3).Value = IIf(_rtnDt.Rows(i)("TAINOU_HOSHO_FLG") = 0, False, True)
            Next
            Cursor.Current = Cursors.Default
            ' Clears the selection so no row looks chosen after loading.
            _tarDgv.ClearSelection()
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            _loger.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sokin Kojo initilize
    ''' </summary>
    ''' <param name="_tarDgv">Target Datagrid</param>
    ''' <param name="_intSettei">Settei type of mode</param>
    ''' <returns>Boolean</returns>
    ''' <remarks></remarks>
    Private Function getSokinKoujoRule(ByVal _tarDgv As CustomDataGridView, ByVal _intSettei As Integer) As Boolean
        Dim _loger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Try
            Dim _strSQL As New StringBuilder
            Dim _prmSQL As New DataTable
            Dim _rtnDt As New DataTable
            Dim i As Integer = 0
            ' Unlike getSokinRule, there is no join to the item master here, so every matching
            ' deduction row is returned.
            _strSQL.Append("SELECT T_KEIYAKU_SOKIN_KOUJO_RULE.* ")
            _strSQL.Append("FROM T_KEIYAKU_SOKIN_KOUJO_RULE ")
            _strSQL.Append("WHERE KEIYAKU_ID      = @KEIYAKU_ID")
            _strSQL.Append(" AND KY_SEQ           = @KY_SEQ")
            _strSQL.Append(" AND GYOMU_KIKAN_FROM = @GYOMU_KIKAN_FROM")
            _strSQL.Append(" AND SETTEI_KBN       = @SETTEI_KBN")
            _prmSQL = CommonMdl.CreateParamDataTable
            CommonMdl.AddParamDataTable(_prmSQL, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            CommonMdl.AddParamDataTable(_prmSQL, "@KY_SEQ", SqlDbType.SmallInt, txtKySeq.Text)
            CommonMdl.AddParamDataTable(_prmSQL, "@GYOMU_KIKAN_FROM", SqlDbType.DateTime, dtpKaishiDate.Value)
            CommonMdl.AddParamDataTable(_prmSQL, "@SETTEI_KBN", SqlDbType.SmallInt, _intSettei)
            Cursor.Current = Cursors.WaitCursor
            _rtnDt = CommonMdl.GetDataTable(_strSQL.ToString, _prmSQL)
            _loger.Info(CommonMdl.mdlCommandTextWithParameters)
            _tarDgv.Rows.Clear()

            For i = 0 To _rtnDt.Rows.Count - 1
                _tarDgv.Rows.Add()
                _tarDgv.Rows(i).Cells(0).Value = _rtnDt.Rows(i)("KOUJO_ITEM").ToString
                ' Amounts go through NumberFormat for display, while the tax class and rate in
                ' cells 2 and 3 are stored unformatted.
                _tarDgv.Rows(i).Cells(1).Value = NumberFormat(FncConvZeno(_rtnDt.Rows(i)("KOUJO_GAKU")))
                ' The raw tax class is written to cell 2 first because the branch below reads it
                ' back from the cell to decide which cells can be edited.
                _tarDgv.Rows(i).Cells(2).Value = _rtnDt.Rows(i)("TAX_KBN")
                _tarDgv.Rows(i).Cells(3).Value = _rtnDt.Rows(i)("TAX_RATE")
                _tarDgv.Rows(i).Cells(4).Value = NumberFormat(FncConvZeno(_rtnDt.Rows(i)("TAX_GAKU")))

                ' Tax class 2 unlocks both the rate and the tax amount. Class 3 unlocks only the
                ' amount. Any other value, including an empty one read as zero, locks both. For
                ' example, a row with TAX_KBN 3 lets the user type a tax amount but not change the
                ' rate.
                If FncConvZeno(_tarDgv.Rows(i).Cells(2).Value).Equals(2) Then
                    _tarDgv.Rows(i).Cells(3).ReadOnly = False
                    _tarDgv.Rows(i).Cells(4).ReadOnly = False
                ElseIf FncConvZeno(_tarDgv.Rows(i).Cells(2).Value).Equals(3) Then
                    _tarDgv.Rows(i).Cells(3).ReadOnly = True
                    _tarDgv.Rows(i).Cells(4).ReadOnly = False
                Else
                    _tarDgv.Rows(i).Cells(3).ReadOnly = True
                    _tarDgv.Rows(i).Cells(4).ReadOnly = True
                End If

            Next
            ' Unlike getSokinRule, this method leaves the grid's selection as it is.
            Cursor.Current = Cursors.Default
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            _loger.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 契約リレーションテーブル読込
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getKeiyakuRireki() As Boolean
        Dim _loger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Try
            Dim _strSQL As New StringBuilder
            Dim _prmSQL As New DataTable
            Dim _rtnDt As New DataTable
            Dim i As Integer = 0

            ' Period dates are formatted in SQL as yyyy/MM/dd strings, so the grid shows them as
            ' text without further formatting.
            _strSQL.Append("SELECT ")
            _strSQL.Append("  FORMAT(T_KEIYAKU_RIREKI.KEIYAKU_KIKAN_FROM,'yyyy/MM/dd') AS KEIYAKU_KIKAN_FROM ")
            _strSQL.Append(" ,FORMAT(T_KEIYAKU_RIREKI.KEIYAKU_KIKAN_TO,'yyyy/MM/dd') AS KEIYAKU_KIKAN_TO ")
            _strSQL.Append(" ,T_KEIYAKU.KY_SEQ ")
            _strSQL.Append(" ,T_KEIYAKU.KY_RENEW_SEQ ")
            _strSQL.Append(" ,T_KEIYAKU.KY_UPD_SEQ ")
            _strSQL.Append(" ,CANCEL_DATE ")
            _strSQL.Append("FROM T_KEIYAKU_RIREKI, T_KEIYAKU ")
            ' The left join keeps contracts that have no cancellation record; for those rows
            ' CANCEL_DATE comes back null.
            _strSQL.Append("LEFT JOIN T_KEIYAKU_CANCEL ON T_KEIYAKU_CANCEL.KEIYAKU_ID = T_KEIYAKU.KEIYAKU_ID AND T_KEIYAKU_CANCEL.KY_SEQ = T_KEIYAKU.KY_SEQ ")
            _strSQL.Append("WHERE T_KEIYAKU.KEIYAKU_ID = @KEIYAKU_ID")
            _strSQL.Append("  AND T_KEIYAKU.KEIYAKU_ID = T_KEIYAKU_RIREKI.KEIYAKU_ID")
            _strSQL.Append("  AND T_KEIYAKU.KY_SEQ     = T_KEIYAKU_RIREKI.KY_SEQ")
            ' Rows are sorted by newest contract sequence first, then by latest period start, and
            ' grid rows follow that order.
            _strSQL.Append(" ORDER BY KY_SEQ DESC ,KEIYAKU_KIKAN_FROM DESC")


            _prmSQL = CommonMdl.CreateParamDataTable
            CommonMdl.AddParamDataTable(_prmSQL, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            Cursor.Current = Cursors.WaitCursor
            _rtnDt = CommonMdl.GetDataTable(_strSQL.ToString, _prmSQL)
            _loger.Info(CommonMdl.mdlCommandTextWithParameters)
            dgvKeiyakuRireki.Rows.Clear()
            For i = 0 To _rtnDt.Rows.Count - 1
                dgvKeiyakuRireki.Rows.Add()

                ' A first renewal sequence of 1 marks the initial contract. An update sequence of
                ' 1 gives the plain label, and any other update sequence marks a revision of it.
                If _rtnDt.Rows(i)("KY_RENEW_SEQ") = "1" Then
                    If _rtnDt.Rows(i)("KY_UPD_SEQ") = "1" Then
                        dgvKeiyakuRireki.Rows(i).Cells("colKAISU").Value = "【初回契約】"
                    Else
                        dgvKeiyakuRireki.Rows(i).Cells("colKAISU").Value = "【初回契約】(改定)"
                    End If
                Else
                    ' For later renewals a cancellation date takes priority. A null CANCEL_DATE
                    ' turns into an empty string through ToString, so contracts that were not
                    ' cancelled fall through to the renewal label.
                    If Not String.IsNullOrWhiteSpace(_rtnDt.Rows(i).Item("CANCEL_DATE").ToString()) Then '解約
                        dgvKeiyakuRireki.Rows(i).Cells("colKAISU").Value = "【解約】"
                    Else
                        If _rtnDt.Rows(i)("KY_UPD_SEQ") = "1" Then
                            ' The renewal count shown is KY_RENEW_SEQ minus one, because
                            ' subtraction binds tighter than &. For example, KY_RENEW_SEQ 3 with
                            ' KY_UPD_SEQ 1 gives "【更新】2回目", and with KY_UPD_SEQ 2 gives
                            ' "【更新】2回目(改定)".
                            dgvKeiyakuRireki.Rows(i).Cells("colKAISU").Value = "【更新】" & Int32.Parse(_rtnDt.Rows(i)("KY_RENEW_SEQ")) - 1 & "回目"
                        Else
                            dgvKeiyakuRireki.Rows(i).Cells("colKAISU").Value = "【更新】" & Int32.Parse(_rtnDt.Rows(i)("KY_RENEW_SEQ")) - 1 & "回目(改定)"
                        End If
                    End If
                End If
                dgvKeiyakuRireki.Rows(i).Cells("colKEIYAKU_KIKAN_FROM").Value = _rtnDt.Rows(i)("KEIYAKU_KIKAN_FROM")
                dgvKeiyakuRireki.Rows(i).Cells("colKEIYAKU_KIKAN_TO").Value = _rtnDt.Rows(i)("KEIYAKU_KIKAN_TO")
                ' The contract sequence is stored in each row next to the displayed label and
                ' dates.
                dgvKeiyakuRireki.Rows(i).Cells("colKY_SEQ").Value = _rtnDt.Rows(i)("KY_SEQ")
            Next
            Cursor.Current = Cursors.Default
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            _loger.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Setting of all combo-box
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub setCmb()
        'Case class
        Call Common.SetComboBox.SetCmbKbn(cmbKeiyaku_class_cd, True, 19)

        '契約更新区分
        Call Common.SetComboBox.SetCmbKbn(cmbKeiyaku_renew_flg, True, 16)

        ' The integer list is passed to the shared combo helpers as a code list. The list is
        ' reused below, so each block clears it before adding its own code.
        Dim _lstInt As New List(Of Integer)
        _lstInt.Add(2)
        Call Common.SetComboBox.SetCmbKbnCd(cmbKeiyaku_status, True, 18, _lstInt)

        '月次既収有無区分
        Call Common.SetComboBox.SetCmbKbn(cmbMonthly_nyukin_kbn, True, 35)

        ' Creates a new list instead of clearing, so the list already handed to the status combo
        ' is left unchanged.
        _lstInt = New List(Of Integer)
        _lstInt.Add(1)

        '適用_入金項目
        Call Common.SetComboBox.SetCmbNyukinkoumoku(cmbYokutsuki_Nyukin, True, _lstInt)

        '適用_税区分
        Call Common.SetComboBox.SetCmbKbn(cmbYokutsuki_Zeikubun, True, 22)

        '適用_税率
        Call Common.SetComboBox.SetCmbTax(cmbYokutsuki_Zeiritsu, True)

        '適用_入金区分
        Call Common.SetComboBox.SetCmbKbn(cmbYokutsuki_Nyukinkubun, True, 35)

        '適用_請求月
        Call Common.SetComboBox.SetCmbKbn(cmbYokutsuki_Seikyutsuki, True, 10)

        '当月_入金項目
        Call Common.SetComboBox.SetCmbNyukinkoumoku(cmbTougetsu_Nyukin, True, _lstInt)

        '当月_税区分
        Call Common.SetComboBox.SetCmbKbn(cmbTougetsu_Zeikubun, True, 22)

        '当月_税率
        Call Common.SetComboBox.SetCmbTax(cmbTougetsu_Zeiritsu, True)

        '当月_入金区分
        Call Common.SetComboBox.SetCmbKbn(cmbTougetsu_Nyukinkubun, True, 35)

        '当月_請求月
        Call Common.SetComboBox.SetCmbKbn(cmbTougetsu_Seikyutsuki, True, 10)
        'Free rent
        Call Common.SetComboBox.SetCmbKbn(txtTougetsu_Freerent_tekiyokbn, True, 62)
        '契約者工事_入金項目
        Call _lstInt.Clear()
        ' The contractor-construction item combo gets code 3 when _isKyRenew is set and code 2
        ' otherwise, so this flag must be set before setCmb runs.
        If _isKyRenew Then
            _lstInt.Add(3)
        Else
            _lstInt.Add(2)
        End If
        Call Common.SetComboBox.SetCmbNyukinkoumoku(cmbKeiyakusha_Nyukin, True, _lstInt)

        '契約者工事_税区分
        Call Common.SetComboBox.SetCmbKbn(cmbKeiyakusha_Zeikubun, True, 22)

        '契約者工事_税率
        Call Common.SetComboBox.SetCmbTax(cmbKeiyakusha_Zeiritsu, True)

        '契約者工事_入金区分
        Call Common.SetComboBox.SetCmbKbn(cmbKeiyakusha_Nyukinkubun, True, 35)

        '契約者工事_請求月
        Call Common.SetComboBox.SetCmbKbn(cmbKeiyakusha_Seikyutsuki, True, 10)

        '契約者工事_預り区分
        Call Common.SetComboBox.SetCmbKbn(cmbKeiyakusha_Azukari, True, 47)

        '業者工事_入金項目
        Call _lstInt.Clear()
        _lstInt.Add(8)
        Call Common.SetComboBox.SetCmbNyukinkoumoku(cmbGyosha_Nyukin, True, _lstInt)

        '業者工事_税区分
        Call Common.SetComboBox.SetCmbKbn(cmbGyosha_Zeikubun, True, 22)

        '業者工事_税率
        Call Common.SetComboBox.SetCmbTax(cmbGyosha_Zeiritsu, True)

        '業者工事_入金区分
        Call Common.SetComboBox.SetCmbKbn(cmbGyosha_Nyukinkubun, True, 63)

        '次回_入金項目
        Call _lstInt.Clear()
        _lstInt.Add(3)
        Call Common.SetComboBox.SetCmbNyukinkoumoku(cmbJikai_Nyukin, True, _lstInt)

        '次回_税区分
        Call Common.SetComboBox.SetCmbKbn(cmbJikai_Zeikubun, True, 22)

        '次回_税率
        Call Common.SetComboBox.SetCmbTax(cmbJikai_Zeiritsu, True)

        '次回_入金区分
        Call Common.SetComboBox.SetCmbKbn(cmbJikai_Nyukinkubun, True, 35)

        '次回_請求月
        Call Common.SetComboBox.SetCmbKbn(cmbJikai_Seikyutsuki, True, 10)

        '次回毎月_入金項目
        Call _lstInt.Clear()
        _lstInt.Add(1)
        Call Common.SetComboBox.SetCmbNyukinkoumoku(cmbJikaiMaitsuki_Nyukin, True, _lstInt)

        '次回毎月_税区分
        Call Common.SetComboBox.SetCmbKbn(cmbJikaiMaitsuki_Zeikubun, True, 22)

        '次回毎月_税率
        Call Common.SetComboBox.SetCmbTax(cmbJikaiMaitsuki_Zeiritsu, True)

        '次回毎月_入金区分
        Call Common.SetComboBox.SetCmbKbn(cmbJikaiMaitsuki_Nyukinkubun, True, 35)

        '次回毎月_請求月
        Call Common.SetComboBox.SetCmbKbn(cmbJikaiMaitsuki_Seikyutsuki, True, 10)

        '入金月
        Call Common.SetComboBox.SetCmbKbn(cmbNyukintsuki, False, 10)

        '入金日
        Call Common.SetComboBox.SetCmbKbn(cmbNyukinhi, False, 12)

        '送金月
        Call Common.SetComboBox.SetCmbKbn(cmbSokintsuki, False, 10)

        '送金日
        Call Common.SetComboBox.SetCmbKbn(cmbSokinhi, False, 12)

        '毎月_入金項目
        Call _lstInt.Clear()
        _lstInt.Add(1)
        Call Common.SetComboBox.SetCmbNyukinkoumoku(cmbMaitsuki_Nyukin, True, _lstInt)

        '毎月_控除_入金項目
        Call _lstInt.Clear()
        _lstInt.Add(9)
        Call Common.SetComboBox.SetCmbNyukinkoumoku(cmbMaitsuki_Koujo_Nyukin, True, _lstInt)

        '毎月_控除_税区分
        Call Common.SetComboBox.SetCmbKbn(cmbMaitsuki_Koujo_Zeikubun, True, 22)

        '毎月_控除_税率
        Call Common.SetComboBox.SetCmbTax(cmbMaitsuki_Koujo_Zeiritsu, True)

        '契約時_入金項目
        Call _lstInt.Clear()
        _lstInt.Add(2)
        Call Common.SetComboBox.SetCmbNyukinkoumoku(cmbKeiyaku_Nyukin, True, _lstInt)

        '契約時_控除_入金項目
        Call _lstInt.Clear()
        _lstInt.Add(9)
        Call Common.SetComboBox.SetCmbNyukinkoumoku(cmbKeiyaku_Koujo_Nyukin, True, _lstInt)

        '契約時_控除_税区分
        Call Common.SetComboBox.SetCmbKbn(cmbKeiyaku_Koujo_Zeikubun, True, 22)

        '契約時_控除_税率
        Call Common.SetComboBox.SetCmbTax(cmbKeiyaku_Koujo_Zeiritsu, True)

        '更新_入金項目
        Call _lstInt.Clear()
        _lstInt.Add(3)
        Call Common.SetComboBox.SetCmbNyukinkoumoku(cmbKoshin_Nyukin, True, _lstInt)

        '更新_控除_入金項目
        Call _lstInt.Clear()
        _lstInt.Add(9)
        Call Common.SetComboBox.SetCmbNyukinkoumoku(cmbKoshin_Koujo_Nyukin, True, _lstInt)

        '更新_控除_税区分
        Call Common.SetComboBox.SetCmbKbn(cmbKoshin_Koujo_Zeikubun, True, 22)

        '更新_控除_税率
        Call Common.SetComboBox.SetCmbTax(cmbKoshin_Koujo_Zeiritsu, True)

        ' Company accounts fill both account combos. getCompanyKouza does not catch errors, so a
        ' query failure propagates out of setCmb.
        Dim dt As New DataTable
        dt = getCompanyKouza()
        cmbNyukin_kouza1.DataSource = dt
        cmbNyukin_kouza1.DisplayMember = "MEISHO"
        cmbNyukin_kouza1.ValueMember = "KOUZA_SEQ_NO"
        ' The second combo gets its own copy of the table. Two combos bound to the same DataTable
        ' share a currency manager, so picking an account in one would move the other.
        Dim tmpDt = dt.Copy
        cmbNyukin_kouza2.DataSource = tmpDt
        cmbNyukin_kouza2.DisplayMember = "MEISHO"
        cmbNyukin_kouza2.ValueMember = "KOUZA_SEQ_NO"

        ' The account-count combo only offers "1" and "2", and DropDownList stops free typing.
        With cmbKouza_count
            .DropDownStyle = ComboBoxStyle.DropDownList
            .Items.Add("1")
            .Items.Add("2")
        End With
    End Sub
    ''' <summary>
    ''' 自社口座 取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getCompanyKouza() As DataTable

        ' Returns the raw result table. Exceptions from the query are not handled here and reach
        ' the caller.
        Dim dtRtn As New DataTable

        Dim _strSql As New StringBuilder
        ' The first SELECT adds a row where every column is NULL, which gives the combos an empty
        ' first choice. Because NULL sorts lowest, ORDER BY KOUZA_SEQ_NO keeps that row at the
        ' top.
        _strSql.Append("SELECT NULL AS MEISHO,NULL AS KOUZA_SEQ_NO,NULL AS BANK_MEI,NULL AS BRANCH_MEI,NULL AS KBN_MEI,NULL AS KOUZA_NO,NULL AS KOUZA_MEIGI ")
        _strSql.Append("UNION ")
        ' The display text is the account sequence number, a colon, and then bank, branch, account
        ' kind name, account number and holder separated by tab characters.
        _strSql.Append("SELECT CONCAT(KOUZA_SEQ_NO,':',BANK_MEI,char(9),BRANCH_MEI,char(9),KBN_MEI,char(9),KOUZA_NO,char(9),KOUZA_MEIGI) AS MEISHO ")
        _strSql.Append(", KOUZA_SEQ_NO,BANK_MEI,BRANCH_MEI,KBN_MEI,KOUZA_NO,KOUZA_MEIGI ")
        _strSql.Append(" FROM M_COMPANY_KOUZA ")
        ' Account kind names come from M_KBN rows of kind @KBN_KIND (set to 24 below) with DFG 0,
        ' joined on KOUZA_KIND.
        _strSql.Append(" , (SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND=@KBN_KIND AND DFG=" & 0 & ") AS CODE")
        _strSql.Append(" , M_BANK")
        _strSql.Append(" WHERE COMPANY_ID = @COMPANY_ID ")
        _strSql.Append(" AND KOUZA_KIND = KBN_CD ")
        _strSql.Append(" AND M_COMPANY_KOUZA.BANK_CD = M_BANK.BANK_CD")
        _strSql.Append(" AND M_COMPANY_KOUZA.BRANCH_CD = M_BANK.BRANCH_CD")
        _strSql.Append(" AND M_COMPANY_KOUZA.DFG = " & 0)
        _strSql.Append(" ORDER BY KOUZA_SEQ_NO ")
        Dim _prmSQL As DataTable = CommonMdl.CreateParamDataTable
        Call CommonMdl.AddParamDataTable(_prmSQL, "@KBN_KIND", SqlDbType.SmallInt, 24)
        ' The company id is read from the application setting "Company_id", so only that company's
        ' accounts are listed.
        Call CommonMdl.AddParamDataTable(_prmSQL, "@COMPANY_ID", SqlDbType.SmallInt, Configuration.ConfigurationManager.AppSettings.Get("Company_id"))
        dtRtn = CommonMdl.GetDataTable(_strSql.ToString, _prmSQL)
        Return dtRtn
    End Function
    ''' <summary>
    ''' Press Enter at Textbox Kanjo to move to next contronl or not
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmKeiyakuEnt_KeyDown(sender As Object, e As KeyEventArgs)
        ' Enter acts like Tab and Shift+Enter like Shift+Tab, because ProcessTabKey is given Not
        ' e.Shift. This is skipped when the active control's ToString mentions DataGridView or
        ' dgv, so grids keep their own Enter handling.
        Dim _tmpControl As Control = ActiveControl
        Dim CT As String = ""
        ' With no active control the string stays empty, so the Enter-as-Tab rule still applies.
        If _tmpControl IsNot Nothing Then
            CT = _tmpControl.ToString()
        End If
        If Not (CT.Contains("DataGridView") Or CT.Contains("dgv")) Then
            If e.KeyCode = Keys.Enter Then
                Call ProcessTabKey(Not e.Shift)
                ' Marking the key handled stops Enter from also reaching the control that had
                ' focus.
                e.Handled = True
            End If
        End If
    End Sub
    Private Sub cmdExc_Click(sender As Object, e As EventArgs) Handles btnExc.Click
        Dim _msgHd As New CommonMsg
        Dim _con As New CommonControl
        Dim _loger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        ' Sets up the custom log4net log named by _log4netLogName before any work is done.
        Call CommonMdl.CreateCustomLog(_log4netLogName)

        Try
            '実行確認メッセージ
            Dim _msgRet As DialogResult
            ' Mode 1 is insert, 2 is update and 3 is delete, and each gets its own confirmation
            ' message. Any other mode shows E0028 and stops before anything is saved.
            Select Case intMode
                Case 1
                    _msgRet = _msgHd.DispMsg("Q0001", _strDefaultFormText)
                Case 2
                    _msgRet = _msgHd.DispMsg("Q0003", _strDefaultFormText)
                Case 3
                    _msgRet = _msgHd.DispMsg("Q0002", _strDefaultFormText)
                Case Else

                    Call _msgHd.DispMsg("E0028", _strDefaultFormText, "処理モードが不正なため実行確認メッセージの表示")
                    Exit Sub
            End Select

            'メッセージでNoを押下された場合は処理終了
            If _msgRet = DialogResult.No Then Exit Sub

            'データチェック
            If Not SaveDataCheck() Then Exit Sub

            ' Delete mode runs an extra check first. A result of 3 shows E0154 and aborts, 9
            ' aborts without a message here, and any other value lets the delete go ahead.
            If intMode = 3 Then
                'column check
                Dim Msg As Integer = IsNotExistNyukin()
                If Msg = 3 Then
                    _msgHd.DispMsg("E0154", Me.Text)
                    Exit Sub
                ElseIf Msg = 9 Then
                    Exit Sub
                End If
            End If

            '操作ログ出力
            If Not CommonMdl.FuncOperationLog(CommonMdl.CreateOperationLog(OpeMode.Start, Me.Text, btnExc.Text & "処理開始")) Then
                ' A failed operation-log write only shows a message; the save still goes ahead.
                Call _msgHd.DispMsg("E0001", Text, "操作ログ")
            End If

            Dim _ret As Integer
            '処理モードに合わせて処理
            Select Case intMode
                Case 1
                    _ret = InsertSQL()
                Case 2
                    _ret = UpdateSQL()
                Case 3
                    _ret = DeleteSQL()
            End Select

            ' The work columns and contents of wSousaiZanInfo are cleared before the result is
            ' checked, so nothing left from this run leaks into the next one, whether it succeeded
            ' or not.
            clearDt()

            '*************************************************
            '*captop variables
            '*************************************************
            wSousaiZanInfo.Reset()

            '処理結果判定
            Select Case _ret
                Case 0
                    ' On success, _blnFirst is cleared and the form is reset through setIns or
                    ' setUpd to match the mode. Delete mode calls neither.
                    Call _msgHd.DispMsg("I0002", Text, Text, , , , )
                    _blnFirst = False
                    Select Case intMode
                        Case 1
                            setIns()
                        Case 2
                            setUpd()
                    End Select
                Case 9
                    ' A result of 9 shows an error and writes a failure operation log. Result
                    ' codes other than 0 and 9 skip both branches.
                    Call _msgHd.DispMsg("E0028", Text, Text)
                    '操作ログ出力
                    If Not CommonMdl.FuncOperationLog(CommonMdl.CreateOperationLog(OpeMode.Failed, Me.Text, "異常終了：" & btnExc.Text & "処理")) Then
                        Call _msgHd.DispMsg("E0001", Text, "操作ログ")
                    End If
            End Select

            '操作ログ出力
            If Not CommonMdl.FuncOperationLog(CommonMdl.CreateOperationLog(OpeMode.Start, Me.Text, btnExc.Text & "処理終了")) Then
                Call _msgHd.DispMsg("E0001", Text, "操作ログ")
            End If

            ' Only a successful run closes the form through btnEnd_Click and sets the list form's
            ' row label to -1.
            If _ret = 0 Then
                '　一覧のダーティフラグを有効にする()
                Call btnEnd_Click(sender, e)
                _frmKL.lblRow.Text = -1
            End If


        Catch ex As Exception
            ' The error path repeats the same cleanup as the normal path before showing the
            ' message; no failure operation log is written here.
            clearDt()

            '*************************************************
            '*captop variables
            '*************************************************
            wSousaiZanInfo.Reset()

            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Remove work columns of wSousaiZanInfo
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub clearDt()
        ' SOUSAIZAN and NYUKIN_DATE are removed together, only when SOUSAIZAN exists and can be
        ' removed, so calling this again or on a fresh table does nothing.
        Dim _colXX As DataColumnCollection = wSousaiZanInfo.Columns
        If _colXX.Contains("SOUSAIZAN") AndAlso _
        _colXX.CanRemove(_colXX("SOUSAIZAN")) Then
            _colXX.Remove("SOUSAIZAN")
            _colXX.Remove("NYUKIN_DATE")
        End If

    End Sub


End Class
