Imports System.IO

''' <summary>Income and remittance lists (物件別年間送金一覧 in SokinNenkanTests below).</summary>
<Collection("REMS")>
Public Class SokinListTests

    ''' <summary>
    ''' 入金・送金一覧 lists each invoice line of a property's contracts in the chosen billing month with its
    ''' receipt and its remittance; 未入金 leaves the paid line out; CSV writes the rows.
    ''' </summary>
    <Fact>
    Public Sub NyukinSokin_PropertyMonth_ListsInvoiceReceiptAndRemittance()
        Dim menu = Session.LoginAsAdmin()
        Dim first = SokinListData.InvoiceReceiptRemittance(menu, 9300)
        Ui.Click(menu.btnNyukinSokinList)
        Dim f = Ui.WaitForm(Of frmNyukinSokinList)()
        Ui.SetText(f.txtBukkenNo, "9300")
        ' Choosing the billing kind enables the month pickers without entering a month.
        Ui.Do(Sub() f.cmbSeikyuShiteiKbn.SelectedIndex = 1)
        Assert.Equal("", Ui.Get(Function() f.txtSeikyuDateFrom.Text))
        Assert.Null(Ui.Get(Function() f.txtSeikyuDateTo.Value))
        Ui.Do(Sub()
                  f.cmbSeikyuShiteiKbn.SelectedIndex = 1
                  f.txtSeikyuDateFrom.Value = first
                  f.txtSeikyuDateTo.Value = first
              End Sub)
        Assert.Equal(first.ToString("yyyy/MM"), Ui.Get(Function() f.txtSeikyuDateFrom.Text))
        Ui.Click(f.btnSearch)
        Dim month = first.ToString("yyyy/MM")
        Assert.Equal({"賃料," & month & ",70000,,,", "礼金," & month & ",120000,,,", "賃料," & month & ",60000,振込,60000,57000"},
                     SokinListData.Rows(f.dgvNyukinSokinList, "colNYUKIN_ITEM_MEI", "colSEIKYU_MONTH", "colSEIKYU_GAKU", "colNYUKIN_KBN",
                                        "colNYUKIN_GAKU", "colFURIKOMI_GAKU"))

        Ui.Do(Sub() f.cmbNyukinShiteiKbn.SelectedIndex = 2)
        Ui.Click(f.btnSearch)
        Assert.Equal({"賃料,70000", "礼金,120000"}, SokinListData.Rows(f.dgvNyukinSokinList, "colNYUKIN_ITEM_MEI", "colSEIKYU_GAKU"))

        Dim csv = Path.Combine(Path.GetTempPath(), "nyukinsokin_" & Guid.NewGuid().ToString("N") & ".csv")
        Ui.Click(f.btnCsv)
        Ui.ChooseFile(csv)
        Ui.Answer()
        Dim text = File.ReadAllText(csv, System.Text.Encoding.GetEncoding(932))
        Assert.Contains("礼金", text)
        Assert.DoesNotContain("57000", text.Replace(",", ""))
        Ui.CloseAll()
    End Sub

    ''' <summary>
    ''' 物件別送金一覧 shows, per property, the transfer account and the amounts by item (rent, deduction,
    ''' refund), the fee and the transfer total; another owner's remittance is not listed; CSV writes the rows.
    ''' </summary>
    <Fact>
    Public Sub BukkenSokin_Owner_ListsAmountsByItemAndCsv()
        Dim menu = Session.LoginAsAdmin()
        Dim o = SokinListData.OwnerWithRemittances(menu, 9400, {60000, 70000})
        Dim other = SokinListData.OwnerWithRemittances(menu, 9500, {90000})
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
        Assert.Contains("テスト荘", text)
        Assert.Contains("128440", text)
        Assert.DoesNotContain(SokinListData.OwnerName(other), text)
        Ui.CloseAll()
    End Sub

    ''' <summary>
    ''' 送金明細 shows the owner's remittance schedule with its items, fee and total, and for the chosen
    ''' schedule row the invoices by room that the remittance comes from.
    ''' </summary>
    <Fact>
    Public Sub SokinMeisai_Owner_ShowsSchedule()
        Dim menu = Session.LoginAsAdmin()
        Dim o = SokinListData.OwnerWithRemittances(menu, 9600, {50000, 40000})
        SokinListData.OwnerWithRemittances(menu, 9700, {90000})
        Dim first = New Date(Today.Year, Today.Month, 1).AddMonths(2)
        Ui.Click(menu.btnSokinMeisai)
        Dim m = Ui.WaitForm(Of frmSokinMeisai)()
        Ui.SetText(m.txtOwnerId, CStr(o))
        Ui.Click(m.btnSearch)
        Assert.Equal({first.AddDays(24).ToString("yyyy/MM/dd") & "," & SokinListData.OwnerName(o) & ",90000,-5000,3000,440,88440"},
                     SokinListData.Rows(m.dgvSokinYoteiList, "colSOKIN_YOTEI_DATE", "colOWNER_MEI", "colNYUKIN_ITEM1", "colNYUKIN_ITEM2",
                                        "colNYUKIN_ITEM3", "colFurikomiTesuryo", "colSum1"))
        ' choosing the row shows its details by room
        Ui.Do(Sub()
                  m.dgvSokinYoteiList.ClearSelection()
                  m.dgvSokinYoteiList.CurrentCell = m.dgvSokinYoteiList.Rows(0).Cells(0)
                  m.dgvSokinYoteiList.Rows(0).Selected = True
              End Sub)
        Assert.Equal({"101,50000,50000,成約", "102,40000,40000,成約"},
                     SokinListData.Rows(m.dgvBukkenInfo, "colROOM_NO", "colNyukinItem1", "colSum2", "colKEIYAKU_STATUS"))
        Ui.CloseAll()
    End Sub

End Class

''' <summary>物件別年間送金一覧 (its report runs on a BackgroundWorker, so it sits in a class of its own).</summary>
<Collection("REMS")>
Public Class SokinNenkanTests

    ''' <summary>物件別年間送金一覧 lists an owner's remittances of the year by room and writes the .xlsx report.</summary>
    <Fact>
    Public Sub NenkanSokin_OwnerYear_ListsRoomsAndReport()
        Dim menu = Session.LoginAsAdmin()
        Dim o = SokinListData.OwnerWithRemittances(menu, 9800, {60000, 70000})
        Dim first = New Date(Today.Year, Today.Month, 1).AddMonths(2)
        Ui.Click(menu.btnBukkenNenkanSokinList)
        Dim f = Ui.WaitForm(Of frmBukkenNenkanSokinList)()
        Ui.SetText(f.txtOWNER_ID, CStr(o))
        Ui.Do(Sub() f.txtSokinDate.Value = first)
        Ui.Click(f.btnSearch)
        Dim rows = Ui.Get(Function() f.dgvBukkenSokinList.Rows.Cast(Of DataGridViewRow).
                              Select(Function(r) CStr(r.Cells("colRoom_ID").Value) & ":" & CDec(r.Cells("colSokin_gaku").Value)).ToArray())
        Assert.Equal({"1:58000", "2:70000"}, rows)
        ' the first row's year by month: the month's rent, deduction and refund, and the month's and the year's total with the month's fee
        Dim ym = first.ToString("yyyy年MM月")
        Assert.Equal({ym & ",60000,-5000,3000,58440", "※※ 合計 ※※,60000,-5000,3000,58440"},
                     SokinListData.Rows(f.dgvNenkanSokinList, "colSokin_tsuki", "colNYUKIN_ITEM1", "colNYUKIN_ITEM2", "colNYUKIN_ITEM3", "colFurikomi_gaku2").
                         Where(Function(r) r.StartsWith(ym) OrElse r.StartsWith("※")).ToArray())
        Dim csv = Path.Combine(Path.GetTempPath(), "nenkan_" & Guid.NewGuid().ToString("N") & ".csv")
        Ui.Click(f.btnCsv)
        Ui.ChooseFile(csv)
        Ui.Answer()
        Dim lines = File.ReadAllLines(csv, System.Text.Encoding.GetEncoding(932))
        Assert.Equal(14, lines.Length)
        Assert.StartsWith(ym & ",""60,000"",""3,000"",""-5,000"",440,""58,440""", lines(12))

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
        Assert.Contains(">テスト荘", texts)
        Assert.Contains(">101<", texts)
        Assert.Contains(">102<", texts)
        ' room 101: rent 60,000 and refund 3,000 make the income 63,000; room 102: rent 70,000
        Assert.Contains(">60,000<", texts)
        Assert.Contains(">63,000<", texts)
        Assert.Contains(">70,000<", texts)
        Ui.CloseAll()
    End Sub

End Class

''' <summary>
''' Records for the lists: owners through their own screen (家主情報), contracts and their invoices through the
''' contract screen (契約登録) on Ky.Seed's properties, receipts through the receipt screen (契約者別入金);
''' remittances are written to the tables directly, as the remittance processing jobs leave them.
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
    ''' On Ky.Seed(id)'s property, one contract per rent through 契約一覧 → 新規 (room i to tenant id + i) from
    ''' the first of the month after next, the first with key money when given; the screen writes their
    ''' invoices. Returns that month.
    ''' </summary>
    Public Shared Function Contracts(menu As frmMenu, id As Integer, rents As Integer(), Optional keyMoney As Integer = 0) As Date
        Ui.Click(menu.btnKeiyakuList)
        Dim list = Ui.WaitForm(Of frmKeiyakuList)()
        Dim first = New Date(Today.Year, Today.Month, 1).AddMonths(2)
        For i = 0 To rents.Length - 1
            Assert.Contains("完了", Ky.RegisterWithItems(list, id, i, id + i, first, rents(i), If(i = 0, keyMoney, 0)))
        Next
        Ui.Do(Sub() list.Close())
        Return first
    End Function

    ''' <summary>The tenant's contract and the rent line (賃料) of its invoice of the month: KEIYAKU_ID, KY_SEQ, SEIKYU_ID, SEQ_NO.</summary>
    Public Shared Function RentLine(kysId As Integer, month As Date) As DataRow
        Return Db.Table("SELECT K.KEIYAKU_ID, K.KY_SEQ, S.SEIKYU_ID, M.SEQ_NO FROM T_KEIYAKU K JOIN T_SEIKYU S ON S.KEIYAKU_ID = K.KEIYAKU_ID AND S.KY_SEQ = K.KY_SEQ JOIN T_SEIKYUM M ON M.SEIKYU_ID = S.SEIKYU_ID WHERE K.KYS_ID = @K AND S.SEIKYU_MONTH = @M AND M.NYUKIN_ITEM = 1001 AND S.DFG = 0",
                        "@K", kysId, "@M", month).Rows(0)
    End Function

    ''' <summary>
    ''' Records for 入金・送金一覧: Ky.Seed(id) and two contracts through the contract screen (room 101: rent 70,000 and key
    ''' money 120,000; room 102: rent 60,000). Of the first month's invoices room 102's is received through the
    ''' receipt screen and its rent remitted (57,000: 送金率 100 %, 手数料率 5 %; the remittance line is written
    ''' directly, as the remittance job leaves it); room 101's stays unpaid. Returns the month.
    ''' </summary>
    Public Shared Function InvoiceReceiptRemittance(menu As frmMenu, id As Integer) As Date
        Ky.Seed(id)
        Dim first = Contracts(menu, id, {70000, 60000}, 120000)
        OshiraseData.Pay(menu, id + 1, first)
        Dim r = RentLine(id + 1, first)
        Db.Table("INSERT INTO T_SOKINM (SOKIN_MEISAI_ID, BUKKEN_ID, ROOM_ID, OWNER_ID, KEIYAKU_ID, KY_SEQ, NYUKIN_ITEM, SAKUSEI_MOTO_KBN, SAKUSEI_MOTO_ID, SAKUSEI_MOTO_SEQ, SOKIN_GAKU, SOKIN_TAISHO_DATE, SOKIN_YOTEI_DATE, DFG, UPDATEID, UPDATETIME) VALUES (NEXT VALUE FOR seq_SOKINM, @B, 2, @B, @K, @KS, 1001, 1, @S, @Q, 57000, @T, @Y, 0, 'admin', GETDATE())",
                 "@B", id, "@K", r("KEIYAKU_ID"), "@KS", r("KY_SEQ"), "@S", r("SEIKYU_ID"), "@Q", r("SEQ_NO"), "@T", first.AddDays(9), "@Y", first.AddDays(24))
        Return first
    End Function

    ''' <summary>
    ''' A new owner (家主情報) whose property (Ky.Seed(id), rooms 101 and 102, owned room by room) gets one
    ''' contract per amount through the contract screen, that rent; each first month is received through the
    ''' receipt screen and its rent remitted on the 25th. The remittance lines, the property's amount and the
    ''' owner's transfer (みずほ 東京営業部, fee 440) are written directly, as the remittance jobs leave them,
    ''' and the destination of the remittance rules the contract screen wrote (left empty there) is set to the
    ''' owner's account 1, as 送金ルール sets it. Room 101 also gets 5,000 deducted and 3,000 refunded.
    ''' Returns the OWNER_ID.
    ''' </summary>
    Public Shared Function OwnerWithRemittances(menu As frmMenu, id As Integer, amounts As Integer()) As Integer
        Dim o = CreateOwner(menu, "送金家主" & id)
        Ky.Seed(id)
        ' owned room by room (区分所有), both rooms by the new owner
        Db.Table("UPDATE T_BUKKEN SET OWNER_ID = @O, KASHINUSHI_ID = @O, OWN_CLASS_CD = 2 WHERE BUKKEN_ID = @B", "@O", o, "@B", id)
        Db.Table("UPDATE T_ROOM SET OWNER_ID = @O WHERE BUKKEN_ID = @B", "@O", o, "@B", id)
        Dim first = Contracts(menu, id, amounts)
        Dim day = first.AddDays(24)
        Dim k1 As DataRow = Nothing
        For i = 1 To amounts.Length
            OshiraseData.Pay(menu, id + i - 1, first)
            Dim r = RentLine(id + i - 1, first)
            If i = 1 Then k1 = r
            Db.Table("INSERT INTO T_SOKINM (SOKIN_MEISAI_ID, BUKKEN_ID, ROOM_ID, OWNER_ID, KEIYAKU_ID, KY_SEQ, NYUKIN_ITEM, SAKUSEI_MOTO_KBN, SAKUSEI_MOTO_ID, SAKUSEI_MOTO_SEQ, SOKIN_GAKU, SOKIN_TAISHO_DATE, SOKIN_YOTEI_DATE, DFG, UPDATEID, UPDATETIME) VALUES (NEXT VALUE FOR seq_SOKINM, @B, @R, @O, @K, @KS, 1001, 1, @S, @Q, @G, @T, @Y, 0, 'admin', GETDATE())",
                     "@B", id, "@R", i, "@O", o, "@K", r("KEIYAKU_ID"), "@KS", r("KY_SEQ"), "@S", r("SEIKYU_ID"), "@Q", r("SEQ_NO"), "@G", amounts(i - 1), "@T", first, "@Y", day)
            ' the remittance destination of the rule the contract screen wrote: the owner's account 1
            Db.Table("UPDATE T_SOKIN_RULE SET SOKINSAKI_ID = @O, SOKINSAKI_KOUZA_SEQ = 1 WHERE KEIYAKU_ID = @K AND KY_SEQ = @KS", "@O", o, "@K", r("KEIYAKU_ID"), "@KS", r("KY_SEQ"))
        Next
        ' room 101 also gets a deduction (作成元 2, 振込手数料) and a refund (作成元 3, 返金)
        For Each x In {Tuple.Create(2, 9003, -5000), Tuple.Create(3, 8001, 3000)}
            Db.Table("INSERT INTO T_SOKINM (SOKIN_MEISAI_ID, BUKKEN_ID, ROOM_ID, OWNER_ID, KEIYAKU_ID, KY_SEQ, NYUKIN_ITEM, SAKUSEI_MOTO_KBN, SOKIN_GAKU, SOKIN_TAISHO_DATE, SOKIN_YOTEI_DATE, DFG, UPDATEID, UPDATETIME) VALUES (NEXT VALUE FOR seq_SOKINM, @B, 1, @O, @C, @KS, @I, @K, @G, @T, @Y, 0, 'admin', GETDATE())",
                     "@B", id, "@O", o, "@C", k1("KEIYAKU_ID"), "@KS", k1("KY_SEQ"), "@I", x.Item2, "@K", x.Item1, "@G", x.Item3, "@T", first, "@Y", day)
        Next
        ' the remittance of the month: the property's amount and the owner's transfer
        Dim total = amounts.Sum() - 5000 + 3000
        Db.Table("INSERT INTO T_SOKIN_AMOUNT (BUKKEN_ID, OWNER_ID, SOKINSAKI_KOUZA_SEQ, SOKIN_GAKU, SOKIN_TAISHO_DATE, SOKIN_YOTEI_DATE, UPDATEID, UPDATETIME) VALUES (@B, @O, 1, @G, @T, @Y, 'admin', GETDATE())",
                 "@B", id, "@O", o, "@G", total, "@T", first, "@Y", day)
        Db.Table("INSERT INTO T_SOKIN_RESULT (OWNER_ID, SOKINSAKI_KOUZA_SEQ, SOKIN_TAISHO_DATE, BANK_CD, BRANCH_CD, YOKIN_KIND, KOUZA_NO, RCV_KOUZA_MEIGI_KANA, SOKIN_GAKU, FURIKOMI_FEE, FURIKOMI_GAKU, FURIKOMI_DATE, SOKIN_END_FLG, FILE_MAKE_FLG, UPDATEID, UPDATETIME) VALUES (@O, 1, @T, 1, 1, 1, 1234567, N'ｿｳｷﾝﾔﾇｼ', @G, 440, @F, @Y, 1, 1, 'admin', GETDATE())",
                 "@O", o, "@T", first, "@G", total, "@F", total - 440, "@Y", day)
        Return o
    End Function

End Class
