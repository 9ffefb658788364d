' Drives a dialog that registers, edits or soft-deletes one M_FURIKAE_INFO row for the company
' that the parent frmKanrizyoho passes in, with the mode fixed in the constructor. Load wires
' change tracking, applies the operation permission and fills the three combo boxes, then shows an
' empty, editable or read-only record. BtnExc_Click asks for confirmation and runs SaveDataCheck;
' for a delete it also checks M_KYS for references, then writes operation-log entries and
' dispatches to InsertSQL, UpdateSQL or DeleteSQL, each running its own transaction on the shared
' connection. Update and delete detect concurrent edits by re-reading UPDATETIME under a row lock
' and comparing it with the value saved at load. After a save the dialog closes itself and asks
' the parent to refresh.
Imports System.Drawing.Printing
Imports log4net
Imports System.Data
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Text
Imports System.Text.RegularExpressions
Imports REMS.Common
Imports REMS.CommonFormat
Imports REMS.CommonControl
Imports REMS.CommonMsg
Public Class frmKanrizyohoFurikaeInfoEnt
    ''' <summary>
    ''' Set only in the constructor. Load, BtnExc_Click and SaveDataCheck all branch on it, and a
    ''' value outside the three FORMMODE cases is reported with E0028 instead of being acted on.
    ''' </summary>
    Private ReadOnly intMode As Integer
    ''' <summary>
    ''' Passed to CreateCustomLog both when the form loads and again on each click of the execute
    ''' button.
    ''' </summary>
    Private ReadOnly _log4netLogName As String = "口座振替詳細設定"

    ''' <summary>
    ''' Starts as the designer caption. SetIns, SetUpd or SetDel then replace it with a
    ''' mode-specific title, and it is the caption given to most CommonMsg dialogs in this class.
    ''' </summary>
    Private _strDefaultFormText As String
    ''' <summary>
    ''' Parent screen. It is re-enabled when this form closes or is disposed, and after a save it is
    ''' told to refresh through GetSogo_Koza and ExcFurikaeInfoEnt_Validated.
    ''' </summary>
    Private _frmKanrizyoho As frmKanrizyoho
    ''' <summary>
    ''' Used only by SetCmbKoza, as the SmallInt filter that limits the account combo to this
    ''' company's accounts.
    ''' </summary>
    Private _intCompanyId As Integer
    ''' <summary>
    ''' Key of the record being edited or deleted. It stays -1 in insert mode because that is the
    ''' default of the constructor's optional argument, and SaveDataCheck rejects update or delete
    ''' when it is 0 or less.
    ''' </summary>
    Private _intFurikaeInfoId As Integer
    ''' <summary>
    ''' Set by ControlsChanged on any text, combo or checkbox change. SaveDataCheck refuses to
    ''' insert or update while it is False, and SetUpd and a successful UpdateSQL reset it.
    ''' </summary>
    Private _flgDirty As Boolean = False
    ''' <summary>
    ''' These two flags gate ChkSend_Rcv_FileMei per field. A file name loaded from the record is
    ''' compared against the table only after it has been edited, so an unchanged name never matches
    ''' the record's own row.
    ''' </summary>
    Private _flgDirtySendFileMei As Boolean = False
    Private _flgDirtyRcvFileMei As Boolean = False
    ''' <summary>
    ''' Filled by GetFURIKAE_INFO with the CommonFormat string of UPDATETIME and compared as a
    ''' string in LockFURIKAE_INFO. The concurrency check therefore works only to the precision that
    ''' CNGStringDateTime keeps.
    ''' </summary>
    Private _beforeUpdateTime As String
    '変更しようとしているデータの更新日時

#Region "New"

    ''' <summary>
    ''' Only stores its arguments; all loading waits for the Load event, so the mode and ids must be
    ''' given here and cannot change later. Leaving out targetFurikaeInfoId leaves the id at -1,
    ''' which is the insert case.
    ''' </summary>
    Public Sub New(ByVal frmOya As frmKanrizyoho, ByVal mode As Integer,
                      ByVal companyId As Integer, Optional targetFurikaeInfoId As Integer = -1)

        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _frmKanrizyoho = frmOya
        _strDefaultFormText = Me.Text

        intMode = mode
        _intCompanyId = companyId
        _intFurikaeInfoId = targetFurikaeInfoId
    End Sub

#End Region

#Region "Form Load"

    Private Sub frmKanrizyohoFurikaeInfoEnt_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' KeyPreview lets the form see KeyDown before the focused control does, which the
        ' Enter-to-next-field handler attached here needs.
        Me.KeyPreview = True
        AddHandler Me.KeyDown, AddressOf FrmKanrizyohoFurikaeInfoEnt_KeyDown

        ' Handlers are attached before the combos are bound and the record is shown, so those
        ' programmatic changes can raise ControlsChanged. SetUpd clears the dirty flags after
        ' loading for that reason.
        SetEvent(Me.Controls)

        'ログの作成
        CreateCustomLog(_log4netLogName)

        'ボタンの使用制限
        Call SosaKengen()

        ' The combos must be bound before SetUpd or SetDel assign SelectedValue from the loaded
        ' row, and before Init sets SelectedIndex to 0 on each of them.
        Call Me.SetCmb()

        Dim frmMsg As New CommonMsg
        ' An unknown mode shows E0028 and leaves the form open with no record loaded. BtnExc_Click
        ' refuses the same mode later.
        Select Case intMode
            Case FORMMODE.MODE_INS  '登録
                Call SetIns()

            Case FORMMODE.MODE_UPD  '更新
                Call SetUpd()

            Case FORMMODE.MODE_DEL  '削除
                Call SetDel()

            Case Else
                frmMsg.DispMsg("E0028", Me.Text, "処理モードが不正なため口座振替詳細設定の起動")
        End Select
    End Sub

    ''' <summary>
    ''' KeyDownイベント（KeyPreview=True時）
    ''' ※Enterキー時は次のコントロールにフォーカス
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FrmKanrizyohoFurikaeInfoEnt_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        ' The active control is identified by its ToString text. Any control whose text contains
        ' DataGridView or dgv keeps its own Enter handling, because this method returns early for
        ' it.
        Dim tNowAc As Control = Me.ActiveControl
        Dim tActvCtrlName As String = ""
        If tNowAc IsNot Nothing Then
            tActvCtrlName = tNowAc.ToString()
            If tActvCtrlName.Contains("DataGridView") Or tActvCtrlName.Contains("dgv") Then
                Return
            End If
        End If

        ' Enter moves forward through the tab order and Shift+Enter moves backward, because
        ' ProcessTabKey takes True for forward. Marking the event handled stops the focused
        ' control from also acting on Enter.
        If e.KeyCode = Keys.Enter Then
            'Shiftが押されている
            Dim down As Boolean = Not e.Shift
            '次のコントロールにフォーカスを移動する
            Me.ProcessTabKey(down)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' フォーム上（直下のみ）のすべてのコントロールのイベントを設定する
    ''' </summary>
    ''' <param name="Controls"></param>
    ''' <remarks></remarks>
    Private Sub SetEvent(ByVal Controls As Object)
        ' Walks only the form's own Controls collection. A text box, combo or checkbox placed
        ' inside a panel or group box gets neither the key filter nor dirty tracking from here.
        For Each ctl As Control In Controls

            If TypeOf ctl Is System.Windows.Forms.TextBox Then
                With CType(ctl, System.Windows.Forms.TextBox)
                    ' Key filtering is delegated to Common.TextBox_KeyPress, and the text change
                    ' handler feeds the shared dirty flag.
                    AddHandler ctl.KeyPress, AddressOf TextBox_KeyPress
                    AddHandler ctl.TextChanged, AddressOf ControlsChanged
                End With
            End If

            If TypeOf ctl Is System.Windows.Forms.ComboBox Then
                With CType(ctl, System.Windows.Forms.ComboBox)
                    AddHandler .SelectedValueChanged, AddressOf ControlsChanged
                End With
            End If

            If TypeOf ctl Is System.Windows.Forms.CheckBox Then
                With CType(ctl, System.Windows.Forms.CheckBox)
                    AddHandler .CheckedChanged, AddressOf ControlsChanged
                End With
            End If
        Next
    End Sub

    Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs)

        ' Delegates to Common, so every text box wired in SetEvent uses the same key filter.
        Dim cmn As New Common
        cmn.TextBox_KeyPress(sender, e)

    End Sub

    ''' <summary>
    ''' イベント：テキスト変更時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ControlsChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Changes made by code while the form loads count as well. Only this handler sets the flag
        ' to True.
        _flgDirty = True
    End Sub

    ''' <summary>操作権限によるコントロール制御</summary>
    ''' <remarks>重要：初期表示時に実行</remarks>
    Private Sub SosaKengen()
        ' Without the KANRIZYOHO_02 permission, every control whose name contains btn is disabled,
        ' btnExc included, so the user can view the record but not save it.
        Dim cmn As Common = New Common
        If cmn.isSosakengen(sLoginInfo.LoginUserID, "KANRIZYOHO_02") = False Then    'テーブル/処理: M_担当者/管理状況画面
            For Each ctl As Control In cmn.GetAllControls(Me)
                If ctl.Name.Contains("btn") Then
                    ctl.Enabled = False
                End If
            Next
        End If

        ' btnEnd is re-enabled unconditionally so the dialog can always be closed, even when the
        ' loop above disabled it.
        btnEnd.Enabled = True
    End Sub

    Private Sub SetCmb()
        ' The account combo gets a leading blank row whose id is an empty string. This lets Init
        ' select index 0 as an empty choice and lets a null KOUZA_SEQ_NO select that row.
        SetCmbKoza(Me.cmbKouzaItem, True)
        '振替日
        SetComboBox.SetCmbKbn(cmbFurikaeDate, True, 12)

        '税区分
        SetComboBox.SetCmbKbn(cmbTaxKbn, True, 22)

    End Sub

#End Region

    ''' <summary>
    ''' オブジェクトに自社口座一覧をセットする
    ''' </summary>
    ''' <param name="objCmb">セット先オブジェクト</param>
    ''' <param name="blnBlank">空行(True:あり、False:なし)</param>
    ''' <remarks></remarks>
    Public Function SetCmbKoza(objCmb As Object, blnBlank As Boolean) As Boolean

        ' Builds an in-memory two-column table (id, Name), optionally starting with a blank row,
        ' and fills it with the company's non-deleted accounts ordered by KOUZA_SEQ_NO. It then
        ' binds the table to the combo through late-bound DataSource, ValueMember and
        ' DisplayMember.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim strSQL As New StringBuilder
        Dim dt As DataTable
        Dim dr As DataRow
        Dim outDt As New DataTable

        outDt.Columns.Add("id", GetType(System.Object))
        outDt.Columns.Add("Name", GetType(System.String))

        ' The blank row's id is "", so assigning SelectedValue = "" later selects this row.
        If blnBlank = True Then outDt.Rows.Add("", "")

        Try
            Dim dtParam As New DataTable

            ' The display text is bank name, one space, then branch name. With the LEFT JOIN, an
            ' account whose bank and branch codes find no M_BANK row still appears, with a null
            ' joined name.
            strSQL.Append("SELECT a.KOUZA_SEQ_NO, b.BANK_MEI + SPACE(1) + b.BRANCH_MEI AS COMPANY_KOUZA_MEI ")
            strSQL.Append("FROM M_COMPANY_KOUZA a ")
            strSQL.Append("LEFT JOIN M_BANK b ON a.BANK_CD = b.BANK_CD AND a.BRANCH_CD = b.BRANCH_CD ")
            strSQL.Append("WHERE a.COMPANY_ID = @COMPANY_ID ")
            strSQL.Append("AND a.DFG = " & COMMON_FLG.OFF)
            strSQL.Append(" ORDER BY a.KOUZA_SEQ_NO")

            dtParam = CreateParamDataTable()
            Call AddParamDataTable(dtParam, "@COMPANY_ID", SqlDbType.SmallInt, _intCompanyId)

            dt = GetDataTable(strSQL.ToString, dtParam)

            log.Info(mdlCommandTextWithParameters)

            For Each dr In dt.Rows
                ' A null joined name becomes an empty display string through DBNull.ToString.
                outDt.Rows.Add(dr("KOUZA_SEQ_NO"), dr("COMPANY_KOUZA_MEI").ToString)
            Next
        Catch ex As Exception
            ' If the query fails, the combo is still bound below and holds only the blank row,
            ' when one was requested.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
        Finally
            dt = Nothing
            dr = Nothing
        End Try
        ' objCmb is typed Object, so these property sets are resolved at run time, and the caller
        ' must pass a control that has DataSource, ValueMember and DisplayMember.
        objCmb.DataSource = outDt
        objCmb.ValueMember = "id"
        objCmb.DisplayMember = "Name"

    End Function

    '画面項目Clear
    Private Sub Init()
        ' Clears by naming convention. Any control whose name contains lbl or txt is emptied, and
        ' any whose name contains cmb is reset to its first entry, which for the account combo is
        ' the blank row.
        Dim cmn As Common = New Common
        For Each ctl As Control In cmn.GetAllControls(Me)
            If ctl.Name.Contains("lbl") Or ctl.Name.Contains("txt") Then
                ctl.Text = Nothing
            ElseIf ctl.Name.Contains("cmb") Then
                ' SelectedIndex 0 throws on an empty combo, which is why Load runs SetCmb before
                ' any mode routine calls Init.
                CType(ctl, ComboBox).SelectedIndex = 0
                ctl.Controls.Clear()
            End If
        Next
    End Sub

#Region "SetMode"
    '登録
    Private Function SetIns() As Boolean
        Try
            ' Insert mode starts with empty fields. The id box is disabled because BtnExc_Click
            ' fills it from the sequence only at save time.
            Me.Text = "口座振替詳細設定(登録)"
            _strDefaultFormText = "口座振替詳細設定(登録)"
            Init()

            Me.txtFURIKAE_INFO_ID.Enabled = False
            Me.txtFURIKAE_INFO_MEI.Focus()


            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function
    '更新
    Private Function SetUpd() As Boolean
        Try
            Me.Text = "口座振替詳細設定(更新)"
            _strDefaultFormText = "口座振替詳細設定(更新)"
            Init()

            ' The id box is filled before loading because LockFURIKAE_INFO and the shared
            ' parameter builder read the key from this text box, not from the field.
            Me.txtFURIKAE_INFO_ID.Text = _intFurikaeInfoId

            '口座振替情報の表示
            If GetFURIKAE_INFO() Then
                _flgDirty = False
                _flgDirtySendFileMei = False
                _flgDirtyRcvFileMei = False
            Else
                ' On a missing or undisplayable record, it returns before disabling the id box and
                ' focusing the name field.
                Return False
            End If

            Me.txtFURIKAE_INFO_ID.Enabled = False
            Me.txtFURIKAE_INFO_MEI.Focus()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function
    '削除
    Private Function SetDel() As Boolean
        Try
            Me.Text = "口座振替詳細設定(削除)"
            _strDefaultFormText = "口座振替詳細設定(削除)"
            Init()

            ' The record is shown read-only: after loading, every control except those whose names
            ' contain btnExc or btnEnd is disabled. The dirty flags are left as loading set them,
            ' which SaveDataCheck ignores in delete mode.
            Me.txtFURIKAE_INFO_ID.Text = _intFurikaeInfoId
            GetFURIKAE_INFO()

            Dim cmn As Common = New Common
            For Each ctl As Control In cmn.GetAllControls(Me)
                If Not ctl.Name.Contains("btnExc") AndAlso Not ctl.Name.Contains("btnEnd") Then
                    ctl.Enabled = False
                End If
            Next

            Me.btnExc.Focus()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function
#End Region

    '口座振替情報の取得
    Private Function GetFURIKAE_INFO() As Boolean
        ' Reads the row by _intFurikaeInfoId with no DFG filter and shows it through
        ' DispFurikaeInfo. Only after that does it store UPDATETIME for the later concurrency
        ' check. Zero rows gives E0022, and a display failure or an exception gives E0028; each
        ' returns False.
        Dim frmMsg As New CommonMsg

        Dim Fmt As New CommonFormat
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim strSQL As New StringBuilder


            strSQL.Append("SELECT a.* ")
            strSQL.Append(" FROM M_FURIKAE_INFO a")
            strSQL.Append(" WHERE a.FURIKAE_INFO_ID = @FURIKAE_INFO_ID")
            strSQL.Append(" ORDER BY a.FURIKAE_INFO_ID")

            Dim dtParam As New DataTable
            dtParam = CreateParamDataTable()
            Call AddParamDataTable(dtParam, "@FURIKAE_INFO_ID", SqlDbType.Int, _intFurikaeInfoId)

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' The wait cursor is set before this query and put back to Default on success and in
            ' the Catch.
            Dim dt As DataTable = GetDataTable(strSQL.ToString, dtParam)

            log.Info(mdlCommandTextWithParameters)

            If dt.Rows.Count = 0 Then
                Call frmMsg.DispMsg("E0022", _strDefaultFormText, "口座振替情報マスタ")
                Return False
            End If
            If Not DispFurikaeInfo(dt.Rows(0)) Then
                Call frmMsg.DispMsg("E0028", _strDefaultFormText, "口座振替情報の表示")
                Return False
            End If

            ' Stored only after a successful display, as the formatted string that
            ' LockFURIKAE_INFO compares against.
            _beforeUpdateTime = Fmt.CNGStringDateTime(CDate(dt.Rows(0)("UPDATETIME")))

            System.Windows.Forms.Cursor.Current = Cursors.Default

            Return True
        Catch ex As Exception
            Call frmMsg.DispMsg("E0028", _strDefaultFormText, "口座振替情報マスタの取得")
            log.Error(ex.StackTrace)

            System.Windows.Forms.Cursor.Current = Cursors.Default
            Return False
        End Try

    End Function

    '口座振替情報の表示
    Private Function DispFurikaeInfo(ByVal dr As DataRow) As Boolean
        ' Copies one M_FURIKAE_INFO row into the controls. IIf evaluates both of its branches, so
        ' each column read here must exist in the row; otherwise the exception is logged and the
        ' function returns False.
        Dim cmn As Common = New Common
        Try
            Me.txtFURIKAE_INFO_ID.Text = dr("FURIKAE_INFO_ID").ToString
            Me.txtFURIKAE_INFO_MEI.Text = IIf(String.IsNullOrWhiteSpace(dr("FURIKAE_INFO_MEI").ToString), "", dr("FURIKAE_INFO_MEI").ToString)
            Me.txtFURIKAE_INFO_MEI_KANA.Text = IIf(String.IsNullOrWhiteSpace(dr("FURIKAE_INFO_MEI_KANA").ToString), "", dr("FURIKAE_INFO_MEI_KANA").ToString)
            Me.txtSEND_FILE_MEI.Text = IIf(String.IsNullOrWhiteSpace(dr("SEND_FILE_MEI").ToString), "", dr("SEND_FILE_MEI").ToString)
            Me.txtRCV_FILE_MEI.Text = IIf(String.IsNullOrWhiteSpace(dr("RCV_FILE_MEI").ToString), "", dr("RCV_FILE_MEI").ToString)

            ' A null or blank KOUZA_SEQ_NO maps to "", which selects the blank row that SetCmbKoza
            ' added. Any other value selects the account entry with that id.
            Me.cmbKouzaItem.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr("KOUZA_SEQ_NO").ToString), "", dr("KOUZA_SEQ_NO"))
            Me.txtITKS_CD.Text = IIf(String.IsNullOrWhiteSpace(dr("ITKS_CD").ToString), "", dr("ITKS_CD").ToString)
            Me.txtKAMEITEN_NO.Text = IIf(String.IsNullOrWhiteSpace(dr("KAMEITEN_NO").ToString), "", dr("KAMEITEN_NO").ToString)
            Me.txtITKS_MEI_KANA.Text = IIf(String.IsNullOrWhiteSpace(dr("ITKS_MEI_KANA").ToString), "", dr("ITKS_MEI_KANA").ToString)

            ' The transfer-day and tax combos follow the same rule. Whether "" finds an entry
            ' there depends on the lists that SetComboBox.SetCmbKbn built.
            Me.cmbFurikaeDate.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr("FURIKAE_DATE").ToString), "", dr("FURIKAE_DATE"))
            ' A null fee stays a blank box. Otherwise the "#,0" pattern gives "1,234" for 1234 and
            ' "0" for 0.
            Me.txtFURIKAE_FEE.Text = IIf(IsDBNull(dr("FURIKAE_FEE")), "", Format(cmn.FncConvZeno(dr("FURIKAE_FEE")), "#,0"))
            Me.cmbTaxKbn.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr("TAX_KBN").ToString), "", dr("TAX_KBN"))

            Return True
        Catch ex As Exception
            Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.Message & ex.StackTrace)
            Return False
        End Try
    End Function

#Region "実行"

    ''' <summary>
    ''' Orchestrates a save in this order: mode-specific confirmation, input checks, a reference
    ''' check for delete, a start entry in the operation log, the database call, a result message,
    ''' an end entry, and finally closing the form and notifying the parent. Each early Exit Sub or
    ''' Return, and the Catch, leave the form open for correction.
    ''' </summary>
    Private Sub BtnExc_Click(sender As Object, e As EventArgs) Handles btnExc.Click

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim frmMsg As New CommonMsg

        'ログの作成
        CreateCustomLog(_log4netLogName)

        Try
            'DB更新処理フラグ
            Dim intRet As Integer

            '実行しますか？メッセージの表示
            Dim msgRet As DialogResult
            Select Case intMode
                Case FORMMODE.MODE_INS  '登録
                    msgRet = frmMsg.DispMsg("Q0001", _strDefaultFormText)
                Case FORMMODE.MODE_UPD  '更新
                    msgRet = frmMsg.DispMsg("Q0003", _strDefaultFormText)
                Case FORMMODE.MODE_DEL  '削除
                    msgRet = frmMsg.DispMsg("Q0002", _strDefaultFormText)
                Case Else
                    Call frmMsg.DispMsg("E0028", _strDefaultFormText, "処理モードが不正なため実行確認メッセージの表示")
                    Exit Sub
            End Select

            ' Only an explicit No cancels; any other dialog result goes on to the checks.
            If msgRet = DialogResult.No Then
                Return
            End If

            '入力データチェック
            If SaveDataCheck() = False Then
                Exit Sub
            End If

            ' Deletion is blocked while any non-deleted M_KYS row still references this id. A
            ' query error stops here without a further message, because IsNotExistMstKys has
            ' already shown the exception text.
            If intMode = FORMMODE.MODE_DEL Then
                Select Case IsNotExistMstKys()
                    Case RET_VALUE.NOERROR
                    Case RET_VALUE.EXISTS
                        Call frmMsg.DispMsg("E0159", Me.Text)  'に登録されているため削除できません。
                        Exit Sub
                    Case RET_VALUE.ERROR_
                        Exit Sub
                End Select
            End If

            ' The start entry has to be written before any change, and if logging fails nothing is
            ' saved.
            If FuncOperationLog(CreateOperationLog(LOG_OPERATION.DSP_MODE_STRAT, Me.Text, Me.btnExc.Text & "処理開始")) = False Then
                Call frmMsg.DispMsg("E0001", _strDefaultFormText, "操作ログ")
                Exit Sub
            End If

            Select Case intMode
                Case FORMMODE.MODE_INS  '登録
                    ' The new id is taken from the sequence and written into the text box first,
                    ' because InsertSQL's parameter builder reads the key from that box. The
                    ' success message then shows this id.
                    Me.txtFURIKAE_INFO_ID.Text = GetSeqNum("seq_FURIKAE_INFO")   '口座振替ID
                    intRet = InsertSQL()
                Case FORMMODE.MODE_UPD  '更新
                    intRet = UpdateSQL()
                Case FORMMODE.MODE_DEL  '削除
                    intRet = DeleteSQL()
            End Select

            ' After ERROR_, the error message and an abnormal-end log entry are written. For both
            ' results, execution then continues to the end entry and the closing below.
            Select Case intRet
                Case RET_VALUE.NOERROR
                    Select Case intMode
                        Case FORMMODE.MODE_INS  '登録
                            '2.登録完了メッセージの表示
                            Call frmMsg.DispMsg("I0101", _strDefaultFormText, _strDefaultFormText, "口座振替ID：" & Me.txtFURIKAE_INFO_ID.Text)

                        Case FORMMODE.MODE_UPD  '更新
                            '2.更新完了メッセージの表示
                            Call frmMsg.DispMsg("I0101", _strDefaultFormText, _strDefaultFormText, "口座振替ID：" & _intFurikaeInfoId)

                        Case FORMMODE.MODE_DEL  '削除
                            '2.削除完了メッセージの表示
                            Call frmMsg.DispMsg("I0101", _strDefaultFormText, _strDefaultFormText, "口座振替ID：" & _intFurikaeInfoId)

                    End Select

                Case RET_VALUE.ERROR_
                    Call frmMsg.DispMsg("E0028", _strDefaultFormText, _strDefaultFormText)

                    If FuncOperationLog(CreateOperationLog(LOG_OPERATION.DSP_MODE_ERR_END, Me.Text, "異常終了：" & Me.btnExc.Text & "処理")) = False Then
                        Call frmMsg.DispMsg("E0001", _strDefaultFormText, "操作ログ")
                        Exit Sub
                    End If

            End Select

            If FuncOperationLog(CreateOperationLog(LOG_OPERATION.DSP_MODE_STRAT, Me.Text, Me.btnExc.Text & "処理終了")) = False Then
                Call frmMsg.DispMsg("E0001", _strDefaultFormText, "操作ログ")
                Exit Sub
            End If
            ' Closing runs first, which re-enables and refreshes the parent; then the parent's
            ' ExcFurikaeInfoEnt_Validated is called with this button's sender and arguments.
            BtnEnd_Click(sender, e)   '終了ボタン押下処理(Form Close)
            _frmKanrizyoho.ExcFurikaeInfoEnt_Validated(sender, e)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)

        End Try

    End Sub

    '使われているマスタキーの存在チェック 2016.02.10
    Private Function IsNotExistMstKys() As Integer
        ' Returns EXISTS when at least one M_KYS row with DFG off points at this FURIKAE_INFO_ID,
        ' NOERROR when none does, and ERROR_ after showing the exception. For example, one active
        ' M_KYS row referencing id 5 makes a delete of id 5 stop with E0159.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim strSQL As New StringBuilder

            strSQL.Append("SELECT ")
            strSQL.Append("  a.KYS_ID ")
            strSQL.Append(" FROM ")
            strSQL.Append("   M_KYS a ")
            strSQL.Append("WHERE a.DFG = " & COMMON_FLG.OFF)
            strSQL.Append("  AND a.FURIKAE_INFO_ID = @FURIKAE_INFO_ID ")

            Dim dtParam As New DataTable
            dtParam = CreateParamDataTable()
            Call AddParamDataTable(dtParam, "@FURIKAE_INFO_ID", SqlDbType.Int, _intFurikaeInfoId)

            Dim dt As DataTable = GetDataTable(strSQL.ToString, dtParam)

            log.Info(mdlCommandTextWithParameters)

            If dt.Rows.Count > 0 Then
                Return RET_VALUE.EXISTS
            End If

            Return RET_VALUE.NOERROR
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace.ToString)
            Return RET_VALUE.ERROR_
        End Try
    End Function

    ''' <summary>
    ''' Opens the connection, reads the command timeout and runs SetFURIKAE_INFO inside one
    ''' transaction, committing only when it returns True. One GetDateTime value serves as both the
    ''' create and the update timestamp, and ConnectionClose in Finally runs on every path,
    ''' including the returns inside Using.
    ''' </summary>
    Private Function InsertSQL() As Integer
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim cmn As New Common
            Dim intRet As Integer
            '戻り値：エラー情報

            Dim dtmCreateDate As Date = cmn.GetDateTime()  '作成(更新)日時取得

            Dim strTimeout As String
            Dim decKeikajikanVal As Decimal = -1D   '"指定なし値"

            '-----------------------------------------------------
            'コネクション確立
            '-----------------------------------------------------
            If ConnectionSet() = False Then

                Return RET_VALUE.ERROR_

            End If
            '-----------------------------------------------------
            'データベース操作タイムアウト値取得
            '-----------------------------------------------------
            strTimeout = GetDBCommandTimeOutSet()

            ' The command is bound to the shared Con and to this transaction, so ExecSqlCommand
            ' inside SetFURIKAE_INFO runs within it.
            Using command As New SqlCommand
                '-----------------------------------------------------
                'トランザクションの開始
                '-----------------------------------------------------
                Dim tran As SqlTransaction = Con.BeginTransaction()
                command.Connection = Con
                command.Transaction = tran

                '-----------------------------------------------------
                'データ設定
                '-----------------------------------------------------
                If SetFURIKAE_INFO(command, dtmCreateDate, strTimeout) = True Then
                    'コミット
                    tran.Commit()

                    Return RET_VALUE.NOERROR

                Else    '失敗した場合はロールバック

                    tran.Rollback()

                    Return RET_VALUE.ERROR_

                End If

            End Using

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return RET_VALUE.ERROR_
        Finally
            'コネクション切断
            ConnectionClose()
        End Try
    End Function

    ''' <summary>
    ''' データ設定(挿入)
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="createDate"></param>
    ''' <param name="strTimeout"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetFURIKAE_INFO(command As SqlCommand, createDate As Date, strTimeout As String) As Boolean
        ' Builds the full-column INSERT. The shared parameter builder supplies the editable
        ' columns plus UPDATEID and UPDATETIME, and this method adds only the insert-only columns
        ' DFG, CREATEID and CREATEDATE. The statement text is logged on both success and failure.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim frmMsg As New CommonMsg

        Try
            Dim strSQL As New StringBuilder

            strSQL.Append("INSERT INTO M_FURIKAE_INFO ")
            strSQL.Append("(FURIKAE_INFO_ID")
            strSQL.Append(",FURIKAE_INFO_MEI")
            strSQL.Append(",FURIKAE_INFO_MEI_KANA")
            strSQL.Append(",SEND_FILE_MEI")
            strSQL.Append(",RCV_FILE_MEI")
            strSQL.Append(",KOUZA_SEQ_NO")
            strSQL.Append(",ITKS_CD")
            strSQL.Append(",KAMEITEN_NO")
            strSQL.Append(",ITKS_MEI_KANA")
            strSQL.Append(",FURIKAE_DATE")
            strSQL.Append(",FURIKAE_FEE")
            strSQL.Append(",TAX_KBN")
            strSQL.Append(",DFG")
            strSQL.Append(",CREATEID")
            strSQL.Append(",CREATEDATE")
            strSQL.Append(",UPDATEID")
            strSQL.Append(",UPDATETIME")
            strSQL.Append(" ) VALUES ")
            strSQL.Append("(@FURIKAE_INFO_ID")
            strSQL.Append(",@FURIKAE_INFO_MEI")
            strSQL.Append(",@FURIKAE_INFO_MEI_KANA")
            strSQL.Append(",@SEND_FILE_MEI")
            strSQL.Append(",@RCV_FILE_MEI")
            strSQL.Append(",@KOUZA_SEQ_NO")
            strSQL.Append(",@ITKS_CD")
            strSQL.Append(",@KAMEITEN_NO")
            strSQL.Append(",@ITKS_MEI_KANA")
            strSQL.Append(",@FURIKAE_DATE")
            strSQL.Append(",@FURIKAE_FEE")
            strSQL.Append(",@TAX_KBN")
            strSQL.Append(",@DFG")
            strSQL.Append(",@CREATEID")
            strSQL.Append(",@CREATEDATE")
            strSQL.Append(",@UPDATEID")
            strSQL.Append(",@UPDATETIME")
            strSQL.Append(" ) ")

            Dim dtParam As DataTable = CreateParamDataTable()

            AddParamDataTable_FurikaeInfo(dtParam, createDate)
            Call AddParamDataTable(dtParam, "@DFG", SqlDbType.SmallInt, 0)   '削除フラグ
            Call AddParamDataTable(dtParam, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)   '作成者ID
            Call AddParamDataTable(dtParam, "@CREATEDATE", SqlDbType.DateTime2, createDate)   '作成日時

            If ExecSqlCommand(command, strSQL.ToString, dtParam, strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If

            log.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            log.Error(ex.Message & ex.StackTrace)
            Return False

        End Try
    End Function

    ''' <summary>
    ''' パラメタ設定(Add)
    ''' </summary>
    ''' <param name="dt"></param>
    ''' <param name="createDate"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function AddParamDataTable_FurikaeInfo(ByRef dt As DataTable, createDate As Date) As Boolean

        ' Shared by insert and update. It reads every value from the controls at call time, the
        ' key from txtFURIKAE_INFO_ID included, and rethrows any exception; the calling Set or Upd
        ' method then returns False and its transaction is rolled back.
        Try
            Dim cmn As Common = New Common

            Call AddParamDataTable(dt, "@FURIKAE_INFO_ID", SqlDbType.Int, Me.txtFURIKAE_INFO_ID.Text) '口座振替ID
            Call AddParamDataTable(dt, "@FURIKAE_INFO_MEI", SqlDbType.NVarChar, Me.txtFURIKAE_INFO_MEI.Text) '口座振替名
            ' Kana text is converted to half-width with StrConv Narrow before saving, so
            ' full-width katakana typed here is stored in narrow form.
            Call AddParamDataTable(dt, "@FURIKAE_INFO_MEI_KANA", SqlDbType.NVarChar, StrConv(Me.txtFURIKAE_INFO_MEI_KANA.Text, VbStrConv.Narrow)) '口座振替名カナ
            Call AddParamDataTable(dt, "@SEND_FILE_MEI", SqlDbType.VarChar, Me.txtSEND_FILE_MEI.Text) '送信ファイル名
            Call AddParamDataTable(dt, "@RCV_FILE_MEI", SqlDbType.VarChar, Me.txtRCV_FILE_MEI.Text) '受信ファイル名
            ' A blank combo selection is sent as "". Otherwise the id column of the selected item
            ' is read late-bound.
            Call AddParamDataTable(dt, "@KOUZA_SEQ_NO", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(Me.cmbKouzaItem.SelectedValue.ToString), "", Me.cmbKouzaItem.SelectedItem("id"))) '自社口座
            Call AddParamDataTable(dt, "@ITKS_CD", SqlDbType.VarChar, txtITKS_CD.Text) '委託者コード
            Call AddParamDataTable(dt, "@KAMEITEN_NO", SqlDbType.VarChar, txtKAMEITEN_NO.Text) '加盟店番号
            Call AddParamDataTable(dt, "@ITKS_MEI_KANA", SqlDbType.NVarChar, StrConv(txtITKS_MEI_KANA.Text, VbStrConv.Narrow)) '委託者カナ
            Call AddParamDataTable(dt, "@FURIKAE_DATE", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(Me.cmbFurikaeDate.SelectedValue.ToString), "", Me.cmbFurikaeDate.SelectedItem("id")))    '振替日
            ' The fee box normally holds grouped text left by TxtFURIKAE_FEE_Validated. After
            ' cmn.FncConvZeno, Decimal.Parse accepts the thousands separator, so "1,234" becomes
            ' 1234. A blank box is passed as "".
            If String.IsNullOrWhiteSpace(Me.txtFURIKAE_FEE.Text) Then
                Call AddParamDataTable(dt, "@FURIKAE_FEE", SqlDbType.Decimal, "")      '振替手数料
            Else
                Dim decVal As Decimal = Decimal.Parse(cmn.FncConvZeno(Me.txtFURIKAE_FEE.Text))
                Call AddParamDataTable(dt, "@FURIKAE_FEE", SqlDbType.Decimal, decVal)      '振替手数料
            End If
            Call AddParamDataTable(dt, "@TAX_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(Me.cmbTaxKbn.SelectedValue.ToString), "", Me.cmbTaxKbn.SelectedItem("id")))           '税区分

            Call AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)   '更新者ID
            Call AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)   '更新日時

            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Runs the lock and the update in one transaction. LockFURIKAE_INFO holds the row and confirms
    ''' it is unchanged since loading, and UpdFURIKAE_INFO then writes it. Only when both succeed is
    ''' the transaction committed and the dirty flags cleared; otherwise it is rolled back.
    ''' </summary>
    Private Function UpdateSQL() As Integer
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim cmn As New Common
            Dim intRet As Integer
            '戻り値：エラー情報

            Dim dtmCreateDate As Date = cmn.GetDateTime()  '作成(更新)日時取得

            Dim strTimeout As String

            '-----------------------------------------------------
            'コネクション確立
            '-----------------------------------------------------
            If ConnectionSet() = False Then

                Return RET_VALUE.ERROR_

            End If
            '-----------------------------------------------------
            'データベース操作タイムアウト値取得
            '-----------------------------------------------------
            strTimeout = GetDBCommandTimeOutSet()

            Using command As New SqlCommand
                '-----------------------------------------------------
                'トランザクションの開始
                '-----------------------------------------------------
                Dim tran As SqlTransaction = Con.BeginTransaction()
                command.Connection = Con
                command.Transaction = tran

                ' Stays False unless both the lock and the update succeed, so any failure takes
                ' the rollback branch.
                Dim blnUpdateOK As Boolean = False

                '-----------------------------------------------------
                'テーブルロック
                '-----------------------------------------------------
                If LockFURIKAE_INFO(command) = True Then
                    'データ更新
                    If UpdFURIKAE_INFO(command, dtmCreateDate, strTimeout) = True Then
                        blnUpdateOK = True
                    End If
                End If
                '-----------------------------------------------------
                '更新できたのならコミット
                '-----------------------------------------------------
                If blnUpdateOK = True Then
                    tran.Commit()

                    'フラグの初期化
                    _flgDirty = False
                    _flgDirtySendFileMei = False
                    _flgDirtyRcvFileMei = False

                    Return RET_VALUE.NOERROR

                Else
                    tran.Rollback()

                    Return RET_VALUE.ERROR_

                End If

            End Using

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return RET_VALUE.ERROR_
        Finally
            'コネクション切断
            ConnectionClose()
        End Try
    End Function

    ''' <summary>ロックマスタ(M_FURIKAE_INFO)</summary>
    ''' <param name="command"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LockFURIKAE_INFO(command As SqlClient.SqlCommand) As Boolean
        ' Reads the row's UPDATETIME through the transaction's command with UPDLOCK and ROWLOCK,
        ' which keeps the row locked against other updaters until commit or rollback. NOWAIT makes
        ' SQL Server fail at once if another session holds the lock; that lands in the Catch and
        ' shows E0028.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim frmMsg As New CommonMsg

        Try

            Dim fmt As New CommonFormat

            Dim strSQL As New StringBuilder

            '---------------------------
            'SELコマンドの作成
            '---------------------------
            Dim dtParam As New DataTable
            dtParam = CreateParamDataTable()
            ' The key comes from the text box, which SetUpd and SetDel filled from the
            ' constructor's id.
            Call AddParamDataTable(dtParam, "@FURIKAE_INFO_ID", SqlDbType.Int, Me.txtFURIKAE_INFO_ID.Text) '口座振替ID

            strSQL.Append("SELECT UPDATETIME FROM M_FURIKAE_INFO WITH(UPDLOCK, ROWLOCK, NOWAIT) ")
            strSQL.Append("WHERE FURIKAE_INFO_ID = @FURIKAE_INFO_ID ")

            '-----------------------------------------------------
            'コマンド実行
            '-----------------------------------------------------
            Dim dt As DataTable = GetDataTable(command, strSQL.ToString, dtParam)

            log.Info(mdlCommandTextWithParameters)

            '-----------------------------------------------------
            '件数が１件以外はエラー
            '-----------------------------------------------------
            If dt.Rows.Count() <> 1 Then
                'フォームファイルを指して「テーブルロック処理に失敗しました。」を表示
                Call frmMsg.DispMsg("E0028", _strDefaultFormText, "テーブルロック")
                ' Zero rows, as when the row no longer exists, counts as a lock failure, and so
                ' does more than one row.
                log.Error(frmMsg.GetMsg("E0028", "テーブルロック"))
                Return False
            End If
            '-----------------------------------------------------
            '更新日時が異なる場合はエラー
            '-----------------------------------------------------
            If Not _beforeUpdateTime.Equals(fmt.CNGStringDateTime(CDate(dt.Rows(0)("UPDATETIME")))) Then
                ' A different timestamp means the row was saved again after this form loaded it.
                ' The caller then rolls back without writing anything.
                Call frmMsg.DispMsg("E0015", _strDefaultFormText)
                log.Error(frmMsg.GetMsg("E0015"))
                Return False
            End If

            Return True

        Catch ex As Exception
            Call frmMsg.DispMsg("E0028", Me.Text, "口座振替情報マスタのロック")
            log.Error(ex.StackTrace)

            Return False

        End Try
    End Function

    ''' <summary>更新(M_FURIKAE_INFO)</summary>
    ''' <param name="command"></param>
    ''' <param name="createDate"></param>
    ''' <param name="strTimeout"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function UpdFURIKAE_INFO(command As SqlCommand, createDate As Date, strTimeout As String) As Boolean
        ' Overwrites every editable column and the update stamp, leaving CREATEID, CREATEDATE and
        ' DFG as they are. The WHERE uses the same @FURIKAE_INFO_ID that the shared builder took
        ' from the text box.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim frmMsg As New CommonMsg

        Try
            '-----------------------------------------------------
            'SQLコマンドの作成
            '-----------------------------------------------------
            Dim strSQL As New StringBuilder

            strSQL.Append("UPDATE M_FURIKAE_INFO SET ")
            strSQL.Append(" FURIKAE_INFO_MEI = @FURIKAE_INFO_MEI")
            strSQL.Append(",FURIKAE_INFO_MEI_KANA = @FURIKAE_INFO_MEI_KANA")
            strSQL.Append(",SEND_FILE_MEI = @SEND_FILE_MEI")
            strSQL.Append(",RCV_FILE_MEI = @RCV_FILE_MEI")

            strSQL.Append(",KOUZA_SEQ_NO = @KOUZA_SEQ_NO")
            strSQL.Append(",ITKS_CD = @ITKS_CD")
            strSQL.Append(",KAMEITEN_NO = @KAMEITEN_NO")
            strSQL.Append(",ITKS_MEI_KANA = @ITKS_MEI_KANA")

            strSQL.Append(",FURIKAE_DATE = @FURIKAE_DATE")
            strSQL.Append(",FURIKAE_FEE = @FURIKAE_FEE")
            strSQL.Append(",TAX_KBN = @TAX_KBN")
            strSQL.Append(",UPDATEID = @UPDATEID")
            strSQL.Append(",UPDATETIME = @UPDATETIME")


            strSQL.Append(" WHERE FURIKAE_INFO_ID = @FURIKAE_INFO_ID ")

            'パラメタをデータテーブルに追加
            Dim dtParam As DataTable = CreateParamDataTable()


            Call AddParamDataTable_FurikaeInfo(dtParam, createDate)


            '-----------------------------------------------------
            'トランザクション内によるコマンド実行
            '-----------------------------------------------------
            If ExecSqlCommand(command, strSQL.ToString, dtParam, strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If

            log.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            log.Error(ex.Message & ex.StackTrace)
            Return False

        End Try
    End Function

    ''' <summary>
    ''' Follows the same lock, write, then commit-or-rollback pattern as UpdateSQL, but the write is
    ''' DelFURIKAE_INFO. The dirty flags are not touched here.
    ''' </summary>
    Private Function DeleteSQL() As Integer
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim cmn As New Common
            Dim intRet As Integer
            '戻り値：エラー情報

            Dim dtmCreateDate As Date = cmn.GetDateTime()  '作成(更新)日時取得

            Dim strTimeout As String

            '-----------------------------------------------------
            'コネクション確立
            '-----------------------------------------------------
            If ConnectionSet() = False Then

                Return RET_VALUE.ERROR_

            End If
            '-----------------------------------------------------
            'データベース操作タイムアウト値取得
            '-----------------------------------------------------
            strTimeout = GetDBCommandTimeOutSet()

            Using command As New SqlCommand
                '-----------------------------------------------------
                'トランザクションの開始
                '-----------------------------------------------------
                Dim tran As SqlTransaction = Con.BeginTransaction()
                command.Connection = Con
                command.Transaction = tran
                ' Stays False unless both the lock and the delete succeed, so any failure takes
                ' the rollback branch.
                Dim blnUpdateOK As Boolean = False
                '-----------------------------------------------------
                'テーブルロック
                '-----------------------------------------------------
                If LockFURIKAE_INFO(command) = True Then
                    '-----------------------------------------------------
                    '削除データ設定
                    '-----------------------------------------------------
                    If DelFURIKAE_INFO(command, dtmCreateDate, strTimeout) = True Then
                        blnUpdateOK = True
                    End If
                End If
                '-----------------------------------------------------
                '削除できたのならコミット
                '-----------------------------------------------------
                If blnUpdateOK = True Then
                    tran.Commit()

                    Return RET_VALUE.NOERROR

                Else
                    tran.Rollback()

                    Return RET_VALUE.ERROR_

                End If

            End Using

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return RET_VALUE.ERROR_
        Finally
            'コネクション切断
            ConnectionClose()
        End Try
    End Function

    ''' <summary>削除データ設定(M_FURIKAE_INFO)</summary>
    ''' <param name="command"></param>
    ''' <param name="createDate"></param>
    ''' <param name="strTimeout"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DelFURIKAE_INFO(command As SqlCommand, createDate As Date, strTimeout As String) As Boolean
        ' Marks the row deleted by setting DFG to COMMON_FLG.ON instead of removing it.
        ' ChkSend_Rcv_FileMei reads only rows with COMMON_FLG.OFF, so a deleted row's file names
        ' can be reused, while GetFURIKAE_INFO can still read the row.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim frmMsg As New CommonMsg

        Try
            '-----------------------------------------------------
            'SQLコマンドの作成
            '-----------------------------------------------------
            Dim strSQL As New StringBuilder

            strSQL.Append("UPDATE M_FURIKAE_INFO SET ")
            ' The flag value is concatenated into the SQL text; only the key and the update stamp
            ' are parameters.
            strSQL.Append("DFG = " & COMMON_FLG.ON)
            strSQL.Append(",UPDATEID = @UPDATEID")
            strSQL.Append(",UPDATETIME = @UPDATETIME")
            strSQL.Append(" WHERE FURIKAE_INFO_ID = @FURIKAE_INFO_ID ")

            'パラメタをデータテーブルに追加
            Dim dtParam As DataTable = CreateParamDataTable()

            Call AddParamDataTable(dtParam, "@FURIKAE_INFO_ID", SqlDbType.Int, Me.txtFURIKAE_INFO_ID.Text) '口座振替ID
            Call AddParamDataTable(dtParam, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)   '更新者ID
            Call AddParamDataTable(dtParam, "@UPDATETIME", SqlDbType.DateTime2, createDate)   '更新日時
            '-----------------------------------------------------
            'トランザクション内によるコマンド実行
            '-----------------------------------------------------
            If ExecSqlCommand(command, strSQL.ToString, dtParam, strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If

            log.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            log.Error(ex.Message & ex.StackTrace)
            Return False

        End Try
    End Function

#End Region

#Region "保存前チェック"

    ''' <summary>
    ''' 入力データチェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SaveDataCheck() As Boolean
        '必須チェック：MessageId = E0002 {0}は必須入力です。
        Dim frmMsg As New CommonMsg
        ' Stops at the first failing rule, showing its message and usually focusing the field. For
        ' insert and update the rules run in this order: something changed, update has an id, name
        ' present, send and receive names differ, names unused in the table, kana fields
        ' half-width. For update and delete the constructor id must also be positive, and delete
        ' skips the first group.
        Dim cntl As New CommonControl
        Dim cmn As New Common
        Dim fmt As New CommonFormat

        Try
            '登録時
            If intMode = FORMMODE.MODE_INS OrElse intMode = FORMMODE.MODE_UPD Then

                '変更がない場合は処理を行わない
                If Not _flgDirty Then
                    ' Nothing has been edited since the record loaded, or since the form opened in
                    ' insert mode, so there is nothing to save.
                    frmMsg.DispMsg("W0101", _strDefaultFormText)
                    'フォームファイルを指して「更新する項目がありません。」を表示
                    Return False

                ElseIf intMode = FORMMODE.MODE_UPD AndAlso String.IsNullOrWhiteSpace(txtFURIKAE_INFO_ID.Text) Then
                    frmMsg.DispMsg("E0002", _strDefaultFormText, "口座振替ID")     'ファイルを指して「xx,xxxは必須入力です。」を表示
                    txtFURIKAE_INFO_ID.Focus()
                    Return False

                ElseIf String.IsNullOrWhiteSpace(txtFURIKAE_INFO_MEI.Text) Then
                    frmMsg.DispMsg("E0002", _strDefaultFormText, "口座振替名")     'ファイルを指して「xx,xxxは必須入力です。」を表示
                    txtFURIKAE_INFO_MEI.Focus()
                    Return False

                ElseIf Not String.IsNullOrWhiteSpace(txtSEND_FILE_MEI.Text) _
                    AndAlso Not String.IsNullOrWhiteSpace(txtRCV_FILE_MEI.Text) _
                    AndAlso txtSEND_FILE_MEI.Text.Equals(txtRCV_FILE_MEI.Text) Then

                    ' Both names must be non-blank to clash. The comparison is ordinal and
                    ' case-sensitive, so "a.txt" and "A.txt" pass this check.
                    frmMsg.DispMsg("E0149", _strDefaultFormText)     'ファイルを指して「送信ファイルと受信ファイルがが同じです。」を表示
                    txtRCV_FILE_MEI.Focus()
                    Return False

                End If

                ' The database duplicate check runs when either name is filled, and Item2 names
                ' the field that clashed.
                If Not String.IsNullOrWhiteSpace(txtSEND_FILE_MEI.Text) OrElse Not String.IsNullOrWhiteSpace(txtRCV_FILE_MEI.Text) Then

                    Dim chkRet As Tuple(Of Boolean, String) = ChkSend_Rcv_FileMei()
                    If Not chkRet.Item1 Then
                        If chkRet.Item2.Equals("送信ファイル名") Then
                            frmMsg.DispMsg("E0150", _strDefaultFormText, "送信ファイル名")     'ファイルを指して「送信ファイル名が重複しています」を表示
                            txtSEND_FILE_MEI.Focus()
                            Return False
                        Else
                            frmMsg.DispMsg("E0150", _strDefaultFormText, "受信ファイル名")     'ファイルを指して「受信ファイル名が重複しています」を表示
                            txtRCV_FILE_MEI.Focus()
                            Return False
                        End If
                    End If

                End If

                ' Allowed characters are printable ASCII U+0020 to U+007E, half-width katakana and
                ' punctuation U+FF61 to U+FF9F, and the yen sign U+00A5. One full-width character,
                ' such as a full-width space, fails the whole field, and a blank field is not
                ' checked.
                If Not String.IsNullOrWhiteSpace(txtFURIKAE_INFO_MEI_KANA.Text) AndAlso Not Regex.IsMatch(txtFURIKAE_INFO_MEI_KANA.Text, "^[\u0020-\u007E\uFF61-\uFF9F\u00A5]+$") Then

                    frmMsg.DispMsg("E0151", Me.Text, "口座振替名カナ")     'ファイルを指して「xxxxxは全角入力できません。」を表示
                    txtFURIKAE_INFO_MEI_KANA.SelectAll()
                    txtFURIKAE_INFO_MEI_KANA.Focus()
                    txtFURIKAE_INFO_MEI_KANA.ImeMode = ImeMode.Hiragana
                    Return False

                ElseIf Not String.IsNullOrWhiteSpace(txtITKS_MEI_KANA.Text) AndAlso Not Regex.IsMatch(txtITKS_MEI_KANA.Text, "^[\u0020-\u007E\uFF61-\uFF9F\u00A5]+$") Then

                    ' The consignor kana gets the same character rule, checked only when the first
                    ' kana field has passed.
                    frmMsg.DispMsg("E0151", Me.Text, "委託者カナ")     'ファイルを指して「xxxxxは全角入力できません。」を表示
                    txtITKS_MEI_KANA.SelectAll()
                    txtITKS_MEI_KANA.Focus()
                    txtITKS_MEI_KANA.ImeMode = ImeMode.Hiragana
                    Return False

                End If

            End If

            ' _intFurikaeInfoId.CompareTo(0) is below 1 for 0 and for negative values, so an id
            ' left at the default -1 fails here with E0028.
            If intMode = FORMMODE.MODE_UPD OrElse intMode = FORMMODE.MODE_DEL Then
                '更新→"MODE_UPD"、削除の時→"MODE_DEL"

                If _intFurikaeInfoId.CompareTo(0) < 1 Then
                    frmMsg.DispMsg("E0028", _strDefaultFormText, "口座振替IDの取得")
                    Return False
                End If

            End If

            Return True

        Catch ex As Exception
            Call frmMsg.DispMsg("E0028", _strDefaultFormText, "入力データチェック")
            Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            Return False
        Finally

        End Try

    End Function

    ''' <summary>
    ''' 重複チェック（送信/受信ファイル名）
    ''' </summary>
    ''' <returns>Tuple(bool: ファイル名重複有/無(true：重複なし), string: 重複ファイル名(SEND/RCV))</returns>
    ''' <remarks></remarks>
    Private Function ChkSend_Rcv_FileMei() As Tuple(Of Boolean, String)
        ' Loads the send and receive names of every row with DFG off and checks each edited name
        ' against both columns of every row, so a name cannot appear anywhere in the table in
        ' either role. Only fields whose dirty flag is set are compared. It returns (True, "")
        ' when nothing clashes, (False, the field label) on the first clash, and (False, "") after
        ' showing E0028 on an exception.
        Dim frmMsg As New CommonMsg
        Dim fmt As New CommonFormat
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim intRowCount As Integer


            Dim strSQL As New StringBuilder
            Dim dt As DataTable

            strSQL.Append("SELECT a.SEND_FILE_MEI, a.RCV_FILE_MEI ")
            strSQL.Append(" FROM M_FURIKAE_INFO a")
            strSQL.Append(" WHERE a.DFG = " & COMMON_FLG.OFF)
            strSQL.Append(" ORDER BY a.FURIKAE_INFO_ID")

            ' This overload takes no parameters; the whole active table is read and compared in
            ' memory.
            dt = GetDataTable(strSQL.ToString)

            log.Info(mdlCommandTextWithParameters)

            If dt.Rows.Count > 0 Then

                Dim strSendFilemei As String = String.Empty
                Dim strRcvFilemei As String = String.Empty


                For intRowCount = 0 To dt.Rows.Count - 1

                    strSendFilemei = dt.Rows(intRowCount)("SEND_FILE_MEI").ToString
                    strRcvFilemei = dt.Rows(intRowCount)("RCV_FILE_MEI").ToString

                    ' Example: a send name edited to OUT1 while another active row has
                    ' RCV_FILE_MEI OUT1 returns False with the send-name label.
                    If Not String.IsNullOrWhiteSpace(txtSEND_FILE_MEI.Text) AndAlso _flgDirtySendFileMei Then
                        If txtSEND_FILE_MEI.Text.Equals(strSendFilemei) OrElse txtSEND_FILE_MEI.Text.Equals(strRcvFilemei) Then
                            Return Tuple.Create(False, "送信ファイル名")
                        End If
                    End If

                    If Not String.IsNullOrWhiteSpace(txtRCV_FILE_MEI.Text) AndAlso _flgDirtyRcvFileMei Then
                        If txtRCV_FILE_MEI.Text.Equals(strSendFilemei) OrElse txtRCV_FILE_MEI.Text.Equals(strRcvFilemei) Then
                            Return Tuple.Create(False, "受信ファイル名")
                        End If
                    End If

                Next
                ' Reached when no row clashes; the return after End If covers an empty table.
                Return Tuple.Create(True, String.Empty)
            End If

            Return Tuple.Create(True, String.Empty)
        Catch ex As Exception
            Call frmMsg.DispMsg("E0028", _strDefaultFormText, "送信/受信ファイル名重複チェック")
            log.Error(ex.StackTrace)
            Return Tuple.Create(False, String.Empty)
        Finally

        End Try

    End Function

#End Region

    ''' <summary>
    ''' Re-enables the parent however this form goes away, including the title-bar close, which does
    ''' not pass through BtnEnd_Click.
    ''' </summary>
    Private Sub FrmYanushiSeikyuEnt_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        _frmKanrizyoho.Enabled = True

    End Sub

    ''' <summary>
    ''' Re-enables the parent, has it reload through GetSogo_Koza and sets its lblRow text to -1
    ''' through implicit conversion before closing. BtnExc_Click reuses this as its closing step.
    ''' </summary>
    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        _frmKanrizyoho.Enabled = True
        _frmKanrizyoho.GetSogo_Koza()
        _frmKanrizyoho.lblRow.Text = -1
        Me.Close()
    End Sub

    Private Sub NumericText_KeyPress(sender As Object, e As KeyPressEventArgs)

        Dim cmn As New Common
        ' Delegates numeric key filtering to Common.NumericText_KeyPress.
        cmn.NumericText_KeyPress(sender, e)
    End Sub

    Private Sub txtFURIKAE_INFO_MEI_Leave(sender As Object, e As EventArgs) Handles txtFURIKAE_INFO_MEI.Leave
        ' The kana field is auto-filled from the name through CommonFormat.CngKana only while it
        ' is blank, so kana the user typed is not overwritten.
        If String.IsNullOrWhiteSpace(txtFURIKAE_INFO_MEI_KANA.Text) Then

            txtFURIKAE_INFO_MEI_KANA.Text = CommonFormat.CngKana(txtFURIKAE_INFO_MEI.Text)
        End If
    End Sub

    Private Sub TxtFURIKAE_FEE_Validated(sender As Object, e As EventArgs) Handles txtFURIKAE_FEE.Validated
        ' Numeric text is reformatted with grouping and no decimals, so 1234.6 becomes "1,235".
        ' Text that IsNumeric rejects is cleared, and a blank box is left blank.
        If Not String.IsNullOrWhiteSpace(txtFURIKAE_FEE.Text) Then
            If IsNumeric(txtFURIKAE_FEE.Text) Then
                txtFURIKAE_FEE.Text = Format(Decimal.Parse(txtFURIKAE_FEE.Text), "#,0")
            Else
                txtFURIKAE_FEE.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Admits the send file name to the duplicate check. SetUpd clears the flag after loading, so a
    ''' loaded name is only checked once it has been changed in this box.
    ''' </summary>
    Private Sub TxtSEND_FILE_MEI_TextChanged(sender As Object, e As EventArgs) Handles txtSEND_FILE_MEI.TextChanged
        ' TextChanged also fires while DispFurikaeInfo loads the record, which is why SetUpd
        ' clears this flag afterwards.
        _flgDirtySendFileMei = True
    End Sub

    Private Sub TxtRCV_FILE_MEI_TextChanged(sender As Object, e As EventArgs) Handles txtRCV_FILE_MEI.TextChanged
        ' Counterpart for the receive name, gating the receive side of ChkSend_Rcv_FileMei; SetUpd
        ' clears it after loading too.
        _flgDirtyRcvFileMei = True
    End Sub


End Class
