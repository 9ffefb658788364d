''' <summary>J13: rooms (部屋) of a property.</summary>
<Collection("REMS")>
Public Class RoomTests

    <Fact>
    Public Sub J13_RoomEnt_Register()
        Dim menu = Session.LoginAsAdmin()
        Bk.RegisterOwners(menu, "部屋貸主", "部屋所有")
        Dim list = Bk.OpenList(menu)
        Dim id = Bk.RegisterBukken(list, "部屋荘", "ﾍﾔｿｳ", "部屋貸主", "部屋所有")
        Dim f = Bk.OpenBukken(list, "部屋荘")
        For Each no In {"101", "102"}
            Ui.Click(f.btnInsRoom)
            Dim r = Ui.WaitForm(Of frmRoomEnt)()
            Ui.SetText(r.txtROOM_NO, no)
            Bk.Press(r.btnExc)
            Ui.Answer(DialogResult.Yes)
            Assert.Contains("登録", Ui.Answer())
        Next
        Assert.Equal({"101", "102"}, Db.Table("SELECT ROOM_NO FROM T_ROOM WHERE BUKKEN_ID = @B AND DFG = 0 ORDER BY ROOM_NO", "@B", id).Rows.Cast(Of DataRow).Select(Function(x) CStr(x(0))).ToArray())
        Ui.CloseAll()
    End Sub

End Class
