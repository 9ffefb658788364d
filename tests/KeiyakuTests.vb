''' <summary>J17-J18: the contract list (契約一覧) and the contract entry (契約登録).</summary>
<Collection("REMS")>
Public Class KeiyakuTests

    <Fact>
    Public Sub J18_Keiyaku_RegisterTwo_ListFindsThem()
        Dim menu = Session.LoginAsAdmin()
        Ky.Seed(10)
        Ui.Click(menu.btnKeiyakuList)
        Dim list = Ui.WaitForm(Of frmKeiyakuList)()

        Assert.Contains("完了", Ky.Register(list, 10, 0, 10))
        Assert.Contains("完了", Ky.Register(list, 10, 1, 11))

        Dim t = Db.Table("SELECT K.KYS_ID, R.ROOM_NO, K.KEIYAKU_STATUS FROM T_KEIYAKU K JOIN T_ROOM R ON R.BUKKEN_ID = K.BUKKEN_ID AND R.ROOM_ID = K.ROOM_ID WHERE K.BUKKEN_ID = 10 ORDER BY R.ROOM_NO")
        Assert.Equal(2, t.Rows.Count)
        Assert.Equal("101", CStr(t.Rows(0)("ROOM_NO")))
        Assert.Equal(11, CInt(t.Rows(1)("KYS_ID")))
        Assert.Equal(2, CInt(Db.Scalar("SELECT COUNT(*) FROM T_KEIYAKU_TENANT T JOIN T_KEIYAKU K ON K.KEIYAKU_ID = T.KEIYAKU_ID WHERE K.BUKKEN_ID = 10")))

        Ui.SetText(list.txtBukkenNo, "10")
        Ui.Click(list.btnSearch)
        Dim names = Ui.Get(Function() list.dgvKeiyakuList.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("colKYS_mei").Value)).ToList())
        Assert.Equal({"山田太郎10", "鈴木花子11"}, names.OrderBy(Function(n) n).ToArray())
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub J18_Keiyaku_RoomLeftEmpty_ShowsItsMessage_WritesNothing()
        Dim menu = Session.LoginAsAdmin()
        Ky.Seed(20)
        Ui.Click(menu.btnKeiyakuList)
        Dim list = Ui.WaitForm(Of frmKeiyakuList)()
        Ui.Click(list.btnKeiyakuIns)
        Dim ent = Ui.WaitForm(Of frmKeiyakuEnt)()
        Ky.Type(ent.txtBukken_no, "20", ent.txtKys_id)
        Ky.Type(ent.txtKys_id, "20", ent.txtKeiyaku_tanto_id)
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Assert.Equal("部屋番号を入力してください。", Ui.Answer())
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM T_KEIYAKU WHERE BUKKEN_ID = 20")))
        Ui.CloseAll()
    End Sub

End Class

''' <summary>Contract steps as a user takes them, and what a contract needs.</summary>
Friend NotInheritable Class Ky

    Public Shared Sub Type(box As Control, text As String, [next] As Control)
        Ui.SetText(box, text)
        Ui.Act(Sub() [next].Focus())
    End Sub

    ''' <summary>
    ''' 契約登録 from the list: property number, a room picked from the ▲ list, the tenant, the contract
    ''' dates, then 実行. Returns the completion message.
    ''' </summary>
    Public Shared Function Register(list As frmKeiyakuList, bukkenNo As Integer, roomIndex As Integer, kysId As Integer) As String
        Ui.Click(list.btnKeiyakuIns)
        Dim ent = Ui.WaitForm(Of frmKeiyakuEnt)()
        Type(ent.txtBukken_no, CStr(bukkenNo), ent.txtKys_id)
        Ui.Click(ent.btnLst)
        Ui.Act(Sub()
                   ent.lstRoom.SelectedIndex = roomIndex
                   ent.lstRoom.GetType().GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ent.lstRoom, {EventArgs.Empty})
               End Sub)
        Type(ent.txtKys_id, CStr(kysId), ent.txtKeiyaku_tanto_id)
        Ui.Do(Sub()
                  ent.txtKeiyaku_date.Value = Date.Today.AddDays(10)
                  ent.txtKeiyaku_kikan_from.Value = Date.Today.AddDays(20)
                  ent.txtKeiyaku_kikan_to.Value = Date.Today.AddDays(20).AddYears(2).AddDays(-1)
              End Sub)
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Return Ui.Answer()
    End Function

    ''' <summary>An owner, a property (number = id) with rooms 101 and 102, and tenants id and id + 1.</summary>
    Public Shared Sub Seed(id As Integer)
        Db.Table("INSERT INTO M_OWNER (OWNER_ID, OWNER_KBN, OWNER_MEI, OWNER_MEI_KANA, UPDATETIME) VALUES (@I, 1, N'家主一郎', N'ﾔﾇｼｲﾁﾛｳ', GETDATE())", "@I", id)
        Db.Table("INSERT INTO T_BUKKEN (BUKKEN_ID, BUKKEN_NO, BUKKEN_MEI, BUKKEN_MEI_KANA, OWN_CLASS_CD, KASHINUSHI_ID, OWNER_ID, OWN_START_DATE, BK_CLASS_CD, RENT_NYUKIN_KBN, NYUKIN_KOUZA1, NYUKIN_KOUZA2, SEIKYU_MONTH_KBN_DEF, UPDATETIME) VALUES (@I, @I, N'テスト荘', N'ﾃｽﾄｿｳ', 1, @I, @I, '2020-01-01', 1, 0, 1, 1, 1, GETDATE())", "@I", id)
        Db.Table("INSERT INTO T_ROOM (BUKKEN_ID, ROOM_ID, ROOM_NO, ROOM_CLASS_ID, UPDATETIME) VALUES (@I, 1, N'101', 1, GETDATE())", "@I", id)
        Db.Table("INSERT INTO T_ROOM (BUKKEN_ID, ROOM_ID, ROOM_NO, ROOM_CLASS_ID, UPDATETIME) VALUES (@I, 2, N'102', 1, GETDATE())", "@I", id)
        Db.Table("INSERT INTO M_KYS (KYS_ID, KYS_KBN, KYS_MEI, KYS_MEI_KANA, UPDATETIME) VALUES (@I, 1, N'山田太郎' + CAST(@I AS NVARCHAR(10)), N'ﾔﾏﾀﾞﾀﾛｳ', GETDATE())", "@I", id)
        Db.Table("INSERT INTO M_KYS (KYS_ID, KYS_KBN, KYS_MEI, KYS_MEI_KANA, UPDATETIME) VALUES (@I + 1, 1, N'鈴木花子' + CAST(@I + 1 AS NVARCHAR(10)), N'ｽｽﾞｷﾊﾅｺ', GETDATE())", "@I", id)
    End Sub

End Class
