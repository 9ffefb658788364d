' Loads the next-billing rows for one contract into the dgvJikaiMaitsuki grid and builds the
' SELECT statements used to read the contract billing tables. getKeiyakuSeikyu_Nyukin_Jikai_Next
' takes its SQL from getKeiyakuSeikyuNext_SQL, binds the contract ID, the sequence and a fixed
' NYUKIN_CLASS of 2, and runs it through GetDataTable. It then fills the grid row by row, sums
' amount plus tax into the total label, and locks cells according to a per-row class value. Every
' builder returns SQL that expects the same three named parameters: @KEIYAKU_ID, @KY_SEQ and
' @NYUKIN_CLASS.
Imports System.Reflection
Imports System.Text
Imports log4net

Partial Public Class frmKeiyakuEnt

    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 次回請求 (入居開始以前)の情報取得(請求先が取引先以外(フリーレント有り無しを含む))
    ''' </summary>
    ''' <returns>
    ''' True：成功、False：失敗
    ''' </returns>
    Private Function getKeiyakuSeikyu_Nyukin_Jikai_Next() As Boolean

        ' The logger is named after the running method, so log lines can be traced to this load.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim sql As New StringBuilder
        Dim dirParam As New DataTable
        Dim tempDataTable As New DataTable
        Try
            Dim seikyu_gaku_gokei As Decimal
            sql = getKeiyakuSeikyuNext_SQL()

            '******パラメータ設定
            dirParam = CreateParamDataTable()
            ' The contract ID and sequence come straight from the text boxes as strings, and
            ' NYUKIN_CLASS is fixed to 2, the same class the Tougetsu query joins as BASE.
            AddParamDataTable(dirParam, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(dirParam, "@KY_SEQ", SqlDbType.SmallInt, txtKySeq.Text)
            AddParamDataTable(dirParam, "@NYUKIN_CLASS", SqlDbType.SmallInt, 2)
            Cursor.Current = Cursors.WaitCursor

            tempDataTable = GetDataTable(sql.ToString, dirParam)

            ' Logs the command text held in mdlCommandTextWithParameters after the query has run.
            log.Info(mdlCommandTextWithParameters)

            ' Clearing first keeps a reload from appending to old rows, and it lets grid row index
            ' match table row index in the loop below.
            dgvJikaiMaitsuki.Rows.Clear()

            For index = 0 To tempDataTable.Rows.Count - 1
                '一覧に追加
                dgvJikaiMaitsuki.Rows.Add()
                dgvJikaiMaitsuki.Rows(index).Cells("cmbJikaiMaitsuki_Nyukin").Value = tempDataTable.Rows(index)("NYUKIN_ITEM").ToString                                                '収入項目
                dgvJikaiMaitsuki.Rows(index).Cells("txtJikaiMaitsuki_Seikyugaku").Value = tempDataTable.Rows(index)("SEIKYU_GAKU")
                dgvJikaiMaitsuki.Rows(index).Cells("cmbJikaiMaitsuki_Zeikubun").Value = tempDataTable.Rows(index)("TAX_KBN")
                dgvJikaiMaitsuki.Rows(index).Cells("cmbJikaiMaitsuki_Zeiritsu").Value = tempDataTable.Rows(index)("TAX_RATE")
                dgvJikaiMaitsuki.Rows(index).Cells("txtJikaiMaitsuki_Zeigaku").Value = tempDataTable.Rows(index)("TAX_GAKU")
                dgvJikaiMaitsuki.Rows(index).Cells("cmbJikaiMaitsuki_Nyukinkubun").Value = tempDataTable.Rows(index)("NYUKIN_KBN")
                dgvJikaiMaitsuki.Rows(index).Cells("cmbJikaiMaitsuki_Seikyutsuki").Value = tempDataTable.Rows(index)("SEIKYU_MONTH_KBN")
                dgvJikaiMaitsuki.Rows(index).Cells("txtJikaiMaitsuki_Seikyu").Value = tempDataTable.Rows(index)("SEIKYUSAKI_ID").ToString                                       '請求先ID
                dgvJikaiMaitsuki.Rows(index).Cells("txtJikaiMaitsuki_Seikyusaki").Value = tempDataTable.Rows(index)("KYS_MEI")

                ' Each row adds both its amount and its tax, each passed through com.FncConvZeno.
                ' For example, rows of 50,000 + 5,000 and 3,000 + 0 give 58,000.
                seikyu_gaku_gokei = seikyu_gaku_gokei + com.FncConvZeno(tempDataTable.Rows(index)("SEIKYU_GAKU")) + com.FncConvZeno(tempDataTable.Rows(index)("TAX_GAKU"))

                ' The value in column 2 decides which of columns 3 and 4 can be edited. Values 0
                ' or 1 lock both columns, 3 unlocks only column 4, and any other value unlocks
                ' both.
                If FncConvZeno(dgvJikaiMaitsuki.Rows(index).Cells(2).Value).Equals(0) Or FncConvZeno(dgvJikaiMaitsuki.Rows(index).Cells(2).Value).Equals(1) Then
                    dgvJikaiMaitsuki.Rows(index).Cells(3).ReadOnly = True
                    dgvJikaiMaitsuki.Rows(index).Cells(4).ReadOnly = True
                ElseIf FncConvZeno(dgvJikaiMaitsuki.Rows(index).Cells(2).Value).Equals(3) Then
                    '変動タイプで非課税の時
                    dgvJikaiMaitsuki.Rows(index).Cells(4).ReadOnly = False
                    dgvJikaiMaitsuki.Rows(index).Cells(3).ReadOnly = True
                Else
                    dgvJikaiMaitsuki.Rows(index).Cells(3).ReadOnly = False
                    dgvJikaiMaitsuki.Rows(index).Cells(4).ReadOnly = False

                End If

            Next
            ' "#,0" adds thousands separators and drops decimals, so 58000 shows as "58,000".
            lblJikaiMaitsuki_Goukei.Text = Format(seikyu_gaku_gokei, "#,0")

            Cursor.Current = Cursors.Default

            Return True
        Catch ex As Exception
            ' On failure the user sees the message, the stack trace is logged, the cursor is
            ' restored and False is returned. Rows added before the error stay in the grid.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
            Return False
        End Try
    End Function


    ''' <summary>
    ''' 契約請求テーブルに登録されているデータを取得するためのSELECT文をStringBuilderオブジェクトに格納して取得します。
    ''' </summary>
    ''' <returns>構築したSQL</returns>
    Private Function getKeiyakuSeikyu_Tougetsu_SQL() As StringBuilder
        Dim sql As New StringBuilder
        Try
            ' Returns every billing column plus the billing party name, the amount and tax of the
            ' matching class-2 row as BASE_*, and the free-rent columns.
            sql.Append("SELECT ")
            sql.Append(" T_KEIYAKU_SEIKYU.* ")
            sql.Append(",KYS_MEI ")
            sql.Append(",BASE.SEIKYU_GAKU AS BASE_SEIKYU_GAKU")
            sql.Append(",BASE.TAX_GAKU AS BASE_TAX_GAKU ")
            ' Free-rent dates come back as yyyy/MM/dd strings under their original column names,
            ' so readers get text, not dates.
            sql.Append(",FORMAT(FREERENT_FROM,'yyyy/MM/dd') AS FREERENT_FROM ,FORMAT(FREERENT_TO,'yyyy/MM/dd') AS FREERENT_TO,FREERENT_SEIKYUGAKU,FREERENT_TEKIYOKBN,FREERENT_TEKIYOUGAKU,T_KEIYAKU_SEIKYU_FREERENT.BIKO AS FREE_BIKO")
            sql.Append("  FROM T_KEIYAKU_SEIKYU LEFT JOIN M_KYS ON T_KEIYAKU_SEIKYU.SEIKYUSAKI_ID = M_KYS.KYS_ID ")
            ' This is an INNER JOIN, so billing rows with no free-rent row for the same contract,
            ' sequence, class and item are left out.
            sql.Append("  INNER JOIN T_KEIYAKU_SEIKYU_FREERENT ON T_KEIYAKU_SEIKYU.KEIYAKU_ID = T_KEIYAKU_SEIKYU_FREERENT.KEIYAKU_ID AND T_KEIYAKU_SEIKYU.KY_SEQ = T_KEIYAKU_SEIKYU_FREERENT.KY_SEQ AND T_KEIYAKU_SEIKYU.NYUKIN_CLASS = T_KEIYAKU_SEIKYU_FREERENT.NYUKIN_CLASS AND T_KEIYAKU_SEIKYU.NYUKIN_ITEM = T_KEIYAKU_SEIKYU_FREERENT.NYUKIN_ITEM ")
            ' The class 2 literal is built into the text. When no class-2 row exists for the item,
            ' the BASE_* columns are null.
            sql.Append("  LEFT JOIN T_KEIYAKU_SEIKYU AS BASE ON BASE.KEIYAKU_ID = T_KEIYAKU_SEIKYU.KEIYAKU_ID AND BASE.KY_SEQ = T_KEIYAKU_SEIKYU.KY_SEQ AND BASE.NYUKIN_CLASS = " & 2 & " AND BASE.NYUKIN_ITEM = T_KEIYAKU_SEIKYU.NYUKIN_ITEM ")
            ' Columns are qualified with the table name because the BASE self-join carries the
            ' same column names.
            sql.Append("WHERE T_KEIYAKU_SEIKYU.KEIYAKU_ID    = @KEIYAKU_ID")
            sql.Append("  AND T_KEIYAKU_SEIKYU.KY_SEQ        = @KY_SEQ")
            sql.Append("  AND T_KEIYAKU_SEIKYU.NYUKIN_CLASS  = @NYUKIN_CLASS")
        Catch ex As Exception
            ' On error the stack trace is logged and the SQL appended so far is still returned.
            ' The same holds for each builder below.
            LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
        End Try
        Return sql
    End Function

    ''' <summary>
    ''' 契約請求テーブルに登録されているデータを取得するためのSELECT文をStringBuilderオブジェクトに格納して取得します。
    ''' </summary>
    ''' <returns>構築したSQL</returns>
    Private Function getKeiyakuSeikyu_SQL() As StringBuilder
        Dim sql As New StringBuilder
        Try
            ' The LEFT JOIN keeps billing rows whose SEIKYUSAKI_ID has no M_KYS match, and KYS_MEI
            ' is null for them.
            sql.Append("SELECT T_KEIYAKU_SEIKYU.*,KYS_MEI FROM T_KEIYAKU_SEIKYU LEFT JOIN M_KYS ON T_KEIYAKU_SEIKYU.SEIKYUSAKI_ID = M_KYS.KYS_ID ")
            sql.Append("WHERE KEIYAKU_ID    = @KEIYAKU_ID")
            sql.Append("  AND KY_SEQ        = @KY_SEQ")
            sql.Append("  And  NYUKIN_CLASS = @NYUKIN_CLASS")
        Catch ex As Exception
            LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
        End Try
        Return sql
    End Function
    ''' <summary>
    ''' 次回請求契約請求テーブルに登録されているデータを取得するためのSELECT文をStringBuilderオブジェクトに格納して取得します。
    ''' </summary>
    ''' <returns>構築したSQL</returns>
    Private Function getKeiyakuSeikyuNext_SQL() As StringBuilder
        Dim sql As New StringBuilder
        Try
            ' Same shape as getKeiyakuSeikyu_SQL, but it reads the next-billing table
            ' T_KEIYAKU_SEIKYU_NEXT.
            sql.Append("SELECT T_KEIYAKU_SEIKYU_NEXT.*,KYS_MEI FROM T_KEIYAKU_SEIKYU_NEXT LEFT JOIN M_KYS ON T_KEIYAKU_SEIKYU_NEXT.SEIKYUSAKI_ID = M_KYS.KYS_ID ")
            sql.Append("WHERE KEIYAKU_ID    = @KEIYAKU_ID")
            sql.Append("  AND KY_SEQ        = @KY_SEQ")
            sql.Append("  And  NYUKIN_CLASS = @NYUKIN_CLASS")
        Catch ex As Exception
            LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
        End Try
        Return sql
    End Function
    ''' <summary>
    ''' 契約請求テーブルに登録されているデータを取得するためのSELECT文をStringBuilderオブジェクトに格納して取得します。
    ''' </summary>
    ''' <returns>構築したSQL</returns>
    Private Function getKeiyakuSeikyu_Gyosha_SQL() As StringBuilder
        Dim sql As New StringBuilder
        Try
            ' The related-vendor name is aliased to KYS_MEI, so code that reads KYS_MEI, as the
            ' grid fill above does, works with either builder.
            sql.Append("SELECT T_KEIYAKU_SEIKYU.*,KANREN_GYS_MEI AS KYS_MEI FROM T_KEIYAKU_SEIKYU LEFT JOIN M_KANREN_GYS ON T_KEIYAKU_SEIKYU.SEIKYUSAKI_ID = M_KANREN_GYS.KANREN_GYS_ID ")
            sql.Append("WHERE KEIYAKU_ID    = @KEIYAKU_ID")
            sql.Append("  AND KY_SEQ        = @KY_SEQ")
            sql.Append("  And  NYUKIN_CLASS = @NYUKIN_CLASS")
        Catch ex As Exception
            LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
        End Try
        Return sql
    End Function
End Class
