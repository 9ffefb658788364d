' Searches remittance result rows into a checkable grid, then either writes a fixed-width
' Shift_JIS transfer file from the checked rows or changes their file-output status in the
' database. A search fills dgvSokinList from T_SOKIN_RESULT joined with owner, bank and
' deposit-kind masters. The status combo decides which of btnFile and btnStatus is enabled
' afterwards. File output runs Make_Csv, which chains the header, detail, trailer and end record
' builders through one ByRef string, writes it with Make_CsvFile, and only then marks the rows as
' output in updFileStatus. Both database-changing paths use their own transaction and re-run the
' search on success so the grid shows the new status.
Imports System.Configuration
Imports log4net
Imports System.Reflection
Imports System.IO
Imports System.Text

''' <summary>
''' 送金ファイル出力クラス
''' </summary>
''' <remarks></remarks>
Public Class frmSokinFileMake

    '親フォーム
    Private _frm As Form
    'デフォルトフォームタイトル
    Private _strDefaultFormText As String
    ' log4net用ログ名称
    Private ReadOnly _log4netLogName As String = "送金ファイル出力"
    ''' <summary>
    ''' Holds the key of the last clicked row (indexes 0 to 2, taken from grid columns 1, 11 and
    ''' 12); written by dgvSokinList_CellClick and read by dgvSokinList_Sorted to put the current
    ''' cell back on the same row after a sort.
    ''' </summary>
    Dim arrRow(2) As String

    '共通メッセージクラス
    Dim comMsg As New CommonMsg
    ''' <summary>
    ''' Shared helper used by Make_CsvData_02 to total transfer amounts and by updFileStatus to get
    ''' the update timestamp.
    ''' </summary>
    Dim com As New Common

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New(ByVal frmOya As Form)

        InitializeComponent()

        ' Kept for later use; the form's own design-time title is captured next and used as the
        ' caption for every message box and operation log entry.
        _frm = frmOya

        'デフォルトフォームタイトル
        _strDefaultFormText = Me.Text

    End Sub

    ''' <summary>
    ''' 読み込み処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FrmSokinFileMake_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        '画面の左上に移動
        Me.Top = 1
        Me.Left = 1

        ' KeyPreview lets the form's KeyDown handler see Enter before the focused control does, so
        ' Enter can act like Tab.
        Me.KeyPreview = True
        AddHandler KeyDown, AddressOf FrmSokinFileMake_KeyDown

        ' テキストボックス共通イベント
        For Each ctl As Control In Me.Controls
            ' Only direct children of the form are visited, so a text box placed inside a panel or
            ' group box does not get the shared KeyPress handling.
            If TypeOf ctl Is TextBox Then
                AddHandler CType(ctl, TextBox).KeyPress, AddressOf TextBox_KeyPress
            End If
        Next

        'create log instance
        CreateCustomLog(_log4netLogName)

        ' ファイル出力ステータス
        Common.SetComboBox.SetCmbKbn(cmbFILE_MAKE_FLG, False, DataKbn.KbnKind.FileMakeFlg, DataKbn.KbnCD.Zero)

        ' クリア
        ClearDisp()
        ' The combo must be filled before ClearDisp runs, because ClearDisp sets SelectedIndex to
        ' 0 and that needs at least one item.
        ClearDataGridList(dgvSokinList.DataSource)

        ' ボタンコントロール
        btnFile.Enabled = False
        ' Both action buttons and the grid stay disabled until a search returns rows, so neither
        ' output path can run on an empty grid.
        btnStatus.Enabled = False
        dgvSokinList.Enabled = False

        ' 振込日
        txtFURIKOMI_DATE.Text = Format(Date.Now, "yyyy/MM/dd")

        ' 開始フォーカス
        txtSOKIN_DATE_FROM.Focus()

    End Sub

    ''' <summary>
    ''' Enterキー押下時のフォーカス移動
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FrmSokinFileMake_KeyDown(sender As Object, e As KeyEventArgs)

        ' Starts empty so that the Contains checks below still work when no control is active.
        Dim activeControlName As String = ""

        Dim activeControl As Control = ActiveControl
        If activeControl IsNot Nothing Then
            activeControlName = activeControl.ToString
        End If
        ' The test goes by the control's ToString text; when a grid is active, Enter is left to
        ' the grid's own handling and focus is not moved.
        If activeControlName.Contains("DataGridView") Or _
                activeControlName.Contains("dgv") Then
        Else
            ' Enter moves to the next control in tab order, and Shift+Enter moves to the previous
            ' one, because ProcessTabKey receives Not e.Shift as its forward flag.
            If e.KeyCode = Keys.Enter Then
                Me.ProcessTabKey(Not e.Shift)
                e.Handled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' テキストボックス制御
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs)

        ' A new Common is created on each key press, and the per-key filtering is left entirely to
        ' Common.TextBox_KeyPress.
        Dim frmDefault = New Common
        frmDefault.TextBox_KeyPress(sender, e)

    End Sub

    ''' <summary>
    ''' 画面クリア
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearDisp()

        ' Controls are picked by name substring, so any control whose name contains "cmb" is cast
        ' to ComboBox and must be one.
        For Each ctl As Control In Me.Controls
            If ctl.Name.Contains("txt") Then ctl.Text = Nothing
            ' Index 0 is the first status item loaded in Load, which the search treats as the
            ' not-yet-output filter.
            If ctl.Name.Contains("cmb") Then
                CType(ctl, ComboBox).SelectedIndex = 0
                ctl.Controls.Clear()
            End If
            If ctl.Name.Contains("dgv") Then ctl.Controls.Clear()

        Next

    End Sub

    ''' <summary>
    ''' 検索ボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        'create log instance
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim frmCommonMsg As New CommonMsg
        Dim strSql As New StringBuilder
        Dim dtParam As DataTable

        'create log instance
        CreateCustomLog(_log4netLogName)

        Try

            ' The search stops quietly if the start entry cannot be written to the operation log.
            If FuncOperationLog(CreateOperationLog(LogKind.Process, _strDefaultFormText, "検索処理開始")) = False Then
                Exit Sub
            End If

            ' パラメータデータテーブル作成
            dtParam = CreateParamDataTable()

            strSql.Append("SELECT")
            ' Every row starts with its check column set to 1, so all found rows begin as selected
            ' for output or status change.
            strSql.Append(" 1 AS CHECKBOX")
            strSql.Append(" ,SOKIN_TAISHO_DATE AS SOKIN_DATE")
            ' The 0/1 flag is returned as a display label, and SaveDataCheck, Make_CsvData_02 and
            ' updFileStatus compare against the label 未出力, not the number.
            strSql.Append(" ,CASE WHEN FILE_MAKE_FLG = 0 THEN '未出力' WHEN FILE_MAKE_FLG = 1 THEN '出力済' END AS FILE_MAKE_FLG")
            strSql.Append(" ,OWNER_MEI AS SOKINSAKI")
            strSql.Append(" ,SOKIN_GAKU")
            strSql.Append(" ,FURIKOMI_FEE")
            strSql.Append(" ,FURIKOMI_GAKU")
            strSql.Append(" ,BANK_MEI")
            strSql.Append(" ,BRANCH_MEI")
            strSql.Append(" ,KBN_MEI AS KOUZA_KIND")
            strSql.Append(" ,KOUZA_NO")
            strSql.Append(" ,a.OWNER_ID")
            strSql.Append(" ,SOKINSAKI_KOUZA_SEQ")
            strSql.Append(" ,a.BANK_CD")
            strSql.Append(" ,a.BANK_MEI_KANA")
            strSql.Append(" ,a.BRANCH_CD")
            strSql.Append(" ,a.BRANCH_MEI_KANA")
            strSql.Append(" ,YOKIN_KIND")
            strSql.Append(" ,RCV_KOUZA_MEIGI_KANA")
            strSql.Append(" FROM")
            strSql.Append("  T_SOKIN_RESULT a")
            strSql.Append("  INNER JOIN M_OWNER b ON a.OWNER_ID = b.OWNER_ID")
            strSql.Append("  INNER JOIN M_BANK c ON a.BANK_CD = c.BANK_CD AND a.BRANCH_CD = c.BRANCH_CD")
            ' The deposit kind code is turned into its name through M_KBN, while the raw
            ' YOKIN_KIND is still selected for the file's detail record.
            strSql.Append("  INNER JOIN (SELECT KBN_CD, KBN_MEI FROM M_KBN WHERE KBN_KIND = " & DataKbn.KbnKind.YokinShumoku & ") d ON a.YOKIN_KIND = d.KBN_CD")

            ' ファイル出力ステータス
            Select Case cmbFILE_MAKE_FLG.SelectedIndex
                ' Combo index 0 lists rows with FILE_MAKE_FLG 0, and index 1 lists rows with
                ' FILE_MAKE_FLG 1.
                Case 0
                    strSql.Append(" WHERE FILE_MAKE_FLG = 0 ")
                Case 1
                    strSql.Append(" WHERE FILE_MAKE_FLG = 1 ")
            End Select

            ' Only rows whose SOKIN_END_FLG equals ScreenSokinFlg.SOKIN_DATA are listed.
            strSql.Append(" AND SOKIN_END_FLG = " & ScreenSokinFlg.SOKIN_DATA)

            ' 送金日
            If Not String.IsNullOrWhiteSpace(txtSOKIN_DATE_FROM.Text) Then
                ' Each date bound is added only when its box is not blank, so either end of the
                ' range can be left open.
                strSql.Append(" AND FORMAT(SOKIN_TAISHO_DATE, 'yyyy/MM/dd') >= @SOKIN_DATE_FROM ")
            End If

            If Not String.IsNullOrWhiteSpace(txtSOKIN_DATE_TO.Text) Then
                strSql.Append(" AND FORMAT(SOKIN_TAISHO_DATE, 'yyyy/MM/dd') <= @SOKIN_DATE_TO ")
            End If

            ' The order puts rows with the same date and owner next to each other, in account
            ' sequence.
            strSql.Append(" ORDER BY SOKIN_TAISHO_DATE, a.OWNER_ID, SOKINSAKI_KOUZA_SEQ")

            ' The parameters are added under the same conditions as the placeholders above, so
            ' each placeholder in the SQL has exactly one matching parameter.
            If Not String.IsNullOrWhiteSpace(txtSOKIN_DATE_FROM.Text) Then
                AddParamDataTable(dtParam, "@SOKIN_DATE_FROM", SqlDbType.DateTime, Format(txtSOKIN_DATE_FROM.Value, "yyyy/MM/dd"))
            End If

            If Not String.IsNullOrWhiteSpace(txtSOKIN_DATE_TO.Text) Then
                AddParamDataTable(dtParam, "@SOKIN_DATE_TO", SqlDbType.DateTime, Format(txtSOKIN_DATE_TO.Value, "yyyy/MM/dd"))
            End If

            ' カーソルを砂時計にする
            Cursor.Current = Cursors.WaitCursor

            ' SQL実行
            Dim dtb As DataTable
            Dim strCmdTxt As String
            ' With no date filter the plain overload is used and the SQL text itself is logged;
            ' otherwise the parameterized overload is used and mdlCommandTextWithParameters is
            ' logged instead.
            If dtParam.Rows.Count = 0 Then
                dtb = GetDataTable(strSql.ToString())
                strCmdTxt = strSql.ToString()
            Else
                dtb = GetDataTable(strSql.ToString(), dtParam)
                strCmdTxt = mdlCommandTextWithParameters
            End If
            log.Info(strCmdTxt)

            ' Binding the table replaces the previous grid contents in one step.
            If dtb.Rows.Count > 0 Then

                '  データグリッド表示
                dgvSokinList.DataSource = dtb

            Else
                If FuncOperationLog(CreateOperationLog(LogKind.Process, _strDefaultFormText, "表示するデータがありません。")) = False Then
                    Exit Sub
                End If

                ' クリア
                ClearDataGridList(dgvSokinList.DataSource)
                ' When nothing is found, the grid is cleared and both action buttons are disabled
                ' again, so stale rows from an earlier search cannot be output.
                frmCommonMsg.DispMsg("I0001", _strDefaultFormText, "", "", "", "", "")

                btnFile.Enabled = False
                btnStatus.Enabled = False
                dgvSokinList.Enabled = False

                Exit Sub
            End If

            ' データグリッドの選択解除
            dgvSokinList.ClearSelection()

            ' ファイル出力ステータス
            Select Case cmbFILE_MAKE_FLG.SelectedIndex
                ' Unwritten rows (index 0) can only be written to a file, and already written rows
                ' (index 1) can only have their status changed.
                Case 0
                    btnFile.Enabled = True
                    btnStatus.Enabled = False
                Case 1
                    btnFile.Enabled = False
                    btnStatus.Enabled = True
            End Select
            dgvSokinList.Enabled = True

            ' The row count is written to the operation log, for example "12件取得" for twelve rows.
            Dim strResult As String = dtb.Rows.Count & "件取得"
            If FuncOperationLog(CreateOperationLog(LogKind.Process, _strDefaultFormText, strResult)) = False Then
                Exit Sub
            End If

            ' カーソルを元に戻す
            Cursor.Current = Cursors.Default

        Catch ex As Exception
            frmCommonMsg.DispMsg("E0028", _strDefaultFormText, "送金実績情報の取得", "", "", "", "")
            log.Error(ex.StackTrace)

            ' カーソルを元に戻す
            Cursor.Current = Cursors.Default

        End Try

    End Sub

    ''' <summary>
    ''' 全選択ボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnSentaku_Click(sender As Object, e As EventArgs) Handles btnSentaku.Click

        Dim i As Integer
        With dgvSokinList
            ' Sets the check cell of every grid row, including rows the user scrolled past; the
            ' output routines read this same colCheck cell.
            For i = 0 To .Rows.Count - 1
                .Rows(i).Cells("colCheck").Value = True
            Next i

        End With

    End Sub

    ''' <summary>
    ''' 全解除ボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnKaijo_Click(sender As Object, e As EventArgs) Handles btnKaijo.Click

        Dim i As Integer
        With dgvSokinList
            For i = 0 To .Rows.Count - 1
                .Rows(i).Cells("colCheck").Value = False
            Next i

        End With

    End Sub

    ''' <summary>
    ''' データグリッドビュー マウス制御
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DgvSokinList_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvSokinList.CellMouseUp

        '行ヘッダーだった場合は処理を抜ける
        If e.RowIndex < 0 Then
            Exit Sub
        End If

        ' The toggle happens only when the click is in column 0 and the current cell is also in
        ' column 0, so clicks elsewhere in a row do not change the check.
        If dgvSokinList.CurrentCellAddress.X = 0 And e.ColumnIndex = 0 Then
            ' The cell value is read as a Boolean; the search returns 1 for it, and that counts as
            ' True here.
            If dgvSokinList.Item(e.ColumnIndex, e.RowIndex).Value Then
                dgvSokinList.Item(e.ColumnIndex, e.RowIndex).Value = False
            Else
                dgvSokinList.Item(e.ColumnIndex, e.RowIndex).Value = True
            End If

            '値を確定
            dgvSokinList.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If

    End Sub

    ''' <summary>
    ''' ファイル出力ステータス変更ボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnStatus_Click(sender As Object, e As EventArgs) Handles btnStatus.Click

        Dim frmCommonMsg As New CommonMsg
        Dim cm As New Common
        Dim dtParam As DataTable
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim exeResult As Boolean
        Dim createdate = cm.GetDateTime()
        Dim strTimeOutSec As String
        Dim strTitle As String = "ファイル出力ステータス変更"
        Dim strResult As String
        Dim strSql As String

        'create log instance
        CreateCustomLog(_log4netLogName)

        ' Starts as the failure text and is replaced only after a successful commit, so the
        ' Finally block logs failure for every other exit.
        strResult = "異常終了：" & strTitle & "処理"

        Try
            ' データチェックルーチン

            ' 処理の確認をする
            If frmCommonMsg.DispMsg("Q0003", _strDefaultFormText, strTitle & "を", "", "", "", "") = vbNo Then
                Exit Sub
            End If

            ' Unlike the search, a failed write to the operation log does not stop this process.
            If FuncOperationLog(CreateOperationLog(LogKind.Process, _strDefaultFormText, strTitle & "処理開始")) = False Then
            End If

            exeResult = False
            ' Stops at the first checked row; if none is checked, no connection is opened.
            For Each row As DataGridViewRow In dgvSokinList.Rows
                If row.Cells("colCheck").Value Then
                    exeResult = True
                    Exit For
                End If
            Next
            If exeResult = False Then
                frmCommonMsg.DispMsg("E0026", _strDefaultFormText, "送金対象の", "", "", "", "")
                Exit Sub
            End If

            ' Opens the shared connection Con; the Finally block closes it on every path,
            ' including the early exits above.
            If Not ConnectionSet(Nothing) Then
                Throw New ApplicationException("DB接続エラー")
            End If

            ' DBタイムアウト設定値取得
            strTimeOutSec = CStr(GetDBCommandTimeOutSet())

            Using command As New SqlClient.SqlCommand
                ' トランザクション設定
                Dim transaction = Con.BeginTransaction
                ' The same command object carries the lock statements and every row update, so all
                ' of them run inside this one transaction.
                command.Connection = Con
                command.Transaction = transaction
                dtParam = CreateParamDataTable()

                exeResult = True

                ' テーブルロック(追加処理が実行された場合の存在しないデータのロックを防止するため、テーブルロックする)
                ' ロックタイムアウト
                strSql = "SET LOCK_TIMEOUT 0"
                ' LOCK_TIMEOUT 0 makes any statement that would have to wait for a lock fail at
                ' once instead of waiting.
                exeResult = ExecSqlCommand(command, strSql, dtParam, CStr(0))

                ' ロック
                strSql = "SELECT * FROM T_SOKIN_RESULT WITH(TABLOCK, HOLDLOCK)"
                ' HOLDLOCK keeps the shared table lock taken by this SELECT until the transaction
                ' ends, so other sessions cannot change T_SOKIN_RESULT while the rows are being
                ' updated.
                GetDataTable(command, strSql, dtParam)

                log.Info(mdlCommandTextWithParameters)

                ' Its result alone decides commit or rollback; the result of the lock-timeout
                ' statement has already been overwritten by this assignment.
                exeResult = UpdateSokinData(command, createdate, strTimeOutSec)

                If exeResult Then
                    ' After committing, the search is run again so the grid shows the changed
                    ' status and the buttons are set again for the current combo filter.
                    transaction.Commit()
                    strResult = "正常終了：" & strTitle & "処理終了"
                    BtnSearch_Click(sender, e)
                    dgvSokinList.Focus()
                    frmCommonMsg.DispMsg("I0002", _strDefaultFormText, strTitle, "", "", "", "")
                    log.Info(frmCommonMsg.GetMsg("I0002", strTitle, "", "", "", ""))
                Else
                    transaction.Rollback()
                    frmCommonMsg.DispMsg("E0028", _strDefaultFormText, strTitle, "", "", "", "")
                    log.Error(frmCommonMsg.GetMsg("E0028", strTitle, "", "", "", ""))
                End If
            End Using

        Catch ex As Exception
            frmCommonMsg.DispMsg("E0028", _strDefaultFormText, strTitle, "", "", "", "")
            log.Error(ex.Message)
        Finally

            ' Writes the final success or failure text whether the process committed, rolled back
            ' or threw.
            FuncOperationLog(CreateOperationLog(LogKind.Process, _strDefaultFormText, strResult))

            ConnectionClose()
        End Try

    End Sub


    ''' <summary>
    ''' ファイル出力ステータスの更新処理
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="createdate">システム日付</param>
    ''' <returns>True:処理成功,False:処理失敗</returns>
    ''' <remarks></remarks>
    Private Function UpdateSokinData(command As SqlClient.SqlCommand, ByVal createdate As Date, ByVal timeoutstr As String) As Boolean
        'create log instance
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim msg As New CommonMsg()
        Dim strSql As StringBuilder
        Dim dtParam As DataTable

        Try

            strSql = New StringBuilder
            strSql.Append("UPDATE T_SOKIN_RESULT SET ")
            ' The new flag value comes from DataKbn.OutPutStatus.Revision; the same parameterized
            ' statement is run once per checked row.
            strSql.Append("FILE_MAKE_FLG = " & DataKbn.OutPutStatus.Revision)
            strSql.Append(", UPDATEID = @UPDATEID")
            strSql.Append(", UPDATETIME = @UPDATETIME ")
            strSql.Append("WHERE OWNER_ID = @OWNER_ID ")
            strSql.Append("AND SOKIN_TAISHO_DATE = @SOKIN_TAISHO_DATE ")
            strSql.Append("AND SOKINSAKI_KOUZA_SEQ = @SOKINSAKI_KOUZA_SEQ ")

            With dgvSokinList
                ' Every checked row in the grid is updated, whatever its current status label.
                For i = 0 To .Rows.Count - 1
                    If .Rows(i).Cells("colCheck").Value Then
                        ' パラメータデータテーブル作成
                        dtParam = CreateParamDataTable()

                        ' The key is owner ID, remittance date and account sequence, read from the
                        ' row's hidden grid columns; the date is formatted as yyyy/MM/dd before
                        ' being passed as a DateTime value.
                        AddParamDataTable(dtParam, "@OWNER_ID", SqlDbType.Int, .Rows(i).Cells("colOWNER_ID").Value)
                        AddParamDataTable(dtParam, "@SOKIN_TAISHO_DATE", SqlDbType.DateTime, Format(.Rows(i).Cells("colSOKIN_DATE").Value, "yyyy/MM/dd"))
                        AddParamDataTable(dtParam, "@SOKINSAKI_KOUZA_SEQ", SqlDbType.SmallInt, .Rows(i).Cells("colSOKINSAKI_KOUZA_SEQ").Value)
                        AddParamDataTable(dtParam, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                        AddParamDataTable(dtParam, "@UPDATETIME", SqlDbType.DateTime2, createdate)

                        ' Stops at the first failed row and returns False; the caller then rolls
                        ' back, so rows already updated in this loop are undone.
                        If ExecSqlCommand(command, strSql.ToString(), dtParam, timeoutstr) = False Then
                            log.Info(mdlCommandTextWithParameters)
                            Return False
                        Else
                            log.Info(mdlCommandTextWithParameters)
                        End If
                    End If
                Next
            End With

            ' Also reached when no row is checked; btnStatus_Click checks for a checked row before
            ' calling this.
            Return True
        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 閉じるボタン制御
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click

        'フォームを閉じる
        Me.Close()

    End Sub

    ''' <summary>
    ''' フォームクローズ処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Frm_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed

        'フォームを閉じる
        Me.Close()

    End Sub

    ''' <summary>
    ''' 複合キー取得
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgvSokinList_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSokinList.CellClick

        If dgvSokinList.CurrentRow IsNot Nothing Then
            ' Cells 1, 11 and 12 are read by position, so the grid's column order must keep the
            ' date, owner ID and account sequence at those places.
            arrRow(0) = dgvSokinList.CurrentRow.Cells(1).Value
            arrRow(1) = dgvSokinList.CurrentRow.Cells(11).Value
            arrRow(2) = dgvSokinList.CurrentRow.Cells(12).Value
        End If

    End Sub

    ''' <summary>
    ''' カーソル制御
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgvSokinList_Sorted(sender As Object, e As EventArgs) Handles dgvSokinList.Sorted

        ' Finds the row whose date, owner and account sequence all match. If no row matches, the
        ' current cell stays where the sort left it.
        For i As Integer = 0 To dgvSokinList.Rows.Count - 1
            ' All three key values must match; the current column index is kept so only the row
            ' changes after the sort.
            If arrRow(0) = dgvSokinList.Rows(i).Cells(1).Value AndAlso arrRow(1) = dgvSokinList.Rows(i).Cells(11).Value AndAlso arrRow(2) = dgvSokinList.Rows(i).Cells(12).Value Then
                dgvSokinList.CurrentCell = dgvSokinList.Item(dgvSokinList.CurrentCell.ColumnIndex, i)
                Exit Sub
            End If
        Next

    End Sub

    ''' <summary>
    ''' ファイル出力ボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnFile_Click(sender As Object, e As EventArgs) Handles btnFile.Click

        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim cm As New Common

        Dim strTitle As String = "ファイル出力"
        Dim strResult As String

        'create log instance
        CreateCustomLog(_log4netLogName)
        ' Starts as the failure text and is written to the operation log only when Make_Csv
        ' returns Err.
        strResult = "異常終了：" & strTitle & "処理"

        Try

            ' 処理の確認をする
            If comMsg.DispMsg("Q0003", _strDefaultFormText, strTitle & "を", "", "", "", "") = vbNo Then
                Exit Sub
            End If

            ' データチェックルーチン
            If Not SaveDataCheck() Then
                Exit Sub
            End If

            If FuncOperationLog(CreateOperationLog(LogKind.Process, _strDefaultFormText, strTitle & "処理開始")) = False Then
            End If


            ' 送金ファイル作成
            Dim intResult As Integer = Make_Csv()
            ' Make_Csv returns only Normal or Err, so one of these two messages is always shown.
            Select Case intResult
                Case SqlExecResult.Normal
                    ' ファイル出力成功
                    comMsg.DispMsg("I0002", _strDefaultFormText, "送金ファイル出力", "", "", "", "")
                Case SqlExecResult.Err
                    ' ファイル出力失敗
                    comMsg.DispMsg("E0028", _strDefaultFormText, "送金ファイル出力", "", "", "", "")
                    ' 操作ログ
                    If FuncOperationLog(CreateOperationLog(LogKind.Err, _strDefaultFormText, strResult)) = False Then
                        comMsg.DispMsg("E0001", Text, "操作ログ", "", "", "", "")
                    End If
            End Select

            ' The end of the process is logged whatever the result; the grid is searched again
            ' only when the file was written and the status updated.
            If FuncOperationLog(CreateOperationLog(LogKind.Process, _strDefaultFormText, strTitle & "処理終了")) = False Then
                comMsg.DispMsg("E0001", Text, "操作ログ", "", "", "", "")
            End If

            ' ファイル出力成功した場合のみ
            If intResult = SqlExecResult.Normal Then
                ' 検索処理
                BtnSearch_Click(sender, e)
            End If

        Catch ex As Exception
            comMsg.DispMsg("E0028", _strDefaultFormText, strTitle, "", "", "", "")
            log.Error(ex.Message)
        Finally
            'データベース切断
            ConnectionClose()
        End Try

    End Sub

    ''' <summary>
    ''' 送金ファイル出力データチェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SaveDataCheck() As Boolean

        Dim blnExec As Boolean

        blnExec = False
        ' First check: at least one row must be checked.
        For Each row As DataGridViewRow In dgvSokinList.Rows
            If row.Cells("colCheck").Value Then
                blnExec = True
                Exit For
            End If
        Next
        If blnExec = False Then
            comMsg.DispMsg("E0026", _strDefaultFormText, "送金対象の", "", "", "", "")
            Return False
        End If

        blnExec = False
        ' Second check: at least one row in the grid must still show 未出力; this loop looks at every
        ' row, checked or not.
        For Each row As DataGridViewRow In dgvSokinList.Rows
            ' Assumes the status cell holds a value; the label comes from the search query's CASE
            ' expression.
            If row.Cells("colFILE_MAKE_FLG").Value.Equals("未出力") Then
                blnExec = True
                Exit For
            End If
        Next
        If blnExec = False Then
            comMsg.DispMsg("E0124", _strDefaultFormText, "出力", "", "", "", "")
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' 送金ファイル作成
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Make_Csv() As Integer

        'create log instance
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Dim strResult As String
        Dim intRecCnt As Integer
        Dim dclKingaku As Decimal
        Dim strSendFilePath As String
        strResult = String.Empty
        strSendFilePath = String.Empty
        Try

            ' Each step runs only if the one before it succeeded; the record string, record count,
            ' total amount and file path are passed along ByRef.
            If Make_CsvData_01(strResult, strSendFilePath) = True Then
            Else
                Return SqlExecResult.Err
            End If

            If Make_CsvData_02(strResult, intRecCnt, dclKingaku) = True Then
            Else
                Return SqlExecResult.Err
            End If

            If Make_CsvData_03(strResult, intRecCnt, dclKingaku) = True Then
            Else
                Return SqlExecResult.Err
            End If

            If Make_CsvData_04(strResult) = True Then
            Else
                Return SqlExecResult.Err
            End If

            ' The file is written before any database change, so a failure in building or writing
            ' the file leaves every row's status as it was.
            If Make_CsvFile(strResult, strSendFilePath) = True Then
            Else
                Return SqlExecResult.Err
            End If

            ' Opens its own connection and transaction; the connection is closed by
            ' btnFile_Click's Finally block.
            If updFileStatus() = True Then
            Else
                Return SqlExecResult.Err
            End If

            Return SqlExecResult.Normal

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return SqlExecResult.Err
        End Try

    End Function

    ''' <summary>
    ''' 送金ファイル作成データ ヘッダーレコード
    ''' </summary>
    ''' <param name="strResult">作成データ</param>
    ''' <param name="strSendFilePath">ファイル出力パス</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Make_CsvData_01(ByRef strResult As String, ByRef strSendFilePath As String) As Boolean

        'create log instance
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Dim strSql As StringBuilder
        Dim dtResult As DataTable

        strSql = New StringBuilder

        Try

            ' Resets the result first, so the file always begins with this header record.
            strResult = String.Empty

            strSql.Append("SELECT ")
            strSql.Append("    a.* ")
            strSql.Append("  , b.BANK_CD ")
            strSql.Append("  , b.BRANCH_CD ")
            strSql.Append("  , b.KOUZA_KIND ")
            strSql.Append("  , b.KOUZA_NO ")
            strSql.Append("  , c.BANK_MEI_KANA ")
            strSql.Append("  , c.BRANCH_MEI_KANA ")
            strSql.Append("FROM M_KOUZA_FURIKOMI a ")
            strSql.Append("INNER JOIN M_COMPANY_KOUZA b ")
            strSql.Append("ON    b.COMPANY_ID = @COMPANY_ID ")
            strSql.Append("AND   a.SEQ_NO     = b.KOUZA_SEQ_NO ")
            strSql.Append("INNER JOIN M_BANK c ")
            strSql.Append("ON    b.BANK_CD    = c.BANK_CD ")
            strSql.Append("AND   b.BRANCH_CD  = c.BRANCH_CD ")
            strSql.Append("WHERE a.FURIKOMISAKI_KBN = 2 ")

            Dim dtParam As DataTable
            ' パラメータデータテーブル作成
            dtParam = CreateParamDataTable()

            ' The company ID comes from the application setting Company_id and is passed as a
            ' SmallInt parameter.
            AddParamDataTable(dtParam, "@COMPANY_ID", SqlDbType.SmallInt, ConfigurationManager.AppSettings.Get("Company_id"))

            dtResult = GetDataTable(strSql.ToString(), dtParam)
            log.Info(mdlCommandTextWithParameters)

            ' Only the first result row is used; with no rows, Rows(0) throws and the step returns
            ' False. Fields are cut with Mid and padded to fixed widths: 4 + 10 + 40 + 4 + 4 + 15
            ' + 3 + 15 + account kind + 7 + 17 characters, which gives 120 with a one-character
            ' kind. The transfer date is formatted as yyyyMMdd, and Mid from position 5 keeps only
            ' the last four characters, the month and day.
            strResult = 
                "1210" & _
                dtResult.Rows(0).Item("FURIKOMI_CLIENT_CD").ToString().PadLeft(10, "0") & _
                (Mid(dtResult.Rows(0).Item("FURIKOMI_CLIENT_KANA"), 1, 40).ToString()).PadRight(40) & _
                (Mid(Format(txtFURIKOMI_DATE.Value, "yyyyMMdd"), 5)) & _
                dtResult.Rows(0).Item("BANK_CD").ToString.PadLeft(4, "0") & _
                Mid(dtResult.Rows(0).Item("BANK_MEI_KANA"), 1, 15).ToString.PadRight(15) & _
                dtResult.Rows(0).Item("BRANCH_CD").ToString.PadLeft(3, "0") & _
                Mid(dtResult.Rows(0).Item("BRANCH_MEI_KANA"), 1, 15).ToString.PadRight(15) & _
                dtResult.Rows(0).Item("KOUZA_KIND") & _
                dtResult.Rows(0).Item("KOUZA_NO").ToString.PadLeft(7, "0") & _
                Space(17) & _
                vbNewLine

            ' The path template comes from the same row and may contain the placeholders that
            ' Make_CsvFile replaces.
            strSendFilePath = CStr(dtResult.Rows(0)("SEND_FILE_PATH"))

            Return True

        Catch ex As Exception

            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' 送金ファイル作成データ 明細レコード
    ''' </summary>
    ''' <param name="strResult">作成済データ</param>
    ''' <param name="intRecCnt">レコード数</param>
    ''' <param name="dclKingaku">送金合計額</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Make_CsvData_02(ByRef strResult As String, ByRef intRecCnt As Integer, ByRef dclKingaku As Decimal) As Boolean

        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim strSql As New StringBuilder
        Dim dtb = New DataTable

        Try

            ' Adds one detail line per row that is both checked and still unwritten; updFileStatus
            ' uses the same condition, so the rows written and the rows marked always match.
            For Each row As DataGridViewRow In dgvSokinList.Rows

                If (row.Cells("colCheck").Value) And (row.Cells("colFILE_MAKE_FLG").Value.Equals("未出力")) Then
                    ' Widths are 1 + 4 + 15 + 3 + 15 + 4 + deposit kind + 7 + 30 + 10 + 1 + 10 +
                    ' 11 + 8 characters, which gives 120 with a one-character kind. PadLeft(0)
                    ' leaves the kind as it is, so its own length counts. Padding and Mid count
                    ' characters, not the Shift_JIS bytes that are finally written.
                    strResult = strResult &
                        "2" & _
                        row.Cells("colBANK_CD").Value.ToString.PadLeft(4, "0") & _
                        Mid(row.Cells("colBANK_MEI_KANA").Value.ToString, 1, 15).PadRight(15) & _
                        row.Cells("colBRANCH_CD").Value.ToString.PadLeft(3, "0") & _
                        Mid(row.Cells("colBRANCH_MEI_KANA").Value.ToString, 1, 15).PadRight(15) & _
                        Space(4) & _
                        row.Cells("colYOKIN_KIND").Value.ToString.PadLeft(0, "0") & _
                        row.Cells("colKOUZA_NO").Value.ToString.PadLeft(7, "0") & _
                        Mid(row.Cells("colRCV_KOUZA_MEIGI_KANA").Value.ToString(), 1, 30).PadRight(30) & _
                        row.Cells("colFURIKOMI_GAKU").Value.ToString.PadLeft(10, "0") & _
                        "1" & _
                        row.Cells("colOWNER_ID").Value.ToString.PadLeft(10, "0") & _
                        "00000000007" & _
                        Space(8) & _
                        vbNewLine

                    ' Count and total grow together, for example rows of 1000 and 2500 give a
                    ' count of 2 and a total of 3500 for the trailer.
                    intRecCnt = intRecCnt + 1
                    dclKingaku = dclKingaku + com.FncConvZeno(CommonFormat.ConvertNumber(row.Cells("colFURIKOMI_GAKU").Value.ToString))
                End If
            Next

            Return True

        Catch ex As Exception

            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' 送金ファイル作成データ トレーラレコード
    ''' </summary>
    ''' <param name="strResult">作成済データ</param>
    ''' <param name="intRecCnt">レコード数</param>
    ''' <param name="dclKingaku">送金合計額</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Make_CsvData_03(ByRef strResult As String, ByRef intRecCnt As Integer, ByRef dclKingaku As Decimal) As Boolean

        'create log instance
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try

            ' Trailer record, 1 + 6 + 12 + 101 = 120 characters. With the example above it is "8",
            ' then "000002", then "000000003500", then spaces.
            strResult = strResult &
                "8" & _
                intRecCnt.ToString.PadLeft(6, "0") & _
                dclKingaku.ToString.PadLeft(12, "0") & _
                Space(101) & _
                vbNewLine

            Return True

        Catch ex As Exception

            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' 送金ファイル作成データ エンドレコード
    ''' </summary>
    ''' <param name="strResult">作成データ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Make_CsvData_04(ByRef strResult As String) As Boolean

        'create log instance
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try
            ' End record, 1 + 119 = 120 characters. No line break is added here; Make_CsvFile
            ' adds the one after it.
            strResult = strResult &
                "9" & _
                Space(119)

            Return True

        Catch ex As Exception

            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' 送金ファイル作成
    ''' </summary>
    ''' <param name="strResult">作成データ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Make_CsvFile(ByRef strResult As String, ByVal strSendFilePath As String) As Boolean

        'create log instance
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try

            '文字コード
            Dim enc As Encoding = Encoding.GetEncoding("Shift_JIS")

            ' The directory is taken by removing the file name text from the template path and is
            ' created if missing. This happens before the placeholders are replaced.
            Dim strCopyTo As String = strSendFilePath.ToString.Replace(Path.GetFileName(strSendFilePath), "")

            If Not System.IO.Directory.Exists(strCopyTo) Then
                System.IO.Directory.CreateDirectory(strCopyTo)
            End If
            ' {yyyymmddhhmmss} becomes the current time, and {yyyymmdd} becomes the transfer date
            ' from the screen, so the name can carry both.
            strSendFilePath = strSendFilePath.Replace("{yyyymmddhhmmss}", Format(Date.Now, "yyyyMMddHHmmss"))
            strSendFilePath = strSendFilePath.Replace("{yyyymmdd}", Format(txtFURIKOMI_DATE.Value, "yyyyMMdd"))

            ' Append is False, so a file with the same resolved name is overwritten.
            Using sw As New StreamWriter(strSendFilePath, False, enc)
                'ファイルに書き込む
                ' The end record ends with CR LF as on Windows (WriteLine ends the file with the platform's LF under Mono).
                sw.Write(strResult & vbCrLf)

            End Using

            Return True

        Catch ex As Exception

            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' ファイル出力ステータス更新
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function updFileStatus() As Boolean

        'create log instance
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Dim strSql As New StringBuilder
        Dim dtParam As DataTable
        Dim nowDateTime As Date

        ' 現在日時
        nowDateTime = com.GetDateTime()

        ' DBタイムアウト設定値取得
        Dim strTimeOutSec As String = CStr(GetDBCommandTimeOutSet())

        Try

            If Not ConnectionSet(Nothing) Then
                Return False
            End If

            Using command As New SqlClient.SqlCommand
                ' トランザクション設定
                Dim transaction = Con.BeginTransaction
                command.Connection = Con
                command.Transaction = transaction

                strSql.Append("UPDATE T_SOKIN_RESULT SET ")
                ' Marks each row as written (flag 1); all row updates share one timestamp taken
                ' before the loop.
                strSql.Append("FILE_MAKE_FLG = 1 ")
                strSql.Append(",UPDATEID = @UPDATEID ")
                strSql.Append(",UPDATETIME = @UPDATETIME ")
                strSql.Append(" WHERE SOKIN_TAISHO_DATE   = @SOKIN_TAISHO_DATE ")
                strSql.Append("   AND OWNER_ID            = @OWNER_ID ")
                strSql.Append("   AND SOKINSAKI_KOUZA_SEQ = @SOKINSAKI_KOUZA_SEQ ")

                For Each row As DataGridViewRow In dgvSokinList.Rows
                    If (row.Cells("colCheck").Value) And (row.Cells("colFILE_MAKE_FLG").Value.Equals("未出力")) Then
                        dtParam = Nothing

                        dtParam = CreateParamDataTable()

                        ' The date is parsed back from the grid cell text and passed as a DateTime
                        ' parameter.
                        AddParamDataTable(dtParam, "@SOKIN_TAISHO_DATE", SqlDbType.DateTime, DateTime.Parse(row.Cells("colSOKIN_DATE").Value))
                        AddParamDataTable(dtParam, "@OWNER_ID", SqlDbType.Int, row.Cells("colOWNER_ID").Value)
                        AddParamDataTable(dtParam, "@SOKINSAKI_KOUZA_SEQ", SqlDbType.Int, row.Cells("colSOKINSAKI_KOUZA_SEQ").Value)
                        AddParamDataTable(dtParam, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                        AddParamDataTable(dtParam, "@UPDATETIME", SqlDbType.DateTime2, nowDateTime)

                        ' On the first failed row the transaction is rolled back and False is
                        ' returned, so no row is marked unless every update succeeds.
                        If ExecSqlCommand(command, strSql.ToString(), dtParam, strTimeOutSec) = False Then
                            transaction.Rollback()
                            log.Info(mdlCommandTextWithParameters)
                            Return False
                        Else
                            log.Info(mdlCommandTextWithParameters)
                        End If
                    End If
                Next

                '処理結果が全ての処理終了後　正常時にコミット
                transaction.Commit()
            End Using

            ' Reached after the commit; with no matching rows the commit still runs and nothing is
            ' changed.
            Return True

        Catch ex As Exception

            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False

        End Try

    End Function

End Class
