' Stand-in for Microsoft Excel's typed interop (Microsoft.Office.Interop.Excel), handing on to ClosedXML.
' Excel.Workbook と Sheets(Worksheets) の代わり。
Option Strict On
Option Explicit On

Imports ClosedXML.Excel

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>
    ''' ブックの代わり。中身は ClosedXML の XLWorkbook。
    ''' </summary>
    Public Class Workbook

        Friend ReadOnly App As Application
        Friend Book As XLWorkbook
        Private ReadOnly _owner As Workbooks
        ''' <summary>Open したファイル。テンプレートから作ったブックは Nothing。</summary>
        Private ReadOnly _path As String
        Private _active As IXLWorksheet
        Private ReadOnly _wrappers As New Dictionary(Of IXLWorksheet, Worksheet)
        Private ReadOnly _sheets As Sheets

        Friend Sub New(app As Application, owner As Workbooks, book As XLWorkbook, path As String)
            Me.App = app
            _owner = owner
            Me.Book = book
            _path = path
            _active = book.Worksheets.FirstOrDefault(Function(s) s.TabActive)
            If _active Is Nothing Then
                _active = book.Worksheet(1)
            End If
            _sheets = New Sheets(Me)
        End Sub

        Public ReadOnly Property ActiveSheet As Object
            Get
                Return Wrap(_active)
            End Get
        End Property

        Public ReadOnly Property Sheets As Sheets
            Get
                Return _sheets
            End Get
        End Property

        ''' <summary>
        ''' Hands back the very same collection as Sheets. In Excel, Sheets also holds chart sheets
        ''' while Worksheets holds only worksheets, but this stub knows only worksheets, so both
        ''' always agree.
        ''' </summary>
        Public ReadOnly Property Worksheets As Sheets
            Get
                Return _sheets
            End Get
        End Property

        ''' <summary>Open したファイルに上書き保存する。</summary>
        Public Sub Save()
            If _path Is Nothing Then
                Throw New InvalidOperationException("This workbook has no file yet; use SaveCopyAs.")
            End If
            WriteTo(_path)
        End Sub

        ''' <summary>コピーをファイルに保存する。このブック自体は保存前のまま。</summary>
        Public Sub SaveCopyAs(Filename As Object)
            WriteTo(Application.LocalPath(Filename.ToString()))
        End Sub

        ''' <summary>ブックを閉じる。SaveChanges が True のときだけ保存する。</summary>
        Public Sub Close(Optional SaveChanges As Object = Nothing)
            ' When SaveChanges is omitted or Missing, the book is closed without saving and
            ' without asking. Excel in that case asks the user whether to save changed work while
            ' alerts are shown.
            If SaveChanges IsNot Nothing AndAlso Not TypeOf SaveChanges Is System.Reflection.Missing AndAlso Convert.ToBoolean(SaveChanges) Then
                Save()
            End If
            If Book IsNot Nothing Then
                Book.Dispose()
                Book = Nothing
            End If
            _owner.Remove(Me)
        End Sub

        Private Sub WriteTo(path As String)
            ' アクティブなシートを保存し、次に開いたときの ActiveSheet にする(Excel と同じ)。
            For Each s As IXLWorksheet In Book.Worksheets
                s.TabActive = (s Is _active)
                s.TabSelected = (s Is _active)
            Next
            Book.SaveAs(path)
        End Sub

        Friend Sub Activate(sheet As IXLWorksheet)
            _active = sheet
        End Sub

        Friend Function Wrap(sheet As IXLWorksheet) As Worksheet
            Dim ws As Worksheet = Nothing
            If Not _wrappers.TryGetValue(sheet, ws) Then
                ws = New Worksheet(Me, sheet)
                _wrappers.Add(sheet, ws)
            End If
            Return ws
        End Function

    End Class

    ''' <summary>
    ''' Workbook.Sheets / Worksheets の代わり。Item(番号 または シート名) と Count。
    ''' </summary>
    Public Class Sheets

        Private ReadOnly _book As Workbook

        Friend Sub New(book As Workbook)
            _book = book
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _book.Book.Worksheets.Count
            End Get
        End Property

        ''' <summary>番号(1 から)かシート名でシートを返す。</summary>
        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                Dim sheet As IXLWorksheet
                If TypeOf Index Is String Then
                    sheet = _book.Book.Worksheet(DirectCast(Index, String))
                Else
                    sheet = _book.Book.Worksheet(Convert.ToInt32(Index))
                End If
                Return _book.Wrap(sheet)
            End Get
        End Property

    End Class

End Namespace
