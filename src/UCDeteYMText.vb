''' <summary>
''' Wraps a date field between previous and next buttons that step the date back or forward. The
''' step is one month when the format is exactly yyyy/MM and one year for any other format. Changes
''' to the inner field are passed on as this control's own ValueChanged event.
''' </summary>
Public Class UCDeteYMText
    Public Event ValueChanged()
    ''' <summary>
    ''' Holds the display format and also picks the step size for the buttons.
    ''' </summary>
    Private UserCustomFormat As String

    Public Property Value() As Date
        Get
            Return txtDateYM.Value
        End Get

        Set(ByVal Value As Date)
            txtDateYM.Value = Value
        End Set
    End Property

    Public Property CustomFormat() As String
        Get
            Return UserCustomFormat
        End Get

        Set(ByVal Value As String)
            UserCustomFormat = Value
            txtDateYM.CustomFormat = UserCustomFormat
        End Set

    End Property

    Private Sub cmdBefore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBefore.Click
        ' Only the exact format yyyy/MM steps by month, so January goes back to December of the
        ' previous year. Any other format moves by a whole year.
        If UserCustomFormat = "yyyy/MM" Then
            txtDateYM.Value = DateAdd(DateInterval.Month, -1, txtDateYM.Value)
        Else
            txtDateYM.Value = DateAdd(DateInterval.Year, -1, txtDateYM.Value)
        End If
    End Sub

    Private Sub cmdAfter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAfter.Click
        If UserCustomFormat = "yyyy/MM" Then
            txtDateYM.Value = DateAdd(DateInterval.Month, 1, txtDateYM.Value)
        Else
            txtDateYM.Value = DateAdd(DateInterval.Year, 1, txtDateYM.Value)
        End If
    End Sub
    Private Sub UCDeteYMText_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' An unset or empty format falls back to yyyy/MM at load, which makes month stepping the
        ' default. A format set earlier is kept.
        If UserCustomFormat = "" Or UserCustomFormat = Nothing Then
            UserCustomFormat = "yyyy/MM"
        End If
        txtDateYM.CustomFormat = UserCustomFormat
    End Sub

    Private Sub txtDateYM_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDateYM.ValueChanged
        ' Fires for button steps as well as direct edits, because both change the inner field.
        RaiseEvent ValueChanged()
    End Sub

End Class
