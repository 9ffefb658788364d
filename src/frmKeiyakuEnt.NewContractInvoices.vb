' Builds and inserts the billing records for a new contract from the form's grids, in a prorated
' variant and a monthly variant. Each variant first walks the billing grid rows. For each row it
' asks ChkSekyusaki for the billing target of that row's integer key and inserts one detail
' record. The targets that ChkSekyusaki flags in its fifth item are recorded in a dictionary. The
' prorated variant also inserts detail rows from dgvKeiyakusha, and handles vendor rows dated in
' the start month or the month before: each such row is either offset against a recorded target
' through fncGyoshaSousai or inserted as an own-company payment. Both variants then insert one
' header per dictionary entry, so the header step must follow the loops that fill the dictionary
' and, in the prorated variant, the vendor offset. All database work goes through the caller's
' SqlCommand, and any exception is shown to the user, logged and returned as False.
Imports System.Data.SqlClient
Imports log4net

Partial Public Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

#Region "フィールド"

    '2021/05/01 賃料改定の対象日より前の月の取得用を追加

#End Region

    ''' <summary>
    ''' 契約請求作成（新規日割）
    ''' </summary>
    ''' <remarks></remarks>
    Private Function makeSeikyu_Once(ByVal command As SqlClient.SqlCommand,
                                     ByVal _seq As Decimal,
                                     ByVal _kyseq As Integer,
                                     ByVal _CreateDate As DateTime,
                                     ByVal _strTimeout As String) As Boolean

        ' The logger is named after this method through reflection, so the stack trace written in
        ' the Catch is filed under makeSeikyu_Once.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' result gates every later insert: once an insert or an offset returns False, the
        ' remaining inserts are skipped and False is returned.
        Dim result As Boolean = True               ' 関数呼出結果

        ' 請求データ
        Dim _dt_seikyu As DataTable                ' 請求データ
        Dim _dt_seikyum As DataTable               ' 請求明細データ
        Dim _dt_jishaPay As DataTable               ' 自社支払データ

        Dim _Owner_id As Decimal = 0               ' オーナーID
        ' _Outerid has no initializer, so it starts at the Decimal default of 0. It accumulates
        ' the amount plus tax of each vendor row sent to fncGyoshaSousai.
        Dim _Outerid As Decimal                    ' 管理会社
        Dim _Outer_idseq As Integer                ' 契約請求連番

        Dim totalGyoshaSeikyu As Decimal = 0        ' 業者請求額合計 

        ' -1 marks "no target yet". outerTaishoId keeps -1 unless a vendor offset succeeds, and it
        ' later decides which header is given an amount from getSeikyuNyukinGaku.
        Dim _taishoId As Decimal = -1              ' 請求対象ID
        Dim outerTaishoId As Decimal = -1          ' 管理請求対象ID
        Dim initSeikyu As Boolean = False          ' 初期請求

        ' Maps the integer key parsed from a grid row to (target ID, billing sequence, vendor
        ' billing total) for each target that ChkSekyusaki flags as initial. It is passed to
        ' ChkSekyusaki on every row and later drives one header insert per entry.
        Dim dicTaishDate As New Dictionary(Of Integer, Tuple(Of Decimal, Integer, Decimal))

        Try
            '1件でも行があればチェックOK
            If dgvTougetsu.Rows.Count > 0 _
            OrElse dgvKeiyakusha.Rows.Count > 0 _
            OrElse dgvGyosha.Rows.Count > 0 Then

                ' Reached only when at least one of the three grids has a row. With all three
                ' grids empty, nothing is inserted and True is returned.
                dicTaishDate.Clear()
                Dim intMotoTougetu As Integer = 0
                If result Then
                    ' Rows with a blank cmbTougetsu_Nyukin, or with amount and tax both 0, are
                    ' skipped, so a zero row produces neither a detail record nor a header.
                    For i As Integer = 0 To dgvTougetsu.Rows.Count - 1 Step 1
                        If Not String.IsNullOrWhiteSpace(dgvTougetsu.Rows(i).Cells("cmbTougetsu_Nyukin").Value) _
                        AndAlso Not (com.FncConvZeno(dgvTougetsu.Rows(i).Cells("txtTougetsu_Seikyugaku").Value) = 0 And com.FncConvZeno(dgvTougetsu.Rows(i).Cells("txtTougetsu_Zeigaku").Value) = 0) _
                        Then
                            ' Integer.Parse throws on a blank or non-numeric txtTougetsu_Seikyu,
                            ' and the Catch turns that into False.
                            If result Then
                                '2024/05/01 グリッドを「txtTougetsu_Seikyu」使用へ修正 
                                intMotoTougetu = Integer.Parse(dgvTougetsu.Rows(i).Cells("txtTougetsu_Seikyu").Value)

                                ' ChkSekyusaki receives the current dictionary, the row key and
                                ' the row's amount plus tax. Its tuple gives success, target ID,
                                ' billing sequence, vendor billing total and the initial flag. A
                                ' failure returns False at once, without any further inserts.
                                Dim chkResult = ChkSekyusaki(command, dicTaishDate, intMotoTougetu, com.FncConvZeno(dgvTougetsu.Rows(i).Cells("txtTougetsu_Seikyugaku").Value) + com.FncConvZeno(dgvTougetsu.Rows(i).Cells("txtTougetsu_Zeigaku").Value))
                                If chkResult.Item1 = False Then
                                    Return False
                                End If
                                _taishoId = chkResult.Item2
                                _Outer_idseq = chkResult.Item3
                                totalGyoshaSeikyu = chkResult.Item4
                                initSeikyu = chkResult.Item5
                            End If

                            ' Each qualifying row yields one detail record tied to the target and
                            ' sequence that ChkSekyusaki returned. When result is already False,
                            ' the insert is skipped.
                            _dt_seikyum = setSeikyum_Tougetsu(_taishoId, _Outer_idseq, dgvTougetsu.Rows(i), _CreateDate, _strTimeout, 1)
                            If result = True Then result = com.insSeikyum(command, _dt_seikyum)
                            ' Only a row flagged as initial registers its key, and the flag is
                            ' then reset. Dictionary.Add throws if the key is already present, and
                            ' the Catch turns that into False.
                            If result = True AndAlso initSeikyu = True Then
                                dicTaishDate.Add(intMotoTougetu, Tuple.Create(_taishoId, _Outer_idseq, totalGyoshaSeikyu))
                                initSeikyu = False
                            End If
                        End If
                    Next
                End If

                If result Then
                    intMotoTougetu = 0
                    ' Same flow as the loop above, applied to the contractor grid, except that
                    ' zero-amount rows are not skipped and details come from
                    ' setSeikyum_Keiyakusha. Keys added here share the dictionary with the first
                    ' loop.
                    For i As Integer = 0 To dgvKeiyakusha.Rows.Count - 1 Step 1
                        If Not String.IsNullOrWhiteSpace(dgvKeiyakusha.Rows(i).Cells("cmbKeiyakusha_Nyukin").Value) Then
                            If result Then
                                intMotoTougetu = Integer.Parse(dgvKeiyakusha.Rows(i).Cells("txtKeiyakusha_Seikyu").Value)
                                Dim chkResult = ChkSekyusaki(command, dicTaishDate, intMotoTougetu, com.FncConvZeno(dgvKeiyakusha.Rows(i).Cells("txtKeiyakusha_Seikyugaku").Value) + com.FncConvZeno(dgvKeiyakusha.Rows(i).Cells("txtKeiyakusha_Zeigaku").Value))
                                If chkResult.Item1 = False Then
                                    Return False
                                End If
                                _taishoId = chkResult.Item2
                                _Outer_idseq = chkResult.Item3
                                totalGyoshaSeikyu = chkResult.Item4
                                initSeikyu = chkResult.Item5
                            End If

                            _dt_seikyum = setSeikyum_Keiyakusha(_taishoId, _Outer_idseq, dgvKeiyakusha.Rows(i), _CreateDate, _strTimeout)
                            If result = True Then result = com.insSeikyum(command, _dt_seikyum)
                            If result = True AndAlso initSeikyu = True Then
                                dicTaishDate.Add(intMotoTougetu, Tuple.Create(_taishoId, _Outer_idseq, totalGyoshaSeikyu))
                                initSeikyu = False
                            End If
                        End If
                    Next
                End If

                If result Then
                    ' Vendor rows are processed only after both detail loops, because an offset
                    ' needs the targets already recorded in dicTaishDate.
                    For i As Integer = 0 To dgvGyosha.Rows.Count - 1
                        If Not String.IsNullOrWhiteSpace(dgvGyosha.Rows(i).Cells("cmbGyosha_Nyukin").Value) Then
                            If result Then
                                ' Compares year-month strings. A row counts when its
                                ' txtGyosha_Jikkou date falls in the contract start month or the
                                ' month before, and AddMonths(-1) carries a January start back to
                                ' December of the previous year. A blank date makes Date.Parse
                                ' throw into the Catch.
                                If Format(Date.Parse(txtKeiyaku_kikan_from.Value.Value), "yyyy/MM").Equals(Format(Date.Parse(dgvGyosha.Rows(i).Cells("txtGyosha_Jikkou").Value), "yyyy/MM")) Or
                                                                                                Format(Date.Parse(txtKeiyaku_kikan_from.Value.Value).AddMonths(-1), "yyyy/MM").Equals(Format(Date.Parse(dgvGyosha.Rows(i).Cells("txtGyosha_Jikkou").Value), "yyyy/MM")) Then

                                    ' A cmbGyosha_Nyukinkubun of 1 routes the row to an offset
                                    ' against a billing target. Any other value records an
                                    ' own-company payment instead.
                                    If Integer.Parse(dgvGyosha.Rows(i).Cells("cmbGyosha_Nyukinkubun").Value.ToString).CompareTo(1) = 0 Then
                                        Dim _ownerSeqSave As Decimal = -1D
                                        Dim _insSeqkubun As Integer = 1
                                        Dim totalAmountGyousha As Decimal = com.FncConvZeno(dgvGyosha.Rows(i).Cells("txtGyosha_Kingaku").Value) + com.FncConvZeno(dgvGyosha.Rows(i).Cells("txtGyosha_Zeigaku").Value)
                                        _Outerid += totalAmountGyousha

                                        ' Tries each recorded target in dictionary order and stops
                                        ' at the first one that fncGyoshaSousai accepts. result
                                        ' keeps the outcome of the last call, so if every target
                                        ' refuses, result is False and all later inserts are
                                        ' skipped. With an empty dictionary no call is made.
                                        For j As Integer = 0 To dicTaishDate.Count - 1 Step 1
                                            _taishoId = dicTaishDate.Values(j).Item1
                                            '業者送り作成
                                            result = com.fncGyoshaSousai(command,
                                                           _ownerSeqSave,
                                                           _insSeqkubun,
                                                           _taishoId,
                                                           totalAmountGyousha,
                                                           Format(Date.Parse(dgvGyosha.Rows(i).Cells("txtGyosha_Jikkou").Value), "yyyy/MM/dd"),
                                                           _CreateDate,
                                                           _strTimeout)
                                            If result = True Then

                                                outerTaishoId = _taishoId
                                                Exit For

                                            End If

                                        Next j
                                    Else
                                        Dim _ownerSeqSave As Decimal = -1D
                                        ' A fresh sequence from getPaySeq keys the own-company
                                        ' payment row. setJishaPay builds that row from the
                                        ' contract sequence pair and the grid row.
                                        _ownerSeqSave = getPaySeq(command)
                                        _dt_jishaPay = setJishaPay(_ownerSeqSave, _seq, _kyseq, dgvGyosha.Rows(i), _CreateDate, _strTimeout)
                                        If result = True Then result = InsJishashiharai(command, _dt_jishaPay)
                                    End If

                                End If
                            End If
                        End If
                    Next i
                End If

                ' The owner ID is looked up for the contract start date, and this lookup runs even
                ' after an earlier step has failed.
                _Owner_id = getOwnid(command, txtKeiyaku_kikan_from.Value.Value)
                ' Formatting to yyyy/MM/dd and parsing back drops the time of day from the
                ' contract date. The result is the header date passed to every header.
                Dim _today As Date = Date.Parse(Format(txtKeiyaku_date.Value, "yyyy/MM/dd"))

                If result Then
                    ' _autoKingaku becomes 1 if any row with cmbTougetsu_Nyukin set bills less, as
                    ' amount plus tax, than its hidTougetsu pair. For example, 9,000 + 900 against
                    ' 10,000 + 1,000 sets it, while equal or larger amounts leave 0. One flag is
                    ' shared by every header.
                    Dim _autoKingaku As Integer = 0
                    Dim decKingaku As Decimal
                    '2020/10/14 日割行付き時に消費税を考慮するかどうか
                    If sCompanyInfo.Autohiwaricalc = 1 Then
                        ' With sCompanyInfo.Autohiwaricalc at 1, rows whose
                        ' txtTougetsu_Freerent_tekiyokbn converts to 1 are left out of the
                        ' comparison.
                        For i As Integer = 0 To dgvTougetsu.RowCount - 1 Step 1
                            If Not String.IsNullOrWhiteSpace(dgvTougetsu.Rows(i).Cells("cmbTougetsu_Nyukin").Value) Then
                                Dim _jdnnouarubgn As Integer = FncConvZeno(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_tekiyokbn").Value)
                                If Not _jdnnouarubgn.Equals(1) Then
                                    If com.FncConvZeno(dgvTougetsu.Rows(i).Cells("txtTougetsu_Seikyugaku").Value) + com.FncConvZeno(dgvTougetsu.Rows(i).Cells("txtTougetsu_Zeigaku").Value) _
                                     < com.FncConvZeno(dgvTougetsu.Rows(i).Cells("hidTougetsu_Seikyugaku").Value) + com.FncConvZeno(dgvTougetsu.Rows(i).Cells("hidTougetsu_Zeigaku").Value) Then
                                        _autoKingaku = 1
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                    Else
                        ' Same comparison, with no row excluded.
                        For i As Integer = 0 To dgvTougetsu.RowCount - 1 Step 1
                            If Not String.IsNullOrWhiteSpace(dgvTougetsu.Rows(i).Cells("cmbTougetsu_Nyukin").Value) Then
                                If com.FncConvZeno(dgvTougetsu.Rows(i).Cells("txtTougetsu_Seikyugaku").Value) + com.FncConvZeno(dgvTougetsu.Rows(i).Cells("txtTougetsu_Zeigaku").Value) _
                                 < com.FncConvZeno(dgvTougetsu.Rows(i).Cells("hidTougetsu_Seikyugaku").Value) + com.FncConvZeno(dgvTougetsu.Rows(i).Cells("hidTougetsu_Zeigaku").Value) Then
                                    _autoKingaku = 1
                                    Exit For
                                End If
                            End If
                        Next
                    End If

                    ' One header per recorded target, in dictionary order. The target ID and
                    ' vendor total come from the dictionary entry, not from the last grid row
                    ' processed.
                    For j As Integer = 0 To dicTaishDate.Count - 1
                        _taishoId = dicTaishDate.Values(j).Item1
                        totalGyoshaSeikyu = dicTaishDate.Values(j).Item3
                        ' Only the target that accepted the vendor offset takes its amount from
                        ' getSeikyuNyukinGaku. Every other header receives Nothing, which is 0 for
                        ' a Decimal.
                        If outerTaishoId.CompareTo(_taishoId) = 0 Then
                            decKingaku = _Outerid
                            decKingaku = com.getSeikyuNyukinGaku(command, _taishoId)
                        Else
                            decKingaku = Nothing
                        End If

                        '請求パラメータ（前月分）
                        _dt_seikyu = setSeikyuPara(_taishoId,
                                    _seq,
                                    _kyseq,
                                    _Owner_id,
                                    Format(txtKeiyaku_kikan_from.Value, "yyyy/MM/01"),
                                    _today,
                                    totalGyoshaSeikyu,
                                    decKingaku,
                                    _autoKingaku,
                                    _CreateDate,
                                    _strTimeout)

                        ' Each header gets the first day of the contract start month as a
                        ' yyyy/MM/01 string, together with the date above. Headers are inserted
                        ' only while no earlier step has failed.
                        If result = True Then
                            result = com.insSeikyu(command, _dt_seikyu)
                        End If
                    Next
                End If
            End If

            ' True when nothing failed, which includes the case where no row qualified.
            makeSeikyu_Once = result
        Catch ex As Exception
            ' Exceptions from parsing, Dictionary.Add or the database calls land here. The message
            ' is shown to the user and the stack trace is logged under this method's name.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            makeSeikyu_Once = False
        End Try
        Exit Function

    End Function

    ''' <summary>
    ''' 契約請求作成（新規月払系）
    ''' </summary>
    ''' <remarks></remarks>
    Private Function makeSeikyu_RenMonth(ByVal command As SqlClient.SqlCommand,
                                         ByVal _seq As Decimal,
                                         ByVal _kyseq As Integer,
                                         ByVal _CreateDate As DateTime,
                                         ByVal _strTimeout As String) As Boolean

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim result As Boolean = True                ' 関数呼出結果

        ' 請求データ
        Dim _dt_seikyu As DataTable                 ' 請求データ
        Dim _dt_seikyum As DataTable                ' 請求明細データ

        Dim _Owner_id As Decimal = 0                ' オーナーID
        ' No vendor loop runs in this variant, so _Outerid stays 0.
        Dim _Outerid As Decimal = 0                 ' 管理会社
        Dim _Outer_idseq As Integer                 ' 契約請求連番

        Dim totalGyoshaSeikyu As Decimal = 0        ' 業者請求額合計 

        Dim _taishoId As Decimal = -1               ' 請求対象ID
        ' outerTaishoId is never reassigned in this variant and stays -1 throughout.
        Dim outerTaishoId As Decimal = -1           ' 管理請求対象ID
        Dim initSeikyu As Boolean = False           ' 初期請求

        ' Same key-to-target map as in makeSeikyu_Once, but filled only from dgvTougetsu.
        Dim dicTaishDate As New Dictionary(Of Integer, Tuple(Of Decimal, Integer, Decimal))

        Try

            ' Only dgvTougetsu gates this variant, and dgvKeiyakusha and dgvGyosha are never read.
            ' With an empty dgvTougetsu, nothing is inserted and True is returned.
            If dgvTougetsu.Rows.Count > 0 Then

                '請求対象日をキーに1月のデータで請求データ作成
                dicTaishDate.Clear()
                Dim intMotoTougetu As Integer = 0
                If result Then
                    ' Same rules as the first loop of makeSeikyu_Once: blank or zero rows are
                    ' skipped, each remaining row gets a detail record, and targets flagged as
                    ' initial are registered.
                    For i As Integer = 0 To dgvTougetsu.Rows.Count - 1 Step 1
                        If Not String.IsNullOrWhiteSpace(dgvTougetsu.Rows(i).Cells("cmbTougetsu_Nyukin").Value) _
                        AndAlso Not (com.FncConvZeno(dgvTougetsu.Rows(i).Cells("txtTougetsu_Seikyugaku").Value) = 0 And com.FncConvZeno(dgvTougetsu.Rows(i).Cells("txtTougetsu_Zeigaku").Value) = 0) _
                        Then
                            If result Then
                                '2024/05/01 グリッドを「txtTougetsu_Seikyu」使用へ修正
                                intMotoTougetu = Integer.Parse(dgvTougetsu.Rows(i).Cells("txtTougetsu_Seikyu").Value)

                                Dim chkResult = ChkSekyusaki(command, dicTaishDate, intMotoTougetu, com.FncConvZeno(dgvTougetsu.Rows(i).Cells("txtTougetsu_Seikyugaku").Value) + com.FncConvZeno(dgvTougetsu.Rows(i).Cells("txtTougetsu_Zeigaku").Value))
                                If chkResult.Item1 = False Then
                                    Return False
                                End If
                                _taishoId = chkResult.Item2
                                _Outer_idseq = chkResult.Item3
                                totalGyoshaSeikyu = chkResult.Item4
                                initSeikyu = chkResult.Item5
                            End If

                            _dt_seikyum = setSeikyum_Tougetsu(_taishoId, _Outer_idseq, dgvTougetsu.Rows(i), _CreateDate, _strTimeout, 1)
                            If result = True Then result = com.insSeikyum(command, _dt_seikyum)
                            If result = True AndAlso initSeikyu = True Then
                                dicTaishDate.Add(intMotoTougetu, Tuple.Create(_taishoId, _Outer_idseq, totalGyoshaSeikyu))
                                initSeikyu = False
                            End If
                        End If
                    Next
                End If

                ' As in the prorated path, the owner comes from the contract start date.
                _Owner_id = getOwnid(command, txtKeiyaku_kikan_from.Value.Value)
                ' The billing month comes from the first row of dgvYokutsuki, and an empty grid
                ' throws and fails the save through the Catch. Unlike the prorated path, the
                ' header date is derived from _dtmBeforetxtKeiyaku_kikan_from, not from
                ' txtKeiyaku_date.
                Dim _today As Date = getSeikyuMonth(Date.Parse(_dtmBeforetxtKeiyaku_kikan_from), FncConvZeno(dgvYokutsuki.Rows(0).Cells("cmbYokutsuki_Seikyutsuki").Value))

                If result Then
                    ' _autoKingaku follows the same rule as in makeSeikyu_Once: it is 1 when any
                    ' selected row bills less than its hidTougetsu amounts, with the free-rent
                    ' exclusion applying only when Autohiwaricalc is 1.
                    Dim _autoKingaku As Integer = 0
                    Dim decKingaku As Decimal
                    '2020/10/14 日割行付き時に消費税を考慮するかどうか
                    If sCompanyInfo.Autohiwaricalc = 1 Then
                        For i As Integer = 0 To dgvTougetsu.RowCount - 1 Step 1
                            If Not String.IsNullOrWhiteSpace(dgvTougetsu.Rows(i).Cells("cmbTougetsu_Nyukin").Value) Then
                                Dim _jdnnouarubgn As Integer = FncConvZeno(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_tekiyokbn").Value)
                                If Not _jdnnouarubgn.Equals(1) Then
                                    If com.FncConvZeno(dgvTougetsu.Rows(i).Cells("txtTougetsu_Seikyugaku").Value) + com.FncConvZeno(dgvTougetsu.Rows(i).Cells("txtTougetsu_Zeigaku").Value) _
                                     < com.FncConvZeno(dgvTougetsu.Rows(i).Cells("hidTougetsu_Seikyugaku").Value) + com.FncConvZeno(dgvTougetsu.Rows(i).Cells("hidTougetsu_Zeigaku").Value) Then
                                        _autoKingaku = 1
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                    Else
                        For i As Integer = 0 To dgvTougetsu.RowCount - 1 Step 1
                            If Not String.IsNullOrWhiteSpace(dgvTougetsu.Rows(i).Cells("cmbTougetsu_Nyukin").Value) Then
                                If com.FncConvZeno(dgvTougetsu.Rows(i).Cells("txtTougetsu_Seikyugaku").Value) + com.FncConvZeno(dgvTougetsu.Rows(i).Cells("txtTougetsu_Zeigaku").Value) _
                                 < com.FncConvZeno(dgvTougetsu.Rows(i).Cells("hidTougetsu_Seikyugaku").Value) + com.FncConvZeno(dgvTougetsu.Rows(i).Cells("hidTougetsu_Zeigaku").Value) Then
                                    _autoKingaku = 1
                                    Exit For
                                End If
                            End If
                        Next
                    End If

                    ' Because outerTaishoId stays -1, getSeikyuNyukinGaku is called only for an
                    ' entry whose target ID is -1. Every other header receives 0.
                    For j As Integer = 0 To dicTaishDate.Count - 1
                        _taishoId = dicTaishDate.Values(j).Item1
                        totalGyoshaSeikyu = dicTaishDate.Values(j).Item3
                        If outerTaishoId.CompareTo(_taishoId) = 0 Then
                            decKingaku = _Outerid
                            decKingaku = com.getSeikyuNyukinGaku(command, _taishoId)
                        Else
                            decKingaku = Nothing
                        End If

                        '請求パラメータ（請求月分）
                        _dt_seikyu = setSeikyuPara(_taishoId,
                                            _seq,
                                            _kyseq,
                                            _Owner_id,
                                            Format(txtKeiyaku_kikan_from.Value, "yyyy/MM/01"),
                                            _today,
                                            totalGyoshaSeikyu,
                                            decKingaku,
                                            _autoKingaku,
                                            _CreateDate,
                                            _strTimeout)
                        ' Headers carry the billing-month date computed above instead of the
                        ' contract date, but the same first-of-start-month string.
                        If result = True Then
                            result = com.insSeikyu(command, _dt_seikyu)
                        End If

                    Next
                End If
            End If

            ' True when every insert succeeded or when no row qualified.
            makeSeikyu_RenMonth = result
        Catch ex As Exception
            ' Same failure handling as the prorated variant: the message is shown, the stack trace
            ' is logged and False is returned.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            makeSeikyu_RenMonth = False
        End Try
        Exit Function

    End Function

End Class
