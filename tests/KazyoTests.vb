''' <summary>The overpayment list, the overpayment entry and its planned disposals, and refunds.</summary>
<Collection("REMS")>
Public Class KazyoTests

    <Fact>
    Public Sub KazyoList_ListsTheTenantsSurplusesWithTotal()
        Dim menu = Session.LoginAsAdmin()
        NyukinData.Contracts(menu, 800, 60000, 0)
        Dim kys = 800
        ' overpayments, as receipts beyond the invoice leave them
        KazyoData.NewSurplus(kys, "2026/10/05", 3000)
        KazyoData.NewSurplus(kys, "2026/11/05", 4500)

        Dim list = OpenList(menu, kys)
        Dim grid = list.dgvSurplusList
        Dim rows = Ui.Get(Function() grid.Rows.Cast(Of DataGridViewRow).Select(
            Function(r) CStr(r.Cells("colSURPLUS_MEI").FormattedValue) & "|" & CStr(r.Cells("colSURPLUS_GAKU").FormattedValue) & "|" & CStr(r.Cells("colSURPLUS_ZANDAKA").FormattedValue)).ToList())
        ' One row per surplus shows amount and balance, then a 合計 row with an empty amount and the
        ' balance total 3,000 + 4,500 = 7,500.
        Assert.Equal({"山田太郎800|3,000|3,000", "山田太郎800|4,500|4,500", "合計||7,500"}, rows)

        ' 詳細: both surpluses of the tenant with their balances
        NyukinData.SelectRow(grid, 0)
        Ui.Click(list.btnDetail)
        Dim detail = Ui.WaitForm(Of frmKazyoDetail)()
        Assert.Equal({"3,000", "4,500"}, Ui.Get(Function() detail.dgvDetail.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("colZANGAKU").FormattedValue)).ToArray()))
        Ui.CloseAll()
    End Sub


    <Fact>
    Public Sub KazyoEnt_RegisterUpdateDelete()
        Dim menu = Session.LoginAsAdmin()
        NyukinData.Contracts(menu, 810, 60000, 0)
        Dim kys = 810
        ' The two surpluses seeded here make the detail grid start at 2 rows, so a registration
        ' should bring it to 3.
        KazyoData.NewSurplus(kys, "2026/10/05", 2000)
        KazyoData.NewSurplus(kys, "2026/10/20", 2500)
        Dim keiyaku = NyukinData.KeiyakuOf(kys)

        Dim detail = OpenDetail(menu, kys)
        Assert.Equal(2, Ui.Get(Function() detail.dgvDetail.Rows.Count))

        ' 登録
        Ui.Click(detail.btnInsEnt)
        Dim ent = Ui.WaitForm(Of frmKazyoEnt)()
        Ui.SetText(ent.txtKEIYAKU_ID, CStr(keiyaku))
        Ui.SetText(ent.txtDEPOSIT_GAKU, "6000")
        Ui.Do(Sub()
                  ent.txtDEPOSIT_DATE.Value = Date.Today
                  ent.cmbNYUKIN_KBN.SelectedValue = 1
                  ' Focus moves to 実行 before the click, leaving the last edited field. The tenant
                  ' ID asserted next is expected to have been filled in from the typed contract ID
                  ' by then.
                  ent.btnExc.Focus()
              End Sub)
        Assert.Equal(CStr(kys), Ui.Get(Function() ent.txtKYS_ID.Text))
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Assert.Contains("完了", Ui.Answer())
        ' The screen assigns the new ID, so the row is found by tenant and amount. This relies on
        ' no other live 6,000 surplus existing for this tenant.
        Dim id = CInt(Db.Scalar("SELECT SURPLUS_ID FROM T_SURPLUS WHERE SURPLUS_TARGET_ID = @K AND SURPLUS_GAKU = 6000 AND DFG = 0", "@K", kys))
        Assert.Equal(3, Ui.Get(Function() detail.dgvDetail.Rows.Count))

        ' 更新
        NyukinData.SelectRow(detail.dgvDetail, DetailRow(detail, id))
        Ui.Click(detail.btnUpdEnt)
        ent = Ui.WaitForm(Of frmKazyoEnt)()
        Ui.SetText(ent.txtDEPOSIT_GAKU, "6500")
        Ui.Do(Sub() ent.btnExc.Focus())
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        ' The completion message is dismissed unchecked; the stored amount is checked instead.
        Ui.Answer()
        Assert.Equal(6500D, CDec(Db.Scalar("SELECT SURPLUS_GAKU FROM T_SURPLUS WHERE SURPLUS_ID = @I", "@I", id)))

        ' 削除
        NyukinData.SelectRow(detail.dgvDetail, DetailRow(detail, id))
        Ui.Click(detail.btnDelEnt)
        ent = Ui.WaitForm(Of frmKazyoEnt)()
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Ui.Answer()
        ' Deletion is expected to be logical: the row remains but no longer has DFG = 0, and the
        ' detail grid drops back to 2.
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM T_SURPLUS WHERE SURPLUS_ID = @I AND DFG = 0", "@I", id)))
        Assert.Equal(2, Ui.Get(Function() detail.dgvDetail.Rows.Count))
        Ui.CloseAll()
    End Sub



    <Fact>
    Public Sub HenkinEnt_RefundsToTheTenant_ByOffsetAgainstTheMonthsInvoice()
        Dim menu = Session.LoginAsAdmin()
        Dim first = NyukinData.Contracts(menu, 820, 50000, 0)
        Dim kys = 820
        Dim s1 = KazyoData.NewSurplus(kys, "2026/10/05", 8000)
        KazyoData.NewSurplus(kys, "2026/10/25", 1200)
        Dim seikyu = NyukinData.SeikyuOf(kys, first)

        Dim detail = OpenDetail(menu, kys)
        Dim ent = OpenHenkin(detail, s1)
        ' The refund screen opens with the surplus's balance, 8,000, as its amount.
        Assert.Equal("8,000", Ui.Get(Function() ent.txtREPAY_GAKU.Text))
        FillHenkin(ent, "5000", first.AddDays(24))
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Assert.Contains("完了", Ui.Answer())

        Assert.Equal(5000D, CDec(Db.Scalar("SELECT REPAY_GAKU FROM T_REPAY WHERE SURPLUS_ID = @S AND REPAY_KBN = 100 AND DFG = 0", "@S", s1)))
        ' the refund is offset (入金区分 98) against the tenant's invoice of the refund month
        Assert.Equal(5000D, CDec(Db.Scalar("SELECT SUM(NYUKIN_GAKU) FROM T_NYUKINM WHERE SEIKYU_ID = @S AND NYUKIN_KBN = 98", "@S", seikyu)))
        ' 過剰金詳細: the planned refund of this surplus, and its balance
        Ui.Click(ent.btnEnd)
        NyukinData.SelectRow(detail.dgvDetail, DetailRow(detail, s1))
        ' The planned-disposal grid for the surplus shows one line: date, 返金, the amount and the
        ' payee.
        Assert.Equal({first.AddDays(24).ToString("yyyy/MM/dd") & "|返金|5,000|山田太郎820"}, Ui.Get(Function() detail.dgvYotei.Rows.Cast(Of DataGridViewRow).Select(
            Function(r) CStr(r.Cells("colPAY_DATE").FormattedValue) & "|" & CStr(r.Cells("colPROC_KBN").FormattedValue) & "|" & CStr(r.Cells("colPAY_GAKU").FormattedValue) & "|" & CStr(r.Cells("colPAYEE_MEI").FormattedValue)).ToArray()))
        ' The balance left is 8,000 − 5,000 = 3,000.
        Assert.Equal("3,000", Ui.Get(Function() CStr(detail.dgvDetail.Rows(DetailRow(detail, s1)).Cells("colZANGAKU").FormattedValue)))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub HenkinEnt_TenantRefundWithNoInvoiceToOffset_IsRefusedAndNothingWritten()
        ' This tenant is created without the contracts and invoices that NyukinData.Contracts sets
        ' up, so the refund month has no invoice to offset against.
        Dim kys = NyukinData.NewKys("返金　四子")
        Dim s1 = KazyoData.NewSurplus(kys, "2026/10/05", 3000)
        KazyoData.NewSurplus(kys, "2026/10/06", 900)

        Dim menu = Session.LoginAsAdmin()
        Dim detail = OpenDetail(menu, kys)
        Dim ent = OpenHenkin(detail, s1)
        FillHenkin(ent, "3000", New Date(2026, 12, 25))
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Assert.Equal("相殺処理に失敗しました。", Ui.Answer())
        ' When the offset fails, no refund row is written for the surplus.
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM T_REPAY WHERE SURPLUS_ID = @S", "@S", s1)))
        Ui.CloseAll()
    End Sub

    Private Shared Function OpenHenkin(detail As frmKazyoDetail, surplusId As Integer) As frmHenkinEnt
        NyukinData.SelectRow(detail.dgvDetail, DetailRow(detail, surplusId))
        Ui.Click(detail.btnHenkin)
        Return Ui.WaitForm(Of frmHenkinEnt)()
    End Function

    ''' <summary>返金登録: planned on the day, item 返金, not taxed, the amount.</summary>
    Private Shared Sub FillHenkin(ent As frmHenkinEnt, amount As String, day As Date)
        Ui.Do(Sub()
                  ent.txtREPAY_YOTEI_DATE.Value = day
                  ent.cmbREPAY_ITEM.SelectedIndex = 1
                  ent.cmbTAX_KBN.SelectedValue = 1
              End Sub)
        Ui.SetText(ent.txtREPAY_GAKU, amount)
        ' Focus moves off the amount field before execution, as in the entry test.
        Ui.Do(Sub() ent.btnExc.Focus())
    End Sub

    ''' <summary>
    ''' The list is filtered to one tenant, so its first row opens that tenant's detail.
    ''' </summary>
    Private Shared Function OpenDetail(menu As frmMenu, kys As Integer) As frmKazyoDetail
        Dim list = OpenList(menu, kys)
        NyukinData.SelectRow(list.dgvSurplusList, 0)
        Ui.Click(list.btnDetail)
        Return Ui.WaitForm(Of frmKazyoDetail)()
    End Function

    ''' <summary>
    ''' IDs are compared as strings, so the cell's value type does not matter. First throws when no
    ''' row carries the ID.
    ''' </summary>
    Private Shared Function DetailRow(detail As frmKazyoDetail, surplusId As Integer) As Integer
        Return Ui.Get(Function() detail.dgvDetail.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("colSURPLUS_ID").Value) = CStr(surplusId)).Index)
    End Function

    ''' <summary>
    ''' Setting the same tenant ID as both ends of the range limits the search to that tenant.
    ''' </summary>
    Private Shared Function OpenList(menu As frmMenu, kys As Integer) As frmKazyoList
        Ui.Click(menu.btnKazyo)
        Dim list = Ui.WaitForm(Of frmKazyoList)()
        Ui.SetText(list.txtKYS_ID_FROM, CStr(kys))
        Ui.SetText(list.txtKYS_ID_TO, CStr(kys))
        Ui.Click(list.btnSearch)
        Return list
    End Function

End Class

''' <summary>Overpayments (T_SURPLUS) as a receipt beyond the invoice leaves them.</summary>
Friend NotInheritable Class KazyoData

    ''' <summary>
    ''' The ID is taken from the sequence before the insert so it can be returned. The INSERT …
    ''' SELECT copies property, contract, sequence and room from the tenant's contract row. If no
    ''' T_KEIYAKU row matches, nothing is inserted, though the reserved ID is still returned.
    ''' SURPLUS_TARGET_ID is set to the tenant ID, which the list's tenant range searches on.
    ''' </summary>
    Shared Function NewSurplus(kys As Integer, day As String, gaku As Decimal) As Integer
        Dim id = NyukinData.NextId("seq_SURPLUS_ID")
        Dim keiyaku = NyukinData.KeiyakuOf(kys)
        NyukinData.Exec("INSERT INTO T_SURPLUS (SURPLUS_ID, BUKKEN_ID, KEIYAKU_ID, KY_SEQ, NYUKIN_ITEM, NYUKIN_KBN, ROOM_ID, SURPLUS_DATE, SURPLUS_GAKU, SURPLUS_TANTO_ID, SURPLUS_TARGET, SURPLUS_TARGET_ID, DFG, UPDATETIME) " &
                        "SELECT @ID, BUKKEN_ID, KEIYAKU_ID, KY_SEQ, 6920, 2, ROOM_ID, @D, @G, 'admin', 100, @KYS, 0, SYSDATETIME() FROM T_KEIYAKU WHERE KEIYAKU_ID = @K",
                        "@ID", id, "@D", Date.Parse(day), "@G", gaku, "@KYS", kys, "@K", keiyaku)
        Return id
    End Function

End Class
