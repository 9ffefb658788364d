''' <summary>Related vendors (関連業者) and their bank accounts.</summary>
<Collection("REMS")>
Public Class GyoushaTests

    ''' <summary>
    ''' Delegates to Grid16.Execute and returns its message text, which the loop checks for the
    ''' completion suffix.
    ''' </summary>
    Private Shared Function Execute(btn As Button) As String
        Return Grid16.Execute(btn)
    End Function

    <Fact>
    Public Sub Vendors_RegisterWithAccountUpdateDeleteCsv()
        Dim menu = Session.LoginAsAdmin()
        Ui.Click(menu.btnGyousha)
        ' The extra Ui.Answer step is taken only when no vendor has DFG = 0, before the list form
        ' is awaited.
        If Db.Scalar("SELECT COUNT(*) FROM M_KANREN_GYS WHERE DFG = 0").Equals(0) Then Ui.Answer()
        Dim list = Ui.WaitForm(Of frmGyousha)()

        ' Both vendors are registered the same way; only 山本工務店 also gets a bank account, so the
        ' account assertions below apply to it alone.
        For Each name In {"山本工務店", "中村設備"}
            Ui.Click(list.btnIns)
            Dim f = Ui.WaitForm(Of frmGyoushaEnt)()
            Type(f.txtKANREN_GYS_MEI, name, f.txtTEL1)
            ' After the name is typed and focus moves on, the kana field must no longer be empty.
            Assert.NotEqual("", Ui.Get(Function() f.txtKANREN_GYS_MEI_KANA.Text))
            If name = "山本工務店" Then
                Ui.Do(Sub() f.tabMain.SelectedTab = f.tabKouza)
                Ky.TypeCell(f.dgvKouzaList, 0, "colKOUZA_KIND", 2)     ' 当座, picked in the new row
                ' The bank search button in account row 0 opens frmFinancial. Double-clicking the
                ' 三菱UFJ銀行 row is what later stores BANK_CD 5.
                ClickCell(f.dgvKouzaList, "colBank_Search", 0)
                Dim fin = Ui.WaitForm(Of frmFinancial)()
                DoubleClickRow(fin.dgvBankList, RowOf(fin.dgvBankList, "colBANK_MEI", "三菱UFJ銀行"))
                Ky.TypeCell(f.dgvKouzaList, 0, "colKOUZA_NO", "2345678")
                Ky.TypeCell(f.dgvKouzaList, 0, "colKOUZA_MEIGI", name)
                Ky.TypeCell(f.dgvKouzaList, 0, "colKOUZAMEIGI_KANA", "ﾔﾏﾓﾄｺｳﾑﾃﾝ")
            End If
            Assert.EndsWith("の処理が完了しました。", Execute(f.btnExc))
        Next

        ' The vendor ID is looked up by name among active rows (DFG = 0), and both account queries
        ' use it.
        Dim id = CInt(Db.Scalar("SELECT KANREN_GYS_ID FROM M_KANREN_GYS WHERE KANREN_GYS_MEI = @M AND DFG = 0", "@M", "山本工務店"))
        Assert.Equal(5, CInt(Db.Scalar("SELECT BANK_CD FROM M_KANREN_GYS_KOUZA WHERE KANREN_GYS_ID = @ID", "@ID", id)))
        Assert.Equal(2, CInt(Db.Scalar("SELECT KOUZA_KIND FROM M_KANREN_GYS_KOUZA WHERE KANREN_GYS_ID = @ID", "@ID", id)))
        Ui.Click(list.btnSearch)
        ' Names are sorted ordinally, so the check does not depend on the grid's own row order.
        Assert.Equal({"中村設備", "山本工務店"}, Column(list.dgvGyoushaList, "colKANREN_GYS_MEI").OrderBy(Function(s) s, StringComparer.Ordinal).ToArray())

        ' a vendor without priority TEL/mail kinds (the combos show nothing selected) is saved too
        Db.Execute("UPDATE M_KANREN_GYS SET P_TEL_KBN = NULL, P_MAIL_KBN = NULL WHERE KANREN_GYS_ID = @ID", "@ID", id)
        ' 更新: the person in charge, and 口座種別 picked in the account row it shows (当座 → 貯蓄)
        Ui.Do(Sub() SelectRow(list.dgvGyoushaList, RowOf(list.dgvGyoushaList, "colKANREN_GYS_MEI", "山本工務店")))
        Ui.Click(list.btnUpd)
        Dim u = Ui.WaitForm(Of frmGyoushaEnt)()
        Type(u.txtTANTO_MEI, "山本", u.txtTEL1)
        Ui.Do(Sub() u.tabMain.SelectedTab = u.tabKouza)
        ' The update form must reload the account kind as 当座 before it is changed to value 4.
        Assert.Equal("当座", Ui.Get(Function() CStr(u.dgvKouzaList.Rows(0).Cells("colKOUZA_KIND").FormattedValue)))
        Ky.TypeCell(u.dgvKouzaList, 0, "colKOUZA_KIND", 4)
        Execute(u.btnExc)
        Assert.Equal("山本", CStr(Db.Scalar("SELECT TANTO_MEI FROM M_KANREN_GYS WHERE KANREN_GYS_MEI = @M", "@M", "山本工務店")))
        Assert.Equal(4, CInt(Db.Scalar("SELECT KOUZA_KIND FROM M_KANREN_GYS_KOUZA WHERE KANREN_GYS_ID = @ID", "@ID", id)))
        ' The priority TEL kind was nulled before the update and is still NULL after saving, so
        ' the update stored no value of its own.
        Assert.True(IsDBNull(Db.Scalar("SELECT P_TEL_KBN FROM M_KANREN_GYS WHERE KANREN_GYS_ID = @ID", "@ID", id)))

        Dim lines = Csv(list.btnCsv, "vendors")   ' no header line (OutPutCsv called with False)
        ' Two lines for two vendors.
        Assert.Equal(2, lines.Length)
        Assert.Contains(lines, Function(l) l.Contains("山本工務店"))

        Ui.Do(Sub() SelectRow(list.dgvGyoushaList, RowOf(list.dgvGyoushaList, "colKANREN_GYS_MEI", "山本工務店")))
        ' Deleting goes through the same entry form, and its execute button completes the delete.
        ' Afterwards only 中村設備 remains listed.
        Ui.Click(list.btnDel)
        Dim d = Ui.WaitForm(Of frmGyoushaEnt)()
        Execute(d.btnExc)
        Assert.Equal({"中村設備"}, Column(list.dgvGyoushaList, "colKANREN_GYS_MEI").ToArray())
        Ui.CloseAll()
    End Sub

End Class
