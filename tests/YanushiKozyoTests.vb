Imports System.IO

''' <summary>Steps shared by the deduction, invoice, payment and remittance tests (送金管理).</summary>
Friend NotInheritable Class Sk

    ''' <summary>Answers a message box that a screen shows on its own (e.g. "no data" at its first search), if one comes.</summary>
    Public Shared Function AnswerIfShown(Optional waitMs As Integer = 1500) As String
        ' Polls every 100 ms until waitMs has passed, 1500 ms by default. A box is recognised only
        ' by its type name MessageBoxForm. If none comes, Nothing is returned and nothing is
        ' answered.
        Dim limit = DateTime.Now.AddMilliseconds(waitMs)
        Do
            If Ui.OpenForms().Any(Function(f) f.GetType().Name = "MessageBoxForm") Then Return Ui.Answer()
            Threading.Thread.Sleep(100)
        Loop While DateTime.Now < limit
        Return Nothing
    End Function

    ''' <summary>Makes a row current and clicks it (the screen's CellClick runs).</summary>
    Public Shared Sub ClickRow(grid As DataGridView, row As Integer)
        Bk.SelectRow(grid, row)
        ' Selecting a row does not run the screen's CellClick, so the event is raised by hand with
        ' column 0 and the same row index.
        Ui.Do(Sub() Bk.Raise(grid, "OnCellClick", New DataGridViewCellEventArgs(0, row)))
    End Sub

    ''' <summary>Presses 実行, answers Yes to the confirmation and returns the message that follows.</summary>
    Public Shared Function Execute(btn As Button) As String
        ' The first Answer clicks Yes on the confirmation; the second returns the result message,
        ' which the caller checks.
        Ui.Click(btn)
        Ui.Answer(DialogResult.Yes)
        Return Ui.Answer()
    End Function

    ''' <summary>Presses CSV, saves under a new temp name and returns the file's lines (Shift_JIS).</summary>
    Public Shared Function Csv(btn As Button) As String()
        ' The GUID in "N" format gives 32 hex digits with no hyphens, so each call writes a new
        ' file.
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "sk_" & Guid.NewGuid().ToString("N") & ".csv")
        Ui.Click(btn)
        Ui.ChooseFile(path)
        ' The completion message must mention CSV before the file is read.
        Assert.Contains("CSV", Ui.Answer())
        Return File.ReadAllLines(path, Text.Encoding.GetEncoding(932))
    End Function

    ''' <summary>Owners and a property of the first owner, registered through their screens; returns the BUKKEN_NO.</summary>
    Public Shared Function RegisterProperty(menu As frmMenu, bukken As String, ParamArray owners() As String) As String
        ' owners(0) is taken as the property's owner, so at least one owner name must be passed.
        Bk.RegisterOwners(menu, owners)
        Dim list = Bk.OpenList(menu)
        ' The first owner is passed twice to RegisterBukken.
        Dim id = Bk.RegisterBukken(list, bukken, "ﾌﾞｯｹﾝ", owners(0), owners(0))
        ' As it closes after registering, 物件情報 (under Mono, which validates every field on close) may
        ' still say the new property's number is taken; that message is answered here.
        Sk.AnswerIfShown()
        Ui.Click(list.btnEnd)
        ' RegisterBukken returns a BUKKEN_ID, but the deduction screens are typed with the
        ' BUKKEN_NO, so it is looked up.
        Return CStr(Db.Scalar("SELECT BUKKEN_NO FROM T_BUKKEN WHERE BUKKEN_ID = @B", "@B", id))
    End Function

End Class

''' <summary>家主控除 and 固定控除.</summary>
<Collection("REMS")>
Public Class YanushiKozyoTests

    ''' <summary>Opens 固定控除登録 from the list, fills a deduction for the property (or its room) from 2026/04/01 (or from) and executes it.</summary>
    Friend Shared Function NewKoteiKoujo(list As frmKoteiKoujoList, bukkenNo As String, item As String, gaku As String, Optional from As Date = Nothing, Optional roomNo As String = Nothing) As String
        Ui.Click(list.btnIns)
        Dim f = Ui.WaitForm(Of frmKoteiKoujoEnt)()
        Bk.Type(f.txtBUKKEN_NO, bukkenNo, f.txtBIKO)
        If roomNo IsNot Nothing Then Bk.Type(f.txtROOM_NO, roomNo, f.txtBIKO)
        ' A Date left at Nothing is Date.MinValue, so from = Nothing picks 2026/04/01. An explicit
        ' Date.MinValue would be treated the same way.
        Ui.Do(Sub() f.txtKOUJO_DATE_FROM.Value = If(from = Nothing, New Date(2026, 4, 1), from))
        Bk.Choose(f.cmbKOUJO_ITEM, item)
        ' The tax class is always 非課税, so no tax amount is typed.
        Bk.Choose(f.cmbTAX_KBN, "非課税")

        Bk.Type(f.txtKOUJO_GAKU, gaku, f.txtBIKO)
        Return Sk.Execute(f.btnExc)
    End Function

    ''' <summary>Opens 家主控除(登録) from the list, fills a deduction of the owner for the property on 2026/04/10 (or on day) and executes it.</summary>
    Friend Shared Function NewKozyo(list As frmYanushiKozyoList, ownerId As Integer, bukkenNo As String, item As String, gaku As String, Optional day As Date = Nothing) As String
        Ui.Click(list.btnIns)
        Dim f = Ui.WaitForm(Of frmYanushiKozyoEnt)()
        Bk.Type(f.txtKOUJOSAKI_ID, CStr(ownerId), f.txtBiko)
        Bk.Type(f.txtBUKKEN_NO, bukkenNo, f.txtBiko)
        ' The same Nothing check picks 2026/04/10 when no day is given.
        Ui.Do(Sub() f.txtKOUJO_DATE.Value = If(day = Nothing, New Date(2026, 4, 10), day))
        Bk.Choose(f.cmbKoujo, item)
        Bk.Choose(f.cmbTaxKbn, "非課税")
        Bk.Type(f.txtKOUJO_GAKU, gaku, f.txtBiko)
        Return Sk.Execute(f.btnExc)
    End Function

    <Fact>
    Public Sub YanushiKozyo_RegisterUpdateDeleteCsv()
        Try
            Dim menu = Session.LoginAsAdmin()
            Dim no = Sk.RegisterProperty(menu, "控除荘", "控除家主")
            Dim owner = CInt(Db.Scalar("SELECT OWNER_ID FROM M_OWNER WHERE OWNER_MEI = N'控除家主'"))
            Ui.Click(menu.btnYanushiKozyoList)
            Dim list = Ui.WaitForm(Of frmYanushiKozyoList)()
            ' The list may show a message of its own when it first opens; it is answered here if
            ' it comes.
            Sk.AnswerIfShown()
            Assert.Contains("登録", NewKozyo(list, owner, no, "修繕費控除", "12000"))
            Assert.Contains("登録", NewKozyo(list, owner, no, "振込手数料", "660"))

            ' 控除先で検索
            Bk.Type(list.txtKOUJOSAKI_ID, CStr(owner), list.txtBUKKEN_NO)
            Ui.Click(list.btnSearch)
            ' The names are sorted before comparing, so only the set is checked, not the grid's
            ' order.
            Assert.Equal({"修繕費控除", "振込手数料"}, Bk.Column(list.dgvYNSKojoList, "colKOUJO_ITEM_MEI").OrderBy(Function(s) s).ToArray())
            ' Both registrations are live: 12000 + 660 = 12660.
            Assert.Equal(12660D, CDec(Db.Scalar("SELECT SUM(KOUJO_GAKU) FROM T_OWNER_KOUJO WHERE DFG = 0 AND KOUJOSAKI_ID = @O", "@O", owner)))

            ' 更新
            Sk.ClickRow(list.dgvYNSKojoList, Bk.RowOf(list.dgvYNSKojoList, "colKOUJO_ITEM_MEI", "修繕費控除"))
            Ui.Click(list.btnUpd)
            Dim f = Ui.WaitForm(Of frmYanushiKozyoEnt)()
            Bk.Type(f.txtKOUJO_GAKU, "15000", f.txtBiko)
            Assert.Contains("更新", Sk.Execute(f.btnExc))
            Assert.Equal(15000D, CDec(Db.Scalar("SELECT KOUJO_GAKU FROM T_OWNER_KOUJO WHERE KOUJO_ITEM = 9004 AND DFG = 0 AND KOUJOSAKI_ID = @O", "@O", owner)))

            ' 削除
            Ui.Click(list.btnSearch)
            Sk.ClickRow(list.dgvYNSKojoList, Bk.RowOf(list.dgvYNSKojoList, "colKOUJO_ITEM_MEI", "振込手数料"))
            Ui.Click(list.btnDel)
            f = Ui.WaitForm(Of frmYanushiKozyoEnt)()
            Assert.Contains("削除", Sk.Execute(f.btnExc))
            Ui.Click(list.btnSearch)
            ' Only 修繕費控除 remains after 振込手数料 is deleted.
            Assert.Equal({"修繕費控除"}, Bk.Column(list.dgvYNSKojoList, "colKOUJO_ITEM_MEI").ToArray())

            ' 家主控除の CSV has no header line
            Dim lines = Sk.Csv(list.btnCsv)
            ' One deduction gives one line, with no header. The amount is written as 15000,
            ' without a separator, and the status 未送金 comes last.
            Assert.Equal({"2026/04/10,修繕費控除,15000,非課税,,控除家主,控除荘,,未送金"}, lines)
        Finally
            Ui.CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub YanushiKozyo_SplitIntoInstalments_CountMustCoverAmount()
        Try
            Dim menu = Session.LoginAsAdmin()
            Dim no = Sk.RegisterProperty(menu, "分割荘", "分割家主")
            Dim owner = CInt(Db.Scalar("SELECT OWNER_ID FROM M_OWNER WHERE OWNER_MEI = N'分割家主'"))
            Ui.Click(menu.btnYanushiKozyoList)
            Dim list = Ui.WaitForm(Of frmYanushiKozyoList)()
            Sk.AnswerIfShown()
            Assert.Contains("登録", NewKozyo(list, owner, no, "修繕費控除", "10000"))
            Assert.Contains("登録", NewKozyo(list, owner, no, "振込手数料", "440"))
            Bk.Type(list.txtKOUJOSAKI_ID, CStr(owner), list.txtBUKKEN_NO)
            Ui.Click(list.btnSearch)
            ' The row is found by the amount as the grid shows it, with a thousands separator.
            Sk.ClickRow(list.dgvYNSKojoList, Bk.RowOf(list.dgvYNSKojoList, "colKOUJO_GAKU", "10,000"))
            Ui.Click(list.btnUpd)
            Dim f = Ui.WaitForm(Of frmYanushiKozyoEnt)()
            Ui.Do(Sub() f.chkBUNKATSU_FLG.Checked = True)
            Bk.Type(f.txtBUNKATSU_GAKU, "3000", f.txtBiko)
            Bk.Type(f.txtBUNKATSU_NUM, "3", f.txtBiko)

            ' 3 x 3,000 does not cover 10,000: refused, nothing split
            Ui.Click(f.btnExc)
            Ui.Answer(DialogResult.Yes)
            Assert.Contains("分割額または分割回数が正しくありません", Ui.Answer())
            Assert.Equal(2, CInt(Db.Scalar("SELECT COUNT(*) FROM T_OWNER_KOUJO WHERE DFG = 0 AND KOUJOSAKI_ID = @O", "@O", owner)))

            ' 4 instalments: 3,000 a month, the last one takes the rest
            Bk.Type(f.txtBUNKATSU_NUM, "4", f.txtBiko)
            Assert.Contains("更新", Sk.Execute(f.btnExc))
            Dim rows = Db.Table("SELECT KOUJO_DATE, KOUJO_GAKU FROM T_OWNER_KOUJO WHERE DFG = 0 AND KOUJOSAKI_ID = @O AND KOUJO_ITEM = 9004 ORDER BY KOUJO_DATE", "@O", owner)
            Assert.Equal({3000D, 3000D, 3000D, 1000D}, rows.Rows.Cast(Of DataRow).Select(Function(r) CDec(r("KOUJO_GAKU"))).ToArray())
            Assert.Equal({"2026/04/10", "2026/05/10", "2026/06/10", "2026/07/10"}, rows.Rows.Cast(Of DataRow).Select(Function(r) CDate(r("KOUJO_DATE")).ToString("yyyy/MM/dd")).ToArray())
        Finally
            Ui.CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub YanushiKozyo_ZeroAmount_IsRefused()
        Try
            Dim menu = Session.LoginAsAdmin()
            Dim no = Sk.RegisterProperty(menu, "零円荘", "零円家主")
            Dim owner = CInt(Db.Scalar("SELECT OWNER_ID FROM M_OWNER WHERE OWNER_MEI = N'零円家主'"))
            Ui.Click(menu.btnYanushiKozyoList)
            Dim list = Ui.WaitForm(Of frmYanushiKozyoList)()
            Sk.AnswerIfShown()
            Ui.Click(list.btnIns)
            Dim f = Ui.WaitForm(Of frmYanushiKozyoEnt)()
            Bk.Type(f.txtKOUJOSAKI_ID, CStr(owner), f.txtBiko)
            Bk.Type(f.txtBUKKEN_NO, no, f.txtBiko)
            Ui.Do(Sub() f.txtKOUJO_DATE.Value = New Date(2026, 4, 10))
            Bk.Choose(f.cmbKoujo, "修繕費控除")
            Bk.Choose(f.cmbTaxKbn, "非課税")
            Bk.Type(f.txtKOUJO_GAKU, "0", f.txtBiko)
            Ui.Click(f.btnExc)
            Ui.Answer(DialogResult.Yes)
            ' An amount of 0 is refused before anything is saved.
            Assert.Contains("控除額は0以外の数値を入力してください", Ui.Answer())
            ' No DFG filter is used, so not even a deleted row may exist for this owner.
            Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM T_OWNER_KOUJO WHERE KOUJOSAKI_ID = @O", "@O", owner)))
        Finally
            Ui.CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub KoteiKoujo_RegisterUpdateDeleteCsv()
        Try
            Dim menu = Session.LoginAsAdmin()
            Dim no = Sk.RegisterProperty(menu, "固定荘", "固定家主")
            Ui.Click(menu.btnKoteiKoujo)
            Dim list = Ui.WaitForm(Of frmKoteiKoujoList)()
            Sk.AnswerIfShown()
            Assert.Contains("登録", NewKoteiKoujo(list, no, "管理手数料", "5000"))
            Assert.Contains("登録", NewKoteiKoujo(list, no, "振込手数料", "440"))

            ' 物件で検索
            Bk.Type(list.txtBUKKEN_NO, no, list.txtROOM_NO)
            Ui.Click(list.btnSearch)
            Assert.Equal({"管理手数料", "振込手数料"}, Bk.Column(list.dgvKoteiKoujoList, "colKOUJO_ITEM").OrderBy(Function(s) s).ToArray())
            ' BUKKEN_NO is compared as a number, so the string from RegisterProperty is converted
            ' with CInt.
            Dim rows = Db.Table("SELECT KOUJO_ITEM, KOUJO_GAKU FROM T_FIX_KOUJO a JOIN T_BUKKEN b ON b.BUKKEN_ID = a.BUKKEN_ID WHERE a.DFG = 0 AND b.BUKKEN_NO = @N ORDER BY KOUJO_ITEM", "@N", CInt(no))
            Assert.Equal(2, rows.Rows.Count)
            ' In KOUJO_ITEM order, the 5000 of 管理手数料 is expected in the second row.
            Assert.Equal(5000D, CDec(rows.Rows(1)("KOUJO_GAKU")))

            ' 更新
            Sk.ClickRow(list.dgvKoteiKoujoList, Bk.RowOf(list.dgvKoteiKoujoList, "colKOUJO_ITEM", "管理手数料"))
            Ui.Click(list.btnUpd)
            Dim f = Ui.WaitForm(Of frmKoteiKoujoEnt)()
            Bk.Type(f.txtKOUJO_GAKU, "6000", f.txtBIKO)
            Assert.Contains("更新", Sk.Execute(f.btnExc))
            Assert.Equal(6000D, CDec(Db.Scalar("SELECT KOUJO_GAKU FROM T_FIX_KOUJO a JOIN T_BUKKEN b ON b.BUKKEN_ID = a.BUKKEN_ID WHERE KOUJO_ITEM = 9950 AND a.DFG = 0 AND b.BUKKEN_NO = @N", "@N", CInt(no))))

            ' 削除
            Ui.Click(list.btnSearch)
            Sk.ClickRow(list.dgvKoteiKoujoList, Bk.RowOf(list.dgvKoteiKoujoList, "colKOUJO_ITEM", "振込手数料"))
            Ui.Click(list.btnDel)
            f = Ui.WaitForm(Of frmKoteiKoujoEnt)()
            Assert.Contains("削除", Sk.Execute(f.btnExc))
            Ui.Click(list.btnSearch)
            Assert.Equal({"管理手数料"}, Bk.Column(list.dgvKoteiKoujoList, "colKOUJO_ITEM").ToArray())

            Dim lines = Sk.Csv(list.btnCsv)
            ' One remaining deduction gives two lines, so this export has one more line than it
            ' has rows.
            Assert.Equal(2, lines.Length)
            ' Here the amount appears with a thousands separator as 6,000.
            Assert.Contains("6,000", lines(1))
        Finally
            Ui.CloseAll()
        End Try
    End Sub

    <Fact>
    Public Sub KoteiKoujo_TaxNotBelowAmount_IsRefused()
        Try
            Dim menu = Session.LoginAsAdmin()
            Dim no = Sk.RegisterProperty(menu, "税額荘", "税額家主")
            Ui.Click(menu.btnKoteiKoujo)
            Dim list = Ui.WaitForm(Of frmKoteiKoujoList)()
            Sk.AnswerIfShown()
            Ui.Click(list.btnIns)
            Dim f = Ui.WaitForm(Of frmKoteiKoujoEnt)()
            Bk.Type(f.txtBUKKEN_NO, no, f.txtBIKO)
            Ui.Do(Sub() f.txtKOUJO_DATE_FROM.Value = New Date(2026, 4, 1))
            Bk.Choose(f.cmbKOUJO_ITEM, "管理手数料")
            Bk.Choose(f.cmbTAX_KBN, "内税")
            Bk.Type(f.txtKOUJO_GAKU, "1000", f.txtBIKO)
            ' Under 内税, a tax equal to the amount is refused; it must be smaller.
            Bk.Type(f.txtTAX_GAKU, "1000", f.txtBIKO)
            Ui.Click(f.btnExc)
            Ui.Answer(DialogResult.Yes)
            Assert.Contains("税額は控除額より小さい値", Ui.Answer())
            ' Nothing may be stored for the property after the refusal.
            Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM T_FIX_KOUJO a JOIN T_BUKKEN b ON b.BUKKEN_ID = a.BUKKEN_ID WHERE b.BUKKEN_NO = @N", "@N", CInt(no))))

            ' 内税 with a tax below the amount is kept as typed
            Bk.Type(f.txtTAX_GAKU, "90", f.txtBIKO)
            Assert.Contains("登録", Sk.Execute(f.btnExc))
            Dim row = Db.Table("SELECT KOUJO_GAKU, TAX_KBN, TAX_GAKU FROM T_FIX_KOUJO a JOIN T_BUKKEN b ON b.BUKKEN_ID = a.BUKKEN_ID WHERE b.BUKKEN_NO = @N", "@N", CInt(no)).Rows(0)
            ' The amount and tax are stored exactly as typed, and the choice 内税 is expected to be
            ' stored as TAX_KBN 3.
            Assert.Equal({1000D, 3D, 90D}, {CDec(row("KOUJO_GAKU")), CDec(row("TAX_KBN")), CDec(row("TAX_GAKU"))})
        Finally
            Ui.CloseAll()
        End Try
    End Sub

End Class
