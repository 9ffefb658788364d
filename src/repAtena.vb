' Produces mailing-label workbooks in Excel for a list of contractor or owner IDs. OutPut checks
' the template and save folders, then MakeAtena fetches one address row per ID into the shared
' dtAtena and passes it to EXCELOUT, which writes it into a numbered label slot through
' AtenaDataSet. The first fetched row creates the output workbook from the template, and each time
' the slot number wraps back to 1 a new sheet is copied into that same file. IDs whose row cannot
' be read or written are collected and later written to a CSV, and Excel processes started during
' the run are killed at the end.
Imports REMS.Constant
Imports Microsoft.Office.Interop
Imports log4net
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports System.Windows.Forms
Imports System.Runtime.InteropServices

Public Class repAtena

#Region "クラス変数"
    Private strTMPPath As String = "" 'テンプレートPath
    Private strSavePath As String = ""
    '出力対象リスト
    Private _beforeProcess() As Process
    ''' <summary>
    ''' Process IDs of the Excel instances this object starts; EXCELOUT passes it to
    ''' clsExcelOutPut.NewApplication, and ExcelProcessKill kills only processes listed here.
    ''' </summary>
    Private _ownProcessId As New ArrayList
    ''' <summary>
    ''' Base name of the template, output file and sheets: the report name with _outputType
    ''' appended, so report name R, size A4 and number 12 give R_A4_12.
    ''' </summary>
    Private _repName As String = ""
    Private _arrTaishoIDList As New ArrayList
    ''' <summary>
    ''' MakeAtena treats 1 as contractor and any other value as owner.
    ''' </summary>
    Private _kbn As Integer = 0   '1:契約者、2:家主
    ''' <summary>
    ''' Result row for the current ID, filled by MakeAtena and read by EXCELOUT and AtenaDataSet;
    ''' only row 0 is ever used.
    ''' </summary>
    Private dtAtena As DataTable
    Private _arrErrTaishoIDList As New ArrayList
    Private _outputType As String = ""

    Private _size As String = ""
    ''' <summary>
    ''' Labels per sheet; MakeAtena wraps the slot number back to 1 after this value.
    ''' </summary>
    Private _number As Integer = 0
    Private _frmAtena As frmAtena

    ''' <summary>
    ''' Number of the current sheet, appended to _repName to form its name.
    ''' </summary>
    Private intSheet As Integer = 1

    ''' <summary>
    ''' Set to 契約者 or 家主 in MakeAtena and used in the output file name.
    ''' </summary>
    Private _kbn_mei As String = ""
    Private _sheetName As String = ""
    ''' <summary>
    ''' Taken once at construction, so every EXCELOUT call in a run builds the same file name and
    ''' reopens the workbook saved by the first call.
    ''' </summary>
    Private dt As DateTime = DateTime.Now
    ''' <summary>
    ''' True until MakeAtena has processed its first fetched row; it selects the template branch in
    ''' EXCELOUT.
    ''' </summary>
    Private blnFirst As Boolean = True
#End Region

    ''' <summary>
    ''' クラス初期化
    ''' </summary>
    ''' <param name="repName">単票ORレポート区分</param>
    ''' <param name="arrTaishoIDList">出力対象リスト</param>
    ''' <param name="kbn">対象区分</param>
    Sub New(ByVal frm As frmAtena, ByVal repName As String, ByVal arrTaishoIDList As ArrayList, ByVal kbn As Integer, ByVal size As String, ByVal number As String)
        _outputType = "_" & size & "_" & number
        _repName = repName & _outputType
        _arrTaishoIDList = arrTaishoIDList
        _kbn = kbn
        _frmAtena = frm
        _size = size
        ' CInt throws on a non-numeric number, after _outputType and _repName have already been
        ' set.
        _number = CInt(number)
    End Sub

#Region "宛名作成"
    ''' <summary>
    ''' 宛名出力処理
    ''' </summary>
    ''' <returns></returns>
    Public Function OutPut() As Integer
        'Logger
        Dim objLogger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        'Message
        Dim objCmnMsg As New CommonMsg
        Dim strArg As String = String.Empty
        Dim objExcel As New clsExcelOutPut

        ' Return codes: 0 success, 1 finished with a warning (failed IDs written to CSV, or
        ' operation log not recorded), 2 failed IDs exist but could not be written, 9 setup or
        ' label generation failed or an exception occurred. The Excel snapshot is taken before any
        ' instance is started so ExcelProcessKill can tell existing processes from new ones.
        Try
            'Excelプロセス取得処理を実行する
            _beforeProcess = Process.GetProcessesByName("EXCEL")

            'EXCELテンプレートPATH取得
            If Not objExcel.GetExcelTmpPath(strTMPPath) Then
                Return 9
            End If

            If Not Directory.Exists(strTMPPath) Then
                strArg = _repName & "テンプレート保存先"
                objCmnMsg.DispMsg("E0123", "宛名出力", strArg, strTMPPath)
                objLogger.Error(objCmnMsg.GetMsg("E0123", strArg, strTMPPath))
                Return 9
            End If

            If Not objExcel.GetExcelSaveAtenaPath(strSavePath) Then
                Return 9
            End If

            '保存先フォルダ存在しな場合、作成する。
            If Not Directory.Exists(strSavePath) Then
                Directory.CreateDirectory(strSavePath)
            End If

            '宛名出力処理を行う
            If Not MakeAtena() Then
                objCmnMsg.DispMsg("E0028", "宛名出力", "宛名印刷出力", "")
                Return 9
            End If

            ' Failed IDs mean partial output; the operation log is written only when no ID failed.
            If _arrErrTaishoIDList.Count > 0 Then
                'データ作成失敗（対象ID）をCSVファイルに出力
                If OutPutErrSeikyuID() Then
                    '対象ID出力CSVを出力
                    objCmnMsg.DispMsg("W0102", "宛名出力", strSavePath)
                    Return 1
                Else
                    '失敗した（対象ID）が存在し、対象ID出力が出来ない場合、処理を終了する。
                    objCmnMsg.DispMsg("W0103", "宛名出力", strSavePath)
                    Return 2
                End If
            Else
                '操作ログ出力
                If Not CommonMdl.FuncOperationLog(CommonMdl.CreateOperationLog(0, "宛名出力", "宛名出力先：(" & strSavePath & ")")) Then
                    objLogger.Error(objCmnMsg.GetMsg("E0001", "操作ログ"))
                    objCmnMsg.DispMsg("W0100", "宛名出力", _repName & "出力", "操作ログ出力")
                    Return 1
                End If
            End If

            '出力成功
            objCmnMsg.DispMsg("I0100", "宛名出力", "宛名印刷出力", strSavePath)
            Return 0

        Catch ex As Exception
            ' The Finally runs ExcelProcessKill on every path, including the early Return 9 exits
            ' above.
            objLogger.Error(ex.StackTrace)
            'エラー
            Return 9
        Finally
            'EXCELプロセスのキル処理を実行する
            ExcelProcessKill()
        End Try


    End Function

    ''' <summary>
    ''' 宛名出力処理
    ''' </summary>
    ''' <returns>True : 正常、False : 異常</returns>
    Private Function MakeAtena() As Boolean
        'Logger
        Dim objLog As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim intCnt As Integer
        Dim frm As New frmProgressBar

        Try
            'プログレス初期化
            frm.ProcessCount = _arrTaishoIDList.Count
            frm.Show()
            frm.lblMessage.Text = "処理中・・・"
            frm.lblMessage.Refresh()
            Dim sb As Text.StringBuilder
            ' Starting slot on the first sheet comes from the form; a non-integer value throws,
            ' lands in the Catch, and the method returns False.
            Dim Atena_startno As Integer = CType(_frmAtena.txtOUTPUT_START.Text, Integer)
            '宛名出力対象をループで処理
            '指示区分にて処理判別
            For Each _id As Integer In _arrTaishoIDList
                intCnt = intCnt + 1
                'ProgressBar制御
                frm.ProgressBar1.Value = intCnt
                ' The query text is rebuilt for every ID, and the kind of record is fixed by _kbn
                ' for the whole run.
                If _kbn = 1 Then
                    _kbn_mei = "契約者"
                    'SQL取得
                    sb = CreateSqlGetKYS()
                    'SQL取得エラー
                    If IsNothing(sb) Then
                        '出力失敗
                        Return False
                    End If
                    dtAtena = GetKYS(sb.ToString, _id)
                Else
                    _kbn_mei = "家主"
                    'SQL取得
                    sb = CreateSqlGetYanushi()
                    'SQL取得エラー
                    If IsNothing(sb) Then
                        '出力失敗
                        Return False
                    End If
                    dtAtena = GetOwner(sb.ToString, _id)
                End If

                'SELECT結果が異常場合、出力失敗のデータを存在し、 以降の処理をスキップする。
                If IsNothing(dtAtena) Then
                    'データ作成失敗リストとして保存
                    _arrErrTaishoIDList.Add(_id)
                Else
                    ' Wrap example: with _number = 10 and a start of 9, IDs go to slots 9 and 10;
                    ' the next value 11 equals _number + 1, resets to 1, and EXCELOUT adds a new
                    ' sheet for that ID.
                    If Atena_startno = _number + 1 Then
                        Atena_startno = 1
                    End If
                    Dim result = EXCELOUT(Atena_startno)
                    If Not result.Item1 Then
                        ' An empty message means AtenaDataSet failed, so only this ID is recorded;
                        ' a message means Excel threw, and the whole run stops with False.
                        If result.Item2.Equals(String.Empty) Then
                            _arrErrTaishoIDList.Add(_id)
                        Else
                            MessageBox.Show(result.Item2)
                            Return False
                        End If
                    End If
                    sb = Nothing
                    Atena_startno += 1
                    ' From here on EXCELOUT reopens the saved file instead of the template.
                    blnFirst = False
                End If
            Next

            '常にTrueとする。
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            objLog.Error(ex.StackTrace)
        Finally
            ' The one-second pause and close run on every exit, including the early Return False
            ' paths.
            System.Threading.Thread.Sleep(1000)
            frm.lblMessage.Text = String.Empty
            frm.Close()
        End Try

        ' Reached only after the Catch, because the Try always returns.
        frm = Nothing
        '出力失敗
        Return False

    End Function

    ''' <summary>
    ''' SQL作成[契約者の宛名情報取得]
    ''' </summary>
    ''' <returns>SQL</returns>
    Private Function CreateSqlGetKYS() As StringBuilder

        'Message
        Dim objCmnMsg As New CommonMsg
        'Logger
        Dim objLog As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try

            Dim sb As New Text.StringBuilder

            ' The aliases must match the column names AtenaDataSet reads, and CR+LF pairs are
            ' removed so stored line breaks do not reach the label cells.
            sb.Append("SELECT KYS_ID AS TAISHO_ID, REPLACE(TRIM(POST_CD), CHAR(13) + CHAR(10),'') AS POST_CD, ")
            sb.Append("REPLACE(CONCAT(ADDR1, ADDR2), NCHAR(13) + NCHAR(10),'') AS ADDR1_2, REPLACE(TRIM(ADDR3), NCHAR(13) + NCHAR(10),'') AS ADDR3, ")
            sb.Append("REPLACE(TRIM(KYS_MEI), NCHAR(13) + NCHAR(10),'') AS TAISHO_MEI, KYS_KEISHO AS KEISHO ")
            sb.Append("FROM M_KYS ")
            ' @KYS_ID is bound in GetKYS, so the same text serves every ID.
            sb.Append("WHERE KYS_ID = @KYS_ID ")
            sb.Append("AND DFG = " & 0)
            Return sb
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            objLog.Error(ex.StackTrace)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' 宛名用情報（契約者）を取得する
    ''' </summary>
    ''' <param name="strSQL">SQL</param>
    ''' <returns>取得データ</returns>
    Private Function GetKYS(ByVal strSQL As String, ByVal TaishoID As Integer) As DataTable

        Dim dt As DataTable
        'Message
        Dim objCmnMsg As New CommonMsg
        'Logger
        Dim objLog As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try
            'parameter参数设定
            Dim dtParam As DataTable = CommonMdl.CreateParamDataTable
            CommonMdl.AddParamDataTable(dtParam, "@KYS_ID", SqlDbType.Int, TaishoID)
            dt = CommonMdl.GetDataTable(strSQL, dtParam)
            ' Logs the executed command text with its parameter values.
            objLog.Info(CommonMdl.mdlCommandTextWithParameters)
            '未取得
            If dt.Rows.Count = 0 Then
                ' Zero rows and an exception both return Nothing, which MakeAtena records as a
                ' failed ID.
                Return Nothing
            End If
            Return dt

        Catch ex As Exception
            objLog.Error(ex.StackTrace)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' SQL作成[家主の宛名情報取得]
    ''' </summary>
    ''' <returns>SQL</returns>
    Private Function CreateSqlGetYanushi() As StringBuilder

        'Message
        Dim objCmnMsg As New CommonMsg
        'Logger
        Dim objLog As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try

            Dim sb As New Text.StringBuilder

            ' Uses the same aliases as the contractor query, so AtenaDataSet handles both kinds of
            ' record unchanged.
            sb.Append("SELECT OWNER_ID AS TAISHO_ID, REPLACE(TRIM(POST_CD), CHAR(13) + CHAR(10),'') AS POST_CD, ")
            sb.Append("REPLACE(CONCAT(ADDR1, ADDR2), NCHAR(13) + NCHAR(10),'') AS ADDR1_2, REPLACE(TRIM(ADDR3), NCHAR(13) + NCHAR(10),'') AS ADDR3, ")
            sb.Append("REPLACE(TRIM(OWNER_MEI), NCHAR(13) + NCHAR(10),'') AS TAISHO_MEI, OWNER_KEISHO AS KEISHO ")
            sb.Append("FROM M_OWNER ")
            ' @OWNER_ID is bound in GetOwner.
            sb.Append("WHERE OWNER_ID = @OWNER_ID ")
            sb.Append("AND DFG = " & 0)
            Return sb
        Catch ex As Exception
            objLog.Error(ex.StackTrace)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' 宛名用情報（家主）を取得する
    ''' </summary>
    ''' <param name="strSQL">SQL</param>
    ''' <returns>取得データ</returns>
    Private Function GetOwner(ByVal strSQL As String, ByVal TaishoID As Integer) As DataTable

        Dim dt As DataTable
        'Message
        Dim objCmnMsg As New CommonMsg
        'Logger
        Dim objLog As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try
            'parameter参数设定
            Dim dtParam As DataTable = CommonMdl.CreateParamDataTable
            CommonMdl.AddParamDataTable(dtParam, "@OWNER_ID", SqlDbType.Int, TaishoID)
            dt = CommonMdl.GetDataTable(strSQL, dtParam)
            objLog.Info(CommonMdl.mdlCommandTextWithParameters)
            '未取得
            If dt.Rows.Count = 0 Then
                ' As with GetKYS, no row or an error yields Nothing and the ID is recorded as
                ' failed.
                Return Nothing
            End If
            Return dt

        Catch ex As Exception
            objLog.Error(ex.StackTrace)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Writes dtAtena into slot intCnt of the output workbook, starting a fresh Excel instance on
    ''' each call. Returns (True, empty) on success, (False, empty) when AtenaDataSet fails and
    ''' (False, exception message) when Excel throws; MakeAtena treats only the last as fatal to the
    ''' run.
    ''' </summary>
    Public Function EXCELOUT(intCnt As Integer) As Tuple(Of Boolean, String)

        Dim objLog As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim objExcel As New clsExcelOutPut

        Dim oeApp As Excel.Application = clsExcelOutPut.NewApplication(_ownProcessId)
        Dim oeBook As Excel.Workbook = Nothing
        Dim oeSheet As Excel.Worksheet = Nothing
        Dim objFormat As New CommonFormat
        Dim blnReturn As Boolean = False
        Dim strExceptionMsg As String = String.Empty

        Try
            oeApp.DisplayAlerts = False
            oeApp.Visible = False

            ' First row: the workbook is built from the .xltx template in strTMPPath rather than
            ' from the save folder.
            If blnFirst Then
                oeBook = oeApp.Workbooks.Add(strTMPPath & IO.Path.DirectorySeparatorChar & _repName & ".xltx")
                oeSheet = oeBook.ActiveSheet
                oeSheet.Cells.WrapText = False
                ' Cell values from the template are cleared before the first label is written.
                oeSheet.Cells.ClearContents()
                _sheetName = _repName & "_" & intSheet
                'シート名を変更する
                oeSheet.Name = _sheetName
                '宛名出力処理を行う
                If Not AtenaDataSet(oeSheet, intCnt) Then
                    Return Tuple.Create(blnReturn, strExceptionMsg)
                End If
                Dim row As DataRow = dtAtena.Rows(0)
                Dim saveFilePath As String = strSavePath & IO.Path.DirectorySeparatorChar & _repName & "_" & _kbn_mei & "_" & dt.ToString("yyyyMMddHHmmss") & ".xlsx"
                ' SaveCopyAs creates the output file, while the in-memory book is later closed
                ' without saving in the Finally.
                oeBook.SaveCopyAs(saveFilePath)
            ElseIf intCnt = 1 Then
                intSheet += 1
                oeBook = oeApp.Workbooks.Open(strSavePath & IO.Path.DirectorySeparatorChar & _repName & "_" & _kbn_mei & "_" & dt.ToString("yyyyMMddHHmmss") & ".xlsx")
                oeSheet = oeBook.ActiveSheet
                ' Copy puts the duplicate after the current sheet and makes it active, so the next
                ' line picks up the copy; its contents are then cleared before filling.
                oeSheet.Copy(After:=oeBook.Worksheets(_sheetName))
                oeSheet = oeBook.ActiveSheet
                _sheetName = _repName & "_" & intSheet
                'シート名を変更する
                oeSheet.Name = _sheetName
                oeSheet.Cells.WrapText = False
                oeSheet.Cells.ClearContents()

                '宛名出力処理を行う
                If Not AtenaDataSet(oeSheet, intCnt) Then
                    Return Tuple.Create(blnReturn, strExceptionMsg)
                End If
                oeBook.Save()
            Else
                ' Neither first row nor slot 1: the label goes onto the sheet used by the previous
                ' call.
                oeBook = oeApp.Workbooks.Open(strSavePath & IO.Path.DirectorySeparatorChar & _repName & "_" & _kbn_mei & "_" & dt.ToString("yyyyMMddHHmmss") & ".xlsx")
                oeSheet = oeBook.Sheets(_sheetName)
                oeSheet.Cells.WrapText = False

                If Not AtenaDataSet(oeSheet, intCnt) Then
                    Return Tuple.Create(blnReturn, strExceptionMsg)
                End If

                oeBook.Save()

            End If
            blnReturn = True
            Return Tuple.Create(blnReturn, strExceptionMsg)
        Catch ex As Exception
            objLog.Error(ex.Message & ex.StackTrace)
            strExceptionMsg = ex.Message
            Return Tuple.Create(blnReturn, strExceptionMsg)
        Finally
            ' Changes were already saved, so Close(False) discards nothing.
            If oeBook IsNot Nothing Then
                '作成したブックを閉じる
                oeBook.Close(False)
                objExcel.ReleaseCom(oeSheet)
                objExcel.ReleaseCom(oeBook)
            End If

            If oeApp IsNot Nothing Then
                '上記のブック以外も作成している可能性があるため、Excel上のブックをすべて閉じる
                '(自身が立ち上げたプロセスに影響がないようにする目的)
                oeApp.DisplayAlerts = True
                oeApp.Quit()
            End If
            objExcel.ReleaseCom(oeApp)
            ' Forces collection so the released COM wrappers are finalized and the Excel instance
            ' can exit.
            System.GC.Collect()
            GC.WaitForPendingFinalizers()

        End Try

    End Function


    ''' <summary>
    ''' 宛名印刷用データセット
    ''' </summary>
    ''' <param name="oeSheet">宛名データシート</param>
    ''' <returns></returns>
    Private Function AtenaDataSet(oeSheet As Microsoft.Office.Interop.Excel.Worksheet, intCnt As Integer) As Boolean
        ' Cell names are a label plus the slot number; for slot 3 it targets 郵便番号3, 住所1_2_3,
        ' 住所3_3, 対象名3 and 表示文言3.
        Dim objExcel As New clsExcelOutPut
        Dim Row As DataRow = dtAtena.Rows(0)

        ' The postal code gets a leading apostrophe so Excel stores it as text.
        Try
            '郵便番号
            objExcel.SetRengeValue(oeSheet, "郵便番号" & intCnt, "'" & Row("POST_CD").ToString)
            '住所１_2
            objExcel.SetRengeValue(oeSheet, "住所1_2_" & intCnt, Row("ADDR1_2"))
            '住所3
            If IsNumeric(Row("ADDR3")) Then
                ' A numeric ADDR3 such as 101 is also prefixed so Excel keeps it as text instead
                ' of a number.
                objExcel.SetRengeValue(oeSheet, "住所3_" & intCnt, "'" & Row("ADDR3").ToString)
            Else
                objExcel.SetRengeValue(oeSheet, "住所3_" & intCnt, Row("ADDR3"))
            End If
            '契約者・オーナー名、敬称
            objExcel.SetRengeValue(oeSheet, "対象名" & intCnt, Row("TAISHO_MEI") & "  " & Row("KEISHO"))
            '表示文言
            objExcel.SetRengeValue(oeSheet, "表示文言" & intCnt, _frmAtena.txtMONGON.Text)
            ' The same message text from the form is written into every slot.
            Return True

        Catch ex As Exception
            Dim objLog As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
            objLog.Error(ex.StackTrace)
            Return False
        End Try


    End Function

    ''' <summary>
    ''' データ作成失敗（未作成対象ID）をCSVファイルに出力を行う
    ''' </summary>
    ''' <returns>True : 正常、False : 異常</returns>
    Private Function OutPutErrSeikyuID() As Boolean
        'Logger
        Dim objLog As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Dim objCmn As New Common
        Dim objCmnMsg As New CommonMsg
        Dim sbData As New System.Text.StringBuilder
        Try
            Dim OutputDate As Date = DateTime.Now
            ' The timestamp is taken when the CSV is written, not the one used for the workbook
            ' name.
            Dim filename As String = "未作成対象ID_" & OutputDate.ToString("yyyyMMddHHmmss") & ".csv"
            Dim strFullPath As String = strSavePath & IO.Path.DirectorySeparatorChar & filename

            '未作成対象ID出力データ生成
            For Each id As Integer In _arrErrTaishoIDList
                ' One ID per line, no header.
                sbData.Append(id.ToString() & vbCrLf)
            Next

            'ファイル出力(Shift JIS)
            Dim strBody As String = sbData.ToString()
            ' Code page 932 is Shift JIS; False overwrites any file of the same name.
            Dim objFs As New System.IO.StreamWriter(strFullPath, False,
                    System.Text.Encoding.GetEncoding(932))
            objFs.Write(strBody)
            objFs.Dispose()

        Catch ex As Exception
            objLog.Error(ex.StackTrace)
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Kills Excel processes that appeared after the snapshot in OutPut and are in _ownProcessId,
    ''' leaving instances that were already running.
    ''' </summary>
    Private Sub ExcelProcessKill()
        Try

            'Excelプロセス取得処理を実行する
            Dim afterProcess() As Process = Process.GetProcessesByName("EXCEL")

            Dim beforeProcessList As New ArrayList

            '処理前のEXCELのプロセスをListに追加する処理
            For Each beforeProcess In _beforeProcess
                ' Collects the IDs from the snapshot for the Contains check below.
                beforeProcessList.Add(Integer.Parse(beforeProcess.Id))
            Next

            '処理後のプロセスLOOPﾁｪｯｸ処理を開始する
            For Each proc As Process In afterProcess
                ' Only processes that EXCELOUT started after the snapshot in OutPut are killed.
                If Not beforeProcessList.Contains(proc.Id) AndAlso _ownProcessId.Contains(proc.Id) Then
                    '存在しない場合、プロセスを削除する処理
                    proc = Diagnostics.Process.GetProcessById(proc.Id)
                    ' GetProcessById throws if the process has already exited; the Catch then logs
                    ' it and the remaining processes are not checked.
                    If Not proc Is Nothing Then
                        proc.Kill()
                    End If

                End If
            Next

        Catch ex As Exception
            'Logger
            Dim objLog As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
            objLog.Error(ex.StackTrace)

        End Try

    End Sub

#End Region


End Class
