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
            Return Me.ProcessTabKey(e.KeyData)
        End If

        Return MyBase.ProcessDataGridViewKey(e)
    End Function

    Private Shared ReadOnly MonoFlags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
    Private Shared ReadOnly NewRowEditing As Reflection.FieldInfo = GetType(DataGridView).GetField("new_row_editing", MonoFlags)
    Private Shared ReadOnly EditingRow As Reflection.FieldInfo = GetType(DataGridView).GetField("editing_row", MonoFlags)
    Private Shared ReadOnly PrepareEditingRow As Reflection.MethodInfo = GetType(DataGridView).GetMethod("PrepareEditingRow", MonoFlags)
    Private pAddingRow As Boolean

    ' Windows makes the new row a row of the grid at its first change and raises UserAddedRow then, so
    ' CellValueChanged and CellEndEdit see it with a new row below and the edit ends in it. Mono raises
    ' UserAddedRow when the new row is entered and makes the row after CellEndEdit; here the row is made
    ' as a value is about to be stored in it.
    Protected Overrides Sub OnUserAddedRow(ByVal e As DataGridViewRowEventArgs)
        If pAddingRow OrElse NewRowEditing Is Nothing Then MyBase.OnUserAddedRow(e)
    End Sub

    ' Mono takes its own new row out of the grid and puts it back as the grid is bound or a column is
    ' added (PrepareEditingRow), raising RowsRemoved, which Windows does not raise then.
    Protected Overrides Sub OnRowsRemoved(ByVal e As DataGridViewRowsRemovedEventArgs)
        Dim row As DataGridViewRow = If(EditingRow Is Nothing, Nothing, CType(EditingRow.GetValue(Me), DataGridViewRow))
        If row IsNot Nothing AndAlso row.DataGridView Is Nothing AndAlso AllowUserToAddRows Then Return
        MyBase.OnRowsRemoved(e)
    End Sub

    Protected Overrides Sub OnCellValidating(ByVal e As DataGridViewCellValidatingEventArgs)
        MyBase.OnCellValidating(e)
        If NewRowEditing Is Nothing OrElse e.Cancel OrElse Not IsCurrentCellInEditMode OrElse e.RowIndex <> NewRowIndex OrElse
            Convert.ToString(e.FormattedValue) = "" Then Return
        NewRowEditing.SetValue(Me, False)
        EditingRow.SetValue(Me, Nothing)
        PrepareEditingRow.Invoke(Me, New Object() {False, False})
        pAddingRow = True
        OnUserAddedRow(New DataGridViewRowEventArgs(Rows(NewRowIndex)))
        pAddingRow = False
        ' Mono's OnUserAddedRow marks the new row as being edited; it is not.
        NewRowEditing.SetValue(Me, False)
    End Sub
End Class
