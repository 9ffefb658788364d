' Handles the remittance screen's grid edits and buttons that write to the database: ticking a
' detail row's completion box, correcting bank transfer fees, and confirming or unconfirming a
' remittance. Each writing handler follows the same order: test a precondition, open the shared
' connection Con with ConnectionSet, begin a transaction, take table locks, call the update
' functions on one shared SqlCommand, then commit or roll back, and close the connection in
' Finally. UpdSokinm and UpdFurikomiFee report failure by returning False rather than throwing, so
' the caller decides on rollback. The rows acted on come from the current rows of dgvOwnerSokin
' and dgvSokinDetail, and from the colCHANGE flags in dgvKouzaSokin that its CellValueChanged
' handler keeps.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports System.Text
Imports log4net

Partial Public Class frmSokinShuturyoku
    Inherits System.Windows.Forms.Form

    '画面タイトル設定用（左上に表示する）

    Private Sub DgvSokinDetail_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvSokinDetail.CellMouseUp
        '-----------------------------------------------
        '各種宣言
        '-----------------------------------------------
        Dim OpeCom As New CommonMsg
        Dim CommDate As New Common
        Dim Trn As SqlTransaction
        Dim Param As DataTable
        Dim Logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim strResult, strTimeOutSet As String
        Dim dtmJobDateTime As DateTime = CommDate.GetDateTime
        Dim flgResult As Boolean
        Dim strSQL As String
        Dim strLogTitle As String = "送金完了チェック"

        '-----------------------------------------------
        'カスタムトレースログ出力
        '-----------------------------------------------
        CreateCustomLog(_strDefaultFormText)

        ' strResult starts as the failure text and is replaced only after a commit. Every path
        ' that leaves without committing therefore writes the failure text to the operation log in
        ' Finally, including clicks outside column 5 and exceptions.
        strResult = "異常終了：" & strLogTitle & "処理"

        Try
            ' The start entry is written on every mouse-up in the grid, before the column test. A
            ' click on any other column therefore also leaves a start entry and a failure entry in
            ' the operation log.
            FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, strLogTitle & "処理開始"))
            'セル値が変更された際の処理
            If dgvSokinDetail.CurrentCellAddress.X = 5 AndAlso e.ColumnIndex = 5 Then
                ' The handler flips the check box itself on mouse-up, so the cell shows the new
                ' state before any database work. The rollback path and the refused-precondition
                ' path both flip it back with Not CBool.
                If CBool(dgvSokinDetail.Item(e.ColumnIndex, e.RowIndex).Value) Then
                    dgvSokinDetail.Item(e.ColumnIndex, e.RowIndex).Value = False
                Else
                    dgvSokinDetail.Item(e.ColumnIndex, e.RowIndex).Value = True
                End If
                ' This True is overwritten at once by ChkSokinResult. It returns False when the
                ' selected owner and date already have a finished row (SOKIN_END_FLG 9) in
                ' T_SOKIN_RESULT, or when its query throws.
                flgResult = True

                '前提条件チェック
                '送金結果テーブル（T_SOKIN_RESULT）に対象の送金実績が存在する場合エラー
                flgResult = ChkSokinResult(CDate(dgvOwnerSokin.Rows(dgvOwnerSokin.CurrentRow.Index).Cells("colSOKIN_DATE").Value),
                                           CInt(dgvOwnerSokin.Rows(dgvOwnerSokin.CurrentRow.Index).Cells("colOWNER_ID_OWNER").Value))

                '-----------------------------------------------
                'DBコネクション設定
                '-----------------------------------------------
                If Not ConnectionSet(Nothing) Then Throw New ApplicationException("DB接続エラー")

                '-----------------------------------------------
                '各種DBタイムアウト設定取得
                '-----------------------------------------------
                strTimeOutSet = GetDBCommandTimeOutSet()

                '-----------------------------------------------
                '各種DBトランザクション設定
                '-----------------------------------------------
                Using command As New SqlCommand
                    Trn = Con.BeginTransaction
                    ' The command carries both the connection and the transaction. SqlClient
                    ' refuses to run a command on a connection with a pending local transaction
                    ' unless the command's Transaction is set.
                    command.Connection = Con
                    command.Transaction = Trn

                    'Update送金情報
                    Param = CreateParamDataTable()
                    '-----------------------------------------------
                    'DB更新処理（送金情報の更新（T_SOKINM））
                    '-----------------------------------------------
                    If flgResult Then
                        '-----------------------------------------------
                        'テーブルロック
                        '-----------------------------------------------
                        strSQL = "SET LOCK_TIMEOUT 0"
                        ' LOCK_TIMEOUT 0 makes any lock request that cannot be granted at once
                        ' fail immediately instead of waiting. The table lock below therefore
                        ' either succeeds at once or errors when another session holds a
                        ' conflicting lock.
                        flgResult = ExecSqlCommand(command, strSQL, Param, CStr(0))

                        ' TABLOCK with HOLDLOCK takes a shared lock on the whole table and keeps
                        ' it until the transaction ends. Other sessions cannot change T_SOKINM
                        ' until Commit or Rollback. The rows read here are discarded.
                        strSQL = "SELECT * FROM " & "T_SOKINM" & " WITH(TABLOCK, HOLDLOCK)"
                        GetDataTable(command, strSQL, Param)

                        Logger.Info(mdlCommandTextWithParameters)
                        '-----------------------------------------------
                        '送金情報更新
                        '-----------------------------------------------
                        flgResult = UpdSokinm(command,
                                          dtmJobDateTime,
                                          strTimeOutSet)
                        ' The commit depends only on UpdSokinm's result, which reflects whether
                        ' its single UPDATE ran.
                        If flgResult Then
                            Trn.Commit()
                            strResult = "正常終了：" & strLogTitle & "処理終了"

                            OpeCom.DispMsg("I0002", _strDefaultFormText, strLogTitle, "", "", "", "")
                            Logger.Info(OpeCom.GetMsg("I0002", strLogTitle, "", "", "", ""))
                        Else
                            Trn.Rollback()
                            OpeCom.DispMsg("E0028", _strDefaultFormText, strLogTitle, "", "", "", "")
                            Logger.Error(OpeCom.GetMsg("E0028", strLogTitle, "", "", "", ""))
                            ' The box is flipped back so the grid again matches the SOKIN_OPE_FLG
                            ' value still stored after the rollback.
                            dgvSokinDetail.Item(e.ColumnIndex, e.RowIndex).Value = Not CBool(dgvSokinDetail.Item(e.ColumnIndex, e.RowIndex).Value)
                            Exit Sub
                        End If
                    Else
                        ' Reached when ChkSokinResult returned False. The message refuses the
                        ' completion change because the remittance already has a finished result,
                        ' and the box is restored below.
                        OpeCom.DispMsg("E0034", _strDefaultFormText, "選択された行", "送金実績情報に存在するため送金完了チェック", "", "", "")
                        dgvSokinDetail.Item(e.ColumnIndex, e.RowIndex).Value = Not CBool(dgvSokinDetail.Item(e.ColumnIndex, e.RowIndex).Value)
                        Exit Sub
                    End If
                End Using
                ' CommitEdit is reached only after a successful database commit, because both
                ' failure paths leave with Exit Sub before it.
                dgvSokinDetail.CommitEdit(DataGridViewDataErrorContexts.Commit)
            End If

        Catch ex As Exception
            OpeCom.DispMsg("E0028", _strDefaultFormText, strLogTitle, "", "", "", "")
            Logger.Error(ex.Message)
        Finally
            ' Finally runs on every exit, including the Exit Sub paths inside the Try. The end
            ' entry and ConnectionClose therefore happen even when no connection was opened.
            FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, strResult))
            ConnectionClose()
        End Try
    End Sub

    ''' <summary>
    ''' 送金結果チェック処理
    ''' </summary>
    ''' <param name="SokinTaishoDate"></param>
    ''' <param name="OwnerId"></param>
    ''' <returns></returns>
    Private Function ChkSokinResult(SokinTaishoDate As Date, OwnerId As Integer)
        '-----------------------------------------------
        'ログ設定
        '-----------------------------------------------
        Dim Logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim strSQL As New StringBuilder
        Dim Param As DataTable
        Dim dt As DataTable

        Try
            strSQL.Append("SELECT * FROM T_SOKIN_RESULT ")
            ' Only result rows whose SOKIN_END_FLG is 9 block the change; rows with any other flag
            ' value let it through. The date and owner are passed as parameters, while the 9 is
            ' written into the SQL text.
            strSQL.Append("WHERE SOKIN_TAISHO_DATE = @SOKIN_TAISHO_DATE AND OWNER_ID = @OWNER_ID AND SOKIN_END_FLG = " & 9)

            Param = CreateParamDataTable()
            AddParamDataTable(Param, "@SOKIN_TAISHO_DATE", SqlDbType.Date, SokinTaishoDate)
            AddParamDataTable(Param, "@OWNER_ID", SqlDbType.Int, OwnerId)

            ' The two-argument GetDataTable is used here, without the caller's SqlCommand. The
            ' caller runs this check before ConnectionSet.
            dt = GetDataTable(strSQL.ToString, Param)

            Logger.Info(mdlCommandTextWithParameters)
            ' Returns True only when no such row exists. For example, one finished row for the
            ' owner and date gives a Count of 1, so the function returns False and the box change
            ' is refused.
            If dt.Rows.Count > 0 Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Logger.Error(ex.StackTrace)
            ' An exception also yields False, which the caller treats exactly like an existing
            ' finished result and answers with the same refusal message.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 送金実績更新処理
    ''' </summary>
    ''' <param name="command">共通トランザクション</param>
    ''' <param name="createdate">登録・更新日時用共通システム時刻</param>
    ''' <returns></returns>
    Private Function UpdSokinm(ByVal command As SqlCommand, ByVal createdate As DateTime, ByVal timeoutstr As String) As Boolean
        '-----------------------------------------------
        'ログ設定
        '-----------------------------------------------
        Dim Logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim strSQL As New StringBuilder
        Dim Param As DataTable

        Try
            strSQL.Clear()
            'Insert、Updateコマンド
            strSQL.Append("UPDATE T_SOKINM SET ")
            strSQL.Append("SOKIN_OPE_FLG = @SOKIN_OPE_FLG, ")
            strSQL.Append("UPDATEID = @UPDATEID, ")
            strSQL.Append("UPDATETIME = @UPDATETIME ")
            strSQL.Append("WHERE SOKIN_MEISAI_ID = @SOKIN_MEISAI_ID ")

            'パラメータ作成
            Param = CreateParamDataTable()
            ' IIf maps a True colSOKIN_END value to 1 and any other value to 0 for SOKIN_OPE_FLG.
            ' Both this value and the key come from dgvSokinDetail's current row, not from the
            ' event's row.
            AddParamDataTable(Param, "@SOKIN_OPE_FLG", SqlDbType.SmallInt, IIf(dgvSokinDetail.Rows(dgvSokinDetail.CurrentRow.Index).Cells("colSOKIN_END").Value, 1, 0))
            ' The UPDATE is keyed only by SOKIN_MEISAI_ID, so at most the one detail record
            ' matching the grid row is changed.
            AddParamDataTable(Param, "@SOKIN_MEISAI_ID", SqlDbType.Int, dgvSokinDetail.Rows(dgvSokinDetail.CurrentRow.Index).Cells("colSOKIN_MEISAI_ID_DETAIL").Value)
            AddParamDataTable(Param, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            ' createdate is the single job time taken once by the caller, so all rows written in
            ' one click share the same UPDATETIME.
            AddParamDataTable(Param, "@UPDATETIME", SqlDbType.DateTime2, createdate)

            'コマンド実行
            If Not ExecSqlCommand(command, strSQL.ToString, Param, timeoutstr) Then
                Logger.Info(mdlCommandTextWithParameters)
                Return False
            Else
                Logger.Info(mdlCommandTextWithParameters)
                Return True
            End If
        Catch ex As Exception
            Logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    Private Sub dgvKouzaSokin_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKouzaSokin.CellValueChanged
        ' flgFirst gates the whole handler, so value changes raised while it is False are ignored.
        If flgFirst Then
            ' Only the current row is examined, not e.RowIndex. A non-numeric entry falls through
            ' and leaves colCHANGE and the button as they were.
            If IsNumeric(dgvKouzaSokin.Rows(dgvKouzaSokin.CurrentRow.Index).Cells("colFURIKOMI_FEE_KOUZA").Value) Then
                If Not String.IsNullOrWhiteSpace(CStr(dgvKouzaSokin.Rows(dgvKouzaSokin.CurrentRow.Index).Cells("colFURIKOMI_FEE_KOUZA").Value)) Then
                    ' A row counts as changed when the formatted entry differs from colFEE. Typing
                    ' back the fee that colFEE holds sets colCHANGE to 0; any other number sets it
                    ' to 1. The button state follows only the row just edited.
                    If NumberFormat(CStr(dgvKouzaSokin.Rows(dgvKouzaSokin.CurrentRow.Index).Cells("colFURIKOMI_FEE_KOUZA").Value)) = dgvKouzaSokin.Rows(dgvKouzaSokin.CurrentRow.Index).Cells("colFEE").Value Then
                        If Not Equals(dgvKouzaSokin.Rows(dgvKouzaSokin.CurrentRow.Index).Cells("colCHANGE").Value, 0) Then dgvKouzaSokin.Rows(dgvKouzaSokin.CurrentRow.Index).Cells("colCHANGE").Value = 0
                        btnFeeUpd.Enabled = False
                    Else
                        If Not Equals(dgvKouzaSokin.Rows(dgvKouzaSokin.CurrentRow.Index).Cells("colCHANGE").Value, 1) Then dgvKouzaSokin.Rows(dgvKouzaSokin.CurrentRow.Index).Cells("colCHANGE").Value = 1
                        btnFeeUpd.Enabled = True
                    End If
                    ' Each cell is set only when its value differs: Mono raises CellValueChanged on every set (Windows only on a
                    ' change), so setting the same value again re-entered this handler without end.
                    If Not Equals(dgvKouzaSokin.Rows(dgvKouzaSokin.CurrentRow.Index).Cells("colFURIKOMI_FEE_KOUZA").Value, NumberFormat(CStr(dgvKouzaSokin.Rows(dgvKouzaSokin.CurrentRow.Index).Cells("colFURIKOMI_FEE_KOUZA").Value))) Then dgvKouzaSokin.Rows(dgvKouzaSokin.CurrentRow.Index).Cells("colFURIKOMI_FEE_KOUZA").Value = NumberFormat(CStr(dgvKouzaSokin.Rows(dgvKouzaSokin.CurrentRow.Index).Cells("colFURIKOMI_FEE_KOUZA").Value))
                Else
                    ' An entry that passes IsNumeric but is blank as text counts as unchanged:
                    ' colCHANGE goes to 0 and the button is disabled.
                    If Not Equals(dgvKouzaSokin.Rows(dgvKouzaSokin.CurrentRow.Index).Cells("colCHANGE").Value, 0) Then dgvKouzaSokin.Rows(dgvKouzaSokin.CurrentRow.Index).Cells("colCHANGE").Value = 0
                    btnFeeUpd.Enabled = False
                End If
            End If
        End If
    End Sub

    Private Sub btnFeeUpd_Click(sender As Object, e As EventArgs) Handles btnFeeUpd.Click
        '-----------------------------------------------
        '各種宣言
        '-----------------------------------------------
        Dim OpeCom As New CommonMsg
        Dim CommDate As New Common
        Dim Trn As SqlTransaction
        Dim Param As DataTable
        Dim Logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim strResult, strTimeOutSet As String
        Dim dtmJobDateTime As DateTime = CommDate.GetDateTime
        Dim flgResult As Boolean
        Dim strLogTitle As String = "手数料の修正"
        Dim strSQL As String

        '-----------------------------------------------
        'カスタムトレースログ出力
        '-----------------------------------------------
        CreateCustomLog(_strDefaultFormText)

        strResult = "異常終了：" & strLogTitle & "処理"

        Try

            'Update送金情報
            If OpeCom.DispMsg("Q0003", _strDefaultFormText, strLogTitle + "を", "", "", "", "") = MsgBoxResult.No Then
                ' Exit Sub inside the Try still runs Finally. Declining the question therefore
                ' writes the failure text to the operation log and calls ConnectionClose, although
                ' no connection was opened.
                Exit Sub
            End If

            '選択されていない場合警告
            FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, strLogTitle & "処理開始"))

            flgResult = False
            For Each craRow As DataGridViewRow In dgvKouzaSokin.Rows
                ' A row counts as changed only when its colCHANGE cell holds 1, as set by
                ' dgvKouzaSokin_CellValueChanged. UpdFurikomiFee uses the same test, so the two
                ' must stay the same or the check and the update will pick different rows.
                If CBool(craRow.Cells("colCHANGE").Value) Then
                    flgResult = True
                    Exit For
                End If
            Next

            ' With no flagged row, W0101 is shown and nothing is written.
            If Not flgResult Then
                OpeCom.DispMsg("W0101", _strDefaultFormText, "", "", "", "", "")
                Exit Sub

            End If

            ' This True is replaced by CheckSokinFlg, which receives the grid and the names of its
            ' date, owner and account-sequence columns. A False result skips the update and shows
            ' E0034 below.
            flgResult = True
            '前提条件チェック
            flgResult = CheckSokinFlg(dgvKouzaSokin, "colSOKIN_TAISHO_DATE",
                                          "colOWNER_ID_KOUZA",
                                          "colSOKINSAKI_KOUZA_SEQ")

            '-----------------------------------------------
            'DBコネクション設定
            '-----------------------------------------------
            If Not ConnectionSet(Nothing) Then Throw New ApplicationException("DB接続エラー")

            '-----------------------------------------------
            '各種DBタイムアウト設定取得
            '-----------------------------------------------
            strTimeOutSet = GetDBCommandTimeOutSet()

            '-----------------------------------------------
            '各種DBトランザクション設定
            '-----------------------------------------------
            Using Command As New SqlCommand
                Trn = Con.BeginTransaction
                Command.Connection = Con
                Command.Transaction = Trn

                Param = CreateParamDataTable()
                '-----------------------------------------------
                'DB更新処理（送金結果の更新（T_SOKIN_RESULT））
                '-----------------------------------------------
                If flgResult Then
                    '-----------------------------------------------
                    'テーブルロック
                    '-----------------------------------------------
                    strSQL = "SET LOCK_TIMEOUT 0"
                    flgResult = ExecSqlCommand(Command, strSQL, Param, CStr(0))

                    ' The shared table lock is taken on T_SOKIN_RESULT, the table UpdFurikomiFee
                    ' changes, and is held until Commit or Rollback. Because of LOCK_TIMEOUT 0, a
                    ' busy table makes this SELECT fail at once.
                    strSQL = "SELECT * FROM " & "T_SOKIN_RESULT" & " WITH(TABLOCK, HOLDLOCK)"
                    GetDataTable(Command, strSQL, Param)

                    Logger.Info(mdlCommandTextWithParameters)
                    '-----------------------------------------------
                    '送金情報更新
                    '-----------------------------------------------
                    flgResult = UpdFurikomiFee(Command,
                                          dtmJobDateTime,
                                          strTimeOutSet)

                    If flgResult Then
                        Trn.Commit()
                        strResult = "正常終了：" & strLogTitle & "が終了"

                        ' GetOwner is called only after Commit, so whatever it reads already
                        ' includes the new fees.
                        GetOwner()
                        dgvKouzaSokin.Focus()
                        ' Every flagged change has been committed, so the button is disabled
                        ' until another fee edit re-enables it.
                        btnFeeUpd.Enabled = False
                        OpeCom.DispMsg("I0002", _strDefaultFormText, strLogTitle, "", "", "", "")
                        Logger.Info(OpeCom.GetMsg("I0002", strLogTitle, "", "", "", ""))
                    Else
                        ' On rollback the colCHANGE flags and the button are left as they were, so
                        ' the same edits can be sent again.
                        Trn.Rollback()
                        OpeCom.DispMsg("E0028", _strDefaultFormText, strLogTitle, "", "", "", "")
                        Logger.Error(OpeCom.GetMsg("E0028", strLogTitle, "", "", "", ""))
                    End If
                Else
                    ' Reached when CheckSokinFlg returned False. No update is attempted, and the
                    ' message says fees cannot be corrected while the result data is confirmed.
                    OpeCom.DispMsg("E0034", _strDefaultFormText, "送金実績情報の対象データが確定状態の場合", strLogTitle + "は", "", "", "")
                End If
            End Using

        Catch ex As Exception
            OpeCom.DispMsg("E0028", _strDefaultFormText, strLogTitle, "", "", "", "")
            Logger.Error(ex.Message)
        Finally
            FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, strResult))
            ConnectionClose()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the edited fee for every changed row in one transaction, keyed by target date, owner
    ''' and account sequence.
    ''' </summary>
    Private Function UpdFurikomiFee(ByVal command As SqlCommand, ByVal createdate As DateTime, ByVal timeoutstr As String) As Boolean
        '-----------------------------------------------
        'ログ設定
        '-----------------------------------------------
        Dim Logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim strSQL As New StringBuilder
        Dim Param As DataTable

        Try
            strSQL.Clear()
            'Insert、Updateコマンド
            strSQL.Append("UPDATE T_SOKIN_RESULT SET ")
            strSQL.Append("FURIKOMI_FEE = @FURIKOMI_FEE, ")
            ' FURIKOMI_GAKU is recomputed in SQL from the stored SOKIN_GAKU, so it moves with the
            ' new fee. For example, a SOKIN_GAKU of 100000 with a fee of 440 gives a FURIKOMI_GAKU
            ' of 99560.
            strSQL.Append("FURIKOMI_GAKU = SOKIN_GAKU - @FURIKOMI_FEE, ")
            strSQL.Append("UPDATEID = @UPDATEID, ")
            strSQL.Append("UPDATETIME = @UPDATETIME ")
            strSQL.Append("WHERE SOKIN_TAISHO_DATE = @SOKIN_TAISHO_DATE ")
            strSQL.Append("AND OWNER_ID = @OWNER_ID ")
            strSQL.Append("AND SOKINSAKI_KOUZA_SEQ = @SOKINSAKI_KOUZA_SEQ ")

            For intRow As Integer = 0 To dgvKouzaSokin.Rows.Count - 1
                ' Only rows whose colCHANGE cell holds 1 are written. Any failure returns
                ' False at once, and the caller rolls back, so no fee change from this click is
                ' kept.
                If CBool(dgvKouzaSokin.Rows(intRow).Cells("colCHANGE").Value) Then
                    'パラメータ作成
                    Param = CreateParamDataTable()
                    AddParamDataTable(Param, "@FURIKOMI_FEE", SqlDbType.Decimal, dgvKouzaSokin.Rows(intRow).Cells("colFURIKOMI_FEE_KOUZA").Value)
                    ' The target date is parsed and sent as VarChar text in yyyy/MM/dd form, so
                    ' matching SOKIN_TAISHO_DATE relies on SQL Server converting that string. A
                    ' cell Date.Parse cannot read throws, and the function returns False.
                    AddParamDataTable(Param, "@SOKIN_TAISHO_DATE", SqlDbType.VarChar, Format(Date.Parse(dgvKouzaSokin.Rows(intRow).Cells("colSOKIN_TAISHO_DATE").Value), "yyyy/MM/dd"))
                    AddParamDataTable(Param, "@OWNER_ID", SqlDbType.Int, dgvKouzaSokin.Rows(intRow).Cells("colOWNER_ID_KOUZA").Value)
                    AddParamDataTable(Param, "@SOKINSAKI_KOUZA_SEQ", SqlDbType.SmallInt, dgvKouzaSokin.Rows(intRow).Cells("colSOKINSAKI_KOUZA_SEQ").Value)
                    AddParamDataTable(Param, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(Param, "@UPDATETIME", SqlDbType.DateTime2, createdate)

                    'コマンド実行
                    If Not ExecSqlCommand(command, strSQL.ToString, Param, timeoutstr) Then
                        Logger.Info(mdlCommandTextWithParameters)
                        Return False
                    End If
                End If
            Next
            ' Only the last executed statement is logged here. A grid with no flagged rows returns
            ' True without writing anything.
            Logger.Info(mdlCommandTextWithParameters)
            Return True
        Catch ex As Exception
            Logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    Private Sub btnSokinKakutei_Click(sender As Object, e As EventArgs) Handles btnSokinKakutei.Click
        '-----------------------------------------------
        '各種宣言
        '-----------------------------------------------
        Dim OpeCom As New CommonMsg
        Dim CommDate As New Common
        Dim Trn As SqlTransaction
        Dim Param As DataTable
        Dim Logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim strResult, strTimeOutSet As String
        Dim dtmJobDateTime As DateTime = CommDate.GetDateTime
        Dim flgResult As Boolean
        Dim strSQL As String
        ' The button text picks the mode. "送金を確定する" means confirming, which later passes status 9;
        ' any other text means unconfirming, which passes 2. The same test is repeated at each
        ' update call.
        Dim strLogTitle As String = IIf(btnSokinKakutei.Text = "送金を確定する", "送金確定", "送金未確定")
        Dim SokinCreateDate As List(Of Integer)
        '-----------------------------------------------
        'カスタムトレースログ出力
        '-----------------------------------------------
        CreateCustomLog(_strDefaultFormText)

        strResult = "異常終了：" & strLogTitle & "処理"

        ' This question and its Exit Sub come before the Try. Declining therefore writes no end
        ' entry to the operation log, and ConnectionClose is not called.
        If OpeCom.DispMsg("Q0003", _strDefaultFormText, strLogTitle + "を", "", "", "", "") = MsgBoxResult.No Then
            Exit Sub
        End If

        FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, strLogTitle & "処理開始"))
        flgResult = True

        '前提条件チェック
        If btnSokinKakutei.Text = "送金を確定する" Then
            ' Only confirming runs CheckSokinStatus. Unconfirming skips the check and always goes
            ' on to the updates.
            flgResult = CheckSokinStatus()
        End If

        Try
        '-----------------------------------------------
        'DBコネクション設定
        '-----------------------------------------------
        If Not ConnectionSet(Nothing) Then Throw New ApplicationException("DB接続エラー")

        '-----------------------------------------------
        '各種DBタイムアウト設定取得
        '-----------------------------------------------
        strTimeOutSet = GetDBCommandTimeOutSet()

        '-----------------------------------------------
        '各種DBトランザクション設定
        '-----------------------------------------------
        Trn = Con.BeginTransaction
        ' The transaction is begun inside the Try; the Catch rolls it back once it has begun.
            Using command As New SqlCommand
                command.Connection = Con
                command.Transaction = Trn

                ' When CheckSokinStatus failed, the connection and transaction are already open
                ' but nothing inside the If below runs. The E0145 message it showed is the only
                ' feedback.
                Param = CreateParamDataTable()
                '-----------------------------------------------
                'DB更新処理（送金情報、送金結果の更新（T_SOKINM、T_SOKIN_RESULT））
                '-----------------------------------------------
                If flgResult Then
                    '-----------------------------------------------
                    'テーブルロック
                    '-----------------------------------------------
                    strSQL = "SET LOCK_TIMEOUT 0"
                    ' Both tables changed below are locked for the rest of the transaction,
                    ' T_SOKINM first and then T_SOKIN_RESULT. Because of LOCK_TIMEOUT 0, a table
                    ' held by another session makes its SELECT fail at once.
                    flgResult = ExecSqlCommand(command, strSQL, Param, CStr(0))

                    strSQL = "SELECT * FROM " & "T_SOKINM" & " WITH(TABLOCK, HOLDLOCK)"
                    GetDataTable(command, strSQL, Param)

                    Logger.Info(mdlCommandTextWithParameters)
                    Logger.Info(mdlCommandTextWithParameters)
                    strSQL = "SELECT * FROM " & "T_SOKIN_RESULT" & " WITH(TABLOCK, HOLDLOCK)"
                    GetDataTable(command, strSQL, Param)

                    Logger.Info(mdlCommandTextWithParameters)
                    '-----------------------------------------------
                    '送金情報更新
                    '-----------------------------------------------
                    flgResult = UpdSokinm(command,
                                      dtmJobDateTime,
                                      strTimeOutSet,
                                          IIf(btnSokinKakutei.Text = "送金を確定する", 9, 2))

                    '-----------------------------------------------
                    '送金結果更新
                    '-----------------------------------------------
                    If flgResult Then
                        ' Runs only when UpdSokinm succeeded, and passes the same 9 or 2 status
                        ' value.
                        flgResult = UpdSokinResult(command,
                                          dtmJobDateTime,
                                          strTimeOutSet,
                                          IIf(btnSokinKakutei.Text = "送金を確定する", 9, 2))
                    End If


                    ' GetSokinm runs on the transaction's command whatever flgResult is, and
                    ' returns the integers looped over below. An empty list leaves flgResult as it
                    ' was.
                    SokinCreateDate = GetSokinm(command)

                    '-----------------------------------------------
                    '送金詳細情報更新（条件がある場合）
                    '-----------------------------------------------
                    If flgResult Then
                        ' UpdateBaseCondition is called once per value with the same status. The
                        ' first failure stops the loop, and the rollback below then drops every
                        ' change made in this click.
                        For Each SokinCreateDateRow In SokinCreateDate
                            '-----------------------------------------------
                            '送金結果条件がある場合の送金結果明細更新
                            '-----------------------------------------------
                            flgResult = UpdateBaseCondition(command,
                                                        dtmJobDateTime,
                                                        strTimeOutSet,
                                                        SokinCreateDateRow,
                                                        IIf(btnSokinKakutei.Text = "送金を確定する", 9, 2))
                            If Not flgResult Then
                                Exit For
                            End If
                        Next
                    End If

                    'コミットの判断
                    If flgResult Then
                        ' One Commit covers the T_SOKINM, T_SOKIN_RESULT and condition updates
                        ' together, so they are kept or dropped as a unit.
                        Trn.Commit()
                        strResult = "正常終了：" & strLogTitle & "処理終了"

                        GetOwner()

                        ' After GetOwner, dgvOwnerSokin_Sorted is invoked directly, passing this
                        ' click's sender and EventArgs.
                        dgvOwnerSokin_Sorted(sender, e)

                        OpeCom.DispMsg("I0002", _strDefaultFormText, strLogTitle, "", "", "", "")
                        Logger.Info(OpeCom.GetMsg("I0002", strLogTitle, "", "", "", ""))
                    Else
                        Trn.Rollback()
                        OpeCom.DispMsg("E0028", _strDefaultFormText, strLogTitle, "", "", "", "")
                        Logger.Error(OpeCom.GetMsg("E0028", strLogTitle, "", "", "", ""))
                    End If
                End If
            End Using
        Catch ex As Exception
            ' SqlTransaction.Connection becomes Nothing once the transaction is committed or
            ' rolled back, so this test avoids a second Rollback. Trn is still Nothing when the
            ' exception came before BeginTransaction.
            If Trn IsNot Nothing AndAlso Trn.Connection IsNot Nothing Then Trn.Rollback()
            OpeCom.DispMsg("E0028", _strDefaultFormText, strLogTitle, "", "", "", "")
            Logger.Error(ex.Message)
        Finally
            FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, strResult))
            ConnectionClose()
        End Try
    End Sub

    ''' <summary>
    ''' チェック(送金ステータスチェック)
    ''' </summary>
    ''' <returns></returns>
    Private Function CheckSokinStatus() As Boolean
        '-----------------------------------------------
        'ログ設定
        '-----------------------------------------------
        Dim Logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim strSQL As New StringBuilder
        Dim dt As DataTable
        Dim Param As DataTable
        Dim strMsg As CommonMsg

        strMsg = New CommonMsg()

        Try
            strSQL.Append("SELECT COUNT(SOKIN_TAISHO_DATE) AS KENSU ")
            strSQL.Append("FROM T_SOKIN_STATUS a ")
            ' Status rows are joined to the rule for the same property and room whose business
            ' period covers the target month. Only year and month are compared, so a rule starting
            ' mid-month still covers a target date on the first of that month. A null
            ' GYOMU_KIKAN_TO leaves the period open-ended.
            strSQL.Append("INNER JOIN T_SOKIN_RULE b ON a.BUKKEN_ID = b.BUKKEN_ID AND a.ROOM_ID = b.ROOM_ID AND FORMAT(GYOMU_KIKAN_FROM,'yyyyMM') <= FORMAT(SOKIN_TAISHO_DATE,'yyyyMM') ")
            strSQL.Append(" AND (GYOMU_KIKAN_TO IS NULL OR FORMAT(GYOMU_KIKAN_TO,'yyyyMM') >= FORMAT(SOKIN_TAISHO_DATE,'yyyyMM')) ")
            strSQL.Append("WHERE SOKIN_TAISHO_DATE = @SOKIN_TAISHO_DATE ")
            strSQL.Append("AND SOKINSAKI_ID = @SOKINSAKI_ID ")
            ' Counts status rows still at SOKIN_STATUS 0 for the selected owner and target date;
            ' any such row blocks confirmation.
            strSQL.Append("AND SOKIN_STATUS = 0 ")

            Param = CreateParamDataTable()
            ' Date and owner come from dgvOwnerSokin's current row. The date is parsed and resent
            ' as yyyy/MM/dd text, as in UpdFurikomiFee.
            AddParamDataTable(Param, "@SOKIN_TAISHO_DATE", SqlDbType.VarChar, Format(Date.Parse(dgvOwnerSokin.Rows(dgvOwnerSokin.CurrentRow.Index).Cells("colSOKIN_DATE").Value), "yyyy/MM/dd"))
            AddParamDataTable(Param, "@SOKINSAKI_ID", SqlDbType.Int, dgvOwnerSokin.Rows(dgvOwnerSokin.CurrentRow.Index).Cells("colOWNER_ID_OWNER").Value)

            dt = GetDataTable(strSQL.ToString, Param)

            Logger.Info(mdlCommandTextWithParameters)
            '「T_SOKIN_STATUS」に対象データが存在する場合
            If dt.Rows(0)("KENSU") > 0 Then
                strMsg.DispMsg("E0145", _strDefaultFormText, "", "", "", "", "")
                Return False
            End If
            Return True
        Catch ex As Exception
            Logger.Error(ex.StackTrace)
            ' An exception returns False without a message. The caller then skips every update and
            ' shows nothing further.
            Return False
        End Try
    End Function

End Class
