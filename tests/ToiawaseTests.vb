Imports System.IO
Imports System.Text

''' <summary>Inquiries (問い合わせ一覧 with 問い合わせ入力): search, register, update, delete, CSV.</summary>
<Collection("REMS")>
Public Class ToiawaseTests

    <Fact>
    Public Sub Toiawase_RegisterUpdateDelete_TwoInquiries_ListAndCsv()
        ' Every test in this file logs in afresh and finishes with Ui.CloseAll, so no screen from
        ' one test is still open when the next one starts.
        Dim menu = Session.LoginAsAdmin()
        Dim list = ToiawaseData.OpenList(menu)
        ' The contact-name filter is set before anything is registered. The exact comparison below
        ' therefore expects the list refreshed after each registration to hold only contacts whose
        ' names contain 登録, so inquiries left by other tests stay out of it.
        Ui.SetText(list.txtRENRAKUSHA_MEI, "登録")
        ' Register returns the new INQUIRY_NO. Because a is registered before b, a is expected
        ' first in the list, and row 0 is checked as a further down.
        Dim a = ToiawaseData.Register(list, "登録 一郎", 1, Today.AddDays(2), "水漏れ", "漏水確認")
        Dim b = ToiawaseData.Register(list, "登録 花子", 3, Today.AddDays(3), "騒音", "注意喚起")
        Assert.Equal({a, b}, ToiawaseData.Listed(list))

        ' 更新: status 対応中 and a second handling row
        ToiawaseData.SelectRow(list, a)
        ' Update opens the same entry form as registration. The form must come back filled from
        ' the saved inquiry, including its first handling row, and both are checked before
        ' anything is changed.
        Ui.Click(list.btnUpd)
        Dim ent = Ui.WaitForm(Of frmToiawaseEnt)()
        Assert.Equal("登録 一郎", Ui.Get(Function() ent.txtRENRAKUSHA_MEI.Text))
        Assert.Equal("漏水確認", Ui.Get(Function() CStr(ent.dgvTaioHist.Rows(0).Cells(ent.colTAIO_NAIYO.Name).Value)))
        Ui.Do(Sub()
                  ' SelectedIndex 2 is expected to be stored as INQUIRY_STATUS 2 and shown as 対応中
                  ' in the list. The combo change and the new grid row are made in one Ui.Do call.
                  ent.cmbINQUIRY_STATUS.SelectedIndex = 2
                  ToiawaseData.AddHist(ent, Today.AddDays(1), "業者手配")
              End Sub)
        Ui.Click(ent.btnExc)
        ' The first Answer clicks Yes on the confirmation. The second returns the completion
        ' message, which must name the operation.
        Ui.Answer(DialogResult.Yes)
        Assert.Contains("(更新)", Ui.Answer())
        Assert.Equal(2, CInt(Db.Scalar("SELECT INQUIRY_STATUS FROM T_INQUIRY WHERE INQUIRY_NO = @N", "@N", a)))
        ' Only live handling rows (DFG = 0) are read, in SEQ_NO order. The original 漏水確認 row must
        ' still come first with 業者手配 after it, so an update appends handling rows and does not
        ' replace them.
        Assert.Equal("漏水確認,業者手配", String.Join(",", Db.Table("SELECT TAIO_NAIYO FROM T_INQUIRY_TAIO_HIST WHERE INQUIRY_NO = @N AND DFG = 0 ORDER BY SEQ_NO", "@N", a).
                                                 Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)))))
        ' Row 0 is inquiry a, because Listed returned a before b.
        Assert.Equal("対応中", Ui.Get(Function() CStr(list.dgvToiawaseList.Rows(0).Cells(list.colINQUIRY_STATUS.Name).Value)))

        ' CSV of the two rows (the list writes no header line)
        Dim csv = Path.Combine(Path.GetTempPath(), "toiawase_" & Guid.NewGuid().ToString("N") & ".csv")
        ' The file name gets a GUID in the temp folder, so a file left by an earlier run cannot be
        ' read by mistake.
        Ui.Click(list.btnCsv)
        Ui.ChooseFile(csv)
        Ui.Answer()
        ' Code page 932 is Shift_JIS. Reading with any other encoding would garble the Japanese
        ' names compared below.
        Dim lines = File.ReadAllLines(csv, Encoding.GetEncoding(932))
        ' Two inquiries give exactly two lines, which proves the export writes no header line.
        Assert.Equal(2, lines.Length)
        ' Each line begins with the inquiry number followed by the status name, so the update
        ' above must already be in the export.
        Assert.StartsWith(a & ",対応中,", lines(0))
        Assert.Contains("登録 一郎", lines(0))
        Assert.Contains("登録 花子", lines(1))

        ' 削除
        ToiawaseData.SelectRow(list, b)
        Ui.Click(list.btnDel)
        ent = Ui.WaitForm(Of frmToiawaseEnt)()
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Assert.Contains("(削除)", Ui.Answer())
        ' Deletion is logical: the inquiry row stays in T_INQUIRY with DFG set to 1.
        Assert.Equal(1, CInt(Db.Scalar("SELECT DFG FROM T_INQUIRY WHERE INQUIRY_NO = @N", "@N", b)))
        Assert.Equal({a}, ToiawaseData.Listed(list))
        Ui.CloseAll()
    End Sub

    ''' <summary>
    ''' 検索 filters by status and by part of the contact's name (the menu opens the list in mode 1: no
    ''' initial search and no due-date filter, so 完了 and later due dates are listed); クリア empties it.
    ''' </summary>
    <Fact>
    Public Sub Search_StatusAndContactName_FilterInquiries()
        Dim menu = Session.LoginAsAdmin()
        Dim list = ToiawaseData.OpenList(menu)
        ' Opened from the menu, the list runs no search at first, so it starts empty.
        Assert.Equal(0, Ui.Get(Function() list.dgvToiawaseList.Rows.Count))
        Ui.SetText(list.txtRENRAKUSHA_MEI, "検索")
        Dim open1 = ToiawaseData.Register(list, "検索 太郎", 1, Today.AddDays(7), "鍵紛失", "鍵交換")
        Dim open2 = ToiawaseData.Register(list, "検索 次郎", 1, Today.AddDays(30), "更新相談", "説明")
        Dim done = ToiawaseData.Register(list, "検索 三郎", 4, Today.AddDays(1), "設備故障", "修理済")
        ' All three inquiries are listed: done, which has status 4, and open2, which is due 30
        ' days ahead. No status filter or due-date limit applies before the first search.
        Assert.Equal({open1, open2, done}, ToiawaseData.Listed(list))

        ' Index 4 is the status that done was registered with, so only done matches.
        Ui.Do(Sub() list.cmbINQUIRY_STATUS.SelectedIndex = 4)
        Ui.Click(list.btnSearch)
        Assert.Equal({done}, ToiawaseData.Listed(list))

        ' Index 0 lifts the status filter. The name fragment 次郎 replaces 検索 and matches only
        ' open2, which shows that the name search matches part of the name.
        Ui.Do(Sub() list.cmbINQUIRY_STATUS.SelectedIndex = 0)
        Ui.SetText(list.txtRENRAKUSHA_MEI, "次郎")
        Ui.Click(list.btnSearch)
        Assert.Equal({open2}, ToiawaseData.Listed(list))

        ' Clear must empty the grid and disable CSV, so a CSV can be written only while rows are
        ' shown.
        Ui.Click(list.btnClear)
        Assert.Equal(0, Ui.Get(Function() list.dgvToiawaseList.Rows.Count))
        Assert.False(Ui.Get(Function() list.btnCsv.Enabled))
        Ui.CloseAll()
    End Sub

    ''' <summary>Register refuses an inquiry without 連絡者 and a handling row without its content.</summary>
    <Fact>
    Public Sub Register_MissingRequiredFields_IsRefused()
        Dim menu = Session.LoginAsAdmin()
        Dim list = ToiawaseData.OpenList(menu)
        Ui.Click(list.btnIns)
        Dim ent = Ui.WaitForm(Of frmToiawaseEnt)()
        Ui.Do(Sub()
                  ' Status, class and content are filled, but the contact name is left empty, so
                  ' the first refusal must name 連絡者.
                  ent.cmbINQUIRY_STATUS.SelectedIndex = 1
                  ent.cmbCLASS.SelectedIndex = 1
              End Sub)
        Ui.SetText(ent.txtINQUIRY_NAIYO, "内容")
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Assert.Contains("連絡者", Ui.Answer())
        Ui.SetText(ent.txtRENRAKUSHA_MEI, "必須 確認")
        ' A handling row is added and its content is blanked in the same Ui.Do call. That leaves a
        ' row with a date and a staff member but no content, so the second refusal must name 対応内容.
        Ui.Do(Sub()
                  ToiawaseData.AddHist(ent, Today, "x")
                  ent.dgvTaioHist.Rows(0).Cells(ent.colTAIO_NAIYO.Name).Value = Nothing
              End Sub)
        Ui.Click(ent.btnExc)
        Ui.Answer(DialogResult.Yes)
        Assert.Contains("対応内容", Ui.Answer())
        ' Neither refused attempt may have stored anything under this contact name.
        Assert.Equal(0, CInt(Db.Scalar("SELECT COUNT(*) FROM T_INQUIRY WHERE RENRAKUSHA_MEI = @M", "@M", "必須 確認")))
        Ui.CloseAll()
    End Sub

End Class

''' <summary>Inquiries entered through 問い合わせ入力 (frmToiawaseList → 登録 → frmToiawaseEnt).</summary>
Public NotInheritable Class ToiawaseData

    Public Shared Function OpenList(menu As frmMenu) As frmToiawaseList
        Ui.Click(menu.btnToiawaseList)
        Return Ui.WaitForm(Of frmToiawaseList)()
    End Function

    ''' <summary>
    ''' AddHist writes to the grid directly, so every caller here runs it inside Ui.Do. The date
    ''' goes in as text, yyyy/MM/dd followed by the fixed time 10:00, and the staff column gets the
    ''' admin's id.
    ''' </summary>
    Public Shared Sub AddHist(ent As frmToiawaseEnt, day As Date, naiyo As String)
        Dim i = ent.dgvTaioHist.Rows.Add()
        ent.dgvTaioHist.Rows(i).Cells(ent.colTAIO_DATE.Name).Value = day.ToString("yyyy/MM/dd") & " 10:00"
        ent.dgvTaioHist.Rows(i).Cells(ent.colTAIO_TANTO_ID.Name).Value = Session.AdminId
        ent.dgvTaioHist.Rows(i).Cells(ent.colTAIO_NAIYO.Name).Value = naiyo
    End Sub

    ''' <summary>Registers one inquiry with one handling row; returns its INQUIRY_NO.</summary>
    Public Shared Function Register(list As frmToiawaseList, renrakusha As String, status As Integer, kigen As Date,
                                    naiyo As String, taio As String) As Integer
        Ui.Click(list.btnIns)
        Dim ent = Ui.WaitForm(Of frmToiawaseEnt)()
        Ui.Do(Sub()
                  ent.cmbINQUIRY_STATUS.SelectedIndex = status
                  ent.cmbCLASS.SelectedIndex = 1
                  ' Class index 1 is used for every inquiry. Status and due date come from the
                  ' caller.
                  ent.txtKIGEN.Value = kigen
              End Sub)
        Ui.SetText(ent.txtRENRAKUSHA_MEI, renrakusha)
        Ui.SetText(ent.txtRENRAKUSAKI, "03-1111-2222")
        Ui.SetText(ent.txtINQUIRY_NAIYO, naiyo)
        Ui.Do(Sub() AddHist(ent, Today, taio))
        Ui.Click(ent.btnExc)
        ' The confirmation text must contain 登録. The following Answer dismisses the completion
        ' message unread.
        Assert.Contains("登録", Ui.Answer(DialogResult.Yes))
        Ui.Answer()
        ' Of all inquiries with this contact name, the one with the largest INQUIRY_NO is returned
        ' as the new one.
        Return CInt(Db.Scalar("SELECT MAX(INQUIRY_NO) FROM T_INQUIRY WHERE RENRAKUSHA_MEI = @M", "@M", renrakusha))
    End Function

    ''' <summary>The inquiry numbers the list shows.</summary>
    Public Shared Function Listed(list As frmToiawaseList) As Integer()
        ' Rows keep their grid order, so callers that compare arrays also check the order of the
        ' list.
        Return Ui.Get(Function() list.dgvToiawaseList.Rows.Cast(Of DataGridViewRow).
                          Select(Function(r) CInt(r.Cells(list.colINQUIRY_NO.Name).Value)).ToArray())
    End Function

    ''' <summary>
    ''' Every row is checked without stopping. If a number appears twice, the last match ends up
    ''' selected; if it is absent, the selection is left as it was.
    ''' </summary>
    Public Shared Sub SelectRow(list As frmToiawaseList, no As Integer)
        Ui.Do(Sub()
                  For Each r As DataGridViewRow In list.dgvToiawaseList.Rows
                      If CInt(r.Cells(list.colINQUIRY_NO.Name).Value) = no Then
                          list.dgvToiawaseList.CurrentCell = r.Cells(0)
                          r.Selected = True
                      End If
                  Next
              End Sub)
    End Sub

End Class
