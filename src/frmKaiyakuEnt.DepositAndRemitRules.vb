' Writes the database rows that a contract cancellation needs, using the contract ID, sequence and
' business-period fields on the form together with grid rows. insAzukari adds one billing row for
' each filled deposit-grid row. insSokin copies the remittance-rule rows of the current sequence
' to the next sequence. insKaiyaku_SokinRule adds per-item remittance rows from a grid that the
' caller passes in. The two delete methods clear per-item remittance rows of one item category for
' the same contract, sequence and month. Every method runs its SQL through ExecSqlCommand on the
' caller's command, logs the command text, and reports failure by returning False.
Partial Public Class frmKaiyakuEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds one T_KEIYAKU_SEIKYU row for each dgvAzukari row that has an item code. Returns False
    ''' at the first failed insert or on any exception. Rows already inserted by earlier iterations
    ''' have by then been executed on the same command, so whether they stay depends on how the
    ''' caller handles the False result.
    ''' </summary>
    Private Function insAzukari(command As SqlClient.SqlCommand, _CreateDate As Date, ByVal _strTimeout As String) As Boolean
        ' The logger is named after the running method, so log lines from each of these routines
        ' can be told apart.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            ' The statement text is built once and reused for every grid row; only the parameter
            ' table changes from row to row.
            Dim sbSql As New System.Text.StringBuilder
            sbSql.Append("INSERT INTO T_KEIYAKU_SEIKYU ")
            sbSql.Append("(KEIYAKU_ID")             '契約ID
            sbSql.Append(",KY_SEQ")                 '契約SEQ
            sbSql.Append(",NYUKIN_CLASS")           '入金分類
            sbSql.Append(",NYUKIN_ITEM")            '入金項目
            sbSql.Append(",SEIKYU_GAKU")            '請求額
            sbSql.Append(",TAX_KBN")                '課税区分
            sbSql.Append(",TAX_RATE")               '消費税率
            sbSql.Append(",TAX_GAKU")               '消費税額
            sbSql.Append(",NYUKIN_KBN")             '入金区分
            sbSql.Append(",SEIKYU_MONTH_KBN")       '請求_区分
            sbSql.Append(",MONTH_CNT")              '月数
            sbSql.Append(",SEIKYU_EXEC_DATE")       '請求実行年月日
            sbSql.Append(",SEIKYUSAKI_ID")          '請求先ID
            sbSql.Append(",DEPOSIT_FLG")            '預り金フラグ
            sbSql.Append(",DEPOSIT_KBN")            '預り金区分
            sbSql.Append(",BIKO")                   '備考
            sbSql.Append(",DFG")                    '削除フラグ
            sbSql.Append(",CREATEID")               '作成者
            sbSql.Append(",CREATEDATE")             '作成日
            sbSql.Append(",UPDATEID")               '更新者
            sbSql.Append(",UPDATETIME")             '更新日
            sbSql.Append(" ) VALUES ")
            sbSql.Append("(@KEIYAKU_ID")            'KEIYAKU_ID
            sbSql.Append(",@KY_SEQ")                'KY_SEQ
            sbSql.Append(",@NYUKIN_CLASS")          'NYUKIN_CLASS
            sbSql.Append(",@NYUKIN_ITEM")           'NYUKIN_ITEM
            sbSql.Append(",@SEIKYU_GAKU")           'SEIKYU_GAKU
            sbSql.Append(",@TAX_KBN")               'TAX_KBN
            sbSql.Append(",@TAX_RATE")              'TAX_RATE
            sbSql.Append(",@TAX_GAKU")              'TAX_GAKU
            sbSql.Append(",@NYUKIN_KBN")            'NYUKIN_KBN
            sbSql.Append(",@SEIKYU_MONTH_KBN")      'SEIKYU_MONTH_KBN
            sbSql.Append(",@MONTH_CNT")             'MONTH_CNT
            sbSql.Append(",@SEIKYU_EXEC_DATE")      'SEIKYU_EXEC_DATE
            sbSql.Append(",@SEIKYUSAKI_ID")         'SEIKYUSAKI_ID
            sbSql.Append(",@DEPOSIT_FLG")           'DEPOSIT_FLG
            sbSql.Append(",@DEPOSIT_KBN")           'DEPOSIT_KBN
            sbSql.Append(",@BIKO")                  'BIKO
            sbSql.Append(",@DFG")                   'DFG
            sbSql.Append(",@CREATEID")              'CREATEID
            sbSql.Append(",@CREATEDATE")            'CREATEDATE
            sbSql.Append(",@UPDATEID")             'UPDATEID
            sbSql.Append(",@UPDATETIME")           'UPDATETIME
            sbSql.Append(" ) ")

            ' Rows are visited in grid order, so on a failure every row above the failing one has
            ' already been written.
            For intRow As Integer = 0 To dgvAzukari.Rows.Count - 1

                ' A row whose hidden item code is blank, such as an empty new row, is skipped and
                ' produces no insert.
                If Not String.IsNullOrWhiteSpace(dgvAzukari.Rows(intRow).Cells("hidNyukin_Azukari").Value) Then

                    Dim dt1 As DataTable
                    ' A new parameter table is made for each row so no value carries over from the
                    ' previous row.
                    dt1 = CreateParamDataTable()

                    AddParamDataTable(dt1, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
                    AddParamDataTable(dt1, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)
                    ' The payment class is fixed for every row this method writes; only the item
                    ' code varies by row.
                    AddParamDataTable(dt1, "@NYUKIN_CLASS", SqlDbType.SmallInt, 43)
                    ' Integer.Parse throws on a code that is not numeric, which lands in the Catch
                    ' block and makes the method return False.
                    AddParamDataTable(dt1, "@NYUKIN_ITEM", SqlDbType.SmallInt, Integer.Parse(dgvAzukari.Rows(intRow).Cells("hidNyukin_Azukari").Value))
                    AddParamDataTable(dt1, "@SEIKYU_GAKU", SqlDbType.Decimal, com.FncConvEmpty(dgvAzukari.Rows(intRow).Cells("colHenkingaku_Azukari").Value))
                    AddParamDataTable(dt1, "@TAX_KBN", SqlDbType.SmallInt, com.FncConvEmpty(dgvAzukari.Rows(intRow).Cells("hidZeikubun_Azukari").Value))
                    AddParamDataTable(dt1, "@TAX_RATE", SqlDbType.Decimal, com.FncConvEmpty(dgvAzukari.Rows(intRow).Cells("colZeiritsu_Azukari").Value))
                    AddParamDataTable(dt1, "@TAX_GAKU", SqlDbType.Decimal, com.FncConvEmpty(dgvAzukari.Rows(intRow).Cells("colZeigaku_Azukari").Value))
                    AddParamDataTable(dt1, "@NYUKIN_KBN", SqlDbType.SmallInt, com.FncConvEmpty(dgvAzukari.Rows(intRow).Cells("hidNyukinkubun_Azukari").Value))
                    ' The billing-month setting comes from the shared company settings, not from
                    ' the grid, so every row gets the same value.
                    AddParamDataTable(dt1, "@SEIKYU_MONTH_KBN", SqlDbType.SmallInt, sCompanyInfo.Seikyumonthkbn)
                    AddParamDataTable(dt1, "@MONTH_CNT", SqlDbType.Decimal, "")
                    AddParamDataTable(dt1, "@SEIKYU_EXEC_DATE", SqlDbType.DateTime, "")
                    AddParamDataTable(dt1, "@SEIKYUSAKI_ID", SqlDbType.Int, com.FncConvEmpty(dgvAzukari.Rows(intRow).Cells("colHenkinsaki_Azukari").Value))
                    AddParamDataTable(dt1, "@DEPOSIT_FLG", SqlDbType.SmallInt, "")
                    AddParamDataTable(dt1, "@DEPOSIT_KBN", SqlDbType.SmallInt, "")
                    AddParamDataTable(dt1, "@BIKO", SqlDbType.NVarChar, "")
                    AddParamDataTable(dt1, "@DFG", SqlDbType.SmallInt, 0)
                    AddParamDataTable(dt1, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    ' Creation and update times both take the caller's _CreateDate, so every row
                    ' written in one call carries one identical timestamp.
                    AddParamDataTable(dt1, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
                    AddParamDataTable(dt1, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(dt1, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)

                    ' The command text is logged on both the failure path and the success path
                    ' below.
                    If Not ExecSqlCommand(command, sbSql.ToString, dt1, _strTimeout) Then
                        log.Info(mdlCommandTextWithParameters)
                        Return False
                    End If
                    log.Info(mdlCommandTextWithParameters)
                End If

            Next

        Catch ex As Exception
            ' Only the stack trace is logged, and the user sees no message here, unlike insSokin.
            log.Error(ex.StackTrace)
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Copies every T_SOKIN_RULE row of the current contract and sequence into new rows one
    ''' sequence higher, through a single INSERT ... SELECT. If the source sequence has no rows,
    ''' nothing is copied.
    ''' </summary>
    Private Function insSokin(command As SqlClient.SqlCommand, _CreateDate As Date, ByVal _strTimeout As String) As Boolean
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            Dim sbSql As New System.Text.StringBuilder
            sbSql.Append("INSERT INTO T_SOKIN_RULE ")
            sbSql.Append("(KEIYAKU_ID")     '契約ID
            sbSql.Append(",KY_SEQ")     '契約SEQ
            sbSql.Append(",GYOMU_KIKAN_FROM")     '業務期間from
            sbSql.Append(",BUKKEN_ID")     '物件ID
            sbSql.Append(",ROOM_ID")     '部屋ID
            sbSql.Append(",GYOMU_KIKAN_TO")     '業務期間to
            sbSql.Append(",KANRI_KEITAI")     '管理形態
            sbSql.Append(",CHUKAI_KEIYAKU_COST")     '仲介_契約報酬
            sbSql.Append(",CHUKAI_RENEW_COST")     '仲介_更新報酬
            sbSql.Append(",CHUKAI_CANCEL_COST")     '仲介_解約報酬
            sbSql.Append(",NYUKIN_MONTH_KBN")     '入金_月系列
            sbSql.Append(",NYUKIN_DATE_KBN")     '入金_日付
            sbSql.Append(",SOKIN_MONTH_KBN")     '償却_月系列
            sbSql.Append(",SOKIN_DATE")     '償却_日付
            sbSql.Append(",CALC_RULE_KBN")     '計算ルール区分
            sbSql.Append(",TAX_INC_KBN")     '消費税込区分
            sbSql.Append(",TEIGAKU")     '定額
            sbSql.Append(",KANRI_FEE_KAZEI_KBN")     '管理費課税区分
            sbSql.Append(",KANRI_FEE_INC_KBN")     '管理費込み区分
            sbSql.Append(",KANRI_FEE_SEIKYU_KBN_KEIYAKU")     '管理費請求区分_契約
            sbSql.Append(",KANRI_FEE_SEIKYU_KBN_CANCEL")     '管理費請求区分_解約
            sbSql.Append(",MANGAKU_SOKIN_KBN")     '満額償却区分
            sbSql.Append(",SOKINSAKI_ID")     '送金先ID
            sbSql.Append(",SOKINSAKI_KOUZA_SEQ")     '送金先口座SEQ
            sbSql.Append(",SHITEI_KOZA_SOKIN_KBN")     '指定口座送金区分
            sbSql.Append(",KOUZA_COUNT")     '口座数
            sbSql.Append(",FRACTION_RECORDING")     '端数記帳
            sbSql.Append(",PROPORTIONAL_KBN")     '日割り区分
            sbSql.Append(",DFG")     '削除フラグ
            sbSql.Append(",CREATEID")               '作成者
            sbSql.Append(",CREATEDATE")             '作成日
            sbSql.Append(",UPDATEID")               '更新者
            sbSql.Append(",UPDATETIME")             '更新日
            sbSql.Append(" ) ")

            ' Apart from the key shift and the audit columns, each column is copied unchanged from
            ' the source row, in the same order as the insert list above.
            sbSql.Append(" SELECT ")
            sbSql.Append(" KEIYAKU_ID")
            ' The new row's sequence is one above the source, so a rule stored at sequence 3 is
            ' copied to sequence 4.
            sbSql.Append(",KY_SEQ + 1")
            sbSql.Append(",GYOMU_KIKAN_FROM")
            sbSql.Append(",BUKKEN_ID")
            sbSql.Append(",ROOM_ID")
            sbSql.Append(",GYOMU_KIKAN_TO")
            sbSql.Append(",KANRI_KEITAI")
            sbSql.Append(",CHUKAI_KEIYAKU_COST")
            sbSql.Append(",CHUKAI_RENEW_COST")
            sbSql.Append(",CHUKAI_CANCEL_COST")
            sbSql.Append(",NYUKIN_MONTH_KBN")
            sbSql.Append(",NYUKIN_DATE_KBN")
            sbSql.Append(",SOKIN_MONTH_KBN")
            sbSql.Append(",SOKIN_DATE")
            sbSql.Append(",CALC_RULE_KBN")
            sbSql.Append(",TAX_INC_KBN")
            sbSql.Append(",TEIGAKU")
            sbSql.Append(",KANRI_FEE_KAZEI_KBN")
            sbSql.Append(",KANRI_FEE_INC_KBN")
            sbSql.Append(",KANRI_FEE_SEIKYU_KBN_KEIYAKU")
            sbSql.Append(",KANRI_FEE_SEIKYU_KBN_CANCEL")
            sbSql.Append(",MANGAKU_SOKIN_KBN")
            sbSql.Append(",SOKINSAKI_ID")
            sbSql.Append(",SOKINSAKI_KOUZA_SEQ")
            sbSql.Append(",SHITEI_KOZA_SOKIN_KBN")
            sbSql.Append(",KOUZA_COUNT")
            sbSql.Append(",FRACTION_RECORDING")
            sbSql.Append(",PROPORTIONAL_KBN")
            ' DFG is copied as well, so a source row that was flagged deleted stays flagged in the
            ' copy. The audit columns below come from parameters and are not copied.
            sbSql.Append(",DFG")
            sbSql.Append(",@CREATEID")
            sbSql.Append(",@CREATEDATE")
            sbSql.Append(",@UPDATEID")
            sbSql.Append(",@UPDATETIME")
            sbSql.Append(" FROM ")
            sbSql.Append(" T_SOKIN_RULE ")
            sbSql.Append(" WHERE ")
            ' Only the source rows are chosen by the form's contract ID and sequence; the target
            ' sequence comes from the SELECT list.
            sbSql.Append(" KEIYAKU_ID = @KEIYAKU_ID ")
            sbSql.Append(" AND KY_SEQ = @KY_SEQ ")

            Dim dt1 As DataTable
            dt1 = CreateParamDataTable()

            AddParamDataTable(dt1, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(dt1, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)
            AddParamDataTable(dt1, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dt1, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
            AddParamDataTable(dt1, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dt1, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)

            ' The whole copy runs as one statement, so there is a single success check rather than
            ' one per row.
            If Not ExecSqlCommand(command, sbSql.ToString, dt1, _strTimeout) Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)

        Catch ex As Exception
            ' This method is the one routine here that also shows the exception text to the user
            ' before logging.
            MessageBox.Show(ex.Message)

            log.Error(ex.StackTrace)
            Return False
        End Try

        Return True

    End Function
    ''' <summary>
    ''' 契約_送金ルール話保険契約T登録
    ''' </summary>
    ''' <param name="_tarDgv">更新用交付条件DataGridView</param>
    Private Function insKaiyaku_SokinRule(command As SqlClient.SqlCommand, _CreateDate As Date, ByVal _strTimeout As String, _tarDgv As DataGridView) As Boolean
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            ' Adds one T_KEIYAKU_SOKIN_RULE row for each row of the given grid that has an item
            ' code, reading cells by position: item code, remittance rate, fee rate, and the flag
            ' in the fourth cell. Column order in the grid must match these positions.
            Dim sbSql As New System.Text.StringBuilder

            sbSql.Append("INSERT INTO T_KEIYAKU_SOKIN_RULE ")
            sbSql.Append("(KEIYAKU_ID")
            sbSql.Append(",KY_SEQ")
            sbSql.Append(",GYOMU_KIKAN_FROM")
            sbSql.Append(",NYUKIN_ITEM")
            sbSql.Append(",SOKIN_RATE")
            sbSql.Append(",TESURYO_RATE")
            sbSql.Append(",TAINOU_HOSHO_FLG")
            sbSql.Append(",BIKO")
            sbSql.Append(",DFG")
            sbSql.Append(",CREATEID")
            sbSql.Append(",CREATEDATE")
            sbSql.Append(",UPDATEID")
            sbSql.Append(",UPDATETIME")
            sbSql.Append(" ) VALUES ")
            sbSql.Append("(@KEIYAKU_ID")
            sbSql.Append(",@KY_SEQ")
            sbSql.Append(",@GYOMU_KIKAN_FROM")
            sbSql.Append(",@NYUKIN_ITEM")
            sbSql.Append(",@SOKIN_RATE")
            sbSql.Append(",@TESURYO_RATE")
            sbSql.Append(",@TAINOU_HOSHO_FLG")
            sbSql.Append(",@BIKO")
            sbSql.Append(",@DFG")
            sbSql.Append(",@CREATEID")
            sbSql.Append(",@CREATEDATE")
            sbSql.Append(",@UPDATEID")
            sbSql.Append(",@UPDATETIME")
            sbSql.Append(" ) ")

            ' As in insAzukari, a failure stops the loop, and rows already executed on the command
            ' are left to the caller's handling.
            For intRow As Integer = 0 To _tarDgv.Rows.Count - 1

                ' The first cell holds the item code; a blank one marks the row as unused and
                ' skips it.
                If Not String.IsNullOrWhiteSpace(_tarDgv.Rows(intRow).Cells(0).Value) Then

                    Dim dt1 As DataTable
                    dt1 = CreateParamDataTable()

                    AddParamDataTable(dt1, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
                    AddParamDataTable(dt1, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)
                    ' The date is normalized to the first day of its month, so any day of a month
                    ' is stored as that month's start. The delete methods build their key the same
                    ' way, so they match these rows.
                    AddParamDataTable(dt1, "@GYOMU_KIKAN_FROM", SqlDbType.DateTime, Format(txtGyomu_kikan_from.Value, "yyyy/MM/01"))
                    AddParamDataTable(dt1, "@NYUKIN_ITEM", SqlDbType.SmallInt, _tarDgv.Rows(intRow).Cells(0).Value)
                    ' Only a Nothing cell is swapped for an empty string before it is handed to
                    ' AddParamDataTable; any other value, including a DBNull from a bound grid,
                    ' passes through as it is.
                    AddParamDataTable(dt1, "@SOKIN_RATE", SqlDbType.Decimal, IIf(IsNothing(_tarDgv.Rows(intRow).Cells(1).Value), "", _tarDgv.Rows(intRow).Cells(1).Value))
                    AddParamDataTable(dt1, "@TESURYO_RATE", SqlDbType.Decimal, IIf(IsNothing(_tarDgv.Rows(intRow).Cells(2).Value), "", _tarDgv.Rows(intRow).Cells(2).Value))
                    ' An empty fourth cell is stored as 0 rather than left empty.
                    If String.IsNullOrWhiteSpace(com.FncConvEmpty(_tarDgv.Rows(intRow).Cells(3).Value)) Then
                        AddParamDataTable(dt1, "@TAINOU_HOSHO_FLG", SqlDbType.SmallInt, 0)
                    Else
                        ' The cell value is converted to Boolean, so a checked checkbox gives 1
                        ' and an unchecked one gives 0. A value that cannot convert throws, which
                        ' leads to a False return.
                        AddParamDataTable(dt1, "@TAINOU_HOSHO_FLG", SqlDbType.SmallInt, IIf(_tarDgv.Rows(intRow).Cells(3).Value, 1, 0))
                    End If
                    AddParamDataTable(dt1, "@BIKO", SqlDbType.NVarChar, "")
                    AddParamDataTable(dt1, "@DFG", SqlDbType.SmallInt, 0)
                    AddParamDataTable(dt1, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(dt1, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
                    AddParamDataTable(dt1, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(dt1, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)

                    ' Each row uses its own ExecSqlCommand call, so each row has its own success
                    ' check.
                    If Not ExecSqlCommand(command, sbSql.ToString, dt1, _strTimeout) Then
                        log.Info(mdlCommandTextWithParameters)
                        Return False
                    End If
                    log.Info(mdlCommandTextWithParameters)
                End If
            Next
        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' 解約月付き_契約_送金ルール話保険契約T削除
    ''' </summary>
    Private Function delKaiyakutsuki_Sokin(command As SqlClient.SqlCommand, _CreateDate As Date, ByVal _strTimeout As String) As Boolean
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim sbSql As New Text.StringBuilder

            ' Deletes this contract's per-item remittance rows for the current sequence and month
            ' whose item's SETTEI_KBN in M_NYUKIN_ITEM is 1. The join is there only to read the
            ' item's category, because T_KEIYAKU_SOKIN_RULE does not hold it.
            sbSql.Append("DELETE T_KEIYAKU_SOKIN_RULE FROM T_KEIYAKU_SOKIN_RULE ")
            sbSql.Append(" INNER JOIN M_NYUKIN_ITEM ON T_KEIYAKU_SOKIN_RULE.NYUKIN_ITEM = M_NYUKIN_ITEM.NYUKIN_ITEM")
            sbSql.Append(" WHERE KEIYAKU_ID = @KEIYAKU_ID ")
            sbSql.Append("   AND KY_SEQ = @KY_SEQ ")
            sbSql.Append("   AND GYOMU_KIKAN_FROM = @GYOMU_KIKAN_FROM ")
            ' The category is joined into the SQL as a literal instead of a parameter. Rows of
            ' other categories for the same key are kept.
            sbSql.Append("   AND SETTEI_KBN = " & 1) '解約月付き_送金

            Dim dt1 As DataTable
            dt1 = CreateParamDataTable()

            AddParamDataTable(dt1, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(dt1, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)
            ' The month is truncated exactly as in insKaiyaku_SokinRule, so the comparison matches
            ' rows stored at the month's first day. Passing an unnormalized date would delete
            ' nothing.
            AddParamDataTable(dt1, "@GYOMU_KIKAN_FROM", SqlDbType.DateTime, Format(txtGyomu_kikan_from.Value, "yyyy/MM/01"))

            ' A delete that matches no rows is not treated as a failure here; the result depends
            ' only on what ExecSqlCommand returns.
            If Not ExecSqlCommand(command, sbSql.ToString, dt1, _strTimeout) Then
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
    ''' <summary>
    ''' 解約費用_契約_送金ルール話保険契約T削除
    ''' </summary>
    Private Function delKaiyakuhi_Sokin(command As SqlClient.SqlCommand, _CreateDate As Date, ByVal _strTimeout As String) As Boolean
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            Dim sbSql As New Text.StringBuilder

            ' Works the same way as delKaiyakutsuki_Sokin with the same contract, sequence and
            ' month key, but removes only items whose SETTEI_KBN is 4. Rows of category 1 are left
            ' alone.
            sbSql.Append("DELETE T_KEIYAKU_SOKIN_RULE FROM T_KEIYAKU_SOKIN_RULE ")
            sbSql.Append(" INNER JOIN M_NYUKIN_ITEM ON T_KEIYAKU_SOKIN_RULE.NYUKIN_ITEM = M_NYUKIN_ITEM.NYUKIN_ITEM")
            sbSql.Append(" WHERE KEIYAKU_ID = @KEIYAKU_ID ")
            sbSql.Append("   AND KY_SEQ = @KY_SEQ ")
            sbSql.Append("   AND GYOMU_KIKAN_FROM = @GYOMU_KIKAN_FROM ")
            sbSql.Append("   AND SETTEI_KBN = " & 4) '解約費用_送金

            Dim dt1 As DataTable
            dt1 = CreateParamDataTable()

            AddParamDataTable(dt1, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(dt1, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)
            ' The key must use the same first-of-month form as the inserted rows for the delete to
            ' find them.
            AddParamDataTable(dt1, "@GYOMU_KIKAN_FROM", SqlDbType.DateTime, Format(txtGyomu_kikan_from.Value, "yyyy/MM/01"))

            If Not ExecSqlCommand(command, sbSql.ToString, dt1, _strTimeout) Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)

        Catch ex As Exception
            ' As with the other routines, an exception is logged and turned into a False result;
            ' the user sees no message.
            log.Error(ex.StackTrace)
            Return False
        End Try
        Return True

    End Function

End Class
