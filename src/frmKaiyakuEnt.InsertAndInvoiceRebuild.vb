' Validates the settlement inputs of the cancellation form and saves the contract, cancellation
' and billing data in one SQL Server transaction. The check functions (deduction grids,
' restoration-cost settlement, payments already received) return a pass/fail or status code and
' move focus to the offending control. InsertSQL opens the connection and transaction and passes
' one SqlCommand through a chain of insert steps, each run only if all earlier steps returned
' True. When a cancellation date is set, it first deletes the billings from the cancellation month
' onward and then builds a fresh billing from the two cancellation grids. The form's text boxes
' (contract id, sequence, cancellation date) and the update flags are the shared state every step
' reads.
Imports System.Text
Imports log4net
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Data.SqlClient

Partial Public Class frmKaiyakuEnt
    Inherits Form

#Region "プライベート関数"

#Region "チェック"

    ''' <summary>
    ''' 精算項目の入力チェック
    ''' </summary>
    ''' <param name="_tarGrid"></param>
    ''' <returns></returns>
    Private Function chkKoujo(_tarGrid As DataGridView) As Boolean
        ' Checks each deduction row in two passes: a duplicate check on column 0, then
        ' required-field and amount checks on columns 1 to 4. The first failing row is selected on
        ' the sending tab and the function returns False; True means every row passed. Both loops
        ' stop one short of the last row, so the grid's final row is never examined.
        Dim com As New Common
        Dim i As Integer
        Dim j As Integer
        ' The duplicate check compares each filled column-0 value with every other row's value as
        ' an Integer, so rows 2 and 5 both holding 7 fail on the first match. A non-numeric value
        ' makes Integer.Parse throw.
        For i = 0 To _tarGrid.Rows.Count - 2
            If (Not String.IsNullOrWhiteSpace(_tarGrid.Rows(i).Cells(0).Value)) Then
                j = Integer.Parse(_tarGrid.Rows(i).Cells(0).Value)
                For k = 0 To _tarGrid.Rows.Count - 2
                    If (i <> k) Then
                        If (Not String.IsNullOrWhiteSpace(_tarGrid.Rows(k).Cells(0).Value)) Then
                            Dim l As Integer = Integer.Parse(_tarGrid.Rows(k).Cells(0).Value)
                            If j.CompareTo(l) = 0 Then
                                ' Shows message E0115 with the repeated value and selects the
                                ' later matching row k, not row i.
                                comMsg.DispMsg("E0115", _strDefaultFormText, l.ToString)
                                Me.tabInfo.SelectedTab = tabSokin
                                _tarGrid.Rows(k).Selected = True
                                Return False
                            End If
                        End If
                    End If
                Next
            End If
            '控除額未入力はチェック対象としない
            If (Not String.IsNullOrWhiteSpace(com.FncConvEmpty(_tarGrid.Rows(i).Cells(0).Value))) Then
                '控除額
                If (String.IsNullOrWhiteSpace(com.FncConvEmpty(_tarGrid.Rows(i).Cells(1).Value))) Then
                    ' Once column 0 is filled, the amount (column 1) and the tax kind (column 2)
                    ' are both required.
                    Call comMsg.DispMsg("E0002", Me.Text, "控除額")
                    Me.tabInfo.SelectedTab = tabSokin
                    _tarGrid.Focus()
                    _tarGrid.Rows(i).Selected = True
                    Return False
                End If
                '税区分
                If (String.IsNullOrWhiteSpace(com.FncConvEmpty(_tarGrid.Rows(i).Cells(2).Value))) Then
                    Call comMsg.DispMsg("E0002", Me.Text, "税区分")
                    Me.tabInfo.SelectedTab = tabSokin
                    _tarGrid.Focus()
                    _tarGrid.Rows(i).Selected = True
                    Return False
                End If
                ' The rate in column 3 is read as text, with Nothing treated as empty, because
                ' only its presence is checked.
                Dim _strzeiritu As String
                _strzeiritu = If(IsNothing(_tarGrid.Rows(i).Cells(3).Value), String.Empty, _tarGrid.Rows(i).Cells(3).Value.ToString)
                ' Tax kind 2 needs both a rate and a tax amount. Kind 3, checked next, needs only
                ' the tax amount.
                If (FncConvZeno(_tarGrid.Rows(i).Cells(2).Value) = 2) Then  ' 外税選択
                    '消費税率
                    If (String.IsNullOrWhiteSpace(_strzeiritu)) Then
                        Call comMsg.DispMsg("E0002", _strDefaultFormText, "税率")
                        Me.tabInfo.SelectedTab = tabSokin
                        _tarGrid.Focus()
                        _tarGrid.Rows(i).Selected = True
                        Return False
                    End If
                    '消費税額
                    If (String.IsNullOrWhiteSpace(com.FncConvEmpty(_tarGrid.Rows(i).Cells(4).Value).ToString)) Then
                        Call comMsg.DispMsg("E0002", _strDefaultFormText, "税額")
                        Me.tabInfo.SelectedTab = tabSokin
                        _tarGrid.Focus()
                        _tarGrid.Rows(i).Selected = True
                        Return False
                    End If
                End If

                ' With kind 3 the rate may be left blank.
                If (FncConvZeno(_tarGrid.Rows(i).Cells(2).Value) = 3) Then  ' 非課税
                    '消費税額
                    If (String.IsNullOrWhiteSpace(com.FncConvEmpty(_tarGrid.Rows(i).Cells(4).Value).ToString)) Then
                        Call comMsg.DispMsg("E0002", _strDefaultFormText, "税額")
                        Me.tabInfo.SelectedTab = tabSokin
                        _tarGrid.Focus()
                        _tarGrid.Rows(i).Selected = True
                        Return False
                    End If
                End If


                ' 必要な場合のみ
                If Not FncConvZeno(_tarGrid.Rows(i).Cells(2).Value).Equals(2) _
                    AndAlso Not FncConvZeno(_tarGrid.Rows(i).Cells(2).Value).Equals(3) Then Continue For

                ' 値未入力は無視
                If com.FncConvZeno(_tarGrid.Rows(i).Cells(1).Value).Equals(0D) AndAlso com.FncConvZeno(_tarGrid.Rows(i).Cells(4).Value).Equals(0D) Then Continue For

                ' Rows of any tax kind other than 2 or 3, and rows where amount and tax are both
                ' zero, have already been skipped. The tax amount must then be strictly below the
                ' deduction amount: an amount of 1000 with tax 100 passes, but tax 1000 fails with
                ' E0130. Decimal.Parse throws if the amount cell is not numeric.
                If com.FncConvZeno(_tarGrid.Rows(i).Cells(4).Value).CompareTo(Decimal.Parse(_tarGrid.Rows(i).Cells(1).Value)) >= 0 Then
                    Call comMsg.DispMsg("E0130", _strDefaultFormText)
                    Me.tabInfo.SelectedTab = tabSokin
                    _tarGrid.Focus()
                    _tarGrid.Rows(i).Selected = True
                    Return False
                End If
            End If
        Next
        ' Reached only when no row failed, including an empty grid.
        Return True
    End Function

    ''' <summary>
    ''' 原状回復工事金額）保存時入力チェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SaveDataCheck_Genzyo() As Boolean

        ' With neither the customer-billing flag nor the owner flag set, there is nothing to save.
        ' A warning is shown, and Exit Function returns the Boolean default False, so the caller
        ' stops as it would on an error.
        If _blnUpdSeikyu = False And _blnUpdYanushi = False Then
            Call comMsg.DispMsg("W0101", _strDefaultFormText)
            Exit Function
        Else
            '請求日（契約者）
            If _blnUpdSeikyu = True Then
                ' Customer billing: a billing date is required, then chkItem_Genzyo checks
                ' dgvSeikyu with argument 1.
                If String.IsNullOrWhiteSpace(txtSeikyuhi_Keiyaku.Text) Then
                    Call comMsg.DispMsg("E0002", Me.Text, "請求日(契約者)")
                    Me.tabInfo.SelectedTab = tabSeisan
                    txtSeikyuhi_Keiyaku.Focus()
                    Return False
                End If
                If Not chkItem_Genzyo(tabSeisan_detail, tabKaiyaku, dgvSeikyu, 1) Then
                    Return False
                End If
            End If
            ' Owner side: a settlement method must be chosen. The matching date is then required
            ' (deduction date for rbKozyo, billing date for rbSeikyu), and dgvYanushi is checked
            ' with argument 0.
            If _blnUpdYanushi = True Then
                '精算方法
                If rbKozyo.Checked = False And rbSeikyu.Checked = False Then
                    Call comMsg.DispMsg("E0002", Me.Text, "精算方法")
                    Me.tabInfo.SelectedTab = tabSeisan
                    gbSeisan.Focus()
                    Return False
                End If
                If rbKozyo.Checked = True And String.IsNullOrWhiteSpace(txtKozyohi.Text) Then
                    Call comMsg.DispMsg("E0002", Me.Text, "控除日")
                    Me.tabInfo.SelectedTab = tabSeisan
                    txtKozyohi.Focus()
                    Return False
                End If
                If rbSeikyu.Checked = True And String.IsNullOrWhiteSpace(txtSeikyuhi.Text) Then
                    Call comMsg.DispMsg("E0002", Me.Text, "請求日(家主)")
                    Me.tabInfo.SelectedTab = tabSeisan
                    txtSeikyuhi.Focus()
                    Return False
                End If
                If Not chkItem_Genzyo(tabSeisan_detail, tabKaiyaku, dgvYanushi, 0) Then
                    Return False
                End If
            End If
        End If
        ' Both flags may be set; each enabled section must pass before True is returned.
        Return True

    End Function

#End Region

#Region "保存時专用SQL"

    ''' <summary>
    ''' 保存処理(契約終了済みの更新)
    ''' </summary>
    ''' <returns>0:正常終了,9:異常終了</returns>
    ''' <remarks>契約終了済みを更新する</remarks>
    Private Function InsertSQL() As Integer

        ' Runs every save step in one transaction and returns 0 on commit or 9 on any failure. All
        ' steps share the same timestamp and timeout string, so the rows written together carry
        ' one update time.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim _strTimeout As String
        Dim _UpdateDate As DateTime = com.GetDateTime

        Dim ret As Boolean = True

        Try
            '接続文字列に接続できるかチェック
            If Not ConnectionSet() Then
                Return 9
            End If

            '***************************************
            '* START_PROCESS
            '***************************************
            'Timeoutの設定
            _strTimeout = GetDBCommandTimeOutSet()

            Using command As SqlClient.SqlCommand = New SqlClient.SqlCommand()
                'トランザクションを開始します。
                Dim t As SqlClient.SqlTransaction
                ' Every helper below is handed this command. Because its Transaction is set here,
                ' all their SQL joins one unit that commits or rolls back together.
                t = Con.BeginTransaction

                'コマンドのコネクションを設定
                command.Connection = Con
                command.Transaction = t

                ' Each step runs only while ret is still True, so the first False skips every
                ' later step and leads to rollback.
                ret = insKeiyaku(command, CDec(txtKeiyaku_id.Text), CInt(txtKy_seq.Text), _UpdateDate, _strTimeout)
                If ret Then ret = insKeiyakuRireki(command, _UpdateDate, _strTimeout)
                If ret Then ret = insKeiyakuChinshaku(command, _UpdateDate, _strTimeout)
                If ret Then ret = insSokin(command, _UpdateDate, _strTimeout)

                ' The sequence text box is raised by one before insKaiyaku, so the cancellation
                ' rows and every later step (including makeSeikyu's billing header) use the new
                ' sequence. The contract rows written above use the old one.
                txtKy_seq.Text = CStr(Decimal.Parse(txtKy_seq.Text) + 1)
                If ret Then ret = insKaiyaku(command, _UpdateDate, _strTimeout)  '解約入力

                If ret Then ret = insKaiyakutsuki(command, _UpdateDate, _strTimeout)
                If ret Then ret = insAzukari(command, _UpdateDate, _strTimeout)
                If ret Then ret = insKaiyakuhi(command, _UpdateDate, _strTimeout)
                ' The same rule writer runs for the cancellation-month and cancellation-date
                ' sending grids. The deduction rule writer also runs twice, with 41 and 42 telling
                ' the two deduction grids apart.
                If ret Then ret = insKaiyaku_SokinRule(command, _UpdateDate, _strTimeout, dgvKaiyakutsuki_sokin) '解約日-送金ルール
                If ret Then ret = insKaiyaku_SokinRule(command, _UpdateDate, _strTimeout, dgvKaiyakuhi_sokin) '解約日-送金ルール
                If ret Then ret = insKaiyaku_Sokin_Koujo_Rule(command, _UpdateDate, _strTimeout, dgvKaiyakutsuki_koujo, 41) '解約日-送金控除ルール
                If ret Then ret = insKaiyaku_Sokin_Koujo_Rule(command, _UpdateDate, _strTimeout, dgvKaiyakuhi_koujo, 42) '解約日-送金控除ルール

                '解約済み消す
                If Not String.IsNullOrWhiteSpace(Me.txtCancel_date.Text) Then
                    ' Billings from the cancellation month onward are deleted before makeSeikyu
                    ' builds new ones. Otherwise the new billing would sit beside the old ones for
                    ' the same months.
                    If ret Then ret = delSeikyu_KeiyakuEnd(command, _strTimeout)
                End If

                '請求作成
                If Not String.IsNullOrWhiteSpace(Me.txtCancel_date.Text) Then
                    ' A billing is built only when a cancellation date is set and at least one of
                    ' the two cancellation grids has rows.
                    If ret AndAlso (Me.dgvKaiyakutsuki.Rows.Count > 0 Or Me.dgvKaiyakuhi.Rows.Count > 0) Then ret = makeSeikyu(command, _UpdateDate, _strTimeout)
                End If
                'スルー科目がある場合は仕訳情報作成
                If ret AndAlso FncConvZeno(cmbSeisan_status.SelectedValue) = 1 Then
                    ' When the settlement status combo's value is 1, the surplus rows are written
                    ' and then the deposit history is updated, still inside the same transaction.
                    ret = insSurplus(command, _UpdateDate, _strTimeout)
                    If ret Then ret = updDepositHist(command, _UpdateDate, _strTimeout)
                End If

                If ret Then
                    t.Commit()
                    ' After commit the dirty flag and every per-section update flag are cleared,
                    ' so the form treats all sections as saved.
                    _flgDirty = False
                    _blnUpdKaiyakutsuki = False
                    _blnUpdAzukari = False
                    _blnUpdKaiyakuhi = False
                    _blnUpdSeikyu = False
                    _blnUpdYanushi = False
                    _blnUpdKaiyakutsuki_Sokin = False
                    _blnUpdKaiyakuhi_Sokin = False
                    _blnUpdKaiyakutsuki_Koujo_Sokin = False
                    _blnUpdKaiyakuhi_Koujo_Sokin = False

                    Return 0
                Else
                    ' On failure the sequence text box is lowered back by one, to match the
                    ' rolled-back data.
                    txtKy_seq.Text = CStr(Decimal.Parse(txtKy_seq.Text) - 1)
                    t.Rollback()

                    Return 9
                End If
            End Using
        Catch ex As Exception
            ' An exception shows its message, logs the stack trace and returns 9.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return 9
        Finally
            ' Finally runs after every Return above, so the connection is closed on success,
            ' failure and exception alike.
            ConnectionClose()
        End Try

    End Function

#Region "請求書"

    ''' <summary>
    ''' 請求(解約月)とその明細を削除する
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="_strTimeout"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function delSeikyu_Kaiyaku(ByVal command As SqlClient.SqlCommand,
                              ByVal _strTimeout As String) As Boolean

        ' Deletes each billing found for the current contract and sequence, details first and then
        ' the header. After the first failed delete, the remaining deletes are skipped.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim f As Boolean = True

        Try
            Dim sb As New StringBuilder

            '請求(解約月)削除
            Dim dtSeikyu As DataTable = getSeikyu_Kaiyaku(command)
            ' getSeikyu_Kaiyaku returns one row per detail line, so the same SEIKYU_ID may come up
            ' more than once in this loop. If the fetch failed it returns an empty table, the loop
            ' does nothing, and True is returned.
            For i As Integer = 0 To dtSeikyu.Rows.Count - 1
                '請求m
                If f = True Then
                    f = com.delSeikyum(command, CInt(dtSeikyu.Rows(i).Item("SEIKYU_ID")), _strTimeout)
                End If
                '請求
                If f = True Then
                    f = com.delSeikyu(command, CInt(dtSeikyu.Rows(i).Item("SEIKYU_ID")), _strTimeout)
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try

        ' f is False only when a delete helper reported failure; exceptions return False directly.
        Return f

    End Function

    ''' <summary>
    ''' 請求(解約月以降)とその明細を削除する
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="_strTimeout"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function delSeikyu_KeiyakuEnd(ByVal command As SqlClient.SqlCommand,
                              ByVal _strTimeout As String) As Boolean

        ' Same delete pattern as delSeikyu_Kaiyaku, but for billings of this contract dated from
        ' the cancellation month onward, across all sequences. InsertSQL calls it before
        ' makeSeikyu.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim f As Boolean = True

        Try
            Dim sb As New StringBuilder

            '請求(解約月以降)削除
            Dim dtSeikyu As DataTable = getSeikyu_KeiyakuEnd(command)
            ' For each SEIKYU_ID the details are deleted before the header. Once f is False, later
            ' rows are looped over but not deleted.
            For i As Integer = 0 To dtSeikyu.Rows.Count - 1
                '請求m
                If f = True Then
                    f = com.delSeikyum(command, CInt(dtSeikyu.Rows(i).Item("SEIKYU_ID")), _strTimeout)
                End If
                '請求
                If f = True Then
                    f = com.delSeikyu(command, CInt(dtSeikyu.Rows(i).Item("SEIKYU_ID")), _strTimeout)
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try

        Return f

    End Function

    ''' <summary>
    ''' 請求(解約月)取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getSeikyu_Kaiyaku(ByVal command As SqlClient.SqlCommand) As DataTable

        ' Assigning the function name first means an exception still returns an empty table, not
        ' Nothing.
        getSeikyu_Kaiyaku = New DataTable

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim sql As New StringBuilder

            sql.Append("SELECT ")
            sql.Append("  T_SEIKYU.SEIKYU_ID ")
            sql.Append(" FROM ")
            sql.Append("   T_SEIKYU ")
            sql.Append("  ,T_SEIKYUM ")
            ' The comma join with T_SEIKYUM keeps only headers that have at least one detail line
            ' and repeats the header id once for each detail.
            sql.Append("WHERE KEIYAKU_ID = @KEIYAKU_ID ")
            sql.Append("  AND KY_SEQ = @KY_SEQ ")
            sql.Append("  AND T_SEIKYU.SEIKYU_ID = T_SEIKYUM.SEIKYU_ID ")
            ' The SAKUSEI_MOTO_FUNC value is concatenated into the SQL text as a literal, while
            ' the contract id and sequence are bound as parameters.
            sql.Append("  AND SAKUSEI_MOTO_FUNC = " & 1)

            'パラメータ設定
            Dim prmDt As DataTable = CreateParamDataTable()
            Call AddParamDataTable(prmDt, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            Call AddParamDataTable(prmDt, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)

            '取得
            getSeikyu_Kaiyaku = GetDataTable(command, sql.ToString, prmDt)

            ' Logs the last command text with its parameters, taken from the shared
            ' mdlCommandTextWithParameters.
            log.Info(mdlCommandTextWithParameters)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace.ToString)
        End Try

    End Function

    ''' <summary>
    ''' 請求(解約月以降)取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getSeikyu_KeiyakuEnd(ByVal command As SqlClient.SqlCommand) As DataTable

        ' Like getSeikyu_Kaiyaku, but matched by contract id alone and filtered by billing month
        ' instead of sequence.
        getSeikyu_KeiyakuEnd = New DataTable
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim sql As New StringBuilder

            sql.Append("SELECT ")
            sql.Append("  T_SEIKYU.SEIKYU_ID ")
            sql.Append(" FROM ")
            sql.Append("   T_SEIKYU ")
            sql.Append("  ,T_SEIKYUM ")
            sql.Append("WHERE KEIYAKU_ID = @KEIYAKU_ID ")
            sql.Append("  AND T_SEIKYU.SEIKYU_ID = T_SEIKYUM.SEIKYU_ID ")
            sql.Append("  AND SAKUSEI_MOTO_FUNC = " & 1)
            ' The cancellation date is cut to the 1st of its month, so a cancellation on the 20th
            ' selects every billing month from the 1st of that month on.
            sql.Append("  AND SEIKYU_MONTH >= @SEIKYU_MONTH ")

            'パラメータ設定
            Dim prmDt As DataTable = CreateParamDataTable()
            Call AddParamDataTable(prmDt, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            Call AddParamDataTable(prmDt, "@SEIKYU_MONTH", SqlDbType.Date, Format(txtCancel_date.Value, "yyyy/MM/01"))

            '取得
            getSeikyu_KeiyakuEnd = GetDataTable(command, sql.ToString, prmDt)

            log.Info(mdlCommandTextWithParameters)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace.ToString)
        End Try

    End Function

#End Region

#End Region

#Region "保存時チェック用SQL"

    ''' <summary>
    ''' 解約月以降の入金データ(T_NYUKINM)が存在する場合は警告する
    ''' </summary>
    ''' <returns>0:正常終了,3:警告終了,9:異常終了</returns>
    Private Function IsNotExistNyukin() As Integer
        ' Looks for payment detail rows (T_NYUKINM) linked to billing lines of this contract from
        ' the cancellation month onward. Returns 3 if any exist, 0 if none, and 9 on an exception.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            'SQL作成
            Dim sql As New StringBuilder
            sql.Append("SELECT ")
            sql.Append("  a.SEIKYU_ID, ")
            sql.Append("  b.SEQ_NO AS SEIKYU_SEQ_NO, ")
            sql.Append("  a.KEIYAKU_ID,")
            sql.Append("  a.KY_SEQ,")
            sql.Append("  b.NYUKIN_ITEM")
            sql.Append(" FROM ")
            sql.Append("   T_SEIKYU a")
            sql.Append("  ,T_SEIKYUM b")
            ' The inner join keeps only billing lines with a matching payment row on both
            ' SEIKYU_ID and SEQ_NO.
            sql.Append("  INNER JOIN T_NYUKINM c ON b.SEIKYU_ID = c.SEIKYU_ID AND b.SEQ_NO = c.SEQ_NO ")
            sql.Append("WHERE a.KEIYAKU_ID = @KEIYAKU_ID ")
            sql.Append("  AND a.SEIKYU_ID = b.SEIKYU_ID ")
            sql.Append("  AND a.SAKUSEI_MOTO_FUNC = " & 1)
            sql.Append("  AND a.SEIKYU_MONTH >= @SEIKYU_MONTH ")

            'パラメータ設定
            Dim prmDt As DataTable = CreateParamDataTable()
            Call AddParamDataTable(prmDt, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            Call AddParamDataTable(prmDt, "@SEIKYU_MONTH", SqlDbType.Date, Format(txtCancel_date.Value, "yyyy/MM/01"))

            '取得
            Dim dt As DataTable = GetDataTable(sql.ToString, prmDt)

            log.Info(mdlCommandTextWithParameters)

            '入金データ(T_NYUKINM)が存在する場合
            If dt.Rows.Count > 0 Then
                Return 3
            End If
            Return 0

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace.ToString)
            Return 9
        End Try

    End Function

    ''' <summary>
    ''' 請求作成
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="_CreateDate"></param>
    ''' <param name="_strTimeout"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function makeSeikyu(ByVal command As SqlClient.SqlCommand,
                                ByVal _CreateDate As Date,
                                ByVal _strTimeout As String) As Boolean
        ' Builds one billing header for the cancellation month from the rows of both cancellation
        ' grids that have an item in their item column, with one detail per such row. The header
        ' total is the sum of those rows' amounts plus tax.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim f As Boolean = True '関数値

        '請求Ｍパラメータ
        Dim no_seq As Integer = 1                                   'SEQ
        Dim _SeikyuGaku As Decimal = 0D               '請求額
        Dim _OwnId As Decimal = 0D                    '所有者ID
        Dim dtSeikyum As DataTable                                  '請求明細用DataTable
        Dim dtSeikyu As DataTable                                   '請求用DataTable
        Dim sb As New StringBuilder

        Try
            Dim _NxtMonth As Date

            _NxtMonth = DateTime.Parse(Format(Me.txtCancel_date.Value, "yyyy/MM/01")).AddMonths(1)
            ' A single new billing id is taken from getSeq and shared by every detail and the
            ' header, so they stay linked.
            Dim _seqSeikyu = Common.getSeq(command)            '請求SEQ取得
            '***********************
            '解約月の請求
            '***********************
            '請求(解約月)m
            For i As Integer = 0 To Me.dgvKaiyakutsuki.Rows.Count - 1
                ' Rows with an empty item cell add no detail and add nothing to the total.
                If Not String.IsNullOrWhiteSpace(dgvKaiyakutsuki.Rows(i).Cells("colNyukin_Kaiyaku").Value) Then
                    dtSeikyum = setSeikyum_grid(_seqSeikyu, no_seq, dgvKaiyakutsuki.Rows(i), _CreateDate, _strTimeout)
                    If f = True Then
                        f = com.insSeikyum(command, dtSeikyum)      '請求明細
                    End If
                    ' Detail numbers run on across both grids. Two filled rows in the first grid
                    ' and one in the second become details 1, 2 and 3.
                    no_seq = no_seq + 1
                    ' The counter and total keep growing even after an insert has failed, but once
                    ' f is False no further details or header are inserted.
                    _SeikyuGaku = _SeikyuGaku + com.FncConvZeno(Me.dgvKaiyakutsuki.Rows(i).Cells("colSeikyugaku_Kaiyaku").Value) + com.FncConvZeno(Me.dgvKaiyakutsuki.Rows(i).Cells("colZeigaku_Kaiyaku").Value)
                End If
            Next

            '請求(解約日)m
            For i As Integer = 0 To Me.dgvKaiyakuhi.Rows.Count - 1
                If Not String.IsNullOrWhiteSpace(dgvKaiyakuhi.Rows(i).Cells("colNyukin_Kaiyakuhi").Value) Then
                    dtSeikyum = setSeikyum_grid(_seqSeikyu, no_seq, Me.dgvKaiyakuhi.Rows(i), _CreateDate, _strTimeout)
                    If f = True Then
                        f = com.insSeikyum(command, dtSeikyum)      '請求明細
                    End If
                    no_seq = no_seq + 1
                    _SeikyuGaku = _SeikyuGaku + com.FncConvZeno(Me.dgvKaiyakuhi.Rows(i).Cells("colSeikyugaku_Kaiyakuhi").Value) + com.FncConvZeno(Me.dgvKaiyakuhi.Rows(i).Cells("colZeigaku_Kaiyakuhi").Value)
                End If
            Next

            ' The owner is looked up as of the 1st of the cancellation month, the same date used
            ' as the billing month.
            _OwnId = getOwnid(command, CDate(Format(Me.txtCancel_date.Value, "yyyy/MM/01")))   '所有者ID取得

            ' Status stays 0 unless some cancellation-month row is now billed for less than its
            ' hidden original amount. For example, 8000 + 800 = 8800 against 10000 + 1000 = 11000
            ' gives 2. Only dgvKaiyakutsuki is compared.
            Dim _StatusTsuki As Integer = 0
            '解約月
            For i As Integer = 0 To Me.dgvKaiyakutsuki.RowCount - 1
                If ((com.FncConvZeno(Me.dgvKaiyakutsuki.Rows(i).Cells("colSeikyugaku_Kaiyaku").Value) + com.FncConvZeno(Me.dgvKaiyakutsuki.Rows(i).Cells("colZeigaku_Kaiyaku").Value)) < (com.FncConvZeno(Me.dgvKaiyakutsuki.Rows(i).Cells("hidSeikyugaku_Kaiyaku").Value) + com.FncConvZeno(Me.dgvKaiyakutsuki.Rows(i).Cells("hidZeigaku_Kaiyaku").Value))) Then
                    _StatusTsuki = 2
                    Exit For
                End If
            Next

            '請求
            If f = True Then
                ' The header uses the already-incremented sequence from the text box, the total
                ' from both grids, and the status from the comparison above.
                dtSeikyu = setSeikyuPara(_seqSeikyu, txtKeiyaku_id.Text, txtKy_seq.Text, CDate(Format(Me.txtCancel_date.Value, "yyyy/MM/01")), _OwnId, _SeikyuGaku, 1, _StatusTsuki, _CreateDate, _strTimeout)
                f = com.insSeikyu(command, dtSeikyu)

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try
        ' If getOwnid throws, the Catch above catches it and returns False, which makes InsertSQL
        ' roll back.
        Return f

    End Function

    ''' <summary>
    ''' 所有者データから所有者IDを取得(日付指定)
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="_date"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getOwnid(ByVal command As SqlClient.SqlCommand, ByVal _date As Date) As Decimal
        ' Returns the owner of the building and room whose ownership covers _date. Returns -1 when
        ' none matches, and rethrows any exception after showing and logging it.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim sql As New StringBuilder

            'クエリ作成
            sql.Append("SELECT OWNER_ID ")
            sql.Append("  FROM T_ROOM ")
            sql.Append(" WHERE BUKKEN_ID       = @BUKKEN_ID ")
            sql.Append("   AND ROOM_ID         = @ROOM_ID")
            ' Ownership covers the date when it started on or before the date and either ends on
            ' or after it or has no end. Both parameters carry the same date.
            sql.Append("   AND ((OWN_START_DATE <= @OWN_START_DATE AND OWN_END_DATE >=@OWN_END_DATE ) OR (OWN_START_DATE <= @OWN_START_DATE AND OWN_END_DATE IS NULL)) ")
            sql.Append("   AND DFG = " & 0)

            'SQLパラメータ設定
            Dim prmDt As DataTable = CreateParamDataTable()
            Call AddParamDataTable(prmDt, "@BUKKEN_ID", SqlDbType.Int, txtBukken_id.Text)
            Call AddParamDataTable(prmDt, "@ROOM_ID", SqlDbType.Int, txtRoom_id.Text)
            Call AddParamDataTable(prmDt, "@OWN_START_DATE", SqlDbType.DateTime, _date)
            Call AddParamDataTable(prmDt, "@OWN_END_DATE", SqlDbType.DateTime, _date)

            Dim dt As DataTable = GetDataTable(command, sql.ToString, prmDt)

            log.Info(mdlCommandTextWithParameters)

            ' If several ownership rows match, the first row returned is used; the query has no
            ' ORDER BY.
            If (dt.Rows.Count >= 1) Then
                Return CDec(dt.Rows(0)("OWNER_ID"))
            End If
            Return -1
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            ' Throw rethrows the exception so the caller's own Catch handles the failure.
            Throw
        End Try
    End Function

#End Region

#End Region

End Class
