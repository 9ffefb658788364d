Imports System.IO
Imports System.IO.Compression
Imports System.Xml.Linq

''' <summary>J63: address labels (宛名印刷) written as .xlsx through repAtena.</summary>
<Collection("REMS")>
Public Class AtenaTests

    ''' <summary>Two owners with an address, each owning a room of one building (the label search reads rooms).</summary>
    Private Shared Sub TwoOwnersWithRooms()
        If CInt(Db.Scalar("SELECT COUNT(*) FROM M_OWNER WHERE OWNER_ID = 901")) > 0 Then Return
        For Each o In {New With {.Id = 901, .Mei = "宛名一郎"}, New With {.Id = 902, .Mei = "宛名二郎"}}
            Db.Table("INSERT INTO M_OWNER (OWNER_ID, OWNER_KBN, OWNER_MEI, OWNER_MEI_KANA, OWNER_KEISHO, POST_CD, ADDR1, ADDR2, ADDR3, DFG, UPDATETIME) " &
                     "VALUES (@ID, 1, @M, N'ｱﾃﾅ', N'様', '1000005', N'東京都千代田区', N'丸の内1-1', N'', 0, GETDATE())", "@ID", o.Id, "@M", o.Mei)
        Next
        Db.Table("INSERT INTO T_BUKKEN (BUKKEN_ID, BUKKEN_NO, BUKKEN_MEI, OWNER_ID, DFG, UPDATETIME) VALUES (901, 901, N'宛名ハイツ', 901, 0, GETDATE())")
        Db.Table("INSERT INTO T_ROOM (BUKKEN_ID, ROOM_ID, OWNER_ID, DFG, UPDATETIME) VALUES (901, 1, 901, 0, GETDATE())")
        Db.Table("INSERT INTO T_ROOM (BUKKEN_ID, ROOM_ID, OWNER_ID, DFG, UPDATETIME) VALUES (901, 2, 902, 0, GETDATE())")
    End Sub

    <Fact>
    Public Sub J63_Labels_OwnersFromStartPosition_WrittenAsXlsx()
        TwoOwnersWithRooms()
        Dim outDir = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Output", "Atena")
        Dim before = If(Directory.Exists(outDir), Directory.GetFiles(outDir, "*.xlsx").ToList(), New List(Of String))

        Dim menu = Session.LoginAsAdmin()
        Ui.Click(menu.btnAtena)
        Dim f = Ui.WaitForm(Of frmAtena)()
        Ui.Do(Sub() f.optYANUSHI.Checked = True)
        Ui.Click(f.btnSearch)
        Assert.Equal({"宛名一郎", "宛名二郎"}, Column(f.dgvAtena, "colTAISHO_MEI").OrderBy(Function(s) s, StringComparer.Ordinal).ToArray())
        Ui.Do(Sub() f.cmbOUTPUT_TYPE.SelectedIndex = 1)   ' A4サイズ 12面
        Type(f.txtOUTPUT_START, "3", f.txtMONGON)

        Ui.Click(f.btnOutput)
        Dim msg = Ui.Answer()
        Assert.Contains("宛名印刷出力", msg)

        Dim file = Directory.GetFiles(outDir, "*.xlsx").Except(before).Single()
        Assert.StartsWith("宛名印刷_A4_12_", Path.GetFileName(file))
        Dim cells = ReadCells(file)
        Assert.Equal("宛名一郎  様", cells("対象名3"))
        Assert.Equal("宛名二郎  様", cells("対象名4"))
        Assert.False(cells.ContainsKey("対象名1"))
        Ui.CloseAll()
    End Sub

    ''' <summary>The owner lookup (🔍) opens the owner list in pick mode; the chosen owner narrows the search.</summary>
    <Fact>
    Public Sub Lookup_ChosenOwner_NarrowsTheSearch()
        TwoOwnersWithRooms()
        Dim menu = Session.LoginAsAdmin()
        Ui.Click(menu.btnAtena)
        Dim f = Ui.WaitForm(Of frmAtena)()
        Ui.Do(Sub() f.optYANUSHI.Checked = True)
        Press(f.btnKbnSearch)
        Dim pick = Ui.WaitForm(Of frmYanushiList)()
        DoubleClickRow(pick.dgvOWNERList, RowOf(pick.dgvOWNERList, "colOWNER_MEI", "宛名二郎"))
        Assert.Equal("宛名二郎", Ui.Get(Function() f.txtSEARCH_NAME.Text))
        Ui.Click(f.btnSearch)
        Assert.Equal({"宛名二郎"}, Column(f.dgvAtena, "colTAISHO_MEI").ToArray())
        Ui.CloseAll()
    End Sub

    ''' <summary>The defined names of the first sheet that hold a value, with their text.</summary>
    Private Shared Function ReadCells(file As String) As Dictionary(Of String, String)
        Dim ns As XNamespace = "http://schemas.openxmlformats.org/spreadsheetml/2006/main"
        Using zip As New ZipArchive(System.IO.File.OpenRead(file), ZipArchiveMode.Read)
            Dim load = Function(name As String) XDocument.Load(zip.GetEntry(name).Open())
            Dim strs = If(zip.GetEntry("xl/sharedStrings.xml") Is Nothing, New List(Of String),
                            load("xl/sharedStrings.xml").Root.Elements(ns + "si").Select(Function(si) String.Concat(si.Descendants(ns + "t").Select(Function(t) t.Value))).ToList())
            Dim values As New Dictionary(Of String, String)
            For Each c In load(zip.Entries.First(Function(e) e.FullName.StartsWith("xl/worksheets/")).FullName).Descendants(ns + "c")
                Dim text As String
                If CStr(c.Attribute("t")) = "s" Then
                    text = strs(CInt(c.Element(ns + "v").Value))
                ElseIf CStr(c.Attribute("t")) = "inlineStr" Then
                    text = String.Concat(c.Descendants(ns + "t").Select(Function(t) t.Value))
                Else
                    text = If(c.Element(ns + "v") Is Nothing, "", c.Element(ns + "v").Value)
                End If
                If text <> "" Then values(CStr(c.Attribute("r"))) = text
            Next
            Dim result As New Dictionary(Of String, String)
            For Each dn In load(zip.Entries.First(Function(e) e.FullName.StartsWith("xl/workbook") AndAlso e.FullName.EndsWith(".xml")).FullName).Descendants(ns + "definedName")
                Dim ref = dn.Value.Split("!"c).Last().Replace("$", "")
                If values.ContainsKey(ref) Then result(CStr(dn.Attribute("name"))) = values(ref)
            Next
            Return result
        End Using
    End Function

End Class
