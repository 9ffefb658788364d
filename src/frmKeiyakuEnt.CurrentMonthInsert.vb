' Writes the monthly billing grid to the database through the SqlCommand the caller passes in. For
' each grid row that has an entry item chosen, it fills two parameter tables: one for the contract
' billing insert and one for the monthly free-rent insert. It runs them in that order, using SQL
' built once by insKeiyakuSeikyu_SQL and insKeiyakuSeikyuFree_SQL. Every row shares the caller's
' command, timeout and creation timestamp. The first failed insert or any exception ends the loop
' and returns False. Inserts already run are not undone here, so what happens to them depends on
' the caller and its command.
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Text
Imports log4net
Partial Public Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

#Region "Private Sub"
''--------------------------------------------------------------------
''　契約情報登録処理（月次の登録）
Private Function insKeiyakuSeikyu_Tougetsu(command As SqlCommand, _seq As Decimal, _kyseq As Integer, _CreateDate As Date, _strTimeout As String) As Boolean

        ' The logger is named after this method, so every entry it writes can be traced back here.
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try
            ' Both builders are replaced by the ones returned below, so the SQL text is built once
            ' and reused for every row.
            Dim sql1 As New StringBuilder
            Dim sql2 As New StringBuilder

            '契約請求テーブルの初期SQL文作成
            sql1 = insKeiyakuSeikyu_SQL()
            '月次フリーレントの初期SQL文作成
            sql2 = insKeiyakuSeikyuFree_SQL()

            ' Both tables are created again inside the loop, so no parameter from an earlier row
            ' can carry over to the next one.
            Dim dtparam As DataTable
            Dim dtparamFREE As DataTable
            ' Rows are written top to bottom, and a failure on one row stops the loop, so no later
            ' rows are written.
            For i As Integer = 0 To dgvTougetsu.Rows.Count - 1

                ' A blank entry-item cell is the only thing that skips a row, so a row with
                ' amounts but no item is not saved.
                If Not String.IsNullOrWhiteSpace(dgvTougetsu.Rows(i).Cells("cmbTougetsu_Nyukin").Value) Then

                    dtparam = CreateParamDataTable()
                    dtparamFREE = CreateParamDataTable()

                    ' Both tables get the same contract ID, sequence, class and item, which ties
                    ' each free-rent row to its billing row.
                    AddParamDataTable(dtparam, "@KEIYAKU_ID", SqlDbType.Int, _seq)
                    AddParamDataTable(dtparamFREE, "@KEIYAKU_ID", SqlDbType.Int, _seq)
                    AddParamDataTable(dtparam, "@KY_SEQ", SqlDbType.SmallInt, _kyseq)
                    AddParamDataTable(dtparamFREE, "@KY_SEQ", SqlDbType.SmallInt, _kyseq)
                    ' The class is fixed at 1 for every row this method writes.
                    AddParamDataTable(dtparam, "@NYUKIN_CLASS", SqlDbType.SmallInt, 1)
                    AddParamDataTable(dtparamFREE, "@NYUKIN_CLASS", SqlDbType.SmallInt, 1)
                    ' Integer.Parse throws on a non-numeric cell, for example "abc". The Catch
                    ' below then shows a message and returns False.
                    AddParamDataTable(dtparam, "@NYUKIN_ITEM", SqlDbType.SmallInt, Integer.Parse(dgvTougetsu.Rows(i).Cells("cmbTougetsu_Nyukin").Value))
                    AddParamDataTable(dtparamFREE, "@NYUKIN_ITEM", SqlDbType.SmallInt, Integer.Parse(dgvTougetsu.Rows(i).Cells("cmbTougetsu_Nyukin").Value))
                    ' An unset cell (Nothing) and a blank cell both pass the empty string. The
                    ' IsNothing test comes first because calling ToString on Nothing would throw.
                    If IsNothing(dgvTougetsu.Rows(i).Cells("txtTougetsu_Seikyugaku").Value) Then
                        AddParamDataTable(dtparam, "@SEIKYU_GAKU", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(dtparam, "@SEIKYU_GAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvTougetsu.Rows(i).Cells("txtTougetsu_Seikyugaku").Value.ToString), "", dgvTougetsu.Rows(i).Cells("txtTougetsu_Seikyugaku").Value))
                    End If
                    If IsNothing(dgvTougetsu.Rows(i).Cells("cmbTougetsu_Zeikubun").Value) Then
                        AddParamDataTable(dtparam, "@TAX_KBN", SqlDbType.SmallInt, "")
                    Else
                        AddParamDataTable(dtparam, "@TAX_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvTougetsu.Rows(i).Cells("cmbTougetsu_Zeikubun").Value.ToString), "", dgvTougetsu.Rows(i).Cells("cmbTougetsu_Zeikubun").Value))
                    End If
                    If IsNothing(dgvTougetsu.Rows(i).Cells("cmbTougetsu_Zeiritsu").Value) Then
                        AddParamDataTable(dtparam, "@TAX_RATE", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(dtparam, "@TAX_RATE", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvTougetsu.Rows(i).Cells("cmbTougetsu_Zeiritsu").Value.ToString), "", dgvTougetsu.Rows(i).Cells("cmbTougetsu_Zeiritsu").Value))
                    End If
                    ' The tax amount is tested through com.FncConvEmpty instead of the
                    ' IsNothing/IIf pair, and the raw cell value is passed when it is not blank.
                    If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvTougetsu.Rows(i).Cells("txtTougetsu_Zeigaku").Value)) Then
                        AddParamDataTable(dtparam, "@TAX_GAKU", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(dtparam, "@TAX_GAKU", SqlDbType.Decimal, dgvTougetsu.Rows(i).Cells("txtTougetsu_Zeigaku").Value)
                    End If
                    If IsNothing(dgvTougetsu.Rows(i).Cells("cmbTougetsu_Nyukinkubun").Value) Then
                        AddParamDataTable(dtparam, "@NYUKIN_KBN", SqlDbType.SmallInt, "")
                    Else
                        AddParamDataTable(dtparam, "@NYUKIN_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvTougetsu.Rows(i).Cells("cmbTougetsu_Nyukinkubun").Value.ToString), "", dgvTougetsu.Rows(i).Cells("cmbTougetsu_Nyukinkubun").Value))
                    End If
                    If IsNothing(dgvTougetsu.Rows(i).Cells("cmbTougetsu_Seikyutsuki").Value) Then
                        AddParamDataTable(dtparam, "@SEIKYU_MONTH_KBN", SqlDbType.SmallInt, "")
                    Else
                        AddParamDataTable(dtparam, "@SEIKYU_MONTH_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvTougetsu.Rows(i).Cells("cmbTougetsu_Seikyutsuki").Value.ToString), "", dgvTougetsu.Rows(i).Cells("cmbTougetsu_Seikyutsuki").Value))
                    End If
                    ' The month count, execution date and both deposit fields are always empty for
                    ' rows written here.
                    AddParamDataTable(dtparam, "@MONTH_CNT", SqlDbType.Decimal, "")
                    AddParamDataTable(dtparam, "@SEIKYU_EXEC_DATE", SqlDbType.DateTime, "")
                    ' This cell is tested only for Nothing, not for whitespace, so a blank string
                    ' is passed as it is.
                    AddParamDataTable(dtparam, "@SEIKYUSAKI_ID", SqlDbType.Int, IIf(IsNothing(dgvTougetsu.Rows(i).Cells("txtTougetsu_Seikyu").Value), "", dgvTougetsu.Rows(i).Cells("txtTougetsu_Seikyu").Value))
                    AddParamDataTable(dtparam, "@DEPOSIT_FLG", SqlDbType.SmallInt, "")
                    AddParamDataTable(dtparam, "@DEPOSIT_KBN", SqlDbType.SmallInt, "")
                    '月次
                    If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_from").Value)) Then
                        ' The free-rent dates are read with DateTime.Parse in the current culture.
                        ' They are passed as a "yyyy/MM/dd" string, so any time part is dropped.
                        AddParamDataTable(dtparamFREE, "@FREERENT_FROM", SqlDbType.DateTime, "")
                    Else
                        AddParamDataTable(dtparamFREE, "@FREERENT_FROM", SqlDbType.DateTime, Format(DateTime.Parse(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_from").Value), "yyyy/MM/dd"))
                    End If
                    If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_to").Value)) Then
                        AddParamDataTable(dtparamFREE, "@FREERENT_TO", SqlDbType.DateTime, "")
                    Else
                        AddParamDataTable(dtparamFREE, "@FREERENT_TO", SqlDbType.DateTime, Format(DateTime.Parse(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_to").Value), "yyyy/MM/dd"))
                    End If
                    If IsNothing(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_seikyugaku").Value) Then
                        AddParamDataTable(dtparamFREE, "@FREERENT_SEIKYUGAKU", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(dtparamFREE, "@FREERENT_SEIKYUGAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_seikyugaku").Value.ToString), "", dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_seikyugaku").Value))
                    End If
                    ' The applicable-kind value goes through com.FncConvEmpty with no blank test
                    ' of its own.
                    AddParamDataTable(dtparamFREE, "@FREERENT_TEKIYOKBN", SqlDbType.SmallInt, com.FncConvEmpty(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_tekiyokbn").Value))
                    If IsNothing(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_tekiyougaku").Value) Then
                        AddParamDataTable(dtparamFREE, "@FREERENT_TEKIYOUGAKU", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(dtparamFREE, "@FREERENT_TEKIYOUGAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_tekiyougaku").Value.ToString), "", dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_tekiyougaku").Value))
                    End If
                    ' The billing note is always empty, while the free-rent note takes the grid's
                    ' note cell.
                    AddParamDataTable(dtparam, "@BIKO", SqlDbType.NVarChar, "")
                    AddParamDataTable(dtparamFREE, "@BIKO", SqlDbType.NVarChar, com.FncConvEmpty(dgvTougetsu.Rows(i).Cells("txtTougetsu_Freerent_biko").Value))
                    ' Both inserts are written with the flag set to 0.
                    AddParamDataTable(dtparam, "@DFG", SqlDbType.SmallInt, 0)
                    AddParamDataTable(dtparamFREE, "@DFG", SqlDbType.SmallInt, 0)
                    ' The logged-in user is both creator and updater. The caller's single
                    ' _CreateDate stamps both the creation and update times of every row in this
                    ' call.
                    AddParamDataTable(dtparam, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(dtparamFREE, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(dtparam, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
                    AddParamDataTable(dtparamFREE, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
                    AddParamDataTable(dtparam, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(dtparamFREE, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(dtparam, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)
                    AddParamDataTable(dtparamFREE, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)

                    '契約請求テーブルの登録処理
                    If ExecSqlCommand(command, sql1.ToString, dtparam, _strTimeout) = False Then
                        ' The command text with its parameters is logged at Info level on failure
                        ' as well as on success, so every attempted statement is recorded.
                        log.Info(mdlCommandTextWithParameters)
                        ' A failed billing insert skips the free-rent insert for this row and ends
                        ' the whole loop.
                        Return False
                    End If
                    log.Info(mdlCommandTextWithParameters)
                    '月次フリーレントの登録処理
                    If ExecSqlCommand(command, sql2.ToString, dtparamFREE, _strTimeout) = False Then
                        log.Info(mdlCommandTextWithParameters)
                        ' When the free-rent insert fails, the billing insert for the same row has
                        ' already run on the command and is not undone here.
                        Return False
                    End If
                    log.Info(mdlCommandTextWithParameters)
                End If

            Next
        Catch ex As Exception
            ' Any exception, including a parse failure, is shown to the user and logged with its
            ' stack trace, and False is returned.
            MessageBox.Show(ex.Message)
            log.Error(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try

        ' True is returned when every row with an item wrote both inserts, and also when the grid
        ' has no such rows.
        Return True

    End Function
#End Region

End Class
