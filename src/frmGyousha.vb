' Lists rows of the related-vendor master table M_KANREN_GYS in one of two modes fixed by the
' constructor's mode argument. Mode 0 is a picker: maintenance buttons are hidden, and the chosen
' row is written back into the calling form recognised by its Name. Any other mode is maintenance,
' opening frmGyoushaEnt with mode 1, 2 or 3 while this form is disabled. btnSearch_Click rebuilds
' the grid on Load, after Clear and whenever this form becomes enabled again. lblRow holds the
' first-column ID of the row to reselect after a refresh or sort, with "-1" meaning none.
Imports System.Text

Public Class frmGyousha

#Region "変数"

    '呼出元 画面モード
    Private ReadOnly intMode As Integer

    '自画面名
    Private ReadOnly _log4netLogName As String = "関連業者一覧"

    '自画面にて常に最初に表示するメッセージ
    Private _strDefaultFormText As String

    ''' <summary>
    ''' Filled from the grid's current row by SaveStructGyoushaMst. Its GYSID goes to the edit form,
    ''' and in picker mode the whole structure is handed to some callers. Clear replaces it with a
    ''' fresh instance.
    ''' </summary>
    Private sGyoushaMst As CommonStruct.GyoushaMst = New CommonStruct.GyoushaMst

    '呼び出し元フォーム
    Private _frm As Form

    '呼び出し元フォームのインスタンス
    Private _frmJishashiharaiList As frmJishashiharaiList
    Private _frmJishashiharaiEnt As frmJishashiharaiEnt
    Private _frmYanushiSeikyu As frmYanushiSeikyu
    Private _frmYanushiSeikyuEnt As frmYanushiSeikyuEnt
    Private _frmYanushiNyukinList As frmYanushiNyukinList
    Private _frmKeiyakuEnt As frmKeiyakuEnt
    Private _frmHenkinEnt As frmHenkinEnt
    ''' <summary>
    ''' Replaced on each insert, update or delete. VisibleChanged shows or hides the instance
    ''' currently held here.
    ''' </summary>
    Private WithEvents _frmGyoushaEnt As frmGyoushaEnt
    ''' <summary>
    ''' These three are only passed on to frmKeiyakuEnt.setGyosha in picker mode; they default to
    ''' -1, -1 and False.
    ''' </summary>
    Private _intKbn As Integer
    Private _intRow As Integer
    Private _blnAdd As Boolean

#End Region

#Region "初期処理"

    Public Sub New(frmOya As Form, mode As Integer, Optional intKbn As Integer = -1, Optional intRow As Integer = -1, Optional blnAdd As Boolean = False)
        intMode = mode
        ' この呼び出しは Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        _frm = frmOya
        _intKbn = intKbn
        _intRow = intRow
        _blnAdd = blnAdd

        '検索モードの場合
        If intMode.CompareTo(0) = 0 Then
            Me.Text = "業者検索"
        End If

        _strDefaultFormText = Me.Text

    End Sub

    Private Sub frmGyousha_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Places the form at the screen's top-left, then routes keys through the form so Enter can
        ' move focus.
        Me.Top = 1
        Me.Left = 1

        Me.KeyPreview = True
        AddHandler Me.KeyDown, AddressOf FrmGyousha_KeyDown

        '<<数値制限処理, 大文字英字制限処理呼び出し>>
        For Each ctlControl As Control In Me.Controls
            If (TypeOf ctlControl Is TextBox) Then
                If DirectCast(ctlControl, TextBox).ImeMode = ImeMode.Disable Then
                    AddHandler DirectCast(ctlControl, TextBox).KeyPress, AddressOf Me.NumericText_KeyPress
                Else
                    AddHandler DirectCast(ctlControl, TextBox).KeyPress, AddressOf Me.TextBox_KeyPress
                End If
            End If
        Next

        '<<画面モード分け>>
        Select Case intMode
            Case 0       '検索モード
                '親フォームを取得し変数にセット
                If _frm.Name = "frmJishashiharaiList" Then
                    _frmJishashiharaiList = Me.Owner
                ElseIf _frm.Name = "frmJishashiharaiEnt" Then
                    _frmJishashiharaiEnt = Me.Owner
                ElseIf _frm.Name = "frmYanushiSeikyu" Then
                    _frmYanushiSeikyu = Me.Owner
                ElseIf _frm.Name = "frmYanushiSeikyuEnt" Then
                    _frmYanushiSeikyuEnt = Me.Owner
                ElseIf _frm.Name = "frmYanushiNyukinList" Then
                    _frmYanushiNyukinList = Me.Owner
                ElseIf _frm.Name = "frmKeiyakuEnt" Then
                    _frmKeiyakuEnt = Me.Owner
                ElseIf _frm.Name = "frmHenkinEnt" Then
                    _frmHenkinEnt = Me.Owner
                End If

                ' Picker mode offers search and selection only.
                btnCsv.Visible = False
                btnIns.Visible = False
                btnUpd.Visible = False
                btnDel.Visible = False
            Case Else '通常モード
                'カスタムログの設定
                CreateCustomLog(_log4netLogName)
        End Select

        btnSearch_Click(sender, e)      '一覧表示
    End Sub
#End Region

#Region "ボタンイベント"

    '検索ボタンクリック
    Public Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        ' Builds the SELECT from the three filter boxes, runs it and refreshes the grid and button
        ' states. It then restores the row named by lblRow. Any exception shows message E0028 and
        ' resets the cursor.
        Dim cmsg As New CommonMsg                                 '共通メッセージクラスをインスタンス化
        Dim sbSql As New StringBuilder                            'SQL文構築

        ' Set up before getting the logger, because picker mode skipped it in Load.
        CreateCustomLog(_log4netLogName)

        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)

        Try
            ' If the start entry cannot be written to the operation log, the search is abandoned
            ' and the grid stays as it was.
            If (FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "検索処理開始"))) = False Then
                log.Error(cmsg.GetMsg("E0001", "操作ログ", "", "", "", ""))
                Exit Sub
            End If

            '検索したデータを格納するテーブル
            Dim dtb As DataTable
            Dim strSQL As String
            Dim dtbParamData As DataTable

            dtbParamData = CreateParamDataTable()

            sbSql.Append("SELECT KANREN_GYS_ID, KANREN_GYS_MEI, KANREN_GYS_MEI_KANA, TANTO_MEI")
            sbSql.Append(", FORMAT(UPDATETIME, 'yyyyMMddHHmmssfffffff') UPDATETIME ")
            sbSql.Append("FROM ")
            sbSql.Append("M_KANREN_GYS ")
            ' The 0 is concatenated as a literal, giving "WHERE DFG = 0", so only rows with DFG 0
            ' are listed.
            sbSql.Append("WHERE DFG = " & 0)

            ' Each clause is added only when its box has non-whitespace text. The parameters below
            ' use the same tests, so every clause gets its matching parameter.
            If Not String.IsNullOrWhiteSpace(txtKANREN_GYS_ID.Text) Then
                sbSql.Append(" AND KANREN_GYS_ID = @KANREN_GYS_ID")
            End If

            If Not String.IsNullOrWhiteSpace(txtKANREN_GYS_MEI.Text) Then
                sbSql.Append(" AND KANREN_GYS_MEI LIKE @KANREN_GYS_MEI")
            End If

            If Not String.IsNullOrWhiteSpace(txtKANREN_GYS_MEI_KANA.Text) Then
                sbSql.Append(" AND KANREN_GYS_MEI_KANA LIKE @KANREN_GYS_MEI_KANA")
            End If

            sbSql.Append(" ORDER BY KANREN_GYS_ID")         '関連業者IDの昇順

            If Not String.IsNullOrWhiteSpace(txtKANREN_GYS_ID.Text) Then
                ' The ID filter is an exact match bound as Int, while both name filters are LIKE
                ' matches.
                AddParamDataTable(dtbParamData, "@KANREN_GYS_ID", SqlDbType.Int, txtKANREN_GYS_ID.Text)
            End If

            If Not String.IsNullOrWhiteSpace(txtKANREN_GYS_MEI.Text) Then
                ' Wrapping in % gives a substring match: typing 山 binds "%山%" and matches any name
                ' containing it. A % or _ typed by the user keeps its LIKE wildcard meaning.
                AddParamDataTable(dtbParamData, "@KANREN_GYS_MEI", SqlDbType.NVarChar, "%" & txtKANREN_GYS_MEI.Text & "%")
            End If

            If Not String.IsNullOrWhiteSpace(txtKANREN_GYS_MEI_KANA.Text) Then
                AddParamDataTable(dtbParamData, "@KANREN_GYS_MEI_KANA", SqlDbType.NVarChar, "%" & txtKANREN_GYS_MEI_KANA.Text & "%")
            End If

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' With no filters the bare text runs without parameters and is logged as is. Otherwise
            ' the logged text comes from mdlCommandTextWithParameters.
            If dtbParamData.Rows.Count = 0 Then
                dtb = GetDataTable(sbSql.ToString)
                strSQL = sbSql.ToString
            Else
                dtb = GetDataTable(sbSql.ToString, dtbParamData)
                strSQL = mdlCommandTextWithParameters
            End If

            log.Info(strSQL)

            'ログ出力
            If (FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, dtb.Rows.Count.ToString & "件取得"))) = False Then
                log.Error(cmsg.GetMsg("E0001", "操作ログ", "", "", "", ""))
            End If

            ' An empty result clears the grid, shows message I0001, and disables the grid and the
            ' buttons that need a row.
            If dtb.Rows.Count > 0 Then
                dgvGyoushaList.DataSource = dtb
                btnCsv.Enabled = True
                btnUpd.Enabled = True
                btnDel.Enabled = True
                dgvGyoushaList.Enabled = True
            Else
                ClearDataGridList(dgvGyoushaList.DataSource)

                cmsg.DispMsg("I0001", _strDefaultFormText, "", "", "", "", "")
                btnCsv.Enabled = False
                btnUpd.Enabled = False
                btnDel.Enabled = False
                dgvGyoushaList.Enabled = False
            End If
            ' lblRow is compared as text against each row's first cell, and the first match
            ' becomes the current cell. When it holds "-1", the selection is cleared instead.
            If Integer.Parse(lblRow.Text) <> -1 Then
                For iRow As Integer = 0 To dgvGyoushaList.Rows.Count - 1
                    If lblRow.Text = dgvGyoushaList.Rows(iRow).Cells(0).Value Then
                        dgvGyoushaList.CurrentCell = dgvGyoushaList(0, iRow)
                        Exit For
                    End If
                Next
            Else
                dgvGyoushaList.ClearSelection()
            End If
            ' The early exit on a failed log write returns before the wait cursor is set, so no
            ' reset is needed there.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            cmsg.DispMsg("E0028", _strDefaultFormText, "関連業者マスタの取得", "", "", "", "")
            log.Error(ex.StackTrace)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try

    End Sub

    'クリアボタンクリック
    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click

        Call ClearDisp()
        ' Setting "-1" makes the following refresh select nothing.
        lblRow.Text = -1
        sGyoushaMst = New CommonStruct.GyoushaMst

        btnSearch_Click(sender, e)      '一覧表示
    End Sub

    ''' <summary>
    ''' Clears only text boxes placed directly on the form, matching the scan in Load.
    ''' </summary>
    Private Sub ClearDisp()
        '初期値をセット
        For Each ctlControl As Control In Me.Controls
            If (TypeOf ctlControl Is TextBox) Then
                DirectCast(ctlControl, TextBox).Clear()
            End If
        Next
    End Sub

    'CSVボタンイベント
    Private Sub btnCsv_Click(sender As Object, e As EventArgs) Handles btnCsv.Click

        Dim cmn As New Common
        ' Exports what the grid currently shows, under this form's caption.
        cmn.OutPutCsv(dgvGyoushaList, _strDefaultFormText, False, 0)

    End Sub

#End Region

#Region "ファンクション"

    '閉じるボタンのイベント
    Private Sub frmGyousha_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed

        '親フォームを活性化
        _frm.Enabled = True
        ' The caller was re-enabled just above. This handler runs on every disposal, so the caller
        ' becomes usable again however this form was closed.
        Me.Close()

    End Sub

    '終了ボタンクリック
    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click

        '画面モード分け
        Select Case intMode
            ' With exactly one selected row, End counts as a pick: the double-click handler writes
            ' the row back, re-enables the caller and queues a Close. Without one, only the caller
            ' is re-enabled. The Close below runs in both cases.
            Case 0       '検索モード
                '一件選択した状態で終了ボタンが押下された場合、選択した項目をテキストボックスにセットする
                If dgvGyoushaList.SelectedRows.Count = 1 Then
                    DgvGyoushaList_DoubleClick(sender, e)
                Else
                    _frm.Enabled = True
                End If
            Case Else
        End Select

        Me.Close()
    End Sub

    '登録ボタンクリック
    Private Sub btnIns_Click(sender As Object, e As EventArgs) Handles btnIns.Click
        ' A new record has no existing row to reselect when the list refreshes.
        lblRow.Text = "-1"

        ' Mode 1 with ID -1 opens a blank entry form. Re-enabling this form, from wherever it
        ' happens, fires EnabledChanged and re-runs the search.
        _frmGyoushaEnt = New frmGyoushaEnt(Me, 1, -1)
        _frmGyoushaEnt.Owner = Me
        _frmGyoushaEnt.Show()
        _frmGyoushaEnt.Activate()
        Me.Enabled = False

    End Sub

    '修正ボタンクリック
    Private Sub btnUpd_Click(sender As Object, e As EventArgs) Handles btnUpd.Click
        '選択したデータをNavi独自クラスに格納
        If ChkSelectedDgvList() = False Then Exit Sub
        ' Remembers the edited row's ID so the refresh after editing selects it again.
        lblRow.Text = dgvGyoushaList.CurrentRow.Cells(0).Value
        _frmGyoushaEnt = New frmGyoushaEnt(Me, 2, sGyoushaMst.GYSID)
        _frmGyoushaEnt.Owner = Me
        _frmGyoushaEnt.Show()
        _frmGyoushaEnt.Activate()
        Me.Enabled = False

    End Sub

    '削除ボタンクリック
    Private Sub btnDel_Click(sender As Object, e As EventArgs) Handles btnDel.Click
        '選択したデータをNavi独自クラスに格納
        If ChkSelectedDgvList() = False Then Exit Sub
        ' Mode 3 opens the record for deletion. lblRow is left as it was, so the refresh reselects
        ' whatever ID it held.
        _frmGyoushaEnt = New frmGyoushaEnt(Me, 3, sGyoushaMst.GYSID)
        _frmGyoushaEnt.Owner = Me
        _frmGyoushaEnt.Show()
        _frmGyoushaEnt.Activate()
        Me.Enabled = False

    End Sub

    ''' <summary>
    ''' Dgvの選択されたレコードを関連業者マスタ
    ''' 構造体(CommonStruct.GyoushaMst)にセットする
    ''' </summary>
    ''' <returns>処理の成否</returns>
    ''' <remarks></remarks>
    Private Function ChkSelectedDgvList() As Boolean

        ' Needs exactly one selected row; it then copies the grid's current row into sGyoushaMst.
        ' Zero or several selected rows show message E0019 and return False.
        Dim cmsg As New CommonMsg

        '選択した行が1の場合
        If dgvGyoushaList.SelectedRows.Count = 1 Then
            '選択したデータをNavi独自クラスに格納
            SaveStructGyoushaMst()
        Else
            cmsg.DispMsg("E0019", _strDefaultFormText, "", "", "", "", "")
            Return False
        End If
        Return True
    End Function

    Private Sub FrmGyousha_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        ' Enter acts like Tab, or Shift+Tab when Shift is held. It is skipped when the active
        ' control's ToString contains "DataGridView" or "dgv", so the grid keeps its own Enter
        ' handling.
        Dim r As Control = Me.ActiveControl
        Dim name As String = ""
        If r IsNot Nothing Then
            name = r.ToString()
        End If

        If name.Contains("DataGridView") Or name.Contains("dgv") Then Return

        If e.KeyCode = Keys.Enter Then
            'フォーカス移動の処理を実行（シフトが押されている場合は逆順）
            Me.ProcessTabKey(Not e.Shift)

            'Enterキーのビープ音を消す
            e.Handled = True
        End If
    End Sub

    '帳票_クリック・ダブルクリック
    Private Sub DgvGyoushaList_DoubleClick(sender As Object, e As EventArgs) Handles dgvGyoushaList.DoubleClick
        '画面モード分け
        Select Case intMode
            ' Picker mode: the selected row is written into the caller that Load recognised.
            Case 0
                '選択したデータをNavi独自クラスに格納
                If ChkSelectedDgvList() Then
                    Dim r As DataGridViewRow = dgvGyoushaList.Rows(dgvGyoushaList.CurrentRow.Index)

                    '帳票から呼ばれた場合、データを返す
                    If _frm.Name = "frmJishashiharaiList" Then
                        _frmJishashiharaiList.txtPAYEE_ID.Text = r.Cells(colKANREN_GYS_ID.Name).Value
                        _frmJishashiharaiList.lblPAYEE_MEI.Text = r.Cells(colKANREN_GYS_MEI.Name).Value
                    ElseIf _frm.Name = "frmJishashiharaiEnt" Then
                        _frmJishashiharaiEnt.txtPAYEE_ID_Edit(sGyoushaMst)
                    ElseIf _frm.Name = "frmYanushiSeikyu" Then
                        _frmYanushiSeikyu.txtSEIKYUSAKI_ID.Text = r.Cells(colKANREN_GYS_ID.Name).Value
                        _frmYanushiSeikyu.lblSeikyu.Text = r.Cells(colKANREN_GYS_MEI.Name).Value
                    ElseIf _frm.Name = "frmYanushiSeikyuEnt" Then
                        _frmYanushiSeikyuEnt.txtSEIKYUSAKI_ID.Text = r.Cells(colKANREN_GYS_ID.Name).Value
                        _frmYanushiSeikyuEnt.lblSEIKYUSAKI_MEI.Text = r.Cells(colKANREN_GYS_MEI.Name).Value
                    ElseIf _frm.Name = "frmYanushiNyukinList" Then
                        _frmYanushiNyukinList.txtSeikyusaki_id.Text = r.Cells(colKANREN_GYS_ID.Name).Value
                        _frmYanushiNyukinList.lblSeikyusaki.Text = r.Cells(colKANREN_GYS_MEI.Name).Value
                    ElseIf _frm.Name = "frmKeiyakuEnt" Then
                        _frmKeiyakuEnt.sGyoshaMst = sGyoushaMst
                        _frmKeiyakuEnt.setGyosha(_intKbn, _intRow, _blnAdd)
                    ElseIf _frm.Name = "frmHenkinEnt" Then
                        _frmHenkinEnt.txtREPAYSAKI_ID.Text = r.Cells(colKANREN_GYS_ID.Name).Value
                        _frmHenkinEnt.lblREPAYSAKI_MEI.Text = r.Cells(colKANREN_GYS_MEI.Name).Value
                    End If

                    '業者検索が終了したら親を操作可能にする
                    _frm.Enabled = True
                    ' Closed once the grid's double-click has finished: Mono's grid goes on to read the mouse
                    ' position from its window after this handler, and a window closed here is already gone.
                    BeginInvoke(New MethodInvoker(AddressOf Close))
                End If
            ' In maintenance mode, a double-click opens the row for update exactly as the update
            ' button does.
            Case Else
                '選択したデータをNavi独自クラスに格納
                If ChkSelectedDgvList() = False Then Exit Sub
                lblRow.Text = dgvGyoushaList.CurrentRow.Cells(0).Value
                _frmGyoushaEnt = New frmGyoushaEnt(Me, 2, sGyoushaMst.GYSID)
                _frmGyoushaEnt.Owner = Me
                _frmGyoushaEnt.Show()
                _frmGyoushaEnt.Activate()
                Me.Enabled = False
        End Select

    End Sub

    ''' <summary>
    ''' Copies the five columns of the current row. A DBNull TANTO_MEI becomes an empty string; the
    ''' other values are passed on as they are.
    ''' </summary>
    Private Sub SaveStructGyoushaMst()

        '選択した行のデータを取得
        Dim dgr As DataGridViewRow = dgvGyoushaList.Rows(dgvGyoushaList.CurrentRow.Index)

        'Navi独自クラスに格納
        sGyoushaMst.SetGyoushaMst(dgr.Cells(colKANREN_GYS_ID.Name).Value,
                                  dgr.Cells(colKANREN_GYS_MEI.Name).Value,
                                  dgr.Cells(colKANREN_GYS_MEI_KANA.Name).Value,
                                  IIf(IsDBNull(dgr.Cells(colTANTO_MEI.Name).Value), String.Empty, dgr.Cells(colTANTO_MEI.Name).Value),
                                  dgr.Cells(colUPDATETIME.Name).Value)

    End Sub

    ''' <summary>
    ''' テキスト入力制限処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs)

        ' Creates a new Common for each key press and leaves the filtering to it; the numeric
        ' handler below does the same.
        Dim cmn As New Common
        cmn.TextBox_KeyPress(sender, e)

    End Sub

    ''' <summary>
    ''' 数値のみ制限処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub NumericText_KeyPress(sender As Object, e As KeyPressEventArgs)

        Dim cmn As New Common
        cmn.NumericText_KeyPress(sender, e)

    End Sub

    ''' <summary>
    ''' The child entry form's work ends with this form enabled again. Each time that happens the
    ''' list reloads, so changes appear, and lblRow restores the row.
    ''' </summary>
    Private Sub FrmGyousha_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        If Me.Enabled Then
            btnSearch_Click(sender, e)
        End If
    End Sub

#Region "フォーム移動"

    ''' <summary>
    ''' Keeps the open entry form in step with this form. When this form becomes visible, the child
    ''' is shown only if this form's Owner is visible. When this form is hidden, the child's
    ''' visibility is toggled.
    ''' </summary>
    Private Sub Form_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged

        '業者新規・詳細フォームが存在する場合
        If Not _frmGyoushaEnt Is Nothing Then
            'フォームが表示されている場合
            If Me.Visible Then
                '破棄されていない場合
                If Not _frmGyoushaEnt.IsDisposed Then
                    '親フォームが表示されている場合
                    If Me.Owner.Visible Then
                        _frmGyoushaEnt.Visible = True
                    Else
                        _frmGyoushaEnt.Hide()
                    End If
                End If
            Else
                '破棄されていない場合
                If Not _frmGyoushaEnt.IsDisposed Then
                    '隠されていた場合
                    If Not _frmGyoushaEnt.Visible Then
                        _frmGyoushaEnt.Visible = True
                    Else
                        _frmGyoushaEnt.Hide()
                    End If
                End If
            End If
        End If

    End Sub

#End Region


#Region "選択行"
    'dgvセルクリック
    Private Sub dgvGyoushaList_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvGyoushaList.CellClick
        ' Records the clicked row's ID so a later refresh or sort can find the row again.
        If Not dgvGyoushaList.CurrentRow Is Nothing Then
            lblRow.Text = dgvGyoushaList.CurrentRow.Cells(0).Value
        End If
    End Sub

    Private Sub dgvGyoushaList_Sorted(sender As Object, e As EventArgs) Handles dgvGyoushaList.Sorted
        ' After a sort, the row whose ID is in lblRow is made current again. lblRow is then reset
        ' to "-1", so the next refresh selects nothing unless a click sets it again.
        For iRow As Integer = 0 To dgvGyoushaList.Rows.Count - 1
            If lblRow.Text = dgvGyoushaList.Rows(iRow).Cells(0).Value Then
                dgvGyoushaList.CurrentCell = dgvGyoushaList(0, iRow)
                Exit For
            End If
        Next
        lblRow.Text = "-1"
    End Sub
#End Region

#End Region

End Class
