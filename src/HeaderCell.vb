' Holds the settings of one header cell: its grid position, how many rows and columns it merges,
' and its colours, text, alignment, wrapping and sort-glyph flag. Every property is a plain
' get/set over a private field with no checks, so any value, including zero or negative spans, is
' stored as given. The Category and Description attributes group and label the properties when the
' object is edited in a PropertyGrid.
Imports System
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Design

Public Class HeaderCell
    Private _row As Integer
    Private _column As Integer
    ''' <summary>
    ''' Spans start at 1, so a new cell covers only its own row and column until told otherwise.
    ''' </summary>
    Private _rowSpan As Integer = 1
    Private _columnSpan As Integer = 1
    ''' <summary>
    ''' Both colours start as Color.Empty, so IsEmpty stays true until a colour is assigned.
    ''' </summary>
    Private _backgroundColor As Color = Color.Empty
    Private _foreColor As Color = Color.Empty
    ''' <summary>
    ''' Text has no initializer and stays Nothing until set.
    ''' </summary>
    Private _text As String
    ''' <summary>
    ''' With no initializer this starts at the enum's zero value,
    ''' DataGridViewContentAlignment.NotSet.
    ''' </summary>
    Private _textAlign As DataGridViewContentAlignment
    ''' <summary>
    ''' NotSet leaves wrapping undecided rather than forcing True or False.
    ''' </summary>
    Private _wrapMode As DataGridViewTriState = DataGridViewTriState.NotSet
    Private _sortVisible As Boolean

    ''' <summary>
    ''' Row and Column give the cell's position, and the merge properties below count how far it
    ''' extends from there.
    ''' </summary>
    <Category("セル位置"), Description("行")> _
    Public Property Row() As Integer
        Get
            Return _row
        End Get
        Set(ByVal value As Integer)
            _row = value
        End Set
    End Property

    <Category("セル位置"), Description("列")> _
    Public Property Column() As Integer
        Get
            Return _column
        End Get
        Set(ByVal value As Integer)
            _column = value
        End Set
    End Property

    <Category("セル結合"), Description("行数")> _
    Public Property RowSpan() As Integer
        Get
            Return _rowSpan
        End Get
        Set(ByVal value As Integer)
            _rowSpan = value
        End Set
    End Property

    <Category("セル結合"), Description("列数")> _
    Public Property ColumnSpan() As Integer
        Get
            Return _columnSpan
        End Get
        Set(ByVal value As Integer)
            _columnSpan = value
        End Set
    End Property

    <Category("表示"), Description("セルの背景色")> _
    Public Property BackgroundColor() As Color
        Get
            Return _backgroundColor
        End Get
        Set(ByVal value As Color)
            _backgroundColor = value
        End Set
    End Property

    <Category("表示"), Description("テキストの文字色")> _
    Public Property ForeColor() As Color
        Get
            Return _foreColor
        End Get
        Set(ByVal value As Color)
            _foreColor = value
        End Set
    End Property


    <Category("表示"), Description("セルに関連付けられたテキストです")> _
    Public Property Text() As String
        Get
            Return _text
        End Get
        Set(ByVal value As String)
            _text = value
        End Set
    End Property


    <Category("表示"), Description("結合されたセル内のテキストの位置を決定します")> _
    Public Property TextAlign() As DataGridViewContentAlignment
        Get
            Return _textAlign
        End Get
        Set(ByVal value As DataGridViewContentAlignment)
            _textAlign = value
        End Set
    End Property

    <Category("表示"), Description("セル内のテキストが一行に収まらない場合にテキストを折り返す")> _
    Public Property WrapMode() As DataGridViewTriState
        Get
            Return _wrapMode
        End Get
        Set(ByVal value As DataGridViewTriState)
            _wrapMode = value
        End Set
    End Property

    <Category("表示"), Description("結合されている列に並び替えがある場合に並び替えの方向を表示する")> _
    Public Property SortVisible() As Boolean
        Get
            Return _sortVisible
        End Get
        Set(ByVal value As Boolean)
            _sortVisible = value
        End Set
    End Property

End Class
