''' <summary>Receipts from owners and vendors against owner invoices.</summary>
<Collection("REMS")>
Public Class YanushiNyukinTests

    <Fact>
    Public Sub YanushiNyukin_RegisterUpdateDelete_AgainstOwnerInvoice()
        ' The owner is inserted straight into M_OWNER, and its id is then used as SEIKYUSAKI_ID in
        ' the lookups and as the search key on the receipt list.
        Dim owner = YanushiNyukinData.NewOwner("家主　太郎")
        Dim menu = Session.LoginAsAdmin()
        ' the owner's invoices, through 家主請求 → 登録
        Ui.Click(menu.btnYanushiSeikyu)
        Dim seikyuList = Ui.WaitForm(Of frmYanushiSeikyu)()
        Sk.AnswerIfShown()
        ' The two invoices carry different amounts, 11,000 and 22,000, so the SEIKYU_GAKU = 11000
        ' lookup below finds exactly one of them for this new owner.
        Assert.Contains("登録", YanushiSeikyuTests.NewSeikyu(seikyuList, owner, "修繕費", "11000", New Date(Date.Today.Year, Date.Today.Month, 1)))
        Assert.Contains("登録", YanushiSeikyuTests.NewSeikyu(seikyuList, owner, "水道光熱費", "22000", New Date(Date.Today.Year, Date.Today.Month, 1)))
        Ui.Do(Sub() seikyuList.Close())
        ' s1 is the header id of the 11,000 invoice, found by joining the header to its detail
        ' line and keeping only rows with DFG = 0.
        Dim s1 = CInt(Db.Scalar("SELECT S.OWNER_SEIKYU_ID FROM T_OWNER_SEIKYU S JOIN T_OWNER_SEIKYUM M ON M.OWNER_SEIKYU_ID = S.OWNER_SEIKYU_ID WHERE M.SEIKYUSAKI_ID = @O AND M.SEIKYU_GAKU = 11000 AND S.DFG = 0", "@O", owner))

        Ui.Click(menu.btnYanushiNyukinList)
        Dim list = Ui.WaitForm(Of frmYanushiNyukinList)()
        Ui.Do(Sub() list.rbYanushi.Checked = True)
        Ui.SetText(list.txtSeikyusaki_id, CStr(owner))
        Ui.Click(list.btnSearch)
        ' There is one grid row for each of the two invoices just registered.
        Assert.Equal(2, Ui.Get(Function() list.dgvYanishiNyukinList.Rows.Count))

        ' 入金登録: 5,000 of 11,000
        Pay(list, s1, "5000", True)
        ' The sum counts only rows with DFG = 0, so it is 5,000 after the first receipt.
        Assert.Equal(5000D, CDec(Db.Scalar("SELECT SUM(NYUKIN_GAKU) FROM T_OWNER_NYUKIN WHERE OWNER_SEIKYU_ID = @S AND DFG = 0", "@S", s1)))
        ' colMISHU shows 11,000 − 5,000 = 6,000, formatted with a thousands separator.
        Assert.Equal("6,000", Ui.Get(Function() CStr(list.dgvYanishiNyukinList.Rows(RowOf(list, s1)).Cells("colMISHU").FormattedValue)))

        ' 入金更新: 11,000
        NyukinData.SelectRow(list.dgvYanishiNyukinList, RowOf(list, s1))
        ' Updating the same receipt to 11,000 leaves nothing unpaid, so only one Yes is given
        ' before the result message.
        Ui.Click(list.btnUpd)
        Dim ent = Ui.WaitForm(Of frmYanushiNyukin)()
        Ui.SetText(ent.txtNyukin_Gaku, "11000")
        Ui.Do(Sub() ent.btnExc.Focus())
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Ui.Answer()
        ' The sum is 11,000 and not 5,000 + 11,000 = 16,000, so the update changed the existing
        ' receipt instead of adding a second one.
        Assert.Equal(11000D, CDec(Db.Scalar("SELECT SUM(NYUKIN_GAKU) FROM T_OWNER_NYUKIN WHERE OWNER_SEIKYU_ID = @S AND DFG = 0", "@S", s1)))

        ' Another user saves the payment while it is open here: 更新 (to 10,000) and 削除 are refused and the totals stay
        For Each btn In {list.btnUpd, list.btnDel}
            ' The row index is looked up again before each click.
            NyukinData.SelectRow(list.dgvYanishiNyukinList, RowOf(list, s1))
            Ui.Click(btn)
            ent = Ui.WaitForm(Of frmYanushiNyukin)()
            ' Moving UPDATETIME forward after the entry form has loaded the receipt makes the
            ' form's copy out of date, which the form must report as another user's save.
            Db.Execute("UPDATE T_OWNER_NYUKIN SET UPDATETIME = DATEADD(second, 1, UPDATETIME) WHERE OWNER_SEIKYU_ID = @S", "@S", s1)
            ' Only the update path changes the amount; 10,000 of 11,000 leaves 1,000 unpaid, which
            ' is why the update path answers one more Yes below.
            If btn Is list.btnUpd Then Ui.SetText(ent.txtNyukin_Gaku, "10000")
            Ui.Do(Sub() ent.btnExc.Focus())
            Ui.Click(ent.btnExc)
            Ui.Answer(DialogResult.Yes)
            If btn Is list.btnUpd Then Ui.Answer(DialogResult.Yes)
            Assert.Contains("他のユーザー", Ui.Answer())
            Ui.Answer()
            ' After each refusal the receipt sum and the header's NYUKIN_GAKU_TOTAL must both
            ' still be 11,000; MAX is used because the join repeats the header on every receipt
            ' row.
            Assert.Equal({11000D, 11000D}, Db.Table("SELECT SUM(N.NYUKIN_GAKU), MAX(S.NYUKIN_GAKU_TOTAL) FROM T_OWNER_NYUKIN N JOIN T_OWNER_SEIKYU S ON S.OWNER_SEIKYU_ID = N.OWNER_SEIKYU_ID WHERE N.OWNER_SEIKYU_ID = @S AND N.DFG = 0", "@S", s1).Rows(0).ItemArray.Select(Function(v) CDec(v)))
        Next

        ' 入金削除
        NyukinData.SelectRow(list.dgvYanishiNyukinList, RowOf(list, s1))
        Ui.Click(list.btnDel)
        ent = Ui.WaitForm(Of frmYanushiNyukin)()
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Ui.Answer()
        ' No receipt with DFG = 0 is left on s1.
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM T_OWNER_NYUKIN WHERE OWNER_SEIKYU_ID = @S AND DFG = 0", "@S", s1)))

        ' Two receipts on one line (5,000, then the 6,000 left): the list's totals count the line once
        Pay(list, s1, "5000", True)
        ' The 5,000 receipt leaves 6,000 unpaid, so that call passes True; this 6,000 clears the
        ' invoice, so it passes False.
        Pay(list, s1, "6000", False)
        Ui.Click(list.btnSearch)
        ' The billed total is 11,000 + 22,000 = 33,000, with s1 counted once despite its two
        ' receipts; the unpaid total is 0 on s1 plus 22,000 on the other invoice.
        Assert.Equal({"33,000", "22,000"}, Ui.Get(Function() {list.lblSeikyu_Gaku_Gokei.Text, list.lblMishu_Gaku_Gokei.Text}))
        Ui.CloseAll()
    End Sub

    ''' <summary>入金登録 of gaku on the invoice's row; Q0102 comes when the amount leaves some unpaid.</summary>
    Private Shared Sub Pay(list As frmYanushiNyukinList, seikyu As Integer, gaku As String, leavesUnpaid As Boolean)
        ' The receipt is registered against the grid row of the given invoice id.
        NyukinData.SelectRow(list.dgvYanishiNyukinList, RowOf(list, seikyu))
        Ui.Click(list.btnIns)
        Dim ent = Ui.WaitForm(Of frmYanushiNyukin)()
        Ui.SetText(ent.txtNyukin_Gaku, gaku)
        Ui.Do(Sub()
                  ent.txtNyukinHi.Value = Date.Today
                  ' Both the date and the 区分 value are set on the UI thread together with the
                  ' focus move.
                  ent.cmbNyukin_KBN.SelectedValue = 2
                  ent.btnExc.Focus()
              End Sub)
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        ' When the amount leaves part of the invoice unpaid, one more confirmation comes before
        ' the result, and it is answered Yes.
        If leavesUnpaid Then Ui.Answer(DialogResult.Yes)
        ' The final message must report completion (完了).
        Assert.Contains("完了", Ui.Answer())
    End Sub

    ''' <summary>
    ''' Rows are matched on the raw value of colOWNER_SEIKYU_ID, compared as text; First throws, and
    ''' so fails the test, if no row holds that invoice.
    ''' </summary>
    Private Shared Function RowOf(list As frmYanushiNyukinList, seikyu As Integer) As Integer
        Return Ui.Get(Function() list.dgvYanishiNyukinList.Rows.Cast(Of DataGridViewRow).First(
            Function(r) CStr(r.Cells("colOWNER_SEIKYU_ID").Value) = CStr(seikyu)).Index)
    End Function

End Class

''' <summary>Owners (家主) for the owner receipt test.</summary>
Friend NotInheritable Class YanushiNyukinData

    ''' <summary>
    ''' The owner is created directly in the database with the next seq_OWNER value, OWNER_KBN 1, a
    ''' fixed kana and DFG 0, without going through the owner screen.
    ''' </summary>
    Shared Function NewOwner(name As String) As Integer
        Dim id = NyukinData.NextId("seq_OWNER")
        NyukinData.Exec("INSERT INTO M_OWNER (OWNER_ID, OWNER_KBN, OWNER_MEI, OWNER_MEI_KANA, DFG, UPDATETIME) VALUES (@ID, 1, @MEI, 'ﾔﾇｼ', 0, SYSDATETIME())", "@ID", id, "@MEI", name)
        Return id
    End Function

End Class
