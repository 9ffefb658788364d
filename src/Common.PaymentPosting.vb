' Posts customer payments against billing records and reverses such postings, sending every SQL
' statement through the one SqlCommand the caller supplies. fncNyukin gets a new payment number
' and runs two offset passes, fncSousai and then fncJishaSousai, which links open own-company
' payments in T_JISHA_PAY to the billing. It then writes one payment line per outstanding billing
' detail, updates the billing tables, and adds deposit history and a payment header. The offset
' passes and the payment loop share the payment number and a running line counter passed ByRef, so
' the lines they write are numbered one after another. fncdelNyukin reverses a posting; in both
' flows each step runs only while every earlier step has returned True.
Option Explicit On
Imports System.Text
Imports System.Data.SqlClient
Imports System.Reflection.Emit
Imports REMS.CommonConst
Imports REMS.CommonStruct
Imports log4net

Partial Public Class Common
    ''' <summary>
    ''' Reverses one payment posting described by _pDr and returns True only if every step succeeds.
    ''' setParame (mode 3) builds a single parameter table that feeds every step, including the
    ''' own-company offset clearing in delJishaSiharai. On any exception it shows the message, logs
    ''' it and returns False.
    ''' </summary>
    Public Function fncdelNyukin(ByVal command As SqlCommand _
                                           , ByVal _pDr As DataRow _
                                           , ByVal _CreateDate As Date _
                                           , ByVal _strTimeout As String) As Boolean
        Dim util As New Common()

        Dim _Result As Boolean = False      '処理結果
        Dim pSeikyum As DataTable           '請求Ｍテーブル パラメータ
        Dim seq As Decimal
        Dim pNyukinm As DataTable           '入金Ｍテーブル パラメータ
        Dim pNyukin As DataTable            '入金Ｍテーブル パラメータ
        Dim GachiCnt As Integer

        'ログオブジェクト
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            '「請求内訳Ｍ」「請求Ｍ」の入金関連項目のセット
            pSeikyum = setParame(_pDr, _CreateDate, _strTimeout, 3)
            ' The billing detail and billing tables are updated first, while the payment-line rows
            ' still exist, and the lines and history are deleted afterwards; each later step is
            ' skipped once _Result turns False.
            _Result = upSeikyum(command, pSeikyum)

            '「請求Ｔ」の入金関連項目のセット
            If _Result Then
                _Result = upSeikyu(command, pSeikyum)

            End If

            '「入金Ｍ」に対象のレコードを削除
            If _Result Then
                _Result = delNyukinm(command, pSeikyum)
            End If
            '「入金履歴データ」から対象のレコードを削除
            If _Result Then
                _Result = delDepositHist(command, pSeikyum)
            End If
            '「入金Ｔ」レコードが存在しない場合
            If _Result Then
                ' Counts the payment lines still left for this payment number: with none left the
                ' payment header is deleted, otherwise the header is updated.
                GachiCnt = getNyukinCount(command, pSeikyum).Rows.Count()
                If GachiCnt = 0 Then
                    _Result = delNyukin(command, pSeikyum)
                Else
                    _Result = uplNyukin(command, pSeikyum)
                End If
            End If
            '自社支払い消込の取消し
            If _Result Then
                ' Unlinks the own-company payments that upJishaSiharai marked with this payment's
                ' ID and line number, so chkJishaSousai can pick them up again later.
                _Result = delJishaSiharai(command, pSeikyum)
            End If

            If _Result Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    '****************************************************************
    '* 機能：自社消込
    '* 返り値：True-成功、False-失敗
    '* 機能説明：
    '*　引数： command As sqlCommand  入力　SQLコマンド
    '****************************************************************
    Public Function fncJishaSousai(ByVal command As SqlCommand _
                             , ByVal _seq As Decimal _
                             , ByRef _wRow As Integer _
                             , ByVal _SEIKYU_ID As Decimal _
                             , ByVal _NyukinDate As Date _
                             , ByVal _createDate As Date _
                             , ByVal _strTimeout As String) As Boolean

        ' Posts one offset line for each open own-company payment that chkJishaSousai finds for
        ' _SEIKYU_ID, and stops at the first one that fails. If chkJishaSousai hit an error it
        ' returns an empty table, so the loop does nothing and the result stays True.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim _Result As Boolean = True
        Dim dtJisha As New DataTable
        Try
            If _Result Then
                dtJisha = chkJishaSousai(command, _SEIKYU_ID)
            End If

            '対象レコードの数だけ処理
            For ii As Integer = 0 To dtJisha.Rows.Count - 1

                ' _wRow is passed ByRef, and doJishaSousai advances it by one for each row, so the
                ' line numbers carry on from those fncSousai already used.
                _Result = doJishaSousai(command, _seq, _wRow, dtJisha.Rows(ii), _NyukinDate, _createDate, _strTimeout)
                If Not _Result Then Exit For

            Next

            If _Result Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
            log.Error(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Posts one own-company payment row (drSousai, taken from chkJishaSousai) as a payment line
    ''' with entry kind 98, charged against a single outstanding billing detail. It then updates the
    ''' billing tables and marks the T_JISHA_PAY row with (seq, wRow). If no outstanding detail
    ''' matches, dt.Rows(0) throws and the catch returns False.
    ''' </summary>
    Private Function doJishaSousai(ByVal command As SqlCommand _
                                    , ByVal seq As Decimal _
                                    , ByRef wRow As Integer _
                                    , ByVal drSousai As DataRow _
                                    , ByVal _NyukinDate As Date _
                                    , ByVal _createDate As Date _
                                    , ByVal _strTimeout As String) As Boolean
        Dim sb As New StringBuilder()
        Dim pSeikyum As DataTable           '請求ＫＫテーブル パラメータ
        Dim dt As New DataTable
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim _Result As Boolean = True
        Dim pNyukin As New DataTable
        Dim pNyukinm As New DataTable
        Dim util As New Common()

        Try

            '請求Ｍテーブルから残存金額を取得
            sb.Append("SELECT  ")
            ' TOP 1 with ORDER BY NYUKIN_ITEM picks the outstanding detail with the lowest item
            ' value. Only details whose tax-inclusive amount minus the amount already paid is
            ' above zero are eligible.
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
            ' Details with NYUKIN_KBN 6 or 98 are skipped; 98 is the same value this method passes
            ' as the entry kind to setNyukinmPara.
            sb.Append("  AND NYUKIN_KBN NOt IN (" + CType(6, String) + ", " + CType(98, String) + ") ")
            ' When the own-company payment names a SOSAI_NYUKINITEM, the search is limited to that
            ' item; the same test at the parameter step adds @NYUKIN_ITEM, so the SQL and the
            ' parameters always agree.
            If Not String.IsNullOrWhiteSpace(util.FncConvEmpty(drSousai("SOSAI_NYUKINITEM"))) Then
                sb.Append("  AND NYUKIN_ITEM = @NYUKIN_ITEM ")
            End If
            sb.Append("ORDER BY NYUKIN_ITEM ")

            Dim param As DataTable = Nothing
            param = CreateParamDataTable()
            AddParamDataTable(param, "@SEIKYU_ID", SqlDbType.Decimal, drSousai("SEIKYU_ID"))
            If Not String.IsNullOrWhiteSpace(util.FncConvEmpty(drSousai("SOSAI_NYUKINITEM"))) Then
                AddParamDataTable(param, "@NYUKIN_ITEM", SqlDbType.Decimal, drSousai("SOSAI_NYUKINITEM"))
            End If
            dt = GetDataTable(command, sb.ToString, param)
            log.Info(mdlCommandTextWithParameters)

            '入金Ｍテーブル設定用一括パラメータ作成
            If _Result Then
                ' The amount posted is the own-company payment's MISHU (PAY_GAKU + TAX_GAKU), not
                ' the detail's outstanding balance. For example, a payment of 3000 with 300 tax
                ' posts 3300 against the chosen detail.
                pNyukinm = setNyukinmPara(seq _
                                            , wRow _
                                            , dt.Rows(0)("SEIKYU_ID") _
                                            , dt.Rows(0)("SEQ_NO") _
                                            , CType(98, String) _
                                            , drSousai("MISHU") _
                                            , "" _
                                            , _createDate _
                                            , _strTimeout _
                                            )

                '「入金Ｍ」にレコードの追加
                _Result = insNyukinm(command, pNyukinm)

            End If

            '「請求内訳Ｍ」「請求Ｍ」の入金関連項目のセット
            If _Result Then
                _Result = upSeikyum(command, pNyukinm)
            End If

            '「請求Ｔ」の入金関連項目のセット
            If _Result Then
                _Result = upSeikyu(command, pNyukinm)
            End If

            '自社支払テーブルの更新
            If _Result Then
                ' drSousai("SEQ_NO") holds the T_JISHA_PAY PAY_ID, because chkJishaSousai aliases
                ' it that way; seq and wRow become the offset payment ID and line number.
                _Result = upJishaSiharai(command, drSousai("SEQ_NO"), seq, wRow, _strTimeout)
            End If

            ' wRow is advanced even when a step failed; the caller stops its loop on False in any
            ' case.
            wRow = wRow + 1

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
            log.Error(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try

        If _Result Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Clears SOSAI_NYUKIN_ID and SOSAI_SEQ_NO on every T_JISHA_PAY row linked to the payment ID
    ''' and line number taken from the first row of _pDt. The command timeout also comes from that
    ''' row's TIMEOUT column.
    ''' </summary>
    Private Function delJishaSiharai(ByVal command As SqlCommand _
                                    , ByVal _pDt As DataTable) As Boolean


        Dim dt As New DataTable
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim util As New Common()
        Try

            Dim sb As New StringBuilder()

            sb.Append("UPDATE ")
            sb.Append("T_JISHA_PAY ")
            sb.Append("SET ")
            sb.Append(" SOSAI_NYUKIN_ID = NULL ")
            sb.Append(",SOSAI_SEQ_NO = NULL ")
            sb.Append("WHERE ")
            sb.Append("    SOSAI_NYUKIN_ID = @SOSAI_NYUKIN_ID ")
            sb.Append("AND SOSAI_SEQ_NO    = @SOSAI_SEQ_NO ")
            Dim param As DataTable = CreateParamDataTable()
            ' FncConvZeno converts the key values before binding. In this file it is also used as
            ' a numeric value wherever a missing value should count as zero.
            AddParamDataTable(param, "@SOSAI_NYUKIN_ID", SqlDbType.Decimal, util.FncConvZeno(_pDt.Rows(0)("NYUKIN_ID")))
            AddParamDataTable(param, "@SOSAI_SEQ_NO", SqlDbType.SmallInt, util.FncConvZeno(_pDt.Rows(0)("NYUKIN_SEQ")))
            If Not ExecSqlCommand(command, sb.ToString, param, CType(_pDt.Rows(0)("TIMEOUT"), String)) Then

                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
            log.Error(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Links one own-company payment (PAY_ID) to a payment line by setting its offset payment ID
    ''' and line number. From then on, chkJishaSousai no longer returns that row.
    ''' </summary>
    Public Function upJishaSiharai(ByVal command As SqlCommand _
                                    , ByVal _PAY_ID As Decimal _
                                    , ByVal _SOSAI_NYUKIN_ID As Decimal _
                                    , ByVal _SOSAI_SEQ_NO As Integer _
                                    , ByVal _strTimeout As String) As Boolean
        Dim dt As New DataTable
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            Dim sb As New StringBuilder()

            sb.Append("UPDATE ")
            sb.Append("T_JISHA_PAY ")
            sb.Append("SET ")
            sb.Append(" SOSAI_NYUKIN_ID = @SOSAI_NYUKIN_ID ")
            sb.Append(",SOSAI_SEQ_NO = @SOSAI_SEQ_NO ")
            sb.Append("WHERE ")
            sb.Append(" PAY_ID = @PAY_ID ")
            Dim param As DataTable = CreateParamDataTable()
            AddParamDataTable(param, "@PAY_ID", SqlDbType.Decimal, _PAY_ID)
            AddParamDataTable(param, "@SOSAI_NYUKIN_ID", SqlDbType.Decimal, _SOSAI_NYUKIN_ID)
            AddParamDataTable(param, "@SOSAI_SEQ_NO", SqlDbType.SmallInt, _SOSAI_SEQ_NO)
            If Not ExecSqlCommand(command, sb.ToString, param, _strTimeout) Then

                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
            log.Error(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Lists the own-company payments that can be offset against billing _SEIKYU_ID, shaped like
    ''' billing detail rows (SEIKYU_ID, SEQ_NO, SEIKYUSAKI_ID, MISHU) for doJishaSousai. On an error
    ''' it returns the table in whatever state it had reached.
    ''' </summary>
    Private Function chkJishaSousai(ByVal command As SqlCommand _
                                    , ByVal _SEIKYU_ID As Decimal) As DataTable
        Dim dt As New DataTable
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim sb As New StringBuilder()
            'INSERT、UPDATE、DELETE 以外の場合
            sb.Append("SELECT  ")
            ' The billing ID is written into the select list as a constant column, so every
            ' returned row carries the SEIKYU_ID that doJishaSousai binds later.
            sb.Append(CType(_SEIKYU_ID, String) & " AS SEIKYU_ID, ")
            sb.Append(" PAY_ID AS SEQ_NO, ")
            sb.Append(" PAYEE_ID AS SEIKYUSAKI_ID, ")
            sb.Append(" ISNULL(PAY_GAKU, 0) AS SEIKYU_GAKU, ")
            sb.Append(" ISNULL(TAX_GAKU, 0) AS TAX_GAKU, ")
            sb.Append(" 0 AS NYUKIN_GAKU, ")
            sb.Append(" ISNULL(PAY_GAKU, 0) + ISNULL(TAX_GAKU, 0) AS MISHU, ")
            sb.Append(" SOSAI_NYUKINITEM ")
            sb.Append(" FROM T_JISHA_PAY ")
            sb.Append("WHERE PAY_MONTH  = (SELECT SEIKYU_MONTH FROM T_SEIKYU WHERE SEIKYU_ID = @SEIKYU_ID ) ")
            sb.Append("  AND KEIYAKU_ID = (SELECT KEIYAKU_ID FROM T_SEIKYU WHERE SEIKYU_ID = @SEIKYU_ID ) ")
            sb.Append("  AND KY_SEQ     = (SELECT KY_SEQ FROM T_SEIKYU WHERE SEIKYU_ID = @SEIKYU_ID ) ")
            sb.Append("  AND PAY_KBN    = 100 ")
            sb.Append("  AND PAYEE_ID   = (SELECT SEIKYUSAKI_ID FROM T_SEIKYUM WHERE SEIKYU_ID = @SEIKYU_ID AND SEQ_NO = 1 ) ")
            ' Only payments not yet linked to any payment line and having DFG 0 are returned; this
            ' is what keeps one payment from being offset twice.
            sb.Append("  AND SOSAI_NYUKIN_ID IS NULL ")
            sb.Append("  AND SOSAI_SEQ_NO IS NULL ")
            sb.Append("  AND DFG        = " & CType(0, String) & " ")

            Dim param As DataTable = CreateParamDataTable()
            AddParamDataTable(param, "@SEIKYU_ID", SqlDbType.Decimal, _SEIKYU_ID)
            dt = GetDataTable(command, sb.ToString, param)
            log.Info(mdlCommandTextWithParameters)

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
            log.Error(ex.Message)
            log.Error(ex.StackTrace)
        End Try

        ' Returns an empty table when nothing matches or the query failed.
        Return dt

    End Function
    ''' <summary>
    ''' Posts a payment against billing _pDt and returns a NyukinResult holding success and the
    ''' payment number, or False and -1 on failure. _Type other than 0 pays every outstanding detail
    ''' of the first billing in full. _Type 0 pays the listed details, taking amounts from the grid
    ''' row or from each source row's NYUKIN_GAKU.
    ''' </summary>
    Public Function fncNyukin(ByVal command As SqlCommand _
                                 , ByVal _pDt As DataTable _
                                 , ByVal _NyukinDate As Date _
                                 , ByVal _Nyukin_KBN As Integer _
                                 , ByVal _Type As Integer _
                                 , ByVal _createDate As Date _
                                 , ByVal _strTimeout As String _
                                 , Optional ByVal _SURPLUS_ID As String = "" _
                                 , Optional row As DataGridViewRow = Nothing _
                                 ) As CommonStruct.NyukinResult
        'ログオブジェクト
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim _Result As Boolean = True
        Dim pNyukinm As New DataTable       '入金Ｍテーブル パラメータ
        Dim pNyukin As DataTable            '入金Ｍテーブル パラメータ
        Dim _KBN As String                  '入金区分
        Dim drNyukin As DataTable           '入金Ｔテーブル パラメータ
        Dim drNyukinm As DataRow            '入金Ｍテーブル
        Dim UpDateFlg As Boolean = False    '請求Ｍ更新フラッグ
        ' -1 marks both a failed number allocation and a failed result.
        Dim _Seq As Decimal = -1D
        Dim _NyukinGaku As Decimal = 0D
        Dim _WRow As Integer = 1
        Dim dt As DataTable
        Dim result As New NyukinResult()


        Try

            ' A new payment number is allocated before anything is written; the same _Seq becomes
            ' the ID of the payment lines, the history and the header.
            _Seq = getSeq_Nyukin(command)
            If _Seq = -1 Then
                MessageBox.Show("採番取得エラー")
                log.Error("採番取得エラー")
                result.SetNyukinResult(False, -1, "")
                Return result
            End If
            '相殺処理
            If _Result Then
                ' _WRow is shared ByRef with both offset passes, so offset lines take numbers 1,
                ' 2, … and the payment lines below continue the count.
                _Result = fncSousai(command, _Seq, _WRow, _pDt.Rows(0).Item("SEIKYU_ID"), _NyukinDate, _createDate, _strTimeout)
            End If
            '自社支払相殺処理
            If _Result Then
                ' The billing ID comes from the first row of _pDt only.
                _Result = fncJishaSousai(command, _Seq, _WRow, _pDt.Rows(0).Item("SEIKYU_ID"), _NyukinDate, _createDate, _strTimeout)
            End If
            '入金処理
            'input 請求ID,請求内訳SEQ 出力 請求ID,請求内訳SEQ,請求未収
            If _Type <> 0 Then
                If _Result Then

                    ' With _Type not 0, chkSeikyu leaves out the SEQ_NO filter and returns every
                    ' outstanding detail of the billing. _pDt is replaced by that result, which
                    ' the history and header steps use later.
                    _pDt = chkSeikyu(command, _pDt.Rows(0)("SEIKYU_ID"), _pDt.Rows(0)("SEIKYU_SEQ_NO"), _Type)

                    For i As Integer = 0 To _pDt.Rows.Count - 1

                        ' Each detail is paid its full outstanding MISHU, and the header total is
                        ' their sum.
                        _NyukinGaku = _NyukinGaku + _pDt.Rows(i)("MISHU")

                        If _Result Then
                            pNyukinm = setNyukinmPara(_Seq _
                                        , _WRow _
                                        , _pDt.Rows(i)("SEIKYU_ID") _
                                        , _pDt.Rows(i)("SEIKYU_SEQ_NO") _
                                        , _Nyukin_KBN _
                                         , _pDt.Rows(i)("MISHU") _
                                        , _SURPLUS_ID _
                                        , _createDate _
                                        , _strTimeout _
                                        )

                            '「入金Ｍ」にレコードの追加
                            _Result = insNyukinm(command, pNyukinm)

                        End If

                        '「請求内訳Ｍ」「請求Ｍ」の入金関連項目のセット
                        If _Result Then
                            _Result = upSeikyum(command, pNyukinm)
                            UpDateFlg = True
                        End If

                        '「請求Ｔ」の入金関連項目のセット
                        If _Result Then
                            _Result = upSeikyu(command, pNyukinm)
                        End If

                        '入金結果の登録
                        If _Result Then
                            ' A grid row means the payment came from an import; each line is then
                            ' also recorded in T_IMP_RESULT under the same _Seq and _WRow.
                            If row Is Nothing = False Then
                                _Result = insImpResult(command, row, _createDate, _strTimeout, _Seq, _WRow, pNyukinm)
                            End If
                        End If
                        _WRow = _WRow + 1
                    Next
                End If
            Else
                If _Result Then
                    ' srcDt keeps the original list, because _pDt is overwritten with each query
                    ' result inside the loop.
                    Dim srcDt As DataTable = _pDt
                    Dim _NyukinGaku2 As Decimal = 0
                    Dim lastDt As DataTable = Nothing
                    For idx As Integer = 0 To srcDt.Rows.Count - 1
                        If Not row Is Nothing Then
                            ' With a grid row, the amount entered in colHIKIOTOSHI_GAKU is read
                            ' only at idx 0. What is left of it then carries across all source
                            ' rows and their details.
                            _pDt = chkSeikyu(command, srcDt.Rows(idx)("SEIKYU_ID"), srcDt.Rows(idx)("SEIKYU_SEQ_NO"), _Type)
                            If idx = 0 Then
                                _NyukinGaku2 = FncConvZeno(row.Cells("colHIKIOTOSHI_GAKU").Value)
                            End If
                        Else
                            ' Without a grid row, the source row's NYUKIN_GAKU is handed to
                            ' chkSeikyu, which returns it as MISHU when it is non-zero. That same
                            ' value becomes the amount posted on each returned detail.
                            _pDt = chkSeikyu(command, srcDt.Rows(idx)("SEIKYU_ID"), srcDt.Rows(idx)("SEIKYU_SEQ_NO"), _Type, srcDt.Rows(idx)("NYUKIN_GAKU"))
                            _NyukinGaku2 = FncConvZeno(srcDt.Rows(idx)("NYUKIN_GAKU"))
                        End If

                        For i As Integer = 0 To _pDt.Rows.Count - 1
                            Dim gaku As Decimal = FncConvZeno(_pDt.Rows(i)("MISHU"))
                            If Not row Is Nothing Then
                                ' The entered amount is spent on the details in query order. For
                                ' example, 15000 against MISHU 10000 and 8000 posts 10000, then
                                ' 5000, and any later details get 0.
                                If _NyukinGaku2.CompareTo(gaku) >= 0 Then
                                    '入力金額>=明細金額
                                    _NyukinGaku2 = _NyukinGaku2 - gaku
                                Else
                                    '入力金額<明細金額
                                    gaku = _NyukinGaku2
                                    _NyukinGaku2 = 0
                                End If
                            Else
                                ' gaku is the source row's NYUKIN_GAKU whatever the detail's
                                ' outstanding balance is.
                                gaku = _NyukinGaku2
                            End If

                            _NyukinGaku = _NyukinGaku + gaku

                            If _Result Then
                                pNyukinm = setNyukinmPara(_Seq _
                                            , _WRow _
                                            , _pDt.Rows(i)("SEIKYU_ID") _
                                            , _pDt.Rows(i)("SEIKYU_SEQ_NO") _
                                            , _Nyukin_KBN _
                                            , gaku.ToString() _
                                            , _SURPLUS_ID _
                                            , _createDate _
                                            , _strTimeout _
                                            )

                                '「入金Ｍ」にレコードの追加
                                _Result = insNyukinm(command, pNyukinm)

                            End If

                            '「請求内訳Ｍ」「請求Ｍ」の入金関連項目のセット
                            If _Result Then
                                _Result = upSeikyum(command, pNyukinm)
                                UpDateFlg = True
                            End If

                            '「請求Ｔ」の入金関連項目のセット
                            If _Result Then
                                _Result = upSeikyu(command, pNyukinm)
                            End If

                            '入金結果の登録
                            If _Result Then
                                If row Is Nothing = False Then
                                    _Result = insImpResult(command, row, _createDate, _strTimeout, _Seq, _WRow, pNyukinm)
                                End If
                            End If
                            _WRow = _WRow + 1
                        Next
                        ' A source row whose query returns no details leaves lastDt unchanged, so
                        ' the history and header fall back to the last non-empty result.
                        If _pDt.Rows.Count > 0 Then lastDt = _pDt
                    Next
                    If lastDt IsNot Nothing Then _pDt = lastDt
                End If
            End If

            '「入金履歴データ」にレコードの追加
            If _Result AndAlso _pDt.Rows.Count > 0 AndAlso Not String.IsNullOrWhiteSpace(FncConvEmpty(_pDt.Rows(0)("KEIYAKU_ID"))) Then
                ' History lines are numbered again from 1, separately from the payment-line
                ' numbering. History is written only when the first remaining detail has a
                ' KEIYAKU_ID.
                _WRow = 1
                If _Type <> 0 Then
                    'マルチレコード処理
                    For i As Integer = 0 To _pDt.Rows.Count - 1
                        If _Result Then
                            _Result = insDepositHist(command, _pDt.Rows(i), _NyukinDate, _createDate, _strTimeout, _Seq, _WRow)
                        End If
                        _WRow = _WRow + 1
                    Next
                Else
                    ' For _Type = 0, _pDt holds only the result of the last source row's query that returned a line, so
                    ' one history row is written for that line.
                    _Result = insDepositHist(command, _pDt.Rows(0), _NyukinDate, _createDate, _strTimeout, _Seq, _WRow)
                End If
            End If

            ' The header is written only if at least one detail reached the billing update. Its
            ' amount is the accumulated _NyukinGaku, and its billing ID comes from the first row
            ' of the final _pDt.
            If UpDateFlg AndAlso _pDt.Rows.Count > 0 Then
                '入金Ｔテーブル設定用一括パラメータ作成
                drNyukin = setNyukinPara(_Seq _
                             , Format(_NyukinDate, "yyyy/MM/dd") _
                             , _NyukinGaku _
                             , "" _
                             , _pDt.Rows(0)("SEIKYU_ID") _
                             , _createDate _
                             , _strTimeout _
                             )

                '「入金Ｔ」にレコードの追加
                If _Result Then
                    _Result = insNyukin(command, drNyukin)
                End If
            End If

            If _Result Then
                result.SetNyukinResult(True, _Seq, "")
                Return result
            Else
                result.SetNyukinResult(False, -1, "")
                Return result
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
            log.Error(ex.Message)
            log.Error(ex.StackTrace)
            result.SetNyukinResult(False, -1, "")
            Return result
        End Try
    End Function

    ''' <summary>
    ''' Returns billing detail lines of _seikyuid that still have an outstanding balance, joined to
    ''' T_SEIKYU for KEIYAKU_ID and KY_SEQ. The IDs arrive as strings and are parsed here.
    ''' </summary>
    Private Function chkSeikyu(ByVal command As SqlCommand _
                                , ByVal _seikyuid As String _
                                , ByVal _seqno As String _
                                , ByVal _Type As Integer _
                                , Optional ByVal _Nyukingaku As String = "") As DataTable

        Dim dt As New DataTable
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim util As New Common()

        Try

            Dim sb As New StringBuilder()

            'INSERT、UPDATE、DELETE 以外の場合
            sb.Append("SELECT ")
            sb.Append(" T_SEIKYUM.SEIKYU_ID, ")
            sb.Append(" T_SEIKYUM.SEQ_NO AS SEIKYU_SEQ_NO, ")
            sb.Append(" SEIKYUSAKI_ID, ")
            sb.Append(" ISNULL(SEIKYU_GAKU, 0)  AS KINGAKU, ")
            sb.Append(" ISNULL(TAX_GAKU, 0)    AS TAX_GAKU, ")
            sb.Append(" ISNULL(NYUKIN_GAKU, 0) AS NYUKIN_GAKU, ")
            ' An empty or zero _Nyukingaku makes MISHU the computed outstanding balance; otherwise
            ' the given amount is returned as MISHU on every row.
            If util.FncConvZeno(_Nyukingaku) = 0 Then
                sb.Append(" ISNULL(SEIKYU_GAKU,0) + ISNULL(TAX_GAKU,0) - ISNULL(NYUKIN_GAKU,0) AS MISHU, ")
            Else
                ' The amount goes through Decimal.Parse and is inserted as a literal in the select
                ' list, so text that is not a number throws here.
                sb.Append(CType(Decimal.Parse(_Nyukingaku), String) & "  AS MISHU, ")
            End If
            sb.Append(" T_SEIKYUM.NYUKIN_ITEM,")
            sb.Append(" T_SEIKYU.KEIYAKU_ID,")
            sb.Append(" T_SEIKYU.KY_SEQ")
            sb.Append(" FROM T_SEIKYU,T_SEIKYUM ")
            sb.Append("WHERE T_SEIKYUM.SEIKYU_ID = @SEIKYU_ID ")
            ' Only _Type 0 limits the result to the one detail line _seqno; every other type
            ' returns all the billing's qualifying lines.
            If _Type = 0 Then
                sb.Append("  AND T_SEIKYUM.SEQ_NO = @SEQ_NO ")
            End If
            sb.Append("  AND T_SEIKYU.SEIKYU_ID = T_SEIKYUM.SEIKYU_ID ")
            sb.Append("  AND T_SEIKYUM.DFG = " & CType(0, String) & " ")
            sb.Append("  AND ISNULL(SEIKYU_GAKU,0) + ISNULL(TAX_GAKU,0) - ISNULL(NYUKIN_GAKU,0) > 0 ")
            sb.Append("  AND NYUKIN_KBN NOt IN (" + CType(6, String) + ", " + CType(98, String) + ") ")

            Dim param As DataTable = CreateParamDataTable()
            AddParamDataTable(param, "@SEIKYU_ID", SqlDbType.Decimal, Decimal.Parse(_seikyuid))
            If _Type = 0 Then
                AddParamDataTable(param, "@SEQ_NO", SqlDbType.SmallInt, Integer.Parse(_seqno))
            End If

            dt = GetDataTable(command, sb.ToString, param)
            log.Info(mdlCommandTextWithParameters)

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
            log.Error(ex.StackTrace.ToString)
            Throw
        End Try

        ' On error, including unparsable IDs, the exception is passed on to the caller.
        Return dt

    End Function
    ''' <summary>
    ''' Records one import reconciliation row that links the imported grid line (colIMP_ID,
    ''' colIMP_SEQ_NO) to payment line (_seq, wRow). Its ID comes from getSeq_Result, and -1 from
    ''' that call is treated as failure.
    ''' </summary>
    Public Function insImpResult(ByVal command As SqlCommand _
                                    , ByVal _pDt As DataGridViewRow _
                                    , ByVal _CreateDate As Date _
                                    , ByVal _strTimeout As String _
                                    , ByVal _seq As Decimal _
                                    , ByVal wRow As Integer _
                                    , ByVal pNyukinm As DataTable) As Boolean

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim resultID As Decimal = -1D
            resultID = getSeq_Result(command)
            If resultID = -1 Then
                MessageBox.Show("採番取得エラー")
                log.Error("採番取得エラー")
                Return False
            End If

            Dim sb As New StringBuilder()

            sb.Append("INSERT INTO T_IMP_RESULT ")
            sb.Append("(IMP_RESULT_ID")
            sb.Append(",IMP_ID")
            sb.Append(",SEQ_NO")
            sb.Append(",KESHIKOMIGAKU")
            sb.Append(",NYUKIN_ID")
            sb.Append(",NYUKIN_SEQ_NO")
            sb.Append(",CREATEID")
            sb.Append(",CREATEDATE")
            sb.Append(",UPDATEID")
            sb.Append(",UPDATETIME")
            sb.Append(" ) VALUES ")
            sb.Append("(@IMP_RESULT_ID")
            sb.Append(",@IMP_ID")
            sb.Append(",@SEQ_NO")
            sb.Append(",@KESHIKOMIGAKU")
            sb.Append(",@NYUKIN_ID")
            sb.Append(",@NYUKIN_SEQ_NO")
            sb.Append(",@CREATEID")
            sb.Append(",@CREATEDATE")
            sb.Append(",@UPDATEID")
            sb.Append(",@UPDATETIME")
            sb.Append(" ) ")

            Dim param As DataTable = CreateParamDataTable()
            AddParamDataTable(param, "@IMP_RESULT_ID", SqlDbType.Decimal, resultID)
            AddParamDataTable(param, "@IMP_ID", SqlDbType.Int, _pDt.Cells("colIMP_ID").Value)
            AddParamDataTable(param, "@SEQ_NO", SqlDbType.SmallInt, _pDt.Cells("colIMP_SEQ_NO").Value)
            ' The reconciled amount is the KINGAKU of the parameter row built by setNyukinmPara
            ' for this payment line.
            AddParamDataTable(param, "@KESHIKOMIGAKU", SqlDbType.Decimal, pNyukinm.Rows(0)("KINGAKU"))
            AddParamDataTable(param, "@NYUKIN_ID", SqlDbType.Decimal, _seq)
            ' wRow must be the same value passed to setNyukinmPara for this line so that the
            ' result points at the correct payment line; fncNyukin advances it only after this
            ' call.
            AddParamDataTable(param, "@NYUKIN_SEQ_NO", SqlDbType.Int, wRow)
            AddParamDataTable(param, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(param, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
            AddParamDataTable(param, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(param, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)
            If Not ExecSqlCommand(command, sb.ToString, param, _strTimeout) Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function


End Class
