' Cell type for ucTextBoxColumn. It tells the grid to edit with
' DataGridViewucTextBoxEditingControl and fills that editor with the starting text and the
' column's TextValue. The edited value is stored exactly as returned, without conversion.
Imports System.ComponentModel

Public Class ucTextBoxCell
    Inherits System.Windows.Forms.DataGridViewTextBoxCell

    ''' <summary>
    ''' Skipping type conversion means the cell keeps the editor's formatted object, normally its
    ''' string, as the value.
    ''' </summary>
    Public Overrides Function ParseFormattedValue(ByVal formattedValue As Object, ByVal cellStyle As DataGridViewCellStyle, ByVal formattedValueTypeConverter As TypeConverter, ByVal valueTypeConverter As TypeConverter) As Object
        ' 変換しなくてもいいようにする
        Return formattedValue
    End Function

    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)

        ' 編集コントロールのセットアップ
        Dim ucTextBox As ucTextBox = TryCast(Me.DataGridView.EditingControl, ucTextBox)

        ' TryCast yields Nothing when the grid's editor is of another type, and then only the base
        ' setup applies.
        If (ucTextBox IsNot Nothing) Then
            ' コントロールに初期値として既定値をセットする
            Dim formattedString As String = TryCast(initialFormattedValue, String)
            If (formattedString IsNot Nothing) Then
                ' 編集コントロールに初期文字列を設定
                ucTextBox.Text = formattedString
            Else
                ' A non-string initial value, such as Nothing or a number, clears the editor
                ' instead of being converted.
                ucTextBox.Text = Nothing
            End If

            ' TextValue is copied only when the owning column is a ucTextBoxColumn; otherwise the
            ' editor's TextValue is left as it is.
            Dim uc As ucTextBoxColumn = TryCast(MyBase.OwningColumn, ucTextBoxColumn)
            If (uc IsNot Nothing) Then
                ucTextBox.TextValue = uc.TextValue
            End If
        End If
    End Sub

    Public Overrides ReadOnly Property EditType() As System.Type
        Get
            ' セルで使用する編集コントロールのユーザー定義クラスをセット
            Return GetType(DataGridViewucTextBoxEditingControl)
        End Get
    End Property

    ''' <summary>
    ''' Object as the value type lets the unconverted value from ParseFormattedValue be stored as it
    ''' is.
    ''' </summary>
    Public Overrides ReadOnly Property ValueType() As System.Type
        Get
            ' セル値のデータ型をセット
            Return GetType(Object)
        End Get
    End Property

    Public Overrides ReadOnly Property DefaultNewRowValue() As Object
        Get
            ' セル値の既定値設定
            Return MyBase.DefaultNewRowValue
        End Get
    End Property


End Class
