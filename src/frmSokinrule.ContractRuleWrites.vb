' Writes a contract's remittance-rule settings to the database through a SqlCommand the caller
' passes in. insSokin inserts one T_SOKIN_RULE row, taking its values from the form's controls and
' its keys from _data. insSokin_Maitsuki inserts one T_KEIYAKU_SOKIN_RULE row for each filled grid
' row. The two delete functions remove rule rows matching the contract, sequence, setting division
' and period start. Each function builds its SQL with a StringBuilder, fills a parameter table
' through CreateParamDataTable/AddParamDataTable, runs it with ExecSqlCommand, logs
' mdlCommandTextWithParameters and returns False on failure so the caller can stop its sequence.
Imports System.Text
Imports log4net

Partial Public Class frmSokinrule
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 敷金設定情報に登録するメソッド
    ''' </summary>
    ''' <param name="command">SQLコマンド</param>
    ''' <param name="_CreateDate">登録・更新日時</param>
    ''' <param name="_strTimeout">コマンドタイムアウト(秒)</param>
    ''' <param name="_data">更新する契約の情報</param>
    ''' <returns>True:成功、False:失敗</returns>
    Private Function insSokin(ByVal command As SqlClient.SqlCommand,
                              ByVal _CreateDate As DateTime,
                              ByVal _strTimeout As String,
                              ByVal _data As DataRow) As Boolean

        ' The logger is named after the current method, so log lines show which write produced
        ' them.
        Dim log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Any exception raised while building or running the insert is caught below and turned
        ' into a False return, not passed to the caller.
        Try

            Dim sql As New StringBuilder
            sql.Append("INSERT INTO T_SOKIN_RULE ")
            sql.Append("(KEIYAKU_ID")
            sql.Append(",KY_SEQ")
            sql.Append(",GYOMU_KIKAN_FROM")
            sql.Append(",BUKKEN_ID")
            sql.Append(",ROOM_ID")
            sql.Append(",GYOMU_KIKAN_TO")
            sql.Append(",KANRI_KEITAI")
            sql.Append(",CHUKAI_KEIYAKU_COST")
            sql.Append(",CHUKAI_RENEW_COST")
            sql.Append(",CHUKAI_CANCEL_COST")
            sql.Append(",NYUKIN_MONTH_KBN")
            sql.Append(",NYUKIN_DATE_KBN")
            sql.Append(",SOKIN_MONTH_KBN")
            sql.Append(",SOKIN_DATE")
            sql.Append(",CALC_RULE_KBN")
            sql.Append(",TAX_INC_KBN")
            sql.Append(",TEIGAKU")
            sql.Append(",KANRI_FEE_KAZEI_KBN")
            sql.Append(",KANRI_FEE_INC_KBN")
            sql.Append(",KANRI_FEE_SEIKYU_KBN_KEIYAKU")
            sql.Append(",KANRI_FEE_SEIKYU_KBN_CANCEL")
            sql.Append(",MANGAKU_SOKIN_KBN")
            sql.Append(",SOKINSAKI_ID")
            sql.Append(",SOKINSAKI_KOUZA_SEQ")
            sql.Append(",SHITEI_KOZA_SOKIN_KBN")
            sql.Append(",KOUZA_COUNT")
            sql.Append(",FRACTION_RECORDING")
            sql.Append(",PROPORTIONAL_KBN")
            sql.Append(",DFG")
            sql.Append(",CREATEID")
            sql.Append(",CREATEDATE")
            sql.Append(",UPDATEID")
            sql.Append(",UPDATETIME")
            sql.Append(" ) VALUES ")
            sql.Append("(@KEIYAKU_ID")
            sql.Append(",@KY_SEQ")
            sql.Append(",@GYOMU_KIKAN_FROM")
            sql.Append(",@BUKKEN_ID")
            sql.Append(",@ROOM_ID")
            sql.Append(",@GYOMU_KIKAN_TO")
            sql.Append(",@KANRI_KEITAI")
            sql.Append(",@CHUKAI_KEIYAKU_COST")
            sql.Append(",@CHUKAI_RENEW_COST")
            sql.Append(",@CHUKAI_CANCEL_COST")
            sql.Append(",@NYUKIN_MONTH_KBN")
            sql.Append(",@NYUKIN_DATE_KBN")
            sql.Append(",@SOKIN_MONTH_KBN")
            sql.Append(",@SOKIN_DATE")
            sql.Append(",@CALC_RULE_KBN")
            sql.Append(",@TAX_INC_KBN")
            sql.Append(",@TEIGAKU")
            sql.Append(",@KANRI_FEE_KAZEI_KBN")
            sql.Append(",@KANRI_FEE_INC_KBN")
            sql.Append(",@KANRI_FEE_SEIKYU_KBN_KEIYAKU")
            sql.Append(",@KANRI_FEE_SEIKYU_KBN_CANCEL")
            sql.Append(",@MANGAKU_SOKIN_KBN")
            sql.Append(",@SOKINSAKI_ID")
            sql.Append(",@SOKINSAKI_KOUZA_SEQ")
            sql.Append(",@SHITEI_KOZA_SOKIN_KBN")
            sql.Append(",@KOUZA_COUNT")
            sql.Append(",@FRACTION_RECORDING")
            sql.Append(",@PROPORTIONAL_KBN")
            sql.Append(",@DFG")
            sql.Append(",@CREATEID")
            sql.Append(",@CREATEDATE")
            sql.Append(",@UPDATEID")
            sql.Append(",@UPDATETIME")
            sql.Append(" ) ")

            ' Keys come from _data. Most remaining values are read live from the form, so the
            ' controls must already hold the values being saved when this runs.
            Dim prmDt As DataTable = CreateParamDataTable()
            AddParamDataTable(prmDt, "@KEIYAKU_ID", SqlDbType.Int, _data("KEIYAKU_ID"))
            AddParamDataTable(prmDt, "@KY_SEQ", SqlDbType.SmallInt, _data("KY_SEQ"))
            ' The period start is cut to the first of the chosen month: any day, such as the 17th,
            ' is stored as the 1st. The delete functions match on the same month-start form.
            AddParamDataTable(prmDt, "@GYOMU_KIKAN_FROM", SqlDbType.DateTime, Format(dtpKaishiDate.Value, "yyyy/MM/01"))
            AddParamDataTable(prmDt, "@BUKKEN_ID", SqlDbType.Int, txtBukken_id.Text)
            AddParamDataTable(prmDt, "@ROOM_ID", SqlDbType.Int, txtRoom_id.Text)
            ' The end month is optional. A blank end picker sends an empty string instead of a
            ' formatted date.
            If Not String.IsNullOrWhiteSpace(dtpShuryoDate.Text) Then
                AddParamDataTable(prmDt, "@GYOMU_KIKAN_TO", SqlDbType.DateTime, Format(dtpShuryoDate.Value, "yyyy/MM/01"))
            Else
                AddParamDataTable(prmDt, "@GYOMU_KIKAN_TO", SqlDbType.DateTime, "")
            End If
            ' Checks optKanri1 to optKanri5 in order, and the number of the first checked one
            ' becomes KANRI_KEITAI; for example, if optKanri3 is checked, 3 is stored. If none is
            ' checked, no @KANRI_KEITAI parameter is added at all.
            For i As Integer = 1 To 5
                If CType(grpKanri.Controls("optKanri" & i), RadioButton).Checked = True Then
                    AddParamDataTable(prmDt, "@KANRI_KEITAI", SqlDbType.SmallInt, i)
                    Exit For
                End If
            Next
            ' Each checkbox flag is stored as 1 when checked and 0 otherwise.
            AddParamDataTable(prmDt, "@CHUKAI_KEIYAKU_COST", SqlDbType.SmallInt, IIf(chkKeiyaku.Checked = True, 1, 0))
            AddParamDataTable(prmDt, "@CHUKAI_RENEW_COST", SqlDbType.SmallInt, IIf(chkKoushin.Checked = True, 1, 0))
            AddParamDataTable(prmDt, "@CHUKAI_CANCEL_COST", SqlDbType.SmallInt, IIf(chkKaiyaku.Checked = True, 1, 0))
            ' A combo with no selection (SelectedValue is Nothing) sends an empty string instead
            ' of a number.
            AddParamDataTable(prmDt, "@NYUKIN_MONTH_KBN", SqlDbType.SmallInt, IIf(IsNothing(cmbNyukintsuki.SelectedValue) = True, "", cmbNyukintsuki.SelectedValue))
            AddParamDataTable(prmDt, "@NYUKIN_DATE_KBN", SqlDbType.SmallInt, IIf(IsNothing(cmbNyukinhi.SelectedValue) = True, "", cmbNyukinhi.SelectedValue))

            AddParamDataTable(prmDt, "@SOKIN_MONTH_KBN", SqlDbType.SmallInt, IIf(IsNothing(cmbSokintsuki.SelectedValue) = True, "", cmbSokintsuki.SelectedValue))
            AddParamDataTable(prmDt, "@SOKIN_DATE", SqlDbType.SmallInt, IIf(IsNothing(cmbSokinhi.SelectedValue) = True, "", cmbSokinhi.SelectedValue))
            ' The calculation rule is 0 when optTeiritsu is selected and 1 for the other option.
            AddParamDataTable(prmDt, "@CALC_RULE_KBN", SqlDbType.SmallInt, IIf(optTeiritsu.Checked = True, 0, 1))
            AddParamDataTable(prmDt, "@TAX_INC_KBN", SqlDbType.SmallInt, IIf(chkZeikomi.Checked = True, 1, 0))
            ' A blank amount is stored as 0. Otherwise thousands separators are removed, so
            ' "1,500" is sent as "1500".
            AddParamDataTable(prmDt, "@TEIGAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(txtTeigaku.Text), 0, Replace(txtTeigaku.Text, ",", "")))
            AddParamDataTable(prmDt, "@KANRI_FEE_KAZEI_KBN", SqlDbType.SmallInt, IIf(chkKanri.Checked = True, 1, 0))
            AddParamDataTable(prmDt, "@KANRI_FEE_INC_KBN", SqlDbType.SmallInt, IIf(chkUchizei.Checked = True, 1, 0))
            AddParamDataTable(prmDt, "@KANRI_FEE_SEIKYU_KBN_KEIYAKU", SqlDbType.SmallInt, IIf(chkKanri_Keiyaku.Checked = True, 1, 0))
            AddParamDataTable(prmDt, "@KANRI_FEE_SEIKYU_KBN_CANCEL", SqlDbType.SmallInt, IIf(chkKanri_Kaiyaku.Checked = True, 1, 0))
            AddParamDataTable(prmDt, "@MANGAKU_SOKIN_KBN", SqlDbType.SmallInt, IIf(chkMangaku.Checked = True, 1, 0))
            AddParamDataTable(prmDt, "@SOKINSAKI_ID", SqlDbType.Int, IIf(IsNothing(txtSokin.Text) = True, "", txtSokin.Text))
            ' IIf evaluates both branches before choosing one. The nested IIf therefore turns
            ' either Nothing or DBNull.Value into an empty string, and a real account sequence is
            ' passed through unchanged.
            AddParamDataTable(prmDt, "@SOKINSAKI_KOUZA_SEQ", SqlDbType.SmallInt, IIf(IsNothing(cmbSokin.SelectedValue) = True, "", IIf(cmbSokin.SelectedValue Is DBNull.Value, "", cmbSokin.SelectedValue)))

            ' These four values are copied from the contract row, not from the form. ToString
            ' turns a DBNull field into an empty string.
            AddParamDataTable(prmDt, "@SHITEI_KOZA_SOKIN_KBN", SqlDbType.SmallInt, _data("SHITEI_KOZA_SOKIN_KBN").ToString)
            AddParamDataTable(prmDt, "@KOUZA_COUNT", SqlDbType.SmallInt, _data("KOUZA_COUNT").ToString)
            AddParamDataTable(prmDt, "@FRACTION_RECORDING", SqlDbType.SmallInt, _data("FRACTION_RECORDING").ToString)
            AddParamDataTable(prmDt, "@PROPORTIONAL_KBN", SqlDbType.SmallInt, _data("PROPORTIONAL_KBN").ToString)
            ' New rows always start with DFG set to 0.
            AddParamDataTable(prmDt, "@DFG", SqlDbType.SmallInt, 0)
            ' The creator and updater are the same login user, and both timestamps use the
            ' caller's _CreateDate, so every row written in one save shares one timestamp.
            AddParamDataTable(prmDt, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(prmDt, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
            AddParamDataTable(prmDt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(prmDt, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)

            ' The resolved command text is logged whether the insert succeeds or fails, with
            ' failure reported as False and not as an exception.
            If ExecSqlCommand(command, sql.ToString, prmDt, _strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)

            Return True
        Catch ex As Exception
            ' Only the stack trace is logged, not the exception message.
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 契約敷金設定情報削除処理
    ''' </summary>
    ''' <param name="command">SQLコマンド</param>
    ''' <param name="_strTimeout">コマンドタイムアウト(秒)</param>
    ''' <param name="_intSETTEI_KBN">設定区分</param>
    ''' <param name="_data">更新する契約の情報</param>
    ''' <returns>True:成功、False:失敗</returns>
    Private Function delKeiyakuSokinRule(ByVal command As SqlClient.SqlCommand,
                                         ByVal _strTimeout As String,
                                         ByVal _intSETTEI_KBN As Integer,
                                         ByVal _data As DataRow) As Boolean

        ' This delete has no Try block, so an exception thrown here reaches the caller instead of
        ' becoming False.
        Dim log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim sql As New StringBuilder
        ' The inner join with M_NYUKIN_ITEM limits deletion to rule rows whose NYUKIN_ITEM has a
        ' matching master row. It also lets the WHERE clause use columns from either table.
        sql.Append("DELETE T_KEIYAKU_SOKIN_RULE FROM T_KEIYAKU_SOKIN_RULE ")
        sql.Append(" INNER JOIN M_NYUKIN_ITEM ON T_KEIYAKU_SOKIN_RULE.NYUKIN_ITEM = M_NYUKIN_ITEM.NYUKIN_ITEM")
        sql.Append(" WHERE KEIYAKU_ID = @KEIYAKU_ID ")
        sql.Append("   AND KY_SEQ = @KY_SEQ ")
        sql.Append("   AND SETTEI_KBN = @SETTEI_KBN ")
        ' Rows are matched on the exact period start, so a stored month start has to equal the
        ' formatted value below.
        sql.Append("   AND GYOMU_KIKAN_FROM = @GYOMU_KIKAN_FROM ")

        Dim prmDt As DataTable = CreateParamDataTable()
        AddParamDataTable(prmDt, "@KEIYAKU_ID", SqlDbType.Int, _data("KEIYAKU_ID"))
        AddParamDataTable(prmDt, "@KY_SEQ", SqlDbType.SmallInt, _data("KY_SEQ"))
        AddParamDataTable(prmDt, "@SETTEI_KBN", SqlDbType.SmallInt, _intSETTEI_KBN)
        ' The period start comes from the contract row in _data, not from the start-date picker.
        ' It is normalized to the first of its month, matching how the inserts store it.
        AddParamDataTable(prmDt, "@GYOMU_KIKAN_FROM", SqlDbType.DateTime, Format(_data("GYOMU_KIKAN_FROM"), "yyyy/MM/01"))

        ' The same command object is reused, so this delete runs on whatever connection and state
        ' the caller set on it before.
        If ExecSqlCommand(command, sql.ToString, prmDt, _strTimeout) = False Then
            log.Info(mdlCommandTextWithParameters)
            Return False
        Else
            log.Info(mdlCommandTextWithParameters)
            Return True
        End If

    End Function

    ''' <summary>
    ''' 敷金設定情報登録処理（契約敷金ルール科目の設定があった場合）
    ''' </summary>
    ''' <param name="command">SQLコマンド</param>
    ''' <param name="_CreateDate">登録・更新日時</param>
    ''' <param name="_strTimeout">コマンドタイムアウト(秒)</param>
    ''' <param name="_tarDgv">保存処理をするグリッドコントロール</param>
    ''' <param name="_data">更新する契約の情報</param>
    ''' <returns>True:成功、False:失敗</returns>
    Private Function insSokin_Maitsuki(ByVal command As SqlClient.SqlCommand,
                                       ByVal _CreateDate As DateTime,
                                       ByVal _strTimeout As String,
                                       ByVal _tarDgv As CustomDataGridView,
                                       ByVal _data As DataRow) As Boolean
        ' The logger is named after this method.
        Dim log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            ' The SQL text is built once and reused for every grid row. Only the parameter table
            ' is rebuilt inside the loop.
            Dim sql As New StringBuilder
            sql.Append("INSERT INTO T_KEIYAKU_SOKIN_RULE ")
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
            ' Walks every grid row in display order and inserts one T_KEIYAKU_SOKIN_RULE row for
            ' each row that is not skipped.
            For i As Integer = 0 To _tarDgv.Rows.Count - 1
                ' Rows whose first cell (the receipt item) is blank are skipped, so empty grid
                ' lines produce no insert.
                If Not String.IsNullOrWhiteSpace(_tarDgv.Rows(i).Cells(0).Value) Then
                    Dim prmDt As DataTable = CreateParamDataTable()
                    AddParamDataTable(prmDt, "@KEIYAKU_ID", SqlDbType.Int, _data("KEIYAKU_ID"))
                    AddParamDataTable(prmDt, "@KY_SEQ", SqlDbType.SmallInt, _data("KY_SEQ"))
                    ' Every row gets the same period start: the month of dtpKaishiDate, cut to its
                    ' first day.
                    AddParamDataTable(prmDt, "GYOMU_KIKAN_FROM", SqlDbType.DateTime, Format(dtpKaishiDate.Value, "yyyy/MM/01"))
                    ' Cell 0 holds the receipt item, cell 1 the remittance rate, cell 2 the fee
                    ' rate and cell 3 the guarantee flag.
                    AddParamDataTable(prmDt, "NYUKIN_ITEM", SqlDbType.SmallInt, _tarDgv.Rows(i).Cells(0).Value)
                    ' A rate cell whose value is Nothing sends an empty string. Because IIf
                    ' evaluates both branches, the cell value is read either way.
                    AddParamDataTable(prmDt, "SOKIN_RATE", SqlDbType.Decimal, IIf(IsNothing(_tarDgv.Rows(i).Cells(1).Value), "", _tarDgv.Rows(i).Cells(1).Value))
                    AddParamDataTable(prmDt, "TESURYO_RATE", SqlDbType.Decimal, IIf(IsNothing(_tarDgv.Rows(i).Cells(2).Value), "", _tarDgv.Rows(i).Cells(2).Value))
                    ' T_CALC_KEIYAKU_SOKIN_RULEから持ってくる値がDBNullの場合はFALSEを格納

                    If String.IsNullOrWhiteSpace(com.FncConvEmpty(_tarDgv.Rows(i).Cells(3).Value)) = True Then
                        AddParamDataTable(prmDt, "@TAINOU_HOSHO_FLG", SqlDbType.SmallInt, 0)
                    Else
                        ' A non-blank flag cell is treated as a Boolean and stored as 1 for True
                        ' and 0 for False.
                        AddParamDataTable(prmDt, "@TAINOU_HOSHO_FLG", SqlDbType.SmallInt, IIf(_tarDgv.Rows(i).Cells(3).Value, 1, 0))

                    End If
                    ' The remarks column is always written as an empty string for these rows.
                    AddParamDataTable(prmDt, "BIKO", SqlDbType.NVarChar, "")
                    AddParamDataTable(prmDt, "@DFG", SqlDbType.SmallInt, 0)
                    AddParamDataTable(prmDt, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(prmDt, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
                    AddParamDataTable(prmDt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(prmDt, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)

                    ' Stops at the first row that fails and returns False. Rows already inserted
                    ' through the same command are not undone here.
                    If ExecSqlCommand(command, sql.ToString, prmDt, _strTimeout) = False Then
                        log.Info(mdlCommandTextWithParameters)
                        Return False
                    Else
                        log.Info(mdlCommandTextWithParameters)
                    End If
                End If
            Next


        Catch ex As Exception
            ' An exception on any row ends the loop, logs the stack trace and returns False.
            log.Error(ex.StackTrace)
            Return False
        End Try

        ' Reached when every filled row was inserted. It also returns True when the grid has no
        ' rows or every row was skipped.
        Return True

    End Function

    ''' <summary>
    ''' 契約敷金控除ルール情報削除処理
    ''' </summary>
    ''' <param name="command">SQLコマンド</param>
    ''' <param name="_strTimeout">コマンドタイムアウト(秒)</param>
    ''' <param name="_intSETTEI_KBN">設定区分</param>
    ''' <param name="_data">更新する契約の情報</param>
    ''' <returns>True:成功、False:失敗</returns>
    Private Function delKeiyakuSokinRuleKoujo(ByVal command As SqlClient.SqlCommand,
                                              ByVal _strTimeout As String,
                                              ByVal _intSETTEI_KBN As Integer,
                                              ByVal _data As DataRow) As Boolean

        ' Like delKeiyakuSokinRule, this delete has no Try block, so exceptions reach the caller.
        Dim log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim sql As New StringBuilder
        ' Unlike the other delete, this one has no join and matches only on the deduction-rule
        ' table's own key columns.
        sql.Append("DELETE FROM T_KEIYAKU_SOKIN_KOUJO_RULE ")
        sql.Append(" WHERE KEIYAKU_ID = @KEIYAKU_ID ")
        sql.Append("   AND KY_SEQ = @KY_SEQ ")
        sql.Append("   AND SETTEI_KBN = @SETTEI_KBN ")
        sql.Append("   AND GYOMU_KIKAN_FROM = @GYOMU_KIKAN_FROM ")

        Dim prmDt As DataTable = CreateParamDataTable()
        AddParamDataTable(prmDt, "@KEIYAKU_ID", SqlDbType.Int, _data("KEIYAKU_ID"))
        AddParamDataTable(prmDt, "@KY_SEQ", SqlDbType.SmallInt, _data("KY_SEQ"))
        AddParamDataTable(prmDt, "@SETTEI_KBN", SqlDbType.SmallInt, _intSETTEI_KBN)
        ' The period start is taken from _data and set to the first of its month, so it lines up
        ' with the month-start values the inserts write.
        AddParamDataTable(prmDt, "@GYOMU_KIKAN_FROM", SqlDbType.DateTime, Format(_data("GYOMU_KIKAN_FROM"), "yyyy/MM/01"))

        ' As with the other writes, the command text is logged on both success and failure, and a
        ' failed run returns False.
        If ExecSqlCommand(command, sql.ToString, prmDt, _strTimeout) = False Then
            log.Info(mdlCommandTextWithParameters)
            Return False
        Else
            log.Info(mdlCommandTextWithParameters)
            Return True
        End If

    End Function

End Class
