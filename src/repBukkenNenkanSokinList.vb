' Builds one Excel workbook listing twelve months of remittance amounts for one owner, with a
' 24-row block per property or room ID pair, and writes a CSV of the pairs that could not be
' output. OutPut checks the template and save folders, then MakeSokin runs ProgressDialog_DoWork
' on a progress dialog. For each ID pair, that loop builds an income query and an expense query
' (both use MakeSQL's month columns), runs them through GetRepSokin, and writes a block through
' EXCELOUT, HeaderDataSet and DataSet. The blocks share state through fields: intCnt picks the
' current room ID for the query builders and the header, blnFirst decides between the template and
' the saved file, and _RowHeader and _RowStart move down one block per successful write. Failed
' pairs collect in _arrErrBukkenIDList for OutPutErrBukkenID. ExcelProcessKill runs last and ends
' the Excel processes that were started during the run.
Imports log4net
Imports Microsoft.Office.Interop
Imports System.Reflection
Imports System.Threading

''' <summary>
''' No method resets blnFirst, _RowHeader, _RowStart, intCnt or the error list after construction,
''' so a second OutPut call on the same instance carries on from the first run's state.
''' </summary>
Public Class repBukkenNenkanSokinList
    ''' <summary>
    ''' Column letters for header cells. Each is joined with a row number, for example csCompany
    ''' &amp; _RowHeader gives "AH2" for the first block. csBukkenMei and csRoom share column D on
    ''' different rows.
    ''' </summary>
    Private Const csBukkenMei As String = "D"
    Private Const csRoom As String = "D"
    Private Const csOwnerID As String = "H"
    Private Const csTaishoKikan As String = "J"
    Private Const csCompany As String = "AH"
    ''' <summary>
    ''' Column B holds the owner's postal code and address rows in the header as well as the item
    ''' names in the detail rows.
    ''' </summary>
    Private Const csNyukinItem As String = "B"
    ''' <summary>
    ''' The twelve month columns are spaced three columns apart, F through AM, with the total in AP.
    ''' DataSet writes these same letters as literals rather than through the constants, so a layout
    ''' change must edit both places.
    ''' </summary>
    Private Const csMonth1 As String = "F"
    Private Const csMonth2 As String = "I"
    Private Const csMonth3 As String = "L"
    Private Const csMonth4 As String = "O"
    Private Const csMonth5 As String = "R"
    Private Const csMonth6 As String = "U"
    Private Const csMonth7 As String = "X"
    Private Const csMonth8 As String = "AA"
    Private Const csMonth9 As String = "AD"
    Private Const csMonth10 As String = "AG"
    Private Const csMonth11 As String = "AJ"
    Private Const csMonth12 As String = "AM"
    Private Const csTotal As String = "AP"

#Region "変数定義"

    ''' <summary>
    ''' OutPut passes these to the clsExcelOutPut getters before either one is used as a folder.
    ''' EXCELOUT and OutPutErrBukkenID build file paths from them.
    ''' </summary>
    Dim strTMPPath As String = ""
    Dim strSavePath As String = ""
    ''' <summary>
    ''' Snapshot of the Excel processes that already existed when OutPut started. ExcelProcessKill
    ''' leaves every process in it running.
    ''' </summary>
    Private _beforeProcess() As Process
    Dim _repName As String = ""
    ''' <summary>
    ''' Top row of the current block's header. It starts at 2 and DataSet moves it below each
    ''' finished block.
    ''' </summary>
    Private _RowHeader As Integer = 2
    ''' <summary>
    ''' First detail row of the current block. It stays 11 rows below _RowHeader, as 13 is to 2 at
    ''' the start and RowCnt + 12 is to RowCnt + 1 later.
    ''' </summary>
    Private _RowStart As Integer = 13

    ''' <summary>
    ''' The property list and the room list are parallel, and index n of each forms one pair. A room
    ''' ID of 0 means the block covers the whole property, so no ROOM_ID filter or room columns are
    ''' added.
    ''' </summary>
    Private _arrBukkenIDList As ArrayList = New ArrayList()
    Private _arrRoomIDList As ArrayList = New ArrayList()
    ''' <summary>
    ''' The current pair's income rows and expense rows. GetRepSokin fills them, and EXCELOUT,
    ''' HeaderDataSet and DataSet read them without parameters.
    ''' </summary>
    Dim dtShunyu As DataTable
    Dim dtShishutsu As DataTable
    ''' <summary>
    ''' Set by GetRepSokin when a query throws. The loop clears it before each pair so that a
    ''' failure can be told apart from an empty result.
    ''' </summary>
    Private _blnGetErr As Boolean = False
    ''' <summary>
    ''' Given to clsExcelOutPut.NewApplication on each EXCELOUT call. ExcelProcessKill ends only the
    ''' EXCEL processes whose IDs are in this list.
    ''' </summary>
    Private _excelIdList As ArrayList = New ArrayList()

    ''' <summary>
    ''' 帳票出力エラー物件ID(帳票で出力された物件以外のIDを保持するためにここだけが必要)
    ''' </summary>
    ''' <remarks></remarks>
    Private _arrErrBukkenIDList As ArrayList = New ArrayList()

    '207.11.12 CVS定例修正(追加入力)項番4　STR
    Private _strSdate As String = ""
    ''' <summary>
    ''' Like _strSdate, this is a "yyyy/MM/01" string that later code parses back with Date.Parse.
    ''' It marks the first day of the last month of the period.
    ''' </summary>
    Private _strTdate As String = ""
    ''' <summary>
    ''' Owner ID as text. It is bound as an Int parameter, written into the header, and used in the
    ''' output file name.
    ''' </summary>
    Private _strOwner As String = ""
    ''' <summary>
    ''' blnFirst stays False until the first EXCELOUT call that saves the workbook; it decides
    ''' between creating from the template and opening the saved file.
    ''' </summary>
    Dim intCnt As Integer = 0
    Dim blnFirst As Boolean = False
    '207.11.12 CVS定例修正(追加入力)項番4　END

#End Region

    ''' <summary>
    ''' 特定でバリエーションのコンストラクタ
    ''' </summary>
    ''' <param name="arrTaishoIDList">出力対象のID</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal arrTaishoIDList As ArrayList, ByVal arrRoomIDList As ArrayList, ByVal strDate As Date, ByVal strId As String)
        MyBase.New()
        _arrBukkenIDList = arrTaishoIDList
        _arrRoomIDList = arrRoomIDList
        ' The period is the given month plus the eleven months before it. For example, a date of
        ' 2023/03/20 gives _strSdate "2022/04/01" and _strTdate "2023/03/01".
        _strSdate = Format(strDate.AddMonths(-11), "yyyy/MM/01")
        _strTdate = Format(strDate, "yyyy/MM/01")
        _strOwner = strId
    End Sub

    ''' <summary>
    ''' 帳票出力処理(種別ごと)
    ''' </summary>
    ''' <remarks></remarks>
    Public Function OutPut() As Integer
        ' Returns 0 on success, 1 as a warning (the error CSV was written or the operation log
        ' failed), 2 when the error CSV could not be written, 3 on cancel, and 9 on any error.
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim c As New CommonMsg()
        Dim strErrItem As String = String.Empty
        Dim ClsExcel As New clsExcelOutPut

        ' Each early Return 9 still passes through Finally, so ExcelProcessKill runs even when no
        ' Excel was started.
        Try
            ' This snapshot must come before any Excel is started here. ExcelProcessKill kills
            ' every EXCEL process started by EXCELOUT whose ID is not in it.
            _beforeProcess = Process.GetProcessesByName("EXCEL")
            'テンプレート格納パスを取得
            If Not ClsExcel.GetExcelTmpPath(strTMPPath) Then
                Return 9
            End If
            'テンプレート名称取得
            If Not ClsExcel.GetExcelRepNameSokin(_repName) Then
                Return 9
            End If
            ' The template folder must already exist, while a missing save folder is created
            ' further down.
            If Not (IO.Directory.Exists(strTMPPath)) Then
                strErrItem = _repName & "テンプレート保存先"
                c.DispMsg("E0123", "送金一覧出力", strErrItem, strTMPPath)
                log.Error(c.GetMsg("E0123", strErrItem, strTMPPath))
                Return 9
            End If

            ' The template is an .xltx file named after the report name. EXCELOUT builds the same
            ' path again when it opens the template.
            Dim exstr As String = strTMPPath & IO.Path.DirectorySeparatorChar & _repName & ".xltx"
            'テンプレート存在チェック
            If Not IO.File.Exists(exstr) Then
                strErrItem = _repName & "テンプレート"
                c.DispMsg("E0138", "送金一覧出力", strErrItem, exstr)
                log.Error(c.GetMsg("E0138", strErrItem, exstr))
                Return 9
            End If
            '帳票保存パスを取得
            If Not ClsExcel.GetExcelSaveSokinPath(strSavePath) Then
                Return 9
            End If
            '取得したパスが存在するかを確認
            If Not IO.Directory.Exists(strSavePath) Then
                'ない場合、作成
                IO.Directory.CreateDirectory(strSavePath)
            End If

            'MakeSokinを呼び出して、帳票作成処理を行う
            Select Case MakeSokin()
                ' The progress dialog returned Cancel. Nothing after this point runs, so no error
                ' CSV and no operation log are written.
                Case 3
                    'アプリケーション処理をキャンセル終了
                    c.DispMsg("I0102", "送金一覧出力", _repName & "出力")
                    Return 3
                ' MakeSokin has already shown or logged the detailed error, and this adds the
                ' general failure message.
                Case 9
                    'エラーが発生したため、アプリケーションをシャットダウン
                    c.DispMsg("E0028", "送金一覧出力", _repName & "出力")
                    Return 9
            End Select

            '帳票出力エラー物件IDが1件でも存在する場合(その場合帳票は出力されない)
            If _arrErrBukkenIDList.Count > 0 Then

                'CSVファイルを出力
                If OutPutErrBukkenID() Then
                    ' At least one pair was not output. The CSV result chooses the warning, and
                    ' the operation log is skipped on both paths.
                    c.DispMsg("W0107", "送金一覧出力", strSavePath)
                    Return 1
                Else
                    c.DispMsg("W0108", "送金一覧出力", strSavePath)
                    Return 2
                End If
            End If

            '操作Log出力処理
            If Not FuncOperationLog(CreateOperationLog(0, "送金一覧出力", _
            "送金一覧出力先：(" & strSavePath & ")")) Then
                ' Failing to write the operation log does not undo the workbook; the caller gets
                ' warning code 1 instead of 0.
                log.Error(c.GetMsg("E0001", "操作ログ"))
                c.DispMsg("W0100", "送金一覧出力", _repName & "出力", "操作ログ出力")
                Return 1
            End If

            c.DispMsg("I0103", "送金一覧出力", _repName & "出力", strSavePath)
            Return 0

        Catch ex As Exception
            'エラーログ出力
            log.Error(ex.StackTrace)
            Return 9
        Finally
            ' This runs on every exit path, including exceptions and early returns.
            ExcelProcessKill()
        End Try

    End Function

    ''' <summary>
    ''' Excel帳票作成処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Function MakeSokin() As Integer
        ' The dialog gets the DoWork delegate and the pair count as its progress maximum, and
        ' ShowDialog blocks until the worker ends.
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim dlgProgress As New frmProgressDialog("送金一覧出力", AddressOf ProgressDialog_DoWork, _arrBukkenIDList.Count)
        Dim result As DialogResult
        Try
            result = dlgProgress.ShowDialog()

            ' Cancel is the result when ProgressDialog_DoWork sets e.Cancel after seeing
            ' CancellationPending.
            If result = DialogResult.Cancel Then
                Return 3
            ElseIf result = DialogResult.Abort Then
                ' On Abort the code reads the dialog's Error property and shows its message. This
                ' is how the exception thrown in the DoWork loop for an Excel failure reaches the
                ' user.
                Dim ex As Exception = dlgProgress.Error
                MessageBox.Show("エラー: " & ex.Message)
                log.Error(ex.StackTrace)
                Return 9
            End If
        Catch ex As Exception
            'エラーログ出力
            log.Error(ex.StackTrace)
            Return 9
        Finally
            ' The label is cleared before Dispose on every path, including after an exception.
            dlgProgress.lblMessage.Text = String.Empty
            dlgProgress.Dispose()
        End Try
        ' Any other dialog result counts as success. The error list may still hold pairs, which
        ' OutPut checks next.
        Return 0
    End Function
    ''' <summary>
    ''' Handles one pair per pass, in list order. Each pass builds both queries for the pair at
    ''' index n, reports progress, checks for cancel, queries, and then either records the pair as
    ''' failed or writes its block.
    ''' </summary>
    Private Sub ProgressDialog_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)

        Dim worker As System.ComponentModel.BackgroundWorker = DirectCast(sender, System.ComponentModel.BackgroundWorker)

        Dim i As Integer
        For n As Integer = 0 To _arrBukkenIDList.Count - 1
            ' The query builders and HeaderDataSet read the room ID through intCnt, so it must
            ' equal n before either builder is called.
            intCnt = n

            Dim sbSelect As Text.StringBuilder = Nothing
            ' The SQL text depends on whether this pair's room ID is 0, so it is rebuilt on every
            ' pass. A Nothing result ends the whole loop through Exit Sub.
            sbSelect = CreateSqlGetShunyu()
            If IsNothing(sbSelect) Then
                Exit Sub
            End If

            Dim sbSelect1 As Text.StringBuilder = Nothing
            sbSelect1 = CreateSqlGetShishutsu()
            If IsNothing(sbSelect1) Then
                Exit Sub
            End If

            ' i counts the pairs reached so far. For 3 pairs, the progress text reads "1/3", "2/3"
            ' and then "3/3".
            i += 1

            ' 進捗状況を報告
            worker.ReportProgress(i, i.ToString() + "/" _
                                     + _arrBukkenIDList.Count.ToString() + " 件目処理中・・・")

            ' キャンセルされたかどうかを調べ、されていたら中止
            If worker.CancellationPending Then
                ' Cancellation is checked after reporting and before querying, so the pair just
                ' reported is not queried.
                e.Cancel = True
                Exit Sub
            End If

            ' 処理
            _blnGetErr = False
            ' Both queries use the same pair. If either one throws, _blnGetErr becomes True,
            ' because it was cleared before the first call.
            dtShunyu = GetRepSokin(sbSelect.ToString, CInt(_arrBukkenIDList.Item(n)), CInt(_arrRoomIDList.Item(n)))
            dtShishutsu = GetRepSokin(sbSelect1.ToString, CInt(_arrBukkenIDList.Item(n)), CInt(_arrRoomIDList.Item(n)))
            Dim ret As Tuple(Of Boolean, String)
            ' No income rows, or a failed query, lists the pair as property ID and room ID added
            ' in that order. No block is written for it. A missing expense table alone is not a
            ' failure, because DataSet writes zero expense rows instead.
            If IsNothing(dtShunyu) OrElse _blnGetErr Then
                _arrErrBukkenIDList.Add(_arrBukkenIDList.Item(n))
                _arrErrBukkenIDList.Add(_arrRoomIDList.Item(n))

            Else

                ' EXCELOUT returns (True, "") after saving. It returns (False, "") when
                ' HeaderDataSet or DataSet fails, which lists the pair, and (False, message) on an
                ' exception, which throws below.
                ret = EXCELOUT()
                If ret.Item1 = False Then
                    If ret.Item2.Equals(String.Empty) Then
                        _arrErrBukkenIDList.Add(_arrBukkenIDList.Item(n))
                        _arrErrBukkenIDList.Add(_arrRoomIDList.Item(n))
                    Else
                        ' MakeSokin shows the message. This ends the run as an error, and the
                        ' remaining IDs are neither output nor listed.
                        Throw New Exception(ret.Item2)
                    End If
                End If
                ' intCnt is set to n again at the top of the next pass, so this increment only
                ' lasts until then.
                intCnt += 1
                ' This is set after every EXCELOUT call that saved the workbook. From then on
                ' EXCELOUT opens the saved workbook instead of the template.
                If ret.Item1 Then
                    blnFirst = True
                End If
            End If

        Next

        ' 完了を報告
        worker.ReportProgress(i, "終了！")

        ' 演出のために、スリープする
        ' メッセージがすぐに消えると、ユーザーが認識できない
        Thread.Sleep(1000)

    End Sub
    ''' <summary>
    ''' SQL文の条件節を生成する
    ''' </summary>
    ''' <returns>条件節</returns>
    ''' <remarks></remarks>
    Private Function CreateSqlGetShunyu() As System.Text.StringBuilder
        ' Builds the income query for the pair at intCnt: one row per income item
        ' (SAKUSEI_MOTO_KBN 1 or 3), then one "収入合計①" row that sums all of them. Each row has
        ' SOKIN1 to SOKIN12 and TOTAL, and the item rows also carry the owner's address and name
        ' fields that HeaderDataSet reads from row 0.
        Dim c As New CommonMsg()
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim sbSelect As New Text.StringBuilder

        Try
            Dim sbSelect2 As New Text.StringBuilder
            ' The same WHERE text is used by both the item part and the total part, so both sum
            ' exactly the same T_SOKINM rows.
            sbSelect2.Append(" OWNER_ID = @OWNER_ID ")
            sbSelect2.Append(" AND BUKKEN_ID = @BUKKEN_ID ")
            ' The ROOM_ID filter and every room column are added only for a nonzero room ID. A
            ' room ID of 0 therefore covers all rooms of the property.
            If _arrRoomIDList.Item(intCnt) <> 0 Then
                sbSelect2.Append(" AND ROOM_ID = @ROOM_ID ")
            End If
            sbSelect2.Append(" AND SOKIN_YOTEI_DATE >= @SOKINYOTEI_FROM ")
            sbSelect2.Append(" AND SOKIN_YOTEI_DATE <= @SOKINYOTEI_TO ")
            ' The outer SELECT sums the per-date rows of the inner query. Because each inner row
            ' falls into only one month column, summing across rows spreads each date's amount
            ' into its own month.
            sbSelect.Append("SELECT SUB.NYUKIN_ITEM, NYUKIN_ITEM_MEI, SUM(SOKIN1) AS SOKIN1, SUM(SOKIN2) AS SOKIN2, SUM(SOKIN3) AS SOKIN3, SUM(SOKIN4) AS SOKIN4, SUM(SOKIN5) AS SOKIN5, SUM(SOKIN6) AS SOKIN6, ")
            sbSelect.Append(" SUM(SOKIN7) AS SOKIN7, SUM(SOKIN8) AS SOKIN8, SUM(SOKIN9) AS SOKIN9, SUM(SOKIN10) AS SOKIN10, SUM(SOKIN11) AS SOKIN11, SUM(SOKIN12) AS SOKIN12, SUM(TOTAL) AS TOTAL, ")
            sbSelect.Append(" REPLACE(TRIM(a.POST_CD), CHAR(13) + CHAR(10),'') AS POST_CD, REPLACE(CONCAT(a.ADDR1, a.ADDR2), NCHAR(13) + NCHAR(10),'') AS ADDR1_2, ")
            sbSelect.Append(" REPLACE(TRIM(a.ADDR3), NCHAR(13) + NCHAR(10),'') AS ADDR3, REPLACE(TRIM(OWNER_MEI), NCHAR(13) + NCHAR(10),'') AS OWNER_MEI, OWNER_KEISHO, BUKKEN_MEI ")
            If _arrRoomIDList.Item(intCnt) <> 0 Then
                sbSelect.Append(" , ROOM_NO ")
            End If
            '******************************************
            ' (1)　　収入項目
            '******************************************
            sbSelect.Append("FROM ( ")
            ' The inner query groups by SOKIN_YOTEI_DATE, as MakeSQL's CASE expressions test that
            ' date, and produces one row per item and date.
            sbSelect.Append(" SELECT NYUKIN_ITEM, ")
            sbSelect.Append(MakeSQL("SOKIN_GAKU"))
            sbSelect.Append("     ,OWNER_ID, BUKKEN_ID ")
            If _arrRoomIDList.Item(intCnt) <> 0 Then
                sbSelect.Append(" , ROOM_ID ")
            End If
            sbSelect.Append(" FROM T_SOKINM ")
            sbSelect.Append(" WHERE ")
            sbSelect.Append(sbSelect2.ToString)
            ' Income rows are those with SAKUSEI_MOTO_KBN 1 or 3. The expense query reads KBN 2.
            sbSelect.Append(" AND SAKUSEI_MOTO_KBN IN(1, 3) ")
            sbSelect.Append(" GROUP BY NYUKIN_ITEM, SOKIN_YOTEI_DATE, OWNER_ID, BUKKEN_ID")
            If _arrRoomIDList.Item(intCnt) <> 0 Then
                sbSelect.Append(", ROOM_ID ")
            End If
            sbSelect.Append("  ) SUB ")
            ' These are inner joins, so an item missing from M_NYUKIN_ITEM, or an owner, property
            ' or room missing from its master table, drops those amounts from the item rows. The
            ' total part has no such joins.
            sbSelect.Append("INNER JOIN M_OWNER a ON SUB.OWNER_ID = a.OWNER_ID ")
            sbSelect.Append("INNER JOIN M_NYUKIN_ITEM b ON SUB.NYUKIN_ITEM = b.NYUKIN_ITEM ")
            sbSelect.Append("INNER JOIN T_BUKKEN c ON SUB.BUKKEN_ID = c.BUKKEN_ID ")
            If _arrRoomIDList.Item(intCnt) <> 0 Then
                sbSelect.Append("INNER JOIN T_ROOM d ON SUB.ROOM_ID = d.ROOM_ID ")
            End If
            sbSelect.Append("GROUP BY NYUKIN_ITEM_MEI, SUB.NYUKIN_ITEM, a.POST_CD, a.ADDR1, a.ADDR2, a.ADDR3, OWNER_MEI, OWNER_KEISHO, BUKKEN_MEI")
            If _arrRoomIDList.Item(intCnt) <> 0 Then
                sbSelect.Append(", ROOM_NO")
            End If
            ' UNION ALL keeps the total row even when it matches an item row. The total row sets
            ' the address and name columns to NULL so that the column lists line up.
            sbSelect.Append(" UNION ALL ")

            '******************************************
            ' (2)　　収入合計(①)
            '******************************************
            sbSelect.Append("SELECT NYUKIN_ITEM, '収入合計①' AS NYUKIN_ITEM_MEI, SUM(SOKIN1) AS SOKIN1, SUM(SOKIN2) AS SOKIN2, SUM(SOKIN3) AS SOKIN3, SUM(SOKIN4) AS SOKIN4, SUM(SOKIN5) AS SOKIN5, SUM(SOKIN6) AS SOKIN6, ")
            sbSelect.Append(" SUM(SOKIN7) AS SOKIN7, SUM(SOKIN8) AS SOKIN8, SUM(SOKIN9) AS SOKIN9, SUM(SOKIN10) AS SOKIN10, SUM(SOKIN11) AS SOKIN11, SUM(SOKIN12) AS SOKIN12, SUM(TOTAL) AS TOTAL, ")
            sbSelect.Append(" NULL AS POST_CD, NULL AS ADDR1_2, NULL AS ADDR3, NULL AS OWNER_MEI, NULL AS OWNER_KEISHO, NULL AS BUKKEN_MEI ")
            If _arrRoomIDList.Item(intCnt) <> 0 Then
                sbSelect.Append(" , NULL AS ROOM_NO ")
            End If
            sbSelect.Append("FROM ( ")
            ' The literal '9999' becomes the total row's NYUKIN_ITEM. ORDER BY NYUKIN_ITEM places
            ' it after every item code that sorts lower, which is why DataSet writes it on the
            ' last income row.
            sbSelect.Append(" SELECT '9999' AS NYUKIN_ITEM, ")
            sbSelect.Append(MakeSQL("SOKIN_GAKU"))
            sbSelect.Append(" FROM T_SOKINM ")
            sbSelect.Append(" WHERE ")
            sbSelect.Append(sbSelect2.ToString)
            sbSelect.Append(" AND SAKUSEI_MOTO_KBN IN(1, 3) ")
            sbSelect.Append(" GROUP BY SOKIN_YOTEI_DATE ) SUB ")
            sbSelect.Append("GROUP BY NYUKIN_ITEM ")
            ' If no T_SOKINM rows match, both parts return no rows, so the whole query is empty
            ' and GetRepSokin returns Nothing. The pair is then listed in the error CSV.
            sbSelect.Append("ORDER BY NYUKIN_ITEM ")

            Return sbSelect

        Catch ex As Exception
            'エラーログ出力
            log.Error(ex.StackTrace)
            ' The exception is only logged. The caller treats Nothing by ending its loop.
            Return Nothing
        End Try
    End Function
    Private Function MakeSQL(ByVal strGaku As String)
        ' Builds twelve CASE columns, one per month ending at _strTdate, plus TOTAL, all summing
        ' strGaku. For _strTdate 2023/03/01, SOKIN1 covers 2022/04/01 to 2022/04/30 and SOKIN12
        ' covers 2023/03/01 to 2023/03/31. The callers must group by SOKIN_YOTEI_DATE so the CASE
        ' can test it. The bounds are inserted as text made by CStr, which follows the current
        ' culture's date format.
        Dim sbSelect As New Text.StringBuilder
        'SQL文
        sbSelect.Append(" CASE WHEN SOKIN_YOTEI_DATE >= '" & CStr(Date.Parse(_strTdate).AddMonths(-11)) & "' AND SOKIN_YOTEI_DATE <=  '" & CStr(Date.Parse(_strTdate).AddMonths(-10).AddDays(-1)) & "' THEN SUM(" & strGaku & ") ELSE NULL END AS SOKIN1,  ")
        sbSelect.Append(" CASE WHEN SOKIN_YOTEI_DATE >= '" & CStr(Date.Parse(_strTdate).AddMonths(-10)) & "' AND SOKIN_YOTEI_DATE <=  '" & CStr(Date.Parse(_strTdate).AddMonths(-9).AddDays(-1)) & "' THEN SUM(" & strGaku & ") ELSE NULL END AS SOKIN2,  ")
        sbSelect.Append(" CASE WHEN SOKIN_YOTEI_DATE >= '" & CStr(Date.Parse(_strTdate).AddMonths(-9)) & "' AND SOKIN_YOTEI_DATE <=  '" & CStr(Date.Parse(_strTdate).AddMonths(-8).AddDays(-1)) & "' THEN SUM(" & strGaku & ") ELSE NULL END AS SOKIN3,  ")
        sbSelect.Append(" CASE WHEN SOKIN_YOTEI_DATE >= '" & CStr(Date.Parse(_strTdate).AddMonths(-8)) & "' AND SOKIN_YOTEI_DATE <=  '" & CStr(Date.Parse(_strTdate).AddMonths(-7).AddDays(-1)) & "' THEN SUM(" & strGaku & ") ELSE NULL END AS SOKIN4,  ")
        sbSelect.Append(" CASE WHEN SOKIN_YOTEI_DATE >= '" & CStr(Date.Parse(_strTdate).AddMonths(-7)) & "' AND SOKIN_YOTEI_DATE <=  '" & CStr(Date.Parse(_strTdate).AddMonths(-6).AddDays(-1)) & "' THEN SUM(" & strGaku & ") ELSE NULL END AS SOKIN5,  ")
        sbSelect.Append(" CASE WHEN SOKIN_YOTEI_DATE >= '" & CStr(Date.Parse(_strTdate).AddMonths(-6)) & "' AND SOKIN_YOTEI_DATE <=  '" & CStr(Date.Parse(_strTdate).AddMonths(-5).AddDays(-1)) & "' THEN SUM(" & strGaku & ") ELSE NULL END AS SOKIN6,  ")
        sbSelect.Append(" CASE WHEN SOKIN_YOTEI_DATE >= '" & CStr(Date.Parse(_strTdate).AddMonths(-5)) & "' AND SOKIN_YOTEI_DATE <=  '" & CStr(Date.Parse(_strTdate).AddMonths(-4).AddDays(-1)) & "' THEN SUM(" & strGaku & ") ELSE NULL END AS SOKIN7,  ")
        sbSelect.Append(" CASE WHEN SOKIN_YOTEI_DATE >= '" & CStr(Date.Parse(_strTdate).AddMonths(-4)) & "' AND SOKIN_YOTEI_DATE <=  '" & CStr(Date.Parse(_strTdate).AddMonths(-3).AddDays(-1)) & "' THEN SUM(" & strGaku & ") ELSE NULL END AS SOKIN8,  ")
        sbSelect.Append(" CASE WHEN SOKIN_YOTEI_DATE >= '" & CStr(Date.Parse(_strTdate).AddMonths(-3)) & "' AND SOKIN_YOTEI_DATE <=  '" & CStr(Date.Parse(_strTdate).AddMonths(-2).AddDays(-1)) & "' THEN SUM(" & strGaku & ") ELSE NULL END AS SOKIN9,  ")
        sbSelect.Append(" CASE WHEN SOKIN_YOTEI_DATE >= '" & CStr(Date.Parse(_strTdate).AddMonths(-2)) & "' AND SOKIN_YOTEI_DATE <=  '" & CStr(Date.Parse(_strTdate).AddMonths(-1).AddDays(-1)) & "' THEN SUM(" & strGaku & ") ELSE NULL END AS SOKIN10,  ")
        sbSelect.Append(" CASE WHEN SOKIN_YOTEI_DATE >= '" & CStr(Date.Parse(_strTdate).AddMonths(-1)) & "' AND SOKIN_YOTEI_DATE <=  '" & CStr(Date.Parse(_strTdate).AddDays(-1)) & "' THEN SUM(" & strGaku & ") ELSE NULL END AS SOKIN11,  ")
        ' The last bucket runs to the day before the first of the month after _strTdate, which
        ' matches the @SOKINYOTEI_TO bound that GetRepSokin sets.
        sbSelect.Append(" CASE WHEN SOKIN_YOTEI_DATE >= '" & CStr(Date.Parse(_strTdate)) & "' AND SOKIN_YOTEI_DATE <=  '" & CStr(Date.Parse(_strTdate).AddMonths(1).AddDays(-1)) & "' THEN SUM(" & strGaku & ") ELSE NULL END AS SOKIN12,  ")
        ' TOTAL sums every amount in the group without a month test. The WHERE range limits it to
        ' the same twelve months, so it equals the sum of the month columns.
        sbSelect.Append(" SUM(" & strGaku & ") AS TOTAL")

        Return sbSelect

    End Function
    ''' <summary>
    ''' SQL文の条件節を生成する
    ''' </summary>
    ''' <returns>条件節</returns>
    ''' <remarks></remarks>
    Private Function CreateSqlGetShishutsu() As System.Text.StringBuilder
        ' Builds the expense query for the pair at intCnt. It returns one row per expense item
        ' (SAKUSEI_MOTO_KBN 2), a '9998' "振込手数料" transfer-fee row, and a '9999' "支出合計②" row that
        ' sums the KBN 2 amounts and the fees together. Unlike the income query, it returns no
        ' address or name columns.
        Dim c As New CommonMsg()
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim sbSelect As New Text.StringBuilder

        Try
            Dim sbSelect2 As New Text.StringBuilder
            sbSelect2.Append(" OWNER_ID = @OWNER_ID ")
            sbSelect2.Append(" AND BUKKEN_ID = @BUKKEN_ID ")
            If _arrRoomIDList.Item(intCnt) <> 0 Then
                sbSelect2.Append(" AND ROOM_ID = @ROOM_ID ")
            End If
            sbSelect2.Append(" AND SOKIN_YOTEI_DATE >= @SOKINYOTEI_FROM ")
            sbSelect2.Append(" AND SOKIN_YOTEI_DATE <= @SOKINYOTEI_TO ")
            sbSelect.Append("SELECT SUB.NYUKIN_ITEM, NYUKIN_ITEM_MEI, SUM(SOKIN1) AS SOKIN1, SUM(SOKIN2) AS SOKIN2, SUM(SOKIN3) AS SOKIN3, SUM(SOKIN4) AS SOKIN4, SUM(SOKIN5) AS SOKIN5, SUM(SOKIN6) AS SOKIN6, ")
            sbSelect.Append(" SUM(SOKIN7) AS SOKIN7, SUM(SOKIN8) AS SOKIN8, SUM(SOKIN9) AS SOKIN9, SUM(SOKIN10) AS SOKIN10, SUM(SOKIN11) AS SOKIN11, SUM(SOKIN12) AS SOKIN12, SUM(TOTAL) AS TOTAL ")
            '******************************************
            ' (1)　　支出項目
            '******************************************
            sbSelect.Append("FROM ( ")
            sbSelect.Append(" SELECT NYUKIN_ITEM, ")
            sbSelect.Append(MakeSQL("SOKIN_GAKU"))
            sbSelect.Append(" FROM T_SOKINM ")
            sbSelect.Append(" WHERE ")
            sbSelect.Append(sbSelect2.ToString)
            ' Expense items are the KBN 2 rows of T_SOKINM, with the same owner, property, room
            ' and date filter as the income side.
            sbSelect.Append(" AND SAKUSEI_MOTO_KBN IN(2) ")
            sbSelect.Append(" GROUP BY NYUKIN_ITEM, SOKIN_YOTEI_DATE ) SUB ")
            ' There is no room column or property join here, so the grouping is by item alone.
            sbSelect.Append("INNER JOIN M_NYUKIN_ITEM b ON SUB.NYUKIN_ITEM = b.NYUKIN_ITEM ")
            sbSelect.Append("GROUP BY NYUKIN_ITEM_MEI, SUB.NYUKIN_ITEM ")
            '******************************************
            ' (2)　　振込手数料
            '******************************************
            sbSelect.Append("UNION ALL ")
            ' The fee amounts come from T_SOKIN_RESULT.FURIKOMI_FEE rather than from T_SOKINM. The
            ' remittance rows only decide which results belong to this pair.
            sbSelect.Append("SELECT NYUKIN_ITEM, '振込手数料' AS NYUKIN_ITEM_MEI, SUM(SOKIN1) AS SOKIN1, SUM(SOKIN2) AS SOKIN2, SUM(SOKIN3) AS SOKIN3, SUM(SOKIN4) AS SOKIN4, SUM(SOKIN5) AS SOKIN5, SUM(SOKIN6) AS SOKIN6, ")
            sbSelect.Append(" SUM(SOKIN7) AS SOKIN7, SUM(SOKIN8) AS SOKIN8, SUM(SOKIN9) AS SOKIN9, SUM(SOKIN10) AS SOKIN10, SUM(SOKIN11) AS SOKIN11, SUM(SOKIN12) AS SOKIN12, SUM(TOTAL) AS TOTAL ")
            sbSelect.Append("FROM ( ")
            ' '9998' sorts just before the '9999' total under the final ORDER BY, so the fee row
            ' is normally the second-to-last row that DataSet checks for a zero TOTAL.
            sbSelect.Append(" SELECT '9998' AS NYUKIN_ITEM, ")
            sbSelect.Append(MakeSQL("TSRs.FURIKOMI_FEE"))
            sbSelect.Append(" FROM ")
            sbSelect.Append(" (  ")
            sbSelect.Append(" SELECT  ")
            sbSelect.Append("   TSM.SOKIN_TAISHO_DATE,  ")
            sbSelect.Append("   TSM.SOKIN_YOTEI_DATE,  ")
            sbSelect.Append("   TSM.OWNER_ID,  ")
            ' MIN picks one property (and room) for each transfer, that is, each remittance date,
            ' owner and account sequence. The later BUKKEN_ID filter then counts a shared
            ' transfer's fee only for the lowest property ID in it. For example, properties 5 and
            ' 8 sent in one transfer put its fee on property 5 only.
            sbSelect.Append("   MIN(TSM.BUKKEN_ID) AS BUKKEN_ID, ")
            If _arrRoomIDList.Item(intCnt) <> 0 Then
                sbSelect.Append("  MIN(TSM.ROOM_ID) AS ROOM_ID,")
            End If
            sbSelect.Append("   TSR.SOKINSAKI_KOUZA_SEQ  ")
            sbSelect.Append(" FROM  ")
            sbSelect.Append("   (  ")
            ' DISTINCT keeps each property, room, contract and date combination once, so several
            ' KBN 1 lines on the same contract do not repeat the rule join. Only the owner and
            ' date filter apply here; the property filter comes after grouping.
            sbSelect.Append("   SELECT DISTINCT  ")
            sbSelect.Append("     BUKKEN_ID,   ")
            sbSelect.Append("     OWNER_ID,   ")
            sbSelect.Append("     ROOM_ID,   ")
            sbSelect.Append("     KEIYAKU_ID,   ")
            sbSelect.Append("     KY_SEQ,  ")
            sbSelect.Append("     SOKIN_TAISHO_DATE,  ")
            sbSelect.Append("     SOKIN_YOTEI_DATE  ")
            sbSelect.Append("   FROM  ")
            sbSelect.Append("     T_SOKINM TSM  ")
            sbSelect.Append("   WHERE  ")
            sbSelect.Append("     SAKUSEI_MOTO_KBN = 1  ")
            sbSelect.Append("     AND OWNER_ID = @OWNER_ID ")
            sbSelect.Append("     AND SOKIN_YOTEI_DATE >= @SOKINYOTEI_FROM ")
            sbSelect.Append("     AND SOKIN_YOTEI_DATE <= @SOKINYOTEI_TO ")
            sbSelect.Append("   ) TSM  ")
            ' A contract's rule applies only when the remittance target date falls strictly
            ' between GYOMU_KIKAN_FROM and GYOMU_KIKAN_TO. A NULL end date is read as 9999/12/31,
            ' which leaves the rule open-ended.
            sbSelect.Append("   INNER JOIN T_SOKIN_RULE TSR ON TSM.KEIYAKU_ID = TSR.KEIYAKU_ID  ")
            sbSelect.Append("                               AND TSM.KY_SEQ = TSR.KY_SEQ  ")
            sbSelect.Append("                               AND TSM.SOKIN_TAISHO_DATE > TSR.GYOMU_KIKAN_FROM  ")
            sbSelect.Append("                               AND TSM.SOKIN_TAISHO_DATE < ISNULL(TSR.GYOMU_KIKAN_TO, '9999/12/31')  ")
            sbSelect.Append(" GROUP BY   ")
            sbSelect.Append("   TSM.SOKIN_TAISHO_DATE,  ")
            sbSelect.Append("   TSM.SOKIN_YOTEI_DATE,  ")
            sbSelect.Append("   TSM.OWNER_ID,  ")
            sbSelect.Append("   TSR.SOKINSAKI_KOUZA_SEQ  ")
            sbSelect.Append(" ) SUB  ")
            ' Results are matched by target date, owner and account sequence, so one result row
            ' feeds the fee of the transfer it belongs to.
            sbSelect.Append(" INNER JOIN T_SOKIN_RESULT TSRs ON SUB.SOKIN_TAISHO_DATE=TSRs.SOKIN_TAISHO_DATE  ")
            sbSelect.Append("                             AND SUB.OWNER_ID=TSRs.OWNER_ID  ")
            sbSelect.Append("                             AND SUB.SOKINSAKI_KOUZA_SEQ=TSRs.SOKINSAKI_KOUZA_SEQ  ")
            sbSelect.Append(" WHERE ")
            ' This filter runs on the MIN values from the grouping above, not on each remittance
            ' line.
            sbSelect.Append(" BUKKEN_ID = @BUKKEN_ID ")
            If _arrRoomIDList.Item(intCnt) <> 0 Then
                sbSelect.Append(" AND ROOM_ID = @ROOM_ID ")
            End If
            sbSelect.Append(" GROUP BY SOKIN_YOTEI_DATE ) SUB ")
            sbSelect.Append("GROUP BY NYUKIN_ITEM ")
            '******************************************
            ' (3)　　支出合計(②)
            '******************************************
            sbSelect.Append("UNION ALL ")
            sbSelect.Append("SELECT NYUKIN_ITEM, '支出合計②' AS NYUKIN_ITEM_MEI, SUM(SOKIN1) AS SOKIN1, SUM(SOKIN2) AS SOKIN2, SUM(SOKIN3) AS SOKIN3, SUM(SOKIN4) AS SOKIN4, SUM(SOKIN5) AS SOKIN5, SUM(SOKIN6) AS SOKIN6, ")
            sbSelect.Append(" SUM(SOKIN7) AS SOKIN7, SUM(SOKIN8) AS SOKIN8, SUM(SOKIN9) AS SOKIN9, SUM(SOKIN10) AS SOKIN10, SUM(SOKIN11) AS SOKIN11, SUM(SOKIN12) AS SOKIN12, SUM(TOTAL) AS TOTAL ")
            sbSelect.Append("FROM ( ")
            ' The total is a UNION ALL of the KBN 2 amounts and the fee amounts, all labelled
            ' '9999', so the outer SUM adds them together. Its KBN 2 part has no item join, unlike
            ' the item rows.
            sbSelect.Append(" SELECT '9999' AS NYUKIN_ITEM, ")
            sbSelect.Append(MakeSQL("SOKIN_GAKU"))
            sbSelect.Append(" FROM T_SOKINM ")
            sbSelect.Append(" WHERE ")
            sbSelect.Append(sbSelect2.ToString)
            sbSelect.Append(" AND SAKUSEI_MOTO_KBN IN(2) ")
            sbSelect.Append(" GROUP BY SOKIN_YOTEI_DATE ")
            ' This fee part repeats the '9998' subquery, so the total includes the same fees that
            ' the fee row shows.
            sbSelect.Append("UNION ALL ")
            sbSelect.Append(" SELECT '9999' AS NYUKIN_ITEM, ")
            sbSelect.Append(MakeSQL("TSRs.FURIKOMI_FEE"))
            sbSelect.Append(" FROM ")
            sbSelect.Append(" (  ")
            sbSelect.Append(" SELECT  ")
            sbSelect.Append("   TSM.SOKIN_TAISHO_DATE,  ")
            sbSelect.Append("   TSM.SOKIN_YOTEI_DATE,  ")
            sbSelect.Append("   TSM.OWNER_ID,  ")
            sbSelect.Append("   MIN(TSM.BUKKEN_ID) AS BUKKEN_ID, ")
            If _arrRoomIDList.Item(intCnt) <> 0 Then
                sbSelect.Append("  MIN(TSM.ROOM_ID) AS ROOM_ID,")
            End If
            sbSelect.Append("   TSR.SOKINSAKI_KOUZA_SEQ  ")
            sbSelect.Append(" FROM  ")
            sbSelect.Append("   (  ")
            sbSelect.Append("   SELECT DISTINCT  ")
            sbSelect.Append("     BUKKEN_ID,   ")
            sbSelect.Append("     OWNER_ID,   ")
            sbSelect.Append("     ROOM_ID,   ")
            sbSelect.Append("     KEIYAKU_ID,   ")
            sbSelect.Append("     KY_SEQ,  ")
            sbSelect.Append("     SOKIN_TAISHO_DATE,  ")
            sbSelect.Append("     SOKIN_YOTEI_DATE  ")
            sbSelect.Append("   FROM  ")
            sbSelect.Append("     T_SOKINM TSM  ")
            sbSelect.Append("   WHERE  ")
            sbSelect.Append("     SAKUSEI_MOTO_KBN = 1  ")
            sbSelect.Append("     AND OWNER_ID = @OWNER_ID ")
            sbSelect.Append("     AND SOKIN_YOTEI_DATE >= @SOKINYOTEI_FROM ")
            sbSelect.Append("     AND SOKIN_YOTEI_DATE <= @SOKINYOTEI_TO ")
            sbSelect.Append("   ) TSM  ")
            sbSelect.Append("   INNER JOIN T_SOKIN_RULE TSR ON TSM.KEIYAKU_ID = TSR.KEIYAKU_ID  ")
            sbSelect.Append("                               AND TSM.KY_SEQ = TSR.KY_SEQ  ")
            sbSelect.Append("                               AND TSM.SOKIN_TAISHO_DATE > TSR.GYOMU_KIKAN_FROM  ")
            sbSelect.Append("                               AND TSM.SOKIN_TAISHO_DATE < ISNULL(TSR.GYOMU_KIKAN_TO, '9999/12/31')  ")
            sbSelect.Append(" GROUP BY   ")
            sbSelect.Append("   TSM.SOKIN_TAISHO_DATE,  ")
            sbSelect.Append("   TSM.SOKIN_YOTEI_DATE,  ")
            sbSelect.Append("   TSM.OWNER_ID,  ")
            sbSelect.Append("   TSR.SOKINSAKI_KOUZA_SEQ  ")
            sbSelect.Append(" ) SUB  ")
            sbSelect.Append(" INNER JOIN T_SOKIN_RESULT TSRs ON SUB.SOKIN_TAISHO_DATE=TSRs.SOKIN_TAISHO_DATE  ")
            sbSelect.Append("                             AND SUB.OWNER_ID=TSRs.OWNER_ID  ")
            sbSelect.Append("                             AND SUB.SOKINSAKI_KOUZA_SEQ=TSRs.SOKINSAKI_KOUZA_SEQ  ")
            sbSelect.Append(" WHERE ")
            sbSelect.Append(" BUKKEN_ID = @BUKKEN_ID ")
            If _arrRoomIDList.Item(intCnt) <> 0 Then
                sbSelect.Append(" AND ROOM_ID = @ROOM_ID ")
            End If
            sbSelect.Append(" GROUP BY SOKIN_YOTEI_DATE ) SUB ")
            sbSelect.Append("GROUP BY NYUKIN_ITEM ")
            ' When nothing matches, the query returns no rows, GetRepSokin returns Nothing, and
            ' DataSet writes an empty row followed by a zero "支出合計②" row.
            sbSelect.Append("ORDER BY NYUKIN_ITEM ")

            Return sbSelect

        Catch ex As Exception
            'エラーログ出力
            log.Error(ex.StackTrace)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Runs one of the built queries for the pair intID and intRoomid over the period. It returns
    ''' Nothing both for zero rows and for an exception; only the exception sets _blnGetErr.
    ''' </summary>
    Private Function GetRepSokin(ByVal strSQL As String, ByVal intID As Integer, intRoomid As Integer) As DataTable
        Dim c As New CommonMsg()
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Dim dt As DataTable

        Try
            'パラメーター設定
            Dim Params As DataTable = CreateParamDataTable()
            ' @ROOM_ID is always bound even though the SQL names it only for a nonzero room ID.
            ' @OWNER_ID receives the owner string as an Int parameter.
            AddParamDataTable(Params, "@OWNER_ID", SqlDbType.Int, _strOwner)
            AddParamDataTable(Params, "@BUKKEN_ID", SqlDbType.Int, intID)
            AddParamDataTable(Params, "@ROOM_ID", SqlDbType.Int, intRoomid)
            ' The range runs from the first day of the first month to the last day of the last
            ' month, for example 2022/04/01 through 2023/03/31, the same span as MakeSQL's twelve
            ' buckets.
            AddParamDataTable(Params, "@SOKINYOTEI_FROM", SqlDbType.DateTime, Date.Parse(_strSdate)) '207.11.12 CVS定例修正(追加入力)項番4
            AddParamDataTable(Params, "@SOKINYOTEI_TO", SqlDbType.DateTime, Date.Parse(_strTdate).AddMonths(1).AddDays(-1)) '207.11.12 CVS定例修正(追加入力)項番4

            'データテーブルにデータセット
            dt = GetDataTable(strSQL, Params)

            ' Logs mdlCommandTextWithParameters after GetDataTable returns.
            log.Info(mdlCommandTextWithParameters)
            'データが取得できない場合NULL
            If dt.Rows.Count = 0 Then
                ' An empty result is not marked as an error here. The caller decides: empty income
                ' means the pair is listed, while empty expense means zero rows are written.
                Return Nothing
            End If

            Return dt
        Catch ex As Exception
            'エラーログ出力
            log.Error(ex.StackTrace)
            ' The flag stays True for the rest of the pass, so a failed expense query also lists
            ' the pair even if its income query succeeded.
            _blnGetErr = True
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Writes one pair's block into the report workbook, using its own Excel instance that it
    ''' closes and quits before returning. The first successful call builds the workbook from the
    ''' template and saves a copy; later calls open that saved file, add a block and save it. The
    ''' tuple's Boolean reports success, and its string holds an exception message or is empty.
    ''' </summary>
    Public Function EXCELOUT() As Tuple(Of Boolean, String)

        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim ClsExcel As New clsExcelOutPut
        '********************************************
        'Excelオブジェクト定義
        '********************************************
        Dim oeApp As Microsoft.Office.Interop.Excel.Application = clsExcelOutPut.NewApplication(_excelIdList)     'アプリケーション
        ' Each call starts its own Excel application through NewApplication, and Finally quits it,
        ' so no Excel object outlives a call.
        Dim oeBook As Excel.Workbook = Nothing                          'ブック
        Dim oeSheet As Excel.Worksheet = Nothing                        'シート
        Dim f As New CommonFormat
        Dim rtn As Boolean = False '2007.08.01()

        Dim dr As DataRow '2007.07.26()
        Dim msg As String = String.Empty '2007.08.01()
        Try
            ' The file name uses OWNER_MEI from income row 0, which is an item row rather than the
            ' NULL-name total row whenever any item row exists. An empty dtShunyu never reaches
            ' this point, because the loop lists such pairs instead.
            dr = CType(dtShunyu.Rows(0), DataRow) '2007.07.26()
            '初期化
            oeApp.DisplayAlerts = False 'アラートを非表示にする
            oeApp.Visible = False 'アプリケーションを表示しない
            ' Until one save has succeeded, each call starts again from the template, so a failed
            ' first pair leaves no partial file behind.
            If blnFirst = False Then
                'テンプレートファイルを開く
                oeBook = oeApp.Workbooks.Add(strTMPPath & IO.Path.DirectorySeparatorChar & _repName & ".xltx")
                oeSheet = CType(oeBook.ActiveSheet, Microsoft.Office.Interop.Excel.Worksheet)

                ' Inserts copies of template rows 1 to 24 at row 25, once for each pair after the
                ' first. For 3 pairs this gives three 24-row blocks, and DataSet places each
                ' pair's block below the last one through _RowHeader and _RowStart.
                For i = 1 To _arrBukkenIDList.Count - 1
                    '行コピー
                    oeSheet.Range("1:24").Copy()
                    '行挿入実行
                    oeSheet.Range("25:25").Insert()
                Next
            Else
                '保存済みファイルを開く
                oeBook = oeApp.Workbooks.Open(strSavePath & IO.Path.DirectorySeparatorChar & _repName & "_(" & _strOwner & ")" & clsExcelOutPut.FileNamePart(dr.Item("OWNER_MEI").ToString) & "_" & f.CNGLongYM(Date.Parse(_strSdate)).ToString & "～" & f.CNGLongYM(Date.Parse(_strTdate)).ToString & ".xlsx")
                oeSheet = CType(oeBook.ActiveSheet, Microsoft.Office.Interop.Excel.Worksheet)
            End If
            ' The active sheet is renamed to the report name on every call.
            oeSheet.Name = _repName

            '会社情報設定
            ClsExcel.SetRengeValue(oeSheet, csCompany & _RowHeader, sCompanyInfo.Companymei)
            ' Company details go at the top of every block, one row each from _RowHeader down. The
            ' representative name is placed in column AM, the others in column AH.
            ClsExcel.SetRengeValue(oeSheet, csMonth12 & _RowHeader + 1, sCompanyInfo.Daihyomei)
            ClsExcel.SetRengeValue(oeSheet, csCompany & _RowHeader + 2, sCompanyInfo.Postcd)
            ClsExcel.SetRengeValue(oeSheet, csCompany & _RowHeader + 3, sCompanyInfo.Addr1 & sCompanyInfo.Addr2)
            ClsExcel.SetRengeValue(oeSheet, csCompany & _RowHeader + 4, sCompanyInfo.Addr3)
            ClsExcel.SetRengeValue(oeSheet, csCompany & _RowHeader + 5, "TEL：" & sCompanyInfo.Tel)
            ClsExcel.SetRengeValue(oeSheet, csCompany & _RowHeader + 6, "FAX：" & sCompanyInfo.Fax)

            '明細項目設定（ヘッダー情報）
            If HeaderDataSet(oeSheet) = False Then
                ' HeaderDataSet and DataSet log their own exceptions and return False. This path
                ' returns (False, "") so the loop lists the pair instead of stopping.
                Return Tuple.Create(rtn, msg)
            End If

            '明細項目設定
            If DataSet(oeSheet) = False Then
                Return Tuple.Create(rtn, msg)
            End If

            ' blnFirst is False only before the first successful save, so the template-based book
            ' is saved as a copy under the computed name, and later books opened from that file
            ' are saved in place.
            If Not blnFirst Then
                '保存名
                Dim Name As String = "_(" & _strOwner & ")" & clsExcelOutPut.FileNamePart(dr.Item("OWNER_MEI").ToString) & "_" & f.CNGLongYM(Date.Parse(_strSdate)).ToString & "～" & f.CNGLongYM(Date.Parse(_strTdate)).ToString
                Dim sdate As String = strSavePath & IO.Path.DirectorySeparatorChar & _repName & Name & ".xlsx"
                ' SaveCopyAs writes the file without changing the open book's identity.
                ' Close(False) in Finally then discards the unsaved template book.
                oeBook.SaveCopyAs(sdate) '207.11.12 CVS定例修正(追加入力)項番4
            Else
                '上書き保存
                oeBook.Save()
            End If

            ' rtn becomes True only after the save, so a failure to save returns False with the
            ' message and stops the loop.
            rtn = True
        Catch ex As Exception
            logger.Error(ex.Message & ex.StackTrace)
            ' A non-empty message makes the loop throw and end the whole run, unlike the False
            ' returns from the two setters.
            msg = ex.Message
        Finally
            ' The sheet and book are released only when a book was opened, while the application
            ' is quit and released on every path. The GC calls then finalize any remaining COM
            ' wrappers so the Excel process can exit.
            If Not oeBook Is Nothing Then
                oeBook.Close(False)                                             'ブッククローズ
                ClsExcel.ReleaseCom(oeSheet)                                    'オブジェクトの開放
                ClsExcel.ReleaseCom(oeBook)                                     'オブジェクトの開放
            End If
            If Not oeApp Is Nothing Then
                oeApp.DisplayAlerts = True                                      'アラートを表示する
                oeApp.Quit()                                                    'アプリケーションを終了する
            End If
            ClsExcel.ReleaseCom(oeApp)                                          'オブジェクトの開放
            GC.Collect()                                                    '開放する
            GC.WaitForPendingFinalizers()                                   'ファイナライズ待ち
        End Try

        Return Tuple.Create(rtn, msg)
    End Function
    ''' <summary>
    ''' Fills the owner, property and period header of the current block from income row 0, at rows
    ''' offset from _RowHeader. It returns False after logging any exception, which the loop treats
    ''' as listing the pair.
    ''' </summary>
    Private Function HeaderDataSet(ByVal oeSheet As Excel.Worksheet) As Boolean

        Dim ClsExcel As New clsExcelOutPut      'Excel出力クラス
        Dim dr As DataRow

        ' Row 0 is read outside the Try, but EXCELOUT has already read the same row, so the table
        ' has at least one row here.
        dr = CType(dtShunyu.Rows(0), DataRow)
        Try
            ' A leading apostrophe makes Excel store the value as text, so postal codes and
            ' numeric strings keep leading zeros and are not reformatted.
            ClsExcel.SetRengeValue(oeSheet, csNyukinItem & _RowHeader, "'" & dr.Item("POST_CD").ToString)     '郵便番号
            ClsExcel.SetRengeValue(oeSheet, csNyukinItem & _RowHeader + 1, dr.Item("ADDR1_2"))     'オーナー住所
            ' ADDR3 gets the apostrophe only when it looks numeric. Other address text is written
            ' as is.
            If IsNumeric(dr.Item("ADDR3")) Then
                ClsExcel.SetRengeValue(oeSheet, csNyukinItem & _RowHeader + 2, "'" & dr.Item("ADDR3").ToString)            'オーナー住所
            Else
                ClsExcel.SetRengeValue(oeSheet, csNyukinItem & _RowHeader + 2, dr.Item("ADDR3"))            'オーナー住所
            End If
            ' Owner name and honorific are written together, with two spaces between them.
            ClsExcel.SetRengeValue(oeSheet, csNyukinItem & _RowHeader + 4, dr.Item("OWNER_MEI") & "  " & dr.Item("OWNER_KEISHO"))           'オーナー名
            ClsExcel.SetRengeValue(oeSheet, csOwnerID & _RowHeader + 4, "'" & _strOwner)             'オーナーID
            ClsExcel.SetRengeValue(oeSheet, csBukkenMei & _RowHeader + 6, dr.Item("BUKKEN_MEI"))      '物件名
            ' The room row is cleared for a property-level pair (room ID 0), so the block does not
            ' keep a room number from the template. A DBNull room number is passed through
            ' unchanged; any other value is written with an apostrophe.
            If _arrRoomIDList.Item(intCnt) <> 0 Then
                If IsDBNull(dr.Item("ROOM_NO")) Then '室番号
                    ClsExcel.SetRengeValue(oeSheet, csRoom & _RowHeader + 7, dr.Item("ROOM_NO")) '室番号
                Else
                    ClsExcel.SetRengeValue(oeSheet, csRoom & _RowHeader + 7, "'" & dr.Item("ROOM_NO").ToString) '室番号
                End If
            Else
                ClsExcel.SetRengeValue(oeSheet, csRoom & _RowHeader + 7, "")             '室番号
            End If
            ' Shows the period as "yyyy年MM月～yyyy年MM月", for example "2022年04月～2023年03月".
            ClsExcel.SetRengeValue(oeSheet, csTaishoKikan & _RowHeader + 7, Format(Date.Parse(_strSdate), "yyyy年MM月") & "～" & Format(Date.Parse(_strTdate), "yyyy年MM月")) '2007.08.10()
            Return True

        Catch ex As Exception
            Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' 明細項目設定
    ''' </summary>
    ''' <param name="oeSheet"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DataSet(ByVal oeSheet As Excel.Worksheet) As Boolean

        ' Writes the detail part of the current block: month headings, the income rows, the
        ' expense rows (or two placeholder rows), and a final row computed from sum_s and sum_i.
        ' It then sets a page break and moves _RowHeader and _RowStart to the next block.
        Dim ClsExcel As New clsExcelOutPut      'Excel出力クラス
        Dim RowCnt As Integer                   '行インデックス
        ' Indexes 0 to 11 hold the twelve months and index 12 holds TOTAL. Each loop pass
        ' overwrites every index, so after a loop the arrays hold only that loop's last row.
        Dim sum_i(12) As Decimal
        Dim sum_s(12) As Decimal

        '明細行開始位置設定
        Dim RowStart As Integer = _RowStart
        ' With the first block, RowStart is 13, so the income month headings go on row 12 and the
        ' first income row on row 13.
        RowCnt = RowStart

        Try
            '行削除
            ClsExcel.DeleteRows(oeSheet, RowCnt + 1, RowCnt + 1)

            ' Month headings run from eleven months before _strTdate to _strTdate, in the same
            ' order as SOKIN1 to SOKIN12.
            ClsExcel.SetRengeValue(oeSheet, "F" & CStr(RowStart - 1), Format(Date.Parse(_strTdate).AddMonths(-11), "yyyy年MM月")) '2007.08.01()
            ClsExcel.SetRengeValue(oeSheet, "I" & CStr(RowStart - 1), Format(Date.Parse(_strTdate).AddMonths(-10), "yyyy年MM月")) '2007.08.01()
            ClsExcel.SetRengeValue(oeSheet, "L" & CStr(RowStart - 1), Format(Date.Parse(_strTdate).AddMonths(-9), "yyyy年MM月")) '2007.08.01()
            ClsExcel.SetRengeValue(oeSheet, "O" & CStr(RowStart - 1), Format(Date.Parse(_strTdate).AddMonths(-8), "yyyy年MM月")) '2007.08.01()
            ClsExcel.SetRengeValue(oeSheet, "R" & CStr(RowStart - 1), Format(Date.Parse(_strTdate).AddMonths(-7), "yyyy年MM月")) '2007.08.01()
            ClsExcel.SetRengeValue(oeSheet, "U" & CStr(RowStart - 1), Format(Date.Parse(_strTdate).AddMonths(-6), "yyyy年MM月")) '2007.08.01()
            ClsExcel.SetRengeValue(oeSheet, "X" & CStr(RowStart - 1), Format(Date.Parse(_strTdate).AddMonths(-5), "yyyy年MM月")) '2007.08.01()
            ClsExcel.SetRengeValue(oeSheet, "AA" & CStr(RowStart - 1), Format(Date.Parse(_strTdate).AddMonths(-4), "yyyy年MM月")) '2007.08.01()
            ClsExcel.SetRengeValue(oeSheet, "AD" & CStr(RowStart - 1), Format(Date.Parse(_strTdate).AddMonths(-3), "yyyy年MM月")) '2007.08.01()
            ClsExcel.SetRengeValue(oeSheet, "AG" & CStr(RowStart - 1), Format(Date.Parse(_strTdate).AddMonths(-2), "yyyy年MM月")) '2007.08.01()
            ClsExcel.SetRengeValue(oeSheet, "AJ" & CStr(RowStart - 1), Format(Date.Parse(_strTdate).AddMonths(-1), "yyyy年MM月")) '2007.08.01()
            ClsExcel.SetRengeValue(oeSheet, "AM" & CStr(RowStart - 1), Format(Date.Parse(_strTdate), "yyyy年MM月")) '2007.08.01()
            '該当件数分処理を繰り返す

            For i = 0 To dtShunyu.Rows.Count - 1
                Dim dr As DataRow
                dr = CType(dtShunyu.Rows(i), DataRow)

                ' Rows 0 and 1 are written onto existing rows. From the third row on,
                ' CopyPasteRows is called with the first detail row and the current row.
                If i > 1 Then
                    '行コピー
                    ClsExcel.CopyPasteRows(oeSheet, RowStart, RowCnt)
                End If

                '項目名
                ClsExcel.SetRengeValue(oeSheet, "B" & CStr(RowCnt), dr.Item("NYUKIN_ITEM_MEI"))

                ' Each month cell is formatted "#,0", so 1234567 shows as "1,234,567". A NULL
                ' bucket leaves the cell empty and counts as 0 in sum_s.
                sum_s(0) = 0D
                If IsNumeric(dr.Item("SOKIN1")) Then
                    ' Format returns a string, so the cell receives text formatted with thousands
                    ' separators rather than a number.
                    ClsExcel.SetRengeValue(oeSheet, "F" & CStr(RowCnt), Format(dr.Item("SOKIN1"), "#,0")) '2007.07.26()
                    sum_s(0) = Decimal.Parse(dr.Item("SOKIN1").ToString)

                Else
                    ClsExcel.SetRengeValue(oeSheet, "F" & CStr(RowCnt), "")
                    sum_s(0) = 0D
                End If
                If IsNumeric(dr.Item("SOKIN2")) Then
                    ClsExcel.SetRengeValue(oeSheet, "I" & CStr(RowCnt), Format(dr.Item("SOKIN2"), "#,0")) '2007.07.26()
                    sum_s(1) = Decimal.Parse(dr.Item("SOKIN2").ToString)

                Else
                    ClsExcel.SetRengeValue(oeSheet, "I" & CStr(RowCnt), "")
                    sum_s(1) = 0D
                End If
                If IsNumeric(dr.Item("SOKIN3")) Then
                    ClsExcel.SetRengeValue(oeSheet, "L" & CStr(RowCnt), Format(dr.Item("SOKIN3"), "#,0")) '2007.07.26()
                    sum_s(2) = Decimal.Parse(dr.Item("SOKIN3").ToString)

                Else
                    ClsExcel.SetRengeValue(oeSheet, "L" & CStr(RowCnt), "")
                    sum_s(2) = 0D
                End If
                If IsNumeric(dr.Item("SOKIN4")) Then
                    ClsExcel.SetRengeValue(oeSheet, "O" & CStr(RowCnt), Format(dr.Item("SOKIN4"), "#,0")) '2007.07.26()
                    sum_s(3) = Decimal.Parse(dr.Item("SOKIN4").ToString)
                Else
                    ClsExcel.SetRengeValue(oeSheet, "O" & CStr(RowCnt), "")
                    sum_s(3) = 0D
                End If
                If IsNumeric(dr.Item("SOKIN5")) Then
                    ClsExcel.SetRengeValue(oeSheet, "R" & CStr(RowCnt), Format(dr.Item("SOKIN5"), "#,0")) '2007.07.26()
                    sum_s(4) = Decimal.Parse(dr.Item("SOKIN5").ToString)
                Else
                    ClsExcel.SetRengeValue(oeSheet, "R" & CStr(RowCnt), "")
                    sum_s(4) = 0D
                End If
                If IsNumeric(dr.Item("SOKIN6")) Then
                    ClsExcel.SetRengeValue(oeSheet, "U" & CStr(RowCnt), Format(dr.Item("SOKIN6"), "#,0")) '2007.07.26()
                    sum_s(5) = Decimal.Parse(dr.Item("SOKIN6").ToString)
                Else
                    ClsExcel.SetRengeValue(oeSheet, "U" & CStr(RowCnt), "")
                    sum_s(5) = 0D
                End If
                If IsNumeric(dr.Item("SOKIN7")) Then
                    ClsExcel.SetRengeValue(oeSheet, "X" & CStr(RowCnt), Format(dr.Item("SOKIN7"), "#,0")) '2007.07.26()
                    sum_s(6) = Decimal.Parse(dr.Item("SOKIN7").ToString)
                Else
                    ClsExcel.SetRengeValue(oeSheet, "X" & CStr(RowCnt), "")
                    sum_s(6) = 0D
                End If
                If IsNumeric(dr.Item("SOKIN8")) Then
                    ClsExcel.SetRengeValue(oeSheet, "AA" & CStr(RowCnt), Format(dr.Item("SOKIN8"), "#,0")) '2007.07.26()
                    sum_s(7) = Decimal.Parse(dr.Item("SOKIN8").ToString)
                Else
                    ClsExcel.SetRengeValue(oeSheet, "AA" & CStr(RowCnt), "")
                    sum_s(7) = 0D
                End If
                If IsNumeric(dr.Item("SOKIN9")) Then
                    ClsExcel.SetRengeValue(oeSheet, "AD" & CStr(RowCnt), Format(dr.Item("SOKIN9"), "#,0")) '2007.07.26()
                    sum_s(8) = Decimal.Parse(dr.Item("SOKIN9").ToString)
                Else
                    ClsExcel.SetRengeValue(oeSheet, "AD" & CStr(RowCnt), "")
                    sum_s(8) = 0D
                End If
                If IsNumeric(dr.Item("SOKIN10")) Then
                    ClsExcel.SetRengeValue(oeSheet, "AG" & CStr(RowCnt), Format(dr.Item("SOKIN10"), "#,0")) '2007.07.26()
                    sum_s(9) = Decimal.Parse(dr.Item("SOKIN10").ToString)
                Else
                    ClsExcel.SetRengeValue(oeSheet, "AG" & CStr(RowCnt), "")
                    sum_s(9) = 0D
                End If
                If IsNumeric(dr.Item("SOKIN11")) Then
                    ClsExcel.SetRengeValue(oeSheet, "AJ" & CStr(RowCnt), Format(dr.Item("SOKIN11"), "#,0")) '2007.07.26()
                    sum_s(10) = Decimal.Parse(dr.Item("SOKIN11").ToString)
                Else
                    ClsExcel.SetRengeValue(oeSheet, "AJ" & CStr(RowCnt), "")
                    sum_s(10) = 0D
                End If
                If IsNumeric(dr.Item("SOKIN12")) Then
                    ClsExcel.SetRengeValue(oeSheet, "AM" & CStr(RowCnt), Format(dr.Item("SOKIN12"), "#,0")) '2007.07.26()
                    sum_s(11) = Decimal.Parse(dr.Item("SOKIN12").ToString)
                Else
                    ClsExcel.SetRengeValue(oeSheet, "AM" & CStr(RowCnt), "")
                    sum_s(11) = 0D
                End If
                If IsNumeric(dr.Item("TOTAL")) Then
                    ClsExcel.SetRengeValue(oeSheet, "AP" & CStr(RowCnt), Format(dr.Item("TOTAL"), "#,0")) '2007.07.26()
                    sum_s(12) = Decimal.Parse(dr.Item("TOTAL").ToString)
                Else
                    ClsExcel.SetRengeValue(oeSheet, "AP" & CStr(RowCnt), "") '2007.07.26()
                    sum_s(12) = 0D '2007.07.26()
                End If

                ' After the loop, RowCnt is one row below the last income row. For example, five
                ' income rows from row 13 leave RowCnt at 18.
                RowCnt = RowCnt + 1

            Next
            ' The expense section starts three rows lower. In the example both values become 21,
            ' with its month headings on row 20.
            RowStart = RowCnt + 3
            RowCnt = RowCnt + 3
            ' As at the top, this deletes the row just below the first expense row.
            ClsExcel.DeleteRows(oeSheet, RowStart + 1, RowCnt + 1)
            '130 2022.10.22 Add カッコ内のタイトル修正
            ClsExcel.SetRengeValue(oeSheet, "F" & CStr(RowStart - 1), Format(Date.Parse(_strTdate).AddMonths(-11), "yyyy年MM月")) '2007.08.01()
            ClsExcel.SetRengeValue(oeSheet, "I" & CStr(RowStart - 1), Format(Date.Parse(_strTdate).AddMonths(-10), "yyyy年MM月")) '2007.08.01()
            ClsExcel.SetRengeValue(oeSheet, "L" & CStr(RowStart - 1), Format(Date.Parse(_strTdate).AddMonths(-9), "yyyy年MM月")) '2007.08.01()
            ClsExcel.SetRengeValue(oeSheet, "O" & CStr(RowStart - 1), Format(Date.Parse(_strTdate).AddMonths(-8), "yyyy年MM月")) '2007.08.01()
            ClsExcel.SetRengeValue(oeSheet, "R" & CStr(RowStart - 1), Format(Date.Parse(_strTdate).AddMonths(-7), "yyyy年MM月")) '2007.08.01()
            ClsExcel.SetRengeValue(oeSheet, "U" & CStr(RowStart - 1), Format(Date.Parse(_strTdate).AddMonths(-6), "yyyy年MM月")) '2007.08.01()
            ClsExcel.SetRengeValue(oeSheet, "X" & CStr(RowStart - 1), Format(Date.Parse(_strTdate).AddMonths(-5), "yyyy年MM月")) '2007.08.01()
            ClsExcel.SetRengeValue(oeSheet, "AA" & CStr(RowStart - 1), Format(Date.Parse(_strTdate).AddMonths(-4), "yyyy年MM月")) '2007.08.01()
            ClsExcel.SetRengeValue(oeSheet, "AD" & CStr(RowStart - 1), Format(Date.Parse(_strTdate).AddMonths(-3), "yyyy年MM月")) '2007.08.01()
            ClsExcel.SetRengeValue(oeSheet, "AG" & CStr(RowStart - 1), Format(Date.Parse(_strTdate).AddMonths(-2), "yyyy年MM月")) '2007.08.01()
            ClsExcel.SetRengeValue(oeSheet, "AJ" & CStr(RowStart - 1), Format(Date.Parse(_strTdate).AddMonths(-1), "yyyy年MM月")) '2007.08.01()
            ClsExcel.SetRengeValue(oeSheet, "AM" & CStr(RowStart - 1), Format(Date.Parse(_strTdate), "yyyy年MM月")) '2007.08.01()

            ' With no expense rows, two rows are written: the first is blank and the second is a
            ' "支出合計②" row of zeros. All of sum_i is then zero.
            If IsNothing(dtShishutsu) Then
                ' Pass 0 clears the cells of the first row, and pass 1 writes 0 into every month
                ' and the total.
                For m = 0 To 1
                    If m = 0 Then
                        ClsExcel.SetRengeValue(oeSheet, "B" & CStr(RowCnt), "")
                    Else
                        ' The label matches the total row name that the expense query produces.
                        ClsExcel.SetRengeValue(oeSheet, "B" & CStr(RowCnt), "支出合計②")
                    End If
                    sum_i(0) = 0D
                    If m = 0 Then
                        ClsExcel.SetRengeValue(oeSheet, "F" & CStr(RowCnt), "")
                    Else
                        ClsExcel.SetRengeValue(oeSheet, "F" & CStr(RowCnt), 0) '2007.07.26()
                        sum_i(0) = 0D
                    End If
                    If m = 0 Then
                        ClsExcel.SetRengeValue(oeSheet, "I" & CStr(RowCnt), "")
                    Else
                        ClsExcel.SetRengeValue(oeSheet, "I" & CStr(RowCnt), 0) '2007.07.26()
                        sum_i(1) = 0D
                    End If
                    If m = 0 Then
                        ClsExcel.SetRengeValue(oeSheet, "L" & CStr(RowCnt), "")
                    Else
                        ClsExcel.SetRengeValue(oeSheet, "L" & CStr(RowCnt), 0) '2007.07.26()
                        sum_i(2) = 0D
                    End If
                    If m = 0 Then
                        ClsExcel.SetRengeValue(oeSheet, "O" & CStr(RowCnt), "")
                    Else
                        ClsExcel.SetRengeValue(oeSheet, "O" & CStr(RowCnt), 0) '2007.07.26()
                        sum_i(3) = 0D
                    End If
                    If m = 0 Then
                        ClsExcel.SetRengeValue(oeSheet, "R" & CStr(RowCnt), "")
                    Else
                        ClsExcel.SetRengeValue(oeSheet, "R" & CStr(RowCnt), 0) '2007.07.26()
                        sum_i(4) = 0D
                    End If
                    If m = 0 Then
                        ClsExcel.SetRengeValue(oeSheet, "U" & CStr(RowCnt), "")
                    Else
                        ClsExcel.SetRengeValue(oeSheet, "U" & CStr(RowCnt), 0) '2007.07.26()
                        sum_i(5) = 0D
                    End If
                    If m = 0 Then
                        ClsExcel.SetRengeValue(oeSheet, "X" & CStr(RowCnt), "")
                    Else
                        ClsExcel.SetRengeValue(oeSheet, "X" & CStr(RowCnt), 0) '2007.07.26()
                        sum_i(6) = 0D
                    End If
                    If m = 0 Then
                        ClsExcel.SetRengeValue(oeSheet, "AA" & CStr(RowCnt), "")
                    Else
                        ClsExcel.SetRengeValue(oeSheet, "AA" & CStr(RowCnt), 0) '2007.07.26()
                        sum_i(7) = 0D
                    End If
                    If m = 0 Then
                        ClsExcel.SetRengeValue(oeSheet, "AD" & CStr(RowCnt), "")
                    Else
                        ClsExcel.SetRengeValue(oeSheet, "AD" & CStr(RowCnt), 0) '2007.07.26()
                        sum_i(8) = 0D
                    End If
                    If m = 0 Then
                        ClsExcel.SetRengeValue(oeSheet, "AG" & CStr(RowCnt), "")
                    Else
                        ClsExcel.SetRengeValue(oeSheet, "AG" & CStr(RowCnt), 0) '2007.07.26()
                        sum_i(9) = 0D
                    End If
                    If m = 0 Then
                        ClsExcel.SetRengeValue(oeSheet, "AJ" & CStr(RowCnt), "")
                    Else
                        ClsExcel.SetRengeValue(oeSheet, "AJ" & CStr(RowCnt), 0) '2007.07.26()
                        sum_i(10) = 0D
                    End If
                    If m = 0 Then
                        ClsExcel.SetRengeValue(oeSheet, "AM" & CStr(RowCnt), "")
                    Else
                        ClsExcel.SetRengeValue(oeSheet, "AM" & CStr(RowCnt), 0) '2007.07.26()
                        sum_i(11) = 0D
                    End If
                    If m = 0 Then
                        ClsExcel.SetRengeValue(oeSheet, "AP" & CStr(RowCnt), "")
                    Else
                        ClsExcel.SetRengeValue(oeSheet, "AP" & CStr(RowCnt), 0) '2007.07.26()
                        sum_i(12) = 0D
                    End If
                    RowCnt = RowCnt + 1
                Next

            Else
                '該当件数分処理を繰り返す
                For i = 0 To dtShishutsu.Rows.Count - 1
                    Dim dr As DataRow
                    dr = CType(dtShishutsu.Rows(i), DataRow)

                    ' As in the income loop, rows 0 and 1 are written in place and later rows go
                    ' through CopyPasteRows.
                    If i > 1 Then
                        '行コピー
                        ClsExcel.CopyPasteRows(oeSheet, RowStart, RowCnt)
                    End If

                    '項目名
                    ClsExcel.SetRengeValue(oeSheet, "B" & CStr(RowCnt), dr.Item("NYUKIN_ITEM_MEI"))

                    sum_i(0) = 0D
                    If IsNumeric(dr.Item("SOKIN1")) Then
                        ' Expense amounts are written negated and stored negated in sum_i. For
                        ' example, SOKIN1 = 30000 writes -30000 and sets sum_i(0) to -30000.
                        ClsExcel.SetRengeValue(oeSheet, "F" & CStr(RowCnt), -1 * Format(dr.Item("SOKIN1"), "#,0")) '2007.07.26()
                        sum_i(0) = (-1) * Decimal.Parse(dr.Item("SOKIN1").ToString)

                    Else
                        ClsExcel.SetRengeValue(oeSheet, "F" & CStr(RowCnt), "")
                        sum_i(0) = 0D
                    End If
                    If IsNumeric(dr.Item("SOKIN2")) Then
                        ClsExcel.SetRengeValue(oeSheet, "I" & CStr(RowCnt), -1 * Format(dr.Item("SOKIN2"), "#,0")) '2007.07.26()
                        sum_i(1) = (-1) * Decimal.Parse(dr.Item("SOKIN2").ToString)

                    Else
                        ClsExcel.SetRengeValue(oeSheet, "I" & CStr(RowCnt), "")
                        sum_i(1) = 0D
                    End If
                    If IsNumeric(dr.Item("SOKIN3")) Then
                        ClsExcel.SetRengeValue(oeSheet, "L" & CStr(RowCnt), -1 * Format(dr.Item("SOKIN3"), "#,0")) '2007.07.26()
                        sum_i(2) = (-1) * Decimal.Parse(dr.Item("SOKIN3").ToString)

                    Else
                        ClsExcel.SetRengeValue(oeSheet, "L" & CStr(RowCnt), "")
                        sum_i(2) = 0D
                    End If
                    If IsNumeric(dr.Item("SOKIN4")) Then
                        ClsExcel.SetRengeValue(oeSheet, "O" & CStr(RowCnt), -1 * Format(dr.Item("SOKIN4"), "#,0")) '2007.07.26()
                        sum_i(3) = (-1) * Decimal.Parse(dr.Item("SOKIN4").ToString)
                    Else
                        ClsExcel.SetRengeValue(oeSheet, "O" & CStr(RowCnt), "")
                        sum_i(3) = 0D
                    End If
                    If IsNumeric(dr.Item("SOKIN5")) Then
                        ClsExcel.SetRengeValue(oeSheet, "R" & CStr(RowCnt), -1 * Format(dr.Item("SOKIN5"), "#,0")) '2007.07.26()
                        sum_i(4) = (-1) * Decimal.Parse(dr.Item("SOKIN5").ToString)
                    Else
                        ClsExcel.SetRengeValue(oeSheet, "R" & CStr(RowCnt), "")
                        sum_i(4) = 0D
                    End If
                    If IsNumeric(dr.Item("SOKIN6")) Then
                        ClsExcel.SetRengeValue(oeSheet, "U" & CStr(RowCnt), -1 * Format(dr.Item("SOKIN6"), "#,0")) '2007.07.26()
                        sum_i(5) = (-1) * Decimal.Parse(dr.Item("SOKIN6").ToString)
                    Else
                        ClsExcel.SetRengeValue(oeSheet, "U" & CStr(RowCnt), "")
                        sum_i(5) = 0D
                    End If
                    If IsNumeric(dr.Item("SOKIN7")) Then
                        ClsExcel.SetRengeValue(oeSheet, "X" & CStr(RowCnt), -1 * Format(dr.Item("SOKIN7"), "#,0")) '2007.07.26()
                        sum_i(6) = (-1) * Decimal.Parse(dr.Item("SOKIN7").ToString)
                    Else
                        ClsExcel.SetRengeValue(oeSheet, "X" & CStr(RowCnt), "")
                        sum_i(6) = 0D
                    End If
                    If IsNumeric(dr.Item("SOKIN8")) Then
                        ClsExcel.SetRengeValue(oeSheet, "AA" & CStr(RowCnt), -1 * Format(dr.Item("SOKIN8"), "#,0")) '2007.07.26()
                        sum_i(7) = (-1) * Decimal.Parse(dr.Item("SOKIN8").ToString)
                    Else
                        ClsExcel.SetRengeValue(oeSheet, "AA" & CStr(RowCnt), "")
                        sum_i(7) = 0D
                    End If
                    If IsNumeric(dr.Item("SOKIN9")) Then
                        ClsExcel.SetRengeValue(oeSheet, "AD" & CStr(RowCnt), -1 * Format(dr.Item("SOKIN9"), "#,0")) '2007.07.26()
                        sum_i(8) = (-1) * Decimal.Parse(dr.Item("SOKIN9").ToString)
                    Else
                        ClsExcel.SetRengeValue(oeSheet, "AD" & CStr(RowCnt), "")
                        sum_i(8) = 0D
                    End If
                    If IsNumeric(dr.Item("SOKIN10")) Then
                        ClsExcel.SetRengeValue(oeSheet, "AG" & CStr(RowCnt), -1 * Format(dr.Item("SOKIN10"), "#,0")) '2007.07.26()
                        sum_i(9) = (-1) * Decimal.Parse(dr.Item("SOKIN10").ToString)
                    Else
                        ClsExcel.SetRengeValue(oeSheet, "AG" & CStr(RowCnt), "")
                        sum_i(9) = 0D
                    End If
                    If IsNumeric(dr.Item("SOKIN11")) Then
                        ClsExcel.SetRengeValue(oeSheet, "AJ" & CStr(RowCnt), -1 * Format(dr.Item("SOKIN11"), "#,0")) '2007.07.26()
                        sum_i(10) = (-1) * Decimal.Parse(dr.Item("SOKIN11").ToString)
                    Else
                        ClsExcel.SetRengeValue(oeSheet, "AJ" & CStr(RowCnt), "")
                        sum_i(10) = 0D
                    End If
                    If IsNumeric(dr.Item("SOKIN12")) Then
                        ClsExcel.SetRengeValue(oeSheet, "AM" & CStr(RowCnt), -1 * Format(dr.Item("SOKIN12"), "#,0")) '2007.07.26()
                        sum_i(11) = (-1) * Decimal.Parse(dr.Item("SOKIN12").ToString)
                    Else
                        ClsExcel.SetRengeValue(oeSheet, "AM" & CStr(RowCnt), "")
                        sum_i(11) = 0D
                    End If
                    If IsNumeric(dr.Item("TOTAL")) Then
                        ClsExcel.SetRengeValue(oeSheet, "AP" & CStr(RowCnt), -1 * Format(dr.Item("TOTAL"), "#,0")) '2007.07.26()
                        sum_i(12) = (-1) * Decimal.Parse(dr.Item("TOTAL").ToString)
                    Else
                        ClsExcel.SetRengeValue(oeSheet, "AP" & CStr(RowCnt), "")
                        sum_i(12) = 0D
                    End If
                    '2007.07.26() add start
                    If i = dtShishutsu.Rows.Count - 2 And dr.Item("TOTAL") = 0 Then
                        ' When the second-to-last row (the one just before the '9999' total under
                        ' ORDER BY NYUKIN_ITEM) has a TOTAL of 0, that row is deleted and RowCnt
                        ' steps back, so the total row takes its place.
                        ClsExcel.DeleteRows(oeSheet, RowCnt, RowCnt)
                        RowCnt = RowCnt - 1
                    End If
                    '2007.07.26() add end
                    RowCnt = RowCnt + 1
                Next
            End If
            ' One blank row is left after the last expense row.
            RowCnt = RowCnt + 1
            ' Each cell of this row is the matching sum_s entry minus the matching sum_i entry,
            ' that is, the last income row's value minus the stored negated value of the last
            ' expense row.
            ClsExcel.SetRengeValue(oeSheet, "F" & CStr(RowCnt), CDec(sum_s(0) - sum_i(0)))
            ClsExcel.SetRengeValue(oeSheet, "I" & CStr(RowCnt), CDec(sum_s(1) - sum_i(1)))
            ClsExcel.SetRengeValue(oeSheet, "L" & CStr(RowCnt), CDec(sum_s(2) - sum_i(2)))
            ClsExcel.SetRengeValue(oeSheet, "O" & CStr(RowCnt), CDec(sum_s(3) - sum_i(3)))
            ClsExcel.SetRengeValue(oeSheet, "R" & CStr(RowCnt), CDec(sum_s(4) - sum_i(4)))
            ClsExcel.SetRengeValue(oeSheet, "U" & CStr(RowCnt), CDec(sum_s(5) - sum_i(5)))
            ClsExcel.SetRengeValue(oeSheet, "X" & CStr(RowCnt), CDec(sum_s(6) - sum_i(6)))
            ClsExcel.SetRengeValue(oeSheet, "AA" & CStr(RowCnt), CDec(sum_s(7) - sum_i(7)))
            ClsExcel.SetRengeValue(oeSheet, "AD" & CStr(RowCnt), CDec(sum_s(8) - sum_i(8)))
            ClsExcel.SetRengeValue(oeSheet, "AG" & CStr(RowCnt), CDec(sum_s(9) - sum_i(9)))
            ClsExcel.SetRengeValue(oeSheet, "AJ" & CStr(RowCnt), CDec(sum_s(10) - sum_i(10)))
            ClsExcel.SetRengeValue(oeSheet, "AM" & CStr(RowCnt), CDec(sum_s(11) - sum_i(11)))
            ClsExcel.SetRengeValue(oeSheet, "AP" & CStr(RowCnt), CDec(sum_s(12) - sum_i(12)))

            ' One more blank row, then a page break above it, so each block prints on its own
            ' page.
            RowCnt = RowCnt + 2
            ' The page break is added at column A of the row after the blank row.
            oeSheet.HPageBreaks.Add(oeSheet.Range("A" & CStr(RowCnt)))
            ' The next block's header starts one row below the break, and its detail rows start 11
            ' rows after that, the same spacing as rows 2 and 13 in the first block.
            _RowHeader = RowCnt + 1
            _RowStart = RowCnt + 12
            Return True
        Catch ex As Exception
            Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Writes the listed property and room pairs to a timestamped CSV in the save folder. It
    ''' returns False after logging any exception, and OutPut turns that into return code 2.
    ''' </summary>
    Private Function OutPutErrBukkenID() As Boolean

        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim co As New Common()
        Dim c As New CommonMsg()
        Dim sw As IO.StreamWriter
        Dim strCsv As New System.Text.StringBuilder

        Try

            Dim dt As Date = Date.Now
            ' A timestamp to the second, such as "20230320153045", keeps runs apart. The False
            ' passed to StreamWriter overwrites a file of the same name rather than appending.
            Dim strFileName As String = "未作成送金一覧_" & dt.ToString("yyyyMMddHHmmss") & ".csv"

            Dim strPath As String = strSavePath & IO.Path.DirectorySeparatorChar & strFileName

            'ヘッダ作成
            strCsv.Append("物件ID, 部屋ID" & vbCrLf)

            ' The list holds flat pairs in the order property ID, room ID. The extra increment
            ' inside the body makes i advance by 2, so entries 0 and 1, then 2 and 3, become one
            ' line each.
            For i = 0 To _arrErrBukkenIDList.Count - 1
                strCsv.Append(_arrErrBukkenIDList(i).ToString & ", " & _arrErrBukkenIDList(i + 1).ToString & vbCrLf)
                i = i + 1
            Next

            ' CSV書き込み
            sw = New IO.StreamWriter(strPath, False, System.Text.Encoding.GetEncoding(932))
            Try
                sw.Write(strCsv.ToString)
            Finally
                ' The writer is disposed even if Write throws, and that exception then reaches the
                ' outer Catch.
                sw.Dispose()
            End Try

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return False
        End Try

        ' Code page 932, the Japanese Shift-JIS encoding, was used for the file above.
        Return True

    End Function

    ''' <summary>Excel.exeの全てのプロセスを取得し、RE側で生成したプロセスIDと一致するものを終了する</summary>
    Private Sub ExcelProcessKill()
        ' Ends only the processes that are both new since OutPut's snapshot and listed in
        ' _excelIdList. Excel windows the user already had open, and any other new Excel process,
        ' stay running.
        Try
            'このアプリケーションの開始時に存在するExcel.exeプロセスを全取得
            Dim exlProcss() As Process = Process.GetProcessesByName("EXCEL")

            'このアプリケーションの開始時に存在していたExcel.exeプロセスID
            Dim BeforeIdList As New ArrayList()

            ' The snapshot's IDs are copied into a list so that Contains can match them against
            ' the processes that exist now.
            For Each prcs As Process In _beforeProcess
                BeforeIdList.Add(Integer.Parse(CStr(prcs.Id)))
            Next

            '帳票が終わってまだ残っているExcel.exeプロセスに対し…
            For Each prcs As Process In exlProcss
                'アプリケーション開始時には存在していなかったExcelが今回のExcel生成の大元と判定
                If Not BeforeIdList.Contains(prcs.Id) AndAlso _excelIdList.Contains(prcs.Id) Then
                    'Excelメインプロセス（一番最初にkillすると残りは同時にKillされる模様）なのか確認
                    prcs = Process.GetProcessById(prcs.Id)
                    ' The process is looked up by ID again before Kill. An exception in this part
                    ' is logged and ends the remaining checks.
                    If Not prcs Is Nothing Then
                        prcs.Kill()
                    End If
                End If
            Next
        Catch ex As Exception
            'エラーログ出力
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)

        End Try

    End Sub
End Class 'repBukkenNenkanSokinList
