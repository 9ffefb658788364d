' Builds parameterized INSERT statements for the contract billing tables and writes the rows of
' two billing grids into T_KEIYAKU_SEIKYU_NEXT. Each of the two insert methods gets the statement
' text once from insKeiyakuSeikyuNext_SQL. It then walks its grid and, for every row whose payment
' item cell is not blank, fills a fresh parameter table and runs it through ExecSqlCommand on the
' SqlCommand the caller passes in. The parameter names added must match the @ placeholders in the
' statement text one for one, so a column added on one side needs the same change on the other.
' Both insert methods stop at the first failed row and return False, and nothing here undoes rows
' already executed on that command.
Imports System.Data.SqlClient

Partial Public Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 請求情報の次回請求分を登録する
    ''' </summary>
    Private Function insKeiyakuSeikyu_Jikai(ByVal command As SqlCommand, ByVal _seq As Decimal, ByVal _kyseq As Integer, ByVal _CreateDate As Date, ByVal _strTimeout As String) As Boolean

        ' The logger is named from the running method's name, so entries from this method are
        ' grouped under "insKeiyakuSeikyu_Jikai".
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            'コマンドパラメータ設定用(filedバインド)
            Dim dt As DataTable
            'SQL文組み立て
            Dim strUpdSql As New System.Text.StringBuilder

            ' The statement text is built once, outside the loop, and reused for every row; only
            ' the parameter table changes per row. The StringBuilder created on the declaration is
            ' simply replaced by this return value.
            strUpdSql = insKeiyakuSeikyuNext_SQL() 'INSERT用SQL文の呼び出し

            ' Walks every row by index; whether a row produces an insert is decided by the payment
            ' item check below.
            For No As Integer = 0 To dgvJikai.Rows.Count() - 1

                ' The cell Value is an Object handed to String.IsNullOrWhiteSpace, so a Nothing
                ' value counts as blank. Rows with no payment item are skipped, e.g. a grid of 5
                ' rows where 3 have an item produces 3 inserts.
                If Not String.IsNullOrWhiteSpace(dgvJikai.Rows(No).Cells("cmbJikai_Nyukin").Value) Then

                    ' A new parameter table per row keeps values from the previous row from
                    ' carrying over into this insert.
                    dt = CreateParamDataTable()
                    AddParamDataTable(dt, "@KEIYAKU_ID", SqlDbType.Int, _seq)
                    AddParamDataTable(dt, "@KY_SEQ", SqlDbType.SmallInt, _kyseq)
                    ' Every row from this grid is written with NYUKIN_CLASS 3, while the monthly
                    ' grid writes 2 into the same table, so this constant is what tells the two
                    ' kinds of row apart.
                    AddParamDataTable(dt, "@NYUKIN_CLASS", SqlDbType.SmallInt, 3)

                    ' The item cell must hold integer text; a non-numeric value makes
                    ' Integer.Parse throw, which lands in the Catch and ends the whole method with
                    ' False.
                    AddParamDataTable(dt, "@NYUKIN_ITEM", SqlDbType.SmallInt, Integer.Parse(dgvJikai.Rows(No).Cells("cmbJikai_Nyukin").Value))

                    ' Each optional cell follows the same rule: Nothing or whitespace-only text is
                    ' passed as "", anything else is passed as the raw cell value, e.g. "  "
                    ' becomes "" and 1000 stays 1000. Nothing is tested first because calling
                    ' Value.ToString on Nothing would throw.
                    If IsNothing(dgvJikai.Rows(No).Cells("txtJikai_Seikyugaku").Value) = True Then
                        AddParamDataTable(dt, "@SEIKYU_GAKU", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(dt, "@SEIKYU_GAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvJikai.Rows(No).Cells("txtJikai_Seikyugaku").Value.ToString), "", dgvJikai.Rows(No).Cells("txtJikai_Seikyugaku").Value))
                    End If

                    If IsNothing(dgvJikai.Rows(No).Cells("cmbJikai_Zeikubun").Value) = True Then
                        AddParamDataTable(dt, "@TAX_KBN", SqlDbType.SmallInt, "")
                    Else
                        AddParamDataTable(dt, "@TAX_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvJikai.Rows(No).Cells("cmbJikai_Zeikubun").Value.ToString), "", dgvJikai.Rows(No).Cells("cmbJikai_Zeikubun").Value))
                    End If

                    If IsNothing(dgvJikai.Rows(No).Cells("cmbJikai_Zeiritsu").Value) = True Then
                        AddParamDataTable(dt, "@TAX_RATE", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(dt, "@TAX_RATE", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvJikai.Rows(No).Cells("cmbJikai_Zeiritsu").Value.ToString), "", dgvJikai.Rows(No).Cells("cmbJikai_Zeiritsu").Value))
                    End If

                    If IsNothing(dgvJikai.Rows(No).Cells("txtJikai_Zeigaku").Value) = True Then
                        AddParamDataTable(dt, "@TAX_GAKU", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(dt, "@TAX_GAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvJikai.Rows(No).Cells("txtJikai_Zeigaku").Value.ToString), "", dgvJikai.Rows(No).Cells("txtJikai_Zeigaku").Value))
                    End If

                    If IsNothing(dgvJikai.Rows(No).Cells("cmbJikai_Nyukinkubun").Value) = True Then
                        AddParamDataTable(dt, "@NYUKIN_KBN", SqlDbType.SmallInt, "")
                    Else
                        AddParamDataTable(dt, "@NYUKIN_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvJikai.Rows(No).Cells("cmbJikai_Nyukinkubun").Value.ToString), "", dgvJikai.Rows(No).Cells("cmbJikai_Nyukinkubun").Value))
                    End If

                    If IsNothing(dgvJikai.Rows(No).Cells("cmbJikai_Seikyutsuki").Value) = True Then
                        AddParamDataTable(dt, "@SEIKYU_MONTH_KBN", SqlDbType.SmallInt, "")
                    Else
                        AddParamDataTable(dt, "@SEIKYU_MONTH_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvJikai.Rows(No).Cells("cmbJikai_Seikyutsuki").Value.ToString), "", dgvJikai.Rows(No).Cells("cmbJikai_Seikyutsuki").Value))
                    End If

                    ' Only this grid supplies MONTH_CNT, from txtJikai_Tsuki; the monthly variant
                    ' passes "" for it.
                    If IsNothing(dgvJikai.Rows(No).Cells("txtJikai_Tsuki").Value) = True Then
                        AddParamDataTable(dt, "@MONTH_CNT", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(dt, "@MONTH_CNT", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvJikai.Rows(No).Cells("txtJikai_Tsuki").Value.ToString), "", dgvJikai.Rows(No).Cells("txtJikai_Tsuki").Value))
                    End If

                    ' The execution date, deposit fields and remark are not read from the grid and
                    ' are passed as "" on every row.
                    AddParamDataTable(dt, "@SEIKYU_EXEC_DATE", SqlDbType.DateTime, "")
                    ' Only Nothing maps to "" here; unlike the cells above, a whitespace-only
                    ' string is passed through unchanged.
                    AddParamDataTable(dt, "@SEIKYUSAKI_ID", SqlDbType.Int, IIf(IsNothing(dgvJikai.Rows(No).Cells("txtJikai_Seikyu").Value) = True, "", dgvJikai.Rows(No).Cells("txtJikai_Seikyu").Value))
                    AddParamDataTable(dt, "@DEPOSIT_FLG", SqlDbType.SmallInt, "")
                    AddParamDataTable(dt, "@DEPOSIT_KBN", SqlDbType.SmallInt, "")
                    AddParamDataTable(dt, "@BIKO", SqlDbType.NVarChar, "")

                    ' DFG is set to 0 on every inserted row.
                    AddParamDataTable(dt, "@DFG", SqlDbType.SmallInt, 0)

                    ' Creator and updater are both the logged-in user, and both timestamps are the
                    ' caller's _CreateDate, so every row from one save carries the same time.
                    AddParamDataTable(dt, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(dt, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
                    AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)

                    ' On a failed execute, the command text with its parameters is logged, the
                    ' remaining rows are not processed, and False goes back to the caller.
                    If Not ExecSqlCommand(command, strUpdSql.ToString, dt, _strTimeout) Then
                        log.Info(mdlCommandTextWithParameters)

                        Return False
                    End If
                    ' Successful inserts are logged too, giving one Info entry per executed row.
                    log.Info(mdlCommandTextWithParameters)

                End If

            Next

        Catch ex As Exception
            ' Any exception, such as the parse failure above or a database error, is shown to the
            ' user, its stack trace is logged, and False is returned.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try

        ' True means every non-blank row was executed; it is also returned when the grid is empty
        ' or every row is blank.
        Return True

    End Function

    ''' <summary>
    ''' 請求初回請求分INSERT用SQL文字列取得
    ''' </summary>
    Private Function insKeiyakuSeikyu_SQL() As System.Text.StringBuilder
        ' Builds an INSERT into T_KEIYAKU_SEIKYU with the same 21 columns and placeholders as
        ' insKeiyakuSeikyuNext_SQL, differing only in the target table.
        Dim sb As New System.Text.StringBuilder

        Try

            ' The appends are joined with no separator, so the trailing space keeps the table name
            ' apart from the opening parenthesis. Values pair with columns by position, so the
            ' column list and the placeholder list must stay in the same order.
            sb.Append("INSERT INTO T_KEIYAKU_SEIKYU ")
            sb.Append("(KEIYAKU_ID")
            sb.Append(",KY_SEQ")
            sb.Append(",NYUKIN_CLASS")
            sb.Append(",NYUKIN_ITEM")
            sb.Append(",SEIKYU_GAKU")
            sb.Append(",TAX_KBN")
            sb.Append(",TAX_RATE")
            sb.Append(",TAX_GAKU")
            sb.Append(",NYUKIN_KBN")
            sb.Append(",SEIKYU_MONTH_KBN")
            sb.Append(",MONTH_CNT")
            sb.Append(",SEIKYU_EXEC_DATE")
            sb.Append(",SEIKYUSAKI_ID")
            sb.Append(",DEPOSIT_FLG")
            sb.Append(",DEPOSIT_KBN")
            sb.Append(",BIKO")
            sb.Append(",DFG")
            sb.Append(",CREATEID")
            sb.Append(",CREATEDATE")
            sb.Append(",UPDATEID")
            sb.Append(",UPDATETIME")
            ' Closes the column list and opens the VALUES list; the 21 placeholders that follow
            ' mirror the columns above in order.
            sb.Append(" ) VALUES ")
            sb.Append("(@KEIYAKU_ID")
            sb.Append(",@KY_SEQ")
            sb.Append(",@NYUKIN_CLASS")
            sb.Append(",@NYUKIN_ITEM")
            sb.Append(",@SEIKYU_GAKU")
            sb.Append(",@TAX_KBN")
            sb.Append(",@TAX_RATE")
            sb.Append(",@TAX_GAKU")
            sb.Append(",@NYUKIN_KBN")
            sb.Append(",@SEIKYU_MONTH_KBN")
            sb.Append(",@MONTH_CNT")
            sb.Append(",@SEIKYU_EXEC_DATE")
            sb.Append(",@SEIKYUSAKI_ID")
            sb.Append(",@DEPOSIT_FLG")
            sb.Append(",@DEPOSIT_KBN")
            sb.Append(",@BIKO")
            sb.Append(",@DFG")
            sb.Append(",@CREATEID")
            sb.Append(",@CREATEDATE")
            sb.Append(",@UPDATEID")
            sb.Append(",@UPDATETIME")
            sb.Append(" ) ")

        Catch ex As Exception
            ' The logger is created only on the error path. sb is still returned after the Catch,
            ' holding whatever was appended before the exception.
            Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)

        End Try

        Return sb

    End Function

    ''' <summary>
    ''' 請求フリーレントINSERT文の設定
    ''' </summary>
    Private Function insKeiyakuSeikyuFree_SQL() As System.Text.StringBuilder
        ' Builds an INSERT of 15 columns into T_KEIYAKU_SEIKYU_FREERENT. It shares the key, class,
        ' item, remark, flag and audit columns with the billing statements, but replaces the
        ' amount and tax columns with FREERENT_* ones.
        Dim sb As New System.Text.StringBuilder
        Try

            ' As in the other builders, the trailing space separates the table name from the
            ' column list, and columns pair with placeholders by position.
            sb.Append("INSERT INTO T_KEIYAKU_SEIKYU_FREERENT ")
            sb.Append("(KEIYAKU_ID")
            sb.Append(",KY_SEQ")
            sb.Append(",NYUKIN_CLASS")
            sb.Append(",NYUKIN_ITEM")
            sb.Append(",FREERENT_FROM")
            sb.Append(",FREERENT_TO")
            sb.Append(",FREERENT_SEIKYUGAKU")
            sb.Append(",FREERENT_TEKIYOKBN")
            sb.Append(",FREERENT_TEKIYOUGAKU")
            sb.Append(",BIKO")
            sb.Append(",DFG")
            sb.Append(",CREATEID")
            sb.Append(",CREATEDATE")
            sb.Append(",UPDATEID")
            sb.Append(",UPDATETIME")
            sb.Append(" ) VALUES ")
            sb.Append("(@KEIYAKU_ID")
            sb.Append(",@KY_SEQ")
            sb.Append(",@NYUKIN_CLASS")
            sb.Append(",@NYUKIN_ITEM")
            sb.Append(",@FREERENT_FROM")
            sb.Append(",@FREERENT_TO")
            sb.Append(",@FREERENT_SEIKYUGAKU")
            sb.Append(",@FREERENT_TEKIYOKBN")
            sb.Append(",@FREERENT_TEKIYOUGAKU")
            sb.Append(",@BIKO")
            sb.Append(",@DFG")
            sb.Append(",@CREATEID")
            sb.Append(",@CREATEDATE")
            sb.Append(",@UPDATEID")
            sb.Append(",@UPDATETIME")
            sb.Append(" ) ")


        Catch ex As Exception
            ' The error path shows and logs the exception, and sb is returned as it stood when the
            ' exception occurred.
            Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)

        End Try

        Return sb

    End Function

    ''' <summary>
    ''' 請求情報の次回請求分を登録する
    ''' </summary>
    Private Function insKeiyakuSeikyu_JikaiMaitsuki(ByVal command As SqlCommand, ByVal _seq As Decimal, ByVal _kyseq As Integer, ByVal _CreateDate As Date, ByVal _strTimeout As String) As Boolean

        ' Same flow as insKeiyakuSeikyu_Jikai, but it reads dgvJikaiMaitsuki and its
        ' cmbJikaiMaitsuki_/txtJikaiMaitsuki_ cells, writes NYUKIN_CLASS 2 and takes no month
        ' count from the grid.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            'コマンドパラメータ設定用(filedバインド)
            Dim dt As DataTable
            'SQL文組み立て
            Dim strUpdSql As New System.Text.StringBuilder

            ' Shares the T_KEIYAKU_SEIKYU_NEXT statement with insKeiyakuSeikyu_Jikai, so both
            ' methods must supply the same full set of parameter names.
            strUpdSql = insKeiyakuSeikyuNext_SQL() 'INSERT用SQL文の呼び出し

            For No As Integer = 0 To dgvJikaiMaitsuki.Rows.Count() - 1

                ' Rows whose payment item cell is Nothing or whitespace produce no insert.
                If Not String.IsNullOrWhiteSpace(dgvJikaiMaitsuki.Rows(No).Cells("cmbJikaiMaitsuki_Nyukin").Value) Then

                    dt = CreateParamDataTable()
                    AddParamDataTable(dt, "@KEIYAKU_ID", SqlDbType.Int, _seq)
                    AddParamDataTable(dt, "@KY_SEQ", SqlDbType.SmallInt, _kyseq)
                    ' Class 2 marks rows that came from the monthly grid, against 3 for the other
                    ' grid.
                    AddParamDataTable(dt, "@NYUKIN_CLASS", SqlDbType.SmallInt, 2)

                    ' A non-integer item value throws here and aborts the method through the Catch
                    ' with False.
                    AddParamDataTable(dt, "@NYUKIN_ITEM", SqlDbType.SmallInt, Integer.Parse(dgvJikaiMaitsuki.Rows(No).Cells("cmbJikaiMaitsuki_Nyukin").Value))

                    ' Same rule as the other grid: Nothing or whitespace-only text becomes "",
                    ' otherwise the cell value is passed as it is.
                    If IsNothing(dgvJikaiMaitsuki.Rows(No).Cells("txtJikaiMaitsuki_Seikyugaku").Value) = True Then
                        AddParamDataTable(dt, "@SEIKYU_GAKU", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(dt, "@SEIKYU_GAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvJikaiMaitsuki.Rows(No).Cells("txtJikaiMaitsuki_Seikyugaku").Value.ToString), "", dgvJikaiMaitsuki.Rows(No).Cells("txtJikaiMaitsuki_Seikyugaku").Value))
                    End If

                    If IsNothing(dgvJikaiMaitsuki.Rows(No).Cells("cmbJikaiMaitsuki_Zeikubun").Value) = True Then
                        AddParamDataTable(dt, "@TAX_KBN", SqlDbType.SmallInt, "")
                    Else
                        AddParamDataTable(dt, "@TAX_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvJikaiMaitsuki.Rows(No).Cells("cmbJikaiMaitsuki_Zeikubun").Value.ToString), "", dgvJikaiMaitsuki.Rows(No).Cells("cmbJikaiMaitsuki_Zeikubun").Value))
                    End If

                    If IsNothing(dgvJikaiMaitsuki.Rows(No).Cells("cmbJikaiMaitsuki_Zeiritsu").Value) = True Then
                        AddParamDataTable(dt, "@TAX_RATE", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(dt, "@TAX_RATE", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvJikaiMaitsuki.Rows(No).Cells("cmbJikaiMaitsuki_Zeiritsu").Value.ToString), "", dgvJikaiMaitsuki.Rows(No).Cells("cmbJikaiMaitsuki_Zeiritsu").Value))
                    End If

                    If IsNothing(dgvJikaiMaitsuki.Rows(No).Cells("txtJikaiMaitsuki_Zeigaku").Value) = True Then
                        AddParamDataTable(dt, "@TAX_GAKU", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(dt, "@TAX_GAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvJikaiMaitsuki.Rows(No).Cells("txtJikaiMaitsuki_Zeigaku").Value.ToString), "", dgvJikaiMaitsuki.Rows(No).Cells("txtJikaiMaitsuki_Zeigaku").Value))
                    End If

                    If IsNothing(dgvJikaiMaitsuki.Rows(No).Cells("cmbJikaiMaitsuki_Nyukinkubun").Value) = True Then
                        AddParamDataTable(dt, "@NYUKIN_KBN", SqlDbType.SmallInt, "")
                    Else
                        AddParamDataTable(dt, "@NYUKIN_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvJikaiMaitsuki.Rows(No).Cells("cmbJikaiMaitsuki_Nyukinkubun").Value.ToString), "", dgvJikaiMaitsuki.Rows(No).Cells("cmbJikaiMaitsuki_Nyukinkubun").Value))
                    End If

                    If IsNothing(dgvJikaiMaitsuki.Rows(No).Cells("cmbJikaiMaitsuki_Seikyutsuki").Value) = True Then
                        AddParamDataTable(dt, "@SEIKYU_MONTH_KBN", SqlDbType.SmallInt, "")
                    Else
                        AddParamDataTable(dt, "@SEIKYU_MONTH_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvJikaiMaitsuki.Rows(No).Cells("cmbJikaiMaitsuki_Seikyutsuki").Value.ToString), "", dgvJikaiMaitsuki.Rows(No).Cells("cmbJikaiMaitsuki_Seikyutsuki").Value))
                    End If

                    ' This grid has no month count cell read here, so MONTH_CNT is always passed
                    ' as "".
                    AddParamDataTable(dt, "@MONTH_CNT", SqlDbType.Decimal, "")
                    AddParamDataTable(dt, "@SEIKYU_EXEC_DATE", SqlDbType.DateTime, "")
                    ' The billing destination is checked only for Nothing; a whitespace string is
                    ' passed unchanged.
                    AddParamDataTable(dt, "@SEIKYUSAKI_ID", SqlDbType.Int, IIf(IsNothing(dgvJikaiMaitsuki.Rows(No).Cells("txtJikaiMaitsuki_Seikyu").Value) = True, "", dgvJikaiMaitsuki.Rows(No).Cells("txtJikaiMaitsuki_Seikyu").Value))
                    AddParamDataTable(dt, "@DEPOSIT_FLG", SqlDbType.SmallInt, "")
                    AddParamDataTable(dt, "@DEPOSIT_KBN", SqlDbType.SmallInt, "")
                    AddParamDataTable(dt, "@BIKO", SqlDbType.NVarChar, "")

                    AddParamDataTable(dt, "@DFG", SqlDbType.SmallInt, 0)

                    ' All rows from one call share the logged-in user ID and the caller's
                    ' _CreateDate for both the create and update audit columns.
                    AddParamDataTable(dt, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(dt, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
                    AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)

                    ' The first failing row ends the loop with False after logging the command
                    ' text; later rows are not attempted.
                    If Not ExecSqlCommand(command, strUpdSql.ToString, dt, _strTimeout) Then
                        log.Info(mdlCommandTextWithParameters)

                        Return False
                    End If
                    log.Info(mdlCommandTextWithParameters)

                End If

            Next

        Catch ex As Exception
            ' Parse, conversion or database exceptions are reported to the user, logged, and
            ' turned into False.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try

        ' Also reached when the grid has no rows or none has a payment item.
        Return True

    End Function

    ''' <summary>
    ''' 請求翌月以降INSERT用SQL文字列取得
    ''' </summary>
    Private Function insKeiyakuSeikyuNext_SQL() As System.Text.StringBuilder
        ' Used by both insert methods in this file; each adds exactly the 21 parameters named in
        ' the VALUES list below.
        Dim sb As New System.Text.StringBuilder

        Try

            sb.Append("INSERT INTO T_KEIYAKU_SEIKYU_NEXT ")
            sb.Append("(KEIYAKU_ID")
            sb.Append(",KY_SEQ")
            sb.Append(",NYUKIN_CLASS")
            sb.Append(",NYUKIN_ITEM")
            sb.Append(",SEIKYU_GAKU")
            sb.Append(",TAX_KBN")
            sb.Append(",TAX_RATE")
            sb.Append(",TAX_GAKU")
            sb.Append(",NYUKIN_KBN")
            sb.Append(",SEIKYU_MONTH_KBN")
            sb.Append(",MONTH_CNT")
            sb.Append(",SEIKYU_EXEC_DATE")
            sb.Append(",SEIKYUSAKI_ID")
            sb.Append(",DEPOSIT_FLG")
            sb.Append(",DEPOSIT_KBN")
            sb.Append(",BIKO")
            sb.Append(",DFG")
            sb.Append(",CREATEID")
            sb.Append(",CREATEDATE")
            sb.Append(",UPDATEID")
            sb.Append(",UPDATETIME")
            ' Separates the column list from the placeholder list; both lists hold the same names
            ' in the same order.
            sb.Append(" ) VALUES ")
            sb.Append("(@KEIYAKU_ID")
            sb.Append(",@KY_SEQ")
            sb.Append(",@NYUKIN_CLASS")
            sb.Append(",@NYUKIN_ITEM")
            sb.Append(",@SEIKYU_GAKU")
            sb.Append(",@TAX_KBN")
            sb.Append(",@TAX_RATE")
            sb.Append(",@TAX_GAKU")
            sb.Append(",@NYUKIN_KBN")
            sb.Append(",@SEIKYU_MONTH_KBN")
            sb.Append(",@MONTH_CNT")
            sb.Append(",@SEIKYU_EXEC_DATE")
            sb.Append(",@SEIKYUSAKI_ID")
            sb.Append(",@DEPOSIT_FLG")
            sb.Append(",@DEPOSIT_KBN")
            sb.Append(",@BIKO")
            sb.Append(",@DFG")
            sb.Append(",@CREATEID")
            sb.Append(",@CREATEDATE")
            sb.Append(",@UPDATEID")
            sb.Append(",@UPDATETIME")
            sb.Append(" ) ")

        Catch ex As Exception
            ' The builder is returned even after an exception, so callers receive whatever text
            ' was appended up to that point.
            Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)

        End Try

        Return sb

    End Function
End Class
