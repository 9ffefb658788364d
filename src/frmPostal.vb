' Searches the postal master table by postal code, prefecture, city and town, and writes the
' chosen row's postal code and two address strings back into the form that opened this one. The
' constructor stores the opener and a section number. Load casts Owner into the typed field that
' matches the opener's Name, fills the prefecture combo and runs a first search with no filters. A
' double-click, or the end button when exactly one row is selected, builds the address strings and
' passes them to the Set method for that opener, where _intKbn picks which group of fields
' receives them. Disposal always re-enables the opener, and the value in cell index 5 of the
' clicked row is kept so the current row can be found again after a sort.
Imports log4net
Imports System.Reflection
Public Class frmPostal
    ''' <summary>
    ''' 郵便番号検索:フォームの設定
    ''' </summary>
    Private ReadOnly _log4netLogName As String = "郵便番号検索"
    ''' <summary>
    ''' Opening form. Its Name chooses the target in Load and in the double-click handler, and it is
    ''' re-enabled on close, so it must not be Nothing.
    ''' </summary>
    Private _frm As Form
    ''' <summary>
    ''' Section number used by the Select Case writers. The default of -1 matches no Case, so those
    ''' openers receive nothing unless the caller passes a number.
    ''' </summary>
    Private _intKbn As Integer
    ''' <summary>
    ''' Typed references to the opener. Load sets at most one of them, the one whose form name
    ''' equals _frm.Name, and the others stay Nothing.
    ''' </summary>
    Private _frmBukken As frmBukkenEnt
    Private _frmKYSEnt As frmKYSEnt
    Private _frmKYSHoshoEnt As frmKYSHoshoEnt
    Private _frmYanushi As frmYanushi
    Private _frmGyoushaEnt As frmGyoushaEnt
    Private _frmHoshoGYSEnt As frmHoshoGYSEnt
    Private _frmKanrizyoho As frmKanrizyoho
    ''' <summary>
    ''' 選択されている行
    ''' </summary>
    ''' 行ソート後も選択を保持するため
    Private intRow As Integer
    ''' <summary>
    ''' 郵便番号検索:フォームイベント設定
    ''' </summary>
    ''' <param name="frmOya">親画面</param>
    ''' <param name="intKbn">区分</param>
    Public Sub New(ByVal frmOya As Form, Optional ByVal intKbn As Integer = -1)
        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()
        _frm = frmOya
        _intKbn = intKbn
    End Sub

    ''' <summary>
    ''' 郵便番号検索:破棄イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FrmPostal_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Runs on every disposal, so the opener is usable again whichever path closed this form.
        _frm.Enabled = True
    End Sub

    ''' <summary>
    ''' 郵便番号検索:終了ボタン押下イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        ' Exactly one selected row counts as a choice and goes through the double-click handler,
        ' which writes the values and queues its own Close. Close is still called here straight
        ' after.
        If dgvPostalList.SelectedRows.Count = 1 Then
            DgvPostalList_DoubleClick(sender, e)
        Else
            _frm.Enabled = True
        End If

        Close()
    End Sub
    ''' <summary>
    ''' Attached in Load, not through Handles. Enter acts like Tab, and Shift+Enter moves backwards.
    ''' This is skipped when the active control's ToString contains "DataGridView" or "dgv", so the
    ''' grid keeps its own Enter behaviour.
    ''' </summary>
    Private Sub FrmPostal_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Dim ctl As Control = ActiveControl

        Dim ctlName As String = ""
        If Not ctl Is Nothing Then
            ctlName = ctl.ToString()
        End If

        If Not (ctlName.Contains("DataGridView") Or ctlName.Contains("dgv")) Then
            If e.KeyCode = Keys.Enter Then
                ProcessTabKey(Not e.Shift)
                e.Handled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' 郵便番号検索:VALUE SET、グリッドの初期設定
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FrmPostal_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Lets the form see key presses before the focused control does, which the Enter-as-Tab
        ' handler depends on.
        KeyPreview = True
        AddHandler KeyDown, AddressOf Me.FrmPostal_KeyDown

        ' Only direct children of the form are checked, so text boxes inside panels or other
        ' containers don't get the KeyPress handler.
        For Each cButton As Control In Controls
            If TypeOf cButton Is TextBox Then
                AddHandler CType(cButton, TextBox).KeyPress, AddressOf Me.TextBox_KeyPress

            End If
        Next cButton

        'ObjectのCastを行う
        If _frm.Name = "frmBukkenEnt" Then
            ' The cast uses Owner, not _frm, so the form must be shown with its opener as Owner.
            ' An owner of another type makes the cast throw, and no owner leaves the field
            ' Nothing, which then fails when a Set method runs.
            _frmBukken = CType(Owner, frmBukkenEnt)
        ElseIf _frm.Name = "frmKYSEnt" Then
            _frmKYSEnt = CType(Owner, frmKYSEnt)
        ElseIf _frm.Name = "frmKYSHoshoEnt" Then
            _frmKYSHoshoEnt = CType(Owner, frmKYSHoshoEnt)
        ElseIf _frm.Name = "frmYanushi" Then
            _frmYanushi = CType(Owner, frmYanushi)
        ElseIf _frm.Name = "frmGyoushaEnt" Then
            _frmGyoushaEnt = CType(Owner, frmGyoushaEnt)
        ElseIf _frm.Name = "frmHoshoGYSEnt" Then
            _frmHoshoGYSEnt = CType(Owner, frmHoshoGYSEnt)
        ElseIf _frm.Name = "frmKanrizyoho" Then
            _frmKanrizyoho = CType(Owner, frmKanrizyoho)
        End If

        'VALUE SET
        Common.SetComboBox.SetCmbPREF(cmbPREF, True)

        '初期表示
        BtnSearch_Click(sender, e)
    End Sub

    ''' <summary>
    ''' 郵便番号検索:検索ボタン押下イベント
    ''' </summary>
    ''' <param name="sender">発生源オブジェクト</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub BtnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        ' The logger is named after the current method. CreateCustomLog is given this form's log
        ' name before any logging takes place.
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)
        Dim cMsg As New CommonMsg
        CreateCustomLog(_log4netLogName)

        Try
            Dim strSQL As New Text.StringBuilder
            Dim dtParam As DataTable = CreateParamDataTable()

            ' The base query leaves out rows whose DISUSE_FLG or JIGYOSHO_FLG is not 0. Each
            ' non-empty filter below adds one AND condition.
            strSQL.Append("SELECT A.POST_CD, A.PREF, A.CITY, A.TOWN, A.AZA_CHOME")
            strSQL.Append(" , A.ADDR_CD, A.PREF_CD, A.CITY_CD, A.TOWN_CD")
            strSQL.Append(" FROM")
            strSQL.Append("  M_POSTAL A")
            strSQL.Append(" WHERE A.DISUSE_FLG = 0")
            strSQL.Append(" AND A.JIGYOSHO_FLG = 0")

            ' Underscores and hyphens are removed only to decide whether anything was typed. For
            ' example "___-____" becomes empty, so no postal code condition is added.
            Dim strPostCD As String = txtPOST_CD.Text.Replace("_", "").Replace("-", "")
            If Not String.IsNullOrWhiteSpace(strPostCD) Then
                strSQL.Append(" AND A.POST_CD LIKE @POST_CD")
            End If
            If Not String.IsNullOrWhiteSpace(cmbPREF.SelectedValue) Then
                strSQL.Append(" AND A.PREF_CD = @PREF_CD")
            End If
            If Not String.IsNullOrWhiteSpace(txtCITY.Text) Then
                strSQL.Append(" AND A.CITY LIKE @CITY")
            End If
            If Not String.IsNullOrWhiteSpace(txtTOWN.Text) Then
                strSQL.Append(" AND A.TOWN LIKE @TOWN")
            End If
            ' PREF_CD and CITY_CD are converted to integers so codes sort numerically, for example
            ' "9" before "10", rather than as text.
            strSQL.Append(" ORDER BY CONVERT(INTEGER,A.PREF_CD),CONVERT(INTEGER, A.CITY_CD),A.POST_CD")


            ' These tests repeat the ones that built the WHERE clause, so each placeholder gets
            ' exactly one parameter. Changing one set without the other leaves a placeholder
            ' without a value or a parameter without a placeholder.
            If Not String.IsNullOrWhiteSpace(strPostCD) Then
                ' The value comes from the trimmed text box contents and is wrapped in % on both
                ' sides, so it matches anywhere in POST_CD.
                AddParamDataTable(dtParam, "@POST_CD", SqlDbType.VarChar, "%" & txtPOST_CD.Text.Trim & "%")
            End If
            If Not String.IsNullOrWhiteSpace(cmbPREF.SelectedValue) Then
                ' The prefecture code is read from the selected item's "id" field, while the test
                ' above it uses SelectedValue.
                AddParamDataTable(dtParam, "@PREF_CD", SqlDbType.VarChar, cmbPREF.SelectedItem("id").ToString())
            End If
            If Not String.IsNullOrWhiteSpace(txtCITY.Text) Then
                AddParamDataTable(dtParam, "@CITY", SqlDbType.NVarChar, "%" & txtCITY.Text & "%")
            End If
            If Not String.IsNullOrWhiteSpace(txtTOWN.Text) Then
                AddParamDataTable(dtParam, "@TOWN", SqlDbType.NVarChar, "%" & txtTOWN.Text & "%")
            End If

            Cursor.Current = Cursors.WaitCursor

            Dim dt As DataTable
            Dim SqlMsg As String
            ' With no filters the plain SQL runs and is logged as written. Otherwise the logged
            ' text is mdlCommandTextWithParameters, which is filled by code outside this class.
            If dtParam.Rows.Count = 0 Then
                dt = GetDataTable(strSQL.ToString)
                SqlMsg = strSQL.ToString
            Else
                dt = GetDataTable(strSQL.ToString, dtParam)
                SqlMsg = mdlCommandTextWithParameters
            End If
            log.Info(SqlMsg)

            'グリッド設定
            If (dt.Rows.Count > 0) Then
                ' Binding the DataTable replaces whatever rows the grid showed before.
                dgvPostalList.DataSource = dt
                dgvPostalList.Enabled = True
            Else
                ' With no rows, the grid is cleared, message I0001 is shown and the grid is
                ' disabled, so nothing can be double-clicked.
                ClearDataGridList(dgvPostalList.DataSource)
                cMsg.DispMsg("I0001", Me.Text)
                dgvPostalList.Enabled = False
            End If

            ' No row is preselected after a search. Because of this, the end button only closes
            ' the form until the user picks a row.
            dgvPostalList.ClearSelection()
            Cursor.Current = Cursors.Default

        Catch ex As Exception
            ' Any failure while building or running the query shows E0028, logs only the stack
            ' trace and restores the cursor, as the success path does.
            cMsg.DispMsg("E0028", Me.Text, "郵便番号マスタの取得")
            log.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' 郵便番号検索:データグリッド(DoubleClick)押下イベント
    ''' </summary>
    ''' <param name="sender">発生源オブジェクト</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub DgvPostalList_DoubleClick(sender As Object, e As EventArgs) Handles dgvPostalList.DoubleClick
        Dim cMsg As New CommonMsg

        ' Exactly one selected row is required; otherwise message E0019 is shown and nothing is
        ' written back.
        If dgvPostalList.SelectedRows.Count <> 1 Then
            cMsg.DispMsg("E0019", Me.Text)
            Exit Sub
        End If
        ' The values come from the current row, not from SelectedRows(0).
        Dim gridRow As DataGridViewRow = dgvPostalList.Rows(dgvPostalList.CurrentRow.Index)
        Dim strPostCD As String = gridRow.Cells(colPOST_CD.Name).Value
        ' Prefecture and city are joined into the first address line, for example "東京都" and "千代田区"
        ' give "東京都千代田区". Town and AZA_CHOME form the second line.
        Dim strAddr1 As String = gridRow.Cells(colPREF.Name).Value & gridRow.Cells(colCITY.Name).Value
        Dim strAddr2 As String = IIf(IsDBNull(gridRow.Cells(colTOWN.Name).Value & gridRow.Cells(colAZA_CHOME.Name).Value), String.Empty, gridRow.Cells(colTOWN.Name).Value & gridRow.Cells(colAZA_CHOME.Name).Value)


        'ObjectのCastを行う
        If _frm.Name = "frmBukkenEnt" Then
            ' This chain must list the same form names as Load. A new opener needs a branch in
            ' both places and its own Set method.
            SetBukkenEnt(strPostCD, strAddr1, strAddr2)
        ElseIf _frm.Name = "frmKYSEnt" Then
            SetKYSEnt(strPostCD, strAddr1, strAddr2)
        ElseIf _frm.Name = "frmKYSHoshoEnt" Then
            SetKYSHoshoEnt(strPostCD, strAddr1, strAddr2)
        ElseIf _frm.Name = "frmYanushi" Then
            SetYanushi(strPostCD, strAddr1, strAddr2)
        ElseIf _frm.Name = "frmGyoushaEnt" Then
            SetGyoushaEnt(strPostCD, strAddr1, strAddr2)
        ElseIf _frm.Name = "frmHoshoGYSEnt" Then
            SetHoshoGysEnt(strPostCD, strAddr1, strAddr2)
        ElseIf _frm.Name = "frmKanrizyoho" Then
            SetKanrizyoho(strPostCD, strAddr1, strAddr2)
        End If
        ' The opener is re-enabled before the close is queued, and the Disposed handler sets it
        ' again.
        _frm.Enabled = True

        ' Closed once the grid's double-click has finished: Mono's grid goes on to read the mouse
        ' position from its window after this handler, and a window closed here is already gone.
        BeginInvoke(New MethodInvoker(AddressOf Close))
    End Sub

    ''' <summary>
    ''' 郵便番号検索:物件登録 画面に取得データを設定
    ''' </summary>
    ''' <param name="strPostCD">郵便番号</param>
    ''' <param name="strAddr1">都道府県市区町村</param>
    ''' <param name="strAddr2">町域字丁目</param>
    Private Sub SetBukkenEnt(strPostCD As String, strAddr1 As String, strAddr2 As String)

        _frmBukken.txtPOST_CD.Text = strPostCD
        _frmBukken.txtADDR1.Text = strAddr1
        _frmBukken.txtADDR2.Text = strAddr2
    End Sub

    ''' <summary>
    ''' 郵便番号検索:急傷入力 画面に取得データを設定
    ''' </summary>
    ''' <param name="strPostCD">郵便番号</param>
    ''' <param name="strAddr1">都道府県市区町村</param>
    ''' <param name="strAddr2">町域字丁目</param>
    Private Sub SetKYSEnt(strPostCD As String, strAddr1 As String, strAddr2 As String)
        'intKbn:1=発生場所情報,2=勤務先情報,3=連絡先情報
        Select Case _intKbn
            ' Values 1, 2, 3 and 5 each fill a separate group of postal code and address fields.
            ' Any other value leaves the form unchanged.
            Case 1
                _frmKYSEnt.txtPOST_CD.Text = strPostCD
                _frmKYSEnt.txtADDR1.Text = strAddr1
                _frmKYSEnt.txtADDR2.Text = strAddr2
            Case 2
                _frmKYSEnt.txtKINMU_POST_CD.Text = strPostCD
                _frmKYSEnt.txtKINMU_ADDR1.Text = strAddr1
                _frmKYSEnt.txtKINMU_ADDR2.Text = strAddr2
            Case 3
                _frmKYSEnt.txtRENRAKU_POST_CD.Text = strPostCD
                _frmKYSEnt.txtRENRAKU_ADDR1.Text = strAddr1
                _frmKYSEnt.txtRENRAKU_ADDR2.Text = strAddr2
            Case 5
                _frmKYSEnt.txtSOFU_POST_CD.Text = strPostCD
                _frmKYSEnt.txtSOFU_ADDR1.Text = strAddr1
                _frmKYSEnt.txtSOFU_ADDR2.Text = strAddr2
        End Select
    End Sub

    ''' <summary>
    ''' 郵便番号検索:急傷保証取得依頼書 画面に取得データを設定
    ''' </summary>
    ''' <param name="strPostCD">郵便番号</param>
    ''' <param name="strAddr1">都道府県市区町村</param>
    ''' <param name="strAddr2">町域字丁目</param>
    Private Sub SetKYSHoshoEnt(strPostCD As String, strAddr1 As String, strAddr2 As String)
        'intKbn:1=物件所在地,2=勤務先
        Select Case _intKbn
            ' Only 1 and 2 are handled here. Any other value, including the default -1, writes
            ' nothing.
            Case 1
                _frmKYSHoshoEnt.txtPOST_CD.Text = strPostCD
                _frmKYSHoshoEnt.txtADDR1.Text = strAddr1
                _frmKYSHoshoEnt.txtADDR2.Text = strAddr2
            Case 2
                _frmKYSHoshoEnt.txtKINMU_POST_CD.Text = strPostCD
                _frmKYSHoshoEnt.txtKINMU_ADDR1.Text = strAddr1
                _frmKYSHoshoEnt.txtKINMU_ADDR2.Text = strAddr2
        End Select
    End Sub

    ''' <summary>
    ''' 郵便番号検索:家主登録Main 画面に取得データを設定
    ''' </summary>
    ''' <param name="strPostCD">郵便番号</param>
    ''' <param name="strAddr1">都道府県市区町村</param>
    ''' <param name="strAddr2">町域字丁目</param>
    Private Sub SetYanushi(strPostCD As String, strAddr1 As String, strAddr2 As String)
        'intKbn:1=家主住所,2=勤務先,3=連絡先,5=送付先
        Select Case _intKbn
            ' The same four values as SetKYSEnt, 1, 2, 3 and 5, fill the matching field groups.
            ' Any other value writes nothing.
            Case 1
                _frmYanushi.txtPOST_CD.Text = strPostCD
                _frmYanushi.txtADDR1.Text = strAddr1
                _frmYanushi.txtADDR2.Text = strAddr2
            Case 2
                _frmYanushi.txtKINMU_POST_CD.Text = strPostCD
                _frmYanushi.txtKINMU_ADDR1.Text = strAddr1
                _frmYanushi.txtKINMU_ADDR2.Text = strAddr2
            Case 3
                _frmYanushi.txtRENRAKU_POST_CD.Text = strPostCD
                _frmYanushi.txtRENRAKU_ADDR1.Text = strAddr1
                _frmYanushi.txtRENRAKU_ADDR2.Text = strAddr2
            Case 5
                _frmYanushi.txtSOFU_POST_CD.Text = strPostCD
                _frmYanushi.txtSOFU_ADDR1.Text = strAddr1
                _frmYanushi.txtSOFU_ADDR2.Text = strAddr2
        End Select
    End Sub

    ''' <summary>
    ''' 郵便番号検索:業者登録 画面に取得データを設定
    ''' </summary>
    ''' <param name="strPostCD">郵便番号</param>
    ''' <param name="strAddr1">都道府県市区町村</param>
    ''' <param name="strAddr2">町域字丁目</param>
    Private Sub SetGyoushaEnt(strPostCD As String, strAddr1 As String, strAddr2 As String)

        _frmGyoushaEnt.txtPOST_CD.Text = strPostCD
        _frmGyoushaEnt.txtADDR1.Text = strAddr1
        _frmGyoushaEnt.txtADDR2.Text = strAddr2
    End Sub

    ''' <summary>
    ''' 郵便番号検索:保証業者登録 画面に取得データを設定
    ''' </summary>
    ''' <param name="strPostCD">郵便番号</param>
    ''' <param name="strAddr1">都道府県市区町村</param>
    ''' <param name="strAddr2">町域字丁目</param>
    Private Sub SetHoshoGysEnt(strPostCD As String, strAddr1 As String, strAddr2 As String)

        _frmHoshoGYSEnt.txtPOST_CD.Text = strPostCD
        _frmHoshoGYSEnt.txtADDR1.Text = strAddr1
        _frmHoshoGYSEnt.txtADDR2.Text = strAddr2
    End Sub

    ''' <summary>
    ''' 郵便番号検索:管理状況情報登録 画面に取得データを設定
    ''' </summary>
    ''' <param name="strPostCD">郵便番号</param>
    ''' <param name="strAddr1">都道府県市区町村</param>
    ''' <param name="strAddr2">町域字丁目</param>
    Private Sub SetKanrizyoho(strPostCD As String, strAddr1 As String, strAddr2 As String)

        _frmKanrizyoho.txtPOST_CD.Text = strPostCD
        _frmKanrizyoho.txtADDR1.Text = strAddr1
        _frmKanrizyoho.txtADDR2.Text = strAddr2
    End Sub

    Private Sub TextBox_KeyPress(sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim cmn As New Common

        ' Filtering of typed characters is handed to Common.TextBox_KeyPress, with a new Common
        ' created for each key press.
        cmn.TextBox_KeyPress(sender, e)
    End Sub

    Private Sub dgvPostalList_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvPostalList.CellClick
        If Not (dgvPostalList.CurrentRow Is Nothing) Then
            ' The value in cell index 5 of the current row is kept as a key, converted implicitly
            ' to Integer, so the row can be found again after sorting.
            intRow = dgvPostalList.CurrentRow.Cells(5).Value
        End If

    End Sub

    ''' <summary>
    ''' ソート後 Ｎo.で選択行戻し
    ''' </summary>
    ''' <param name="sender">発生源オブジェクト</param>
    ''' <param name="e">イベントデータ</param>
    Private Sub dgvPostalList_Sorted(ByVal sender As Object, ByVal e As EventArgs) Handles dgvPostalList.Sorted
        ' After a sort, rows are scanned for the kept key, and the first match gets its first cell
        ' made current. If nothing matches, the current cell stays where the sort left it.
        For num As Integer = 0 To dgvPostalList.Rows.Count - 1
            If intRow = dgvPostalList.Rows(num).Cells(5).Value Then
                dgvPostalList.CurrentCell = dgvPostalList(0, num)
                Exit Sub
            End If
        Next
    End Sub

End Class
