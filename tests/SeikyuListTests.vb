''' <summary>The invoice list (請求一覧) with the payment state; CSV.</summary>
<Collection("REMS")>
Public Class SeikyuListTests

    ''' <summary>
    ''' Search the first month of two contracts registered through the contract screen (tenant A's rent,
    ''' tenant B's rent and key money), narrow it to one payer, write the grid as CSV.
    ''' </summary>
    <Fact>
    Public Sub Search_ByMonthAndPayer_ShowsInvoicesAndWritesCsv()
        Dim menu = Session.LoginAsAdmin()
        Dim k = SeikyuData.Registered(menu, "一覧", "ｲﾁﾗﾝ", 80000, 60000, 120000)
        Dim a = k(0), b = k(1)
        Dim month = SeikyuData.FirstMonth

        Ui.Click(menu.btnSeikyuList)
        Dim list = Ui.WaitForm(Of frmSeikyuList)()
        Ui.Do(Sub()
                  list.txtSeikyutsuki_From.Value = month
                  list.txtSeikyutsuki_To.Value = month
              End Sub)
        Ui.Click(list.btnSearch)
        Dim rows = SeikyuData.GridTexts(list.dgvSeikyuList, "colSeikyusakimei", "colSeikyuMonth", "colNyukinItem", "colSeikyuGaku", "colNyukinFlg")
        Assert.Equal(3, rows.Count)
        Dim m = month.ToString("yyyy/MM")
        Assert.Contains(rows, Function(r) r.StartsWith(a.KysMei & "|" & m & "|賃料|80000") AndAlso r.EndsWith("未入金"))
        Assert.Contains(rows, Function(r) r.StartsWith(b.KysMei & "|" & m & "|賃料|60000"))
        Assert.Contains(rows, Function(r) r.StartsWith(b.KysMei & "|" & m & "|礼金|120000"))

        Ui.SetText(list.txtSeikyusaki, CStr(b.KysId))
        Ui.Do(Sub() list.btnSearch.Focus())
        Assert.Equal(b.KysMei, Ui.Get(Function() list.lblSeikyusaki.Text))
        Ui.Click(list.btnSearch)
        rows = SeikyuData.GridTexts(list.dgvSeikyuList, "colSeikyusakimei", "colNyukinItem", "colSeikyuGaku")
        Assert.Equal({b.KysMei & "|賃料|60000", b.KysMei & "|礼金|120000"}.OrderBy(Function(x) x), rows.OrderBy(Function(x) x))

        Dim csv = IO.Path.Combine(IO.Path.GetTempPath(), "seikyulist_" & Guid.NewGuid().ToString("N") & ".csv")
        Ui.Click(list.btnCsv)
        Ui.ChooseFile(csv)
        Assert.Contains(csv, Ui.Answer())
        Dim lines = IO.File.ReadAllLines(csv, Text.Encoding.GetEncoding(932))
        Assert.Equal(3, lines.Length)
        Assert.Contains("礼金", lines(1) & lines(2))
        Assert.Contains("120000", lines(1) & lines(2))
        Ui.CloseAll()
    End Sub

    ''' <summary>請求一覧 rule: a month range whose start is after its end is refused before searching.</summary>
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
