' Shows a dialog, opened from frmBukkenEnt, that adds, edits or logically deletes one parking
' entry. Each entry is a T_ROOM row under a given property, and the integer passed to the
' constructor chooses the mode. Load wires change tracking and Enter-as-Tab handling, fills the
' room-class combo, runs SetIns, SetUpd or SetDel to prepare the screen, and applies operation
' permissions last. In update and delete modes GetParking reads the row and records its room
' number and UPDATETIME, which saveDataCheck and LockRoom later compare against to catch
' duplicates and concurrent edits. The execute button confirms, validates, logs start and end, and
' runs InsertSQL, UpdateSQL or DeleteSQL each in its own transaction, closing the form on success.
Imports System.Text
Imports log4net
Imports System.Reflection
Imports System.ComponentModel
''' <summary>
''' intMode holds 1 for insert, 2 for update and 3 for delete, as Load and BtnExc_Click dispatch it;
''' any other value only shows an error message and leaves the screen unprepared. _flgDirty,
''' _beforeUpdateTime and _beforeRoomNo carry state from loading to saving.
''' </summary>
Public Class frmRoomEnt_Park
    '画面モード
    Private ReadOnly intMode As Integer

    'ログ
    Dim ReadOnly _log4netLogName As String = "駐車場登録"

    '親フォーム
    Private _frmBukkenEnt As frmBukkenEnt

    ''' <summary>
    ''' Caption used as the title argument of every message and operation log entry; it starts as
    ''' the designer's Text and SetIns, SetUpd and SetDel overwrite it with a mode-specific caption.
    ''' </summary>
    Private _strDefaultFormText As String

    '物件ID
    Private _bukkenID As Integer

    '部屋ID
    Private _roomID As Integer

    '更新フラグ
    Private _flgDirty As Boolean = False

    '更新時刻
    Private _beforeUpdateTime As String

    '部屋番号
    Private _beforeRoomNo As String

    ''' <summary>
    ''' Header data of the owning property. Its BukkenID is copied into _bukkenID in the
    ''' constructor, so assigning this property later changes the displayed number and name but not
    ''' the ID used in SQL.
    ''' </summary>
    Private _sBukkenList As CommonStruct.BukkenList = New CommonStruct.BukkenList
    Public Property sBukkenList() As CommonStruct.BukkenList
        Get
            Return _sBukkenList
        End Get
        Set(ByVal value As CommonStruct.BukkenList)
            _sBukkenList = value
        End Set
    End Property
    '************************************************************************************************
    '機能:       フォームオープン処理
    '************************************************************************************************
    Public Sub New(ByVal frmOya As frmBukkenEnt, ByVal mode As Integer, Optional ByVal structBukkenList As Object = Nothing, Optional ByVal roomID As Integer = -1)
        intMode = mode
        ' A Nothing argument yields an empty default instance, while a non-Nothing argument of
        ' another type makes DirectCast throw InvalidCastException. It must be assigned before
        ' BukkenID is read below.
        _sBukkenList = If(structBukkenList Is Nothing, New CommonStruct.BukkenList, DirectCast(structBukkenList, CommonStruct.BukkenList))
        InitializeComponent()
        _frmBukkenEnt = frmOya
        ' Copied once; every filter and insert in this form uses this copy.
        _bukkenID = sBukkenList.BukkenID
        ' Defaults to -1 when the caller omits it, as in insert mode, where InsertSQL takes a new
        ' ID from the sequence instead.
        _roomID = roomID
        ' Captured after InitializeComponent so it holds the designer's caption until a mode setup
        ' replaces it.
        _strDefaultFormText = Me.Text

    End Sub

    Private Sub FrmRoomEnt_Park_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Top = 11 'ウインドウの表示位置を設定
        Me.Left = 11

        'キープレビューをTrue
        Me.KeyPreview = True 'キープレビューをTrue
        ' With KeyPreview on, the form receives key presses before the focused control, which lets
        ' the handler turn Enter into focus movement.
        AddHandler Me.KeyDown, AddressOf FrmRoomEnt_Park_KeyDown 'KeyDownイベントハンドラ追加

        'イベント設定
        SetCtrlEvent()

        '個別ログの準備
        CommonMdl.CreateCustomLog(_log4netLogName)
        '[部屋分類]を取得
        SetCmb()

        ' The combo is bound before the mode setup because Init selects index 0, which needs
        ' items. Event wiring comes first, so these programmatic changes also fire
        ' ControlsChanged.
        Dim _cmsg = New CommonMsg
        Select Case intMode
            Case 1
                SetIns()
            Case 2
                SetUpd()
            Case 3
                SetDel()
            Case Else
                ' An invalid mode shows the error but still reaches the permission check, leaving
                ' the screen blank.
                _cmsg.DispMsg("E0028", Me.Text, "処理モードが不正なため駐車場登録の起動")
        End Select

        '操作権限チェック
        SosaKengen()
    End Sub

    'イベント追加
    Private Sub SetCtrlEvent()

        ' Only the form's direct Controls collection is passed, and SetEvent does not descend into
        ' containers. Text boxes or combos nested in panels or group boxes get no key filter and
        ' no dirty tracking.
        SetEvent(Controls)

    End Sub

    'イベントを追加する際にEnumeratorを使う
    Private Sub SetEvent(Controls As Object)

        Dim ctrl As Control
        For Each ctrl In Controls

            If TypeOf ctrl Is TextBox Then
                With DirectCast(ctrl, TextBox)
                    AddHandler .KeyPress, AddressOf TextBox_KeyPress
                    ' Any text change, including those made in code by Init, SetIns or
                    ' DispParking, sets _flgDirty.
                    AddHandler .TextChanged, AddressOf ControlsChanged
                End With
            End If

            If TypeOf ctrl Is ComboBox Then
                With DirectCast(ctrl, ComboBox)
                    ' SelectedValueChanged also fires when the DataSource is bound or the
                    ' selection is set in code, so binding and loading mark the form dirty too.
                    AddHandler .SelectedValueChanged, AddressOf ControlsChanged
                End With
            End If

        Next

    End Sub

    ''' <summary>
    ''' Enter moves focus like Tab, and backward when Shift is held. The active control's ToString
    ''' text is checked for grid names so Enter keeps its normal behaviour inside a grid.
    ''' </summary>
    Private Sub FrmRoomEnt_Park_KeyDown(sender As Object, e As KeyEventArgs)
        Dim ctl As Control
        Dim ctlName As String = ""
        ctl = Me.ActiveControl
        If Not ctl Is Nothing Then
            ctlName = ctl.ToString
        End If
        'データグリッド上のキー操作の際はTabキーでのフォーカス移動は行わない
        If ctlName.Contains("DataGridView") Or ctlName.Contains("dgv") Then
        ElseIf e.KeyCode = Keys.Enter Then
            Me.ProcessTabKey(Not e.Shift)
            e.Handled = True 'KeyEventArgsの対象を捨てるのは重要らしい。他のイベントへの波及を防ぐらしい。
        End If
    End Sub

    Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs)

        '初期設定済みのイベントを追加
        Dim cmnBas = New Common()
        cmnBas.TextBox_KeyPress(sender, e)

    End Sub

    ''' <summary>
    ''' When the logged-in user lacks the permission keyed HEYA_ENT_02, every control whose name
    ''' contains btn is disabled. btnEnd is then re-enabled unconditionally so the form can always
    ''' be closed. Load calls this last so it overrides the btnExc enabling done by SetDel.
    ''' </summary>
    Private Sub SosaKengen()

        Dim Bas = New Common()

        If Not Bas.isSosakengen(sLoginInfo.LoginUserID, "HEYA_ENT_02") Then
            Dim wCon As Control
            For Each wCon In Bas.GetAllControls(Me)
                If wCon.Name.Contains("btn") Then
                    wCon.Enabled = False
                End If
            Next
        End If

        btnEnd.Enabled = True
    End Sub
    ''' <summary>
    ''' Binds the room-class rows as ID/NAME pairs, so the combo's SelectedValue is a ROOM_CLASS_ID,
    ''' which the insert and update paths write back.
    ''' </summary>
    Private Sub SetCmb()

        Dim dt As DataTable

        '[部屋分類]
        dt = Me.GetRoomClass()
        Me.cmbRoomClass.DataSource = dt
        Me.cmbRoomClass.ValueMember = "ID"
        Me.cmbRoomClass.DisplayMember = "NAME"

    End Sub

    ''' <summary>
    ''' Changedイベントで更新フラグ ONに変更する際に呼ぶ。
    ''' </summary>
    Private Sub ControlsChanged(sender As Object, e As EventArgs)

        ' Only ever set to True here. SetUpd and a committed UpdateSQL clear it, and saveDataCheck
        ' refuses to save in insert and update modes while it is False.
        Me._flgDirty = True

    End Sub

    ''' <summary>
    ''' Clears controls by name, not by type. A control whose name contains lbl or txt loses its
    ''' text. Otherwise a name containing cmb is cast to ComboBox and moved to its first item, which
    ''' throws if the combo is empty or not a ComboBox. The calling setup method catches that and
    ''' shows the message.
    ''' </summary>
    Private Sub Init()

        Dim wBas = New Common()
        For Each wControl In wBas.getAllControls(Me)
            If wControl.Name.Contains("lbl") Or wControl.Name.Contains("txt") Then
                wControl.Text = Nothing
            ElseIf wControl.Name.Contains("cmb") Then
                DirectCast(wControl, ComboBox).SelectedIndex = 0
                wControl.Controls.Clear()
            End If
        Next

    End Sub

    ''' <summary>
    ''' Prepares a blank entry screen. After a successful insert BtnExc_Click calls it again just
    ''' before closing the form.
    ''' </summary>
    Private Function SetIns() As Boolean

        Try
            Me.Text = "物件登録" & "(駐車場)" & "(登録)"
            Me._strDefaultFormText = "駐車場" & "(登録)"

            ' Init runs after the caption change and before the header fill, so the header values
            ' are not wiped.
            Init()

            '画面(見出し部)表示
            Me.txtBUKKEN_NO.Text = sBukkenList.BukkenNO.ToString
            Me.lblBukkenmei.Text = sBukkenList.BukkenMei

            'カーソル設定
            Me.txtROOM_NO.Focus()

            Return True

        Catch ex As Exception

            MessageBox.Show(ex.Message)
            ' The logger is named after the current method, so each method logs under its own
            ' name.
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Loads the existing row. If it is missing or cannot be shown, btnExc is disabled, so no
    ''' update can run without a recorded _beforeUpdateTime.
    ''' </summary>
    Private Function SetUpd() As Boolean

        Try
            Me.Text = "物件登録" & "(駐車場)" & "(更新)"
            Me._strDefaultFormText = "駐車場" & "(更新)"

            Init()

            '画面(見出し部)表示
            Me.txtBUKKEN_NO.Text = sBukkenList.BukkenNO.ToString
            Me.lblBukkenmei.Text = sBukkenList.BukkenMei

            If Not Me.GetParking() Then
                btnExc.Enabled = False
                Return False
            End If
            ' Cleared only after GetParking has filled the controls, so the changes made while
            ' loading do not count as user edits and the unchanged check in saveDataCheck can
            ' trigger.
            _flgDirty = False

            'カーソル設定
            Me.txtROOM_NO.Focus()

            Return True

        Catch ex As Exception

            MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Shows the row read-only. Every control except those whose name contains btnEnd is disabled,
    ''' and btnExc alone is re-enabled if the row was found.
    ''' </summary>
    Private Function SetDel() As Boolean

        Try
            Me.Text = "物件登録" & "(駐車場)" & "(削除)"
            Me._strDefaultFormText = "駐車場" & "(削除)"

            Init()

            '画面(見出し部)表示
            Me.txtBUKKEN_NO.Text = sBukkenList.BukkenNO.ToString
            Me.lblBukkenmei.Text = sBukkenList.BukkenMei

            ' The result is kept so the controls are disabled even when loading fails; in that
            ' case only the close button stays usable.
            Dim result As Boolean = Me.GetParking()

            Dim cmn = New Common()
            Dim ctlChild As Control
            For Each ctlChild In cmn.GetAllControls(Me)
                If Not ctlChild.Name.Contains("btnEnd") Then ctlChild.Enabled = False
            Next

            If Not result Then
                Return False
            End If
            btnExc.Enabled = True

            'カーソル設定
            Me.txtROOM_NO.Focus()

            Return True

        Catch ex As Exception

            MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' 「実行」ボタンイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BtnExc_Click(sender As Object, e As EventArgs) Handles btnExc.Click
        ' Steps run in a fixed order: confirm, validate, write the start log, write the data,
        ' handle the result, write the end log, close. Each failure before the end exits early and
        ' keeps the form open. The question code depends on the mode, and only a No answer aborts.
        Dim _cmsg = New CommonMsg

        'ログの準備
        CommonMdl.CreateCustomLog(_log4netLogName)

        ' Result code from the write methods: 0 on commit and 9 on any failure. Its default of 0
        ' is never used unmatched, because an invalid mode already exited at the confirmation
        ' step.
        Dim sql As Integer
        Dim _log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try
            Dim _msgKind As Integer
            Select Case Me.intMode
                Case 1
                    _msgKind = _cmsg.DispMsg("Q0001", Me._strDefaultFormText)
                Case 2
                    _msgKind = _cmsg.DispMsg("Q0003", Me._strDefaultFormText)
                Case 3
                    _msgKind = _cmsg.DispMsg("Q0002", Me._strDefaultFormText)
                Case Else
                    _cmsg.DispMsg("E0028", Me._strDefaultFormText, "処理モードが不正なため実行確認メッセージの表示")
                    Exit Sub
            End Select

            '「いいえ」の場合。
            If _msgKind = MsgBoxResult.No Then
                Exit Sub
            End If

            If Not saveDataCheck() Then
                Exit Sub
            End If

            '実行開始ログ出力
            If Not FuncOperationLog(CreateOperationLog(0, Me._strDefaultFormText, btnExc.Text & "処理開始")) Then
                ' The start entry must be written before any database change is attempted; without
                ' it nothing is changed.
                _cmsg.DispMsg("E0001", Me._strDefaultFormText, "操作ログ")
                Exit Sub
            End If

            Select Case Me.intMode
                Case 1
                    ' InsertSQL shows its own completion message on commit, which is why the mode
                    ' 1 branch below shows none.
                    sql = Me.InsertSQL()
                Case 2
                    sql = Me.UpdateSQL()
                Case 3
                    sql = Me.DeleteSQL()
            End Select

            '正常終了
            Select Case sql
                Case 0
                    Select Case Me.intMode
                        Case 1
                            ' Resets the screen for a new entry; the form is then closed further
                            ' down because sql is 0.
                            SetIns()
                        Case 2
                            _cmsg.DispMsg("I0100", Me._strDefaultFormText, "駐車場の更新", "物件番号：" & txtBUKKEN_NO.Text & "部屋番号：" & Me.txtROOM_NO.Text)
                            ' Reloads the row, which refreshes _beforeUpdateTime and _beforeRoomNo
                            ' from the committed data.
                            SetUpd()
                        Case 3
                            _cmsg.DispMsg("I0100", Me._strDefaultFormText, "駐車場の削除", "物件番号：" & txtBUKKEN_NO.Text & "部屋番号：" & Me.txtROOM_NO.Text)
                    End Select
                    '異常終了
                Case 9
                    ' For result 9 an error message is shown and an abnormal-end entry of kind 2
                    ' is logged; the normal end entry below is still written afterwards.
                    _cmsg.DispMsg("E0028", Me._strDefaultFormText, Me._strDefaultFormText)
                    '異常終了 操作ログ
                    If Not FuncOperationLog(CreateOperationLog(2, Me._strDefaultFormText, "異常終了：" & btnExc.Text & "処理")) Then
                        _cmsg.DispMsg("E0001", Me._strDefaultFormText, "操作ログ")
                        Exit Sub
                    End If
            End Select

            '実行終了ログ出力
            If Not FuncOperationLog(CreateOperationLog(0, Me._strDefaultFormText, btnExc.Text & "処理終了")) Then
                _cmsg.DispMsg("E0001", Me._strDefaultFormText, "操作ログ")
                Exit Sub
            End If

            ' Only a committed write closes the form; after a failure it stays open with the
            ' user's input.
            If sql = 0 Then
                BtnEnd_Click(sender, e)
            End If

        Catch ex As Exception

            MessageBox.Show(ex.Message)
            _log.Error(ex.StackTrace)

        Finally

        End Try

    End Sub

    Private Function saveDataCheck() As Boolean

        ' Insert and update require an edit and a non-blank room number. Insert always runs the
        ' duplicate check. Example: an update from P1 to P2 checks that no undeleted row of this
        ' property already has P2. An update that keeps P1 instead checks that this room ID still
        ' exists undeleted. Delete only runs the settlement check.
        Dim _cmsg = New CommonMsg
        Dim ctrlCmn = New CommonControl()
        Dim _cmn = New Common

        Try
            If Me.intMode = 1 Or Me.intMode = 2 Then
                If Not Me._flgDirty Then
                    _cmsg.DispMsg("W0101", Me._strDefaultFormText)
                    Return False
                Else
                    If String.IsNullOrWhiteSpace(Me.txtROOM_NO.Text) Then
                        _cmsg.DispMsg("E0002", Me._strDefaultFormText, "部屋番号")
                        Me.txtROOM_NO.Focus()
                        Return False
                    Else
                        If Me.intMode = 1 Or (Me.intMode = 2 And Not Me.txtROOM_NO.Text.Equals(_beforeRoomNo)) Then
                            ' Searching by number rethrows query errors, so a failure ends in this
                            ' method's Catch with E0028 rather than being taken as no duplicate.
                            If CheckRoomExist(Me.txtROOM_NO.Text, True) Then
                                _cmsg.DispMsg("E0113", Me._strDefaultFormText, Me.txtROOM_NO.Text)
                                Me.txtROOM_NO.SelectAll() : Me.txtROOM_NO.Focus()
                                Return False
                            End If
                        Else
                            ' Catches a row that was logically deleted or removed since the screen
                            ' was loaded.
                            If Not CheckRoomExist(Me._roomID) Then
                                _cmsg.DispMsg("E0022", Me._strDefaultFormText, "部屋IDの情報")
                                Me.btnEnd.Focus()
                                Return False
                            End If
                        End If
                    End If
                End If
            Else
                ' If the check query itself fails, CheckSeisanStatus has already shown its own
                ' error and returns False, so E0111 is shown after it.
                If Not CheckSeisanStatus() Then
                    _cmsg.DispMsg("E0111", Me._strDefaultFormText)
                    Me.btnEnd.Focus()
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            _cmsg.DispMsg("E0028", Me._strDefaultFormText, "入力データチェック")
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' 入力された[部屋番号]が存在するかを判定します。
    ''' </summary>
    Private Function CheckRoomExist(key As String, Optional flgNo As Boolean = False) As Boolean

        ' Returns True when at least one undeleted row of the current property matches. flgNo
        ' selects matching by ROOM_NO, with key as text, or by ROOM_ID, with key passed as an Int
        ' parameter. Errors are swallowed as False, with a message, only in ROOM_ID mode.
        Dim _cmsg = New CommonMsg
        Dim _cFormat = New CommonFormat
        Dim _log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try
            Dim strSql As New StringBuilder
            Dim dtParam As DataTable = New DataTable
            Dim dt As New DataTable
            dtParam = CreateParamDataTable()
            'SQL作成
            AddParamDataTable(dtParam, "@BUKKEN_ID", SqlDbType.Int, Me._bukkenID)
            ' Only the existence of a row matters; the selected column is never read.
            strSql.Append("SELECT a.ROOM_NO")
            strSql.Append(" FROM T_ROOM a")
            ' Logically deleted rows (DFG other than 0) are ignored, so the number of a deleted
            ' parking entry can be used again.
            strSql.Append(" WHERE a.DFG = " & 0)
            strSql.Append(" AND a.BUKKEN_ID = @BUKKEN_ID")
            If flgNo Then
                strSql.Append(" AND a.ROOM_NO = @ROOM_NO")
                AddParamDataTable(dtParam, "@ROOM_NO", SqlDbType.NVarChar, key)
            Else
                strSql.Append(" AND a.ROOM_ID = @ROOM_ID")
                AddParamDataTable(dtParam, "@ROOM_ID", SqlDbType.Int, key)
            End If
            '取得実行
            dt = GetDataTable(strSql.ToString(), dtParam)
            _log.Info(mdlCommandTextWithParameters)
            If dt.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ' Throw without an operand rethrows the same exception with its stack trace for the
            ' caller's Catch.
            If flgNo Then Throw
            _cmsg.DispMsg("E0028", Me._strDefaultFormText, "部屋番号存在チェック")
            _log.Error(ex.StackTrace)
            Return False

        Finally

        End Try

    End Function

    ''' <summary>
    ''' [請負終了チェック]契約終了の確認を行います。
    ''' </summary>
    Private Function CheckSeisanStatus() As Boolean

        ' Returns False when any contract of this room has a cancellation row whose SEISAN_STATUS
        ' is 0, which refuses the deletion. With no such row the Try completes and the final
        ' Return True is reached. A query failure also returns False, so errors block deletion as
        ' well.
        Dim _cmsg = New CommonMsg
        Dim _cFormat = New CommonFormat
        Dim _log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try
            Dim strSql As New StringBuilder
            Dim dtParam As DataTable = New DataTable
            Dim dt As New DataTable
            dtParam = CreateParamDataTable()
            'SQL作成
            strSql.Append("SELECT 1 AS NG ")
            strSql.Append(" FROM T_KEIYAKU a")
            ' The SEISAN_STATUS condition sits in the ON clause, so only cancellations with status
            ' 0 produce rows; T_ROOM is joined in comma form through the WHERE conditions.
            strSql.Append(" INNER JOIN T_KEIYAKU_CANCEL b ON a.KEIYAKU_ID = b.KEIYAKU_ID AND b.SEISAN_STATUS = 0")
            strSql.Append(" ,T_ROOM c")
            strSql.Append(" WHERE a.BUKKEN_ID = c.BUKKEN_ID")
            strSql.Append(" AND a.ROOM_ID = c.ROOM_ID")
            strSql.Append(" AND c.BUKKEN_ID = @BUKKEN_ID")
            strSql.Append(" AND c.ROOM_ID = @ROOM_ID")
            AddParamDataTable(dtParam, "@BUKKEN_ID", SqlDbType.Int, Me._bukkenID)
            AddParamDataTable(dtParam, "@ROOM_ID", SqlDbType.Int, Me._roomID)
            '取得実行
            dt = GetDataTable(strSql.ToString(), dtParam)
            _log.Info(mdlCommandTextWithParameters)
            If dt.Rows.Count > 0 Then
                Return False
            End If
        Catch ex As Exception
            _cmsg.DispMsg("E0028", Me._strDefaultFormText, "契約終了チェック")
            _log.Error(ex.StackTrace)
            Return False

        Finally

        End Try

        Return True

    End Function

    ''' <summary>
    ''' [駐車場・登録]部屋登録SQL
    ''' </summary>
    Private Function InsertSQL() As Integer

        ' Opens the shared connection, starts one transaction, takes the next seq_ROOM value as
        ' the new ROOM_ID, reads the property's owner data and inserts the row. It commits only
        ' when the insert succeeds. Returns 0 on commit and 9 otherwise, and the Finally closes
        ' the connection on every path, including the early returns.
        Dim _log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try
            Dim _cmn = New Common
            Dim _msg = New CommonMsg
            Dim createDate As DateTime = _cmn.GetDateTime()
            'コネクションオープン
            If Not ConnectionSet(Nothing) Then
                Return 9
            End If
            Dim strTimeout As String = CommonMdl.GetDBCommandTimeOutSet()
            'トランザクション開始
            Using command As New Data.SqlClient.SqlCommand()
                ' The same command, bound to this transaction, is passed to GetSeq, GetBukken and
                ' SetROOM so all three run inside it.
                Dim tran As SqlClient.SqlTransaction = Con.BeginTransaction()
                command.Connection = Con
                command.Transaction = tran
                Dim seqROOM As Decimal = Decimal.Parse(CStr(-1))
                seqROOM = GetSeq(command)
                ' GetSeq returns -1 both for an error and for an unexpected row count.
                If seqROOM = -1 Then
                    MessageBox.Show("採番取得エラー")
                    _log.Error("採番取得エラー")
                    Return 9
                End If
                'データ取得 T_BukkenからKASHINUSHI_ID,OWNER_ID　を取得
                Dim dtBukken As DataTable = GetBukken(command)
                ' An undeleted property row is required; GetBukken has already shown a message
                ' when none was found.
                If dtBukken.Rows.Count = 0 Then
                    Return 9
                End If
                '駐車場登録SQL発行
                If SetROOM(command, CInt(seqROOM), createDate, strTimeout, dtBukken.Rows(0)) Then
                    'コミット
                    tran.Commit()
                    ' Shown only after the commit, with the property and room numbers from the
                    ' screen.
                    _msg.DispMsg("I0100", Me._strDefaultFormText, "駐車場の登録", "物件番号：" & txtBUKKEN_NO.Text & "部屋番号：" & Me.txtROOM_NO.Text)
                    Return 0
                Else
                    'ロールバック
                    tran.Rollback()
                    Return 9
                End If
            End Using

        Catch ex As Exception
            _log.Error(ex.StackTrace)
            Return 9
        Finally
            ConnectionClose()
        End Try

    End Function

    ''' <summary>
    ''' Reads the next value of the SQL Server sequence seq_ROOM through the transaction's command.
    ''' A sequence value is consumed even if the transaction later rolls back, so ROOM_IDs can have
    ''' gaps. Any failure shows the message and yields -1.
    ''' </summary>
    Private Function GetSeq(command As SqlClient.SqlCommand) As Decimal
        Dim returnValue As New Decimal
        Dim strSQL As New Text.StringBuilder
        Dim seq As Decimal = Decimal.Parse(CStr(-1))

        Dim dt As DataTable
        Try
            Dim dtParam = CreateParamDataTable()
            '採番取得SQL文の作成
            strSQL.Append("SELECT NEXT VALUE FOR seq_ROOM AS SEQ")

            dt = GetDataTable(command, strSQL.ToString(), dtParam)
            If dt.Rows.Count <> 1 Then
                Return seq
            End If
            ' The Object cell is converted to a string for Decimal.Parse. InsertSQL later narrows
            ' the value with CInt, which throws OverflowException above Integer.MaxValue and so
            ' ends in its Catch with result 9.
            returnValue = Decimal.Parse(dt.Rows(0).Item("SEQ"))
            Return returnValue

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return seq
        Finally
            dt = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Builds a 21-column INSERT whose column list and VALUES list must stay aligned position by
    ''' position. Eighteen parameters come from AddParamDataTable_ROOM, and DFG, CREATEID and
    ''' CREATEDATE are added here. It returns False on an execution failure or exception, which
    ''' makes InsertSQL roll back.
    ''' </summary>
    Private Function SetROOM(command As SqlClient.SqlCommand, seq As Integer, createDate As DateTime, strTimeout As String, drBukken As DataRow) As Boolean

        Dim _log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim _msgHd As New CommonMsg

        Try
            Dim strSql As New StringBuilder
            'SQL作成
            strSql.Append("INSERT INTO T_ROOM ")
            strSql.Append("(BUKKEN_ID")
            strSql.Append(",ROOM_ID")
            strSql.Append(",ROOM_NO")
            strSql.Append(",ROOM_CLASS_ID")
            strSql.Append(",FLOOR_COUNT")
            strSql.Append(",FLOOR_PLAN_CD")
            strSql.Append(",ROOM_SIZE")
            strSql.Append(",TANTO_ID")
            strSql.Append(",KEIYAKU_CLASS_CD")
            strSql.Append(",KEIYAKU_END_DATE")
            strSql.Append(",HOSHO_GYS_ID")
            strSql.Append(",HOSHO_DETAIL")
            strSql.Append(",KASHINUSHI_ID")
            strSql.Append(",OWNER_ID")
            strSql.Append(",OWN_START_DATE")
            strSql.Append(",OWN_END_DATE")
            strSql.Append(",DFG")
            strSql.Append(",CREATEID")
            strSql.Append(",CREATEDATE")
            strSql.Append(",UPDATEID")
            strSql.Append(",UPDATETIME")
            strSql.Append(" ) VALUES ")
            strSql.Append("(@BUKKEN_ID")
            strSql.Append(",@ROOM_ID")
            strSql.Append(",@ROOM_NO")
            strSql.Append(",@ROOM_CLASS_ID")
            strSql.Append(",@FLOOR_COUNT")
            strSql.Append(",@FLOOR_PLAN_CD")
            strSql.Append(",@ROOM_SIZE")
            strSql.Append(",@TANTO_ID")
            strSql.Append(",@KEIYAKU_CLASS_CD")
            strSql.Append(",@KEIYAKU_END_DATE")
            strSql.Append(",@HOSHO_GYS_ID")
            strSql.Append(",@HOSHO_DETAIL")
            strSql.Append(",@KASHINUSHI_ID")
            strSql.Append(",@OWNER_ID")
            strSql.Append(",@OWN_START_DATE")
            strSql.Append(",@OWN_END_DATE")
            strSql.Append(",@DFG")
            strSql.Append(",@CREATEID")
            strSql.Append(",@CREATEDATE")
            strSql.Append(",@UPDATEID")
            strSql.Append(",@UPDATETIME")
            strSql.Append(" ) ")
            '共通パラメータ値設定
            Dim dtParam As DataTable = CreateParamDataTable()
            '登録固有パラメータ値設定
            AddParamDataTable_ROOM(dtParam, seq, createDate, drBukken)
            AddParamDataTable(dtParam, "@DFG", SqlDbType.SmallInt, 0)                '有効
            AddParamDataTable(dtParam, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            ' CREATEDATE and UPDATETIME receive the same timestamp, taken once in InsertSQL.
            AddParamDataTable(dtParam, "@CREATEDATE", SqlDbType.DateTime2, createDate)
            '更新実行
            If Not ExecSqlCommand(command, strSql.ToString, dtParam, strTimeout) Then
                _log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            _log.Info(mdlCommandTextWithParameters)
            Return True
        Catch ex As Exception
            _log.Error(ex.StackTrace)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Fills the parameters describing the parking row: the property ID, the sequence-generated
    ''' ROOM_ID, the typed number and selected class, and owner fields copied from the T_BUKKEN row.
    ''' The remaining columns get fixed values that do not come from the form. Any exception is
    ''' rethrown to SetROOM.
    ''' </summary>
    Private Function AddParamDataTable_ROOM(ByRef dt As DataTable, seq As Integer, createDate As DateTime, drBukken As DataRow) As Boolean

        Try
            '手動で条件に追加するFunction
            AddParamDataTable(dt, "@BUKKEN_ID", SqlDbType.Int, Me._bukkenID)
            AddParamDataTable(dt, "@ROOM_ID", SqlDbType.Int, seq)
            AddParamDataTable(dt, "@ROOM_NO", SqlDbType.NVarChar, Me.txtROOM_NO.Text)
            ' A blank selection is passed as an empty string; how an empty string becomes a
            ' SmallInt value is left to AddParamDataTable.
            AddParamDataTable(dt, "@ROOM_CLASS_ID", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(Me.cmbRoomClass.SelectedValue.ToString()), "", Me.cmbRoomClass.SelectedValue))
            AddParamDataTable(dt, "@FLOOR_COUNT", SqlDbType.SmallInt, "")
            AddParamDataTable(dt, "@FLOOR_PLAN_CD", SqlDbType.SmallInt, -1)
            AddParamDataTable(dt, "@ROOM_SIZE", SqlDbType.NVarChar, "")
            AddParamDataTable(dt, "@TANTO_ID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dt, "@KEIYAKU_CLASS_CD", SqlDbType.SmallInt, 3)
            AddParamDataTable(dt, "@KEIYAKU_END_DATE", SqlDbType.DateTime, "")
            AddParamDataTable(dt, "@HOSHO_GYS_ID", SqlDbType.Int, "")
            AddParamDataTable(dt, "@HOSHO_DETAIL", SqlDbType.VarChar, "")
            AddParamDataTable(dt, "@KASHINUSHI_ID", SqlDbType.Int, IIf(String.IsNullOrWhiteSpace(drBukken("KASHINUSHI_ID").ToString()), "", drBukken("KASHINUSHI_ID").ToString))
            AddParamDataTable(dt, "@OWNER_ID", SqlDbType.Int, IIf(String.IsNullOrWhiteSpace(drBukken("OWNER_ID").ToString()), "", drBukken("OWNER_ID").ToString))
            ' The owner dates arrive from GetBukken as yyyy/MM/dd text and are passed as text to
            ' DateTime parameters. DBNull cells become empty strings through ToString.
            AddParamDataTable(dt, "@OWN_START_DATE", SqlDbType.DateTime, IIf(String.IsNullOrWhiteSpace(drBukken("OWN_START_DATE").ToString()), "", drBukken("OWN_START_DATE").ToString))
            AddParamDataTable(dt, "@OWN_END_DATE", SqlDbType.DateTime, IIf(String.IsNullOrWhiteSpace(drBukken("OWN_END_DATE").ToString()), "", drBukken("OWN_END_DATE").ToString))
            AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)
            Return True
        Catch ex As Exception
            Throw

        End Try
    End Function

    ''' <summary>
    ''' [更新実行。
    ''' </summary>
    Private Function UpdateSQL() As Integer

        ' Locks the row, confirms it is unchanged since loading, and updates it, all in one
        ' transaction. If either step fails it rolls back and returns 9. _flgDirty is cleared only
        ' after a commit.
        Dim _log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try
            Dim _cmn = New Common
            Dim createDate As DateTime = _cmn.GetDateTime()
            'コネクションオープン
            If Not ConnectionSet(Nothing) Then
                Return 9
            End If
            Dim strTimeout As String = CommonMdl.GetDBCommandTimeOutSet()
            'トランザクション開始
            Using command As New Data.SqlClient.SqlCommand()
                Dim tran As SqlClient.SqlTransaction = Con.BeginTransaction()
                command.Connection = Con
                command.Transaction = tran

                'ロック
                Dim blnResult As Boolean = LockRoom(command)
                '駐車場更新SQL発行
                If blnResult Then blnResult = UpdRoom(command, createDate, strTimeout)
                If blnResult Then
                    'コミット
                    tran.Commit()
                    Me._flgDirty = False
                    Return 0
                Else
                    'ロールバック
                    tran.Rollback()
                    Return 9
                End If
            End Using

        Catch ex As Exception
            _log.Error(ex.StackTrace)
            Return 9
        Finally
            ConnectionClose()
        End Try

    End Function

    ''' <summary>
    ''' [部屋情報(駐車場)のロック
    ''' </summary>
    ''' 部屋情報(駐車場)をロック（更新）
    Private Function LockRoom(command As SqlClient.SqlCommand) As Boolean

        ' Reads UPDATETIME with UPDLOCK and ROWLOCK so the row stays locked against other updaters
        ' until this transaction ends. NOWAIT makes an already locked row raise an error at once;
        ' the Catch turns that into False. No DFG filter is applied here. The value, formatted as
        ' in GetParking, must equal _beforeUpdateTime, otherwise the row was saved after this form
        ' loaded it and the change is refused with E0015.
        Dim _log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim _msgHd As New CommonMsg

        Try
            Dim _cFormat = New CommonFormat
            Dim strSql As New StringBuilder
            Dim dtParam As DataTable = CreateParamDataTable()
            Dim dt As DataTable
            '部屋情報(駐車場)設定
            AddParamDataTable(dtParam, "@BUKKEN_ID", SqlDbType.Int, Me._bukkenID)
            AddParamDataTable(dtParam, "@ROOM_ID", SqlDbType.Int, Me._roomID)
            strSql.Append("SELECT UPDATETIME FROM T_ROOM WITH(UPDLOCK, ROWLOCK, NOWAIT) ")
            strSql.Append("WHERE BUKKEN_ID = @BUKKEN_ID ")
            strSql.Append("  AND ROOM_ID = @ROOM_ID ")
            '取得実行
            dt = GetDataTable(command, strSql.ToString(), dtParam)
            _log.Info(mdlCommandTextWithParameters)
            ' Zero rows means the row no longer exists for this property and room ID, so nothing
            ' is locked and the write is skipped.
            If dt.Rows.Count <> 1 Then
                _msgHd.DispMsg("E0028", Me._strDefaultFormText, "テーブルロック")
                _log.Error(_msgHd.GetMsg("E0028", "テーブルロック"))
                Return False
            End If
            If Not Me._beforeUpdateTime.Equals(_cFormat.CNGStringDateTime(CDate(dt.Rows(0)("UPDATETIME")))) Then
                _msgHd.DispMsg("E0015", Me._strDefaultFormText)
                _log.Error(_msgHd.GetMsg("E0015"))
                Return False
            End If
            Return True
        Catch ex As Exception
            _msgHd.DispMsg("E0028", Me._strDefaultFormText, "部屋情報(駐車場)のロック")
            _log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Only ROOM_NO, ROOM_CLASS_ID and the update stamp change. The WHERE clause uses the IDs fixed
    ''' in the constructor, not the room number, so a renamed room is still the same row. Any
    ''' exception shows a message and returns False, which makes the caller roll back.
    ''' </summary>
    Private Function UpdRoom(command As SqlClient.SqlCommand, createDate As DateTime, strTimeout As String) As Boolean

        Dim _log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim _msgHd As New CommonMsg

        Try
            Dim strSql As New StringBuilder
            'SQL作成
            strSql.Append("UPDATE T_ROOM SET ")
            strSql.Append("ROOM_NO = @ROOM_NO")
            strSql.Append(",ROOM_CLASS_ID = @ROOM_CLASS_ID")
            strSql.Append(",UPDATEID = @UPDATEID")
            strSql.Append(",UPDATETIME = @UPDATETIME")
            strSql.Append(" WHERE BUKKEN_ID = @BUKKEN_ID ")
            strSql.Append("   AND ROOM_ID = @ROOM_ID ")
            '共通パラメータ値設定
            Dim dtParam As DataTable = CreateParamDataTable()
            '更新固有パラメータ値設定
            AddParamDataTable(dtParam, "@BUKKEN_ID", SqlDbType.Int, Me._bukkenID)
            AddParamDataTable(dtParam, "@ROOM_ID", SqlDbType.Int, Me._roomID)
            AddParamDataTable(dtParam, "@ROOM_NO", SqlDbType.NVarChar, Me.txtROOM_NO.Text)
            ' With nothing selected in cmbRoomClass an empty value is passed.
            AddParamDataTable(dtParam, "@ROOM_CLASS_ID", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(Convert.ToString(Me.cmbRoomClass.SelectedValue)), "", Me.cmbRoomClass.SelectedValue))
            AddParamDataTable(dtParam, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dtParam, "@UPDATETIME", SqlDbType.DateTime2, createDate)
            '更新実行
            If Not ExecSqlCommand(command, strSql.ToString, dtParam, strTimeout) Then
                _log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            _log.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            _msgHd.DispMsg("E0028", Me._strDefaultFormText, "部屋情報(駐車場)の更新")
            _log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' [削除実行。
    ''' </summary>
    Private Function DeleteSQL() As Integer

        ' Follows the same lock-then-write sequence as UpdateSQL, with DelRoom as the write;
        ' _flgDirty is left as is because the form closes after success.
        Dim _log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try
            Dim _cmn = New Common
            Dim createDate As DateTime = _cmn.GetDateTime()
            'コネクションオープン
            If Not ConnectionSet(Nothing) Then
                Return 9
            End If
            Dim strTimeout As String = CommonMdl.GetDBCommandTimeOutSet()
            'トランザクション開始
            Using command As New Data.SqlClient.SqlCommand()
                Dim tran As SqlClient.SqlTransaction = Con.BeginTransaction()
                command.Connection = Con
                command.Transaction = tran

                'ロック
                Dim blnResult As Boolean = LockRoom(command)
                '駐車場削除SQL発行
                If blnResult Then blnResult = DelRoom(command, createDate, strTimeout)
                If blnResult Then
                    'コミット
                    tran.Commit()
                    Return 0
                Else
                    'ロールバック
                    tran.Rollback()
                    Return 9
                End If
            End Using

        Catch ex As Exception
            _log.Error(ex.StackTrace)
            Return 9
        Finally
            ConnectionClose()
        End Try

    End Function

    ''' <summary>
    ''' Deletion is logical: DFG is set to 1 and the row stays. Lookups here that filter on DFG = 0
    ''' then no longer see it, and its room number can be used again.
    ''' </summary>
    Private Function DelRoom(command As SqlClient.SqlCommand, createDate As DateTime, strTimeout As String) As Boolean

        Dim _log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim _msgHd As New CommonMsg

        Try
            Dim strSql As New StringBuilder
            'SQL作成
            strSql.Append("UPDATE T_ROOM SET ")
            strSql.Append("DFG = " & 1)
            strSql.Append(",UPDATEID = @UPDATEID")
            strSql.Append(",UPDATETIME = @UPDATETIME")
            strSql.Append(" WHERE BUKKEN_ID = @BUKKEN_ID ")
            strSql.Append("   AND ROOM_ID = @ROOM_ID ")
            '共通パラメータ値設定
            Dim dtParam As DataTable = CreateParamDataTable()
            '更新固有パラメータ値設定
            AddParamDataTable(dtParam, "@BUKKEN_ID", SqlDbType.Int, Me._bukkenID)
            AddParamDataTable(dtParam, "@ROOM_ID", SqlDbType.Int, Me._roomID)
            AddParamDataTable(dtParam, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dtParam, "@UPDATETIME", SqlDbType.DateTime2, createDate)
            '更新実行
            If Not ExecSqlCommand(command, strSql.ToString, dtParam, strTimeout) Then
                _log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            _log.Info(mdlCommandTextWithParameters)
            Return True
        Catch ex As Exception
            _msgHd.DispMsg("E0028", Me._strDefaultFormText, "部屋情報(駐車場)の削除")
            _log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

#Region " データテーブル取得処理 "
    ''' <summary>
    ''' Returns the undeleted room classes of kind 3 ordered by ID, aliased to ID and NAME for the
    ''' combo binding. It has no error handling of its own, so a query failure propagates out of the
    ''' Load handler.
    ''' </summary>
    Private Function GetRoomClass() As DataTable

        Dim dt As New DataTable

        Dim strSql As New StringBuilder
        strSql.Append("SELECT a.ROOM_CLASS_ID AS ID, a.ROOM_CLASS_MEI AS NAME")
        strSql.Append(" FROM M_ROOM_CLASS a")
        strSql.Append(" WHERE a.ROOM_CLASS_KIND = @ROOM_CLASS_KIND")
        strSql.Append(" AND a.DFG =  " & 0)
        strSql.Append(" ORDER BY a.ROOM_CLASS_ID ")
        Dim dtParam As DataTable = CreateParamDataTable()
        AddParamDataTable(dtParam, "@ROOM_CLASS_KIND", SqlDbType.SmallInt, 3)
        '取得実行
        dt = GetDataTable(strSql.ToString(), dtParam)

        GetRoomClass = dt

    End Function

    ''' <summary>
    ''' Reads the owner fields of the undeleted property row inside the insert transaction; SQL
    ''' Server's FORMAT turns the dates into yyyy/MM/dd text. With no row or on error it shows a
    ''' message and returns the table as it stands, which is empty when the query did not complete.
    ''' InsertSQL treats zero rows as failure.
    ''' </summary>
    Private Function GetBukken(command As SqlClient.SqlCommand) As DataTable

        Dim returnValue As DataTable
        Dim _msg As New CommonMsg
        Dim _cFormat = New CommonFormat
        Dim _log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim dt As New DataTable

        Try
            Dim strSql As New StringBuilder
            Dim dtParam As New DataTable
            strSql.Append("SELECT a.KASHINUSHI_ID, a.OWNER_ID, FORMAT(a.OWN_START_DATE, 'yyyy/MM/dd') AS OWN_START_DATE, FORMAT(a.OWN_END_DATE, 'yyyy/MM/dd') AS OWN_END_DATE")
            strSql.Append(" FROM T_BUKKEN a")
            strSql.Append(" WHERE a.BUKKEN_ID = @BUKKEN_ID")
            strSql.Append("   AND a.DFG = " & 0)
            dtParam = CreateParamDataTable()
            AddParamDataTable(dtParam, "@BUKKEN_ID", SqlDbType.Int, Me._bukkenID)
            '取得実行
            dt = GetDataTable(command, strSql.ToString(), dtParam)
            _log.Info(mdlCommandTextWithParameters)
            '取得件数0件時メッセージ
            If dt.Rows.Count = 0 Then
                _msg.DispMsg("E0022", Me._strDefaultFormText, "物件情報")
            End If
            returnValue = dt
        Catch ex As Exception
            _msg.DispMsg("E0028", Me._strDefaultFormText, "物件情報の取得")
            _log.Error(ex.StackTrace)
            returnValue = dt
        End Try

        Return returnValue

    End Function

    ''' <summary>
    ''' Reads the undeleted row by property and room ID and shows it through DispParking. Only when
    ''' display succeeds does it store the formatted UPDATETIME that LockRoom later compares. A
    ''' missing row or any error returns False, and SetUpd and SetDel then keep btnExc disabled.
    ''' </summary>
    Private Function GetParking() As Boolean

        Dim _msg = New CommonMsg
        Dim _log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try
            Dim _cFormat = New CommonFormat
            Dim strSql As New Text.StringBuilder
            Dim dt As New DataTable

            'SQL作成
            strSql.Append("SELECT a.ROOM_NO, a.ROOM_CLASS_ID, a.UPDATETIME")
            strSql.Append(" FROM T_ROOM a")
            strSql.Append(" WHERE a.BUKKEN_ID = @BUKKEN_ID")
            strSql.Append(" AND a.ROOM_ID = @ROOM_ID")
            strSql.Append(" AND a.DFG = " & 0)
            Dim dtParam As DataTable = CreateParamDataTable()
            AddParamDataTable(dtParam, "@BUKKEN_ID", SqlDbType.Int, Me._bukkenID)
            AddParamDataTable(dtParam, "@ROOM_ID", SqlDbType.Int, Me._roomID)
            '取得実行
            dt = GetDataTable(strSql.ToString(), dtParam)
            _log.Info(mdlCommandTextWithParameters)
            If dt.Rows.Count = 0 Then
                _msg.DispMsg("E0022", Me._strDefaultFormText, "駐車場情報")
                Return False
            End If
            If Not Me.DispParking(dt.Rows(0)) Then
                _msg.DispMsg("E0028", Me._strDefaultFormText, "駐車場情報の表示")
                Return False
            Else
                Me._beforeUpdateTime = _cFormat.CNGStringDateTime(CDate(dt.Rows(0)("UPDATETIME")))
            End If

            Return True

        Catch ex As Exception
            _msg.DispMsg("E0028", Me._strDefaultFormText, "部屋情報(駐車場)の取得")
            _log.Error(ex.StackTrace)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Fills the number and class from the row and records the loaded number in _beforeRoomNo,
    ''' which saveDataCheck uses to tell a renamed room from an unchanged one. A null ROOM_CLASS_ID
    ''' becomes an empty string, since DBNull.ToString is empty. A DBNull ROOM_NO makes the first
    ''' assignment throw, which is logged and returned as False.
    ''' </summary>
    Private Function DispParking(dr As DataRow) As Boolean

        Try

            Me.txtROOM_NO.Text = dr("ROOM_NO")
            Me.cmbRoomClass.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr("ROOM_CLASS_ID").ToString()), "", dr("ROOM_CLASS_ID"))
            Me._beforeRoomNo = dr("ROOM_NO").ToString()

            Return True

        Catch ex As Exception

            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return False

        End Try

    End Function

#End Region
    ''' <summary>
    ''' Runs when the form is disposed. It re-enables the parent, lets it refresh through
    ''' ExcParking_Validated, and sets the parent's lblRow text to -1, converted implicitly to the
    ''' string -1.
    ''' </summary>
    Private Sub Frm_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed

        Me._frmBukkenEnt.Enabled = True
        Me._frmBukkenEnt.ExcParking_Validated(sender, e)
        Me._frmBukkenEnt.lblRow.Text = -1

    End Sub

    ''' <summary>
    ''' Also called by BtnExc_Click after a committed write, to close the form.
    ''' </summary>
    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click

        Me.Close()

    End Sub

End Class
