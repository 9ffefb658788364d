' Replaces the stored bills of the contract shown on the form with the lines now in its two grids,
' using the one SqlCommand the caller passes in. InsertSeikyuSQL uses chkSeikyu to find earlier
' bills and deletes them, takes a new number from Common.getSeq, writes one detail row per filled
' dgvSeikyu line via setSeikyum, and then writes a header built by setSeikyuPara that carries the
' summed amount. InsertYanushiSeikyuSQL does the same for the owner tables. It first calls
' delKanrenData, which uses chkOwnerSeikyu to reverse earlier receivable amounts and deletes
' earlier owner bills and owner deductions, and it updates a receivable for each line it writes.
' The set* builders only shape one-row DataTables, and every write goes through methods of com.
' Writes after a failed step are skipped, and the caller gets False.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text

Partial Public Class frmKaiyakuEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 請求データ、入金データ登録SQL
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="createDate"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function InsertSeikyuSQL(command As SqlCommand, createDate As DateTime, strTimeout As String) As Boolean

        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim SEIKYUdt As DataTable
        Dim SEIKYUmdt As DataTable

        Dim Seq As Decimal = -1D
        Dim SeikyuGaku As Decimal = 0D
        ' Detail numbering starts at 1 and advances only for lines actually written, so with grid
        ' rows 0 to 3 where row 1 has a blank colNyukin_Seikyu cell, rows 0, 2 and 3 get SEQ_NO 1,
        ' 2 and 3.
        Dim intRow As Integer = Int32.Parse(1)

        ' flg records whether at least one detail line was written, and the header insert at the
        ' end depends on it.
        Dim flg As Boolean = False

        ' isSuccess gates every later write; once it is False the loops keep running but do
        ' nothing.
        Dim isSuccess As Boolean = True

        Try
            ' An error in chkSeikyu is passed on to the Catch below, so the save returns False.
            Dim SEIKYUchk As DataTable = chkSeikyu(command, txtKeiyaku_id.Text, txtKy_seq.Text)

            'すでに請求が存在する場合、削除する
            For intchk As Integer = 0 To SEIKYUchk.Rows.Count - 1
                ' For each earlier bill the lines are deleted before the header; after the first
                ' failure the remaining IDs are left alone and isSuccess stays False.
                If isSuccess Then
                    isSuccess = com.delSeikyum(command, CType(SEIKYUchk.Rows(intchk)("SEIKYU_ID"), Integer), strTimeout)
                End If
                If isSuccess Then
                    isSuccess = com.delSeikyu(command, CType(SEIKYUchk.Rows(intchk)("SEIKYU_ID"), Integer), strTimeout)
                End If
            Next

            '請求シーケンスの取得
            Seq = Common.getSeq(command)

            ' The number is taken even when a delete failed; this check then skips all inserts and
            ' the method returns False.
            If isSuccess Then

                ' A -1 from getSeq is treated as failure to get a number; the earlier deletes have
                ' already run on the command, and nothing is inserted.
                If Seq = -1 Then
                    MessageBox.Show("採番取得エラー")
                    log.Error("採番取得エラー")
                    Return False
                End If

                ' Only grid lines with a non-blank colNyukin_Seikyu cell become detail rows and
                ' count toward the total; other lines are ignored whatever their amounts.
                For intRow2 As Integer = 0 To dgvSeikyu.Rows.Count - 1
                    If Not String.IsNullOrWhiteSpace(dgvSeikyu.Rows(intRow2).Cells("colNyukin_Seikyu").Value) Then

                        ' The header total is the running sum of amount plus tax over written
                        ' lines: if FncConvZeno gives 1000 and 100 for one line and 500 and 50 for
                        ' another, SeikyuGaku ends at 1650.
                        SeikyuGaku = SeikyuGaku + com.FncConvZeno(dgvSeikyu.Rows(intRow2).Cells("colSeikyugaku_Seikyu").Value) + com.FncConvZeno(dgvSeikyu.Rows(intRow2).Cells("colZeigaku_Seikyu").Value)

                        '請求データの取得（明細）
                        If isSuccess Then
                            ' All detail rows share Seq as SEIKYU_ID and differ only by SEQ_NO;
                            ' each is built as its own one-row table and inserted at once.
                            SEIKYUmdt = setSeikyum(Seq, intRow, dgvSeikyu.Rows(intRow2), createDate, strTimeout)
                            isSuccess = com.insSeikyum(command, SEIKYUmdt)
                            flg = True
                        End If

                        intRow = intRow + 1
                    End If
                Next
            End If

            ' With no filled grid line, flg stays False and no header is written, but the earlier
            ' bills are already deleted, so saving an empty grid leaves no bill of this kind and
            ' returns True.
            If isSuccess And flg Then
                '請求データの取得
                SEIKYUdt = setSeikyuPara(Seq, txtKeiyaku_id.Text, txtKy_seq.Text, txtSeikyuhi_Keiyaku.Value.Value, txtOwn_id.Text, SeikyuGaku, 3, 0, createDate, strTimeout)

                If isSuccess Then
                    isSuccess = com.insSeikyu(command, SEIKYUdt)
                End If
            End If

            Return isSuccess
        Catch ex As Exception
            ' Any exception is shown to the user and its stack trace is logged, and the save
            ' reports False.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 事前に請求が存在するかのチェック
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="_KEIYAKU_ID"></param>
    ''' <param name="_KY_SEQ"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function chkSeikyu( _
                               command As SqlCommand _
                               , _KEIYAKU_ID As String _
                               , _KY_SEQ As String _
                               ) As DataTable

        ' Starts with an empty table; a failed query is passed on to the caller.
        chkSeikyu = New DataTable

        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim dt As DataTable
            Dim sql As New StringBuilder

            ' Returns one row per earlier bill and SEIKYUSAKI_ID, with SOUGAKU the sum of amount
            ' plus tax over its lines and NULL counted as 0; a bill whose lines name two
            ' SEIKYUSAKI_ID values appears twice, so InsertSeikyuSQL runs the deletes twice for
            ' that SEIKYU_ID.
            sql.Append("SELECT T_SEIKYU.SEIKYU_ID,SEIKYUSAKI_ID,SUM(ISNULL(SEIKYU_GAKU,0)+ISNULL(TAX_GAKU,0)) AS SOUGAKU ")
            sql.Append(" FROM T_SEIKYUM,T_SEIKYU ")
            sql.Append("WHERE KEIYAKU_ID = @KEIYAKU_ID ")
            sql.Append("  AND KY_SEQ = @KY_SEQ ")
            sql.Append("  AND T_SEIKYUM.SEIKYU_ID = T_SEIKYU.SEIKYU_ID ")
            ' The 3 matches the SAKUSEI_MOTO_FUNC that InsertSeikyuSQL passes to setSeikyuPara, so
            ' only bills written by that path are found; it is concatenated as a literal, while
            ' the contract keys go in as parameters.
            sql.Append("  AND SAKUSEI_MOTO_FUNC = " & 3)
            sql.Append("  GROUP BY T_SEIKYU.SEIKYU_ID,SEIKYUSAKI_ID ")

            dt = CreateParamDataTable()
            ' The contract ID and sequence arrive as text from the form and are declared as Int
            ' and SmallInt parameters.
            AddParamDataTable(dt, "@KEIYAKU_ID", SqlDbType.Int, _KEIYAKU_ID)
            AddParamDataTable(dt, "@KY_SEQ", SqlDbType.SmallInt, _KY_SEQ)

            chkSeikyu = GetDataTable(command, sql.ToString, dt)

            log.Info(mdlCommandTextWithParameters)

        Catch ex As Exception
            log.Error(ex.StackTrace.ToString)
            ' Throw without an argument rethrows the same exception after logging, so the caller
            ' never gets a partial table.
            Throw
        End Try

    End Function

    ''' <summary>
    ''' 請求明細データの作成
    ''' </summary>
    ''' <param name="_seq"></param>
    ''' <param name="intRow"></param>
    ''' <param name="row"></param>
    ''' <param name="CreateDate"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function setSeikyum(_seq As Decimal, intRow As Integer, row As DataGridViewRow, CreateDate As DateTime, _strTimeout As String) As DataTable

        ' Columns other than the two dates are untyped, so DataColumn stores their values as
        ' String; the row carries TIMEOUT and the audit fields alongside the data for
        ' com.insSeikyum.
        Dim dt As DataTable = New DataTable
        dt.Columns.Add("SEIKYU_ID")                    '請求ＩＤ
        dt.Columns.Add("SEQ_NO")                       'シーケンス番号
        dt.Columns.Add("SEIKYUSAKI_ID")                '請求元・請求先ＩＤ
        dt.Columns.Add("NYUKIN_ITEM")                  '入金項目名
        dt.Columns.Add("SEIKYU_GAKU")                  '請求額
        dt.Columns.Add("TAX_KBN")                      '消費税区分
        dt.Columns.Add("TAX_RATE")                     '消費税率
        dt.Columns.Add("TAX_GAKU")                     '消費税額
        dt.Columns.Add("NYUKIN_KBN")                   '入金区分
        dt.Columns.Add("NYUKIN_GAKU")                  '入金額
        dt.Columns.Add("SOKIN_END_FLG")                '送金完了フラグ
        dt.Columns.Add("DFG")                          '削除フラグ
        dt.Columns.Add("CREATEID")                     '登録者ＩＤ
        dt.Columns.Add("CREATEDATE", GetType(DateTime))   '作成日時
        dt.Columns.Add("UPDATEID")                     '更新者ＩＤ
        dt.Columns.Add("UPDATETIME", GetType(DateTime))   '更新日時
        dt.Columns.Add("TIMEOUT")                      'タイムアウト

        Dim dr As DataRow = dt.NewRow

        dr("SEIKYU_ID") = _seq
        dr("SEQ_NO") = intRow
        dr("SEIKYUSAKI_ID") = row.Cells("colSeikyusaki_Seikyu").Value
        dr("NYUKIN_ITEM") = row.Cells("colNyukin_Seikyu").Value
        ' The amount goes through FncConvZeno, as in the total built by InsertSeikyuSQL, so line
        ' amounts and the header total use the same conversion.
        dr("SEIKYU_GAKU") = com.FncConvZeno(row.Cells("colSeikyugaku_Seikyu").Value)
        ' Only Nothing becomes an empty string here; a blank or DBNull value is stored as given,
        ' unlike TAX_RATE and TAX_GAKU below.
        dr("TAX_KBN") = IIf(IsNothing(row.Cells("colZeikubun_Seikyu").Value), "", row.Cells("colZeikubun_Seikyu").Value)

        dr("TAX_RATE") = IIf(IsNothing(row.Cells("colZeiritsu_Seikyu").Value), "", row.Cells("colZeiritsu_Seikyu").Value)
        ' The If/Else is needed because IIf evaluates both arguments, so calling ToString inside
        ' IIf would throw on Nothing; this block replaces the value set above and also turns
        ' whitespace or DBNull (whose ToString is empty) into an empty string.
        If IsNothing(row.Cells("colZeiritsu_Seikyu").Value) Then
            dr("TAX_RATE") = ""
        Else
            dr("TAX_RATE") = IIf(String.IsNullOrWhiteSpace(row.Cells("colZeiritsu_Seikyu").Value.ToString), "", row.Cells("colZeiritsu_Seikyu").Value)
        End If
        ' The tax amount gets the same treatment, so a missing or blank tax cell is stored as an
        ' empty string rather than a number.
        If IsNothing(row.Cells("colZeigaku_Seikyu").Value) Then
            dr("TAX_GAKU") = ""
        Else
            dr("TAX_GAKU") = IIf(String.IsNullOrWhiteSpace(row.Cells("colZeigaku_Seikyu").Value.ToString), "", row.Cells("colZeigaku_Seikyu").Value)
        End If

        dr("NYUKIN_KBN") = IIf(IsNothing(row.Cells("colNyukinkubun_Seikyu").Value), "", row.Cells("colNyukinkubun_Seikyu").Value)
        ' The received amount and the two flags start at 0 on every new line.
        dr("NYUKIN_GAKU") = 0
        dr("SOKIN_END_FLG") = 0
        dr("DFG") = 0
        ' Creator and updater are the logged-in user, and both times are the caller's createDate,
        ' so every row of one save shares one timestamp.
        dr("CREATEID") = CommonMdl.sLoginInfo.LoginUserID
        dr("CREATEDATE") = CreateDate
        dr("UPDATEID") = CommonMdl.sLoginInfo.LoginUserID
        dr("UPDATETIME") = CreateDate

        ' The timeout travels inside the row rather than as a separate argument to com.insSeikyum.
        dr("TIMEOUT") = _strTimeout

        dt.Rows.Add(dr)

        Return dt

    End Function

    ''' <summary>
    ''' 請求パラメータ作成
    ''' </summary>
    ''' <param name="_seq"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function setSeikyuPara(seq As Decimal _
                                        , _KEIYAKU_ID As String _
                                        , _KY_SEQ As String _
                                        , _SEIKYU_DATE As DateTime _
                                        , _OWNER_ID As String _
                                        , _SEIKYU_GAKU_TOTAL As Decimal _
                                        , _SAKUSEI_MOTO_FUNC As Integer _
                                        , _HIWARI_KBN As Integer _
                                        , _CREATEDATE As DateTime _
                                        , _strTimeout As String _
                                        ) As DataTable

        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim dt As DataTable = New DataTable
        dt.Columns.Add("SEIKYU_ID")                          '請求ＩＤ
        dt.Columns.Add("KEIYAKU_ID")                         '契約ＩＤ
        dt.Columns.Add("KY_SEQ")                             '契約シーケンス
        dt.Columns.Add("OWNER_ID")
        dt.Columns.Add("SEIKYU_MONTH", GetType(DateTime))    '請求対象月
        dt.Columns.Add("SEIKYU_DATE", GetType(DateTime))     '請求日付
        dt.Columns.Add("SEIKYU_GAKU_TOTAL")                  '請求額合計
        dt.Columns.Add("NYUKIN_GAKU_TOTAL")                  '入金額合計
        dt.Columns.Add("NYUKIN_FLG")                         '入金フラグ
        dt.Columns.Add("NYUKIN_YOTEI_DATE", GetType(DateTime))      '入金予定日付
        dt.Columns.Add("SEIKYUSHO_HAKKO_FLG")                '請求書発行フラグ
        dt.Columns.Add("SAKUSEI_MOTO_FUNC")                   '作成元機能
        dt.Columns.Add("HIWARI_KBN")                         '日割区分
        dt.Columns.Add("DFG")                                '削除フラグ
        dt.Columns.Add("CREATEID")                           '登録者ＩＤ
        dt.Columns.Add("CREATEDATE", GetType(DateTime))      '作成日時
        dt.Columns.Add("UPDATEID")                           '更新者ＩＤ
        dt.Columns.Add("UPDATETIME", GetType(DateTime))      '更新日時
        dt.Columns.Add("TIMEOUT")                            'タイムアウト

        Dim dr As DataRow = dt.NewRow

        dr("SEIKYU_ID") = seq
        dr("KEIYAKU_ID") = IIf(IsNothing(_KEIYAKU_ID), "", _KEIYAKU_ID)
        dr("KY_SEQ") = IIf(IsNothing(_KY_SEQ), "", _KY_SEQ)
        dr("OWNER_ID") = IIf(IsNothing(_OWNER_ID), "", _OWNER_ID)
        ' SEIKYU_MONTH is the bill date moved to the 1st of its month (a date on the 17th becomes
        ' the 1st of the same month), formatted as text and stored in the DateTime column;
        ' SEIKYU_DATE drops the time part the same way.
        dr("SEIKYU_MONTH") = Format(_SEIKYU_DATE, "yyyy/MM/01")
        dr("SEIKYU_DATE") = Format(_SEIKYU_DATE, "yyyy/MM/dd")
        ' The expected payment date is the bill date plus CommonMdl.sCompanyInfo.Nyukindatekbn
        ' days, so a value of 10 gives a date ten days later; unlike SEIKYU_DATE, AddDays keeps
        ' the time part.
        dr("NYUKIN_YOTEI_DATE") = _SEIKYU_DATE.AddDays(CommonMdl.sCompanyInfo.Nyukindatekbn)
        dr("SEIKYU_GAKU_TOTAL") = _SEIKYU_GAKU_TOTAL
        dr("NYUKIN_GAKU_TOTAL") = 0
        dr("NYUKIN_FLG") = 0
        ' This header is written with SEIKYUSHO_HAKKO_FLG 1, while the owner header in
        ' setOwnerSeikyuPara uses 0.
        dr("SEIKYUSHO_HAKKO_FLG") = 1
        ' The creating function and HIWARI_KBN come from the caller, which passes 3 and 0.
        dr("SAKUSEI_MOTO_FUNC") = _SAKUSEI_MOTO_FUNC
        dr("HIWARI_KBN") = _HIWARI_KBN
        dr("DFG") = 0
        dr("CREATEID") = CommonMdl.sLoginInfo.LoginUserID
        dr("CREATEDATE") = _CREATEDATE
        dr("UPDATEID") = CommonMdl.sLoginInfo.LoginUserID
        dr("UPDATETIME") = _CREATEDATE

        dr("TIMEOUT") = _strTimeout

        dt.Rows.Add(dr)

        Return dt

    End Function

    ''' <summary>
    ''' オーナー用請求データ、オーナー用入金データ登録SQL
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="createDate"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function InsertYanushiSeikyuSQL(command As SqlCommand, createDate As DateTime, strTimeout As String) As Boolean

        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim IsSuccess As Boolean
        Dim URIKAKEdt As DataTable
        Dim SEIKYUdt As DataTable
        Dim SEIKYUmdt As DataTable
        Dim Seq As Decimal = -1D
        Dim SeikyuGaku As Decimal = 0D
        Dim intRow As Integer = Int32.Parse(1)
        Dim flg As Boolean = False

        Try
            '予定分の削除
            IsSuccess = delKanrenData(command, createDate, strTimeout)

            'オーナー請求シーケンスの取得
            Seq = Common.getOwnerSeq(command)

            ' delKanrenData has already reversed and deleted earlier owner data; getOwnerSeq runs
            ' even if that failed, and a False here skips every insert and is returned.
            If IsSuccess Then

                ' As in InsertSeikyuSQL, -1 means no number could be taken, and the method stops
                ' before any owner line is written.
                If Seq = -1 Then
                    MessageBox.Show("採番取得エラー")
                    log.Error("採番取得エラー")
                    Return False
                End If
                For intRow2 As Integer = 0 To dgvYanushi.Rows.Count - 1
                    ' Only lines with a non-blank colNyukin_Yanushi cell are written, totalled and
                    ' passed to the receivable update.
                    If Not String.IsNullOrWhiteSpace(dgvYanushi.Rows(intRow2).Cells("colNyukin_Yanushi").Value) Then
                        SeikyuGaku = SeikyuGaku + com.FncConvZeno(dgvYanushi.Rows(intRow2).Cells("colSeikyugaku_Yanushi").Value) + com.FncConvZeno(dgvYanushi.Rows(intRow2).Cells("colZeigaku_Yanushi").Value)

                        '売掛コード、金額、SEQを検索してコードが存在しなければ作成・存在する場合更新SQL
                        '売掛一覧データの取得/更新
                        If IsSuccess Then
                            ' Each written line passes amount plus tax for its SEIKYUSAKI_ID with
                            ' category 200 and final argument 1, while delKanrenData later passes
                            ' 0 with the summed SOUGAKU; two lines to one SEIKYUSAKI_ID of
                            ' 1000+100 and 2000+200 run this with 1100 and 2200, and
                            ' chkOwnerSeikyu later returns one row with 3300.
                            URIKAKEdt = com.setOwnerUrikakeList(200, dgvYanushi.Rows(intRow2).Cells("colSeikyusaki_Yanushi").Value, com.FncConvZeno(dgvYanushi.Rows(intRow2).Cells("colSeikyugaku_Yanushi").Value) + com.FncConvZeno(dgvYanushi.Rows(intRow2).Cells("colZeigaku_Yanushi").Value), createDate, strTimeout, 1)
                            IsSuccess = com.upOwnerUrikake(command, URIKAKEdt)
                        End If

                        '請求データの取得/登録(明細）
                        If IsSuccess Then
                            ' The 200 stored here as SEIKYU_KBN is what chkOwnerSeikyu later
                            ' returns and delKanrenData hands back to setOwnerUrikakeList.
                            SEIKYUmdt = setOwnerSeikyum(Seq, intRow, dgvYanushi.Rows(intRow2), 200, createDate, strTimeout)
                            IsSuccess = com.insOwnerSeikyum(command, SEIKYUmdt)
                            flg = True
                        End If
                        intRow = intRow + 1
                    End If
                Next

            End If

            If IsSuccess And flg Then
                ' The bill date goes into a String parameter and setOwnerSeikyuPara parses it back
                ' with DateTime.Parse; the owner header has no OWNER_ID or HIWARI_KBN, unlike
                ' setSeikyuPara.
                SEIKYUdt = setOwnerSeikyuPara(Seq, txtKeiyaku_id.Text, txtKy_seq.Text, txtSeikyuhi.Value.Value, SeikyuGaku, createDate, strTimeout)

                If IsSuccess Then
                    IsSuccess = com.insOwnerSeikyu(command, SEIKYUdt)
                End If
            End If

            Return IsSuccess
        Catch ex As Exception
            ' Any exception, including a failed date parse in setOwnerSeikyuPara after the lines
            ' are written, is shown and logged, and the method returns False.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try


    End Function

    ''' <summary>
    ''' 登録対象の連関テーブルレコード削除
    ''' </summary>
    ''' <param name="command"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function delKanrenData(command As SqlCommand, CreateDate As DateTime, _strTimeout As String) As Boolean
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            ' Starts True so that with no earlier owner bill the loop is skipped and the owner
            ' deductions are still deleted.
            Dim IsSuccess As Boolean = True

            '既存の売掛を消す（精算書を消したときに戻す処理と同様)
            Dim seikyuchk As DataTable = chkOwnerSeikyu(command, txtKeiyaku_id.Text, txtKy_seq.Text)
            Dim urikakedt As DataTable
            ' Each returned row reverses its receivable, then deletes the lines and header of its
            ' OWNER_SEIKYU_ID; an ID with several SEIKYUSAKI_ID or SEIKYU_KBN groups appears once
            ' per group, so its receivables are reversed group by group and its deletes repeat.
            For intchk As Integer = 0 To seikyuchk.Rows.Count - 1
                If IsSuccess Then
                    ' The stored category, the payee and the summed SOUGAKU are passed with final
                    ' argument 0, the counterpart of the 1 used when the lines were written.
                    urikakedt = com.setOwnerUrikakeList(seikyuchk.Rows(intchk)("SEIKYU_KBN"), seikyuchk.Rows(intchk)("SEIKYUSAKI_ID"), seikyuchk.Rows(intchk)("SOUGAKU"), CreateDate, _strTimeout, 0)
                    IsSuccess = com.upOwnerUrikake(command, urikakedt)
                End If
                '請求データと請求詳細データ（明細）を物理削除(請求管理の削除メニューと異なる)

                If IsSuccess Then
                    IsSuccess = com.delOwnerSeikyum(command, seikyuchk.Rows(intchk)("OWNER_SEIKYU_ID"), _strTimeout)
                End If

                If IsSuccess Then
                    IsSuccess = com.delOwnerSeikyu(command, seikyuchk.Rows(intchk)("OWNER_SEIKYU_ID"), _strTimeout)
                End If
            Next

            'オーナー控除データは削除する
            If IsSuccess Then
                ' Owner deductions for the contract are deleted whatever the loop found, as long
                ' as every reversal and delete before it succeeded.
                IsSuccess = com.delOwnerKoujo(command, txtKeiyaku_id.Text, txtKy_seq.Text, _strTimeout)
            End If

            If IsSuccess Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ' Only the stack trace is logged, with no message box; control then reaches End
            ' Function, so VB returns the Boolean default False.
            log.Error(ex.StackTrace)

        End Try
    End Function

    ''' <summary>
    ''' 事前にオーナー用請求が存在するかのチェック
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="_KEIYAKU_ID"></param>
    ''' <param name="_KY_SEQ"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function chkOwnerSeikyu( _
                               command As SqlCommand _
                               , _KEIYAKU_ID As String _
                               , _KY_SEQ As String _
                               ) As DataTable

        ' A failure is passed on to the caller, so delKanrenData reverses and deletes nothing and returns False.
        chkOwnerSeikyu = New DataTable

        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim dt As DataTable
            Dim sql As New StringBuilder

            ' Works like chkSeikyu but also groups by SEIKYU_KBN, so each row holds the category,
            ' payee and summed amount needed to reverse one receivable.
            sql.Append("SELECT T_OWNER_SEIKYU.OWNER_SEIKYU_ID,SEIKYUSAKI_ID,SUM(ISNULL(SEIKYU_GAKU,0)+ISNULL(TAX_GAKU,0)) AS SOUGAKU,SEIKYU_KBN ")
            sql.Append(" FROM T_OWNER_SEIKYUM,T_OWNER_SEIKYU ")
            sql.Append("WHERE KEIYAKU_ID = @KEIYAKU_ID ")
            sql.Append("  AND KY_SEQ = @KY_SEQ ")
            sql.Append("  AND T_OWNER_SEIKYUM.OWNER_SEIKYU_ID = T_OWNER_SEIKYU.OWNER_SEIKYU_ID ")
            ' The 1 matches the SAKUSEI_MOTO_FUNC hard-coded in setOwnerSeikyuPara, so only owner
            ' bills written by InsertYanushiSeikyuSQL are found.
            sql.Append("  AND SAKUSEI_MOTO_FUNC = " & 1)
            sql.Append("  GROUP BY T_OWNER_SEIKYU.OWNER_SEIKYU_ID,SEIKYUSAKI_ID,SEIKYU_KBN ")

            dt = CreateParamDataTable()
            AddParamDataTable(dt, "@KEIYAKU_ID", SqlDbType.Int, _KEIYAKU_ID)
            AddParamDataTable(dt, "@KY_SEQ", SqlDbType.SmallInt, _KY_SEQ)

            chkOwnerSeikyu = GetDataTable(command, sql.ToString, dt)

            log.Info(mdlCommandTextWithParameters)

        Catch ex As Exception
            log.Error(ex.StackTrace.ToString)
            ' Rethrows after logging, so delKanrenData receives the exception rather than an empty
            ' table.
            Throw
        End Try

    End Function

    ''' <summary>
    ''' オーナー用請求明細データの作成
    ''' </summary>
    ''' <param name="_seq"></param>
    ''' <param name="intRow"></param>
    ''' <param name="row"></param>
    ''' <param name="CreateDate"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function setOwnerSeikyum(_seq As Decimal, intRow As Integer, row As DataGridViewRow, _SEIKYU_KBN As Integer, CreateDate As DateTime, _strTimeout As String) As DataTable

        ' Same layout as setSeikyum plus SEIKYU_KBN and without SOKIN_END_FLG; columns other than
        ' the dates are untyped and hold String values.
        Dim dt As DataTable = New DataTable
        dt.Columns.Add("OWNER_SEIKYU_ID")                              'オーナー請求ＩＤ
        dt.Columns.Add("SEQ_NO")                       'シーケンス番号
        dt.Columns.Add("SEIKYU_KBN")                   '請求区分
        dt.Columns.Add("SEIKYUSAKI_ID")                '請求元・請求先ＩＤ
        dt.Columns.Add("NYUKIN_ITEM")                  '入金項目名
        dt.Columns.Add("SEIKYU_GAKU")                  '請求額
        dt.Columns.Add("TAX_KBN")                      '消費税区分
        dt.Columns.Add("TAX_RATE")                     '消費税率
        dt.Columns.Add("TAX_GAKU")                     '消費税額
        dt.Columns.Add("NYUKIN_KBN")                   '入金区分
        dt.Columns.Add("NYUKIN_GAKU")                  '入金額
        dt.Columns.Add("DFG")                          '削除フラグ
        dt.Columns.Add("CREATEID")                     '登録者ＩＤ
        dt.Columns.Add("CREATEDATE", GetType(DateTime))   '作成日時
        dt.Columns.Add("UPDATEID")                     '更新者ＩＤ
        dt.Columns.Add("UPDATETIME", GetType(DateTime))   '更新日時
        dt.Columns.Add("TIMEOUT")                      'タイムアウト

        Dim dr As DataRow = dt.NewRow

        dr("OWNER_SEIKYU_ID") = _seq
        dr("SEQ_NO") = intRow
        ' The category comes from the caller, which passes 200, so the receivable reversal can
        ' read it back from this line.
        dr("SEIKYU_KBN") = _SEIKYU_KBN
        dr("SEIKYUSAKI_ID") = row.Cells("colSeikyusaki_Yanushi").Value
        dr("NYUKIN_ITEM") = row.Cells("colNyukin_Yanushi").Value
        dr("SEIKYU_GAKU") = com.FncConvZeno(row.Cells("colSeikyugaku_Yanushi").Value)

        ' Only Nothing becomes an empty string; a blank or DBNull category is stored as given.
        dr("TAX_KBN") = IIf(IsNothing(row.Cells("colZeikubun_Yanushi").Value), "", row.Cells("colZeikubun_Yanushi").Value)

        dr("TAX_RATE") = IIf(IsNothing(row.Cells("colZeiritsu_Yanushi").Value), "", row.Cells("colZeiritsu_Yanushi").Value)
        ' Same If/Else as setSeikyum: IIf would evaluate ToString on Nothing, and whitespace or
        ' DBNull becomes an empty string, replacing the value set just above.
        If IsNothing(row.Cells("colZeiritsu_Yanushi").Value) Then
            dr("TAX_RATE") = ""
        Else
            dr("TAX_RATE") = IIf(String.IsNullOrWhiteSpace(row.Cells("colZeiritsu_Yanushi").Value.ToString), "", row.Cells("colZeiritsu_Yanushi").Value)
        End If
        ' A missing or blank tax amount is stored as an empty string.
        If IsNothing(row.Cells("colZeigaku_Yanushi").Value) Then
            dr("TAX_GAKU") = ""
        Else
            dr("TAX_GAKU") = IIf(String.IsNullOrWhiteSpace(row.Cells("colZeigaku_Yanushi").Value.ToString), "", row.Cells("colZeigaku_Yanushi").Value)
        End If

        dr("NYUKIN_KBN") = IIf(IsNothing(row.Cells("colNyukinkubun_Yanushi").Value), "", row.Cells("colNyukinkubun_Yanushi").Value)
        dr("NYUKIN_GAKU") = 0
        dr("DFG") = 0
        ' Audit fields use the logged-in user and the caller's createDate, matching the header of
        ' the same save.
        dr("CREATEID") = CommonMdl.sLoginInfo.LoginUserID
        dr("CREATEDATE") = CreateDate
        dr("UPDATEID") = CommonMdl.sLoginInfo.LoginUserID
        dr("UPDATETIME") = CreateDate

        dr("TIMEOUT") = _strTimeout

        dt.Rows.Add(dr)

        Return dt

    End Function

    ''' <summary>
    ''' オーナー用請求パラメータ作成
    ''' </summary>
    ''' <param name="_seq"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function setOwnerSeikyuPara(seq As Decimal _
                                        , _KEIYAKU_ID As String _
                                        , _KY_SEQ As String _
                                        , _SEIKYU_DATE As String _
                                        , _SEIKYU_GAKU_TOTAL As Decimal _
                                        , _CREATEDATE As DateTime _
                                        , _strTimeout As String _
                                        ) As DataTable

        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim dt As DataTable = New DataTable
        dt.Columns.Add("OWNER_SEIKYU_ID")                              'オーナー請求ID
        dt.Columns.Add("KEIYAKU_ID")                         '契約ＩＤ
        dt.Columns.Add("KY_SEQ")                             '契約シーケンス
        dt.Columns.Add("SEIKYU_MONTH", GetType(DateTime))    '請求対象月
        dt.Columns.Add("SEIKYU_DATE", GetType(DateTime))     '請求日付
        dt.Columns.Add("SEIKYU_GAKU_TOTAL")                  '請求額合計
        dt.Columns.Add("NYUKIN_GAKU_TOTAL")                  '入金額合計
        dt.Columns.Add("NYUKIN_FLG")                         '入金フラグ
        dt.Columns.Add("NYUKIN_YOTEI_DATE", GetType(DateTime))      '入金予定日付
        dt.Columns.Add("SEIKYUSHO_HAKKO_FLG")                'オーナー請求書発行フラグ
        dt.Columns.Add("SAKUSEI_MOTO_FUNC")                   '作成元機能
        dt.Columns.Add("DFG")                                '削除フラグ
        dt.Columns.Add("CREATEID")                           '登録者ＩＤ
        dt.Columns.Add("CREATEDATE", GetType(DateTime))      '作成日時
        dt.Columns.Add("UPDATEID")                           '更新者ＩＤ
        dt.Columns.Add("UPDATETIME", GetType(DateTime))      '更新日時
        dt.Columns.Add("TIMEOUT")                           'タイムアウト

        Dim dr As DataRow = dt.NewRow

        dr("OWNER_SEIKYU_ID") = seq
        dr("KEIYAKU_ID") = IIf(IsNothing(_KEIYAKU_ID), "", _KEIYAKU_ID)
        dr("KY_SEQ") = IIf(IsNothing(_KY_SEQ), "", _KY_SEQ)
        ' DateTime.Parse reads the text with the current culture and throws FormatException on
        ' text it cannot read; the exception reaches the Catch of InsertYanushiSeikyuSQL after the
        ' lines were already inserted.
        dr("SEIKYU_MONTH") = Format(DateTime.Parse(_SEIKYU_DATE), "yyyy/MM/01")
        dr("SEIKYU_DATE") = Format(DateTime.Parse(_SEIKYU_DATE), "yyyy/MM/dd")
        ' Unlike setSeikyuPara, the expected payment date is formatted to date only, so the time
        ' part is dropped; the day offset is the same company setting.
        dr("NYUKIN_YOTEI_DATE") = Format(DateTime.Parse(_SEIKYU_DATE).AddDays(CommonMdl.sCompanyInfo.Nyukindatekbn), "yyyy/MM/dd")
        dr("SEIKYU_GAKU_TOTAL") = _SEIKYU_GAKU_TOTAL
        dr("NYUKIN_GAKU_TOTAL") = 0
        dr("NYUKIN_FLG") = 0
        ' The owner header starts with SEIKYUSHO_HAKKO_FLG 0 and a fixed SAKUSEI_MOTO_FUNC of 1,
        ' the value chkOwnerSeikyu filters on.
        dr("SEIKYUSHO_HAKKO_FLG") = 0
        dr("SAKUSEI_MOTO_FUNC") = 1
        dr("DFG") = 0
        dr("CREATEID") = CommonMdl.sLoginInfo.LoginUserID
        dr("CREATEDATE") = _CREATEDATE
        dr("UPDATEID") = CommonMdl.sLoginInfo.LoginUserID
        dr("UPDATETIME") = _CREATEDATE

        dr("TIMEOUT") = _strTimeout

        dt.Rows.Add(dr)

        Return dt

    End Function

End Class
