Imports System.IO
Imports System.Reflection

''' <summary>Grid and focus steps of the owner, tenant, vendor and label screens, as a user does them.</summary>
Friend Module Grid16

    ''' <summary>Clicks a cell's content (a button column's button).</summary>
    Public Sub ClickCell(grid As DataGridView, col As String, row As Integer)
        Ui.Act(Sub()
                   grid.CurrentCell = grid.Rows(row).Cells(col)
                   Raise(grid, "OnCellContentClick", New DataGridViewCellEventArgs(grid.Columns(col).Index, row))
               End Sub)
    End Sub

    ''' <summary>Selects a row and double-clicks it.</summary>
    Public Sub DoubleClickRow(grid As DataGridView, row As Integer)
        ' Run to its end on the UI thread, so a failure of the grid's own double-click surfaces here.
        Ui.Do(Sub()
                  SelectRow(grid, row)
                  Raise(grid, "OnDoubleClick", EventArgs.Empty)
              End Sub)
    End Sub

    ''' <summary>Selects one row (its first shown cell becomes the current one).</summary>
    Public Sub SelectRow(grid As DataGridView, row As Integer)
        Dim col = grid.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).First()
        grid.CurrentCell = grid.Rows(row).Cells(col.Index)
        grid.ClearSelection()
        grid.Rows(row).Selected = True
    End Sub

    ''' <summary>The row whose cell in the column shows the text.</summary>
    Public Function RowOf(grid As DataGridView, col As String, text As String) As Integer
        Return Ui.Get(Function() grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(col).FormattedValue) = text).Index)
    End Function

    ''' <summary>Types into a box and moves the focus on to the next one (the first box's Leave/Validating run).</summary>
    Public Sub Type(box As Control, text As String, [next] As Control)
        Ui.SetText(box, text)
        Ui.Act(Sub() [next].Focus())
    End Sub

    ''' <summary>Clicks a button as a mouse does: it takes the focus first (the form's ActiveControl).</summary>
    Public Sub Press(button As Button)
        Ui.Do(Sub() button.Focus())
        Ui.Click(button)
    End Sub

    ''' <summary>Presses 実行, answers its question with Yes and returns the result message; the entry form closes.</summary>
    Public Function Execute(btn As Button) As String
        Dim f = Ui.Get(Function() btn.FindForm())
        Press(btn)
        Ui.Answer(DialogResult.Yes)
        Dim msg = Ui.Answer()
        Dim limit = DateTime.Now.AddSeconds(30)
        Do While Ui.Get(Function() Not f.IsDisposed AndAlso f.Visible) AndAlso DateTime.Now < limit
            Threading.Thread.Sleep(50)
        Loop
        Assert.True(Ui.Get(Function() f.IsDisposed OrElse Not f.Visible), "the entry form stayed open after: " & msg)
        Return msg
    End Function

    ''' <summary>Types a value into a grid cell (the new row included) as a user does.</summary>
    Public Sub TypeCell(grid As DataGridView, row As Integer, col As Integer, text As String)
        Ui.Do(Sub()
                  grid.Focus()
                  grid.CurrentCell = grid.Rows(row).Cells(col)
                  grid.BeginEdit(True)
                  grid.EditingControl.Text = text
                  grid.NotifyCurrentCellDirty(True)
                  grid.EndEdit()
              End Sub)
    End Sub

    ''' <summary>The values of a grid column, shown rows only.</summary>
    Public Function Column(grid As DataGridView, col As String) As List(Of String)
        Return Ui.Get(Function() grid.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(col).FormattedValue)).ToList())
    End Function

    ''' <summary>Picks the combo item whose text is shown.</summary>
    Public Sub Choose(cmb As ComboBox, text As String)
        Ui.Do(Sub()
                  cmb.Focus()
                  cmb.SelectedIndex = cmb.FindStringExact(text)
              End Sub)
    End Sub

    ''' <summary>Saves a list through the CSV button and returns the file's lines (Shift_JIS).</summary>
    Public Function Csv(button As Button, name As String) As String()
        Dim path = System.IO.Path.Combine(System.IO.Path.GetTempPath(), name & "_" & Guid.NewGuid().ToString("N") & ".csv")
        Ui.Click(button)
        Ui.ChooseFile(path)
        Dim msg = Ui.Answer()
        Assert.Contains("CSV", msg)
        Return File.ReadAllLines(path, Text.Encoding.GetEncoding(932))
    End Function

    Private Sub Raise(target As Object, method As String, e As EventArgs)
        target.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {e.GetType()}, Nothing).Invoke(target, {e})
    End Sub

End Module

''' <summary>Owners (家主) with their bank accounts, and the owner's transfer-source account.</summary>
<Collection("REMS")>
Public Class YanushiTests

    ''' <summary>Registers an owner from the list's 登録 button; the kana comes from the name.</summary>
    Private Shared Function Register(list As frmYanushiList, name As String, Optional bank As Boolean = False) As frmYanushi
        Ui.Click(list.btnIns)
        Dim f = Ui.WaitForm(Of frmYanushi)()
        Ui.Do(Sub() f.optKojin.Checked = True)
        Type(f.txtOWNER_MEI, name, f.txtTEL1)
        If bank Then
            Ui.Do(Sub() f.tabMain.SelectedTab = f.tabKouza)
            Ky.TypeCell(f.dgvBankList, 0, "colKOUZA_KIND", 2)     ' 当座, picked in the new row
            ClickCell(f.dgvBankList, "colBank_Search", 0)
            Dim fin = Ui.WaitForm(Of frmFinancial)()
            DoubleClickRow(fin.dgvBankList, RowOf(fin.dgvBankList, "colBANK_MEI", "みずほ銀行"))
            Ky.TypeCell(f.dgvBankList, 0, "colKOUZA_NO", "1234567")
            Ky.TypeCell(f.dgvBankList, 0, "colKOUZA_MEIGI", name)
            Ky.TypeCell(f.dgvBankList, 0, "colKOUZAMEIGI_KANA", "ﾔﾏﾀﾞ ﾀﾛｳ")
        End If
        Return f
    End Function

    <Fact>
    Public Sub Owners_RegisterUpdateDeleteSearchCsv()
        Dim menu = Session.LoginAsAdmin()
        Ui.Click(menu.btnYanushiList)
        If Db.Scalar("SELECT COUNT(*) FROM M_OWNER WHERE DFG = 0").Equals(0) Then Assert.Equal("該当するデータがありません。", Ui.Answer())
        Dim list = Ui.WaitForm(Of frmYanushiList)()

        Dim f = Register(list, "山田太郎", bank:=True)
        Assert.Equal("ﾔﾏﾀﾞﾀﾛｳ", Ui.Get(Function() f.txtOWNER_MEI_KANA.Text).Replace(" ", ""))
        Assert.EndsWith("の処理が完了しました。", Execute(f.btnExc))
        f = Register(list, "佐藤花子")
        ' 〒: the postcode lookup fills the postcode and the address
        Press(f.btnPostal)
        Dim postal = Ui.WaitForm(Of frmPostal)()
        Ui.SetText(postal.txtPOST_CD, "100-0005")
        Ui.Click(postal.btnSearch)
        DoubleClickRow(postal.dgvPostalList, 0)
        Assert.Equal("東京都千代田区", Ui.Get(Function() f.txtADDR1.Text))
        Execute(f.btnExc)
        Assert.Equal("丸の内", CStr(Db.Scalar("SELECT ADDR2 FROM M_OWNER WHERE OWNER_MEI = @M", "@M", "佐藤花子")))

        Dim id1 = CInt(Db.Scalar("SELECT OWNER_ID FROM M_OWNER WHERE OWNER_MEI = @M AND DFG = 0", "@M", "山田太郎"))
        Assert.Equal("1234567", CStr(Db.Scalar("SELECT KOUZA_NO FROM M_OWNER_KOUZA WHERE OWNER_ID = @ID", "@ID", id1)))
        Assert.Equal(1, CInt(Db.Scalar("SELECT BANK_CD FROM M_OWNER_KOUZA WHERE OWNER_ID = @ID", "@ID", id1)))
        Assert.Equal(2, CInt(Db.Scalar("SELECT KOUZA_KIND FROM M_OWNER_KOUZA WHERE OWNER_ID = @ID", "@ID", id1)))

        Ui.Click(list.btnSearch)
        Assert.Contains("佐藤花子", Column(list.dgvOWNERList, "colOWNER_MEI"))
        Assert.Contains("山田太郎", Column(list.dgvOWNERList, "colOWNER_MEI"))

        ' 修正: the TEL, and 口座種別 picked in the account row it shows (当座 → 貯蓄)
        Ui.Do(Sub() SelectRow(list.dgvOWNERList, RowOf(list.dgvOWNERList, "colOWNER_MEI", "山田太郎")))
        Ui.Click(list.btnUpd)
        f = Ui.WaitForm(Of frmYanushi)()
        Type(f.txtTEL1, "03-1234-5678", f.txtOWNER_MEI)
        Ui.Do(Sub() f.tabMain.SelectedTab = f.tabKouza)
        Assert.Equal("当座", Ui.Get(Function() CStr(f.dgvBankList.Rows(0).Cells("colKOUZA_KIND").FormattedValue)))
        Ky.TypeCell(f.dgvBankList, 0, "colKOUZA_KIND", 4)
        Execute(f.btnExc)
        Assert.Equal("03-1234-5678", CStr(Db.Scalar("SELECT TEL1 FROM M_OWNER WHERE OWNER_MEI = @M", "@M", "山田太郎")))
        Assert.Equal(4, CInt(Db.Scalar("SELECT KOUZA_KIND FROM M_OWNER_KOUZA WHERE OWNER_ID = @ID", "@ID", id1)))

        ' CSV
        Dim lines = Csv(list.btnCsv, "owners")
        Assert.Equal(Column(list.dgvOWNERList, "colOWNER_MEI").Count + 1, lines.Length)
        Assert.Contains(lines, Function(l) l.Contains("山田太郎"))

        ' 削除
        Ui.Do(Sub() SelectRow(list.dgvOWNERList, RowOf(list.dgvOWNERList, "colOWNER_MEI", "山田太郎")))
        Ui.Click(list.btnDel)
        f = Ui.WaitForm(Of frmYanushi)()
        Execute(f.btnExc)
        Assert.DoesNotContain("山田太郎", Column(list.dgvOWNERList, "colOWNER_MEI"))
        Assert.Contains("佐藤花子", Column(list.dgvOWNERList, "colOWNER_MEI"))
        Ui.CloseAll()
    End Sub

    <Fact>
    Public Sub OwnerTransferAccount_SetFromTheOwnersBankAccount()
        Dim menu = Session.LoginAsAdmin()
        Ui.Click(menu.btnYanushiList)
        If Db.Scalar("SELECT COUNT(*) FROM M_OWNER WHERE DFG = 0").Equals(0) Then Ui.Answer()
        Dim list = Ui.WaitForm(Of frmYanushiList)()
        For Each name In {"振込一郎", "振込二郎"}
            Dim r = Register(list, name, bank:=True)
            Execute(r.btnExc)
        Next

        Ui.Do(Sub() SelectRow(list.dgvOWNERList, RowOf(list.dgvOWNERList, "colOWNER_MEI", "振込一郎")))
        Ui.Click(list.btnUpd)
        Dim f = Ui.WaitForm(Of frmYanushi)()
        Ui.Do(Sub()
                  f.tabMain.SelectedTab = f.tabKouza
                  SelectRow(f.dgvBankList, 0)
              End Sub)
        Press(f.btnFURIKKOMI)
        Dim t = Ui.WaitForm(Of frmYanushiFurikomi)()
        Ui.Do(Sub()
                  t.optKOBETSU.Checked = True
                  t.optJIDO.Checked = True
                  t.cmbKOUZA_SEQ_NO.SelectedIndex = t.cmbKOUZA_SEQ_NO.Items.Count - 1
                  t.cmbTESURYO_PAY_KBN.SelectedIndex = t.cmbTESURYO_PAY_KBN.Items.Count - 1
              End Sub)
        Assert.EndsWith("の処理が完了しました。", Execute(t.btnExc))

        Dim id1 = CInt(Db.Scalar("SELECT OWNER_ID FROM M_OWNER WHERE OWNER_MEI = @M", "@M", "振込一郎"))
        Dim rows = Db.Table("SELECT t.OWNER_ID, t.KOUZA_SEQ_NO FROM M_OWNER_TRANSFER t JOIN M_OWNER o ON o.OWNER_ID = t.OWNER_ID WHERE t.DFG = 0 AND o.OWNER_MEI LIKE N'振込%'")
        Assert.Equal(1, rows.Rows.Count)
        Assert.Equal(id1, CInt(rows.Rows(0)("OWNER_ID")))
        Assert.Equal(1, CInt(rows.Rows(0)("KOUZA_SEQ_NO")))

        ' 再表示: the saved transfer shows again
        Press(f.btnFURIKKOMI)
        t = Ui.WaitForm(Of frmYanushiFurikomi)()
        Assert.True(Ui.Get(Function() t.optKOBETSU.Checked))
        Assert.Equal(1, CInt(Ui.Get(Function() t.cmbKOUZA_SEQ_NO.SelectedValue)))
        Ui.CloseAll()
    End Sub

End Class
