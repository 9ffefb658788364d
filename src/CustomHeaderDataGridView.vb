Imports System.ComponentModel

''' <summary>
''' 列ヘッダーを複数行にし、HeaderCells で指定したセルを結合して表示する DataGridView。
''' Enter キーで次のセルへ移動する動作は CustomDataGridView を引き継ぐ。
''' </summary>
''' <remarks>
''' 列ヘッダーは ColumnHeaderRowCount 行（1行の高さ ColumnHeaderRowHeight、最終行はヘッダーの下端まで）に分け、
''' HeaderCell の Row/Column/RowSpan/ColumnSpan の範囲を1つのセルとして描く。
''' どの HeaderCell にも含まれない部分には、その列の HeaderText を描く。
''' </remarks>
Public Class CustomHeaderDataGridView
    Inherits CustomDataGridView

    ''' <summary>
    ''' 列ヘッダーの罫線の種類
    ''' </summary>
    Public Enum HeaderCellBorderStyle
        SingleLine
    End Enum

    Private _columnHeaderBorderStyle As HeaderCellBorderStyle = HeaderCellBorderStyle.SingleLine
    ''' <summary>
    ''' PaintColumnHeader treats a count below 1 as one row, so 0 or a negative value still draws a
    ''' single header row.
    ''' </summary>
    Private _columnHeaderRowCount As Integer = 1
    ''' <summary>
    ''' A height of 0 or less makes PaintColumnHeader split the header height evenly among the rows
    ''' instead.
    ''' </summary>
    Private _columnHeaderRowHeight As Integer = 20
    ''' <summary>
    ''' Cells are searched in list order by FindHeaderCell, so where two cells overlap, the one
    ''' earlier in the list is drawn.
    ''' </summary>
    Private ReadOnly _headerCells As New List(Of HeaderCell)

    <Category("列ヘッダー"), Description("列ヘッダーの罫線")>
    Public Property ColumnHeaderBorderStyle As HeaderCellBorderStyle
        Get
            Return _columnHeaderBorderStyle
        End Get
        Set(value As HeaderCellBorderStyle)
            _columnHeaderBorderStyle = value
            ' Invalidate repaints the whole grid so every header column picks up the new style.
            Me.Invalidate()
        End Set
    End Property

    <Category("列ヘッダー"), Description("列ヘッダーの行数")>
    Public Property ColumnHeaderRowCount As Integer
        Get
            Return _columnHeaderRowCount
        End Get
        Set(value As Integer)
            ' No range check is done here; PaintColumnHeader clamps the value when it draws.
            _columnHeaderRowCount = value
            Me.Invalidate()
        End Set
    End Property

    <Category("列ヘッダー"), Description("列ヘッダー1行の高さ")>
    Public Property ColumnHeaderRowHeight As Integer
        Get
            Return _columnHeaderRowHeight
        End Get
        Set(value As Integer)
            ' This does not change ColumnHeadersHeight; rows that fall below the header's bottom
            ' are cut off by RowTop and RowBottom.
            _columnHeaderRowHeight = value
            Me.Invalidate()
        End Set
    End Property

    <Category("列ヘッダー"), Description("結合して表示する列ヘッダーのセル"),
     DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public ReadOnly Property HeaderCells As List(Of HeaderCell)
        Get
            ' Adding or removing cells through this list does not repaint the grid by itself.
            Return _headerCells
        End Get
    End Property

    ''' <summary>
    ''' 列ヘッダーのセルを描く。フォーム側の CellPainting（HeaderCells の変更を含む）を先に実行する。
    ''' </summary>
    Protected Overrides Sub OnCellPainting(e As DataGridViewCellPaintingEventArgs)
        ' The base call raises the form's CellPainting first, so a handler can set Handled to keep
        ' the default look or change HeaderCells before this drawing runs.
        MyBase.OnCellPainting(e)

        ' Only column header cells (row -1) are custom drawn; data cells and the top-left header
        ' cell (column -1) keep the default painting.
        If e.Handled OrElse e.RowIndex <> -1 OrElse e.ColumnIndex < 0 Then Return

        PaintColumnHeader(e)
        e.Handled = True
    End Sub

    ''' <summary>
    ''' 結合セルは複数の列にまたがるため、列幅の変更や横スクロールでは全体を描き直す
    ''' </summary>
    Protected Overrides Sub OnColumnWidthChanged(e As DataGridViewColumnEventArgs)
        MyBase.OnColumnWidthChanged(e)
        ' Each header cell paints only its own slice of a merged cell. A width change moves that
        ' cell's position for every column it spans, so all of them are repainted.
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnScroll(e As ScrollEventArgs)
        MyBase.OnScroll(e)
        ' Vertical scrolling does not move the column headers, so it needs no repaint.
        If e.ScrollOrientation = ScrollOrientation.HorizontalScroll Then
            Me.Invalidate()
        End If
    End Sub

    Private Sub PaintColumnHeader(e As DataGridViewCellPaintingEventArgs)
        Dim g As Graphics = e.Graphics
        Dim bounds As Rectangle = e.CellBounds
        Dim rowCount As Integer = Math.Max(_columnHeaderRowCount, 1)
        Dim rowHeight As Integer = _columnHeaderRowHeight
        ' For example, a 60 px header with RowCount 3 and RowHeight 0 gets rows of 20 px.
        If rowHeight <= 0 Then rowHeight = bounds.Height \ rowCount

        Dim state As Drawing2D.GraphicsState = g.Save()
        Try
            ' The merged rectangle can extend into neighbouring columns, so the clip keeps this
            ' pass inside its own cell. The Finally block restores the clip.
            g.SetClip(bounds)

            Using backBrush As New SolidBrush(e.CellStyle.BackColor)
                g.FillRectangle(backBrush, bounds)
            End Using

            ' Each pass handles a run of rows, either a merged cell's rows or a stretch of
            ' uncovered rows, and then moves r past that run.
            Dim r As Integer = 0
            While r < rowCount
                Dim hc As HeaderCell = FindHeaderCell(r, e.ColumnIndex)
                If hc IsNot Nothing Then
                    ' 結合セル全体の矩形（この列の外にはみ出す部分はクリップされる）
                    Dim lastRow As Integer = Math.Min(hc.Row + hc.RowSpan - 1, rowCount - 1)
                    Dim rect As Rectangle = GetMergedRectangle(bounds, e.ColumnIndex, hc.Column, hc.Column + hc.ColumnSpan - 1,
                                                               RowTop(bounds, r, rowHeight), RowBottom(bounds, lastRow, rowCount, rowHeight))
                    DrawHeaderPart(g, rect, hc.Text,
                                   If(hc.BackgroundColor.IsEmpty, e.CellStyle.BackColor, hc.BackgroundColor),
                                   If(hc.ForeColor.IsEmpty, e.CellStyle.ForeColor, hc.ForeColor),
                                   If(hc.TextAlign = DataGridViewContentAlignment.NotSet, e.CellStyle.Alignment, hc.TextAlign),
                                   If(hc.WrapMode = DataGridViewTriState.NotSet, e.CellStyle.WrapMode, hc.WrapMode),
                                   e.CellStyle.Font)
                    r = lastRow + 1
                Else
                    ' どの HeaderCell にも含まれない行が続く範囲に、列の見出しを描く
                    Dim lastRow As Integer = r
                    ' Consecutive uncovered rows are combined so the column's title is drawn once
                    ' over all of them.
                    While lastRow + 1 < rowCount AndAlso FindHeaderCell(lastRow + 1, e.ColumnIndex) Is Nothing
                        lastRow += 1
                    End While
                    Dim rect As New Rectangle(bounds.Left, RowTop(bounds, r, rowHeight), bounds.Width,
                                              RowBottom(bounds, lastRow, rowCount, rowHeight) - RowTop(bounds, r, rowHeight))
                    ' For a header cell, FormattedValue is the column's header text.
                    Dim text As String = If(e.FormattedValue Is Nothing, "", e.FormattedValue.ToString)
                    DrawHeaderPart(g, rect, text, e.CellStyle.BackColor, e.CellStyle.ForeColor,
                                   e.CellStyle.Alignment, e.CellStyle.WrapMode, e.CellStyle.Font)
                    r = lastRow + 1
                End If
            End While

            ' 左端の列には左の罫線、全列に上の罫線を引く
            Using pen As New Pen(Me.GridColor)
                ' DrawHeaderPart draws only right and bottom lines, so only the first visible
                ' column needs a left edge. Every column gets a top edge.
                If e.ColumnIndex = FirstVisibleColumnIndex() Then
                    g.DrawLine(pen, bounds.Left, bounds.Top, bounds.Left, bounds.Bottom - 1)
                End If
                g.DrawLine(pen, bounds.Left, bounds.Top, bounds.Right - 1, bounds.Top)
            End Using
        Finally
            g.Restore(state)
        End Try
    End Sub

    ''' <summary>
    ''' 指定した行・列を含む HeaderCell（なければ Nothing）
    ''' </summary>
    Private Function FindHeaderCell(row As Integer, column As Integer) As HeaderCell
        For Each hc As HeaderCell In _headerCells
            ' A cell with a zero or negative span never matches.
            If hc.RowSpan > 0 AndAlso hc.ColumnSpan > 0 _
                AndAlso row >= hc.Row AndAlso row < hc.Row + hc.RowSpan _
                AndAlso column >= hc.Column AndAlso column < hc.Column + hc.ColumnSpan Then
                Return hc
            End If
        Next
        Return Nothing
    End Function

    Private Function RowTop(bounds As Rectangle, row As Integer, rowHeight As Integer) As Integer
        ' For example, with top 0, row 2 and height 20 the result is 40. The value is capped at
        ' the bottom, so rows below the header shrink to zero height and DrawHeaderPart skips
        ' them.
        Return Math.Min(bounds.Top + row * rowHeight, bounds.Bottom)
    End Function

    Private Function RowBottom(bounds As Rectangle, row As Integer, rowCount As Integer, rowHeight As Integer) As Integer
        ' 最終行はヘッダーの下端まで
        If row >= rowCount - 1 Then Return bounds.Bottom
        Return Math.Min(bounds.Top + (row + 1) * rowHeight, bounds.Bottom)
    End Function

    ''' <summary>
    ''' 列 firstColumn から lastColumn までを結合した矩形を、描画中の列 column の位置から求める（非表示の列は幅 0）
    ''' </summary>
    Private Function GetMergedRectangle(bounds As Rectangle, column As Integer, firstColumn As Integer, lastColumn As Integer,
                                        top As Integer, bottom As Integer) As Rectangle
        Dim left As Integer = bounds.Left
        ' This moves the left edge back by the widths of the visible columns from the span's start
        ' up to the column being drawn. For example, with a span of columns 1 to 3, drawing column
        ' 3, and column widths 50 and 80, left is bounds.Left minus 130. The loop steps by column
        ' index.
        For i As Integer = Math.Max(firstColumn, 0) To column - 1
            If Me.Columns(i).Visible Then left -= Me.Columns(i).Width
        Next
        Dim width As Integer = 0
        ' The width adds up the visible columns of the span, clamped to the columns that exist.
        For i As Integer = Math.Max(firstColumn, 0) To Math.Min(lastColumn, Me.Columns.Count - 1)
            If Me.Columns(i).Visible Then width += Me.Columns(i).Width
        Next
        Return New Rectangle(left, top, width, bottom - top)
    End Function

    Private Function FirstVisibleColumnIndex() As Integer
        Dim col As DataGridViewColumn = Me.Columns.GetFirstColumn(DataGridViewElementStates.Visible)
        ' With no visible column, -1 is returned and matches no column index.
        If col Is Nothing Then Return -1
        Return col.Index
    End Function

    ''' <summary>
    ''' ヘッダーの1区画（背景・文字・右と下の罫線）を描く
    ''' </summary>
    Private Sub DrawHeaderPart(g As Graphics, rect As Rectangle, text As String, backColor As Color, foreColor As Color,
                               align As DataGridViewContentAlignment, wrap As DataGridViewTriState, font As Font)
        ' Parts with no width or height, such as rows pushed below the header, are skipped
        ' entirely.
        If rect.Width <= 0 OrElse rect.Height <= 0 Then Return

        Using backBrush As New SolidBrush(backColor)
            g.FillRectangle(backBrush, rect)
        End Using

        If Not String.IsNullOrEmpty(text) Then
            Dim flags As TextFormatFlags = TextFormatFlags.NoPrefix Or TextFormatFlags.EndEllipsis
            ' The nine alignments are mapped to vertical and horizontal TextFormatFlags. NotSet
            ' and other values fall through to middle-left.
            Select Case align
                Case DataGridViewContentAlignment.TopLeft, DataGridViewContentAlignment.TopCenter, DataGridViewContentAlignment.TopRight
                    flags = flags Or TextFormatFlags.Top
                Case DataGridViewContentAlignment.BottomLeft, DataGridViewContentAlignment.BottomCenter, DataGridViewContentAlignment.BottomRight
                    flags = flags Or TextFormatFlags.Bottom
                Case Else
                    flags = flags Or TextFormatFlags.VerticalCenter
            End Select
            Select Case align
                Case DataGridViewContentAlignment.TopCenter, DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.BottomCenter
                    flags = flags Or TextFormatFlags.HorizontalCenter
                Case DataGridViewContentAlignment.TopRight, DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.BottomRight
                    flags = flags Or TextFormatFlags.Right
                Case Else
                    flags = flags Or TextFormatFlags.Left
            End Select
            ' Only True wraps text; False and NotSet draw a single line that ends in an ellipsis.
            If wrap = DataGridViewTriState.True Then
                flags = flags Or TextFormatFlags.WordBreak
            Else
                flags = flags Or TextFormatFlags.SingleLine
            End If
            ' The text is inset 2 px from the sides and 1 px from the top and bottom.
            Dim textRect As Rectangle = Rectangle.Inflate(rect, -2, -1)
            ' When the style has no font, the grid's own font is used.
            TextRenderer.DrawText(g, text, If(font, Me.Font), textRect, foreColor, flags)
        End If

        If _columnHeaderBorderStyle = HeaderCellBorderStyle.SingleLine Then
            Using pen As New Pen(Me.GridColor)
                ' The lines are drawn at Right - 1 and Bottom - 1 so they stay inside the part.
                g.DrawLine(pen, rect.Right - 1, rect.Top, rect.Right - 1, rect.Bottom - 1)
                g.DrawLine(pen, rect.Left, rect.Bottom - 1, rect.Right - 1, rect.Bottom - 1)
            End Using
        End If
    End Sub

End Class
