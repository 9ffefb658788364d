''' <summary>Users (frmUser, frmUserDetail) and roles with their rights (frmMenuMenteList, frmMenuMenteEnt).</summary>
<Collection("REMS")>
Public Class UserRoleTests

    ''' <summary>
    ''' Clicks the menu's user button and waits until the user list is open.
    ''' </summary>
    Private Shared Function OpenUsers(menu As frmMenu) As frmUser
        Ui.Click(menu.btnUser)
        Return Ui.WaitForm(Of frmUser)()
    End Function

    Private Shared Function UserIds(list As frmUser) As List(Of String)
        ' Reads the ids in grid order by the column named colUSER_ID. The result is a snapshot, so
        ' it must be read again after each change.
        Return Ui.Get(Function() list.dgvUserList.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("colUSER_ID").Value)).ToList())
    End Function

    Private Shared Sub SelectRow(grid As DataGridView, column As String, value As String)
        Ui.Do(Sub()
                  ' First throws if no row holds the value, so a missing user or role fails the
                  ' test here rather than selecting nothing. The current cell is placed in the
                  ' matched column itself.
                  Dim row = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(column).Value) = value)
                  grid.CurrentCell = row.Cells(column)
                  row.Selected = True
              End Sub)
    End Sub

    ''' <summary>登録 of the list: fills frmUserDetail, generates the initial password and confirms.</summary>
    Private Shared Function RegisterUser(list As frmUser, id As String, name As String, kana As String, roleMei As String) As String
        Ui.Click(list.btnIns)
        Dim d = Ui.WaitForm(Of frmUserDetail)()
        Ui.SetText(d.txtUSER_ID, id)
        Ui.SetText(d.txtUSER_MEI, name)
        Ui.SetText(d.txtUSER_MEI_KANA, kana)
        ' FindStringExact returns -1 when no item has exactly this text, and index -1 leaves no
        ' role chosen.
        Ui.Do(Sub() d.cmbRole.SelectedIndex = d.cmbRole.FindStringExact(roleMei))
        ' The random button fills the initial-password box. Its text is read back before saving,
        ' because the database keeps only a hash of it.
        Ui.Click(d.btnRandom)
        Dim pw = Ui.Get(Function() d.txtINIT_PASSWD.Text)
        Ui.Click(d.btnExc)
        ' Exact texts are compared: the confirmation, then the completion message. After that the
        ' list form must be back.
        Assert.Equal("登録してよろしいですか？", Ui.Answer(DialogResult.Yes))
        Assert.Equal("登録の処理が完了しました。", Ui.Answer())
        Ui.WaitForm(Of frmUser)()
        Return pw
    End Function

    <Fact>
    Public Sub Users_RegisterUpdateDeleteAndCsv()
        Dim menu = Session.LoginAsAdmin()
        Dim list = OpenUsers(menu)
        Dim pwA = RegisterUser(list, "u64a", "山田 花子", "ﾔﾏﾀﾞ ﾊﾅｺ", "管理者")
        Dim pwB = RegisterUser(list, "u64b", "鈴木 一郎", "ｽｽﾞｷ ｲﾁﾛｳ", "管理者")
        ' Generated passwords are eight characters long, and two in a row must differ.
        Assert.Equal(8, pwA.Length)
        Assert.NotEqual(pwA, pwB)
        ' INIT_PASSWD holds GetHashValue of the generated text, not the text itself.
        Assert.Equal(GetHashValue(pwA), Db.Scalar("SELECT INIT_PASSWD FROM M_USER WHERE USER_ID = 'u64a'"))
        ' The role chosen as 管理者 is expected to be stored as ROLE_ID "1". AddUser uses the same
        ' value as its default role.
        Assert.Equal("1", Db.Scalar("SELECT ROLE_ID FROM M_USER WHERE USER_ID = 'u64b'"))
        Assert.Contains("u64a", UserIds(list))
        Assert.Contains("u64b", UserIds(list))

        ' update: the name
        SelectRow(list.dgvUserList, "colUSER_ID", "u64a")
        Ui.Click(list.btnUpd)
        Dim d = Ui.WaitForm(Of frmUserDetail)()
        Assert.Equal("u64a", Ui.Get(Function() d.txtUSER_ID.Text))
        Ui.SetText(d.txtUSER_MEI, "山田 春子")
        Ui.Click(d.btnExc)
        ' For an update, the confirmation names the user id in front of the question.
        Assert.Equal("u64aの更新を実行してよろしいですか？", Ui.Answer(DialogResult.Yes))
        Assert.Equal("更新の処理が完了しました。", Ui.Answer())
        Ui.WaitForm(Of frmUser)()
        Assert.Equal("山田 春子", Db.Scalar("SELECT USER_MEI FROM M_USER WHERE USER_ID = 'u64a'"))
        ' The list must show the new name without a fresh search.
        Assert.Equal("山田 春子", Ui.Get(Function() list.dgvUserList.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("colUSER_ID").Value) = "u64a").Cells("colUSER_MEI").Value))

        ' delete
        SelectRow(list.dgvUserList, "colUSER_ID", "u64b")
        Ui.Click(list.btnDel)
        d = Ui.WaitForm(Of frmUserDetail)()
        Ui.Click(d.btnExc)
        Assert.Equal("削除してよろしいですか？", Ui.Answer(DialogResult.Yes))
        Assert.Equal("削除の処理が完了しました。", Ui.Answer())
        Ui.WaitForm(Of frmUser)()
        ' After a delete, u64b must be gone from the list, while its M_USER row stays with DFG 1.
        Assert.DoesNotContain("u64b", UserIds(list))
        Assert.Equal(1, CInt(Db.Scalar("SELECT DFG FROM M_USER WHERE USER_ID = 'u64b'")))

        ' CSV of the list
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "rems-users.csv")
        IO.File.Delete(file)
        Ui.Click(list.btnCsv)
        Ui.ChooseFile(file)
        ' The completion message carries the saved path after a CRLF.
        Assert.Equal("CSV出力が完了しました。" & vbCrLf & file, Ui.Answer())
        Dim lines = IO.File.ReadAllLines(file, Text.Encoding.GetEncoding(932))
        ' The export must hold the renamed u64a and the admin user, and must leave out the
        ' logically deleted u64b.
        Assert.Contains(lines, Function(l) l.StartsWith("u64a,山田 春子,"))
        Assert.Contains(lines, Function(l) l.StartsWith("admin,"))
        Assert.DoesNotContain(lines, Function(l) l.StartsWith("u64b,"))
        Ui.CloseAll()
    End Sub

    Private Shared Sub AddUser(id As String, name As String, initPw As String, pw As String, Optional role As String = "1")
        ' Deleting the id first lets the insert run again on a database that already holds the
        ' user from an earlier run.
        Db.Table("DELETE FROM M_USER WHERE USER_ID = @ID", "@ID", id)
        Db.Table("INSERT INTO M_USER (USER_ID, USER_MEI, USER_MEI_KANA, INIT_PASSWD, PASSWD, ROLE_ID, DFG, CREATEID, CREATEDATE, UPDATEID, UPDATETIME) " &
                 "VALUES (@ID, @MEI, N'ﾃｽﾄ', @INIT, @PW, @ROLE, 0, 'test', SYSDATETIME(), 'test', SYSDATETIME())",
                 "@ID", id, "@MEI", name, "@INIT", GetHashValue(initPw), "@PW", If(pw Is Nothing, Nothing, GetHashValue(pw)), "@ROLE", role)
    End Sub

    <Fact>
    Public Sub UserDetail_RefusesMissingFieldsADuplicateIdAndFullWidthKana()
        AddUser("u64c", "既存 利用者", "init64c", "pass64c")
        ' The user count is taken before the form opens, so the end of the test can prove that
        ' none of the four refused saves added a row.
        Dim users0 = CInt(Db.Scalar("SELECT COUNT(*) FROM M_USER"))
        Dim list = OpenUsers(Session.LoginAsAdmin())
        Ui.Click(list.btnIns)
        Dim d = Ui.WaitForm(Of frmUserDetail)()
        Ui.SetText(d.txtUSER_MEI, "新規 利用者")
        Ui.SetText(d.txtUSER_MEI_KANA, "ｼﾝｷ")
        Ui.SetText(d.txtINIT_PASSWD, "init64x")
        Ui.Click(d.btnExc)
        Ui.Answer(DialogResult.Yes)
        ' The checks run one at a time: each refusal shows one message, and the test fills exactly
        ' the field that message asks for before the next try.
        Assert.Equal("担当者IDを入力してください。", Ui.Answer())

        Ui.SetText(d.txtUSER_ID, "u64c")
        Ui.Click(d.btnExc)
        Ui.Answer(DialogResult.Yes)
        Assert.Equal("操作権限を入力してください。", Ui.Answer())

        Ui.Do(Sub() d.cmbRole.SelectedIndex = d.cmbRole.FindStringExact("管理者"))
        Ui.Click(d.btnExc)
        Ui.Answer(DialogResult.Yes)
        ' With the id and role filled, the id u64c already held by AddUser is refused as a
        ' duplicate.
        Assert.Equal("担当者IDは既に登録されています。", Ui.Answer())

        Ui.SetText(d.txtUSER_ID, "u64x")
        ' The id becomes new, and the kana is switched from half-width ｼﾝｷ to full-width シンキ,
        ' which the kana check refuses.
        Ui.SetText(d.txtUSER_MEI_KANA, "シンキ")
        Ui.Click(d.btnExc)
        Ui.Answer(DialogResult.Yes)
        Assert.Equal("カナ名に入力できない文字が使われています。", Ui.Answer())

        Assert.Equal(users0, CInt(Db.Scalar("SELECT COUNT(*) FROM M_USER")))
        ' The duplicate-id attempt must not have overwritten the existing user's name either.
        Assert.Equal("既存 利用者", Db.Scalar("SELECT USER_MEI FROM M_USER WHERE USER_ID = 'u64c'"))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub UserDetail_PasswordReset_MakesTheUserStartFromTheInitialPassword()
        AddUser("u64d", "利用者D", "init64d", "pass64d")
        AddUser("u64e", "利用者E", "init64e", "pass64e")
        Dim list = OpenUsers(Session.LoginAsAdmin())
        SelectRow(list.dgvUserList, "colUSER_ID", "u64d")
        Ui.Click(list.btnUpd)
        Dim d = Ui.WaitForm(Of frmUserDetail)()
        ' The clear button on the detail form resets the password. Its question is answered with
        ' OK, not Yes.
        Ui.Click(d.btnClear)
        Assert.Equal("パスワードを初期化します。よろしいですか？", Ui.Answer(DialogResult.OK))
        Assert.Equal("パスワード初期化の処理が完了しました。", Ui.Answer())
        ' The reset sets PASSWD to NULL for u64d only; u64e, added the same way, keeps its hash.
        Assert.True(IsDBNull(Db.Scalar("SELECT PASSWD FROM M_USER WHERE USER_ID = 'u64d'")))
        Assert.Equal(GetHashValue("pass64e"), Db.Scalar("SELECT PASSWD FROM M_USER WHERE USER_ID = 'u64e'"))
        Ui.CloseAll()

        ' the initial password opens the password change again
        Ui.StartAtLogin()
        Dim login = Ui.WaitForm(Of frmLogin)()
        Ui.SetText(login.txtUSER_ID, "u64d")
        Ui.SetText(login.txtPASSWD, "init64d")
        Ui.Click(login.btnLogin)
        Ui.WaitForm(Of frmPassword)()
        Ui.CloseAll()
    End Sub

    ''' <summary>
    ''' Grid names of the right tabs on the role entry form. TickRights and Ticked both go through
    ''' all nine, and Controls.Find searches nested controls so tab pages are included.
    ''' </summary>
    Private Shared ReadOnly RightGrids As String() = {"dgvBukken", "dgvKeiyaku", "dgvSeikyu", "dgvNyukin", "dgvSokin", "dgvToiawase", "dgvShushi", "dgvYanushi", "dgvMente"}

    ''' <summary>Ticks every right on every tab of frmMenuMenteEnt, except the given KENGEN_IDs, which are unticked.</summary>
    Private Shared Sub TickRights(ent As frmMenuMenteEnt, ParamArray off() As String)
        Ui.Do(Sub()
                  For Each name In RightGrids
                      Dim grid = CType(ent.Controls.Find(name, True)(0), DataGridView)
                      For Each r As DataGridViewRow In grid.Rows
                          ' Column 0 is the tick box and column 2 holds the KENGEN_ID. The value
                          ' is written as the string "1" or "0".
                          r.Cells(0).Value = If(off.Contains(CStr(r.Cells(2).Value)), "0", "1")
                      Next
                  Next
              End Sub)
    End Sub

    Private Shared Function OpenRoles(menu As frmMenu) As frmMenuMenteList
        Ui.Click(menu.btnMenuMenteList)
        Return Ui.WaitForm(Of frmMenuMenteList)()
    End Function

    Private Shared Function RoleIds(list As frmMenuMenteList) As List(Of String)
        Return Ui.Get(Function() list.dgvRoleList.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("colROLE_ID").Value)).ToList())
    End Function

    Private Shared Sub RegisterRole(list As frmMenuMenteList, id As String, name As String, ParamArray off() As String)
        Ui.Click(list.btnIns)
        Dim ent = Ui.WaitForm(Of frmMenuMenteEnt)()
        Ui.SetText(ent.txtROLE_ID, id)
        Ui.SetText(ent.txtROLE_MEI, name)
        TickRights(ent, off)
        Ui.Click(ent.btnExc)
        Assert.Equal("登録してよろしいですか？", Ui.Answer(DialogResult.Yes))
        ' Only the shared part of the completion text is checked, because the full text is not
        ' compared here.
        Assert.Contains("処理が完了しました。", Ui.Answer())
        Ui.WaitForm(Of frmMenuMenteList)()
    End Sub

    Private Shared Function UseFlag(role As String, kengen As String) As Integer
        ' Each role has one M_ROLE row per right, and USE_FLG records whether that right is
        ' ticked.
        Return CInt(Db.Scalar("SELECT USE_FLG FROM M_ROLE WHERE ROLE_ID = @R AND KENGEN_ID = @K", "@R", role, "@K", kengen))
    End Function

    Private Shared Sub SelectRole(list As frmMenuMenteList, id As String)
        SelectRow(list.dgvRoleList, "colROLE_ID", id)
    End Sub

    ''' <summary>Whether the right's box on frmMenuMenteEnt shows ticked.</summary>
    Private Shared Function Ticked(ent As frmMenuMenteEnt, kengen As String) As Boolean
        ' The FormattedValue of a check-box cell is a Boolean, so Equals(True) reads the box as
        ' shown. First throws if no grid holds the KENGEN_ID.
        Return Ui.Get(Function() RightGrids.SelectMany(Function(n) CType(ent.Controls.Find(n, True)(0), DataGridView).Rows.Cast(Of DataGridViewRow)) _
                          .First(Function(r) CStr(r.Cells(2).Value) = kengen).Cells(0).FormattedValue.Equals(True))
    End Function

    <Fact>
    Public Sub Roles_RegisterUpdateDeleteWithTheirRights()
        Dim list = OpenRoles(Session.LoginAsAdmin())
        ' R65A is saved with everything ticked except USER_01 and USER_02, and R65B with
        ' everything ticked except BUKKEN_LIST_01.
        RegisterRole(list, "R65A", "一般", "USER_01", "USER_02")
        RegisterRole(list, "R65B", "参照", "BUKKEN_LIST_01")
        Assert.Contains("R65A", RoleIds(list))
        Assert.Contains("R65B", RoleIds(list))
        ' The number of rights outside SUBMENU_ID 7 must equal the number of rows saved for R65A,
        ' each carrying the role name. So one row is written per such right, whether ticked or
        ' not.
        Dim rights = CInt(Db.Scalar("SELECT COUNT(*) FROM M_KENGEN WHERE SUBMENU_ID <> 7"))
        Assert.Equal(rights, CInt(Db.Scalar("SELECT COUNT(*) FROM M_ROLE WHERE ROLE_ID = 'R65A' AND ROLE_MEI = N'一般'")))
        Assert.Equal(0, UseFlag("R65A", "USER_01"))
        Assert.Equal(1, UseFlag("R65A", "KEIYAKU_LIST_01"))
        Assert.Equal(0, UseFlag("R65B", "BUKKEN_LIST_01"))

        ' update R65A: a new name and the user screen's list right
        SelectRole(list, "R65A")
        Ui.Click(list.btnUpd)
        Dim ent = Ui.WaitForm(Of frmMenuMenteEnt)()
        Assert.Equal("一般", Ui.Get(Function() ent.txtROLE_MEI.Text))
        Assert.True(Ticked(ent, "KEIYAKU_LIST_01"))
        ' Saved flags must come back as ticks when the role is reopened.
        Assert.False(Ticked(ent, "USER_01"))
        Ui.SetText(ent.txtROLE_MEI, "一般職")
        ' TickRights rewrites every box, so USER_01 is ticked again and only USER_02 stays off.
        TickRights(ent, "USER_02")
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Assert.Contains("処理が完了しました。", Ui.Answer())
        Ui.WaitForm(Of frmMenuMenteList)()
        Assert.Equal(1, UseFlag("R65A", "USER_01"))
        Assert.Equal(0, UseFlag("R65A", "USER_02"))
        ' The new name must reach every one of the role's rows.
        Assert.Equal(rights, CInt(Db.Scalar("SELECT COUNT(*) FROM M_ROLE WHERE ROLE_ID = 'R65A' AND ROLE_MEI = N'一般職'")))

        ' delete R65B
        SelectRole(list, "R65B")
        Ui.Click(list.btnDel)
        ent = Ui.WaitForm(Of frmMenuMenteEnt)()
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Assert.Contains("処理が完了しました。", Ui.Answer())
        Ui.WaitForm(Of frmMenuMenteList)()
        Assert.DoesNotContain("R65B", RoleIds(list))
        Assert.Contains("R65A", RoleIds(list))
        ' Deletion is logical: no row of R65B may remain with DFG 0.
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM M_ROLE WHERE ROLE_ID = 'R65B' AND DFG = 0")))

        ' another user deletes R65A while it is open for update: the save is refused and R65A stays deleted
        SelectRole(list, "R65A")
        Ui.Click(list.btnUpd)
        ent = Ui.WaitForm(Of frmMenuMenteEnt)()
        ' The rows are marked deleted with an UPDATETIME one minute ahead, standing for another
        ' user's change made after the form loaded. The save must then be refused with the message
        ' about other users' changes.
        Db.Execute("UPDATE M_ROLE SET DFG = 1, UPDATETIME = @T WHERE ROLE_ID = 'R65A'", "@T", Date.Now.AddMinutes(1))
        Ui.SetText(ent.txtROLE_MEI, "一般職2")
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Assert.Equal("対象のデータは、他のユーザーにより変更されています。", Ui.Answer())
        ' The refused save must not have brought R65A back.
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM M_ROLE WHERE ROLE_ID = 'R65A' AND DFG = 0")))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub ARoleWithoutARight_DisablesItsMenuButtonAndItsScreenButtons()
        Dim list = OpenRoles(Session.LoginAsAdmin())
        ' the users list may be opened, users may not be changed; the roles screen is closed to it
        RegisterRole(list, "R65C", "閲覧", "USER_02", "MENUMENTE_01", "MENUMENTE_02")
        ' The role is registered by the admin. The screens are then closed before the new user of
        ' that role logs in.
        Ui.CloseAll()
        AddUser("u65c", "閲覧者", "init65c", "pass65c", "R65C")
        Ui.StartAtLogin()
        Dim login = Ui.WaitForm(Of frmLogin)()
        Ui.SetText(login.txtUSER_ID, "u65c")
        Ui.SetText(login.txtPASSWD, "pass65c")
        Ui.Click(login.btnLogin)
        Dim menu = Ui.WaitForm(Of frmMenu)()
        ' Lacking the roles screen's right disables its menu button, while the users button stays
        ' enabled.
        Assert.False(Ui.Get(Function() menu.btnMenuMenteList.Enabled))
        Assert.True(Ui.Get(Function() menu.btnUser.Enabled))
        Dim users = OpenUsers(menu)
        SelectRow(users.dgvUserList, "colUSER_ID", "u65c")
        Ui.Click(users.btnUpd)
        Dim d = Ui.WaitForm(Of frmUserDetail)()
        ' On the user's own detail form, execute and password reset are disabled and only the
        ' close button works.
        Assert.False(Ui.Get(Function() d.btnExc.Enabled))
        Assert.False(Ui.Get(Function() d.btnClear.Enabled))
        Assert.True(Ui.Get(Function() d.btnEnd.Enabled))
        Ui.CloseAll()
    End Sub

End Class
