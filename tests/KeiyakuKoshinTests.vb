''' <summary>J22: contracts due for a renewal notice (契約更新印刷) and the notices written as .xlsx.</summary>
<Collection("REMS")>
Public Class KeiyakuKoshinTests

    <Fact>
    Public Sub J22_Koshin_ListsDueContracts_WritesANoticeEach()
        Dim menu = Session.LoginAsAdmin()
        Ky.Seed(220)
        Dim due = Date.Today.AddDays(40)
        KoshinData.Contract(2201, 220, 1, 220, due, 8000)
        KoshinData.Contract(2202, 220, 2, 221, due.AddDays(5), 9000)
        ' Due long after the searched period: not listed.
        Ky.Seed(230)
        KoshinData.Contract(2301, 230, 1, 230, due.AddYears(1), 7000)

        Ui.Click(menu.btnKeiyaku_Koshin)
        Dim frm = Ui.WaitForm(Of frmKeiyakuKoshin)()
        Ui.Do(Sub()
                  frm.txtRENEW_NOTICE_YOTEI_DATE_FROM.Value = due.AddDays(-1)
                  frm.txtRENEW_NOTICE_YOTEI_DATE_TO.Value = due.AddDays(10)
              End Sub)
        Ui.Click(frm.btnSearch)
        Dim rows = Ui.Get(Function() frm.dgvKeiyakuKoshinList.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("colROOM_NO").Value) & "|" & CStr(r.Cells("colKYS_MEI").Value) & "|" & CStr(r.Cells("colRENEWAL_FEE").Value)).ToList())
        Assert.Equal({"101|山田太郎220|8000", "102|鈴木花子221|9000"}, rows.ToArray())

        Dim csv = IO.Path.Combine(IO.Path.GetTempPath(), "koshin_" & Guid.NewGuid().ToString("N") & ".csv")
        Ui.Click(frm.btnCsv)
        Ui.ChooseFile(csv)
        Assert.Contains("CSV", Ui.Answer())
        Dim lines = IO.File.ReadAllLines(csv, Text.Encoding.GetEncoding(932))
        Assert.Equal(3, lines.Length)
        Assert.Contains("山田太郎220", lines(1))
        Assert.Contains("鈴木花子221", lines(2))

        Dim outDir = SeikyuData.OutputDir("Koshin")
        Dim started = DateTime.Now.AddSeconds(-1)
        Ui.Click(frm.btnOutput)
        Assert.Contains("出力", Ui.Answer())
        Dim a = SeikyuData.XlsxCells(SeikyuData.NewFiles(outDir, "*_(220)*_2201.xlsx", started).Single())
        Assert.Contains("山田太郎220", String.Join("|", a.Values))
        Dim b = SeikyuData.XlsxCells(SeikyuData.NewFiles(outDir, "*_(221)*_2202.xlsx", started).Single())
        Assert.Contains("鈴木花子221", String.Join("|", b.Values))
        Assert.Empty(SeikyuData.NewFiles(outDir, "*_2301.xlsx", started))
        Ui.CloseAll()
    End Sub

End Class

''' <summary>Contracts due for renewal, written by SQL with the columns the renewal screens read.</summary>
Friend NotInheritable Class KoshinData

    ''' <summary>A renewable contract of a room (rent 1001 and a renewal fee in the next term's charges).</summary>
    Public Shared Sub Contract(keiyakuId As Integer, bukkenId As Integer, roomId As Integer, kysId As Integer, noticeDate As Date, fee As Integer)
        Dim kikanTo = noticeDate.AddMonths(2)
        Db.Table("INSERT INTO T_KEIYAKU (KEIYAKU_ID, KY_SEQ, KY_RENEW_SEQ, KY_UPD_SEQ, BUKKEN_ID, ROOM_ID, KYS_ID, KEIYAKU_STATUS, KEIYAKU_CLASS_CD, KEIYAKU_DATE, KEIYAKU_KIKAN_FROM, KEIYAKU_KIKAN_TO, KEIYAKU_RENEW_FLG, RENEW_NOTICE_YOTEI_DATE, DFG, UPDATEID, UPDATETIME) " &
                 "VALUES (@K, 1, 1, 1, @B, @R, @Y, 2, 1, @F, @F, @T, 1, @N, 0, 'admin', GETDATE())",
                 "@K", keiyakuId, "@B", bukkenId, "@R", roomId, "@Y", kysId, "@F", kikanTo.AddYears(-2).AddDays(1), "@T", kikanTo, "@N", noticeDate)
        Db.Table("INSERT INTO T_KEIYAKU_TENANT (KEIYAKU_ID, KY_SEQ, KYS_ID, SEQ_NO, TENANT_FLG, DFG, UPDATETIME) VALUES (@K, 1, @Y, 1, 1, 0, GETDATE())", "@K", keiyakuId, "@Y", kysId)
        Db.Table("INSERT INTO T_KEIYAKU_SEIKYU (KEIYAKU_ID, KY_SEQ, NYUKIN_ITEM, NYUKIN_CLASS, SEIKYU_GAKU, TAX_GAKU, DFG, UPDATEID, UPDATETIME) VALUES (@K, 1, 1001, 2, 50000, 0, 0, 'admin', GETDATE())", "@K", keiyakuId)
        Db.Table("INSERT INTO T_KEIYAKU_SEIKYU_NEXT (KEIYAKU_ID, KY_SEQ, NYUKIN_ITEM, NYUKIN_CLASS, SEIKYU_GAKU, TAX_GAKU, DFG, UPDATEID, UPDATETIME) VALUES (@K, 1, 1001, 3, @G, 0, 0, 'admin', GETDATE())", "@K", keiyakuId, "@G", fee)
    End Sub

End Class
