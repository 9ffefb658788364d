' Builds and clears billing data for a contract on this form. makeSeikyu_Cycle_Renew walks month
' by month over a date range. From each grid row of dgvJikaiMaitsuki that has a payment entry it
' inserts detail rows, then one header row per key gathered in NcData, each stamped with the owner
' that getOwnid finds for that month. The delete routines first read ids with a lookup query
' (getSeikyu, getSeikyu_SokinEnd, getJishaPay), then remove rows one at a time and skip further
' deletes once one fails. Most lookups read the contract id, sequence, building and room from the
' form's text boxes rather than from arguments.
Option Explicit On

Imports System.Text
Imports log4net

Partial Public Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

#Region "セール作成関連"

    '2022/2/10 ADD
    Private Function makeSeikyu_Cycle_Renew(ByVal command As SqlClient.SqlCommand,
                                     ByVal _seq As Decimal,
                                     ByVal _kyseq As Integer,
                                     ByVal _CreateDate As Date,
                                     ByVal _strTimeout As String,
                                     ByVal _fDate As Date,
                                     ByVal _tDate As Date) As Object

        'ログ出力開始 ***************************************************
        Dim log1 As ILog = Nothing
        ' Returns a boxed Boolean that becomes False as soon as ChkSekyusaki rejects a row, an
        ' insert fails or an exception is caught; inserts go through the caller's command, so what
        ' happens to rows already inserted is decided by whoever owns that transaction.
        log1 = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' ********************************************************↑****

        Dim bRtn As Boolean = True
        Dim dt As Data.DataTable
        Dim dtNyukin As Data.DataTable

        ' _R_Seq, _GetT_Kurisan, _Nc and _ChangeNcFlg carry the latest ChkSekyusaki result from
        ' one grid row into setSeikyum_JikaiMaitsuki and, when the flag is set, into NcData.
        Dim _R_Seq As Integer = 1
        Dim _GetT_Kurisan As Decimal = 0D
        Dim _Nc As Decimal = -1
        Dim _ChangeNcFlg As Boolean = False
        ' NcData maps the integer parsed from a row's txtJikaiMaitsuki_Seikyu cell to the (_Nc,
        ' _R_Seq, _GetT_Kurisan) triple recorded for it; it is passed to ChkSekyusaki so earlier
        ' rows of the month are visible, and it drives one header insert per entry.
        Dim NcData As New Dictionary(Of Integer, Tuple(Of Decimal, Integer, Decimal))

        Try

            Dim _wSeikybi As Decimal

            ' With an empty grid nothing is inserted and True is returned.
            If dgvJikaiMaitsuki.Rows.Count > 0 Then
                Dim dtmSeikyubi As Date

                Dim NyukinKey As Integer
                Dim chkResult As Tuple(Of Boolean, Decimal, Integer, Decimal, Boolean)

                ' AddMonths clamps to the last day of shorter months, so a start on the 31st
                ' becomes the 28th or 29th after February and stays on that day afterwards; the
                ' month whose date equals _tDate is included.
                Dim wDate As Date = _fDate

                While wDate <= _tDate
                    ' The billing date always uses the first grid row's Seikyutsuki choice, even
                    ' when that row has no payment entry; getSeikyuMonth shifts it back by 0, 1 or
                    ' 2 months.
                    dtmSeikyubi = getSeikyuMonth(DateTime.Parse(wDate), FncConvZeno(dgvJikaiMaitsuki.Rows(0).Cells("cmbJikaiMaitsuki_Seikyutsuki").Value))

                    ' Cleared per month so that month's headers only cover keys seen in that
                    ' month's rows.
                    NcData.Clear()
                    NyukinKey = 0

                    For ii As Integer = 0 To dgvJikaiMaitsuki.Rows.Count - 1

                        ' Rows with a blank payment cell are skipped entirely: no ChkSekyusaki
                        ' call and no detail row.
                        If Not String.IsNullOrWhiteSpace(dgvJikaiMaitsuki.Rows(ii).Cells("cmbJikaiMaitsuki_Nyukin").Value) Then

                            ' After a failed insert bRtn stays False, so later rows skip the check
                            ' and the insert but still build their detail tables.
                            If bRtn = True Then
                                ' Integer.Parse throws on a blank or non-numeric Seikyu cell; that
                                ' ends in the Catch and the method returns False.
                                NyukinKey = Integer.Parse(dgvJikaiMaitsuki.Rows(ii).Cells("txtJikaiMaitsuki_Seikyu").Value)

                                ' The amount passed is the row's billed amount plus its tax, each
                                ' run through com.FncConvZeno first; for example 10000 and 1000
                                ' give 11000.
                                chkResult = ChkSekyusaki(command, NcData, NyukinKey, com.FncConvZeno(dgvJikaiMaitsuki.Rows(ii).Cells("txtJikaiMaitsuki_Seikyugaku").Value) + com.FncConvZeno(dgvJikaiMaitsuki.Rows(ii).Cells("txtJikaiMaitsuki_Zeigaku").Value))

                                ' The first tuple item decides acceptance; the other four
                                ' overwrite the running values used for the detail and possibly
                                ' the header.
                                If chkResult.Item1 = False Then
                                    Return False
                                Else
                                    _Nc = chkResult.Item2
                                    _R_Seq = chkResult.Item3
                                    _GetT_Kurisan = chkResult.Item4
                                    _ChangeNcFlg = chkResult.Item5
                                End If
                            End If

                            ' The detail table is built even when bRtn is already False, but it is
                            ' inserted only while bRtn is True.
                            dtNyukin = setSeikyum_JikaiMaitsuki(_Nc,
                                    _R_Seq,
                                dgvJikaiMaitsuki.Rows(ii),
                                    _CreateDate,
                                    _strTimeout)

                            '入金データの登録
                            If bRtn = True Then
                                bRtn = com.insSeikyum(command, dtNyukin)
                            End If

                            '2020/04/22 Add 請求先処理 Start ********************************
                            If bRtn = True Then
                                ' A key is recorded only when ChkSekyusaki sets the flag;
                                ' Dictionary.Add throws if the key is already present, and the
                                ' Catch turns that into a False result.
                                If _ChangeNcFlg Then
                                    NcData.Add(NyukinKey, Tuple.Create(_Nc, _R_Seq, _GetT_Kurisan))
                                    ' Cleared so the next row cannot record its key without a
                                    ' fresh flag from ChkSekyusaki.
                                    _ChangeNcFlg = False
                                End If
                            End If
                            '2020/04/22 Add 請求先処理 End **********************************

                        End If

                    Next

                    ' The owner id is fetched once per month, for wDate, and shared by every
                    ' header inserted for that month.
                    _wSeikybi = getOwnid(command, wDate)

                    If bRtn = True Then
                        ' Headers are inserted only after all of the month's details, one per
                        ' NcData entry in the dictionary's enumeration order; each header takes
                        ' its entry's _Nc and _GetT_Kurisan, while the stored _R_Seq is not passed
                        ' on.
                        For ir As Integer = 0 To NcData.Count - 1
                            _Nc = NcData.Values(ir).Item1
                            _GetT_Kurisan = NcData.Values(ir).Item3
                            '請求データの登録
                            dt = setSeikyuPara(_Nc,
                                              _seq, _kyseq, _wSeikybi, wDate, dtmSeikyubi, _GetT_Kurisan, 0, 0,
                                              _CreateDate, _strTimeout)
                            ' Once one header insert fails, the remaining entries are skipped.
                            If bRtn = True Then
                                bRtn = com.insSeikyu(command, dt)

                            End If

                        Next
                    End If

                    ' Advances one calendar month; _R_Seq returns to 1 and _GetT_Kurisan to 0 for
                    ' the next month, while _Nc keeps its last value until ChkSekyusaki overwrites
                    ' it.
                    wDate = wDate.AddMonths(1)

                    _R_Seq = 1
                    _GetT_Kurisan = 0
                End While

            End If

            Return bRtn
        Catch oExcept As Exception
            ' The error is shown and logged with message and stack trace, and False is returned;
            ' nothing is rolled back here.
            MessageBox.Show(oExcept.Message)
            log1.Error(oExcept.Message)
            log1.Error(oExcept.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 請求テーブル削除
    ''' </summary>
    ''' <param name="command">DBとのトランザクション中のコマンドオブジェクト</param>
    ''' <returns>True:成功、False:失敗</returns>
    ''' <remarks>2020/04/15 Upd 請求書内訳明細テーブル追加</remarks>
    Private Function delSeikyu(ByVal command As SqlClient.SqlCommand, ByVal _strTimeout As String) As Boolean

        'ログ出力開始 ***************************************************
        Dim log1 As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' ********************************************************↑****

        Dim bRtn As Boolean = True
        ' Removes the bills that getSeikyu selects, which are those dated today or later for the
        ' contract and sequence in the text boxes; returns True when there are none.
        Dim dt As Data.DataTable
        Dim strSql As New StringBuilder

        Try

            ' getSeikyu rethrows its errors, so a query failure reaches the Catch below and yields
            ' False.
            dt = getSeikyu(command, txtKeiyaku_id.Text)

            If dt.Rows.Count = 0 Then
                Return True
            End If

            ' For each bill the detail rows go first through com.delSeikyum, then the header
            ' through com.delSeikyu; after the first failure the remaining deletes are skipped and
            ' False is returned.
            For ii As Integer = 0 To dt.Rows.Count - 1

                If bRtn = True Then
                    bRtn = com.delSeikyum(command, dt.Rows(ii)("SEIKYU_ID"), _strTimeout)
                End If

                '請求データの削除
                If bRtn = True Then
                    bRtn = com.delSeikyu(command, dt.Rows(ii)("SEIKYU_ID"), _strTimeout)
                End If

            Next

        Catch oExcept As Exception
            MessageBox.Show(oExcept.Message)
            log1.Error(oExcept.StackTrace)
            Return False
        End Try

        Return bRtn
    End Function
    ''' <summary>
    ''' Same delete loop as delSeikyu, but the ids come from getSeikyu_SokinEnd, so the cutoff is
    ''' the month of dtpShuryoDate rather than today and no single sequence is chosen.
    ''' </summary>
    Private Function delSeikyu_SokinEnd(ByVal command As SqlClient.SqlCommand, ByVal _strTimeout As String) As Boolean

        'ログ出力開始 ***************************************************
        Dim log1 As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' ********************************************************↑****

        Dim bRtn As Boolean = True
        Dim dt As Data.DataTable
        Dim strSql As New StringBuilder

        Try

            dt = getSeikyu_SokinEnd(command, txtKeiyaku_id.Text)

            ' An empty result skips the loop and returns True, the same outcome as delSeikyu's
            ' early return.
            For ii As Integer = 0 To dt.Rows.Count - 1

                If bRtn = True Then
                    bRtn = com.delSeikyum(command, dt.Rows(ii)("SEIKYU_ID"), _strTimeout)
                End If

                '請求データの削除
                If bRtn = True Then
                    bRtn = com.delSeikyu(command, dt.Rows(ii)("SEIKYU_ID"), _strTimeout)
                End If

            Next

        Catch oExcept As Exception
            MessageBox.Show(oExcept.Message)
            log1.Error(oExcept.StackTrace)
            Return False
        End Try

        Return bRtn
    End Function
    ''' <summary>
    ''' 社員支払テーブル削除
    ''' </summary>
    ''' <param name="command">DBとのトランザクション中のコマンドオブジェクト</param>
    ''' <returns>True:成功、False:失敗</returns>
    ''' <remarks>2020/04/15 Upd 請求書内訳明細テーブル追加</remarks>
    Private Function delJishaPay(ByVal command As SqlClient.SqlCommand, ByVal _strTimeout As String) As Boolean
        'ログ出力開始 ***************************************************
        Dim log1 As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' ********************************************************↑****

        Dim bRtn As Boolean
        ' Deletes, one by one through delJishashiharai, the pay rows that getJishaPay selects; the
        ' loop stops at the first False, and that False is returned.
        Dim sql As New StringBuilder
        Dim dt As Data.DataTable

        Try
            dt = getJishaPay(command)

            ' This early return is needed because bRtn starts False; with no rows the loop would
            ' otherwise leave it False.
            If dt.Rows.Count = 0 Then
                Return True
            End If

            For ii As Integer = 0 To dt.Rows.Count - 1
                bRtn = delJishashiharai(command, dt.Rows(ii)("PAY_ID"), _strTimeout)
                If bRtn = False Then
                    Exit For
                End If
            Next
        Catch oExcept As Exception
            MessageBox.Show(oExcept.Message)
            log1.Error(oExcept.StackTrace)
            Return False
        End Try
        Return bRtn
    End Function
    ''' <summary>
    ''' 社員支払テーブル削除
    ''' </summary>
    ''' <param name="command">DBとのトランザクション中のコマンドオブジェクト</param>
    ''' <param name="_pay_id">削除対象の支払ID</param>
    ''' <returns>True:成功、False:失敗</returns>
    ''' <remarks></remarks>
    Function delJishashiharai(ByVal command As SqlClient.SqlCommand, ByVal _pay_id As Integer, ByVal _strTimeout As String) As Boolean

        ' Deletes a single T_JISHA_PAY row by PAY_ID through ExecSqlCommand on the given command
        ' and logs mdlCommandTextWithParameters on both success and failure; this method shows no
        ' message box, and an exception yields False.
        Dim resut As New DataTable

        'ログ出力開始 ***************************************************
        Dim log1 As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' ********************************************************↑****

        Try
            '↓2016/01/14 DBコネクション回収方法変更 UPDATE
            Dim sbSql As New StringBuilder
            sbSql.Append("DELETE FROM T_JISHA_PAY")
            sbSql.Append(" WHERE PAY_ID = @PAY_ID ")

            ' PAY_ID is bound as an Int parameter rather than concatenated into the text.
            Dim paramList As DataTable = CreateParamDataTable()
            AddParamDataTable(paramList, "@PAY_ID", SqlDbType.Int, _pay_id)

            '社員支払データの削除
            If Not ExecSqlCommand(command, sbSql.ToString, paramList, _strTimeout) Then
                'ログ出力 ***************************************************
                log1.Info(mdlCommandTextWithParameters)
                ' ********************************************************↑****
                Return False
            End If
            'ログ出力 ***************************************************
            log1.Info(mdlCommandTextWithParameters)
            ' ********************************************************↑****
            '↑2016/01/14 UPDATE

        Catch oExcept As Exception
            log1.Error(oExcept.Message)
            log1.Error(oExcept.StackTrace)
            Return False
        End Try

        Return True
    End Function
    ''' <summary>
    ''' 入金予定／実績チェック
    ''' </summary>
    ''' <param name="_KEIYAKU_ID">契約ID</param>
    ''' <returns>入金予定、実績データテーブル(SEIKYU_ID,SEIKYU_MONTH,SEIKYU_DATE)</returns>
    ''' <remarks></remarks>
    Private Function chkSeikyu(ByVal _KEIYAKU_ID As String) As Data.DataTable
        ' Returns bills of the contract and sequence in txtKeiyaku_id and txtKySeq whose billing
        ' month is later than now and whose payment total is above zero, ordered by month; on an
        ' exception the message is shown and an empty table is returned.
        Dim dtResult As New DataTable

        'ログ出力開始 ***************************************************
        Dim log1 As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' ********************************************************↑****

        Try
            'SQL文の生成
            Dim strSql As New StringBuilder

            strSql.Append("SELECT ")
            strSql.Append("  T_SEIKYU.SEIKYU_ID ")                                   '請求情報.請求ID
            strSql.Append(" ,SEIKYU_MONTH ")                                         '請求情報.請求月
            strSql.Append(" ,SEIKYU_DATE ")                                          '請求情報.請求日
            strSql.Append(" ,NYUKIN_GAKU_TOTAL ")                                    '入金情報 入金額合計
            strSql.Append(" ,NYUKIN_DATE ")                                          '入金情報 入金日
            strSql.Append(" ,T_NYUKINM.SEIKYU_ID ")                                  '入金情報 請求ID
            strSql.Append(" FROM ")
            strSql.Append("   T_KEIYAKU ")                                          '契約マスタ
            strSql.Append("  ,T_SEIKYU ")                                           '賃料請求情報
            strSql.Append("  LEFT JOIN T_NYUKINM ON T_NYUKINM.SEIKYU_ID = T_SEIKYU.SEIKYU_ID ") '入金情報
            strSql.Append("  LEFT JOIN T_NYUKIN ON T_NYUKIN.NYUKIN_ID = T_NYUKINM.NYUKIN_ID ") '入金情報
            strSql.Append("WHERE T_KEIYAKU.KEIYAKU_ID = @KEIYAKU_ID ")
            strSql.Append("  AND T_KEIYAKU.KY_SEQ = @KY_SEQ ")
            strSql.Append("  AND T_SEIKYU.KEIYAKU_ID = T_KEIYAKU.KEIYAKU_ID ")
            strSql.Append("  AND T_SEIKYU.KY_SEQ = T_KEIYAKU.KY_SEQ ")
            ' Only bills with at least one T_NYUKINM line pass this condition, and a bill with
            ' several lines appears once per line.
            strSql.Append("  AND T_SEIKYU.SEIKYU_ID = T_NYUKINM.SEIKYU_ID ")
            ' GETDATE includes the time of day, so the comparison is against the current moment.
            strSql.Append("  AND SEIKYU_MONTH > GETDATE() ")
            strSql.Append("  AND NYUKIN_GAKU_TOTAL > 0 ")
            strSql.Append("ORDER BY SEIKYU_MONTH ")


            '↓2016/01/14 DBコネクション回収方法変更 UPDATE
            Dim paramList As DataTable = CreateParamDataTable()
            AddParamDataTable(paramList, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(paramList, "@KY_SEQ", SqlDbType.SmallInt, txtKySeq.Text)

            ' Runs through the GetDataTable overload without a command, unlike the lookups used
            ' inside the delete routines.
            dtResult = GetDataTable(strSql.ToString, paramList)

            ''ログ出力 ***************************************************
            log1.Info(mdlCommandTextWithParameters)
            ' ********************************************************↑****
            '↑2016/01/14 UPDATE

        Catch oExcept As Exception
            MessageBox.Show(oExcept.Message)
            log1.Error(oExcept.StackTrace.ToString)
        End Try

        Return dtResult
    End Function
    ''' <summary>
    ''' 請求テーブルから契約に紐付く対象請求ID取得
    ''' </summary>
    ''' <param name="command">DBとのトランザクション中のコマンドオブジェクト</param>
    ''' <param name="_KEIYAKU_ID">KEIYAKU_ID</param>
    ''' <returns>SSEIKYU_ID</returns>
    ''' <remarks>2020/04/15 敷引金計算対応</remarks>
    Private Function getSeikyu_SokinEnd(
                                 ByVal command As SqlClient.SqlCommand,
                                 ByVal _KEIYAKU_ID As String) As Data.DataTable

        ' Lists SEIKYU_ID of the bills for the contract in txtKeiyaku_id whose SEIKYU_MONTH is
        ' after the first day of the month containing dtpShuryoDate; the KY_SEQ join only requires
        ' that the bill's sequence exists in T_KEIYAKU.
        Dim dtResult As New DataTable

        'ログ出力開始 ***************************************************
        Dim log1 As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' ********************************************************↑****

        Try
            'SQL文の生成
            Dim strSql As New StringBuilder

            strSql.Append("SELECT ")
            strSql.Append("  T_SEIKYU.SEIKYU_ID ")                                   '賃料請求情報.請求ID
            strSql.Append(" FROM ")
            strSql.Append("   T_KEIYAKU ")                                          '契約マスタ
            strSql.Append("  ,T_SEIKYU ")                                           '賃料請求情報
            strSql.Append("WHERE T_KEIYAKU.KEIYAKU_ID = @KEIYAKU_ID ")
            strSql.Append("  AND T_SEIKYU.KEIYAKU_ID = T_KEIYAKU.KEIYAKU_ID ")
            strSql.Append("  AND T_SEIKYU.KY_SEQ = T_KEIYAKU.KY_SEQ ")
            strSql.Append("  AND SEIKYU_MONTH > @SEIKYU_MONTH ")

            '↓2016/01/14 DBコネクション回収方法変更 UPDATE
            Dim paramList As DataTable = CreateParamDataTable()
            AddParamDataTable(paramList, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            ' Example: an end date on the 20th of a month becomes the 1st of that month, so a bill
            ' whose SEIKYU_MONTH is that 1st is not listed, while later ones are.
            AddParamDataTable(paramList, "@SEIKYU_MONTH", SqlDbType.Date, Format(dtpShuryoDate.Value, "yyyy/MM/01"))

            '請求のSEIKYU_IDの一覧を取得
            dtResult = GetDataTable(command, strSql.ToString, paramList)

            ''ログ出力 ***************************************************
            log1.Info(mdlCommandTextWithParameters)
            ' ********************************************************↑****
            '↑2016/01/14 UPDATE

        Catch oExcept As Exception
            ' Errors are shown and logged here and then rethrown, so the caller's Catch also
            ' receives them.
            MessageBox.Show(oExcept.Message)
            log1.Error(oExcept.StackTrace.ToString)
            Throw
        End Try

        Return dtResult
    End Function

    ''' <summary>
    ''' 請求テーブルから契約に紐付く対象請求ID取得
    ''' </summary>
    ''' <param name="command">DBとのトランザクション中のコマンドオブジェクト</param>
    ''' <param name="_KEIYAKU_ID">KEIYAKU_ID</param>
    ''' <returns>SSEIKYU_ID</returns>
    ''' <remarks></remarks>
    Private Function getSeikyu(
                             ByVal command As SqlClient.SqlCommand,
                             ByVal _KEIYAKU_ID As String) As Data.DataTable

        ' Lists SEIKYU_ID of the bills for the contract and sequence in txtKeiyaku_id and txtKySeq
        ' whose SEIKYU_DATE is today or later, on the caller's command; errors are rethrown after
        ' being shown.
        Dim dtResult As New DataTable

        'ログ出力開始 ***************************************************
        Dim log1 As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' ********************************************************↑****

        Try
            'SQL文の生成
            Dim strSql As New StringBuilder

            strSql.Append("SELECT ")
            strSql.Append("  T_SEIKYU.SEIKYU_ID ")                                   '賃料請求情報.請求ID
            strSql.Append(" FROM ")
            strSql.Append("   T_KEIYAKU ")                                          '契約マスタ
            strSql.Append("  ,T_SEIKYU ")                                           '賃料請求情報
            strSql.Append("WHERE T_KEIYAKU.KEIYAKU_ID = @KEIYAKU_ID ")
            strSql.Append("  AND T_KEIYAKU.KY_SEQ = @KY_SEQ ")
            strSql.Append("  AND T_SEIKYU.KEIYAKU_ID = T_KEIYAKU.KEIYAKU_ID ")
            strSql.Append("  AND T_SEIKYU.KY_SEQ = T_KEIYAKU.KY_SEQ ")
            ' Formatting GETDATE as yyyy/MM/dd drops the time, so a bill dated today is included;
            ' getJishaPay uses a strict comparison instead.
            strSql.Append("  AND SEIKYU_DATE >= FORMAT(GETDATE(),'yyyy/MM/dd') ")


            '↓2016/01/14 DBコネクション回収方法変更 UPDATE
            Dim paramList As DataTable = CreateParamDataTable()
            AddParamDataTable(paramList, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(paramList, "@KY_SEQ", SqlDbType.SmallInt, txtKySeq.Text)

            '請求のSEIKYU_IDの一覧を取得
            dtResult = GetDataTable(command, strSql.ToString, paramList)

            ''ログ出力 ***************************************************
            log1.Info(mdlCommandTextWithParameters)
            ' ********************************************************↑****
            '↑2016/01/14 UPDATE

        Catch oExcept As Exception
            MessageBox.Show(oExcept.Message)
            log1.Error(oExcept.StackTrace.ToString)
            Throw
        End Try

        Return dtResult
    End Function
    '====================================================
    '請求状態で渡した日付の請求月を返す
    '戻り値：同年月の請求月
    '引数　：対象の日付　請求状態
    '更新日　2017/02/28
    '====================================================
    Private Function getSeikyuMonth(ByVal _date As Date, _
                                    ByVal pSeikyuTsuki As Integer) As DateTime
        ' Maps a date to a billing date: pSeikyuTsuki 1 looks two months back, 2 one month back
        ' and any other value stays in the same month, then the company's Seikyudate picks the
        ' day.
        Dim rtnDate As DateTime

        'ログ出力開始 ***************************************************
        Dim log1 As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' ********************************************************↑****
        '変更履歴
        '2017/02/28 ADD 請求日が月末日設定の場合に請求月度末日を返す対応
        Dim strSeikyu As String
        Dim tmpDate As DateTime

        Try
            Dim len As Integer = -99
            '現在の請求月より設定値だけ前の月(-1)で請求月の末日を返す
            Select Case pSeikyuTsuki
                Case 1                          '前々請求月
                    len = -2
                Case 2                          '前請求月
                    len = -1
                Case Else                       '当月
                    len = 0
            End Select

            ' A Seikyudate of 31 always gives the month's last day; example: a date in April with
            ' pSeikyuTsuki 2 gives the 1st of March, plus one month is the 1st of April, and minus
            ' one day is the last day of March.
            If sCompanyInfo.Seikyudate = 31 Then
                '処理月度末日で請求の場合
                tmpDate = New DateTime(_date.Year, _date.Month, 1).AddMonths(len)
                tmpDate = tmpDate.AddMonths(1)
                rtnDate = tmpDate.AddDays(-1)
            Else
                ' Otherwise the day is appended to the shifted year and month; example: Seikyudate
                ' 30 with a February target gives the 30th of February, which IsDate rejects, so
                ' the branch below falls back to the last day of February.
                strSeikyu = Format(_date.AddMonths(len), "yyyy/MM") & "/" & sCompanyInfo.Seikyudate
                '請求日が存在する年月の場合
                If IsDate(strSeikyu) Then
                    rtnDate = DateTime.Parse(strSeikyu)
                Else
                    '存在しない場合は月度末を返す
                    tmpDate = New DateTime(_date.Year, _date.Month, 1).AddMonths(len)
                    tmpDate = tmpDate.AddMonths(1)
                    rtnDate = tmpDate.AddDays(-1)
                End If
            End If

            Return rtnDate

        Catch oExcept As Exception
            MessageBox.Show(oExcept.Message)
            'ログ出力 ***************************************************
            log1.Error(oExcept.StackTrace)
            ' ********************************************************↑****
        End Try
    End Function
    ''' <summary>
    ''' 社員支払データテーブル取得
    ''' </summary>
    ''' <param name="command">DBとのトランザクション中のコマンドオブジェクト</param>
    ''' <returns>社員支払データテーブル(PAY_ID)</returns>
    ''' <remarks>2020/04/15 請求書内訳明細テーブル追加　削除用SQLのテーブル名誤り</remarks>
    Private Function getJishaPay(ByVal command As SqlClient.SqlCommand) As Data.DataTable
        ' Lists PAY_ID rows of T_JISHA_PAY for the contract and sequence in the text boxes, with
        ' PAY_KBN 310 and a scheduled pay date strictly after today, on the caller's command;
        ' errors are rethrown after being shown.
        Dim dtResult As New DataTable

        'ログ出力開始 ***************************************************
        Dim log1 As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' ********************************************************↑****

        Try
            'SQL文の生成
            Dim strSql As New StringBuilder

            strSql.Append("SELECT ")
            strSql.Append("  PAY_ID ")                                   '社員支払.支払ID
            strSql.Append(" FROM ")
            strSql.Append("   T_JISHA_PAY ")                          '社員支払
            strSql.Append("WHERE KEIYAKU_ID = @KEIYAKU_ID ")
            strSql.Append("  AND KY_SEQ = @KY_SEQ ")                          '2019/05/13 254 契約SEQを検索条件に追加
            ' The PAY_KBN value is concatenated as a literal, while the contract values are bound
            ' parameters.
            strSql.Append("  AND PAY_KBN = " & 310)   '2020/04/15 Add
            strSql.Append("  AND PAY_YOTEI_DATE > FORMAT(GETDATE(),'yyyy/MM/dd') ") '2016/06/16 削除対象日付条件を変更（以後→より大きい＝本日以降(ただし、本日は対象外)）


            '↓2016/01/14 DBコネクション回収方法変更 UPDATE
            Dim paramList As DataTable = CreateParamDataTable()
            AddParamDataTable(paramList, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(paramList, "@KY_SEQ", SqlDbType.Int, txtKySeq.Text)  '2019/05/13 254

            dtResult = GetDataTable(command, strSql.ToString, paramList)

            ''ログ出力 ***************************************************
            log1.Info(mdlCommandTextWithParameters)
            ' ********************************************************↑****
            '↑2016/01/14 UPDATE

        Catch oExcept As Exception
            MessageBox.Show(oExcept.Message)
            log1.Error(oExcept.StackTrace.ToString)
            Throw
        End Try

        Return dtResult
    End Function
    ''' <summary>
    ''' Returns the OWNER_ID of the T_ROOM row for the building and room in txtBukken_id and
    ''' txtRoom_id whose ownership period contains _date and whose DFG is 0.
    ''' </summary>
    Private Function getOwnid(
                             ByVal command As SqlClient.SqlCommand,
                             ByVal _date As Date) As Decimal

        Dim dtResult As DataTable
        Dim sbSql As New StringBuilder

        'ログ出力開始 ***************************************************
        Dim log1 As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' ********************************************************↑****

        Try
            sbSql.Append("SELECT OWNER_ID ")
            sbSql.Append("  FROM T_ROOM ")
            sbSql.Append(" WHERE BUKKEN_ID       = @BUKKEN_ID ")
            sbSql.Append("   AND ROOM_ID         = @ROOM_ID")
            ' Both parameters carry _date, so a row matches when its start is on or before the
            ' date and its end is on or after it or absent; a period with no end date matches any
            ' date from its start onward.
            sbSql.Append("   AND ((OWN_START_DATE <= @OWN_START_DATE AND OWN_END_DATE >=@OWN_END_DATE ) OR (OWN_START_DATE <= @OWN_START_DATE AND OWN_END_DATE IS NULL)) ")
            sbSql.Append("   AND DFG = " & 0)

            Dim paramList As DataTable = CreateParamDataTable()
            AddParamDataTable(paramList, "@BUKKEN_ID", SqlDbType.Int, txtBukken_id.Text)
            AddParamDataTable(paramList, "@ROOM_ID", SqlDbType.Int, txtRoom_id.Text)
            AddParamDataTable(paramList, "@OWN_START_DATE", SqlDbType.DateTime, _date)
            AddParamDataTable(paramList, "@OWN_END_DATE", SqlDbType.DateTime, _date)

            dtResult = GetDataTable(command, sbSql.ToString, paramList)

            ''ログ出力 ***************************************************
            log1.Info(mdlCommandTextWithParameters)
            ' ********************************************************↑****

            If dtResult.Rows.Count >= 1 Then
                ' If several rows match, the first row returned is used.
                Return dtResult.Rows(0)("OWNER_ID")
            Else
                ' -1 stands for no owner found. An error is passed on to the caller.
                ' makeSeikyu_Cycle_Renew passes it on to the header rows as it is.
                Return -1
            End If

        Catch oExcept As Exception
            ' The error is shown and logged, then rethrown; in makeSeikyu_Cycle_Renew it lands in
            ' that method's Catch, which shows it again and returns False.
            MessageBox.Show(oExcept.Message)
            log1.Error(oExcept.StackTrace)
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Takes the highest KY_SEQ of the contract that has no T_KEIYAKU_CANCEL row and reports
    ''' whether its KY_RENEW_SEQ is above 1; returns False when no such sequence exists or on an
    ''' exception.
    ''' </summary>
    Private Function IsKyRenew(ByVal _keiyakuid As Integer) As Boolean
        Dim sbSql As New System.Text.StringBuilder
        Dim dtKeiyaku As New DataTable

        Dim log1 As ILog = Nothing
        log1 = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            sbSql.Append("SELECT ")
            sbSql.Append("  * ")
            sbSql.Append(" FROM ")
            sbSql.Append("  T_KEIYAKU ")
            sbSql.Append("WHERE ")
            sbSql.Append("  KEIYAKU_ID = @KEIYAKU_ID ")
            sbSql.Append("  AND KY_SEQ = ( ")
            sbSql.Append("    SELECT ")
            sbSql.Append("      MAX(TK.KY_SEQ) AS MAX_SEQ ")
            sbSql.Append("    FROM ")
            sbSql.Append("      T_KEIYAKU TK ")
            ' The LEFT JOIN with the IS NULL test keeps only sequences without a cancel row;
            ' example: with sequences 1, 2 and 3 where 3 is cancelled, sequence 2 is checked.
            sbSql.Append("      LEFT JOIN T_KEIYAKU_CANCEL TKC ON TKC.KEIYAKU_ID = TK.KEIYAKU_ID AND TKC.KY_SEQ = TK.KY_SEQ ")
            sbSql.Append("    WHERE ")
            sbSql.Append("      TK.KEIYAKU_ID = @KEIYAKU_ID ")
            sbSql.Append("      AND TKC.KEIYAKU_ID IS NULL ")
            sbSql.Append("  ) ")

            Dim paramList As DataTable = CreateParamDataTable()
            AddParamDataTable(paramList, "@KEIYAKU_ID", SqlDbType.Int, _keiyakuid)

            ' Runs through the GetDataTable overload without a transaction command.
            dtKeiyaku = GetDataTable(sbSql.ToString, paramList)
            log1.Info(mdlCommandTextWithParameters)

            If dtKeiyaku.Rows.Count = 0 Then
                Return False
            End If

            ' Example: KY_RENEW_SEQ 2 gives True and 1 gives False.
            If dtKeiyaku.Rows(0)("KY_RENEW_SEQ") > 1 Then
                Return True

            ElseIf dtKeiyaku.Rows(0)("KY_RENEW_SEQ") = 1 Then
                Return False

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log1.Error(ex.StackTrace.ToString)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Overload for a known sequence: True exactly when the row for that KEIYAKU_ID and KY_SEQ
    ''' exists with KY_RENEW_SEQ above 1, so a missing row and a value of 1 both give False, as does
    ''' any exception.
    ''' </summary>
    Private Function IsKyRenew(ByVal _keiyakuid As Integer, _kyseq As Integer) As Boolean
        Dim sbSql As New System.Text.StringBuilder
        Dim dtKeiyaku As New DataTable

        Dim log1 As ILog = Nothing
        log1 = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            sbSql.Append("SELECT ")
            sbSql.Append("  * ")
            sbSql.Append(" FROM ")
            sbSql.Append("   T_KEIYAKU ")
            sbSql.Append("WHERE KEIYAKU_ID = @KEIYAKU_ID ")
            sbSql.Append("  AND KY_SEQ = @KY_SEQ ")
            sbSql.Append("  AND KY_RENEW_SEQ > 1 ")

            Dim paramList As DataTable = CreateParamDataTable()
            AddParamDataTable(paramList, "@KEIYAKU_ID", SqlDbType.Int, _keiyakuid)
            AddParamDataTable(paramList, "@KY_SEQ", SqlDbType.SmallInt, _kyseq)

            dtKeiyaku = GetDataTable(sbSql.ToString, paramList)
            log1.Info(mdlCommandTextWithParameters)

            If dtKeiyaku.Rows.Count = 0 Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log1.Error(ex.StackTrace.ToString)
            Return False
        End Try

    End Function
#End Region
End Class
