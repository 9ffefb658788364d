''' <summary>
''' J23: invoices written as .xlsx through repSeikyu (請求書作成). One report run a class: under Mono the
''' progress dialog's completion goes to the process's first UI thread, and each test starts a new one.
''' </summary>
<Collection("REMS")>
Public Class SeikyushoTests

    ''' <summary>J23 per payer (請求先): one workbook a tenant with all of its invoice lines of the months searched.</summary>
    <Fact>
    Public Sub Output_PerPayer_WritesOneWorkbookATenant()
        Dim menu = Session.LoginAsAdmin()
        Dim a = SeikyuData.Contract("請求書A")
        Dim b = SeikyuData.Contract("請求書B")
        SeikyushoData.Invoices(menu, a, b)

        Dim frm = SeikyushoData.Search(menu, "請求先")
        Dim rows = SeikyuData.GridTexts(frm.dgvSeikyuList, "colSeikyusaki", "colSeikyu", "colGaku")
        Assert.Equal({a.KysMei & "|水道代|3000", "|修繕費|5000", b.KysMei & "|水道代|4000"}, rows.ToArray())

        Dim outDir = SeikyuData.OutputDir("Seikyu")
        Dim started = DateTime.Now.AddSeconds(-1)
        Ui.Do(Sub() frm.txtLimit_DATE.Value = #6/30/2026#)
        Ui.Click(frm.btnShuturyoku)
        Assert.Contains("出力", Ui.Answer())

        Dim fa = SeikyuData.NewFiles(outDir, "*_(" & a.KysId & ")" & a.KysMei & "_202606_*.xlsx", started).Single()
        Dim ca = SeikyuData.XlsxCells(fa)
        Assert.Contains("水道代", ca.Values)
        Assert.Contains("修繕費", ca.Values)
        Assert.Contains("8,000", ca.Values)
        Assert.Equal("2026/06/30", ca("sheet1!F19"))
        Dim fb = SeikyuData.NewFiles(outDir, "*_(" & b.KysId & ")" & b.KysMei & "_202606_*.xlsx", started).Single()
        Dim cb = SeikyuData.XlsxCells(fb)
        Assert.Contains("4,000", cb.Values)
        Assert.DoesNotContain("修繕費", cb.Values)
        Ui.CloseAll()
    End Sub

End Class

''' <summary>J23 per line (明細): only the ticked lines of an invoice go into its workbook.</summary>
<Collection("REMS")>
Public Class SeikyushoMeisaiTests

    <Fact>
    Public Sub Output_PerLine_WritesOnlyTickedLines()
        Dim menu = Session.LoginAsAdmin()
        Dim a = SeikyuData.Contract("明細A")
        Dim b = SeikyuData.Contract("明細B")
        SeikyushoData.Invoices(menu, a, b)

        Dim frm = SeikyushoData.Search(menu, "明細")
        ' 全解除, then tick tenant A's 修繕費 and tenant B's line.
        Ui.Click(frm.btnkaizyo)
        Ui.Do(Sub()
                  For Each r As DataGridViewRow In frm.dgvSeikyuList.Rows
                      If CStr(r.Cells("colSeikyu").Value) = "修繕費" OrElse CInt(r.Cells("colSeikyusakiID").Value) = b.KysId Then
                          frm.dgvSeikyuList.CurrentCell = r.Cells("colCheckBox")
                          r.Cells("colCheckBox").Value = True
                      End If
                  Next
              End Sub)
        Dim outDir = SeikyuData.OutputDir("Seikyu")
        Dim started = DateTime.Now.AddSeconds(-1)
        Ui.Do(Sub() frm.txtLimit_DATE.Value = #6/30/2026#)
        Ui.Click(frm.btnShuturyoku)
        Assert.Contains("出力", Ui.Answer())

        Dim ca = SeikyuData.XlsxCells(SeikyuData.NewFiles(outDir, "*_(" & a.KysId & ")*.xlsx", started).Single())
        Assert.Contains("修繕費", ca.Values)
        Assert.DoesNotContain("水道代", ca.Values)
        Assert.Equal("5,000", ca("sheet1!F18"))
        Dim cb = SeikyuData.XlsxCells(SeikyuData.NewFiles(outDir, "*_(" & b.KysId & ")*.xlsx", started).Single())
        Assert.Equal("4,000", cb("sheet1!F18"))
        Ui.CloseAll()
    End Sub

End Class

''' <summary>J23 rules before any output: the search of a month with no invoices, output without a due date.</summary>
<Collection("REMS")>
Public Class SeikyushoCheckTests

    <Fact>
    Public Sub Search_NoInvoices_SaysSo_OutputWithoutDueDate_Refused()
        Dim menu = Session.LoginAsAdmin()
        Dim a = SeikyuData.Contract("確認A")
        Dim b = SeikyuData.Contract("確認B")
        SeikyushoData.Invoices(menu, a, b)

        Ui.Click(menu.btnSeikyushoMake)
        Dim frm = Ui.WaitForm(Of frmSeikyushoMake)()
        Ui.Do(Sub()
                  frm.txtSeikyutsuki_From.Value = #5/1/2026#
                  frm.txtSeikyutsuki.Value = #5/1/2026#
              End Sub)
        Ui.Click(frm.btnSearch)
        Assert.Contains("データ", Ui.Answer())
        Assert.False(Ui.Get(Function() frm.btnShuturyoku.Enabled))

        Ui.Do(Sub()
                  frm.txtSeikyutsuki_From.Value = #6/1/2026#
                  frm.txtSeikyutsuki.Value = #6/1/2026#
              End Sub)
        Ui.Click(frm.btnSearch)
        Assert.Equal(3, Ui.Get(Function() frm.dgvSeikyuList.Rows.Count))
        Ui.Click(frm.btnShuturyoku)
        Assert.Contains("振込期限", Ui.Answer())
        Ui.CloseAll()
    End Sub

End Class

''' <summary>The invoices of the J23 tests, and the search on 請求書作成.</summary>
Public NotInheritable Class SeikyushoData

    ''' <summary>June 2026: tenant A 水道代 3,000 and 修繕費 5,000 on one invoice each, tenant B 水道代 4,000.</summary>
    Public Shared Sub Invoices(menu As frmMenu, a As SeikyuData.KeiyakuRec, b As SeikyuData.KeiyakuRec)
        Dim kobetsu = SeikyuData.OpenKobetsuList(menu)
        SeikyuData.RegisterKobetsu(kobetsu, a, "水道代", "3000", "2026/06/01")
        SeikyuData.RegisterKobetsu(kobetsu, a, "修繕費", "5000", "2026/06/01")
        SeikyuData.RegisterKobetsu(kobetsu, b, "水道代", "4000", "2026/06/01")
        Ui.Click(kobetsu.btnEnd)
    End Sub

    ''' <summary>Opens 請求書作成, chooses the tenant transfer invoice and the unit, searches June 2026.</summary>
    Public Shared Function Search(menu As frmMenu, unit As String) As frmSeikyushoMake
        Ui.Click(menu.btnSeikyushoMake)
        Dim frm = Ui.WaitForm(Of frmSeikyushoMake)()
        SeikyuData.Pick(frm.cmbShuturyokukubun, "契約者請求書（振込）")
        SeikyuData.Pick(frm.cmbShuturyokutanni, unit)
        Ui.Do(Sub()
                  frm.txtSeikyutsuki_From.Value = #6/1/2026#
                  frm.txtSeikyutsuki.Value = #6/1/2026#
              End Sub)
        Ui.Click(frm.btnSearch)
        Return frm
    End Function

End Class
