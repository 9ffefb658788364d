' Saves and deletes transfer-rule data for this form, and handles the editing events of its six
' rule grids. insSokin_Maitsuki_Koujo inserts one deduction row per filled grid line. DeleteSQL
' opens the connection, starts a transaction, and runs lockSkRule and then delSkRule on one shared
' command, so it commits both or rolls back both. delSeikyu_SokinEnd removes invoices dated after
' the end month through com helpers. The grid handlers share form state: _flgDirty and the
' per-grid _blnUp flags set on row removal, _isValidationFailed set by the duplicate-key check,
' and colNo, rowNo and TextEditCtrl, which the key filter reads.
Option Explicit On

Imports log4net
Imports System
Imports System.Reflection
Imports System.Text
Imports System.Environment

Partial Public Class frmSokinrule
    Inherits System.Windows.Forms.Form

#Region "送金控除へ反映するSQL"
    '------------------------------------------------------------------------------------------------
    '機能：送金控除へ反映するSQL
    '------------------------------------------------------------------------------------------------
    Private Function insSokin_Maitsuki_Koujo(ByVal command As SqlClient.SqlCommand,
                                             ByVal _CreateDate As DateTime,
                                             ByVal _strTimeout As String,
                                             ByVal _tarDgv As CustomDataGridView,
                                             ByVal _intSettei As Integer,
                                             ByVal _data As DataRow) As Boolean
        ' The logger is named after the current method, so log lines show which step wrote them.
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            'SQL作成
            Dim sql As New Text.StringBuilder
            ' The column list and the VALUES placeholder list must keep the same order and count.
            ' A column added to one list must also be added to the other and given a matching
            ' AddParamDataTable call below.
            sql.Append("INSERT INTO T_KEIYAKU_SOKIN_KOUJO_RULE ")
            sql.Append("(KEIYAKU_ID")
            sql.Append(",KY_SEQ")
            sql.Append(",GYOMU_KIKAN_FROM")
            sql.Append(",SETTEI_KBN")
            sql.Append(",KOUJO_ITEM")
            sql.Append(",KOUJO_GAKU")
            sql.Append(",TAX_KBN")
            sql.Append(",TAX_RATE")
            sql.Append(",TAX_GAKU")
            sql.Append(",DFG")
            sql.Append(",CREATEID")
            sql.Append(",CREATEDATE")
            sql.Append(",UPDATEID")
            sql.Append(",UPDATETIME")
            sql.Append(" ) VALUES ")
            sql.Append("(@KEIYAKU_ID")
            sql.Append(",@KY_SEQ")
            sql.Append(",@GYOMU_KIKAN_FROM")
            sql.Append(",@SETTEI_KBN")
            sql.Append(",@KOUJO_ITEM")
            sql.Append(",@KOUJO_GAKU")
            sql.Append(",@TAX_KBN")
            sql.Append(",@TAX_RATE")
            sql.Append(",@TAX_GAKU")
            sql.Append(",@DFG")
            sql.Append(",@CREATEID")
            sql.Append(",@CREATEDATE")
            sql.Append(",@UPDATEID")
            sql.Append(",@UPDATETIME")
            sql.Append(" ) ")
            Dim sp_data As DataTable

            ' Each grid row becomes its own INSERT. All of them go through the caller's command,
            ' so they run in whatever transaction that command carries.
            For i As Integer = 0 To _tarDgv.Rows.Count - 1
                ' Rows whose deduction item (column 0) is empty or blank are skipped, so the
                ' grid's empty lines write nothing.
                If Not String.IsNullOrWhiteSpace(_tarDgv.Rows(i).Cells(0).Value) Then
                    ' A fresh parameter table is built for each row so that one row's values never
                    ' carry into the next INSERT.
                    sp_data = CreateParamDataTable()
                    AddParamDataTable(sp_data, "@KEIYAKU_ID", SqlDbType.Int, _data("KEIYAKU_ID"))
                    AddParamDataTable(sp_data, "@KY_SEQ", SqlDbType.SmallInt, _data("KY_SEQ"))
                    ' The business period always starts on day 1 of the start picker's month. A
                    ' picker value on day 15 is sent as the same year and month with day 01.
                    AddParamDataTable(sp_data, "@GYOMU_KIKAN_FROM", SqlDbType.DateTime, Format(dtpKaishiDate.Value, "yyyy/MM/01"))
                    AddParamDataTable(sp_data, "@SETTEI_KBN", SqlDbType.SmallInt, _intSettei)
                    ' The grid columns map in this order: 0 is the deduction item, 1 the amount, 2
                    ' the tax class, 3 the tax rate, and 4 the tax amount.
                    AddParamDataTable(sp_data, "@KOUJO_ITEM", SqlDbType.SmallInt, _tarDgv.Rows(i).Cells(0).Value)
                    ' IIf evaluates both branches, which is harmless here because neither branch
                    ' calls a member. An empty cell is passed as an empty string.
                    AddParamDataTable(sp_data, "@KOUJO_GAKU", SqlDbType.Decimal, IIf(IsNothing(_tarDgv.Rows(i).Cells(1).Value), "", _tarDgv.Rows(i).Cells(1).Value))
                    ' The IsNothing check comes first because the Else branch calls
                    ' Value.ToString, which would throw on an empty cell.
                    If IsNothing(_tarDgv.Rows(i).Cells(2).Value) Then
                        AddParamDataTable(sp_data, "@TAX_KBN", SqlDbType.SmallInt, "")
                    Else
                        AddParamDataTable(sp_data, "@TAX_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(_tarDgv.Rows(i).Cells(2).Value.ToString), "", _tarDgv.Rows(i).Cells(2).Value))
                    End If
                    If IsNothing(_tarDgv.Rows(i).Cells(3).Value) Then
                        AddParamDataTable(sp_data, "@TAX_RATE", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(sp_data, "@TAX_RATE", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(_tarDgv.Rows(i).Cells(3).Value.ToString), "", _tarDgv.Rows(i).Cells(3).Value))
                    End If
                    If IsNothing(_tarDgv.Rows(i).Cells(4).Value) Then
                        AddParamDataTable(sp_data, "@TAX_GAKU", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(sp_data, "@TAX_GAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(_tarDgv.Rows(i).Cells(4).Value.ToString), "", _tarDgv.Rows(i).Cells(4).Value))
                    End If

                    ' New rows are written with DFG 0, whereas delSkRule marks its rule row by
                    ' setting DFG to 1.
                    AddParamDataTable(sp_data, "@DFG", SqlDbType.SmallInt, 0)
                    AddParamDataTable(sp_data, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    ' CREATEDATE and UPDATETIME both take the caller's single timestamp, so every
                    ' row inserted in one save carries the same time.
                    AddParamDataTable(sp_data, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
                    AddParamDataTable(sp_data, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(sp_data, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)

                    ' On the first failed row the method logs the command text and returns False
                    ' at once. Rows already inserted through this command are not undone here; the
                    ' caller's transaction handling decides that.
                    If Not ExecSqlCommand(command, sql.ToString, sp_data, _strTimeout) Then
                        logger.Info(mdlCommandTextWithParameters)
                        insSokin_Maitsuki_Koujo = False
                        Exit Function
                    End If
                    ' Successful inserts are logged as well, with the command text and its
                    ' parameters.
                    logger.Info(mdlCommandTextWithParameters)
                End If
            Next
        Catch ex As Exception
            ' Exceptions are logged and turned into False rather than rethrown, so callers rely on
            ' the return value alone.
            logger.Error(ex.StackTrace)
            insSokin_Maitsuki_Koujo = False
            Exit Function
        End Try
        insSokin_Maitsuki_Koujo = True
    End Function
#End Region

#Region "送金ルールマスタ削除"
    '------------------------------------------------------------------------------------------------
    '機能：送金ルールマスタ削除
    '引数：なし
    '戻値：０:正常、９:システムエラー
    '------------------------------------------------------------------------------------------------
    Private Function DeleteSQL() As Integer

        Dim comMsg As New CommonMsg

        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim _strTimeout As String
        ' The time is read once, so the lock step and the delete step stamp the same UPDATETIME.
        Dim dtmNowTime As DateTime = com.GetDateTime()

        Try
            '------------------------
            '会社DBに接続
            '------------------------
            If Not ConnectionSet(Nothing) Then
                ' If the connection cannot be set up, the method returns 9 before any transaction
                ' exists.
                Return 9
            End If
            _strTimeout = CStr(GetDBCommandTimeOutSet())

            Dim mBln As Boolean
            '--------------------------------------------------------------------------------------
            'トランザクションの貼り方
            Using command As New SqlClient.SqlCommand
                ' The lock and the soft delete share this command and its transaction. The delete
                ' runs only when the lock succeeded, and the two are committed or rolled back
                ' together.
                Dim transaction As SqlClient.SqlTransaction = Con.BeginTransaction
                command.Connection = Con
                command.Transaction = transaction
                mBln = lockSkRule(command, dtmNowTime, _strTimeout)
                If mBln Then
                    mBln = delSkRule(command, dtmNowTime, _strTimeout)
                End If
                If mBln Then
                    transaction.Commit()
                    Return 0
                Else
                    transaction.Rollback()
                    Return 9
                End If
            End Using
            '--------------------------------------------------------------------------------------
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace)
            Return 9
        Finally
            ' The Finally block closes the connection on every path, including the Return
            ' statements inside the Using block and the error path.
            ConnectionClose()
        End Try
    End Function
#End Region

#Region "削除処理"
    '------------------------------------------------------------------------------------------------
    '機能：削除処理
    '------------------------------------------------------------------------------------------------
    Private Function delSkRule(ByVal command As SqlClient.SqlCommand,
                               ByVal _CreateDate As DateTime,
                               ByVal _strTimeout As String) As Boolean

        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            'SQL作成
            Dim sql As New Text.StringBuilder
            ' This is a logical delete. The M_SKRULE_BUKKEN_ROOM row stays in the table with DFG
            ' set to 1, and the update user and time are refreshed.
            sql.Append("UPDATE M_SKRULE_BUKKEN_ROOM SET ")
            sql.Append("DFG = 1")
            sql.Append(",UPDATEID = @UPDATEID")
            sql.Append(",UPDATETIME = @UPDATETIME")
            sql.Append(" WHERE SEQ_NO = @SEQ_NO ")

            Dim sp_data As DataTable
            sp_data = CreateParamDataTable()
            ' The row is chosen by the form field _Key, which must already hold the SEQ_NO of the
            ' rule being shown when DeleteSQL runs.
            AddParamDataTable(sp_data, "@SEQ_NO", SqlDbType.Int, _Key)
            AddParamDataTable(sp_data, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(sp_data, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)

            ' A failed update is logged and returns False, which makes DeleteSQL roll back the
            ' lock step too.
            If Not ExecSqlCommand(command, sql.ToString, sp_data, _strTimeout) Then
                logger.Info(mdlCommandTextWithParameters)
                delSkRule = False
                Exit Function
            End If

            logger.Info(mdlCommandTextWithParameters)

            Return True

        Catch ex As Exception
            logger.Error(ex.StackTrace)
            delSkRule = False
            Exit Function
        End Try

    End Function
#End Region

#Region "請求金額があるか"
    ''' <summary>
    ''' For each invoice found, the detail rows are deleted before the header. Once any call returns
    ''' False, the remaining deletes are skipped, although the loop still runs to the end. If no
    ''' invoices are found, the result is True.
    ''' </summary>
    Private Function delSeikyu_SokinEnd(ByVal command As SqlClient.SqlCommand,
                           ByVal _strTimeout As String) As Boolean

        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim ret As Boolean = True
        Try
            'SQL作成
            Dim sb As New System.Text.StringBuilder
            ' getSeikyu_SokinEnd rethrows query errors. The Catch below turns them into a False
            ' return after showing the message.
            Dim dtSeikyu As DataTable = getSeikyu_SokinEnd(command)

            For intRCou As Integer = 0 To dtSeikyu.Rows.Count - 1
                '請求明細を削除
                If ret Then
                    ret = com.delSeikyum(command, CInt(dtSeikyu.Rows(intRCou)("SEIKYU_ID")), _strTimeout)
                End If
                '請求を削除
                If ret Then
                    ret = com.delSeikyu(command, CInt(dtSeikyu.Rows(intRCou)("SEIKYU_ID")), _strTimeout)
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace)
            Return False
        End Try

        Return ret
    End Function
    ''' <summary>
    ''' Lists the invoice IDs of the building's or room's contracts dated after the end month;
    ''' rethrows the error when the query fails.
    ''' </summary>
    Private Function getSeikyu_SokinEnd(ByVal command As SqlClient.SqlCommand) As DataTable
        ' dtResult starts as an empty table, so a caller never receives Nothing.
        Dim dtResult As New DataTable

        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim sql As New Text.StringBuilder
            sql.Append("SELECT ")
            sql.Append("  b.SEIKYU_ID ")
            sql.Append(" FROM ")
            sql.Append("   T_KEIYAKU a ")
            sql.Append("  ,T_SEIKYU b ")
            sql.Append("WHERE a.BUKKEN_ID  = @BUKKEN_ID ")
            ' The room filter and its @ROOM_ID parameter are added under the same condition, so
            ' the SQL text and the parameter list stay in step. Without a room, every contract of
            ' the building matches.
            If Not IsNothing(_room_Id) Then
                sql.Append("  AND a.ROOM_ID    = @ROOM_ID ")
            End If
            sql.Append("  AND b.KEIYAKU_ID = a.KEIYAKU_ID ")
            sql.Append("  AND b.KY_SEQ     = a.KY_SEQ ")
            ' The comparison is strictly greater than day 1 of the end month. The end month's own
            ' invoices are kept, and only those from the following months are listed.
            sql.Append("  AND b.SEIKYU_MONTH > @SEIKYU_MONTH ")
            Dim sp_data As DataTable
            sp_data = CreateParamDataTable()
            AddParamDataTable(sp_data, "@BUKKEN_ID", SqlDbType.Int, _bukken_Id)
            If Not IsNothing(_room_Id) Then
                AddParamDataTable(sp_data, "@ROOM_ID", SqlDbType.Int, _room_Id)
            End If
            ' The end picker is rounded down to day 1 of its month, in the same way as the start
            ' date in the insert method.
            AddParamDataTable(sp_data, "@SEIKYU_MONTH", SqlDbType.Date, Format(dtpShuryoDate.Value, "yyyy/MM/01"))

            'SQL実行
            dtResult = GetDataTable(command, sql.ToString, sp_data)
            logger.Info(mdlCommandTextWithParameters)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace.ToString())
            Throw
        End Try

        Return dtResult
    End Function
#End Region

    '毎月割合ラジオボタンクリックイベント
    Private Sub optTeiritsu_CheckedChanged(sender As Object, e As EventArgs) Handles optTeiritsu.CheckedChanged
        ' Both radio handlers call the same routine. It reads the buttons' current state rather
        ' than the sender, so either handler gives the same result.
        Call CALC_RULE_Changed()
    End Sub

    '毎月金額ラジオボタンクリックイベント
    Private Sub optTeigaku_CheckedChanged(sender As Object, e As EventArgs) Handles optTeigaku.CheckedChanged
        Call CALC_RULE_Changed()
    End Sub

    Private Sub CALC_RULE_Changed()
        ' Rate mode clears and locks the fixed amount and allows the tax-included box. Amount mode
        ' unlocks the amount, then clears and locks the tax-included box, so a setting that
        ' belongs only to rate mode does not stay checked.
        If optTeiritsu.Checked = True Then
            txtTeigaku.Text = Nothing
            txtTeigaku.Enabled = False
            chkZeikomi.Enabled = True
        Else
            txtTeigaku.Enabled = True
            chkZeikomi.Checked = False
            chkZeikomi.Enabled = False
        End If
    End Sub

    '---------------------------------------------------------------------------------------------------------------------------------------
    '機能    ： dgv行削除イベント
    '         　行が削除された場合、フラグを立てる
    '---------------------------------------------------------------------------------------------------------------------------------------
    Private Sub dgvMaitsuki_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles dgvMaitsuki.RowsRemoved
        ' Each grid's removal handler sets the shared dirty flag plus a flag for that grid,
        ' recording which grid's rows need saving again.
        _flgDirty = True
        _blnUpdgvMaitsuki = True
    End Sub
    Private Sub dgvKeiyaku_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles dgvKeiyaku.RowsRemoved
        _flgDirty = True
        _blnUpdgvKeiyaku = True
    End Sub
    Private Sub dgvKoshin_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles dgvKoshin.RowsRemoved
        _flgDirty = True
        _blnUpdgvKoshin = True
    End Sub
    Private Sub dgvMaitsuki_koujo_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles dgvMaitsuki_koujo.RowsRemoved
        _flgDirty = True
        _blnUpdgvMaitsuki_koujo = True
    End Sub
    Private Sub dgvKeiyaku_koujo_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles dgvKeiyaku_koujo.RowsRemoved
        _flgDirty = True
        _blnUpdgvKeiyaku_koujo = True
    End Sub
    Private Sub dgvKoshin_koujo_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles dgvKoshin_koujo.RowsRemoved
        _flgDirty = True
        _blnUpdgvKoshin_koujo = True
    End Sub

    '---------------------------------------------------------------------------------------------------------------------------------------
    '機能    ： 重複キチェック
    '---------------------------------------------------------------------------------------------------------------------------------------
    Private Sub dgvMaitsuki_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) _
        Handles dgvMaitsuki.CellValidating
        ' The handler checks the column of the current cell, not e.ColumnIndex. Only the key
        ' column 0 is validated.
        Dim r As DataGridViewRow = dgvMaitsuki.CurrentRow
        Dim cell As DataGridViewCell = dgvMaitsuki.CurrentCell
        'キー項目チェック
        Select Case cell.ColumnIndex
            Case 0
                If chkNyukin(sender, e, dgvMaitsuki) = False Then
                    dgvMaitsuki.Focus()
                    ' Cancelling keeps the user in the cell until the duplicate is changed.
                    ' _isValidationFailed is shared by all six grids and holds the result of the
                    ' latest column-0 check.
                    e.Cancel = True
                    _isValidationFailed = True
                    Exit Sub
                Else
                    _isValidationFailed = False
                End If

        End Select
    End Sub
    Private Sub dgvKeiyaku_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) _
        Handles dgvKeiyaku.CellValidating
        Dim r As DataGridViewRow = dgvKeiyaku.CurrentRow
        Dim cell As DataGridViewCell = dgvKeiyaku.CurrentCell
        'キー項目チェック
        Select Case cell.ColumnIndex
            Case 0
                ' The same duplicate check as for dgvMaitsuki, applied to this grid.
                If chkNyukin(sender, e, dgvKeiyaku) = False Then
                    dgvKeiyaku.Focus()
                    e.Cancel = True
                    _isValidationFailed = True
                    Exit Sub
                Else
                    _isValidationFailed = False
                End If
        End Select
    End Sub
    Private Sub dgvKoshin_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) _
        Handles dgvKoshin.CellValidating
        Dim r As DataGridViewRow = dgvKoshin.CurrentRow
        Dim cell As DataGridViewCell = dgvKoshin.CurrentCell
        'キー項目チェック
        Select Case cell.ColumnIndex
            Case 0
                ' The same duplicate check as for dgvMaitsuki, applied to this grid.
                If chkNyukin(sender, e, dgvKoshin) = False Then
                    dgvKoshin.Focus()
                    e.Cancel = True
                    _isValidationFailed = True
                    Exit Sub
                Else
                    _isValidationFailed = False
                End If
        End Select
    End Sub
    Private Sub dgvMaitsuki_koujo_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) _
        Handles dgvMaitsuki_koujo.CellValidating
        Dim r As DataGridViewRow = dgvMaitsuki_koujo.CurrentRow
        Dim cell As DataGridViewCell = dgvMaitsuki_koujo.CurrentCell
        'キー項目チェック
        Select Case cell.ColumnIndex
            Case 0
                ' The same duplicate check as for dgvMaitsuki, applied to this grid.
                If chkNyukin(sender, e, dgvMaitsuki_koujo) = False Then
                    dgvMaitsuki_koujo.Focus()
                    e.Cancel = True
                    _isValidationFailed = True
                    Exit Sub
                Else
                    _isValidationFailed = False
                End If
        End Select
    End Sub
    Private Sub dgvKeiyaku_koujo_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) _
        Handles dgvKeiyaku_koujo.CellValidating
        Dim r As DataGridViewRow = dgvKeiyaku_koujo.CurrentRow
        Dim cell As DataGridViewCell = dgvKeiyaku_koujo.CurrentCell
        'キー項目チェック
        Select Case cell.ColumnIndex
            Case 0
                ' The same duplicate check as for dgvMaitsuki, applied to this grid.
                If chkNyukin(sender, e, dgvKeiyaku_koujo) = False Then
                    dgvKeiyaku_koujo.Focus()
                    e.Cancel = True
                    _isValidationFailed = True
                    Exit Sub
                Else
                    _isValidationFailed = False
                End If
        End Select
    End Sub
    Private Sub dgvKoshin_koujo_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) _
        Handles dgvKoshin_koujo.CellValidating
        Dim r As DataGridViewRow = dgvKoshin_koujo.CurrentRow
        Dim cell As DataGridViewCell = dgvKoshin_koujo.CurrentCell
        'キー項目チェック
        Select Case cell.ColumnIndex
            Case 0
                ' The same duplicate check as for dgvMaitsuki, applied to this grid.
                If chkNyukin(sender, e, dgvKoshin_koujo) = False Then
                    dgvKoshin_koujo.Focus()
                    e.Cancel = True
                    _isValidationFailed = True
                    Exit Sub
                Else
                    _isValidationFailed = False
                End If
        End Select
    End Sub
    Private Function chkNyukin(sender As Object, e As System.Windows.Forms.DataGridViewCellValidatingEventArgs, _
        tardgv As CustomDataGridView) As Boolean
        Dim intCou As Integer

        Try
            Dim r As DataGridViewRow = tardgv.CurrentRow
            Dim cell As DataGridViewCell = tardgv.CurrentCell
            'キー項目チェック
            Select Case cell.ColumnIndex
                Case 0
                    ' The check uses EditedFormattedValue, which is the text still being typed, so
                    ' the new value is compared before it is committed. An empty key passes
                    ' without comparison.
                    If Not cell.EditedFormattedValue.Equals("") Then
                        ' The loop stops at Rows.Count - 2, so the grid's last row is never
                        ' compared. The current row is skipped so that a value does not match
                        ' itself. For example, if rows 0 and 1 hold 3 and 5 and the user types 5
                        ' in row 2, the loop matches row 1 and returns False.
                        For intCou = 0 To tardgv.Rows.Count - 2
                            If intCou <> r.Index Then
                                If cell.EditedFormattedValue = tardgv.Rows(intCou).Cells(0).EditedFormattedValue Then
                                    ' Message E0011 is shown with the duplicated value inserted
                                    ' into the text.
                                    comMsg.DispMsg("E0011", _strDefaultFormText, cell.EditedFormattedValue.ToString,
                                        "", "", "", "")
                                    Return False
                                End If
                            End If
                        Next
                    End If
            End Select
            Return True
        Catch ex As Exception
            Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            logger.Error(ex.Message & ex.StackTrace)
        End Try
        ' An exception is logged and falls through to False, so the calling handler treats it as a
        ' failed validation and keeps the user in the cell.
        Return False
    End Function

#Region "数値チェック"
    Private Sub dgvMaitsuki_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMaitsuki.CellEnter
        ' colNo records the column entered last in any of these grids. TextEditCtrl_KeyPress later
        ' reads it to decide whether to filter keys.
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        Select Case e.ColumnIndex
            Case 1, 2
                ' Columns 1 and 2 hold numbers, so the input method editor is turned off for them.
                dgvMaitsuki.ImeMode = ImeMode.Disable
        End Select
    End Sub
    Private Sub dgvKeiyaku_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKeiyaku.CellEnter
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        Select Case e.ColumnIndex

            Case 1, 2
                dgvKeiyaku.ImeMode = ImeMode.Disable
        End Select
    End Sub
    Private Sub dgvKoshin_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKoshin.CellEnter
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        Select Case e.ColumnIndex
            Case 1, 2
                dgvKoshin.ImeMode = ImeMode.Disable
        End Select
    End Sub
    Private Sub dgvMaitsuki_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles dgvMaitsuki.EditingControlShowing
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            ' The grid reuses its text editing control across edits. Removing the handler before
            ' adding it again keeps exactly one KeyPress subscription, so the filter does not run
            ' several times for each key.
            TextEditCtrl = e.Control
            RemoveHandler TextEditCtrl.KeyPress, AddressOf TextEditCtrl_KeyPress
            AddHandler TextEditCtrl.KeyPress, AddressOf TextEditCtrl_KeyPress
        End If
    End Sub
    Private Sub dgvKeiyaku_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles dgvKeiyaku.EditingControlShowing
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            TextEditCtrl = e.Control
            RemoveHandler TextEditCtrl.KeyPress, AddressOf TextEditCtrl_KeyPress
            AddHandler TextEditCtrl.KeyPress, AddressOf TextEditCtrl_KeyPress
        End If
    End Sub
    Private Sub dgvKoshin_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles dgvKoshin.EditingControlShowing
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            TextEditCtrl = e.Control
            RemoveHandler TextEditCtrl.KeyPress, AddressOf TextEditCtrl_KeyPress
            AddHandler TextEditCtrl.KeyPress, AddressOf TextEditCtrl_KeyPress
        End If
    End Sub
    Private Sub TextEditCtrl_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' CellEnter fires before editing starts, so colNo already holds the column being edited.
        ' Columns 1 and 2 are filtered; other columns accept any key.
        Select Case colNo
            Case 1, 2
                NumericHyphenDotText_KeyPress(sender, e)
        End Select

    End Sub
    Private Sub TextEditCtrl_dgvMaitsuki_koujo_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' This variant filters columns 1 and 4 with NumericText_KeyPress instead of the version
        ' that also allows hyphens and dots.
        Select Case colNo
            Case 1, 4
                NumericText_KeyPress(sender, e)
        End Select
    End Sub

#End Region


End Class
