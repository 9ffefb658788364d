' Builds billing records for a contract form through a SqlCommand supplied by the caller.
' makeSeikyu_RenCosts makes one pass over the contractor and vendor grids, and makeSeikyu_Cycle
' repeats a similar pass for each month between two dates over the monthly grid. Both group detail
' rows by the integer in each row's Seikyu cell. ChkSekyusaki and a dictionary give each key one
' billing ID, a running detail number and a running amount. Detail rows are inserted through
' com.insSeikyum as rows are read, and one header per dictionary entry is inserted through
' com.insSeikyu afterwards. A Boolean ret guards the database steps, and exceptions are shown in a
' message box, logged and turned into False.
Imports System.Data.SqlClient
Imports log4net

Partial Public Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Inserts billing details and headers for the contractor grid and handles vendor rows in the
    ''' contract start month or the month before it, either as set-offs or as company payments.
    ''' Returns True when both grids are empty or every guarded step succeeds, and False otherwise.
    ''' </summary>
    Private Function makeSeikyu_RenCosts(command As SqlCommand, _seq As Decimal, _kyseq As Integer, _CreateDate As DateTime, _strTimeout As String) As Boolean

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim ret As Boolean = True

        Dim ds As DataTable
        Dim jds As DataTable
        Dim jpds As DataTable

        Dim wTotalKingaku As Decimal = 0D
        Dim wTotalZeigaku As Decimal = 0D
        Dim seikyu_yyyymm As Integer
        Dim wMeisaiNo As Integer
        ' Receives Item2 of ChkSekyusaki's result, which is the billing ID, and later the ID read
        ' back from each dictionary entry; -1 until the first row is processed.
        Dim wKeiyakushaNyukinGaku As Decimal = Decimal.MinusOne
        ' Set to the billing ID against which a vendor set-off succeeded, and compared with each
        ' dictionary entry when headers are built. Stays -1 when no set-off succeeds, so every
        ' header then gets 0.
        Dim jissekiKingaku As Decimal = Decimal.MinusOne
        ' Running total of vendor amounts offset under receipt kind 1; a Decimal local starts at
        ' 0.
        Dim gyoushainyukinGaku As Decimal

        ' True right after ChkSekyusaki creates a new billing ID, telling this method to add the
        ' key to the dictionary once the detail insert succeeds.
        Dim isSeikyusakiMood As Boolean = False
        ' Key is a row's Seikyu value; value is (billing ID, last detail number, running amount),
        ' one entry per distinct key.
        Dim dicSeikyusakiSeikyuid As New Dictionary(Of Integer, Tuple(Of Decimal, Integer, Decimal))

        Try
            ' When both grids have no rows, nothing is written and True is returned.
            If dgvKeiyakusha.Rows.Count > 0 OrElse dgvGyosha.Rows.Count > 0 Then
                Dim wValue As Tuple(Of Boolean, Decimal, Integer, Decimal, Boolean)
                dicSeikyusakiSeikyuid.Clear()

                '---------------------------------------------------------------------------------------------------
                '①契約者ーーーーーーーー①契約者ーーーーーーーー①契約者ーーーーーーーー①契約者ーーーーーーーー
                '---------------------------------------------------------------------------------------------------
                If (ret) Then
                    seikyu_yyyymm = 0
                    For R As Integer = 0 To dgvKeiyakusha.Rows.Count - 1

                        ' Rows with no receipt choice are ignored entirely, both for grouping and
                        ' for insertion.
                        If String.IsNullOrWhiteSpace(dgvKeiyakusha.Rows(R).Cells("cmbKeiyakusha_Nyukin").Value) Then
                            Continue For
                        End If
                        If (ret) Then
                            ' The dictionary key for this row; Integer.Parse throws on a blank or
                            ' non-numeric cell, and the Catch then returns False.
                            seikyu_yyyymm = Integer.Parse(dgvKeiyakusha.Rows(R).Cells("txtKeiyakusha_Seikyu").Value)

                            '請求先ごとの請求IDと金額を取得
                            wValue = ChkSekyusaki(command,
                                                  dicSeikyusakiSeikyuid,
                                                  seikyu_yyyymm,
                                                  Decimal.Add(com.FncConvZeno(dgvKeiyakusha.Rows(R).Cells("txtKeiyakusha_Seikyugaku").Value),
                                                              com.FncConvZeno(dgvKeiyakusha.Rows(R).Cells("txtKeiyakusha_Zeigaku").Value)))
                            ' A failed ID allocation ends the whole method at once with False;
                            ' nothing after it runs.
                            If (Not wValue.Item1) Then
                                Return False
                            Else
                                wKeiyakushaNyukinGaku = wValue.Item2
                                wMeisaiNo = wValue.Item3
                                wTotalKingaku = wValue.Item4
                                isSeikyusakiMood = wValue.Item5
                            End If
                        End If

                        '② TB_SEIKYUM に 請求明細として登録(請求･賃料(月極))
                        '-------------------------------------------------------------------
                        jds = setSeikyum_Keiyakusha(wKeiyakushaNyukinGaku, wMeisaiNo, dgvKeiyakusha.Rows(R), _CreateDate, _strTimeout)

                        ' The detail table is built even when ret is already False, but it is only
                        ' inserted while ret is True.
                        If (ret) Then ret = com.insSeikyum(command, jds)
                        If (ret) Then
                            ' A key is added only after its first detail row is inserted, because
                            ' ChkSekyusaki updates known keys in place and a second Add would
                            ' throw on the duplicate key. Example: two rows with key 3 and totals
                            ' of 1000 and 500 give detail numbers 1 and 2 under one ID, with a
                            ' stored total of 1500.
                            If (isSeikyusakiMood) Then
                                dicSeikyusakiSeikyuid.Add(seikyu_yyyymm, Tuple.Create(Of Decimal, Integer, Decimal)(wKeiyakushaNyukinGaku, wMeisaiNo, wTotalKingaku))
                                isSeikyusakiMood = False
                            End If
                        End If
                    Next
                End If


                '---------------------------------------------------------------------------------------------------
                '②業者ーーーーーーーー②業者ーーーーーーーー②業者ーーーーーーーー②業者ーーーーーーーー
                '---------------------------------------------------------------------------------------------------
                If (ret) Then
                    Dim cntCount = dgvGyosha.Rows.Count - 1
                    For R As Integer = 0 To cntCount
                        If String.IsNullOrWhiteSpace(dgvGyosha.Rows(R).Cells("cmbGyosha_Nyukin").Value) Then
                            Continue For
                        End If
                        '---------------------------------------------------------------------------------------------------
                        '業者へ支払がある場合
                        If (ret) Then
                            ' A vendor row is handled only when its execution month equals the
                            ' contract start month or the month before it; rows in other months
                            ' are skipped without notice.
                            Dim wGyoshaJikkouDate = Format(DateTime.Parse(txtKeiyaku_kikan_from.Value.Value), "yyyy/MM")
                            Dim wGyoshaJikkouDatemae1 = Format(DateTime.Parse(txtKeiyaku_kikan_from.Value.Value).AddMonths(-1), "yyyy/MM")

                            ' Months are compared as yyyy/MM strings; a blank or unparsable
                            ' execution date throws into the Catch.
                            If (wGyoshaJikkouDate.Equals(Format(Date.Parse(dgvGyosha.Rows(R).Cells("txtGyosha_Jikkou").Value), "yyyy/MM")) Or
                                wGyoshaJikkouDatemae1.Equals(Format(Date.Parse(dgvGyosha.Rows(R).Cells("txtGyosha_Jikkou").Value), "yyyy/MM"))) Then

                                '入金区分判定 2018/1/20

                                Select Case Integer.Parse(dgvGyosha.Rows(R).Cells("cmbGyosha_Nyukinkubun").Value.ToString)
                                    ' Receipt kind 1 offsets the vendor amount (amount plus tax)
                                    ' against a billing ID created in the contractor loop.
                                    Case 1 '貸主入金で充当

                                        Dim ParamSeikyuID As Decimal = -1D
                                        Dim ParamDenpyoKbn As Integer = 1
                                        Dim wTotalMeisaiZeigaku = Decimal.Add(com.FncConvZeno(dgvGyosha.Rows(R).Cells("txtGyosha_Kingaku").Value),
                                                                          com.FncConvZeno(dgvGyosha.Rows(R).Cells("txtGyosha_Zeigaku").Value))

                                        ' Accumulated across every kind 1 vendor row, including
                                        ' rows whose set-off fails.
                                        gyoushainyukinGaku = Decimal.Add(gyoushainyukinGaku, wTotalMeisaiZeigaku)

                                        ' Tries the billing IDs in dictionary order and stops at
                                        ' the first one that com.fncGyoshaSousai accepts. ret
                                        ' takes each call's result, so when every call fails ret
                                        ' ends False and the header step is skipped. With an empty
                                        ' dictionary no call is made and ret keeps its value.
                                        For i = 0 To dicSeikyusakiSeikyuid.Count - 1
                                            wKeiyakushaNyukinGaku = dicSeikyusakiSeikyuid.Values(i).Item1
                                            ret = com.fncGyoshaSousai(command,
                                                                    ParamSeikyuID,
                                                                    ParamDenpyoKbn,
                                                                    wKeiyakushaNyukinGaku,
                                                                    wTotalMeisaiZeigaku,
                                                                    Format(Date.Parse(dgvGyosha.Rows(R).Cells("txtGyosha_Jikkou").Value), "yyyy/MM/dd"),
                                                                    _CreateDate,
                                                                    _strTimeout)
                                            If (ret) Then
                                                'ParamSeikyuIDが相殺できたら繰り返しを抜ける。
                                                jissekiKingaku = wKeiyakushaNyukinGaku 'add 2022/11/09 REV.30 相殺実績金額に入金額をセットする
                                                Exit For
                                            End If
                                        Next

                                    ' Any receipt kind other than 1 gets a new payment sequence
                                    ' from getPaySeq and inserts one company-payment row built
                                    ' from this vendor row.
                                    Case Else '2:入金（通帳、現金）3:オーナー貸主直接払い時 '2019/10/9 3を追加

                                        Dim ParamNyukinSeq As Decimal = -1D

                                        ParamNyukinSeq = getPaySeq(command)

                                        jpds = setJishaPay(ParamNyukinSeq, _seq, _kyseq, dgvGyosha.Rows(R), _CreateDate, _strTimeout)

                                        If (ret) Then ret = InsJishashiharai(command, jpds)

                                End Select
                            End If
                        End If
                    Next
                End If

                '入金額の取得（OwnID毎に取得）
                wTotalZeigaku = getOwnid(command, txtKeiyaku_kikan_from.Value.Value)

                ' The billing month comes from _dtmBeforetxtKeiyaku_kikan_from and the
                ' billing-month setting of the first dgvKeiyakusha row. With no rows in that grid,
                ' Rows(0) throws and the Catch returns False.
                Dim wDateValue As Date = getSeikyuMonth(DateTime.Parse(_dtmBeforetxtKeiyaku_kikan_from), FncConvZeno(dgvKeiyakusha.Rows(0).Cells("cmbKeiyakusha_Seikyutsuki").Value))

                ' wTotalZeigaku holds the getOwnid result here and goes into the same
                ' setSeikyuPara slot as OwnId in makeSeikyu_Cycle. One header is inserted per
                ' billing ID collected in the contractor loop.
                If (ret) Then
                    Dim wcdSeikyum As Integer = 0
                    For i = 0 To dicSeikyusakiSeikyuid.Count - 1
                        wKeiyakushaNyukinGaku = dicSeikyusakiSeikyuid.Values(i).Item1
                        wTotalKingaku = dicSeikyusakiSeikyuid.Values(i).Item3
                        Dim wJissekiKingaku As Decimal
                        ' Only the billing ID whose set-off succeeded reads its received amount
                        ' from com.getSeikyuNyukinGaku; every other header records 0.
                        If jissekiKingaku = wKeiyakushaNyukinGaku Then
                            wJissekiKingaku = gyoushainyukinGaku
                            wJissekiKingaku = com.getSeikyuNyukinGaku(command, wKeiyakushaNyukinGaku)

                        Else
                            wJissekiKingaku = 0
                        End If
                        ' Passes the contract start as the first day of its month, the billing
                        ' month from wDateValue, the accumulated amount for this ID, and 0 for
                        ' wcdSeikyum.
                        ds = setSeikyuPara(wKeiyakushaNyukinGaku, _seq, _kyseq,
                                                        wTotalZeigaku, Format(txtKeiyaku_kikan_from.Value, "yyyy/MM/01"),
                                                        wDateValue, wTotalKingaku, wJissekiKingaku,
                                                        wcdSeikyum, _CreateDate, _strTimeout)

                        If (ret) Then ret = com.insSeikyu(command, ds)
                    Next
                End If
            End If
            ' Reaching here means no exception was thrown; the result is whatever the last guarded
            ' step left in ret.
            Return ret
        Catch ex As Exception

            ' Any exception, including a parse failure or a missing grid row, is shown to the
            ' user, and its stack trace is logged before returning False.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Allocates or reuses a billing ID for one key. A new key gets Common.getSeq and returns
    ''' (True, ID, 1, amount, True) without touching the dictionary. A known key returns (True, same
    ''' ID, previous number + 1, previous total + amount, False) and writes those values back.
    ''' Example: a stored (77, 2, 3000) plus 500 returns and stores (77, 3, 3500). Item1 is False
    ''' when the ID cannot be allocated or an exception occurs.
    ''' </summary>
    Private Function ChkSekyusaki(Command As SqlCommand, pDicSeikyusakiSeikyuid As Dictionary(Of Integer, Tuple(Of Decimal, Integer, Decimal)), pSeikyusakiId_New As Decimal, pKingaku As Decimal) As Tuple(Of Boolean, Decimal, Integer, Decimal, Boolean)
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim wSeikyuId As Decimal = Decimal.MinusOne
        Dim wSeikyugaku As Decimal = 0D
        Dim seikyu_yyyymm As Integer
        Dim _mute As Boolean = False
        Try
            If pDicSeikyusakiSeikyuid.Count = 0 OrElse pDicSeikyusakiSeikyuid.ContainsKey(pSeikyusakiId_New) = False Then
                wSeikyuId = Common.getSeq(Command)
                ' getSeq reports failure as -1; the returned tuple then carries False and a detail
                ' number of 0.
                If wSeikyuId = Decimal.MinusOne Then
                    MessageBox.Show("採番取得エラー")
                    log.Error("採番取得エラー")
                    Return Tuple.Create(Of Boolean, Decimal, Integer, Decimal, Boolean)(False, wSeikyuId, seikyu_yyyymm, wSeikyugaku, _mute)
                End If

                ' Detail numbering restarts at 1 for every new billing ID.
                seikyu_yyyymm = 1

                wSeikyugaku = pKingaku
                ' Tells the caller to add the key itself, after its detail row is inserted.
                _mute = True
            Else
                wSeikyuId = pDicSeikyusakiSeikyuid.Item(pSeikyusakiId_New).Item1
                seikyu_yyyymm = pDicSeikyusakiSeikyuid.Item(pSeikyusakiId_New).Item2 + 1
                wSeikyugaku = Decimal.Add(pDicSeikyusakiSeikyuid.Item(pSeikyusakiId_New).Item3, pKingaku)
                ' The updated tuple is stored here, so the caller must not add known keys again.
                pDicSeikyusakiSeikyuid.Item(pSeikyusakiId_New) = Tuple.Create(Of Decimal, Integer, Decimal)(wSeikyuId, seikyu_yyyymm, wSeikyugaku)
            End If
            Return Tuple.Create(Of Boolean, Decimal, Integer, Decimal, Boolean)(True, wSeikyuId, seikyu_yyyymm, wSeikyugaku, _mute)

        Catch ex As Exception

            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return Tuple.Create(Of Boolean, Decimal, Integer, Decimal, Boolean)(False, wSeikyuId, seikyu_yyyymm, wSeikyugaku, _mute)
        End Try
    End Function
    ''' <summary>
    ''' Inserts billing details and headers for each month from _fDate through _tDate based on the
    ''' monthly grid, then retries pending set-offs. Returns a Boolean, boxed as Object.
    ''' </summary>
    Private Function makeSeikyu_Cycle(command As SqlCommand, _seq As Decimal, _kyseq As Integer, _CreateDate As DateTime, _strTimeout As String, _fDate As Date, _tDate As Date) As Object
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim ret As Boolean = True

        Dim ds As DataTable
        Dim jds As DataTable

        Dim seikyu_yyyymm As Integer = 1 '(契約期間の年月)
        Dim wTotalKingaku As Decimal = 0D      '月極１ヶ月分
        Dim wDateValue As Date 'メモリー #2804 請求対象月の修正 2014/06/24
        Dim wNyukyoubi As Date
        Dim wKeiyakushaNyukinGaku As Decimal = Decimal.MinusOne
        Dim isSeikyusakiMood As Boolean = False
        Dim dicSeikyusakiSeikyuid As New Dictionary(Of Integer, Tuple(Of Decimal, Integer, Decimal))

        Try


            ' With an empty monthly grid no month is processed, but the pending set-off step below
            ' still runs.
            If (dgvYokutsuki.Rows.Count > 0) Then
                '----------------------------------------------------------------------------------
                '月毎ループ
                '----------------------------------------------------------------------------------
                wNyukyoubi = _fDate
                ' Inclusive month loop; wNyukyoubi keeps the day of _fDate. Example: a from-date
                ' on day 15 and a to-date on day 10 two months later give two passes, because the
                ' third step falls five days after the to-date.
                While (wNyukyoubi <= _tDate)

                    ' The billing-month setting is taken from the first monthly row only and
                    ' applies to every header for this month.
                    wDateValue = getSeikyuMonth(DateTime.Parse(wNyukyoubi), FncConvZeno(dgvYokutsuki.Rows(0).Cells("cmbYokutsuki_Seikyutsuki").Value))
                    '----------------------------------------------------------------------------------
                    '同一請求先該当月ループ
                    '----------------------------------------------------------------------------------
                    dicSeikyusakiSeikyuid.Clear()

                    '---------------------------------------------------------------------------------------------------
                    '③旧管理パターン支払ーーーーーーーー③旧管理パターン支払ーーーーーーーー
                    '---------------------------------------------------------------------------------------------------
                    Dim wsi As Integer = 0

                    ' The dictionary was cleared above, so billing IDs and running totals are
                    ' separate for each month.
                    For R As Integer = 0 To dgvYokutsuki.Rows.Count - 1
                        If String.IsNullOrWhiteSpace(dgvYokutsuki.Rows(R).Cells("cmbYokutsuki_Nyukin").Value) Then
                            Continue For
                        End If
                        ' Reads dgvTougetsu at the same index R, so both grids must list the same
                        ' rows in the same order; a shorter dgvTougetsu throws, and the Catch
                        ' returns False.
                        Dim keiyakusaki_nyuukin As Integer = FncConvZeno(dgvTougetsu.Rows(R).Cells("txtTougetsu_Freerent_tekiyokbn").Value)

                        ' Flag 0 bills the full monthly row; flags 1 and 2 (free rent) bill
                        ' depending on when the free-rent period ends; any other value bills
                        ' nothing for the row.
                        Select Case keiyakusaki_nyuukin

                            Case 0 '貸主入金で充当
                                If (ret) Then

                                    ' The grouping key for this row; rows that share a key share
                                    ' one billing ID within the month.
                                    wsi = Integer.Parse(dgvYokutsuki.Rows(R).Cells("txtYokutsuki_Seikyu").Value)

                                    '請求先ごとの請求IDと金額を取得
                                    Dim wValue = ChkSekyusaki(command,
                                                          dicSeikyusakiSeikyuid,
                                                          wsi,
                                                          Decimal.Add(com.FncConvZeno(dgvYokutsuki.Rows(R).Cells("txtYokutsuki_Seikyugaku").Value),
                                                                      com.FncConvZeno(dgvYokutsuki.Rows(R).Cells("txtYokutsuki_Zeigaku").Value)))
                                    If (Not wValue.Item1) Then
                                        Return False
                                    Else
                                        wKeiyakushaNyukinGaku = wValue.Item2
                                        seikyu_yyyymm = wValue.Item3
                                        wTotalKingaku = wValue.Item4
                                        isSeikyusakiMood = wValue.Item5
                                    End If
                                End If
                                '旧管理
                                '-------------------------------------------------------------------
                                jds = setSeikyum_Yokutsuki(wKeiyakushaNyukinGaku, seikyu_yyyymm, dgvYokutsuki.Rows(R), _CreateDate, _strTimeout)

                                ' The detail is built even when ret is False but is inserted only
                                ' while ret is True.
                                If (ret) Then ret = com.insSeikyum(command, jds)

                                If (ret) Then
                                    ' As in makeSeikyu_RenCosts, the key is added only once, after
                                    ' its first detail row is inserted.
                                    If (isSeikyusakiMood) Then
                                        dicSeikyusakiSeikyuid.Add(wsi, Tuple.Create(Of Decimal, Integer, Decimal)(wKeiyakushaNyukinGaku, seikyu_yyyymm, wTotalKingaku))
                                        isSeikyusakiMood = False
                                    End If
                                End If


                            ' Covers the two free-rent flags.
                            Case 1, 2 '2022/01/19 ADD
                                '請求区分がフリーレントの場合旧管理に連動

                                '請求区分がフリーレントの場合請求月１ヶ月前のフリーレント期間が当月の場合、金額の明細行を当月以前（前月以降）の請求に計上する
                                If Format(DateTime.Parse(dgvTougetsu.Rows(R).Cells("txtTougetsu_Freerent_to").Value), "yyyy/MM") < Format(wNyukyoubi, "yyyy/MM") Then
                                    ' Reached when free rent ended before the month being
                                    ' processed. The yyyy/MM strings are zero-padded, so comparing
                                    ' them as strings gives the same order as comparing the dates.
                                    ' The row is then billed in full, as for flag 0.
                                    If (ret) Then
                                        wsi = Integer.Parse(dgvYokutsuki.Rows(R).Cells("txtYokutsuki_Seikyu").Value)

                                        '請求先ごとの請求IDと金額を取得
                                        Dim wValue = ChkSekyusaki(command,
                                                          dicSeikyusakiSeikyuid,
                                                          wsi,
                                                          Decimal.Add(com.FncConvZeno(dgvYokutsuki.Rows(R).Cells("txtYokutsuki_Seikyugaku").Value),
                                                                      com.FncConvZeno(dgvYokutsuki.Rows(R).Cells("txtYokutsuki_Zeigaku").Value)))
                                        If (Not wValue.Item1) Then
                                            Return False
                                        Else
                                            wKeiyakushaNyukinGaku = wValue.Item2
                                            seikyu_yyyymm = wValue.Item3
                                            wTotalKingaku = wValue.Item4
                                            isSeikyusakiMood = wValue.Item5
                                        End If
                                    End If

                                    '旧管理
                                    '-------------------------------------------------------------------
                                    jds = setSeikyum_Yokutsuki(wKeiyakushaNyukinGaku, seikyu_yyyymm, dgvYokutsuki.Rows(R), _CreateDate, _strTimeout)

                                    If (ret) Then ret = com.insSeikyum(command, jds)

                                    If (ret) Then
                                        If (isSeikyusakiMood) Then
                                            dicSeikyusakiSeikyuid.Add(wsi, Tuple.Create(Of Decimal, Integer, Decimal)(wKeiyakushaNyukinGaku, seikyu_yyyymm, wTotalKingaku))
                                            isSeikyusakiMood = False
                                        End If
                                    End If

                                ElseIf Format(DateTime.Parse(dgvTougetsu.Rows(R).Cells("txtTougetsu_Freerent_to").Value), "yyyy/MM") = Format(wNyukyoubi, "yyyy/MM") And com.FncConvZeno(dgvTougetsu.Rows(R).Cells("txtTougetsu_Freerent_seikyugaku").Value) > 0 Then

                                    ' Reached when free rent ends in this month and its billed
                                    ' amount is positive. That amount alone is billed under the
                                    ' dgvTougetsu row's own Seikyu key through
                                    ' setSeikyum_Tougetsu. When free rent ends after this month,
                                    ' nothing is billed for the row.
                                    If com.FncConvZeno(dgvTougetsu.Rows(R).Cells("txtTougetsu_Freerent_seikyugaku").Value) > 0 Then
                                        '請求先ごとの請求IDと金額を取得
                                        If (ret) Then

                                            wsi = Integer.Parse(dgvTougetsu.Rows(R).Cells("txtTougetsu_Seikyu").Value)

                                            Dim wValue = ChkSekyusaki(command,
                                                            dicSeikyusakiSeikyuid,
                                                            wsi,
                                                            com.FncConvZeno(dgvTougetsu.Rows(R).Cells("txtTougetsu_Freerent_seikyugaku").Value))
                                            If (Not wValue.Item1) Then
                                                Return False
                                            Else
                                                wKeiyakushaNyukinGaku = wValue.Item2
                                                seikyu_yyyymm = wValue.Item3
                                                wTotalKingaku = wValue.Item4
                                                isSeikyusakiMood = wValue.Item5
                                            End If
                                        End If
                                        '旧管理
                                        '-------------------------------------------------------------------
                                        jds = setSeikyum_Tougetsu(wKeiyakushaNyukinGaku, seikyu_yyyymm, dgvTougetsu.Rows(R), _CreateDate, _strTimeout, 2)

                                        If (ret) Then ret = com.insSeikyum(command, jds)

                                        If (ret) Then
                                            If (isSeikyusakiMood) Then
                                                dicSeikyusakiSeikyuid.Add(wsi, Tuple.Create(Of Decimal, Integer, Decimal)(wKeiyakushaNyukinGaku, seikyu_yyyymm, wTotalKingaku))
                                                isSeikyusakiMood = False
                                            End If

                                        End If

                                    End If
                                End If

                        End Select
                    Next


                    '-------------------------------------------------------------------
                    '入金額の取得（OwnID毎に取得）
                    '--------------------------------------------------------------
                    Dim OwnId As Decimal = getOwnid(command, wNyukyoubi)
                    ' One header is inserted per billing ID created in this month, using this
                    ' month's OwnId.
                    If (ret) Then
                        For i = 0 To dicSeikyusakiSeikyuid.Count - 1
                            wKeiyakushaNyukinGaku = dicSeikyusakiSeikyuid.Values(i).Item1
                            wTotalKingaku = dicSeikyusakiSeikyuid.Values(i).Item3
                            ' Unlike makeSeikyu_RenCosts, each header gets a received amount of 0
                            ' and a code of 0.
                            ds = setSeikyuPara(wKeiyakushaNyukinGaku, _seq, _kyseq,
                                                OwnId,
                                                wNyukyoubi,
                                                wDateValue,
                                                wTotalKingaku,
                                                Decimal.Zero,
                                                0,
                                                 _CreateDate,
                                                _strTimeout)

                            If (ret) Then ret = com.insSeikyu(command, ds)
                        Next
                    End If

                    ' A failure in any month stops the month loop, and the pending set-off step
                    ' then skips its retries.
                    If ret = False Then
                        Exit While
                    End If

                    ' Moves to the same day in the next month; the two resets give each month a
                    ' fresh start.
                    wNyukyoubi = wNyukyoubi.AddMonths(1)
                    seikyu_yyyymm = 1

                    wTotalKingaku = 0


                End While


            End If

            '仮相殺の保留点の相殺処理
            If (Not IsNothing(com.GetWSousaiZanInfo())) Then
                ' Runs whether or not the month loop ran. Each row of com.GetWSousaiZanInfo holds
                ' a pending set-off remainder (SOUSAIZAN) and its date (NYUKIN_DATE). Each row is
                ' retried against _seq with a new number from Common.getSeq_Nyukin.
                Dim wFukugouSeikyuSeq As Decimal = -1D
                Dim wFukugouDenpyoKbn As Integer = 1

                '保留中の仮相殺の回数分処理を繰り返す。
                For i As Integer = 0 To com.GetWSousaiZanInfo.Rows.Count - 1
                    '請求明細Noを採番する
                    wFukugouSeikyuSeq = Common.getSeq_Nyukin(command)

                    '請求IDに対して相殺を行う
                    If (ret) Then
                        ' A new number is taken for each row even when ret is False, but the retry
                        ' runs only while ret is True. One failed retry skips all the rows after
                        ' it.
                        ret = com.fncGyoshaSousai_Retry(command, wFukugouSeikyuSeq, wFukugouDenpyoKbn, _seq, Decimal.Parse(com.GetWSousaiZanInfo.Rows(i).Item("SOUSAIZAN")), com.GetWSousaiZanInfo.Rows(i).Item("NYUKIN_DATE"), _CreateDate, _strTimeout)
                    End If
                Next
            End If

            ' ret is True only when every guarded insert and retry succeeded, or when none was
            ' needed.
            Return ret
        Catch ex As Exception

            ' Both the message and the stack trace are logged before returning False.
            MessageBox.Show(ex.Message)
            log.Error(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function


End Class
