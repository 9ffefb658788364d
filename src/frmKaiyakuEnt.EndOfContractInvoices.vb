' Creates and removes billing records (bill headers and their detail rows) from the contract
' billing rows of the previous contract sequence. getKeiyakuOnce reads those rows by payment
' class. setSeikyum and setSeikyu turn them into one-row tables, and com.insSeikyum and
' com.insSeikyu write them. All database work goes through the SqlCommand the caller passes in,
' and every bill takes a new ID from Common.getSeq. getSeikyu_koshin and delSeikyu_koshin delete
' existing bills from the contract start month on, and makeSeikyu_Cycle repeats bill creation once
' per month. Each method shows and logs its own exceptions and reports failure as False or
' Nothing.
Imports System.Text
Imports log4net
Imports System.Reflection

Partial Public Class frmKaiyakuEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 契約終了の処理を行います。
    ''' </summary>
    Private Function makeSeikyu_Once(ByVal command As SqlClient.SqlCommand _
                                    , ByVal _seq As Decimal _
                                    , ByVal _kyseq As Integer _
                                    , ByVal _CreateDate As Date _
                                    , ByVal _strTimeout As String _
                                    ) As Boolean

        ' Creates a single bill for one-off charges. Details from classes 1 and 31 are added to
        ' the total, details from class 32 are subtracted, and the header is written last with the
        ' total. Every detail shares one billing ID and is numbered through _intSeikyuSeq. Returns
        ' False on an ID failure, a failed insert or any exception.
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Dim _Result As Boolean = True
        Dim _dtbPData As DataTable
        Dim _dtbSeikyu As DataTable
        ' Detail numbers start at 1 and rise by one for every row passed to setSeikyum, even after
        ' an insert has failed, so the numbers stay contiguous within the bill.
        Dim _intSeikyuSeq As Integer = 1

        ' Running total in Decimal. Example: a class 1 row of 1000 + 100 tax and a class 31 row of
        ' 500 + 50 give 1650; a qualifying class 32 row of 200 + 20 then brings the header total
        ' to 1430.
        Dim _totalSeikyu As Decimal = Decimal.Parse(CStr(0))

        Try
            Dim _dcmSeikyuid As Decimal

            '-------------------------------------------------------------------------------
            ' 請求ID採番の取得
            '-------------------------------------------------------------------------------
            _dcmSeikyuid = Common.getSeq(command)

            ' Common.getSeq signals failure with -1, and the method stops before anything is
            ' inserted under that value.
            If _dcmSeikyuid = -1 Then
                MessageBox.Show("採番取得エラー")
                log.Error("採番取得エラー")
                Return False
            End If

            ' 保証金、鍵交換費
            Dim dbt As DataTable = Me.getKeiyakuOnce(command, 1)
            ' If getKeiyakuOnce failed it returned Nothing, so reading Rows throws into the Catch
            ' below and the method returns False.
            For i As Integer = 0 To dbt.Rows.Count - 1
                ' Rows without an item are skipped entirely: they take no detail number and add
                ' nothing to the total.
                If String.IsNullOrWhiteSpace(dbt.Rows(i).Item("NYUKIN_ITEM")) Then
                    Continue For
                End If

                _dtbPData = setSeikyum(_dcmSeikyuid, _intSeikyuSeq, dbt.Rows(i), _CreateDate, _strTimeout)
                ' After one insert fails, later inserts are skipped but the loop keeps running, so
                ' numbering and the total still advance; the False result is what reaches the
                ' caller.
                If _Result = True Then _Result = com.insSeikyum(command, _dtbPData)

                _intSeikyuSeq = _intSeikyuSeq + 1

                _totalSeikyu = _totalSeikyu + com.FncConvZeno(dbt.Rows(i).Item("SEIKYU_GAKU")) _
                                            + com.FncConvZeno(dbt.Rows(i).Item("TAX_GAKU"))
            Next

            ' 家賃等引継ぎ分
            ' 退去時精算、更新時更新契約分
            dbt = Me.getKeiyakuOnce(command, 31)
            For i As Integer = 0 To dbt.Rows.Count - 1
                If String.IsNullOrWhiteSpace(dbt.Rows(i).Item("NYUKIN_ITEM")) Then
                    Continue For
                End If

                _dtbPData = setSeikyum(_dcmSeikyuid, _intSeikyuSeq, dbt.Rows(i), _CreateDate, _strTimeout)
                If _Result = True Then _Result = com.insSeikyum(command, _dtbPData)

                _intSeikyuSeq = _intSeikyuSeq + 1

                _totalSeikyu = _totalSeikyu + com.FncConvZeno(dbt.Rows(i).Item("SEIKYU_GAKU")) _
                                            + com.FncConvZeno(dbt.Rows(i).Item("TAX_GAKU"))
            Next

            ' 保証人代理情報提供サービス分無料期間分
            dbt = Me.getKeiyakuOnce(command, 32)
            ' Class 32 rows are only looked at while every insert so far has succeeded.
            If _Result = True Then
                For i As Integer = 0 To dbt.Rows.Count - 1
                    If String.IsNullOrWhiteSpace(dbt.Rows(i).Item("NYUKIN_ITEM")) Then
                        Continue For
                    End If

                    ' Only rows whose NYUKIN_KBN converts to 6 or 98 become details; all other
                    ' class 32 rows are ignored.
                    If FncConvZeno(dbt.Rows(i).Item("NYUKIN_KBN")).Equals(6) Or FncConvZeno(dbt.Rows(i).Item("NYUKIN_KBN")).Equals(98) Then

                        _dtbPData = setSeikyum(_dcmSeikyuid, _intSeikyuSeq, dbt.Rows(i), _CreateDate, _strTimeout)
                        If _Result = True Then _Result = com.insSeikyum(command, _dtbPData)

                        _intSeikyuSeq = _intSeikyuSeq + 1
                        _totalSeikyu = _totalSeikyu - com.FncConvZeno(dbt.Rows(i).Item("SEIKYU_GAKU")) _
                                                    - com.FncConvZeno(dbt.Rows(i).Item("TAX_GAKU"))
                    End If
                Next
            End If

            '-------------------------------------------------------------------------------
            ' 請求レコードの作成 
            '-------------------------------------------------------------------------------
            If _Result = True Then

                ' dbt still holds the class 32 rows here. When there are none, the class 1 rows
                ' are fetched again so the header can take its contract start and billing-month
                ' setting from them. If that query is also empty, no header is written and the
                ' detail result is returned.
                If dbt.Rows.Count = 0 Then
                    dbt = getKeiyakuOnce(command, 1)
                End If

                If dbt.Rows.Count > 0 Then
                    ' The billing month is the 1st of the month of KEIYAKU_KIKAN_FROM, formatted
                    ' as text and parsed back. getSeikyuMonth derives the billing date from that
                    ' month and SEIKYU_MONTH_KBN.
                    Dim _Seikyudate As Date = getSeikyuMonth(Date.Parse(Format(dbt.Rows(0).Item("KEIYAKU_KIKAN_FROM"), "yyyy/MM/01")), FncConvZeno(dbt.Rows(0).Item("SEIKYU_MONTH_KBN")))

                    ' The owner ID comes straight from the form's text box and is converted on the
                    ' call to the Decimal parameter. HIWARI_KBN is 1 for this bill, while
                    ' insSeikyu_koshin and makeSeikyu_Cycle pass 0.
                    _dtbSeikyu = setSeikyu(_dcmSeikyuid _
                                         , _seq _
                                         , _kyseq _
                                         , txtOwn_id.Text _
                                         , Format(dbt.Rows(0).Item("KEIYAKU_KIKAN_FROM"), "yyyy/MM/01") _
                                         , _Seikyudate _
                                         , _totalSeikyu _
                                         , 1 _
                                         , _CreateDate _
                                         , _strTimeout _
                                         )
                    _Result = com.insSeikyu(command, _dtbSeikyu)
                End If
            End If

            Return _Result
        Catch ex As Exception
            ' Every exception, including one caused by a Nothing table from getKeiyakuOnce, is
            ' shown to the user, logged with its stack trace, and returned as False.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 契約請求情報を取得する
    ''' </summary>
    ''' <param name="_class">対象データの区分</param>
    Private Function getKeiyakuOnce(ByVal command As SqlClient.SqlCommand _
                                  , ByVal _class As Integer _
                                  ) As DataTable

        '-------------------------------------------------------------------------------
        ' ログ出力宣言 
        '-------------------------------------------------------------------------------
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try
            Dim _strSQL As StringBuilder = New StringBuilder

            _strSQL.Append("SELECT NYUKIN_ITEM, SEIKYU_GAKU, TAX_KBN, TAX_RATE, TAX_GAKU, NYUKIN_KBN, KEIYAKU_KIKAN_FROM, SEIKYU_MONTH_KBN, SEIKYUSAKI_ID ")
            _strSQL.Append("FROM T_KEIYAKU_SEIKYU a ")
            _strSQL.Append("LEFT JOIN T_KEIYAKU b ON a.KEIYAKU_ID = b.KEIYAKU_ID AND a.KY_SEQ = b.KY_SEQ ")
            ' Only rows with DFG 0 and the requested NYUKIN_CLASS are returned. The LEFT JOIN
            ' keeps billing rows that have no matching T_KEIYAKU row, and for those
            ' KEIYAKU_KIKAN_FROM and SEIKYU_MONTH_KBN come back as NULL.
            _strSQL.Append("WHERE a.KEIYAKU_ID = @KEIYAKU_ID AND a.KY_SEQ = @KY_SEQ AND a.DFG = " & CStr(0) & " AND NYUKIN_CLASS = @NYUKIN_CLASS")

            Dim _prmList = CreateParamDataTable()
            AddParamDataTable(_prmList, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            ' Queries target the previous contract sequence, which is the sequence text box minus
            ' one; for example "3" becomes 2. Non-numeric text makes CDbl throw, and the method
            ' then returns Nothing.
            AddParamDataTable(_prmList, "@KY_SEQ", SqlDbType.SmallInt, CDbl(txtKy_seq.Text) - 1)
            AddParamDataTable(_prmList, "@NYUKIN_CLASS", SqlDbType.SmallInt, _class)
            Dim _data As DataTable = GetDataTable(command, _strSQL.ToString(), _prmList)

            ' mdlCommandTextWithParameters is logged only after the query has run.
            log.Info(mdlCommandTextWithParameters)

            Return _data
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            ' On failure the method returns Nothing, not an empty table, so callers have to handle
            ' both.
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' 請求明細を作成する
    ''' </summary>
    Private Function setSeikyum(ByVal _dcmSeikyuid As Decimal _
                                , ByVal _intSeikyuSeq As Integer _
                                , ByVal row As DataRow _
                                , ByVal _CreateDate As Date _
                                , ByVal _strTimeout As String) As DataTable

        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Dim _dtbTable As DataTable = New DataTable

        Try
            ' 請求明細フォーマットの展開
            makePtable(_dtbTable)

            ' makePtable has to run first so the new row has the detail columns that are assigned
            ' below.
            Dim _dtbRow As DataRow = _dtbTable.NewRow()

            _dtbRow("SEIKYU_ID") = _dcmSeikyuid
            _dtbRow("SEQ_NO") = _intSeikyuSeq
            _dtbRow("SEIKYUSAKI_ID") = row("SEIKYUSAKI_ID")
            _dtbRow("NYUKIN_ITEM") = row("NYUKIN_ITEM")
            _dtbRow("SEIKYU_GAKU") = com.FncConvZeno(row("SEIKYU_GAKU"))
            _dtbRow("TAX_KBN") = row("TAX_KBN")
            ' A database NULL arrives as DBNull rather than Nothing, so it passes this test. Its
            ' ToString is empty, so the IIf below stores "" for it, just as it does for blank
            ' text.
            If IsNothing(row("TAX_RATE")) Then
                _dtbRow("TAX_RATE") = ""
            Else
                _dtbRow("TAX_RATE") = IIf(String.IsNullOrWhiteSpace(row("TAX_RATE").ToString), "", row("TAX_RATE"))
            End If
            If IsNothing(row("TAX_GAKU")) Then
                _dtbRow("TAX_GAKU") = ""
            Else
                _dtbRow("TAX_GAKU") = IIf(String.IsNullOrWhiteSpace(row("TAX_GAKU").ToString), "", row("TAX_GAKU"))
            End If
            ' NYUKIN_KBN is copied as it is, including DBNull, because IsNothing does not catch
            ' DBNull.
            _dtbRow("NYUKIN_KBN") = IIf(IsNothing(row("NYUKIN_KBN")), "", row("NYUKIN_KBN"))
            _dtbRow("NYUKIN_GAKU") = 0
            _dtbRow("SOKIN_END_FLG") = 0
            _dtbRow("BIKO") = String.Empty
            _dtbRow("DFG") = 0
            _dtbRow("CREATEID") = sLoginInfo.LoginUserID
            ' Creation and update stamps both use the caller's _CreateDate, so every row written
            ' in one run carries the same time.
            _dtbRow("CREATEDATE") = _CreateDate
            _dtbRow("UPDATEID") = sLoginInfo.LoginUserID
            _dtbRow("UPDATETIME") = _CreateDate
            _dtbRow("TIMEOUT") = _strTimeout

            _dtbTable.Rows.Add(_dtbRow)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
        End Try

        ' On an exception the table is still returned, without its row if the failure came before
        ' Rows.Add, and callers insert whatever they receive.
        Return _dtbTable
    End Function

    ''' <summary>
    ''' 請求を作成する
    ''' </summary>
    Private Function setSeikyu(ByVal _dcmSeikyuid As Decimal _
                             , ByVal _seq As Decimal _
                             , ByVal _kyseq As Integer _
                             , ByVal _dcmOwnid As Decimal _
                             , ByVal _Seikyutsuki As Date _
                             , ByVal _Seikyudate As Date _
                             , ByVal _SEIKYU_GAKU_TOTAL As Decimal _
                             , ByVal _HIWARI_KBN As Integer _
                             , ByVal _CREATEDATE As Date _
                             , ByVal _strTimeout As String) As DataTable

        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Dim _dtbTable As DataTable = New DataTable

        Try

            ' Columns added without a type hold String values. The month and date columns are
            ' typed Date, so SEIKYU_MONTH can be read back as a Date when the payment date is
            ' derived below.
            With _dtbTable
                .Columns.Add("SEIKYU_ID")                 ' --R    請求id
                .Columns.Add("KEIYAKU_ID")                ' 契約id
                .Columns.Add("KY_SEQ")                    ' --R    契約seqno
                .Columns.Add("OWNER_ID")                  ' --R    所有id
                .Columns.Add("SEIKYU_MONTH", GetType(Date)) ' --R    請求年月
                .Columns.Add("SEIKYU_DATE", GetType(Date))  ' --R    請求日正
                .Columns.Add("SEIKYU_GAKU_TOTAL")         ' --R    請求額総合計
                .Columns.Add("NYUKIN_GAKU_TOTAL")         ' --R    入金額総合計
                .Columns.Add("NYUKIN_FLG")                ' --R    完納フラグ
                .Columns.Add("NYUKIN_YOTEI_DATE", GetType(Date)) ' --R    入金予定日
                .Columns.Add("SEIKYUSHO_HAKKO_FLG")       ' --R    請求書発行フラグ
                .Columns.Add("SAKUSEI_MOTO_FUNC")         ' --R    作成元機能
                .Columns.Add("HIWARI_KBN")                ' --R    日割り計算区分
                .Columns.Add("DFG")                       '        削除フラグ
                .Columns.Add("CREATEID")                  '        作成者id
                .Columns.Add("CREATEDATE", GetType(Date))           '        作成日時
                .Columns.Add("UPDATEID")                              '        更新者id
                .Columns.Add("UPDATETIME", GetType(Date))           '        更新日時
                .Columns.Add("TIMEOUT")                             '        TIMEOUT
            End With

            Dim _dtbRow As DataRow = _dtbTable.NewRow

            _dtbRow("SEIKYU_ID") = _dcmSeikyuid
            ' KEIYAKU_ID takes the caller's _seq value.
            _dtbRow("KEIYAKU_ID") = _seq
            _dtbRow("KY_SEQ") = _kyseq
            _dtbRow("OWNER_ID") = _dcmOwnid
            _dtbRow("SEIKYU_MONTH") = _Seikyutsuki
            _dtbRow("SEIKYU_DATE") = _Seikyudate
            ' The expected payment date is the last day of the billing month: take its 1st, add
            ' one month, then step back one day. A billing month in February gives the 28th or
            ' 29th of February.
            Dim nyuukin_date As Date = New Date(_dtbRow("SEIKYU_MONTH").Year, _dtbRow("SEIKYU_MONTH").Month, 1)
            Dim _Yoteidate As DateTime = nyuukin_date.AddMonths(1).AddDays(-1)
            _dtbRow("NYUKIN_YOTEI_DATE") = _Yoteidate
            _dtbRow("SEIKYU_GAKU_TOTAL") = _SEIKYU_GAKU_TOTAL
            _dtbRow("NYUKIN_GAKU_TOTAL") = 0  '入金情報の変更時に 使う
            _dtbRow("NYUKIN_FLG") = 0       '入金情報の変更時に 使う
            ' The invoice-issued flag and the source function are fixed at 1 for every bill built
            ' here.
            _dtbRow("SEIKYUSHO_HAKKO_FLG") = 1
            _dtbRow("SAKUSEI_MOTO_FUNC") = 1
            _dtbRow("HIWARI_KBN") = _HIWARI_KBN
            _dtbRow("DFG") = 0
            _dtbRow("CREATEID") = sLoginInfo.LoginUserID
            _dtbRow("CREATEDATE") = _CREATEDATE
            _dtbRow("UPDATEID") = sLoginInfo.LoginUserID
            _dtbRow("UPDATETIME") = _CREATEDATE
            _dtbRow("TIMEOUT") = _strTimeout

            _dtbTable.Rows.Add(_dtbRow)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
        End Try

        ' As in setSeikyum, an exception still returns the table, possibly without its row.
        Return _dtbTable

    End Function

    ''' <summary>
    ''' 請求情報の削除
    ''' </summary>
    Private Function delSeikyu_koshin(ByVal command As SqlClient.SqlCommand, ByVal _strTimeout As String) As Boolean

        '-------------------------------------------------------------------------------
        ' ログ出力宣言 
        '-------------------------------------------------------------------------------
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Dim _Result As Boolean = True

        Try
            Dim _strSQL As New StringBuilder
            ' A Nothing result means the lookup failed, and the deletion is reported as failed. An
            ' empty table deletes nothing and returns True.
            Dim _Selecdata As DataTable = Me.getSeikyu_koshin(command, txtKeiyaku_id.Text)
            If _Selecdata Is Nothing Then Return False

            For i As Integer = 0 To _Selecdata.Rows.Count - 1
                ' For each bill the details are deleted before the header. Once any delete fails,
                ' all remaining deletes are skipped.
                If _Result = True Then _Result = com.delSeikyum(command, _Selecdata.Rows(i).Item("SEIKYU_ID"), _strTimeout)
                If _Result = True Then _Result = com.delSeikyu(command, _Selecdata.Rows(i).Item("SEIKYU_ID"), _strTimeout)
            Next
            Return _Result

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 請求情報の取得
    ''' </summary>
    Private Function getSeikyu_koshin(ByVal command As SqlClient.SqlCommand _
                                , ByVal _KEIYAKU_ID As String _
                                ) As DataTable

        ' On error Nothing is returned instead of this empty table, so the delete reports
        ' failure.
        getSeikyu_koshin = New DataTable

        '-------------------------------------------------------------------------------
        ' ログ出力宣言 
        '-------------------------------------------------------------------------------
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try
            Dim _strSQL As New StringBuilder
            _strSQL.Append("SELECT ")
            _strSQL.Append("  T_SEIKYU.SEIKYU_ID ")
            _strSQL.Append(" FROM ")
            _strSQL.Append("   T_KEIYAKU ")
            _strSQL.Append("  ,T_SEIKYU ")
            ' Selects the IDs of bills on the previous contract sequence whose billing month is on
            ' or after the month of the contract start shown in the list form's current row.
            _strSQL.Append("WHERE T_KEIYAKU.KEIYAKU_ID = @KEIYAKU_ID ")
            _strSQL.Append("  AND T_KEIYAKU.KY_SEQ = @KY_SEQ ")
            _strSQL.Append("  AND T_SEIKYU.KEIYAKU_ID = T_KEIYAKU.KEIYAKU_ID ")
            _strSQL.Append("  AND T_SEIKYU.KY_SEQ = T_KEIYAKU.KY_SEQ ")
            _strSQL.Append("  AND SEIKYU_MONTH   >= @SEIKYU_MONTH ")

            Dim _prmList = CreateParamDataTable()
            AddParamDataTable(_prmList, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(_prmList, "@KY_SEQ", SqlDbType.SmallInt, CDbl(txtKy_seq.Text) - 1)
            ' The grid's start date is moved to the 1st of its month, so a start on the 20th still
            ' matches a bill dated the 1st of that month. With no current row in the grid this
            ' line throws, and Nothing is returned.
            AddParamDataTable(_prmList, "@SEIKYU_MONTH", SqlDbType.Date, Format(Date.Parse(_frmKL.dgvKeiyakuList.Rows(_frmKL.dgvKeiyakuList.CurrentRow.Index).Cells("colKeiyaku_start").Value), "yyyy/MM/01"))
            getSeikyu_koshin = GetDataTable(command, _strSQL.ToString(), _prmList)
            log.Info(mdlCommandTextWithParameters)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace.ToString)
            getSeikyu_koshin = Nothing
        End Try
    End Function

    ''' <summary>
    ''' 請求情報の取り込み
    ''' </summary>
    Private Function insSeikyu_koshin(ByVal command As SqlClient.SqlCommand _
                                      , ByVal _seq As Decimal _
                                      , ByVal _kyseq As Integer _
                                      , ByVal _CreateDate As Date _
                                      , ByVal _strTimeout As String) As Boolean

        '-------------------------------------------------------------------------------
        ' ログ出力宣言 
        '-------------------------------------------------------------------------------
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        ' Builds a single bill from the class 3 rows of the previous contract sequence. Each
        ' non-blank row becomes a detail and adds its amount plus tax to the total. The header is
        ' written only when at least one detail was built.
        Dim _Result As Boolean = True
        Dim _dtbPData As DataTable
        Dim _dtbSeikyu As DataTable
        Dim _intSeikyuSeq As Integer = 1

        Dim _totalSeikyu As Decimal = Decimal.Parse(CStr(0))

        Dim _Ownid As Decimal
        ' Becomes True once any non-blank row has been processed, and decides whether a header is
        ' written.
        Dim _EndSeikyu As Boolean = False
        Try
            Dim _dcmSeikyuid As Decimal

            '-------------------------------------------------------------------------------
            ' 請求ID採番の取得
            '-------------------------------------------------------------------------------
            _dcmSeikyuid = Common.getSeq(command)

            ' 退去精算を取得
            Dim dbt As DataTable = Me.getKeiyakuOnce(command, 3)
            ' The ID is checked only after the class 3 query, so that query runs even when
            ' numbering has failed.
            If _dcmSeikyuid = -1 Then
                MessageBox.Show("採番取得エラー")
                log.Error("採番取得エラー")
                Return False
            End If

            ' 更新分作成
            For i As Integer = 0 To dbt.Rows.Count - 1
                ' 空行は読み飛ばす
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(dbt.Rows(i).Item("NYUKIN_ITEM"))) Then
                    Continue For
                End If

                _dtbPData = setSeikyum(_dcmSeikyuid, _intSeikyuSeq, dbt.Rows(i), _CreateDate, _strTimeout)

                If _Result = True Then _Result = com.insSeikyum(command, _dtbPData)

                _intSeikyuSeq = _intSeikyuSeq + 1

                _totalSeikyu = _totalSeikyu + com.FncConvZeno(dbt.Rows(i).Item("SEIKYU_GAKU")) _
                                            + com.FncConvZeno(dbt.Rows(i).Item("TAX_GAKU"))

                _EndSeikyu = True
            Next

            If _EndSeikyu = True Then
                ' The owner, billing month and billing-month setting all come from row 0, even if
                ' that row was skipped as blank. The owner is looked up through getOwnid, whereas
                ' makeSeikyu_Once uses the text box.
                _Ownid = getOwnid(command, dbt.Rows(0).Item("KEIYAKU_KIKAN_FROM"))

                Dim _Seikyudate As Date

                _Seikyudate = getSeikyuMonth(Date.Parse(Format(dbt.Rows(0).Item("KEIYAKU_KIKAN_FROM"), "yyyy/MM/01")), FncConvZeno(dbt.Rows(0).Item("SEIKYU_MONTH_KBN")))

                If _Result = True Then
                    _dtbSeikyu = setSeikyu(_dcmSeikyuid _
                                         , _seq _
                                         , _kyseq _
                                         , _Ownid _
                                         , Format(dbt.Rows(0).Item("KEIYAKU_KIKAN_FROM"), "yyyy/MM/01") _
                                         , _Seikyudate _
                                         , _totalSeikyu _
                                         , 0 _
                                         , _CreateDate _
                                         , _strTimeout)
                    _Result = com.insSeikyu(command, _dtbSeikyu)
                End If

            End If

            ' When every row is blank, nothing is inserted and True is returned.
            Return _Result
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes one bill per month from _fDate through _tDate for a fixed set of charge rows. Each
    ''' month takes its own billing ID and inserts a detail for every row of _data, with no blank
    ''' skipping here. It then writes a header whose SEIKYU_MONTH is that month's date and whose
    ''' total is the month's amounts plus tax. For example, three monthly steps and two rows of
    ''' 10000 + 1000 give three bills of 22000 each. The Boolean result is returned as Object.
    ''' </summary>
    Private Function makeSeikyu_Cycle(ByVal command As SqlClient.SqlCommand _
                                    , ByVal _seq As Decimal _
                                    , ByVal _kyseq As Integer _
                                    , ByVal dcmOwnid As Decimal _
                                    , ByVal _CreateDate As Date _
                                    , ByVal _strTimeout As String _
                                    , ByVal _fDate As Date _
                                    , ByVal _tDate As Date _
                                    , ByVal _data As DataTable) As Object

        '-------------------------------------------------------------------------------
        ' ログ出力宣言 
        '-------------------------------------------------------------------------------
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Dim _Result As Boolean = True

        Try
            Dim _dtbPData As DataTable
            Dim _dtbSeikyu As DataTable
            Dim _intSeikyuSeq As Integer = 1

            Dim _totalSeikyu As Decimal = New Decimal '0

            Dim _dateCur As Date = _fDate
            ' Dates step by AddMonths(1), which keeps the day of _fDate where it can. A start on
            ' the 31st drops to a shorter month's last day, and later steps keep that smaller day.
            ' A month is included only while its stepped date is not later than _tDate.
            While _dateCur <= _tDate
                Dim _dcmSeikyuid = Common.getSeq(command)
                If _dcmSeikyuid = -1 Then
                    MessageBox.Show("採番取得エラー")
                    log.Error("採番取得エラー")
                    Return False
                End If

                ' 請求月
                Dim _queuedSeikyu As DateTime = getSeikyuMonth(Date.Parse(CStr(_dateCur)), FncConvZeno(_data.Rows(0).Item("SEIKYU_MONTH_KBN")))

                ' データ作り込み
                For i As Integer = 0 To _data.Rows.Count - 1
                    _dtbPData = setSeikyum(_dcmSeikyuid, _intSeikyuSeq, _data.Rows(i), _CreateDate, _strTimeout)
                    ' After a failed insert, later months still take IDs but write nothing, and
                    ' False is returned.
                    If _Result = True Then _Result = com.insSeikyum(command, _dtbPData)

                    _intSeikyuSeq = _intSeikyuSeq + 1
                    _totalSeikyu = _totalSeikyu + com.FncConvZeno(_data.Rows(i).Item("SEIKYU_GAKU")) _
                                                + com.FncConvZeno(_data.Rows(i).Item("TAX_GAKU"))
                Next

                If _Result = True Then

                    _dtbSeikyu = setSeikyu(_dcmSeikyuid _
                                         , _seq _
                                         , _kyseq _
                                         , dcmOwnid _
                                         , _dateCur _
                                         , _queuedSeikyu _
                                         , _totalSeikyu _
                                         , 0 _
                                         , _CreateDate _
                                         , _strTimeout)
                    _Result = com.insSeikyu(command, _dtbSeikyu)
                End If

                ' インクリメント
                _dateCur = _dateCur.AddMonths(1)
                ' Numbering and the total restart for each month's bill.
                _intSeikyuSeq = 1
                _totalSeikyu = New Decimal
            End While

            Return _Result
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' スプレッドのキーイベント(数字制限)
    ''' </summary>
    Private Sub TextEditCtrl_dgvKaiyakutsuki_koujo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' When the form-level colNo is 1 or 4, the key goes to NumericText_KeyPress for numeric
        ' filtering; keys in any other column are left untouched.
        Select Case colNo
            Case 1, 4
                NumericText_KeyPress(sender, e)
        End Select

    End Sub

End Class
