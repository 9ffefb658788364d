' Builds contract renewal notices as Excel workbooks, saving one .xlsx per contract ID given to
' the constructor, and lists in a CSV the contracts it could not build. OutPut checks the template
' and save folders, then MakeKeiyakuKoshin opens a progress dialog. The dialog's background work,
' ProgressDialog_DoWork, runs one parameterized query per ID, keeps the rows in the shared
' dtKeiyaku field and calls EXCELOUT, which fills and saves a copy of the template. EXCELOUT reads
' dtKeiyaku through HeaderDataSet, FooterDataSet and DataSet, so a contract's rows must be stored
' there before its workbook is built. Failed IDs collect in _arrErrKeiyakuIDList for
' OutPutErrKeiyakuID, and ExcelProcessKill ends Excel processes started during the run once OutPut
' finishes.
Imports System.ComponentModel
Imports System.IO
Imports log4net

Public Class repKeiyakuKoshin

#Region "定数宣言"
    ''' <summary>
    ''' Column letters of the template sheet, kept as named constants.
    ''' </summary>
    Private Const csKys As String = "B"
    Private Const csNyukinItem As String = "C"
    Private Const csKijitsu As String = "D"
    Private Const csBukkenMei As String = "G"
    Private Const csSeikyuuGaku As String = "H"
    Private Const csKouza As String = "I"
    Private Const csKouzaNo As String = "L"
    Private Const csKikanTo As String = "M"
    Private Const csKouzaMeigi As String = "O"
    Private Const csCompanyMei As String = "P"
    Private Const csCompany As String = "Q"
    Private Const csSeikyuGaku As String = "U"
    Private Const csTEL As String = "V"
    Private Const csTaxGaku As String = "Y"
    Private Const csPage As String = "Z"
    Private Const csDate As String = "AA"

#End Region

#Region "ローカル変数"
    ''' <summary>
    ''' Template folder and output folder, both filled by OutPut through clsExcelOutPut before the
    ''' progress dialog starts; EXCELOUT and OutPutErrKeiyakuID read them afterwards, so they stay
    ''' empty if those methods run without OutPut.
    ''' </summary>
    Private strTMPPath As String = ""
    Private strSavePath As String = ""
    ''' <summary>
    ''' Snapshot of EXCEL processes taken before any Excel instance is created here;
    ''' ExcelProcessKill ends only EXCEL processes created by EXCELOUT that are not in this list.
    ''' </summary>
    Private _beforeProcess As Process()
    ''' <summary>
    ''' Passed to clsExcelOutPut.NewApplication each time EXCELOUT starts Excel; ExcelProcessKill
    ''' ends a process only when its ID is in this list and was not in the snapshot.
    ''' </summary>
    Private _excelProcessIds As New List(Of Integer)
    Private _repName As String = ""
    ''' <summary>
    ''' Template rows where the lists start before DataSet deletes its spare rows; DataSet resets
    ''' all four on every call because one instance builds a workbook for each contract in turn.
    ''' </summary>
    Private _RowStart As Integer = 23
    Private _RowStartNext As Integer = 23
    Private _RowStartKoshinji As Integer = 31
    Private _RowStartKoshintsuki As Integer = 37
    Private Const _COLNAME_KEIYAKU_ID As String = "契約ID"
    ''' <summary>
    ''' IDs to build; the worker loop enumerates them as Integer, so every element has to convert to
    ''' Integer.
    ''' </summary>
    Private _arrKeiyakuIDList As New ArrayList
    ''' <summary>
    ''' Rows of the contract being built, replaced on each loop pass in ProgressDialog_DoWork and
    ''' read by EXCELOUT and the three fill methods.
    ''' </summary>
    Private dtKeiyaku As DataTable
    ''' <summary>
    ''' IDs whose notice was not built, either because the query returned nothing or because
    ''' EXCELOUT failed; written to CSV by OutPutErrKeiyakuID.
    ''' </summary>
    Private _arrErrKeiyakuIDList As New ArrayList
    ''' <summary>
    ''' Sum of billing and tax for the current-term class 2 and class 3 items, rebuilt from zero in
    ''' each DataSet call.
    ''' </summary>
    Private _allTotalGaku As Decimal = 0

#End Region

    ''' <summary>
    ''' Keeps the caller's list object itself, so the IDs are read when OutPut runs, not when the
    ''' instance is made.
    ''' </summary>
    Public Sub New(ByVal arrTaishoIDList As ArrayList)
        _arrKeiyakuIDList = arrTaishoIDList
    End Sub

    ''' <summary>
    ''' Returns a MsgTypeEnum value: Normal when no contract was listed as failed and the operation
    ''' log was written, Cancel when the user stopped the dialog, Warning when some notices or the
    ''' operation log failed but the rest was saved, Error when the CSV of failed IDs could not be
    ''' written, and ErrorEx for setup failures and exceptions.
    ''' </summary>
    Public Function OutPut() As Integer

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim Msg As New CommonMsg

        'エラーメッセージ出力用
        Dim strErrorInfo As String = String.Empty

        Dim clsExOut As New clsExcelOutPut

        ' The process snapshot is taken first, so the Finally call to ExcelProcessKill can tell
        ' Excel processes that were already running from those started during this run.
        Try

            'Excelの起動確認
            Me._beforeProcess = Process.GetProcessesByName("EXCEL")

            'テンプレートエクセルフォルダ名称取得
            If clsExOut.GetExcelTmpPath(strTMPPath) = False Then
                ' The getter handles its own failure reporting; no message is shown here before
                ' returning.
                Return MsgTypeEnum.ErrorEx
            End If

            'レポート名取得
            If clsExOut.GetExcelRepNameKoshin(_repName) = False Then
                Return MsgTypeEnum.ErrorEx
            End If

            ' The folder and the template file are checked separately so the message names the one
            ' that is missing.
            If System.IO.Directory.Exists(strTMPPath) = False Then
                strErrorInfo = Me._repName & "テンプレート保存先"
                Msg.DispMsg("E0123", "契約更新案内出力", strErrorInfo, strTMPPath)
                log.Error(Msg.GetMsg("E0123", strErrorInfo, strTMPPath))
                Return MsgTypeEnum.ErrorEx
            End If

            'テンプレートエクセルの存在チェック
            Dim strFullPath As String = strTMPPath & IO.Path.DirectorySeparatorChar & _repName & ".xltx"
            ' The template path is folder, separator, report name and ".xltx", for example
            ' folder\R.xltx for a report named R, which is the same path EXCELOUT opens.
            If System.IO.File.Exists(strFullPath) = False Then
                strErrorInfo = Me._repName & "テンプレート"
                Msg.DispMsg("E0138", "契約更新案内出力", strErrorInfo, strFullPath)
                log.Error(Msg.GetMsg("E0138", strErrorInfo, strFullPath))
                Return MsgTypeEnum.ErrorEx
            End If

            'レポート保存先設定取得
            If clsExOut.GetExcelSaveKoshinPath(strSavePath) = False Then
                Return MsgTypeEnum.ErrorEx
            End If

            ' The save folder is created when absent, so only the template location must exist in
            ' advance.
            If Directory.Exists(strSavePath) = False Then
                System.IO.Directory.CreateDirectory(strSavePath)
            End If

            'excel出力処理開始
            Select Case MakeKeiyakuKoshin()
                ' Cancel and ErrorEx end the run with their own message; Normal falls through to
                ' the failure list and the operation log.
                Case MsgTypeEnum.Cancel
                    Msg.DispMsg("I0102", "契約更新案内出力", _repName & "出力")
                    Return MsgTypeEnum.Cancel
                Case MsgTypeEnum.ErrorEx
                    Msg.DispMsg("E0028", "契約更新案内出力", _repName & "出力")
                    Return MsgTypeEnum.ErrorEx
            End Select

            ' 未作成対象リストがある場合、CSV出力
            If _arrErrKeiyakuIDList.Count > 0 Then
                ' When failures are listed, the run returns before the operation log is written:
                ' Warning when the CSV was saved in the output folder, Error when it was not.
                If OutPutErrKeiyakuID() Then
                    Msg.DispMsg("W0109", "契約更新案内出力", strSavePath)
                    '案内を作成できなかった対象があります。詳細は {1} に記載しています。
                    Return MsgTypeEnum.Warning
                Else
                    Msg.DispMsg("W0110", "契約更新案内出力", strSavePath)
                    '案内を作成できなかった対象があります。詳細の出力に失敗しました。
                    Return MsgTypeEnum.Error
                End If
            End If

            '操作ログ書き込み
            If FuncOperationLog(CreateOperationLog(0, "契約更新案内出力", "契約更新案内出力先：(" & strSavePath & ")")) = False Then
                ' The workbooks are already saved at this point, so a failed operation log lowers
                ' the result to Warning rather than an error.
                log.Error(Msg.GetMsg("E0001", "操作ログ"))
                Msg.DispMsg("W0100", "契約更新案内出力", Me._repName & "出力", "操作ログ出力")
                Return MsgTypeEnum.Warning
            End If

            '出力処理正常終了
            Msg.DispMsg("I0103", "契約更新案内出力", _repName & "出力", strSavePath)
            Return MsgTypeEnum.Normal

        Catch ex As Exception
            ' Exceptions are logged without a dialog, and the caller gets ErrorEx.
            log.Error(ex.StackTrace)
            Return MsgTypeEnum.ErrorEx
        Finally
            ' Runs after every return above, including the early setup failures, so
            ' ExcelProcessKill runs whichever way OutPut ends.
            Me.ExcelProcessKill()
        End Try

    End Function

    ''' <summary>
    ''' Runs ProgressDialog_DoWork inside a modal frmProgressDialog sized to the number of IDs and
    ''' maps its result: Cancel to Cancel, Abort to ErrorEx after showing the worker's exception,
    ''' and any other result to Normal. Contracts that fail inside the worker leave this result
    ''' unchanged; they stay in _arrErrKeiyakuIDList for OutPut.
    ''' </summary>
    Private Function MakeKeiyakuKoshin() As Integer

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' ProgressDialogを作成して実行
        Dim progressDialog = New frmProgressDialog("契約更新案内出力", AddressOf ProgressDialog_DoWork, _arrKeiyakuIDList.Count)

        Try
            Dim dlgResult As DialogResult = progressDialog.ShowDialog()

            If dlgResult = DialogResult.Cancel Then
                ' ダイアログがキャンセルされた
                Return MsgTypeEnum.Cancel

            ElseIf dlgResult = DialogResult.Abort Then
                ' エラーが発生した
                Dim ex As Exception = progressDialog.Error
                ' On Abort the dialog's Error property is expected to hold the worker's exception;
                ' its message is shown before the stack trace is logged.
                MessageBox.Show("エラー: " & ex.Message)

                log.Error(ex.StackTrace)

                Return MsgTypeEnum.ErrorEx
            End If

        Catch ex As Exception
            log.Error(ex.StackTrace)

            Return MsgTypeEnum.ErrorEx

        Finally
            ' The label is cleared and the dialog disposed whether the dialog closed normally, was
            ' cancelled or raised.
            progressDialog.lblMessage.Text = String.Empty
            progressDialog.Dispose()

        End Try

        Return MsgTypeEnum.Normal

    End Function

    'バックグラウンド処理
    Private Sub ProgressDialog_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)

        ' Runs on the BackgroundWorker's thread, so progress goes out through ReportProgress.
        Dim bgWorker As BackgroundWorker = DirectCast(sender, BackgroundWorker)

        Dim strSQL As Text.StringBuilder = Nothing
        ' The SQL text is built once and reused with a new parameter for each ID; when it is
        ' Nothing the loop is skipped and no ID is listed as failed.
        strSQL = CreateSqlGetKeiyaku()

        ' 契約データ取得
        Dim intLoopCnt As Integer
        If IsNothing(strSQL) = False Then

            'データを出力
            For Each cellId As Integer In Me._arrKeiyakuIDList
                ' Progress is reported before the cancel check; with 10 IDs the third pass shows
                ' "3/10 件目処理中・・・" even if it is then cancelled.
                intLoopCnt += 1
                bgWorker.ReportProgress(intLoopCnt, intLoopCnt.ToString & "/" & _arrKeiyakuIDList.Count.ToString & " 件目処理中・・・")

                ' Cancellation is seen only between contracts, so a workbook already being built
                ' is finished and saved first.
                If bgWorker.CancellationPending Then
                    e.Cancel = True
                    Return
                End If

                ' Nothing covers both an empty result and a query exception; either way the ID is
                ' listed and no Excel instance is started for it.
                dtKeiyaku = GetRepKeiyaku(strSQL.ToString, cellId)
                If IsNothing(dtKeiyaku) Then
                    _arrErrKeiyakuIDList.Add(cellId)
                    Continue For
                End If

                ' データセット
                Dim result As Tuple(Of Boolean, String) = EXCELOUT()
                ' An empty message means a fill step failed, was logged, and the contract is
                ' listed before the loop moves on. A non-empty message comes from an exception in
                ' EXCELOUT; it is shown and the contract is also listed.
                If result.Item1 = False Then
                    If result.Item2.Equals(String.Empty) Then
                        _arrErrKeiyakuIDList.Add(cellId)
                    Else
                        MessageBox.Show(result.Item2)
                        _arrErrKeiyakuIDList.Add(cellId)
                    End If
                End If
            Next

            ' The final count stays at the last ID processed; the one-second sleep holds the
            ' worker so the finishing message can be seen.
            bgWorker.ReportProgress(intLoopCnt, "終了！")
            Threading.Thread.Sleep(1000)

        End If

    End Sub

    ''' <summary>
    ''' Builds one parameterized query that returns every billing row of a contract's latest
    ''' sequence: current-term items of NYUKIN_CLASS 2 and 3 from T_KEIYAKU_SEIKYU, plus next-term
    ''' class 2 items from T_KEIYAKU_SEIKYU_NEXT tagged as class 99. Tenant, property, room, bank
    ''' account and account kind are joined onto each row. Returns Nothing only if building the text
    ''' throws.
    ''' </summary>
    Private Function CreateSqlGetKeiyaku() As Text.StringBuilder

        Dim Msg As New CommonMsg
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            Dim strSQL As New Text.StringBuilder

            ' KIKAN counts month boundaries from the start to the day after the end, so a term
            ' from the 1st of April to the 31st of March two years on gives 24. The end date comes
            ' back as a 'yyyy/MM/dd' string, which the fill methods parse.
            strSQL.Append("SELECT NYUKIN_CLASS, BUKKEN_MEI, ROOM_NO, DATEDIFF(MM, KEIYAKU_KIKAN_FROM, KEIYAKU_KIKAN_TO + 1) AS KIKAN, FORMAT(KEIYAKU_KIKAN_TO, 'yyyy/MM/dd') AS KEIYAKU_KIKAN_TO, ")
            ' CR LF pairs are removed from postal code, address and name so each fits on one line
            ' of the notice.
            strSQL.Append(" NYUKIN_ITEM_MEI, SEIKYU_GAKU, TAX_GAKU, REPLACE(TRIM(d.POST_CD), CHAR(13) + CHAR(10),'') AS POST_CD, ")
            strSQL.Append(" REPLACE(CONCAT(d.ADDR1, d.ADDR2), NCHAR(13) + NCHAR(10),'') AS ADDR1_2, REPLACE(TRIM(d.ADDR3), NCHAR(13) + NCHAR(10),'') AS ADDR3, ")
            strSQL.Append(" SUB.KYS_ID, REPLACE(TRIM(KYS_MEI), NCHAR(13) + NCHAR(10),'') AS KYS_MEI, KYS_KEISHO, BANK_MEI, BRANCH_MEI, ")
            strSQL.Append(" KBN_MEI AS KOUZA_KIND, KOUZA_NO, KOUZA_MEIGI, KOUZA_MEIGI_KANA, SUB.KEIYAKU_ID ")
            strSQL.Append("FROM ( ")
            strSQL.Append(" SELECT NYUKIN_CLASS, a.KEIYAKU_ID, a.KY_SEQ, KYS_ID, NYUKIN_KOUZA1, BUKKEN_ID, ROOM_ID, KEIYAKU_KIKAN_FROM, KEIYAKU_KIKAN_TO, NYUKIN_ITEM, SEIKYU_GAKU, TAX_GAKU ")
            strSQL.Append(" FROM T_KEIYAKU a ")
            strSQL.Append(" INNER JOIN (SELECT * FROM T_KEIYAKU_SEIKYU WHERE NYUKIN_CLASS = 2) b ON a.KEIYAKU_ID = b.KEIYAKU_ID AND a.KY_SEQ = b.KY_SEQ ")
            strSQL.Append(" UNION ALL ")
            strSQL.Append(" SELECT NYUKIN_CLASS, a.KEIYAKU_ID, a.KY_SEQ, KYS_ID, NYUKIN_KOUZA1, BUKKEN_ID, ROOM_ID, KEIYAKU_KIKAN_FROM, KEIYAKU_KIKAN_TO, NYUKIN_ITEM, SEIKYU_GAKU, TAX_GAKU ")
            strSQL.Append(" FROM T_KEIYAKU a ")
            strSQL.Append(" INNER JOIN (SELECT * FROM T_KEIYAKU_SEIKYU WHERE NYUKIN_CLASS = 3) b ON a.KEIYAKU_ID = b.KEIYAKU_ID AND a.KY_SEQ = b.KY_SEQ ")
            strSQL.Append(" UNION ALL ")
            ' Next-term rows keep only the item and the amounts. Their NULL keys make every LEFT
            ' JOIN below return NULL columns, and their NULL KEIYAKU_KIKAN_TO is how the fill
            ' methods skip them when picking header data.
            strSQL.Append(" SELECT '99' AS NYUKIN_CLASS, a.KEIYAKU_ID, a.KY_SEQ, NULL AS KYS_ID, NULL AS NYUKIN_KOUZA1, NULL AS BUKKEN_ID, NULL AS ROOM_ID, ")
            strSQL.Append(" NULL AS KEIYAKU_KIKAN_FROM, NULL AS KEIYAKU_KIKAN_TO, NYUKIN_ITEM, SEIKYU_GAKU, TAX_GAKU ")
            strSQL.Append(" FROM T_KEIYAKU a ")
            strSQL.Append(" INNER JOIN (SELECT * FROM T_KEIYAKU_SEIKYU_NEXT WHERE NYUKIN_CLASS = 2) b ON a.KEIYAKU_ID = b.KEIYAKU_ID AND a.KY_SEQ = b.KY_SEQ ")
            strSQL.Append(" ) SUB ")
            strSQL.Append("LEFT JOIN T_BUKKEN a ON SUB.BUKKEN_ID = a.BUKKEN_ID ")
            strSQL.Append("LEFT JOIN T_ROOM b ON SUB.ROOM_ID = b.ROOM_ID AND SUB.BUKKEN_ID = b.BUKKEN_ID ")
            ' Inner join: a billing row whose item is missing from M_NYUKIN_ITEM is dropped from
            ' the result.
            strSQL.Append("INNER JOIN M_NYUKIN_ITEM c ON SUB.NYUKIN_ITEM = c.NYUKIN_ITEM ")
            strSQL.Append("LEFT JOIN M_KYS d ON SUB.KYS_ID = d.KYS_ID ")
            strSQL.Append("LEFT JOIN M_COMPANY_KOUZA e ON SUB.NYUKIN_KOUZA1 = e.KOUZA_SEQ_NO ")
            ' The account kind name comes from the M_KBN rows of the kind given by
            ' Kbn.KbnKind.KouzaKbn, which is concatenated into the text.
            strSQL.Append("LEFT JOIN (SELECT KBN_MEI, KBN_CD FROM M_KBN WHERE KBN_KIND = " & Kbn.KbnKind.KouzaKbn & ") f ON f.KBN_CD = e.KOUZA_KIND ")
            strSQL.Append("LEFT JOIN M_BANK h ON e.BANK_CD = h.BANK_CD AND e.BRANCH_CD = h.BRANCH_CD ")
            ' Keeps only rows of the contract's highest KY_SEQ, so older sequences never reach the
            ' notice.
            strSQL.Append("WHERE NOT EXISTS (SELECT 1 FROM T_KEIYAKU aa WHERE SUB.KEIYAKU_ID = aa.KEIYAKU_ID AND SUB.KY_SEQ < aa.KY_SEQ) ")
            ' @KEIYAKU_ID is the only parameter; GetRepKeiyaku supplies it as an Int.
            strSQL.Append("AND SUB.KEIYAKU_ID = @KEIYAKU_ID ")

            Return strSQL

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Runs the query for one contract and returns Nothing when no row comes back or the call
    ''' throws; the worker treats both cases the same way.
    ''' </summary>
    Private Function GetRepKeiyaku(ByVal strSQL As String, ByVal intID As Integer) As DataTable

        Dim Msg As New CommonMsg
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            '契約情報取得
            Dim prmKeiyaku As DataTable = CreateParamDataTable()
            AddParamDataTable(prmKeiyaku, "@KEIYAKU_ID", SqlDbType.Int, intID)
            ' This local table shadows the field; the caller stores the result in the dtKeiyaku
            ' field.
            Dim dtKeiyaku As DataTable = GetDataTable(strSQL, prmKeiyaku)
            log.Info(mdlCommandTextWithParameters)

            If dtKeiyaku.Rows.Count = 0 Then
                Return Nothing
            End If

            Return dtKeiyaku

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return Nothing

        End Try

    End Function

#Region "エクセル出力"
    ''' <summary>
    ''' Builds and saves one workbook for the contract in dtKeiyaku and returns (success, message).
    ''' It gives (True, "") when the file is saved, (False, "") when a fill method failed and logged
    ''' its error, and (False, exception message) when this method caught an exception. Each call
    ''' starts and quits its own Excel instance.
    ''' </summary>
    Public Function EXCELOUT() As Tuple(Of Boolean, String)

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cls_ExOut As New clsExcelOutPut

        ' This is created outside the Try, so an exception from NewApplication is not turned into
        ' a result tuple and leaves ProgressDialog_DoWork.
        Dim appExcel As Microsoft.Office.Interop.Excel.Application = clsExcelOutPut.NewApplication(_excelProcessIds)
        Dim objBook As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim oeSheet As Microsoft.Office.Interop.Excel.Worksheet = Nothing

        Dim cgf As New CommonFormat
        Dim result As Boolean = False
        Dim message As String = String.Empty

        Try
            ' Alerts are turned off so that Close(False) and SaveCopyAs do not stop on a prompt in
            ' the hidden instance.
            appExcel.DisplayAlerts = False
            appExcel.Visible = False

            '新しいブックを追加する。
            objBook = appExcel.Workbooks.Add(strTMPPath & IO.Path.DirectorySeparatorChar & _repName & ".xltx")
            ' The book comes from Workbooks.Add on the template path, so the .xltx file itself is
            ' not modified; its active sheet is the one that is filled.
            oeSheet = CType(objBook.ActiveSheet, Microsoft.Office.Interop.Excel.Worksheet)
            oeSheet.Name = _repName

            Dim Nowdate As String = cgf.DateFormat(cgf.CNGLong(DateTime.Now))
            ' The leading apostrophe makes Excel store the value as text, so the formatted date is
            ' not turned into a date value; postal codes, room and account numbers below use the
            ' same prefix.
            cls_ExOut.SetRengeValue(oeSheet, "発行日", "'" & Nowdate)

            ' Company lines come from the shared sCompanyInfo and are the same on every notice.
            cls_ExOut.SetRengeValue(oeSheet, "会社名", sCompanyInfo.Companymei)
            cls_ExOut.SetRengeValue(oeSheet, "会社郵便番号", sCompanyInfo.Postcd)
            cls_ExOut.SetRengeValue(oeSheet, "会社住所1_2", sCompanyInfo.Addr1 & sCompanyInfo.Addr2)
            cls_ExOut.SetRengeValue(oeSheet, "会社住所3", sCompanyInfo.Addr3)
            cls_ExOut.SetRengeValue(oeSheet, "会社電話番号", "TEL：" & sCompanyInfo.Tel)
            cls_ExOut.SetRengeValue(oeSheet, "会社FAX", "FAX：" & sCompanyInfo.Fax)

            'ヘッダーデータ
            If HeaderDataSet(oeSheet) = False Then
                Return Tuple.Create(result, message)
            End If

            'フッダーデータ
            If FooterDataSet(oeSheet) = False Then
                Return Tuple.Create(result, message)
            End If

            '明細データ
            If DataSet(oeSheet) = False Then
                Return Tuple.Create(result, message)
            End If

            ''ファイルパス（ファイル名）
            Dim drw As DataRow = dtKeiyaku.Select("KEIYAKU_KIKAN_TO IS NOT NULL")(0)
            ' Header data comes from the first row that carries the term (the next term's rows,
            ' NYUKIN_CLASS 99, carry none, and the query has no ORDER BY). Example name: report name +
            ' "_(123)NAME_20240331_45.xlsx". An exception here, for example from an unparsable end
            ' date, fills message and the contract is listed as not created.
            Dim saveName As String = "_" & "(" & drw("KYS_ID").ToString & ")" & clsExcelOutPut.FileNamePart(drw("KYS_MEI").ToString) & "_" & Format(Date.Parse(drw("KEIYAKU_KIKAN_TO")), "yyyyMMdd").ToString & "_" & drw("KEIYAKU_ID").ToString
            Dim msgFileName As String = strSavePath & IO.Path.DirectorySeparatorChar & _repName & saveName & ".xlsx"

            'ファイルを保存する。
            objBook.SaveCopyAs(msgFileName)

            result = True

        Catch ex As Exception

            log.Error(ex.Message & ex.StackTrace)
            message = ex.Message

        Finally

            ' objBook stays Nothing when Workbooks.Add threw, and then only the application is
            ' closed.
            If objBook IsNot Nothing Then
                'エクセルファイルを閉じる。
                objBook.Close(False)

                'COMオブジェクトを開放する。
                cls_ExOut.ReleaseCom(oeSheet)
                cls_ExOut.ReleaseCom(objBook)
            End If

            ' Alerts are restored before Quit. The COM release and the two GC calls that follow
            ' free the runtime's references so the Excel process can exit; ExcelProcessKill later
            ' ends a listed instance that is still running.
            If appExcel IsNot Nothing Then
                appExcel.DisplayAlerts = True

                '終了する。
                appExcel.Quit()
            End If

            'COMオブジェクトを開放する。
            cls_ExOut.ReleaseCom(appExcel)

            'ゴミ処理を行う。
            GC.Collect()

            ' ファイナライズの完了を待機する。
            GC.WaitForPendingFinalizers()

        End Try

        ' Reached after the Finally when no early return happened: (True, "") after saving, or
        ' (False, message) after an exception.
        Return Tuple.Create(result, message)

    End Function

    ''' <summary>
    ''' Takes the first row that has an end date. If every row is a next-term row, Select finds no
    ''' row and the index throws outside the Try, into EXCELOUT's Catch, so that failure arrives
    ''' with a message instead of as False.
    ''' </summary>
    Private Function HeaderDataSet(oeSheet As Microsoft.Office.Interop.Excel.Worksheet) As Boolean

        Dim cls_ExOut As New clsExcelOutPut
        Dim drw As DataRow = dtKeiyaku.Select("KEIYAKU_KIKAN_TO IS NOT NULL")(0)

        Try

            cls_ExOut.SetRengeValue(oeSheet, "契約者郵便番号", "'" & drw("POST_CD").ToString())
            cls_ExOut.SetRengeValue(oeSheet, "契約者住所1_2", drw("ADDR1_2"))
            ' A numeric third address line, such as a room number, is written as text so Excel
            ' keeps it exactly as stored; other text is written unchanged.
            If IsNumeric(drw("ADDR3")) = True Then
                cls_ExOut.SetRengeValue(oeSheet, "契約者住所3", "'" & drw("ADDR3").ToString())
            Else
                cls_ExOut.SetRengeValue(oeSheet, "契約者住所3", drw("ADDR3"))
            End If
            ' Name and honorific are joined with two spaces.
            cls_ExOut.SetRengeValue(oeSheet, "契約者名", drw("KYS_MEI") & "  " & drw("KYS_KEISHO"))
            cls_ExOut.SetRengeValue(oeSheet, "物件名", drw("BUKKEN_MEI"))
            ' The room number goes to the literal cell Q16 rather than a named entry.
            cls_ExOut.SetRengeValue(oeSheet, "Q16", "'" & drw("ROOM_NO").ToString())
            cls_ExOut.SetRengeValue(oeSheet, "契約満了日", "'" & drw("KEIYAKU_KIKAN_TO").ToString())
            ' The new term starts the day after the old end and ends KIKAN months after the old
            ' end; AddMonths clamps to the month's last day, so the 29th of February plus 12
            ' months gives the 28th of February. Both dates are turned into text in the current
            ' culture's format.
            cls_ExOut.SetRengeValue(oeSheet, "新契約期間From", "'" & Date.Parse(drw("KEIYAKU_KIKAN_TO").ToString).AddDays(1))
            cls_ExOut.SetRengeValue(oeSheet, "新契約期間To", "'" & Date.Parse(drw("KEIYAKU_KIKAN_TO").ToString).AddMonths(drw("KIKAN")))


            Return True

        Catch ex As Exception

            Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Fills the payment deadline and bank account from the same first row with an end date that
    ''' HeaderDataSet uses; as there, the Select runs outside the Try.
    ''' </summary>
    Private Function FooterDataSet(oeSheet As Microsoft.Office.Interop.Excel.Worksheet) As Boolean

        Dim cls_ExOut As New clsExcelOutPut
        Dim drw As DataRow = dtKeiyaku.Select("KEIYAKU_KIKAN_TO IS NOT NULL")(0)

        Try
            ' The deadline is the month before the old end, written as yyyy/MM: an end in March
            ' gives February of the same year, followed by the fixed instruction text.
            cls_ExOut.SetRengeValue(oeSheet, "期日", "'" & Format(Date.Parse(drw("KEIYAKU_KIKAN_TO").ToString).AddMonths(-1), "yyyy/MM") & "末日までに【更新時費用総額】を下記口座にお振込みください（振込手数料はご負担ください）")
            ' Bank and branch names are joined with one space; the account number below is written
            ' as text, like the postal code.
            cls_ExOut.SetRengeValue(oeSheet, "金融機関名", drw("BANK_MEI") & " " & drw("BRANCH_MEI"))
            cls_ExOut.SetRengeValue(oeSheet, "口座種別", drw("KOUZA_KIND"))
            cls_ExOut.SetRengeValue(oeSheet, "口座番号", "'" & drw("KOUZA_NO").ToString())
            cls_ExOut.SetRengeValue(oeSheet, "口座名義", drw("KOUZA_MEIGI"))
            cls_ExOut.SetRengeValue(oeSheet, "口座名義カナ", drw("KOUZA_MEIGI_KANA"))

            Return True

        Catch ex As Exception

            Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Writes the detail lists and their totals, then places page breaks. Current-term class 2
    ''' items go in C/H/L from row 23, with next-term class 99 items beside them in P/U/Y. Class 3
    ''' items form a list below, and the class 2 items repeat in a third list further down. Rows are
    ''' copied as items are added, and counters track each list's next free row and the first item
    ''' row of the lower two.
    ''' </summary>
    Private Function DataSet(oeSheet As Microsoft.Office.Interop.Excel.Worksheet) As Boolean

        Dim cls_ExOut As New clsExcelOutPut
        Dim row As Integer
        Dim rowNext As Integer
        Dim rowKoshinji As Integer
        Dim rowKoshintsuki As Integer

        Dim total_1 As Decimal = 0D         '入金区分2 請求額
        Dim total_2 As Decimal = 0D         '入金区分2 消費税
        Dim total_3 As Decimal = 0D         '入金区分3 請求額
        Dim total_4 As Decimal = 0D         '入金区分3 消費税
        Dim total_5 As Decimal = 0D         'それ以外の金額
        Dim total_6 As Decimal = 0D         'それ以外の消費税
        _allTotalGaku = 0D

        'テンプレートのセルに書き込み
        _RowStart = 23
        _RowStartNext = 23
        _RowStartKoshinji = 31
        _RowStartKoshintsuki = 37
        Dim rowStartNo As Integer = _RowStart
        Dim rowStartNoNext As Integer = _RowStartNext
        Dim rowStartNoKoshinji As Integer = _RowStartKoshinji
        Dim rowStartNoKoshintsuki As Integer = _RowStartKoshintsuki
        row = rowStartNo
        rowNext = rowStartNoNext
        rowKoshinji = rowStartNoKoshinji
        rowKoshintsuki = rowStartNoKoshintsuki

        ' Spare rows are deleted bottom-up (38-39, then 31, then 24-25), so each deletion uses
        ' addresses the earlier ones did not move. Afterwards each list keeps one item row: 23,
        ' then 29 (31 less the two rows removed above it), then 34 (37 less three), which the
        ' counter updates record.
        Try

            '不要行を削除
            cls_ExOut.DeleteRows(oeSheet, rowKoshintsuki + 1, rowKoshintsuki + 2)
            cls_ExOut.DeleteRows(oeSheet, rowKoshinji, rowKoshinji)
            cls_ExOut.DeleteRows(oeSheet, row + 1, row + 2)
            rowKoshinji = rowKoshinji - 2
            rowStartNoKoshinji = rowKoshinji
            rowKoshintsuki = rowKoshintsuki - 3
            rowStartNoKoshintsuki = rowKoshintsuki

            ' Rows come in query order, and the query has no ORDER BY, so item order within each
            ' list follows the database.
            For Each drw As DataRow In dtKeiyaku.Rows

                If drw("NYUKIN_CLASS") = 2 Then

                    ' From the second class 2 item on, both class 2 lists gain a row, and the copy
                    ' in the upper list pushes the lower lists down by one, hence the +1 on their
                    ' counters. With two class 2 items, the first goes to rows 23 and 34; for the
                    ' second, the lower list's first item moves to 35 and the new one is written
                    ' to rows 24 and 36.
                    If row > _RowStart Then
                        cls_ExOut.CopyPasteRows(oeSheet, rowStartNoKoshintsuki, rowKoshintsuki)
                        cls_ExOut.CopyPasteRows(oeSheet, rowStartNo, row)
                        rowStartNoKoshinji += 1
                        rowKoshinji = rowStartNoKoshinji
                        rowStartNoKoshintsuki += 1
                        rowKoshintsuki += 1
                    End If

                    cls_ExOut.SetRengeValue(oeSheet, "C" & row.ToString, drw("NYUKIN_ITEM_MEI"))
                    cls_ExOut.SetRengeValue(oeSheet, "C" & rowKoshintsuki.ToString, drw("NYUKIN_ITEM_MEI"))
                    ' A non-numeric amount leaves the cell blank and adds nothing to the total; a
                    ' numeric one is shown with thousands separators and 円, so 12345 becomes
                    ' "12,345円".
                    If IsNumeric(drw("SEIKYU_GAKU")) Then
                        cls_ExOut.SetRengeValue(oeSheet, "H" & row.ToString, Format(drw("SEIKYU_GAKU"), "#,0") & "円")
                        cls_ExOut.SetRengeValue(oeSheet, "H" & rowKoshintsuki.ToString, Format(drw("SEIKYU_GAKU"), "#,0") & "円")
                        total_1 += Decimal.Parse(drw("SEIKYU_GAKU").ToString)
                    Else
                        cls_ExOut.SetRengeValue(oeSheet, "H" & row.ToString, "")
                        cls_ExOut.SetRengeValue(oeSheet, "H" & rowKoshintsuki.ToString, "")
                        total_1 += Decimal.Zero
                    End If

                    If IsNumeric(drw("TAX_GAKU")) Then
                        cls_ExOut.SetRengeValue(oeSheet, "L" & row.ToString, Format(drw("TAX_GAKU"), "#,0") & "円")
                        cls_ExOut.SetRengeValue(oeSheet, "L" & rowKoshintsuki.ToString, Format(drw("TAX_GAKU"), "#,0") & "円")
                        total_2 += Decimal.Parse(drw("TAX_GAKU").ToString)
                    Else
                        cls_ExOut.SetRengeValue(oeSheet, "L" & row.ToString, "")
                        cls_ExOut.SetRengeValue(oeSheet, "L" & rowKoshintsuki.ToString, "")
                        total_2 += Decimal.Zero
                    End If

                    row += 1
                    rowKoshintsuki += 1

                ElseIf drw("NYUKIN_CLASS") = 3 Then

                    ' Every class 3 item, the first included, copies a row and moves the lower
                    ' list's counters down by one. Continuing the example, one class 3 item is
                    ' written at row 30, and the lower list's next free row becomes 38.
                    cls_ExOut.CopyPasteRows(oeSheet, rowStartNoKoshintsuki, rowKoshinji)
                    rowStartNoKoshintsuki += 1
                    rowKoshintsuki += 1

                    cls_ExOut.SetRengeValue(oeSheet, "C" & rowKoshinji.ToString, drw("NYUKIN_ITEM_MEI"))
                    If IsNumeric(drw("SEIKYU_GAKU")) Then
                        cls_ExOut.SetRengeValue(oeSheet, "H" & rowKoshinji.ToString, Format(drw("SEIKYU_GAKU"), "#,0") & "円")
                        total_3 += Decimal.Parse(drw("SEIKYU_GAKU").ToString)
                    Else
                        cls_ExOut.SetRengeValue(oeSheet, "H" & rowKoshinji.ToString, "")
                        total_3 += Decimal.Zero
                    End If
                    If IsNumeric(drw("TAX_GAKU")) Then
                        cls_ExOut.SetRengeValue(oeSheet, "L" & rowKoshinji.ToString, Format(drw("TAX_GAKU"), "#,0") & "円")
                        total_4 += Decimal.Parse(drw("TAX_GAKU").ToString)
                    Else
                        cls_ExOut.SetRengeValue(oeSheet, "L" & rowKoshinji.ToString, "")
                        total_4 += Decimal.Zero
                    End If

                    rowKoshinji += 1

                Else

                    ' Class 99 items share rows with the upper class 2 list; when the next-term
                    ' side reaches the end of that list, a blank row is added to it and the lower
                    ' counters move down. With one class 2 item and two class 99 items, the first
                    ' class 99 item goes to P23, the second extends the block and goes to P24, and
                    ' the totals land in row 25.
                    If row = rowNext Then
                        cls_ExOut.CopyPasteRows(oeSheet, rowStartNoNext, rowNext)
                        cls_ExOut.SetRengeValue(oeSheet, "C" & row.ToString, "")
                        cls_ExOut.SetRengeValue(oeSheet, "H" & row.ToString, "")
                        cls_ExOut.SetRengeValue(oeSheet, "L" & row.ToString, "")
                        row += 1
                        rowStartNoKoshinji += 1
                        rowKoshinji += 1
                        rowStartNoKoshintsuki += 1
                        rowKoshintsuki += 1
                    End If

                    cls_ExOut.SetRengeValue(oeSheet, "P" & rowNext.ToString, drw("NYUKIN_ITEM_MEI"))
                    If IsNumeric(drw("SEIKYU_GAKU")) Then
                        cls_ExOut.SetRengeValue(oeSheet, "U" & rowNext.ToString, Format(drw("SEIKYU_GAKU"), "#,0") & "円")
                        total_5 += Decimal.Parse(drw("SEIKYU_GAKU").ToString)
                    Else
                        cls_ExOut.SetRengeValue(oeSheet, "U" & rowNext.ToString, "")
                        total_5 += Decimal.Zero
                    End If
                    If IsNumeric(drw("TAX_GAKU")) Then
                        cls_ExOut.SetRengeValue(oeSheet, "Y" & rowNext.ToString, Format(drw("TAX_GAKU"), "#,0") & "円")
                        total_6 += Decimal.Parse(drw("TAX_GAKU").ToString)
                    Else
                        cls_ExOut.SetRengeValue(oeSheet, "Y" & rowNext.ToString, "")
                        total_6 += Decimal.Zero
                    End If

                    rowNext += 1

                End If

            Next

            'SUM項目
            cls_ExOut.SetRengeValue(oeSheet, "H" & rowKoshintsuki, IIf(total_1 = 0, "", Format(total_1, "#,0") & "円"))
            ' Like the total written just above, each total lands in the row after its list's last
            ' item and is blank when zero; the class 2 totals appear twice, once in each class 2
            ' list.
            cls_ExOut.SetRengeValue(oeSheet, "L" & rowKoshintsuki, IIf(total_2 = 0, "", Format(total_2, "#,0") & "円"))
            cls_ExOut.SetRengeValue(oeSheet, "H" & rowKoshinji, IIf(total_3 = 0, "", Format(total_3, "#,0") & "円"))
            cls_ExOut.SetRengeValue(oeSheet, "L" & rowKoshinji, IIf(total_4 = 0, "", Format(total_4, "#,0") & "円"))
            cls_ExOut.SetRengeValue(oeSheet, "H" & row, IIf(total_1 = 0, "", Format(total_1, "#,0") & "円"))
            cls_ExOut.SetRengeValue(oeSheet, "L" & row, IIf(total_2 = 0, "", Format(total_2, "#,0") & "円"))
            cls_ExOut.SetRengeValue(oeSheet, "U" & rowNext, IIf(total_5 = 0, "", Format(total_5, "#,0") & "円"))
            cls_ExOut.SetRengeValue(oeSheet, "Y" & rowNext, IIf(total_6 = 0, "", Format(total_6, "#,0") & "円"))
            ' The grand total adds current-term class 2 and class 3 billing and tax only; the
            ' next-term sums appear in their own column but not here. For example 100,000 + 10,000
            ' + 20,000 + 2,000 gives "132,000円".
            _allTotalGaku = total_1 + total_2 + total_3 + total_4
            cls_ExOut.SetRengeValue(oeSheet, "総額", Format(_allTotalGaku, "#,0") & "円")

            'ページ設定
            Dim PageList As New List(Of Integer) From {rowStartNo,
                                                       row,
                                                       rowStartNoKoshinji - 3,
                                                       rowKoshinji,
                                                       rowStartNoKoshintsuki + 2,
                                                       rowKoshintsuki,
                                                       rowKoshintsuki + 2,
                                                       rowKoshintsuki + 4,
                                                       rowKoshintsuki + 6,
                                                       rowKoshintsuki + 13}

            ' PageList holds five start/end pairs of blocks that a page break should not cut. For
            ' each existing break, the first entry from index 1 that lies past the row before the
            ' break is chosen: an even index, a block start, puts the new break just before that
            ' block, and an odd index, a block end, puts it just before that block's start. With
            ' 23, 25, 27, 31, 38, 38, 40, 42, 44, 51 and a break at row 40, index 6 is the first
            ' above 39, so a break and its page label go in row 39.
            For i = 1 To oeSheet.HPageBreaks.Count
                ' The outer loop's upper bound is read once when the loop starts, so breaks added
                ' inside it are not visited, though the page totals written later count them.
                For addlist = 1 To 9
                    If PageList(addlist) > oeSheet.HPageBreaks.Item(i).Location.Row - 1 Then
                        cls_ExOut.SetRengeValue(oeSheet, "頁", "'1/" & (oeSheet.HPageBreaks.Count + 1).ToString)
                        cls_ExOut.CopyPasteRows(oeSheet, 1, IIf(addlist Mod 2 = 0, PageList(addlist) - 1, PageList(addlist - 1) - 1))
                        cls_ExOut.SetRengeValue(oeSheet, "Z" & IIf(addlist Mod 2 = 0, PageList(addlist) - 1, PageList(addlist - 1) - 1), "'" & (i + 1).ToString & "/" & (oeSheet.HPageBreaks.Count + 1).ToString)
                        oeSheet.HPageBreaks.Add(oeSheet.Range("A" & IIf(addlist Mod 2 = 0, PageList(addlist) - 1, PageList(addlist - 1) - 1)))
                        Exit For
                    End If
                Next
            Next

            Return True

        Catch ex As Exception

            Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)

            Return False

        End Try

    End Function

#End Region

    ''' <summary>
    ''' Writes the failed IDs to the output folder as a one-column CSV named with the current time
    ''' as yyyyMMddHHmmss; the header is 契約ID, then one ID per CRLF line. Returns False only when
    ''' building or writing the file throws.
    ''' </summary>
    Private Function OutPutErrKeiyakuID() As Boolean

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cmMsg As New CommonMsg
        Dim cmn As New Common

        ' CSVファイル出力用
        Dim stringBuilder As New Text.StringBuilder

        Try

            Dim dateNow As DateTime = DateTime.Now
            Dim csvName As String = "未作成契約更新案内_" & dateNow.ToString("yyyyMMddHHmmss") & ".csv"

            'ファイル名作成
            Dim strFullPath As String = strSavePath & IO.Path.DirectorySeparatorChar & csvName

            '契約ID一覧設定
            stringBuilder.Append(_COLNAME_KEIYAKU_ID & vbCrLf)
            For Each intKeiyakuID As Integer In _arrErrKeiyakuIDList
                stringBuilder.Append(intKeiyakuID.ToString & vbCrLf)
            Next

            ' CSV出力
            Using sw As StreamWriter = New StreamWriter(strFullPath, False, System.Text.Encoding.GetEncoding(932))
                ' Overwrites any file with the same name and encodes the text with code page 932.
                sw.Write(stringBuilder.ToString)
            End Using


        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return False

        End Try

        Return True

    End Function

    'Excelプロセス終了処理
    Private Sub ExcelProcessKill()

        ' Collects the IDs of the EXCEL processes seen before the run and compares them with those
        ' running now; if the snapshot is Nothing or any step throws, the error is logged and the
        ' remaining processes are left running.
        Try
            'Excelのプロセスを終了
            Dim objProcess As Process() = Process.GetProcessesByName("EXCEL")
            Dim arrProcessId As New ArrayList()

            'Excel起動前のプロセスIDを取得
            For Each process As Process In Me._beforeProcess
                arrProcessId.Add(Int32.Parse(process.Id))
            Next

            'Excel起動前に存在しなかったプロセスを終了
            For Each process As Process In objProcess
                ' Only EXCEL processes that EXCELOUT started during the run are ended here.
                If Not arrProcessId.Contains(process.Id) AndAlso _excelProcessIds.Contains(process.Id) Then
                    ' The process is looked up again by ID before Kill; GetProcessById throws when
                    ' the process has already exited, which ends the loop through the Catch.
                    process = Process.GetProcessById(process.Id)

                    If Not process Is Nothing Then
                        process.Kill()
                    End If
                End If
            Next
        Catch ex As Exception
            Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
        End Try

    End Sub
End Class
