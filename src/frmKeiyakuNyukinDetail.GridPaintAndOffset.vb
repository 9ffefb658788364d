' Fetches the still-unpaid detail lines of one bill together with any payment rows recorded
' against them, draws the bill grid so that repeated key cells look merged across rows, and opens
' the offset window for one selected grid row. chkSeikyu takes the caller's SqlCommand and returns
' the rows as a DataTable; on failure it returns an empty one. The CellPainting handler reads only
' cell values already in dgvSeikyu and changes border styles, never the data. The offset button
' needs exactly one selected row whose colKBN is not Sousai, then disables this form while
' frmSeikyuSokin is shown.
Imports System.Text
Imports log4net

Partial Public Class frmKeiyakuNyukinDetail
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns one row per detail line of the given bill, or one row per payment when a detail line
    ''' has several payments. Every amount column falls back to 0 when it is NULL. Errors are caught
    ''' inside the method, so callers always get a DataTable back and never an exception.
    ''' </summary>
    Private Function chkSeikyu(ByVal command As SqlClient.SqlCommand, ByVal _seikyuid As String) As DataTable
        Dim dt As New DataTable
        ' ログ出力開始
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            ' The SQL is built as one string. The only value from outside is the bill id, and it
            ' goes in as the @SEIKYU_ID parameter.
            Dim sql As New StringBuilder
            sql.Append("SELECT  ")
            sql.Append(" T_SEIKYUM.SEIKYU_ID, ")
            sql.Append(" T_SEIKYUM.SEQ_NO AS SEIKYU_SEQ_NO, ")
            sql.Append(" SEIKYUSAKI_ID, ")
            sql.Append(" ISNULL(SEIKYU_GAKU, 0)  AS KINGAKU, ")
            sql.Append(" ISNULL(TAX_GAKU, 0)    AS TAX_GAKU, ")
            sql.Append(" ISNULL(T_NYUKINM.NYUKIN_GAKU, 0) AS NYUKIN_GAKU, ")
            sql.Append(" NYUKIN_ID, ")
            sql.Append(" T_NYUKINM.NYUKIN_KBN, ")
            sql.Append(" T_NYUKINM.SEQ_NO AS NYUKIN_SEQ,")
            sql.Append(" T_SEIKYUM.NYUKIN_ITEM,")
            sql.Append(" T_SEIKYU.KEIYAKU_ID,")
            sql.Append(" T_SEIKYU.KY_SEQ")
            ' T_SEIKYU is tied to T_SEIKYUM through the WHERE clause, which adds KEIYAKU_ID and
            ' KY_SEQ to each detail row. The LEFT JOIN keeps detail lines that have no payment
            ' yet; their NYUKIN_ID, NYUKIN_KBN and NYUKIN_SEQ come back NULL and NYUKIN_GAKU comes
            ' back 0.
            sql.Append(" FROM T_SEIKYU,T_SEIKYUM ")
            sql.Append(" LEFT JOIN T_NYUKINM ON T_SEIKYUM.SEIKYU_ID = T_NYUKINM.SEIKYU_ID AND T_SEIKYUM.SEQ_NO = T_NYUKINM.SEIKYU_SEQ_NO ")
            sql.Append("WHERE T_SEIKYUM.SEIKYU_ID = @SEIKYU_ID ")
            sql.Append("  AND T_SEIKYU.SEIKYU_ID = T_SEIKYUM.SEIKYU_ID ")
            ' Keeps only detail lines with a positive balance, computed from T_SEIKYUM's own
            ' NYUKIN_GAKU rather than the joined payment amount. For example, 10000 + 1000 tax -
            ' 5000 received leaves 6000, so the row is kept. With 11000 received the balance is 0
            ' and the row is dropped.
            sql.Append("  AND ISNULL(SEIKYU_GAKU,0) + ISNULL(TAX_GAKU,0) - ISNULL(T_SEIKYUM.NYUKIN_GAKU,0) > 0 ")
            ' Only detail rows whose DFG is 0 are returned.
            sql.Append("  AND T_SEIKYUM.DFG = " & 0 & " ")

            Dim TParam As DataTable
            TParam = CommonMdl.CreateParamDataTable()
            ' The id arrives as a String but is declared to the parameter table as SqlDbType.Int.
            CommonMdl.AddParamDataTable(TParam, "@SEIKYU_ID", SqlDbType.Int, _seikyuid)

            ' The caller's command object is reused, so its connection and any transaction on it
            ' apply to this query.
            dt = CommonMdl.GetDataTable(command, sql.ToString, TParam)
            ' The query is logged with its parameter values only after it has run, so a failed
            ' query is not logged here.
            log.Info(CommonMdl.mdlCommandTextWithParameters)

        Catch ex As Exception
            ' On any exception the user sees the message and the stack trace is logged. dt then
            ' keeps its initial empty DataTable, with no columns and no rows.
            MessageBox.Show(ex.Message.ToString)
            log.Error(ex.StackTrace.ToString)
        End Try
        ' Callers should check Rows.Count before reading columns, because the empty table from the
        ' error path has no columns.
        Return dt
    End Function

    ''' <summary>
    ''' Changes only e.AdvancedBorderStyle and leaves e.Handled unset, so the grid still paints each
    ''' cell itself using the adjusted borders. Bottom borders are always set to None, which means
    ''' the line between two rows comes only from the lower cell's top border. The header row
    ''' (RowIndex -1) is not touched and keeps the default borders.
    ''' </summary>
    Private Sub dgvSeikyu_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles dgvSeikyu.CellPainting
        'ボーダー線を引く(上下結合)
        If e.RowIndex > 0 Then '2行目以降で試行
            ' Column 0 draws its top line when either column 0 or column 1 has a value. So a row
            ' with column 0 blank but column 1 = "2" still gets a separator in column 0.
            If e.ColumnIndex = 0 Then
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyu(0, e.RowIndex).Value)) And String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyu(1, e.RowIndex).Value)) Then
                    ' A blank cell gets no top line, so it reads as a continuation of the cell
                    ' above, like a vertically merged cell.
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    ' Bottom stays None even here, so the row below decides through its own top
                    ' border whether a line appears.
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.Single
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If
            ' Columns 1 to 5 each check only their own cell: blank means no top line, any value
            ' means a single line.
            If e.ColumnIndex = 1 Then
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyu(1, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.Single
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If
            If e.ColumnIndex = 2 Then
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyu(2, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.Single
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If
            If e.ColumnIndex = 3 Then
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyu(3, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.Single
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If
            If e.ColumnIndex = 4 Then
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyu(4, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.Single
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If
            If e.ColumnIndex = 5 Then
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyu(5, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.Single
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If
            ' Column 10 follows the same rule as columns 1 to 5, based on its own value.
            If e.ColumnIndex = 10 Then '入金
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyu(10, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.Single
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If
            ' Columns 6 to 9 and all columns after 10 always get a top line from the second row
            ' on, whatever they contain.
            If (e.ColumnIndex > 5 And e.ColumnIndex < 10) OrElse e.ColumnIndex > 10 Then
                e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.Single
                e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
            End If
        ElseIf e.RowIndex = 0 Then '1行目
            ' In the first row both branches set no top and no bottom border in every column. The
            ' value check therefore changes nothing here, and the grid's own outer edge stands in
            ' for the top line.
            If e.ColumnIndex = 0 Then
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyu(0, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If
            If e.ColumnIndex = 1 Then
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyu(1, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If
            If e.ColumnIndex = 2 Then
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyu(2, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If
            If e.ColumnIndex = 3 Then
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyu(3, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If
            If e.ColumnIndex = 4 Then
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyu(4, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If
            If e.ColumnIndex = 5 Then
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyu(5, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If
            If e.ColumnIndex = 10 Then '入金
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyu(10, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If
            ' Columns 6 to 9 and after 10 in the first row also get no borders, which matches the
            ' other columns of that row.
            If (e.ColumnIndex > 5 And e.ColumnIndex < 10) OrElse e.ColumnIndex > 10 Then
                e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
            End If
        End If
    End Sub

#Region "相殺ボタン"

    ''' <summary>
    ''' Opens the offset window for the one selected detail row, after two checks that end the
    ''' handler with a message.
    ''' </summary>
    Private Sub btnSeikyuSokin_Click(sender As Object, e As EventArgs) Handles btnSeikyuSokin.Click

        'チェックが一つ選択されていた場合
        If dgvSeikyu.SelectedRows.Count <> 1 Then
            ' Both zero and several selected rows end up here. SelectedRows counts whole selected
            ' rows, so selecting only cells also counts as zero.
            comMsg.DispMsg("E0019", _strDefaultFormText, "", "", "", "", "")
            Exit Sub
        End If
        ' Rows whose colKBN already equals Sousai are refused. The message is given the word for
        ' offset and the button's caption.
        If dgvSeikyu.SelectedRows(0).Cells("colKBN").Value = Enums.NyukinKBN.Sousai Then
            comMsg.DispMsg("E0034", _strDefaultFormText, "相殺", btnSeikyuSokin.Text, "", "", "")
            Exit Sub
        End If
        ' The selected row's detail sequence (colSeikyuSeq_hid) is copied to lblRow before the
        ' child window opens.
        lblRow.Text = dgvSeikyu.SelectedRows(0).Cells("colSeikyuSeq_hid").Value

        '画面起動
        _frmSeikyuSokin = New frmSeikyuSokin(Me, dgvSeikyu.SelectedRows(0).Cells("colSeikyu_hid").Value, dgvSeikyu.SelectedRows(0).Cells("colSeikyuSeq_hid").Value) With {.Owner = Me}
        ' The child receives this form and the row's bill id and sequence, and is owned by this
        ' form. Show is modeless and returns at once, so this form is disabled right after to stop
        ' further input while the child is open.
        _frmSeikyuSokin.Show()
        '画面を非活性化
        Me.Enabled = False
    End Sub

#End Region

End Class
