' Builds one-row DataTables holding an invoice header and its detail lines from this contract
' entry form. setSeikyuPara builds the header row from the values passed in, and works out the
' payment due date and a payment status from the two totals. The five setSeikyum_ builders each
' call makePtable to lay down the same detail schema, then fill one row from cells of a
' DataGridViewRow. setSeikyum_Gyosha differs: it takes the amounts as arguments and the payer id
' from a form text box. Every builder stamps sLoginInfo.LoginUserID as creator and updater, uses
' the caller's date for both timestamps and copies the timeout string through. On any exception a
' builder shows the message, logs the stack trace and still returns its table, which then has
' columns but no row.
Imports REMS.CommonMdl
Imports System.Data.SqlClient

Partial Public Class frmKeiyakuEnt
    Inherits Form

    'ｱｶｳﾝﾄ対応_phase2_CHANGE_FROM ------------------------------------------------------------------------------
    ''' <summary>
    ''' 請求管理データの登録パラメータ設定
    ''' </summary>
    ''' <param name="_dcmSeikyuid"></param>
    ''' <param name="_seq"></param>
    ''' <param name="_kyseq"></param>
    ''' <param name="_dcmOwnid"></param>
    ''' <param name="_Seikyutsuki"></param>
    ''' <param name="_Seikyudate"></param>
    ''' <param name="_SEIKYU_GAKU_TOTAL"></param>
    ''' <param name="_NYUKIN_GAKU_TOTAL"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function setSeikyuPara(ByVal _dcmSeikyuid As Decimal, ByVal _seq As Decimal,
                                   ByVal _kyseq As Integer, ByVal _dcmOwnid As Decimal,
                                   ByVal _Seikyutsuki As Date, ByVal _Seikyudate As Date,
                                   ByVal _SEIKYU_GAKU_TOTAL As Decimal, ByVal _NYUKIN_GAKU_TOTAL As Decimal,
                                   ByVal _HIWARI_KBN As Integer, ByVal _CREATEDATE As Date,
                                   ByVal _strTimeout As String) As DataTable

        ' The logger is named after the running method through reflection, so a logged stack trace
        ' says which builder failed; it is created before Try so the Catch block can use it.
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim dtSetnyuryoku As New DataTable

        Try
            ' Columns added without a type default to String, so the Decimal ids, amounts and
            ' flags assigned below are stored as text; only the columns given GetType(Date) hold
            ' real Date values.
            dtSetnyuryoku.Columns.Add("SEIKYU_ID")                                      '請求ID
            dtSetnyuryoku.Columns.Add("KEIYAKU_ID")                                     '契約ID(連番）
            dtSetnyuryoku.Columns.Add("KY_SEQ")                                         '契約SEQ
            dtSetnyuryoku.Columns.Add("OWNER_ID")                                       'オーナーID
            dtSetnyuryoku.Columns.Add("SEIKYU_MONTH", GetType(Date))                    '対象月
            dtSetnyuryoku.Columns.Add("SEIKYU_DATE", GetType(Date))                     '請求日
            dtSetnyuryoku.Columns.Add("SEIKYU_GAKU_TOTAL")                              '請求金額
            dtSetnyuryoku.Columns.Add("NYUKIN_GAKU_TOTAL")                              '入金額
            dtSetnyuryoku.Columns.Add("NYUKIN_FLG")                                     '入金フラグ
            dtSetnyuryoku.Columns.Add("NYUKIN_YOTEI_DATE", GetType(Date))               '入金予定日
            dtSetnyuryoku.Columns.Add("SEIKYUSHO_HAKKO_FLG")                            '請求書発行フラグ
            dtSetnyuryoku.Columns.Add("SAKUSEI_MOTO_FUNC")                              '作成元機能
            dtSetnyuryoku.Columns.Add("HIWARI_KBN")                                     '日割り区分
            dtSetnyuryoku.Columns.Add("DFG")                                            '削除フラグ
            dtSetnyuryoku.Columns.Add("CREATEID")                                       '作成者
            dtSetnyuryoku.Columns.Add("CREATEDATE", GetType(Date))                      '作成日
            dtSetnyuryoku.Columns.Add("UPDATEID")                                       '更新者
            dtSetnyuryoku.Columns.Add("UPDATETIME", GetType(Date))                      '更新日
            dtSetnyuryoku.Columns.Add("TIMEOUT")                                        'ﾀｲﾑｱｳﾄ
            '1行目
            Dim newRow As DataRow = dtSetnyuryoku.NewRow
            ' The row is filled completely before Rows.Add at the end, so a failure on any
            ' assignment leaves the returned table with its schema but zero rows.
            newRow.Item("SEIKYU_ID") = _dcmSeikyuid
            newRow.Item("KEIYAKU_ID") = _seq
            newRow.Item("KY_SEQ") = _kyseq
            newRow.Item("OWNER_ID") = _dcmOwnid
            newRow.Item("SEIKYU_MONTH") = _Seikyutsuki
            newRow.Item("SEIKYU_DATE") = _Seikyudate
            '入金予定日のセット
            Dim dtum As New Date(newRow.Item("SEIKYU_MONTH").Year, newRow.Item("SEIKYU_MONTH").Month, 1)
            ' One month forward from day 1, then one day back, gives the last day of the billing
            ' month: a SEIKYU_MONTH in a 30-day month gives day 30, and one in February of a leap
            ' year gives day 29.
            Dim dtmNyukinyoteibi As Date = (dtum.AddMonths(1)).AddDays(-1)
            newRow.Item("NYUKIN_YOTEI_DATE") = dtmNyukinyoteibi
            newRow.Item("SEIKYU_GAKU_TOTAL") = _SEIKYU_GAKU_TOTAL
            newRow.Item("NYUKIN_GAKU_TOTAL") = _NYUKIN_GAKU_TOTAL
            '入金フラグセット
            If _NYUKIN_GAKU_TOTAL = 0 Then
                newRow.Item("NYUKIN_FLG") = 0                       '未入金
            ElseIf _SEIKYU_GAKU_TOTAL = _NYUKIN_GAKU_TOTAL Then
                newRow.Item("NYUKIN_FLG") = 1                       '入金済み
            ElseIf _SEIKYU_GAKU_TOTAL > _NYUKIN_GAKU_TOTAL Then
                newRow.Item("NYUKIN_FLG") = 2                       '一部入金
            ElseIf _SEIKYU_GAKU_TOTAL < _NYUKIN_GAKU_TOTAL Then
                newRow.Item("NYUKIN_FLG") = 3                       '過入金
            End If
            ' These two flags are fixed constants and do not depend on any argument.
            newRow.Item("SEIKYUSHO_HAKKO_FLG") = 1
            newRow.Item("SAKUSEI_MOTO_FUNC") = 1
            newRow.Item("HIWARI_KBN") = _HIWARI_KBN
            newRow.Item("DFG") = 0
            ' A new record gets the same user as creator and updater, and _CREATEDATE as both its
            ' creation time and its update time.
            newRow.Item("CREATEID") = sLoginInfo.LoginUserID
            newRow.Item("CREATEDATE") = _CREATEDATE
            newRow.Item("UPDATEID") = sLoginInfo.LoginUserID
            newRow.Item("UPDATETIME") = _CREATEDATE
            ' The timeout string is stored unchanged in its own column so that it travels with the
            ' row.
            newRow.Item("TIMEOUT") = _strTimeout
            dtSetnyuryoku.Rows.Add(newRow)

        Catch ex As Exception
            ' The exception is not rethrown. The caller must check for an empty Rows collection to
            ' detect the failure.
            MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace)
        End Try
        ' The table is returned whether or not the row was added, so this function always returns
        ' an object and never Nothing.
        Return dtSetnyuryoku
    End Function
    'ｱｶｳﾝﾄ対応_phase2_CHANGE_TO -------------------------------------------------------------------------------

    ''' <summary>
    ''' PTABLEのdatatable定義
    ''' </summary>
    ''' <param name="pDt"></param>
    ''' <remarks></remarks>
    Private Sub makePtable(ByVal pDt As DataTable)
        ' Defines the schema shared by every detail builder. It must be called once on a fresh
        ' DataTable, because adding a column name a second time raises DuplicateNameException. All
        ' columns except the two timestamps are untyped and so hold strings, which is why the
        ' builders can put "" into TAX_RATE and TAX_GAKU.
        pDt.Columns.Add("SEIKYU_ID")          '請求ID
        pDt.Columns.Add("SEQ_NO")             '書式の入力MAX+1
        pDt.Columns.Add("SEIKYUSAKI_ID")      '請求先ID
        pDt.Columns.Add("NYUKIN_ITEM")        '入金項目
        pDt.Columns.Add("SEIKYU_GAKU")        '請求額
        pDt.Columns.Add("TAX_KBN")            '消費税区分
        pDt.Columns.Add("TAX_RATE")           '消費税率
        pDt.Columns.Add("TAX_GAKU")           '消費税額
        pDt.Columns.Add("NYUKIN_KBN")         '入金区分
        pDt.Columns.Add("NYUKIN_GAKU")        '入金額
        pDt.Columns.Add("SOKIN_END_FLG")      '送金済みフラグ
        pDt.Columns.Add("BIKO")               '備考
        pDt.Columns.Add("DFG")                '削除フラグ
        pDt.Columns.Add("CREATEID")           '作成者
        pDt.Columns.Add("CREATEDATE", GetType(Date))          '作成日
        pDt.Columns.Add("UPDATEID")           '更新者
        pDt.Columns.Add("UPDATETIME", GetType(Date))          '更新日
        pDt.Columns.Add("TIMEOUT")           'タイムアウト
    End Sub


    'ｱｶｳﾝﾄ対応_phase2_CHANGE_FROM ------------------------------------------------------------------------------
    ''' <summary>
    ''' 請求データ　よくよくデータセット
    ''' </summary>
    ''' <remarks></remarks>
    Private Function setSeikyum_Yokutsuki(ByVal _dcmSeikyuid As Decimal, ByVal _intSeikyuSeq As Integer, ByVal row As DataGridViewRow, ByVal _CreateDate As Date, ByVal _strTimeout As String) As DataTable
        ' Fills one detail row from the txtYokutsuki_/cmbYokutsuki_ cells of the given row. If the
        ' grid lacks a named column, Cells throws, the Catch block reports it, and the caller gets
        ' an empty table.
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim dtSetnyuryoku As New DataTable

        Try
            makePtable(dtSetnyuryoku)
            '1行目セット
            Dim newRow As DataRow = dtSetnyuryoku.NewRow
            newRow.Item("SEIKYU_ID") = _dcmSeikyuid
            newRow.Item("SEQ_NO") = _intSeikyuSeq
            ' The payer id and payment item are copied raw from the cells, with no blank handling,
            ' unlike the tax and category fields below.
            newRow.Item("SEIKYUSAKI_ID") = row.Cells("txtYokutsuki_Seikyu").Value
            newRow.Item("NYUKIN_ITEM") = row.Cells("cmbYokutsuki_Nyukin").Value
            ' The amount goes through com.FncConvZeno instead of being copied raw, so whatever
            ' that conversion yields is what is stored as SEIKYU_GAKU.
            newRow.Item("SEIKYU_GAKU") = com.FncConvZeno(row.Cells("txtYokutsuki_Seikyugaku").Value)
            ' A one-line IIf works here because neither branch touches a member of the cell value.
            ' A missing category becomes "".
            newRow.Item("TAX_KBN") = IIf(IsNothing(row.Cells("cmbYokutsuki_Zeikubun").Value), "", row.Cells("cmbYokutsuki_Zeikubun").Value)
            ' An If is wrapped around the IIf because IIf evaluates both of its arguments, so
            ' calling ToString on a Nothing value inside a single IIf would throw. A value that is
            ' blank or only whitespace is also stored as "".
            If IsNothing(row.Cells("cmbYokutsuki_Zeiritsu").Value) Then
                newRow.Item("TAX_RATE") = ""
            Else
                newRow.Item("TAX_RATE") = IIf(String.IsNullOrWhiteSpace(row.Cells("cmbYokutsuki_Zeiritsu").Value.ToString), "", row.Cells("cmbYokutsuki_Zeiritsu").Value)
            End If
            ' This guards the tax amount the same way: both Nothing and whitespace-only text
            ' become "", and anything else is copied as entered.
            If IsNothing(row.Cells("txtYokutsuki_Zeigaku").Value) Then
                newRow.Item("TAX_GAKU") = ""
            Else
                newRow.Item("TAX_GAKU") = IIf(String.IsNullOrWhiteSpace(row.Cells("txtYokutsuki_Zeigaku").Value.ToString), "", row.Cells("txtYokutsuki_Zeigaku").Value)
            End If
            newRow.Item("NYUKIN_KBN") = IIf(IsNothing(row.Cells("cmbYokutsuki_Nyukinkubun").Value), "", row.Cells("cmbYokutsuki_Nyukinkubun").Value)
            ' A newly built detail line always starts with no payment received and not yet
            ' remitted, whatever the grid shows.
            newRow.Item("NYUKIN_GAKU") = 0                              '入金額
            newRow.Item("SOKIN_END_FLG") = 0                            '送金済みフラグ
            newRow.Item("BIKO") = String.Empty                          '備考
            newRow.Item("DFG") = 0                              '削除フラグ
            newRow.Item("CREATEID") = sLoginInfo.LoginUserID    '作成者
            ' The caller's date is used for both creation and update, so all lines built in one
            ' save share one timestamp.
            newRow.Item("CREATEDATE") = _CreateDate             '作成日(システム日付)
            newRow.Item("UPDATEID") = sLoginInfo.LoginUserID    '更新者
            newRow.Item("UPDATETIME") = _CreateDate             '更新日(システム日付)
            newRow.Item("TIMEOUT") = _strTimeout                'タイムアウト
            dtSetnyuryoku.Rows.Add(newRow)

        Catch ex As Exception
            ' The failure is reported and swallowed here, and the partly built row is discarded
            ' because Rows.Add was never reached.
            MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace)
        End Try
        Return dtSetnyuryoku
    End Function
    'ｱｶｳﾝﾄ対応_phase2_CHANGE_TO -------------------------------------------------------------------------------


    'ｱｶｳﾝﾄ対応_phase2_CHANGE_FROM ------------------------------------------------------------------------------
    ''' <summary>
    ''' 請求データ　当月分データセット
    ''' </summary>
    ''' <remarks></remarks>
    Private Function setSeikyum_Tougetsu(ByVal _dcmSeikyuid As Decimal, ByVal _intSeikyuSeq As Integer, ByVal row As DataGridViewRow, ByVal _CreateDate As Date, ByVal _strTimeout As String, _kbn As Integer) As DataTable
        ' Fills one detail row from the txtTougetsu_/cmbTougetsu_ cells. _kbn chooses which amount
        ' cells are the source of the billed amount and the tax amount.
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim dtSetnyuryoku As New DataTable

        Try
            makePtable(dtSetnyuryoku)
            '1行目セット
            Dim newRow As DataRow = dtSetnyuryoku.NewRow
            newRow.Item("SEIKYU_ID") = _dcmSeikyuid
            newRow.Item("SEQ_NO") = _intSeikyuSeq
            newRow.Item("SEIKYUSAKI_ID") = row.Cells("txtTougetsu_Seikyu").Value                 '請求先ID
            newRow.Item("NYUKIN_ITEM") = row.Cells("cmbTougetsu_Nyukin").Value                   '入金項目
            ' When _kbn is 1, the row uses the regular billed-amount cell. When it is 2, the row
            ' uses the free-rent amount minus the hidden free-rent tax cell. Any other _kbn
            ' matches no Case, so SEIKYU_GAKU stays DBNull.
            Select Case _kbn
                Case 1      '通常時
                    newRow.Item("SEIKYU_GAKU") = com.FncConvZeno(row.Cells("txtTougetsu_Seikyugaku").Value)  '請求額
                Case 2      '登録時
                    ' If the two cells convert to 11000 and 1000, SEIKYU_GAKU becomes 10000. The
                    ' tax is taken out here because, in case 2, TAX_GAKU below is filled from that
                    ' same hidden tax cell.
                    newRow.Item("SEIKYU_GAKU") = com.FncConvZeno(row.Cells("txtTougetsu_Freerent_seikyugaku").Value) - com.FncConvZeno(row.Cells("hidTougetsu_Freerent_Zei").Value)  '請求額
            End Select


            ' A missing tax category becomes ""; IIf is safe here because no member of the value
            ' is read.
            newRow.Item("TAX_KBN") = IIf(IsNothing(row.Cells("cmbTougetsu_Zeikubun").Value), "", row.Cells("cmbTougetsu_Zeikubun").Value)            '消費税区分

            If IsNothing(row.Cells("cmbTougetsu_Zeiritsu").Value) Then
                newRow.Item("TAX_RATE") = ""                                        '消費税率
            Else
                newRow.Item("TAX_RATE") = IIf(String.IsNullOrWhiteSpace(row.Cells("cmbTougetsu_Zeiritsu").Value.ToString), "", row.Cells("cmbTougetsu_Zeiritsu").Value)
            End If

            If IsNothing(row.Cells("txtTougetsu_Zeigaku").Value) Then
                newRow.Item("TAX_GAKU") = ""
            Else
                ' The Nothing test above checks txtTougetsu_Zeigaku in both cases. In case 2 the
                ' value is read from hidTougetsu_Freerent_Zei instead, and that cell is tested
                ' for Nothing separately before ToString. Any _kbn other than 1 or 2 leaves TAX_GAKU unset.
                Select Case _kbn
                    Case 1
                        newRow.Item("TAX_GAKU") = IIf(String.IsNullOrWhiteSpace(row.Cells("txtTougetsu_Zeigaku").Value.ToString), "", row.Cells("txtTougetsu_Zeigaku").Value)    '消費税額
                    Case 2
                        If IsNothing(row.Cells("hidTougetsu_Freerent_Zei").Value) Then
                            newRow.Item("TAX_GAKU") = ""
                        Else
                            newRow.Item("TAX_GAKU") = IIf(String.IsNullOrWhiteSpace(row.Cells("hidTougetsu_Freerent_Zei").Value.ToString), "", row.Cells("hidTougetsu_Freerent_Zei").Value)    '消費税額
                        End If
                End Select
            End If

            ' This follows the same Nothing-to-"" rule as the other category fields. The columns
            ' that follow hold the fixed starting values for a new line.
            newRow.Item("NYUKIN_KBN") = IIf(IsNothing(row.Cells("cmbTougetsu_Nyukinkubun").Value), "", row.Cells("cmbTougetsu_Nyukinkubun").Value) '入金区分
            newRow.Item("NYUKIN_GAKU") = 0                                                                                                          '入金額
            newRow.Item("SOKIN_END_FLG") = 0                                                                                                        '送金済みフラグ
            newRow.Item("BIKO") = String.Empty                                                                                                      '備考
            newRow.Item("DFG") = 0                              '削除フラグ
            newRow.Item("CREATEID") = sLoginInfo.LoginUserID    '作成者
            newRow.Item("CREATEDATE") = _CreateDate             '作成日(システム日付)
            newRow.Item("UPDATEID") = sLoginInfo.LoginUserID    '更新者
            newRow.Item("UPDATETIME") = _CreateDate             '更新日(システム日付)
            newRow.Item("TIMEOUT") = _strTimeout                'タイムアウト

            ' The row is added only after every column is set, so an exception in the _kbn
            ' branches leaves the table empty.
            dtSetnyuryoku.Rows.Add(newRow)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace)
        End Try
        Return dtSetnyuryoku
    End Function
    'ｱｶｳﾝﾄ対応_phase2_CHANGE_TO -------------------------------------------------------------------------------


    'ｱｶｳﾝﾄ対応_phase2_CHANGE_FROM ------------------------------------------------------------------------------
    ''' <summary>
    ''' 請求データ　家賃保証会社分データセット
    ''' </summary>
    ''' <remarks></remarks>
    Private Function setSeikyum_Keiyakusha(ByVal _dcmSeikyuid As Decimal, ByVal _intSeikyuSeq As Integer, ByVal row As DataGridViewRow, ByVal _CreateDate As Date, ByVal _strTimeout As String) As DataTable
        ' Fills one detail row from the txtKeiyakusha_/cmbKeiyakusha_ cells. The steps match
        ' setSeikyum_Yokutsuki, and only the cell names differ.
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim dtSetnyuryoku As New DataTable

        Try
            makePtable(dtSetnyuryoku)
            '1行目セット
            Dim newRow As DataRow = dtSetnyuryoku.NewRow
            newRow.Item("SEIKYU_ID") = _dcmSeikyuid
            newRow.Item("SEQ_NO") = _intSeikyuSeq
            newRow.Item("SEIKYUSAKI_ID") = row.Cells("txtKeiyakusha_Seikyu").Value
            newRow.Item("NYUKIN_ITEM") = row.Cells("cmbKeiyakusha_Nyukin").Value
            ' The billed amount passes through com.FncConvZeno, while the payer id and item above
            ' are copied raw from their cells.
            newRow.Item("SEIKYU_GAKU") = com.FncConvZeno(row.Cells("txtKeiyakusha_Seikyugaku").Value)      '請求額
            ' Nothing becomes ""; any other value, including an empty string, is stored as it is.
            newRow.Item("TAX_KBN") = IIf(IsNothing(row.Cells("cmbKeiyakusha_Zeikubun").Value), "", row.Cells("cmbKeiyakusha_Zeikubun").Value)      '消費税区分

            If IsNothing(row.Cells("cmbKeiyakusha_Zeiritsu").Value) Then
                newRow.Item("TAX_RATE") = ""                                '消費税率
            Else
                newRow.Item("TAX_RATE") = IIf(String.IsNullOrWhiteSpace(row.Cells("cmbKeiyakusha_Zeiritsu").Value.ToString), "", row.Cells("cmbKeiyakusha_Zeiritsu").Value)
            End If

            ' The Nothing check must stay outside the IIf, because IIf would otherwise call
            ' ToString on a Nothing cell value. Whitespace-only text is also stored as "".
            If IsNothing(row.Cells("txtKeiyakusha_Zeigaku").Value) Then
                newRow.Item("TAX_GAKU") = ""                                '消費税額
            Else
                newRow.Item("TAX_GAKU") = IIf(String.IsNullOrWhiteSpace(row.Cells("txtKeiyakusha_Zeigaku").Value.ToString), "", row.Cells("txtKeiyakusha_Zeigaku").Value)
            End If

            ' The payment category defaults to "" when the cell holds Nothing.
            newRow.Item("NYUKIN_KBN") = IIf(IsNothing(row.Cells("cmbKeiyakusha_Nyukinkubun").Value), "", row.Cells("cmbKeiyakusha_Nyukinkubun").Value) '入金区分
            newRow.Item("NYUKIN_GAKU") = 0                              '入金額
            newRow.Item("SOKIN_END_FLG") = 0                            '送金済みフラグ
            newRow.Item("BIKO") = String.Empty                          '備考
            newRow.Item("DFG") = 0                              '削除フラグ
            newRow.Item("CREATEID") = sLoginInfo.LoginUserID    '作成者
            newRow.Item("CREATEDATE") = _CreateDate             '作成日(システム日付)
            newRow.Item("UPDATEID") = sLoginInfo.LoginUserID    '更新者
            newRow.Item("UPDATETIME") = _CreateDate             '更新日(システム日付)
            newRow.Item("TIMEOUT") = _strTimeout                'タイムアウト

            ' Adding the row last keeps the table either complete with one row or empty, never
            ' half filled.
            dtSetnyuryoku.Rows.Add(newRow)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace)
        End Try
        Return dtSetnyuryoku
    End Function
    'ｱｶｳﾝﾄ対応_phase2_CHANGE_TO -------------------------------------------------------------------------------


    '2026/01/14   ｱｶｳﾝﾄ対応_phase2_CHANGE_FROM-------------------------
    ''' <summary>
    ''' 請求データ　業者１入力分データセット
    ''' </summary>
    ''' <remarks></remarks>
    Private Function setSeikyum_Gyosha(ByVal _dcmSeikyuid As Decimal, ByVal _intSeikyuSeq As Integer, ByVal row As DataGridViewRow, ByVal _CreateDate As Date, ByVal _strTimeout As String, Optional ByVal _Seikyugaku As String = "", Optional ByVal _Taxgaku As String = "") As DataTable
        ' This builder takes both amounts as arguments instead of reading amount cells, and takes
        ' the payer id from the form. The grid row supplies only the item, tax category, tax rate
        ' and payment category.
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim dtSetnyuryoku As New DataTable

        Try
            makePtable(dtSetnyuryoku)
            '1行目セット
            Dim newRow As DataRow = dtSetnyuryoku.NewRow
            newRow.Item("SEIKYU_ID") = _dcmSeikyuid
            newRow.Item("SEQ_NO") = _intSeikyuSeq
            ' SEIKYUSAKI_ID comes from the txtKys_id text box and not from the row, so every line
            ' built here carries the same id whichever grid row is passed.
            newRow.Item("SEIKYUSAKI_ID") = txtKys_id.Text
            newRow.Item("NYUKIN_ITEM") = row.Cells("cmbGyosha_Nyukin").Value
            ' The sign of the converted amount is flipped, so a positive amount supplied by the
            ' caller is stored as a negative charge on the invoice. The default "" is passed
            ' through com.FncConvZeno as well.
            newRow.Item("SEIKYU_GAKU") = com.FncConvZeno(_Seikyugaku) * -1                      '請求額

            ' The tax category and tax rate still come from the grid row and keep the usual
            ' blank-to-"" handling.
            newRow.Item("TAX_KBN") = IIf(IsNothing(row.Cells("cmbGyosha_Zeikubun").Value), "", row.Cells("cmbGyosha_Zeikubun").Value)      '消費税区分

            If IsNothing(row.Cells("cmbGyosha_Zeiritsu").Value) Then
                newRow.Item("TAX_RATE") = ""                                        '消費税率
            Else
                newRow.Item("TAX_RATE") = IIf(String.IsNullOrWhiteSpace(row.Cells("cmbGyosha_Zeiritsu").Value.ToString), "", row.Cells("cmbGyosha_Zeiritsu").Value)
            End If

            ' Unlike the other builders, TAX_GAKU is always the converted argument with its sign
            ' flipped, and never "", so it keeps the same sign as the amount above.
            newRow.Item("TAX_GAKU") = com.FncConvZeno(_Taxgaku) * -1                        '消費税額

            ' The payment category is read from the row, with Nothing stored as "".
            newRow.Item("NYUKIN_KBN") = IIf(IsNothing(row.Cells("cmbGyosha_Nyukinkubun").Value), "", row.Cells("cmbGyosha_Nyukinkubun").Value) '入金区分
            newRow.Item("NYUKIN_GAKU") = 0                              '入金額
            newRow.Item("SOKIN_END_FLG") = 0                            '送金済みフラグ
            newRow.Item("BIKO") = String.Empty                          '備考
            newRow.Item("DFG") = 0                              '削除フラグ
            newRow.Item("CREATEID") = sLoginInfo.LoginUserID    '作成者
            newRow.Item("CREATEDATE") = _CreateDate             '作成日(システム日付)
            newRow.Item("UPDATEID") = sLoginInfo.LoginUserID    '更新者
            newRow.Item("UPDATETIME") = _CreateDate             '更新日(システム日付)
            newRow.Item("TIMEOUT") = _strTimeout                'タイムアウト

            ' The row is added last, so a failure in any conversion above gives the caller an
            ' empty table.
            dtSetnyuryoku.Rows.Add(newRow)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace)
        End Try
        Return dtSetnyuryoku
    End Function
    '2026/01/14   ｱｶｳﾝﾄ対応_phase2_CHANGE_TO----------------------------------------------------------------

    'ｱｶｳﾝﾄ対応_phase2_CHANGE_FROM ------------------------------------------------------------------------------
    ''' <summary>
    ''' 請求データ　次回入力分データセット
    ''' </summary>
    ''' <remarks></remarks>
    Private Function setSeikyum_Jikai(ByVal _dcmSeikyuid As Decimal, ByVal _intSeikyuSeq As Integer, ByVal row As DataGridViewRow, ByVal _CreateDate As Date, ByVal _strTimeout As String) As DataTable
        ' Fills one detail row from the txtJikai_/cmbJikai_ cells. The steps match
        ' setSeikyum_Yokutsuki and setSeikyum_Keiyakusha, and only the cell names differ.
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim dtSetnyuryoku As New DataTable

        Try
            makePtable(dtSetnyuryoku)
            '1行目セット
            Dim newRow As DataRow = dtSetnyuryoku.NewRow
            newRow.Item("SEIKYU_ID") = _dcmSeikyuid
            newRow.Item("SEQ_NO") = _intSeikyuSeq
            ' The payer id and item are copied from the cells without conversion or blank
            ' handling.
            newRow.Item("SEIKYUSAKI_ID") = row.Cells("txtJikai_Seikyu").Value
            newRow.Item("NYUKIN_ITEM") = row.Cells("cmbJikai_Nyukin").Value
            ' The billed amount passes through com.FncConvZeno before it is stored in the
            ' String-typed column.
            newRow.Item("SEIKYU_GAKU") = com.FncConvZeno(row.Cells("txtJikai_Seikyugaku").Value)            '請求額
            newRow.Item("TAX_KBN") = IIf(IsNothing(row.Cells("cmbJikai_Zeikubun").Value), "", row.Cells("cmbJikai_Zeikubun").Value)               '消費税区分

            If IsNothing(row.Cells("cmbJikai_Zeiritsu").Value) Then
                newRow.Item("TAX_RATE") = ""                                '消費税率
            Else
                newRow.Item("TAX_RATE") = IIf(String.IsNullOrWhiteSpace(row.Cells("cmbJikai_Zeiritsu").Value.ToString), "", row.Cells("cmbJikai_Zeiritsu").Value)
            End If

            ' Nothing and whitespace-only tax amounts become "". The outer If is needed because
            ' IIf evaluates both branches, including ToString.
            If IsNothing(row.Cells("txtJikai_Zeigaku").Value) Then
                newRow.Item("TAX_GAKU") = ""                                '消費税額
            Else
                newRow.Item("TAX_GAKU") = IIf(String.IsNullOrWhiteSpace(row.Cells("txtJikai_Zeigaku").Value.ToString), "", row.Cells("txtJikai_Zeigaku").Value)
            End If

            ' The payment category defaults to "" when the cell holds Nothing.
            newRow.Item("NYUKIN_KBN") = IIf(IsNothing(row.Cells("cmbJikai_Nyukinkubun").Value), "", row.Cells("cmbJikai_Nyukinkubun").Value) '入金区分
            newRow.Item("NYUKIN_GAKU") = 0                              '入金額
            newRow.Item("SOKIN_END_FLG") = 0                            '送金済みフラグ
            newRow.Item("BIKO") = String.Empty                          '備考
            newRow.Item("DFG") = 0                              '削除フラグ
            newRow.Item("CREATEID") = sLoginInfo.LoginUserID    '作成者
            newRow.Item("CREATEDATE") = _CreateDate             '作成日(システム日付)
            newRow.Item("UPDATEID") = sLoginInfo.LoginUserID    '更新者
            newRow.Item("UPDATETIME") = _CreateDate             '更新日(システム日付)
            newRow.Item("TIMEOUT") = _strTimeout                'タイムアウト

            dtSetnyuryoku.Rows.Add(newRow)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace)
        End Try
        ' The table is returned even after a caught exception, in which case it has the detail
        ' schema but no row.
        Return dtSetnyuryoku
    End Function
    'ｱｶｳﾝﾄ対応_phase2_CHANGE_TO ------------------------------------------------------------------------------
End Class
