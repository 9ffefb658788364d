' Rewrites settings masters on the management form from the contents of its grids, for tax rates
' and for the billing-initial and deduction-initial remittance rules. Each Upd function runs a
' delete and then an insert on the same SqlCommand that the caller passes in. A False result at
' any step is handed straight back up without going further. Each insert builds one parameterized
' INSERT statement. It then fills a parameter DataTable through AddParamDataTable for each
' qualifying grid row, executes it with ExecSqlCommand and clears the table before the next row.
' Separately, AddParamDataTable_CompanyKouza only collects bank-account parameters for a single
' grid row and leaves executing them to its caller.
Imports log4net
Imports System.Text
Imports System.Data.SqlClient

Partial Public Class frmKanrizyoho
    Inherits System.Windows.Forms.Form

#Region "更新処理"
    ''' <summary>
    ''' 銀行マスタの共通項目に値をセットする
    ''' </summary>
    Private Function AddParamDataTable_CompanyKouza(ByRef dt As DataTable, ByVal createDate As DateTime, ByVal i As Integer) As Boolean
        ' Appends the parameters for row i of dgvBankList to dt; no SQL runs here. The company id
        ' comes from _intCompanyId rather than the grid. Cell values are passed as raw objects, so
        ' any type conversion happens where the parameter table is consumed.
        Try
            AddParamDataTable(dt, "@COMPANY_ID", SqlDbType.SmallInt, _intCompanyId)
            AddParamDataTable(dt, "@BANK_CD", SqlDbType.SmallInt, dgvBankList.Rows(i).Cells("colBANK_CD").Value)
            AddParamDataTable(dt, "@BRANCH_CD", SqlDbType.SmallInt, dgvBankList.Rows(i).Cells("colBRANCH_CD").Value)
            AddParamDataTable(dt, "@KOUZA_KIND", SqlDbType.SmallInt, dgvBankList.Rows(i).Cells("colKOUZA_KIND").Value)
            AddParamDataTable(dt, "@KOUZA_NO", SqlDbType.Int, dgvBankList.Rows(i).Cells("colKOUZA_NO").Value)
            AddParamDataTable(dt, "@KOUZA_MEIGI", SqlDbType.NVarChar, dgvBankList.Rows(i).Cells("colKOUZA_MEIGI").Value)
            AddParamDataTable(dt, "@KOUZA_MEIGI_KANA", SqlDbType.NVarChar, dgvBankList.Rows(i).Cells("colKOUZA_MEIGI_KANA").Value)
            ' Nothing is tested first because IIf evaluates both of its arguments, so calling
            ' ToString on a Nothing cell inside IIf would throw. Missing, empty and
            ' whitespace-only values all end up as an empty string. The same pattern repeats for
            ' the KIGO2 and BANGO cells.
            If IsNothing(dgvBankList.Rows(i).Cells("colYUCHO_KIGO1").Value) Then
                AddParamDataTable(dt, "@YUCHO_KIGO1", SqlDbType.VarChar, "")
            Else
                AddParamDataTable(dt, "@YUCHO_KIGO1", SqlDbType.VarChar, IIf(String.IsNullOrWhiteSpace(dgvBankList.Rows(i).Cells("colYUCHO_KIGO1").Value.ToString()), "", dgvBankList.Rows(i).Cells("colYUCHO_KIGO1").Value))
            End If
            If IsNothing(dgvBankList.Rows(i).Cells("colYUCHO_KIGO2").Value) Then
                AddParamDataTable(dt, "@YUCHO_KIGO2", SqlDbType.VarChar, "")
            Else
                AddParamDataTable(dt, "@YUCHO_KIGO2", SqlDbType.VarChar, IIf(String.IsNullOrWhiteSpace(dgvBankList.Rows(i).Cells("colYUCHO_KIGO2").Value.ToString()), "", dgvBankList.Rows(i).Cells("colYUCHO_KIGO2").Value))
            End If
            If IsNothing(dgvBankList.Rows(i).Cells("colYUCHO_BANGO").Value) Then
                AddParamDataTable(dt, "@YUCHO_BANGO", SqlDbType.VarChar, "")
            Else
                AddParamDataTable(dt, "@YUCHO_BANGO", SqlDbType.VarChar, IIf(String.IsNullOrWhiteSpace(dgvBankList.Rows(i).Cells("colYUCHO_BANGO").Value.ToString()), "", dgvBankList.Rows(i).Cells("colYUCHO_BANGO").Value))
            End If
            ' New rows are written with DFG 0. Creator and updater are both the logged-in user,
            ' and both timestamps are createDate, so the two stamps are identical.
            AddParamDataTable(dt, "@DFG", SqlDbType.SmallInt, 0)
            AddParamDataTable(dt, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dt, "@CREATEDATE", SqlDbType.DateTime2, createDate)
            AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)
            Return True
        Catch ex As Exception
            ' The handler only rethrows, so a bad column name or row index reaches the caller
            ' unchanged; otherwise the function always returns True.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' 消費税マスタの更新
    ''' </summary>
    Private Function UpdTax(ByVal command As SqlCommand, ByVal createDate As DateTime, ByVal strTimeout As String) As Boolean
        ' Replaces the entire tax master: every row is deleted, then rows are re-inserted from
        ' dgvTaxList. delTax has no handler of its own, so an exception from its ExecSqlCommand
        ' call lands in this catch and shows E0028.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim msgClass As New CommonMsg
        Try
            '消費税マスタ削除処理
            If Not delTax(command, createDate, strTimeout) Then
                Return False
            End If

            '消費税マスタ登録処理
            If Not InsTax(command, createDate, strTimeout) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            msgClass.DispMsg("E0028", Me._strDefaultFormText, "消費税マスタの更新", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 消費税マスタの削除
    ''' </summary>
    Private Function delTax(command As SqlCommand, _CreateDate As DateTime, _strTimeout As String) As Boolean
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        '初期処理
        Dim sbSqlQuery As New StringBuilder

        ' There is no WHERE clause, so every row of M_SHOHIZEI is removed, and the parameter table
        ' stays empty.
        sbSqlQuery.Append("DELETE FROM M_SHOHIZEI ")

        Dim dtParam As DataTable = CreateParamDataTable()

        ' On failure this branch logs and reaches End Function without a Return, which in VB
        ' yields the default False; UpdTax treats that as failure. Both branches log the last
        ' command text recorded in mdlCommandTextWithParameters.
        If Not ExecSqlCommand(command, sbSqlQuery.ToString, dtParam, _strTimeout) Then
            log.Info(mdlCommandTextWithParameters)
        Else
            log.Info(mdlCommandTextWithParameters)
            Return True
        End If
    End Function

    ''' <summary>
    ''' 消費税マスタの登録
    ''' </summary>
    Private Function InsTax(ByVal command As SqlCommand, ByVal createDate As DateTime, ByVal strTimeout As String) As Boolean
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim msgClass As New CommonMsg

        Try
            Dim sbSqlQuery As New StringBuilder
            Dim dtParam As DataTable
            ' Counts only rows that are actually inserted, so SEQ_NO is dense even when grid rows
            ' are skipped.
            Dim intSeqNo As Integer = 0

            sbSqlQuery.Append("INSERT INTO M_SHOHIZEI ")
            sbSqlQuery.Append("(SEQ_NO")
            sbSqlQuery.Append(",UNYOBI_FROM")
            sbSqlQuery.Append(",TAX_RATE")
            sbSqlQuery.Append(",BIKO")
            sbSqlQuery.Append(",USE_FLG")
            sbSqlQuery.Append(",CREATEID")
            sbSqlQuery.Append(",CREATEDATE")
            sbSqlQuery.Append(",UPDATEID")
            sbSqlQuery.Append(",UPDATETIME")
            sbSqlQuery.Append(" ) VALUES ")
            sbSqlQuery.Append("(@SEQ_NO")
            sbSqlQuery.Append(",@UNYOBI_FROM")
            sbSqlQuery.Append(",@TAX_RATE")
            sbSqlQuery.Append(",@BIKO")
            sbSqlQuery.Append(",@USE_FLG")
            sbSqlQuery.Append(",@CREATEID")
            sbSqlQuery.Append(",@CREATEDATE")
            sbSqlQuery.Append(",@UPDATEID")
            sbSqlQuery.Append(",@UPDATETIME")
            sbSqlQuery.Append(" ) ")

            dtParam = CreateParamDataTable()

            For i As Integer = 0 To dgvTaxList.Rows.Count - 1

                '消費税率がある場合のみデータ登録
                If Not String.IsNullOrWhiteSpace(dgvTaxList.Rows(i).Cells("colTAX_RATE").Value) Then

                    intSeqNo += 1

                    AddParamDataTable(dtParam, "@SEQ_NO", SqlDbType.SmallInt, intSeqNo)
                    AddParamDataTable(dtParam, "@UNYOBI_FROM", SqlDbType.DateTime, dgvTaxList.Rows(i).Cells("colUNYOBI_FROM").Value)
                    AddParamDataTable(dtParam, "@TAX_RATE", SqlDbType.Decimal, dgvTaxList.Rows(i).Cells("colTAX_RATE").Value)

                    If IsNothing(dgvTaxList.Rows(i).Cells("colBIKO").Value) Then
                        AddParamDataTable(dtParam, "@BIKO", SqlDbType.NVarChar, "")
                    Else
                        ' The same guard as for the bank fields: a Nothing or whitespace-only note
                        ' is stored as an empty string, and any other note is passed through
                        ' unchanged.
                        AddParamDataTable(dtParam, "@BIKO", SqlDbType.NVarChar, IIf(String.IsNullOrWhiteSpace(dgvTaxList.Rows(i).Cells("colBIKO").Value.ToString()), "", dgvTaxList.Rows(i).Cells("colBIKO").Value))
                    End If

                    ' The use flag is read by column index 3 rather than by name, so reordering
                    ' the grid columns changes which cell is used. A value of 0 stays 0 and any
                    ' other value becomes 1.
                    AddParamDataTable(dtParam, "@USE_FLG", SqlDbType.SmallInt, IIf(dgvTaxList.Rows(i).Cells(3).Value = 0, 0, 1))
                    AddParamDataTable(dtParam, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(dtParam, "@CREATEDATE", SqlDbType.DateTime2, createDate)
                    AddParamDataTable(dtParam, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(dtParam, "@UPDATETIME", SqlDbType.DateTime2, createDate)

                    ' The first failed insert ends the loop and returns False. Rows already
                    ' inserted through this command are not undone here.
                    If Not ExecSqlCommand(command, sbSqlQuery.ToString, dtParam, strTimeout) Then
                        log.Info(mdlCommandTextWithParameters)
                        Return False
                    End If
                End If
                ' Cleared on every pass, skipped rows included, so each INSERT sees only its own
                ' parameter set instead of repeated entries with the same names.
                dtParam.Clear()

            Next

            ' Logs the command text from the last execution. If no row had a rate, that text comes
            ' from whatever ran before the loop.
            log.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            msgClass.DispMsg("E0028", Me.Text, "消費税マスタの登録", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False

        End Try
    End Function

    ''' <summary>
    ''' 送金ルール－請求初期マスタの更新
    ''' </summary>
    Private Function UpdSeikyuNyukin(ByVal command As SqlCommand, ByVal createDate As DateTime, ByVal strTimeout As String, ByVal i As Integer) As Boolean
        ' Replaces the billing-initial rows for one setting category i by deleting and then
        ' inserting. The same i goes to both calls; in InsSeikyuNyukin, 1, 2 and 3 select the
        ' billing, contract and renewal grids.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim msgClass As New CommonMsg
        Try
            '送金ルール－請求初期マスタ削除処理
            If Not delSeikyuNyukin(command, createDate, strTimeout, i) Then
                Return False
            End If

            '送金ルール－請求初期マスタ登録処理
            If Not InsSeikyuNyukin(command, createDate, strTimeout, i) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            msgClass.DispMsg("E0028", Me._strDefaultFormText, "送金ルール‐請求初期マスタの更新", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 送金ルール－請求初期マスタの削除
    ''' </summary>
    Private Function delSeikyuNyukin(command As SqlCommand, _CreateDate As DateTime, _strTimeout As String, ByVal i As Integer) As Boolean
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        '初期処理
        Dim sbSqlQuery As New StringBuilder

        ' Deletes only the M_SKRULE_SEIKYU_INIT rows whose NYUKIN_ITEM belongs to an M_NYUKIN_ITEM
        ' row with SETTEI_KBN = i. Rows of the other categories survive, and the category link is
        ' made through the item master rather than a column of this table.
        sbSqlQuery.Append("DELETE a ")
        sbSqlQuery.Append("FROM M_SKRULE_SEIKYU_INIT a, M_NYUKIN_ITEM b ")
        sbSqlQuery.Append("WHERE b.SETTEI_KBN = @SETTEI_KBN ")
        sbSqlQuery.Append("AND b.NYUKIN_ITEM = a.NYUKIN_ITEM")

        Dim dtParam As DataTable = CreateParamDataTable()

        AddParamDataTable(dtParam, "@SETTEI_KBN", SqlDbType.Int, i)

        ' As in delTax, failure falls through to End Function and returns False.
        If Not ExecSqlCommand(command, sbSqlQuery.ToString, dtParam, _strTimeout) Then
            log.Info(mdlCommandTextWithParameters)
        Else
            log.Info(mdlCommandTextWithParameters)
            Return True
        End If
    End Function

    ''' <summary>
    ''' 送金ルール－請求初期マスタの登録
    ''' </summary>
    Private Function InsSeikyuNyukin(ByVal command As SqlCommand, ByVal createDate As DateTime, ByVal strTimeout As String, ByVal i As Integer) As Boolean
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim msgClass As New CommonMsg
        Dim comClass As New Common

        Try
            Dim sbSqlQuery As New StringBuilder
            Dim dtParam As DataTable

            ' The column list has no SETTEI_KBN. Which category a new row belongs to follows only
            ' from its NYUKIN_ITEM in M_NYUKIN_ITEM, matching the join used by the delete.
            sbSqlQuery.Append("INSERT INTO M_SKRULE_SEIKYU_INIT ")
            sbSqlQuery.Append("(NYUKIN_ITEM")
            sbSqlQuery.Append(",SOKIN_RATE")
            sbSqlQuery.Append(",TESURYO_RATE")
            sbSqlQuery.Append(",TAINOU_HOSHO_FLG")
            sbSqlQuery.Append(",DFG")
            sbSqlQuery.Append(",CREATEID")
            sbSqlQuery.Append(",CREATEDATE")
            sbSqlQuery.Append(",UPDATEID")
            sbSqlQuery.Append(",UPDATETIME")
            sbSqlQuery.Append(" ) VALUES ")
            sbSqlQuery.Append("(@NYUKIN_ITEM")
            sbSqlQuery.Append(",@SOKIN_RATE")
            sbSqlQuery.Append(",@TESURYO_RATE")
            sbSqlQuery.Append(",@TAINOU_HOSHO_FLG")
            sbSqlQuery.Append(",@DFG")
            sbSqlQuery.Append(",@CREATEID")
            sbSqlQuery.Append(",@CREATEDATE")
            sbSqlQuery.Append(",@UPDATEID")
            sbSqlQuery.Append(",@UPDATETIME")
            sbSqlQuery.Append(" ) ")

            dtParam = CreateParamDataTable()

            ' Each category reads its own grid, and the three branches differ only in the grid and
            ' the column suffix. There is no Case Else, so any other i inserts nothing and still
            ' returns True, after the delete has already run.
            Select Case i
                Case 1 ' 請求
                    For j As Integer = 0 To dgvSeikyuNyukinList_Maitsuki.Rows.Count - 1

                        ' A row is kept only if its item cell, after comClass.FncConvEmpty, is not
                        ' blank. The rate cells of a kept row are passed exactly as the grid holds
                        ' them.
                        If Not String.IsNullOrWhiteSpace(comClass.FncConvEmpty(dgvSeikyuNyukinList_Maitsuki.Rows.Item(j).Cells("colNYUKIN_ITEM_Maitsuki").Value)) Then

                            '入金項目がある場合のみデータ登録
                            AddParamDataTable(dtParam, "@NYUKIN_ITEM", SqlDbType.SmallInt, dgvSeikyuNyukinList_Maitsuki.Rows.Item(j).Cells("colNYUKIN_ITEM_Maitsuki").Value)
                            AddParamDataTable(dtParam, "@SOKIN_RATE", SqlDbType.Decimal, dgvSeikyuNyukinList_Maitsuki.Rows.Item(j).Cells("colSOKIN_RATE_Maitsuki").Value)
                            AddParamDataTable(dtParam, "@TESURYO_RATE", SqlDbType.Decimal, dgvSeikyuNyukinList_Maitsuki.Rows.Item(j).Cells("colTESURYO_RATE_Maitsuki").Value)
                            ' The arrears-guarantee flag is normalized to 0 or 1: 0 stays 0 and
                            ' any other value becomes 1.
                            AddParamDataTable(dtParam, "@TAINOU_HOSHO_FLG", SqlDbType.SmallInt, IIf(dgvSeikyuNyukinList_Maitsuki.Rows(j).Cells("colTAINOU_HOSHO_FLG_Maitsuki").Value = 0, 0, 1))

                            AddParamDataTable(dtParam, "@DFG", SqlDbType.SmallInt, 0)
                            AddParamDataTable(dtParam, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                            AddParamDataTable(dtParam, "@CREATEDATE", SqlDbType.DateTime2, createDate)
                            AddParamDataTable(dtParam, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                            AddParamDataTable(dtParam, "@UPDATETIME", SqlDbType.DateTime2, createDate)

                            ' The first failed insert returns False at once, leaving the remaining
                            ' grid rows unwritten.
                            If Not ExecSqlCommand(command, sbSqlQuery.ToString, dtParam, strTimeout) Then
                                log.Info(mdlCommandTextWithParameters)
                                Return False
                            End If
                        End If
                        ' Cleared after every row, kept or skipped, so the next INSERT starts from
                        ' an empty parameter set.
                        dtParam.Clear()
                    Next
                Case 2 ' 契約
                    ' Contract branch: it follows the same rules as the billing branch, but reads
                    ' dgvSeikyuNyukinList_Keiyaku and its Keiyaku columns.
                    For j As Integer = 0 To dgvSeikyuNyukinList_Keiyaku.Rows.Count - 1

                        If Not String.IsNullOrWhiteSpace(comClass.FncConvEmpty(dgvSeikyuNyukinList_Keiyaku.Rows.Item(j).Cells("colNYUKIN_ITEM_Keiyaku").Value)) Then

                            '入金項目がある場合のみデータ登録
                            AddParamDataTable(dtParam, "@NYUKIN_ITEM", SqlDbType.SmallInt, dgvSeikyuNyukinList_Keiyaku.Rows.Item(j).Cells("colNYUKIN_ITEM_Keiyaku").Value)
                            AddParamDataTable(dtParam, "@SOKIN_RATE", SqlDbType.Decimal, dgvSeikyuNyukinList_Keiyaku.Rows.Item(j).Cells("colSOKIN_RATE_Keiyaku").Value)
                            AddParamDataTable(dtParam, "@TESURYO_RATE", SqlDbType.Decimal, dgvSeikyuNyukinList_Keiyaku.Rows.Item(j).Cells("colTESURYO_RATE_Keiyaku").Value)
                            AddParamDataTable(dtParam, "@TAINOU_HOSHO_FLG", SqlDbType.SmallInt, IIf(dgvSeikyuNyukinList_Keiyaku.Rows(j).Cells("colTAINOU_HOSHO_FLG_Keiyaku").Value = 0, 0, 1))
                            AddParamDataTable(dtParam, "@DFG", SqlDbType.SmallInt, 0)
                            AddParamDataTable(dtParam, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                            AddParamDataTable(dtParam, "@CREATEDATE", SqlDbType.DateTime2, createDate)
                            AddParamDataTable(dtParam, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                            AddParamDataTable(dtParam, "@UPDATETIME", SqlDbType.DateTime2, createDate)

                            If Not ExecSqlCommand(command, sbSqlQuery.ToString, dtParam, strTimeout) Then
                                log.Info(mdlCommandTextWithParameters)
                                Return False
                            End If
                        End If
                        dtParam.Clear()

                    Next
                Case 3 ' 更新
                    ' Renewal branch: it follows the same rules, but reads
                    ' dgvSeikyuNyukinList_Koshin and its Koshin columns.
                    For j As Integer = 0 To dgvSeikyuNyukinList_Koshin.Rows.Count - 1

                        If Not String.IsNullOrWhiteSpace(comClass.FncConvEmpty(dgvSeikyuNyukinList_Koshin.Rows.Item(j).Cells("colNYUKIN_ITEM_Koshin").Value)) Then

                            '入金項目がある場合のみデータ登録
                            AddParamDataTable(dtParam, "@NYUKIN_ITEM", SqlDbType.SmallInt, dgvSeikyuNyukinList_Koshin.Rows.Item(j).Cells("colNYUKIN_ITEM_Koshin").Value)
                            AddParamDataTable(dtParam, "@SOKIN_RATE", SqlDbType.Decimal, dgvSeikyuNyukinList_Koshin.Rows.Item(j).Cells("colSOKIN_RATE_Koshin").Value)
                            AddParamDataTable(dtParam, "@TESURYO_RATE", SqlDbType.Decimal, dgvSeikyuNyukinList_Koshin.Rows.Item(j).Cells("colTESURYO_RATE_Koshin").Value)
                            AddParamDataTable(dtParam, "@TAINOU_HOSHO_FLG", SqlDbType.SmallInt, IIf(dgvSeikyuNyukinList_Koshin.Rows(j).Cells("colTAINOU_HOSHO_FLG_Koshin").Value = 0, 0, 1))
                            AddParamDataTable(dtParam, "@DFG", SqlDbType.SmallInt, 0)
                            AddParamDataTable(dtParam, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                            AddParamDataTable(dtParam, "@CREATEDATE", SqlDbType.DateTime2, createDate)
                            AddParamDataTable(dtParam, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                            AddParamDataTable(dtParam, "@UPDATETIME", SqlDbType.DateTime2, createDate)

                            If Not ExecSqlCommand(command, sbSqlQuery.ToString, dtParam, strTimeout) Then
                                log.Info(mdlCommandTextWithParameters)
                                Return False
                            End If
                        End If
                        dtParam.Clear()

                    Next
            End Select
            ' Logs the text of the last executed command, which is the last inserted row when any
            ' row qualified.
            log.Info(mdlCommandTextWithParameters)
            Return True
        Catch ex As Exception
            ' Exceptions in any branch, such as a missing column name, end up here: they show
            ' E0028 and the stack trace is logged.
            msgClass.DispMsg("E0028", Me.Text, "送金ルール‐請求初期マスタの登録", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 送金ルール－控除初期マスタの更新
    ''' </summary>
    Private Function UpdKojoNyukin(ByVal command As SqlCommand, ByVal createDate As DateTime, ByVal strTimeout As String, ByVal i As Integer) As Boolean
        ' Replaces the deduction-initial rows for category i by deleting and then inserting on the
        ' shared command. Either step returning False stops the sequence, and exceptions are
        ' reported here with E0028.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim msgClass As New CommonMsg
        Try
            '送金ルール－控除初期マスタ削除処理
            If Not delKojoNyukin(command, createDate, strTimeout, i) Then
                Return False
            End If

            '送金ルール－控除初期マスタ登録処理
            If Not InsKojoNyukin(command, createDate, strTimeout, i) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            msgClass.DispMsg("E0028", Me._strDefaultFormText, "送金ルール‐控除初期マスタの更新", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 送金ルール－控除初期マスタの削除
    ''' </summary>
    Private Function delKojoNyukin(command As SqlCommand, _CreateDate As DateTime, _strTimeout As String, ByVal i As Integer) As Boolean
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        '初期処理
        Dim sbSqlQuery As New StringBuilder

        ' Unlike the billing-initial table, this table holds SETTEI_KBN itself, so the delete
        ' filters directly without a join. Only rows of category i are removed.
        sbSqlQuery.Append("DELETE FROM M_SKRULE_KOUJO_INIT ")
        sbSqlQuery.Append("WHERE SETTEI_KBN = @SETTEI_KBN ")

        Dim dtParam As DataTable = CreateParamDataTable()

        AddParamDataTable(dtParam, "@SETTEI_KBN", SqlDbType.Int, i)

        ' Failure falls through to End Function and returns the default False, which UpdKojoNyukin
        ' treats as a reason to skip the insert.
        If Not ExecSqlCommand(command, sbSqlQuery.ToString, dtParam, _strTimeout) Then
            log.Info(mdlCommandTextWithParameters)
        Else
            log.Info(mdlCommandTextWithParameters)
            Return True
        End If
    End Function

#End Region

End Class
