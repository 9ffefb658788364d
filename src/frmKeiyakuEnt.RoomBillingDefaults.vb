' Loads a room's stored billing lines into the contract form's billing grids and writes a
' formatted total under each group. One SQL text is built once and run three times, with only
' @SETTEI_KBN changing (1, 2, then 3). Setting 1 rows go into dgvYokutsuki, dgvTougetsu and
' dgvJikaiMaitsuki, setting 2 rows into dgvKeiyakusha, and setting 3 rows into dgvJikai.
' txtBukken_id, txtRoom_id and cmbMonthly_nyukin_kbn must already hold their values, because every
' query and every row reads them.
Partial Public Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

    Private Sub setRoomSeikyu()
        ' The logger is named after the current method, so its entries are tagged with
        ' setRoomSeikyu.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim strSQL As New System.Text.StringBuilder
        ' The select joins the room's billing rows to the item master on NYUKIN_ITEM, keeping only
        ' rows whose DFG is 0 in both tables, and takes SETTEI_KBN and NYUKIN_ITEM_MEI from the
        ' master. The text holds no setting value of its own, which is why the same strSQL can be
        ' reused for all three passes.
        strSQL.Append("SELECT T_ROOM_SEIKYU.*, SETTEI_KBN, NYUKIN_ITEM_MEI ")
        strSQL.Append(" FROM T_ROOM_SEIKYU, M_NYUKIN_ITEM")
        strSQL.Append(" WHERE BUKKEN_ID = @BUKKEN_ID ")
        strSQL.Append(" AND ROOM_ID = @ROOM_ID")
        strSQL.Append(" AND T_ROOM_SEIKYU.DFG = 0")
        strSQL.Append(" AND M_NYUKIN_ITEM.DFG = 0")
        strSQL.Append(" AND T_ROOM_SEIKYU.NYUKIN_ITEM = M_NYUKIN_ITEM.NYUKIN_ITEM")
        strSQL.Append(" AND M_NYUKIN_ITEM.SETTEI_KBN = @SETTEI_KBN")
        Dim dt As DataTable = CreateParamDataTable()
        AddParamDataTable(dt, "@BUKKEN_ID", SqlDbType.Int, txtBukken_id.Text)
        AddParamDataTable(dt, "@ROOM_ID", SqlDbType.Int, txtRoom_id.Text)
        AddParamDataTable(dt, "@SETTEI_KBN", SqlDbType.SmallInt, 1)
        Dim dtr As DataTable = GetDataTable(strSQL.ToString, dt)
        ' The command text with its parameters is logged after each query.
        log.Info(mdlCommandTextWithParameters)
        ' Each grid is cleared before rows are added, so Rows(i) in the loop below points at the
        ' row just added for dtr.Rows(i).
        dgvYokutsuki.Rows.Clear()
        dgvTougetsu.Rows.Clear()
        dgvJikaiMaitsuki.Rows.Clear()  '次回請求
        ' The Decimal starts at 0 and gathers amount plus tax for every setting 1 row.
        Dim sum_maitsuki As Decimal
        For i = 0 To dtr.Rows.Count - 1
            dgvYokutsuki.Rows.Add()
            dgvYokutsuki.Rows(i).Cells("cmbYokutsuki_Nyukin").Value = dtr.Rows(i)("NYUKIN_ITEM").ToString
            dgvYokutsuki.Rows(i).Cells("txtYokutsuki_Seikyugaku").Value = dtr.Rows(i)("SEIKYU_GAKU")
            dgvYokutsuki.Rows(i).Cells("cmbYokutsuki_Zeikubun").Value = dtr.Rows(i)("TAX_KBN")
            dgvYokutsuki.Rows(i).Cells("cmbYokutsuki_Zeiritsu").Value = dtr.Rows(i)("TAX_RATE")
            ' Tax is worked out only when both the amount and the rate are nonzero. Otherwise the
            ' tax cell is left unset. Because And does not short-circuit, both conversions run
            ' every time.
            If com.FncConvZeno(dtr.Rows(i)("SEIKYU_GAKU")) <> 0 And com.FncConvZeno(dtr.Rows(i)("TAX_RATE")) <> 0 Then
                dgvYokutsuki.Rows(i).Cells("txtYokutsuki_Zeigaku").Value = CalcTax(CDec(dtr.Rows(i)("SEIKYU_GAKU")), CInt(dtr.Rows(i)("TAX_RATE")))
            End If
            dgvYokutsuki.Rows(i).Cells("cmbYokutsuki_Nyukinkubun").Value = cmbMonthly_nyukin_kbn.SelectedValue
            dgvYokutsuki.Rows(i).Cells("cmbYokutsuki_Seikyutsuki").Value = dtr.Rows(i)("SEIKYU_MONTH_KBN")
            ' The total is read back from the grid cells rather than from dtr. A row with an
            ' amount of 10000 and a tax cell of 1000 adds 11000.
            sum_maitsuki += com.FncConvZeno(dgvYokutsuki.Rows(i).Cells("txtYokutsuki_Seikyugaku").Value) + com.FncConvZeno(dgvYokutsuki.Rows(i).Cells("txtYokutsuki_Zeigaku").Value)

            ' dgvJikaiMaitsuki gets a copy of the same row, but it is not added to the sum again.
            dgvJikaiMaitsuki.Rows.Add()
            dgvJikaiMaitsuki.Rows(i).Cells("cmbJikaiMaitsuki_Nyukin").Value = dtr.Rows(i)("NYUKIN_ITEM").ToString
            dgvJikaiMaitsuki.Rows(i).Cells("txtJikaiMaitsuki_Seikyugaku").Value = dtr.Rows(i)("SEIKYU_GAKU")
            dgvJikaiMaitsuki.Rows(i).Cells("cmbJikaiMaitsuki_Zeikubun").Value = dtr.Rows(i)("TAX_KBN")
            dgvJikaiMaitsuki.Rows(i).Cells("cmbJikaiMaitsuki_Zeiritsu").Value = dtr.Rows(i)("TAX_RATE")
            If com.FncConvZeno(dtr.Rows(i)("SEIKYU_GAKU")) <> 0 And com.FncConvZeno(dtr.Rows(i)("TAX_RATE")) <> 0 Then
                dgvJikaiMaitsuki.Rows(i).Cells("txtJikaiMaitsuki_Zeigaku").Value = CalcTax(CDec(dtr.Rows(i)("SEIKYU_GAKU")), CInt(dtr.Rows(i)("TAX_RATE")))
            End If
            dgvJikaiMaitsuki.Rows(i).Cells("cmbJikaiMaitsuki_Nyukinkubun").Value = cmbMonthly_nyukin_kbn.SelectedValue
            dgvJikaiMaitsuki.Rows(i).Cells("cmbJikaiMaitsuki_Seikyutsuki").Value = dtr.Rows(i)("SEIKYU_MONTH_KBN")

            dgvTougetsu.Rows.Add()
            dgvTougetsu.Rows(i).Cells("cmbTougetsu_Nyukin").Value = dtr.Rows(i)("NYUKIN_ITEM").ToString
            dgvTougetsu.Rows(i).Cells("txtTougetsu_Seikyugaku").Value = dtr.Rows(i)("SEIKYU_GAKU")
            ' The hid cells keep the loaded amount and tax next to the visible cells, which can be
            ' changed later.
            dgvTougetsu.Rows(i).Cells("hidTougetsu_Seikyugaku").Value = dtr.Rows(i)("SEIKYU_GAKU")
            dgvTougetsu.Rows(i).Cells("cmbTougetsu_Zeikubun").Value = dtr.Rows(i)("TAX_KBN")
            dgvTougetsu.Rows(i).Cells("cmbTougetsu_Zeiritsu").Value = dtr.Rows(i)("TAX_RATE")
            If com.FncConvZeno(dtr.Rows(i)("SEIKYU_GAKU")) <> 0 And com.FncConvZeno(dtr.Rows(i)("TAX_RATE")) <> 0 Then
                dgvTougetsu.Rows(i).Cells("txtTougetsu_Zeigaku").Value = CalcTax(CDec(dtr.Rows(i)("SEIKYU_GAKU")), CInt(dtr.Rows(i)("TAX_RATE")))
                dgvTougetsu.Rows(i).Cells("hidTougetsu_Zeigaku").Value = CalcTax(CDec(dtr.Rows(i)("SEIKYU_GAKU")), CInt(dtr.Rows(i)("TAX_RATE")))
            End If
            dgvTougetsu.Rows(i).Cells("cmbTougetsu_Nyukinkubun").Value = cmbMonthly_nyukin_kbn.SelectedValue
            dgvTougetsu.Rows(i).Cells("cmbTougetsu_Seikyutsuki").Value = dtr.Rows(i)("SEIKYU_MONTH_KBN")
        Next
        ' All three labels show the same figure because the three grids hold the same rows. The
        ' "#,0" format adds thousands separators and drops decimals, so 12345.6 is shown as
        ' "12,346".
        lblMaitsuki_Yokutsuki_Goukei.Text = Format(sum_maitsuki, "#,0")
        lblMaitsuki_Tougetsu_Goukei.Text = Format(sum_maitsuki, "#,0")
        lblJikaiMaitsuki_Goukei.Text = Format(sum_maitsuki, "#,0")

        'Keiyakusha
        dt = Nothing
        ' A new parameter table is built with the same room keys and setting 2.
        dt = CreateParamDataTable()
        AddParamDataTable(dt, "@BUKKEN_ID", SqlDbType.Int, txtBukken_id.Text)
        AddParamDataTable(dt, "@ROOM_ID", SqlDbType.Int, txtRoom_id.Text)
        AddParamDataTable(dt, "@SETTEI_KBN", SqlDbType.SmallInt, 2)
        dtr = GetDataTable(strSQL.ToString, dt)
        log.Info(mdlCommandTextWithParameters)
        dgvKeiyakusha.Rows.Clear()
        ' The sum is reset so the contract-holder total counts only setting 2 rows.
        sum_maitsuki = 0
        For i = 0 To dtr.Rows.Count - 1
            dgvKeiyakusha.Rows.Add()
            dgvKeiyakusha.Rows(i).Cells("cmbKeiyakusha_Nyukin").Value = dtr.Rows(i)("NYUKIN_ITEM").ToString
            dgvKeiyakusha.Rows(i).Cells("txtKeiyakusha_Seikyugaku").Value = dtr.Rows(i)("SEIKYU_GAKU")
            dgvKeiyakusha.Rows(i).Cells("cmbKeiyakusha_Zeikubun").Value = dtr.Rows(i)("TAX_KBN")
            dgvKeiyakusha.Rows(i).Cells("cmbKeiyakusha_Zeiritsu").Value = dtr.Rows(i)("TAX_RATE")
            If com.FncConvZeno(dtr.Rows(i)("SEIKYU_GAKU")) <> 0 And com.FncConvZeno(dtr.Rows(i)("TAX_RATE")) <> 0 Then
                dgvKeiyakusha.Rows(i).Cells("txtKeiyakusha_Zeigaku").Value = CalcTax(CDec(dtr.Rows(i)("SEIKYU_GAKU")), CInt(dtr.Rows(i)("TAX_RATE")))
            End If
            sum_maitsuki += com.FncConvZeno(dgvKeiyakusha.Rows(i).Cells("txtKeiyakusha_Seikyugaku").Value) + com.FncConvZeno(dgvKeiyakusha.Rows(i).Cells("txtKeiyakusha_Zeigaku").Value)
            dgvKeiyakusha.Rows(i).Cells("cmbKeiyakusha_Seikyutsuki").Value = dtr.Rows(i)("SEIKYU_MONTH_KBN")
            dgvKeiyakusha.Rows(i).Cells("cmbKeiyakusha_Nyukinkubun").Value = cmbMonthly_nyukin_kbn.SelectedValue
            ' MONTH_CNT is loaded here and in dgvJikai, but not in the setting 1 grids.
            dgvKeiyakusha.Rows(i).Cells("txtKeiyakusha_Tsuki").Value = dtr.Rows(i)("MONTH_CNT")
            ' A DEPOSIT_FLG of 0 leaves the check box clear, and any other value checks it.
            dgvKeiyakusha.Rows(i).Cells("chkKeiyakusha_Azukari").Value = IIf(com.FncConvZeno(dtr.Rows(i)("DEPOSIT_FLG")) = 0, False, True)
            dgvKeiyakusha.Rows(i).Cells("cmbKeiyakusha_Azukari").Value = dtr.Rows(i)("DEPOSIT_KBN")
            dgvKeiyakusha.Rows(i).Cells("txtKeiyakusha_Biko").Value = dtr.Rows(i)("BIKO")
        Next
        lblKeiyaku_Keiyakusha_Goukei.Text = Format(sum_maitsuki, "#,0")

        dt = Nothing
        dt = CreateParamDataTable()
        AddParamDataTable(dt, "@BUKKEN_ID", SqlDbType.Int, txtBukken_id.Text)
        AddParamDataTable(dt, "@ROOM_ID", SqlDbType.Int, txtRoom_id.Text)
        ' The third pass uses setting 3 and fills dgvJikai, again with a fresh parameter table.
        AddParamDataTable(dt, "@SETTEI_KBN", SqlDbType.SmallInt, 3)
        dtr = GetDataTable(strSQL.ToString, dt)
        log.Info(mdlCommandTextWithParameters)
        dgvJikai.Rows.Clear()
        ' The sum is reset again so lblJikai_Goukei covers only setting 3 rows.
        sum_maitsuki = 0
        For i = 0 To dtr.Rows.Count - 1
            dgvJikai.Rows.Add()
            dgvJikai.Rows(i).Cells("cmbJikai_Nyukin").Value = dtr.Rows(i)("NYUKIN_ITEM").ToString
            dgvJikai.Rows(i).Cells("txtJikai_Seikyugaku").Value = dtr.Rows(i)("SEIKYU_GAKU")
            dgvJikai.Rows(i).Cells("cmbJikai_Zeikubun").Value = dtr.Rows(i)("TAX_KBN")
            dgvJikai.Rows(i).Cells("cmbJikai_Zeiritsu").Value = dtr.Rows(i)("TAX_RATE")
            If com.FncConvZeno(dtr.Rows(i)("SEIKYU_GAKU")) <> 0 And com.FncConvZeno(dtr.Rows(i)("TAX_RATE")) <> 0 Then
                dgvJikai.Rows(i).Cells("txtJikai_Zeigaku").Value = CalcTax(CDec(dtr.Rows(i)("SEIKYU_GAKU")), CInt(dtr.Rows(i)("TAX_RATE")))
            End If
            sum_maitsuki += com.FncConvZeno(dgvJikai.Rows(i).Cells("txtJikai_Seikyugaku").Value) + com.FncConvZeno(dgvJikai.Rows(i).Cells("txtJikai_Zeigaku").Value)
            dgvJikai.Rows(i).Cells("txtJikai_Tsuki").Value = dtr.Rows(i)("MONTH_CNT")
            dgvJikai.Rows(i).Cells("cmbJikai_Nyukinkubun").Value = cmbMonthly_nyukin_kbn.SelectedValue
            dgvJikai.Rows(i).Cells("cmbJikai_Seikyutsuki").Value = dtr.Rows(i)("SEIKYU_MONTH_KBN")
        Next
        lblJikai_Goukei.Text = Format(sum_maitsuki, "#,0")
        ' Clearing selections stops the first cell of each grid from showing as selected after
        ' loading. dgvGyosha is cleared here as well, even though this method adds no rows to it.
        dgvYokutsuki.ClearSelection()
        dgvTougetsu.ClearSelection()
        dgvKeiyakusha.ClearSelection()
        dgvGyosha.ClearSelection()
        dgvJikai.ClearSelection()
        dgvJikaiMaitsuki.ClearSelection()
    End Sub

End Class
