''' <summary>The program's start, in front of the licence check.</summary>
<Collection("REMS")>
Public Class StartTests

    ''' <summary>
    ''' Starts through Main itself rather than StartAtLogin so the licence check runs; with
    ''' T_AUTHINFO empty it stops at frmLicenseAuth after writing an operation log row.
    ''' </summary>
    <Fact>
    Public Sub Start_WithNoLicence_OpensLicenceActivation()
        Dim logsBefore = CInt(Db.Scalar("SELECT COUNT(*) FROM T_OPERATIONLOG"))

        Ui.Start(Sub() MainModule.Main())
        Dim auth = Ui.WaitForm(Of frmLicenseAuth)()

        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM T_AUTHINFO")))
        Assert.True(CInt(Db.Scalar("SELECT COUNT(*) FROM T_OPERATIONLOG")) > logsBefore)
        Assert.True(Ui.Get(Function() auth.Visible))
        Ui.CloseAll()
    End Sub

End Class
