' Adds the pre-save lookups and the execute-button handler to the property entry form. Each lookup
' builds parameterized SQL around the form's _bukkenID, runs it through GetDataTable, logs
' mdlCommandTextWithParameters, and on any exception shows message E0028 and returns a fallback
' value. The handler picks a confirmation message from intMode, runs SaveDataCheck, and writes a
' start entry to the operation log. It then calls InsertSQL, UpdateSQL or DeleteSQL, reports the
' result and refreshes the caller's property list through _frmBL. Form state read here includes
' intMode, dgvBukkenOwnList and txtOWN_END_DATE.
Imports System.Text
Imports log4net

Partial Public Class frmBukkenEnt
    Inherits Form

    ''' <summary>
    ''' Returns the month before the earliest building-level rule that starts after the given date,
    ''' as "yyyy/MM". For example, if the next rule starts in month 07 of year Y, the result is
    ''' "Y/06". Because DATEADD works on whole months, a January start rolls back to December of the
    ''' previous year.
    ''' </summary>
    Private Function GetGyomuKikanTo(_GYOMU_KIKAN_FROM As String) As String

        ' ***************************************************************
        ' 機能      : 業務対象期間Toを取得する。
        ' 返り値    : 業務対象期間To
        ' 機能説明  : 対象物件の物件管理費ルール情報に登録されている業務対象期間To(NULL)の次に古い業務対象期間Fromより1ヶ月前の年月
        ' ***************************************************************
        Dim _msgHd As New CommonMsg
        Dim _fmt As New CommonFormat

        'ロガー取得
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Stays empty when no later rule exists or the query fails, so callers must treat "" as
        ' "no upper bound found".
        Dim strGYOMU_KIKAN_TO As String = ""

        Try

            'SQL設定
            Dim strsql As New StringBuilder
            Dim _iDt As New DataTable
            Dim _oDt As New DataTable

            strsql.Append("SELECT ")
            ' TOP(1) with the ascending ORDER BY keeps only the earliest qualifying start. The
            ' strict ">" in the WHERE clause excludes a rule starting exactly on the given date.
            strsql.Append(" TOP(1)")
            strsql.Append(" FORMAT(DATEADD(month, -1, GYOMU_KIKAN_FROM), 'yyyy/MM') AS GYOMU_KIKAN_TO")
            strsql.Append(" FROM M_SKRULE_BUKKEN_ROOM ")
            strsql.Append(" WHERE BUKKEN_ID = @BUKKEN_ID")
            ' ROOM_ID IS NULL limits the search to rules for the whole property, ignoring per-room
            ' rules.
            strsql.Append("   AND ROOM_ID IS NULL")
            strsql.Append("   AND DFG = " & 0)
            strsql.Append("   AND GYOMU_KIKAN_FROM > @GYOMU_KIKAN_FROM")
            strsql.Append(" ORDER BY GYOMU_KIKAN_FROM")

            _iDt = CreateParamDataTable()
            ' DateTime.Parse throws on text it cannot read, which sends control to the Catch block
            ' with an empty result.
            AddParamDataTable(_iDt, "@GYOMU_KIKAN_FROM", SqlDbType.DateTime, DateTime.Parse(_GYOMU_KIKAN_FROM))
            AddParamDataTable(_iDt, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)

            _oDt = GetDataTable(strsql.ToString, _iDt)

            log.Info(mdlCommandTextWithParameters)

            ' With TOP(1) the count is only ever 0 or 1, so this test is simply "a row was found".
            If _oDt.Rows.Count = 1 Then
                ' FORMAT already yields seven characters such as "yyyy/MM"; taking the first seven
                ' leaves that value as it is.
                strGYOMU_KIKAN_TO = _oDt.Rows(0)("GYOMU_KIKAN_TO").ToString.Substring(0, 7)
            End If

            GetGyomuKikanTo = strGYOMU_KIKAN_TO

        Catch ex As Exception
            _msgHd.DispMsg("E0028", _strDefaultFormText, "業務対象期間Toの取得", , , , )
            log.Error(ex.StackTrace)
            GetGyomuKikanTo = strGYOMU_KIKAN_TO

        End Try

    End Function

    ''' <summary>
    ''' Reads the end date of one ownership-history row as an eight-digit yyyyMMdd number, so
    ''' results compare in date order with plain integer comparison. The result is 0 when no row
    ''' matches or an error occurs.
    ''' </summary>
    Private Function GetLastOwnEndDate() As Long

        ' ***************************************************************
        ' 機能      : 物件所有履歴から最新の所有終了日を取得
        ' 返り値    : 最新の物件所有終了日
        ' 機能説明  : 
        ' 備考      : 
        ' ***************************************************************
        Dim _msgHd As New CommonMsg
        Dim _fmt As New CommonFormat

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim iRet As Long = 0

        Try

            'SQL設定
            Dim strsql As New StringBuilder
            Dim _iDt As New DataTable
            Dim _oDt As New DataTable

            strsql.Append("SELECT FORMAT(a.OWN_END_DATE, 'yyyyMMdd') AS OWN_END_DATE")
            strsql.Append(" FROM T_BUKKEN_OWN a")
            strsql.Append(" WHERE a.BUKKEN_ID = @BUKKEN_ID")
            strsql.Append("   AND a.SEQ_NO = @SEQ_NO")
            strsql.Append("   AND a.DFG = " & 0)

            _iDt = CreateParamDataTable()
            AddParamDataTable(_iDt, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            ' Takes SEQ_NO from grid row index 1, the second row. A blank cell becomes 0, and a
            ' grid with fewer than two rows throws, which the Catch turns into a return of 0.
            AddParamDataTable(_iDt, "@SEQ_NO", SqlDbType.SmallInt,  'DataGridViewの１行目は必ず最新の所有期間（２行目の物件所有履歴に紐づく請求情報が存在しないことを確認しているため) 
                              If(String.IsNullOrWhiteSpace(dgvBukkenOwnList.Rows(1).Cells("colSEQ_NO").Value.ToString), CShort(0), Short.Parse(dgvBukkenOwnList.Rows(1).Cells("colSEQ_NO").Value.ToString)))
            _oDt = GetDataTable(strsql.ToString, _iDt)

            log.Info(mdlCommandTextWithParameters)

            If _oDt.Rows.Count = 1 Then

                ' If OWN_END_DATE is NULL, FORMAT returns NULL and ToString gives "", so
                ' Long.Parse throws and the Catch returns 0 with the E0028 message.
                GetLastOwnEndDate = Long.Parse(_oDt.Rows(0)("OWN_END_DATE").ToString)

            Else

                GetLastOwnEndDate = iRet

            End If

        Catch ex As Exception
            _msgHd.DispMsg("E0028", _strDefaultFormText, "最新の所有終了日の取得", , , , )
            log.Error(ex.StackTrace)
            GetLastOwnEndDate = iRet

        End Try

    End Function

    ''' <summary>
    ''' True means no open-ended rule was found. An error returns False, the same
    ''' as finding one, so a failed lookup never lets the caller pass.
    ''' </summary>
    Private Function IsNoExistGyomuKikanToSokinRule() As Boolean

        ' ***************************************************************
        ' 機能      : 物件に紐づく送金ルール情報を取得し、業務対象期間ToがNULLのレコードが存在するか確認
        ' 返り値    : True：対象レコードが存在しない / False：対象レコードが存在する
        ' 機能説明  : 
        ' 備考      : 
        ' ***************************************************************
        Dim _msgHd As New CommonMsg
        Dim _fmt As New CommonFormat

        'ロガー取得
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            'SQL設定
            Dim strsql As New StringBuilder
            Dim _iDt As New DataTable
            Dim _oDt As New DataTable

            ' The outer query keeps a rule row only when it is the newest rule (largest
            ' GYOMU_KIKAN_FROM) of a surviving contract revision and its GYOMU_KIKAN_TO is still
            ' NULL.
            strsql.Append("SELECT d.KEIYAKU_ID, d.KY_SEQ, d.BUKKEN_ID, d.ROOM_ID, d.GYOMU_KIKAN_FROM, d.GYOMU_KIKAN_TO ")
            strsql.Append("    FROM T_SOKIN_RULE d ")
            ' Subquery e finds, for each surviving contract revision, the latest rule start date.
            strsql.Append("        , (SELECT z.KEIYAKU_ID, z.KY_SEQ, z.BUKKEN_ID, z.ROOM_ID, MAX(z.GYOMU_KIKAN_FROM) AS LAST_GYOMU_KIKAN_FROM ")
            strsql.Append("            FROM ( ")
            strsql.Append("                SELECT x.KEIYAKU_ID, x.KY_SEQ, x.BUKKEN_ID, x.ROOM_ID, x.GYOMU_KIKAN_FROM ")
            strsql.Append("                  FROM T_SOKIN_RULE x ")
            strsql.Append("                       INNER JOIN ( ")
            ' For each latest contract, this picks its highest KY_SEQ, i.e. its newest revision.
            strsql.Append("                              SELECT a.KEIYAKU_ID, MAX(a.KY_SEQ) AS LAST_KY_SEQ ")
            strsql.Append("                                FROM  T_KEIYAKU a ")
            strsql.Append("                                      INNER JOIN ( ")
            ' For each room of the property, including the NULL room, takes the largest
            ' non-deleted KEIYAKU_ID.
            strsql.Append("                                            SELECT MAX(b.KEIYAKU_ID) AS LAST_KEIYAKU_ID, b.BUKKEN_ID, b.ROOM_ID ")
            strsql.Append("                                              FROM T_KEIYAKU b  ")
            strsql.Append("                                             WHERE b.BUKKEN_ID = @BUKKEN_ID ")
            strsql.Append("                                               AND b.DFG = " & 0)
            strsql.Append("                                             GROUP BY b.BUKKEN_ID, b.ROOM_ID ")
            strsql.Append("                                            ) c ")
            strsql.Append("                                      ON a.KEIYAKU_ID = c.LAST_KEIYAKU_ID ")
            strsql.Append("                                GROUP BY a.KEIYAKU_ID, a.BUKKEN_ID, a.ROOM_ID ")
            strsql.Append("                            ) y ")
            strsql.Append("                        ON x.KEIYAKU_ID = y.KEIYAKU_ID AND x.KY_SEQ = y.LAST_KY_SEQ ")
            ' The LEFT JOIN plus "CANCEL_DATE IS NULL" drops revisions that have a cancellation
            ' record with a date.
            strsql.Append("                        LEFT JOIN T_KEIYAKU_CANCEL w  ")
            strsql.Append("                        ON x.KEIYAKU_ID = w.KEIYAKU_ID AND  x.KY_SEQ = w.KY_SEQ ")
            strsql.Append("                        WHERE w.CANCEL_DATE IS NULL ")
            strsql.Append("                  ) z ")
            strsql.Append("            GROUP BY z.KEIYAKU_ID, z.KY_SEQ, z.BUKKEN_ID, z.ROOM_ID ")
            strsql.Append("        ) e ")
            strsql.Append("WHERE d.KEIYAKU_ID = e.KEIYAKU_ID ")
            strsql.Append("  AND d.KY_SEQ = e.KY_SEQ ")
            strsql.Append("  AND d.GYOMU_KIKAN_FROM = e.LAST_GYOMU_KIKAN_FROM ")
            strsql.Append("  AND d.GYOMU_KIKAN_TO IS NULL ")
            strsql.Append("  AND d.DFG = " & 0)

            _iDt = CreateParamDataTable()
            AddParamDataTable(_iDt, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)

            _oDt = GetDataTable(strsql.ToString, _iDt)

            log.Info(mdlCommandTextWithParameters)

            ' Any matching row, even one from a single room, is enough to report that an
            ' open-ended rule exists.
            If _oDt.Rows.Count > 0 Then

                IsNoExistGyomuKikanToSokinRule = False

            Else

                '結果0件の場合
                IsNoExistGyomuKikanToSokinRule = True

            End If

        Catch ex As Exception
            _msgHd.DispMsg("E0028", _strDefaultFormText, "契約に紐づく物件の送金ルール情報の業務対象期間Toの取得", , , , )
            log.Error(ex.StackTrace)
            IsNoExistGyomuKikanToSokinRule = False

        End Try

    End Function

    ''' <summary>
    ''' Returns True only when no billing record of the property has a SEIKYU_MONTH later than the
    ''' end date currently entered in txtOWN_END_DATE.
    ''' </summary>
    Private Function IsNoExistGyomuKikanToSeikyu() As Boolean

        ' ***************************************************************
        ' 機能      : 物件に紐づく請求情報を取得し、物件所有履歴の所有期間Toより先の請求月が存在するか確認
        ' 返り値    : True：存在しない / False：存在する
        ' 機能説明  : 物件所有履歴の所有期間Toより先の請求月が存在する場合、ユーザに通知しスキップ
        ' 備考      : 
        ' ***************************************************************
        Dim _msgHd As New CommonMsg
        Dim _fmt As New CommonFormat

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try


            'SQL設定
            Dim strsql As New StringBuilder
            Dim _iDt As New DataTable
            Dim _oDt As New DataTable

            '請求情報を取得
            strsql.Append("SELECT a.SEIKYU_ID, a.SEIKYU_MONTH ")
            strsql.Append("  FROM T_SEIKYU a ")
            ' The join on both KEIYAKU_ID and KY_SEQ ties each bill to its own contract revision.
            ' Bills under any revision, room or cancellation state of the property are counted.
            strsql.Append("       INNER JOIN T_KEIYAKU b ON a.KEIYAKU_ID = b.KEIYAKU_ID AND a.KY_SEQ = b.KY_SEQ ")
            strsql.Append(" WHERE b.BUKKEN_ID = @BUKKEN_ID ")

            ' The strict ">" means a billing month equal to the entered end date does not count as
            ' later.
            strsql.Append("   AND a.SEIKYU_MONTH > @OWN_END_DATE ")

            strsql.Append("   AND a.DFG = " & 0)
            strsql.Append("   AND b.DFG = " & 0)


            _iDt = CreateParamDataTable()
            AddParamDataTable(_iDt, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)

            ' The control value is passed as "yyyy/MM/dd" text with no time part, so the
            ' comparison works at day granularity.
            AddParamDataTable(_iDt, "@OWN_END_DATE", SqlDbType.DateTime, Format(txtOWN_END_DATE.Value, "yyyy/MM/dd"))

            _oDt = GetDataTable(strsql.ToString, _iDt)

            log.Info(mdlCommandTextWithParameters)

            If _oDt.Rows.Count = 0 Then   'OK 

                IsNoExistGyomuKikanToSeikyu = True   'レコードが取得出来なかったことだけを返す

            Else

                'ここに到達した場合はRowCount=1以上ということなので、レコードは存在する           
                IsNoExistGyomuKikanToSeikyu = False

            End If


        Catch ex As Exception
            _msgHd.DispMsg("E0028", _strDefaultFormText, "契約に紐づく物件の請求情報の所有終了日以降のデータの取得", , , , )
            log.Error(ex.StackTrace)
            ' An error returns False, the same as finding later bills, so a failed lookup blocks
            ' the caller rather than letting it proceed.
            IsNoExistGyomuKikanToSeikyu = False

        End Try

    End Function

    ''' <summary>
    ''' Order matters: confirmation, input validation, start log, database write, result message,
    ''' end log, then closing the form and refreshing the list. A failure at any step exits before
    ''' the later steps run.
    ''' </summary>
    Private Sub BtnExc_Click(sender As Object, e As EventArgs) Handles btnExc.Click

        ' 機能      : 入力データチェック後確認メッセージを表示し、処理を実行する。
        ' 返り値    : 
        ' 機能説明  : 
        ' 備考      : 

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim _msgHd As New CommonMsg

        ' 操作ログ開始処理----------------------------------------------------------------------------------------
        CreateCustomLog(_log4netLogName)

        Try

            ' iRet defaults to 0, which is the success value tested below.
            Dim iRet As Integer

            Dim _rtn As DialogResult

            ' intMode 1, 2 and 3 select the confirmation text for registration, change and
            ' deletion.
            Select Case intMode

                Case 1
                    ' --------------------------------------------------------------------------------------
                    '新規モードの場合
                    _rtn = _msgHd.DispMsg("Q0001", _strDefaultFormText)
                Case 2
                    '--------------------------------------------------------------------------------------
                    '変更モードの場合
                    _rtn = _msgHd.DispMsg("Q0003", _strDefaultFormText)
                Case 3
                    '--------------------------------------------------------------------------------------
                    '削除モードの場合
                    _rtn = _msgHd.DispMsg("Q0002", _strDefaultFormText)
                Case Else
                    ' Any other mode stops here, before validation, logging or any database work.
                    _msgHd.DispMsg("E0028", _strDefaultFormText, "処理モードが不正なため実行確認メッセージの表示")
                    Exit Sub
            End Select

            ' Only an explicit No cancels; any other dialog result continues.
            If _rtn = DialogResult.No Then
                Exit Sub
            End If

            '入力データチェック
            If Not SaveDataCheck() Then Exit Sub

            ' The start entry is written only after validation passes. If logging fails, nothing
            ' is saved.
            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, btnExc.Text & "処理開始")) Then
                _msgHd.DispMsg("E0001", _strDefaultFormText, "操作ログ")
                Exit Sub
            End If

            'データベース更新
            Select Case intMode
                ' Mode was already limited to 1–3 above, so exactly one of these writers runs and
                ' sets iRet.
                Case 1
                    iRet = InsertSQL()  '新規登録

                Case 2
                    iRet = UpdateSQL()  '更新

                Case 3
                    iRet = DeleteSQL()  '削除
            End Select

            Select Case iRet
                Case 0
                    Select Case intMode
                        ' A successful new registration shows no completion message here; only
                        ' update and delete report the property number.
                        Case 1
                        Case 2
                            _msgHd.DispMsg("I0100", _strDefaultFormText, "物件の更新", "物件番号：" & txtBUKKEN_NO.Text)
                        Case 3
                            _msgHd.DispMsg("I0100", _strDefaultFormText, "物件の削除", "物件番号：" & txtBUKKEN_NO.Text)
                    End Select

                ' On a 9 the abnormal-end log is written and the flow stops there, leaving the
                ' form open. Return values other than 0 and 9
                ' show no message at all.
                Case 9
                    _msgHd.DispMsg("E0028", _strDefaultFormText, _strDefaultFormText)
                    If Not FuncOperationLog(CreateOperationLog(2, _strDefaultFormText, "異常終了：" & btnExc.Text & "処理")) Then
                        _msgHd.DispMsg("E0001", _strDefaultFormText, "操作ログ")
                        Exit Sub
                    End If
                    Exit Sub

            End Select

            ' The end entry is written only on the success path. A 9 result exits earlier with an
            ' abnormal-end entry instead.
            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, btnExc.Text & "処理終了")) Then
                _msgHd.DispMsg("E0001", _strDefaultFormText, "操作ログ")
                Exit Sub
            End If

            '戻った時に登録更新に成功したデータの入ったコントロールにカーソルがセットされる為の処理
            BtnEnd_Click(sender, e)

            '物件一覧を更新する
            _frmBL.ExcBukkenEnt_Validated(sender, e)

            '物件一覧の選択行をその番号にする為の処理
            _frmBL.lblRow.Text = -1

        Catch ex As Exception
            ' Any unexpected exception shows its raw message and logs the stack trace. No end
            ' entry is written, and the form stays open.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
        End Try

    End Sub

End Class
