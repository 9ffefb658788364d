' Runs a bank-and-branch search dialog over the M_BANK table and hands the chosen row back to the
' form that opened it. Load wires the Enter-key navigation, resolves the owner into a typed field
' picked by the caller's Name, optionally pre-fills the bank name and runs the first search. Each
' search rebuilds the SQL from the four filter boxes and rebinds the grid. Double-click, or the
' end button with one row selected, copies the row's names and codes into the caller's controls,
' re-enables the caller and closes. The row and section numbers passed to the constructor decide
' where in the caller the values land.
Imports log4net

Public Class frmFinancial
    'Log出力用 ロガー名
    Private ReadOnly _log4netLogName As String = "金融機関検索"

    ''' <summary>
    ''' Caller form; its Name picks the Set routine, and it is re-enabled on every exit path.
    ''' </summary>
    Private _frm As System.Windows.Forms.Form
    ''' <summary>
    ''' Row of the caller's grid to write into; the list-style callers index their grid with it
    ''' directly, so it must be a real row index there.
    ''' </summary>
    Private _intRow As Integer
    ''' <summary>
    ''' Selects which field set of frmKYSEnt is filled: 1 for the _F controls, 2 for the _R
    ''' controls; any other value writes nothing.
    ''' </summary>
    Private _intKbn As Integer
    ''' <summary>
    ''' When not blank, it pre-fills the bank-name filter and stops SetKYSEnt from overwriting the
    ''' caller's bank code and name, so only the branch is chosen.
    ''' </summary>
    Private _strBankMei As String

    Private _frmKYSEnt As frmKYSEnt
    Private _frmYanushi As frmYanushi
    Private _frmGyoushaEnt As frmGyoushaEnt
    Private _frmKanrizyoho As frmKanrizyoho

    Public Sub New(frmOya As Form, Optional ByVal intRow As Integer = -1, Optional ByVal intKbn As Integer = -1, Optional ByVal strBankMei As String = "")

        '           コントロールの初期化
        InitializeComponent()

        '呼び出し元フォーム
        _frm = frmOya

        '開くフォームの行番号（一覧の場合）
        _intRow = intRow
        '開くフォームの区分
        _intKbn = intKbn
        '金融機関名（初期セット用）
        _strBankMei = strBankMei

    End Sub

    ''' <summary>
    ''' Fires on every close path, including the window's close box, so the caller is never left
    ''' disabled.
    ''' </summary>
    Private Sub FrmFinancial_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        'フォームのロックを解除
        _frm.Enabled = True

    End Sub

    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        ' With exactly one row selected, the end button acts as a confirm; otherwise it only
        ' unlocks the caller and closes.
        If dgvBankList.SelectedRows.Count = 1 Then
            DgvBankList_DoubleClick(sender, e)
        Else

            '呼び出し元フォームのロックを解除
            _frm.Enabled = True
        End If

        '自フォームを閉じる
        Me.Close()


    End Sub

    '**************************************************
    '* 機能：Enterキー押下時にタブキー入力としてフォーカス移動する
    '*       DataGridViewではテンキーEnterをタブキー扱いとする
    '* 引数：sender, e
    '* 返値：なし
    '**************************************************
    Private Sub FrmFinancial_KeyDown(sender As Object, e As KeyEventArgs)
        ' The string form of a Control includes its type name, which is what the DataGridView
        ' check below matches on.
        Dim ctl As Control = Me.ActiveControl
        Dim strCtl As String = ""
        If ctl IsNot Nothing Then
            strCtl = ctl.ToString
        End If

        'エンターキーイベント（エンターキーもしくはテンキーエンター押下時）
        If (Not (strCtl.Contains("DataGridView") Or strCtl.Contains("dgv"))) AndAlso e.KeyCode = Keys.Enter Then
            ' Shift+Enter passes False and so moves focus backwards; grids are excluded so Enter
            ' keeps its normal grid behaviour.
            Me.ProcessTabKey(Not e.Shift)
            e.Handled = True
        Else
            Exit Sub
        End If
    End Sub

    Private Sub FrmFinancial_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' KeyPreview lets the form see Enter before the focused control does.
        Me.KeyPreview = True
        AddHandler Me.KeyDown, AddressOf FrmFinancial_KeyDown

        ' Only direct children of the form are walked, so text boxes inside containers get no
        ' KeyPress handler.
        For Each ctl As Control In Me.Controls
            If TypeOf ctl Is TextBox Then
                AddHandler CType(ctl, TextBox).KeyPress, AddressOf TextBox_KeyPress
            End If
        Next ctl

        '呼び出し元フォームを変数に格納（それぞれ専用の変数）
        If _frm.Name = "frmKYSEnt" Then
            ' Me.Owner is read here, so the caller must show this form with itself as owner, and
            ' that owner must be of the type its Name implies.
            _frmKYSEnt = Me.Owner
        ElseIf _frm.Name = "frmYanushi" Then
            _frmYanushi = Me.Owner
        ElseIf _frm.Name = "frmGyoushaEnt" Then
            _frmGyoushaEnt = Me.Owner
        ElseIf _frm.Name = "frmKanrizyoho" Then
            _frmKanrizyoho = Me.Owner
        End If
        If Not String.IsNullOrWhiteSpace(_strBankMei) Then
            txtBANK_MEI.Text = _strBankMei
        End If

        '一覧を表示（検索処理）
        BtnSearch_Click(sender, e)

    End Sub

    ''' <summary>
    ''' Fills the grid from the filters; every non-blank box adds one AND LIKE condition with its
    ''' text wrapped in % so it matches anywhere.
    ''' </summary>
    Private Sub BtnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        'Log出力用
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        'フォームに表示されているメッセージをクリア
        Dim MsgC As New CommonMsg

        'Log出力用 ロガーオブジェクト
        CommonMdl.CreateCustomLog(_log4netLogName)

        Try
            Dim sqlStr As New System.Text.StringBuilder
            Dim param_list As DataTable
            param_list = CommonMdl.CreateParamDataTable()

            '検索SQL
            sqlStr.Append("SELECT A.BANK_MEI, A.BANK_MEI_KANA, A.BRANCH_MEI, A.BRANCH_MEI_KANA")
            sqlStr.Append(" , A.BANK_CD, A.BRANCH_CD")
            sqlStr.Append(" FROM M_BANK A")
            ' The always-true condition lets each optional filter be appended with a leading AND.
            sqlStr.Append(" WHERE 0 = 0")

            '金融機関名
            If Not String.IsNullOrWhiteSpace(txtBANK_MEI.Text) Then
                sqlStr.Append(" AND A.BANK_MEI LIKE @BANK_MEI")
            End If
            '金融機関名カナ
            If Not String.IsNullOrWhiteSpace(txtBANK_MEI_KANA.Text) Then
                sqlStr.Append(" AND A.BANK_MEI_KANA LIKE @BANKMEIKANA")
            End If

            '支店名
            If Not String.IsNullOrWhiteSpace(txtBRANCH_MEI.Text) Then
                sqlStr.Append(" AND A.BRANCH_MEI LIKE @BRANCH_MEI")
            End If
            '支店名カナ
            If Not String.IsNullOrWhiteSpace(txtBRANCH_MEI_KANA.Text) Then
                sqlStr.Append(" AND A.BRANCH_MEI_KANA LIKE @BRANCHMEIKANA")
            End If

            sqlStr.Append(" ORDER BY A.BANK_CD, A.BRANCH_CD")


            If Not String.IsNullOrWhiteSpace(txtBANK_MEI.Text) Then
                ' For example, typing 中央 sends %中央% and matches any bank name containing it.
                CommonMdl.AddParamDataTable(param_list, "@BANK_MEI", SqlDbType.VarChar, "%" & txtBANK_MEI.Text & "%")
            End If
            If Not String.IsNullOrWhiteSpace(txtBANK_MEI_KANA.Text) Then
                CommonMdl.AddParamDataTable(param_list, "@BANKMEIKANA", SqlDbType.VarChar, "%" & txtBANK_MEI_KANA.Text & "%")
            End If
            If Not String.IsNullOrWhiteSpace(txtBRANCH_MEI.Text) Then
                CommonMdl.AddParamDataTable(param_list, "@BRANCH_MEI", SqlDbType.VarChar, "%" & txtBRANCH_MEI.Text & "%")
            End If
            If Not String.IsNullOrWhiteSpace(txtBRANCH_MEI_KANA.Text) Then
                CommonMdl.AddParamDataTable(param_list, "@BRANCHMEIKANA", SqlDbType.VarChar, "%" & txtBRANCH_MEI_KANA.Text & "%")
            End If

            Cursor.Current = Cursors.WaitCursor

            'SQL実行
            Dim dtlist As DataTable
            Dim SQLCommandTextString As String
            ' Without filters the plain text is both run and logged; with filters the logged text
            ' comes from CommonMdl after the parameterised call.
            If param_list.Rows.Count = 0 Then
                dtlist = CommonMdl.GetDataTable(sqlStr.ToString())
                SQLCommandTextString = sqlStr.ToString()
            Else
                dtlist = CommonMdl.GetDataTable(sqlStr.ToString(), param_list)
                SQLCommandTextString = CommonMdl.mdlCommandTextWithParameters
            End If

            log.Info(SQLCommandTextString)

            If dtlist.Rows.Count > 0 Then
                dgvBankList.DataSource = dtlist

                dgvBankList.Enabled = True
            Else
                ' On no hits the grid is emptied, a notice is shown and the grid is disabled so
                ' nothing stale can be picked.
                CommonMdl.ClearDataGridList(dgvBankList.DataSource)
                MsgC.DispMsg("I0001", Me.Text, "")

                dgvBankList.Enabled = False
            End If
            ' Leaves no row selected, so the end button just closes unless the user picks a row.
            dgvBankList.ClearSelection()

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            MsgC.DispMsg("E0028", Me.Text, "金融機関マスタの取得")
            log.Error(ex.StackTrace)

            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Writes the current row back to the caller chosen by _frm.Name; a caller with any other name
    ''' gets nothing written but is still unlocked.
    ''' </summary>
    Private Sub DgvBankList_DoubleClick(sender As Object, e As EventArgs) Handles dgvBankList.DoubleClick
        Dim MSG As New CommonMsg

        'チェック
        If dgvBankList.SelectedRows.Count <> 1 Then
            ' Zero or several selected rows are refused with a message and the form stays open.
            MSG.DispMsg("E0019", Me.Text, "")
            Exit Sub
        End If

        '指定レコード行
        Dim dgvRow As DataGridViewRow = dgvBankList.Rows(dgvBankList.CurrentRow.Index)


        '呼び出し元画面に選択した行のデータをセット
        If _frm.Name = "frmKYSEnt" Then
            Call SetKYSEnt(dgvRow)
        ElseIf _frm.Name = "frmYanushi" Then
            Call SetYanushi(dgvRow)
        ElseIf _frm.Name = "frmGyoushaEnt" Then
            Call SetGyousha(dgvRow)
        ElseIf _frm.Name = "frmKanrizyoho" Then
            Call SetKanrizyoho(dgvRow)
        End If

        '呼び出し元フォームのロックを解除
        _frm.Enabled = True
        '自フォームを閉じる
        ' Closed once the grid's double-click has finished: Mono's grid goes on to read the mouse
        ' position from its window after this handler, and a window closed here is already gone.
        BeginInvoke(New MethodInvoker(AddressOf Close))

    End Sub

    '呼出親フォーム（KYS）設定
    Private Sub SetKYSEnt(ByVal r As DataGridViewRow)
        ' Fills either the first (_F) or second (_R) bank field set, then enables the branch code
        ' box and branch search button there.
        Select Case _intKbn
            Case 1
                If String.IsNullOrWhiteSpace(_strBankMei) Then
                    _frmKYSEnt.txtBANK_CD_F.Text = r.Cells(colBANK_CD.Name).Value
                    _frmKYSEnt.lblBANK_MEI_F.Text = r.Cells(colBANK_MEI.Name).Value
                End If
                _frmKYSEnt.txtBRANCH_CD_F.Text = r.Cells(colBRANCH_CD.Name).Value
                _frmKYSEnt.lblBRANCH_MEI_F.Text = r.Cells(colBRANCH_MEI.Name).Value
                _frmKYSEnt.txtBRANCH_CD_F.Enabled = True
                _frmKYSEnt.btnBranchSerach_F.Enabled = True
            Case 2
                If String.IsNullOrWhiteSpace(_strBankMei) Then
                    _frmKYSEnt.txtBANK_CD_R.Text = r.Cells(colBANK_CD.Name).Value
                    _frmKYSEnt.lblBANK_MEI_R.Text = r.Cells(colBANK_MEI.Name).Value
                End If
                _frmKYSEnt.txtBRANCH_CD_R.Text = r.Cells(colBRANCH_CD.Name).Value
                _frmKYSEnt.lblBRANCH_MEI_R.Text = r.Cells(colBRANCH_MEI.Name).Value
                _frmKYSEnt.txtBRANCH_CD_R.Enabled = True
                _frmKYSEnt.btnBranchSerach_R.Enabled = True
        End Select

    End Sub

    '呼出親フォーム（家主）設定
    Private Sub SetYanushi(ByVal r As DataGridViewRow)
        ' Cell keys are this grid's column names, so the caller's grid must have columns with the
        ' same names.
        _frmYanushi.dgvBankList.Rows(_intRow).Cells(colBANK_MEI.Name).Value = r.Cells(colBANK_MEI.Name).Value
        _frmYanushi.dgvBankList.Rows(_intRow).Cells(colBRANCH_MEI.Name).Value = r.Cells(colBRANCH_MEI.Name).Value
        _frmYanushi.dgvBankList.Rows(_intRow).Cells(colBANK_CD.Name).Value = r.Cells(colBANK_CD.Name).Value
        _frmYanushi.dgvBankList.Rows(_intRow).Cells(colBRANCH_CD.Name).Value = r.Cells(colBRANCH_CD.Name).Value


    End Sub

    '呼出親フォーム（業者）設定
    Private Sub SetGyousha(ByVal r As DataGridViewRow)
        _frmGyoushaEnt.dgvKouzaList.Rows(_intRow).Cells(colBANK_MEI.Name).Value = r.Cells(colBANK_MEI.Name).Value
        _frmGyoushaEnt.dgvKouzaList.Rows(_intRow).Cells(colBRANCH_MEI.Name).Value = r.Cells(colBRANCH_MEI.Name).Value
        _frmGyoushaEnt.dgvKouzaList.Rows(_intRow).Cells(colBANK_CD.Name).Value = r.Cells(colBANK_CD.Name).Value
        _frmGyoushaEnt.dgvKouzaList.Rows(_intRow).Cells(colBRANCH_CD.Name).Value = r.Cells(colBRANCH_CD.Name).Value

    End Sub

    '呼出親フォーム（管理情報）設定
    Private Sub SetKanrizyoho(ByVal r As DataGridViewRow)
        _frmKanrizyoho.dgvBankList.Rows(_intRow).Cells(colBANK_MEI.Name).Value = r.Cells(colBANK_MEI.Name).Value
        _frmKanrizyoho.dgvBankList.Rows(_intRow).Cells(colBRANCH_MEI.Name).Value = r.Cells(colBRANCH_MEI.Name).Value
        _frmKanrizyoho.dgvBankList.Rows(_intRow).Cells(colBANK_CD.Name).Value = r.Cells(colBANK_CD.Name).Value
        _frmKanrizyoho.dgvBankList.Rows(_intRow).Cells(colBRANCH_CD.Name).Value = r.Cells(colBRANCH_CD.Name).Value

    End Sub

    ''' <summary>
    ''' Delegates key filtering for every wired text box to the shared Common routine.
    ''' </summary>
    Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim com As New Common
        com.TextBox_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' Bank and branch codes of the last clicked row, kept so the row can be found again after a
    ''' header sort.
    ''' </summary>
    Private intBank As Integer
    Private intBranch As Integer
    '*******************************************************************************
    '** 機能　　：ソートキーとなる列『金融機関CD』『支店CD』の値を保持する
    '** 引数　　：DataGridViewのCellClickイベントで設定されている変数「sender」とe
    '** 戻り値　：なし
    '*******************************************************************************
    Private Sub dgvBankList_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvBankList.CellClick
        If dgvBankList.CurrentRow IsNot Nothing Then
            ' Cells 4 and 5 are read as the bank code and branch code, the sort keys named in the
            ' header above.
            intBank = dgvBankList.CurrentRow.Cells(4).Value
            intBranch = dgvBankList.CurrentRow.Cells(5).Value
        End If

    End Sub
    '*******************************************************************************
    '** 機能　　：再検索処理を使わずにソート後も選択行を保持する
    '** 　　　　：列のヘッダクリック後に、第1ソートキー『金融機関CD』が同じ値の行を探して、
    '** 　　　　：そこから、第2ソートキー『支店CD』を判定し、
    '** 　　　　：計算を打ち切って、フォーカスを当てる
    '** 引数　　：DataGridViewのSortedイベントで設定されている変数「sender」とe
    '** 戻り値　：なし
    '*******************************************************************************
    Private Sub dgvBankList_Sorted(sender As Object, e As EventArgs) Handles dgvBankList.Sorted
        ' Stops at the first row whose bank code matches, then scans forward from it for the
        ' matching branch code. Example: codes (1,1),(1,2),(2,1) with 1/2 remembered finds bank 1
        ' at row 0 and the branch at row 1.
        For i As Integer = 0 To dgvBankList.Rows.Count - 1 Step 1
            '第1ソートキーを判定
            If intBank = dgvBankList.Rows(i).Cells(4).Value Then
                '第1ソートキーが一致した行から、行数を加算しながら
                For ii As Integer = i To dgvBankList.Rows.Count - 1 Step 1
                    '第2ソートキーを判定
                    If intBank = dgvBankList.Rows(ii).Cells(4).Value AndAlso intBranch = dgvBankList.Rows(ii).Cells(5).Value Then
                        '計算を打ち切り、第2ソートキーが一致した行にフォーカスを当てる
                        dgvBankList.CurrentCell = dgvBankList(0, ii)
                        Exit Sub
                    End If
                Next
                ' Once the first bank match has been scanned, the method ends whether or not the
                ' branch was found, and the current cell stays where the sort left it.
                Exit Sub
            End If
        Next
    End Sub

End Class
