Imports System.IO
Imports System.Reflection

''' <summary>Steps of the property, room and remittance-rule screens, as a user does them.</summary>
Friend NotInheritable Class Bk

    ''' <summary>Selects one row (its first shown cell becomes the current one).</summary>
    Public Shared Sub SelectRow(grid As DataGridView, row As Integer)
        Ui.Do(Sub()
                  Dim col = grid.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).First()
                  grid.CurrentCell = grid.Rows(row).Cells(col.Index)
                  grid.ClearSelection()
                  grid.Rows(row).Selected = True
              End Sub)
    End Sub

    ''' <summary>Selects a row and double-clicks it.</summary>
    Public Shared Sub DoubleClickRow(grid As DataGridView, row As Integer)
        Bk.SelectRow(grid, row)
        Ui.Act(Sub() Bk.Raise(grid, "OnDoubleClick", EventArgs.Empty))
    End Sub

    ''' <summary>The row whose cell in the column shows the text.</summary>
    Public Shared Function RowOf(grid As DataGridView, col As String, text As String) As Integer
        Return Ui.Get(Function() grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(col).FormattedValue) = text).Index)
    End Function

    ''' <summary>The values of a grid column, shown rows only.</summary>
    Public Shared Function Column(grid As DataGridView, col As String) As List(Of String)
        Return Ui.Get(Function() grid.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(col).FormattedValue)).ToList())
    End Function

    ''' <summary>Types into a box and moves the focus on to the next one (the first box's Validating runs).</summary>
    Public Shared Sub Type(box As Control, text As String, [next] As Control)
        Ui.SetText(box, text)
        Ui.Act(Sub() [next].Focus())
    End Sub

    ''' <summary>Picks the combo item whose text is shown.</summary>
    Public Shared Sub Choose(cmb As ComboBox, text As String)
        Ui.Do(Sub()
                  cmb.Focus()
                  cmb.SelectedIndex = cmb.FindString(text)
              End Sub)
    End Sub

    ''' <summary>Clicks a button as the mouse does: the button takes the focus first (the box left behind validates).</summary>
    Public Shared Sub Press(button As Button)
        Ui.Act(Sub()
                   button.Focus()
                   button.PerformClick()
               End Sub)
    End Sub

    Public Shared Sub Raise(target As Object, method As String, e As EventArgs)
        target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(target, {e})
    End Sub

    ''' <summary>Registers owners through the menu's owner list and its 登録 screen; returns their IDs.</summary>
    Public Shared Function RegisterOwners(menu As frmMenu, ParamArray names() As String) As Integer()
        Ui.Click(menu.btnYanushiList)
        Dim list = Ui.WaitForm(Of frmYanushiList)()
        ' The list searches as it opens; with no owners yet it says so.
        If CInt(Db.Scalar("SELECT COUNT(*) FROM M_OWNER WHERE DFG = 0")) = 0 Then Ui.Answer()
        Dim ids As New List(Of Integer)
        For Each name In names
            Ui.Click(list.btnIns)
            Dim f = Ui.WaitForm(Of frmYanushi)()
            Ui.Do(Sub() f.optKojin.Checked = True)
            Bk.Type(f.txtOWNER_MEI, name, f.txtTEL1)
            Ui.Click(f.btnExc)
            Ui.Answer(DialogResult.Yes)
            Ui.Answer()
            ids.Add(CInt(Db.Scalar("SELECT MAX(OWNER_ID) FROM M_OWNER WHERE OWNER_MEI = @M AND DFG = 0", "@M", name)))
        Next
        Ui.Click(list.btnEnd)
        Return ids.ToArray()
    End Function

    ''' <summary>Picks an owner by name in the owner lookup (frmYanushiList in pick mode).</summary>
    Public Shared Sub PickOwner(lookup As Button, name As String)
        Ui.Click(lookup)
        Dim pick = Ui.WaitForm(Of frmYanushiList)()
        Ui.SetText(pick.txtOWNER_MEI, name)
        Ui.Click(pick.btnSearch)
        Bk.DoubleClickRow(pick.dgvOWNERList, Bk.RowOf(pick.dgvOWNERList, "colOWNER_MEI", name))
    End Sub

    ''' <summary>Opens 物件一覧 from the menu.</summary>
    Public Shared Function OpenList(menu As frmMenu) As frmBukkenList
        Ui.Click(menu.btnBukkenList)
        Return Ui.WaitForm(Of frmBukkenList)()
    End Function

    ''' <summary>
    ''' Opens 新規登録 on the list and fills a property of 一棟 (name, kana, kind) with its lessor and
    ''' owner picked through the lookups and today's start date.
    ''' </summary>
    Public Shared Function NewBukken(list As frmBukkenList, name As String, kana As String, lessor As String, owner As String) As frmBukkenEnt
        Ui.Click(list.btnIns)
        Dim f = Ui.WaitForm(Of frmBukkenEnt)()
        ' the proposed number is kept: the user tabs on from it
        Bk.Type(f.txtBUKKEN_NO, Ui.Get(Function() f.txtBUKKEN_NO.Text), f.txtBUKKEN_MEI)
        Bk.Type(f.txtBUKKEN_MEI, name, f.txtBUKKEN_MEI_KANA)
        Bk.Type(f.txtBUKKEN_MEI_KANA, kana, f.txtADDR3)
        Bk.Choose(f.cmbOwnClassCD, "一棟")
        Bk.Choose(f.cmbBkClassCD, "住居")
        Ui.Do(Sub()
                  f.tabMain.SelectedTab = f.tabKeiyaku
                  f.tabKeiyakuSub.SelectedTab = f.tabBukkenOwn
              End Sub)
        If lessor IsNot Nothing Then Bk.PickOwner(f.btnOwnerSearch_K, lessor)
        If owner IsNot Nothing Then Bk.PickOwner(f.btnOwnerSearch, owner)
        Ui.Do(Sub() f.txtOWN_START_DATE.Value = Date.Today)
        Return f
    End Function

    ''' <summary>Presses 実行, confirms and returns the message that follows.</summary>
    Public Shared Function Execute(f As frmBukkenEnt) As String
        Bk.Press(f.btnExc)
        Ui.Answer(DialogResult.Yes)
        Dim m = Ui.Answer()
        Return m
    End Function

    ''' <summary>Registers a property (see NewBukken) and returns its BUKKEN_ID.</summary>
    Public Shared Function RegisterBukken(list As frmBukkenList, name As String, kana As String, lessor As String, owner As String) As Integer
        Dim f = Bk.NewBukken(list, name, kana, lessor, owner)
        Assert.Contains("登録", Bk.Execute(f))
        Return CInt(Db.Scalar("SELECT BUKKEN_ID FROM T_BUKKEN WHERE BUKKEN_MEI = @M AND DFG = 0", "@M", name))
    End Function

    ''' <summary>Searches the list by name and opens the property's 編集 screen.</summary>
    Public Shared Function OpenBukken(list As frmBukkenList, name As String) As frmBukkenEnt
        Ui.Click(list.btnClear)
        Ui.SetText(list.txtBUKKEN_MEI, name)
        Ui.Click(list.btnSearch)
        Bk.SelectRow(list.dgvBukkenList, Bk.RowOf(list.dgvBukkenList, "colBUKKEN_MEI", name))
        Ui.Click(list.btnUpd)
        Return Ui.WaitForm(Of frmBukkenEnt)()
    End Function

End Class

''' <summary>Properties (物件): the list, registration with lessor and owner, owner changes.</summary>
<Collection("REMS")>
Public Class BukkenTests

    <Fact>
    Public Sub BukkenList_SearchClearCsv()
        Dim menu = Session.LoginAsAdmin()
        Dim owners = Bk.RegisterOwners(menu, "検索貸主", "検索所有甲", "検索所有乙")
        Dim list = Bk.OpenList(menu)
        Bk.RegisterBukken(list, "検索荘甲", "ｹﾝｻｸｿｳｺｳ", "検索貸主", "検索所有甲")
        Bk.RegisterBukken(list, "検索館乙", "ｹﾝｻｸｶﾝｵﾂ", "検索貸主", "検索所有乙")

        ' by name (part of it)
        Ui.Click(list.btnClear)
        Ui.SetText(list.txtBUKKEN_MEI, "検索")
        Ui.Click(list.btnSearch)
        Assert.Equal({"検索荘甲", "検索館乙"}, Bk.Column(list.dgvBukkenList, "colBUKKEN_MEI").ToArray())
        ' by kana
        Ui.Click(list.btnClear)
        Ui.SetText(list.txtBUKKEN_MEI_KANA, "ｶﾝｵﾂ")
        Ui.Click(list.btnSearch)
        Assert.Equal({"検索館乙"}, Bk.Column(list.dgvBukkenList, "colBUKKEN_MEI").ToArray())
        ' by owner
        Ui.Click(list.btnClear)
        Bk.Type(list.txtOWNER_ID, CStr(owners(1)), list.txtBUKKEN_MEI)
        Assert.Equal("検索所有甲", Ui.Get(Function() list.lblOWNER_MEI.Text))
        Ui.Click(list.btnSearch)
        Assert.Equal({"検索荘甲"}, Bk.Column(list.dgvBukkenList, "colBUKKEN_MEI").ToArray())

        ' clear empties the criteria and the grid
        Ui.Click(list.btnClear)
        Assert.Equal("", Ui.Get(Function() list.txtOWNER_ID.Text & list.lblOWNER_MEI.Text))
        Assert.Empty(Bk.Column(list.dgvBukkenList, "colBUKKEN_MEI"))
        Assert.False(Ui.Get(Function() list.btnCsv.Enabled))

        ' nothing found
        Ui.SetText(list.txtBUKKEN_MEI, "該当なし")
        Ui.Click(list.btnSearch)
        Assert.NotEmpty(Ui.Answer())
        Assert.Empty(Bk.Column(list.dgvBukkenList, "colBUKKEN_MEI"))

        ' CSV of the grid
        Ui.Click(list.btnClear)
        Ui.SetText(list.txtBUKKEN_MEI, "検索")
        Ui.Click(list.btnSearch)
        Dim csv = Path.Combine(Path.GetTempPath(), "bukken_" & Guid.NewGuid().ToString("N") & ".csv")
        Ui.Click(list.btnCsv)
        Ui.ChooseFile(csv)
        Assert.Contains("CSV", Ui.Answer())
        Dim lines = File.ReadAllLines(csv, Text.Encoding.GetEncoding(932))
        Assert.Equal(3, lines.Length)
        Assert.Contains("検索荘甲", lines(1))
        Assert.Contains("検索館乙", lines(2))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub BukkenEnt_ChangeOwner_KeptInHistory()
        Dim menu = Session.LoginAsAdmin()
        Dim owners = Bk.RegisterOwners(menu, "変更貸主", "変更前所有", "変更後所有")
        Dim list = Bk.OpenList(menu)
        Dim id = Bk.RegisterBukken(list, "変更荘", "ﾍﾝｺｳｿｳ", "変更貸主", "変更前所有")

        Dim f = Bk.OpenBukken(list, "変更荘")
        Ui.Do(Sub()
                  f.tabMain.SelectedTab = f.tabKeiyaku
                  f.tabKeiyakuSub.SelectedTab = f.tabBukkenOwn
              End Sub)
        ' nothing changed on the screen: nothing to update
        Bk.Press(f.btnUpdBukkenOwn)
        Ui.Answer(DialogResult.OK)
        Assert.Contains("更新するデータがありません", Ui.Answer())
        Assert.Equal(1, CInt(Db.Scalar("SELECT COUNT(*) FROM T_BUKKEN_OWN WHERE BUKKEN_ID = @B", "@B", id)))

        Bk.PickOwner(f.btnOwnerSearch, "変更後所有")
        Ui.Do(Sub() f.txtOWN_START_DATE.Value = Date.Today.AddDays(30))
        Bk.Press(f.btnUpdBukkenOwn)
        Ui.Answer(DialogResult.OK)
        Assert.Contains("所有者変更", Ui.Answer())

        Dim hist = Db.Table("SELECT SEQ_NO, OWNER_ID, OWN_END_DATE FROM T_BUKKEN_OWN WHERE BUKKEN_ID = @B ORDER BY SEQ_NO", "@B", id)
        Assert.Equal(2, hist.Rows.Count)
        Assert.Equal(owners(1), CInt(hist.Rows(0)("OWNER_ID")))
        ' the former owner's term ends the day before the new one starts
        Assert.Equal(Date.Today.AddDays(29), CDate(hist.Rows(0)("OWN_END_DATE")))
        Assert.Equal(owners(2), CInt(hist.Rows(1)("OWNER_ID")))
        Assert.Equal(owners(2), CInt(Db.Scalar("SELECT OWNER_ID FROM T_BUKKEN WHERE BUKKEN_ID = @B", "@B", id)))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub BukkenEnt_RegisterWithLookups()
        Dim menu = Session.LoginAsAdmin()
        Dim owners = Bk.RegisterOwners(menu, "登録貸主", "登録所有")
        Dim list = Bk.OpenList(menu)

        Dim f = Bk.NewBukken(list, "新築荘", "ｼﾝﾁｸｿｳ", "登録貸主", "登録所有")
        Assert.Contains("登録", Bk.Execute(f))
        ' a property of 区分 has neither lessor nor owner
        f = Bk.NewBukken(list, "区分館", "ｸﾌﾞﾝｶﾝ", Nothing, Nothing)
        Ui.Do(Sub() f.tabMain.SelectedTab = f.tabBase)
        Bk.Choose(f.cmbOwnClassCD, "区分")
        Assert.Contains("登録", Bk.Execute(f))

        Dim row = Db.Table("SELECT * FROM T_BUKKEN WHERE BUKKEN_MEI = @M", "@M", "新築荘").Rows(0)
        Assert.Equal(owners(0), CInt(row("KASHINUSHI_ID")))
        Assert.Equal(owners(1), CInt(row("OWNER_ID")))
        Assert.Equal(1, CInt(row("OWN_CLASS_CD")))
        Assert.Equal(owners(1), CInt(Db.Scalar("SELECT OWNER_ID FROM T_BUKKEN_OWN WHERE BUKKEN_ID = @B AND SEQ_NO = 1", "@B", row("BUKKEN_ID"))))

        ' 編集 (物件情報(更新)) of each 所有形態: it opens with its 所有形態, and a changed 備考 is saved
        For Each p In {New With {.Mei = "新築荘", .Own = "一棟", .Cd = 1}, New With {.Mei = "区分館", .Own = "区分", .Cd = 2}}
            f = Bk.OpenBukken(list, p.Mei)
            Assert.Equal(p.Own, Ui.Get(Function() f.cmbOwnClassCD.Text))
            Ui.SetText(f.txtBIKO, p.Own & "の備考")
            Assert.Contains("物件の更新", Bk.Execute(f))
            row = Db.Table("SELECT BIKO, OWN_CLASS_CD FROM T_BUKKEN WHERE BUKKEN_MEI = @M", "@M", p.Mei).Rows(0)
            Assert.Equal(p.Own & "の備考", CStr(row("BIKO")))
            Assert.Equal(p.Cd, CInt(row("OWN_CLASS_CD")))
        Next
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub BukkenEnt_RequiredFieldEmpty_ShowsMessageAndWritesNothing()
        Dim menu = Session.LoginAsAdmin()
        Bk.RegisterOwners(menu, "必須貸主")
        Dim list = Bk.OpenList(menu)
        Dim before = CInt(Db.Scalar("SELECT COUNT(*) FROM T_BUKKEN"))
        Dim ownBefore = CInt(Db.Scalar("SELECT COUNT(*) FROM T_BUKKEN_OWN"))

        ' 物件名 empty
        Dim f = Bk.NewBukken(list, "", "ﾋｯｽ", "必須貸主", "必須貸主")
        Assert.Contains("物件名", Bk.Execute(f))
        ' 一棟 without an owner
        Ui.Do(Sub() f.tabMain.SelectedTab = f.tabBase)
        Bk.Type(f.txtBUKKEN_MEI, "必須荘", f.txtBUKKEN_MEI_KANA)
        Ui.Do(Sub()
                  f.txtOWNER_ID.Text = ""
                  f.lblOWNER_MEI.Text = ""
              End Sub)
        Assert.Contains("所有者", Bk.Execute(f))
        ' full-width kana
        Bk.PickOwner(f.btnOwnerSearch, "必須貸主")
        Bk.Type(f.txtBUKKEN_MEI_KANA, "ヒッス", f.txtADDR3)
        Assert.Contains("物件名カナ", Bk.Execute(f))
        Assert.Equal(before, CInt(Db.Scalar("SELECT COUNT(*) FROM T_BUKKEN")))
        Assert.Equal(ownBefore, CInt(Db.Scalar("SELECT COUNT(*) FROM T_BUKKEN_OWN")))
        Ui.CloseAll()
    End Sub

End Class
