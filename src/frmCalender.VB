Public Class frmCalender

    Private intX As Integer
    Private intY As Integer

    Private Sub MCal_DateChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles MCal.DateChanged
        '日付を選択した場合はカレンダーを閉じる
            If MCal.HitTest(intX, intY).HitArea = MonthCalendar.HitArea.Date Then
                Me.Close()
            End If

        '前月・翌月の日付をクリックした場合は何もしない。
        If MCal.HitTest(intX, intY).HitArea = MonthCalendar.HitArea.NextMonthDate Or MCal.HitTest(intX, intY).HitArea = MonthCalendar.HitArea.PrevMonthDate Then

            Return
        End If
    End Sub

    Private Sub MCal_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MCal.MouseMove
        intX = e.X
        intY = e.Y
    End Sub

    Private Sub frmCalender_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '小さくし過ぎると最小化ボタンが無効になる
        Me.Width = MCal.Width + 17
        Me.Height = MCal.Height + 43
    End Sub

    Private Sub MCal_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MCal.MouseUp
        'カレンダーの日付をクリックした時、
        If MCal.HitTest(intX, intY).HitArea = MonthCalendar.HitArea.Date Then
            Me.Close()
        End If
    End Sub

End Class
