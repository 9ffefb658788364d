' Makes cells 3 and 4 of the last row read-only whenever rows are added to either deduction grid,
' and keeps the current tab selected while a validation failure flag is set.
Imports System.Data.SqlClient
Imports REMS.Parameter
Imports System.ComponentModel

Partial Public Class frmSokinrule
    Inherits System.Windows.Forms.Form

    Private Sub dgvKeiyaku_koujo_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles dgvKeiyaku_koujo.RowsAdded
        ' 日付、契約賃料のセルを編集不可とする
        dgvKeiyaku_koujo.Rows(dgvKeiyaku_koujo.Rows.Count - 1).Cells(3).ReadOnly = True
        dgvKeiyaku_koujo.Rows(dgvKeiyaku_koujo.Rows.Count - 1).Cells(4).ReadOnly = True
    End Sub

    Private Sub dgvKoshin_koujo_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles dgvKoshin_koujo.RowsAdded
        ' 日付、契約賃料のセルを編集不可とする
        dgvKoshin_koujo.Rows(dgvKoshin_koujo.Rows.Count - 1).Cells(3).ReadOnly = True
        dgvKoshin_koujo.Rows(dgvKoshin_koujo.Rows.Count - 1).Cells(4).ReadOnly = True
    End Sub

    Private Sub tabSokin1_Deselecting(sender As Object, e As CancelEventArgs) Handles tabSokin1.Deselecting
        '入力チェック NGの場合は画面移動しない
        If _isValidationFailed Then
            e.Cancel = True
        End If
    End Sub

End Class
