' Loads, edits and saves one transfer-destination record, keyed by _furikomisakiKBN: a header row
' in M_KOUZA_FURIKOMI and its amount-band fee rows in M_KOUZA_FURIKOMI_GAKU. On load the form
' wires change tracking, fills the two combos, then SetUpd clears the screen, reads the header and
' the fee grid, remembers the header's UPDATETIME and resets the dirty flag. The execute button
' confirms, validates with SaveDataCheck, writes operation logs and calls UpdateSQL. UpdateSQL
' runs one transaction: it locks the header row, compares UPDATETIME with the remembered value,
' updates the header, deletes every fee row and re-inserts the grid rows. Closing re-enables the
' parent form and asks it to reload.
Imports System.Configuration
Imports System.Text.RegularExpressions

Public Class frmKanrizyohoFurikomiEnt

    ''' <summary>
    ''' Logger name passed to CreateCustomLog both on load and again at the start of each execute,
    ''' so both phases log under the same name.
    ''' </summary>
    ReadOnly _log4netLogName As String = "送金管理詳細設定"

    ''' <summary>
    ''' Caption captured in the constructor before anything can change Me.Text; most message boxes
    ''' use it as their title.
    ''' </summary>
    Private _strDefaultFormText As String

    ''' <summary>
    ''' Parent form. It is re-enabled both in BtnEnd_Click and in the Disposed handler, and
    ''' BtnEnd_Click also makes it reload through GetSogo_Koza.
    ''' </summary>
    Private _frmKanrizyoho As frmKanrizyoho

    ''' <summary>
    ''' Key for every SELECT, UPDATE and DELETE on this form. The constructor takes it as Object and
    ''' converts it implicitly, so an omitted argument (Nothing) becomes 0.
    ''' </summary>
    Private _furikomisakiKBN As Integer

    ' コントロールの変更状態
    Private _flgDirty As Boolean = False
    ''' <summary>
    ''' String form of the header's UPDATETIME taken when the screen was loaded. LockKouza_Furikomi
    ''' compares it with the locked row's current value to detect a change made by someone else in
    ''' between.
    ''' </summary>
    Private _beforeUpdateTime As String         '更新前チェック用　更新時間

    ''' <summary>
    ''' Text editing control the grid hands out when a cell goes into edit mode. It is kept here so
    ''' CellEndEdit can detach the KeyPress handler that EditingControlShowing attached.
    ''' </summary>
    Private TextEditCtrl_dgvTESURYO_SETTEI As DataGridViewTextBoxEditingControl
    ''' <summary>
    ''' Column and row of the cell whose edit just ended. They are set and used only inside
    ''' dgvTESURYO_SETTEI_CellEndEdit.
    ''' </summary>
    Private colNo As Integer
    Private rowNo As Integer

    '==========================================================================================
    '   コンストラクタ(Constructor)
    '------------------------------------------------------------------------------------------
    '   機能：コンストラクタ(Constructor)
    '   備考：
    '------------------------------------------------------------------------------------------
    '   引数
    '       Arg1             : (INP)frmOya　親フォーム
    '==========================================================================================
    Sub New(ByVal frmOya As frmKanrizyoho, Optional ByVal furikomisakiKBN As Object = Nothing)

        InitializeComponent()

        ' Stores the parent and the key for later use. The key is read by every query, so it has
        ' to be set before Load runs SetUpd.
        _frmKanrizyoho = frmOya
        _furikomisakiKBN = furikomisakiKBN
        ' Read right after InitializeComponent, so this holds the designer caption.
        _strDefaultFormText = Me.Text
    End Sub

    '==========================================================================================
    '   イベント(Event)
    '------------------------------------------------------------------------------------------
    '   機能：フォームロードイベント
    '   備考：
    '------------------------------------------------------------------------------------------
    '   引数
    '       Arg1             : (INP)sender 
    '       Arg2             : (INP)e 
    '==========================================================================================
    Private Sub frmKanrizyohoFurikomiEnt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '全てのボタンでEnterキーが有効
        Me.KeyPreview = True
        'キーイベントをフックする
        AddHandler Me.KeyDown, AddressOf FrmKanrizyohoFurikomiEnt_KeyDown

        '全てのコントロールのイベントを設定
        Call SetEvent(Me.Controls)

        Dim cm As CommonMsg = New CommonMsg

        'ログ設定
        Call CreateCustomLog(_log4netLogName)

        ' 操作権限設定
        Call SosaKengen()

        ' Both combos must be filled before SetUpd, because DispKouza_Furikomi selects items by
        ' SelectedValue, which can only match items already bound.
        Common.SetComboBox.SetCmbKbn(Me.cmbTESURYO_PAY_KBN, True, 28, 0)
        ' The blank first item added here is what Init selects (index 0) and what
        ' cmbSEQ_NO_SelectedIndexChanged treats as "no account".
        Call SetCmbKoza(Me.cmbSEQ_NO, True)

        ' 更新処理で呼び出す場合の処理
        Call SetUpd()

        ' Called after SetUpd has filled the grid, so no fee row appears selected when the form
        ' opens.
        dgvTESURYO_SETTEI.ClearSelection()

    End Sub

    ''' <summary>
    ''' Form-level KeyDown, which receives keys first because KeyPreview is True. Enter acts like
    ''' Tab: forward normally, backward with Shift. Grids are left alone so their own Enter handling
    ''' still works.
    ''' </summary>
    Private Sub FrmKanrizyohoFurikomiEnt_KeyDown(sender As Object, e As KeyEventArgs)

        Dim objNowCtl As Control = Me.ActiveControl
        Dim ctlName As String = ""

        If objNowCtl IsNot Nothing Then
            ' Control.ToString returns the type name followed by the Text. A grid, or the editing
            ' control it hosts, therefore yields a string containing "DataGridView", which the
            ' test below relies on.
            ctlName = objNowCtl.ToString
        End If

        If ctlName.Contains("DataGridView") = True Or ctlName.Contains("dgv") = True Then
            'データグリッドビューの場合は何もしない
        Else
            If e.KeyCode = Keys.Enter Then
                ' ProcessTabKey(True) moves focus to the next control in tab order and
                ' ProcessTabKey(False) to the previous one. Shift+Enter therefore steps backward.
                Me.ProcessTabKey(Not e.Shift)
                ' Marks the key as handled so the focused control does not also act on the Enter
                ' key.
                e.Handled = True
            End If
        End If
    End Sub

    '==========================================================================================
    '   機能：コントロールイベントを設定する処理
    '------------------------------------------------------------------------------------------
    '   引数
    '       Arg1          : (INP)Controls 
    '   備考：
    '==========================================================================================
    Private Sub SetEvent(ByVal Controls As Object)
        ' イベントの設定
        ' コントロール変数
        Dim objCont As Control

        ' Walks only the direct children of the collection it receives; nothing here recurses into
        ' containers. Controls inside a panel or group box get no change handlers unless this
        ' method is called for them as well.
        For Each objCont In Controls

            If TypeOf (objCont) Is TextBox Then
                ' Key filtering for plain text boxes is delegated to Common.TextBox_KeyPress. Any
                ' change of text, selection, cell value or check state only raises the dirty flag.
                AddHandler CType(objCont, TextBox).KeyPress, AddressOf TextBox_KeyPress

                AddHandler CType(objCont, TextBox).TextChanged, AddressOf ControlsChanged
            End If

            If TypeOf (objCont) Is ComboBox Then
                AddHandler CType(objCont, ComboBox).SelectedValueChanged, AddressOf ControlsChanged
            End If

            If TypeOf (objCont) Is DataGridView Then
                AddHandler CType(objCont, DataGridView).CellValueChanged, AddressOf ControlsChanged
            End If

            If TypeOf (objCont) Is CustomDataGridView Then
                AddHandler CType(objCont, CustomDataGridView).CellValueChanged, AddressOf ControlsChanged
            End If

            If TypeOf (objCont) Is CheckBox Then
                AddHandler CType(objCont, CheckBox).CheckedChanged, AddressOf ControlsChanged
            End If

        Next
    End Sub

    ''' <summary>
    ''' Creates a new Common for each key press and forwards the event unchanged.
    ''' </summary>
    Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim nc As New Common
        nc.TextBox_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' Shared handler for every tracked change. SetUpd clears the flag after it loads values,
    ''' because loading fires these same events. SaveDataCheck refuses to save while the flag is
    ''' False, and UpdateSQL clears it after a commit.
    ''' </summary>
    Private Sub ControlsChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' 変更フラグセット
        _flgDirty = True
    End Sub

    ''' <summary>
    ''' Checks the login user's right for "KANRIZYOHO_02". Without it, every control whose name
    ''' contains "btn" is disabled, which turns the form into a read-only view.
    ''' </summary>
    Private Sub SosaKengen()
        Dim c As New Common

        If Not c.isSosakengen(sLoginInfo.LoginUserID, "KANRIZYOHO_02") Then

            For Each obj In c.GetAllControls(Me)
                If obj.Name.Contains("btn") Then
                    obj.Enabled = False
                End If
            Next

        End If

        ' Runs whatever the right check returned, so the close button can always be used, even for
        ' a user whose buttons were all disabled above.
        btnEnd.Enabled = True
    End Sub

    ''' <summary>
    ''' Builds an id/Name table with one row per KOUZA_SEQ_NO of the company set in app setting
    ''' Company_id, plus an optional blank first row, and binds it to the given combo. The combo is
    ''' typed Object, so DataSource and its members are resolved late.
    ''' </summary>
    Public Function SetCmbKoza(ByVal objCmb As Object, ByVal blnBlank As Boolean) As Boolean
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim strSQL As New Text.StringBuilder

        Dim dtParam As DataTable
        Dim dtCombo As DataTable
        Dim drCombo As DataRow

        Dim dt As New DataTable
        ' id is typed Object so the blank row's "" and the numeric sequence numbers from the
        ' database can sit in the same column.
        dt.Columns.Add("id", GetType(Object))
        dt.Columns.Add("Name", GetType(String))

        If blnBlank = True Then
            dt.Rows.Add("", "")
        End If

        Try
            strSQL.Append("SELECT KOUZA_SEQ_NO ")
            strSQL.Append("FROM M_COMPANY_KOUZA ")
            strSQL.Append("WHERE COMPANY_ID = @COMPANY_ID ")
            strSQL.Append("ORDER BY KOUZA_SEQ_NO")

            ' パラメータ設定
            dtParam = CreateParamDataTable()
            AddParamDataTable(dtParam, "@COMPANY_ID", SqlDbType.SmallInt, ConfigurationManager.AppSettings.Get("Company_id"))

            ' SQL実行
            dtCombo = GetDataTable(strSQL.ToString, dtParam)
            log.Info(mdlCommandTextWithParameters)

            For Each drCombo In dtCombo.Rows
                ' The value keeps its database type and the display text is its string form. For
                ' example, sequence number 3 gives id 3 and Name "3".
                dt.Rows.Add(drCombo("KOUZA_SEQ_NO"), drCombo("KOUZA_SEQ_NO").ToString())
            Next drCombo

        Catch ex As Exception
            ' On a query error, only the stack trace is logged. Binding below still happens, so
            ' the combo then holds only the rows added before the failure, possibly just the blank
            ' one.
            log.Error(ex.StackTrace)
        Finally
            dtCombo = Nothing
            drCombo = Nothing
        End Try

        ' Binding comes after the Try block, so it happens on the success path and on the failure
        ' path alike.
        objCmb.DataSource = dt
        objCmb.ValueMember = "id"
        objCmb.DisplayMember = "Name"

        Return False
    End Function

    ''' <summary>
    ''' Shows the bank and branch name of the selected account in lblBANK_MEI. Besides the
    ''' DropDownClosed event, DispKouza_Furikomi calls this method directly so that the label is
    ''' filled when the screen loads.
    ''' </summary>
    Private Sub cmbSEQ_NO_DropDownClosed() Handles cmbSEQ_NO.DropDownClosed
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim strSQL As New Text.StringBuilder
        Dim dtParam As DataTable

        Dim dtb As DataTable

        ' SelectedValue is Nothing only when no item is selected. The blank item's value is "", so
        ' it does not take this exit.
        If IsNothing(cmbSEQ_NO.SelectedValue) Then
            lblBANK_MEI.Text = ""
            Exit Sub
        End If

        strSQL.Append("SELECT b.BANK_MEI, b.BRANCH_MEI ")
        strSQL.Append("FROM M_COMPANY_KOUZA a ")
        ' With LEFT JOIN, an account whose bank and branch are missing from M_BANK still returns a
        ' row. Its null names turn into empty strings, so the label shows a single space.
        strSQL.Append("LEFT JOIN M_BANK b ON a.BANK_CD = b.BANK_CD AND a.BRANCH_CD = b.BRANCH_CD ")
        strSQL.Append("WHERE a.COMPANY_ID = @COMPANY_ID ")
        strSQL.Append("AND a.KOUZA_SEQ_NO = @KOUZA_SEQ_NO")

        ' パラメータ設定
        dtParam = CreateParamDataTable()
        AddParamDataTable(dtParam, "@COMPANY_ID", SqlDbType.SmallInt, ConfigurationManager.AppSettings.Get("Company_id"))
        AddParamDataTable(dtParam, "@KOUZA_SEQ_NO", SqlDbType.SmallInt, cmbSEQ_NO.SelectedValue)

        dtb = GetDataTable(strSQL.ToString, dtParam)
        log.Info(mdlCommandTextWithParameters)

        If dtb.Rows.Count > 0 Then
            ' Bank and branch names are joined with one space. For example, BANK_MEI "A" and
            ' BRANCH_MEI "B" give "A B". If no row is found, the label keeps its previous text.
            lblBANK_MEI.Text = dtb.Rows(0)("BANK_MEI").ToString() + " " + dtb.Rows(0)("BRANCH_MEI").ToString()
        End If

    End Sub

    '==========================================================================================
    '   機能：更新モードセット処理
    '------------------------------------------------------------------------------------------
    '   引数
    '       Arg1             : (OUT)True：設定完了
    '   備考：
    '==========================================================================================
    Private Function SetUpd() As Boolean

        ' Runs on load and again after a successful save. Steps: clear the screen, read the
        ' header, read the fee grid. Each step stops the sequence on failure, and then the dirty
        ' flag stays in whatever state loading left it.
        Try

            Init()

            ' 振込先情報の口座情報取得
            If Not GetKouza_Furikomi() Then
                Return False
            End If

            If Not GetKouza_Furikomi_Gaku() Then
                Return False
            End If

            ' 変更フラグクリア
            _flgDirty = False
            Me.cmbSEQ_NO.Focus()
            Return True

        Catch ex As Exception
            ' An exception that is not handled inside the called methods is shown to the user and
            ' logged here, and SetUpd returns False.
            MessageBox.Show(ex.Message)
            Dim log As log4net.ILog =
                log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    '==========================================================================================
    '   機能：画面項目初期化
    '------------------------------------------------------------------------------------------
    '   備考：
    '==========================================================================================
    Private Sub Init()

        ' Clears controls by a naming convention on GetAllControls(Me). Names containing "lbl" or
        ' "txt" get empty text, "cmb" combos go back to their first (blank) item, and for "dgv"
        ' grids only their child control collection is cleared. Grid rows are reset later, in
        ' GetKouza_Furikomi_Gaku.
        Dim c As New Common

        For Each obj In c.GetAllControls(Me)
            ' The tests run in order, so a name containing both "lbl" and "cmb" takes the first
            ' branch.
            If obj.Name.Contains("lbl") Or obj.Name.Contains("txt") Then
                obj.Text = Nothing
            ElseIf obj.Name.Contains("cmb") Then
                CType(obj, ComboBox).SelectedIndex = 0
                obj.Controls.Clear()
            ElseIf obj.Name.Contains("dgv") Then
                obj.Controls.Clear()
            End If
        Next

    End Sub

    '==========================================================================================
    '   機能：送金管理詳細表示
    '------------------------------------------------------------------------------------------
    '   戻り値
    '                     : True：正常 False：異常
    '   備考：
    '==========================================================================================
    Private Function GetKouza_Furikomi() As Boolean

        ' Reads the header row and its display name, shows it, and remembers UPDATETIME. A missing
        ' row shows E0022, a display failure or an exception shows E0028, and each of these
        ' returns False.
        Dim cm As CommonMsg = New CommonMsg
        Dim cnf As CommonFormat = New CommonFormat

        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            Dim strSQL As New Text.StringBuilder
            Dim dtParam As DataTable
            Dim dtb As New DataTable

            strSQL.Append("SELECT a.*, b.KBN_MEI FROM M_KOUZA_FURIKOMI a, ")
            ' The comma join with the KBN_KIND = 27 subquery acts as an inner join. If the
            ' header's FURIKOMISAKI_KBN has no matching KBN_CD, no row comes back and E0022 is
            ' shown, even though the header row exists.
            strSQL.Append("(SELECT KBN_MEI, KBN_CD FROM M_KBN WHERE KBN_KIND = 27) b ")
            strSQL.Append("WHERE a.FURIKOMISAKI_KBN = @FURIKOMISAKI_KBN ")
            strSQL.Append("AND a.FURIKOMISAKI_KBN = b.KBN_CD ")

            ' パラメータ設定
            dtParam = CreateParamDataTable()
            AddParamDataTable(dtParam, "@FURIKOMISAKI_KBN", SqlDbType.SmallInt, _furikomisakiKBN)

            ' SQL実行
            dtb = GetDataTable(strSQL.ToString, dtParam)
            log.Info(mdlCommandTextWithParameters)

            If dtb.Rows.Count = 0 Then
                cm.DispMsg("E0022", _strDefaultFormText, "総合口座振込マスタ", "", "", "", "")
                Return False
            Else
                ' Only the first row is used; the WHERE clause filters on the one key column.
                If Not DispKouza_Furikomi(dtb.Rows(0)) Then
                    cm.DispMsg("E0028", _strDefaultFormText, "総合口座振込情報の表示", "", "", "", "")
                    Return False
                End If

                ' Remembered only after the display succeeds. CNGStringDateTime gives the same
                ' string form that LockKouza_Furikomi produces for its comparison, so the two can
                ' be compared with Equals.
                _beforeUpdateTime = cnf.CNGStringDateTime(dtb.Rows(0).Item("UPDATETIME"))
            End If

            Return True
        Catch ex As Exception
            cm.DispMsg("E0028", _strDefaultFormText, "総合口座振込情報の取得", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function
    '==========================================================================================
    '   機能：振込先情報表示
    '------------------------------------------------------------------------------------------
    '   引数
    '       Arg1          : (INP)dr：対象データレコード
    '       
    '   戻り値
    '                     : True：正常 False：異常
    '   備考：
    '==========================================================================================
    Private Function DispKouza_Furikomi(ByVal dr As DataRow) As Boolean

        ' Copies the header row into the controls. Any exception, such as a missing column, is
        ' logged, and the method returns False, which makes GetKouza_Furikomi show E0028.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            lblFURIKOMISAKI_KBN.Text = dr("KBN_MEI").ToString
            ' Selects the account by value. This works only because SetCmbKoza bound the list
            ' during Load before SetUpd ran.
            cmbSEQ_NO.SelectedValue = dr("SEQ_NO")
            ' Calls the DropDownClosed handler directly so the bank label appears without the user
            ' opening the list. When nothing is selected, the call is skipped.
            If Not cmbSEQ_NO.SelectedValue = Nothing Then cmbSEQ_NO_DropDownClosed()

            cmbTESURYO_PAY_KBN.SelectedValue = dr("TESURYO_PAY_KBN")
            ' ToString turns database nulls into empty text for the text boxes.
            txtFURIKOMI_CLIENT_CD.Text = dr("FURIKOMI_CLIENT_CD").ToString
            Me.txtFURIKOMI_CLIENT_KANA.Text = dr("FURIKOMI_CLIENT_KANA").ToString
            txtSEND_FILE_PATH.Text = dr("SEND_FILE_PATH").ToString
            If dr("WO_CONV_FLG").ToString = 0 Then chkWO_CONV_FLG.Checked = False
            txtBIKO.Text = dr("BIKO").ToString

            DispKouza_Furikomi = True

        Catch ex As Exception
            log.Error(ex.StackTrace)
            DispKouza_Furikomi = False
        End Try
    End Function

    '==========================================================================================
    '   機能：手数料設定情報取得
    '------------------------------------------------------------------------------------------
    '   戻り値
    '                     : True：正常 False：異常
    '   備考：
    '==========================================================================================
    Private Function GetKouza_Furikomi_Gaku() As Boolean

        ' Rebuilds the fee grid from M_KOUZA_FURIKOMI_GAKU for the current key. It reads one row
        ' per amount band, sorted by FURIKOMI_GAKU ascending, the same order SaveDataCheck then
        ' enforces. With no rows, the grid is simply emptied.
        Dim c As New Common

        Dim cm As CommonMsg = New CommonMsg

        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            Dim strSQL As New Text.StringBuilder
            Dim dtParam As DataTable
            Dim dtb As New DataTable

            strSQL.Append("SELECT FURIKOMI_GAKU, MDG_DOKO_DOSHITEN, MDG_DOKO_TASHITEN, MDG_TAKO, DNSN_DOKO_DOSHITEN, DNSN_DOKO_TASHITEN, DNSN_TAKO ")
            strSQL.Append("FROM M_KOUZA_FURIKOMI_GAKU ")
            strSQL.Append("WHERE FURIKOMISAKI_KBN = @FURIKOMISAKI_KBN ")
            strSQL.Append("ORDER BY FURIKOMI_GAKU")

            ' パラメータ設定
            dtParam = CreateParamDataTable()
            AddParamDataTable(dtParam, "@FURIKOMISAKI_KBN", SqlDbType.SmallInt, _furikomisakiKBN)

            ' The wait cursor is reset both on the success path and in the Catch block.
            Cursor.Current = Cursors.WaitCursor
            ' SQL実行
            dtb = GetDataTable(strSQL.ToString, dtParam)
            log.Info(mdlCommandTextWithParameters)

            If dtb.Rows.Count > 0 Then
                ' Clearing first makes the row added in iteration i land at index i, which the
                ' indexed Cells assignments below rely on.
                dgvTESURYO_SETTEI.Rows.Clear()
                For i = 0 To dtb.Rows.Count - 1
                    dgvTESURYO_SETTEI.Rows.Add()

                    ' Every value passes through Common.FncConvZeno and then
                    ' CommonFormat.NumberFormat. NumberFormat is also what CellEndEdit applies to
                    ' typed values, so loaded and typed cells look alike. SaveDataCheck reads
                    ' these cells by position (0 for the amount, 1–6 for fees), so the grid's
                    ' column order must stay as declared.
                    dgvTESURYO_SETTEI.Rows(i).Cells("colFURIKOMI_GAKU").Value = CommonFormat.NumberFormat(c.FncConvZeno(dtb.Rows(i).Item("FURIKOMI_GAKU")))
                    dgvTESURYO_SETTEI.Rows(i).Cells("colMDG_DOKO_DOSHITEN").Value = CommonFormat.NumberFormat(c.FncConvZeno(dtb.Rows(i).Item("MDG_DOKO_DOSHITEN")))
                    dgvTESURYO_SETTEI.Rows(i).Cells("colMDG_DOKO_TASHITEN").Value = CommonFormat.NumberFormat(c.FncConvZeno(dtb.Rows(i).Item("MDG_DOKO_TASHITEN")))
                    dgvTESURYO_SETTEI.Rows(i).Cells("colMDG_TAKO").Value = CommonFormat.NumberFormat(c.FncConvZeno(dtb.Rows(i).Item("MDG_TAKO")))
                    dgvTESURYO_SETTEI.Rows(i).Cells("colDNSN_DOKO_DOSHITEN").Value = CommonFormat.NumberFormat(c.FncConvZeno(dtb.Rows(i).Item("DNSN_DOKO_DOSHITEN")))
                    dgvTESURYO_SETTEI.Rows(i).Cells("colDNSN_DOKO_TASHITEN").Value = CommonFormat.NumberFormat(c.FncConvZeno(dtb.Rows(i).Item("DNSN_DOKO_TASHITEN")))
                    dgvTESURYO_SETTEI.Rows(i).Cells("colDNSN_TAKO").Value = CommonFormat.NumberFormat(c.FncConvZeno(dtb.Rows(i).Item("DNSN_TAKO")))

                Next i
            Else
                dgvTESURYO_SETTEI.Rows.Clear()
            End If

            dgvTESURYO_SETTEI.ClearSelection()

            Cursor.Current = Cursors.Default
            Return True
        Catch ex As Exception
            cm.DispMsg("E0028", _strDefaultFormText, "総合口座振込金額マスタの取得", "", "", "", "")
            log.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
            Return False
        End Try

    End Function

    '==========================================================================================
    '   ボタンイベント(Event)
    '------------------------------------------------------------------------------------------
    '   機能：「btnExc_Click(実行)」ボタン押下処理
    '   備考：
    '------------------------------------------------------------------------------------------
    '   引数
    '       Arg1             : (INP)sender 
    '       Arg2             : (INP)e 
    '==========================================================================================
    Private Sub BtnExc_Click(sender As Object, e As EventArgs) Handles btnExc.Click

        ' Execute flow: confirm, validate, write a start log, run UpdateSQL, report the result,
        ' write an end log, and on success close the form. Each failure on the way shows a message
        ' and stops.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cm As CommonMsg = New CommonMsg

        Dim intMsg As Integer

        ' ログ初期化
        Call CreateCustomLog(_log4netLogName)

        Try

            ' 確認メッセージ
            intMsg = cm.DispMsg("Q0003", _strDefaultFormText, "", "", "", "", "")
            ' Only an explicit No cancels. Any other answer from DispMsg continues.
            If intMsg = MsgBoxResult.No Then
                Return
            End If

            ' 入力チェック
            If Not SaveDataCheck() Then
                Return
            End If

            ' 操作ログ出力
            If Not FuncOperationLog(CreateOperationLog(REMS_Const.LogKbn.START, Me.Text, btnExc.Text + "処理開始")) Then
                cm.DispMsg("E0001", Me.Text, "操作ログ", "", "", "", "")
                Return
            End If

            ' 処理実行
            Dim exeFlg As Integer
            ' UpdateSQL returns ProcFlg.Normal after a commit and ProcFlg.Abend after a rollback
            ' or error. Any other value would match no Case and go straight to the end log.
            exeFlg = UpdateSQL()
            Select Case exeFlg
                Case REMS_Const.ProcFlg.Normal
                    ' 完了メッセージ
                    cm.DispMsg("I0002", Me.Text, Me.Text, "", "", "", "")
                    ' Reloads the screen. This also refreshes _beforeUpdateTime to the UPDATETIME
                    ' just written.
                    Call SetUpd()
                Case REMS_Const.ProcFlg.Abend
                    cm.DispMsg("E0028", _strDefaultFormText, _strDefaultFormText + "処理の実行", "", "", "", "")

                    ' 操作ログ出力
                    If Not FuncOperationLog(CreateOperationLog(REMS_Const.LogKbn.ABEND, Me.Text, "異常終了：" + btnExc.Text + "処理")) Then
                        cm.DispMsg("E0001", _strDefaultFormText, "操作ログ", "", "", "", "")
                        Exit Sub
                    End If
            End Select

            ' 操作ログ出力
            If Not FuncOperationLog(CreateOperationLog(REMS_Const.LogKbn.START, Me.Text, btnExc.Text + "処理終了")) Then
                cm.DispMsg("E0001", _strDefaultFormText, "操作ログ", "", "", "", "")
                Exit Sub
            End If

            ' Only a committed update closes the form through BtnEnd_Click, which also makes the
            ' parent reload.
            If exeFlg = REMS_Const.ProcFlg.Normal Then
                BtnEnd_Click(sender, e)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)

        End Try

    End Sub

    ''' <summary>
    ''' Validates in a fixed order, and the first failure shows a message, focuses the field and
    ''' returns False. Order: something changed, account chosen, fee payer chosen, amounts
    ''' ascending, every filled amount row complete, kana field in half-width characters.
    ''' </summary>
    Private Function SaveDataCheck() As Boolean

        Dim cm As CommonMsg = New CommonMsg
        Dim c As New Common

        Try
            ' Saving with no tracked change is rejected with warning W0101, before any field
            ' checks run.
            If Not _flgDirty Then
                cm.DispMsg("W0101", _strDefaultFormText, "", "", "", "", "")
                Return False
            End If

            ' The blank combo item's value "" and a missing selection (Nothing) both count as
            ' empty here.
            If String.IsNullOrWhiteSpace(cmbSEQ_NO.SelectedValue) Then
                cm.DispMsg("E0002", _strDefaultFormText, "会社銀行番号", "", "", "", "")
                cmbSEQ_NO.Focus()
                Return False
            End If

            If String.IsNullOrWhiteSpace(cmbTESURYO_PAY_KBN.SelectedValue) Then
                cm.DispMsg("E0002", _strDefaultFormText, "手数料負担", "", "", "", "")
                cmbTESURYO_PAY_KBN.Focus()
                Return False
            End If

            '金額跨りチェック
            For k = 1 To (dgvTESURYO_SETTEI.Rows.Count() - 1)
                If Not String.IsNullOrWhiteSpace(c.FncConvEmpty(dgvTESURYO_SETTEI.Rows(k).Cells(0).Value)) Then
                    Dim prevGaku As Decimal
                    Dim curGaku As Decimal
                    If Decimal.TryParse(c.FncConvEmpty(dgvTESURYO_SETTEI.Rows(k - 1).Cells(0).Value), System.Globalization.NumberStyles.Number, Nothing, prevGaku) AndAlso
                       Decimal.TryParse(c.FncConvEmpty(dgvTESURYO_SETTEI.Rows(k).Cells(0).Value), System.Globalization.NumberStyles.Number, Nothing, curGaku) AndAlso
                       prevGaku >= curGaku Then
                        ' The message numbers rows from 1. For example, if rows 0 and 1 both hold
                        ' "1,000", then k = 1 and 1000 >= 1000, so the message names row 1 and row
                        ' 2. Equal amounts are rejected as well as decreasing ones.
                        cm.DispMsg("E0027", _strDefaultFormText, k & "行目の金額", k + 1 & "行目の金額", "", "", "")
                        dgvTESURYO_SETTEI.Focus()
                        Return False
                    End If
                End If
            Next

            'データグリッド入力状況チェック
            For k = 0 To (dgvTESURYO_SETTEI.Rows.Count() - 1)
                If Not String.IsNullOrWhiteSpace(c.FncConvEmpty(dgvTESURYO_SETTEI.Rows(k).Cells(0).Value)) Then
                    For j = 1 To 6
                        If String.IsNullOrWhiteSpace(c.FncConvEmpty(dgvTESURYO_SETTEI.Rows(k).Cells(j).Value)) Then
                            Dim strWindow As String = String.Empty
                            ' Columns 1–3 are labelled with the caption in HeaderCells(1) and
                            ' columns 4–6 with the one in HeaderCells(2). For example, a blank
                            ' column 5 in row index 2 names row 3, the HeaderCells(2) caption and
                            ' column 5's header.
                            If j < 4 Then
                                strWindow = dgvTESURYO_SETTEI.HeaderCells(1).Text
                            Else
                                strWindow = dgvTESURYO_SETTEI.HeaderCells(2).Text
                            End If

                            cm.DispMsg("E0002", Me.Text, k + 1 & "行目 " & strWindow & "の" & dgvTESURYO_SETTEI.Columns(j).HeaderText & "の手数料", "", "", "", "")
                            dgvTESURYO_SETTEI.Focus()
                            Return False
                        End If
                    Next
                End If
            Next
            '半角カタカナ以外の文字が含まれている場合エラーとする。
            If Not String.IsNullOrWhiteSpace(Me.txtFURIKOMI_CLIENT_KANA.Text) AndAlso Not Regex.IsMatch(Me.txtFURIKOMI_CLIENT_KANA.Text, "^[\u0020-\u007E\uFF61-\uFF9F\u00A5]+$") Then
                cm.DispMsg("E0151", Me.Text, "振込依頼人カナ", "", "", "", "")
                Me.txtFURIKOMI_CLIENT_KANA.SelectAll()
                Me.txtFURIKOMI_CLIENT_KANA.Focus()
                ' Switches the IME to half-width katakana so the user can retype the rejected
                ' value in an accepted form.
                Me.txtFURIKOMI_CLIENT_KANA.ImeMode = ImeMode.KatakanaHalf
                Return False
            End If

            Return True
        Catch ex As Exception
            cm.DispMsg("E0028", Me.Text, "入力データチェック", "", "", "", "")
            Dim log As log4net.ILog =
                log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    '==========================================================================================
    '   機能：更新処理
    '------------------------------------------------------------------------------------------
    '   戻り値
    '                     : 0         : 正常
    '                       9         : 異常
    '   備考：
    '==========================================================================================
    Private Function UpdateSQL() As Integer

        ' Runs the three writes in one transaction on the shared connection Con. Either all of
        ' them commit or all roll back. The Finally block closes the connection on every path,
        ' including the early return when ConnectionSet fails.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim c As New Common
            ' Taken once, so the header's UPDATETIME and every re-inserted fee row's CREATEDATE
            ' and UPDATETIME carry the same timestamp.
            Dim dtNow As DateTime = c.GetDateTime

            If Not ConnectionSet(Nothing) Then
                Return REMS_Const.ProcFlg.Abend
            End If

            Dim strTimeout As String
            ' The timeout setting is read once and passed to each statement the transaction runs.
            strTimeout = GetDBCommandTimeOutSet()

            ' トランザクション開始
            Using cmd As New SqlClient.SqlCommand
                Dim tr As SqlClient.SqlTransaction = Con.BeginTransaction

                cmd.Connection = Con
                cmd.Transaction = tr

                Dim retflg As Boolean
                ' The lock and the concurrency check must come first. The update and the
                ' delete/insert run only while this transaction holds the header row.
                retflg = LockKouza_Furikomi(cmd)

                ' Each step runs only if every earlier step returned True. The first False goes
                ' straight to the rollback.
                If retflg Then retflg = UpdKouza_Furikomi(cmd, dtNow, strTimeout)

                If retflg Then retflg = UpdKouza_Furikomi_Gaku(cmd, dtNow, strTimeout)

                If retflg Then
                    tr.Commit()
                    ' The dirty flag is cleared only after a commit, so after a rollback the edits
                    ' still count as unsaved.
                    _flgDirty = False
                    Return REMS_Const.ProcFlg.Normal
                Else
                    tr.Rollback()
                    Return REMS_Const.ProcFlg.Abend

                End If
            End Using
        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return REMS_Const.ProcFlg.Abend
        Finally
            ConnectionClose()
        End Try

    End Function

    '==========================================================================================
    '   機能：総合口座振込マスタをロックする
    '------------------------------------------------------------------------------------------
    '   引数
    '       Arg1             : (INP)command：SQLコマンド
    '
    '   戻り値
    '                     : True    正常
    '                     : False   エラー
    '       
    '   備考：M_KOUZA_FURIKOMIの対象レコードをロックする
    '==========================================================================================
    Private Function LockKouza_Furikomi(ByVal command As SqlClient.SqlCommand) As Boolean

        ' Locks the header row inside the caller's transaction and confirms it has not changed
        ' since load. More or fewer than one row shows E0028, and a different UPDATETIME shows
        ' E0015. Either way the method returns False and the caller rolls back.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cm As CommonMsg = New CommonMsg

        Try
            Dim cnf As CommonFormat = New CommonFormat

            ' M_KOUZA_FURIKOMIのレコードをロック
            Dim strSQL As New Text.StringBuilder
            Dim dtParam As DataTable
            Dim dtb As DataTable

            ' パラメータ設定
            dtParam = CreateParamDataTable()
            AddParamDataTable(dtParam, "@FURIKOMISAKI_KBN", SqlDbType.SmallInt, _furikomisakiKBN)

            ' UPDLOCK holds an update lock on the row until the transaction ends. NOWAIT makes SQL
            ' Server raise an error at once instead of waiting when another session already holds
            ' a conflicting lock. That error arrives here as an exception and is reported as
            ' E0028.
            strSQL.Append("SELECT UPDATETIME FROM M_KOUZA_FURIKOMI WITH(UPDLOCK, ROWLOCK, NOWAIT) ")
            strSQL.Append("WHERE FURIKOMISAKI_KBN = @FURIKOMISAKI_KBN ")

            ' SQL実行
            dtb = GetDataTable(command, strSQL.ToString, dtParam)
            log.Info(mdlCommandTextWithParameters)

            If dtb.Rows.Count <> 1 Then
                cm.DispMsg("E0028", _strDefaultFormText, "テーブルロック", "", "", "", "")
                log.Error(cm.GetMsg("E0028", "テーブルロック", "", "", "", ""))
                Return False
            End If

            ' Both sides go through CNGStringDateTime, so the comparison is between two strings in
            ' the same format.
            If Not _beforeUpdateTime.Equals(cnf.CNGStringDateTime(dtb.Rows(0).Item("UPDATETIME"))) Then
                cm.DispMsg("E0015", _strDefaultFormText, "", "", "", "", "")
                log.Error(cm.GetMsg("E0015", "", "", "", "", ""))
                Return False
            End If

            Return True

        Catch ex As Exception
            cm.DispMsg("E0028", Me.Text, "総合口座振込マスタのロック", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    '==========================================================================================
    '   機能：総合口座振込マスタ更新
    '------------------------------------------------------------------------------------------
    '   引数
    '       Arg1             : (INP)command    SQLコマンド
    '       
    '   戻り値
    '       True    : 正常
    '       False   : エラー
    '   備考：
    '==========================================================================================
    Private Function UpdKouza_Furikomi(ByVal command As SqlClient.SqlCommand,
                                     ByVal createDate As DateTime, ByVal strTimeout As String) As Boolean

        ' Overwrites the editable header columns with the screen values plus UPDATEID and
        ' UPDATETIME. The command text is logged whether ExecSqlCommand succeeds or fails.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cm As CommonMsg = New CommonMsg

        Try
            Dim strSQL = New Text.StringBuilder

            strSQL.Append("UPDATE M_KOUZA_FURIKOMI SET ")
            strSQL.Append("SEQ_NO = @SEQ_NO")
            strSQL.Append(",TESURYO_PAY_KBN = @TESURYO_PAY_KBN")
            strSQL.Append(",FURIKOMI_CLIENT_CD = @FURIKOMI_CLIENT_CD")
            strSQL.Append(",FURIKOMI_CLIENT_KANA = @FURIKOMI_CLIENT_KANA")
            strSQL.Append(",SEND_FILE_PATH = @SEND_FILE_PATH")
            strSQL.Append(",WO_CONV_FLG = @WO_CONV_FLG")
            strSQL.Append(",BIKO = @BIKO")
            strSQL.Append(",UPDATEID = @UPDATEID")
            strSQL.Append(",UPDATETIME = @UPDATETIME")

            strSQL.Append(" WHERE FURIKOMISAKI_KBN = @FURIKOMISAKI_KBN ")

            ' パラメータ設定
            Dim dtParam As DataTable = CreateParamDataTable()
            ' Every @ name in the UPDATE above is supplied by this helper, including the key used
            ' in the WHERE clause.
            AddParamDataTable_Kouza_Furikomi(dtParam, createDate)

            If Not ExecSqlCommand(command, strSQL.ToString, dtParam, strTimeout) Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If

            log.Info(mdlCommandTextWithParameters)

            Return True
        Catch ex As Exception
            cm.DispMsg("E0028", _strDefaultFormText, "総合口座振込マスタの更新", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    '==========================================================================================
    '   機能：SQLパラメータ設定(総合口座振込マスタ)
    '------------------------------------------------------------------------------------------
    '   引数
    '       Arg1             : (OUT)dt    追加対象DataTable
    '       Arg2             : (INP)createDate    更新日付
    '       
    '   戻り値
    '       True    : 正常
    '   備考：
    '==========================================================================================
    Private Function AddParamDataTable_Kouza_Furikomi(ByRef dt As DataTable,
            ByVal createDate As DateTime) As Boolean

        ' Fills the header parameters straight from the controls. The Catch block rethrows, so any
        ' failure reaches UpdKouza_Furikomi's handler, which shows E0028.
        Try
            AddParamDataTable(dt, "@FURIKOMISAKI_KBN", SqlDbType.SmallInt, _furikomisakiKBN)
            AddParamDataTable(dt, "@SEQ_NO", SqlDbType.Int, cmbSEQ_NO.SelectedValue)
            AddParamDataTable(dt, "@TESURYO_PAY_KBN", SqlDbType.SmallInt, cmbTESURYO_PAY_KBN.SelectedValue)
            AddParamDataTable(dt, "@FURIKOMI_CLIENT_CD", SqlDbType.VarChar, Me.txtFURIKOMI_CLIENT_CD.Text)
            ' StrConv with VbStrConv.Narrow turns full-width characters into their half-width
            ' forms before the value is stored.
            AddParamDataTable(dt, "@FURIKOMI_CLIENT_KANA", SqlDbType.VarChar, StrConv(Me.txtFURIKOMI_CLIENT_KANA.Text, VbStrConv.Narrow))
            AddParamDataTable(dt, "@SEND_FILE_PATH", SqlDbType.VarChar, Me.txtSEND_FILE_PATH.Text)
            ' The check box is stored as 1 when checked and 0 otherwise.
            AddParamDataTable(dt, "@WO_CONV_FLG", SqlDbType.SmallInt, IIf(chkWO_CONV_FLG.Checked, 1, 0))
            AddParamDataTable(dt, "@BIKO", SqlDbType.NVarChar, txtBIKO.Text)
            AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '==========================================================================================
    '   機能：総合口座振込金額マスタを更新
    '------------------------------------------------------------------------------------------
    '   引数
    '       Arg1             : (INP)command      SQLコマンド
    '       Arg2             : (INP)createDate   更新日付
    '       Arg3             : (INP)strTimeout   SQLタイムアウト
    '       
    '   戻り値
    '       True    : 正常
    '       False   : エラー
    '   備考：
    '==========================================================================================
    Private Function UpdKouza_Furikomi_Gaku(ByVal command As SqlClient.SqlCommand,
                                     ByVal createDate As DateTime, ByVal strTimeout As String) As Boolean

        ' Replaces the fee bands instead of merging them: it deletes every row for the key, then
        ' inserts the grid rows. Both steps use the caller's transaction, so a failed insert also
        ' undoes the delete.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cm As CommonMsg = New CommonMsg

        Try
            ' 振込金額情報の更新
            If Not delKouza_Furikomi_Gaku(command, createDate, strTimeout) Then
                Return False
            End If

            If Not InsKouza_Furikomi_Gaku(command, createDate, strTimeout) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            cm.DispMsg("E0028", _strDefaultFormText, "総合口座振込金額マスタの更新", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Removes every fee row for the key. The command text is logged on both outcomes.
    ''' </summary>
    Private Function delKouza_Furikomi_Gaku(ByVal command As SqlClient.SqlCommand,
                                       ByVal _CreateDate As DateTime, ByVal _strTimeout As String) As Boolean
        Dim log As log4net.ILog =
            log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim sbSQL As New Text.StringBuilder
        Dim dtParam As DataTable

        sbSQL.Append("DELETE FROM M_KOUZA_FURIKOMI_GAKU ")
        sbSQL.Append("WHERE FURIKOMISAKI_KBN = @FURIKOMISAKI_KBN ")

        dtParam = CreateParamDataTable()
        AddParamDataTable(dtParam, "@FURIKOMISAKI_KBN", SqlDbType.SmallInt, _furikomisakiKBN)

        If Not ExecSqlCommand(command, sbSQL.ToString, dtParam, _strTimeout) Then
            log.Info(mdlCommandTextWithParameters)
            Return False
        Else
            log.Info(mdlCommandTextWithParameters)
            Return True
        End If

    End Function
    ''' <summary>
    ''' Builds the INSERT once and runs it for each grid row with a non-blank amount, using the
    ''' parameters for that row. If a single insert fails, the method returns False at once and the
    ''' caller rolls back.
    ''' </summary>
    Private Function InsKouza_Furikomi_Gaku(ByVal command As SqlClient.SqlCommand,
                                       ByVal createDate As DateTime, ByVal strTimeout As String) As Boolean
        Dim log As log4net.ILog =
            log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cm As CommonMsg = New CommonMsg
        Dim c As New Common

        Try
            Dim sbSQL As New Text.StringBuilder
            Dim dtParam As DataTable
            ' Running counter for SEQ_NO. It counts only inserted rows, so numbering restarts at 1
            ' on every save and has no gaps.
            Dim intSeq = 0
            ' 振込金額情報登録 SQL生成
            sbSQL.Append("INSERT INTO M_KOUZA_FURIKOMI_GAKU ")
            sbSQL.Append("(FURIKOMISAKI_KBN")
            sbSQL.Append(",SEQ_NO")
            sbSQL.Append(",FURIKOMI_GAKU")
            sbSQL.Append(",MDG_DOKO_DOSHITEN")
            sbSQL.Append(",MDG_DOKO_TASHITEN")
            sbSQL.Append(",MDG_TAKO")
            sbSQL.Append(",DNSN_DOKO_DOSHITEN")
            sbSQL.Append(",DNSN_DOKO_TASHITEN")
            sbSQL.Append(",DNSN_TAKO")
            sbSQL.Append(",CREATEID")
            sbSQL.Append(",CREATEDATE")
            sbSQL.Append(",UPDATEID")
            sbSQL.Append(",UPDATETIME")
            sbSQL.Append(" ) VALUES ")
            sbSQL.Append("(@FURIKOMISAKI_KBN")
            sbSQL.Append(",@SEQ_NO")
            sbSQL.Append(",@FURIKOMI_GAKU")
            sbSQL.Append(",@MDG_DOKO_DOSHITEN")
            sbSQL.Append(",@MDG_DOKO_TASHITEN")
            sbSQL.Append(",@MDG_TAKO")
            sbSQL.Append(",@DNSN_DOKO_DOSHITEN")
            sbSQL.Append(",@DNSN_DOKO_TASHITEN")
            sbSQL.Append(",@DNSN_TAKO")
            sbSQL.Append(",@CREATEID")
            sbSQL.Append(",@CREATEDATE")
            sbSQL.Append(",@UPDATEID")
            sbSQL.Append(",@UPDATETIME")
            sbSQL.Append(" ) ")

            dtParam = CreateParamDataTable()

            ' Rows are inserted in grid order. For example, amounts "1,000", blank and "5,000"
            ' insert row 0 with SEQ_NO 1 and row 2 with SEQ_NO 2. Row 1 is skipped.
            For i = 0 To dgvTESURYO_SETTEI.Rows.Count - 1
                If Not String.IsNullOrWhiteSpace(c.FncConvEmpty(dgvTESURYO_SETTEI.Rows(i).Cells("colFURIKOMI_GAKU").Value)) Then
                    AddParamDataTable_CompanyKouza(dtParam, createDate, i)
                    intSeq = intSeq + 1

                    AddParamDataTable(dtParam, "@SEQ_NO", SqlDbType.Int, intSeq)
                    ' SQL実行
                    If Not ExecSqlCommand(command, sbSQL.ToString, dtParam, strTimeout) Then
                        log.Info(mdlCommandTextWithParameters)
                        Return False
                    End If

                End If
                ' The parameter table is emptied after every row, including skipped ones, so one
                ' row's parameters never carry over into the next insert.
                dtParam.Clear()

            Next

            ' The command text is logged only once after the loop, so on success the log shows
            ' only the last insert.
            log.Info(mdlCommandTextWithParameters)

            Return True
        Catch ex As Exception
            cm.DispMsg("E0028", Me.Text, "総合口座振込金額マスタの登録", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    '==========================================================================================
    '   機能：SQLパラメータ設定(総合口座振込金額マスタ)
    '------------------------------------------------------------------------------------------
    '   引数
    '       Arg1             : (OUT)dt    追加対象DataTable
    '       Arg2             : (INP)createDate    更新日付
    '       Arg3             : (INP)i    対象行
    '       
    '   戻り値
    '       True    : 正常
    '   備考：
    '==========================================================================================
    Private Function AddParamDataTable_CompanyKouza(ByRef dt As DataTable,
                                             ByVal createDate As DateTime, ByVal i As Integer) As Boolean

        ' Builds one fee row's parameters from grid row i. A cell holding Nothing or whitespace is
        ' passed as "". Otherwise the cell value is passed unchanged, usually the formatted text,
        ' and its conversion to Decimal is left to AddParamDataTable. The Catch block rethrows to
        ' InsKouza_Furikomi_Gaku.
        Try
            AddParamDataTable(dt, "@FURIKOMISAKI_KBN", SqlDbType.SmallInt, _furikomisakiKBN)

            If IsNothing(dgvTESURYO_SETTEI.Rows(i).Cells("colFURIKOMI_GAKU").Value) Then
                AddParamDataTable(dt, "@FURIKOMI_GAKU", SqlDbType.Decimal, "")
            Else
                AddParamDataTable(dt, "@FURIKOMI_GAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvTESURYO_SETTEI.Rows(i).Cells("colFURIKOMI_GAKU").Value.ToString()), "", dgvTESURYO_SETTEI.Rows(i).Cells("colFURIKOMI_GAKU").Value))
            End If

            If IsNothing(dgvTESURYO_SETTEI.Rows(i).Cells("colMDG_DOKO_DOSHITEN").Value) Then
                AddParamDataTable(dt, "@MDG_DOKO_DOSHITEN", SqlDbType.Decimal, "")
            Else
                AddParamDataTable(dt, "@MDG_DOKO_DOSHITEN", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvTESURYO_SETTEI.Rows(i).Cells("colMDG_DOKO_DOSHITEN").Value.ToString()), "", dgvTESURYO_SETTEI.Rows(i).Cells("colMDG_DOKO_DOSHITEN").Value))
            End If

            If IsNothing(dgvTESURYO_SETTEI.Rows(i).Cells("colMDG_DOKO_TASHITEN").Value) Then
                AddParamDataTable(dt, "@MDG_DOKO_TASHITEN", SqlDbType.Decimal, "")
            Else
                AddParamDataTable(dt, "@MDG_DOKO_TASHITEN", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvTESURYO_SETTEI.Rows(i).Cells("colMDG_DOKO_TASHITEN").Value.ToString()), "", dgvTESURYO_SETTEI.Rows(i).Cells("colMDG_DOKO_TASHITEN").Value))
            End If

            If IsNothing(dgvTESURYO_SETTEI.Rows(i).Cells("colMDG_TAKO").Value) Then
                AddParamDataTable(dt, "@MDG_TAKO", SqlDbType.Decimal, "")
            Else
                AddParamDataTable(dt, "@MDG_TAKO", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvTESURYO_SETTEI.Rows(i).Cells("colMDG_TAKO").Value.ToString()), "", dgvTESURYO_SETTEI.Rows(i).Cells("colMDG_TAKO").Value))
            End If

            If IsNothing(dgvTESURYO_SETTEI.Rows(i).Cells("colDNSN_DOKO_DOSHITEN").Value) Then
                AddParamDataTable(dt, "@DNSN_DOKO_DOSHITEN", SqlDbType.Decimal, "")
            Else
                AddParamDataTable(dt, "@DNSN_DOKO_DOSHITEN", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvTESURYO_SETTEI.Rows(i).Cells("colDNSN_DOKO_DOSHITEN").Value.ToString()), "", dgvTESURYO_SETTEI.Rows(i).Cells("colDNSN_DOKO_DOSHITEN").Value))
            End If

            If IsNothing(dgvTESURYO_SETTEI.Rows(i).Cells("colDNSN_DOKO_TASHITEN").Value) Then
                AddParamDataTable(dt, "@DNSN_DOKO_TASHITEN", SqlDbType.Decimal, "")
            Else
                AddParamDataTable(dt, "@DNSN_DOKO_TASHITEN", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvTESURYO_SETTEI.Rows(i).Cells("colDNSN_DOKO_TASHITEN").Value.ToString()), "", dgvTESURYO_SETTEI.Rows(i).Cells("colDNSN_DOKO_TASHITEN").Value))
            End If

            If IsNothing(dgvTESURYO_SETTEI.Rows(i).Cells("colDNSN_TAKO").Value) Then
                AddParamDataTable(dt, "@DNSN_TAKO", SqlDbType.Decimal, "")
            Else
                AddParamDataTable(dt, "@DNSN_TAKO", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvTESURYO_SETTEI.Rows(i).Cells("colDNSN_TAKO").Value.ToString()), "", dgvTESURYO_SETTEI.Rows(i).Cells("colDNSN_TAKO").Value))
            End If

            ' Rows are recreated on each save, so creator and updater are both the current user
            ' and both dates are the same timestamp from UpdateSQL.
            AddParamDataTable(dt, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dt, "@CREATEDATE", SqlDbType.DateTime2, createDate)
            AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            Return True
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Re-enables the parent however this form goes away, for example through the title bar.
    ''' BtnEnd_Click covers only the button path.
    ''' </summary>
    Private Sub FrmYanushiSeikyuEnt_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        _frmKanrizyoho.Enabled = True
    End Sub

    ''' <summary>
    ''' Re-enables the parent, makes it reload through GetSogo_Koza, writes -1 to its lblRow label
    ''' (implicitly converted to text) and closes this form. BtnExc_Click also calls this method
    ''' after a successful save.
    ''' </summary>
    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        _frmKanrizyoho.Enabled = True

        Call _frmKanrizyoho.GetSogo_Koza()

        _frmKanrizyoho.lblRow.Text = -1
        Me.Close()
    End Sub

    '==========================================================================================
    '   イベント(Event)
    '------------------------------------------------------------------------------------------
    '   機能：行編集中のキープレス名
    '   備考：
    '------------------------------------------------------------------------------------------
    '   引数
    '       Arg1             : (INP)sender
    '       Arg2             : (INP)e
    '==========================================================================================

    Private Sub dgvTESURYO_SETTEI_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvTESURYO_SETTEI.EditingControlShowing
        ' The grid reuses its editing control, so the KeyPress handler is attached each time a
        ' text cell enters edit mode and detached in CellEndEdit. Without the detach, repeated
        ' edits would attach the same handler several times.
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then

            '実体生成
            TextEditCtrl_dgvTESURYO_SETTEI = e.Control


            '抽象化されたイベントハンドラに、実体を処理するメソッドを関連付ける
            AddHandler TextEditCtrl_dgvTESURYO_SETTEI.KeyPress, AddressOf TextEditCtrl_dgvTESURYO_SETTEI_KeyPress
        End If
    End Sub

    Private Sub TextEditCtrl_dgvTESURYO_SETTEI_KeyPress(sender As Object, e As KeyPressEventArgs)

        ' Routes keys typed into a grid cell to the numeric filter, so fee cells accept the same
        ' input as numeric text boxes.
        Call NumericText_KeyPress(sender, e)

    End Sub

    Private Sub NumericText_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim nc As New Common
        ' Creates a new Common for each key press and forwards the event unchanged.
        nc.NumericText_KeyPress(sender, e)
    End Sub
    ''' <summary>
    ''' Deleting a row raises no CellValueChanged, so the dirty flag is set here explicitly.
    ''' Otherwise a save that only removes a band would be rejected as unchanged.
    ''' </summary>
    Private Sub dgvTESURYO_SETTEI_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles dgvTESURYO_SETTEI.UserDeletingRow
        _flgDirty = True
    End Sub

    Private Sub cmbSEQ_NO_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSEQ_NO.SelectedIndexChanged
        ' Index 0 is the blank item added by SetCmbKoza, so choosing it clears the bank label.
        ' Choosing a real account refreshes the label only when the dropdown closes.
        If cmbSEQ_NO.SelectedIndex = 0 Then
            lblBANK_MEI.Text = ""
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' After a cell edit, the numeric key filter is detached and the value is normalised. Numeric
    ''' text, which in VB IsNumeric includes values with separators such as "1,000", is rewritten
    ''' through CommonFormat.NumberFormat. Non-numeric text such as "abc" becomes "". Writing the
    ''' cell raises CellValueChanged, which sets the dirty flag.
    ''' </summary>
    Private Sub dgvTESURYO_SETTEI_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvTESURYO_SETTEI.CellEndEdit
        '入力内容チェック
        colNo = e.ColumnIndex

        rowNo = e.RowIndex

        'キープレスのイベントを終了する
        RemoveHandler TextEditCtrl_dgvTESURYO_SETTEI.KeyPress, AddressOf TextEditCtrl_dgvTESURYO_SETTEI_KeyPress

        ' A blank cell is left as it is. SaveDataCheck and InsKouza_Furikomi_Gaku then treat it as
        ' empty.
        If Not String.IsNullOrWhiteSpace(dgvTESURYO_SETTEI.Rows(rowNo).Cells(colNo).Value) Then

            If IsNumeric(dgvTESURYO_SETTEI.Rows(rowNo).Cells(colNo).Value) Then
                dgvTESURYO_SETTEI.Rows(rowNo).Cells(colNo).Value = CommonFormat.NumberFormat(dgvTESURYO_SETTEI.Rows(rowNo).Cells(colNo).Value)
            Else
                dgvTESURYO_SETTEI.Rows(rowNo).Cells(colNo).Value = ""
            End If

        End If
    End Sub

    Private Sub dgvTESURYO_SETTEI_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvTESURYO_SETTEI.CellEnter
        ' Turns the IME off whenever a grid cell gets focus, so fee and amount cells receive
        ' direct half-width input.
        Me.dgvTESURYO_SETTEI.ImeMode = ImeMode.Disable
    End Sub


End Class
