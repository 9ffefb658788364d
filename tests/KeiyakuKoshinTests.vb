''' <summary>Contracts due for a renewal notice (契約更新印刷) and the notices written as .xlsx.</summary>
<Collection("REMS")>
Public Class KeiyakuKoshinTests

    <Fact>
    Public Sub Koshin_ListsDueContracts_WritesANoticeEach()
        Dim menu = Session.LoginAsAdmin()
        Dim s = Ky.SeedByScreens(menu, "更新通知荘", "ｺｳｼﾝﾂｳﾁｿｳ", "山田太郎", "鈴木花子", "佐藤次郎")
        Ui.Click(menu.btnKeiyakuList)
        Dim list = Ui.WaitForm(Of frmKeiyakuList)()
        Dim first = New Date(Date.Today.Year, Date.Today.Month, 1).AddMonths(2)
        Assert.Contains("完了", Ky.RegisterWithItems(list, s.No, 0, s.Kys(0), first, 50000))
        Assert.Contains("完了", Ky.RegisterWithItems(list, s.No, 1, s.Kys(1), first, 50000))
        Assert.Contains("完了", Ky.RegisterWithItems(list, s.No, 2, s.Kys(2), first.AddYears(1), 50000))
        ' the notice date two months before the end of the term, and the renewal fee
        Dim due = first.AddYears(2).AddDays(-1).AddMonths(-2)
        Assert.Contains("完了", KoshinData.Renewal(list, s.No, "101", s.Kys(0), due, 8000))
        Assert.Contains("完了", KoshinData.Renewal(list, s.No, "102", s.Kys(1), due.AddDays(5), 9000))
        ' Due long after the searched period: not listed.
        Assert.Contains("完了", KoshinData.Renewal(list, s.No, "103", s.Kys(2), due.AddYears(1), 7000))
        Ui.Click(list.btnEnd)
        Dim ids = s.Kys.Select(Function(k) CInt(Db.Scalar("SELECT MAX(KEIYAKU_ID) FROM T_KEIYAKU WHERE KYS_ID = @K", "@K", k))).ToArray()

        Ui.Click(menu.btnKeiyaku_Koshin)
        Dim frm = Ui.WaitForm(Of frmKeiyakuKoshin)()
        Ui.Do(Sub()
                  frm.txtRENEW_NOTICE_YOTEI_DATE_FROM.Value = due.AddDays(-1)
                  frm.txtRENEW_NOTICE_YOTEI_DATE_TO.Value = due.AddDays(10)
              End Sub)
        Ui.Click(frm.btnSearch)
        Dim rows = Ui.Get(Function() frm.dgvKeiyakuKoshinList.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("colROOM_NO").Value) & "|" & CStr(r.Cells("colKYS_MEI").Value) & "|" & CStr(r.Cells("colRENEWAL_FEE").Value)).ToList())
        Assert.Equal({"101|山田太郎|8000", "102|鈴木花子|9000"}, rows.ToArray())

        Dim lines = Sk.Csv(frm.btnCsv)
        Assert.Equal(3, lines.Length)
        Assert.Contains("山田太郎", lines(1))
        Assert.Contains("鈴木花子", lines(2))

        Dim outDir = SeikyuData.OutputDir("Koshin")
        Dim started = DateTime.Now.AddSeconds(-1)
        Ui.Click(frm.btnOutput)
        Assert.Contains("出力", Ui.Answer())
        Dim a = SeikyuData.XlsxCells(SeikyuData.NewFiles(outDir, "*_(" & s.Kys(0) & ")*_" & ids(0) & ".xlsx", started).Single())
        Assert.Contains("山田太郎", String.Join("|", a.Values))
        Dim b = SeikyuData.XlsxCells(SeikyuData.NewFiles(outDir, "*_(" & s.Kys(1) & ")*_" & ids(1) & ".xlsx", started).Single())
        Assert.Contains("鈴木花子", String.Join("|", b.Values))
        Assert.Empty(SeikyuData.NewFiles(outDir, "*_" & ids(2) & ".xlsx", started))
        Ui.CloseAll()
    End Sub

End Class

''' <summary>Contract steps of the renewal notices, as a user takes them.</summary>
Friend NotInheritable Class KoshinData

    ''' <summary>
    ''' 修正 of the room's contract from the contract list as a user adds what its renewal needs: the
    ''' notice date (更新通知予定日), and the renewal fee (更新料, item 3001) billed to the tenant in the
    ''' 次回更新時 grid, with its remittance rule (送金率 100 %, 手数料率 5 %); then 実行. Returns the
    ''' completion message.
    ''' </summary>
    Public Shared Function Renewal(list As frmKeiyakuList, bukkenNo As Integer, roomNo As String, kysId As Integer, noticeDate As Date, fee As Integer) As String
        Dim ent = Ky.Open(list, bukkenNo, roomNo, list.btnKeiyakuUpd)
        Ui.Do(Sub()
                  ent.txtRenew_notice_yotei_date.Value = noticeDate
                  ent.tabMain.SelectedTab = ent.tabNyukin
                  ent.tabNyukin1.SelectedTab = ent.tabJikai
              End Sub)
        Ky.TypeCell(ent.dgvJikai, 0, "cmbJikai_Nyukin", "3001")
        Ky.TypeCell(ent.dgvJikai, 0, "txtJikai_Seikyugaku", CStr(fee))
        Ky.TypeCell(ent.dgvJikai, 0, "txtJikai_Seikyu", CStr(kysId))
        Ui.Do(Sub()
                  ent.tabMain.SelectedTab = ent.tabSokin
                  ent.tabSokin1.SelectedTab = ent.tabRule
              End Sub)
        Ky.TypeCell(ent.dgvKoshin, 0, "txtKoshin_Sokin", "100")
        Ky.TypeCell(ent.dgvKoshin, 0, "txtKoshin_Tesuryo", "5")
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Return Ui.Answer()
    End Function

End Class
