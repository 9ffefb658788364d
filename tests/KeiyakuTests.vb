''' <summary>The contract list (契約一覧) and the contract entry (契約登録, 契約更新).</summary>
<Collection("REMS")>
Public Class KeiyakuTests

    <Fact>
    Public Sub Keiyaku_RegisterTwo_ListFindsThem()
        Dim menu = Session.LoginAsAdmin()
        Dim s = Ky.SeedByScreens(menu, "一覧荘", "ｲﾁﾗﾝｿｳ", "山田太郎", "鈴木花子")
        Ui.Click(menu.btnKeiyakuList)
        Dim list = Ui.WaitForm(Of frmKeiyakuList)()

        Assert.Contains("完了", Ky.Register(list, s.No, 0, s.Kys(0)))
        Assert.Contains("完了", Ky.Register(list, s.No, 1, s.Kys(1)))

        Dim t = Db.Table("SELECT K.KYS_ID, R.ROOM_NO, K.KEIYAKU_STATUS FROM T_KEIYAKU K JOIN T_ROOM R ON R.BUKKEN_ID = K.BUKKEN_ID AND R.ROOM_ID = K.ROOM_ID WHERE K.BUKKEN_ID = @B ORDER BY R.ROOM_NO", "@B", s.Id)
        Assert.Equal(2, t.Rows.Count)
        Assert.Equal("101", CStr(t.Rows(0)("ROOM_NO")))
        Assert.Equal(s.Kys(1), CInt(t.Rows(1)("KYS_ID")))
        Assert.Equal(2, CInt(Db.Scalar("SELECT COUNT(*) FROM T_KEIYAKU_TENANT T JOIN T_KEIYAKU K ON K.KEIYAKU_ID = T.KEIYAKU_ID WHERE K.BUKKEN_ID = @B", "@B", s.Id)))

        Ui.SetText(list.txtBukkenNo, CStr(s.No))
        Ui.Click(list.btnSearch)
        Dim names = Ui.Get(Function() list.dgvKeiyakuList.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("colKYS_mei").Value)).ToList())
        Assert.Equal({"山田太郎", "鈴木花子"}, names.OrderBy(Function(n) n).ToArray())
        ' CSV of the grid: a header and the two contracts
        Dim lines = Sk.Csv(list.btnCsv)
        Assert.Equal(3, lines.Length)
        Assert.Single(lines.Skip(1), Function(l) l.Contains("山田太郎") AndAlso l.Contains("101"))
        Assert.Single(lines.Skip(1), Function(l) l.Contains("鈴木花子") AndAlso l.Contains("102"))
        ' Search by tenant (契約者ID, through the contract's tenants)
        Ui.SetText(list.txtKysId, CStr(s.Kys(1)))
        Ui.Click(list.btnSearch)
        Assert.Equal({"鈴木花子"}, Ui.Get(Function() list.dgvKeiyakuList.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("colKYS_mei").Value)).ToArray()))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub Keiyaku_RoomLeftEmpty_ShowsItsMessage_WritesNothing()
        Dim menu = Session.LoginAsAdmin()
        Ky.Seed(20)
        Ui.Click(menu.btnKeiyakuList)
        Dim list = Ui.WaitForm(Of frmKeiyakuList)()
        Ui.Click(list.btnKeiyakuIns)
        Dim ent = Ui.WaitForm(Of frmKeiyakuEnt)()
        Ky.Type(ent.txtBukken_no, "20", ent.txtKys_id)
        Ky.Type(ent.txtKys_id, "20", ent.txtKeiyaku_tanto_id)
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Assert.Equal("部屋番号を入力してください。", Ui.Answer())
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM T_KEIYAKU WHERE BUKKEN_ID = 20")))
        Ui.CloseAll()
    End Sub

    ''' <summary>
    ''' The first invoice of a contract that starts on the 3rd is prorated by day, the others are the rent;
    ''' a contract's key money is billed once, with its first month.
    ''' </summary>
    <Fact>
    Public Sub Keiyaku_RegisterWithRent_WritesInvoices_FirstMonthProrated()
        Dim menu = Session.LoginAsAdmin()
        Dim s = Ky.SeedByScreens(menu, "家賃荘", "ﾔﾁﾝｿｳ", "田中一郎", "佐藤花子")
        Ui.Click(menu.btnKeiyakuList)
        Dim list = Ui.WaitForm(Of frmKeiyakuList)()
        Dim first = New Date(Date.Today.Year, Date.Today.Month, 1).AddMonths(2)

        Assert.Contains("完了", Ky.RegisterWithItems(list, s.No, 0, s.Kys(0), first.AddDays(2), 80000))
        Assert.Contains("完了", Ky.RegisterWithItems(list, s.No, 1, s.Kys(1), first, 60000, 120000))

        Dim a = Ky.Invoices(s.Id, s.Kys(0))
        Dim days = Date.DaysInMonth(first.Year, first.Month)
        Assert.Equal(25, a.Rows.Count)
        Assert.Equal(Math.Floor(80000D * (days - 2) / days), CDec(a.Rows(0)("SEIKYU_GAKU_TOTAL")))
        Assert.Equal(1, CInt(a.Rows(0)("HIWARI_KBN")))
        Assert.Equal(first, CDate(a.Rows(0)("SEIKYU_MONTH")))
        Assert.All(a.Rows.Cast(Of DataRow).Skip(1), Sub(r) Assert.Equal(80000D, CDec(r("SEIKYU_GAKU_TOTAL"))))
        ' a contract from the 1st: the rent in full, and the key money (礼金) on the first invoice
        Dim b = Ky.Invoices(s.Id, s.Kys(1))
        Assert.Equal(24, b.Rows.Count)
        Assert.Equal(180000D, CDec(b.Rows(0)("SEIKYU_GAKU_TOTAL")))
        Assert.All(b.Rows.Cast(Of DataRow).Skip(1), Sub(r) Assert.Equal(60000D, CDec(r("SEIKYU_GAKU_TOTAL"))))
        Dim m = Db.Table("SELECT M.NYUKIN_ITEM, SUM(M.SEIKYU_GAKU) AS GAKU, COUNT(*) AS N, MIN(M.SEIKYUSAKI_ID) AS SAKI FROM T_SEIKYUM M JOIN T_SEIKYU S ON S.SEIKYU_ID = M.SEIKYU_ID JOIN T_KEIYAKU K ON K.KEIYAKU_ID = S.KEIYAKU_ID AND K.KY_SEQ = S.KY_SEQ WHERE K.KYS_ID = @K GROUP BY M.NYUKIN_ITEM ORDER BY M.NYUKIN_ITEM", "@K", s.Kys(1))
        Assert.Equal({"1001:24:1440000:" & s.Kys(1), "2003:1:120000:" & s.Kys(1)},
                     m.Rows.Cast(Of DataRow).Select(Function(r) r("NYUKIN_ITEM") & ":" & r("N") & ":" & CDec(r("GAKU")).ToString("0") & ":" & r("SAKI")).ToArray())
        ' and the rent's remittance rule
        Assert.Equal(100D, CDec(Db.Scalar("SELECT R.SOKIN_RATE FROM T_KEIYAKU_SOKIN_RULE R JOIN T_KEIYAKU K ON K.KEIYAKU_ID = R.KEIYAKU_ID AND K.KY_SEQ = R.KY_SEQ WHERE K.KYS_ID = @K AND R.NYUKIN_ITEM = 1001", "@K", s.Kys(1))))
        Ui.CloseAll()
    End Sub

    ''' <summary>
    ''' A free first month (フリーレント 適用区分 1) is kept in T_KEIYAKU_SEIKYU_FREERENT and bills no rent for
    ''' that month; a vendor cost (関連業者, 入金区分 支払) to a vendor that is no tenant becomes an own-company
    ''' payment (T_JISHA_PAY).
    ''' The grids' combo picks, in the new row and in a row it made, show names and save codes: the rent
    ''' picked in the new row gets its defaults, and a deduction (控除) takes a tax class.
    ''' </summary>
    <Fact>
    Public Sub Keiyaku_FreeRentAndVendorCost()
        Dim menu = Session.LoginAsAdmin()
        Ky.Seed(70)
        Db.Table("INSERT INTO M_KANREN_GYS (KANREN_GYS_ID, KANREN_GYS_MEI, UPDATETIME) VALUES (700, N'関連工務店', GETDATE())")
        Ui.Click(menu.btnKeiyakuList)
        Dim list = Ui.WaitForm(Of frmKeiyakuList)()
        Dim first = New Date(Date.Today.Year, Date.Today.Month, 1).AddMonths(2)
        Assert.Contains("完了", Ky.RegisterWithItemsAnd(list, 70, 0, 70, first, 80000, 0,
            Sub(ent)
                Ky.TypeCell(ent.dgvTougetsu, 0, "txtTougetsu_Freerent_tekiyokbn", 1)
                Ui.Do(Sub() ent.tabNyukin1.SelectedTab = ent.tabKeiyaku)
                Ky.TypeCell(ent.dgvGyosha, 0, "cmbGyosha_Nyukin", "8002")
                Ky.TypeCell(ent.dgvGyosha, 0, "txtGyosha_Kingaku", "30000")
                Ky.TypeCell(ent.dgvGyosha, 0, "cmbGyosha_Zeikubun", 1)
                Ky.TypeCell(ent.dgvGyosha, 0, "cmbGyosha_Nyukinkubun", 2)
                Ui.Do(Sub() ent.dgvGyosha.Rows(0).Cells("txtGyosha_Jikkou").Value = first)
                Ky.TypeCell(ent.dgvGyosha, 0, "txtGyosha_Shiharai", "700")
                ' a monthly deduction: its tax class (非課税) picked in the new row, then the item (振込手数料)
                Ui.Do(Sub()
                          ent.tabMain.SelectedTab = ent.tabSokin
                          ent.tabSokin1.SelectedTab = ent.tabRule
                      End Sub)
                Ky.TypeCell(ent.dgvMaitsuki_koujo, 0, "cmbMaitsuki_Koujo_Zeikubun", 1)
                Ky.TypeCell(ent.dgvMaitsuki_koujo, 0, "cmbMaitsuki_Koujo_Nyukin", "9003")
                Ky.TypeCell(ent.dgvMaitsuki_koujo, 0, "txtMaitsuki_Koujo_Koujo", "1000")
            End Sub))
        Assert.Contains("完了", Ky.RegisterWithItems(list, 70, 1, 71, first, 70000))

        Dim f = Db.Table("SELECT F.FREERENT_TEKIYOKBN, F.FREERENT_FROM, F.FREERENT_TO FROM T_KEIYAKU_SEIKYU_FREERENT F JOIN T_KEIYAKU K ON K.KEIYAKU_ID = F.KEIYAKU_ID AND K.KY_SEQ = F.KY_SEQ WHERE K.KYS_ID = 70")
        Assert.Equal(1, f.Rows.Count)
        Assert.Equal(1, CInt(f.Rows(0)("FREERENT_TEKIYOKBN")))
        Assert.Equal(first, CDate(f.Rows(0)("FREERENT_FROM")))
        Assert.Equal(first.AddMonths(1).AddDays(-1), CDate(f.Rows(0)("FREERENT_TO")))
        Dim a = Ky.Invoices(70, 70)
        Assert.Equal(first.AddMonths(1), CDate(a.Rows(0)("SEIKYU_MONTH")))
        Assert.Equal(23, a.Rows.Count)
        Assert.All(a.Rows.Cast(Of DataRow), Sub(r) Assert.Equal(80000D, CDec(r("SEIKYU_GAKU_TOTAL"))))
        Dim p = Db.Table("SELECT P.PAY_ITEM, P.PAY_GAKU, P.PAYEE_ID, P.PAY_MONTH FROM T_JISHA_PAY P JOIN T_KEIYAKU K ON K.KEIYAKU_ID = P.KEIYAKU_ID WHERE K.KYS_ID = 70")
        Assert.Equal(1, p.Rows.Count)
        Assert.Equal(8002, CInt(p.Rows(0)("PAY_ITEM")))
        Assert.Equal(30000D, CDec(p.Rows(0)("PAY_GAKU")))
        Assert.Equal(700, CInt(p.Rows(0)("PAYEE_ID")))
        ' the codes: the rent's (当月分 1, 翌月分 2) with its defaults, the vendor cost's (32), the deduction's
        Dim codes = Db.Table("SELECT S.NYUKIN_CLASS, S.NYUKIN_ITEM, S.TAX_KBN, S.NYUKIN_KBN, S.SEIKYU_MONTH_KBN FROM T_KEIYAKU_SEIKYU S JOIN T_KEIYAKU K ON K.KEIYAKU_ID = S.KEIYAKU_ID WHERE K.KYS_ID = 70 ORDER BY S.NYUKIN_CLASS")
        Assert.Equal({"1:1001:1:2:4", "2:1001:1:2:4", "32:8002:1:2:"}, codes.Rows.Cast(Of DataRow).Select(Function(r) String.Join(":", r.ItemArray)).ToArray())
        Assert.Equal("9003:1000:1", String.Join(":", Db.Table("SELECT R.KOUJO_ITEM, R.KOUJO_GAKU, R.TAX_KBN FROM T_KEIYAKU_SOKIN_KOUJO_RULE R JOIN T_KEIYAKU K ON K.KEIYAKU_ID = R.KEIYAKU_ID WHERE K.KYS_ID = 70").Rows(0).ItemArray))
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM T_KEIYAKU_SEIKYU_FREERENT F JOIN T_KEIYAKU K ON K.KEIYAKU_ID = F.KEIYAKU_ID WHERE K.KYS_ID = 71 AND F.FREERENT_TEKIYOKBN = 1")))
        Dim b = Ky.Invoices(70, 71)
        Assert.Equal(first, CDate(b.Rows(0)("SEIKYU_MONTH")))
        Assert.Equal(24, b.Rows.Count)
        Assert.All(b.Rows.Cast(Of DataRow), Sub(r) Assert.Equal(70000D, CDec(r("SEIKYU_GAKU_TOTAL"))))
        ' the vendor (no tenant) is the vendor cost's payee, and the reopened contract names it
        Assert.Equal(700, CInt(Db.Scalar("SELECT S.SEIKYUSAKI_ID FROM T_KEIYAKU_SEIKYU S JOIN T_KEIYAKU K ON K.KEIYAKU_ID = S.KEIYAKU_ID WHERE K.KYS_ID = 70 AND S.NYUKIN_CLASS = 32")))
        Dim ent2 = Ky.Open(list, 70, "101", Nothing)
        Assert.Equal("関連工務店", Ui.Get(Function() CStr(ent2.dgvGyosha.Rows(0).Cells("txtGyosha_Shiharaisaki").Value)))
        ' the reopened contract's totals take in each grid's last row
        Assert.Equal({"80,000", "30,000"}, Ui.Get(Function() {ent2.lblMaitsuki_Yokutsuki_Goukei.Text, ent2.lblKeiyaku_Gyosha_Goukei.Text}))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub Keiyaku_UpdateRent_RewritesItsInvoicesOnly()
        Dim menu = Session.LoginAsAdmin()
        Dim first = New Date(Date.Today.Year, Date.Today.Month, 1).AddMonths(2)
        Dim list = Ky.TwoWithRent(menu, 50, first)

        ' A contract opens for revision by double-click
        Dim ent = Ky.Open(list, 50, "101", Nothing)
        Assert.Equal("80000", Ui.Get(Function() CStr(ent.dgvYokutsuki.Rows(0).Cells("txtYokutsuki_Seikyugaku").Value)).Replace(",", ""))
        Ui.Do(Sub()
                  ent.tabMain.SelectedTab = ent.tabNyukin
                  ent.tabNyukin1.SelectedTab = ent.tabMaitsuki
              End Sub)
        Ky.TypeCell(ent.dgvYokutsuki, 0, "txtYokutsuki_Seikyugaku", "85000")
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Assert.Contains("完了", Ui.Answer())

        ' the revision is a new KY_SEQ of the same contract, and its invoices replace the old ones
        Assert.Equal(2, CInt(Db.Scalar("SELECT MAX(KY_SEQ) FROM T_KEIYAKU WHERE KYS_ID = 50")))
        Dim a = Ky.Invoices(50, 50)
        Assert.Equal(24, a.Rows.Count)
        Assert.All(a.Rows.Cast(Of DataRow), Sub(r)
                                                   Assert.Equal(85000D, CDec(r("SEIKYU_GAKU_TOTAL")))
                                                   Assert.Equal(2, CInt(r("KY_SEQ")))
                                               End Sub)
        Assert.All(Ky.Invoices(50, 51).Rows.Cast(Of DataRow), Sub(r) Assert.Equal(70000D, CDec(r("SEIKYU_GAKU_TOTAL"))))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub Keiyaku_Delete_RefusedWhileAnInvoiceIsPaid()
        Dim menu = Session.LoginAsAdmin()
        Dim first = New Date(Date.Today.Year, Date.Today.Month, 1).AddMonths(2)
        Dim list = Ky.TwoWithRent(menu, 60, first)
        ' a receipt line paying the first invoice of the contract of tenant 60
        Db.Execute("INSERT INTO T_NYUKINM (NYUKIN_ID, SEQ_NO, SEIKYU_ID, SEIKYU_SEQ_NO, UPDATETIME) SELECT 60, 1, MIN(S.SEIKYU_ID), 1, GETDATE() FROM T_SEIKYU S JOIN T_KEIYAKU K ON K.KEIYAKU_ID = S.KEIYAKU_ID WHERE K.KYS_ID = 60")

        Dim ent = Ky.Open(list, 60, "101", list.btnKeiyakuDel)
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Assert.Equal("入金済みの請求があるため、変更・削除できません。", Ui.Answer())
        Ui.Click(ent.btnEnd)

        ent = Ky.Open(list, 60, "102", list.btnKeiyakuDel)
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Assert.Contains("完了", Ui.Answer())

        Assert.Equal(24, Ky.Invoices(60, 60).Rows.Count)
        Assert.Equal(1, CInt(Db.Scalar("SELECT COUNT(*) FROM T_KEIYAKU WHERE KYS_ID = 60 AND DFG = 0")))
        Assert.Equal(0, Ky.Invoices(60, 61).Rows.Count)
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM T_KEIYAKU WHERE KYS_ID = 61 AND DFG = 0")))

        ' a contract with no invoices (saved with empty billing grids) is deleted too
        Assert.Contains("完了", Ky.Register(list, 60, 1, 61))
        ent = Ky.Open(list, 60, "102", list.btnKeiyakuDel)
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Assert.Contains("完了", Ui.Answer())
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM T_KEIYAKU WHERE KYS_ID = 61")))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub Keiyaku_Renew_AddsKySeqWithTheLongerPeriod()
        Dim menu = Session.LoginAsAdmin()
        Dim s = Ky.SeedByScreens(menu, "更新荘", "ｺｳｼﾝｿｳ", "高橋三郎", "伊藤四郎")
        Ui.Click(menu.btnKeiyakuList)
        Dim list = Ui.WaitForm(Of frmKeiyakuList)()
        Dim first = New Date(Date.Today.Year, Date.Today.Month, 1).AddMonths(2)
        Assert.Contains("完了", Ky.RegisterWithItems(list, s.No, 0, s.Kys(0), first, 80000))
        Assert.Contains("完了", Ky.RegisterWithItems(list, s.No, 1, s.Kys(1), first, 70000))

        Dim ent = Ky.Open(list, s.No, "101", list.btnKeiyakuUpd)
        Assert.Equal("80,000", Ui.Get(Function() ent.lblMaitsuki_Yokutsuki_Goukei.Text))
        Dim newTo = first.AddYears(4).AddDays(-1)
        Ui.Do(Sub() ent.txtKeiyaku_kikan_to.Value = newTo)
        Ui.Click(ent.btnKeiyaku)
        Ui.Answer(DialogResult.OK)
        Assert.Contains("契約更新", Ui.Answer())

        Dim t = Db.Table("SELECT KY_SEQ, KY_RENEW_SEQ, KEIYAKU_KIKAN_TO FROM T_KEIYAKU WHERE KYS_ID = @K ORDER BY KY_SEQ", "@K", s.Kys(0))
        Assert.Equal(2, t.Rows.Count)
        Assert.Equal(2, CInt(t.Rows(1)("KY_SEQ")))
        Assert.Equal(2, CInt(t.Rows(1)("KY_RENEW_SEQ")))
        Assert.Equal(newTo, CDate(t.Rows(1)("KEIYAKU_KIKAN_TO")))
        Assert.Equal(1, CInt(Db.Scalar("SELECT COUNT(*) FROM T_KEIYAKU WHERE KYS_ID = @K", "@K", s.Kys(1))))
        Ui.CloseAll()
    End Sub

    ''' <summary>A cancelled contract's history (契約履歴) lists its cancellation sequence as 【解約】.</summary>
    <Fact>
    Public Sub Keiyaku_Cancelled_HistoryShowsTheCancellation()
        Dim menu = Session.LoginAsAdmin()
        Dim list = Kc.TwoContracts(menu, 80)
        Dim kaiyaku = Kc.Open(list, Kc.KeiyakuOf(80, 1), list.btnCancelIns)
        Ui.Do(Sub() kaiyaku.txtCancel_date.Value = Date.Today.AddMonths(3))
        Assert.Contains("完了", Kc.Exec(kaiyaku))

        Dim ent = Ky.Open(list, 80, "101", list.btnKeiyakuUpd)
        Assert.Equal({"【解約】", "【初回契約】"}, Ui.Get(Function() ent.dgvKeiyakuRireki.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("colKAISU").Value)).ToArray()))
        Ui.CloseAll()
    End Sub

End Class

''' <summary>Contract steps as a user takes them, and what a contract needs.</summary>
Friend NotInheritable Class Ky

    Public Shared Sub Type(box As Control, text As String, [next] As Control)
        Ui.SetText(box, text)
        Ui.Act(Sub() [next].Focus())
    End Sub

    ''' <summary>
    ''' 契約登録 from the list: property number, a room picked from the ▲ list, the tenant, the contract
    ''' dates, then 実行. Returns the completion message.
    ''' </summary>
    Public Shared Function Register(list As frmKeiyakuList, bukkenNo As Integer, roomIndex As Integer, kysId As Integer) As String
        Ui.Click(list.btnKeiyakuIns)
        Dim ent = Ui.WaitForm(Of frmKeiyakuEnt)()
        Type(ent.txtBukken_no, CStr(bukkenNo), ent.txtKys_id)
        Ui.Click(ent.btnLst)
        Ui.Act(Sub()
                   ent.lstRoom.SelectedIndex = roomIndex
                   ent.lstRoom.GetType().GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ent.lstRoom, {EventArgs.Empty})
               End Sub)
        Type(ent.txtKys_id, CStr(kysId), ent.txtKeiyaku_tanto_id)
        Ui.Do(Sub()
                  ent.txtKeiyaku_date.Value = Date.Today.AddDays(10)
                  ent.txtKeiyaku_kikan_from.Value = Date.Today.AddDays(20)
                  ent.txtKeiyaku_kikan_to.Value = Date.Today.AddDays(20).AddYears(2).AddDays(-1)
              End Sub)
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Return Ui.Answer()
    End Function

    ''' <summary>
    ''' Types into a grid cell as a user does: the cell is clicked, edited and left. In a combo cell the
    ''' user picks the list item whose value is text (the editing combo's selected item changes).
    ''' </summary>
    Public Shared Sub TypeCell(grid As DataGridView, row As Integer, col As String, text As Object)
        Ui.Act(Sub()
                   grid.Focus()
                   grid.CurrentCell = grid.Rows(row).Cells(col)
                   grid.GetType().GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grid, {New DataGridViewCellEventArgs(grid.CurrentCell.ColumnIndex, row)})
                   grid.BeginEdit(True)
                   Dim cmb = TryCast(grid.EditingControl, ComboBox)
                   If cmb IsNot Nothing Then
                       cmb.SelectedValue = text
                   Else
                       grid.EditingControl.Text = CStr(text)
                   End If
                   grid.EndEdit()
               End Sub)
    End Sub

    ''' <summary>
    ''' 契約登録 from the list with a monthly rent (賃料, item 1001) typed into the 翌月分 grid: property
    ''' number, the room at roomIndex of the ▲ list, tenant kysId, contract date ten days before from, the
    ''' period from "from" for two years, the rent's remittance rule (送金率 100 %, 手数料率 5 %), then
    ''' 実行. The screen writes the monthly invoices (T_SEIKYU/T_SEIKYUM) from the month of "from" on,
    ''' the first prorated by day when "from" is not the 1st. With keyMoney, a 礼金 (item 2003) billed to
    ''' the tenant is typed into the 契約時 grid (with its remittance rule) and goes on the first invoice.
    ''' Returns the completion message. "from" must lie at least ten days ahead (no past-date questions).
    ''' </summary>
    Public Shared Function RegisterWithItems(list As frmKeiyakuList, bukkenNo As Integer, roomIndex As Integer, kysId As Integer, from As Date, rent As Integer, Optional keyMoney As Integer = 0) As String
        Return RegisterWithItemsAnd(list, bukkenNo, roomIndex, kysId, from, rent, keyMoney, Nothing)
    End Function

    ''' <summary>
    ''' Ky.Seed(id), then from the menu's 契約一覧 two contracts with rent from first (RegisterWithItems): room 101
    ''' to tenant id at 80,000, room 102 to tenant id + 1 at 70,000. Returns the list.
    ''' </summary>
    Public Shared Function TwoWithRent(menu As frmMenu, id As Integer, first As Date) As frmKeiyakuList
        Seed(id)
        Ui.Click(menu.btnKeiyakuList)
        Dim list = Ui.WaitForm(Of frmKeiyakuList)()
        Assert.Contains("完了", RegisterWithItems(list, id, 0, id, first, 80000))
        Assert.Contains("完了", RegisterWithItems(list, id, 1, id + 1, first, 70000))
        Return list
    End Function

    ''' <summary>RegisterWithItems; more (when given) fills further grids after the rent and key money.</summary>
    Public Shared Function RegisterWithItemsAnd(list As frmKeiyakuList, bukkenNo As Integer, roomIndex As Integer, kysId As Integer, from As Date, rent As Integer, keyMoney As Integer, more As Action(Of frmKeiyakuEnt)) As String
        Ui.Click(list.btnKeiyakuIns)
        Dim ent = Ui.WaitForm(Of frmKeiyakuEnt)()
        Type(ent.txtBukken_no, CStr(bukkenNo), ent.txtKys_id)
        Ui.Click(ent.btnLst)
        Ui.Act(Sub()
                   ent.lstRoom.SelectedIndex = roomIndex
                   ent.lstRoom.GetType().GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ent.lstRoom, {EventArgs.Empty})
               End Sub)
        Type(ent.txtKys_id, CStr(kysId), ent.txtKeiyaku_tanto_id)
        Ui.Do(Sub()
                  ent.txtKeiyaku_date.Value = from.AddDays(-10)
                  ent.txtKeiyaku_kikan_from.Value = from
                  ent.txtKeiyaku_kikan_to.Value = from.AddYears(2).AddDays(-1)
                  ent.tabMain.SelectedTab = ent.tabNyukin
                  ent.tabNyukin1.SelectedTab = ent.tabMaitsuki
              End Sub)
        TypeCell(ent.dgvYokutsuki, 0, "cmbYokutsuki_Nyukin", "1001")
        ' the pick in the new row fills the row's defaults: 税区分, 入金区分 and 請求先
        Assert.Equal({"非課税", "振込", CStr(kysId)}, Ui.Get(Function() {"cmbYokutsuki_Zeikubun", "cmbYokutsuki_Nyukinkubun", "txtYokutsuki_Seikyu"}.Select(Function(c) CStr(ent.dgvYokutsuki.Rows(0).Cells(c).FormattedValue)).ToArray()))
        TypeCell(ent.dgvYokutsuki, 0, "txtYokutsuki_Seikyugaku", CStr(rent))
        If keyMoney <> 0 Then
            Ui.Do(Sub() ent.tabNyukin1.SelectedTab = ent.tabKeiyaku)
            TypeCell(ent.dgvKeiyakusha, 0, "cmbKeiyakusha_Nyukin", "2003")
            TypeCell(ent.dgvKeiyakusha, 0, "txtKeiyakusha_Seikyugaku", CStr(keyMoney))
            TypeCell(ent.dgvKeiyakusha, 0, "txtKeiyakusha_Seikyu", CStr(kysId))
        End If
        If more IsNot Nothing Then more(ent)
        Ui.Do(Sub()
                  ent.tabMain.SelectedTab = ent.tabSokin
                  ent.tabSokin1.SelectedTab = ent.tabRule
              End Sub)
        TypeCell(ent.dgvMaitsuki, 0, "txtMaitsuki_Sokin", "100")
        TypeCell(ent.dgvMaitsuki, 0, "txtMaitsuki_Tesuryo", "5")
        If keyMoney <> 0 Then
            TypeCell(ent.dgvKeiyaku, 0, "txtKeiyaku_Sokin", "100")
            TypeCell(ent.dgvKeiyaku, 0, "txtKeiyaku_Tesuryo", "5")
        End If
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Return Ui.Answer()
    End Function

    ''' <summary>Searches the list by property number, selects the room's contract and presses the button (修正/削除), or double-clicks it when button is Nothing.</summary>
    Public Shared Function Open(list As frmKeiyakuList, bukkenNo As Integer, roomNo As String, button As Button) As frmKeiyakuEnt
        Ui.SetText(list.txtBukkenNo, CStr(bukkenNo))
        Ui.Click(list.btnSearch)
        Ui.Do(Sub()
                  Dim r = list.dgvKeiyakuList.Rows.Cast(Of DataGridViewRow).First(Function(x) CStr(x.Cells("colRoom_no").Value) = roomNo)
                  list.dgvKeiyakuList.CurrentCell = r.Cells("colRoom_no")
                  list.dgvKeiyakuList.ClearSelection()
                  r.Selected = True
              End Sub)
        If button Is Nothing Then
            Ui.Act(Sub() list.dgvKeiyakuList.GetType().GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(list.dgvKeiyakuList, {EventArgs.Empty}))
        Else
            Ui.Click(button)
        End If
        Return Ui.WaitForm(Of frmKeiyakuEnt)()
    End Function

    ''' <summary>The current invoices of the tenant's contract in the property, by month.</summary>
    Public Shared Function Invoices(bukkenId As Integer, kysId As Integer) As DataTable
        Return Db.Table("SELECT S.SEIKYU_MONTH, S.SEIKYU_GAKU_TOTAL, S.HIWARI_KBN, S.KY_SEQ FROM T_SEIKYU S JOIN T_KEIYAKU K ON K.KEIYAKU_ID = S.KEIYAKU_ID AND K.KY_SEQ = S.KY_SEQ WHERE K.BUKKEN_ID = @B AND K.KYS_ID = @K AND S.DFG = 0 ORDER BY S.SEIKYU_MONTH", "@B", bukkenId, "@K", kysId)
    End Function

    ''' <summary>
    ''' What contracts need, registered through the screens as a user does: an owner (家主一覧 → 登録),
    ''' a property of that name with the owner as lessor and owner (物件一覧 → 新規登録), one room a
    ''' tenant, numbered 101, 102, … (部屋登録), and the tenants (契約者一覧 → 登録). Returns the
    ''' property's number and ID and the tenants' IDs in the order given.
    ''' </summary>
    Public Shared Function SeedByScreens(menu As frmMenu, name As String, kana As String, ParamArray tenants() As String) As (No As Integer, Id As Integer, Kys As Integer())
        Dim owner = name & "家主"
        Bk.RegisterOwners(menu, owner)
        Dim list = Bk.OpenList(menu)
        Dim id = Bk.RegisterBukken(list, name, kana, owner, owner)
        Dim f = Bk.OpenBukken(list, name)
        Rm.AddRooms(f, tenants.Select(Function(t, i) CStr(101 + i)).ToArray())
        Ui.Click(f.btnEnd)
        Ui.Click(list.btnEnd)

        Ui.Click(menu.btnKYSList)
        ' the list searches as it opens; with no tenants yet it says so
        If CInt(Db.Scalar("SELECT COUNT(*) FROM M_KYS WHERE DFG = 0")) = 0 Then Ui.Answer()
        Dim kysList = Ui.WaitForm(Of frmKYSList)()
        Dim kys As New List(Of Integer)
        For Each t In tenants
            Ui.Click(kysList.btnIns)
            Dim k = Ui.WaitForm(Of frmKYSEnt)()
            Ui.Do(Sub() k.optKojin.Checked = True)
            Type(k.txtKYS_MEI, t, k.txtTEL1)
            Grid16.Execute(k.btnExc)
            kys.Add(CInt(Db.Scalar("SELECT MAX(KYS_ID) FROM M_KYS WHERE KYS_MEI = @M AND DFG = 0", "@M", t)))
        Next
        Ui.Click(kysList.btnEnd)
        Return (CInt(Db.Scalar("SELECT BUKKEN_NO FROM T_BUKKEN WHERE BUKKEN_ID = @B", "@B", id)), id, kys.ToArray())
    End Function

    ''' <summary>An owner, a property (number = id) with rooms 101 and 102, and tenants id and id + 1.</summary>
    Public Shared Sub Seed(id As Integer)
        Db.Table("INSERT INTO M_OWNER (OWNER_ID, OWNER_KBN, OWNER_MEI, OWNER_MEI_KANA, UPDATETIME) VALUES (@I, 1, N'家主一郎', N'ﾔﾇｼｲﾁﾛｳ', GETDATE())", "@I", id)
        Db.Table("INSERT INTO T_BUKKEN (BUKKEN_ID, BUKKEN_NO, BUKKEN_MEI, BUKKEN_MEI_KANA, OWN_CLASS_CD, KASHINUSHI_ID, OWNER_ID, OWN_START_DATE, BK_CLASS_CD, RENT_NYUKIN_KBN, NYUKIN_KOUZA1, NYUKIN_KOUZA2, SEIKYU_MONTH_KBN_DEF, UPDATETIME) VALUES (@I, @I, N'テスト荘', N'ﾃｽﾄｿｳ', 1, @I, @I, '2020-01-01', 1, 0, 1, 1, 1, GETDATE())", "@I", id)
        Db.Table("INSERT INTO T_ROOM (BUKKEN_ID, ROOM_ID, ROOM_NO, ROOM_CLASS_ID, UPDATETIME) VALUES (@I, 1, N'101', 1, GETDATE())", "@I", id)
        Db.Table("INSERT INTO T_ROOM (BUKKEN_ID, ROOM_ID, ROOM_NO, ROOM_CLASS_ID, UPDATETIME) VALUES (@I, 2, N'102', 1, GETDATE())", "@I", id)
        Db.Table("INSERT INTO M_KYS (KYS_ID, KYS_KBN, KYS_MEI, KYS_MEI_KANA, UPDATETIME) VALUES (@I, 1, N'山田太郎' + CAST(@I AS NVARCHAR(10)), N'ﾔﾏﾀﾞﾀﾛｳ', GETDATE())", "@I", id)
        Db.Table("INSERT INTO M_KYS (KYS_ID, KYS_KBN, KYS_MEI, KYS_MEI_KANA, UPDATETIME) VALUES (@I + 1, 1, N'鈴木花子' + CAST(@I + 1 AS NVARCHAR(10)), N'ｽｽﾞｷﾊﾅｺ', GETDATE())", "@I", id)
    End Sub

End Class
