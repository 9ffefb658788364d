''' <summary>J66-J68: company settings (frmKanrizyoho), direct-debit contracts (frmKanrizyohoFurikaeInfoEnt), transfer fees (frmKanrizyohoFurikomiEnt).</summary>
<Collection("REMS")>
Public Class CompanySettingsTests

    Private Shared Function OpenSettings(menu As frmMenu) As frmKanrizyoho
        Ui.Click(menu.btnKanrizyoho)
        Return Ui.WaitForm(Of frmKanrizyoho)()
    End Function

    <Fact>
    Public Sub J66_Settings_SavedAndShownAgain()
        Dim menu = Session.LoginAsAdmin()
        Dim frm = OpenSettings(menu)
        Assert.Equal("株式会社サンプル不動産", Ui.Get(Function() frm.txtCOMPANY_MEI.Text))
        Ui.SetText(frm.txtCOMPANY_MEI, "株式会社テスト管理")
        Ui.SetText(frm.txtTEL, "03-9999-0001")
        Ui.SetText(frm.txtCANCEL_DAYS, "45")
        Ui.Do(Sub() frm.chkEMPTY_COUNT.Checked = True)
        Ui.Do(Sub() frm.chkEMPTY_COUNT_ALERT.Checked = True)
        Ui.SetText(frm.txtEMPTY_COUNT_L, "1")
        Ui.SetText(frm.txtEMPTY_COUNT_H, "3")
        Ui.Click(frm.btnExc)
        Assert.Equal("実行してよろしいですか？", Ui.Answer(DialogResult.Yes))
        Assert.Contains("処理が完了しました。", Ui.Answer())
        Dim row = Db.Table("SELECT COMPANY_MEI, TEL, CANCEL_DAYS, EMPTY_COUNT_ALERT, EMPTY_COUNT_L, EMPTY_COUNT_H FROM M_COMPANY WHERE COMPANY_ID = 1").Rows(0)
        Assert.Equal("株式会社テスト管理", row("COMPANY_MEI"))
        Assert.Equal("03-9999-0001", row("TEL"))
        Assert.Equal(45, CInt(row("CANCEL_DAYS")))
        Assert.Equal(1, CInt(row("EMPTY_COUNT_ALERT")))
        Assert.Equal(3, CInt(row("EMPTY_COUNT_H")))
        Ui.Click(frm.btnEnd)
        Ui.WaitForm(Of frmMenu)()

        frm = OpenSettings(menu)
        Assert.Equal("株式会社テスト管理", Ui.Get(Function() frm.txtCOMPANY_MEI.Text))
        Assert.Equal("45", Ui.Get(Function() frm.txtCANCEL_DAYS.Text))
        Assert.Equal("3", Ui.Get(Function() frm.txtEMPTY_COUNT_H.Text))
        Assert.True(Ui.Get(Function() frm.chkEMPTY_COUNT_ALERT.Checked))
        Ui.CloseAll()
    End Sub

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
        Dim done = Ui.Answer()
        Ui.WaitForm(Of frmKanrizyoho)()
        Return done
    End Function

    <Fact>
    Public Sub J67_DirectDebitContracts_RegisteredAndListed()
        Dim frm = OpenSettings(Session.LoginAsAdmin())
        Ui.Do(Sub() frm.tabMain.SelectedTab = frm.tabFurikae)
        Assert.Contains("口座振替ID：", RegisterFurikae(frm, "みずほ口座振替", "ﾐｽﾞﾎ", "SEND501.txt", "RCV501.txt"))
        RegisterFurikae(frm, "りそな口座振替", "ﾘｿﾅ", "SEND502.txt", "RCV502.txt")
        Dim names = Ui.Get(Function() frm.dgvFurikaeInfoList.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("colFURIKAE_INFO_MEI").Value)).ToList())
        Assert.Contains("みずほ口座振替", names)
        Assert.Contains("りそな口座振替", names)
        Assert.Equal("SEND502.txt", Db.Scalar("SELECT SEND_FILE_MEI FROM M_FURIKAE_INFO WHERE FURIKAE_INFO_MEI = @M", "@M", "りそな口座振替"))
        Assert.Equal(110, CInt(Db.Scalar("SELECT FURIKAE_FEE FROM M_FURIKAE_INFO WHERE FURIKAE_INFO_MEI = @M", "@M", "みずほ口座振替")))

        ' 更新: a double-click opens the contract with its 振替日 and 税区分; only the fee is changed.
        Bk.DoubleClickRow(frm.dgvFurikaeInfoList, Bk.RowOf(frm.dgvFurikaeInfoList, "colFURIKAE_INFO_MEI", "みずほ口座振替"))
        Dim upd = Ui.WaitForm(Of frmKanrizyohoFurikaeInfoEnt)()
        Assert.Equal({"27日", "外税"}, Ui.Get(Function() {upd.cmbFurikaeDate.Text, upd.cmbTaxKbn.Text}))
        Ui.SetText(upd.txtFURIKAE_FEE, "220")
        Assert.Contains("口座振替ID：", Grid16.Execute(upd.btnExc))
        Dim row = Db.Table("SELECT FURIKAE_FEE, FURIKAE_DATE, TAX_KBN FROM M_FURIKAE_INFO WHERE FURIKAE_INFO_MEI = @M", "@M", "みずほ口座振替").Rows(0)
        Assert.Equal({220, 27, 2}, {CInt(row("FURIKAE_FEE")), CInt(row("FURIKAE_DATE")), CInt(row("TAX_KBN"))})
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub J68_TransferSettings_AndTheirFeeTable_SavedAndShownAgain()
        Dim frm = OpenSettings(Session.LoginAsAdmin())
        Ui.Do(Sub() frm.tabMain.SelectedTab = frm.tabSokin)
        Ui.Do(Sub()
                  frm.dgvSokinsakiList.CurrentCell = frm.dgvSokinsakiList.Rows(0).Cells("colFURIKOMISAKI")
                  frm.dgvSokinsakiList.Rows(0).Selected = True
              End Sub)
        Ui.Click(frm.btnUpd)
        Dim ent = Ui.WaitForm(Of frmKanrizyohoFurikomiEnt)()
        Dim fees = Ui.Get(Function() ent.dgvTESURYO_SETTEI.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
        Assert.True(fees >= 2)
        Ui.SetText(ent.txtFURIKOMI_CLIENT_CD, "9876543210")
        Ui.SetText(ent.txtFURIKOMI_CLIENT_KANA, "ﾃｽﾄｶﾝﾘ")
        Ui.Do(Sub() ent.dgvTESURYO_SETTEI.Rows(0).Cells("colMDG_TAKO").Value = "770")
        Ui.Click(ent.btnExc)
        Assert.Equal("実行してよろしいですか？", Ui.Answer(DialogResult.Yes))
        Assert.Contains("処理が完了しました。", Ui.Answer())
        Assert.Equal("9876543210", Db.Scalar("SELECT FURIKOMI_CLIENT_CD FROM M_KOUZA_FURIKOMI WHERE FURIKOMISAKI_KBN = 2"))
        Assert.Equal(770, CInt(Db.Scalar("SELECT MDG_TAKO FROM M_KOUZA_FURIKOMI_GAKU WHERE FURIKOMISAKI_KBN = 2 AND SEQ_NO = 1")))
        Assert.Equal(fees, CInt(Db.Scalar("SELECT COUNT(*) FROM M_KOUZA_FURIKOMI_GAKU WHERE FURIKOMISAKI_KBN = 2")))
        Ui.Click(ent.btnEnd)
        Ui.WaitForm(Of frmKanrizyoho)()
        Assert.Equal("9876543210", Ui.Get(Function() CStr(frm.dgvSokinsakiList.Rows(0).Cells("colFURIKOMI_CLIENT_CD").Value)))
        Ui.CloseAll()
    End Sub

End Class
