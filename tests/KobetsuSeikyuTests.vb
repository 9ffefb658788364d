''' <summary>Ad-hoc tenant invoices (個別請求), registered, updated, deleted and issued.</summary>
<Collection("REMS")>
Public Class KobetsuSeikyuTests

    ''' <summary>Register two ad-hoc invoices on a contract registered through the contract screen, update one by double-click (a new SEIKYU_ID replaces it, 請求書発行 kept), delete the other.</summary>
    <Fact>
    Public Sub RegisterUpdateDelete_AdHocInvoices()
        Dim menu = Session.LoginAsAdmin()
        Dim k = SeikyuData.Registered(menu, "個別", "ｺﾍﾞﾂ", 80000, 60000)(0)
        Dim month = SeikyuData.FirstMonth.ToString("yyyy/MM/dd")
        Dim list = SeikyuData.OpenKobetsuList(menu)
        Dim id1 = SeikyuData.RegisterKobetsu(list, k, "水道代", "3300", month)
        Dim id2 = SeikyuData.RegisterKobetsu(list, k, "修繕費", "12000", month)

        ' The list searches again after each save and shows both invoices.
        Dim rows = SeikyuData.GridTexts(list.dgvSeikyuList, "colNYUKIN_ITEM_MEI", "colSEIKYU_GAKU", "colSeikyusaki")
        Assert.Contains("水道代|3300|" & k.KysMei, rows)
        Assert.Contains("修繕費|12000|" & k.KysMei, rows)
        Dim head = Db.Table("SELECT SAKUSEI_MOTO_FUNC, SEIKYU_GAKU_TOTAL, KEIYAKU_ID, FORMAT(SEIKYU_MONTH,'yyyy/MM') AS M FROM T_SEIKYU WHERE SEIKYU_ID = @I", "@I", id1)
        Assert.Equal(2, CInt(head.Rows(0)("SAKUSEI_MOTO_FUNC")))
        Assert.Equal(3300D, CDec(head.Rows(0)("SEIKYU_GAKU_TOTAL")))
        Assert.Equal(k.KeiyakuId, CInt(head.Rows(0)("KEIYAKU_ID")))
        Assert.Equal(SeikyuData.FirstMonth.ToString("yyyy/MM"), CStr(head.Rows(0)("M")))

        ' 更新 (double-click): the invoice is made again under a new ID, keeping 請求書発行 あり, and the old one is removed.
        SeikyuData.SelectRow(list.dgvSeikyuList, "colSEIKYU_ID", id1)
        OshiraseData.DoubleClick(list.dgvSeikyuList)
        Dim ent = Ui.WaitForm(Of frmKeiyakushaSeikyuEnt)()
        Assert.Equal("3,300", Ui.Get(Function() ent.txtSEIKYU_GAKU.Text))
        Assert.Equal("あり", Ui.Get(Function() ent.cmbSeikyushoHakkoFlg.Text))
        Ui.SetText(ent.txtSEIKYU_GAKU, "4400")
        Ui.Do(Sub() ent.btnExc.Focus())
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Dim updated = Ui.Answer()
        Dim id3 = CInt(Db.Scalar("SELECT MAX(SEIKYU_ID) FROM T_SEIKYU"))
        Assert.Contains("旧請求ID：" & id1 & " → 新請求ID：" & id3, updated)
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM T_SEIKYU WHERE SEIKYU_ID = @I", "@I", id1)))
        Assert.Equal(4400D, CDec(Db.Scalar("SELECT SEIKYU_GAKU FROM T_SEIKYUM WHERE SEIKYU_ID = @I AND DFG = 0", "@I", id3)))
        Assert.Equal(1, CInt(Db.Scalar("SELECT SEIKYUSHO_HAKKO_FLG FROM T_SEIKYU WHERE SEIKYU_ID = @I AND DFG = 0", "@I", id3)))

        ' 削除
        SeikyuData.SelectRow(list.dgvSeikyuList, "colSEIKYU_ID", id2)
        Ui.Click(list.btnDel)
        Ui.Click(Ui.WaitForm(Of frmKeiyakushaSeikyuEnt)().btnExc)
        Ui.Answer(DialogResult.Yes)
        Assert.Contains("請求ID：" & id2, Ui.Answer())
        Assert.Equal(1, CInt(Db.Scalar("SELECT DFG FROM T_SEIKYUM WHERE SEIKYU_ID = @I", "@I", id2)))

        rows = SeikyuData.GridTexts(list.dgvSeikyuList, "colNYUKIN_ITEM_MEI", "colSEIKYU_GAKU", "colSeikyusaki")
        Assert.Equal({"水道代|4400|" & k.KysMei}, rows.ToArray())

        ' CSV of the list.
        Dim csv = IO.Path.Combine(IO.Path.GetTempPath(), "kobetsu_" & Guid.NewGuid().ToString("N") & ".csv")
        Ui.Click(list.btnCsv)
        Ui.ChooseFile(csv)
        Assert.Contains(csv, Ui.Answer())
        Dim lines = IO.File.ReadAllLines(csv, Text.Encoding.GetEncoding(932))
        Assert.Equal(2, lines.Length)
        Assert.Contains("4400", lines(1).Replace("""", "").Replace(",", ""))
        Assert.Contains(k.KysMei, lines(1))
        Ui.CloseAll()
    End Sub

    ''' <summary>個別請求 rules: a zero amount and a tax not below the amount are refused, and nothing is written.</summary>
    <Fact>
    Public Sub Register_ZeroAmountOrTaxNotBelowAmount_Refused()
        Dim menu = Session.LoginAsAdmin()
        Dim k = SeikyuData.Registered(menu, "規則", "ｷｿｸ", 80000, 60000)(0)
        Dim list = SeikyuData.OpenKobetsuList(menu)
        Dim before = CInt(Db.Scalar("SELECT COUNT(*) FROM T_SEIKYU"))
        Ui.Click(list.btnIns)
        Dim ent = Ui.WaitForm(Of frmKeiyakushaSeikyuEnt)()
        SeikyuData.FillKobetsu(ent, k, "水道代", "0", SeikyuData.FirstMonth.ToString("yyyy/MM/dd"))
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Assert.Contains("0以外の数値", Ui.Answer())

        Ui.SetText(ent.txtSEIKYU_GAKU, "1000")
        SeikyuData.Pick(ent.cmbTaxKbn, "内税")
        Ui.SetText(ent.txtTAX_GAKU, "1000")
        Ui.Do(Sub() ent.btnExc.Focus())
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Assert.Contains("税額", Ui.Answer())
        Assert.Equal(before, CInt(Db.Scalar("SELECT COUNT(*) FROM T_SEIKYU")))
        Ui.CloseAll()
    End Sub

End Class

''' <summary>
''' Issuing 個別請求. Its own class (so its own process): Mono's WinForms posts the progress dialog's completion to the
''' first UI thread of the process, and each test starts a new one.
''' </summary>
<Collection("REMS")>
Public Class KobetsuSeikyuHakkoTests

    ''' <summary>Issue the listed ad-hoc invoices of a screen-registered contract as .xlsx through repSeikyu, one workbook per invoice.</summary>
    <Fact>
    Public Sub Issue_TwoAdHocInvoices_WritesWorkbooks()
        Dim menu = Session.LoginAsAdmin()
        Dim k = SeikyuData.Registered(menu, "発行", "ﾊｯｺｳ", 80000, 60000)(0)
        Dim month = SeikyuData.FirstMonth.ToString("yyyy/MM/dd")
        Dim list = SeikyuData.OpenKobetsuList(menu)
        Dim id1 = SeikyuData.RegisterKobetsu(list, k, "水道代", "5500", month)
        Dim id2 = SeikyuData.RegisterKobetsu(list, k, "修繕費", "7700", month)
        Dim outDir = SeikyuData.OutputDir("Seikyu")
        Dim started = DateTime.Now.AddSeconds(-1)

        Ui.Click(list.btnHakko)
        Assert.Contains("出力", Ui.Answer())
        For Each expected In {Tuple.Create(id1, "水道代", "5,500"), Tuple.Create(id2, "修繕費", "7,700")}
            Dim f = SeikyuData.NewFiles(outDir, "*_" & expected.Item1 & ".xlsx", started).Single()
            Assert.Contains(k.KysMei, IO.Path.GetFileName(f))
            Dim cells = SeikyuData.XlsxCells(f)
            Assert.StartsWith(k.KysMei, cells("sheet1!C10"))
            Assert.StartsWith(k.BukkenMei, cells("sheet1!F17"))
            Assert.Equal(expected.Item3, cells("sheet1!F18"))
            Assert.Equal({SeikyuData.FirstMonth.ToString("yyyy/MM"), expected.Item2, expected.Item3, expected.Item3},
                         {cells("sheet1!C28"), cells("sheet1!F28"), cells("sheet1!L28"), cells("sheet1!T28")})
        Next
        Ui.CloseAll()
    End Sub

End Class

''' <summary>
''' Records the invoice jobs need: a contract (property, room, tenant) and invoices made through the
''' program's own screens; reading the grids and the report files.
''' </summary>
Public NotInheritable Class SeikyuData

    Public Class KeiyakuRec
        Public KeiyakuId As Integer
        Public KysId As Integer
        Public KysMei As String
        Public BukkenId As Integer
        Public BukkenMei As String
        Public RoomNo As String
    End Class

    ''' <summary>The first month of the screen-registered contracts: the first of the month after next.</summary>
    Public Shared ReadOnly Property FirstMonth As Date
        Get
            Return New Date(Date.Today.Year, Date.Today.Month, 1).AddMonths(2)
        End Get
    End Property

    ''' <summary>
    ''' Two contracts registered through the screens (Ky.SeedByScreens: owner, property name & "荘" with rooms
    ''' 101 and 102, tenants name & "一郎" and name & "二郎"; then 契約一覧 → 新規 → 契約登録, Ky.RegisterWithItems)
    ''' from FirstMonth: the first tenant in room 101 with the rent, the second in room 102 with rent2 and the
    ''' key money (礼金) on its first invoice; the contract screen writes their monthly invoices.
    ''' </summary>
    Public Shared Function Registered(menu As frmMenu, name As String, kana As String, rent As Integer, rent2 As Integer, Optional keyMoney As Integer = 0) As KeiyakuRec()
        Dim s = Ky.SeedByScreens(menu, name & "荘", kana & "ｿｳ", name & "一郎", name & "二郎")
        Ui.Click(menu.btnKeiyakuList)
        Dim list = Ui.WaitForm(Of frmKeiyakuList)()
        Assert.Contains("完了", Ky.RegisterWithItems(list, s.No, 0, s.Kys(0), FirstMonth, rent))
        Assert.Contains("完了", Ky.RegisterWithItems(list, s.No, 1, s.Kys(1), FirstMonth, rent2, keyMoney))
        Ui.Click(list.btnEnd)
        Return s.Kys.Select(Function(kys)
                                Dim t = Db.Table("SELECT K.KEIYAKU_ID, Y.KYS_MEI, B.BUKKEN_MEI, R.ROOM_NO FROM T_KEIYAKU K JOIN M_KYS Y ON Y.KYS_ID = K.KYS_ID JOIN T_BUKKEN B ON B.BUKKEN_ID = K.BUKKEN_ID JOIN T_ROOM R ON R.BUKKEN_ID = K.BUKKEN_ID AND R.ROOM_ID = K.ROOM_ID WHERE K.BUKKEN_ID = @B AND K.KYS_ID = @K AND K.DFG = 0",
                                                 "@B", s.Id, "@K", kys).Rows(0)
                                Return New KeiyakuRec With {.KeiyakuId = CInt(t("KEIYAKU_ID")), .KysId = kys, .KysMei = CStr(t("KYS_MEI")),
                                                            .BukkenId = s.Id, .BukkenMei = CStr(t("BUKKEN_MEI")), .RoomNo = CStr(t("ROOM_NO"))}
                            End Function).ToArray()
    End Function

    ''' <summary>Chooses the combo's entry that shows the text, as a user picks it.</summary>
    Public Shared Sub Pick(cmb As ComboBox, text As String)
        Ui.Do(Sub()
                  For i = 0 To cmb.Items.Count - 1
                      If cmb.GetItemText(cmb.Items(i)) = text Then
                          cmb.SelectedIndex = i
                          Return
                      End If
                  Next
                  Throw New InvalidOperationException(cmb.Name & " has no entry " & text)
              End Sub)
    End Sub

    Public Shared Function OpenKobetsuList(menu As frmMenu) As frmKeiyakushaSeikyuList
        Ui.Click(menu.btnKeiyakushaSeikyuList)
        Return Ui.WaitForm(Of frmKeiyakushaSeikyuList)()
    End Function

    ''' <summary>Registers one ad-hoc invoice through 登録 of the list and returns its SEIKYU_ID.</summary>
    Public Shared Function RegisterKobetsu(list As frmKeiyakushaSeikyuList, k As KeiyakuRec, item As String, gaku As String,
                                    month As String) As Integer
        Ui.Click(list.btnIns)
        Dim ent = Ui.WaitForm(Of frmKeiyakushaSeikyuEnt)()
        FillKobetsu(ent, k, item, gaku, month)
        Ui.Click(ent.btnExc)
        Assert.Contains("登録", Ui.Answer(DialogResult.Yes))
        Dim done = Ui.Answer()
        Dim m = System.Text.RegularExpressions.Regex.Match(done, "請求ID：(\d+)")
        Assert.True(m.Success, done)
        Return CInt(m.Groups(1).Value)
    End Function

    ''' <summary>Fills the entry screen: month, closing date (the 25th), payer, contract, item, amount, invoice あり.</summary>
    Public Shared Sub FillKobetsu(ent As frmKeiyakushaSeikyuEnt, k As KeiyakuRec, item As String, gaku As String, month As String)
        Ui.Do(Sub()
                  ent.txtSEIKYU_MONTH.Value = Date.Parse(month)
                  ent.txtSEIKYU_DATE.Value = Date.Parse(month).AddDays(24)
              End Sub)
        Ui.SetText(ent.txtSEIKYUSAKI_ID, CStr(k.KysId))
        Ui.SetText(ent.txtKEIYAKU_ID, CStr(k.KeiyakuId))
        Pick(ent.cmbNyukinItem, item)
        Ui.SetText(ent.txtSEIKYU_GAKU, gaku)
        Pick(ent.cmbSeikyushoHakkoFlg, "あり")
        Ui.Do(Sub() ent.btnExc.Focus())
    End Sub

    ''' <summary>The grid's rows as "a|b|c" of the named columns' cell values.</summary>
    Public Shared Function GridTexts(dgv As DataGridView, ParamArray cols() As String) As List(Of String)
        Return Ui.Get(Function() dgv.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).
                          Select(Function(r) String.Join("|", cols.Select(Function(c) Convert.ToString(r.Cells(c).Value)))).ToList())
    End Function

    ''' <summary>Selects the grid row whose column holds the value, as a user clicks it.</summary>
    Public Shared Sub SelectRow(dgv As DataGridView, col As String, value As Object)
        Ui.Do(Sub()
                  Dim row = dgv.Rows.Cast(Of DataGridViewRow).First(Function(r) Convert.ToString(r.Cells(col).Value) = Convert.ToString(value))
                  dgv.ClearSelection()
                  dgv.CurrentCell = row.Cells(1)
                  row.Selected = True
              End Sub)
    End Sub

    ''' <summary>A report folder of the settings (Output/...), beside the program.</summary>
    Public Shared Function OutputDir(name As String) As String
        Return IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Output", name)
    End Function

    Public Shared Function NewFiles(dir As String, pattern As String, since As DateTime) As List(Of String)
        If Not IO.Directory.Exists(dir) Then Return New List(Of String)
        Return IO.Directory.GetFiles(dir, pattern).Where(Function(f) IO.File.GetLastWriteTime(f) >= since).ToList()
    End Function

    ''' <summary>Every non-empty cell of an .xlsx ("sheetN!A1" → text), read from the package's XML.</summary>
    Public Shared Function XlsxCells(path As String) As Dictionary(Of String, String)
        Dim result As New Dictionary(Of String, String)
        Dim ns As Xml.Linq.XNamespace = "http://schemas.openxmlformats.org/spreadsheetml/2006/main"
        Using zip = IO.Compression.ZipFile.OpenRead(path)
            Dim strings As New List(Of String)
            Dim sst = zip.GetEntry("xl/sharedStrings.xml")
            If sst IsNot Nothing Then
                Using st = sst.Open()
                    For Each si In Xml.Linq.XDocument.Load(st).Root.Elements(ns + "si")
                        strings.Add(String.Concat(si.Descendants(ns + "t").Select(Function(t) t.Value)))
                    Next
                End Using
            End If
            For Each e In zip.Entries.Where(Function(x) x.FullName.StartsWith("xl/worksheets/sheet"))
                Using st = e.Open()
                    For Each c In Xml.Linq.XDocument.Load(st).Descendants(ns + "c")
                        Dim t = CStr(c.Attribute("t"))
                        Dim v As String
                        If t = "s" Then
                            v = strings(CInt(c.Element(ns + "v").Value))
                        ElseIf t = "inlineStr" Then
                            v = String.Concat(c.Descendants(ns + "t").Select(Function(x) x.Value))
                        Else
                            v = If(c.Element(ns + "v") Is Nothing, "", c.Element(ns + "v").Value)
                        End If
                        If v <> "" Then result(IO.Path.GetFileNameWithoutExtension(e.Name) & "!" & CStr(c.Attribute("r"))) = v
                    Next
                End Using
            Next
        End Using
        Return result
    End Function

End Class
