' Lists active role records from M_ROLE, filtered by optional ID and name boxes, and opens an
' entry form for adding, editing or deleting the chosen role. Each search writes operation-log
' entries before and after the query, binds the result to dgvRoleList, and enables or disables the
' CSV, edit and delete buttons according to whether any rows came back. lblRow holds the ROLE_ID
' of the row last worked on, so a reload can put the cursor back on it. Opening the entry form
' disables this form, and when this form is enabled again EnabledChanged reruns the search.
Imports System.Text
Imports log4net

Public Class frmMenuMenteList

    ''' <summary>
    ''' Captured from the designer-set Text in the constructor and used as the caption for messages,
    ''' operation logs and the CSV export.
    ''' </summary>
    Private _strDefaultFormText As String

    ReadOnly _log4netLogName As String = "操作権限一覧"

    ''' <summary>
    ''' Holds the ROLE_ID and ROLE_MEI of the selected row, filled by SaveStructYanushiMst; its
    ''' ROLE_ID is what the edit and delete paths hand to the entry form.
    ''' </summary>
    Private sRoleMst As CommonStruct.RoleMst = New CommonStruct.RoleMst

    ''' <summary>
    ''' The most recently opened entry form; Form_VisibleChanged uses it to keep that form's
    ''' visibility in step with this one.
    ''' </summary>
    Private _frmMenuMenteEnt As frmMenuMenteEnt
    Private _frm As System.Windows.Forms.Form

    Sub New(ByVal frmOya As System.Windows.Forms.Form)

        ' この呼び出しは、デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _frm = frmOya
        ' Read after InitializeComponent so the designer's title is what gets stored.
        _strDefaultFormText = Text
    End Sub

    Private Sub frmMenuMenteList_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Close()
    End Sub

    Private Sub frmMenuMenteList_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        '画面位置を設定する
        Me.Top = 1
        Me.Left = 1

        ' KeyPreview lets the form see key presses before the focused control does, so the Enter
        ' handling below applies to every child control.
        KeyPreview = True
        AddHandler KeyDown, AddressOf FrmMenuMenteList_KeyDown

        '検索条件での改行入力を防ぐ
        For Each ctlTextbox As Control In Controls
            ' Only direct children of the form are visited, so a text box placed inside a panel or
            ' group box gets no KeyPress handler.
            If TypeOf ctlTextbox Is TextBox Then
                AddHandler CType(ctlTextbox, TextBox).KeyPress, AddressOf TextBox_KeyPress
            End If
        Next

        'ログファイルの作成
        CreateCustomLog(_log4netLogName)

        lblRow.Text = ""
        ' lblRow is emptied first, so the initial search ends with no row selected instead of
        ' trying to restore one.
        btnSearch_Click(sender, e)
    End Sub

    Private Sub FrmMenuMenteList_KeyDown(sender As Object, e As KeyEventArgs)
        Dim c As System.Windows.Forms.Control = Me.ActiveControl
        Dim activeControlType As String = ""
        If c IsNot Nothing Then
            activeControlType = c.ToString
        End If

        'テキストボックスでのターンキー検索、ボタンクリック、DataGridViewでの上下キー行選択での不具合回避
        If Not (activeControlType.Contains("DataGridView") Or activeControlType.Contains("dgv")) Then
            ' Outside the grid, Enter moves focus like Tab and Shift+Enter like Shift+Tab. Marking
            ' the key as handled keeps Enter from ever reaching the focused control.
            If e.KeyCode = Keys.Enter Then
                Me.ProcessTabKey(Not e.Shift)
                e.Handled = True
            End If
        End If
    End Sub

#Region "入力チェック"
    Private Sub NumericText_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim _LeiControl As Common = New Common()
        Call _LeiControl.NumericText_KeyPress(sender, e)
    End Sub

    Private Sub TextBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim _LeiControl As Common = New Common()
        Call _LeiControl.TextBox_KeyPress(sender, e)
    End Sub

#End Region

#Region "検索時処理"
    Public Sub btnSearch_Click(sender As System.Object, e As System.EventArgs) Handles btnSearch.Click
        Dim _LeiMsg As CommonMsg = New CommonMsg()        '共通メッセージオブジェクト
        Dim sbSQL As New StringBuilder

        'ログファイルの作成
        CreateCustomLog(_log4netLogName)

        Dim _sqlDA As DataTable    'データアダプター
        Dim strOperationLogMsg As String

        'ログ出力クラスの作成
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            '操作ログ更新（検索処理の開始）
            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "検索処理開始")) Then
                log.Error(_LeiMsg.GetMsg("E0001", "操作ログ", "", "", "", ""))
                Exit Sub
            End If

            'パラメータデータテーブルの作成
            Dim m_dtParam As DataTable = CreateParamDataTable()

            sbSQL.Append("SELECT ROLE_ID, ROLE_MEI ")
            sbSQL.Append("FROM ")
            sbSQL.Append("M_ROLE ")
            ' Only rows with DFG = 0 are listed. The conditions appended below must match the
            ' parameters added after ORDER BY, because each is guarded by the same whitespace
            ' test; for example, a ROLE_ID box holding only spaces adds neither the condition nor
            ' @ROLE_ID.
            sbSQL.Append("WHERE DFG = " & CStr(0))

            '検索条件
            If Not String.IsNullOrWhiteSpace(txtROLE_ID.Text) Then
                sbSQL.Append(" AND ROLE_ID = @ROLE_ID")
            End If

            If Not String.IsNullOrWhiteSpace(txtROLE_MEI.Text) Then
                sbSQL.Append(" AND ROLE_MEI LIKE @ROLE_MEI")
            End If

            ' Grouping on both selected columns collapses duplicate ID and name pairs into one
            ' row.
            sbSQL.Append(" GROUP BY ROLE_ID, ROLE_MEI")
            sbSQL.Append(" ORDER BY ROLE_ID")

            If Not String.IsNullOrWhiteSpace(txtROLE_ID.Text) Then
                AddParamDataTable(m_dtParam, "@ROLE_ID", SqlDbType.VarChar, txtROLE_ID.Text)
            End If

            If Not String.IsNullOrWhiteSpace(txtROLE_MEI.Text) Then
                ' The name is wrapped in % so it matches anywhere: entering 管理 binds %管理% and
                ' finds any name that contains it.
                AddParamDataTable(m_dtParam, "@ROLE_MEI", SqlDbType.NVarChar, "%" & txtROLE_MEI.Text & "%")
            End If

            'マウスカーソルを待機中にする
            Cursor.Current = Cursors.WaitCursor

            ' With no parameters the plain SQL is logged; otherwise mdlCommandTextWithParameters
            ' is read right after the parameterised GetDataTable call and logged instead.
            If m_dtParam.Rows.Count = 0 Then
                _sqlDA = GetDataTable(sbSQL.ToString)
                strOperationLogMsg = sbSQL.ToString
            Else
                _sqlDA = GetDataTable(sbSQL.ToString, m_dtParam)
                strOperationLogMsg = mdlCommandTextWithParameters
            End If

            log.Info(strOperationLogMsg)

            ' The variable is reused: the query text goes to log4net, while the row count (for
            ' example 12件取得 for 12 rows) goes to the operation log.
            strOperationLogMsg = _sqlDA.Rows.Count.ToString & "件取得"

            '操作ログ更新（検索処理の終了）
            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, strOperationLogMsg)) Then
                log.Error(_LeiMsg.GetMsg("E0001", "操作ログ", "", "", "", ""))
            End If

            If _sqlDA.Rows.Count > 0 Then

                dgvRoleList.DataSource = _sqlDA
                btnCsv.Enabled = True
                btnUpd.Enabled = True
                btnDel.Enabled = True
                dgvRoleList.Enabled = True

            Else
                '0件のデータをセットすることでヘッダーを表示する
                Dim dt As System.Data.DataTable
                ' The grid's current DataTable is cleared and rebound rather than replaced, so its
                ' columns stay defined.
                With dgvRoleList
                    dt = CType(.DataSource, System.Data.DataTable)
                    Call ClearDataGridList(dt)
                    .DataSource = dt
                End With


                '検索結果が取得できない場合メッセージを表示

                _LeiMsg.DispMsg("I0001", _strDefaultFormText, "", "", "", "", "")

                '取得データがない場合は、CSV・修正・削除ボタン使用不可
                btnCsv.Enabled = False
                btnUpd.Enabled = False
                btnDel.Enabled = False
                ' A disabled grid raises no cell clicks or double-clicks, so an empty list cannot
                ' start an edit.
                dgvRoleList.Enabled = False

            End If

            ' Puts the cursor back on the row whose first cell equals lblRow, using a loosely
            ' typed comparison; if no row matches, the grid keeps whatever current cell the
            ' binding gave it.
            If Not String.IsNullOrWhiteSpace(lblRow.Text) Then
                For i As Integer = 0 To dgvRoleList.Rows.Count - 1
                    If lblRow.Text = dgvRoleList.Rows(i).Cells(0).Value Then
                        dgvRoleList.CurrentCell = dgvRoleList.Item(0, i)
                        Exit For
                    End If
                Next
            Else
                dgvRoleList.ClearSelection()
            End If

            'マウスカーソルを元に戻す
            Cursor.Current = Cursors.Default

        Catch ex As Exception
            ' Any exception, including one from the query, shows E0028 and logs only the stack
            ' trace; the buttons and grid keep their earlier state.
            _LeiMsg.DispMsg("E0028", _strDefaultFormText, "操作権限マスタの取得", "", "", "", "")

            log.Error(ex.StackTrace)

            'マウスカーソルを元に戻す
            Cursor.Current = Cursors.Default

        End Try
    End Sub
#End Region

#Region "クリア処理"
    ''' <summary>
    ''' Resets the filters, the saved role and the remembered row before searching, so the rerun
    ''' lists every active role with nothing selected.
    ''' </summary>
    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        '検索条件のクリア処理
        Call ClearDisp()

        '構造体のクリア処理
        sRoleMst = New CommonStruct.RoleMst

        '操作行を保存するラベルのクリア処理
        lblRow.Text = ""

        '一覧項目クリア処理
        btnSearch_Click(sender, e)

    End Sub

    Private Sub ClearDisp()
        Dim _ctl As Control
        ' As with the handler hookup in Load, only text boxes placed directly on the form are
        ' cleared.
        For Each _ctl In Me.Controls
            If TypeOf _ctl Is TextBox Then
                DirectCast(_ctl, TextBox).Clear()
            End If
        Next _ctl
    End Sub

#End Region

#Region "CSV出力ボタン押下時処理"
    Private Sub btnCsv_Click(sender As Object, e As EventArgs) Handles btnCsv.Click
        Dim _LeiControl As Common = New Common()
        Call _LeiControl.OutPutCsv(dgvRoleList, _strDefaultFormText, True, 0)
    End Sub
#End Region

#Region "終了ボタン押下時処理"
    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        Me.Close()
    End Sub
#End Region

#Region "新規追加時処理"
    ''' <summary>
    ''' Passes 1 and an empty ID to the entry form, whereas edit and delete pass 2 and 3 with the
    ''' selected ROLE_ID. This form stays disabled until it is enabled again, and that reruns the
    ''' search.
    ''' </summary>
    Private Sub btnIns_Click(sender As Object, e As EventArgs) Handles btnIns.Click
        '別画面オープン
        _frmMenuMenteEnt = New frmMenuMenteEnt(Me,
                                 1,
                                 "")
        _frmMenuMenteEnt.Owner = Me
        _frmMenuMenteEnt.Show()
        _frmMenuMenteEnt.Activate()
        Me.Enabled = False
    End Sub
#End Region

#Region "選択行修正時処理"
    Private Sub btnUpd_Click(sender As Object, e As EventArgs) Handles btnUpd.Click
        'datagridviewが選択されているかチェック
        If ChkSelectedDgvList() Then

            ' Remembering the ID here lets the search that runs on re-enabling select the same row
            ' again.
            lblRow.Text = CStr(dgvRoleList.CurrentRow.Cells(0).Value)

            '別画面オープン
            _frmMenuMenteEnt = New frmMenuMenteEnt(Me,
                                     2,
                                     sRoleMst.ROLE_ID)
            _frmMenuMenteEnt.Owner = Me
            _frmMenuMenteEnt.Show()
            _frmMenuMenteEnt.Activate()
            Me.Enabled = False

        End If

    End Sub
#End Region

#Region "選択行削除時処理"
    Private Sub btnDel_Click(sender As Object, e As EventArgs) Handles btnDel.Click
        'datagridviewが選択されているかチェック
        If ChkSelectedDgvList() Then

            '別画面オープン
            _frmMenuMenteEnt = New frmMenuMenteEnt(Me,
                                     3,
                                     sRoleMst.ROLE_ID)
            _frmMenuMenteEnt.Owner = Me

            _frmMenuMenteEnt.Show()
            _frmMenuMenteEnt.Activate()
            Me.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when exactly one grid row is selected, after copying the current row into
    ''' sRoleMst. Otherwise it shows E0019 and returns False, so the caller opens nothing.
    ''' </summary>
    Private Function ChkSelectedDgvList() As Boolean
        Dim _LeiMsg As CommonMsg = New CommonMsg()        '共通メッセージオブジェクト

        If Me.dgvRoleList.SelectedRows.Count = 1 Then
            '選択中のデータを構造体に保存する
            Call SaveStructYanushiMst()

        Else
            _LeiMsg.DispMsg("E0019", _strDefaultFormText, "", "", "", "", "")

            '処理終了
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' The values come from CurrentRow, not SelectedRows, so they depend on both pointing at the
    ''' same row.
    ''' </summary>
    Private Sub SaveStructYanushiMst()
        '選択行をオブジェクトに設定する
        Dim selectRow = dgvRoleList.Rows(dgvRoleList.CurrentRow.Index)
        '退避
        sRoleMst.SetRoleMst(selectRow.Cells(colROLE_ID.Name).Value, selectRow.Cells(colROLE_MEI.Name).Value)
    End Sub
#End Region

    ''' <summary>
    ''' Fires on both disabling and enabling; only enabling reloads, which refreshes the list each
    ''' time the form is enabled after the entry form was opened.
    ''' </summary>
    Private Sub FrmMenuMenteList_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        If Me.Enabled Then
            btnSearch_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' When this form is shown again, an undisposed entry form follows the owner's visibility. When
    ''' this form is hidden, the entry form's visibility is flipped, so a hidden one is shown and a
    ''' shown one is hidden. Nothing happens before an entry form has been opened or after it is
    ''' disposed.
    ''' </summary>
    Private Sub Form_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        If _frmMenuMenteEnt Is Nothing Then Return
        If Me.Visible Then
            If Not _frmMenuMenteEnt.IsDisposed Then
                If Me.Owner.Visible Then
                    _frmMenuMenteEnt.Visible = True
                Else
                    _frmMenuMenteEnt.Hide()
                End If
            End If
        Else
            If Not _frmMenuMenteEnt.IsDisposed Then
                If Not _frmMenuMenteEnt.Visible Then
                    _frmMenuMenteEnt.Visible = True
                Else
                    _frmMenuMenteEnt.Hide()
                End If
            End If
        End If
    End Sub

    Private Sub dgvRoleList_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvRoleList.CellClick
        If dgvRoleList.CurrentRow IsNot Nothing Then
            ' Clicking any cell records that row's ROLE_ID so a later reload can reselect it.
            lblRow.Text = CStr(dgvRoleList.CurrentRow.Cells(0).Value)
        End If
    End Sub

    Private Sub dgvRoleList_Sorted(sender As Object, e As EventArgs) Handles dgvRoleList.Sorted

        ' After a column sort, moves the current cell back to the row whose first cell matches
        ' lblRow, then sets lblRow to -1.
        For i As Integer = 0 To dgvRoleList.Rows.Count - 1
            If lblRow.Text = dgvRoleList.Rows(i).Cells(0).Value Then
                dgvRoleList.CurrentCell = dgvRoleList.Item(0, i)
                Exit For
            End If
        Next
        lblRow.Text = -1
    End Sub

    Private Sub dgvRoleList_DoubleClick(sender As Object, e As EventArgs) Handles dgvRoleList.DoubleClick
        ' Behaves like the edit button: it checks the selection, remembers the ID and opens the
        ' entry form with 2 and the selected ROLE_ID.
        If ChkSelectedDgvList() Then

            lblRow.Text = CStr(dgvRoleList.CurrentRow.Cells(0).Value)

            '別画面オープン
            _frmMenuMenteEnt = New frmMenuMenteEnt(Me,
                                                    2,
                                                    sRoleMst.ROLE_ID)
            _frmMenuMenteEnt.Owner = Me
            _frmMenuMenteEnt.Show()
            _frmMenuMenteEnt.Activate()
            Me.Enabled = False

        End If
    End Sub
End Class
