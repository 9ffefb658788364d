' These form members build one-row parameter tables for next-month billing and company-payment
' records from grid rows, reload the edit screen when a contract-history row is chosen, open the
' contractor entry form, show whether the contract has a cancellation, update the contract remarks
' and take payment IDs from a database sequence. A history selection runs setDateDisp, which
' adjusts tabs and combos, and then setDate, which calls a chain of loaders that stops at the
' first failure. The shared _blnFirst flag is False while setDate loads, so selection events
' raised during loading do not start another load. upKeiyaku and getPaySeq run on a SqlCommand
' supplied by the caller, while setCancel queries on its own.
Imports System.Data.SqlClient
Imports System.Text

Partial Public Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 次回毎月請求挿入用データを設定する
    ''' </summary>
    ''' <param name="_dcmSeikyuid">請求ID</param>
    ''' <param name="_intSeikyuSeq">請求SEQ_NO</param>
    ''' <param name="row">行情報</param>
    ''' <param name="_CreateDate">作成更新時刻</param>
    ''' <returns></returns>
    Private Function setSeikyum_JikaiMaitsuki(_dcmSeikyuid As Decimal, _intSeikyuSeq As Integer, row As DataGridViewRow, _CreateDate As Date, _strTimeout As String) As DataTable
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim pDt As New DataTable

        ' Any exception is shown and logged, and the table is still returned; the row is added
        ' only at the end, so a failure while filling returns a table with no row.
        Try
            ' PTable作成
            makePtable(pDt)

            ' 新規登録行作成
            Dim dr As DataRow = pDt.NewRow

            dr("SEIKYU_ID") = _dcmSeikyuid    ' 請求ID
            dr("SEQ_NO") = _intSeikyuSeq       ' 枝番
            ' Column names must match those created by makePtable; an unknown name makes the
            ' DataRow indexer throw, which the Catch below reports.
            dr("SEIKYUSAKI_ID") = row.Cells("txtJikaiMaitsuki_Seikyu").Value     '請求先ID 
            dr("NYUKIN_ITEM") = row.Cells("cmbJikaiMaitsuki_Nyukin").Value      ' 入金項目
            dr("SEIKYU_GAKU") = com.FncConvZeno(row.Cells("txtJikaiMaitsuki_Seikyugaku").Value)  ' 請求額        
            dr("TAX_KBN") = IIf(IsNothing(row.Cells("cmbJikaiMaitsuki_Zeikubun").Value), "", row.Cells("cmbJikaiMaitsuki_Zeikubun").Value)  ' 課税区分

            ' The Nothing test must sit outside IIf because IIf is an ordinary function that
            ' evaluates all its arguments, so calling Value.ToString inside it would throw on an
            ' empty cell; a blank rate such as "  " is stored as "", and a filled one is stored as
            ' the cell value.
            If IsNothing(row.Cells("cmbJikaiMaitsuki_Zeiritsu").Value) Then
                dr("TAX_RATE") = ""
            Else
                dr("TAX_RATE") = IIf(String.IsNullOrWhiteSpace(row.Cells("cmbJikaiMaitsuki_Zeiritsu").Value.ToString), "", row.Cells("cmbJikaiMaitsuki_Zeiritsu").Value)  ' 消費税率
            End If

            ' Same guard for the tax amount; a blank amount becomes "", whereas setJishaPay passes
            ' its tax amount through com.FncConvZeno.
            If IsNothing(row.Cells("txtJikaiMaitsuki_Zeigaku").Value) Then
                dr("TAX_GAKU") = ""
            Else
                dr("TAX_GAKU") = IIf(String.IsNullOrWhiteSpace(row.Cells("txtJikaiMaitsuki_Zeigaku").Value.ToString), "", row.Cells("txtJikaiMaitsuki_Zeigaku").Value)
            End If

            dr("NYUKIN_KBN") = IIf(IsNothing(row.Cells("cmbJikaiMaitsuki_Nyukinkubun").Value), "", row.Cells("cmbJikaiMaitsuki_Nyukinkubun").Value)   ' 入金区分
            dr("NYUKIN_GAKU") = 0           ' 入金額
            'DB定義はNOT NULL制約あるがSEQ_NOに連番を採番時に1つしか取得できない不具合解消のため
            dr("SOKIN_END_FLG") = 0       ' 送金完了区分
            dr("BIKO") = String.Empty           ' 備考
            dr("DFG") = 0       ' 削除区分
            dr("CREATEID") = sLoginInfo.LoginUserID            ' 作成者
            ' One _CreateDate feeds both the create and update stamps, so a new row's two times
            ' are equal and all rows built in one save share them.
            dr("CREATEDATE") = _CreateDate    ' 作成時刻
            dr("UPDATEID") = sLoginInfo.LoginUserID            ' 更新者
            dr("UPDATETIME") = _CreateDate    ' 更新時刻
            dr("TIMEOUT") = _strTimeout
            pDt.Rows.Add(dr)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace)
        End Try

        Return pDt

    End Function

    ''' <summary>
    ''' 自社払い挿入用データを設定する
    ''' </summary>
    ''' <param name="_dcmPayid">自社支払いID</param>
    ''' <param name="row">行情報</param>
    ''' <param name="_CreateDate">作成更新時刻</param>
    ''' <returns></returns>
    Private Function setJishaPay(_dcmPayid As Decimal, _seq As Decimal, _kyseq As Integer, row As DataGridViewRow, _CreateDate As Date, _strTimeout As String) As DataTable
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim pDt As New DataTable

        Try
            ' PTable作成
            makeJshPayPtable(pDt)

            ' 新規登録行作成
            Dim dr As DataRow = pDt.NewRow
            ' getPaySeq below produces IDs from seq_PAY and returns -1 when it cannot get one, so
            ' this value comes straight from the caller.
            dr("PAY_ID") = _dcmPayid         ' 自社支払いID
            ' Both dates come from the same cell: when it holds a Date on day 25, PAY_MONTH gets
            ' day 01 of that month and PAY_YOTEI_DATE keeps day 25.
            dr("PAY_MONTH") = Format(row.Cells("txtGyosha_Jikkou").Value, "yyyy/MM/01")   '  対象年月
            dr("PAY_YOTEI_DATE") = Format(row.Cells("txtGyosha_Jikkou").Value, "yyyy/MM/dd")  ' 支払い予定日
            dr("PAY_ITEM") = row.Cells("cmbGyosha_Nyukin").Value           ' 支払い項目         
            dr("PAY_GAKU") = com.FncConvZeno(row.Cells("txtGyosha_Kingaku").Value)           ' 支払額
            dr("TAX_KBN") = IIf(IsNothing(row.Cells("cmbGyosha_Zeikubun").Value), "", row.Cells("cmbGyosha_Zeikubun").Value)     ' 課税区分
            If IsNothing(row.Cells("cmbGyosha_Zeiritsu").Value) Then
                dr("TAX_RATE") = ""
            Else
                dr("TAX_RATE") = IIf(String.IsNullOrWhiteSpace(row.Cells("cmbGyosha_Zeiritsu").Value.ToString), "", row.Cells("cmbGyosha_Zeiritsu").Value)  ' 消費税率
            End If
            dr("TAX_GAKU") = com.FncConvZeno(row.Cells("txtGyosha_Zeigaku").Value)           ' 消費額
            dr("SOUSAI_FLG") = 0                      ' 相殺原因フラグ
            dr("SOSAI_NYUKINITEM") = String.Empty              ' 相殺入金項目
            dr("SOSAI_NYUKIN_ID") = String.Empty               ' 相殺入金ID
            dr("SOSAI_SEQ_NO") = String.Empty                  ' 相殺SEQ_NO
            ' PAY_KBN, SOKINSAKI_KOUZA_SEQ and the flags are fixed values, identical for every row
            ' this function builds.
            dr("PAY_KBN") = 310               ' 支払区分
            dr("PAYEE_ID") = row.Cells("txtGyosha_Shiharai").Value                  ' 支払先ID
            ' Property and room IDs are read from the form's text boxes, not from the grid row, so
            ' every payment row built in one pass carries the same pair.
            dr("BUKKEN_ID") = txtBukken_id.Text                        ' 物件ID
            dr("ROOM_ID") = txtRoom_id.Text                            ' 号室ID
            ' KEIYAKU_ID takes the Decimal _seq and KY_SEQ the Integer _kyseq; both are written as
            ' given, without checks.
            dr("KEIYAKU_ID") = _seq                        ' 契約ID
            dr("KY_SEQ") = _kyseq                              ' 契約SEQ
            dr("SOKINSAKI_KOUZA_SEQ") = 1                   ' 送金先口座SEQ
            dr("SOKIN_END_FLG") = 0                    ' 送金完了フラグ
            dr("BIKO") = String.Empty                          ' 備考
            dr("SURPLUS_ID") = String.Empty                    ' 余剰金ID
            dr("DFG") = 0                            ' 削除区分
            dr("CREATEID") = sLoginInfo.LoginUserID            ' 作成者
            dr("CREATEDATE") = _CreateDate    ' 作成時刻
            dr("UPDATEID") = sLoginInfo.LoginUserID            ' 更新者
            dr("UPDATETIME") = _CreateDate    ' 更新時刻
            dr("TIMEOUT") = _strTimeout
            pDt.Rows.Add(dr)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace)
        End Try

        Return pDt

    End Function

    ''' <summary>
    ''' Defines the columns setJishaPay fills. All columns are untyped, so they hold strings, except
    ''' the two DateTime stamps. Call it on an empty table only, because adding a column name that
    ''' already exists throws.
    ''' </summary>
    Private Sub makeJshPayPtable(pDt As DataTable)
        pDt.Columns.Add("PAY_ID")           ' 自社支払いID
        pDt.Columns.Add("PAY_MONTH")        ' 対象年月
        pDt.Columns.Add("PAY_YOTEI_DATE")   ' 支払い予定日
        pDt.Columns.Add("PAY_ITEM")         ' 支払い項目
        pDt.Columns.Add("PAY_GAKU")         ' 支払額
        pDt.Columns.Add("TAX_KBN")          ' 課税区分
        pDt.Columns.Add("TAX_RATE")         ' 消費率
        pDt.Columns.Add("TAX_GAKU")         ' 消費額
        pDt.Columns.Add("SOUSAI_FLG")       ' 相殺原因フラグ
        pDt.Columns.Add("SOSAI_NYUKINITEM")  ' 相殺入金項目
        pDt.Columns.Add("SOSAI_NYUKIN_ID")           ' 相殺入金ID
        pDt.Columns.Add("SOSAI_SEQ_NO")         ' 相殺SEQ_NO
        pDt.Columns.Add("PAY_KBN")         ' 支払区分
        pDt.Columns.Add("PAYEE_ID")         ' 支払先ID  
        pDt.Columns.Add("BUKKEN_ID")         ' 物件ID
        pDt.Columns.Add("ROOM_ID")         ' 号室ID
        pDt.Columns.Add("KEIYAKU_ID")         ' 契約ID
        pDt.Columns.Add("KY_SEQ")         ' 契約SEQ
        pDt.Columns.Add("SOKINSAKI_KOUZA_SEQ")         ' 送金先口座SEQ
        pDt.Columns.Add("SOKIN_END_FLG")         ' 送金完了フラグ
        pDt.Columns.Add("BIKO")         ' 備考
        pDt.Columns.Add("SURPLUS_ID")         ' 余剰金ID
        pDt.Columns.Add("DFG")         ' 削除区分
        pDt.Columns.Add("CREATEID")         ' 作成者
        pDt.Columns.Add("CREATEDATE", GetType(DateTime))         ' 作成時刻
        pDt.Columns.Add("UPDATEID")         ' 更新者
        pDt.Columns.Add("UPDATETIME", GetType(DateTime))         ' 更新時刻
        pDt.Columns.Add("TIMEOUT")         ' TIMEOUT               
    End Sub

    ''' <summary>
    ''' A click on the header row (RowIndex -1) is ignored; a click on a data row redraws the tabs
    ''' and reloads the contract.
    ''' </summary>
    Private Sub dgvKeiyakuRireki_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKeiyakuRireki.CellClick
        If e.RowIndex = -1 Then
            Exit Sub
        Else
            setDateDisp()
            ' 契約Ｔのset
            setDate()
        End If
    End Sub
    ''' <summary>
    ''' _blnFirst is False while setDate runs, so selection changes that setDate itself causes, such
    ''' as moving CurrentCell, do not trigger another load.
    ''' </summary>
    Private Sub dgvKeiyakuRireki_SelectionChanged(sender As Object, e As EventArgs) Handles dgvKeiyakuRireki.SelectionChanged
        ' Mono's DataGridView clears its rows while the closing form is disposed, which changes the
        ' selection (Windows raises nothing then); nothing is loaded during the disposal.
        If (_blnFirst = True) AndAlso Not Disposing Then
            setDateDisp()
            ' 契約Ｔのset
            setDate()
        End If
    End Sub

    ''' <summary>
    ''' Reads KY_SEQ from the history grid's current row, so it needs a current row; _isKyRenew,
    ''' computed here, decides which tab layout is shown.
    ''' </summary>
    Private Sub setDateDisp()

        ' 更新時で解約登録が行われていない場合
        _isKyRenew = IsKyRenew(_Key, dgvKeiyakuRireki.Rows(dgvKeiyakuRireki.CurrentRow.Index).Cells("colKY_SEQ").Value)

        ' For a renewal the first-time tab is removed and the contract tab is labelled for
        ' renewal.
        If _isKyRenew Then
            tabKeiyaku.Text = "更新時"

            ' 請求対象タブは存在しない為削除いらない
            ' 何もしない

            ' 「請求対象の月」や「賃貸人」タブ変わらず
            tabNyukin1.TabPages.Remove(tabShokai)  ' 「初回のみ」表示しない
        Else
            tabKeiyaku.Text = "契約時"

            ' 請求対象
            If (tabNyukin1.TabCount < 4) Then
                tabNyukin1.TabPages.Insert(tabShokai.TabIndex, tabShokai)
            End If

            ' 「請求対象の月」や「賃貸人」タブ変わらず
        End If

        ' The contractor grid is emptied before setCmb rebuilds the combos, so rows from the
        ' previously selected contract are not kept.
        dgvKeiyakusha.Rows.Clear()

        '　コンボ設定
        setCmb()

    End Sub
    ''' <summary>
    ''' 契約履歴を選択すると取得したＤＳより該当データを編集画面へ設定する。
    ''' </summary>
    Private Sub setDate()
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' The guard stays False for the whole load and is set back to True on both the normal path
        ' and the error path, so later user selections load again.
        _blnFirst = False
        Try
            If dgvKeiyakuRireki.Rows.Count > 0 Then
                _Key = txtKeiyaku_id.Text
                ' When the selected row's KY_SEQ is blank after com.FncConvEmpty, nothing is
                ' loaded and _KySeq keeps its previous value.
                If Not String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvKeiyakuRireki.Rows(dgvKeiyakuRireki.CurrentRow.Index).Cells("colKY_SEQ").Value)) Then
                    _KySeq = (dgvKeiyakuRireki.Rows(dgvKeiyakuRireki.CurrentRow.Index).Cells("colKY_SEQ").Value)
                    txtKySeq.Text = dgvKeiyakuRireki.Rows(dgvKeiyakuRireki.CurrentRow.Index).Cells("colKY_SEQ").Value
                    ' Each loader runs only if every one before it returned True; the first False
                    ' skips the rest without a message here. The last six calls fill the three
                    ' rule grids and the three deduction grids, passing 1, 2 and 3 in the same
                    ' order.
                    Dim blnRtn = getKeiyaku()
                    If blnRtn Then
                        blnRtn = getKeiyakuChinshaku()
                    End If
                    If blnRtn Then
                        blnRtn = getKeiyakuSeikyu_Yokutsuki()
                    End If
                    If blnRtn Then
                        blnRtn = getKeiyakuSeikyu_Tougetsu()
                    End If
                    If blnRtn Then
                        blnRtn = getKeiyakuSeikyu_Keiyakusha()
                    End If
                    If blnRtn Then
                        blnRtn = getKeiyakuSeikyu_Gyosha()
                    End If
                    If blnRtn Then
                        blnRtn = getKeiyakuSeikyu_Nyukin_Jikai()
                    End If
                    If blnRtn Then
                        blnRtn = getKeiyakuSeikyu_Nyukin_Jikai_Next()
                    End If
                    If blnRtn Then
                        blnRtn = getSokin(3)
                    End If
                    If blnRtn Then
                        blnRtn = getSokinRule(dgvMaitsuki, 1)
                    End If
                    If blnRtn Then
                        blnRtn = getSokinRule(dgvKeiyaku, 2)
                    End If
                    If blnRtn Then
                        blnRtn = getSokinRule(dgvKoshin, 3)
                    End If
                    If blnRtn Then
                        blnRtn = getSokinKoujoRule(dgvMaitsuki_koujo, 1)
                    End If
                    If blnRtn Then
                        blnRtn = getSokinKoujoRule(dgvKeiyaku_koujo, 2)
                    End If
                    If blnRtn Then
                        blnRtn = getSokinKoujoRule(dgvKoshin_koujo, 3)
                    End If
                End If

                ' Moves the current cell back to the history row whose fourth cell equals _KySeq;
                ' because _blnFirst is still False, this selection change does not start a new
                ' load.
                For i = 0 To dgvKeiyakuRireki.Rows.Count - 1
                    If _KySeq = dgvKeiyakuRireki.Rows(i).Cells(3).Value Then
                        dgvKeiyakuRireki.CurrentCell = dgvKeiyakuRireki.Item(0, i)
                        Exit For
                    End If
                Next
            End If
            _blnFirst = True
        Catch ex As Exception
            _blnFirst = True
            MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' With no contractor ID the child form opens with mode 1 and ID -1; otherwise it opens with
    ''' mode 2 and the existing ID. It is non-modal, and this form is disabled right after, so only
    ''' the child takes input.
    ''' </summary>
    Private Sub btnKys_New_Click(sender As Object, e As EventArgs) Handles btnKys_New.Click
        If String.IsNullOrWhiteSpace(txtKys_id.Text) Then
            Dim f = New frmKYSEnt(Me, 1, -1, txtBukken_id.Text, 1, -1, False) With {
                    .Owner = Me
                    }
            f.Show()

        Else
            Dim f = New frmKYSEnt(Me, 2, txtKys_id.Text, txtBukken_id.Text, 1, -1, False) With {
                    .Owner = Me
                    }
            f.Show()
        End If
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' Looks for a cancellation row joined on both KEIYAKU_ID and KY_SEQ for any non-deleted
    ''' sequence of this contract; if one exists, the warning label is shown.
    ''' </summary>
    Private Sub setCancel()

        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim sbSql As New StringBuilder

        Try

            With sbSql
                .Append("SELECT CANCEL_DATE")
                .Append(" FROM T_KEIYAKU ")
                .Append(" INNER JOIN T_KEIYAKU_CANCEL AS CANCEL ON T_KEIYAKU.KEIYAKU_ID = CANCEL.KEIYAKU_ID AND T_KEIYAKU.KY_SEQ = CANCEL.KY_SEQ ")
                .Append("WHERE T_KEIYAKU.KEIYAKU_ID = @KEIYAKU_ID")
                .Append("  AND T_KEIYAKU.DFG        = " & 0)
            End With

            Dim pDt As DataTable = CreateParamDataTable()
            AddParamDataTable(pDt, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)

            Dim dt As DataTable = GetDataTable(sbSql.ToString, pDt)
            ' Logs the command text with its parameters after the query has run.
            logger.Info(mdlCommandTextWithParameters)

            If dt.Rows.Count > 0 Then
                ' In mode 2 the label only warns that just the remarks will be saved; in other
                ' modes btnExc is disabled as well. Because btnExc is never re-enabled here, a
                ' later call that finds no cancellation leaves it disabled.
                If intMode = 2 Then
                    lblCancel.Text = "解約登録が行われているため、" & vbCrLf & "備考しか更新されません"
                Else
                    lblCancel.Text = "解約登録が行われているため、" & vbCrLf & "契約削除はできません"
                    btnExc.Enabled = False
                End If
                lblCancel.Visible = True
            Else
                lblCancel.Visible = False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' Updates only BIKO1, BIKO2 and the update stamp, which is the limited update that setCancel's
    ''' label describes. It runs on the caller's command, shows no message and returns False on
    ''' failure or exception, so the caller decides what happens next.
    ''' </summary>
    Private Function upKeiyaku(command As SqlCommand, _CreateDate As Date, _strTimeout As String) As Boolean
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim sbSql As New Text.StringBuilder

            sbSql.Append("UPDATE T_KEIYAKU SET ")
            sbSql.Append(" BIKO1 = @BIKO1")             ' 備考1
            sbSql.Append(",BIKO2 = @BIKO2")             ' 備考2
            sbSql.Append(",UPDATEID = @UPDATEID")           ' 更新者
            sbSql.Append(",UPDATETIME = @UPDATETIME")          ' 更新時刻
            sbSql.Append(" WHERE KEIYAKU_ID = @KEIYAKU_ID ")    '契約ID
            sbSql.Append("   AND KY_SEQ = @KY_SEQ ")           '契約SEQ

            Dim pDt As DataTable = CreateParamDataTable()
            ' The key comes from txtKeiyaku_id and txtKySeq, which setDate fills for the selected
            ' history row; both are sent as Int.
            AddParamDataTable(pDt, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)   ' KEY項目
            AddParamDataTable(pDt, "@KY_SEQ", SqlDbType.Int, txtKySeq.Text)         ' KEY項目
            AddParamDataTable(pDt, "@BIKO1", SqlDbType.NVarChar, txtBiko1.Text)       ' 備考1
            AddParamDataTable(pDt, "@BIKO2", SqlDbType.NVarChar, txtBiko2.Text)       ' 備考2
            AddParamDataTable(pDt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)     ' 更新者
            AddParamDataTable(pDt, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)   ' 更新時刻

            ' The command text is logged on both outcomes; on failure it is logged before
            ' returning False.
            If Not ExecSqlCommand(command, sbSql.ToString, pDt, _strTimeout) Then
                logger.Info(mdlCommandTextWithParameters)
                Return False
            End If
            logger.Info(mdlCommandTextWithParameters)

            Return True

        Catch ex As Exception
            logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 自社支払いの主キーを採番する
    ''' </summary>
    ''' <param name="command">SqlCommand,Transaction</param>
    Private Function getPaySeq(command As SqlCommand) As Decimal
        ' Runs NEXT VALUE FOR seq_PAY on the caller's command, so each call consumes a sequence
        ' value even when the ID is never used. Anything other than exactly one row, or an
        ' exception, yields -1.
        Dim sbSql As New StringBuilder
        Dim dt As DataTable
        Dim pDt As DataTable
        Dim _Decimal As Decimal = -1D
        Try
            pDt = CreateParamDataTable()
            sbSql.Append("SELECT NEXT VALUE FOR seq_PAY AS SEQ")
            dt = GetDataTable(command, sbSql.ToString, pDt)

            If dt.Rows.Count <> 1 Then
                Return _Decimal
            Else
                ' The value is parsed from the string form of the SEQ column into a Decimal.
                Return Decimal.Parse(dt.Rows(0).Item("SEQ"))
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            logger.Error(ex.StackTrace)
            Return _Decimal
        Finally
            dt = Nothing
        End Try
    End Function

End Class ' frmKeiyakuEnt
