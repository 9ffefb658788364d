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

    ''' <summary>Presses 実行, answers Yes to the confirmation(s) and returns the message that follows.</summary>
    Public Shared Function Execute(s As frmSokinrule, ParamArray answers() As DialogResult) As String
        Bk.Press(s.btnExc)
        For Each a In answers
            Ui.Answer(a)
        Next
        Return Ui.Answer()
    End Function

End Class

''' <summary>The remittance and deduction rules (送金ルール) of a property and of a room.</summary>
<Collection("REMS")>
Public Class SokinRuleTests

    <Fact>
    Public Sub Sokinrule_Bukken_RegisterUpdateDelete()
        Dim menu = Session.LoginAsAdmin()
        Sr.Seed(30, "送金荘")
        Dim f = Sr.OpenBukken(menu, "送金荘")

        ' 登録: the default lines (M_SKRULE_*_INIT) with one rate changed and 滞納保証 ticked, a line and a
        ' deduction line (非課税) picked in the grids' new rows, and the 送金先
        Bk.Press(f.btnInsSokin)
        Dim s = Ui.WaitForm(Of frmSokinrule)()
        Ui.Do(Sub() s.tabSokin1.SelectedTab = s.tabRule)
        Ky.TypeCell(s.dgvMaitsuki, 0, "txtMaitsuki_Sokin", "90")
        Rm.ClickBox(s.dgvMaitsuki, "chkMaitsuki_Taino", 0)
        Ky.TypeCell(s.dgvMaitsuki, 3, "cmbMaitsuki_Nyukin", "1004")
        Ky.TypeCell(s.dgvMaitsuki, 3, "txtMaitsuki_Sokin", "100")
        Ky.TypeCell(s.dgvMaitsuki, 3, "txtMaitsuki_Tesuryo", "5")
        Ky.TypeCell(s.dgvMaitsuki_koujo, 0, "cmbMaitsuki_Kozyo_Nyukin", "9004")
        Ky.TypeCell(s.dgvMaitsuki_koujo, 0, "txtMaitsuki_Kozyo_Kozyo", "1000")
        Ky.TypeCell(s.dgvMaitsuki_koujo, 0, "cmbMaitsuki_Kozyo_Zeikubun", 1)
        Sr.Sokinsaki(s, 30)
        Assert.Contains("完了", Sr.Execute(s, DialogResult.Yes))

        Dim head = Db.Table("SELECT * FROM M_SKRULE_BUKKEN_ROOM WHERE BUKKEN_ID = 30")
        Assert.Equal(1, head.Rows.Count)
        Dim seq = CInt(head.Rows(0)("SEQ_NO"))
        Assert.Equal(30, CInt(head.Rows(0)("SOKINSAKI_ID")))
        Assert.Equal(1, CInt(head.Rows(0)("SOKINSAKI_KOUZA_SEQ")))
        Assert.True(IsDBNull(head.Rows(0)("ROOM_ID")))
        Dim lines = Function() Db.Table("SELECT NYUKIN_ITEM, SOKIN_RATE, TAINOU_HOSHO_FLG FROM M_SKRULE_SEIKYU_BUKKEN_ROOM WHERE SEQ_NO = @S ORDER BY NYUKIN_ITEM", "@S", seq).Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(v) Format(v, "0.##")))).ToArray()
        Assert.Equal({"1001 90 1", "1002 100 0", "1003 100 0", "1004 100 0", "2003 100 0", "3001 100 0"}, lines())
        Dim koujo = Function() Db.Table("SELECT KOUJO_ITEM, KOUJO_GAKU, TAX_KBN, TAX_RATE, TAX_GAKU, SETTEI_KBN FROM M_SKRULE_KOUJO_BUKKEN_ROOM WHERE SEQ_NO = @S", "@S", seq).Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(v) If(IsDBNull(v), "-", Format(v, "0.##"))))).ToArray()
        Assert.Equal({"9004 1000 1 - - 1"}, koujo())
        ' the property's list shows the rule
        Assert.Equal(1, Ui.Get(Function() f.dgvSokinRoleList.Rows.Count))

        ' 変更: the rule's lines come back by name, 滞納保証 ticked; a rate changed, the deduction picked 外税 (its
        ' rate and tax follow)
        Bk.SelectRow(f.dgvSokinRoleList, 0)
        Bk.Press(f.btnUpdSokin)
        s = Ui.WaitForm(Of frmSokinrule)()
        Ui.Do(Sub() s.tabSokin1.SelectedTab = s.tabRule)
        Assert.Equal({"賃料", "共益費", "駐車場代", "管理費"}, Bk.Column(s.dgvMaitsuki, "cmbMaitsuki_Nyukin"))
        Assert.Equal({"90", "100", "100", "100"}, Bk.Column(s.dgvMaitsuki, "txtMaitsuki_Sokin"))
        Assert.Equal({"True", "False", "False", "False"}, Bk.Column(s.dgvMaitsuki, "chkMaitsuki_Taino"))
        Assert.Equal({"修繕費控除"}, Bk.Column(s.dgvMaitsuki_koujo, "cmbMaitsuki_Kozyo_Nyukin"))
        Assert.Equal({"非課税"}, Bk.Column(s.dgvMaitsuki_koujo, "cmbMaitsuki_Kozyo_Zeikubun"))
        Ky.TypeCell(s.dgvKeiyaku, 0, "txtKeiyaku_Sokin", "80")
        Ky.TypeCell(s.dgvMaitsuki_koujo, 0, "cmbMaitsuki_Kozyo_Zeikubun", 2)
        ' no contract to carry the rules to
        Assert.Contains("完了", Sr.Execute(s, DialogResult.Yes, DialogResult.No))
        Assert.Equal({"1001 90 1", "1002 100 0", "1003 100 0", "1004 100 0", "2003 80 0", "3001 100 0"}, lines())
        Assert.Equal({"9004 1000 2 10 100 1"}, koujo())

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
    Public Sub Sokinrule_Room_Register()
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
    Public Sub Sokinrule_RateLineChecks_ShowMessage_WriteNothing()
        Dim menu = Session.LoginAsAdmin()
        Sr.Seed(50, "検査送金荘")
        Dim f = Sr.OpenBukken(menu, "検査送金荘")
        Bk.Press(f.btnInsSokin)
        Dim s = Ui.WaitForm(Of frmSokinrule)()
        Sr.Sokinsaki(s, 50)

        ' a line with its item but no rate
        Ky.TypeCell(s.dgvMaitsuki, 1, "txtMaitsuki_Sokin", "")
        Assert.Equal("送金率(%)を入力してください。", Sr.Execute(s, DialogResult.Yes))
        ' a rate over 100
        Ky.TypeCell(s.dgvMaitsuki, 1, "txtMaitsuki_Sokin", "101")
        Assert.Equal("送金率(%)は100以下の値を入力してください。", Sr.Execute(s, DialogResult.Yes))
        ' 満額送金 with a line under 滞納保証
        Ky.TypeCell(s.dgvMaitsuki, 1, "txtMaitsuki_Sokin", "100")
        Rm.ClickBox(s.dgvMaitsuki, "chkMaitsuki_Taino", 1)
        Ui.Do(Sub() s.chkMangaku.Checked = True)
        Assert.Contains("滞納保障", Sr.Execute(s, DialogResult.Yes))

        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM M_SKRULE_BUKKEN_ROOM WHERE BUKKEN_ID = 50")))
        Ui.CloseAll()
    End Sub

End Class
