' Inserts one remittance-rule row into T_SOKIN_RULE from the form's current control values, and
' looks up the neighbouring rows of the same contract by business-period start date. All three
' methods run on a SqlCommand supplied by the caller, so they share whatever connection and
' transaction it carries. The insert takes the contract id, sequence and timestamp as arguments,
' while the two lookups read the contract id and sequence from text boxes and compare against
' dtpKaishiDate. Each method builds parameterised SQL, fills a parameter table through
' CreateParamDataTable and AddParamDataTable, runs it through a shared helper and logs
' mdlCommandTextWithParameters. Errors go to a message box and the log, and the caller gets False
' or an empty string instead of an exception.
Imports System.Data.SqlClient
Imports System.Text
Imports System.Math
Imports log4net
Imports System.Reflection
Partial Public Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 送金情報を登録する
    ''' </summary>
    Private Function insSokin(command As SqlCommand, _seq As Decimal _
                            , _kyseq As Integer _
                            , _CreateDate As Date _
                            , _strTimeout As String) As Boolean

        ' The logger is named after the current method, so log lines from each function here can
        ' be told apart.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            Dim strSQL As New StringBuilder

            ' The column list and the VALUES list below must keep the same order and the same
            ' count (33 each), and every placeholder needs a matching AddParamDataTable call
            ' further down.
            strSQL.Append("INSERT INTO T_SOKIN_RULE ")
            strSQL.Append("(KEIYAKU_ID")
            strSQL.Append(",KY_SEQ")
            strSQL.Append(",GYOMU_KIKAN_FROM")
            strSQL.Append(",BUKKEN_ID")
            strSQL.Append(",ROOM_ID")
            strSQL.Append(",GYOMU_KIKAN_TO")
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
            strSQL.Append(",SHITEI_KOZA_SOKIN_KBN")
            strSQL.Append(",KOUZA_COUNT")
            strSQL.Append(",FRACTION_RECORDING")
            strSQL.Append(",PROPORTIONAL_KBN")
            strSQL.Append(",DFG")
            strSQL.Append(",CREATEID")
            strSQL.Append(",CREATEDATE")
            strSQL.Append(",UPDATEID")
            strSQL.Append(",UPDATETIME")
            strSQL.Append(" ) VALUES ")

            strSQL.Append("(@KEIYAKU_ID")
            strSQL.Append(",@KY_SEQ")
            strSQL.Append(",@GYOMU_KIKAN_FROM")
            strSQL.Append(",@BUKKEN_ID")
            strSQL.Append(",@ROOM_ID")
            strSQL.Append(",@GYOMU_KIKAN_TO")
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
            strSQL.Append(",@SHITEI_KOZA_SOKIN_KBN")
            strSQL.Append(",@KOUZA_COUNT")
            strSQL.Append(",@FRACTION_RECORDING")
            strSQL.Append(",@PROPORTIONAL_KBN")
            strSQL.Append(",@DFG")
            strSQL.Append(",@CREATEID")
            strSQL.Append(",@CREATEDATE")
            strSQL.Append(",@UPDATEID")
            strSQL.Append(",@UPDATETIME")
            strSQL.Append(" ) ")

            Dim dtSQLParameter As DataTable = CreateParamDataTable()

            AddParamDataTable(dtSQLParameter, "@KEIYAKU_ID", SqlDbType.Int, _seq)
            AddParamDataTable(dtSQLParameter, "@KY_SEQ", SqlDbType.SmallInt, _kyseq)
            ' The period start is always stored as the first of its month, so a start picked on
            ' the 17th is saved as the 1st of that same month.
            AddParamDataTable(dtSQLParameter, "@GYOMU_KIKAN_FROM", SqlDbType.DateTime, Format(dtpKaishiDate.Value, "yyyy/MM/01"))
            AddParamDataTable(dtSQLParameter, "@BUKKEN_ID", SqlDbType.Int, txtBukken_id.Text)
            AddParamDataTable(dtSQLParameter, "@ROOM_ID", SqlDbType.Int, txtRoom_id.Text)
            ' The end date is optional. With a blank picker text, an empty string is passed
            ' instead of a date.
            If Not String.IsNullOrWhiteSpace(dtpShuryoDate.Text) Then
                AddParamDataTable(dtSQLParameter, "@GYOMU_KIKAN_TO", SqlDbType.DateTime, Format(dtpShuryoDate.Value, "yyyy/MM/01"))
            Else
                AddParamDataTable(dtSQLParameter, "@GYOMU_KIKAN_TO", SqlDbType.DateTime, "")
            End If

            ' Looks up optKanri1 to optKanri5 by name inside grpKanri and stores the index of the
            ' first checked one, so optKanri3 gives 3. If none is checked, no @KANRI_KEITAI
            ' parameter is added at all.
            For i As Integer = 1 To 5
                If CType(grpKanri.Controls("optKanri" & i), RadioButton).Checked = True Then
                    AddParamDataTable(dtSQLParameter, "@KANRI_KEITAI", SqlDbType.SmallInt, i)
                    Exit For
                End If
            Next

            ' Check boxes are stored as the flags 1 (checked) or 0 (unchecked).
            AddParamDataTable(dtSQLParameter, "@CHUKAI_KEIYAKU_COST", SqlDbType.SmallInt, IIf(chkKeiyaku.Checked, 1, 0))
            AddParamDataTable(dtSQLParameter, "@CHUKAI_RENEW_COST", SqlDbType.SmallInt, IIf(chkKoushin.Checked, 1, 0))
            AddParamDataTable(dtSQLParameter, "@CHUKAI_CANCEL_COST", SqlDbType.SmallInt, IIf(chkKaiyaku.Checked, 1, 0))
            ' A combo box with no selection (SelectedValue is Nothing) sends an empty string
            ' instead of a number.
            AddParamDataTable(dtSQLParameter, "@NYUKIN_MONTH_KBN", SqlDbType.SmallInt, IIf(IsNothing(cmbNyukintsuki.SelectedValue), "", cmbNyukintsuki.SelectedValue))
            AddParamDataTable(dtSQLParameter, "@NYUKIN_DATE_KBN", SqlDbType.SmallInt, IIf(IsNothing(cmbNyukinhi.SelectedValue), "", cmbNyukinhi.SelectedValue))
            AddParamDataTable(dtSQLParameter, "@SOKIN_MONTH_KBN", SqlDbType.SmallInt, IIf(IsNothing(cmbSokintsuki.SelectedValue), "", cmbSokintsuki.SelectedValue))
            AddParamDataTable(dtSQLParameter, "@SOKIN_DATE", SqlDbType.SmallInt, IIf(IsNothing(cmbSokinhi.SelectedValue), "", cmbSokinhi.SelectedValue))
            ' This flag is inverted relative to the radio button's name: optTeiritsu checked
            ' stores 0, and any other choice stores 1.
            AddParamDataTable(dtSQLParameter, "@CALC_RULE_KBN", SqlDbType.SmallInt, IIf(optTeiritsu.Checked, 0, 1))
            AddParamDataTable(dtSQLParameter, "@TAX_INC_KBN", SqlDbType.SmallInt, IIf(chkZeikomi.Checked, 1, 0))
            ' A blank amount becomes 0. Otherwise thousands separators are stripped before the
            ' value is passed, so "12,000" is sent as "12000".
            AddParamDataTable(dtSQLParameter, "@TEIGAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(txtTeigaku.Text), 0, Replace(txtTeigaku.Text, ",", "")))
            AddParamDataTable(dtSQLParameter, "@KANRI_FEE_KAZEI_KBN", SqlDbType.SmallInt, IIf(chkKanri.Checked, 1, 0))
            AddParamDataTable(dtSQLParameter, "@KANRI_FEE_INC_KBN", SqlDbType.SmallInt, IIf(chkUchizei.Checked, 1, 0))
            AddParamDataTable(dtSQLParameter, "@KANRI_FEE_SEIKYU_KBN_KEIYAKU", SqlDbType.SmallInt, IIf(chkKanri_Keiyaku.Checked, 1, 0))
            AddParamDataTable(dtSQLParameter, "@KANRI_FEE_SEIKYU_KBN_CANCEL", SqlDbType.SmallInt, IIf(chkKanri_Kaiyaku.Checked, 1, 0))
            AddParamDataTable(dtSQLParameter, "@MANGAKU_SOKIN_KBN", SqlDbType.SmallInt, IIf(chkMangaku.Checked, 1, 0))
            AddParamDataTable(dtSQLParameter, "@SOKINSAKI_ID", SqlDbType.Int, IIf(IsNothing(txtSokinsaki.Text), "", txtSokinsaki.Text))
            ' Both Nothing and DBNull.Value collapse to an empty string. IIf evaluates every
            ' branch, which is harmless here because each branch is a plain property read.
            AddParamDataTable(dtSQLParameter, "@SOKINSAKI_KOUZA_SEQ", SqlDbType.SmallInt, IIf(IsNothing(cmbSokinsaki_kouza_seq.SelectedValue), "", IIf(cmbSokinsaki_kouza_seq.SelectedValue Is DBNull.Value, "", cmbSokinsaki_kouza_seq.SelectedValue)))
            AddParamDataTable(dtSQLParameter, "@SHITEI_KOZA_SOKIN_KBN", SqlDbType.SmallInt, IIf(chkShitei_koza_sokin_kbn.Checked, 1, 0))
            ' Unlike the neighbouring combos, this one reads SelectedItem, so the selected list
            ' item itself is stored rather than a bound value.
            AddParamDataTable(dtSQLParameter, "@KOUZA_COUNT", SqlDbType.SmallInt, IIf(IsNothing(cmbKouza_count.SelectedItem), "", IIf(cmbKouza_count.SelectedItem Is DBNull.Value, "", cmbKouza_count.SelectedItem)))
            AddParamDataTable(dtSQLParameter, "@FRACTION_RECORDING", SqlDbType.SmallInt, IIf(IsNothing(cmbFraction_recording.SelectedValue), "", IIf(cmbFraction_recording.SelectedValue Is DBNull.Value, "", cmbFraction_recording.SelectedValue)))
            AddParamDataTable(dtSQLParameter, "@PROPORTIONAL_KBN", SqlDbType.SmallInt, IIf(chkProportional_kbn.Checked, 1, 0))
            ' A newly inserted rule always starts with DFG = 0.
            AddParamDataTable(dtSQLParameter, "@DFG", SqlDbType.SmallInt, 0)
            ' Creator and updater are the same login user, and both timestamps take _CreateDate. A
            ' fresh row therefore shows identical create and update stamps, and a caller can give
            ' several inserts the same time.
            AddParamDataTable(dtSQLParameter, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dtSQLParameter, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
            AddParamDataTable(dtSQLParameter, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dtSQLParameter, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)

            ' Both the failure and success paths log the executed command text, so the log shows
            ' the statement either way.
            If Not ExecSqlCommand(command, strSQL.ToString, dtSQLParameter, _strTimeout) Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            ' The exception is not rethrown. False is the only failure signal the caller receives.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the GYOMU_KIKAN_FROM of the nearest later rule row for the contract and sequence in
    ''' the text boxes, converted to a string. Returns an empty string when there is no such row or
    ''' the query fails.
    ''' </summary>
    Private Function getNextRecord(command As SqlCommand) As String

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim strSQL As New StringBuilder
        Dim dtSQLParameter As DataTable
        Dim dt As DataTable

        ' Presetting the result to an empty string makes both the no-row case and the exception
        ' path return "".
        getNextRecord = String.Empty

        Try
            strSQL.Append("SELECT TOP(1) GYOMU_KIKAN_FROM FROM T_SOKIN_RULE")
            strSQL.Append(" WHERE KEIYAKU_ID = @KEIYAKU_ID")
            strSQL.Append(" AND KY_SEQ = @KY_SEQ")
            ' The strict comparison combined with ascending order and TOP(1) picks the closest
            ' later start and excludes a row with the same start. With rows starting in months 1,
            ' 4 and 7 and the picker on the 1st of month 4, the result is month 7.
            strSQL.Append(" AND GYOMU_KIKAN_FROM > @GYOMU_KIKAN_FROM")
            strSQL.Append(" ORDER BY GYOMU_KIKAN_FROM ASC")

            dtSQLParameter = CreateParamDataTable()
            AddParamDataTable(dtSQLParameter, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(dtSQLParameter, "@KY_SEQ", SqlDbType.SmallInt, txtKySeq.Text)
            ' The raw picker value is used here, not the first-of-month form that insSokin stores.
            AddParamDataTable(dtSQLParameter, "@GYOMU_KIKAN_FROM", SqlDbType.DateTime, dtpKaishiDate.Value)

            dt = GetDataTable(command, strSQL.ToString, dtSQLParameter)
            log.Info(mdlCommandTextWithParameters)

            If dt.Rows.Count = 1 Then
                ' The date column is converted implicitly to the String return value.
                getNextRecord = dt.Rows(0)("GYOMU_KIKAN_FROM")
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
        End Try
    End Function

    ''' <summary>
    ''' Returns the GYOMU_KIKAN_FROM of the nearest earlier rule row for the same contract and
    ''' sequence as a string, or an empty string when there is none or the query fails.
    ''' </summary>
    Private Function getBeforeRecord(command As SqlCommand) As String

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim strSQL As New StringBuilder
        Dim dtSQLParameter As DataTable
        Dim dt As DataTable

        getBeforeRecord = String.Empty

        Try
            strSQL.Append("SELECT TOP(1) GYOMU_KIKAN_FROM FROM T_SOKIN_RULE")
            strSQL.Append(" WHERE KEIYAKU_ID = @KEIYAKU_ID ")
            strSQL.Append(" AND KY_SEQ = @KY_SEQ")
            strSQL.Append(" AND GYOMU_KIKAN_FROM < @GYOMU_KIKAN_FROM")
            ' Descending order with TOP(1) yields the closest earlier start. Because the picker
            ' value is not normalised to the 1st, a row starting on the 1st of the picker's own
            ' month counts as earlier when the picker shows a later day.
            strSQL.Append(" ORDER BY GYOMU_KIKAN_FROM DESC")

            dtSQLParameter = CreateParamDataTable()
            AddParamDataTable(dtSQLParameter, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(dtSQLParameter, "@KY_SEQ", SqlDbType.SmallInt, txtKySeq.Text)
            AddParamDataTable(dtSQLParameter, "@GYOMU_KIKAN_FROM", SqlDbType.DateTime, dtpKaishiDate.Value)

            dt = GetDataTable(command, strSQL.ToString, dtSQLParameter)
            log.Info(mdlCommandTextWithParameters)

            If dt.Rows.Count = 1 Then
                ' As in getNextRecord, the date is converted implicitly to String, and the result
                ' stays empty unless exactly one row came back.
                getBeforeRecord = dt.Rows(0)("GYOMU_KIKAN_FROM")
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
        End Try
    End Function
End Class
