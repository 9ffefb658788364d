''' <summary>Steps of the remittance-rule screen (送金ルール) and what it needs.</summary>
Friend NotInheritable Class Sr

    ''' <summary>An owner with a bank account, a property (number = id) of that owner with rooms 101 and 102.</summary>
    Public Shared Sub Seed(id As Integer, name As String)
        Db.Execute("INSERT INTO M_OWNER (OWNER_ID, OWNER_KBN, OWNER_MEI, OWNER_MEI_KANA, UPDATETIME) VALUES (@I, 1, @M, N'ｿｳｷﾝｻｷ', GETDATE())", "@I", id, "@M", name & "家主")
        Db.Execute("INSERT INTO M_OWNER_KOUZA (OWNER_ID, SEQ_NO, BANK_CD, BRANCH_CD, KOUZA_KIND, KOUZA_MEIGI, KOUZA_NO, UPDATETIME) VALUES (@I, 1, 1, 1, 1, N'ｿｳｷﾝｻｷ', 1234567, GETDATE())", "@I", id)
        Db.Execute("INSERT INTO T_BUKKEN (BUKKEN_ID, BUKKEN_NO, BUKKEN_MEI, BUKKEN_MEI_KANA, OWN_CLASS_CD, KASHINUSHI_ID, OWNER_ID, OWN_START_DATE, BK_CLASS_CD, RENT_NYUKIN_KBN, NYUKIN_KOUZA1, NYUKIN_KOUZA2, SEIKYU_MONTH_KBN_DEF, UPDATETIME) VALUES (@I, @I, @M, N'ｿｳｷﾝｿｳ', 1, @I, @I, '2020-01-01', 1, 0, 1, 1, 1, GETDATE())", "@I", id, "@M", name)
        Db.Execute("INSERT INTO T_BUKKEN_OWN (BUKKEN_ID, SEQ_NO, KASHINUSHI_ID, OWNER_ID, OWN_START_DATE, UPDATETIME) VALUES (@I, 1, @I, @I, '2020-01-01', GETDATE())", "@I", id)
        Db.Execute("INSERT INTO T_ROOM (BUKKEN_ID, ROOM_ID, ROOM_NO, ROOM_CLASS_ID, OWNER_ID, UPDATETIME) VALUES (@I, 1, N'101', 1, @I, GETDATE())", "@I", id)
        Db.Execute("INSERT INTO T_ROOM (BUKKEN_ID, ROOM_ID, ROOM_NO, ROOM_CLASS_ID, OWNER_ID, UPDATETIME) VALUES (@I, 2, N'102', 1, @I, GETDATE())", "@I", id)
    End Sub

    ''' <summary>Opens the property from 物件一覧 and shows its 送金条件 tab.</summary>
    Public Shared Function OpenBukken(menu As frmMenu, name As String) As frmBukkenEnt
        Dim f = Bk.OpenBukken(Bk.OpenList(menu), name)
        Ui.Do(Sub() f.tabMain.SelectedTab = f.tabSokin)
        Return f
    End Function

    ''' <summary>Types the 送金先 owner id and tabs on (its accounts load), then picks its first account.</summary>
    Public Shared Sub Sokinsaki(s As frmSokinrule, ownerId As Integer)
        Ui.Do(Sub() s.tabSokin1.SelectedTab = s.tabSokinsaki)
        Bk.Type(s.txtSokin, CStr(ownerId), s.btnYanushi)
        Bk.Choose(s.cmbSokin, "1:")
    End Sub

    ''' <summary>Sets a grid cell as the user's edit does.</summary>
    Public Shared Sub Cell(grid As DataGridView, row As Integer, col As Integer, value As Object)
        Ui.Do(Sub()
                  If row >= grid.Rows.Count - 1 AndAlso grid.AllowUserToAddRows Then grid.Rows.Add()
                  grid.Rows(row).Cells(col).Value = value
              End Sub)
    End Sub

    ''' <summary>Presses 実行, answers Yes to the confirmation(s) and returns the message that follows.</summary>
    Public Shared Function Execute(s As frmSokinrule, ParamArray answers() As DialogResult) As String
        Bk.Press(s.btnExc)
        For Each a In answers
            Ui.Answer(a)
        Next
        Return Ui.Answer()
    End Function

End Class

''' <summary>J16: the remittance and deduction rules (送金ルール) of a property and of a room.</summary>
<Collection("REMS")>
Public Class SokinRuleTests

    <Fact>
    Public Sub J16_Sokinrule_Bukken_RegisterUpdateDelete()
        Dim menu = Session.LoginAsAdmin()
        Sr.Seed(30, "送金荘")
        Dim f = Sr.OpenBukken(menu, "送金荘")

        ' 登録: the default lines (M_SKRULE_*_INIT) with one rate changed, a deduction line and the 送金先
        Bk.Press(f.btnInsSokin)
        Dim s = Ui.WaitForm(Of frmSokinrule)()
        Ui.Do(Sub() s.tabSokin1.SelectedTab = s.tabRule)
        Sr.Cell(s.dgvMaitsuki, 0, 1, "90")
        Sr.Sokinsaki(s, 30)
        Assert.Contains("完了", Sr.Execute(s, DialogResult.Yes))

        Dim head = Db.Table("SELECT * FROM M_SKRULE_BUKKEN_ROOM WHERE BUKKEN_ID = 30")
        Assert.Equal(1, head.Rows.Count)
        Dim seq = CInt(head.Rows(0)("SEQ_NO"))
        Assert.Equal(30, CInt(head.Rows(0)("SOKINSAKI_ID")))
        Assert.Equal(1, CInt(head.Rows(0)("SOKINSAKI_KOUZA_SEQ")))
        Assert.True(IsDBNull(head.Rows(0)("ROOM_ID")))
        Dim lines = Db.Table("SELECT NYUKIN_ITEM, SOKIN_RATE, TESURYO_RATE FROM M_SKRULE_SEIKYU_BUKKEN_ROOM WHERE SEQ_NO = @S ORDER BY NYUKIN_ITEM", "@S", seq)
        Assert.Equal({1001, 1002, 1003, 2003, 3001}, lines.Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))).ToArray())
        Assert.Equal(90D, CDec(lines.Rows(0)("SOKIN_RATE")))
        ' the property's list shows the rule
        Assert.Equal(1, Ui.Get(Function() f.dgvSokinRoleList.Rows.Count))

        ' 変更: the rule's lines come back; a rate changed and a deduction line added
        Bk.SelectRow(f.dgvSokinRoleList, 0)
        Bk.Press(f.btnUpdSokin)
        s = Ui.WaitForm(Of frmSokinrule)()
        Ui.Do(Sub() s.tabSokin1.SelectedTab = s.tabRule)
        Assert.Equal("90", Ui.Get(Function() CStr(s.dgvMaitsuki.Rows(0).Cells(1).Value)))
        Sr.Cell(s.dgvKeiyaku, 0, 1, "80")
        Sr.Cell(s.dgvMaitsuki_koujo, 0, 0, "9004")
        Sr.Cell(s.dgvMaitsuki_koujo, 0, 1, "1,000")
        Sr.Cell(s.dgvMaitsuki_koujo, 0, 2, 1)
        ' no contract to carry the rules to
        Assert.Contains("完了", Sr.Execute(s, DialogResult.Yes, DialogResult.No))
        lines = Db.Table("SELECT NYUKIN_ITEM, SOKIN_RATE FROM M_SKRULE_SEIKYU_BUKKEN_ROOM WHERE SEQ_NO = @S ORDER BY NYUKIN_ITEM", "@S", seq)
        Assert.Equal(5, lines.Rows.Count)
        Assert.Equal(80D, CDec(lines.Rows(3)("SOKIN_RATE")))
        Dim koujo = Db.Table("SELECT KOUJO_ITEM, KOUJO_GAKU, TAX_KBN, SETTEI_KBN FROM M_SKRULE_KOUJO_BUKKEN_ROOM WHERE SEQ_NO = @S", "@S", seq)
        Assert.Equal(1, koujo.Rows.Count)
        Assert.Equal(9004, CInt(koujo.Rows(0)("KOUJO_ITEM")))
        Assert.Equal(1000D, CDec(koujo.Rows(0)("KOUJO_GAKU")))
        Assert.Equal(1, CInt(koujo.Rows(0)("SETTEI_KBN")))

        ' 削除
        Bk.SelectRow(f.dgvSokinRoleList, 0)
        Bk.Press(f.btnDelSokin)
        s = Ui.WaitForm(Of frmSokinrule)()
        Assert.Contains("完了", Sr.Execute(s, DialogResult.Yes))
        Assert.Equal(1, CInt(Db.Scalar("SELECT DFG FROM M_SKRULE_BUKKEN_ROOM WHERE SEQ_NO = @S", "@S", seq)))
        Assert.Equal(0, Ui.Get(Function() f.dgvSokinRoleList.Rows.Count))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub J16_Sokinrule_Room_Register()
        Dim menu = Session.LoginAsAdmin()
        Sr.Seed(40, "部屋送金荘")
        Dim f = Sr.OpenBukken(menu, "部屋送金荘")
        Ui.Do(Sub() f.tabMain.SelectedTab = f.tabBase)
        Bk.DoubleClickRow(f.dgvRoomList, Bk.RowOf(f.dgvRoomList, "colROOM_NO", "102"))
        Dim r = Ui.WaitForm(Of frmRoomEnt)()
        Ui.Do(Sub() r.tabMain.SelectedTab = r.tabSeikyu)
        Bk.Press(r.btnInsSokin)
        Dim s = Ui.WaitForm(Of frmSokinrule)()
        Assert.Equal("102", Ui.Get(Function() s.txtRoom_no.Text))
        Sr.Sokinsaki(s, 40)
        Assert.Contains("完了", Sr.Execute(s, DialogResult.Yes))

        Dim head = Db.Table("SELECT SEQ_NO, ROOM_ID, SOKINSAKI_ID FROM M_SKRULE_BUKKEN_ROOM WHERE BUKKEN_ID = 40 AND DFG = 0")
        Assert.Equal(1, head.Rows.Count)
        Assert.Equal(2, CInt(head.Rows(0)("ROOM_ID")))
        Assert.Equal(40, CInt(head.Rows(0)("SOKINSAKI_ID")))
        Assert.Equal(5, CInt(Db.Scalar("SELECT COUNT(*) FROM M_SKRULE_SEIKYU_BUKKEN_ROOM WHERE SEQ_NO = @S", "@S", head.Rows(0)("SEQ_NO"))))
        ' the room's list shows it
        Assert.Equal(1, Ui.Get(Function() r.dgvSokinRoleList.Rows.Count))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub J16_Sokinrule_RateLineChecks_ShowMessage_WriteNothing()
        Dim menu = Session.LoginAsAdmin()
        Sr.Seed(50, "検査送金荘")
        Dim f = Sr.OpenBukken(menu, "検査送金荘")
        Bk.Press(f.btnInsSokin)
        Dim s = Ui.WaitForm(Of frmSokinrule)()
        Sr.Sokinsaki(s, 50)

        ' a line with its item but no rate
        Sr.Cell(s.dgvMaitsuki, 1, 1, "")
        Assert.Equal("送金率(%)を入力してください。", Sr.Execute(s, DialogResult.Yes))
        ' a rate over 100
        Sr.Cell(s.dgvMaitsuki, 1, 1, "101")
        Assert.Equal("送金率(%)は100以下の値を入力してください。", Sr.Execute(s, DialogResult.Yes))
        ' 満額送金 with a line under 滞納保証
        Sr.Cell(s.dgvMaitsuki, 1, 1, "100")
        Sr.Cell(s.dgvMaitsuki, 1, 3, True)
        Ui.Do(Sub() s.chkMangaku.Checked = True)
        Assert.Contains("滞納保障", Sr.Execute(s, DialogResult.Yes))

        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM M_SKRULE_BUKKEN_ROOM WHERE BUKKEN_ID = 50")))
        Ui.CloseAll()
    End Sub

End Class
