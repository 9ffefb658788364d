' Fills in names and dates on the contract-entry form as the user edits it. When intMode is 1 and
' _blnFirst is False, typing an ID looks up the matching name for the property, tenant, staff
' member or guarantor company and shows it in the paired label. The date handlers feed each other.
' Closing or leaving the contract-date picker copies that date into an empty period start. The
' start's Validated handler then derives the end date and the renewal-notice date, and may call
' btnHiwari_Click. The grid handlers lock columns on new rows, and the tab handlers keep the user
' on a tab while _isValidationFailed is set.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Text

Partial Public Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

    Private Sub txtBukken_no_TextChanged(sender As Object, e As EventArgs) Handles txtBukken_no.TextChanged
        '物件情報取得部

        Dim log As log4net.ILog = log4net.LogManager.GetLogger(
            System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            ' The property lookup runs only in mode 1, with non-blank text, and when _blnFirst is
            ' False.
            If intMode = 1 And Not String.IsNullOrWhiteSpace(txtBukken_no.Text) And _blnFirst = False Then

                Dim strSql As New StringBuilder
                Dim paramDt As New DataTable
                Dim dt As DataTable

                ' SQL文の設定
                strSql.Append("SELECT BUKKEN_ID, BUKKEN_MEI ")
                strSql.Append(" FROM T_BUKKEN")
                strSql.Append(" WHERE BUKKEN_NO = @BUKKEN_NO ")
                ' Only the property number is bound as a parameter; DFG is compared against a
                ' literal 0 written into the SQL text.
                strSql.Append(" AND DFG = " & 0)

                'パラメータの設定
                paramDt = CreateParamDataTable()
                ' The raw text box value is passed with SqlDbType.Int; any exception raised during
                ' the lookup ends in the Catch below.
                AddParamDataTable(paramDt, "@BUKKEN_NO", SqlDbType.Int,
                                  txtBukken_no.Text)

                dt = GetDataTable(strSql.ToString, paramDt)

                log.Info(mdlCommandTextWithParameters)

                ' With no matching property, the ID, name, room number and room ID are cleared,
                ' the room list is hidden, room entry is disabled and intSeqNo goes back to 0.
                If dt.Rows.Count = 0 Then
                    '物件登録なし
                    txtBukken_id.Text = ""
                    lblBukken_mei.Text = ""
                    txtRoom_no.Text = ""
                    txtRoom_no.Enabled = False
                    lstRoom.Visible = False
                    txtRoom_id.Text = ""
                    intSeqNo = 0

                Else

                    Dim row As DataRow

                    ' Only the first row is used if several rows share the same property number.
                    row = dt.Rows(0)

                    txtBukken_id.Text = row.Item("BUKKEN_ID")
                    lblBukken_mei.Text = row.Item("BUKKEN_MEI")
                    ' A match enables room entry, the list button and the room list, but does not
                    ' set lstRoom back to visible.
                    txtRoom_no.Enabled = True
                    btnLst.Enabled = True
                    lstRoom.Enabled = True

                End If

            End If
        Catch ex As Exception
            ' Errors are shown in a message box and their stack trace is logged; nothing is
            ' rethrown.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
        End Try

    End Sub


    Private Sub txtKys_id_TextChanged(sender As Object, e As EventArgs) Handles txtKys_id.TextChanged

        If intMode = 1 And Not String.IsNullOrWhiteSpace(txtKys_id.Text) And _blnFirst = False Then

            Dim dt As New DataTable

            dt = getKys(txtKys_id.Text)

            If dt.Rows.Count = 0 Then
                lblKys_mei.Text = ""
            Else
                lblKys_mei.Text = dt.Rows(0)("KYS_MEI")
                ' Once a tenant name is found, getKys_Hosho runs first and setkysId second.
                getKys_Hosho()
                setkysId()
            End If
        End If

    End Sub

    Private Sub txtKeiyaku_tanto_id_TextChanged(sender As Object, e As EventArgs) Handles txtKeiyaku_tanto_id.TextChanged
        '契約担当
        If intMode = 1 And Not String.IsNullOrWhiteSpace(txtKeiyaku_tanto_id.Text) And _blnFirst = False Then

            Dim cmmc As New CommonControl

            '担当の名前を取得
            Dim sTantoName As String = cmmc.GetTantoMei(txtKeiyaku_tanto_id.Text, 0)
            ' An empty name from GetTantoMei clears the label, so an unknown ID leaves no stale
            ' staff name.
            If sTantoName = String.Empty Then
                lblKeiyaku_tanto_mei.Text = ""
            Else
                lblKeiyaku_tanto_mei.Text = sTantoName
            End If

        End If

    End Sub

    Private Sub txtSeikyu_tanto_id_TextChanged(sender As Object, e As EventArgs) Handles txtSeikyu_tanto_id.TextChanged
        '請求担当
        If intMode = 1 And Not String.IsNullOrWhiteSpace(txtSeikyu_tanto_id.Text) And _blnFirst = False Then

            Dim cmmc As New CommonControl

            '担当の名前を取得
            Dim sTantoName As String = cmmc.GetTantoMei(txtSeikyu_tanto_id.Text, 0)
            ' Both branches assign sTantoName, so the label always shows exactly what GetTantoMei
            ' returned.
            If sTantoName = String.Empty Then
                lblSeikyu_tanto_mei.Text = sTantoName
            Else
                lblSeikyu_tanto_mei.Text = sTantoName
            End If

        End If

    End Sub

    Private Sub txtHosho_gys_id_TextChanged(sender As Object, e As EventArgs) Handles txtHosho_gys_id.TextChanged
        '保証業者
        If intMode = 1 And Not String.IsNullOrWhiteSpace(txtHosho_gys_id.Text) And _blnFirst = False Then

            Dim KeyID() As String = {"HOSHO_GYS_ID", txtHosho_gys_id.Text}
            Dim strGyosha As String = GetTableData("M_HOSHO_GYS", "HOSHO_GYS_MEI", 1, KeyID)

            ' When no guarantor name comes back, the label keeps whatever it showed before.
            If Not String.IsNullOrWhiteSpace(strGyosha) Then
                lblHosho_gys_mei.Text = strGyosha
            End If

        End If

    End Sub

    Private Sub txtKeiyaku_kikan_from_Validated(sender As Object, e As EventArgs) Handles txtKeiyaku_kikan_from.Validated

        If intMode = 1 Then
            If Not String.IsNullOrWhiteSpace(txtKeiyaku_kikan_from.Text) Then
                ' The end date is two years after the start, minus one day. For example, a start
                ' on the 1st of April gives an end on the 31st of March two years later.
                txtKeiyaku_kikan_to.Value = System.DateTime.Parse(txtKeiyaku_kikan_from.Value).AddYears(2).AddDays(-1)
                If Not txtKeiyaku_kikan_to.Text.Equals("") Then
                    ' The renewal-notice date is two months before the end date, so an end on the
                    ' 31st of March gives a notice date on the 31st of January.
                    txtRenew_notice_yotei_date.Text = System.DateTime.Parse(txtKeiyaku_kikan_to.Text).AddMonths(-2)
                Else
                    txtRenew_notice_yotei_date.Text = txtKeiyaku_kikan_to.Text
                End If

                ' When the company setting Autohiwaricalc is 1, btnHiwari_Click is run again with
                ' this handler's sender and e.
                If sCompanyInfo.Autohiwaricalc = 1 Then
                    btnHiwari_Click(sender, e)
                End If


            Else
                ' A blank start only clears Label3; the end and notice dates keep their values.
                Label3.Text = ""
            End If
        End If

    End Sub


    ''' <summary>
    ''' Closing the drop-down reuses the LostFocus logic, so a picked date takes effect without
    ''' leaving the control.
    ''' </summary>
    Private Sub txtKeiyaku_date_CloseUp(sender As Object, e As EventArgs) Handles txtKeiyaku_date.CloseUp
        txtKeiyaku_date_LostFocus(sender, e)
    End Sub

    Private Sub txtKeiyaku_date_LostFocus(sender As Object, e As EventArgs) Handles txtKeiyaku_date.LostFocus
        If intMode = 1 Then
            '契約日と空欄の場合
            If Not IsNothing(txtKeiyaku_date.Value) And IsNothing(txtKeiyaku_kikan_from.Value) Then
                '契約期間開始ワンクッション
                txtKeiyaku_kikan_from.Value = txtKeiyaku_date.Value
                ' Setting Value in code does not raise Validated, so the handler is called
                ' directly to derive the end and notice dates.
                txtKeiyaku_kikan_from_Validated(sender, e)

            End If
        End If

    End Sub

    Private Sub txtKeiyaku_date_Validated(sender As Object, e As EventArgs) Handles txtKeiyaku_date.Validated
        If intMode = 1 Then
            '契約日とクリアの場合
            If IsNothing(txtKeiyaku_date.Value) Then

                ' 契約開始,契約終了,次回契約更新予定日をクリアする
                txtKeiyaku_kikan_from.Text = ""
                txtKeiyaku_kikan_to.Text = ""
                txtRenew_notice_yotei_date.Text = ""
                txtKeiyaku_kikan_from_Validated(sender, e)

            End If
        End If

    End Sub


    ''' <summary>
    ''' DBNull, Nothing and blank text all become 0 before Int32.Parse runs; any other non-numeric
    ''' text makes Parse throw.
    ''' </summary>
    Public Function FncConvZeno(ByVal pVal As Object) As Integer
        'ヌル系は０
        If pVal Is DBNull.Value Then pVal = 0
        If IsNothing(pVal) Then pVal = 0
        If String.IsNullOrWhiteSpace(pVal) Then pVal = 0
        Return Int32.Parse(pVal)
    End Function

    Private Sub dgvGyosha_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles dgvGyosha.RowsAdded
        ' Columns 3 and 4 of the grid's last row are made read-only each time rows are added.
        dgvGyosha.Rows(dgvGyosha.Rows.Count - 1).Cells(3).ReadOnly = True
        dgvGyosha.Rows(dgvGyosha.Rows.Count - 1).Cells(4).ReadOnly = True
    End Sub

    Private Sub dgvMaitsuki_koujo_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles dgvMaitsuki_koujo.RowsAdded
        ' Same rule as dgvGyosha: columns 3 and 4 of the last row are locked.
        dgvMaitsuki_koujo.Rows(dgvMaitsuki_koujo.Rows.Count - 1).Cells(3).ReadOnly = True
        dgvMaitsuki_koujo.Rows(dgvMaitsuki_koujo.Rows.Count - 1).Cells(4).ReadOnly = True
    End Sub

    Private Sub dgvKeiyaku_koujo_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles dgvKeiyaku_koujo.RowsAdded
        dgvKeiyaku_koujo.Rows(dgvKeiyaku_koujo.Rows.Count - 1).Cells(3).ReadOnly = True
        dgvKeiyaku_koujo.Rows(dgvKeiyaku_koujo.Rows.Count - 1).Cells(4).ReadOnly = True
    End Sub

    Private Sub dgvKoshin_koujo_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles dgvKoshin_koujo.RowsAdded
        dgvKoshin_koujo.Rows(dgvKoshin_koujo.Rows.Count - 1).Cells(3).ReadOnly = True
        dgvKoshin_koujo.Rows(dgvKoshin_koujo.Rows.Count - 1).Cells(4).ReadOnly = True
    End Sub

    Private Sub tabMain_Deselecting(sender As Object, e As CancelEventArgs) Handles tabMain.Deselecting
        ' Cancelling the deselect keeps the user on the current tab until _isValidationFailed is
        ' cleared.
        If _isValidationFailed Then
            e.Cancel = True
        End If
    End Sub

    Private Sub tabNyukin1_Deselecting(sender As Object, e As CancelEventArgs) Handles tabNyukin1.Deselecting
        If _isValidationFailed Then
            e.Cancel = True
        End If
    End Sub

    Private Sub tabSokin1_Deselecting(sender As Object, e As CancelEventArgs) Handles tabSokin1.Deselecting
        If _isValidationFailed Then
            e.Cancel = True
        End If
    End Sub

End Class
