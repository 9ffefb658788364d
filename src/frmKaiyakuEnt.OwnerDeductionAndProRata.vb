' Handles two jobs for the cancellation entry form: saving the owner grid as owner deduction rows,
' and prorating the cancellation-month charges in dgvKaiyakutsuki. To save, InsertYanushiKoujoSQL
' first deletes related data through delKanrenData, then inserts one row per filled owner grid
' line. Each line gets a new sequence number and a one-row table built by setOwnerKoujo. The event
' handlers set the _blnUpdSeikyu and _blnUpdYanushi change flags, reformat date pickers and switch
' the owner grid between deduction and request modes. Proration starts from the cancellation
' date's Validated event or the button and runs through SetHiwari, SetHiwariCount and CalcHiwari;
' clearing the date restores amounts from _bkKaiyakutsuki.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Math
Imports System.Reflection
Imports log4net

Partial Public Class frmKaiyakuEnt
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' 業務処理（DB）:オーナー控除登録処理
    ''' </summary>
    ''' <param name="command">コマンド</param>
    ''' <param name="createDate">登録日時</param>
    ''' <returns>True:成功 / False:失敗</returns>
    Private Function InsertYanushiKoujoSQL(ByVal command As SqlCommand, ByVal createDate As Date, ByVal strTimeout As String) As Boolean

        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Dim ret As Boolean = True
        Dim intRow As Integer


        Dim ownerkoujoseq As Decimal = -1D
        Dim seqhakkouseq As Decimal = 0D
        ' Passed as the second argument of setOwnerKoujo, which is its intRow parameter, not its
        ' KOUJO_KBN parameter.
        Dim _KOUJO_KBN As Integer = Int32.Parse(1)
        Dim tblOwnerKoujo As DataTable
        Try

            ' 関連情報の削除処理
            ret = delKanrenData(command, createDate, strTimeout)

            For intRow = 0 To dgvYanushi.Rows.Count - 1
                ' Lines whose entry item is blank, including an empty new-row line, are skipped
                ' and draw no sequence number.
                If String.IsNullOrWhiteSpace(dgvYanushi.Rows(intRow).Cells("colNyukin_Yanushi").Value) = False Then

                    ' The number is drawn before ret is checked, so a number is still taken for
                    ' each filled line after an earlier step has failed.
                    ownerkoujoseq = Common.getOwnerKoujoSeq(command)
                    If ret Then
                        If ownerkoujoseq = -1 Then
                            MessageBox.Show("採番取得エラー")
                            log.Error("採番取得エラー")
                            ' Returning here leaves any rows already inserted earlier in this loop
                            ' as they were sent through command.
                            Return False
                        End If

                        If ret Then
                            tblOwnerKoujo = setOwnerKoujo(ownerkoujoseq, _KOUJO_KBN, DirectCast(dgvYanushi.Rows(intRow), DataGridViewRow), 200, createDate, strTimeout)
                            ' A False here does not stop the loop, but the ret checks keep later
                            ' lines from being inserted, and the method returns False.
                            ret = com.insOwnerKoujo(command, tblOwnerKoujo)
                        End If
                    End If

                End If
            Next
            Return ret

        Catch ex As Exception
            ' Any exception shows its message, logs only the stack trace and reports failure.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' オーナー控除のddテーブルの行作成
    ''' </summary>
    Private Function setOwnerKoujo(ByVal _seq As Decimal, ByVal intRow As Integer, ByVal row As DataGridViewRow, ByVal _KOUJO_KBN As Integer,
                                   ByVal CreateDate As Date, ByVal _strTimeout As String) As DataTable
        ' A new table is built on every call; columns added by name alone are String-typed, and
        ' only the three date columns are Date-typed.
        Dim table As New DataTable
        With table.Columns
            .Add("OWNER_KOUJO_ID")            '1:オーナー控除ID
            .Add("KOUJO_KBN")            '2:控除区分
            .Add("KOUJOSAKI_ID")            '3:控除先ID
            .Add("KOUJO_DATE", GetType(Date))            '4:控除日
            .Add("KOUJO_ITEM")            '5:控除項目
            .Add("KOUJO_GAKU")            '6:控除額
            .Add("TAX_KBN")            '7:消費税区分
            .Add("TAX_RATE")            '8:消費税率
            .Add("TAX_GAKU")            '9:消費税額
            .Add("NYUKIN_GAKU")            '10:入金額
            .Add("BUKKEN_ID")            '11:物件ID
            .Add("ROOM_ID")            '12:部屋ID
            .Add("KEIYAKU_ID")            '13:契約ID
            .Add("KY_SEQ")            '14:契約SEQ
            .Add("SOKINSAKI_KOUZA_SEQ")            '15:送金先口座SEQ
            .Add("BIKO")            '16:備考
            .Add("BUNKATSU_FLG")            '17:分割フラグ
            .Add("BUNKATSU_GAKU")            '18:分割額
            .Add("BUNKATSU_NUM")            '19:分割回数
            .Add("BUNKATSU_ZAN_GAKU")            '20:分割残額
            .Add("SOKIN_END_FLG")            '21:送金済フラグ
            .Add("SAKUSEI_MOTO_FLG")            '22:作成元フラグ
            .Add("DFG")            '23:削除フラグ
            .Add("CREATEID")            '24:登録者
            .Add("CREATEDATE", GetType(Date))            '25:登録年月日
            .Add("UPDATEID")            '26:更新者
            .Add("UPDATETIME", GetType(Date))            '27:更新日時
            .Add("TIMEOUT")            '28:タイムアウト
        End With

        Dim newRecord = table.NewRow()
        newRecord("OWNER_KOUJO_ID") = _seq
        ' Takes the fourth parameter, so rows saved by InsertYanushiKoujoSQL get 200 here.
        newRecord("KOUJO_KBN") = _KOUJO_KBN
        newRecord("KOUJOSAKI_ID") = row.Cells("colSeikyusaki_Yanushi").Value
        ' Every line saved in one run gets the same deduction date from the form's deduction date
        ' picker.
        newRecord("KOUJO_DATE") = Format(txtKozyohi.Value, "yyyy/MM/dd")
        newRecord("KOUJO_ITEM") = row.Cells("colNyukin_Yanushi").Value
        ' The amount goes through FncConvZeno rather than being copied from the cell as it is.
        newRecord("KOUJO_GAKU") = com.FncConvZeno(row.Cells("colSeikyugaku_Yanushi").Value)
        newRecord("TAX_KBN") = IIf(IsNothing(row.Cells("colZeikubun_Yanushi").Value), "", row.Cells("colZeikubun_Yanushi").Value)
        ' This value is replaced by the If block below, which also turns a whitespace-only rate
        ' into an empty string.
        newRecord("TAX_RATE") = IIf(IsNothing(row.Cells("colZeiritsu_Yanushi").Value), "", row.Cells("colZeiritsu_Yanushi").Value)

        If IsNothing(row.Cells("colZeiritsu_Yanushi").Value) Then
            newRecord("TAX_RATE") = ""
        Else
            newRecord("TAX_RATE") = IIf(String.IsNullOrWhiteSpace(row.Cells("colZeiritsu_Yanushi").Value.ToString), "", row.Cells("colZeiritsu_Yanushi").Value)
        End If
        ' Same rule as the rate: Nothing or whitespace becomes an empty string, otherwise the cell
        ' value is used unchanged.
        If IsNothing(row.Cells("colZeigaku_Yanushi").Value) Then
            newRecord("TAX_GAKU") = ""
        Else
            newRecord("TAX_GAKU") = IIf(String.IsNullOrWhiteSpace(row.Cells("colZeigaku_Yanushi").Value.ToString), "", row.Cells("colZeigaku_Yanushi").Value)
        End If
        newRecord("NYUKIN_GAKU") = 0
        ' Property, room, contract and contract sequence come from the form's header text boxes,
        ' so all lines point to the same contract.
        newRecord("BUKKEN_ID") = txtBukken_id.Text
        newRecord("ROOM_ID") = txtRoom_id.Text
        newRecord("KEIYAKU_ID") = txtKeiyaku_id.Text
        newRecord("KY_SEQ") = txtKy_seq.Text
        newRecord("SOKINSAKI_KOUZA_SEQ") = 1
        newRecord("BIKO") = ""
        newRecord("BUNKATSU_FLG") = 0
        newRecord("BUNKATSU_GAKU") = ""
        newRecord("BUNKATSU_NUM") = ""
        newRecord("BUNKATSU_ZAN_GAKU") = ""
        newRecord("SOKIN_END_FLG") = 0
        newRecord("SAKUSEI_MOTO_FLG") = 0
        newRecord("DFG") = 0
        ' Creator and updater are the same login user, and both timestamps are the single
        ' createDate shared by the whole save.
        newRecord("CREATEID") = sLoginInfo.LoginUserID
        newRecord("CREATEDATE") = CreateDate
        newRecord("UPDATEID") = sLoginInfo.LoginUserID
        newRecord("UPDATETIME") = CreateDate
        newRecord("TIMEOUT") = _strTimeout

        ' Exactly one row is returned, and com.insOwnerKoujo receives it.
        table.Rows.Add(newRecord)
        Return table
    End Function

    ''' <summary>
    ''' 契約請求日変更時
    ''' </summary>
    Private Sub txtSeikyuhi_Keiyaku_ValueChanged(sender As Object, e As EventArgs) Handles txtSeikyuhi_Keiyaku.ValueChanged
        ' The flag is set before the Nothing check, so clearing the date also marks the contract
        ' request section as changed.
        _blnUpdSeikyu = True
        If IsNothing(txtSeikyuhi_Keiyaku.Value) = True Then
            Return
        End If
        ' Writes the value back as a date-only string.
        txtSeikyuhi_Keiyaku.Value = Format(txtSeikyuhi_Keiyaku.Value, "yyyy/MM/dd")

        Return
    End Sub

    ''' <summary>
    ''' 契約請求の削除後ロスト・フォーカスアウト
    ''' </summary>
    Private Sub dgvSeikyu_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles dgvSeikyu.RowsRemoved

        ' Removing request rows marks the section changed, so the removal is treated as an edit.
        _blnUpdSeikyu = True

        Return
    End Sub

    ''' <summary>
    ''' 入金項目(控除)クリック
    ''' </summary>
    Private Sub rbKozyo_CheckedChanged(sender As Object, e As EventArgs) Handles rbKozyo.CheckedChanged

        _blnUpdYanushi = True

        Dim list As Generic.List(Of Integer) = New Generic.List(Of Integer)
        Dim _list2 As Generic.List(Of Integer) = New Generic.List(Of Integer)
        Dim radio = TryCast(sender, RadioButton)
        ' CheckedChanged fires both when the button becomes checked and when it becomes unchecked;
        ' the Else branch also runs when the sender is not a RadioButton.
        If radio IsNot Nothing AndAlso radio.Checked = True Then
            ' Clearing drops any unsaved lines in the owner grid and raises
            ' dgvYanushi.RowsRemoved, which sets the same flag.
            Me.dgvYanushi.Rows.Clear()
            list.Add(9)
            ' The entry-item combo is rebuilt from list value 9 before the deductions are loaded,
            ' so the loaded items can match the combo choices.
            Common.SetComboBox.SetCmbNyukinkoumoku(CType(Me.colNyukin_Yanushi, DataGridViewColumn), True, list)
            getYanushiKoujo()     '控除初期表示処理
        Else
            Me.dgvYanushi.Rows.Clear()
            list.Add(4)
            list.Add(6)
            list.Add(8)
            _list2.Add(490)

            ' Request mode rebuilds the combo from values 4, 6 and 8 plus the second list holding
            ' 490, then loads the requests.
            Common.SetComboBox.SetCmbNyukinkoumoku(CType(Me.colNyukin_Yanushi, DataGridViewColumn), True, list, _list2, True)
            getYanushiSeikyu()    '請求初期表示処理
        End If

        Return
    End Sub

    ''' <summary>
    ''' 入金項目(請求)クリック
    ''' </summary>
    Private Sub rbSeikyu_CheckedChanged(sender As Object, e As EventArgs) Handles rbSeikyu.CheckedChanged

        ' Only marks the change; the grid reload for request mode happens in
        ' rbKozyo_CheckedChanged when that button becomes unchecked.
        _blnUpdYanushi = True

        Return
    End Sub

    ''' <summary>
    ''' 控除日フォーカス
    ''' </summary>
    Private Sub txtKozyohi_ValueChanged(sender As Object, e As EventArgs) Handles txtKozyohi.ValueChanged

        _blnUpdYanushi = True

        If IsNothing(txtKozyohi.Value) = True Then
            Return
        End If
        ' Same date-only reformatting as the other date pickers; the flag is set even when the
        ' value is cleared.
        txtKozyohi.Value = Format(txtKozyohi.Value, "yyyy/MM/dd")

        Return
    End Sub

    ''' <summary>
    ''' 請求日フォーカスアウト
    ''' </summary>
    Private Sub txtSeikyuhi_ValueChanged(sender As Object, e As EventArgs) Handles txtSeikyuhi.ValueChanged

        _blnUpdYanushi = True

        If IsNothing(txtSeikyuhi.Value) = True Then
            Return
        End If
        txtSeikyuhi.Value = Format(txtSeikyuhi.Value, "yyyy/MM/dd")

        Return
    End Sub

    ''' <summary>
    ''' オーナー入金削除後ロスト・フォーカスアウト
    ''' </summary>
    Private Sub dgvYanushi_RowsRemoved(sender As Object, e As DataGridViewRowsRemovedEventArgs) Handles dgvYanushi.RowsRemoved

        ' Also fires when rbKozyo_CheckedChanged clears the grid.
        _blnUpdYanushi = True

        Return
    End Sub

    ''' <summary>
    ''' 解約日ロスト・フォーカスアウト
    ''' </summary>
    Private Sub txtCancel_date_Validated(sender As Object, e As EventArgs) Handles txtCancel_date.Validated

        Dim iRowCount As Integer

        If String.IsNullOrWhiteSpace(txtCancel_date.Text) Then

            Label5.Text = "日数:"
            ' Count - 2 stops before the grid's last row; the restore assumes _bkKaiyakutsuki rows
            ' line up with grid rows by index.
            For iRowCount = 0 To dgvKaiyakutsuki.Rows.Count - 2
                dgvKaiyakutsuki.Rows(iRowCount).Cells("colSeikyugaku_Kaiyaku").Value = _bkKaiyakutsuki.Rows(iRowCount)("SEIKYU_GAKU")
                dgvKaiyakutsuki.Rows(iRowCount).Cells("colZeigaku_Kaiyaku").Value = _bkKaiyakutsuki.Rows(iRowCount)("TAX_GAKU")
            Next
            Me.txtCancel_date.Focus()

        Else

            ' A non-blank date recalculates the prorated amounts straight away, the same as
            ' pressing the button.
            SetHiwari()

        End If

    End Sub

    ''' <summary>
    ''' 日割ボタンクリック
    ''' </summary>
    Private Sub btnHiwari_Click(sender As Object, e As EventArgs) Handles btnHiwari.Click

        Dim com As Common = New Common

        If String.IsNullOrWhiteSpace(txtCancel_date.Text) Then
            ' A blank cancellation date shows message E0002 naming the field and returns focus to
            ' it without calculating.
            comMsg.DispMsg("E0002", _strDefaultFormText, "解約日", "", "", "", "")
            Me.txtCancel_date.Focus()
            Exit Sub
        End If

        SetHiwari()

    End Sub

    ''' <summary>
    ''' 日割り計算を行う。
    ''' </summary>
    Private Sub SetHiwari()
        Dim TupleRtn As Tuple(Of Double, Double)
        Dim iMonthDayCnt As Double
        Dim iHiwariDayCnt As Double

        ''//請求、日割〆日計算
        ''////////////////////////////////////////
        TupleRtn = SetHiwariCount()
        ' Item1 is the number of days in the cancellation month and Item2 is the cancellation day
        ' counted inclusively; both go to CalcHiwari, whose parameters are Integer.
        iMonthDayCnt = TupleRtn.Item1
        iHiwariDayCnt = TupleRtn.Item2
        ''////////////////////////////////////////

        For iRowCount = 0 To Me.dgvKaiyakutsuki.Rows.Count - 2
            ''計算対象金額（hidSeikyugaku.Value）が０円以外の場合、計算対象金額から計算を行う
            If com.FncConvZeno(dgvKaiyakutsuki.Rows(iRowCount).Cells("hidSeikyugaku_Kaiyaku").Value) <> 0 Then
                ' Because the hidden base is kept, proration always starts from the original
                ' amount, so running SetHiwari again does not shrink an amount that was already
                ' prorated.
                dgvKaiyakutsuki.Rows(iRowCount).Cells("colSeikyugaku_Kaiyaku").Value = CalcHiwari(CDec(dgvKaiyakutsuki.Rows(iRowCount).Cells("hidSeikyugaku_Kaiyaku").Value), iMonthDayCnt, iHiwariDayCnt)
            Else
                ' With no stored base, the displayed amount is kept as the base and then prorated.
                dgvKaiyakutsuki.Rows(iRowCount).Cells("hidSeikyugaku_Kaiyaku").Value = dgvKaiyakutsuki.Rows(iRowCount).Cells("colSeikyugaku_Kaiyaku").Value
                dgvKaiyakutsuki.Rows(iRowCount).Cells("colSeikyugaku_Kaiyaku").Value = CalcHiwari(CDec(dgvKaiyakutsuki.Rows(iRowCount).Cells("hidSeikyugaku_Kaiyaku").Value), iMonthDayCnt, iHiwariDayCnt)

            End If

            ''計算対象金額（Seikyugaku.Value）が０円以外の場合
            If com.FncConvZeno(dgvKaiyakutsuki.Rows(iRowCount).Cells("colSeikyugaku_Kaiyaku").Value) <> 0 Then
                ''消費税率が　０　の場合、消費税区分と消費税額の計算を行わない
                If (FncConvZeno(dgvKaiyakutsuki.Rows(iRowCount).Cells("colZeikubun_Kaiyaku").Value).Equals(2) = True Or FncConvZeno(dgvKaiyakutsuki.Rows(iRowCount).Cells("colZeikubun_Kaiyaku").Value).Equals(3) = True) _
                  AndAlso com.FncConvZeno(dgvKaiyakutsuki.Rows(iRowCount).Cells("colZeiritsu_Kaiyaku").Value) <> 0 Then
                    ''消費税額
                    dgvKaiyakutsuki.Rows(iRowCount).Cells("colZeigaku_Kaiyaku").Value = CommonFormat.NumberFormat(CommonMdl.CalcTax(CDec(dgvKaiyakutsuki.Rows(iRowCount).Cells("colSeikyugaku_Kaiyaku").Value), dgvKaiyakutsuki.Rows(iRowCount).Cells("colZeiritsu_Kaiyaku").Value))
                End If
            Else
                ' A zero prorated amount blanks the tax; with a nonzero amount, tax is
                ' recalculated only for tax categories 2 or 3 with a nonzero rate, and otherwise
                ' the old tax is left as it is.
                dgvKaiyakutsuki.Rows(iRowCount).Cells("colZeigaku_Kaiyaku").Value = ""
            End If
        Next

    End Sub

    ''' <summary>
    ''' 日割り費用計算をおこなう
    ''' </summary>
    Private Function CalcHiwari(ByVal Kingaku As Decimal, ByVal pDateCnt As Integer, ByVal pHiwariDateCnt As Integer) As Decimal

        ' If Dailycalchasukbn is not 0, 1 or 2, no case runs and the result stays 0.
        CalcHiwari = 0D

        '日割り計算のロジックを行う。
        Select Case sCompanyInfo.Dailycalchasukbn
            Case 0 '切捨て
                ' Dailycalcketa sets the rounding unit as 10^keta: 100000 over 10 of 30 days is
                ' 33333.33; with keta 0, case 0 gives 33333, case 1 gives 33333 and case 2 gives
                ' 33334; with keta 2, case 0 gives 333 × 100 = 33300.
                CalcHiwari = Math.Floor(CDbl(Kingaku) * (CDbl(pHiwariDateCnt) / CDbl(pDateCnt)) / (10 ^ sCompanyInfo.Dailycalcketa)) _
                                    * (10 ^ sCompanyInfo.Dailycalcketa)
            Case 1 '四捨五入
                CalcHiwari = Math.Round(CDbl(Kingaku) * (CDbl(pHiwariDateCnt) / CDbl(pDateCnt)) / (10 ^ sCompanyInfo.Dailycalcketa), MidpointRounding.AwayFromZero) _
                                     * (10 ^ sCompanyInfo.Dailycalcketa)
            Case 2 '切上げ
                CalcHiwari = Math.Ceiling(CDbl(Kingaku) * (CDbl(pHiwariDateCnt) / CDbl(pDateCnt)) / (10 ^ sCompanyInfo.Dailycalcketa)) _
                                     * (10 ^ sCompanyInfo.Dailycalcketa)
        End Select
        Return CalcHiwari

    End Function

    ''' <summary>
    ''' 日割りの対象月の日数を取得する。
    ''' </summary>
    Private Function SetHiwariCount() As Tuple(Of Double, Double)
        Dim iCancel_date As Date

        ' The picker value is formatted and parsed again, so any time of day is dropped before
        ' counting days.
        iCancel_date = Date.Parse(Format(txtCancel_date.Value, "yyyy/MM/dd"))

        Dim firstDayOfMonth = New Date(iCancel_date.Year, iCancel_date.Month, 1)
        ' Number of days in the month: for a 31-day month, the last day minus the first is 30
        ' days, plus 1 gives 31.
        Dim dblFirsyDayAddMonths As Double = (firstDayOfMonth.AddMonths(1).AddDays(-1) - firstDayOfMonth).TotalDays + 1
        ' Inclusive day number of the cancellation: a cancellation on the 15th gives 14 + 1 = 15.
        Dim dlbCancel As Double = (iCancel_date - firstDayOfMonth).TotalDays + 1

        ' A cancellation on the month's last day shows no day count, and the ratio is 1, so
        ' amounts stay whole.
        If dblFirsyDayAddMonths.Equals(dlbCancel) = True Then
            Label5.Text = "日数:"
        Else
            Label5.Text = "日数:" & dlbCancel
        End If


        Return Tuple.Create(Of Double, Double)(dblFirsyDayAddMonths, dlbCancel)
    End Function

End Class
