''' <summary>The direct-debit request file (口座振替依頼, Zengin, 120-byte Shift_JIS records) and its backup.</summary>
<Collection("REMS")>
Public Class ZenginFurikaeTests

    ''' <summary>
    ''' Search the month's debits of one debit contract (the first invoices of two contracts registered through
    ''' the contract screen, tenant B's with key money; the debit contract and the tenants' debit accounts entered
    ''' through their screens), leave one invoice line out through 請求明細選択,
    ''' write the grid as CSV and the file: header, one data record a payer, trailer (count and total), end; and its backup copy.
    ''' </summary>
    <Fact>
    Public Sub Output_TwoPayers_WritesZenginFileAndBackup()
        Dim menu = Session.LoginAsAdmin()
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "zengin_" & Guid.NewGuid().ToString("N"))
        Dim sendFile = IO.Path.Combine(dir, "FURIKAE.txt")
        Dim furikaeId = FurikaeContract(menu, sendFile)
        Dim k = SeikyuData.Registered(menu, "振替", "ﾌﾘｶｴ", 60000, 80000, 120000)
        Dim a = k(0), b = k(1)
        DebitAccount(menu, a, furikaeId, "1111111", "ﾌﾘｶｴ ｲﾁﾛｳ")
        DebitAccount(menu, b, furikaeId, "2222222", "ﾌﾘｶｴ ｼﾞﾛｳ")

        Ui.Click(menu.btnCsvMake)
        Dim frm = Ui.WaitForm(Of frmCsvMake)()
        Ui.Do(Sub() frm.txtSeikyutsuki.Value = SeikyuData.FirstMonth)
        Ui.SetText(frm.txtFURIKAE_INFO_ID, CStr(furikaeId))
        Ui.Do(Sub() frm.btnSearch.Focus())
        Assert.Equal("テスト振替", Ui.Get(Function() frm.lblFURIKAE_INFO_MEI.Text))
        Ui.Click(frm.btnSearch)
        Dim rows = SeikyuData.GridTexts(frm.dgvCsvMakeList, "colSEIKYUSAKI_MEI", "colHIKIOTOSHI_GAKU")
        Assert.Equal({a.KysMei & "|60000", b.KysMei & "|200000"}, rows.ToArray())

        ' 請求明細選択: tenant B's 礼金 is left out of the debit.
        SeikyuData.SelectRow(frm.dgvCsvMakeList, "colSEIKYUSAKI_ID", b.KysId)
        Ui.Click(frm.btnSeikyuM)
        Dim sel = Ui.WaitForm(Of frmCsvMakeSeikyuMSelect)()
        Assert.Equal(2, Ui.Get(Function() sel.dgvSeikyuMList.Rows.Count))
        Ui.Do(Sub()
                  Dim row = sel.dgvSeikyuMList.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("colSEIKYU_ITEM_MEI").Value) = "礼金")
                  row.Cells("colTarget").Value = False
              End Sub)
        Ui.Click(sel.btnExc)
        rows = SeikyuData.GridTexts(frm.dgvCsvMakeList, "colSEIKYUSAKI_MEI", "colHIKIOTOSHI_GAKU")
        Assert.Equal({a.KysMei & "|60000", b.KysMei & "|80000"}, rows.ToArray())

        Dim csv = IO.Path.Combine(IO.Path.GetTempPath(), "zengin_list_" & Guid.NewGuid().ToString("N") & ".csv")
        Ui.Click(frm.btnCsv)
        Ui.ChooseFile(csv)
        Assert.Contains(csv, Ui.Answer())
        Dim lines = IO.File.ReadAllLines(csv, Text.Encoding.GetEncoding(932))
        Assert.Equal(3, lines.Length)
        Assert.Contains(a.KysMei, lines(1))
        Assert.Contains(b.KysMei, lines(2))

        Dim iraihi = SeikyuData.FirstMonth.AddDays(26)
        Ui.Do(Sub() frm.txtFurikaeIraihi.Value = iraihi)
        Ui.Click(frm.btnSakusei)
        Ui.Answer(DialogResult.OK)
        Ui.Answer()

        Dim sjis = Text.Encoding.GetEncoding(932)
        Dim bytes = IO.File.ReadAllBytes(sendFile)
        Dim recs = sjis.GetString(bytes).Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        Assert.Equal(5, recs.Length)
        Assert.All(recs, Sub(r) Assert.Equal(120, sjis.GetByteCount(r)))
        Assert.Equal(5 * 122, bytes.Length)
        Assert.StartsWith("19100000012345", recs(0))
        Assert.Equal(iraihi.ToString("MMdd"), recs(0).Substring(54, 4))
        Assert.StartsWith("20001", recs(1))
        Assert.Equal("1111111", recs(1).Substring(43, 7))
        Assert.Equal("0000060000", recs(1).Substring(80, 10))
        Assert.Contains("ﾌﾘｶｴ ｲﾁﾛｳ", recs(1))
        Assert.Equal(a.KysId.ToString().PadLeft(20, "0"c), recs(1).Substring(91, 20))
        Assert.Equal("2222222", recs(2).Substring(43, 7))
        Assert.Equal("0000080000", recs(2).Substring(80, 10))
        Assert.Equal("8000002000000140000", recs(3).Substring(0, 19))
        Assert.StartsWith("9", recs(4))

        Dim backups = IO.Directory.GetFiles(IO.Path.Combine(dir, "backup"), "*_FURIKAE.txt")
        Assert.Single(backups)
        Assert.Equal(bytes, IO.File.ReadAllBytes(backups(0)))

        ' Tenant A pays 20,000 of the first month's 60,000: the next month's debit adds only the
        ' 40,000 still owed to that month's 60,000.
        Ui.Click(frm.btnEnd)
        Dim detail = NyukinTests.OpenDetail(menu, a.KysId, 0)
        NyukinTests.Pay(detail, 0, "20000")
        Assert.Contains("未収", Ui.Answer(DialogResult.Yes))
        Ui.Answer()
        Ui.Click(detail.btnEnd)
        Ui.Click(Ui.WaitForm(Of frmKeiyakuNyukin)().btnEnd)
        Ui.Click(menu.btnCsvMake)
        frm = Ui.WaitForm(Of frmCsvMake)()
        Ui.Do(Sub() frm.txtSeikyutsuki.Value = SeikyuData.FirstMonth.AddMonths(1))
        Ui.SetText(frm.txtFURIKAE_INFO_ID, CStr(furikaeId))
        Ui.Do(Sub() frm.btnSearch.Focus())
        Ui.Click(frm.btnSearch)
        Assert.Contains(a.KysMei & "|100000", SeikyuData.GridTexts(frm.dgvCsvMakeList, "colSEIKYUSAKI_MEI", "colHIKIOTOSHI_GAKU"))
        Ui.CloseAll()
    End Sub

    ''' <summary>口座振替依頼 rule: searching without a debit contract is refused with the program's message.</summary>
    <Fact>
    Public Sub Search_WithoutDebitContract_Refused()
        Dim menu = Session.LoginAsAdmin()
        Ui.Click(menu.btnCsvMake)
        Dim frm = Ui.WaitForm(Of frmCsvMake)()
        Ui.Click(frm.btnSearch)
        Assert.Contains("口座振替先ID", Ui.Answer())
        Assert.False(Ui.Get(Function() frm.btnSakusei.Enabled))
        Ui.CloseAll()
    End Sub

    ''' <summary>
    ''' A debit contract registered as a user does (管理情報 → 口座振替 → 登録), on the company's account the
    ''' screen lists first (自社口座), writing its file to the path.
    ''' </summary>
    Private Shared Function FurikaeContract(menu As frmMenu, sendFile As String) As Integer
        Ui.Click(menu.btnKanrizyoho)
        Dim frm = Ui.WaitForm(Of frmKanrizyoho)()
        Ui.Do(Sub() frm.tabMain.SelectedTab = frm.tabFurikae)
        Ui.Click(frm.btnInsFurukae)
        Dim ent = Ui.WaitForm(Of frmKanrizyohoFurikaeInfoEnt)()
        Ui.SetText(ent.txtFURIKAE_INFO_MEI, "テスト振替")
        Ui.SetText(ent.txtFURIKAE_INFO_MEI_KANA, "ﾃｽﾄﾌﾘｶｴ")
        Ui.SetText(ent.txtITKS_CD, "0000012345")
        Ui.SetText(ent.txtITKS_MEI_KANA, "ｻﾝﾌﾟﾙﾌﾄﾞｳｻﾝ")
        Ui.SetText(ent.txtSEND_FILE_MEI, sendFile)
        Ui.SetText(ent.txtFURIKAE_FEE, "0")
        Ui.Do(Sub() ent.cmbKouzaItem.SelectedIndex = 1)
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Dim done = Ui.Answer()
        Dim m = Text.RegularExpressions.Regex.Match(done, "口座振替ID：(\d+)")
        Assert.True(m.Success, done)
        Ui.WaitForm(Of frmKanrizyoho)()
        Ui.Click(frm.btnEnd)
        Return CInt(m.Groups(1).Value)
    End Function

    ''' <summary>
    ''' 契約者一覧 → 修正 as a user enters them: the tenant's debit account (口座振替, みずほ 東京営業部, 普通) and
    ''' the debit contract.
    ''' </summary>
    Private Shared Sub DebitAccount(menu As frmMenu, k As SeikyuData.KeiyakuRec, furikaeId As Integer, kouzaNo As String, meigiKana As String)
        Ui.Click(menu.btnKYSList)
        Dim list = Ui.WaitForm(Of frmKYSList)()
        Ui.Do(Sub() Grid16.SelectRow(list.dgvKYSList, Grid16.RowOf(list.dgvKYSList, "colKYS_MEI", k.KysMei)))
        Ui.Click(list.btnUpd)
        Dim f = Ui.WaitForm(Of frmKYSEnt)()
        Ui.Do(Sub() f.tabMain.SelectedTab = f.tabKouza)
        Grid16.Type(f.txtBANK_CD_F, "1", f.txtBRANCH_CD_F)
        Grid16.Type(f.txtBRANCH_CD_F, "1", f.txtKOUZA_NO_F)
        Grid16.Choose(f.cmbKouzaKIND_F, "普通")
        Grid16.Type(f.txtKOUZA_NO_F, kouzaNo, f.txtKOUZA_MEIGI_F)
        Ui.Do(Sub() f.txtKOUZA_MEIGI_KANA_F.Text = meigiKana)
        Grid16.Type(f.txtFURIKAE_INFO_ID, CStr(furikaeId), f.txtKOUZA_NO_F)
        Assert.Equal("テスト振替", Ui.Get(Function() f.lblFURIKAE_INFO_MEI.Text))
        Assert.EndsWith("の処理が完了しました。", Grid16.Execute(f.btnExc))
        Ui.Click(list.btnEnd)
    End Sub

End Class
