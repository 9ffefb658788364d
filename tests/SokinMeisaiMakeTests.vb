Imports System.IO

''' <summary>
''' J47 送金データ作成, J48 送金確定/解除と手数料修正, J49 送金ファイル出力, on contracts with their remittance
''' rules and paid invoices.
''' </summary>
<Collection("REMS")>
Public Class SokinMeisaiMakeTests

    <Fact>
    Public Sub J47_SokinMake_RemitsPaidRentLessManagementFeeAndTransferFee()
        Dim owner = SokinData.NewOwner("送金　一郎")
        SokinData.NewContract(owner, 80000, 5000)
        SokinData.NewContract(owner, 60000, 3000)

        Dim menu = Session.LoginAsAdmin()
        Dim f = SokinData.Build(menu, owner)
        ' 85,000 + 63,000 received, less the 5% management fee (4,250 + 3,150), less the transfer fee
        ' to another bank (700 + 10% tax)
        Assert.Equal(1, Ui.Get(Function() f.dgvOwnerSokin.Rows.Count))
        Assert.Equal(2, Ui.Get(Function() f.dgvKeiyakuSokin.Rows.Count))
        Dim r = Db.Table("SELECT SOKIN_GAKU, FURIKOMI_FEE, FURIKOMI_GAKU, SOKIN_END_FLG FROM T_SOKIN_RESULT WHERE OWNER_ID = @O", "@O", owner)
        Assert.Equal(1, r.Rows.Count)
        Assert.Equal(140600D, CDec(r.Rows(0)("SOKIN_GAKU")))
        Assert.Equal(-770D, CDec(r.Rows(0)("FURIKOMI_FEE")))
        Assert.Equal(139830D, CDec(r.Rows(0)("FURIKOMI_GAKU")))
        Assert.Equal({-4250D, -3150D}, Db.Table("SELECT SOKIN_GAKU FROM T_SOKINM WHERE OWNER_ID = @O AND NYUKIN_ITEM = 9950 ORDER BY KEIYAKU_ID", "@O", owner).Rows.Cast(Of DataRow).Select(Function(x) CDec(x(0))).ToArray())
        Assert.Equal("140,600", SokinData.Cell(f.dgvOwnerSokin, "colSOKIN_GAKU_OWNER"))
        Assert.Equal("-770", SokinData.Cell(f.dgvOwnerSokin, "colFURIKOMI_FEE_OWNER"))
        Assert.Equal("139,830", SokinData.Cell(f.dgvOwnerSokin, "colFURIKOMI_GAKU_OWNER"))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub J48_SokinKakutei_FeeCorrected_Confirmed_ThenRefusesChange_Unconfirmed()
        Dim owner = SokinData.NewOwner("確定　二郎")
        SokinData.NewContract(owner, 70000, 2000)
        SokinData.NewContract(owner, 50000, 0)
        Dim result = "SELECT FURIKOMI_FEE, FURIKOMI_GAKU, SOKIN_END_FLG FROM T_SOKIN_RESULT WHERE OWNER_ID = @O"

        Dim menu = Session.LoginAsAdmin()
        Dim f = SokinData.Build(menu, owner)
        ' 手数料修正 while unconfirmed: 115,900 (72,000 + 50,000 less 5%) less the corrected fee
        SokinData.EditFee(f, "550")
        Ui.Click(f.btnFeeUpd)
        Ui.Answer(DialogResult.Yes)
        Assert.Contains("完了", Ui.Answer())
        Dim r = Db.Table(result, "@O", owner).Rows(0)
        Assert.Equal(550D, CDec(r("FURIKOMI_FEE")))
        Assert.Equal(115900D - 550D, CDec(r("FURIKOMI_GAKU")))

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
    Public Sub J49_SokinFileMake_WritesTheZenginFile_ThenResetsTheStatus()
        Dim owner = SokinData.NewOwner("ファイル　三郎")
        SokinData.NewContract(owner, 40000, 0)
        SokinData.NewContract(owner, 20000, 0)
        Dim dir = Path.Combine(Path.GetTempPath(), "sokin_" & Guid.NewGuid().ToString("N"))
        Db.Table("UPDATE M_KOUZA_FURIKOMI SET SEND_FILE_PATH = @P WHERE FURIKOMISAKI_KBN = 2", "@P", dir & "/SOKIN_{yyyymmddhhmmss}.txt")

        Dim menu = Session.LoginAsAdmin()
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
                  fm.txtSOKIN_DATE_FROM.Value = New Date(2026, 4, 1)
                  fm.txtSOKIN_DATE_TO.Value = New Date(2026, 4, 30)
                  fm.txtFURIKOMI_DATE.Value = New Date(2026, 4, 24)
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
        Assert.Contains("0424", records(0))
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
''' Owners with an account, contracts with their remittance rules and paid invoices. The contract screen
''' (which writes the rules) is not usable yet, so the rows it would write are put in directly.
''' </summary>
Friend NotInheritable Class SokinData

    ''' <summary>An owner (M_OWNER) with account 1 (M_OWNER_KOUZA) at bank 5, branch 1.</summary>
    Shared Function NewOwner(name As String) As Integer
        Dim id = NyukinData.NextId("seq_OWNER")
        NyukinData.Exec("INSERT INTO M_OWNER (OWNER_ID, OWNER_KBN, OWNER_MEI, OWNER_MEI_KANA, DFG, UPDATETIME) VALUES (@I, 1, @M, N'ｿｳｷﾝ ｲﾁﾛｳ', 0, SYSDATETIME())", "@I", id, "@M", name)
        NyukinData.Exec("INSERT INTO M_OWNER_KOUZA (OWNER_ID, SEQ_NO, BANK_CD, BRANCH_CD, KOUZA_KIND, KOUZA_MEIGI, KOUZA_MEIGI_KANA, KOUZA_NO, DFG, UPDATETIME) VALUES (@I, 1, 5, 1, 1, @M, N'ｿｳｷﾝ ｲﾁﾛｳ', 7654321, 0, SYSDATETIME())", "@I", id, "@M", name)
        Return id
    End Function

    ''' <summary>
    ''' A running contract (KEIYAKU_STATUS 2) of a new tenant on a new managed property (OWN_CLASS_CD 2) of
    ''' the owner, its remittance rule (paid on the 25th to account 1, the month's own invoices, 100% of
    ''' rent and common charges, 5% management fee) and its April 2026 invoice, paid in full.
    ''' </summary>
    Shared Function NewContract(owner As Integer, rent As Decimal, kyoeki As Decimal) As Integer
        Dim kys = NyukinData.NewKys("入居　" & owner)
        Dim keiyaku = NyukinData.KeiyakuOf(kys)
        NyukinData.Exec("UPDATE T_KEIYAKU SET KEIYAKU_STATUS = 2 WHERE KEIYAKU_ID = @K", "@K", keiyaku)
        NyukinData.Exec("UPDATE T_BUKKEN SET OWNER_ID = @O, KASHINUSHI_ID = @O, OWN_CLASS_CD = 2 WHERE BUKKEN_ID = (SELECT BUKKEN_ID FROM T_KEIYAKU WHERE KEIYAKU_ID = @K)", "@O", owner, "@K", keiyaku)
        NyukinData.Exec("INSERT INTO T_SOKIN_RULE (KEIYAKU_ID, KY_SEQ, BUKKEN_ID, ROOM_ID, SOKINSAKI_ID, SOKINSAKI_KOUZA_SEQ, GYOMU_KIKAN_FROM, KANRI_KEITAI, NYUKIN_MONTH_KBN, SOKIN_DATE, SOKIN_MONTH_KBN, MANGAKU_SOKIN_KBN, KANRI_FEE_INC_KBN, KANRI_FEE_KAZEI_KBN, TAX_INC_KBN, CALC_RULE_KBN, FRACTION_RECORDING, SHITEI_KOZA_SOKIN_KBN, KOUZA_COUNT, KANRI_FEE_SEIKYU_KBN_KEIYAKU, KANRI_FEE_SEIKYU_KBN_CANCEL, NYUKIN_DATE_KBN, PROPORTIONAL_KBN, DFG, UPDATETIME) " &
                        "SELECT KEIYAKU_ID, KY_SEQ, BUKKEN_ID, ROOM_ID, @O, 1, '2026-01-01', 1, 3, 25, 3, 0, 0, 0, 0, 0, 0, 0, 1, 0, 0, 0, 0, 0, SYSDATETIME() FROM T_KEIYAKU WHERE KEIYAKU_ID = @K", "@O", owner, "@K", keiyaku)
        For Each item In {1001, 1002}
            NyukinData.Exec("INSERT INTO T_KEIYAKU_SOKIN_RULE (KEIYAKU_ID, KY_SEQ, NYUKIN_ITEM, GYOMU_KIKAN_FROM, SOKIN_RATE, TESURYO_RATE, TAINOU_HOSHO_FLG, DFG, UPDATETIME) VALUES (@K, 1, @I, '2026-01-01', 100, 5, 0, 0, SYSDATETIME())", "@K", keiyaku, "@I", item)
        Next
        Dim s = NyukinData.NewSeikyu(kys, "2026/04/01", rent, kyoeki)
        NyukinData.Exec("UPDATE T_SEIKYUM SET NYUKIN_GAKU = SEIKYU_GAKU WHERE SEIKYU_ID = @S", "@S", s)
        NyukinData.Exec("UPDATE T_SEIKYU SET NYUKIN_FLG = 1, NYUKIN_GAKU_TOTAL = SEIKYU_GAKU_TOTAL, SEIKYU_DATE = SEIKYU_MONTH WHERE SEIKYU_ID = @S", "@S", s)
        Return keiyaku
    End Function

    ''' <summary>
    ''' 送金データ出力 from the menu for April 2026 and the one owner, 検索, and Yes to building the data.
    ''' (All tests share the month: an earlier month left unconfirmed would stop a later one's build.)
    ''' </summary>
    Shared Function Build(menu As frmMenu, owner As Integer) As frmSokinShuturyoku
        Ui.Click(menu.btnSokinShuturyoku)
        Dim f = Ui.WaitForm(Of frmSokinShuturyoku)()
        Sk.AnswerIfShown()
        Ui.Do(Sub()
                  f.txtSHORI_NENGETSU_FROM.Value = New Date(2026, 4, 1)
                  f.txtSHORI_NENGETSU_TO.Value = New Date(2026, 4, 1)
              End Sub)
        Ui.SetText(f.txtOWNER_ID_FROM, CStr(owner))
        Ui.SetText(f.txtOWNER_ID_TO, CStr(owner))
        Ui.Click(f.btnSearch)
        Assert.Contains("2026/04の送金データが作成されていません", Ui.Answer(DialogResult.Yes))
        Sk.AnswerIfShown()
        Return f
    End Function

    ''' <summary>The text of a cell of the grid's first row.</summary>
    Shared Function Cell(grid As DataGridView, col As String) As String
        Return Ui.Get(Function() CStr(grid.Rows(0).Cells(col).FormattedValue))
    End Function

    ''' <summary>Types a transfer fee into the account grid's first row and leaves its 変更 cell selected.</summary>
    Shared Sub EditFee(f As frmSokinShuturyoku, fee As String)
        Ui.Do(Sub()
                  Dim row = f.dgvKouzaSokin.Rows(0)
                  f.dgvKouzaSokin.CurrentCell = row.Cells("colFURIKOMI_FEE_KOUZA")
                  row.Cells("colFURIKOMI_FEE_KOUZA").Value = fee
                  f.dgvKouzaSokin.ClearSelection()
                  row.Cells("colCHANGE").Selected = True
              End Sub)
    End Sub

End Class
