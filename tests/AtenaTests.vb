Imports System.IO
Imports System.IO.Compression
Imports System.Xml.Linq

''' <summary>Address labels (宛名印刷): the owner and tenant lookups; the reports (.xlsx through repAtena) sit in classes of their own below.</summary>
<Collection("REMS")>
Public Class AtenaTests

    ''' <summary>Two owners with an address, each owning a room of one building (the label search reads rooms).</summary>
    Friend Shared Sub TwoOwnersWithRooms()
        ' The seeding runs once per database: if owner 901 already exists it returns, so the
        ' report classes can call it again without inserting duplicate keys.
        If CInt(Db.Scalar("SELECT COUNT(*) FROM M_OWNER WHERE OWNER_ID = 901")) > 0 Then Return
        For Each o In {New With {.Id = 901, .Mei = "宛名一郎"}, New With {.Id = 902, .Mei = "宛名二郎"}}
            Db.Table("INSERT INTO M_OWNER (OWNER_ID, OWNER_KBN, OWNER_MEI, OWNER_MEI_KANA, OWNER_KEISHO, POST_CD, ADDR1, ADDR2, ADDR3, DFG, UPDATETIME) " &
                     "VALUES (@ID, 1, @M, N'ｱﾃﾅ', N'様', '1000005', N'東京都千代田区', N'丸の内1-1', N'', 0, GETDATE())", "@ID", o.Id, "@M", o.Mei)
        Next
        ' The building row names owner 901, but each room names its own owner (901 and 902); the
        ' label search reads rooms, so both owners are found.
        Db.Table("INSERT INTO T_BUKKEN (BUKKEN_ID, BUKKEN_NO, BUKKEN_MEI, OWNER_ID, DFG, UPDATETIME) VALUES (901, 901, N'宛名ハイツ', 901, 0, GETDATE())")
        Db.Table("INSERT INTO T_ROOM (BUKKEN_ID, ROOM_ID, OWNER_ID, DFG, UPDATETIME) VALUES (901, 1, 901, 0, GETDATE())")
        Db.Table("INSERT INTO T_ROOM (BUKKEN_ID, ROOM_ID, OWNER_ID, DFG, UPDATETIME) VALUES (901, 2, 902, 0, GETDATE())")
    End Sub

    ''' <summary>The owner lookup (🔍) opens the owner list in pick mode; the chosen owner narrows the search.</summary>
    <Fact>
    Public Sub Lookup_ChosenOwner_NarrowsTheSearch()
        TwoOwnersWithRooms()
        Dim menu = Session.LoginAsAdmin()
        Ui.Click(menu.btnAtena)
        Dim f = Ui.WaitForm(Of frmAtena)()
        ' The option chosen here decides which pick list the lookup opens: owners give
        ' frmYanushiList here, while tenants give frmKYSList in the tenant test.
        Ui.Do(Sub() f.optYANUSHI.Checked = True)
        ' Press, not Ui.Click, so the lookup button takes the focus first and the box left behind
        ' validates, as with a mouse click.
        Press(f.btnKbnSearch)
        Dim pick = Ui.WaitForm(Of frmYanushiList)()
        ' Double-clicking the row picks that owner and hands the name back to frmAtena, which the
        ' next assert checks.
        DoubleClickRow(pick.dgvOWNERList, RowOf(pick.dgvOWNERList, "colOWNER_MEI", "宛名二郎"))
        Assert.Equal("宛名二郎", Ui.Get(Function() f.txtSEARCH_NAME.Text))
        Ui.Click(f.btnSearch)
        ' Both seeded owners have rooms, so seeing only 宛名二郎 shows that the search filters on the
        ' picked owner.
        Assert.Equal({"宛名二郎"}, Column(f.dgvAtena, "colTAISHO_MEI").ToArray())
        Ui.CloseAll()
    End Sub

    ''' <summary>
    ''' Tenants 911 and 912 with an address, each with a contract on a room of one building; tenant 913's
    ''' contract is cancelled (the label search leaves it out).
    ''' </summary>
    Friend Shared Sub TenantsWithContracts()
        ' This is the same once-only guard as TwoOwnersWithRooms, keyed on tenant 911.
        If CInt(Db.Scalar("SELECT COUNT(*) FROM M_KYS WHERE KYS_ID = 911")) > 0 Then Return
        Db.Table("INSERT INTO T_BUKKEN (BUKKEN_ID, BUKKEN_NO, BUKKEN_MEI, DFG, UPDATETIME) VALUES (911, 911, N'宛名コーポ', 0, GETDATE())")
        For Each k In {New With {.Id = 911, .Mei = "宛名借主一郎", .Addr = "中央1-1"}, New With {.Id = 912, .Mei = "宛名借主二郎", .Addr = "中央2-2"}, New With {.Id = 913, .Mei = "宛名借主三郎", .Addr = "中央3-3"}}
            Db.Table("INSERT INTO M_KYS (KYS_ID, KYS_KBN, KYS_MEI, KYS_MEI_KANA, KYS_KEISHO, POST_CD, ADDR1, ADDR2, ADDR3, DFG, UPDATETIME) " &
                     "VALUES (@ID, 1, @M, N'ｱﾃﾅ', N'様', '1040061', N'東京都中央区', @A, N'', 0, GETDATE())", "@ID", k.Id, "@M", k.Mei, "@A", k.Addr)
            ' Room ids and numbers derive from the tenant id: tenant 912 gets ROOM_ID 2 (912 -
            ' 910) and ROOM_NO "102" (912 - 810).
            Db.Table("INSERT INTO T_ROOM (BUKKEN_ID, ROOM_ID, ROOM_NO, DFG, UPDATETIME) VALUES (911, @R, @N, 0, GETDATE())", "@R", k.Id - 910, "@N", CStr(k.Id - 810))
            ' KEIYAKU_ID and KYS_ID both reuse the tenant id with KY_SEQ 1, so contract 913 is the
            ' one the cancellation row below matches.
            Db.Table("INSERT INTO T_KEIYAKU (KEIYAKU_ID, KY_SEQ, BUKKEN_ID, ROOM_ID, KYS_ID, KEIYAKU_STATUS, DFG, UPDATETIME) VALUES (@ID, 1, 911, @R, @ID, 2, 0, GETDATE())", "@ID", k.Id, "@R", k.Id - 910)
        Next
        ' The T_KEIYAKU_CANCEL row for 913/1 is what drops tenant 913 from the label search; its
        ' contract row itself keeps status 2 like the others.
        Db.Table("INSERT INTO T_KEIYAKU_CANCEL (KEIYAKU_ID, KY_SEQ, DFG, UPDATETIME) VALUES (913, 1, 0, GETDATE())")
    End Sub

    ''' <summary>The tenant lookup (🔍 with 契約者 chosen) opens the tenant list in pick mode; the chosen tenant narrows the search.</summary>
    <Fact>
    Public Sub Lookup_ChosenTenant_NarrowsTheSearch()
        TenantsWithContracts()
        Dim menu = Session.LoginAsAdmin()
        Ui.Click(menu.btnAtena)
        Dim f = Ui.WaitForm(Of frmAtena)()
        Ui.Do(Sub() f.optKYS.Checked = True)
        Press(f.btnKbnSearch)
        Dim pick = Ui.WaitForm(Of frmKYSList)()
        Assert.Equal("契約者検索", Ui.Get(Function() pick.Text))
        DoubleClickRow(pick.dgvKYSList, RowOf(pick.dgvKYSList, "colKYS_MEI", "宛名借主二郎"))
        ' Unlike the owner lookup test, this one checks that the pick fills the id box as well as
        ' the name box.
        Assert.Equal("912", Ui.Get(Function() f.txtSEARCH_ID.Text))
        Assert.Equal("宛名借主二郎", Ui.Get(Function() f.txtSEARCH_NAME.Text))
        Ui.Click(f.btnSearch)
        Assert.Equal({"宛名借主二郎"}, Column(f.dgvAtena, "colTAISHO_MEI").ToArray())
        Ui.CloseAll()
    End Sub

    ''' <summary>
    ''' 検索区分 更新連絡 turns to tenants and lists those whose renewal notice falls due next month
    ''' (the category fills the dates).
    ''' </summary>
    <Fact>
    Public Sub Search_RenewalNoticeCategory_ListsTenantsDueNextMonth()
        TenantsWithContracts()
        ' Anchoring on the 15th before AddMonths keeps the date well inside next month whatever
        ' today is; for example, any day in March gives 15 April.
        Dim nextMonth = New Date(Date.Today.Year, Date.Today.Month, 15).AddMonths(1)
        Db.Table("UPDATE T_KEIYAKU SET RENEW_NOTICE_YOTEI_DATE = @D WHERE KEIYAKU_ID = 911", "@D", nextMonth)
        ' Contract 912 falls due two months ahead, outside the window, and 913 has no date, so
        ' only 911 should be listed.
        Db.Table("UPDATE T_KEIYAKU SET RENEW_NOTICE_YOTEI_DATE = @D WHERE KEIYAKU_ID = 912", "@D", nextMonth.AddMonths(1))
        Dim menu = Session.LoginAsAdmin()
        Ui.Click(menu.btnAtena)
        Dim f = Ui.WaitForm(Of frmAtena)()
        Ui.Do(Sub()
                  ' Setting SelectedIndex in code does not raise SelectionChangeCommitted, which
                  ' WinForms raises only for user changes, so the protected
                  ' OnSelectionChangeCommitted is invoked by reflection to run the form's handler.
                  f.cmbSearchKbn.SelectedIndex = f.cmbSearchKbn.FindStringExact("更新連絡")
                  GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.cmbSearchKbn, {EventArgs.Empty})
              End Sub)
        ' Choosing the category switches the search to tenants without the option being clicked.
        Assert.True(Ui.Get(Function() f.optKYS.Checked))
        Ui.Click(f.btnSearch)
        Assert.Equal({"宛名借主一郎"}, Column(f.dgvAtena, "colTAISHO_MEI").ToArray())
        Ui.CloseAll()
    End Sub

    ''' <summary>The defined names of the first sheet that hold a value, with their text.</summary>
    Friend Shared Function ReadCells(file As String) As Dictionary(Of String, String)
        ' The .xlsx is read straight from its zip parts with LINQ to XML, so no spreadsheet
        ' library is needed.
        Dim ns As XNamespace = "http://schemas.openxmlformats.org/spreadsheetml/2006/main"
        Using zip As New ZipArchive(System.IO.File.OpenRead(file), ZipArchiveMode.Read)
            Dim load = Function(name As String) XDocument.Load(zip.GetEntry(name).Open())
            ' A workbook without a shared-string part gets an empty table; each si entry's text
            ' joins all its t runs, so rich text split into runs reads as one string.
            Dim strs = If(zip.GetEntry("xl/sharedStrings.xml") Is Nothing, New List(Of String),
                            load("xl/sharedStrings.xml").Root.Elements(ns + "si").Select(Function(si) String.Concat(si.Descendants(ns + "t").Select(Function(t) t.Value))).ToList())
            Dim values As New Dictionary(Of String, String)
            ' The sheet read is the first zip entry whose path starts with xl/worksheets/.
            For Each c In load(zip.Entries.First(Function(e) e.FullName.StartsWith("xl/worksheets/")).FullName).Descendants(ns + "c")
                Dim text As String
                ' Type s holds an index into the shared strings (v 3 gives strs(3)), inlineStr
                ' holds its own t text, and any other type gives its raw v value.
                If CStr(c.Attribute("t")) = "s" Then
                    text = strs(CInt(c.Element(ns + "v").Value))
                ElseIf CStr(c.Attribute("t")) = "inlineStr" Then
                    text = String.Concat(c.Descendants(ns + "t").Select(Function(t) t.Value))
                Else
                    text = If(c.Element(ns + "v") Is Nothing, "", c.Element(ns + "v").Value)
                End If
                ' Empty cells are left out, so an unfilled label slot has no entry and tests check
                ' absence with ContainsKey.
                If text <> "" Then values(CStr(c.Attribute("r"))) = text
            Next
            Dim result As New Dictionary(Of String, String)
            For Each dn In load(zip.Entries.First(Function(e) e.FullName.StartsWith("xl/workbook") AndAlso e.FullName.EndsWith(".xml")).FullName).Descendants(ns + "definedName")
                ' A reference such as Sheet1!$B$3 becomes B3 (text after the last "!", with the $
                ' signs removed), matching the r keys above; a range reference finds no cell and
                ' its name is skipped.
                Dim ref = dn.Value.Split("!"c).Last().Replace("$", "")
                ' The result is keyed by defined name, so tests address slots such as 対象名3 without
                ' knowing cell positions.
                If values.ContainsKey(ref) Then result(CStr(dn.Attribute("name"))) = values(ref)
            Next
            Return result
        End Using
    End Function

End Class

''' <summary>宛名印刷 for owners: a report (its own class, so its own process).</summary>
<Collection("REMS")>
Public Class AtenaOwnerLabelTests

    <Fact>
    Public Sub Labels_OwnersFromStartPosition_WrittenAsXlsx()
        AtenaTests.TwoOwnersWithRooms()
        Dim outDir = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Output", "Atena")
        ' Reports already present are remembered, so the new file is found by set difference even
        ' when earlier runs left files behind.
        Dim before = If(Directory.Exists(outDir), Directory.GetFiles(outDir, "*.xlsx").ToList(), New List(Of String))

        Dim menu = Session.LoginAsAdmin()
        Ui.Click(menu.btnAtena)
        Dim f = Ui.WaitForm(Of frmAtena)()
        Ui.Do(Sub() f.optYANUSHI.Checked = True)
        Ui.Click(f.btnSearch)
        ' The rows are sorted ordinally because this test does not assert the grid's order.
        Assert.Equal({"宛名一郎", "宛名二郎"}, Column(f.dgvAtena, "colTAISHO_MEI").OrderBy(Function(s) s, StringComparer.Ordinal).ToArray())
        Ui.Do(Sub() f.cmbOUTPUT_TYPE.SelectedIndex = 1)   ' A4サイズ 12面
        ' Start position 3 puts the first label in the third slot, so the two owners land in 対象名3
        ' and 対象名4 and 対象名1 stays empty; moving the focus on makes the box validate.
        Type(f.txtOUTPUT_START, "3", f.txtMONGON)

        Ui.Click(f.btnOutput)
        Dim msg = Ui.Answer()
        Assert.Contains("宛名印刷出力", msg)

        ' Single() fails unless exactly one new .xlsx appeared in the output folder.
        Dim file = Directory.GetFiles(outDir, "*.xlsx").Except(before).Single()
        Assert.StartsWith("宛名印刷_A4_12_", Path.GetFileName(file))
        Dim cells = AtenaTests.ReadCells(file)
        ' The label text is the name, two spaces, then the 様 seeded as the owner's honorific.
        Assert.Equal("宛名一郎  様", cells("対象名3"))
        Assert.Equal("宛名二郎  様", cells("対象名4"))
        Assert.False(cells.ContainsKey("対象名1"))
        Ui.CloseAll()
    End Sub

End Class

''' <summary>宛名印刷 for tenants: a report (its own class, so its own process).</summary>
<Collection("REMS")>
Public Class AtenaTenantLabelTests

    <Fact>
    Public Sub Labels_TenantsWithLiveContracts_WrittenAsXlsx()
        AtenaTests.TenantsWithContracts()
        Dim outDir = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Output", "Atena")
        Dim before = If(Directory.Exists(outDir), Directory.GetFiles(outDir, "*.xlsx").ToList(), New List(Of String))

        Dim menu = Session.LoginAsAdmin()
        Ui.Click(menu.btnAtena)
        Dim f = Ui.WaitForm(Of frmAtena)()
        Ui.Do(Sub() f.optKYS.Checked = True)
        ' The building name limits the search to 宛名コーポ; tenant 913's cancelled contract leaves two
        ' rows, whose order is asserted unsorted here.
        Ui.SetText(f.txtBUKKEN_MEI, "宛名コーポ")
        Ui.Click(f.btnSearch)
        Assert.Equal({"宛名借主一郎", "宛名借主二郎"}, Column(f.dgvAtena, "colTAISHO_MEI").ToArray())
        Ui.Do(Sub() f.cmbOUTPUT_TYPE.SelectedIndex = 0)   ' A4サイズ 10面
        Type(f.txtMONGON, "ご案内", f.txtOUTPUT_START)

        Ui.Click(f.btnOutput)
        Assert.Contains("宛名印刷出力", Ui.Answer())

        Dim file = Directory.GetFiles(outDir, "*.xlsx").Except(before).Single()
        ' The tenant report's file name carries 契約者 after the layout part.
        Assert.StartsWith("宛名印刷_A4_10_契約者_", Path.GetFileName(file))
        Dim cells = AtenaTests.ReadCells(file)
        Assert.Equal("宛名借主一郎  様", cells("対象名1"))
        Assert.Equal("宛名借主二郎  様", cells("対象名2"))
        ' Tenant 912's address is ADDR1 and ADDR2 joined with no separator.
        Assert.Equal("東京都中央区中央2-2", cells("住所1_2_2"))
        Assert.Equal("ご案内", cells("表示文言1"))
        ' There is no third label because tenant 913 was left out of the search.
        Assert.False(cells.ContainsKey("対象名3"))
        Ui.CloseAll()
    End Sub

End Class
