' Loads the cancellation-time remittance rules and deduction rules for the contract on screen into
' four grids, and lets grid cells and a button open picker forms. Each loader queries by contract
' ID, sequence and period start plus a fixed setting code (1, 4, 41 or 42), rebuilds its grid, and
' returns True, or shows E0028 and returns False on any exception. The click handlers open
' frmKYSList or frmYanushiList modelessly with a kind code and row index, then disable this form;
' setKys and setOwnId take the same kind codes and copy the ID and name from sKYSMst or
' sYanushiMst into the matching grid row. A Validating handler turns a staff ID into a name and
' records the outcome in _isValidationFailed. The KeyPress handlers limit typing to digits in some
' columns, chosen by the shared field colNo.
Imports System.Windows.Forms
Imports REMS.M_COM
Imports log4net
Imports REMS.M_CTL
Imports REMS.C_COM
Imports REMS.C_CTL
Imports REMS.M_MSG
Imports REMS.M_CMBI
Imports REMS.C_CONT
Imports System.Text
Imports System.ComponentModel
Partial Public Class frmKaiyakuEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads T_KEIYAKU_SOKIN_RULE rows with setting code 1 into dgvKaiyakutsuki_sokin, showing the
    ''' payment item, the remittance rate, the fee rate and the arrears guarantee flag.
    ''' </summary>
    Private Function getKaiyakutsuki_Sokin() As Boolean
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        '例外が発生する可能性のある処理
        Try
            '//-- データテーブル作成 --//
            Dim stbSql As New System.Text.StringBuilder
            Dim prmDTKaiyakutsuki As New DataTable()
            Dim dsKaiyakutsuki As New DataTable()
            Dim intRow As Integer = 0

            '//-- SQL文作成 --//
            stbSql.Append("SELECT T_KEIYAKU_SOKIN_RULE.* ")
            ' The comma join, together with the NYUKIN_ITEM equality below, acts as an inner join,
            ' so a rule whose NYUKIN_ITEM has no row in M_NYUKIN_ITEM is left out of the grid.
            stbSql.Append("FROM T_KEIYAKU_SOKIN_RULE,M_NYUKIN_ITEM ")

            ' These column names are unqualified, so they must not also exist in M_NYUKIN_ITEM, or
            ' the database rejects them as ambiguous.
            stbSql.Append("WHERE KEIYAKU_ID      = @KEIYAKU_ID")
            stbSql.Append(" AND KY_SEQ           = @KY_SEQ")
            stbSql.Append(" AND GYOMU_KIKAN_FROM = @GYOMU_KIKAN_FROM")
            stbSql.Append(" AND SETTEI_KBN       = @SETTEI_KBN")
            stbSql.Append(" AND T_KEIYAKU_SOKIN_RULE.NYUKIN_ITEM = M_NYUKIN_ITEM.NYUKIN_ITEM")

            prmDTKaiyakutsuki = CreateParamDataTable()
            ' Contract ID and sequence are passed as the raw text of their boxes, with Int and
            ' SmallInt types. Any exception raised while the query runs lands in the Catch block
            ' and is reported as E0028.
            AddParamDataTable(prmDTKaiyakutsuki, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(prmDTKaiyakutsuki, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)
            AddParamDataTable(prmDTKaiyakutsuki, "@GYOMU_KIKAN_FROM", SqlDbType.DateTime, txtGyomu_kikan_from.Value)
            ' Setting code 1 alone decides which stored rules appear here. The other loaders use
            ' 4, 41 and 42 with the same key.
            AddParamDataTable(prmDTKaiyakutsuki, "@SETTEI_KBN", SqlDbType.SmallInt, 1)

            ' The wait cursor is reset both after the loop and in the Catch block, so it is
            ' restored whether the load succeeds or throws.
            Cursor.Current = Cursors.WaitCursor

            dsKaiyakutsuki = GetDataTable(stbSql.ToString, prmDTKaiyakutsuki)
            ' This runs only on success. A failing query jumps to the Catch block first, and then
            ' only the stack trace is logged.
            log.Info(mdlCommandTextWithParameters)
            '//-- クリア --//
            dgvKaiyakutsuki_sokin.Rows.Clear()
            For intRow = 0 To dsKaiyakutsuki.Rows.Count - 1
                '//-- 取得したデータグリッドの値をコントロールへ移送 --//
                dgvKaiyakutsuki_sokin.Rows.Add()
                dgvKaiyakutsuki_sokin.Rows(intRow).Cells("colNyukin_Kaiyakutsuki_sokin").Value = dsKaiyakutsuki.Rows(intRow)("NYUKIN_ITEM").ToString()
                ' The rate returned by com.FncConvZeno is formatted with "#0.##": at least one
                ' integer digit and at most two decimals. For example, 7.456 shows as "7.46" and
                ' 0.5 as "0.5".
                dgvKaiyakutsuki_sokin.Rows(intRow).Cells("colSokin_Kaiyakutsuki_sokin").Value = Format(com.FncConvZeno(dsKaiyakutsuki.Rows(intRow)("SOKIN_RATE")), "#0.##")
                dgvKaiyakutsuki_sokin.Rows(intRow).Cells("colTesuryo_Kaiyakutsuki_sokin").Value = Format(com.FncConvZeno(dsKaiyakutsuki.Rows(intRow)("TESURYO_RATE")), "#0.##")
                ' Only a stored 0 leaves the box unchecked. A value of 1, 2 or any other number
                ' shows as checked.
                dgvKaiyakutsuki_sokin.Rows(intRow).Cells("colTaino_Kaiyakutsuki_sokin").Value = IIf(dsKaiyakutsuki.Rows(intRow)("TAINOU_HOSHO_FLG") = 0, False, True)

            Next
            Cursor.Current = Cursors.Default

            '//-- サブタブへフォーカス設定 --//
            tabInfo.SelectedTab = tabSokin

            '//-- 選択解除 --//
            dgvKaiyakutsuki_sokin.ClearSelection()

            ' True means every row was placed and the remittance tab is now selected with no grid
            ' cell highlighted.
            Return True
        Catch ex As Exception
            '//エラーメッセージ（E0028:データベースの更新に失敗しました）
            comMsg.DispMsg("E0028", _strDefaultFormText, "送金ルール-解約月情報表示", "", "", "", "")
            log.Error(ex.StackTrace)

            Cursor.Current = Cursors.Default

            ' Rows added before an exception stay in the grid, so a False result can come with a
            ' partly filled list.
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Same flow as getKaiyakutsuki_Sokin, but it reads setting code 4 into dgvKaiyakuhi_sokin and
    ''' names a different section in the E0028 message.
    ''' </summary>
    Private Function getKaiyakuhi_Sokin() As Boolean
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        '例外が発生する可能性のある処理
        Try
            '//-- データテーブル作成 --//
            Dim stbSql As New System.Text.StringBuilder
            Dim prmDTKaiyakuhi As New DataTable()
            Dim dsKaiyakuhi As New DataTable()
            Dim intRow As Integer = 0

            '//-- SQL文作成 --//
            stbSql.Append("SELECT T_KEIYAKU_SOKIN_RULE.* ")
            stbSql.Append("FROM T_KEIYAKU_SOKIN_RULE,M_NYUKIN_ITEM ")

            stbSql.Append("WHERE KEIYAKU_ID      = @KEIYAKU_ID")
            stbSql.Append(" AND KY_SEQ           = @KY_SEQ")
            stbSql.Append(" AND GYOMU_KIKAN_FROM = @GYOMU_KIKAN_FROM")
            stbSql.Append(" AND SETTEI_KBN       = @SETTEI_KBN")
            stbSql.Append(" AND T_KEIYAKU_SOKIN_RULE.NYUKIN_ITEM = M_NYUKIN_ITEM.NYUKIN_ITEM")

            prmDTKaiyakuhi = CreateParamDataTable()
            AddParamDataTable(prmDTKaiyakuhi, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(prmDTKaiyakuhi, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)
            AddParamDataTable(prmDTKaiyakuhi, "@GYOMU_KIKAN_FROM", SqlDbType.DateTime, txtGyomu_kikan_from.Value)
            ' Setting code 4 separates these rules from the code 1 rules, which share the same
            ' contract key.
            AddParamDataTable(prmDTKaiyakuhi, "@SETTEI_KBN", SqlDbType.SmallInt, 4)

            Cursor.Current = Cursors.WaitCursor

            dsKaiyakuhi = GetDataTable(stbSql.ToString, prmDTKaiyakuhi)
            log.Info(mdlCommandTextWithParameters)
            '//-- クリア --//
            dgvKaiyakuhi_sokin.Rows.Clear()
            For intRow = 0 To dsKaiyakuhi.Rows.Count - 1
                '//-- 取得したデータグリッドの値をコントロールへ移送 --//
                dgvKaiyakuhi_sokin.Rows.Add()
                dgvKaiyakuhi_sokin.Rows(intRow).Cells("colNyukin_Kaiyakuhi_sokin").Value = dsKaiyakuhi.Rows(intRow)("NYUKIN_ITEM").ToString()
                dgvKaiyakuhi_sokin.Rows(intRow).Cells("colSokin_Kaiyakuhi_sokin").Value = Format(com.FncConvZeno(dsKaiyakuhi.Rows(intRow)("SOKIN_RATE")), "#0.##")
                dgvKaiyakuhi_sokin.Rows(intRow).Cells("colTesuryo_Kaiyakuhi_sokin").Value = Format(com.FncConvZeno(dsKaiyakuhi.Rows(intRow)("TESURYO_RATE")), "#0.##")
                ' As in the other remittance grid, any nonzero flag shows as checked.
                dgvKaiyakuhi_sokin.Rows(intRow).Cells("colTaino_Kaiyakuhi_sokin").Value = IIf(dsKaiyakuhi.Rows(intRow)("TAINOU_HOSHO_FLG") = 0, False, True)
            Next
            Cursor.Current = Cursors.Default

            '//-- サブタブへフォーカス設定 --//
            tabInfo.SelectedTab = tabSokin

            '//-- 選択解除 --//
            dgvKaiyakuhi_sokin.ClearSelection()

            Return True
        Catch ex As Exception
            '//エラーメッセージ（E0028:データベースの更新に失敗しました）
            comMsg.DispMsg("E0028", _strDefaultFormText, "送金ルール-解約費情報表示", "", "", "", "")
            log.Error(ex.StackTrace)
            ' The cursor is restored after the message box call, so the wait cursor stays in place
            ' until DispMsg returns.
            Cursor.Current = Cursors.Default
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Reads T_KEIYAKU_SOKIN_KOUJO_RULE rows with setting code 41 into dgvKaiyakutsuki_koujo. It
    ''' then sets, row by row, which tax cells are editable according to the tax class.
    ''' </summary>
    Private Function getKaiyakutsuki_Koujo_Sokin() As Boolean
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        '例外が発生する可能性のある処理
        Try
            '//-- データテーブル作成 --//
            Dim stbSql As New System.Text.StringBuilder
            Dim prmDTKaiyakutsuki As New DataTable()
            Dim dsKaiyakutsuki As New DataTable()
            Dim intRow As Integer = 0
            '//-- SQL文作成 --//
            stbSql.Append("SELECT T_KEIYAKU_SOKIN_KOUJO_RULE.* ")
            ' Nothing is joined here, so each row of this table that matches the key is returned.
            stbSql.Append("FROM T_KEIYAKU_SOKIN_KOUJO_RULE ")

            stbSql.Append("WHERE KEIYAKU_ID      = @KEIYAKU_ID")
            stbSql.Append(" AND KY_SEQ           = @KY_SEQ")
            stbSql.Append(" AND GYOMU_KIKAN_FROM = @GYOMU_KIKAN_FROM")
            stbSql.Append(" AND SETTEI_KBN       = @SETTEI_KBN")

            prmDTKaiyakutsuki = CreateParamDataTable()
            AddParamDataTable(prmDTKaiyakutsuki, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(prmDTKaiyakutsuki, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)
            AddParamDataTable(prmDTKaiyakutsuki, "@GYOMU_KIKAN_FROM", SqlDbType.DateTime, txtGyomu_kikan_from.Value)
            ' Setting code 41 marks these deduction rows. Code 42, loaded by
            ' getKaiyakuhi_Koujo_Sokin, uses the same table.
            AddParamDataTable(prmDTKaiyakutsuki, "@SETTEI_KBN", SqlDbType.SmallInt, 41)

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            dsKaiyakutsuki = GetDataTable(stbSql.ToString, prmDTKaiyakutsuki)
            log.Info(mdlCommandTextWithParameters)
            '//-- クリア --//
            dgvKaiyakutsuki_koujo.Rows.Clear()
            For intRow = 0 To dsKaiyakutsuki.Rows.Count - 1

                '//-- ＤＢ取得内容をグリッド内に書き込み --//
                dgvKaiyakutsuki_koujo.Rows.Add()
                dgvKaiyakutsuki_koujo.Rows(intRow).Cells("colKozyo_Kaiyakutsuki_koujo").Value = dsKaiyakutsuki.Rows(intRow)("KOUJO_ITEM").ToString()
                ' Deduction and tax amounts go through com.FncConvZeno, but tax class and tax rate
                ' are copied as stored, so a DBNull in those columns reaches the grid unchanged.
                dgvKaiyakutsuki_koujo.Rows(intRow).Cells("colKozyogaku_Kaiyakutsuki_koujo").Value = com.FncConvZeno(dsKaiyakutsuki.Rows(intRow)("KOUJO_GAKU"))
                dgvKaiyakutsuki_koujo.Rows(intRow).Cells("colZeikubun_Kaiyakutsuki_koujo").Value = dsKaiyakutsuki.Rows(intRow)("TAX_KBN")
                dgvKaiyakutsuki_koujo.Rows(intRow).Cells("colZeiritsu_Kaiyakutsuki_koujo").Value = dsKaiyakutsuki.Rows(intRow)("TAX_RATE")
                dgvKaiyakutsuki_koujo.Rows(intRow).Cells("colZeigaku_Kaiyakutsuki_koujo").Value = com.FncConvZeno(dsKaiyakutsuki.Rows(intRow)("TAX_GAKU"))
                '//-- ReadOnly設定 --//
                If FncConvZeno(dgvKaiyakutsuki_koujo.Rows(intRow).Cells(2).Value).Equals(0) _
                 Or FncConvZeno(dgvKaiyakutsuki_koujo.Rows(intRow).Cells(2).Value).Equals(1) Then
                    ' The tax class is read back from Cells(2) by position, not by the column name
                    ' used above, so this rule depends on column order. Class 0 or 1 makes
                    ' Cells(3) and Cells(4) read-only.
                    dgvKaiyakutsuki_koujo.Rows(intRow).Cells(3).ReadOnly = True
                    dgvKaiyakutsuki_koujo.Rows(intRow).Cells(4).ReadOnly = True
                ElseIf FncConvZeno(dgvKaiyakutsuki_koujo.Rows(intRow).Cells(2).Value).Equals(3) Then
                    '税額外計算の場合、税額の入力を可能
                    dgvKaiyakutsuki_koujo.Rows(intRow).Cells(4).ReadOnly = False
                    ' With class 3, the amount in Cells(4) can be typed but the rate in Cells(3)
                    ' stays locked.
                    dgvKaiyakutsuki_koujo.Rows(intRow).Cells(3).ReadOnly = True
                Else
                    ' Any other class, such as 2 or an empty cell that FncConvZeno does not turn
                    ' into 0, 1 or 3, leaves both cells editable.
                    dgvKaiyakutsuki_koujo.Rows(intRow).Cells(3).ReadOnly = False
                    dgvKaiyakutsuki_koujo.Rows(intRow).Cells(4).ReadOnly = False
                End If


            Next

            ' The cursor is restored only after every row's ReadOnly flags are set.
            System.Windows.Forms.Cursor.Current = Cursors.Default

            '//-- サブタブへフォーカス設定 --//
            tabInfo.SelectedTab = tabSokin

            '//-- 選択解除 --//
            dgvKaiyakutsuki_koujo.ClearSelection()

            Return True
        Catch ex As Exception
            '//エラーメッセージ（E0028:データベースの更新に失敗しました）
            comMsg.DispMsg("E0028", _strDefaultFormText, "送金ルール-解約月控除情報表示", "", "", "", "")
            log.Error(ex.StackTrace)

            System.Windows.Forms.Cursor.Current = Cursors.Default

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Same flow as getKaiyakutsuki_Koujo_Sokin, but it reads setting code 42 into
    ''' dgvKaiyakuhi_koujo.
    ''' </summary>
    Private Function getKaiyakuhi_Koujo_Sokin() As Boolean
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        '例外が発生する可能性のある処理
        Try
            '//-- データテーブル作成 --//
            Dim stbSql As New System.Text.StringBuilder
            Dim prmDTKaiyakuhi As New DataTable()
            Dim dsKaiyakuhi As New DataTable()
            Dim intRow As Integer = 0
            '//-- SQL文作成 --//
            stbSql.Append("SELECT T_KEIYAKU_SOKIN_KOUJO_RULE.* ")
            stbSql.Append("FROM T_KEIYAKU_SOKIN_KOUJO_RULE ")

            stbSql.Append("WHERE KEIYAKU_ID      = @KEIYAKU_ID")
            stbSql.Append(" AND KY_SEQ           = @KY_SEQ")
            stbSql.Append(" AND GYOMU_KIKAN_FROM = @GYOMU_KIKAN_FROM")
            stbSql.Append(" AND SETTEI_KBN       = @SETTEI_KBN")

            prmDTKaiyakuhi = CreateParamDataTable()
            AddParamDataTable(prmDTKaiyakuhi, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(prmDTKaiyakuhi, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)
            AddParamDataTable(prmDTKaiyakuhi, "@GYOMU_KIKAN_FROM", SqlDbType.DateTime, txtGyomu_kikan_from.Value)
            ' Setting code 42 separates these deduction rows from the code 41 rows in the same
            ' table.
            AddParamDataTable(prmDTKaiyakuhi, "@SETTEI_KBN", SqlDbType.SmallInt, 42)

            Cursor.Current = Cursors.WaitCursor

            dsKaiyakuhi = GetDataTable(stbSql.ToString, prmDTKaiyakuhi)
            log.Info(mdlCommandTextWithParameters)
            '//-- クリア --//
            dgvKaiyakuhi_koujo.Rows.Clear()
            For intRow = 0 To dsKaiyakuhi.Rows.Count - 1

                '//-- ＤＢ取得内容をグリッド内に書き込み --//
                dgvKaiyakuhi_koujo.Rows.Add()
                dgvKaiyakuhi_koujo.Rows(intRow).Cells("colKozyo_Kaiyakuhi_koujo").Value = dsKaiyakuhi.Rows(intRow)("KOUJO_ITEM").ToString()
                dgvKaiyakuhi_koujo.Rows(intRow).Cells("colKozyogaku_Kaiyakuhi_koujo").Value = com.FncConvZeno(dsKaiyakuhi.Rows(intRow)("KOUJO_GAKU"))
                dgvKaiyakuhi_koujo.Rows(intRow).Cells("colZeikubun_Kaiyakuhi_koujo").Value = dsKaiyakuhi.Rows(intRow)("TAX_KBN")
                dgvKaiyakuhi_koujo.Rows(intRow).Cells("colZeiritsu_Kaiyakuhi_koujo").Value = dsKaiyakuhi.Rows(intRow)("TAX_RATE")
                dgvKaiyakuhi_koujo.Rows(intRow).Cells("colZeigaku_Kaiyakuhi_koujo").Value = com.FncConvZeno(dsKaiyakuhi.Rows(intRow)("TAX_GAKU"))

                '//-- ReadOnly設定 --//
                If FncConvZeno(dgvKaiyakuhi_koujo.Rows(intRow).Cells(2).Value).Equals(0) _
                 Or FncConvZeno(dgvKaiyakuhi_koujo.Rows(intRow).Cells(2).Value).Equals(1) Then
                    ' The same class rule applies here: 0 or 1 locks both tax cells, 3 unlocks
                    ' only Cells(4), and any other value unlocks both.
                    dgvKaiyakuhi_koujo.Rows(intRow).Cells(3).ReadOnly = True
                    dgvKaiyakuhi_koujo.Rows(intRow).Cells(4).ReadOnly = True
                ElseIf FncConvZeno(dgvKaiyakuhi_koujo.Rows(intRow).Cells(2).Value).Equals(3) Then
                    '税額外計算の場合、税額の入力を可能
                    dgvKaiyakuhi_koujo.Rows(intRow).Cells(4).ReadOnly = False
                    dgvKaiyakuhi_koujo.Rows(intRow).Cells(3).ReadOnly = True
                Else
                    dgvKaiyakuhi_koujo.Rows(intRow).Cells(3).ReadOnly = False
                    dgvKaiyakuhi_koujo.Rows(intRow).Cells(4).ReadOnly = False
                End If
            Next

            Cursor.Current = Cursors.Default

            '//-- サブタブへフォーカス設定 --//
            tabInfo.SelectedTab = tabSokin

            '//-- 選択解除 --//
            dgvKaiyakuhi_koujo.ClearSelection()

            Return True
        Catch ex As Exception
            '//エラーメッセージ（E0028:データベースの更新に失敗しました）
            log.Error(ex.StackTrace)
            ' Here the stack trace is logged before DispMsg is called, while the other three
            ' loaders log it after the message.
            comMsg.DispMsg("E0028", _strDefaultFormText, "送金ルール-解約費控除情報表示", "", "", "", "")
            Cursor.Current = Cursors.Default
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Copies sKYSMst.KYSID and KYSMei into one grid row, picked by intKbn: 1 is dgvKaiyakutsuki, 2
    ''' is dgvAzukari, 3 is dgvKaiyakuhi and 4 is dgvSeikyu. These match the kind codes the click
    ''' handlers pass to frmKYSList. Any other value changes nothing.
    ''' </summary>
    Public Sub setKys(ByVal intKbn As Integer, ByVal _intRow As Integer, ByVal _blnAdd As Boolean)
        Select Case intKbn
            Case 1
                If _blnAdd = True Then
                    ' Worked case: a grid with 3 rows, where row 2 was clicked, arrives with
                    ' _blnAdd True. A row is appended, making 4 rows, and then row 2 is written,
                    ' leaving a fresh row after it.
                    dgvKaiyakutsuki.Rows.Add()
                End If
                dgvKaiyakutsuki.Rows(_intRow).Cells("colKeiyakusha_Kaiyaku").Value = sKYSMst.KYSID
                dgvKaiyakutsuki.Rows(_intRow).Cells("colKeiyakushamei_Kaiyaku").Value = sKYSMst.KYSMei

            Case 2
                If _blnAdd = True Then
                    dgvAzukari.Rows.Add()
                End If
                dgvAzukari.Rows(_intRow).Cells("colHenkinsaki_Azukari").Value = sKYSMst.KYSID
                dgvAzukari.Rows(_intRow).Cells("colHenkinsakimei_Azukari").Value = sKYSMst.KYSMei
            Case 3
                If _blnAdd = True Then
                    dgvKaiyakuhi.Rows.Add()
                End If
                dgvKaiyakuhi.Rows(_intRow).Cells("colSeilyusaki_Kaiyakuhi").Value = sKYSMst.KYSID
                dgvKaiyakuhi.Rows(_intRow).Cells("colSeikyusakimei_Kaiyakuhi").Value = sKYSMst.KYSMei
            Case 4
                If _blnAdd = True Then
                    dgvSeikyu.Rows.Add()
                End If
                dgvSeikyu.Rows(_intRow).Cells("colSeikyusaki_Seikyu").Value = sKYSMst.KYSID
                dgvSeikyu.Rows(_intRow).Cells("colSeikyusakimei_Seikyu").Value = sKYSMst.KYSMei
        End Select
    End Sub

    ''' <summary>
    ''' Reacts only to clicks in the colKeiyaku_Kaiyaku column. The row and column come from
    ''' CurrentCell and CurrentRow, not from e.
    ''' </summary>
    Private Sub dgvKaiyaku_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKaiyakutsuki.CellContentClick
        Dim curCell As DataGridViewCell = dgvKaiyakutsuki.CurrentCell
        Dim curRow As DataGridViewRow = dgvKaiyakutsuki.CurrentRow
        Dim blnAdd As Boolean = False

        If curCell.ColumnIndex = dgvKaiyakutsuki.Columns("colKeiyaku_Kaiyaku").Index Then

            ' The add flag is set only when the clicked row is the last one. With 3 rows, clicking
            ' index 2 gives 3 - 1 = 2, so the flag is True; clicking index 0 or 1 leaves it False
            ' and the row is only overwritten.
            If dgvKaiyakutsuki.Rows.Count - 1 = dgvKaiyakutsuki.CurrentRow.Index Then
                blnAdd = True
            End If

            ' Kind code 1 matches Case 1 in setKys. The clicked row index and the add flag go
            ' along with it, and Owner makes this form the picker's owner.
            Dim f As New frmKYSList(Me, 0, 1, curRow.Index, blnAdd) With {
                .Owner = Me
            }
            f.Show()

            ' Show returns at once, so this form is disabled afterwards to stop edits while the
            ' picker is open.
            Me.Enabled = False

        End If


    End Sub

    Private Sub dgvAzukari_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvAzukari.CellContentClick
        Dim curCell As DataGridViewCell = dgvAzukari.CurrentCell
        Dim curRow As DataGridViewRow = dgvAzukari.CurrentRow
        Dim blnAdd As Boolean = False

        ' This grid's picker column is matched by position (6), not by name.
        If curCell.ColumnIndex = 6 Then

            If dgvAzukari.Rows.Count - 1 = dgvAzukari.CurrentRow.Index Then
                blnAdd = True
            End If

            ' Kind code 2 matches Case 2 in setKys, which writes to dgvAzukari.
            Dim f As New frmKYSList(Me, 0, 2, curRow.Index, blnAdd) With {
                .Owner = Me
            }
            f.Show()

            Me.Enabled = False

        End If
    End Sub

    Private Sub dgvKaiyakuhi_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKaiyakuhi.CellContentClick
        Dim curCell As DataGridViewCell = dgvKaiyakuhi.CurrentCell
        Dim curRow As DataGridViewRow = dgvKaiyakuhi.CurrentRow
        Dim blnAdd As Boolean = False

        ' Only the colKeiyaku_Kaiyakuhi column opens the picker.
        If curCell.ColumnIndex = dgvKaiyakuhi.Columns("colKeiyaku_Kaiyakuhi").Index Then

            If dgvKaiyakuhi.Rows.Count - 1 = dgvKaiyakuhi.CurrentRow.Index Then
                blnAdd = True
            End If

            ' Kind code 3 matches Case 3 in setKys, which writes to dgvKaiyakuhi.
            Dim f As New frmKYSList(Me, 0, 3, curRow.Index, blnAdd) With {
                .Owner = Me
            }
            f.Show()

            Me.Enabled = False

        End If

    End Sub

    Private Sub dgvSeikyu_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSeikyu.CellContentClick
        Dim curCell As DataGridViewCell = dgvSeikyu.CurrentCell
        Dim curRow As DataGridViewRow = dgvSeikyu.CurrentRow
        Dim blnAdd As Boolean = False

        ' The picker column is matched by position (7).
        If curCell.ColumnIndex = 7 Then

            If dgvSeikyu.Rows.Count - 1 = dgvSeikyu.CurrentRow.Index Then
                blnAdd = True
            End If

            ' Kind code 4 matches Case 4 in setKys, which writes to dgvSeikyu.
            Dim f As New frmKYSList(Me, 0, 4, curRow.Index, blnAdd) With {
                .Owner = Me
            }
            f.Show()

            Me.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Copies sYanushiMst.OWNERID and OWNERMei into dgvYanushi, appending a row first when _blnAdd
    ''' is True. Only intKbn 1 is handled; any other value does nothing.
    ''' </summary>
    Public Sub setOwnId(ByVal intKbn As Integer, ByVal _intRow As Integer, ByVal _blnAdd As Boolean)

        Select Case intKbn
            Case 1
                If _blnAdd = True Then
                    dgvYanushi.Rows.Add()
                End If
                dgvYanushi.Rows(_intRow).Cells("colSeikyusaki_Yanushi").Value = sYanushiMst.OWNERID
                dgvYanushi.Rows(_intRow).Cells("colSeikyusakimei_Yanushi").Value = sYanushiMst.OWNERMei
        End Select
    End Sub

    Private Sub dgvYanushi_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvYanushi.CellContentClick
        Dim curCell As DataGridViewCell = dgvYanushi.CurrentCell
        Dim curRow As DataGridViewRow = dgvYanushi.CurrentRow
        Dim blnAdd As Boolean = False

        ' The picker column is matched by position (7). The add flag follows the same last-row
        ' rule as the other grids.
        If curCell.ColumnIndex = 7 Then

            If dgvYanushi.Rows.Count - 1 = dgvYanushi.CurrentRow.Index Then
                blnAdd = True
            End If

            ' Kind code 1 matches the only case in setOwnId.
            Dim f As New frmYanushiList(Me, 0, 1, curRow.Index, blnAdd) With {
                .Owner = Me
            }
            f.Show()

            Me.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' ユーザマスタ検索ボタン押下処理
    ''' </summary>
    Private Sub btnTantou_Click(sender As Object, e As EventArgs) Handles btnTantou.Click

        ' Unlike the grid pickers, no row is involved, so -1 is passed as the last argument and
        ' there is no add flag.
        Dim f As New frmUser(Me, 0, 1, -1) With {
            .Owner = Me
        }
        f.Show()

        '呼び出し元ボタンの使用禁止
        Me.Enabled = False

    End Sub

    ''' <summary>
    ''' コードIDのValidatingイベントプロシージャ
    ''' </summary>
    Private Sub txtUketsuke_Validating(sender As Object, e As CancelEventArgs) Handles txtCancel_rcpt_tanto_id.Validating

        ' A blank or whitespace-only ID counts as valid: no lookup is done, the name label is
        ' cleared and the failure flag is reset.
        If Not String.IsNullOrWhiteSpace(txtCancel_rcpt_tanto_id.Text) Then
            ' An empty string from GetTantoMei means the ID has no match.
            Dim strTantoMei As String = comCtl.GetTantoMei(txtCancel_rcpt_tanto_id.Text, 0)

            ' On a miss, the label is cleared, E0100 names the typed ID and the user master, and
            ' the text is selected and focused for retyping. e.Cancel is not set, so the miss is
            ' recorded only in _isValidationFailed.
            If strTantoMei = String.Empty Then
                lblTantou.Text = ""
                '//マスタに該当するデータがありません
                comMsg.DispMsg("E0100", _strDefaultFormText, txtCancel_rcpt_tanto_id.Text, "ユーザマスタ", "", "", "")
                txtCancel_rcpt_tanto_id.SelectAll()
                txtCancel_rcpt_tanto_id.Focus()
                _isValidationFailed = True
            Else
                ' On a match, the label shows the name and the failure flag is cleared.
                lblTantou.Text = strTantoMei
                _isValidationFailed = False

            End If
        Else
            lblTantou.Text = ""
            _isValidationFailed = False

        End If

    End Sub
    ''' <summary>
    ''' NULL->0
    ''' </summary>
    Private Function retValue(ByVal pVal As Object) As String
        ' The DBNull check must come first, because CStr on DBNull throws. Examples: DBNull gives
        ' "0", Nothing gives "0", "  " gives "0", and 15 gives "15".
        If pVal Is DBNull.Value Then pVal = 0
        If IsNothing(pVal) = True Then pVal = 0
        If String.IsNullOrWhiteSpace(CStr(pVal)) = True Then pVal = 0
        Return CStr(pVal)
    End Function

    '/*******************************/
    '/*　数値のみ入力可能とする     */
    '/*******************************/
    Private Sub TextEditCtrl_dgvKaiyaku_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)
        ' There is no Handles clause, so this runs only where attached with AddHandler. It reads
        ' the shared colNo rather than the event sender, and sends columns 1, 4 and 6 to
        ' NumericText_KeyPress; other columns accept any key.
        Select Case colNo
            Case 1, 4, 6
                NumericText_KeyPress(sender, e)
            Case Else
                '処理なし
        End Select

    End Sub
    Private Sub TextEditCtrl_dgvAzukari_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)
        ' In dgvAzukari, only column 5 is limited to numeric input.
        Select Case colNo
            Case 5
                NumericText_KeyPress(sender, e)
            Case Else
                '処理なし
        End Select
    End Sub
    Private Sub TextEditCtrl_dgvKaiyakuhi_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)
        ' Same column set (1, 4, 6) as the dgvKaiyakutsuki handler, again chosen by the shared
        ' colNo.
        Select Case colNo
            Case 1, 4, 6
                NumericText_KeyPress(sender, e)
            Case Else
                '処理なし
        End Select
    End Sub
    Private Sub TextEditCtrl_dgvSeikyu_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)
        ' The numeric filter applies to columns 1, 4 and 6 of dgvSeikyu. Other columns pass keys
        ' through unchanged.
        Select Case colNo
            Case 1, 4, 6
                NumericText_KeyPress(sender, e)
            Case Else
                '処理なし
        End Select
    End Sub
    Private Sub TextEditCtrl_dgvYanushi_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)
        ' The owner grid uses the same numeric column set. Which column applies depends only on
        ' the current colNo value.
        Select Case colNo
            Case 1, 4, 6
                NumericText_KeyPress(sender, e)
            Case Else
                '処理なし
        End Select
    End Sub

End Class
