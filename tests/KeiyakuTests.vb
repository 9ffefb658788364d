''' <summary>J17-J19: the contract list and the contract entry (register, update, delete, renew).</summary>
<Collection("REMS")>
Public Class KeiyakuTests

    <Fact>
    Public Sub Explore()
        Dim menu = Session.LoginAsAdmin()
        Dim no = KeiyakuSetup.NewBukken(menu, "テスト荘", "ﾃｽﾄｿｳ", "101")
        Console.WriteLine("bukken " & no)
        Ui.CloseAll()
    End Sub

End Class

''' <summary>Makes what a contract needs (a property with a room, tenants) through their own screens.</summary>
Friend Module KeiyakuSetup

    ''' <summary>Registers a property and one room through 物件一覧 → 新規登録 → 部屋登録; returns BUKKEN_NO.</summary>
    Function NewBukken(menu As frmMenu, name As String, kana As String, roomNo As String) As Integer
        Ui.Click(menu.btnBukkenList)
        Dim list = Ui.WaitForm(Of frmBukkenList)()
        Ui.Click(list.btnIns)
        Dim ent = Ui.WaitForm(Of frmBukkenEnt)()
        Ui.SetText(ent.txtBUKKEN_MEI, name)
        Ui.SetText(ent.txtBUKKEN_MEI_KANA, kana)
        Dim no = Ui.Get(Function() ent.txtBUKKEN_NO.Text)
        Ui.Click(ent.btnExc)
        Console.WriteLine(Ui.Answer(DialogResult.Yes))
        Threading.Thread.Sleep(3000)
        Console.WriteLine(String.Join(",", Ui.OpenForms().Select(Function(f) f.GetType().Name)))
        Return CInt(no)
    End Function

End Module
