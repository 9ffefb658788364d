Option Explicit On

Imports System.Text
Imports log4net

Partial Public Class Common

#Region "剰余金返金"
    ''' <summary>
    ''' 剰余金の削除
    ''' </summary>
    Public Function delSurplus(ByVal command As SqlClient.SqlCommand,
                               ByVal _pDt As DataTable) As Boolean


        ' The logger is named after the current method, so each method's log lines appear under
        ' its own name.
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            Dim sb As New StringBuilder
            Dim sqlParams As DataTable
            Dim drParam As DataRow

            ' Removes every surplus row for one payment ID. Only the first row of _pDt is read,
            ' for both the ID and the timeout, so a table built by setSurpluPara fits. An empty
            ' _pDt throws on Rows(0), and the Catch turns that into False.
            sb.Append("DELETE FROM T_SURPLUS ")
            sb.Append(" WHERE NYUKIN_ID = @NYUKIN_ID ")

            sqlParams = CreateParamDataTable()
            drParam = _pDt.Rows(0)


            ' NYUKIN_ID is parsed as an Integer, so a value that is not integer text or is outside
            ' Int32 range throws, and the method returns False.
            AddParamDataTable(sqlParams, "@NYUKIN_ID", SqlDbType.Int, Integer.Parse(drParam("NYUKIN_ID")))

            If Not (ExecSqlCommand(command, sb.ToString, sqlParams, _pDt.Rows(0)("TIMEOUT"))) Then

                ' The command text with its parameters is logged on both the failure and success
                ' paths, so the statement that ran can be traced either way.
                logger.Info(mdlCommandTextWithParameters)

                Return False
            End If

            logger.Info(mdlCommandTextWithParameters)

            Return True

        Catch ex As Exception

            logger.Error(ex.Message)
            logger.Error(ex.StackTrace)

            Return False

        Finally

        End Try

    End Function
    ''' <summary>
    ''' Copies the surplus fields of one row into a new single-row DataTable. The current login user
    ''' is stamped as both creator and updater, and _createDate as both create and update time. Only
    ''' the three date columns are typed; the others default to String. TIMEOUT carries the caller's
    ''' timeout string, which delSurplus reads back from the first row.
    ''' </summary>
    Public Function setSurpluPara(_pDr As DataRow, _createDate As DateTime, _strTimeout As String) As DataTable

        Dim dt As New DataTable
        dt.Columns.Add("SURPLUS_ID")
        dt.Columns.Add("SURPLUS_DATE", GetType(DateTime))
        dt.Columns.Add("NYUKIN_ITEM")
        dt.Columns.Add("NYUKIN_KBN")
        dt.Columns.Add("SURPLUS_GAKU")
        dt.Columns.Add("SURPLUS_TARGET")
        dt.Columns.Add("SURPLUS_TARGET_ID")
        dt.Columns.Add("BUKKEN_ID")
        dt.Columns.Add("ROOM_ID")
        dt.Columns.Add("KEIYAKU_ID")
        dt.Columns.Add("KY_SEQ")
        dt.Columns.Add("SURPLUS_TANTO_ID")
        dt.Columns.Add("BIKO")
        dt.Columns.Add("NYUKIN_ID")
        dt.Columns.Add("CREATEID")
        dt.Columns.Add("CREATEDATE", GetType(DateTime))
        dt.Columns.Add("UPDATEID")
        dt.Columns.Add("UPDATETIME", GetType(DateTime))
        dt.Columns.Add("TIMEOUT")


        Dim dr As DataRow
        dr = dt.NewRow()
        dr("SURPLUS_ID") = _pDr("SURPLUS_ID")
        dr("SURPLUS_DATE") = _pDr("SURPLUS_DATE")
        dr("NYUKIN_ITEM") = _pDr("NYUKIN_ITEM")
        dr("NYUKIN_KBN") = _pDr("NYUKIN_KBN")
        dr("SURPLUS_GAKU") = _pDr("SURPLUS_GAKU")
        dr("SURPLUS_TARGET") = _pDr("SURPLUS_TARGET")
        dr("SURPLUS_TARGET_ID") = _pDr("SURPLUS_TARGET_ID")
        dr("BUKKEN_ID") = _pDr("BUKKEN_ID")
        dr("ROOM_ID") = _pDr("ROOM_ID")
        dr("KEIYAKU_ID") = _pDr("KEIYAKU_ID")
        dr("KY_SEQ") = _pDr("KY_SEQ")
        dr("SURPLUS_TANTO_ID") = _pDr("SURPLUS_TANTO_ID")
        dr("BIKO") = _pDr("BIKO")
        dr("NYUKIN_ID") = _pDr("NYUKIN_ID")
        dr("CREATEID") = sLoginInfo.LoginUserID
        dr("CREATEDATE") = _createDate
        dr("UPDATEID") = sLoginInfo.LoginUserID
        dr("UPDATETIME") = _createDate
        dr("TIMEOUT") = _strTimeout
        dt.Rows.Add(dr)

        setSurpluPara = dt

    End Function

#End Region

#Region "相殺処理"

    ''' <summary>
    ''' 相殺処理
    ''' </summary>
    ''' <remarks>作成： 2014/07/20</remarks>
    Public Function fncSousai(ByVal command As SqlClient.SqlCommand,
                              ByVal _seq As Decimal,
                              ByRef _wRow As Integer,
                              ByVal _SEIKYU_ID As Decimal,
                              ByVal _NyukinDate As Date,
                              ByVal _createDate As DateTime,
                              ByVal _strTimeout As String) As Boolean

        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim wRet As Boolean = True
        Dim dtSousai As New DataTable

        Try
            ' 2016/01/11 №5549 修正 ST
            If wRet = True Then
                ' wRet is always True here, so the query always runs. It returns only lines of
                ' this invoice with a nonzero outstanding amount and kind 6 or 98.
                dtSousai = chkSousai(command, _SEIKYU_ID)
            End If


            ' Each returned line is passed to doSousai in turn, with its SEQ_NO and its
            ' outstanding MISHU. doSousai acts only when MISHU is negative, so a positive line
            ' returns True without writing. _wRow is ByRef and keeps rising across calls, so each
            ' inserted record gets the next row number. The loop stops at the first failure.
            For i As Integer = 0 To (dtSousai.Rows.Count - 1) Step 1

                wRet = doSousai(command, _seq, _wRow, _SEIKYU_ID, CInt(dtSousai.Rows(i)("SEQ_NO")), _NyukinDate, dtSousai.Rows(i)("MISHU"), _createDate, _strTimeout)
                If wRet = False Then Exit For

            Next i
            ' 2016/01/11 №5549 修正 ED

            If wRet = True Then

                Return True

            Else

                Return False

            End If

        Catch ex As Exception
            ' Any exception, including one rethrown by chkSousai, is shown to the user, logged and
            ' turned into False.
            MessageBox.Show(ex.Message.ToString)
            logger.Error(ex.Message)
            logger.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' マイナス請求
    ''' </summary>
    ''' <remarks>作成：2016/01/11 №5549 修正</remarks>
    Private Function chkSousai(ByVal command As SqlClient.SqlCommand,
                               ByVal _SEIKYU_ID As Decimal) As DataTable

        Dim dt As New DataTable
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            Dim sb As New StringBuilder
            Dim sqlParams As DataTable

            sb.Append("SELECT  ")
            sb.Append(" T_SEIKYUM.SEIKYU_ID, ")
            sb.Append(" T_SEIKYUM.SEQ_NO, ")
            sb.Append(" SEIKYUSAKI_ID, ")
            sb.Append(" ISNULL(SEIKYU_GAKU, 0)  AS SEIKYU_GAKU, ")
            sb.Append(" ISNULL(TAX_GAKU, 0)    AS TAX_GAKU, ")
            sb.Append(" ISNULL(NYUKIN_GAKU, 0) AS NYUKIN_GAKU, ")
            ' MISHU is billed amount plus tax minus amount received, with nulls counted as 0. For
            ' example, SEIKYU_GAKU -3000, TAX_GAKU -300 and NYUKIN_GAKU 0 give MISHU -3300.
            sb.Append(" ISNULL(SEIKYU_GAKU, 0) + ISNULL(TAX_GAKU, 0) - ISNULL(NYUKIN_GAKU, 0) AS MISHU ")
            sb.Append(" FROM T_SEIKYUM ")
            sb.Append("WHERE SEIKYU_ID = @SEIKYU_ID ")

            sb.Append("  AND ISNULL(SEIKYU_GAKU,0) + ISNULL(TAX_GAKU,0) - ISNULL(NYUKIN_GAKU,0) <> 0 ")
            ' Only kinds 6 and 98 are returned here. The counterpart searches in doSousai and
            ' doGyoshaSousai take the opposite set, excluding these two kinds.
            sb.Append("  AND NYUKIN_KBN IN (" & 6 & ", " & 98 & ") ")

            sqlParams = CreateParamDataTable()

            AddParamDataTable(sqlParams, "@SEIKYU_ID", SqlDbType.Decimal, _SEIKYU_ID)

            ' If the query throws, the Catch logs it and rethrows it, so the caller reports
            ' failure.
            dt = GetDataTable(command, sb.ToString, sqlParams)

            logger.Info(mdlCommandTextWithParameters)

        Catch ex As Exception

            MessageBox.Show(ex.Message.ToString)

            logger.Error(ex.Message)
            logger.Error(ex.StackTrace)
            Throw

        Finally

        End Try

        ' A failed query leaves through the Throw before this line, so the caller never receives a
        ' partial table.
        chkSousai = dt

    End Function

    ''' <summary>
    ''' 相殺データ入力
    ''' </summary>
    ''' <remarks>作成： 2014/07/21</remarks>
    Private Function doSousai(ByVal command As SqlClient.SqlCommand,
                              ByVal seq As Decimal,
                              ByRef wRow As Integer,
                              ByVal _SEIKYU_ID As Decimal,
                              ByVal _SEQ_NO As Integer,
                              ByVal _NyukinDate As Date,
                              ByRef _wKingaku As Decimal,
                              ByVal _createDate As DateTime,
                              ByVal _strTimeout As String) As Boolean

        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim blnRet As Boolean = True
        Dim DtSousai As New DataTable
        Dim DtSousaiitem As New DataTable
        Dim sb As New System.Text.StringBuilder
        Dim sqlParams As DataTable

        Dim dtNyukinmIns As New DataTable


        Try

            ' Builds the item priority list in three groups. First come items of CLASS_KBN 230
            ' with SETTEI_KBN 2, then other classes with SETTEI_KBN 2, then other classes with any
            ' other SETTEI_KBN. Each group is sorted by SETTEI_KBN and item. Class 230 items with
            ' another SETTEI_KBN are not in the list.
            sb.Append("SELECT NYUKIN_ITEM FROM ")
            sb.Append("( ")
            sb.Append("SELECT 1 AS KBN,NYUKIN_ITEM,SETTEI_KBN FROM M_NYUKIN_ITEM WHERE CLASS_KBN = " & 230 & " AND SETTEI_KBN = " & 2)
            sb.Append(" UNION  ")
            sb.Append("SELECT 2 AS KBN,NYUKIN_ITEM,SETTEI_KBN FROM M_NYUKIN_ITEM WHERE CLASS_KBN <> " & 230 & " AND SETTEI_KBN = " & 2)
            sb.Append(" UNION  ")
            sb.Append("SELECT 3 AS KBN,NYUKIN_ITEM,SETTEI_KBN FROM M_NYUKIN_ITEM WHERE CLASS_KBN <> " & 230 & " AND SETTEI_KBN <> " & 2)
            sb.Append(") AS A ")
            sb.Append("ORDER BY KBN,SETTEI_KBN,NYUKIN_ITEM ")

            sqlParams = CreateParamDataTable()

            ' The master query takes no parameters, so an empty parameter table is passed.
            DtSousaiitem = GetDataTable(command, sb.ToString, sqlParams)


            'マイナスがなくなるまでデータを作成
            Dim decSubKin As Decimal = 0

            ' _wKingaku starts as the negative line's outstanding amount, and each pass moves it
            ' toward zero. The loop ends at zero, or when no positive line is found; in that case
            ' the remaining negative amount stays in _wKingaku.
            Do While _wKingaku < 0

                sb.Clear()
                sb.Append("SELECT  ")
                sb.Append(" TOP 1 ")
                sb.Append(" SEIKYU_ID, ")
                sb.Append(" SEQ_NO, ")
                sb.Append(" SEIKYUSAKI_ID, ")
                sb.Append(" ISNULL(SEIKYU_GAKU, 0)  AS SEIKYU_GAKU, ")
                sb.Append(" ISNULL(TAX_GAKU, 0)    AS TAX_GAKU, ")
                sb.Append(" ISNULL(NYUKIN_GAKU, 0) AS NYUKIN_GAKU, ")
                sb.Append(" ISNULL(SEIKYU_GAKU, 0) + ISNULL(TAX_GAKU, 0) - ISNULL(NYUKIN_GAKU, 0) AS MISHU ")
                sb.Append(" FROM T_SEIKYUM ")
                sb.Append("WHERE SEIKYU_ID = @SEIKYU_ID ")
                ' The counterpart must be a line of the same invoice with a positive outstanding
                ' amount and a kind other than 6 or 98.
                sb.Append("  AND ISNULL(SEIKYU_GAKU,0) + ISNULL(TAX_GAKU,0) - ISNULL(NYUKIN_GAKU,0) > 0 ")
                sb.Append("  AND NYUKIN_KBN NOt IN (" & 6 & ", " & 98 & ") ")

                ' Each candidate is ranked by the position of its item in the priority list: the
                ' first item scores 1, the second 2, and so on. Unlisted items score 10000, and
                ' TOP 1 takes the lowest score. Item values are concatenated unquoted, so they act
                ' as numeric literals. Lines with the same rank have no further ordering in the
                ' query.
                sb.Append("ORDER BY CASE ")
                For i As Integer = 0 To DtSousaiitem.Rows.Count - 1
                    sb.Append(" WHEN NYUKIN_ITEM = " & DtSousaiitem.Rows(i)("NYUKIN_ITEM").ToString & "")
                    sb.Append(" THEN " & CStr(i + 1) & "")
                Next i
                sb.Append(" ELSE 10000 END ")

                sqlParams = Nothing
                sqlParams = CreateParamDataTable()

                AddParamDataTable(sqlParams, "@SEIKYU_ID", SqlDbType.Decimal, _SEIKYU_ID)

                ' The query runs again on every pass, so it reads the invoice lines as they stand
                ' after the previous pass's writes on the same command.
                DtSousai = GetDataTable(command, sb.ToString, sqlParams)

                logger.Info(mdlCommandTextWithParameters)

                If DtSousai.Rows.Count = 0 Then
                    'ここでは相殺でのケースが想定されないので口座の紐づけに回す。
                    'マイナスがなくなるまでデータが見つからない場合は口座の紐づけへ回す処理
                    Exit Do
                End If

                decSubKin = 0D

                'プラスよりマイナスが同額 or 大きい場合
                If System.Math.Abs(_wKingaku) >= DtSousai.Rows(0)("MISHU") Then

                    decSubKin = CDec(DtSousai.Rows(0)("MISHU"))

                    _wKingaku = _wKingaku + DtSousai.Rows(0)("MISHU")    '入金額 - 未収額

                Else

                    decSubKin = System.Math.Abs(_wKingaku)

                    _wKingaku = 0D                     '入金額 - 入金額

                End If

                'マイナス請求分の入金データを作成
                If blnRet = True Then
                    ' The negative line gets -decSubKin and the positive line gets +decSubKin,
                    ' both with kind 6. The pair nets to zero across the invoice.
                    dtNyukinmIns = setNyukinmPara(seq, wRow, _SEIKYU_ID, _SEQ_NO,
                                        6, CDec(-decSubKin), "", _createDate, _strTimeout)

                    ' After each insert, the same table updates the invoice line (upSeikyum) and
                    ' then the invoice (upSeikyu). Each step runs only if every earlier step
                    ' succeeded.
                    blnRet = insNyukinm(command, dtNyukinmIns)
                End If

                If blnRet = True Then
                    blnRet = upSeikyum(command, dtNyukinmIns)
                End If


                If blnRet = True Then
                    blnRet = upSeikyu(command, dtNyukinmIns)
                End If

                ' wRow advances after each record even when a step failed, so a pair uses two
                ' consecutive row numbers. The loop does not exit on failure. It continues until
                ' _wKingaku reaches zero or no line is found, with the writes skipped.
                wRow = wRow + 1


                'マイナス請求分と同額の横線した金額を作成
                If blnRet = True Then
                    ' The positive record is placed on the counterpart's own invoice ID and
                    ' SEQ_NO, taken from the query row.
                    dtNyukinmIns = setNyukinmPara(seq, wRow, DtSousai.Rows(0)("SEIKYU_ID"), DtSousai.Rows(0)("SEQ_NO"), 6, decSubKin, "", _createDate, _strTimeout)
                    blnRet = insNyukinm(command, dtNyukinmIns)
                End If

                If blnRet = True Then
                    blnRet = upSeikyum(command, dtNyukinmIns)
                End If

                If blnRet = True Then
                    blnRet = upSeikyu(command, dtNyukinmIns)
                End If


                wRow = wRow + 1

            Loop

        Catch ex As Exception

            MessageBox.Show(ex.Message.ToString)

            logger.Error(ex.Message)
            logger.Error(ex.StackTrace)
            ' An exception returns False at once, bypassing the blnRet mapping below.
            Return False

        Finally

        End Try

        'DB更新
        If blnRet = True Then
            doSousai = True
        Else
            doSousai = False
        End If


    End Function

#End Region

#Region "業者相殺処理"
    ''' <summary>
    ''' 業者相殺処理（マニュアル）
    ''' </summary>
    ''' <param name="_NyknId">入金ID</param>
    ''' <param name="_NyknSeq">入金内SEQ</param>
    ''' <param name="_SEIKYU_ID">請求ID</param>
    ''' <param name="_NyukinDate">入金日付</param>
    ''' <param name="_NyknGaku">入金額</param>
    ''' <returns>
    ''' 更新成功時：True
    ''' 更新失敗時：False
    ''' </returns>
    ''' <remarks>
    ''' 作成
    ''' 2022/02/25 #4034
    ''' </remarks>
    Public Function fncGyoshaSousai(ByVal command As SqlClient.SqlCommand,
                                    ByRef _NyknId As Decimal,
                                    ByVal _NyknSeq As Integer,
                                    ByVal _SEIKYU_ID As Decimal,
                                    ByVal _NyknGaku As Decimal,
                                    ByVal _NyukinDate As Date,
                                    ByVal _createDate As DateTime,
                                    ByVal _strTimeout As String) As Boolean

        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim blnRet As Boolean = True
        Dim dtSousai As New DataTable

        Try
            ' _NyknId is passed ByRef to doGyoshaSousai, which may replace a negative ID with a
            ' newly issued one, and that ID reaches this method's caller.
            blnRet = doGyoshaSousai(command, _NyknId, _NyknSeq, _SEIKYU_ID, _NyknGaku, _NyukinDate, _createDate, _strTimeout)

            If blnRet = True Then
                '相殺後の金額再取得
                _NyknGaku = getNyukinGaku(command, _NyknId)
                ' Only a positive remainder produces a payment record. A remainder of zero or less
                ' skips the insert and still returns True.
                If _NyknGaku.CompareTo(0) > 0 Then
                    '口座の紐づけするか
                    Dim dtNyukin As DataTable
                    ' Format followed by CDate drops the time of day, so 14:30 on the payment day
                    ' becomes midnight of that day. The record is linked to this invoice ID.
                    dtNyukin = setNyukinPara(_NyknId, CDate(Format(_NyukinDate, "yyyy/MM/dd")),
                                             _NyknGaku, "", _SEIKYU_ID, _createDate, _strTimeout)
                    blnRet = insNyukin(command, dtNyukin)
                End If
            End If

            Return blnRet

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
            logger.Error(ex.Message)
            logger.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 業者相殺処理
    ''' </summary>
    ''' <param name="_NyknId">入金ID</param>
    ''' <param name="_NyknSeq">入金内SEQ</param>
    ''' <param name="_SEIKYU_ID">請求ID</param>
    ''' <param name="_NyukinDate">入金日付</param>
    ''' <param name="_wKingaku">入金額</param>
    ''' <returns>
    ''' 更新成功時：True
    ''' 更新失敗時：False
    ''' </returns>
    ''' <remarks>作成：2022/02/25 #4034</remarks>
    Private Function doGyoshaSousai(ByVal command As SqlClient.SqlCommand,
                                    ByRef _NyknId As Decimal,
                                    ByVal _NyknSeq As Integer,
                                    ByVal _SEIKYU_ID As Decimal,
                                    ByVal _wKingaku As Decimal,
                                    ByVal _NyukinDate As Date,
                                    ByVal _createDate As DateTime,
                                    ByVal _strTimeout As String) As Boolean

        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim blnRet As Boolean = True
        Dim DtSousai As DataTable
        Dim DtSousaiitem As DataTable
        Dim sb As New System.Text.StringBuilder
        Dim sqlParams As DataTable
        Dim sbCASE As New System.Text.StringBuilder

        Dim dtNyukinmIns As DataTable

        Try
            ' Builds the same three-group item priority list as doSousai.
            sb.Append("SELECT NYUKIN_ITEM FROM ")
            sb.Append("( ")
            sb.Append("SELECT 1 AS KBN,NYUKIN_ITEM,SETTEI_KBN FROM M_NYUKIN_ITEM WHERE CLASS_KBN = " & 230 & " AND SETTEI_KBN = " & 2)
            sb.Append(" UNION  ")
            sb.Append("SELECT 2 AS KBN,NYUKIN_ITEM,SETTEI_KBN FROM M_NYUKIN_ITEM WHERE CLASS_KBN <> " & 230 & " AND SETTEI_KBN = " & 2)
            sb.Append(" UNION  ")
            sb.Append("SELECT 3 AS KBN,NYUKIN_ITEM,SETTEI_KBN FROM M_NYUKIN_ITEM WHERE CLASS_KBN <> " & 230 & " AND SETTEI_KBN <> " & 2)
            sb.Append(") AS A ")
            sb.Append("ORDER BY KBN,SETTEI_KBN,NYUKIN_ITEM ")

            sqlParams = CreateParamDataTable()
            DtSousaiitem = GetDataTable(command, sb.ToString, sqlParams)

            'CASEの処理文を作成
            For i As Integer = 0 To DtSousaiitem.Rows.Count - 1
                sbCASE.Append(" WHEN NYUKIN_ITEM = " & DtSousaiitem.Rows(i)("NYUKIN_ITEM").ToString & "")
                sbCASE.Append(" THEN " & CStr(i + 1) & "")
            Next i
            ' マイナス処理（入金額がなくなるまでデータを作成）
            Do While _wKingaku > 0
                sb.Clear()
                sb.Append("SELECT  ")
                sb.Append(" TOP 1 ")
                sb.Append(" SEIKYU_ID, ")
                sb.Append(" SEQ_NO, ")
                sb.Append(" SEIKYUSAKI_ID, ")
                sb.Append(" ISNULL(SEIKYU_GAKU, 0)  AS SEIKYU_GAKU, ")
                sb.Append(" ISNULL(TAX_GAKU, 0)    AS TAX_GAKU, ")
                sb.Append(" ISNULL(NYUKIN_GAKU, 0) AS NYUKIN_GAKU, ")
                sb.Append(" ISNULL(SEIKYU_GAKU, 0) + ISNULL(TAX_GAKU, 0) - ISNULL(NYUKIN_GAKU, 0) AS MISHU ")
                sb.Append(" FROM T_SEIKYUM ")
                sb.Append("WHERE SEIKYU_ID = @SEIKYU_ID ")
                sb.Append("  AND ISNULL(SEIKYU_GAKU,0) + ISNULL(TAX_GAKU,0) - ISNULL(NYUKIN_GAKU,0) > 0 ")
                sb.Append("  AND NYUKIN_KBN NOT IN (" & 6 & ", " & 98 & ") ")

                sb.Append("ORDER BY CASE ")
                sb.Append(sbCASE.ToString)
                sb.Append(" ELSE 10000 END ")

                sqlParams = Nothing
                sqlParams = CreateParamDataTable()
                AddParamDataTable(sqlParams, "@SEIKYU_ID", SqlDbType.Decimal, _SEIKYU_ID)
                DtSousai = GetDataTable(command, sb.ToString, sqlParams)
                logger.Info(mdlCommandTextWithParameters)

                ' When no line with an outstanding balance is left, the unused amount and the
                ' payment date are appended to the shared GetWSousaiZanInfo table, and the loop
                ' ends.
                If DtSousai.Rows.Count = 0 Then
                    ' The two columns are created only while the table holds no rows.
                    If GetWSousaiZanInfo.Rows.Count = 0 Then
                        '相殺後残額情報格納用テーブルにカラムが不足している場合、列を追加
                        GetWSousaiZanInfo.Columns.Add("SOUSAIZAN")
                        GetWSousaiZanInfo.Columns.Add("NYUKIN_DATE", GetType(DateTime))
                    End If

                    '相殺後残額情報格納用テーブルにデータ追加
                    Dim dr As DataRow
                    dr = GetWSousaiZanInfo.NewRow()
                    dr("SOUSAIZAN") = _wKingaku
                    dr("NYUKIN_DATE") = _NyukinDate
                    GetWSousaiZanInfo.Rows.Add(dr)

                    'マイナスがなくなるまでデータが見つからない場合は口座の紐づけへ回す」処理に行かずに全額を口座の紐づけへ回す処理
                    Exit Do
                End If

                '新規入金ID発番
                If _NyknId < 0 Then
                    _NyknId = getSeq_Nyukin(command)
                End If

                Dim decSubKin As Decimal
                decSubKin = 0D
                'プラスよりマイナスが同額 or 大きい場合
                If System.Math.Abs(_wKingaku) >= DtSousai.Rows(0)("MISHU") Then
                    decSubKin = CDec(DtSousai.Rows(0)("MISHU"))
                    _wKingaku = _wKingaku - DtSousai.Rows(0)("MISHU")    '入金額 - 未収額
                Else
                    decSubKin = System.Math.Abs(_wKingaku)
                    _wKingaku = 0D                     '入金額 - 入金額
                End If

                '相殺分の入金データを作成
                dtNyukinmIns = setNyukinmPara(_NyknId, _NyknSeq, _SEIKYU_ID, DtSousai.Rows(0)("SEQ_NO"),
                                              98, decSubKin, "", _createDate, _strTimeout)
                blnRet = insNyukinm(command, dtNyukinmIns)

                If blnRet = True Then
                    '請求保守に反映
                    blnRet = upSeikyum(command, dtNyukinmIns)
                End If
                ' Stops at the first failed write. _NyknSeq advances only after both the insert
                ' and the update succeed.
                If blnRet = False Then Exit Do
                _NyknSeq = _NyknSeq + 1
            Loop

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
            logger.Error(ex.Message)
            logger.Error(ex.StackTrace)
            Return False
        Finally
        End Try

        Return blnRet

    End Function

    ''' <summary>
    ''' 業者相殺処理（ﾚﾄﾗｲ）
    ''' </summary>
    ''' <param name="_NyknId">入金ID</param>
    ''' <param name="_NyknSeq">入金内SEQ</param>
    ''' <param name="_KEIYAKU_ID">契約ID</param>
    ''' <param name="_NyukinDate">入金日付</param>
    ''' <param name="_NyknGaku">入金額</param>
    ''' <returns>
    ''' 更新成功時：True
    ''' 更新失敗時：False
    ''' </returns>
    ''' <remarks>
    ''' 作成 
    ''' 2022/2/28 #4034 入金日付を入力
    ''' </remarks>
    Public Function fncGyoshaSousai_Retry(ByVal command As SqlClient.SqlCommand,
                                          ByVal _NyknId As Decimal,
                                          ByVal _NyknSeq As Integer,
                                          ByVal _KEIYAKU_ID As Decimal,
                                          ByVal _NyknGaku As Decimal,
                                          ByVal _NyukinDate As Date,
                                          ByVal _createDate As DateTime,
                                          ByVal _strTimeout As String) As Boolean

        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim blnRet As Boolean = True
        Dim dtSousai As New DataTable

        Try

            ' Passes the contract ID rather than an invoice ID. _NyukinDate is not passed on and
            ' is used only for the payment record below. _NyknId is ByVal here, so no newly issued
            ' ID returns to the caller.
            blnRet = doGyoshaSousai_Retry(command, _NyknId, _NyknSeq, _KEIYAKU_ID, _NyknGaku, _createDate, _strTimeout)

            If blnRet = True Then
                '相殺後の金額再取得
                _NyknGaku = getNyukinGaku(command, _NyknId)

                '口座の紐づけするか
                Dim dtNyukin As DataTable
                ' Unlike fncGyoshaSousai, the payment record is inserted whatever the remaining
                ' amount, including zero, and with invoice ID 0. The date loses its time of day in
                ' the same way.
                dtNyukin = setNyukinPara(_NyknId, CDate(Format(_NyukinDate, "yyyy/MM/dd")),
                                         _NyknGaku, "", 0, _createDate, _strTimeout)
                blnRet = insNyukin(command, dtNyukin)
            End If

            Return blnRet

        Catch ex As Exception
            ' Any exception is shown to the user, logged and turned into False.
            MessageBox.Show(ex.Message.ToString)
            logger.Error(ex.Message)
            logger.Error(ex.StackTrace)
            Return False
        End Try

    End Function

#End Region

End Class
