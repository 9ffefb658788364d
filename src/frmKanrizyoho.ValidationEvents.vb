' Handles editing, validation and display-sync events for the management-information form's grids,
' combo boxes, check boxes and text boxes. Three billing grids share the colNo and rowNo fields:
' CellEnter records the position and EditingControlShowing attaches a KeyPress filter that acts
' only on columns 1 and 2. Six payment grids run duplicate checks through chkNyukin, and the bank
' grid checks its account-name column. Every check writes the shared _isValidationFailed flag,
' which CellValidated handlers use to return to the billing tab and the Deselecting handlers use
' to block tab changes. Combo boxes and target check boxes keep their related labels and text
' boxes in step.
Imports System.Text.RegularExpressions
Imports log4net
Imports REMS.DB

Partial Public Class frmKanrizyoho
    Inherits System.Windows.Forms.Form

    '結合会社情報画面のフォームクラス変数

    'テキストボックスの初期値

    '再表示用の初期入力した会社ID

    '再表示用の初期入力した振替先ID

    'タブによる入力チェック制御

    '月次入金dgvCellValidating処理用

    Private Sub dgvSeikyuNyukinList_Keiyaku_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSeikyuNyukinList_Keiyaku.CellEndEdit

        ' colNo and rowNo are shared by the Keiyaku and Koshin grids and read later by the
        ' KeyPress filters. When an edit in column 1 or 2 ends, the handler is detached from the
        ' stored editing control, so no filter stays on it once the edit is finished.
        Me.colNo = e.ColumnIndex
        Me.rowNo = e.RowIndex
        Select Case Me.colNo

            Case 1, 2
                RemoveHandler TextEditCtrl_dgvSeikyuNyukinList_Keiyaku.KeyPress, AddressOf TextEditCtrl_dgvSeikyuNyukinList_Keiyaku_KeyPress
        End Select
    End Sub

    Private Sub dgvSeikyuNyukinList_Keiyaku_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSeikyuNyukinList_Keiyaku.CellEnter

        ' This runs before EditingControlShowing, so colNo already holds the new column when the
        ' KeyPress filter first runs. Clearing the other two billing grids leaves only this grid
        ' with a visible selection.
        Me.colNo = e.ColumnIndex
        Me.rowNo = e.RowIndex
        dgvSeikyuNyukinList_Maitsuki.ClearSelection()
        dgvSeikyuNyukinList_Koshin.ClearSelection()

        Select Case e.ColumnIndex

            Case 1, 2
                ' IME is disabled only for columns 1 and 2, so characters typed there reach
                ' KeyPress directly instead of through composition. The mode is not changed when
                ' another column is entered.
                dgvSeikyuNyukinList_Keiyaku.ImeMode = ImeMode.Disable
        End Select
    End Sub

    Private Sub dgvSeikyuNyukinList_Keiyaku_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvSeikyuNyukinList_Keiyaku.EditingControlShowing

        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then

            ' The control is kept in a field so that CellEndEdit can detach the handler from the
            ' same instance that received it.
            Me.TextEditCtrl_dgvSeikyuNyukinList_Keiyaku = CType(e.Control, DataGridViewTextBoxEditingControl)
            ' Any earlier copy of the handler is removed before it is added again.
            RemoveHandler TextEditCtrl_dgvSeikyuNyukinList_Keiyaku.KeyPress, AddressOf TextEditCtrl_dgvSeikyuNyukinList_Keiyaku_KeyPress
            AddHandler TextEditCtrl_dgvSeikyuNyukinList_Keiyaku.KeyPress, AddressOf TextEditCtrl_dgvSeikyuNyukinList_Keiyaku_KeyPress
        End If
    End Sub

    Private Sub TextEditCtrl_dgvSeikyuNyukinList_Keiyaku_KeyPress(sender As Object, e As KeyPressEventArgs)

        ' The handler stays attached whatever the column is, so this colNo test limits the
        ' filtering to columns 1 and 2. Keys typed in any other column pass through untouched.
        Select Case Me.colNo

            Case 1, 2
                Me.NumericHyphenDotText_KeyPress(sender, e)
        End Select
    End Sub

    ''' <summary>
    ''' Mirrors the Keiyaku CellEndEdit handler, but uses the Koshin grid's own editing-control
    ''' field and KeyPress handler.
    ''' </summary>
    Private Sub dgvSeikyuNyukinList_Koshin_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSeikyuNyukinList_Koshin.CellEndEdit

        Me.colNo = e.ColumnIndex
        Me.rowNo = e.RowIndex
        Select Case Me.colNo

            Case 1, 2
                RemoveHandler TextEditCtrl_dgvSeikyuNyukinList_Koshin.KeyPress, AddressOf TextEditCtrl_dgvSeikyuNyukinList_Koshin_KeyPress
        End Select
    End Sub

    ''' <summary>
    ''' Same steps as the Keiyaku CellEnter handler. The two grids cleared here are Maitsuki and
    ''' Keiyaku.
    ''' </summary>
    Private Sub dgvSeikyuNyukinList_Koshin_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSeikyuNyukinList_Koshin.CellEnter

        Me.colNo = e.ColumnIndex
        Me.rowNo = e.RowIndex
        dgvSeikyuNyukinList_Maitsuki.ClearSelection()
        dgvSeikyuNyukinList_Keiyaku.ClearSelection()

        Select Case e.ColumnIndex

            Case 1, 2
                dgvSeikyuNyukinList_Koshin.ImeMode = ImeMode.Disable
        End Select
    End Sub

    Private Sub dgvSeikyuNyukinList_Koshin_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles dgvSeikyuNyukinList_Koshin.EditingControlShowing

        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then

            ' Stored separately from the Keiyaku control, so each grid detaches the handler from
            ' its own editing control.
            Me.TextEditCtrl_dgvSeikyuNyukinList_Koshin = CType(e.Control, DataGridViewTextBoxEditingControl)
            RemoveHandler TextEditCtrl_dgvSeikyuNyukinList_Koshin.KeyPress, AddressOf TextEditCtrl_dgvSeikyuNyukinList_Koshin_KeyPress
            AddHandler TextEditCtrl_dgvSeikyuNyukinList_Koshin.KeyPress, AddressOf TextEditCtrl_dgvSeikyuNyukinList_Koshin_KeyPress
        End If
    End Sub

    Private Sub TextEditCtrl_dgvSeikyuNyukinList_Koshin_KeyPress(sender As Object, e As KeyPressEventArgs)

        Select Case Me.colNo

            Case 1, 2
                Me.NumericHyphenDotText_KeyPress(sender, e)
        End Select
    End Sub


    Private Sub dgvTaxList_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgvTaxList.DataError

        Dim cmsg As New CommonMsg

        ' DataGridViewDataErrorEventArgs derives from DataGridViewCellCancelEventArgs, so this
        ' cast exposes the column index. Only column 1 reports anything. Errors in other columns,
        ' or events without an exception, show no message.
        Select Case CType(e, DataGridViewCellCancelEventArgs).ColumnIndex

            Case 1 '運用開始日

                If e.Exception IsNot Nothing Then

                    ' 数値ではなく文字列が入力されています。
                    cmsg.DispMsg("E0002", Me.Text, "運用開始日", "", "", "", "")
                End If
        End Select
    End Sub

    Private Sub dgvBankList_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgvBankList.CellValidating

        ' Records the position in the same shared fields that the billing grids use. Only column 6
        ' is checked.
        Me.colNo = e.ColumnIndex
        Me.rowNo = e.RowIndex
        Dim cmsg As New CommonMsg

        Select Case e.ColumnIndex

            Case 6 '口座名義カナ

                ' 何か文字入力の場合
                If Not String.IsNullOrWhiteSpace(e.FormattedValue.ToString()) Then

                    ' Accepts half-width katakana ｱ to ﾝ with voicing marks, spaces, ASCII letters
                    ' and digits, and the characters / ( ) . , -. Any other character, including
                    ' full-width kana, fails. A blank or whitespace-only value skips the test.
                    If Regex.IsMatch(e.FormattedValue.ToString(), "^[ｱ-ﾝﾞﾟ a-zA-Z0-9/().,\-]+$") = False Then

                        ' {0}は全角カナで入力してください。
                        cmsg.DispMsg("E0151", Me.Text, "口座名義カナ", "", "", "", "")

                        ' フォーカスを移動
                        dgvBankList.Focus()

                        ' カーソルを戻す
                        e.Cancel = True

                        'タブによる入力チェック制御
                        Me._isValidationFailed = True

                        ' The early exit keeps the flag set to True. A blank value or a value that
                        ' matches falls through and clears the flag.
                        Exit Sub
                    End If

                End If

                'タブによる入力チェック制御
                Me._isValidationFailed = False
        End Select
    End Sub

    Private Sub tabMain_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tabMain.SelectedIndexChanged

        ' Each time the main tab moves to index 1, the inner tabSub2 goes back to its first page.
        If tabMain.SelectedIndex = 1 Then
            '月次入金タブ

            tabSub2.SelectedIndex = 0

        End If
    End Sub


    Private Sub cmbNyukintsuki_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbNYUKIN_MONTH_KBN.SelectedValueChanged

        Dim value As String

        ' Values 1 to 5 map to fixed labels; for example, SelectedValue 3 gives "10月". The value
        ' -1 clears the label. Any other value leaves the label as it was.
        value = cmbNYUKIN_MONTH_KBN.SelectedValue.ToString()

        '当月が入選択時
        If value = CStr(1) Then
            lblNyukintsuki.Text = "8月"

            '前月が入を選択時
        ElseIf value = CStr(2) Then
            lblNyukintsuki.Text = "9月"

            '当月+2が入を選択時
        ElseIf value = CStr(3) Then
            lblNyukintsuki.Text = "10月"

            '当月+3が入を選択時
        ElseIf value = CStr(4) Then
            lblNyukintsuki.Text = "11月"

            '当月+4が入を選択時
        ElseIf value = CStr(5) Then
            lblNyukintsuki.Text = "12月"

            '選択空白時
        ElseIf value = CStr(-1) Then
            lblNyukintsuki.Text = ""
        End If
    End Sub


    Private Sub cmbSokintsuki_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbSOKIN_MONTH_KBN.SelectedValueChanged

        Dim value As String

        ' Same mapping as the Nyukin combo, but each label is one month earlier: values 1 to 5
        ' give "7月" to "11月".
        value = cmbSOKIN_MONTH_KBN.SelectedValue.ToString()

        '当月が入選択時
        If value = CStr(1) Then
            lblSokintsuki.Text = "7月"

            '前月が入を選択時
        ElseIf value = CStr(2) Then
            lblSokintsuki.Text = "8月"

            '当月+2が入を選択時
        ElseIf value = CStr(3) Then
            lblSokintsuki.Text = "9月"

            '当月+3が入を選択時
        ElseIf value = CStr(4) Then
            lblSokintsuki.Text = "10月"

            '当月+4が入を選択時
        ElseIf value = CStr(5) Then
            lblSokintsuki.Text = "11月"

            '選択空白時
        ElseIf value = CStr(-1) Then
            lblSokintsuki.Text = ""
        End If
    End Sub

    Private Sub cmbNyukinhi_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbNYUKIN_DATE_KBN.SelectedValueChanged

        ' Copies the combo's displayed Text, not its SelectedValue, into the label.
        lblNyukinhi.Text = cmbNYUKIN_DATE_KBN.Text

    End Sub


    Private Sub cmbSokinhi_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbSOKIN_DATE.SelectedValueChanged

        lblSokinhi.Text = cmbSOKIN_DATE.Text

    End Sub

    Private Sub chkEmpty_Count_CheckedChanged(sender As Object, e As EventArgs) Handles chkEMPTY_COUNT.CheckedChanged
        ' Each target check box drives both its lower and upper text box. The alert check box is
        ' set twice, with the same result both times.
        chkMokuhyo(chkEMPTY_COUNT, txtEMPTY_COUNT_L, chkEMPTY_COUNT_ALERT)
        chkMokuhyo(chkEMPTY_COUNT, txtEMPTY_COUNT_H, chkEMPTY_COUNT_ALERT)
    End Sub

    Private Sub chkCancel_Rate_CheckedChanged(sender As Object, e As EventArgs) Handles chkCANCEL_RATE.CheckedChanged
        chkMokuhyo(chkCANCEL_RATE, txtCANCEL_RATE_L, chkCANCEL_RATE_ALERT)
        chkMokuhyo(chkCANCEL_RATE, txtCANCEL_RATE_H, chkCANCEL_RATE_ALERT)
    End Sub

    Private Sub chkEmpty_Kikan_CheckedChanged(sender As Object, e As EventArgs) Handles chkEMPTY_KIKAN.CheckedChanged
        chkMokuhyo(chkEMPTY_KIKAN, txtEMPTY_KIKAN_L, chkEMPTY_KIKAN_ALERT)
        chkMokuhyo(chkEMPTY_KIKAN, txtEMPTY_KIKAN_H, chkEMPTY_KIKAN_ALERT)
    End Sub

    Private Sub chkYachin_Mikaishu_CheckedChanged(sender As Object, e As EventArgs) Handles chkYACHIN_MIKAISHU.CheckedChanged
        chkMokuhyo(chkYACHIN_MIKAISHU, txtYACHIN_MIKAISHU_L, chkYACHIN_MIKAISHU_ALERT)
        chkMokuhyo(chkYACHIN_MIKAISHU, txtYACHIN_MIKAISHU_H, chkYACHIN_MIKAISHU_ALERT)
    End Sub

    ''' <summary>
    ''' Checked enables the range text box and the alert box. Unchecked clears the text, then
    ''' disables it, and unticks the alert before disabling it, so a disabled alert is never left
    ''' ticked.
    ''' </summary>
    Private Sub chkMokuhyo(chk As CheckBox, txt As TextBox, chkAlert As CheckBox)

        '目標がチェック時
        If chk.Checked = True Then
            '範囲をテキスト活性化
            txt.Enabled = True
            '画面表示アラートチェックボックス活性化
            chkAlert.Enabled = True
        Else
            '初期化
            txt.Text = Nothing
            '範囲をテキスト非活性化
            txt.Enabled = False
            '画面表示アラートチェックボックス非活性化と、アラートチェックボックスをクリア
            chkAlert.Checked = False
            chkAlert.Enabled = False
        End If

    End Sub

    Private Sub txtYACHIN_MIKAISHU_L_Validated(sender As Object, e As EventArgs) Handles txtYACHIN_MIKAISHU_L.Validated

        '数値チェック
        If IsNumeric(Me.txtYACHIN_MIKAISHU_L.Text) Then

            If Not String.IsNullOrWhiteSpace(Me.txtYACHIN_MIKAISHU_L.Text) Then
                'カンマ編集
                Me.txtYACHIN_MIKAISHU_L.Text = Format(Decimal.Parse(Me.txtYACHIN_MIKAISHU_L.Text), "#,0")
            End If
        Else
            Me.txtYACHIN_MIKAISHU_L.Text = ""

        End If

    End Sub
    ''' <summary>
    ''' Same formatting rule as the lower-bound box, applied to the upper bound.
    ''' </summary>
    Private Sub txtYACHIN_MIKAISHU_H_Validated(sender As Object, e As EventArgs) Handles txtYACHIN_MIKAISHU_H.Validated

        '数値チェック
        If IsNumeric(Me.txtYACHIN_MIKAISHU_H.Text) Then

            If Not String.IsNullOrWhiteSpace(Me.txtYACHIN_MIKAISHU_H.Text) Then
                'カンマ編集
                Me.txtYACHIN_MIKAISHU_H.Text = Format(Decimal.Parse(Me.txtYACHIN_MIKAISHU_H.Text), "#,0")
            End If
        Else
            Me.txtYACHIN_MIKAISHU_H.Text = ""

        End If

    End Sub

    Private Sub txtCOMPANY_MEI_Leave(sender As Object, e As EventArgs) Handles txtCOMPANY_MEI.Leave

        'フリガナが未入力の場合
        If String.IsNullOrWhiteSpace(Me.txtCOMPANY_MEI_KANA.Text) Then
            ' Fills in the kana only when it is blank, so kana the user typed is never
            ' overwritten.
            Me.txtCOMPANY_MEI_KANA.Text = CommonFormat.CngKana(Me.txtCOMPANY_MEI.Text)
        End If
    End Sub

    '結合会社情報画面バリデーションイベント
    Public Sub ExcFurikaeInfoEnt_Validated(sender As Object, e As EventArgs)

        '更新ボタンへ処理移動
        GetFurikae_Info()
        '再表示用の初期入力した振替先ID
        Me._intFurikaeInfoId = -1

    End Sub

    Private Sub dgvFurikaeInfoList_DoubleClick(sender As Object, e As EventArgs) Handles dgvFurikaeInfoList.DoubleClick

        ' The logger is named after the current method.
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim cmsg As New CommonMsg

        Try

            ' If the selection check fails, the method exits before any ID is read or any form is
            ' opened.
            If Not ChkSelectedDgvFurikaeInfoList() Then

                Exit Sub
            End If


            '振替情報主キー格納
            Me._intFurikaeInfoId = Integer.Parse(Me.dgvFurikaeInfoList.CurrentRow.Cells(0).Value)

            ' The cell in column 0 of the current row is parsed as the record's key. If the cell
            ' is empty or not an integer, Integer.Parse throws and the catch block shows E0028.
            ' The child form receives this form, the value 2, and the company and record IDs.
            _frmKanrizyohoFurikaeInfoEnt = New frmKanrizyohoFurikaeInfoEnt(Me, 2, Me._intCompanyId, Me._intFurikaeInfoId) With {
                .Owner = Me
            }
            _frmKanrizyohoFurikaeInfoEnt.Show()

            ' This form is disabled after the modeless child is shown, and it stays disabled when
            ' this method returns.
            Me.Enabled = False

        Catch ex As Exception

            ' Any exception in the block, including a failed parse, leads here. It shows a message
            ' and logs only the stack trace.
            cmsg.DispMsg("E0028", Me.Text, "ダブルクリック", "", "", "", "")
            logger.[Error](ex.StackTrace)
        End Try

    End Sub

    '月次入金dgvCellValidating処理
    '一覧の重複チェックを行います
    Private Sub dgvSeikyuNyukinList_Maitsuki_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgvSeikyuNyukinList_Maitsuki.CellValidating

        ' The column is taken from CurrentCell, not from e. Only column 0 is checked. A failure
        ' cancels the move and sets the shared flag; a pass clears it.
        Dim dgvNyukinCurRow As DataGridViewRow = Me.dgvSeikyuNyukinList_Maitsuki.CurrentRow

        Select Case Me.dgvSeikyuNyukinList_Maitsuki.CurrentCell.ColumnIndex
            Case 0      '入金内容

                If Not chkNyukin(sender, e, Me.dgvSeikyuNyukinList_Maitsuki) Then

                    '入力エラー時に
                    Me.dgvSeikyuNyukinList_Maitsuki.Focus()

                    e.Cancel = True

                    'タブによる入力チェック制御
                    Me._isValidationFailed = True

                    Exit Sub
                End If

                'タブによる入力チェック制御
                Me._isValidationFailed = False
        End Select

    End Sub


    ''' <summary>
    ''' While the shared flag is set, the user is moved back to tabBukken and tabSeikyuNyukin, where
    ''' these payment grids are.
    ''' </summary>
    Private Sub dgvSeikyuNyukinList_Maitsuki_CellValidated(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSeikyuNyukinList_Maitsuki.CellValidated

        'タブによる入力チェック制御
        If Me._isValidationFailed Then

            Me.tabMain.SelectedTab = Me.tabBukken
            Me.tabSub.SelectedTab = Me.tabSeikyuNyukin
        End If

    End Sub

    '月次入金dgvCellValidating処理
    '一覧の重複チェックを行います
    Private Sub dgvSeikyuNyukinList_Keiyaku_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgvSeikyuNyukinList_Keiyaku.CellValidating

        ' Same duplicate check as the Maitsuki grid, applied to the Keiyaku grid.
        Dim dgvNyukinCurRow As DataGridViewRow = Me.dgvSeikyuNyukinList_Keiyaku.CurrentRow

        Select Case Me.dgvSeikyuNyukinList_Keiyaku.CurrentCell.ColumnIndex
            Case 0      '入金内容

                If Not chkNyukin(sender, e, Me.dgvSeikyuNyukinList_Keiyaku) Then

                    '入力エラー時に
                    Me.dgvSeikyuNyukinList_Keiyaku.Focus()

                    e.Cancel = True

                    'タブによる入力チェック制御
                    Me._isValidationFailed = True

                    Exit Sub
                End If

                'タブによる入力チェック制御
                Me._isValidationFailed = False
        End Select

    End Sub

    ''' <summary>
    ''' Same tab redirection as the Maitsuki CellValidated handler.
    ''' </summary>
    Private Sub dgvSeikyuNyukinList_Keiyaku_CellValidated(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSeikyuNyukinList_Keiyaku.CellValidated

        'タブによる入力チェック制御
        If Me._isValidationFailed Then

            Me.tabMain.SelectedTab = Me.tabBukken
            Me.tabSub.SelectedTab = Me.tabSeikyuNyukin
        End If

    End Sub

    '月次入金dgvCellValidating処理
    '一覧の重複チェックを行います
    Private Sub dgvSeikyuNyukinList_Koshin_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgvSeikyuNyukinList_Koshin.CellValidating

        ' Same duplicate check, applied to the Koshin billing grid.
        Dim dgvNyukinCurRow As DataGridViewRow = Me.dgvSeikyuNyukinList_Koshin.CurrentRow

        Select Case Me.dgvSeikyuNyukinList_Koshin.CurrentCell.ColumnIndex
            Case 0      '入金内容

                If Not chkNyukin(sender, e, Me.dgvSeikyuNyukinList_Koshin) Then

                    '入力エラー時に
                    Me.dgvSeikyuNyukinList_Koshin.Focus()

                    e.Cancel = True

                    'タブによる入力チェック制御
                    Me._isValidationFailed = True

                    Exit Sub
                End If

                'タブによる入力チェック制御
                Me._isValidationFailed = False
        End Select

    End Sub

    Private Sub dgvSeikyuNyukinList_Koshin_CellValidated(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSeikyuNyukinList_Koshin.CellValidated

        'タブによる入力チェック制御
        If Me._isValidationFailed Then

            Me.tabMain.SelectedTab = Me.tabBukken
            Me.tabSub.SelectedTab = Me.tabSeikyuNyukin
        End If

    End Sub

    '控除入金dgvCellValidating処理
    '一覧の重複チェックを行います
    Private Sub dgvKojoNyukinList_Maitsuki_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgvKojoNyukinList_Maitsuki.CellValidating

        ' Runs the duplicate check on the deduction grid. It writes the same shared flag as the
        ' billing grids, so a pass here clears a failure recorded by another grid.
        Dim dgvNyukinCurRow As DataGridViewRow = Me.dgvKojoNyukinList_Maitsuki.CurrentRow

        Select Case Me.dgvKojoNyukinList_Maitsuki.CurrentCell.ColumnIndex
            Case 0      '入金内容

                If Not chkNyukin(sender, e, Me.dgvKojoNyukinList_Maitsuki) Then

                    '入力エラー時に
                    Me.dgvKojoNyukinList_Maitsuki.Focus()

                    e.Cancel = True

                    'タブによる入力チェック制御
                    Me._isValidationFailed = True

                    Exit Sub
                End If

                'タブによる入力チェック制御
                Me._isValidationFailed = False
        End Select

    End Sub


    ''' <summary>
    ''' Sends the user to the same billing tab as the billing grids do.
    ''' </summary>
    Private Sub dgvKojoNyukinList_Maitsuki_CellValidated(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKojoNyukinList_Maitsuki.CellValidated

        'タブによる入力チェック制御
        If Me._isValidationFailed Then

            Me.tabMain.SelectedTab = Me.tabBukken
            Me.tabSub.SelectedTab = Me.tabSeikyuNyukin
        End If

    End Sub

    '控除入金dgvCellValidating処理
    '一覧の重複チェックを行います
    Private Sub dgvKojoNyukinList_Keiyaku_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgvKojoNyukinList_Keiyaku.CellValidating

        ' Same pattern as the other deduction grids, applied to the Keiyaku deduction list.
        Dim dgvNyukinCurRow As DataGridViewRow = Me.dgvKojoNyukinList_Keiyaku.CurrentRow

        Select Case Me.dgvKojoNyukinList_Keiyaku.CurrentCell.ColumnIndex
            Case 0      '入金内容

                If Not chkNyukin(sender, e, Me.dgvKojoNyukinList_Keiyaku) Then

                    '入力エラー時に
                    Me.dgvKojoNyukinList_Keiyaku.Focus()

                    e.Cancel = True

                    'タブによる入力チェック制御
                    Me._isValidationFailed = True

                    Exit Sub
                End If

                'タブによる入力チェック制御
                Me._isValidationFailed = False
        End Select

    End Sub


    Private Sub dgvKojoNyukinList_Keiyaku_CellValidated(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKojoNyukinList_Keiyaku.CellValidated

        'タブによる入力チェック制御
        If Me._isValidationFailed Then

            Me.tabMain.SelectedTab = Me.tabBukken
            Me.tabSub.SelectedTab = Me.tabSeikyuNyukin
        End If
    End Sub

    '控除入金dgvCellValidating処理
    '一覧の重複チェックを行います
    Private Sub dgvKojoNyukinList_Koshin_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles dgvKojoNyukinList_Koshin.CellValidating

        ' Same pattern as the other deduction grids, applied to the Koshin deduction list.
        Dim dgvNyukinCurRow As DataGridViewRow = Me.dgvKojoNyukinList_Koshin.CurrentRow

        Select Case Me.dgvKojoNyukinList_Koshin.CurrentCell.ColumnIndex
            Case 0      '入金内容

                If Not chkNyukin(sender, e, Me.dgvKojoNyukinList_Koshin) Then

                    '入力エラー時に
                    Me.dgvKojoNyukinList_Koshin.Focus()

                    e.Cancel = True

                    'タブによる入力チェック制御
                    Me._isValidationFailed = True

                    Exit Sub
                End If

                'タブによる入力チェック制御
                Me._isValidationFailed = False
        End Select

    End Sub


    Private Sub dgvKojoNyukinList_Koshin_CellValidated(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKojoNyukinList_Koshin.CellValidated

        'タブによる入力チェック制御
        If Me._isValidationFailed Then

            Me.tabMain.SelectedTab = Me.tabBukken
            Me.tabSub.SelectedTab = Me.tabSeikyuNyukin
        End If
    End Sub

    ''' <summary>
    ''' Returns False when the pending text in column 0 of the current row equals column 0 of
    ''' another row, and shows E0011 with that text. For example, if rows 0 and 1 hold two different
    ''' items and row 1 is edited to match row 0, the loop finds row 0 and returns False.
    ''' </summary>
    Private Function chkNyukin(sender As Object, e As DataGridViewCellValidatingEventArgs, tardgv As DataGridView) As Boolean

        Try
            Dim cmsg As New CommonMsg

            Dim dgvNyukinCurRow As DataGridViewRow = tardgv.CurrentRow
            Dim dgvNyukinCurCell As DataGridViewCell = tardgv.CurrentCell

            Select Case dgvNyukinCurCell.ColumnIndex
                Case 0      '入金内容

                    ' An empty value skips the duplicate search, so several rows may be left
                    ' blank.
                    If Not dgvNyukinCurCell.EditedFormattedValue.Equals("") Then

                        ' The loop stops at Rows.Count - 2, so the last row of the grid is never
                        ' compared. The current row is skipped, so a row never matches itself.
                        For i As Integer = 0 To tardgv.Rows.Count - 2

                            If Not (i = dgvNyukinCurRow.Index) Then
                                ' Both sides are EditedFormattedValue, which compares pending
                                ' edits in other rows as well as saved values. Because both are
                                ' Object, = performs a late-bound comparison.
                                If dgvNyukinCurCell.EditedFormattedValue = tardgv.Rows(i).Cells(0).EditedFormattedValue Then

                                    ' 選択された{0}は既に存在します。
                                    cmsg.DispMsg("E0011", Me._strDefaultFormText, dgvNyukinCurCell.EditedFormattedValue.ToString(), "", "", "", "")
                                    Return False
                                End If
                            End If
                        Next

                    End If
            End Select

            ' Any column other than 0, and any value without a duplicate, ends here as valid.
            Return True

        Catch oExcept As Exception

            ' After logging, the function ends without a Return, so Visual Basic returns False and
            ' the caller cancels validation.
            Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            logger.[Error](oExcept.Message + oExcept.StackTrace)
        End Try

    End Function

    '月次入金 控除用DataGridView編集処理
    Private Sub dgvKojoNyukinList_Maitsuki_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles dgvKojoNyukinList_Maitsuki.RowsAdded

        ' Cells 3 and 4 are locked on the row at the end of the grid by count, not on e.RowIndex.
        ' For example, with 5 rows, row index 4 is locked.
        dgvKojoNyukinList_Maitsuki.Rows(dgvKojoNyukinList_Maitsuki.Rows.Count - 1).Cells(3).ReadOnly = True
        dgvKojoNyukinList_Maitsuki.Rows(dgvKojoNyukinList_Maitsuki.Rows.Count - 1).Cells(4).ReadOnly = True

    End Sub

    Private Sub dgvKojoNyukinList_Keiyaku_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles dgvKojoNyukinList_Keiyaku.RowsAdded

        ' Same locking of cells 3 and 4 on the last row, for the Keiyaku deduction grid.
        dgvKojoNyukinList_Keiyaku.Rows(dgvKojoNyukinList_Keiyaku.Rows.Count - 1).Cells(3).ReadOnly = True
        dgvKojoNyukinList_Keiyaku.Rows(dgvKojoNyukinList_Keiyaku.Rows.Count - 1).Cells(4).ReadOnly = True

    End Sub

    Private Sub dgvKojoNyukinList_Koshin_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles dgvKojoNyukinList_Koshin.RowsAdded

        ' Same locking of cells 3 and 4 on the last row, for the Koshin deduction grid.
        dgvKojoNyukinList_Koshin.Rows(dgvKojoNyukinList_Koshin.Rows.Count - 1).Cells(3).ReadOnly = True
        dgvKojoNyukinList_Koshin.Rows(dgvKojoNyukinList_Koshin.Rows.Count - 1).Cells(4).ReadOnly = True

    End Sub

    Private Sub tabMain_Deselecting(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles tabMain.Deselecting

        'タブによる入力チェック制御
        If Me._isValidationFailed Then
            ' While any check has left the flag set, leaving the current main tab is cancelled, so
            ' the user stays with the invalid entry.
            e.Cancel = True
        End If
    End Sub

    Private Sub tabSub_Deselecting(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles tabSub.Deselecting

        'タブによる入力チェック制御
        If Me._isValidationFailed Then
            ' Same block as the main tab, applied to the inner tabSub control.
            e.Cancel = True
        End If

    End Sub

    Private Sub tabSub2_Deselecting(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles tabSub2.Deselecting

        'タブによる入力チェック制御
        If Me._isValidationFailed Then
            ' Same block, applied to tabSub2, the control that tabMain_SelectedIndexChanged resets
            ' to its first page.
            e.Cancel = True
        End If

    End Sub

End Class
