' Windows Forms entry screen that registers, edits or logically deletes one record of M_KANREN_GYS
' together with its bank-account rows in M_KANREN_GYS_KOUZA. The constructor argument fixes the
' mode: 1 insert, 2 update, 3 delete. On load the form wires key and change handlers, applies the
' operation permission and fills the combo boxes. It then clears the screen and, for update or
' delete, reads the record and its accounts into the text boxes and the grid, remembering
' UPDATETIME. The execute button confirms, runs SaveDataCheck, writes operation-log entries and
' calls InsertSQL, UpdateSQL or DeleteSQL, each running its steps in one SqlTransaction on the
' shared connection and committing only when every step returns True. Update and delete first lock
' the master row and compare its UPDATETIME with the remembered value, so a record saved by
' someone else after loading is refused.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports log4net

Public Class frmGyoushaEnt

    ''' <summary>
    ''' Set once in the constructor and never changed. Load, BtnExc_Click, SaveDataCheck and
    ''' TxtKANREN_GYS_ID_Validating branch on it, and a value other than 1, 2 or 3 only leads to an
    ''' E0028 message in Load and in BtnExc_Click.
    ''' </summary>
    Private ReadOnly intMode As Integer ' 1:登録 2:更新 3:削除
    ''' <summary>
    ''' Name handed to CreateCustomLog when the form loads.
    ''' </summary>
    Private ReadOnly _log4netLogName As String = "業者入力"

    ''' <summary>
    ''' Caption passed to most DispMsg calls. It starts as the designer's form text and is replaced
    ''' by the mode-specific title in SetIns, SetUpd or SetDel, so a message shown before those run
    ''' uses the designer text.
    ''' </summary>
    Private _strDefaultFormText As String
    Private _frmGyousha As frmGyousha ' 親フォーム
    ''' <summary>
    ''' Stays -1 when the constructor's optional argument is omitted, as in insert mode. SetUpd and
    ''' SetDel copy it into txtKANREN_GYS_ID, and GetGyousha_Kouza filters the account query by this
    ''' field directly rather than by the text box.
    ''' </summary>
    Private _GYS_ID As Integer ' 更新のとき対象がわかる業者ID
    Private _ShowPostal As Boolean = False ' 所属している郵便番号マスタがモーダルで開かれたかどうかを表すプロパティ
    Private _ShowGyoushaEnt As Boolean = False ' 所属している金融機関マスタがモーダルで開かれたかどうかを表すプロパティ
    ''' <summary>
    ''' Set by ControlsChanged and dgvKouzaList_UserDeletingRow whenever an input changes.
    ''' SaveDataCheck refuses to save in insert or update mode while it is False, and SetUpd and
    ''' UpdateSQL reset it after loading or saving.
    ''' </summary>
    Private _flgDirty As Boolean = False ' データが変更されたか
    Private _blnUpdGyoushaKouza As Boolean = False ' M_GYOUSHA_KOUZA更新フラグ
    ''' <summary>
    ''' UPDATETIME of the loaded row as formatted by CNGStringDateTime in GetGyousha. LockGyousha
    ''' compares it with the value read under lock, so both sides must go through the same formatter
    ''' or equal times would not compare equal.
    ''' </summary>
    Private _beforeUpdateTime As String ' 排他チェック用
    ''' <summary>
    ''' Written by TxtPOST_CD_Validating and the phone, fax and mail Validating handlers, and read
    ''' by tabMain_Deselecting. Every handler overwrites it, so it reflects only the most recently
    ''' validated field.
    ''' </summary>
    Private _isValidationFailed As Boolean = False
    Private sTargetUserInfo As CommonStruct.UserMst

    '---------------------------------------------------------------------------
    ' Public Sub New
    ' 機能    : コンストラクタ
    ' 返り値  : なし
    ' 機能説明: 
    ' 備考    : 
    '---------------------------------------------------------------------------
    Public Sub New(frmOya As frmGyousha, mode As Integer, Optional targetGYSID As Integer = -1)

        ' A ReadOnly field can only be assigned inside a constructor, which is why the mode is
        ' taken here and cannot be switched later on the same form instance.
        Me.intMode = mode

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _frmGyousha = frmOya
        _GYS_ID = targetGYSID
        ' MyBase.Text is still the designer caption at this point; Load later calls one of SetIns,
        ' SetUpd or SetDel, which overwrites this copy.
        _strDefaultFormText = MyBase.Text
    End Sub

    '---------------------------------------------------------------------------
    ' frmGyoushtEntにあるpublic variableを定義する
    ' 郵便番号マスタのモーダルダイアログであることを表します。
    '---------------------------------------------------------------------------
    Public Property ShowPostal() As Boolean
        Get
            ' Read by BtnPostal_Click; when True the postal-code window is not opened again from
            ' this form.
            Return _ShowPostal
        End Get
        Set(ByVal value As Boolean)
            _ShowPostal = value
        End Set
    End Property

    '---------------------------------------------------------------------------
    ' frmGyoushtEntにあるpublic variableを定義する
    ' 金融機関マスタのモーダルダイアログであることを表します。
    '---------------------------------------------------------------------------
    Public Property ShowGyoushaEnt() As Boolean
        Get
            ' Read by DgvKouzaList_CellContentClick; when True, clicking the grid's search column
            ' does not open the financial-institution search window.
            Return _ShowGyoushaEnt
        End Get
        Set(ByVal value As Boolean)
            _ShowGyoushaEnt = value
        End Set
    End Property

    '---------------------------------------------------------------------------
    ' Private Sub frmGyoushaEnt_Load
    ' 機能    : フォームロード時
    ' 返り値  : なし
    ' 機能説明: 
    ' 備考    : 
    '---------------------------------------------------------------------------
    Private Sub frmGyoushaEnt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'キープレビュー設定
        Me.KeyPreview = True
        ' KeyPreview lets the form see KeyDown before the focused control, which
        ' FrmGyoushaEnt_KeyDown needs in order to turn Enter into focus movement. The handler is
        ' attached in code here instead of with a Handles clause.
        AddHandler MyBase.KeyDown, AddressOf FrmGyoushaEnt_KeyDown

        ' コントロールのイベント登録
        Call SetCtrlEvent()

        Dim msgClass As New CommonMsg
        CreateCustomLog(_log4netLogName)

        '操作権限のチェック処理
        Call SosaKengen()

        'コンボボックス
        Call SetCmb()

        ' Init inside each Set method puts every combo box at index 0, so SetCmb must already have
        ' filled them. The Boolean results of SetIns, SetUpd and SetDel are not checked here, so a
        ' failed load leaves the form open with whatever was displayed.
        Select Case intMode
            Case 1      '登録モード
                SetIns()
            Case 2      '更新モード
                SetUpd()
            Case 3      '削除モード
                SetDel()
            Case Else
                msgClass.DispMsg("E0028", Me.Text, "処理モードが不正なため業者入力の起動", "", "", "", "")
        End Select


        ' Switching to the account tab and back lets ClearSelection run while the grid's page is
        ' the selected one, so the grid opens without a highlighted row. The basic-information tab
        ' is left selected.
        tabMain.SelectedTab = tabKouza

        dgvKouzaList.ClearSelection()

        tabMain.SelectedTab = tabBase


    End Sub

    ''' <summary>
    ''' Only the search-button column reacts. When the current row is the grid's last row a new row
    ''' is appended first. Then, unless ShowGyoushaEnt is set, frmFinancial is opened non-modally,
    ''' owned by this form and given the clicked row index, and this form is disabled so input goes
    ''' to the search window.
    ''' </summary>
    Private Sub DgvKouzaList_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKouzaList.CellContentClick
        If CType(sender, DataGridView).Columns(e.ColumnIndex).Name = colBank_Search.Name Then

            If dgvKouzaList.Rows.Count - 1 = dgvKouzaList.CurrentRow.Index Then
                dgvKouzaList.Rows.Add()
            End If

            'モーダルで呼び出されている場合は、金融機関を呼び出さない
            If ShowGyoushaEnt = False Then

                Dim _frmKinyuuKikan As New frmFinancial(Me, e.RowIndex, -1, "") With {
                    .Owner = Me
                }
                _frmKinyuuKikan.Show()
                _frmKinyuuKikan.Activate()
                MyBase.Enabled = False
            End If

        End If

    End Sub

    ''' <summary>
    ''' Only the direct children of the two tab pages are walked, because a Controls collection
    ''' lists direct children only; a control nested inside another container on a tab gets no key
    ''' filter or change tracking.
    ''' </summary>
    Private Sub SetCtrlEvent()
        '全コントロールの数と同じ回数ループします。

        '基本情報が対象
        SetEvent(tabBase.Controls)

        SetEvent(tabKouza.Controls)

    End Sub

    ''' <summary>
    ''' Controls is typed Object and enumerated late-bound, so any control collection can be passed.
    ''' IME-disabled text boxes are treated as numeric: the ID box accepts digits only, boxes whose
    ''' name contains MAIL get the general filter, and the rest accept digits and hyphens.
    ''' IME-enabled boxes get the general filter, and every text box, combo box, grid and masked box
    ''' reports changes to ControlsChanged.
    ''' </summary>
    Private Sub SetEvent(Controls As Object)
        For Each ctl As Control In Controls
            If TypeOf (ctl) Is TextBox Then 'テキストボックスの時

                '数値入力ボックスの時は数値のみ
                If CType(ctl, TextBox).ImeMode = System.Windows.Forms.ImeMode.Disable Then

                    If CType(ctl, TextBox).Name = txtKANREN_GYS_ID.Name Then
                        AddHandler CType(ctl, TextBox).KeyPress, AddressOf NumericText_KeyPress
                    ElseIf CType(ctl, TextBox).Name.Contains("MAIL") Then
                        AddHandler CType(ctl, TextBox).KeyPress, AddressOf TextBox_KeyPress
                    Else
                        AddHandler CType(ctl, TextBox).KeyPress, AddressOf NumericHyphenText_KeyPress
                    End If

                Else
                    AddHandler CType(ctl, TextBox).KeyPress, AddressOf TextBox_KeyPress

                End If

                AddHandler CType(ctl, TextBox).TextChanged, AddressOf ControlsChanged
            End If
            If TypeOf (ctl) Is ComboBox Then 'コンボボックスの時
                AddHandler CType(ctl, ComboBox).SelectedValueChanged, AddressOf ControlsChanged
            End If
            If TypeOf (ctl) Is DataGridView Then 'グリッドの時
                AddHandler CType(ctl, DataGridView).CellValueChanged, AddressOf ControlsChanged
            End If
            If TypeOf (ctl) Is CustomDataGridView Then 'グリッドの時
                AddHandler CType(ctl, CustomDataGridView).CellValueChanged, AddressOf ControlsChanged
            End If
            ' MaskedTextBox derives from TextBoxBase rather than TextBox, so the TextBox branch
            ' above never reaches it; it gets its own digit-and-hyphen filter and change tracking
            ' here.
            If TypeOf (ctl) Is MaskedTextBox Then 'マスクテキストボックスの時
                AddHandler CType(ctl, MaskedTextBox).KeyPress, AddressOf NumericHyphenText_KeyPress
                AddHandler CType(ctl, MaskedTextBox).TextChanged, AddressOf ControlsChanged
            End If
        Next
    End Sub

    ''' <summary>
    ''' Enter moves focus like Tab and Shift+Enter like Shift+Tab, and the key is marked handled so
    ''' it goes no further. Control.ToString includes the type name, so a DataGridView and also a
    ''' cell's DataGridViewTextBoxEditingControl match the first test and keep Enter for the grid's
    ''' own behavior.
    ''' </summary>
    Private Sub FrmGyoushaEnt_KeyDown(sender As Object, e As KeyEventArgs)
        Dim ctl = Me.ActiveControl
        Dim ComponentName = ""
        If ctl IsNot Nothing Then
            ComponentName = ctl.ToString
        End If
        If ComponentName.Contains("DataGridView") Or ComponentName.Contains("dgv") Then

        Else
            If e.KeyCode = Keys.Enter Then
                Me.ProcessTabKey(Not e.Shift)
                'ハンドラは入力した文字を入力しない
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The three KeyPress wrappers create a Common instance on every keystroke and delegate to its
    ''' filter of the same name; SetEvent and the grid's cell-edit handler decide which control gets
    ''' which filter.
    ''' </summary>
    Private Sub TextBox_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim cmn As New Common
        cmn.TextBox_KeyPress(sender, e)
    End Sub

    Private Sub NumericText_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim cmn As New Common
        cmn.NumericText_KeyPress(sender, e)
    End Sub

    Private Sub NumericHyphenText_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim cmn As New Common
        cmn.NumericHyphenText_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' Shared change handler for text boxes, masked boxes, combo boxes and grids. It also fires
    ''' when code fills the controls in Init and DispGyousha, which is why SetUpd clears the flag
    ''' again after loading.
    ''' </summary>
    Private Sub ControlsChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _flgDirty = True ' レコードを変更したフラグをON
    End Sub

    ''' <summary>
    ''' When the logged-in user lacks the GYOUSHA_02 permission, every control whose name contains
    ''' btn is disabled, including btnExc and btnPostal. btnEnd is then re-enabled in every case so
    ''' the form can always be closed.
    ''' </summary>
    Private Sub SosaKengen()
        Dim cmn As New Common

        '操作権限がない場合
        If cmn.isSosakengen(sLoginInfo.LoginUserID, "GYOUSHA_02") = False Then
            For Each ctl As Control In cmn.GetAllControls(Me)
                If ctl.Name.Contains("btn") Then
                    ctl.Enabled = False
                End If
            Next
        End If

        btnEnd.Enabled = True


    End Sub

    ''' <summary>
    ''' Fills the title combo, the two priority-type combos and the grid's account-type column
    ''' through the shared helpers, each with its own numeric argument. This must run before Init,
    ''' which selects index 0 in each combo.
    ''' </summary>
    Private Sub SetCmb()
        Common.SetComboBox.SetCmbKeisho(cmbKANREN_GYS_KEISHO)
        Common.SetComboBox.SetCmbKbn(cmbP_TEL_KBN, False, 50, 0)
        Common.SetComboBox.SetCmbKbn(cmbP_MAIL_KBN, False, 51, 0)
        Common.SetComboBox.SetCmbKbn(colKOUZA_KIND, True, 24, 0)
    End Sub


    '---------------------------------------------------------------------------
    ' Private Sub SetIns
    ' 機能    : 新規登録に必要な設定と画面項目の初期化を行う
    ' 返り値  : なし
    ' 機能説明: 
    ' 備考    : 
    '---------------------------------------------------------------------------
    Private Function SetIns() As Boolean
        Try

            ' BtnExc_Click calls this method again after a successful insert, so the screen is
            ' cleared before the form closes.
            _strDefaultFormText = "業者入力(登録)"

            '初期化
            Init()

            tabMain.SelectedTab = tabBase
            ' 業者ID入力にカーソルをセットする
            txtKANREN_GYS_ID.Focus()
            Return True

        Catch ex As Exception
            ' In each Set method an exception is shown with its raw message, the stack trace is
            ' logged under the method name, and False is returned to the caller.
            MessageBox.Show(ex.Message)
            ' Log.txtへのエラー書き込み
            Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
            Log.Error(ex.StackTrace)

            Return False
        End Try
    End Function


    '---------------------------------------------------------------------------
    ' Private Sub SetUpd
    ' 機能    : 更新に必要な設定と画面項目の設定を行う
    ' 返り値  : なし
    ' 機能説明: 
    ' 備考    : 
    '         : 
    '---------------------------------------------------------------------------
    Private Function SetUpd() As Boolean
        Try

            Me.Text = "業者入力(更新)"
            _strDefaultFormText = "業者入力(更新)"

            Dim blnRtn As Boolean

            '初期化
            Init()
            ' The ID box must hold the target ID before GetGyousha runs, because that query reads
            ' its text as the parameter. The box is then disabled so the key cannot be edited in
            ' update mode.
            txtKANREN_GYS_ID.Text = _GYS_ID

            txtKANREN_GYS_ID.Enabled = False

            ' Accounts are read only when the master record was found and displayed. A False from
            ' either step is returned at once, without resetting the dirty flags or moving focus.
            blnRtn = GetGyousha()

            If blnRtn Then
                blnRtn = GetGyousha_Kouza()
            End If

            If blnRtn Then
                _flgDirty = False '初期表示したら、その情報が更新元の情報になるのでdirtyフラグをリセット
                _blnUpdGyoushaKouza = False
            Else
                Return blnRtn
            End If

            ' 業者ID入力にカーソルをセットする
            txtKANREN_GYS_ID.Focus()

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' Log.txtへのエラー書き込み
            Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
            Log.Error(ex.StackTrace)

            Return False
        End Try
    End Function

    '---------------------------------------------------------------------------
    ' Private Sub SetDel
    ' 機能    : 削除に必要な設定と画面項目の設定を行う
    ' 返り値  : なし
    ' 機能説明: 
    ' 備考    : 
    '         : 
    '---------------------------------------------------------------------------
    Private Function SetDel() As Boolean
        Try
            Me.Text = "業者入力(削除)"
            _strDefaultFormText = "業者入力(削除)"

            Dim blnRtn As Boolean
            Dim cmn As New Common

            '初期化
            Init()
            ' Loads the same way as SetUpd, except that the result of the account read is ignored,
            ' so the master record stays on screen even if the accounts fail to load.
            txtKANREN_GYS_ID.Text = _GYS_ID

            ' 業者データを取得できた場合に画面項目に設定する
            ' そうでなければタイトルバーにエラーをセット
            blnRtn = GetGyousha()

            If blnRtn Then

                Call GetGyousha_Kouza()
            End If

            ' 取得した値はすべて表示のみ

            For Each ctl As Control In cmn.GetAllControls(Me)
                ' Every control except the tab control and pages, the execute button and the end
                ' button is disabled, leaving the record view-only while tabs can still be
                ' switched and the delete executed. Matching is by name substring, so renaming a
                ' control changes whether it stays enabled.
                If ctl.Name.Contains("tab") = False _
                    AndAlso ctl.Name.Contains("btnExc") = False _
                    AndAlso ctl.Name.Contains("btnEnd") = False Then
                    ctl.Enabled = False
                End If
            Next

            tabMain.SelectedTab = tabBase
            ' 業者ID入力にカーソルをセットする
            txtKANREN_GYS_ID.Focus()

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            ' Log.txtへのエラー書き込み
            Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
            Log.Error(ex.StackTrace)

            Return False
        End Try
    End Function

    '---------------------------------------------------------------------------
    ' Private Sub Init
    ' 機能    : 画面項目の状態を初期値に設定する
    ' 返り値  : なし
    ' 機能説明: ・画面項目をNULL値に設定する
    '         : 
    ' 備考    : 
    '         : 
    '---------------------------------------------------------------------------
    Private Sub Init()
        Dim cmn As New Common
        ' Controls are reset by name: names containing txt get empty text, cmb combo boxes go to
        ' index 0, and dgv grids lose every row. Index 0 needs a filled list, which SetCmb
        ' provides earlier in Load.
        For Each ctl As Control In cmn.GetAllControls(Me)
            If ctl.Name.Contains("txt") Then
                ' "" rather than Nothing: Mono's MaskedTextBox (txtPOST_CD) throws on a Nothing text.
                ctl.Text = ""
            ElseIf ctl.Name.Contains("cmb") Then
                CType(ctl, ComboBox).SelectedIndex = 0
                ' Control.Controls holds child controls hosted inside the combo box, not its list
                ' items, so the entries loaded by SetCmb remain.
                ctl.Controls.Clear()
            ElseIf ctl.Name.Contains("dgv") Then
                CType(ctl, DataGridView).Rows.Clear()
            End If
        Next

    End Sub

    '''---------------------------------------------------------------------------
    ' ''' Private Function GetGyousha
    ' ''' 機能    : 登録されている業者の情報を取りに行く
    ' ''' 返り値  : True  ：普通に帰ってきた場合
    ' '''         : False ：予期せぬエラーが発生し、呼び元に戻る場合　　
    ' ''' 機能説明: 
    ' ''' 備考    : 
    ' '''         : 
    ' '''---------------------------------------------------------------------------
    Private Function GetGyousha() As Boolean
        Dim msgClass As New CommonMsg
        Dim comFmt As New CommonFormat
        Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Try
            Dim sSql As New System.Text.StringBuilder
            Dim dt As New DataTable()
            Dim dtGys As New DataTable()

            '検索条件
            sSql.Append("SELECT *")
            sSql.Append(" FROM M_KANREN_GYS")
            sSql.Append(" WHERE KANREN_GYS_ID = @KANREN_GYS_ID")
            sSql.Append(" AND DFG = 0")

            ' DataTableの設定
            dt = CreateParamDataTable()
            ' The parameter comes from the ID box text. SetUpd and SetDel fill it before calling,
            ' and the reload that BtnExc_Click triggers after an update relies on the box still
            ' holding the ID.
            AddParamDataTable(dt, "@KANREN_GYS_ID", SqlDbType.Int, txtKANREN_GYS_ID.Text) '　変更に伴い型変更

            ' ＳＱＬ実行
            dtGys = GetDataTable(sSql.ToString, dt)
            Log.Info(mdlCommandTextWithParameters)

            ' Zero rows means the ID does not exist or is marked deleted. E0022 names the master
            ' table, and the caller then skips the account load.
            If dtGys.Rows.Count = 0 Then
                msgClass.DispMsg("E0022", _strDefaultFormText, "関連業者マスタ", "", "", "", "")
                Return False
            End If

            ' データが存在した時は項目にデータをセットする
            If Not DispGyousha(dtGys.Rows(0)) Then
                msgClass.DispMsg("E0028", _strDefaultFormText, "業者情報の表示", "", "", "", "")
                Return False
            End If
            ' Saved for the check in LockGyousha. It comes from the same row that was displayed,
            ' so a later save is compared against the version the user actually saw.
            _beforeUpdateTime = comFmt.CNGStringDateTime(dtGys.Rows(0)("UPDATETIME"))

            Return True
        Catch ex As Exception
            ' Any exception, including a database error, ends in E0028 and a False result, which
            ' makes SetUpd return without loading accounts.
            msgClass.DispMsg("E0028", _strDefaultFormText, "業者情報の取得", "", "", "", "")
            Log.Error(ex.StackTrace)
            Return False
        End Try
    End Function
    '---------------------------------------------------------------------------
    ' Private Function DispGyousha
    ' 機能    : 業者情報を表示する
    ' 返り値  : True  ：普通に帰ってきた場合
    '         : False ：予期せぬエラーが発生し、呼び元に戻る場合　　
    ' 機能説明: 
    ' 備考    : 
    '         : 
    '---------------------------------------------------------------------------
    Private Function DispGyousha(ByVal dr As DataRow) As Boolean
        ' 取得した値のうち表示するものをセットする
        Try
            ' CStr throws on DBNull, so a null ID or name makes the method return False through
            ' the catch, and GetGyousha then shows E0028. The other fields use ToString, which
            ' turns DBNull into an empty string.
            txtKANREN_GYS_ID.Text = CStr(dr.Item("KANREN_GYS_ID"))
            txtKANREN_GYS_MEI.Text = CStr(dr.Item("KANREN_GYS_MEI"))
            txtKANREN_GYS_MEI_KANA.Text = dr.Item("KANREN_GYS_MEI_KANA").ToString
            ' The stored title is picked by its text: the items are DataRowViews, so setting SelectedItem to the
            ' text matches none, and Mono then clears the selection (Windows keeps the first item).
            cmbKANREN_GYS_KEISHO.SelectedIndex = Math.Max(cmbKANREN_GYS_KEISHO.FindStringExact(dr.Item("KANREN_GYS_KEISHO").ToString), 0)
            txtTANTO_MEI.Text = dr.Item("TANTO_MEI").ToString
            txtTANTO_KANA.Text = dr.Item("TANTO_KANA").ToString
            txtPOST_CD.Text = dr.Item("POST_CD").ToString
            txtADDR1.Text = dr.Item("ADDR1").ToString
            txtADDR2.Text = dr.Item("ADDR2").ToString
            txtADDR3.Text = dr.Item("ADDR3").ToString
            txtTEL1.Text = dr.Item("TEL1").ToString
            txtTEL2.Text = dr.Item("TEL2").ToString
            txtMOBILE1.Text = dr.Item("MOBILE1").ToString
            txtMOBILE2.Text = dr.Item("MOBILE2").ToString
            txtFAX.Text = dr.Item("FAX").ToString
            txtMAIL.Text = dr.Item("MAIL").ToString
            txtMOBILE_MAIL.Text = dr.Item("MOBILE_MAIL").ToString
            ' A blank or null priority type sets SelectedValue to an empty string instead of the
            ' stored value. IIf evaluates both branches, which causes no harm here because both
            ' are plain reads of the row.
            cmbP_TEL_KBN.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr.Item("P_TEL_KBN").ToString), "", dr.Item("P_TEL_KBN"))
            cmbP_MAIL_KBN.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr.Item("P_MAIL_KBN").ToString), "", dr.Item("P_MAIL_KBN"))
            txtBIKO.Text = dr.Item("BIKO").ToString

            Return True
        Catch ex As Exception
            ' Log.txtへのエラー書き込み
            Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
            Log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 業者-口座情報を取りに行く
    ''' </summary>
    ''' <returns></returns>
    Private Function GetGyousha_Kouza() As Boolean
        Dim msgClass As New CommonMsg

        Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)

        Try
            Dim sSql As New System.Text.StringBuilder
            Dim dt As New DataTable()
            Dim dtGyousha As New DataTable()

            '検索条件
            sSql.Append("SELECT" &
                        " a.KOUZA_KIND ," &
                        " a.KOUZA_NO ," &
                        " a.KOUZA_MEIGI ," &
                        " a.KOUZA_MEIGI_KANA ," &
                        " a.YUCHO_KIGO1 ," &
                        " a.YUCHO_KIGO2 ," &
                        " a.YUCHO_BANGO ," &
                        " b.BANK_MEI," &
                        " b.BRANCH_MEI")

            ' The bank and branch codes are read along with the names so
            ' AddParamDataTable_GyoushaKouza can write them back when the accounts are inserted
            ' again.
            sSql.Append(" ,a.BANK_CD , a.BRANCH_CD")

            sSql.Append(" FROM")
            sSql.Append(" M_KANREN_GYS_KOUZA a")

            ' LEFT JOIN keeps an account whose bank and branch codes have no M_BANK row; its bank
            ' and branch name cells then hold DBNull.
            sSql.Append(" LEFT JOIN M_BANK b ON a.BANK_CD = b.BANK_CD AND a.BRANCH_CD = b.BRANCH_CD")

            sSql.Append(" WHERE a.DFG = 0")
            sSql.Append(" AND a.KANREN_GYS_ID = @KANREN_GYS_ID")

            ' DataTableの設定
            dt = CreateParamDataTable()
            ' Filters by the _GYS_ID field rather than the ID box, so the account list always
            ' belongs to the ID passed to the constructor.
            AddParamDataTable(dt, "@KANREN_GYS_ID", SqlDbType.Int, _GYS_ID)

            ' ＳＱＬ実行
            Cursor.Current = Cursors.WaitCursor
            dtGyousha = GetDataTable(sSql.ToString, dt)
            Log.Info(mdlCommandTextWithParameters)

            ' データが存在した時は項目にデータをセットする
            If dtGyousha.Rows.Count > 0 Then

                ' Clearing first keeps grid row i aligned with result row i, since each pass adds
                ' exactly one row and then writes into Rows(i).
                dgvKouzaList.Rows.Clear()

                For i As Integer = 0 To dtGyousha.Rows.Count - 1
                    dgvKouzaList.Rows.Add()
                    dgvKouzaList.Rows(i).Cells("colBANK_MEI").Value = dtGyousha.Rows(i)("BANK_MEI")
                    dgvKouzaList.Rows(i).Cells("colBRANCH_MEI").Value = dtGyousha.Rows(i)("BRANCH_MEI")
                    dgvKouzaList.Rows(i).Cells("colKOUZA_KIND").Value = dtGyousha.Rows(i)("KOUZA_KIND")
                    dgvKouzaList.Rows(i).Cells("colKOUZA_NO").Value = dtGyousha.Rows(i)("KOUZA_NO")
                    dgvKouzaList.Rows(i).Cells("colKOUZA_MEIGI").Value = dtGyousha.Rows(i)("KOUZA_MEIGI")
                    dgvKouzaList.Rows(i).Cells("colKOUZAMEIGI_KANA").Value = dtGyousha.Rows(i)("KOUZA_MEIGI_KANA")
                    dgvKouzaList.Rows(i).Cells("colYUCHO_KIGO1").Value = dtGyousha.Rows(i)("YUCHO_KIGO1")
                    dgvKouzaList.Rows(i).Cells("colYUCHO_KIGO2").Value = dtGyousha.Rows(i)("YUCHO_KIGO2")
                    dgvKouzaList.Rows(i).Cells("colYUCHO_BANGO").Value = dtGyousha.Rows(i)("YUCHO_BANGO")
                    dgvKouzaList.Rows(i).Cells("colBANK_CD").Value = dtGyousha.Rows(i)("BANK_CD")
                    dgvKouzaList.Rows(i).Cells("colBRANCH_CD").Value = dtGyousha.Rows(i)("BRANCH_CD")
                Next
            Else
                dgvKouzaList.Rows.Clear()
            End If
            ' The wait cursor set before the query is reset both here and in the catch, so it is
            ' not left on after either outcome.
            Cursor.Current = Cursors.Default

            Return True

        Catch ex As Exception
            msgClass.DispMsg("E0028", _strDefaultFormText, "業者口座マスタの取得", "", "", "", "")
            Log.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
            Return False
        End Try
    End Function

    '---------------------------------------------------------------------------
    ' Private Sub BtnExc_Click
    ' 機能    : 実行ボタンクリック時
    ' 返り値  : なし
    ' 機能説明: クリック時の処理
    ' 備考    : 
    '---------------------------------------------------------------------------
    Private Sub BtnExc_Click(sender As Object, e As EventArgs) Handles btnExc.Click
        Dim msgClass As New CommonMsg
        Dim cmnCtl As New CommonControl
        Dim intRtn As Integer
        Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Try

            ' ユーザの確認をとる
            Dim result As DialogResult
            ' The confirmation question depends on the mode. Only DialogResult.No stops the
            ' process, so any other answer from the message helper continues.
            Select Case intMode
                Case 1                         ' 登録モード
                    result = msgClass.DispMsg("Q0001", _strDefaultFormText, "", "", "", "", "")
                Case 2                         ' 更新モード
                    result = msgClass.DispMsg("Q0003", _strDefaultFormText, "", "", "", "", "")
                Case 3                         ' 削除モード
                    result = msgClass.DispMsg("Q0002", _strDefaultFormText, "", "", "", "", "")

                Case Else
                    msgClass.DispMsg("E0028", _strDefaultFormText, "処理モードが不正なため実行確認メッセージの表示", "", "", "", "")
                    Exit Sub
            End Select

            If result = DialogResult.No Then                      ' 「いいえ」が押された時
                Exit Sub
            End If

            ' 入力値をチェック
            If SaveDataCheck() = False Then Exit Sub

            ' 操作ログを開始
            If FuncOperationLog(CreateOperationLog(0, Me.Text, btnExc.Text & "処理開始")) = False Then
                msgClass.DispMsg("E0001", Me.Text, "操作ログ", "", "", "", "")
                Exit Sub
            End If

            ' 登録処理
            Select Case intMode
                ' The new ID is drawn from seq_KANREN_GYS only after confirmation, validation and
                ' the start log, and it replaces whatever was typed in the ID box, because every
                ' insert parameter reads the ID from that box. A cancelled or rejected attempt
                ' therefore draws no sequence number.
                Case 1                         ' 登録モード
                    '新規登録時のみ：シーケンスから最新の関連業者ID取得する
                    txtKANREN_GYS_ID.Text = CommonControl.GetSeqNum("seq_KANREN_GYS")
                    intRtn = InsertSQL()
                Case 2                         ' 更新モード
                    intRtn = UpdateSQL()
                Case 3                         ' 削除モード
                    intRtn = DeleteSQL()
            End Select


            ' 正常終了した時の表示
            Select Case intRtn
                ' 0 means the transaction committed. An update reloads through SetUpd and an
                ' insert clears the screen through SetIns before the end log is written and the
                ' form closes. A delete leaves the screen unchanged.
                Case 0                         ' 正常終了時
                    msgClass.DispMsg("I0002", Me.Text, Me.Text, "", "", "", "")
                    Select Case intMode
                        Case 3
                        Case 1
                            Call SetIns()                  ' 画面更新
                        Case 2
                            Call SetUpd()                  ' 画面更新
                    End Select
                ' 9 covers a failed connection, a rolled-back step or an exception. An error
                ' message and a failure entry in the operation log follow, and the end log is
                ' still written.
                Case 9                         ' 異常終了時
                    msgClass.DispMsg("E0028", _strDefaultFormText, _strDefaultFormText, "", "", "", "")
                    If FuncOperationLog(CreateOperationLog(2, _strDefaultFormText, "異常終了：" & btnExc.Text & "処理")) = False Then
                        msgClass.DispMsg("E0001", _strDefaultFormText, "操作ログ", "", "", "", "")
                        Exit Sub
                    End If

            End Select

            '操作ログ終了
            If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, btnExc.Text & "処理終了")) = False Then
                msgClass.DispMsg("E0001", _strDefaultFormText, "操作ログ", "", "", "", "")
                Exit Sub
            End If

            '最後に終了と言う事で、ここでBtnEnd_Clickをよぶ
            If intRtn = 0 Then
                Call BtnEnd_Click(sender, e)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Log.Error(ex.StackTrace)
        End Try
    End Sub

    '---------------------------------------------------------------------------
    ' Private Function SaveDataCheck
    ' 機能    : 保存時のデータチェックを行う
    ' 返り値  : チェックの結果
    ' 機能説明: 
    ' 備考    : 
    '---------------------------------------------------------------------------
    Private Function SaveDataCheck() As Boolean
        Dim msgClass As New CommonMsg
        Dim cmn As New Common
        Dim strMsg As String = String.Empty
        Dim rowIndex As Integer

        Dim intBlankNum As Integer
        Try

            ' 更新・登録の場合のみ処理する（削除の時は必須チェックを行わないため）
            If intMode = 1 OrElse intMode = 2 Then
                'dirtyフラグがたっていない場合は、何もせずに処理を終了
                If Not _flgDirty Then
                    ' When nothing has changed since loading or since the last save, the save
                    ' stops with warning W0101 instead of writing the same data again.
                    msgClass.DispMsg("W0101", _strDefaultFormText, "", "", "", "", "")
                    Return False
                End If

                ' 必須入力チェック

                ' 業者名未入力日本チェック
                If String.IsNullOrWhiteSpace(txtKANREN_GYS_MEI.Text) Then

                    ' Checks run in a fixed order and stop at the first failure. Each failure
                    ' switches to the tab that holds the field and focuses it.
                    msgClass.DispMsg("E0002", Me.Text, "業者名", "", "", "", "")
                    tabMain.SelectedTab = tabBase
                    txtKANREN_GYS_MEI.Focus()

                    SaveDataCheck = False
                    Exit Function
                End If

                '業者名（カナ）未入力日本チェック
                If String.IsNullOrWhiteSpace(txtKANREN_GYS_MEI_KANA.Text) Then

                    msgClass.DispMsg("E0002", Me.Text, "業者名カナ", "", "", "", "")
                    tabMain.SelectedTab = tabBase
                    txtKANREN_GYS_MEI_KANA.Focus()

                    SaveDataCheck = False
                    Exit Function
                End If

                '口座情報　未入力チェック
                For i As Integer = 0 To dgvKouzaList.Rows.Count - 1

                    ' Blank cells are counted among grid columns 1 to 9 by position. A row with
                    ' all nine blank, such as the empty new row, is ignored. Any other row must
                    ' have bank and branch name, account type, number, holder and holder kana. For
                    ' example, a row with only an account number typed has 8 blanks and fails on
                    ' the bank name. Reordering grid columns changes which cells are counted.
                    intBlankNum = 0

                    For j As Integer = 1 To 9

                        If String.IsNullOrWhiteSpace(cmn.FncConvEmpty(dgvKouzaList.Rows(i).Cells(j).Value)) Then
                            intBlankNum += 1
                        End If

                    Next

                    If intBlankNum <> 9 Then
                        If String.IsNullOrWhiteSpace(cmn.FncConvEmpty(dgvKouzaList.Rows(i).Cells("colBANK_MEI").Value)) _
                        OrElse String.IsNullOrWhiteSpace(cmn.FncConvEmpty(dgvKouzaList.Rows(i).Cells("colBRANCH_MEI").Value)) Then
                            strMsg = "金融機関名、支店名"
                            rowIndex = i
                            Exit For
                        ElseIf String.IsNullOrWhiteSpace(cmn.FncConvEmpty(dgvKouzaList.Rows(i).Cells("colKOUZA_KIND").Value)) Then
                            strMsg = "口座種別"
                            rowIndex = i
                            Exit For
                        ElseIf String.IsNullOrWhiteSpace(cmn.FncConvEmpty(dgvKouzaList.Rows(i).Cells("colKOUZA_NO").Value)) Then
                            strMsg = "口座番号"
                            rowIndex = i
                            Exit For
                        ElseIf String.IsNullOrWhiteSpace(cmn.FncConvEmpty(dgvKouzaList.Rows(i).Cells("colKOUZA_MEIGI").Value)) Then
                            strMsg = "口座名義"
                            rowIndex = i
                            Exit For

                        ElseIf String.IsNullOrWhiteSpace(cmn.FncConvEmpty(dgvKouzaList.Rows(i).Cells("colKOUZAMEIGI_KANA").Value)) Then
                            strMsg = "口座名義カナ"
                            rowIndex = i
                            Exit For
                        End If
                    End If

                Next


                ' Only the first incomplete row is reported, because every branch above leaves the
                ' loop. rowIndex then places the current cell at column 0 of that row.
                If String.IsNullOrEmpty(strMsg) = False Then
                    tabMain.SelectedTab = tabKouza
                    dgvKouzaList.Focus()
                    dgvKouzaList.CurrentCell = dgvKouzaList.Item(0, rowIndex)

                    msgClass.DispMsg("E0002", Me.Text, strMsg, "", "", "", "")
                    SaveDataCheck = False
                    Exit Function
                End If


                ' 入力文字種チェック
                If Not String.IsNullOrWhiteSpace(txtKANREN_GYS_MEI_KANA.Text) AndAlso Not Regex.IsMatch(txtKANREN_GYS_MEI_KANA.Text, "^[\u0020-\u007E\uFF61-\uFF9F\u00A5]+$") Then
                    msgClass.DispMsg("E0151", Me.Text, "業者名カナ", "", "", "", "")
                    tabMain.SelectedTab = tabBase
                    txtKANREN_GYS_MEI_KANA.SelectAll()
                    txtKANREN_GYS_MEI_KANA.Focus()
                    ' The IME is switched to half-width katakana so that retyping produces
                    ' characters the pattern accepts.
                    txtKANREN_GYS_MEI_KANA.ImeMode = ImeMode.KatakanaHalf
                    SaveDataCheck = False
                    Exit Function
                End If

                ' 入力文字種チェック
                If Not String.IsNullOrWhiteSpace(txtTANTO_KANA.Text) AndAlso Not Regex.IsMatch(txtTANTO_KANA.Text, "^[\u0020-\u007E\uFF61-\uFF9F\u00A5]+$") Then
                    msgClass.DispMsg("E0151", Me.Text, "担当カナ", "", "", "", "")
                    tabMain.SelectedTab = tabBase
                    txtTANTO_KANA.SelectAll()
                    txtTANTO_KANA.Focus()
                    txtTANTO_KANA.ImeMode = ImeMode.KatakanaHalf
                    SaveDataCheck = False
                    Exit Function
                End If

                ' A postcode made only of hyphens and spaces, as an empty masked box may show,
                ' counts as empty and skips the IsPostCD check.
                If Not String.IsNullOrWhiteSpace(txtPOST_CD.Text.Replace("-", "").Replace(" ", "")) AndAlso Not cmn.IsPostCD(txtPOST_CD.Text) Then
                    msgClass.DispMsg("E0103", Me.Text, "郵便番号", "", "", "", "")
                    tabMain.SelectedTab = tabBase
                    txtPOST_CD.SelectAll()
                    txtPOST_CD.Focus()
                    SaveDataCheck = False
                    Exit Function
                End If

                ' 入力文字種チェック
                dgvKouzaList.ClearSelection()
                ' The holder-kana pattern accepts half-width ｱ through ﾝ, the two sound marks,
                ' space, ASCII letters and digits, and the characters / ( ) . , -. Small kana such
                ' as ｧ, the long-vowel mark ｰ and ｦ lie below ｱ in code order and fail. The cell
                ' value is an Object and is converted implicitly to String.
                For i As Integer = 0 To dgvKouzaList.Rows.Count - 1
                    If Not String.IsNullOrWhiteSpace(dgvKouzaList.Rows(i).Cells("colKOUZAMEIGI_KANA").Value) AndAlso Not Regex.IsMatch(dgvKouzaList.Rows(i).Cells("colKOUZAMEIGI_KANA").Value, "^[ｱ-ﾝﾞﾟ a-zA-Z0-9/().,\-]+$") Then
                        msgClass.DispMsg("E0151", Me.Text, "口座名義カナ", "", "", "", "")
                        tabMain.SelectedTab = tabKouza
                        dgvKouzaList.Rows(i).Selected = True
                        SaveDataCheck = False
                        Exit Function
                    End If

                Next
            End If

            ' Delete mode reaches this line without any check, since the whole block above runs
            ' only for insert and update.
            SaveDataCheck = True
        Catch ex As Exception
            ' Any exception shows E0028 and returns False, so BtnExc_Click stops before the
            ' operation log starts.
            msgClass.DispMsg("E0028", Text, "入力データチェック", "", "", "", "")
            ' Log.txtへのエラー書き込み
            Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
            Log.Error(ex.StackTrace)

            SaveDataCheck = False
        End Try
    End Function

    '---------------------------------------------------------------------------
    ' Private Sub InsertSQL
    ' 機能    : データの登録を行う
    ' 返り値  : 実行結果値
    ' 機能説明: 
    ' 備考    : 
    '         : 
    '---------------------------------------------------------------------------
    Private Function InsertSQL() As Integer
        Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Try
            Dim msgClass As New CommonMsg
            Dim cmn As New Common

            Dim strTimeout As String
            ' One timestamp is used for CREATEDATE and UPDATETIME of the master and every account
            ' row written in this save.
            Dim createDate As DateTime = cmn.GetDateTime()

            ' ConnectionSet prepares the shared Con used below. The Finally block's
            ' ConnectionClose also runs on this early Return, because Finally executes on every
            ' exit from the Try.
            If Not ConnectionSet(Nothing) Then
                Return 9
            End If

            strTimeout = GetDBCommandTimeOutSet()
            ' トランザクション開始
            Using commandTran As New SqlClient.SqlCommand
                ' Both inserts share this command and transaction, so the account rows are
                ' committed only together with the master row.
                Dim tran As SqlTransaction = Con.BeginTransaction()
                Dim Result As Boolean

                commandTran.Connection = Con
                commandTran.Transaction = tran

                ' 業者情報更新
                Result = SetGyousha(commandTran, createDate, strTimeout)

                ' 業者口座情報
                If Result Then
                    Result = SetGyousha_Kouza(commandTran, createDate, strTimeout)
                End If


                ' 上の処理がすべて成功した時のみコミット
                If Result Then
                    ' Commit happens only when both inserts returned True; otherwise everything
                    ' done in this transaction is rolled back and 9 is returned.
                    tran.Commit()
                    InsertSQL = 0 ' 正常終了
                Else
                    tran.Rollback()
                    InsertSQL = 9 ' 異常終了
                End If
            End Using

        Catch ex As Exception
            Log.Error(ex.StackTrace)
            InsertSQL = 9 ' 異常終了
        Finally
            ConnectionClose()
        End Try
    End Function

    ''' <summary>
    ''' 新しい業者情報をセットする
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="createDate"></param>
    ''' <param name="strTimeout"></param>
    Private Function SetGyousha(ByVal command As SqlClient.SqlCommand, ByVal createDate As DateTime, ByVal strTimeout As String) As Boolean
        Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Try
            ' SQL文を組み立てる
            Dim sSql As New System.Text.StringBuilder
            sSql.Append("INSERT INTO M_KANREN_GYS ")
            sSql.Append("(KANREN_GYS_ID")
            sSql.Append(",KANREN_GYS_MEI")
            sSql.Append(",KANREN_GYS_MEI_KANA")
            sSql.Append(",KANREN_GYS_KEISHO")
            sSql.Append(",TANTO_MEI")
            sSql.Append(",TANTO_KANA")
            sSql.Append(",POST_CD")
            sSql.Append(",ADDR1")
            sSql.Append(",ADDR2")
            sSql.Append(",ADDR3")
            sSql.Append(",TEL1")
            sSql.Append(",TEL2")
            sSql.Append(",MOBILE1")
            sSql.Append(",MOBILE2")
            sSql.Append(",FAX")
            sSql.Append(",MAIL")
            sSql.Append(",MOBILE_MAIL")
            sSql.Append(",P_TEL_KBN")
            sSql.Append(",P_MAIL_KBN")
            sSql.Append(",BIKO")
            sSql.Append(",DFG")
            sSql.Append(",CREATEID")
            sSql.Append(",CREATEDATE")
            sSql.Append(",UPDATEID")
            sSql.Append(",UPDATETIME")
            sSql.Append(" ) VALUES ")
            sSql.Append("(@KANREN_GYS_ID")              ' 業者ID
            sSql.Append(",@KANREN_GYS_MEI")             ' 業者名
            sSql.Append(",@KANREN_GYS_MEI_KANA")        ' 業者名カナ
            sSql.Append(",@KANREN_GYS_KEISHO")          ' 敬称
            sSql.Append(",@TANTO_MEI")                  ' 担当名
            sSql.Append(",@TANTO_KANA")                 ' 担当名カナ
            sSql.Append(",@POST_CD")                    ' 郵便番号
            sSql.Append(",@ADDR1")                      ' 住所１
            sSql.Append(",@ADDR2")                      ' 住所２
            sSql.Append(",@ADDR3")                      ' 住所３
            sSql.Append(",@TEL1")                       ' TEL1
            sSql.Append(",@TEL2")                       ' TEL2
            sSql.Append(",@MOBILE1")                    ' 携帯1
            sSql.Append(",@MOBILE2")                    ' 携帯2
            sSql.Append(",@FAX")                        ' FAX
            sSql.Append(",@MAIL")                       ' PCメール
            sSql.Append(",@MOBILE_MAIL")                ' 携帯メール
            sSql.Append(",@P_TEL_KBN")                  ' 優先TEL区分
            sSql.Append(",@P_MAIL_KBN")                 ' 優先メール区分
            sSql.Append(",@BIKO")                       ' 備考
            sSql.Append(",@DFG")                        ' 削除フラグ
            sSql.Append(",@CREATEID")                   ' 作成者ID
            sSql.Append(",@CREATEDATE")                 ' 作成日
            sSql.Append(",@UPDATEID")                   ' 更新者ID
            sSql.Append(",@UPDATETIME")                 ' 更新日時
            sSql.Append(" ) ")

            ' DatatableにParameterをセットする
            Dim dt As DataTable = CreateParamDataTable()
            ' The shared helper supplies every column except DFG and the creation fields, which
            ' only an insert writes. UPDATEID and UPDATETIME therefore start out equal to the
            ' creating user and the creation time.
            AddParamDataTable_Gyousha(dt, createDate)
            AddParamDataTable(dt, "@DFG", SqlDbType.SmallInt, 0)
            AddParamDataTable(dt, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dt, "@CREATEDATE", SqlDbType.DateTime2, createDate)

            ' SQL文を実行する
            If Not ExecSqlCommand(command, sSql.ToString, dt, strTimeout) Then
                ' The command text is logged on both outcomes. A False result makes InsertSQL roll
                ' back before any account row is committed.
                Log.Info(mdlCommandTextWithParameters)
                Return False
            End If

            Log.Info(mdlCommandTextWithParameters)


            Return True
        Catch ex As Exception
            Log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 　業者情報追加時、各コントロールのパレメータセットする
    ''' </summary>
    ''' <param name="dt"></param>
    ''' <param name="createDate"></param>
    ''' <returns></returns>
    Private Function AddParamDataTable_Gyousha(ByRef dt As DataTable, ByVal createDate As DateTime) As Boolean
        Try
            ' Shared by SetGyousha and UpdGyousha, so a parameter renamed here must be renamed in
            ' both the INSERT and the UPDATE text. The ID comes from the ID box, which holds the
            ' sequence value on insert and the loaded ID on update.
            AddParamDataTable(dt, "@KANREN_GYS_ID", SqlDbType.Int, txtKANREN_GYS_ID.Text)                         '業者ID　変更に伴い型変更
            AddParamDataTable(dt, "@KANREN_GYS_MEI", SqlDbType.NVarChar, txtKANREN_GYS_MEI.Text)                   '業者名
            ' Kana is stored after StrConv with VbStrConv.Narrow, which converts full-width
            ' characters to half-width.
            AddParamDataTable(dt, "@KANREN_GYS_MEI_KANA", SqlDbType.NVarChar, StrConv(txtKANREN_GYS_MEI_KANA.Text, VbStrConv.Narrow))              '業者名（カナ）
            ' The title stored is the Name column of the selected list item, or an empty string
            ' when SelectedValue is Nothing.
            AddParamDataTable(dt, "@KANREN_GYS_KEISHO", SqlDbType.NVarChar, IIf(IsNothing(cmbKANREN_GYS_KEISHO.SelectedValue), "", cmbKANREN_GYS_KEISHO.SelectedItem("Name").ToString)) '敬称
            AddParamDataTable(dt, "@TANTO_MEI", SqlDbType.NVarChar, txtTANTO_MEI.Text)                       '担当者名
            AddParamDataTable(dt, "@TANTO_KANA", SqlDbType.NVarChar, StrConv(txtTANTO_KANA.Text, VbStrConv.Narrow))              '担当者（カナ）
            AddParamDataTable(dt, "@POST_CD", SqlDbType.VarChar, ReplacePostCD(txtPOST_CD.Text))                             '郵便番号
            AddParamDataTable(dt, "@ADDR1", SqlDbType.NVarChar, txtADDR1.Text)                                   '住所１
            AddParamDataTable(dt, "@ADDR2", SqlDbType.NVarChar, txtADDR2.Text)                                   '住所２
            AddParamDataTable(dt, "@ADDR3", SqlDbType.NVarChar, txtADDR3.Text)                                   '住所３
            AddParamDataTable(dt, "@TEL1", SqlDbType.VarChar, txtTEL1.Text)                                           'TEL1
            AddParamDataTable(dt, "@TEL2", SqlDbType.VarChar, txtTEL2.Text)                                           'TEL2
            AddParamDataTable(dt, "@MOBILE1", SqlDbType.VarChar, txtMOBILE1.Text)                                    '携帯1
            AddParamDataTable(dt, "@MOBILE2", SqlDbType.VarChar, txtMOBILE2.Text)                                    '携帯2
            AddParamDataTable(dt, "@FAX", SqlDbType.VarChar, txtFAX.Text)                                            'FAX
            AddParamDataTable(dt, "@MAIL", SqlDbType.VarChar, txtMAIL.Text)                                          'メール
            AddParamDataTable(dt, "@MOBILE_MAIL", SqlDbType.VarChar, txtMOBILE_MAIL.Text)                            '携帯メール
            ' The ?. operator yields Nothing when no type is selected, and IsNullOrWhiteSpace
            ' treats that as blank, so an empty selection is passed as an empty string. P_MAIL_KBN
            ' below reaches the same result with an explicit IsNothing test.
            AddParamDataTable(dt, "@P_TEL_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(cmbP_TEL_KBN.SelectedValue?.ToString), "", cmbP_TEL_KBN.SelectedValue))                         '優先TEL区分
            AddParamDataTable(dt, "@P_MAIL_KBN", SqlDbType.SmallInt, If(IsNothing(cmbP_MAIL_KBN.SelectedValue), "", IIf(String.IsNullOrWhiteSpace(cmbP_MAIL_KBN.SelectedValue.ToString), "", cmbP_MAIL_KBN.SelectedValue)))    '優先メール区分
            AddParamDataTable(dt, "@BIKO", SqlDbType.NVarChar, txtBIKO.Text)                                         '備考
            AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)                                                 '更新者ID
            AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)                                        '更新日時
            Return True
        Catch ex As Exception
            ' Throw without an argument rethrows with the original stack, leaving the handling to
            ' the caller's catch.
            Throw
        End Try
    End Function


    ''' <summary>
    ''' ■新しい業者-口座情報をセットする
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="createDate"></param>
    ''' <param name="strTimeout"></param>
    Private Function SetGyousha_Kouza(ByVal command As SqlClient.SqlCommand, ByVal createDate As DateTime, ByVal strTimeout As String) As Boolean
        Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Dim msgClass As New CommonMsg
        Dim cmn As New Common
        Try
            Dim sSql As New System.Text.StringBuilder
            Dim dt As DataTable
            Dim intCnt As Integer = 0

            ' SQL文を組み立てる
            sSql.Append("INSERT INTO M_KANREN_GYS_KOUZA ")
            sSql.Append("(KANREN_GYS_ID")
            sSql.Append(",KANREN_KOUZA_KBN")
            sSql.Append(",BANK_CD")
            sSql.Append(",BRANCH_CD")
            sSql.Append(",KOUZA_KIND")
            sSql.Append(",KOUZA_NO")
            sSql.Append(",KOUZA_MEIGI")
            sSql.Append(",KOUZA_MEIGI_KANA")
            sSql.Append(",YUCHO_KIGO1")
            sSql.Append(",YUCHO_KIGO2")
            sSql.Append(",YUCHO_BANGO")
            sSql.Append(",DFG")
            sSql.Append(",CREATEID")
            sSql.Append(",CREATEDATE")
            sSql.Append(",UPDATEID")
            sSql.Append(",UPDATETIME")
            sSql.Append(" ) VALUES ")
            ' KANREN_KOUZA_KBN is filled from @SEQ_NO and KOUZA_MEIGI_KANA from @KOUZAMEIGI_KANA.
            ' These names must match the parameters added per row below and in
            ' AddParamDataTable_GyoushaKouza.
            sSql.Append("(@KANREN_GYS_ID")
            sSql.Append(",@SEQ_NO")
            sSql.Append(",@BANK_CD")
            sSql.Append(",@BRANCH_CD")
            sSql.Append(",@KOUZA_KIND")
            sSql.Append(",@KOUZA_NO")
            sSql.Append(",@KOUZA_MEIGI")
            sSql.Append(",@KOUZAMEIGI_KANA")
            sSql.Append(",@YUCHO_KIGO1")
            sSql.Append(",@YUCHO_KIGO2")
            sSql.Append(",@YUCHO_BANGO")
            sSql.Append(",@DFG")
            sSql.Append(",@CREATEID")
            sSql.Append(",@CREATEDATE")
            sSql.Append(",@UPDATEID")
            sSql.Append(",@UPDATETIME")
            sSql.Append(" ) ")

            ' DatatableにParameterをセットする
            ' Datatableを作成する
            dt = CreateParamDataTable()

            For i As Integer = 0 To dgvKouzaList.Rows.Count - 1

                ' A grid row is inserted when any of its nine value cells is non-blank, which
                ' matches the blank count in SaveDataCheck, so the empty new row is skipped. Or
                ' evaluates every operand.
                If _
                    Not String.IsNullOrWhiteSpace(cmn.FncConvEmpty(dgvKouzaList.Rows(i).Cells("colBANK_MEI").Value)) Or
                    Not String.IsNullOrWhiteSpace(cmn.FncConvEmpty(dgvKouzaList.Rows(i).Cells("colBRANCH_MEI").Value)) Or
                    Not String.IsNullOrWhiteSpace(cmn.FncConvEmpty(dgvKouzaList.Rows(i).Cells("colKOUZA_KIND").Value)) Or
                    Not String.IsNullOrWhiteSpace(cmn.FncConvEmpty(dgvKouzaList.Rows(i).Cells("colKOUZA_NO").Value)) Or
                    Not String.IsNullOrWhiteSpace(cmn.FncConvEmpty(dgvKouzaList.Rows(i).Cells("colKOUZA_MEIGI").Value)) Or
                    Not String.IsNullOrWhiteSpace(cmn.FncConvEmpty(dgvKouzaList.Rows(i).Cells("colKOUZAMEIGI_KANA").Value)) Or
                    Not String.IsNullOrWhiteSpace(cmn.FncConvEmpty(dgvKouzaList.Rows(i).Cells("colYUCHO_KIGO1").Value)) Or
                    Not String.IsNullOrWhiteSpace(cmn.FncConvEmpty(dgvKouzaList.Rows(i).Cells("colYUCHO_KIGO2").Value)) Or
                    Not String.IsNullOrWhiteSpace(cmn.FncConvEmpty(dgvKouzaList.Rows(i).Cells("colYUCHO_BANGO").Value)) Then

                    AddParamDataTable_GyoushaKouza(dt, createDate, i)

                    ' The sequence counts only the rows that are written. With grid rows 0 and 2
                    ' filled and row 1 blank, the two inserted rows get SEQ_NO 1 and 2.
                    intCnt += 1

                    AddParamDataTable(dt, "@SEQ_NO", SqlDbType.SmallInt, intCnt) '　連番
                    AddParamDataTable(dt, "@DFG", SqlDbType.SmallInt, 0)
                    AddParamDataTable(dt, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                    AddParamDataTable(dt, "@CREATEDATE", SqlDbType.DateTime2, createDate)

                    ' SQL文を実行する
                    If Not ExecSqlCommand(command, sSql.ToString, dt, strTimeout) Then
                        Log.Info(mdlCommandTextWithParameters)
                        Return False
                    End If
                End If

                ' DataTable.Clear removes every row of the parameter table, so each grid row
                ' starts from an empty table; it runs for skipped rows too.
                dt.Clear()

            Next

            ' On success only the last executed statement is logged here; each failure path logs
            ' before it returns False.
            Log.Info(mdlCommandTextWithParameters)

            Return True
        Catch ex As Exception
            ' A failure here makes InsertSQL or UpdateSQL roll back, so no account row of this
            ' save is committed.
            msgClass.DispMsg("E0028", Me.Text, "業者口座マスタの登録", "", "", "", "")
            Log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 　業者-口座情報追加、各コントロールのパレメータセットする
    ''' </summary>
    ''' <param name="dt"></param>
    ''' <param name="createDate"></param>
    ''' <returns></returns>
    Private Function AddParamDataTable_GyoushaKouza(ByRef dt As DataTable, ByVal createDate As DateTime, i As Integer) As Boolean
        Try
            ' Builds the parameters of grid row i: the ID from the ID box, then each cell with
            ' Nothing or whitespace mapped to an empty string. SetGyousha_Kouza adds the sequence
            ' number, DFG and the creation fields.
            AddParamDataTable(dt, "@KANREN_GYS_ID", SqlDbType.Int, txtKANREN_GYS_ID.Text)                                                 '業者ID　変更に伴い型変更

            AddParamDataTable(dt, "@BANK_CD", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvKouzaList.Rows(i).Cells("colBANK_CD").Value.ToString), "", dgvKouzaList.Rows(i).Cells("colBANK_CD").Value))

            If IsNothing(dgvKouzaList.Rows(i).Cells("colBRANCH_CD").Value) Then
                AddParamDataTable(dt, "@BRANCH_CD", SqlDbType.SmallInt, "")
            Else
                AddParamDataTable(dt, "@BRANCH_CD", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvKouzaList.Rows(i).Cells("colBRANCH_CD").Value.ToString), "", dgvKouzaList.Rows(i).Cells("colBRANCH_CD").Value))
            End If

            If IsNothing(dgvKouzaList.Rows(i).Cells("colKOUZA_KIND").Value) Then
                AddParamDataTable(dt, "@KOUZA_KIND", SqlDbType.SmallInt, "")
            Else
                AddParamDataTable(dt, "@KOUZA_KIND", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(dgvKouzaList.Rows(i).Cells("colKOUZA_KIND").Value.ToString), "", dgvKouzaList.Rows(i).Cells("colKOUZA_KIND").Value))
            End If

            If IsNothing(dgvKouzaList.Rows(i).Cells("colKOUZA_NO").Value) Then
                ' KOUZA_NO is typed Int, while the bank, branch and kind codes are SmallInt and
                ' the Yucho fields VarChar. The digit-only key filter on the account-number column
                ' keeps typed values numeric.
                AddParamDataTable(dt, "@KOUZA_NO", SqlDbType.Int, "")
            Else
                AddParamDataTable(dt, "@KOUZA_NO", SqlDbType.Int, IIf(String.IsNullOrWhiteSpace(dgvKouzaList.Rows(i).Cells("colKOUZA_NO").Value.ToString), "", dgvKouzaList.Rows(i).Cells("colKOUZA_NO").Value))
            End If

            If IsNothing(dgvKouzaList.Rows(i).Cells("colKOUZA_MEIGI").Value) Then
                AddParamDataTable(dt, "@KOUZA_MEIGI", SqlDbType.NVarChar, "")
            Else
                AddParamDataTable(dt, "@KOUZA_MEIGI", SqlDbType.NVarChar, IIf(String.IsNullOrWhiteSpace(dgvKouzaList.Rows(i).Cells("colKOUZA_MEIGI").Value.ToString), "", dgvKouzaList.Rows(i).Cells("colKOUZA_MEIGI").Value))
            End If

            If IsNothing(dgvKouzaList.Rows(i).Cells("colKOUZAMEIGI_KANA").Value) Then
                AddParamDataTable(dt, "@KOUZAMEIGI_KANA", SqlDbType.NVarChar, "")
            Else
                AddParamDataTable(dt, "@KOUZAMEIGI_KANA", SqlDbType.NVarChar, IIf(String.IsNullOrWhiteSpace(dgvKouzaList.Rows(i).Cells("colKOUZAMEIGI_KANA").Value.ToString), "", dgvKouzaList.Rows(i).Cells("colKOUZAMEIGI_KANA").Value))
            End If

            If IsNothing(dgvKouzaList.Rows(i).Cells("colYUCHO_KIGO1").Value) Then
                AddParamDataTable(dt, "@YUCHO_KIGO1", SqlDbType.VarChar, "")
            Else
                AddParamDataTable(dt, "@YUCHO_KIGO1", SqlDbType.VarChar, IIf(String.IsNullOrWhiteSpace(dgvKouzaList.Rows(i).Cells("colYUCHO_KIGO1").Value.ToString), "", dgvKouzaList.Rows(i).Cells("colYUCHO_KIGO1").Value))
            End If

            If IsNothing(dgvKouzaList.Rows(i).Cells("colYUCHO_KIGO2").Value) Then
                AddParamDataTable(dt, "@YUCHO_KIGO2", SqlDbType.VarChar, "")
            Else
                AddParamDataTable(dt, "@YUCHO_KIGO2", SqlDbType.VarChar, IIf(String.IsNullOrWhiteSpace(dgvKouzaList.Rows(i).Cells("colYUCHO_KIGO2").Value.ToString), "", dgvKouzaList.Rows(i).Cells("colYUCHO_KIGO2").Value))
            End If

            If IsNothing(dgvKouzaList.Rows(i).Cells("colYUCHO_BANGO").Value) Then
                AddParamDataTable(dt, "@YUCHO_BANGO", SqlDbType.VarChar, "")
            Else
                AddParamDataTable(dt, "@YUCHO_BANGO", SqlDbType.VarChar, IIf(String.IsNullOrWhiteSpace(dgvKouzaList.Rows(i).Cells("colYUCHO_BANGO").Value.ToString), "", dgvKouzaList.Rows(i).Cells("colYUCHO_BANGO").Value))
            End If

            AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '---------------------------------------------------------------------------
    ' Private Function UpdateSQL
    ' 機能    : データの更新を行う
    ' 返り値  : 実行結果値
    ' 機能説明: 
    ' 備考    : 
    '         : 
    '---------------------------------------------------------------------------
    Private Function UpdateSQL() As Integer
        Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Try

            Dim cmn As New Common

            Dim strTimeout As String
            Dim createDate As DateTime = cmn.GetDateTime()

            If Not ConnectionSet(Nothing) Then
                Return 9
            End If

            strTimeout = GetDBCommandTimeOutSet()
            ' トランザクション開始
            Using commandTran As New SqlClient.SqlCommand
                ' The steps run in the order lock, master update, account replacement, each only
                ' if the previous one returned True. A False from any step rolls back everything
                ' this transaction did.
                Dim tran As SqlTransaction = Con.BeginTransaction()
                Dim Result As Boolean

                commandTran.Connection = Con
                commandTran.Transaction = tran

                ' M_GYOUSHAのロック
                Result = LockGyousha(commandTran)

                ' 業者情報更新
                If Result Then
                    Result = UpdGyousha(commandTran, createDate, strTimeout)
                End If

                ' 業者口座情報
                If Result Then
                    Result = UpdGyoushaKouza(commandTran, createDate, strTimeout)
                End If

                ' 上の処理がすべて成功した時のみコミット
                If Result Then
                    tran.Commit()
                    ' With the flag reset, a second execute without further edits gets W0101.
                    ' BtnExc_Click then calls SetUpd, which reloads the record and takes a fresh
                    ' UPDATETIME.
                    _flgDirty = False '更新が行えたのでdirtyフラグをリセット
                    UpdateSQL = 0 ' 正常終了
                Else
                    tran.Rollback()
                    UpdateSQL = 9 ' 異常終了
                End If
            End Using

        Catch ex As Exception
            Log.Error(ex.StackTrace)
            UpdateSQL = 9 ' 異常終了
        Finally
            ConnectionClose()
        End Try
    End Function


    ''' <summary>
    ''' テーブルロックを行う
    ''' </summary>
    ''' <param name="command"></param>
    ''' <returns></returns>
    Private Function LockGyousha(ByVal command As SqlClient.SqlCommand) As Boolean
        Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Dim msgClass As New CommonMsg
        Try
            Dim ctlComFmt As New CommonFormat
            Dim sSql As New System.Text.StringBuilder
            Dim dt As DataTable = CreateParamDataTable()

            ' SQL文を組み立てる
            AddParamDataTable(dt, "@KANREN_GYS_ID", SqlDbType.Int, txtKANREN_GYS_ID.Text) '　変更に伴い変更

            ' UPDLOCK with ROWLOCK holds an update lock on this row until the transaction ends.
            ' NOWAIT makes the statement fail at once instead of waiting if another transaction
            ' holds a conflicting lock, and that failure lands in the catch below as E0028. No DFG
            ' filter is applied.
            sSql.Append("SELECT UPDATETIME FROM M_KANREN_GYS WITH(UPDLOCK, ROWLOCK, NOWAIT) ")
            sSql.Append("WHERE KANREN_GYS_ID = @KANREN_GYS_ID ")

            Dim dtDate As DataTable = GetDataTable(command, sSql.ToString, dt)
            Log.Info(mdlCommandTextWithParameters)

            ' Exactly one row must come back; zero means the ID no longer exists in the table.
            If dtDate.Rows.Count <> 1 Then
                msgClass.DispMsg("E0028", _strDefaultFormText, "テーブルロック", "", "", "", "")
                Log.Error(msgClass.GetMsg("E0028", "テーブルロック", "", "", "", ""))
                Return False

            End If
            ' If another save changed UPDATETIME after GetGyousha read it, the formatted strings
            ' differ and E0015 is shown. For example, a row loaded by one user and then saved by a
            ' second user no longer matches the first user's copy. _beforeUpdateTime is set only
            ' by GetGyousha, so this check belongs to update and delete only.
            If Not _beforeUpdateTime.Equals(ctlComFmt.CNGStringDateTime(dtDate.Rows(0)("UPDATETIME"))) Then
                msgClass.DispMsg("E0015", _strDefaultFormText, "", "", "", "", "")
                Log.Error(msgClass.GetMsg("E0015", "", "", "", "", ""))
                Return False
            End If
            Return True
        Catch ex As Exception
            msgClass.DispMsg("E0028", Me.Text, "関連業者マスタのロック", "", "", "", "")
            Log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 業者情報の更新を行う
    ''' </summary>
    ''' <param name="command"></param>
    ''' <returns></returns>
    Private Function UpdGyousha(ByVal command As SqlClient.SqlCommand, ByVal createDate As DateTime, ByVal strTimeout As String) As Boolean
        Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Dim msgClass As New CommonMsg
        Try
            Dim sSql As New System.Text.StringBuilder

            ' SQL文を組み立てる
            sSql.Append("UPDATE M_KANREN_GYS SET ")
            ' Every editable column is overwritten from the screen, while KANREN_GYS_ID, DFG and
            ' the creation columns keep their stored values.
            sSql.Append("KANREN_GYS_MEI = @KANREN_GYS_MEI")             '業者名
            sSql.Append(",KANREN_GYS_MEI_KANA = @KANREN_GYS_MEI_KANA")  '業者名（カナ）
            sSql.Append(",KANREN_GYS_KEISHO = @KANREN_GYS_KEISHO")      '敬称
            sSql.Append(",TANTO_MEI = @TANTO_MEI")                      '担当者名
            sSql.Append(",TANTO_KANA = @TANTO_KANA")                    '担当者（カナ）
            sSql.Append(",POST_CD = @POST_CD")                          '郵便番号
            sSql.Append(",ADDR1 = @ADDR1")                              '住所１
            sSql.Append(",ADDR2 = @ADDR2")                              '住所２
            sSql.Append(",ADDR3 = @ADDR3")                              '住所３
            sSql.Append(",TEL1 = @TEL1")                                'TEL1
            sSql.Append(",TEL2 = @TEL2")                                'TEL2
            sSql.Append(",MOBILE1 = @MOBILE1")                          '携帯1
            sSql.Append(",MOBILE2 = @MOBILE2")                          '携帯2
            sSql.Append(",FAX = @FAX")                                  'FAX
            sSql.Append(",MAIL = @MAIL")                                'メール
            sSql.Append(",MOBILE_MAIL = @MOBILE_MAIL")                  '携帯メール
            sSql.Append(",P_TEL_KBN = @P_TEL_KBN")                      '優先TEL区分
            sSql.Append(",P_MAIL_KBN = @P_MAIL_KBN")                    '優先メール区分
            sSql.Append(",BIKO = @BIKO")                                '備考
            sSql.Append(",UPDATEID = @UPDATEID")                        '更新者ID
            sSql.Append(",UPDATETIME = @UPDATETIME")                    '更新日時
            sSql.Append(" WHERE KANREN_GYS_ID = @KANREN_GYS_ID ")

            ' DatatableにParameterをセットする
            Dim dt As DataTable = CreateParamDataTable()
            ' The same helper as the insert supplies the parameters, including the @KANREN_GYS_ID
            ' used by the WHERE clause.
            AddParamDataTable_Gyousha(dt, createDate)

            ' SQL文を実行する
            If Not ExecSqlCommand(command, sSql.ToString, dt, strTimeout) Then
                Log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            Log.Info(mdlCommandTextWithParameters)

            Return True
        Catch ex As Exception
            msgClass.DispMsg("E0028", _strDefaultFormText, "関連業者マスタの更新", "", "", "", "")
            Log.Error(ex.StackTrace)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' 既存の口座情報を削除し、画面上の口座情報を登録する
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="createDate"></param>
    ''' <param name="strTimeout"></param>
    ''' <returns></returns>
    Private Function UpdGyoushaKouza(ByVal command As SqlClient.SqlCommand, ByVal createDate As DateTime, ByVal strTimeout As String) As Boolean
        Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Dim msgClass As New CommonMsg
        Try
            ' 画面上のデータをセットする
            If Not delGyousha_Kouza(command, createDate, strTimeout) Then
                Return False
            End If

            If SetGyousha_Kouza(command, createDate, strTimeout) = False Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            msgClass.DispMsg("E0028", _strDefaultFormText, "業者口座マスタの更新", "", "", "", "")
            Log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    '---------------------------------------------------------------------------
    ' Private Sub delGyoushaKouza
    ' 機能    : データの削除を行う
    ' 返り値  : 実行結果値
    ' 機能説明: 
    ' 備考    : 
    '         : 
    '---------------------------------------------------------------------------
    Private Function delGyousha_Kouza(ByVal command As SqlClient.SqlCommand, ByVal _CreateDate As DateTime, ByVal _strTimeout As String) As Boolean
        ' There is no Try here, so a database exception propagates to UpdGyoushaKouza's catch,
        ' which shows E0028 and returns False.
        Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)

        Dim sSql As New System.Text.StringBuilder
        Dim dt As DataTable

        ' SQL文を組み立てる
        sSql.Append("DELETE FROM M_KANREN_GYS_KOUZA ")
        sSql.Append("WHERE KANREN_GYS_ID = @KANREN_GYS_ID ")

        dt = CreateParamDataTable()
        AddParamDataTable(dt, "@KANREN_GYS_ID", SqlDbType.Int, txtKANREN_GYS_ID.Text) '　変更に伴い変更

        ' SQL文を実行する
        If Not ExecSqlCommand(command, sSql.ToString, dt, _strTimeout) = True Then
            Log.Info(mdlCommandTextWithParameters)
            Return False
        Else
            Log.Info(mdlCommandTextWithParameters)
            Return True
        End If
    End Function

    '---------------------------------------------------------------------------
    ' Private Function DeleteSQL
    ' 機能    : データの削除を行う
    ' 返り値  : 実行結果値
    ' 機能説明: 
    ' 備考    : 
    '---------------------------------------------------------------------------
    Private Function DeleteSQL() As Integer
        Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Try
            Dim cmn As New Common
            Dim strTimeout As String
            Dim CreateDate As DateTime = cmn.GetDateTime

            If Not ConnectionSet(Nothing) Then
                Return 9
            End If
            strTimeout = GetDBCommandTimeOutSet()
            ' トランザクション開始
            Using commandTran As New SqlClient.SqlCommand
                ' Deletion is logical. After the same lock and UPDATETIME check as an update, DFG
                ' is set to 1 on the master row and all its account rows. GetGyousha filters on
                ' DFG = 0, so the record can no longer be loaded afterwards.
                Dim tran As SqlTransaction = Con.BeginTransaction()
                Dim Result As Boolean

                commandTran.Connection = Con
                commandTran.Transaction = tran

                ' M_GYOUSHAのロック
                Result = LockGyousha(commandTran)
                ' 業者マスタ更新
                If Result Then
                    Result = DelGyousha(commandTran, CreateDate, strTimeout)
                End If
                ' 業者口座マスタ更新
                If Result Then
                    Result = DelGyoushaKouza(commandTran, CreateDate, strTimeout)
                End If

                ' 上の処理がすべて成功した時のみコミット
                If Result Then
                    tran.Commit()
                    DeleteSQL = 0 ' 正常終了
                Else
                    tran.Rollback()
                    DeleteSQL = 9 ' 異常終了
                End If
            End Using

        Catch ex As Exception
            Log.Error(ex.StackTrace)
            DeleteSQL = 9 ' 異常終了
        Finally
            ConnectionClose()
        End Try
    End Function

    ''' <summary>
    ''' Marks the master row deleted and stamps the updating user and time; the creation columns
    ''' stay as they were.
    ''' </summary>
    Private Function DelGyousha(ByVal command As SqlClient.SqlCommand, ByVal createDate As DateTime, ByVal strTimeout As String) As Boolean
        Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Dim msgClass As New CommonMsg
        Try
            Dim sSql As New System.Text.StringBuilder

            ' SQL文を組み立てる
            sSql.Append("UPDATE M_KANREN_GYS SET ")
            sSql.Append("DFG = 1")                                      '削除フラグ
            sSql.Append(",UPDATEID = @UPDATEID")                        '更新者ID
            sSql.Append(",UPDATETIME = @UPDATETIME")                    '更新日時
            sSql.Append(" WHERE KANREN_GYS_ID = @KANREN_GYS_ID ")

            ' DatatableにParameterをセットする
            Dim dt As DataTable = CreateParamDataTable()
            AddParamDataTable(dt, "@KANREN_GYS_ID", SqlDbType.Int, txtKANREN_GYS_ID.Text) '　変更に伴い変更
            AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            ' SQL文を実行する
            If Not ExecSqlCommand(command, sSql.ToString, dt, strTimeout) Then
                Log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            Log.Info(mdlCommandTextWithParameters)

            Return True
        Catch ex As Exception
            msgClass.DispMsg("E0028", _strDefaultFormText, "関連業者マスタの削除", "", "", "", "")
            Log.Error(ex.StackTrace)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Marks every account row of this ID deleted in one statement, using the same user and
    ''' timestamp as the master row because DeleteSQL passes one CreateDate to both.
    ''' </summary>
    Private Function DelGyoushaKouza(ByVal command As SqlClient.SqlCommand, ByVal createDate As DateTime, ByVal strTimeout As String) As Boolean
        Dim Log As log4net.ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Dim msgClass As New CommonMsg
        Try
            Dim sSql As New System.Text.StringBuilder

            ' SQL文を組み立てる
            sSql.Append("UPDATE M_KANREN_GYS_KOUZA SET ")
            sSql.Append("DFG = 1")                                  '削除フラグ
            sSql.Append(",UPDATEID = @UPDATEID")                    '更新者ID
            sSql.Append(",UPDATETIME = @UPDATETIME")                '更新日時
            sSql.Append(" WHERE KANREN_GYS_ID = @KANREN_GYS_ID ")

            ' DatatableにParameterをセットする
            Dim dt As DataTable = CreateParamDataTable()
            AddParamDataTable(dt, "@KANREN_GYS_ID", SqlDbType.Int, txtKANREN_GYS_ID.Text) '　変更に伴い変更
            AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            ' SQL文を実行する
            If Not ExecSqlCommand(command, sSql.ToString, dt, strTimeout) Then
                Log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            Log.Info(mdlCommandTextWithParameters)

            Return True
        Catch ex As Exception
            msgClass.DispMsg("E0028", _strDefaultFormText, "業者口座マスタの削除", "", "", "", "")
            Log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    '---------------------------------------------------------------------------
    ' Private Sub BtnPostal_Click
    ' 機能    : 郵便番号マスタボタンクリック時
    ' 返り値  : なし
    ' 機能説明: 郵便番号マスタボタン押下時の処理
    ' 備考    : 
    '---------------------------------------------------------------------------
    Private Sub BtnPostal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPostal.Click

        ' 既にモーダルで開かれていない場合
        If Me.ShowPostal = False Then

            ' 郵便番号マスタの起動
            Dim postalForm As New frmPostal(Me, -1)
            ' The postal window is owned by this form and shown non-modally; this form is then
            ' disabled so input goes to that window.
            postalForm.Owner = Me
            postalForm.Show()
            postalForm.Activate()
        End If

        ' 画面をDisableにする
        Me.Enabled = False

    End Sub

    '---------------------------------------------------------------------------
    ' Private Function ReplacePostCD
    ' 機能    : 郵便番号を検索用に置き換え
    ' 返り値  : 検索用郵便番号
    ' 機能説明: 
    ' 備考    : 
    '---------------------------------------------------------------------------
    Private Function ReplacePostCD(ByVal value As String) As String

        ' Returns an empty string when the text holds nothing but hyphens and spaces, such as "
        ' -    " from an unfilled mask, and otherwise returns the text unchanged, such as
        ' "123-4567".
        ReplacePostCD = ""
        If value.Replace("-", "").Replace(" ", "").Length > 0 Then
            ReplacePostCD = value
        End If
    End Function

    ''' <summary>
    ''' Runs when focus leaves the postcode box. Underscores and hyphens are removed before the
    ''' emptiness test, so a box holding only prompt and literal characters counts as empty and
    ''' simply clears ADDR1 and ADDR2.
    ''' </summary>
    Private Sub TxtPOST_CD_Validating(sender As Object, e As CancelEventArgs) Handles txtPOST_CD.Validating

        If Not String.IsNullOrWhiteSpace(txtPOST_CD.Text.Replace("_", "").Replace("-", "")) Then
            Dim cmnCtl As New CommonControl
            Dim msgClass As New CommonMsg
            Dim strAddress As String

            ' An empty result means the code was not found. Otherwise the text is split on commas
            ' and its first two parts fill ADDR1 and ADDR2, so "A,B" puts A and B in them. ADDR3
            ' is never touched.
            strAddress = cmnCtl.GetAddress(txtPOST_CD.Text)
            If strAddress = String.Empty Then
                ' 郵便番号が存在しないとき

                ' 住所をクリア
                txtADDR1.Text = ""
                txtADDR2.Text = ""
                ' メッセージを出して終了
                msgClass.DispMsg("E0100", _strDefaultFormText, txtPOST_CD.Text, "郵便番号マスタ", "", "", "")

                txtPOST_CD.SelectAll()
                txtPOST_CD.Focus()

                ' e.Cancel is not set, so validation does not hold focus by itself. The flag
                ' instead stops tabMain from switching tabs until a later validation clears it.
                _isValidationFailed = True
                Exit Sub
            End If

            Dim strarray() As String = strAddress.Split(","c)
            ' 検索した結果、住所１,２に郵便番号マスタから該当データがあれば値をセットする ・・・①
            txtADDR1.Text = IIf(String.IsNullOrWhiteSpace(strarray(0)), "", strarray(0))
            txtADDR2.Text = IIf(String.IsNullOrWhiteSpace(strarray(1)), "", strarray(1))
            _isValidationFailed = False

        Else
            txtADDR1.Text = ""
            txtADDR2.Text = ""
            _isValidationFailed = False
        End If
    End Sub

    ''' <summary>
    ''' In insert mode an ID that already exists is refused with E0011, and in update or delete mode
    ''' an ID that does not exist is refused with E0022; e.Cancel keeps focus in the box. CInt
    ''' relies on the digit-only key filter from SetEvent, and an empty box is not checked at all.
    ''' </summary>
    Private Sub TxtKANREN_GYS_ID_Validating(sender As Object, e As CancelEventArgs) Handles txtKANREN_GYS_ID.Validating
        Dim cmnCtl As New CommonControl
        Dim msgClass As New CommonMsg
        If Not String.IsNullOrWhiteSpace(txtKANREN_GYS_ID.Text) Then

            If cmnCtl.CheckGYSExist(CInt(txtKANREN_GYS_ID.Text), Me, -1) Then
                If intMode = 1 Then
                    msgClass.DispMsg("E0011", _strDefaultFormText, "業者ID", "", "", "", "")
                    e.Cancel = True
                End If
            Else
                If intMode = 2 OrElse intMode = 3 Then
                    msgClass.DispMsg("E0022", _strDefaultFormText, "業者ID", "", "", "", "")
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each phone, mobile, fax and mail handler checks its own box through Common, shows E0103
    ''' naming the field, reselects the text and sets or clears the shared failure flag. Focus is
    ''' requested again, but e.Cancel stays False.
    ''' </summary>
    Private Sub TxtTEL1_Validating(sender As Object, e As CancelEventArgs) Handles txtTEL1.Validating
        Dim cmn As New Common
        Dim msgClass As New CommonMsg

        If Not cmn.IsValidTelNumber(txtTEL1.Text) Then
            msgClass.DispMsg("E0103", _strDefaultFormText, "TEL1", "", "", "", "")
            txtTEL1.SelectAll()
            txtTEL1.Focus()
            _isValidationFailed = True
        Else
            _isValidationFailed = False
        End If
    End Sub

    Private Sub TxtTEL2_Validating(sender As Object, e As CancelEventArgs) Handles txtTEL2.Validating
        Dim cmn As New Common
        Dim msgClass As New CommonMsg

        If Not cmn.IsValidTelNumber(txtTEL2.Text) Then
            msgClass.DispMsg("E0103", _strDefaultFormText, "TEL2", "", "", "", "")
            txtTEL2.SelectAll()
            txtTEL2.Focus()
            _isValidationFailed = True
        Else
            _isValidationFailed = False
        End If
    End Sub


    ''' <summary>
    ''' The mobile boxes use IsValidMobileNumber, while TEL1, TEL2 and FAX use IsValidTelNumber.
    ''' </summary>
    Private Sub TxtMOBILE1_Validating(sender As Object, e As CancelEventArgs) Handles txtMOBILE1.Validating
        Dim cmn As New Common
        Dim msgClass As New CommonMsg

        If Not cmn.IsValidMobileNumber(txtMOBILE1.Text) Then
            msgClass.DispMsg("E0103", _strDefaultFormText, "携帯1", "", "", "", "")
            txtMOBILE1.SelectAll()
            txtMOBILE1.Focus()
            _isValidationFailed = True
        Else
            _isValidationFailed = False
        End If
    End Sub

    Private Sub TxtMOBILE2_Validating(sender As Object, e As CancelEventArgs) Handles txtMOBILE2.Validating
        Dim cmn As New Common
        Dim msgClass As New CommonMsg

        If Not cmn.IsValidMobileNumber(txtMOBILE2.Text) Then
            msgClass.DispMsg("E0103", _strDefaultFormText, "携帯2", "", "", "", "")
            txtMOBILE2.SelectAll()
            txtMOBILE2.Focus()
            _isValidationFailed = True
        Else
            _isValidationFailed = False
        End If
    End Sub

    Private Sub TxtFAX_Validating(sender As Object, e As CancelEventArgs) Handles txtFAX.Validating
        Dim cmn As New Common
        Dim msgClass As New CommonMsg

        If Not cmn.IsValidTelNumber(txtFAX.Text) Then
            msgClass.DispMsg("E0103", _strDefaultFormText, "FAX", "", "", "", "")
            txtFAX.SelectAll()
            txtFAX.Focus()
            _isValidationFailed = True
        Else
            _isValidationFailed = False
        End If
    End Sub

    ''' <summary>
    ''' Both mail boxes use IsValidMailAddress. Their key filter is the general one, chosen in
    ''' SetEvent because their names contain MAIL.
    ''' </summary>
    Private Sub TxtMAIL_Validating(sender As Object, e As CancelEventArgs) Handles txtMAIL.Validating
        Dim cmn As New Common
        Dim msgClass As New CommonMsg

        If Not cmn.IsValidMailAddress(txtMAIL.Text) Then
            msgClass.DispMsg("E0103", _strDefaultFormText, "メール", "", "", "", "")
            txtMAIL.SelectAll()
            txtMAIL.Focus()
            _isValidationFailed = True
        Else
            _isValidationFailed = False
        End If
    End Sub

    Private Sub TxtMOBILE_MAIL_Validating(sender As Object, e As CancelEventArgs) Handles txtMOBILE_MAIL.Validating
        Dim cmn As New Common
        Dim msgClass As New CommonMsg

        If Not cmn.IsValidMailAddress(txtMOBILE_MAIL.Text) Then
            msgClass.DispMsg("E0103", _strDefaultFormText, "携帯メール", "", "", "", "")
            txtMOBILE_MAIL.SelectAll()
            txtMOBILE_MAIL.Focus()
            _isValidationFailed = True
        Else
            _isValidationFailed = False
        End If
    End Sub

    ''' <summary>
    ''' フォームのDisposeイベント時の処理を記述します。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FrmGyoushaEnt_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' 呼び元のフォームを使用可能状態に戻す
        _frmGyousha.Enabled = True
        ' Runs on disposal, not on Close itself. Besides re-enabling the parent list form, it
        ' writes -1 into the parent's lblRow label.
        _frmGyousha.lblRow.Text = "-1"
    End Sub

    '---------------------------------------------------------------------------
    ' Private Sub BtnEnd_Click
    ' 機能    : 終了ボタンクリック時
    ' 返り値  : なし
    ' 機能説明: クリック時の処理
    ' 備考    : 
    '---------------------------------------------------------------------------
    Private Sub BtnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click

        ' 自分の画面を閉じる
        Me.Close()

    End Sub

    '---------------------------------------------------------------------------
    ' Private Sub dgvKouzaList_CellEndEdit
    ' 機能    : セルの編集終了時
    ' 返り値  : なし
    ' 機能説明: セルの編集終了時の処理
    ' 備考    : 
    '---------------------------------------------------------------------------

    Private TextEditCtrl_dgvKouzaList As DataGridViewTextBoxEditingControl


    ''' <summary>
    ''' Column and row of the grid cell most recently entered or finished editing.
    ''' TextEditCtrl_dgvKouzaList_KeyPress reads colNo to decide whether to filter keys.
    ''' </summary>
    Private colNo As Integer
    Private rowNo As Integer


    ''' <summary>
    ''' When an edit in the account-number column ends, the key filter attached by
    ''' dgvKouzaList_EditingControlShowing is detached from the stored editing control.
    ''' </summary>
    Private Sub dgvKouzaList_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKouzaList.CellEndEdit

        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        Select Case colNo
            Case colKOUZA_NO.Index
                RemoveHandler TextEditCtrl_dgvKouzaList.KeyPress, AddressOf TextEditCtrl_dgvKouzaList_KeyPress
            Case Else

        End Select
    End Sub

    '---------------------------------------------------------------------------
    ' Private Sub TextEditCtrl_dgvKouzaList_KeyPress
    ' 機能    : セル編集中のキー入力時
    ' 返り値  : なし
    ' 機能説明: 数値しか入力できないようにする
    ' 備考    : 
    '---------------------------------------------------------------------------
    Private Sub TextEditCtrl_dgvKouzaList_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Only the account-number column is limited to digits; other text cells accept any key.
        Select Case colNo
            Case colKOUZA_NO.Index
                Call NumericText_KeyPress(sender, e)
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Sets the grid's IME mode for the entered column: off for the account number and the Yucho
    ''' fields, hiragana for the holder name, half-width katakana for the holder kana, and unchanged
    ''' for other columns.
    ''' </summary>
    Private Sub dgvKouzaList_CellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKouzaList.CellEnter
        colNo = e.ColumnIndex
        rowNo = e.RowIndex

        Select Case e.ColumnIndex
            Case colKOUZA_NO.Index, colYUCHO_KIGO1.Index, colYUCHO_KIGO2.Index, colYUCHO_BANGO.Index
                Me.dgvKouzaList.ImeMode = ImeMode.Disable ' 数値入力のとき

            Case colKOUZA_MEIGI.Index
                Me.dgvKouzaList.ImeMode = ImeMode.Hiragana

            Case colKOUZAMEIGI_KANA.Index
                Me.dgvKouzaList.ImeMode = ImeMode.KatakanaHalf ' カタカナのみ（半角）
            Case Else
        End Select
    End Sub

    ' #################################################
    ' #関連業者口座グリッドのataGridView編集コントロール表示イベントハンドラ
    ' #
    ' # 備考：
    ' # DataGridViewの編集コントロール表示時にTextBoxEditingControlのキーイベントを登録する
    ' #################################################
    Private Sub dgvKouzaList_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgvKouzaList.EditingControlShowing

        ' Only text cells get the key handler; combo-box cells such as the account type use a
        ' different editing control type and are not matched.
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            TextEditCtrl_dgvKouzaList = DirectCast(e.Control, DataGridViewTextBoxEditingControl)
            AddHandler TextEditCtrl_dgvKouzaList.KeyPress, AddressOf TextEditCtrl_dgvKouzaList_KeyPress
        End If
    End Sub

    ''' <summary>
    ''' Removing a row changes no cell value, so CellValueChanged does not mark it. Setting the flag
    ''' here lets a row deletion count as a change in SaveDataCheck.
    ''' </summary>
    Private Sub dgvKouzaList_UserDeletingRow() Handles dgvKouzaList.UserDeletingRow
        _flgDirty = True
    End Sub

    ''' <summary>
    ''' Kana is generated from the name only when the kana box is empty, so kana the user typed or
    ''' that was loaded from the database is kept.
    ''' </summary>
    Private Sub txtKANREN_GYS_MEI_Leave(sender As Object, e As EventArgs) Handles txtKANREN_GYS_MEI.Leave
        If String.IsNullOrWhiteSpace(txtKANREN_GYS_MEI_KANA.Text) Then
            txtKANREN_GYS_MEI_KANA.Text = CommonFormat.CngKana(txtKANREN_GYS_MEI.Text)
        End If
    End Sub

    ''' <summary>
    ''' Same rule for the contact person: the kana is filled from the name only when the kana box is
    ''' still empty.
    ''' </summary>
    Private Sub txtTANTO_MEI_Leave(sender As Object, e As EventArgs) Handles txtTANTO_MEI.Leave
        If String.IsNullOrWhiteSpace(txtTANTO_KANA.Text) Then
            txtTANTO_KANA.Text = CommonFormat.CngKana(txtTANTO_MEI.Text)
        End If
    End Sub

    ''' <summary>
    ''' Blocks leaving the current tab while the most recent Validating handler reported a failure.
    ''' </summary>
    Private Sub tabMain_Deselecting(sender As Object, e As CancelEventArgs) Handles tabMain.Deselecting
        ' 入力エラーがある場合は、タブの切り替えを処理を中止する
        If _isValidationFailed Then
            e.Cancel = True
        End If
    End Sub

End Class
