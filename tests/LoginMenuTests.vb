''' <summary>J04-J07: login, password change, the menu and its guide button.</summary>
<Collection("REMS")>
Public Class LoginMenuTests

    ''' <summary>A user row with an initial password and, when given, a password of its own (both MD5 as the program keeps them).</summary>
    Private Shared Sub AddUser(id As String, name As String, initPw As String, pw As String, Optional role As String = "1")
        Db.Table("DELETE FROM M_USER WHERE USER_ID = @ID", "@ID", id)
        Db.Table("INSERT INTO M_USER (USER_ID, USER_MEI, USER_MEI_KANA, INIT_PASSWD, PASSWD, ROLE_ID, DFG, CREATEID, CREATEDATE, UPDATEID, UPDATETIME) " &
                 "VALUES (@ID, @MEI, N'テスト', @INIT, @PW, @ROLE, 0, 'test', SYSDATETIME(), 'test', SYSDATETIME())",
                 "@ID", id, "@MEI", name, "@INIT", GetHashValue(initPw), "@PW", If(pw Is Nothing, Nothing, GetHashValue(pw)), "@ROLE", role)
    End Sub

    Private Shared Function Logs() As Integer
        Return CInt(Db.Scalar("SELECT COUNT(*) FROM T_OPERATIONLOG"))
    End Function

    Private Shared Function Login(id As String, pw As String) As frmLogin
        Ui.StartAtLogin()
        Dim login = Ui.WaitForm(Of frmLogin)()
        Ui.SetText(login.txtUSER_ID, id)
        Ui.SetText(login.txtPASSWD, pw)
        Ui.Click(login.btnLogin)
        Return login
    End Function

    <Fact>
    Public Sub J04_Login_FirstLoginChangesInitialPassword_ThenOpensMenu()
        AddUser("t04a", "利用者A", "init04a", Nothing)
        AddUser("t04b", "利用者B", "init04b", "pass04b")
        Dim logs0 = Logs()

        Dim login = Login("t04a", "init04a")
        Dim pwd = Ui.WaitForm(Of frmPassword)()
        Assert.False(Ui.Get(Function() login.Enabled))
        Ui.SetText(pwd.txtPASSWD, "init04a")
        Ui.SetText(pwd.txtNewPASSWD, "new04a")
        Ui.SetText(pwd.txtNewPASSWD2, "new04a")
        Ui.Click(pwd.btnExc)
        Assert.Contains("更新", Ui.Answer())
        Assert.Equal(GetHashValue("new04a"), Db.Scalar("SELECT PASSWD FROM M_USER WHERE USER_ID = 't04a'"))
        Assert.True(Ui.Get(Function() login.Enabled))

        Ui.SetText(login.txtPASSWD, "new04a")
        Ui.Click(login.btnLogin)
        Dim menu = Ui.WaitForm(Of frmMenu)()
        Assert.Contains("t04a", Ui.Get(Function() menu.RoundLabel23.Text))
        Assert.Contains("利用者A", Ui.Get(Function() menu.RoundLabel23.Text))
        Ui.CloseAll()

        Login("t04b", "pass04b")
        menu = Ui.WaitForm(Of frmMenu)()
        Assert.Contains("利用者B", Ui.Get(Function() menu.RoundLabel23.Text))
        Ui.CloseAll()

        Dim rows = Db.Table("SELECT OP_USER_ID FROM T_OPERATIONLOG WHERE MESSEGE = @M ORDER BY OPERATIONLOG_NO", "@M", "ログイン成功")
        Assert.Equal({"t04a", "t04b"}, rows.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).Skip(rows.Rows.Count - 2).ToArray())
        Assert.True(Logs() > logs0)
    End Sub

End Class
