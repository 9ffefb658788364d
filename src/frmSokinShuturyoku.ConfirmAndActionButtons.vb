' Handles the remittance output form's action buttons. Two of them confirm or release the
' remittance status of the checked property/room rows inside one database transaction, and the
' others open entry forms keyed from the selected detail or contract row. Confirm and release run
' the same sequence: ask the user, require a checked row, and test the owner grid's current row
' with CheckSokinFlg. They then open the connection and a transaction, lock T_SOKIN_STATUS, and
' let UpdKySokinKakutei write status 1 or 0 for each checked row. A successful update commits and
' redisplays through dgvOwnerSokin_SelectionChanged, while a failed update or an exception rolls
' back.
Imports System.Text
Imports log4net
Imports System.Data.SqlClient

Partial Public Class frmSokinShuturyoku
    Inherits System.Windows.Forms.Form

#Region "送金情報を確定する"
    ''' --- btnBrSokinKakutei_Click --- START ------------------------------------
    ''' <summary>
    ''' btnBrSokinKakutei_Click
    ''' </summary>
    ''' <param name="sender">処理名</param>
    ''' <param name="e">イベントハンドラ</param>
    Private Sub btnBrSokinKakutei_Click(sender As System.Object, e As System.EventArgs) Handles btnBrSokinKakutei.Click

        'メッセージクラス
        Dim msgClass As New CommonMsg
        '共通クラス
        Dim utilClass As New Common

        ' The logger is named after the running method, so this handler's entries are grouped
        ' under its own name.
        Dim Log As ILog = LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name)

        '現在日時
        Dim updts As DateTime = utilClass.GetDateTime()

        ' errorFlg takes three meanings in turn: first "at least one row is checked", then the
        ' CheckSokinFlg result, and last the update result. Each assignment replaces the earlier
        ' meaning.
        Dim errorFlg As Boolean

        Dim errHandleText As String = "物件・部屋ごとの送金確定"
        'ログを作成する
        CreateCustomLog(_strDefaultFormText)

        ' errMsg starts as the abnormal-end text and is replaced only right after a commit, so the
        ' operation log written in the outer Finally reports success only for a committed
        ' transaction.
        Dim errMsg As String = "異常終了：" & errHandleText & "処理"

        Dim result As Integer = msgClass.DispMsg("Q0003", _strDefaultFormText, errHandleText & "を", "", "", "", "")
        ' 7 is DialogResult.No, so answering No leaves before the start entry is written to the
        ' operation log or any data is read.
        If result = 7 Then
            Return
        Else
            FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, errHandleText & "処理開始"))
        End If

        ''--送金対象が1行も選択されていなければ
        errorFlg = False
        ' The loop stops at the first checked row. An empty grid, or one with no checked rows,
        ' leaves the flag False and shows E0026 without opening a connection.
        For Each dgvr As DataGridViewRow In dgvKeiyakuSokin.Rows
            If dgvr.Cells("colCHECK").Value = True Then
                errorFlg = True
                Exit For
            End If
        Next
        If errorFlg = False Then
            msgClass.DispMsg("E0026", _strDefaultFormText, "送金確定したい", "", "", "", "")
            Return
        End If

        Dim commandTimeOutStr As String
        errorFlg = True

        'データチェック処理
        errorFlg = CheckSokinFlg(dgvOwnerSokin, "colSOKIN_DATE", "colOWNER_ID_OWNER")

        ' No transaction exists yet, and ConnectionSet has already reported the failure.
        If Not ConnectionSet(Nothing) Then
            ' The CheckSokinFlg lookup above has already run by this point, so it does not take
            ' part in the transaction begun below.
            Return
        End If

        'タイムアウト秒数取得
        commandTimeOutStr = CStr(GetDBCommandTimeOutSet())

        Dim dt As DataTable
        Dim strSQL As String

        '送金確定処理
        Dim tran As SqlTransaction = Con.BeginTransaction

        ' The outer Try owns the transaction. Its Catch rolls back, and its Finally always logs
        ' errMsg and closes the connection, whichever branch ran.
        Try
            'Tranクリア
            Dim command As New SqlCommand()

            ' This inner Try only guarantees that the command is disposed. Exceptions still reach
            ' the outer Catch, which rolls back.
            Try
                command.Connection = Con
                command.Transaction = tran

                dt = CreateParamDataTable()

                ' Here errorFlg holds the CheckSokinFlg result. False means a finished result row
                ' exists for the owner row, or the check itself threw, so nothing is updated and
                ' E0034 is shown.
                If errorFlg Then
                    ' SET LOCK_TIMEOUT 0 makes SQL Server fail a statement at once when a lock is
                    ' held elsewhere, instead of waiting and freezing the form.
                    strSQL = "SET LOCK_TIMEOUT 0"
                    errorFlg = ExecSqlCommand(command, strSQL, dt, CStr(0))

                    'トランザクションによる更新対象のテーブルのみをロックするヒント句
                    strSQL = "SELECT * FROM T_SOKIN_STATUS WITH(TABLOCK, HOLDLOCK)"

                    'ロックヒント処理
                    GetDataTable(command, strSQL, dt)
                    ' The TABLOCK, HOLDLOCK read just above keeps a table-level shared lock on
                    ' T_SOKIN_STATUS until commit or rollback, so other sessions cannot write to
                    ' the table while these rows change.
                    Log.Info(mdlCommandTextWithParameters)

                    'T_SOKIN_STATUS更新
                    errorFlg = UpdKySokinKakutei(command, updts, commandTimeOutStr, 1)

                    If errorFlg = True Then
                        ' The commit comes before the redisplay, so the reloaded grids show the
                        ' committed statuses.
                        tran.Commit()
                        errMsg = "正常終了：" & errHandleText & "処理終了"
                        'dgvOwnerSokin_SelectionChangedイベントをコールする
                        Call dgvOwnerSokin_SelectionChanged(sender, e)
                        dgvKeiyakuSokin.Focus()
                        msgClass.DispMsg("I0002", _strDefaultFormText, errHandleText, "", "", "", "")
                        Log.Info(msgClass.GetMsg("I0002", errHandleText, "", "", "", ""))
                    Else
                        'ロールバック
                        tran.Rollback()
                        ' UpdKySokinKakutei stops at the first failing row, so this rollback also
                        ' undoes rows it had already updated. For example, with three checked rows
                        ' and a failure on the second, the first row's status reverts too.
                        msgClass.DispMsg("E0028", _strDefaultFormText, errHandleText, "", "", "", "")
                        Log.Error(msgClass.GetMsg("E0028", errHandleText, "", "", "", ""))
                    End If
                Else
                    msgClass.DispMsg("E0034", _strDefaultFormText, "送金確定済のため選択された行", errHandleText, "", "", "")
                End If
            Finally
                If command IsNot Nothing Then
                    command.Dispose()
                End If
            End Try
        Catch ex As Exception
            'ロールバック
            If tran.Connection IsNot Nothing Then tran.Rollback()
            '処理結果(エラー)をセットし終了
            msgClass.DispMsg("E0028", _strDefaultFormText, errHandleText, "", "", "", "")
            ' Commit and Rollback both clear the transaction's Connection, so the guard above
            ' skips a second rollback when the exception came after the transaction had finished,
            ' such as in the redisplay. Only the message is logged, without the stack trace.
            Log.Error(ex.Message)
        Finally
            FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, errMsg))
            ' This runs on every path past ConnectionSet, whether the transaction committed,
            ' rolled back or failed.
            ConnectionClose()
        End Try

    End Sub
    ''' --- btnBrSokinKakutei_Click --- E N D ------------------------------------

    ''' --- btnBrSokinKaijo_Click --- START ------------------------------------
    ''' <summary>
    ''' btnBrSokinKaijo_Click
    ''' </summary>
    ''' <param name="sender">処理名</param>
    ''' <param name="e">イベントハンドラ</param>
    Private Sub btnBrSokinKaijo_Click(sender As System.Object, e As System.EventArgs) Handles btnBrSokinKaijo.Click

        'メッセージクラス
        Dim msgClass As New CommonMsg
        '共通クラス
        Dim utilClass As New Common

        Dim Log As ILog = LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name)

        '現在日時
        Dim updts As DateTime = utilClass.GetDateTime()

        Dim errorFlg As Boolean

        Dim errHandleText As String = "物件・部屋ごとの送金解除"
        'ログを作成する
        CreateCustomLog(_strDefaultFormText)

        Dim errMsg As String = "異常終了：" & errHandleText & "処理"

        ' The flow is the same as the confirm handler. Only the texts and the status value 0
        ' passed to UpdKySokinKakutei differ.
        Dim result As Integer = msgClass.DispMsg("Q0003", _strDefaultFormText, errHandleText & "を", "", "", "", "")
        If result = 7 Then
            Return
        Else
            FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, errHandleText & "処理開始"))
        End If

        ''--送金対象が1行も選択されていなければ
        errorFlg = False
        ' As in confirm, at least one checked contract row is required before any database work
        ' starts.
        For Each dgvr As DataGridViewRow In dgvKeiyakuSokin.Rows
            If dgvr.Cells("colCHECK").Value = True Then
                errorFlg = True
                Exit For
            End If
        Next
        If errorFlg = False Then
            msgClass.DispMsg("E0026", _strDefaultFormText, "送金解除したい", "", "", "", "")
            Return
        End If

        Dim commandTimeOutStr As String
        errorFlg = True

        'データチェック処理
        errorFlg = CheckSokinFlg(dgvOwnerSokin, "colSOKIN_DATE", "colOWNER_ID_OWNER")

        ' No transaction exists yet, and ConnectionSet has already reported the failure.
        If Not ConnectionSet(Nothing) Then
            Return
        End If

        'タイムアウト秒数取得
        commandTimeOutStr = CStr(GetDBCommandTimeOutSet())

        Dim dt As DataTable
        Dim strSQL As String

        '送金解除処理
        Dim tran As SqlTransaction = Con.BeginTransaction

        Try
            'Tranクリア
            Dim command As New SqlCommand()

            Try
                command.Connection = Con
                command.Transaction = tran

                dt = CreateParamDataTable()

                If errorFlg Then
                    strSQL = "SET LOCK_TIMEOUT 0"
                    errorFlg = ExecSqlCommand(command, strSQL, dt, CStr(0))

                    'トランザクションによる更新対象のテーブルのみをロックするヒント句
                    strSQL = "SELECT * FROM T_SOKIN_STATUS WITH(TABLOCK, HOLDLOCK)"

                    'ロックヒント処理
                    GetDataTable(command, strSQL, dt)
                    Log.Info(mdlCommandTextWithParameters)

                    'T_SOKIN_STATUS更新
                    errorFlg = UpdKySokinKakutei(command, updts, commandTimeOutStr, 0)

                    ' The update just above wrote status 0, where confirm writes 1, to the same
                    ' rows selected by date, property and room.
                    If errorFlg = True Then
                        tran.Commit()
                        errMsg = "正常終了：" & errHandleText & "処理終了"
                        'dgvOwnerSokin_SelectionChangedイベントをコールする
                        Call dgvOwnerSokin_SelectionChanged(sender, e)
                        dgvKeiyakuSokin.Focus()
                        msgClass.DispMsg("I0002", _strDefaultFormText, errHandleText, "", "", "", "")
                        Log.Info(msgClass.GetMsg("I0002", errHandleText, "", "", "", ""))
                    Else
                        'ロールバック
                        tran.Rollback()
                        msgClass.DispMsg("E0028", _strDefaultFormText, errHandleText, "", "", "", "")
                        Log.Error(msgClass.GetMsg("E0028", errHandleText, "", "", "", ""))
                    End If
                Else
                    ' The condition is the same CheckSokinFlg test used by confirm: a result row
                    ' with SOKIN_END_FLG 9 for the current owner row blocks release as well.
                    msgClass.DispMsg("E0034", _strDefaultFormText, "送金解除済のため選択された行", errHandleText, "", "", "")
                End If
            Finally
                If command IsNot Nothing Then
                    command.Dispose()
                End If
            End Try
        Catch ex As Exception
            'ロールバック
            If tran.Connection IsNot Nothing Then tran.Rollback()
            '処理結果(エラー)をセットし終了
            msgClass.DispMsg("E0028", _strDefaultFormText, errHandleText, "", "", "", "")
            Log.Error(ex.Message)
        Finally
            FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, errMsg))
            ConnectionClose()
        End Try

    End Sub
    ''' --- btnBrSokinKaijo_Click --- E N D ------------------------------------


    ''' --- CheckSokinFlg --- START ------------------------------------
    ''' <summary>
    ''' CheckSokinFlg
    ''' </summary>
    ''' <param name="dgv">DataGridView</param>
    ''' <param name="sokin_date">送金対象年月カラム名</param>
    ''' <param name="owner_id">オーナーIDカラム名</param>
    ''' <returns>Boolean</returns>
    Private Function CheckSokinFlg(dgv As DataGridView, sokin_date As String, owner_id As String, Optional ByVal sokinsaki_kouza As String = Nothing) As Boolean

        Dim Log As ILog = LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name)

        Dim strSQL As New StringBuilder()

        Try
            ' The query looks for T_SOKIN_RESULT rows matching the owner grid's current date and
            ' owner ID with SOKIN_END_FLG 9. The account filter is added only when a column name
            ' is given for it, and both callers here omit it.
            strSQL.Append("SELECT * FROM T_SOKIN_RESULT ")
            strSQL.Append("WHERE SOKIN_TAISHO_DATE = @SOKIN_TAISHO_DATE ")
            strSQL.Append("AND OWNER_ID = @OWNER_ID ")
            '画面の振込コンボに応じて送金先口座が選択されている場合
            If sokinsaki_kouza IsNot Nothing Then
                strSQL.Append("AND SOKINSAKI_KOUZA_SEQ = @SOKINSAKI_KOUZA_SEQ ")
            End If
            strSQL.Append("AND SOKIN_END_FLG = @SOKIN_END_FLG ")

            'パラメータ設定
            Dim dtParam As DataTable = CreateParamDataTable()

            ' The date cell is parsed and reformatted as yyyy/MM/dd text to match the VarChar
            ' parameter. An unparsable value, or a grid with no current row, throws and reaches
            ' the Catch, which returns False.
            AddParamDataTable(dtParam, "@SOKIN_TAISHO_DATE", SqlDbType.VarChar, Format(DateTime.Parse(dgv.Rows(dgv.CurrentRow.Index).Cells(sokin_date).Value), "yyyy/MM/dd"))
            AddParamDataTable(dtParam, "@OWNER_ID", SqlDbType.Int, dgv.Rows(dgv.CurrentRow.Index).Cells(owner_id).Value)
            '画面の振込コンボに応じて送金先口座が選択されている場合
            If sokinsaki_kouza IsNot Nothing Then
                AddParamDataTable(dtParam, "@SOKINSAKI_KOUZA_SEQ", SqlDbType.SmallInt, dgv.Rows(dgv.CurrentRow.Index).Cells(sokinsaki_kouza).Value)
            End If
            ' Only rows whose SOKIN_END_FLG equals 9 count as a match.
            AddParamDataTable(dtParam, "@SOKIN_END_FLG", SqlDbType.SmallInt, 9)

            'SQL実行
            Dim dt As DataTable = GetDataTable(strSQL.ToString, dtParam)
            Log.Info(mdlCommandTextWithParameters)

            '検索データあり
            If dt.Rows.Count > 0 Then
                ' Any matching row returns False, which the callers treat like a failed check: no
                ' update, and E0034 is shown.
                Return False
            End If

            Return True
        Catch ex As Exception
            Log.Error(ex.StackTrace)
            ' The error is absorbed here, so callers cannot tell a failed lookup from an existing
            ' row, since both return False.
            Return False
        End Try

    End Function
    ''' --- CheckSokinFlg --- E N D ------------------------------------

    ''' --- UpdKySokinKakutei --- START ------------------------------------
    ''' <summary>
    ''' UpdKySokinKakutei
    ''' </summary>
    ''' <param name="command">command</param>
    ''' <param name="createdate">日時情報</param>
    ''' <param name="timeoutstr">timeoutstr</param>
    ''' <returns>Boolean</returns>
    Private Function UpdKySokinKakutei(command As SqlClient.SqlCommand, createdate As DateTime, timeoutstr As String, status As Integer) As Boolean

        Dim Log As ILog = LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name)

        Dim strSQL As New StringBuilder()

        Try
            'テーブルの更新(1)
            strSQL.Clear()
            ' One SQL text serves every row. The status is concatenated as a literal from the
            ' callers' integer 1 or 0, and all other values are parameters. The WHERE clause
            ' selects rows by date, property and room.
            strSQL.Append("UPDATE T_SOKIN_STATUS SET ")
            strSQL.Append("SOKIN_STATUS = " & status & ", ")
            strSQL.Append("UPDATEID = @UPDATEID, ")
            strSQL.Append("UPDATETIME = @UPDATETIME ")
            strSQL.Append("WHERE SOKIN_TAISHO_DATE = @SOKIN_TAISHO_DATE ")
            strSQL.Append("AND BUKKEN_ID = @BUKKEN_ID ")
            strSQL.Append("AND ROOM_ID = @ROOM_ID ")

            '行数分、ループ
            For i As Integer = 0 To dgvKeiyakuSokin.Rows.Count - 1

                'チェックが入っている場合のみ更新
                If dgvKeiyakuSokin.Rows(i).Cells("colCHECK").Value = True Then

                    'パラメータ設定
                    Dim dtParam As DataTable = CreateParamDataTable()

                    ' Each checked row gets a fresh parameter table for the same SQL text. Its
                    ' date comes from colSOKIN_YOTEI_DATE, reformatted to yyyy/MM/dd text.
                    AddParamDataTable(dtParam, "@SOKIN_TAISHO_DATE", SqlDbType.VarChar,
                                        Format(DateTime.Parse(dgvKeiyakuSokin.Rows(i).Cells("colSOKIN_YOTEI_DATE").Value), "yyyy/MM/dd"))
                    AddParamDataTable(dtParam, "@BUKKEN_ID", SqlDbType.Int,
                                        dgvKeiyakuSokin.Rows(i).Cells("colBUKKEN_ID_KY").Value)
                    AddParamDataTable(dtParam, "@ROOM_ID", SqlDbType.SmallInt,
                                        dgvKeiyakuSokin.Rows(i).Cells("colROOM_ID_KY").Value)
                    AddParamDataTable(dtParam, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    ' Every row updated in one click gets the same timestamp, the one captured
                    ' when the button handler started, together with the logged-in user's ID.
                    AddParamDataTable(dtParam, "@UPDATETIME", SqlDbType.DateTime2, createdate)

                    'SQL実行
                    If Not ExecSqlCommand(command, strSQL.ToString, dtParam, timeoutstr) Then
                        Log.Info(mdlCommandTextWithParameters)
                        ' This returns on the first failing row without undoing earlier rows. The
                        ' caller's rollback reverts them, so this method must run on a command
                        ' enlisted in a transaction.
                        Return False
                    End If

                End If
            Next

            ' After full success, only the last executed command's text is logged.
            Log.Info(mdlCommandTextWithParameters)

            ' This also returns True when no row is checked, with nothing updated. The callers
            ' rule that out by requiring a checked row first.
            Return True

        Catch ex As Exception
            Log.Error(ex.StackTrace)
            ' Exceptions during parameter building, such as an unparsable date, also return False,
            ' so the caller rolls back.
            Return False
        End Try

    End Function
    ''' --- UpdKySokinKakutei --- E N D ------------------------------------
#End Region

#Region "送金訂正を行う"
    ''' --- btnSokinTeisei_Click --- START ------------------------------------
    ''' <summary>
    ''' btnSokinTeisei_Click
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSokinTeisei_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSokinTeisei.Click

        Dim msgClass As New CommonMsg
        REM 送金明細が合計行の場合は遷移しない
        If dgvSokinDetail.SelectedRows.Count = 1 Then

            ' colSAKUSEI_MOTO_KBN decides the outcome. Only "1" opens the correction form, "0",
            ' "2" and "3" show a refusal, and any other value does nothing.
            Select Case dgvSokinDetail.Rows(dgvSokinDetail.CurrentRow.Index).Cells("colSAKUSEI_MOTO_KBN").Value
                Case "0"
                    MessageBox.Show("合計行のため、送金訂正画面は起動できません")
                Case "1"
                    ' The correction form receives this form plus the row's SAKUSEI_MOTO_ID and
                    ' SAKUSEI_MOTO_SEQ.
                    _frmSeikyuSokin = New frmSeikyuSokin(Me, dgvSokinDetail.Rows(dgvSokinDetail.CurrentRow.Index).Cells("colSAKUSEI_MOTO_ID").Value,
                                                         dgvSokinDetail.Rows(dgvSokinDetail.CurrentRow.Index).Cells("colSAKUSEI_MOTO_SEQ").Value)
                    _frmSeikyuSokin.Owner = Me
                    _frmSeikyuSokin.Show()
                    ' This form is disabled while the modeless child form, which receives Me, is
                    ' shown, so the selection cannot change underneath it.
                    Enabled = False
                Case "2"
                    MessageBox.Show("控除情報のため、送金訂正画面は起動できません")
                Case "3"
                    MessageBox.Show("支払情報のため、送金訂正画面は起動できません")
                Case Else
            End Select
        Else
            ' With zero or several selected detail rows, this same total-row message is shown
            ' without looking at any row.
            MessageBox.Show("合計行のため、送金訂正画面は起動できません")
        End If

    End Sub
    ''' --- btnSokinTeisei_Click --- E N D ------------------------------------
#End Region

#Region "オーナー控除を行う"
    ''' --- btnOwnerKoujo_Click --- START ------------------------------------
    ''' <summary>
    ''' btnOwnerKoujo_Click
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOwnerKoujo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOwnerKoujo.Click

        Dim msgClass As New CommonMsg

        If dgvSokinDetail.SelectedRows.Count = 1 Then
            Select Case dgvSokinDetail.Rows(dgvSokinDetail.CurrentRow.Index).Cells("colSAKUSEI_MOTO_KBN").Value
                ' Total rows pass only the owner, taken from the hidden hdnYanushiId column, with
                ' empty strings for the other keys. The form is opened in mode 1 with -1 as its ID
                ' argument.
                Case "0"
                    '合計行の場合
                    _frmYanushiKozyoEnt = New frmYanushiKozyoEnt(Me, 1, -1,
                                                                 dgvSokinDetail.Rows(dgvSokinDetail.CurrentRow.Index).Cells("hdnYanushiId").Value, "", "", "", "")
                    _frmYanushiKozyoEnt.Owner = Me
                    _frmYanushiKozyoEnt.Show()
                    Enabled = False

                ' Types 1 and 3 take owner, property and room from the detail grid, but contract
                ' ID and sequence from dgvKeiyakuSokin's current row. That grid must have a
                ' current row, or reading its Index throws.
                Case "1", "3"
                    '明細行の場合
                    _frmYanushiKozyoEnt = New frmYanushiKozyoEnt(Me, 1, -1,
                                        dgvSokinDetail.Rows(dgvSokinDetail.CurrentRow.Index).Cells("colOWNER_ID_DETAIL").Value,
                                        dgvSokinDetail.Rows(dgvSokinDetail.CurrentRow.Index).Cells("colBUKKEN_ID").Value,
                                        dgvSokinDetail.Rows(dgvSokinDetail.CurrentRow.Index).Cells("colROOM_ID").Value,
                                        Convert.ToString(dgvKeiyakuSokin.Rows(dgvKeiyakuSokin.CurrentRow.Index).Cells("colKEIYAKU_ID_KY").Value),
                                        Convert.ToString(dgvKeiyakuSokin.Rows(dgvKeiyakuSokin.CurrentRow.Index).Cells("colKY_SEQ_KY").Value))
                    _frmYanushiKozyoEnt.Owner = Me
                    _frmYanushiKozyoEnt.Show()
                    Enabled = False
                ' Type 2 uses mode 2 with SAKUSEI_MOTO_ID in place of -1 and empty strings for the
                ' rest. Any KBN value not listed opens nothing.
                Case "2"
                    '   請求書控除の場合は、直接はオーナー控除処理には遷移できないため、
                    '   請求書減額登録のキャンセルを選択した場合にオーナー控除処理画面を表示する
                    _frmYanushiKozyoEnt = New frmYanushiKozyoEnt(Me, 2, dgvSokinDetail.Rows(dgvSokinDetail.CurrentRow.Index).Cells("colSAKUSEI_MOTO_ID").Value, "", "", "", "", "")
                    _frmYanushiKozyoEnt.Owner = Me
                    _frmYanushiKozyoEnt.Show()
                    Enabled = False
            End Select
        Else
            '契約分類の場合は、貸主IDを引数に持たせる
            If dgvKeiyakuSokin.SelectedRows.Count = 1 Then
                _frmYanushiKozyoEnt = New frmYanushiKozyoEnt(Me, 1, -1,
                                    dgvKeiyakuSokin.Rows(dgvKeiyakuSokin.CurrentRow.Index).Cells("colOWNER_ID_KY").Value,
                                    dgvKeiyakuSokin.Rows(dgvKeiyakuSokin.CurrentRow.Index).Cells("colBUKKEN_ID_KY").Value,
                                    dgvKeiyakuSokin.Rows(dgvKeiyakuSokin.CurrentRow.Index).Cells("colROOM_ID_KY").Value,
                                    Convert.ToString(dgvKeiyakuSokin.Rows(dgvKeiyakuSokin.CurrentRow.Index).Cells("colKEIYAKU_ID_KY").Value),
                                    Convert.ToString(dgvKeiyakuSokin.Rows(dgvKeiyakuSokin.CurrentRow.Index).Cells("colKY_SEQ_KY").Value))
                _frmYanushiKozyoEnt.Owner = Me
                _frmYanushiKozyoEnt.Show()
                Enabled = False
            Else
                '選択されていない場合
                _frmYanushiKozyoEnt = New frmYanushiKozyoEnt(Me, 1, -1, "", "", "", "", "")
                _frmYanushiKozyoEnt.Owner = Me
                _frmYanushiKozyoEnt.Show()
                Enabled = False
            End If
        End If

    End Sub
    ''' --- btnOwnerKoujo_Click --- E N D ------------------------------------
#End Region

#Region "自社立替支払を行う"
    ''' --- btnJishaPay_Click --- START ------------------------------------
    ''' <summary>
    ''' btnJishaPay_Click
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnJishaPay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnJishaPay.Click

        Dim msgClass As New CommonMsg
        If dgvSokinDetail.SelectedRows.Count = 1 Then
            ' The dispatch on colSAKUSEI_MOTO_KBN is grouped differently from the deduction
            ' button: "0" passes only the owner, "1" and "2" pass owner, property, room and
            ' contract keys, and "3" opens mode 2 with the source ID. Every call passes 200 as the
            ' fourth argument, and any other KBN opens nothing.
            Select Case dgvSokinDetail.Rows(dgvSokinDetail.CurrentRow.Index).Cells("colSAKUSEI_MOTO_KBN").Value
                Case "0"
                    REM 合計行の場合はオーナーコードを連携
                    _frmJishashiharaiEnt = New frmJishashiharaiEnt(Me, 1, -1, 200,
                                        dgvSokinDetail.Rows(dgvSokinDetail.CurrentRow.Index).Cells("colOWNER_ID_DETAIL").Value,
                                        Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                    _frmJishashiharaiEnt.Owner = Me
                    _frmJishashiharaiEnt.Show()
                    Enabled = False
                ' The contract ID and sequence come from dgvKeiyakuSokin's current row, so that
                ' grid needs a current row. Unused arguments are Nothing here rather than empty
                ' strings.
                Case "1", "2"
                    REM 明細行の場合はオーナーコードを連携
                    REM 請求書から
                    _frmJishashiharaiEnt = New frmJishashiharaiEnt(Me, 1, -1, 200,
                                        dgvSokinDetail.Rows(dgvSokinDetail.CurrentRow.Index).Cells("colOWNER_ID_DETAIL").Value, Nothing,
                                        dgvSokinDetail.Rows(dgvSokinDetail.CurrentRow.Index).Cells("colBUKKEN_ID").Value,
                                        dgvSokinDetail.Rows(dgvSokinDetail.CurrentRow.Index).Cells("colROOM_ID").Value, Nothing,
                                        Convert.ToString(dgvKeiyakuSokin.Rows(dgvKeiyakuSokin.CurrentRow.Index).Cells("colKEIYAKU_ID_KY").Value),
                                        Convert.ToString(dgvKeiyakuSokin.Rows(dgvKeiyakuSokin.CurrentRow.Index).Cells("colKY_SEQ_KY").Value))
                    _frmJishashiharaiEnt.Owner = Me
                    _frmJishashiharaiEnt.Show()
                    Enabled = False
                ' Payment-sourced rows pass SAKUSEI_MOTO_ID in place of -1 and leave every key
                ' argument as Nothing.
                Case "3"
                    REM 支払データから
                    REM 明細行の場合はIDを連携
                    _frmJishashiharaiEnt = New frmJishashiharaiEnt(Me, 2, dgvSokinDetail.Rows(dgvSokinDetail.CurrentRow.Index).Cells("colSAKUSEI_MOTO_ID").Value, 200,
                                        Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                    _frmJishashiharaiEnt.Owner = Me
                    _frmJishashiharaiEnt.Show()
                    Enabled = False
            End Select
        Else
            '契約分類の場合は、オーナーコードを引数に持たせる
            If dgvKeiyakuSokin.SelectedRows.Count = 1 Then
                ' This fallback mirrors the deduction button: a single selected contract row
                ' supplies owner, property, room, contract and sequence.
                _frmJishashiharaiEnt = New frmJishashiharaiEnt(Me, 1, -1, 200, dgvKeiyakuSokin.Rows(dgvKeiyakuSokin.CurrentRow.Index).Cells("colOWNER_ID_KY").Value, Nothing,
                                    dgvKeiyakuSokin.Rows(dgvKeiyakuSokin.CurrentRow.Index).Cells("colBUKKEN_ID_KY").Value,
                                    dgvKeiyakuSokin.Rows(dgvKeiyakuSokin.CurrentRow.Index).Cells("colROOM_ID_KY").Value, Nothing,
                                    Convert.ToString(dgvKeiyakuSokin.Rows(dgvKeiyakuSokin.CurrentRow.Index).Cells("colKEIYAKU_ID_KY").Value),
                                    Convert.ToString(dgvKeiyakuSokin.Rows(dgvKeiyakuSokin.CurrentRow.Index).Cells("colKY_SEQ_KY").Value))
                _frmJishashiharaiEnt.Owner = Me
                _frmJishashiharaiEnt.Show()
                Enabled = False
            Else
                REM 未選択の場合
                _frmJishashiharaiEnt = New frmJishashiharaiEnt(Me, 1, -1, 200, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing)
                _frmJishashiharaiEnt.Owner = Me
                _frmJishashiharaiEnt.Show()
                Enabled = False
            End If
        End If

    End Sub
    ''' --- btnJishaPay_Click --- E N D ------------------------------------
#End Region

#Region "送金明細を作成する"
    ''' --- btnSokinMake_Click --- START ------------------------------------
    ''' <summary>
    ''' btnSokinMake_Click
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSokinMake_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSokinMake.Click
        'ログを作成する
        CreateCustomLog(_strDefaultFormText)

        ' GetOwner runs only when ChkSokinMakeBtn returns True. The custom log is created first,
        ' so it exists even when that check stops the action.
        If ChkSokinMakeBtn() Then
            '送金明細を作成する
            GetOwner()
        End If
    End Sub
    ''' --- btnSokinMake_Click --- E N D ------------------------------------
#End Region

End Class
