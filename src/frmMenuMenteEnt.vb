' Windows Forms entry screen that registers, updates or logically deletes one operation-permission
' role in M_ROLE; it is opened from frmMenuMenteList with a mode of 1, 2 or 3 and a role ID. On
' load it attaches change handlers and limits buttons by the logged-in user's own permission. The
' mode's Set routine then clears the controls, reads the role (GetRole) and fills nine tab grids
' with authority rows from M_KENGEN (GetKengen). The execute button confirms, validates and checks
' existence, then runs InsertSQL, UpdateSQL or DeleteSQL, each in one transaction on the shared
' connection Con. For update and delete, LockRole first compares the UPDATETIME that GetRole
' saved.
Imports System.Text
Imports log4net
Imports REMS.Common
Imports System.Data.SqlClient
Imports System.Reflection

Public Class frmMenuMenteEnt

#Region "モジュールレベル変数"

    'モード
    Private ReadOnly intMode As Integer
    ''' <summary>
    ''' Name passed to CreateCustomLog on load and again on each execute, so both sets of entries go
    ''' to the same custom log.
    ''' </summary>
    Private ReadOnly _log4netLogName As String = "操作権限入力"
    Private _frmMenuMenteList As frmMenuMenteList
    ''' <summary>
    ''' Title text used in most messages; it starts as the designer title and is replaced by SetIns,
    ''' SetUpd or SetDel.
    ''' </summary>
    Private _strDefaultFormText As String
    Private _ROLE_ID As String
    ''' <summary>
    ''' Set by TextChanged and CellValueChanged handlers and cleared after each screen load and
    ''' after a committed update; SaveDataCheck refuses registration or update while it is False.
    ''' </summary>
    Private _flgDirty As Boolean = False '単票の更新のマーク
    ''' <summary>
    ''' UPDATETIME of the role as formatted by CNGStringDateTime when GetRole last read it; LockRole
    ''' compares it with the locked row to detect another save in between. It is only assigned by
    ''' GetRole, so in registration mode it stays unset.
    ''' </summary>
    Private _beforeUpdateTime As String

#End Region

#Region "New"
    ''' <summary>
    ''' 新規、更新、削除（新規）
    ''' </summary>
    ''' <param name="frmOya">操作権限マスタ 一覧</param>
    ''' <param name="mode">開くモード</param>
    Public Sub New(frmOya As frmMenuMenteList, mode As Integer, targetROLEID As String)

        intMode = mode

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        _frmMenuMenteList = frmOya
        _ROLE_ID = targetROLEID
        ' Set here only as a fallback; each Set routine overwrites it before any message uses it.
        _strDefaultFormText = Me.Text
    End Sub
#End Region

#Region "フォームロード"
    ''' <summary>
    ''' フォームロード
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベントステータス</param>
    Private Sub frmMenuMenteEnt_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' KeyPreview lets the form see KeyDown before the focused control, so Enter can act as Tab
        ' anywhere on the form.
        Me.KeyPreview = True
        AddHandler Me.KeyDown, AddressOf FrmMenuMenteList_KeyDown

        '各コントロールのイベントを接続
        For Each ctl As Control In Me.Controls

            ' Only controls placed directly on the form are scanned here; the grids inside the tab
            ' pages are wired separately by SetCtrlEvent.
            If TypeOf ctl Is TextBox Then
                AddHandler CType(ctl, TextBox).KeyPress, AddressOf TextBox_KeyPress
                ' Handlers must exist before SetIns, SetUpd or SetDel run, because Init and the
                ' grid fill raise these events; each Set routine clears the flag again afterwards.
                AddHandler CType(ctl, TextBox).TextChanged, AddressOf ControlsChanged
            End If
        Next

        ' Called before the mode routine so that the grid fill raises CellValueChanged through
        ' already attached handlers.
        SetCtrlEvent()

        ' Used only when the mode is outside 1 to 3.
        Dim msg As New CommonMsg

        'ログ出力
        CreateCustomLog(_log4netLogName)

        'ボタンの活性非活性設定
        SosaKengen()

        ' Mode 1 is registration, 2 is update and 3 is delete, as the case comments say; any other
        ' value leaves the screen empty after the message.
        Select Case intMode

            Case 1
                '新規登録
                SetIns()

            Case 2
                '更新
                SetUpd()

            Case 3
                '削除
                SetDel()

            Case Else
                msg.DispMsg("E0028", Me.Text, "処理モードが不正なため操作権限入力の起動", "", "", "", "")

        End Select

        ' Each tab is brought forward before its grid's selection is cleared, so every grid has
        ' been shown once with no row selected. The sequence ends back on tabBukken, so the form
        ' opens on the first tab.
        dgvBukken.ClearSelection()
        tabKengen.SelectedTab = tabKeiyaku
        dgvKeiyaku.ClearSelection()
        tabKengen.SelectedTab = tabSeikyu
        dgvSeikyu.ClearSelection()
        tabKengen.SelectedTab = tabNyukin
        dgvNyukin.ClearSelection()
        tabKengen.SelectedTab = tabSokin
        dgvSokin.ClearSelection()
        tabKengen.SelectedTab = tabToiawase
        dgvToiawase.ClearSelection()
        tabKengen.SelectedTab = tabShushi
        dgvShushi.ClearSelection()
        tabKengen.SelectedTab = tabYanushi
        dgvYanushi.ClearSelection()
        tabKengen.SelectedTab = tabMente
        dgvMente.ClearSelection()
        tabKengen.SelectedTab = tabBukken

    End Sub
#End Region

#Region "KeyDown"
    ''' <summary>
    ''' hartKey（Enter）押下時の処理
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベントステータス</param>
    Private Sub FrmMenuMenteList_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        ' Enter is turned into a Tab step only when the focus is outside a grid, so grids keep
        ' their own Enter handling.
        Dim ctl = Me.ActiveControl '現在カーソルがある個所のコントロール
        Dim CtlName = ""

        If ctl IsNot Nothing Then
            ' The test below runs on this ToString text, so it matches either a grid type name or
            ' a text that contains "dgv".
            CtlName = ctl.ToString()
        End If

        If Not (CtlName.Contains("DataGridView") Or CtlName.Contains("dgv")) Then
            If e.KeyCode = Keys.Enter Then
                ' Without Shift, focus moves forward; with Shift+Enter, it moves backward. Setting
                ' Handled stops the Enter key from reaching the control.
                ProcessTabKey(Not e.Shift) 'SHIFT押されていない場合
                e.Handled = True
            End If

        End If

    End Sub
#End Region

#Region "DGV変更イベント"
    ''' <summary>
    ''' DGVのイベント接続
    ''' </summary>
    ''' <remarks>
    ''' 変更イベントが発生したらフラグをOnにするため。
    ''' </remarks>
    Private Sub SetCtrlEvent()

        ' One call per tab page, in the same nine tabs that GetKengen fills and SetRole saves.
        SetEvent(tabBukken.Controls)
        SetEvent(tabKeiyaku.Controls)
        SetEvent(tabSeikyu.Controls)
        SetEvent(tabNyukin.Controls)
        SetEvent(tabSokin.Controls)
        SetEvent(tabToiawase.Controls)
        SetEvent(tabShushi.Controls)
        SetEvent(tabYanushi.Controls)
        SetEvent(tabMente.Controls)

    End Sub
#End Region

#Region "変更イベントの接続"
    ''' <summary>
    ''' 変更イベントの接続
    ''' </summary>
    ''' <param name="Controls">イベント発生の対象になっているコントロール</param>
    Private Sub SetEvent(Controls As Object)

        ' Only the direct children of the given tab page are scanned; both grid types get
        ' ControlsChanged on CellValueChanged.
        For Each ctlItem As Control In Controls
            If TypeOf ctlItem Is DataGridView Then
                AddHandler CType(ctlItem, DataGridView).CellValueChanged,
                                          AddressOf ControlsChanged
            End If
            If TypeOf ctlItem Is CustomDataGridView Then
                AddHandler CType(ctlItem, CustomDataGridView).CellValueChanged,
                                          AddressOf ControlsChanged
            End If
        Next

    End Sub

    ''' <summary>
    ''' TextBox KeyPress
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベントステータス</param>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim myCommon As New Common
        ' Key filtering for every top-level text box is left to the shared Common routine.
        myCommon.TextBox_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' CntrolsValueChanged
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベントステータス</param>
    Private Sub ControlsChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Only raises the flag; nothing here clears it.
        _flgDirty = True
    End Sub

#End Region

#Region "操作権限の活性非活性を設定する"
    ''' <summary>
    ''' 操作権限の活性非活性を設定する
    ''' </summary>
    Private Sub SosaKengen()

        Dim classCommon As New Common

        ' When the user lacks the MENUMENTE_02 permission, every control whose name contains "btn"
        ' is disabled, including btnExc.
        If Not classCommon.isSosakengen(sLoginInfo.LoginUserID, "MENUMENTE_02") Then
            For Each ctlItem As Control In classCommon.GetAllControls(Me)
                If ctlItem.Name.Contains("btn") Then
                    ctlItem.Enabled = False
                End If
            Next
        End If

        ' btnEnd is re-enabled whatever happened above, so the screen can always be closed.
        btnEnd.Enabled = True

    End Sub
#End Region

#Region "新規登録画面の表示"
    ''' <summary>
    ''' 新規登録画面の表示
    ''' </summary>
    Private Function SetIns() As Boolean

        Try
            ' Unlike update and delete, registration keeps the designer's form title and changes
            ' only the message title.
            _strDefaultFormText = "操作権限入力(登録)"

            btnExc.Text = "登録"

            ' Init clears every text box and grid, which raises TextChanged and sets _flgDirty;
            ' the flag is reset once the grids are filled.
            Init()

            txtROLE_ID.Focus()

            Dim f As Boolean = True

            ' Submenu IDs 1 to 10 are read one query each. ID 7 is skipped because GetKengen has
            ' no tab for it, leaving nine grids.
            For i = 1 To 10

                If i <> 7 Then
                    f = GetKengen(i)
                End If

            Next

            ' Clearing the flag here keeps the programmatic fill from counting as a user edit.
            If f Then
                _flgDirty = False
            Else
                Return False
            End If

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod.Name).Error(ex.StackTrace)
            Return False
        End Try

    End Function
#End Region

#Region "更新画面の表示"
    ''' <summary>
    ''' 更新画面の表示
    ''' </summary>
    Private Function SetUpd() As Boolean

        Try

            '表題等の設定
            Me.Text = "操作権限入力(更新)"
            _strDefaultFormText = "操作権限入力(更新)"

            btnExc.Text = "更新"

            Init()

            ' In update mode the ID comes from the list screen and cannot be edited, so GetRole,
            ' LockRole and the SQL all use this one value.
            txtROLE_ID.Text = _ROLE_ID
            txtROLE_ID.Enabled = False

            ' The grids are filled only when the role row was found and displayed; otherwise f is
            ' False and the method returns before focusing.
            Dim f As Boolean = GetRole()

            If f Then

                For i = 1 To 10

                    If i <> 7 Then
                        f = GetKengen(i)
                    End If

                Next

            End If

            ' Clearing the flag means the user must change a name or a check box before
            ' SaveDataCheck accepts the update.
            If f Then
                _flgDirty = False
            Else
                Return False
            End If

            txtROLE_MEI.Focus()
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod.Name).Error(ex.StackTrace)
            Return False
        End Try

    End Function
#End Region

#Region "削除画面の表示"
    ''' <summary>
    ''' 削除画面の表示
    ''' </summary>
    Private Function SetDel() As Boolean

        Try
            '表題等の設定
            Me.Text = "操作権限入力(削除)"
            _strDefaultFormText = "操作権限入力(削除)"

            btnExc.Text = "削除"

            Init()

            txtROLE_ID.Text = _ROLE_ID

            ' The read and grid fill run as in update mode, but their results are not checked. The
            ' controls are locked below either way.
            If GetRole() Then

                For i = 1 To 10

                    If i <> 7 Then
                        GetKengen(i)
                    End If

                Next

            End If

            ' 操作権限の設定&操作ログ出力
            Dim myCommon As New Common
            ' Every control whose name does not contain "tab", "btnExc" or "btnEnd" is disabled,
            ' so the role can be viewed across the tabs but not edited. Whether btnExc can be
            ' clicked still depends on SosaKengen.
            For Each ctlItem As Control In myCommon.GetAllControls(Me)

                If Not ctlItem.Name.Contains("tab") Then
                    If Not ctlItem.Name.Contains("btnExc") Then
                        If Not ctlItem.Name.Contains("btnEnd") Then
                            ctlItem.Enabled = False

                        End If
                    End If
                End If
            Next

            txtROLE_MEI.Focus()
            Return True

        Catch ex As Exception

            MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod.Name).Error(ex.StackTrace)
            Return False
        End Try

    End Function
#End Region

#Region "コントロール初期化"
    ''' <summary>
    ''' コントロール初期化
    ''' </summary>
    Private Sub Init()
        Dim myCmn As New Common
        For Each Ctrl As Control In myCmn.GetAllControls(Me)
            ' Controls are matched by name: "txt" names get empty text and "dgv" names get their
            ' rows removed. A control with "dgv" in its name must therefore be a DataGridView, or
            ' the cast fails.
            If Ctrl.Name.Contains("txt") Then
                Ctrl.Text = Nothing
            ElseIf Ctrl.Name.Contains("dgv") Then
                CType(Ctrl, DataGridView).Rows.Clear()
            End If
        Next
    End Sub
#End Region

#Region "操作権限取得処理"
    ''' <summary>
    ''' 操作権限取得処理
    ''' </summary>
    Private Function GetRole() As Boolean

        ' Reads the role header by txtROLE_ID.Text, shows its name and stores its UPDATETIME. It
        ' returns False after showing E0022, E0028 or the DispRole error message.
        Dim commonMsg As New CommonMsg
        Dim cmnFormat As New CommonFormat
        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)

        Try

            Dim sb As New StringBuilder
            Dim dt As New DataTable
            Dim retDt As New DataTable 'データ取得

            '操作権限マスタ情報（存在しない場合にエラー）
            sb.Append("SELECT *")
            sb.Append(" FROM M_ROLE")
            sb.Append(" WHERE ROLE_ID = @ROLE_ID")
            ' Only rows whose DFG equals DeleteFlg.OFF count, so a role already removed by DelRole
            ' is reported as missing.
            sb.Append(" AND DFG = " & DeleteFlg.OFF)
            dt = CreateParamDataTable()
            AddParamDataTable(dt, "@ROLE_ID", SqlDbType.VarChar, txtROLE_ID.Text)

            ' M_ROLE holds one row per authority for a role, and SetRole writes them all with one
            ' timestamp. The first row's UPDATETIME therefore stands for the whole role.
            retDt = GetDataTable(sb.ToString, dt)
            logger.Info(mdlCommandTextWithParameters)

            If retDt.Rows.Count = 0 Then
                commonMsg.DispMsg("E0022", _strDefaultFormText, "操作権限マスタ", "", "", "", "")
                Return False
            Else
                If Not DispRole(retDt.Rows(0)) Then
                    commonMsg.DispMsg("E0028", _strDefaultFormText, "操作権限情報の表示", "", "", "", "")
                    Return False
                End If
                ' Stored as a formatted string, not a DateTime, because LockRole compares it with
                ' the same CNGStringDateTime formatting.
                _beforeUpdateTime = cmnFormat.CNGStringDateTime(CDate(retDt.Rows(0)("UPDATETIME")))
                Return True
            End If

        Catch ex As Exception

            commonMsg.DispMsg("E0028", _strDefaultFormText, "操作権限情報の取得", "", "", "", "")
            logger.Error(ex.StackTrace)
            Return False
        End Try

    End Function
#End Region

#Region "操作権限の表示処理"
    ''' <summary>
    ''' 操作権限の表示処理
    ''' </summary>
    ''' <param name="dr">一覧選択行</param>
    Private Function DispRole(ByVal dr As DataRow) As Boolean

        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)

        Try

            ' Only the role name is shown from the row; a DBNull name makes CStr throw, and the
            ' method returns False.
            txtROLE_MEI.Text = CStr(dr.Item("ROLE_MEI"))

            Return True

        Catch ex As Exception

            logger.Error(ex.StackTrace)
            Return False
        End Try

    End Function
#End Region

#Region "権限マスタの情報を取得する"
    ''' <summary>
    ''' 権限マスタの情報を取得する
    ''' </summary>
    ''' <param name="ID">権限ID</param>
    Private Function GetKengen(ByVal ID As Integer) As Boolean

        Dim commonMsg As New CommonMsg

        Dim cmnFormat As New CommonFormat

        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)

        Try
            Dim sb As New StringBuilder
            Dim dt As New DataTable
            Dim retDt As New DataTable

            ' Registration lists every active authority of the submenu with no role data. Update
            ' and delete also bring back the role's USE_FLG through the join.
            If intMode = 1 Then
                'データ取得（物件）
                sb.Append("SELECT *")
                sb.Append(" FROM M_KENGEN")
                sb.Append(" WHERE SUBMENU_ID = @SUBMENU_ID")
                sb.Append(" AND DFG = " & DeleteFlg.OFF)
                dt = CreateParamDataTable()
            Else
                '更新　操作権限にチェックされているのか取る
                'データ取得（物件）
                sb.Append("SELECT *")
                sb.Append(" FROM M_KENGEN a")
                sb.Append(" LEFT JOIN M_ROLE b ON a.KENGEN_ID = b.KENGEN_ID")
                sb.Append(" WHERE a.SUBMENU_ID = @SUBMENU_ID")
                sb.Append(" AND a.DFG = " & DeleteFlg.OFF)
                ' Because this condition is on b, only authorities with an M_ROLE row for this
                ' role are returned. For example, a submenu with four authorities, three of them
                ' stored for the role, fills three grid rows.
                sb.Append(" AND b.ROLE_ID = @ROLE_ID")
                dt = CreateParamDataTable()
                AddParamDataTable(dt, "@ROLE_ID", SqlDbType.VarChar, _ROLE_ID)
            End If
            ' The submenu ID is added after the mode-specific parameters so both queries share it.
            AddParamDataTable(dt, "@SUBMENU_ID", SqlDbType.SmallInt, ID)

            Cursor.Current = Cursors.WaitCursor

            retDt = GetDataTable(sb.ToString, dt)
            logger.Info(mdlCommandTextWithParameters)

            ' The ID picks the grid and tab. An ID outside the listed cases, such as 7, runs the
            ' query but fills nothing and still returns True.
            Select Case ID

                Case 1
                    GetKengen(retDt, dgvBukken, tabBukken)
                Case 2
                    GetKengen(retDt, dgvKeiyaku, tabKeiyaku)
                Case 3
                    GetKengen(retDt, dgvSeikyu, tabSeikyu)
                Case 4
                    GetKengen(retDt, dgvNyukin, tabNyukin)
                Case 5
                    GetKengen(retDt, dgvSokin, tabSokin)
                Case 6
                    GetKengen(retDt, dgvToiawase, tabToiawase)
                Case 8
                    GetKengen(retDt, dgvShushi, tabShushi)
                Case 9
                    GetKengen(retDt, dgvYanushi, tabYanushi)
                Case 10
                    GetKengen(retDt, dgvMente, tabMente)

            End Select

            Return True
        Catch ex As Exception
            commonMsg.DispMsg("E0028", _strDefaultFormText, "権限マスタの取得", "", "", "", "")
            logger.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
            Return False
        End Try

    End Function


    ''' <summary>
    ''' 権限マスタの情報を取得する
    ''' </summary>
    ''' <param name="retDt">データテーブル</param>
    ''' <param name="dgv">各グリッド</param>
    ''' <param name="tab">各タブ</param>
    Private Function GetKengen(ByVal retDt As DataTable, ByVal dgv As DataGridView, ByVal tab As TabPage) As Boolean

        ' Fills one grid from the query result. The column order is fixed: 0 is the use check box,
        ' 1 the authority name and 2 the authority ID, which AddParamDataTable_Role reads back by
        ' the same indexes.
        Try

            'データをグリッドに表示する
            If retDt.Rows.Count > 0 Then
                ' The grid is emptied in both branches, so an empty result leaves an empty tab
                ' rather than rows from an earlier load.
                dgv.Rows.Clear()

                For Row As Integer = 0 To retDt.Rows.Count - 1
                    dgv.Rows.Add()
                    ' The check box is set only when role data was joined. In registration mode it
                    ' stays unset, which AddParamDataTable_Role treats as unchecked.
                    If intMode = 2 Or intMode = 3 Then
                        ' USE_FLG 0 shows as unchecked; any other value shows as checked.
                        dgv.Rows(Row).Cells(0).Value = IIf(retDt.Rows(Row).Item("USE_FLG") = 0, False, True)
                    End If
                    dgv.Rows(Row).Cells(1).Value = retDt.Rows(Row).Item("KENGEM_MEI")
                    dgv.Rows(Row).Cells(2).Value = retDt.Rows(Row).Item("KENGEN_ID")
                Next

            Else
                dgv.Rows.Clear()
            End If

            Return True
        Catch ex As Exception
            LogManager.GetLogger(MethodBase.GetCurrentMethod.Name).Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
            Return False
        End Try

    End Function

#End Region

#Region "実行"
    ''' <summary>
    ''' 実行押下時の処理
    ''' </summary>
    Private Sub BtnExc_Click(sender As Object, e As EventArgs) Handles btnExc.Click

        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)
        Dim msg As New CommonMsg
        Dim myControl As New CommonControl

        'ログ出力
        CreateCustomLog(_log4netLogName)

        Dim returnCode As Integer

        Try

            '確認メッセージ設定
            Dim result As DialogResult

            ' Each mode asks its own confirmation question; only a No answer stops here.
            Select Case intMode

                Case 1
                    '更新確認メッセージ表示
                    result = msg.DispMsg("Q0001", _strDefaultFormText, "", "", "", "", "")

                Case 2
                    '更新確認メッセージ表示
                    result = msg.DispMsg("Q0003", _strDefaultFormText, "", "", "", "", "")

                Case 3
                    '更新確認メッセージ表示
                    result = msg.DispMsg("Q0002", _strDefaultFormText, "", "", "", "", "")

                Case Else
                    'エラーメッセージ表示
                    msg.DispMsg("E0028", _strDefaultFormText, "処理モードが不正なため実行確認メッセージの表示", "", "", "", "")
                    Exit Sub

            End Select

            If result = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            '入力データチェック
            If Not SaveDataCheck() Then
                Exit Sub
            End If

            ' Registration must not find the ID, while update and delete must find it. The
            ' existence check runs after validation, so a blank ID is rejected first.
            If myControl.CheckRoleExist(txtROLE_ID.Text, Me, -1) Then 'データあり
                If intMode = 1 Then
                    msg.DispMsg("E0011", _strDefaultFormText, "操作権限ID", "", "", "", "")
                    Exit Sub
                End If
            Else
                If intMode = 2 Or intMode = 3 Then
                    msg.DispMsg("E0022", _strDefaultFormText, "操作権限ID", "", "", "", "")
                    Exit Sub
                End If
            End If

            '操作ログ作成
            If Not FuncOperationLog(CreateOperationLog(0, Me.Text, btnExc.Text + "処理開始")) Then
                msg.DispMsg("E0001", Me.Text, "操作ログ", "", "", "", "")
                Exit Sub
            End If

            ' Each SQL routine returns 0 on commit and 9 after a rollback or error.
            Select Case intMode

                Case 1 '操作権限の新規登録
                    returnCode = InsertSQL()

                Case 2 '操作権限の更新
                    returnCode = UpdateSQL()

                Case 3 '操作権限の削除
                    returnCode = DeleteSQL()

            End Select

            Select Case returnCode

                Case 0

                    msg.DispMsg("I0002", Me.Text, Me.Text, "", "", "", "")
                    ' After a successful registration or update, the screen is reloaded for its
                    ' mode, which also clears _flgDirty; delete mode is not reloaded.
                    Select Case intMode

                        Case 3 '削除
                        Case 1 '登録
                            SetIns()

                        Case 2 '更新
                            SetUpd()

                    End Select

                ' Code 9 shows a general error and writes an abnormal-end operation log entry,
                ' then still writes the end entry below.
                Case 9

                    msg.DispMsg("E0028", _strDefaultFormText, _strDefaultFormText, "", "", "", "")
                    '操作ログ作成
                    If Not FuncOperationLog(CreateOperationLog(2, Me.Text, "異常終了：" + btnExc.Text + "処理")) Then
                        msg.DispMsg("E0001", _strDefaultFormText, "操作ログ", "", "", "", "")
                        Exit Sub
                    End If

            End Select

            'ログ出力
            If Not FuncOperationLog(CreateOperationLog(0, Me.Text, btnExc.Text + "処理終了")) Then
                msg.DispMsg("E0001", _strDefaultFormText, "操作ログ", "", "", "", "")
                Exit Sub
            End If

            ' The screen closes only after a successful save, through the same path as the close
            ' button.
            If returnCode = 0 Then
                '退避
                BtnEnd_Click(sender, e)

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace)
        End Try

    End Sub
#End Region

#Region "入力データチェック"
    ''' <summary>
    ''' 入力データチェック
    ''' </summary>
    Private Function SaveDataCheck() As Boolean

        Dim msg As New CommonMsg
        Dim myCommon As New Common

        Try

            ' Delete mode skips every check, since its fields are disabled and already loaded.
            If intMode = 1 OrElse intMode = 2 Then

                ' The dirty check comes first, so an untouched screen gets W0101 even when a field
                ' is blank.
                If Not _flgDirty Then
                    msg.DispMsg("W0101", _strDefaultFormText, "", "", "", "", "")  'エラーメッセージ表示
                    Return False
                End If

                ' Blank or whitespace-only text counts as missing for both required fields.
                If String.IsNullOrWhiteSpace(txtROLE_ID.Text) Then
                    msg.DispMsg("E0002", Text, "操作権限ID", "", "", "", "")
                    txtROLE_ID.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(txtROLE_MEI.Text) Then
                    msg.DispMsg("E0002", Text, "操作権限名", "", "", "", "")
                    txtROLE_MEI.Focus()
                    Return False
                End If

            End If

            Return True
        Catch ex As Exception
            msg.DispMsg("E0028", Text, "入力データチェック", "", "", "", "")

            LogManager.GetLogger(MethodBase.GetCurrentMethod.Name).Error(ex.StackTrace)
            Return False
        End Try

    End Function
#End Region

#Region "操作権限新規登録SQLを実行"
    ''' <summary>
    ''' 操作権限新規登録SQLを実行
    ''' </summary>
    Private Function InsertSQL() As Integer

        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)

        Try

            Dim commonMsg As New CommonMsg
            Dim myCommon As New Common
            Dim strTimeout As String
            ' One timestamp is taken before the transaction, so every row inserted in this save
            ' shares CREATEDATE and UPDATETIME.
            Dim CreateDate As DateTime = myCommon.GetDateTime()
            ' The Finally block still runs ConnectionClose when this early return is taken.
            If Not ConnectionSet(Nothing) Then
                Return 9
            End If
            strTimeout = CStr(GetDBCommandTimeOutSet())

            Using command As SqlCommand = New SqlCommand()
                ' All inserts run in this one transaction; if any row fails, the rollback leaves
                ' none of the new role in M_ROLE.
                Dim transaction As SqlTransaction = Con.BeginTransaction()
                command.Connection = Con
                command.Transaction = transaction
                If Not SetRole(command, CreateDate, strTimeout) Then
                    transaction.Rollback()
                    Return 9 'システムエラー
                Else
                    transaction.Commit()
                    Return 0
                End If
            End Using

        Catch ex As Exception

            logger.Error(ex.StackTrace)
            Return 9 'システムエラー

        Finally

            ConnectionClose()

        End Try

    End Function
#End Region


#Region "操作権限新規登録"
    ''' <summary>
    ''' 操作権限新規登録
    ''' </summary>
    ''' <param name="command">SQLコマンド</param>
    ''' <param name="createDate">操作日時(YYYY/MM/DD HH24:MI.SS)</param>
    Private Function SetRole(ByVal command As SqlCommand, ByVal createDate As DateTime, ByVal strTimeout As String) As Boolean

        ' Inserts one M_ROLE row per grid row, tab by tab in the same order the tabs are filled,
        ' and stops at the first failed statement. For example, three Bukken rows and two Keiyaku
        ' rows with the other grids empty give five inserts that share the role ID, name and
        ' timestamp.
        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)

        Try

            Dim sb As New StringBuilder
            sb.Append("INSERT INTO M_ROLE ")
            sb.Append("(ROLE_ID")
            sb.Append(",ROLE_MEI")
            sb.Append(",KENGEN_ID")
            sb.Append(",USE_FLG")
            sb.Append(",DFG")
            sb.Append(",CREATEID")
            sb.Append(",CREATEDATE")
            sb.Append(",UPDATEID")
            sb.Append(",UPDATETIME")
            sb.Append(" ) VALUES ")
            sb.Append("(@ROLE_ID")
            sb.Append(",@ROLE_MEI")
            sb.Append(",@KENGEN_ID")
            sb.Append(",@USE_FLG")
            sb.Append(",@DFG")
            sb.Append(",@CREATEID")
            sb.Append(",@CREATEDATE")
            sb.Append(",@UPDATEID")
            sb.Append(",@UPDATETIME")
            sb.Append(" ) ")

            ' One parameter table is reused for every statement. It is emptied after each
            ' successful row so each execution carries only that row's values.
            Dim dt As DataTable = CreateParamDataTable()

            For i = 0 To dgvBukken.Rows.Count - 1
                AddParamDataTable_Role(dt, createDate, i, dgvBukken)
                If Not ExecSqlCommand(command, sb.ToString, dt, strTimeout) Then
                    logger.Info(mdlCommandTextWithParameters)
                    Return False
                End If
                dt.Clear()
            Next
            For i = 0 To dgvKeiyaku.Rows.Count - 1
                AddParamDataTable_Role(dt, createDate, i, dgvKeiyaku)
                If Not ExecSqlCommand(command, sb.ToString, dt, strTimeout) Then
                    logger.Info(mdlCommandTextWithParameters)
                    Return False
                End If
                dt.Clear()
            Next

            For i = 0 To dgvSeikyu.Rows.Count - 1
                AddParamDataTable_Role(dt, createDate, i, dgvSeikyu)
                If Not ExecSqlCommand(command, sb.ToString, dt, strTimeout) Then
                    logger.Info(mdlCommandTextWithParameters)
                    Return False
                End If
                dt.Clear()
            Next

            For i = 0 To dgvNyukin.Rows.Count - 1
                AddParamDataTable_Role(dt, createDate, i, dgvNyukin)
                If Not ExecSqlCommand(command, sb.ToString, dt, strTimeout) Then
                    logger.Info(mdlCommandTextWithParameters)
                    Return False
                End If
                dt.Clear()
            Next

            For i = 0 To dgvSokin.Rows.Count - 1
                AddParamDataTable_Role(dt, createDate, i, dgvSokin)
                If Not ExecSqlCommand(command, sb.ToString, dt, strTimeout) Then
                    logger.Info(mdlCommandTextWithParameters)
                    Return False
                End If
                dt.Clear()
            Next

            For i = 0 To dgvToiawase.Rows.Count - 1
                AddParamDataTable_Role(dt, createDate, i, dgvToiawase)
                If Not ExecSqlCommand(command, sb.ToString, dt, strTimeout) Then
                    logger.Info(mdlCommandTextWithParameters)
                    Return False
                End If
                dt.Clear()
            Next

            For i = 0 To dgvShushi.Rows.Count - 1
                AddParamDataTable_Role(dt, createDate, i, dgvShushi)
                If Not ExecSqlCommand(command, sb.ToString, dt, strTimeout) Then
                    logger.Info(mdlCommandTextWithParameters)
                    Return False
                End If
                dt.Clear()
            Next

            For i = 0 To dgvYanushi.Rows.Count - 1
                AddParamDataTable_Role(dt, createDate, i, dgvYanushi)
                If Not ExecSqlCommand(command, sb.ToString, dt, strTimeout) Then
                    logger.Info(mdlCommandTextWithParameters)
                    Return False
                End If
                dt.Clear()
            Next

            For i = 0 To dgvMente.Rows.Count - 1
                AddParamDataTable_Role(dt, createDate, i, dgvMente)
                If Not ExecSqlCommand(command, sb.ToString, dt, strTimeout) Then
                    logger.Info(mdlCommandTextWithParameters)
                    Return False
                End If
                dt.Clear()
            Next


            ' After the loops, only the last executed statement is logged at Info level; failed
            ' statements were logged inside each loop.
            logger.Info(mdlCommandTextWithParameters)
            Return True
        Catch ex As Exception

            logger.Error(ex.StackTrace)
            Return False

        End Try

    End Function
#End Region

    ''' <summary>
    ''' Builds the parameters for one grid row, using the role ID and name from the text boxes, the
    ''' authority ID from cell 2 and the use flag from cell 0. The catch rethrows, so a failure
    ''' reaches SetRole's handler.
    ''' </summary>
    Private Function AddParamDataTable_Role(ByRef dt As DataTable, ByVal CreateDate As DateTime, i As Integer, dgv As DataGridView) As Boolean
        Try
            AddParamDataTable(dt, "@ROLE_ID", SqlDbType.VarChar, txtROLE_ID.Text)
            AddParamDataTable(dt, "@ROLE_MEI", SqlDbType.NVarChar, txtROLE_MEI.Text)
            AddParamDataTable(dt, "@KENGEN_ID", SqlDbType.VarChar, dgv.Rows(i).Cells(2).Value)
            ' An unchecked box, or a cell never set (Nothing compares equal to 0 here), stores
            ' DeleteFlg.OFF as USE_FLG; a checked box stores DeleteFlg.ON.
            If dgv.Rows(i).Cells(0).Value = 0 Then
                AddParamDataTable(dt, "@USE_FLG", SqlDbType.SmallInt, DeleteFlg.OFF)
            Else
                AddParamDataTable(dt, "@USE_FLG", SqlDbType.SmallInt, DeleteFlg.ON)
            End If
            AddParamDataTable(dt, "@DFG", SqlDbType.SmallInt, DeleteFlg.OFF)
            ' The logged-in user and the shared timestamp fill both the creation and the update
            ' columns, so a role saved by update also gets new creation values.
            AddParamDataTable(dt, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dt, "@CREATEDATE", SqlDbType.DateTime2, CreateDate)
            AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, CreateDate)
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

#Region "操作権限更新SQLを実行"
    ''' <summary>
    ''' 操作権限更新SQLを実行
    ''' </summary>
    Private Function UpdateSQL() As Integer

        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)

        Try

            Dim myCommon As New Common
            Dim strTimeout As String
            Dim CreateDate As DateTime = myCommon.GetDateTime()
            If Not ConnectionSet(Nothing) Then
                Return 9
            End If
            strTimeout = CStr(GetDBCommandTimeOutSet())

            Using command As SqlCommand = New SqlCommand()
                Dim transaction As SqlTransaction = Con.BeginTransaction()
                command.Connection = Con
                command.Transaction = transaction
                ' OrElse makes sure no row is rewritten unless the lock and timestamp check passed
                ' first; either failure rolls back the transaction.
                If Not LockRole(command) OrElse Not UpdRole(command, CreateDate, strTimeout) Then
                    transaction.Rollback()
                    Return 9 'システムエラー
                Else
                    transaction.Commit()
                    ' Cleared only after commit; a failed update keeps the user's edits marked as
                    ' unsaved.
                    _flgDirty = False
                    Return 0
                End If
            End Using

        Catch ex As Exception
            logger.Error(ex.StackTrace)
            Return 9 'システムエラー
        Finally
            ConnectionClose()
        End Try

    End Function
#End Region

#Region "操作権限 の更新"
    ''' <summary>
    ''' 操作権限 の更新
    ''' </summary>
    ''' <param name="command">SQLコマンド</param>
    ''' <param name="createDate">操作日時(YYYY/MM/DD HH24:MI.SS)</param>
    Private Function UpdRole(ByVal command As SqlCommand, ByVal createDate As DateTime, ByVal strTimeout As String) As Boolean

        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)
        Dim commonMsg As New CommonMsg
        Try

            ' An update is done by removing all of the role's rows and inserting the current grid
            ' contents again, in the caller's transaction. If the insert fails, the rollback
            ' restores the old rows.
            If Not DeleteRole(command, createDate, strTimeout) Then
                Return False
            End If
            If Not SetRole(command, createDate, strTimeout) Then
                Return False
            End If
            Return True

        Catch ex As Exception

            commonMsg.DispMsg("E0028", _strDefaultFormText, "操作権限マスタの更新", "", "", "", "")
            logger.Error(ex.StackTrace)
            Return False
        End Try

    End Function
#End Region

#Region "操作権限の削除処理"
    ''' <summary>
    ''' 操作権限の削除処理
    ''' </summary>
    ''' <param name="command">コマンド</param>
    ''' <param name="_CreateDate">操作日時</param>
    ''' <param name="_strTimeout">タイムアウト値</param>
    Private Function DeleteRole(ByVal command As SqlCommand, ByVal _CreateDate As DateTime, ByVal _strTimeout As String) As Boolean

        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)

        Dim sb As New System.Text.StringBuilder

        ' This is a physical delete of every row with this role ID, whatever its DFG value. It is
        ' used only as the first half of an update, never for the delete mode.
        sb.Append("DELETE FROM M_ROLE ")
        sb.Append("WHERE ROLE_ID = @ROLE_ID ")
        Dim dt As DataTable = CreateParamDataTable()

        AddParamDataTable(dt, "@ROLE_ID", SqlDbType.VarChar, txtROLE_ID.Text)
        ' There is no Try here, so an exception from the command reaches UpdRole's handler, which
        ' shows the update error.
        If Not ExecSqlCommand(command, sb.ToString, dt, _strTimeout) Then
            logger.Info(mdlCommandTextWithParameters)
            Return False
        End If
        logger.Info(mdlCommandTextWithParameters)

        Return True

    End Function
#End Region

#Region "操作権限削除SQLを実行"
    ''' <summary>
    ''' 操作権限削除SQLを実行
    ''' </summary>
    Private Function DeleteSQL() As Integer

        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)

        Try

            Dim myCommon As New Common
            Dim strTimeout As String
            Dim CreateDate As DateTime = myCommon.GetDateTime()
            If Not ConnectionSet(Nothing) Then
                Return 9
            End If

            strTimeout = CStr(GetDBCommandTimeOutSet())

            Using command As SqlCommand = New SqlCommand()
                Dim transaction As SqlTransaction = Con.BeginTransaction()
                command.Connection = Con
                command.Transaction = transaction
                ' The logical delete runs only when the lock and timestamp check succeed; a
                ' failure at either step rolls back.
                Dim flg As Boolean = LockRole(command)
                If flg Then
                    flg = DelRole(command, CreateDate, strTimeout)
                End If
                If flg Then
                    transaction.Commit()
                    Return 0
                Else
                    transaction.Rollback()
                    Return 9 'システムエラー
                End If
            End Using

        Catch ex As Exception

            logger.Error(ex.StackTrace)
            Return 9 'システムエラー

        Finally
            ConnectionClose()
        End Try

    End Function
#End Region

#Region "操作権限マスタ　排他制御"
    ''' <summary>
    ''' 操作権限マスタ　排他制御
    ''' </summary>
    Private Function LockRole(ByVal command As SqlCommand) As Boolean

        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)
        Dim commonMsg As New CommonMsg

        Try

            Dim commonFormat As New CommonFormat
            Dim sb As New StringBuilder
            Dim dt As DataTable = CreateParamDataTable()

            Dim retDt As DataTable
            ' The ID comes from the text box, which update mode disables and delete mode also
            ' disables in SetDel, so it matches the role GetRole read.
            AddParamDataTable(dt, "@ROLE_ID", SqlDbType.VarChar, txtROLE_ID.Text)

            ' UPDLOCK with ROWLOCK holds the role's rows for the rest of the caller's transaction.
            ' With NOWAIT, rows already locked by another session raise an error at once instead
            ' of waiting, and the catch below reports E0028.
            sb.Append("SELECT UPDATETIME FROM M_ROLE WITH(UPDLOCK, ROWLOCK, NOWAIT) ") '排他
            sb.Append("WHERE ROLE_ID = @ROLE_ID ")

            retDt = GetDataTable(command, sb.ToString, dt)
            logger.Info(mdlCommandTextWithParameters)

            ' Optimistic check: the UPDATETIME read at load is compared, as a formatted string,
            ' with the value now held under lock. A mismatch means another save happened since
            ' this screen opened, so the update or delete is refused with E0015. If the role has
            ' no rows, Rows(0) throws and the catch reports E0028 instead.
            If Not _beforeUpdateTime.Equals(commonFormat.CNGStringDateTime(CDate(retDt.Rows(0).Item("UPDATETIME")))) Then

                commonMsg.DispMsg("E0015", _strDefaultFormText, "", "", "", "", "")

                logger.Error(commonMsg.GetMsg("E0015", "", "", "", "", ""))
                Return False
            End If

            Return True
        Catch ex As Exception

            commonMsg.DispMsg("E0028", Me.Text, "操作権限マスタのロック", "", "", "", "")
            logger.Error(ex.StackTrace)
            Return False
        End Try

    End Function
#End Region

#Region "操作権限の削除処理"
    ''' <summary>
    ''' 操作権限の削除処理
    ''' </summary>
    Private Function DelRole(ByVal command As SqlCommand, ByVal createDate As DateTime, ByVal strTimeout As String) As Boolean

        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)
        Dim commonMsg As New CommonMsg

        Try

            Dim sb As New StringBuilder
            ' The delete is logical: all of the role's rows get DFG set to DeleteFlg.ON and new
            ' update stamps. After that, GetRole's DFG filter no longer finds the role.
            sb.Append("UPDATE M_ROLE SET ")
            sb.Append("DFG = " & DeleteFlg.ON)
            sb.Append(",UPDATEID = @UPDATEID")
            sb.Append(",UPDATETIME = @UPDATETIME")
            sb.Append(" WHERE ROLE_ID = @ROLE_ID ")
            Dim dt As DataTable = CreateParamDataTable()
            AddParamDataTable(dt, "@ROLE_ID", SqlDbType.VarChar, txtROLE_ID.Text)
            AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)
            If Not ExecSqlCommand(command, sb.ToString, dt, strTimeout) Then
                logger.Info(mdlCommandTextWithParameters)
                Return False
            End If

            logger.Info(mdlCommandTextWithParameters)

            Return True

        Catch ex As Exception

            commonMsg.DispMsg("E0028", _strDefaultFormText, "操作権限マスタの削除", "", "", "", "")
            logger.Error(ex.StackTrace)
            Return False
        End Try

    End Function
#End Region

    Private Sub FrmMenuMenteEnt_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Runs however this form goes away, including the window's close box, so the list screen
        ' passed to the constructor is always made usable again.
        _frmMenuMenteList.Enabled = True
    End Sub
#Region "終了"
    ''' <summary>
    ''' 終了押下時の処理
    ''' </summary>
    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        _frmMenuMenteList.Enabled = True
        ' Besides re-enabling the list screen, the close button also clears its lblRow text, which
        ' the Disposed handler does not do.
        _frmMenuMenteList.lblRow.Text = ""
        Me.Close()
    End Sub
#End Region

End Class
