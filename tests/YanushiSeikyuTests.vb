''' <summary>家主請求 (register, update, delete, CSV) and 請求書発行.</summary>
<Collection("REMS")>
Public Class YanushiSeikyuTests

    ''' <summary>
    ''' Opens 家主請求登録 from the list, fills an invoice of month to the owner (dated six days before it, not
    ''' taxed), with keiyakuId (when given) typed into 契約ID, not picked with 🔍, and executes it.
    ''' </summary>
    Friend Shared Function NewSeikyu(list As frmYanushiSeikyu, ownerId As Integer, item As String, gaku As String, month As Date, Optional keiyakuId As Integer = 0) As String
        ' Callers must pass the 家主請求 list form, because the entry form opens from its 登録 button.
        Ui.Click(list.btnIns)
        Dim f = Ui.WaitForm(Of frmYanushiSeikyuEnt)()
        ' The 家主 option is set before the owner id is typed.
        Ui.Do(Sub() f.optYANUSHI.Checked = True)
        Bk.Type(f.txtSEIKYUSAKI_ID, CStr(ownerId), f.txtSEIKYU_GAKU)
        If keiyakuId <> 0 Then Bk.Type(f.txtKEIYAKU_ID, CStr(keiyakuId), f.txtSEIKYU_GAKU)
        Ui.Do(Sub()
                  f.txtSEIKYU_MONTH.Value = month
                  ' The invoice date falls six days before the billed month; for month 2026-05-01
                  ' it is 2026-04-25.
                  f.txtSEIKYU_DATE.Value = month.AddDays(-6)
              End Sub)
        Bk.Choose(f.cmbNYUKIN_ITEM, item)
        Bk.Choose(f.cmbTAX_KBN, "非課税")
        Bk.Type(f.txtSEIKYU_GAKU, gaku, f.txtTAX_GAKU)
        ' The result message is returned, and callers check it for 登録, 更新 or 削除.
        Return Sk.Execute(f.btnExc)
    End Function

    ''' <summary>
    ''' One owner is billed twice, one bill is updated and the other deleted; after each step the
    ''' balance, the live sums and the list are checked, and then the list is exported as CSV.
    ''' </summary>
    <Fact>
    Public Sub YanushiSeikyu_RegisterUpdateDeleteCsv()
        ' The Finally block closes every form even when an assertion fails.
        Try
            Dim menu = Session.LoginAsAdmin()
            Dim owners = Bk.RegisterOwners(menu, "請求家主")
            Ui.Click(menu.btnYanushiSeikyu)
            Dim list = Ui.WaitForm(Of frmYanushiSeikyu)()
            Sk.AnswerIfShown()
            ' The two bills total 30,000 + 4,500 = 34,500.
            Assert.Contains("登録", NewSeikyu(list, owners(0), "修繕費", "30000", New Date(2026, 5, 1)))
            Assert.Contains("登録", NewSeikyu(list, owners(0), "水道光熱費", "4500", New Date(2026, 5, 1)))
            ' Each bill lowers the owner's balance (売掛) by its amount
            Dim urikake = Function() CDec(Db.Scalar("SELECT URIKAKE_GAKU FROM T_OWNER_URIKAKE WHERE URIKAKE_KBN = 200 AND URIKAKESAKI_ID = @O", "@O", owners(0)))
            ' After two bills of 30,000 and 4,500 the owner's 売掛 for URIKAKE_KBN 200 stands at
            ' −34,500.
            Assert.Equal(-34500D, urikake())

            ' 請求先 (家主) で検索
            Ui.Do(Sub() list.optYANUSHI.Checked = True)
            Bk.Type(list.txtSEIKYUSAKI_ID, CStr(owners(0)), list.txtSEIKYU_DATE_FROM)
            Ui.Click(list.btnSearch)
            Assert.Equal({"修繕費", "水道光熱費"}, Bk.Column(list.dgvSeikyuList, "colNYUKIN_ITEM_MEI").OrderBy(Function(s) s).ToArray())
            ' Only headers with DFG = 0 are summed.
            Assert.Equal(34500D, CDec(Db.Scalar("SELECT SUM(m.SEIKYU_GAKU) FROM T_OWNER_SEIKYUM m JOIN T_OWNER_SEIKYU s ON s.OWNER_SEIKYU_ID = m.OWNER_SEIKYU_ID WHERE s.DFG = 0 AND m.SEIKYUSAKI_ID = @O", "@O", owners(0))))

            ' 更新
            Sk.ClickRow(list.dgvSeikyuList, Bk.RowOf(list.dgvSeikyuList, "colNYUKIN_ITEM_MEI", "修繕費"))
            Ui.Click(list.btnUpd)
            Dim f = Ui.WaitForm(Of frmYanushiSeikyuEnt)()
            Bk.Type(f.txtSEIKYU_GAKU, "32000", f.txtTAX_GAKU)
            Assert.Contains("更新", Sk.Execute(f.btnExc))
            ' Raising 修繕費 from 30,000 to 32,000 moves the balance by another −2,000: −34,500 −
            ' 2,000 = −36,500.
            Assert.Equal(-36500D, urikake())
            Assert.Equal(36500D, CDec(Db.Scalar("SELECT SUM(m.SEIKYU_GAKU) FROM T_OWNER_SEIKYUM m JOIN T_OWNER_SEIKYU s ON s.OWNER_SEIKYU_ID = m.OWNER_SEIKYU_ID WHERE s.DFG = 0 AND m.SEIKYUSAKI_ID = @O", "@O", owners(0))))

            ' 削除
            Ui.Click(list.btnSearch)
            Sk.ClickRow(list.dgvSeikyuList, Bk.RowOf(list.dgvSeikyuList, "colNYUKIN_ITEM_MEI", "水道光熱費"))
            Ui.Click(list.btnDel)
            f = Ui.WaitForm(Of frmYanushiSeikyuEnt)()
            Assert.Contains("削除", Sk.Execute(f.btnExc))
            ' Deleting the 4,500 bill restores that amount: −36,500 + 4,500 = −32,000.
            Assert.Equal(-32000D, urikake())
            Ui.Click(list.btnSearch)
            ' Only the 修繕費 bill is left after the delete.
            Assert.Equal({"修繕費"}, Bk.Column(list.dgvSeikyuList, "colNYUKIN_ITEM_MEI").ToArray())

            Dim lines = Sk.Csv(list.btnCsv)
            ' The CSV holds two lines: a header line and the one remaining bill.
            Assert.Equal(2, lines.Length)
            Assert.Contains("請求家主", lines(1))
        Finally
            Ui.CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub YanushiSeikyu_IssueInvoices_WritesWorkbook()
        Try
            Dim menu = Session.LoginAsAdmin()
            ' The second name contains "/", which the workbook file name must show as "_".
            Dim owners = Bk.RegisterOwners(menu, "発行家主一", "発行家主/二")
            ' a contract in テスト荘 room 101, whose property pays into the company's account 1
            NyukinData.Contracts(menu, 450, 80000, 0)
            ' The contract is found through BUKKEN_ID 450, the property passed to the contract
            ' setup above.
            Dim keiyaku = CInt(Db.Scalar("SELECT KEIYAKU_ID FROM T_KEIYAKU WHERE BUKKEN_ID = 450 AND DFG = 0"))
            Ui.Click(menu.btnYanushiSeikyu)
            Dim list = Ui.WaitForm(Of frmYanushiSeikyu)()
            Sk.AnswerIfShown()
            Assert.Contains("登録", NewSeikyu(list, owners(0), "修繕費", "21000", New Date(2026, 5, 1), keiyaku))
            ' The invoice must record the contract's latest KY_SEQ.
            Assert.Equal(Db.Scalar("SELECT MAX(KY_SEQ) FROM T_KEIYAKU WHERE KEIYAKU_ID = @K", "@K", keiyaku).ToString(),
                         Db.Scalar("SELECT KY_SEQ FROM T_OWNER_SEIKYU WHERE KEIYAKU_ID = @K AND DFG = 0", "@K", keiyaku).ToString())
            Assert.Contains("登録", NewSeikyu(list, owners(1), "水道光熱費", "3300", New Date(2026, 5, 1)))
            Dim dir = IO.Path.Combine(Environment.CurrentDirectory, "Output", "Seikyu")
            ' The output folder is removed first, so the files found below come only from this
            ' issue.
            If IO.Directory.Exists(dir) Then IO.Directory.Delete(dir, True)

            Ui.Click(list.btnSearch)
            Ui.Click(list.btnSentaku)
            Ui.Click(list.btnHakko)
            Dim text = Ui.Answer()
            Assert.Contains("出力", text)
            ' one workbook an invoice, named by owner ("/" made "_") and rent month
            Dim files = IO.Directory.GetFiles(dir, "*.xlsx").Select(Function(x) IO.Path.GetFileName(x)).ToList()
            ' Each workbook name is built from 口座振込請求書_, the owner id in parentheses, the owner
            ' name and the rent month 202605.
            Assert.Contains(files, Function(x) x.StartsWith("口座振込請求書_(" & owners(0) & ")発行家主一_202605_"))
            Assert.Contains(files, Function(x) x.StartsWith("口座振込請求書_(" & owners(1) & ")発行家主_二_202605_"))
            ' the contract's property and room as 件名, its account as the bank block
            Dim cells = SeikyuData.XlsxCells(IO.Path.Combine(dir, files.Single(Function(x) x.StartsWith("口座振込請求書_(" & owners(0) & ")"))))
            ' Cells are read by the key "sheet1!" plus the address; a missing cell counts as "",
            ' so a gap shows up as a value mismatch instead of a missing key.
            Assert.Equal({"テスト荘  101", "みずほ銀行  東京営業部", "普通", "1234567", "株式会社サンプル不動産", "ｶ)ｻﾝﾌﾟﾙﾌﾄﾞｳｻﾝ"},
                         {"F17", "F20", "F21", "F22", "F23", "F24"}.Select(Function(c) If(cells.ContainsKey("sheet1!" & c), cells("sheet1!" & c), "")).ToArray())
        Finally
            ' The Finally block closes every form even when an assertion fails.
            Ui.CloseAll()
        End Try
    End Sub

End Class
