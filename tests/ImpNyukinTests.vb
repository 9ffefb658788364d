''' <summary>Bank deposit file import, matching the deposits to invoices, and the clearing result.</summary>
<Collection("REMS")>
Public Class ImpNyukinTests

    <Fact>
    Public Sub ImpNyukin_ImportsTheDepositLines()
        Dim file = ImpNyukinData.WriteFile("imp_ok", {ImpNyukinData.Today("50000", "ﾄﾘｺﾐ ｲﾁﾛｳ"), ImpNyukinData.Today("23000", "ﾄﾘｺﾐ ｼﾞﾛｳ")})
        ' The line count is taken before importing, so the check below proves the import added
        ' exactly two rows.
        Dim before = CInt(Db.Scalar("SELECT COUNT(*) FROM T_IMP_NYUKINM"))

        Dim menu = Session.LoginAsAdmin()
        Dim frm = ImpNyukinData.Import(menu, file)
        Assert.Contains("完了", Ui.Answer())

        ' MAX(IMP_ID) selects the latest import, and ordering by SEQ_NO keeps the rows in file
        ' order: 50000 first, ｼﾞﾛｳ second.
        Dim lines = Db.Table("SELECT KINGAKU, FURIKOMIMEI_KANA FROM T_IMP_NYUKINM WHERE IMP_ID = (SELECT MAX(IMP_ID) FROM T_IMP_NYUKINM) ORDER BY SEQ_NO")
        Assert.Equal(2, lines.Rows.Count)
        Assert.Equal(50000D, CDec(lines.Rows(0)("KINGAKU")))
        Assert.Equal("ﾄﾘｺﾐ ｼﾞﾛｳ", CStr(lines.Rows(1)("FURIKOMIMEI_KANA")))
        Assert.Equal(before + 2, CInt(Db.Scalar("SELECT COUNT(*) FROM T_IMP_NYUKINM")))
        Dim grid = frm.dgvResult
        ' The ID is kept as a string, because it is compared with the grid's colIMP_ID through
        ' CStr.
        Dim impId = CStr(Db.Scalar("SELECT MAX(IMP_ID) FROM T_IMP_NYUKIN"))
        Dim shown = Ui.Get(Function() grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("colIMP_ID").Value) = impId))
        ' The bank name comes from field 6 of each file line, and the count from the two lines
        ' written.
        Assert.Equal("みずほ銀行", Ui.Get(Function() CStr(shown.Cells("colBANK_MEI").FormattedValue)))
        Assert.Equal("2", Ui.Get(Function() CStr(shown.Cells("colIMP_COUNT").FormattedValue)))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub ImpNyukin_WrongFormat_IsRefusedAndNothingWritten()
        Dim file = ImpNyukinData.WriteFile("imp_bad", {ImpNyukinData.Line("10", "7", "1000", "ﾀﾀﾞｼｲ"), ImpNyukinData.Line("13", "7", "2000", "ﾂｷｶﾞ ﾍﾝ")})
        Dim before = CInt(Db.Scalar("SELECT COUNT(*) FROM T_IMP_NYUKINM"))

        Dim menu = Session.LoginAsAdmin()
        ImpNyukinData.Import(menu, file)
        Dim text = Ui.Answer()
        Assert.Contains("3行目", text)
        Assert.Contains("取扱日付月", text)
        ' The count is unchanged, so the first, valid line was not written either.
        Assert.Equal(before, CInt(Db.Scalar("SELECT COUNT(*) FROM T_IMP_NYUKINM")))
        Ui.CloseAll()
    End Sub




    <Fact>
    Public Sub NyukinMaching_PostsPayment_KeepsSurplus_LearnsKana()
        Dim menu = Session.LoginAsAdmin()
        ' Contracts gives the first invoice month for tenant 700 at 70,000 a month. The same 700
        ' is then used as the tenant ID for the lookups.
        Dim first = NyukinData.Contracts(menu, 700, 70000, 0)
        Dim kys = 700
        Dim s1 = NyukinData.SeikyuOf(kys, first)
        ' The 75,000 deposit exceeds the 70,000 invoice by 5,000. The second deposit matches
        ' nobody and is set aside below.
        Dim file = ImpNyukinData.WriteFile("imp_match", {ImpNyukinData.Today("75000", "ｼﾖｳｺﾞｳ ｸﾛｳ"), ImpNyukinData.Today("80000", "ﾀﾞﾚｶ ｼﾗﾅｲ")})

        Dim imp = ImpNyukinData.Import(menu, file)
        Ui.Answer()
        Dim impId = CInt(Db.Scalar("SELECT MAX(IMP_ID) FROM T_IMP_NYUKIN"))
        Ui.Click(imp.btnMaching)
        Dim m = Ui.WaitForm(Of frmNyukinMaching)()
        Dim row = MatchingRow(m, "ｼﾖｳｺﾞｳ ｸﾛｳ")
        ' Before any invoice is picked, the unknown kana leaves this deposit unmatched.
        Assert.Equal("対象なし", Ui.Get(Function() CStr(m.dgvMatchingList.Rows(row).Cells("colSHOGO").Value)))
        ' picked in the list while the deposit matches nobody: its 入金区分 口座振替
        Ky.TypeCell(m.dgvMatchingList, row, "colKBN_MEI", 3)
        Assert.Equal("口座振替", Ui.Get(Function() CStr(m.dgvMatchingList.Rows(row).Cells("colKBN_MEI").FormattedValue)))

        ' 🔍 → 請求選択: the tenant's open line of the first month, ticked and chosen
        PickInvoice(m, row, kys, first)
        ' Once an invoice is picked the deposit is matched, but the amounts differ (75,000 against
        ' 70,000).
        Assert.Equal("金額不一致", Ui.Get(Function() CStr(m.dgvMatchingList.Rows(row).Cells("colSHOGO").Value)))
        ' the other deposit's 入金対象 対象外
        Ky.TypeCell(m.dgvMatchingList, MatchingRow(m, "ﾀﾞﾚｶ ｼﾗﾅｲ"), "colTAISHO", 2)

        ' 入金処理: 70,000 clears the invoice, 5,000 is kept as a surplus, the kana is learned
        Ui.Click(m.btnNyukin)
        Ui.Answer(DialogResult.Yes)
        Assert.Contains("完了", Ui.Answer())
        Assert.Equal(70000D, CDec(Db.Scalar("SELECT NYUKIN_GAKU FROM T_SEIKYUM WHERE SEIKYU_ID = @S AND SEQ_NO = 1", "@S", s1)))
        ' 75,000 − 70,000 leaves 5,000 as the contract's surplus.
        Assert.Equal(5000D, CDec(Db.Scalar("SELECT SUM(SURPLUS_GAKU) FROM T_SURPLUS WHERE KEIYAKU_ID = @K", "@K", NyukinData.KeiyakuOf(kys))))
        Assert.Equal("ｼﾖｳｺﾞｳ ｸﾛｳ", CStr(Db.Scalar("SELECT SHOUGOU_MEI_KANA FROM M_KYS_SHOUGOU WHERE KYS_ID = @K", "@K", kys)))
        ' Only the cleared 70,000 is recorded against the import, not the 5,000 surplus.
        Assert.Equal(70000D, CDec(Db.Scalar("SELECT SUM(KESHIKOMIGAKU) FROM T_IMP_RESULT WHERE IMP_ID = @I", "@I", impId)))
        Assert.Equal(3, CInt(Db.Scalar("SELECT M.NYUKIN_KBN FROM T_IMP_RESULT R JOIN T_NYUKINM M ON M.NYUKIN_ID = R.NYUKIN_ID AND M.SEQ_NO = R.NYUKIN_SEQ_NO WHERE R.IMP_ID = @I", "@I", impId)))
        Assert.Equal(3, CInt(Db.Scalar("SELECT NYUKIN_KBN FROM T_SURPLUS WHERE KEIYAKU_ID = @K", "@K", NyukinData.KeiyakuOf(kys))))
        Assert.Equal(2, CInt(Db.Scalar("SELECT NYUKIN_TARGET FROM T_IMP_NYUKINM WHERE IMP_ID = @I AND FURIKOMIMEI_KANA = @F", "@I", impId, "@F", "ﾀﾞﾚｶ ｼﾗﾅｲ")))
        ' both leave the list: the posted deposit and the one set aside
        Assert.Equal(-1, MatchingRow(m, "ｼﾖｳｺﾞｳ ｸﾛｳ"))
        Assert.Equal(-1, MatchingRow(m, "ﾀﾞﾚｶ ｼﾗﾅｲ"))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub NyukinMaching_ShortDepositOverSeveralLines_PostsOnlyTheDeposit()
        Dim menu = Session.LoginAsAdmin()
        Dim first = NyukinData.Contracts(menu, 720, 10000, 0)
        Dim file = ImpNyukinData.WriteFile("imp_short", {ImpNyukinData.Today("15000", "ﾌﾞﾝｶﾂ ｻﾌﾞﾛｳ")})
        Dim imp = ImpNyukinData.Import(menu, file)
        Ui.Answer()
        Ui.Click(imp.btnMaching)
        Dim m = Ui.WaitForm(Of frmNyukinMaching)()
        ' one 15,000 deposit picked against three months of 10,000
        PickInvoice(m, MatchingRow(m, "ﾌﾞﾝｶﾂ ｻﾌﾞﾛｳ"), 720, first, 3)
        Ui.Click(m.btnNyukin)
        Ui.Answer(DialogResult.Yes)
        Assert.Contains("完了", Ui.Answer())
        ' spread in order: 10,000, the 5,000 left, then nothing
        Dim posted = {0, 1, 2}.Select(Function(n) CDec(Db.Scalar("SELECT NYUKIN_GAKU FROM T_SEIKYUM WHERE SEIKYU_ID = @S AND SEQ_NO = 1", "@S", NyukinData.SeikyuOf(720, first.AddMonths(n)))))
        Assert.Equal({10000D, 5000D, 0D}, posted)
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub NyukinMaching_LearnedKana_MatchesTheNextDepositByItself()
        ' The kana reading is written straight into M_KYS_SHOUGOU, so the matching can recognise
        ' the payer with no earlier posting.
        Dim kys = NyukinData.NewKys("学習　十郎", "ｶﾞｸｼﾕｳ ｼﾞﾕｳﾛｳ")
        NyukinData.NewSeikyu(kys, "2026/12/01", 64000, 0)
        NyukinData.Exec("INSERT INTO M_KYS_SHOUGOU (KYS_ID, SEQ_NO, SHOUGOU_MEI_KANA, DFG, UPDATETIME) VALUES (@K, 1, 'ｶﾞｸｼﾕｳ ｼﾞﾕｳﾛｳ', 0, SYSDATETIME())", "@K", kys)
        Dim file = ImpNyukinData.WriteFile("imp_learned", {ImpNyukinData.Today("64000", "ｶﾞｸｼﾕｳ ｼﾞﾕｳﾛｳ"), ImpNyukinData.Today("1000", "ﾍﾞﾂﾉ ﾋﾄ")})

        Dim menu = Session.LoginAsAdmin()
        Dim imp = ImpNyukinData.Import(menu, file)
        Ui.Answer()
        Ui.Click(imp.btnMaching)
        Dim m = Ui.WaitForm(Of frmNyukinMaching)()
        Dim row = MatchingRow(m, "ｶﾞｸｼﾕｳ ｼﾞﾕｳﾛｳ")
        ' 64,000 equals the open invoice, so the row is matched on its own and shows the tenant's
        ' name.
        Assert.Equal("金額一致", Ui.Get(Function() CStr(m.dgvMatchingList.Rows(row).Cells("colSHOGO").Value)))
        Assert.Equal("学習　十郎", Ui.Get(Function() CStr(m.dgvMatchingList.Rows(row).Cells("colSEIKYU_MEI").Value)))
        Assert.Equal("対象なし", Ui.Get(Function() CStr(m.dgvMatchingList.Rows(MatchingRow(m, "ﾍﾞﾂﾉ ﾋﾄ")).Cells("colSHOGO").Value)))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub ImpNyukinSub_ShowsWhatTheImportCleared()
        Dim menu = Session.LoginAsAdmin()
        Dim first = NyukinData.Contracts(menu, 710, 33000, 0)
        Dim kys = 710
        Dim s1 = NyukinData.SeikyuOf(kys, first)
        Dim file = ImpNyukinData.WriteFile("imp_result", {ImpNyukinData.Today("33000", "ｹｼｺﾐ ｼﾞﾕｳｲﾁﾛｳ"), ImpNyukinData.Today("4000", "ﾐｼﾖｳｺﾞｳ")})

        Dim imp = ImpNyukinData.Import(menu, file)
        Ui.Answer()
        Dim impId = CStr(Db.Scalar("SELECT MAX(IMP_ID) FROM T_IMP_NYUKIN"))
        Ui.Click(imp.btnMaching)
        Dim m = Ui.WaitForm(Of frmNyukinMaching)()
        PickInvoice(m, MatchingRow(m, "ｹｼｺﾐ ｼﾞﾕｳｲﾁﾛｳ"), kys, first)
        Ui.Click(m.btnNyukin)
        Ui.Answer(DialogResult.Yes)
        Ui.Answer()
        ' The matching form is closed and the import list searched again, so the list reflects the
        ' clearing just posted.
        Ui.Do(Sub() m.Close())

        ' 消込情報 of this import: its two lines, and the one that cleared the invoice
        Ui.Click(imp.btnSearch)
        ' The row is found by this import's ID, and its index is handed to SelectRow before the
        ' clearing details are opened.
        Dim row = Ui.Get(Function() imp.dgvResult.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("colIMP_ID").Value) = impId).Index)
        NyukinData.SelectRow(imp.dgvResult, row)
        Ui.Click(imp.btnKeshikomi)
        Dim subFrm = Ui.WaitForm(Of frmImpNyukin_Sub)()
        Dim lines = Ui.Get(Function() subFrm.dgvResult.Rows.Cast(Of DataGridViewRow).Select(
            Function(r) CStr(r.Cells("colFURIKOMIMEI_KANA").FormattedValue) & "|" & CStr(r.Cells("colKINGAKU").FormattedValue) & "|" & CStr(r.Cells("colNYUKIN_TARGET").FormattedValue)).ToList())
        ' Amounts are compared in display form with thousands separators. The matched 33,000 shows
        ' as 消込済, while the unmatched 4,000 stays 未定.
        Assert.Equal({"ｹｼｺﾐ ｼﾞﾕｳｲﾁﾛｳ|33,000|消込済", "ﾐｼﾖｳｺﾞｳ|4,000|未定"}, lines)
        Assert.Equal("山田太郎710", Ui.Get(Function() CStr(subFrm.dgvImpNyukinm.Rows(0).Cells("colSEIKYUSHA").FormattedValue)))
        Assert.Equal("33,000", Ui.Get(Function() CStr(subFrm.dgvImpNyukinm.Rows(0).Cells("colKESHIKOMIGAKU").FormattedValue)))
        ' The clearing recorded for the import must point at the first month's invoice s1.
        Assert.Equal(CStr(s1), CStr(Db.Scalar("SELECT M.SEIKYU_ID FROM T_IMP_RESULT R JOIN T_NYUKINM M ON M.NYUKIN_ID = R.NYUKIN_ID AND M.SEQ_NO = R.NYUKIN_SEQ_NO WHERE R.IMP_ID = @I", "@I", CInt(impId))))
        Ui.CloseAll()
    End Sub

    ''' <summary>🔍 of a deposit → 請求選択: the tenant's open invoices of the month (and the months - 1 after it, one line each), 全選択 and chosen.</summary>
    Private Shared Sub PickInvoice(m As frmNyukinMaching, row As Integer, kys As Integer, month As Date, Optional months As Integer = 1)
        ' Column 9 is the search button column of the matching grid, addressed by index.
        ClickCellContent(m.dgvMatchingList, row, 9)
        Dim subFrm = Ui.WaitForm(Of frmNyukinMaching_Sub)()
        ' The kana filter is cleared, so the search finds the tenant by ID alone. The month range
        ' runs from month to months − 1 later, e.g. 3 months from the first month gives the first
        ' through the third month.
        Ui.SetText(subFrm.txtKana, "")
        Ui.SetText(subFrm.txtSEIKYUSAKI_ID, CStr(kys))
        Ui.Do(Sub()
                  subFrm.txtSEIKYU_MONTH_From.Value = month
                  subFrm.txtSEIKYU_MONTH_To.Value = month.AddMonths(months - 1)
              End Sub)
        Ui.Click(subFrm.btnSearch)
        ' One open invoice is expected per month in the range, so a wrong count stops the test
        ' before anything is chosen.
        Assert.Equal(months, Ui.Get(Function() subFrm.dgvMinyukin.Rows.Count))
        Ui.Click(subFrm.btnSentaku)
        Ui.Click(subFrm.btnSelect)
    End Sub

    Private Shared Function MatchingRow(m As frmNyukinMaching, kana As String) As Integer
        ' Rows are found by colSUMMARY, which holds the deposit's kana.
        Dim found = Ui.Get(Function() m.dgvMatchingList.Rows.Cast(Of DataGridViewRow).FirstOrDefault(Function(r) CStr(r.Cells("colSUMMARY").Value) = kana))
        Return If(found Is Nothing, -1, found.Index)
    End Function

    ''' <summary>A user's click on a grid cell's content (a button cell, the 🔍 column).</summary>
    Private Shared Sub ClickCellContent(grid As DataGridView, row As Integer, col As Integer)
        ' The current cell is set first, so handlers that read CurrentCell see the clicked row.
        Ui.Do(Sub() grid.CurrentCell = grid.Rows(row).Cells(col))
        ' OnCellContentClick is protected on DataGridView, so it is reached through reflection
        ' with NonPublic and Instance binding flags. This raises CellContentClick as a real click
        ' on a button cell would.
        Dim raise = GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Ui.Act(Sub() raise.Invoke(grid, {New DataGridViewCellEventArgs(col, row)}))
    End Sub

End Class

''' <summary>Bank deposit files (入出金明細, tab separated, Shift_JIS) and the import through 入金マッチング(取込).</summary>
Friend NotInheritable Class ImpNyukinData

    ''' <summary>One 明細 line of a deposit: 29 fields, the month, day, amount and the payer's kana name.</summary>
    Shared Function Line(month As String, day As String, amount As String, kana As String) As String
        ' A line always has 29 tab-separated fields (indices 0 to 28). Fields the test does not
        ' set are left empty, so positions stay fixed.
        Dim f(28) As String
        For i = 0 To 28
            f(i) = ""
        Next
        f(0) = "明細" : f(6) = "みずほ銀行" : f(7) = "東京営業部" : f(9) = "普通" : f(10) = "1234567"
        ' Month and day are written to two field pairs, 15/16 and 17/18, with the amount in 19 and
        ' the payer's kana in 21.
        f(12) = "振込入金" : f(13) = "1" : f(14) = "1" : f(15) = month : f(16) = day
        f(17) = month : f(18) = day : f(19) = amount : f(21) = kana : f(25) = "ﾃｽﾄｷﾞﾝｺｳ" : f(26) = "ﾎﾝﾃﾝ"
        ' 29 fields give 28 tabs per line.
        Return String.Join(vbTab, f)
    End Function

    ''' <summary>A 明細 line dated today (the import list shows deposits from yesterday on).</summary>
    Shared Function Today(amount As String, kana As String) As String
        ' Month and day are not zero-padded, e.g. July 7 gives "7" and "7", the same form the
        ' malformed-line test uses.
        Return Line(CStr(DateTime.Now.Month), CStr(DateTime.Now.Day), amount, kana)
    End Function

    ''' <summary>Writes a deposit file (a header line, the lines, a trailer) into the import folder.</summary>
    Shared Function WriteFile(name As String, lines As IEnumerable(Of String)) As String
        ' The folder comes from the Imp_Csv_Dir app setting, resolved to a full path, and is
        ' created if missing.
        Dim dir = IO.Path.GetFullPath(Configuration.ConfigurationManager.AppSettings.Get("Imp_Csv_Dir"))
        IO.Directory.CreateDirectory(dir)
        ' The tick count makes each file name unique, so repeated runs never reuse an earlier
        ' file.
        Dim path = IO.Path.Combine(dir, name & "_" & DateTime.Now.Ticks & ".api")
        Dim all As New List(Of String) From {"ヘッダ" & vbTab & "入出金明細"}
        all.AddRange(lines)
        ' The trailer carries the number of 明細 lines, e.g. 2 for two deposits.
        all.Add("トレーラ" & vbTab & CStr(lines.Count()))
        ' Code page 932 writes the file as Shift_JIS.
        IO.File.WriteAllLines(path, all, Text.Encoding.GetEncoding(932))
        Return path
    End Function

    ''' <summary>入金マッチング → ファイル選択 → 入金データ取込 (confirmed).</summary>
    Shared Function Import(menu As frmMenu, file As String) As frmImpNyukin
        Ui.Click(menu.btnNyukinMaching)
        Dim frm = Ui.WaitForm(Of frmImpNyukin)()
        Ui.Click(frm.btnFileDialog)
        Ui.ChooseFile(file)
        ' The chosen path must appear in the file name box before importing.
        Assert.Equal(file, Ui.Get(Function() frm.txtFileName.Text))
        Ui.Click(frm.btnTorikomi)
        ' The form is returned still open, so callers read the import's result message themselves
        ' and then use its grid or matching button.
        Ui.Answer(DialogResult.OK)
        Return frm
    End Function

End Class
