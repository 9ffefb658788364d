' log4net supplies the ILog that the search uses to write the SQL it ran and, on failure, the
' stack trace.
Imports log4net

Public Class frmHoshokaish_kensaku
    ''' <summary>
    ''' This name is passed to CommonMdl.CreateCustomLog at the start of every search, so this
    ''' screen's operation logs are kept under it.
    ''' </summary>
    Private Readonly _log4netLogName As String = "保証会社検索"
    ''' <summary>
    ''' 呼び出し元フォーム名
    ''' </summary>
    Private _frm As Form
    ''' <summary>
    ''' 呼び出し元の表（DataGridView)のIndex
    ''' </summary>
    Private _dgvIndex As Integer
    ''' <summary>
    ''' There is one field per kind of caller. Load fills only the one whose name matches the
    ''' caller's Name, taking it from Owner. The double-click handler writes the chosen company back
    ''' through that same field, so these fields must stay in step with the Name checks in both
    ''' methods.
    ''' </summary>
    Private _frmKeiyakuEnt As frmKeiyakuEnt
    Private _frmRoomEnt As frmRoomEnt
    Private _frmKeiyakuNyukin As frmKeiyakuNyukin
    Private _frmKozaNyukin As frmKozaNyukin
    Private _frmKeiyakuList As frmKeiyakuList

    ''' <summary>
    ''' セットされた値をStructにして渡す
    ''' </summary>
    Private sHoshoGysList As New CommonStruct.HoshoGysList
    ''' <summary>
    ''' Holds the first-cell value of the row last clicked. The Sorted handler uses it to put the
    ''' current cell back on that row after a re-sort.
    ''' </summary>
    Dim intRow As Integer

    ''' <summary>
    ''' The caller is re-enabled when a row is picked, when the end button is used and when this
    ''' form is disposed. dgvIndex defaults to -1 and is only stored here.
    ''' </summary>
    Public Sub New(frmOya As Form, Optional dgvIndex As Integer = -1)

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _frm = frmOya
        _dgvIndex = dgvIndex
    End Sub

    ''' <summary>
    ''' フォームを閉じる前処理
    ''' </summary>
    Private Sub FrmHoshokaish_kensaku_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' This runs however the window goes away, so the caller does not stay disabled when the
        ' form is closed without a choice.
        _frm.Enabled = True
    End Sub

    ''' <summary>
    ''' 終了ボタン
    ''' </summary>
    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        ' When exactly one row is selected, the end button counts as a pick: the double-click
        ' handler copies that row back to the caller before closing.
        If dgvHoshoGysList.SelectedRows.Count = 1 Then
            DgvHoshoGysList_DoubleClick(sender, e)
        Else
            _frm.Enabled = True
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Load wires up key handling, binds the caller reference and then runs a search with empty
    ''' boxes. The grid therefore opens listing every company whose DFG is 0.
    ''' </summary>
    Private Sub FrmHoshokaish_kensaku_Load(sender As Object, e As EventArgs) Handles Me.Load
        'キー入力を取得するのに必要
        Me.KeyPreview = True
        'イベントハンドラ追加
        AddHandler Me.KeyDown, AddressOf FrmHoshokaish_kensaku_KeyDown
        'TextBoxのEnterイベントハンドラ追加
        For Each ctr As Control In Me.Controls
            ' Text boxes with ImeMode.Disable get the numeric-only handler, and all others get the
            ' handler that blocks line breaks. Only controls placed directly on the form are
            ' scanned.
            If TypeOf ctr Is TextBox Then
                'TextBoxの時だけ追加するフラグを立てる
                If DirectCast(ctr, TextBox).ImeMode = ImeMode.Disable Then
                    AddHandler ctr.KeyPress, AddressOf NumericText_KeyPress
                Else
                    AddHandler ctr.KeyPress, AddressOf TextBox_KeyPress
                End If
            End If
        Next

        '呼び出し時の処理分け
        If _frm.Name = "frmKeiyakuEnt" Then
            ' The form written to later is Owner, not frmOya, so the caller has to set Owner
            ' before Load. A caller whose Name matches none of these branches gets nothing written
            ' back.
            _frmKeiyakuEnt = Owner
        ElseIf _frm.Name = "frmRoomEnt" Then
            _frmRoomEnt = Owner
        ElseIf _frm.Name = "frmKeiyakuNyukin" Then
            _frmKeiyakuNyukin = Owner
        ElseIf _frm.Name = "frmKozaNyukin" Then
            _frmKozaNyukin = Owner
        ElseIf _frm.Name = "frmKeiyakuList" Then
            _frmKeiyakuList = Owner
        End If

        '検索ボタン押下
        BtnSearch_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Load attaches this with AddHandler and sets KeyPreview, so the form sees each key before the
    ''' focused control does.
    ''' </summary>
    Private Sub FrmHoshokaish_kensaku_KeyDown(sender As Object, e As KeyEventArgs)
        'Enterキーが押されて、DataGridViewコントロール以外の時、Tabキーを押した時と同じ動作をさせる
        Dim ctrl As Control = Me.ActiveControl
        Dim ctrlName As String = ""
        If ctrl IsNot Nothing Then
            ctrlName = ctrl.ToString
        End If
        ' The test is on the control's ToString text, so a grid keeps Enter for itself. Any other
        ' control moves focus to the next control, or to the previous one when Shift is held.
        If ctrlName.Contains("DataGridView") Or ctrlName.Contains("dgv") Then
        ElseIf e.KeyCode = Keys.Enter Then
            'Enterキーが押された時は、Tabキーを押した時と同じ動作をさせる
            '※SHIFTキーが押されていない時
            Me.ProcessTabKey(Not e.Shift)
            '少し大きな音（ビープ音）が鳴るのを抑止する
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs)
        '改行できなくする
        Dim cmn As New Common()
        cmn.TextBox_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' The Handles clause attaches this to the ID box, apart from anything Load adds.
    ''' </summary>
    Private Sub NumericText_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtHOSHO_GYS_ID.KeyPress
        '半角数字と改行以外を入力出来なくする
        Dim cmn As New Common()
        cmn.NumericText_KeyPress(sender, e)
    End Sub

    Private Sub BtnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        ' The logger is named after this method, so the logged SQL appears under BtnSearch_Click.
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cMsg As New CommonMsg

        '操作ログの作成
        CommonMdl.CreateCustomLog(_log4netLogName)

        Try
            'SQL文の作成
            Dim sb As New Text.StringBuilder
            ' Parameters are added only for boxes that are not blank, using the same tests as the
            ' WHERE conditions, so each placeholder in the SQL has exactly one matching row.
            Dim para As DataTable = CommonMdl.CreateParamDataTable()
            sb.Append("SELECT ")
            sb.Append("HOSHO_GYS_ID ")
            sb.Append(",HOSHO_GYS_MEI ")
            sb.Append(",HOSHO_GYS_MEI_KANA ")

            sb.Append("FROM ")
            sb.Append("M_HOSHO_GYS ")
            'Deleteフラグ検索(0:未削除)
            sb.Append("WHERE DFG = " & 0)
            '保証会社ID
            If Not String.IsNullOrWhiteSpace(txtHOSHO_GYS_ID.Text) Then
                ' The ID is an exact match and is sent as Int.
                sb.Append(" AND HOSHO_GYS_ID = @HOSHO_GYS_ID")
            End If
            '業者名
            If Not String.IsNullOrWhiteSpace(txtHOSHO_GYS_MEI.Text) Then
                sb.Append(" AND HOSHO_GYS_MEI LIKE @HOSHO_GYS_MEI")
            End If
            '業者名カナ
            If Not String.IsNullOrWhiteSpace(txtHOSHO_GYS_MEI_KANA.Text) Then
                sb.Append(" AND HOSHO_GYS_MEI_KANA LIKE @HOSHO_GYS_MEI_KANA")
            End If
            sb.Append(" ORDER BY HOSHO_GYS_ID")

            If Not String.IsNullOrWhiteSpace(txtHOSHO_GYS_ID.Text) Then
                CommonMdl.AddParamDataTable(para, "@HOSHO_GYS_ID", SqlDbType.Int, txtHOSHO_GYS_ID.Text)
            End If
            If Not String.IsNullOrWhiteSpace(txtHOSHO_GYS_MEI.Text) Then
                ' The name and kana filters are wrapped in % on both sides, so typing abc matches
                ' any name that contains abc.
                CommonMdl.AddParamDataTable(para, "@HOSHO_GYS_MEI", SqlDbType.NVarChar, "%" & txtHOSHO_GYS_MEI.Text & "%")
            End If
            If Not String.IsNullOrWhiteSpace(txtHOSHO_GYS_MEI_KANA.Text) Then
                CommonMdl.AddParamDataTable(para, "@HOSHO_GYS_MEI_KANA", SqlDbType.NVarChar, "%" & txtHOSHO_GYS_MEI_KANA.Text & "%")
            End If

            '検索結果の取得処理
            'カーソル待機（クルクル）開始
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            '条件が設定されていない場合、条件なしで取得処理（全件検索）
            Dim dt As DataTable
            Dim commandText As String
            ' With no criteria the plain SQL is run and logged. Otherwise the parameterized call
            ' is used, and the logged text is read from CommonMdl.mdlCommandTextWithParameters
            ' after that call.
            If para.Rows.Count = 0 Then
                dt = CommonMdl.GetDataTable(sb.ToString())
                commandText = sb.ToString()
            Else
                dt = CommonMdl.GetDataTable(sb.ToString(), para)
                commandText = CommonMdl.mdlCommandTextWithParameters
            End If

            logger.Info(commandText)

            '検索結果をグリッドに設定
            If dt.Rows.Count > 0 Then
                dgvHoshoGysList.DataSource = dt
                dgvHoshoGysList.Enabled = True
            Else
                ' When there are no hits, the old rows are cleared, a message is shown and the
                ' grid is disabled, so an empty or stale list cannot be picked from.
                CommonMdl.ClearDataGridList(dgvHoshoGysList.DataSource)
                cMsg.DispMsg("I0001", Me.Text)
                dgvHoshoGysList.Enabled = False
            End If

            '行選択を外す
            dgvHoshoGysList.ClearSelection()

            'カーソル待機（クルクル）終了
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            ' Any failure while building, running or showing the search gives one error message
            ' and logs only the stack trace. The cursor is reset here because the reset in the Try
            ' path was skipped.
            cMsg.DispMsg("E0028", Me.Text, "保証会社情報の取得")
            logger.Error(ex.StackTrace)

            'カーソル待機（クルクル）終了
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' dgvのダブルクリック（行選択で終了時もこのイベント実行）
    ''' </summary>
    Private Sub DgvHoshoGysList_DoubleClick(sender As Object, e As EventArgs) Handles dgvHoshoGysList.DoubleClick
        Dim cMsg As New CommonMsg
        ' Exactly one selected row is required. Otherwise an error message is shown and the caller
        ' is left untouched.
        If dgvHoshoGysList.SelectedRows.Count <> 1 Then
            cMsg.DispMsg("E0019", Me.Text)
            Exit Sub
        End If

        '選択された行内容で呼び出し元各Textボックス書換え
        Dim r As DataGridViewRow = dgvHoshoGysList.Rows.Item(dgvHoshoGysList.CurrentRow.Index)
        '構造体にデータをセット
        SaveStruct(r)
        ' Only the contract and room callers also receive the struct. The other three get just the
        ' ID text and the name label.
        If _frm.Name = "frmKeiyakuEnt" Then
            '構造体のセット
            _frmKeiyakuEnt.sHoshoGysList = sHoshoGysList

            _frmKeiyakuEnt.txtHosho_gys_id.Text = r.Cells(colHOSHO_GYS_ID.Name).Value
            _frmKeiyakuEnt.lblHosho_gys_mei.Text = r.Cells(colHOSHO_GYS_MEI.Name).Value

        ElseIf _frm.Name = "frmRoomEnt" Then
            '構造体のセット
            _frmRoomEnt.sHoshoGysList = sHoshoGysList

            _frmRoomEnt.txtHOSHO_GYS_ID.Text = r.Cells(colHOSHO_GYS_ID.Name).Value
            _frmRoomEnt.lblHOSHO_GYS_MEI.Text = r.Cells(colHOSHO_GYS_MEI.Name).Value

        ElseIf _frm.Name = "frmKeiyakuNyukin" Then
            _frmKeiyakuNyukin.txtHOSHO_GYS_ID.Text = r.Cells(colHOSHO_GYS_ID.Name).Value
            _frmKeiyakuNyukin.lblHOSHO_GYS_MEI.Text = r.Cells(colHOSHO_GYS_MEI.Name).Value

        ElseIf _frm.Name = "frmKozaNyukin" Then
            _frmKozaNyukin.txtHOSHO_GYS_ID.Text = r.Cells(colHOSHO_GYS_ID.Name).Value
            _frmKozaNyukin.lblHOSHO_GYS_MEI.Text = r.Cells(colHOSHO_GYS_MEI.Name).Value

        ElseIf _frm.Name = "frmKeiyakuList" Then
            _frmKeiyakuList.txtHosyoGaisya.Text = r.Cells(colHOSHO_GYS_ID.Name).Value
            _frmKeiyakuList.lblHosyoGaisyaMei.Text = r.Cells(colHOSHO_GYS_MEI.Name).Value

        End If

        ' The caller is re-enabled before this form closes.
        _frm.Enabled = True
        ' Closed once the grid's double-click has finished: Mono's grid goes on to read the mouse
        ' position from its window after this handler, and a window closed here is already gone.
        BeginInvoke(New MethodInvoker(AddressOf Close))
    End Sub

    ''' <summary>
    ''' 構造体にデータをセット
    ''' </summary>
    Private Sub SaveStruct(r As DataGridViewRow)
        ' The struct takes the ID, name and kana from the same row. This is the only place the
        ' kana column is read back.
        sHoshoGysList.SetHoshoGysList(r.Cells(colHOSHO_GYS_ID.Name).Value,
                                      r.Cells(colHOSHO_GYS_MEI.Name).Value.ToString(),
                                      r.Cells(colHOSHO_GYS_MEI_KANA.Name).Value.ToString()
                                      )
    End Sub

    ''' <summary>
    ''' Clearing the boxes and then searching brings the grid back to the full, unfiltered list.
    ''' </summary>
    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        'クリア処理
        ClearDisp()

        'クリアしたので検索
        BtnSearch_Click(sender, e)

    End Sub

    ''' <summary>
    ''' 再入力時に画面内Textboxをクリアする
    ''' </summary>
    Private Sub ClearDisp()
        ' Only text boxes placed directly on the form are cleared, which matches the set that Load
        ' wires handlers to.
        For Each ctr As Control In Me.Controls
            If TypeOf ctr Is TextBox Then
                Call DirectCast(ctr, TextBox).Clear()
            End If
        Next
    End Sub

    Private Sub dgvHoshoGysList_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvHoshoGysList.CellClick
        ' The first cell of the current row is stored as an Integer key for the Sorted handler to
        ' look for.
        If Not dgvHoshoGysList.CurrentRow Is Nothing Then intRow = dgvHoshoGysList.CurrentRow.Cells(0).Value
    End Sub

    Private Sub dgvHoshoGysList_Sorted(sender As Object, e As EventArgs) Handles dgvHoshoGysList.Sorted
        ' After each sort, the rows are scanned for the first one whose first cell equals the
        ' stored key, and the current cell is moved there. If no row was clicked, the key is 0 and
        ' only a row with 0 in its first cell would match.
        For iRow As Integer = 0 To dgvHoshoGysList.Rows.Count - 1
            If intRow = dgvHoshoGysList.Rows(iRow).Cells(0).Value Then
                dgvHoshoGysList.CurrentCell = dgvHoshoGysList(0, iRow)
                Exit Sub
            End If
        Next
    End Sub

End Class
