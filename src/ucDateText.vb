''' <summary>
''' Date entry box: a text box plus a button that opens a calendar dialog near the mouse pointer,
''' seeded with the typed date or today. The chosen date is written back as a short date string.
''' DateTextLostFocus is raised on Enter and on every text change, including the one made by the
''' calendar.
''' </summary>
Public Class UCDateText
    Public Event DateTextLostFocus()
    Private m_strFormName As String

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    ''' --------------------------------------------------------------------
    '機能      : 初期化処理
    '引数      : なし
    '戻り値    : なし
    ''' --------------------------------------------------------------------
    Protected Overrides Sub InitLayout()

        MyBase.InitLayout()

        ' Parent must already be set when layout starts; its full type name is kept.
        m_strFormName = Parent.GetType.FullName

    End Sub
    Private Sub btnCal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCal.Click
        Try
            Using frmCalender As frmCalender = New frmCalender
                If IsDate(Me.txtDate.Text) Then
                    frmCalender.MCal.SetDate(CDate(Me.txtDate.Text))
                Else
                    frmCalender.MCal.SetDate(Now)
                End If
                ' The dialog opens 10 pixels below and 100 pixels left of the pointer.
                frmCalender.Top = Windows.Forms.Cursor.Position.Y + 10
                frmCalender.Left = Windows.Forms.Cursor.Position.X - 100
                frmCalender.ShowDialog()
                ' The calendar's selection start is written back however the dialog was closed,
                ' and this also raises DateTextLostFocus through TextChanged.
                Me.txtDate.Text = frmCalender.MCal.SelectionStart.ToShortDateString()
                txtDate.Select()
            End Using

        Catch ex As System.OutOfMemoryException
            Return
        End Try


    End Sub

    Private Sub txtDate_CursorChanged(sender As Object, e As EventArgs) Handles txtDate.CursorChanged

    End Sub

    Private Sub txtDate_KeyDown(sender As Object, e As KeyEventArgs) Handles txtDate.KeyDown
        If e.KeyCode = Keys.Enter Then
            RaiseEvent DateTextLostFocus()
        End If
    End Sub

    Private Sub txtDate_TextChanged(sender As Object, e As EventArgs) Handles txtDate.TextChanged
        RaiseEvent DateTextLostFocus()

    End Sub

End Class
