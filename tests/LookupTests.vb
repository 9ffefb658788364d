Imports System.Reflection

''' <summary>The lookups find records by their fields and write the pick back into the screen that opened them.</summary>
<Collection("REMS")>
Public Class LookupTests

    ''' <summary>
    ''' Reads the named column's cell from every row in grid order and converts each Value with
    ''' CStr. Callers compare the result as an array, so both the count and the order matter unless
    ''' they sort it first.
    ''' </summary>
    Private Shared Function Column(grid As DataGridView, name As String) As List(Of String)
        Return Ui.Get(Function() grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(name).Value)).ToList())
    End Function

    <Fact>
    Public Sub Postal_FindsByCityAndWritesTheAddressIntoTheSettings()
        Dim menu = Session.LoginAsAdmin()
        Ui.Click(menu.btnKanrizyoho)
        Dim settings = Ui.WaitForm(Of frmKanrizyoho)()
        Ui.Click(settings.btnPostal)
        Dim postal = Ui.WaitForm(Of frmPostal)()
        ' The settings screen is expected to be disabled while the postal lookup is open. The test
        ' checks that it is enabled again after the pick.
        Assert.False(Ui.Get(Function() settings.Enabled))
        ' Before any search, the list must already show at least two codes, so the later
        ' single-row result proves the city filter narrowed it.
        Assert.True(Column(postal.dgvPostalList, "colPOST_CD").Count >= 2)
        Ui.SetText(postal.txtCITY, "中央区")
        Ui.Click(postal.btnSearch)
        ' Only one code is expected to match 中央区. The array comparison fails if any other row
        ' remains.
        Assert.Equal({"104-0061"}, Column(postal.dgvPostalList, "colPOST_CD").ToArray())
        PickRow(postal.dgvPostalList, "colPOST_CD", "104-0061")
        Ui.WaitForm(Of frmKanrizyoho)()
        ' Only a visible frmPostal fails this check, so an instance that is hidden but still
        ' listed is tolerated.
        Assert.DoesNotContain(Ui.OpenForms(), Function(f) TypeOf f Is frmPostal AndAlso Ui.Get(Function() f.Visible))
        Assert.True(Ui.Get(Function() settings.Enabled))
        Assert.Equal("104-0061", Ui.Get(Function() settings.txtPOST_CD.Text))
        ' The prefecture and city go together into the first address field, and the town goes into
        ' the second.
        Assert.Equal("東京都中央区", Ui.Get(Function() settings.txtADDR1.Text))
        Assert.Equal("銀座", Ui.Get(Function() settings.txtADDR2.Text))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub UserPicker_FindsByNameAndWritesThePickIntoTheUserList()
        ' Two of the three seeded users have 佐藤 in their name and one does not, so the search must
        ' leave out u71c.
        For Each u In {({"u71a", "佐藤 一郎", "ｻﾄｳ ｲﾁﾛｳ"}), ({"u71b", "佐藤 二郎", "ｻﾄｳ ｼﾞﾛｳ"}), ({"u71c", "田中 三郎", "ﾀﾅｶ ｻﾌﾞﾛｳ"})}
            Db.Table("INSERT INTO M_USER (USER_ID, USER_MEI, USER_MEI_KANA, INIT_PASSWD, ROLE_ID, DFG, UPDATEID, UPDATETIME) VALUES (@I, @M, @K, 'x', '1', 0, 'test', SYSDATETIME())",
                     "@I", u(0), "@M", u(1), "@K", u(2))
        Next
        Dim menu = Session.LoginAsAdmin()
        Ui.Click(menu.btnUser)
        Dim list = Ui.WaitForm(Of frmUser)()
        Ui.Click(list.btnUserKensaku)
        ' The picker is another frmUser instance, taken as the last one open. NotSame and the
        ' title 担当者検索 confirm that a separate search window opened, rather than the list itself.
        Dim picker = Ui.OpenForms().OfType(Of frmUser).Last()
        Assert.NotSame(list, picker)
        Assert.Equal("担当者検索", Ui.Get(Function() picker.Text))
        Ui.SetText(picker.txtUSER_MEI, "佐藤")
        Ui.Click(picker.btnSearch)
        ' The ids are sorted before comparing, because the grid's row order is not part of this
        ' check.
        Assert.Equal({"u71a", "u71b"}, Column(picker.dgvUserList, "colUSER_ID").OrderBy(Function(x) x).ToArray())
        PickRow(picker.dgvUserList, "colUSER_ID", "u71b")
        Ui.WaitForm(Of frmUser)()
        ' After the pick, the user list's own search fields hold the picked id and name.
        Assert.Equal("u71b", Ui.Get(Function() list.txtUSER_ID.Text))
        Assert.Equal("佐藤 二郎", Ui.Get(Function() list.txtUSER_MEI.Text))
        ' The list grid is expected to show only u71b after the pick, so the pick also narrows the
        ' list.
        Assert.Equal({"u71b"}, Column(list.dgvUserList, "colUSER_ID").ToArray())
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub Financial_FindsByBankNameAndWritesTheBranchIntoTheAccountRow()
        Dim menu = Session.LoginAsAdmin()
        Ui.Click(menu.btnKanrizyoho)
        Dim settings = Ui.WaitForm(Of frmKanrizyoho)()
        ' The tab that holds the bank grid is selected before one of its cells is made current.
        Ui.Do(Sub() settings.tabMain.SelectedTab = settings.tabYachin)
        ' The column index is read from the column object rather than written as a number, so the
        ' event below targets the search column wherever it sits.
        Dim searchColumn = Ui.Get(Function() settings.colBank_Search.Index)
        ' Row 0's search cell is made current, matching the row and column passed in the event
        ' args below.
        Ui.Do(Sub() settings.dgvBankList.CurrentCell = settings.dgvBankList.Rows(0).Cells(searchColumn))
        ' OnCellContentClick is protected on DataGridView, so it is reached by reflection with the
        ' NonPublic and Instance flags. This raises CellContentClick as a click on that button
        ' cell would.
        Dim raise = GetType(DataGridView).GetMethod("OnCellContentClick", BindingFlags.NonPublic Or BindingFlags.Instance)
        Ui.Act(Sub() raise.Invoke(settings.dgvBankList, {New DataGridViewCellEventArgs(searchColumn, 0)}))
        Dim bank = Ui.WaitForm(Of frmFinancial)()
        Ui.SetText(bank.txtBANK_MEI, "三菱")
        Ui.Click(bank.btnSearch)
        ' Only one bank name is expected to contain 三菱.
        Assert.Equal({"三菱UFJ銀行"}, Column(bank.dgvBankList, "colBANK_MEI").ToArray())
        PickRow(bank.dgvBankList, "colBANK_MEI", "三菱UFJ銀行")
        Ui.WaitForm(Of frmKanrizyoho)()
        Assert.True(Ui.Get(Function() settings.Enabled))
        ' The pick fills row 0, the row whose search cell raised the event, with the bank name,
        ' the branch 本店 and the bank code.
        Assert.Equal("三菱UFJ銀行", Ui.Get(Function() CStr(settings.dgvBankList.Rows(0).Cells("colBANK_MEI").Value)))
        Assert.Equal("本店", Ui.Get(Function() CStr(settings.dgvBankList.Rows(0).Cells("colBRANCH_MEI").Value)))
        Assert.Equal("5", Ui.Get(Function() CStr(settings.dgvBankList.Rows(0).Cells("colBANK_CD").Value)))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub Transfer_FindsByNameAndWritesTheContractIntoTheDebitFileScreen()
        ' Two names contain 北 (北洋, 北陸) and 南都 does not. The ids are inserted as integers through
        ' CInt.
        For Each f In {({"771", "北洋口座振替", "7710000001"}), ({"772", "北陸口座振替", "7720000002"}), ({"773", "南都口座振替", "7730000003"})}
            Db.Table("INSERT INTO M_FURIKAE_INFO (FURIKAE_INFO_ID, FURIKAE_INFO_MEI, ITKS_CD, DFG, UPDATEID, UPDATETIME) VALUES (@I, @M, @C, 0, 'test', SYSDATETIME())",
                     "@I", CInt(f(0)), "@M", f(1), "@C", f(2))
        Next
        Dim menu = Session.LoginAsAdmin()
        Ui.Click(menu.btnCsvMake)
        Dim csv = Ui.WaitForm(Of frmCsvMake)()
        Ui.Click(csv.btnKoza)
        Dim picker = Ui.WaitForm(Of frmTransfer_kensaku)()
        ' The debit-file screen stays disabled while the contract picker is open.
        Assert.False(Ui.Get(Function() csv.Enabled))
        Ui.SetText(picker.txtFURIKAE_INFO_MEI, "北")
        Ui.Click(picker.btnSearch)
        Assert.Equal({"771", "772"}, Column(picker.dgvFurikaeList, "colFURIKAE_INFO_ID").OrderBy(Function(x) x).ToArray())
        PickRow(picker.dgvFurikaeList, "colFURIKAE_INFO_ID", "772")
        Ui.WaitForm(Of frmCsvMake)()
        Assert.True(Ui.Get(Function() csv.Enabled))
        Assert.Equal("772", Ui.Get(Function() csv.txtFURIKAE_INFO_ID.Text))
        ' The picked id goes into a text box, while the name goes into a label.
        Assert.Equal("北陸口座振替", Ui.Get(Function() csv.lblFURIKAE_INFO_MEI.Text))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub GuaranteeCompany_FindsByNameAndWritesThePickIntoTheContractList()
        ' Two names contain 全 and 日本賃貸保証 does not, so the search must keep 781 and 782 only.
        For Each g In {({"781", "全国保証サービス", "ｾﾞﾝｺｸﾎｼｮｳ"}), ({"782", "全日本家賃保証", "ｾﾞﾝﾆﾎﾝﾔﾁﾝﾎｼｮｳ"}), ({"783", "日本賃貸保証", "ﾆﾎﾝﾁﾝﾀｲﾎｼｮｳ"})}
            Db.Table("INSERT INTO M_HOSHO_GYS (HOSHO_GYS_ID, HOSHO_GYS_MEI, HOSHO_GYS_MEI_KANA, DFG, UPDATEID, UPDATETIME) VALUES (@I, @M, @K, 0, 'test', SYSDATETIME())",
                     "@I", CInt(g(0)), "@M", g(1), "@K", g(2))
        Next
        Dim menu = Session.LoginAsAdmin()
        Ui.Click(menu.btnKeiyakuList)
        Dim list = Ui.WaitForm(Of frmKeiyakuList)()
        ' Any dialogs shown while the contract list opens are answered one at a time. They are
        ' matched by the type name MessageBoxForm and by visibility, and the loop runs until none
        ' is visible, before the search button is clicked.
        Do While Ui.OpenForms().Any(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso Ui.Get(Function() f.Visible))
            Ui.Answer()
        Loop
        Ui.Click(list.btnHosyo_Gys_Kensaku)
        Dim picker = Ui.WaitForm(Of frmHoshokaish_kensaku)()
        Ui.SetText(picker.txtHOSHO_GYS_MEI, "全")
        Ui.Click(picker.btnSearch)
        Assert.Equal({"781", "782"}, Column(picker.dgvHoshoGysList, "colHOSHO_GYS_ID").OrderBy(Function(x) x).ToArray())
        PickRow(picker.dgvHoshoGysList, "colHOSHO_GYS_ID", "781")
        Ui.WaitForm(Of frmKeiyakuList)()
        Assert.True(Ui.Get(Function() list.Enabled))
        Assert.Equal("781", Ui.Get(Function() list.txtHosyoGaisya.Text))
        Assert.Equal("全国保証サービス", Ui.Get(Function() list.lblHosyoGaisyaMei.Text))
        Ui.CloseAll()
    End Sub

    ''' <summary>Double-clicks a row and runs the grid's double-click to its end, so a failure after the pick surfaces here.</summary>
    Private Shared Sub PickRow(grid As DataGridView, column As String, value As String)
        Ui.Do(Sub()
                  ' The row is matched on FormattedValue, unlike Column, which reads Value. First
                  ' throws if no row shows that text.
                  Dim row = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(column).FormattedValue) = value)
                  grid.CurrentCell = row.Cells(column)
                  ' The selection is cleared first, so the picked row is the only selected row
                  ' when the handler runs.
                  grid.ClearSelection()
                  row.Selected = True
                  ' Control.OnDoubleClick is protected, so reflection raises DoubleClick directly.
                  ' An exception from the handler comes back wrapped in a
                  ' TargetInvocationException from Invoke.
                  GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {EventArgs.Empty})
              End Sub)
    End Sub

    ''' <summary>Waits until the pick list has closed and the calling screen takes input again.</summary>
    Private Shared Sub WaitPicked(Of T As Form)(caller As Form)
        ' Polls for up to 10 seconds, checking every 50 ms.
        Dim limit = DateTime.Now.AddSeconds(10)
        ' Keeps waiting while any visible, undisposed T is open or the caller is still disabled.
        ' Both must clear: a picker that hides at once still waits for a caller that re-enables
        ' later.
        Do While (Ui.OpenForms().Any(Function(f) TypeOf f Is T AndAlso Ui.Get(Function() Not f.IsDisposed AndAlso f.Visible)) OrElse
                  Not Ui.Get(Function() caller.Enabled)) AndAlso DateTime.Now < limit
            Threading.Thread.Sleep(50)
        Loop
        ' The same two conditions are asserted after the loop, so reaching the 10-second limit
        ' fails here rather than letting the test read fields that were never written.
        Assert.DoesNotContain(Ui.OpenForms(), Function(f) TypeOf f Is T AndAlso Ui.Get(Function() Not f.IsDisposed AndAlso f.Visible))
        Assert.True(Ui.Get(Function() caller.Enabled))
    End Sub

    ''' <summary>An owner, properties id and id + 1 (一棟) with rooms 101 and 102, tenants id and id + 1, one contract each (room 101).</summary>
    Private Shared Sub Seed(id As Integer, name1 As String, name2 As String, kys1 As String, kys2 As String)
        ' One owner with the given id owns both properties and all four rooms.
        Db.Table("INSERT INTO M_OWNER (OWNER_ID, OWNER_KBN, OWNER_MEI, OWNER_MEI_KANA, DFG, UPDATETIME) VALUES (@I, 1, N'検索家主', N'ｹﾝｻｸﾔﾇｼ', 0, GETDATE())", "@I", id)
        For Each b In {New With {.Id = id, .Mei = name1, .Kys = kys1}, New With {.Id = id + 1, .Mei = name2, .Kys = kys2}}
            Db.Table("INSERT INTO T_BUKKEN (BUKKEN_ID, BUKKEN_NO, BUKKEN_MEI, BUKKEN_MEI_KANA, OWN_CLASS_CD, OWNER_ID, DFG, UPDATETIME) VALUES (@I, @I, @M, N'ｹﾝｻｸ', 1, @O, 0, GETDATE())", "@I", b.Id, "@M", b.Mei, "@O", id)
            Db.Table("INSERT INTO T_ROOM (BUKKEN_ID, ROOM_ID, ROOM_NO, OWNER_ID, DFG, UPDATETIME) VALUES (@I, 1, N'101', @O, 0, GETDATE())", "@I", b.Id, "@O", id)
            Db.Table("INSERT INTO T_ROOM (BUKKEN_ID, ROOM_ID, ROOM_NO, OWNER_ID, DFG, UPDATETIME) VALUES (@I, 2, N'102', @O, 0, GETDATE())", "@I", b.Id, "@O", id)
            ' The tenant and the contract reuse the property id. For example, property 7112 has
            ' tenant 7112 and contract 7112 on room 1 (101), while room 102 has no contract.
            Db.Table("INSERT INTO M_KYS (KYS_ID, KYS_KBN, KYS_MEI, KYS_MEI_KANA, DFG, UPDATETIME) VALUES (@I, 1, @M, N'ｹｲﾔｸｼｬ', 0, GETDATE())", "@I", b.Id, "@M", b.Kys)
            Db.Table("INSERT INTO T_KEIYAKU (KEIYAKU_ID, KY_SEQ, BUKKEN_ID, ROOM_ID, KYS_ID, KEIYAKU_DATE, KEIYAKU_KIKAN_FROM, KEIYAKU_KIKAN_TO, KEIYAKU_STATUS, DFG, UPDATETIME) " &
                     "VALUES (@I, 1, @I, 1, @I, '2026-03-20', '2026-04-01', '2028-03-31', 2, 0, GETDATE())", "@I", b.Id)
        Next
    End Sub

    <Fact>
    Public Sub Property_FindsByNameAndWritesThePickIntoTheLabelScreen()
        ' Seeds 7101 検索ハイツ北 and 7102 検索ハイツ南, both of which the search text matches.
        Seed(7101, "検索ハイツ北", "検索ハイツ南", "検索借主北", "検索借主南")
        Dim menu = Session.LoginAsAdmin()
        Ui.Click(menu.btnAtena)
        Dim atena = Ui.WaitForm(Of frmAtena)()
        Ui.Click(atena.btnBukkenkensaku)
        Dim picker = Ui.WaitForm(Of frmBukken_kensaku)()
        Assert.False(Ui.Get(Function() atena.Enabled))
        Ui.SetText(picker.txtBUKKEN_MEI, "検索ハイツ")
        Ui.Click(picker.btnSearch)
        ' The names are compared without sorting, so the grid must list 北 before 南.
        Assert.Equal({"検索ハイツ北", "検索ハイツ南"}, Column(picker.dgvBukkenList, "colBUKKEN_MEI").ToArray())
        PickRow(picker.dgvBukkenList, "colBUKKEN_MEI", "検索ハイツ南")
        ' Waits for the picker to close and the label screen to take input again before reading
        ' its fields.
        WaitPicked(Of frmBukken_kensaku)(atena)
        Assert.Equal("7102", Ui.Get(Function() atena.txtBUKKEN_NO.Text))
        Assert.Equal("検索ハイツ南", Ui.Get(Function() atena.txtBUKKEN_MEI.Text))
        Ui.CloseAll()
    End Sub

    ''' <summary>Opens 自社支払登録 (menu → 自社支払一覧 → 登録).</summary>
    Private Shared Function OpenPayEntry(menu As frmMenu) As frmJishashiharaiEnt
        Ui.Click(menu.btnJishashiharaiList)
        Dim list = Ui.WaitForm(Of frmJishashiharaiList)()
        Sk.AnswerIfShown()
        Ui.Click(list.btnIns)
        Return Ui.WaitForm(Of frmJishashiharaiEnt)()
    End Function

    <Fact>
    Public Sub Contract_FindsByPropertyAndWritesThePickIntoThePaymentEntry()
        Seed(7111, "契約検索荘東", "契約検索荘西", "契約借主東", "契約借主西")
        Dim menu = Session.LoginAsAdmin()
        Dim pay = OpenPayEntry(menu)
        ' The tenant option is checked before the contract picker opens, and the payee is then
        ' expected to be the contract's tenant.
        Ui.Do(Sub() pay.optKys.Checked = True)
        Ui.Click(pay.btnKeiyaku)
        Dim picker = Ui.WaitForm(Of frmKeiyaku_kensaku)()
        Assert.False(Ui.Get(Function() pay.Enabled))
        Ui.SetText(picker.txtBUKKEN_MEI, "契約検索荘")
        Ui.Click(picker.btnSearch)
        Assert.Equal({"契約借主東", "契約借主西"}, Column(picker.dgvKeiyakuList, "colKYS_MEI").ToArray())
        PickRow(picker.dgvKeiyakuList, "colKYS_MEI", "契約借主西")
        WaitPicked(Of frmKeiyaku_kensaku)(pay)
        ' Picking 契約借主西 chooses Seed's second set, so contract, property number and payee are all
        ' 7112. The room is 101, the only room with a contract.
        Assert.Equal("7112", Ui.Get(Function() pay.txtKEIYAKU_ID.Text))
        Assert.Equal("7112", Ui.Get(Function() pay.txtBUKKEN_NO.Text))
        Assert.Equal("契約検索荘西", Ui.Get(Function() pay.lblBUKKEN_MEI.Text))
        Assert.Equal("101", Ui.Get(Function() pay.txtROOM_NO.Text))
        Assert.Equal("7112", Ui.Get(Function() pay.txtPAYEE_ID.Text))
        Assert.Equal("契約借主西", Ui.Get(Function() pay.lblPAYEE_MEI.Text))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub Vendor_FindsByNameAndWritesThePickIntoThePaymentEntry()
        ' Two names contain 検索 and 別名工務店 does not.
        For Each g In {({"7121", "検索設備工業"}), ({"7122", "検索清掃サービス"}), ({"7123", "別名工務店"})}
            Db.Table("INSERT INTO M_KANREN_GYS (KANREN_GYS_ID, KANREN_GYS_MEI, KANREN_GYS_MEI_KANA, DFG, UPDATETIME) VALUES (@I, @M, N'ｷﾞｮｳｼｬ', 0, GETDATE())",
                     "@I", CInt(g(0)), "@M", g(1))
        Next
        Dim menu = Session.LoginAsAdmin()
        Dim pay = OpenPayEntry(menu)
        ' The vendor option is checked before the payee button is clicked, which is expected to
        ' open the vendor search 業者検索.
        Ui.Do(Sub() pay.optGyosha.Checked = True)
        Ui.Click(pay.btnPayee)
        Dim picker = Ui.WaitForm(Of frmGyousha)()
        Assert.Equal("業者検索", Ui.Get(Function() picker.Text))
        Assert.False(Ui.Get(Function() pay.Enabled))
        Ui.SetText(picker.txtKANREN_GYS_MEI, "検索")
        Ui.Click(picker.btnSearch)
        ' The ids are not sorted, so the vendors must be listed as 7121 then 7122.
        Assert.Equal({"7121", "7122"}, Column(picker.dgvGyoushaList, "colKANREN_GYS_ID").ToArray())
        PickRow(picker.dgvGyoushaList, "colKANREN_GYS_ID", "7122")
        WaitPicked(Of frmGyousha)(pay)
        Assert.Equal("7122", Ui.Get(Function() pay.txtPAYEE_ID.Text))
        Assert.Equal("検索清掃サービス", Ui.Get(Function() pay.lblPAYEE_MEI.Text))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub Tenant_FindsByNameAndWritesThePickIntoTheContractEntry()
        ' Seeds tenants 7131 and 7132, whose names both contain 借主検索.
        Seed(7131, "借主検索荘A", "借主検索荘B", "借主検索一郎", "借主検索二郎")
        Dim menu = Session.LoginAsAdmin()
        Ui.Click(menu.btnKeiyakuList)
        Dim list = Ui.WaitForm(Of frmKeiyakuList)()
        Sk.AnswerIfShown()
        Ui.Click(list.btnKeiyakuIns)
        Dim ent = Ui.WaitForm(Of frmKeiyakuEnt)()
        Ui.Click(ent.btnKys)
        Dim picker = Ui.WaitForm(Of frmKYSList)()
        Assert.Equal("契約者検索", Ui.Get(Function() picker.Text))
        Assert.False(Ui.Get(Function() ent.Enabled))
        Ui.SetText(picker.txtKYS_MEI, "借主検索")
        Ui.Click(picker.btnSearch)
        ' The ids are not sorted, so the tenants must appear in id order.
        Assert.Equal({"7131", "7132"}, Column(picker.dgvKYSList, "colKYS_ID").ToArray())
        PickRow(picker.dgvKYSList, "colKYS_ID", "7132")
        WaitPicked(Of frmKYSList)(ent)
        Assert.Equal("7132", Ui.Get(Function() ent.txtKys_id.Text))
        Assert.Equal("借主検索二郎", Ui.Get(Function() ent.lblKys_mei.Text))
        Ui.CloseAll()
    End Sub

End Class
