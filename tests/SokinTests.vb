''' <summary>Owners and properties for the remittance tests, made through the program's own screens.</summary>
Friend Module SokinData

    ''' <summary>Registers an owner through 家主情報 (frmYanushiList → 登録 → frmYanushi); returns its OWNER_ID.</summary>
    Function CreateOwner(menu As frmMenu, name As String) As Integer
        Ui.Click(menu.btnYanushiList)
        Dim list = Ui.WaitForm(Of frmYanushiList)()
        Ui.Click(list.btnIns)
        Dim f = Ui.WaitForm(Of frmYanushi)()
        Ui.Do(Sub() f.optKojin.Checked = True)
        Ui.SetText(f.txtOWNER_MEI, name)
        Ui.SetText(f.txtOWNER_MEI_KANA, "ﾔﾇｼ")
        Ui.Click(f.btnExc)
        Ui.Answer(DialogResult.Yes)
        Ui.Answer()
        Ui.Do(Sub() list.Close())
        Return CInt(Db.Scalar("SELECT MAX(OWNER_ID) FROM M_OWNER WHERE OWNER_MEI = @N", "@N", name))
    End Function

    ''' <summary>Registers a property of one owner through 物件情報 (frmBukkenList → 新規登録 → frmBukkenEnt); returns BUKKEN_ID.</summary>
    Function CreateBukken(menu As frmMenu, no As String, ownerId As Integer) As Integer
        Ui.Click(menu.btnBukkenList)
        Dim list = Ui.WaitForm(Of frmBukkenList)()
        Ui.Click(list.btnIns)
        Dim f = Ui.WaitForm(Of frmBukkenEnt)()
        Ui.SetText(f.txtBUKKEN_NO, no)
        Ui.SetText(f.txtBUKKEN_MEI, "物件" & no)
        Ui.SetText(f.txtBUKKEN_MEI_KANA, "ﾌﾞｯｹﾝ")
        Ui.Do(Sub() f.cmbOwnClassCD.SelectedValue = 1)
        Ui.SetText(f.txtKASHINUSHI_ID, ownerId.ToString())
        Ui.SetText(f.txtOWNER_ID, ownerId.ToString())
        Ui.Do(Sub() f.txtOWN_START_DATE.Value = New Date(2026, 1, 1))
        Ui.Click(f.btnExc)
        Ui.Answer(DialogResult.Yes)
        Ui.Answer()
        Ui.Do(Sub() list.Close())
        Return CInt(Db.Scalar("SELECT BUKKEN_ID FROM T_BUKKEN WHERE BUKKEN_NO = @N", "@N", no))
    End Function

End Module

<Collection("REMS")>
Public Class SokinTests

    <Fact>
    Public Sub Explore()
        Dim menu = Session.LoginAsAdmin()
        Dim o = CreateOwner(menu, "家主一")
        Dim b = CreateBukken(menu, "B001", o)
        Assert.True(b > 0)
        Ui.CloseAll()
    End Sub

End Class
