Imports System.Reflection

''' <summary>The target dashboard (お知らせ一覧), its charts and drill-downs, and the details behind a figure.</summary>
<Collection("REMS")>
Public Class OshiraseTests

    ''' <summary>
    ''' Two contracts registered through 契約一覧 from the first of the month after next (rent 80,000 in room
    ''' 101, 70,000 in room 102, room 103 empty); both paid for their first month, only 101 for the second.
    ''' The second month's figures (a month ahead of today owes nothing yet), the two charts drawn, ◀ to the
    ''' first month, and the drill-downs behind the figures.
    ''' </summary>
    <Fact>
    Public Sub Oshirase_PropertyByMonth_ShowsFiguresChartsAndDrillDowns()
        Dim menu = Session.LoginAsAdmin()
        Dim first = OshiraseData.Contracts(menu, 9100)
        OshiraseData.Pay(menu, 9100, first)
        OshiraseData.Pay(menu, 9101, first)
        OshiraseData.Pay(menu, 9100, first.AddMonths(1))
        Dim f = OshiraseData.Open(menu, 0, 9100, first.AddMonths(1))
        Assert.Equal("テスト荘", Ui.Get(Function() f.lblTAISHO_MEI.Text))
        Ui.Click(f.btnSearch)
        Assert.Equal("80,000円", Ui.Get(Function() f.lblShunyu_Gaku.Text))
        Assert.Equal("53%", Ui.Get(Function() f.lblMonth_Shunyu.Text))      ' 80,000 / 150,000 the month before
        Assert.Equal("0円", Ui.Get(Function() f.lblYachin_Mikaishu.Text))
        Assert.Equal("1部屋", Ui.Get(Function() f.lblEmptyRoom_Count.Text))
        Assert.Equal("2人", Ui.Get(Function() f.lblNyukyo_Count.Text))
        Assert.Equal("0%", Ui.Get(Function() f.lblCancel_Rate.Text))
        Assert.Equal("75,000円/人", Ui.Get(Function() f.lblYachin_Tanka.Text))
        ' the charts: bars of the two contract months (green paid income, green occupied rooms)
        Assert.Equal(2, OshiraseData.Bars(f, "pictureBox1"))
        Assert.Equal(2, OshiraseData.Bars(f, "PictureBox2"))

        Ui.Click(f.btnBefore)
        Assert.Equal("150,000円", Ui.Get(Function() f.lblShunyu_Gaku.Text))
        Assert.Equal(1, OshiraseData.Bars(f, "pictureBox1"))

        OshiraseData.DoubleClick(f.lblYachin_Mikaishu)
        OshiraseData.CloseDrillDown(Ui.WaitForm(Of frmMinyuikinList)(), f)
        OshiraseData.DoubleClick(f.lblShunyu_Gaku)
        OshiraseData.CloseDrillDown(Ui.WaitForm(Of frmNyukinJokyo)(), f)
        OshiraseData.DoubleClick(f.lblCancel_Rate)
        OshiraseData.CloseDrillDown(Ui.WaitForm(Of frmKeiyakuList)(), f)
        Ui.CloseAll()
    End Sub

    ''' <summary>The 詳細画面 behind the rent figure lists the property's rooms with the rent of their contracts.</summary>
    <Fact>
    Public Sub OshiraseSub_Property_ListsRoomsWithRent()
        Dim menu = Session.LoginAsAdmin()
        Dim first = OshiraseData.Contracts(menu, 9200)
        Dim f = OshiraseData.Open(menu, 0, 9200, first)
        Ui.Click(f.btnSearch)
        OshiraseData.DoubleClick(f.lblYachin_Tanka)
        Dim d = Ui.WaitForm(Of frmOshiraseList_Sub)()
        Dim rows = Ui.Get(Function() d.dgvOshirase.Rows.Cast(Of DataGridViewRow).
                              Select(Function(r) CStr(r.Cells(d.colROOM_NO.Name).Value) & ":" & CDec(r.Cells(d.colYACHIN_TANKA.Name).Value)).ToArray())
        Assert.Equal({"101:80000", "102:70000", "103:0"}, rows)
        Assert.Equal("9200", Ui.Get(Function() d.lblTAISHO_ID.Text))
        OshiraseData.CloseDrillDown(d, f)
        Ui.CloseAll()
    End Sub

    ''' <summary>By owner and year: only the owner's rooms count; a year with no invoices shows no income.</summary>
    <Fact>
    Public Sub Search_OwnerByYear_CountsOwnersRoomsOnly()
        Dim menu = Session.LoginAsAdmin()
        Dim o = SokinListData.CreateOwner(menu, "目標家主")
        Dim b1 = OshiraseData.Property(2, o)
        Dim b2 = OshiraseData.Property(3)
        Dim f = OshiraseData.Open(menu, 1, o)
        Assert.Equal("目標家主", Ui.Get(Function() f.lblTAISHO_MEI.Text))
        Ui.Do(Sub() f.cmbDATE_KBN.SelectedIndex = 1)
        Ui.Click(f.btnSearch)
        ' this year: last month 70,000 + 10,000 (when in this year), this month 10,000 (the rent unpaid)
        Assert.Equal(If(Today.Month > 1, "90,000円", "10,000円"), Ui.Get(Function() f.lblShunyu_Gaku.Text))
        Assert.Equal("70,000円", Ui.Get(Function() f.lblYachin_Mikaishu.Text))
        Ui.Click(f.btnBefore)
        Assert.Equal("0円", Ui.Get(Function() f.lblShunyu_Gaku.Text))
        Ui.CloseAll()
    End Sub

    ''' <summary>An unknown property number is refused (E0100) and no target is set.</summary>
    <Fact>
    Public Sub Search_UnknownProperty_IsRefused()
        Dim menu = Session.LoginAsAdmin()
        Ui.Click(menu.btnOshiraseList)
        Dim f = Ui.WaitForm(Of frmOshiraseList)()
        Ui.Do(Sub()
                  f.cmbTAISHO_KBN.SelectedIndex = 0
                  f.txtTAISHO_NO.Focus()
                  f.txtTAISHO_NO.Text = "99999"
              End Sub)
        Ui.Act(Sub() f.btnSearch.Focus())
        Assert.Equal("99999は物件情報に登録されていません。", Ui.Answer())
        Assert.Equal("", Ui.Get(Function() f.lblTAISHO_ID.Text))
        ' the number box keeps the focus until it is mended or emptied
        Ui.SetText(f.txtTAISHO_NO, "")
        Ui.CloseAll()
    End Sub

    ''' <summary>frmMenu warns on opening when a target set in M_COMPANY (here: at most 0 vacant rooms) is not met.</summary>
    <Fact>
    Public Sub MenuOpening_TargetNotMet_ShowsAlert()
        Session.LoginAsAdmin()
        Ui.CloseAll()
        OshiraseData.Property(2)
        Db.Table("UPDATE M_COMPANY SET EMPTY_COUNT_ALERT = 1, EMPTY_COUNT_L = 0, EMPTY_COUNT_H = 0")
        Try
            Ui.StartAtLogin()
            Dim login = Ui.WaitForm(Of frmLogin)()
            Ui.SetText(login.txtUSER_ID, Session.AdminId)
            Ui.SetText(login.txtPASSWD, Session.Password)
            Ui.Click(login.btnLogin)
            Dim text = Ui.Answer()
            Assert.Contains("空室数", text)
            Assert.Contains("目標が未達成", text)
            Ui.WaitForm(Of frmMenu)()
        Finally
            Db.Table("UPDATE M_COMPANY SET EMPTY_COUNT_ALERT = 0")
            Ui.CloseAll()
        End Try
    End Sub

End Class

''' <summary>
''' Contracts for the dashboard, registered through the contract screen (which writes their invoices), and
''' their receipts, through the receipt screen. [Property] writes a property with contracts and
''' invoices of the months up to today to the tables (the contract screen takes no past periods), for the
''' rule tests.
''' </summary>
Public NotInheritable Class OshiraseData

    ''' <summary>
    ''' Ky.Seed(id) (property number id, tenants id and id + 1) and two contracts registered through
    ''' 契約一覧 → 新規 from the first of the month after next: room 101 rent 80,000, room 102 rent 70,000;
    ''' then a third room 103, left empty. Returns the contracts' first month.
    ''' </summary>
    Public Shared Function Contracts(menu As frmMenu, id As Integer) As Date
        Dim first = New Date(Today.Year, Today.Month, 1).AddMonths(2)
        Dim list = Ky.TwoWithRent(menu, id, first)
        Ui.Do(Sub() list.Close())
        Db.Table("INSERT INTO T_ROOM (BUKKEN_ID, ROOM_ID, ROOM_NO, ROOM_CLASS_ID, UPDATETIME) VALUES (@I, 3, N'103', 1, GETDATE())", "@I", id)
        Return first
    End Function

    ''' <summary>
    ''' Receives the tenant's invoices of the month in full through 契約者別入金 (menu → 検索 by tenant and
    ''' billing month → 全選択 → 一括消込, by transfer, dated today).
    ''' </summary>
    Public Shared Sub Pay(menu As frmMenu, kysId As Integer, month As Date)
        Ui.Click(menu.btnKeiyakuNyukin)
        Dim f = Ui.WaitForm(Of frmKeiyakuNyukin)()
        Ui.SetText(f.txtKysId, CStr(kysId))
        Ui.Do(Sub()
                  f.txtSeikyutsuki_From.Value = month
                  f.txtSeikyutsuki_To.Value = month
              End Sub)
        Ui.Click(f.btnSearch)
        Ui.Click(f.btnZensentaku)
        Ui.Do(Sub()
                  f.txtNyukin.Value = Today
                  f.cmbNyukin_KBN.SelectedValue = 2
              End Sub)
        Ui.Click(f.btnIkkatsu)
        Ui.Answer(DialogResult.Yes)
        Assert.Contains("一括消込", Ui.Answer())
        Ui.Click(f.btnEnd)
    End Sub

    Public Class Rec
        Public BukkenId As Integer
        Public BukkenNo As Integer
    End Class

    ''' <summary>
    ''' A property (of owner 999 unless given) with rooms 101.. of class 住居 and one parking space; every room but the first is let
    ''' (from six months ago) with rent 50,000 + 10,000 × room number (parking 10,000) invoiced last month and
    ''' this month and paid, except the second room's rent this month.
    ''' </summary>
    Public Shared Function [Property](rooms As Integer, Optional owner As Integer = 999) As Rec
        Dim id = CInt(Db.Scalar("SELECT ISNULL(MAX(BUKKEN_ID),0) FROM T_BUKKEN")) + 1
        Dim r As New Rec With {.BukkenId = id, .BukkenNo = 7000 + id}
        Db.Table("INSERT INTO T_BUKKEN (BUKKEN_ID, BUKKEN_NO, BUKKEN_MEI, OWNER_ID, DFG, UPDATEID, UPDATETIME) VALUES (@I, @N, @M, @O, 0, 'admin', GETDATE())",
                 "@I", id, "@N", r.BukkenNo, "@M", "目標ハイツ" & id, "@O", owner)
        Dim month = New Date(Today.Year, Today.Month, 1)
        For i = 1 To rooms + 1
            Db.Table("INSERT INTO T_ROOM (BUKKEN_ID, ROOM_ID, ROOM_NO, OWNER_ID, ROOM_CLASS_ID, DFG, UPDATEID, UPDATETIME) VALUES (@B, @R, @N, @O, @C, 0, 'admin', GETDATE())",
                     "@B", id, "@R", i, "@N", CStr(100 + i), "@O", owner, "@C", If(i = rooms + 1, 4, 1))
        Next
        For i = 2 To rooms + 1
            ' ids from the sequences the contract screen takes its ids from
            Dim k = CInt(Db.Scalar("SELECT NEXT VALUE FOR seq_keiyaku"))
            Dim item = If(i = rooms + 1, 1003, 1001)
            Dim gaku = If(i = rooms + 1, 10000, 50000 + i * 10000)
            Db.Table("INSERT INTO T_KEIYAKU (KEIYAKU_ID, KY_SEQ, KY_RENEW_SEQ, KY_UPD_SEQ, BUKKEN_ID, ROOM_ID, KYS_ID, KEIYAKU_STATUS, KEIYAKU_KIKAN_FROM, KEIYAKU_KIKAN_TO, DFG, UPDATEID, UPDATETIME) VALUES (@K, 1, 1, 1, @B, @R, 1, 2, @F, @T, 0, 'admin', GETDATE())",
                     "@K", k, "@B", id, "@R", i, "@F", month.AddMonths(-6), "@T", month.AddYears(2))
            Db.Table("INSERT INTO T_KEIYAKU_SEIKYU (KEIYAKU_ID, KY_SEQ, NYUKIN_ITEM, NYUKIN_CLASS, SEIKYU_GAKU, TAX_GAKU, DFG, UPDATEID, UPDATETIME) VALUES (@K, 1, @I, 2, @G, 0, 0, 'admin', GETDATE())",
                     "@K", k, "@I", item, "@G", gaku)
            For m = -1 To 0
                Dim s = CInt(Db.Scalar("SELECT NEXT VALUE FOR seq_SEIKYU"))
                Dim paid = If(m = 0 AndAlso i = 2, 0, gaku)
                Db.Table("INSERT INTO T_SEIKYU (SEIKYU_ID, KEIYAKU_ID, KY_SEQ, OWNER_ID, SEIKYU_MONTH, SEIKYU_GAKU_TOTAL, NYUKIN_GAKU_TOTAL, DFG, UPDATEID, UPDATETIME) VALUES (@S, @K, 1, @O, @M, @G, @N, 0, 'admin', GETDATE())",
                         "@S", s, "@K", k, "@O", owner, "@M", month.AddMonths(m), "@G", gaku, "@N", paid)
                Db.Table("INSERT INTO T_SEIKYUM (SEIKYU_ID, SEQ_NO, NYUKIN_ITEM, SEIKYU_GAKU, NYUKIN_GAKU, DFG, UPDATEID, UPDATETIME) VALUES (@S, 1, @I, @G, @N, 0, 'admin', GETDATE())",
                         "@S", s, "@I", item, "@G", gaku, "@N", paid)
            Next
        Next
        Return r
    End Function

    ''' <summary>
    ''' Opens お知らせ一覧 from the menu and types the property number (kind 0) or owner id (kind 1); by month,
    ''' this month unless given.
    ''' </summary>
    Public Shared Function Open(menu As frmMenu, kind As Integer, no As Integer, Optional month As Date = Nothing) As frmOshiraseList
        Ui.Click(menu.btnOshiraseList)
        Dim f = Ui.WaitForm(Of frmOshiraseList)()
        Ui.Do(Sub()
                  f.cmbTAISHO_KBN.SelectedIndex = kind
                  f.cmbDATE_KBN.SelectedIndex = 0
                  If month <> Nothing Then f.txtTAISHO_DATE.Value = month
                  f.txtTAISHO_NO.Focus()
                  f.txtTAISHO_NO.Text = CStr(no)
                  f.btnSearch.Focus()
              End Sub)
        Return f
    End Function

    Public Shared Sub DoubleClick(c As Control)
        Ui.Act(Sub() GetType(Control).GetMethod("OnDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty}))
    End Sub

    ''' <summary>Presses 終了 of the screen opened from the dashboard; the dashboard is usable again.</summary>
    Public Shared Sub CloseDrillDown(child As Form, dashboard As frmOshiraseList)
        Dim endButton = CType(Ui.AllControls(child).First(Function(c) c.Name.Equals("btnEnd", StringComparison.OrdinalIgnoreCase)), Button)
        ' the screen searches on opening; with no receipts entered it tells that nothing is found
        If Ui.OpenForms().Any(Function(x) x.GetType().Name = "MessageBoxForm") Then Ui.Answer()
        Ui.Click(endButton)
        Dim limit = DateTime.Now.AddSeconds(10)
        Do Until Ui.Get(Function() dashboard.Enabled) OrElse DateTime.Now > limit
            Threading.Thread.Sleep(100)
        Loop
        Assert.True(Ui.Get(Function() dashboard.Enabled), child.GetType().Name & " left the dashboard disabled")
    End Sub

    ''' <summary>The number of LightSeaGreen bars (paid income, occupied rooms) in the chart image the form loaded.</summary>
    Public Shared Function Bars(f As frmOshiraseList, name As String) As Integer
        Return Ui.Get(Function()
                          Dim img As Object = CType(Ui.AllControls(f).First(Function(c) c.Name = name), PictureBox).Image
                          Dim runs = 0, inBar = False
                          For x = 0 To CInt(img.Width) - 1
                              Dim px As Object = img.GetPixel(x, CInt(img.Height) - 40)
                              Dim green = px.R = 32 AndAlso px.G = 178 AndAlso px.B = 170
                              If green AndAlso Not inBar Then runs += 1
                              inBar = green
                          Next
                          Return runs
                      End Function)
    End Function

End Class
