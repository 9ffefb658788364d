''' <summary>
''' Lets a user register, update or delete one M_NYUKIN_ITEM row for a given setting category,
''' chosen by the mode (1, 2 or 3) passed in from the calling frmNyukinItemList, which is re-enabled
''' whenever this form ends. Load wires change tracking, fills the class combo and applies
''' permissions, then SetIns, SetUpd or SetDel prepares the screen; update and delete read the row
''' and remember its UPDATETIME. BtnExc_Click confirms, validates through SaveDataCheck, writes
''' operation logs and runs InsertSQL, UpdateSQL or DeleteSQL, each in its own transaction on the
''' shared connection, returning 0 on success or 9 on failure. Update and delete first lock the row
''' and compare UPDATETIME to refuse a row changed elsewhere since it was read. Dirty flags set by
''' control change events decide whether an update may run and whether the contract-time link column
''' is rewritten.
''' </summary>
Public Class frmNyukinItemEnt
    '内部変数-----------------------------------------------------------------------------
    Private ReadOnly intMode As Int32       '起動モード（値は鍵_モード に準じる）
    Private ReadOnly _log4netLogName As String = "入金項目入力"
    ''' <summary>
    ''' The %1 and %2 placeholders are replaced by CreateNyukinItemrLimit with the lowest and
    ''' highest item number allowed for the setting category.
    ''' </summary>
    Private ReadOnly _cstElexpMsgValue As String = "※入金項目は %1～%2 の範囲で設定可能" 'ElexpMsg用
    ''' <summary>
    ''' Title used in every message box; the mode setters overwrite it so messages name the running
    ''' mode.
    ''' </summary>
    Private _strDefaultFormText As String
    Private _frmNyukinItemList As frmNyukinItemList
    ''' <summary>
    ''' Key of the row to edit or delete, supplied by the caller; GetNyukinItem and GetAssociate
    ''' query by this value, not by the text box.
    ''' </summary>
    Private _strNyukinItem As String
    Private _intSetteiKbn As Integer
    ''' <summary>
    ''' Item numbers the system itself uses; update mode locks name and class for these, and delete
    ''' mode refuses them.
    ''' </summary>
    Private _lstSysNyukinItem As String()
    Private _sysNyukinItems As String
    ''' <summary>
    ''' Set by any text or combo change through ControlsChanged; update mode refuses to save while
    ''' it is False.
    ''' </summary>
    Private _flgDirty As Boolean = False
    ''' <summary>
    ''' True only after the class combo changes; it adds NYUKIN_ITEM_KEIYAKU to the update and
    ''' triggers the in-use check before saving.
    ''' </summary>
    Private _blnUpdClassKbn As Boolean = False
    ''' <summary>
    ''' UPDATETIME of the row as formatted at load time, compared again under lock in
    ''' LockNyukinItem.
    ''' </summary>
    Private _beforeUpdateTime As String
    ''' <summary>
    ''' Min and max are filled only by CreateNyukinItemrLimit, which runs in register mode, the only
    ''' mode whose check reads them.
    ''' </summary>
    Private _intNyukinItemMin As Integer
    Private _intNyukinItemMax As Integer
    ''' <summary>
    ''' 追加変数定義はここまで
    ''' </summary>

    Public Sub New(ByVal frmOya As frmNyukinItemList, ByVal mode As Int32, ByVal targetNyukinItem As String,
                   ByVal intSetteiKbn As Integer, ByVal lstSysNyukinItem As String())

        '呼び出し画面　フォームモード 等の引数があっても良い
        intMode = mode

        InitializeComponent()
        _frmNyukinItemList = frmOya
        _strNyukinItem = targetNyukinItem
        _intSetteiKbn = intSetteiKbn
        _lstSysNyukinItem = lstSysNyukinItem
        ' Comma-joined copy of the system item list for the combo setup, e.g. {"1001","1002"}
        ' becomes "1001,1002".
        _sysNyukinItems = Join(lstSysNyukinItem, ",")
        ' Captures the designer title before any mode setter replaces it.
        _strDefaultFormText = Me.Text
    End Sub

    Private Sub FrmNyukinItemEnt_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cFRM As New CommonFormat
        Dim cMSG As New CommonMsg
        Me.KeyPreview = True
        ' KeyPreview makes the form see keys before the focused control, so this handler can turn
        ' Enter into Tab.
        AddHandler Me.KeyDown, AddressOf FrmNyukinItemEnt_KeyDown      'ENTERキーでフォーカスをTABと同じに動作する

        'コントロールイベント定義
        setCtrlEvent()

        'ログ設定ファイルの取得
        CreateCustomLog(_log4netLogName)

        '------ 初期処理はここから

        '画面項目へのコンボボックスのセット
        SetCmb()

        '操作権限によるボタン使用制限
        SosaKengen()
        ' Runs after SetCmb and SosaKengen have already used the category; a value below 1 shows
        ' an error and closes the form before any mode setup or database read.
        If FncConvZeno(_intSetteiKbn) < 1 Then
            cMSG.DispMsg("E0028", Me.Text, "設定区分が不正なため入金項目入力の起動", "", "", "", "")
            Me.Close()
            Exit Sub
        End If

        '-----------------------------------------------------------------------------------------------
        'モードにより起動内容を分ける
        '-----------------------------------------------------------------------------------------------
        'nMODE をチェックして遷移
        Select Case intMode
            Case 1     '登録画面
                Call SetIns()

            Case 2     '更新画面
                Call SetUpd()

            Case 3     '削除画面
                Call SetDel()

            ' An unknown mode only shows an error and leaves the form open with no mode set up.
            Case Else
                cMSG.DispMsg("E0028", Me.Text, "処理モードが不正なため入金項目入力の起動", "", "", "", "")
                Exit Sub
        End Select
    End Sub

    Private Sub FrmNyukinItemEnt_KeyDown(sender As Object, e As KeyEventArgs)
        'Enterキーの押下によるフォーカスの移動
        Dim nextCtrlName As String = ""
        ' The active control's ToString (type name plus text) is checked so that grids keep their
        ' own Enter behaviour.
        Dim ctl As Control = Me.ActiveControl
        If (ctl IsNot Nothing) Then
            nextCtrlName = ctl.ToString
        End If
        If nextCtrlName.Contains("DataGridView") Or nextCtrlName.Contains("dgv") Then Exit Sub
        If e.KeyCode = Keys.Enter Then
            ' Shift+Enter moves focus backward and plain Enter forward, and Handled stops the
            ' control from also processing the key.
            Me.ProcessTabKey(Not e.Shift)
            e.Handled = True
        End If
    End Sub

#Region "関数"
    Private Sub setCtrlEvent()
        'すべてのコントロールにイベントセットする
        Call setEvent(Me.Controls)
        ' The loop in setEvent only walks the collection it is given, so each split container
        ' panel is passed separately to reach its children.
        Call setEvent(Me.sptNyukinItem.Panel1.Controls)
        Call setEvent(Me.sptNyukinItem.Panel2.Controls)
    End Sub

    Private Sub setEvent(Controls As Object)
        For Each ctrl As Control In Controls
            If TypeOf ctrl Is TextBox Then
                ' Text boxes with IME disabled are treated as numeric input and get the numeric
                ' key filter; all other text boxes get the general one.
                If CType(ctrl, TextBox).ImeMode = ImeMode.Disable Then
                    AddHandler CType(ctrl, TextBox).KeyPress, AddressOf NumericText_KeyPress
                Else
                    AddHandler CType(ctrl, TextBox).KeyPress, AddressOf TextBox_KeyPress
                End If
                ' Both text and combo changes feed ControlsChanged, which drives the dirty flags
                ' used by SaveDataCheck and the update SQL.
                AddHandler CType(ctrl, TextBox).TextChanged, AddressOf ControlsChanged
            End If

            If TypeOf ctrl Is ComboBox Then
                AddHandler CType(ctrl, ComboBox).SelectedValueChanged, AddressOf ControlsChanged
            End If
        Next
    End Sub

    Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim Cm As New Common
        Cm.TextBox_KeyPress(sender, e)
    End Sub

    Private Sub NumericText_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim Cmn As New Common
        Cmn.NumericText_KeyPress(sender, e)
    End Sub

    Private Sub ControlsChanged(sender As Object, e As EventArgs)
        _flgDirty = True
        ' The name is read late-bound from the sender; only the class combo sets the class-changed
        ' flag.
        If sender.name.ToString.Equals(Me.cmbCLASS_KBN.Name) Then
            _blnUpdClassKbn = True
        End If
    End Sub

    Private Sub SetCmb()
        ' Register mode, or an item outside the system list, passes the joined system items to the
        ' combo setup; a system item in update or delete mode passes an empty string.
        If intMode = 1 OrElse Not _lstSysNyukinItem.Contains(_strNyukinItem) Then
            Common.SetComboBox.SetCmbClassKbn(Me.cmbCLASS_KBN, False, _intSetteiKbn, _sysNyukinItems)
        Else
            Common.SetComboBox.SetCmbClassKbn(Me.cmbCLASS_KBN, False, _intSetteiKbn, "")
        End If
    End Sub

    ''' <summary>
    ''' 操作権限によるボタン使用制限
    ''' </summary>
    Private Sub SosaKengen()
        Dim cmn As New Common
        ' Without the NYUKIN_ITEM_02 permission, every control whose name contains "btn" is
        ' disabled.
        If Not cmn.isSosakengen(sLoginInfo.LoginUserID, "NYUKIN_ITEM_02") Then
            Dim Controls() As Control = cmn.GetAllControls(Me)
            For Each ctrl As Control In Controls
                If ctrl.Name.Contains("btn") Then
                    ctrl.Enabled = False
                End If
            Next
        End If
        ' The end button is re-enabled afterwards in every case, so the form can always be closed.
        btnEnd.Enabled = True
    End Sub
#End Region

#Region "終了ボタン処理"
    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        '呼び出し元を使用可能に
        _frmNyukinItemList.Enabled = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Also covers closes that do not go through the end button, so the list form is never left
    ''' disabled.
    ''' </summary>
    Private Sub FrmNyukinItemEnt_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        '呼び出し元を使用可能に
        _frmNyukinItemList.Enabled = True
    End Sub
#End Region

#Region "登録モード処理"
    Private Function SetIns() As Boolean
        Try
            Me.Text = "入金項目入力(登録)"
            ' The default title is set along with the visible one because message boxes use the
            ' default title.
            Me._strDefaultFormText = "入金項目入力(登録)"

            '画面項目の初期化
            Call Me.Init()

            '入金項目の制約を設定
            Me.lblElexp.Text = CreateNyukinItemrLimit()

            'データ転送と表示
            Call Me.SetTransfer()

            'フォーカスセット
            Me.ActiveControl = Me.txtNYUKIN_ITEM '入金項目

            '入力する項目を表示
            Me.txtNYUKIN_ITEM.Show() '入金項目

            Return True
        Catch ex As Exception
            ' Any failure during setup is shown and logged; the caller ignores the returned False,
            ' so the form stays open.
            MessageBox.Show(ex.Message)
            Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function
#End Region

#Region "更新モード処理"
    Private Function SetUpd() As Boolean
        Try
            Me.Text = "入金項目入力(更新)"
            Me._strDefaultFormText = "入金項目入力(更新)"

            '画面項目の初期化
            Call Me.Init()

            'データ転送と表示
            Call Me.SetTransfer()

            '対象データの取得
            If Not Me.GetNyukinItem() Then
                Return False
            Else
                _flgDirty = False
                _blnUpdClassKbn = False
            End If

            '変更不可項目を設定
            Me.txtNYUKIN_ITEM.Enabled = False '入金項目
            Me.lblElexp.Visible = False

            'システムで使用する入金項目に含まれている
            If _lstSysNyukinItem.Contains(txtNYUKIN_ITEM.Text) Then
                txtNYUKIN_ITEM_MEI.Enabled = False
                cmbCLASS_KBN.Enabled = False
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function
#End Region

#Region "削除モード処理"
    Private Function SetDel() As Boolean
        Try
            Me.Text = "入金項目入力(削除)"
            Me._strDefaultFormText = "入金項目入力(削除)"

            '画面項目の初期化
            Call Me.Init()

            'データ転送と表示
            Call Me.SetTransfer()

            '対象データの取得
            Dim blnRes As Boolean = Me.GetNyukinItem()

            'データの変更を不可にする
            Dim cmn As New Common
            Dim Controls() As Control = cmn.GetAllControls(Me)
            For Each ctrl As Control In Controls
                ' Every control except the execute and end buttons is disabled, leaving the delete
                ' run as the only action.
                If Not ctrl.Name.Contains("btnExc") Then
                    If Not ctrl.Name.Contains("btnEnd") Then
                        ctrl.Enabled = False
                    End If
                End If
            Next

            If Not blnRes Then
                Return False
            End If

            Me.lblElexp.Visible = False

            '実行ボタンをアクティブにする
            Me.btnExc.Focus()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function
#End Region

#Region "共通処理"
    Private Sub Init()
        Dim Cfrm As New Common

        '各項目をクリア
        Dim Controls() As Control = Cfrm.GetAllControls(Me)
        ' Controls are chosen by name: names containing "lbl" or "txt" lose their text, names
        ' containing "cmb" go back to the first entry.
        For Each ctrl As Control In Controls
            If ctrl.Name.Contains("lbl") Or ctrl.Name.Contains("txt") Then
                ctrl.Text = Nothing
            ElseIf ctrl.Name.Contains("cmb") Then
                ' This needs the combo to hold items, which SetCmb ensures by running in Load
                ' before any mode setter calls Init.
                CType(ctrl, ComboBox).SelectedIndex = 0
                ctrl.Controls.Clear()
            End If
        Next
    End Sub

    ''' <summary>
    ''' 入金項目の制約を設定
    ''' </summary>
    ''' <returns></returns>
    Private Function CreateNyukinItemrLimit() As String
        ' The category and a three-digit suffix are joined as text and converted to Integer, e.g.
        ' category 3 gives "3000" and "3999", so the range is 3000 to 3999.
        _intNyukinItemMin = _intSetteiKbn.ToString() + "000"
        _intNyukinItemMax = _intSetteiKbn.ToString() + "999"

        Return _cstElexpMsgValue.Replace("%1", _intNyukinItemMin).Replace("%2", _intNyukinItemMax)
    End Function

    Private Sub SetTransfer()
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cMSG As New CommonMsg

        Try
            '設定区分を取得
            Dim sql As New System.Text.StringBuilder
            sql.Append("SELECT a.KBN_MEI AS SETTEI_KBN_MEI")
            sql.Append(" FROM M_KBN a")
            ' KBN_KIND is a fixed kind and KBN_CD is the setting category; only rows with DFG = 0
            ' are read.
            sql.Append(" WHERE a.KBN_KIND = " & 43)
            sql.Append(" AND a.KBN_CD = @KBN_CD ")
            sql.Append(" AND a.DFG = " & 0)

            Dim dpc As DataTable = CreateParamDataTable()
            AddParamDataTable(dpc, "@KBN_CD", SqlDbType.SmallInt, _intSetteiKbn)

            Dim dt As DataTable = GetDataTable(sql.ToString(), dpc)
            log.Info(CommonMdl.mdlCommandTextWithParameters)

            ' A missing category is reported and both labels are blanked, but setup goes on.
            If dt.Rows.Count = 0 Then
                cMSG.DispMsg("E0022", _strDefaultFormText, "設定区分", "", "", "", "")
                Me.lblSETTEI_KBN_MEI.Text = ""
                Me.lblSETTEI_KBN.Text = ""
            Else
                Me.lblSETTEI_KBN_MEI.Text = dt.Rows(0).Item("SETTEI_KBN_MEI")
                Me.lblSETTEI_KBN.Text = _intSetteiKbn.ToString
            End If
        Catch ex As Exception
            cMSG.DispMsg("E0028", _strDefaultFormText, "設定区分名の取得", "", "", "", "")
            log.Error(ex.StackTrace)
        End Try

    End Sub

    Private Function GetNyukinItem() As Boolean
        Dim cMSG As New CommonMsg
        Dim cFRM As New CommonFormat
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim sql As New System.Text.StringBuilder
            Dim dpc As DataTable = New DataTable
            Dim dt As DataTable = New DataTable

            '入金項目マスタDB
            sql.Append("SELECT ")
            sql.Append("    a.NYUKIN_ITEM")
            sql.Append("  , a.NYUKIN_ITEM_MEI")
            sql.Append("  , a.NYUKIN_ITEM_MEI_PR")
            sql.Append("  , a.SETTEI_KBN")
            sql.Append("  , a.CLASS_KBN")
            sql.Append("  , a.UPDATETIME")
            sql.Append(" FROM M_NYUKIN_ITEM a")
            ' Only rows with DFG = 0 are read, so a row flagged otherwise is treated as missing.
            sql.Append(" WHERE a.NYUKIN_ITEM = @NYUKIN_ITEM")
            sql.Append("   AND a.DFG = " & 0)

            dpc = CreateParamDataTable()
            AddParamDataTable(dpc, "@NYUKIN_ITEM", SqlDbType.SmallInt, _strNyukinItem)

            dt = GetDataTable(sql.ToString(), dpc)
            log.Info(CommonMdl.mdlCommandTextWithParameters)

            '取得件数が0件なら入金項目がないと判断する
            If dt.Rows.Count = 0 Then
                cMSG.DispMsg("E0022", _strDefaultFormText, "入金項目マスタ", "", "", "", "")
                Return False
            End If

            '入金項目データのセット
            If Not DispNyukinItem(dt.Rows(0)) Then
                cMSG.DispMsg("E0028", _strDefaultFormText, "入金項目情報の表示", "", "", "", "")
                Return False
            End If

            ' The timestamp is kept as a formatted string so LockNyukinItem can compare it exactly
            ' with the value read under lock.
            _beforeUpdateTime = cFRM.CNGStringDateTime(dt.Rows(0).Item("UPDATETIME"))

            ' The cursor is reset on both the success and the failure path.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Return True
        Catch ex As Exception
            cMSG.DispMsg("E0028", _strDefaultFormText, "入金項目情報の取得", "", "", "", "")
            log.Error(ex.StackTrace)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 入金項目情報を画面にセット
    ''' </summary>
    ''' <param name="dr"></param>
    Private Function DispNyukinItem(dr As DataRow) As Boolean
        Dim Cfrm As New Common
        Try
            txtNYUKIN_ITEM.Text = dr("NYUKIN_ITEM") '入金項目
            txtNYUKIN_ITEM_MEI.Text = dr("NYUKIN_ITEM_MEI").ToString '入金項目名称
            txtNYUKIN_ITEM_MEI_PR.Text = dr("NYUKIN_ITEM_MEI_PR").ToString '入金項目名称印刷

            ' A blank CLASS_KBN selects the "" value, the same empty selection SaveDataCheck
            ' rejects.
            cmbCLASS_KBN.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr("CLASS_KBN").ToString), "", dr("CLASS_KBN").ToString)

            Return True
        Catch ex As Exception
            Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function
#End Region

#Region "実行処理(登録/更新/削除)"
    Private Sub BtnExc_Click(sender As Object, e As EventArgs) Handles btnExc.Click
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        'ログ設定ファイルの取得
        CreateCustomLog(_log4netLogName)

        Try
            Dim cMSG As New CommonMsg
            Dim cCNT As New CommonControl

            '-----------------------------------------------------------------------------------------------
            'モードにより処理を分ける
            '-----------------------------------------------------------------------------------------------
            'nMODE をチェックして遷移
            Dim selector As DialogResult
            Select Case intMode
                Case 1     '登録画面
                    '処理実行の確認メッセージ
                    selector = cMSG.DispMsg("Q0001", _strDefaultFormText, "", "", "", "", "")

                Case 2     '更新画面
                    '処理実行の確認メッセージ
                    selector = cMSG.DispMsg("Q0003", _strDefaultFormText, "", "", "", "", "")

                Case 3     '削除画面
                    '処理実行の確認メッセージ
                    selector = cMSG.DispMsg("Q0002", _strDefaultFormText, "", "", "", "", "")

                Case Else
                    cMSG.DispMsg("E0028", _strDefaultFormText, "処理モードが不正なため実行確認メッセージの表示", "", "", "", "")
                    Exit Sub
            End Select
            If selector = vbNo Then
                Exit Sub
            End If

            '------ メイン処理はここから

            '保存データーのチェック
            If Not Me.SaveDataCheck() Then
                Exit Sub
            End If

            ' The start entry must be written before any database change; if it fails, nothing is
            ' saved.
            If Not CommonMdl.FuncOperationLog(CommonMdl.CreateOperationLog(0, _strDefaultFormText, btnExc.Text + "処理開始")) Then
                log.Error(cMSG.GetMsg("E0001", "操作ログ", "", "", "", ""))
                Exit Sub
            End If

            Dim intResultState As Int32
            Select Case intMode
                Case 1     '登録画面
                    'INSERT処理
                    intResultState = Me.InsertSQL()

                Case 2     '更新画面
                    'UPDATE処理
                    intResultState = Me.UpdateSQL()

                Case 3     '削除画面
                    'DELETE処理
                    intResultState = Me.DeleteSQL()

            End Select

            ' The SQL routines return only 0 or 9; on 9 the form stays open so the user can retry
            ' or close.
            Select Case intResultState
                Case 0
                    cMSG.DispMsg("I0002", _strDefaultFormText, Me.Text, "", "", "", "")
                Case 9
                    cMSG.DispMsg("E0028", _strDefaultFormText, Me.Text, "", "", "", "")
                    If Not CommonMdl.FuncOperationLog(CommonMdl.CreateOperationLog(2, _strDefaultFormText, "異常終了：" + btnExc.Text + "処理")) Then
                        log.Error(cMSG.GetMsg("E0001", "操作ログ", "", "", "", ""))
                    End If
                    Exit Sub
            End Select
            ' If this end entry cannot be written, the click stops before the list is refreshed
            ' and the form closed, though the change is already committed.
            If Not CommonMdl.FuncOperationLog(CommonMdl.CreateOperationLog(0, _strDefaultFormText, btnExc.Text + "処理終了")) Then
                log.Error(cMSG.GetMsg("E0001", "操作ログ", "", "", "", ""))
                Exit Sub
            End If

            ' Refreshes the caller for the same category, then closes through the end button,
            ' which also re-enables the caller.
            _frmNyukinItemList.setReDispData(Integer.Parse(_intSetteiKbn))
            BtnEnd_Click(sender, e)
        Catch ex As Exception
            log.Error(ex.StackTrace)
        End Try
    End Sub

#Region "保存前チェック処理"
    Private Function SaveDataCheck() As Boolean
        Dim cMSG As New CommonMsg
        Dim cCNT As New CommonControl


        Try
            If intMode = 1 Or intMode = 2 Then
                ' An update with no changed control is refused before any field check.
                If intMode = 2 AndAlso Not _flgDirty Then
                    cMSG.DispMsg("W0101", _strDefaultFormText, "", "", "", "", "")
                    Return False
                End If

                '入金項目の値チェック
                If String.IsNullOrWhiteSpace(txtNYUKIN_ITEM.Text) Then
                    cMSG.DispMsg("E0002", _strDefaultFormText, "入金項目", "", "", "", "")
                    txtNYUKIN_ITEM.Focus()
                    Return False
                End If

                '入金項目名称の値チェック
                If String.IsNullOrWhiteSpace(txtNYUKIN_ITEM_MEI.Text) Then
                    cMSG.DispMsg("E0002", _strDefaultFormText, "入金項目名称", "", "", "", "")
                    txtNYUKIN_ITEM_MEI.Focus()
                    Return False
                End If

                '分類の値チェック
                If cmbCLASS_KBN.SelectedValue.Equals("") Then
                    cMSG.DispMsg("E0002", _strDefaultFormText, "分類", "", "", "", "")
                    cmbCLASS_KBN.Focus()
                    Return False
                End If
            End If

            If intMode = 1 Then
                '入力された項目が制約を満たしているか
                Dim nyukinItem As Integer = FncConvZeno(txtNYUKIN_ITEM.Text)
                ' Example with category 3: input 2500 is below 3000 and is rejected; 3010 passes
                ' this check.
                If nyukinItem < _intNyukinItemMin OrElse _intNyukinItemMax < nyukinItem Then
                    cMSG.DispMsg("E0018", _strDefaultFormText, "入金項目", _intNyukinItemMin.ToString(), _intNyukinItemMax.ToString(), "", "")
                    Me.txtNYUKIN_ITEM.SelectAll()
                    txtNYUKIN_ITEM.Focus()
                    Return False
                End If

                '入金項目がデータベースに存在するか
                If CheckNyukinItemExist(txtNYUKIN_ITEM.Text) Then
                    cMSG.DispMsg("E0011", _strDefaultFormText, "入金項目", "", "", "", "")
                    Me.txtNYUKIN_ITEM.SelectAll()
                    txtNYUKIN_ITEM.Focus()
                    Return False
                End If
            End If

            ' 処理対象の入金項目がシステムで使用する入金項目の場合、削除不可。
            If intMode = 3 Then
                ' System items are refused in delete mode before the in-use query runs.
                If _lstSysNyukinItem.Contains(txtNYUKIN_ITEM.Text) Then
                    cMSG.DispMsg("E0034", _strDefaultFormText, "処理対象の入金項目", "システムで使用する入金項目のため、削除", "", "", "")
                    Me.txtNYUKIN_ITEM.SelectAll()
                    txtNYUKIN_ITEM.Focus()
                    Return False
                End If
            End If

            ' The in-use check is needed only when the class changes in an update, or for every
            ' delete.
            If (intMode = 2 And _blnUpdClassKbn) OrElse intMode = 3 Then
                ' 処理対象の入金項目が使われている場合、分類変更、削除不可。
                If CheckInUseNyukinItem(txtNYUKIN_ITEM.Text) Then
                    cMSG.DispMsg("E0034", _strDefaultFormText, "処理対象の入金項目", "システムで使用中のため、変更・削除", "", "", "")
                    Me.txtNYUKIN_ITEM.SelectAll()
                    txtNYUKIN_ITEM.Focus()
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 入金項目が存在するか確認する
    ''' </summary>
    ''' <param name="strNyukinItem"></param>
    ''' <returns></returns>
    Public Function CheckNyukinItemExist(strNyukinItem As String) As Boolean
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim sql As New System.Text.StringBuilder

        Try
            sql.Append("SELECT a.NYUKIN_ITEM ")
            sql.Append("  FROM M_NYUKIN_ITEM a ")
            sql.Append(" WHERE a.NYUKIN_ITEM = @NYUKIN_ITEM ")

            Dim dpc As DataTable = CreateParamDataTable()
            AddParamDataTable(dpc, "@NYUKIN_ITEM", SqlDbType.SmallInt, strNyukinItem)

            Dim dt As DataTable = GetDataTable(sql.ToString(), dpc)
            log.Info(CommonMdl.mdlCommandTextWithParameters)

            ' Any row, whatever its DFG value, counts as existing.
            If dt.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' 使用中の入金項目か確認する
    ''' </summary>
    ''' <param name="strNyukinItem"></param>
    ''' <returns></returns>
    Public Function CheckInUseNyukinItem(strNyukinItem As String) As Boolean
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim sql As New System.Text.StringBuilder

        Try
            ' Twelve SELECTs over transaction tables are combined with UNION; PAY_ITEM and
            ' REPAY_ITEM are aliased to NYUKIN_ITEM so the columns line up.
            sql.Append("SELECT DISTINCT z.NYUKIN_ITEM ")
            sql.Append("  FROM ( ")
            sql.Append("       SELECT DISTINCT a.NYUKIN_ITEM FROM T_ROOM_SEIKYU a WHERE a.NYUKIN_ITEM = @NYUKIN_ITEM ")
            sql.Append("    UNION ")
            sql.Append("       SELECT DISTINCT b.NYUKIN_ITEM FROM T_KEIYAKU_SEIKYU b WHERE b.NYUKIN_ITEM = @NYUKIN_ITEM ")
            sql.Append("    UNION ")
            sql.Append("       SELECT DISTINCT c.NYUKIN_ITEM FROM T_SEIKYUM c WHERE c.NYUKIN_ITEM = @NYUKIN_ITEM ")
            sql.Append("    UNION ")
            sql.Append("       SELECT DISTINCT d.PAY_ITEM AS NYUKIN_ITEM FROM T_JISHA_PAY d WHERE d.PAY_ITEM = @NYUKIN_ITEM ")
            sql.Append("    UNION ")
            sql.Append("       SELECT DISTINCT e.REPAY_ITEM AS NYUKIN_ITEM FROM T_REPAY e WHERE e.REPAY_ITEM = @NYUKIN_ITEM ")
            sql.Append("    UNION ")
            sql.Append("       SELECT DISTINCT f.NYUKIN_ITEM FROM T_SOKINM f WHERE f.NYUKIN_ITEM = @NYUKIN_ITEM ")
            sql.Append("    UNION ")
            sql.Append("       SELECT DISTINCT g.NYUKIN_ITEM FROM T_KEIYAKU_SOKIN_RULE g WHERE g.NYUKIN_ITEM = @NYUKIN_ITEM ")
            sql.Append("    UNION ")
            sql.Append("       SELECT DISTINCT h.NYUKIN_ITEM FROM T_OWNER_SEIKYUM h WHERE h.NYUKIN_ITEM = @NYUKIN_ITEM ")
            sql.Append("    UNION ")
            sql.Append("       SELECT DISTINCT i.NYUKIN_ITEM FROM T_DEPOSIT_HIST i WHERE i.NYUKIN_ITEM = @NYUKIN_ITEM ")
            sql.Append("    UNION ")
            sql.Append("       SELECT DISTINCT j.NYUKIN_ITEM FROM T_SURPLUS j WHERE j.NYUKIN_ITEM = @NYUKIN_ITEM ")
            sql.Append("    UNION ")
            sql.Append("       SELECT DISTINCT k.NYUKIN_ITEM FROM T_KEIYAKU_SEIKYU_NEXT k WHERE k.NYUKIN_ITEM = @NYUKIN_ITEM ")
            sql.Append("    UNION ")
            sql.Append("       SELECT DISTINCT m.NYUKIN_ITEM FROM T_KEIYAKU_SEIKYU_FREERENT m WHERE m.NYUKIN_ITEM = @NYUKIN_ITEM ")
            sql.Append("       ) z ")

            Dim dpc As DataTable = CreateParamDataTable()
            AddParamDataTable(dpc, "@NYUKIN_ITEM", SqlDbType.SmallInt, strNyukinItem)

            Dim dt As DataTable = GetDataTable(sql.ToString(), dpc)
            log.Info(CommonMdl.mdlCommandTextWithParameters)

            ' One row from any table means the item is referenced somewhere.
            If dt.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.Message)
            Return True
        End Try
    End Function
#End Region

#Region "登録処理"
    ''' <summary>
    ''' 入金項目情報登録処理
    ''' </summary>
    ''' <returns></returns>
    Private Function InsertSQL() As Integer
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim cMSG As New CommonMsg
            Dim cCNT As New Common
            ' One timestamp is taken so that the create and update columns get the same value.
            Dim dtmCurrent As DateTime = cCNT.GetDateTime()

            '------ 登録用SQL
            Dim insSql As New System.Text.StringBuilder

            'SQL文（入金項目）
            insSql.Append("INSERT INTO M_NYUKIN_ITEM ")
            insSql.Append(" (NYUKIN_ITEM ")
            insSql.Append(" ,NYUKIN_ITEM_MEI ")
            insSql.Append(" ,NYUKIN_ITEM_MEI_PR ")
            insSql.Append(" ,SETTEI_KBN ")
            insSql.Append(" ,CLASS_KBN ")
            insSql.Append(" ,KANJO_CD ")
            insSql.Append(" ,NYUKIN_ITEM_KEIYAKU ")
            insSql.Append(" ,DFG ")
            insSql.Append(" ,CREATEID ")
            insSql.Append(" ,CREATEDATE ")
            insSql.Append(" ,UPDATEID ")
            insSql.Append(" ,UPDATETIME ")
            insSql.Append(" ) VALUES ")
            insSql.Append(" (@NYUKIN_ITEM ")
            insSql.Append(" ,@NYUKINITEM_MEI ")
            insSql.Append(" ,@NYUKINITEMMEI_PR ")
            insSql.Append(" ,@SETTEI_KBN ")
            insSql.Append(" ,@CLASS_KBN ")
            ' KANJO_CD is always inserted as NULL from this form.
            insSql.Append(" ,NULL ")
            insSql.Append(" ,@NYUKINITEM_KEIYAKU ")
            insSql.Append(" ,@DFG ")
            insSql.Append(" ,@CREATEID ")
            insSql.Append(" ,@CREATEDATE ")
            insSql.Append(" ,@UPDATEID ")
            insSql.Append(" ,@UPDATETIME ")
            insSql.Append(" ) ")

            ' Opens the shared connection Con; the Finally block closes it on every path.
            If Not ConnectionSet(Nothing) Then
                Return 9
            End If

            Dim strTimeout As String = GetDBCommandTimeOutSet()

            Using command As New System.Data.SqlClient.SqlCommand()
                ' Insert, commit and rollback all run on this transaction of the shared
                ' connection.
                Dim tran As System.Data.SqlClient.SqlTransaction = Con.BeginTransaction
                command.Connection = Con
                command.Transaction = tran

                '入力された入金項目データを登録
                Dim dpc As DataTable

                '入金項目情報を登録するSQL
                dpc = CreateParamDataTable()
                ' Adds the item, names, class, contract-time link and update stamps; this method
                ' adds the category, DFG and create stamps.
                AddParamDataTable_NyukinItem(dpc, dtmCurrent)
                AddParamDataTable(dpc, "@SETTEI_KBN", SqlDbType.SmallInt, _intSetteiKbn)
                AddParamDataTable(dpc, "@DFG", SqlDbType.SmallInt, 0)
                AddParamDataTable(dpc, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                AddParamDataTable(dpc, "@CREATEDATE", SqlDbType.DateTime2, dtmCurrent)

                ' A failed execution rolls back and returns 9; otherwise the row is committed and
                ' 0 returned.
                If Not ExecSqlCommand(command, insSql.ToString(), dpc, strTimeout) Then
                    tran.Rollback()
                    Return 9
                Else
                    tran.Commit()
                End If

                log.Info(CommonMdl.mdlCommandTextWithParameters)
                Return 0
            End Using
        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return 9
        Finally
            ' Closes the shared connection whatever the result, including after the early return
            ' on a failed connection.
            Call ConnectionClose()
        End Try
    End Function

    ''' <summary>
    ''' Shared by InsertSQL and UpdNyukinItem, so the parameter names here must match both
    ''' statements.
    ''' </summary>
    Private Function AddParamDataTable_NyukinItem(ByRef dt As DataTable, createDate As DateTime) As Boolean
        Try
            AddParamDataTable(dt, "@NYUKIN_ITEM", SqlDbType.SmallInt, txtNYUKIN_ITEM.Text)
            AddParamDataTable(dt, "@NYUKINITEM_MEI", SqlDbType.NVarChar, txtNYUKIN_ITEM_MEI.Text)
            AddParamDataTable(dt, "@NYUKINITEMMEI_PR", SqlDbType.NVarChar, txtNYUKIN_ITEM_MEI_PR.Text)
            AddParamDataTable(dt, "@CLASS_KBN", SqlDbType.SmallInt, cmbCLASS_KBN.SelectedValue)
            ' @NYUKINITEM_KEIYAKU is added only for insert or a class-changing update, matching
            ' UpdNyukinItem, which adds that SET clause only when the class changed.
            If intMode = 1 OrElse (intMode = 2 And _blnUpdClassKbn) Then
                ' Class values 200 and 210 link the item to itself, e.g. item 3010 with class 210
                ' stores 3010; any other class stores 0.
                If (FncConvZeno(cmbCLASS_KBN.SelectedValue).Equals(200) OrElse FncConvZeno(cmbCLASS_KBN.SelectedValue).Equals(210)) Then
                    AddParamDataTable(dt, "@NYUKINITEM_KEIYAKU", SqlDbType.SmallInt, txtNYUKIN_ITEM.Text)
                Else
                    AddParamDataTable(dt, "@NYUKINITEM_KEIYAKU", SqlDbType.SmallInt, 0)
                End If
            End If
            AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "更新処理"
    ''' <summary>
    ''' 入金項目更新処理
    ''' </summary>
    ''' <returns></returns>
    Private Function UpdateSQL() As Integer
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim cCNT As New Common
            Dim dtmCurrent As DateTime = cCNT.GetDateTime()
            Dim strTimeout As String

            If Not ConnectionSet(Nothing) Then
                Return 9
            End If

            strTimeout = GetDBCommandTimeOutSet()

            ' Lock, update and link cleanup share one transaction, and each step runs only if the
            ' previous one succeeded.
            Using command As New System.Data.SqlClient.SqlCommand()
                Dim tran As System.Data.SqlClient.SqlTransaction = Con.BeginTransaction
                command.Connection = Con
                command.Transaction = tran

                ' 入金項目マスタをロック(排他制御)
                Dim lockSuccess As Boolean = Me.LockNyukinItem(command)

                ' 入金項目マスタを更新
                If lockSuccess Then
                    lockSuccess = UpdNyukinItem(command, dtmCurrent, strTimeout)
                End If

                ' 関連付け項目（入金項目_契約時）の更新処理
                Dim dt As DataTable
                If lockSuccess Then
                    ' 更新が必要な関連項目を取得
                    Dim tupleAsso As Tuple(Of Boolean, DataTable) = GetAssociate(command)
                    lockSuccess = tupleAsso.Item1
                    dt = tupleAsso.Item2
                    If lockSuccess Then
                        ' Each linked row has its NYUKIN_ITEM_KEIYAKU reset to 0; the first
                        ' failure skips the remaining rows.
                        For row As Integer = 0 To dt.Rows.Count - 1
                            If lockSuccess Then
                                lockSuccess = UpdNyukinItemKeiyaku(command, dtmCurrent, strTimeout, FncConvZeno(dt.Rows(row).Item("NYUKIN_ITEM")))
                            End If
                        Next
                    End If
                End If

                ' 更新処理が成功していればトランザクション完了
                If lockSuccess Then
                    tran.Commit()
                    ' Clears the dirty flag once the commit has gone through.
                    _flgDirty = False
                    Return 0
                End If
                ' Any failed step rolls back the master update and every link update together.
                tran.Rollback()
                Return 9
            End Using
        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return 9
        Finally
            Call ConnectionClose()
        End Try
    End Function

    ''' <summary>
    ''' 入金項目マスタをロック(排他制御)する
    ''' </summary>
    ''' <param name="command"></param>
    ''' <returns></returns>
    Private Function LockNyukinItem(command As SqlClient.SqlCommand) As Boolean
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cMSG As New CommonMsg

        Try
            Dim cCom As New CommonFormat

            Dim sql As New System.Text.StringBuilder
            Dim dpc As DataTable = CreateParamDataTable()

            ' UPDLOCK holds the row for the rest of the transaction, and NOWAIT makes the query
            ' fail at once instead of waiting if another session holds it, which the catch turns
            ' into False.
            sql.Append("SELECT UPDATETIME FROM M_NYUKIN_ITEM WITH(UPDLOCK, ROWLOCK, NOWAIT) ")
            sql.Append("WHERE NYUKIN_ITEM = @NYUKIN_ITEM ")
            ' パラメータ
            AddParamDataTable(dpc, "@NYUKIN_ITEM", SqlDbType.SmallInt, txtNYUKIN_ITEM.Text)

            Dim dt As DataTable = GetDataTable(command, sql.ToString(), dpc)
            log.Info(CommonMdl.mdlCommandTextWithParameters)

            ' Exactly one row must come back; a row deleted in the meantime gives zero and stops
            ' the change.
            If dt.Rows.Count <> 1 Then
                cMSG.DispMsg("E0028", _strDefaultFormText, "テーブルロック", "", "", "", "")
                log.Error(cMSG.GetMsg("E0028", "テーブルロック", "", "", "", ""))
                Return False
            End If

            '更新時間が以前に読込んだ更新時間と同じ？
            If Not _beforeUpdateTime.Equals(cCom.CNGStringDateTime(dt.Rows(0).Item("UPDATETIME"))) Then
                cMSG.DispMsg("E0015", _strDefaultFormText, "", "", "", "", "")
                log.Error(cMSG.GetMsg("E0015", "", "", "", "", ""))
                Return False
            End If

            Return True
        Catch ex As Exception
            cMSG.DispMsg("E0028", Me.Text, "入金項目マスタのロック", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 入金項目情報更新処理
    ''' </summary>
    ''' <returns></returns>
    Private Function UpdNyukinItem(command As SqlClient.SqlCommand, createDate As DateTime, strTimeout As String) As Boolean
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cMSG As New CommonMsg

        Try
            '------ 更新用SQL
            '入金項目マスタ更新用
            Dim updateSql As New System.Text.StringBuilder

            updateSql.Append("UPDATE M_NYUKIN_ITEM SET ")
            updateSql.Append(" NYUKIN_ITEM_MEI = @NYUKINITEM_MEI")
            updateSql.Append(",NYUKIN_ITEM_MEI_PR = @NYUKINITEMMEI_PR")
            updateSql.Append(",CLASS_KBN = @CLASS_KBN")
            ' The contract-time column is written only when the class changed, the only case in
            ' which its parameter is added.
            If _blnUpdClassKbn Then
                updateSql.Append(",NYUKIN_ITEM_KEIYAKU = @NYUKINITEM_KEIYAKU")
            End If
            updateSql.Append(",UPDATEID = @UPDATEID")
            updateSql.Append(",UPDATETIME = @UPDATETIME")
            ' Keyed by the text box, which update mode disables and fills from the same row as the
            ' constructor key.
            updateSql.Append(" WHERE NYUKIN_ITEM = @NYUKIN_ITEM ")

            Dim dpc As DataTable

            '入金項目情報を更新するSQL
            dpc = CreateParamDataTable()
            AddParamDataTable_NyukinItem(dpc, createDate)

            If Not ExecSqlCommand(command, updateSql.ToString(), dpc, strTimeout) Then
                log.Info(CommonMdl.mdlCommandTextWithParameters)
                Return False
            End If

            log.Info(CommonMdl.mdlCommandTextWithParameters)
            Return True
        Catch ex As Exception
            cMSG.DispMsg("E0028", _strDefaultFormText, "入金項目マスタの更新", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 関連付け項目（入金項目_契約時）を取得
    ''' </summary>
    ''' <returns></returns>
    Public Function GetAssociate(command As SqlClient.SqlCommand) As Tuple(Of Boolean, DataTable)
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' 所定filterに合致するデータが存在しない時のためのreturn用変数準備
        Dim dt As New DataTable

        Dim sql As New System.Text.StringBuilder
        Try
            sql.Append("SELECT a.NYUKIN_ITEM ")
            sql.Append("  FROM M_NYUKIN_ITEM a ")
            ' Finds other rows whose contract-time link points at this item but whose class
            ' differs from the newly chosen one.
            sql.Append(" WHERE a.NYUKIN_ITEM_KEIYAKU = @NYUKIN_ITEM_KEIYAKU ")
            sql.Append("   AND a.CLASS_KBN <> @CLASS_KBN ")

            Dim dpc As DataTable = CreateParamDataTable()
            AddParamDataTable(dpc, "@NYUKIN_ITEM_KEIYAKU", SqlDbType.SmallInt, _strNyukinItem)
            ' Example: item 3010 moved from class 210 to another class leaves rows linked to 3010
            ' with a different class, and UpdateSQL resets their link to 0.
            AddParamDataTable(dpc, "@CLASS_KBN", SqlDbType.SmallInt, FncConvZeno(cmbCLASS_KBN.SelectedValue))

            dt = GetDataTable(command, sql.ToString(), dpc)
            log.Info(CommonMdl.mdlCommandTextWithParameters)
            Return Tuple.Create(True, dt)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
            log.Error(ex.Message)
            ' On an error False is returned with an empty table, and UpdateSQL then rolls back.
            Return Tuple.Create(False, dt)
        End Try
    End Function

    ''' <summary>
    ''' 入金項目（契約時）情報更新処理
    ''' </summary>
    ''' <returns></returns>
    Private Function UpdNyukinItemKeiyaku(command As SqlClient.SqlCommand, createDate As DateTime, strTimeout As String, pNyukinItem As Integer) As Boolean
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cMSG As New CommonMsg

        Try
            '------ 更新用SQL
            '入金項目マスタ更新用
            Dim updateSql As New System.Text.StringBuilder
            Dim dt As DataTable = New DataTable

            updateSql.Append("UPDATE M_NYUKIN_ITEM SET ")
            updateSql.Append(" NYUKIN_ITEM_KEIYAKU = @NYUKINITEM_KEIYAKU")
            updateSql.Append(",UPDATEID = @UPDATEID")
            updateSql.Append(",UPDATETIME = @UPDATETIME")
            updateSql.Append(" WHERE NYUKIN_ITEM = @NYUKIN_ITEM ")

            Dim dpc As DataTable

            '入金項目情報を更新するSQL
            dpc = CreateParamDataTable()
            AddParamDataTable(dpc, "@NYUKIN_ITEM", SqlDbType.SmallInt, pNyukinItem)
            ' The link is cleared by writing 0, the same value stored for unlinked rows.
            AddParamDataTable(dpc, "@NYUKINITEM_KEIYAKU", SqlDbType.SmallInt, 0)
            AddParamDataTable(dpc, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dpc, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            If Not ExecSqlCommand(command, updateSql.ToString(), dpc, strTimeout) Then
                log.Info(CommonMdl.mdlCommandTextWithParameters)
                Return False
            End If

            log.Info(CommonMdl.mdlCommandTextWithParameters)
            Return True
        Catch ex As Exception
            cMSG.DispMsg("E0028", _strDefaultFormText, "関連付け項目（入金項目_契約時）の更新", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function
#End Region

#Region "削除処理"
    ''' <summary>
    ''' 入金項目情報削除処理
    ''' </summary>
    ''' <returns></returns>
    Private Function DeleteSQL() As Integer
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim cCNT As New Common
            Dim dtmCurrent As DateTime = cCNT.GetDateTime()
            Dim strTimeout As String

            If Not ConnectionSet(Nothing) Then
                Return 9
            End If

            strTimeout = GetDBCommandTimeOutSet()

            Using command As New System.Data.SqlClient.SqlCommand()
                Dim tran As System.Data.SqlClient.SqlTransaction = Con.BeginTransaction
                command.Connection = Con
                command.Transaction = tran

                ' 入金項目マスタをロック(排他制御)
                Dim lockSuccess As Boolean = Me.LockNyukinItem(command)

                ' 入金項目マスタを削除
                If lockSuccess Then
                    lockSuccess = DelNyukinItem(command, dtmCurrent, strTimeout)
                End If

                ' 処理が成功していればトランザクション完了
                If lockSuccess Then
                    tran.Commit()
                    Return 0
                End If
                tran.Rollback()
                Return 9
            End Using
        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return 9
        Finally
            Call ConnectionClose()
        End Try
    End Function

    ''' <summary>
    ''' 入金項目情報削除処理
    ''' </summary>
    ''' <returns></returns>
    Private Function DelNyukinItem(command As SqlClient.SqlCommand, createDate As DateTime, strTimeout As String) As Boolean
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cMSG As New CommonMsg

        Try
            '------ 削除用SQL
            '入金項目マスタ削除用
            Dim deleteSql As New System.Text.StringBuilder

            ' The row is physically removed rather than flagged through DFG.
            deleteSql.Append("DELETE FROM M_NYUKIN_ITEM ")
            deleteSql.Append(" WHERE NYUKIN_ITEM = @NYUKIN_ITEM ")

            Dim dpc As DataTable

            '入金項目情報を削除するSQL
            dpc = CreateParamDataTable()
            AddParamDataTable(dpc, "@NYUKIN_ITEM", SqlDbType.SmallInt, txtNYUKIN_ITEM.Text)

            If Not ExecSqlCommand(command, deleteSql.ToString(), dpc, strTimeout) Then
                log.Info(CommonMdl.mdlCommandTextWithParameters)
                Return False
            End If

            log.Info(CommonMdl.mdlCommandTextWithParameters)
            Return True
        Catch ex As Exception
            cMSG.DispMsg("E0028", _strDefaultFormText, "入金項目マスタの削除", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function
#End Region
#End Region

#Region "整数変換"
    ''' <summary>
    ''' 整数変換
    ''' </summary>
    ''' <returns></returns>
    Private Function FncConvZeno(pVal As Object) As Integer

        ' DBNull, Nothing and blank or whitespace values all become 0, e.g. "" gives 0 and "12"
        ' gives 12.
        If pVal Is DBNull.Value Then pVal = 0
        If IsNothing(pVal) Then pVal = 0
        If String.IsNullOrWhiteSpace(pVal) Then pVal = 0

        ' Anything else goes to Integer.Parse, so non-numeric text such as "abc" throws to the
        ' caller.
        Return Integer.Parse(pVal)
    End Function
#End Region
End Class
