''' <summary>Receipts by tenant/payer and by account/property, one invoice's payments, invoice correction.</summary>
<Collection("REMS")>
Public Class NyukinTests

    <Fact>
    Public Sub KeiyakuNyukin_BulkClearing_PostsFullPayments()
        Dim menu = Session.LoginAsAdmin()
        ' 賃料 50,000 a month, 礼金 3,000 on the first invoice
        Dim first = NyukinData.Contracts(menu, 500, 50000, 0, 3000)
        Dim s1 = NyukinData.SeikyuOf(500, first)
        Dim s2 = NyukinData.SeikyuOf(500, first.AddMonths(1))

        Ui.Click(menu.btnKeiyakuNyukin)
        Dim frm = Ui.WaitForm(Of frmKeiyakuNyukin)()
        Ui.SetText(frm.txtKysId, "500")
        Ui.Do(Sub()
                  frm.txtSeikyutsuki_From.Value = first
                  frm.txtSeikyutsuki_To.Value = first.AddMonths(1)
              End Sub)
        Ui.Click(frm.btnSearch)
        Assert.Equal(2, Ui.Get(Function() frm.dgvMinyukin.Rows.Count))
        Assert.Equal("103,000", Ui.Get(Function() frm.lblMishu_Gaku_Gokei.Text))

        Ui.Click(frm.btnZensentaku)
        Ui.Do(Sub()
                  frm.txtNyukin.Value = Date.Today
                  frm.cmbNyukin_KBN.SelectedValue = 2
              End Sub)
        Ui.Click(frm.btnIkkatsu)
        Ui.Answer(DialogResult.Yes)
        Assert.Contains("一括消込", Ui.Answer())

        Assert.Equal(103000D, CDec(Db.Scalar("SELECT SUM(NYUKIN_GAKU) FROM T_SEIKYUM WHERE SEIKYU_ID IN (@A, @B)", "@A", s1, "@B", s2)))
        Assert.Equal(2, CInt(Db.Scalar("SELECT COUNT(DISTINCT SEIKYU_ID) FROM T_NYUKINM WHERE SEIKYU_ID IN (@A, @B) AND NYUKIN_KBN = 2", "@A", s1, "@B", s2)))
        ' the month after the range stays open
        Assert.Equal(0D, CDec(Db.Scalar("SELECT SUM(NYUKIN_GAKU) FROM T_SEIKYUM WHERE SEIKYU_ID = @A", "@A", NyukinData.SeikyuOf(500, first.AddMonths(2)))))
        Assert.Equal("0", Ui.Get(Function() frm.lblMishu_Gaku_Gokei.Text))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub KeiyakuNyukin_BulkClearingOfPartPaidInvoice_AsksFirst_ThenPostsTheRest()
        Dim kys = NyukinData.NewKys("一部　花子")
        Dim s1 = NyukinData.NewSeikyu(kys, "2026/10/01", 50000, 3000)
        Dim s2 = NyukinData.NewSeikyu(kys, "2026/11/01", 50000, 3000)

        Dim menu = Session.LoginAsAdmin()
        Dim detail = OpenDetail(menu, kys, 0)
        Pay(detail, 0, "30000")
        Ui.Answer(DialogResult.Yes)
        Ui.Answer()
        Ui.Click(detail.btnEnd)
        Dim frm = Ui.WaitForm(Of frmKeiyakuNyukin)()
        Assert.Equal("76,000", Ui.Get(Function() frm.lblMishu_Gaku_Gokei.Text))

        Ui.Click(frm.btnZensentaku)
        Ui.Do(Sub()
                  frm.txtNyukin.Value = New Date(2026, 11, 5)
                  frm.cmbNyukin_KBN.SelectedValue = 2
              End Sub)
        ' 入金済 question for the part-paid invoice: Cancel stops the whole run
        Ui.Click(frm.btnIkkatsu)
        Ui.Answer(DialogResult.Yes)
        Dim question = Ui.Answer(DialogResult.Cancel)
        Assert.Contains("一部　花子", question)
        Assert.Contains("2026/10", question)
        Assert.Equal(1, CInt(Db.Scalar("SELECT COUNT(*) FROM T_NYUKINM WHERE SEIKYU_ID IN (@A, @B)", "@A", s1, "@B", s2)))

        ' answered OK: only what is still owed is posted
        Ui.Click(frm.btnIkkatsu)
        Ui.Answer(DialogResult.Yes)
        Ui.Answer(DialogResult.OK)
        Ui.Answer()
        Assert.Equal(53000D, CDec(Db.Scalar("SELECT SUM(NYUKIN_GAKU) FROM T_SEIKYUM WHERE SEIKYU_ID = @A", "@A", s1)))
        Assert.Equal(53000D, CDec(Db.Scalar("SELECT SUM(NYUKIN_GAKU) FROM T_SEIKYUM WHERE SEIKYU_ID = @B", "@B", s2)))
        Assert.Equal("0", Ui.Get(Function() frm.lblMishu_Gaku_Gokei.Text))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub KozaNyukin_ByProperty_ListsAndClearsThatPropertyOnly()
        Dim menu = Session.LoginAsAdmin()
        ' property 510: tenants 510 (60,000) and 511 (65,000); property 520: tenant 520 (70,000)
        Dim first = NyukinData.Contracts(menu, 510, 60000, 65000)
        NyukinData.Contracts(menu, 520, 70000, 0)
        Dim s1 = NyukinData.SeikyuOf(510, first)
        Dim s2 = NyukinData.SeikyuOf(511, first)
        Dim other = NyukinData.SeikyuOf(520, first)

        Ui.Click(menu.btnKozaNyukin)
        Dim frm = Ui.WaitForm(Of frmKozaNyukin)()
        Ui.Do(Sub()
                  frm.rbBukken.Checked = True
                  frm.txtSeikyutsuki_From.Value = first
                  frm.txtSeikyutsuki_To.Value = first
              End Sub)
        Ui.SetText(frm.txtBukken_no, "510")
        Ui.Click(frm.btnSearch)
        Assert.Equal(2, Ui.Get(Function() frm.dgvMinyukin.Rows.Count))
        Assert.Equal("125,000", Ui.Get(Function() frm.lblMishu_Gaku_Gokei.Text))

        Ui.Click(frm.btnZensentaku)
        Ui.Do(Sub()
                  frm.txtNyukin.Value = Date.Today
                  frm.cmbNyukin_KBN.SelectedValue = 1
              End Sub)
        Ui.Click(frm.btnIkkatsu)
        Ui.Answer(DialogResult.Yes)
        Ui.Answer()

        Assert.Equal(125000D, CDec(Db.Scalar("SELECT SUM(NYUKIN_GAKU) FROM T_SEIKYUM WHERE SEIKYU_ID IN (@A, @B)", "@A", s1, "@B", s2)))
        Assert.Equal(0D, CDec(Db.Scalar("SELECT SUM(NYUKIN_GAKU) FROM T_SEIKYUM WHERE SEIKYU_ID = @A", "@A", other)))
        Assert.Equal(0D, CDec(Db.Scalar("SELECT SUM(NYUKIN_GAKU) FROM T_SEIKYUM WHERE SEIKYU_ID = @A", "@A", NyukinData.SeikyuOf(510, first.AddMonths(1)))))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub KeiyakuNyukinEnt_PartAndOverPayment_LeavesBalanceAndSurplus()
        Dim menu = Session.LoginAsAdmin()
        ' the first invoice: 賃料 50,000 and 礼金 3,000
        Dim first = NyukinData.Contracts(menu, 530, 50000, 0, 3000)
        Dim kys = 530
        Dim s1 = NyukinData.SeikyuOf(kys, first)
        Dim detail = OpenDetail(menu, kys, 0)
        Assert.Equal(2, Ui.Get(Function() detail.dgvSeikyu.Rows.Count))

        ' 賃料 50,000 に 30,000: 残 20,000
        Pay(detail, 0, "30000")
        Assert.Contains("未収", Ui.Answer(DialogResult.Yes))
        Ui.Answer()
        ' 礼金 3,000 に 5,000: 過剰 2,000
        Pay(detail, 1, "5000")
        Ui.Answer(DialogResult.Yes)
        Ui.Answer()

        Dim lines = Db.Table("SELECT SEQ_NO, NYUKIN_GAKU FROM T_SEIKYUM WHERE SEIKYU_ID = @S ORDER BY SEQ_NO", "@S", s1)
        Assert.Equal(30000D, CDec(lines.Rows(0)("NYUKIN_GAKU")))
        Assert.Equal(5000D, CDec(lines.Rows(1)("NYUKIN_GAKU")))
        Assert.Equal(2000D, CDec(Db.Scalar("SELECT SUM(SURPLUS_GAKU) FROM T_SURPLUS WHERE KEIYAKU_ID = @K", "@K", NyukinData.KeiyakuOf(kys))))

        ' the next 入金登録 opens on the blank 消込(過剰金): 残 20,000 paid in cash, the surplus left unused
        Assert.Equal("", Pay(detail, 0, "20000"))
        Ui.Answer()
        Assert.Equal(50000D, CDec(Db.Scalar("SELECT NYUKIN_GAKU FROM T_SEIKYUM WHERE SEIKYU_ID = @S AND SEQ_NO = 1", "@S", s1)))
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM T_NYUKINM WHERE SURPLUS_ID IS NOT NULL AND SEIKYU_ID = @S", "@S", s1)))

        ' 入金更新 of the 礼金 payment, 5,000 → 6,000: the line is its 3,000 and the surplus 3,000 replaces the 2,000
        NyukinData.SelectRow(detail.dgvSeikyu, PaidRow(detail, 2))
        Ui.Click(detail.btnUpd)
        Dim ent = Ui.WaitForm(Of frmKeiyakuNyukinEnt)()
        Ui.SetText(ent.txtNyukin_gaku, "6000")
        Ui.Do(Sub() ent.btnExc.Focus())
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Ui.Answer(DialogResult.Yes)
        Ui.Answer()
        Assert.Equal(3000D, CDec(Db.Scalar("SELECT NYUKIN_GAKU FROM T_SEIKYUM WHERE SEIKYU_ID = @S AND SEQ_NO = 2", "@S", s1)))
        Assert.Equal(3000D, CDec(Db.Scalar("SELECT SUM(SURPLUS_GAKU) FROM T_SURPLUS WHERE KEIYAKU_ID = @K", "@K", NyukinData.KeiyakuOf(kys))))
        Ui.CloseAll()
    End Sub


    <Fact>
    Public Sub KeiyakuNyukinEnt_UpdateThenDelete_ChangesTheLinePaid()
        Dim kys = NyukinData.NewKys("明細　四郎")
        Dim s1 = NyukinData.NewSeikyu(kys, "2026/10/01", 40000, 2000)
        NyukinData.NewSeikyu(kys, "2026/11/01", 40000, 2000)

        Dim menu = Session.LoginAsAdmin()
        Dim detail = OpenDetail(menu, kys, 0)
        Pay(detail, 0, "10000")
        Ui.Answer(DialogResult.Yes)
        Ui.Answer()

        ' 入金更新: 10,000 → 40,000 (the line is then fully paid, so no balance question)
        Dim row = PaidRow(detail, 1)
        NyukinData.SelectRow(detail.dgvSeikyu, row)
        Ui.Click(detail.btnUpd)
        Dim ent = Ui.WaitForm(Of frmKeiyakuNyukinEnt)()
        Assert.Equal("10,000", Ui.Get(Function() ent.txtNyukin_gaku.Text))
        Ui.SetText(ent.txtNyukin_gaku, "40000")
        Ui.Do(Sub() ent.btnExc.Focus())
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Ui.Answer()
        Assert.Equal(40000D, CDec(Db.Scalar("SELECT NYUKIN_GAKU FROM T_SEIKYUM WHERE SEIKYU_ID = @S AND SEQ_NO = 1", "@S", s1)))

        ' 入金削除, not kept as a surplus
        row = PaidRow(detail, 1)
        NyukinData.SelectRow(detail.dgvSeikyu, row)
        Ui.Click(detail.btnDel)
        ent = Ui.WaitForm(Of frmKeiyakuNyukinEnt)()
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Ui.Answer(DialogResult.No)
        Ui.Answer()
        Assert.Equal(0D, CDec(Db.Scalar("SELECT ISNULL(NYUKIN_GAKU, 0) FROM T_SEIKYUM WHERE SEIKYU_ID = @S AND SEQ_NO = 1", "@S", s1)))
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM T_NYUKINM WHERE SEIKYU_ID = @S AND DFG = 0", "@S", s1)))
        Ui.CloseAll()
    End Sub



    <Fact>
    Public Sub KeiyakuNyukinDetail_BulkClearing_PaysWhatTheInvoiceStillOwes()
        Dim kys = NyukinData.NewKys("明細　七子")
        Dim s1 = NyukinData.NewSeikyu(kys, "2026/10/01", 41000, 1500)
        Dim s2 = NyukinData.NewSeikyu(kys, "2026/11/01", 41000, 1500)

        Dim menu = Session.LoginAsAdmin()
        Dim detail = OpenDetail(menu, kys, 0)
        Pay(detail, 1, "500")
        Ui.Answer(DialogResult.Yes)
        Ui.Answer()

        Ui.Do(Sub()
                  detail.txtNyukin.Value = New Date(2026, 10, 8)
                  detail.cmbNyukin_KBN.SelectedValue = 3
              End Sub)
        Ui.Click(detail.btnIkkatsu)
        Ui.Answer(DialogResult.Yes)
        ' the invoice already has a payment: asked first (answered OK)
        Assert.Contains("明細　七子", Ui.Answer(DialogResult.OK))
        Assert.Contains("完了", Ui.Answer())
        Dim lines = Db.Table("SELECT NYUKIN_GAKU FROM T_SEIKYUM WHERE SEIKYU_ID = @S ORDER BY SEQ_NO", "@S", s1)
        Assert.Equal({41000D, 1500D}, lines.Rows.Cast(Of DataRow).Select(Function(r) CDec(r(0))).ToArray())
        Assert.Equal(42000D, CDec(Db.Scalar("SELECT SUM(NYUKIN_GAKU) FROM T_NYUKINM WHERE SEIKYU_ID = @S AND NYUKIN_KBN = 3", "@S", s1)))
        Assert.Equal(0D, CDec(Db.Scalar("SELECT SUM(NYUKIN_GAKU) FROM T_SEIKYUM WHERE SEIKYU_ID = @S", "@S", s2)))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub SeikyuSokin_CorrectsTheInvoiceAmount()
        Dim menu = Session.LoginAsAdmin()
        ' the first invoice: 賃料 45,000 and 礼金 2,000
        Dim first = NyukinData.Contracts(menu, 540, 45000, 0, 2000)
        Dim kys = 540
        Dim s1 = NyukinData.SeikyuOf(kys, first)
        Dim detail = OpenDetail(menu, kys, 0)
        NyukinData.SelectRow(detail.dgvSeikyu, 0)
        Ui.Click(detail.btnSeikyuSokin)
        Dim frm = Ui.WaitForm(Of frmSeikyuSokin)()
        Assert.Equal("45,000", Ui.Get(Function() frm.txtSEIKYU_GAKU.Text))
        Ui.SetText(frm.txtSEIKYU_GAKU, "42000")
        Ui.Do(Sub() frm.btnExc.Focus())
        Ui.Click(frm.btnExc)
        Ui.Answer(DialogResult.Yes)
        Assert.Contains("完了", Ui.Answer())

        Assert.Equal(42000D, CDec(Db.Scalar("SELECT SEIKYU_GAKU FROM T_SEIKYUM WHERE SEIKYU_ID = @S AND SEQ_NO = 1", "@S", s1)))
        Assert.Equal(44000D, CDec(Db.Scalar("SELECT SEIKYU_GAKU_TOTAL FROM T_SEIKYU WHERE SEIKYU_ID = @S", "@S", s1)))
        Ui.CloseAll()
    End Sub


    <Fact>
    Public Sub SeikyuSokin_CorrectedBelowWhatWasPaid_KeepsTheDifferenceAsSurplus()
        Dim kys = NyukinData.NewKys("訂正　八子")
        Dim s1 = NyukinData.NewSeikyu(kys, "2026/10/01", 45000, 0)
        NyukinData.NewSeikyu(kys, "2026/11/01", 45000, 0)

        Dim menu = Session.LoginAsAdmin()
        Dim detail = OpenDetail(menu, kys, 0)
        Pay(detail, 0, "45000")
        Ui.Answer()

        NyukinData.SelectRow(detail.dgvSeikyu, 0)
        Ui.Click(detail.btnSeikyuSokin)
        Dim frm = Ui.WaitForm(Of frmSeikyuSokin)()
        Ui.SetText(frm.txtSEIKYU_GAKU, "41000")
        Ui.Do(Sub() frm.btnExc.Focus())
        Assert.Equal("-4,000", Ui.Get(Function() frm.txtMISHU.Text))
        Ui.Click(frm.btnExc)
        Ui.Answer(DialogResult.Yes)
        Ui.Answer()

        Assert.Equal(41000D, CDec(Db.Scalar("SELECT SEIKYU_GAKU FROM T_SEIKYUM WHERE SEIKYU_ID = @S AND SEQ_NO = 1", "@S", s1)))
        Assert.Equal(4000D, CDec(Db.Scalar("SELECT SUM(SURPLUS_GAKU) FROM T_SURPLUS WHERE KEIYAKU_ID = @K", "@K", NyukinData.KeiyakuOf(kys))))
        Ui.CloseAll()
    End Sub

    ''' <summary>The detail grid's row of a payment against the invoice line with this SEQ.</summary>
    Private Shared Function PaidRow(detail As frmKeiyakuNyukinDetail, seq As Integer) As Integer
        Return Ui.Get(Function() detail.dgvSeikyu.Rows.Cast(Of DataGridViewRow).First(
            Function(r) CStr(r.Cells("colSeikyuSeq_hid").Value) = CStr(seq) AndAlso Not String.IsNullOrEmpty(CStr(r.Cells("colNyukinid").Value))).Index)
    End Function

    ''' <summary>契約者別入金一覧 → 検索 → row → 請求詳細.</summary>
    Friend Shared Function OpenDetail(menu As frmMenu, kys As Integer, row As Integer) As frmKeiyakuNyukinDetail
        Ui.Click(menu.btnKeiyakuNyukin)
        Dim frm = Ui.WaitForm(Of frmKeiyakuNyukin)()
        Ui.SetText(frm.txtKysId, CStr(kys))
        Ui.Click(frm.btnSearch)
        NyukinData.SelectRow(frm.dgvMinyukin, row)
        Ui.Click(frm.btnSeikyu)
        Return Ui.WaitForm(Of frmKeiyakuNyukinDetail)()
    End Function

    ''' <summary>請求詳細: a line → 入金登録 → amount, date, kind → 実行. Returns what 消込(過剰金) showed on opening.</summary>
    Friend Shared Function Pay(detail As frmKeiyakuNyukinDetail, row As Integer, amount As String) As String
        NyukinData.SelectRow(detail.dgvSeikyu, row)
        Ui.Click(detail.btnIns)
        Dim ent = Ui.WaitForm(Of frmKeiyakuNyukinEnt)()
        Dim surplus = Ui.Get(Function() ent.cmbSurplus.Text)
        Ui.SetText(ent.txtNyukin_gaku, amount)
        Ui.Do(Sub()
                  ent.txtNyukinhi.Value = Date.Today
                  ent.cmbNyukin_kbn.SelectedValue = 1
              End Sub)
        Ui.Do(Sub() ent.btnExc.Focus())
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Return surplus
    End Function

End Class

''' <summary>
''' Tenants, contracts and their invoices for the receipt tests. Contracts registers them through the
''' contract screen (frmKeiyakuEnt writes the invoices); NewKys/NewSeikyu put such rows in directly for
''' the tests of a rule that needs a fixed invoice (and for other test files).
''' </summary>
Friend NotInheritable Class NyukinData

    Shared Sub Exec(sql As String, ParamArray args() As Object)
        Db.Table(sql, args)
    End Sub

    Shared Function NextId(seq As String) As Integer
        Return CInt(Db.Scalar("SELECT NEXT VALUE FOR " & seq))
    End Function

    ''' <summary>A tenant (M_KYS) with one contract (T_KEIYAKU, KY_SEQ 1) on a new property and room.</summary>
    Shared Function NewKys(name As String, Optional kana As String = "ﾆﾕｳｷﾝ ｲﾁﾛｳ") As Integer
        Dim kys = NextId("seq_KYS")
        Exec("INSERT INTO M_KYS (KYS_ID, KYS_MEI, KYS_MEI_KANA, KYS_KBN, DFG, CREATEID, CREATEDATE, UPDATEID, UPDATETIME) " &
             "VALUES (@ID, @MEI, @KANA, 1, 0, 'admin', SYSDATETIME(), 'admin', SYSDATETIME())", "@ID", kys, "@MEI", name, "@KANA", kana)
        Dim bukken = NextId("seq_BUKKEN")
        Dim room = NextId("seq_ROOM")
        Exec("INSERT INTO T_BUKKEN (BUKKEN_ID, BUKKEN_NO, BUKKEN_MEI, DFG, UPDATETIME) VALUES (@ID, @ID, @MEI, 0, SYSDATETIME())", "@ID", bukken, "@MEI", name & "荘")
        Exec("INSERT INTO T_ROOM (BUKKEN_ID, ROOM_ID, ROOM_NO, DFG, UPDATETIME) VALUES (@B, @R, '101', 0, SYSDATETIME())", "@B", bukken, "@R", room)
        Dim keiyaku = NextId("seq_keiyaku")
        Exec("INSERT INTO T_KEIYAKU (KEIYAKU_ID, KY_SEQ, KYS_ID, BUKKEN_ID, ROOM_ID, KEIYAKU_STATUS, MONTHLY_NYUKIN_KBN, KEIYAKU_KIKAN_FROM, KEIYAKU_KIKAN_TO, DFG, CREATEID, CREATEDATE, UPDATEID, UPDATETIME) " &
             "VALUES (@K, 1, @KYS, @B, @R, 1, 2, '2026-01-01', '2027-12-31', 0, 'admin', SYSDATETIME(), 'admin', SYSDATETIME())",
             "@K", keiyaku, "@KYS", kys, "@B", bukken, "@R", room)
        Exec("INSERT INTO T_KEIYAKU_TENANT (KEIYAKU_ID, KY_SEQ, KYS_ID, SEQ_NO, TENANT_FLG, DFG, UPDATETIME) VALUES (@K, 1, @KYS, 1, 1, 0, SYSDATETIME())", "@K", keiyaku, "@KYS", kys)
        Return kys
    End Function

    ''' <summary>
    ''' Ky.Seed(id), then through 契約一覧 → 新規 (frmKeiyakuEnt) the contracts of tenant id in room 101
    ''' (rent, optional key money 礼金) and, when rent2 is not 0, of tenant id + 1 in room 102, from the
    ''' first of the month after next; the screen writes their monthly invoices. Returns that month.
    ''' </summary>
    Shared Function Contracts(menu As frmMenu, id As Integer, rent As Integer, rent2 As Integer, Optional keyMoney As Integer = 0) As Date
        Ky.Seed(id)
        ' the room screen numbers rooms from seq_ROOM, unique over all properties (入金状況表 and
        ' 未入金一覧 join rooms on ROOM_ID alone); Ky.Seed numbers them 1 and 2 in each property
        Dim r101 = NextId("seq_ROOM")
        Dim r102 = NextId("seq_ROOM")
        Exec("UPDATE T_ROOM SET ROOM_ID = @N WHERE BUKKEN_ID = @B AND ROOM_ID = 2", "@N", r102, "@B", id)
        Exec("UPDATE T_ROOM SET ROOM_ID = @N WHERE BUKKEN_ID = @B AND ROOM_ID = 1", "@N", r101, "@B", id)
        Ui.Click(menu.btnKeiyakuList)
        Dim list = Ui.WaitForm(Of frmKeiyakuList)()
        Dim first = New Date(Date.Today.Year, Date.Today.Month, 1).AddMonths(2)
        Assert.Contains("完了", Ky.RegisterWithItems(list, id, 0, id, first, rent, keyMoney))
        If rent2 <> 0 Then Assert.Contains("完了", Ky.RegisterWithItems(list, id, 1, id + 1, first, rent2))
        Ui.Do(Sub() list.Close())
        Return first
    End Function

    ''' <summary>The tenant's invoice (as its contract wrote it) for the month.</summary>
    Shared Function SeikyuOf(kys As Integer, month As Date) As Integer
        Return CInt(Db.Scalar("SELECT S.SEIKYU_ID FROM T_SEIKYU S JOIN T_KEIYAKU K ON K.KEIYAKU_ID = S.KEIYAKU_ID AND K.KY_SEQ = S.KY_SEQ WHERE K.KYS_ID = @K AND S.SEIKYU_MONTH = @M AND S.DFG = 0", "@K", kys, "@M", month))
    End Function

    Shared Function BukkenNoOf(kys As Integer) As Integer
        Return CInt(Db.Scalar("SELECT B.BUKKEN_NO FROM T_KEIYAKU K JOIN T_BUKKEN B ON B.BUKKEN_ID = K.BUKKEN_ID WHERE K.KYS_ID = @K", "@K", kys))
    End Function

    ''' <summary>Makes a grid row the current and only selected row, as a click on it does.</summary>
    Shared Sub SelectRow(grid As DataGridView, row As Integer)
        Ui.Do(Sub()
                  grid.CurrentCell = grid.Rows(row).Cells.Cast(Of DataGridViewCell).First(Function(c) c.Visible)
                  grid.ClearSelection()
                  grid.Rows(row).Selected = True
              End Sub)
    End Sub

    Shared Function KeiyakuOf(kys As Integer) As Integer
        Return CInt(Db.Scalar("SELECT MAX(KEIYAKU_ID) FROM T_KEIYAKU WHERE KYS_ID = @K", "@K", kys))
    End Function

    ''' <summary>An invoice of the tenant's contract for a month: rent and common charges (賃料, 共益費).</summary>
    Shared Function NewSeikyu(kys As Integer, month As String, rent As Decimal, kyoeki As Decimal) As Integer
        Dim keiyaku = KeiyakuOf(kys)
        Dim id = NextId("seq_SEIKYU")
        Dim m = Date.Parse(month)
        Exec("INSERT INTO T_SEIKYU (SEIKYU_ID, HIWARI_KBN, KEIYAKU_ID, KY_SEQ, NYUKIN_FLG, NYUKIN_GAKU_TOTAL, NYUKIN_YOTEI_DATE, SAKUSEI_MOTO_FUNC, SEIKYUSHO_HAKKO_FLG, SEIKYU_DATE, SEIKYU_GAKU_TOTAL, SEIKYU_MONTH, DFG, CREATEID, CREATEDATE, UPDATEID, UPDATETIME) " &
             "VALUES (@ID, 0, @K, 1, 0, 0, @D, 1, 0, @D, @G, @M, 0, 'admin', SYSDATETIME(), 'admin', SYSDATETIME())",
             "@ID", id, "@K", keiyaku, "@D", m.AddDays(-5), "@G", rent + kyoeki, "@M", m)
        Dim seq = 1
        For Each line In {New With {.Item = 1001, .Gaku = rent}, New With {.Item = 1002, .Gaku = kyoeki}}
            Exec("INSERT INTO T_SEIKYUM (SEIKYU_ID, SEQ_NO, NYUKIN_GAKU, NYUKIN_ITEM, NYUKIN_KBN, SEIKYUSAKI_ID, SEIKYU_GAKU, SOKIN_END_FLG, TAX_GAKU, TAX_KBN, TAX_RATE, DFG, CREATEID, CREATEDATE, UPDATEID, UPDATETIME) " &
                 "VALUES (@ID, @SEQ, 0, @ITEM, 2, @KYS, @G, 0, 0, 0, 0, 0, 'admin', SYSDATETIME(), 'admin', SYSDATETIME())",
                 "@ID", id, "@SEQ", seq, "@ITEM", line.Item, "@KYS", kys, "@G", line.Gaku)
            seq += 1
        Next
        Return id
    End Function

End Class
