''' <summary>J25: the invoice list (請求一覧) with the payment state; CSV.</summary>
<Collection("REMS")>
Public Class SeikyuListTests

    ''' <summary>J25: search the month's invoices, narrow them to one payer, write the grid as CSV.</summary>
    <Fact>
    Public Sub Search_ByMonthAndPayer_ShowsInvoicesAndWritesCsv()
        Dim menu = Session.LoginAsAdmin()
        Dim a = SeikyuData.Contract("一覧A")
        Dim b = SeikyuData.Contract("一覧B")
        Dim kobetsu = SeikyuData.OpenKobetsuList(menu)
        SeikyuData.RegisterKobetsu(kobetsu, a, "水道代", "2100", "2026/09/01")
        SeikyuData.RegisterKobetsu(kobetsu, a, "修繕費", "8800", "2026/09/01")
        SeikyuData.RegisterKobetsu(kobetsu, b, "水道代", "1500", "2026/09/01")
        SeikyuData.RegisterKobetsu(kobetsu, b, "水道代", "1600", "2026/08/01")
        Ui.Click(kobetsu.btnEnd)

        Ui.Click(menu.btnSeikyuList)
        Dim list = Ui.WaitForm(Of frmSeikyuList)()
        Ui.Do(Sub()
                  list.txtSeikyutsuki_From.Value = #9/1/2026#
                  list.txtSeikyutsuki_To.Value = #9/1/2026#
              End Sub)
        Ui.Click(list.btnSearch)
        Dim rows = SeikyuData.GridTexts(list.dgvSeikyuList, "colSeikyusakimei", "colSeikyuMonth", "colNyukinItem", "colSeikyuGaku", "colNyukinFlg")
        Assert.Equal(3, rows.Count)
        Assert.Contains(rows, Function(r) r.StartsWith(a.KysMei & "|2026/09|水道代|2100") AndAlso r.EndsWith("未入金"))
        Assert.Contains(rows, Function(r) r.StartsWith(b.KysMei & "|2026/09|水道代|1500"))

        Ui.SetText(list.txtSeikyusaki, CStr(a.KysId))
        Ui.Do(Sub() list.btnSearch.Focus())
        Assert.Equal(a.KysMei, Ui.Get(Function() list.lblSeikyusaki.Text))
        Ui.Click(list.btnSearch)
        rows = SeikyuData.GridTexts(list.dgvSeikyuList, "colSeikyusakimei", "colNyukinItem", "colSeikyuGaku")
        Assert.Equal({a.KysMei & "|水道代|2100", a.KysMei & "|修繕費|8800"}.OrderBy(Function(x) x), rows.OrderBy(Function(x) x))

        Dim csv = IO.Path.Combine(IO.Path.GetTempPath(), "seikyulist_" & Guid.NewGuid().ToString("N") & ".csv")
        Ui.Click(list.btnCsv)
        Ui.ChooseFile(csv)
        Assert.Contains(csv, Ui.Answer())
        Dim lines = IO.File.ReadAllLines(csv, Text.Encoding.GetEncoding(932))
        Assert.Equal(3, lines.Length)
        Assert.Contains("修繕費", lines(1) & lines(2))
        Assert.Contains("8800", lines(1) & lines(2))
        Ui.CloseAll()
    End Sub

    ''' <summary>J25 rule: a month range whose start is after its end is refused before searching.</summary>
    <Fact>
    Public Sub Search_MonthFromAfterTo_Refused()
        Dim menu = Session.LoginAsAdmin()
        Ui.Click(menu.btnSeikyuList)
        Dim list = Ui.WaitForm(Of frmSeikyuList)()
        Ui.Do(Sub()
                  list.txtSeikyutsuki_From.Value = #10/1/2026#
                  list.txtSeikyutsuki_To.Value = #9/1/2026#
              End Sub)
        Ui.Click(list.btnSearch)
        Assert.Contains("検索月", Ui.Answer())
        Assert.False(Ui.Get(Function() list.btnCsv.Enabled))
        Ui.CloseAll()
    End Sub

End Class
