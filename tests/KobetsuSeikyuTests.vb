''' <summary>J26-J27: ad-hoc tenant invoices (個別請求), registered, updated, deleted and issued.</summary>
<Collection("REMS")>
Public Class KobetsuSeikyuTests

    <Fact>
    Public Sub Register_TwoInvoices_ListsThem()
        Dim menu = Session.LoginAsAdmin()
        Dim k = SeikyuData.Contract("個別A")
        Dim list = SeikyuData.OpenKobetsuList(menu)
        Dim id1 = SeikyuData.RegisterKobetsu(list, k, 1005, "3300", "2026/11/01")
        Dim id2 = SeikyuData.RegisterKobetsu(list, k, 6001, "12000", "2026/11/01")
        Assert.Equal(2, Ui.Get(Function() list.dgvSeikyuList.Rows.Count))
        Ui.CloseAll()
    End Sub

End Class

''' <summary>
''' Records the invoice jobs need: a contract (property, room, tenant) and invoices made through the
''' program's own screens.
''' </summary>
Public Module SeikyuData

    Private _next As Integer = 0

    Public Class KeiyakuRec
        Public KeiyakuId As Integer
        Public KysId As Integer
        Public KysMei As String
        Public BukkenId As Integer
        Public BukkenMei As String
        Public RoomNo As String
    End Class

    ''' <summary>A contract of a new tenant on a new room of a new property.</summary>
    Public Function Contract(name As String) As KeiyakuRec
        _next += 1
        Dim n = CInt(Db.Scalar("SELECT ISNULL(MAX(KYS_ID),0) FROM M_KYS")) + 1
        Dim r As New KeiyakuRec With {.KysId = n, .KysMei = name & "様", .BukkenId = 900 + n, .BukkenMei = name & "ハイツ",
                                      .RoomNo = "10" & _next, .KeiyakuId = 800 + n}
        Db.Table("INSERT INTO M_KYS (KYS_ID, KYS_MEI, KYS_MEI_KANA, POST_CD, ADDR1, DFG, UPDATEID, UPDATETIME) VALUES (@I, @M, N'ｹｲﾔｸｼｬ', '1000001', N'東京都千代田区1-1', 0, 'admin', GETDATE())",
                 "@I", r.KysId, "@M", r.KysMei)
        Db.Table("INSERT INTO T_BUKKEN (BUKKEN_ID, BUKKEN_NO, BUKKEN_MEI, DFG, UPDATEID, UPDATETIME) VALUES (@I, @I, @M, 0, 'admin', GETDATE())",
                 "@I", r.BukkenId, "@M", r.BukkenMei)
        Db.Table("INSERT INTO T_ROOM (BUKKEN_ID, ROOM_ID, ROOM_NO, OWNER_ID, DFG, UPDATEID, UPDATETIME) VALUES (@B, 1, @R, 1, 0, 'admin', GETDATE())",
                 "@B", r.BukkenId, "@R", r.RoomNo)
        Db.Table("INSERT INTO T_KEIYAKU (KEIYAKU_ID, KY_SEQ, KY_RENEW_SEQ, KY_UPD_SEQ, BUKKEN_ID, ROOM_ID, KYS_ID, DFG, UPDATEID, UPDATETIME) VALUES (@K, 1, 1, 1, @B, 1, @Y, 0, 'admin', GETDATE())",
                 "@K", r.KeiyakuId, "@B", r.BukkenId, "@Y", r.KysId)
        Return r
    End Function

    Public Function OpenKobetsuList(menu As frmMenu) As frmKeiyakushaSeikyuList
        Ui.Click(menu.btnKeiyakushaSeikyuList)
        Return Ui.WaitForm(Of frmKeiyakushaSeikyuList)()
    End Function

    ''' <summary>Registers one ad-hoc invoice through 登録 of the list and returns its SEIKYU_ID.</summary>
    Public Function RegisterKobetsu(list As frmKeiyakushaSeikyuList, k As KeiyakuRec, item As Integer, gaku As String,
                                    month As String) As Integer
        Ui.Click(list.btnIns)
        Dim ent = Ui.WaitForm(Of frmKeiyakushaSeikyuEnt)()
        Ui.Do(Sub()
                  ent.txtSEIKYU_MONTH.Value = Date.Parse(month)
                  ent.txtSEIKYU_DATE.Value = Date.Parse(month).AddDays(24)
              End Sub)
        Ui.SetText(ent.txtSEIKYUSAKI_ID, CStr(k.KysId))
        Ui.SetText(ent.txtKEIYAKU_ID, CStr(k.KeiyakuId))
        Ui.Do(Sub() ent.cmbNyukinItem.SelectedValue = CStr(item))
        Ui.SetText(ent.txtSEIKYU_GAKU, gaku)
        Ui.Do(Sub() ent.cmbSeikyushoHakkoFlg.SelectedValue = "1")
        Ui.Do(Sub() ent.btnExc.Focus())
        Ui.Click(ent.btnExc)
        Assert.Contains("登録", Ui.Answer(DialogResult.Yes))
        Dim done = Ui.Answer()
        Assert.Contains("請求ID", done)
        Return CInt(done.Substring(done.IndexOf("請求ID：") + 5).Trim().Split(" "c, "。"c)(0))
    End Function

End Module
