' Two form methods save the charge rows of two grids as contract billing records for one contract
' and renewal sequence. Each scans its grid, skips rows with no payment item chosen, and builds a
' fresh parameter table per row from the cell values plus shared audit fields. It then runs a
' prebuilt INSERT through the caller's SqlCommand. The next-month grid also writes a second,
' free-rent record per row, while the contractor grid writes only the billing record. Each method
' returns False at the first failed insert or exception, leaving earlier rows' inserts as they
' were, and returns True otherwise.
Imports System.Text
Imports System.Data.SqlClient

Imports System.Reflection

Partial Public Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 契約請求
    ''' <summary>
    ''' <param name="command">コマンド設定</param>
    ''' <param name="_seq">契約SEQ</param>
    ''' <param name="_kyseq">契約更新SEQ</param>
    ''' <param name="_CreateDate">システム日付</param>
    ''' <param name="_strTimeout">タイムアウト秒数</param>
    ''' <returns>結果(True:成功 False:失敗)</returns>
    Private Function insKeiyakuSeikyu_Tougetsu_Jikai(command As SqlCommand, _seq As Decimal, _kyseq As Integer, _CreateDate As DateTime, _strTimeout As String) As Boolean
        ' The logger is named after this method, so the SQL text logged below can be traced to the
        ' next-month grid.
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            ' Both builders are replaced by the SQL helpers just below. Each statement is built
            ' once and reused for every row, since only the parameter tables change per row.
            Dim sql = New StringBuilder
            Dim sql2 = New StringBuilder
            'INSERT文作成
            sql = insKeiyakuSeikyu_SQL()
            sql2 = insKeiyakuSeikyuFree_SQL()

            With Me
                Dim _memo As DataTable
                Dim _memo2 As DataTable

                ' Rows are handled in grid order. A zero-row grid skips the loop and the method
                ' returns True without running any SQL.
                For r As Integer = 0 To .dgvJikaiMaitsuki.Rows.Count - 1

                    ' A row whose payment item combo is Nothing or whitespace is skipped entirely:
                    ' neither the billing insert nor the free-rent insert runs for it.
                    If String.IsNullOrWhiteSpace(.dgvJikaiMaitsuki.Rows(r).Cells("cmbJikaiMaitsuki_Nyukin").Value) Then
                    Else

                        ' Fresh tables are created for every row so that no parameter from the
                        ' previous row carries over. _memo feeds the billing INSERT and _memo2
                        ' feeds the free-rent INSERT.
                        _memo = CommonMdl.CreateParamDataTable
                        _memo2 = CommonMdl.CreateParamDataTable

                        ' The contract ID, renewal sequence, payment class and payment item go
                        ' into both tables, which ties each free-rent record to its billing
                        ' record.
                        CommonMdl.AddParamDataTable(_memo, "@KEIYAKU_ID", SqlDbType.Int, _seq)
                        CommonMdl.AddParamDataTable(_memo2, "@KEIYAKU_ID", SqlDbType.Int, _seq)

                        CommonMdl.AddParamDataTable(_memo, "@KY_SEQ", SqlDbType.SmallInt, _kyseq)
                        CommonMdl.AddParamDataTable(_memo2, "@KY_SEQ", SqlDbType.SmallInt, _kyseq)

                        ' The payment class is fixed at 1 for every row of this grid. The
                        ' contractor method instead picks 3 or 31.
                        CommonMdl.AddParamDataTable(_memo, "@NYUKIN_CLASS", SqlDbType.SmallInt, 1)
                        CommonMdl.AddParamDataTable(_memo2, "@NYUKIN_CLASS", SqlDbType.SmallInt, 1)

                        ' The combo value is parsed as an integer. A non-numeric value throws,
                        ' which lands in the Catch, shows a message box and returns False. Rows
                        ' inserted before it stay inserted.
                        CommonMdl.AddParamDataTable(_memo, "@NYUKIN_ITEM", SqlDbType.SmallInt, Integer.Parse(.dgvJikaiMaitsuki.Rows(r).Cells("cmbJikaiMaitsuki_Nyukin").Value))
                        CommonMdl.AddParamDataTable(_memo2, "@NYUKIN_ITEM", SqlDbType.SmallInt, Integer.Parse(.dgvJikaiMaitsuki.Rows(r).Cells("cmbJikaiMaitsuki_Nyukin").Value))


                        ' A cell that is Nothing and a cell that is only whitespace both end up as
                        ' an empty string, so the parameter table sees the two cases alike.
                        If IsNothing(.dgvJikaiMaitsuki.Rows(r).Cells("txtJikaiMaitsuki_Seikyugaku").Value) Then
                            CommonMdl.AddParamDataTable(_memo, "@SEIKYU_GAKU", SqlDbType.Decimal, "")
                        Else
                            ' ar holds the cell's own value, not its ToString, and nothing is
                            ' trimmed. A cell of " 500 " is not whitespace-only, so it is passed
                            ' as " 500 ", while "   " becomes "".
                            Dim ar = If(String.IsNullOrWhiteSpace(.dgvJikaiMaitsuki.Rows(r).Cells("txtJikaiMaitsuki_Seikyugaku").Value.ToString), "", .dgvJikaiMaitsuki.Rows(r).Cells("txtJikaiMaitsuki_Seikyugaku").Value)
                            CommonMdl.AddParamDataTable(_memo, "@SEIKYU_GAKU", SqlDbType.Decimal, ar)
                        End If

                        If IsNothing(.dgvJikaiMaitsuki.Rows(r).Cells("cmbJikaiMaitsuki_Zeikubun").Value) Then
                            CommonMdl.AddParamDataTable(_memo, "@TAX_KBN", SqlDbType.SmallInt, "")
                        Else
                            Dim ar = If(String.IsNullOrWhiteSpace(.dgvJikaiMaitsuki.Rows(r).Cells("cmbJikaiMaitsuki_Zeikubun").Value.ToString), "", .dgvJikaiMaitsuki.Rows(r).Cells("cmbJikaiMaitsuki_Zeikubun").Value)
                            CommonMdl.AddParamDataTable(_memo, "@TAX_KBN", SqlDbType.SmallInt, ar)
                        End If


                        If IsNothing(.dgvJikaiMaitsuki.Rows(r).Cells("cmbJikaiMaitsuki_Zeiritsu").Value) Then
                            CommonMdl.AddParamDataTable(_memo, "@TAX_RATE", SqlDbType.Decimal, "")
                        Else
                            Dim ar = If(String.IsNullOrWhiteSpace(.dgvJikaiMaitsuki.Rows(r).Cells("cmbJikaiMaitsuki_Zeiritsu").Value.ToString), "", .dgvJikaiMaitsuki.Rows(r).Cells("cmbJikaiMaitsuki_Zeiritsu").Value)
                            CommonMdl.AddParamDataTable(_memo, "@TAX_RATE", SqlDbType.Decimal, ar)
                        End If


                        ' Here the blank test goes through com.FncConvEmpty instead of an
                        ' IsNothing check. A non-blank value is passed straight from the cell.
                        If String.IsNullOrWhiteSpace(com.FncConvEmpty(.dgvJikaiMaitsuki.Rows(r).Cells("txtJikaiMaitsuki_Zeigaku").Value)) Then
                            CommonMdl.AddParamDataTable(_memo, "@TAX_GAKU", SqlDbType.Decimal, "")
                        Else
                            CommonMdl.AddParamDataTable(_memo, "@TAX_GAKU", SqlDbType.Decimal, .dgvJikaiMaitsuki.Rows(r).Cells("txtJikaiMaitsuki_Zeigaku").Value)
                        End If

                        If IsNothing(.dgvJikaiMaitsuki.Rows(r).Cells("cmbJikaiMaitsuki_Nyukinkubun").Value) Then
                            CommonMdl.AddParamDataTable(_memo, "@NYUKIN_KBN", SqlDbType.SmallInt, "")
                        Else
                            Dim ar = If(String.IsNullOrWhiteSpace(.dgvJikaiMaitsuki.Rows(r).Cells("cmbJikaiMaitsuki_Nyukinkubun").Value.ToString), "", .dgvJikaiMaitsuki.Rows(r).Cells("cmbJikaiMaitsuki_Nyukinkubun").Value)
                            CommonMdl.AddParamDataTable(_memo, "@NYUKIN_KBN", SqlDbType.SmallInt, ar)
                        End If

                        If IsNothing(.dgvJikaiMaitsuki.Rows(r).Cells("cmbJikaiMaitsuki_Seikyutsuki").Value) Then
                            CommonMdl.AddParamDataTable(_memo, "@SEIKYU_MONTH_KBN", SqlDbType.SmallInt, "")
                        Else
                            Dim ar = If(String.IsNullOrWhiteSpace(.dgvJikaiMaitsuki.Rows(r).Cells("cmbJikaiMaitsuki_Seikyutsuki").Value.ToString), "", .dgvJikaiMaitsuki.Rows(r).Cells("cmbJikaiMaitsuki_Seikyutsuki").Value)
                            CommonMdl.AddParamDataTable(_memo, "@SEIKYU_MONTH_KBN", SqlDbType.SmallInt, ar)
                        End If

                        ' This grid has no month-count or execution-date column, so both are
                        ' always passed as empty strings.
                        CommonMdl.AddParamDataTable(_memo, "@MONTH_CNT", SqlDbType.Decimal, "")
                        CommonMdl.AddParamDataTable(_memo, "@SEIKYU_EXEC_DATE", SqlDbType.DateTime, "")
                        ' Only Nothing is turned into "" here. A whitespace-only billing-target
                        ' cell is passed as it is, unlike the fields above.
                        Dim mitaiou = If(IsNothing(.dgvJikaiMaitsuki.Rows(r).Cells("txtJikaiMaitsuki_Seikyu").Value), "", .dgvJikaiMaitsuki.Rows(r).Cells("txtJikaiMaitsuki_Seikyu").Value)
                        CommonMdl.AddParamDataTable(_memo, "@SEIKYUSAKI_ID", SqlDbType.Int, mitaiou)

                        ' The deposit flag and deposit class are always blank for this grid. The
                        ' contractor grid fills them from its deposit columns.
                        CommonMdl.AddParamDataTable(_memo, "@DEPOSIT_FLG", SqlDbType.SmallInt, "")

                        CommonMdl.AddParamDataTable(_memo, "@DEPOSIT_KBN", SqlDbType.SmallInt, "")

                        ' The free-rent fields exist only in _memo2. The period, amount and
                        ' applied amount are blank, and the application class is fixed at 0.
                        CommonMdl.AddParamDataTable(_memo2, "@FREERENT_FROM", SqlDbType.DateTime, "")
                        CommonMdl.AddParamDataTable(_memo2, "@FREERENT_TO", SqlDbType.DateTime, "")

                        CommonMdl.AddParamDataTable(_memo2, "@FREERENT_SEIKYUGAKU", SqlDbType.Decimal, "")

                        CommonMdl.AddParamDataTable(_memo2, "@FREERENT_TEKIYOKBN", SqlDbType.SmallInt, 0)
                        CommonMdl.AddParamDataTable(_memo2, "@FREERENT_TEKIYOUGAKU", SqlDbType.Decimal, "")
                        ' Both tables get the same remarks, delete flag and audit values. Create
                        ' and update times both use _CreateDate, so every row written in one call
                        ' carries the same timestamp.
                        CommonMdl.AddParamDataTable(_memo, "@BIKO", SqlDbType.NVarChar, "")
                        CommonMdl.AddParamDataTable(_memo2, "@BIKO", SqlDbType.NVarChar, "")
                        CommonMdl.AddParamDataTable(_memo, "@DFG", SqlDbType.SmallInt, 0)
                        CommonMdl.AddParamDataTable(_memo2, "@DFG", SqlDbType.SmallInt, 0)
                        CommonMdl.AddParamDataTable(_memo, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                        CommonMdl.AddParamDataTable(_memo2, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                        CommonMdl.AddParamDataTable(_memo, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
                        CommonMdl.AddParamDataTable(_memo2, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
                        CommonMdl.AddParamDataTable(_memo, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                        CommonMdl.AddParamDataTable(_memo2, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                        CommonMdl.AddParamDataTable(_memo, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)
                        CommonMdl.AddParamDataTable(_memo2, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)

                        ' The billing insert runs before the free-rent insert. The command text
                        ' with its parameters is logged whether or not the call succeeds.
                        If Not CommonMdl.ExecSqlCommand(command, sql.ToString, _memo, _strTimeout) Then
                            logger.Info(CommonMdl.mdlCommandTextWithParameters)
                            Return False
                        Else
                            logger.Info(CommonMdl.mdlCommandTextWithParameters)
                        End If

                        ' If the billing insert failed, the method has already returned, so this
                        ' line runs only after it succeeds. A failure here leaves that row's
                        ' billing record without its free-rent record.
                        If Not CommonMdl.ExecSqlCommand(command, sql2.ToString, _memo2, _strTimeout) Then
                            logger.Info(CommonMdl.mdlCommandTextWithParameters)
                            Return False
                        Else
                            logger.Info(CommonMdl.mdlCommandTextWithParameters)
                        End If

                    End If
                Next

            End With

        Catch ex As Exception
            ' Any exception in the loop is shown to the user, logged with its stack trace, and
            ' turned into False.
            MessageBox.Show(ex.Message)
            logger.Error(ex.Message)
            logger.Error(ex.StackTrace)
            Return False
        End Try

        ' This line is reached when every non-skipped row inserted without error, including when
        ' no rows qualified.
        Return True

    End Function


    ''' <summary>
    ''' 契約請求
    ''' <summary>
    ''' <param name="command">コマンド設定</param>
    ''' <param name="_seq">契約SEQ</param>
    ''' <param name="_kyseq">契約更新SEQ</param>
    ''' <param name="_CreateDate">システム日付</param>
    ''' <param name="_strTimeout">タイムアウト秒数</param>
    ''' 
    ''' <returns>結果(True:成功 False:失敗)</returns>
    Private Function insKeiyakuSeikyu_Keiyakusha(command As SqlCommand, _seq As Decimal, _kyseq As Integer, _CreateDate As DateTime, _strTimeout As String) As Boolean
        ' The logger is named after this method, which keeps its SQL log lines apart from the
        ' next-month grid's.
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            ' Only the billing INSERT is used here. Contractor rows get no free-rent record.
            Dim sql = New StringBuilder
            'INSERT文作成
            sql = insKeiyakuSeikyu_SQL()

            With Me
                Dim _memo As DataTable

                ' Rows are handled in grid order, and the method stops at the first failed insert.
                For r As Integer = 0 To .dgvKeiyakusha.Rows.Count - 1

                    ' A row with no payment item chosen is skipped, the same rule the next-month
                    ' grid uses.
                    If String.IsNullOrWhiteSpace(.dgvKeiyakusha.Rows(r).Cells("cmbKeiyakusha_Nyukin").Value) Then
                    Else

                        _memo = CommonMdl.CreateParamDataTable

                        CommonMdl.AddParamDataTable(_memo, "@KEIYAKU_ID", SqlDbType.Int, _seq)
                        CommonMdl.AddParamDataTable(_memo, "@KY_SEQ", SqlDbType.SmallInt, _kyseq)

                        ' The payment class depends on the form field _isKyRenew: 3 when it is
                        ' True, and 31 otherwise.
                        If _isKyRenew = True Then
                            CommonMdl.AddParamDataTable(_memo, "@NYUKIN_CLASS", SqlDbType.SmallInt, 3)
                        Else
                            CommonMdl.AddParamDataTable(_memo, "@NYUKIN_CLASS", SqlDbType.SmallInt, 31)
                        End If

                        ' A non-numeric payment item throws here, and the Catch then returns
                        ' False.
                        CommonMdl.AddParamDataTable(_memo, "@NYUKIN_ITEM", SqlDbType.SmallInt, Integer.Parse(.dgvKeiyakusha.Rows(r).Cells("cmbKeiyakusha_Nyukin").Value))

                        ' As in the other method, a Nothing cell and a whitespace-only cell both
                        ' become an empty string. Any other value is passed untrimmed as the
                        ' cell's own object.
                        If IsNothing(.dgvKeiyakusha.Rows(r).Cells("txtKeiyakusha_Seikyugaku").Value) Then
                            CommonMdl.AddParamDataTable(_memo, "@SEIKYU_GAKU", SqlDbType.Decimal, "")
                        Else
                            Dim ar = If(String.IsNullOrWhiteSpace(.dgvKeiyakusha.Rows(r).Cells("txtKeiyakusha_Seikyugaku").Value.ToString), "", .dgvKeiyakusha.Rows(r).Cells("txtKeiyakusha_Seikyugaku").Value)
                            CommonMdl.AddParamDataTable(_memo, "@SEIKYU_GAKU", SqlDbType.Decimal, ar)
                        End If

                        If IsNothing(.dgvKeiyakusha.Rows(r).Cells("cmbKeiyakusha_Zeikubun").Value) Then
                            CommonMdl.AddParamDataTable(_memo, "@TAX_KBN", SqlDbType.SmallInt, "")
                        Else
                            Dim ar = If(String.IsNullOrWhiteSpace(.dgvKeiyakusha.Rows(r).Cells("cmbKeiyakusha_Zeikubun").Value.ToString), "", .dgvKeiyakusha.Rows(r).Cells("cmbKeiyakusha_Zeikubun").Value)
                            CommonMdl.AddParamDataTable(_memo, "@TAX_KBN", SqlDbType.SmallInt, ar)
                        End If

                        ' The tax rate follows the same blank-to-empty-string rule as the tax
                        ' class above it.
                        If IsNothing(.dgvKeiyakusha.Rows(r).Cells("cmbKeiyakusha_Zeiritsu").Value) Then
                            CommonMdl.AddParamDataTable(_memo, "@TAX_RATE", SqlDbType.Decimal, "")
                        Else
                            Dim ar = If(String.IsNullOrWhiteSpace(.dgvKeiyakusha.Rows(r).Cells("cmbKeiyakusha_Zeiritsu").Value.ToString), "", .dgvKeiyakusha.Rows(r).Cells("cmbKeiyakusha_Zeiritsu").Value)
                            CommonMdl.AddParamDataTable(_memo, "@TAX_RATE", SqlDbType.Decimal, ar)

                        End If

                        ' The tax amount uses an IsNothing check here. The next-month grid tests
                        ' this column through com.FncConvEmpty instead.
                        If IsNothing(.dgvKeiyakusha.Rows(r).Cells("txtKeiyakusha_Zeigaku").Value) Then
                            CommonMdl.AddParamDataTable(_memo, "@TAX_GAKU", SqlDbType.Decimal, "")
                        Else
                            Dim ar = If(String.IsNullOrWhiteSpace(.dgvKeiyakusha.Rows(r).Cells("txtKeiyakusha_Zeigaku").Value.ToString), "", .dgvKeiyakusha.Rows(r).Cells("txtKeiyakusha_Zeigaku").Value)
                            CommonMdl.AddParamDataTable(_memo, "@TAX_GAKU", SqlDbType.Decimal, ar)
                        End If

                        If IsNothing(.dgvKeiyakusha.Rows(r).Cells("cmbKeiyakusha_Nyukinkubun").Value) Then
                            CommonMdl.AddParamDataTable(_memo, "@NYUKIN_KBN", SqlDbType.SmallInt, "")
                        Else
                            Dim ar = If(String.IsNullOrWhiteSpace(.dgvKeiyakusha.Rows(r).Cells("cmbKeiyakusha_Nyukinkubun").Value.ToString), "", .dgvKeiyakusha.Rows(r).Cells("cmbKeiyakusha_Nyukinkubun").Value)
                            CommonMdl.AddParamDataTable(_memo, "@NYUKIN_KBN", SqlDbType.SmallInt, ar)
                        End If

                        If IsNothing(.dgvKeiyakusha.Rows(r).Cells("cmbKeiyakusha_Seikyutsuki").Value) Then
                            CommonMdl.AddParamDataTable(_memo, "@SEIKYU_MONTH_KBN", SqlDbType.SmallInt, "")
                        Else
                            Dim ar = If(String.IsNullOrWhiteSpace(.dgvKeiyakusha.Rows(r).Cells("cmbKeiyakusha_Seikyutsuki").Value.ToString), "", .dgvKeiyakusha.Rows(r).Cells("cmbKeiyakusha_Seikyutsuki").Value)
                            CommonMdl.AddParamDataTable(_memo, "@SEIKYU_MONTH_KBN", SqlDbType.SmallInt, ar)
                        End If

                        ' Unlike the next-month grid, the month count comes from the row's month
                        ' column, so it can carry a value.
                        If IsNothing(.dgvKeiyakusha.Rows(r).Cells("txtKeiyakusha_Tsuki").Value) Then
                            CommonMdl.AddParamDataTable(_memo, "@MONTH_CNT", SqlDbType.Decimal, "")
                        Else
                            Dim ar = If(String.IsNullOrWhiteSpace(.dgvKeiyakusha.Rows(r).Cells("txtKeiyakusha_Tsuki").Value.ToString), "", .dgvKeiyakusha.Rows(r).Cells("txtKeiyakusha_Tsuki").Value)
                            CommonMdl.AddParamDataTable(_memo, "@MONTH_CNT", SqlDbType.Decimal, ar)
                        End If

                        ' The execution date is always blank for this grid as well.
                        CommonMdl.AddParamDataTable(_memo, "@SEIKYU_EXEC_DATE", SqlDbType.DateTime, "")
                        ' Only Nothing becomes "". A whitespace-only billing-target cell passes
                        ' through unchanged.
                        Dim mitaiou = If(IsNothing(.dgvKeiyakusha.Rows(r).Cells("txtKeiyakusha_Seikyu").Value), "", .dgvKeiyakusha.Rows(r).Cells("txtKeiyakusha_Seikyu").Value)
                        CommonMdl.AddParamDataTable(_memo, "@SEIKYUSAKI_ID", SqlDbType.Int, mitaiou)

                        ' The deposit checkbox becomes 0 or 1. A blank cell gives 0, True gives 1
                        ' and False gives 0. A value CBool cannot convert throws and ends in the
                        ' Catch.
                        If String.IsNullOrWhiteSpace(com.FncConvEmpty(.dgvKeiyakusha.Rows(r).Cells("chkKeiyakusha_Azukari").Value)) Then
                            CommonMdl.AddParamDataTable(_memo, "@DEPOSIT_FLG", SqlDbType.SmallInt, 0)
                        Else
                            CommonMdl.AddParamDataTable(_memo, "@DEPOSIT_FLG", SqlDbType.SmallInt, If(CBool(.dgvKeiyakusha.Rows(r).Cells("chkKeiyakusha_Azukari").Value), 1, 0))
                        End If

                        ' The deposit class comes from its combo using the same blank rule,
                        ' independent of the checkbox.
                        If IsNothing(.dgvKeiyakusha.Rows(r).Cells("cmbKeiyakusha_Azukari").Value) Then
                            CommonMdl.AddParamDataTable(_memo, "@DEPOSIT_KBN", SqlDbType.SmallInt, "")
                        Else
                            Dim ar = If(String.IsNullOrWhiteSpace(.dgvKeiyakusha.Rows(r).Cells("cmbKeiyakusha_Azukari").Value.ToString), "", .dgvKeiyakusha.Rows(r).Cells("cmbKeiyakusha_Azukari").Value)
                            CommonMdl.AddParamDataTable(_memo, "@DEPOSIT_KBN", SqlDbType.SmallInt, ar)
                        End If

                        ' Remarks come from the grid here, while the next-month grid always passes
                        ' an empty string.
                        If IsNothing(.dgvKeiyakusha.Rows(r).Cells("txtKeiyakusha_Biko").Value) Then
                            CommonMdl.AddParamDataTable(_memo, "@BIKO", SqlDbType.NVarChar, "")
                        Else
                            Dim ar = If(String.IsNullOrWhiteSpace(.dgvKeiyakusha.Rows(r).Cells("txtKeiyakusha_Biko").Value.ToString), "", .dgvKeiyakusha.Rows(r).Cells("txtKeiyakusha_Biko").Value)
                            CommonMdl.AddParamDataTable(_memo, "@BIKO", SqlDbType.NVarChar, ar)
                        End If

                        ' The audit fields match the other method. _CreateDate serves as both the
                        ' create and the update time.
                        CommonMdl.AddParamDataTable(_memo, "@DFG", SqlDbType.SmallInt, 0)
                        CommonMdl.AddParamDataTable(_memo, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                        CommonMdl.AddParamDataTable(_memo, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
                        CommonMdl.AddParamDataTable(_memo, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                        CommonMdl.AddParamDataTable(_memo, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)

                        ' Each executed statement and its parameters are logged. The first failure
                        ' returns False, and the rows already inserted in this call are left in
                        ' place.
                        If Not CommonMdl.ExecSqlCommand(command, sql.ToString, _memo, _strTimeout) Then
                            logger.Info(CommonMdl.mdlCommandTextWithParameters)
                            Return False
                        Else
                            logger.Info(CommonMdl.mdlCommandTextWithParameters)
                        End If

                    End If

                Next

            End With

        Catch ex As Exception
            ' On an exception, only the message box and the stack trace are produced before
            ' returning False.
            MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace)
            Return False
        End Try

        ' True means every non-skipped row's insert succeeded, and it is also returned when no row
        ' qualified.
        Return True

    End Function

End Class
