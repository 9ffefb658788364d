' Validates the postal code, drives the bank list grid's editing behaviour and runs the save
' button for this form. Leaving the postal code field looks up an address and updates failure
' flags that it shares with the phone and fax checks. The grid's cell events record the current
' column and row in colNo and rowNo, and the key-press handler reads these to limit column 0 to
' numeric input. Saving asks for confirmation, runs SaveDataCheck, then calls UpdateSQL between a
' start operation log and an end operation log, and shows a message chosen from UpdateSQL's result
' code.
Imports System.Reflection
Imports log4net

Partial Public Class frmKanrizyoho
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When True, clicking the search column in the bank grid does not open frmFinancial.
    ''' </summary>
    Public Property ShowKarizyoho As Boolean
        Get
            Return _ShowKanrizyoho
        End Get
        Set(ByVal Value As Boolean)
            _ShowKanrizyoho = Value
        End Set
    End Property

#Region "コード入力規則"
    '   郵便番号にフォーカスが外れた時、住所を検索、反映する
    Private Sub TxtPOST_CD_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPOST_CD.Validating

        ' Underscores and hyphens are removed first, so a mask showing only placeholders such as
        ' "___-____" counts as empty. The overall failure flag then reflects only the phone and
        ' fax flags.
        If String.IsNullOrWhiteSpace(txtPOST_CD.Text.Replace("_", "").Replace("-", "")) Then
            txtADDR1.Text = ""
            txtADDR2.Text = ""
            _isPostCdFailed = False
            _isValidationFailed = _isTelFailed OrElse _isFaxFailed
        Else
            Dim commonControl As CommonControl = New CommonControl()
            Dim CommonMsg As CommonMsg = New CommonMsg()
            Dim result As String = commonControl.GetAddress(txtPOST_CD.Text)
            ' An empty lookup result means no match. The event is not cancelled, so focus is
            ' returned to the field by hand and both failure flags are set.
            If result = String.Empty Then
                txtADDR1.Text = ""
                txtADDR2.Text = ""
                CommonMsg.DispMsg("E0100", _strDefaultFormText, txtPOST_CD.Text, "郵便番号マスタ", "", "", "")
                txtPOST_CD.SelectAll()
                txtPOST_CD.Focus()
                _isPostCdFailed = True
                _isValidationFailed = True
                Exit Sub
            End If
            Dim array() As String = result.Split(","c)
            txtADDR1.Text = IIf(String.IsNullOrWhiteSpace(array(0)), "", array(0))
            txtADDR2.Text = IIf(String.IsNullOrWhiteSpace(array(1)), "", array(1))
            _isPostCdFailed = False
            _isValidationFailed = _isTelFailed OrElse _isFaxFailed
        End If
    End Sub
#End Region
#Region "管理者情報画面"
    Private Sub DgvBankList_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvBankList.CellContentClick
        If CType(sender, DataGridView).Columns(e.ColumnIndex).Name = colBank_Search.Name Then
            ' When the current row is the grid's last row, a row is appended first so another row
            ' stays below the one being filled.
            If (dgvBankList.Rows.Count - 1) = dgvBankList.CurrentRow.Index Then
                dgvBankList.Rows.Add()
            End If
            If Not ShowKarizyoho Then
                '委託金融機関、振込先金融機関
                Dim frmFinancial = New frmFinancial(Me, e.RowIndex, -1, "") With {
                    .Owner = Me
                }
                frmFinancial.Show()
                frmFinancial.Activate()
                Enabled = False
            End If
        End If
    End Sub

    Private Sub dgvBankList_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvBankList.CellEndEdit
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        Select Case colNo
            '数値のみ
            Case 0
                ' Leaving column 0 detaches the numeric key filter, so it does not stay on the
                ' editing control, which may be reused for other columns.
                RemoveHandler TextEditCtrl_dgvBankList.KeyPress, New KeyPressEventHandler(AddressOf TextEditCtrl_dgvBankList_KeyPress)
        End Select
    End Sub

    Private Sub TextEditCtrl_dgvBankList_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' colNo comes from CellEnter or CellEndEdit. Only column 0 is filtered, through
        ' NumericText_KeyPress.
        Select Case colNo
            Case 0
                NumericText_KeyPress(sender, e)
        End Select
    End Sub
    Private Sub dgvBankList_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvBankList.CellEnter
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        ' Column 5 takes hiragana input, column 6 half-width katakana, and every other column has
        ' the IME disabled.
        Select Case e.ColumnIndex
            Case 5
                dgvBankList.ImeMode = ImeMode.Hiragana
                '文字列
            Case 6
                dgvBankList.ImeMode = ImeMode.KatakanaHalf
            Case Else
                dgvBankList.ImeMode = ImeMode.Disable
        End Select
    End Sub

    Private Sub dgvBankList_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvBankList.EditingControlShowing
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            TextEditCtrl_dgvBankList = CType(e.Control, DataGridViewTextBoxEditingControl)

            ' The handler is removed before it is added, so a reused editing control never holds
            ' it twice. Holding it twice would run the numeric filter twice per key.
            RemoveHandler TextEditCtrl_dgvBankList.KeyPress, New KeyPressEventHandler(AddressOf TextEditCtrl_dgvBankList_KeyPress)
            AddHandler TextEditCtrl_dgvBankList.KeyPress, New KeyPressEventHandler(AddressOf TextEditCtrl_dgvBankList_KeyPress)
        End If
    End Sub

    Private Sub dgvBankList_UserDeletingRow() Handles dgvBankList.UserDeletingRow
        ' Deleting a row marks the form dirty and marks the bank data for update.
        _flgDirty = True
        _blnUpdBank = True
    End Sub

    Private Sub BtnExc_Click(sender As Object, e As EventArgs) Handles btnExc.Click
        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim commbmsg As CommonMsg = New CommonMsg()

        'ログオブジェクトの作成
        CreateCustomLog(_log4netLogName)

        Try
            ' Selection is cleared in all six deposit grids before the confirmation appears.
            Me.dgvSeikyuNyukinList_Maitsuki.ClearSelection()
            Me.dgvSeikyuNyukinList_Keiyaku.ClearSelection()
            Me.dgvSeikyuNyukinList_Koshin.ClearSelection()

            Me.dgvKojoNyukinList_Maitsuki.ClearSelection()
            Me.dgvKojoNyukinList_Keiyaku.ClearSelection()
            Me.dgvKojoNyukinList_Koshin.ClearSelection()

            Dim intAnswer As Integer = commbmsg.DispMsg("Q0003", _strDefaultFormText, "", "", "", "", "")

            ' Answering No to Q0003 stops before any check, log or write.
            If intAnswer = DialogResult.No Then
                Exit Sub
            End If


            '入力値チェック（業務ルール）
            If Not SaveDataCheck() Then
                Exit Sub
            End If

            '操作ログ関数
            Dim blnResult As Boolean = FuncOperationLog(CreateOperationLog(0, Text, btnExc.Text & "処理開始"))
            If Not blnResult Then
                commbmsg.DispMsg("E0001", Text, "操作ログ", "", "", "", "")
                Exit Sub
            End If
            ' A result of 0 shows I0002 and 1 shows W0100, and both then run SetUpd. A result of 9
            ' shows E0028 and writes a type 2 abnormal-end log. Any other value shows no message.
            ' setCompanyStruct runs whatever the result.
            Dim intResultCount As Integer = UpdateSQL()
            Call setCompanyStruct()

            Select Case intResultCount
                Case 0
                    commbmsg.DispMsg("I0002", Text, Text, "", "", "", "")

                    SetUpd()
                Case 1
                    commbmsg.DispMsg("W0100", _strDefaultFormText, _strDefaultFormText, "", "", "", "")

                    SetUpd()
                Case 9
                    commbmsg.DispMsg("E0028", _strDefaultFormText, _strDefaultFormText, "", "", "", "")
                    blnResult = FuncOperationLog(CreateOperationLog(2, Text, "異常終了：" & btnExc.Text & "処理"))
                    If Not blnResult Then
                        commbmsg.DispMsg("E0001", _strDefaultFormText, "操作ログ", "", "", "", "")
                        Exit Sub
                    End If
            End Select

            ' The end log is written for every result, unless the abnormal-end log for result 9
            ' failed.
            blnResult = FuncOperationLog(CreateOperationLog(0, Text, btnExc.Text & "処理終了"))
            If Not blnResult Then
                commbmsg.DispMsg("E0001", _strDefaultFormText, "操作ログ", "", "", "", "")
            End If

        Catch ex As Exception
            ' Any exception is shown to the user and its stack trace is logged.
            MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace)
        End Try
    End Sub
#End Region

End Class
