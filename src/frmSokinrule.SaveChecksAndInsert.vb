' Validates the remittance-rule form before saving, then writes it to the database in one
' transaction. SaveDataCheck gates the save. In new or edit mode it requires unsaved changes,
' checks the full-amount flag against each rule grid's arrears flag, then runs chkSokinRitsu on
' the three rule grids and chkKoujou on the three deduction grids, stopping at the first failure.
' Edit mode adds period and target-month checks. Every failing check shows a message, switches to
' the tab holding the offending control, focuses it and returns False. InsertSQL takes one number
' from getSeq and one timestamp, and uses both for the header insert and the six grid inserts,
' committing only if every insert succeeds.
Imports log4net

Partial Public Class frmSokinrule
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when the form may be saved. Modes other than 1 and 2 skip every check and
    ''' return True. Mode 2 runs both the shared block and its own extra block below.
    ''' </summary>
    Private Function SaveDataCheck() As Boolean
        Dim comMsg As New CommonMsg

        dtpKaishiDate.Focus()
        'データローカル変数宣言

        '新規、編集モードのみ実施
        If intMode = 1 Or intMode = 2 Then

            ' With no recorded change there is nothing to save, so the warning uses the default
            ' form caption and the save stops here.
            If _flgDirty = False Then
                comMsg.DispMsg("W0101", _strDefaultFormText)
                Return False

            End If

            ' When full-amount deposit is on, no rule row may combine a chosen deposit option with
            ' the arrears-guarantee tick. The same test is repeated for each of the three rule
            ' grids in turn.
            If chkMangaku.Checked = True Then

                '送金ルールと控除税区分の整合性チェック（管理方式、滞納じゃないのに満額なのはNG）
                For i As Integer = 0 To dgvMaitsuki.Rows.Count - 1
                    ' A blank or null combo value passes. CBool of a Nothing cell value is False,
                    ' so rows whose checkbox was never touched also pass. Only the first offending
                    ' row of the first offending grid is reported.
                    If String.IsNullOrWhiteSpace(dgvMaitsuki.Rows(i).Cells("cmbMaitsuki_Nyukin").Value) = False _
                        AndAlso CBool(dgvMaitsuki.Rows(i).Cells("chkMaitsuki_Taino").Value) = True Then
                        comMsg.DispMsg("E0104", Me.Text, "満額入金がON", "滞納保障")

                        tabSokin1.SelectedTab = tabRule
                        dgvMaitsuki.Focus()
                        Return False
                    End If
                Next

                For i As Integer = 0 To dgvKeiyaku.Rows.Count - 1
                    If String.IsNullOrWhiteSpace(dgvKeiyaku.Rows(i).Cells("cmbKeiyaku_Nyukin").Value) = False _
                        AndAlso CBool(dgvKeiyaku.Rows(i).Cells("chkKeiyaku_Taino").Value) = True Then
                        comMsg.DispMsg("E0104", Me.Text, "満額入金がON", "滞納保障")

                        tabSokin1.SelectedTab = tabRule
                        dgvKeiyaku.Focus()
                        Return False
                    End If
                Next

                For i As Integer = 0 To dgvKoshin.Rows.Count - 1
                    If String.IsNullOrWhiteSpace(dgvKoshin.Rows(i).Cells("cmbKoshin_Nyukin").Value) = False _
                        AndAlso CBool(dgvKoshin.Rows(i).Cells("chkKoshin_Taino").Value) = True Then
                        comMsg.DispMsg("E0104", Me.Text, "満額入金がON", "滞納保障")

                        tabSokin1.SelectedTab = tabRule
                        dgvKoshin.Focus()
                        Return False
                    End If
                Next

            End If
            'リストチェック用ローカル変数宣言

            Dim flgListChk As Boolean

            '送金率チェック
            flgListChk = chkSokinRitsu(dgvMaitsuki)
            ' Each grid is checked only if the previous one passed, so at most one error message
            ' is shown per save attempt.
            If flgListChk = True Then
                flgListChk = chkSokinRitsu(dgvKeiyaku)
            End If

            If flgListChk = True Then
                flgListChk = chkSokinRitsu(dgvKoshin)
            End If

            If flgListChk = False Then
                Return False
            End If


            '送金ルール内控除リストチェック
            flgListChk = chkKoujou(dgvMaitsuki_koujo)
            If flgListChk = True Then
                flgListChk = chkKoujou(dgvKeiyaku_koujo)
            End If

            If flgListChk = True Then
                flgListChk = chkKoujou(dgvKoshin_koujo)
            End If

            If flgListChk = False Then
                Return False
            End If

        End If

        ' These edit-only checks run after the shared checks above have passed.
        If intMode = 2 Then
            '開始年月と終了年月入力チェック
            If String.IsNullOrWhiteSpace(dtpShuryoDate.Text) = False AndAlso Format(dtpKaishiDate.Value, "yyyy/MM/01") > Format(dtpShuryoDate.Value, "yyyy/MM/01") Then
                ' Both dates are formatted as zero-padded yyyy/MM/01 strings, so the string
                ' comparison orders by year, then month, and ignores the day. For example, start
                ' 2024/03/15 against end 2024/03/02 gives equal strings and passes, while a start
                ' in 2024/04 against an end in 2024/03 fails. A blank end-date text skips the
                ' check.
                comMsg.DispMsg("E0004", Me.Text, "業務期間From", "業務期間To")

                tabSokin1.SelectedTab = tabRule
                dtpShuryoDate.Focus()
                Return False
            End If

            '送金と入金対象月が2ヶ月以上離れている場合はNG
            If IsNothing(_strBeforecmbNyukintsuki) = False _
                AndAlso IsNothing(cmbNyukintsuki.SelectedValue) = False _
                AndAlso String.IsNullOrWhiteSpace(cmbNyukintsuki.SelectedValue.ToString) = False Then
                ' The stored earlier value and the current selection must parse as integers and
                ' may differ by at most one. Earlier 1 with current 2 passes; earlier 1 with
                ' current 3 gives 2 > 1 and fails. A null earlier value or an empty selection
                ' skips the check.
                If Math.Abs(Integer.Parse(_strBeforecmbNyukintsuki) - Integer.Parse(cmbNyukintsuki.SelectedValue)) > 1 Then
                    comMsg.DispMsg("E0102", "送金予定日", "入金対象月")
                    tabSokin1.SelectedTab = tabKihon
                    cmbNyukintsuki.Focus()
                    Return False
                End If

            End If

            If IsNothing(_strBeforecmbSokintsuki) = False _
                AndAlso IsNothing(cmbSokintsuki.SelectedValue) = False _
                AndAlso String.IsNullOrWhiteSpace(cmbSokintsuki.SelectedValue.ToString) = False Then
                ' Same one-step limit, applied to the remittance target month.
                If Math.Abs(Integer.Parse(_strBeforecmbSokintsuki) - Integer.Parse(cmbSokintsuki.SelectedValue)) > 1 Then
                    comMsg.DispMsg("E0102", "送金予定日", "送金対象月")
                    tabSokin1.SelectedTab = tabKihon
                    cmbSokintsuki.Focus()
                    Return False
                End If

            End If

        End If

        Return True

    End Function

    ''' <summary>
    ''' 送金率チェック
    ''' </summary>
    ''' <param name="_tarGrid"></param>
    ''' <returns></returns>
    Private Function chkSokinRitsu(_tarGrid As DataGridView) As Boolean
        Dim strItemNames As New List(Of String) 'エラーのある項目名を入れる配列

        ' The loop stops at Rows.Count - 2, so the grid's last row is never checked. With zero or
        ' one row the body does not run and True is returned.
        Dim rowCount As Integer = _tarGrid.Rows.Count - 2

        Dim intErrRowCnt As Integer
        Dim num As Decimal

        '行単位でチェック
        For rowIndex As Integer = 0 To rowCount

            intErrRowCnt = 0
            strItemNames.Clear()
            ' Counts blank cells among the first three columns after FncConvEmpty conversion, and
            ' records their header texts in column order.
            For colIndex As Integer = 0 To 2
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(_tarGrid.Rows(rowIndex).Cells(colIndex).Value)) Then '空の項目があれば
                    intErrRowCnt += 1
                    strItemNames.Add(_tarGrid.Columns(colIndex).HeaderText) 'エラー項目名を配列に格納
                End If
            Next

            '項目なしor全部ある場合はok
            If intErrRowCnt = 1 Or intErrRowCnt = 2 Then '行の中に空の項目が一つでもあればエラー
                ' One or two blanks mean a partly filled row, reported by the header of its first
                ' blank column. Three blanks mean an empty row, which is skipped. Zero blanks go
                ' on to the numeric checks.
                comMsg.DispMsg("E0002", Me.Text, strItemNames(0))

                tabSokin1.SelectedTab = tabRule
                _tarGrid.Focus()
                _tarGrid.Rows(rowIndex).Selected = True
                Return False

            ElseIf intErrRowCnt = 0 Then
                ' Columns 1 and 2 must both parse as Decimal. This runs before the range tests, so
                ' the Decimal.Parse calls below only see numeric text.
                If Not Decimal.TryParse(_tarGrid.Rows(rowIndex).Cells(1).Value, num) Then
                    comMsg.DispMsg("E0006", Me.Text, _tarGrid.Columns(1).HeaderText)

                    tabSokin1.SelectedTab = tabRule
                    _tarGrid.Focus()
                    _tarGrid.Rows(rowIndex).Selected = True
                    Return False

                End If

                If Not Decimal.TryParse(_tarGrid.Rows(rowIndex).Cells(2).Value, num) Then
                    comMsg.DispMsg("E0006", Me.Text, _tarGrid.Columns(2).HeaderText)

                    tabSokin1.SelectedTab = tabRule
                    _tarGrid.Focus()
                    _tarGrid.Rows(rowIndex).Selected = True
                    Return False

                End If

                '件数と金額
                If Decimal.Parse(_tarGrid.Rows(rowIndex).Cells(1).Value) < 0 _
                            Or Decimal.Parse(_tarGrid.Rows(rowIndex).Cells(1).Value) > 100 Then

                    ' Both value columns must lie between 0 and 100 inclusive, and the message
                    ' names the bound that was broken: 120 gives the 100以下 text, -5 the 0以上 text.
                    ' Every failure also selects the row so the user can see it.
                    comMsg.DispMsg("E0007", Me.Text, _tarGrid.Columns(1).HeaderText, IIf(_tarGrid.Rows(rowIndex).Cells(1).Value < 0, "0以上", "100以下"))
                    tabSokin1.SelectedTab = tabRule
                    _tarGrid.Focus()
                    _tarGrid.Rows(rowIndex).Selected = True
                    Return False

                End If

                If Decimal.Parse(_tarGrid.Rows(rowIndex).Cells(2).Value) < 0 _
                    Or Decimal.Parse(_tarGrid.Rows(rowIndex).Cells(2).Value) > 100 Then

                    comMsg.DispMsg("E0007", Me.Text, _tarGrid.Columns(2).HeaderText, IIf(_tarGrid.Rows(rowIndex).Cells(2).Value < 0, "0以上", "100以下"))
                    tabSokin1.SelectedTab = tabRule
                    _tarGrid.Focus()
                    _tarGrid.Rows(rowIndex).Selected = True
                    Return False

                End If

            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' 送金ルール内控除リストチェック
    ''' </summary>
    ''' <returns></returns>
    Private Function chkKoujou(_tarGrid As DataGridView) As Boolean
        ' Unlike chkSokinRitsu, this loop covers every row including the last. Rows whose first
        ' cell is blank are skipped entirely.
        Dim rowCount As Integer = _tarGrid.Rows.Count - 1

        Dim work As Decimal
        Dim strZeiRitsu As String

        '行単位でチェック
        For rowIndex As Integer = 0 To rowCount
            If Not String.IsNullOrWhiteSpace(_tarGrid.Rows(rowIndex).Cells(0).Value) Then

                ' For a filled row the deduction amount and then the tax category are required, in
                ' that order.
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(_tarGrid.Rows(rowIndex).Cells(1).Value)) Then
                    comMsg.DispMsg("E0002", Me.Text, "控除額")
                    tabSokin1.SelectedTab = tabRule
                    _tarGrid.Focus()
                    Return False

                End If

                If String.IsNullOrWhiteSpace(_tarGrid.Rows(rowIndex).Cells(2).Value) Then
                    comMsg.DispMsg("E0002", Me.Text, "税区分")
                    tabSokin1.SelectedTab = tabRule
                    _tarGrid.Focus()
                    Return False

                End If
                '外税・非課税
                If _tarGrid.Rows(rowIndex).Cells(2).Value.Equals(2) Or _tarGrid.Rows(rowIndex).Cells(2).Value.Equals(3) Then
                    ' Categories 2 and 3 are compared against the raw cell value here, and both
                    ' require a tax amount in column 4.
                    If String.IsNullOrWhiteSpace(com.FncConvEmpty(_tarGrid.Rows(rowIndex).Cells(4).Value)) Then
                        comMsg.DispMsg("E0002", Me.Text, "税額")
                        tabSokin1.SelectedTab = tabRule
                        _tarGrid.Focus()
                        Return False
                    End If
                End If

                '税率
                If IsNothing(_tarGrid.Rows(rowIndex).Cells(3).Value) Then
                    ' A null rate cell becomes an empty string, so the blank test below treats it
                    ' as missing.
                    strZeiRitsu = String.Empty

                Else

                    strZeiRitsu = _tarGrid.Rows(rowIndex).Cells(3).Value.ToString

                End If

                '入力されていたら一旦換算したものでチェックする
                work = com.FncConvZeno(_tarGrid.Rows(rowIndex).Cells(2).Value)
                ' The category is converted with FncConvZeno before each of the following tests.
                ' Category 2 also requires a tax rate, and the rate is checked before the amount.
                If work.Equals(2) Then
                    '外税
                    If String.IsNullOrWhiteSpace(strZeiRitsu) = True Then
                        comMsg.DispMsg("E0002", _strDefaultFormText, "税率")
                        tabSokin1.SelectedTab = tabRule
                        _tarGrid.Focus()
                        _tarGrid.Rows(rowIndex).Selected = True
                        Return False
                    End If

                    If String.IsNullOrWhiteSpace(com.FncConvEmpty(_tarGrid.Rows(rowIndex).Cells(4).Value).ToString) Then
                        comMsg.DispMsg("E0002", _strDefaultFormText, "税額")
                        tabSokin1.SelectedTab = tabRule
                        _tarGrid.Focus()
                        _tarGrid.Rows(rowIndex).Selected = True
                        Return False
                    End If
                End If

                work = com.FncConvZeno(_tarGrid.Rows(rowIndex).Cells(2).Value)
                If work.Equals(3) Then
                    '非課税の時
                    If String.IsNullOrWhiteSpace(com.FncConvEmpty(_tarGrid.Rows(rowIndex).Cells(4).Value)) Then
                        comMsg.DispMsg("E0002", _strDefaultFormText, "税額")
                        tabSokin1.SelectedTab = tabRule
                        _tarGrid.Focus()
                        _tarGrid.Rows(rowIndex).Selected = True
                        Return False
                    End If
                End If

                '外税税額のダブルチェック
                work = com.FncConvZeno(_tarGrid.Rows(rowIndex).Cells(2).Value)
                ' For categories 2 and 3 the tax must be smaller than the deduction. Deduction 0
                ' with tax 0 skips the rest of the row, and deduction 1000 with tax 90 passes. Tax
                ' 1000 on a deduction of 1000, or tax 5 on a deduction of 0, fails with E0130.
                If work.Equals(2) OrElse work.Equals(3) Then
                    '控除額=0円の時は税額入力を個別チェック
                    work = com.FncConvZeno(_tarGrid.Rows(rowIndex).Cells(1).Value)
                    If work.Equals(0) Then
                        work = com.FncConvZeno(_tarGrid.Rows(rowIndex).Cells(4).Value)
                        If work.Equals(0) Then
                            ' Moves on to the next row, skipping the comparison for this one.
                            Continue For
                        End If
                    End If
                    '賦課額入力時
                    work = com.FncConvZeno(_tarGrid.Rows(rowIndex).Cells(4).Value)
                    '税額が控除額以上ならエラー
                    If work.CompareTo(Decimal.Parse(_tarGrid.Rows(rowIndex).Cells(1).Value)) >= 0 Then
                        comMsg.DispMsg("E0130", _strDefaultFormText)

                        tabSokin1.SelectedTab = tabRule
                        _tarGrid.Focus()
                        _tarGrid.Rows(rowIndex).Selected = True
                        Return False
                    End If
                End If
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' データSQL
    ''' </summary>
    ''' <returns></returns>
    Private Function InsertSQL() As Integer
        ' Returns 0 after a commit and 9 on any failure. Failures include no connection, no
        ' sequence number, a failed insert (rolled back), or an exception, which is shown and
        ' logged with its stack trace.
        Dim comMsg As New CommonMsg

        'ログ出力開始(log4net)
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        'ローカル変数宣言

        Dim strTimeOut As String

        '日付取得
        Dim dtmNow As DateTime
        ' Read once, so every row written in this call carries the same timestamp.
        dtmNow = com.GetDateTime

        'コミット用フラグ
        Dim commitFlg As Boolean = True

        ' ConnectionClose runs in Finally, so the connection is closed on every return path,
        ' including the early Return 9 cases.
        Try
            '接続、トランザクションの開始
            If ConnectionSet(Nothing) = False Then
                Return 9
            End If

            ''システムパラメータからSQLタイムアウト値取得
            strTimeOut = GetDBCommandTimeOutSet()

            Using command As New SqlClient.SqlCommand
                'トランザクション開始
                Dim transaction As SqlClient.SqlTransaction

                'BeginTransaction()を実行することによりコマンドにトランザクションが開始されます
                transaction = Con.BeginTransaction()
                ' The command is bound to the shared connection and the transaction, so getSeq and
                ' all inserts run inside one transaction.
                command.Connection = Con
                'トランザクションセット
                command.Transaction = transaction

                ''採番用シーケンスの取得
                Dim seq = -1D
                ' One number from getSeq keys the header and every detail row of this save.
                seq = getSeq(command)

                If seq = -1 Then
                    MessageBox.Show("採番取得エラー")
                    '処理を抜ける
                    log.Error("採番取得エラー")
                    Return 9
                End If

                ''各履歴テーブルの作成

                commitFlg = insSkRule(command, seq, dtmNow, strTimeOut)
                ' Inserts run in a fixed order: the header, then the three rule grids, then the
                ' three deduction grids with kinds 1, 2 and 3. After the first False the remaining
                ' inserts are skipped.
                If commitFlg = True Then
                    commitFlg = insSkRule_Soukin(command, seq, dtmNow, strTimeOut, dgvMaitsuki)

                End If
                If commitFlg = True Then
                    commitFlg = insSkRule_Soukin(command, seq, dtmNow, strTimeOut, dgvKeiyaku)

                End If
                If commitFlg = True Then
                    commitFlg = insSkRule_Soukin(command, seq, dtmNow, strTimeOut, dgvKoshin)

                End If
                If commitFlg = True Then
                    commitFlg = insSkRule_Koujo(command, seq, dtmNow, strTimeOut, dgvMaitsuki_koujo, 1)

                End If
                If commitFlg = True Then
                    commitFlg = insSkRule_Koujo(command, seq, dtmNow, strTimeOut, dgvKeiyaku_koujo, 2)

                End If
                If commitFlg = True Then
                    commitFlg = insSkRule_Koujo(command, seq, dtmNow, strTimeOut, dgvKoshin_koujo, 3)

                End If

                ' Only a full run commits. Any failed step rolls back every row written so far in
                ' this call.
                If commitFlg = True Then
                    transaction.Commit()
                    Return 0

                Else
                    transaction.Rollback()
                    Return 9
                End If

            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return 9

        Finally
            '切断
            ConnectionClose()

        End Try

    End Function


    ''' <summary>
    ''' Reads the next value of the SQL Server sequence seq_SKRULE through the caller's command. It
    ''' returns -1 when the query does not yield exactly one row or throws. SQL Server sequence
    ''' values are not handed back by a rollback, so a failed save leaves a gap in the numbering.
    ''' </summary>
    Private Function getSeq(command As SqlClient.SqlCommand) As Decimal
        Dim strSql As New Text.StringBuilder

        Dim dtbGetSeq As DataTable

        Dim decRet As Decimal = -1D

        Try
            ' The query takes no parameters, so an empty parameter table is passed to
            ' GetDataTable.
            Dim prmList As DataTable = CreateParamDataTable()

            With strSql
                .Append("SELECT NEXT VALUE FOR seq_SKRULE AS SEQ")
            End With

            dtbGetSeq = GetDataTable(command, strSql.ToString, prmList)

            If dtbGetSeq.Rows.Count <> 1 Then
                Return decRet
            End If

            Return Decimal.Parse(dtbGetSeq.Rows(0)("SEQ"))

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            'ログ出力開始(log4net)
            Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)

            Return decRet

        Finally
            dtbGetSeq = Nothing

        End Try

    End Function

End Class
