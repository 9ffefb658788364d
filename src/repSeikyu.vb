Imports System.ComponentModel
Imports REMS.CommonStruct
Imports log4net
Imports Microsoft.Office.Interop

Public Class repSeikyu
    ''' <summary>
    ''' Column letters for detail cells; DataSet joins them with a row number, e.g. "L" &amp; 12
    ''' gives "L12". The property name and the billing month both use column C, on different rows.
    ''' </summary>
    Const csBukkenMei As String = "C"
    Const csSeikyuMonth As String = "C"
    Const csItem As String = "F"
    Const csSiekyuGaku As String = "L"
    Const csZeiGaku As String = "P"
    Const csTotalGaku As String = "T"
    Const csBiko As String = "X"


    ''' <summary>
    ''' Template folder, filled by GetExcelTmpPath in OutPut and later used by EXCELOUT to build the
    ''' .xltx path, so OutPut must run its checks before any workbook is made.
    ''' </summary>
    Dim strTMPPath As String = ""

    ''' <summary>
    ''' Output folder, filled by GetExcelSavePath in OutPut and created there if missing. Both the
    ''' .xlsx files and the error CSV are written into it.
    ''' </summary>
    Dim strSavePath As String = ""

    ''' <summary>
    ''' EXCEL processes already running when OutPut began; ExcelProcessKill never kills these.
    ''' </summary>
    Dim _beforeProcess() As System.Diagnostics.Process
    ''' <summary>
    ''' Process IDs handed to clsExcelOutPut.NewApplication on each EXCELOUT call; ExcelProcessKill
    ''' only kills processes whose ID is in this list.
    ''' </summary>
    Dim _ownProcessId As New ArrayList

    ''' <summary>
    ''' Value 1 picks the payment report name in OutPut and writes the bank transfer details in
    ''' HeaderDataSet; any other value picks the transfer report name and skips those details.
    ''' </summary>
    Dim _repKbn As Integer = 0

    Dim _repOutPutUnit As Integer = 0

    ''' <summary>レポート名</summary>
    Dim _repName As String = ""

    ''' <summary>空行指定位置</summary>
    Dim _RowEmpty As Integer = 1

    ''' <summary>ヘッダー指定位置</summary>
    Dim _RowHeader As Integer = 1

    ''' <summary>先頭行位置</summary>
    Dim _RowStart As Integer = 1

    ''' <summary>１レポート出力行数</summary>
    Dim _RowMaxLine As Integer = 1

    ''' <summary>作成元区分</summary>
    Dim _sakuseiMotoFunc As Integer = 0

    ''' <summary>対象ID一覧</summary>
    Dim _arrSeikyuIDList As New ArrayList()

    ''' <summary>
    ''' Holds the same list object passed as seqNo. It is used only when _repOutPutUnit is 3, and
    ''' CreateSqlGetSeikyu removes entries from it as each ID is processed.
    ''' </summary>
    Dim _arrSeqNoList As New ArrayList()

    ''' <summary>取得請求書データ格納用データテーブル</summary>
    Dim dtSeikyu As DataTable

    ''' <summary>エラー発生請求ID一覧</summary>
    Dim _arrErrSeikyuIDList As New ArrayList()

    ''' <summary>全ページ数</summary>
    Dim _cntPageTotal As Integer = 0

    ''' <summary>全体ページ数カウント</summary>
    Dim _cntPage As Integer = 0

    ''' <summary>伝票全体の合計金額</summary>
    Dim _allTotalGaku As Decimal = 0

    ''' <summary>作成元</summary>
    Dim _inyProc As Integer = -1

    ''' <summary>
    ''' Optional month range ("yyyy/MM" strings, compared as text in SQL); blank means no bound.
    ''' </summary>
    Dim _strSmonth As String = ""
    Dim _strTmonth As String = ""
    ''' <summary>
    ''' Optional billing-date range; a non-blank value must parse with DateTime.Parse in
    ''' GetRepSeikyu, or that ID ends up with no data.
    ''' </summary>
    Dim _strSdate As String = ""
    Dim _strTdate As String = ""

    ''' <summary>
    ''' Due date passed to OutPut; when not blank it replaces each invoice's NYUKIN_YOTEI_DATE in
    ''' the 期限 cell.
    ''' </summary>
    Dim _strLimitdate As String = ""

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="sRepParam">帳票パラメータ</param>
    ''' <param name="seqNo"></param>
    Sub New(sRepParam As ReportParam, Optional seqNo As Object = Nothing)
        ' Copies every setting once, so one instance serves one output run; a new run needs a new
        ' instance, because the error list and the process lists are never cleared.
        _repKbn = sRepParam.RepKbn
        _repOutPutUnit = sRepParam.RepOutPutUnit
        _RowEmpty = sRepParam.RowEmpty
        _RowHeader = sRepParam.RowHeader
        _RowStart = sRepParam.RowStart
        _RowMaxLine = sRepParam.RowMaxLine
        _sakuseiMotoFunc = sRepParam.SakuseiMotoFunc
        ' Holds billing-destination IDs when _repOutPutUnit is 1, and billing IDs otherwise;
        ' GetRepSeikyu binds each one to the matching parameter.
        _arrSeikyuIDList = sRepParam.IDList
        _inyProc = sRepParam.Proc

        _strSmonth = sRepParam.Fmonth
        _strTmonth = sRepParam.Tmonth
        _strSdate = sRepParam.Fdate
        _strTdate = sRepParam.Tdate

        ' Assigned by reference; the removals made later in CreateSqlGetSeikyu are therefore seen
        ' in the caller's list too.
        _arrSeqNoList = seqNo

    End Sub

    ''' <summary>
    ''' EXCEL出力
    ''' </summary>
    ''' <param name="objValue">期限「YYYY/MM/DD」</param>
    ''' <returns> 0:Success
    '''           1:WARNING(ファイルは出力するが未作成となったデータがある)
    '''           2:未作成請求ID一覧の出力失敗
    '''           3:キャンセル
    '''           9:ERROR
    ''' </returns>
    Public Function OutPut(Optional objValue As Object = "") As Integer
        ' Logger named after the method, the same pattern every method here uses.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cMsg As New CommonMsg()
        Dim strMsg As String

        Dim cExcelOp As New clsExcelOutPut

        Try
            ' Taken before any workbook is opened, so the Finally's ExcelProcessKill can tell
            ' earlier Excel sessions from the ones this run starts.
            Me._beforeProcess = System.Diagnostics.Process.GetProcessesByName("EXCEL")
            ' The default "" leaves the due date blank, so each invoice falls back to its own
            ' NYUKIN_YOTEI_DATE.
            _strLimitdate = objValue.ToString()

            'Excel出力処理開始
            ' テンプレート保存先チェック
            If Not cExcelOp.GetExcelTmpPath(strTMPPath) Then
                Return 9
            End If

            ' The report name picked here is both the template file name and the prefix of every
            ' output file name.
            If _repKbn.Equals(1) Then
                If Not cExcelOp.GetExcelRepNamePay(_repName) Then
                    Return 9
                End If
            Else
                If Not cExcelOp.GetExcelRepNameTransfer(_repName) Then
                    Return 9
                End If
            End If

            ' Checks run in this order: template folder, template file, output folder. The first
            ' two show a message and return 9; a missing output folder is created instead.
            If Not (IO.Directory.Exists(strTMPPath)) Then
                strMsg = _repName & "テンプレート保存先"
                cMsg.DispMsg("E0123", "請求書出力", strMsg, strTMPPath)
                log.Error(cMsg.GetMsg("E0123", strMsg, strTMPPath))
                Return 9
            End If

            'テンプレートファイルチェック
            Dim strTmpFile As String = strTMPPath & IO.Path.DirectorySeparatorChar & _repName & ".xltx"
            If Not IO.File.Exists(strTmpFile) Then
                strMsg = _repName & "テンプレート"
                cMsg.DispMsg("E0138", "請求書出力", strMsg, strTmpFile)
                log.Error(cMsg.GetMsg("E0138", strMsg, strTmpFile))
                Return 9
            End If

            '出力先チェック
            If Not cExcelOp.GetExcelSavePath(strSavePath) Then
                Return 9
            End If
            If Not IO.Directory.Exists(strSavePath) Then
                IO.Directory.CreateDirectory(strSavePath)
            End If

            '請求書出力実行
            Select Case MakeSeikyu()
                Case 3
                    'キャンセル
                    cMsg.DispMsg("I0102", "請求書出力", _repName & "出力")
                    Return 3

                Case 9
                    'ERROR
                    cMsg.DispMsg("E0028", "請求書出力", _repName & "出力")
                    Return 9

            End Select

            '対象データがあるが未作成IDがある場合警告を表示してCSV出力
            If _arrErrSeikyuIDList.Count > 0 Then
                '未作成請求ID一覧をCSV出力
                If OutPutErrSeikyuID() Then
                    '出力成功
                    cMsg.DispMsg("W0102", "請求書出力", strSavePath)
                    Return 1
                Else
                    'CSV作成失敗
                    cMsg.DispMsg("W0103", "請求書出力", strSavePath)
                    Return 2
                End If
            End If

            '操作ログ出力
            If Not FuncOperationLog(CreateOperationLog(REMS.CommonMdl.LogKbn.Touroku, "請求書出力", "請求書出力先：(" & strSavePath & ")")) Then
                log.Error(cMsg.GetMsg("E0001", "操作ログ"))
                cMsg.DispMsg("W0100", "請求書出力", _repName & "出力", "操作ログ出力")
                Return 1
            End If

            cMsg.DispMsg("I0103", "請求書出力", _repName & "出力", strSavePath)
            Return 0

        Catch ex As Exception
            ' Any exception, including one from MakeSeikyu's dialog setup or from folder creation,
            ' is reported only as 9.
            log.Error(ex.StackTrace)
            Return 9
        Finally
            ' Runs on every return, including the early 9 returns, so Excel processes started by
            ' EXCELOUT do not outlive the call.
            ExcelProcessKill()
        End Try
    End Function

    ''' <summary>
    ''' 請求書作成処理
    ''' </summary>
    ''' <returns>0:成功,3:キャンセル,9:エラー</returns>
    Private Function MakeSeikyu() As Integer
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' The progress maximum is the ID count, matching the counter DoWork reports.
        Dim pd = New frmProgressDialog("請求書出力", AddressOf ProgressDialog_DoWork, _arrSeikyuIDList.Count)

        Try
            ' ShowDialog returns once the worker ends; DialogResult.Cancel and DialogResult.Abort
            ' are the two outcomes handled below.
            Dim result As DialogResult = pd.ShowDialog

            ' プログレスバーの処理で例外が発生すれば、エラーダイアログを表示
            ' プログレスバーの処理をキャンセルしたら、キャンセルを表すダイアログを表示
            If result = DialogResult.Cancel Then
                'キャンセル選択時、処理を中断
                Return 3
            ElseIf result = DialogResult.Abort Then
                ' On Abort the dialog's Error property carries the exception raised inside DoWork;
                ' it is shown and logged here.
                Dim ex = pd.Error
                MessageBox.Show("エラー: " + ex.Message)
                log.Error(ex.StackTrace)
                Return 9
            End If

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return 9
        Finally
            ' Runs on every path, so the dialog is always disposed, even after an exception.
            pd.lblMessage.Text = String.Empty
            pd.Dispose()
        End Try

        ' Any result other than Cancel or Abort counts as success, even if some IDs failed; those
        ' are reported through _arrErrSeikyuIDList.
        Return 0
    End Function

    ''' <summary>
    ''' プログレスバー処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ProgressDialog_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs)
        ' sender is the dialog's BackgroundWorker; its progress and cancel flags drive the dialog.
        Dim bgw As BackgroundWorker = DirectCast(sender, BackgroundWorker)
        Dim i As Integer

        ' IDs are handled strictly in list order; with unit 3, the position in the list decides
        ' which SEQ_NO group each ID gets.
        For Each intSeikyuID As Integer In _arrSeikyuIDList
            Dim sql As System.Text.StringBuilder = Nothing

            ' SQL取得
            If _inyProc = REMS.CommonMdl.Proc.Seikyu Then
                ' The SQL is rebuilt for every ID because the unit-3 SEQ_NO list is used up group
                ' by group as it is built.
                sql = CreateSqlGetSeikyu()
            Else
                sql = CreateSqlGetSeikyuOwn()
            End If

            ' A builder failure leaves the Sub at once; IDs from this one onward are neither
            ' processed nor added to the error list.
            If IsNothing(sql) Then
                Exit Sub
            End If

            'ProgressBarの表示：currentには現在の処理件数、maximumには総件数、messageには進捗状況を表す文字列を渡す
            i += 1
            ' With 5 IDs, the third pass reports 3 and "3/5 件目処理中・・・".
            bgw.ReportProgress(i, i.ToString & "/" & _arrSeikyuIDList.Count.ToString & " 件目処理中・・・")
            'ユーザーからキャンセルが要求されているかどうか調べる
            If bgw.CancellationPending Then
                'キャンセルされたとき
                e.Cancel = True
                ' A cancel is checked after reporting and before fetching, so workbooks already
                ' saved for earlier IDs remain on disk.
                Exit Sub
            End If

            Dim strSQLgetSeikyu As String = sql.ToString
            ' Writes the shared dtSeikyu field that EXCELOUT, HeaderDataSet and DataSet all read;
            ' GetRepSeikyu returns Nothing for zero rows or any error.
            dtSeikyu = GetRepSeikyu(strSQLgetSeikyu, intSeikyuID)

            If IsNothing(dtSeikyu) Then
                'データがとれない場合、出力対象なしとする
                _arrErrSeikyuIDList.Add(intSeikyuID)
            Else
                Dim ret As Tuple(Of Boolean, String)
                ' EXCELOUT reads the dtSeikyu field assigned just above, so the fetch must come
                ' first. An empty message means header or detail filling failed, and the ID is
                ' listed as not created. A message means an exception: it is shown and the ID is
                ' also listed as not created.
                ret = EXCELOUT()
                If Not ret.Item1 Then
                    If ret.Item2.Equals(String.Empty) Then
                        _arrErrSeikyuIDList.Add(intSeikyuID)
                    Else
                        MessageBox.Show((ret.Item2))
                        _arrErrSeikyuIDList.Add(intSeikyuID)
                    End If
                End If
            End If
        Next

        'プログレスバーの表示を終了
        bgw.ReportProgress(i, "終了！")
        ' Keeps the worker alive one second after the final "終了！" message is reported.
        System.Threading.Thread.Sleep(1000)
    End Sub

    ''' <summary>
    ''' 請求データを取得する
    ''' </summary>
    ''' <param name="strSQL">SQL</param>
    ''' <param name="intID">請求書ID</param>
    ''' <returns>取得したデータ　取得できない場合:Nothing</returns>
    Private Function GetRepSeikyu(ByVal strSQL As String, ByVal intID As Integer) As DataTable
        Dim cMsg As New CommonMsg
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try

            ' The parameter set must match the placeholders the SQL builders emit; each optional
            ' filter is added under the same IsNullOrWhiteSpace test the builders use.
            Dim params As DataTable = CreateParamDataTable()
            If _repOutPutUnit.Equals(1) Then
                ' Unit 1 binds the ID as a billing-destination ID; every other unit binds it as a
                ' billing ID.
                AddParamDataTable(params, "@SEIKYUSAKI_ID", SqlDbType.Int, intID)
            Else
                AddParamDataTable(params, "@SEIKYU_ID", SqlDbType.Int, intID)
            End If
            ' Always added, although only CreateSqlGetSeikyuOwn's SQL refers to
            ' @SAKUSEI_MOTO_FUNC.
            AddParamDataTable(params, "@SAKUSEI_MOTO_FUNC", SqlDbType.SmallInt, _sakuseiMotoFunc)

            If Not String.IsNullOrWhiteSpace(_strSmonth) Then
                AddParamDataTable(params, "@SEIKYU_MONTH_FROM", SqlDbType.VarChar, _strSmonth)
            End If
            If Not String.IsNullOrWhiteSpace(_strTmonth) Then
                AddParamDataTable(params, "@SEIKYU_MONTH_TO", SqlDbType.VarChar, _strTmonth)
            End If
            If Not String.IsNullOrWhiteSpace(_strSdate) Then
                ' DateTime.Parse throws on a bad date; the Catch then returns Nothing, so the ID
                ' is listed as not created.
                AddParamDataTable(params, "@SEIKYU_DATE_FROM", SqlDbType.DateTime, DateTime.Parse(_strSdate))
            End If
            If Not String.IsNullOrWhiteSpace(_strTdate) Then
                AddParamDataTable(params, "@SEIKYU_DATE_TO", SqlDbType.DateTime, DateTime.Parse(_strTdate))
            End If

            '請求対象データ抽出
            Dim dtSeikyu As DataTable = REMS.CommonMdl.GetDataTable(strSQL, params)
            ' Logs the last executed command text with its parameter values, as kept by the common
            ' module.
            log.Info(REMS.CommonMdl.mdlCommandTextWithParameters)

            '対象データなし
            If dtSeikyu.Rows.Count = 0 Then
                Return Nothing
            End If

            Return dtSeikyu

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' 請求データ取得用SQL作成
    ''' </summary>
    ''' <returns> SQL </returns>
    Private Function CreateSqlGetSeikyu() As System.Text.StringBuilder
        ' Builds the tenant-side query: one row per active detail line of T_SEIKYUM, with address,
        ' property, bank account and staff columns named as HeaderDataSet and DataSet read them.
        Dim cMsg As New CommonMsg
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim sql As New System.Text.StringBuilder

            sql.Append("SELECT ")
            ' A constant 1 labelled KBN, used only as the last ORDER BY key.
            sql.Append("1 as KBN")
            sql.Append(" , a.SEIKYU_ID, b.SEIKYUSAKI_ID")
            sql.Append(" , a.KEIYAKU_ID")
            sql.Append(" , REPLACE(TRIM(c.POST_CD), CHAR(13) + CHAR(10),'') AS POST_CD")
            sql.Append(" , REPLACE(CONCAT(c.ADDR1, c.ADDR2), NCHAR(13) + NCHAR(10),'') AS ADDR1_2")
            sql.Append(" , REPLACE(TRIM(c.ADDR3), NCHAR(13) + NCHAR(10),'') AS ADDR3")
            sql.Append(" , REPLACE(TRIM(c.KYS_MEI), NCHAR(13) + NCHAR(10),'') AS KYS_MEI, c.KYS_KEISHO")
            sql.Append(" , FORMAT(a.SEIKYU_DATE, 'yyyy/MM/dd') AS SEIKYU_DATE")
            sql.Append(" , FORMAT(a.SEIKYU_MONTH, 'yyyy/MM') AS SEIKYU_TAISHO_DATE")
            sql.Append(" , FORMAT(a.NYUKIN_YOTEI_DATE, 'yyyy/MM/dd') AS NYUKIN_YOTEI_DATE")
            sql.Append(" , FORMAT(a.SEIKYU_MONTH, 'yyyy/MM') AS SEIKYU_MONTH")
            sql.Append(" , CONCAT(CONVERT(INT,FORMAT(a.SEIKYU_MONTH, 'MM')), '月請求分') AS SEIKYU_MONTH_TARGET")
            sql.Append(" , f.NYUKIN_ITEM_MEI, f.NYUKIN_ITEM, b.SEIKYU_GAKU, b.TAX_GAKU, a.SEIKYU_GAKU_TOTAL")
            sql.Append(" , CONCAT(g.BUKKEN_MEI, CONCAT('  ', h.ROOM_NO)) AS BUKKEN_MEI")
            ' Lines with no contract take their bank data from subquery m (the company account
            ' with KOUZA_SEQ_NO 1); lines with a contract use the account named by the contract's
            ' NYUKIN_KOUZA1.
            sql.Append(" , CASE WHEN a.KEIYAKU_ID IS NULL THEN")
            sql.Append("     CONCAT(m.BANK_MEI, CONCAT('  ', m.BRANCH_MEI))")
            sql.Append("   ELSE")
            sql.Append("     CONCAT(i.BANK_MEI, CONCAT('  ', i.BRANCH_MEI))")
            sql.Append("   END AS BANK_MEI")
            sql.Append(" , CASE WHEN a.KEIYAKU_ID IS NULL THEN m.KOUZA_KIND_MEI ELSE j.KBN_MEI END AS KOUZA_KIND")
            sql.Append(" , CASE WHEN a.KEIYAKU_ID IS NULL THEN m.KOUZA_NO ELSE e.KOUZA_NO END AS KOUZA_NO")
            sql.Append(" , CASE WHEN a.KEIYAKU_ID IS NULL THEN m.KOUZA_MEIGI ELSE e.KOUZA_MEIGI END AS KOUZA_MEIGI")
            sql.Append(" , CASE WHEN a.KEIYAKU_ID IS NULL THEN m.KOUZA_MEIGI_KANA ELSE e.KOUZA_MEIGI_KANA END AS KOUZA_MEIGI_KANA")
            sql.Append(" , k.USER_MEI AS SEIKYU_TANTO_MEI")
            sql.Append(" FROM T_SEIKYU a")
            sql.Append("  INNER JOIN T_SEIKYUM b ON a.SEIKYU_ID = b.SEIKYU_ID AND b.DFG = " & CommonMdl.cNgDeletedFlg)
            sql.Append("  LEFT JOIN M_KYS c ON b.SEIKYUSAKI_ID = c.KYS_ID")
            sql.Append("  LEFT JOIN T_KEIYAKU d ON a.KEIYAKU_ID = d.KEIYAKU_ID AND a.KY_SEQ = d.KY_SEQ AND d.DFG = " & CommonMdl.cNgDeletedFlg)
            sql.Append("  LEFT JOIN M_COMPANY_KOUZA e ON d.NYUKIN_KOUZA1 = e.KOUZA_SEQ_NO AND e.COMPANY_ID = " & CommonMdl.sCompanyInfo.Companyid)
            sql.Append("  LEFT JOIN M_NYUKIN_ITEM f ON b.NYUKIN_ITEM = f.NYUKIN_ITEM")
            sql.Append("  LEFT JOIN T_BUKKEN g ON d.BUKKEN_ID = g.BUKKEN_ID AND g.DFG = " & CommonMdl.cNgDeletedFlg)
            sql.Append("  LEFT JOIN T_ROOM h ON d.BUKKEN_ID = h.BUKKEN_ID AND d.ROOM_ID = h.ROOM_ID AND h.DFG = " & CommonMdl.cNgDeletedFlg)
            sql.Append("  LEFT JOIN M_BANK i ON e.BANK_CD = i.BANK_CD AND e.BRANCH_CD = i.BRANCH_CD")
            sql.Append("  LEFT JOIN M_KBN j ON e.KOUZA_KIND = j.KBN_CD AND j.KBN_KIND = " & CommonMdl.KbnKind.Koza)
            sql.Append("  LEFT JOIN M_USER k ON d.SEIKYU_TANTO_ID = k.USER_ID")
            ' The comma makes m a cross join; because it is limited to one company and
            ' KOUZA_SEQ_NO 1, it adds no extra rows as long as that account is unique.
            sql.Append(" , (SELECT x.*, y.KBN_MEI AS KOUZA_KIND_MEI, z.BANK_MEI, z.BRANCH_MEI FROM M_COMPANY_KOUZA x")
            sql.Append("      LEFT JOIN M_KBN y ON x.KOUZA_KIND = y.KBN_CD AND y.KBN_KIND = " & CommonMdl.KbnKind.Koza)
            sql.Append("      LEFT JOIN M_BANK z ON x.BANK_CD = z.BANK_CD AND x.BRANCH_CD = z.BRANCH_CD")
            sql.Append("    WHERE x.COMPANY_ID = " & CommonMdl.sCompanyInfo.Companyid & " AND x.KOUZA_SEQ_NO = 1) m")

            ' "0 = 0" lets every later condition start with AND, whichever ones are added.
            sql.Append(" WHERE 0 = 0 ")

            If _inyProc.Equals(REMS.CommonMdl.Proc.NyukinYotei) Then
                ' 入金予定から作成した場合、先行作成は対象外
                sql.Append("   AND a.SAKUSEI_MOTO_FUNC = " & REMS.CommonMdl.SeikyuSakuseiMoto.Yotei & " ")
            End If
            sql.Append("   AND a.DFG = " & CommonMdl.cNgDeletedFlg)

            ' The placeholder chosen here must match the parameter GetRepSeikyu adds under the
            ' same _repOutPutUnit test.
            If _repOutPutUnit.Equals(1) Then
                '請求先単位出力
                sql.Append("   AND b.SEIKYUSAKI_ID = @SEIKYUSAKI_ID ")
            Else
                sql.Append("   AND a.SEIKYU_ID = @SEIKYU_ID")
            End If

            ' The list holds groups of SEQ_NO values, each ended by 0, and index 0 is skipped. For
            ' [0,5,7,0,9,0], the first ID gets "IN (5, 7)" and RemoveRange(0,3) leaves [0,9,0].
            ' The second ID gets "IN (9)" through the Else branch, and RemoveRange(0,2) leaves
            ' [0].
            If _repOutPutUnit.Equals(3) Then
                '物件別CSV出力時　SEQ_NO指定
                sql.Append("   AND b.SEQ_NO IN (" & CInt(_arrSeqNoList(1)))
                If _arrSeqNoList.Count > 2 And _arrSeqNoList(2) <> 0 Then
                    For i = 2 To _arrSeqNoList.Count
                        If _arrSeqNoList(i) = 0 Then
                            sql.Append(") ")
                            ' Removes through the used values, keeping their closing 0 as the new
                            ' index 0, so the next call starts reading at index 1.
                            _arrSeqNoList.RemoveRange(0, i)
                            Exit For
                        Else
                            sql.Append(", " & CInt(_arrSeqNoList(i)))
                        End If
                    Next
                Else
                    sql.Append(") ")
                    _arrSeqNoList.RemoveRange(0, 2)
                End If

            End If

            If Not String.IsNullOrWhiteSpace(_strSmonth) Then
                sql.Append(" AND FORMAT(a.SEIKYU_MONTH,'yyyy/MM') >= @SEIKYU_MONTH_FROM ")
            End If
            If Not String.IsNullOrWhiteSpace(_strTmonth) Then
                sql.Append(" AND FORMAT(a.SEIKYU_MONTH,'yyyy/MM') <= @SEIKYU_MONTH_TO ")
            End If
            If Not String.IsNullOrWhiteSpace(_strSdate) Then
                sql.Append(" AND a.SEIKYU_DATE >= @SEIKYU_DATE_FROM ")
            End If
            If Not String.IsNullOrWhiteSpace(_strTdate) Then
                sql.Append(" AND a.SEIKYU_DATE <= @SEIKYU_DATE_TO ")
            End If

            sql.Append(" ORDER BY ")
            ' For unit 1, ordering by contract ID keeps each contract's lines together, which
            ' DataSet relies on when it starts a new property block whenever KEIYAKU_ID changes.
            If _repOutPutUnit.Equals(1) Then
                sql.Append("a.KEIYAKU_ID, ")
            Else
                sql.Append("KYS_MEI, ")
                sql.Append("BUKKEN_MEI, ")
            End If
            sql.Append("SEIKYU_MONTH, ")
            sql.Append("f.NYUKIN_ITEM, ")
            sql.Append("KBN ")

            Return sql

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' 請求データ取得用SQL作成
    ''' </summary>
    ''' <returns> SQL </returns>
    Private Function CreateSqlGetSeikyuOwn() As System.Text.StringBuilder
        ' Builds the owner-side equivalent of CreateSqlGetSeikyu. Owner columns are aliased to the
        ' tenant names (SEIKYU_ID, KYS_MEI, KYS_KEISHO) so the same Excel fill code reads either
        ' result.
        Dim cMsg As New CommonMsg
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim sql As New System.Text.StringBuilder

            sql.Append("SELECT a.OWNER_SEIKYU_ID AS SEIKYU_ID, b.SEIKYUSAKI_ID")
            sql.Append(" , a.KEIYAKU_ID")
            sql.Append(" , REPLACE(TRIM(c.POST_CD), CHAR(13) + CHAR(10),'') AS POST_CD")
            sql.Append(" , REPLACE(CONCAT(c.ADDR1, c.ADDR2), NCHAR(13) + NCHAR(10),'') AS ADDR1_2")
            sql.Append(" , REPLACE(TRIM(c.ADDR3), NCHAR(13) + NCHAR(10),'') AS ADDR3")
            sql.Append(" , REPLACE(TRIM(c.OWNER_MEI), NCHAR(13) + NCHAR(10),'') AS KYS_MEI, c.OWNER_KEISHO AS KYS_KEISHO")
            sql.Append(" , FORMAT(a.SEIKYU_DATE, 'yyyy/MM/dd') AS SEIKYU_DATE")
            sql.Append(" , FORMAT(a.SEIKYU_MONTH, 'yyyy/MM') AS SEIKYU_TAISHO_DATE")
            sql.Append(" , FORMAT(a.NYUKIN_YOTEI_DATE, 'yyyy/MM/dd') AS NYUKIN_YOTEI_DATE")
            sql.Append(" , FORMAT(a.SEIKYU_MONTH, 'yyyy/MM') AS SEIKYU_MONTH")
            sql.Append(" , CONCAT(CONVERT(INT,FORMAT(a.SEIKYU_MONTH, 'MM')), '月請求分') AS SEIKYU_MONTH_TARGET")
            sql.Append(" , f.NYUKIN_ITEM_MEI, b.SEIKYU_GAKU, b.TAX_GAKU, a.SEIKYU_GAKU_TOTAL")
            sql.Append(" , CONCAT(g.BUKKEN_MEI, CONCAT('  ', h.ROOM_NO)) AS BUKKEN_MEI")
            sql.Append(" , CASE WHEN a.KEIYAKU_ID IS NULL THEN")
            sql.Append("     CONCAT(m.BANK_MEI, CONCAT('  ', m.BRANCH_MEI))")
            sql.Append("   ELSE")
            sql.Append("     CONCAT(i.BANK_MEI, CONCAT('  ', i.BRANCH_MEI))")
            sql.Append("   END AS BANK_MEI")
            sql.Append(" , CASE WHEN a.KEIYAKU_ID IS NULL THEN m.KOUZA_KIND_MEI ELSE j.KBN_MEI END AS KOUZA_KIND")
            sql.Append(" , CASE WHEN a.KEIYAKU_ID IS NULL THEN m.KOUZA_NO ELSE e.KOUZA_NO END AS KOUZA_NO")
            sql.Append(" , CASE WHEN a.KEIYAKU_ID IS NULL THEN m.KOUZA_MEIGI ELSE e.KOUZA_MEIGI END AS KOUZA_MEIGI")
            sql.Append(" , CASE WHEN a.KEIYAKU_ID IS NULL THEN m.KOUZA_MEIGI_KANA ELSE e.KOUZA_MEIGI_KANA END AS KOUZA_MEIGI_KANA")
            sql.Append(" , k.USER_MEI AS SEIKYU_TANTO_MEI")
            sql.Append(" FROM T_OWNER_SEIKYU a")
            sql.Append("  INNER JOIN T_OWNER_SEIKYUM b ON a.OWNER_SEIKYU_ID = b.OWNER_SEIKYU_ID AND b.DFG = " & CommonMdl.cNgDeletedFlg)
            sql.Append("  LEFT JOIN M_OWNER c ON b.SEIKYUSAKI_ID = c.OWNER_ID")
            sql.Append("  LEFT JOIN T_KEIYAKU d ON a.KEIYAKU_ID = d.KEIYAKU_ID AND a.KY_SEQ = d.KY_SEQ AND d.DFG = " & CommonMdl.cNgDeletedFlg)
            sql.Append("  LEFT JOIN M_COMPANY_KOUZA e ON d.NYUKIN_KOUZA1 = e.KOUZA_SEQ_NO AND e.COMPANY_ID = " & CommonMdl.sCompanyInfo.Companyid)
            sql.Append("  LEFT JOIN M_NYUKIN_ITEM f ON b.NYUKIN_ITEM = f.NYUKIN_ITEM")
            sql.Append("  LEFT JOIN T_BUKKEN g ON d.BUKKEN_ID = g.BUKKEN_ID AND g.DFG = " & CommonMdl.cNgDeletedFlg)
            sql.Append("  LEFT JOIN T_ROOM h ON d.BUKKEN_ID = h.BUKKEN_ID AND d.ROOM_ID = h.ROOM_ID AND h.DFG = " & CommonMdl.cNgDeletedFlg)
            sql.Append("  LEFT JOIN M_BANK i ON e.BANK_CD = i.BANK_CD AND e.BRANCH_CD = i.BRANCH_CD")
            sql.Append("  LEFT JOIN M_KBN j ON e.KOUZA_KIND = j.KBN_CD AND j.KBN_KIND = " & CommonMdl.KbnKind.Koza)
            sql.Append("  LEFT JOIN M_USER k ON d.SEIKYU_TANTO_ID = k.USER_ID")
            sql.Append(" , (SELECT x.*, y.KBN_MEI AS KOUZA_KIND_MEI, z.BANK_MEI, z.BRANCH_MEI FROM M_COMPANY_KOUZA x")
            sql.Append("      LEFT JOIN M_KBN y ON x.KOUZA_KIND = y.KBN_CD AND y.KBN_KIND = " & CommonMdl.KbnKind.Koza)
            sql.Append("      LEFT JOIN M_BANK z ON x.BANK_CD = z.BANK_CD AND x.BRANCH_CD = z.BRANCH_CD")
            sql.Append("    WHERE x.COMPANY_ID = " & CommonMdl.sCompanyInfo.Companyid & " AND x.KOUZA_SEQ_NO = 1) m")

            ' Here the creation-source filter is always a bound parameter; this query never reads
            ' the SEQ_NO list, so unit 3 acts like the per-billing-ID unit.
            sql.Append(" WHERE a.SAKUSEI_MOTO_FUNC = @SAKUSEI_MOTO_FUNC")
            sql.Append("   AND a.DFG = " & CommonMdl.cNgDeletedFlg)

            If _repOutPutUnit.Equals(1) Then
                '請求先単位出力
                sql.Append("   AND b.SEIKYUSAKI_ID = @SEIKYUSAKI_ID ")
            Else
                sql.Append("   AND a.OWNER_SEIKYU_ID = @SEIKYU_ID")
            End If

            If Not String.IsNullOrWhiteSpace(_strSmonth) Then
                sql.Append(" AND FORMAT(a.SEIKYU_MONTH,'yyyy/MM') >= @SEIKYU_MONTH_FROM ")
            End If
            If Not String.IsNullOrWhiteSpace(_strTmonth) Then
                sql.Append(" AND FORMAT(a.SEIKYU_MONTH,'yyyy/MM') <= @SEIKYU_MONTH_TO ")
            End If
            If Not String.IsNullOrWhiteSpace(_strSdate) Then
                sql.Append(" AND a.SEIKYU_DATE >= @SEIKYU_DATE_FROM ")
            End If
            If Not String.IsNullOrWhiteSpace(_strTdate) Then
                sql.Append(" AND a.SEIKYU_DATE <= @SEIKYU_DATE_TO ")
            End If

            sql.Append(" ORDER BY ")

            If _repOutPutUnit.Equals(1) Then
                '請求先単位出力
                sql.Append("a.KEIYAKU_ID, ")
            End If

            ' No KBN column exists here, so ordering ends at the month and the income item.
            sql.Append(" a.SEIKYU_MONTH, b.NYUKIN_ITEM")

            Return sql

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' 請求データ出力
    ''' </summary>
    Public Function EXCELOUT() As Tuple(Of Boolean, String)
        ' Makes one workbook from the dtSeikyu rows and saves it. It returns (True, "") on
        ' success, (False, "") when header or detail filling fails, and (False, message) on an
        ' exception.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cExcelOp As New clsExcelOutPut

        ' テンプレートファイルExcel操作用変数
        Dim oeApp As Excel.Application = clsExcelOutPut.NewApplication(_ownProcessId)
        Dim oeBook As Excel.Workbook = Nothing
        Dim oeSheet As Excel.Worksheet = Nothing
        Dim cFormat As New REMS.CommonFormat

        Dim rtnFlg As Boolean = False
        Dim tmpMsg As String = String.Empty

        Try
            oeApp.DisplayAlerts = False
            oeApp.Visible = False
            ' Workbooks.Add with a template path creates a new unsaved workbook based on the
            ' .xltx, leaving the template file unchanged.
            oeBook = oeApp.Workbooks.Add(strTMPPath & IO.Path.DirectorySeparatorChar & _repName & ".xltx")

            oeSheet = oeBook.ActiveSheet
            oeSheet.Name = _repName

            '発行日
            Dim strHakouDate As String
            strHakouDate = cFormat.DateFormat(cFormat.CNGLong(DateTime.Now))
            ' The leading apostrophe makes Excel keep the date as typed text instead of converting
            ' it.
            cExcelOp.SetRengeValue(oeSheet, "発行日", "'" & strHakouDate)

            '当社会社名
            cExcelOp.SetRengeValue(oeSheet, "会社名", REMS.CommonMdl.sCompanyInfo.Companymei)
            '当社郵便番号
            cExcelOp.SetRengeValue(oeSheet, "会社郵便番号", REMS.CommonMdl.sCompanyInfo.Postcd)
            '当社住所
            cExcelOp.SetRengeValue(oeSheet, "会社住所1_2", REMS.CommonMdl.sCompanyInfo.Addr1 & REMS.CommonMdl.sCompanyInfo.Addr2)
            cExcelOp.SetRengeValue(oeSheet, "会社住所3", REMS.CommonMdl.sCompanyInfo.Addr3)
            '当社電話番号
            cExcelOp.SetRengeValue(oeSheet, "会社電話番号", "TEL：" & REMS.CommonMdl.sCompanyInfo.Tel)
            '当社FAX番号
            cExcelOp.SetRengeValue(oeSheet, "会社FAX", "FAX：" & REMS.CommonMdl.sCompanyInfo.Fax)
            '登録番号
            If Not String.IsNullOrWhiteSpace(REMS.CommonMdl.sCompanyInfo.regNumber) Then
                ' The registration-number cell is cleared when there is none, so template
                ' placeholder text is never printed.
                cExcelOp.SetRengeValue(oeSheet, "登録番号", "登録番号：" & REMS.CommonMdl.sCompanyInfo.regNumber)
            Else
                cExcelOp.SetRengeValue(oeSheet, "登録番号", "")
            End If

            '抬頭データセット
            If Not HeaderDataSet(oeSheet) Then
                ' This Return still passes through the Finally, so Excel is closed on this path
                ' too.
                Return Tuple.Create(rtnFlg, tmpMsg)
            End If

            '帳票データセット
            If Not DataSet(oeBook, oeSheet) Then
                Return Tuple.Create(rtnFlg, tmpMsg)
            End If

            '全ページ数
            _cntPageTotal = oeBook.Sheets.Count

            '請求先単位の時、請求先1レコードの最後に合計金額、頁を追加
            ' 各物件の先頭のインクリメントにより、複数ページ作成されたときのために
            ' データセット後に全ページに合計金額、頁をセットする
            For i = 1 To _cntPageTotal
                oeSheet = oeBook.Worksheets(i)
                cExcelOp.SetRengeValue(oeSheet, "頁", "'" & i.ToString & "/" & _cntPageTotal.ToString)
                cExcelOp.SetRengeValue(oeSheet, "合計金額", Format(_allTotalGaku, "#,0"))
            Next

            Dim csvRecord As DataRow = dtSeikyu.Rows(0)
            ' Every row of one result shares these values, so row 0 is enough. With SEIKYUSAKI_ID
            ' 12 and SEIKYU_ID 345, the name is _repName & "_(12)" & name part & "_" & year-month
            ' & "_345.xlsx".
            Dim outFileName As String = "_(" & csvRecord("SEIKYUSAKI_ID").ToString & ")" &
                    clsExcelOutPut.FileNamePart(csvRecord("KYS_MEI").ToString) & "_" &
                    cFormat.CNGLongYM(DateTime.Parse(csvRecord("SEIKYU_MONTH").ToString)).ToString & "_" &
                    csvRecord("SEIKYU_ID").ToString

            Dim savename As String = strSavePath & IO.Path.DirectorySeparatorChar & _repName & outFileName & ".xlsx"
            ' SaveCopyAs writes the .xlsx and leaves the open workbook unsaved, which is why it is
            ' closed with False below.
            oeBook.SaveCopyAs(savename)

            rtnFlg = True
        Catch ex As Exception
            log.Error(ex.Message & ex.StackTrace)
            tmpMsg = ex.Message

        Finally
            ' Cleanup order is close the book, release the COM objects, quit the app, then release
            ' it, followed by two GC calls so the COM wrappers are freed before the next ID opens
            ' a new instance.
            If Not oeBook Is Nothing Then
                oeBook.Close(False)       '編集中ファイルを保存せず閉じる
                cExcelOp.ReleaseCom(oeSheet)
                cExcelOp.ReleaseCom(oeBook)
            End If
            If Not oeApp Is Nothing Then
                oeApp.DisplayAlerts = True
                oeApp.Quit()   'エクセル終了
            End If
            cExcelOp.ReleaseCom(oeApp)

            GC.Collect()
            GC.WaitForPendingFinalizers()
        End Try
        Return Tuple.Create(rtnFlg, tmpMsg)
    End Function

    ''' <summary>
    ''' 抬頭出力データセット
    ''' </summary>
    ''' <param name="oeSheet"></param>
    ''' <returns></returns>
    Private Function HeaderDataSet(ByVal oeSheet As Excel.Worksheet) As Boolean
        Dim cExcelOp As New clsExcelOutPut
        ' Only the first row is read; every header cell takes its value from it.
        Dim headerDr As DataRow = dtSeikyu.Rows(0)

        Try
            '請求担当
            cExcelOp.SetRengeValue(oeSheet, "請求担当", headerDr("SEIKYU_TANTO_MEI"))

            '郵便番号
            cExcelOp.SetRengeValue(oeSheet, "請求先郵便番号", "'" & headerDr("POST_CD").ToString)
            '住所１,２
            cExcelOp.SetRengeValue(oeSheet, "請求先住所1_2", headerDr("ADDR1_2"))
            '住所3
            If IsNumeric(headerDr("ADDR3")) Then
                cExcelOp.SetRengeValue(oeSheet, "請求先住所3", "'" & headerDr("ADDR3").ToString)
            Else
                cExcelOp.SetRengeValue(oeSheet, "請求先住所3", headerDr("ADDR3"))
            End If
            '請求先名(会社名・敬称)
            cExcelOp.SetRengeValue(oeSheet, "請求先名", headerDr("KYS_MEI") & "  " & headerDr("KYS_KEISHO"))

            '建物別件名
            If _repOutPutUnit.Equals(1) Then
                cExcelOp.SetRengeValue(oeSheet, "件名", headerDr("SEIKYU_MONTH_TARGET"))
            Else
                cExcelOp.SetRengeValue(oeSheet, "件名", headerDr("BUKKEN_MEI"))
            End If

            '期限：
            If Not String.IsNullOrWhiteSpace(_strLimitdate.ToString) Then
                cExcelOp.SetRengeValue(oeSheet, "期限", "'" & _strLimitdate.ToString)
            Else
                cExcelOp.SetRengeValue(oeSheet, "期限", "'" & headerDr("NYUKIN_YOTEI_DATE").ToString)
            End If

            If _repKbn.Equals(1) Then
                '請求書出力の時
                'お振込先情報
                '銀行名・支店
                cExcelOp.SetRengeValue(oeSheet, "銀行名_支店名", headerDr("BANK_MEI"))
                '口座種別
                cExcelOp.SetRengeValue(oeSheet, "口座種別", headerDr("KOUZA_KIND"))
                '口座番号
                If IsNumeric(headerDr("KOUZA_NO")) Then
                    cExcelOp.SetRengeValue(oeSheet, "口座番号", "'" & headerDr("KOUZA_NO").ToString)
                Else
                    cExcelOp.SetRengeValue(oeSheet, "口座番号", headerDr("KOUZA_NO").ToString)
                End If
                '口座名義
                cExcelOp.SetRengeValue(oeSheet, "口座名義", headerDr("KOUZA_MEIGI"))
                '口座名義（カナ）
                cExcelOp.SetRengeValue(oeSheet, "口座名義カナ", headerDr("KOUZA_MEIGI_KANA"))
            End If

            '請求番号
            cExcelOp.SetRengeValue(oeSheet, "請求番号", "：" & headerDr("SEIKYU_ID").ToString)
            cExcelOp.SetRengeValue(oeSheet, "請求日", "：" & headerDr("SEIKYU_DATE").ToString)


            Return True


        Catch ex As Exception
            Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' EXCEL出力用データのデータセット
    ''' </summary>
    ''' <param name="oeBook">Excelデータブック</param>
    ''' <param name="oeSheet">Excelデータシート</param>
    Private Function DataSet(ByVal oeBook As Microsoft.Office.Interop.Excel.Workbook, ByVal oeSheet As Microsoft.Office.Interop.Excel.Worksheet) As Boolean

        ' Writes one detail line per dtSeikyu row. rowCnt counts the lines used on the current
        ' sheet, including blank and heading lines. When it reaches _RowMaxLine, the sheet is
        ' copied and detail rows below the first are deleted. Page number and total are written
        ' later by EXCELOUT.
        Dim cExcelOp As New clsExcelOutPut
        Dim lastLine As Integer
        Dim rowCnt As Integer
        Dim total As Decimal
        Dim prevSeikyuDate As String = String.Empty
        Dim workSeikyuDate As String
        Dim prevKeiyakuId As String = String.Empty
        Dim keiyakuId As String = String.Empty
        Dim workRowHeader As Integer
        Dim workRowStart As Integer
        Dim setKeyiaku As Boolean = False
        ' Reset per workbook so each file's 合計金額 covers only its own rows.
        _allTotalGaku = 0

        ' Local copies, because for unit 1 the first pass moves the header and first detail row
        ' down by one; the fields must stay unchanged for the next ID.
        workRowHeader = _RowHeader
        workRowStart = _RowStart

        lastLine = workRowStart - 1
        rowCnt = 0

        Try
            For i = 0 To dtSeikyu.Rows.Count - 1
                lastLine = lastLine + 1

                ' ページ数を超えていたら、次ページ作成
                If rowCnt >= _RowMaxLine Then
                    ' Copy with only the After argument places a copy after the current sheet and
                    ' makes it active. Example: _RowStart 10, _RowMaxLine 3 fills rows 10 to 12;
                    ' the fourth row deletes rows 11 to 12 on the copy and writes at row 10.
                    oeSheet.Copy(, oeBook.Worksheets(oeSheet.Name))
                    oeSheet = oeBook.ActiveSheet
                    cExcelOp.DeleteRows(oeSheet, workRowStart + 1, lastLine - 1)
                    rowCnt = 0

                    lastLine = workRowStart + rowCnt
                    If _repOutPutUnit.Equals(1) Then
                        prevKeiyakuId = String.Empty
                        keiyakuId = String.Empty
                    End If
                    ' The previous-value markers are cleared so the new page repeats the month
                    ' and, for unit 1, starts a fresh property block.
                    prevSeikyuDate = String.Empty
                    workSeikyuDate = String.Empty

                End If

                Dim objRow As DataRow = dtSeikyu.Rows(i)

                If _repOutPutUnit.Equals(1) Then
                    ' ********* 請求先単位出力 *********
                    ' 各物件の最初の行だけ明細と物件名を追加する
                    keiyakuId = objRow("KEIYAKU_ID").ToString
                    If rowCnt = 0 Then
                        ' 最初の１回だけ書式を設定行(明細　物件名　空行)を作る
                        If Not setKeyiaku Then
                            ' Done once per workbook: the blank-line format is pasted at the
                            ' header position, pushing the header and first detail down one row.
                            ' That freed row (workRowHeader - 1) then carries the property name on
                            ' every page.
                            cExcelOp.CopyPasteRows(oeSheet, _RowEmpty, workRowHeader)
                            workRowHeader = workRowHeader + 1
                            workRowStart = workRowStart + 1
                            lastLine = workRowStart
                            rowCnt = rowCnt + 1
                            setKeyiaku = True
                        End If
                        cExcelOp.SetRengeValue(oeSheet, csBukkenMei & (workRowHeader - 1), objRow("BUKKEN_MEI"))
                    Else
                        ' 前物件と同じ場合、行挿入だけ行う
                        If Not String.IsNullOrWhiteSpace(keiyakuId) AndAlso prevKeiyakuId.Equals(keiyakuId) Then
                            ' Same contract as the line above: only a new detail row is added. A
                            ' blank KEIYAKU_ID never matches, so each line without a contract
                            ' starts its own block.
                            cExcelOp.CopyRows(oeSheet, lastLine - 1)

                        Else
                            ' 前物件と違う場合、行挿入、行挿入、物件名、行挿入、明細　を行う
                            cExcelOp.CopyPasteRows(oeSheet, _RowEmpty, lastLine)
                            lastLine = lastLine + 1
                            cExcelOp.CopyPasteRows(oeSheet, _RowEmpty, lastLine)
                            cExcelOp.SetRengeValue(oeSheet, csBukkenMei & lastLine, objRow("BUKKEN_MEI"))

                            lastLine = lastLine + 1
                            cExcelOp.CopyPasteRows(oeSheet, workRowHeader, lastLine)
                            lastLine = lastLine + 1
                            cExcelOp.CopyPasteRows(oeSheet, workRowStart, lastLine)
                            ' Cleared so the first line of a new property block always shows its
                            ' month.
                            prevSeikyuDate = String.Empty

                            rowCnt = rowCnt + 3
                        End If

                    End If

                Else
                    ' 新規行作成
                    If rowCnt > 0 Then
                        cExcelOp.CopyRows(oeSheet, lastLine - 1)
                    End If
                End If

                ' 請求対象年月
                workSeikyuDate = objRow("SEIKYU_TAISHO_DATE").ToString
                ' The month is printed only when it changes; repeated months leave column C blank.
                If prevSeikyuDate.Equals(workSeikyuDate) Then
                    cExcelOp.SetRengeValue(oeSheet, csSeikyuMonth & lastLine, "")
                Else
                    cExcelOp.SetRengeValue(oeSheet, csSeikyuMonth & lastLine, objRow("SEIKYU_TAISHO_DATE").ToString)

                End If

                ' 請求項目名称
                cExcelOp.SetRengeValue(oeSheet, csItem & lastLine, objRow("NYUKIN_ITEM_MEI"))

                ' 請求額
                total = 0
                ' A non-numeric amount is shown as "-" and adds 0. With SEIKYU_GAKU 10000 and
                ' TAX_GAKU 1000, column T shows "11,000" and the grand total grows by 11000.
                If IsNumeric(objRow("SEIKYU_GAKU")) Then
                    cExcelOp.SetRengeValue(oeSheet, csSiekyuGaku & lastLine, Format(objRow("SEIKYU_GAKU"), "#,0"))
                    total = Decimal.Parse(objRow("SEIKYU_GAKU").ToString)
                Else
                    cExcelOp.SetRengeValue(oeSheet, csSiekyuGaku & lastLine, "-")
                End If

                ' 請求額(税額)
                If IsNumeric(objRow("TAX_GAKU")) Then
                    cExcelOp.SetRengeValue(oeSheet, csZeiGaku & lastLine, Format(objRow("TAX_GAKU"), "#,0"))
                    total = total + Decimal.Parse(objRow("TAX_GAKU").ToString)
                Else
                    cExcelOp.SetRengeValue(oeSheet, csZeiGaku & lastLine, "-")
                End If

                ' 請求額(合計)
                cExcelOp.SetRengeValue(oeSheet, csTotalGaku & lastLine, Format(total, "#,0"))

                cExcelOp.SetRengeValue(oeSheet, csBiko & lastLine, "")

                ' 合計
                _allTotalGaku = _allTotalGaku + total
                rowCnt = rowCnt + 1

                If _repOutPutUnit.Equals(1) Then
                    ' ********* 請求先単位出力 *********
                    prevKeiyakuId = keiyakuId
                End If
                ' 請求対象年月
                prevSeikyuDate = workSeikyuDate

            Next
            Return True
        Catch ex As Exception
            Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' 請求ID　請求先ID一覧CSV出力
    ''' </summary>
    ''' <returns>True:成功, False:失敗</returns>
    Private Function OutPutErrSeikyuID() As Boolean
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cCom As New Common()
        Dim cMsg As New CommonMsg()
        Dim stb As New System.Text.StringBuilder

        Try

            Dim ci As DateTime = DateTime.Now
            ' The file name carries a timestamp down to the second, so runs in different seconds
            ' do not overwrite each other's lists.
            Dim filename As String = "未作成請求書_" & ci.ToString("yyyyMMddHHmmss") & ".csv"
            Dim savename As String = strSavePath & IO.Path.DirectorySeparatorChar & filename

            ' The CSV header matches the kind of ID in the list: billing destination for unit 1,
            ' billing ID otherwise.
            If _repOutPutUnit.Equals(1) Then
                stb.Append("請求先ID" & vbCrLf)
            Else
                stb.Append("請求ID" & vbCrLf)
            End If

            For Each objVal In _arrErrSeikyuIDList
                stb.Append(CInt(objVal).ToString & vbCrLf)
            Next

            ' Code page 932 (Shift_JIS); False overwrites any existing file with the same name.
            Dim sw As New System.IO.StreamWriter(savename, False, System.Text.Encoding.GetEncoding(932))

            sw.Write(stb.ToString)
            sw.Dispose()

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return False
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Kills every EXCEL process that EXCELOUT started and whose ID was not in the snapshot taken at
    ''' the start of OutPut. It is called from OutPut's Finally, so it runs on every return path.
    ''' </summary>
    Private Sub ExcelProcessKill()
        Try
            Dim NowProcess() As System.Diagnostics.Process
            NowProcess = System.Diagnostics.Process.GetProcessesByName("EXCEL")
            Dim before As New ArrayList
            ' Process IDs are gathered as integers so Contains below compares them with p.Id.
            For Each p In Me._beforeProcess
                before.Add(Int32.Parse(p.Id))
            Next
            For Each p In NowProcess
                ' The empty Then branch skips processes that existed before OutPut or that this
                ' run did not start; only the rest are killed.
                If before.Contains(p.Id) OrElse Not _ownProcessId.Contains(p.Id) Then
                Else
                    Dim closeProcess As Process = Nothing
                    closeProcess = Process.GetProcessById(p.Id)
                    If Not closeProcess Is Nothing Then
                        closeProcess.Kill()
                    End If
                End If
            Next
        Catch ex As Exception
            Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
        End Try
    End Sub

End Class
