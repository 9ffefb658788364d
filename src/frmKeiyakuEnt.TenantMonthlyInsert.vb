' Inserts a contract's tenant rows and two sets of billing-amount rows, reading each from a grid
' on the form and running one parameterised INSERT per grid row through the caller's SqlCommand.
' Each method builds its SQL text once and loops over its grid, skipping rows whose key cell is
' blank. For every kept row it fills a fresh parameter table through CreateParamDataTable and
' AddParamDataTable, then hands it to ExecSqlCommand with the caller's timeout. All three methods
' take the same contract id, contract sequence and creation timestamp, and they stamp every row
' with the logged-in user id. Each stops and returns False at the first failed row or exception,
' and rows already inserted in that call are not removed here.
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Text
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Partial Public Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

#Region "Methods"

    ''' <summary>
    ''' T_KEIYAKU_TENANT INSERT
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="_seq"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function insKeiyakuChinshaku(ByVal command As SqlCommand, ByVal _seq As Decimal, ByVal _kyseq As Integer, ByVal _CreateDate As Date, ByVal _strTimeout As String) As Boolean

        ' The logger is named after the current method, so each method's entries are grouped under
        ' its own name.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)

        Try

            ' The column list and the VALUES placeholders must stay in the same order, and each
            ' placeholder name must match a parameter added in the loop below.
            Dim sbSql As New StringBuilder
                sbSql.Append("INSERT INTO T_KEIYAKU_TENANT ")
                sbSql.Append("(KEIYAKU_ID")
                sbSql.Append(",KY_SEQ")
                sbSql.Append(",SEQ_NO")
                sbSql.Append(",KYS_ID")
                sbSql.Append(",TENANT_FLG")
                sbSql.Append(",DFG")
                sbSql.Append(",CREATEID")
                sbSql.Append(",CREATEDATE")
                sbSql.Append(",UPDATEID")
                sbSql.Append(",UPDATETIME")
                sbSql.Append(" ) VALUES ")
                sbSql.Append("(@KEIYAKU_ID")
                sbSql.Append(",@KY_SEQ")
                sbSql.Append(",@SEQ_NO")
                sbSql.Append(",@KYS_ID")
                sbSql.Append(",@TENANT_FLG")
                sbSql.Append(",@DFG")
                sbSql.Append(",@CREATEID")
                sbSql.Append(",@CREATEDATE")
                sbSql.Append(",@UPDATEID")
                sbSql.Append(",@UPDATETIME")
                sbSql.Append(" ) ")

                Dim dt As DataTable
                ' The loop index also sets SEQ_NO as i + 1, so skipped blank rows leave gaps; with
                ' rows 0 and 2 filled and row 1 blank, the inserted SEQ_NO values are 1 and 3.
                For i As Integer = 0 To dgvKys.Rows.Count - 1

                    '空行は除く（KYS_IDが無い場合）
                    If Not String.IsNullOrWhiteSpace(dgvKys.Rows(i).Cells("txtBase_kys_id").Value) Then

                        ' A new parameter table is built for each row so that no values from the
                        ' previous row carry over into this INSERT.
                        dt = CreateParamDataTable()

                        AddParamDataTable(dt, "@KEIYAKU_ID", SqlDbType.Int, _seq)
                        AddParamDataTable(dt, "@KY_SEQ", SqlDbType.SmallInt, _kyseq)
                        AddParamDataTable(dt, "@SEQ_NO", SqlDbType.SmallInt, i + 1)
                        ' Integer.Parse throws on a non-numeric id; the Catch below then shows the
                        ' message and the method returns False.
                        AddParamDataTable(dt, "@KYS_ID", SqlDbType.Int, Integer.Parse(dgvKys.Rows(i).Cells("txtBase_kys_id").Value))
                        ' The flag is 1 only when the checkbox value equals True; an unchecked or
                        ' unset cell gives 0.
                        AddParamDataTable(dt, "@TENANT_FLG", SqlDbType.SmallInt, IIf(dgvKys.Rows(i).Cells("chkBase_tenant_flg").Value = True, 1, 0))
                        ' New rows always start with DFG 0.
                        AddParamDataTable(dt, "@DFG", SqlDbType.SmallInt, 0)
                        AddParamDataTable(dt, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                        ' The same timestamp fills both CREATEDATE and UPDATETIME, so a freshly
                        ' inserted row shows identical create and update times.
                        AddParamDataTable(dt, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
                        AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                        AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)

                        ' The command text with its parameters is logged at Info level whether the
                        ' row succeeds or fails, so a failing row is recorded before the method
                        ' returns False.
                        If Not ExecSqlCommand(command, sbSql.ToString, dt, _strTimeout) Then
                            log.Info(mdlCommandTextWithParameters)
                            Return False
                        Else
                            log.Info(mdlCommandTextWithParameters)
                        End If

                    End If

                Next

        Catch ex As Exception
            ' Any exception, such as a parse failure, is shown to the user and its stack trace is
            ' logged, and the False return tells the caller to stop.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try

        ' True is also returned when the grid has no rows or only blank rows, in which case
        ' nothing is inserted.
        Return True

    End Function

    ''' <summary>
    ''' T_KEIYAKU_SEIKYU_KINGAKU INSERT
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="_seq"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function insKeiyakuSeikyu_Yokutsuki(ByVal command As SqlCommand, ByVal _seq As Decimal, ByVal _kyseq As Integer, ByVal _CreateDate As Date, ByVal _strTimeout As String) As Boolean

        ' Builds one billing-amount row per filled row of dgvYokutsuki, using the same steps and
        ' failure handling as the tenant insert.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)

        Try

            Dim sbSql As New StringBuilder
            ' The SQL comes from insKeiyakuSeikyu_SQL, which the next method also uses, so the
            ' parameter names added below must match its placeholders; the empty StringBuilder
            ' created above is replaced.
            sbSql = insKeiyakuSeikyu_SQL()

            Dim dt As DataTable
            ' Unlike the tenant insert, no SEQ_NO is derived from the row index here.
            For i As Integer = 0 To dgvYokutsuki.Rows.Count - 1

                '空行は除く（入金項目が無い場合）
                If Not String.IsNullOrWhiteSpace(dgvYokutsuki.Rows(i).Cells("cmbYokutsuki_Nyukin").Value) Then

                    dt = CreateParamDataTable()

                    AddParamDataTable(dt, "@KEIYAKU_ID", SqlDbType.Int, _seq)
                    AddParamDataTable(dt, "@KY_SEQ", SqlDbType.SmallInt, _kyseq)
                    ' NYUKIN_CLASS is fixed at 2, the same value the next method writes.
                    AddParamDataTable(dt, "@NYUKIN_CLASS", SqlDbType.SmallInt, 2)
                    ' A payment-item value that is not a valid integer throws here and ends the
                    ' method through the Catch.
                    AddParamDataTable(dt, "@NYUKIN_ITEM", SqlDbType.SmallInt, Integer.Parse(dgvYokutsuki.Rows(i).Cells("cmbYokutsuki_Nyukin").Value))
                    ' Each optional column follows the same rule: a Nothing or whitespace-only
                    ' cell becomes an empty string, otherwise the raw cell value is passed. For
                    ' example, a cell holding "  " is passed as "". The outer If is needed because
                    ' calling ToString on a Nothing value would throw.
                    If IsNothing(dgvYokutsuki.Rows(i).Cells("txtYokutsuki_Seikyugaku").Value) Then
                        AddParamDataTable(dt, "@SEIKYU_GAKU", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(dt, "@SEIKYU_GAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvYokutsuki.Rows(i).Cells("txtYokutsuki_Seikyugaku").Value.ToString), "", dgvYokutsuki.Rows(i).Cells("txtYokutsuki_Seikyugaku").Value))
                    End If
                    If IsNothing(dgvYokutsuki.Rows(i).Cells("cmbYokutsuki_Zeikubun").Value) Then
                        AddParamDataTable(dt, "@TAX_KBN", SqlDbType.SmallInt, "")
                    Else
                        AddParamDataTable(dt, "@TAX_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvYokutsuki.Rows(i).Cells("cmbYokutsuki_Zeikubun").Value.ToString), "", dgvYokutsuki.Rows(i).Cells("cmbYokutsuki_Zeikubun").Value))
                    End If
                    If IsNothing(dgvYokutsuki.Rows(i).Cells("cmbYokutsuki_Zeiritsu").Value) Then
                        AddParamDataTable(dt, "@TAX_RATE", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(dt, "@TAX_RATE", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvYokutsuki.Rows(i).Cells("cmbYokutsuki_Zeiritsu").Value.ToString), "", dgvYokutsuki.Rows(i).Cells("cmbYokutsuki_Zeiritsu").Value))
                    End If
                    If IsNothing(dgvYokutsuki.Rows(i).Cells("txtYokutsuki_Zeigaku").Value) Then
                        AddParamDataTable(dt, "@TAX_GAKU", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(dt, "@TAX_GAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvYokutsuki.Rows(i).Cells("txtYokutsuki_Zeigaku").Value.ToString), "", dgvYokutsuki.Rows(i).Cells("txtYokutsuki_Zeigaku").Value))
                    End If
                    If IsNothing(dgvYokutsuki.Rows(i).Cells("cmbYokutsuki_Nyukinkubun").Value) Then
                        AddParamDataTable(dt, "@NYUKIN_KBN", SqlDbType.SmallInt, "")
                    Else
                        AddParamDataTable(dt, "@NYUKIN_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvYokutsuki.Rows(i).Cells("cmbYokutsuki_Nyukinkubun").Value.ToString), "", dgvYokutsuki.Rows(i).Cells("cmbYokutsuki_Nyukinkubun").Value))
                    End If
                    If IsNothing(dgvYokutsuki.Rows(i).Cells("cmbYokutsuki_Seikyutsuki").Value) Then
                        AddParamDataTable(dt, "@SEIKYU_MONTH_KBN", SqlDbType.SmallInt, "")
                    Else
                        AddParamDataTable(dt, "@SEIKYU_MONTH_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvYokutsuki.Rows(i).Cells("cmbYokutsuki_Seikyutsuki").Value.ToString), "", dgvYokutsuki.Rows(i).Cells("cmbYokutsuki_Seikyutsuki").Value))
                    End If
                    ' These columns always receive an empty string for rows from this grid.
                    AddParamDataTable(dt, "@MONTH_CNT", SqlDbType.Decimal, "")
                    AddParamDataTable(dt, "@SEIKYU_EXEC_DATE", SqlDbType.DateTime, "")
                    ' This check tests only for Nothing, so a whitespace-only value is passed
                    ' through unchanged, unlike the columns above.
                    AddParamDataTable(dt, "@SEIKYUSAKI_ID", SqlDbType.Int, IIf(IsNothing(dgvYokutsuki.Rows(i).Cells("txtYokutsuki_Seikyu").Value), "", dgvYokutsuki.Rows(i).Cells("txtYokutsuki_Seikyu").Value))
                    AddParamDataTable(dt, "@DEPOSIT_FLG", SqlDbType.SmallInt, "")
                    AddParamDataTable(dt, "@DEPOSIT_KBN", SqlDbType.SmallInt, "")
                    AddParamDataTable(dt, "@BIKO", SqlDbType.NVarChar, "")
                    ' DFG starts at 0, and the audit columns get the login user id and the shared
                    ' timestamp, as in the tenant insert.
                    AddParamDataTable(dt, "@DFG", SqlDbType.SmallInt, 0)
                    AddParamDataTable(dt, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(dt, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
                    AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)

                    ' Both outcomes are logged, and on failure the method returns at once, leaving
                    ' any remaining rows unprocessed.
                    If Not ExecSqlCommand(command, sbSql.ToString, dt, _strTimeout) Then
                        log.Info(mdlCommandTextWithParameters)
                        Return False
                    Else
                        log.Info(mdlCommandTextWithParameters)
                    End If

                End If

            Next

        Catch ex As Exception
            ' Exceptions from parsing or execution are reported to the user and logged, and the
            ' caller receives False.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try

        ' True is returned when every kept row was inserted, or when there was no row to insert.
        Return True

    End Function

    ''' <summary>
    ''' T_KEIYAKU_SEIKYU_KINGAKU INSERT (次回以降)
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="_seq"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function insKeiyakuSeikyu_Yokutsuki_Jikai(ByVal command As SqlCommand, ByVal _seq As Decimal, ByVal _kyseq As Integer, ByVal _CreateDate As Date, ByVal _strTimeout As String) As Boolean

        ' Mirrors insKeiyakuSeikyu_Yokutsuki but reads dgvJikaiMaitsuki, so a change to either
        ' method's column handling usually needs the same change in the other.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)

        Try

            Dim sbSql As New StringBuilder
            ' The shared SQL text means this method and the previous one must add exactly the same
            ' set of parameter names.
            sbSql = insKeiyakuSeikyu_SQL()

            Dim dt As DataTable
            ' Rows are skipped when the payment-item combo cell is blank.
            For i As Integer = 0 To dgvJikaiMaitsuki.Rows.Count - 1

                '空行は除く（入金項目が無い場合）
                If Not String.IsNullOrWhiteSpace(dgvJikaiMaitsuki.Rows(i).Cells("cmbJikaiMaitsuki_Nyukin").Value) Then

                    dt = CreateParamDataTable()

                    AddParamDataTable(dt, "@KEIYAKU_ID", SqlDbType.Int, _seq)
                    AddParamDataTable(dt, "@KY_SEQ", SqlDbType.SmallInt, _kyseq)
                    ' NYUKIN_CLASS is 2 here as well, so rows written by the two billing methods
                    ' do not differ in this column.
                    AddParamDataTable(dt, "@NYUKIN_CLASS", SqlDbType.SmallInt, 2)
                    ' A payment-item value that is not a valid integer throws here, and the Catch
                    ' returns False.
                    AddParamDataTable(dt, "@NYUKIN_ITEM", SqlDbType.SmallInt, Integer.Parse(dgvJikaiMaitsuki.Rows(i).Cells("cmbJikaiMaitsuki_Nyukin").Value))
                    ' As in the previous method, a Nothing or whitespace-only cell is sent as an
                    ' empty string and any other value is passed unchanged; the Nothing test must
                    ' come first because ToString is called on the value.
                    If IsNothing(dgvJikaiMaitsuki.Rows(i).Cells("txtJikaiMaitsuki_Seikyugaku").Value) Then
                        AddParamDataTable(dt, "@SEIKYU_GAKU", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(dt, "@SEIKYU_GAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvJikaiMaitsuki.Rows(i).Cells("txtJikaiMaitsuki_Seikyugaku").Value.ToString), "", dgvJikaiMaitsuki.Rows(i).Cells("txtJikaiMaitsuki_Seikyugaku").Value))
                    End If
                    If IsNothing(dgvJikaiMaitsuki.Rows(i).Cells("cmbJikaiMaitsuki_Zeikubun").Value) Then
                        AddParamDataTable(dt, "@TAX_KBN", SqlDbType.SmallInt, "")
                    Else
                        AddParamDataTable(dt, "@TAX_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvJikaiMaitsuki.Rows(i).Cells("cmbJikaiMaitsuki_Zeikubun").Value.ToString), "", dgvJikaiMaitsuki.Rows(i).Cells("cmbJikaiMaitsuki_Zeikubun").Value))
                    End If
                    If IsNothing(dgvJikaiMaitsuki.Rows(i).Cells("cmbJikaiMaitsuki_Zeiritsu").Value) Then
                        AddParamDataTable(dt, "@TAX_RATE", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(dt, "@TAX_RATE", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvJikaiMaitsuki.Rows(i).Cells("cmbJikaiMaitsuki_Zeiritsu").Value.ToString), "", dgvJikaiMaitsuki.Rows(i).Cells("cmbJikaiMaitsuki_Zeiritsu").Value))
                    End If
                    If IsNothing(dgvJikaiMaitsuki.Rows(i).Cells("txtJikaiMaitsuki_Zeigaku").Value) Then
                        AddParamDataTable(dt, "@TAX_GAKU", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(dt, "@TAX_GAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvJikaiMaitsuki.Rows(i).Cells("txtJikaiMaitsuki_Zeigaku").Value.ToString), "", dgvJikaiMaitsuki.Rows(i).Cells("txtJikaiMaitsuki_Zeigaku").Value))
                    End If
                    If IsNothing(dgvJikaiMaitsuki.Rows(i).Cells("cmbJikaiMaitsuki_Nyukinkubun").Value) Then
                        AddParamDataTable(dt, "@NYUKIN_KBN", SqlDbType.SmallInt, "")
                    Else
                        AddParamDataTable(dt, "@NYUKIN_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvJikaiMaitsuki.Rows(i).Cells("cmbJikaiMaitsuki_Nyukinkubun").Value.ToString), "", dgvJikaiMaitsuki.Rows(i).Cells("cmbJikaiMaitsuki_Nyukinkubun").Value))
                    End If
                    If IsNothing(dgvJikaiMaitsuki.Rows(i).Cells("cmbJikaiMaitsuki_Seikyutsuki").Value) Then
                        AddParamDataTable(dt, "@SEIKYU_MONTH_KBN", SqlDbType.SmallInt, "")
                    Else
                        AddParamDataTable(dt, "@SEIKYU_MONTH_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvJikaiMaitsuki.Rows(i).Cells("cmbJikaiMaitsuki_Seikyutsuki").Value.ToString), "", dgvJikaiMaitsuki.Rows(i).Cells("cmbJikaiMaitsuki_Seikyutsuki").Value))
                    End If
                    ' Month count, execution date, the deposit columns and the remark are always
                    ' sent as empty strings for these rows.
                    AddParamDataTable(dt, "@MONTH_CNT", SqlDbType.Decimal, "")
                    AddParamDataTable(dt, "@SEIKYU_EXEC_DATE", SqlDbType.DateTime, "")
                    ' Only Nothing is mapped to an empty string here, so whitespace in this cell
                    ' reaches the parameter as is.
                    AddParamDataTable(dt, "@SEIKYUSAKI_ID", SqlDbType.Int, IIf(IsNothing(dgvJikaiMaitsuki.Rows(i).Cells("txtJikaiMaitsuki_Seikyu").Value), "", dgvJikaiMaitsuki.Rows(i).Cells("txtJikaiMaitsuki_Seikyu").Value))
                    AddParamDataTable(dt, "@DEPOSIT_FLG", SqlDbType.SmallInt, "")
                    AddParamDataTable(dt, "@DEPOSIT_KBN", SqlDbType.SmallInt, "")
                    AddParamDataTable(dt, "@BIKO", SqlDbType.NVarChar, "")
                    AddParamDataTable(dt, "@DFG", SqlDbType.SmallInt, 0)
                    AddParamDataTable(dt, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(dt, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
                    AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)

                    ' Each row is executed on the same command object the caller passed in, and
                    ' the first failure ends the loop with False.
                    If Not ExecSqlCommand(command, sbSql.ToString, dt, _strTimeout) Then
                        log.Info(mdlCommandTextWithParameters)
                        Return False
                    Else
                        log.Info(mdlCommandTextWithParameters)
                    End If

                End If

            Next

        Catch ex As Exception
            ' The message box appears for any exception raised while building or executing the
            ' rows of this grid.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try

        ' Reaching this line means no kept row failed, including the case where the grid had no
        ' filled rows.
        Return True

    End Function

#End Region

End Class
