' Handles the events of the dgvKouzaSokin account grid and declares two structures, one for payer
' account data and one for a fee result. While a text cell is edited, a key filter is attached
' when the editing control appears and detached when the edit ends, so the two handlers must stay
' paired. Column 5 rejects blank or non-numeric entries, and after a sort the cursor returns to
' the account sequence chosen before.
Option Explicit On
Option Infer Off
Imports System.Data.SqlClient
Imports REMS.BaseForm

Partial Public Class frmSokinShuturyoku
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 振込元口座情報
    ''' </summary>
    Public Structure FurikomiMotoKouzaInfo
        ''' <summary>
        ''' 負担区分
        ''' </summary>
        Dim futankbn As Short

        ''' <summary>
        ''' 銀行コード
        ''' </summary>
        Dim bankcd As Integer

        ''' <summary>
        ''' 支店コード
        ''' </summary>
        Dim branchcd As Integer
    End Structure


    Private Sub dgvKouzaSokin_Sorted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgvKouzaSokin.Sorted

        '前回選択した口座SEQの行へカレントセルを移動する
        Dim intRow As Integer
        For intRow = 0 To dgvKouzaSokin.Rows.Count - 1
            ' Compares each row with the form field intKouza and stops at the first match. If no
            ' row matches, the current cell stays where it was.
            If intKouza = dgvKouzaSokin.Rows(intRow).Cells("colSOKINSAKI_KOUZA_SEQ").Value Then
                ' Only the row changes; the current column index is kept.
                dgvKouzaSokin.CurrentCell = dgvKouzaSokin(dgvKouzaSokin.CurrentCell.ColumnIndex, intRow)
                Exit For
            End If
        Next

    End Sub

    Private Sub dgvKouzaSokin_CellValidating(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles dgvKouzaSokin.CellValidating

        ' The column and row being validated are stored in form-level fields, not locals.
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        Dim mCheckDt As New CommonMsg

        Select Case colNo
            Case 5
                ' Only column 5 is checked. An empty entry, a whitespace-only entry, or text that
                ' IsNumeric rejects, such as "abc", shows E0002 naming the transfer fee.
                If String.IsNullOrWhiteSpace(e.FormattedValue.ToString()) Or Not IsNumeric(e.FormattedValue) Then
                    mCheckDt.DispMsg("E0002", _strDefaultFormText, "振込手数料", "", "", "", "")
                    Me.dgvKouzaSokin.Focus()

                    dgvKouzaSokin.Rows(rowNo).Selected = True
                    ' Cancelling keeps the cell in edit mode until a valid value is entered.
                    e.Cancel = True
                End If

        End Select

    End Sub

    Private Sub dgvKouzaSokin_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvKouzaSokin.CellEndEdit

        RemoveHandler TextEditCtrl_dgvKouzaSokin.KeyPress, AddressOf TextEditCtrl_dgvKouzaSokin_KeyPress

    End Sub

    Private Sub dgvKouzaSokin_EditingControlShowing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgvKouzaSokin.EditingControlShowing

        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            TextEditCtrl_dgvKouzaSokin = CType(e.Control, DataGridViewTextBoxEditingControl)
            ' The grid can reuse the same editing control, so CellEndEdit removes this handler to
            ' stop it being attached twice.
            AddHandler TextEditCtrl_dgvKouzaSokin.KeyPress, AddressOf TextEditCtrl_dgvKouzaSokin_KeyPress
        End If

    End Sub

    Private Sub dgvKouzaSokin_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKouzaSokin.CellEnter

        ' IMEを無効に設定
        dgvKouzaSokin.ImeMode = ImeMode.Disable

    End Sub


    Private Sub TextEditCtrl_dgvKouzaSokin_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        NumericHyphenText_KeyPress(sender, e)

    End Sub

    Private Sub NumericHyphenText_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim mCmDt As New Common
        ' The keystroke rule lives in Common, and a new instance is created for each key press.
        mCmDt.NumericHyphenText_KeyPress(sender, e)

    End Sub

    ''' <summary>
    ''' 手数料情報
    ''' </summary>
    Public Structure TesuryoInfo
        ''' <summary>
        ''' 処理結果
        ''' </summary>
        Dim result As Boolean

        ''' <summary>
        ''' 手数料
        ''' </summary>
        Dim tesuryo As Integer

        ''' <summary>
        ''' 振込額
        ''' </summary>
        Dim furikomigaku As Integer
    End Structure

End Class
