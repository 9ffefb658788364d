' Searches the user master (M_USER joined to roles in M_ROLE with DFG = 0) and shows the hits in a
' grid, in one of two roles chosen by the constructor's mode. In mode 0 the form is a picker: Load
' stores the owner in a typed field chosen by the opener's Name, and a double-click, or the end
' button with one row selected, writes the chosen user's ID and name back into that opener,
' re-enables it and closes. Any other mode is a maintenance list whose insert, update and delete
' buttons open frmUserDetail and disable this form; when the form is enabled again, EnabledChanged
' runs the search again. lblRow holds the user ID of the row to reselect after a refresh or sort,
' and "-1" means none.
Imports log4net
Imports System.Reflection
Imports System.Data.SqlClient
Imports System.Text

Public Class frmUser
    ''' <summary>
    ''' Set once in the constructor. 0 selects picker behaviour in Load, BtnEnd_Click and
    ''' DgvUserList_DoubleClick; every other value means the maintenance list.
    ''' </summary>
    Private ReadOnly intMode As Integer
    Private ReadOnly _log4netLogName As String = "ユーザ一覧"
    Private _strDefaultFormText As String
    Private sUserMst As New CommonStruct.UserMst
    ''' <summary>
    ''' The opener passed to the constructor. Its Name picks the write-back branch, and it is
    ''' re-enabled after a pick and again when this form is disposed.
    ''' </summary>
    Private _frm As Form
    ''' <summary>
    ''' Both values come from the opener and default to -1. _intKbn = 1 picks the first of two
    ''' target fields on frmKeiyakuEnt, frmToiawaseList and frmToiawaseEnt. Any other value picks
    ''' the second field, or for frmToiawaseEnt goes to setTaioHist together with _intRow.
    ''' </summary>
    Private _intKbn As Integer
    Private _intRow As Integer
    ''' <summary>
    ''' Each of these typed fields is filled in Load with the owner when the opener's Name matches.
    ''' This relies on Owner being that same form.
    ''' </summary>
    Private _frmKeiyakuEnt As frmKeiyakuEnt
    Private _frmBukkenKensaku As frmBukken_kensaku
    Private _frmKeiyaku_kensaku As frmKeiyaku_kensaku
    Private _frmNenkanSokin As frmBukkenNenkanSokinList
    Private _frmBukkenList As frmBukkenList
    Private _frmBukkenEnt As frmBukkenEnt
    Private _frmRoomEnt As frmRoomEnt
    Private _frmKeiyakuList As frmKeiyakuList
    Private _frmKaiyakuEnt As frmKaiyakuEnt
    Private _frmToiawaseList As frmToiawaseList
    Private _ShowUserKensaku As Boolean = False
    ''' <summary>
    ''' Declared WithEvents so that a single detail window is tracked. Insert, update, delete and a
    ''' maintenance-mode double-click each replace it, and VisibleChanged mirrors its visibility.
    ''' </summary>
    Private WithEvents _frmUserDetail As frmUserDetail
    Private _frmToiawaseEnt As frmToiawaseEnt
    Private _frmKazyoEnt As frmKazyoEnt
    ''' <summary>
    ''' Shared across all instances. A picker opened from another frmUser stores its owner here, so
    ''' the most recent such picker decides which frmUser receives the chosen values.
    ''' </summary>
    Private Shared _formInstance As frmUser

    Public Sub New(frmOya As Form, mode As Integer, Optional ByVal intKbn As Integer = -1, Optional ByVal intRow As Integer = -1)
        intMode = mode
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _frm = frmOya
        _intKbn = intKbn
        _intRow = intRow

        ' Only the picker mode gets its own title. The title is captured on the next line, so it
        ' also becomes the name used in operation logs, messages and the CSV.
        If intMode.CompareTo(0) = 0 Then
            Me.Text = "担当者検索"
        End If

        _strDefaultFormText = Me.Text

    End Sub

    Public Shared Property FormInstance As frmUser
        Get
            Return _formInstance
        End Get
        Set(value As frmUser)
            _formInstance = value
        End Set
    End Property

    ''' <summary>
    ''' These three properties expose the search boxes so that a picker instance can write a chosen
    ''' user into them through FormInstance.
    ''' </summary>
    Public Property TxtUSER_IDText As String
        Get
            Return txtUSER_ID.Text
        End Get
        Set(value As String)
            txtUSER_ID.Text = value
        End Set
    End Property

    Public Property TxtUSER_MEIText As String
        Get
            Return txtUSER_MEI.Text
        End Get
        Set(value As String)
            txtUSER_MEI.Text = value
        End Set
    End Property

    Public Property TxtUSER_MEI_KANAText As String
        Get
            Return txtUSER_MEI_KANA.Text
        End Get
        Set(value As String)
            txtUSER_MEI_KANA.Text = value
        End Set
    End Property

    Private Sub FrmUser_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' KeyPreview lets FrmUser_KeyDown see Enter before the focused control does.
        Me.KeyPreview = True
        AddHandler Me.KeyDown, AddressOf FrmUser_KeyDown
        '★追加2019/10/11 定型書式対応
        '画面の全てのコントロールを取得する
        For Each ctr As Control In Me.Controls
            ' Only direct children of the form are scanned, so text boxes inside panels or other
            ' containers get no KeyPress handler.
            Dim txt As TextBox

            '戻り値をTextBox型にする
            txt = TryCast(ctr, TextBox)

            'TextBoxだった時
            If txt IsNot Nothing Then
                'KeyPressイベント・ハンドラを追加する
                AddHandler txt.KeyPress, AddressOf TextBox_KeyPress
            End If
        Next

        Select Case intMode
            Case 0
                ' The owner is matched by the opener's Name rather than its type. An opener whose
                ' Name matches no branch is left unbound, and a later double-click then writes
                ' nothing back to it.
                If _frm.Name = "frmUser" Then
                    FormInstance = Owner
                ElseIf _frm.Name = "frmKeiyakuEnt" Then
                    _frmKeiyakuEnt = Owner
                ElseIf _frm.Name = "frmBukken_kensaku" Then
                    _frmBukkenKensaku = Owner
                ElseIf _frm.Name = "frmBukkenList" Then
                    _frmBukkenList = Owner
                ElseIf _frm.Name = "frmBukkenEnt" Then
                    _frmBukkenEnt = Owner
                ElseIf _frm.Name = "frmRoomEnt" Then
                    _frmRoomEnt = Owner
                ElseIf _frm.Name = "frmKeiyaku_kensaku" Then
                    _frmKeiyaku_kensaku = Owner
                ElseIf _frm.Name = "frmKeiyakuList" Then
                    _frmKeiyakuList = Owner
                ElseIf _frm.Name = "frmBukkenNenkanSokinList" Then
                    _frmNenkanSokin = Owner
                ElseIf _frm.Name = "frmKaiyakuEnt" Then
                    _frmKaiyakuEnt = Owner
                ElseIf _frm.Name = "frmToiawaseList" Then
                    _frmToiawaseList = Owner
                ElseIf _frm.Name = "frmToiawaseEnt" Then
                    _frmToiawaseEnt = Owner
                ElseIf _frm.Name = "frmKazyoEnt" Then
                    _frmKazyoEnt = Owner
                End If
                ' The picker has no CSV button, bottom panel or nested user-search button.
                Me.btnCsv.Visible = False
                Me.pnlBottom.Visible = False
                Me.btnUserKensaku.Visible = False
            Case Else
                Top = 1
                Left = 1
                CreateCustomLog(_log4netLogName)
        End Select
        ' The list is filled as soon as the form opens, using whatever the search boxes hold. At
        ' first they are empty, so every user row is listed.
        BtnSearch_Click(sender, e)

    End Sub

    ''' <summary>
    ''' Builds the query and a matching parameter table from the three search boxes, runs it, and
    ''' binds the result. It is called from Load, Clear and EnabledChanged as well as by the button,
    ''' so every refresh goes through here.
    ''' </summary>
    Public Sub BtnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim cMsg As New CommonMsg
        Dim command As New StringBuilder
        Dim param As New StringBuilder
        Dim arrCollect As String() = Nothing
        Dim paramList As New ArrayList
        Dim paramPrefix As String = "@ID"
        Dim dt As DataTable
        Dim param_dt As DataTable
        Dim memoCMD As String
        Dim wCMD As String
        Dim bindValue As String
        Dim value As String
        Dim loopCounter As Integer

        CreateCustomLog(_log4netLogName)
        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try
            ' If the start entry cannot be written to the operation log, the search is abandoned
            ' and the grid keeps its previous contents.
            If Not FuncOperationLog(CreateOperationLog(CommonConst.Status_Code.SUCCESS,
                                                        _strDefaultFormText,
                                                        "検索処理開始")) Then
                logger.Error(cMsg.GetMsg("E0001", "操作ログ", "", "", "", ""))
                Exit Sub
            End If

            param_dt = CreateParamDataTable()

            command.Append("SELECT US.USER_ID, US.USER_MEI, SO.ROLE_MEI")
            command.Append(" , US.USER_MEI_KANA, SO.ROLE_ID, FORMAT(US.UPDATETIME, 'yyyyMMddHHmmssfffffff') UPDATETIME")
            command.Append(" FROM ")
            command.Append("  M_USER US ")
            ' The derived table groups by role ID and name, so each role appears once in the join.
            command.Append(" ,(SELECT B.ROLE_ID, B.ROLE_MEI FROM M_ROLE B")
            command.Append("   WHERE B.DFG = " & 0)
            command.Append("   GROUP BY B.ROLE_ID, B.ROLE_MEI) SO")
            command.Append(" WHERE US.ROLE_ID = SO.ROLE_ID")
            command.Append("   AND US.DFG = " & 0)

            If String.IsNullOrWhiteSpace(Me.txtUSER_ID.Text) = False Then

                ' Single quotes are stripped and the text is split on commas with no trimming. For
                ' example, "A01,B02" yields "A01" and "B02", but "A01, B02" yields " B02" with a
                ' leading space.
                arrCollect = Me.txtUSER_ID.Text.Replace("'", "").Split(",")

                If arrCollect.Length > 1 Then
                    ' The placeholder names are 1-based while paramList is 0-based. Three IDs give
                    ' "@ID1,@ID2,@ID3" in the IN clause, and paramList(0) through paramList(2)
                    ' later pair them with the values in the same order.
                    For i As Integer = 1 To arrCollect.Length
                        bindValue = paramPrefix & i.ToString
                        paramList.Add(bindValue)
                        param.Append(bindValue)

                        If i < arrCollect.Length Then param.Append(","c)

                    Next
                    command.Append(" AND US.USER_ID IN (" & param.ToString & ")")
                Else
                    ' A single ID is an exact match. Its value is bound from the text box as
                    ' typed, without the quote stripping that the list path uses.
                    command.Append(" AND US.USER_ID = @USER_ID")
                End If

            End If

            If String.IsNullOrWhiteSpace(Me.txtUSER_MEI.Text) = False Then
                ' The name filters are LIKE matches. Their values are wrapped in % further down,
                ' so they act as contains-searches.
                command.Append(" AND US.USER_MEI LIKE @USER_MEI")
            End If

            If String.IsNullOrWhiteSpace(Me.txtUSER_MEI_KANA.Text) = False Then
                command.Append(" AND US.USER_MEI_KANA LIKE @USERMEIKANA")
            End If
            command.Append(" ORDER BY SO.ROLE_ID")

            ''パラメータ設定
            If String.IsNullOrWhiteSpace(txtUSER_ID.Text) = False Then
                loopCounter = 0

                If arrCollect.Length > 1 Then

                    For Each value In arrCollect
                        Call AddParamDataTable(param_dt,
                                               paramList(loopCounter).ToString,
                                               SqlDbType.VarChar,
                                               value)
                        loopCounter += 1

                    Next

                Else
                    Call AddParamDataTable(param_dt,
                                            "@USER_ID",
                                            SqlDbType.VarChar,
                                            Me.txtUSER_ID.Text)
                End If

            End If

            If String.IsNullOrWhiteSpace(txtUSER_MEI.Text) = False Then
                Call AddParamDataTable(param_dt,
                                       "@USER_MEI",
                                       SqlDbType.NVarChar,
                                       "%" & txtUSER_MEI.Text & "%")
            End If

            If String.IsNullOrWhiteSpace(txtUSER_MEI_KANA.Text) = False Then
                Call AddParamDataTable(param_dt,
                                       "@USERMEIKANA",
                                       SqlDbType.NVarChar,
                                       "%" & txtUSER_MEI_KANA.Text & "%")
            End If

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' With no filters, the plain text is run and logged. Otherwise the parameterised call
            ' is used, and the logged text is read from mdlCommandTextWithParameters after that
            ' call.
            If param_dt.Rows.Count = 0 Then
                '検索処理を実行
                dt = GetDataTable(command.ToString)
                memoCMD = command.ToString
            Else
                dt = GetDataTable(command.ToString, param_dt)
                memoCMD = mdlCommandTextWithParameters
            End If
            logger.Info(memoCMD)

            Dim COUNT As Integer = dt.Rows.Count
            wCMD = COUNT.ToString & "件取得"
            ' A failure to log the row count is recorded but does not stop the result from being
            ' shown.
            If Not FuncOperationLog(CreateOperationLog(CommonConst.Status_Code.SUCCESS,
                                                            _strDefaultFormText,
                                                            wCMD)) Then
                logger.Error(cMsg.GetMsg("E0001", "操作ログ", "", "", "", ""))
            End If

            ''結果一覧にデータセット
            If dt.Rows.Count > 0 Then
                dgvUserList.DataSource = dt

                Me.btnCsv.Enabled = True
                Me.btnUpd.Enabled = True
                Me.btnDel.Enabled = True
                Me.dgvUserList.Enabled = True
            Else
                'データなし
                ClearDataGridList(Me.dgvUserList.DataSource)
                cMsg.DispMsg("I0001", _strDefaultFormText, "", "", "", "", "")

                Me.btnCsv.Enabled = False
                Me.btnUpd.Enabled = False
                Me.btnDel.Enabled = False
                Me.dgvUserList.Enabled = False
            End If
            ' After a refresh, the row whose first cell equals lblRow is made current. For
            ' example, after updating user "U10", that row is selected again. With "-1", nothing
            ' is selected.
            If Not lblRow.Text.Equals("-1") Then
                For i As Integer = 0 To Me.dgvUserList.Rows.Count - 1
                    If lblRow.Text = Me.dgvUserList.Rows(i).Cells(0).Value Then
                        Me.dgvUserList.CurrentCell = Me.dgvUserList(0, i)
                        Exit For
                    End If
                Next
            Else
                Me.dgvUserList.ClearSelection()
            End If
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            ' Any failure from logging through binding ends here. The cursor is reset on this path
            ' too, so the wait cursor does not stay on.
            cMsg.DispMsg("E0028", _strDefaultFormText, "ユーザマスタの取得", "", "", "", "")
            logger.Error(ex.StackTrace)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' クリアボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        ClearDisp()
        ' Reset before the search so that the unfiltered list comes back with no row selected.
        lblRow.Text = "-1"
        sUserMst = New CommonStruct.UserMst
        Call BtnSearch_Click(sender, e)
    End Sub


    ''' <summary>
    ''' 画面クライア
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearDisp()

        ' Only top-level text boxes are cleared, the same set that Load gave KeyPress handlers.
        For Each ctl As Control In Me.Controls

            If TypeOf ctl Is TextBox Then
                DirectCast(ctl, TextBox).Clear()
            End If
        Next

    End Sub

    Private Sub BtnCsv_Click(sender As Object, e As EventArgs) Handles btnCsv.Click
        Dim _cmn As New Common
        _cmn.OutPutCsv(Me.dgvUserList, Me._strDefaultFormText, True, 0)
    End Sub

    Private Sub frmUser_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Whenever this form is disposed, including by picker close paths that do not re-enable
        ' the opener themselves, the opener is made usable again.
        _frm.Enabled = True
        Me.Close()
    End Sub

    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        Dim intTemp As Integer = intMode
        Select Case intTemp
            Case 0
                ' In picker mode, closing with exactly one row selected counts as choosing it.
                ' Otherwise only the owner is re-enabled.
                If Me.dgvUserList.SelectedRows.Count = 1 Then
                    DgvUserList_DoubleClick(sender, e)
                Else
                    Owner.Enabled = True
                End If
                _ShowUserKensaku = False
        End Select
        Me.Close()
    End Sub

    Private Sub BtnIns_Click(sender As Object, e As EventArgs) Handles btnIns.Click

        ' A new user has no row to reselect, so the refresh that follows when this form is
        ' re-enabled leaves the selection clear.
        lblRow.Text = "-1"
        _frmUserDetail = New frmUserDetail(Me, 1, Nothing)
        _frmUserDetail.Owner = Me
        _frmUserDetail.Show()
        ' This form stays disabled while the detail form is open. Re-enabling it fires
        ' EnabledChanged, which runs the search again.
        Me.Enabled = False

    End Sub

    Private Sub BtnUpd_Click(sender As Object, e As EventArgs) Handles btnUpd.Click
        Dim cMsg As New CommonMsg

        If Me.dgvUserList.SelectedRows.Count = 1 Then
            '選択中行をUserMst構造体に設定
            SaveStructUserMst()
            ' The edited user's ID is remembered so that the refresh after editing reselects that
            ' row.
            lblRow.Text = CStr(Me.dgvUserList.CurrentRow.Cells(0).Value)
        Else
            cMsg.DispMsg("E0019", _strDefaultFormText, "", "", "", "", "")
            Exit Sub
        End If

        _frmUserDetail = New frmUserDetail(Me, 2, sUserMst)
        _frmUserDetail.Owner = Me
        _frmUserDetail.Show()
        Me.Enabled = False

    End Sub

    Private Sub BtnDel_Click(sender As Object, e As EventArgs) Handles btnDel.Click
        Dim cMsg As New CommonMsg

        If Me.dgvUserList.SelectedRows.Count = 1 Then
            '選択中行をUserMst構造体に設定
            SaveStructUserMst()
        Else
            cMsg.DispMsg("E0019", _strDefaultFormText, "", "", "", "", "")
            Exit Sub
        End If

        ' Delete opens the detail form in mode 3 with the same snapshot. lblRow is left as it is.
        _frmUserDetail = New frmUserDetail(Me, 3, sUserMst)
        _frmUserDetail.Owner = Me
        _frmUserDetail.Show()
        Me.Enabled = False

    End Sub

    Private Sub FrmUser_KeyDown(sender As Object, e As KeyEventArgs)
        Dim objControl As Control = Me.ActiveControl
        Dim strControlName As String = ""

        If objControl IsNot Nothing Then
            strControlName = objControl.ToString
        End If
        ' The test is against the active control's ToString, so when a grid has focus, Enter is
        ' left to the grid.
        If strControlName.Contains("DataGridView") Or strControlName.Contains("dgv") Then
            Exit Sub
        End If

        If e.KeyCode = Keys.Enter Then
            ' Enter moves focus to the next control and Shift+Enter to the previous one. Marking
            ' the key as handled stops the default Enter behaviour.
            Me.ProcessTabKey(Not e.Shift)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Copies the current grid row into sUserMst by column name. The update time is the 21-digit
    ''' yyyyMMddHHmmssfffffff string produced by the query. Callers first check that exactly one row
    ''' is selected.
    ''' </summary>
    Private Sub SaveStructUserMst()

        With Me.dgvUserList.Rows(Me.dgvUserList.CurrentRow.Index)
            sUserMst.SetUserMst(CStr(.Cells(Me.colUSER_ID.Name).Value),
                                CStr(.Cells(Me.colUSER_MEI.Name).Value),
                                CStr(.Cells(Me.colUSER_MEI_KANA.Name).Value),
                                CStr(.Cells(Me.colROLE_ID.Name).Value),
                                CStr(.Cells(Me.colROLE_MEI.Name).Value),
                                CStr(.Cells(Me.colUPDATETIME.Name).Value),
                                "")
        End With

    End Sub

    Private Sub FrmUser_EnabledChanged(sender As Object, e As EventArgs) Handles MyBase.EnabledChanged

        ' This runs only when the form becomes enabled, not when it is disabled. It is the refresh
        ' hook after the detail form or a nested picker hands control back.
        If Me.Enabled Then   '再表示時
            Call BtnSearch_Click(sender, e)
        End If
    End Sub

    Private Sub FrmUser_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged

        Dim objOya As Form

        If _frmUserDetail Is Nothing Then
            Exit Sub
        End If

        ' When this form is shown, a live detail form is shown only if this form's owner is
        ' visible, so this path needs an owner.
        If Me.Visible Then
            If _frmUserDetail.IsDisposed = False Then
                objOya = Me.Owner
                If objOya.Visible Then
                    _frmUserDetail.Visible = True
                Else
                    _frmUserDetail.Hide()
                End If
            End If
        Else
            ' When this form is hidden, a live detail form's visibility is toggled instead.
            If _frmUserDetail.IsDisposed = False Then
                If _frmUserDetail.Visible = False Then
                    _frmUserDetail.Visible = True
                Else
                    _frmUserDetail.Hide()
                End If
            End If
        End If
    End Sub

    Private Sub BtnUserKensaku_Click(sender As Object, e As EventArgs) Handles btnUserKensaku.Click
        ' Opens a picker copy of this form, with this form as both opener and owner, unless
        ' ShowUserKensaku is already True. In that picker, Load stores this form in FormInstance,
        ' and its double-click fills this form's three search boxes. This form is disabled either
        ' way.
        If ShowUserKensaku = False Then
            Dim objform = New frmUser(Me, 0, -1, -1)
            objform.Owner = Me
            objform.Show()
            objform.Activate()
        End If
        MyBase.Enabled = False

    End Sub
    Public Property ShowUserKensaku As Boolean
        Get
            Return _ShowUserKensaku
        End Get
        Set(value As Boolean)
            _ShowUserKensaku = value
        End Set
    End Property

    Private Sub DgvUserList_DoubleClick(sender As Object, e As EventArgs) Handles dgvUserList.DoubleClick
        Dim intTemp As Integer = intMode
        Dim objSelectedRow As DataGridViewRow
        Select Case intTemp
            Case 0
                Dim cMsg As New CommonMsg
                ' A pick needs exactly one selected row. Otherwise an error message is shown and
                ' the picker stays open.
                If Me.dgvUserList.SelectedRows.Count <> 1 Then
                    cMsg.DispMsg("E0019", _strDefaultFormText, "", "", "", "", "")
                    Exit Sub
                End If
                objSelectedRow = dgvUserList.Rows(Me.dgvUserList.CurrentRow.Index)
                '選択中行をUserMst構造体に設定
                SaveStructUserMst()
                If _frm.Name = "frmUser" Then
                    FormInstance.TxtUSER_IDText = CStr(objSelectedRow.Cells(Me.colUSER_ID.Name).Value)
                    FormInstance.TxtUSER_MEIText = CStr(objSelectedRow.Cells(Me.colUSER_MEI.Name).Value)
                    FormInstance.TxtUSER_MEI_KANAText = CStr(objSelectedRow.Cells(Me.colUSER_MEI_KANA.Name).Value)
                ElseIf _frm.Name = "frmBukken_kensaku" Then
                    _frmBukkenKensaku.sUserMst = sUserMst
                    _frmBukkenKensaku.txtTANTO_ID.Text = CStr(objSelectedRow.Cells(Me.colUSER_ID.Name).Value)
                    _frmBukkenKensaku.lblTANTO_MEI.Text = CStr(objSelectedRow.Cells(Me.colUSER_MEI.Name).Value)
                ElseIf _frm.Name = "frmBukkenList" Then
                    _frmBukkenList.sUserMst = sUserMst
                    _frmBukkenList.txtTANTO_ID.Text = CStr(objSelectedRow.Cells(Me.colUSER_ID.Name).Value)
                    _frmBukkenList.lblTANTO_MEI.Text = CStr(objSelectedRow.Cells(Me.colUSER_MEI.Name).Value)
                ElseIf _frm.Name = "frmBukkenEnt" Then
                    _frmBukkenEnt.sUserMst = sUserMst
                    _frmBukkenEnt.txtTANTO_ID.Text = CStr(objSelectedRow.Cells(Me.colUSER_ID.Name).Value)
                    _frmBukkenEnt.lblTANTO_MEI.Text = CStr(objSelectedRow.Cells(Me.colUSER_MEI.Name).Value)
                ElseIf _frm.Name = "frmRoomEnt" Then
                    _frmRoomEnt.sUserMst = sUserMst
                    _frmRoomEnt.txtTANTO_ID.Text = CStr(objSelectedRow.Cells(Me.colUSER_ID.Name).Value)
                    _frmRoomEnt.lblTANTO_MEI.Text = CStr(objSelectedRow.Cells(Me.colUSER_MEI.Name).Value)
                ElseIf _frm.Name = "frmKeiyaku_kensaku" Then
                    _frmKeiyaku_kensaku.sUserMst = sUserMst
                    _frmKeiyaku_kensaku.txtTANTO_ID.Text = CStr(objSelectedRow.Cells(Me.colUSER_ID.Name).Value)
                    _frmKeiyaku_kensaku.lblTANTO_MEI.Text = CStr(objSelectedRow.Cells(Me.colUSER_MEI.Name).Value)
                ElseIf _frm.Name = "frmKeiyakuList" Then
                    _frmKeiyakuList.sUserMst = sUserMst
                    _frmKeiyakuList.txtTantoId.Text = CStr(objSelectedRow.Cells(Me.colUSER_ID.Name).Value)
                    _frmKeiyakuList.lblTantoMei.Text = CStr(objSelectedRow.Cells(Me.colUSER_MEI.Name).Value)
                ElseIf _frm.Name = "frmKeiyakuEnt" Then
                    _frmKeiyakuEnt.sUserMst = sUserMst
                    If _intKbn = 1 Then
                        _frmKeiyakuEnt.txtKeiyaku_tanto_id.Text = CStr(objSelectedRow.Cells(Me.colUSER_ID.Name).Value)
                        _frmKeiyakuEnt.lblKeiyaku_tanto_mei.Text = CStr(objSelectedRow.Cells(Me.colUSER_MEI.Name).Value)
                    Else
                        _frmKeiyakuEnt.txtSeikyu_tanto_id.Text = CStr(objSelectedRow.Cells(Me.colUSER_ID.Name).Value)
                        _frmKeiyakuEnt.lblSeikyu_tanto_mei.Text = CStr(objSelectedRow.Cells(Me.colUSER_MEI.Name).Value)
                    End If
                ElseIf _frm.Name = "frmKaiyakuEnt" Then
                    ' frmKaiyakuEnt and frmKazyoEnt receive only the ID and name text, not
                    ' sUserMst.
                    _frmKaiyakuEnt.txtCancel_rcpt_tanto_id.Text = CStr(objSelectedRow.Cells(Me.colUSER_ID.Name).Value)
                    _frmKaiyakuEnt.lblTantou.Text = CStr(objSelectedRow.Cells(Me.colUSER_MEI.Name).Value)
                ElseIf _frm.Name = "frmToiawaseList" Then
                    _frmToiawaseList.sUserMst = sUserMst
                    If _intKbn = 1 Then
                        _frmToiawaseList.txtRCPT_TANTO_ID.Text = CStr(objSelectedRow.Cells(Me.colUSER_ID.Name).Value)
                        _frmToiawaseList.lblUketanto.Text = CStr(objSelectedRow.Cells(Me.colUSER_MEI.Name).Value)
                    Else
                        _frmToiawaseList.txtTAIO_TANTO_ID.Text = CStr(objSelectedRow.Cells(Me.colUSER_ID.Name).Value)
                        _frmToiawaseList.lblTanto.Text = CStr(objSelectedRow.Cells(Me.colUSER_MEI.Name).Value)
                    End If
                ElseIf _frm.Name = "frmToiawaseEnt" Then
                    _frmToiawaseEnt.sUserMst = sUserMst
                    If _intKbn = 1 Then
                        _frmToiawaseEnt.txtRCPT_TANTO_ID.Text = CStr(objSelectedRow.Cells(Me.colUSER_ID.Name).Value)
                        _frmToiawaseEnt.lblUketanto.Text = CStr(objSelectedRow.Cells(Me.colUSER_MEI.Name).Value)
                    Else
                        ' For frmToiawaseEnt with _intKbn other than 1, no text is written here.
                        ' setTaioHist is called with _intKbn and _intRow after that form's
                        ' sUserMst has been set.
                        _frmToiawaseEnt.setTaioHist(_intKbn, _intRow)
                    End If
                ElseIf _frm.Name = "frmKazyoEnt" Then
                    _frmKazyoEnt.txtTANTO_ID.Text = CStr(objSelectedRow.Cells(Me.colUSER_ID.Name).Value)
                    _frmKazyoEnt.lblTANTO_MEI.Text = CStr(objSelectedRow.Cells(Me.colUSER_MEI.Name).Value)
                End If
                ' The opener is re-enabled before the close is queued, so it is usable again as
                ' soon as this handler returns.
                _frm.Enabled = True
                ' Closed once the grid's double-click has finished: Mono's grid goes on to read the mouse
                ' position from its window after this handler, and a window closed here is already gone.
                BeginInvoke(New MethodInvoker(AddressOf Close))
            ' Outside picker mode, a double-click does the same as the update button: it opens the
            ' detail form in mode 2 for the selected user.
            Case Else
                Dim cMsg As New CommonMsg

                If Me.dgvUserList.SelectedRows.Count = 1 Then
                    '選択中行をUserMst構造体に設定
                    SaveStructUserMst()
                    lblRow.Text = CStr(Me.dgvUserList.CurrentRow.Cells(0).Value)
                Else
                    cMsg.DispMsg("E0019", _strDefaultFormText, "", "", "", "", "")
                    Exit Sub
                End If

                _frmUserDetail = New frmUserDetail(Me, 2, sUserMst)
                _frmUserDetail.Owner = Me
                _frmUserDetail.Show()
                Me.Enabled = False
        End Select
    End Sub

    ''' <summary>
    ''' キー制御
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        '共通関数の呼び出し
        Dim _cmn As New Common
        ' Each keystroke in a top-level text box is passed to the shared Common handler, which
        ' decides what to do with it.
        _cmn.TextBox_KeyPress(sender, e)
    End Sub

    Private Sub dgvUserList_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvUserList.CellClick
        If Not Me.dgvUserList.CurrentRow Is Nothing Then
            ' A click records the current row's first cell, so the next refresh or sort reselects
            ' that row.
            lblRow.Text = CStr(Me.dgvUserList.CurrentRow.Cells(0).Value)
        End If
    End Sub

    Private Sub dgvUserList_Sorted(sender As Object, e As EventArgs) Handles dgvUserList.Sorted
        ' After a column sort, the remembered row is found again at its new position and made
        ' current.
        For i As Integer = 0 To Me.dgvUserList.Rows.Count - 1
            If lblRow.Text = Me.dgvUserList.Rows(i).Cells(0).Value Then
                Me.dgvUserList.CurrentCell = Me.dgvUserList(0, i)
                Exit For
            End If
        Next
        ' The marker is cleared after a sort, so a later refresh reselects nothing unless a click,
        ' update or double-click sets it again.
        lblRow.Text = "-1"
    End Sub
End Class
