Public Class CustomDataGridView
    Inherits DataGridView
    ' デフォルトはDataGridView.ProcessDialogKey()を呼ぶ
    Protected Overrides Function ProcessDialogKey(
            ByVal keyData As Keys) As Boolean

        ' Masking with KeyCode also catches Enter with Shift or Ctrl. Passing the full keyData
        ' keeps Shift, which moves to the previous cell.
        If ((keyData And Keys.KeyCode) = Keys.Enter) Then

            Return Me.ProcessTabKey(keyData)
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If

    End Function

    'Enterが押されたとき、次のセルに移動 DataGridView.ProcessDataGridViewKey()をオーバーライドし、
    '押されたキーがEnterのとき、Tabキーのときと同様にセル移動するようにする。
    Protected Overrides Function ProcessDataGridViewKey(
        ByVal e As KeyEventArgs) As Boolean
        If e.KeyCode = Keys.Enter Then
            'Enterが押された時は、Tabキーが押された時と同じ動作をさせる
            Return Me.ProcessTabKey(e.KeyCode)
        End If

        Return MyBase.ProcessDataGridViewKey(e)
    End Function
End Class
