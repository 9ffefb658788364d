' Inserts the deduction rows from three grids into M_SKRULE_KOUJO_INIT, and handles the buttons,
' radio buttons and grid row deletions on this management form. InsKojoNyukin builds one
' parameterized INSERT and runs it once for each filled row of the grid chosen by j, through the
' caller's SqlCommand, stopping at the first failure. The edit and transfer buttons first check
' that exactly one grid row is selected. They then store the chosen key in a field, open a child
' entry form owned by this form, and disable this form. Row-deletion handlers only raise the
' shared dirty flag and a per-grid update flag. Option Strict Off is required here, because calls
' such as Int32.Parse on an Object cell value depend on implicit conversion.
Option Strict Off
Option Explicit On

Partial Public Class frmKanrizyoho
    Inherits System.Windows.Forms.Form

#Region "メンバー変数"

#End Region

#Region "InsKojoNyukin - 000000MovFromRefOKOJO_NYUKIN:控除入金情報挿入処理"
    ''' <summary>
    ''' 000000MovFromRefOKOJO_NYUKIN:控除入金情報を挿入する
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="createDate">更新対象の作成日付</param>
    ''' <param name="strTimeout">コマンドタイムアウト秒</param>
    Private Function InsKojoNyukin(ByVal command As SqlClient.SqlCommand, ByVal createDate As Date, ByVal strTimeout As String, ByVal j As Integer) As Boolean

        ' The logger is named after the current method, so every entry written by this function is
        ' grouped under InsKojoNyukin.
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Dim objCommonMsg As New CommonMsg
        Dim objCom As New Common

        Try
            ' The SQL text is built once and reused for every row. Only the parameter values in dt
            ' change between executions.
            Dim buffer As New Text.StringBuilder
            With buffer
                .Append("INSERT INTO M_SKRULE_KOUJO_INIT ")
                .Append("(SETTEI_KBN")
                .Append(",KOUJO_ITEM")
                .Append(",KOUJO_GAKU")
                .Append(",TAX_KBN")
                .Append(",TAX_RATE")
                .Append(",TAX_GAKU")
                .Append(",DFG")
                .Append(",CREATEID")
                .Append(",CREATEDATE")
                .Append(",UPDATEID")
                .Append(",UPDATETIME")
                .Append(" ) VALUES ")
                .Append("(@SETTEI_KBN")
                .Append(",@KOUJO_ITEM")
                .Append(",@KOUJO_GAKU")
                .Append(",@TAX_KBN")
                .Append(",@TAX_RATE")
                .Append(",@TAX_GAKU")
                .Append(",@DFG")
                .Append(",@CREATEID")
                .Append(",@CREATEDATE")
                .Append(",@UPDATEID")
                .Append(",@UPDATETIME")
                .Append(" ) ")
            End With

            ' パラメータ設定
            Dim dt As DataTable = CreateParamDataTable()

            ' j picks the source grid and is also written as SETTEI_KBN: 1 is monthly, 2 is at
            ' contract, 3 is at renewal. Any other value matches no case, so nothing is inserted
            ' and the method still logs and returns True.
            Select Case j
                ' 毎月
                Case 1
                    ' Rows whose deduction item cell is blank after FncConvEmpty are skipped and
                    ' produce no INSERT. For example, a grid with three rows where only rows 0 and
                    ' 2 have an item runs the command twice.
                    For i As Integer = 0 To dgvKojoNyukinList_Maitsuki.Rows.Count - 1
                        If Not String.IsNullOrWhiteSpace(objCom.FncConvEmpty(dgvKojoNyukinList_Maitsuki.Rows(i).Cells("colKOUJO_ITEM_Maitsuki").Value)) Then
                            ' Parameters accumulate in dt for the current row only. The dt.Clear
                            ' at the end of each iteration empties it so that a row never inherits
                            ' the previous row's values.
                            AddParamDataTable(dt, "@SETTEI_KBN", SqlDbType.SmallInt, j)   'CP0000
                            AddParamDataTable(dt, "@KOUJO_ITEM", SqlDbType.SmallInt, dgvKojoNyukinList_Maitsuki.Rows(i).Cells("colKOUJO_ITEM_Maitsuki").Value)
                            AddParamDataTable(dt, "@KOUJO_GAKU", SqlDbType.Decimal, dgvKojoNyukinList_Maitsuki.Rows(i).Cells("colKOUJO_GAKU_Maitsuki").Value)
                            AddParamDataTable(dt, "@TAX_KBN", SqlDbType.SmallInt, dgvKojoNyukinList_Maitsuki.Rows(i).Cells("colTAX_KBN_Maitsuki").Value)
                            ' Tax division 2 is the only case that reads a tax rate from the grid;
                            ' every other division sends an empty rate. A blank or non-numeric tax
                            ' division cell makes Int32.Parse throw, which lands in the Catch,
                            ' shows E0028 and returns False.
                            Select Case Int32.Parse(dgvKojoNyukinList_Maitsuki.Rows(i).Cells("colTAX_KBN_Maitsuki").Value)
                                Case 2
                                    ' IIf evaluates both branches before choosing. A
                                    ' whitespace-only rate is sent as an empty string instead of
                                    ' the cell value. A cell whose Value is Nothing throws at
                                    ' ToString and is handled by the Catch.
                                    AddParamDataTable(dt, "@TAX_RATE", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvKojoNyukinList_Maitsuki.Rows(i).Cells("colTAX_RATE_Maitsuki").Value.ToString()), "", dgvKojoNyukinList_Maitsuki.Rows(i).Cells("colTAX_RATE_Maitsuki").Value))
                                Case Else
                                    AddParamDataTable(dt, "@TAX_RATE", SqlDbType.Decimal, "")
                            End Select
                            ' The tax amount is sent for every tax division, unlike the rate. A
                            ' blank amount becomes an empty string by the same IIf rule.
                            AddParamDataTable(dt, "@TAX_GAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvKojoNyukinList_Maitsuki.Rows(i).Cells("colTAX_GAKU_Maitsuki").Value.ToString()), "", dgvKojoNyukinList_Maitsuki.Rows(i).Cells("colTAX_GAKU_Maitsuki").Value))
                            ' DFG is always 0 for new rows. The creating and updating user are
                            ' both the logged-in user, and both timestamps are the caller's
                            ' createDate, so every row from one call carries the same time.
                            AddParamDataTable(dt, "@DFG", SqlDbType.SmallInt, 0)
                            AddParamDataTable(dt, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                            AddParamDataTable(dt, "@CREATEDATE", SqlDbType.DateTime2, createDate)
                            AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                            AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)
                            ' The first failing row logs the command text with its parameters and
                            ' returns False at once. Rows already inserted through this command
                            ' are not undone by this method.
                            If ExecSqlCommand(command, buffer.ToString, dt, strTimeout) = False Then
                                logger.Info(mdlCommandTextWithParameters)
                                Return False
                            End If
                        End If
                        ' This runs for skipped rows as well, so dt is empty at the start of every
                        ' iteration.
                        dt.Clear()
                    Next
                    ' 契約時
                Case 2
                    ' The contract branch repeats the monthly logic against the _Keiyaku grid and
                    ' columns. Changes to one branch need to be mirrored in all three.
                    For i As Integer = 0 To dgvKojoNyukinList_Keiyaku.Rows.Count - 1
                        If Not String.IsNullOrWhiteSpace(objCom.FncConvEmpty(dgvKojoNyukinList_Keiyaku.Rows(i).Cells("colKOUJO_ITEM_Keiyaku").Value)) Then
                            AddParamDataTable(dt, "@SETTEI_KBN", SqlDbType.SmallInt, j)
                            AddParamDataTable(dt, "@KOUJO_ITEM", SqlDbType.SmallInt, dgvKojoNyukinList_Keiyaku.Rows(i).Cells("colKOUJO_ITEM_Keiyaku").Value)
                            AddParamDataTable(dt, "@KOUJO_GAKU", SqlDbType.Decimal, dgvKojoNyukinList_Keiyaku.Rows(i).Cells("colKOUJO_GAKU_Keiyaku").Value)
                            AddParamDataTable(dt, "@TAX_KBN", SqlDbType.SmallInt, dgvKojoNyukinList_Keiyaku.Rows(i).Cells("colTAX_KBN_Keiyaku").Value)
                            Select Case Int32.Parse(dgvKojoNyukinList_Keiyaku.Rows(i).Cells("colTAX_KBN_Keiyaku").Value)
                                Case 2
                                    AddParamDataTable(dt, "@TAX_RATE", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvKojoNyukinList_Keiyaku.Rows(i).Cells("colTAX_RATE_Keiyaku").Value.ToString()), "", dgvKojoNyukinList_Keiyaku.Rows(i).Cells("colTAX_RATE_Keiyaku").Value))
                                Case Else
                                    AddParamDataTable(dt, "@TAX_RATE", SqlDbType.Decimal, "")
                            End Select
                            AddParamDataTable(dt, "@TAX_GAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvKojoNyukinList_Keiyaku.Rows(i).Cells("colTAX_GAKU_Keiyaku").Value.ToString()), "", dgvKojoNyukinList_Keiyaku.Rows(i).Cells("colTAX_GAKU_Keiyaku").Value))
                            AddParamDataTable(dt, "@DFG", SqlDbType.SmallInt, 0)
                            AddParamDataTable(dt, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                            AddParamDataTable(dt, "@CREATEDATE", SqlDbType.DateTime2, createDate)
                            AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                            AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)
                            If ExecSqlCommand(command, buffer.ToString, dt, strTimeout) = False Then
                                logger.Info(mdlCommandTextWithParameters)
                                Return False
                            End If
                        End If
                        dt.Clear()
                    Next
                    ' 更新時
                Case 3
                    ' The renewal branch is the same again against the _Koshin grid and columns.
                    For i As Integer = 0 To dgvKojoNyukinList_Koshin.Rows.Count - 1
                        If Not String.IsNullOrWhiteSpace(objCom.FncConvEmpty(dgvKojoNyukinList_Koshin.Rows(i).Cells("colKOUJO_ITEM_Koshin").Value)) Then
                            AddParamDataTable(dt, "@SETTEI_KBN", SqlDbType.SmallInt, j)
                            AddParamDataTable(dt, "@KOUJO_ITEM", SqlDbType.SmallInt, dgvKojoNyukinList_Koshin.Rows(i).Cells("colKOUJO_ITEM_Koshin").Value)
                            AddParamDataTable(dt, "@KOUJO_GAKU", SqlDbType.Decimal, dgvKojoNyukinList_Koshin.Rows(i).Cells("colKOUJO_GAKU_Koshin").Value)
                            AddParamDataTable(dt, "@TAX_KBN", SqlDbType.SmallInt, dgvKojoNyukinList_Koshin.Rows(i).Cells("colTAX_KBN_Koshin").Value)
                            Select Case Int32.Parse(dgvKojoNyukinList_Koshin.Rows(i).Cells("colTAX_KBN_Koshin").Value)
                                Case 2
                                    AddParamDataTable(dt, "@TAX_RATE", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvKojoNyukinList_Koshin.Rows(i).Cells("colTAX_RATE_Koshin").Value.ToString()), "", dgvKojoNyukinList_Koshin.Rows(i).Cells("colTAX_RATE_Koshin").Value))
                                Case Else
                                    AddParamDataTable(dt, "@TAX_RATE", SqlDbType.Decimal, "")
                            End Select
                            AddParamDataTable(dt, "@TAX_GAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(dgvKojoNyukinList_Koshin.Rows(i).Cells("colTAX_GAKU_Koshin").Value.ToString()), "", dgvKojoNyukinList_Koshin.Rows(i).Cells("colTAX_GAKU_Koshin").Value))
                            AddParamDataTable(dt, "@DFG", SqlDbType.SmallInt, 0)
                            AddParamDataTable(dt, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                            AddParamDataTable(dt, "@CREATEDATE", SqlDbType.DateTime2, createDate)
                            AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                            AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)
                            If ExecSqlCommand(command, buffer.ToString, dt, strTimeout) = False Then
                                logger.Info(mdlCommandTextWithParameters)
                                Return False
                            End If
                        End If
                        dt.Clear()
                    Next
            End Select

            ' Reached only after every filled row of the chosen grid has executed successfully, or
            ' when no branch or no row applied.
            logger.Info(mdlCommandTextWithParameters)
            Return True
        Catch ex As Exception
            'エラーメッセージ：E0028 DBの登録に失敗しました。
            objCommonMsg.DispMsg("E0028", Me.Text, "送金ルール‐控除初期マスタの登録", "", "", "", "")
            logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function
#End Region

    ''' <summary>
    ''' [終了]ボタン選択
    ''' </summary>
    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        'FormClosingを回避するため閉じる
        Me.Close()
    End Sub

    Private Sub FrmKanrizyoho_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Close()
    End Sub

#Region "送金先情報更新"
    ''' <summary>
    ''' ChkSelectedDgvList must run first, because it sets _furikomisakiKBN, which is passed to the
    ''' child form below.
    ''' </summary>
    Private Sub BtnUpd_Click(sender As Object, e As EventArgs) Handles btnUpd.Click
        '一覧選択チェック
        If ChkSelectedDgvList() Then
            ' Column 5 of the current row is both the label text here and the value parsed into
            ' _furikomisakiKBN.
            Me.lblRow.Text = CStr(Me.dgvSokinsakiList.CurrentRow.Cells(5).Value)

            '送金ルール・通常振込先情報（編集）画面を表示
            Me._frmKanrizyohoFurikomiEnt = New frmKanrizyohoFurikomiEnt(Me, Me._furikomisakiKBN)
            ' The child is shown modelessly with this form as owner. This form is then disabled,
            ' and nothing in this handler enables it again.
            Me._frmKanrizyohoFurikomiEnt.Owner = Me
            Me._frmKanrizyohoFurikomiEnt.Show()

            '本フォームメニュー使用不可
            Me.Enabled = False
        End If
    End Sub

    Private Function ChkSelectedDgvList() As Boolean
        '選択チェック

        Dim objCom As New CommonMsg
        ' Exactly one selected row is required; zero or several show E0019 and return False. The
        ' value is read from CurrentRow, not from SelectedRows, so it assumes the current row is
        ' the selected one.
        If dgvSokinsakiList.SelectedRows.Count = 1 Then
            _furikomisakiKBN = CInt(dgvSokinsakiList.Rows(dgvSokinsakiList.CurrentRow.Index).Cells(5).Value)
        Else
            '選択エラー
            'エラーメッセージ：E0019　
            objCom.DispMsg("E0019", Me._strDefaultFormText, "", "", "", "", "")
            Return False
        End If

        Return True
    End Function


#End Region

#Region "振替情報(初期値）"
    ''' <summary>
    ''' Mode 1 is used by the insert button and passes -1 as the transfer-info id, because no
    ''' existing record is involved yet.
    ''' </summary>
    Private Sub BtnInsFurukae_Click(sender As Object, e As EventArgs) Handles btnInsFurukae.Click

        '送金ルール‐振替情報入力画面を表示
        Me._frmKanrizyohoFurikaeInfoEnt = New frmKanrizyohoFurikaeInfoEnt(Me, 1, Me._intCompanyId, -1)
        Me._frmKanrizyohoFurikaeInfoEnt.Owner = Me
        Me._frmKanrizyohoFurikaeInfoEnt.Show()

        '本フォームメニュー使用不可
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' Mode 2 is used by the update button and passes the id of the selected transfer-info row.
    ''' </summary>
    Private Sub BtnUpdFurikae_Click(sender As Object, e As EventArgs) Handles btnUpdFurikae.Click
        '選択チェック
        If ChkSelectedDgvFurikaeInfoList() Then

            Try
                ' Column 0 holds the transfer-info id. If it cannot be parsed, the exception
                ' message is shown, no child form opens, and this form stays enabled because the
                ' disabling line is never reached.
                Me._intFurikaeInfoId = Integer.Parse(dgvFurikaeInfoList.CurrentRow.Cells(0).Value)

                '送金ルール‐振替情報入力画面を表示
                Me._frmKanrizyohoFurikaeInfoEnt = New frmKanrizyohoFurikaeInfoEnt(Me, 2, Me._intCompanyId, Me._intFurikaeInfoId)
                Me._frmKanrizyohoFurikaeInfoEnt.Owner = Me
                Me._frmKanrizyohoFurikaeInfoEnt.Show()

                '本フォームメニュー使用不可
                Me.Enabled = False

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

        End If
    End Sub
    ''' <summary>
    ''' Mode 3 is used by the delete button. It follows the same steps as update and opens the same
    ''' entry form.
    ''' </summary>
    Private Sub BtnDelFurukae_Click(sender As Object, e As EventArgs) Handles btnDelFurikae.Click
        '選択チェック
        If ChkSelectedDgvFurikaeInfoList() Then
            Try
                Me._intFurikaeInfoId = Integer.Parse(dgvFurikaeInfoList.CurrentRow.Cells(0).Value)

                '送金ルール‐振替情報入力画面を表示
                Me._frmKanrizyohoFurikaeInfoEnt = New frmKanrizyohoFurikaeInfoEnt(Me, 3, Me._intCompanyId, Me._intFurikaeInfoId)
                Me._frmKanrizyohoFurikaeInfoEnt.Owner = Me
                Me._frmKanrizyohoFurikaeInfoEnt.Show()

                '本フォームメニュー使用不可
                Me.Enabled = False

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try

        End If
    End Sub

    ''' <summary>
    ''' Unlike ChkSelectedDgvList, this check only validates that exactly one row is selected and
    ''' sets no field.
    ''' </summary>
    Private Function ChkSelectedDgvFurikaeInfoList() As Boolean
        '選択チェック

        Dim objCom As New CommonMsg
        ' Zero or several selected rows both count as a selection error.
        If dgvFurikaeInfoList.SelectedRows.Count <> 1 Then
            '選択エラー
            'エラーメッセージ：E0019　
            objCom.DispMsg("E0019", Me._strDefaultFormText, "", "", "", "", "")
            Return False
        End If

        Return True
    End Function

#End Region

#Region "[金額/適用税率]選択時"
    ''' <summary>
    ''' Both radio buttons route to the same method. A switch raises CheckedChanged on the button
    ''' losing the check and on the one gaining it, so the method runs twice, with the same final
    ''' state.
    ''' </summary>
    Private Sub optTEIRITSU_CheckedChanged(sender As Object, e As EventArgs) Handles optTEIRITSU.CheckedChanged
        CALC_RULE_Changed()
    End Sub

    Private Sub optTEIGAKU_CheckedChanged(sender As Object, e As EventArgs) Handles optTEIGAKU.CheckedChanged
        CALC_RULE_Changed()
    End Sub

    ''' <summary>
    ''' With the rate option checked, the fixed-amount text is cleared and locked and the
    ''' tax-included checkbox is enabled. Otherwise the amount is editable and the checkbox is
    ''' forced unchecked and disabled, so the two inputs are never active together.
    ''' </summary>
    Private Sub CALC_RULE_Changed()

        With Me
            If .optTEIRITSU.Checked Then
                '定率の場合は定額にテキストは入れない
                .txtTEIGAKU.Text = Nothing
                .txtTEIGAKU.Enabled = False
                .chkTAX_INC_KBN.Enabled = True
            Else
                '定額の場合は定率にチェックはいれない
                .txtTEIGAKU.Enabled = True
                .chkTAX_INC_KBN.Checked = False
                .chkTAX_INC_KBN.Enabled = False

            End If
        End With

    End Sub

#End Region

#Region "送金ルール－税情報、請求入金情報、控除入金情報の行削除時"
    ''' <summary>
    ''' UserDeletingRow fires before the row is removed. The handler only raises flags and does not
    ''' cancel the deletion. _flgDirty marks the form as changed, and the second flag marks the tax
    ''' grid in particular.
    ''' </summary>
    Private Sub dgvTaxList_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles dgvTaxList.UserDeletingRow
        _flgDirty = True
        _blnUpdTax = True
    End Sub

    ''' <summary>
    ''' Same pattern for the monthly billing-receipt grid.
    ''' </summary>
    Private Sub dgvSeikyuNyukinList_Maitsuki_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles dgvSeikyuNyukinList_Maitsuki.UserDeletingRow
        _flgDirty = True
        _blnUpdSeikyuNyukin_Maitsuki = True
    End Sub

    ''' <summary>
    ''' Same pattern for the contract billing-receipt grid.
    ''' </summary>
    Private Sub dgvSeikyuNyukinList_Keiyaku_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles dgvSeikyuNyukinList_Keiyaku.UserDeletingRow
        _flgDirty = True
        _blnUpdSeikyuNyukin_Keiyaku = True
    End Sub

    ''' <summary>
    ''' Same pattern for the renewal billing-receipt grid.
    ''' </summary>
    Private Sub dgvSeikyuNyukinList_Koshin_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles dgvSeikyuNyukinList_Koshin.UserDeletingRow
        _flgDirty = True
        _blnUpdSeikyuNyukin_Koshin = True
    End Sub

    ''' <summary>
    ''' Same pattern for the monthly deduction grid that InsKojoNyukin reads when j is 1.
    ''' </summary>
    Private Sub dgvKojoNyukinList_Maitsuki_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles dgvKojoNyukinList_Maitsuki.UserDeletingRow
        _flgDirty = True
        _blnUpdKojoNyukin_Maitsuki = True
    End Sub

    ''' <summary>
    ''' Same pattern for the contract deduction grid that InsKojoNyukin reads when j is 2.
    ''' </summary>
    Private Sub dgvKojoNyukinList_Keiyaku_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles dgvKojoNyukinList_Keiyaku.UserDeletingRow
        _flgDirty = True
        _blnUpdKojoNyukin_Keiyaku = True
    End Sub

    ''' <summary>
    ''' Same pattern for the renewal deduction grid that InsKojoNyukin reads when j is 3.
    ''' </summary>
    Private Sub dgvKojoNyukinList_Koshin_UserDeletingRow(sender As Object, e As DataGridViewRowCancelEventArgs) Handles dgvKojoNyukinList_Koshin.UserDeletingRow
        _flgDirty = True
        _blnUpdKojoNyukin_Koshin = True
    End Sub
#End Region

End Class
