' Handles the contract, property, room, payee and tax inputs of a payment entry form. Validating
' handlers check a typed ID against the database or a CommonControl lookup and set e.Cancel to
' keep focus on a miss. Validated handlers and the public *_Edit methods then fill the dependent
' labels and lock or unlock the controls. The payee option buttons set _payKBN to 100, 200 or 310,
' which getID and the payee validation use to pick the master to search. The fields
' _beforeBukkenNo and _beforeKeiyakuId remember the last accepted values, so room entries and
' account lists are reset only when those values change.
Imports System.ComponentModel
Imports System.Text
Imports log4net

Partial Public Class frmJishashiharaiEnt
    Inherits System.Windows.Forms.Form

#Region "Validating"

    ''' <summary>
    ''' 契約ID 妥当性確認
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub txtKEIYAKU_ID_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtKEIYAKU_ID.Validating
        Dim sCmnMsg As New CommonMsg()
        If Not String.IsNullOrWhiteSpace(txtKEIYAKU_ID.Text) Then
            ' GetKeiyakuID returns an empty table both for ID 0 and when the query throws, so
            ' either case shows the not-found message here.
            If GetKeiyakuID(CInt(txtKEIYAKU_ID.Text)).Rows.Count = 0 Then
                sCmnMsg.DispMsg("E0100", _strDefaultFormText, txtKEIYAKU_ID.Text, "契約情報", "", "", "")
                txtKEIYAKU_ID.SelectAll()
                ' Cancelling keeps focus in the box and suppresses the Validated event, so
                ' txtKEIYAKU_ID_Validated only runs after this check has found at least one row.
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' 契約ID.LostFocus ＆ F5押下時、契約情報取得
    ''' </summary>
    ''' <param name="intKeiyakuID"></param>
    ''' <returns></returns>
    Private Function GetKeiyakuID(intKeiyakuID As Integer) As DataTable
        ' The logger is named after the running method, which here is GetKeiyakuID.
        Dim sLogger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim dtKeiyakuID As New DataTable
        Dim csSQL As New StringBuilder()

        ' For ID 0 the table is returned with no columns and no rows; callers only read Rows.Count
        ' or stop before reading rows.
        If intKeiyakuID = 0 Then
            Return (dtKeiyakuID)
        End If

        Try
            Dim prams As DataTable

            ' MAX(KY_SEQ) together with GROUP BY over every other selected column gives one row
            ' per contract, property, room, owner and contractor combination, carrying the highest
            ' sequence. Example: contract 12 stored with sequences 1, 2 and 3 for the same room
            ' yields one row with KY_SEQ 3.
            csSQL.Append("SELECT a.KEIYAKU_ID,MAX(a.KY_SEQ) AS KY_SEQ, a.BUKKEN_ID, a.ROOM_ID, ")
            csSQL.Append("b.BUKKEN_NO AS BUKKEN_NO, b.BUKKEN_MEI AS BUKKEN_MEI, ")
            csSQL.Append("c.ROOM_NO AS ROOM_NO, c.OWNER_ID AS OWNER_ID, ")
            csSQL.Append("d.OWNER_MEI AS OWNER_MEI, ")
            csSQL.Append("e.KYS_ID AS KYS_ID, ")
            csSQL.Append("e.KYS_MEI AS KYS_MEI ")
            csSQL.Append("FROM T_KEIYAKU a ")
            ' The inner joins drop a contract whose property or room row is missing. The LEFT
            ' JOINs below keep the contract when the owner or contractor master row is missing,
            ' and those names then come back as nulls.
            csSQL.Append("JOIN T_BUKKEN b ON a.BUKKEN_ID = b.BUKKEN_ID ")
            csSQL.Append("JOIN T_ROOM c ON a.BUKKEN_ID = c.BUKKEN_ID AND a.ROOM_ID = c.ROOM_ID ")
            csSQL.Append("LEFT JOIN M_OWNER d ON c.OWNER_ID = d.OWNER_ID ")
            csSQL.Append("LEFT JOIN M_KYS e ON a.KYS_ID = e.KYS_ID ")
            csSQL.Append("WHERE a.KEIYAKU_ID = @KEIYAKU_ID ")
            ' The GROUP BY fragments have no trailing spaces, but each begins with spaces and a
            ' comma, so the joined text still keeps its tokens apart.
            csSQL.Append("GROUP BY a.KEIYAKU_ID")
            csSQL.Append("        ,a.BUKKEN_ID")
            csSQL.Append("        ,a.ROOM_ID")
            csSQL.Append("        ,b.BUKKEN_NO")
            csSQL.Append("        ,b.BUKKEN_MEI")
            csSQL.Append("        ,c.ROOM_NO")
            csSQL.Append("        ,c.OWNER_ID")
            csSQL.Append("        ,d.OWNER_MEI")
            csSQL.Append("        ,e.KYS_ID")
            csSQL.Append("        ,e.KYS_MEI")

            ' The contract ID is bound as a typed Int parameter rather than being written into the
            ' SQL text.
            prams = CreateParamDataTable()
            AddParamDataTable(prams, "@KEIYAKU_ID", SqlDbType.Int, intKeiyakuID)

            dtKeiyakuID = GetDataTable(csSQL.ToString, prams)
            ' Only when the configured log level is DEBUG is the text held in
            ' mdlCommandTextWithParameters written, at Info level.
            If csLog4NetLvl.Equals("DEBUG") Then
                sLogger.Info(mdlCommandTextWithParameters)
            End If
        Catch ex As Exception
            ' A failure is shown to the user and its stack trace is logged. The empty table is
            ' then returned, so callers see zero rows.
            MessageBox.Show(ex.Message)
            sLogger.Error(ex.StackTrace)
        End Try
        Return (dtKeiyakuID)
    End Function

    ''' <summary>
    ''' 物件No 妥当性確認
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub txtBUKKEN_NO_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtBUKKEN_NO.Validating
        Dim sComCtl As New CommonControl
        Dim sCmnMsg As New CommonMsg()
        If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
            ' An empty result from GetBukkenNo means no property has this number. The Validated
            ' handler later splits the same result on a comma.
            If String.IsNullOrWhiteSpace(sComCtl.GetBukkenNo(CInt(txtBUKKEN_NO.Text))) Then
                sCmnMsg.DispMsg("E0100", _strDefaultFormText, txtBUKKEN_NO.Text, "物件情報", "", "", "")
                txtBUKKEN_NO.SelectAll()
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' 部屋No 妥当性確認
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub txtROOM_NO_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtROOM_NO.Validating
        Dim sComCtl As New CommonControl
        Dim sCmnMsg As New CommonMsg()

        Dim sRoomNo As String = ""
        If Not String.IsNullOrWhiteSpace(txtROOM_NO.Text) Then
            ' The room lookup needs the property ID from lblBUKKEN_ID, so a property must already
            ' have been resolved into that label.
            sRoomNo = sComCtl.GetRoomNo(txtROOM_NO.Text, CInt(lblBUKKEN_ID.Text))
            If String.IsNullOrWhiteSpace(sRoomNo) Then
                sCmnMsg.DispMsg("E0100", _strDefaultFormText, txtROOM_NO.Text, "部屋情報", "", "", "")
                txtROOM_NO.SelectAll()
                e.Cancel = True
            End If
        End If
        ' lblROOM_ID gets the lookup result, which is blank when the input is blank or nothing was
        ' found.
        lblROOM_ID.Text = sRoomNo
    End Sub

#End Region
#Region "Click/KeyPress/Leave"

    ''' <summary>
    ''' 部屋 Click
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub lstROOM_NO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstROOM_NO.Click
        ' Focus goes back to the text box, so its Validating check runs on the chosen room when
        ' the user leaves the box.
        txtROOM_NO.Text = lstROOM_NO.Text
        txtROOM_NO.Focus()
        lstROOM_NO.Visible = False
    End Sub

    ''' <summary>
    ''' 部屋 キープレス
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub lstROOM_NO_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lstROOM_NO.KeyPress
        ' Any key pressed in the list accepts the highlighted item and closes the list, without
        ' moving focus.
        txtROOM_NO.Text = lstROOM_NO.Text
        lstROOM_NO.Visible = False
    End Sub

    ''' <summary>
    ''' 部屋1 Leave
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub lstROOM_NO_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstROOM_NO.Leave
        lstROOM_NO.Visible = False
    End Sub

#End Region
#Region "optCheckedChanged"

    ''' <summary>
    ''' 契約者Checked
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub optKys_CheckedChanged(sender As Object, e As EventArgs) Handles optKys.CheckedChanged
        ' Only when intMode is 1 does switching the payee type clear the entry fields and set
        ' _payKBN. CheckedChanged is raised for the button being unchecked as well, and in that
        ' case _payKBN is left unchanged.
        If intMode = 1 Then
            PAY_KBN_Changed()
            If optKys.Checked Then
                _payKBN = 100
            End If
        End If
        ' The offset-item combo follows chkSOUSAI_FLG only in this handler; the owner and vendor
        ' handlers always disable it.
        If chkSOUSAI_FLG.Checked Then
            cmbSOUSAI_ITEM.Enabled = True
        Else
            cmbSOUSAI_ITEM.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' 家主Checked
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub optYanushi_CheckedChanged(sender As Object, e As EventArgs) Handles optYanushi.CheckedChanged
        If intMode = 1 Then
            PAY_KBN_Changed()
            If optYanushi.Checked Then
                _payKBN = 200
            End If
        End If
        cmbSOUSAI_ITEM.Enabled = False
    End Sub

    ''' <summary>
    ''' 関連業者Checked
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub optGyosha_CheckedChanged(sender As Object, e As EventArgs) Handles optGyosha.CheckedChanged
        If intMode = 1 Then
            PAY_KBN_Changed()
            If optGyosha.Checked Then
                _payKBN = 310
            End If
        End If
        cmbSOUSAI_ITEM.Enabled = False
    End Sub

    ''' <summary>
    ''' 支払区分Change
    ''' </summary>
    Private Sub PAY_KBN_Changed()
        ' Clearing the before-trackers along with the fields makes the next contract or payee
        ' entry count as a change.
        txtPAYEE_ID.Text = ""
        _beforePayeeId = ""
        lblPAYEE_MEI.Text = ""
        cmbSOKINSAKI_KOUZA_SEQ.SelectedValue = ""
        lblSOKINSAKI_KOUZA_MEI.Text = ""
        txtKEIYAKU_ID.Text = ""
        _beforeKeiyakuId = ""
        txtKY_SEQ.Text = ""
        txtBUKKEN_NO.Text = ""
        txtROOM_NO.Text = ""
        lblBUKKEN_MEI.Text = ""

        ' Room entry stays locked until a property is entered again, because ctlRoomNo is what
        ' re-enables it.
        txtROOM_NO.Enabled = False
        btnLst.Enabled = False
        lstROOM_NO.Enabled = False
        txtKEIYAKU_ID.Enabled = True
        btnKeiyaku.Enabled = True
        txtPAYEE_ID.Enabled = True
        btnPayee.Enabled = True
        txtBUKKEN_NO.Enabled = True
        btnBukken.Enabled = True

        ' Only owner payments get an enabled account combo, reloaded through SetCmbKoza. For the
        ' other types the combo is locked and the account name cleared.
        If optYanushi.Checked Then
            cmbSOKINSAKI_KOUZA_SEQ.Enabled = True
            SetCmbKoza(cmbSOKINSAKI_KOUZA_SEQ, True)
        Else
            cmbSOKINSAKI_KOUZA_SEQ.Enabled = False
            lblSOKINSAKI_KOUZA_MEI.Text = Nothing
        End If

    End Sub

#End Region
#Region "Validation"

    ''' <summary>
    ''' 支払先ID Validation
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub txtSHIHARAISAKI_ID_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPAYEE_ID.Validating
        Dim sCmnMsg As New CommonMsg()

        ' A blank payee ID passes and clears _isValidationFailed.
        If Not String.IsNullOrWhiteSpace(txtPAYEE_ID.Text) Then
            If Not getID(e) Then
                ' The message names the master that matches _payKBN. For any other _payKBN value
                ' getID returns False but no Case matches, so no message is shown, nothing is
                ' cancelled and _isValidationFailed keeps its previous value.
                Select Case _payKBN
                    Case 100
                        sCmnMsg.DispMsg("E0100", _strDefaultFormText, txtPAYEE_ID.Text, "契約者マスタ", "", "", "")
                        txtPAYEE_ID.SelectAll()
                        e.Cancel = True
                        _isValidationFailed = True
                        Exit Select
                    Case 200
                        sCmnMsg.DispMsg("E0100", _strDefaultFormText, txtPAYEE_ID.Text, "家主マスタ", "", "", "")
                        txtPAYEE_ID.SelectAll()
                        e.Cancel = True
                        _isValidationFailed = True
                        Exit Select
                    Case 310
                        sCmnMsg.DispMsg("E0100", _strDefaultFormText, txtPAYEE_ID.Text, "関連業者マスタ", "", "", "")
                        txtPAYEE_ID.SelectAll()
                        e.Cancel = True
                        _isValidationFailed = True
                        Exit Select
                End Select
            Else
                _isValidationFailed = False
            End If
        Else
            _isValidationFailed = False
        End If

    End Sub

    ''' <summary>
    ''' ID存在チェック
    ''' </summary>
    ''' <param name="e"></param>
    ''' <returns></returns>
    Private Function getID(ByVal e As System.ComponentModel.CancelEventArgs) As Boolean
        ' Each branch asks CommonControl for the name behind the ID in the master chosen by
        ' _payKBN, passing 0 as the second argument. A non-blank name counts as found.
        Dim sComCtl As New CommonControl
        If _payKBN = 100 Then
            If String.IsNullOrWhiteSpace(sComCtl.GetKYSMei(CInt(txtPAYEE_ID.Text), 0)) Then
                Return False
            Else
                Return True
            End If
        ElseIf _payKBN = 200 Then
            If String.IsNullOrWhiteSpace(sComCtl.GetOwnerMei(CInt(txtPAYEE_ID.Text), 0)) Then
                Return False
            Else
                Return True
            End If
        ElseIf _payKBN = 310 Then
            If String.IsNullOrWhiteSpace(sComCtl.GetGYSMei(CInt(txtPAYEE_ID.Text), 0)) Then
                Return False
            Else
                Return True
            End If
        End If
        ' Any _payKBN other than 100, 200 or 310 is reported as not found.
        Return False
    End Function

#End Region
#Region "txtPayGakuSF_R_ChangedUC"

    ''' <summary>
    ''' Rate change
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub CmbTAX_RATE_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTAX_RATE.SelectedIndexChanged
        ' Tax is recalculated on a rate change only while _flgFirstDisp is true. Changes raised
        ' while it is false leave txtTAX_GAKU as it is.
        If _flgFirstDisp Then
            TaxGakuChanged()
        End If

    End Sub

    ''' <summary>
    ''' KBN change
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub CmbTAX_KBN_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTAX_KBN.SelectedIndexChanged
        ' The rate and amount controls are enabled for the new kind first, and then the amount is
        ' recalculated from the new state.
        If _flgFirstDisp Then
            ctlEnabledTaxRate()
            ctlEnabledTaxGaku()
            TaxGakuChanged()
        End If
    End Sub

    ''' <summary>
    ''' TaxRateコントロール
    ''' </summary>
    Private Sub ctlEnabledTaxRate()
        Dim sKBN As String
        ' The string is compared with the number 2 through VB's implicit conversion. Resetting
        ' SelectedIndex to 0 raises the rate combo's SelectedIndexChanged, which recalculates tax
        ' on its own when _flgFirstDisp is true.
        sKBN = cmbTAX_KBN.SelectedValue.ToString
        If sKBN = 2 Then
            cmbTAX_RATE.Enabled = True
        Else
            cmbTAX_RATE.SelectedIndex = 0
            cmbTAX_RATE.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' TaxGakuコントロール
    ''' </summary>
    Private Sub ctlEnabledTaxGaku()
        Dim sKBN As String
        sKBN = cmbTAX_KBN.SelectedValue.ToString
        ' Kinds 2 and 3 allow a typed tax amount. Example: for kind 3 the rate is locked at its
        ' first entry, the amount box is editable, and TaxGakuChanged clears whatever the box
        ' held.
        If (sKBN = 2) OrElse (sKBN = 3) Then
            txtTAX_GAKU.Enabled = True
        Else
            txtTAX_GAKU.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' TaxGaku Change
    ''' </summary>
    Private Sub TaxGakuChanged()
        ' If no tax kind is selected, the tax amount is left untouched.
        If Not String.IsNullOrWhiteSpace(cmbTAX_KBN.SelectedValue.ToString()) Then
            If Integer.Parse(cmbTAX_KBN.SelectedValue.ToString).Equals(2) Then
                If Not String.IsNullOrWhiteSpace(txtPAY_GAKU.Text) AndAlso Not String.IsNullOrWhiteSpace(cmbTAX_RATE.SelectedValue.ToString()) Then
                    ' Only kind 2 computes tax, using CalcTax on the pay amount and the integer
                    ' rate. The result is formatted with group separators, so 1234 becomes "1,234"
                    ' and 0 becomes "0". Kind 2 with no amount or rate, and every other kind,
                    ' clear the box.
                    txtTAX_GAKU.Text = Format(CalcTax(Decimal.Parse(txtPAY_GAKU.Text), Integer.Parse(cmbTAX_RATE.SelectedValue)), "#,#0")
                Else
                    txtTAX_GAKU.Text = ""
                End If
            Else
                txtTAX_GAKU.Text = ""
            End If
        End If

    End Sub

#End Region
#Region "btnKeiyaku&Bukken_Click"

    ''' <summary>
    ''' 契約者検索ボタン 押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BtnKeiyakuSearch_Click(sender As Object, e As EventArgs) Handles btnKeiyaku.Click
        ' The search form receives this form and the current _payKBN. This form is disabled
        ' whether or not a new search form was opened.
        If Not ShowKeiyaku_kensaku Then
            Dim frm As frmKeiyaku_kensaku = New frmKeiyaku_kensaku(Me, _payKBN)
            frm.Owner = Me
            frm.Show()
            frm.Activate()
        End If
        Me.Enabled = False

    End Sub

    ''' <summary>
    ''' 契約者検索ボタンを押下
    ''' </summary>
    Property ShowKeiyaku_kensaku() As Boolean
        Get
            ' Backed by _ShowKeiyaku_Kensaku; while it is true, the contract search button opens
            ' no new window.
            Return _ShowKeiyaku_Kensaku
        End Get
        Set(ByVal value As Boolean)
            _ShowKeiyaku_Kensaku = value
        End Set
    End Property


    ''' <summary>
    ''' 物件検索ボタン 押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnBukkenSearch_Click(sender As Object, e As EventArgs) Handles btnBukken.Click
        If Not ShowBukkenKensaku Then
            ' The property search form receives this form and -1. As with the contract search,
            ' this form is disabled even when no new window opens.
            Dim frm As frmBukken_kensaku = New frmBukken_kensaku(Me, -1)
            frm.Owner = Me
            frm.Show()
            frm.Activate()
        End If
        Me.Enabled = False

    End Sub

    ''' <summary>
    ''' 物件検索ボタンを押下
    ''' </summary>
    Property ShowBukkenKensaku() As Boolean
        Get
            ' Backed by _ShowBukkenKensaku; while it is true, the property search button opens no
            ' new window.
            Return _ShowBukkenKensaku
        End Get
        Set(ByVal value As Boolean)
            _ShowBukkenKensaku = value
        End Set
    End Property

#End Region
#Region "txtBUKKEN_NO"

    ''' <summary>
    ''' 物件番号 Validatedイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Public Sub txtBUKKEN_NO_Validated(sender As Object, e As EventArgs) Handles txtBUKKEN_NO.Validated
        Dim sComCtl As New CommonControl
        If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
            ' The lookup result is split on a comma, with the property ID first and the name
            ' second. Example: "15,Maple Court" gives ID "15" and name "Maple Court".
            Dim sStrBK() As String = sComCtl.GetBukkenNo(CInt(txtBUKKEN_NO.Text)).Split(","c)
            lblBUKKEN_ID.Text = IIf(String.IsNullOrWhiteSpace(sStrBK(0)), "", sStrBK(0))
            lblBUKKEN_MEI.Text = IIf(String.IsNullOrWhiteSpace(sStrBK(1)), "", sStrBK(1))
        Else
            lblBUKKEN_ID.Text = ""
            lblBUKKEN_MEI.Text = ""
            ' Clearing the tracker means the next property number entered will count as a change.
            _beforeBukkenNo = ""
        End If

        ' ctlRoomNo runs before _beforeBukkenNo is updated, so it compares the new number with the
        ' previous one. Example: going from "101" to "102" with room "3" clears the room;
        ' re-entering "101" keeps it.
        ctlRoomNo()
        If Not _beforeBukkenNo = txtBUKKEN_NO.Text Then
            _beforeBukkenNo = txtBUKKEN_NO.Text
        End If

    End Sub

    ''' <summary>
    ''' 物件ID取得
    ''' </summary>
    ''' <param name="sBukkenList"></param>
    Public Sub txtBUKKEN_NO_Edit(sBukkenList)
        ' The parameter is untyped, so these members are resolved at run time. The values are
        ' taken as given, without the database check done in Validating.
        txtBUKKEN_NO.Text = sBukkenList.BukkenNO
        lblBUKKEN_MEI.Text = sBukkenList.BukkenMei
        lblBUKKEN_ID.Text = sBukkenList.BukkenID

        ctlRoomNo()
        If Not _beforeBukkenNo = txtBUKKEN_NO.Text Then
            _beforeBukkenNo = txtBUKKEN_NO.Text
        End If

    End Sub

    ''' <summary>
    ''' RoomNoコントロール
    ''' </summary>
    Private Sub ctlRoomNo()
        'RoomNOコントロール
        If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
            txtROOM_NO.Enabled = True
            btnLst.Enabled = True
            lstROOM_NO.Enabled = True
            ' The room and its ID are cleared only when the property number differs from the last
            ' one and a room was entered.
            If Not _beforeBukkenNo = txtBUKKEN_NO.Text Then
                If Not String.IsNullOrWhiteSpace(txtROOM_NO.Text) Then
                    txtROOM_NO.Text = ""
                    lblROOM_ID.Text = ""
                End If
            End If
        Else
            ' Without a property, no room can be chosen, so the room entry is cleared and locked.
            txtROOM_NO.Text = ""
            lblROOM_ID.Text = ""
            txtROOM_NO.Enabled = False
            btnLst.Enabled = False
            lstROOM_NO.Enabled = False
        End If
    End Sub

#End Region
#Region "txtKEIYAKU_ID"

    ''' <summary>
    ''' 契約者ID取得
    ''' </summary>
    ''' <param name="sKeiyakuList"></param>
    Public Sub txtKEIYAKU_ID_Edit(sKeiyakuList)
        ' Property, room and payee all come from the contract, so those inputs are locked after
        ' being filled.
        txtKEIYAKU_ID.Text = sKeiyakuList.KeiyakuID
        txtKY_SEQ.Text = sKeiyakuList.KYSEQ
        txtBUKKEN_NO.Text = sKeiyakuList.BukkenNO
        lblBUKKEN_MEI.Text = sKeiyakuList.BukkenMei
        lblBUKKEN_ID.Text = sKeiyakuList.BukkenID
        lblROOM_ID.Text = sKeiyakuList.RoomID
        txtROOM_NO.Text = sKeiyakuList.RoomNO

        txtBUKKEN_NO.Enabled = False
        btnBukken.Enabled = False
        txtPAYEE_ID.Enabled = False
        btnPayee.Enabled = False
        txtROOM_NO.Enabled = False
        btnLst.Enabled = False
        lstROOM_NO.Enabled = False

        ' For an owner payee, the accounts are reloaded only when the contract ID differs from
        ' _beforeKeiyakuId, so choosing the same contract again keeps the selected account. The
        ' contractor branch always reloads. The vendor branch leaves the payee editable and also
        ' reloads.
        If optYanushi.Checked Then
            txtPAYEE_ID.Text = sKeiyakuList.OwnerID
            lblPAYEE_MEI.Text = sKeiyakuList.OwnerMei
            If Not _beforeKeiyakuId = txtKEIYAKU_ID.Text Then
                _beforeKeiyakuId = txtKEIYAKU_ID.Text
                SetCmbKoza(cmbSOKINSAKI_KOUZA_SEQ, True)
                lblSOKINSAKI_KOUZA_MEI.Text = ""
            End If
        ElseIf optKys.Checked Then
            txtPAYEE_ID.Text = sKeiyakuList.KYSID
            lblPAYEE_MEI.Text = sKeiyakuList.KYSMei
            SetCmbKoza(cmbSOKINSAKI_KOUZA_SEQ, True)
            lblSOKINSAKI_KOUZA_MEI.Text = ""
        Else
            'optGyosha Checked
            txtPAYEE_ID.Enabled = True
            btnPayee.Enabled = True
            SetCmbKoza(cmbSOKINSAKI_KOUZA_SEQ, True)
            lblSOKINSAKI_KOUZA_MEI.Text = ""
        End If

        ' Remembering the property number stops a later ctlRoomNo call from clearing the room that
        ' came from the contract.
        _beforeBukkenNo = txtBUKKEN_NO.Text
        _id = txtKEIYAKU_ID.Text
    End Sub

    ''' <summary>
    ''' 契約者ID Validatedイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Public Sub txtKEIYAKU_ID_Validated(sender As Object, e As EventArgs) Handles txtKEIYAKU_ID.Validated
        If Not String.IsNullOrWhiteSpace(txtKEIYAKU_ID.Text) Then
            Dim dtKeiYaku As DataTable = GetKeiyakuID(CInt(txtKEIYAKU_ID.Text))
            ' Rows(0) is present because Validated only follows a Validating pass that found a
            ' row. The query is run again here to read the values.
            txtKY_SEQ.Text = dtKeiYaku.Rows(0)("KY_SEQ")
            lblBUKKEN_ID.Text = dtKeiYaku.Rows(0)("BUKKEN_ID")
            lblROOM_ID.Text = dtKeiYaku.Rows(0)("ROOM_ID")
            txtBUKKEN_NO.Text = dtKeiYaku.Rows(0)("BUKKEN_NO")
            lblBUKKEN_MEI.Text = dtKeiYaku.Rows(0)("BUKKEN_MEI")
            txtROOM_NO.Text = dtKeiYaku.Rows(0)("ROOM_NO")
            _beforeBukkenNo = txtBUKKEN_NO.Text

            txtBUKKEN_NO.Enabled = False
            btnBukken.Enabled = False
            txtPAYEE_ID.Enabled = False
            btnPayee.Enabled = False
            txtROOM_NO.Enabled = False
            btnLst.Enabled = False
            lstROOM_NO.Enabled = False

            If optYanushi.Checked Then
                txtPAYEE_ID.Text = dtKeiYaku.Rows(0)("OWNER_ID")
                ' OWNER_MEI is read through ToString because the LEFT JOIN can return a null owner
                ' name.
                lblPAYEE_MEI.Text = dtKeiYaku.Rows(0)("OWNER_MEI").ToString()
                If Not _beforeKeiyakuId = txtKEIYAKU_ID.Text Then
                    _beforeKeiyakuId = txtKEIYAKU_ID.Text
                    SetCmbKoza(cmbSOKINSAKI_KOUZA_SEQ, True)
                    lblSOKINSAKI_KOUZA_MEI.Text = ""
                End If
            ElseIf optKys.Checked Then
                txtPAYEE_ID.Text = dtKeiYaku.Rows(0)("KYS_ID")
                lblPAYEE_MEI.Text = dtKeiYaku.Rows(0)("KYS_MEI")
                SetCmbKoza(cmbSOKINSAKI_KOUZA_SEQ, True)
                lblSOKINSAKI_KOUZA_MEI.Text = ""
            Else
                'optGyosya Checked
                txtPAYEE_ID.Enabled = True
                btnPayee.Enabled = True
                SetCmbKoza(cmbSOKINSAKI_KOUZA_SEQ, True)
                lblSOKINSAKI_KOUZA_MEI.Text = ""
            End If

        Else
            ' A disabled property box means the current values came from a contract, so those
            ' contract-filled fields are cleared. A property typed by the user, with the box
            ' enabled, is kept.
            If Not txtBUKKEN_NO.Enabled Then
                txtKY_SEQ.Text = ""
                txtBUKKEN_NO.Text = ""
                lblBUKKEN_MEI.Text = ""
                lblBUKKEN_ID.Text = ""
                _beforeBukkenNo = ""
                txtROOM_NO.Text = ""
                lblROOM_ID.Text = ""
                txtPAYEE_ID.Text = ""
                lblPAYEE_MEI.Text = ""
            End If

            txtBUKKEN_NO.Enabled = True
            btnBukken.Enabled = True
            txtPAYEE_ID.Enabled = True
            btnPayee.Enabled = True
            ' Resetting the tracker makes a later re-entry of the same contract reload the owner
            ' accounts.
            _beforeKeiyakuId = ""
            SetCmbKoza(cmbSOKINSAKI_KOUZA_SEQ, True)
            lblSOKINSAKI_KOUZA_MEI.Text = ""

            ' The room controls stay locked unless a property number remains after the contract
            ' was removed.
            If String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
                txtROOM_NO.Enabled = False
                btnLst.Enabled = False
                lstROOM_NO.Enabled = False
            End If
        End If
        ' _id always mirrors the contract box, including when it is blank.
        _id = txtKEIYAKU_ID.Text
    End Sub

#End Region

End Class
