''' <summary>Billing items (frmNyukinItemList, frmNyukinItemEnt) and the deposit links (frmNyukinItemAssociate).</summary>
<Collection("REMS")>
Public Class NyukinItemTests

    Private Shared Function OpenItems(menu As frmMenu) As frmNyukinItemList
        Ui.Click(menu.btnNyukinItemList)
        Return Ui.WaitForm(Of frmNyukinItemList)()
    End Function

    ''' <summary>
    ''' Joins the first two cells of each row as "item:name", e.g. "1101:町内会費", so a check can match
    ''' number and name in one string.
    ''' </summary>
    Private Shared Function Items(grid As DataGridView) As List(Of String)
        Return Ui.Get(Function() grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value) & ":" & CStr(r.Cells(1).Value)).ToList())
    End Function

    Private Shared Sub SelectItem(grid As DataGridView, item As String)
        Ui.Do(Sub()
                  ' The row is matched on the first cell's Value, and First throws if the item is
                  ' not in the grid. The selection is not cleared, so rows selected earlier stay
                  ' selected.
                  Dim row = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = item)
                  grid.CurrentCell = row.Cells(0)
                  row.Selected = True
              End Sub)
    End Sub

    ''' <summary>登録 on the selected tab: number, name, print name and the first class.</summary>
    Private Shared Function Register(list As frmNyukinItemList, item As String, name As String) As String
        Ui.Click(list.btnIns)
        Dim ent = Ui.WaitForm(Of frmNyukinItemEnt)()
        Ui.SetText(ent.txtNYUKIN_ITEM, item)
        Ui.SetText(ent.txtNYUKIN_ITEM_MEI, name)
        Ui.SetText(ent.txtNYUKIN_ITEM_MEI_PR, name & "(印字)")
        Ui.Do(Sub() ent.cmbCLASS_KBN.SelectedIndex = 0)
        Ui.Click(ent.btnExc)
        ' The confirmation text must match exactly. The value from the second Answer is returned,
        ' so callers can check the completion message.
        Assert.Equal("登録してよろしいですか？", Ui.Answer(DialogResult.Yes))
        Dim done = Ui.Answer()
        ' Waits for the list to be back before the caller registers the next item.
        Ui.WaitForm(Of frmNyukinItemList)()
        Return done
    End Function

    <Fact>
    Public Sub Items_RegisterUpdateDeleteAndCsv()
        Dim list = OpenItems(Session.LoginAsAdmin())
        ' Items are registered on the normal tab, whose grid dgvNormal is read back below.
        Ui.Do(Sub() list.tabMain.SelectedTab = list.tabNormal)
        Assert.Contains("処理が完了しました。", Register(list, "1101", "町内会費"))
        Register(list, "1102", "ゴミ処理費")
        Assert.Contains("1101:町内会費", Items(list.dgvNormal))
        Assert.Contains("1102:ゴミ処理費", Items(list.dgvNormal))
        ' An item registered on the normal tab is stored with SETTEI_KBN 1.
        Assert.Equal(1, CInt(Db.Scalar("SELECT SETTEI_KBN FROM M_NYUKIN_ITEM WHERE NYUKIN_ITEM = 1101")))
        ' The print name is stored as the name plus (印字), as Register entered it.
        Assert.Equal("ゴミ処理費(印字)", Db.Scalar("SELECT NYUKIN_ITEM_MEI_PR FROM M_NYUKIN_ITEM WHERE NYUKIN_ITEM = 1102"))

        ' update the name of 1101
        SelectItem(list.dgvNormal, "1101")
        Ui.Click(list.btnUpd)
        Dim ent = Ui.WaitForm(Of frmNyukinItemEnt)()
        ' The update screen opens with the selected item's current name already filled in.
        Assert.Equal("町内会費", Ui.Get(Function() ent.txtNYUKIN_ITEM_MEI.Text))
        Ui.SetText(ent.txtNYUKIN_ITEM_MEI, "自治会費")
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Assert.Contains("処理が完了しました。", Ui.Answer())
        Ui.WaitForm(Of frmNyukinItemList)()
        Assert.Contains("1101:自治会費", Items(list.dgvNormal))
        Assert.Equal("自治会費", Db.Scalar("SELECT NYUKIN_ITEM_MEI FROM M_NYUKIN_ITEM WHERE NYUKIN_ITEM = 1101"))

        ' delete 1102
        SelectItem(list.dgvNormal, "1102")
        Ui.Click(list.btnDel)
        ent = Ui.WaitForm(Of frmNyukinItemEnt)()
        ' The delete runs from the entry screen without changing any field.
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Assert.Contains("処理が完了しました。", Ui.Answer())
        Ui.WaitForm(Of frmNyukinItemList)()
        Assert.DoesNotContain(Items(list.dgvNormal), Function(i) i.StartsWith("1102:"))
        ' Only rows with DFG = 0 are counted, so the check holds whether the row is removed or
        ' only flagged.
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM M_NYUKIN_ITEM WHERE NYUKIN_ITEM = 1102 AND DFG = 0")))

        ' CSV of every item
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "rems-items.csv")
        ' Deleting first means a file left from an earlier run cannot satisfy the checks below.
        ' File.Delete does not throw when the file is absent.
        IO.File.Delete(file)
        Ui.Click(list.btnCsv)
        Ui.ChooseFile(file)
        ' The completion message ends with the chosen path after a CRLF.
        Assert.Equal("CSV出力が完了しました。" & vbCrLf & file, Ui.Answer())
        ' The file is read with code page 932 so the Japanese names compare correctly.
        Dim lines = IO.File.ReadAllLines(file, Text.Encoding.GetEncoding(932))
        Assert.Contains(lines, Function(l) l.StartsWith("1101,自治会費,"))
        ' This test does not insert item 2001, so it must already exist in the database. Its
        ' presence shows that the export goes beyond the normal tab.
        Assert.Contains(lines, Function(l) l.StartsWith("2001,敷金,"))
        Assert.DoesNotContain(lines, Function(l) l.StartsWith("1102,"))
        Ui.CloseAll()
    End Sub

    ''' <summary>
    ''' Inserts a live item directly, using the name as the print name as well. The contract link
    ''' defaults to 0.
    ''' </summary>
    Private Shared Sub AddItem(item As Integer, name As String, setteiKbn As Integer, classKbn As Integer, Optional keiyaku As Integer = 0)
        Db.Table("INSERT INTO M_NYUKIN_ITEM (NYUKIN_ITEM, NYUKIN_ITEM_MEI, NYUKIN_ITEM_MEI_PR, SETTEI_KBN, CLASS_KBN, NYUKIN_ITEM_KEIYAKU, DFG, CREATEID, CREATEDATE, UPDATEID, UPDATETIME) " &
                 "VALUES (@I, @M, @M, @S, @C, @K, 0, 'test', SYSDATETIME(), 'test', SYSDATETIME())", "@I", item, "@M", name, "@S", setteiKbn, "@C", classKbn, "@K", keiyaku)
    End Sub

    <Fact>
    Public Sub ItemEnt_RefusesAnItemInUseASystemItemAWrongNumberAndADuplicate()
        ' Both items lie in the normal range, and only 1103 is then billed by a room. 1104 is
        ' reused below as the duplicate number.
        AddItem(1103, "使用中の項目", 1, 490)
        AddItem(1104, "未使用の項目", 1, 490)
        Db.Table("INSERT INTO T_ROOM_SEIKYU (BUKKEN_ID, ROOM_ID, NYUKIN_ITEM, DFG, UPDATEID, UPDATETIME) VALUES (969, 1, 1103, 0, 'test', SYSDATETIME())")
        Dim list = OpenItems(Session.LoginAsAdmin())
        Ui.Do(Sub() list.tabMain.SelectedTab = list.tabNormal)

        ' an item a room bills is kept
        SelectItem(list.dgvNormal, "1103")
        Ui.Click(list.btnDel)
        Dim ent = Ui.WaitForm(Of frmNyukinItemEnt)()
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        ' The in-use refusal comes after the confirmation and leaves the entry screen open, so it
        ' is closed with btnEnd.
        Assert.Equal("処理対象の入金項目はシステムで使用中のため、変更・削除できません。", Ui.Answer())
        Ui.Click(ent.btnEnd)
        Ui.WaitForm(Of frmNyukinItemList)()
        Assert.Equal(0, CInt(Db.Scalar("SELECT DFG FROM M_NYUKIN_ITEM WHERE NYUKIN_ITEM = 1103")))

        ' a system item (App.config SystemNyukinItem) is refused on the list
        Ui.Do(Sub() list.tabMain.SelectedTab = list.tabOtherSeikyu)
        ' 6920 is refused directly from the list, so no entry screen is awaited here.
        SelectItem(list.dgvOtherSeikyu, "6920")
        Ui.Click(list.btnDel)
        Assert.Equal("処理対象の入金項目はシステムで使用する入金項目のため、削除できません。", Ui.Answer())

        ' a number outside the tab's range, and one already there
        Ui.Do(Sub() list.tabMain.SelectedTab = list.tabNormal)
        Ui.Click(list.btnIns)
        ent = Ui.WaitForm(Of frmNyukinItemEnt)()
        Ui.SetText(ent.txtNYUKIN_ITEM, "2101")
        Ui.SetText(ent.txtNYUKIN_ITEM_MEI, "範囲外")
        Ui.Do(Sub() ent.cmbCLASS_KBN.SelectedIndex = 0)
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        ' On the normal tab the number must lie between 1000 and 1999, and 2101 is outside that
        ' range.
        Assert.Equal("入金項目は1000～1999の範囲で入力してください。", Ui.Answer())
        ' The same entry screen is reused, so the name and class entered above still stand and
        ' only the number changes.
        Ui.SetText(ent.txtNYUKIN_ITEM, "1104")
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Assert.Equal("入金項目は既に登録されています。", Ui.Answer())
        ' Neither refusal wrote anything: 2101 was not inserted and 1104 kept its name.
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM M_NYUKIN_ITEM WHERE NYUKIN_ITEM = 2101")))
        Assert.Equal("未使用の項目", Db.Scalar("SELECT NYUKIN_ITEM_MEI FROM M_NYUKIN_ITEM WHERE NYUKIN_ITEM = 1104"))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub Associate_LinksADepositToAnotherUpdateItem()
        ' Adds an update item with SETTEI_KBN 3 and no link, to become the new link target of
        ' 2001.
        AddItem(3005, "敷引金(更新)", 3, 320)
        Dim list = OpenItems(Session.LoginAsAdmin())
        Ui.Do(Sub() list.tabMain.SelectedTab = list.tabAssociate)
        Assert.Contains(Items(list.dgvShikikin), Function(i) i.StartsWith("2001:"))
        Assert.Contains(Items(list.dgvHoshokin), Function(i) i.StartsWith("2002:"))
        SelectItem(list.dgvShikikin, "2001")
        ' Only the 敷金 row stays selected, so 更新 edits deposit 2001 and not a guarantee row.
        Ui.Do(Sub() list.dgvHoshokin.ClearSelection())
        Ui.Click(list.btnUpd)
        Dim asc = Ui.WaitForm(Of frmNyukinItemAssociate)()
        ' Before the change, 2001 is expected to be linked to update item 3003.
        Assert.Equal(3003, CInt(Ui.Get(Function() asc.cmbUpdateItem.SelectedValue)))
        Ui.Do(Sub() asc.cmbUpdateItem.SelectedIndex = asc.cmbUpdateItem.FindStringExact("敷引金(更新)"))
        Ui.Click(asc.btnExc)
        Ui.Answer(DialogResult.Yes)
        Assert.Contains("処理が完了しました。", Ui.Answer())
        Ui.WaitForm(Of frmNyukinItemList)()
        ' Moving the link sets 3005's NYUKIN_ITEM_KEIYAKU to 2001 and resets 3003's to 0.
        Assert.Equal(2001, CInt(Db.Scalar("SELECT NYUKIN_ITEM_KEIYAKU FROM M_NYUKIN_ITEM WHERE NYUKIN_ITEM = 3005")))
        Assert.Equal(0, CInt(Db.Scalar("SELECT NYUKIN_ITEM_KEIYAKU FROM M_NYUKIN_ITEM WHERE NYUKIN_ITEM = 3003")))
        ' the guarantee deposit keeps its own links
        Assert.Equal(2002, CInt(Db.Scalar("SELECT NYUKIN_ITEM_KEIYAKU FROM M_NYUKIN_ITEM WHERE NYUKIN_ITEM = 3004")))
        Assert.Contains(Items(list.dgvShikikin), Function(i) i.StartsWith("2001:"))
        Ui.CloseAll()
    End Sub

End Class
