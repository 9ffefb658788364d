''' <summary>自社支払: company-paid expenses to a vendor for a property.</summary>
<Collection("REMS")>
Public Class JishaPayTests

    ''' <summary>Registers a vendor through 関連業者情報 (frmGyousha → 登録 → frmGyoushaEnt); returns its ID.</summary>
    Private Shared Function RegisterVendor(menu As frmMenu, name As String) As Integer
        ' Goes from the menu to the vendor list and answers any prompt shown on opening. It then
        ' presses 登録 and types the name and kana into the entry form, and expects a message
        ' containing 登録 when the form executes.
        Ui.Click(menu.btnGyousha)
        Dim list = Ui.WaitForm(Of frmGyousha)()
        Sk.AnswerIfShown()
        Ui.Click(list.btnIns)
        Dim f = Ui.WaitForm(Of frmGyoushaEnt)()
        Bk.Type(f.txtKANREN_GYS_MEI, name, f.txtKANREN_GYS_MEI_KANA)
        Bk.Type(f.txtKANREN_GYS_MEI_KANA, "ｷﾞｮｳｼｬ", f.txtTEL1)
        Assert.Contains("登録", Sk.Execute(f.btnExc))
        Sk.AnswerIfShown()
        ' Closing the vendor list leaves the menu as the screen the caller uses next.
        Ui.Do(Sub() list.Close())
        ' The ID is read back by name. MAX returns the highest ID when the name already exists, so
        ' it is the newest row only if IDs grow with each registration.
        Return CInt(Db.Scalar("SELECT MAX(KANREN_GYS_ID) FROM M_KANREN_GYS WHERE KANREN_GYS_MEI = @M", "@M", name))
    End Function

    ''' <summary>Opens 自社支払登録 from the list, fills a payment to the vendor for the property and executes it.</summary>
    Private Shared Function NewPay(list As frmJishashiharaiList, vendor As Integer, bukkenNo As String, item As String, gaku As String, Optional months As String = Nothing) As String
        Ui.Click(list.btnIns)
        Dim f = Ui.WaitForm(Of frmJishashiharaiEnt)()
        ' Pay month May 2026, planned date 20 May, and the vendor option are set directly on the
        ' UI thread.
        Ui.Do(Sub()
                  f.txtPAY_MONTH.Value = New Date(2026, 5, 1)
                  f.txtPAY_YOTEI_DATE.Value = New Date(2026, 5, 20)
                  f.optGyosha.Checked = True
              End Sub)
        Bk.Type(f.txtPAYEE_ID, CStr(vendor), f.txtBiko)
        Bk.Type(f.txtBUKKEN_NO, bukkenNo, f.txtBiko)
        Bk.Choose(f.cmbPAY_ITEM, item)
        ' Every payment is 非課税, and the sum assertions compare PAY_GAKU with the typed amounts,
        ' e.g. 80,000 + 7,000 = 87,000.
        Bk.Choose(f.cmbTAX_KBN, "非課税")
        Bk.Type(f.txtPAY_GAKU, gaku, f.txtBiko)
        ' The repeat count is typed only when given; with "3" the second test expects three
        ' monthly rows, each carrying the full amount.
        If months IsNot Nothing Then Bk.Type(f.txtRepeat, months, f.txtBiko)
        ' Returns the message shown after execution, which callers check for 登録, 更新 or 削除.
        Return Sk.Execute(f.btnExc)
    End Function

    <Fact>
    Public Sub Jishashiharai_RegisterUpdateDeleteCsv()
        Try
            Dim menu = Session.LoginAsAdmin()
            Dim no = Sk.RegisterProperty(menu, "支払荘", "支払家主")
            Dim vendor = RegisterVendor(menu, "支払工務店")
            Ui.Click(menu.btnJishashiharaiList)
            Dim list = Ui.WaitForm(Of frmJishashiharaiList)()
            Sk.AnswerIfShown()
            Assert.Contains("登録", NewPay(list, vendor, no, "修繕費支払", "80000"))
            Assert.Contains("登録", NewPay(list, vendor, no, "返金", "7000"))

            ' 物件で検索
            Bk.Type(list.txtBUKKEN_NO, no, list.txtKEIYAKU_ID)
            Ui.Click(list.btnSearch)
            Assert.Equal({"修繕費支払", "返金"}, Bk.Column(list.dgvShiharaiList, "colPAY_ITEM").OrderBy(Function(s) s).ToArray())
            ' DFG = 0 counts only rows not marked deleted; both payments share the vendor, so the
            ' sum is 87,000.
            Assert.Equal(87000D, CDec(Db.Scalar("SELECT SUM(PAY_GAKU) FROM T_JISHA_PAY WHERE DFG = 0 AND PAYEE_ID = @V", "@V", vendor)))

            ' 更新
            Sk.ClickRow(list.dgvShiharaiList, Bk.RowOf(list.dgvShiharaiList, "colPAY_ITEM", "修繕費支払"))
            Ui.Click(list.btnUpd)
            Dim f = Ui.WaitForm(Of frmJishashiharaiEnt)()
            Bk.Type(f.txtPAY_GAKU, "85000", f.txtBiko)
            Assert.Contains("更新", Sk.Execute(f.btnExc))
            ' Updating 80,000 to 85,000 gives 87,000 − 80,000 + 85,000 = 92,000.
            Assert.Equal(92000D, CDec(Db.Scalar("SELECT SUM(PAY_GAKU) FROM T_JISHA_PAY WHERE DFG = 0 AND PAYEE_ID = @V", "@V", vendor)))

            ' 削除
            Ui.Click(list.btnSearch)
            Sk.ClickRow(list.dgvShiharaiList, Bk.RowOf(list.dgvShiharaiList, "colPAY_ITEM", "返金"))
            Ui.Click(list.btnDel)
            f = Ui.WaitForm(Of frmJishashiharaiEnt)()
            Assert.Contains("削除", Sk.Execute(f.btnExc))
            Ui.Click(list.btnSearch)
            Assert.Equal({"修繕費支払"}, Bk.Column(list.dgvShiharaiList, "colPAY_ITEM").ToArray())

            ' The CSV is expected to hold a header plus the one remaining payment, whose line
            ' carries the vendor name.
            Dim lines = Sk.Csv(list.btnCsv)
            Assert.Equal(2, lines.Length)
            Assert.Contains("支払工務店", lines(1))
        Finally
            ' Closing every form in Finally means the next test starts with no open forms even
            ' when an assertion fails.
            Ui.CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub Jishashiharai_RepeatedMonths_OnePaymentEachMonth()
        Try
            Dim menu = Session.LoginAsAdmin()
            Dim no = Sk.RegisterProperty(menu, "月割荘", "月割家主")
            Dim vendor = RegisterVendor(menu, "月割清掃")
            Ui.Click(menu.btnJishashiharaiList)
            Dim list = Ui.WaitForm(Of frmJishashiharaiList)()
            Sk.AnswerIfShown()
            Assert.Contains("登録", NewPay(list, vendor, no, "修繕費支払", "5500", "3"))
            Assert.Contains("登録", NewPay(list, vendor, no, "返金", "1000"))

            ' The rows with item 8002 are expected to be the three repeated 5,500 rows, ordered by
            ' month.
            Dim rows = Db.Table("SELECT PAY_MONTH, PAY_GAKU FROM T_JISHA_PAY WHERE DFG = 0 AND PAYEE_ID = @V AND PAY_ITEM = 8002 ORDER BY PAY_MONTH", "@V", vendor)
            ' A repeat of 3 starting in May 2026 gives 2026/05, 2026/06 and 2026/07.
            Assert.Equal({"2026/05", "2026/06", "2026/07"}, rows.Rows.Cast(Of DataRow).Select(Function(r) CDate(r("PAY_MONTH")).ToString("yyyy/MM")).ToArray())
            Assert.All(rows.Rows.Cast(Of DataRow), Sub(r) Assert.Equal(5500D, CDec(r("PAY_GAKU"))))
            ' Item 8001 is expected to have exactly one row: the unrepeated 1,000 entry.
            Assert.Equal(1, CInt(Db.Scalar("SELECT COUNT(*) FROM T_JISHA_PAY WHERE DFG = 0 AND PAYEE_ID = @V AND PAY_ITEM = 8001", "@V", vendor)))
        Finally
            Ui.CloseAll()
        End Try
    End Sub

End Class
