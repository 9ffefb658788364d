' Saves and deletes one record set of a contract, each inside its own SQL transaction, and returns
' 0 after a commit or 9 after any failure. UpdateSQL first checks for a concurrent change. A
' registered record is then updated in place. An unregistered one gets a new version of every
' dependent row: history, tenant, billing masters and remittance rules. Old bills are then cleared
' and new ones generated. DeleteSQL locks T_KEIYAKU, confirms the row's update time, and removes
' the contract's rows from each related table, then its bills. Every helper receives the one
' SqlCommand that carries the transaction and returns a Boolean that decides whether the next step
' runs.
Option Explicit On

Imports log4net
Imports System.Text
Imports System.Data.SqlTypes

Partial Public Class frmKeiyakuEnt
    Inherits Form

    '初期表示時のフォームテキストをクラス変数に取得

#Region "更新処理"
    ''' <summary>
    ''' データを更新用処理
    ''' </summary>
    ''' <returns>処理結果　True:成功, False:失敗</returns>
    ''' <remarks></remarks>
    Private Function UpdateSQL() As Integer

        'クラスの初期化
        Dim comMsg As New CommonMsg
        Dim com As New Common

        ' The logger is named after the running method, so every log line written here carries
        ' UpdateSQL as its source.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' The clock is read once and that value is passed to every insert and update below, so all
        ' rows written in one save share a single timestamp.
        Dim _dtmCurrent As Date = com.GetDateTime
        Dim _strTimeout As String
        Dim _flgResult As Boolean = True

        Try
            'DB接続
            If Not ConnectionSet() Then
                ' This Return sits inside Try, so the Finally block still calls ConnectionClose
                ' even when ConnectionSet failed.
                Return 9
            End If

            'コマンドタイムアウト設定
            _strTimeout = GetDBCommandTimeOutSet()
            Using command As New SqlClient.SqlCommand
                ' The next two lines bind this transaction to the shared command, and every helper
                ' below receives that command, so all their statements commit or roll back
                ' together.
                Dim tran As SqlClient.SqlTransaction = Con.BeginTransaction

                command.Connection = Con
                command.Transaction = tran

                '契約マスタの排他チェック（更新中または、更新チェック）
                _flgResult = com.chkKeiyaku(txtKeiyaku_id.Text, txtKySeq.Text, command)

                ' The conflict check runs through the same transactional command, before any write
                ' is issued.
                If _flgResult = False Then
                    'データは既に他のユーザーにより更新されています。
                    comMsg.DispMsg("E0030", Me.Text)
                    btnExc.Focus()
                    ' Nothing was written, so the conflict returns 9 like any other failure.
                    tran.Rollback()
                    Return 9
                End If

                ' A visible cancel label marks an already registered record. That path only calls
                ' upKeiyaku and skips every insert, sequence increment and billing step in the
                ' Else branch.
                If lblCancel.Visible = True Then '登録済み
                    _flgResult = upKeiyaku(command, _dtmCurrent, _strTimeout)
                Else '未登録
                    ' Saving an unregistered record writes a new version instead of overwriting:
                    ' KY_SEQ 3 on screen gives 4 for every insert below. The update sequence
                    ' becomes txtKyUpdSeq plus one, and the renewal sequence is copied unchanged.
                    ' Non-numeric text throws here, and the Catch turns that into 9.
                    Dim _intKySeq As Integer = Integer.Parse(txtKySeq.Text) + 1

                    ' _flgResult is always True on arrival, because a failed conflict check has
                    ' already returned. From here each step runs only while every earlier step
                    ' succeeded, and the first False skips the rest and leads to the rollback.
                    If _flgResult Then
                        '契約マスタ（更新履歴）更新処理
                        '契約マスタ更新処理
                        _flgResult = insKeiyaku(command, _
                                                txtKeiyaku_id.Text, _
                                                _intKySeq, _
                                                Integer.Parse(txtKyRenewSeq.Text), _
                                                Integer.Parse(txtKyUpdSeq.Text) + 1, _
                                                _dtmCurrent, _
                                                _strTimeout)
                    End If
                    ' The history, tenant and six billing-master inserts all use the same contract
                    ' id, new sequence and timestamp as the contract row written just above.
                    If _flgResult Then
                        '契約マスタ（履歴）更新処理
                        _flgResult = insKeiyakuRireki(command, txtKeiyaku_id.Text, _intKySeq, _dtmCurrent, _strTimeout)
                    End If
                    If _flgResult Then
                        '契約マスタ（賃借）更新処理
                        _flgResult = insKeiyakuChinshaku(command, txtKeiyaku_id.Text, _intKySeq, _dtmCurrent, _strTimeout)
                    End If
                    If _flgResult = True Then
                        '請求マスタ(翌月)更新処理
                        _flgResult = insKeiyakuSeikyu_Yokutsuki(command, txtKeiyaku_id.Text, _intKySeq, _dtmCurrent, _strTimeout)
                    End If
                    If _flgResult = True Then
                        '請求マスタ(当月)更新処理
                        _flgResult = insKeiyakuSeikyu_Tougetsu(command, txtKeiyaku_id.Text, _intKySeq, _dtmCurrent, _strTimeout)
                    End If
                    If _flgResult = True Then
                        '請求マスタ(契約者)更新処理
                        _flgResult = insKeiyakuSeikyu_Keiyakusha(command, txtKeiyaku_id.Text, _intKySeq, _dtmCurrent, _strTimeout)
                    End If
                    If _flgResult = True Then
                        '請求マスタ(業者)更新処理
                        _flgResult = insKeiyakuSeikyu_Gyosha(command, txtKeiyaku_id.Text, _intKySeq, _dtmCurrent, _strTimeout)
                    End If
                    If _flgResult = True Then
                        '請求マスタ(次回)更新処理
                        _flgResult = insKeiyakuSeikyu_Jikai(command, txtKeiyaku_id.Text, _intKySeq, _dtmCurrent, _strTimeout)
                    End If
                    If _flgResult = True Then
                        '請求マスタ(次回(翌月))更新処理
                        _flgResult = insKeiyakuSeikyu_JikaiMaitsuki(command, txtKeiyaku_id.Text, _intKySeq, _dtmCurrent, _strTimeout)
                    End If
                    If _flgResult = True Then
                        '送金ルール(契約書備考（上）)更新処理
                        _flgResult = insSokin(command, txtKeiyaku_id.Text, _intKySeq, _dtmCurrent, _strTimeout)
                    End If
                    '更新pass時、送金開始月が無かった場合, 以下処理を行う
                    '「■T_SOKIN_RULE（旧ルール内容）解約日 を更新」
                    '更新前画面レイアウトの開始日_dtmBeforedtpKaishiDateと現在の開始日の値が異なっていた場合に旧ルールを解約日更新する
                    If _flgResult AndAlso _dtmBeforedtpKaishiDate <> dtpKaishiDate.Value Then
                        _flgResult = upSokin_Old(command, _dtmCurrent, _strTimeout)
                    End If

                    ' When the designated-account checkbox is clear, no remittance-destination
                    ' detail row is written for the new sequence.
                    If chkShitei_koza_sokin_kbn.Checked = True Then
                        If _flgResult = True Then
                            '送金先詳細更新処理（指定口座送金に国民金融区分のフラグチェックが入っていた場合送金先の表示レグが有効になる）
                            _flgResult = insSokin_Sokinsaki(command, txtKeiyaku_id.Text, _intKySeq, _dtmCurrent, _strTimeout)
                        End If
                    End If

                    '送金ルール(契約書備考（上）)以降の処理
                    'フラグチェック有りの場合( この関数内で取得フラグチェック )
                    If _flgResult = True Then
                        '送金ルール(その他入力欄月額)更新処理ß
                        _flgResult = insSokin_Maitsuki(command,
                                                       txtKeiyaku_id.Text,
                                                       _intKySeq,
                                                       _dtmCurrent,
                                                       _strTimeout,
                                                       dgvMaitsuki)
                    End If
                    ' The same insSokin_Maitsuki routine is reused for each grid; only the
                    ' DataGridView argument changes, so rows from dgvMaitsuki, dgvKeiyaku and
                    ' dgvKoshin are stored in that order.
                    If _flgResult = True Then
                        '送金ルール(賃料、共益費、更新料印字)更新処理
                        _flgResult = insSokin_Maitsuki(command,
                                                       txtKeiyaku_id.Text,
                                                       _intKySeq,
                                                       _dtmCurrent,
                                                       _strTimeout,
                                                       dgvKeiyaku)
                    End If
                    If _flgResult = True Then
                        '送金ルール(更新料入力)更新処理
                        _flgResult = insSokin_Maitsuki(command,
                                                       txtKeiyaku_id.Text,
                                                       _intKySeq,
                                                       _dtmCurrent,
                                                       _strTimeout,
                                                       dgvKoshin)
                    End If
                    ' insSokin_Maitsuki_Koujo takes a kind number with its grid: 1 for
                    ' dgvMaitsuki_koujo, 2 for dgvKeiyaku_koujo and 3 for dgvKoshin_koujo. Keep
                    ' that pairing when adding or reordering grids.
                    If _flgResult = True Then
                        'T_SOKIN_RULE_MAITSUKI UPDATE_SEQ更新
                        'その他入力欄月額減免
                        _flgResult = insSokin_Maitsuki_Koujo(command _
                                                             , txtKeiyaku_id.Text _
                                                             , _intKySeq _
                                                             , _dtmCurrent _
                                                             , _strTimeout _
                                                             , dgvMaitsuki_koujo _
                                                             , 1)
                    End If
                    If _flgResult = True Then
                        'T_SOKIN_RULE_MAITSUKI UPDATE_SEQ更新
                        '賃料、共益費、更新料印字
                        _flgResult = insSokin_Maitsuki_Koujo(command _
                                                             , txtKeiyaku_id.Text _
                                                             , _intKySeq _
                                                             , _dtmCurrent _
                                                             , _strTimeout _
                                                             , dgvKeiyaku_koujo _
                                                             , 2 _
                                                             )
                    End If
                    If _flgResult = True Then
                        'T_SOKIN_RULE_MAITSUKI UPDATE_SEQ更新
                        '更新料
                        _flgResult = insSokin_Maitsuki_Koujo(command _
                                                             , txtKeiyaku_id.Text _
                                                             , _intKySeq _
                                                             , _dtmCurrent _
                                                             , _strTimeout _
                                                             , dgvKoshin_koujo _
                                                             , 3)
                    End If
                    ' Manually raised bills and self-pay rows are removed only after all new rules
                    ' are stored, and before any new bill is generated below.
                    If _flgResult Then
                        '既存請求が手動発生の場合削除
                        _flgResult = delSeikyu(command, _strTimeout)
                    End If
                    If _flgResult Then
                        '自社PAY削除
                        _flgResult = delJishaPay(command, _strTimeout)
                    End If
                    If _flgResult AndAlso Format(_dtmBeforetxtKeiyaku_date, "yyyy/MM/dd") >= Format(DateTime.Now, "yyyy/MM/dd") Then
                        '初回請求作成
                        _flgResult = makeSeikyu_Once(command, txtKeiyaku_id.Text, _intKySeq, _dtmCurrent, _strTimeout)
                    End If
                    ' Both this test and the contract-date test before it compare dates as
                    ' "yyyy/MM/dd" strings, where fixed-width year, month and day make text order
                    ' match date order. Both tests use the values captured before editing, not the
                    ' current controls. Renewal bills also need _isKyRenew, and the common-charge
                    ' renewal step runs only if the monthly renewal step succeeded.
                    If _flgResult AndAlso _isKyRenew And Format(_dtmBeforetxtKeiyaku_kikan_from, "yyyy/MM/dd") >= Format(DateTime.Now, "yyyy/MM/dd") Then
                        '契約更新作成
                        _flgResult = makeSeikyu_RenMonth(command, txtKeiyaku_id.Text, _intKySeq, _dtmCurrent, _strTimeout)   '契約更新分
                        If _flgResult = True Then
                            _flgResult = makeSeikyu_RenCosts(command, txtKeiyaku_id.Text, _intKySeq, _dtmCurrent, _strTimeout) '契約更新分(共益費)
                        End If
                    End If
                    ' If the pre-edit period start is in the current month or later, the cycle
                    ' begins the month after the period start now in the control. Otherwise it
                    ' begins the month after the current one. Either way the end is the first of
                    ' the period-end month.
                    If _flgResult = True Then
                        '定期請求作成
                        If Format(_dtmBeforetxtKeiyaku_kikan_from, "yyyy/MM/01") >= Format(DateTime.Now, "yyyy/MM/01") Then
                            Dim _dateFrom As Date
                            ' Formatting to "yyyy/MM/01" and parsing back snaps the date to the
                            ' first of its month before a month is added, so a start on the 20th
                            ' of March gives the first of April.
                            _dateFrom = Date.Parse(Format(txtKeiyaku_kikan_from.Value, "yyyy/MM/01")).AddMonths(1)
                            _flgResult = makeSeikyu_Cycle(command, txtKeiyaku_id.Text, _intKySeq, _dtmCurrent, _strTimeout, _dateFrom, CDate(Format(txtKeiyaku_kikan_to.Value, "yyyy/MM/01")))
                        Else
                            Dim _dateFrom As Date
                            ' The same snap-and-add applies to today's date, so any day of the
                            ' current month yields the first of next month.
                            _dateFrom = Date.Parse(Format(DateTime.Now, "yyyy/MM/01")).AddMonths(1)
                            _flgResult = makeSeikyu_Cycle(command, txtKeiyaku_id.Text, _intKySeq, _dtmCurrent, _strTimeout, _dateFrom, CDate(Format(txtKeiyaku_kikan_to.Value, "yyyy/MM/01")))
                        End If
                    End If
                    ' The test reads the end-date picker's Text rather than its Value, so blank
                    ' text skips this deletion.
                    If String.IsNullOrWhiteSpace(dtpShuryoDate.Text) = False Then  '終了日が設定された
                        '終了日以降請求が手動発生の場合削除
                        If _flgResult Then
                            _flgResult = delSeikyu_SokinEnd(command, _strTimeout)
                        End If
                    End If
                End If

                If _flgResult Then
                    tran.Commit()
                    ' The dirty flag is cleared only after a successful commit, so a failed save
                    ' leaves the form marked as having unsaved changes.
                    _flgDirty = False
                    Return 0
                Else
                    tran.Rollback()
                    ' Every failing step, a caught exception and a failed connection all collapse
                    ' into this single code 9.
                    Return 9
                End If

            End Using
        Catch ex As Exception
            ' The user sees only the exception message, while the log receives only the stack
            ' trace.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return 9
        Finally
            ConnectionClose()
        End Try


    End Function
#End Region

#Region "削除処理"
    ''' <summary>
    ''' データを削除用処理
    ''' 応急処置
    ''' </summary>
    ''' <returns>処理結果　True:成功, False:失敗</returns>
    ''' <remarks></remarks>
    Private Function DeleteSQL() As Integer

        Dim comMsg As New CommonMsg
        Dim com As New Common
        ' _blnComplete carries the chain result: each delete runs only while it is True, and the
        ' first False skips the remaining deletes and ends in the rollback.
        Dim _blnComplete As Boolean         '処理結果

        'ログの設定
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim _dtmCurrent As Date = com.GetDateTime
        Dim _strTimeout As String

        Try
            'DB接続
            If Not ConnectionSet() Then
                Return 9
            End If

            'コマンドタイムアウト設定
            _strTimeout = GetDBCommandTimeOutSet()
            Using command As New SqlClient.SqlCommand
                ' The table lock taken by lockKeiyaku belongs to this transaction and is held
                ' until the Commit or Rollback below.
                Dim tran As SqlClient.SqlTransaction = Con.BeginTransaction

                command.Connection = Con
                command.Transaction = tran

                '契約マスタロック
                _blnComplete = lockKeiyaku(command, _strTimeout)

                ' Deletes begin only after lockKeiyaku has confirmed both the row and its
                ' timestamp. Each delete filters on KEIYAKU_ID alone, so every KY_SEQ version of
                ' the contract is removed, not just the one on screen.
                If _blnComplete Then
                    _blnComplete = delKeiyaku(command, _strTimeout)
                End If

                If _blnComplete Then
                    _blnComplete = delKeiyakuRireki(command, _strTimeout)
                End If

                If _blnComplete Then
                    _blnComplete = delKeiyakuChinshaku(command, _strTimeout)
                End If

                If _blnComplete Then
                    _blnComplete = delKeiyakuSeikyu(command, _strTimeout)
                End If

                If _blnComplete Then
                    ' Free-rent billing rows and next-period billing rows are cleared in two
                    ' separate steps, each gated on the one before.
                    _blnComplete = delKeiyakuSeikyuFreerent(command, _strTimeout)
                End If

                '20181107 フリーレント経過月用の請求マスタ削除処理を追加 START
                If _blnComplete Then
                    _blnComplete = delKeiyakuSeikyuNext(command, _strTimeout)
                End If
                '20181107 フリーレント経過月用の請求マスタ削除処理を追加 E N D

                If _blnComplete Then
                    ' T_SOKIN_RULE is cleared before the contract-level remittance, deduction and
                    ' destination rule tables that follow.
                    _blnComplete = delSokin(command, _strTimeout)
                End If

                '送金ルール
                If _blnComplete Then
                    _blnComplete = delKeiyakuSokin(command, _strTimeout)
                End If

                '送金控除ルール
                If _blnComplete Then
                    _blnComplete = delKeiyakuSokinKoujo(command, _strTimeout)
                End If

                '送金先詳細ルール
                If _blnComplete Then
                    _blnComplete = delKeiyakuSokinSosaki(command, _strTimeout)
                End If

                If _blnComplete Then
                    ' Bills are removed last, after every contract and rule row for the contract
                    ' is gone.
                    _blnComplete = delSeikyu_Keiyaku(command, _strTimeout)
                End If

                If _blnComplete Then
                    '解約
                    tran.Commit()
                    ' The return codes match UpdateSQL: 0 after the commit, 9 after a rollback or
                    ' any caught exception.
                    Return 0
                Else
                    tran.Rollback()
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

    ''' <summary>
    ''' 契約マスタレコードをロック
    ''' </summary>
    ''' <param name="command">コマンド</param>
    ''' <param name="_strTimeout">タイムアウト</param>
    ''' <returns>処理結果　True:成功, False:失敗</returns>
    ''' <remarks></remarks>
    Private Function lockKeiyaku(ByVal command As SqlClient.SqlCommand,
                                 ByVal _strTimeout As String) As Boolean

        'クラスの初期化
        Dim com As New CommonFormat
        Dim _tblLock As New DataTable
        Dim _tblResult As New DataTable
        Dim strSql As New StringBuilder

        'ログの設定
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' The lock query selects one row by both KEIYAKU_ID and KY_SEQ, passing the text-box text
        ' with the declared SQL types.
        _tblLock = CreateParamDataTable()
        AddParamDataTable(_tblLock, "@KEIYAKU_ID", SqlDbType.Int, Me.txtKeiyaku_id.Text)
        AddParamDataTable(_tblLock, "@KY_SEQ", SqlDbType.SmallInt, Me.txtKySeq.Text)
        ' TABLOCKX takes an exclusive lock on the whole T_KEIYAKU table for the rest of the
        ' transaction. NOWAIT makes SQL Server report a lock timeout at once, instead of waiting,
        ' when another session holds a conflicting lock.
        strSql.Append("SELECT UPDATETIME FROM T_KEIYAKU WITH(TABLOCKX, NOWAIT) ")
        strSql.Append("WHERE KEIYAKU_ID = @KEIYAKU_ID ")
        strSql.Append("  AND KY_SEQ     = @KY_SEQ ")

        '契約マスタをロック
        _tblResult = GetDataTable(command, strSql.ToString, _tblLock)
        ' After the query runs, the command text held in mdlCommandTextWithParameters is logged.
        log.Info(mdlCommandTextWithParameters)

        ' Only exactly one row passes. Zero rows means this version no longer exists; in either
        ' failing case the user sees E0028 under the form's default title, and False stops the
        ' delete chain.
        If _tblResult.Rows.Count <> 1 Then
            'データは既に他のユーザーにより更新されています。
            comMsg.DispMsg("E0028", _strDefaultFormText, "テーブルロック")
            log.Error(comMsg.GetMsg("E0028", "テーブルロック"))
            Return False
        ElseIf Me.txtUpdateTime.Text.Equals(com.CNGStringDateTime(CDate(_tblResult.Rows(0)("UPDATETIME")))) = False Then
            'データは既に他のユーザーにより更新されています。
            comMsg.DispMsg("E0015", _strDefaultFormText)
            log.Error(comMsg.GetMsg("E0015"))
            Return False
        End If
        ' Reaching here means one row was found and its UPDATETIME, formatted by
        ' CNGStringDateTime, equals txtUpdateTime's text exactly. Any other text fails with E0015.
        Return True

    End Function

    ''' <summary>
    ''' 契約マスタレコードを削除
    ''' </summary>
    ''' <param name="command">コマンド</param>
    ''' <param name="_strTimeout">タイムアウト</param>
    ''' <returns>処理結果　True:成功, False:失敗</returns>
    ''' <remarks></remarks>
    Private Function delKeiyaku(ByVal command As SqlClient.SqlCommand,
                                ByVal _strTimeout As String) As Boolean

        'ログの設定
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim strSql As New StringBuilder
            ' All T_KEIYAKU rows for the contract id are removed, whatever their sequence.
            strSql.Append("DELETE FROM T_KEIYAKU ")
            strSql.Append(" WHERE KEIYAKU_ID = @KEIYAKU_ID ")

            Dim _tblLock As DataTable = CreateParamDataTable()
            AddParamDataTable(_tblLock, "@KEIYAKU_ID", SqlDbType.Int, Me.txtKeiyaku_id.Text)

            ' The command text is logged on both outcomes. A False from ExecSqlCommand and a
            ' caught exception both return False, which the caller turns into a rollback.
            If ExecSqlCommand(command, strSql.ToString, _tblLock, _strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            ' Unlike delSeikyu_Keiyaku, errors here show no message box; only the stack trace is
            ' logged.
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 契約マスタ（履歴）レコードを削除
    ''' </summary>
    ''' <param name="command">コマンド</param>
    ''' <param name="_strTimeout">タイムアウト</param>
    ''' <returns>処理結果　True:成功, False:失敗</returns>
    ''' <remarks></remarks>
    Private Function delKeiyakuRireki(ByVal command As SqlClient.SqlCommand,
                                      ByVal _strTimeout As String) As Boolean

        'ログの設定
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim strSql As New StringBuilder
            ' History rows for every sequence of the contract are removed.
            strSql.Append("DELETE FROM T_KEIYAKU_RIREKI ")
            strSql.Append(" WHERE KEIYAKU_ID = @KEIYAKU_ID ")

            'Sqlコマンド文生成
            Dim _tblLock As DataTable = CreateParamDataTable()
            AddParamDataTable(_tblLock, "@KEIYAKU_ID", SqlDbType.Int, Me.txtKeiyaku_id.Text)

            'Sqlコマンドの実行
            If ExecSqlCommand(command, strSql.ToString, _tblLock, _strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 契約マスタ（賃借）レコードを削除
    ''' </summary>
    ''' <param name="command">コマンド</param>
    ''' <param name="_strTimeout">タイムアウト</param>
    ''' <returns>処理結果　True:成功, False:失敗</returns>
    ''' <remarks></remarks>
    Private Function delKeiyakuChinshaku(ByVal command As SqlClient.SqlCommand,
                                         ByVal _strTimeout As String) As Boolean

        'ログの設定
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim strSql As New StringBuilder
            ' The tenant step targets T_KEIYAKU_TENANT, again by contract id only.
            strSql.Append("DELETE FROM T_KEIYAKU_TENANT ")
            strSql.Append(" WHERE KEIYAKU_ID = @KEIYAKU_ID ")

            'Sqlコマンド文生成
            Dim _tblLock As DataTable = CreateParamDataTable()
            AddParamDataTable(_tblLock, "@KEIYAKU_ID", SqlDbType.Int, Me.txtKeiyaku_id.Text)

            'Sqlコマンドの実行
            If ExecSqlCommand(command, strSql.ToString, _tblLock, _strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 請求マスタレコードを削除
    ''' </summary>
    ''' <param name="command">コマンド</param>
    ''' <param name="_strTimeout">タイムアウト</param>
    ''' <returns>処理結果　True:成功, False:失敗</returns>
    ''' <remarks></remarks>
    Private Function delKeiyakuSeikyu(ByVal command As SqlClient.SqlCommand,
                                      ByVal _strTimeout As String) As Boolean

        'ログの設定
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim strSql As New StringBuilder
            ' Every billing-master row of the contract goes, whatever its kind.
            strSql.Append("DELETE FROM T_KEIYAKU_SEIKYU ")
            strSql.Append(" WHERE KEIYAKU_ID = @KEIYAKU_ID ")

            'Sqlコマンド文生成
            Dim _tblLock As DataTable = CreateParamDataTable()
            AddParamDataTable(_tblLock, "@KEIYAKU_ID", SqlDbType.Int, Me.txtKeiyaku_id.Text)

            'Sqlコマンドの実行
            If ExecSqlCommand(command, strSql.ToString, _tblLock, _strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 請求マスタ（フリーレント）レコードを削除
    ''' </summary>
    ''' <param name="command">コマンド</param>
    ''' <param name="_strTimeout">タイムアウト</param>
    ''' <returns>処理結果　True:成功, False:失敗</returns>
    ''' <remarks></remarks>
    Private Function delKeiyakuSeikyuFreerent(ByVal command As SqlClient.SqlCommand,
                                              ByVal _strTimeout As String) As Boolean

        'ログの設定
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim strSql As New StringBuilder
            ' Free-rent billing rows are held in their own table, so they need this separate
            ' delete.
            strSql.Append("DELETE FROM T_KEIYAKU_SEIKYU_FREERENT ")
            strSql.Append(" WHERE KEIYAKU_ID = @KEIYAKU_ID ")

            'Sqlコマンド文生成
            Dim _tblLock As DataTable = CreateParamDataTable()
            AddParamDataTable(_tblLock, "@KEIYAKU_ID", SqlDbType.Int, Me.txtKeiyaku_id.Text)

            'Sqlコマンドの実行
            If ExecSqlCommand(command, strSql.ToString, _tblLock, _strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    '20181107 フリーレント経過月用の請求マスタ削除処理を追加 START
    ''' <summary>
    ''' 請求マスタ（次回）レコードを削除
    ''' </summary>
    ''' <param name="command">コマンド</param>
    ''' <param name="_strTimeout">タイムアウト</param>
    ''' <returns>処理結果　True:成功, False:失敗</returns>
    ''' <remarks></remarks>
    Private Function delKeiyakuSeikyuNext(ByVal command As SqlClient.SqlCommand,
                                          ByVal _strTimeout As String) As Boolean

        'ログの設定
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim strSql As New StringBuilder
            ' T_KEIYAKU_SEIKYU_NEXT rows are removed by contract id, like the other billing
            ' tables.
            strSql.Append("DELETE FROM T_KEIYAKU_SEIKYU_NEXT ")
            strSql.Append(" WHERE KEIYAKU_ID = @KEIYAKU_ID ")

            'Sqlコマンド文生成
            Dim _tblLock As DataTable = CreateParamDataTable()
            AddParamDataTable(_tblLock, "@KEIYAKU_ID", SqlDbType.Int, Me.txtKeiyaku_id.Text)

            'Sqlコマンドの実行
            If ExecSqlCommand(command, strSql.ToString, _tblLock, _strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function
    '20181107 フリーレント経過月用の請求マスタ削除処理を追加 E N D

    ''' <summary>
    ''' 送金ルールマスタレコードを削除
    ''' </summary>
    ''' <param name="command">コマンド</param>
    ''' <param name="_strTimeout">タイムアウト</param>
    ''' <returns>処理結果　True:成功, False:失敗</returns>
    ''' <remarks></remarks>
    Private Function delSokin(ByVal command As SqlClient.SqlCommand,
                              ByVal _strTimeout As String) As Boolean

        'ログの設定
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim strSql As New StringBuilder


        Try
            ' In T-SQL, DELETE without FROM behaves the same as DELETE FROM.
            strSql.Append("DELETE T_SOKIN_RULE ")
            strSql.Append(" WHERE KEIYAKU_ID = @KEIYAKU_ID ")


            'Sqlコマンド文生成
            Dim _tblLock As DataTable = CreateParamDataTable()
            AddParamDataTable(_tblLock, "@KEIYAKU_ID", SqlDbType.Int, Me.txtKeiyaku_id.Text)

            'Sqlコマンドの実行
            If ExecSqlCommand(command, strSql.ToString, _tblLock, _strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 送金ルールマスタレコードを削除
    ''' </summary>
    ''' <param name="command">コマンド</param>
    ''' <param name="_strTimeout">タイムアウト</param>
    ''' <returns>処理結果　True:成功, False:失敗</returns>
    ''' <remarks></remarks>
    Private Function delKeiyakuSokin(ByVal command As SqlClient.SqlCommand,
                                     ByVal _strTimeout As String) As Boolean

        'ログの設定
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim strSql As New StringBuilder


        Try
            ' This table is separate from T_SOKIN_RULE, which delSokin clears just before.
            strSql.Append("DELETE T_KEIYAKU_SOKIN_RULE ")
            strSql.Append(" WHERE KEIYAKU_ID = @KEIYAKU_ID ")


            'Sqlコマンド文生成
            Dim _tblLock As DataTable = CreateParamDataTable()
            AddParamDataTable(_tblLock, "@KEIYAKU_ID", SqlDbType.Int, Me.txtKeiyaku_id.Text)

            'Sqlコマンドの実行
            If ExecSqlCommand(command, strSql.ToString, _tblLock, _strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 送金控除ルールマスタレコードを削除
    ''' </summary>
    ''' <param name="command">コマンド</param>
    ''' <param name="_strTimeout">タイムアウト</param>
    ''' <returns>処理結果　True:成功, False:失敗</returns>
    ''' <remarks></remarks>
    Private Function delKeiyakuSokinKoujo(ByVal command As SqlClient.SqlCommand,
                                     ByVal _strTimeout As String) As Boolean

        'ログの設定
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim strSql As New StringBuilder


        Try
            ' Deduction-rule rows are removed by contract id.
            strSql.Append("DELETE FROM T_KEIYAKU_SOKIN_KOUJO_RULE ")
            strSql.Append(" WHERE KEIYAKU_ID = @KEIYAKU_ID ")


            'Sqlコマンド文生成
            Dim _tblLock As DataTable = CreateParamDataTable()
            AddParamDataTable(_tblLock, "@KEIYAKU_ID", SqlDbType.Int, Me.txtKeiyaku_id.Text)

            'Sqlコマンドの実行
            If ExecSqlCommand(command, strSql.ToString, _tblLock, _strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 送金ルールマスタレコードを削除
    ''' </summary>
    ''' <param name="command">コマンド</param>
    ''' <param name="_strTimeout">タイムアウト</param>
    ''' <returns>処理結果　True:成功, False:失敗</returns>
    ''' <remarks></remarks>
    Private Function delKeiyakuSokinSosaki(ByVal command As SqlClient.SqlCommand,
                                           ByVal _strTimeout As String) As Boolean

        'ログの設定
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim strSql As New StringBuilder


        Try
            ' Destination-rule rows are the last rule table cleared before bills.
            strSql.Append("DELETE T_KEIYAKU_SOKIN_SOSAKI_RULE ")
            strSql.Append(" WHERE KEIYAKU_ID = @KEIYAKU_ID ")


            'Sqlコマンド文生成
            Dim _tblLock As DataTable = CreateParamDataTable()
            AddParamDataTable(_tblLock, "@KEIYAKU_ID", SqlDbType.Int, Me.txtKeiyaku_id.Text)

            'Sqlコマンドの実行
            If ExecSqlCommand(command, strSql.ToString, _tblLock, _strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 請求マスタレコードを削除
    ''' </summary>
    ''' <param name="command">コマンド</param>
    ''' <param name="_strTimeout">タイムアウト</param>
    ''' <returns>処理結果　True:成功, False:失敗</returns>
    ''' <remarks></remarks>
    Private Function delSeikyu_Keiyaku(ByVal command As SqlClient.SqlCommand,
                                       ByVal _strTimeout As String) As Boolean

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' Starting at True means a contract with no matching bills returns True after an empty
        ' loop.
        Dim _flgResult As Boolean = True
        Dim _tblResult As DataTable

        Try
            ' The ids come from getSeikyuKeiyaku, which joins T_SEIKYU to T_SEIKYUM. An id with
            ' several detail rows therefore appears once per detail row, and a header with no
            ' detail rows is not listed.
            _tblResult = getSeikyuKeiyaku(command)

            For i As Integer = 0 To _tblResult.Rows.Count - 1
                ' The i = 0 test lets the first ID through. After any
                ' failure every later ID is skipped and False is returned.
                If i = 0 OrElse _flgResult Then
                    _flgResult = com.delSeikyum(command, CInt(_tblResult.Rows(i)("SEIKYU_ID")), _strTimeout)
                End If
                If _flgResult Then
                    ' For each id the detail side goes through delSeikyum first, and the header
                    ' delete runs only if that returned True.
                    _flgResult = com.delSeikyu(command, CInt(_tblResult.Rows(i)("SEIKYU_ID")), _strTimeout)
                End If
            Next


            ' The value returned is the result of the last step attempted.
            Return _flgResult

        Catch ex As Exception
            ' Unlike the other delete helpers, an exception here also shows a message box before
            ' False is returned.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' 対象請求ID取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getSeikyuKeiyaku(ByVal command As SqlClient.SqlCommand) As DataTable
        Dim _tblResult As New DataTable
        Dim _sbSelect As New StringBuilder

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            ' The comma list with an equality condition in WHERE acts as an inner join.
            _sbSelect.Append("SELECT ")
            _sbSelect.Append("  T_SEIKYU.SEIKYU_ID ")
            _sbSelect.Append(" FROM ")
            _sbSelect.Append("   T_SEIKYU ")
            _sbSelect.Append("  ,T_SEIKYUM ")
            ' KEIYAKU_ID is unqualified, so it must resolve to a column in only one of the two
            ' joined tables.
            _sbSelect.Append("WHERE KEIYAKU_ID = @KEIYAKU_ID ")
            _sbSelect.Append("  AND T_SEIKYU.SEIKYU_ID = T_SEIKYUM.SEIKYU_ID ")

            Dim _tblParams As DataTable = CreateParamDataTable()

            AddParamDataTable(_tblParams, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)

            _tblResult = GetDataTable(command, _sbSelect.ToString, _tblParams)
            log.Info(mdlCommandTextWithParameters)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace.ToString)
        End Try

        ' On an exception the message is shown and the empty DataTable created at the start is
        ' returned, so the caller's loop runs zero times.
        Return _tblResult


    End Function

#End Region

End Class
