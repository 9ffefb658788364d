' Lets the user pick a room for the contract on this form and loads the building's and room's
' billing settings into the form. A room comes either from the list that btnLst_Click fills
' (chosen by click or key press) or from text typed in txtRoom_no and checked on validation. Each
' path stores ROOM_ID in txtRoom_id and then runs the same refresh chain, from setYachinInfo
' through setkysId. The shared flag _blnFirst is set False before each refresh and True again at
' the end. txtBukken_id must hold a building ID before the list or the lookup can find any room.
Imports System.Text
Imports System.ComponentModel
Imports Common
Imports log4net
Imports [Class]
Partial Public Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Copies the building number, name and ID from a late-bound object, so it must expose
    ''' BukkenNO, BukkenMei and BukkenID, then calls ctlRoomNo and records the number in
    ''' _beforeBukkenNo.
    ''' </summary>
    Public Sub txtBUKKEN_NO_Edit(ByVal sBukkenList As Object)
        _blnFirst = False
        txtBukken_no.Text = sBukkenList.BukkenNO
        lblBukken_mei.Text = sBukkenList.BukkenMei
        txtBukken_id.Text = sBukkenList.BukkenID
        ctlRoomNo()
        If _beforeBukkenNo <> txtBukken_no.Text Then
            _beforeBukkenNo = txtBukken_no.Text
        End If
        _blnFirst = True
    End Sub

    ''' <summary>
    ''' リストボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnLst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLst.Click
        Dim stb As New StringBuilder
        Dim dtbSource As DataTable = New DataTable

        'クエリ作成
        stb.Clear()
        ' Lists the rooms of the building in txtBukken_id whose DFG equals the 通常 code, with
        ' ROOM_NO shown and ROOM_ID as the value.
        stb.Append("SELECT ROOM_NO, ROOM_ID ")
        stb.Append(" FROM T_ROOM")
        stb.Append(" WHERE BUKKEN_ID = @BUKKEN_ID ")
        stb.Append(" AND DFG = " & DFGCodeType.通常)
        'パラメータ設定
        dtbSource = CreateParamDataTable()
        AddParamDataTable(dtbSource, "@BUKKEN_ID", SqlDbType.Int, txtBukken_id.Text)
        'DBデータ取得
        Dim dtb As DataTable = GetDataTable(stb.ToString(), dtbSource)

        ' With no rows the list stays hidden and nothing else changes.
        If dtb.Rows.Count > 0 Then
            ' Sizes the list at 17 pixels per row plus two rows of padding, capped at 255: 5 rooms
            ' give 7*17=119, 12 give 238, and 13 give 255, which is not below 255 and so takes the
            ' cap.
            If (dtb.Rows.Count + 2) * 17 < 255 Then
                lstRoom.Height = (dtb.Rows.Count + 2) * 17
            Else
                lstRoom.Height = 255
            End If
            lstRoom.Visible = True
            lstRoom.DataSource = dtb
            lstRoom.DisplayMember = "ROOM_NO"
            lstRoom.ValueMember = "ROOM_ID"
            lstRoom.Focus()
        End If
    End Sub

    ''' <summary>
    ''' 部屋選択
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub lstRoom_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles lstRoom.KeyPress
        ' Any key pressed in the list takes the currently highlighted item, the same as a click.
        txtRoom_no.Text = lstRoom.Text
        txtRoom_id.Text = lstRoom.SelectedValue
        lstRoom.Visible = False
        _blnFirst = False

        ' Same refresh order as lstRoom_Click and the input-mode branch of validation; only after
        ' setkysId is _blnFirst set back to True.
        setYachinInfo()
        setRoomSeikyu() '---T_SEIKYU_ROOMセット
        setSokinRule()

        setSokinRule_Seikyu(dgvMaitsuki, dgvYokutsuki, 1)
        setSokinRule_Seikyu(dgvKeiyaku, dgvKeiyakusha, 2)
        setSokinRule_Seikyu(dgvKoshin, dgvJikai, 3)

        setSokinRule_Koujo(dgvMaitsuki_koujo, 1)
        setSokinRule_Koujo(dgvKeiyaku_koujo, 2) '契約月分をセット
        setSokinRule_Koujo(dgvKoshin_koujo, 3) '次回更新月分をセット
        setkysId()

        _blnFirst = True

        '日割計算
        If Not String.IsNullOrWhiteSpace(txtKeiyaku_kikan_from.Text) AndAlso sCompanyInfo.Autohiwaricalc = 1 Then
            btnHiwari_Click(sender, e)
        End If

    End Sub

    ''' <summary>
    ''' 部屋選択
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub lstRoom_Click(sender As Object, e As System.EventArgs) Handles lstRoom.Click
        ' Repeats the key-press handler step for step, so a change to one should be made to both.
        txtRoom_no.Text = lstRoom.Text
        txtRoom_id.Text = lstRoom.SelectedValue
        lstRoom.Visible = False
        _blnFirst = False

        setYachinInfo()
        setRoomSeikyu() '---T_SEIKYU_ROOMセット
        setSokinRule()

        setSokinRule_Seikyu(dgvMaitsuki, dgvYokutsuki, 1)
        setSokinRule_Seikyu(dgvKeiyaku, dgvKeiyakusha, 2)
        setSokinRule_Seikyu(dgvKoshin, dgvJikai, 3)

        setSokinRule_Koujo(dgvMaitsuki_koujo, 1)
        setSokinRule_Koujo(dgvKeiyaku_koujo, 2) '契約月分をセット
        setSokinRule_Koujo(dgvKoshin_koujo, 3) '次回更新月分をセット
        setkysId()
        _blnFirst = True

        '日割計算
        If Not String.IsNullOrWhiteSpace(txtKeiyaku_kikan_from.Text) AndAlso sCompanyInfo.Autohiwaricalc = 1 Then
            btnHiwari_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Empty text clears all the billing grids; unknown text clears them too, shows E0100, puts
    ''' focus back on the text with it selected and sets _isValidationFailed.
    ''' </summary>
    Private Sub txtRoom_no_Validating(sender As Object, e As CancelEventArgs) Handles txtRoom_no.Validating
        _blnFirst = False
        If Not String.IsNullOrWhiteSpace(txtRoom_no.Text) Then
            Dim dtb As DataTable = getRoomNo()

            If dtb.Rows.Count = 0 Then
                dgvYokutsuki.Rows.Clear()
                dgvTougetsu.Rows.Clear()
                dgvKeiyakusha.Rows.Clear()
                dgvJikai.Rows.Clear()
                dgvJikaiMaitsuki.Rows.Clear()
                dgvMaitsuki.Rows.Clear()
                dgvMaitsuki_koujo.Rows.Clear()
                dgvKeiyaku.Rows.Clear()
                dgvKeiyaku_koujo.Rows.Clear()
                dgvKoshin.Rows.Clear()
                dgvKoshin_koujo.Rows.Clear()
                comMsg.DispMsg("E0100", _strDefaultFormText, txtRoom_no.Text, "部屋情報", "", "", "")
                txtRoom_no.Focus()
                txtRoom_no.SelectAll()
                _isValidationFailed = True
                _blnFirst = True
                Exit Sub
            End If

            ' Only in input mode are the room ID and settings reloaded; in other modes the shown
            ' data stays and only the failure flag is cleared.
            If intMode = ModeType.入力 Then
                ' If several active rows match, the first row's ROOM_ID is used.
                txtRoom_id.Text = dtb.Rows(0)("ROOM_ID")

                setYachinInfo()
                setRoomSeikyu()
                setSokinRule()
                ' Here the flag returns to True before the setSokinRule_Seikyu calls, unlike the
                ' list handlers, where it stays False until setkysId is done.
                _blnFirst = True

                setSokinRule_Seikyu(dgvMaitsuki, dgvYokutsuki, 1)
                setSokinRule_Seikyu(dgvKeiyaku, dgvKeiyakusha, 2)
                setSokinRule_Seikyu(dgvKoshin, dgvJikai, 3)

                setSokinRule_Koujo(dgvMaitsuki_koujo, 1)
                setSokinRule_Koujo(dgvKeiyaku_koujo, 2)
                setSokinRule_Koujo(dgvKoshin_koujo, 3)
                setkysId()
            End If
            _isValidationFailed = False
        Else
            dgvYokutsuki.Rows.Clear()
            dgvTougetsu.Rows.Clear()
            dgvKeiyakusha.Rows.Clear()
            dgvJikai.Rows.Clear()
            dgvJikaiMaitsuki.Rows.Clear()
            dgvMaitsuki.Rows.Clear()
            dgvMaitsuki_koujo.Rows.Clear()
            dgvKeiyaku.Rows.Clear()
            dgvKeiyaku_koujo.Rows.Clear()
            dgvKoshin.Rows.Clear()
            dgvKoshin_koujo.Rows.Clear()
            _isValidationFailed = False
        End If
        _blnFirst = True
    End Sub

    ''' <summary>
    ''' Returns the active rooms matching both the building ID and the typed room number; an empty
    ''' table means no such room.
    ''' </summary>
    Private Function getRoomNo() As DataTable
        Dim log As ILog = LogManager.GetLogger(Reflection.MethodBase.GetCurrentMethod().Name)

        Dim sbSql As New StringBuilder
        sbSql.Append("SELECT ROOM_ID ")
        sbSql.Append(" FROM T_ROOM ")
        sbSql.Append(" WHERE BUKKEN_ID = @BUKKEN_ID ")
        sbSql.Append("   AND ROOM_NO   = @ROOM_NO ")
        sbSql.Append("   AND DFG       = " & DFGCodeType.通常)

        Dim dtb As DataTable = CreateParamDataTable()

        AddParamDataTable(dtb, "@BUKKEN_ID", SqlDbType.Int, txtBukken_id.Text)
        AddParamDataTable(dtb, "@ROOM_NO", SqlDbType.NVarChar, txtRoom_no.Text)

        Return GetDataTable(sbSql.ToString, dtb)
    End Function

    ''' <summary>
    ''' Loads the building's deposit settings, looked up by BUKKEN_NO from txtBukken_no rather than
    ''' by the ID the room queries use.
    ''' </summary>
    Private Sub setYachinInfo()

        Dim log As ILog = LogManager.GetLogger(Reflection.MethodBase.GetCurrentMethod().Name)

        Dim sbSql As New StringBuilder
        sbSql.Append("SELECT  ")
        sbSql.Append("  RENT_NYUKIN_KBN ")
        sbSql.Append(" ,NYUKIN_KOUZA1 ")
        sbSql.Append(" ,NYUKIN_KOUZA2 ")
        sbSql.Append(" ,SEIKYU_MONTH_KBN_DEF ")
        sbSql.Append("FROM T_BUKKEN ")
        sbSql.Append("WHERE BUKKEN_NO = @BUKKEN_NO ")

        Dim dtb As DataTable = CreateParamDataTable()
        AddParamDataTable(dtb, "@BUKKEN_NO", SqlDbType.Int, txtBukken_no.Text)

        Dim dtbResult As DataTable = GetDataTable(sbSql.ToString, dtb)
        log.Info(mdlCommandTextWithParameters)
        Dim str() As String

        ' When no building row is found, the option buttons, account combos and labels keep their
        ' current values.
        If dtbResult.Rows.Count > 0 Then

            ' RENT_NYUKIN_KBN 0 checks optKyoyu; any other value checks optKobetsu.
            Select Case Integer.Parse(dtbResult.Rows(0)("RENT_NYUKIN_KBN"))
                Case 0
                    optKyoyu.Checked = True
                    optKobetsu.Checked = False
                Case Else
                    optKyoyu.Checked = False
                    optKobetsu.Checked = True
            End Select

            cmbNyukin_kouza1.SelectedValue = dtbResult.Rows(0)("NYUKIN_KOUZA1")
            If Not String.IsNullOrWhiteSpace(cmbNyukin_kouza1.SelectedValue.ToString) Then
                ' Takes the combo text after the first colon and splits it on tabs into five
                ' fields, e.g. "01:BankA\tBranchB\tType\t1234567\tHolder" gives BankA to lblKinyu1
                ' and so on; with no colon IndexOf returns -1, so the whole text is split.
                str = Split(cmbNyukin_kouza1.Text.Substring(cmbNyukin_kouza1.Text.IndexOf(":") + 1), vbTab)
                lblKinyu1.Text = str(0)
                lblShien1.Text = str(1)
                lblKozashubetsu1.Text = str(2)
                lblKozabangou1.Text = str(3)
                lblKozameigi1.Text = str(4)
            End If

            cmbNyukin_kouza2.SelectedValue = dtbResult.Rows(0)("NYUKIN_KOUZA2")
            ' Same parsing as the first account, written to the second set of labels.
            If Not String.IsNullOrWhiteSpace(cmbNyukin_kouza2.SelectedValue.ToString) Then
                str = Split(cmbNyukin_kouza2.Text.Substring(cmbNyukin_kouza2.Text.IndexOf(":") + 1), vbTab)
                lblKinyu2.Text = str(0)
                lblShien2.Text = str(1)
                lblKozashubetsu2.Text = str(2)
                lblKozabangou2.Text = str(3)
                lblKozameigi2.Text = str(4)
            End If

            ' Selects the monthly billing category from the building's SEIKYU_MONTH_KBN_DEF
            ' default.
            cmbMonthly_nyukin_kbn.SelectedValue = dtbResult.Rows(0)("SEIKYU_MONTH_KBN_DEF")
        End If
    End Sub
End Class
