' Builds one-row DataTables that describe billing and receivable changes, draws new keys from SQL
' Server sequences, and writes owner receivable and owner billing rows to the database through the
' shared helpers CreateParamDataTable, AddParamDataTable, ExecSqlCommand and GetDataTable. The
' set* builders fill columns whose names match what the write methods read from row 0, so
' setOwnerUrikakeList output can be passed straight to upOwnerUrikake. The intKbn flag on the
' receivable builders decides the sign of the amount, with 1 giving a negative entry. The write
' methods return False and log instead of throwing, and the sequence getters return -1 on failure,
' so callers must test those results. Every database method is handed the caller's SqlCommand
' rather than creating its own.
Imports Microsoft.VisualBasic.ApplicationServices
Imports log4net
Imports Microsoft.VisualBasic.FileIO

Partial Public Class Common

#Region "請求情報　請求(T_SEIKYUM )データセット"
    ''' <summary>
    ''' 請求(T_SEIKYUM )データセット
    ''' </summary>
    ''' <param name="_SEIKYU_ID">請求Seq</param>
    ''' <param name="_SEQ_NO">シーケンス番号</param>
    ''' <param name="_NYUKIN_GAKU">入金額</param>
    ''' <param name="CreateDate">作成日</param>
    ''' <param name="_strTimeout">タイムアウト</param>
    ''' <returns></returns>
    ''' <remarks>請求データ作成用</remarks>
    Public Function setSeikyum(_SEIKYU_ID As String _
                              , _SEQ_NO As String _
                             , _NYUKIN_GAKU As String _
                                , CreateDate As DateTime _
                             , _strTimeout As String) As DataTable

        ' SEIKYU_ID, SEQ_NO and NYUKIN_GAKU are added without a type and so default to String; the
        ' values are stored as passed, with no parsing or validation here. Only one row is ever
        ' built, and consumers read row 0.
        Dim tmpDt As DataTable = New DataTable
        tmpDt.Columns.Add("SEIKYU_ID")
        tmpDt.Columns.Add("SEQ_NO")
        tmpDt.Columns.Add("NYUKIN_GAKU")
        tmpDt.Columns.Add("UPDATEID", GetType(String))
        tmpDt.Columns.Add("UPDATETIME", GetType(DateTime))
        tmpDt.Columns.Add("TIMEOUT", GetType(String))

        Dim row As DataRow = tmpDt.NewRow
        row("SEIKYU_ID") = _SEIKYU_ID
        row("SEQ_NO") = _SEQ_NO
        row("NYUKIN_GAKU") = _NYUKIN_GAKU
        ' UPDATEID comes from the shared login info rather than from a parameter, so it records
        ' whoever is signed in when the table is built.
        row("UPDATEID") = sLoginInfo.LoginUserID
        ' CreateDate fills UPDATETIME; this table has no CREATEID or CREATEDATE columns, unlike
        ' the receivable tables below.
        row("UPDATETIME") = CreateDate
        row("TIMEOUT") = _strTimeout
        tmpDt.Rows.Add(row)

        Return tmpDt

    End Function
#End Region


#Region "請求情報　売掛(T_URIKAKE)データセット"
    ''' <summary>
    ''' 請求情報　売掛(T_URIKAKE)データセット
    ''' </summary>
    ''' <param name="_KYS_ID">教習所ID</param>
    ''' <param name="_KINGAKU">金額</param>
    ''' <param name="CreateDate">作成日時</param>
    ''' <param name="_strTimeout">タイムアウト</param>
    ''' <returns></returns>
    ''' <remarks>請求出力データ作成用</remarks>
    Public Function setUrikakeList(_KYS_ID As String _
                               , _KINGAKU As String _
                                  , CreateDate As DateTime _
                              , _strTimeout As String _
                              , intKbn As Integer) As DataTable
        '1:取消　0:入力
        Dim tmpDt As DataTable = New DataTable
        ' KYS_ID is typed Integer, so the string assigned below is converted by the DataRow; a
        ' non-numeric ID throws here, before any database call.
        tmpDt.Columns.Add("KYS_ID", GetType(Integer))
        tmpDt.Columns.Add("KINGAKU", GetType(Decimal))
        tmpDt.Columns.Add("CREATEID", GetType(String))
        tmpDt.Columns.Add("CREATEDATE", GetType(DateTime))
        tmpDt.Columns.Add("UPDATEID", GetType(String))
        tmpDt.Columns.Add("UPDATETIME", GetType(DateTime))
        tmpDt.Columns.Add("TIMEOUT", GetType(String))

        Dim row As DataRow = tmpDt.NewRow
        row("KYS_ID") = _KYS_ID
        ' intKbn 1 stores the negated amount; any other value, not only 0, stores it unchanged.
        ' For example, "1500" gives -1500 with intKbn 1 and 1500 with 0. Decimal.Parse throws on
        ' empty or non-numeric text, and nothing in this method catches it.
        If intKbn = 1 Then
            row("KINGAKU") = Decimal.Negate(Decimal.Parse(_KINGAKU))
        Else
            row("KINGAKU") = Decimal.Parse(_KINGAKU)
        End If
        row("TIMEOUT") = _strTimeout
        row("CREATEID") = sLoginInfo.LoginUserID
        row("CREATEDATE") = CreateDate
        row("UPDATEID") = sLoginInfo.LoginUserID
        ' UPDATETIME is set to the same CreateDate as CREATEDATE, so a new row shows identical
        ' create and update stamps.
        row("UPDATETIME") = CreateDate
        row("TIMEOUT") = _strTimeout
        tmpDt.Rows.Add(row)

        Return tmpDt
    End Function
#End Region


#Region "請求Seq採番処理"
    ''' <summary>
    ''' 請求Seq採番処理
    ''' </summary>
    ''' <param name="command">コマンド</param>
    ''' <returns>採番Seq</returns>
    ''' <remarks></remarks>
    Public Shared Function getSeq(ByVal command As SqlClient.SqlCommand) As Decimal
        ' Reads the next value of the seq_SEIKYU sequence. Each call consumes a number, even if
        ' the caller later discards it, because SQL Server does not give sequence values back on
        ' rollback.
        Dim sb As New System.Text.StringBuilder
        Dim tmpDt As New DataTable
        Dim outDt As New DataTable
        ' -1 is the failure value, returned both on an unexpected row count and on any exception,
        ' so callers must check for it before using the result as a key.
        Dim RetSeq As Decimal = -1D
        Try

            tmpDt = Nothing
            ' The query takes no parameters, but GetDataTable needs a parameter table, so an empty
            ' one from CreateParamDataTable is passed.
            tmpDt = CreateParamDataTable()


            sb.Append("SELECT NEXT VALUE FOR seq_SEIKYU AS SEQ")
            outDt = GetDataTable(command, sb.ToString, tmpDt)

            ' Any result other than exactly one row counts as failure rather than taking the first
            ' row.
            If outDt.Rows.Count <> 1 Then
                Return RetSeq
            End If

            ' The SEQ cell is converted to text and parsed as Decimal, which is the return type of
            ' every sequence getter here.
            Return Decimal.Parse(outDt.Rows(0)("SEQ"))


        Catch ex As Exception

            ' The message box is modal, so the error is logged only after the user closes the
            ' dialog, and the caller waits until then.
            MessageBox.Show(ex.Message)
            ' The logger is named after the current method, so log entries show which sequence
            ' getter failed.
            Dim logger As log4net.ILog = log4net.LogManager.GetLogger(
                      System.Reflection.MethodBase.GetCurrentMethod().Name)
            logger.Error(ex.Message)
            logger.Error(ex.StackTrace)

            Return RetSeq

        Finally

            ' Finally runs on every exit, including the Return statements inside Try, so outDt is
            ' cleared on every path.
            outDt = Nothing


        End Try
    End Function
#End Region


#Region "余剰Seq採番処理"
    ''' <summary>
    ''' 余剰Seq採番処理
    ''' </summary>
    ''' <param name="command">コマンド</param>
    ''' <returns>採番Seq</returns>
    ''' <remarks></remarks>
    Public Shared Function getSurplusSeq(ByVal command As SqlClient.SqlCommand) As Decimal
        ' Same flow as getSeq, but draws from seq_SURPLUS_ID; it also returns -1 on a bad row
        ' count or an exception.
        Dim sb As New System.Text.StringBuilder
        Dim tmpDt As New DataTable
        Dim outDt As New DataTable
        Dim RetSeq As Decimal = -1D
        Try

            tmpDt = Nothing
            tmpDt = CreateParamDataTable()


            sb.Append("SELECT NEXT VALUE FOR seq_SURPLUS_ID AS SEQ")
            outDt = GetDataTable(command, sb.ToString, tmpDt)

            If outDt.Rows.Count <> 1 Then
                Return RetSeq
            End If

            Return Decimal.Parse(outDt.Rows(0)("SEQ"))


        Catch ex As Exception

            MessageBox.Show(ex.Message)
            Dim logger As log4net.ILog = log4net.LogManager.GetLogger(
                      System.Reflection.MethodBase.GetCurrentMethod().Name)
            logger.Error(ex.Message)
            logger.Error(ex.StackTrace)

            Return RetSeq

        Finally

            outDt = Nothing


        End Try
    End Function
#End Region

#Region "振替請求Seq採番処理"
    ''' <summary>
    ''' 振替請求Seq採番処理
    ''' </summary>
    ''' <param name="command">コマンド</param>
    ''' <returns>採番Seq</returns>
    ''' <remarks></remarks>
    Public Shared Function getFurikaeInfoSeq(ByVal command As SqlClient.SqlCommand) As Decimal
        ' Same flow as getSeq, but draws from seq_FURIKAE_INFO, with the same -1 failure value and
        ' the same modal error dialog.
        Dim sb As New System.Text.StringBuilder
        Dim tmpDt As New DataTable
        Dim outDt As New DataTable
        Dim RetSeq As Decimal = -1D
        Try

            tmpDt = Nothing
            tmpDt = CreateParamDataTable()


            sb.Append("SELECT NEXT VALUE FOR seq_FURIKAE_INFO AS SEQ")
            outDt = GetDataTable(command, sb.ToString, tmpDt)

            If outDt.Rows.Count <> 1 Then
                Return RetSeq
            End If

            Return Decimal.Parse(outDt.Rows(0)("SEQ"))


        Catch ex As Exception

            MessageBox.Show(ex.Message)
            Dim logger As log4net.ILog = log4net.LogManager.GetLogger(
                      System.Reflection.MethodBase.GetCurrentMethod().Name)
            logger.Error(ex.Message)
            logger.Error(ex.StackTrace)

            Return RetSeq

        Finally

            outDt = Nothing


        End Try
    End Function
#End Region

#Region "車主売掛(T_OWNER_URIKAKE)更新処理"
    ''' <summary>
    ''' 車主売掛(T_OWNER_URIKAKE)更新処理
    ''' </summary>
    ''' <param name="command">コマンド</param>
    ''' <param name="_pDt">パラメータ</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function upOwnerUrikake(ByVal command As SqlClient.SqlCommand, ByVal _pDt As DataTable) As Boolean
        Dim dtParam As New DataTable
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(
                   System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try

            Dim sb As New System.Text.StringBuilder
            ' The MERGE is keyed on URIKAKE_KBN plus URIKAKESAKI_ID. If a matching row exists,
            ' KINGAKU is added to URIKAKE_GAKU; otherwise a new row is inserted with KINGAKU as
            ' its balance and DFG 0. Example: a balance of 10000 and a KINGAKU of -1500 (a
            ' cancellation built with intKbn 1) leaves 8500.
            sb.Append("MERGE INTO T_OWNER_URIKAKE AS A USING ")
            sb.Append("(SELECT @URIKAKE_KBN AS URIKAKE_KBN ,@URIKAKESAKI_ID AS URIKAKESAKI_ID) AS B ")
            sb.Append(" ON (A.URIKAKE_KBN = B.URIKAKE_KBN AND A.URIKAKESAKI_ID = B.URIKAKESAKI_ID) ")
            sb.Append(" WHEN MATCHED THEN ")
            sb.Append("  UPDATE SET ")
            ' The balance is changed by addition, not overwritten, so calling this twice with the
            ' same input applies the amount twice.
            sb.Append("   URIKAKE_GAKU = URIKAKE_GAKU + @KINGAKU")
            sb.Append("  ,UPDATEID = @UPDATEID")
            sb.Append("  ,UPDATETIME = @UPDATETIME")
            sb.Append(" WHEN NOT MATCHED THEN ")
            sb.Append("  INSERT ")
            sb.Append("  (URIKAKE_KBN")
            sb.Append("  ,URIKAKESAKI_ID")
            sb.Append("  ,URIKAKE_GAKU")
            sb.Append("  ,DFG")
            sb.Append("  ,CREATEID")
            sb.Append("  ,CREATEDATE")
            sb.Append("  ,UPDATEID")
            sb.Append("  ,UPDATETIME")
            sb.Append(" )")
            sb.Append("  VALUES (")
            sb.Append("   @URIKAKE_KBN")
            sb.Append("  ,@URIKAKESAKI_ID")
            sb.Append("  ,@KINGAKU")
            sb.Append("  ,0")
            sb.Append("  ,@CREATEID")
            sb.Append("  ,@CREATEDATE")
            sb.Append("  ,@UPDATEID")
            sb.Append("  ,@UPDATETIME")
            sb.Append(" );")

            dtParam = CreateParamDataTable()

            ' Only row 0 of _pDt is read, and any further rows are ignored. Integer.Parse and
            ' Decimal.Parse throw on unconvertible cells; the Catch below turns that into False.
            AddParamDataTable(dtParam, "@URIKAKE_KBN", SqlDbType.Int, Integer.Parse(_pDt.Rows(0)("URIKAKE_KBN")))
            AddParamDataTable(dtParam, "@URIKAKESAKI_ID", SqlDbType.Int, Integer.Parse(_pDt.Rows(0)("URIKAKESAKI_ID")))
            AddParamDataTable(dtParam, "@KINGAKU", SqlDbType.Decimal, Decimal.Parse(_pDt.Rows(0)("KINGAKU")))

            ' CREATEID and UPDATEID are taken from the current login info, not from _pDt, while
            ' CREATEDATE and UPDATETIME do come from _pDt.
            AddParamDataTable(dtParam, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dtParam, "@CREATEDATE", SqlDbType.DateTime2, _pDt.Rows(0)("CREATEDATE"))
            AddParamDataTable(dtParam, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dtParam, "@UPDATETIME", SqlDbType.DateTime2, _pDt.Rows(0)("UPDATETIME"))

            '更新(MERGE)処理実行
            If ExecSqlCommand(command, sb.ToString, dtParam, _pDt.Rows(0)("TIMEOUT")) = False Then
                ' mdlCommandTextWithParameters is logged at Info level on both the failure and the
                ' success path, so every executed MERGE leaves a log entry.
                logger.Info(mdlCommandTextWithParameters)
                Return False
            End If
            logger.Info(mdlCommandTextWithParameters)

        Catch ex As Exception
            logger.Error(ex.Message)
            logger.Error(ex.StackTrace)
            ' An exception and a failed ExecSqlCommand both end as False, so callers get one
            ' failure signal for both.
            Return False
        End Try
        Return True
    End Function
#End Region

#Region "車主請求情報　売掛(T_OWNER_URIKAKE)データセット"
    ''' <summary>
    ''' 車主請求情報　売掛(T_OWNER_URIKAKE)データセット
    ''' </summary>
    ''' <param name="_URIKAKE_KBN">売掛区分</param>
    ''' <param name="_URIKAKESAKI_ID">売掛先ID</param>
    ''' <param name="_KINGAKU">金額</param>
    ''' <param name="CreateDate">作成日時</param>
    ''' <param name="_strTimeout">タイムアウト</param>
    ''' <returns></returns>
    ''' <remarks>請求出力データ作成用</remarks>
    Public Function setOwnerUrikakeList(_URIKAKE_KBN As String _
                                       , _URIKAKESAKI_ID As String _
                                       , _KINGAKU As String _
                                       , CreateDate As DateTime _
                                       , _strTimeout As String _
                                       , intKbn As Integer) As DataTable
        '1:取消　0:入力
        Dim tmpDt As DataTable = New DataTable
        ' The columns and types match exactly what upOwnerUrikake reads from row 0, which is why
        ' this table can be passed to it unchanged.
        tmpDt.Columns.Add("URIKAKE_KBN", GetType(Integer))
        tmpDt.Columns.Add("URIKAKESAKI_ID", GetType(Integer))
        tmpDt.Columns.Add("KINGAKU", GetType(Decimal))
        tmpDt.Columns.Add("CREATEID", GetType(String))
        tmpDt.Columns.Add("CREATEDATE", GetType(DateTime))
        tmpDt.Columns.Add("UPDATEID", GetType(String))
        tmpDt.Columns.Add("UPDATETIME", GetType(DateTime))
        tmpDt.Columns.Add("TIMEOUT", GetType(String))

        Dim row As DataRow = tmpDt.NewRow
        row("URIKAKE_KBN") = _URIKAKE_KBN
        row("URIKAKESAKI_ID") = _URIKAKESAKI_ID
        ' intKbn 1 stores a negative amount, so upOwnerUrikake's addition lowers the balance. For
        ' example, "2000" with intKbn 1 becomes -2000, and URIKAKE_GAKU drops by 2000. Any other
        ' intKbn adds the amount.
        If intKbn = 1 Then
            row("KINGAKU") = Decimal.Negate(Decimal.Parse(_KINGAKU))
        Else
            row("KINGAKU") = Decimal.Parse(_KINGAKU)
        End If
        row("TIMEOUT") = _strTimeout
        row("CREATEID") = sLoginInfo.LoginUserID
        row("CREATEDATE") = CreateDate
        row("UPDATEID") = sLoginInfo.LoginUserID
        row("UPDATETIME") = CreateDate
        row("TIMEOUT") = _strTimeout
        tmpDt.Rows.Add(row)

        Return tmpDt
    End Function
#End Region

#Region "T_OWNER_SEIKYUM 削除"

    ''' <summary>
    ''' Removes every T_OWNER_SEIKYUM row whose OWNER_SEIKYU_ID matches, whatever its SEQ_NO, and
    ''' returns False after logging if execution fails or throws.
    ''' </summary>
    Public Function delOwnerSeikyum(ByVal command As SqlClient.SqlCommand,
                          _seikyu_id As Integer,
                           _strTimeout As String
                          ) As Boolean
        Dim dtParam As New DataTable
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(
                   System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try

            Dim sb As New System.Text.StringBuilder
            sb.Append("DELETE FROM T_OWNER_SEIKYUM")
            sb.Append(" WHERE OWNER_SEIKYU_ID = @OWNER_SEIKYU_ID ")

            dtParam = CreateParamDataTable()
            AddParamDataTable(dtParam, "@OWNER_SEIKYU_ID", SqlDbType.Int, _seikyu_id)


            ' The timeout string is passed straight to ExecSqlCommand, which interprets it.
            If ExecSqlCommand(command, sb.ToString, dtParam, _strTimeout) = False Then
                logger.Info(mdlCommandTextWithParameters)
                Return False
            End If

            logger.Info(mdlCommandTextWithParameters)

        Catch ex As Exception
            logger.Error(ex.Message)
            logger.Error(ex.StackTrace)
            Return False
        End Try

        Return True

    End Function
#End Region

#Region "T_OWNER_SEIKYU 削除(2023/09/06)"

    ''' <summary>
    ''' Same shape as delOwnerSeikyum, but deletes from T_OWNER_SEIKYU by the same OWNER_SEIKYU_ID
    ''' key.
    ''' </summary>
    Public Function delOwnerSeikyu(ByVal command As SqlClient.SqlCommand,
                          _seikyu_id As Integer,
                           _strTimeout As String
                          ) As Boolean
        Dim dtParam As New DataTable
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(
                   System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try

            Dim sb As New System.Text.StringBuilder
            sb.Append("DELETE FROM T_OWNER_SEIKYU")
            sb.Append(" WHERE OWNER_SEIKYU_ID = @OWNER_SEIKYU_ID ")

            dtParam = CreateParamDataTable()
            AddParamDataTable(dtParam, "@OWNER_SEIKYU_ID", SqlDbType.Int, _seikyu_id)

            If ExecSqlCommand(command, sb.ToString, dtParam, _strTimeout) = False Then
                logger.Info(mdlCommandTextWithParameters)
                Return False
            End If

            logger.Info(mdlCommandTextWithParameters)

        Catch ex As Exception
            logger.Error(ex.Message)
            logger.Error(ex.StackTrace)
            Return False
        End Try

        Return True

    End Function
#End Region

#Region "車主請求Seq採番処理"
    ''' <summary>
    ''' 車主請求Seq採番処理
    ''' </summary>
    ''' <param name="command">コマンド</param>
    ''' <returns>採番Seq</returns>
    ''' <remarks></remarks>
    Public Shared Function getOwnerSeq(ByVal command As SqlClient.SqlCommand) As Decimal
        ' Draws from seq_OWNER_SEIKYU and returns a Decimal, the same type insOwnerSeikyum
        ' declares for @OWNER_SEIKYU_ID; it returns -1 on failure, as the other getters do.
        Dim sb As New System.Text.StringBuilder
        Dim tmpDt As New DataTable
        Dim outDt As New DataTable
        Dim RetSeq As Decimal = -1D
        Try

            tmpDt = Nothing
            tmpDt = CreateParamDataTable()

            sb.Append("SELECT NEXT VALUE FOR seq_OWNER_SEIKYU AS SEQ")
            outDt = GetDataTable(command, sb.ToString, tmpDt)

            If outDt.Rows.Count <> 1 Then
                Return RetSeq
            End If

            Return Decimal.Parse(outDt.Rows(0)("SEQ"))

        Catch ex As Exception

            MessageBox.Show(ex.Message)
            Dim logger As log4net.ILog = log4net.LogManager.GetLogger(
                      System.Reflection.MethodBase.GetCurrentMethod().Name)
            logger.Error(ex.Message)
            logger.Error(ex.StackTrace)

            Return RetSeq

        Finally

            outDt = Nothing

        End Try
    End Function
#End Region

#Region "車主請求(T_OWNER_SEIKYUM)登録"

    ''' <summary>
    ''' Inserts one T_OWNER_SEIKYUM row built from row 0 of _pDt. Unlike upOwnerUrikake, CREATEID
    ''' and UPDATEID are read from _pDt, so the caller must fill them. Cells are passed as raw
    ''' objects without parsing, and a missing column throws ArgumentException, which the Catch
    ''' turns into False.
    ''' </summary>
    Public Function insOwnerSeikyum(ByVal command As SqlClient.SqlCommand,
                             _pDt As DataTable
                           ) As Boolean
        Dim dtParam As DataTable
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(
                   System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try

            Dim sb As New Text.StringBuilder
            sb.Append("INSERT INTO T_OWNER_SEIKYUM ")
            sb.Append("(OWNER_SEIKYU_ID")
            sb.Append(",SEQ_NO")
            sb.Append(",SEIKYU_KBN")
            sb.Append(",SEIKYUSAKI_ID")
            sb.Append(",NYUKIN_ITEM")
            sb.Append(",SEIKYU_GAKU")
            sb.Append(",TAX_KBN")
            sb.Append(",TAX_RATE")
            sb.Append(",TAX_GAKU")
            sb.Append(",NYUKIN_KBN")
            sb.Append(",NYUKIN_GAKU")
            sb.Append(",DFG")
            sb.Append(",CREATEID")
            sb.Append(",CREATEDATE")
            sb.Append(",UPDATEID")
            sb.Append(",UPDATETIME")
            sb.Append(" ) VALUES ")
            sb.Append("(@OWNER_SEIKYU_ID")
            sb.Append(",@SEQ_NO")
            sb.Append(",@SEIKYU_KBN")
            sb.Append(",@SEIKYUSAKI_ID")
            sb.Append(",@NYUKIN_ITEM")
            sb.Append(",@SEIKYU_GAKU")
            sb.Append(",@TAX_KBN")
            sb.Append(",@TAX_RATE")
            sb.Append(",@TAX_GAKU")
            sb.Append(",@NYUKIN_KBN")
            sb.Append(",@NYUKIN_GAKU")
            sb.Append(",@DFG")
            sb.Append(",@CREATEID")
            sb.Append(",@CREATEDATE")
            sb.Append(",@UPDATEID")
            sb.Append(",@UPDATETIME")
            sb.Append(" ) ")

            dtParam = CreateParamDataTable()

            ' The ID columns OWNER_SEIKYU_ID and SEIKYUSAKI_ID are sent as Decimal, amounts as
            ' Decimal, and the code columns as SmallInt.
            AddParamDataTable(dtParam, "@OWNER_SEIKYU_ID", SqlDbType.Decimal, _pDt.Rows(0)("OWNER_SEIKYU_ID"))
            AddParamDataTable(dtParam, "@SEQ_NO", SqlDbType.SmallInt, _pDt.Rows(0)("SEQ_NO"))
            AddParamDataTable(dtParam, "@SEIKYU_KBN", SqlDbType.SmallInt, _pDt.Rows(0)("SEIKYU_KBN"))
            AddParamDataTable(dtParam, "@SEIKYUSAKI_ID", SqlDbType.Decimal, _pDt.Rows(0)("SEIKYUSAKI_ID"))
            AddParamDataTable(dtParam, "@NYUKIN_ITEM", SqlDbType.SmallInt, _pDt.Rows(0)("NYUKIN_ITEM"))
            AddParamDataTable(dtParam, "@SEIKYU_GAKU", SqlDbType.Decimal, _pDt.Rows(0)("SEIKYU_GAKU"))
            AddParamDataTable(dtParam, "@TAX_KBN", SqlDbType.SmallInt, _pDt.Rows(0)("TAX_KBN"))
            ' TAX_RATE is declared SmallInt like the code columns, so callers supply it as a whole
            ' number.
            AddParamDataTable(dtParam, "@TAX_RATE", SqlDbType.SmallInt, _pDt.Rows(0)("TAX_RATE"))
            AddParamDataTable(dtParam, "@TAX_GAKU", SqlDbType.Decimal, _pDt.Rows(0)("TAX_GAKU"))
            AddParamDataTable(dtParam, "@NYUKIN_KBN", SqlDbType.SmallInt, _pDt.Rows(0)("NYUKIN_KBN"))
            AddParamDataTable(dtParam, "@NYUKIN_GAKU", SqlDbType.Decimal, _pDt.Rows(0)("NYUKIN_GAKU"))
            ' DFG is taken from _pDt here, whereas the MERGE insert in upOwnerUrikake always
            ' writes 0.
            AddParamDataTable(dtParam, "@DFG", SqlDbType.SmallInt, _pDt.Rows(0)("DFG"))

            AddParamDataTable(dtParam, "@CREATEID", SqlDbType.VarChar, _pDt.Rows(0)("CREATEID"))
            AddParamDataTable(dtParam, "@CREATEDATE", SqlDbType.DateTime2, _pDt.Rows(0)("CREATEDATE"))
            AddParamDataTable(dtParam, "@UPDATEID", SqlDbType.VarChar, _pDt.Rows(0)("UPDATEID"))
            AddParamDataTable(dtParam, "@UPDATETIME", SqlDbType.DateTime2, _pDt.Rows(0)("UPDATETIME"))

            '更新処理実行
            If ExecSqlCommand(command, sb.ToString, dtParam, _pDt.Rows(0)("TIMEOUT")) = False Then
                logger.Info(mdlCommandTextWithParameters)
                Return False
            End If

            logger.Info(mdlCommandTextWithParameters)

            ' True is returned only after ExecSqlCommand succeeds and the command text has been
            ' logged.
            Return True

        Catch ex As Exception
            logger.Error(ex.Message)
            logger.Error(ex.StackTrace)
            Return False
        End Try

    End Function

#End Region

End Class
