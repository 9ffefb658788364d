' Inserts contract billing rows into the database from two grids on the contract entry form, one
' grid per method, using the same insert statement from insKeiyakuSeikyu_SQL for both. Each method
' walks its grid, skips rows whose item cell is blank, builds a fresh parameter table for each
' remaining row and runs the insert on the SqlCommand passed in by the caller. The rows the two
' methods write differ in the fixed class value (3 for dgvJikai, 32 for dgvGyosha) and in which
' columns come from the grid and which are fixed. Both stop at the first failed insert and return
' False, without undoing earlier inserts themselves.
Imports System.Net.NetworkInformation
Imports log4net
Imports System.Text
Imports System.Text.Encoding
Imports System.Transactions
Imports System.Data.SqlClient
Imports ScottPlot


Partial Public Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' [契約管理情報]登録処理
    ''' </summary>
    Private Function insKeiyakuSeikyu_Keiyakusha_Jikai(ByVal command As SqlCommand,
                                   ByVal _seq As Decimal,
                                   ByVal _kyseq As Integer,
                                   ByVal _CreateDate As DateTime,
                                   ByVal _strTimeout As String) As Boolean

        ' The logger is named after the method, so log lines from the two methods can be told
        ' apart.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim sbKeiyakuSeikyuNyukin As New StringBuilder

            ' The statement is built once and reused for every grid row; only the parameter values
            ' change from row to row.
            sbKeiyakuSeikyuNyukin = insKeiyakuSeikyu_SQL()

            Dim dtKYSeikyu As DataTable

            For j As Integer = 0 To dgvJikai.Rows.Count - 1
                ' Rows with a blank or whitespace item cell are skipped entirely, so a grid with
                ' no filled items inserts nothing and the method still returns True.
                If Not String.IsNullOrWhiteSpace(dgvJikai.Rows(j).Cells("cmbJikai_Nyukin").Value) Then
                    ' A new parameter table is made for each row so that values from the previous
                    ' row never carry over into the next insert.
                    dtKYSeikyu = CreateParamDataTable()

                    AddParamDataTable(dtKYSeikyu, "@KEIYAKU_ID", SqlDbType.Int, _seq)
                    AddParamDataTable(dtKYSeikyu, "@KY_SEQ", SqlDbType.SmallInt, _kyseq)
                    ' The fixed class 3 marks these rows as coming from dgvJikai, apart from the
                    ' rows written by insKeiyakuSeikyu_Gyosha with 32.
                    AddParamDataTable(dtKYSeikyu, "@NYUKIN_CLASS", SqlDbType.SmallInt, 3)
                    ' Integer.Parse throws on non-numeric text, which lands in the Catch block and
                    ' makes the method return False.
                    AddParamDataTable(dtKYSeikyu, "@NYUKIN_ITEM", SqlDbType.SmallInt, Integer.Parse(dgvJikai.Rows(j).Cells("cmbJikai_Nyukin").Value))
                    If IsNothing(dgvJikai.Rows(j).Cells("txtJikai_Seikyugaku").Value) Then
                        AddParamDataTable(dtKYSeikyu, "@SEIKYU_GAKU", SqlDbType.Decimal, "")
                    Else
                        ' The IsNothing check has to stay outside IIf, because IIf evaluates both
                        ' branches and calling ToString on Nothing would throw. A cell that is
                        ' Nothing or only whitespace becomes an empty string; any other value is
                        ' passed unchanged.
                        AddParamDataTable(dtKYSeikyu, "@SEIKYU_GAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvJikai.Rows(j).Cells("txtJikai_Seikyugaku").Value.ToString), "", dgvJikai.Rows(j).Cells("txtJikai_Seikyugaku").Value))
                    End If
                    If IsNothing(dgvJikai.Rows(j).Cells("cmbJikai_Zeikubun").Value) Then
                        AddParamDataTable(dtKYSeikyu, "@TAX_KBN", SqlDbType.SmallInt, "")
                    Else
                        AddParamDataTable(dtKYSeikyu, "@TAX_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvJikai.Rows(j).Cells("cmbJikai_Zeikubun").Value.ToString), "", dgvJikai.Rows(j).Cells("cmbJikai_Zeikubun").Value))
                    End If
                    If IsNothing(dgvJikai.Rows(j).Cells("cmbJikai_Zeiritsu").Value) Then
                        AddParamDataTable(dtKYSeikyu, "@TAX_RATE", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(dtKYSeikyu, "@TAX_RATE", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvJikai.Rows(j).Cells("cmbJikai_Zeiritsu").Value.ToString), "", dgvJikai.Rows(j).Cells("cmbJikai_Zeiritsu").Value))
                    End If
                    If IsNothing(dgvJikai.Rows(j).Cells("txtJikai_Zeigaku").Value) Then
                        AddParamDataTable(dtKYSeikyu, "@TAX_GAKU", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(dtKYSeikyu, "@TAX_GAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvJikai.Rows(j).Cells("txtJikai_Zeigaku").Value.ToString), "", dgvJikai.Rows(j).Cells("txtJikai_Zeigaku").Value))
                    End If
                    If IsNothing(dgvJikai.Rows(j).Cells("cmbJikai_Nyukinkubun").Value) Then
                        AddParamDataTable(dtKYSeikyu, "@NYUKIN_KBN", SqlDbType.SmallInt, "")
                    Else
                        AddParamDataTable(dtKYSeikyu, "@NYUKIN_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvJikai.Rows(j).Cells("cmbJikai_Nyukinkubun").Value.ToString), "", dgvJikai.Rows(j).Cells("cmbJikai_Nyukinkubun").Value))
                    End If
                    If IsNothing(dgvJikai.Rows(j).Cells("cmbJikai_Seikyutsuki").Value) Then
                        AddParamDataTable(dtKYSeikyu, "@SEIKYU_MONTH_KBN", SqlDbType.SmallInt, "")
                    Else
                        AddParamDataTable(dtKYSeikyu, "@SEIKYU_MONTH_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvJikai.Rows(j).Cells("cmbJikai_Seikyutsuki").Value.ToString), "", dgvJikai.Rows(j).Cells("cmbJikai_Seikyutsuki").Value))
                    End If
                    If IsNothing(dgvJikai.Rows(j).Cells("txtJikai_Tsuki").Value) Then
                        AddParamDataTable(dtKYSeikyu, "@MONTH_CNT", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(dtKYSeikyu, "@MONTH_CNT", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvJikai.Rows(j).Cells("txtJikai_Tsuki").Value.ToString), "", dgvJikai.Rows(j).Cells("txtJikai_Tsuki").Value))
                    End If
                    ' No execution date is set for these rows, while insKeiyakuSeikyu_Gyosha fills
                    ' it from the grid.
                    AddParamDataTable(dtKYSeikyu, "@SEIKYU_EXEC_DATE", SqlDbType.DateTime, "")
                    ' Only Nothing is turned into an empty string here; a whitespace string is
                    ' passed on as it is, unlike the columns above.
                    AddParamDataTable(dtKYSeikyu, "@SEIKYUSAKI_ID", SqlDbType.Int, IIf(IsNothing(dgvJikai.Rows(j).Cells("txtJikai_Seikyu").Value), "", dgvJikai.Rows(j).Cells("txtJikai_Seikyu").Value))
                    ' The deposit flag is fixed at 0 for these rows, whereas
                    ' insKeiyakuSeikyu_Gyosha passes an empty string.
                    AddParamDataTable(dtKYSeikyu, "@DEPOSIT_FLG", SqlDbType.SmallInt, 0)
                    AddParamDataTable(dtKYSeikyu, "@DEPOSIT_KBN", SqlDbType.SmallInt, "")
                    AddParamDataTable(dtKYSeikyu, "@BIKO", SqlDbType.NVarChar, "")
                    AddParamDataTable(dtKYSeikyu, "@DFG", SqlDbType.SmallInt, 0)
                    AddParamDataTable(dtKYSeikyu, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    ' The same _CreateDate is used for both creation and update times, so all rows
                    ' from one call share one timestamp.
                    AddParamDataTable(dtKYSeikyu, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
                    AddParamDataTable(dtKYSeikyu, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(dtKYSeikyu, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)

                    ' Every insert runs on the caller's command, so it takes part in whatever
                    ' connection and transaction that command carries.
                    If Not ExecSqlCommand(command, sbKeiyakuSeikyuNyukin.ToString, dtKYSeikyu, _strTimeout) Then
                        ' 登録処理に失敗した場合
                        log.Info(mdlCommandTextWithParameters)
                        ' Rows inserted before the failing one are not removed here; the caller
                        ' decides what happens to them.
                        Return False
                    End If

                    log.Info(mdlCommandTextWithParameters)
                End If
            Next
        Catch ex As Exception
            ' Any exception, such as a parse failure, is shown to the user, its stack trace is
            ' logged, and the method reports failure instead of throwing.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try

        ' True means every row with a filled item cell was inserted, or that there were no such
        ' rows.
        Return True

    End Function

    ''' <summary>
    ''' [契約管理情報]登録業者処理
    ''' </summary>
    Private Function insKeiyakuSeikyu_Gyosha(ByVal command As SqlCommand,
                                   ByVal _seq As Decimal,
                                   ByVal _kyseq As Integer,
                                   ByVal _CreateDate As DateTime,
                                   ByVal _strTimeout As String) As Boolean

        ' Same pattern as insKeiyakuSeikyu_Keiyakusha_Jikai, but reads dgvGyosha and writes rows
        ' with class 32.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim sbKeiyakuSeikyuNyukin As New StringBuilder

            sbKeiyakuSeikyuNyukin = insKeiyakuSeikyu_SQL()

            Dim dtKYNyukin As DataTable

            For j As Integer = 0 To dgvGyosha.Rows.Count - 1
                ' The same skip rule applies: a blank item cell means the row is not inserted.
                If Not String.IsNullOrWhiteSpace(dgvGyosha.Rows(j).Cells("cmbGyosha_Nyukin").Value) Then

                    dtKYNyukin = CreateParamDataTable()

                    AddParamDataTable(dtKYNyukin, "@KEIYAKU_ID", SqlDbType.Int, _seq)
                    AddParamDataTable(dtKYNyukin, "@KY_SEQ", SqlDbType.SmallInt, _kyseq)
                    ' The fixed class 32 sets these rows apart from the class 3 rows written from
                    ' dgvJikai.
                    AddParamDataTable(dtKYNyukin, "@NYUKIN_CLASS", SqlDbType.SmallInt, 32)
                    ' Non-numeric item text throws here and ends the method through the Catch
                    ' block with False.
                    AddParamDataTable(dtKYNyukin, "@NYUKIN_ITEM", SqlDbType.SmallInt, Integer.Parse(dgvGyosha.Rows(j).Cells("cmbGyosha_Nyukin").Value))
                    If IsNothing(dgvGyosha.Rows(j).Cells("txtGyosha_Kingaku").Value) Then
                        AddParamDataTable(dtKYNyukin, "@SEIKYU_GAKU", SqlDbType.Decimal, "")
                    Else
                        ' The amount comes from the txtGyosha_Kingaku cell, with Nothing or
                        ' whitespace turned into an empty string, as in the other method.
                        AddParamDataTable(dtKYNyukin, "@SEIKYU_GAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvGyosha.Rows(j).Cells("txtGyosha_Kingaku").Value.ToString), "", dgvGyosha.Rows(j).Cells("txtGyosha_Kingaku").Value))
                    End If
                    If IsNothing(dgvGyosha.Rows(j).Cells("cmbGyosha_Zeikubun").Value) Then
                        AddParamDataTable(dtKYNyukin, "@TAX_KBN", SqlDbType.SmallInt, "")
                    Else
                        AddParamDataTable(dtKYNyukin, "@TAX_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvGyosha.Rows(j).Cells("cmbGyosha_Zeikubun").Value.ToString), "", dgvGyosha.Rows(j).Cells("cmbGyosha_Zeikubun").Value))
                    End If
                    If IsNothing(dgvGyosha.Rows(j).Cells("cmbGyosha_Zeiritsu").Value) Then
                        AddParamDataTable(dtKYNyukin, "@TAX_RATE", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(dtKYNyukin, "@TAX_RATE", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvGyosha.Rows(j).Cells("cmbGyosha_Zeiritsu").Value.ToString), "", dgvGyosha.Rows(j).Cells("cmbGyosha_Zeiritsu").Value))
                    End If
                    If IsNothing(dgvGyosha.Rows(j).Cells("txtGyosha_Zeigaku").Value) Then
                        AddParamDataTable(dtKYNyukin, "@TAX_GAKU", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(dtKYNyukin, "@TAX_GAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvGyosha.Rows(j).Cells("txtGyosha_Zeigaku").Value.ToString), "", dgvGyosha.Rows(j).Cells("txtGyosha_Zeigaku").Value))
                    End If
                    If IsNothing(dgvGyosha.Rows(j).Cells("cmbGyosha_Nyukinkubun").Value) Then
                        AddParamDataTable(dtKYNyukin, "@NYUKIN_KBN", SqlDbType.SmallInt, "")
                    Else
                        AddParamDataTable(dtKYNyukin, "@NYUKIN_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvGyosha.Rows(j).Cells("cmbGyosha_Nyukinkubun").Value.ToString), "", dgvGyosha.Rows(j).Cells("cmbGyosha_Nyukinkubun").Value))
                    End If
                    ' The billing-month setting and month count are always empty for these rows;
                    ' only dgvJikai rows supply them.
                    AddParamDataTable(dtKYNyukin, "@SEIKYU_MONTH_KBN", SqlDbType.SmallInt, "")
                    AddParamDataTable(dtKYNyukin, "@MONTH_CNT", SqlDbType.Decimal, "")
                    ' A non-Nothing date cell is passed as text in yyyy/MM/dd format, so any time
                    ' of day is dropped before it goes into the DateTime parameter.
                    AddParamDataTable(dtKYNyukin, "@SEIKYU_EXEC_DATE", SqlDbType.DateTime, IIf(IsNothing(dgvGyosha.Rows(j).Cells("txtGyosha_Jikkou").Value), "", Format(dgvGyosha.Rows(j).Cells("txtGyosha_Jikkou").Value, "yyyy/MM/dd")))
                    ' The billing target comes from the txtGyosha_Shiharai cell, and only Nothing
                    ' is turned into an empty string.
                    AddParamDataTable(dtKYNyukin, "@SEIKYUSAKI_ID", SqlDbType.Int, IIf(IsNothing(dgvGyosha.Rows(j).Cells("txtGyosha_Shiharai").Value), "", dgvGyosha.Rows(j).Cells("txtGyosha_Shiharai").Value))
                    ' The deposit flag is an empty string here, unlike the fixed 0 used for
                    ' dgvJikai rows.
                    AddParamDataTable(dtKYNyukin, "@DEPOSIT_FLG", SqlDbType.SmallInt, "")
                    AddParamDataTable(dtKYNyukin, "@DEPOSIT_KBN", SqlDbType.SmallInt, "")
                    AddParamDataTable(dtKYNyukin, "@BIKO", SqlDbType.NVarChar, "")
                    AddParamDataTable(dtKYNyukin, "@DFG", SqlDbType.SmallInt, 0)
                    AddParamDataTable(dtKYNyukin, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(dtKYNyukin, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
                    AddParamDataTable(dtKYNyukin, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(dtKYNyukin, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)

                    ' The insert runs on the same caller-supplied command, and the first failure
                    ' stops the loop.
                    If Not ExecSqlCommand(command, sbKeiyakuSeikyuNyukin.ToString, dtKYNyukin, _strTimeout) Then
                        ' 登録処理に失敗した場合
                        log.Info(mdlCommandTextWithParameters)
                        Return False
                    End If

                    ' Each successful insert is logged with its command text and parameters.
                    log.Info(mdlCommandTextWithParameters)
                End If
            Next
        Catch ex As Exception
            ' Exceptions are shown to the user and logged by stack trace only, and the method
            ' returns False.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try

        ' True also covers a grid in which no row had a filled item cell.
        Return True

    End Function

End Class
