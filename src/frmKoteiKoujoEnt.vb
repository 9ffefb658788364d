' Runs a single-record editor for fixed deduction rows in T_FIX_KOUJO, opened from
' frmKoteiKoujoList in a mode chosen by the constructor: 1 inserts a new row, 2 edits one and 3
' marks one as deleted. On load the form wires key and change handlers, fills the combo boxes,
' applies the permission check and then runs SetIns, SetUpd or SetDel; edit and delete read the
' row through GetKoteiKoujo, which also remembers its UPDATETIME. Edits set _flgDirty, and after
' _flgFirstDisp is set, changes to the tax class, tax rate and deduction amount recompute the tax
' amount through TaxGakuChanged. The execute button asks for confirmation, validates, writes
' operation log entries and then runs InsertSQL, UpdateSQL or DeleteSQL in one transaction on the
' shared connection; update and delete first lock the row and compare its UPDATETIME with the
' remembered value. On success the parent list is searched again and this form closes, which
' re-enables the parent.
Imports System.Text
Imports System.ComponentModel
Imports System.Data.SqlClient

''' <summary>
''' 固定控除登録画面
''' </summary>
Public Class frmKoteiKoujoEnt
    '実行モード(1:登録、2:編集、3:削除)
    Private ReadOnly intMode As Integer

    'ログ名
    Private ReadOnly _log4netLogName As String = "固定控除登録"

    ''' <summary>
    ''' Title used in every message box; starts as the designer title and is then replaced by the
    ''' mode-specific title in SetIns, SetUpd or SetDel.
    ''' </summary>
    Dim _strDefaultFormText As String
    ''' <summary>
    ''' Parent list form; it is re-enabled when this form closes or is disposed, and it is searched
    ''' again after a successful save.
    ''' </summary>
    Dim _frmKoteiKoujoList As frmKoteiKoujoList

    '固定控除ID
    Private _fixKoteiID As Integer

    'データ変更フラグ
    Private _flgDirty As Boolean = False
    Private _ShowOwnerKensaku As Boolean = False
    ''' <summary>
    ''' Backing field of ShowBukkenKensaku; while it is True, btnBukkenSearch_Click opens no further
    ''' search window.
    ''' </summary>
    Private _ShowBukkenKensaku As Boolean = False
    ''' <summary>
    ''' Stays False until Load has finished, so the combo SelectedIndexChanged events fired while
    ''' SetCmb, Init and DispKoteiKoujo fill the controls skip the tax handlers.
    ''' </summary>
    Private _flgFirstDisp As Boolean = False

    '更新前処理日時
    Private _beforeUpdateTime As String

    '物件番号
    Private _bukkenNO As String

    '部屋番号
    Private _roomNO As String

    '前の処理物件番号
    Private _beforeBukkenNo As String = ""

    '送り側
    Public Sub New(frmOya As frmKoteiKoujoList, mode As Integer, Optional fixKoujoID As Object = Nothing, Optional bukkenNO As Object = Nothing, Optional roomNO As Object = Nothing)

        intMode = mode
        ' The optional arguments default to Nothing, which CInt turns into 0 and CStr leaves as
        ' Nothing, so in insert mode without presets the ID is 0 and the strings fail the
        ' IsNullOrWhiteSpace checks in SetIns.
        _fixKoteiID = CInt(fixKoujoID)
        _bukkenNO = CStr(bukkenNO)
        _roomNO = CStr(roomNO)

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _frmKoteiKoujoList = frmOya
        ' Captured after InitializeComponent so it holds the designer title until a mode method
        ' overwrites it.
        _strDefaultFormText = Me.Text
    End Sub

    Private Sub FrmKoteiKoujoEnt_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' KeyPreview lets the form-level KeyDown handler see Enter before the focused control
        ' does, so Enter can move focus like Tab.
        Me.KeyPreview = True
        AddHandler Me.KeyDown, AddressOf FrmKoteiKoujoEnt_KeyDown

        'ボタン、テキスト変更イベントセット
        SetEvent(Me.Controls)

        'ログオブジェクト生成
        CreateCustomLog(_log4netLogName)

        ' Combos are filled before the mode methods run because Init sets each combo's
        ' SelectedIndex to 0 and DispKoteiKoujo assigns SelectedValue, both of which need the item
        ' lists to exist.
        SetCmb()

        '操作権限絡み制御
        SosaKengen()

        Dim csMsg As New CommonMsg()

        'モード別の画面設定
        Select Case intMode
            Case 1
                '登録
                SetIns()
            Case 2
                '編集
                SetUpd()
            Case 3
                '削除
                SetDel()
            ' A mode outside 1 to 3 only shows the error; the form still opens without Init having
            ' cleared its controls.
            Case Else
                csMsg.DispMsg("E0028", Me.Text, "処理モードが不正なため固定控除登録の起動", "", "", "", "")
        End Select

        ' Set last, so user changes from now on recompute the tax amount while changes made during
        ' setup did not.
        _flgFirstDisp = True
    End Sub

    ''' <summary>
    ''' Turns Enter into focus navigation everywhere except grids: Enter moves forward, and
    ''' Shift+Enter moves backward because ProcessTabKey(False) goes to the previous control.
    ''' </summary>
    Private Sub FrmKoteiKoujoEnt_KeyDown(sender As Object, e As KeyEventArgs)
        Dim ActiveCtl = Me.ActiveControl
        Dim ActiveCtlName As String = ""
        If ActiveCtl IsNot Nothing Then
            ' The control's ToString starts with its type name, which is how grid controls are
            ' recognized below.
            ActiveCtlName = ActiveCtl.ToString()
        End If

        If Not (ActiveCtlName.Contains("DataGridView") Or ActiveCtlName.Contains("dgv")) Then
            If e.KeyCode = Keys.Enter Then
                Me.ProcessTabKey(Not e.Shift)
                ' Marking the key handled keeps Enter from also reaching the focused control.
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' ボタン、テキスト変更イベントセット
    ''' </summary>
    ''' <param name="Controls"></param>
    Private Sub SetEvent(Controls As Object)
        ' Only the direct children of the passed collection are visited; controls placed inside
        ' panels or group boxes get neither the key filter nor the dirty-flag handler.
        For Each ctr As Control In CType(Controls, IEnumerable)

            If TypeOf ctr Is TextBox Then

                ' The IME mode picks the filter: a text box with IME disabled gets the numeric
                ' filter, any other text box the general one.
                If CType(ctr, TextBox).ImeMode = ImeMode.Disable Then
                    '半角英数字制限
                    AddHandler (CType(ctr, TextBox)).KeyPress, AddressOf NumericText_KeyPress
                Else
                    '半角英数字制限なし
                    AddHandler (CType(ctr, TextBox)).KeyPress, AddressOf TextBox_KeyPress
                End If

                'テキスト変更イベント
                AddHandler (CType(ctr, TextBox)).TextChanged, AddressOf ControlsChanged
            End If

            'TextBox以外
            If TypeOf ctr Is ComboBox Then
                'ComboBox値変更イベント
                AddHandler (CType(ctr, ComboBox)).SelectedValueChanged, AddressOf ControlsChanged
            End If

            ' The date picker is watched through value, text and key events so that typing alone
            ' marks the form dirty; KeyDown passes KeyEventArgs, which the EventArgs-typed handler
            ' accepts.
            If TypeOf ctr Is NullableDateTimePicker2 Then
                'NulableDateTimePicker2値変更イベント
                AddHandler (CType(ctr, NullableDateTimePicker2)).ValueChanged, AddressOf ControlsChanged
                AddHandler (CType(ctr, NullableDateTimePicker2)).TextChanged, AddressOf ControlsChanged
                AddHandler (CType(ctr, NullableDateTimePicker2)).KeyDown, AddressOf ControlsChanged
            End If
        Next
    End Sub


    ''' <summary>
    ''' ASCII文字制限
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim csCom As New Common()

        ' Filtering is delegated to the shared Common helper, with a new instance created for each
        ' key press.
        csCom.TextBox_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' 数字のみ入力可
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub NumericText_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim csCom As New Common()

        ' Same delegation as TextBox_KeyPress, but to the numeric filter wired for text boxes
        ' whose IME is disabled.
        csCom.NumericText_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' 数字とハイフンのみ入力可
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub NumericHyphenText_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim csCom As New Common()

        csCom.NumericHyphenText_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' コントロールの値が変更されたときにフラグを立てる
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ControlsChanged(sender As Object, e As EventArgs)
        ' SaveDataCheck refuses to save in insert and edit modes while this is False; SetUpd
        ' clears it after loading because Init and DispKoteiKoujo fill the controls through these
        ' same events.
        _flgDirty = True

    End Sub

    ''' <summary>
    ''' コンボボックス作成
    ''' </summary>
    Private Sub SetCmb()

        '控除項目作成
        Dim intExcellist As New List(Of Integer)
        intExcellist.Add(9)     '空欄を除外
        ' The selected item value is later sent as @KOUJO_ITEM and, when editing, matched against
        ' the stored KOUJO_ITEM text in DispKoteiKoujo.
        Common.SetComboBox.SetCmbNyukinkoumoku(Me.cmbKOUJO_ITEM, True, intExcellist)

        '税区分作成
        Common.SetComboBox.SetCmbKbn(Me.cmbTAX_KBN, False, 22, 0)

        '税率作成
        Common.SetComboBox.SetCmbTax(Me.cmbTAX_RATE, True)

        '部屋番号リストボックスの初期化
        Me.lstROOM_NO.Items.Clear()

    End Sub

    ''' <summary>
    ''' 操作権限絡みの制御
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SosaKengen()
        Dim csCom As New Common()

        ' Without the KOTEIKOUJO_02 permission for the logged-in user, each control whose name
        ' contains btn is disabled.
        If Not csCom.isSosakengen(sLoginInfo.LoginUserID, "KOTEIKOUJO_02") Then

            Dim allControls As Control()
            allControls = csCom.GetAllControls(Me)

            For Each ctl As Control In allControls
                If ctl.Name.Contains("btn") Then
                    ctl.Enabled = False
                End If

            Next
        End If

        ' The end button is re-enabled after the loop so a user without permission can still close
        ' the form.
        Me.btnEnd.Enabled = True

    End Sub

    ''' <summary>
    ''' 固定控除登録(登録)の表示
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetIns() As Boolean
        ' Any exception shows its message, is logged and returns False; Load does not use the
        ' return value.
        Try
            Me.Text = "固定控除登録(登録)"
            _strDefaultFormText = "固定控除登録(登録)"

            ' Init clears labels and text boxes and resets the combos before the preset values
            ' below are applied.
            Init()

            Dim csControl As New CommonControl()
            Dim bukkenNoData As String = ""
            ' A property number passed from the list pre-fills the property fields; the string
            ' from GetBukkenNo is split on commas, with part 0 used as the ID and part 1 as the
            ' name.
            If Not String.IsNullOrWhiteSpace(_bukkenNO) Then
                Me.txtBUKKEN_NO.Text = _bukkenNO
                ' CInt throws for non-numeric text, which the Catch below reports.
                bukkenNoData = csControl.GetBukkenNo(CInt(txtBUKKEN_NO.Text))
                ' Empty parts are kept, so part 1 exists whenever the result contains a comma;
                ' without one, reading part 1 throws and the Catch handles it.
                Dim bukkenNo() As String = bukkenNoData.Split({","c}, StringSplitOptions.None)

                Me.lblBUKKEN_ID.Text = CStr(IIf(String.IsNullOrWhiteSpace(bukkenNo(0)), "", bukkenNo(0)))
                Me.lblBUKKEN_MEI.Text = CStr(IIf(String.IsNullOrWhiteSpace(bukkenNo(1)), "", bukkenNo(1)))

                ' Room entry becomes usable only once a property is known, the same rule ctlRoomNo
                ' applies later.
                Me.txtROOM_NO.Enabled = True
                Me.btnLst.Enabled = True
                Me.lstROOM_NO.Enabled = True
            End If

            ' A preset room number is resolved against the ID just placed in lblBUKKEN_ID, so this
            ' block depends on the property block above having run.
            If Not String.IsNullOrWhiteSpace(_roomNO) Then
                Me.txtROOM_NO.Text = _roomNO
                bukkenNoData = csControl.GetRoomNo(Me.txtROOM_NO.Text, CInt(lblBUKKEN_ID.Text))
                ' lblROOM_ID keeps the resolved key that InsertSQL later sends as @ROOM_ID; the
                ' text box only shows the number.
                Me.lblROOM_ID.Text = bukkenNoData
            End If

            ' Remembering the property number lets ctlRoomNo tell a real property change from
            ' revalidating the same number, so a room is cleared only on a change.
            _beforeBukkenNo = txtBUKKEN_NO.Text

            '税額：制御
            cmbTAX_RATE.Enabled = False
            ' In insert mode rate and tax amount start disabled; CmbTAX_KBN_SelectedIndexChanged
            ' enables them once a tax class that allows them is chosen.
            txtTAX_GAKU.Enabled = False

            Me.txtKOUJO_DATE_FROM.Focus()

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 固定控除登録(更新)の表示
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetUpd(Optional newOwnerSeikyuID As Integer = -1) As Boolean
        Try
            '2024/09/01 五月雨防止のため早期にテキストを更新
            Me.Text = "固定控除登録(更新)"
            _strDefaultFormText = "固定控除登録(更新)"

            Init()
            ' GetKoteiKoujo reads its key from this text box, so the ID must be placed there after
            ' Init has cleared it.
            Me.txtFIX_KOUJO_ID.Text = CStr(_fixKoteiID)
            If GetKoteiKoujo() Then
                ' Loading fires TextChanged and SelectedValueChanged, so the flag is reset here;
                ' otherwise an unchanged record would pass the no-change check in SaveDataCheck.
                _flgDirty = False
            Else
                ' On load failure the enablement setup below is skipped.
                Return False
            End If

            _beforeBukkenNo = txtBUKKEN_NO.Text

            ' Enablement is applied directly because, on first display, _flgFirstDisp is still
            ' False and the combo handlers did nothing while the row was shown.
            ctlEnabledTaxGaku()

            '税率の制御
            ctlEnabledTaxRate()

            Me.txtKOUJO_DATE_FROM.Focus()

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 固定控除登録(削除)の表示
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetDel() As Boolean
        Try

            '2024/09/01 五月雨防止のため早期にテキストを更新
            Me.Text = "固定控除登録(削除)"
            _strDefaultFormText = "固定控除登録(削除)"

            Init()
            Me.txtFIX_KOUJO_ID.Text = CStr(_fixKoteiID)
            ' The result is kept rather than checked at once so the controls below are disabled
            ' even when loading failed.
            Dim bRet As Boolean = GetKoteiKoujo() 'Me.txtFIX_KOUJO_ID.Textに入力されている固定控除を読み込み

            '削除モードなので全てのコントロールを使用不能に設定する
            Dim cm As New Common()
            Dim allControls As Control()

            '全てのコントロールを取得
            allControls = cm.GetAllControls(Me)

            '全てを使用不能にする(保留)
            For Each ctl As Control In allControls
                '実行ボタン、終了ボタンは除く
                If Not ctl.Name.Contains("btnExc") AndAlso Not ctl.Name.Contains("btnEnd") Then
                    ' Only controls whose names contain btnExc or btnEnd stay enabled, leaving the
                    ' form read-only with just execute and close available.
                    ctl.Enabled = False
                End If
            Next

            ' The failure is reported only after the controls are locked.
            If Not bRet Then
                Return False
            End If

            '実行ボタンにフォーカスを移動する
            Me.btnExc.Focus()

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 値の初期化
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Init()
        ' Controls are matched by name fragment: names containing lbl or txt have their Text
        ' cleared, including txtFIX_KOUJO_ID, which is why SetUpd and SetDel refill it afterwards.
        Dim cm As New Common()
        Dim AllControls As Control() = cm.GetAllControls(Me)
        For Each ctl As Control In AllControls
            If ctl.Name.Contains("lbl") Or ctl.Name.Contains("txt") Then
                ctl.Text = Nothing
            ElseIf ctl.Name.Contains("cmb") Then
                ' Setting index 0 needs at least one item in the combo, which is why SetCmb runs
                ' before any mode method.
                CType(ctl, ComboBox).SelectedIndex = 0
                ' Removes the combo's child controls; its item list is not affected.
                ctl.Controls.Clear()
            End If
        Next
    End Sub

    ''' <summary>
    ''' 固定控除内容取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetKoteiKoujo() As Boolean

        Dim csMsg As New CommonMsg()
        Dim log = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            'データフォーマットオブジェクト
            Dim csFmt As New CommonFormat()

            Dim strSQL As New StringBuilder

            ' LEFT JOINs keep the deduction row even when no property or room matches, leaving
            ' BUKKEN_NO, BUKKEN_MEI and ROOM_NO as DBNull; the room join also demands the same
            ' BUKKEN_ID, so a room of another property is not shown.
            strSQL.Append("SELECT a.*, c.BUKKEN_NO, c.BUKKEN_MEI, d.ROOM_NO ")
            strSQL.Append("FROM T_FIX_KOUJO a ")
            strSQL.Append("LEFT JOIN T_BUKKEN c ON a.BUKKEN_ID = c.BUKKEN_ID ")      '物件名取得
            strSQL.Append("LEFT JOIN T_ROOM d ON a.ROOM_ID = d.ROOM_ID AND a.BUKKEN_ID = d.BUKKEN_ID ")      '部屋番号取得
            strSQL.Append("WHERE a.FIX_KOUJO_ID = @FIX_KOUJO_ID ")

            Dim dtPrm As DataTable = CreateParamDataTable()
            ' The key comes from txtFIX_KOUJO_ID, so callers must fill that box first.
            AddParamDataTable(dtPrm, "@FIX_KOUJO_ID", SqlDbType.Int, Me.txtFIX_KOUJO_ID.Text)

            Dim dt As DataTable = GetDataTable(strSQL.ToString, dtPrm)

            log.Info(mdlCommandTextWithParameters)

            ' No row for the ID shows a message and returns False, which makes SetUpd and SetDel
            ' return False too.
            If dt.Rows.Count = 0 Then
                csMsg.DispMsg("E0022", _strDefaultFormText, "固定控除管理", "", "", "", "")
                Return False
            End If

            '固定控除情報を表示
            If Not DispKoteiKoujo(dt.Rows(0)) Then
                ' A display failure is reported here because DispKoteiKoujo only logs and returns
                ' False.
                csMsg.DispMsg("E0028", _strDefaultFormText, "固定控除管理の表示", "", "", "", "")
                Return False
            End If

            ' UPDATETIME is kept as a formatted string; LockKoteiKoujo formats the locked row's
            ' value the same way and refuses to save when the two differ.
            _beforeUpdateTime = csFmt.CNGStringDateTime(CDate(dt.Rows(0).Item("UPDATETIME")))

            Return True

        Catch ex As Exception
            csMsg.DispMsg("E0028", _strDefaultFormText, "固定控除管理の取得", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 固定控除情報の表示
    ''' </summary>
    ''' <param name="dr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DispKoteiKoujo(dr As DataRow) As Boolean

        Try
            ' Reads each column straight into the controls; a failed conversion anywhere makes the
            ' whole display return False.
            Me.txtFIX_KOUJO_ID.Text = CStr(dr.Item("FIX_KOUJO_ID"))
            Me.txtKOUJO_DATE_FROM.Text = CStr(dr.Item("KOUJO_DATE_FROM"))
            ' The end date uses ToString so a DBNull value becomes an empty box, whereas CStr on
            ' the start date throws on DBNull.
            Me.txtKOUJO_DATE_TO.Text = dr.Item("KOUJO_DATE_TO").ToString

            '項目
            Me.cmbKOUJO_ITEM.SelectedValue = dr.Item("KOUJO_ITEM").ToString

            '控除額
            Me.txtKOUJO_GAKU.Text = Format(dr.Item("KOUJO_GAKU"), "#,0")

            '税区分
            Me.cmbTAX_KBN.SelectedValue = dr.Item("TAX_KBN")
            ' A DBNull or blank rate is mapped to an empty string so the combo can select an
            ' empty-valued entry; otherwise the stored rate is matched against the combo's values
            ' as it is.
            Me.cmbTAX_RATE.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr.Item("TAX_RATE").ToString), "", dr.Item("TAX_RATE"))

            '税額
            If IsDBNull(dr.Item("TAX_GAKU")) Then
                ' A DBNull tax amount leaves the box empty; otherwise it is shown with separators,
                ' so 12345 becomes 12,345.
                Me.txtTAX_GAKU.Text = ""
            Else
                Me.txtTAX_GAKU.Text = Format(dr.Item("TAX_GAKU"), "#,0")
            End If
            Me.txtBUKKEN_NO.Text = CStr(dr.Item("BUKKEN_NO"))
            lblBUKKEN_MEI.Text = CStr(dr.Item("BUKKEN_MEI"))
            lblBUKKEN_ID.Text = CStr(dr.Item("BUKKEN_ID"))
            ' A loaded record has a property, so room entry is enabled just as ctlRoomNo does for
            ' a non-empty property number.
            Me.txtROOM_NO.Enabled = True
            Me.btnLst.Enabled = True
            Me.lstROOM_NO.Enabled = True
            Me.txtROOM_NO.Text = dr.Item("ROOM_NO").ToString
            ' The room key goes to lblROOM_ID, which UpdateSQL sends as @ROOM_ID.
            Me.lblROOM_ID.Text = dr.Item("ROOM_ID").ToString
            txtBIKO.Text = dr.Item("BIKO").ToString

            Return True
        Catch ex As Exception
            ' Only logs; GetKoteiKoujo shows the message for this failure.
            log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 物件番号入力チェック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub txtBUKKEN_NO_Validating(sender As Object, e As CancelEventArgs) Handles txtBUKKEN_NO.Validating
        Dim csComControl As New CommonControl()
        Dim csMsg As New CommonMsg()
        ' A non-empty number that GetBukkenNo cannot resolve cancels validation so focus stays in
        ' the box; empty input passes and is handled in txtBUKKEN_NO_Validated.
        If Not String.IsNullOrWhiteSpace(Me.txtBUKKEN_NO.Text) AndAlso String.IsNullOrWhiteSpace(csComControl.GetBukkenNo(CInt(Me.txtBUKKEN_NO.Text))) Then
            csMsg.DispMsg("E0100", _strDefaultFormText, Me.txtBUKKEN_NO.Text, "物件情報", "", "", "")
            Me.txtBUKKEN_NO.SelectAll()
            ' Cancelling keeps focus here, and txtBUKKEN_NO_Validated does not run for this
            ' attempt.
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' 部屋番号入力チェック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub txtROOM_NO_Validating(sender As Object, e As CancelEventArgs) Handles txtROOM_NO.Validating
        Dim csComControl As New CommonControl()
        Dim csMsg As New CommonMsg()
        Dim ROOMNo As String = ""
        If Not String.IsNullOrWhiteSpace(Me.txtROOM_NO.Text) Then
            ' The room number is looked up within the property held in lblBUKKEN_ID; a blank
            ' result cancels validation and keeps focus.
            ROOMNo = csComControl.GetRoomNo(Me.txtROOM_NO.Text, CInt(lblBUKKEN_ID.Text))
            If String.IsNullOrWhiteSpace(ROOMNo) Then
                csMsg.DispMsg("E0100", _strDefaultFormText, Me.txtROOM_NO.Text, "部屋情報", "", "", "")
                Me.txtROOM_NO.SelectAll()
                e.Cancel = True
            End If
        End If
        ' The ID label is overwritten on every validation: with the resolved key, or with an empty
        ' string when the box is blank or the room is unknown.
        lblROOM_ID.Text = ROOMNo
    End Sub

    ''' <summary>
    ''' 部屋番号リストを取得
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnLst_Click(sender As Object, e As EventArgs) Handles btnLst.Click
        Dim comsql As New StringBuilder
        Dim comdt As New Data.DataTable

        comsql.Clear()
        ' Lists only rooms of the current property whose DFG is 0, the value SetKoteiKoujo writes
        ' for live rows.
        comsql.Append("SELECT ROOM_NO ")
        comsql.Append("FROM T_ROOM ")
        comsql.Append("WHERE BUKKEN_ID = @BUKKEN_ID ")
        comsql.Append("AND DFG = 0")

        comdt = CreateParamDataTable()
        AddParamDataTable(comdt, "@BUKKEN_ID", SqlDbType.Int, Me.lblBUKKEN_ID.Text)
        Dim dt As Data.DataTable = GetDataTable(comsql.ToString, comdt)

        ' The command text is logged only when the configured level is DEBUG.
        If csLog4NetLvl.Equals("DEBUG") Then
            log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Info(mdlCommandTextWithParameters)
        End If

        '部屋番号があればリストボックス表示
        If dt.Rows.Count > 0 Then

            'リストボックスの高さが130大きい時は130にする
            If (dt.Rows.Count + 2) * 17 < 130 Then
                lstROOM_NO.Height = (dt.Rows.Count + 2) * 17
            Else
                lstROOM_NO.Height = 130
            End If

            lstROOM_NO.Visible = True
            lstROOM_NO.Enabled = True
            ' With DisplayMember set to ROOM_NO, the list's Text returns the selected room number,
            ' which the click and key handlers copy into txtROOM_NO.
            lstROOM_NO.DataSource = dt
            lstROOM_NO.DisplayMember = "ROOM_NO"
            ' When the property has no rooms, the list stays as it was and nothing is shown.
            lstROOM_NO.Focus()
        End If
    End Sub

    Private Sub lstROOM_NO_Click(sender As Object, e As EventArgs) Handles lstROOM_NO.Click
        ' Copies the chosen number and returns focus to the room box, so leaving it later runs
        ' txtROOM_NO_Validating on the new value.
        txtROOM_NO.Text = lstROOM_NO.Text
        txtROOM_NO.Focus()
        lstROOM_NO.Visible = False
    End Sub

    Private Sub lstROOM_NO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lstROOM_NO.KeyPress
        ' Any key press, not only Enter, copies the current item and hides the list; focus is not
        ' moved here.
        txtROOM_NO.Text = lstROOM_NO.Text
        lstROOM_NO.Visible = False
    End Sub

    Private Sub lstROOM_NO_Leave(sender As Object, e As EventArgs) Handles lstROOM_NO.Leave
        lstROOM_NO.Visible = False
        ' Leaving the list hides it and puts its Top back to 364 for the next display.
        lstROOM_NO.Top = 364
    End Sub

    Private Sub btnBukkenSearch_Click(sender As Object, e As EventArgs) Handles btnBukken.Click

        ' A new search window is opened only when none is flagged as shown; it gets this form as
        ' owner and as constructor argument.
        If Not Me.ShowBukkenKensaku Then
            Dim frmBukkenKensaku As New frmBukken_kensaku(Me, -1)

            frmBukkenKensaku.Owner = Me
            frmBukkenKensaku.Show()
            frmBukkenKensaku.Activate()

        End If

        ' The form is disabled whether or not a new search window was opened.
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' 物件編集時のプロパティ
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ShowBukkenKensaku() As Boolean
        Get
            Return _ShowBukkenKensaku
        End Get
        Set(ByVal value As Boolean)
            _ShowBukkenKensaku = value
        End Set
    End Property

    ''' <summary>
    ''' 画面に物件検索画面の結果を取得する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub txtBUKKEN_NO_Validated(sender As Object, e As EventArgs) Handles txtBUKKEN_NO.Validated
        Dim csComControl As New CommonControl()
        If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
            ' Reached after Validating accepted the number, so the lookup normally returns a
            ' comma-separated string whose first two parts fill the ID and name labels.
            Dim bukkenNo() As String = csComControl.GetBukkenNo(CInt(Me.txtBUKKEN_NO.Text)).Split({","c}, StringSplitOptions.None)

            Me.lblBUKKEN_ID.Text = CStr(IIf(String.IsNullOrWhiteSpace(bukkenNo(0)), "", bukkenNo(0)))
            Me.lblBUKKEN_MEI.Text = CStr(IIf(String.IsNullOrWhiteSpace(bukkenNo(1)), "", bukkenNo(1)))
        Else
            Me.lblBUKKEN_ID.Text = ""
            Me.lblBUKKEN_MEI.Text = ""
            ' Clearing the property also resets the remembered number, so any later entry counts
            ' as a change in ctlRoomNo.
            _beforeBukkenNo = ""
        End If

        ' ctlRoomNo must run before _beforeBukkenNo is updated below, since it compares the new
        ' number with the previous one.
        ctlRoomNo()

        ' The remembered number is updated only after the comparison; swapping these steps would
        ' stop the room from being cleared when the property changes.
        If _beforeBukkenNo <> txtBUKKEN_NO.Text Then
            _beforeBukkenNo = txtBUKKEN_NO.Text
        End If

    End Sub

    ''' <summary>
    ''' Takes the search result as a late-bound Object and reads its BukkenNO, BukkenMei and
    ''' BukkenID members; an object without them throws at run time.
    ''' </summary>
    Public Sub txtBUKKEN_NO_Edit(sBukkenList As Object)

        Me.txtBUKKEN_NO.Text = sBukkenList.BukkenNO
        Me.lblBUKKEN_MEI.Text = sBukkenList.BukkenMei
        Me.lblBUKKEN_ID.Text = sBukkenList.BukkenID

        '部屋番号の制御
        ctlRoomNo()

        ' Same ordering as in txtBUKKEN_NO_Validated: ctlRoomNo compares first, then the
        ' remembered number is updated.
        If _beforeBukkenNo <> txtBUKKEN_NO.Text Then
            _beforeBukkenNo = txtBUKKEN_NO.Text
        End If

    End Sub

    ''' <summary>
    ''' With a property number, room entry is enabled and a room entered for a different earlier
    ''' property is cleared; for example changing 100 to 200 clears room 101, while revalidating 100
    ''' keeps it. Without a property number, room fields are emptied and disabled.
    ''' </summary>
    Private Sub ctlRoomNo()
        '部屋番号の制御
        If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then

            'コントロール全てを有効にする
            Me.txtROOM_NO.Enabled = True
            Me.btnLst.Enabled = True
            Me.lstROOM_NO.Enabled = True

            If _beforeBukkenNo <> txtBUKKEN_NO.Text Then
                If Not String.IsNullOrWhiteSpace(txtROOM_NO.Text) Then
                    ' The ID is cleared together with the number so a room key of the old property
                    ' is not saved.
                    txtROOM_NO.Text = ""
                    lblROOM_ID.Text = ""
                End If
            End If

        Else

            'クリア
            Me.txtROOM_NO.Text = ""
            Me.lblROOM_ID.Text = ""

            'コントロール全てを使用不可にする
            Me.txtROOM_NO.Enabled = False
            Me.btnLst.Enabled = False
            Me.lstROOM_NO.Enabled = False
        End If
    End Sub

    Private Sub CmbTAX_RATE_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTAX_RATE.SelectedIndexChanged

        '税率が変更されたときの計算
        If _flgFirstDisp Then
            TaxGakuChanged()
        End If

    End Sub

    Private Sub CmbTAX_KBN_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTAX_KBN.SelectedIndexChanged

        ' Order matters: enablement is set first, and for a non-consumption class
        ' ctlEnabledTaxRate resets the rate to its first item before TaxGakuChanged recomputes, so
        ' the amount follows the reset rate.
        If Me._flgFirstDisp Then
            '税率の制御
            ctlEnabledTaxRate()

            '税額の制御
            ctlEnabledTaxGaku()

            '税率が変更されたときの計算
            TaxGakuChanged()
        End If

    End Sub

    ''' <summary>
    ''' 税率の制御
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ctlEnabledTaxRate()

        '税区分=消費税 の時
        If Me.cmbTAX_KBN.SelectedValue.ToString = CStr(2) Then
            ' Only tax class value 2 makes the rate editable.
            Me.cmbTAX_RATE.Enabled = True
        Else
            ' Any other class resets the rate to the first item, which also fires
            ' CmbTAX_RATE_SelectedIndexChanged, and then locks it.
            Me.cmbTAX_RATE.SelectedIndex = 0
            Me.cmbTAX_RATE.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' 税額の制御
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ctlEnabledTaxGaku()

        ' The tax amount box is editable for class values 2 and 3 and disabled otherwise; its text
        ' is not cleared here.
        Dim strTAX_KBN As String = Me.cmbTAX_KBN.SelectedValue.ToString

        '税区分=消費税 または 課税 の時
        If strTAX_KBN = CStr(2) OrElse strTAX_KBN = CStr(3) Then
            Me.txtTAX_GAKU.Enabled = True
        Else
            Me.txtTAX_GAKU.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' 税額計算
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub TaxGakuChanged()
        Dim strTAX_KBN As String = Me.cmbTAX_KBN.SelectedValue.ToString

        ' Nothing is changed while no tax class value is selected.
        If Not String.IsNullOrWhiteSpace(strTAX_KBN) Then
            '課税の時は手動入力なので計算しない
            If Integer.Parse(strTAX_KBN).Equals(2) Then
                ' A blank deduction amount or blank rate empties the tax box instead of
                ' calculating.
                If Not String.IsNullOrWhiteSpace(Me.txtKOUJO_GAKU.Text) _
                AndAlso Not String.IsNullOrWhiteSpace(Me.cmbTAX_RATE.SelectedValue.ToString) Then
                    ' Decimal.Parse accepts the comma-formatted text written by
                    ' txtKOUJO_GAKU_Validated, such as 10,000; CalcTax gets that amount and the
                    ' integer rate, and its result is shown with separators.
                    Me.txtTAX_GAKU.Text = Format(CalcTax(Decimal.Parse(Me.txtKOUJO_GAKU.Text), Integer.Parse(Me.cmbTAX_RATE.SelectedValue)), "#,#0")
                Else
                    Me.txtTAX_GAKU.Text = ""
                End If
            Else
                ' Every class other than 2 empties the tax box, including 3, where the amount is
                ' then typed by hand.
                Me.txtTAX_GAKU.Text = ""
            End If
        End If
    End Sub

    Private Sub BtnExc_Click(sender As Object, e As EventArgs) Handles btnExc.Click
        Dim csMsg As New CommonMsg()
        Dim intDBResult As Integer
        Dim log = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' The custom log is created again here before the save is logged.
        CreateCustomLog(_log4netLogName)

        Try
            Dim returnValue As DialogResult

            ' The confirmation message depends on the mode; an unknown mode shows an error and
            ' stops before any check or database work.
            Select Case intMode
                Case 1
                    '処理モード(1:登録)
                    returnValue = CType(csMsg.DispMsg("Q0001", _strDefaultFormText, "", "", "", "", ""), DialogResult)
                Case 2
                    '処理モード(2:更新)
                    returnValue = CType(csMsg.DispMsg("Q0003", _strDefaultFormText, "", "", "", "", ""), DialogResult)
                Case 3
                    '処理モード(3:削除)
                    returnValue = CType(csMsg.DispMsg("Q0002", _strDefaultFormText, "", "", "", "", ""), DialogResult)
                Case Else
                    csMsg.DispMsg("E0028", _strDefaultFormText, "処理モードが不正なため実行確認メッセージの表示", "", "", "", "")
                    Exit Sub
            End Select

            ' Only an explicit No cancels; any other dialog result continues.
            If returnValue = DialogResult.No Then
                Exit Sub
            End If

            '入力チェック
            If Not SaveDataCheck() Then
                Exit Sub
            End If

            '操作ログ書込み
            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, Me.btnExc.Text & "処理開始")) Then
                csMsg.DispMsg("E0001", _strDefaultFormText, "操作ログ", "", "", "", "")
                Exit Sub
            End If

            'ＤＢ更新
            Select Case intMode
                Case 1
                    intDBResult = InsertSQL()
                Case 2
                    intDBResult = UpdateSQL()
                Case 3
                    intDBResult = DeleteSQL()
            End Select

            'メッセージ
            Select Case intDBResult
                Case 0
                    csMsg.DispMsg("I0002", Me.Text, Me.Text, "", "", "", "")
                    ' After success the screen is prepared again for the same mode, insert
                    ' clearing it and update reloading the saved row with its new UPDATETIME,
                    ' before the close further below.
                    Select Case intMode
                        Case 3
                            ' Exit Select leaves only this inner Select, so delete mode still goes
                            ' on to the end log entry and the parent refresh.
                            Exit Select
                        Case 1
                            SetIns()
                        Case 2
                            SetUpd()
                    End Select
                Case 9
                    csMsg.DispMsg("E0028", _strDefaultFormText, _strDefaultFormText, "", "", "", "")
                    '操作ログ書込み
                    If Not FuncOperationLog(CreateOperationLog(2, _strDefaultFormText, "異常終了：" & Me.btnExc.Text & "処理")) Then
                        csMsg.DispMsg("E0001", _strDefaultFormText, "操作ログ", "", "", "", "")
                        Exit Sub
                    End If
            End Select

            '操作ログ書込み
            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, Me.btnExc.Text & "処理終了")) Then
                csMsg.DispMsg("E0001", _strDefaultFormText, "操作ログ", "", "", "", "")
                Exit Sub
            End If

            '親に更新通知
            If intDBResult = 0 Then
                _frmKoteiKoujoList.btnSearch_Click(sender, e)
                _frmKoteiKoujoList.lblRow.Text = CStr(-1)
                BtnEnd_Click(sender, e)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' 入力チェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SaveDataCheck() As Boolean

        Dim csMsg As New CommonMsg()
        Dim ctlControl As New CommonControl()
        Dim com As New Common()

        Try
            ' Checks apply only to insert and edit; in delete mode the method returns True without
            ' checking anything.
            If intMode = 1 OrElse intMode = 2 Then
                '編集になにか入っていればデータの変更があったとみなす
                If _flgDirty = False Then
                    csMsg.DispMsg("W0101", _strDefaultFormText)
                    Return False
                End If

                ' Required fields are checked in screen order; the first empty one shows a
                ' message, takes focus and stops the check.
                If String.IsNullOrWhiteSpace(Me.txtKOUJO_DATE_FROM.Text) Then
                    csMsg.DispMsg("E0002", _strDefaultFormText, "控除年月日From")
                    Me.txtKOUJO_DATE_FROM.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(Me.cmbKOUJO_ITEM.SelectedValue.ToString) Then
                    csMsg.DispMsg("E0002", _strDefaultFormText, "控除項目")
                    Me.cmbKOUJO_ITEM.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(Me.txtKOUJO_GAKU.Text) Then
                    csMsg.DispMsg("E0002", _strDefaultFormText, "控除額")
                    Me.txtKOUJO_GAKU.Focus()
                    Return False
                End If


                If String.IsNullOrWhiteSpace(Me.cmbTAX_KBN.SelectedValue.ToString) Then
                    csMsg.DispMsg("E0002", _strDefaultFormText, "税区分")
                    Me.cmbTAX_KBN.Focus()
                    Return False
                End If

                If String.IsNullOrWhiteSpace(Me.txtBUKKEN_NO.Text) Then
                    csMsg.DispMsg("E0002", _strDefaultFormText, "物件番号")
                    Me.txtBUKKEN_NO.Focus()
                    Return False
                End If

                '税区分が消費税の時は税率必須
                If Integer.Parse(Me.cmbTAX_KBN.SelectedValue.ToString).Equals(2) Then
                    ' With class 2, a blank rate is refused, as is a rate whose value Equals the
                    ' Integer 1; Equals on the boxed value matches an Integer 1 but not the string
                    ' "1".
                    If String.IsNullOrWhiteSpace(Me.cmbTAX_RATE.SelectedValue.ToString) OrElse Me.cmbTAX_RATE.SelectedValue.Equals(1) Then
                        csMsg.DispMsg("E0002", _strDefaultFormText, "税率")
                        Me.cmbTAX_RATE.Focus()
                        Return False
                    End If

                    '税額：必須(入金額が0でも必須とする)
                    If String.IsNullOrWhiteSpace(Me.txtTAX_GAKU.Text) Then
                        csMsg.DispMsg("E0002", _strDefaultFormText, "税額")
                        Me.txtTAX_GAKU.Focus()
                        Return False
                    End If
                End If

                '税額：必須(入金額が0でも必須とする)
                If Integer.Parse(Me.cmbTAX_KBN.SelectedValue.ToString).Equals(3) Then
                    If String.IsNullOrWhiteSpace(Me.txtTAX_GAKU.Text) Then
                        csMsg.DispMsg("E0002", _strDefaultFormText, "税額")
                        Me.txtTAX_GAKU.Focus()
                        Return False
                    End If
                End If

                '税額が控除額以上なら警告
                If com.FncConvZeno(Me.txtTAX_GAKU.Text).CompareTo(Decimal.Parse(Me.txtKOUJO_GAKU.Text)) >= 0 Then
                    csMsg.DispMsg("E0130", _strDefaultFormText)
                    Me.txtTAX_GAKU.SelectAll()
                    Me.txtTAX_GAKU.Focus()
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            ' Any exception during the checks is reported and treated as a failed check.
            csMsg.DispMsg("E0028", _strDefaultFormText, "入力データチェック")
            log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' データ登録
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function InsertSQL() As Integer

        Dim log = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            'コントロールオブジェクト
            Dim csControl As New CommonMsg()

            '共通関数オブジェクト
            Dim csCom As New Common()

            '更新時間
            Dim createDate As DateTime = csCom.GetDateTime()
            '固定控除ID
            Dim seq As Decimal

            Dim strTimeout As String

            ' ConnectionSet must succeed before the shared connection Con is used; failure returns
            ' 9 before any transaction exists.
            If Not ConnectionSet(Nothing) Then
                Return 9
            End If

            'DBコマンドタイムアウト取得
            strTimeout = CType(GetDBCommandTimeOutSet(), String)

            Using com As New SqlCommand()
                ' The transaction is attached to the command, so the sequence read and the insert
                ' both run inside it.
                Dim tran As SqlTransaction = Con.BeginTransaction()
                com.Connection = Con
                com.Transaction = tran

                '一位の連番を返すプロシージャ（検索条件なし）
                seq = Decimal.Parse(CStr(-1))

                seq = getSeq(com)

                ' -1 is getSeq's failure value; the insert is not attempted with it.
                If seq = -1 Then
                    MessageBox.Show("採番取得エラー")
                    log.Error("採番取得エラー")
                    Return 9
                End If

                ' Commit happens only after the insert succeeded; otherwise the transaction is
                ' rolled back and 9 returned.
                If SetKoteiKoujo(com, createDate, strTimeout, seq) Then
                    tran.Commit()
                    Return 0
                Else
                    tran.Rollback()
                    Return 9
                End If
            End Using

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return 9
        Finally
            ' Runs on every path, including the returns inside the Using block, so the shared
            ' connection is closed after each attempt.
            ConnectionClose()
        End Try

    End Function

    ''' <summary>
    ''' 最大連番取得
    ''' </summary>
    ''' <param name="command"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getSeq(ByVal command As SqlCommand) As Decimal

        Dim comsql As New StringBuilder
        Dim comdt As Data.DataTable
        Dim dt As Data.DataTable
        Dim ret As Decimal = Decimal.Parse(CStr(-1))

        Try
            '------------------------------------------------------------------------
            '最大固定控除連番取得
            '------------------------------------------------------------------------

            comdt = CreateParamDataTable()

            ' IDs come from the database sequence seq_FIX_KOUJO_ID; a sequence value is not
            ' returned by a rollback, so a failed insert leaves a gap in the numbers.
            comsql.Append("SELECT NEXT VALUE FOR seq_FIX_KOUJO_ID AS SEQ")

            dt = GetDataTable(command, comsql.ToString, comdt)

            'データが取れない場合、エラー
            If dt.Rows.Count <> 1 Then
                Return ret
            End If

            Return Decimal.Parse(dt.Rows(0).Item("SEQ"))

        Catch ex As Exception
            ' Errors are shown and logged here, and -1 is returned so InsertSQL stops.
            MessageBox.Show(ex.Message)
            log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return ret
        Finally
            dt = Nothing
        End Try
    End Function

    ''' <summary>
    ''' T_FIX_KOUJOに書き込み
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="createDate"></param>
    ''' <param name="strTimeout"></param>
    ''' <param name="_seq"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetKoteiKoujo(command As SqlCommand, createDate As DateTime, strTimeout As String,
                                  _seq As Decimal) As Boolean

        Dim log = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim strSQL As New StringBuilder

            ' Column list and VALUES list must stay in the same order; both name 16 columns.
            strSQL.Append("INSERT INTO T_FIX_KOUJO ")
            strSQL.Append("(FIX_KOUJO_ID")
            strSQL.Append(",KOUJO_DATE_FROM")
            strSQL.Append(",KOUJO_DATE_TO")
            strSQL.Append(",KOUJO_ITEM")
            strSQL.Append(",KOUJO_GAKU")
            strSQL.Append(",TAX_KBN")
            strSQL.Append(",TAX_RATE")
            strSQL.Append(",TAX_GAKU")
            strSQL.Append(",BUKKEN_ID")
            strSQL.Append(",ROOM_ID")
            strSQL.Append(",BIKO")
            strSQL.Append(",DFG")
            strSQL.Append(",CREATEID")
            strSQL.Append(",CREATEDATE")
            strSQL.Append(",UPDATEID")
            strSQL.Append(",UPDATETIME")
            strSQL.Append(" ) VALUES ")
            strSQL.Append("(@FIX_KOUJO_ID")
            strSQL.Append(",@KOUJO_DATE_FROM")
            strSQL.Append(",@KOUJO_DATE_TO")
            strSQL.Append(",@KOUJO_ITEM")
            strSQL.Append(",@KOUJO_GAKU")
            strSQL.Append(",@TAX_KBN")
            strSQL.Append(",@TAX_RATE")
            strSQL.Append(",@TAX_GAKU")
            strSQL.Append(",@BUKKEN_ID")
            strSQL.Append(",@ROOM_ID")
            strSQL.Append(",@BIKO")
            strSQL.Append(",@DFG")
            strSQL.Append(",@CREATEID")
            strSQL.Append(",@CREATEDATE")
            strSQL.Append(",@UPDATEID")
            strSQL.Append(",@UPDATETIME")
            strSQL.Append(" ) ")

            Dim dt As Data.DataTable = CreateParamDataTable()
            ' The shared parameters come from AddParamDataTable_KoteiKoujo; only the insert-only
            ' DFG, CREATEID and CREATEDATE are added here, and CREATEDATE gets the same timestamp
            ' as UPDATETIME.
            AddParamDataTable_KoteiKoujo(dt, createDate, _seq)
            ' DFG 0 marks a live row; DelKoteiKoujo sets it to 1.
            AddParamDataTable(dt, "@DFG", SqlDbType.SmallInt, 0)
            AddParamDataTable(dt, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dt, "@CREATEDATE", SqlDbType.DateTime2, createDate)

            ' The command text is logged on failure and on success.
            If Not ExecSqlCommand(command, strSQL.ToString, dt, strTimeout) Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If

            log.Info(mdlCommandTextWithParameters)

            Return True
        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' パラメータに書き込み
    ''' </summary>
    ''' <param name="dt"></param>
    ''' <param name="createDate"></param>
    ''' <param name="_seq"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function AddParamDataTable_KoteiKoujo(ByRef dt As Data.DataTable, createDate As DateTime,
                                                 _seq As Decimal) As Boolean
        Try
            'コントロールオブジェクト
            Dim csControl As New CommonMsg()

            ' Builds the 13 parameters shared by insert and update from the current control
            ' values; Decimal.ToInt32 throws if the sequence value lies outside the Int32 range.
            AddParamDataTable(dt, "@FIX_KOUJO_ID", SqlDbType.Int, Decimal.ToInt32(_seq))
            ' Dates and amounts are passed as the raw box text, including separators such as
            ' 10,000, and conversion to the SQL types is left to AddParamDataTable.
            AddParamDataTable(dt, "@KOUJO_DATE_FROM", SqlDbType.DateTime, Me.txtKOUJO_DATE_FROM.Text)
            AddParamDataTable(dt, "@KOUJO_DATE_TO", SqlDbType.DateTime, Me.txtKOUJO_DATE_TO.Text)
            AddParamDataTable(dt, "@KOUJO_ITEM", SqlDbType.SmallInt, IIf(IsNothing(Me.cmbKOUJO_ITEM.SelectedValue), "", Me.cmbKOUJO_ITEM.SelectedValue))
            AddParamDataTable(dt, "@KOUJO_GAKU", SqlDbType.Decimal, Me.txtKOUJO_GAKU.Text)
            AddParamDataTable(dt, "@TAX_KBN", SqlDbType.SmallInt, IIf(IsNothing(Me.cmbTAX_KBN.SelectedValue), "", Me.cmbTAX_KBN.SelectedIndex))
            AddParamDataTable(dt, "@TAX_RATE", SqlDbType.Decimal, IIf(Me.cmbTAX_KBN.SelectedIndex <> 2 Or IsNothing(Me.cmbTAX_RATE.SelectedValue), "", Me.cmbTAX_RATE.SelectedValue))
            AddParamDataTable(dt, "@TAX_GAKU", SqlDbType.Decimal, Me.txtTAX_GAKU.Text)
            AddParamDataTable(dt, "@BUKKEN_ID", SqlDbType.Int, Me.lblBUKKEN_ID.Text)
            ' lblROOM_ID is empty when no room was chosen or the room was cleared.
            AddParamDataTable(dt, "@ROOM_ID", SqlDbType.Int, Me.lblROOM_ID.Text)
            AddParamDataTable(dt, "@BIKO", SqlDbType.NVarChar, Me.txtBIKO.Text)
            AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            Return True

        Catch ex As Exception
            ' Rethrows to the caller, whose Catch logs the error and reports failure.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' 固定控除情報の更新
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function UpdateSQL() As Integer

        Dim log = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            '共通関数オブジェクト
            Dim csCom As New Common()

            '更新時間
            Dim createDate As DateTime = csCom.GetDateTime()
            '固定控除ID
            Dim seq As Decimal = Decimal.Parse(Me.txtFIX_KOUJO_ID.Text)

            Dim strTimeout As String

            If Not ConnectionSet(Nothing) Then
                Return 9
            End If

            'DBコマンドタイムアウト取得
            strTimeout = CType(GetDBCommandTimeOutSet(), String)

            Using com As New SqlCommand()
                Dim tran As SqlTransaction = Con.BeginTransaction()
                com.Connection = Con
                com.Transaction = tran

                '固定控除ロックオブジェクト
                Dim blnLock As Boolean = LockKoteiKoujo(com)

                If blnLock Then
                    '固定控除更新
                    blnLock = UpdKoteiKoujo(com, createDate, strTimeout, seq)
                End If

                If blnLock Then
                    tran.Commit()
                    ' Clears the dirty flag once the change is committed.
                    _flgDirty = False
                    Return 0
                Else
                    tran.Rollback()
                    Return 9
                End If
            End Using

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return 9
        Finally
            ConnectionClose()
        End Try
    End Function

    ''' <summary>
    ''' 固定控除ロック取得
    ''' </summary>
    ''' <param name="command"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LockKoteiKoujo(command As SqlCommand) As Boolean
        Dim log = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim csMsg As New CommonMsg()

        Try

            Dim csFmt As New CommonFormat()

            Dim comsql As New StringBuilder
            Dim comdt As Data.DataTable
            Dim dt As Data.DataTable

            '------------------------------------------------------------------------
            'テーブルロック＆更新時間取得
            '------------------------------------------------------------------------

            '検索条件
            comdt = CreateParamDataTable()
            AddParamDataTable(comdt, "@FIX_KOUJO_ID", SqlDbType.Int, Me.txtFIX_KOUJO_ID.Text)

            ' UPDLOCK with ROWLOCK holds an update lock on this row until the transaction ends;
            ' NOWAIT makes a row already locked by another session fail at once, which the Catch
            ' turns into False instead of waiting.
            comsql.Append("SELECT UPDATETIME FROM T_FIX_KOUJO WITH(UPDLOCK, ROWLOCK, NOWAIT) ")
            comsql.Append("WHERE FIX_KOUJO_ID = @FIX_KOUJO_ID ")

            dt = GetDataTable(command, comsql.ToString, comdt)

            log.Info(mdlCommandTextWithParameters)

            'データが取れない場合、エラー
            If dt.Rows.Count <> 1 Then
                csMsg.DispMsg("E0028", _strDefaultFormText, "テーブルロック", "", "", "", "")
                log.Error(csMsg.GetMsg("E0028", "テーブルロック", "", "", "", ""))
                Return False
            End If

            'データがとれたら、更新時間チェック
            If Not _beforeUpdateTime.Equals(csFmt.CNGStringDateTime(CDate(dt.Rows(0).Item("UPDATETIME")))) Then
                '更新時間が異なる場合、エラー
                csMsg.DispMsg("E0015", _strDefaultFormText, "", "", "", "", "")
                log.Error(csMsg.GetMsg("E0015", "", "", "", "", ""))
                Return False
            End If

            ' Reaching here means the row exists and its formatted UPDATETIME equals the value
            ' kept by GetKoteiKoujo; a save by another user in between changes that value and the
            ' save is refused above.
            Return True

        Catch ex As Exception
            csMsg.DispMsg("E0028", Me.Text, "固定控除管理のロック", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        Finally

        End Try
    End Function

    ''' <summary>
    ''' 固定控除更新処理
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="createDate"></param>
    ''' <param name="strTimeout"></param>
    ''' <param name="_seq"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function UpdKoteiKoujo(command As SqlCommand, createDate As DateTime, strTimeout As String,
                                  _seq As Decimal) As Boolean
        Dim log = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim csMsg As New CommonMsg()

        Try
            'SQL文字列格納クラス
            Dim strSQL As New StringBuilder

            Dim dt As Data.DataTable

            ' Updates the editable columns plus UPDATEID and UPDATETIME; CREATEID, CREATEDATE and
            ' DFG keep their values.
            strSQL.Append("UPDATE T_FIX_KOUJO SET ")
            strSQL.Append("KOUJO_DATE_FROM = @KOUJO_DATE_FROM")
            strSQL.Append(",KOUJO_DATE_TO = @KOUJO_DATE_TO")
            strSQL.Append(",KOUJO_ITEM = @KOUJO_ITEM")
            strSQL.Append(",KOUJO_GAKU = @KOUJO_GAKU")
            strSQL.Append(",TAX_KBN = @TAX_KBN")
            strSQL.Append(",TAX_RATE = @TAX_RATE")
            strSQL.Append(",TAX_GAKU = @TAX_GAKU")
            strSQL.Append(",BUKKEN_ID = @BUKKEN_ID")
            strSQL.Append(",ROOM_ID = @ROOM_ID")
            strSQL.Append(",BIKO = @BIKO")
            strSQL.Append(",UPDATEID = @UPDATEID")
            strSQL.Append(",UPDATETIME = @UPDATETIME")
            strSQL.Append(" WHERE FIX_KOUJO_ID = @FIX_KOUJO_ID ")

            dt = CreateParamDataTable()
            ' The WHERE key @FIX_KOUJO_ID is filled by the shared builder from _seq, which
            ' UpdateSQL parsed from txtFIX_KOUJO_ID.
            AddParamDataTable_KoteiKoujo(dt, createDate, _seq)

            If Not ExecSqlCommand(command, strSQL.ToString, dt, strTimeout) Then
                log.Info(mdlCommandTextWithParameters)
                '異常
                Return False
            End If

            log.Info(mdlCommandTextWithParameters)

            '正常
            Return True

        Catch ex As Exception
            ' Exceptions are reported here, and UpdateSQL then rolls back.
            csMsg.DispMsg("E0028", _strDefaultFormText, "固定控除管理の更新", "", "", "", "")
            log.Error(ex.StackTrace)
            '異常
            Return False
        Finally

        End Try
    End Function

    ''' <summary>
    ''' データ削除
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DeleteSQL() As Integer

        Dim log = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            '共通関数オブジェクト
            Dim csCom As New Common()

            '更新時間
            Dim createDate As DateTime = csCom.GetDateTime()

            Dim strTimeout As String

            If Not ConnectionSet(Nothing) Then
                Return 9
            End If

            'DBコマンドタイムアウト取得
            strTimeout = CType(GetDBCommandTimeOutSet(), String)

            Using com As New SqlCommand()
                Dim tran As SqlTransaction = Con.BeginTransaction()
                com.Connection = Con
                com.Transaction = tran

                '更新処理(削除FLGをたてる)
                'ロック処理
                Dim blnLock As Boolean = LockKoteiKoujo(com)

                ' Soft delete: the row stays and only DFG, UPDATEID and UPDATETIME change, after
                ' the same lock and timestamp check an update uses.
                If blnLock Then
                    '削除処理
                    blnLock = DelKoteiKoujo(com, createDate, strTimeout)
                End If

                If blnLock Then
                    tran.Commit()
                    Return 0
                Else
                    tran.Rollback()
                    Return 9
                End If
            End Using

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return 9
        Finally
            ConnectionClose()
        End Try

    End Function

    ''' <summary>
    ''' 固定控除削除処理
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="createDate"></param>
    ''' <param name="strTimeout"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DelKoteiKoujo(command As SqlCommand, createDate As DateTime, strTimeout As String) As Boolean
        Dim log = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim csMsg As New CommonMsg()

        Try
            Dim strSQL As New StringBuilder

            strSQL.Append("UPDATE T_FIX_KOUJO SET ")
            ' The flag value is written into the SQL text; only the key and the audit values are
            ' parameters.
            strSQL.Append("DFG = " & CStr(1))
            strSQL.Append(",UPDATEID = @UPDATEID")
            strSQL.Append(",UPDATETIME = @UPDATETIME")
            strSQL.Append(" WHERE FIX_KOUJO_ID = @FIX_KOUJO_ID ")

            Dim dt As DataTable = CreateParamDataTable()
            ' The key comes from the ID box filled by SetDel.
            AddParamDataTable(dt, "@FIX_KOUJO_ID", SqlDbType.Int, Me.txtFIX_KOUJO_ID.Text)
            AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            If Not ExecSqlCommand(command, strSQL.ToString, dt, strTimeout) Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If

            log.Info(mdlCommandTextWithParameters)

            Return True

        Catch ex As Exception
            csMsg.DispMsg("E0028", _strDefaultFormText, "固定控除管理の削除", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        Finally

        End Try

    End Function

    ''' <summary>
    ''' フォーム破棄時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FrmJishashiharaiEnt_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed

        ' Re-enables the parent whenever this form is disposed, which also covers closes that do
        ' not go through BtnEnd_Click.
        _frmKoteiKoujoList.Enabled = True

    End Sub

    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        ' Re-enables the parent before closing, so it is usable again right away.
        _frmKoteiKoujoList.Enabled = True
        Me.Close()
    End Sub

    Private Sub txtKOUJO_GAKU_Validated(sender As Object, e As EventArgs) Handles txtKOUJO_GAKU.Validated

        ' Numeric input is reformatted with separators and rounded to whole units, so 1234567
        ' becomes 1,234,567 and 1234.6 becomes 1,235; non-numeric text is cleared, and the tax
        ' amount is then recomputed.
        If Not String.IsNullOrWhiteSpace(Me.txtKOUJO_GAKU.Text) Then
            If IsNumeric(Me.txtKOUJO_GAKU.Text) Then
                Me.txtKOUJO_GAKU.Text = Format(Decimal.Parse(Me.txtKOUJO_GAKU.Text), "#,0")
            Else
                Me.txtKOUJO_GAKU.Text = ""
            End If
        End If

        '税率が変更されたときの計算
        TaxGakuChanged()

    End Sub

    Private Sub txtTAX_GAKU_Validated(sender As Object, e As EventArgs) Handles txtTAX_GAKU.Validated
        ' Same formatting as the deduction amount, but no recalculation follows because this box
        ' holds the result.
        If Not String.IsNullOrWhiteSpace(Me.txtTAX_GAKU.Text) Then
            If IsNumeric(Me.txtTAX_GAKU.Text) Then
                Me.txtTAX_GAKU.Text = Format(Decimal.Parse(Me.txtTAX_GAKU.Text), "#,0")
            Else
                Me.txtTAX_GAKU.Text = ""
            End If
        End If
    End Sub

End Class
