''' <summary>Guarantee companies (保証会社).</summary>
<Collection("REMS")>
Public Class HoshoGysTests

    Private Shared Function Execute(btn As Button) As String
        Return Grid16.Execute(btn)
    End Function

    <Fact>
    Public Sub GuaranteeCompanies_RegisterUpdateDeleteCsv()
        Dim menu = Session.LoginAsAdmin()
        Ui.Click(menu.btnHoshoGYS)
        ' The extra Ui.Answer step runs only when no guarantee company has DFG = 0, before the
        ' list form is awaited.
        If Db.Scalar("SELECT COUNT(*) FROM M_HOSHO_GYS WHERE DFG = 0").Equals(0) Then Ui.Answer()
        Dim list = Ui.WaitForm(Of frmHoshoGYS)()

        For Each name In {"日本保証", "全国保証"}
            Ui.Click(list.btnIns)
            Dim f = Ui.WaitForm(Of frmHoshoGYSEnt)()
            Type(f.txtHOSHO_GYS_MEI, name, f.txtTEL1)
            Assert.NotEqual("", Ui.Get(Function() f.txtHOSHO_GYS_MEI_KANA.Text))
            ' Entering postal code 100-0005 is what the assertion below relies on, ADDR1 reading
            ' 東京都千代田区.
            Type(f.txtPOST_CD, "100-0005", f.txtTEL1)
            Assert.EndsWith("の処理が完了しました。", Execute(f.btnExc))
        Next
        Assert.Equal("東京都千代田区", CStr(Db.Scalar("SELECT ADDR1 FROM M_HOSHO_GYS WHERE HOSHO_GYS_MEI = @M", "@M", "日本保証")))
        Ui.Click(list.btnSearch)
        Assert.Equal({"全国保証", "日本保証"}, Column(list.dgvHoshoGYSList, "colHOSHO_GYS_MEI").OrderBy(Function(s) s, StringComparer.Ordinal).ToArray())

        Ui.Do(Sub() SelectRow(list.dgvHoshoGYSList, RowOf(list.dgvHoshoGYSList, "colHOSHO_GYS_MEI", "全国保証")))
        Ui.Click(list.btnUpd)
        Dim u = Ui.WaitForm(Of frmHoshoGYSEnt)()
        ' The TEL is typed and focus goes to the name field; the stored TEL1 must then be the new
        ' number.
        Type(u.txtTEL1, "03-5555-6666", u.txtHOSHO_GYS_MEI)
        Execute(u.btnExc)
        Assert.Equal("03-5555-6666", CStr(Db.Scalar("SELECT TEL1 FROM M_HOSHO_GYS WHERE HOSHO_GYS_MEI = @M", "@M", "全国保証")))

        ' The export for the two companies has three lines.
        Assert.Equal(3, Csv(list.btnCsv, "hosho").Length)

        Ui.Do(Sub() SelectRow(list.dgvHoshoGYSList, RowOf(list.dgvHoshoGYSList, "colHOSHO_GYS_MEI", "日本保証")))
        Ui.Click(list.btnDel)
        Dim d = Ui.WaitForm(Of frmHoshoGYSEnt)()
        Execute(d.btnExc)
        ' After deleting 日本保証 the list must hold exactly 全国保証.
        Assert.Equal({"全国保証"}, Column(list.dgvHoshoGYSList, "colHOSHO_GYS_MEI").ToArray())
        Ui.CloseAll()
    End Sub

End Class
