''' <summary>Steps of the room screen (frmRoomEnt), as a user does them.</summary>
Friend NotInheritable Class Rm

    ''' <summary>Registers rooms through 部屋登録 on the property screen, with their numbers only.</summary>
    Public Shared Sub AddRooms(f As frmBukkenEnt, ParamArray nos() As String)
        For Each no In nos
            Ui.Click(f.btnInsRoom)
            Dim r = Ui.WaitForm(Of frmRoomEnt)()
            Ui.SetText(r.txtROOM_NO, no)
            Assert.Contains("部屋の登録が完了", Rm.Execute(r.btnExc))
        Next
    End Sub

    ''' <summary>Opens the room of the number in the property's room grid by a double-click (更新).</summary>
    Public Shared Function OpenRoom(f As frmBukkenEnt, no As String) As frmRoomEnt
        Bk.DoubleClickRow(f.dgvRoomList, Bk.RowOf(f.dgvRoomList, "colROOM_NO", no))
        Return Ui.WaitForm(Of frmRoomEnt)()
    End Function

    ''' <summary>Fills the bottom new row of the 月次 billing grid (grid "Keiyaku": the 契約時 one): picks the 入金項目, types the amount (Nothing: left blank), picks the 税区分 and 請求月 of the codes.</summary>
    Public Shared Sub AddMonthly(r As frmRoomEnt, item As String, amount As String, taxKbn As Integer, month As Integer, Optional grid As String = "Maitsuki")
        Ui.Do(Sub()
                  r.tabMain.SelectedTab = r.tabBase
                  r.tabDetail.SelectedTab = r.tabNyukin
              End Sub)
        Dim g = If(grid = "Keiyaku", r.dgvKeiyaku, r.dgvMaitsuki)
        Dim row = Ui.Get(Function() g.NewRowIndex)
        Ky.TypeCell(g, row, "cmb" & grid & "_Nyukin", item)
        If amount IsNot Nothing Then Ky.TypeCell(g, row, "txt" & grid & "_Seikyugaku", amount)
        Ky.TypeCell(g, row, "cmb" & grid & "_Zeikubun", taxKbn)
        Ky.TypeCell(g, row, "cmb" & grid & "_Seikyutsuki", month)
    End Sub

    ''' <summary>Clicks a grid's check box (e.g. a 契約時 row's 預り対象), ticking or unticking it, and leaves the cell.</summary>
    Public Shared Sub ClickBox(grid As DataGridView, col As String, row As Integer)
        Grid16.ClickCell(grid, col, row)
        Ui.Do(Sub() grid.EndEdit())
    End Sub

    ''' <summary>Presses 実行, confirms and returns the message that follows.</summary>
    Public Shared Function Execute(exc As Button) As String
        Bk.Press(exc)
        Ui.Answer(DialogResult.Yes)
        Return Ui.Answer()
    End Function

End Class

''' <summary>Rooms (部屋) of a property.</summary>
<Collection("REMS")>
Public Class RoomTests

    <Fact>
    Public Sub RoomEnt_Register()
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

    <Fact>
    Public Sub RoomEnt_UpdateWithBillingItems()
        Dim menu = Session.LoginAsAdmin()
        Bk.RegisterOwners(menu, "更新部屋貸主", "更新部屋所有")
        Dim list = Bk.OpenList(menu)
        Dim id = Bk.RegisterBukken(list, "更新部屋荘", "ｺｳｼﾝﾍﾔｿｳ", "更新部屋貸主", "更新部屋所有")
        Dim f = Bk.OpenBukken(list, "更新部屋荘")
        Rm.AddRooms(f, "201", "202")

        Dim r = Rm.OpenRoom(f, "201")
        Assert.Equal("部屋情報(更新)", Ui.Get(Function() r.Text))
        Ui.SetText(r.txtROOM_NO, "201A")
        Ui.SetText(r.txtFLOOR_COUNT, "2")
        Ui.SetText(r.txtROOM_SIZE, "25.5")
        Bk.Choose(r.cmbFloorPlan, "2DK")
        Ui.Do(Sub() r.tabDetail.SelectedTab = r.tabKeiyakujoken)
        Bk.Choose(r.cmbKeiyakuClass, "定期借家")
        Rm.AddMonthly(r, "1001", "50000", 1, 3)
        Rm.AddMonthly(r, "1002", "3000", 1, 3)
        ' 契約時: 敷金 ticked as 預り対象, 礼金 ticked and unticked again, 仲介手数料 never ticked
        For Each item In {"2001", "2003", "2004"}
            Rm.AddMonthly(r, item, "10000", 1, 3, "Keiyaku")
        Next
        Rm.ClickBox(r.dgvKeiyaku, "chkKeiyaku_Azukari", 0)
        Rm.ClickBox(r.dgvKeiyaku, "chkKeiyaku_Azukari", 1)
        Rm.ClickBox(r.dgvKeiyaku, "chkKeiyaku_Azukari", 1)
        Assert.Contains("部屋の更新が完了", Rm.Execute(r.btnExc))

        Dim rows = Db.Table("SELECT ROOM_NO, FLOOR_COUNT, ROOM_SIZE, FLOOR_PLAN_CD, KEIYAKU_CLASS_CD FROM T_ROOM WHERE BUKKEN_ID = @B AND DFG = 0 ORDER BY ROOM_NO", "@B", id)
        Assert.Equal({"201A", "202"}, rows.Rows.Cast(Of DataRow).Select(Function(x) CStr(x(0))).ToArray())
        Assert.Equal(2, CInt(rows.Rows(0)("FLOOR_COUNT")))
        Assert.Equal("25.5", CStr(rows.Rows(0)("ROOM_SIZE")))
        Assert.Equal(6, CInt(rows.Rows(0)("FLOOR_PLAN_CD")))
        Assert.Equal(2, CInt(rows.Rows(0)("KEIYAKU_CLASS_CD")))
        Assert.Equal({"201A", "202"}, Bk.Column(f.dgvRoomList, "colROOM_NO").ToArray())
        Dim items = Function() Db.Table("SELECT NYUKIN_ITEM, SEIKYU_GAKU, TAX_KBN, SEIKYU_MONTH_KBN, DEPOSIT_FLG FROM T_ROOM_SEIKYU WHERE BUKKEN_ID = @B ORDER BY NYUKIN_ITEM", "@B", id).Rows.Cast(Of DataRow).Select(Function(x) String.Join(" ", x.ItemArray.Select(Function(v) If(IsDBNull(v), "-", CStr(CDec(v)))))).ToArray()
        ' (the 月次 rows have no 預り対象 flag)
        Assert.Equal({"1001 50000 1 3 -", "1002 3000 1 3 -", "2001 10000 1 3 1", "2003 10000 1 3 0", "2004 10000 1 3 0"}, items())

        ' opened again, the room shows its billing items by name and its ticked 預り対象 box ticked
        r = Rm.OpenRoom(f, "201A")
        Assert.Equal("2DK 定期借家", Ui.Get(Function() r.cmbFloorPlan.Text & " " & r.cmbKeiyakuClass.Text))
        Assert.Equal({"賃料", "共益費"}, Bk.Column(r.dgvMaitsuki, "cmbMaitsuki_Nyukin"))
        Assert.Equal({"非課税", "非課税"}, Bk.Column(r.dgvMaitsuki, "cmbMaitsuki_Zeikubun"))
        Assert.Equal({"当月", "当月"}, Bk.Column(r.dgvMaitsuki, "cmbMaitsuki_Seikyutsuki"))
        Assert.Equal({"50,000", "3,000"}, Bk.Column(r.dgvMaitsuki, "txtMaitsuki_Seikyugaku"))
        Assert.Equal({"True", "False", "False"}, Bk.Column(r.dgvKeiyaku, "chkKeiyaku_Azukari"))
        ' saved again with picks in an existing row (共益費 内税, 翌月), a 契約時 amount changed and the boxes untouched: each keeps its flag
        Ky.TypeCell(r.dgvMaitsuki, 1, "cmbMaitsuki_Zeikubun", 3)
        Ky.TypeCell(r.dgvMaitsuki, 1, "cmbMaitsuki_Seikyutsuki", 4)
        Ky.TypeCell(r.dgvKeiyaku, Bk.RowOf(r.dgvKeiyaku, "cmbKeiyaku_Nyukin", "仲介手数料"), "txtKeiyaku_Seikyugaku", "20000")
        Assert.Contains("部屋の更新が完了", Rm.Execute(r.btnExc))
        Assert.Equal({"1001 50000 1 3 -", "1002 3000 3 4 -", "2001 10000 1 3 1", "2003 10000 1 3 0", "2004 20000 1 3 0"}, items())
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub RoomEnt_Delete()
        Dim menu = Session.LoginAsAdmin()
        Bk.RegisterOwners(menu, "削除部屋貸主", "削除部屋所有")
        Dim list = Bk.OpenList(menu)
        Dim id = Bk.RegisterBukken(list, "削除部屋荘", "ｻｸｼﾞｮﾍﾔｿｳ", "削除部屋貸主", "削除部屋所有")
        Dim f = Bk.OpenBukken(list, "削除部屋荘")
        Rm.AddRooms(f, "301", "302")

        Bk.SelectRow(f.dgvRoomList, Bk.RowOf(f.dgvRoomList, "colROOM_NO", "301"))
        Ui.Click(f.btnDelRoom)
        Dim r = Ui.WaitForm(Of frmRoomEnt)()
        Assert.Equal("部屋情報(削除)", Ui.Get(Function() r.Text))
        Assert.Equal("301", Ui.Get(Function() r.txtROOM_NO.Text))
        Assert.Contains("部屋の削除が完了", Rm.Execute(r.btnExc))

        ' logical delete: the row stays with DFG = 1
        Dim rows = Db.Table("SELECT ROOM_NO, DFG FROM T_ROOM WHERE BUKKEN_ID = @B ORDER BY ROOM_NO", "@B", id)
        Assert.Equal({"301 1", "302 0"}, rows.Rows.Cast(Of DataRow).Select(Function(x) x(0).ToString() & " " & x(1).ToString()).ToArray())
        Assert.Equal({"302"}, Bk.Column(f.dgvRoomList, "colROOM_NO").ToArray())
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub RoomEnt_Rules_RequiredNumberDuplicateNumberUnsettledCancellation()
        Dim menu = Session.LoginAsAdmin()
        Bk.RegisterOwners(menu, "規則部屋貸主", "規則部屋所有")
        Dim list = Bk.OpenList(menu)
        Dim id = Bk.RegisterBukken(list, "規則部屋荘", "ｷｿｸﾍﾔｿｳ", "規則部屋貸主", "規則部屋所有")
        Dim f = Bk.OpenBukken(list, "規則部屋荘")
        Rm.AddRooms(f, "401", "402")
        Dim before = CInt(Db.Scalar("SELECT COUNT(*) FROM T_ROOM WHERE BUKKEN_ID = @B", "@B", id))

        ' register: the room number is required and must be new in the property
        Ui.Click(f.btnInsRoom)
        Dim r = Ui.WaitForm(Of frmRoomEnt)()
        Ui.SetText(r.txtROOM_SIZE, "20")
        Assert.Contains("部屋番号を入力してください", Rm.Execute(r.btnExc))
        Ui.SetText(r.txtROOM_NO, "402")
        Assert.Contains("部屋番号（402）はすでに登録されています", Rm.Execute(r.btnExc))
        ' update: a duplicate number is refused too, nothing unchanged is saved
        Ui.Click(r.btnEnd)
        r = Rm.OpenRoom(f, "401")
        Bk.Press(r.btnExc)
        Ui.Answer(DialogResult.Yes)
        Assert.Contains("更新するデータがありません", Ui.Answer())
        Ui.SetText(r.txtROOM_NO, "402")
        Assert.Contains("部屋番号（402）はすでに登録されています", Rm.Execute(r.btnExc))
        ' a billing row needs its amount
        Ui.SetText(r.txtROOM_NO, "401")
        Rm.AddMonthly(r, "1001", Nothing, 1, 3)
        Assert.Contains("請求額を入力してください", Rm.Execute(r.btnExc))
        Ui.Click(r.btnEnd)
        Assert.Equal(before, CInt(Db.Scalar("SELECT COUNT(*) FROM T_ROOM WHERE BUKKEN_ID = @B", "@B", id)))
        Assert.Equal({"401", "402"}, Bk.Column(f.dgvRoomList, "colROOM_NO").ToArray())
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM T_ROOM_SEIKYU WHERE BUKKEN_ID = @B", "@B", id)))

        ' delete: a room whose contract's cancellation is not settled yet stays
        Dim room = CInt(Db.Scalar("SELECT ROOM_ID FROM T_ROOM WHERE BUKKEN_ID = @B AND ROOM_NO = '401'", "@B", id))
        Db.Execute("INSERT INTO T_KEIYAKU (KEIYAKU_ID, KY_SEQ, BUKKEN_ID, ROOM_ID, DFG, UPDATETIME) VALUES (9401, 1, @B, @R, 0, GETDATE())", "@B", id, "@R", room)
        Db.Execute("INSERT INTO T_KEIYAKU_CANCEL (KEIYAKU_ID, KY_SEQ, BUKKEN_ID, ROOM_ID, SEISAN_STATUS, DFG, UPDATETIME) VALUES (9401, 1, @B, @R, 0, 0, GETDATE())", "@B", id, "@R", room)
        Bk.SelectRow(f.dgvRoomList, Bk.RowOf(f.dgvRoomList, "colROOM_NO", "401"))
        Ui.Click(f.btnDelRoom)
        r = Ui.WaitForm(Of frmRoomEnt)()
        Assert.Contains("精算が確定していない情報があります", Rm.Execute(r.btnExc))
        Assert.Equal(0, CInt(Db.Scalar("SELECT DFG FROM T_ROOM WHERE BUKKEN_ID = @B AND ROOM_ID = @R", "@B", id, "@R", room)))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub RoomEnt_ChangeOwner_KeptInHistory()
        Dim menu = Session.LoginAsAdmin()
        Dim owners = Bk.RegisterOwners(menu, "区分貸主", "区分前所有", "区分後所有")
        Dim list = Bk.OpenList(menu)
        ' a property of 区分: each room has its own lessor and owner
        Dim b = Bk.NewBukken(list, "区分館", "ｸﾌﾞﾝｶﾝ", Nothing, Nothing)
        Ui.Do(Sub() b.tabMain.SelectedTab = b.tabBase)
        Bk.Choose(b.cmbOwnClassCD, "区分")
        Assert.Contains("登録", Bk.Execute(b))
        Dim id = CInt(Db.Scalar("SELECT BUKKEN_ID FROM T_BUKKEN WHERE BUKKEN_MEI = @M AND DFG = 0", "@M", "区分館"))
        Dim f = Bk.OpenBukken(list, "区分館")
        For Each no In {"501", "502"}
            Ui.Click(f.btnInsRoom)
            Dim n = Ui.WaitForm(Of frmRoomEnt)()
            Ui.SetText(n.txtROOM_NO, no)
            Ui.Do(Sub() n.tabMain.SelectedTab = n.tabKeiyaku)
            Bk.PickOwner(n.btnOwnerSearch_K, "区分貸主")
            Bk.PickOwner(n.btnOwnerSearch, "区分前所有")
            Ui.Do(Sub() n.txtOWN_START_DATE.Value = Date.Today)
            Assert.Contains("部屋の登録が完了", Rm.Execute(n.btnExc))
        Next

        Dim r = Rm.OpenRoom(f, "501")
        Ui.Do(Sub() r.tabMain.SelectedTab = r.tabKeiyaku)
        ' nothing changed: nothing to change
        Bk.Press(r.btnUpdRoomOwn)
        Ui.Answer(DialogResult.OK)
        Assert.Contains("更新するデータがありません", Ui.Answer())
        ' a new owner is not saved through 実行
        Bk.PickOwner(r.btnOwnerSearch, "区分後所有")
        Assert.Contains("「所有者変更」から行ってください", Rm.Execute(r.btnExc))
        Assert.Equal(owners(1), CInt(Db.Scalar("SELECT OWNER_ID FROM T_ROOM WHERE BUKKEN_ID = @B AND ROOM_NO = '501'", "@B", id)))

        Ui.Do(Sub() r.txtOWN_START_DATE.Value = Date.Today.AddDays(30))
        Bk.Press(r.btnUpdRoomOwn)
        Ui.Answer(DialogResult.OK)
        Assert.Contains("部屋の所有者変更が完了", Ui.Answer())

        Dim rooms = Db.Table("SELECT ROOM_NO, ROOM_ID, OWNER_ID FROM T_ROOM WHERE BUKKEN_ID = @B ORDER BY ROOM_NO", "@B", id)
        Assert.Equal(owners(2), CInt(rooms.Rows(0)("OWNER_ID")))
        Assert.Equal(owners(1), CInt(rooms.Rows(1)("OWNER_ID")))
        Dim hist = Db.Table("SELECT SEQ_NO, KASHINUSHI_ID, OWNER_ID, OWN_START_DATE, OWN_END_DATE FROM T_ROOM_OWN WHERE BUKKEN_ID = @B AND ROOM_ID = @R ORDER BY SEQ_NO", "@B", id, "@R", rooms.Rows(0)("ROOM_ID"))
        Assert.Equal(2, hist.Rows.Count)
        Assert.Equal(owners(1), CInt(hist.Rows(0)("OWNER_ID")))
        ' the former owner's term ends the day before the new one starts
        Assert.Equal(Date.Today.AddDays(29), CDate(hist.Rows(0)("OWN_END_DATE")))
        Assert.Equal(owners(2), CInt(hist.Rows(1)("OWNER_ID")))
        Assert.Equal(owners(0), CInt(hist.Rows(1)("KASHINUSHI_ID")))
        Assert.Equal(Date.Today.AddDays(30), CDate(hist.Rows(1)("OWN_START_DATE")))
        Assert.True(IsDBNull(hist.Rows(1)("OWN_END_DATE")))
        Assert.Equal(1, CInt(Db.Scalar("SELECT COUNT(*) FROM T_ROOM_OWN WHERE BUKKEN_ID = @B AND ROOM_ID = @R", "@B", id, "@R", rooms.Rows(1)("ROOM_ID"))))
        ' the screen shows the history, newest first
        Assert.Equal({"区分後所有", "区分前所有"}, Bk.Column(r.dgvRoomOwnList, "colOWNER_MEI").ToArray())
        Ui.CloseAll()
    End Sub

End Class
