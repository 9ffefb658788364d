''' <summary>J32: receipts from owners and vendors against owner invoices.</summary>
<Collection("REMS")>
Public Class YanushiNyukinTests

    <Fact>
    Public Sub YanushiNyukin_RegisterUpdateDelete_AgainstOwnerInvoice()
        Dim owner = YanushiNyukinData.NewOwner("家主　太郎")
        Dim s1 = YanushiNyukinData.NewOwnerSeikyu(owner, "2026/10/01", 11000)
        YanushiNyukinData.NewOwnerSeikyu(owner, "2026/11/01", 22000)

        Dim menu = Session.LoginAsAdmin()
        Ui.Click(menu.btnYanushiNyukinList)
        Dim list = Ui.WaitForm(Of frmYanushiNyukinList)()
        Ui.Do(Sub() list.rbYanushi.Checked = True)
        Ui.SetText(list.txtSeikyusaki_id, CStr(owner))
        Ui.Click(list.btnSearch)
        Assert.Equal(2, Ui.Get(Function() list.dgvYanishiNyukinList.Rows.Count))

        ' 入金登録: 5,000 of 11,000
        Dim row = RowOf(list, s1)
        NyukinData.SelectRow(list.dgvYanishiNyukinList, row)
        Ui.Click(list.btnIns)
        Dim ent = Ui.WaitForm(Of frmYanushiNyukin)()
        Ui.SetText(ent.txtNyukin_Gaku, "5000")
        Ui.Do(Sub()
                  ent.txtNyukinHi.Value = New Date(2026, 10, 10)
                  ent.cmbNyukin_KBN.SelectedValue = 2
                  ent.btnExc.Focus()
              End Sub)
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Ui.Answer(DialogResult.Yes)
        Assert.Contains("完了", Ui.Answer())
        Assert.Equal(5000D, CDec(Db.Scalar("SELECT SUM(NYUKIN_GAKU) FROM T_OWNER_NYUKIN WHERE OWNER_SEIKYU_ID = @S AND DFG = 0", "@S", s1)))
        Assert.Equal("6,000", Ui.Get(Function() CStr(list.dgvYanishiNyukinList.Rows(RowOf(list, s1)).Cells("colMISHU").FormattedValue)))

        ' 入金更新: 11,000
        NyukinData.SelectRow(list.dgvYanishiNyukinList, RowOf(list, s1))
        Ui.Click(list.btnUpd)
        ent = Ui.WaitForm(Of frmYanushiNyukin)()
        Ui.SetText(ent.txtNyukin_Gaku, "11000")
        Ui.Do(Sub() ent.btnExc.Focus())
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Ui.Answer()
        Assert.Equal(11000D, CDec(Db.Scalar("SELECT SUM(NYUKIN_GAKU) FROM T_OWNER_NYUKIN WHERE OWNER_SEIKYU_ID = @S AND DFG = 0", "@S", s1)))

        ' 入金削除
        NyukinData.SelectRow(list.dgvYanishiNyukinList, RowOf(list, s1))
        Ui.Click(list.btnDel)
        ent = Ui.WaitForm(Of frmYanushiNyukin)()
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Ui.Answer()
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM T_OWNER_NYUKIN WHERE OWNER_SEIKYU_ID = @S AND DFG = 0", "@S", s1)))
        Ui.CloseAll()
    End Sub

    Private Shared Function RowOf(list As frmYanushiNyukinList, seikyu As Integer) As Integer
        Return Ui.Get(Function() list.dgvYanishiNyukinList.Rows.Cast(Of DataGridViewRow).First(
            Function(r) CStr(r.Cells("colOWNER_SEIKYU_ID").Value) = CStr(seikyu)).Index)
    End Function

End Class

''' <summary>Owners and their invoices (家主請求), as frmYanushiSeikyuEnt would write them.</summary>
Friend NotInheritable Class YanushiNyukinData

    Shared Function NewOwner(name As String) As Integer
        Dim id = NyukinData.NextId("seq_OWNER")
        NyukinData.Exec("INSERT INTO M_OWNER (OWNER_ID, OWNER_KBN, OWNER_MEI, OWNER_MEI_KANA, DFG, UPDATETIME) VALUES (@ID, 1, @MEI, 'ﾔﾇｼ', 0, SYSDATETIME())", "@ID", id, "@MEI", name)
        Return id
    End Function

    ''' <summary>An owner invoice with one line (SEIKYU_KBN 200 = owner) of the given amount.</summary>
    Shared Function NewOwnerSeikyu(owner As Integer, month As String, gaku As Decimal) As Integer
        Dim id = NyukinData.NextId("seq_OWNER_SEIKYU")
        Dim m = Date.Parse(month)
        NyukinData.Exec("INSERT INTO T_OWNER_SEIKYU (OWNER_SEIKYU_ID, NYUKIN_FLG, NYUKIN_GAKU_TOTAL, NYUKIN_YOTEI_DATE, SAKUSEI_MOTO_FUNC, SEIKYUSHO_HAKKO_FLG, SEIKYU_DATE, SEIKYU_GAKU_TOTAL, SEIKYU_MONTH, DFG, UPDATETIME) " &
             "VALUES (@ID, 0, 0, @D, 1, 0, @D, @G, @M, 0, SYSDATETIME())", "@ID", id, "@D", m.AddDays(-5), "@G", gaku, "@M", m)
        NyukinData.Exec("INSERT INTO T_OWNER_SEIKYUM (OWNER_SEIKYU_ID, SEQ_NO, NYUKIN_GAKU, NYUKIN_ITEM, SEIKYUSAKI_ID, SEIKYU_GAKU, SEIKYU_KBN, TAX_GAKU, TAX_KBN, TAX_RATE, DFG, UPDATETIME) " &
             "VALUES (@ID, 1, 0, 1004, @O, @G, 200, 0, 1, 0, 0, SYSDATETIME())", "@ID", id, "@O", owner, "@G", gaku)
        Return id
    End Function

End Class
