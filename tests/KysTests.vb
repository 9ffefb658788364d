''' <summary>Tenants (契約者) with their accounts, aliases and contacts, and their guarantors.</summary>
<Collection("REMS")>
Public Class KysTests

    Private Shared Function OpenList() As frmKYSList
        Dim menu = Session.LoginAsAdmin()
        Ui.Click(menu.btnKYSList)
        ' With no live tenant (DFG = 0) in the table, opening the list raises a message that has
        ' to be answered before the list form can be waited for. The count comes back boxed, so
        ' Equals(0) matches only when it is an Integer zero.
        If Db.Scalar("SELECT COUNT(*) FROM M_KYS WHERE DFG = 0").Equals(0) Then Ui.Answer()
        Return Ui.WaitForm(Of frmKYSList)()
    End Function

    ''' <summary>Opens 登録 and types a tenant's name; the kana comes from the name.</summary>
    Private Shared Function NewTenant(list As frmKYSList, name As String) As frmKYSEnt
        Ui.Click(list.btnIns)
        Dim f = Ui.WaitForm(Of frmKYSEnt)()
        ' The individual (個人) option is set before the name is typed, and every tenant in these
        ' tests is made this way.
        Ui.Do(Sub() f.optKojin.Checked = True)
        ' The name is typed and focus then moves to the first phone field, which is where the
        ' callers carry on.
        Type(f.txtKYS_MEI, name, f.txtTEL1)
        Return f
    End Function

    Private Shared Function Execute(btn As Button) As String
        ' Returns the message text of the save. Some callers check that it ends with the
        ' completion phrase, and others ignore it.
        Return Grid16.Execute(btn)
    End Function

    ''' <summary>
    ''' Registers one tenant with contact, account and alias data and a second tenant with only a
    ''' name. It then checks the stored rows, updates the second tenant, exports the list and
    ''' deletes the first.
    ''' </summary>
    <Fact>
    Public Sub Tenants_RegisterWithAccountsUpdateDeleteCsv()
        Dim list = OpenList()

        Dim f = NewTenant(list, "鈴木一郎")
        ' Spaces are removed before comparing, so the kana matches whether or not the screen puts
        ' a space between family and given name.
        Assert.Equal("ｽｽﾞｷｲﾁﾛｳ", Ui.Get(Function() f.txtKYS_MEI_KANA.Text).Replace(" ", ""))
        Type(f.txtTEL1, "03-1111-2222", f.txtMAIL)
        Type(f.txtMAIL, "suzuki@example.jp", f.txtKYS_MEI)
        ' The account fields are on their own tab, so that tab is selected before any of them are
        ' typed.
        Ui.Do(Sub() f.tabMain.SelectedTab = f.tabKouza)
        Type(f.txtBANK_CD_F, "1", f.txtBRANCH_CD_F)
        Type(f.txtBRANCH_CD_F, "1", f.txtKOUZA_NO_F)
        Ui.Do(Sub() f.cmbKouzaKIND_F.SelectedIndex = 1)
        Type(f.txtKOUZA_NO_F, "7654321", f.txtKOUZA_MEIGI_F)
        Type(f.txtKOUZA_MEIGI_F, "鈴木一郎", f.txtKOUZA_BIKO_F)
        Ui.Do(Sub() f.txtKOUZA_MEIGI_KANA_F.Text = "ｽｽﾞｷ ｲﾁﾛｳ")
        ' Copying to the refund side also fills the refund bank-name label from the copied bank
        ' code. The assert shows that the lookup ran.
        Ui.Click(f.btnCopyToRefund)
        Assert.Equal("みずほ銀行", Ui.Get(Function() f.lblBANK_MEI_R.Text))
        TypeCell(f.dgvKYSShougouList, 0, 0, "ｽｽﾞｷｼﾖｳﾃﾝ")
        Assert.EndsWith("の処理が完了しました。", Execute(f.btnExc))

        f = NewTenant(list, "高橋次郎")
        Execute(f.btnExc)

        ' The tenant's ID is looked up by name among live rows, and every later query for this
        ' tenant uses it.
        Dim id = CInt(Db.Scalar("SELECT KYS_ID FROM M_KYS WHERE KYS_MEI = @M AND DFG = 0", "@M", "鈴木一郎"))
        Assert.Equal("03-1111-2222", CStr(Db.Scalar("SELECT TEL1 FROM M_KYS WHERE KYS_ID = @ID", "@ID", id)))
        Dim kouza = Db.Table("SELECT KYS_KOUZA_KBN, BANK_CD, BRANCH_CD, KOUZA_NO FROM M_KYS_KOUZA WHERE KYS_ID = @ID ORDER BY KYS_KOUZA_KBN", "@ID", id)
        ' Two account rows are expected, one per KYS_KOUZA_KBN: the typed one and its refund copy.
        ' In that order, the second row must carry the typed account number.
        Assert.Equal(2, kouza.Rows.Count)
        Assert.Equal("7654321", Convert.ToString(kouza.Rows(1)("KOUZA_NO")))
        Assert.Equal("ｽｽﾞｷｼﾖｳﾃﾝ", CStr(Db.Scalar("SELECT SHOUGOU_MEI_KANA FROM M_KYS_SHOUGOU WHERE KYS_ID = @ID", "@ID", id)))
        ' The list searches again after a save, so both new names are in its grid.
        Assert.Contains("鈴木一郎", Column(list.dgvKYSList, "colKYS_MEI"))
        Assert.Contains("高橋次郎", Column(list.dgvKYSList, "colKYS_MEI"))

        ' 修正
        Ui.Do(Sub() SelectRow(list.dgvKYSList, RowOf(list.dgvKYSList, "colKYS_MEI", "高橋次郎")))
        Ui.Click(list.btnUpd)
        f = Ui.WaitForm(Of frmKYSEnt)()
        Type(f.txtMOBILE1, "090-1234-5678", f.txtKYS_MEI)
        Execute(f.btnExc)
        ' This query filters on the name only, not on DFG.
        Assert.Equal("090-1234-5678", CStr(Db.Scalar("SELECT MOBILE1 FROM M_KYS WHERE KYS_MEI = @M", "@M", "高橋次郎")))

        Dim lines = Csv(list.btnCsv, "tenants")
        ' The CSV holds one header line plus one line per grid row.
        Assert.Equal(Column(list.dgvKYSList, "colKYS_MEI").Count + 1, lines.Length)
        Assert.Contains(lines, Function(l) l.Contains("鈴木一郎"))

        ' 削除
        Ui.Do(Sub() SelectRow(list.dgvKYSList, RowOf(list.dgvKYSList, "colKYS_MEI", "鈴木一郎")))
        ' Deleting opens the entry screen, and its execute button confirms the deletion. The grid
        ' must then drop the name and keep the other tenant.
        Ui.Click(list.btnDel)
        f = Ui.WaitForm(Of frmKYSEnt)()
        Execute(f.btnExc)
        Assert.DoesNotContain("鈴木一郎", Column(list.dgvKYSList, "colKYS_MEI"))
        Assert.Contains("高橋次郎", Column(list.dgvKYSList, "colKYS_MEI"))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub Guarantors_RegisterUpdateDelete()
        Dim list = OpenList()
        Dim f = NewTenant(list, "伊藤三郎")
        Execute(f.btnExc)
        ' A search is run so that the new tenant shows in the grid before its row is selected.
        Ui.Click(list.btnSearch)
        Ui.Do(Sub() SelectRow(list.dgvKYSList, RowOf(list.dgvKYSList, "colKYS_MEI", "伊藤三郎")))
        Ui.Click(list.btnUpd)
        f = Ui.WaitForm(Of frmKYSEnt)()
        ' Guarantors are edited from their own tab of the tenant's entry screen.
        Ui.Do(Sub() f.tabMain.SelectedTab = f.tabHosho)

        For Each name In {"伊藤花子", "伊藤四郎"}
            Press(f.btnIns_Hosho)
            Dim h = Ui.WaitForm(Of frmKYSHoshoEnt)()
            Type(h.txtHOSHO_MEI, name, h.txtRELATION)
            Type(h.txtRELATION, "親族", h.txtTEL1)
            Assert.EndsWith("の処理が完了しました。", Execute(h.btnExc))
        Next
        ' The names are sorted ordinally before comparing, so the order of the grid rows does not
        ' matter.
        Assert.Equal({"伊藤四郎", "伊藤花子"}, Column(f.dgvKYSHoshoList, "colHOSHO_MEI").OrderBy(Function(s) s, StringComparer.Ordinal).ToArray())

        Ui.Do(Sub() SelectRow(f.dgvKYSHoshoList, RowOf(f.dgvKYSHoshoList, "colHOSHO_MEI", "伊藤花子")))
        Press(f.btnUpd_Hosho)
        Dim u = Ui.WaitForm(Of frmKYSHoshoEnt)()
        Type(u.txtTEL1, "06-1234-5678", u.txtHOSHO_MEI)
        Execute(u.btnExc)
        Assert.Equal("06-1234-5678", CStr(Db.Scalar("SELECT TEL1 FROM M_KYS_HOSHO WHERE HOSHO_MEI = @M", "@M", "伊藤花子")))

        Ui.Do(Sub() SelectRow(f.dgvKYSHoshoList, RowOf(f.dgvKYSHoshoList, "colHOSHO_MEI", "伊藤四郎")))
        Press(f.btnDel_Hosho)
        Dim d = Ui.WaitForm(Of frmKYSHoshoEnt)()
        Execute(d.btnExc)
        Assert.Equal({"伊藤花子"}, Column(f.dgvKYSHoshoList, "colHOSHO_MEI").ToArray())
        ' This counts live guarantor rows across the whole table, so it holds only when no other
        ' test leaves a live guarantor behind.
        Assert.Equal(1, CInt(Db.Scalar("SELECT COUNT(*) FROM M_KYS_HOSHO WHERE DFG = 0")))
        Ui.CloseAll()
    End Sub

    ''' <summary>A wrong telephone number, mobile number, mail address or postcode is refused with the program's message.</summary>
    <Fact>
    Public Sub Contacts_WrongTelMobileMailPostcode_AreRefused()
        Dim list = OpenList()
        Dim f = NewTenant(list, "渡辺五郎")

        ' Each wrong value is checked when focus leaves the field. The field is then cleared so
        ' that the same message does not fire again on the next focus change.
        Ui.SetText(f.txtTEL1, "3-1111")
        Ui.Act(Sub() f.txtMAIL.Focus())
        Assert.Equal("TEL1は形式に沿った値を入力してください。", Ui.Answer())
        Type(f.txtTEL1, "", f.txtMOBILE1)

        ' A landline-shaped number is refused in the mobile field.
        Ui.SetText(f.txtMOBILE1, "03-1234-5678")
        Ui.Act(Sub() f.txtMAIL.Focus())
        Assert.Equal("携帯1は形式に沿った値を入力してください。", Ui.Answer())
        Type(f.txtMOBILE1, "", f.txtMAIL)

        Ui.SetText(f.txtMAIL, "watanabe@")
        Ui.Act(Sub() f.txtKYS_MEI.Focus())
        Assert.Equal("メールは形式に沿った値を入力してください。", Ui.Answer())
        Type(f.txtMAIL, "", f.txtPOST_CD)

        Ui.SetText(f.txtPOST_CD, "999-9999")
        Ui.Act(Sub() f.txtKYS_MEI.Focus())
        Assert.Equal("999-9999は郵便番号マスタに登録されていません。", Ui.Answer())
        ' A postcode that is in the master is accepted, and the address field is filled from it.
        Type(f.txtPOST_CD, "100-0005", f.txtKYS_MEI)
        Assert.Equal("東京都千代田区", Ui.Get(Function() f.txtADDR1.Text))
        Ui.CloseAll()
    End Sub

End Class
