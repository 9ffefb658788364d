''' <summary>Logs in at frmLogin as the seeded administrator, as a user does on a new database.</summary>
Public NotInheritable Class Session

    Public Const AdminId As String = "admin"
    Public Const InitialPassword As String = "admin"
    Public Const Password As String = "Rems2026"

    ''' <summary>
    ''' Starts the program at frmLogin and logs in; the first login on a new database changes the initial
    ''' password through frmPassword. Returns the menu.
    ''' </summary>
    Public Shared Function LoginAsAdmin() As frmMenu
        Ui.StartAtLogin()
        Dim login = Ui.WaitForm(Of frmLogin)()
        Dim firstLogin = IsNothing(Db.Scalar("SELECT PASSWD FROM M_USER WHERE USER_ID = @ID", "@ID", AdminId)) OrElse
                         IsDBNull(Db.Scalar("SELECT PASSWD FROM M_USER WHERE USER_ID = @ID", "@ID", AdminId))
        Ui.SetText(login.txtUSER_ID, AdminId)
        If firstLogin Then
            Ui.SetText(login.txtPASSWD, InitialPassword)
            Ui.Click(login.btnLogin)
            Dim pwd = Ui.WaitForm(Of frmPassword)()
            Ui.SetText(pwd.txtPASSWD, InitialPassword)
            Ui.SetText(pwd.txtNewPASSWD, Password)
            Ui.SetText(pwd.txtNewPASSWD2, Password)
            Ui.Click(pwd.btnExc)
            Ui.Answer()
        End If
        Ui.SetText(login.txtPASSWD, Password)
        Ui.Click(login.btnLogin)
        Return Ui.WaitForm(Of frmMenu)()
    End Function

End Class
