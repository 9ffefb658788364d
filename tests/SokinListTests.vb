Imports System.IO

''' <summary>J53-J56: income and remittance lists.</summary>
<Collection("REMS")>
Public Class SokinListTests

    ''' <summary>
    ''' J53: 入金・送金一覧 lists each invoice line of a property with its receipt and its remittance; 未入金
    ''' leaves the paid line out; CSV writes the rows.
    ''' </summary>
    <Fact>
    Public Sub NyukinSokin_Property_ListsInvoiceReceiptAndRemittance()
        Dim menu = Session.LoginAsAdmin()
        Dim b = SokinListData.InvoiceReceiptRemittance(menu)
        Ui.Click(menu.btnNyukinSokinList)
        Dim f = Ui.WaitForm(Of frmNyukinSokinList)()
        Ui.SetText(f.txtBukkenNo, CStr(b))
        Ui.Click(f.btnSearch)
        Dim month = Today.ToString("yyyy/MM")
        Assert.Equal({"賃料," & month & ",70000,振込,70000,66500", "共益費," & month & ",5000,,,"},
                     SokinListData.Rows(f.dgvNyukinSokinList, "colNYUKIN_ITEM_MEI", "colSEIKYU_MONTH", "colSEIKYU_GAKU", "colNYUKIN_KBN",
                                        "colNYUKIN_GAKU", "colFURIKOMI_GAKU"))

        Ui.Do(Sub() f.cmbNyukinShiteiKbn.SelectedIndex = 2)
        Ui.Click(f.btnSearch)
        Assert.Equal({"共益費"}, SokinListData.Rows(f.dgvNyukinSokinList, "colNYUKIN_ITEM_MEI"))

        Dim csv = Path.Combine(Path.GetTempPath(), "nyukinsokin_" & Guid.NewGuid().ToString("N") & ".csv")
        Ui.Click(f.btnCsv)
        Ui.ChooseFile(csv)
        Ui.Answer()
        Dim text = File.ReadAllText(csv, System.Text.Encoding.GetEncoding(932))
        Assert.Contains("共益費", text)
        Assert.DoesNotContain("賃料", text)
        Ui.CloseAll()
    End Sub

    ''' <summary>
    ''' J54: 物件別送金一覧 shows, per property, the transfer account and the amounts by item (rent, deduction,
    ''' refund), the fee and the transfer total; another owner's remittance is not listed; CSV writes the rows.
    ''' </summary>
    <Fact>
    Public Sub BukkenSokin_Owner_ListsAmountsByItemAndCsv()
        Dim menu = Session.LoginAsAdmin()
        Dim o = SokinListData.OwnerWithRemittances(menu, {60000, 70000})
        Dim other = SokinListData.OwnerWithRemittances(menu, {90000})
        Ui.Click(menu.btnBukkenSokinList)
        Dim f = Ui.WaitForm(Of frmBukkenSokinList)()
        Ui.SetText(f.txtOWNER_ID, CStr(o))
        Ui.Click(f.btnSearch)
        Assert.Equal({SokinListData.OwnerName(o) & ",みずほ銀行,1234567,130000,-5000,3000,440,128440"},
                     SokinListData.Rows(f.dgvBukkenSokinList, "colOWNER_MEI", "colBANK_MEI_KANA", "colKOUZA_NO", "colNYUKIN_ITEM1",
                                        "colNYUKIN_ITEM2", "colNYUKIN_ITEM3", "colTESURYO", "colFURIKOMIGAKU"))
        Dim csv = Path.Combine(Path.GetTempPath(), "bukkensokin_" & Guid.NewGuid().ToString("N") & ".csv")
        Ui.Click(f.btnCsv)
        Ui.ChooseFile(csv)
        Ui.Answer()
        Dim text = File.ReadAllText(csv, System.Text.Encoding.GetEncoding(932))
        Assert.Contains("送金ハイツ", text)
        Assert.Contains("128440", text)
        Assert.DoesNotContain(SokinListData.OwnerName(other), text)
        Ui.CloseAll()
    End Sub

    ''' <summary>
    ''' J56: 送金明細 shows the owner's remittance schedule with its items, fee and total, and for the chosen
    ''' schedule row the invoices by room that the remittance comes from.
    ''' </summary>
    <Fact>
    Public Sub SokinMeisai_Owner_ShowsSchedule()
        Dim menu = Session.LoginAsAdmin()
        Dim o = SokinListData.OwnerWithRemittances(menu, {50000, 40000})
        SokinListData.OwnerWithRemittances(menu, {90000})
        Ui.Click(menu.btnSokinMeisai)
        Dim m = Ui.WaitForm(Of frmSokinMeisai)()
        Ui.SetText(m.txtOwnerId, CStr(o))
        Ui.Click(m.btnSearch)
        Assert.Equal({New Date(Today.Year, Today.Month, 25).ToString("yyyy/MM/dd") & "," & SokinListData.OwnerName(o) & ",90000,-5000,3000,440,88440"},
                     SokinListData.Rows(m.dgvSokinYoteiList, "colSOKIN_YOTEI_DATE", "colOWNER_MEI", "colNYUKIN_ITEM1", "colNYUKIN_ITEM2",
                                        "colNYUKIN_ITEM3", "colFurikomiTesuryo", "colSum1"))
        ' choosing the row shows its details by room
        Ui.Do(Sub()
                  m.dgvSokinYoteiList.ClearSelection()
                  m.dgvSokinYoteiList.CurrentCell = m.dgvSokinYoteiList.Rows(0).Cells(0)
                  m.dgvSokinYoteiList.Rows(0).Selected = True
              End Sub)
        Assert.Equal({"201,50000,50000,成約", "202,40000,40000,成約"},
                     SokinListData.Rows(m.dgvBukkenInfo, "colROOM_NO", "colNyukinItem1", "colSum2", "colKEIYAKU_STATUS"))
        Ui.CloseAll()
    End Sub

    ''' <summary>J55: 物件別年間送金一覧 lists an owner's remittances of the year by room and writes the .xlsx report.</summary>
    <Fact>
    Public Sub NenkanSokin_OwnerYear_ListsRoomsAndReport()
        Dim menu = Session.LoginAsAdmin()
        Dim o = SokinListData.OwnerWithRemittances(menu, {60000, 70000})
        Ui.Click(menu.btnBukkenNenkanSokinList)
        Dim f = Ui.WaitForm(Of frmBukkenNenkanSokinList)()
        Ui.SetText(f.txtOWNER_ID, CStr(o))
        Ui.Do(Sub() f.txtSokinDate.Value = Today)
        Ui.Click(f.btnSearch)
        Dim rows = Ui.Get(Function() f.dgvBukkenSokinList.Rows.Cast(Of DataGridViewRow).
                              Select(Function(r) CStr(r.Cells("colRoom_ID").Value) & ":" & CDec(r.Cells("colSokin_gaku").Value)).ToArray())
        Assert.Equal({"1:58000", "2:70000"}, rows)
        ' the first row's year by month: this month's rent, deduction and refund, and the year's total with the fee
        Dim ym = Today.ToString("yyyy年MM月")
        Assert.Equal({ym & ",60000,-5000,3000,58000", "※※ 合計 ※※,60000,-5000,3000,58440"},
                     SokinListData.Rows(f.dgvNenkanSokinList, "colSokin_tsuki", "colNYUKIN_ITEM1", "colNYUKIN_ITEM2", "colNYUKIN_ITEM3", "colFurikomi_gaku2").
                         Where(Function(r) r.StartsWith(ym) OrElse r.StartsWith("※")).ToArray())
        Dim csv = Path.Combine(Path.GetTempPath(), "nenkan_" & Guid.NewGuid().ToString("N") & ".csv")
        Ui.Click(f.btnCsv)
        Ui.ChooseFile(csv)
        Ui.Answer()
        Dim lines = File.ReadAllLines(csv, System.Text.Encoding.GetEncoding(932))
        Assert.Equal(14, lines.Length)
        Assert.StartsWith(ym & ",""60,000"",""3,000"",""-5,000"",0,""58,000""", lines(12))

        ' 印刷: the report is written as .xlsx (Excel stand-in) into ExcelSaveSokinPath
        Dim dir = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Output", "Sokin")
        Dim before = DateTime.Now.AddSeconds(-1)
        Ui.Click(f.btnOutput)
        Assert.Contains("物件別年間送金一覧出力が完了", Ui.Answer())
        Dim made = Directory.GetFiles(dir, "*.xlsx").Single(Function(x) File.GetLastWriteTime(x) >= before)
        Assert.Contains(SokinListData.OwnerName(o), Path.GetFileName(made))
        Dim texts As String
        Using zip = System.IO.Compression.ZipFile.OpenRead(made)
            Using r As New StreamReader(zip.GetEntry("xl/sharedStrings.xml").Open())
                texts = r.ReadToEnd()
            End Using
        End Using
        Assert.Contains(">送金ハイツ", texts)
        Assert.Contains(">201<", texts)
        Assert.Contains(">202<", texts)
        ' room 201: rent 60,000 and refund 3,000 make the income 63,000; room 202: rent 70,000
        Assert.Contains(">60,000<", texts)
        Assert.Contains(">63,000<", texts)
        Assert.Contains(">70,000<", texts)
        Ui.CloseAll()
    End Sub

End Class

''' <summary>
''' Records for the lists: owners through their own screen (家主情報); properties, contracts, invoices, receipts
''' and remittances are written to the tables directly: they come from the contract, invoice, receipt and
''' remittance processing screens (other developers' jobs).
''' </summary>
Public NotInheritable Class SokinListData

    ''' <summary>The grid's rows, each as the values of the given columns joined with commas.</summary>
    Public Shared Function Rows(g As DataGridView, ParamArray cols() As String) As String()
        Return Ui.Get(Function() g.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).
                          Select(Function(r) String.Join(",", cols.Select(Function(c) CStr(If(r.Cells(c).Value Is DBNull.Value, "", r.Cells(c).Value))))).ToArray())
    End Function

    ''' <summary>Registers an owner through 家主一覧 → 登録 → 家主情報 (frmYanushi); returns its OWNER_ID.</summary>
    Public Shared Function CreateOwner(menu As frmMenu, name As String) As Integer
        Ui.Click(menu.btnYanushiList)
        Dim list = Ui.WaitForm(Of frmYanushiList)()
        ' with no owners yet the list tells that nothing is found
        If Ui.OpenForms().Any(Function(x) x.GetType().Name = "MessageBoxForm") Then Ui.Answer()
        Ui.Click(list.btnIns)
        Dim f = Ui.WaitForm(Of frmYanushi)()
        Ui.Do(Sub() f.optKojin.Checked = True)
        Ui.SetText(f.txtOWNER_MEI, name)
        Ui.SetText(f.txtOWNER_MEI_KANA, "ﾔﾇｼ")
        Ui.Click(f.btnExc)
        Ui.Answer(DialogResult.Yes)
        Ui.Answer()
        Ui.Do(Sub() list.Close())
        Return CInt(Db.Scalar("SELECT MAX(OWNER_ID) FROM M_OWNER WHERE OWNER_MEI = @N", "@N", name))
    End Function

    Public Shared Function OwnerName(o As Integer) As String
        Return CStr(Db.Scalar("SELECT OWNER_MEI FROM M_OWNER WHERE OWNER_ID = @O", "@O", o))
    End Function

    ''' <summary>
    ''' A property (returns its BUKKEN_NO) with a tenant's contract and this month's invoice: rent 70,000 paid by
    ''' transfer and remitted (66,500), common fee 5,000 unpaid.
    ''' </summary>
    Public Shared Function InvoiceReceiptRemittance(menu As frmMenu) As Integer
        Dim o = CreateOwner(menu, "入送家主")
        Dim b = CInt(Db.Scalar("SELECT ISNULL(MAX(BUKKEN_ID),0) FROM T_BUKKEN")) + 1
        Db.Table("INSERT INTO T_BUKKEN (BUKKEN_ID, BUKKEN_NO, BUKKEN_MEI, OWNER_ID, OWN_CLASS_CD, DFG, UPDATEID, UPDATETIME) VALUES (@I, @N, @M, @O, 2, 0, 'admin', GETDATE())",
                 "@I", b, "@N", 8500 + b, "@M", "入送ハイツ" & b, "@O", o)
        Db.Table("INSERT INTO T_ROOM (BUKKEN_ID, ROOM_ID, ROOM_NO, OWNER_ID, ROOM_CLASS_ID, DFG, UPDATEID, UPDATETIME) VALUES (@B, 1, '101', @O, 1, 0, 'admin', GETDATE())", "@B", b, "@O", o)
        Dim kys = CInt(Db.Scalar("SELECT ISNULL(MAX(KYS_ID),0) FROM M_KYS")) + 1
        Db.Table("INSERT INTO M_KYS (KYS_ID, KYS_MEI, DFG, UPDATEID, UPDATETIME) VALUES (@I, N'入送 契約者', 0, 'admin', GETDATE())", "@I", kys)
        Dim k = CInt(Db.Scalar("SELECT ISNULL(MAX(KEIYAKU_ID),0) FROM T_KEIYAKU")) + 1
        Db.Table("INSERT INTO T_KEIYAKU (KEIYAKU_ID, KY_SEQ, KY_RENEW_SEQ, KY_UPD_SEQ, BUKKEN_ID, ROOM_ID, KYS_ID, DFG, UPDATEID, UPDATETIME) VALUES (@K, 1, 1, 1, @B, 1, @Y, 0, 'admin', GETDATE())",
                 "@K", k, "@B", b, "@Y", kys)
        Dim s = CInt(Db.Scalar("SELECT ISNULL(MAX(SEIKYU_ID),0) FROM T_SEIKYU")) + 1
        Dim month = New Date(Today.Year, Today.Month, 1)
        Db.Table("INSERT INTO T_SEIKYU (SEIKYU_ID, KEIYAKU_ID, KY_SEQ, SEIKYU_MONTH, SEIKYU_DATE, SEIKYU_GAKU_TOTAL, NYUKIN_GAKU_TOTAL, DFG, UPDATEID, UPDATETIME) VALUES (@S, @K, 1, @M, @D, 75000, 70000, 0, 'admin', GETDATE())",
                 "@S", s, "@K", k, "@M", month, "@D", month.AddDays(-5))
        For Each line In {Tuple.Create(1, 1001, 70000), Tuple.Create(2, 1002, 5000)}
            Db.Table("INSERT INTO T_SEIKYUM (SEIKYU_ID, SEQ_NO, NYUKIN_ITEM, SEIKYUSAKI_ID, SEIKYU_GAKU, TAX_GAKU, DFG, UPDATEID, UPDATETIME) VALUES (@S, @Q, @I, @Y, @G, 0, 0, 'admin', GETDATE())",
                     "@S", s, "@Q", line.Item1, "@I", line.Item2, "@Y", kys, "@G", line.Item3)
        Next
        Dim n = CInt(Db.Scalar("SELECT ISNULL(MAX(NYUKIN_ID),0) FROM T_NYUKIN")) + 1
        Db.Table("INSERT INTO T_NYUKIN (NYUKIN_ID, NYUKIN_DATE, NYUKIN_GAKU, DFG, UPDATEID, UPDATETIME) VALUES (@N, @D, 70000, 0, 'admin', GETDATE())", "@N", n, "@D", month.AddDays(2))
        Db.Table("INSERT INTO T_NYUKINM (NYUKIN_ID, SEQ_NO, NYUKIN_GAKU, NYUKIN_KBN, SEIKYU_ID, SEIKYU_SEQ_NO, DFG, UPDATEID, UPDATETIME) VALUES (@N, 1, 70000, 2, @S, 1, 0, 'admin', GETDATE())", "@N", n, "@S", s)
        Dim m = CInt(Db.Scalar("SELECT ISNULL(MAX(SOKIN_MEISAI_ID),0) FROM T_SOKINM")) + 1
        Db.Table("INSERT INTO T_SOKINM (SOKIN_MEISAI_ID, BUKKEN_ID, ROOM_ID, OWNER_ID, KEIYAKU_ID, KY_SEQ, NYUKIN_ITEM, SAKUSEI_MOTO_KBN, SAKUSEI_MOTO_ID, SAKUSEI_MOTO_SEQ, SOKIN_GAKU, SOKIN_TAISHO_DATE, SOKIN_YOTEI_DATE, DFG, UPDATEID, UPDATETIME) VALUES (@M, @B, 1, @O, @K, 1, 1001, 1, @S, 1, 66500, @T, @Y, 0, 'admin', GETDATE())",
                 "@M", m, "@B", b, "@O", o, "@K", k, "@S", s, "@T", month.AddDays(9), "@Y", month.AddDays(24))
        Return 8500 + b
    End Function

    ''' <summary>A new owner with one property (per-room ownership) whose rooms 1.. get a remittance of this month each, the first one less 5,000 deducted plus 3,000 refunded.</summary>
    Public Shared Function OwnerWithRemittances(menu As frmMenu, amounts As Integer()) As Integer
        Dim o = CreateOwner(menu, "送金家主" & (CInt(Db.Scalar("SELECT COUNT(*) FROM M_OWNER")) + 1))
        Dim b = CInt(Db.Scalar("SELECT ISNULL(MAX(BUKKEN_ID),0) FROM T_BUKKEN")) + 1
        Db.Table("INSERT INTO T_BUKKEN (BUKKEN_ID, BUKKEN_NO, BUKKEN_MEI, OWNER_ID, OWN_CLASS_CD, DFG, UPDATEID, UPDATETIME) VALUES (@I, @N, @M, @O, 2, 0, 'admin', GETDATE())",
                 "@I", b, "@N", 8000 + b, "@M", "送金ハイツ" & b, "@O", o)
        Dim s = CInt(Db.Scalar("SELECT ISNULL(MAX(SOKIN_MEISAI_ID),0) FROM T_SOKINM"))
        Dim day = New Date(Today.Year, Today.Month, 25)
        For i = 1 To amounts.Length
            Db.Table("INSERT INTO T_ROOM (BUKKEN_ID, ROOM_ID, ROOM_NO, OWNER_ID, ROOM_CLASS_ID, DFG, UPDATEID, UPDATETIME) VALUES (@B, @R, @N, @O, 1, 0, 'admin', GETDATE())",
                     "@B", b, "@R", i, "@N", CStr(200 + i), "@O", o)
            ' the room's contract and this month's rent invoice, which the remittance line comes from
            Dim seikyu = CInt(Db.Scalar("SELECT ISNULL(MAX(SEIKYU_ID),0) FROM T_SEIKYU")) + 1
            Db.Table("INSERT INTO T_KEIYAKU (KEIYAKU_ID, KY_SEQ, KY_RENEW_SEQ, KY_UPD_SEQ, BUKKEN_ID, ROOM_ID, KEIYAKU_STATUS, DFG, UPDATEID, UPDATETIME) VALUES (@K, 1, 1, 1, @B, @R, 2, 0, 'admin', GETDATE())",
                     "@K", b * 100 + i, "@B", b, "@R", i)
            Db.Table("INSERT INTO T_SEIKYU (SEIKYU_ID, KEIYAKU_ID, KY_SEQ, OWNER_ID, SEIKYU_MONTH, SEIKYU_DATE, DFG, UPDATEID, UPDATETIME) VALUES (@S, @K, 1, @O, @M, @D, 0, 'admin', GETDATE())",
                     "@S", seikyu, "@K", b * 100 + i, "@O", o, "@M", day.AddDays(-24), "@D", day.AddDays(-29))
            Db.Table("INSERT INTO T_SEIKYUM (SEIKYU_ID, SEQ_NO, NYUKIN_ITEM, SEIKYU_GAKU, TAX_GAKU, NYUKIN_GAKU, DFG, UPDATEID, UPDATETIME) VALUES (@S, 1, 1001, @G, 0, @G, 0, 'admin', GETDATE())",
                     "@S", seikyu, "@G", amounts(i - 1))
            Db.Table("INSERT INTO T_SOKINM (SOKIN_MEISAI_ID, BUKKEN_ID, ROOM_ID, OWNER_ID, KEIYAKU_ID, KY_SEQ, NYUKIN_ITEM, SAKUSEI_MOTO_KBN, SAKUSEI_MOTO_ID, SAKUSEI_MOTO_SEQ, SOKIN_GAKU, SOKIN_TAISHO_DATE, SOKIN_YOTEI_DATE, DFG, UPDATEID, UPDATETIME) VALUES (@S, @B, @R, @O, @K, 1, 1001, 1, @I, 1, @G, @T, @Y, 0, 'admin', GETDATE())",
                     "@S", s + i, "@B", b, "@R", i, "@O", o, "@K", b * 100 + i, "@I", seikyu, "@G", amounts(i - 1), "@T", day.AddDays(-24), "@Y", day)
            ' the contract's remittance rule: to the owner's account 1 from the start of the year
            Db.Table("INSERT INTO T_SOKIN_RULE (KEIYAKU_ID, KY_SEQ, BUKKEN_ID, ROOM_ID, SOKINSAKI_ID, SOKINSAKI_KOUZA_SEQ, SHITEI_KOZA_SOKIN_KBN, GYOMU_KIKAN_FROM, DFG, UPDATEID, UPDATETIME) VALUES (@K, 1, @B, @R, @O, 1, 0, @F, 0, 'admin', GETDATE())",
                     "@K", b * 100 + i, "@B", b, "@R", i, "@O", o, "@F", New Date(Today.Year, 1, 1))
        Next
        ' the first room also gets a deduction (作成元 2, 振込手数料) and a refund (作成元 3, 返金)
        For Each x In {Tuple.Create(2, 9003, -5000), Tuple.Create(3, 8001, 3000)}
            s += 1
            Db.Table("INSERT INTO T_SOKINM (SOKIN_MEISAI_ID, BUKKEN_ID, ROOM_ID, OWNER_ID, KEIYAKU_ID, KY_SEQ, NYUKIN_ITEM, SAKUSEI_MOTO_KBN, SOKIN_GAKU, SOKIN_TAISHO_DATE, SOKIN_YOTEI_DATE, DFG, UPDATEID, UPDATETIME) VALUES (@S, @B, 1, @O, @C, 1, @I, @K, @G, @T, @Y, 0, 'admin', GETDATE())",
                     "@S", s + amounts.Length, "@B", b, "@O", o, "@C", b * 100 + 1, "@I", x.Item2, "@K", x.Item1, "@G", x.Item3, "@T", day.AddDays(-24), "@Y", day)
        Next
        ' the remittance of the month: the property's amount and the owner's transfer (みずほ 東京営業部, fee 440)
        Dim total = amounts.Sum() - 5000 + 3000
        Db.Table("INSERT INTO T_SOKIN_AMOUNT (BUKKEN_ID, OWNER_ID, SOKINSAKI_KOUZA_SEQ, SOKIN_GAKU, SOKIN_TAISHO_DATE, SOKIN_YOTEI_DATE, UPDATEID, UPDATETIME) VALUES (@B, @O, 1, @G, @T, @Y, 'admin', GETDATE())",
                 "@B", b, "@O", o, "@G", total, "@T", day.AddDays(-24), "@Y", day)
        Db.Table("INSERT INTO T_SOKIN_RESULT (OWNER_ID, SOKINSAKI_KOUZA_SEQ, SOKIN_TAISHO_DATE, BANK_CD, BRANCH_CD, YOKIN_KIND, KOUZA_NO, RCV_KOUZA_MEIGI_KANA, SOKIN_GAKU, FURIKOMI_FEE, FURIKOMI_GAKU, FURIKOMI_DATE, SOKIN_END_FLG, FILE_MAKE_FLG, UPDATEID, UPDATETIME) VALUES (@O, 1, @T, 1, 1, 1, 1234567, N'ｿｳｷﾝﾔﾇｼ', @G, 440, @F, @Y, 1, 1, 'admin', GETDATE())",
                 "@O", o, "@T", day.AddDays(-24), "@G", total, "@F", total - 440, "@Y", day)
        Return o
    End Function

End Class
