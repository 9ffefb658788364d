Imports System.Reflection

''' <summary>J71: the lookups find records by their fields and write the pick back into the screen that opened them.</summary>
<Collection("REMS")>
Public Class LookupTests

    ''' <summary>A double-click on a grid row, as the mouse gives it (the grid's DoubleClick event).</summary>
    Private Shared Sub DoubleClickRow(grid As DataGridView, column As String, value As String)
        Ui.Do(Sub()
                  Dim row = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(column).Value) = value)
                  grid.CurrentCell = row.Cells(column)
                  row.Selected = True
              End Sub)
        Dim raise = GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance)
        Ui.Act(Sub() raise.Invoke(grid, {EventArgs.Empty}))
    End Sub

    Private Shared Function Column(grid As DataGridView, name As String) As List(Of String)
        Return Ui.Get(Function() grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(name).Value)).ToList())
    End Function

    <Fact>
    Public Sub J71_Postal_FindsByCityAndWritesTheAddressIntoTheSettings()
        Dim menu = Session.LoginAsAdmin()
        Ui.Click(menu.btnKanrizyoho)
        Dim settings = Ui.WaitForm(Of frmKanrizyoho)()
        Ui.Click(settings.btnPostal)
        Dim postal = Ui.WaitForm(Of frmPostal)()
        Assert.False(Ui.Get(Function() settings.Enabled))
        Assert.True(Column(postal.dgvPostalList, "colPOST_CD").Count >= 2)
        Ui.SetText(postal.txtCITY, "中央区")
        Ui.Click(postal.btnSearch)
        Assert.Equal({"104-0061"}, Column(postal.dgvPostalList, "colPOST_CD").ToArray())
        DoubleClickRow(postal.dgvPostalList, "colPOST_CD", "104-0061")
        Ui.WaitForm(Of frmKanrizyoho)()
        Assert.DoesNotContain(Ui.OpenForms(), Function(f) TypeOf f Is frmPostal AndAlso Ui.Get(Function() f.Visible))
        Assert.True(Ui.Get(Function() settings.Enabled))
        Assert.Equal("104-0061", Ui.Get(Function() settings.txtPOST_CD.Text))
        Assert.Equal("東京都中央区", Ui.Get(Function() settings.txtADDR1.Text))
        Assert.Equal("銀座", Ui.Get(Function() settings.txtADDR2.Text))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub J71_UserPicker_FindsByNameAndWritesThePickIntoTheUserList()
        For Each u In {({"u71a", "佐藤 一郎", "ｻﾄｳ ｲﾁﾛｳ"}), ({"u71b", "佐藤 二郎", "ｻﾄｳ ｼﾞﾛｳ"}), ({"u71c", "田中 三郎", "ﾀﾅｶ ｻﾌﾞﾛｳ"})}
            Db.Table("INSERT INTO M_USER (USER_ID, USER_MEI, USER_MEI_KANA, INIT_PASSWD, ROLE_ID, DFG, UPDATEID, UPDATETIME) VALUES (@I, @M, @K, 'x', '1', 0, 'test', SYSDATETIME())",
                     "@I", u(0), "@M", u(1), "@K", u(2))
        Next
        Dim menu = Session.LoginAsAdmin()
        Ui.Click(menu.btnUser)
        Dim list = Ui.WaitForm(Of frmUser)()
        Ui.Click(list.btnUserKensaku)
        Dim picker = Ui.OpenForms().OfType(Of frmUser).Last()
        Assert.NotSame(list, picker)
        Assert.Equal("担当者検索", Ui.Get(Function() picker.Text))
        Ui.SetText(picker.txtUSER_MEI, "佐藤")
        Ui.Click(picker.btnSearch)
        Assert.Equal({"u71a", "u71b"}, Column(picker.dgvUserList, "colUSER_ID").OrderBy(Function(x) x).ToArray())
        DoubleClickRow(picker.dgvUserList, "colUSER_ID", "u71b")
        Ui.WaitForm(Of frmUser)()
        Assert.Equal("u71b", Ui.Get(Function() list.txtUSER_ID.Text))
        Assert.Equal("佐藤 二郎", Ui.Get(Function() list.txtUSER_MEI.Text))
        Assert.Equal({"u71b"}, Column(list.dgvUserList, "colUSER_ID").ToArray())
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub J71_Financial_FindsByBankNameAndWritesTheBranchIntoTheAccountRow()
        Dim menu = Session.LoginAsAdmin()
        Ui.Click(menu.btnKanrizyoho)
        Dim settings = Ui.WaitForm(Of frmKanrizyoho)()
        Ui.Do(Sub() settings.tabMain.SelectedTab = settings.tabYachin)
        Dim searchColumn = Ui.Get(Function() settings.colBank_Search.Index)
        Ui.Do(Sub() settings.dgvBankList.CurrentCell = settings.dgvBankList.Rows(0).Cells(searchColumn))
        Dim raise = GetType(DataGridView).GetMethod("OnCellContentClick", BindingFlags.NonPublic Or BindingFlags.Instance)
        Ui.Act(Sub() raise.Invoke(settings.dgvBankList, {New DataGridViewCellEventArgs(searchColumn, 0)}))
        Dim bank = Ui.WaitForm(Of frmFinancial)()
        Ui.SetText(bank.txtBANK_MEI, "三菱")
        Ui.Click(bank.btnSearch)
        Assert.Equal({"三菱UFJ銀行"}, Column(bank.dgvBankList, "colBANK_MEI").ToArray())
        DoubleClickRow(bank.dgvBankList, "colBANK_MEI", "三菱UFJ銀行")
        Ui.WaitForm(Of frmKanrizyoho)()
        Assert.True(Ui.Get(Function() settings.Enabled))
        Assert.Equal("三菱UFJ銀行", Ui.Get(Function() CStr(settings.dgvBankList.Rows(0).Cells("colBANK_MEI").Value)))
        Assert.Equal("本店", Ui.Get(Function() CStr(settings.dgvBankList.Rows(0).Cells("colBRANCH_MEI").Value)))
        Assert.Equal("5", Ui.Get(Function() CStr(settings.dgvBankList.Rows(0).Cells("colBANK_CD").Value)))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub J71_Transfer_FindsByNameAndWritesTheContractIntoTheDebitFileScreen()
        For Each f In {({"771", "北洋口座振替", "7710000001"}), ({"772", "北陸口座振替", "7720000002"}), ({"773", "南都口座振替", "7730000003"})}
            Db.Table("INSERT INTO M_FURIKAE_INFO (FURIKAE_INFO_ID, FURIKAE_INFO_MEI, ITKS_CD, DFG, UPDATEID, UPDATETIME) VALUES (@I, @M, @C, 0, 'test', SYSDATETIME())",
                     "@I", CInt(f(0)), "@M", f(1), "@C", f(2))
        Next
        Dim menu = Session.LoginAsAdmin()
        Ui.Click(menu.btnCsvMake)
        Dim csv = Ui.WaitForm(Of frmCsvMake)()
        Ui.Click(csv.btnKoza)
        Dim picker = Ui.WaitForm(Of frmTransfer_kensaku)()
        Assert.False(Ui.Get(Function() csv.Enabled))
        Ui.SetText(picker.txtFURIKAE_INFO_MEI, "北")
        Ui.Click(picker.btnSearch)
        Assert.Equal({"771", "772"}, Column(picker.dgvFurikaeList, "colFURIKAE_INFO_ID").OrderBy(Function(x) x).ToArray())
        DoubleClickRow(picker.dgvFurikaeList, "colFURIKAE_INFO_ID", "772")
        Ui.WaitForm(Of frmCsvMake)()
        Assert.True(Ui.Get(Function() csv.Enabled))
        Assert.Equal("772", Ui.Get(Function() csv.txtFURIKAE_INFO_ID.Text))
        Assert.Equal("北陸口座振替", Ui.Get(Function() csv.lblFURIKAE_INFO_MEI.Text))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub J71_GuaranteeCompany_FindsByNameAndWritesThePickIntoTheContractList()
        For Each g In {({"781", "全国保証サービス", "ｾﾞﾝｺｸﾎｼｮｳ"}), ({"782", "全日本家賃保証", "ｾﾞﾝﾆﾎﾝﾔﾁﾝﾎｼｮｳ"}), ({"783", "日本賃貸保証", "ﾆﾎﾝﾁﾝﾀｲﾎｼｮｳ"})}
            Db.Table("INSERT INTO M_HOSHO_GYS (HOSHO_GYS_ID, HOSHO_GYS_MEI, HOSHO_GYS_MEI_KANA, DFG, UPDATEID, UPDATETIME) VALUES (@I, @M, @K, 0, 'test', SYSDATETIME())",
                     "@I", CInt(g(0)), "@M", g(1), "@K", g(2))
        Next
        Dim menu = Session.LoginAsAdmin()
        Ui.Click(menu.btnKeiyakuList)
        Dim list = Ui.WaitForm(Of frmKeiyakuList)()
        Do While Ui.OpenForms().Any(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso Ui.Get(Function() f.Visible))
            Ui.Answer()
        Loop
        Ui.Click(list.btnHosyo_Gys_Kensaku)
        Dim picker = Ui.WaitForm(Of frmHoshokaish_kensaku)()
        Ui.SetText(picker.txtHOSHO_GYS_MEI, "全")
        Ui.Click(picker.btnSearch)
        Assert.Equal({"781", "782"}, Column(picker.dgvHoshoGysList, "colHOSHO_GYS_ID").OrderBy(Function(x) x).ToArray())
        DoubleClickRow(picker.dgvHoshoGysList, "colHOSHO_GYS_ID", "781")
        Ui.WaitForm(Of frmKeiyakuList)()
        Assert.True(Ui.Get(Function() list.Enabled))
        Assert.Equal("781", Ui.Get(Function() list.txtHosyoGaisya.Text))
        Assert.Equal("全国保証サービス", Ui.Get(Function() list.lblHosyoGaisyaMei.Text))
        Ui.CloseAll()
    End Sub

End Class
