''' <summary>The cancellation entry (解約登録) with its settlement, and the restoration repair cost.</summary>
<Collection("REMS")>
Public Class KaiyakuTests

    <Fact>
    Public Sub Kaiyaku_RegisterTwo_SettleOne_DeleteOther()
        Dim menu = Session.LoginAsAdmin()
        Dim list = Kc.TwoContracts(menu, 40)
        Dim a = Kc.KeiyakuOf(40, 1), b = Kc.KeiyakuOf(40, 2)
        Kc.Rent(a, 40, 80000)
        Kc.Rent(b, 41, 70000)
        Kc.Deposit(a, 40, 160000)

        ' 解約登録 for both: the cancellation, the contract's next KY_SEQ and the final month's invoice
        For Each k In {a, b}
            Dim ent = Kc.Open(list, k, list.btnCancelIns)
            Assert.Equal(If(k = a, 80000D, 70000D), Ui.Get(Function() CDec(ent.dgvKaiyakutsuki.Rows(0).Cells("colSeikyugaku_Kaiyaku").Value)))
            Ui.Do(Sub() ent.txtCancel_date.Value = New Date(2027, 3, 31))
            If k = a Then
                ' picks in the grids' bottom (new) rows: 共益費 in 解約月賃料 and 原状回復費 in 解約費 take 税区分 1
                ' (非課税) and 入金区分 2 (振込); in 送金ルール a remittance rule and a deduction
                Ui.Do(Sub() ent.tabInfo.SelectedTab = ent.tabSeisan)
                Kc.Line(ent.dgvKaiyakutsuki, "1002", 5000, 40)
                Kc.Line(ent.dgvKaiyakuhi, "4006", 30000, 40)
                Assert.Equal({"原状回復費", "非課税", "振込"}, Ui.Get(Function() {0, 2, 5}.Select(Function(i) CStr(ent.dgvKaiyakuhi.Rows(0).Cells(i).FormattedValue)).ToArray()))
                Ui.Do(Sub() ent.tabInfo.SelectedTab = ent.tabSokin)
                Kc.Line(ent.dgvKaiyakutsuki_sokin, "1002", 100, 5, 2)
                Kc.Line(ent.dgvKaiyakutsuki_koujo, "9003", 500, 1, 2)
            End If
            Assert.Contains("完了", Kc.Exec(ent))
        Next
        Assert.Equal("41 1002 1 2|42 4006 1 2|1002|9003 1", Kc.Saved(a))
        Dim c = Db.Table("SELECT KEIYAKU_ID, KY_SEQ, CANCEL_DATE, SEISAN_STATUS FROM T_KEIYAKU_CANCEL WHERE DFG = 0 AND BUKKEN_ID = 40 ORDER BY KEIYAKU_ID")
        Assert.Equal(2, c.Rows.Count)
        Assert.Equal(2, CInt(c.Rows(0)("KY_SEQ")))
        Assert.Equal(New Date(2027, 3, 31), CDate(c.Rows(1)("CANCEL_DATE")))
        ' the final month's invoice: the rent with the lines added (80,000 + 5,000 + 30,000)
        Assert.Equal(115000D, CDec(Db.Scalar("SELECT SUM(M.SEIKYU_GAKU) FROM T_SEIKYU S JOIN T_SEIKYUM M ON M.SEIKYU_ID = S.SEIKYU_ID WHERE S.KEIYAKU_ID = @K AND S.SEIKYU_MONTH = '2027-03-01'", "@K", a)))

        ' 解約修正: settled (精算済) — the deposit held becomes a surplus to refund and is marked settled
        Dim upd = Kc.Open(list, a, list.btnCancelUpd)
        Assert.Equal(1, Ui.Get(Function() upd.dgvAzukari.Rows.Count))
        Ui.Do(Sub()
                  upd.cmbSeisan_status.SelectedValue = 1
                  upd.txtSeisangak_fix_date.Value = New Date(2027, 4, 10)
                  upd.tabInfo.SelectedTab = upd.tabSeisan
              End Sub)
        ' other picks in existing rows: 解約費's item, the remittance rule's and the deduction's
        Ky.TypeCell(upd.dgvKaiyakuhi, 0, "colNyukin_Kaiyakuhi", "4005")
        Ui.Do(Sub() upd.tabInfo.SelectedTab = upd.tabSokin)
        Ky.TypeCell(upd.dgvKaiyakutsuki_sokin, 0, "colNyukin_Kaiyakutsuki_sokin", "1003")
        Ky.TypeCell(upd.dgvKaiyakutsuki_koujo, 0, "colKozyo_Kaiyakutsuki_koujo", "9004")
        Assert.Contains("完了", Kc.Exec(upd))
        Assert.Equal("41 1002 1 2|42 4005 1 2|1003|9004 1", Kc.Saved(a))
        Assert.Equal(1, CInt(Db.Scalar("SELECT SEISAN_STATUS FROM T_KEIYAKU_CANCEL WHERE KEIYAKU_ID = @K", "@K", a)))
        Dim s = Db.Table("SELECT SURPLUS_GAKU, SURPLUS_TARGET_ID, SURPLUS_DATE FROM T_SURPLUS WHERE KEIYAKU_ID = @K", "@K", a)
        Assert.Equal(1, s.Rows.Count)
        Assert.Equal(160000D, CDec(s.Rows(0)("SURPLUS_GAKU")))
        Assert.Equal(40, CInt(s.Rows(0)("SURPLUS_TARGET_ID")))
        Assert.Equal(2, CInt(Db.Scalar("SELECT PROC_KBN FROM T_DEPOSIT_HIST WHERE KEIYAKU_ID = @K", "@K", a)))

        ' 解約削除 of the other: the cancellation and its contract sequence go, the first stays
        Dim del = Kc.Open(list, b, list.btnCancelDel)
        Assert.Contains("完了", Kc.Exec(del))
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM T_KEIYAKU_CANCEL WHERE KEIYAKU_ID = @K AND DFG = 0", "@K", b)))
        Assert.Equal(1, CInt(Db.Scalar("SELECT MAX(KY_SEQ) FROM T_KEIYAKU WHERE KEIYAKU_ID = @K", "@K", b)))
        Assert.Equal(1, CInt(Db.Scalar("SELECT COUNT(*) FROM T_KEIYAKU_CANCEL WHERE KEIYAKU_ID = @K AND DFG = 0", "@K", a)))

        ' The list's 検索対象 解約 finds the cancelled contract only
        Bk.Choose(list.cmbKensakuTaisho, "解約")
        Ui.Click(list.btnSearch)
        Assert.Equal({a}, Ui.Get(Function() list.dgvKeiyakuList.Rows.Cast(Of DataGridViewRow).Select(Function(r) CInt(r.Cells("colKeiyaku_id").Value)).ToArray()))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub GenjoKaifuku_TenantLines_OnOne_OwnerDeduction_OnOther()
        Dim menu = Session.LoginAsAdmin()
        Dim list = Kc.TwoContracts(menu, 50)
        Dim a = Kc.KeiyakuOf(50, 1), b = Kc.KeiyakuOf(50, 2)
        For Each id In {a, b}
            Dim reg = Kc.Open(list, id, list.btnCancelIns)
            Ui.Do(Sub() reg.txtCancel_date.Value = New Date(2027, 5, 31))
            Assert.Contains("完了", Kc.Exec(reg))
        Next

        ' the cancelled contract's row opens the cancellation (update) on a double-click;
        ' the repair cost billed to the tenants, and a share invoiced to the owner (請求)
        Dim ent = Kc.Open(list, a, Nothing)
        Assert.Equal("解約登録(更新)", Ui.Get(Function() ent.Text))
        Kc.GenjoTab(ent)
        Ui.Do(Sub()
                  ent.txtSeikyuhi_Keiyaku.Value = New Date(2027, 6, 10)
                  ent.rbSeikyu.Checked = True
                  ent.txtSeikyuhi.Value = New Date(2027, 6, 20)
              End Sub)
        Kc.Line(ent.dgvSeikyu, "4006", 50000, 50)
        Kc.Line(ent.dgvSeikyu, "6001", 20000, 51)
        Kc.Line(ent.dgvYanushi, "9004", 10000, 50)
        Assert.Equal("解約修繕(原状回復)費の登録の処理が完了しました。", Kc.ExecGenjo(ent))
        Dim t = Db.Table("SELECT M.NYUKIN_ITEM, M.SEIKYU_GAKU, M.SEIKYUSAKI_ID, M.TAX_KBN, M.NYUKIN_KBN, S.SEIKYU_GAKU_TOTAL, S.SEIKYU_DATE FROM T_SEIKYU S JOIN T_SEIKYUM M ON M.SEIKYU_ID = S.SEIKYU_ID WHERE S.KEIYAKU_ID = @K AND S.SAKUSEI_MOTO_FUNC = 3 ORDER BY M.SEQ_NO", "@K", a)
        Assert.Equal(2, t.Rows.Count)
        Assert.Equal(4006, CInt(t.Rows(0)("NYUKIN_ITEM")))
        Assert.Equal(51, CInt(t.Rows(1)("SEIKYUSAKI_ID")))
        ' each line picked in the new row took 税区分 1 and 入金区分 2
        Assert.Equal({"1 2", "1 2"}, t.Rows.Cast(Of DataRow).Select(Function(r) r("TAX_KBN") & " " & r("NYUKIN_KBN")))
        Assert.Equal(70000D, CDec(t.Rows(0)("SEIKYU_GAKU_TOTAL")))
        Assert.Equal(New Date(2027, 6, 10), CDate(t.Rows(0)("SEIKYU_DATE")))
        Dim o = Db.Table("SELECT M.NYUKIN_ITEM, M.SEIKYU_GAKU, M.SEIKYUSAKI_ID, S.SEIKYU_DATE FROM T_OWNER_SEIKYU S JOIN T_OWNER_SEIKYUM M ON M.OWNER_SEIKYU_ID = S.OWNER_SEIKYU_ID WHERE S.KEIYAKU_ID = @K", "@K", a)
        Assert.Equal(1, o.Rows.Count)
        Assert.Equal(10000D, CDec(o.Rows(0)("SEIKYU_GAKU")))
        Assert.Equal(New Date(2027, 6, 20), CDate(o.Rows(0)("SEIKYU_DATE")))
        ' an invoice lowers the owner's balance (as 家主請求登録 books it)
        Assert.Equal(-10000D, CDec(Db.Scalar("SELECT URIKAKE_GAKU FROM T_OWNER_URIKAKE WHERE URIKAKE_KBN = 200 AND URIKAKESAKI_ID = 50")))
        ' the screen shows what it registered when it reloads
        Assert.Equal(3, Ui.Get(Function() ent.dgvSeikyu.Rows.Count))
        Ui.Click(ent.btnEnd)

        ' the other: deducted from the owner's remittance only
        ent = Kc.Open(list, b, Nothing)
        Kc.GenjoTab(ent)
        Ui.Do(Sub()
                  ent.rbKozyo.Checked = True
                  ent.txtKozyohi.Value = New Date(2027, 6, 15)
              End Sub)
        Kc.Line(ent.dgvYanushi, "9004", 30000, 50)
        Assert.Equal("解約修繕(原状回復)費の登録の処理が完了しました。", Kc.ExecGenjo(ent))
        Dim k = Db.Table("SELECT KOUJO_ITEM, KOUJO_GAKU, KOUJOSAKI_ID, KOUJO_DATE FROM T_OWNER_KOUJO WHERE KEIYAKU_ID = @K", "@K", b)
        Assert.Equal(1, k.Rows.Count)
        Assert.Equal(30000D, CDec(k.Rows(0)("KOUJO_GAKU")))
        Assert.Equal(50, CInt(k.Rows(0)("KOUJOSAKI_ID")))
        Assert.Equal(New Date(2027, 6, 15), CDate(k.Rows(0)("KOUJO_DATE")))
        ' the screen reloads the deduction without a message
        Assert.Equal(2, Ui.Get(Function() ent.dgvYanushi.Rows.Count))
        Assert.DoesNotContain(Ui.OpenForms(), Function(f) f.GetType().Name = "MessageBoxForm" AndAlso Ui.Get(Function() f.Visible))
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM T_SEIKYU WHERE KEIYAKU_ID = @K AND SAKUSEI_MOTO_FUNC = 3", "@K", b)))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub Kaiyaku_DailyProration_BillsTheDaysUsed()
        Dim menu = Session.LoginAsAdmin()
        Dim list = Kc.TwoContracts(menu, 60)
        Dim a = Kc.KeiyakuOf(60, 1), b = Kc.KeiyakuOf(60, 2)
        Kc.Rent(a, 60, 100000)
        Kc.Rent(b, 61, 100000)
        ' 15 of March's 31 days: 100000 × 15 / 31 = 48387.09, cut to 48387 (company rounding: 切捨て, 1 yen)
        For Each x In {New With {.K = a, .D = New Date(2027, 3, 15), .Days = "日数:15", .Gaku = 48387D},
                       New With {.K = b, .D = New Date(2027, 3, 31), .Days = "日数:", .Gaku = 100000D}}
            Dim ent = Kc.Open(list, x.K, list.btnCancelIns)
            Ui.Do(Sub()
                      ent.txtCancel_date.Value = x.D
                      ent.tabInfo.SelectedTab = ent.tabSeisan
                      ent.tabKeiyakutsuki.SelectedTab = ent.tabNyukin
                  End Sub)
            Ui.Click(ent.btnHiwari)
            ' pressed again, the full rent is prorated again, not the amount already shown (not 23,413)
            Ui.Click(ent.btnHiwari)
            Assert.Equal(x.Days, Ui.Get(Function() ent.Label5.Text))
            Assert.Equal(x.Gaku, Ui.Get(Function() CDec(ent.dgvKaiyakutsuki.Rows(0).Cells("colSeikyugaku_Kaiyaku").Value)))
            Assert.Contains("完了", Kc.Exec(ent))
            Assert.Equal(x.Gaku, CDec(Db.Scalar("SELECT SUM(M.SEIKYU_GAKU) FROM T_SEIKYU S JOIN T_SEIKYUM M ON M.SEIKYU_ID = S.SEIKYU_ID WHERE S.KEIYAKU_ID = @K AND S.SEIKYU_MONTH = '2027-03-01'", "@K", x.K)))
        Next
        ' nothing is billed after the cancellation month
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM T_SEIKYU WHERE KEIYAKU_ID IN (@A, @B) AND SEIKYU_MONTH > '2027-03-01'", "@A", a, "@B", b)))

        ' 過剰金: a's final month paid beyond its prorated invoice (入金登録) is a refund in 解約修正's 精算合計
        Ui.Click(list.btnEnd)
        Dim detail = NyukinTests.OpenDetail(menu, 60, 0)
        NyukinTests.Pay(detail, 0, "50000")
        Ui.Answer(DialogResult.Yes)
        Ui.Answer()
        Ui.Click(detail.btnEnd)
        Ui.Click(Ui.WaitForm(Of frmKeiyakuNyukin)().btnEnd)
        Ui.Click(menu.btnKeiyakuList)
        list = Ui.WaitForm(Of frmKeiyakuList)()
        Ui.SetText(list.txtBukkenNo, "60")
        Dim kz = Kc.Open(list, a, list.btnCancelUpd)
        Ui.Do(Sub()
                  kz.tabInfo.SelectedTab = kz.tabSeisan
                  kz.tabSeisan_detail.SelectedTab = kz.tabSeisangoukei
              End Sub)
        Dim refunds = Bk.Column(kz.dgvIchiran, "colHenkinzngaku_Ichiran")
        Assert.Equal("50,000", refunds(Bk.RowOf(kz.dgvIchiran, "colNyukin_Class_ichiran", "過剰金")))
        ' the total: 50,000 refunded against the final month's 48,387 leaves 1,613 to refund
        Assert.Equal("50,000", refunds.Last())
        Assert.Equal("1,613", Ui.Get(Function() kz.lblHenkin_Gaku.Text))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub Kaiyaku_Summary_ACreditLineIsRefunded()
        Dim menu = Session.LoginAsAdmin()
        Dim list = Kc.TwoContracts(menu, 80)
        Dim a = Kc.KeiyakuOf(80, 1)
        Kc.Rent(a, 80, 100000)
        Kc.Rent(a, 80, -5000, 1002)
        Kc.Deposit(a, 80, 160000)
        Dim ent = Kc.Open(list, a, list.btnCancelIns)
        Ui.Do(Sub()
                  ent.tabInfo.SelectedTab = ent.tabSeisan
                  ent.tabSeisan_detail.SelectedTab = ent.tabSeisangoukei
              End Sub)
        ' the 共益費 discount (-5,000) shows on the refund side and is refunded: 160,000 + 5,000 - 100,000
        Assert.Equal("165,000", Bk.Column(ent.dgvIchiran, "colHenkinzngaku_Ichiran").Last())
        Assert.Equal("65,000", Ui.Get(Function() ent.lblHenkin_Gaku.Text))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub Kaiyaku_Refusals_NoDate_SecondCancellation_SettledDelete()
        Dim menu = Session.LoginAsAdmin()
        Dim list = Kc.TwoContracts(menu, 70)
        Dim a = Kc.KeiyakuOf(70, 1)

        ' 解約日 is required: the message, and nothing written
        Dim ent = Kc.Open(list, a, list.btnCancelIns)
        Ui.SetText(ent.txtCancel_reason, "転勤")
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Assert.Equal("解約日を入力してください。", Ui.Answer())
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM T_KEIYAKU_CANCEL WHERE KEIYAKU_ID = @K", "@K", a)))
        Ui.Do(Sub() ent.txtCancel_date.Value = New Date(2027, 8, 31))
        Assert.Contains("完了", Kc.Exec(ent))
        Assert.Equal("転勤", CStr(Db.Scalar("SELECT CANCEL_REASON FROM T_KEIYAKU_CANCEL WHERE KEIYAKU_ID = @K", "@K", a)))

        ' a contract has one cancellation: 解約登録 again is refused at the list
        Kc.Select(list, a)
        Ui.Click(list.btnCancelIns)
        Assert.Equal("解約情報は既に登録されています。（契約ID：" & a & "）", Ui.Answer())

        ' a settled (精算済) cancellation can't be deleted
        Db.Execute("UPDATE T_KEIYAKU_CANCEL SET SEISAN_STATUS = 1 WHERE KEIYAKU_ID = @K", "@K", a)
        Dim del = Kc.Open(list, a, list.btnCancelDel)
        Ui.Click(del.btnExc)
        Ui.Answer(DialogResult.Yes)
        Assert.Equal("精算済みの解約情報は削除できません。", Ui.Answer())
        Assert.Equal(1, CInt(Db.Scalar("SELECT COUNT(*) FROM T_KEIYAKU_CANCEL WHERE KEIYAKU_ID = @K AND DFG = 0", "@K", a)))
        Ui.CloseAll()
    End Sub

End Class

''' <summary>
''' Cancellation steps as a user takes them, and the rows a cancellation settles that the contract
''' screen does not make yet (its billing items, deposits held), written directly.
''' </summary>
Friend NotInheritable Class Kc

    ''' <summary>Property id (owner of its rooms) with two contracts registered from the list; returns the list.</summary>
    Public Shared Function TwoContracts(menu As frmMenu, id As Integer) As frmKeiyakuList
        Ky.Seed(id)
        ' a room registered through 部屋登録 always has its owner (required there)
        Db.Execute("UPDATE T_ROOM SET OWNER_ID = @I, OWN_START_DATE = '2020-01-01' WHERE BUKKEN_ID = @I", "@I", id)
        Ui.Click(menu.btnKeiyakuList)
        Dim list = Ui.WaitForm(Of frmKeiyakuList)()
        Assert.Contains("完了", Ky.Register(list, id, 0, id))
        Assert.Contains("完了", Ky.Register(list, id, 1, id + 1))
        Ui.SetText(list.txtBukkenNo, CStr(id))
        Return list
    End Function

    Public Shared Function KeiyakuOf(bukken As Integer, room As Integer) As Integer
        Return CInt(Db.Scalar("SELECT MAX(KEIYAKU_ID) FROM T_KEIYAKU WHERE BUKKEN_ID = @B AND ROOM_ID = @R", "@B", bukken, "@R", room))
    End Function

    ''' <summary>The contract's monthly rent (賃料, billed to the tenant), or another monthly item.</summary>
    Public Shared Sub Rent(keiyaku As Integer, kys As Integer, gaku As Decimal, Optional item As Integer = 1001)
        Db.Execute("INSERT INTO T_KEIYAKU_SEIKYU (KEIYAKU_ID, KY_SEQ, NYUKIN_CLASS, NYUKIN_ITEM, NYUKIN_KBN, SEIKYUSAKI_ID, SEIKYU_GAKU, TAX_GAKU, TAX_KBN, TAX_RATE, SEIKYU_MONTH_KBN, DFG, UPDATETIME) " &
                   "VALUES (@K, 1, 2, @I, 2, @KYS, @G, 0, 1, 0, 1, 0, GETDATE())", "@K", keiyaku, "@KYS", kys, "@G", gaku, "@I", item)
    End Sub

    ''' <summary>A deposit (敷金) held for the tenant.</summary>
    Public Shared Sub Deposit(keiyaku As Integer, kys As Integer, gaku As Decimal)
        Db.Execute("INSERT INTO T_DEPOSIT_HIST (DEPOSIT_HIST_NO, DEPOSIT_DATE, DEPOSIT_GAKU, KEIYAKU_ID, KYS_ID, KY_SEQ, NYUKIN_ITEM, PROC_KBN, TAX_GAKU, TAX_KBN, TAX_RATE, DFG, UPDATETIME) " &
                   "VALUES (NEXT VALUE FOR seq_DEPOSIT, '2025-04-01', @G, @K, @KYS, 1, 2001, 1, 0, 1, 0, 0, GETDATE())", "@K", keiyaku, "@KYS", kys, "@G", gaku)
    End Sub

    ''' <summary>Searches, selects the contract's row (a visible cell, so CurrentRow is set) and presses the button.</summary>
    Public Shared Function Open(list As frmKeiyakuList, keiyaku As Integer, button As Button) As frmKaiyakuEnt
        [Select](list, keiyaku)
        If button Is Nothing Then
            Ui.Act(Sub() list.dgvKeiyakuList.GetType().GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(list.dgvKeiyakuList, {EventArgs.Empty}))
        Else
            Ui.Click(button)
        End If
        Return Ui.WaitForm(Of frmKaiyakuEnt)()
    End Function

    Public Shared Sub [Select](list As frmKeiyakuList, keiyaku As Integer)
        Ui.Click(list.btnSearch)
        Ui.Do(Sub()
                  Dim g = list.dgvKeiyakuList
                  Dim r = g.Rows.Cast(Of DataGridViewRow).First(Function(x) CInt(x.Cells("colKeiyaku_id").Value) = keiyaku)
                  g.CurrentCell = r.Cells("colRoom_no")
                  g.ClearSelection()
                  r.Selected = True
              End Sub)
    End Sub

    ''' <summary>
    ''' A line typed into a grid's bottom (new) row as a user does: the item picked first (its defaults
    ''' follow), the amount, then value in column col (the payer/payee; a rate or tax kind elsewhere).
    ''' </summary>
    Public Shared Sub Line(grid As DataGridView, item As String, gaku As Decimal, value As Object, Optional col As Integer = 6)
        Dim row = Ui.Get(Function() grid.NewRowIndex)
        Dim names = Ui.Get(Function() grid.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.Name).ToArray())
        Ky.TypeCell(grid, row, names(0), item)
        Ky.TypeCell(grid, row, names(1), gaku.ToString("#,0"))
        Ky.TypeCell(grid, row, names(col), value)
    End Sub

    ''' <summary>
    ''' The codes a cancellation saved from its grids: the 解約月/解約費 lines other than the rent (class, item,
    ''' 税区分, 入金区分), the remittance rules' items, the deductions (item, 税区分).
    ''' </summary>
    Public Shared Function Saved(keiyaku As Integer) As String
        Return String.Join("|", {"SELECT NYUKIN_CLASS, NYUKIN_ITEM, TAX_KBN, NYUKIN_KBN FROM T_KEIYAKU_SEIKYU WHERE KEIYAKU_ID = @K AND NYUKIN_CLASS IN (41, 42) AND NYUKIN_ITEM <> 1001 AND DFG = 0 ORDER BY NYUKIN_CLASS",
                                 "SELECT NYUKIN_ITEM FROM T_KEIYAKU_SOKIN_RULE WHERE KEIYAKU_ID = @K AND DFG = 0",
                                 "SELECT KOUJO_ITEM, TAX_KBN FROM T_KEIYAKU_SOKIN_KOUJO_RULE WHERE KEIYAKU_ID = @K AND DFG = 0"}.
                           SelectMany(Function(q) Db.Table(q, "@K", keiyaku).Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray))))
    End Function

    ''' <summary>The tab 精算 → 解約修繕(原状回復).</summary>
    Public Shared Sub GenjoTab(ent As frmKaiyakuEnt)
        Ui.Do(Sub()
                  ent.tabInfo.SelectedTab = ent.tabSeisan
                  ent.tabSeisan_detail.SelectedTab = ent.tabKaiyaku
              End Sub)
    End Sub

    ''' <summary>解約修繕(原状回復) 実行, confirmed; returns the message that follows.</summary>
    Public Shared Function ExecGenjo(ent As frmKaiyakuEnt) As String
        Ui.Click(ent.btnExec)
        Ui.Answer(DialogResult.OK)
        Return Ui.Answer()
    End Function

    ''' <summary>実行, confirmed; returns the message that follows.</summary>
    Public Shared Function Exec(ent As frmKaiyakuEnt) As String
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Return Ui.Answer()
    End Function

End Class
