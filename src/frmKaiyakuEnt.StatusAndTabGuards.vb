' Keeps the settlement fix date in step with the settlement status combo box, and stops the user
' leaving three tabs while the form-level flag _isValidationFailed is True. None of these handlers
' set that flag; they only read it.
Imports System.ComponentModel
Partial Public Class frmKaiyakuEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 精算状態変更イベント.
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベント情報</param>
    Private Sub cmbSeisan_status_SelectionChangeCommitted(sender As Object, _
                                                          e As EventArgs) _
            Handles cmbSeisan_status.SelectionChangeCommitted
        ' 精算確定日を取得：精算状態内容の値でセットする
        If Not IsNothing(cmbSeisan_status.SelectedValue) AndAlso
           Not String.IsNullOrWhiteSpace(cmbSeisan_status.SelectedValue.ToString) Then
            ' A value of 1 stamps today's date as yyyy/MM/dd text. The comparison relies on
            ' implicit conversion of SelectedValue.
            If cmbSeisan_status.SelectedValue = 1 Then
                txtSeisangak_fix_date.Value = Date.Now.ToString("yyyy/MM/dd")
            Else
                ' Any other non-blank status clears the date, so a stale fix date is not kept.
                txtSeisangak_fix_date.Value = Nothing
            End If
        Else
            ' Nothing or a blank selection also clears the date.
            txtSeisangak_fix_date.Value = Nothing
        End If
    End Sub

    ''' <summary>
    ''' タブ : 契約情報 - 先にバリデーションを行う.
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベント情報</param>
    Private Sub tabInfo_Deselecting(ByVal sender As Object,
                                    ByVal e As CancelEventArgs) _
            Handles tabInfo.Deselecting
        ' Deselecting fires before the switch, so cancelling here keeps the current tab shown.
        If _isValidationFailed Then
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' タブ : 清算明細 - 先にバリデーションを行う.
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベント情報</param>
    Private Sub tabSeisan_Detail_Deselecting(ByVal sender As Object,
                                             ByVal e As CancelEventArgs) _
            Handles tabSeisan_detail.Deselecting
        ' Same rule as the contract information tab.
        If _isValidationFailed Then
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' タブ : 契約期間 - 先にバリデーションを行う.
    ''' </summary>
    ''' <param name="sender">イベントソース</param>
    ''' <param name="e">イベント情報</param>
    Private Sub tabKeiyakutsuki_Deselecting(ByVal sender As Object,
                                            ByVal e As CancelEventArgs) _
            Handles tabKeiyakutsuki.Deselecting
        ' Same rule as the contract information tab.
        If _isValidationFailed Then
            e.Cancel = True
        End If
    End Sub
End Class
