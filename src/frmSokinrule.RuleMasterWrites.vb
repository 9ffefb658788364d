' Builds and runs the SQL that writes one rule set keyed by SEQ_NO. A header row goes into
' M_SKRULE_BUKKEN_ROOM from the form's controls, and detail rows go into
' M_SKRULE_SEIKYU_BUKKEN_ROOM and M_SKRULE_KOUJO_BUKKEN_ROOM from grid rows; each table also has a
' matching delete. Every method takes the caller's SqlCommand and passes its statement text and a
' parameter table to ExecSqlCommand, so all statements run on whatever connection and transaction
' that command carries. Errors inside each method's Try block are logged and returned as False,
' and statements that already ran are not undone here. The detail deletes are narrowed by
' SETTEI_KBN, so one kind of detail row can be cleared and rewritten for a SEQ_NO while the other
' kinds stay.
Imports System.Collections.Concurrent

Partial Public Class frmSokinrule
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Inserts the header row for _seq, reading every other column from the form's controls at the
    ''' moment of the call; returns True only when ExecSqlCommand reports success.
    ''' </summary>
    Private Function insSkRule(ByVal command As SqlClient.SqlCommand, _seq As Decimal, _CreateDate As DateTime, _strTimeout As String) As Boolean
        ' The logger is named after the running method, so log lines from each write method can be
        ' told apart.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            ' The column list and the @ placeholder list are appended in the same order and must
            ' stay paired one to one whenever a column is added or removed.
            Dim strSQL As New System.Text.StringBuilder

            strSQL.Append("INSERT INTO M_SKRULE_BUKKEN_ROOM ")
            strSQL.Append("(SEQ_NO")
            strSQL.Append(",BUKKEN_ID")
            strSQL.Append(",ROOM_ID")
            strSQL.Append(",GYOMU_KIKAN_FROM")
            strSQL.Append(",KANRI_KEITAI")
            strSQL.Append(",CHUKAI_KEIYAKU_COST")
            strSQL.Append(",CHUKAI_RENEW_COST")
            strSQL.Append(",CHUKAI_CANCEL_COST")
            strSQL.Append(",NYUKIN_MONTH_KBN")
            strSQL.Append(",NYUKIN_DATE_KBN")
            strSQL.Append(",SOKIN_MONTH_KBN")
            strSQL.Append(",SOKIN_DATE")
            strSQL.Append(",CALC_RULE_KBN")
            strSQL.Append(",TAX_INC_KBN")
            strSQL.Append(",TEIGAKU")
            strSQL.Append(",KANRI_FEE_KAZEI_KBN")
            strSQL.Append(",KANRI_FEE_INC_KBN")
            strSQL.Append(",KANRI_FEE_SEIKYU_KBN_KEIYAKU")
            strSQL.Append(",KANRI_FEE_SEIKYU_KBN_CANCEL")
            strSQL.Append(",MANGAKU_SOKIN_KBN")
            strSQL.Append(",SOKINSAKI_ID")
            strSQL.Append(",SOKINSAKI_KOUZA_SEQ")
            strSQL.Append(",DFG")
            strSQL.Append(",CREATEID")
            strSQL.Append(",CREATEDATE")
            strSQL.Append(",UPDATEID")
            strSQL.Append(",UPDATETIME")
            strSQL.Append(" ) VALUES ")
            strSQL.Append("(@SEQ_NO")
            strSQL.Append(",@BUKKEN_ID")
            strSQL.Append(",@ROOM_ID")
            strSQL.Append(",@GYOMU_KIKAN_FROM")
            strSQL.Append(",@KANRI_KEITAI")
            strSQL.Append(",@CHUKAI_KEIYAKU_COST")
            strSQL.Append(",@CHUKAI_RENEW_COST")
            strSQL.Append(",@CHUKAI_CANCEL_COST")
            strSQL.Append(",@NYUKIN_MONTH_KBN")
            strSQL.Append(",@NYUKIN_DATE_KBN")
            strSQL.Append(",@SOKIN_MONTH_KBN")
            strSQL.Append(",@SOKIN_DATE")
            strSQL.Append(",@CALC_RULE_KBN")
            strSQL.Append(",@TAX_INC_KBN")
            strSQL.Append(",@TEIGAKU")
            strSQL.Append(",@KANRI_FEE_KAZEI_KBN")
            strSQL.Append(",@KANRI_FEE_INC_KBN")
            strSQL.Append(",@KANRI_FEE_SEIKYU_KBN_KEIYAKU")
            strSQL.Append(",@KANRI_FEE_SEIKYU_KBN_CANCEL")
            strSQL.Append(",@MANGAKU_SOKIN_KBN")
            strSQL.Append(",@SOKINSAKI_ID")
            strSQL.Append(",@SOKINSAKI_KOUZA_SEQ")
            strSQL.Append(",@DFG")
            strSQL.Append(",@CREATEID")
            strSQL.Append(",@CREATEDATE")
            strSQL.Append(",@UPDATEID")
            strSQL.Append(",@UPDATETIME")
            strSQL.Append(" ) ")

            '2.DB接続文字列&SQL文字列&パラメータ設定
            Dim paramList As DataTable = CreateParamDataTable()
            ' _seq arrives as Decimal but is sent as an Int parameter, so it has to be a whole
            ' number within Int range.
            AddParamDataTable(paramList, "@SEQ_NO", SqlDbType.Int, _seq)
            AddParamDataTable(paramList, "@BUKKEN_ID", SqlDbType.Int, txtBukken_id.Text)
            AddParamDataTable(paramList, "@ROOM_ID", SqlDbType.Int, txtRoom_id.Text)
            ' The picked date is cut to the first of its month, so a day of 17 becomes 01, and the
            ' formatted string is what is handed over for the DateTime parameter.
            AddParamDataTable(paramList, "@GYOMU_KIKAN_FROM", SqlDbType.DateTime, Format(dtpKaishiDate.Value, "yyyy/MM/01"))
            ' The management type is the number of the first checked button among optKanri1 to
            ' optKanri5 inside grpKanri. With none checked, no @KANRI_KEITAI entry is added. A
            ' missing control name makes CType yield Nothing, so reading Checked throws into the
            ' Catch below.
            For i As Integer = 1 To 5
                If (CType(grpKanri.Controls("optKanri" & i), RadioButton).Checked = True) Then
                    AddParamDataTable(paramList, "@KANRI_KEITAI", SqlDbType.SmallInt, i)
                    Exit For
                End If
            Next
            ' Each check box is stored as 1 when checked and 0 otherwise; the flag columns below
            ' follow the same pattern.
            AddParamDataTable(paramList, "@CHUKAI_KEIYAKU_COST", SqlDbType.SmallInt, IIf(chkKeiyaku.Checked, 1, 0))
            AddParamDataTable(paramList, "@CHUKAI_RENEW_COST", SqlDbType.SmallInt, IIf(chkKoushin.Checked, 1, 0))
            AddParamDataTable(paramList, "@CHUKAI_CANCEL_COST", SqlDbType.SmallInt, IIf(chkKaiyaku.Checked, 1, 0))
            ' A combo with no selection sends an empty string in place of its value; how that
            ' becomes a SmallInt or NULL is decided inside AddParamDataTable.
            AddParamDataTable(paramList, "@NYUKIN_MONTH_KBN", SqlDbType.SmallInt, IIf(IsNothing(cmbNyukintsuki.SelectedValue), "", cmbNyukintsuki.SelectedValue))
            AddParamDataTable(paramList, "@NYUKIN_DATE_KBN", SqlDbType.SmallInt, IIf(IsNothing(cmbNyukinhi.SelectedValue), "", cmbNyukinhi.SelectedValue))
            AddParamDataTable(paramList, "@SOKIN_MONTH_KBN", SqlDbType.SmallInt, IIf(IsNothing(cmbSokintsuki.SelectedValue), "", cmbSokintsuki.SelectedValue))
            AddParamDataTable(paramList, "@SOKIN_DATE", SqlDbType.SmallInt, IIf(IsNothing(cmbSokinhi.SelectedValue), "", cmbSokinhi.SelectedValue))
            ' CALC_RULE_KBN is 0 when optTeiritsu is selected and 1 in every other case.
            AddParamDataTable(paramList, "@CALC_RULE_KBN", SqlDbType.SmallInt, IIf(optTeiritsu.Checked, 0, 1))
            AddParamDataTable(paramList, "@TAX_INC_KBN", SqlDbType.SmallInt, IIf(chkZeikomi.Checked, 1, 0))
            ' A blank amount is stored as 0; otherwise thousands separators are stripped first, so
            ' "12,500" is sent as "12500".
            AddParamDataTable(paramList, "@TEIGAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(txtTeigaku.Text), 0, Replace(txtTeigaku.Text, ",", "")))
            AddParamDataTable(paramList, "@KANRI_FEE_KAZEI_KBN", SqlDbType.SmallInt, IIf(chkKanri.Checked, 1, 0))
            AddParamDataTable(paramList, "@KANRI_FEE_INC_KBN", SqlDbType.SmallInt, IIf(chkUchizei.Checked, 1, 0))
            AddParamDataTable(paramList, "@KANRI_FEE_SEIKYU_KBN_KEIYAKU", SqlDbType.SmallInt, IIf(chkKanri_Keiyaku.Checked, 1, 0))
            AddParamDataTable(paramList, "@KANRI_FEE_SEIKYU_KBN_CANCEL", SqlDbType.SmallInt, IIf(chkKanri_Kaiyaku.Checked, 1, 0))
            AddParamDataTable(paramList, "@MANGAKU_SOKIN_KBN", SqlDbType.SmallInt, IIf(chkMangaku.Checked, 1, 0))
            AddParamDataTable(paramList, "@SOKINSAKI_ID", SqlDbType.Int, IIf(IsNothing(txtSokin.Text), "", txtSokin.Text))
            ' Both a missing selection and a DBNull bound value collapse to an empty string. IIf
            ' evaluates all of its arguments, which does no harm here because none of them can
            ' throw.
            AddParamDataTable(paramList, "@SOKINSAKI_KOUZA_SEQ", SqlDbType.SmallInt, IIf(IsNothing(cmbSokin.SelectedValue), "", IIf(cmbSokin.SelectedValue Is DBNull.Value, "", cmbSokin.SelectedValue)))
            ' New rows start with DFG 0.
            AddParamDataTable(paramList, "@DFG", SqlDbType.SmallInt, 0)
            ' Creator and updater share the login user and the caller's _CreateDate, so a freshly
            ' inserted row shows identical create and update stamps. Passing the same _CreateDate
            ' to the detail inserts gives a whole save one timestamp.
            AddParamDataTable(paramList, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(paramList, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
            AddParamDataTable(paramList, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(paramList, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)
            ' The statement text with its parameters is logged at Info on both outcomes, so a
            ' failed insert can be traced from the log.
            If Not ExecSqlCommand(command, strSQL.ToString, paramList, _strTimeout) Then
                log.Info(mdlCommandTextWithParameters)
                insSkRule = False
                Exit Function
            End If
            log.Info(mdlCommandTextWithParameters)
            insSkRule = True
        Catch ex As Exception
            ' Only the stack trace is logged, not ex.Message, and the exception is swallowed, so
            ' the caller sees just False.
            log.Error(ex.StackTrace)
            insSkRule = False
            Exit Function
        End Try

    End Function

    '----------------------------------------------------------
    '   DELETE文
    '----------------------------------------------------------
    '2.DB接続文字列&SQL文字列&パラメータ設定&Execute
    Private Function delSkRule(ByVal command As SqlClient.SqlCommand, _strTimeout As String) As Boolean
        ' Deletes every header row whose SEQ_NO equals the form field _Key rather than a method
        ' parameter, so _Key must hold the target SEQ_NO before this is called.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim strSQL As New System.Text.StringBuilder

            strSQL.Append("DELETE FROM M_SKRULE_BUKKEN_ROOM ")
            strSQL.Append("  WHERE SEQ_NO = @SEQ_NO ")

            Dim paramList As DataTable = CreateParamDataTable()
            ' _Key is read at execution time, so changing it between loading a rule and deleting
            ' it changes which rule is removed.
            AddParamDataTable(paramList, "@SEQ_NO", SqlDbType.Int, _Key)
            If Not ExecSqlCommand(command, strSQL.ToString, paramList, _strTimeout) Then
                log.Info(mdlCommandTextWithParameters)
                delSkRule = False
                Exit Function
            End If
            log.Info(mdlCommandTextWithParameters)
            delSkRule = True
        Catch ex As Exception
            log.Error(ex.StackTrace)
            delSkRule = False
            Exit Function
        End Try

    End Function

    '-------------------------------------------------
    '   送金ルール作成(INSERT)
    '-------------------------------------------------
    Private Function insSkRule_Soukin(ByVal command As SqlClient.SqlCommand,
                          _seq As Decimal, _CreateDate As DateTime, _strTimeout As String, _tarDgv As CustomDataGridView) As Boolean
        ' Inserts one M_SKRULE_SEIKYU_BUKKEN_ROOM row for each grid row whose first cell holds an
        ' item code, reusing one SQL text with a fresh parameter table per row. Returns True when
        ' every qualifying row succeeds, including when no row qualifies.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim strSQL As New System.Text.StringBuilder

            strSQL.Append("INSERT INTO M_SKRULE_SEIKYU_BUKKEN_ROOM ")
            strSQL.Append("(SEQ_NO")
            strSQL.Append(",NYUKIN_ITEM")
            strSQL.Append(",SOKIN_RATE")
            strSQL.Append(",TESURYO_RATE")
            strSQL.Append(",TAINOU_HOSHO_FLG")
            strSQL.Append(",DFG")
            strSQL.Append(",CREATEID")
            strSQL.Append(",CREATEDATE")
            strSQL.Append(",UPDATEID")
            strSQL.Append(",UPDATETIME")
            strSQL.Append(" ) VALUES ")
            strSQL.Append("(@SEQ_NO")
            strSQL.Append(",@NYUKIN_ITEM")
            strSQL.Append(",@SOKIN_RATE")
            strSQL.Append(",@TESURYO_RATE")
            strSQL.Append(",@TAINOU_HOSHO_FLG")
            strSQL.Append(",@DFG")
            strSQL.Append(",@CREATEID")
            strSQL.Append(",@CREATEDATE")
            strSQL.Append(",@UPDATEID")
            strSQL.Append(",@UPDATETIME")
            strSQL.Append(" ) ")

            ' Rows with a blank or Nothing first cell are skipped, which also passes over any
            ' empty trailing row in the grid.
            For i As Integer = 0 To _tarDgv.Rows.Count - 1
                If Not String.IsNullOrWhiteSpace(_tarDgv.Rows(i).Cells(0).Value) Then
                    Dim paramList As DataTable = CreateParamDataTable()
                    AddParamDataTable(paramList, "@SEQ_NO", SqlDbType.Int, _seq)
                    AddParamDataTable(paramList, "NYUKIN_ITEM", SqlDbType.SmallInt, _tarDgv.Rows(i).Cells(0).Value)
                    ' Empty rate cells are sent as empty strings and left to AddParamDataTable to
                    ' convert.
                    AddParamDataTable(paramList, "SOKIN_RATE", SqlDbType.Decimal, IIf(IsNothing(_tarDgv.Rows(i).Cells(1).Value), "", _tarDgv.Rows(i).Cells(1).Value))
                    AddParamDataTable(paramList, "TESURYO_RATE", SqlDbType.Decimal, IIf(IsNothing(_tarDgv.Rows(i).Cells(2).Value), "", _tarDgv.Rows(i).Cells(2).Value))
                    ' CType turns an unset check cell (Nothing) into False, so TAINOU_HOSHO_FLG
                    ' becomes 0 unless the cell holds True.
                    AddParamDataTable(paramList, "TAINOU_HOSHO_FLG", SqlDbType.SmallInt, IIf(CType(_tarDgv.Rows(i).Cells(3).Value, Boolean), 1, 0))
                    AddParamDataTable(paramList, "@DFG", SqlDbType.SmallInt, 0)
                    AddParamDataTable(paramList, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(paramList, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
                    AddParamDataTable(paramList, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(paramList, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)
                    ' The first failing row ends the loop and returns False; rows inserted before
                    ' it stay on the command's connection for the caller to keep or roll back.
                    If Not ExecSqlCommand(command, strSQL.ToString, paramList, _strTimeout) Then
                        log.Info(mdlCommandTextWithParameters)
                        insSkRule_Soukin = False
                        Exit Function
                    End If
                    log.Info(mdlCommandTextWithParameters)
                End If
            Next
        Catch ex As Exception
            log.Error(ex.StackTrace)
            insSkRule_Soukin = False
            Exit Function
        End Try

        ' Reached only when no row failed, so an empty grid also yields True.
        Return True
    End Function

    '-------------------------------------------------
    '   送金ルール削除(DELETE)
    '-------------------------------------------------
    Private Function delSkRule_Soukin(ByVal command As SqlClient.SqlCommand,
                          _seq As Decimal, _strTimeout As String, _intSETTEI_KBN As Integer) As Boolean
        ' Removes the detail rows for _seq whose NYUKIN_ITEM exists in M_NYUKIN_ITEM and whose
        ' SETTEI_KBN equals _intSETTEI_KBN.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim strSQL As New System.Text.StringBuilder

            ' The DELETE ... FROM ... JOIN form is SQL Server syntax. Because of the inner join,
            ' this statement never deletes a detail row whose NYUKIN_ITEM has no match in
            ' M_NYUKIN_ITEM.
            strSQL.Append("DELETE M_SKRULE_SEIKYU_BUKKEN_ROOM FROM M_SKRULE_SEIKYU_BUKKEN_ROOM ")
            strSQL.Append(" INNER JOIN M_NYUKIN_ITEM ON M_SKRULE_SEIKYU_BUKKEN_ROOM.NYUKIN_ITEM = M_NYUKIN_ITEM.NYUKIN_ITEM")
            ' SEQ_NO and SETTEI_KBN are unqualified, so SQL Server binds each one to whichever
            ' joined table has that column. If both tables have it, SQL Server rejects the
            ' statement as ambiguous.
            strSQL.Append(" WHERE SEQ_NO = @SEQ_NO ")
            strSQL.Append("   AND SETTEI_KBN = @SETTEI_KBN ")

            Dim paramList As DataTable = CreateParamDataTable()
            AddParamDataTable(paramList, "@SEQ_NO", SqlDbType.Int, _seq)
            AddParamDataTable(paramList, "@SETTEI_KBN", SqlDbType.SmallInt, _intSETTEI_KBN)
            ' Outcome handling matches the inserts: the command text is logged either way, and a
            ' failed execution returns False.
            If Not ExecSqlCommand(command, strSQL.ToString, paramList, _strTimeout) Then
                log.Info(mdlCommandTextWithParameters)
                delSkRule_Soukin = False
                Exit Function
            End If
            log.Info(mdlCommandTextWithParameters)
        Catch ex As Exception
            log.Error(ex.StackTrace)
            delSkRule_Soukin = False
            Exit Function
        End Try

        ' True means ExecSqlCommand succeeded; it says nothing about how many rows were removed.
        Return True

    End Function

    '-------------------------------------------------
    '   控除ルール作成(INSERT)
    '-------------------------------------------------
    Private Function insSkRule_Koujo(ByVal command As SqlClient.SqlCommand,
                          _seq As Decimal, _CreateDate As DateTime, _strTimeout As String, _tarDgv As CustomDataGridView, _intSettei As Integer) As Boolean
        ' Inserts one deduction row for each grid row with a value in its first cell. Every row is
        ' stamped with the _intSettei kind, so delSkRule_Koujo can later remove exactly this kind.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim strSQL As New System.Text.StringBuilder

            strSQL.Append("INSERT INTO M_SKRULE_KOUJO_BUKKEN_ROOM ")
            strSQL.Append("(SEQ_NO")
            strSQL.Append(",SETTEI_KBN")
            strSQL.Append(",KOUJO_ITEM")
            strSQL.Append(",KOUJO_GAKU")
            strSQL.Append(",TAX_KBN")
            strSQL.Append(",TAX_RATE")
            strSQL.Append(",TAX_GAKU")
            strSQL.Append(",DFG")
            strSQL.Append(",CREATEID")
            strSQL.Append(",CREATEDATE")
            strSQL.Append(",UPDATEID")
            strSQL.Append(",UPDATETIME")
            strSQL.Append(" ) VALUES ")
            strSQL.Append("(@SEQ_NO")
            strSQL.Append(",@SETTEI_KBN")
            strSQL.Append(",@KOUJO_ITEM")
            strSQL.Append(",@KOUJO_GAKU")
            strSQL.Append(",@TAX_KBN")
            strSQL.Append(",@TAX_RATE")
            strSQL.Append(",@TAX_GAKU")
            strSQL.Append(",@DFG")
            strSQL.Append(",@CREATEID")
            strSQL.Append(",@CREATEDATE")
            strSQL.Append(",@UPDATEID")
            strSQL.Append(",@UPDATETIME")
            strSQL.Append(" ) ")

            For i As Integer = 0 To _tarDgv.Rows.Count - 1
                If Not String.IsNullOrWhiteSpace(_tarDgv.Rows(i).Cells(0).Value) Then
                    Dim paramList As DataTable = CreateParamDataTable()
                    AddParamDataTable(paramList, "@SEQ_NO", SqlDbType.Int, _seq)
                    AddParamDataTable(paramList, "@SETTEI_KBN", SqlDbType.SmallInt, _intSettei)
                    AddParamDataTable(paramList, "@KOUJO_ITEM", SqlDbType.SmallInt, _tarDgv.Rows(i).Cells(0).Value)
                    ' The Nothing check must come first, because calling ToString on a Nothing
                    ' cell would throw. A cell holding only spaces is also sent as an empty
                    ' string.
                    If IsNothing(_tarDgv.Rows(i).Cells(1).Value) Then
                        AddParamDataTable(paramList, "@KOUJO_GAKU", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(paramList, "@KOUJO_GAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(_tarDgv.Rows(i).Cells(1).Value.ToString), "", _tarDgv.Rows(i).Cells(1).Value))
                    End If

                    ' Cells 2 to 4 follow the same rule as cell 1: Nothing or whitespace becomes
                    ' an empty string, and anything else is passed on unchanged.
                    If IsNothing(_tarDgv.Rows(i).Cells(2).Value) Then
                        AddParamDataTable(paramList, "@TAX_KBN", SqlDbType.SmallInt, "")
                    Else
                        AddParamDataTable(paramList, "@TAX_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(_tarDgv.Rows(i).Cells(2).Value.ToString), "", _tarDgv.Rows(i).Cells(2).Value))
                    End If

                    If IsNothing(_tarDgv.Rows(i).Cells(3).Value) Then
                        AddParamDataTable(paramList, "@TAX_RATE", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(paramList, "@TAX_RATE", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(_tarDgv.Rows(i).Cells(3).Value.ToString), "", _tarDgv.Rows(i).Cells(3).Value))
                    End If

                    If IsNothing(_tarDgv.Rows(i).Cells(4).Value) Then
                        AddParamDataTable(paramList, "@TAX_GAKU", SqlDbType.Decimal, "")
                    Else
                        AddParamDataTable(paramList, "@TAX_GAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(_tarDgv.Rows(i).Cells(4).Value.ToString), "", _tarDgv.Rows(i).Cells(4).Value))
                    End If
                    AddParamDataTable(paramList, "@DFG", SqlDbType.SmallInt, 0)
                    AddParamDataTable(paramList, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(paramList, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
                    AddParamDataTable(paramList, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(paramList, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)
                    ' A failure on any row stops the loop, and rows already written by this call
                    ' stay written.
                    If Not ExecSqlCommand(command, strSQL.ToString, paramList, _strTimeout) Then
                        log.Info(mdlCommandTextWithParameters)
                        insSkRule_Koujo = False
                        Exit Function
                    End If
                    log.Info(mdlCommandTextWithParameters)
                End If
            Next
        Catch ex As Exception
            log.Error(ex.StackTrace)
            insSkRule_Koujo = False
            Exit Function
        End Try

        ' Also reached when the grid has no qualifying row.
        Return True
    End Function

    '-------------------------------------------------
    '   控除削除(DELETE)
    '-------------------------------------------------
    Private Function delSkRule_Koujo(ByVal command As SqlClient.SqlCommand,
                          _seq As Decimal, _strTimeout As String, _intSettei As Integer) As Boolean
        ' Removes deduction rows of one setting kind for _seq. The inner join limits the delete to
        ' rows whose KOUJO_ITEM appears as an NYUKIN_ITEM in M_NYUKIN_ITEM.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim strSQL As New System.Text.StringBuilder

            strSQL.Append("DELETE M_SKRULE_KOUJO_BUKKEN_ROOM FROM M_SKRULE_KOUJO_BUKKEN_ROOM ")
            strSQL.Append(" INNER JOIN M_NYUKIN_ITEM ON M_SKRULE_KOUJO_BUKKEN_ROOM.KOUJO_ITEM = M_NYUKIN_ITEM.NYUKIN_ITEM")
            strSQL.Append(" WHERE SEQ_NO = @SEQ_NO ")
            ' SETTEI_KBN is qualified with the deduction table here, so the kind written by
            ' insSkRule_Koujo is what gets matched; SEQ_NO is left unqualified.
            strSQL.Append("   AND M_SKRULE_KOUJO_BUKKEN_ROOM.SETTEI_KBN = @SETTEI_KBN ")

            Dim paramList As DataTable = CreateParamDataTable()
            AddParamDataTable(paramList, "@SEQ_NO", SqlDbType.Int, _seq)
            AddParamDataTable(paramList, "@SETTEI_KBN", SqlDbType.SmallInt, _intSettei)
            If Not ExecSqlCommand(command, strSQL.ToString, paramList, _strTimeout) Then
                log.Info(mdlCommandTextWithParameters)
                delSkRule_Koujo = False
                Exit Function
            End If
            log.Info(mdlCommandTextWithParameters)
        Catch ex As Exception
            log.Error(ex.StackTrace)
            delSkRule_Koujo = False
            Exit Function
        End Try

        ' Returned only after a successful execution, whatever number of rows matched.
        Return True
    End Function

End Class
