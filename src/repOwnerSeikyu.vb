' Produces one Excel invoice workbook, with bank account details, for each owner invoice ID in a
' list, and reports the IDs that could not be produced. OutPut checks the template and save
' folders, then MakeSeikyu walks the ID list. For each ID, GetKBN picks one of two SQL builders,
' GetOwnerSeikyu loads the detail rows into the shared dtSeikyu, and EXCELOUT fills a template
' copy through HeaderDataSet and DataSet and saves it. Failed IDs collect in _arrErrSeikyuIDList,
' which OutPutErrSeikyuID writes to a CSV. EXCEL processes are snapshotted before any work so that
' ExcelProcessKill kills only new ones whose Id is also in _ownProcessId.
Imports System.IO
Imports System.Text
Imports System.Threading
Public Class repOwnerSeikyu
    ''' <summary>
    ''' DataSet writes the nth record on a page (counting from 0) to row 28 + n, so one page spans
    ''' rows 28 to 38.
    ''' </summary>
    Private Const csRowStart As Integer = 28                            '請求データ出力開始行
    ''' <summary>
    ''' DataSet starts a copied sheet after this many rows and clears exactly this many rows (j = 0
    ''' to 10) on the copy; EXCELOUT's page-count formula divides by the same 11, written as a
    ''' literal.
    ''' </summary>
    Private Const csRowMaxLine As Integer = 11                          '1ページあたりの請求件数
    ''' <summary>
    ''' Column letters are joined with a row number to build cell addresses, e.g. csSeikyuMonth
    ''' &amp; 28 gives "C28".
    ''' </summary>
    Private Const csSeikyuMonth As String = "C"                         '請求年月列
    Private Const csItem As String = "F"                                '項目列
    Private Const csSiekyuGaku As String = "L"                          '請求額列
    Private Const csZeiGaku As String = "P"                             '消費税列
    Private Const csTotalGaku As String = "T"                           '合計列
    Private Const csBiko As String = "X"                                '備考列
    '20240315 ADD BEGIN
    'EXCELをプロセスでも確認のため、出力前にEXCELプロセスを取得
    Private strTMPPath As String = ""                       '雛形フォルダパス
    ''' <summary>
    ''' OutPut fills both paths before MakeSeikyu runs; EXCELOUT reads the template from the first
    ''' and saves workbooks to the second, and OutPutErrSeikyuID writes its CSV to the second as
    ''' well.
    ''' </summary>
    Private strSavePath As String = ""                      '保存ファイルパス
    ''' <summary>
    ''' Snapshot of EXCEL processes taken before output. ExcelProcessKill kills an EXCEL process
    ''' started by EXCELOUT whose Id is not in this snapshot.
    ''' </summary>
    Private _beforeProcess() As Process
    ''' <summary>
    ''' Passed to clsExcelOutPut.NewApplication for every workbook; ExcelProcessKill kills an EXCEL
    ''' process only if its Id is in this list and absent from _beforeProcess.
    ''' </summary>
    Private _ownProcessId As New ArrayList
    '20240315 ADD END

    Private _repName As String = ""
    Private _sakuseiMotoFunc As Integer = 0
    ''' <summary>
    ''' Held by reference as passed to the constructor, since ArrayList is a reference type;
    ''' MakeSeikyu reads its elements as Integer invoice IDs.
    ''' </summary>
    Private _arrSeikyuIDList As New ArrayList
    ''' <summary>
    ''' Rows of the invoice currently being processed. MakeSeikyu replaces it for each ID before
    ''' EXCELOUT, HeaderDataSet and DataSet read it. It is never empty when EXCELOUT runs, because
    ''' GetOwnerSeikyu returns Nothing for zero rows.
    ''' </summary>
    Private dtSeikyu As DataTable
    ''' <summary>
    ''' IDs that returned no rows, or whose workbook fill failed without an exception message; a
    ''' non-empty list makes OutPut return 1 or 2 instead of 0.
    ''' </summary>
    Private _arrErrSeikyuIDList As New ArrayList

    ''' <summary>
    ''' Page counters for the workbook in progress: EXCELOUT resets _cntPage to 1 and computes
    ''' _cntPageTotal, and DataSet increments _cntPage at each page break.
    ''' </summary>
    Private _cntPageTotal As Integer = 1
    Private _cntPage As Integer = 1
    Public Sub New(repName As String, sakuseiMotoFunc As Integer, arrSeikyuIDList As ArrayList)
        _repName = repName
        _sakuseiMotoFunc = sakuseiMotoFunc
        _arrSeikyuIDList = arrSeikyuIDList
    End Sub

    ''' <summary>
    ''' Returns 0 when every ID produced a workbook, 1 when some failed and their IDs were written
    ''' to CSV, 2 when some failed and the CSV could not be written, and 9 when a folder is
    ''' unavailable or MakeSeikyu returns False.
    ''' </summary>
    Public Function OutPut() As Integer

        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim msgClass As New CommonMsg
        Dim winTitle As String = String.Empty

        Dim oeOutPut As New clsExcelOutPut

        '20240315 ADD BEGIN
        'EXCELをプロセスでも確認のため、出力前にEXCELプロセスを取得
        _beforeProcess = Process.GetProcessesByName("EXCEL")
        '20240315 ADD END

        'テンプレートファイルと保存パスの設定
        If Not oeOutPut.GetExcelTmpPath(strTMPPath) Then
            ' No message is shown here when GetExcelTmpPath returns False; the method simply
            ' returns 9.
            Return 9
        End If
        ' A missing template folder stops the run because EXCELOUT opens its template from it,
        ' whereas a missing save folder is created below.
        If Not (System.IO.Directory.Exists(strTMPPath)) Then
            winTitle = _repName & "テンプレート保存先"
            msgClass.DispMsg("E0123", "請求書出力", winTitle, strTMPPath, "", "", "")
            logger.Error(msgClass.GetMsg("E0123", winTitle, strTMPPath, "", "", ""))
            Return 9
        End If

        If Not oeOutPut.GetExcelSavePath(strSavePath) Then
            Return 9
        End If
        ' Created on demand so that later SaveCopyAs calls and the CSV write have a target folder.
        If Not (System.IO.Directory.Exists(strSavePath)) Then
            System.IO.Directory.CreateDirectory(strSavePath)
        End If


        '請求データ作成
        If Not MakeSeikyu() Then
            ' MakeSeikyu returns False only when an SQL builder returned Nothing or EXCELOUT
            ' returned an exception message.
            msgClass.DispMsg("E0028", "請求書出力", "口座振込請求書(家主)出力", "", "", "", "")
            Return 9
        End If

        ' Failed IDs do not stop the batch; they are reported here after every ID has been tried,
        ' and on this path OutPut returns before ExcelProcessKill runs.
        If _arrErrSeikyuIDList.Count > 0 Then
            '出力出来なかった請求IDがある場合CSV出力
            If OutPutErrSeikyuID() Then
                msgClass.DispMsg("W0102", "請求書出力", strSavePath, "", "", "", "")
                Return 1
            Else
                msgClass.DispMsg("W0103", "請求書出力", strSavePath, "", "", "", "")
                Return 2
            End If
        End If
        ' Reached only when no ID failed.
        msgClass.DispMsg("I0100", "請求書出力", "口座振込請求書(家主)出力", strSavePath, "", "", "")
        '20240315 ADD BEGIN
        'EXCELをプロセス名で確認処理終了
        ExcelProcessKill()

        '20240315 ADD END
        Return 0
    End Function

    ''' <summary>
    ''' Loads and writes each ID in list order while a progress form counts up to the ID total. An
    ''' ID goes to the error list when its query returns no rows, or when its fill fails without a
    ''' message. The whole run stops with False when an SQL builder fails or EXCELOUT returns an
    ''' exception message. An exception thrown inside the loop is shown and logged, after which the
    ''' method still returns True.
    ''' </summary>
    Private Function MakeSeikyu() As Boolean
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cntProcess As Integer
        Dim sbSql As StringBuilder
        Dim frmPbar As New frmProgressBar()

        Try
            'プログレスの最大値設定
            frmPbar.ProcessCount = _arrSeikyuIDList.Count

            'プログレスバーを表示
            frmPbar.Show()
            '処理件数表示
            frmPbar.lblMessage.Text = "処理中・・・"
            frmPbar.lblMessage.Refresh()

            ' Each ArrayList element is converted to Integer here, so every element must hold an
            ' integer-compatible value.
            For Each i As Integer In _arrSeikyuIDList
                cntProcess += 1
                frmPbar.ProgressBar1.Value = cntProcess
                ' GetKBN returns 0 when the ID has no detail row or its query throws, so such IDs
                ' take the second query.
                If GetKBN(i).Equals(200) Then
                    sbSql = CreateSqlGetSeikyuYanushi()
                    If IsNothing(sbSql) Then
                        Return False
                    End If
                    ' Both queries receive the same two parameters from GetOwnerSeikyu, which
                    ' returns Nothing for zero rows or on an error.
                    dtSeikyu = GetOwnerSeikyu(sbSql.ToString, i)
                Else
                    sbSql = CreateSqlGetSeikyuGyosha()
                    If IsNothing(sbSql) Then
                        Return False
                    End If
                    dtSeikyu = GetOwnerSeikyu(sbSql.ToString, i)
                End If
                Dim rtnEXCELOUT As Tuple(Of Boolean, String)
                If IsNothing(dtSeikyu) Then
                    _arrErrSeikyuIDList.Add(i)
                Else
                    ' Item1 is True when the workbook was saved. When it is False, an empty Item2
                    ' means HeaderDataSet or DataSet failed, and a non-empty Item2 is an exception
                    ' message.
                    rtnEXCELOUT = EXCELOUT()
                    If Not rtnEXCELOUT.Item1 Then
                        If rtnEXCELOUT.Item2.Equals(String.Empty) Then
                            _arrErrSeikyuIDList.Add(i)
                        Else
                            MessageBox.Show(rtnEXCELOUT.Item2)
                            Return False
                        End If
                    End If
                    sbSql = Nothing
                End If
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace)
        Finally
            ' The Finally also runs on the early Return False paths, so the progress form is
            ' closed in every case, after staying visible for one more second.
            Thread.Sleep(1000)
            frmPbar.lblMessage.Text = String.Empty
            frmPbar.Close()
        End Try

        frmPbar = Nothing
        Return True
    End Function
    ''' <summary>
    ''' Reads SEIKYU_KBN from the first matching detail row of T_OWNER_SEIKYUM; when no row matches,
    ''' Rows(0) throws and the Catch returns 0.
    ''' </summary>
    Private Function GetKBN(ByVal _id As Integer) As Integer
        Dim msgClass As New CommonMsg
        Dim fmt As New CommonFormat
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim sbSql As New StringBuilder
            Dim prmData As New DataTable
            Dim dtData As New DataTable

            sbSql.Append("SELECT SEIKYU_KBN ")
            sbSql.Append("FROM T_OWNER_SEIKYUM  ")
            sbSql.Append("WHERE OWNER_SEIKYU_ID = @OWNER_SEIKYU_ID ")
            sbSql.Append("AND DFG = 0")

            prmData = CreateParamDataTable()
            AddParamDataTable(prmData, "@OWNER_SEIKYU_ID", SqlDbType.Int, _id)
            dtData = GetDataTable(sbSql.ToString, prmData)
            logger.Info(mdlCommandTextWithParameters)
            Return CInt(dtData.Rows(0).Item("SEIKYU_KBN"))
        Catch ex As Exception
            logger.Error(ex.StackTrace)
            Return 0
        End Try
    End Function
    Private Function GetOwnerSeikyu(ByVal strSQL As String, ByVal seikyuID As Integer) As DataTable
        Dim msgClass As New CommonMsg
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try

            Dim prmData As DataTable = CreateParamDataTable()

            AddParamDataTable(prmData, "@OWNER_SEIKYU_ID", SqlDbType.Int, seikyuID)
            AddParamDataTable(prmData, "@SAKUSEI_MOTO_FUNC", SqlDbType.SmallInt, _sakuseiMotoFunc)


            Dim dtData As DataTable = GetDataTable(strSQL, prmData)
            logger.Info(mdlCommandTextWithParameters)
            If dtData.Rows.Count = 0 Then
                Return Nothing
            End If

            Return dtData
        Catch ex As Exception
            logger.Error(ex.StackTrace)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds the query used when GetKBN returns 200. Because of the INNER JOIN it returns one row
    ''' per detail row of T_OWNER_SEIKYUM, each repeating the invoice columns from T_OWNER_SEIKYU.
    ''' Payee name, honorific and address come from M_OWNER by SEIKYUSAKI_ID. The LEFT JOINs leave
    ''' contract, property, bank and staff columns NULL when no match exists.
    ''' </summary>
    Private Function CreateSqlGetSeikyuYanushi() As StringBuilder
        Dim msgClass As New CommonMsg
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim sbSql As New StringBuilder

            sbSql.Append("SELECT a.OWNER_SEIKYU_ID, b.SEIKYUSAKI_ID")
            ' TRIM followed by REPLACE strips surrounding spaces and any carriage return
            ' (CHAR(13)) from the postal code. The aliases SEIKYUSAKI_MEI and KEISHO match the
            ' other query, so HeaderDataSet reads either result the same way.
            sbSql.Append(", REPLACE(TRIM(c.POST_CD), CHAR(13),'') AS POST_CD, CONCAT(c.ADDR1, c.ADDR2) AS ADDR1_2, TRIM(c.ADDR3) AS ADDR3, TRIM(c.OWNER_MEI) AS SEIKYUSAKI_MEI, c.OWNER_KEISHO AS KEISHO")
            ' Dates come back as text already formatted as yyyy/MM/dd, and the month as yyyy/MM;
            ' DataSet compares the month strings, and EXCELOUT parses SEIKYU_MONTH back with
            ' DateTime.Parse.
            sbSql.Append(", FORMAT(a.SEIKYU_DATE, 'yyyy/MM/dd') AS SEIKYU_DATE")
            sbSql.Append(", FORMAT(a.NYUKIN_YOTEI_DATE, 'yyyy/MM/dd') AS NYUKIN_YOTEI_DATE")
            sbSql.Append(", FORMAT(a.SEIKYU_MONTH, 'yyyy/MM') AS SEIKYU_MONTH")
            sbSql.Append(", f.NYUKIN_ITEM_MEI, b.SEIKYU_GAKU, b.TAX_GAKU, a.SEIKYU_GAKU_TOTAL")
            ' Property name and room number are joined with two spaces; CONCAT treats NULL as
            ' empty, so a missing room leaves the name followed by the spaces.
            sbSql.Append(", CONCAT(g.BUKKEN_MEI, CONCAT('  ', h.ROOM_NO)) AS BUKKEN_MEI")
            sbSql.Append(", CONCAT(i.BANK_MEI, CONCAT('  ', i.BRANCH_MEI)) AS BANK_MEI")
            sbSql.Append(", j.KBN_MEI AS KOUZA_KIND, e.KOUZA_NO, e.KOUZA_MEIGI, e.KOUZA_MEIGI_KANA")
            sbSql.Append(", k.USER_MEI AS SEIKYU_TANTO_MEI")
            sbSql.Append(" FROM T_OWNER_SEIKYU a")
            sbSql.Append(" INNER JOIN T_OWNER_SEIKYUM b ON a.OWNER_SEIKYU_ID = b.OWNER_SEIKYU_ID AND b.DFG = 0")
            sbSql.Append(" LEFT JOIN M_OWNER c ON b.SEIKYUSAKI_ID = c.OWNER_ID")
            sbSql.Append(" LEFT JOIN T_KEIYAKU d ON a.KEIYAKU_ID = d.KEIYAKU_ID AND  a.KY_SEQ = d.KY_SEQ AND d.DFG = 0")
            ' The company filter takes sCompanyInfo.Companyid when the text is built, so the query
            ' selects the contract's NYUKIN_KOUZA1 account for the current company only.
            sbSql.Append(" LEFT JOIN M_COMPANY_KOUZA e ON d.NYUKIN_KOUZA1 = e.KOUZA_SEQ_NO AND e.COMPANY_ID = " & sCompanyInfo.Companyid)
            sbSql.Append(" LEFT JOIN M_NYUKIN_ITEM f ON b.NYUKIN_ITEM = f.NYUKIN_ITEM")
            sbSql.Append(" LEFT JOIN T_BUKKEN g ON d.BUKKEN_ID = g.BUKKEN_ID AND g.DFG = 0")
            sbSql.Append(" LEFT JOIN T_ROOM h ON d.BUKKEN_ID = h.BUKKEN_ID AND d.ROOM_ID = h.ROOM_ID AND h.DFG = 0")
            sbSql.Append(" LEFT JOIN M_BANK i ON e.BANK_CD = i.BANK_CD AND e.BRANCH_CD = i.BRANCH_CD")
            sbSql.Append(" LEFT JOIN M_KBN j ON e.KOUZA_KIND = j.KBN_CD AND j.KBN_KIND = 24")
            sbSql.Append(" LEFT JOIN M_USER k ON d.SEIKYU_TANTO_ID = k.USER_ID")
            sbSql.Append(" WHERE a.OWNER_SEIKYU_ID = @OWNER_SEIKYU_ID")
            sbSql.Append(" AND a.DFG = 0")


            Return sbSql
        Catch ex As Exception
            logger.Error(ex.StackTrace)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Same columns and joins as CreateSqlGetSeikyuYanushi, except that the payee comes from
    ''' M_KANREN_GYS and rows are also filtered on a.SAKUSEI_MOTO_FUNC. It is used for every
    ''' SEIKYU_KBN other than 200, including the 0 that GetKBN returns on failure.
    ''' </summary>
    Private Function CreateSqlGetSeikyuGyosha() As StringBuilder
        Dim msgClass As New CommonMsg
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim sbSql As New StringBuilder

            sbSql.Append("SELECT a.OWNER_SEIKYU_ID, b.SEIKYUSAKI_ID")
            sbSql.Append(", REPLACE(TRIM(c.POST_CD), CHAR(13),'') AS POST_CD, CONCAT(c.ADDR1, c.ADDR2) AS ADDR1_2, TRIM(c.ADDR3) AS ADDR3, TRIM(c.KANREN_GYS_MEI) AS SEIKYUSAKI_MEI, c.KANREN_GYS_KEISHO AS KEISHO")
            sbSql.Append(", FORMAT(a.SEIKYU_DATE, 'yyyy/MM/dd') AS SEIKYU_DATE")
            sbSql.Append(", FORMAT(a.NYUKIN_YOTEI_DATE, 'yyyy/MM/dd') AS NYUKIN_YOTEI_DATE")
            sbSql.Append(", FORMAT(a.SEIKYU_MONTH, 'yyyy/MM') AS SEIKYU_MONTH")
            sbSql.Append(", f.NYUKIN_ITEM_MEI, b.SEIKYU_GAKU, b.TAX_GAKU, a.SEIKYU_GAKU_TOTAL")
            sbSql.Append(", CONCAT(g.BUKKEN_MEI, CONCAT('  ', h.ROOM_NO)) AS BUKKEN_MEI")
            sbSql.Append(", CONCAT(i.BANK_MEI, CONCAT('  ', i.BRANCH_MEI)) AS BANK_MEI")
            sbSql.Append(", j.KBN_MEI AS KOUZA_KIND, e.KOUZA_NO, e.KOUZA_MEIGI, e.KOUZA_MEIGI_KANA")
            sbSql.Append(", k.USER_MEI AS SEIKYU_TANTO_MEI")
            sbSql.Append(" FROM T_OWNER_SEIKYU a")
            sbSql.Append(" INNER JOIN T_OWNER_SEIKYUM b ON a.OWNER_SEIKYU_ID = b.OWNER_SEIKYU_ID AND b.DFG = 0")
            sbSql.Append(" LEFT JOIN M_KANREN_GYS c ON b.SEIKYUSAKI_ID = c.KANREN_GYS_ID")
            sbSql.Append(" LEFT JOIN T_KEIYAKU d ON a.KEIYAKU_ID = d.KEIYAKU_ID AND  a.KY_SEQ = d.KY_SEQ AND d.DFG = 0")
            sbSql.Append(" LEFT JOIN M_COMPANY_KOUZA e ON d.NYUKIN_KOUZA1 = e.KOUZA_SEQ_NO AND e.COMPANY_ID = " & sCompanyInfo.Companyid)
            sbSql.Append(" LEFT JOIN M_NYUKIN_ITEM f ON b.NYUKIN_ITEM = f.NYUKIN_ITEM")
            sbSql.Append(" LEFT JOIN T_BUKKEN g ON d.BUKKEN_ID = g.BUKKEN_ID AND g.DFG = 0")
            sbSql.Append(" LEFT JOIN T_ROOM h ON d.BUKKEN_ID = h.BUKKEN_ID AND d.ROOM_ID = h.ROOM_ID AND h.DFG = 0")
            sbSql.Append(" LEFT JOIN M_BANK i ON e.BANK_CD = i.BANK_CD AND e.BRANCH_CD = i.BRANCH_CD")
            sbSql.Append(" LEFT JOIN M_KBN j ON e.KOUZA_KIND = j.KBN_CD AND j.KBN_KIND = 24")
            sbSql.Append(" LEFT JOIN M_USER k ON d.SEIKYU_TANTO_ID = k.USER_ID")
            sbSql.Append(" WHERE a.OWNER_SEIKYU_ID = @OWNER_SEIKYU_ID")
            sbSql.Append(" AND a.SAKUSEI_MOTO_FUNC = @SAKUSEI_MOTO_FUNC")
            sbSql.Append(" AND a.DFG = 0")

            Return sbSql
        Catch ex As Exception
            logger.Error(ex.StackTrace)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fills one workbook from dtSeikyu and saves a copy to strSavePath. It opens a new Excel
    ''' instance on the .xltx template named after _repName, writes the company and header fields,
    ''' then the detail rows through DataSet. It returns (saved, error message), and the Finally
    ''' closes the workbook unsaved, quits Excel and releases the COM objects on every path,
    ''' including the early returns.
    ''' </summary>
    Public Function EXCELOUT() As Tuple(Of Boolean, String)
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim oeOutPut As New clsExcelOutPut
        Dim oeApp As Microsoft.Office.Interop.Excel.Application = clsExcelOutPut.NewApplication(_ownProcessId)
        Dim oeBook As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim oeSheet As Microsoft.Office.Interop.Excel.Worksheet = Nothing
        Dim fmt As New CommonFormat
        Dim blnExcelEdit As Boolean = False
        Dim hassouyoteibi As String
        Dim rtnErrMsg As String = String.Empty

        Try
            oeApp.DisplayAlerts = False
            oeApp.Visible = False

            ' The sheet is renamed to _repName because DataSet looks it up by that name when
            ' copying it for extra pages.
            oeBook = oeApp.Workbooks.Add(strTMPPath & IO.Path.DirectorySeparatorChar & _repName & ".xltx")
            oeSheet = oeBook.ActiveSheet
            oeSheet.Name = _repName


            '発行日付
            hassouyoteibi = fmt.DateFormat(fmt.CNGLong(DateTime.Now))
            ' The leading apostrophe makes Excel keep the value as text instead of converting it
            ' to a date or number; the page label and several header fields use the same prefix.
            oeOutPut.SetRengeValue(oeSheet, "発行日", "'" & hassouyoteibi)

            ' Pages needed at 11 rows per page, rounded up: for 12 rows, 12/11 = 1.09, times 10 =
            ' 10.9, ceiling 11, divided by 10 = 1.1, ceiling 2 pages; for 11 rows the steps give
            ' 10, then 1.0, so 1 page.
            _cntPageTotal = Integer.Parse(
                        Math.Ceiling(
                            Math.Ceiling(
                                Double.Parse((dtSeikyu.Rows.Count / 11)) * 10
                                ) _
                            / 10
                            ).ToString
                        )
            'ページ数
            _cntPage = 1
            oeOutPut.SetRengeValue(oeSheet, "頁", "'" & _cntPage.ToString() & "/" & _cntPageTotal.ToString)

            '会社名(自社)
            oeOutPut.SetRengeValue(oeSheet, "会社名", sCompanyInfo.Companymei)
            '会社郵便番号
            oeOutPut.SetRengeValue(oeSheet, "会社郵便番号", sCompanyInfo.Postcd)
            '会社住所1_2
            oeOutPut.SetRengeValue(oeSheet, "会社住所1_2", sCompanyInfo.Addr1 & sCompanyInfo.Addr2)
            '会社住所3
            oeOutPut.SetRengeValue(oeSheet, "会社住所3", sCompanyInfo.Addr3)
            '会社電話番号
            oeOutPut.SetRengeValue(oeSheet, "会社電話番号", "TEL：" & sCompanyInfo.Tel)
            '会社fax番号
            oeOutPut.SetRengeValue(oeSheet, "会社FAX", "FAX：" & sCompanyInfo.Fax)

            '支払者登録番号の有無
            If Not String.IsNullOrWhiteSpace(sCompanyInfo.regNumber) Then
                ' Without a registration number the cell is written as an empty string.
                oeOutPut.SetRengeValue(oeSheet, "登録番号", "登録番号：" & sCompanyInfo.regNumber)
            Else
                oeOutPut.SetRengeValue(oeSheet, "登録番号", "")
            End If

            'ヘッダーデータセット
            If Not (HeaderDataSet(oeSheet)) Then
                ' A fill failure returns (False, "") so that MakeSeikyu records the ID and
                ' continues; the Finally below still closes Excel.
                Return Tuple.Create(blnExcelEdit, rtnErrMsg)
            End If

            '明細データセット
            If Not (DataSet(oeBook, oeSheet)) Then
                Return Tuple.Create(blnExcelEdit, rtnErrMsg)
            End If

            ' The file-name values come from the first row, just as HeaderDataSet does.
            Dim drFirst As DataRow = dtSeikyu.Rows.Item(0)

            ' The name pattern is "_(" payee ID ")" payee name "_" formatted month "_" invoice ID;
            ' for payee 15 and invoice 120 it starts "_(15)" and ends "_120". Characters not
            ' allowed in file names are replaced with "_" in the payee name.
            Dim outFilename As String = "_(" & drFirst.Item("SEIKYUSAKI_ID").ToString & ")" & clsExcelOutPut.FileNamePart(drFirst.Item("SEIKYUSAKI_MEI").ToString) &
                                    "_" & fmt.CNGLongYM(DateTime.Parse(drFirst.Item("SEIKYU_MONTH").ToString)).ToString &
                                    "_" & drFirst.Item("OWNER_SEIKYU_ID").ToString

            ' SaveCopyAs writes a copy under the save folder, leaving the open workbook to be
            ' closed unsaved in the Finally.
            Dim outFilePath As String = strSavePath & IO.Path.DirectorySeparatorChar & "口座振込請求書" & outFilename & ".xlsx"
            oeBook.SaveCopyAs(outFilePath)

            blnExcelEdit = True
        Catch ex As Exception
            logger.Error(ex.Message & ex.StackTrace)
            ' The message becomes Item2, which makes MakeSeikyu show it and stop the whole run.
            rtnErrMsg = ex.Message
        Finally
            If Not oeBook Is Nothing Then
                oeBook.Close(SaveChanges:=False)
                oeOutPut.ReleaseCom(oeSheet)
                oeOutPut.ReleaseCom(oeBook)
            End If
            If Not oeApp Is Nothing Then
                oeApp.DisplayAlerts = True
                oeApp.Quit()
            End If
            oeOutPut.ReleaseCom(oeApp)
            '.NET用OLEオートメーションについては、明示的にガベージコレクションを行わないとプロセスの残留に繋がる可能性がある
            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()
        End Try

        Return Tuple.Create(blnExcelEdit, rtnErrMsg)
    End Function

    ''' <summary>
    ''' Writes the payee, address, account and invoice header fields into named ranges, using only
    ''' the first row of dtSeikyu; MakeSeikyu ensures at least one row exists. Any exception makes
    ''' it return False, which EXCELOUT turns into a failed ID with no message.
    ''' </summary>
    Private Function HeaderDataSet(ByVal oeSheet As Microsoft.Office.Interop.Excel.Worksheet) As Boolean
        Dim oeOutPut As New clsExcelOutPut

        Dim drFirst As DataRow = dtSeikyu.Rows.Item(0)

        Try
            '請求担当
            oeOutPut.SetRengeValue(oeSheet, "請求担当", drFirst.Item("SEIKYU_TANTO_MEI"))
            '請求先郵便番号
            oeOutPut.SetRengeValue(oeSheet, "請求先郵便番号", "'" & drFirst.Item("POST_CD").ToString)
            '請求先住所1_2
            oeOutPut.SetRengeValue(oeSheet, "請求先住所1_2", drFirst.Item("ADDR1_2"))
            '請求先住所3
            '番地が数字のみの場合は文字列として出力
            If IsNumeric(drFirst.Item("ADDR3")) Then
                ' A purely numeric value such as 12 gets an apostrophe so that Excel stores it as
                ' text rather than as a number.
                oeOutPut.SetRengeValue(oeSheet, "請求先住所3", "'" & drFirst.Item("ADDR3").ToString)
            Else
                oeOutPut.SetRengeValue(oeSheet, "請求先住所3", drFirst.Item("ADDR3"))
            End If
            '請求先名( & 敬称)
            oeOutPut.SetRengeValue(oeSheet, "請求先名", drFirst.Item("SEIKYUSAKI_MEI") & "  " & drFirst.Item("KEISHO"))
            '件名
            oeOutPut.SetRengeValue(oeSheet, "件名", drFirst.Item("BUKKEN_MEI"))
            '銀行名_支店名
            oeOutPut.SetRengeValue(oeSheet, "銀行名_支店名", drFirst.Item("BANK_MEI"))
            '口座種別
            oeOutPut.SetRengeValue(oeSheet, "口座種別", drFirst.Item("KOUZA_KIND"))
            '口座番号
            If IsNumeric(drFirst.Item("KOUZA_NO")) Then
                ' Numeric account numbers get the apostrophe so that Excel does not convert them
                ' to numbers and drop leading zeros; 0012345 would otherwise show as 12345.
                oeOutPut.SetRengeValue(oeSheet, "口座番号", "'" & drFirst.Item("KOUZA_NO").ToString)
            Else
                oeOutPut.SetRengeValue(oeSheet, "口座番号", drFirst.Item("KOUZA_NO").ToString)
            End If
            '口座名義
            oeOutPut.SetRengeValue(oeSheet, "口座名義", drFirst.Item("KOUZA_MEIGI"))
            '口座名義カナ
            oeOutPut.SetRengeValue(oeSheet, "口座名義カナ", drFirst.Item("KOUZA_MEIGI_KANA"))
            '期限
            oeOutPut.SetRengeValue(oeSheet, "期限", "'" & drFirst.Item("NYUKIN_YOTEI_DATE").ToString)
            '請求番号
            oeOutPut.SetRengeValue(oeSheet, "請求番号", "：" & drFirst.Item("OWNER_SEIKYU_ID").ToString)
            '請求日
            oeOutPut.SetRengeValue(oeSheet, "請求日", "：" & drFirst.Item("SEIKYU_DATE").ToString)
            '合計金額
            oeOutPut.SetRengeValue(oeSheet, "合計金額", Format(drFirst.Item("SEIKYU_GAKU_TOTAL"), "#,0"))

            Return True
        Catch ex As Exception
            Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes detail rows from row 28, 11 per page. When a page is full, it copies the sheet named
    ''' _repName (page 1, with its header fields) after the active sheet, makes the copy active,
    ''' sets its page label, and blanks the copied rows 28 to 38 before writing. Returns False on
    ''' any exception.
    ''' </summary>
    Private Function DataSet(ByVal oeBook As Microsoft.Office.Interop.Excel.Workbook, ByVal oeSheet As Microsoft.Office.Interop.Excel.Worksheet) As Boolean

        Dim oeOutPut As New clsExcelOutPut
        Dim rwData As DataRow
        Dim intSeikyuRowCnt As Integer
        Dim intRowCnt As Integer
        Dim decGakuTotal As Decimal
        Dim pastSEIKYU_MONTH As String = String.Empty
        Dim currentSEIKYU_MONTH As String = String.Empty

        intSeikyuRowCnt = 0
        Try
            '明細
            For i As Integer = 0 To dtSeikyu.Rows.Count - 1

                ' intRowCnt is the sheet row for this record: 28 plus its position on the current
                ' page.
                intRowCnt = csRowStart + intSeikyuRowCnt

                rwData = dtSeikyu.Rows(i)

                '1ページあたりの請求件数を超えた時の処理
                If intSeikyuRowCnt >= csRowMaxLine Then
                    '
                    'シートのコピー
                    '
                    oeSheet = oeBook.Worksheets.Item(_repName)

                    ' Copy with After set to the active sheet places the new sheet behind the
                    ' latest page, and Excel makes the copy active, which the next line relies on.
                    oeSheet.Copy(Type.Missing, oeBook.ActiveSheet)
                    'アクティブシートの設定
                    oeSheet = oeBook.ActiveSheet


                    '2ページ目は頁を2にする
                    _cntPage += 1
                    oeOutPut.SetRengeValue(oeSheet, "頁", "'" & _cntPage.ToString() & "/" & _cntPageTotal.ToString)

                    ' The copy still carries page 1's detail values, so all 11 detail rows are
                    ' blanked first.
                    For j As Integer = 0 To 10
                        '一旦　ページ内の記載内容削除
                        intRowCnt = csRowStart + j
                        '請求年月
                        oeOutPut.SetRengeValue(oeSheet, csSeikyuMonth & intRowCnt, "")

                        '項目
                        oeOutPut.SetRengeValue(oeSheet, csItem & intRowCnt, "")
                        '請求額
                        oeOutPut.SetRengeValue(oeSheet, csSiekyuGaku & intRowCnt, "")
                        '消費税計
                        oeOutPut.SetRengeValue(oeSheet, csZeiGaku & intRowCnt, "")
                        '合計
                        oeOutPut.SetRengeValue(oeSheet, csTotalGaku & intRowCnt, "")

                        '備考
                        oeOutPut.SetRengeValue(oeSheet, csBiko & intRowCnt, "")
                    Next
                    intSeikyuRowCnt = 0
                    intRowCnt = csRowStart + intSeikyuRowCnt

                    '前項目クリア
                    pastSEIKYU_MONTH = String.Empty
                    ' Clearing both month variables makes the first row of the new page print its
                    ' month again.
                    currentSEIKYU_MONTH = String.Empty
                End If
                ' pastSEIKYU_MONTH is set only from the first row of each page and is not updated
                ' afterwards, so every later row is compared with that first month; with months A,
                ' A, B, B on one page, the column shows A, blank, B, B.
                If String.IsNullOrEmpty(pastSEIKYU_MONTH) Then
                    pastSEIKYU_MONTH = rwData.Item("SEIKYU_MONTH").ToString
                Else
                    currentSEIKYU_MONTH = rwData.Item("SEIKYU_MONTH").ToString
                End If


                '請求年月
                If pastSEIKYU_MONTH.Equals(currentSEIKYU_MONTH) Then
                    oeOutPut.SetRengeValue(oeSheet, csSeikyuMonth & intRowCnt, "")
                Else
                    oeOutPut.SetRengeValue(oeSheet, csSeikyuMonth & intRowCnt, rwData.Item("SEIKYU_MONTH").ToString())

                End If

                '項目
                oeOutPut.SetRengeValue(oeSheet, csItem & intRowCnt, rwData.Item("NYUKIN_ITEM_MEI"))

                ' The row total is recomputed from the row's amount and tax instead of being read
                ' from SEIKYU_GAKU_TOTAL. A non-numeric value prints "-" and adds 0; for an amount
                ' of 10000 and tax of 1000, the total cell shows 11,000.
                decGakuTotal = 0D
                '請求額
                If IsNumeric(rwData.Item("SEIKYU_GAKU")) Then
                    oeOutPut.SetRengeValue(oeSheet, csSiekyuGaku & intRowCnt, Format(rwData.Item("SEIKYU_GAKU"), "#,0"))
                    decGakuTotal = Decimal.Parse(rwData.Item("SEIKYU_GAKU").ToString())
                Else
                    oeOutPut.SetRengeValue(oeSheet, csSiekyuGaku & intRowCnt, "-")
                End If
                '消費税計
                If IsNumeric(rwData.Item("TAX_GAKU")) Then
                    oeOutPut.SetRengeValue(oeSheet, csZeiGaku & intRowCnt, Format(rwData.Item("TAX_GAKU"), "#,0"))
                    decGakuTotal = Decimal.Add(decGakuTotal, Decimal.Parse(rwData.Item("TAX_GAKU").ToString()))
                Else
                    oeOutPut.SetRengeValue(oeSheet, csZeiGaku & intRowCnt, "-")
                End If
                '合計
                oeOutPut.SetRengeValue(oeSheet, csTotalGaku & intRowCnt, Format(decGakuTotal, "#,0"))

                '備考
                oeOutPut.SetRengeValue(oeSheet, csBiko & intRowCnt, "")

                ' Counts rows on the current page; the page-break check above fires once this
                ' reaches 11.
                intSeikyuRowCnt += 1

            Next

            Return True

        Catch ex As Exception
            Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes each failed ID on its own CRLF-terminated line to a new .csv file in strSavePath,
    ''' named with a timestamp; IDs 5 and 9 give the lines "5" and "9". Returns False when building
    ''' the path or writing fails, which makes OutPut return 2 instead of 1.
    ''' </summary>
    Private Function OutPutErrSeikyuID() As Boolean
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim oeCommon As New Common
        Dim msgClass As New CommonMsg
        Dim sb As New StringBuilder
        Try

            '出力時刻
            Dim msgDt As DateTime = DateTime.Now
            '■ファイル名_________________________________
            Dim outFilename As String = "未作成家主請求ID_" & msgDt.ToString("yyyyMMddHHmmss") & ".csv"
            Dim outFilepath As String = strSavePath & IO.Path.DirectorySeparatorChar & outFilename

            For Each ID As Integer In _arrErrSeikyuIDList
                sb.Append(ID.ToString & vbCrLf)
            Next

            ' The False argument overwrites any file with the same name; the yyyyMMddHHmmss stamp
            ' makes names differ from one second to the next.
            Dim objWriter As New StreamWriter(outFilepath, False, Encoding.GetEncoding(932))
            objWriter.Write(sb.ToString)
            objWriter.Dispose()
        Catch ex As Exception
            logger.Error(ex.StackTrace)
            Return False
        End Try

        Return True

    End Function
    '20240315 ADD BEGIN
    'エクセルプロセスkill
    Private Sub ExcelProcessKill()

        ' Kills each EXCEL process now running whose Id is absent from the snapshot taken in
        ' OutPut and present in _ownProcessId, so EXCEL processes that existed before output are
        ' not killed. OutPut must set _beforeProcess before this runs. Any exception, including
        ' GetProcessById on a process that has already exited, is logged and ends the scan.
        Try
            Dim _afterProcess As Process() = Process.GetProcessesByName("EXCEL")
            Dim aryStartId As New ArrayList
            Dim _start As Process

            For Each _start In _beforeProcess
                ' Ids are stored as Integer so that Contains matches the Integer Process.Id values
                ' checked below.
                aryStartId.Add(Integer.Parse(CStr(_start.Id)))
            Next

            For Each _kill As Process In _afterProcess
                If Not aryStartId.Contains(_kill.Id) AndAlso _ownProcessId.Contains(_kill.Id) Then

                    ' The process is looked up again by its Id immediately before Kill.
                    _kill = Process.GetProcessById(_kill.Id)

                    If Not _kill Is Nothing Then
                        _kill.Kill()
                    End If
                End If
            Next
        Catch ex As Exception
            Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            logger.Error(ex.StackTrace)
        End Try
    End Sub
    '20240315 ADD END

End Class
