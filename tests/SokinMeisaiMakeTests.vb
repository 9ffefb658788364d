Imports System.IO

''' <summary>
''' 送金データ作成, 送金確定/解除と手数料修正 and 送金ファイル出力, on contracts registered through the
''' contract screen (with their remittance rules and invoices) and invoices paid through 口座別入金.
''' </summary>
<Collection("REMS")>
Public Class SokinMeisaiMakeTests

    <Fact>
    Public Sub SokinMake_RemitsPaidRentLessManagementFeeAndTransferFee()
        Dim menu = Session.LoginAsAdmin()
        Dim owner = 10
        SokinData.Contracts(menu, owner, 80000, 60000)

        Dim f = SokinData.Build(menu, owner)
        ' 80,000 + 60,000 rent received, less the 5% management fee (4,000 + 3,000), less the transfer fee to
        ' another bank (700 + 10% tax)
        Assert.Equal(1, Ui.Get(Function() f.dgvOwnerSokin.Rows.Count))
        Assert.Equal(2, Ui.Get(Function() f.dgvKeiyakuSokin.Rows.Count))
        Dim r = Db.Table("SELECT SOKIN_GAKU, FURIKOMI_FEE, FURIKOMI_GAKU, SOKIN_END_FLG FROM T_SOKIN_RESULT WHERE OWNER_ID = @O", "@O", owner)
        Assert.Equal(1, r.Rows.Count)
        Assert.Equal(133000D, CDec(r.Rows(0)("SOKIN_GAKU")))
        Assert.Equal(-770D, CDec(r.Rows(0)("FURIKOMI_FEE")))
        Assert.Equal(132230D, CDec(r.Rows(0)("FURIKOMI_GAKU")))
        Assert.Equal({-4000D, -3000D}, Db.Table("SELECT SOKIN_GAKU FROM T_SOKINM WHERE OWNER_ID = @O AND NYUKIN_ITEM = 9950 ORDER BY KEIYAKU_ID", "@O", owner).Rows.Cast(Of DataRow).Select(Function(x) CDec(x(0))).ToArray())
        Assert.Equal("133,000", SokinData.Cell(f.dgvOwnerSokin, "colSOKIN_GAKU_OWNER"))
        Assert.Equal("-770", SokinData.Cell(f.dgvOwnerSokin, "colFURIKOMI_FEE_OWNER"))
        Assert.Equal("132,230", SokinData.Cell(f.dgvOwnerSokin, "colFURIKOMI_GAKU_OWNER"))
        Ui.CloseAll()
    End Sub

    ''' <summary>With the company's other rounding set to 四捨五入, the non-taxed rent is still remitted in full.</summary>
    <Fact>
    Public Sub SokinMake_RoundedTaxShare_RemitsNonTaxedRent()
        Db.Execute("UPDATE M_COMPANY SET OTHER_HASU_KBN = 1")
        Try
            Dim menu = Session.LoginAsAdmin()
            Dim owner = 50
            SokinData.Contracts(menu, owner, 80000, 60000)
            SokinData.Build(menu, owner)
            Assert.Equal({80000D, 60000D}, Db.Table("SELECT SOKIN_GAKU FROM T_SOKINM WHERE OWNER_ID = @O AND SAKUSEI_MOTO_KBN = 1 AND NYUKIN_ITEM = 1001 ORDER BY KEIYAKU_ID", "@O", owner).Rows.Cast(Of DataRow).Select(Function(x) If(IsDBNull(x(0)), 0D, CDec(x(0)))).ToArray())
            Assert.Equal(133000D, CDec(Db.Scalar("SELECT SOKIN_GAKU FROM T_SOKIN_RESULT WHERE OWNER_ID = @O", "@O", owner)))
        Finally
            Db.Execute("UPDATE M_COMPANY SET OTHER_HASU_KBN = 0")
            Ui.CloseAll()
        End Try
    End Sub

    ''' <summary>
    ''' What is remitted: the contracts' paid rent less the management fee, the owner's deduction of the remittance
    ''' date (家主控除, for the property: remitted through the property's rule) and the room's running fixed deduction
    ''' (固定控除), less the transfer fee.
    ''' </summary>
    <Fact>
    Public Sub SokinMake_TakesOffOwnerAndFixedDeductions()
        Dim menu = Session.LoginAsAdmin()
        Dim owner = 40
        SokinData.Contracts(menu, owner, 90000, 50000)
        ' the property's own remittance rule (送金ルール: to the owner's account 1), which a property-level deduction
        ' is remitted by; put in after the contracts, which take theirs from the contract screen
        Db.Execute("INSERT INTO M_SKRULE_BUKKEN_ROOM (SEQ_NO, BUKKEN_ID, ROOM_ID, GYOMU_KIKAN_FROM, KANRI_KEITAI, CHUKAI_KEIYAKU_COST, CHUKAI_RENEW_COST, CHUKAI_CANCEL_COST, NYUKIN_MONTH_KBN, NYUKIN_DATE_KBN, SOKIN_MONTH_KBN, SOKIN_DATE, CALC_RULE_KBN, TAX_INC_KBN, TEIGAKU, KANRI_FEE_KAZEI_KBN, KANRI_FEE_INC_KBN, KANRI_FEE_SEIKYU_KBN_KEIYAKU, KANRI_FEE_SEIKYU_KBN_CANCEL, MANGAKU_SOKIN_KBN, SOKINSAKI_ID, SOKINSAKI_KOUZA_SEQ, DFG, UPDATETIME) " &
                   "VALUES (NEXT VALUE FOR seq_SKRULE, @I, NULL, '2020-01-01', 1, 0, 0, 0, 1, 1, 1, 1, 0, 0, 0, 0, 0, 0, 0, 0, @I, 1, 0, SYSDATETIME())", "@I", owner)
        Ui.Click(menu.btnYanushiKozyoList)
        Dim kl = Ui.WaitForm(Of frmYanushiKozyoList)()
        Sk.AnswerIfShown()
        Assert.Contains("登録", YanushiKozyoTests.NewKozyo(kl, owner, CStr(owner), "修繕費控除", "12000", SokinData.Month))
        Ui.Click(kl.btnEnd)
        Ui.Click(menu.btnKoteiKoujo)
        Dim fl = Ui.WaitForm(Of frmKoteiKoujoList)()
        Sk.AnswerIfShown()
        Assert.Contains("登録", YanushiKozyoTests.NewKoteiKoujo(fl, CStr(owner), "振込手数料", "440", SokinData.Month, "102"))
        Ui.Click(fl.btnEnd)

        Dim f = SokinData.Build(menu, owner)
        ' 90,000 + 50,000 less 4,500 + 2,500, less 12,000 and 440, less the 770 transfer fee
        Dim r = Db.Table("SELECT SOKIN_GAKU, FURIKOMI_FEE, FURIKOMI_GAKU FROM T_SOKIN_RESULT WHERE OWNER_ID = @O", "@O", owner).Rows(0)
        Assert.Equal(120560D, CDec(r("SOKIN_GAKU")))
        Assert.Equal(119790D, CDec(r("FURIKOMI_GAKU")))
        Assert.Equal("120,560", SokinData.Cell(f.dgvOwnerSokin, "colSOKIN_GAKU_OWNER"))
        ' the deduction is now taken by this remittance
        Assert.NotEqual(0, CInt(Db.Scalar("SELECT SOKIN_END_FLG FROM T_OWNER_KOUJO WHERE KOUJOSAKI_ID = @O AND KOUJO_ITEM = 9004", "@O", owner)))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub SokinKakutei_FeeCorrected_Confirmed_ThenRefusesChange_Unconfirmed()
        Dim menu = Session.LoginAsAdmin()
        Dim owner = 20
        SokinData.Contracts(menu, owner, 70000, 50000)
        ' room 102 remits to the owner's second account: two rows in the account grid
        Db.Execute("INSERT INTO M_OWNER_KOUZA (OWNER_ID, SEQ_NO, BANK_CD, BRANCH_CD, KOUZA_KIND, KOUZA_MEIGI, KOUZA_MEIGI_KANA, KOUZA_NO, DFG, UPDATETIME) VALUES (@I, 2, 5, 1, 1, N'家主一郎', N'ﾔﾇｼ ｲﾁﾛｳ', 1234567, 0, SYSDATETIME())", "@I", owner)
        Db.Execute("UPDATE T_SOKIN_RULE SET SOKINSAKI_KOUZA_SEQ = 2 WHERE BUKKEN_ID = @I AND ROOM_ID = 2", "@I", owner)
        Dim result = "SELECT FURIKOMI_FEE, FURIKOMI_GAKU, SOKIN_END_FLG FROM T_SOKIN_RESULT WHERE OWNER_ID = @O ORDER BY SOKINSAKI_KOUZA_SEQ"

        Dim f = SokinData.Build(menu, owner)
        ' 手数料修正 while unconfirmed, both accounts' fees typed: 66,500 and 47,500 (70,000 and 50,000 less 5%)
        ' less the corrected fees
        SokinData.EditFee(f, "550")
        SokinData.EditFee(f, "330", 1)
        Ui.Click(f.btnFeeUpd)
        Ui.Answer(DialogResult.Yes)
        Assert.Contains("完了", Ui.Answer())
        Dim rs = Db.Table(result, "@O", owner).Rows
        Assert.Equal({550D, 330D}, {CDec(rs(0)("FURIKOMI_FEE")), CDec(rs(1)("FURIKOMI_FEE"))})
        Assert.Equal({66500D - 550D, 47500D - 330D}, {CDec(rs(0)("FURIKOMI_GAKU")), CDec(rs(1)("FURIKOMI_GAKU"))})

        ' 送金を確定する is refused until every property/room of the owner is confirmed
        Assert.Equal("送金を確定する", Ui.Get(Function() f.btnSokinKakutei.Text))
        Ui.Click(f.btnSokinKakutei)
        Ui.Answer(DialogResult.Yes)
        Assert.Contains("未確定のデータがあるため", Ui.Answer())
        Ui.Click(f.btnSentaku)
        Ui.Click(f.btnBrSokinKakutei)
        Ui.Answer(DialogResult.Yes)
        Assert.Contains("完了", Ui.Answer())
        Ui.Click(f.btnSokinKakutei)
        Ui.Answer(DialogResult.Yes)
        Assert.Contains("完了", Ui.Answer())
        Assert.Equal(9, CInt(Db.Table(result, "@O", owner).Rows(0)("SOKIN_END_FLG")))
        Assert.Equal("送金を未確定にする", Ui.Get(Function() f.btnSokinKakutei.Text))

        ' a confirmed remittance's fee is not changed
        SokinData.EditFee(f, "330")
        Ui.Click(f.btnFeeUpd)
        Ui.Answer(DialogResult.Yes)
        Assert.Contains("確定状態", Ui.Answer())
        Assert.Equal(550D, CDec(Db.Table(result, "@O", owner).Rows(0)("FURIKOMI_FEE")))

        ' 送金を未確定にする
        Ui.Click(f.btnSokinKakutei)
        Ui.Answer(DialogResult.Yes)
        Assert.Contains("完了", Ui.Answer())
        Assert.Equal(2, CInt(Db.Table(result, "@O", owner).Rows(0)("SOKIN_END_FLG")))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub SokinFileMake_WritesTheZenginFile_ThenResetsTheStatus()
        Dim menu = Session.LoginAsAdmin()
        Dim owner = 30
        SokinData.Contracts(menu, owner, 40000, 20000)
        Dim dir = Path.Combine(Path.GetTempPath(), "sokin_" & Guid.NewGuid().ToString("N"))
        Db.Table("UPDATE M_KOUZA_FURIKOMI SET SEND_FILE_PATH = @P WHERE FURIKOMISAKI_KBN = 2", "@P", dir & "/SOKIN_{yyyymmddhhmmss}.txt")

        Dim f = SokinData.Build(menu, owner)
        Ui.Click(f.btnSentaku)
        Ui.Click(f.btnBrSokinKakutei)
        Ui.Answer(DialogResult.Yes)
        Ui.Answer()
        Ui.Click(f.btnSokinKakutei)
        Ui.Answer(DialogResult.Yes)
        Ui.Answer()
        Ui.Click(f.btnEnd)

        Ui.Click(menu.btnSokinFileMake)
        Dim fm = Ui.WaitForm(Of frmSokinFileMake)()
        Sk.AnswerIfShown()
        Ui.Do(Sub()
                  fm.txtSOKIN_DATE_FROM.Value = SokinData.Month
                  fm.txtSOKIN_DATE_TO.Value = SokinData.Month.AddMonths(1).AddDays(-1)
                  fm.txtFURIKOMI_DATE.Value = SokinData.Month.AddDays(23)
              End Sub)
        Ui.Click(fm.btnSearch)
        Assert.Equal(1, Ui.Get(Function() fm.dgvSokinList.Rows.Count))
        Ui.Click(fm.btnSentaku)
        Ui.Click(fm.btnFile)
        Ui.Answer(DialogResult.Yes)
        Assert.Contains("完了", Ui.Answer())
        ' the list is searched again: nothing is left 未出力
        Sk.AnswerIfShown()
        ' header, one data record (60,000 less 5% = 57,000, less the 770 fee), trailer and end record;
        ' 120 characters each, Shift_JIS, CR LF
        Dim content = System.Text.Encoding.GetEncoding(932).GetString(IO.File.ReadAllBytes(Directory.GetFiles(dir).Single()))
        Assert.EndsWith(vbCrLf, content)
        Dim records = content.Substring(0, content.Length - 2).Split({vbCrLf}, StringSplitOptions.None)
        Assert.Equal({"1", "2", "8", "9"}, records.Select(Function(x) x.Substring(0, 1)).ToArray())
        Assert.All(records, Sub(x) Assert.Equal(120, x.Length))
        Assert.StartsWith("12100000000001ｶ)ｻﾝﾌﾟﾙﾌﾄﾞｳｻﾝ", records(0))
        Assert.Contains(SokinData.Month.ToString("MM") & "24", records(0))
        Assert.Equal("0005", records(1).Substring(1, 4))
        Assert.Equal("7654321", records(1).Substring(43, 7))
        Assert.Equal("0000056230", records(1).Substring(80, 10))
        Assert.Equal("8000001000000056230", records(2).Substring(0, 19))
        Assert.Equal(1, CInt(Db.Scalar("SELECT FILE_MAKE_FLG FROM T_SOKIN_RESULT WHERE OWNER_ID = @O", "@O", owner)))

        ' ファイル出力ステータス変更: the made file's remittance goes back to 未出力
        Ui.Do(Sub() fm.cmbFILE_MAKE_FLG.SelectedIndex = 1)
        Ui.Click(fm.btnSearch)
        Ui.Click(fm.btnSentaku)
        Ui.Click(fm.btnStatus)
        Ui.Answer(DialogResult.Yes)
        ' the list is searched again (nothing is left 出力済) and the completion is shown
        Assert.Contains("完了", Ui.Answer() & Sk.AnswerIfShown())
        Assert.Equal(0, CInt(Db.Scalar("SELECT FILE_MAKE_FLG FROM T_SOKIN_RESULT WHERE OWNER_ID = @O", "@O", owner)))
        Ui.CloseAll()
    End Sub

End Class

''' <summary>
''' Properties, their remittance rules, contracts and receipts for the remittance tests. The contracts (with their
''' remittance rules and invoices) are registered through 契約一覧 → 新規 and their invoices paid through 口座別入金.
''' </summary>
Friend NotInheritable Class SokinData

    ''' <summary>The first day of the contracts (the first of the month after next, as the contract screen needs).</summary>
    Shared ReadOnly Property Start As Date
        Get
            Return New Date(Date.Today.Year, Date.Today.Month, 1).AddMonths(2)
        End Get
    End Property

    ''' <summary>The month whose invoices are paid and remitted: the contracts' second (the first is prorated or carries key money).</summary>
    Shared ReadOnly Property Paid As Date
        Get
            Return Start.AddMonths(1)
        End Get
    End Property

    ''' <summary>
    ''' The remittance month all the remittance tests build (an earlier month left unconfirmed would stop a later one's
    ''' build): the contract screen's remittance rule (入金月区分 1) remits the invoices of two months before, Paid's.
    ''' </summary>
    Shared ReadOnly Property Month As Date
        Get
            Return Paid.AddMonths(2)
        End Get
    End Property

    ''' <summary>
    ''' Ky.Seed(id) (owner id, property number id with rooms 101 and 102, tenants id and id + 1) as a managed property
    ''' (管理, OWN_CLASS_CD 2: the management fee is taken) and the owner's account 1 at bank 5, branch 1; two contracts
    ''' from Start through the contract screen (Ky.RegisterWithItems: rent, its remittance rule 送金率 100 %, 手数料率 5 %):
    ''' room 101 to tenant id, room 102 to tenant id + 1; the rules' 送金先 set to the owner's account 1
    ''' (Ky.RegisterWithItems leaves it empty); and the invoices of Paid's month paid in full through 口座別入金
    ''' (物件, 請求月, 全選択, 一括消込).
    ''' </summary>
    Shared Sub Contracts(menu As frmMenu, id As Integer, rent1 As Integer, rent2 As Integer)
        Ky.Seed(id)
        Db.Execute("UPDATE T_BUKKEN SET OWN_CLASS_CD = 2 WHERE BUKKEN_ID = @I", "@I", id)
        Db.Execute("INSERT INTO M_OWNER_KOUZA (OWNER_ID, SEQ_NO, BANK_CD, BRANCH_CD, KOUZA_KIND, KOUZA_MEIGI, KOUZA_MEIGI_KANA, KOUZA_NO, DFG, UPDATETIME) VALUES (@I, 1, 5, 1, 1, N'家主一郎', N'ﾔﾇｼ ｲﾁﾛｳ', 7654321, 0, SYSDATETIME())", "@I", id)
        Ui.Click(menu.btnKeiyakuList)
        Dim list = Ui.WaitForm(Of frmKeiyakuList)()
        Assert.Contains("完了", Ky.RegisterWithItems(list, id, 0, id, Start, rent1))
        Assert.Contains("完了", Ky.RegisterWithItems(list, id, 1, id + 1, Start, rent2))
        Ui.Click(list.btnEnd)
        Db.Execute("UPDATE T_SOKIN_RULE SET SOKINSAKI_ID = @I, SOKINSAKI_KOUZA_SEQ = 1 WHERE BUKKEN_ID = @I", "@I", id)

        Ui.Click(menu.btnKozaNyukin)
        Dim frm = Ui.WaitForm(Of frmKozaNyukin)()
        Ui.Do(Sub() frm.rbBukken.Checked = True)
        Ui.SetText(frm.txtBukken_no, CStr(id))
        Ui.Do(Sub()
                  frm.txtSeikyutsuki_From.Value = Paid
                  frm.txtSeikyutsuki_To.Value = Paid
              End Sub)
        Ui.Click(frm.btnSearch)
        Assert.Equal(2, Ui.Get(Function() frm.dgvMinyukin.Rows.Count))
        Ui.Click(frm.btnZensentaku)
        Ui.Do(Sub()
                  frm.txtNyukin.Value = Paid.AddDays(3)
                  frm.cmbNyukin_KBN.SelectedValue = 1
              End Sub)
        Ui.Click(frm.btnIkkatsu)
        Ui.Answer(DialogResult.Yes)
        Assert.Contains("完了", Ui.Answer())
        Ui.Click(frm.btnEnd)
    End Sub

    ''' <summary>
    ''' 送金データ出力 from the menu for Month and the one owner, 検索, and Yes to building the data.
    ''' </summary>
    Shared Function Build(menu As frmMenu, owner As Integer) As frmSokinShuturyoku
        Ui.Click(menu.btnSokinShuturyoku)
        Dim f = Ui.WaitForm(Of frmSokinShuturyoku)()
        Sk.AnswerIfShown()
        Ui.Do(Sub()
                  f.txtSHORI_NENGETSU_FROM.Value = Month
                  f.txtSHORI_NENGETSU_TO.Value = Month
              End Sub)
        Ui.SetText(f.txtOWNER_ID_FROM, CStr(owner))
        Ui.SetText(f.txtOWNER_ID_TO, CStr(owner))
        Ui.Click(f.btnSearch)
        Assert.Contains(Month.ToString("yyyy/MM") & "の送金データが作成されていません", Ui.Answer(DialogResult.Yes))
        Sk.AnswerIfShown()
        Return f
    End Function

    ''' <summary>The text of a cell of the grid's first row.</summary>
    Shared Function Cell(grid As DataGridView, col As String) As String
        Return Ui.Get(Function() CStr(grid.Rows(0).Cells(col).FormattedValue))
    End Function

    ''' <summary>Clicks the fee cell of a row of the account grid (selecting that row only) and types a transfer fee.</summary>
    Shared Sub EditFee(f As frmSokinShuturyoku, fee As String, Optional index As Integer = 0)
        Ui.Do(Sub()
                  Dim row = f.dgvKouzaSokin.Rows(index)
                  f.dgvKouzaSokin.CurrentCell = row.Cells("colFURIKOMI_FEE_KOUZA")
                  f.dgvKouzaSokin.ClearSelection()
                  row.Selected = True
                  row.Cells("colFURIKOMI_FEE_KOUZA").Value = fee
              End Sub)
    End Sub

End Class
