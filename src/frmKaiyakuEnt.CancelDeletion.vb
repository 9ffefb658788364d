' Removes one contract sequence and the rows tied to it, then rebuilds the billing that remains,
' all inside one SQL transaction. DeleteSQL opens the connection, starts a transaction on the
' shared connection Con and passes one SqlCommand bound to that transaction to every helper, so
' the deletes and the billing rebuild are committed or rolled back together. Each del* helper
' removes the rows that match the contract id and sequence typed into txtKeiyaku_id and txtKy_seq,
' and returns a Boolean that decides whether the next step runs. getKeiyakuFrom then reads the
' latest remaining bill for the contract, and whether it finds one decides which rebuild path
' DeleteSQL takes.
Imports System.Text
Imports log4net

Partial Public Class frmKaiyakuEnt
    Inherits Form

#Region "SQL群"


    ''' <summary>
    ''' 削除処理
    ''' </summary>
    ''' <returns>0:正常、9:異常</returns>
    Private Function DeleteSQL() As Integer

        ' Each method asks log4net for a logger named after itself, so every log line carries the
        ' name of the method that wrote it.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim strTimeout As String
        ' Read once, so every step of the deletion and rebuild is stamped with the same time.
        Dim nowDate As Date = com.GetDateTime()
        Dim Ret As Boolean = True

        Try

            ' No transaction exists yet at this point, so returning 9 here leaves nothing to roll
            ' back.
            If ConnectionSet(Nothing) = False Then
                Return 9
            End If

            ' Fetched once and passed to every helper that runs a statement.
            strTimeout = GetDBCommandTimeOutSet()

            Using command As SqlClient.SqlCommand = New SqlClient.SqlCommand
                Dim tran As SqlClient.SqlTransaction
                ' Every helper below runs through this one command, and because its Transaction is
                ' set here, all of their statements form a single unit that is committed or rolled
                ' back at the end.
                tran = Con.BeginTransaction()

                command.Connection = Con
                command.Transaction = tran

                ' オーナーのロック
                Ret = lockKaiyaku(command, nowDate, strTimeout)

                ' 契約テーブル削除
                Ret = delKeiyaku(command, strTimeout)

                ' 契約履歴テーブル削除
                If Ret = True Then
                    ' From here on each step runs only while Ret is still True, so the first
                    ' helper that returns False skips all later steps and leads to the rollback.
                    Ret = delKeiyakuRireki(command, strTimeout)
                End If

                ' 契約賃借人テーブル削除
                If Ret = True Then
                    Ret = delKeiyakuChinshaku(command, strTimeout)
                End If

                ' 送金ルールテーブル削除
                If Ret = True Then
                    Ret = delSokin(command, strTimeout)
                End If

                ' 契約解約テーブル削除
                If Ret = True Then
                    Ret = delKaiyaku(command, strTimeout)
                End If

                ' 解約月次テーブル削除
                If Ret = True Then
                    Ret = delKaiyakutsuki(command, nowDate, strTimeout)
                End If

                ' 解約預かりテーブル削除
                If Ret = True Then
                    Ret = delAzukari(command, nowDate, strTimeout)
                End If

                ' 解約費用テーブル削除
                If Ret = True Then
                    Ret = delKaiyakuhi(command, nowDate, strTimeout)
                End If

                ' 解約月次送金テーブル削除
                If Ret = True Then
                    Ret = delKaiyakutsuki_Sokin(command, nowDate, strTimeout)
                End If

                ' 解約費用送金テーブル削除
                If Ret = True Then
                    Ret = delKaiyakuhi_Sokin(command, nowDate, strTimeout)
                End If

                ' 解約送金控除ルール(賃料)テーブル削除
                If Ret = True Then
                    ' The same helper runs twice, once per SEIKYU_TYPE, so the deduction rules for
                    ' rent and for other charges are removed by separate calls.
                    Ret = delKaiyaku_Sokin_Koujo_Rule(command, nowDate, strTimeout, SEIKYU_TYPE.Chinryo)
                End If

                ' 解約送金控除ルール(賃料以外)テーブル削除
                If Ret = True Then
                    Ret = delKaiyaku_Sokin_Koujo_Rule(command, nowDate, strTimeout, SEIKYU_TYPE.Other)
                End If

                ' 請求明細削除
                If Ret = True Then
                    ' Details must go before headers: the subquery in delSeikyum finds its rows
                    ' through the T_SEIKYU headers of this contract and sequence, and once
                    ' delSeikyu has run it would match nothing.
                    Ret = delSeikyum(command, strTimeout)
                End If

                ' 請求削除
                If Ret = True Then
                    Ret = delSeikyu(command, strTimeout)
                End If


                ' 請求再作成
                If Ret = True Then
                    Dim dataTable1 As DataTable

                    ' Runs after this sequence's T_SEIKYU rows are gone inside the transaction, so
                    ' any bill it finds belongs to what is left of the contract; no rows means no
                    ' qualifying bill remains.
                    dataTable1 = getKeiyakuFrom(command)

                    If dataTable1.Rows.Count = 0 Then
                        ' 直前の請求が存在しない場合
                        ' 請求再作成(初回)
                        If Integer.Parse(_frmKL.dgvKeiyakuList.Rows.Item(_frmKL.dgvKeiyakuList.CurrentRow.Index).Cells("colKy_seq").Value) > 1 Then
                            ' Reached when the selected grid row's sequence is above 1;
                            ' txtKy_seq.Text - 1 converts the text to a number and points at the
                            ' earlier sequence, so a sequence of 3 rebuilds billing for sequence
                            ' 2.
                            If Ret = True Then
                                ' 請求再作成(初回)
                                Ret = makeSeikyu_Once(command, txtKeiyaku_id.Text, txtKy_seq.Text - 1, nowDate, strTimeout)
                            End If
                            If Ret = True Then
                                ' getKeiyakuOnce receives 2; makeSeikyu_Cycle runs only when it
                                ' returns rows, and otherwise Ret keeps the result of the one-off
                                ' step.
                                dataTable1 = getKeiyakuOnce(command, 2)
                                If dataTable1.Rows.Count > 0 Then
                                    ' The contract start from the grid is cut to day 1 of its
                                    ' month and moved one month on, so a start on day 15 of month
                                    ' M makes the regular cycle begin on day 1 of month M+1.
                                    Dim DayStartMonth As Date = Date.Parse(Format(Date.Parse(_frmKL.dgvKeiyakuList.Rows.Item(_frmKL.dgvKeiyakuList.CurrentRow.Index).Cells("colKeiyaku_start").Value), "yyyy/MM/01")).AddMonths(1)
                                    ' 請求再作成(初回→定期請求)
                                    Ret = makeSeikyu_Cycle(command, txtKeiyaku_id.Text, txtKy_seq.Text - 1, txtOwn_id.Text, nowDate, strTimeout,
                                                       DayStartMonth,
                                                       CDate(Format(Date.Parse(_frmKL.dgvKeiyakuList.Rows.Item(_frmKL.dgvKeiyakuList.CurrentRow.Index).Cells("colKeiyaku_end").Value), "yyyy/MM/01")),
                                                       dataTable1)
                                End If
                            End If
                        Else
                            ' 請求コピー削除
                            If Ret = True Then
                                ' Sequence 1 or less: the copy rows are deleted first, billing is
                                ' regenerated, and the copy is written again afterwards, so the
                                ' copy is built from the regenerated bills.
                                Ret = delSeikyu_koshin(command, strTimeout)
                            End If
                            ' 請求再作成(定期請求)
                            If Ret = True Then
                                dataTable1 = getKeiyakuOnce(command, 2)
                                If dataTable1.Rows.Count > 0 Then
                                    ' Unlike the path above, the cycle here starts at the contract
                                    ' start month itself rather than the month after it; both ends
                                    ' are cut to day 1 of their month.
                                    Ret = makeSeikyu_Cycle(command, txtKeiyaku_id.Text, txtKy_seq.Text - 1, txtOwn_id.Text, nowDate, strTimeout,
                                                           CDate(Format(Date.Parse(_frmKL.dgvKeiyakuList.Rows.Item(_frmKL.dgvKeiyakuList.CurrentRow.Index).Cells("colKeiyaku_start").Value), "yyyy/MM/01")),
                                                           CDate(Format(Date.Parse(_frmKL.dgvKeiyakuList.Rows.Item(_frmKL.dgvKeiyakuList.CurrentRow.Index).Cells("colKeiyaku_end").Value), "yyyy/MM/01")),
                                                           dataTable1)
                                End If
                            End If
                            ' 請求コピー
                            If Ret = True Then
                                ' Uses the same earlier sequence, the text minus 1, as the rebuild
                                ' above.
                                Ret = insSeikyu_koshin(command, txtKeiyaku_id.Text, txtKy_seq.Text - 1, nowDate, strTimeout)
                            End If
                        End If
                    Else
                        ' 直前の請求が存在する場合
                        Dim DayStartMonth As Date
                        ' The latest bill's month is cut to day 1 and moved one month ahead, so a
                        ' SEIKYU_MONTH on day 20 of month M resumes billing on day 1 of month M+1;
                        ' the owner for the rebuild is taken from that bill, not from txtOwn_id.
                        DayStartMonth = Date.Parse(Format(Date.Parse(dataTable1.Rows(0)("SEIKYU_MONTH")), "yyyy/MM/01")).AddMonths(1)
                        ' 請求再作成(定期請求)
                        Ret = makeSeikyu_Cycle(command, txtKeiyaku_id.Text, txtKy_seq.Text - 1, dataTable1.Rows(0)("OWNER_ID"), nowDate, strTimeout,
                                               DayStartMonth,
                                               CDate(Format(Date.Parse(_frmKL.dgvKeiyakuList.Rows.Item(_frmKL.dgvKeiyakuList.CurrentRow.Index).Cells("colKeiyaku_end").Value), "yyyy/MM/01")),
                                               dataTable1)

                    End If


                End If

                ' Ret holds the outcome of the last step that ran, so a single False anywhere in
                ' the chain discards every delete and rebuild together.
                If Ret = True Then
                    tran.Commit()
                    ' Returning from inside Using disposes the command first; the Finally block
                    ' still runs afterwards and closes the connection.
                    Return 0
                Else
                    tran.Rollback()
                    Return 9
                End If

            End Using

        Catch ex As Exception

            ' エラーした場合にエラーの内容をメッセージボックスに出力する
            MessageBox.Show(ex.Message)
            ' ログ出力　※追加
            log.Error(ex.StackTrace)
            ' Any exception ends here with 9, including a grid value that does not parse as a
            ' number or date.
            Return 9

        Finally

            ' Runs on every exit path, including the early return when ConnectionSet fails.
            ConnectionClose()

        End Try

    End Function

    ''' <summary>
    ''' 契約テーブル削除
    ''' </summary>
    ''' <returns>True:正常、False:異常</returns>
    Private Function delKeiyaku(ByVal command As SqlClient.SqlCommand, ByVal _strTimeout As String) As Boolean

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim sql As StringBuilder = New StringBuilder()
            Dim paramData As DataTable
            ' Matches only the one contract id and sequence shown in the text boxes, so other
            ' sequences of the same contract are kept.
            sql.Append("DELETE FROM T_KEIYAKU ")
            sql.Append("WHERE ")
            sql.Append(" KEIYAKU_ID = @KEIYAKU_ID ")
            sql.Append(" AND KY_SEQ = @KY_SEQ ")

            paramData = CreateParamDataTable()
            ' The text box values are bound as typed parameters, Int for the id and SmallInt for
            ' the sequence, instead of being joined into the SQL text.
            AddParamDataTable(paramData, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(paramData, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)


            ' 契約テーブル削除
            If ExecSqlCommand(command, sql.ToString(), paramData, _strTimeout) = False Then
                ' The command text with its parameter values is logged on both outcomes, so the
                ' log shows the exact statement whether it failed or not.
                log.Info(mdlCommandTextWithParameters)
                Return False
            Else
                log.Info(mdlCommandTextWithParameters)
            End If

            Return True
        Catch ex As Exception
            ' The exception becomes False, so DeleteSQL stops the chain and rolls back instead of
            ' receiving the throw.
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 契約履歴テーブル削除
    ''' </summary>
    ''' <returns>True:正常、False:異常</returns>
    Private Function delKeiyakuRireki(ByVal command As SqlClient.SqlCommand, ByVal _strTimeout As String) As Boolean

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim sql As StringBuilder = New StringBuilder()
            Dim paramData As DataTable
            ' Same pattern as delKeiyaku for the history table; because it runs through the shared
            ' transactional command, its effect is undone if a later step fails.
            sql.Append("DELETE FROM T_KEIYAKU_RIREKI ")
            sql.Append("WHERE ")
            sql.Append(" KEIYAKU_ID = @KEIYAKU_ID ")
            sql.Append(" AND KY_SEQ = @KY_SEQ ")

            paramData = CreateParamDataTable()
            AddParamDataTable(paramData, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(paramData, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)


            ' 契約履歴テーブル削除
            If ExecSqlCommand(command, sql.ToString(), paramData, _strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            Else
                log.Info(mdlCommandTextWithParameters)
            End If

            Return True
        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 契約賃借人テーブル削除
    ''' </summary>
    ''' <returns>True:正常、False:異常</returns>
    Private Function delKeiyakuChinshaku(ByVal command As SqlClient.SqlCommand, ByVal _strTimeout As String) As Boolean

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim sql As StringBuilder = New StringBuilder()
            Dim paramData As DataTable
            ' Removes the tenant rows of the same contract id and sequence.
            sql.Append("DELETE FROM T_KEIYAKU_TENANT ")
            sql.Append("WHERE ")
            sql.Append(" KEIYAKU_ID = @KEIYAKU_ID ")
            sql.Append(" AND KY_SEQ = @KY_SEQ ")

            paramData = CreateParamDataTable()
            AddParamDataTable(paramData, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(paramData, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)


            ' 契約賃借人テーブル削除
            If ExecSqlCommand(command, sql.ToString(), paramData, _strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            Else
                log.Info(mdlCommandTextWithParameters)
            End If

            Return True
        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 送金ルールテーブル削除
    ''' </summary>
    ''' <returns>True:正常、False:異常</returns>
    Private Function delSokin(ByVal command As SqlClient.SqlCommand, ByVal _strTimeout As String) As Boolean

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim sql As StringBuilder = New StringBuilder()
            Dim paramData As DataTable
            ' Removes the remittance rules of the same contract id and sequence.
            sql.Append("DELETE FROM T_SOKIN_RULE ")
            sql.Append("WHERE ")
            sql.Append(" KEIYAKU_ID = @KEIYAKU_ID ")
            sql.Append(" AND KY_SEQ = @KY_SEQ ")

            paramData = CreateParamDataTable()
            AddParamDataTable(paramData, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(paramData, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)

            ' 送金ルールテーブル削除
            If ExecSqlCommand(command, sql.ToString(), paramData, _strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            Else
                log.Info(mdlCommandTextWithParameters)
            End If

            Return True
        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 契約解約テーブル削除
    ''' </summary>
    ''' <returns>True:正常、False:異常</returns>
    Private Function delKaiyaku(ByVal command As SqlClient.SqlCommand, ByVal _strTimeout As String) As Boolean

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim sql As StringBuilder = New StringBuilder()
            Dim paramData As DataTable
            ' Removes the cancellation record of the same contract id and sequence.
            sql.Append("DELETE FROM T_KEIYAKU_CANCEL ")
            sql.Append("WHERE ")
            sql.Append(" KEIYAKU_ID = @KEIYAKU_ID ")
            sql.Append(" AND KY_SEQ = @KY_SEQ ")

            paramData = CreateParamDataTable()
            AddParamDataTable(paramData, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(paramData, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)

            ' 契約解約テーブル削除
            If ExecSqlCommand(command, sql.ToString(), paramData, _strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            Else
                log.Info(mdlCommandTextWithParameters)
            End If

            Return True
        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' 請求明細テーブル削除
    ''' </summary>
    ''' <returns>True:正常、False:異常</returns>
    Private Function delSeikyum(ByVal command As SqlClient.SqlCommand, ByVal _strTimeout As String) As Boolean

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim sql As StringBuilder = New StringBuilder()
            Dim paramData As DataTable
            sql.Append("DELETE FROM T_SEIKYUM ")
            sql.Append("WHERE ")
            ' Detail rows are found through the SEIKYU_ID of this contract's T_SEIKYU headers,
            ' which is why this must run while those headers still exist.
            sql.Append(" SEIKYU_ID IN (SELECT SEIKYU_ID FROM T_SEIKYU WHERE KEIYAKU_ID = @KEIYAKU_ID  AND KY_SEQ = @KY_SEQ)")

            paramData = CreateParamDataTable()
            AddParamDataTable(paramData, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(paramData, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)

            ' 請求明細テーブル削除
            If ExecSqlCommand(command, sql.ToString(), paramData, _strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            Else
                log.Info(mdlCommandTextWithParameters)
            End If

            Return True
        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 請求ヘッダーテーブル削除
    ''' </summary>
    ''' <returns>True:正常、False:異常</returns>
    Private Function delSeikyu(ByVal command As SqlClient.SqlCommand, ByVal _strTimeout As String) As Boolean

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim sql As StringBuilder = New StringBuilder()
            Dim paramData As DataTable
            ' Runs after delSeikyum, so no detail row is left pointing at the headers removed
            ' here.
            sql.Append("DELETE FROM T_SEIKYU ")
            sql.Append("WHERE ")
            sql.Append(" KEIYAKU_ID = @KEIYAKU_ID ")
            sql.Append(" AND KY_SEQ = @KY_SEQ ")

            paramData = CreateParamDataTable()
            AddParamDataTable(paramData, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(paramData, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)

            ' 請求テーブル削除
            If ExecSqlCommand(command, sql.ToString(), paramData, _strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            Else
                log.Info(mdlCommandTextWithParameters)
            End If

            Return True
        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

#End Region

#Region "SQL群"

    ''' <summary>
    ''' 請求再作成用データ取得
    ''' </summary>
    ''' <returns>DataTable</returns>
    Private Function getKeiyakuFrom(ByVal command As SqlClient.SqlCommand) As DataTable
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim sql As StringBuilder = New StringBuilder()
            Dim paramData As DataTable
            Dim dataTable1 As DataTable

            ' Only the contract id filters the inner query, so the latest bill can come from any
            ' sequence of the contract that still has bills.
            sql.Append("SELECT OWNER_ID, SEIKYU_MONTH, SEIKYU_DATE, SEIKYU_GAKU_TOTAL, SEIKYUSAKI_ID, NYUKIN_ITEM, SEIKYU_GAKU, TAX_KBN, TAX_RATE, TAX_GAKU, NYUKIN_KBN, SEIKYU_MONTH_KBN ")
            sql.Append("FROM (")
            sql.Append(" SELECT OWNER_ID, SEIKYU_MONTH, SEIKYU_DATE, SEIKYU_GAKU_TOTAL, SEIKYU_ID, KEIYAKU_ID, KY_SEQ, ")
            ' ROW_NUMBER numbers each contract's bills newest month first, so rank 1 keeps the
            ' bill with the latest SEIKYU_MONTH; when two bills share that month, which one gets
            ' rank 1 is not fixed.
            sql.Append("  ROW_NUMBER() OVER (PARTITION BY KEIYAKU_ID ORDER BY SEIKYU_MONTH DESC) rank ")
            sql.Append(" FROM T_SEIKYU WHERE KEIYAKU_ID = @KEIYAKU_ID ")
            sql.Append(") a ")
            ' The join on id and sequence adds the item and tax columns, giving one result row for
            ' each matching T_KEIYAKU_SEIKYU row of that bill; makeSeikyu_Cycle receives the whole
            ' table.
            sql.Append("LEFT JOIN T_KEIYAKU_SEIKYU b ON a.KEIYAKU_ID = b.KEIYAKU_ID AND a.KY_SEQ = b.KY_SEQ ")
            ' The 0 and 2 are concatenated in as literals, producing the text DFG = 0 AND
            ' NYUKIN_CLASS = 2.
            sql.Append("WHERE rank = 1 AND DFG = " & 0 & " AND NYUKIN_CLASS = " & 2)

            paramData = CreateParamDataTable()
            AddParamDataTable(paramData, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(paramData, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text - 1)

            ' Given the same command that carries the transaction, the read runs inside the
            ' transaction that holds the deletes made earlier in DeleteSQL.
            dataTable1 = GetDataTable(command, sql.ToString(), paramData)

            log.Info(mdlCommandTextWithParameters)

            getKeiyakuFrom = dataTable1

        Catch ex As Exception

            ' エラーした場合にエラーの内容をメッセージボックスに出力する
            MessageBox.Show(ex.Message)
            ' ログ出力　※追加
            log.Error(ex.StackTrace)
            ' After the message box, DeleteSQL receives Nothing; its row count check then throws,
            ' which its own Catch turns into 9.
            Return Nothing

        End Try

    End Function


#End Region

End Class
