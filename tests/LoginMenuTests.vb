''' <summary>Login, password change, the menu and its guide button.</summary>
<Collection("REMS")>
Public Class LoginMenuTests

    ''' <summary>A user row with an initial password and, when given, a password of its own (both MD5 as the program keeps them).</summary>
    Private Shared Sub AddUser(id As String, name As String, initPw As String, pw As String, Optional role As String = "1")
        ' The user is deleted first so a rerun with the same ID inserts cleanly.
        Db.Table("DELETE FROM M_USER WHERE USER_ID = @ID", "@ID", id)
        ' When pw is Nothing, PASSWD is stored as NULL, which marks a user who has never set a
        ' password. GetHashValue gives the form that the program compares against.
        Db.Table("INSERT INTO M_USER (USER_ID, USER_MEI, USER_MEI_KANA, INIT_PASSWD, PASSWD, ROLE_ID, DFG, CREATEID, CREATEDATE, UPDATEID, UPDATETIME) " &
                 "VALUES (@ID, @MEI, N'テスト', @INIT, @PW, @ROLE, 0, 'test', SYSDATETIME(), 'test', SYSDATETIME())",
                 "@ID", id, "@MEI", name, "@INIT", GetHashValue(initPw), "@PW", If(pw Is Nothing, Nothing, GetHashValue(pw)), "@ROLE", role)
    End Sub

    Private Shared Function Logs() As Integer
        ' Counts every log row, so callers compare before-and-after values.
        Return CInt(Db.Scalar("SELECT COUNT(*) FROM T_OPERATIONLOG"))
    End Function

    ''' <summary>
    ''' The login form is returned so that callers can retype into it after a refused attempt.
    ''' </summary>
    Private Shared Function StartLogin(id As String, pw As String) As frmLogin
        Ui.StartAtLogin()
        Dim frm = Ui.WaitForm(Of frmLogin)()
        Ui.SetText(frm.txtUSER_ID, id)
        Ui.SetText(frm.txtPASSWD, pw)
        Ui.Click(frm.btnLogin)
        Return frm
    End Function

    <Fact>
    Public Sub Login_FirstLoginChangesInitialPassword_ThenOpensMenu()
        AddUser("t04a", "利用者A", "init04a", Nothing)
        AddUser("t04b", "利用者B", "init04b", "pass04b")
        Dim logs0 = Logs()

        ' A first login with the initial password opens the password screen and disables the login
        ' form while it is open.
        Dim frm = StartLogin("t04a", "init04a")
        Dim pwd = Ui.WaitForm(Of frmPassword)()
        Assert.False(Ui.Get(Function() frm.Enabled))
        Ui.SetText(pwd.txtPASSWD, "init04a")
        Ui.SetText(pwd.txtNewPASSWD, "new04a")
        Ui.SetText(pwd.txtNewPASSWD2, "new04a")
        Ui.Click(pwd.btnExc)
        Assert.Contains("更新", Ui.Answer())
        Assert.Equal(GetHashValue("new04a"), Db.Scalar("SELECT PASSWD FROM M_USER WHERE USER_ID = 't04a'"))
        Assert.True(Ui.Get(Function() frm.Enabled))

        ' The same login form, enabled again, is used to log in with the new password.
        Ui.SetText(frm.txtPASSWD, "new04a")
        Ui.Click(frm.btnLogin)
        Dim menu = Ui.WaitForm(Of frmMenu)()
        ' The menu's label carries both the user ID and the user name.
        Assert.Contains("t04a", Ui.Get(Function() menu.RoundLabel23.Text))
        Assert.Contains("利用者A", Ui.Get(Function() menu.RoundLabel23.Text))
        Ui.CloseAll()

        StartLogin("t04b", "pass04b")
        menu = Ui.WaitForm(Of frmMenu)()
        Assert.Contains("利用者B", Ui.Get(Function() menu.RoundLabel23.Text))
        Ui.CloseAll()

        Dim rows = Db.Table("SELECT OP_USER_ID FROM T_OPERATIONLOG WHERE MESSEGE = @M ORDER BY OPERATIONLOG_NO", "@M", "ログイン成功")
        ' Only the last two success rows are taken (Skip count − 2), so older rows do not matter.
        ' They must be A then B, in log-number order.
        Assert.Equal({"t04a", "t04b"}, rows.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).Skip(rows.Rows.Count - 2).ToArray())
        Assert.True(Logs() > logs0)
    End Sub

    <Fact>
    Public Sub Login_RefusesWrongPasswords_AndWritesNothing()
        AddUser("t04c", "利用者C", "init04c", "pass04c")
        AddUser("t04d", "利用者D", "init04d", Nothing)
        Dim logs0 = Logs()
        ' The same message is used for a wrong password and for an unknown user, so the reply does
        ' not show which of the two was wrong.
        Const refused = "ユーザーIDまたはパスワードが正しくありません。"

        Dim frm = StartLogin("t04c", "wrong04c")
        Assert.Equal(refused, Ui.Answer())
        ' once a password of one's own is set, the initial one no longer opens
        Ui.SetText(frm.txtPASSWD, "init04c")
        Ui.Click(frm.btnLogin)
        Assert.Equal(refused, Ui.Answer())
        ' a first-time user with a wrong initial password, and an unknown user
        Ui.SetText(frm.txtUSER_ID, "t04d")
        Ui.SetText(frm.txtPASSWD, "pass04c")
        Ui.Click(frm.btnLogin)
        Assert.Equal(refused, Ui.Answer())
        Ui.SetText(frm.txtUSER_ID, "t04none")
        Ui.Click(frm.btnLogin)
        Assert.Equal(refused, Ui.Answer())
        ' a password left empty
        Ui.SetText(frm.txtUSER_ID, "t04c")
        Ui.SetText(frm.txtPASSWD, "")
        Ui.Click(frm.btnLogin)
        Assert.Equal("パスワードを入力してください。", Ui.Answer())

        Assert.DoesNotContain(Ui.OpenForms(), Function(f) TypeOf f Is frmMenu OrElse TypeOf f Is frmPassword)
        ' Refused logins write no log row at all, and the first-time user still has a NULL
        ' password.
        Assert.Equal(logs0, Logs())
        Assert.True(IsDBNull(Db.Scalar("SELECT PASSWD FROM M_USER WHERE USER_ID = 't04d'")))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub Password_ChangedFromMenu_MismatchRefused()
        AddUser("t05a", "利用者A", "init05a", "pass05a")
        AddUser("t05b", "利用者B", "init05b", "pass05b")
        StartLogin("t05a", "pass05a")
        Dim menu = Ui.WaitForm(Of frmMenu)()
        Ui.Click(menu.btnPassword)
        Dim pwd = Ui.WaitForm(Of frmPassword)()

        Ui.SetText(pwd.txtPASSWD, "pass05a")
        Ui.SetText(pwd.txtNewPASSWD, "new05a")
        ' The confirmation differs from the new password, so the change is refused and the stored
        ' hash stays the same.
        Ui.SetText(pwd.txtNewPASSWD2, "new05x")
        Ui.Click(pwd.btnExc)
        Assert.Equal("新パスワードと同じ新パスワード(確認)を入力してください。", Ui.Answer())
        Assert.Equal(GetHashValue("pass05a"), Db.Scalar("SELECT PASSWD FROM M_USER WHERE USER_ID = 't05a'"))

        ' a wrong current password
        Ui.SetText(pwd.txtPASSWD, "wrong05a")
        ' The confirmation now matches, but the current password is wrong.
        Ui.SetText(pwd.txtNewPASSWD2, "new05a")
        Ui.Click(pwd.btnExc)
        Assert.Equal("正しいパスワードを入力してください。", Ui.Answer())
        Assert.Equal(GetHashValue("pass05a"), Db.Scalar("SELECT PASSWD FROM M_USER WHERE USER_ID = 't05a'"))

        Ui.SetText(pwd.txtPASSWD, "pass05a")
        Ui.Click(pwd.btnExc)
        Assert.Equal("更新の処理が完了しました。", Ui.Answer())
        ' A successful change closes the password screen and leaves the menu open.
        Ui.WaitForm(Of frmMenu)()
        Assert.DoesNotContain(Ui.OpenForms(), Function(f) TypeOf f Is frmPassword)
        Assert.Equal(GetHashValue("new05a"), Db.Scalar("SELECT PASSWD FROM M_USER WHERE USER_ID = 't05a'"))
        ' Only the changed user's row is updated.
        Assert.Equal(GetHashValue("pass05b"), Db.Scalar("SELECT PASSWD FROM M_USER WHERE USER_ID = 't05b'"))
        Ui.CloseAll()

        StartLogin("t05a", "new05a")
        Ui.WaitForm(Of frmMenu)()
        Ui.CloseAll()
    End Sub

    ''' <summary>A role with every right of M_KENGEN, those of the given menu buttons turned off.</summary>
    Private Shared Sub AddRole(roleId As String, name As String, ParamArray offButtons() As String)
        Db.Table("DELETE FROM M_ROLE WHERE ROLE_ID = @R", "@R", roleId)
        ' One M_ROLE row is made per M_KENGEN row, each with USE_FLG 1. The loop then turns off
        ' every right whose MENU_MEI equals a given button name.
        Db.Table("INSERT INTO M_ROLE (ROLE_ID, KENGEN_ID, ROLE_MEI, USE_FLG, DFG, CREATEID, CREATEDATE, UPDATEID, UPDATETIME) " &
                 "SELECT @R, KENGEN_ID, @M, 1, 0, 'test', SYSDATETIME(), 'test', SYSDATETIME() FROM M_KENGEN", "@R", roleId, "@M", name)
        For Each b In offButtons
            Db.Table("UPDATE M_ROLE SET USE_FLG = 0 WHERE ROLE_ID = @R AND KENGEN_ID IN (SELECT KENGEN_ID FROM M_KENGEN WHERE MENU_MEI = @B)", "@R", roleId, "@B", b)
        Next
    End Sub

    <Fact>
    Public Sub Menu_ButtonsFollowTheRole_AndLogoutIsLogged()
        ' Role R06 has only user maintenance and the property list turned off.
        AddRole("R06", "閲覧のみ", "btnUser", "btnBukkenList")
        AddUser("t06a", "利用者A", "init06a", "pass06a", "R06")
        AddUser("t06b", "利用者B", "init06b", "pass06b", "1")

        StartLogin("t06a", "pass06a")
        Dim menu = Ui.WaitForm(Of frmMenu)()
        Assert.False(Ui.Get(Function() menu.btnUser.Enabled))
        Assert.False(Ui.Get(Function() menu.btnBukkenList.Enabled))
        Assert.True(Ui.Get(Function() menu.btnKeiyakuList.Enabled))
        Assert.True(Ui.Get(Function() menu.btnMenuMenteList.Enabled))
        Ui.Click(menu.btnMenuMenteList)
        Dim list = Ui.WaitForm(Of frmMenuMenteList)()
        Ui.Click(list.btnEnd)
        Ui.WaitForm(Of frmMenu)()

        ' This button logs out and ends the program. The newest logout row is first in descending
        ' log-number order and must belong to this user.
        Ui.Click(menu.Button1)
        Assert.True(Ui.WaitEnded())
        Assert.Equal("t06a", Db.Scalar("SELECT OP_USER_ID FROM T_OPERATIONLOG WHERE MESSEGE = @M ORDER BY OPERATIONLOG_NO DESC", "@M", "ログアウト成功"))

        StartLogin("t06b", "pass06b")
        menu = Ui.WaitForm(Of frmMenu)()
        Assert.True(Ui.Get(Function() menu.btnUser.Enabled))
        Assert.True(Ui.Get(Function() menu.btnBukkenList.Enabled))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub Menu_EachEnabledButtonOpensItsScreen()
        Dim menu = Session.LoginAsAdmin()
        ' Every enabled and visible menu button except the guide is collected, and at least 37 are
        ' expected.
        Dim buttons = Ui.Get(Function() Ui.AllControls(menu).OfType(Of RoundButton).
                                 Where(Function(b) b.Enabled AndAlso b.Visible AndAlso b.Name <> "btnGuide").ToList())
        Assert.True(buttons.Count >= 37)
        For Each b In buttons
            Dim before = Ui.OpenForms()
            Ui.Click(b)
            ' The screen is the first form that opened after the click and is not a message box.
            Dim screen = Ui.OpenForms().Except(before).FirstOrDefault(Function(f) f.GetType().Name <> "MessageBoxForm")
            Assert.True(screen IsNot Nothing, b.Name & " opened no screen")
            ' a list with no rows says so; no other message may come
            Do
                ' Each visible new message box is answered in turn and must be the no-data
                ' message. The button name is put in front of both sides so that a failure shows
                ' which button caused it.
                Dim box = Ui.OpenForms().Except(before).LastOrDefault(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso Ui.Get(Function() f.Visible))
                If box Is Nothing Then Exit Do
                Assert.Equal(b.Name & ": 該当するデータがありません。", b.Name & ": " & Ui.Answer())
            Loop
            Ui.Act(Sub() screen.Close())
            ' The closed screen must no longer be a visible open form before the next button is
            ' clicked.
            Assert.DoesNotContain(Ui.OpenForms(), Function(f) f Is screen AndAlso Ui.Get(Function() f.Visible))
        Next
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub Menu_AlertWhenVacantRoomsExceedTheTarget()
        For Each id In {961, 962}
            ' Two properties are made, each with a room 101 and no contract, which gives two
            ' vacant rooms.
            Db.Table("INSERT INTO T_BUKKEN (BUKKEN_ID, BUKKEN_NO, BUKKEN_MEI, DFG, UPDATEID, UPDATETIME) VALUES (@I, @I, N'空室ハイツ', 0, 'test', SYSDATETIME())", "@I", id)
            Db.Table("INSERT INTO T_ROOM (BUKKEN_ID, ROOM_ID, ROOM_NO, ROOM_CLASS_ID, DFG, UPDATEID, UPDATETIME) VALUES (@I, 1, '101', 1, 0, 'test', SYSDATETIME())", "@I", id)
        Next
        AddUser("t06c", "利用者C", "init06c", "pass06c")
        Try
            ' the two vacant rooms are above a target of 1: the menu says the target is not met
            Db.Table("UPDATE M_COMPANY SET EMPTY_COUNT_ALERT = 1, EMPTY_COUNT_L = 0, EMPTY_COUNT_H = 1")
            StartLogin("t06c", "pass06c")
            Assert.Equal("空室数" & vbCrLf & "の目標が未達成です。詳細はお知らせ一覧を参照ください。", Ui.Answer())
            Ui.WaitForm(Of frmMenu)()
            Ui.CloseAll()
            ' a target of 2 is met
            Db.Table("UPDATE M_COMPANY SET EMPTY_COUNT_H = 2")
            StartLogin("t06c", "pass06c")
            Ui.WaitForm(Of frmMenu)()
            Assert.DoesNotContain(Ui.OpenForms(), Function(f) f.GetType().Name = "MessageBoxForm" AndAlso Ui.Get(Function() f.Visible))
            Ui.CloseAll()
        Finally
            ' The alert settings are set back even when an assertion fails, so other logins show
            ' no alert.
            Db.Table("UPDATE M_COMPANY SET EMPTY_COUNT_ALERT = 0, EMPTY_COUNT_L = -1, EMPTY_COUNT_H = -1")
        End Try
    End Sub

    ''' <summary>
    ''' The xdg-open script writes the path it was given into this file.
    ''' </summary>
    Private Shared ReadOnly Opened As String = IO.Path.Combine(IO.Path.GetTempPath(), "rems-xdg-open.txt")

    ''' <summary>Runs an action with a stand-in for the desktop's xdg-open first on PATH; it writes the path it was given.</summary>
    Private Shared Sub WithXdgOpen(a As Action)
        ' A shell script named xdg-open is written into a temp folder, made executable, and that
        ' folder is put first on PATH. The result file is deleted beforehand so a stale path
        ' cannot pass, and PATH is restored in Finally.
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "rems-xdg-bin")
        IO.Directory.CreateDirectory(dir)
        Dim script = IO.Path.Combine(dir, "xdg-open")
        ' printf '%s' writes the first argument with no trailing newline, so the file holds
        ' exactly the path.
        IO.File.WriteAllText(script, "#!/bin/sh" & vbLf & "printf '%s' ""$1"" > '" & Opened & "'" & vbLf)
        Diagnostics.Process.Start("chmod", "+x " & script).WaitForExit()
        IO.File.Delete(Opened)
        Dim path = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", dir & ":" & path)
        Try
            a()
        Finally
            Environment.SetEnvironmentVariable("PATH", path)
        End Try
    End Sub

    <Fact>
    Public Sub Guide_OpensTheManualFolderBesideTheProgramFolder()
        ' The manual folder is expected beside the program folder, under the parent of the current
        ' directory.
        Dim folder = IO.Path.Combine(IO.Directory.GetParent(Environment.CurrentDirectory).FullName, "REMSManual_pdf")
        Assert.True(IO.Directory.Exists(folder))
        Assert.NotEmpty(IO.Directory.GetFiles(folder))
        Dim menu = Session.LoginAsAdmin()
        WithXdgOpen(Sub()
                        Ui.Click(menu.btnGuide)
                        ' The opener runs as a separate process, so the file is polled every 100
                        ' ms for up to 10 s. An empty file means it is not written yet.
                        Dim limit = DateTime.Now.AddSeconds(10)
                        Do Until (IO.File.Exists(Opened) AndAlso IO.File.ReadAllText(Opened) <> "") OrElse DateTime.Now > limit
                            Threading.Thread.Sleep(100)
                        Loop
                    End Sub)
        Assert.Equal(folder, IO.File.ReadAllText(Opened))
        Assert.DoesNotContain(Ui.OpenForms(), Function(f) f.GetType().Name = "MessageBoxForm" AndAlso Ui.Get(Function() f.Visible))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub Guide_WithoutTheManualFolder_SaysWhereItIsMissing()
        Dim menu = Session.LoginAsAdmin()
        Dim cwd = Environment.CurrentDirectory
        ' The working folder is moved to a bin folder whose parent has no manual folder. The
        ' message must then name the path where the folder was looked for.
        Dim elsewhere = IO.Path.Combine(IO.Path.GetTempPath(), "rems-nomanual", "bin")
        IO.Directory.CreateDirectory(elsewhere)
        Try
            Environment.CurrentDirectory = elsewhere
            Ui.Click(menu.btnGuide)
            Assert.Equal("マニュアル保存先のフォルダが見つかりません。" & vbCrLf & IO.Path.Combine(IO.Path.GetTempPath(), "rems-nomanual", "REMSManual_pdf"), Ui.Answer())
        Finally
            ' The working directory is restored even if the assert fails.
            Environment.CurrentDirectory = cwd
        End Try
        Ui.CloseAll()
    End Sub

End Class
