Imports System.ComponentModel
Imports System.Data.SqlClient
Imports log4net

''' <summary>
''' 問い合わせ入力（登録・更新・削除）。問い合わせ一覧(frmToiawaseList)から開かれる。
''' T_INQUIRY に問い合わせ1件、T_INQUIRY_TAIO_HIST にその対応履歴を保存する。
''' </summary>
Public Class frmToiawaseEnt

    ''' <summary>
    ''' Fixed for the life of the form. The Load handler uses it to choose which Set method prepares
    ''' the screen, and BtnExc_Click uses it to choose the confirmation message and which of
    ''' InsertSQL, UpdateSQL or DeleteSQL runs. Any value outside 1 to 3 shows E0028 in both places.
    ''' </summary>
    Private ReadOnly intMode As Integer ' 1:登録 2:更新 3:削除
    ''' <summary>
    ''' Passed to CreateCustomLog when the form loads.
    ''' </summary>
    Private ReadOnly _log4netLogName As String = "問い合わせ入力"

    ''' <summary>
    ''' Starts as the designer's caption in the constructor. SetIns, SetUpd and SetDel then
    ''' overwrite it with the mode-specific title, which most message boxes on this form use as
    ''' their caption.
    ''' </summary>
    Private _strDefaultFormText As String
    Private _frmToiawaseList As frmToiawaseList ' 親フォーム
    ''' <summary>
    ''' In update and delete mode this is the number passed in by the list and used by every query.
    ''' In insert mode it starts at -1. GetNewInquiryNo overwrites it inside the insert transaction
    ''' before any row is written. After that the history rows and the list's lblRow both take it
    ''' from here.
    ''' </summary>
    Private _INQUIRY_NO As Integer ' 更新・削除の対象の問合せ番号（登録時は採番した番号）
    ''' <summary>
    ''' ControlsChanged and dgvTaioHist_UserDeletingRow set this flag. SetUpd clears it after
    ''' loading and UpdateSQL clears it after a commit. In insert and update mode, SaveDataCheck
    ''' stops with W0101 while it is False.
    ''' </summary>
    Private _flgDirty As Boolean = False ' データが変更されたか
    ''' <summary>
    ''' Filled only by GetToiawase, as text with seven fractional-second digits. LockToiawase
    ''' formats the stored value the same way, so a plain string comparison detects any change down
    ''' to the column's full precision. It stays Nothing in insert mode, where LockToiawase is never
    ''' called.
    ''' </summary>
    Private _beforeUpdateTime As String ' 排他チェック用（読込時の UPDATETIME）
    ''' <summary>
    ''' The property number that the current room number belongs to. ctlRoomNo compares it with
    ''' txtBUKKEN_NO to decide whether the room number must be cleared, so callers update it after
    ''' or before ctlRoomNo depending on whether the room should survive.
    ''' </summary>
    Private _beforeBukkenNo As String = ""

    ''' <summary>
    ''' Backing field for sUserMst. setTaioHist reads UserID and UserMei from it.
    ''' </summary>
    Private _sUserMst As CommonStruct.UserMst = Nothing
    ''' <summary>
    ''' Backing field for sYanushiMst.
    ''' </summary>
    Private _sYanushiMst As CommonStruct.YanushiMst = Nothing

    '---------------------------------------------------------------------------
    ' Public Sub New
    ' 機能    : コンストラクタ
    ' 引数    : frmOya 問い合わせ一覧 / mode 1:登録 2:更新 3:削除 / targetNo 問合せ番号（登録時 -1）
    '---------------------------------------------------------------------------
    Public Sub New(frmOya As frmToiawaseList, mode As Integer, Optional targetNo As Integer = -1)

        ' ReadOnly fields can be assigned only in a constructor, so the mode cannot change after
        ' this point.
        Me.intMode = mode

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _frmToiawaseList = frmOya
        ' Stays -1 in insert mode until GetNewInquiryNo assigns the real number.
        _INQUIRY_NO = targetNo
        ' Keeps the designer caption as a fallback title until one of the Set methods replaces it.
        _strDefaultFormText = MyBase.Text
    End Sub

    ''' <summary>
    ''' ユーザ検索(frmUser)で選択されたユーザ
    ''' </summary>
    Public Property sUserMst As CommonStruct.UserMst
        Get
            Return _sUserMst
        End Get
        Set(ByVal Value As CommonStruct.UserMst)
            ' Must hold the chosen user before setTaioHist is called, because setTaioHist reads it
            ' without checking.
            _sUserMst = Value
        End Set
    End Property

    ''' <summary>
    ''' 家主検索(frmYanushiList)で選択された家主
    ''' </summary>
    Public Property sYanushiMst As CommonStruct.YanushiMst
        Get
            Return _sYanushiMst
        End Get
        Set(ByVal Value As CommonStruct.YanushiMst)
            _sYanushiMst = Value
        End Set
    End Property

    '---------------------------------------------------------------------------
    ' Private Sub frmToiawaseEnt_Load
    ' 機能    : フォームロード時
    '---------------------------------------------------------------------------
    Private Sub frmToiawaseEnt_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'キープレビュー設定
        Me.KeyPreview = True
        ' With KeyPreview on, this form-level handler sees Enter before the focused control does,
        ' which lets Enter work as a Tab key across the form.
        AddHandler MyBase.KeyDown, AddressOf FrmToiawaseEnt_KeyDown

        ' コントロールのイベント登録
        Call SetCtrlEvent()

        ' Used only to report an invalid mode below.
        Dim msgClass As New CommonMsg
        ' Prepares the custom log named by _log4netLogName before any of the loading steps write
        ' to a logger.
        CreateCustomLog(_log4netLogName)

        'コンボボックス
        Call SetCmb()

        ' The Boolean returned by SetIns, SetUpd and SetDel is ignored here. If loading fails, the
        ' form still opens with whatever was filled in.
        Select Case intMode
            Case 1      '登録モード
                SetIns()
            Case 2      '更新モード
                SetUpd()
            Case 3      '削除モード
                SetDel()
            Case Else
                ' The form is still shown after this message. BtnExc_Click rejects the same
                ' invalid mode again when the user presses the button.
                msgClass.DispMsg("E0028", Me.Text, "処理モードが不正なため問い合わせ入力の起動", "", "", "", "")
        End Select

        ' Clears the highlight that the grid puts on its first row after rows are added, so no
        ' history row looks selected on open.
        dgvTaioHist.ClearSelection()
    End Sub

    ''' <summary>
    ''' テキストボックスの入力制限と、変更フラグのイベントを登録する
    ''' </summary>
    Private Sub SetCtrlEvent()
        ' Me.Controls holds only the form's direct children. Inputs placed inside a panel or group
        ' box get neither the key filters nor the change flag from this loop, unlike Init, which
        ' walks every control through GetAllControls.
        For Each ctl As Control In Me.Controls
            If TypeOf ctl Is TextBox Then
                ' 数値入力ボックス（ImeMode が Disable）は数値のみ
                If CType(ctl, TextBox).ImeMode = ImeMode.Disable Then
                    ' ImeMode.Disable is used as the marker for numeric-only boxes. Changing a
                    ' box's ImeMode in the designer also changes which key filter it gets.
                    AddHandler ctl.KeyPress, AddressOf NumericText_KeyPress
                Else
                    AddHandler ctl.KeyPress, AddressOf TextBox_KeyPress
                End If
                ' Any text change marks the record as changed, including changes made by the
                ' form's own loading code. This is why SetUpd clears the flag after loading.
                AddHandler ctl.TextChanged, AddressOf ControlsChanged
            ElseIf TypeOf ctl Is ComboBox Then
                AddHandler CType(ctl, ComboBox).SelectedValueChanged, AddressOf ControlsChanged
            ElseIf TypeOf ctl Is NullableDateTimePicker2 Then
                ' Date pickers raise both events, and both are routed to the same flag handler.
                AddHandler CType(ctl, NullableDateTimePicker2).ValueChanged, AddressOf ControlsChanged
                ' TextChanged is hooked as well as ValueChanged.
                AddHandler ctl.TextChanged, AddressOf ControlsChanged
            End If
        Next
        ' The grid is none of the three control types above, so its cell edits are hooked
        ' separately. Deleted rows raise no CellValueChanged and are handled in
        ' dgvTaioHist_UserDeletingRow.
        AddHandler dgvTaioHist.CellValueChanged, AddressOf ControlsChanged
    End Sub

    ''' <summary>
    ''' Enter で次のコントロールへ、Shift+Enter で前のコントロールへ移動する（グリッド内は除く）
    ''' </summary>
    Private Sub FrmToiawaseEnt_KeyDown(sender As Object, e As KeyEventArgs)
        ' ActiveControl can be Nothing when no control has focus, so the name defaults to an empty
        ' string and the check below falls through to the Enter handling.
        Dim ctl = Me.ActiveControl
        Dim ComponentName = ""
        If ctl IsNot Nothing Then
            ComponentName = ctl.ToString
        End If
        ' The empty branch leaves Enter alone inside the grid, so the grid keeps its own Enter
        ' behaviour of moving to the next row.
        If ComponentName.Contains("DataGridView") Or ComponentName.Contains("dgv") Then

        Else
            If e.KeyCode = Keys.Enter Then
                ' Passing Not e.Shift moves forward for plain Enter and backward for Shift+Enter.
                Me.ProcessTabKey(Not e.Shift)
                'ハンドラは入力した文字を入力しない
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim cmn As New Common
        ' A new Common instance is created on each key press, and the actual filtering rule lives
        ' in Common.TextBox_KeyPress.
        cmn.TextBox_KeyPress(sender, e)
    End Sub

    Private Sub NumericText_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim cmn As New Common
        ' Same pattern as TextBox_KeyPress, but delegates to the numeric-only filter.
        cmn.NumericText_KeyPress(sender, e)
    End Sub

    Private Sub ControlsChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The flag is never turned off here; only SetUpd and a successful UpdateSQL reset it.
        _flgDirty = True ' レコードを変更したフラグをON
    End Sub

    Private Sub SetCmb()
        ' Must run before Init, which selects index 0 of every control whose name contains "cmb".
        ' Filling the combos here also raises SelectedValueChanged through the handlers that
        ' SetCtrlEvent registered just before.
        Common.SetComboBox.SetCmbKbn(cmbINQUIRY_STATUS, True, intKbnKind_InquiryStatus, 0) 'ステータス
        Common.SetComboBox.SetCmbKbn(cmbCLASS, True, intKbnKind_InquiryClass, 0) '分類
    End Sub

    '---------------------------------------------------------------------------
    ' Private Function SetIns
    ' 機能    : 新規登録に必要な設定と画面項目の初期化を行う
    '---------------------------------------------------------------------------
    Private Function SetIns() As Boolean
        ' Called from Load in insert mode. Any exception is shown and logged, and False is
        ' returned.
        Try
            Me.Text = "問い合わせ入力(登録)"
            ' Also stored in the field so that message boxes raised later use the insert-mode
            ' title.
            _strDefaultFormText = "問い合わせ入力(登録)"

            '初期化
            Init()

            ' 受付日時は現在日時（分まで）、受付担当者はログインユーザを初期値とする
            Dim dtmNowTime As DateTime = Now
            ' Seconds are dropped: a current time of 14:35:47 becomes 14:35:00.
            ' AddParamDataTable_Toiawase truncates the same way when saving.
            txtRCPT_DATE.Value = New DateTime(dtmNowTime.Year, dtmNowTime.Month, dtmNowTime.Day, dtmNowTime.Hour, dtmNowTime.Minute, 0)
            ' The receipt staff defaults to the logged-in user, and the name label is filled
            ' directly so no lookup is needed.
            txtRCPT_TANTO_ID.Text = sLoginInfo.LoginUserID
            lblUketanto.Text = sLoginInfo.LoginUserMei

            ' Puts the cursor on the first required field, the status.
            cmbINQUIRY_STATUS.Focus()
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' Log.txtへのエラー書き込み
            Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
            Log.Error(ex.StackTrace)

            ' Tells the caller the screen could not be prepared, although Load does not check this
            ' value.
            Return False
        End Try
    End Function

    '---------------------------------------------------------------------------
    ' Private Function SetUpd
    ' 機能    : 更新に必要な設定と画面項目の設定を行う
    '---------------------------------------------------------------------------
    Private Function SetUpd() As Boolean
        Try
            Me.Text = "問い合わせ入力(更新)"
            _strDefaultFormText = "問い合わせ入力(更新)"

            ' Carries the result of each loading step so that a later step runs only if the
            ' earlier ones succeeded.
            Dim blnRtn As Boolean

            '初期化
            Init()

            ' GetToiawase shows its own message when the inquiry is missing or cannot be read, so
            ' nothing more is shown here.
            blnRtn = GetToiawase()

            If blnRtn Then
                ' The history is read only when the inquiry itself loaded.
                blnRtn = GetTaioHist()
            End If

            If blnRtn Then
                '初期表示したら、その情報が更新元の情報になるのでdirtyフラグをリセット
                _flgDirty = False
            Else
                ' Leaves the method without resetting the flag or moving focus. The form stays
                ' open with whatever was displayed before the failure.
                Return blnRtn
            End If

            cmbINQUIRY_STATUS.Focus()

            ' Reached only when both the inquiry and its history loaded.
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' Log.txtへのエラー書き込み
            Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
            Log.Error(ex.StackTrace)

            Return False
        End Try
    End Function

    '---------------------------------------------------------------------------
    ' Private Function SetDel
    ' 機能    : 削除に必要な設定と画面項目の設定を行う
    '---------------------------------------------------------------------------
    Private Function SetDel() As Boolean
        Try
            Me.Text = "問い合わせ入力(削除)"
            _strDefaultFormText = "問い合わせ入力(削除)"

            Dim blnRtn As Boolean
            ' Used only to enumerate every control on the form when locking the screen below.
            Dim cmn As New Common

            '初期化
            Init()

            ' The history is loaded only if this succeeds.
            blnRtn = GetToiawase()

            If blnRtn Then
                ' The history result is ignored, so a failed history read still leaves the screen
                ' in delete mode.
                Call GetTaioHist()
            End If

            ' 取得した値はすべて表示のみ
            For Each ctl As Control In cmn.GetAllControls(Me)
                ' Every control whose name does not contain btnExc or btnEnd is disabled,
                ' including the grid and the search buttons, so only Execute and Close stay
                ' usable. The loop runs and True is returned even when the inquiry could not be
                ' loaded.
                If ctl.Name.Contains("btnExc") = False _
                    AndAlso ctl.Name.Contains("btnEnd") = False Then
                    ctl.Enabled = False
                End If
            Next

            ' Focus goes to Execute, the only action left in delete mode.
            btnExc.Focus()

            ' Always returned when no exception occurs, whatever GetToiawase returned.
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' Log.txtへのエラー書き込み
            Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
            Log.Error(ex.StackTrace)

            Return False
        End Try
    End Function

    '---------------------------------------------------------------------------
    ' Private Sub Init
    ' 機能    : 画面項目の状態を初期値に設定する
    '---------------------------------------------------------------------------
    Private Sub Init()
        ' GetAllControls reaches nested controls, unlike the Me.Controls loop in SetCtrlEvent.
        Dim cmn As New Common
        For Each ctl As Control In cmn.GetAllControls(Me)
            ' The type check must come before the name checks, because date pickers such as
            ' txtRCPT_DATE also contain "txt" in their names and would otherwise get only their
            ' Text cleared.
            If TypeOf ctl Is NullableDateTimePicker2 Then
                CType(ctl, NullableDateTimePicker2).Value = Nothing
            ElseIf ctl.Name.Contains("txt") Then
                ' Text boxes are emptied. With the change handlers already attached, this can set
                ' the change flag.
                ctl.Text = Nothing
            ElseIf ctl.Name.Contains("cmb") Then
                ' SetCmb の後に呼ぶこと（先頭は空白行）
                CType(ctl, ComboBox).SelectedIndex = 0
            ElseIf ctl.Name.Contains("lbl") Then
                ' Labels that show looked-up names and IDs, such as lblBUKKEN_ID and lblROOM_ID,
                ' are emptied here, so saved IDs start blank.
                ctl.Text = Nothing
            ElseIf ctl.Name.Contains("dgv") Then
                ' Removes every history row. The grid's new-row placeholder remains.
                CType(ctl, DataGridView).Rows.Clear()
            End If
        Next

        ' Reset before ctlRoomNo so it starts with no remembered property.
        _beforeBukkenNo = ""
        ' Hides any room list that btnLst_Click may have left open.
        lstROOM_NO.Visible = False
        ' After the clearing above the property number is blank, so this disables the room input
        ' and clears the room fields.
        Call ctlRoomNo()

    End Sub

    '---------------------------------------------------------------------------
    ' Private Function GetToiawase
    ' 機能    : 登録されている問い合わせの情報を取得して表示する
    ' 返り値  : True 正常 / False 対象なし・エラー
    '---------------------------------------------------------------------------
    Private Function GetToiawase() As Boolean
        ' Used for both the not-found message and the error message.
        Dim msgClass As New CommonMsg
        Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Try
            Dim sSql As New System.Text.StringBuilder
            Dim dt As DataTable
            Dim dtToiawase As DataTable

            ' The names come from M_USER and the other master tables through LEFT JOINs, so an
            ' inquiry whose referenced master rows are missing still loads, with those names left
            ' empty.
            sSql.Append("SELECT a.INQUIRY_NO, a.INQUIRY_STATUS, a.CLASS, a.RCPT_DATE, a.RCPT_TANTO_ID, u.USER_MEI AS RCPT_TANTO_MEI")
            sSql.Append(", a.KIGEN, a.RENRAKUSHA_MEI, a.RENRAKUSAKI")
            sSql.Append(", a.BUKKEN_ID, b.BUKKEN_NO, b.BUKKEN_MEI, a.ROOM_ID, r.ROOM_NO")
            sSql.Append(", a.KYS_ID, k.KYS_MEI, a.OWNER_ID, o.OWNER_MEI, a.KEIYAKU_ID, a.INQUIRY_NAIYO")
            ' UPDATETIME is returned as text with seven fractional digits, for the exact string
            ' comparison in LockToiawase.
            sSql.Append(", FORMAT(a.UPDATETIME, 'yyyyMMddHHmmssfffffff') AS UPDATETIME")
            sSql.Append(" FROM T_INQUIRY a")
            sSql.Append(" LEFT JOIN M_USER u ON a.RCPT_TANTO_ID = u.USER_ID")
            sSql.Append(" LEFT JOIN T_BUKKEN b ON a.BUKKEN_ID = b.BUKKEN_ID")
            ' The room is matched on both room ID and property ID, so a room ID that does not
            ' belong to the saved property gives an empty room number.
            sSql.Append(" LEFT JOIN T_ROOM r ON a.ROOM_ID = r.ROOM_ID AND a.BUKKEN_ID = r.BUKKEN_ID")
            sSql.Append(" LEFT JOIN M_KYS k ON a.KYS_ID = k.KYS_ID")
            sSql.Append(" LEFT JOIN M_OWNER o ON a.OWNER_ID = o.OWNER_ID")
            sSql.Append(" WHERE a.INQUIRY_NO = @INQUIRY_NO")
            ' Inquiries soft-deleted by DeleteSQL (DFG = 1) are treated as not found.
            sSql.Append(" AND a.DFG = 0")

            dt = CreateParamDataTable()
            ' _INQUIRY_NO is the number passed in by the list.
            AddParamDataTable(dt, "@INQUIRY_NO", SqlDbType.Int, _INQUIRY_NO)

            dtToiawase = GetDataTable(sSql.ToString, dt)
            ' The SQL text with its parameters is logged on every read.
            Log.Info(mdlCommandTextWithParameters)

            ' Zero rows means the number does not exist or has been soft-deleted.
            If dtToiawase.Rows.Count = 0 Then
                msgClass.DispMsg("E0022", _strDefaultFormText, "問い合わせ情報", "", "", "", "")
                Return False
            End If

            ' データが存在した時は項目にデータをセットする
            If Not DispToiawase(dtToiawase.Rows(0)) Then
                ' DispToiawase only logs its exception, so the user message for a display failure
                ' is shown here.
                msgClass.DispMsg("E0028", _strDefaultFormText, "問い合わせ情報の表示", "", "", "", "")
                Return False
            End If
            ' 排他チェック用に読込時の更新日時を保持する
            _beforeUpdateTime = dtToiawase.Rows(0)("UPDATETIME").ToString

            ' At this point the screen shows the row and _beforeUpdateTime holds its timestamp.
            Return True
        Catch ex As Exception
            ' Covers query failures. The stack trace goes to the log.
            msgClass.DispMsg("E0028", _strDefaultFormText, "問い合わせ情報の取得", "", "", "", "")
            Log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    '---------------------------------------------------------------------------
    ' Private Function DispToiawase
    ' 機能    : 問い合わせ情報を表示する
    '---------------------------------------------------------------------------
    Private Function DispToiawase(ByVal dr As DataRow) As Boolean
        Try
            lblINQUIRY_NO.Text = dr.Item("INQUIRY_NO").ToString
            ' For a blank status the combo is set to "". Otherwise it is set to the stored value,
            ' which must match one of the combo's values to show.
            cmbINQUIRY_STATUS.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr.Item("INQUIRY_STATUS").ToString), "", dr.Item("INQUIRY_STATUS"))
            ' Same rule as the status combo, applied to the category.
            cmbCLASS.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr.Item("CLASS").ToString), "", dr.Item("CLASS"))
            ' The date pickers accept Nothing, so a NULL receipt date shows as an empty picker.
            If IsDBNull(dr.Item("RCPT_DATE")) Then
                txtRCPT_DATE.Value = Nothing
            Else
                ' CDate converts the stored value to a date before it is placed in the picker.
                txtRCPT_DATE.Value = CDate(dr.Item("RCPT_DATE"))
            End If
            ' ToString turns DBNull into an empty string, so missing IDs and names show as blank.
            txtRCPT_TANTO_ID.Text = dr.Item("RCPT_TANTO_ID").ToString
            ' The name comes from the M_USER join, so an ID with no matching user shows a blank
            ' name.
            lblUketanto.Text = dr.Item("RCPT_TANTO_MEI").ToString
            ' A NULL deadline leaves the picker empty. SaveDataCheck does not require this field.
            If IsDBNull(dr.Item("KIGEN")) Then
                txtKIGEN.Value = Nothing
            Else
                txtKIGEN.Value = CDate(dr.Item("KIGEN"))
            End If
            txtRENRAKUSHA_MEI.Text = dr.Item("RENRAKUSHA_MEI").ToString
            txtRENRAKUSAKI.Text = dr.Item("RENRAKUSAKI").ToString
            ' BUKKEN_NO comes from the T_BUKKEN join. If that row is missing, the box is blank and
            ' ctlRoomNo disables the room input.
            txtBUKKEN_NO.Text = dr.Item("BUKKEN_NO").ToString
            lblBUKKEN_MEI.Text = dr.Item("BUKKEN_MEI").ToString
            ' The property ID is kept in a label, and AddParamDataTable_Toiawase saves it from
            ' there.
            lblBUKKEN_ID.Text = dr.Item("BUKKEN_ID").ToString
            ' Recording the property before calling ctlRoomNo makes them equal, so ctlRoomNo
            ' enables the room input without clearing it.
            _beforeBukkenNo = txtBUKKEN_NO.Text
            ' Enables the room input only when the loaded row has a property number.
            Call ctlRoomNo()
            ' The room number is filled only after ctlRoomNo, so it is not cleared.
            txtROOM_NO.Text = dr.Item("ROOM_NO").ToString
            ' The room ID is kept in a label, and AddParamDataTable_Toiawase saves it from there.
            lblROOM_ID.Text = dr.Item("ROOM_ID").ToString
            txtKYS_ID.Text = dr.Item("KYS_ID").ToString
            lblKYS_MEI.Text = dr.Item("KYS_MEI").ToString
            txtOWNER_ID.Text = dr.Item("OWNER_ID").ToString
            lblOWNER_MEI.Text = dr.Item("OWNER_MEI").ToString
            txtKEIYAKU_ID.Text = dr.Item("KEIYAKU_ID").ToString
            txtINQUIRY_NAIYO.Text = dr.Item("INQUIRY_NAIYO").ToString

            ' The caller uses this result to decide whether to show E0028.
            Return True
        Catch ex As Exception
            ' Log.txtへのエラー書き込み
            Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
            ' Only logged here, because GetToiawase shows the message.
            Log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 対応履歴を取得してグリッドに表示する
    ''' </summary>
    Private Function GetTaioHist() As Boolean
        Dim msgClass As New CommonMsg
        Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)

        Try
            Dim sSql As New System.Text.StringBuilder
            Dim dt As DataTable
            Dim dtHist As DataTable

            ' SEQ_NO is read only for the ORDER BY and is not shown. SetTaioHist renumbers rows 1
            ' to n in grid order, so saving keeps the order loaded here.
            sSql.Append("SELECT a.SEQ_NO, a.TAIO_DATE, a.TAIO_TANTO_ID, u.USER_MEI AS TAIO_TANTO_MEI, a.TAIO_NAIYO")
            sSql.Append(" FROM T_INQUIRY_TAIO_HIST a")
            sSql.Append(" LEFT JOIN M_USER u ON a.TAIO_TANTO_ID = u.USER_ID")
            sSql.Append(" WHERE a.INQUIRY_NO = @INQUIRY_NO")
            ' Soft-deleted history rows are not shown.
            sSql.Append(" AND a.DFG = 0")
            sSql.Append(" ORDER BY a.SEQ_NO")

            dt = CreateParamDataTable()
            AddParamDataTable(dt, "@INQUIRY_NO", SqlDbType.Int, _INQUIRY_NO)

            ' The wait cursor is restored on both the success path and the error path below.
            Cursor.Current = Cursors.WaitCursor
            dtHist = GetDataTable(sSql.ToString, dt)
            Log.Info(mdlCommandTextWithParameters)

            ' Clearing first keeps index i pointing at the row just added in the loop.
            dgvTaioHist.Rows.Clear()
            For i As Integer = 0 To dtHist.Rows.Count - 1
                dgvTaioHist.Rows.Add()
                If Not IsDBNull(dtHist.Rows(i)("TAIO_DATE")) Then
                    ' Shown to the minute, for example 09:05. SaveDataCheck accepts this text
                    ' through IsDate and SetTaioHist turns it back into a date with CDate, so
                    ' seconds are lost after a save.
                    dgvTaioHist.Rows(i).Cells(colTAIO_DATE.Name).Value = CDate(dtHist.Rows(i)("TAIO_DATE")).ToString("yyyy/MM/dd HH:mm")
                End If
                ' The ID and name cells are filled from the row. The name comes from the M_USER
                ' join and is blank when no user matches.
                dgvTaioHist.Rows(i).Cells(colTAIO_TANTO_ID.Name).Value = dtHist.Rows(i)("TAIO_TANTO_ID").ToString
                dgvTaioHist.Rows(i).Cells(colTAIO_TANTO_MEI.Name).Value = dtHist.Rows(i)("TAIO_TANTO_MEI").ToString
                dgvTaioHist.Rows(i).Cells(colTAIO_NAIYO.Name).Value = dtHist.Rows(i)("TAIO_NAIYO").ToString
            Next
            ' Only reached when every row was added.
            Cursor.Current = Cursors.Default

            Return True

        Catch ex As Exception
            msgClass.DispMsg("E0028", _strDefaultFormText, "対応履歴の取得", "", "", "", "")
            Log.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
            ' Tells SetUpd to stop. SetDel ignores this value.
            Return False
        End Try
    End Function

    '---------------------------------------------------------------------------
    ' Private Sub BtnExc_Click
    ' 機能    : 実行ボタンクリック時
    '---------------------------------------------------------------------------
    Private Sub BtnExc_Click(sender As Object, e As EventArgs) Handles btnExc.Click
        Dim msgClass As New CommonMsg
        Dim intRtn As Integer
        ' Created up front so the catch block at the end can log the stack trace.
        Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Try

            ' ユーザの確認をとる
            Dim result As DialogResult
            Select Case intMode
                Case 1                         ' 登録モード
                    ' The answer decides whether the save continues.
                    result = msgClass.DispMsg("Q0001", _strDefaultFormText, "", "", "", "", "")
                Case 2                         ' 更新モード
                    result = msgClass.DispMsg("Q0003", _strDefaultFormText, "", "", "", "", "")
                Case 3                         ' 削除モード
                    result = msgClass.DispMsg("Q0002", _strDefaultFormText, "", "", "", "", "")
                Case Else
                    ' Reached only when intMode is not 1, 2 or 3.
                    msgClass.DispMsg("E0028", _strDefaultFormText, "処理モードが不正なため実行確認メッセージの表示", "", "", "", "")
                    Exit Sub
            End Select

            ' Only an explicit No stops here. Any other result continues to the checks.
            If result = DialogResult.No Then                      ' 「いいえ」が押された時
                Exit Sub
            End If

            ' 入力値をチェック
            If SaveDataCheck() = False Then Exit Sub

            ' 操作ログを開始
            If FuncOperationLog(CreateOperationLog(0, Me.Text, btnExc.Text & "処理開始")) = False Then
                ' If the start entry cannot be written, nothing is saved.
                msgClass.DispMsg("E0001", Me.Text, "操作ログ", "", "", "", "")
                Exit Sub
            End If

            ' The mode is known to be 1 to 3 here, because other values left at the confirmation
            ' step.
            Select Case intMode
                Case 1                         ' 登録モード
                    intRtn = InsertSQL()
                Case 2                         ' 更新モード
                    intRtn = UpdateSQL()
                Case 3                         ' 削除モード
                    intRtn = DeleteSQL()
            End Select

            ' InsertSQL, UpdateSQL and DeleteSQL return only 0 or 9, so these two cases cover
            ' every result.
            Select Case intRtn
                Case 0                         ' 正常終了時
                    msgClass.DispMsg("I0002", Me.Text, Me.Text, "", "", "", "")
                Case 9                         ' 異常終了時
                    ' On failure the form stays open with the user's input, because the close
                    ' below runs only when the result is 0.
                    msgClass.DispMsg("E0028", _strDefaultFormText, _strDefaultFormText, "", "", "", "")
                    ' If the failure log cannot be written, the method leaves before writing the
                    ' end log.
                    If FuncOperationLog(CreateOperationLog(2, _strDefaultFormText, "異常終了：" & btnExc.Text & "処理")) = False Then
                        msgClass.DispMsg("E0001", _strDefaultFormText, "操作ログ", "", "", "", "")
                        Exit Sub
                    End If
            End Select

            '操作ログ終了
            If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, btnExc.Text & "処理終了")) = False Then
                ' Shown when the end log cannot be written. The method then returns before
                ' refreshing the list or closing the form.
                msgClass.DispMsg("E0001", _strDefaultFormText, "操作ログ", "", "", "", "")
                Exit Sub
            End If

            ' 正常終了したら一覧を再検索して画面を閉じる
            If intRtn = 0 Then
                ' After a delete the row no longer exists, so -1 is passed in lblRow. Otherwise
                ' the saved number is passed, which in insert mode is the one just assigned.
                If intMode = 3 Then
                    _frmToiawaseList.lblRow.Text = "-1"
                Else
                    _frmToiawaseList.lblRow.Text = CStr(_INQUIRY_NO)
                End If
                ' Runs the list's search again so that it shows the saved data.
                _frmToiawaseList.btnSearch_Click(sender, e)
                ' Closing disposes the form, and FrmToiawaseEnt_Disposed then re-enables the list.
                Call BtnEnd_Click(sender, e)
            End If

        Catch ex As Exception
            ' Any exception in this handler is shown and logged. The form stays open.
            MessageBox.Show(ex.Message)
            Log.Error(ex.StackTrace)
        End Try
    End Sub

    '---------------------------------------------------------------------------
    ' Private Function SaveDataCheck
    ' 機能    : 保存時のデータチェックを行う
    '---------------------------------------------------------------------------
    Private Function SaveDataCheck() As Boolean
        ' Displays the W0101, E0002, E0103 and E0028 messages.
        Dim msgClass As New CommonMsg
        ' Used to turn combo values and grid cells into text before each blank check.
        Dim cmn As New Common
        Try

            ' 登録・更新の場合のみ処理する（削除の時は必須チェックを行わない）
            If intMode = 1 OrElse intMode = 2 Then
                'dirtyフラグがたっていない場合は、何もせずに処理を終了
                If Not _flgDirty Then
                    ' Shown when nothing has changed since the form was loaded or last saved.
                    msgClass.DispMsg("W0101", _strDefaultFormText, "", "", "", "", "")
                    Return False
                End If

                ' 必須入力チェック
                If String.IsNullOrWhiteSpace(cmn.FncConvEmpty(cmbINQUIRY_STATUS.SelectedValue)) Then
                    ' The checks run in screen order and stop at the first missing field, which
                    ' then gets focus.
                    msgClass.DispMsg("E0002", Me.Text, "ステータス", "", "", "", "")
                    cmbINQUIRY_STATUS.Focus()
                    Return False
                End If

                ' The picker returns Nothing when empty. This check lets
                ' AddParamDataTable_Toiawase read .Value.Value without a null test.
                If txtRCPT_DATE.Value Is Nothing Then
                    msgClass.DispMsg("E0002", Me.Text, "受付日時", "", "", "", "")
                    txtRCPT_DATE.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(cmn.FncConvEmpty(cmbCLASS.SelectedValue)) Then
                    msgClass.DispMsg("E0002", Me.Text, "分類", "", "", "", "")
                    cmbCLASS.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(txtRCPT_TANTO_ID.Text) Then
                    msgClass.DispMsg("E0002", Me.Text, "受付担当者", "", "", "", "")
                    txtRCPT_TANTO_ID.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(txtRENRAKUSHA_MEI.Text) Then
                    msgClass.DispMsg("E0002", Me.Text, "連絡者", "", "", "", "")
                    txtRENRAKUSHA_MEI.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(txtINQUIRY_NAIYO.Text) Then
                    msgClass.DispMsg("E0002", Me.Text, "問合せ内容", "", "", "", "")
                    txtINQUIRY_NAIYO.Focus()
                    Return False
                End If

                ' 対応履歴（すべて空白の行は登録しない）
                For i As Integer = 0 To dgvTaioHist.Rows.Count - 1
                    ' Uses the same skip rule as SetTaioHist, so rows skipped here are never
                    ' inserted.
                    If dgvTaioHist.Rows(i).IsNewRow OrElse IsBlankHistRow(i) Then Continue For

                    ' Holds the first missing field of the row, checked in the order date, staff,
                    ' content. For example, a row that has only content reports 対応日時.
                    Dim strMsg As String = String.Empty
                    ' The date is converted to text once, so the same string can be used for the
                    ' blank check and the IsDate check below.
                    Dim strDate As String = cmn.FncConvEmpty(dgvTaioHist.Rows(i).Cells(colTAIO_DATE.Name).Value)
                    If String.IsNullOrWhiteSpace(strDate) Then
                        strMsg = "対応日時"
                    ElseIf String.IsNullOrWhiteSpace(cmn.FncConvEmpty(dgvTaioHist.Rows(i).Cells(colTAIO_TANTO_ID.Name).Value)) Then
                        strMsg = "対応担当者"
                    ElseIf String.IsNullOrWhiteSpace(cmn.FncConvEmpty(dgvTaioHist.Rows(i).Cells(colTAIO_NAIYO.Name).Value)) Then
                        strMsg = "対応内容"
                    End If
                    ' An empty value means the row has all three fields.
                    If Not String.IsNullOrEmpty(strMsg) Then
                        ' The message names the missing field. Focus then moves to the grid.
                        msgClass.DispMsg("E0002", Me.Text, strMsg, "", "", "", "")
                        dgvTaioHist.Focus()
                        ' The cursor goes to the first column of the faulty row, whichever field
                        ' is missing.
                        dgvTaioHist.CurrentCell = dgvTaioHist.Item(0, i)
                        Return False
                    End If

                    ' Run only after the date is known to be present. It makes the CDate
                    ' conversion in SetTaioHist succeed for the rows that reach it.
                    If Not IsDate(strDate) Then
                        msgClass.DispMsg("E0103", Me.Text, "対応日時", "", "", "", "")
                        dgvTaioHist.Focus()
                        ' Same cursor rule as the required-field check.
                        dgvTaioHist.CurrentCell = dgvTaioHist.Item(0, i)
                        Return False
                    End If
                Next
            End If

            ' Delete mode always reaches this point, because it skips every check.
            Return True
        Catch ex As Exception
            ' This message uses the form caption rather than _strDefaultFormText.
            msgClass.DispMsg("E0028", Text, "入力データチェック", "", "", "", "")
            ' Log.txtへのエラー書き込み
            Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
            Log.Error(ex.StackTrace)

            Return False
        End Try
    End Function

    ''' <summary>
    ''' 対応履歴の行が空白（日時・担当者・内容がすべて未入力）か
    ''' </summary>
    Private Function IsBlankHistRow(ByVal i As Integer) As Boolean
        Dim cmn As New Common
        ' Only the date, staff ID and content columns are checked; the staff name column does not
        ' count.
        Return String.IsNullOrWhiteSpace(cmn.FncConvEmpty(dgvTaioHist.Rows(i).Cells(colTAIO_DATE.Name).Value)) _
            AndAlso String.IsNullOrWhiteSpace(cmn.FncConvEmpty(dgvTaioHist.Rows(i).Cells(colTAIO_TANTO_ID.Name).Value)) _
            AndAlso String.IsNullOrWhiteSpace(cmn.FncConvEmpty(dgvTaioHist.Rows(i).Cells(colTAIO_NAIYO.Name).Value))
    End Function

    '---------------------------------------------------------------------------
    ' Private Function InsertSQL
    ' 機能    : データの登録を行う
    ' 返り値  : 0 正常終了 / 9 異常終了
    '---------------------------------------------------------------------------
    Private Function InsertSQL() As Integer
        ' Also used by the catch block, which logs the stack trace and returns 9.
        Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Try
            Dim cmn As New Common
            Dim strTimeout As String
            ' One timestamp is used for CREATEDATE and UPDATETIME on the inquiry and on every
            ' history row written in this transaction.
            Dim createDate As DateTime = cmn.GetDateTime()

            ' Opens the shared connection Con. Finally runs ConnectionClose even on this early
            ' return.
            If Not ConnectionSet(Nothing) Then
                ' The transaction is never started on this path.
                Return 9
            End If

            ' The timeout text is passed to every statement in the transaction.
            strTimeout = GetDBCommandTimeOutSet()
            ' トランザクション開始
            Using commandTran As New SqlClient.SqlCommand
                ' The transaction is started on the shared connection, so Con must stay open until
                ' the commit or rollback below.
                Dim tran As SqlTransaction = Con.BeginTransaction()
                Dim Result As Boolean

                commandTran.Connection = Con
                ' Every step receives this command, so they all run in the same transaction. The
                ' exclusive table lock taken while numbering is held until commit or rollback.
                commandTran.Transaction = tran

                ' 問合せ番号の採番（T_INQUIRY をロックして最大値+1）
                Result = GetNewInquiryNo(commandTran)

                ' 問い合わせ情報
                If Result Then
                    ' Runs only after numbering has set _INQUIRY_NO, which its parameters read.
                    Result = SetToiawase(commandTran, createDate, strTimeout)
                End If

                ' 対応履歴
                If Result Then
                    ' The history rows are written with the new inquiry number.
                    Result = SetTaioHist(commandTran, createDate, strTimeout)
                End If

                ' 上の処理がすべて成功した時のみコミット
                If Result Then
                    ' The commit makes the inquiry and its history visible together.
                    tran.Commit()
                    InsertSQL = 0 ' 正常終了
                Else
                    ' Nothing from this insert is kept. _INQUIRY_NO and lblINQUIRY_NO still hold
                    ' the number taken during numbering.
                    tran.Rollback()
                    InsertSQL = 9 ' 異常終了
                End If
            End Using

        Catch ex As Exception
            Log.Error(ex.StackTrace)
            ' Marks the insert as failed for the caller.
            InsertSQL = 9 ' 異常終了
        Finally
            ' Runs on every path, including the early return.
            ConnectionClose()
        End Try
    End Function

    ''' <summary>
    ''' 新しい問合せ番号を取得する。T_INQUIRY を排他ロックし、トランザクション終了までほかの採番を待たせない（NOWAIT）
    ''' </summary>
    Private Function GetNewInquiryNo(ByVal command As SqlClient.SqlCommand) As Boolean
        Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Dim msgClass As New CommonMsg
        Try
            Dim sSql As New System.Text.StringBuilder
            Dim dt As DataTable = CreateParamDataTable()

            ' An empty table gives 1. Otherwise the highest existing number plus 1 is returned, so
            ' a maximum of 57 gives 58. Soft-deleted rows are included, so their numbers are not
            ' given out again.
            sSql.Append("SELECT CASE WHEN MAX(a.INQUIRY_NO) IS NULL THEN 1 ELSE MAX(a.INQUIRY_NO)+1 END SEQ")
            ' TABLOCKX holds an exclusive table lock until the transaction ends, so two inserts
            ' cannot read the same maximum. With NOWAIT, a request that meets another session's
            ' lock fails at once with an error, which the catch reports as E0028.
            sSql.Append(" FROM T_INQUIRY a WITH(TABLOCKX, NOWAIT)")

            ' Runs on the transaction's command, so the lock belongs to this transaction.
            Dim dtSeq As DataTable = GetDataTable(command, sSql.ToString, dt)
            ' The plain SQL is logged because this query has no parameters.
            Log.Info(sSql.ToString)

            ' An aggregate query returns one row, so other counts are treated as a numbering
            ' failure.
            If dtSeq.Rows.Count <> 1 Then
                msgClass.DispMsg("E0028", _strDefaultFormText, "問合せ番号の採番", "", "", "", "")
                Return False
            End If

            ' From here on, every parameter that names the inquiry uses this number.
            _INQUIRY_NO = CInt(dtSeq.Rows(0)("SEQ"))
            ' Shows the new number on screen.
            lblINQUIRY_NO.Text = CStr(_INQUIRY_NO)

            ' Returning True lets InsertSQL continue to SetToiawase.
            Return True
        Catch ex As Exception
            msgClass.DispMsg("E0028", _strDefaultFormText, "問合せ番号の採番", "", "", "", "")
            Log.Error(ex.StackTrace)
            ' False makes InsertSQL roll back.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 問い合わせ情報を登録する
    ''' </summary>
    Private Function SetToiawase(ByVal command As SqlClient.SqlCommand, ByVal createDate As DateTime, ByVal strTimeout As String) As Boolean
        ' Also used by the catch block to log the stack trace.
        Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Dim msgClass As New CommonMsg
        Try
            ' SQL文を組み立てる
            Dim sSql As New System.Text.StringBuilder
            sSql.Append("INSERT INTO T_INQUIRY ")
            sSql.Append("(INQUIRY_NO")
            sSql.Append(",INQUIRY_STATUS")
            sSql.Append(",CLASS")
            sSql.Append(",RCPT_DATE")
            sSql.Append(",RCPT_TANTO_ID")
            sSql.Append(",KIGEN")
            sSql.Append(",RENRAKUSHA_MEI")
            sSql.Append(",RENRAKUSAKI")
            sSql.Append(",BUKKEN_ID")
            sSql.Append(",ROOM_ID")
            sSql.Append(",KYS_ID")
            sSql.Append(",OWNER_ID")
            sSql.Append(",KEIYAKU_ID")
            sSql.Append(",INQUIRY_NAIYO")
            sSql.Append(",DFG")
            sSql.Append(",CREATEID")
            sSql.Append(",CREATEDATE")
            sSql.Append(",UPDATEID")
            sSql.Append(",UPDATETIME")
            sSql.Append(" ) VALUES ")
            sSql.Append("(@INQUIRY_NO")                 ' 問合せ番号
            sSql.Append(",@INQUIRY_STATUS")             ' ステータス
            sSql.Append(",@CLASS")                      ' 分類
            sSql.Append(",@RCPT_DATE")                  ' 受付日時
            sSql.Append(",@RCPT_TANTO_ID")              ' 受付担当者ID
            sSql.Append(",@KIGEN")                      ' 期限
            sSql.Append(",@RENRAKUSHA_MEI")             ' 連絡者
            sSql.Append(",@RENRAKUSAKI")                ' 連絡先
            sSql.Append(",@BUKKEN_ID")                  ' 物件ID
            sSql.Append(",@ROOM_ID")                    ' 部屋ID
            sSql.Append(",@KYS_ID")                     ' 契約者ID
            sSql.Append(",@OWNER_ID")                   ' 家主ID
            sSql.Append(",@KEIYAKU_ID")                 ' 契約ID
            sSql.Append(",@INQUIRY_NAIYO")              ' 問合せ内容
            sSql.Append(",@DFG")                        ' 削除フラグ
            sSql.Append(",@CREATEID")                   ' 作成者ID
            sSql.Append(",@CREATEDATE")                 ' 作成日
            sSql.Append(",@UPDATEID")                   ' 更新者ID
            sSql.Append(",@UPDATETIME")                 ' 更新日時
            sSql.Append(" ) ")

            ' DatatableにParameterをセットする
            Dim dt As DataTable = CreateParamDataTable()
            ' The shared helper adds every column that insert and update have in common. The lines
            ' below add the three columns only an insert sets.
            AddParamDataTable_Toiawase(dt, createDate)
            ' New inquiries start with DFG 0, so GetToiawase and the list can find them.
            AddParamDataTable(dt, "@DFG", SqlDbType.SmallInt, 0)
            AddParamDataTable(dt, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dt, "@CREATEDATE", SqlDbType.DateTime2, createDate)

            ' SQL文を実行する
            If Not ExecSqlCommand(command, sSql.ToString, dt, strTimeout) Then
                ' The statement is logged before returning False, so the failed SQL can be found
                ' in the log.
                Log.Info(mdlCommandTextWithParameters)
                Return False
            End If

            ' The statement is also logged on success.
            Log.Info(mdlCommandTextWithParameters)

            Return True
        Catch ex As Exception
            ' Only exceptions show this message. A False result from ExecSqlCommand is only
            ' logged.
            msgClass.DispMsg("E0028", _strDefaultFormText, "問い合わせ情報の登録", "", "", "", "")
            Log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 問い合わせ情報の登録・更新のパラメータをセットする
    ''' </summary>
    Private Function AddParamDataTable_Toiawase(ByRef dt As DataTable, ByVal createDate As DateTime) As Boolean
        Try
            ' _INQUIRY_NO must be final before this call. In insert mode GetNewInquiryNo sets it
            ' first.
            AddParamDataTable(dt, "@INQUIRY_NO", SqlDbType.Int, _INQUIRY_NO)                                        '問合せ番号
            ' SelectedValue is passed as an object, and its conversion to the SmallInt type is
            ' left to AddParamDataTable.
            AddParamDataTable(dt, "@INQUIRY_STATUS", SqlDbType.SmallInt, cmbINQUIRY_STATUS.SelectedValue)         'ステータス
            AddParamDataTable(dt, "@CLASS", SqlDbType.SmallInt, cmbCLASS.SelectedValue)                            '分類
            ' 受付日時は分まで、期限は日付のみ保存する
            Dim dtmRcpt As DateTime = txtRCPT_DATE.Value.Value
            ' The receipt time is saved to the minute: 09:05:30 is stored as 09:05:00.
            ' .Value.Value is safe here because SaveDataCheck has already rejected an empty
            ' picker.
            AddParamDataTable(dt, "@RCPT_DATE", SqlDbType.DateTime2, New DateTime(dtmRcpt.Year, dtmRcpt.Month, dtmRcpt.Day, dtmRcpt.Hour, dtmRcpt.Minute, 0))  '受付日時
            AddParamDataTable(dt, "@RCPT_TANTO_ID", SqlDbType.VarChar, txtRCPT_TANTO_ID.Text)                      '受付担当者ID
            If txtKIGEN.Value Is Nothing Then
                ' When no deadline is chosen, an empty string is passed instead of a date, and its
                ' handling is left to AddParamDataTable.
                AddParamDataTable(dt, "@KIGEN", SqlDbType.DateTime2, "")                                            '期限
            Else
                ' .Date drops the time part, so a deadline chosen as 17:30 is saved at midnight of
                ' that day.
                AddParamDataTable(dt, "@KIGEN", SqlDbType.DateTime2, txtKIGEN.Value.Value.Date)
            End If
            AddParamDataTable(dt, "@RENRAKUSHA_MEI", SqlDbType.NVarChar, txtRENRAKUSHA_MEI.Text)                   '連絡者
            AddParamDataTable(dt, "@RENRAKUSAKI", SqlDbType.NVarChar, txtRENRAKUSAKI.Text)                         '連絡先
            ' Text from labels and boxes is passed for Int columns. These fields are blank when
            ' nothing was chosen, and converting the text is left to AddParamDataTable.
            AddParamDataTable(dt, "@BUKKEN_ID", SqlDbType.Int, lblBUKKEN_ID.Text)                                  '物件ID
            AddParamDataTable(dt, "@ROOM_ID", SqlDbType.Int, lblROOM_ID.Text)                                      '部屋ID
            AddParamDataTable(dt, "@KYS_ID", SqlDbType.Int, txtKYS_ID.Text)                                        '契約者ID
            AddParamDataTable(dt, "@OWNER_ID", SqlDbType.Int, txtOWNER_ID.Text)                                    '家主ID
            AddParamDataTable(dt, "@KEIYAKU_ID", SqlDbType.Int, txtKEIYAKU_ID.Text)                                '契約ID
            AddParamDataTable(dt, "@INQUIRY_NAIYO", SqlDbType.NVarChar, txtINQUIRY_NAIYO.Text)                     '問合せ内容
            AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)                          '更新者ID
            ' The same timestamp that the history rows receive.
            AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)                                  '更新日時
            Return True
        Catch ex As Exception
            ' Rethrowing lets SetToiawase or UpdToiawase catch the exception, which shows E0028
            ' and returns False.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' 画面の対応履歴を登録する（空白行は除き、SEQ_NO は1からの連番）
    ''' </summary>
    Private Function SetTaioHist(ByVal command As SqlClient.SqlCommand, ByVal createDate As DateTime, ByVal strTimeout As String) As Boolean
        ' Also used to log each executed statement and any failure.
        Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Dim msgClass As New CommonMsg
        Dim cmn As New Common
        Try
            Dim sSql As New System.Text.StringBuilder
            Dim dt As DataTable
            ' Counts only the rows actually inserted, so SEQ_NO has no gaps. If grid rows 0 to 2
            ' are blank, filled and filled, they are saved as 1 and 2.
            Dim intCnt As Integer = 0

            ' SQL文を組み立てる
            sSql.Append("INSERT INTO T_INQUIRY_TAIO_HIST ")
            sSql.Append("(INQUIRY_NO")
            sSql.Append(",SEQ_NO")
            sSql.Append(",TAIO_DATE")
            sSql.Append(",TAIO_TANTO_ID")
            sSql.Append(",TAIO_NAIYO")
            sSql.Append(",DFG")
            sSql.Append(",CREATEID")
            sSql.Append(",CREATEDATE")
            sSql.Append(",UPDATEID")
            sSql.Append(",UPDATETIME")
            sSql.Append(" ) VALUES ")
            sSql.Append("(@INQUIRY_NO")
            sSql.Append(",@SEQ_NO")
            sSql.Append(",@TAIO_DATE")
            sSql.Append(",@TAIO_TANTO_ID")
            sSql.Append(",@TAIO_NAIYO")
            sSql.Append(",@DFG")
            sSql.Append(",@CREATEID")
            sSql.Append(",@CREATEDATE")
            sSql.Append(",@UPDATEID")
            sSql.Append(",@UPDATETIME")
            sSql.Append(" ) ")

            ' One parameter table is reused for every row. It is cleared at the end of each pass,
            ' so each insert carries only that row's values.
            dt = CreateParamDataTable()

            ' The grid's new-row placeholder and fully blank rows are skipped. If no row has data,
            ' nothing is inserted and True is returned.
            For i As Integer = 0 To dgvTaioHist.Rows.Count - 1
                If Not dgvTaioHist.Rows(i).IsNewRow AndAlso Not IsBlankHistRow(i) Then

                    ' Incremented only inside this branch, so skipped rows do not use up a number.
                    intCnt += 1

                    AddParamDataTable(dt, "@INQUIRY_NO", SqlDbType.Int, _INQUIRY_NO)
                    ' SmallInt limits one inquiry to 32767 history rows.
                    AddParamDataTable(dt, "@SEQ_NO", SqlDbType.SmallInt, intCnt) '　連番
                    ' CDate relies on SaveDataCheck having already accepted this text with IsDate.
                    AddParamDataTable(dt, "@TAIO_DATE", SqlDbType.DateTime2, CDate(cmn.FncConvEmpty(dgvTaioHist.Rows(i).Cells(colTAIO_DATE.Name).Value)))
                    AddParamDataTable(dt, "@TAIO_TANTO_ID", SqlDbType.VarChar, cmn.FncConvEmpty(dgvTaioHist.Rows(i).Cells(colTAIO_TANTO_ID.Name).Value))
                    AddParamDataTable(dt, "@TAIO_NAIYO", SqlDbType.NVarChar, cmn.FncConvEmpty(dgvTaioHist.Rows(i).Cells(colTAIO_NAIYO.Name).Value))
                    AddParamDataTable(dt, "@DFG", SqlDbType.SmallInt, 0)
                    AddParamDataTable(dt, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(dt, "@CREATEDATE", SqlDbType.DateTime2, createDate)
                    AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)

                    ' SQL文を実行する
                    If Not ExecSqlCommand(command, sSql.ToString, dt, strTimeout) Then
                        ' Logs the failed statement. Returning False makes the caller roll back,
                        ' so no earlier rows are kept.
                        Log.Info(mdlCommandTextWithParameters)
                        Return False
                    End If
                    ' Logs the statement after a successful insert.
                    Log.Info(mdlCommandTextWithParameters)
                End If

                ' パラメータは行ごとに作り直す
                dt.Clear()
            Next

            ' Reached after every non-blank row has been inserted.
            Return True
        Catch ex As Exception
            msgClass.DispMsg("E0028", _strDefaultFormText, "対応履歴の登録", "", "", "", "")
            Log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    '---------------------------------------------------------------------------
    ' Private Function UpdateSQL
    ' 機能    : データの更新を行う
    ' 返り値  : 0 正常終了 / 9 異常終了
    '---------------------------------------------------------------------------
    Private Function UpdateSQL() As Integer
        ' Also used by the catch block, which logs the stack trace and returns 9.
        Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Try
            Dim cmn As New Common
            Dim strTimeout As String
            ' One timestamp is used for the inquiry's UPDATETIME and for the re-inserted history
            ' rows.
            Dim createDate As DateTime = cmn.GetDateTime()

            ' Finally closes the connection on this early return as well.
            If Not ConnectionSet(Nothing) Then
                Return 9
            End If

            strTimeout = GetDBCommandTimeOutSet()
            ' トランザクション開始
            Using commandTran As New SqlClient.SqlCommand
                ' The lock, the update and the history rewrite share this transaction, so the row
                ' lock lasts until the commit or rollback.
                Dim tran As SqlTransaction = Con.BeginTransaction()
                Dim Result As Boolean

                commandTran.Connection = Con
                commandTran.Transaction = tran

                ' T_INQUIRY のロックと排他チェック
                Result = LockToiawase(commandTran)

                ' 問い合わせ情報更新
                If Result Then
                    ' Runs only if the row is locked and unchanged since it was read.
                    Result = UpdToiawase(commandTran, createDate, strTimeout)
                End If

                ' 対応履歴は削除して画面の内容を登録し直す
                If Result Then
                    ' Removes every history row for the inquiry, so the rows written next,
                    ' starting again at SEQ_NO 1, do not sit beside the old ones.
                    Result = DelTaioHist(commandTran, strTimeout)
                End If
                If Result Then
                    ' The grid's current rows are written back as the complete history.
                    Result = SetTaioHist(commandTran, createDate, strTimeout)
                End If

                ' 上の処理がすべて成功した時のみコミット
                If Result Then
                    tran.Commit()
                    ' Clearing the flag after the commit makes another Execute without edits stop
                    ' with W0101.
                    _flgDirty = False '更新が行えたのでdirtyフラグをリセット
                    UpdateSQL = 0 ' 正常終了
                Else
                    tran.Rollback()
                    ' Nothing is kept, and the history rows deleted above come back with the
                    ' rollback.
                    UpdateSQL = 9 ' 異常終了
                End If
            End Using

        Catch ex As Exception
            Log.Error(ex.StackTrace)
            UpdateSQL = 9 ' 異常終了
        Finally
            ' Runs on every path.
            ConnectionClose()
        End Try
    End Function

    ''' <summary>
    ''' 対象の問い合わせ行をロックし、読込後に他で更新されていないか確認する
    ''' </summary>
    Private Function LockToiawase(ByVal command As SqlClient.SqlCommand) As Boolean
        Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Dim msgClass As New CommonMsg
        Try
            Dim sSql As New System.Text.StringBuilder
            Dim dt As DataTable = CreateParamDataTable()

            ' The row is the one whose timestamp GetToiawase saved.
            AddParamDataTable(dt, "@INQUIRY_NO", SqlDbType.Int, _INQUIRY_NO)

            ' UPDLOCK with ROWLOCK holds only this inquiry's row until the transaction ends. With
            ' NOWAIT, a row already locked by another session raises an error at once, which the
            ' catch reports. There is no DFG filter, so a row soft-deleted elsewhere is still
            ' found and fails the timestamp check instead.
            sSql.Append("SELECT FORMAT(UPDATETIME, 'yyyyMMddHHmmssfffffff') AS UPDATETIME FROM T_INQUIRY WITH(UPDLOCK, ROWLOCK, NOWAIT) ")
            sSql.Append("WHERE INQUIRY_NO = @INQUIRY_NO ")

            ' Runs inside the update or delete transaction, so the row lock stays with it.
            Dim dtDate As DataTable = GetDataTable(command, sSql.ToString, dt)
            Log.Info(mdlCommandTextWithParameters)

            ' No row means the inquiry has been physically removed since it was read.
            If dtDate.Rows.Count <> 1 Then
                msgClass.DispMsg("E0028", _strDefaultFormText, "テーブルロック", "", "", "", "")
                Log.Error(msgClass.GetMsg("E0028", "テーブルロック", "", "", "", ""))
                Return False
            End If

            ' 読込時の更新日時と異なる場合は、他のユーザが更新している
            If Not _beforeUpdateTime.Equals(dtDate.Rows(0)("UPDATETIME").ToString) Then
                ' Shown when the timestamp differs from the one read at load time, meaning another
                ' update or delete has happened since.
                msgClass.DispMsg("E0015", _strDefaultFormText, "", "", "", "", "")
                Log.Error(msgClass.GetMsg("E0015", "", "", "", "", ""))
                Return False
            End If
            ' The row is locked and unchanged, so the caller can write.
            Return True
        Catch ex As Exception
            msgClass.DispMsg("E0028", _strDefaultFormText, "問い合わせ情報のロック", "", "", "", "")
            Log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 問い合わせ情報を更新する
    ''' </summary>
    Private Function UpdToiawase(ByVal command As SqlClient.SqlCommand, ByVal createDate As DateTime, ByVal strTimeout As String) As Boolean
        ' Also used by the catch block to log the stack trace.
        Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Dim msgClass As New CommonMsg
        Try
            Dim sSql As New System.Text.StringBuilder

            ' SQL文を組み立てる
            sSql.Append("UPDATE T_INQUIRY SET ")
            sSql.Append("INQUIRY_STATUS = @INQUIRY_STATUS")             'ステータス
            sSql.Append(",CLASS = @CLASS")                              '分類
            sSql.Append(",RCPT_DATE = @RCPT_DATE")                      '受付日時
            sSql.Append(",RCPT_TANTO_ID = @RCPT_TANTO_ID")              '受付担当者ID
            sSql.Append(",KIGEN = @KIGEN")                              '期限
            sSql.Append(",RENRAKUSHA_MEI = @RENRAKUSHA_MEI")            '連絡者
            sSql.Append(",RENRAKUSAKI = @RENRAKUSAKI")                  '連絡先
            sSql.Append(",BUKKEN_ID = @BUKKEN_ID")                      '物件ID
            sSql.Append(",ROOM_ID = @ROOM_ID")                          '部屋ID
            sSql.Append(",KYS_ID = @KYS_ID")                            '契約者ID
            sSql.Append(",OWNER_ID = @OWNER_ID")                        '家主ID
            sSql.Append(",KEIYAKU_ID = @KEIYAKU_ID")                    '契約ID
            sSql.Append(",INQUIRY_NAIYO = @INQUIRY_NAIYO")              '問合せ内容
            sSql.Append(",UPDATEID = @UPDATEID")                        '更新者ID
            sSql.Append(",UPDATETIME = @UPDATETIME")                    '更新日時
            ' @INQUIRY_NO is supplied by AddParamDataTable_Toiawase together with the column
            ' values.
            sSql.Append(" WHERE INQUIRY_NO = @INQUIRY_NO ")

            ' DatatableにParameterをセットする
            Dim dt As DataTable = CreateParamDataTable()
            ' The same helper as the insert. The insert-only creator and DFG values are not added,
            ' so those columns keep their stored values.
            AddParamDataTable_Toiawase(dt, createDate)

            ' SQL文を実行する
            If Not ExecSqlCommand(command, sSql.ToString, dt, strTimeout) Then
                Log.Info(mdlCommandTextWithParameters)
                ' False makes UpdateSQL roll back.
                Return False
            End If
            Log.Info(mdlCommandTextWithParameters)

            ' Reached after the statement runs without error.
            Return True
        Catch ex As Exception
            msgClass.DispMsg("E0028", _strDefaultFormText, "問い合わせ情報の更新", "", "", "", "")
            Log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 対応履歴を削除する（更新時に登録し直すため）
    ''' </summary>
    Private Function DelTaioHist(ByVal command As SqlClient.SqlCommand, ByVal strTimeout As String) As Boolean
        ' Also used to log the statement and any failure.
        Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Dim msgClass As New CommonMsg
        Try
            Dim sSql As New System.Text.StringBuilder
            Dim dt As DataTable

            ' A physical delete of every history row for the inquiry, soft-deleted ones included,
            ' unlike DeleteSQL, which only sets DFG.
            sSql.Append("DELETE FROM T_INQUIRY_TAIO_HIST ")
            sSql.Append("WHERE INQUIRY_NO = @INQUIRY_NO ")

            dt = CreateParamDataTable()
            ' Every history row for this inquiry number matches.
            AddParamDataTable(dt, "@INQUIRY_NO", SqlDbType.Int, _INQUIRY_NO)

            ' SQL文を実行する
            If Not ExecSqlCommand(command, sSql.ToString, dt, strTimeout) Then
                Log.Info(mdlCommandTextWithParameters)
                ' False makes UpdateSQL roll back.
                Return False
            End If
            Log.Info(mdlCommandTextWithParameters)

            ' Reached after the delete runs without error.
            Return True
        Catch ex As Exception
            msgClass.DispMsg("E0028", _strDefaultFormText, "対応履歴の更新", "", "", "", "")
            Log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    '---------------------------------------------------------------------------
    ' Private Function DeleteSQL
    ' 機能    : データの削除を行う（削除フラグを立てる）
    ' 返り値  : 0 正常終了 / 9 異常終了
    '---------------------------------------------------------------------------
    Private Function DeleteSQL() As Integer
        ' Also used by the catch block, which logs the stack trace and returns 9.
        Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Try
            Dim cmn As New Common
            Dim strTimeout As String
            ' One timestamp is stamped on the inquiry and on all of its history rows.
            Dim createDate As DateTime = cmn.GetDateTime()

            ' Finally closes the connection on this early return as well.
            If Not ConnectionSet(Nothing) Then
                Return 9
            End If
            strTimeout = GetDBCommandTimeOutSet()
            ' トランザクション開始
            Using commandTran As New SqlClient.SqlCommand
                ' The lock check and both flag updates run in this one transaction.
                Dim tran As SqlTransaction = Con.BeginTransaction()
                Dim Result As Boolean

                commandTran.Connection = Con
                commandTran.Transaction = tran

                ' T_INQUIRY のロックと排他チェック
                Result = LockToiawase(commandTran)

                ' 問い合わせ情報・対応履歴の削除フラグを立てる
                If Result Then
                    ' The inquiry is flagged first and its history second. If either fails, both
                    ' roll back.
                    Result = DelToiawase(commandTran, "T_INQUIRY", createDate, strTimeout)
                End If
                If Result Then
                    ' The same method is reused with the history table name.
                    Result = DelToiawase(commandTran, "T_INQUIRY_TAIO_HIST", createDate, strTimeout)
                End If

                ' 上の処理がすべて成功した時のみコミット
                If Result Then
                    tran.Commit()
                    ' Both tables now have DFG = 1 for this number, so GetToiawase and GetTaioHist
                    ' no longer return these rows.
                    DeleteSQL = 0 ' 正常終了
                Else
                    tran.Rollback()
                    ' Nothing is flagged.
                    DeleteSQL = 9 ' 異常終了
                End If
            End Using

        Catch ex As Exception
            Log.Error(ex.StackTrace)
            ' Marks the delete as failed for the caller.
            DeleteSQL = 9 ' 異常終了
        Finally
            ' Runs on every path.
            ConnectionClose()
        End Try
    End Function

    ''' <summary>
    ''' 問合せ番号の行の削除フラグを立てる（T_INQUIRY / T_INQUIRY_TAIO_HIST）
    ''' </summary>
    Private Function DelToiawase(ByVal command As SqlClient.SqlCommand, ByVal strTable As String, ByVal createDate As DateTime, ByVal strTimeout As String) As Boolean
        ' Also used to log the statement and any failure.
        Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Dim msgClass As New CommonMsg
        Try
            Dim sSql As New System.Text.StringBuilder

            ' SQL文を組み立てる
            sSql.Append("UPDATE " & strTable & " SET ")
            ' The table name is joined into the text because SQL parameters cannot name a table.
            ' Both callers pass a fixed literal.
            sSql.Append("DFG = 1")                                      '削除フラグ
            sSql.Append(",UPDATEID = @UPDATEID")                        '更新者ID
            sSql.Append(",UPDATETIME = @UPDATETIME")                    '更新日時
            ' For the history table, this flags every row of the inquiry.
            sSql.Append(" WHERE INQUIRY_NO = @INQUIRY_NO ")

            ' DatatableにParameterをセットする
            Dim dt As DataTable = CreateParamDataTable()
            AddParamDataTable(dt, "@INQUIRY_NO", SqlDbType.Int, _INQUIRY_NO)
            AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            ' The same timestamp is written to both tables.
            AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            ' SQL文を実行する
            If Not ExecSqlCommand(command, sSql.ToString, dt, strTimeout) Then
                Log.Info(mdlCommandTextWithParameters)
                ' False makes DeleteSQL roll back.
                Return False
            End If
            Log.Info(mdlCommandTextWithParameters)

            Return True
        Catch ex As Exception
            ' The same message is used whichever table failed.
            msgClass.DispMsg("E0028", _strDefaultFormText, "問い合わせ情報の削除", "", "", "", "")
            Log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

#Region "検索画面の呼び出しと戻り値"

    Private Sub BtnUketanto_Click(sender As Object, e As EventArgs) Handles btnUketanto.Click
        ' Show, unlike ShowDialog, does not block, so the choice comes back later through a public
        ' method or property of this form. Meanwhile this form is disabled, and Owner keeps the
        ' search window in front of it.
        Dim frm As New frmUser(Me, 0, 1, -1) With {.Owner = Me}
        frm.Show()
        frm.Activate()
        Me.Enabled = False
    End Sub

    Private Sub BtnBukken_Click(sender As Object, e As EventArgs) Handles btnBukken.Click
        ' Same pattern. The chosen property arrives through txtBUKKEN_NO_Edit.
        Dim frm As New frmBukken_kensaku(Me, -1) With {.Owner = Me}
        frm.Show()
        frm.Activate()
        Me.Enabled = False
    End Sub

    Private Sub BtnKeiyakusha_Click(sender As Object, e As EventArgs) Handles btnKeiyakusha.Click
        ' Same pattern. The chosen contract holder arrives through txtKYS_ID_Edit.
        Dim frm As New frmKYSList(Me, 0, 1, -1, False) With {.Owner = Me}
        frm.Show()
        frm.Activate()
        Me.Enabled = False
    End Sub

    Private Sub BtnOwner_Click(sender As Object, e As EventArgs) Handles btnOwner.Click
        ' Same pattern for the owner search.
        Dim frm As New frmYanushiList(Me, 0, -1, -1, False) With {.Owner = Me}
        frm.Show()
        frm.Activate()
        Me.Enabled = False
    End Sub

    Private Sub BtnKeiyaku_Click(sender As Object, e As EventArgs) Handles btnKeiyaku.Click
        ' Same pattern. The chosen contract arrives through txtKEIYAKU_ID_Edit.
        Dim frm As New frmKeiyaku_kensaku(Me) With {.Owner = Me}
        frm.Show()
        frm.Activate()
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' 物件検索(frmBukken_kensaku)の選択結果を受け取る
    ''' </summary>
    Public Sub txtBUKKEN_NO_Edit(ByVal sBukkenList)
        ' The parameter has no declared type, so BukkenNO and the other members are found by late
        ' binding at run time. A misspelt member fails only when this runs.
        txtBUKKEN_NO.Text = sBukkenList.BukkenNO
        lblBUKKEN_MEI.Text = sBukkenList.BukkenMei
        ' The label holds the ID that the insert and update save.
        lblBUKKEN_ID.Text = sBukkenList.BukkenID

        ' Runs before _beforeBukkenNo is updated, so a changed property clears the old room. If
        ' property 12 with room 101 is replaced by property 15, the room and room ID are emptied.
        ctlRoomNo()

        ' Records the new property so later checks compare against it.
        If Not _beforeBukkenNo = Me.txtBUKKEN_NO.Text Then _beforeBukkenNo = Me.txtBUKKEN_NO.Text
    End Sub

    ''' <summary>
    ''' 契約者検索(frmKYSList)の選択結果を受け取る
    ''' </summary>
    Public Sub txtKYS_ID_Edit(ByVal KYSMst)
        ' Late-bound like txtBUKKEN_NO_Edit.
        txtKYS_ID.Text = KYSMst.KYSID
        lblKYS_MEI.Text = KYSMst.KYSMei
    End Sub

    ''' <summary>
    ''' 契約検索(frmKeiyaku_kensaku)の選択結果を受け取る。契約の物件・部屋・契約者・家主も表示する
    ''' </summary>
    Public Sub txtKEIYAKU_ID_Edit(ByVal sKeiyakuList)
        ' Late-bound. The contract's property, room, holder and owner replace whatever was
        ' entered.
        txtKEIYAKU_ID.Text = sKeiyakuList.KeiyakuID
        txtBUKKEN_NO.Text = sKeiyakuList.BukkenNO
        lblBUKKEN_MEI.Text = sKeiyakuList.BukkenMei
        lblBUKKEN_ID.Text = sKeiyakuList.BukkenID
        ' Recorded before ctlRoomNo so the room is not cleared. The room is then filled from the
        ' same contract.
        _beforeBukkenNo = txtBUKKEN_NO.Text
        ctlRoomNo()
        ' Set after ctlRoomNo has enabled the room input.
        txtROOM_NO.Text = sKeiyakuList.RoomNO
        lblROOM_ID.Text = sKeiyakuList.RoomID
        txtKYS_ID.Text = sKeiyakuList.KYSID
        lblKYS_MEI.Text = sKeiyakuList.KYSMei
        ' The owner also comes from the contract.
        txtOWNER_ID.Text = sKeiyakuList.OwnerID
        lblOWNER_MEI.Text = sKeiyakuList.OwnerMei
    End Sub

    ''' <summary>
    ''' ユーザ検索(frmUser)で選んだ担当者を対応履歴の行に設定する（sUserMst は呼び出し前に設定される）
    ''' </summary>
    ''' <param name="intKbn">検索区分（対応担当者は 2）</param>
    ''' <param name="intRow">対応履歴の行</param>
    Public Sub setTaioHist(ByVal intKbn As Integer, ByVal intRow As Integer)
        ' Ignores a row index that no longer exists, for example after the grid was cleared while
        ' the search was open.
        If intRow < 0 OrElse intRow >= dgvTaioHist.Rows.Count Then Exit Sub
        ' Reads the property that the search form sets before calling. Writing the cell raises
        ' CellValueChanged, which marks the record as changed.
        dgvTaioHist.Rows(intRow).Cells(colTAIO_TANTO_ID.Name).Value = sUserMst.UserID
        dgvTaioHist.Rows(intRow).Cells(colTAIO_TANTO_MEI.Name).Value = sUserMst.UserMei
    End Sub

#End Region

#Region "入力チェック"

    ''' <summary>
    ''' Runs on leaving the receipt staff box. Cancelling keeps focus in the box.
    ''' </summary>
    Private Sub txtRCPT_TANTO_ID_Validating(sender As Object, e As CancelEventArgs) Handles txtRCPT_TANTO_ID.Validating
        Dim ctlControl As New CommonControl
        Dim cm As New CommonMsg
        Dim RCPT_TANTO_MEI As String = ""

        ' A blank ID passes here. SaveDataCheck reports it as missing when saving.
        If Not String.IsNullOrWhiteSpace(txtRCPT_TANTO_ID.Text) Then
            'ユーザマスタ存在チェック
            RCPT_TANTO_MEI = ctlControl.GetTantoMei(txtRCPT_TANTO_ID.Text, 0)
            ' A blank name is taken to mean the user does not exist.
            If String.IsNullOrWhiteSpace(RCPT_TANTO_MEI) Then
                cm.DispMsg("E0100", _strDefaultFormText, txtRCPT_TANTO_ID.Text, "ユーザマスタ", "", "", "")
                txtRCPT_TANTO_ID.SelectAll()
                ' Keeps focus in the box until a valid ID is entered or the box is emptied.
                e.Cancel = True
            End If
        End If
        ' Runs in every case, so the label shows the name, or is emptied for a blank or unknown
        ' ID.
        lblUketanto.Text = RCPT_TANTO_MEI
    End Sub

    ''' <summary>
    ''' Blank is allowed. When the number is not found, focus stays in the box.
    ''' </summary>
    Private Sub txtBUKKEN_NO_Validating(sender As Object, e As CancelEventArgs) Handles txtBUKKEN_NO.Validating
        Dim ctlControl As New CommonControl
        Dim cm As New CommonMsg

        If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
            '物件マスタ存在チェック
            If String.IsNullOrWhiteSpace(ctlControl.GetBukkenNo(CInt(txtBUKKEN_NO.Text))) Then
                ' E0100 with the typed number and the master's name.
                cm.DispMsg("E0100", _strDefaultFormText, txtBUKKEN_NO.Text, "物件情報", "", "", "")
                txtBUKKEN_NO.SelectAll()
                ' Keeps focus until a valid number is entered or the box is emptied.
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validated runs only after Validating has passed, so the number is known to exist or the box
    ''' is blank.
    ''' </summary>
    Private Sub txtBUKKEN_NO_Validated(sender As Object, e As EventArgs) Handles txtBUKKEN_NO.Validated
        Dim ctlControl As New CommonControl
        If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
            ' 戻り値は「物件ID,物件名」
            Dim wk As String() = ctlControl.GetBukkenNo(CInt(txtBUKKEN_NO.Text)).Split(","c)
            ' The lookup returns "ID,name", so "105,ABC" gives ID 105 and name ABC.
            lblBUKKEN_ID.Text = wk(0)
            ' A result without a comma leaves the name blank.
            lblBUKKEN_MEI.Text = If(wk.Length > 1, wk(1), "")
        Else
            ' An emptied box also clears the stored ID, so no ID is saved.
            lblBUKKEN_ID.Text = ""
            lblBUKKEN_MEI.Text = ""
        End If

        ' As in txtBUKKEN_NO_Edit, this runs before the remembered number is updated, so a changed
        ' property clears the room.
        ctlRoomNo()

        ' Records the current property for the next comparison.
        If Not _beforeBukkenNo = Me.txtBUKKEN_NO.Text Then _beforeBukkenNo = Me.txtBUKKEN_NO.Text
    End Sub

    ''' <summary>
    ''' 物件が入力されている時だけ部屋番号を入力可能にする。物件が変わったら部屋番号をクリアする
    ''' </summary>
    Private Sub ctlRoomNo()
        ' The room number box, list button and list are usable only while a property number is
        ' entered.
        If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
            txtROOM_NO.Enabled = True
            btnLst.Enabled = True
            lstROOM_NO.Enabled = True

            ' The room is cleared only when the property differs from the remembered one and a
            ' room is entered. Callers that want to keep the room set _beforeBukkenNo first.
            If Not _beforeBukkenNo = Me.txtBUKKEN_NO.Text AndAlso Not String.IsNullOrWhiteSpace(Me.txtROOM_NO.Text) Then
                Me.txtROOM_NO.Text = ""
                lblROOM_ID.Text = ""
            End If
        Else
            ' With no property, the room fields are emptied and the room controls disabled.
            lblROOM_ID.Text = ""
            txtROOM_NO.Text = ""
            txtROOM_NO.Enabled = False
            btnLst.Enabled = False
            lstROOM_NO.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Runs on leaving the room number box. Cancelling keeps focus in the box.
    ''' </summary>
    Private Sub txtROOM_NO_Validating(sender As Object, e As CancelEventArgs) Handles txtROOM_NO.Validating
        Dim ctlControl As New CommonControl
        Dim cm As New CommonMsg
        Dim RoomId As String = ""

        ' A blank room is allowed.
        If Not String.IsNullOrWhiteSpace(txtROOM_NO.Text) Then
            '部屋マスタ存在チェック（物件が決まっていない時は存在しない扱い）
            If Not String.IsNullOrWhiteSpace(lblBUKKEN_ID.Text) Then
                ' A room is looked up only within the property in lblBUKKEN_ID. Without a
                ' property, any room number fails.
                RoomId = ctlControl.GetRoomNo(txtROOM_NO.Text, CInt(lblBUKKEN_ID.Text))
            End If
            ' A blank result is taken to mean the room was not found.
            If String.IsNullOrWhiteSpace(RoomId) Then
                cm.DispMsg("E0100", _strDefaultFormText, txtROOM_NO.Text, "部屋情報", "", "", "")
                txtROOM_NO.SelectAll()
                ' Keeps focus in the box until a valid room is entered or the box is emptied.
                e.Cancel = True
            End If
        End If
        ' Stores the room ID for saving. The value is blank when the room is blank or not found.
        lblROOM_ID.Text = RoomId
    End Sub

    ''' <summary>
    ''' Only reachable with a property number, because ctlRoomNo disables the button otherwise.
    ''' </summary>
    Private Sub btnLst_Click(sender As Object, e As EventArgs) Handles btnLst.Click
        Dim sql As New System.Text.StringBuilder
        Dim dt As DataTable
        Dim dtPrm As DataTable

        sql.Append("SELECT ROOM_NO ")
        sql.Append("FROM T_ROOM ")
        sql.Append("WHERE BUKKEN_ID = @BUKKEN_ID ")
        ' Lists only rooms not soft-deleted.
        sql.Append("AND DFG = 0")

        dtPrm = CreateParamDataTable()
        ' The ID text is passed for an Int parameter, and its conversion is left to
        ' AddParamDataTable.
        AddParamDataTable(dtPrm, "@BUKKEN_ID", SqlDbType.Int, lblBUKKEN_ID.Text)

        dt = GetDataTable(sql.ToString, dtPrm)
        LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Info(mdlCommandTextWithParameters)

        ' When the property has no rooms, nothing is shown.
        If dt.Rows.Count > 0 Then
            ' 1行17px、最大255px
            If (dt.Rows.Count + 2) * 17 < 255 Then
                lstROOM_NO.Height = (dt.Rows.Count + 2) * 17
            Else
                lstROOM_NO.Height = 255
            End If

            lstROOM_NO.Visible = True
            lstROOM_NO.Enabled = True
            ' Binding the query result fills the list, and DisplayMember shows its ROOM_NO column.
            lstROOM_NO.DataSource = dt
            lstROOM_NO.DisplayMember = "ROOM_NO"

            ' Focus moves into the list, so leaving it hides it through lstROOM_NO_Leave.
            lstROOM_NO.Focus()
        End If
    End Sub

    Private Sub lstROOM_NO_Click(sender As Object, e As EventArgs) Handles lstROOM_NO.Click
        ' Copies the chosen room number. Focus returning to the text box makes the list lose focus
        ' as well.
        txtROOM_NO.Text = lstROOM_NO.Text
        txtROOM_NO.Focus()
        ' Hides the list now that a room is chosen.
        lstROOM_NO.Visible = False
    End Sub

    Private Sub lstROOM_NO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lstROOM_NO.KeyPress
        ' Any key press takes the highlighted item. Focus is not moved back to the text box.
        txtROOM_NO.Text = lstROOM_NO.Text
        ' Hides the list once an item is taken.
        lstROOM_NO.Visible = False
    End Sub

    Private Sub lstROOM_NO_Leave(sender As Object, e As EventArgs) Handles lstROOM_NO.Leave
        ' Hides the list whenever focus leaves it, whether or not a room was chosen.
        lstROOM_NO.Visible = False
    End Sub

    ''' <summary>
    ''' Runs on leaving the contract holder box. Blank is allowed.
    ''' </summary>
    Private Sub txtKYS_ID_Validating(sender As Object, e As CancelEventArgs) Handles txtKYS_ID.Validating
        Dim ctlControl As New CommonControl
        Dim cm As New CommonMsg
        Dim KYS_MEI As String = ""

        If Not String.IsNullOrWhiteSpace(txtKYS_ID.Text) Then
            '契約者マスタ存在チェック
            KYS_MEI = ctlControl.GetKYSMei(CInt(txtKYS_ID.Text), 0)
            ' A blank name is taken to mean the contract holder does not exist.
            If String.IsNullOrWhiteSpace(KYS_MEI) Then
                cm.DispMsg("E0100", _strDefaultFormText, txtKYS_ID.Text, "契約者マスタ", "", "", "")
                txtKYS_ID.SelectAll()
                ' Keeps focus in the box until a valid ID is entered or the box is emptied.
                e.Cancel = True
            End If
        End If
        ' The name label is filled, or emptied for a blank or unknown ID.
        lblKYS_MEI.Text = KYS_MEI
    End Sub

    ''' <summary>
    ''' Runs on leaving the owner box. Blank is allowed.
    ''' </summary>
    Private Sub txtOWNER_ID_Validating(sender As Object, e As CancelEventArgs) Handles txtOWNER_ID.Validating
        Dim ctlControl As New CommonControl
        Dim cm As New CommonMsg
        Dim OWNER_MEI As String = ""

        If Not String.IsNullOrWhiteSpace(txtOWNER_ID.Text) Then
            '家主マスタ存在チェック
            OWNER_MEI = ctlControl.GetOwnerMei(CInt(txtOWNER_ID.Text), 0)
            ' A blank name is taken to mean the owner does not exist.
            If String.IsNullOrWhiteSpace(OWNER_MEI) Then
                cm.DispMsg("E0100", _strDefaultFormText, txtOWNER_ID.Text, "家主マスタ", "", "", "")
                txtOWNER_ID.SelectAll()
                ' Keeps focus in the box until a valid ID is entered or the box is emptied.
                e.Cancel = True
            End If
        End If
        ' The name label is filled, or emptied for a blank or unknown ID.
        lblOWNER_MEI.Text = OWNER_MEI
    End Sub

    ''' <summary>
    ''' Checks only that the contract exists. The name labels are not touched.
    ''' </summary>
    Private Sub txtKEIYAKU_ID_Validating(sender As Object, e As CancelEventArgs) Handles txtKEIYAKU_ID.Validating
        Dim cm As New CommonMsg
        ' Logs the statement and any failure.
        Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)

        If Not String.IsNullOrWhiteSpace(txtKEIYAKU_ID.Text) Then
            Try
                '契約の存在チェック
                Dim sql As New System.Text.StringBuilder
                ' Only the ID is selected, because the row count is all that matters.
                sql.Append("SELECT KEIYAKU_ID FROM T_KEIYAKU ")
                sql.Append("WHERE KEIYAKU_ID = @KEIYAKU_ID")

                Dim dtPrm As DataTable = CreateParamDataTable()
                ' CInt throws for text that is not a number. The catch then reports E0028 and
                ' cancels.
                AddParamDataTable(dtPrm, "@KEIYAKU_ID", SqlDbType.Int, CInt(txtKEIYAKU_ID.Text))

                Dim dt As DataTable = GetDataTable(sql.ToString, dtPrm)
                Log.Info(mdlCommandTextWithParameters)

                ' No row means the contract number does not exist.
                If dt.Rows.Count = 0 Then
                    cm.DispMsg("E0100", _strDefaultFormText, txtKEIYAKU_ID.Text, "契約情報", "", "", "")
                    txtKEIYAKU_ID.SelectAll()
                    e.Cancel = True
                End If
            Catch ex As Exception
                cm.DispMsg("E0028", _strDefaultFormText, "契約情報の取得", "", "", "", "")
                Log.Error(ex.StackTrace)
                ' A failed lookup also keeps focus in the box.
                e.Cancel = True
            End Try
        End If
    End Sub

#End Region

#Region "対応履歴グリッド"

    ''' <summary>
    ''' 担当者の検索ボタンでユーザ検索を開く。選んだ担当者は setTaioHist で行に設定される
    ''' </summary>
    Private Sub dgvTaioHist_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvTaioHist.CellContentClick
        ' Only the staff search button column in data rows reacts. Header clicks give a row index
        ' of -1.
        If e.RowIndex < 0 OrElse e.ColumnIndex <> colTAIO_TANTO_SEARCH.Index Then Exit Sub

        ' 新規行のボタンの時は、行を追加してその行に設定する
        If dgvTaioHist.Rows(e.RowIndex).IsNewRow Then
            ' Rows.Add inserts the new row in front of the placeholder, so e.RowIndex now points
            ' at the added row.
            dgvTaioHist.Rows.Add()
        End If

        ' The row index is passed to the search so the chosen user is written back to this row
        ' through setTaioHist.
        Dim frm As New frmUser(Me, 0, 2, e.RowIndex) With {.Owner = Me}
        frm.Show()
        frm.Activate()
        ' Disabled while the modeless user search is open, as with the other search buttons.
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' 担当者IDを入力した時は、ユーザマスタから担当者名を表示する
    ''' </summary>
    Private Sub dgvTaioHist_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgvTaioHist.CellValidating
        ' Only the staff ID column is looked up.
        If e.RowIndex < 0 OrElse e.ColumnIndex <> colTAIO_TANTO_ID.Index Then Exit Sub
        ' Cells that were only passed through without editing, and the placeholder row, are not
        ' looked up.
        If Not dgvTaioHist.IsCurrentCellDirty OrElse dgvTaioHist.Rows(e.RowIndex).IsNewRow Then Exit Sub

        Dim ctlControl As New CommonControl
        Dim cm As New CommonMsg
        ' FormattedValue is the edited text before it is committed to the cell.
        Dim strTantoId As String = If(e.FormattedValue Is Nothing, "", e.FormattedValue.ToString)
        Dim strTantoMei As String = ""

        ' A blank ID skips the lookup and clears the name below.
        If Not String.IsNullOrWhiteSpace(strTantoId) Then
            'ユーザマスタ存在チェック
            strTantoMei = ctlControl.GetTantoMei(strTantoId, 0)
            If String.IsNullOrWhiteSpace(strTantoMei) Then
                cm.DispMsg("E0100", _strDefaultFormText, strTantoId, "ユーザマスタ", "", "", "")
                ' Keeps the editor open on the unknown ID, and the name cell is left unchanged.
                e.Cancel = True
                Exit Sub
            End If
        End If
        ' Fills the name for a valid ID, or clears it when the ID was emptied.
        dgvTaioHist.Rows(e.RowIndex).Cells(colTAIO_TANTO_MEI.Name).Value = strTantoMei
    End Sub

    ''' <summary>
    ''' Deleting a row raises no CellValueChanged, so this handler sets the change flag instead.
    ''' </summary>
    Private Sub dgvTaioHist_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles dgvTaioHist.UserDeletingRow
        ' 行の削除は CellValueChanged が発生しないため、ここで変更フラグを立てる
        _flgDirty = True
    End Sub

#End Region

    ''' <summary>
    ''' フォームのDisposeイベント時の処理を記述します。
    ''' </summary>
    Private Sub FrmToiawaseEnt_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' 呼び元のフォームを使用可能状態に戻す
        _frmToiawaseList.Enabled = True
    End Sub

    '---------------------------------------------------------------------------
    ' Private Sub BtnEnd_Click
    ' 機能    : 終了ボタンクリック時
    '---------------------------------------------------------------------------
    Private Sub BtnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click

        ' 自分の画面を閉じる
        Me.Close()

    End Sub

End Class
