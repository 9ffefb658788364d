Imports REMS.CommonStruct

Imports System.IO
Imports System.Text
Imports System.Data.SqlClient
Imports System.Configuration
Imports log4net


Partial Module CommonMdl

    ''' <summary>
    ''' Number of cells each parameter row must supply (name, SqlDbType, value). ExecSQL compares
    ''' its per-row count against this and will not run the statement when a row has fewer.
    ''' </summary>
    Public Const ExecParameterCnt As Integer = 3

    Public Const resNormal As Integer = 0
    Public Const resWarning As Integer = 1
    Public Const resAlert As Integer = 2
    Public Const resError As Integer = 9
    '
    '   接続文字列設定
    '   自動切断処理に対応するため戻り値返す
    '   All OK  → True
    '   ENG Err → False
    '

    Public Function ConnectionSet(Optional ByVal _Con_Ope As SqlConnection = Nothing) As Boolean

        Dim _CommonMsg As New CommonMsg

        ' When the DB settings say no connection is to be made, the function leaves without
        ' assigning a result. The caller then gets the Boolean default False, the same as for a
        ' failed connect.
        If comDBIni.IsGetDbCon = False Then
            Exit Function
        End If

        ' Works on the module-wide connection Con unless a caller passes its own. The operation
        ' log passes its own so that its connection is opened and closed apart from the shared
        ' one.
        Dim wCon As SqlConnection = Con
        If Not IsNothing(_Con_Ope) Then wCon = _Con_Ope

        ' A SqlConnection's connection string cannot be changed while it is open, so an open
        ' connection is closed first. Every call therefore reconnects from scratch.
        If wCon.State = ConnectionState.Open Then
            wCon.Close()
        End If


        ' Built from the four comDBIni values using SQL Server authentication. Persist Security
        ' Info=True keeps the password readable in ConnectionString after Open.
        wCon.ConnectionString = "Data Source=" + comDBIni.ConnectString.DBDataSourceName _
                               + ";Initial Catalog=" + comDBIni.ConnectString.DBServiceName _
                               + ";User ID=" + comDBIni.ConnectString.DBUserName _
                               + ";Password=" + comDBIni.ConnectString.DBPassword _
                               + ";Persist Security Info=True"

        ' A failure to open gives False rather than an exception. A SqlException shows message
        ' E0003 naming the system DB, and any other exception shows its raw text. Callers such as
        ' GetDataTable then return Nothing.
        Try
            wCon.Open()
            Return True
        Catch ex As SqlException
            _CommonMsg.DispMsg("E0003", "不動産賃貸管理システムDB", "", "", "", "", "")
            Return False
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return False
        End Try

    End Function

    '
    '   接続切断
    ''' <summary>
    ''' DBの接続状況をチェックして、接続されている場合は切断する
    ''' </summary>
    Public Function ConnectionClose() As Boolean

        ' Only the shared Con is touched. Any state other than Closed is closed and then disposed.
        If Con.State <> ConnectionState.Closed Then
            Con.Close()
            Con.Dispose()
        End If

    End Function
    '
    '   DBCommandTimeOut
    '
    Public Function GetDBCommandTimeOutSet() As Integer

        ' AppSettings.Get returns Nothing for a missing key, which leaves the 60-second default. A
        ' present but non-numeric value makes Integer.Parse throw FormatException instead of
        ' falling back.
        Dim temp_Timeout_Conf As String = ConfigurationManager.AppSettings.Get("DBCommandTimeOutSet")
        Dim result As Integer = 60
        If Not temp_Timeout_Conf Is Nothing Then
            result = Integer.Parse(temp_Timeout_Conf)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Reads the InitPWLengthSet key as an integer. When the key is missing, init_Pw stays empty
    ''' and Integer.Parse("") throws FormatException, so there is no default and the key must be
    ''' present and numeric.
    ''' </summary>
    Public Function GetInitPWLengthSet() As Integer

        '取得条件："InitPWLengthSet"
        Dim temp_PW_Conf As String = ConfigurationManager.AppSettings.Get("InitPWLengthSet")
        Dim init_Pw As String = ""
        'キー検索し、存在する場合

        If Not IsNothing(temp_PW_Conf) Then
            init_Pw = temp_PW_Conf
        End If

        Return Integer.Parse(init_Pw)

    End Function

    Public Sub GetLog4NetSQLDefaultPath()
        ' Finds the root logger's appender named csLog4NetAppenderName and stores its file path
        ' for CreateCustomLog, so this must run before that. If no such appender exists, the cast
        ' yields Nothing and reading File throws NullReferenceException.
        csLog4NetSQLLogDefaultPath = CType(CType(LogManager.GetLogger(csLog4NetAppenderName).Logger.Repository,
            log4net.Repository.Hierarchy.Hierarchy).Root.GetAppender(csLog4NetAppenderName), log4net.Appender.FileAppender).File
    End Sub

    Public Sub GetLogOutPutLevel()

        '取得条件："Log4NetLevel"
        Dim temp_LogOutLvl_Conf As String = ConfigurationManager.AppSettings.Get("Log4NetLevel")
        ' Falls back to the ERROR level constant when the Log4NetLevel key is absent. The chosen
        ' level text is stored in csLog4NetLvl.
        Dim LogOutLvl As String = log4NetLvl_ERROR

        If Not IsNothing(temp_LogOutLvl_Conf) Then
            LogOutLvl = temp_LogOutLvl_Conf
        End If

        csLog4NetLvl = LogOutLvl

    End Sub

    '---------------------------------------------------------------------------
    '   データベース
    '   SELECTのみ
    '---------------------------------------------------------------------------
    '   中級
    ''' <summary>
    ''' データテーブル取得
    ''' </summary>
    Public Function GetDataTable(ByVal strSQL As String) As DataTable

        ' The table is attached to a DataSet and then filled over the shared Con. ConnectionSet
        ' has already opened Con, and the Finally block closes it after the fill, whether the fill
        ' succeeded or threw.
        Dim dt As New DataTable

        Using ds As New DataSet()

            ds.Tables.Add(dt)

            ' Returns Nothing, not an empty table, when no connection can be made, so callers must
            ' check for Nothing before reading rows.
            If ConnectionSet(Nothing) = False Then
                Return Nothing
            End If

            Using da As New SqlDataAdapter(strSQL, Con)
                Try
                    da.Fill(dt)
                    Return dt
                Catch ex As Exception
                    ' The exception is rethrown unchanged, and the Finally block still closes the
                    ' shared connection as it leaves.
                    Throw
                Finally
                    ConnectionClose()
                End Try
            End Using
        End Using

    End Function
    '   初級
    Public Function GetDataTable(ByVal strSQL As String, ByVal dt As DataTable) As DataTable

        ' Parameterised SELECT. dt holds one row per parameter in the CreateParamDataTable layout
        ' (name, SqlDbType, value), and each row becomes one SqlParameter on a fresh command over
        ' the shared Con.
        Dim dtResult As New DataTable
        Dim rs As SqlDataReader
        Dim row As DataRow
        Dim col As DataColumn
        Dim i As Integer
        ' Holds the three cells of the current parameter row by column position. It is not cleared
        ' between rows, which is why the count check below is needed to stop a blank cell from
        ' reusing the previous row's value.
        Dim aryPara(2) As Object
        Dim paramAllCount As Integer

        Try
            If ConnectionSet(Nothing) = False Then
                Return Nothing
            End If

            '   パラメータをCommandに追加する
            Using command As New SqlCommand()

                command.Connection = Con
                command.CommandType = System.Data.CommandType.Text
                command.CommandText = strSQL.ToString
                ' The timeout is fixed at 60 seconds here instead of being read through
                ' GetDBCommandTimeOutSet.
                command.CommandTimeout = 60
                command.Parameters.Clear()
                mdlCommandTextWithParameters = String.Empty

                For Each row In dt.Rows

                    i = 0
                    paramAllCount = 0

                    For Each col In dt.Columns
                        ' Only non-blank cells are stored and counted, so a value of empty or
                        ' whitespace text counts as missing.
                        If Not String.IsNullOrWhiteSpace(row(col)) Then
                            aryPara(i) = row(col)
                            paramAllCount += 1
                        End If
                        i += 1
                    Next

                    ' A row missing any of name, type or value ends the call with an empty result
                    ' table before the query runs. For example, the row ("@ID", SmallInt, "")
                    ' gives a count of 2 and returns an empty table, not an error.
                    If paramAllCount < 3 Then
                        Return dtResult
                    End If

                    ' The type cell is cast to SqlDbType, so it must hold a SqlDbType value. The
                    ' value cell is bound as given.
                    command.Parameters.Add(CStr(aryPara(0)), CType(aryPara(1), SqlDbType)).Value = aryPara(2)
                Next

                ' Records the SQL with its values substituted in the module-wide debug string,
                ' which setCompanyStruct writes to the log after the call.
                mdlCommandTextWithParameters = CommandTextWithParameters(command)

                rs = command.ExecuteReader
                If rs.HasRows Then
                    ' Load reads the whole reader into the table. With no rows, the table still
                    ' gets the result's columns.
                    dtResult.Load(rs)
                Else
                    dtResult.Load(rs)
                End If
                Return dtResult
            End Using

        Catch ex As Exception

            Throw

        Finally
            ' Closes and disposes the shared Con on every exit, including the empty-result and
            ' exception paths.
            ConnectionClose()
        End Try

    End Function

    '   中級
    Public Function GetDataTable(ByVal command As SqlCommand, _
        ByVal strSQL As String, _
        ByVal dt As DataTable) As DataTable

        ' Binds parameters the same way as the previous overload, but on a caller-owned command.
        ' The caller supplies the connection, any transaction and the timeout; this overload
        ' neither opens nor closes anything.
        Dim dtResult As New DataTable
        Dim rs As SqlDataReader
        Dim row As DataRow
        Dim col As DataColumn
        Dim aryPara(2) As Object

        Try
            '   パラメータをCommandに追加する
            command.CommandType = System.Data.CommandType.Text
            command.CommandText = strSQL.ToString
            ' Clearing first lets one command object be reused for several queries without
            ' parameters from an earlier call carrying over.
            command.Parameters.Clear()
            mdlCommandTextWithParameters = String.Empty

            For Each row In dt.Rows
                Dim i As Integer = 0
                Dim paramAllCount As Integer = 0

                For Each col In dt.Columns
                    If Not String.IsNullOrWhiteSpace(row(col)) Then
                        aryPara(i) = row(col)
                        paramAllCount += 1
                    End If
                    i += 1
                Next

                ' Same rule as above: an incomplete parameter row returns an empty table without
                ' running the query.
                If paramAllCount < 3 Then
                    Return dtResult
                End If

                command.Parameters.Add(CStr(aryPara(0)), CType(aryPara(1), SqlDbType)).Value = aryPara(2)
            Next
            mdlCommandTextWithParameters = CommandTextWithParameters(command)

            rs = command.ExecuteReader
            If rs.HasRows Then
                dtResult.Load(rs)
            Else
                dtResult.Load(rs)
            End If
            Return dtResult

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Single-value lookup. Builds "SELECT target FROM table WHERE k1=v1 AND ..." from strKey, read
    ''' as alternating column and value for intKeyNumber pairs, and returns the target column as
    ''' text.
    ''' </summary>
    Public Function GetTableData(ByVal strTableName As String, _
                                ByVal strTarget As String, _
                                ByVal intKeyNumber As Integer, _
                                ByVal ParamArray strKey() As String) _
                                As String

        Dim sb As New System.Text.StringBuilder()
        Dim rs As SqlDataReader
        Dim strValue As String = String.Empty
        Dim cnt As Integer

        mdlCommandTextWithParameters = String.Empty

        Try
            If ConnectionSet(Nothing) = False Then
                Return Nothing
            End If

            Using command As New SqlCommand()
                command.Connection = Con
                command.CommandType = System.Data.CommandType.Text

                sb.Append(" SELECT ")
                sb.Append(strTarget)
                sb.Append(" FROM ")
                sb.Append(strTableName)
                sb.Append(" WHERE ")
                ' Walks 2*intKeyNumber entries: even indices get "=" after them, and odd ones get
                ' " AND " unless they are last. For example, intKeyNumber 2 with
                ' {"A","1","B","'x'"} gives " WHERE A=1 AND B='x'". Values are pasted verbatim, so
                ' text values must arrive already quoted. strKey needs at least 2*intKeyNumber
                ' entries or indexing throws.
                For cnt = 0 To intKeyNumber * 2 - 1
                    sb.Append(strKey(cnt))
                    If cnt Mod 2 = 0 Then
                        sb.Append("="c)
                    ElseIf cnt < intKeyNumber * 2 - 1 Then
                        sb.Append(" AND ")
                    End If
                Next


                command.CommandText = sb.ToString()
                ' No parameters are bound here, so the debug text is just the built statement.
                mdlCommandTextWithParameters = CommandTextWithParameters(command)

                rs = command.ExecuteReader
                ' Each row overwrites strValue, so with several matches the last row read wins.
                ' With no match the result is an empty string, unlike the Nothing returned on a
                ' failed connect.
                While rs.Read
                    strValue = rs(strTarget).ToString
                End While

                Return strValue
            End Using
        Catch ex As Exception
            Throw
        Finally
            ConnectionClose()
        End Try
    End Function
    ''' <summary>
    ''' Same lookup as the overload above, except the target goes through SQL Server FORMAT with
    ''' strTargetFormat and is aliased back to its own name, so the reader can still fetch it by
    ''' strTarget.
    ''' </summary>
    Public Function GetTableData(ByVal strTableName As String, _
                           ByVal strTarget As String,
                           strTargetFormat As String,
                           ByVal intKeyNumber As Integer, _
                           ByVal ParamArray strKey() As String) _
                           As String

        Dim sb As New System.Text.StringBuilder()
        Dim rs As SqlDataReader
        Dim strValue As String = String.Empty
        Dim cnt As Integer

        mdlCommandTextWithParameters = String.Empty

        Try
            If ConnectionSet(Nothing) = False Then
                Return Nothing
            End If

            Using command As New SqlCommand()
                command.Connection = Con
                command.CommandType = System.Data.CommandType.Text

                sb.Append(" SELECT ")
                sb.Append(" FORMAT( ")
                sb.Append(strTarget)
                sb.Append(", '")
                sb.Append(strTargetFormat)
                ' For example, target AMOUNT with format "#,0" gives " SELECT  FORMAT( AMOUNT,
                ' '#,0') AS AMOUNT". The format text sits inside single quotes, so it must not
                ' contain one itself.
                sb.Append("') AS ")

                sb.Append(strTarget)
                sb.Append(" FROM ")
                sb.Append(strTableName)
                sb.Append(" WHERE ")
                ' Key pairs are joined exactly as in the overload above.
                For cnt = 0 To intKeyNumber * 2 - 1
                    sb.Append(strKey(cnt))
                    If cnt Mod 2 = 0 Then
                        sb.Append("="c)
                    ElseIf cnt < intKeyNumber * 2 - 1 Then
                        sb.Append(" AND ")
                    End If
                Next


                command.CommandText = sb.ToString()
                mdlCommandTextWithParameters = CommandTextWithParameters(command)

                rs = command.ExecuteReader
                While rs.Read
                    strValue = rs(strTarget).ToString
                End While

                Return strValue
            End Using
        Catch ex As Exception
            Throw
        Finally
            ConnectionClose()
        End Try
    End Function


    '---------------------------------------------------------------------------
    '   データベース
    '   INSERT、UPDATE、DELETE処理のみ
    '   TransactionSQLを使用する
    '---------------------------------------------------------------------------
    '   中級
    '1つのDataTableをセット
    Public Function TranSqlCommand(ByVal strSQL As String, _
                                   ByVal dt As DataTable, _
                                   Optional ByVal strTimeout As String = "") As Boolean

        ' Runs one statement in its own transaction on the shared Con, which must already be open.
        ' BeginTransaction is called without ConnectionSet, and Con is left open afterwards.
        Using command As New SqlCommand
            Dim togo As SqlTransaction = Con.BeginTransaction

            command.Connection = Con
            command.Transaction = togo
            ' Blank timeout text uses the configured default, or 60 when the key is absent.
            ' Otherwise the text must parse as a whole number of seconds, or Integer.Parse throws.
            If String.IsNullOrWhiteSpace(strTimeout) Then
                command.CommandTimeout = GetDBCommandTimeOutSet()
            Else
                command.CommandTimeout = Integer.Parse(strTimeout)
            End If

            Try

                ' When ExecSQL returns False (an incomplete parameter row, a negative affected
                ' count, or an INSERT touching no rows), the transaction is rolled back without
                ' throwing. The caller sees False, and no changes are kept.
                If ExecSQL(command, strSQL, dt) Then
                    togo.Commit()
                    Return True
                Else
                    togo.Rollback()
                    Return False
                End If

            Catch ex As Exception
                'ロールバック。
                '変更されたデータはすべて変更される前の状態に戻されます
                togo.Rollback()
                ' Exceptions still propagate after the rollback; only the False path is silent.
                Throw
            End Try
        End Using

    End Function

    '   中級
    '一つのcommand中に複数のExecSqlCommandを発行する場合、commandのcommandtext内容が上書き(前の内容が消えて後の内容に置き換わる)されるため、
    'commandtextを使った処理の最初でnewし、使い終わったらnothingにしてやる必要がある。そのため呼び元で行っています。
    Public Function ExecSqlCommand(ByVal command As SqlCommand, _
                                   ByVal strSQL As String, _
                                   ByVal dt As DataTable, _
                                   Optional ByVal strTimeout As String = "") As Boolean

        ' Same timeout rule as TranSqlCommand.
        If String.IsNullOrWhiteSpace(strTimeout) Then
            command.CommandTimeout = GetDBCommandTimeOutSet()
        Else
            command.CommandTimeout = Integer.Parse(strTimeout)
        End If
        Try

            ' No transaction is begun or ended here. If the caller set command.Transaction,
            ' committing or rolling back on the returned Boolean is the caller's job.
            If ExecSQL(command, strSQL, dt) Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Binds dt as parameters on command, runs strSQL with ExecuteNonQuery and reports success as a
    ''' Boolean. The command must already carry an open connection and, if one is active, its
    ''' transaction.
    ''' </summary>
    Public Function ExecSQL(ByVal command As SqlCommand, _
                            ByVal strSQL As String, _
                            ByVal dt As DataTable) _
                            As Boolean

        Dim row As DataRow
        Dim col As DataColumn
        Dim aryPara(2) As Object


        Try
            command.CommandText = strSQL
            command.Parameters.Clear()
            mdlCommandTextWithParameters = String.Empty

            Dim i As Integer
            Dim paramAllCount As Integer

            For Each row In dt.Rows
                i = 0
                paramAllCount = 0

                For Each col In dt.Columns
                    ' The DBNull test comes first with AndAlso, so the whitespace test runs only
                    ' on non-null values.
                    If Not IsDBNull(row(col)) AndAlso Not String.IsNullOrWhiteSpace(row(col)) Then
                        aryPara(i) = row(col)
                        paramAllCount += 1
                    ElseIf i = 2 Then
                        aryPara(i) = SqlTypes.SqlString.Null
                        paramAllCount += 1
                    End If
                    i += 1
                Next

                ' Returns before later rows are bound and before execution, so nothing is written.
                If paramAllCount < ExecParameterCnt Then
                    Return False
                End If

                command.Parameters.Add(CStr(aryPara(0)), CType(aryPara(1), SqlDbType)).Value = aryPara(2)
            Next

            mdlCommandTextWithParameters = CommandTextWithParameters(command)
            Dim effectCount As Integer = command.ExecuteNonQuery()

            ' ExecuteNonQuery gives the affected row count for INSERT, UPDATE and DELETE and -1
            ' for other statements, so -1 is reported as failure. Zero rows is a failure only when
            ' the first six characters of the debug text contain INSERT; an UPDATE or DELETE that
            ' matches nothing still returns True.
            If effectCount < 0 Then
                Return False
            ElseIf effectCount = 0 Then
                'INSERT文でレコードが0件の場合エラー
                If mdlCommandTextWithParameters.Substring(0, 6).Contains("INSERT") Then
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Messageの入っているDBをDictionaryにセット
    ''' </summary>
    ''' <remarks></remarks>
    Public Function MsgInit() As Boolean

        Dim _CommonMsg As New CommonMsg

        ' The Boolean from CommonMsg.InitMsg is returned unchanged.
        Return _CommonMsg.InitMsg()

    End Function


    Public Sub SetLoginTantosha(ByVal dt As DataTable)
        ' Uses only the first row, and an empty table throws on Rows(0). The table must hold
        ' USER_ID, USER_MEI and ROLE_ID columns.
        Dim dr As DataRow = dt.Rows(0)
        sLoginInfo.SetLoginInfo(dr.Item("USER_ID").ToString, _
                                dr.Item("USER_MEI").ToString, _
                                dr.Item("ROLE_ID").ToString)


    End Sub
    Public Sub SetCompanyInfo(ByVal dt As DataTable)
        ' Uses only row 0. Integer, decimal and date columns go through ToString and then CInt,
        ' CDec or CDate, so a DBNull in any of them becomes empty text and the conversion throws
        ' InvalidCastException. Text columns accept NULL as an empty string.
        Dim dr As DataRow = dt.Rows(0)

        sCompanyInfo.SetLoginInfo(CInt(dr.Item("COMPANY_ID").ToString), _
                            dr.Item("COMPANY_MEI").ToString, _
                            dr.Item("COMPANY_MEI_KANA").ToString, _
                            dr.Item("DAIHYO_MEI").ToString, _
                            dr.Item("TEL").ToString, _
                            dr.Item("FAX").ToString, _
                            dr.Item("MAIL").ToString, _
                            dr.Item("POST_CD").ToString, _
                            dr.Item("ADDR1").ToString, _
                            dr.Item("ADDR2").ToString, _
                            dr.Item("ADDR3").ToString, _
                            CInt(dr.Item("TAX_HASU_KBN").ToString), _
                            CInt(dr.Item("DAILY_CALC_KETA").ToString), _
                            CInt(dr.Item("DAILY_CALC_HASU_KBN").ToString), _
                            CInt(dr.Item("KANRI_FEE_CALC_KETA").ToString), _
                            CInt(dr.Item("KANRI_FEE_CALC_HASU_KBN").ToString), _
                            CInt(dr.Item("OTHER_HASU_KBN").ToString), _
                            CInt(dr.Item("NYUKIN_MONTH_KBN").ToString), _
                            CInt(dr.Item("NYUKIN_DATE_KBN").ToString), _
                            CInt(dr.Item("SOKIN_MONTH_KBN").ToString), _
                            CInt(dr.Item("SOKIN_DATE").ToString), _
                            CInt(dr.Item("CALC_RULE").ToString), _
                            CInt(dr.Item("TAX_INC_KBN").ToString), _
                            CDec(dr.Item("TEIGAKU").ToString), _
                            CInt(dr.Item("KANRI_FEE_KAZEI_KBN").ToString), _
                            CInt(dr.Item("KANRI_FEE_INC_KBN").ToString), _
                            CInt(dr.Item("KANRI_FEE_SEIKYU_KBN_KEIYAKU").ToString), _
                            CInt(dr.Item("KANRI_FEE_SEIKYU_KBN_CANCEL").ToString), _
                            CInt(dr.Item("MANGAKU_SOKIN_KBN").ToString), _
                            CInt(dr.Item("SEIKYU_MONTH_KBN").ToString), _
                             CInt(dr.Item("SEIKYU_DATE").ToString), _
                             CInt(dr.Item("MATCH_1").ToString), _
                             CInt(dr.Item("MATCH_2").ToString), _
                             CInt(dr.Item("MATCH_3").ToString), _
                             CInt(dr.Item("FUKUSU_SEIKYU_PTN").ToString), _
                             CDec(dr.Item("KOTEIGAKU").ToString), _
                             CInt(dr.Item("AUTO_HIWARI_CALC").ToString), _
                             CInt(dr.Item("KEIYAKU_STATUS_DEFAULT").ToString), _
                            CDate(dr.Item("OWN_START_DATE_DEFAULT").ToString), _
                            CInt(dr.Item("SOKIN_PROCESSING_FLG").ToString), _
                            CInt(dr.Item("MACHING_PROCESSING_FLG").ToString), _
                            CInt(dr.Item("CANCEL_DAYS").ToString), _
                            CInt(dr.Item("EMPTY_COUNT_L").ToString), _
                            CInt(dr.Item("EMPTY_COUNT_H").ToString), _
                            CInt(dr.Item("EMPTY_COUNT_ALERT").ToString), _
                            CDec(dr.Item("CANCEL_RATE_L").ToString), _
                            CDec(dr.Item("CANCEL_RATE_H").ToString), _
                            CInt(dr.Item("CANCEL_RATE_ALERT").ToString), _
                            CInt(dr.Item("EMPTY_KIKAN_L").ToString), _
                            CInt(dr.Item("EMPTY_KIKAN_H").ToString), _
                            CInt(dr.Item("EMPTY_KIKAN_ALERT").ToString), _
                            CDec(dr.Item("YACHIN_MIKAISHU_L").ToString), _
                            CDec(dr.Item("YACHIN_MIKAISHU_H").ToString), _
                            CInt(dr.Item("YACHIN_MIKAISHU_ALERT").ToString), _
                            dr.Item("REG_NUMBER").ToString)

    End Sub

    ''' <summary>
    ''' nullのときに、value:0を返す関数
    ''' </summary>
    ''' <param name="objValue">変換前値</param>
    ''' <returns>変換後値</returns>
    Public Function NullToZero(ByVal objValue As Object) As Long

        ' DBNull gives 0. Anything else is parsed from its text as a whole number, so "42" gives
        ' 42, while "4.5" or non-numeric text throws FormatException.
        If IsDBNull(objValue) Then
            Return 0
        Else
            Return Long.Parse(objValue)
        End If
    End Function

    ''' <summary>
    ''' nullのときに、value:String.Empty を返す関数
    ''' </summary>
    ''' <param name="objValue">変換前値</param>
    ''' <returns>変換後値</returns>
    Public Function NullToBlank(ByVal objValue As Object) As String

        ' Only DBNull maps to empty. Every other value, numbers and dates included, is returned as
        ' its ToString text.
        If IsDBNull(objValue) Then
            Return String.Empty
        Else
            Return objValue.ToString()
        End If
    End Function

    ''' <summary>
    ''' 操作ログデータのprivateデータセット
    ''' </summary>
    ''' <param name="intLOG_KIND">ログ種別</param>
    ''' <param name="strHASSEI_MOTO">発生元</param>
    ''' <param name="strMessege">メッセージ</param>
    Public Function CreateOperationLog(intLOG_KIND As Short, strHASSEI_MOTO As String, strMessege As String) As CommonStruct.OpeLog

        Dim _OpeLog As New OpeLog

        Try
            'メッセージ格納
            Dim strSetMessege As String

            ' Messages longer than csMsgMaxLength are cut to that length with LSet. For example,
            ' with a limit of 10, a 15-character message keeps its first 10 characters; shorter
            ' messages pass unchanged.
            If Len(strMessege) > csMsgMaxLength Then
                strSetMessege = LSet(strMessege, csMsgMaxLength)
            Else
                strSetMessege = strMessege
            End If

            _OpeLog.SetOpeLog(intLOG_KIND, _
                              strHASSEI_MOTO, _
                              strSetMessege)

            Return _OpeLog

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' 操作ログデータを登録
    ''' </summary>
    Public Function FuncOperationLog(ByVal sOpeLog As CommonStruct.OpeLog) As Boolean

        Dim _CommonMsg As New CommonMsg

        Dim sb As New System.Text.StringBuilder
        ' This local connection hides the module-wide Con inside this method, so writing a log
        ' entry does not close or reopen the shared connection.
        Dim Con As New SqlConnection

        Dim dt As DataTable
        'ロガー
        Dim Log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            '操作ログの登録処理
            sb.Append("INSERT INTO T_OPERATIONLOG ")
            sb.Append(" (OPERATIONLOG_NO ")
            sb.Append(" ,OPERATION_DATE ")
            sb.Append(" ,LOG_KIND ")
            sb.Append(" ,OP_USER_ID ")
            sb.Append(" ,HASSEI_MOTO ")
            sb.Append(" ,MESSEGE ")
            sb.Append(" ,CREATEID ")
            sb.Append(" ,CREATEDATE ")
            sb.Append(" ,UPDATEID ")
            sb.Append(" ,UPDATETIME ")
            sb.Append(" ) VALUES ")
            ' The log number is the current year's four digits followed by the next seq_ope value
            ' padded to eight digits, cast to numeric. For example, year YYYY with sequence value
            ' 123 gives YYYY00000123.
            sb.Append(" (CAST(CONCAT(FORMAT(GETDATE(), 'yyyy') , FORMAT(NEXT VALUE FOR seq_ope, 'D8')) AS numeric) ")
            sb.Append(" ,SYSDATETIME() ")
            sb.Append(" ,@LOG_KIND ")
            sb.Append(" ,@OP_USER_ID ")
            sb.Append(" ,@HASSEI_MOTO ")
            sb.Append(" ,@MESSEGE ")
            sb.Append(" ,@CREATEID ")
            sb.Append(" ,SYSDATETIME() ")
            sb.Append(" ,@UPDATEID ")
            sb.Append(" ,SYSDATETIME() ")
            sb.Append(" ) ")

            ' Uses the standard three-column parameter table so ExecSQL can bind each row as name,
            ' type and value.
            dt = CommonMdl.CreateParamDataTable()

            Dim wLoginUserID As String

            wLoginUserID = sLoginInfo.LoginUserID

            '初回起動処理・システム初期メニュー画面対応
            If String.IsNullOrEmpty(wLoginUserID) Then
                wLoginUserID = CommonMdl.csSystemUserID
            End If

            CommonMdl.AddParamDataTable(dt, "@LOG_KIND", SqlDbType.SmallInt, sOpeLog.LogKind)
            CommonMdl.AddParamDataTable(dt, "@OP_USER_ID", SqlDbType.VarChar, wLoginUserID)
            CommonMdl.AddParamDataTable(dt, "@HASSEI_MOTO", SqlDbType.VarChar, sOpeLog.Hasseimoto)
            CommonMdl.AddParamDataTable(dt, "@MESSEGE", SqlDbType.NVarChar, sOpeLog.Messege)
            CommonMdl.AddParamDataTable(dt, "@CREATEID", SqlDbType.VarChar, wLoginUserID)
            CommonMdl.AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, wLoginUserID)

            Try
                'ログ設定有の場合
                If ConnectionSet(Con) = False Then
                    Return True
                Else
                    Using command As New SqlCommand
                        ' The entry is written in its own transaction on the local connection and
                        ' committed only when ExecSQL returns True.
                        Dim togo As SqlTransaction = Con.BeginTransaction

                        command.Connection = Con
                        command.Transaction = togo
                        command.CommandTimeout = GetDBCommandTimeOutSet()

                        Try

                            If ExecSQL(command, sb.ToString, dt) Then
                                togo.Commit()
                                Return True
                            Else
                                togo.Rollback()
                                Return False
                            End If

                        Catch ex As Exception
                            'ロールバック。
                            '変更されたデータはすべて変更される前の状態に戻されます
                            togo.Rollback()
                            ' Errors are not rethrown here. Each failure path logs through log4net
                            ' and returns False, so the caller learns of a failed write only from
                            ' the Boolean.
                            Log.Error(ex.Message())

                            Return False
                        End Try
                    End Using
                End If

            Catch ex As SqlException
                ' A SqlException reaching here shows message E0003 to the user and writes the same
                ' message text to the log.
                _CommonMsg.DispMsg("E0003", "不動産賃貸管理システムDB", "", "", "", "", "")
                Log.Error(_CommonMsg.GetMsg("E0003", "不動産賃貸管理システムDB", "", "", "", ""))
                Return False
            Catch ex As Exception
                Log.Error(ex.Message())
                Return False
            Finally

                ' Runs on every exit from the inner block, so the local connection is closed and
                ' disposed whether or not the entry was written.
                If Con.State <> ConnectionState.Closed Then
                    Con.Close()
                    Con.Dispose()
                End If

            End Try

        Catch ex As Exception
            ' Catches failures while preparing the statement and parameters, such as in
            ' AddParamDataTable, and reports them as False.
            Log.Error(ex.Message())
            Return False
        End Try

    End Function

    Public Function CreateParamDataTable() As DataTable

        ' ExecSQL and the GetDataTable overloads read these three columns by position (0 name, 1
        ' SqlDbType, 2 value), so their order must not change.
        Dim dt As New DataTable

        ' The column names come from csBindName, csSqlDbType and csValue, which AddParamDataTable
        ' writes by name.
        dt.Columns.Add(csBindName, Type.GetType("System.String"))
        dt.Columns.Add(csSqlDbType, Type.GetType("System.Object"))
        dt.Columns.Add(csValue, Type.GetType("System.Object"))

        Return dt

    End Function

    ''' <summary>
    ''' Appends one parameter row. objType must be a SqlDbType because the executors cast that cell
    ''' to SqlDbType. Returns True or throws.
    ''' </summary>
    Public Function AddParamDataTable(ByRef dt As DataTable, _
                                      ByVal strName As String, _
                                      ByVal objType As Object, _
                                      ByVal objValue As Object) As Boolean

        Try
            Dim dr As DataRow = dt.NewRow

            dr(csBindName) = strName
            dr(csSqlDbType) = objType
            dr(csValue) = objValue

            dt.Rows.Add(dr)

            Return True
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' SQLとパラメータをDEBUG用に結合
    ''' </summary>
    Public Function CommandTextWithParameters(command As SqlCommand) As String

        ' Builds a readable copy of the SQL for logs by replacing each parameter marker, in
        ' collection order, with its value as text. The command itself is not changed.
        Dim queryString As String = command.CommandText
        Dim param As SqlParameter

        For Each param In command.Parameters
            ' A null SqlString value shows as the text "Null", which is removed here so that a
            ' NULL parameter is treated as blank below.
            Dim wValue As String = param.Value.ToString.Replace("Null", "")

            ' Date and text types are shown in single quotes, with blank values as ''. For
            ' example, @OP_USER_ID "admin" becomes 'admin'.
            If param.SqlDbType = SqlDbType.Date _
                OrElse param.SqlDbType = SqlDbType.DateTime _
                OrElse param.SqlDbType = SqlDbType.DateTime2 Then

                If String.IsNullOrWhiteSpace(wValue) Then
                    queryString = ParamReplace(queryString, param.ParameterName, "''")
                Else
                    queryString = ParamReplace(queryString, param.ParameterName, "'" & wValue & "'")
                End If

            ElseIf param.SqlDbType = SqlDbType.VarChar _
                OrElse param.SqlDbType = SqlDbType.NVarChar Then

                If String.IsNullOrWhiteSpace(wValue) Then
                    queryString = ParamReplace(queryString, param.ParameterName, "''")
                Else
                    queryString = ParamReplace(queryString, param.ParameterName, "'" & wValue & "'")
                End If
            Else
                ' All other types are written bare, so @LOG_KIND 3 becomes 3, and a blank or NULL
                ' value is written as the word Null.
                If String.IsNullOrWhiteSpace(wValue) Then
                    queryString = ParamReplace(queryString, param.ParameterName, "Null")
                Else
                    queryString = ParamReplace(queryString, param.ParameterName, wValue)
                End If
            End If

        Next

        Return queryString

    End Function

    Private Function ParamReplace(strQuery As String, ByVal target As String, ByVal replacement As String) As String

        If strQuery.Contains(target & "_") Then
            strQuery = Replace(strQuery, target, replacement, , 1)
        Else
            strQuery = Replace(strQuery, target, replacement)
        End If

        Return strQuery

    End Function

    '
    '   MD5ハッシュ作成
    Public Function GetHashValue(ByVal strValue As String) As String

        ' Hashes the UTF-8 bytes of strValue with MD5 and returns them as lowercase hex, two
        ' characters per byte, so the result is always 32 characters.
        Dim sb As New System.Text.StringBuilder
        Dim byteValues As Byte() = System.Text.Encoding.UTF8.GetBytes(strValue)

        ' MD5.Create with a name looks up the implementation by that name through CryptoConfig.
        Dim byteHash As Byte() = System.Security.Cryptography.MD5.Create("System.Security.Cryptography.MD5").ComputeHash(byteValues)

        Dim b As Byte
        For Each b In byteHash
            sb.Append(b.ToString("x2"))
        Next

        Return sb.ToString

    End Function

    ''' <summary>
    ''' Uses the same UTF-8 and lowercase-hex scheme as GetHashValue, but with SHA-256, giving 64
    ''' characters. The two functions give different strings for the same input, so stored values
    ''' from one cannot be checked with the other.
    ''' </summary>
    Public Function GetSHA256Hash(ByVal strValue As String) As String
        'string型の文字列をbyte配列に変換する	
        Dim sb As New System.Text.StringBuilder
        Dim byteValues As Byte() = System.Text.Encoding.UTF8.GetBytes(strValue)

        'ハッシュ値作成
        Dim byteHash As Byte() = System.Security.Cryptography.SHA256.Create().ComputeHash(byteValues)
        '作成したハッシュ値を文字列に変換
        Dim b As Byte
        For Each b In byteHash
            sb.Append(b.ToString("x2"))
        Next

        Return sb.ToString
    End Function

    ''' <summary>
    ''' 各処理毎にログファイルを作成する
    ''' </summary>
    ''' <param name="strFunctionName">処理名</param>
    Public Sub CreateCustomLog(ByVal strFunctionName As String)

        ' This is the same root appender that GetLog4NetSQLDefaultPath reads, so changing its file
        ' redirects all later output of that appender.
        Dim appender As log4net.Appender.FileAppender =
            CType(CType(LogManager.GetLogger(csLog4NetAppenderName).Logger.Repository,
            log4net.Repository.Hierarchy.Hierarchy).Root.GetAppender(csLog4NetAppenderName), log4net.Appender.FileAppender)

        ' Drops the last 12 characters of the stored default path and replaces the appender name
        ' inside it with strFunctionName. The stored path must be longer than 12 characters or
        ' Substring throws, and GetLog4NetSQLDefaultPath must have run first.
        Dim strFileName As String = csLog4NetSQLLogDefaultPath.Substring(0, _
                                                             csLog4NetSQLLogDefaultPath.Length - 12 _
                                        ).Replace(csLog4NetAppenderName, strFunctionName)

        If Not String.IsNullOrEmpty(strFileName) Then
            appender.File = strFileName
            ' ActivateOptions makes the appender reopen on the new File; setting File alone does
            ' not switch the output.
            appender.ActivateOptions()
        End If

    End Sub

    ''' <summary>
    ''' データグリッド内のデータクリア
    ''' </summary>
    ''' <param name="dataTable"></param>
    ''' <remarks></remarks>
    Public Sub ClearDataGridList(ByRef dataTable As DataTable)

        ' Removes every row and commits the change, leaving the columns in place and no pending
        ' row state. Nothing is a no-op.
        If dataTable IsNot Nothing Then
            dataTable.Rows.Clear()
            dataTable.AcceptChanges()
        End If

    End Sub

#Region "会社マスタから会社正式名称の取得"
    ''' <summary>
    ''' 会社マスタから会社正式名称の取得処理
    ''' </summary>
    Public Sub setCompanyStruct()
        ' Loads the company row whose ID comes from the Company_id app setting and fills
        ' sCompanyInfo from it through SetCompanyInfo.
        Dim strLogMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
        'ロガー
        Dim Log As ILog = log4net.LogManager.GetLogger(strLogMethodName)
        Dim CommonMsg As New CommonMsg
        Dim sb As New StringBuilder

        sb.Append("SELECT * FROM M_COMPANY")
        sb.Append(" WHERE COMPANY_ID = @COMPANY_ID ")

        Dim paraDt As DataTable = CreateParamDataTable()
        ' The setting's text is bound as a SmallInt value, so it must be a number within SmallInt
        ' range when the query runs.
        CommonMdl.AddParamDataTable(paraDt, "@COMPANY_ID", SqlDbType.SmallInt, ConfigurationManager.AppSettings.Get("Company_id"))
        Dim dt As DataTable = GetDataTable(sb.ToString(), paraDt)

        ' Logs the SQL with substituted values that GetDataTable left in
        ' mdlCommandTextWithParameters.
        Log.Info(mdlCommandTextWithParameters)

        ' SetCompanyInfo reads row 0, so a missing company throws there; any extra rows are
        ' ignored.
        SetCompanyInfo(dt)
    End Sub
#End Region

#Region "消費税計算"
    ''' <summary>
    ''' 消費税計算処理
    ''' </summary>
    Public Function CalcTax(Kingaku As Decimal, Zeiristu As Integer) As Decimal
        ' Tax is Kingaku times the rate percent, rounded to whole units according to the company's
        ' rounding setting. For example, 1055 at 10 gives 105.5, which becomes 105 for floor, 106
        ' for round (halves away from zero) and 106 for ceiling.
        Dim wariKingaku As Decimal = 0D

        '消費税
        Select Case sCompanyInfo.Taxhasukbn
            Case CommonMdl.intHashKbn_Floor
                wariKingaku = Math.Floor(Kingaku * Zeiristu _
                                        / 100)

            Case CommonMdl.intHashKbn_Round
                wariKingaku = Math.Round(Kingaku * Zeiristu _
                                        / 100, MidpointRounding.AwayFromZero)
            Case CommonMdl.intHashKbn_CEILING
                wariKingaku = Math.Ceiling(Kingaku * Zeiristu _
                                           / 100)
        End Select

        ' If the company's setting matches none of the three cases, 0 is returned.
        Return wariKingaku

    End Function
#End Region

#Region "既に表示している帳票の画面の再度の表示時、２つ以上開かないようにする処理"
    ''' <summary>
    ''' 既に表示している帳票の画面の再度の表示時、２つ以上開かないようにする処理
    ''' </summary>
    Public Function CloseExistingForm(formType As Type) As Boolean
        'すべての既存フォームを列挙
        For Each existingForm As Form In Application.OpenForms
            ' 特定のフォームを検索
            If existingForm.GetType() Is formType Then
                '見つかった場合、非表示
                existingForm.Hide()
                ' Only the first open form whose exact type equals formType is hidden, and True is
                ' returned; a subclass does not match. The form stays in OpenForms. False means no
                ' form of that type was open.
                Return True
            End If
        Next

        Return False
    End Function
#End Region

    ''' <summary>
    ''' Takes the counts (SPAN) of a query's rows by SAKUSEI_MOTO_KBN: kbn 1 into col(0), kbn 3
    ''' into col(1) and kbn 2 into col(2). A kbn without a row leaves its count as it is.
    ''' </summary>
    Public Sub SetSpanBySakuseiMotoKbn(ByVal data As DataTable, ByVal col() As Integer)
        ' Rows with any other kbn are ignored, and a later row with the same kbn overwrites an
        ' earlier one. col needs at least three elements once kbn 2 appears, and a DBNull in
        ' either column makes CInt throw.
        For Each row As DataRow In data.Rows
            Select Case CInt(row("SAKUSEI_MOTO_KBN"))
                Case 1
                    col(0) = CInt(row("SPAN"))
                Case 3
                    col(1) = CInt(row("SPAN"))
                Case 2
                    col(2) = CInt(row("SPAN"))
            End Select
        Next
    End Sub
End Module
