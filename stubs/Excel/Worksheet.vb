' Stand-in for Microsoft Excel's typed interop (Microsoft.Office.Interop.Excel), handing on to ClosedXML.
' Excel.Worksheet と HPageBreaks / HPageBreak の代わり。
Option Strict On
Option Explicit On

Imports System.Text.RegularExpressions
Imports ClosedXML.Excel

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>
    ''' シートの代わり。中身は ClosedXML の IXLWorksheet。
    ''' </summary>
    Public Class Worksheet

        Friend ReadOnly Book As Workbook
        Friend ReadOnly Sheet As IXLWorksheet

        Private Shared ReadOnly RxCells As New Regex("^\$?([A-Za-z]{1,3})\$?([0-9]+)(?::\$?([A-Za-z]{1,3})\$?([0-9]+))?$")
        Private Shared ReadOnly RxRows As New Regex("^\$?([0-9]+):\$?([0-9]+)$")
        Private Shared ReadOnly RxColumns As New Regex("^\$?([A-Za-z]{1,3}):\$?([A-Za-z]{1,3})$")

        Friend Sub New(book As Workbook, sheet As IXLWorksheet)
            Me.Book = book
            Me.Sheet = sheet
        End Sub

        Public Property Name As String
            Get
                Return Sheet.Name
            End Get
            Set(value As String)
                Sheet.Name = value
            End Set
        End Property

        ''' <summary>シートの全セル。Cells(行, 列) で 1 セル。</summary>
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, RangeView.Cells, 1, 1, XLHelper.MaxRowNumber, XLHelper.MaxColumnNumber)
            End Get
        End Property

        ''' <summary>シートの全行。Rows(n) で n 行目全体。</summary>
        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Me, RangeView.Rows, 1, 1, XLHelper.MaxRowNumber, XLHelper.MaxColumnNumber)
            End Get
        End Property

        ''' <summary>シートの全列。Columns(n) で n 列目全体。</summary>
        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Me, RangeView.Columns, 1, 1, XLHelper.MaxRowNumber, XLHelper.MaxColumnNumber)
            End Get
        End Property

        ''' <summary>
        ''' Range("B3")、Range("B3:D3")、Range("1:24")、Range("A:C")、Range(名前の定義)、
        ''' または Range(範囲1, 範囲2)(両方を囲む範囲)。
        ''' </summary>
        Public ReadOnly Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Get
                Dim first As Range = ToRange(Cell1)
                If Cell2 Is Nothing OrElse TypeOf Cell2 Is System.Reflection.Missing Then
                    Return first
                End If
                Dim second As Range = ToRange(Cell2)
                Return New Range(Me, RangeView.Cells,
                                 Math.Min(first.R1, second.R1), Math.Min(first.C1, second.C1),
                                 Math.Max(first.R2, second.R2), Math.Max(first.C2, second.C2))
            End Get
        End Property

        Public ReadOnly Property HPageBreaks As HPageBreaks
            Get
                Return New HPageBreaks(Me)
            End Get
        End Property

        ''' <summary>
        ''' シートを同じブックの Before の前か After の後ろにコピーする。コピーは "名前 (2)" の名前で
        ''' アクティブシートになる。このシートを指す名前の定義は、Excel と同じくコピー側にシート単位で複製する。
        ''' </summary>
        Public Sub Copy(Optional Before As Object = Nothing, Optional After As Object = Nothing)
            Dim position As Integer
            If IsGiven(After) Then
                position = DirectCast(After, Worksheet).Sheet.Position + 1
            ElseIf IsGiven(Before) Then
                position = DirectCast(Before, Worksheet).Sheet.Position
            Else
                ' Excel's Copy with neither Before nor After puts the copy into a new workbook;
                ' this stub throws in that case instead.
                Throw New NotSupportedException("Copy to a new workbook is not supported.")
            End If

            Dim copy As IXLWorksheet = Sheet.CopyTo(CopyName(), position)

            Dim names As New List(Of IXLDefinedName)(Sheet.DefinedNames)
            For Each dn As IXLDefinedName In Book.Book.DefinedNames
                If dn.Ranges.Count > 0 AndAlso dn.Ranges.All(Function(r) r.Worksheet Is Sheet) Then
                    names.Add(dn)
                End If
            Next
            For Each dn As IXLDefinedName In names
                If dn.Ranges.Count = 0 OrElse copy.DefinedNames.Contains(dn.Name) Then
                    Continue For
                End If
                ' Only the first area of each name is carried over, so a name made of several
                ' areas covers less in the copy than it does in Excel, which keeps the whole
                ' reference.
                Dim a As IXLRangeAddress = dn.Ranges.First().RangeAddress
                copy.DefinedNames.Add(dn.Name, copy.Range(a.FirstAddress.RowNumber, a.FirstAddress.ColumnNumber,
                                                         a.LastAddress.RowNumber, a.LastAddress.ColumnNumber))
            Next

            Book.Activate(copy)
        End Sub

        ''' <summary>Excel と同じ "元の名前 (n)"(31 文字まで)。</summary>
        Private Function CopyName() As String
            Dim baseName As String = Regex.Replace(Sheet.Name, " \([0-9]+\)$", "")
            Dim n As Integer = 2
            Do
                Dim suffix As String = " (" & n.ToString() & ")"
                Dim candidate As String = baseName
                If candidate.Length + suffix.Length > 31 Then
                    candidate = candidate.Substring(0, 31 - suffix.Length)
                End If
                candidate &= suffix
                If Not Book.Book.Worksheets.Contains(candidate) Then
                    Return candidate
                End If
                n += 1
            Loop
        End Function

        Private Shared Function IsGiven(o As Object) As Boolean
            Return o IsNot Nothing AndAlso Not TypeOf o Is System.Reflection.Missing
        End Function

        Private Function ToRange(cell As Object) As Range
            If TypeOf cell Is Range Then
                Return DirectCast(cell, Range)
            End If

            Dim text As String = cell.ToString().Trim()
            Dim m As Match = RxCells.Match(text)
            If m.Success Then
                Dim c1 As Integer = XLHelper.GetColumnNumberFromLetter(m.Groups(1).Value)
                Dim r1 As Integer = Integer.Parse(m.Groups(2).Value)
                If Not m.Groups(3).Success Then
                    Return New Range(Me, RangeView.Cells, r1, c1, r1, c1)
                End If
                Dim c2 As Integer = XLHelper.GetColumnNumberFromLetter(m.Groups(3).Value)
                Dim r2 As Integer = Integer.Parse(m.Groups(4).Value)
                Return New Range(Me, RangeView.Cells, Math.Min(r1, r2), Math.Min(c1, c2), Math.Max(r1, r2), Math.Max(c1, c2))
            End If
            m = RxRows.Match(text)
            If m.Success Then
                Dim r1 As Integer = Integer.Parse(m.Groups(1).Value)
                Dim r2 As Integer = Integer.Parse(m.Groups(2).Value)
                Return New Range(Me, RangeView.Cells, Math.Min(r1, r2), 1, Math.Max(r1, r2), XLHelper.MaxColumnNumber)
            End If
            m = RxColumns.Match(text)
            If m.Success Then
                Dim c1 As Integer = XLHelper.GetColumnNumberFromLetter(m.Groups(1).Value)
                Dim c2 As Integer = XLHelper.GetColumnNumberFromLetter(m.Groups(2).Value)
                Return New Range(Me, RangeView.Cells, 1, Math.Min(c1, c2), XLHelper.MaxRowNumber, Math.Max(c1, c2))
            End If
            ' Anything the three patterns miss is taken as a defined name and throws if no name
            ' matches. That includes a union with commas or an address with a sheet name such as
            ' Sheet1!A1, which Excel's Range would accept as an address.
            Return NamedRange(text)
        End Function

        ''' <summary>
        ''' 名前の定義を探す。まずこのシート単位の名前、次にブック単位の名前(このシートを指すもの)。
        ''' </summary>
        Private Function NamedRange(name As String) As Range
            Dim dn As IXLDefinedName = Nothing
            If Not Sheet.DefinedNames.TryGetValue(name, dn) Then
                If Not Book.Book.DefinedNames.TryGetValue(name, dn) OrElse dn.Ranges.Count = 0 _
                   OrElse Not dn.Ranges.First().Worksheet Is Sheet Then
                    Throw New ArgumentException("Range '" & name & "' was not found on sheet '" & Sheet.Name & "'.")
                End If
            End If
            If dn.Ranges.Count = 0 Then
                Throw New ArgumentException("Range '" & name & "' refers to no cell.")
            End If
            ' A name with several areas yields only its first area here, whereas Excel's Range
            ' returns all areas of such a name.
            Dim a As IXLRangeAddress = dn.Ranges.First().RangeAddress
            Return New Range(Me, RangeView.Cells, a.FirstAddress.RowNumber, a.FirstAddress.ColumnNumber,
                             a.LastAddress.RowNumber, a.LastAddress.ColumnNumber)
        End Function

    End Class

    ''' <summary>
    ''' Worksheet.HPageBreaks の代わり。手動の水平改ページだけを数える(Excel が用紙から計算する
    ''' 自動改ページは無い)。
    ''' </summary>
    Public Class HPageBreaks

        Private ReadOnly _sheet As Worksheet

        Friend Sub New(sheet As Worksheet)
            _sheet = sheet
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _sheet.Sheet.PageSetup.RowBreaks.Count
            End Get
        End Property

        ''' <summary>上から Index 番目(1 から)の改ページ。</summary>
        Default Public ReadOnly Property Item(Index As Integer) As HPageBreak
            Get
                Dim rows As List(Of Integer) = _sheet.Sheet.PageSetup.RowBreaks.OrderBy(Function(r) r).ToList()
                ' ClosedXML の値は改ページ直前の行。Location はその次の行(新しいページの先頭)。
                Return New HPageBreak(New Range(_sheet, RangeView.Cells, rows(Index - 1) + 1, 1, rows(Index - 1) + 1, 1))
            End Get
        End Property

        ''' <summary>Before の行の上に改ページを入れる。</summary>
        Public Function Add(Before As Object) As HPageBreak
            Dim r As Range = DirectCast(Before, Range)
            _sheet.Sheet.PageSetup.AddHorizontalPageBreak(r.R1 - 1)
            Return New HPageBreak(New Range(_sheet, RangeView.Cells, r.R1, 1, r.R1, 1))
        End Function

    End Class

    ''' <summary>HPageBreaks の 1 件。Location は新しいページの先頭セル。</summary>
    Public Class HPageBreak

        Private ReadOnly _location As Range

        Friend Sub New(location As Range)
            _location = location
        End Sub

        Public ReadOnly Property Location As Range
            Get
                Return _location
            End Get
        End Property

    End Class

End Namespace
