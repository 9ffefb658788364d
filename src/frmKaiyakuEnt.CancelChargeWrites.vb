' Writes and removes rows of T_KEIYAKU_SEIKYU for the contract identified by txtKeiyaku_id and
' txtKy_seq, split by the NYUKIN_CLASS values 41, 42 and 43. The two insert functions walk a grid:
' dgvKaiyakutsuki for class 41 and dgvKaiyakuhi for class 42. For each non-blank row they build a
' fresh parameter table with CreateParamDataTable and AddParamDataTable, then run one shared
' INSERT text through ExecSqlCommand on the caller's SqlCommand. The three delete functions each
' clear one class for the contract in a single statement. Because each delete removes exactly the
' class its insert writes, calling delKaiyakutsuki before insKaiyakutsuki (or delKaiyakuhi before
' insKaiyakuhi) replaces that class's rows with the grid contents. Every function reports failure
' as False instead of throwing, and logs either the command text or the stack trace.
Imports System.Data.SqlClient
Imports System.Text
Imports log4net
Imports System.Net.Mail

Partial Public Class frmKaiyakuEnt
    Inherits System.Windows.Forms.Form

#Region "解約月次の登録処理(insKaiyakutsuki)"
    ''' <summary>
    ''' 解約月次の登録処理
    ''' </summary>
    ''' <param name="command">SqlCommand</param>
    ''' <param name="_strTimeout">タイムアウト時間(単位：秒)</param>
    ''' <returns>True=成功、False=失敗</returns>
    Private Function insKaiyakutsuki(ByVal command As SqlCommand _
                       , ByVal _CreateDate As Date _
                       , ByVal _strTimeout As String) As Boolean

        ' The logger is named after this method, so log lines from the five functions can be told
        ' apart.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            '使用するSQLの作成
            Dim sql As New StringBuilder()
            ' The INSERT text is built once and reused for every grid row; only the parameter
            ' table changes per row. VALUES is positional, so the 21 column names and the 21
            ' placeholders must stay in the same order, and each placeholder needs a matching
            ' AddParamDataTable call below.
            sql.Append("INSERT INTO T_KEIYAKU_SEIKYU ")
            sql.Append("(KEIYAKU_ID")
            sql.Append(",KY_SEQ")
            sql.Append(",NYUKIN_CLASS")
            sql.Append(",NYUKIN_ITEM")
            sql.Append(",SEIKYU_GAKU")
            sql.Append(",TAX_KBN")
            sql.Append(",TAX_RATE")
            sql.Append(",TAX_GAKU")
            sql.Append(",NYUKIN_KBN")
            sql.Append(",SEIKYU_MONTH_KBN")
            sql.Append(",MONTH_CNT")
            sql.Append(",SEIKYU_EXEC_DATE")
            sql.Append(",SEIKYUSAKI_ID")
            sql.Append(",DEPOSIT_FLG")
            sql.Append(",DEPOSIT_KBN")
            sql.Append(",BIKO")
            sql.Append(",DFG")
            sql.Append(",CREATEID")
            sql.Append(",CREATEDATE")
            sql.Append(",UPDATEID")
            sql.Append(",UPDATETIME")
            sql.Append(" ) VALUES ")
            sql.Append("(@KEIYAKU_ID")
            sql.Append(",@KY_SEQ")
            sql.Append(",@NYUKIN_CLASS")
            sql.Append(",@NYUKIN_ITEM")
            sql.Append(",@SEIKYU_GAKU")
            sql.Append(",@TAX_KBN")
            sql.Append(",@TAX_RATE")
            sql.Append(",@TAX_GAKU")
            sql.Append(",@NYUKIN_KBN")
            sql.Append(",@SEIKYU_MONTH_KBN")
            sql.Append(",@MONTH_CNT")
            sql.Append(",@SEIKYU_EXEC_DATE")
            sql.Append(",@SEIKYUSAKI_ID")
            sql.Append(",@DEPOSIT_FLG")
            sql.Append(",@DEPOSIT_KBN")
            sql.Append(",@BIKO")
            sql.Append(",@DFG")
            sql.Append(",@CREATEID")
            sql.Append(",@CREATEDATE")
            sql.Append(",@UPDATEID")
            sql.Append(",@UPDATETIME")
            sql.Append(" ) ")

            ' An empty grid means no statement runs and the function returns True. Each qualifying
            ' row becomes one INSERT, executed immediately rather than batched.
            For Ctr As Integer = 0 To dgvKaiyakutsuki.Rows.Count - 1

                ' A row is skipped entirely when its item cell is Nothing or only whitespace,
                ' which also keeps Integer.Parse from seeing a blank value. A non-numeric item
                ' such as "A1" makes Integer.Parse throw, and the Catch turns that into False.
                If String.IsNullOrWhiteSpace(dgvKaiyakutsuki.Rows(Ctr).Cells("colNyukin_Kaiyaku").Value) = False Then
                    'パラメータの作成
                    Dim dtParam As DataTable = CreateParamDataTable()
                    ' A new parameter table is made per row, so no value from the previous row
                    ' carries over. The contract id and sequence are the text-box strings, the
                    ' same for every row, and converting them to Int or SmallInt is left to
                    ' AddParamDataTable.
                    AddParamDataTable(dtParam, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
                    AddParamDataTable(dtParam, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)
                    ' Class 41 must match the literal in delKaiyakutsuki, or that delete would no
                    ' longer remove the rows written here.
                    AddParamDataTable(dtParam, "@NYUKIN_CLASS", SqlDbType.SmallInt, 41)
                    AddParamDataTable(dtParam, "@NYUKIN_ITEM", SqlDbType.SmallInt, Integer.Parse(dgvKaiyakutsuki.Rows(Ctr).Cells("colNyukin_Kaiyaku").Value))
                    ' The IsNothing test must come first, because calling ToString on a Nothing
                    ' cell would throw. As a result, a Nothing cell and a whitespace-only cell
                    ' both become the empty-string marker, while a value such as 1500 is passed
                    ' through as the cell's own object. IIf evaluates both branches, which only
                    ' works here because the value is already known to be non-Nothing.
                    If IsNothing(dgvKaiyakutsuki.Rows(Ctr).Cells("colSeikyugaku_Kaiyaku").Value) Then
                        AddParamDataTable(dtParam, "@SEIKYU_GAKU", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(dtParam, "@SEIKYU_GAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvKaiyakutsuki.Rows(Ctr).Cells("colSeikyugaku_Kaiyaku").Value.ToString()), "", dgvKaiyakutsuki.Rows(Ctr).Cells("colSeikyugaku_Kaiyaku").Value))
                    End If
                    ' The tax category, tax rate, tax amount and payment category follow the same
                    ' Nothing-or-whitespace-to-empty rule as the amount.
                    If IsNothing(dgvKaiyakutsuki.Rows(Ctr).Cells("colZeikubun_Kaiyaku").Value) Then
                        AddParamDataTable(dtParam, "@TAX_KBN", SqlDbType.SmallInt, "")
                    Else
                        AddParamDataTable(dtParam, "@TAX_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvKaiyakutsuki.Rows(Ctr).Cells("colZeikubun_Kaiyaku").Value.ToString()), "", dgvKaiyakutsuki.Rows(Ctr).Cells("colZeikubun_Kaiyaku").Value))
                    End If
                    If IsNothing(dgvKaiyakutsuki.Rows(Ctr).Cells("colZeiritsu_Kaiyaku").Value) Then
                        AddParamDataTable(dtParam, "@TAX_RATE", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(dtParam, "@TAX_RATE", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvKaiyakutsuki.Rows(Ctr).Cells("colZeiritsu_Kaiyaku").Value.ToString()), "", dgvKaiyakutsuki.Rows(Ctr).Cells("colZeiritsu_Kaiyaku").Value))
                    End If
                    If IsNothing(dgvKaiyakutsuki.Rows(Ctr).Cells("colZeigaku_Kaiyaku").Value) Then
                        AddParamDataTable(dtParam, "@TAX_GAKU", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(dtParam, "@TAX_GAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvKaiyakutsuki.Rows(Ctr).Cells("colZeigaku_Kaiyaku").Value.ToString()), "", dgvKaiyakutsuki.Rows(Ctr).Cells("colZeigaku_Kaiyaku").Value))
                    End If
                    If IsNothing(dgvKaiyakutsuki.Rows(Ctr).Cells("colNyukinkubun_Kaiyaku").Value) Then
                        AddParamDataTable(dtParam, "@NYUKIN_KBN", SqlDbType.SmallInt, "")
                    Else
                        AddParamDataTable(dtParam, "@NYUKIN_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvKaiyakutsuki.Rows(Ctr).Cells("colNyukinkubun_Kaiyaku").Value.ToString()), "", dgvKaiyakutsuki.Rows(Ctr).Cells("colNyukinkubun_Kaiyaku").Value))
                    End If
                    ' This value comes from the company-wide settings rather than the grid, so
                    ' every inserted row gets the same value.
                    AddParamDataTable(dtParam, "@SEIKYU_MONTH_KBN", SqlDbType.SmallInt, sCompanyInfo.Seikyumonthkbn)
                    ' Month count, execution date, deposit fields and remarks are never filled by
                    ' this function; they are always sent as the empty marker.
                    AddParamDataTable(dtParam, "@MONTH_CNT", SqlDbType.Decimal, "")
                    AddParamDataTable(dtParam, "@SEIKYU_EXEC_DATE", SqlDbType.DateTime, "")
                    ' Unlike the amount and tax cells, only a Nothing cell becomes the empty
                    ' marker here; a whitespace string is passed through as it is.
                    AddParamDataTable(dtParam, "@SEIKYUSAKI_ID", SqlDbType.Int, IIf(IsNothing(dgvKaiyakutsuki.Rows(Ctr).Cells("colKeiyakusha_Kaiyaku").Value), "", dgvKaiyakutsuki.Rows(Ctr).Cells("colKeiyakusha_Kaiyaku").Value))
                    AddParamDataTable(dtParam, "@DEPOSIT_FLG", SqlDbType.SmallInt, "")
                    AddParamDataTable(dtParam, "@DEPOSIT_KBN", SqlDbType.SmallInt, "")
                    AddParamDataTable(dtParam, "@BIKO", SqlDbType.NVarChar, "")
                    ' DFG is always written as 0 for the new rows.
                    AddParamDataTable(dtParam, "@DFG", SqlDbType.SmallInt, 0)
                    ' Creator and updater are both the logged-in user, and both timestamps use
                    ' _CreateDate, so every row from one call carries the same timestamp.
                    AddParamDataTable(dtParam, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(dtParam, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
                    AddParamDataTable(dtParam, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(dtParam, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)
                    'SQLの発行
                    If ExecSqlCommand(command, sql.ToString(), dtParam, _strTimeout) = False Then
                        ' A failed row stops the loop at once and returns False. Rows inserted
                        ' earlier in this call have already run on the shared command and are not
                        ' undone here. The command text is logged on both the failure and the
                        ' success path.
                        log.Info(mdlCommandTextWithParameters)
                        Return False
                    End If
                    log.Info(mdlCommandTextWithParameters)
                End If
            Next
        Catch ex As Exception
            ' Only the stack trace is logged, not the message. Any exception, including a failed
            ' Integer.Parse, ends the loop and becomes False.
            log.Error(ex.StackTrace)
            Return False
        End Try
        ' Reached only after every non-blank row has executed without ExecSqlCommand returning
        ' False.
        Return True
    End Function
#End Region

#Region "解約月次のDELビジネスを行なう(delKaiyakutsuki)"
    ''' <summary>
    ''' 解約月次のDELビジネスを行なう
    ''' </summary>
    ''' <param name="command">SqlCommand</param>
    ''' <param name="_strTimeout">タイムアウト時間(単位：秒)</param>
    ''' <returns>True=成功、False=失敗</returns>
    Private Function delKaiyakutsuki(ByVal command As SqlCommand _
                       , ByVal _CreateDate As Date _
                       , ByVal _strTimeout As String) As Boolean

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            '使用するSQLの作成
            Dim sql As New StringBuilder()
            ' A single statement removes every class 41 row for the contract, however many exist;
            ' it is the counterpart of insKaiyakutsuki.
            sql.Append("DELETE FROM T_KEIYAKU_SEIKYU ")
            sql.Append(" WHERE KEIYAKU_ID = @KEIYAKU_ID")
            sql.Append("   AND KY_SEQ = @KY_SEQ ")
            ' The class is concatenated into the text as a literal ("AND NYUKIN_CLASS = 41")
            ' rather than bound, so only the contract id and sequence are parameters.
            sql.Append("   AND NYUKIN_CLASS = " & 41)

            'パラメータの作成
            Dim dtParam As DataTable = CreateParamDataTable()
            ' The parameters use the same text-box sources as the insert, so delete and insert
            ' target the same contract as long as the boxes do not change between the calls.
            AddParamDataTable(dtParam, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(dtParam, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)


            'SQLの発行
            If ExecSqlCommand(command, sql.ToString(), dtParam, _strTimeout) = False Then
                ' A False here is simply returned, so whether to continue with an insert or stop
                ' is up to the caller.
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)

        Catch ex As Exception
            ' Any exception while building or running the delete is logged by stack trace and
            ' reported as False.
            log.Error(ex.StackTrace)
            Return False
        End Try
        Return True
    End Function
#End Region

#Region "解約費の登録処理(insKaiyakuhi)"
    ''' <summary>
    ''' 解約費の登録処理
    ''' </summary>
    ''' <param name="command">SqlCommand</param>
    ''' <param name="_strTimeout">タイムアウト時間(単位：秒)</param>
    ''' <returns>True=成功、False=失敗</returns>
    Private Function insKaiyakuhi(ByVal command As SqlCommand _
                       , ByVal _CreateDate As Date _
                       , ByVal _strTimeout As String) As Boolean

        ' This logger is named after insKaiyakuhi, separate from the class 41 function.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            '使用するSQLの作成
            Dim sql As New StringBuilder()
            ' This is the same 21-column INSERT as insKaiyakutsuki; only the source grid, its
            ' column names and the class value differ.
            sql.Append("INSERT INTO T_KEIYAKU_SEIKYU ")
            sql.Append("(KEIYAKU_ID")
            sql.Append(",KY_SEQ")
            sql.Append(",NYUKIN_CLASS")
            sql.Append(",NYUKIN_ITEM")
            sql.Append(",SEIKYU_GAKU")
            sql.Append(",TAX_KBN")
            sql.Append(",TAX_RATE")
            sql.Append(",TAX_GAKU")
            sql.Append(",NYUKIN_KBN")
            sql.Append(",SEIKYU_MONTH_KBN")
            sql.Append(",MONTH_CNT")
            sql.Append(",SEIKYU_EXEC_DATE")
            sql.Append(",SEIKYUSAKI_ID")
            sql.Append(",DEPOSIT_FLG")
            sql.Append(",DEPOSIT_KBN")
            sql.Append(",BIKO")
            sql.Append(",DFG")
            sql.Append(",CREATEID")
            sql.Append(",CREATEDATE")
            sql.Append(",UPDATEID")
            sql.Append(",UPDATETIME")
            sql.Append(" ) VALUES ")
            sql.Append("(@KEIYAKU_ID")
            sql.Append(",@KY_SEQ")
            sql.Append(",@NYUKIN_CLASS")
            sql.Append(",@NYUKIN_ITEM")
            sql.Append(",@SEIKYU_GAKU")
            sql.Append(",@TAX_KBN")
            sql.Append(",@TAX_RATE")
            sql.Append(",@TAX_GAKU")
            sql.Append(",@NYUKIN_KBN")
            sql.Append(",@SEIKYU_MONTH_KBN")
            sql.Append(",@MONTH_CNT")
            sql.Append(",@SEIKYU_EXEC_DATE")
            sql.Append(",@SEIKYUSAKI_ID")
            sql.Append(",@DEPOSIT_FLG")
            sql.Append(",@DEPOSIT_KBN")
            sql.Append(",@BIKO")
            sql.Append(",@DFG")
            sql.Append(",@CREATEID")
            sql.Append(",@CREATEDATE")
            sql.Append(",@UPDATEID")
            sql.Append(",@UPDATETIME")
            sql.Append(" ) ")

            ' The loop walks dgvKaiyakuhi; an empty grid returns True with nothing written.
            For Ctr As Integer = 0 To dgvKaiyakuhi.Rows.Count - 1

                ' The skip rule is the same: blank or Nothing item cells are ignored, and a
                ' non-numeric item throws in Integer.Parse and is caught as False.
                If String.IsNullOrWhiteSpace(dgvKaiyakuhi.Rows(Ctr).Cells("colNyukin_Kaiyakuhi").Value) = False Then
                    'パラメータの作成
                    Dim dtParam As DataTable = CreateParamDataTable()
                    AddParamDataTable(dtParam, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
                    AddParamDataTable(dtParam, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)
                    ' Class 42 must stay equal to the literal in delKaiyakuhi so that delete and
                    ' insert address the same rows.
                    AddParamDataTable(dtParam, "@NYUKIN_CLASS", SqlDbType.SmallInt, 42)
                    AddParamDataTable(dtParam, "@NYUKIN_ITEM", SqlDbType.SmallInt, Integer.Parse(dgvKaiyakuhi.Rows(Ctr).Cells("colNyukin_Kaiyakuhi").Value))
                    ' Nothing is checked before ToString; Nothing and whitespace cells become the
                    ' empty marker, and any other value passes through unchanged, as in the class
                    ' 41 function.
                    If IsNothing(dgvKaiyakuhi.Rows(Ctr).Cells("colSeikyugaku_Kaiyakuhi").Value) Then
                        AddParamDataTable(dtParam, "@SEIKYU_GAKU", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(dtParam, "@SEIKYU_GAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvKaiyakuhi.Rows(Ctr).Cells("colSeikyugaku_Kaiyakuhi").Value.ToString()), "", dgvKaiyakuhi.Rows(Ctr).Cells("colSeikyugaku_Kaiyakuhi").Value))
                    End If
                    If IsNothing(dgvKaiyakuhi.Rows(Ctr).Cells("colZeikubun_Kaiyakuhi").Value) Then
                        AddParamDataTable(dtParam, "@TAX_KBN", SqlDbType.SmallInt, "")
                    Else
                        AddParamDataTable(dtParam, "@TAX_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvKaiyakuhi.Rows(Ctr).Cells("colZeikubun_Kaiyakuhi").Value.ToString()), "", dgvKaiyakuhi.Rows(Ctr).Cells("colZeikubun_Kaiyakuhi").Value))
                    End If
                    If IsNothing(dgvKaiyakuhi.Rows(Ctr).Cells("colZeiritsu_Kaiyakuhi").Value) Then
                        AddParamDataTable(dtParam, "@TAX_RATE", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(dtParam, "@TAX_RATE", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvKaiyakuhi.Rows(Ctr).Cells("colZeiritsu_Kaiyakuhi").Value.ToString()), "", dgvKaiyakuhi.Rows(Ctr).Cells("colZeiritsu_Kaiyakuhi").Value))
                    End If
                    If IsNothing(dgvKaiyakuhi.Rows(Ctr).Cells("colZeigaku_Kaiyakuhi").Value) Then
                        AddParamDataTable(dtParam, "@TAX_GAKU", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(dtParam, "@TAX_GAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvKaiyakuhi.Rows(Ctr).Cells("colZeigaku_Kaiyakuhi").Value.ToString()), "", dgvKaiyakuhi.Rows(Ctr).Cells("colZeigaku_Kaiyakuhi").Value))
                    End If
                    If IsNothing(dgvKaiyakuhi.Rows(Ctr).Cells("colNyukinkubun_Kaiyakuhi").Value) Then
                        AddParamDataTable(dtParam, "@NYUKIN_KBN", SqlDbType.SmallInt, "")
                    Else
                        AddParamDataTable(dtParam, "@NYUKIN_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvKaiyakuhi.Rows(Ctr).Cells("colNyukinkubun_Kaiyakuhi").Value.ToString()), "", dgvKaiyakuhi.Rows(Ctr).Cells("colNyukinkubun_Kaiyakuhi").Value))
                    End If
                    AddParamDataTable(dtParam, "@SEIKYU_MONTH_KBN", SqlDbType.SmallInt, sCompanyInfo.Seikyumonthkbn)
                    AddParamDataTable(dtParam, "@MONTH_CNT", SqlDbType.Decimal, "")
                    AddParamDataTable(dtParam, "@SEIKYU_EXEC_DATE", SqlDbType.DateTime, "")
                    ' The billing target here comes from colSeilyusaki_Kaiyakuhi instead of the
                    ' contractor column used for class 41. Again, only Nothing, not whitespace, is
                    ' mapped to the empty marker.
                    AddParamDataTable(dtParam, "@SEIKYUSAKI_ID", SqlDbType.Int, IIf(IsNothing(dgvKaiyakuhi.Rows(Ctr).Cells("colSeilyusaki_Kaiyakuhi").Value), "", dgvKaiyakuhi.Rows(Ctr).Cells("colSeilyusaki_Kaiyakuhi").Value))
                    AddParamDataTable(dtParam, "@DEPOSIT_FLG", SqlDbType.SmallInt, "")
                    AddParamDataTable(dtParam, "@DEPOSIT_KBN", SqlDbType.SmallInt, "")
                    AddParamDataTable(dtParam, "@BIKO", SqlDbType.NVarChar, "")
                    AddParamDataTable(dtParam, "@DFG", SqlDbType.SmallInt, 0)
                    ' The same user and the same _CreateDate fill both the create and the update
                    ' fields for every row.
                    AddParamDataTable(dtParam, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(dtParam, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
                    AddParamDataTable(dtParam, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(dtParam, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)
                    'SQLの発行
                    If ExecSqlCommand(command, sql.ToString(), dtParam, _strTimeout) = False Then
                        ' The loop stops at the first failing row; rows inserted before it stay
                        ' executed on the shared command.
                        log.Info(mdlCommandTextWithParameters)
                        Return False
                    End If
                    log.Info(mdlCommandTextWithParameters)
                End If
            Next
        Catch ex As Exception
            ' Exceptions are logged by stack trace only and reported as False.
            log.Error(ex.StackTrace)
            Return False
        End Try
        Return True
    End Function
#End Region

#Region "解約費のDELビジネスを行なう(delKaiyakuhi)"
    ''' <summary>
    ''' 解約費のDELビジネスを行なう
    ''' </summary>
    ''' <param name="command">SqlCommand</param>
    ''' <param name="_strTimeout">タイムアウト時間(単位：秒)</param>
    ''' <returns>True=成功、False=失敗</returns>
    Private Function delKaiyakuhi(ByVal command As SqlCommand _
                       , ByVal _CreateDate As Date _
                       , ByVal _strTimeout As String) As Boolean

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            '使用するSQLの作成
            Dim sql As New StringBuilder()
            ' Removes all class 42 rows for the contract in one statement; it is the counterpart
            ' of insKaiyakuhi.
            sql.Append("DELETE FROM T_KEIYAKU_SEIKYU ")
            sql.Append(" WHERE KEIYAKU_ID = @KEIYAKU_ID")
            sql.Append("   AND KY_SEQ = @KY_SEQ")
            ' The literal 42 in the text must stay equal to the value insKaiyakuhi writes.
            sql.Append("   AND NYUKIN_CLASS = " & 42)

            'パラメータの作成
            Dim dtParam As DataTable = CreateParamDataTable()
            ' Only the contract id and sequence are bound, both taken from the text boxes.
            AddParamDataTable(dtParam, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(dtParam, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)


            'SQLの発行
            If ExecSqlCommand(command, sql.ToString(), dtParam, _strTimeout) = False Then
                ' The command text is logged on failure and on success alike.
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
#End Region

#Region "預り金通常のDELビジネスを行なう(delAzukari)"
    ''' <summary>
    ''' 預り金通常のDELビジネスを行なう
    ''' </summary>
    ''' <param name="command">SqlCommand</param>
    ''' <param name="_strTimeout">タイムアウト時間(単位：秒)</param>
    ''' <returns>True=成功、False=失敗</returns>
    Private Function delAzukari(ByVal command As SqlCommand _
                       , ByVal _CreateDate As Date _
                       , ByVal _strTimeout As String) As Boolean

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            '使用するSQLの作成
            Dim sql As New StringBuilder()
            ' Removes all class 43 rows for the contract in one statement. None of the insert
            ' functions here write class 43, so these rows are only cleared, not rebuilt, by this
            ' code.
            sql.Append("DELETE FROM T_KEIYAKU_SEIKYU ")
            sql.Append(" WHERE KEIYAKU_ID = @KEIYAKU_ID")
            sql.Append("   AND KY_SEQ = @KY_SEQ")
            ' The class is concatenated as literal text, as in the other two deletes.
            sql.Append("   AND NYUKIN_CLASS = " & 43)

            'パラメータの作成
            Dim dtParam As DataTable = CreateParamDataTable()
            AddParamDataTable(dtParam, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(dtParam, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)


            'SQLの発行
            If ExecSqlCommand(command, sql.ToString(), dtParam, _strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)

        Catch ex As Exception
            ' Any exception is logged by stack trace and reported as False.
            log.Error(ex.StackTrace)
            Return False
        End Try
        ' Returned once the delete has run without ExecSqlCommand returning False or an exception
        ' being thrown.
        Return True
    End Function
#End Region


End Class
