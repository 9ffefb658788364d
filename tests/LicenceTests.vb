Imports System.Reflection

''' <summary>
''' The licence check and its screens. The licence-server stand-in refuses every
''' request, so no licence is ever granted here.
''' </summary>
Public Class LicenceTests

    ''' <summary>
    ''' This key is written to the table and compared later with the key label on the info screen.
    ''' </summary>
    Private Const ExpiredKey As String = "EXPIRED-LICENCE-FOR-TEST"

    ''' <summary>A licence row whose expiry has passed, its date encrypted as the program stores it.</summary>
    Private Shared Sub InsertExpiredLicence()
        ' The date, one month back, is encrypted with the same helper and key as the program uses,
        ' so the program reads the row as an expired licence.
        Dim expDate = New Common().EncryptDate(Date.Today.AddMonths(-1), MainModule.comDBIni.EncryptKey)
        Db.Execute("INSERT INTO T_AUTHINFO (LICENSE_KEY, EXP_DATE, TRIAL_FLG, CREATEDATE, UPDATETIME) " &
                 "VALUES (@KEY, @EXP, 0, SYSDATETIME(), SYSDATETIME())", "@KEY", ExpiredKey, "@EXP", expDate)
    End Sub

    Private Shared Function LogCount(message As String) As Integer
        ' The tests compare counts taken before and after each run rather than fixed values,
        ' because the log table keeps rows from earlier tests. The column name MESSEGE is used as
        ' it stands.
        Return CInt(Db.Scalar("SELECT COUNT(*) FROM T_OPERATIONLOG WHERE MESSEGE = @M", "@M", message))
    End Function

    <Fact>
    Public Sub Activate_WithKey_IsRefusedByTheLicenceServer()
        Dim refusals = LogCount("認証処理終了（NG）")
        Ui.Start(Sub() MainModule.Main())
        Dim auth = Ui.WaitForm(Of frmLicenseAuth)()

        Ui.SetText(auth.txtLICENSE_KEY, "ABCD-1234-EFGH-5678")
        Ui.Click(auth.btnAuth)

        ' After the refusal message the program ends on its own, and exactly one more NG log row
        ' is expected.
        Assert.Equal("認証に失敗しました。", Ui.Answer())
        Assert.True(Ui.WaitEnded())
        Assert.Equal(refusals + 1, LogCount("認証処理終了（NG）"))
        ' Nothing is stored for a refused key.
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM T_AUTHINFO")))
    End Sub

    <Fact>
    Public Sub Activate_WithEmptyKey_IsRefusedBeforeAnyRequest()
        Dim refusals = LogCount("認証処理終了（NG）")
        Ui.Start(Sub() MainModule.Main())
        Dim auth = Ui.WaitForm(Of frmLicenseAuth)()

        ' No key is entered. The refusal comes before any request, so the auth screen stays open
        ' and no NG row is logged.
        Ui.Click(auth.btnAuth)

        Assert.Equal("ライセンスキーを入力してください。", Ui.Answer())
        Assert.True(Ui.Get(Function() auth.Visible))
        Assert.Equal(refusals, LogCount("認証処理終了（NG）"))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub Trial_IsRefusedByTheLicenceServer_AndOnlyWithoutProperties()
        Ui.Start(Sub() MainModule.Main())
        Ui.Click(Ui.WaitForm(Of frmLicenseAuth)().btnTempAuth)
        Assert.Equal("認証に失敗しました。", Ui.Answer())
        Assert.True(Ui.WaitEnded())
        ' This is an absolute count, so it holds only while no earlier trial refusal is in the
        ' log.
        Assert.Equal(1, LogCount("仮認証処理終了（NG）"))

        ' With a property registered, the trial is refused before any request is sent.
        Db.Execute("INSERT INTO T_BUKKEN (BUKKEN_ID, BUKKEN_MEI, DFG, UPDATETIME) VALUES (1, N'試験物件', 0, SYSDATETIME())")
        ' The second refusal must add no log row, which is why the count stays 1. The inserted
        ' property row is not removed afterwards.
        Ui.Start(Sub() MainModule.Main())
        Ui.Click(Ui.WaitForm(Of frmLicenseAuth)().btnTempAuth)
        Assert.Equal("認証に失敗しました。", Ui.Answer())
        Assert.True(Ui.WaitEnded())
        Assert.Equal(1, LogCount("仮認証処理終了（NG）"))
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM T_AUTHINFO")))
    End Sub

    <Fact>
    Public Sub Start_WithExpiredLicence_AsksTheServer_IsRefusedAndEnds()
        InsertExpiredLicence()
        Try
            Dim refusals = LogCount("認証処理終了（NG）")
            ' With a stored licence the program checks it at start without showing the auth
            ' screen. The row is kept after the refusal.
            Ui.Start(Sub() MainModule.Main())

            Assert.Equal("認証に失敗しました。", Ui.Answer())
            Assert.True(Ui.WaitEnded())
            Assert.Equal(refusals + 1, LogCount("認証処理終了（NG）"))
            Assert.Equal(1, CInt(Db.Scalar("SELECT COUNT(*) FROM T_AUTHINFO")))
        Finally
            ' All auth rows are removed so that later tests start with no licence.
            Db.Execute("DELETE FROM T_AUTHINFO")
        End Try
    End Sub

    <Fact>
    Public Sub AuthInfo_ShowsTheLicence_AndItsReleaseIsRefused()
        InsertExpiredLicence()
        Try
            ' The stored encrypted value is kept so the release attempt can be shown to leave it
            ' unchanged.
            Dim expDate = Db.Scalar("SELECT EXP_DATE FROM T_AUTHINFO")
            Dim menu = Session.LoginAsAdmin()
            Ui.Click(menu.btnAuthInfo)
            Dim info = Ui.WaitForm(Of frmAuthInfo)()

            Assert.Equal(ExpiredKey, Ui.Get(Function() info.lblLICENSE_KEY.Text))
            ' The label shows the decrypted date in the default Date-to-String form of the current
            ' culture.
            Assert.Equal(CStr(Date.Today.AddMonths(-1)), Ui.Get(Function() info.lblEXP_DATE.Text))

            ' The protected Control.OnClick is called through reflection on the link label, which
            ' raises its Click the way a user click would.
            Dim onClick = GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance)
            Ui.Act(Sub() onClick.Invoke(info.lnkLicenseKaijo, {EventArgs.Empty}))
            Assert.Equal("認証解除に失敗しました。", Ui.Answer())

            Assert.Equal(1, LogCount("解除処理終了（NG）"))
            Assert.Equal(expDate, Db.Scalar("SELECT EXP_DATE FROM T_AUTHINFO WHERE LICENSE_KEY = @K", "@K", ExpiredKey))
            Ui.CloseAll()
        Finally
            Db.Execute("DELETE FROM T_AUTHINFO")
        End Try
    End Sub

End Class
