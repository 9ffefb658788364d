' Keeps companion billing grids in step with edits to three source grids (dgvYokutsuki,
' dgvKeiyakusha, dgvJikai), pairing rows by the value in each grid's Nyukin combo column. The
' CellClick and UserDeletedRow handlers find the companion row whose Nyukin equals the current
' row's and store its position in the shared rowIndex array: slot 0 for dgvTougetsu, dgvKoshin or
' dgvKeiyaku, slot 1 for dgvJikaiMaitsuki, slot 2 for dgvMaitsuki, and -1 when no row matches. The
' CellValueChanged handlers then use that slot to decide whether to update the matched row or
' write the new Nyukin into another row. UserAddedRow handlers add companion rows so those writes
' have a target. Every change handler does nothing unless _blnFirst is True.
Imports REMS.CommonClass
Imports REMS.T01_Keiyaku
Imports REMS.S01_Kanri
Imports REMS.PublicFunc
Imports REMS.CommonConst
Imports REMS.F07_TanjunSeikyu
Imports REMS.CommonMdl

Partial Public Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Pushes a dgvYokutsuki edit into dgvTougetsu, dgvJikaiMaitsuki and dgvMaitsuki, one block per
    ''' grid. Each block scans for a row with the same Nyukin value. If one is found, it is recorded
    ''' in rowIndex and its amounts are refreshed. If none is found, the slot left by the last
    ''' CellClick or UserDeletedRow decides between relabelling that remembered row and filling a
    ''' freshly added row. This relies on CellClick having run for the edited row first.
    ''' </summary>
    Private Sub dgvYokutsuki_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvYokutsuki.CellValueChanged
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim blnCheck As Boolean = False
        Try
            With Me
                If _blnFirst Then '初期設定時は処理しない。
                    If IsNothing(dgvYokutsuki.Columns("cmbYokutsuki_Nyukinkubun").Index) Then
                        Exit Sub
                    Else
                        ' Despite its name this holds a column position. Edits in that column or
                        ' in any column to its right skip the dgvTougetsu and dgvJikaiMaitsuki
                        ' sync.
                        Dim columnCount As Integer = dgvYokutsuki.Columns("cmbYokutsuki_Nyukinkubun").Index

                        '月次請求
                        For ii = 0 To dgvTougetsu.Rows.Count - 1

                            ' With the guard false, blnCheck is never set in the loop. It stays
                            ' False, so nothing in this grid is written for that edit.
                            If Not dgvYokutsuki.CurrentCell.ColumnIndex >= columnCount Then
                                ' When Nyukin matches, the row is linked in slot 0 and its amounts
                                ' and tax settings are copied at once. Exit For leaves blnCheck
                                ' False so the fallback below is skipped.
                                If dgvTougetsu.Rows(ii).Cells("cmbTougetsu_Nyukin").Value = dgvYokutsuki.Rows(e.RowIndex).Cells("cmbYokutsuki_Nyukin").Value Then
                                    blnCheck = False
                                    rowIndex(0) = ii
                                    Call SetAutoDgvTougetsu(sender, e)
                                    Exit For
                                Else
                                    ' A miss only sets the flag. Because a match exits the loop
                                    ' with False, the flag ends True exactly when the scan found
                                    ' no matching row, and it stays False when dgvTougetsu has no
                                    ' rows.
                                    blnCheck = True
                                End If
                            End If

                        Next
                        If blnCheck Then '指定入金行がない場合は入金のみ、行追加する
                            ' Slot 0 is -1 when the row clicked before editing matched nothing.
                            ' Row Count - 2 is then filled; dgvYokutsuki_UserAddedRow adds a
                            ' dgvTougetsu row for each new dgvYokutsuki row, and this is the row
                            ' before the grid's last one.
                            If rowIndex(0) < 0 Then
                                dgvTougetsu.Rows(dgvTougetsu.Rows.Count - 2).Cells("cmbTougetsu_Nyukin").Value = dgvYokutsuki.Rows(dgvYokutsuki.CurrentRow.Index).Cells("cmbYokutsuki_Nyukin").Value
                                rowIndex(0) = dgvTougetsu.Rows.Count - 2
                                ' Defaults are filled only on this new-row path, in both the
                                ' source row and the new companion row.
                                Call SetDefaultValueDgvYokutsuki(e.RowIndex)
                                Call SetDefaultValueDgvTougetsu(rowIndex(0))
                            Else
                                dgvTougetsu.Rows(rowIndex(0)).Cells("cmbTougetsu_Nyukin").Value = dgvYokutsuki.Rows(dgvYokutsuki.CurrentRow.Index).Cells("cmbYokutsuki_Nyukin").Value
                                Call SetAutoDgvTougetsu(sender, e)
                            End If
                        End If

                        '次回毎月
                        blnCheck = False
                        ' Same pattern as the dgvTougetsu block, using slot 1 and
                        ' SetAutoDgvJikaiMaitsuki, which takes the source row index rather than
                        ' the event args.
                        For ii = 0 To dgvJikaiMaitsuki.Rows.Count - 1

                            If Not dgvYokutsuki.CurrentCell.ColumnIndex >= columnCount Then
                                If dgvJikaiMaitsuki.Rows(ii).Cells("cmbJikaiMaitsuki_Nyukin").Value = dgvYokutsuki.Rows(e.RowIndex).Cells("cmbYokutsuki_Nyukin").Value Then
                                    blnCheck = False
                                    rowIndex(1) = ii
                                    Call SetAutoDgvJikaiMaitsuki(e.RowIndex)
                                    Exit For
                                Else
                                    blnCheck = True
                                End If
                            End If

                        Next

                        ' The new-row path here fills defaults only in dgvJikaiMaitsuki, not in
                        ' the source row.
                        If blnCheck Then '指定入金行がない場合は入金のみ、行追加する
                            If rowIndex(1) < 0 Then
                                dgvJikaiMaitsuki.Rows(dgvJikaiMaitsuki.Rows.Count - 2).Cells("cmbJikaiMaitsuki_Nyukin").Value = dgvYokutsuki.Rows(e.RowIndex).Cells("cmbYokutsuki_Nyukin").Value
                                rowIndex(1) = dgvJikaiMaitsuki.Rows.Count - 2
                                Call SetDefaultValueDgvJikaiMaitsuki(rowIndex(1))
                            Else
                                dgvJikaiMaitsuki.Rows(rowIndex(1)).Cells("cmbJikaiMaitsuki_Nyukin").Value = dgvYokutsuki.Rows(e.RowIndex).Cells("cmbYokutsuki_Nyukin").Value
                                Call SetAutoDgvJikaiMaitsuki(e.RowIndex)
                            End If
                        End If

                        '年契毎月
                        blnCheck = False
                        For ii = 0 To dgvMaitsuki.Rows.Count - 1

                            ' This guard compares against the fixed column index 1, not against
                            ' columnCount. Only edits in column 0 reach the dgvMaitsuki match.
                            If Not dgvYokutsuki.CurrentCell.ColumnIndex >= 1 Then
                                If dgvMaitsuki.Rows(ii).Cells("cmbMaitsuki_Nyukin").Value = dgvYokutsuki.Rows(e.RowIndex).Cells("cmbYokutsuki_Nyukin").Value Then
                                    blnCheck = False
                                    rowIndex(2) = ii
                                    Exit For
                                Else
                                    blnCheck = True
                                End If
                            End If

                        Next
                        ' Only Nyukin is written to dgvMaitsuki; no amounts or defaults are copied
                        ' there.
                        If blnCheck Then '指定入金行がない場合は入金のみ、行追加する
                            If rowIndex(2) < 0 Then
                                ' dgvYokutsuki_UserAddedRow adds no dgvMaitsuki row, so one is
                                ' added here before writing to row Count - 2.
                                dgvMaitsuki.Rows.Add()
                                dgvMaitsuki.Rows(dgvMaitsuki.Rows.Count - 2).Cells("cmbMaitsuki_Nyukin").Value = dgvYokutsuki.Rows(dgvYokutsuki.CurrentRow.Index).Cells("cmbYokutsuki_Nyukin").Value
                                rowIndex(2) = dgvMaitsuki.Rows.Count - 2
                            Else
                                dgvMaitsuki.Rows(rowIndex(2)).Cells("cmbMaitsuki_Nyukin").Value = dgvYokutsuki.Rows(dgvYokutsuki.CurrentRow.Index).Cells("cmbYokutsuki_Nyukin").Value
                            End If
                        End If

                    End If
                End If

            End With
        Catch ex As Exception
            ' Any failure in the sync is shown to the user and logged with its stack trace, and it
            ' is not rethrown, so the edit itself stays in the grid.
            MessageBox.Show(ex.Message)
            log.Error(ex.Message)
            log.Error(ex.StackTrace)

        End Try
    End Sub

    ''' <summary>
    ''' Copies amount, tax amount, tax class and tax rate from a dgvYokutsuki row into the
    ''' dgvTougetsu row at rowIndex(0), which the caller must set first. It may then trigger the
    ''' daily-proration button handler.
    ''' </summary>
    Private Sub SetAutoDgvTougetsu(sender As Object, e As DataGridViewCellEventArgs)
        '当月請求額、消費税額に連動する。
        If Not IsNumeric(dgvYokutsuki.Rows(e.RowIndex).Cells("txtYokutsuki_Seikyugaku").Value) Then
            ' Writing a cell of dgvYokutsuki raises its CellValueChanged again, so this clearing
            ' goes back through the handler that called it.
            ' Mono raises CellValueChanged also for an unchanged value (Windows does not), so "" is
            ' written only over a shown value; else the handler calls itself without end.
            If Convert.ToString(dgvYokutsuki.Rows(e.RowIndex).Cells("txtYokutsuki_Seikyugaku").Value) <> "" Then dgvYokutsuki.Rows(e.RowIndex).Cells("txtYokutsuki_Seikyugaku").Value = ""
        ElseIf Not IsNumeric(dgvYokutsuki.Rows(e.RowIndex).Cells("txtYokutsuki_Zeigaku").Value) Then
            ' Because of the ElseIf, the tax amount is checked only when the amount is numeric.
            ' After a non-numeric amount, a non-numeric tax amount is left as is in this pass.
            If Convert.ToString(dgvYokutsuki.Rows(e.RowIndex).Cells("txtYokutsuki_Zeigaku").Value) <> "" Then dgvYokutsuki.Rows(e.RowIndex).Cells("txtYokutsuki_Zeigaku").Value = ""
        End If

        ' The visible amount and tax cells are overwritten only when FncConvZeno of the
        ' txtTougetsu_Freerent_tekiyokbn cell equals 0. Otherwise the row keeps its shown values,
        ' and only the hidden copies below follow the source.
        If FncConvZeno(dgvTougetsu.Rows(rowIndex(0)).Cells("txtTougetsu_Freerent_tekiyokbn").Value).Equals(0) Then
            dgvTougetsu.Rows(rowIndex(0)).Cells("txtTougetsu_Seikyugaku").Value = dgvYokutsuki.Rows(e.RowIndex).Cells("txtYokutsuki_Seikyugaku").Value
            dgvTougetsu.Rows(rowIndex(0)).Cells("txtTougetsu_Zeigaku").Value = dgvYokutsuki.Rows(e.RowIndex).Cells("txtYokutsuki_Zeigaku").Value
        End If

        ' The hid* cells are always updated, so they carry the source amounts even when the
        ' visible cells were left alone above.
        dgvTougetsu.Rows(rowIndex(0)).Cells("hidTougetsu_Seikyugaku").Value = dgvYokutsuki.Rows(e.RowIndex).Cells("txtYokutsuki_Seikyugaku").Value
        dgvTougetsu.Rows(rowIndex(0)).Cells("hidTougetsu_Zeigaku").Value = dgvYokutsuki.Rows(e.RowIndex).Cells("txtYokutsuki_Zeigaku").Value
        dgvTougetsu.Rows(rowIndex(0)).Cells("cmbTougetsu_Zeikubun").Value = dgvYokutsuki.Rows(e.RowIndex).Cells("cmbYokutsuki_Zeikubun").Value
        dgvTougetsu.Rows(rowIndex(0)).Cells("cmbTougetsu_Zeiritsu").Value = dgvYokutsuki.Rows(e.RowIndex).Cells("cmbYokutsuki_Zeiritsu").Value
        ' The proration runs only if the visible amount cell is not Nothing, a contract-from date
        ' text is present, and the company setting Autohiwaricalc is 1. The current event args are
        ' passed through as the click's arguments.
        If Not IsNothing(dgvTougetsu.Rows(rowIndex(0)).Cells("txtTougetsu_Seikyugaku").Value) And
            Not String.IsNullOrWhiteSpace(txtKeiyaku_kikan_from.Text) Then
            If sCompanyInfo.Autohiwaricalc = 1 Then
                Call btnHiwari_Click(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies amount, tax class, tax rate and tax amount from source row curRow into the
    ''' dgvJikaiMaitsuki row at rowIndex(1). Unlike SetAutoDgvTougetsu, it does no numeric cleanup
    ''' and has no free-rent or proration step.
    ''' </summary>
    Private Sub SetAutoDgvJikaiMaitsuki(curRow As Integer)
        dgvJikaiMaitsuki.Rows(rowIndex(1)).Cells("txtJikaiMaitsuki_Seikyugaku").Value = dgvYokutsuki.Rows(curRow).Cells("txtYokutsuki_Seikyugaku").Value
        dgvJikaiMaitsuki.Rows(rowIndex(1)).Cells("cmbJikaiMaitsuki_Zeikubun").Value = dgvYokutsuki.Rows(curRow).Cells("cmbYokutsuki_Zeikubun").Value
        dgvJikaiMaitsuki.Rows(rowIndex(1)).Cells("cmbJikaiMaitsuki_Zeiritsu").Value = dgvYokutsuki.Rows(curRow).Cells("cmbYokutsuki_Zeiritsu").Value
        dgvJikaiMaitsuki.Rows(rowIndex(1)).Cells("txtJikaiMaitsuki_Zeigaku").Value = dgvYokutsuki.Rows(curRow).Cells("txtYokutsuki_Zeigaku").Value

    End Sub

    ''' <summary>
    ''' Fills only blank tax class, Nyukinkubun and billing month cells, so values the user already
    ''' chose survive. The billing month default comes from sCompanyInfo.Seikyumonthkbn.
    ''' </summary>
    Private Sub SetDefaultValueDgvYokutsuki(curRow As Integer)
        If String.IsNullOrWhiteSpace(dgvYokutsuki.Rows(curRow).Cells("cmbYokutsuki_Zeikubun").Value) Then
            dgvYokutsuki.Rows(curRow).Cells("cmbYokutsuki_Zeikubun").Value = 1 '課税
        End If
        If String.IsNullOrWhiteSpace(dgvYokutsuki.Rows(curRow).Cells("cmbYokutsuki_Nyukinkubun").Value) Then
            dgvYokutsuki.Rows(curRow).Cells("cmbYokutsuki_Nyukinkubun").Value = 2 '請求
        End If
        If String.IsNullOrWhiteSpace(dgvYokutsuki.Rows(curRow).Cells("cmbYokutsuki_Seikyutsuki").Value) Then
            dgvYokutsuki.Rows(curRow).Cells("cmbYokutsuki_Seikyutsuki").Value = sCompanyInfo.Seikyumonthkbn '入金月
        End If
        ' The billing ID and name are copied whenever txtKys_id is filled, overwriting any
        ' existing value in those two cells, unlike the blank-only defaults above.
        If Not String.IsNullOrWhiteSpace(txtKys_id.Text) Then '請求先ID
            dgvYokutsuki.Rows(curRow).Cells("txtYokutsuki_Seikyu").Value = txtKys_id.Text
            dgvYokutsuki.Rows(curRow).Cells("txtYokutsuki_Seikyusaki").Value = lblKys_mei.Text
        End If
    End Sub

    ''' <summary>
    ''' Same defaults as SetDefaultValueDgvYokutsuki, applied to the dgvTougetsu row at curRow.
    ''' </summary>
    Private Sub SetDefaultValueDgvTougetsu(curRow As Integer)
        If String.IsNullOrWhiteSpace(dgvTougetsu.Rows(curRow).Cells("cmbTougetsu_Zeikubun").Value) Then
            dgvTougetsu.Rows(curRow).Cells("cmbTougetsu_Zeikubun").Value = 1 '課税
        End If
        If String.IsNullOrWhiteSpace(dgvTougetsu.Rows(curRow).Cells("cmbTougetsu_Nyukinkubun").Value) Then
            dgvTougetsu.Rows(curRow).Cells("cmbTougetsu_Nyukinkubun").Value = 2 '請求
        End If
        If String.IsNullOrWhiteSpace(dgvTougetsu.Rows(curRow).Cells("cmbTougetsu_Seikyutsuki").Value) Then
            dgvTougetsu.Rows(curRow).Cells("cmbTougetsu_Seikyutsuki").Value = sCompanyInfo.Seikyumonthkbn '入金月
        End If
        If Not String.IsNullOrWhiteSpace(txtKys_id.Text) Then '請求先ID
            dgvTougetsu.Rows(curRow).Cells("txtTougetsu_Seikyu").Value = txtKys_id.Text
            dgvTougetsu.Rows(curRow).Cells("txtTougetsu_Seikyusaki").Value = lblKys_mei.Text
        End If
    End Sub

    ''' <summary>
    ''' Same defaults again, applied to the dgvJikaiMaitsuki row at curRow.
    ''' </summary>
    Private Sub SetDefaultValueDgvJikaiMaitsuki(curRow As Integer)
        If String.IsNullOrWhiteSpace(dgvJikaiMaitsuki.Rows(curRow).Cells("cmbJikaiMaitsuki_Zeikubun").Value) Then
            dgvJikaiMaitsuki.Rows(curRow).Cells("cmbJikaiMaitsuki_Zeikubun").Value = 1 '課税
        End If
        If String.IsNullOrWhiteSpace(dgvJikaiMaitsuki.Rows(curRow).Cells("cmbJikaiMaitsuki_Nyukinkubun").Value) Then
            dgvJikaiMaitsuki.Rows(curRow).Cells("cmbJikaiMaitsuki_Nyukinkubun").Value = 2 '請求
        End If
        If String.IsNullOrWhiteSpace(dgvJikaiMaitsuki.Rows(curRow).Cells("cmbJikaiMaitsuki_Seikyutsuki").Value) Then
            dgvJikaiMaitsuki.Rows(curRow).Cells("cmbJikaiMaitsuki_Seikyutsuki").Value = sCompanyInfo.Seikyumonthkbn '入金月
        End If
        If Not String.IsNullOrWhiteSpace(txtKys_id.Text) Then '請求先ID
            dgvJikaiMaitsuki.Rows(curRow).Cells("txtJikaiMaitsuki_Seikyu").Value = txtKys_id.Text
            dgvJikaiMaitsuki.Rows(curRow).Cells("txtJikaiMaitsuki_Seikyusaki").Value = lblKys_mei.Text
        End If
    End Sub


    ''' <summary>
    ''' Adding one row to each companion grid per new dgvYokutsuki row provides the row that the
    ''' CellValueChanged fallback writes at Count - 2.
    ''' </summary>
    Private Sub dgvYokutsuki_UserAddedRow(sender As Object, e As DataGridViewRowEventArgs) Handles dgvYokutsuki.UserAddedRow
        '当月請求の行を追加する
        dgvTougetsu.Rows.Add()
        '次回毎月請求の行を追加する
        dgvJikaiMaitsuki.Rows.Add()
    End Sub

    ''' <summary>
    ''' Mirrors a dgvKeiyakusha Nyukin change into dgvKoshin when _isKyRenew is set, otherwise into
    ''' dgvKeiyaku. There is no column guard, and only slot 0 is used.
    ''' </summary>
    Private Sub dgvKeiyakusha_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKeiyakusha.CellValueChanged
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim blnCheck As Boolean = False

        Dim iCol As DataGridView
        Dim sTitle As String
        If _isKyRenew Then
            iCol = dgvKoshin
            sTitle = "cmbKoshin_Nyukin"
        Else
            iCol = dgvKeiyaku
            sTitle = "cmbKeiyaku_Nyukin"
        End If

        Try
            With Me
                If _blnFirst Then '初期設定時は処理しない。
                    For ii = 0 To iCol.Rows.Count - 1

                        ' A match only records the row. No amounts are copied for this grid pair.
                        If iCol.Rows(ii).Cells(sTitle).Value = dgvKeiyakusha.Rows(e.RowIndex).Cells("cmbKeiyakusha_Nyukin").Value Then
                            blnCheck = False
                            rowIndex(0) = ii
                            Exit For
                        Else
                            blnCheck = True
                        End If

                    Next
                    If blnCheck Then '指定入金行がない場合は入金のみ、行追加する
                        If rowIndex(0) < 0 Then
                            ' With no linked row, the value goes into the grid's last row, Count -
                            ' 1, not Count - 2 as in the dgvYokutsuki handler.
                            iCol.Rows(iCol.Rows.Count - 1).Cells(sTitle).Value = dgvKeiyakusha.Rows(dgvKeiyakusha.CurrentRow.Index).Cells("cmbKeiyakusha_Nyukin").Value
                        Else
                            iCol.Rows(rowIndex(0)).Cells(sTitle).Value = dgvKeiyakusha.Rows(dgvKeiyakusha.CurrentRow.Index).Cells("cmbKeiyakusha_Nyukin").Value

                        End If
                        ' Defaults are filled only when the edited cell is the Nyukin column
                        ' itself, so edits to other columns do not trigger them.
                        If dgvKeiyakusha.CurrentCell.ColumnIndex.Equals(dgvKeiyakusha.Columns("cmbKeiyakusha_Nyukin").Index) Then
                            Call SetDefaultValueDgvKeiyakusha(e.RowIndex)
                        End If
                    End If

                    ' Runs after every change. If the row before the target grid's last row has a
                    ' blank Nyukin, that row is removed. Example: rows A, blank, last become A,
                    ' last.
                    If iCol.Rows.Count > 1 Then
                        If String.IsNullOrWhiteSpace(iCol.Rows(iCol.Rows.Count - 2).Cells(sTitle).Value) Then
                            iCol.Rows.RemoveAt(iCol.Rows.Count - 2)
                        End If
                    End If

                End If

            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Fills blank tax class, Nyukinkubun and billing month cells in a dgvKeiyakusha row. Unlike
    ''' the dgvYokutsuki version, it copies no billing ID or name.
    ''' </summary>
    Private Sub SetDefaultValueDgvKeiyakusha(curRow As Integer)
        If String.IsNullOrWhiteSpace(dgvKeiyakusha.Rows(curRow).Cells("cmbKeiyakusha_Zeikubun").Value) Then
            dgvKeiyakusha.Rows(curRow).Cells("cmbKeiyakusha_Zeikubun").Value = 1 '課税
        End If
        If String.IsNullOrWhiteSpace(dgvKeiyakusha.Rows(curRow).Cells("cmbKeiyakusha_Nyukinkubun").Value) Then
            dgvKeiyakusha.Rows(curRow).Cells("cmbKeiyakusha_Nyukinkubun").Value = 2 '請求
        End If
        If String.IsNullOrWhiteSpace(dgvKeiyakusha.Rows(curRow).Cells("cmbKeiyakusha_Seikyutsuki").Value) Then
            dgvKeiyakusha.Rows(curRow).Cells("cmbKeiyakusha_Seikyutsuki").Value = sCompanyInfo.Seikyumonthkbn '請求月
        End If
    End Sub

    ''' <summary>
    ''' Keeps the target grid chosen by _isKyRenew one row ahead for the CellValueChanged fallback.
    ''' </summary>
    Private Sub dgvKeiyakusha_UserAddedRow(sender As Object, e As DataGridViewRowEventArgs) Handles dgvKeiyakusha.UserAddedRow
        '行を追加する
        If _isKyRenew Then '契約更新時の場合
            dgvKoshin.Rows.Add()
        Else
            '新規契約の場合
            dgvKeiyaku.Rows.Add()
        End If

    End Sub

    ''' <summary>
    ''' Mirrors a dgvJikai Nyukin change into dgvKoshin. It uses neither rowIndex nor a column guard
    ''' and pairs rows by position instead.
    ''' </summary>
    Private Sub dgvJikai_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvJikai.CellValueChanged
        'ｸﾞﾘｯﾄﾞのｾﾙ内容が変更
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim blnCheck As Boolean = False
        Try
            With Me
                If _blnFirst Then '初期設定時は処理しない。

                    For ii = 0 To dgvKoshin.Rows.Count - 1

                        If dgvKoshin.Rows(ii).Cells("cmbKoshin_Nyukin").Value = dgvJikai.Rows(e.RowIndex).Cells("cmbJikai_Nyukin").Value Then
                            blnCheck = False
                            Exit For
                        Else
                            blnCheck = True
                        End If

                    Next
                    If blnCheck Then '指定入金行がない場合は入金のみ、行追加する
                        ' With no match, the Nyukin is written to the dgvKoshin row with the same
                        ' index as dgvJikai's current row. dgvJikai_UserAddedRow adds one
                        ' dgvKoshin row per dgvJikai row to keep the positions aligned.
                        dgvKoshin.Rows(dgvJikai.CurrentRow.Index).Cells("cmbKoshin_Nyukin").Value = dgvJikai.Rows(dgvJikai.CurrentRow.Index).Cells("cmbJikai_Nyukin").Value
                        If dgvJikai.CurrentCell.ColumnIndex.Equals(dgvJikai.Columns("cmbJikai_Nyukin").Index) Then
                            Call SetDefaultValueDgvJikai(e.RowIndex)
                        End If
                    End If

                    ' Same trailing cleanup as in the dgvKeiyakusha handler: a blank-Nyukin row
                    ' just before the last dgvKoshin row is removed.
                    If dgvKoshin.Rows.Count > 1 Then
                        If String.IsNullOrWhiteSpace(dgvKoshin.Rows(dgvKoshin.Rows.Count - 2).Cells("cmbKoshin_Nyukin").Value) Then
                            dgvKoshin.Rows.RemoveAt(dgvKoshin.Rows.Count - 2)
                        End If
                    End If

                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Same blank-only defaults as SetDefaultValueDgvKeiyakusha, for a dgvJikai row.
    ''' </summary>
    Private Sub SetDefaultValueDgvJikai(curRow As Integer)
        If String.IsNullOrWhiteSpace(dgvJikai.Rows(curRow).Cells("cmbJikai_Zeikubun").Value) Then
            dgvJikai.Rows(curRow).Cells("cmbJikai_Zeikubun").Value = 1 '課税
        End If
        If String.IsNullOrWhiteSpace(dgvJikai.Rows(curRow).Cells("cmbJikai_Nyukinkubun").Value) Then
            dgvJikai.Rows(curRow).Cells("cmbJikai_Nyukinkubun").Value = 2 '請求
        End If
        If String.IsNullOrWhiteSpace(dgvJikai.Rows(curRow).Cells("cmbJikai_Seikyutsuki").Value) Then
            dgvJikai.Rows(curRow).Cells("cmbJikai_Seikyutsuki").Value = sCompanyInfo.Seikyumonthkbn '請求月
        End If
    End Sub


    ''' <summary>
    ''' Keeps dgvKoshin row positions aligned with dgvJikai for the positional write in
    ''' dgvJikai_CellValueChanged.
    ''' </summary>
    Private Sub dgvJikai_UserAddedRow(sender As Object, e As DataGridViewRowEventArgs) Handles dgvJikai.UserAddedRow
        dgvKoshin.Rows.Add()
    End Sub

    ''' <summary>
    ''' Records which companion rows match the clicked row's Nyukin before the user edits it. The
    ''' CellValueChanged handler later uses these slots to tell a relabel from a new row.
    ''' </summary>
    Private Sub dgvYokutsuki_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvYokutsuki.CellClick
        ' A RowIndex of -1 is the column header, which has no Nyukin to match.
        If e.RowIndex <> -1 Then
            '月次請求
            For ii = 0 To dgvTougetsu.Rows.Count - 1

                If dgvTougetsu.Rows(ii).Cells("cmbTougetsu_Nyukin").Value = dgvYokutsuki.Rows(e.RowIndex).Cells("cmbYokutsuki_Nyukin").Value Then
                    rowIndex(0) = ii
                    Exit For
                Else
                    ' Each miss resets the slot to -1 and a match exits. The slot ends as the
                    ' match index or -1, and stays untouched when the grid has no rows.
                    rowIndex(0) = -1
                End If

            Next

            '次回毎月
            For ii = 0 To dgvJikaiMaitsuki.Rows.Count - 1

                If dgvJikaiMaitsuki.Rows(ii).Cells("cmbJikaiMaitsuki_Nyukin").Value = dgvYokutsuki.Rows(e.RowIndex).Cells("cmbYokutsuki_Nyukin").Value Then
                    rowIndex(1) = ii
                    Exit For
                Else
                    rowIndex(1) = -1
                End If

            Next

            '年契毎月
            For ii = 0 To dgvMaitsuki.Rows.Count - 1

                If dgvMaitsuki.Rows(ii).Cells("cmbMaitsuki_Nyukin").Value = dgvYokutsuki.Rows(e.RowIndex).Cells("cmbYokutsuki_Nyukin").Value Then
                    rowIndex(2) = ii
                    Exit For
                Else
                    rowIndex(2) = -1
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' Same lookup as dgvYokutsuki_CellClick for the single target grid chosen by _isKyRenew, using
    ''' slot 0.
    ''' </summary>
    Private Sub dgvKeiyakusha_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKeiyakusha.CellClick
        If e.RowIndex <> -1 Then

            Dim iCol As DataGridView
            Dim sTitle As String
            If _isKyRenew Then
                iCol = dgvKoshin
                sTitle = "cmbKoshin_Nyukin"
            Else
                iCol = dgvKeiyaku
                sTitle = "cmbKeiyaku_Nyukin"
            End If

            For ii = 0 To iCol.Rows.Count - 1

                If iCol.Rows(ii).Cells(sTitle).Value = dgvKeiyakusha.Rows(e.RowIndex).Cells("cmbKeiyakusha_Nyukin").Value Then
                    rowIndex(0) = ii
                    Exit For
                Else
                    rowIndex(0) = -1
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' Same lookup against dgvKoshin, using slot 0.
    ''' </summary>
    Private Sub dgvJikai_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvJikai.CellClick
        If e.RowIndex <> -1 Then
            For ii = 0 To dgvKoshin.Rows.Count - 1

                If dgvKoshin.Rows(ii).Cells("cmbKoshin_Nyukin").Value = dgvJikai.Rows(e.RowIndex).Cells("cmbJikai_Nyukin").Value Then
                    rowIndex(0) = ii
                    Exit For
                Else
                    rowIndex(0) = -1
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' After a row is deleted, the lookup is redone for whichever row is now current. This keeps
    ''' the slots pointing at that row's companions and not at the deleted one's.
    ''' </summary>
    Private Sub dgvYokutsuki_UserDeletedRow(sender As Object, e As DataGridViewRowEventArgs) Handles dgvYokutsuki.UserDeletedRow
        If dgvYokutsuki.CurrentRow.Index <> -1 Then
            '月次請求
            For ii = 0 To dgvTougetsu.Rows.Count - 1

                If dgvTougetsu.Rows(ii).Cells("cmbTougetsu_Nyukin").Value = dgvYokutsuki.Rows(dgvYokutsuki.CurrentRow.Index).Cells("cmbYokutsuki_Nyukin").Value Then
                    rowIndex(0) = ii
                    Exit For
                Else
                    rowIndex(0) = -1
                End If

            Next

            '次回毎月
            For ii = 0 To dgvJikaiMaitsuki.Rows.Count - 1

                If dgvJikaiMaitsuki.Rows(ii).Cells("cmbJikaiMaitsuki_Nyukin").Value = dgvYokutsuki.Rows(dgvYokutsuki.CurrentRow.Index).Cells("cmbYokutsuki_Nyukin").Value Then
                    rowIndex(1) = ii
                    Exit For
                Else
                    rowIndex(1) = -1
                End If

            Next


            '年契毎月
            For ii = 0 To dgvMaitsuki.Rows.Count - 1

                If dgvMaitsuki.Rows(ii).Cells("cmbMaitsuki_Nyukin").Value = dgvYokutsuki.Rows(dgvYokutsuki.CurrentRow.Index).Cells("cmbYokutsuki_Nyukin").Value Then
                    rowIndex(2) = ii
                    Exit For
                Else
                    rowIndex(2) = -1
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' Redoes the slot 0 lookup for the row that is current after a dgvKeiyakusha deletion.
    ''' Companion rows are not removed.
    ''' </summary>
    Private Sub dgvKeiyakusha_UserDeletedRow(sender As Object, e As DataGridViewRowEventArgs) Handles dgvKeiyakusha.UserDeletedRow
        If dgvKeiyakusha.CurrentRow.Index <> -1 Then

            Dim iCol As DataGridView
            Dim sTitle As String
            If _isKyRenew Then
                iCol = dgvKoshin
                sTitle = "cmbKoshin_Nyukin"
            Else
                iCol = dgvKeiyaku
                sTitle = "cmbKeiyaku_Nyukin"
            End If

            For ii = 0 To iCol.Rows.Count - 1
                If iCol.Rows(ii).Cells(sTitle).Value = dgvKeiyakusha.Rows(dgvKeiyakusha.CurrentRow.Index).Cells("cmbKeiyakusha_Nyukin").Value Then
                    rowIndex(0) = ii
                    Exit For
                Else
                    rowIndex(0) = -1
                End If
            Next

        End If

    End Sub

    ''' <summary>
    ''' Redoes the slot 0 lookup against dgvKoshin for the row that is current after a dgvJikai
    ''' deletion.
    ''' </summary>
    Private Sub dgvJikai_UserDeletedRow(sender As Object, e As DataGridViewRowEventArgs) Handles dgvJikai.UserDeletedRow
        If dgvJikai.CurrentRow.Index <> -1 Then
            For ii = 0 To dgvKoshin.Rows.Count - 1

                If dgvKoshin.Rows(ii).Cells("cmbKoshin_Nyukin").Value = dgvJikai.Rows(dgvJikai.CurrentRow.Index).Cells("cmbJikai_Nyukin").Value Then
                    rowIndex(0) = ii
                    Exit For
                Else
                    rowIndex(0) = -1
                End If
            Next
        End If
    End Sub
End Class
