' Maintains deposit records through a SqlCommand that the caller passes in. Three functions draw
' the next value from a database sequence: seq_NYUKIN, seq_IMP_RESULT and seq_DEPOSIT. insNyukin
' adds a T_NYUKIN row, and uplNyukin adds an amount to an existing row's total. updDepositHist and
' delDepositHist change or remove a single T_DEPOSIT_HIST row. Each write reads its values from
' row 0 of a caller-built DataTable, including a TIMEOUT column handed to ExecSqlCommand, and
' every method reports failure by its return value (False, or -1 for the sequence functions)
' instead of throwing.
Option Explicit On

Imports System.Data.SqlClient
Imports System.Text
Imports log4net

Partial Public Class Common

    ''' <summary>
    ''' 入金更新
    ''' </summary>
    Public Function uplNyukin(command As SqlCommand, _pDt As DataTable) As Boolean

        Dim pDt As New DataTable
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Only row 0 of _pDt is read and further rows are ignored. An empty table raises an
        ' exception, which the Catch turns into a False result; the error is logged but no message
        ' box is shown.
        Try

            '-------------------------------------------------------------------------------
            'SQL設定
            '-------------------------------------------------------------------------------
            Dim sbSql As New StringBuilder
            sbSql.Append("UPDATE T_NYUKIN") '入金マスタ
            ' The amount is added to the stored total rather than replacing it. A row holding 3000
            ' with KINGAKU 2000 ends at 5000, and a negative KINGAKU lowers the total by that
            ' much.
            sbSql.Append("   SET NYUKIN_GAKU = NYUKIN_GAKU + @KINGAKU") '入金額
            sbSql.Append("      ,UPDATEID    = @UPDATEID") '更新者ID
            sbSql.Append("      ,UPDATETIME  = @UPDATETIME") '更新日時
            sbSql.Append(" WHERE NYUKIN_ID   = @NYUKIN_ID ")

            '-------------------------------------------------------------------------------
            'パラメータ設定
            '-------------------------------------------------------------------------------
            Dim param As DataTable = CreateParamDataTable()
            AddParamDataTable(param, "@NYUKIN_ID", SqlDbType.Decimal, _pDt.Rows(0)("NYUKIN_ID")) '入金ID
            AddParamDataTable(param, "@KINGAKU", SqlDbType.Decimal, _pDt.Rows(0)("KINGAKU")) '入金額
            AddParamDataTable(param, "@UPDATEID", SqlDbType.VarChar, _pDt.Rows(0)("UPDATEID")) '更新者ID
            AddParamDataTable(param, "@UPDATETIME", SqlDbType.DateTime2, _pDt.Rows(0)("UPDATETIME")) '更新日時

            ' The command text with its parameters is logged at Info level on both the failure and
            ' the success path, so each executed update leaves a log entry.
            If Not ExecSqlCommand(command, sbSql.ToString(), param, _pDt.Rows(0)("TIMEOUT")) Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)
        Catch ex As Exception
            log.Error(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' 入金ID採番
    ''' </summary>
    Shared Function getSeq_Nyukin(command As SqlCommand) As Decimal

        Dim sbSql As New StringBuilder
        Dim pDt As New DataTable
        Dim dt As New DataTable
        ' -1 is the failure sentinel, returned both when the query does not yield exactly one row
        ' and when any exception occurs. Callers must check for it before using the result as a
        ' key.
        Dim ret As Decimal = -1D

        Try

            pDt = Nothing
            pDt = CreateParamDataTable()

            ' SQL Server does not give a drawn sequence value back if the surrounding work later
            ' rolls back, so gaps between issued IDs are expected.
            sbSql.Append("SELECT NEXT VALUE FOR seq_NYUKIN AS SEQ")

            dt = GetDataTable(command, sbSql.ToString(), pDt)

            If dt.Rows.Count <> 1 Then
                Return ret
            End If

            Return Decimal.Parse(dt.Rows(0)("SEQ"))

        Catch ex As Exception
            ' The error is shown in a modal message box before it is logged, so the call does not
            ' return until the user dismisses it.
            MessageBox.Show(ex.Message)
            Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.Message)
            log.Error(ex.StackTrace)
            Return ret
        Finally
            dt = Nothing
        End Try

    End Function

    ''' <summary>
    ''' 結果ID採番
    ''' </summary>
    Shared Function getSeq_Result(command As SqlCommand) As Decimal

        Dim sbSql As New StringBuilder
        Dim pDt As New DataTable
        Dim dt As New DataTable
        Dim ret As Decimal = -1D

        Try

            pDt = Nothing
            pDt = CreateParamDataTable()

            ' Same pattern as getSeq_Nyukin, but drawing from seq_IMP_RESULT; -1 again signals
            ' failure.
            sbSql.Append("SELECT NEXT VALUE FOR seq_IMP_RESULT AS SEQ")

            dt = GetDataTable(command, sbSql.ToString(), pDt)

            If dt.Rows.Count <> 1 Then
                Return ret
            End If

            Return Decimal.Parse(dt.Rows(0)("SEQ"))

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.Message)
            log.Error(ex.StackTrace)
            Return ret
        Finally
            dt = Nothing
        End Try

    End Function

    ''' <summary>
    ''' 入金登録
    ''' </summary>
    Public Function insNyukin(command As SqlCommand, _pDt As DataTable) As Boolean

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            '-------------------------------------------------------------------------------
            'SQL設定
            '-------------------------------------------------------------------------------
            Dim sbSql As New StringBuilder

            sbSql.Append("INSERT INTO T_NYUKIN ")
            sbSql.Append("(NYUKIN_ID")             '入金ID
            sbSql.Append(",NYUKIN_DATE")           '入金日
            sbSql.Append(",NYUKIN_GAKU")           '入金額
            sbSql.Append(",RCV_NO")                '振込人パターン
            sbSql.Append(",DFG")                   '削除フラグ
            sbSql.Append(",CREATEID")              '作成者ID
            sbSql.Append(",CREATEDATE")            '作成日時
            sbSql.Append(",UPDATEID")              '更新者ID
            sbSql.Append(",UPDATETIME")            '更新日時
            sbSql.Append(" ) VALUES ")
            sbSql.Append("(@NYUKIN_ID")             '入金ID
            sbSql.Append(",@NYUKIN_DATE")           '入金日
            sbSql.Append(",@NYUKIN_GAKU")           '入金額
            sbSql.Append(",@RCV_NO")                '振込人パターン
            sbSql.Append(",@DFG")                   '削除フラグ
            sbSql.Append(",@CREATEID")              '作成者ID
            sbSql.Append(",@CREATEDATE")            '作成日時
            sbSql.Append(",@UPDATEID")              '更新者ID
            sbSql.Append(",@UPDATETIME")            '更新日時
            sbSql.Append(" ) ")

            '-------------------------------------------------------------------------------
            'パラメータ設定
            '-------------------------------------------------------------------------------
            Dim param As DataTable = CreateParamDataTable()
            ' Decimal.Parse and DateTime.Parse throw on DBNull or unparsable entries in NYUKIN_ID,
            ' NYUKIN_DATE or KINGAKU. The Catch reports that with a message box and a False
            ' result. The ID is taken from the caller's table rather than generated here, so a
            ' sequence-based key, for example from getSeq_Nyukin, has to be fetched first.
            AddParamDataTable(param, "@NYUKIN_ID", SqlDbType.Decimal, Decimal.Parse(_pDt.Rows(0)("NYUKIN_ID")))  '入金ID
            AddParamDataTable(param, "@NYUKIN_DATE", SqlDbType.DateTime, DateTime.Parse(_pDt.Rows(0)("NYUKIN_DATE")))  '入金日
            ' The input column KINGAKU feeds NYUKIN_GAKU, the same column name uplNyukin reads for
            ' its increment.
            AddParamDataTable(param, "@NYUKIN_GAKU", SqlDbType.Decimal, Decimal.Parse(_pDt.Rows(0)("KINGAKU")))  '入金額
            AddParamDataTable(param, "@RCV_NO", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(CStr(FncConvEmpty(_pDt.Rows(0)("RCV_NO")).Equals(String.Empty))), "", _pDt.Rows(0)("RCV_NO")))  '振込人パターン
            ' New rows always start with DFG 0.
            AddParamDataTable(param, "@DFG", SqlDbType.SmallInt, 0)                           '削除フラグ
            ' Creator and updater IDs come from the logged-in user in sLoginInfo rather than from
            ' _pDt, while both timestamps are read from the table.
            AddParamDataTable(param, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)  '作成者ID
            AddParamDataTable(param, "@CREATEDATE", SqlDbType.DateTime2, _pDt.Rows(0)("CREATEDATE")) '作成日時
            AddParamDataTable(param, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)  '更新者ID
            AddParamDataTable(param, "@UPDATETIME", SqlDbType.DateTime2, _pDt.Rows(0)("UPDATETIME")) '更新日時

            If Not ExecSqlCommand(command, sbSql.ToString(), param, _pDt.Rows(0)("TIMEOUT")) Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 入金履歴ID採番
    ''' </summary>
    Private Function getSeq_Dep(command As SqlCommand) As Decimal

        ' Unlike the other two sequence functions, this one is Private and not Shared, so it can
        ' only be called on an instance from inside Common. It draws from seq_DEPOSIT and returns
        ' -1 on failure.
        Dim sbSql As New StringBuilder
        Dim pDt As New DataTable
        Dim dt As New DataTable
        Dim ret As Decimal = -1D

        Try

            pDt = Nothing
            pDt = CreateParamDataTable()

            sbSql.Append("SELECT NEXT VALUE FOR seq_DEPOSIT AS SEQ")

            dt = GetDataTable(command, sbSql.ToString(), pDt)

            If dt.Rows.Count <> 1 Then
                Return ret
            End If

            Return Decimal.Parse(dt.Rows(0)("SEQ"))

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.Message)
            log.Error(ex.StackTrace)
            Return ret
        Finally
            dt = Nothing
        End Try

    End Function

    ''' <summary>
    ''' 入金履歴更新
    ''' </summary>
    Public Function updDepositHist(command As SqlCommand, pDt As DataTable) As Boolean

        Dim _pDt As New DataTable
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            '-------------------------------------------------------------------------------
            'SQL設定
            '-------------------------------------------------------------------------------
            Dim sbSql As New StringBuilder
            ' Only the single history row matching both NYUKIN_ID and NYUKIN_SEQ_NO is changed;
            ' totals in T_NYUKIN are left as they are.
            sbSql.Append("UPDATE T_DEPOSIT_HIST")
            sbSql.Append("   SET DEPOSIT_GAKU  = @DEPOSIT_GAKU") '入金額
            ' Tax is recalculated from the row's own TAX_RATE only when a tax amount was already
            ' stored. With TAX_RATE 10 and a new amount of 5000 the result is 10 * 5000 / 100 =
            ' 500, while a row whose TAX_GAKU is NULL stays NULL.
            sbSql.Append("      ,TAX_GAKU      = CASE WHEN TAX_GAKU IS NULL THEN NULL ELSE TAX_RATE * @DEPOSIT_GAKU / 100 END ") '消費税
            sbSql.Append(" WHERE NYUKIN_ID     = @NYUKIN_ID ")
            sbSql.Append("   AND NYUKIN_SEQ_NO = @NYUKIN_SEQ_NO ")

            '-------------------------------------------------------------------------------
            'パラメータ設定
            '-------------------------------------------------------------------------------
            Dim param As DataTable = CreateParamDataTable()
            ' All three parameters use the Int type. The amount comes from NYUKIN_GAKU after
            ' FncConvZeno, and the sequence number is read from the input column NYUKIN_SEQ to
            ' fill NYUKIN_SEQ_NO.
            AddParamDataTable(param, "@DEPOSIT_GAKU", SqlDbType.Int, FncConvZeno(pDt.Rows(0)("NYUKIN_GAKU"))) '入金額
            AddParamDataTable(param, "@NYUKIN_ID", SqlDbType.Int, pDt.Rows(0)("NYUKIN_ID")) '入金ID
            AddParamDataTable(param, "@NYUKIN_SEQ_NO", SqlDbType.Int, pDt.Rows(0)("NYUKIN_SEQ")) '入金SEQNO

            If Not ExecSqlCommand(command, sbSql.ToString(), param, pDt.Rows(0)("TIMEOUT")) Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' 入金履歴削除
    ''' </summary>
    Public Function delDepositHist(command As SqlCommand, pDt As DataTable) As Boolean

        Dim _pDt As New DataTable
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            '-------------------------------------------------------------------------------
            'SQL設定
            '-------------------------------------------------------------------------------
            Dim sbSql As New StringBuilder
            ' Removes the one history row keyed by NYUKIN_ID and NYUKIN_SEQ_NO.
            ' T_NYUKIN.NYUKIN_GAKU is not adjusted here, so the stored total stays as it was
            ' unless uplNyukin is called separately.
            sbSql.Append("DELETE FROM T_DEPOSIT_HIST")
            sbSql.Append(" WHERE NYUKIN_ID     = @NYUKIN_ID ")
            sbSql.Append("   AND NYUKIN_SEQ_NO = @NYUKIN_SEQ_NO ")

            '-------------------------------------------------------------------------------
            'パラメータ設定
            '-------------------------------------------------------------------------------
            Dim param As DataTable = CreateParamDataTable()
            ' Both key values are passed in their string form under the Int parameter type. They
            ' are read from the same NYUKIN_ID and NYUKIN_SEQ input columns that updDepositHist
            ' uses.
            AddParamDataTable(param, "@NYUKIN_ID", SqlDbType.Int, pDt.Rows(0)("NYUKIN_ID").ToString()) '入金ID
            AddParamDataTable(param, "@NYUKIN_SEQ_NO", SqlDbType.Int, pDt.Rows(0)("NYUKIN_SEQ").ToString()) '入金SEQNO

            If Not ExecSqlCommand(command, sbSql.ToString(), param, pDt.Rows(0)("TIMEOUT")) Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try

        Return True

    End Function

End Class
