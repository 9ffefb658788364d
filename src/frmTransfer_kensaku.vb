' Lists active rows of M_FURIKAE_INFO in a grid and writes the one the user picks back into the
' calling form. A search runs once on Load with every filter blank, and again on each Search or
' Clear; each non-blank text box adds one condition and one matching query parameter. Choosing a
' row by double-click, or by End with exactly one row selected, sets an ID text box and a name
' label on the caller. The caller is recognised by its Name, and the typed field used for writing
' is taken from Owner, so Owner must be that same form before Load runs.
Imports System.Text
Imports log4net

Public Class frmTransfer_kensaku
    ''' <summary>
    ''' 動的ログオブジェクト用パラメータ
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly _log4netLogName As String = "口座振替検索"

    ''' <summary>
    ''' 呼出元フォーム
    ''' </summary>
    Private _frm As Form
    ''' <summary>
    ''' frmKYSEntのインスタンス
    ''' </summary>
    Private _frmKYSEnt As frmKYSEnt
    ''' <summary>
    ''' frmCsvMakeのインスタンス
    ''' </summary>
    Private _frmCsvMake As frmCsvMake
    ''' <summary>
    ''' frmKeiyakuNyukin
    ''' </summary>
    Private _frmKeiyakuNyukin As frmKeiyakuNyukin
    ''' <summary>
    ''' frmKozaNyukin
    ''' </summary>
    Private _frmKozaNyukin As frmKozaNyukin

    ''' <summary>
    ''' Filled from the chosen row and handed on only to frmKYSEnt.
    ''' </summary>
    Private sFurikaeList As New CommonStruct.FurikaeList
    ''' <summary>
    ''' First-column value of the last clicked row, used to find that row again after the grid is
    ''' sorted.
    ''' </summary>
    Private intRow As Integer

    Public Sub New(frmOya As Form)
        InitializeComponent()
        _frm = frmOya
    End Sub

#Region "イベント"
    ''' <summary>
    ''' Closing by any route, including the title bar, gives control back to the caller.
    ''' </summary>
    Private Sub FrmTransfer_kensaku_Disposed(sender As Object, e As EventArgs) _
        Handles Me.Disposed
        _frm.Enabled = True
    End Sub
    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) _
        Handles btnEnd.Click
        ' DgvFurikaeList_DoubleClick checks the count again and does the write-back; with no
        ' single selection the form just closes.
        If dgvFurikaeList.SelectedRows.Count = 1 Then
            DgvFurikaeList_DoubleClick(sender, e)
        Else
            _frm.Enabled = True
        End If
        Me.Close()
    End Sub
    Private Sub FrmTransfer_kensaku_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'KeyPreviewプロパティをTrueにして、
        'フォームのKeyDownイベントハンドラでキー入力を取得できるようにする
        Me.KeyPreview = True
        AddHandler Me.KeyDown, AddressOf FrmTransfer_kensaku_KeyDown
        'すべてのTextBoxコントロールのKeyPressイベントハンドラを追加する
        For Each ctrl As Control In Me.Controls
            ' Only direct children of the form are visited, so a text box placed inside a panel or
            ' group box gets no handler here.
            If TypeOf ctrl Is TextBox Then
                ' ImeMode.Disable is what marks a box for the numeric key filter.
                If DirectCast(ctrl, TextBox).ImeMode = ImeMode.Disable Then
                    AddHandler DirectCast(ctrl, TextBox).KeyPress,
                        AddressOf NumericText_KeyPress
                Else
                    AddHandler DirectCast(ctrl, TextBox).KeyPress,
                        AddressOf TextBox_KeyPress
                End If
            End If
        Next
        If _frm.Name = "frmKYSEnt" Then
            ' DirectCast of Owner fails if Owner is another form type.
            _frmKYSEnt = DirectCast(Me.Owner, frmKYSEnt)
        ElseIf _frm.Name = "frmCsvMake" Then
            _frmCsvMake = DirectCast(Me.Owner, frmCsvMake)
        ElseIf _frm.Name = "frmKeiyakuNyukin" Then
            _frmKeiyakuNyukin = DirectCast(Me.Owner, frmKeiyakuNyukin)
        ElseIf _frm.Name = "frmKozaNyukin" Then
            _frmKozaNyukin = DirectCast(Me.Owner, frmKozaNyukin)
        End If
        ' All filters are blank at this point, so every row with DFG = 0 is listed.
        BtnSearch_Click(sender, e)
    End Sub
    ''' <summary>
    ''' フォームのキープレビュー処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FrmTransfer_kensaku_KeyDown(sender As Object, e As KeyEventArgs)
        Dim ctl As Control = Me.ActiveControl
        Dim strName As String = ""
        If Not ctl Is Nothing Then
            strName = ctl.ToString
        End If
        ' The active control's ToString text is checked, so a grid keeps Enter for itself while
        ' every other control moves focus as Tab would, backwards when Shift is held.
        If Not (strName.Contains("DataGridView") Or strName.Contains("dgv")) AndAlso
            (e.KeyCode = Keys.Enter) Then
            Me.ProcessTabKey(Not e.Shift)
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim proc As New Common
        proc.TextBox_KeyPress(sender, e)
    End Sub
    Private Sub NumericText_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles txtFURIKAE_INFO_ID.KeyPress
        Dim proc As New Common
        proc.NumericText_KeyPress(sender, e)
    End Sub
    Private Sub BtnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        ' The logger is named after the running method.
        Dim Log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cMsg As New CommonMsg
        CreateCustomLog(_log4netLogName)
        Try
            Dim htFurikaeList As New StringBuilder
            Dim dt As DataTable, strlog As String
            'クエリ作成
            'パラメータテーブル読込
            Dim _sqlParam As DataTable = CreateParamDataTable()
            htFurikaeList.Append("SELECT ")
            htFurikaeList.Append("FURIKAE_INFO_ID ")
            htFurikaeList.Append(",FURIKAE_INFO_MEI ")
            htFurikaeList.Append(",FURIKAE_INFO_MEI_KANA ")
            htFurikaeList.Append(",ITKS_CD ")
            htFurikaeList.Append("FROM ")
            htFurikaeList.Append("M_FURIKAE_INFO ")
            htFurikaeList.Append("WHERE DFG = " & CStr(0))
            'クエリパラメータ作成
            If Not String.IsNullOrWhiteSpace(txtFURIKAE_INFO_ID.Text) Then
                htFurikaeList.Append(" AND FURIKAE_INFO_ID = @FURIKAE_INFO_ID")
            End If
            If Not String.IsNullOrWhiteSpace(txtFURIKAE_INFO_MEI.Text) Then
                htFurikaeList.Append(" AND FURIKAE_INFO_MEI LIKE @FURIKAE_INFO_MEI")
            End If
            If Not String.IsNullOrWhiteSpace(txtFURIKAE_INFO_MEI_KANA.Text) Then
                htFurikaeList.Append(" AND FURIKAE_INFO_MEI_KANA LIKE @FURIKAE_INFO_MEI_KANA")
            End If
            If Not String.IsNullOrWhiteSpace(txtITKS_CD.Text) Then
                htFurikaeList.Append(" AND ITKS_CD = @ITKS_CD")
            End If
            htFurikaeList.Append(" ORDER BY FURIKAE_INFO_ID")

            If Not String.IsNullOrWhiteSpace(txtFURIKAE_INFO_ID.Text) Then
                ' The ID is sent as SqlDbType.Int.
                AddParamDataTable(_sqlParam, "@FURIKAE_INFO_ID",
                                 SqlDbType.Int, txtFURIKAE_INFO_ID.Text)
            End If
            If Not String.IsNullOrWhiteSpace(txtFURIKAE_INFO_MEI.Text) Then
                ' The text is wrapped in % for a contains match: typing ABC becomes %ABC%. A % or
                ' _ the user types acts as a LIKE wildcard as well.
                AddParamDataTable(_sqlParam, "@FURIKAE_INFO_MEI",
                                 SqlDbType.NVarChar, "%" & txtFURIKAE_INFO_MEI.Text & "%")
            End If
            If Not String.IsNullOrWhiteSpace(txtFURIKAE_INFO_MEI_KANA.Text) Then
                AddParamDataTable(_sqlParam, "@FURIKAE_INFO_MEI_KANA",
                                 SqlDbType.NVarChar, "%" & txtFURIKAE_INFO_MEI_KANA.Text & "%")
            End If
            If Not String.IsNullOrWhiteSpace(txtITKS_CD.Text) Then
                AddParamDataTable(_sqlParam, "@ITKS_CD",
                                 SqlDbType.VarChar, txtITKS_CD.Text)
            End If
            Cursor.Current = Cursors.WaitCursor
            ' No parameters means no filter was given, so the plain SQL is run.
            If _sqlParam.Rows.Count = 0 Then
                dt = GetDataTable(htFurikaeList.ToString)
                strlog = htFurikaeList.ToString
            Else
                dt = GetDataTable(htFurikaeList.ToString, _sqlParam)
                ' With parameters, the log takes the text held in mdlCommandTextWithParameters
                ' rather than the SQL with placeholders.
                strlog = mdlCommandTextWithParameters
            End If
            Log.Info(strlog)
            If dt.Rows.Count > 0 Then
                dgvFurikaeList.DataSource = dt
                dgvFurikaeList.Enabled = True
            Else
                ' With no hits, the bound table is cleared and bound again, message I0001 is
                ' shown, and the grid is disabled so it cannot be double-clicked.
                With dgvFurikaeList
                    'バインド取り消し
                    Dim dtBind As DataTable = .DataSource
                    ClearDataGridList(dtBind)
                    .DataSource = dtBind
                    cMsg.DispMsg("I0001", Text)
                    .Enabled = False
                End With
            End If
            ' No row starts selected, so End closes without choosing anything until the user
            ' clicks a row.
            dgvFurikaeList.ClearSelection()
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            ' The cursor is reset on both the success and the error path.
            cMsg.DispMsg("E0028", Text, "口座振替情報の取得")
            Log.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    Private Sub DgvFurikaeList_DoubleClick(sender As Object, e As EventArgs) Handles dgvFurikaeList.DoubleClick
        Dim cMsg As New CommonMsg
        ' Exactly one selected row is required; otherwise E0019 is shown and nothing is written
        ' back.
        If dgvFurikaeList.SelectedRows.Count <> 1 Then
            cMsg.DispMsg("E0019", Text)
            Exit Sub
        End If
        ' The row is read from CurrentRow, not from SelectedRows.
        Dim row As DataGridViewRow = dgvFurikaeList.Rows(dgvFurikaeList.CurrentRow.Index)
        SaveStruct(row)
        If _frm.Name = "frmKYSEnt" Then
            _frmKYSEnt.sFurikaeList = sFurikaeList

            ' The ID cell value is assigned through implicit conversion, while the name uses
            ' ToString.
            _frmKYSEnt.txtFURIKAE_INFO_ID.Text = row.Cells(colFURIKAE_INFO_ID.Name).Value
            _frmKYSEnt.lblFURIKAE_INFO_MEI.Text = row.Cells(colFURIKAE_INFO_MEI.Name).Value.ToString
        ElseIf _frm.Name = "frmCsvMake" Then
            _frmCsvMake.txtFURIKAE_INFO_ID.Text = row.Cells(colFURIKAE_INFO_ID.Name).Value
            _frmCsvMake.lblFURIKAE_INFO_MEI.Text = row.Cells(colFURIKAE_INFO_MEI.Name).Value.ToString
        ElseIf _frm.Name = "frmKeiyakuNyukin" Then
            _frmKeiyakuNyukin.txtFURIKAE_INFO_ID.Text = row.Cells(colFURIKAE_INFO_ID.Name).Value
            _frmKeiyakuNyukin.lblFURIKAE_INFO_MEI.Text = row.Cells(colFURIKAE_INFO_MEI.Name).Value.ToString
        ElseIf _frm.Name = "frmKozaNyukin" Then
            _frmKozaNyukin.txtFURIKAE_INFO_ID.Text = row.Cells(colFURIKAE_INFO_ID.Name).Value
            _frmKozaNyukin.lblFURIKAE_INFO_MEI.Text = row.Cells(colFURIKAE_INFO_MEI.Name).Value.ToString
        End If

        _frm.Enabled = True
        ' Closed once the grid's double-click has finished: Mono's grid goes on to read the mouse
        ' position from its window after this handler, and a window closed here is already gone.
        BeginInvoke(New MethodInvoker(AddressOf Close))
    End Sub
    ''' <summary>
    ''' 変数に取得したデータを代入する
    ''' </summary>
    ''' <param name="r"></param>
    ''' <remarks></remarks>
    Private Sub SaveStruct(ByVal r As DataGridViewRow)

        ' Bound nulls come through as DBNull, whose ToString gives an empty string.
        sFurikaeList.SetFurikaeList(r.Cells(colFURIKAE_INFO_ID.Name).Value,
                                    r.Cells(colFURIKAE_INFO_MEI.Name).Value.ToString,
                                    r.Cells(colFURIKAE_INFO_MEI_KANA.Name).Value.ToString,
                                    r.Cells(colITKS_CD.Name).Value.ToString)

    End Sub
    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        ClearDisp()
        ' Clearing every box and searching again restores the full list.
        BtnSearch_Click(sender, e)
    End Sub
    Private Sub ClearDisp()
        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is TextBox Then
                DirectCast(ctrl, TextBox).Clear()
            End If
        Next
    End Sub

    ''' <summary>
    ''' 行選択イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgvFurikaeList_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvFurikaeList.CellClick
        ' The cell value is converted to Integer when it is stored.
        If Me.dgvFurikaeList.CurrentRow IsNot Nothing Then intRow = dgvFurikaeList.CurrentRow.Cells(0).Value
    End Sub

    ''' <summary>
    ''' データソート後行選択
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgvFurikaeList_Sorted(sender As Object, e As EventArgs) Handles dgvFurikaeList.Sorted

        ' Linear scan for the row whose first cell equals intRow. Example: the clicked row holds
        ' 105 and sits at index 4; after a descending sort it moves to index 0, so the scan stops
        ' at i = 0 and makes cell (0, 0) current. If nothing was clicked yet, intRow is 0 and no
        ' row moves unless one holds 0.
        For i As Integer = 0 To Me.dgvFurikaeList.Rows.Count - 1
            If intRow = dgvFurikaeList.Rows(i).Cells(0).Value Then
                Me.dgvFurikaeList.CurrentCell = Me.dgvFurikaeList(0, i)
                Exit For
            End If
        Next

    End Sub
#End Region

End Class
