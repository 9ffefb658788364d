' Saves edits to the M_KYS record keyed by txtKYS_ID, and marks it deleted, together with its
' account and matching-name child tables, each operation inside one SQL Server transaction.
' UpdateSQL and DeleteSQL open the connection and start a transaction, then lock and version-check
' the M_KYS row through LockKYS. They then run the per-table steps in a fixed order on one shared
' SqlCommand, committing only if every step returned True and rolling back otherwise. Each step
' builds its SQL text, fills a parameter DataTable from form controls through the
' AddParamDataTable helpers, and passes both to ExecSqlCommand, logging
' mdlCommandTextWithParameters afterwards. Form-level flags decide which child tables an update
' rewrites, and they are reset with the dirty flag after a successful commit.
Option Explicit On

Imports System.Data.SqlClient

Imports log4net

Partial Public Class frmKYSEnt
    Inherits Form

#Region "メソッド"
    '--------------------------------------------------------------------------------
    '　機能：DataTable生成・データ取得(KYS口座)
    '　引数：DataTable, 更新日時
    '　戻値：True - 正常終了、False - 異常終了
    '--------------------------------------------------------------------------------
    Private Function AddParamDataTable_KYSKouzaF(ByRef dt As DataTable, ByVal createDate As DateTime) As Boolean

        ' Builds the parameters for the first account row: KYS_KOUZA_KBN is fixed at 1, and every
        ' other value comes from the controls ending in _F. The Catch only rethrows, so this
        ' function either returns True or passes the exception up to UpdKYSKouza, whose own Catch
        ' shows the message and returns False.
        Try
            Call AddParamDataTable(dt, "@KYS_ID", SqlDbType.Int, txtKYS_ID.Text)                        '契約者ID
            Call AddParamDataTable(dt, "@KYS_KOUZA_KBN", SqlDbType.SmallInt, 1)                         '口座フラグ
            Call AddParamDataTable(dt, "@BANK_CD", SqlDbType.SmallInt, txtBANK_CD_F.Text)               '金融機関コード
            Call AddParamDataTable(dt, "@BRANCH_CD", SqlDbType.SmallInt, txtBRANCH_CD_F.Text)           '支店コード
            ' When the combo's selected value is blank, an empty string is passed; otherwise the
            ' "id" column of the selected item is used. IIf evaluates both of its arguments before
            ' choosing, so SelectedItem("id") is read even when the value is blank.
            Call AddParamDataTable(dt, "@KOUZA_KIND", SqlDbType.SmallInt,
                                   IIf(String.IsNullOrWhiteSpace(cmbKouzaKIND_F.SelectedValue.ToString), "", cmbKouzaKIND_F.SelectedItem("id"))) '口座種別
            Call AddParamDataTable(dt, "@KOUZA_NO", SqlDbType.Int, txtKOUZA_NO_F.Text)                  '契約者口座番号
            Call AddParamDataTable(dt, "@YUCHO_KIGO1", SqlDbType.VarChar, txtYUCHO_KIGO1_F.Text)        '記号1
            Call AddParamDataTable(dt, "@YUCHO_KIGO2", SqlDbType.VarChar, txtYUCHO_KIGO2_F.Text)        '記号2
            Call AddParamDataTable(dt, "@YUCHO_BANGO", SqlDbType.VarChar, txtYUCHO_BANGO_F.Text)        '番号
            Call AddParamDataTable(dt, "@KOUZA_MEIGI", SqlDbType.NVarChar, txtKOUZA_MEIGI_F.Text)      '契約者口座名義人
            ' The parameter name @KOUZAMEIGI_KANA has no underscore between KOUZA and MEIGI. It
            ' must match the placeholder in UpdKYSKouza's SQL, which writes it to column
            ' KOUZA_MEIGI_KANA.
            Call AddParamDataTable(dt, "@KOUZAMEIGI_KANA", SqlDbType.NVarChar, txtKOUZA_MEIGI_KANA_F.Text) '契約者口座名義人カナ
            Call AddParamDataTable(dt, "@BIKO", SqlDbType.NVarChar, txtKOUZA_BIKO_F.Text)               '備考
            '台帳共通項目
            Call AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)      '更新者ID
            ' Takes the caller's timestamp, so the master row and both account rows written by one
            ' UpdateSQL call carry the same UPDATETIME.
            Call AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)              '更新日時

            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function

    '--------------------------------------------------------------------------------
    '　機能：DataTable生成・データ取得(KYS口座)
    '　引数：DataTable, 更新日時
    '　戻値：True - 正常終了、False - 異常終了
    '--------------------------------------------------------------------------------
    Private Function AddParamDataTable_KYSKouzaR(ByRef dt As DataTable, ByVal createDate As DateTime) As Boolean

        ' Mirrors AddParamDataTable_KYSKouzaF for the second account row, with KYS_KOUZA_KBN 2 and
        ' values from the _R controls. Every parameter name must stay identical to the F version,
        ' because UpdKYSKouza runs one SQL text for both rows.
        Try
            Call AddParamDataTable(dt, "@KYS_ID", SqlDbType.Int, txtKYS_ID.Text)                        '契約者ID
            Call AddParamDataTable(dt, "@KYS_KOUZA_KBN", SqlDbType.SmallInt, 2)                         '口座フラグ
            Call AddParamDataTable(dt, "@BANK_CD", SqlDbType.SmallInt, txtBANK_CD_R.Text)               '金融機関コード
            Call AddParamDataTable(dt, "@BRANCH_CD", SqlDbType.SmallInt, txtBRANCH_CD_R.Text)           '支店コード
            ' Applies the same blank-to-empty-string rule as the _F combo, here for
            ' cmbKouzaKIND_R.
            Call AddParamDataTable(dt, "@KOUZA_KIND", SqlDbType.SmallInt,
                                   IIf(String.IsNullOrWhiteSpace(cmbKouzaKIND_R.SelectedValue.ToString), "", cmbKouzaKIND_R.SelectedItem("id"))) '口座種別
            Call AddParamDataTable(dt, "@KOUZA_NO", SqlDbType.Int, txtKOUZA_NO_R.Text)                  '契約者口座番号
            Call AddParamDataTable(dt, "@YUCHO_KIGO1", SqlDbType.VarChar, txtYUCHO_KIGO1_R.Text)        '記号1
            Call AddParamDataTable(dt, "@YUCHO_KIGO2", SqlDbType.VarChar, txtYUCHO_KIGO2_R.Text)        '記号2
            Call AddParamDataTable(dt, "@YUCHO_BANGO", SqlDbType.VarChar, txtYUCHO_BANGO_R.Text)        '番号
            Call AddParamDataTable(dt, "@KOUZA_MEIGI", SqlDbType.NVarChar, txtKOUZA_MEIGI_R.Text)      '契約者口座名義人
            Call AddParamDataTable(dt, "@KOUZAMEIGI_KANA", SqlDbType.NVarChar, txtKOUZA_MEIGI_KANA_R.Text) '契約者口座名義人カナ
            Call AddParamDataTable(dt, "@BIKO", SqlDbType.NVarChar, txtKOUZA_BIKO_R.Text)               '備考
            '台帳共通項目
            Call AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)      '更新者ID
            Call AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)              '更新日時

            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function

    '--------------------------------------------------------------------------------
    '　機能：契約者照合マスタの登録
    '　引数：SqlCommand, 更新日時, タイムアウト値
    '　戻値：True - 正常終了、False - 異常終了
    '--------------------------------------------------------------------------------
    Private Function SetKYS_Shougou(ByVal command As SqlCommand, _
                                             ByVal createDate As DateTime, _
                                             ByVal strTimeout As String, _
                                             Optional ByVal _insMode As Boolean = True) As Boolean

        '=====================================
        '開始処理
        '=====================================
        '----------------------------------------
        'イベントログ開始
        '----------------------------------------
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        '----------------------------------------
        'インスタンス生成
        '----------------------------------------
        Dim sbSQL As New Text.StringBuilder()               'SQL
        Dim in_cm As New CommonMsg                          'メッセージクラス

        ' Inserts one M_KYS_SHOUGOU row per grid row whose kana cell is not blank, reusing one
        ' INSERT text and the caller's command and transaction. SEQ_NO counts only the inserted
        ' rows. For example, grid cells "A", blank, "B" produce SEQ_NO 1 and 2.
        Try
            'SQL
            Dim Param_dt As System.Data.DataTable        'SQLパラメータ
            Dim _Seq As Integer

            sbSQL.Append("INSERT INTO M_KYS_SHOUGOU ")
            sbSQL.Append("(KYS_ID")
            sbSQL.Append(",SEQ_NO")
            sbSQL.Append(",SHOUGOU_MEI_KANA")
            sbSQL.Append(",DFG")
            sbSQL.Append(",CREATEID")
            sbSQL.Append(",CREATEDATE")
            sbSQL.Append(",UPDATEID")
            sbSQL.Append(",UPDATETIME")
            sbSQL.Append(" ) VALUES ")
            sbSQL.Append("(@KYS_ID")
            sbSQL.Append(",@SEQ_NO")
            sbSQL.Append(",@SHOUGOU_MEI_KANA")
            sbSQL.Append(",@DFG")
            sbSQL.Append(",@CREATEID")
            sbSQL.Append(",@CREATEDATE")
            sbSQL.Append(",@UPDATEID")
            sbSQL.Append(",@UPDATETIME")
            sbSQL.Append(" ) ")

            '契約者照合マスタ　登録
            Param_dt = CreateParamDataTable()
            ' _Seq is raised only for kept rows, so skipped blank rows leave no gaps in SEQ_NO.
            _Seq = 0
            For i As Integer = 0 To dgvKYSShougouList.Rows.Count - 1
                ' The Nothing test comes first, and AndAlso short-circuits, so ToString is never
                ' called on a null cell value. Cells holding only whitespace are skipped as well.
                If Not IsNothing(dgvKYSShougouList.Rows(i).Cells("txtSHOUGOU_MEI_KANA").Value) AndAlso _
                    Not String.IsNullOrWhiteSpace(dgvKYSShougouList.Rows(i).Cells("txtSHOUGOU_MEI_KANA").Value.ToString()) Then
                    _Seq += 1
                    ' The key, sequence, kana and update audit values come from
                    ' AddParamDataTable_KYSShougou. The DFG and CREATE* values added below
                    ' complete the set of placeholders that the INSERT expects.
                    AddParamDataTable_KYSShougou(Param_dt, createDate, _Seq, CType(dgvKYSShougouList.Rows(i).Cells("txtSHOUGOU_MEI_KANA").Value, String) _
                                  )                                                'パラメータ生成
                    ' A new row is always inserted as not deleted, with DFG 0.
                    Call AddParamDataTable(Param_dt, "@DFG", SqlDbType.SmallInt, 0)                   '削除フラグ
                    Call AddParamDataTable(Param_dt, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID) '登録者ID
                    Call AddParamDataTable(Param_dt, "@CREATEDATE", SqlDbType.DateTime2, createDate)         '登録日時

                    ' A False from ExecSqlCommand ends the loop at once. Rows already inserted
                    ' exist only within the caller's transaction, which UpdateSQL rolls back when
                    ' this chain returns False.
                    If Not ExecSqlCommand(command, sbSQL.ToString, Param_dt, strTimeout) Then
                        log.Info(mdlCommandTextWithParameters)
                        Return False
                    End If
                    log.Info(mdlCommandTextWithParameters)      'infoログ出力
                    ' Clearing the table removes this row's parameters, so the next grid row is
                    ' built from an empty parameter set.
                    Param_dt.Clear()
                End If
            Next

            ' An empty grid, or one with only blank kana cells, inserts nothing and still returns
            ' True.
            Return True

        Catch ex As Exception
            ' UpdKYSShougou passes _insMode False, so this dialog appears only with the default
            ' True. In both cases the stack trace is logged and False is returned.
            If _insMode Then
                Call in_cm.DispMsg("E0028", Me.Text, "契約者照合マスタの登録")
            End If
            log.Error(ex.StackTrace)
            Return False

        End Try
        '-----------------------------------
        '終了処理
        '-----------------------------------

    End Function

    ''' <summary>
    ''' Adds the per-row parameters for one M_KYS_SHOUGOU insert: the form's KYS_ID, the given
    ''' sequence number and kana, and the updater and timestamp. Exceptions are rethrown to
    ''' SetKYS_Shougou, so the function only ever returns True.
    ''' </summary>
    Private Function AddParamDataTable_KYSShougou(ByRef dt As DataTable, _
                                            ByVal createDate As DateTime, _
                                            ByVal seq As Integer, _
                                            ByVal kana As String
                                            ) As Boolean
        Try
            Call AddParamDataTable(dt, "@KYS_ID", SqlDbType.Int, txtKYS_ID.Text)                      '契約者ID
            Call AddParamDataTable(dt, "@SEQ_NO", SqlDbType.SmallInt, seq)                            'シーケンス番号
            Call AddParamDataTable(dt, "@SHOUGOU_MEI_KANA", SqlDbType.NVarChar, kana)                  '照合名カナ
            '台帳共通項目
            Call AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)               '更新者ID
            Call AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)                '更新日時

            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function

    '-------------------------------------------------------------------------------
    '機能：契約者保証人マスタ　登録
    '引数：SqlCommand, シーケンス番号, 更新日時, タイムアウト値
    '戻値：True - 正常終了、False - 異常終了
    '   ：
    '-------------------------------------------------------------------------------
    Private Function SetKYS_Hosho(ByVal command As SqlCommand, ByVal seq As Short, ByVal createDate As DateTime, _
                                  ByVal strTimeout As String) As Boolean

        '=====================================
        '開始処理
        '=====================================
        '----------------------------------------
        'イベントログ開始
        '----------------------------------------
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        '----------------------------------------
        'インスタンス生成
        '----------------------------------------
        Dim in_cm As New CommonMsg                          'メッセージクラス

        ' Runs one statement for each entry of _dicKYSHosho. Each entry carries its SQL text in
        ' Item1 and, in Item2, a parameter table that already holds the entry's own values. The
        ' common key, sequence and audit parameters are appended to that table before execution.
        Try
            '契約者保証人マスタ　登録
            For Each ent In _dicKYSHosho

                '契約者保証人マスタ用
                Dim sql As String = ent.Value.Item1
                Dim dtParam As DataTable = ent.Value.Item2

                ' DataTable is a reference type, so these parameters are added to the table stored
                ' in the dictionary entry itself, and the entry keeps them after this call.
                Call AddParamDataTable(dtParam, "@KYS_ID", SqlDbType.Int, txtKYS_ID.Text)      '契約者ID
                Call AddParamDataTable(dtParam, "@SEQ_NO", SqlDbType.SmallInt, seq)            'シーケンス番号
                Call AddParamDataTable(dtParam, "@DFG", SqlDbType.SmallInt, 0)                   '削除フラグ
                Call AddParamDataTable(dtParam, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID) '登録者ID
                Call AddParamDataTable(dtParam, "@CREATEDATE", SqlDbType.DateTime2, createDate)         '登録日時
                Call AddParamDataTable(dtParam, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID) '更新者ID
                Call AddParamDataTable(dtParam, "@UPDATETIME", SqlDbType.DateTime2, createDate)         '更新日時

                ' A failure stops processing at the current entry and returns False; entries
                ' before it remain inside the caller's transaction.
                If Not ExecSqlCommand(command, sql, dtParam, strTimeout) Then
                    log.Info(mdlCommandTextWithParameters)
                    Return False
                End If
                log.Info(mdlCommandTextWithParameters)      'infoログ出力

                ' seq is ByVal, so raising it numbers the entries consecutively without changing
                ' the caller's variable. For example, a start of 3 with two entries gives SEQ_NO 3
                ' and 4.
                seq = seq + 1

            Next

            Return True

        Catch ex As Exception
            ' Any exception from the loop shows E0028 with this form's default caption, logs the
            ' stack trace and yields False instead of rethrowing.
            in_cm.DispMsg("E0028", _strDefaultFormText, "契約者保証人マスタの登録")
            log.Error(ex.StackTrace)
            Return False

        End Try
        '-----------------------------------
        '終了処理
        '-----------------------------------

    End Function

    '-------------------------------------------------------------------------------
    '機能：更新処理(KYS,KYS_KOUZA,KYS_SHOUGOU)
    '引数：なし
    '戻値：0 - 正常終了、9 - 異常終了
    '   ：
    '-------------------------------------------------------------------------------
    Private Function UpdateSQL() As Integer

        '=====================================
        '開始処理
        '=====================================
        '----------------------------------------
        'イベントログ開始
        '----------------------------------------
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        '----------------------------------------
        'インスタンス生成
        '----------------------------------------
        Dim rtn As Boolean                         'トランザクション
        Dim sTimeout As String                     'コマンドタイムアウト
        Dim cm As New Common

        Try
            ' One timestamp is taken before the transaction and handed to every step, so all rows
            ' written by this save share the same UPDATETIME.
            Dim now As DateTime = cm.GetDateTime()
            '更新日時取得

            '----------------------------------------
            'DB接続
            '----------------------------------------
            If Not ConnectionSet(Nothing) Then
                ' Returns 9 before any transaction exists. The Finally block still calls
                ' ConnectionClose.
                Return 9
            End If

            'コマンドタイムアウト設定値取得
            sTimeout = CType(GetDBCommandTimeOutSet(), String)

            'トランザクション開始
            Using sqlCom As New SqlCommand()

                '----------------------------------------
                'トランザクション開始
                '----------------------------------------
                Dim sqlTran As SqlTransaction = Con.BeginTransaction
                ' The single command is bound to the connection and the transaction, and every
                ' step reuses it. Each statement therefore falls under the same commit or
                ' rollback.
                sqlCom.Connection = Con
                sqlCom.Transaction = sqlTran

                'ロック
                rtn = LockKYS(sqlCom)

                ' If LockKYS fails because the row is missing, locked elsewhere or has a changed
                ' UPDATETIME, rtn stays False. All later steps are then skipped and the
                ' transaction is rolled back.
                If rtn = True Then
                    '契約者マスタ
                    rtn = UpdKYS(sqlCom, now, sTimeout)
                End If

                ' The account and matching-name tables are rewritten only when their flags are
                ' set. Because rtn is tested first, an earlier failure also skips these steps.
                If rtn And _blnUpdKYSKouza Then
                    '契約者口座マスタ
                    rtn = UpdKYSKouza(sqlCom, now, sTimeout)
                End If

                If rtn And _blnUpdKYSShougou Then
                    '契約者照合マスタ
                    rtn = UpdKYSShougou(sqlCom, now, sTimeout)
                End If

                ' Commit happens only when every step that ran returned True.
                If rtn Then
                    'コミット
                    sqlTran.Commit()
                    ' After the flags are cleared, a repeated save updates only M_KYS unless the
                    ' child-table flags are set again.
                    _flgDirty = False '更新されていない状態にする
                    _blnUpdKYSKouza = False
                    _blnUpdKYSShougou = False
                    Return 0
                Else
                    'ロールバック
                    sqlTran.Rollback()
                    Return 9
                End If

            End Using

        Catch ex As Exception
            ' Catches exceptions raised outside the step functions, such as from BeginTransaction
            ' or Commit, and returns 9.
            log.Error(ex.StackTrace)
            Return 9

        Finally
            '----------------------------------------
            'DB切断
            '----------------------------------------
            Call ConnectionClose()

        End Try

        '-----------------------------------
        '終了処理
        '-----------------------------------

    End Function

    '-------------------------------------------------------------------------------
    '   機能：契約者マスタ　ロック処理
    '   引数：SqlCommand
    '   戻値：True - 正常終了、False - 異常終了
    '-------------------------------------------------------------------------------
    Private Function LockKYS(ByVal command As SqlCommand) As Boolean

        '=====================================
        '開始処理
        '=====================================
        '----------------------------------------
        'イベントログ開始
        '----------------------------------------
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        '----------------------------------------
        'インスタンス生成
        '----------------------------------------
        Dim dt As DataTable
        Dim sbSQL As New Text.StringBuilder        'SQL
        Dim in_cm As New CommonMsg                          'メッセージクラス

        ' Checks two things before any write: that the M_KYS row for the form's KYS_ID exists
        ' exactly once, and that its UPDATETIME still equals _beforeUpdateTime. Each failure shows
        ' its own message and returns False, which makes both callers skip every step and roll
        ' back.
        Try
            Dim cmFormat As New CommonFormat

            'SQL
            Dim Param_dt As System.Data.DataTable
            Param_dt = CreateParamDataTable()
            Call AddParamDataTable(Param_dt, "@KYS_ID", SqlDbType.Int, txtKYS_ID.Text)             '契約者ID

            ' UPDLOCK with ROWLOCK holds an update lock on this one row until the transaction
            ' ends, so the row stays locked while UpdKYS and the later steps run. With NOWAIT, SQL
            ' Server raises an error immediately instead of waiting when another transaction holds
            ' a conflicting lock; the Catch below turns that error into False.
            sbSQL.Append("SELECT UPDATETIME FROM M_KYS WITH(UPDLOCK, ROWLOCK, NOWAIT) ")
            sbSQL.Append("WHERE KYS_ID = @KYS_ID ")

            dt = GetDataTable(command, sbSQL.ToString, Param_dt)
            log.Info(mdlCommandTextWithParameters)      'infoログ出力

            ' Zero rows means the KYS_ID no longer exists in M_KYS, so both zero and multiple rows
            ' stop the operation.
            If dt.Rows.Count <> 1 Then
                Call in_cm.DispMsg("E0028", _strDefaultFormText, "テーブルロック")
                log.Error(in_cm.GetMsg("E0028", "テーブルロック"))
                Return False
            End If


            ' The comparison is done on strings. The row's current UPDATETIME is formatted by
            ' CNGStringDateTime and must equal _beforeUpdateTime exactly, so both values must use
            ' the same format or even an unchanged row fails with E0015.
            If _beforeUpdateTime.Equals(cmFormat.CNGStringDateTime(CType(dt.Rows(0)("UPDATETIME"), DateTime))) = False Then
                Call in_cm.DispMsg("E0015", _strDefaultFormText)
                log.Error(in_cm.GetMsg("E0015"))
                Return False
            End If

            Return True

        Catch ex As Exception
            in_cm.DispMsg("E0028", Me.Text, "契約者マスタのロック")
            log.Error(ex.StackTrace)
            Return False

        End Try
        '-----------------------------------
        '終了処理
        '-----------------------------------
    End Function

    Private Function UpdKYS(ByVal command As SqlCommand, ByVal createDate As DateTime, _
                            ByVal strTimeout As String) As Boolean

        '=====================================
        '開始処理
        '=====================================
        '----------------------------------------
        'イベントログ開始
        '----------------------------------------
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        '----------------------------------------
        'インスタンス生成
        '----------------------------------------
        Dim sbSQL As New Text.StringBuilder         'SQL
        Dim in_cm As New CommonMsg                          'メッセージクラス

        Try
            'SQL
            Dim Param_dt As System.Data.DataTable        'SQLパラメータ
            ' Sets every listed column whether or not its field changed. DFG and the CREATE*
            ' columns are left as they are.
            sbSQL.Append("UPDATE M_KYS SET ")
            sbSQL.Append("KYS_KBN = @KYS_KBN")
            sbSQL.Append(",KYS_MEI = @KYS_MEI")
            sbSQL.Append(",KYS_MEI_KANA = @KYS_MEI_KANA")
            sbSQL.Append(",KYS_KEISHO = @KYS_KEISHO")
            sbSQL.Append(",GENDER = @GENDER")
            sbSQL.Append(",POST_CD = @POST_CD")
            sbSQL.Append(",ADDR1 = @ADDR1")
            sbSQL.Append(",ADDR2 = @ADDR2")
            sbSQL.Append(",ADDR3 = @ADDR3")
            sbSQL.Append(",TEL1 = @TEL1")
            sbSQL.Append(",TEL2 = @TEL2")
            sbSQL.Append(",MOBILE1 = @MOBILE1")
            sbSQL.Append(",MOBILE2 = @MOBILE2")
            sbSQL.Append(",FAX = @FAX")
            sbSQL.Append(",MAIL = @MAIL")
            sbSQL.Append(",MOBILE_MAIL = @MOBILE_MAIL")
            sbSQL.Append(",P_TEL_KBN = @P_TEL_KBN")
            sbSQL.Append(",P_MAIL_KBN = @P_MAIL_KBN")
            sbSQL.Append(",BIRTH_DATE = @BIRTH_DATE")
            sbSQL.Append(",BIKO = @BIKO")
            sbSQL.Append(",KINMU_MEI = @KINMU_MEI")
            sbSQL.Append(",KINMU_MEI_KANA = @KINMU_MEI_KANA")
            sbSQL.Append(",KINMU_POST_CD = @KINMU_POST_CD")
            sbSQL.Append(",KINMU_ADDR1 = @KINMU_ADDR1")
            sbSQL.Append(",KINMU_ADDR2 = @KINMU_ADDR2")
            sbSQL.Append(",KINMU_ADDR3 = @KINMU_ADDR3")
            sbSQL.Append(",KINMU_TEL1 = @KINMU_TEL1")
            sbSQL.Append(",KINMU_TEL2 = @KINMU_TEL2")
            sbSQL.Append(",KINMU_FAX = @KINMU_FAX")
            sbSQL.Append(",KINMU_GYOSHU = @KINMU_GYOSHU")
            sbSQL.Append(",KINMU_BUSHO_YAKU = @KINMU_BUSHO_YAKU")
            sbSQL.Append(",KINMU_JOIN_YM = @KINMU_JOIN_YM")
            sbSQL.Append(",KINMU_ENTRY_DATE = @KINMU_ENTRY_DATE")
            sbSQL.Append(",RENRAKU_MEI = @RENRAKU_MEI")
            sbSQL.Append(",RENRAKU_MEI_KANA = @RENRAKU_MEI_KANA")
            sbSQL.Append(",RENRAKU_KEISHO = @RENRAKU_KEISHO")
            sbSQL.Append(",RENRAKU_POST_CD = @RENRAKU_POST_CD")
            sbSQL.Append(",RENRAKU_ADDR1 = @RENRAKU_ADDR1")
            sbSQL.Append(",RENRAKU_ADDR2 = @RENRAKU_ADDR2")
            sbSQL.Append(",RENRAKU_ADDR3 = @RENRAKU_ADDR3")
            sbSQL.Append(",RENRAKU_TEL1 = @RENRAKU_TEL1")
            sbSQL.Append(",RENRAKU_TEL2 = @RENRAKU_TEL2")
            sbSQL.Append(",RENRAKU_MOBILE1 = @RENRAKU_MOBILE1")
            sbSQL.Append(",RENRAKU_MOBILE2 = @RENRAKU_MOBILE2")
            sbSQL.Append(",RENRAKU_FAX = @RENRAKU_FAX")
            sbSQL.Append(",RENRAKU_P_TEL_KBN = @RENRAKU_P_TEL_KBN")
            sbSQL.Append(",RENRAKU_RELATION = @RENRAKU_RELATION")
            sbSQL.Append(",RENRAKU_BIKO = @RENRAKU_BIKO")
            sbSQL.Append(",SOFU_KBN = @SOFU_KBN")
            sbSQL.Append(",SOFU_MEI = @SOFU_MEI")
            sbSQL.Append(",SOFU_MEI_KANA = @SOFU_MEI_KANA")
            sbSQL.Append(",SOFU_KEISHO = @SOFU_KEISHO")
            sbSQL.Append(",SOFU_POST_CD = @SOFU_POST_CD")
            sbSQL.Append(",SOFU_ADDR1 = @SOFU_ADDR1")
            sbSQL.Append(",SOFU_ADDR2 = @SOFU_ADDR2")
            sbSQL.Append(",SOFU_ADDR3 = @SOFU_ADDR3")
            sbSQL.Append(",SOFU_TEL1 = @SOFU_TEL1")
            sbSQL.Append(",SOFU_TEL2 = @SOFU_TEL2")
            sbSQL.Append(",SOFU_FAX = @SOFU_FAX")
            sbSQL.Append(",SOFU_BIKO = @SOFU_BIKO")
            sbSQL.Append(",FURIKAE_INFO_ID = @FURIKAE_INFO_ID")
            sbSQL.Append(",UPDATEID = @UPDATEID")
            sbSQL.Append(",UPDATETIME = @UPDATETIME")
            ' The WHERE uses only the key; LockKYS has already confirmed that exactly one such row
            ' exists.
            sbSQL.Append(" WHERE KYS_ID = @KYS_ID ")

            Param_dt = CreateParamDataTable()
            AddParamDataTable_KYS(Param_dt, createDate)       'パラメータ生成

            ' On failure the command text is logged and False is returned, so UpdateSQL rolls
            ' back.
            If Not ExecSqlCommand(command, sbSQL.ToString, Param_dt, strTimeout) Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)      'infoログ出力
            Return True

        Catch ex As Exception
            in_cm.DispMsg("E0028", _strDefaultFormText, "契約者マスタの更新")
            log.Error(ex.StackTrace)
            Return False

        End Try
        '-----------------------------------
        '終了処理
        '-----------------------------------
    End Function

    ''' <summary>
    ''' Updates the record's two M_KYS_KOUZA rows by running one UPDATE text twice, keyed on KYS_ID
    ''' plus KYS_KOUZA_KBN. The first run uses the _F controls with KBN 1 and the second uses the _R
    ''' controls with KBN 2.
    ''' </summary>
    Private Function UpdKYSKouza(ByVal command As SqlCommand, ByVal createDate As DateTime, _
                                 ByVal strTimeout As String) As Boolean

        '=====================================
        '開始処理
        '=====================================
        '----------------------------------------
        'イベントログ開始
        '----------------------------------------
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        '----------------------------------------
        'インスタンス生成
        '----------------------------------------
        Dim sbSQL As New Text.StringBuilder         'SQL
        Dim in_cm As New CommonMsg                          'メッセージクラス

        Try
            'SQL
            Dim Param_dt As System.Data.DataTable        'SQLパラメータ
            sbSQL.Append("UPDATE M_KYS_KOUZA SET ")
            sbSQL.Append("BANK_CD = @BANK_CD")
            sbSQL.Append(",BRANCH_CD = @BRANCH_CD")
            sbSQL.Append(",KOUZA_KIND = @KOUZA_KIND")
            sbSQL.Append(",KOUZA_NO = @KOUZA_NO")
            sbSQL.Append(",KOUZA_MEIGI = @KOUZA_MEIGI")
            sbSQL.Append(",KOUZA_MEIGI_KANA = @KOUZAMEIGI_KANA")
            sbSQL.Append(",YUCHO_KIGO1 = @YUCHO_KIGO1")
            sbSQL.Append(",YUCHO_KIGO2 = @YUCHO_KIGO2")
            sbSQL.Append(",YUCHO_BANGO = @YUCHO_BANGO")
            sbSQL.Append(",BIKO = @BIKO")
            sbSQL.Append(",UPDATEID = @UPDATEID")
            sbSQL.Append(",UPDATETIME = @UPDATETIME")
            sbSQL.Append(" WHERE KYS_ID = @KYS_ID")
            ' KYS_KOUZA_KBN in the WHERE clause decides which of the two account rows each run
            ' updates.
            sbSQL.Append(" AND KYS_KOUZA_KBN = @KYS_KOUZA_KBN")

            Param_dt = CreateParamDataTable()
            AddParamDataTable_KYSKouzaF(Param_dt, createDate)       '振替口座パラメータ生成

            ' If the first update fails, the second never runs, and UpdateSQL rolls back the whole
            ' transaction.
            If Not ExecSqlCommand(command, sbSQL.ToString, Param_dt, strTimeout) Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)      'infoログ出力

            ' Clear removes the KBN 1 parameters, so the second run is built only from the _R
            ' values.
            Param_dt.Clear()
            AddParamDataTable_KYSKouzaR(Param_dt, createDate)       '振込み口座パラメータ生成

            If Not ExecSqlCommand(command, sbSQL.ToString, Param_dt, strTimeout) Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)      'infoログ出力
            Return True

        Catch ex As Exception
            in_cm.DispMsg("E0028", _strDefaultFormText, "契約者口座マスタの更新")
            log.Error(ex.StackTrace)
            Return False

        End Try
        '-----------------------------------
        '終了処理
        '-----------------------------------
    End Function

    ''' <summary>
    ''' Replaces the matching-name rows as a whole: it deletes every M_KYS_SHOUGOU row for the
    ''' KYS_ID, then reinserts the grid contents through SetKYS_Shougou. Both steps use the caller's
    ''' transaction, so a failed insert also undoes the delete after rollback.
    ''' </summary>
    Private Function UpdKYSShougou(ByVal command As SqlCommand, ByVal createDate As DateTime, _
                                   ByVal strTimeout As String) As Boolean

        '=====================================
        '開始処理
        '=====================================
        '----------------------------------------
        'イベントログ開始
        '----------------------------------------
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        '----------------------------------------
        'インスタンス生成
        '----------------------------------------
        Dim sbSQL As New Text.StringBuilder         'SQL
        Dim in_cm As New CommonMsg                          'メッセージクラス

        Try
            'SQL
            Dim Param_dt As System.Data.DataTable        'SQLパラメータ
            sbSQL.Append("DELETE FROM M_KYS_SHOUGOU")
            sbSQL.Append(" WHERE KYS_ID = @KYS_ID")

            Param_dt = CreateParamDataTable()
            AddParamDataTable(Param_dt, "@KYS_ID", SqlDbType.Int, txtKYS_ID.Text)                      '契約者ID

            ' If the grid is later empty, this delete still runs, and the record ends up with no
            ' matching-name rows.
            If Not ExecSqlCommand(command, sbSQL.ToString, Param_dt, strTimeout) Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)      'infoログ出力

            '契約者照合マスタに挿入
            If Not SetKYS_Shougou(command, createDate, strTimeout, False) Then
                log.Info(mdlCommandTextWithParameters)      'infoログ出力
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)      'infoログ出力

            Return True

        Catch ex As Exception
            in_cm.DispMsg("E0028", _strDefaultFormText, "契約者照合マスタの更新")
            log.Error(ex.StackTrace)
            Return False

        End Try
        '-----------------------------------
        '終了処理
        '-----------------------------------
    End Function

    '-------------------------------------------------------------------------------
    '機能：削除処理
    '引数：なし
    '戻値：0 - 正常終了、9 - 異常終了
    '   ：
    '-------------------------------------------------------------------------------
    Private Function DeleteSQL() As Integer

        '=====================================
        '開始処理
        '=====================================
        '----------------------------------------
        'イベントログ開始
        '----------------------------------------
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        '----------------------------------------
        'インスタンス生成
        '----------------------------------------
        Dim sTimeout As String                              'コマンドタイムアウト
        Dim cm As New Common

        Try
            ' As in UpdateSQL, one timestamp stamps every row that the delete touches.
            Dim now As DateTime = cm.GetDateTime()
            '更新日時取得

            '----------------------------------------
            'DB接続
            '----------------------------------------
            If Not ConnectionSet(Nothing) Then
                ' Returns 9 without a transaction; ConnectionClose still runs in the Finally
                ' block.
                Return 9
            End If

            'コマンドタイムアウト設定値取得
            sTimeout = CType(GetDBCommandTimeOutSet(), String)

            'トランザクション開始
            Using sqlCom As New SqlCommand()

                '----------------------------------------
                'トランザクション開始
                '----------------------------------------
                Dim sqlTran As SqlTransaction = Con.BeginTransaction
                ' The shared command ties every delete step to one transaction.
                sqlCom.Connection = Con
                sqlCom.Transaction = sqlTran

                'ロック
                Dim _rtn As Boolean = LockKYS(sqlCom)

                ' The same lock and version check as in UpdateSQL comes first. Each later step
                ' runs only while _rtn is True, in the order M_KYS, then the account table, then
                ' the matching-name table.
                If _rtn Then
                    '契約者マスタ
                    _rtn = DelKYS(sqlCom, now, sTimeout)
                End If

                '契約者口座マスタ
                If _rtn Then _rtn = DelKYSKouza(sqlCom, now, sTimeout)
                '契約者照合マスタ
                If _rtn Then _rtn = DelKYSShougou(sqlCom, now, sTimeout)

                ' Commits only after all steps succeed. Unlike UpdateSQL, it resets no form flags.
                If _rtn Then
                    'コミット
                    sqlTran.Commit()
                    Return 0
                Else
                    'ロールバック
                    sqlTran.Rollback()
                    Return 9
                End If

            End Using

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return 9

        Finally
            '----------------------------------------
            'DB切断
            '----------------------------------------
            Call ConnectionClose()

        End Try

        '-----------------------------------
        '終了処理
        '-----------------------------------
    End Function

    ''' <summary>
    ''' Marks the M_KYS row as deleted by setting DFG to 1 and stamping UPDATEID and UPDATETIME,
    ''' instead of removing the row.
    ''' </summary>
    Private Function DelKYS(ByVal command As SqlCommand, ByVal createDate As DateTime, _
                            ByVal strTimeout As String) As Boolean

        '=====================================
        '開始処理
        '=====================================
        '----------------------------------------
        'イベントログ開始
        '----------------------------------------
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        '----------------------------------------
        'インスタンス生成
        '----------------------------------------
        Dim sbSQL As New Text.StringBuilder         'SQL
        Dim in_cm As New CommonMsg                          'メッセージクラス

        Try

            '契約者マスタの削除 SQL
            Dim Param_dt As System.Data.DataTable        'SQLパラメータ
            sbSQL.Append("UPDATE M_KYS SET ")
            ' The literal 1 is concatenated into the text, which gives "DFG = 1"; only the key and
            ' audit values go through parameters.
            sbSQL.Append("DFG = " & 1)
            sbSQL.Append(",UPDATEID = @UPDATEID")
            sbSQL.Append(",UPDATETIME = @UPDATETIME")
            sbSQL.Append(" WHERE KYS_ID = @KYS_ID ")

            Param_dt = CreateParamDataTable()
            Call AddParamDataTable(Param_dt, "@KYS_ID", SqlDbType.Int, txtKYS_ID.Text)                      '契約者ID
            Call AddParamDataTable(Param_dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)      '更新者ID
            Call AddParamDataTable(Param_dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)              '更新日時

            ' On failure the command text is logged and False is returned, so DeleteSQL rolls
            ' back.
            If Not ExecSqlCommand(command, sbSQL.ToString, Param_dt, strTimeout) Then
                log.Info(mdlCommandTextWithParameters)      'infoログ出力
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)      'infoログ出力
            Return True

        Catch ex As Exception
            in_cm.DispMsg("E0028", _strDefaultFormText, "契約者マスタの削除")
            log.Error(ex.StackTrace)
            Return False

        End Try
        '-----------------------------------
        '終了処理
        '-----------------------------------
    End Function

#End Region

End Class
