''' <summary>
''' Invoices written as .xlsx through repSeikyu (請求書作成). One report run a class: under Mono the
''' progress dialog's completion goes to the process's first UI thread, and each test starts a new one.
''' </summary>
<Collection("REMS")>
Public Class SeikyushoTests

    ''' <summary>
    ''' 請求書作成 per payer (請求先): one workbook a tenant with all of its invoice lines of the months searched, from
    ''' the first invoices of two contracts registered through the contract screen (tenant B's with key money).
    ''' </summary>
    <Fact>
    Public Sub Output_PerPayer_WritesOneWorkbookATenant()
        Dim menu = Session.LoginAsAdmin()
        Dim k = SeikyuData.Registered(menu, "請求", "ｾｲｷｭｳ", 80000, 60000, 120000)
        Dim a = k(0), b = k(1)

        Dim frm = SeikyushoData.Search(menu, "請求先")
        Dim rows = SeikyuData.GridTexts(frm.dgvSeikyuList, "colSeikyusaki", "colSeikyu", "colGaku")
        Assert.Equal({a.KysMei & "|賃料|80000", b.KysMei & "|賃料|60000", "|礼金|120000"}, rows.ToArray())

        Dim outDir = SeikyuData.OutputDir("Seikyu")
        Dim started = DateTime.Now.AddSeconds(-1)
        Dim limit = SeikyuData.FirstMonth.AddMonths(1).AddDays(-1)
        Ui.Do(Sub() frm.txtLimit_DATE.Value = limit)
        Ui.Click(frm.btnShuturyoku)
        Assert.Contains("出力", Ui.Answer())

        Dim ym = SeikyuData.FirstMonth.ToString("yyyyMM")
        Dim fa = SeikyuData.NewFiles(outDir, "*_(" & a.KysId & ")" & a.KysMei & "_" & ym & "_*.xlsx", started).Single()
        Dim ca = SeikyuData.XlsxCells(fa)
        Assert.Contains("賃料", ca.Values)
        Assert.Contains("80,000", ca.Values)
        Assert.DoesNotContain("礼金", ca.Values)
        Assert.Equal(limit.ToString("yyyy/MM/dd"), ca("sheet1!F19"))
        Dim fb = SeikyuData.NewFiles(outDir, "*_(" & b.KysId & ")" & b.KysMei & "_" & ym & "_*.xlsx", started).Single()
        Dim cb = SeikyuData.XlsxCells(fb)
        Assert.Contains("賃料", cb.Values)
        Assert.Contains("礼金", cb.Values)
        Assert.Contains("180,000", cb.Values)
        Ui.CloseAll()
    End Sub

End Class

''' <summary>請求書作成 per line (明細): only the ticked lines of an invoice go into its workbook.</summary>
<Collection("REMS")>
Public Class SeikyushoMeisaiTests

    <Fact>
    Public Sub Output_PerLine_WritesOnlyTickedLines()
        Dim menu = Session.LoginAsAdmin()
        Dim k = SeikyuData.Registered(menu, "請求", "ｾｲｷｭｳ", 80000, 60000, 120000)
        Dim a = k(0), b = k(1)

        Dim frm = SeikyushoData.Search(menu, "明細")
        ' 全解除, then tick tenant B's 礼金 and tenant A's line.
        Ui.Click(frm.btnkaizyo)
        Ui.Do(Sub()
                  For Each r As DataGridViewRow In frm.dgvSeikyuList.Rows
                      If CStr(r.Cells("colSeikyu").Value) = "礼金" OrElse CInt(r.Cells("colSeikyusakiID").Value) = a.KysId Then
                          frm.dgvSeikyuList.CurrentCell = r.Cells("colCheckBox")
                          r.Cells("colCheckBox").Value = True
                      End If
                  Next
              End Sub)
        Dim outDir = SeikyuData.OutputDir("Seikyu")
        Dim started = DateTime.Now.AddSeconds(-1)
        Ui.Do(Sub() frm.txtLimit_DATE.Value = SeikyuData.FirstMonth.AddMonths(1).AddDays(-1))
        Ui.Click(frm.btnShuturyoku)
        Assert.Contains("出力", Ui.Answer())

        Dim ca = SeikyuData.XlsxCells(SeikyuData.NewFiles(outDir, "*_(" & a.KysId & ")*.xlsx", started).Single())
        Assert.Equal("80,000", ca("sheet1!F18"))
        Dim cb = SeikyuData.XlsxCells(SeikyuData.NewFiles(outDir, "*_(" & b.KysId & ")*.xlsx", started).Single())
        Assert.Contains("礼金", cb.Values)
        Assert.DoesNotContain("賃料", cb.Values)
        Assert.Equal("120,000", cb("sheet1!F18"))
        Ui.CloseAll()
    End Sub

End Class

''' <summary>請求書作成 rules before any output: the search of a month with no invoices, output without a due date.</summary>
<Collection("REMS")>
Public Class SeikyushoCheckTests

    <Fact>
    Public Sub Search_NoInvoices_SaysSo_OutputWithoutDueDate_Refused()
        Dim menu = Session.LoginAsAdmin()
        SeikyuData.Registered(menu, "請求", "ｾｲｷｭｳ", 80000, 60000, 120000)
        Dim before = SeikyuData.FirstMonth.AddMonths(-1)

        Ui.Click(menu.btnSeikyushoMake)
        Dim frm = Ui.WaitForm(Of frmSeikyushoMake)()
        Ui.Do(Sub()
                  frm.txtSeikyutsuki_From.Value = before
                  frm.txtSeikyutsuki.Value = before
              End Sub)
        Ui.Click(frm.btnSearch)
        Assert.Contains("データ", Ui.Answer())
        Assert.False(Ui.Get(Function() frm.btnShuturyoku.Enabled))

        Ui.Do(Sub()
                  frm.txtSeikyutsuki_From.Value = SeikyuData.FirstMonth
                  frm.txtSeikyutsuki.Value = SeikyuData.FirstMonth
              End Sub)
        Ui.Click(frm.btnSearch)
        Assert.Equal(3, Ui.Get(Function() frm.dgvSeikyuList.Rows.Count))
        Ui.Click(frm.btnShuturyoku)
        Assert.Contains("振込期限", Ui.Answer())
        Ui.CloseAll()
    End Sub

End Class

''' <summary>The search on 請求書作成.</summary>
Public NotInheritable Class SeikyushoData

    ''' <summary>Opens 請求書作成, chooses the tenant transfer invoice and the unit, searches the contracts' first month.</summary>
    Public Shared Function Search(menu As frmMenu, unit As String) As frmSeikyushoMake
        Ui.Click(menu.btnSeikyushoMake)
        Dim frm = Ui.WaitForm(Of frmSeikyushoMake)()
        SeikyuData.Pick(frm.cmbShuturyokukubun, "契約者請求書（振込）")
        SeikyuData.Pick(frm.cmbShuturyokutanni, unit)
        Ui.Do(Sub()
                  frm.txtSeikyutsuki_From.Value = SeikyuData.FirstMonth
                  frm.txtSeikyutsuki.Value = SeikyuData.FirstMonth
              End Sub)
        Ui.Click(frm.btnSearch)
        Return frm
    End Function

End Class
