' Stand-in for Microsoft Excel's typed interop (Microsoft.Office.Interop.Excel), handing on to ClosedXML.
' Excel.Range と Font の代わり。
Option Strict On
Option Explicit On

Imports ClosedXML.Excel

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>Item(n) の意味: Cells はセル、Rows は n 行目、Columns は n 列目。</summary>
    Friend Enum RangeView
        Cells
        Rows
        Columns
    End Enum

    ''' <summary>
    ''' セル範囲の代わり。行と列の番号(1 から)を持ち、操作のたびに ClosedXML の範囲を作る。
    ''' </summary>
    Public Class Range

        Friend ReadOnly Owner As Worksheet
        Friend ReadOnly View As RangeView
        Friend ReadOnly R1 As Integer
        Friend ReadOnly C1 As Integer
        Friend ReadOnly R2 As Integer
        Friend ReadOnly C2 As Integer

        Friend Sub New(owner As Worksheet, view As RangeView, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
            Me.Owner = owner
            Me.View = view
            Me.R1 = r1
            Me.C1 = c1
            Me.R2 = r2
            Me.C2 = c2
        End Sub

        Private ReadOnly Property IsEntireRows As Boolean
            Get
                Return C1 = 1 AndAlso C2 = XLHelper.MaxColumnNumber
            End Get
        End Property

        Private ReadOnly Property IsEntireColumns As Boolean
            Get
                Return R1 = 1 AndAlso R2 = XLHelper.MaxRowNumber
            End Get
        End Property

        Private ReadOnly Property IsWholeSheet As Boolean
            Get
                Return IsEntireRows AndAlso IsEntireColumns
            End Get
        End Property

        Private Function XL() As IXLRange
            Return Owner.Sheet.Range(R1, C1, R2, C2)
        End Function

        ''' <summary>
        ''' Rows(n) は n 行目、Columns(n) は n 列目、Cells(行, 列) や範囲(行, 列) は範囲の左上から数えたセル。
        ''' </summary>
        Default Public ReadOnly Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Object
            Get
                Dim i As Integer = Convert.ToInt32(RowIndex)
                If View = RangeView.Rows Then
                    Return New Range(Owner, RangeView.Cells, R1 + i - 1, 1, R1 + i - 1, XLHelper.MaxColumnNumber)
                End If
                If View = RangeView.Columns Then
                    Return New Range(Owner, RangeView.Cells, 1, C1 + i - 1, XLHelper.MaxRowNumber, C1 + i - 1)
                End If
                Dim r As Integer
                Dim c As Integer
                If ColumnIndex Is Nothing OrElse TypeOf ColumnIndex Is System.Reflection.Missing Then
                    Dim width As Integer = C2 - C1 + 1
                    r = R1 + (i - 1) \ width
                    c = C1 + (i - 1) Mod width
                Else
                    r = R1 + i - 1
                    c = C1 + Convert.ToInt32(ColumnIndex) - 1
                End If
                Return New Range(Owner, RangeView.Cells, r, c, r, c)
            End Get
        End Property

        ''' <summary>範囲の先頭行の番号。</summary>
        Public ReadOnly Property Row As Integer
            Get
                Return R1
            End Get
        End Property

        ''' <summary>
        ''' 値。範囲の全セルに入れる。文字列は文字列のまま(先頭の ' は Excel と同じく取り除く)、
        ''' 数値・日付・真偽値はその型で入る。Nothing と DBNull は値を消す。
        ''' </summary>
        Public Property Value As Object
            Get
                ' Only the top-left cell is read, whereas Excel returns a two-dimensional array
                ' for a multi-cell range.
                Dim v As XLCellValue = Owner.Sheet.Cell(R1, C1).Value
                Select Case v.Type
                    Case XLDataType.Blank
                        Return Nothing
                    Case XLDataType.Boolean
                        Return v.GetBoolean()
                    Case XLDataType.Number
                        Return v.GetNumber()
                    Case XLDataType.DateTime
                        Return v.GetDateTime()
                    Case Else
                        Return v.ToString()
                End Select
            End Get
            Set(value As Object)
                Dim cellValue As XLCellValue
                If value Is Nothing OrElse TypeOf value Is DBNull Then
                    cellValue = Blank.Value
                ElseIf TypeOf value Is String Then
                    Dim s As String = DirectCast(value, String)
                    If s.StartsWith("'") Then
                        s = s.Substring(1)
                    End If
                    ' Strings stay text even when they look like numbers or dates, whereas Excel
                    ' converts such strings when they are assigned through Value.
                    cellValue = s
                Else
                    cellValue = XLCellValue.FromObject(value)
                End If
                XL().Value = cellValue
            End Set
        End Property

        ''' <summary>範囲を覚える(Excel のコピー)。次の Insert がこの内容を挿入する。</summary>
        Public Function Copy() As Object
            Owner.Book.App.CopiedRange = Me
            Return True
        End Function

        ''' <summary>
        ''' 範囲の行の上に行を挿入し、下の行を下げる。直前に Copy した行があれば、その行数を挿入して
        ''' 内容(値・書式・結合・行の高さ)を貼り付ける(Excel の「コピーしたセルの挿入」)。
        ''' </summary>
        Public Function Insert() As Object
            Dim ws As IXLWorksheet = Owner.Sheet
            Dim source As Range = Owner.Book.App.CopiedRange
            ' Whole rows are always inserted, even for a partial range, whereas Excel shifts only
            ' the range's cells, down or right depending on its shape.
            Dim count As Integer = If(source Is Nothing, R2 - R1 + 1, source.R2 - source.R1 + 1)

            ' 下の行、名前の定義、手動改ページは ClosedXML が一緒に動かす。
            ws.Row(R1).InsertRowsAbove(count)

            If source IsNot Nothing Then
                Dim srcSheet As IXLWorksheet = source.Owner.Sheet
                Dim s1 As Integer = source.R1
                Dim sc1 As Integer = source.C1
                Dim sc2 As Integer = source.C2
                If srcSheet Is ws AndAlso s1 >= R1 Then
                    s1 += count
                End If
                If source.IsEntireRows Then
                    ' 使っている列までに絞る(行全体を 1 セルずつ写さない)。
                    Dim lastCol As IXLColumn = srcSheet.LastColumnUsed(XLCellsUsedOptions.All)
                    sc1 = 1
                    sc2 = If(lastCol Is Nothing, 1, lastCol.ColumnNumber())
                End If
                srcSheet.Range(s1, sc1, s1 + count - 1, sc2).CopyTo(ws.Cell(R1, sc1))
                If source.IsEntireRows Then
                    For i As Integer = 0 To count - 1
                        Dim src As IXLRow = srcSheet.Row(s1 + i)
                        ws.Row(R1 + i).Height = src.Height
                    Next
                End If
            End If
            Return True
        End Function

        ''' <summary>範囲を削除する。行全体なら行を、列全体なら列を消して詰め、それ以外はセルを上に詰める。</summary>
        Public Function Delete() As Object
            Dim ws As IXLWorksheet = Owner.Sheet
            If IsEntireRows Then
                ws.Rows(R1, R2).Delete()
            ElseIf IsEntireColumns Then
                ws.Columns(C1, C2).Delete()
            Else
                ' Cells always shift up here, whereas Excel chooses up or left from the range's
                ' shape when no Shift is given.
                XL().Delete(XLShiftDeletedCells.ShiftCellsUp)
            End If
            Return True
        End Function

        ''' <summary>値と数式を消す。書式と名前の定義は残す。</summary>
        Public Function ClearContents() As Object
            If IsWholeSheet Then
                Owner.Sheet.Clear(XLClearOptions.Contents)
            Else
                XL().Clear(XLClearOptions.Contents)
            End If
            Return True
        End Function

        Public Property WrapText As Object
            Get
                ' Only the top-left cell is read, whereas Excel returns Null when the cells
                ' differ.
                Return Owner.Sheet.Cell(R1, C1).Style.Alignment.WrapText
            End Get
            Set(value As Object)
                If IsWholeSheet Then
                    Owner.Sheet.Style.Alignment.WrapText = Convert.ToBoolean(value)
                Else
                    XL().Style.Alignment.WrapText = Convert.ToBoolean(value)
                End If
            End Set
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font(Me)
            End Get
        End Property

        Friend Sub SetFontColorIndex(index As Integer)
            ' Excel の ColorIndex n は OOXML のインデックス色 n + 7(1 = 黒, 3 = 赤 …)。
            XL().Style.Font.FontColor = XLColor.FromIndex(index + 7)
        End Sub

        Friend Function GetFontColorIndex() As Object
            Dim color As XLColor = Owner.Sheet.Cell(R1, C1).Style.Font.FontColor
            If color.ColorType = XLColorType.Indexed Then
                Return color.Indexed - 7
            End If
            ' A color that is not indexed gives Nothing here, whereas Excel maps it to the nearest
            ' palette index.
            Return Nothing
        End Function

    End Class

    ''' <summary>Range.Font の代わり。ColorIndex だけ。</summary>
    Public Class Font

        Private ReadOnly _range As Range

        Friend Sub New(range As Range)
            _range = range
        End Sub

        Public Property ColorIndex As Object
            Get
                Return _range.GetFontColorIndex()
            End Get
            Set(value As Object)
                _range.SetFontColorIndex(Convert.ToInt32(value))
            End Set
        End Property

    End Class

End Namespace
