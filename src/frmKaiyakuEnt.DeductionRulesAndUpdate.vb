' Saves the cancellation entry form to SQL Server inside one transaction. UpdateSQL opens the
' connection and binds a single SqlCommand to a new transaction. It locks and version-checks the
' cancellation row through lockKaiyaku, then runs a delete-then-insert pair for each section whose
' dirty flag is set, followed by billing and surplus writes. Each step's result goes into _blnRet,
' and the first failure skips every later step and rolls the whole save back. Every statement gets
' its parameters from CreateParamDataTable/AddParamDataTable, runs through ExecSqlCommand, and
' mdlCommandTextWithParameters is logged afterwards.
Imports System.Data.SqlClient
Imports System.Text
Imports log4net

Partial Public Class frmKaiyakuEnt
    Inherits System.Windows.Forms.Form

    '***************************************************************
    '*　変数定義
    '***************************************************************

    '共通クラス

    Private Function insKaiyaku_Sokin_Koujo_Rule(command As SqlClient.SqlCommand, _CreateDate As DateTime, _strTimeout As String, ByVal _tarDgv As DataGridView, _intSettei As Integer) As Boolean

        ' The logger is named after the running method, so log lines from each helper can be told
        ' apart by that name.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Any exception is logged and turned into False, so UpdateSQL rolls back instead of
        ' receiving the exception.
        Try
            ' The SQL text is built once and reused for every grid row; only the parameter table
            ' changes from row to row.
            Dim strsql As New StringBuilder
            Dim parameter As DataTable

            strsql.Append("INSERT INTO T_KEIYAKU_SOKIN_KOUJO_RULE ")
            strsql.Append("(KEIYAKU_ID")
            strsql.Append(",KY_SEQ")
            strsql.Append(",GYOMU_KIKAN_FROM")
            strsql.Append(",SETTEI_KBN")
            strsql.Append(",KOUJO_ITEM")
            strsql.Append(",KOUJO_GAKU")
            strsql.Append(",TAX_KBN")
            strsql.Append(",TAX_RATE")
            strsql.Append(",TAX_GAKU")
            strsql.Append(",DFG")
            strsql.Append(",CREATEID")
            strsql.Append(",CREATEDATE")
            strsql.Append(",UPDATEID")
            strsql.Append(",UPDATETIME")
            strsql.Append(" ) VALUES ")
            strsql.Append("(@KEIYAKU_ID")
            strsql.Append(",@KY_SEQ")
            strsql.Append(",@GYOMU_KIKAN_FROM")
            strsql.Append(",@SETTEI_KBN")
            strsql.Append(",@KOUJO_ITEM")
            strsql.Append(",@KOUJO_GAKU")
            strsql.Append(",@TAX_KBN")
            strsql.Append(",@TAX_RATE")
            strsql.Append(",@TAX_GAKU")
            strsql.Append(",@DFG")
            strsql.Append(",@CREATEID")
            strsql.Append(",@CREATEDATE")
            strsql.Append(",@UPDATEID")
            strsql.Append(",@UPDATETIME")
            strsql.Append(" ) ")

            ' Rows whose first cell is Nothing, empty or whitespace are skipped, which also drops
            ' a blank input row at the end of the grid.
            For I As Integer = 0 To _tarDgv.Rows.Count - 1
                If Not String.IsNullOrWhiteSpace(_tarDgv.Rows(I).Cells(0).Value) Then
                    ' A fresh parameter table is made per row so that values from the previous row
                    ' cannot carry over into this insert.
                    parameter = CreateParamDataTable()
                    AddParamDataTable(parameter, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
                    AddParamDataTable(parameter, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)
                    ' The format string fixes the day to 01, so a period start picked on the 17th
                    ' of a month is stored as the 1st of that same month.
                    AddParamDataTable(parameter, "@GYOMU_KIKAN_FROM", SqlDbType.DateTime, Format(txtGyomu_kikan_from.Value, "yyyy/MM/01"))
                    ' UpdateSQL passes 41 with dgvKaiyakutsuki_koujo and 42 with
                    ' dgvKaiyakuhi_koujo, so both grids share this table and are kept apart by
                    ' this column.
                    AddParamDataTable(parameter, "@SETTEI_KBN", SqlDbType.SmallInt, _intSettei)
                    AddParamDataTable(parameter, "@KOUJO_ITEM", SqlDbType.SmallInt, _tarDgv.Rows(I).Cells(0).Value)
                    ' A cell holding Nothing is sent as an empty string. IIf evaluates both
                    ' branches, but neither branch can throw here.
                    AddParamDataTable(parameter, "@KOUJO_GAKU", SqlDbType.Decimal, IIf(IsNothing(_tarDgv.Rows(I).Cells(1).Value), "", _tarDgv.Rows(I).Cells(1).Value))
                    ' Nothing is tested before ToString is called, because ToString on Nothing
                    ' would throw. Whitespace-only text is then mapped to an empty string as well.
                    If IsNothing(_tarDgv.Rows(I).Cells(2).Value) Then
                        AddParamDataTable(parameter, "@TAX_KBN", SqlDbType.SmallInt, "")
                    Else
                        AddParamDataTable(parameter, "@TAX_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(_tarDgv.Rows(I).Cells(2).Value.ToString), "", _tarDgv.Rows(I).Cells(2).Value))
                    End If
                    If IsNothing(_tarDgv.Rows(I).Cells(3).Value) Then
                        AddParamDataTable(parameter, "@TAX_RATE", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(parameter, "@TAX_RATE", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(_tarDgv.Rows(I).Cells(3).Value.ToString), "", _tarDgv.Rows(I).Cells(3).Value))
                    End If
                    If IsNothing(_tarDgv.Rows(I).Cells(4).Value) Then
                        AddParamDataTable(parameter, "@TAX_GAKU", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(parameter, "@TAX_GAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(_tarDgv.Rows(I).Cells(4).Value.ToString), "", _tarDgv.Rows(I).Cells(4).Value))
                    End If
                    ' Newly inserted rows are always written with DFG 0.
                    AddParamDataTable(parameter, "@DFG", SqlDbType.SmallInt, 0)
                    ' The create and update stamps use the same user and the same _CreateDate,
                    ' taken once in UpdateSQL, so every row of one save carries an identical
                    ' timestamp.
                    AddParamDataTable(parameter, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(parameter, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
                    AddParamDataTable(parameter, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(parameter, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)

                    ' On failure the method returns at once and logs the failing statement. Rows
                    ' already inserted stay in the open transaction until UpdateSQL rolls back.
                    If Not ExecSqlCommand(command, strsql.ToString(), parameter, _strTimeout) Then
                        log.Info(mdlCommandTextWithParameters)
                        Return False
                    End If
                    log.Info(mdlCommandTextWithParameters)
                End If
            Next

        Catch ex As Exception
            ' Only the stack trace is logged here, not the exception message.
            log.Error(ex.StackTrace)
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Removes every rule row for the form's contract, sequence, period start and setting category.
    ''' UpdateSQL calls it before insKaiyaku_Sokin_Koujo_Rule with the same category, so a save
    ''' replaces that grid's rows instead of appending to them.
    ''' </summary>
    Private Function delKaiyaku_Sokin_Koujo_Rule(command As SqlClient.SqlCommand, _CreateDate As DateTime, _strTimeout As String, _intSettei As Integer) As Boolean

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            Dim strsql As New StringBuilder

            strsql.Append("DELETE FROM T_KEIYAKU_SOKIN_KOUJO_RULE ")
            strsql.Append(" WHERE KEIYAKU_ID = @KEIYAKU_ID ")
            strsql.Append("   AND KY_SEQ = @KY_SEQ ")
            strsql.Append("   AND GYOMU_KIKAN_FROM = @GYOMU_KIKAN_FROM ")
            strsql.Append("   AND SETTEI_KBN = @SETTEI_KBN ")

            Dim parameter As DataTable = CreateParamDataTable()
            AddParamDataTable(parameter, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(parameter, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)
            AddParamDataTable(parameter, "@GYOMU_KIKAN_FROM", SqlDbType.DateTime, txtGyomu_kikan_from.Value)
            AddParamDataTable(parameter, "@SETTEI_KBN", SqlDbType.SmallInt, _intSettei)

            ' A single statement may remove any number of rows, including none. Zero matching rows
            ' is not treated as an error by this method.
            If Not ExecSqlCommand(command, strsql.ToString(), parameter, _strTimeout) Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Writes one T_SURPLUS row for each deposit grid row that has a value in hidNyukin_Azukari.
    ''' Amount, deposit category and target come from the grid, while property, room, contract and
    ''' sequence come from the form's text boxes.
    ''' </summary>
    Private Function insSurplus(command As SqlClient.SqlCommand, _CreateDate As DateTime, _strTimeout As String) As Boolean

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            Dim strsql As New StringBuilder
            Dim parameter As DataTable

            strsql.Append("INSERT INTO T_SURPLUS ")
            strsql.Append("(SURPLUS_ID")
            strsql.Append(",SURPLUS_DATE")
            strsql.Append(",NYUKIN_ITEM")
            strsql.Append(",NYUKIN_KBN")
            strsql.Append(",SURPLUS_GAKU")
            strsql.Append(",SURPLUS_TARGET")
            strsql.Append(",SURPLUS_TARGET_ID")
            strsql.Append(",BUKKEN_ID")
            strsql.Append(",ROOM_ID")
            strsql.Append(",KEIYAKU_ID")
            strsql.Append(",KY_SEQ")
            strsql.Append(",SURPLUS_TANTO_ID")
            strsql.Append(",BIKO")
            strsql.Append(",NYUKIN_ID")
            strsql.Append(",CREATEID")
            strsql.Append(",CREATEDATE")
            strsql.Append(",UPDATEID")
            strsql.Append(",UPDATETIME")
            strsql.Append(" ) VALUES ")
            strsql.Append("(@SURPLUS_ID")
            strsql.Append(",@SURPLUS_DATE")
            strsql.Append(",@NYUKIN_ITEM")
            strsql.Append(",@NYUKIN_KBN")
            strsql.Append(",@SURPLUS_GAKU")
            strsql.Append(",@SURPLUS_TARGET")
            strsql.Append(",@SURPLUS_TARGET_ID")
            strsql.Append(",@BUKKEN_ID")
            strsql.Append(",@ROOM_ID")
            strsql.Append(",@KEIYAKU_ID")
            strsql.Append(",@KY_SEQ")
            strsql.Append(",@SURPLUS_TANTO_ID")
            strsql.Append(",@BIKO")
            strsql.Append(",@NYUKIN_ID")
            strsql.Append(",@CREATEID")
            strsql.Append(",@CREATEDATE")
            strsql.Append(",@UPDATEID")
            strsql.Append(",@UPDATETIME")
            strsql.Append(" ) ")

            '預り金情報のセット
            For I As Integer = 0 To dgvAzukari.Rows.Count - 1
                ' The hidden column hidNyukin_Azukari selects the rows to save. Rows where it is
                ' blank are ignored even if other cells are filled.
                If Not String.IsNullOrWhiteSpace(dgvAzukari.Rows(I).Cells("hidNyukin_Azukari").Value) Then
                    parameter = CreateParamDataTable()

                    ' A new id is fetched for each row through the shared command, so the lookup
                    ' runs inside the save transaction. The result passes through CStr and
                    ' Integer.Parse, and a non-numeric result throws and is caught below.
                    AddParamDataTable(parameter, "@SURPLUS_ID", SqlDbType.Int, Integer.Parse(CStr(Common.getSurplusSeq(command))))
                    ' Formatting to yyyy/MM/dd drops any time-of-day from the settlement fix date.
                    AddParamDataTable(parameter, "@SURPLUS_DATE", SqlDbType.DateTime, Format(txtSeisangak_fix_date.Value, "yyyy/MM/dd"))
                    ' The values of NYUKIN_ITEM and SURPLUS_TARGET are fixed constants written for
                    ' every row this method inserts.
                    AddParamDataTable(parameter, "@NYUKIN_ITEM", SqlDbType.SmallInt, 6920)
                    AddParamDataTable(parameter, "@NYUKIN_KBN", SqlDbType.SmallInt, com.FncConvEmpty(dgvAzukari.Rows(I).Cells("hidNyukinkubun_Azukari").Value))
                    AddParamDataTable(parameter, "@SURPLUS_GAKU", SqlDbType.Decimal, com.FncConvEmpty(dgvAzukari.Rows(I).Cells("colHenkingaku_Azukari").Value))
                    AddParamDataTable(parameter, "@SURPLUS_TARGET", SqlDbType.SmallInt, 100)
                    AddParamDataTable(parameter, "@SURPLUS_TARGET_ID", SqlDbType.Int, com.FncConvEmpty(dgvAzukari.Rows(I).Cells("colHenkinsaki_Azukari").Value))
                    AddParamDataTable(parameter, "@BUKKEN_ID", SqlDbType.Int, txtBukken_id.Text)
                    AddParamDataTable(parameter, "@ROOM_ID", SqlDbType.Int, txtRoom_id.Text)
                    AddParamDataTable(parameter, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
                    AddParamDataTable(parameter, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)
                    ' The person in charge is taken from the cancellation receipt field, not from
                    ' the logged-in user recorded in CREATEID.
                    AddParamDataTable(parameter, "@SURPLUS_TANTO_ID", SqlDbType.VarChar, txtCancel_rcpt_tanto_id.Text)
                    AddParamDataTable(parameter, "@BIKO", SqlDbType.NVarChar, "")
                    ' NYUKIN_ID and BIKO are always sent as empty strings from this method.
                    AddParamDataTable(parameter, "@NYUKIN_ID", SqlDbType.Int, "")
                    AddParamDataTable(parameter, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(parameter, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
                    AddParamDataTable(parameter, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(parameter, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)

                    ' A failed row stops the loop; earlier surplus rows remain pending in the
                    ' transaction for UpdateSQL to roll back.
                    If Not ExecSqlCommand(command, strsql.ToString(), parameter, _strTimeout) Then
                        log.Info(mdlCommandTextWithParameters)
                        Return False
                    End If
                    log.Info(mdlCommandTextWithParameters)
                End If
            Next
        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' The filter uses KEIYAKU_ID only, so surplus rows for every sequence of the contract are
    ''' deleted, not just the form's KY_SEQ.
    ''' </summary>
    Private Function delSurplus(command As SqlClient.SqlCommand, _strTimeout As String) As Boolean

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim strsql As New StringBuilder

            strsql.Append("DELETE FROM T_SURPLUS ")
            strsql.Append(" WHERE KEIYAKU_ID = @KEIYAKU_ID ")

            Dim parameter As DataTable = CreateParamDataTable()
            AddParamDataTable(parameter, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)

            If Not ExecSqlCommand(command, strsql.ToString(), parameter, _strTimeout) Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Sets PROC_KBN to 2 on every deposit history row of the contract, with the save's user and
    ''' timestamp. UpdateSQL calls it right after insSurplus, within the same transaction.
    ''' </summary>
    Public Function updDepositHist(command As SqlClient.SqlCommand, _CreateDate As DateTime, _strTimeout As String) As Boolean

        Dim dt As New DataTable
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            Dim strsql As New StringBuilder

            strsql.Append("UPDATE T_DEPOSIT_HIST")
            strsql.Append(" SET")
            strsql.Append("   PROC_KBN   = @PROC_KBN")
            strsql.Append("  ,UPDATEID   = @UPDATEID")
            strsql.Append("  ,UPDATETIME = @UPDATETIME")
            strsql.Append(" WHERE ")
            strsql.Append("   KEIYAKU_ID = @KEIYAKU_ID")

            Dim parameter As DataTable = CreateParamDataTable()

            AddParamDataTable(parameter, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            ' The value 2 is written for every matching row; no other column of the history row is
            ' changed.
            AddParamDataTable(parameter, "@PROC_KBN", SqlDbType.SmallInt, 2)

            AddParamDataTable(parameter, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(parameter, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)
            If Not ExecSqlCommand(command, strsql.ToString(), parameter, _strTimeout) Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)

        Catch ex As Exception
            ' Unlike the other helpers, this one shows the message to the user and logs both the
            ' message and the stack trace.
            MessageBox.Show(ex.Message)
            log.Error(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Returns 0 after a commit and 9 when the connection fails, any step fails or an exception is
    ''' thrown. The dirty flags decide which sections are rewritten.
    ''' </summary>
    Private Function UpdateSQL() As Integer

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' One timestamp is captured for the whole save and handed to every step, so all rows
        ' written together share the same create and update time.
        Dim _CreateDate As DateTime = com.GetDateTime
        Dim _strTimeout As String
        Dim _blnRet As Boolean = True

        Try

            ' This early return still runs the Finally block, so ConnectionClose is called even
            ' when the connection could not be set.
            If Not ConnectionSet(Nothing) Then
                Return 9
            End If

            ' The timeout string is read once and passed to every statement of this save.
            _strTimeout = GetDBCommandTimeOutSet()

            '***************************************************************
            'トランザクションスタート
            '***************************************************************
            Using command As SqlClient.SqlCommand = New SqlClient.SqlCommand
                ' The transaction is begun on the shared connection Con and bound to the one
                ' command. Each helper therefore runs its SQL inside it, and a single commit or
                ' rollback covers all of it.
                Dim tran As SqlClient.SqlTransaction
                tran = Con.BeginTransaction
                command.Connection = Con
                command.Transaction = tran

                '***************************************************************
                ' ロック処理
                '***************************************************************
                _blnRet = lockKaiyaku(command, _CreateDate, _strTimeout)

                '***************************************************************
                'SQL処理
                '***************************************************************

                '解約情報更新
                If _blnRet Then
                    ' The main cancellation record is updated on every save that passes the lock
                    ' check, unlike the later sections, which depend on their dirty flags.
                    _blnRet = updKaiyaku(command, _CreateDate, _strTimeout)
                End If

                '解約月次データ
                If _blnRet And _blnUpdKaiyakutsuki = True Then
                    ' Within each section the delete must succeed before the insert runs. A failed
                    ' delete leaves _blnRet False, so the insert and every later section are
                    ' skipped.
                    If _blnRet Then
                        _blnRet = delKaiyakutsuki(command, _CreateDate, _strTimeout)
                    End If
                    If _blnRet Then
                        _blnRet = insKaiyakutsuki(command, _CreateDate, _strTimeout)
                    End If
                End If

                '預り金データ
                If _blnRet And _blnUpdAzukari = True Then
                    If _blnRet Then
                        _blnRet = delAzukari(command, _CreateDate, _strTimeout)
                    End If
                    If _blnRet Then
                        _blnRet = insAzukari(command, _CreateDate, _strTimeout)
                    End If
                End If

                '解約費用データ
                If _blnRet And _blnUpdKaiyakuhi = True Then
                    If _blnRet Then
                        _blnRet = delKaiyakuhi(command, _CreateDate, _strTimeout)
                    End If
                    If _blnRet Then
                        _blnRet = insKaiyakuhi(command, _CreateDate, _strTimeout)
                    End If
                End If

                '敷金精算ルール(解約月次)
                If _blnRet And _blnUpdKaiyakutsuki_Sokin = True Then
                    If _blnRet Then
                        _blnRet = delKaiyakutsuki_Sokin(command, _CreateDate, _strTimeout)
                    End If
                    If _blnRet Then
                        ' The same insert routine serves both deposit settlement grids; only the
                        ' grid passed in differs between this call and the next section.
                        _blnRet = insKaiyaku_SokinRule(command, _CreateDate, _strTimeout, dgvKaiyakutsuki_sokin)
                    End If
                End If

                '敷金精算ルール(解約費用)
                If _blnRet And _blnUpdKaiyakuhi_Sokin = True Then
                    If _blnRet Then
                        _blnRet = delKaiyakuhi_Sokin(command, _CreateDate, _strTimeout)
                    End If
                    If _blnRet Then
                        _blnRet = insKaiyaku_SokinRule(command, _CreateDate, _strTimeout, dgvKaiyakuhi_sokin)
                    End If
                End If

                '控除項目(解約月次)
                If _blnRet And _blnUpdKaiyakutsuki_Koujo_Sokin = True Then
                    If _blnRet Then
                        ' The category passed to the delete must match the one passed to the
                        ' insert right after it, or the old rows would not be the ones replaced.
                        _blnRet = delKaiyaku_Sokin_Koujo_Rule(command, _CreateDate, _strTimeout, 41)
                    End If
                    If _blnRet Then
                        _blnRet = insKaiyaku_Sokin_Koujo_Rule(command, _CreateDate, _strTimeout, dgvKaiyakutsuki_koujo, 41)
                    End If
                End If

                '控除項目(解約費用)
                If _blnRet And _blnUpdKaiyakuhi_Koujo_Sokin = True Then
                    If _blnRet Then
                        _blnRet = delKaiyaku_Sokin_Koujo_Rule(command, _CreateDate, _strTimeout, 42)
                    End If
                    If _blnRet Then
                        _blnRet = insKaiyaku_Sokin_Koujo_Rule(command, _CreateDate, _strTimeout, dgvKaiyakuhi_koujo, 42)
                    End If
                End If

                '請求情報
                If Not String.IsNullOrWhiteSpace(txtCancel_date.Text) Then
                    ' Billing rows are cleared only when a cancellation date is entered, whatever
                    ' the state of the dirty flags.
                    If _blnRet Then
                        _blnRet = delSeikyu_Kaiyaku(command, _strTimeout)
                    End If
                End If

                If Not String.IsNullOrWhiteSpace(txtCancel_date.Text) Then
                    If _blnRet Then
                        ' New billing is built only if either charge grid has rows. With a date
                        ' entered but both grids empty, the old billing is deleted and none is
                        ' recreated.
                        If (dgvKaiyakutsuki.Rows.Count > 0) Or (dgvKaiyakuhi.Rows.Count > 0) Then
                            _blnRet = makeSeikyu(command, _CreateDate, _strTimeout)
                        End If
                    End If
                End If

                '余剰金情報
                If cmbSeisan_status.SelectedValue = 1 Then
                    ' Surplus rows and the deposit history update are written only when the
                    ' settlement status combo's selected value is 1 and the deposit grid is not
                    ' empty.
                    If _blnRet And dgvAzukari.Rows.Count > 0 Then
                        If _blnRet Then
                            _blnRet = insSurplus(command, _CreateDate, _strTimeout)
                        End If

                        If _blnRet Then
                            _blnRet = updDepositHist(command, _CreateDate, _strTimeout)
                        End If
                    End If
                End If

                If _blnRet Then
                    ' The dirty flags are cleared only after a successful commit. _blnUpdSeikyu
                    ' and _blnUpdYanushi are reset here too, although this method never reads
                    ' them.
                    tran.Commit()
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
                    ' On any failure the flags keep their values, so the next save attempt
                    ' rewrites the same sections again.
                    tran.Rollback()
                    Return 9
                End If

            End Using

        Catch ex As Exception
            ' An exception from any step, including lockKaiyaku, which has no handler of its own,
            ' ends up here and is reported as 9.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return 9
        Finally
            ' The connection is closed on every path out of the method, including the early
            ' returns.
            ConnectionClose()
        End Try

    End Function

    ''' <summary>
    ''' Selects the cancellation row WITH(UPDLOCK, ROWLOCK, NOWAIT), which holds an update lock on
    ''' it until the transaction ends. Because of NOWAIT, a row already locked elsewhere makes SQL
    ''' Server raise an error at once instead of waiting, and that exception reaches UpdateSQL's
    ''' catch. It then compares the stored UPDATETIME with the one shown on the form.
    ''' </summary>
    Private Function lockKaiyaku(command As SqlClient.SqlCommand, _CreateDate As DateTime, _strTimeout As String) As Boolean

        ' CommonFormat is used only to turn the database timestamp into the same string form as
        ' txtUpdateTime for the comparison below.
        Dim cf As New CommonFormat
        Dim dt As New DataTable
        Dim dt2 As New DataTable
        Dim strSql As New StringBuilder
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        dt = CreateParamDataTable()
        AddParamDataTable(dt, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
        AddParamDataTable(dt, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)

        strSql.Append("SELECT UPDATETIME FROM T_KEIYAKU_CANCEL WITH(UPDLOCK, ROWLOCK, NOWAIT) ")
        strSql.Append("WHERE KEIYAKU_ID = @KEIYAKU_ID ")
        strSql.Append("  AND KY_SEQ = @KY_SEQ ")
        ' The query runs on the transaction's command, so the row lock belongs to the save
        ' transaction and lasts until commit or rollback.
        dt2 = GetDataTable(command, strSql.ToString(), dt)
        log.Info(mdlCommandTextWithParameters)

        ' Exactly one row must come back. Zero rows, for example after the record was deleted, or
        ' more than one row gives message E0028 and stops the save.
        If dt2.Rows.Count <> 1 Then
            comMsg.DispMsg("E0028", _strDefaultFormText, "テーブルロック", "", "", "", "")
            log.Error(comMsg.GetMsg("E0028", "テーブルロック", "", "", "", ""))
            Return False
        ElseIf txtUpdateTime.Text.Equals(cf.CNGStringDateTime(CDate(dt2.Rows(0)("UPDATETIME")))) = False Then
            comMsg.DispMsg("E0015", _strDefaultFormText, "", "", "", "", "")
            log.Error(comMsg.GetMsg("E0015", "", "", "", "", ""))
            Return False
        End If

        ' On success the lock stays in place for the rest of UpdateSQL's steps.
        Return True

    End Function

End Class
