''' <summary>J24: the direct-debit request file (口座振替依頼, Zengin, 120-byte Shift_JIS records) and its backup.</summary>
<Collection("REMS")>
Public Class ZenginFurikaeTests

    ''' <summary>
    ''' J24: search the month's debits of one debit contract, leave one invoice line out through 請求明細選択,
    ''' write the grid as CSV and the file: header, one data record a payer, trailer (count and total), end; and its backup copy.
    ''' </summary>
    <Fact>
    Public Sub Output_TwoPayers_WritesZenginFileAndBackup()
        Dim menu = Session.LoginAsAdmin()
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "zengin_" & Guid.NewGuid().ToString("N"))
        Dim sendFile = IO.Path.Combine(dir, "FURIKAE.txt")
        Dim furikaeId = FurikaeContract(sendFile)
        Dim a = SeikyuData.Contract("振替A")
        Dim b = SeikyuData.Contract("振替B")
        DebitAccount(a, furikaeId, "1111111", "ﾌﾘｶｴ ｴｰ")
        DebitAccount(b, furikaeId, "2222222", "ﾌﾘｶｴ ﾋﾞｰ")
        Dim kobetsu = SeikyuData.OpenKobetsuList(menu)
        SeikyuData.RegisterKobetsu(kobetsu, a, "水道代", "3000", "2026/07/01")
        SeikyuData.RegisterKobetsu(kobetsu, a, "修繕費", "5000", "2026/07/01")
        SeikyuData.RegisterKobetsu(kobetsu, b, "水道代", "4000", "2026/07/01")
        Ui.Click(kobetsu.btnEnd)

        Ui.Click(menu.btnCsvMake)
        Dim frm = Ui.WaitForm(Of frmCsvMake)()
        Ui.Do(Sub() frm.txtSeikyutsuki.Value = #7/1/2026#)
        Ui.SetText(frm.txtFURIKAE_INFO_ID, CStr(furikaeId))
        Ui.Do(Sub() frm.btnSearch.Focus())
        Assert.Equal("テスト振替", Ui.Get(Function() frm.lblFURIKAE_INFO_MEI.Text))
        Ui.Click(frm.btnSearch)
        Dim rows = SeikyuData.GridTexts(frm.dgvCsvMakeList, "colSEIKYUSAKI_MEI", "colHIKIOTOSHI_GAKU")
        Assert.Equal({a.KysMei & "|8000", b.KysMei & "|4000"}, rows.ToArray())

        ' 請求明細選択: tenant A's 修繕費 is left out of the debit.
        SeikyuData.SelectRow(frm.dgvCsvMakeList, "colSEIKYUSAKI_ID", a.KysId)
        Ui.Click(frm.btnSeikyuM)
        Dim sel = Ui.WaitForm(Of frmCsvMakeSeikyuMSelect)()
        Assert.Equal(2, Ui.Get(Function() sel.dgvSeikyuMList.Rows.Count))
        Ui.Do(Sub()
                  Dim row = sel.dgvSeikyuMList.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("colSEIKYU_ITEM_MEI").Value) = "修繕費")
                  row.Cells("colTarget").Value = False
              End Sub)
        Ui.Click(sel.btnExc)
        rows = SeikyuData.GridTexts(frm.dgvCsvMakeList, "colSEIKYUSAKI_MEI", "colHIKIOTOSHI_GAKU")
        Assert.Equal({a.KysMei & "|3000", b.KysMei & "|4000"}, rows.ToArray())

        Dim csv = IO.Path.Combine(IO.Path.GetTempPath(), "zengin_list_" & Guid.NewGuid().ToString("N") & ".csv")
        Ui.Click(frm.btnCsv)
        Ui.ChooseFile(csv)
        Assert.Contains(csv, Ui.Answer())
        Dim lines = IO.File.ReadAllLines(csv, Text.Encoding.GetEncoding(932))
        Assert.Equal(3, lines.Length)
        Assert.Contains(a.KysMei, lines(1))
        Assert.Contains(b.KysMei, lines(2))

        Ui.Do(Sub() frm.txtFurikaeIraihi.Value = #7/27/2026#)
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
        Assert.Equal("0727", recs(0).Substring(54, 4))
        Assert.StartsWith("20001", recs(1))
        Assert.Equal("1111111", recs(1).Substring(43, 7))
        Assert.Equal("0000003000", recs(1).Substring(80, 10))
        Assert.Equal(a.KysId.ToString().PadLeft(20, "0"c), recs(1).Substring(91, 20))
        Assert.Equal("0000004000", recs(2).Substring(80, 10))
        Assert.Equal("8000002000000007000", recs(3).Substring(0, 19))
        Assert.StartsWith("9", recs(4))

        Dim backups = IO.Directory.GetFiles(IO.Path.Combine(dir, "backup"), "*_FURIKAE.txt")
        Assert.Single(backups)
        Assert.Equal(bytes, IO.File.ReadAllBytes(backups(0)))
        Ui.CloseAll()
    End Sub

    ''' <summary>J24 rule: searching without a debit contract is refused with the program's message.</summary>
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

    ''' <summary>A debit contract (M_FURIKAE_INFO) on the company's account 1, writing its file to the path.</summary>
    Private Shared Function FurikaeContract(sendFile As String) As Integer
        Dim id = CInt(Db.Scalar("SELECT ISNULL(MAX(FURIKAE_INFO_ID),0) FROM M_FURIKAE_INFO")) + 1
        Db.Table("INSERT INTO M_FURIKAE_INFO (FURIKAE_INFO_ID, FURIKAE_INFO_MEI, ITKS_CD, ITKS_MEI_KANA, KOUZA_SEQ_NO, SEND_FILE_MEI, FURIKAE_FEE, DFG, UPDATEID, UPDATETIME) VALUES (@I, N'テスト振替', '12345', N'ｻﾝﾌﾟﾙﾌﾄﾞｳｻﾝ', 1, @F, 0, 0, 'admin', GETDATE())",
                 "@I", id, "@F", sendFile)
        Return id
    End Function

    ''' <summary>The tenant's debit account (KYS_KOUZA_KBN 1) at みずほ 東京営業部, on the debit contract.</summary>
    Private Shared Sub DebitAccount(k As SeikyuData.KeiyakuRec, furikaeId As Integer, kouzaNo As String, meigiKana As String)
        Db.Table("UPDATE M_KYS SET FURIKAE_INFO_ID = @F WHERE KYS_ID = @K", "@F", furikaeId, "@K", k.KysId)
        Db.Table("INSERT INTO M_KYS_KOUZA (KYS_ID, KYS_KOUZA_KBN, BANK_CD, BRANCH_CD, KOUZA_KIND, KOUZA_NO, KOUZA_MEIGI_KANA, DFG, UPDATEID, UPDATETIME) VALUES (@K, 1, 1, 1, 1, @N, @M, 0, 'admin', GETDATE())",
                 "@K", k.KysId, "@N", kouzaNo, "@M", meigiKana)
    End Sub

End Class
