' Searches the M_HOSHO_GYS table for rows with DFG = 0, filtered by the ID, name and kana boxes,
' and shows the results in a grid. From the grid it opens frmHoshoGYSEnt with mode 1, 2 or 3 (from
' the Ins, Upd/double-click and Del actions) and disables itself while that form is open. Two
' pieces of state link these steps: lblRow.Text holds the selected row's second-cell value as text
' (-1 means none), and sHoshoGysMst holds the selected row's values. When this form is enabled
' again, it searches again and reselects the row whose second cell matches lblRow.
Imports log4net
Imports System.Reflection

Public Class frmHoshoGYS
    'ログ出力内容設定
    Private ReadOnly _log4netLogName As String = "保証会社一覧"
    '変数定義-----------------------------------------------------------------
    Private _strDefaultFormText As String   'タイトル設定用

    ''' <summary>
    ''' Sentinel for "no row remembered", stored in lblRow.Text as the string "-1".
    ''' </summary>
    Private Const _intDispDefault As Integer = -1 'ペインタグ初期値設定用(デフォルト)

    'DataGridViewの行を保持する構造体変数
    Private sHoshoGysMst As New CommonStruct.HoshoGYSMst
    'フォーム変数
    '呼び出し元となる親フォーム用
    Private _frm As Form

    '各詳細フォーム
    Private WithEvents _frmHoshoGYSEnt As frmHoshoGYSEnt
    Public Sub New(ByVal frmOya As Form, Optional ByVal intRow As Integer = _intDispDefault)

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        '親フォーム(呼び出し元)の変数設定
        _frm = frmOya
        ' The designer title is captured here and used as the caption for every message box and
        ' for the CSV output.
        _strDefaultFormText = Me.Text


    End Sub

    Private Sub frmHoshoGYS_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim ctl As Control
        Me.Top = 1
        Me.Left = 1
        ' KeyPreview lets the form's KeyDown handler see Enter before the focused control does.
        Me.KeyPreview = True
        AddHandler Me.KeyDown, AddressOf FrmHoshoGYS_KeyDown

        'Enterキー押下時の動作を追加
        For Each ctl In Me.Controls
            If TypeOf ctl Is TextBox Then
                ' A box with IME disabled gets the numeric key filter; every other box gets the
                ' general text filter.
                If CType(ctl, TextBox).ImeMode = System.Windows.Forms.ImeMode.Disable Then
                    AddHandler CType(ctl, TextBox).KeyPress, New KeyPressEventHandler(AddressOf Me.NumericText_KeyPress)
                Else
                    AddHandler CType(ctl, TextBox).KeyPress, New KeyPressEventHandler(AddressOf Me.TextBox_KeyPress)
                End If
            End If
        Next

        'ログ出力フォルダ・ファイル作成
        CommonMdl.CreateCustomLog(_log4netLogName)
        '画面表示待ち検索処理
        btnSearch_Click(sender, e)

    End Sub

    Public Sub btnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click

        Dim objCmnMsg = New CommonMsg()
        Dim sbSQL = New System.Text.StringBuilder()

        'ログ出力内容設定
        CommonMdl.CreateCustomLog(_log4netLogName)
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try
            '保証会社情報取得
            Dim dtParamList = CommonMdl.CreateParamDataTable()

            ' Clauses and parameters are added under the same blank-checks, so each placeholder in
            ' the SQL has exactly one value. Example: ID "12" with both name boxes blank gives
            ' "... WHERE a.DFG = 0 AND a.HOSHO_GYS_ID = @HOSHO_GYS_ID ORDER BY a.HOSHO_GYS_ID" and
            ' one Int parameter.
            sbSQL.Append("SELECT ")
            sbSQL.Append("a.HOSHO_GYS_ID ")
            sbSQL.Append(",a.HOSHO_GYS_MEI ")
            sbSQL.Append(",a.HOSHO_GYS_MEI_KANA ")
            sbSQL.Append("FROM ")
            sbSQL.Append("M_HOSHO_GYS a ")
            sbSQL.Append("WHERE a.DFG = " & CStr(0))
            If String.IsNullOrWhiteSpace(txtHOSHO_GYS_ID.Text) = False Then
                sbSQL.Append(" AND a.HOSHO_GYS_ID = @HOSHO_GYS_ID")
            End If
            If String.IsNullOrWhiteSpace(txtHOSHO_GYS_MEI.Text) = False Then
                sbSQL.Append(" AND a.HOSHO_GYS_MEI LIKE @HOSHO_GYS_MEI")
            End If
            If String.IsNullOrWhiteSpace(txtHOSHO_GYS_MEI_KANA.Text) = False Then
                sbSQL.Append(" AND a.HOSHO_GYS_MEI_KANA LIKE @HOSHO_GYS_MEI_KANA")
            End If
            sbSQL.Append(" ORDER BY a.HOSHO_GYS_ID")

            If String.IsNullOrWhiteSpace(txtHOSHO_GYS_ID.Text) = False Then
                CommonMdl.AddParamDataTable(dtParamList, "@HOSHO_GYS_ID", SqlDbType.Int, txtHOSHO_GYS_ID.Text)
            End If
            If String.IsNullOrWhiteSpace(txtHOSHO_GYS_MEI.Text) = False Then
                ' The text is wrapped in % signs for a contains match, so "abc" becomes "%abc%".
                CommonMdl.AddParamDataTable(dtParamList, "@HOSHO_GYS_MEI", SqlDbType.NVarChar, "%" & txtHOSHO_GYS_MEI.Text & "%")
            End If
            If String.IsNullOrWhiteSpace(txtHOSHO_GYS_MEI_KANA.Text) = False Then
                CommonMdl.AddParamDataTable(dtParamList, "@HOSHO_GYS_MEI_KANA", SqlDbType.NVarChar, "%" & txtHOSHO_GYS_MEI_KANA.Text & "%")
            End If

            Cursor.Current = Cursors.WaitCursor

            Dim result As DataTable
            Dim strSql As String
            ' Nothing converts to 0 as an Integer, so this branch runs when no box was filled and
            ' there are no parameters.
            If dtParamList.Rows.Count = Nothing Then
                result = CommonMdl.GetDataTable(sbSQL.ToString())
                strSql = sbSQL.ToString()

            Else
                result = CommonMdl.GetDataTable(sbSQL.ToString(), dtParamList)
                ' The logged SQL text is read from CommonMdl right after the parameterised call
                ' that produced it.
                strSql = CommonMdl.mdlCommandTextWithParameters
            End If

            log.Info(strSql)

            ' The CSV, update and delete buttons and the grid are enabled only when rows were
            ' found. Otherwise they are disabled and message I0001 is shown.
            If result.Rows.Count > 0 Then
                dgvHoshoGYSList.DataSource = result

                btnCsv.Enabled = True
                btnUpd.Enabled = True
                btnDel.Enabled = True
                dgvHoshoGYSList.Enabled = True

            Else
                CommonMdl.ClearDataGridList(dgvHoshoGYSList.DataSource)

                objCmnMsg.DispMsg("I0001", _strDefaultFormText)

                btnCsv.Enabled = False
                btnUpd.Enabled = False
                btnDel.Enabled = False
                dgvHoshoGYSList.Enabled = False

            End If


            'データグリッドビューが選択されていた常態であれば、詳細フォームにてキャンセル操作もしくは更新・物理削除処理が行われた時
            If lblRow.Text <> _intDispDefault.ToString() Then
                'hideイベントの処理で更新されたデータグリッドのを選択状態にする
                For i As Integer = 0 To dgvHoshoGYSList.Rows.Count - 1
                    If lblRow.Text = dgvHoshoGYSList.Rows(i).Cells(1).Value Then
                        dgvHoshoGYSList.CurrentCell = dgvHoshoGYSList(1, i)

                        Exit For
                    End If
                Next
            Else
                dgvHoshoGYSList.ClearSelection()
            End If

            Cursor.Current = Cursors.Default


        Catch ex As Exception
            objCmnMsg.DispMsg("E0028", _strDefaultFormText, "保証会社情報の取得")
            log.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        'クリアボタンクリック処理
        Dim intRow As Integer = _intDispDefault

        'ヘッダテキストボックスへの入力値をクリアする
        ClearDisp()

        'データグリッドビューの行選択状態の解除
        '選択されていた行が詳細フォームを開いている間に削除されていた場合の
        'データグリッドビュー(FrmHoshoGYS)の再検索時にエラーが発生するため
        lblRow.Text = intRow.ToString()

        sHoshoGysMst = Nothing

        '検索ボタンのクリック処理を呼び出し
        btnSearch_Click(sender, e)

    End Sub

    Private Sub ClearDisp()
        Dim ctl As Control

        ' Empties every direct-child TextBox, which are the search criteria boxes.
        For Each ctl In Me.Controls
            If TypeOf ctl Is TextBox Then
                CType(ctl, TextBox).Clear()
            End If
        Next

    End Sub

    Private Sub btnCsv_Click(sender As Object, e As EventArgs) Handles btnCsv.Click
        'CSV出力ボタンクリック処理
        Dim clsOutput As New Common

        clsOutput.OutPutCsv(dgvHoshoGYSList, _strDefaultFormText)

    End Sub

    Private Sub frmHoshoGYS_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        'Disposedイベント処理
        _frm.Enabled = True

        Me.Close()

    End Sub

    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        '終了ボタンクリック処理
        Me.Close()

    End Sub

    ''' <summary>
    ''' Mode 1 is opened without an ID, and lblRow is set to -1 first. The search that follows
    ''' re-enabling therefore clears the selection instead of reselecting a row.
    ''' </summary>
    Private Sub btnIns_Click(sender As Object, e As EventArgs) Handles btnIns.Click
        '行選択状態の解除
        lblRow.Text = "-1"

        '登録処理
        _frmHoshoGYSEnt = New frmHoshoGYSEnt(Me, 1)
        _frmHoshoGYSEnt.Owner = Me
        _frmHoshoGYSEnt.Show()
        _frmHoshoGYSEnt.Activate()

        'フォームのイベントでアクションを起こさないようにするため
        Me.Enabled = False

    End Sub

    Private Sub btnUpd_Click(sender As Object, e As EventArgs) Handles btnUpd.Click
        '修正ボタンクリック処理
        If ChkSelectedDgvList() Then
            ' The row is remembered before the detail form opens, so the search after re-enabling
            ' can reselect it.
            lblRow.Text = dgvHoshoGYSList.CurrentRow.Cells(1).Value
            '保証会社修正
            _frmHoshoGYSEnt = New frmHoshoGYSEnt(Me, 2, sHoshoGysMst.HoshoGysID)
            _frmHoshoGYSEnt.Owner = Me
            _frmHoshoGYSEnt.Show()
            _frmHoshoGYSEnt.Activate()

            'フォームのイベントでアクションを起こさないようにするため
            Me.Enabled = False
        End If


    End Sub

    Private Sub btnDel_Click(sender As Object, e As EventArgs) Handles btnDel.Click
        '削除ボタンクリック処理
        If ChkSelectedDgvList() Then
            '保証会社削除
            _frmHoshoGYSEnt = New frmHoshoGYSEnt(Me, 3, sHoshoGysMst.HoshoGysID)
            _frmHoshoGYSEnt.Owner = Me
            _frmHoshoGYSEnt.Show()
            _frmHoshoGYSEnt.Activate()

            'フォームのイベントでアクションを起こさないようにするため
            Me.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Exactly one selected row is required; zero or several rows show E0019 and return False. On
    ''' success, the row's values are copied into sHoshoGysMst as a side effect, so the ID passed to
    ''' the detail form is current.
    ''' </summary>
    Private Function ChkSelectedDgvList() As Boolean
        'データグリッドビューの選択チェック処理

        Dim objCmnMsg = New CommonMsg()

        If dgvHoshoGYSList.SelectedRows.Count = 1 Then
            'データグリッドビューで選択している行の保持
            SaveStructHoshoGYSMst()
        Else
            objCmnMsg.DispMsg("E0019", _strDefaultFormText)
            Return False
        End If


        Return True
    End Function
    ''' <summary>
    ''' Enter moves focus like Tab, and Shift+Enter moves backward. The check is skipped when the
    ''' active control's ToString contains "DataGridView" or "dgv", so the grid keeps its own Enter
    ''' behaviour. Setting Handled stops further Enter processing.
    ''' </summary>
    Private Sub FrmHoshoGYS_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)

#Region "Enterキーの押下による項目移動処理"
        'Enterキーの押下による項目移動処理追加

        Dim ctl As Control = Me.ActiveControl

        Dim ctlName As String = ""
        If Not ctl Is Nothing Then
            ctlName = ctl.ToString()
        End If

        'FrmHoshoGYS.vbのディスプレイ上にデータグリッドビューが無
        If ctlName.Contains("DataGridView") = False And ctlName.Contains("dgv") = False Then
            If e.KeyCode = Keys.Enter Then
                Me.ProcessTabKey(Not e.Shift)
                e.Handled = True
            End If
        End If
#End Region

    End Sub


    Private Sub DgvHoshoGYSList_DoubleClick(sender As Object, e As EventArgs) Handles dgvHoshoGYSList.DoubleClick
        'データグリッドダブルクリック処理
        If ChkSelectedDgvList() Then
            '選択されていた行が詳細フォームを開いている間に削除されていた場合の
            '対応
            lblRow.Text = dgvHoshoGYSList.CurrentRow.Cells(1).Value


            '保証会社詳細
            _frmHoshoGYSEnt = New frmHoshoGYSEnt(Me, 2, sHoshoGysMst.HoshoGysID)
            _frmHoshoGYSEnt.Owner = Me
            _frmHoshoGYSEnt.Show()
            _frmHoshoGYSEnt.Activate()

            'フォームのイベントでアクションを起こさないようにするため
            Me.Enabled = False
        End If

    End Sub

    Private Sub SaveStructHoshoGYSMst()
        'データグリッドビューで選択している行の退料の項目設定
        Dim row As DataGridViewRow = dgvHoshoGYSList.Rows(dgvHoshoGYSList.CurrentRow.Index)

        ' Cells are read by column name from CurrentRow. The ID goes through CInt, and the other
        ' three values go through CStr, including the update time.
        sHoshoGysMst.SetHoshoGYSMst(CInt(row.Cells(Me.colHOSHO_GYS_ID.Name).Value),
                                 CStr(row.Cells(Me.colHOSHO_GYS_MEI.Name).Value),
                                 CStr(row.Cells(Me.colHOSHO_GYS_MEI_KANA.Name).Value),
                                 CStr(row.Cells(Me.colUPDATETIME.Name).Value)
                                )

    End Sub
    ''' <summary>
    ''' Key filtering is delegated to Common; a new instance is created on each key press.
    ''' </summary>
    Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim clsOutput As New Common

        '日本語入力を可能とする
        clsOutput.TextBox_KeyPress(sender, e)

    End Sub

    Private Sub NumericText_KeyPress(sender As Object, e As KeyPressEventArgs)

        Dim clsOutput As New Common

        '日本語入力を不可とする
        clsOutput.NumericText_KeyPress(sender, e)

    End Sub

    Private Sub FrmHoshoGYS_EnabledChanged(sender As Object, e As EventArgs) Handles MyBase.EnabledChanged

        '自身のフォームのイベントにてリセットする場合の再検索処理
        'Enabledプロパティがtrueの時のみデータグリッドを再検索する
        If Me.Enabled Then
            btnSearch_Click(sender, e)
        End If

    End Sub
    ''' <summary>
    ''' Keeps the detail form's visibility in step with this form. When this form is shown, the
    ''' detail form is shown only if this form's owner is visible. When this form is hidden, the
    ''' detail form's visibility is toggled.
    ''' </summary>
    Private Sub Form_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        '親フォームの表示・非表示切り替え時の処理

        If _frmHoshoGYSEnt Is Nothing Then Exit Sub

        If Me.Visible Then

            If Not (_frmHoshoGYSEnt.IsDisposed) Then

                If Me.Owner.Visible Then
                    _frmHoshoGYSEnt.Visible = True

                Else
                    _frmHoshoGYSEnt.Hide()
                End If
            End If
        Else
            If Not (_frmHoshoGYSEnt.IsDisposed) Then

                If _frmHoshoGYSEnt.Visible Then
                    _frmHoshoGYSEnt.Hide()
                Else
                    _frmHoshoGYSEnt.Visible = True

                End If

            End If

        End If


    End Sub

    Private Sub dgvHoshoGYSList_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvHoshoGYSList.CellClick

        If Not dgvHoshoGYSList.CurrentRow Is Nothing Then
            ' A plain cell click records the clicked row's second cell, so a later search or sort
            ' can find it again.
            lblRow.Text = dgvHoshoGYSList.CurrentRow.Cells(1).Value

        End If

    End Sub

    Private Sub dgvHoshoGYSList_Sorted(sender As Object, e As EventArgs) Handles dgvHoshoGYSList.Sorted
        ' Sorting moves rows, so the current cell is moved back to the remembered row. For
        ' example, a remembered value of 5 that now sits at row index 3 sets CurrentCell to (1,
        ' 3).
        For i As Integer = 0 To dgvHoshoGYSList.Rows.Count - 1
            If lblRow.Text = dgvHoshoGYSList.Rows(i).Cells(1).Value Then
                dgvHoshoGYSList.CurrentCell = dgvHoshoGYSList(1, i)

                Exit For
            End If
        Next

        ' After the row is restored, the remembered value is cleared to -1.
        lblRow.Text = _intDispDefault.ToString()

    End Sub

End Class
