' Imports tab-delimited bank deposit files into the T_IMP_NYUKINM detail table and the
' T_IMP_NYUKIN header table, lists past imports, and opens frmNyukinMaching and frmImpNyukin_Sub.
' An import runs from btnTorikomi_Click to SaveDataCheck, which reads the file with ReadCsv,
' checks each field, rejects rows already stored via chkImpNyukinm and buffers rows in pData
' through setData. It then runs InsertSQL, which draws one IMP_ID from a sequence and writes the
' details and then the header in one transaction. The form-level pData and Total are shared by
' these steps and reset once the user confirms an import. arrRow remembers the row last opened in
' the sub form so btnSearch_Click can select it again after a re-search. Before the matching form
' opens, a processing flag is set on the company master row under a row lock.
Imports System.Data.SqlClient
Imports System.Text

Public Class frmImpNyukin

    ''' <summary>
    ''' Passed to CreateCustomLog at load and again at the start of the search, the import insert
    ''' and the flag update.
    ''' </summary>
    Private ReadOnly _log4netLogName As String = "入金マッチング(取込)"

    Private _frmNyukinMaching As frmNyukinMaching
    Private _frmImpNyukin_Sub As frmImpNyukin_Sub
    Private _ShowYanushi As Boolean = False
    Dim com As New Common
    Dim comMsg As New CommonMsg
    ''' <summary>
    ''' Buffer of validated detail rows. Its nine columns are added in Load with no type given, so
    ''' they hold strings. Dates and amounts stay as text until the insert parameters convert them.
    ''' setData fills it, and insImpNyukinm and insImpNyukin read it.
    ''' </summary>
    Dim pData As DataTable = New DataTable
    ''' <summary>
    ''' Sum of KINGAKU over pData. It is built only inside insImpNyukinm's loop and then written as
    ''' IMP_KINGAKU by insImpNyukin, so the detail insert must run first. btnTorikomi_Click resets
    ''' it to 0.
    ''' </summary>
    Dim Total As Decimal = 0

    ''' <summary>
    ''' Holds IMP_ID, NYUKIN_DATE and BANK_MEI, at indices 0, 1 and 2, of the grid row last opened
    ''' through btnKeshikomi_Click. Index 0 set to -1 means there is no row to restore.
    ''' btnSearch_Click parses index 0 as an Integer, so it must hold numeric text before any search
    ''' runs.
    ''' </summary>
    Public arrRow(2) As String

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponen() 呼び出しの後で初期化を追加します。

    End Sub

    ''' <summary>
    ''' Order matters here. Key handlers are wired first. The bank combo is bound before init, so
    ''' init's SelectedIndex = -1 leaves it with nothing selected. pData's columns are added once
    ''' per form instance. btnKeshikomi and the grid stay disabled until a search returns rows.
    ''' </summary>
    Private Sub frmNyukinImp_Load(sender As Object, e As EventArgs) Handles Me.Load
        KeyPreview = True
        AddHandler Me.KeyDown, AddressOf frmNyukinImp_KeyDown
        Call setCtrlEvent()
        CreateCustomLog(_log4netLogName)
        Call SetCmb()
        Call init()
        pData.Columns.Add("BANK_CD")
        pData.Columns.Add("BRANCH_CD")
        pData.Columns.Add("KOUZA_KIND")
        pData.Columns.Add("KOUZA_NO")
        pData.Columns.Add("NYUKIN_DATE")
        pData.Columns.Add("KINGAKU")
        pData.Columns.Add("FURIKOMIMEI_KANA")
        pData.Columns.Add("BANK_MEI")
        pData.Columns.Add("BRANCH_MEI")
        btnKeshikomi.Enabled = False
        dgvResult.Enabled = False
    End Sub

    Private Sub frmNyukinImp_KeyDown(sender As Object, e As KeyEventArgs)
        Dim ctrl As Control
        Dim ctlBaseName As String
        '----------------------------------------------------------------------------
        ' フォーカスのあるコントロールを取得する
        '----------------------------------------------------------------------------
        ctrl = Me.ActiveControl
        ctlBaseName = ""
        If ctrl IsNot Nothing Then ctlBaseName = ctrl.ToString
        ' Enter moves focus like Tab, and Shift+Enter moves backwards, on every control except
        ' grids. A control counts as a grid when its ToString text contains "DataGridView" or
        ' "dgv", so Enter keeps its normal grid behaviour there.
        If ctlBaseName.Contains("DataGridView") = True Or ctlBaseName.Contains("dgv") = True Then
        Else
            If e.KeyCode = Keys.Enter Then
                ' エンターキー押下時の処理（通常はTabキーと同じ動作をさせる場合）
                Dim shiftPressed As Boolean = e.Shift

                Me.ProcessTabKey(Not shiftPressed)
                ' Marking the key handled stops Enter from also reaching the focused control after
                ' focus has moved.
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub setCtrlEvent()
        setEvent(Me.Controls)
    End Sub
    ''' <summary>
    ''' Walks only the given collection, not nested containers, so a text box inside a panel or
    ''' group box gets no KeyPress handler. Text boxes with IME disabled get the numeric key filter
    ''' and all other text boxes get the general one.
    ''' </summary>
    Private Sub setEvent(Controls)
        For Each ctrl As Control In Controls
            If TypeOf ctrl Is TextBox Then
                If CType(ctrl, TextBox).ImeMode = ImeMode.Disable Then
                    AddHandler CType(ctrl, TextBox).KeyPress, AddressOf NumericText_KeyPress
                Else
                    AddHandler CType(ctrl, TextBox).KeyPress, AddressOf TextBox_KeyPress
                End If
            End If
        Next
    End Sub

    Private Sub SetCmb()
        SetCmbBankMei(cmbBANK_MEI, True)
    End Sub

    ''' <summary>
    ''' Binds objCmb to the company's registered accounts, with BANK_CD as the value and the bank
    ''' name as the display text. Rows are in KOUZA_SEQ_NO order, filtered by the Company_id app
    ''' setting and by DFG equal to DeleteFlag.Exist. With blnBlank, an empty first row lets the
    ''' user choose no bank, which btnSearch_Click treats as no bank filter. On a query error the
    ''' message is shown and logged, and the combo is still bound with whatever rows were added.
    ''' </summary>
    Public Function SetCmbBankMei(objCmb As Object, blnBlank As Boolean) As Boolean
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        Dim row As DataRow
        Dim sql As New StringBuilder
        Dim dt As DataTable

        Dim dtCmb As New DataTable
        ' BANK_CD is typed Object so the blank row's empty text and the codes read from the
        ' database can share one column.
        dtCmb.Columns.Add("BANK_CD", GetType(Object))
        dtCmb.Columns.Add("MEISHO", GetType(String))

        '空白行追加
        If blnBlank Then
            dtCmb.Rows.Add("", "")
        End If

        Try
            Dim cmbParam As New DataTable

            sql.Append("SELECT b.BANK_CD, b.BANK_MEI ")
            sql.Append("FROM M_COMPANY_KOUZA a ")
            sql.Append("LEFT JOIN M_BANK b ON a.BANK_CD = b.BANK_CD AND a.BRANCH_CD = b.BRANCH_CD ")
            sql.Append("WHERE a.COMPANY_ID = @COMPANY_ID ")
            sql.Append("AND a.DFG = " & CStr(DeleteFlag.Exist))
            sql.Append(" ORDER BY a.KOUZA_SEQ_NO")

            cmbParam = CreateParamDataTable()
            AddParamDataTable(cmbParam, "@COMPANY_ID", SqlDbType.SmallInt, System.Configuration.ConfigurationManager.AppSettings.Get("Company_id"))
            dt = GetDataTable(sql.ToString, cmbParam)
            log.Info(mdlCommandTextWithParameters)
            For Each row In dt.Rows
                ' The LEFT JOIN keeps accounts that have no M_BANK row. Their BANK_MEI is DBNull,
                ' which ToString turns into an empty display text.
                dtCmb.Rows.Add(row.Item("BANK_CD"), row.Item("BANK_MEI").ToString)
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
        Finally
            dt = Nothing
            row = Nothing
        End Try
        objCmb.DataSource = dtCmb
        objCmb.ValueMember = "BANK_CD"
        objCmb.DisplayMember = "MEISHO"
    End Function

    ''' <summary>
    ''' Resets the form by control name. Names containing lbl or txt get empty text, cmb combos lose
    ''' their selection and child controls, and dgv grids have their bound table cleared but stay
    ''' bound. arrRow(0) becomes -1 in the lbl/txt branch, so the first search restores no row. The
    ''' From date is then set to yesterday.
    ''' </summary>
    Private Sub init()
        Dim com1 As New Common
        Dim Ctl() As Control
        Ctl = com1.GetAllControls(Me)
        For i = 0 To Ctl.Length - 1
            With Ctl(i)
                If .Name.Contains("lbl") = True Or .Name.Contains("txt") = True Then
                    .Text = Nothing
                    arrRow(0) = -1
                ElseIf .Name.Contains("cmb") = True Then
                    CType(Ctl(i), ComboBox).SelectedIndex = -1
                    .Controls.Clear()
                ElseIf .Name.Contains("dgv") = True Then
                    With CType(Ctl(i), DataGridView)
                        Dim _dt As DataTable = .DataSource
                        ClearDataGridList(_dt)
                        .DataSource = _dt
                    End With
                End If
            End With
        Next
        txtRCV_DATE_From.Value = DateTime.Now.AddDays(-1)
    End Sub

    Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs)
        com.TextBox_KeyPress(sender, e)
    End Sub

    Private Sub NumericText_KeyPress(sender As Object, e As KeyPressEventArgs)
        com.NumericText_KeyPress(sender, e)
    End Sub
    Private Sub NumericHyphenText_KeyPress(sender As Object, e As KeyPressEventArgs)
        com.NumericHyphenText_KeyPress(sender, e)
    End Sub

    '==========================================
    '　ファイル選択ボタンクリック時
    '==========================================
    Private Sub btnFileDialog_Click(sender As Object, e As EventArgs) Handles btnFileDialog.Click
        ' The dialog opens in the folder given by the Imp_Csv_Dir app setting. When that setting
        ' is missing or blank, E0103 is shown and no dialog opens. GetFullPath resolves a relative
        ' setting against the current working directory.
        Using ofd As New System.Windows.Forms.OpenFileDialog()
            If String.IsNullOrWhiteSpace(System.Configuration.ConfigurationManager.AppSettings.Get("Imp_Csv_Dir")) = True Then
                comMsg.DispMsg("E0103", Me.Text, "取込ディレクトリ情報")
                Exit Sub
            End If
            ofd.Title = "取込対象ファイルを選択してください"
            ofd.CheckFileExists = True
            ofd.InitialDirectory = System.IO.Path.GetFullPath(System.Configuration.ConfigurationManager.AppSettings.Get("Imp_Csv_Dir"))
            ofd.Filter = "apiファイル|*.api|テキストファイル|*.txt;*.csv|すべてのファイル|*.*"
            If ofd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                'ファイル名をテキストボックスに設定する
                txtFileName.Text = ofd.FileName
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Returns False, shows E0101 and focuses the To date when the From date is later than the To
    ''' date. The check is skipped when the From text is blank. The result is boxed as Object and
    ''' compared with False by the caller.
    ''' </summary>
    Private Function ChkSerchExec() As Object
        Dim ctlCom As New CommonControl
        Dim msg As New CommonMsg

        If String.IsNullOrWhiteSpace(txtRCV_DATE_From.Text) = False Then
            If txtRCV_DATE_From.Value > txtRCV_DATE_To.Value Then
                Call msg.DispMsg("E0101", Me.Text, "入金日")
                txtRCV_DATE_To.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    '==========================================
    '　検索ボタンクリック時
    '==========================================
    Public Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        ' Lists imports with their deposit dates and bank names, filtered by bank and deposit date
        ' range, newest deposit date first, then selects again the row opened last. Because
        ' details are joined and NYUKIN_DATE is in the GROUP BY, one import shows once per
        ' distinct deposit date among its details. Operation log entries are written at the start,
        ' when there is no data, and with the row count. A failed log write ends the search.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        Dim msg As New CommonMsg
        Dim sql As New StringBuilder

        '------------------------------------------------------
        'OLDカスタムログ設定
        '------------------------------------------------------
        CreateCustomLog(_log4netLogName)
        '-----------------------------------------------
        '操作ログ
        '-----------------------------------------------
        If FuncOperationLog(CreateOperationLog(PG_CATEGORY_00_SEARCH, Me.Text, "検索処理開始")) = False Then
            Exit Sub
        End If
        Try
            '入金日From,To の相関チェック
            If ChkSerchExec() = False Then Exit Sub
            Dim pSumData As DataTable
            pSumData = CreateParamDataTable()

            sql.Append("SELECT")
            sql.Append("  a.IMP_ID, ")
            sql.Append("  b.NYUKIN_DATE, ")
            sql.Append("  c.BANK_MEI, ")
            sql.Append("  a.KOUZA_NO, ")
            sql.Append("  a.IMP_COUNT, ")
            sql.Append("  a.PROCESS_COUNT ")
            sql.Append("FROM ")
            sql.Append("  T_IMP_NYUKIN a ")
            sql.Append("LEFT JOIN ")
            sql.Append("  T_IMP_NYUKINM b ON a.IMP_ID = b.IMP_ID ")
            sql.Append("LEFT JOIN ")
            sql.Append("  M_BANK c ON a.BANK_CD = c.BANK_CD AND a.BRANCH_CD = c.BRANCH_CD ")
            sql.Append(" WHERE ")
            ' "0 = 0" lets every optional condition start with AND. Each condition is tested again
            ' below when its parameter is added, so the SQL text and the parameter list must stay
            ' in step.
            sql.Append("   0 = 0 ")
            If com.FncConvEmpty(cmbBANK_MEI.SelectedValue) <> "" Then
                sql.Append(" AND a.BANK_CD = @BANK_CD ")
            End If
            If String.IsNullOrWhiteSpace(txtRCV_DATE_From.Text) = False Then
                ' Dates are compared as text in yyyy/MM/dd form, so the ordering holds only when
                ' the picker's Text uses the same zero-padded year/month/day form.
                sql.Append(" AND FORMAT(b.NYUKIN_DATE, 'yyyy/MM/dd') >= @NYUKIN_DATE_FROM ")
            End If
            If String.IsNullOrWhiteSpace(txtRCV_DATE_To.Text) = False Then
                sql.Append(" AND FORMAT(b.NYUKIN_DATE, 'yyyy/MM/dd') <= @NYUKIN_DATE_TO ")
            End If
            sql.Append(" GROUP BY a.IMP_ID, b.NYUKIN_DATE, c.BANK_MEI, a.KOUZA_NO, a.IMP_COUNT, a.IMP_KINGAKU, a.PROCESS_COUNT")
            sql.Append(" ORDER BY b.NYUKIN_DATE DESC")

            '抽出条件
            If com.FncConvEmpty(cmbBANK_MEI.SelectedValue) <> "" Then
                AddParamDataTable(pSumData, "@BANK_CD", SqlDbType.SmallInt, cmbBANK_MEI.SelectedValue)
            End If
            If String.IsNullOrWhiteSpace(txtRCV_DATE_From.Text) = False Then
                AddParamDataTable(pSumData, "@NYUKIN_DATE_FROM", SqlDbType.VarChar, txtRCV_DATE_From.Text)
            End If
            If String.IsNullOrWhiteSpace(txtRCV_DATE_To.Text) = False Then
                AddParamDataTable(pSumData, "@NYUKIN_DATE_TO", SqlDbType.VarChar, txtRCV_DATE_To.Text)
            End If
            '**データ取得
            Cursor.Current = Cursors.WaitCursor
            Dim dt As DataTable
            Dim logtxt As String
            ' With no conditions the overload without parameters is used and the raw SQL is
            ' logged. Otherwise mdlCommandTextWithParameters supplies the logged text.
            If pSumData.Rows.Count = 0 Then
                dt = GetDataTable(sql.ToString)
                logtxt = sql.ToString
            Else
                dt = GetDataTable(sql.ToString, pSumData)
                logtxt = mdlCommandTextWithParameters
            End If

            log.Info(logtxt)
            If dt.Rows.Count > 0 Then
                dgvResult.DataSource = dt
                btnKeshikomi.Enabled = True
                dgvResult.Enabled = True
            Else
                If FuncOperationLog(CreateOperationLog(PG_CATEGORY_00_SEARCH, Me.Text, "表示するデータがありません。")) = False Then
                    Exit Sub
                End If
                '表示するデータがありません
                With dgvResult
                    ' The grid's current table is emptied in place rather than replaced, so the
                    ' grid stays bound. btnKeshikomi and the grid are then disabled so no stale
                    ' row can be opened.
                    Dim _dt As DataTable = .DataSource

                    ClearDataGridList(_dt)
                    .DataSource = _dt
                End With

                msg.DispMsg("I0001", Me.Text)

                btnKeshikomi.Enabled = False
                dgvResult.Enabled = False
                Exit Sub
            End If

            Dim chkRow As Integer
            ' A value other than -1 means a row was opened before. The loops find the first row
            ' with that IMP_ID, then from there the first row with the same ID and date, then from
            ' there the first with the same ID and bank name, and make column 1 of that row
            ' current. For example, with arrRow (15, D, B) and rows (15, D1, B) and (15, D, B),
            ' the second row becomes current. If only the ID matches, or ID and date but not bank,
            ' the grid's own selection stays.
            chkRow = Integer.Parse(arrRow(0))
            If Not chkRow.Equals(-1) Then
                For i As Integer = 0 To dgvResult.Rows.Count - 1
                    If arrRow(0) = dgvResult.Rows(i).Cells("colIMP_ID").Value Then
                        For j As Integer = i To dgvResult.Rows.Count - 1
                            If arrRow(0) = dgvResult.Rows(j).Cells("colIMP_ID").Value AndAlso arrRow(1) = dgvResult.Rows(j).Cells("colNYUKIN_DATE").Value Then
                                For j2 As Integer = j To dgvResult.Rows.Count - 1
                                    If arrRow(0) = dgvResult.Rows(j2).Cells("colIMP_ID").Value AndAlso arrRow(2) = dgvResult.Rows(j2).Cells("colBANK_MEI").Value Then
                                        dgvResult.CurrentCell = dgvResult.Item(1, j2)
                                        GoTo ex
                                    End If
                                Next
                                GoTo ex
                            End If
                        Next
                        Exit For
                    End If
                Next
            Else
                ' With nothing to restore, the grid's automatic selection is cleared.
                ' ChkSelectedDgvList then requires the user to pick a row explicitly before
                ' btnKeshikomi_Click proceeds.
                dgvResult.ClearSelection()
            End If
ex:
            If FuncOperationLog(CreateOperationLog(PG_CATEGORY_00_SEARCH, Me.Text, dt.Rows.Count & "件取得")) = False Then
                Exit Sub
            End If
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            ' Any failure in the search shows E0028, logs only the exception message and resets
            ' the cursor.
            msg.DispMsg("E0028", Me.Text, "入金取込情報の取得")
            log.Error(ex.Message)
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    '==========================================
    '　終了ボタンクリック時
    '==========================================
    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        ' The End button closes the form through the same handler that runs on Disposed, which
        ' calls Close.
        frmNyukinImp_Disposed(sender, e)
    End Sub

    '==========================================
    '　閉じる×クリック時、
    '　Mainメニューから呼ばれる時
    '==========================================
    Private Sub frmNyukinImp_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Me.Close()
    End Sub

    '--------------------------------------------------------------------
    '　会社マスタのマッチング処理中フラグをチェック
    '　戻り値：マッチング処理中の場合　False
    '--------------------------------------------------------------------
    Private Function chkMaching_processing_flg() As Boolean
        ' Returns True only when the company row exists and its MACHING_PROCESSING_FLG is not
        ' ProcessingFlg.Processing. A missing row, the flag already set, or a query error all
        ' return False. btnMaching_Click treats False as matching in progress and asks before
        ' going on.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        Dim sql As New StringBuilder
        Dim dt As DataTable = New DataTable

        Try
            sql.Append("SELECT ")
            sql.Append(" MACHING_PROCESSING_FLG ")
            sql.Append(" FROM M_COMPANY ")
            sql.Append(" WHERE COMPANY_ID = @COMPANY_ID ")

            Dim param As DataTable = CreateParamDataTable()

            AddParamDataTable(param, "@COMPANY_ID", SqlDbType.SmallInt, System.Configuration.ConfigurationManager.AppSettings.Get("Company_id"))

            dt = GetDataTable(sql.ToString, param)
            log.Info(mdlCommandTextWithParameters)

            'マッチング処理中
            If dt.Rows.Count = 0 Then
                Return False
            End If
            If dt.Rows(0).Item("MACHING_PROCESSING_FLG") = ProcessingFlg.Processing Then
                Return False
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Sets MACHING_PROCESSING_FLG on the company row to _intFlg inside its own transaction, after
    ''' LockCompany takes an update lock. False means the update was committed. True means it was
    ''' not and the caller should stop. True is returned when the connection cannot be set, when the
    ''' lock or the update fails, or when an exception occurs.
    ''' </summary>
    Private Function UpdMaching_processing_flg(_intFlg As Integer) As Boolean
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod().Name)

        CreateCustomLog(_log4netLogName)
        Try
            Dim ctrlCom As New Common
            Dim strTimeout As String
            Dim datUpdDateTime As DateTime = ctrlCom.GetDateTime()
            Dim sql As New StringBuilder
            Dim dt As DataTable

            If ConnectionSet(Nothing) = False Then
                Return True
            End If
            strTimeout = GetDBCommandTimeOutSet()
            Using command As SqlCommand = New SqlCommand
                Dim Trans As SqlTransaction, blnTran As Boolean
                ' The lock and the update share this transaction, so the row lock taken by
                ' LockCompany is held until Commit or Rollback.
                Trans = Con.BeginTransaction
                command.Connection = Con
                command.Transaction = Trans
                '会社マスタのロック
                blnTran = LockCompany(command)
                '** 会社マスタ
                If blnTran = True Then
                    sql.Append("UPDATE M_COMPANY SET ")
                    sql.Append("MACHING_PROCESSING_FLG = @MACHING_PROCESSING_FLG ")
                    sql.Append(" WHERE COMPANY_ID = @COMPANY_ID ")

                    dt = CreateParamDataTable()
                    AddParamDataTable(dt, "@MACHING_PROCESSING_FLG", SqlDbType.SmallInt, _intFlg)
                    AddParamDataTable(dt, "@COMPANY_ID", SqlDbType.SmallInt, System.Configuration.ConfigurationManager.AppSettings.Get("Company_id"))

                    If ExecSqlCommand(command, sql.ToString, dt, strTimeout) = False Then
                        'Mainに戻る
                        log.Info(mdlCommandTextWithParameters)
                        ' On a failed update the method returns True at once without calling
                        ' Commit, so the flag change is not kept.
                        Return True
                    Else
                        log.Info(mdlCommandTextWithParameters)
                    End If
                End If

                If blnTran = True Then
                    Trans.Commit()
                    Return False
                Else
                    Trans.Rollback()
                    Return True
                End If
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return True
        Finally
            ConnectionClose()
        End Try
    End Function

    '--------------------------------------------------------------------------------------------------------------------------
    '　マッチング対象ではない"会社マスタ"をロックする
    '--------------------------------------------------------------------------------------------------------------------------
    Private Function LockCompany(command As SqlCommand) As Boolean
        ' Takes an update row lock on this company's M_COMPANY row inside the transaction of
        ' command. NOWAIT makes SQL Server raise an error at once if another session holds a
        ' conflicting lock. That error lands in the Catch and returns False instead of blocking. A
        ' result other than exactly one row also returns False, with E0028.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        Dim msg As New CommonMsg
        Try
            Dim ctlFmt As New CommonFormat
            Dim sql As New StringBuilder
            Dim cParam As DataTable
            Dim dts As DataTable

            cParam = CreateParamDataTable()
            AddParamDataTable(cParam, "@COMPANY_ID", SqlDbType.SmallInt, System.Configuration.ConfigurationManager.AppSettings.Get("Company_id"))

            'ロック
            sql.Append("SELECT UPDATETIME FROM M_COMPANY WITH(UPDLOCK, ROWLOCK, NOWAIT) ")
            sql.Append("WHERE COMPANY_ID = @COMPANY_ID ")

            dts = GetDataTable(command, sql.ToString, cParam)
            log.Info(mdlCommandTextWithParameters)
            If dts.Rows.Count <> 1 Then
                msg.DispMsg("E0028", Me.Text, "テーブルロック")
                log.Error(msg.GetMsg("E0028", "テーブルロック"))
                Return False
            End If
            Return True
        Catch ex As Exception
            msg.DispMsg("E0028", Me.Text, "会社マスタのロック")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    '==========================================
    '　入金マッチングボタンクリック時
    '==========================================
    Private Sub btnMaching_Click(sender As Object, e As EventArgs) Handles btnMaching.Click
        'マッチング処理中の場合は続行を確認する
        If chkMaching_processing_flg() OrElse comMsg.DispMsg("Q0112", Me.Text) <> MsgBoxResult.No Then
            'マッチング処理中にする
            If UpdMaching_processing_flg(ProcessingFlg.Processing) Then
                ' Reached when the flag check returns True, or when it returns False and the user
                ' does not answer No to Q0112. OrElse skips the question when the flag is clear. A
                ' True result from the flag update means the flag could not be set, so the
                ' matching form is not opened.
                Exit Sub
            End If

            ' The child receives this form and is owned by it. Show is modeless, so this form is
            ' disabled to keep the user working in the child window.
            _frmNyukinMaching = New frmNyukinMaching(Me)
            _frmNyukinMaching.Owner = Me
            _frmNyukinMaching.Show()
            Enabled = False
        End If
    End Sub


    '==========================================
    '　入金取込ボタンクリック時
    '==========================================
    Private Sub btnTorikomi_Click(sender As Object, e As EventArgs) Handles btnTorikomi.Click

        '〇〇〇を実行して【キャンセル】
        If comMsg.DispMsg("Q0006", Me.Text, "入金取込", "実行") = MsgBoxResult.Cancel Then
            ' Cancel on the Q0006 confirmation ends the import here, before pData and Total are
            ' touched.
            Exit Sub
        End If

        '初期化
        pData.Clear()
        ' Resetting pData and Total here keeps a previous import's rows and sum out of this one.
        Total = 0

        '入力データのチェック
        If SaveDataCheck() = False Then
            Exit Sub
        End If

        Dim ret As Integer
        ' InsertSQL returns 0 after a commit and 9 on every failure path, so the Select covers
        ' both outcomes.
        ret = InsertSQL()

        Select Case ret
            Case 0
                comMsg.DispMsg("I0002", Me.Text, Me.Text)
            Case 9
                comMsg.DispMsg("E0028", Me.Text, Me.Text)
                '異常終了：○○○○処理が異常終了しました
                If FuncOperationLog(CreateOperationLog(2, Me.Text, "異常終了：" & Me.Text & btnTorikomi.Text & "処理が異常終了しました")) = False Then
                    comMsg.DispMsg("E0001", Me.Text, "操作ログ")
                End If
        End Select
        '成功の場合、再検索
        If ret = 0 Then
            ' -1 tells btnSearch_Click not to restore a row, so after a successful import the list
            ' is refreshed with no selection.
            arrRow(0) = -1
            '検索ボタン押下処理
            btnSearch_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Counts bytes in Shift_JIS, the encoding ReadCsv reads with, so the field limits below are
    ''' byte limits. A half-width character counts 1 and a full-width character counts 2. For
    ''' example, four full-width characters give 8 and pass an 8-byte limit, while five give 10 and
    ''' fail.
    ''' </summary>
    Private Function LenB(stTarget As String) As Integer
        Return System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(stTarget)
    End Function
    '入力チェック
    Private Function SaveDataCheck() As Boolean
        ' Validates the file and fills pData in one pass. Only rows whose first field is "明細" and
        ' whose field 12 contains "入金" are checked and buffered; other rows are skipped. The first
        ' failing field shows E0020 with its 1-based line number and returns False. Rows buffered
        ' before the failure stay in pData until the next import clears it.
        Dim msg As New CommonMsg
        Dim chkstr As String = String.Empty
        '未入力チェック
        If (String.IsNullOrWhiteSpace(txtFileName.Text)) Then
            msg.DispMsg("E0002", Text, "ファイル名")
            Return False
        ElseIf System.IO.File.Exists(txtFileName.Text) = False Then
            msg.DispMsg("E0138", Text, , txtFileName.Text)
            Return False
        Else
            '入力データのチェック（サイズチェック）
            Dim strArray As String()()
            ' True and False select tab-delimited reading with quotes left as ordinary characters.
            ' Nothing comes back on a read error or for a file with no lines.
            strArray = ReadCsv(txtFileName.Text, True, False)
            If strArray Is Nothing Then
                Return False
            End If
            For i As Integer = 0 To strArray.Length - 1
                If strArray(i)(0).Equals("明細") Then
                    If strArray(i)(12).Contains("入金") Then
                        If LenB(strArray(i)(12)) > 8 Then
                            msg.DispMsg("E0020", Me.Text, i + 1 & "行目の「取引名」", "8桁以下(バイト数)")
                            Return False
                        End If
                        If LenB(strArray(i)(13)) > 4 Then
                            msg.DispMsg("E0020", Me.Text, i + 1 & "行目の「取引番号」", "4桁以下")
                            Return False
                        End If
                        ' The literal 0 is passed as the ByRef output of TryParse, so only the
                        ' success flag is used.
                        If Integer.TryParse(strArray(i)(13), 0) = False Then
                            msg.DispMsg("E0020", Me.Text, i + 1 & "行目の「取引番号」", "数値")
                            Return False
                        End If
                        If LenB(strArray(i)(14)) > 4 Then
                            msg.DispMsg("E0020", Me.Text, i + 1 & "行目の「明細区分」", "4桁以下")
                            Return False
                        End If
                        If LenB(strArray(i)(15)) > 2 Then
                            msg.DispMsg("E0020", Me.Text, i + 1 & "行目の「取扱日付月」", "2桁以下")
                            Return False
                        End If
                        If Integer.TryParse(strArray(i)(15), 0) = False Then
                            msg.DispMsg("E0020", Me.Text, i + 1 & "行目の「取扱日付月」", "数値")
                            Return False
                        End If
                        ' Parse cannot throw here, because the TryParse just before it succeeded.
                        ' Values of 0 or below pass this range check and are rejected by the date
                        ' parse that follows.
                        If Integer.Parse(strArray(i)(15)) > 12 Then
                            msg.DispMsg("E0020", Me.Text, i + 1 & "行目の「取扱日付月」", "12以下")
                            Return False
                        End If
                        If LenB(strArray(i)(16)) > 2 Then
                            msg.DispMsg("E0020", Me.Text, i + 1 & "行目の「取扱日付日」", "2桁以下")
                            Return False
                        End If
                        If Integer.TryParse(strArray(i)(16), 0) = False Then
                            msg.DispMsg("E0020", Me.Text, i + 1 & "行目の「取扱日付日」", "数値")
                            Return False
                        End If
                        If Integer.Parse(strArray(i)(16)) > 31 Then
                            msg.DispMsg("E0020", Me.Text, i + 1 & "行目の「取扱日付日」", "31以下")
                            Return False
                        End If
                        Dim dt As DateTime = DateTime.Now
                        ' This catches dates that pass the range checks above but do not exist.
                        ' For example, month "2" with day "30" gives "yyyy/02/30" and fails, and
                        ' month "0" fails here too. The year is the current year at import time,
                        ' or the previous year when that date would be later than today.
                        If DateTime.TryParse(GetNyukinDateText(strArray(i)(15), strArray(i)(16)), dt) = False Then
                            msg.DispMsg("E0020", Me.Text, i + 1 & "行目の「取扱日付月」", "日付")
                            Return False
                        End If
                        If LenB(strArray(i)(17)) > 2 Then
                            msg.DispMsg("E0020", Me.Text, i + 1 & "行目の「起算日月」", "2桁以下")
                            Return False
                        End If
                        If LenB(strArray(i)(18)) > 2 Then
                            msg.DispMsg("E0020", Me.Text, i + 1 & "行目の「起算日日」", "2桁以下")
                            Return False
                        End If
                        If LenB(strArray(i)(19)) > 14 Then
                            msg.DispMsg("E0020", Me.Text, i + 1 & "行目の「金額」", "14桁以下")
                            Return False
                        End If
                        ' The amount must parse as an Integer. The same text is later added to
                        ' Total with Decimal.Parse in insImpNyukinm.
                        If Integer.TryParse(strArray(i)(19), 0) = False Then
                            msg.DispMsg("E0020", Me.Text, i + 1 & "行目の「金額」", "数値")
                            Return False
                        End If
                        If LenB(strArray(i)(20)) > 8 Then
                            msg.DispMsg("E0020", Me.Text, i + 1 & "行目の「小切手区分」", "8桁以下(バイト数)")
                            Return False
                        End If
                        If LenB(strArray(i)(21)) > 48 Then
                            msg.DispMsg("E0020", Me.Text, i + 1 & "行目の「摘要」", "48桁以下")
                            Return False
                        End If
                        If LenB(strArray(i)(22)) > 6 Then
                            msg.DispMsg("E0020", Me.Text, i + 1 & "行目の「取立枚数」", "6桁以下")
                            Return False
                        End If
                        If LenB(strArray(i)(23)) > 6 Then
                            msg.DispMsg("E0020", Me.Text, i + 1 & "行目の「取立枚数」", "6桁以下")
                            Return False
                        End If
                        If LenB(strArray(i)(24)) > 20 Then
                            msg.DispMsg("E0020", Me.Text, i + 1 & "行目の「需要家番号」", "20桁以下")
                            Return False
                        End If
                        If LenB(strArray(i)(25)) > 15 Then
                            msg.DispMsg("E0020", Me.Text, i + 1 & "行目の「金融機関名」", "15桁以下")
                            Return False
                        End If
                        If LenB(strArray(i)(26)) > 15 Then
                            msg.DispMsg("E0020", Me.Text, i + 1 & "行目の「支店名」", "15桁以下")
                            Return False
                        End If
                        If LenB(strArray(i)(27)) > 20 Then
                            msg.DispMsg("E0020", Me.Text, i + 1 & "行目の「振込メッセージ」", "20桁以下")
                            Return False
                        End If
                        If LenB(strArray(i)(28)) > 50 Then
                            msg.DispMsg("E0020", Me.Text, i + 1 & "行目の「備考」", "50桁以下")
                            Return False
                        End If
                        ' A row matching one already stored, or a failed lookup, stops the whole
                        ' import with E0011.
                        If chkImpNyukinm(strArray(i)) = False Then
                            msg.DispMsg("E0011", Me.Text, "入金取込データ")
                            Return False
                        End If
                        ' setData appends to pData and returns that same table, so this assignment
                        ' leaves pData pointing at the same object.
                        pData = setData(strArray(i))
                    End If
                End If
            Next
            ' True is returned even when no row qualified, which leaves pData empty. insImpNyukin
            ' then reads pData.Rows(0), which throws and lands in its Catch, so InsertSQL rolls
            ' the whole import back.
            Return True
        End If
    End Function

    ''' <summary>
    ''' Returns True when no T_IMP_NYUKINM row has the same deposit date, amount, field 21, bank
    ''' name and branch name; a match or an error returns False. The date is rebuilt with
    ''' GetNyukinDateText so it equals the value setData will store. Only rows already in the
    ''' database are compared, so two identical lines in one file both pass.
    ''' </summary>
    Private Function chkImpNyukinm(ByVal row() As String) As Boolean
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod().Name)

        Try
            Dim sql As New StringBuilder
            Dim Param As DataTable

            sql.Append("SELECT IMP_ID ")
            sql.Append("FROM T_IMP_NYUKINM ")
            sql.Append("WHERE NYUKIN_DATE = @NYUKIN_DATE")
            sql.Append("  AND KINGAKU = @KINGAKU")
            sql.Append("  AND FURIKOMIMEI_KANA = @FURIKOMIMEI_KANA")
            sql.Append("  AND BANK_MEI = @BANK_MEI")
            sql.Append("  AND BRANCH_MEI = @BRANCH_MEI")

            Param = CreateParamDataTable()
            AddParamDataTable(Param, "@NYUKIN_DATE", SqlDbType.DateTime, DateTime.Parse(GetNyukinDateText(row(15), row(16))))
            AddParamDataTable(Param, "@KINGAKU", SqlDbType.VarChar, row(19))
            AddParamDataTable(Param, "@FURIKOMIMEI_KANA", SqlDbType.VarChar, row(21))
            AddParamDataTable(Param, "@BANK_MEI", SqlDbType.VarChar, row(25))
            AddParamDataTable(Param, "@BRANCH_MEI", SqlDbType.VarChar, row(26))
            Dim dt As DataTable = GetDataTable(sql.ToString, Param)
            log.Info(mdlCommandTextWithParameters)
            If dt.Rows.Count >= 1 Then
                Return False
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
            log.Error(ex.StackTrace.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Maps fixed field positions into pData: 6 and 7 to BANK_CD and BRANCH_CD, 9 and 10 to account
    ''' kind and number, 19 to the amount, 21 to FURIKOMIMEI_KANA, and 25 and 26 to the bank and
    ''' branch names. BANK_CD and BRANCH_CD hold whatever text the file has there, and insImpNyukin
    ''' matches that text against M_BANK names with LIKE.
    ''' </summary>
    Private Function setData(ByVal pStr() As String) As DataTable
        Dim newRow As DataRow = pData.NewRow()
        newRow("BANK_CD") = pStr(6)
        newRow("BRANCH_CD") = pStr(7)
        newRow("KOUZA_KIND") = pStr(9)
        newRow("KOUZA_NO") = pStr(10)
        ' The date is kept as "yyyy/MM/dd" text with the current year, or the previous year when
        ' that date would be later than today. For example, month "3" and
        ' day "7" become "yyyy/03/07". The DateTime parameter converts it when inserted.
        newRow("NYUKIN_DATE") = GetNyukinDateText(pStr(15), pStr(16))
        newRow("KINGAKU") = pStr(19)
        newRow("FURIKOMIMEI_KANA") = pStr(21)
        newRow("BANK_MEI") = pStr(25)
        newRow("BRANCH_MEI") = pStr(26)
        pData.Rows.Add(newRow)
        Return pData
    End Function

    ''' <summary>
    ''' Pads month and day to two digits, so "3" and "7" become "03" and "07". If today falls in
    ''' January, month "12" with day "28" yields last year's December 28. Substring(4) keeps the
    ''' "/MM/dd" part so that only the four-digit year is swapped. Text that does not parse as a
    ''' date comes back with the current year unchanged, for SaveDataCheck to reject.
    ''' </summary>
    Private Function GetNyukinDateText(strMonth As String, strDay As String) As String
        Dim strDate As String = DateTime.Now.ToString("yyyy") & "/" & strMonth.ToString.PadLeft(2, "0") & "/" & strDay.ToString.PadLeft(2, "0")
        Dim dtmWork As DateTime
        If DateTime.TryParse(strDate, dtmWork) AndAlso dtmWork > DateTime.Today Then
            strDate = DateTime.Now.AddYears(-1).ToString("yyyy") & strDate.Substring(4)
        End If
        Return strDate
    End Function

    ''' <summary>
    ''' Reads the whole file into a jagged array with one string array per line. The array grows by
    ''' one slot per line through ReDim Preserve. On an error the message is shown with MsgBox and
    ''' the result stays Nothing. A file with no lines also yields Nothing, since lstRows is never
    ''' dimensioned.
    ''' </summary>
    Private Function ReadCsv(
            ByVal astrFileName As String,
            ByVal ablnTab As Boolean,
            ByVal ablnQuote As Boolean) As String()()

        ReadCsv = Nothing
        Dim colFld As Microsoft.VisualBasic.FileIO.TextFieldParser = Nothing
        Try
            ' ShiftJisのファイル読み込み時の変換エラーを"?"変換に設定
            Dim fallBack As System.Text.DecoderReplacementFallback = New System.Text.DecoderReplacementFallback("?")
            ' Bytes that are not valid Shift_JIS become "?" instead of raising an error, so a
            ' damaged file still reads and is then judged by the field checks.
            Dim sjisEnc As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis", System.Text.EncoderFallback.ReplacementFallback, fallBack)

            ' CSVファイル等のテキストファイルを解析するためのオブジェクトを生成する
            colFld = New Microsoft.VisualBasic.FileIO.TextFieldParser(astrFileName, sjisEnc)

            '↓TextFieldParserのプロパティを設定していく
            '解析するフィールドのタイプを「区切り」形式に設定する
            colFld.TextFieldType = Microsoft.VisualBasic.FileIO.FieldType.Delimited

            If ablnTab = False Then
                ' カンマ区切り
                colFld.SetDelimiters(",")
            Else
                ' タブ区切り
                colFld.SetDelimiters("" & vbTab)
            End If
            If ablnQuote = True Then
                ' 引用符（"）に囲まれたフィールドを処理する
                colFld.HasFieldsEnclosedInQuotes = True
            End If

            ' 解析するフィールドの前後にあるスペースはトリムしない
            colFld.TrimWhiteSpace = False

            ' データをすべて読み込む
            Dim lstRows()() As String = Nothing
            Dim intLineCount As Integer = 0
            While Not colFld.EndOfData
                ' 1行読込
                Dim lstData() As String = colFld.ReadFields()
                ' 配列を再定義し、読み込んだ値を格納
                ReDim Preserve lstRows(intLineCount)
                lstRows(intLineCount) = lstData
                intLineCount += 1
            End While

            ' 戻り値をセット
            ReadCsv = lstRows

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If colFld IsNot Nothing Then
                colFld.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Writes one import in a single transaction: it draws the next seq_IMP_NYUKINM value as
    ''' IMP_ID, inserts every pData row as a detail, then inserts the header. It returns 0 after
    ''' Commit. It returns 9 when the connection cannot be set, when the sequence query does not
    ''' give exactly one row, when an insert fails (after Rollback), or on an exception. cTime from
    ''' com.GetDateTime is stamped as CREATEDATE and UPDATETIME on every row written.
    ''' </summary>
    Private Function InsertSQL() As Integer
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod().Name)
        Dim strTimeout As String
        Dim cTime As DateTime = com.GetDateTime()
        Dim ret As Boolean
        Dim sql As New StringBuilder

        '------------------------------------------------------
        'OLDカスタムログ設定
        '------------------------------------------------------
        CreateCustomLog(_log4netLogName)

        Try
            If ConnectionSet(Nothing) = False Then
                Return 9
            End If
            strTimeout = GetDBCommandTimeOutSet()

            Using command As New SqlCommand
                Dim Trans As SqlTransaction = Con.BeginTransaction
                command.Connection = Con
                command.Transaction = Trans

                Dim retSeq As Decimal = -1D
                Dim dtParams As DataTable
                Dim dt As DataTable

                '**入金取込IDの取得
                dtParams = CreateParamDataTable()
                ' SQL Server hands out sequence values outside transaction control, so a
                ' rolled-back import still uses up its IMP_ID.
                sql.Append("SELECT NEXT VALUE FOR seq_IMP_NYUKINM AS SEQ")
                dt = GetDataTable(command, sql.ToString, dtParams)

                If dt.Rows.Count <> 1 Then
                    Return 9
                End If
                '発番
                retSeq = Decimal.Parse(dt.Rows(0).Item("SEQ"))

                '入金取込テーブルの登録
                ret = insImpNyukinm(command, retSeq, cTime, strTimeout)
                '入金取込テーブルが成功した場合、入金処理テーブルの登録
                If ret Then
                    ' The header insert runs only after all detail inserts succeed, since it needs
                    ' the Total they build.
                    ret = insImpNyukin(command, retSeq, cTime, strTimeout)
                End If
                If ret = True Then
                    Trans.Commit()
                    Return 0
                Else
                    Trans.Rollback()
                    Return 9
                End If
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return 9
        Finally
            ConnectionClose()
        End Try
    End Function

    '--------------------------------------------------------------------------------------------------------------------------
    '　[T_IMP_NYUKINM]の登録
    '--------------------------------------------------------------------------------------------------------------------------
    Private Function insImpNyukinm(
            command As SqlCommand,
            _retSeq As Decimal,
            _CreateDate As DateTime,
            _strTimeout As String) As Boolean

        ' Inserts each pData row with the shared IMP_ID, SEQ_NO counting 1, 2, 3 in pData order,
        ' NYUKIN_TARGET set to NyukinTarget.Kanno, and the login user as creator and updater. The
        ' same SQL text is reused with a fresh parameter table for each row. Total grows by each
        ' row's KINGAKU; for amounts 1000 and 2500 it ends at 3500. The first failed insert
        ' returns False and leaves the rollback to InsertSQL.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod().Name)

        Try
            Dim sql As New StringBuilder
            '[T_IMP_NYUKINM]データ登録
            sql.Append("INSERT INTO T_IMP_NYUKINM ")
            sql.Append("(IMP_ID")
            sql.Append(",SEQ_NO")
            sql.Append(",NYUKIN_DATE")
            sql.Append(",KINGAKU")
            sql.Append(",FURIKOMIMEI_KANA")
            sql.Append(",BANK_MEI")
            sql.Append(",BRANCH_MEI")
            sql.Append(",NYUKIN_TARGET")
            sql.Append(",CREATEID")
            sql.Append(",CREATEDATE")
            sql.Append(",UPDATEID")
            sql.Append(",UPDATETIME")
            sql.Append(" ) VALUES ")
            sql.Append("(@IMP_ID")
            sql.Append(",@SEQ_NO")
            sql.Append(",@NYUKIN_DATE")
            sql.Append(",@KINGAKU")
            sql.Append(",@FURIKOMIMEI_KANA")
            sql.Append(",@BANK_MEI")
            sql.Append(",@BRANCH_MEI")
            sql.Append(",@NYUKIN_TARGET")
            sql.Append(",@CREATEID")
            sql.Append(",@CREATEDATE")
            sql.Append(",@UPDATEID")
            sql.Append(",@UPDATETIME")
            sql.Append(" ) ")
            For j As Integer = 0 To pData.Rows.Count - 1
                Dim dtParam As DataTable = Nothing
                dtParam = CreateParamDataTable()
                AddParamDataTable(dtParam, "@IMP_ID", SqlDbType.Int, _retSeq)
                AddParamDataTable(dtParam, "@SEQ_NO", SqlDbType.SmallInt, (j + 1))
                AddParamDataTable(dtParam, "@NYUKIN_DATE", SqlDbType.DateTime, pData.Rows(j)("NYUKIN_DATE"))
                AddParamDataTable(dtParam, "@KINGAKU", SqlDbType.VarChar, pData.Rows(j)("KINGAKU"))
                Total += Decimal.Parse(pData.Rows(j)("KINGAKU"))
                AddParamDataTable(dtParam, "@FURIKOMIMEI_KANA", SqlDbType.VarChar, pData.Rows(j)("FURIKOMIMEI_KANA"))
                AddParamDataTable(dtParam, "@BANK_MEI", SqlDbType.VarChar, pData.Rows(j)("BANK_MEI"))
                AddParamDataTable(dtParam, "@BRANCH_MEI", SqlDbType.VarChar, pData.Rows(j)("BRANCH_MEI"))
                AddParamDataTable(dtParam, "@NYUKIN_TARGET", SqlDbType.SmallInt, NyukinTarget.Kanno)
                AddParamDataTable(dtParam, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                AddParamDataTable(dtParam, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
                AddParamDataTable(dtParam, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                AddParamDataTable(dtParam, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)

                If ExecSqlCommand(command, sql.ToString, dtParam, _strTimeout) = False Then
                    log.Info(mdlCommandTextWithParameters)
                    Return False
                Else
                    log.Info(mdlCommandTextWithParameters)
                End If
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    '--------------------------------------------------------------------------------------------------------------------------
    '　[T_IMP_NYUKIN]の登録
    '--------------------------------------------------------------------------------------------------------------------------
    Private Function insImpNyukin(
            command As SqlCommand,
            _retSeq As Decimal,
            _CreateDate As DateTime,
            _strTimeout As String) As Boolean

        ' Inserts the single header row for the import. Only pData's first row supplies the bank,
        ' branch, account kind and KOUZA_NO, so the file is treated as one account. IMP_COUNT is
        ' pData's row count, IMP_KINGAKU is the Total built by insImpNyukinm, and PROCESS_COUNT
        ' starts at 0. Any error is only logged and returns False.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod().Name)

        Try
            Dim sql As New StringBuilder
            '[T_IMP_NYUKIN]データ登録
            sql.Append("INSERT INTO T_IMP_NYUKIN ")
            sql.Append("(IMP_ID")
            sql.Append(",IMP_DATE")
            sql.Append(",BANK_CD")
            sql.Append(",BRANCH_CD")
            sql.Append(",KOUZA_KIND")
            sql.Append(",KOUZA_NO")
            sql.Append(",IMP_COUNT")
            sql.Append(",IMP_KINGAKU")
            sql.Append(",PROCESS_COUNT")
            sql.Append(",CREATEID")
            sql.Append(",CREATEDATE")
            sql.Append(",UPDATEID")
            sql.Append(",UPDATETIME")
            sql.Append(" ) VALUES ")
            sql.Append("(@IMP_ID")
            sql.Append(",@IMP_DATE")
            ' The codes come from subqueries that match names with LIKE. Each value is wrapped in
            ' "%" so partial names match. A subquery that finds no row gives NULL. One that finds
            ' more than one row makes SQL Server raise an error, which fails the insert.
            sql.Append(",(SELECT BANK_CD FROM M_BANK WHERE BANK_MEI LIKE @BANK_CD AND BRANCH_MEI LIKE @BRANCH_CD)")
            sql.Append(",(SELECT BRANCH_CD FROM M_BANK WHERE BANK_MEI LIKE @BANK_CD AND BRANCH_MEI LIKE @BRANCH_CD)")
            ' The account kind is looked up by name among the M_KBN rows whose KBN_KIND is
            ' KbnKindCd.Kbn24. That kind value is appended as literal text rather than passed as a
            ' parameter.
            sql.Append(",(SELECT KBN_CD FROM M_KBN WHERE KBN_KIND = " & KbnKindCd.Kbn24 & " AND KBN_MEI LIKE @KOUZA_KIND)")
            sql.Append(",@KOUZA_NO")
            sql.Append(",@IMP_COUNT")
            sql.Append(",@IMP_KINGAKU")
            sql.Append(",@PROCESS_COUNT")
            sql.Append(",@CREATEID")
            sql.Append(",@CREATEDATE")
            sql.Append(",@UPDATEID")
            sql.Append(",@UPDATETIME")
            sql.Append(" ) ")
            Dim dtParam As DataTable = Nothing
            dtParam = CreateParamDataTable()
            AddParamDataTable(dtParam, "@IMP_ID", SqlDbType.Int, _retSeq)
            ' IMP_DATE uses the local clock at insert time, unlike CREATEDATE, which uses the time
            ' InsertSQL took from com.GetDateTime.
            AddParamDataTable(dtParam, "@IMP_DATE", SqlDbType.DateTime2, DateTime.Now)
            AddParamDataTable(dtParam, "@BANK_CD", SqlDbType.VarChar, "%" & pData.Rows(0)("BANK_CD") & "%")
            AddParamDataTable(dtParam, "@BRANCH_CD", SqlDbType.VarChar, "%" & pData.Rows(0)("BRANCH_CD") & "%")
            AddParamDataTable(dtParam, "@KOUZA_KIND", SqlDbType.VarChar, "%" & pData.Rows(0)("KOUZA_KIND") & "%")
            ' The account number text is sent as Int, so any leading zeros in the file are not
            ' kept.
            AddParamDataTable(dtParam, "@KOUZA_NO", SqlDbType.Int, pData.Rows(0)("KOUZA_NO"))
            AddParamDataTable(dtParam, "@IMP_COUNT", SqlDbType.Int, pData.Rows.Count)
            AddParamDataTable(dtParam, "@IMP_KINGAKU", SqlDbType.Decimal, Total)
            AddParamDataTable(dtParam, "@PROCESS_COUNT", SqlDbType.Int, 0)
            AddParamDataTable(dtParam, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dtParam, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
            AddParamDataTable(dtParam, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dtParam, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)

            If ExecSqlCommand(command, sql.ToString, dtParam, _strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            Else
                log.Info(mdlCommandTextWithParameters)
                Return True
            End If
        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Requires exactly one selected row. The row's IMP_ID, date and bank name are saved in arrRow
    ''' so the next search can select it again. frmImpNyukin_Sub then opens modelessly for that
    ''' IMP_ID, with this form disabled.
    ''' </summary>
    Private Sub btnKeshikomi_Click(sender As Object, e As EventArgs) Handles btnKeshikomi.Click
        If ChkSelectedDgvList() Then
            arrRow(0) = dgvResult.CurrentRow.Cells("colIMP_ID").Value
            arrRow(1) = dgvResult.CurrentRow.Cells("colNYUKIN_DATE").Value
            arrRow(2) = dgvResult.CurrentRow.Cells("colBANK_MEI").Value

            _frmImpNyukin_Sub = New frmImpNyukin_Sub(Me, dgvResult.CurrentRow.Cells("colIMP_ID").Value)
            _frmImpNyukin_Sub.Owner = Me
            _frmImpNyukin_Sub.Show()
            Enabled = False
        End If
    End Sub
    '----------------------------------------------------------
    '　一覧で１行のみ選択されていることをチェックする
    '----------------------------------------------------------
    Private Function ChkSelectedDgvList() As Boolean
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod().Name)

        Try
            ' E0019 is shown when no rows or several rows are selected.
            If dgvResult.SelectedRows.Count <> 1 Then
                comMsg.DispMsg("E0019", Me.Text)
                Return False
            End If
            Return True
        Catch ex As Exception
            comMsg.DispMsg("E0028", Me.Text, "選択チェック")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    Private Sub dgvResult_DoubleClick(sender As Object, e As EventArgs) Handles dgvResult.DoubleClick
        ' Double-clicking the grid runs the same single-row check and opens the same sub form as
        ' btnKeshikomi.
        btnKeshikomi_Click(sender, e)
    End Sub
End Class
