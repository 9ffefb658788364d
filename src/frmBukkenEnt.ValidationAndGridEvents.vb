' Backs the property entry form's input checks and grid actions. The two ID boxes look up a name
' through CommonControl and show it in a label. Each box records its own failure flag, and these
' feed the shared _isValidationFailed flag, which both tab controls' Deselecting handlers read to
' block tab changes. Double-clicking a room or parking row opens a child entry form and disables
' this form. The condition checkboxes enable or clear paired low/high boxes, and the room grid
' sorts its size column by numeric difference.
Partial Public Class frmBukkenEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One flag per ID box. Each Validating handler clears its own flag and then copies the other
    ''' box's flag into _isValidationFailed, so tabs stay locked while either box holds an unknown
    ''' ID. For example, if both fail and this box is then fixed, _isValidationFailed becomes
    ''' _isOwnerIdFailed, which is still True.
    ''' </summary>
    Private _isKashinushiIdFailed As Boolean
    Private _isOwnerIdFailed As Boolean


    ''' <summary>
    ''' 入力された家主IDをlabelにおとす
    ''' </summary>
    Private Sub TxtKASHINUSHI_ID_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtKASHINUSHI_ID.Validating

        ' A blank ID counts as valid: the name label is cleared, the form is marked dirty and this
        ' box's failure state is reset.
        If Not String.IsNullOrWhiteSpace(txtKASHINUSHI_ID.Text) Then

            'インスタンス生成
            Dim c As New CommonControl
            Dim m As New CommonMsg

            ' A blank name returned for the entered text is treated as "not in the master".
            Dim strKashinushiMei As String = c.GetOwnerMeiOfText(txtKASHINUSHI_ID.Text, 0)

            '存在チェック
            If String.IsNullOrWhiteSpace(strKashinushiMei) Then
                lblKASHINUSHI_MEI.Text = ""
                ' Shows message E0100 with the form title, the entered ID and the master name as
                ' its arguments.
                m.DispMsg("E0100", _strDefaultFormText, txtKASHINUSHI_ID.Text, "家主マスタ", "", "", "")
                txtKASHINUSHI_ID.SelectAll()
                txtKASHINUSHI_ID.Focus()
                ' Set instead of e.Cancel, so it stays True until this box validates or is
                ' emptied and no other ID box has failed.
                _isKashinushiIdFailed = True
                Me._isValidationFailed = True
                Return
            Else
                lblKASHINUSHI_MEI.Text = strKashinushiMei
                ' Only a successful lookup marks the form dirty on this path; the failure path
                ' returns before this.
                _flgDirty = True
            End If

            _isKashinushiIdFailed = False
            ' Re-derives the shared flag from the other box rather than setting False, so fixing
            ' this box cannot unlock tabs while the owner box still fails.
            Me._isValidationFailed = _isOwnerIdFailed

        Else
            '入力ステータスの判定
            lblKASHINUSHI_MEI.Text = ""
            _flgDirty = True
            _isKashinushiIdFailed = False
            Me._isValidationFailed = _isOwnerIdFailed

        End If


    End Sub

    ''' <summary>
    ''' 入力された家主IDをlabelにおとす
    ''' </summary>
    Private Sub TxtOWNER_ID_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtOWNER_ID.Validating


        If Not String.IsNullOrWhiteSpace(txtOWNER_ID.Text) Then

            'インスタンス生成
            Dim c As New CommonControl
            Dim m As New CommonMsg

            Dim strOwnerMei As String = c.GetOwnerMeiOfText(txtOWNER_ID.Text, 0)

            '存在チェック
            If String.IsNullOrWhiteSpace(strOwnerMei) Then
                lblOWNER_MEI.Text = ""
                m.DispMsg("E0100", _strDefaultFormText, txtOWNER_ID.Text, "家主マスタ", "", "", "")
                txtOWNER_ID.SelectAll()
                txtOWNER_ID.Focus()
                ' Mirrors the kashinushi handler: e.Cancel is left untouched, and tab changes are
                ' blocked through the flag instead.
                _isOwnerIdFailed = True
                Me._isValidationFailed = True
                Return
            Else
                lblOWNER_MEI.Text = strOwnerMei
                _flgDirty = True
            End If

            _isOwnerIdFailed = False
            ' Takes the other box's flag, keeping the shared state consistent whichever box
            ' validates last.
            Me._isValidationFailed = _isKashinushiIdFailed

        Else
            '入力ステータスの判定
            lblOWNER_MEI.Text = ""
            _flgDirty = True
            _isOwnerIdFailed = False
            Me._isValidationFailed = _isKashinushiIdFailed

        End If


    End Sub


    ''' <summary>
    ''' 内部イベント：フォーカスを失ったとき。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Public Sub ExcRoom_Validated(sender As Object, e As EventArgs)

        ' GetRoom runs first, and then the same sender and args go to _frmBL, so that handler
        ' always sees the state after GetRoom.
        Call GetRoom()

        _frmBL.ExcBukkenEnt_Validated(sender, e)

    End Sub

    ''' <summary>
    ''' 内部イベント：区画コメントにフォーカスを失ったとき。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Public Sub ExcParking_Validated(sender As Object, e As EventArgs)

        Call GetParking()

        _frmBL.ExcBukkenEnt_Validated(sender, e)

    End Sub

    ''' <summary>
    ''' 内部イベント：フォーカスを失ったとき。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Public Sub ExcShokinRole_Validated(sender As Object, e As EventArgs)

        ' Unlike the room and parking handlers, this one does not forward to _frmBL.
        Call GetShokinRole()


    End Sub

    ''' <summary>
    ''' 所有区分を参照し、送金条件タブをロックする
    ''' </summary>
    ''' <param name="intOwnClassCD"></param>
    Public Sub LockSokinTab(intOwnClassCD As Integer)

        ' Code 2 (labelled 区分所有) disables the buttons, hides the role grid and shows the lock
        ' panel; any other value restores all of them.
        If intOwnClassCD = 2 Then
            pnlButtonSokin.Enabled = False
            dgvSokinRoleList.Visible = False
            pnlSokinLock.Visible = True
            lblSokinLockText.Text = "※区分所有物件です。"
            lblSokinLockText.Visible = True
        Else
            pnlButtonSokin.Enabled = True
            dgvSokinRoleList.Visible = True
            pnlSokinLock.Visible = False
            lblSokinLockText.Visible = False
        End If

    End Sub


    Private Sub dgvRoomList_DoubleClick(sender As Object, e As EventArgs) Handles dgvRoomList.DoubleClick

        '行が選択されているか？
        If ChkSelectedDgvRoomList() = False Then
            Exit Sub
        End If

        ' Reads column index 5 of the current row, so reordering the grid's columns changes what
        ' lblRow receives.
        lblRow.Text = dgvRoomList.CurrentRow.Cells(5).Value

        '新しく住戸入力フォームを開く
        _frmRoomEnt = New frmRoomEnt(Me, 2, sBukkenList, _roomID)

        'オーナーを設定する（親フォームが最前面になるのを避ける）
        _frmRoomEnt.Owner = Me
        'フォームを表示する
        _frmRoomEnt.Show()
        _frmRoomEnt.Activate()

        ' This form stays disabled after the child form opens, until something else sets Enabled
        ' back.
        Me.Enabled = False

    End Sub

    Private Sub dgvParkingList_DoubleClick(sender As Object, e As EventArgs) Handles dgvParkingList.DoubleClick

        '行が選択されているか？
        If ChkSelectedDgvParkingList() = False Then
            Exit Sub
        End If

        ' The parking grid keeps the value shown in lblRow at column index 2, unlike the room
        ' grid's index 5.
        lblRow.Text = dgvParkingList.CurrentRow.Cells(2).Value

        'ダブルクリックされた行から、取得情報をフォームに送る
        '新しく住戸入力フォームを開く
        _frmParkEnt = New frmRoomEnt_Park(Me, 2, sBukkenList, _roomID)

        'オーナーを設定する（親フォームが最前面になるのを避ける）
        _frmParkEnt.Owner = Me
        'フォームを表示する
        _frmParkEnt.Show()
        _frmParkEnt.Activate()

        ' As with the room grid, this form is locked while the parking child form is open.
        Me.Enabled = False

    End Sub


#Region "条件設定"

    ''' <summary>
    ''' Unchecking clears the box and disables it, so a limit that is no longer visible cannot
    ''' remain in the data.
    ''' </summary>
    Private Sub chkMokuhyo(chk As CheckBox, txt As TextBox)
        If chk.Checked Then
            txt.Enabled = True
        Else
            txt.Text = vbNullString
            txt.Enabled = False
        End If
    End Sub

    Private Sub chkEmpty_Count_CheckedChanged(sender As Object, e As EventArgs) Handles chkEMPTY_COUNT.CheckedChanged
        ' Each condition handler applies one checkbox to both its low (_L) and high (_H) boxes.
        Call chkMokuhyo(chkEMPTY_COUNT, txtEMPTY_COUNT_L)
        Call chkMokuhyo(chkEMPTY_COUNT, txtEMPTY_COUNT_H)
    End Sub

    Private Sub chkCancel_Rate_CheckedChanged(sender As Object, e As EventArgs) Handles chkCANCEL_RATE.CheckedChanged
        Call chkMokuhyo(chkCANCEL_RATE, txtCANCEL_RATE_L)
        Call chkMokuhyo(chkCANCEL_RATE, txtCANCEL_RATE_H)
    End Sub

    Private Sub chkEmpty_Kikan_CheckedChanged(sender As Object, e As EventArgs) Handles chkEMPTY_KIKAN.CheckedChanged
        Call chkMokuhyo(chkEMPTY_KIKAN, txtEMPTY_KIKAN_L)
        Call chkMokuhyo(chkEMPTY_KIKAN, txtEMPTY_KIKAN_H)
    End Sub


    Private Sub chkYachin_Mikaishu_CheckedChanged(sender As Object, e As EventArgs) Handles chkYACHIN_MIKAISHU.CheckedChanged
        Call chkMokuhyo(chkYACHIN_MIKAISHU, txtYACHIN_MIKAISHU_L)
        Call chkMokuhyo(chkYACHIN_MIKAISHU, txtYACHIN_MIKAISHU_H)
    End Sub

#End Region

    Private Sub txtBUKKEN_MEI_Leave(sender As Object, e As EventArgs) Handles txtBUKKEN_MEI.Leave

        ' Kana is generated only when the kana box is blank, so a kana value typed by hand is not
        ' overwritten on later leaves.
        If String.IsNullOrWhiteSpace(txtBUKKEN_MEI_KANA.Text) Then
            txtBUKKEN_MEI_KANA.Text = CngKana(txtBUKKEN_MEI.Text)
        End If

    End Sub

    Private Sub tabMain_Deselecting(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles tabMain.Deselecting

        ' Cancels the tab switch while any ID box is flagged as failed.
        If _isValidationFailed Then
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Applies the same lock to the contract sub-tabs.
    ''' </summary>
    Private Sub tabKeiyakuSub_Deselecting(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles tabKeiyakuSub.Deselecting

        If _isValidationFailed Then
            e.Cancel = True
        End If

    End Sub

    Private Sub dgvRoomList_SortCompare(sender As Object, e As DataGridViewSortCompareEventArgs) Handles dgvRoomList.SortCompare

        Dim c As Common = New Common
        Dim retValue As Decimal

        ' Only the size column is handled here; for other columns e.Handled stays False and the
        ' grid's default comparison applies.
        If e.Column.Name = "colROOM_SIZE" Then
            '面積比較処理
            retValue = c.FncConvZeno(e.CellValue1) - c.FncConvZeno(e.CellValue2)

            ' Maps the sign of the difference to -1, 0 or 1; for example, sizes 30 and 25 give 5,
            ' which yields 1.
            If retValue < 0 Then
                e.SortResult = -1
            ElseIf retValue = 0 Then
                e.SortResult = 0
            ElseIf retValue > 0 Then
                e.SortResult = 1
            End If
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' DBNull, Nothing and blank text each become 0 before parsing, so "12" gives 12 and an empty
    ''' cell gives 0, while text such as "12.5" makes Integer.Parse throw.
    ''' </summary>
    Private Function FncConvZeno(pVal As Object) As Integer

        If pVal Is DBNull.Value Then
            pVal = 0
        End If

        If IsNothing(pVal) Then
            pVal = 0
        End If

        If String.IsNullOrWhiteSpace(pVal) Then
            pVal = 0
        End If

        Return Integer.Parse(pVal)

    End Function


End Class
