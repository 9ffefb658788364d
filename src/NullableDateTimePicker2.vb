''' <summary>NULL値入力可能なDateTimePicker</summary>
Public Class NullableDateTimePicker2
    Inherits DateTimePicker

#Region "変数"

    ''' <summary>
    ''' A single-space format leaves the box blank while MyBase.Value still holds a date.
    ''' </summary>
    Private Const NULL_FORMAT As String = " " ' 未入力時に適用するフォーマット

    ''' <summary>
    ''' This flag alone marks the empty state; MyBase.Value always contains some date.
    ''' </summary>
    Private _null As Boolean          ' 入力がNULLか？
    Private _customFormat As String   ' CustomFormatプロパティの値

#End Region

#Region "コンストラクタ"

    ''' <summary>コンストラクタ</summary>
    Public Sub New()

        ' フィールド初期化
        '--------------------
        _customFormat = MyBase.CustomFormat
        ' Mono's DateTimePicker shows no text for the Custom format without a CustomFormat, where
        ' Windows shows the short date.
        If String.IsNullOrEmpty(_customFormat) Then _customFormat = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
        ' The base format is saved before the control switches to Custom, so it can be restored
        ' when a value is entered.
        _null = True

        ' プロパティ初期化
        '--------------------
        ' カスタム書式で表示
        MyBase.Format = DateTimePickerFormat.Custom
        ' NULLで初期化
        Me.Value = Nothing

    End Sub

#End Region

#Region "オーバーライドメソッド"

    ''' <summary>Delete/BackSpaceキー押下でNULLにする</summary>
    Protected Overrides Sub OnPreviewKeyDown(e As System.Windows.Forms.PreviewKeyDownEventArgs)
        Select Case e.KeyCode
            ' DeleteキーでNULL設定
            Case Keys.Delete
                ' Only the display and the flag change. The previous date stays in MyBase.Value.
                Me.Value = Nothing
                _null = True
                ' BackSpaceキーでNULL設定
            Case Keys.Back
                Me.Value = Nothing
                _null = True
            ' Only digits and Up/Down leave the empty state. The first such key shows the stored
            ' date, which the key then edits.
            Case Keys.D0 To Keys.D9, Keys.NumPad0 To Keys.NumPad9, Keys.Up, Keys.Down
                If _null Then
                    MyBase.CustomFormat = _customFormat
                    _null = False
                End If
        End Select
        ' The base handler always runs, so the key is still processed.
        MyBase.OnPreviewKeyDown(e)
    End Sub

    ''' <summary>CloseUp時</summary>
    ''' <remarks>
    ''' NULL設定状態からカレンダーからの選択でNULL解除するためのもの。
    ''' これをしないとカレンダーから選択してもテキストは'空'のまま。
    ''' </remarks>
    Protected Overrides Sub OnCloseUp(e As System.EventArgs)

        ' Any close-up, even without choosing a date, leaves the control non-empty and showing
        ' MyBase.Value.
        MyBase.CustomFormat = _customFormat
        _null = False

        MyBase.OnCloseUp(e)
    End Sub

#End Region

#Region "メソッド"

    ''' <summary>値がNULLの状態か？</summary>
    Public Function IsNull() As Boolean

        Return _null

    End Function

#End Region

#Region "プロパティ"

    ''' <summary>DateTime値/NULL(Get/Set)</summary>
    Public Overloads Property Value() As Date?
        Get
            ' Code that holds this control as a DateTimePicker reads the base Value, which is
            ' never Nothing.
            If _null Then
                Return Nothing
            Else
                Return MyBase.Value
            End If
        End Get
        Set(ByVal Value As Date?)
            If Value Is Nothing Then
                ' デフォルト書式設定
                ' (CustomFormatはすべて同じため＝基本に戻る)
                MyBase.CustomFormat = NULL_FORMAT
                _null = True
            Else
                ' A date outside MinDate or MaxDate raises an error here, before the format or
                ' flag change.
                MyBase.Value = Value.Value
                ' _customFormatの値になる
                MyBase.CustomFormat = _customFormat
                ' The CustomFormat setter never clears the flag, so the date is shown from here.
                _null = False
            End If

        End Set
    End Property
    ''' <summary>テキスト値/空文字(Get/Set)</summary>
    Public Overrides Property Text() As String
        Get
            If _null Then
                Return ""
            Else
                Return MyBase.Text
            End If
        End Get
        Set(ByVal Value As String)
            Try
                ' Any error from the base setter, such as unparsable text, leads to the Catch path
                ' and the empty state. Mono's base setter reads the text only in the display format
                ' (ParseExact); Windows reads any date text, as Date.Parse does here.
                If String.IsNullOrEmpty(Trim(Value)) Then MyBase.Text = Value Else MyBase.Value = Date.Parse(Value)
                If String.IsNullOrEmpty(Trim(Value)) Then
                    ' デフォルト書式設定
                    ' (CustomFormatはすべて同じため＝基本に戻る)
                    MyBase.CustomFormat = NULL_FORMAT
                    _null = True
                Else
                    ' _customFormatの値になる
                    MyBase.CustomFormat = _customFormat
                    _null = False
                End If
            Catch
                'エラーの場合はクリア
                MyBase.Text = ""
                MyBase.CustomFormat = NULL_FORMAT
                _null = True
            End Try
        End Set
    End Property
    ''' <summary>テキスト表示フォーマット(Get/Set)</summary>
    Public Property CustomFormat As String
        Get
            ' This returns the stored format, not the blank format shown while empty.
            Return _customFormat
        End Get
        Set(value As String)
            ' for next use
            ' A blank format (set so by some designers) is kept as the short date, as in New: Mono would
            ' show no text for it once a date is entered.
            _customFormat = If(String.IsNullOrEmpty(value), Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern, value)
            ' While empty the blank display stays; the format is shown once a date is entered.
            If Not _null Then MyBase.CustomFormat = value
        End Set
    End Property

#End Region

End Class
