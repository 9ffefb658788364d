' Sets up the guarantor entry form in one of three modes chosen by the caller (add, edit or
' delete) and fills its controls. On load it wires key and change handlers, fills the combo lists,
' then branches on the mode. Edit and delete fill the controls from one of two sources: the
' M_KYS_HOSHO row keyed by contract holder ID and sequence number, or, when the contract-entry
' flag is set, a bind-name/value table handed in by the parent form. Any wired control change sets
' a dirty flag, which the edit path clears once loading ends. Operation rights are applied last,
' so they override the enabling done by each mode.
Partial Public Class frmKYSHoshoEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Name passed to CreateCustomLog on load to set up this form's log.
    ''' </summary>
    Private ReadOnly _log4netLogName As String = "保証人登録"

    ''' <summary>
    ''' Backing store for ShowPostal; starts as False.
    ''' </summary>
    Private _ShowPostal As Boolean = False

    ''' <summary>
    ''' Set to True by ControlsChanged on any wired control change. SetUpd resets it after filling,
    ''' so values written by the load itself do not count as user edits.
    ''' </summary>
    Private _flgDirty As Boolean = False
    Private _tempKYSHoshoSql As String = String.Empty

    ''' <summary>
    ''' mode picks the load path: 1 is add, 2 is edit, 3 is delete, and any other value shows an
    ''' error on load. targetKYSID and targetSeqNo key the database row and default to -1.
    ''' dtTempKYSHosho is the bind-name/value table read instead of the database when
    ''' blnKeiyakuEntFlg is True.
    ''' </summary>
    Public Sub New(ByVal frmOya As frmKYSEnt,
                   ByVal mode As Integer,
                   Optional ByVal targetKYSID As Integer = -1,
                   Optional ByVal targetSeqNo As Integer = -1,
                   Optional ByVal blnKeiyakuEntFlg As Boolean = False,
                   Optional ByVal dtTempKYSHosho As DataTable = Nothing)

        intMode = mode
        InitializeComponent()
        _frmKYSEnt = frmOya
        _KYS_ID = targetKYSID
        _SEQ_NO = targetSeqNo
        _blnKeiyakuEntFlg = blnKeiyakuEntFlg
        _tempKYSHoshoDt = dtTempKYSHosho
        ' Keeps the designer caption as the default title. SetIns, SetUpd and SetDel later replace
        ' it with the mode caption, which their messages use as a title.
        _strDefaultFormText = Me.Text
    End Sub

    Public Property ShowPostal() As Boolean
        Get
            Return _ShowPostal
        End Get
        Set(ByVal value As Boolean)
            _ShowPostal = value
        End Set
    End Property


    ''' <summary>
    ''' The order matters. Handlers are wired before any control is filled, so the fills done by
    ''' SetUpd and SetDel also raise ControlsChanged. SetCmb must fill the combos before the mode
    ''' routine selects values in them.
    ''' </summary>
    Private Sub FrmKYSHoshoEnt_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' KeyPreview lets the form see KeyDown before the focused control does, so Enter can move
        ' focus.
        Me.KeyPreview = True
        AddHandler Me.KeyDown, AddressOf FrmKYSHoshoEnt_KeyDown

        SetCtrlEvent()

        ' 保証人登録用ログ設定
        CreateCustomLog(_log4netLogName)

        SetCmb()

        Dim msgLogic As New CommonMsg

        ' For example, a mode of 4 shows E0028 and leaves every control as designed; SosaKengen
        ' still runs afterwards.
        Select Case intMode
            Case 1
                ' 追加
                SetIns()
            Case 2
                ' 編集
                SetUpd()
            Case 3
                ' 削除
                SetDel()
            Case Else
                msgLogic.DispMsg("E0028", Me.Text, "処理モードが不正なため保証人登録の起動", "", "", "", "")
        End Select
        ' Runs after the mode setup. A user without the right therefore loses every button, even
        ' btnExc, which SetDel leaves enabled.
        SosaKengen()
    End Sub

    ''' <summary>
    ''' Only the form's direct children and the gender group box are scanned. SetEvent does not
    ''' recurse, so controls nested in other containers get no handlers.
    ''' </summary>
    Private Sub SetCtrlEvent()
        SetEvent(Me.Controls)

        SetEvent(grpGENDER.Controls)

    End Sub

    ''' <summary>
    ''' Controls is typed Object so that either control collection can be passed; each item is cast
    ''' to Control as the loop runs.
    ''' </summary>
    Private Sub SetEvent(ByVal Controls As Object)
        For Each ctl As Control In Controls

            If TypeOf ctl Is TextBox Then
                ' A TextBox with IME disabled gets one of two key filters: the general filter if
                ' its name contains "MAIL", otherwise the digits-and-hyphen filter. IME-enabled
                ' boxes always get the general filter.
                If DirectCast(ctl, TextBox).ImeMode = ImeMode.Disable Then
                    ' 数字のみの場合
                    If DirectCast(ctl, TextBox).Name.Contains("MAIL") Then
                        ' メールアドレスは英数記号
                        AddHandler DirectCast(ctl, TextBox).KeyPress, AddressOf TextBox_KeyPress
                    Else
                        ' ハイフンを含む数字
                        AddHandler DirectCast(ctl, TextBox).KeyPress, AddressOf NumericHyphenText_KeyPress
                    End If
                Else
                    AddHandler DirectCast(ctl, TextBox).KeyPress, AddressOf TextBox_KeyPress
                End If

                AddHandler DirectCast(ctl, TextBox).TextChanged, AddressOf ControlsChanged
            End If
            If TypeOf ctl Is ComboBox Then
                AddHandler DirectCast(ctl, ComboBox).SelectedValueChanged, AddressOf ControlsChanged
            End If
            ' Both ValueChanged and KeyDown mark the form dirty, so any key pressed in the picker
            ' counts as an edit even if the value stays the same.
            If TypeOf ctl Is NullableDateTimePicker2 Then
                AddHandler DirectCast(ctl, NullableDateTimePicker2).ValueChanged, AddressOf ControlsChanged
                AddHandler DirectCast(ctl, NullableDateTimePicker2).KeyDown, AddressOf ControlsChanged
            End If
            If TypeOf ctl Is RadioButton Then
                AddHandler DirectCast(ctl, RadioButton).CheckedChanged, AddressOf ControlsChanged
            End If
            ' MaskedTextBox derives from TextBoxBase, not TextBox, so it needs its own check; it
            ' gets a change handler but no key filter.
            If TypeOf ctl Is MaskedTextBox Then
                AddHandler DirectCast(ctl, MaskedTextBox).TextChanged, AddressOf ControlsChanged
            End If
        Next
    End Sub
    ''' <summary>
    ''' Makes Enter act as Tab and Shift+Enter as Shift+Tab. It is skipped when the active control's
    ''' ToString text contains "DataGridView" or "dgv", so grids keep their own Enter handling.
    ''' </summary>
    Private Sub FrmKYSHoshoEnt_KeyDown(sender As Object, e As KeyEventArgs)
        Dim ctlControl As Control = Me.ActiveControl
        Dim strControlName As String = ""
        If ctlControl IsNot Nothing Then
            strControlName = ctlControl.ToString
        End If

        ' データグリッドビューの場合は対象外
        If Not (strControlName.Contains("DataGridView") Or strControlName.Contains("dgv")) Then

            If e.KeyCode = Keys.Enter Then
                ' ProcessTabKey(True) moves focus forward. Setting Handled stops the Enter key
                ' from reaching the control.
                ProcessTabKey(Not e.Shift)
                e.Handled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each of these key filters creates a fresh Common and hands the event to its routine of the
    ''' same name, which decides what input to allow.
    ''' </summary>
    Private Sub TextBox_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim cmnLogic As New Common

        ' テキストボックスに入力可能な制御
        cmnLogic.TextBox_KeyPress(sender, e)
    End Sub
    Private Sub NumericText_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim cmnLogic As New Common

        ' テキストボックスに入力可能な制御
        cmnLogic.NumericText_KeyPress(sender, e)
    End Sub
    Private Sub NumericHyphenText_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim cmnLogic As New Common

        ' テキストボックスに入力可能な制御
        cmnLogic.NumericHyphenText_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' Checks the logged-in user for the right "KEIYAKUSHA_02". Without it, every control at any
    ''' depth whose name contains "btn" is disabled. btnEnd is then re-enabled in every case, so the
    ''' form can always be closed.
    ''' </summary>
    Private Sub SosaKengen()
        Dim cmnLogic As New Common

        If Not cmnLogic.isSosakengen(sLoginInfo.LoginUserID, "KEIYAKUSHA_02") Then
            For Each cnt As Control In cmnLogic.GetAllControls(Me)
                If cnt.Name.Contains("btn") Then
                    cnt.Enabled = False
                End If
            Next
        End If
        btnEnd.Enabled = True
    End Sub

    ''' <summary>
    ''' Fills the title combo and the two division combos from the TEL_KBN and MAIL_KBN kinds. Init
    ''' and the display routines select items by index or value, so they depend on these items.
    ''' </summary>
    Private Sub SetCmb()
        ' 敬称コンボ
        Common.SetComboBox.SetCmbKeisho(cmbHosho_Keisho)
        Common.SetComboBox.SetCmbKbn(cmbP_TelKbn, False, enumKbnSbt.TEL_KBN, 0)
        Common.SetComboBox.SetCmbKbn(cmbP_MailKbn, False, enumKbnSbt.MAIL_KBN, 0)
    End Sub

    ''' <summary>
    ''' Shared handler for every wired control; it only ever sets the flag to True.
    ''' </summary>
    Private Sub ControlsChanged(sender As Object, e As EventArgs)
        _flgDirty = True
    End Sub

    ''' <summary>
    ''' 項目初期化
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Init()
        ' Clears controls by name. Names containing "lbl" or "txt" get empty text, "cmb" names
        ' move to their first item, and the gender group resets to the men option. Because of the
        ' ElseIf order, a name containing both "txt" and "cmb" is only cleared as text.
        Dim cmnLogic As New Common
        For Each ctl As Control In cmnLogic.GetAllControls(Me)
            If ctl.Name.Contains("lbl") Or ctl.Name.Contains("txt") Then
                ' "" rather than Nothing: Mono's MaskedTextBox (the postal codes) throws on a Nothing text.
                ctl.Text = ""
            ElseIf ctl.Name.Contains("cmb") Then
                ' Needs at least one item in the combo. An empty combo would throw here, and the
                ' calling mode routine's catch would show E0028.
                DirectCast(ctl, ComboBox).SelectedIndex = 0
                ctl.Controls.Clear()
            ElseIf ctl.Name.Contains("grpGENDER") Then
                optMen.Checked = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' 初期表示(追加時)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetIns() As Boolean
        ' Add mode: sets the caption, blanks every field and puts focus on the relation box.
        Try
            Me.Text = "保証人(登録)"
            _strDefaultFormText = "保証人(登録)"

            Call Init()

            txtRELATION.Focus()

            Return True
        Catch ex As Exception
            Dim msgLogic As New CommonMsg
            msgLogic.DispMsg("E0028", Me.Text, "初期表示", "", "", "", "")
            Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' 初期表示(更新時)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetUpd() As Boolean
        Try
            Me.Text = "保証人(更新)"
            _strDefaultFormText = "保証人(更新)"

            Call Init()

            ' The source depends on _blnKeiyakuEntFlg: the parent's temp table, or the database
            ' row. The dirty flag is cleared only after a successful fill, because filling raised
            ' ControlsChanged.
            If _blnKeiyakuEntFlg Then
                If Not GetKYS_HOSHO_Temp() Then
                    ' On failure the lookup routine has already shown its own message; focus is
                    ' left where it was.
                    Return False
                Else
                    _flgDirty = False
                End If
            Else
                If Not GetKYS_HOSHO() Then
                    Return False
                Else
                    _flgDirty = False
                End If
            End If


            txtRELATION.Focus()

            Return True
        Catch ex As Exception
            Dim msgLogic As New CommonMsg
            msgLogic.DispMsg("E0028", Me.Text, "初期表示", "", "", "", "")
            Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 初期表示(削除時)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetDel() As Boolean
        Try
            Me.Text = "保証人(削除)"
            _strDefaultFormText = "保証人(削除)"
            Call Init()
            ' Uses the same two sources as SetUpd. The controls are then locked whatever the fill
            ' returned: only controls whose names contain "btnExc" or "btnEnd" stay enabled.
            If _blnKeiyakuEntFlg Then
                GetKYS_HOSHO_Temp()
            Else
                GetKYS_HOSHO()
            End If

            Dim cmnLogic As New Common
            For Each ctl As Control In cmnLogic.GetAllControls(Me)
                If Not ctl.Name.Contains("btnExc") AndAlso Not ctl.Name.Contains("btnEnd") Then
                    ctl.Enabled = False
                End If
            Next


            txtRELATION.Focus()

            Return True
        Catch ex As Exception
            Dim msgLogic As New CommonMsg
            msgLogic.DispMsg("E0028", Me.Text, "初期表示", "", "", "", "")
            Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 契約者保証人情報取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetKYS_HOSHO() As Boolean
        ' Reads the row with logical-delete flag DFG = 0 that matches _KYS_ID and _SEQ_NO, passed
        ' as parameters. No row shows E0022 and returns False. A display failure shows E0028.
        ' Otherwise the row's UPDATETIME is stored as a formatted string in _beforeUpdateTime.
        Dim msgLogic As New CommonMsg
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim cmnFormat As New CommonFormat
            Dim sql As New Text.StringBuilder

            sql.Append("SELECT a.*")
            sql.Append(" FROM M_KYS_HOSHO a")
            sql.Append(" WHERE a.DFG = " & CStr(0))       '論理削除フラグ(OFF)
            sql.Append(" AND a.KYS_ID = @KYS_ID")
            sql.Append(" AND a.SEQ_NO = @SEQ_NO")
            Dim param As DataTable = CreateParamDataTable()
            AddParamDataTable(param, "@KYS_ID", SqlDbType.Int, _KYS_ID)
            ' KYS_ID is bound as Int and SEQ_NO as SmallInt.
            AddParamDataTable(param, "@SEQ_NO", SqlDbType.SmallInt, _SEQ_NO)
            Dim dt As DataTable = GetDataTable(sql.ToString, param)

            ' At DEBUG log level, the executed command text with its parameters is written at Info
            ' level.
            If csLog4NetLvl.Equals("DEBUG") Then
                log.Info(mdlCommandTextWithParameters)
            End If

            ' If more than one row matches, only the first is shown.
            If dt.Rows.Count = 0 Then
                msgLogic.DispMsg("E0022", _strDefaultFormText, "契約者保証人マスタ", "", "", "", "")
                'ボタン非活性用
                Return False
            Else
                If Not DispKYSHosho(dt.Rows(0)) Then
                    msgLogic.DispMsg("E0028", _strDefaultFormText, "契約者保証人情報の表示", "", "", "", "")
                    Return False
                End If

                ' A null UPDATETIME would make CDate throw. The catch then shows the retrieval
                ' error even though the controls are already filled.
                _beforeUpdateTime = cmnFormat.CNGStringDateTime(CDate(dt.Rows(0)("UPDATETIME")))

                Return True
            End If

        Catch ex As Exception
            msgLogic.DispMsg("E0028", _strDefaultFormText, "契約者保証人マスタの取得", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies each column to its control with ToString, so DBNull becomes "". Any failure, such as
    ''' a missing column or a non-numeric GENDER, is logged and returns False; the caller shows the
    ''' message.
    ''' </summary>
    Private Function DispKYSHosho(dr As DataRow) As Boolean
        Try
            Me.txtRELATION.Text = dr("RELATION").ToString
            Me.txtHOSHO_MEI.Text = dr("HOSHO_MEI").ToString
            Me.txtHOSHO_MEI_KANA.Text = dr("HOSHO_MEI_KANA").ToString
            ' The stored title must match a combo item's text exactly to be selected.
            ' The stored title is picked by its text: the items are DataRowViews, so setting SelectedItem to the
            ' text matches none, and Mono then clears the selection (Windows keeps the first item).
            Me.cmbHosho_Keisho.SelectedIndex = Math.Max(Me.cmbHosho_Keisho.FindStringExact(dr("HOSHO_KEISHO").ToString), 0)

            ' 性別
            If Not String.IsNullOrWhiteSpace(dr("GENDER").ToString) Then
                ' GENDER 1 selects men, any other integer (for example 2) selects women, and a
                ' blank value selects men. Text that is not an integer throws, and the method
                ' returns False.
                If Integer.Parse(dr("GENDER")).Equals(1) Then
                    optMen.Checked = True
                    optWomen.Checked = False
                Else
                    optMen.Checked = False
                    optWomen.Checked = True
                End If
            Else
                optMen.Checked = True
                optWomen.Checked = False
            End If

            Me.txtPOST_CD.Text = dr("POST_CD").ToString
            Me.txtADDR1.Text = dr("ADDR1").ToString
            Me.txtADDR2.Text = dr("ADDR2").ToString
            Me.txtADDR3.Text = dr("ADDR3").ToString
            Me.txtTEL1.Text = dr("TEL1").ToString
            Me.txtTEL2.Text = dr("TEL2").ToString
            Me.txtMOBILE1.Text = dr("MOBILE1").ToString
            Me.txtMOBILE2.Text = dr("MOBILE2").ToString
            Me.txtFAX.Text = dr("FAX").ToString
            Me.txtMAIL.Text = dr("MAIL").ToString
            Me.txtMOBILE_MAIL.Text = dr("MOBILE_MAIL").ToString

            ' A blank division is passed as "" instead of DBNull; otherwise the stored value goes
            ' in unchanged, so it must equal an item's value to be selected.
            Me.cmbP_TelKbn.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr("P_TEL_KBN").ToString),
                                               "",
                                               dr("P_TEL_KBN")
                                              )
            Me.cmbP_MailKbn.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr("P_MAIL_KBN").ToString),
                                                "",
                                                dr("P_MAIL_KBN")
                                               )
            Me.txtBIRTH_DATE.Text = dr("BIRTH_DATE").ToString
            Me.txtBiko.Text = dr("BIKO").ToString
            Me.txtKINMU_MEI.Text = dr("KINMU_MEI").ToString
            Me.txtKINMU_MEI_KANA.Text = dr("KINMU_MEI_KANA").ToString
            Me.txtKINMU_POST_CD.Text = dr("KINMU_POST_CD").ToString
            Me.txtKINMU_ADDR1.Text = dr("KINMU_ADDR1").ToString
            Me.txtKINMU_ADDR2.Text = dr("KINMU_ADDR2").ToString
            Me.txtKINMU_ADDR3.Text = dr("KINMU_ADDR3").ToString
            Me.txtKINMU_TEL1.Text = dr("KINMU_TEL1").ToString
            Me.txtKINMU_TEL2.Text = dr("KINMU_TEL2").ToString
            Me.txtKINMU_FAX.Text = dr("KINMU_FAX").ToString
            Me.txtKINMU_GYOSHU.Text = dr("KINMU_GYOSHU").ToString
            Me.txtKINMU_BUSHO_YAKU.Text = dr("KINMU_BUSHO_YAKU").ToString
            Me.txtKINMU_JOIN_YM.Text = dr("KINMU_JOIN_YM").ToString
            Me.txtKINMU_ENTRY_DATE.Text = dr("KINMU_ENTRY_DATE").ToString

            Return True

        Catch ex As Exception
            Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 契約者保証人情報取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetKYS_HOSHO_Temp() As Boolean
        ' Reads from the table handed in by the parent form. Zero rows shows E0022 and returns
        ' False. If the table is Nothing, reading Rows throws, and the catch shows E0028.
        Dim msgLogic As New CommonMsg
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            If _tempKYSHoshoDt.Rows.Count = 0 Then
                msgLogic.DispMsg("E0022", _strDefaultFormText, "契約者保証人情報", "", "", "", "")
                Return False
            Else
                ' The whole table is passed, because each field is stored as its own row.
                If Not DispKYSHosho_Temp(_tempKYSHoshoDt) Then
                    msgLogic.DispMsg("E0028", _strDefaultFormText, "契約者保証人情報の表示", "", "", "", "")
                    Return False
                End If

                Return True
            End If
        Catch ex As Exception
            msgLogic.DispMsg("E0028", _strDefaultFormText, "契約者保証人情報の取得", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The table holds one row per field: column "bindName" carries the "@"-prefixed parameter name
    ''' and column "value" carries the field's value. A name that is not present yields "", so a
    ''' missing field clears its control instead of failing.
    ''' </summary>
    Private Function DispKYSHosho_Temp(dt As DataTable) As Boolean
        Try
            Me.txtRELATION.Text = GetDtValue(dt, "@RELATION")
            Me.txtHOSHO_MEI.Text = GetDtValue(dt, "@HOSHO_MEI")
            Me.txtHOSHO_MEI_KANA.Text = GetDtValue(dt, "@HOSHO_MEI_KANA")
            Me.cmbHosho_Keisho.SelectedIndex = Math.Max(Me.cmbHosho_Keisho.FindStringExact(GetDtValue(dt, "@HOSHO_KEISHO").ToString), 0)

            ' Same mapping as DispKYSHosho, folded into one test; OrElse keeps Integer.Parse away
            ' from a blank value. Examples: "" gives men, "1" gives men, "2" gives women, and "x"
            ' throws, so the method returns False.
            If String.IsNullOrWhiteSpace(GetDtValue(dt, "@GENDER")) OrElse (Integer.Parse(GetDtValue(dt, "@GENDER")).Equals(1)) Then
                optMen.Checked = True
                optWomen.Checked = False
            Else
                optMen.Checked = False
                optWomen.Checked = True
            End If
            Me.txtPOST_CD.Text = GetDtValue(dt, "@POST_CD")
            Me.txtADDR1.Text = GetDtValue(dt, "@ADDR1")
            Me.txtADDR2.Text = GetDtValue(dt, "@ADDR2")
            Me.txtADDR3.Text = GetDtValue(dt, "@ADDR3")
            Me.txtTEL1.Text = GetDtValue(dt, "@TEL1")
            Me.txtTEL2.Text = GetDtValue(dt, "@TEL2")
            Me.txtMOBILE1.Text = GetDtValue(dt, "@MOBILE1")
            Me.txtMOBILE2.Text = GetDtValue(dt, "@MOBILE2")
            Me.txtFAX.Text = GetDtValue(dt, "@FAX")
            Me.txtMAIL.Text = GetDtValue(dt, "@MAIL")
            Me.txtMOBILE_MAIL.Text = GetDtValue(dt, "@MOBILE_MAIL")
            ' The value passed here is always a String, whereas the database path passes the
            ' column's own type.
            Me.cmbP_TelKbn.SelectedValue = IIf(String.IsNullOrWhiteSpace(GetDtValue(dt, "@P_TEL_KBN")),
                                               "", GetDtValue(dt, "@P_TEL_KBN")
                                              )
            Me.cmbP_MailKbn.SelectedValue = IIf(String.IsNullOrWhiteSpace(GetDtValue(dt, "@P_MAIL_KBN")),
                                                "", GetDtValue(dt, "@P_MAIL_KBN")
                                               )

            Me.txtBIRTH_DATE.Text = GetDtValue(dt, "@BIRTH_DATE")
            Me.txtBiko.Text = GetDtValue(dt, "@BIKO")

            Me.txtKINMU_MEI.Text = GetDtValue(dt, "@KINMU_MEI")
            Me.txtKINMU_MEI_KANA.Text = GetDtValue(dt, "@KINMU_MEI_KANA")
            Me.txtKINMU_POST_CD.Text = GetDtValue(dt, "@KINMU_POST_CD")
            Me.txtKINMU_ADDR1.Text = GetDtValue(dt, "@KINMU_ADDR1")
            Me.txtKINMU_ADDR2.Text = GetDtValue(dt, "@KINMU_ADDR2")
            Me.txtKINMU_ADDR3.Text = GetDtValue(dt, "@KINMU_ADDR3")
            Me.txtKINMU_TEL1.Text = GetDtValue(dt, "@KINMU_TEL1")
            Me.txtKINMU_TEL2.Text = GetDtValue(dt, "@KINMU_TEL2")
            Me.txtKINMU_FAX.Text = GetDtValue(dt, "@KINMU_FAX")
            Me.txtKINMU_GYOSHU.Text = GetDtValue(dt, "@KINMU_GYOSHU")
            Me.txtKINMU_BUSHO_YAKU.Text = GetDtValue(dt, "@KINMU_BUSHO_YAKU")
            Me.txtKINMU_JOIN_YM.Text = GetDtValue(dt, "@KINMU_JOIN_YM")
            Me.txtKINMU_ENTRY_DATE.Text = GetDtValue(dt, "@KINMU_ENTRY_DATE")
            Return True
        Catch ex As Exception
            Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the "value" of the first row whose bindName equals strBindName, or "" if none
    ''' matches or the value is DBNull. strBindName is placed inside single quotes in the filter, so
    ''' it must not contain a quote; every caller here passes a fixed literal.
    ''' </summary>
    Private Function GetDtValue(dt As DataTable, strBindName As String) As String
        Dim strRet As String = String.Empty
        Dim ary() As DataRow

        ary = dt.Select("bindName = '" & strBindName & "'")
        If ary.Length > 0 Then strRet = ary(0).Item("value").ToString

        Return strRet
    End Function

End Class
