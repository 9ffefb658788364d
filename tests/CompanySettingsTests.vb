''' <summary>Company settings (frmKanrizyoho), direct-debit contracts (frmKanrizyohoFurikaeInfoEnt), transfer fees (frmKanrizyohoFurikomiEnt).</summary>
<Collection("REMS")>
Public Class CompanySettingsTests

    ''' <summary>
    ''' Each call clicks the menu button and waits for a fresh settings form, so the second call in
    ''' the save test reads values loaded back from the database rather than values left in the
    ''' controls it edited.
    ''' </summary>
    Private Shared Function OpenSettings(menu As frmMenu) As frmKanrizyoho
        Ui.Click(menu.btnKanrizyoho)
        Return Ui.WaitForm(Of frmKanrizyoho)()
    End Function

    <Fact>
    Public Sub Settings_SavedAndShownAgain()
        Dim menu = Session.LoginAsAdmin()
        Dim frm = OpenSettings(menu)
        ' The seeded company name is checked first, so the database assertions after saving can
        ' only pass if the save actually changed it.
        Assert.Equal("株式会社サンプル不動産", Ui.Get(Function() frm.txtCOMPANY_MEI.Text))
        Ui.SetText(frm.txtCOMPANY_MEI, "株式会社テスト管理")
        Ui.SetText(frm.txtTEL, "03-9999-0001")
        Ui.SetText(frm.txtCANCEL_DAYS, "45")
        ' The checkboxes are set directly on the UI thread instead of typed, because checking them
        ' needs no keystrokes.
        Ui.Do(Sub() frm.chkEMPTY_COUNT.Checked = True)
        Ui.Do(Sub() frm.chkEMPTY_COUNT_ALERT.Checked = True)
        Ui.SetText(frm.txtEMPTY_COUNT_L, "1")
        Ui.SetText(frm.txtEMPTY_COUNT_H, "3")
        ' picked in the grids: 口座種別 貯蓄 in the account row; 送金ルール 管理費 for 賃料 in a row it has,
        ' 水道代 in the new row; a 控除 振込手数料 with 外税 10% in the new row
        Ui.Do(Sub() frm.tabSub.SelectedTab = frm.tabYachin)
        ' Picking value 4 in the account row is what later shows as 貯蓄, once as KOUZA_KIND 4 in
        ' M_COMPANY_KOUZA and once as the cell's formatted text after reopening.
        Ky.TypeCell(frm.dgvBankList, 0, "colKOUZA_KIND", 4)
        ' The inner tabs are switched in order (main tab, then sub tab), so the remittance grids
        ' are shown before their cells are typed into.
        Ui.Do(Sub() frm.tabMain.SelectedTab = frm.tabBukken)
        Ui.Do(Sub() frm.tabSub2.SelectedTab = frm.tabSeikyuNyukin)
        Dim s = frm.dgvSeikyuNyukinList_Maitsuki
        ' Row 0 gets item 1004 and keeps its existing rates. Row 3 is the grid's new row, so item
        ' 1005 and its 90/3 rates make a fourth rule.
        Ky.TypeCell(s, 0, "colNYUKIN_ITEM_Maitsuki", "1004")
        Ky.TypeCell(s, 3, "colNYUKIN_ITEM_Maitsuki", "1005")
        Ky.TypeCell(s, 3, "colSOKIN_RATE_Maitsuki", "90")
        Ky.TypeCell(s, 3, "colTESURYO_RATE_Maitsuki", "3")
        Ui.Do(Sub() frm.tabSub2.SelectedTab = frm.tabKojoNyukin)
        Dim k = frm.dgvKojoNyukinList_Maitsuki
        Ky.TypeCell(k, 0, "colKOUJO_ITEM_Maitsuki", "9003")
        Ky.TypeCell(k, 0, "colKOUJO_GAKU_Maitsuki", "440")
        ' Tax kind 2 with a 10% rate on a 440 deduction is what makes the stored TAX_GAKU 44 (440
        ' × 10 / 100).
        Ky.TypeCell(k, 0, "colTAX_KBN_Maitsuki", 2)
        Ky.TypeCell(k, 0, "colTAX_RATE_Maitsuki", 10S)
        Ui.Click(frm.btnExc)
        ' Saving asks for confirmation first, then reports completion; both texts are asserted in
        ' that order.
        Assert.Equal("実行してよろしいですか？", Ui.Answer(DialogResult.Yes))
        Assert.Contains("処理が完了しました。", Ui.Answer())
        ' COMPANY_ID 1 is the single company row this form edits. EMPTY_COUNT_ALERT is read back
        ' as 1 for the ticked box.
        Dim row = Db.Table("SELECT COMPANY_MEI, TEL, CANCEL_DAYS, EMPTY_COUNT_ALERT, EMPTY_COUNT_L, EMPTY_COUNT_H FROM M_COMPANY WHERE COMPANY_ID = 1").Rows(0)
        Assert.Equal("株式会社テスト管理", row("COMPANY_MEI"))
        Assert.Equal("03-9999-0001", row("TEL"))
        Assert.Equal(45, CInt(row("CANCEL_DAYS")))
        Assert.Equal(1, CInt(row("EMPTY_COUNT_ALERT")))
        Assert.Equal(3, CInt(row("EMPTY_COUNT_H")))
        Assert.Equal(4, CInt(Db.Scalar("SELECT KOUZA_KIND FROM M_COMPANY_KOUZA WHERE COMPANY_ID = 1")))
        ' Only items whose M_NYUKIN_ITEM.SETTEI_KBN is 1 are joined in, and the rows are ordered
        ' by item. The expected array therefore runs from 1002 to 1005, with the untouched rows
        ' still at 100/5 and the new row at 90/3.
        Dim rules = Db.Table("SELECT a.NYUKIN_ITEM, a.SOKIN_RATE, a.TESURYO_RATE FROM M_SKRULE_SEIKYU_INIT a JOIN M_NYUKIN_ITEM b ON b.NYUKIN_ITEM = a.NYUKIN_ITEM WHERE b.SETTEI_KBN = 1 ORDER BY a.NYUKIN_ITEM")
        ' Each rule is flattened to "item|rate|fee", with the rates formatted with no decimals. A
        ' stored 90.00 becomes "90", so the comparison does not depend on the column's scale.
        Assert.Equal({"1002|100|5", "1003|100|5", "1004|100|5", "1005|90|3"}, rules.Rows.Cast(Of DataRow).Select(Function(r) $"{r(0)}|{CDec(r(1)):0}|{CDec(r(2)):0}").ToArray())
        Dim kojo = Db.Table("SELECT SETTEI_KBN, KOUJO_ITEM, KOUJO_GAKU, TAX_KBN, TAX_RATE, TAX_GAKU FROM M_SKRULE_KOUJO_INIT").Rows(0)
        ' Every column of the first deduction row is converted to Decimal, so one array compares
        ' SETTEI_KBN 1, item 9003, amount 440, tax kind 2, rate 10 and tax 44 together.
        Assert.Equal({1D, 9003D, 440D, 2D, 10D, 44D}, kojo.ItemArray.Select(Function(v) CDec(v)).ToArray())
        Ui.Click(frm.btnEnd)
        Ui.WaitForm(Of frmMenu)()

        frm = OpenSettings(menu)
        Assert.Equal("株式会社テスト管理", Ui.Get(Function() frm.txtCOMPANY_MEI.Text))
        Assert.Equal("45", Ui.Get(Function() frm.txtCANCEL_DAYS.Text))
        Assert.Equal("3", Ui.Get(Function() frm.txtEMPTY_COUNT_H.Text))
        Assert.True(Ui.Get(Function() frm.chkEMPTY_COUNT_ALERT.Checked))
        ' FormattedValue gives the combo column's display text, so this checks that stored kind 4
        ' is shown again as 貯蓄.
        Assert.Equal("貯蓄", Ui.Get(Function() CStr(frm.dgvBankList.Rows(0).Cells("colKOUZA_KIND").FormattedValue)))
        Ui.CloseAll()
    End Sub

    ''' <summary>
    ''' Registers one direct-debit contract through the entry form with fixed consignor data, fee
    ''' 110, debit day 27日 and tax 外税. It returns the completion message so callers can check for
    ''' the assigned ID. It waits for the settings form again before returning, so the next
    ''' registration or grid read happens on the parent.
    ''' </summary>
    Private Shared Function RegisterFurikae(frm As frmKanrizyoho, name As String, kana As String, sendFile As String, rcvFile As String) As String
        Ui.Click(frm.btnInsFurukae)
        Dim ent = Ui.WaitForm(Of frmKanrizyohoFurikaeInfoEnt)()
        Ui.SetText(ent.txtFURIKAE_INFO_MEI, name)
        Ui.SetText(ent.txtFURIKAE_INFO_MEI_KANA, kana)
        Ui.SetText(ent.txtITKS_CD, "1234567890")
        Ui.SetText(ent.txtITKS_MEI_KANA, "ｻﾝﾌﾟﾙﾌﾄﾞｳｻﾝ")
        Ui.SetText(ent.txtSEND_FILE_MEI, sendFile)
        Ui.SetText(ent.txtRCV_FILE_MEI, rcvFile)
        Ui.SetText(ent.txtFURIKAE_FEE, "110")
        Bk.Choose(ent.cmbFurikaeDate, "27日")
        Bk.Choose(ent.cmbTaxKbn, "外税")
        Ui.Click(ent.btnExc)
        Assert.Equal("登録してよろしいですか？", Ui.Answer(DialogResult.Yes))
        ' The completion text is captured before waiting for the parent form, because the message
        ' comes before control returns to the list.
        Dim done = Ui.Answer()
        Ui.WaitForm(Of frmKanrizyoho)()
        Return done
    End Function

    <Fact>
    Public Sub DirectDebitContracts_RegisteredAndListed()
        Dim frm = OpenSettings(Session.LoginAsAdmin())
        Ui.Do(Sub() frm.tabMain.SelectedTab = frm.tabFurikae)
        ' Only the first registration's message is checked for the contract ID text; the second is
        ' trusted to behave the same and is verified through the grid and the database.
        Assert.Contains("口座振替ID：", RegisterFurikae(frm, "みずほ口座振替", "ﾐｽﾞﾎ", "SEND501.txt", "RCV501.txt"))
        RegisterFurikae(frm, "りそな口座振替", "ﾘｿﾅ", "SEND502.txt", "RCV502.txt")
        Dim names = Ui.Get(Function() frm.dgvFurikaeInfoList.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("colFURIKAE_INFO_MEI").Value)).ToList())
        Assert.Contains("みずほ口座振替", names)
        Assert.Contains("りそな口座振替", names)
        ' The query parameters are passed as name/value pairs after the SQL.
        Assert.Equal("SEND502.txt", Db.Scalar("SELECT SEND_FILE_MEI FROM M_FURIKAE_INFO WHERE FURIKAE_INFO_MEI = @M", "@M", "りそな口座振替"))
        Assert.Equal(110, CInt(Db.Scalar("SELECT FURIKAE_FEE FROM M_FURIKAE_INFO WHERE FURIKAE_INFO_MEI = @M", "@M", "みずほ口座振替")))

        ' 更新: a double-click opens the contract with its 振替日 and 税区分; only the fee is changed.
        Bk.DoubleClickRow(frm.dgvFurikaeInfoList, Bk.RowOf(frm.dgvFurikaeInfoList, "colFURIKAE_INFO_MEI", "みずほ口座振替"))
        Dim upd = Ui.WaitForm(Of frmKanrizyohoFurikaeInfoEnt)()
        ' Both combos are read in one call, so the reopened contract must show the 27日 and 外税
        ' chosen at registration.
        Assert.Equal({"27日", "外税"}, Ui.Get(Function() {upd.cmbFurikaeDate.Text, upd.cmbTaxKbn.Text}))
        Ui.SetText(upd.txtFURIKAE_FEE, "220")
        Assert.Contains("口座振替ID：", Grid16.Execute(upd.btnExc))
        Dim row = Db.Table("SELECT FURIKAE_FEE, FURIKAE_DATE, TAX_KBN FROM M_FURIKAE_INFO WHERE FURIKAE_INFO_MEI = @M", "@M", "みずほ口座振替").Rows(0)
        ' Only the fee was edited, so 220 must be stored while FURIKAE_DATE stays 27 and TAX_KBN
        ' stays 2.
        Assert.Equal({220, 27, 2}, {CInt(row("FURIKAE_FEE")), CInt(row("FURIKAE_DATE")), CInt(row("TAX_KBN"))})
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub TransferSettings_AndTheirFeeTable_SavedAndShownAgain()
        Dim frm = OpenSettings(Session.LoginAsAdmin())
        Ui.Do(Sub() frm.tabMain.SelectedTab = frm.tabSokin)
        Ui.Do(Sub()
                  ' Both the current cell and the row selection are set on row 0, so the update
                  ' button acts on that transfer destination. The later queries show it is
                  ' FURIKOMISAKI_KBN 2.
                  frm.dgvSokinsakiList.CurrentCell = frm.dgvSokinsakiList.Rows(0).Cells("colFURIKOMISAKI")
                  frm.dgvSokinsakiList.Rows(0).Selected = True
              End Sub)
        Ui.Click(frm.btnUpd)
        Dim ent = Ui.WaitForm(Of frmKanrizyohoFurikomiEnt)()
        ' The placeholder new row is excluded, so fees counts only real fee rows. The count is
        ' kept to check that saving neither adds nor drops rows.
        Dim fees = Ui.Get(Function() ent.dgvTESURYO_SETTEI.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        Assert.True(fees >= 2)
        Ui.SetText(ent.txtFURIKOMI_CLIENT_CD, "9876543210")
        Ui.SetText(ent.txtFURIKOMI_CLIENT_KANA, "ﾃｽﾄｶﾝﾘ")
        ' The fee cell's Value is set directly rather than typed, and SEQ_NO 1 must then hold 770.
        Ui.Do(Sub() ent.dgvTESURYO_SETTEI.Rows(0).Cells("colMDG_TAKO").Value = "770")
        Ui.Click(ent.btnExc)
        Assert.Equal("実行してよろしいですか？", Ui.Answer(DialogResult.Yes))
        Assert.Contains("処理が完了しました。", Ui.Answer())
        Assert.Equal("9876543210", Db.Scalar("SELECT FURIKOMI_CLIENT_CD FROM M_KOUZA_FURIKOMI WHERE FURIKOMISAKI_KBN = 2"))
        Assert.Equal(770, CInt(Db.Scalar("SELECT MDG_TAKO FROM M_KOUZA_FURIKOMI_GAKU WHERE FURIKOMISAKI_KBN = 2 AND SEQ_NO = 1")))
        ' The stored fee row count for destination 2 must equal the rows shown before saving.
        Assert.Equal(fees, CInt(Db.Scalar("SELECT COUNT(*) FROM M_KOUZA_FURIKOMI_GAKU WHERE FURIKOMISAKI_KBN = 2")))
        Ui.Click(ent.btnEnd)
        Ui.WaitForm(Of frmKanrizyoho)()
        ' After the entry form closes, the parent list must already show the new client code in
        ' row 0.
        Assert.Equal("9876543210", Ui.Get(Function() CStr(frm.dgvSokinsakiList.Rows(0).Cells("colFURIKOMI_CLIENT_CD").Value)))
        Ui.CloseAll()
    End Sub

End Class
