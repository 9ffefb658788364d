' A text box that selects all its text on entry and swallows typed \ ^ & # ` | ~ characters. It
' also carries an extra string in TextValue.
Imports System.Text.RegularExpressions

Public Class ucTextBox
    Inherits System.Windows.Forms.TextBox

    Private pTextValue As String

    Public Property TextValue() As String
        Get
            Return pTextValue
        End Get
        Set(ByVal Value As String)
            pTextValue = Value
        End Set
    End Property

    Protected Overrides Sub OnEnter(ByVal e As EventArgs)
        'テキストボックスに入ったときに全選択する
        Me.SelectAll()
        MyBase.OnEnter(e)
    End Sub

    ''' <summary>
    ''' Setting Handled to True discards the matching key press, so the character never reaches the
    ''' text.
    ''' </summary>
    Private Sub ucTextBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' 使用禁止文字\^&#`|~
        e.Handled = Regex.IsMatch(e.KeyChar, "[\\^&#`|~]")
    End Sub
End Class
