' Saves the room billing screen to the database. UpdateSQL opens one connection and one
' transaction, locks the room, and updates the room and owner records. It then saves each of the
' three billing grids whose change flag is set, and commits only if every step it ran returned
' True. The three InsRoomSeikyu methods each turn the filled rows of one grid into T_ROOM_SEIKYU
' inserts. They reuse the single statement from InsRoomSeikyu_SQL, build a fresh parameter table
' per row, and run on a command whose connection and transaction the caller has already set.
Imports System.Text

Partial Public Class frmRoomEnt
    Inherits Form

    ''' <summary>
    ''' 物件清算登録家賃入力行の新規挿入
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="seq"></param>
    ''' <param name="createDate"></param>
    ''' <param name="strTimeout"></param>
    ''' <returns></returns>
    Private Function InsRoomSeikyu_Maitsuki(ByVal command As SqlClient.SqlCommand,
                                            ByVal seq As Integer,
                                            ByVal createDate As DateTime,
                                            ByVal strTimeout As String) As Boolean
        ' The logger is named after the running method, so log entries from the three grid inserts
        ' can be told apart.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            'ＳＱＬ文生成
            Dim strSQL As New StringBuilder
            ' The statement is built once and reused for every row; only the parameter table
            ' changes from row to row.
            strSQL = InsRoomSeikyu_SQL()

            Dim wDt As DataTable
            Dim intCnt As Integer = 0

            ' Rows are inserted one at a time in grid order. The first failing row stops the loop
            ' and returns False, leaving rows already executed on this command for the caller to
            ' commit or roll back.
            For intCnt = 0 To dgvMaitsuki.Rows.Count - 1

                'キー項目△の行は対象外
                If String.IsNullOrWhiteSpace(dgvMaitsuki.Rows(intCnt).Cells("cmbMaitsuki_Nyukin").Value) Then
                    ' A row whose item cell is Nothing or whitespace is skipped. For example,
                    ' three rows with one blank item cell produce two inserts.
                    Continue For
                End If

                '検索パラメータの設定
                wDt = CreateParamDataTable()
                ' Each row gets a new parameter table, so no value from the previous row carries
                ' over. All 18 parameters named in InsRoomSeikyu_SQL are added, in the same order.
                AddParamDataTable(wDt, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
                AddParamDataTable(wDt, "@ROOM_ID", SqlDbType.Int, seq)
                ' The item code is parsed as an integer. A non-numeric value throws, and the Catch
                ' turns that into a False return for the whole grid.
                AddParamDataTable(wDt, "@NYUKIN_ITEM", SqlDbType.SmallInt, Integer.Parse(dgvMaitsuki.Rows(intCnt).Cells("cmbMaitsuki_Nyukin").Value))
                ' A blank amount cell is passed as an empty string with the Decimal type, and the
                ' optional columns below follow the same rule. This cell is read with ToString
                ' without a Nothing check, so a Nothing value throws and ends in the Catch.
                AddParamDataTable(wDt, "@SEIKYU_GAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvMaitsuki.Rows(intCnt).Cells("txtMaitsuki_Seikyugaku").Value.ToString()), "", dgvMaitsuki.Rows(intCnt).Cells("txtMaitsuki_Seikyugaku").Value))
                AddParamDataTable(wDt, "@TAX_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvMaitsuki.Rows(intCnt).Cells("cmbMaitsuki_Zeikubun").Value.ToString()), "", dgvMaitsuki.Rows(intCnt).Cells("cmbMaitsuki_Zeikubun").Value))
                ' The tax-rate cell is checked for Nothing before ToString, so an unset combo
                ' gives an empty value instead of an exception.
                If IsNothing(dgvMaitsuki.Rows(intCnt).Cells("cmbMaitsuki_Zeiritsu").Value) Then
                    AddParamDataTable(wDt, "@TAX_RATE", SqlDbType.SmallInt, "")
                Else
                    AddParamDataTable(wDt, "@TAX_RATE", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvMaitsuki.Rows(intCnt).Cells("cmbMaitsuki_Zeiritsu").Value.ToString()), "", dgvMaitsuki.Rows(intCnt).Cells("cmbMaitsuki_Zeiritsu").Value))
                End If
                ' This grid supplies no tax amount, entry kind, month count, deposit or remark
                ' data, so in this method those columns are always sent empty.
                AddParamDataTable(wDt, "@TAX_GAKU", SqlDbType.Decimal, "")
                AddParamDataTable(wDt, "@NYUKIN_KBN", SqlDbType.SmallInt, "")
                AddParamDataTable(wDt, "@SEIKYU_MONTH_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvMaitsuki.Rows(intCnt).Cells("cmbMaitsuki_Seikyutsuki").Value.ToString()), "", dgvMaitsuki.Rows(intCnt).Cells("cmbMaitsuki_Seikyutsuki").Value))
                AddParamDataTable(wDt, "@MONTH_CNT", SqlDbType.Decimal, "")
                AddParamDataTable(wDt, "@DEPOSIT_FLG", SqlDbType.SmallInt, "")
                AddParamDataTable(wDt, "@DEPOSIT_KBN", SqlDbType.SmallInt, "")
                AddParamDataTable(wDt, "@BIKO", SqlDbType.VarChar, "")
                ' New rows are always inserted with DFG set to 0.
                AddParamDataTable(wDt, "@DFG", SqlDbType.SmallInt, 0)
                ' The login user fills both audit user columns, and the caller's createDate fills
                ' both time columns, so every row inserted in one call carries the same user and
                ' time.
                AddParamDataTable(wDt, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                AddParamDataTable(wDt, "@CREATEDATE", SqlDbType.DateTime2, createDate)
                AddParamDataTable(wDt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                AddParamDataTable(wDt, "@UPDATETIME", SqlDbType.DateTime2, createDate)

                ''SQL実行
                If Not ExecSqlCommand(command, strSQL.ToString(), wDt, strTimeout) Then
                    ' The command text with its parameters is logged before the failure return
                    ' too, so the values of the failing row can be read in the log.
                    log.Info(mdlCommandTextWithParameters) 'コマンドログ出力
                    Return False
                End If
                log.Info(mdlCommandTextWithParameters) 'コマンドログ出力
            Next

        Catch ex As Exception
            ' Only the stack trace is logged; the caller sees just False and decides what to do
            ' with the transaction.
            log.Error(ex.StackTrace)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' 物件清算登録家賃入力行の新規挿入
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="seq"></param>
    ''' <param name="createDate"></param>
    ''' <param name="strTimeout"></param>
    ''' <returns></returns>
    Private Function InsRoomSeikyu_Keiyaku(ByVal command As SqlClient.SqlCommand,
                                            ByVal seq As Integer,
                                            ByVal createDate As DateTime,
                                            ByVal strTimeout As String) As Boolean
        ' The logger takes this method's name, keeping contract-grid entries separate in the log.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            'ＳＱＬ文生成
            Dim strSQL As New StringBuilder
            strSQL = InsRoomSeikyu_SQL()


            Dim wDt As DataTable
            Dim intCnt As Integer = 0

            ' Rows are read from the contract grid in order, and the first failure returns False
            ' at once.
            For intCnt = 0 To dgvKeiyaku.Rows.Count - 1

                'キー項目△の行は対象外
                If String.IsNullOrWhiteSpace(dgvKeiyaku.Rows(intCnt).Cells("cmbKeiyaku_Nyukin").Value) Then
                    Continue For
                End If

                '検索パラメータの設定
                wDt = CreateParamDataTable()
                AddParamDataTable(wDt, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
                AddParamDataTable(wDt, "@ROOM_ID", SqlDbType.Int, seq)
                ' The item code is parsed as an integer; a non-numeric value throws and ends in
                ' the Catch with False.
                AddParamDataTable(wDt, "@NYUKIN_ITEM", SqlDbType.SmallInt, Integer.Parse(dgvKeiyaku.Rows(intCnt).Cells("cmbKeiyaku_Nyukin").Value))
                AddParamDataTable(wDt, "@SEIKYU_GAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvKeiyaku.Rows(intCnt).Cells("txtKeiyaku_Seikyugaku").Value.ToString()), "", dgvKeiyaku.Rows(intCnt).Cells("txtKeiyaku_Seikyugaku").Value))
                AddParamDataTable(wDt, "@TAX_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvKeiyaku.Rows(intCnt).Cells("cmbKeiyaku_Zeikubun").Value.ToString()), "", dgvKeiyaku.Rows(intCnt).Cells("cmbKeiyaku_Zeikubun").Value))
                If IsNothing(dgvKeiyaku.Rows(intCnt).Cells("cmbKeiyaku_Zeiritsu").Value) Then
                    AddParamDataTable(wDt, "@TAX_RATE", SqlDbType.SmallInt, "")
                Else
                    AddParamDataTable(wDt, "@TAX_RATE", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvKeiyaku.Rows(intCnt).Cells("cmbKeiyaku_Zeiritsu").Value.ToString()), "", dgvKeiyaku.Rows(intCnt).Cells("cmbKeiyaku_Zeiritsu").Value))
                End If
                AddParamDataTable(wDt, "@TAX_GAKU", SqlDbType.Decimal, "")
                AddParamDataTable(wDt, "@NYUKIN_KBN", SqlDbType.SmallInt, "")
                AddParamDataTable(wDt, "@SEIKYU_MONTH_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvKeiyaku.Rows(intCnt).Cells("cmbKeiyaku_Seikyutsuki").Value.ToString()), "", dgvKeiyaku.Rows(intCnt).Cells("cmbKeiyaku_Seikyutsuki").Value))
                ' This grid also supplies a month count, a deposit flag, a deposit kind and a
                ' remark. Each of these is checked for Nothing before ToString, so an untouched
                ' cell gives an empty value rather than an exception.
                If IsNothing(dgvKeiyaku.Rows(intCnt).Cells("txtKeiyaku_Tsuki").Value) Then
                    AddParamDataTable(wDt, "@MONTH_CNT", SqlDbType.Decimal, "")
                Else
                    AddParamDataTable(wDt, "@MONTH_CNT", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvKeiyaku.Rows(intCnt).Cells("txtKeiyaku_Tsuki").Value.ToString()), "", dgvKeiyaku.Rows(intCnt).Cells("txtKeiyaku_Tsuki").Value))
                End If
                ' DEPOSIT_FLG is never passed empty from this grid. A Nothing cell gives 0, and
                ' otherwise the box gives 1 when ticked (True, as a reload also shows a stored 1).
                If IsNothing(dgvKeiyaku.Rows(intCnt).Cells("chkKeiyaku_Azukari").Value) Then
                    AddParamDataTable(wDt, "@DEPOSIT_FLG", SqlDbType.SmallInt, 0)
                Else
                    AddParamDataTable(wDt, "@DEPOSIT_FLG", SqlDbType.SmallInt, IIf(CBool(dgvKeiyaku.Rows(intCnt).Cells("chkKeiyaku_Azukari").Value), 1, 0))
                End If
                ' An unset deposit-kind combo gives an empty value. The kind is read independently
                ' of the deposit checkbox, so a kind can be stored alongside DEPOSIT_FLG 0.
                If IsNothing(dgvKeiyaku.Rows(intCnt).Cells("cmbKeiyaku_Azukari").Value) Then
                    AddParamDataTable(wDt, "@DEPOSIT_KBN", SqlDbType.SmallInt, "")
                Else
                    AddParamDataTable(wDt, "@DEPOSIT_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvKeiyaku.Rows(intCnt).Cells("cmbKeiyaku_Azukari").Value.ToString()), "", dgvKeiyaku.Rows(intCnt).Cells("cmbKeiyaku_Azukari").Value))
                End If
                ' A Nothing or whitespace remark is sent as an empty string; any other text is
                ' passed as it stands.
                If IsNothing(dgvKeiyaku.Rows(intCnt).Cells("txtKeiyaku_Biko").Value) Then
                    AddParamDataTable(wDt, "@BIKO", SqlDbType.VarChar, "")
                Else
                    AddParamDataTable(wDt, "@BIKO", SqlDbType.VarChar, IIf(String.IsNullOrWhiteSpace(dgvKeiyaku.Rows(intCnt).Cells("txtKeiyaku_Biko").Value.ToString()), "", dgvKeiyaku.Rows(intCnt).Cells("txtKeiyaku_Biko").Value))
                End If
                AddParamDataTable(wDt, "@DFG", SqlDbType.SmallInt, 0)
                AddParamDataTable(wDt, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                ' createDate from the caller stamps both time columns, so all rows from this grid
                ' share one time value.
                AddParamDataTable(wDt, "@CREATEDATE", SqlDbType.DateTime2, createDate)
                AddParamDataTable(wDt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                AddParamDataTable(wDt, "@UPDATETIME", SqlDbType.DateTime2, createDate)

                'SQL実行
                If Not ExecSqlCommand(command, strSQL.ToString(), wDt, strTimeout) Then
                    ' The command text with parameters is logged on failure as well as on success.
                    log.Info(mdlCommandTextWithParameters) 'コマンドログ出力
                    Return False
                End If
                log.Info(mdlCommandTextWithParameters) 'コマンドログ出力
            Next

        Catch ex As Exception
            ' Any exception, including a parse failure on the item code, is logged as a stack
            ' trace and reported only as False.
            log.Error(ex.StackTrace)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' 物件清算登録家賃入力行の新規挿入
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="seq"></param>
    ''' <param name="createDate"></param>
    ''' <param name="strTimeout"></param>
    ''' <returns></returns>
    Private Function InsRoomSeikyu_Koshin(ByVal command As SqlClient.SqlCommand,
                                        ByVal seq As Integer,
                                        ByVal createDate As DateTime,
                                        ByVal strTimeout As String) As Boolean
        ' The logger takes this method's name, keeping renewal-grid entries separate in the log.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            'ＳＱＬ文生成
            Dim strSQL As New StringBuilder
            strSQL = InsRoomSeikyu_SQL()


            Dim wDt As DataTable
            Dim intCnt As Integer = 0

            ' Rows are read from the renewal grid in order; a blank item cell skips the row, and
            ' the first failure returns False.
            For intCnt = 0 To dgvKoshin.Rows.Count - 1

                'キー項目△の行は対象外
                If String.IsNullOrWhiteSpace(dgvKoshin.Rows(intCnt).Cells("cmbKoshin_Nyukin").Value) Then
                    Continue For
                End If

                '検索パラメータの設定
                wDt = CreateParamDataTable()
                AddParamDataTable(wDt, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
                AddParamDataTable(wDt, "@ROOM_ID", SqlDbType.Int, seq)
                ' A non-numeric item code throws here, and the Catch turns it into False for the
                ' whole grid.
                AddParamDataTable(wDt, "@NYUKIN_ITEM", SqlDbType.SmallInt, Integer.Parse(dgvKoshin.Rows(intCnt).Cells("cmbKoshin_Nyukin").Value))
                AddParamDataTable(wDt, "@SEIKYU_GAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvKoshin.Rows(intCnt).Cells("txtKoshin_Seikyugaku").Value.ToString()), "", dgvKoshin.Rows(intCnt).Cells("txtKoshin_Seikyugaku").Value))
                AddParamDataTable(wDt, "@TAX_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvKoshin.Rows(intCnt).Cells("cmbKoshin_Zeikubun").Value.ToString()), "", dgvKoshin.Rows(intCnt).Cells("cmbKoshin_Zeikubun").Value))
                ' The tax-rate cell is checked for Nothing before ToString; the amount, tax kind
                ' and billing-month cells above are not.
                If IsNothing(dgvKoshin.Rows(intCnt).Cells("cmbKoshin_Zeiritsu").Value) Then
                    AddParamDataTable(wDt, "@TAX_RATE", SqlDbType.SmallInt, "")
                Else
                    AddParamDataTable(wDt, "@TAX_RATE", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvKoshin.Rows(intCnt).Cells("cmbKoshin_Zeiritsu").Value.ToString()), "", dgvKoshin.Rows(intCnt).Cells("cmbKoshin_Zeiritsu").Value))
                End If
                AddParamDataTable(wDt, "@TAX_GAKU", SqlDbType.Decimal, "")
                AddParamDataTable(wDt, "@NYUKIN_KBN", SqlDbType.SmallInt, "")
                AddParamDataTable(wDt, "@SEIKYU_MONTH_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvKoshin.Rows(intCnt).Cells("cmbKoshin_Seikyutsuki").Value.ToString()), "", dgvKoshin.Rows(intCnt).Cells("cmbKoshin_Seikyutsuki").Value))
                ' Like the contract grid, this grid sends a month count and a remark, each checked
                ' for Nothing first.
                If IsNothing(dgvKoshin.Rows(intCnt).Cells("txtKoshin_Tsuki").Value) Then
                    AddParamDataTable(wDt, "@MONTH_CNT", SqlDbType.Decimal, "")
                Else
                    AddParamDataTable(wDt, "@MONTH_CNT", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvKoshin.Rows(intCnt).Cells("txtKoshin_Tsuki").Value.ToString()), "", dgvKoshin.Rows(intCnt).Cells("txtKoshin_Tsuki").Value))
                End If
                ' This grid carries no deposit columns, so in this method both deposit parameters
                ' are always sent empty.
                AddParamDataTable(wDt, "@DEPOSIT_FLG", SqlDbType.SmallInt, "")
                AddParamDataTable(wDt, "@DEPOSIT_KBN", SqlDbType.SmallInt, "")
                If IsNothing(dgvKoshin.Rows(intCnt).Cells("txtKoshin_Biko").Value) Then
                    AddParamDataTable(wDt, "@BIKO", SqlDbType.VarChar, "")
                Else
                    AddParamDataTable(wDt, "@BIKO", SqlDbType.VarChar, IIf(String.IsNullOrWhiteSpace(dgvKoshin.Rows(intCnt).Cells("txtKoshin_Biko").Value.ToString()), "", dgvKoshin.Rows(intCnt).Cells("txtKoshin_Biko").Value))
                End If
                AddParamDataTable(wDt, "@DFG", SqlDbType.SmallInt, 0)
                AddParamDataTable(wDt, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                ' Both time columns get the caller's createDate, matching the other two grid
                ' inserts made in the same call.
                AddParamDataTable(wDt, "@CREATEDATE", SqlDbType.DateTime2, createDate)
                AddParamDataTable(wDt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                AddParamDataTable(wDt, "@UPDATETIME", SqlDbType.DateTime2, createDate)

                'SQL実行
                If Not ExecSqlCommand(command, strSQL.ToString(), wDt, strTimeout) Then
                    ' The command text with parameters is logged before returning False, so the
                    ' failing row can be traced.
                    log.Info(mdlCommandTextWithParameters) 'コマンドログ出力
                    Return False
                End If
                log.Info(mdlCommandTextWithParameters) 'コマンドログ出力
            Next

        Catch ex As Exception
            ' Exceptions are logged as a stack trace and reported to the caller only as False.
            log.Error(ex.StackTrace)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' 物件清算登録家賃入力の新規挿入
    ''' </summary>
    ''' <returns>ＳＱＬ文</returns>
    Private Function InsRoomSeikyu_SQL() As StringBuilder
        ' Builds the one INSERT shared by the three grid methods. The column list and the VALUES
        ' list must stay in the same order, or values land in the wrong columns. Each @name must
        ' match a name the callers add with AddParamDataTable.
        Dim strSQL As New StringBuilder

        Try
            ' All 18 columns are always listed, so each caller supplies every parameter even when
            ' the value is empty.
            strSQL.Append("INSERT INTO T_ROOM_SEIKYU ")
            strSQL.Append("(BUKKEN_ID")
            strSQL.Append(",ROOM_ID")
            strSQL.Append(",NYUKIN_ITEM")
            strSQL.Append(",SEIKYU_GAKU")
            strSQL.Append(",TAX_KBN")
            strSQL.Append(",TAX_RATE")
            strSQL.Append(",TAX_GAKU")
            strSQL.Append(",NYUKIN_KBN")
            strSQL.Append(",SEIKYU_MONTH_KBN")
            strSQL.Append(",MONTH_CNT")
            strSQL.Append(",DEPOSIT_FLG")
            strSQL.Append(",DEPOSIT_KBN")
            strSQL.Append(",BIKO")
            strSQL.Append(",DFG")
            strSQL.Append(",CREATEID")
            strSQL.Append(",CREATEDATE")
            strSQL.Append(",UPDATEID")
            strSQL.Append(",UPDATETIME")
            strSQL.Append(" ) VALUES ")
            strSQL.Append("(@BUKKEN_ID")
            strSQL.Append(",@ROOM_ID")
            strSQL.Append(",@NYUKIN_ITEM")
            strSQL.Append(",@SEIKYU_GAKU")
            strSQL.Append(",@TAX_KBN")
            strSQL.Append(",@TAX_RATE")
            strSQL.Append(",@TAX_GAKU")
            strSQL.Append(",@NYUKIN_KBN")
            strSQL.Append(",@SEIKYU_MONTH_KBN")
            strSQL.Append(",@MONTH_CNT")
            strSQL.Append(",@DEPOSIT_FLG")
            strSQL.Append(",@DEPOSIT_KBN")
            strSQL.Append(",@BIKO")
            strSQL.Append(",@DFG")
            strSQL.Append(",@CREATEID")
            strSQL.Append(",@CREATEDATE")
            strSQL.Append(",@UPDATEID")
            strSQL.Append(",@UPDATETIME")
            strSQL.Append(" ) ")

        Catch ex As Exception
            Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
        End Try

        Return strSQL

    End Function

    ''' <summary>
    ''' 物件清算登録データ更新
    ''' </summary>
    ''' <returns>0:成功 9:エラー</returns>
    Private Function UpdateSQL() As Integer
        ' The logger takes this method's name for the update path.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            '排他処理用時刻取得
            Dim wk As New Common
            ' The time is taken once before connecting and passed to every update step, so all
            ' changes in one save share one time value.
            Dim nowDate As DateTime = wk.GetDateTime()

            'DB接続
            If Not ConnectionSet(Nothing) Then
                ' If the connection fails, 9 is returned before any transaction exists, and the
                ' Finally still calls ConnectionClose.
                Return 9
            End If

            ' The timeout setting is read once and handed to each step.
            Dim strTimeout As String = GetDBCommandTimeOutSet()
            Using command As SqlClient.SqlCommand = New SqlClient.SqlCommand()
                'トランザクション作成
                Dim tran As SqlClient.SqlTransaction
                ' Every step below runs on this one transaction, so any False rolls back the room,
                ' owner and grid changes together.
                tran = Con.BeginTransaction()

                'コマンドにトランザクション情報をセット
                command.Connection = Con
                command.Transaction = tran

                '部屋台帳更新ロック
                Dim blnRet As Boolean
                ' The room lock comes first. If it fails, none of the updates run and the
                ' transaction is rolled back.
                blnRet = LockRoom(command)

                If blnRet Then
                    blnRet = UpdRoom(command, nowDate, strTimeout)
                End If

                If blnRet Then
                    blnRet = UpdRoomOwn(command, nowDate, strTimeout)
                End If

                ' Each grid is saved only when its flag is set. For example, with only
                ' _blnUpdgvKeiyaku set, the steps run are LockRoom, UpdRoom, UpdRoomOwn and
                ' UpdRoomSeikyu_Keiyaku.
                If blnRet And _blnUpdgvMaitsuki Then
                    blnRet = UpdRoomSeikyu_Maitsuki(command, nowDate, strTimeout)
                End If

                If blnRet And _blnUpdgvKeiyaku Then
                    blnRet = UpdRoomSeikyu_Keiyaku(command, nowDate, strTimeout)
                End If

                If blnRet And _blnUpdgvKoshin Then
                    blnRet = UpdRoomSeikyu_Koshin(command, nowDate, strTimeout)
                End If

                If blnRet Then
                    'コミット
                    tran.Commit()

                    'dirtyフラグを落とす
                    _flgDirty = False
                    ' The flags are cleared only after Commit, so a failed save leaves them set,
                    ' and the next call tries the same grids again.
                    _blnUpdgvMaitsuki = False
                    _blnUpdgvKeiyaku = False
                    _blnUpdgvKoshin = False

                    ' The return inside Using and Try still disposes the command, and the Finally
                    ' closes the connection before the caller gets 0.
                    Return 0
                Else
                    ' Rollback undoes every step run so far, including the lock and any grid
                    ' already saved.
                    tran.Rollback()
                    'エラーの場合、エラーコードを返して終了
                    Return 9
                End If

            End Using

        Catch ex As Exception
            ' An exception in any step, including Commit, is logged and returns 9.
            log.Error(ex.StackTrace)
            Return 9
        Finally

            'DB切断
            ConnectionClose()

        End Try

    End Function

End Class
