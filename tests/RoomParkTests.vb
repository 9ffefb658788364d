''' <summary>Parking spaces (駐車場) of a property.</summary>
<Collection("REMS")>
Public Class RoomParkTests

    ''' <summary>Registers parking spaces through 駐車場登録 on the property screen.</summary>
    Private Shared Sub AddSpaces(f As frmBukkenEnt, cls As String, ParamArray nos() As String)
        ' Each number goes through its own dialog: the loop clicks 駐車場登録, waits for
        ' frmRoomEnt_Park, types the number and picks the class. Rm.Execute then presses 実行,
        ' answers Yes and returns the message, so a missing completion message fails the test
        ' inside the loop.
        For Each no In nos
            Ui.Click(f.btnInsParking)
            Dim p = Ui.WaitForm(Of frmRoomEnt_Park)()
            Ui.SetText(p.txtROOM_NO, no)
            Bk.Choose(p.cmbRoomClass, cls)
            Assert.Contains("駐車場の登録が完了", Rm.Execute(p.btnExc))
        Next
    End Sub

    ''' <summary>
    ''' Returns one string per T_ROOM row of the property, such as "P2 駐車場 1" (number, class name,
    ''' DFG), ordered by ROOM_NO. Rooms such as 101 come back too, which is why callers keep only
    ''' rows starting with "P". Logically deleted rows also stay in the result, with DFG 1.
    ''' </summary>
    Private Shared Function Spaces(id As Integer) As String()
        Return Db.Table("SELECT a.ROOM_NO, b.ROOM_CLASS_MEI, a.DFG FROM T_ROOM a JOIN M_ROOM_CLASS b ON a.ROOM_CLASS_ID = b.ROOM_CLASS_ID WHERE a.BUKKEN_ID = @B ORDER BY a.ROOM_NO", "@B", id).
            Rows.Cast(Of DataRow).Select(Function(x) String.Join(" ", x.ItemArray.Select(Function(v) v.ToString()))).ToArray()
    End Function

    <Fact>
    Public Sub RoomEntPark_RegisterUpdateDelete()
        Dim menu = Session.LoginAsAdmin()
        Bk.RegisterOwners(menu, "駐車貸主", "駐車所有")
        Dim list = Bk.OpenList(menu)
        Dim id = Bk.RegisterBukken(list, "駐車荘", "ﾁｭｳｼｬｿｳ", "駐車貸主", "駐車所有")
        Dim f = Bk.OpenBukken(list, "駐車荘")
        ' Room 101 exists so the test can show that spaces stay out of the room grid, and the
        ' rules test can show that a space may not reuse a room's number.
        Rm.AddRooms(f, "101")

        ' register
        AddSpaces(f, "駐車場", "P1", "P2")
        Assert.Equal({"P1 駐車場 0", "P2 駐車場 0"}, Spaces(id).Where(Function(x) x.StartsWith("P")).ToArray())
        Assert.Equal({"P1", "P2"}, Bk.Column(f.dgvParkingList, "colROOM_NO_P").ToArray())
        ' parking spaces are not rooms
        Assert.Equal({"101"}, Bk.Column(f.dgvRoomList, "colROOM_NO").ToArray())

        ' update (grid double-click)
        Bk.DoubleClickRow(f.dgvParkingList, Bk.RowOf(f.dgvParkingList, "colROOM_NO_P", "P1"))
        ' The double-click opens the same dialog for update, already filled with the row's number.
        Dim p = Ui.WaitForm(Of frmRoomEnt_Park)()
        Assert.Equal("P1", Ui.Get(Function() p.txtROOM_NO.Text))
        Ui.SetText(p.txtROOM_NO, "P1A")
        Bk.Choose(p.cmbRoomClass, "バイク置場")
        Assert.Contains("駐車場の更新が完了", Rm.Execute(p.btnExc))
        ' The rename keeps the same row: there are still two P rows, and P1 is now P1A with the
        ' new class.
        Assert.Equal({"P1A バイク置場 0", "P2 駐車場 0"}, Spaces(id).Where(Function(x) x.StartsWith("P")).ToArray())

        ' delete (logical: DFG = 1)
        Bk.SelectRow(f.dgvParkingList, Bk.RowOf(f.dgvParkingList, "colROOM_NO_P", "P2"))
        ' 削除 opens the dialog for the selected row, filled with its number. Nothing is deleted
        ' until 実行 is confirmed.
        Ui.Click(f.btnDelParking)
        p = Ui.WaitForm(Of frmRoomEnt_Park)()
        Assert.Equal("P2", Ui.Get(Function() p.txtROOM_NO.Text))
        Assert.Contains("駐車場の削除が完了", Rm.Execute(p.btnExc))
        ' P2 stays in T_ROOM with DFG 1, while the parking grid lists only P1A.
        Assert.Equal({"P1A バイク置場 0", "P2 駐車場 1"}, Spaces(id).Where(Function(x) x.StartsWith("P")).ToArray())
        Assert.Equal({"P1A"}, Bk.Column(f.dgvParkingList, "colROOM_NO_P").ToArray())
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub RoomEntPark_Rules_RequiredNumberDuplicateNothingChangedNoSelection()
        Dim menu = Session.LoginAsAdmin()
        Bk.RegisterOwners(menu, "規則駐車貸主", "規則駐車所有")
        Dim list = Bk.OpenList(menu)
        Dim id = Bk.RegisterBukken(list, "規則駐車荘", "ｷｿｸﾁｭｳｼｬｿｳ", "規則駐車貸主", "規則駐車所有")
        Dim f = Bk.OpenBukken(list, "規則駐車荘")
        Rm.AddRooms(f, "101")
        AddSpaces(f, "駐車場", "P1", "P2")
        ' This snapshot holds every row, rooms included, and is compared at the end to prove that
        ' the refused steps wrote nothing.
        Dim before = Spaces(id)

        ' no row selected
        Ui.Do(Sub() f.dgvParkingList.ClearSelection())
        ' With no row selected, 更新 answers with a message instead of opening the dialog.
        Ui.Click(f.btnUpdParking)
        Assert.Contains("1件選択してください", Ui.Answer())

        ' register: the number is required and must be new in the property (rooms included)
        Ui.Click(f.btnInsParking)
        Dim p = Ui.WaitForm(Of frmRoomEnt_Park)()
        Bk.Choose(p.cmbRoomClass, "バイク置場")
        ' A blank number is refused before any duplicate check runs.
        Assert.Contains("部屋番号を入力してください", Rm.Execute(p.btnExc))
        Ui.SetText(p.txtROOM_NO, "101")
        ' "101" is a room number, so the uniqueness check covers the property's rooms as well as
        ' its spaces.
        Assert.Contains("部屋番号（101）はすでに登録されています", Rm.Execute(p.btnExc))
        Ui.Click(p.btnEnd)

        ' update: unchanged is not saved, a duplicate number is refused
        Bk.DoubleClickRow(f.dgvParkingList, Bk.RowOf(f.dgvParkingList, "colROOM_NO_P", "P1"))
        p = Ui.WaitForm(Of frmRoomEnt_Park)()
        ' Pressing 実行 with nothing changed, then confirming, yields "更新するデータがありません".
        Bk.Press(p.btnExc)
        Ui.Answer(DialogResult.Yes)
        Assert.Contains("更新するデータがありません", Ui.Answer())
        ' P2 is another live space, so renaming P1 to it is refused.
        Ui.SetText(p.txtROOM_NO, "P2")
        Assert.Contains("部屋番号（P2）はすでに登録されています", Rm.Execute(p.btnExc))
        Ui.Click(p.btnEnd)
        ' The rows match the snapshot, so none of the refused attempts changed a row.
        Assert.Equal(before, Spaces(id))
        Ui.CloseAll()
    End Sub

End Class
