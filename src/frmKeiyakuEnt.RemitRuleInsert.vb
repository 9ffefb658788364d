' Writes a contract's remittance settings into three tables, using INSERT statements run on a
' SqlCommand that the caller supplies. Each function builds its parameterized INSERT text once and
' reuses it for every row it writes. For each row it fills a fresh parameter table through
' CreateParamDataTable and AddParamDataTable, then runs it with ExecSqlCommand. All three
' functions stamp their rows with the same contract id, contract sequence, business-period start
' (the first of the month taken from dtpKaishiDate) and the single creation time passed in, so
' rows from one save share their keys and timestamps. Each function returns False at the first
' failed execution or exception, and inserts it has already run are not undone here, so callers
' must check the result.
Imports System.Text
Imports log4net
Imports System.Data.SqlClient

Partial Public Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

#Region "送金先_発展_送金先設定"
    ''' <summary>
    ''' 送金先設定(送金先)
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="_seq"></param>
    ''' <return></return>
    ''' <remarks></remarks>
    Private Function insSokin_Sokinsaki(ByVal command As SqlCommand, _
                                ByVal _seq As Decimal, _
                                ByVal _kyseq As Integer, _
                                ByVal _CreateDate As Date, ByVal _strTimeout As String) As Boolean

        ' The logger is named after the running method, so each log line shows which of the three
        ' insert routines wrote it.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Any exception in the body is shown to the user in a message box, its stack trace is
        ' logged, and the function returns False.
        Try
            ' A new parameter table is created for each row, so no value carries over between the
            ' fixed row and destination rows 1 and 2.
            Dim paramList As DataTable
            ' The SQL text is built once and executed up to three times; only the parameter values
            ' change between executions.
            Dim sql As New StringBuilder

            '送金先設定(送金先)
            sql.Append("INSERT INTO T_KEIYAKU_SOKIN_SOSAKI_RULE ")
            ' The column list and the VALUES list must keep the same order and count; a new column
            ' needs an entry in both lists and a matching AddParamDataTable call in every block
            ' below.
            sql.Append("(KEIYAKU_ID")
            sql.Append(",KY_SEQ")
            sql.Append(",GYOMU_KIKAN_FROM")
            sql.Append(",SEQ_NO")
            sql.Append(",OWNER_ID")
            sql.Append(",OWN_SEQ_NO")
            sql.Append(",SOKIN_RATE")
            sql.Append(",SOKIN_GAKU")
            sql.Append(",DFG")
            sql.Append(",CREATEID")
            sql.Append(",CREATEDATE")
            sql.Append(",UPDATEID")
            sql.Append(",UPDATETIME")
            sql.Append(" ) VALUES ")
            sql.Append("(@KEIYAKU_ID")
            sql.Append(",@KY_SEQ")
            sql.Append(",@GYOMU_KIKAN_FROM")
            sql.Append(",@SEQ_NO")
            sql.Append(",@OWNER_ID")
            sql.Append(",@OWN_SEQ_NO")
            sql.Append(",@SOKIN_RATE")
            sql.Append(",@SOKIN_GAKU")
            sql.Append(",@DFG")
            sql.Append(",@CREATEID")
            sql.Append(",@CREATEDATE")
            sql.Append(",@UPDATEID")
            sql.Append(",@UPDATETIME")
            sql.Append(" ) ")

            '実行
            If Not String.IsNullOrWhiteSpace(Me.cmbKoteiSokin.SelectedValue.ToString()) Then
                '固定
                paramList = CreateParamDataTable()
                ' _seq arrives as Decimal but is bound as Int, and _kyseq is bound as SmallInt, so
                ' values outside those column ranges fail at execution.
                AddParamDataTable(paramList, "@KEIYAKU_ID", SqlDbType.Int, _seq)
                AddParamDataTable(paramList, "@KY_SEQ", SqlDbType.SmallInt, _kyseq)
                ' The "yyyy/MM/01" format drops the day, so a start date in the middle of a month
                ' is stored as the first of that month, in all three tables alike.
                AddParamDataTable(paramList, "@GYOMU_KIKAN_FROM", SqlDbType.DateTime, Format(Me.dtpKaishiDate.Value, "yyyy/MM/01"))
                ' SEQ_NO 1 marks the fixed-amount row, and the two destination rows use 2 and 3,
                ' so the rows for one contract differ by this number.
                AddParamDataTable(paramList, "@SEQ_NO", SqlDbType.SmallInt, 1)
                ' All three rows share the owner typed in txtSokinsaki; only OWN_SEQ_NO, the rate
                ' and the amount differ between them.
                AddParamDataTable(paramList, "@OWNER_ID", SqlDbType.Int, Me.txtSokinsaki.Text)
                ' OWN_SEQ_NO comes from the selected value of the fixed-remittance combo, the same
                ' value the guarding If already found non-blank.
                AddParamDataTable(paramList, "@OWN_SEQ_NO", SqlDbType.SmallInt, IIf(IsNothing(Me.cmbKoteiSokin.SelectedValue.ToString()), "", Me.cmbKoteiSokin.SelectedValue.ToString()))
                ' The fixed row carries an amount and no rate: SOKIN_RATE gets an empty string and
                ' SOKIN_GAKU gets txtSokin passed through com.FncConvZeno.
                AddParamDataTable(paramList, "@SOKIN_RATE", SqlDbType.Decimal, "")
                AddParamDataTable(paramList, "@SOKIN_GAKU", SqlDbType.Decimal, com.FncConvZeno(Me.txtSokin.Text))
                AddParamDataTable(paramList, "@DFG", SqlDbType.SmallInt, 0)
                ' Creator and updater are the same login user, and both timestamps take
                ' _CreateDate, so a freshly inserted row has matching creation and update fields.
                AddParamDataTable(paramList, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID) '作成者
                AddParamDataTable(paramList, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate) '作成日時
                AddParamDataTable(paramList, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID) '更新者
                AddParamDataTable(paramList, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate) '更新日時
                ' On failure, the command text with its parameters is logged and the function
                ' returns at once, so destination rows 1 and 2 are never attempted.
                If ExecSqlCommand(command, sql.ToString(), paramList, _strTimeout) = False Then
                    log.Info(mdlCommandTextWithParameters)
                    Return False
                Else
                    ' Successful inserts are also logged at Info level, so every executed
                    ' statement can be traced.
                    log.Info(mdlCommandTextWithParameters)
                End If
            End If

            paramList = Nothing
            ' Each block is guarded on its own combo, so any subset of the three rows may be
            ' written; if all three combos are blank, nothing runs and the function still returns
            ' True.
            If Not String.IsNullOrWhiteSpace(Me.cmbSokin1.SelectedValue.ToString()) Then
                '送金先1
                paramList = CreateParamDataTable()
                AddParamDataTable(paramList, "@KEIYAKU_ID", SqlDbType.Int, _seq)
                AddParamDataTable(paramList, "@KY_SEQ", SqlDbType.SmallInt, _kyseq)
                AddParamDataTable(paramList, "@GYOMU_KIKAN_FROM", SqlDbType.DateTime, Format(Me.dtpKaishiDate.Value, "yyyy/MM/01"))
                ' SEQ_NO 2 identifies destination 1 under the same contract keys as the fixed row.
                AddParamDataTable(paramList, "@SEQ_NO", SqlDbType.SmallInt, 2)
                AddParamDataTable(paramList, "@OWNER_ID", SqlDbType.Int, Me.txtSokinsaki.Text)
                AddParamDataTable(paramList, "@OWN_SEQ_NO", SqlDbType.SmallInt, IIf(IsNothing(Me.cmbSokin1.SelectedValue.ToString()), "", Me.cmbSokin1.SelectedValue.ToString()))
                ' Destination rows mirror the fixed row: a rate from txtSokin1 is sent, and the
                ' amount below is left as an empty string.
                AddParamDataTable(paramList, "@SOKIN_RATE", SqlDbType.Decimal, com.FncConvZeno(Me.txtSokin1.Text))
                AddParamDataTable(paramList, "@SOKIN_GAKU", SqlDbType.Decimal, "")
                AddParamDataTable(paramList, "@DFG", SqlDbType.SmallInt, 0)
                AddParamDataTable(paramList, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID) '作成者
                AddParamDataTable(paramList, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate) '作成日時
                AddParamDataTable(paramList, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID) '更新者
                AddParamDataTable(paramList, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate) '更新日時
                ' A failure here returns False after the fixed row may already have been inserted;
                ' this function does not remove it.
                If ExecSqlCommand(command, sql.ToString(), paramList, _strTimeout) = False Then
                    log.Info(mdlCommandTextWithParameters)
                    Return False
                Else
                    log.Info(mdlCommandTextWithParameters)
                End If
            End If

            paramList = Nothing
            If Not String.IsNullOrWhiteSpace(Me.cmbSokin2.SelectedValue.ToString()) Then
                '送金先2
                paramList = CreateParamDataTable()
                AddParamDataTable(paramList, "@KEIYAKU_ID", SqlDbType.Int, _seq)
                AddParamDataTable(paramList, "@KY_SEQ", SqlDbType.SmallInt, _kyseq)
                AddParamDataTable(paramList, "@GYOMU_KIKAN_FROM", SqlDbType.DateTime, Format(Me.dtpKaishiDate.Value, "yyyy/MM/01"))
                ' SEQ_NO 3 identifies destination 2.
                AddParamDataTable(paramList, "@SEQ_NO", SqlDbType.SmallInt, 3)
                AddParamDataTable(paramList, "@OWNER_ID", SqlDbType.Int, Me.txtSokinsaki.Text)
                AddParamDataTable(paramList, "@OWN_SEQ_NO", SqlDbType.SmallInt, IIf(IsNothing(Me.cmbSokin2.SelectedValue.ToString()), "", Me.cmbSokin2.SelectedValue.ToString()))
                ' The rate comes from txtSokin2 through com.FncConvZeno, and the amount is again
                ' an empty string.
                AddParamDataTable(paramList, "@SOKIN_RATE", SqlDbType.Decimal, com.FncConvZeno(Me.txtSokin2.Text))
                AddParamDataTable(paramList, "@SOKIN_GAKU", SqlDbType.Decimal, "")
                AddParamDataTable(paramList, "@DFG", SqlDbType.SmallInt, 0)
                AddParamDataTable(paramList, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID) '作成者
                AddParamDataTable(paramList, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate) '作成日時
                AddParamDataTable(paramList, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID) '更新者
                AddParamDataTable(paramList, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate) '更新日時
                If ExecSqlCommand(command, sql.ToString(), paramList, _strTimeout) = False Then
                    log.Info(mdlCommandTextWithParameters)
                    Return False
                Else
                    log.Info(mdlCommandTextWithParameters)
                End If
            End If

        Catch ex As Exception
            ' The message box appears before the error is logged, so the log entry is written only
            ' after the user dismisses it.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try

        ' Reached when every selected row was inserted, or when no combo had a selection.
        Return True

    End Function
#End Region

#Region "送金先_発展_毎月支給-A,B,C_AND条件設定"
    ''' <summary>
    ''' 送金先設定(毎月支給、項目,割合,手数料,滞納保証有り)
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="_seq"></param>
    ''' <return></return>
    ''' <remarks></remarks>
    Private Function insSokin_Maitsuki(ByVal command As SqlCommand, _
                                ByVal _seq As Decimal, _
                                ByVal _kyseq As Integer, _
                                ByVal _CreateDate As Date, ByVal _strTimeout As String, _
                                ByVal _tarDgv As CustomDataGridView) As Boolean

        ' As in the other routines, the logger name identifies this method in the log output.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Exceptions, including a failed CBool on the flag column, end up in the Catch below and
        ' make the function return False.
        Try
            Dim paramList As DataTable
            Dim sql As New StringBuilder

            '送金先設定(毎月支給)
            sql.Append("INSERT INTO T_KEIYAKU_SOKIN_RULE ")
            ' The column order here must match the VALUES list and the AddParamDataTable calls
            ' inside the loop.
            sql.Append("(KEIYAKU_ID")
            sql.Append(",KY_SEQ")
            sql.Append(",GYOMU_KIKAN_FROM")
            sql.Append(",NYUKIN_ITEM")
            sql.Append(",SOKIN_RATE")
            sql.Append(",TESURYO_RATE")
            sql.Append(",TAINOU_HOSHO_FLG")
            sql.Append(",BIKO")
            sql.Append(",DFG")
            sql.Append(",CREATEID")
            sql.Append(",CREATEDATE")
            sql.Append(",UPDATEID")
            sql.Append(",UPDATETIME")
            sql.Append(" ) VALUES ")
            sql.Append("(@KEIYAKU_ID")
            sql.Append(",@KY_SEQ")
            sql.Append(",@GYOMU_KIKAN_FROM")
            sql.Append(",@NYUKIN_ITEM")
            sql.Append(",@SOKIN_RATE")
            sql.Append(",@TESURYO_RATE")
            sql.Append(",@TAINOU_HOSHO_FLG")
            sql.Append(",@BIKO")
            sql.Append(",@DFG")
            sql.Append(",@CREATEID")
            sql.Append(",@CREATEDATE")
            sql.Append(",@UPDATEID")
            sql.Append(",@UPDATETIME")
            sql.Append(" ) ")

            '実行
            With _tarDgv
                ' Walks every grid row in order; each row whose first cell (the income item) is
                ' non-blank becomes one T_KEIYAKU_SOKIN_RULE row. Blank rows are skipped, so an
                ' empty grid inserts nothing and returns True.
                For intIdx As Integer = 0 To .Rows.Count - 1
                    If Not String.IsNullOrWhiteSpace(.Rows(intIdx).Cells(0).Value) Then
                        paramList = CreateParamDataTable()
                        AddParamDataTable(paramList, "@KEIYAKU_ID", SqlDbType.Int, _seq)
                        AddParamDataTable(paramList, "@KY_SEQ", SqlDbType.SmallInt, _kyseq)
                        AddParamDataTable(paramList, "@GYOMU_KIKAN_FROM", SqlDbType.DateTime, Format(Me.dtpKaishiDate.Value, "yyyy/MM/01"))
                        ' Column 0 supplies NYUKIN_ITEM, bound as SmallInt.
                        AddParamDataTable(paramList, "@NYUKIN_ITEM", SqlDbType.SmallInt, .Rows(intIdx).Cells(0).Value)
                        ' Columns 1 and 2 hold the remittance rate and the fee rate; a cell whose
                        ' value is Nothing is sent as an empty string instead.
                        AddParamDataTable(paramList, "@SOKIN_RATE", SqlDbType.Decimal, IIf(IsNothing(.Rows(intIdx).Cells(1).Value), "", .Rows(intIdx).Cells(1).Value))
                        AddParamDataTable(paramList, "@TESURYO_RATE", SqlDbType.Decimal, IIf(IsNothing(.Rows(intIdx).Cells(2).Value), "", .Rows(intIdx).Cells(2).Value))
                        ' Column 3 is the arrears-guarantee flag. A blank value after
                        ' com.FncConvEmpty stores 0; otherwise CBool maps it, so True gives 1 and
                        ' False gives 0.
                        If String.IsNullOrWhiteSpace(com.FncConvEmpty(.Rows(intIdx).Cells(3).Value)) Then
                            AddParamDataTable(paramList, "@TAINOU_HOSHO_FLG", SqlDbType.SmallInt, 0)
                        Else
                            AddParamDataTable(paramList, "@TAINOU_HOSHO_FLG", SqlDbType.SmallInt, IIf(CBool(.Rows(intIdx).Cells(3).Value), 1, 0))
                        End If

                        ' BIKO is always inserted as an empty string; the grid supplies no remark
                        ' column.
                        AddParamDataTable(paramList, "@BIKO", SqlDbType.NVarChar, "")
                        AddParamDataTable(paramList, "@DFG", SqlDbType.SmallInt, 0)
                        AddParamDataTable(paramList, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID) '作成者
                        AddParamDataTable(paramList, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate) '作成日時
                        AddParamDataTable(paramList, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID) '更新者
                        AddParamDataTable(paramList, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate) '更新日時
                        ' The first failing row stops the loop; rows inserted earlier from this
                        ' grid stay written, and later rows are not attempted.
                        If ExecSqlCommand(command, sql.ToString(), paramList, _strTimeout) = False Then
                            log.Info(mdlCommandTextWithParameters)
                            Return False
                        Else
                            log.Info(mdlCommandTextWithParameters)
                        End If
                    End If
                Next
            End With

        Catch ex As Exception
            ' The same error path as the other routines: message box, stack trace to the log, then
            ' False.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try

        ' Reached when every non-blank grid row was inserted.
        Return True

    End Function
#End Region

#Region "送金先_発展_毎月支給-控除設定"
    ''' <summary>
    ''' 送金先設定(毎月支給)
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="_seq"></param>
    ''' <return></return>
    ''' <remarks></remarks>
    Private Function insSokin_Maitsuki_Koujo(ByVal command As SqlCommand, _
                                ByVal _seq As Decimal, _
                                ByVal _kyseq As Integer, _
                                ByVal _CreateDate As Date, ByVal _strTimeout As String, _
                                ByVal _tarDgv As CustomDataGridView, _
                                ByVal _intSettei As Integer) As Boolean

        ' The logger name identifies the deduction routine in the log output.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim paramList As DataTable
            Dim sql As New StringBuilder

            '送金先設定(控除)
            sql.Append("INSERT INTO T_KEIYAKU_SOKIN_KOUJO_RULE ")
            ' Column order must match the VALUES list and the parameter calls inside the loop.
            sql.Append("(KEIYAKU_ID")
            sql.Append(",KY_SEQ")
            sql.Append(",GYOMU_KIKAN_FROM")
            sql.Append(",SETTEI_KBN")
            sql.Append(",KOUJO_ITEM")
            sql.Append(",KOUJO_GAKU")
            sql.Append(",TAX_KBN")
            sql.Append(",TAX_RATE")
            sql.Append(",TAX_GAKU")
            sql.Append(",DFG")
            sql.Append(",CREATEID")
            sql.Append(",CREATEDATE")
            sql.Append(",UPDATEID")
            sql.Append(",UPDATETIME")
            sql.Append(" ) VALUES ")
            sql.Append("(@KEIYAKU_ID")
            sql.Append(",@KY_SEQ")
            sql.Append(",@GYOMU_KIKAN_FROM")
            sql.Append(",@SETTEI_KBN")
            sql.Append(",@KOUJO_ITEM")
            sql.Append(",@KOUJO_GAKU")
            sql.Append(",@TAX_KBN")
            sql.Append(",@TAX_RATE")
            sql.Append(",@TAX_GAKU")
            sql.Append(",@DFG")
            sql.Append(",@CREATEID")
            sql.Append(",@CREATEDATE")
            sql.Append(",@UPDATEID")
            sql.Append(",@UPDATETIME")
            sql.Append(" ) ")

            '実行
            With _tarDgv
                ' Same row walk as the monthly routine: each row with a non-blank first cell (the
                ' deduction item) is inserted, and the others are skipped.
                For intIdx As Integer = 0 To .Rows.Count - 1
                    If Not String.IsNullOrWhiteSpace(.Rows(intIdx).Cells(0).Value) Then
                        paramList = CreateParamDataTable()
                        AddParamDataTable(paramList, "@KEIYAKU_ID", SqlDbType.Int, _seq)
                        AddParamDataTable(paramList, "@KY_SEQ", SqlDbType.SmallInt, _kyseq)
                        AddParamDataTable(paramList, "@GYOMU_KIKAN_FROM", SqlDbType.DateTime, Format(Me.dtpKaishiDate.Value, "yyyy/MM/01"))
                        ' SETTEI_KBN is the caller's _intSettei and is the same for every row, so
                        ' each call writes one grid under one setting category. Rows from
                        ' different calls are told apart in the table by this column.
                        AddParamDataTable(paramList, "@SETTEI_KBN", SqlDbType.SmallInt, _intSettei)
                        ' Column 0 supplies KOUJO_ITEM; column 1, on the next line, supplies the
                        ' deduction amount, with Nothing sent as an empty string.
                        AddParamDataTable(paramList, "@KOUJO_ITEM", SqlDbType.SmallInt, .Rows(intIdx).Cells(0).Value)
                        AddParamDataTable(paramList, "@KOUJO_GAKU", SqlDbType.Decimal, IIf(IsNothing(.Rows(intIdx).Cells(1).Value), "", .Rows(intIdx).Cells(1).Value))

                        ' For tax columns 2 to 4, Nothing and blank text are handled alike and
                        ' sent as an empty string. Checking IsNothing first keeps ToString from
                        ' being called on a null cell. A DBNull cell gives an empty ToString, so
                        ' it also becomes an empty string.
                        If IsNothing(.Rows(intIdx).Cells(2).Value) Then
                            AddParamDataTable(paramList, "@TAX_KBN", SqlDbType.SmallInt, "")
                        Else
                            AddParamDataTable(paramList, "@TAX_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(.Rows(intIdx).Cells(2).Value.ToString()), "", .Rows(intIdx).Cells(2).Value))
                        End If
                        ' The tax rate follows the same rule: a cell holding only spaces sends an
                        ' empty string, and a cell holding a number passes that value on
                        ' unchanged.
                        If IsNothing(.Rows(intIdx).Cells(3).Value) Then
                            AddParamDataTable(paramList, "@TAX_RATE", SqlDbType.Decimal, "")
                        Else
                            AddParamDataTable(paramList, "@TAX_RATE", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(.Rows(intIdx).Cells(3).Value.ToString()), "", .Rows(intIdx).Cells(3).Value))
                        End If
                        If IsNothing(.Rows(intIdx).Cells(4).Value) Then
                            AddParamDataTable(paramList, "@TAX_GAKU", SqlDbType.Decimal, "")
                        Else
                            AddParamDataTable(paramList, "@TAX_GAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(.Rows(intIdx).Cells(4).Value.ToString()), "", .Rows(intIdx).Cells(4).Value))
                        End If

                        ' DFG is 0, and the audit fields repeat the pattern of the other routines:
                        ' login user for both ids and _CreateDate for both times.
                        AddParamDataTable(paramList, "@DFG", SqlDbType.SmallInt, 0)
                        AddParamDataTable(paramList, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID) '作成者
                        AddParamDataTable(paramList, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate) '作成日時
                        AddParamDataTable(paramList, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID) '更新者
                        AddParamDataTable(paramList, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate) '更新日時
                        ' On failure the statement is logged and the function returns False,
                        ' leaving earlier rows from this grid in place.
                        If ExecSqlCommand(command, sql.ToString(), paramList, _strTimeout) = False Then
                            log.Info(mdlCommandTextWithParameters)
                            Return False
                        Else
                            log.Info(mdlCommandTextWithParameters)
                        End If
                    End If
                Next
            End With

        Catch ex As Exception
            ' The error is shown to the user and logged, then the function returns False.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try

        ' Reached when every non-blank grid row was inserted, or when the grid had no qualifying
        ' rows.
        Return True

    End Function
#End Region

End Class
