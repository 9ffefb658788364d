' Edits which four other payment items in M_NYUKIN_ITEM point back to one deposit or guarantee
' item through their NYUKIN_ITEM_KEIYAKU column, with one combo box per slot: contract, renewal,
' refund and deduction. On load the combos are filled and buttons are gated by permission. In mode
' 2 the item name, the candidates' UPDATETIME values and the current links are then read and
' shown, and the change flags are reset. A combo's SelectedValueChanged marks its slot as changed,
' and only changed slots are validated and written. Saving runs in one SQL transaction: for each
' changed slot the old linked item is locked and unlinked, then the new item is locked and linked,
' each lock checking that UPDATETIME still matches the value read at load.
Imports System.Reflection
Imports System.Text
Imports System.Data.SqlClient

Public Class frmNyukinItemAssociate

    ''' <summary>
    ''' Screen mode passed by the caller; Load and the save button accept only 2, and any other
    ''' value shows E0028 and stops.
    ''' </summary>
    Private ReadOnly intMode As Integer
    ''' <summary>
    ''' Logger name passed to CreateCustomLog on load and again at the start of each save.
    ''' </summary>
    Private ReadOnly _log4netLogName As String = "敷金・保証金関連付設定"
    ''' <summary>
    ''' Caption written to lblAssociateMei by Init, chosen by _strTargetKbn.
    ''' </summary>
    Private Const _cstTargetKbnValueShikikin As String = "敷金関連付け"
    Private Const _cstTargetKbnValueHoshokin As String = "保証金関連付け"
    ''' <summary>
    ''' Expected values of _strTargetKbn; only "S" is ever compared, so any other value, "H"
    ''' included, takes the guarantee branch in SetCmb and Init.
    ''' </summary>
    Private Const _colAssociateShikikin As String = "S"
    Private Const _colAssociateHoshokin As String = "H"
    'コンボボックスに設定相違が存在した場合の設定値
    Private Const _cstSetteiKbn As Integer = -1

    ''' <summary>
    ''' Parent list form; it is re-enabled when this form closes or is disposed, and is asked to
    ''' requery after a successful save.
    ''' </summary>
    Private _frmNyukinItemList As frmNyukinItemList
    'フォームの初期表示時のテキスト
    Private _strDefaultFormText As String
    '敷金・保証金関連付け入金項目
    Private _strNyukinItem As String
    '関連付け区分（敷金関連付/保証金関連付）
    Private _strTargetKbn As String
    '敷金関連付項目・保証金関連付項目の1.契約時・2.更新時・3.解約時(戻し)・4.敷引/解約引き(解約時)に該当する敷引きNo
    Private _lstAssociateClassKbn As New List(Of Integer)

    ''' <summary>
    ''' Set by ControlsChanged on any combo change; SaveDataCheck refuses to save while it is False,
    ''' and SetUpd and a successful UpdateSQL reset it.
    ''' </summary>
    Private _flgDirty As Boolean = False
    ''' <summary>
    ''' Per-slot change flags for the four combos; only slots whose flag is True are checked for
    ''' conflicts in SaveDataCheck and written in UpdateSQL.
    ''' </summary>
    Private _blnUpdKeiyakuItem As Boolean = False
    Private _blnUpdUpdateItem As Boolean = False
    Private _blnUpdReturnItem As Boolean = False
    Private _blnUpdCancelItem As Boolean = False
    ''' <summary>
    ''' Links found at load, keyed by CLASS_KBN, holding the linked NYUKIN_ITEM and its UPDATETIME
    ''' text; used to unlink the old item on save and to let a re-chosen original link pass the
    ''' conflict check.
    ''' </summary>
    Private _dicBeforeUpdateTime As New Dictionary(Of Integer, Tuple(Of Integer, String))
    'M_NYUKIN_ITEM.1.契約時・2.更新時・3.解約時(戻し)・4.敷引/解約引き(解約時)UPDATETIME
    Private _dicAssociateDataUpdateTime As New Dictionary(Of Integer, String)

    ''' <summary>
    ''' Shared Common instance, read by DispAssociate for FncConvEmpty; other methods create their
    ''' own local Common, and Init's local com hides this field.
    ''' </summary>
    Dim com As New Common

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="frmOya">敷金・保証金項目マスタ設定フォームデータ</param>
    ''' <param name="mode">画面区分モード</param>
    ''' <param name="targetNyukinItem">入金項目コード</param>
    ''' <param name="targetKbn">関連付け区分(敷金・保証金)</param>
    ''' <param name="lstAssociateClassKbn">敷金・保証金関連付情報分類区分リスト</param>
    Public Sub New(frmOya As frmNyukinItemList, mode As Integer, targetNyukinItem As String, targetKbn As String, lstAssociateClassKbn As List(Of Integer))
        ' intMode is ReadOnly and can only be set in a constructor. _strDefaultFormText is
        ' captured after InitializeComponent so it holds the designer title, which SetUpd
        ' overwrites for mode 2.
        intMode = mode
        InitializeComponent()
        ' The list field stores the caller's list reference, not a copy; this form reads it only
        ' at indexes 1 to 4, so it needs at least five entries.
        _frmNyukinItemList = frmOya
        _strNyukinItem = targetNyukinItem
        _strTargetKbn = targetKbn
        _lstAssociateClassKbn = lstAssociateClassKbn
        '初期表示時のテキストを保持
        _strDefaultFormText = Me.Text
    End Sub

    ''' <summary>
    ''' フォームロード
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FrmNyukinItemAssociate_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim mdl As New CommonFormat
        Dim msg As New CommonMsg

        'キーイベント
        Me.KeyPreview = True
        ' KeyPreview lets the form see key presses before the focused control. Handlers are
        ' attached by setCtrlEvent before SetCmb fills the combos, so filling and displaying raise
        ' ControlsChanged, and SetUpd clears those flags afterwards.
        AddHandler Me.KeyDown, AddressOf FrmNyukinItemAssociate_KeyDown
        'コントロールイベント設定
        setCtrlEvent()
        'カスタムログ作成
        CreateCustomLog(_log4netLogName)

        'コンボボックス設定
        SetCmb()

        '操作権限設定
        SosaKengen()

        '表示内容を設定
        Select Case intMode
            ' Only mode 2 loads data. SetUpd's Boolean result is ignored; on failure it has
            ' already shown its message and the form stays open.
            Case 2    '2:処理モード(更新時)
                SetUpd()
            Case Else
                ' Any other mode leaves the form open without loading the item or its links.
                msg.DispMsg("E0028", Me.Text, "処理モードが不正なため敷金・保証金関連付設定の起動", "", "", "", "")
                Exit Sub
        End Select

    End Sub

    ''' <summary>
    ''' キーイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FrmNyukinItemAssociate_KeyDown(sender As Object, e As KeyEventArgs)
        ' Control.ToString() gives the type name plus text, so matching "DataGridView" or "dgv"
        ' leaves Enter alone inside grids; with no active control id stays empty and Enter is
        ' handled.
        Dim activeControlName As Control = Me.ActiveControl
        Dim id As String = ""

        If activeControlName IsNot Nothing Then
            id = activeControlName.ToString()
        End If

        If Not (id.Contains("DataGridView") Or id.Contains("dgv")) Then     'データグリッドビュー以外の場合
            If e.KeyCode = Keys.Enter Then  'Enterキー押下時
                ' ProcessTabKey(True) moves forward, so Enter goes to the next control and
                ' Shift+Enter to the previous one; Handled stops the Enter from reaching the
                ' control.
                ProcessTabKey(Not e.Shift)   'Tab移動
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' コントロールイベントの設定
    ''' </summary>
    Private Sub setCtrlEvent()
        ' setEvent visits only direct children, so the two split-container panels are passed
        ' explicitly; a combo nested deeper would not raise ControlsChanged.
        setEvent(Me.Controls)
        setEvent(sptAssociate.Panel1.Controls)
        setEvent(sptAssociate.Panel2.Controls)
    End Sub

    ''' <summary>
    ''' Controls is untyped and enumerated late-bound; only ComboBox children get the handler, so no
    ''' other control sets the change flags.
    ''' </summary>
    Private Sub setEvent(Controls)
        For Each ctrl As Control In Controls
            If TypeOf ctrl Is ComboBox Then
                AddHandler CType(ctrl, ComboBox).SelectedValueChanged, AddressOf ControlsChanged
            End If
        Next
    End Sub

    ''' <summary>
    ''' テキストボックスのキー入力・入力制限処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim cmn As New Common
        cmn.TextBox_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' 数値テキストボックスのキー入力・入力制限処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub NumericText_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim cmn As New Common
        cmn.NumericText_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' 各コントロールの値が変更された時のイベント処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ControlsChanged(sender As Object, e As EventArgs)
        'データに変更有りのフラグを立てる
        _flgDirty = True
        ' sender.name is resolved late-bound; the name picks the slot flag, and a combo other than
        ' the four only sets _flgDirty.
        Select Case sender.name.ToString()
            Case cmbKeiyakuItem.Name
                _blnUpdKeiyakuItem = True
            Case cmbUpdateItem.Name
                _blnUpdUpdateItem = True
            Case cmbReturnItem.Name
                _blnUpdReturnItem = True
            Case cmbCancelItem.Name
                _blnUpdCancelItem = True
        End Select
    End Sub

    ''' <summary>
    ''' コンボボックス設定処理
    ''' </summary>
    Private Sub SetCmb()
        ' One list per combo, passed as the fourth argument to SetCmbNyukinkoumoku; which set of
        ' codes goes in depends only on whether _strTargetKbn is "S".
        Dim lstKeiyakuItem As New List(Of Integer)
        Dim lstUpdateItem As New List(Of Integer)
        Dim lstReturnItem As New List(Of Integer)
        Dim lstCancelItem As New List(Of Integer)
        '押された実行ボタンが敷金か保証金かに応じて、初期値の該当項目を設定する
        If _strTargetKbn.Equals(_colAssociateShikikin) Then
            lstKeiyakuItem.Add(201)
            lstUpdateItem.Add(320)
            lstReturnItem.Add(400)
            lstCancelItem.Add(410)
        Else
            lstKeiyakuItem.Add(220)
            lstUpdateItem.Add(330)
            lstReturnItem.Add(420)
            lstCancelItem.Add(430)
        End If
        '契約時
        Common.SetComboBox.SetCmbNyukinkoumoku(cmbKeiyakuItem, True, New List(Of Integer), lstKeiyakuItem, False)
        '更新時
        Common.SetComboBox.SetCmbNyukinkoumoku(cmbUpdateItem, True, New List(Of Integer), lstUpdateItem, False)
        '解約時
        Common.SetComboBox.SetCmbNyukinkoumoku(cmbReturnItem, True, New List(Of Integer), lstReturnItem, False)
        '敷引/解約引き(解約時)
        Common.SetComboBox.SetCmbNyukinkoumoku(cmbCancelItem, True, New List(Of Integer), lstCancelItem, False)
    End Sub

    ''' <summary>
    ''' 操作権限処理
    ''' </summary>
    Private Sub SosaKengen()
        ' GetAllControls supplies the controls to scan; names are matched case-sensitively by
        ' substring, so a button whose name lacks "btn" stays enabled when permission is denied.
        Dim cmn As New Common
        'NYUKIN_ITEM_02(入金項目マスタ設定)をキーとして操作権限を取得
        If cmn.isSosakengen(sLoginInfo.LoginUserID, "NYUKIN_ITEM_02") = False Then
            '操作不可の場合、ボタンを操作不可
            Dim ctrlAry() As Control
            ctrlAry = cmn.GetAllControls(Me)
            For Each ctrl As Control In ctrlAry
                If ctrl.Name.Contains("btn") Then
                    ctrl.Enabled = False
                End If
            Next
        End If
        '画面を閉じるボタンは操作可とする
        btnEnd.Enabled = True
    End Sub

    ''' <summary>
    ''' 終了ボタン処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        '親フォームの有効化
        _frmNyukinItemList.Enabled = True
        '画面クローズ
        Me.Close()
    End Sub

    ''' <summary>
    ''' 入金項目マスタ設定呼出し時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FrmNyukinItemEnt_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Covers disposal that does not pass through BtnEnd_Click, so the parent is re-enabled on
        ' that route as well.
        _frmNyukinItemList.Enabled = True
    End Sub

    ''' <summary>
    ''' 処理モードが「2:更新」の場合の表示処理
    ''' </summary>
    Private Function SetUpd() As Boolean
        ' Steps run in a fixed order: Init blanks labels and resets combos, SetTransfer fills the
        ' item name and code, the candidates' update times are read, then the current links are
        ' shown. A False result stops the chain and skips the flag reset.
        Try
            Me.Text = "敷金・保証金関連付設定(更新)"
            '初期表示時のテキストを保持
            _strDefaultFormText = "敷金・保証金関連付設定(更新)"
            '画面項目初期化
            Init()

            '敷金・保証金関連付情報項目変更時刻を保持する変数
            _dicBeforeUpdateTime.Clear()

            'コントロールの更新
            SetTransfer()
            '敷金・保証金関連付情報項目変更時刻取得
            Dim result As Boolean = GetAssociateUpdateTimeData(_lstAssociateClassKbn)
            ' Links are read only after _dicAssociateDataUpdateTime is filled, since saving needs
            ' both maps.
            If result Then
                result = GetNyukinItemAssociate(_lstAssociateClassKbn)
            Else
                Return False
            End If
            ' The reset must follow GetNyukinItemAssociate, because DispAssociate sets
            ' SelectedValue on the combos, which raises ControlsChanged and would otherwise mark
            ' loaded values as edits. When no link rows exist it returns False and the flags stay
            ' as they were.
            If result = True Then
                _flgDirty = False
                _blnUpdKeiyakuItem = False
                _blnUpdUpdateItem = False
                _blnUpdReturnItem = False
                _blnUpdCancelItem = False
            Else
                Return False
            End If
            Return True
        Catch ex As Exception
            ' The raw exception message is shown to the user and only the stack trace is logged.
            MessageBox.Show(ex.Message)
            log4net.LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 画面項目初期化
    ''' </summary>
    Private Sub Init()
        '全てのコントロールを初期化（コンボボックスは最初の選択状態から非表示）
        Dim ctrlAry() As Control

        Dim com As New Common
        ' Controls are picked by name: names containing "lbl" or "txt" are blanked, which also
        ' clears lblNYUKIN_ITEM_KEIYAKU before SetTransfer refills it; captions named Label... do
        ' not match and keep their text.
        ctrlAry = com.GetAllControls(Me)
        For Each ctrl As Control In ctrlAry
            If ctrl.Name.Contains("lbl") Or ctrl.Name.Contains("txt") Then
                ctrl.Text = Nothing
            ElseIf ctrl.Name.Contains("cmb") Then
                ' Index 0 needs the combo to hold items, which SetCmb has done before SetUpd calls
                ' Init.
                CType(ctrl, ComboBox).SelectedIndex = 0
                ctrl.Controls.Clear()
            End If
        Next
        ' Written after the loop because the loop blanks every control whose name contains "lbl",
        ' this one included.
        If _strTargetKbn.Equals(_colAssociateShikikin) Then
            lblAssociateMei.Text = _cstTargetKbnValueShikikin   '敷金関連付け
        Else
            lblAssociateMei.Text = _cstTargetKbnValueHoshokin   '保証金関連付け
        End If
    End Sub

    ''' <summary>
    ''' コントロール項目設定処理
    ''' </summary>
    Private Sub SetTransfer()
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim msg As New CommonMsg

        Try
            Dim sbSql As New StringBuilder

            sbSql.Append("SELECT a.NYUKIN_ITEM_MEI ")
            sbSql.Append(" FROM M_NYUKIN_ITEM a")
            ' Looks up the name of the form's own item among rows with DFG = 0; the code string is
            ' bound as a SmallInt parameter.
            sbSql.Append(" WHERE a.NYUKIN_ITEM = @NYUKIN_ITEM ")
            sbSql.Append(" AND a.DFG = " & 0)

            Dim dt As DataTable = CreateParamDataTable()
            AddParamDataTable(dt, "@NYUKIN_ITEM", SqlDbType.SmallInt, _strNyukinItem)
            Dim dtWork As DataTable = GetDataTable(sbSql.ToString(), dt)
            log.Info(mdlCommandTextWithParameters)

            ' With no live row both labels are cleared. UpdAssociate later parses
            ' lblNYUKIN_ITEM_KEIYAKU as the value to write, so an empty label makes the link
            ' update throw and the save roll back.
            If dtWork.Rows.Count = 0 Then
                '初回実行時にデータが取得できなかった場合エラーが発生しているので終了
                msg.DispMsg("E0022", _strDefaultFormText, "入金項目名称", "", "", "", "")
                lblNYUKIN_ITEM_KEIYAKU_MEI.Text = ""
                lblNYUKIN_ITEM_KEIYAKU.Text = ""
                Exit Sub
            End If

            lblNYUKIN_ITEM_KEIYAKU_MEI.Text = dtWork.Rows(0).Item("NYUKIN_ITEM_MEI")
            lblNYUKIN_ITEM_KEIYAKU.Text = _strNyukinItem.ToString()

        Catch ex As Exception
            ' SetTransfer returns nothing, so SetUpd carries on with its next steps even after
            ' this error.
            msg.DispMsg("E0028", _strDefaultFormText, "入金項目名称の取得", "", "", "", "")
            log.Error(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' 敷金・保証金関連付情報項目の変更時刻を取得する関数
    ''' SQL処理失敗時には FALSE を返却する
    ''' </summary>
    Private Function GetAssociateUpdateTimeData(pLstClassKbn As List(Of Integer)) As Boolean
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim mdl As New CommonFormat
        Dim msg As New CommonMsg
        Try
            Dim sbSql As New StringBuilder
            Dim dtAssociate As New DataTable
            Dim drAssociate As DataRow
            Dim dt As New DataTable

            sbSql.Append("SELECT ")
            sbSql.Append("  a.NYUKIN_ITEM, a.UPDATETIME ")
            sbSql.Append("FROM (")
            ' Reads every live item whose CLASS_KBN is one of the four slot classes, list entries
            ' 1 to 4 inlined as integers; UNION drops identical rows.
            sbSql.Append("    SELECT NYUKIN_ITEM, UPDATETIME FROM M_NYUKIN_ITEM WHERE CLASS_KBN = " & pLstClassKbn.Item(1) & " AND DFG = " & 0)
            sbSql.Append("  UNION")
            sbSql.Append("    SELECT NYUKIN_ITEM, UPDATETIME FROM M_NYUKIN_ITEM WHERE CLASS_KBN = " & pLstClassKbn.Item(2) & " AND DFG = " & 0)
            sbSql.Append("  UNION")
            sbSql.Append("    SELECT NYUKIN_ITEM, UPDATETIME FROM M_NYUKIN_ITEM WHERE CLASS_KBN = " & pLstClassKbn.Item(3) & " AND DFG = " & 0)
            sbSql.Append("  UNION")
            sbSql.Append("    SELECT NYUKIN_ITEM, UPDATETIME FROM M_NYUKIN_ITEM WHERE CLASS_KBN = " & pLstClassKbn.Item(4) & " AND DFG = " & 0)
            sbSql.Append("  ) a")

            ' No parameter table is passed because the class values are already in the text.
            dtAssociate = GetDataTable(sbSql.ToString())
            log.Info(mdlCommandTextWithParameters)

            ' With no candidates, UpdAssociate could link no item, so loading stops here with a
            ' message.
            If dtAssociate.Rows.Count = 0 Then
                '該当データが取得できなかった場合設定値が不正のため終了
                msg.DispMsg("E0022", _strDefaultFormText, "関連付けコンボボックス更新時間", "", "", "", "")
                Return False
            End If

            ' Keyed by NYUKIN_ITEM; UpdAssociate refuses any chosen item missing from this map.
            ' UPDATETIME is stored as CNGStringDateTime text because LockNyukinItem compares
            ' strings.
            For cnt As Integer = 0 To dtAssociate.Rows.Count - 1 Step 1
                drAssociate = dtAssociate.Rows(cnt)
                _dicAssociateDataUpdateTime.Add(Integer.Parse(drAssociate.Item("NYUKIN_ITEM")), mdl.CNGStringDateTime(drAssociate.Item("UPDATETIME")))
            Next
            Return True
        Catch ex As Exception
            msg.DispMsg("E0028", _strDefaultFormText, "敷金・保証金関連付けコンボボックス更新時間の取得", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 敷金・保証金関連付け入金項目の入金項目の関連付入金項目を取得する処理
    ''' </summary>
    Private Function GetNyukinItemAssociate(pLstClassKbn As List(Of Integer)) As Boolean
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim mdl As New CommonFormat
        Dim msg As New CommonMsg
        Try
            Dim sbSql As New StringBuilder
            Dim dt As New DataTable
            Dim dtAssociate As New DataTable
            Dim drAssociate As DataRow
            ' Finds, in each slot class, the items whose NYUKIN_ITEM_KEIYAKU points to this form's
            ' item; the item code is the only bound parameter.
            sbSql.Append("SELECT a.CLASS_KBN, a.NYUKIN_ITEM, a.UPDATETIME FROM M_NYUKIN_ITEM a WHERE a.NYUKIN_ITEM_KEIYAKU = @NYUKIN_ITEM_KEIYAKU AND a.CLASS_KBN = " & pLstClassKbn.Item(1) & " AND a.DFG = " & 0 & " ")
            sbSql.Append("UNION ")
            sbSql.Append("SELECT a.CLASS_KBN, a.NYUKIN_ITEM, a.UPDATETIME FROM M_NYUKIN_ITEM a WHERE a.NYUKIN_ITEM_KEIYAKU = @NYUKIN_ITEM_KEIYAKU AND a.CLASS_KBN = " & pLstClassKbn.Item(2) & " AND a.DFG = " & 0 & " ")
            sbSql.Append("UNION ")
            sbSql.Append("SELECT a.CLASS_KBN, a.NYUKIN_ITEM, a.UPDATETIME FROM M_NYUKIN_ITEM a WHERE a.NYUKIN_ITEM_KEIYAKU = @NYUKIN_ITEM_KEIYAKU AND a.CLASS_KBN = " & pLstClassKbn.Item(3) & " AND a.DFG = " & 0 & " ")
            sbSql.Append("UNION ")
            sbSql.Append("SELECT a.CLASS_KBN, a.NYUKIN_ITEM, a.UPDATETIME FROM M_NYUKIN_ITEM a WHERE a.NYUKIN_ITEM_KEIYAKU = @NYUKIN_ITEM_KEIYAKU AND a.CLASS_KBN = " & pLstClassKbn.Item(4) & " AND a.DFG = " & 0 & " ")

            dt = CreateParamDataTable()
            AddParamDataTable(dt, "@NYUKIN_ITEM_KEIYAKU", SqlDbType.SmallInt, _strNyukinItem)
            dtAssociate = GetDataTable(sbSql.ToString(), dt)
            log.Info(mdlCommandTextWithParameters)

            ' No message is shown: an item without links returns False quietly.
            If dtAssociate.Rows.Count = 0 Then
                '該当データが取得できなかった場合初期値なので処理終了
                Return False
            End If

            ' Combos are set before the before-state is recorded, so a display failure leaves
            ' _dicBeforeUpdateTime empty.
            If DispAssociate(dtAssociate, pLstClassKbn) = False Then
                msg.DispMsg("E0028", _strDefaultFormText, "敷金・保証金関連付け情報の表示", "", "", "", "")
                Return False
            End If

            ' One entry per CLASS_KBN. Example: a row with CLASS_KBN 7 and NYUKIN_ITEM 15 gives
            ' key 7 → (15, its time text). Two linked rows in the same class would repeat the key,
            ' and Add would throw into the Catch.
            For cnt As Integer = 0 To dtAssociate.Rows.Count - 1 Step 1
                drAssociate = dtAssociate.Rows(cnt)
                _dicBeforeUpdateTime.Add(Integer.Parse(drAssociate.Item("CLASS_KBN")), Tuple.Create(Of Integer, String)(FncConvZeno(drAssociate.Item("NYUKIN_ITEM")), mdl.CNGStringDateTime(drAssociate.Item("UPDATETIME"))))
            Next
            Return True
        Catch ex As Exception
            msg.DispMsg("E0028", _strDefaultFormText, "敷金・保証金関連付け情報の取得", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 敷金・保証金関連付け入金項目の入金項目の関連付入金項目を設定する処理
    ''' </summary>
    Private Function DispAssociate(pDt As DataTable, pLstClassKbn As List(Of Integer)) As Boolean
        Dim dr As DataRow
        Dim val As String
        Dim targetCmb As Object = New Object
        Try
            For cnt As Integer = 0 To pDt.Rows.Count - 1 Step 1
                dr = pDt.Rows(cnt)
                ' The row's item code as text; a blank value selects "" in the combo.
                val = com.FncConvEmpty(dr.Item("NYUKIN_ITEM"))

                ' CLASS_KBN goes through FncConvZeno and is matched to list entries 1 to 4, the
                ' same slot order SetTargetCmb uses.
                Select Case FncConvZeno(dr.Item("CLASS_KBN"))
                    Case pLstClassKbn.Item(1)
                        targetCmb = Me.cmbKeiyakuItem
                    Case pLstClassKbn.Item(2)
                        targetCmb = Me.cmbUpdateItem
                    Case pLstClassKbn.Item(3)
                        targetCmb = Me.cmbReturnItem
                    Case pLstClassKbn.Item(4)
                        targetCmb = Me.cmbCancelItem
                End Select

                If Not IsNothing(targetCmb) Then
                    ' Assigned late-bound through Object; the change raises ControlsChanged, which
                    ' SetUpd undoes afterwards.
                    targetCmb.SelectedValue = IIf(String.IsNullOrWhiteSpace(val), "", val)
                End If
            Next
            Return True
        Catch ex As Exception
            log4net.LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 保存ボタン処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BtnExc_Click(sender As Object, e As EventArgs) Handles btnExc.Click
        ' A custom log instance is created on every save, as on load.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        'カスタムログインスタンス生成
        CreateCustomLog(_log4netLogName)

        Try
            Dim msg As New CommonMsg
            Dim cmn As New CommonControl
            Dim intRet As Integer

            Dim result As DialogResult
            ' result is assigned only in mode 2; other modes exit before it is read.
            Select Case intMode
                Case 2
                    'その値に対する確認メッセージをセット
                    result = msg.DispMsg("Q0003", _strDefaultFormText, "", "", "", "", "")     '処理を実行しますか？
                Case Else
                    msg.DispMsg("E0028", _strDefaultFormText, "処理モードが不正なため実行確認メッセージの表示", "", "", "", "")
                    Exit Sub
            End Select

            ' Only an explicit No cancels; any other dialog result proceeds.
            If result = DialogResult.No Then
                Exit Sub
            End If

            '保存するデータの存在チェック
            If SaveDataCheck() = False Then
                Exit Sub
            End If

            '操作ログ出力
            If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, Me.btnExc.Text + "処理開始")) = False Then
                ' Failing to write the start entry abandons the save before any database change.
                log.Error(msg.GetMsg("E0001", "操作ログ", "", "", "", ""))
                Exit Sub
            End If

            'SQL実行の実行・結果取得
            intRet = UpdateSQL()

            ' UpdateSQL returns only 0 or 9. On 9 this form stays open with the user's choices and
            ' flags, so a retry is possible. On 0 the flow goes on to the end log, the parent
            ' requery with -1, and BtnEnd_Click, which re-enables the parent and closes.
            Select Case intRet
                Case 0              '0)成功
                    msg.DispMsg("I0002", _strDefaultFormText, Me.Text, "", "", "", "")                          '処理を完了しました。
                Case 9              '9)失敗
                    msg.DispMsg("E0028", _strDefaultFormText, Me.Text, "", "", "", "")     '例外エラー
                    If FuncOperationLog(CreateOperationLog(2, _strDefaultFormText, "異常終了：" + Me.btnExc.Text + "処理")) = False Then
                        log.Error(msg.GetMsg("E0001", "操作ログ", "", "", "", ""))
                    End If
                    Exit Sub
            End Select

            '操作ログ出力
            If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, Me.btnExc.Text + "処理終了")) = False Then
                ' This exit comes after the commit, so data is saved but the parent is not
                ' requeried and this form stays open.
                log.Error(msg.GetMsg("E0001", "操作ログ", "", "", "", ""))
                Exit Sub
            End If

            '親画面の再検索
            _frmNyukinItemList.setReDispData(-1)

            '子画面の終了ボタン押下イベント処理
            BtnEnd_Click(sender, e)

        Catch ex As Exception
            ' Exceptions here are only logged, with no message to the user.
            log.Error(ex.StackTrace)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' 保存するデータの存在チェック
    ''' </summary>
    Private Function SaveDataCheck() As Boolean
        'メッセージ管理クラス
        Dim msg As New CommonMsg
        Dim cntl As New CommonControl

        Try
            ' Only mode 2 checks for changes; with no combo change the save stops with W0101.
            If intMode = 2 AndAlso Not _flgDirty Then
                'データに変更なしの場合、更新対象が無い旨を表示
                msg.DispMsg("W0101", _strDefaultFormText, "", "", "", "", "")        '更新対象無し
                Return False
            End If
            ' Each slot must hold a non-blank value, changed or not; the first blank one gets
            ' focus and stops the save.
            If cmbKeiyakuItem.SelectedValue.Equals("") Then
                msg.DispMsg("E0002", _strDefaultFormText, "敷引/解約引き(契約時)", "", "", "", "")
                Call cmbKeiyakuItem.Focus()
                Return False
            End If

            If cmbUpdateItem.SelectedValue.Equals("") Then
                msg.DispMsg("E0002", _strDefaultFormText, "更新時", "", "", "", "")
                Call cmbUpdateItem.Focus()
                Return False
            End If

            If cmbReturnItem.SelectedValue.Equals("") Then
                msg.DispMsg("E0002", _strDefaultFormText, "解約時(戻し)", "", "", "", "")
                Call cmbReturnItem.Focus()
                Return False
            End If

            If cmbCancelItem.SelectedValue.Equals("") Then
                msg.DispMsg("E0002", _strDefaultFormText, "敷引/解約引き(解約時)", "", "", "", "")
                Call cmbCancelItem.Focus()
                Return False
            End If

            '敷金・保証金関連付け情報の重複をチェックする
            Dim intNyukinItemKeiyaku As Object
            Dim strTextChangeErrMsg As String = "対象の「"
            ' Only combos changed since load are checked for an existing link. The message text
            ' names only the combo being checked. Example: with 更新時 and 解約時(戻し) both
            ' changed, a hit on the second reads 対象の「解約時(戻し)」.
            For i As Integer = 1 To 4 Step 1
                ' Slots are checked in order 1 to 4 and the first conflict stops the save;
                ' unchanged slots are skipped without a query.
                strTextChangeErrMsg = "対象の「"
                'Select Case文整備できなかったためIf文使用
                If i = 1 Then
                    If _blnUpdKeiyakuItem = False Then
                        Continue For
                    Else
                        strTextChangeErrMsg = strTextChangeErrMsg & LabelKeiyakuItem.Text
                    End If
                ElseIf i = 2 Then
                    If _blnUpdUpdateItem = False Then
                        Continue For
                    Else
                        strTextChangeErrMsg = strTextChangeErrMsg & LabelUpdateItem.Text
                    End If
                ElseIf i = 3 Then
                    If _blnUpdReturnItem = False Then
                        Continue For
                    Else
                        strTextChangeErrMsg = strTextChangeErrMsg & LabelReturnItem.Text
                    End If
                ElseIf i = 4 Then
                    If _blnUpdCancelItem = False Then
                        Continue For
                    Else
                        strTextChangeErrMsg = strTextChangeErrMsg & LabelCancelItem.Text
                    End If
                End If
                '関連付け対象項目が空白でない場合
                intNyukinItemKeiyaku = SetTargetCmb(i)
                If Not IsNothing(intNyukinItemKeiyaku) Then
                    ' The chosen value is parsed as Integer; a non-numeric value throws and ends
                    ' in the Catch with False.
                    Dim intNyukinItemKeiyakuResult As Integer = Integer.Parse(intNyukinItemKeiyaku.SelectedValue)
                    '(対象項目は既に別の入金項目と関連付けされているかのチェック)
                    Dim beforeLink As Tuple(Of Integer, String) = Nothing
                    ' A chosen item that already has a non-zero link is rejected, unless it is the
                    ' item this slot was linked to at load. Example: slot 2 loaded with item 15;
                    ' picking another item and then 15 again sets the flag, and
                    ' CheckNyukinItemKeiyakuExist(15) is True, but the before-link for that class
                    ' is 15, so it passes. Picking an item 18 that is already linked fails with
                    ' E0034.
                    If CheckNyukinItemKeiyakuExist(intNyukinItemKeiyakuResult) AndAlso Not (_dicBeforeUpdateTime.TryGetValue(_lstAssociateClassKbn.Item(i), beforeLink) AndAlso beforeLink.Item1 = intNyukinItemKeiyakuResult) Then
                        msg.DispMsg("E0034", _strDefaultFormText, strTextChangeErrMsg & "」の関連付け", "既に別の入金項目と関連付けされているため、更新", "", "", "")
                        ' Selects the combo's text and focuses it so the user can pick another
                        ' item.
                        intNyukinItemKeiyaku.SelectAll()
                        intNyukinItemKeiyaku.Focus()
                        Return False
                    End If
                End If
            Next
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log4net.LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 敷金・保証金関連付け情報を更新するＳＱＬ実行
    ''' </summary>
    Private Function UpdateSQL() As Integer
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Try
            Dim mdl As New Common
            'システム日付取得
            Dim createDate As DateTime = mdl.GetDateTime
            'コントロールから入力されている各項目を取得する
            Dim strTimeout As String
            Dim intNyukinItemKeiyaku As Object = New Object
            Dim bAssociateResult As Boolean
            Dim intAssociateClassKbn As Integer

            '接続文字列の取得
            If ConnectionSet(Nothing) = False Then
                Return 9       '9)失敗
            End If

            'タイムアウト値を設定
            strTimeout = GetDBCommandTimeOutSet()

            ' Commandオブジェクトの生成
            Using command As New SqlCommand()
                '敷金・保証金関連付項目と項目の紐づいている設定出来る入金項目数はそれぞれ上限１のため
                '取得後の再計算や更新済管理は実施しない、引き当て一不一致があればコンボボックスのインデックスは
                '設定値に応じて任意に指定する(情報がない場合は見る限りインデックスは更新前のものが継続して設定されている)

                'トランザクションの開始
                Dim tran As SqlTransaction = Con.BeginTransaction()
                ' Every unlink and link update shares this transaction through command, so a
                ' failure in a later slot also rolls back earlier slots.
                command.Connection = Con
                command.Transaction = tran

                '敷金・保証金関連付けマスタ更新
                For i As Integer = 1 To 4 Step 1
                    intNyukinItemKeiyaku = SetTargetCmb(i)
                    If IsNothing(intNyukinItemKeiyaku) Then
                        bAssociateResult = False
                        Exit For
                    End If
                    ' Parsed before the change check, so each slot's value is parsed even when
                    ' that slot is then skipped.
                    Dim intNyukinItemKeiyakuResult As Integer = Integer.Parse(intNyukinItemKeiyaku.SelectedValue)

                    ' Unchanged slots are skipped; a changed slot takes its CLASS_KBN from list
                    ' entry i.
                    Select Case i
                        Case 1
                            If _blnUpdKeiyakuItem = False Then
                                Continue For
                            Else
                                intAssociateClassKbn = _lstAssociateClassKbn.Item(i)
                            End If
                        Case 2
                            If _blnUpdUpdateItem = False Then
                                Continue For
                            Else
                                intAssociateClassKbn = _lstAssociateClassKbn.Item(i)
                            End If
                        Case 3
                            If _blnUpdReturnItem = False Then
                                Continue For
                            Else
                                intAssociateClassKbn = _lstAssociateClassKbn.Item(i)
                            End If
                        Case 4
                            If _blnUpdCancelItem = False Then
                                Continue For
                            Else
                                intAssociateClassKbn = _lstAssociateClassKbn.Item(i)
                            End If
                    End Select
                    '前回関連付けがあった場合
                    If _dicBeforeUpdateTime.Count > 0 Then
                        ' Unlinking happens first, and only when this class had a link at load
                        ' that differs from the new choice. Example: slot 1 held item 15 at load
                        ' and now holds 18: item 15 is locked against its loaded UPDATETIME and
                        ' its NYUKIN_ITEM_KEIYAKU set to 0, then item 18 is linked. If the choice
                        ' is 15 again, there is no unlink.
                        If _dicBeforeUpdateTime.ContainsKey(intAssociateClassKbn) Then
                            Dim dicBeforeUpdateTimeTuple As Tuple(Of Integer, String) = _dicBeforeUpdateTime.Item(intAssociateClassKbn)
                            Dim beforeNyukinItemKeiyaku As Integer = dicBeforeUpdateTimeTuple.Item1
                            Dim beforeNyukinItemKeiyakuUpdateTime As String = dicBeforeUpdateTimeTuple.Item2
                            '前回関連付けと今回関連付けの内容が同一でない場合、前回関連付け入金項目を解除する
                            If intNyukinItemKeiyakuResult.Equals(beforeNyukinItemKeiyaku) = False Then
                                bAssociateResult = LockNyukinItem(command, beforeNyukinItemKeiyaku, beforeNyukinItemKeiyakuUpdateTime)
                                If bAssociateResult = False Then
                                    Exit For
                                End If
                                '入金項目マスタの解除処理
                                bAssociateResult = UpdNyukinItem(command, createDate, strTimeout, beforeNyukinItemKeiyaku, "0")
                                If bAssociateResult = False Then
                                    Exit For
                                End If
                            End If
                        End If
                    End If
                    ' Links the chosen item to this form's item; this runs even when the choice
                    ' equals the loaded link, rewriting that link with a new UPDATETIME.
                    bAssociateResult = UpdAssociate(command, createDate, strTimeout, intNyukinItemKeiyakuResult)
                    If bAssociateResult = False Then
                        Exit For
                    End If
                Next

                '入金項目・敷金・保証金関連付マスタ更新成功の場合
                If bAssociateResult Then
                    'コミット
                    tran.Commit()
                    'フラグを初期化
                    _flgDirty = False
                    Return 0      '0)成功
                Else
                    'ロールバック
                    tran.Rollback()
                    ' bAssociateResult starts False, so a pass where every slot was skipped also
                    ' ends here with a rollback and 9.
                    Return 9       '9)失敗
                End If
            End Using
        Catch ex As Exception
            ' An exception skips Commit and Rollback; the Finally still closes the connection,
            ' also after the Return statements above.
            log.Error(ex.StackTrace)
            Return 9       '9)失敗
        Finally
            'Disposeメソッドでなく、クローズメソッドを呼び出す
            ConnectionClose()
        End Try
    End Function

    ''' <summary>
    ''' 敷金・保証金関連付け情報を更新するＳＱＬを実行する
    ''' </summary>
    ''' <param name="pNyukinItem">入金項目</param>
    ''' <returns>実行結果(True/False)</returns>
    Private Function UpdAssociate(command As System.Data.SqlClient.SqlCommand, createDate As Date, strTimeout As String, pNyukinItem As Integer) As Boolean
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim msg As New CommonMsg
        Try
            Dim bAssociateResult As Boolean
            ' The chosen item must be among the candidates read at load; if it is not, False is
            ' returned without a message and the caller rolls back. The value written is this
            ' form's item code from lblNYUKIN_ITEM_KEIYAKU.
            Dim pUpdateTime As String = ""
            'ロックテーブル処理
            If _dicAssociateDataUpdateTime.TryGetValue(pNyukinItem, pUpdateTime) Then
                bAssociateResult = LockNyukinItem(command, pNyukinItem, pUpdateTime)
            Else
                bAssociateResult = False
            End If
            If bAssociateResult Then
                '入金項目マスタ更新
                bAssociateResult = UpdNyukinItem(command, createDate, strTimeout, pNyukinItem, lblNYUKIN_ITEM_KEIYAKU.Text)
            End If
            Return bAssociateResult
        Catch ex As Exception
            msg.DispMsg("E0028", Me.Text, "入金項目マスタ関連付けの更新", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 入金項目マスタをロック
    ''' </summary>
    ''' <param name="command">SqlCommand</param>
    ''' <param name="pNyukinItem">入金項目</param>
    ''' <param name="pUpdateTime">更新日時</param>
    ''' <returns>ロック処理結果</returns>
    Private Function LockNyukinItem(command As SqlCommand, pNyukinItem As Integer, pUpdateTime As String) As Boolean
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim msg As New CommonMsg
        Try
            Dim mdl As New CommonFormat
            Dim sbSql As New StringBuilder
            Dim dt As DataTable = CreateParamDataTable()
            Dim dtWork As DataTable

            ' UPDLOCK with ROWLOCK holds an update lock on the row for the rest of the
            ' transaction; NOWAIT makes SQL Server raise an error at once if another session holds
            ' it, which lands in the Catch. The query runs through command, so it joins the open
            ' transaction.
            sbSql.Append("SELECT UPDATETIME FROM M_NYUKIN_ITEM WITH(UPDLOCK, ROWLOCK, NOWAIT) ")
            sbSql.Append("WHERE NYUKIN_ITEM = @NYUKIN_ITEM ")

            AddParamDataTable(dt, "@NYUKIN_ITEM", SqlDbType.SmallInt, pNyukinItem)
            dtWork = GetDataTable(command, sbSql.ToString(), dt)
            log.Info(mdlCommandTextWithParameters)

            ' Exactly one row must exist for the code.
            If dtWork.Rows.Count <> 1 Then
                msg.DispMsg("E0028", _strDefaultFormText, "テーブルロック", "", "", "", "")
                log.Error(msg.GetMsg("E0028", "テーブルロック", "", "", "", ""))
                Return False
            End If

            ' The current UPDATETIME, formatted the same way as at load, must equal the stored
            ' text; otherwise the row changed since load and E0015 is shown.
            If Not pUpdateTime.Equals(mdl.CNGStringDateTime(dtWork.Rows(0).Item("UPDATETIME"))) Then
                msg.DispMsg("E0015", _strDefaultFormText, "", "", "", "", "")
                log.Error(msg.GetMsg("E0015", "", "", "", "", ""))
                Return False
            End If

            Return True

        Catch ex As Exception
            msg.DispMsg("E0028", Me.Text, "入金項目マスタのロック", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 入金項目マスタを更新する
    ''' </summary>
    ''' <param name="command">SqlCommand</param>
    ''' <param name="createDate">更新日時</param>
    ''' <param name="strTimeout">タイムアウト秒数</param>
    ''' <param name="pNyukinItem">更新対象のキーとなる入金項目</param>
    ''' <param name="pNyukinItemKeiyaku">入金項目契約</param>
    ''' <returns>更新処理結果</returns>
    Private Function UpdNyukinItem(command As SqlCommand, createDate As DateTime, strTimeout As String, pNyukinItem As Integer, pNyukinItemKeiyaku As String) As Boolean
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim msg As New CommonMsg
        Try
            Dim sbSql As New StringBuilder

            ' Sets the link column and stamps UPDATEID, plus UPDATETIME from the single createDate
            ' shared by the whole save.
            sbSql.Append("UPDATE M_NYUKIN_ITEM SET ")
            sbSql.Append(" NYUKIN_ITEM_KEIYAKU = @NYUKINITEM_KEIYAKU")
            sbSql.Append(",UPDATEID = @UPDATEID")
            sbSql.Append(",UPDATETIME = @UPDATETIME")
            sbSql.Append(" WHERE NYUKIN_ITEM = @NYUKIN_ITEM ")

            Dim dt As DataTable = CreateParamDataTable()
            AddParamDataTable_NyukinItem(dt, createDate, pNyukinItem, Integer.Parse(pNyukinItemKeiyaku))

            ' Runs on command inside the caller's transaction with the configured timeout.
            ' pNyukinItemKeiyaku was parsed above: "0" clears a link, the form's code sets one,
            ' and empty text throws into the Catch.
            If ExecSqlCommand(command, sbSql.ToString(), dt, strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If

            log.Info(mdlCommandTextWithParameters)
            Return True
        Catch ex As Exception
            msg.DispMsg("E0028", _strDefaultFormText, "入金項目マスタの更新", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' パラメータ設定（入金項目マスタ用）
    ''' </summary>
    ''' <param name="dt">DataTable</param>
    ''' <param name="createDate">更新日時</param>
    ''' <param name="pNyukinItem">更新対象のキーとなる入金項目</param>
    ''' <param name="pNyukinItemKeiyaku">入金項目契約</param>
    ''' <returns></returns>
    Private Function AddParamDataTable_NyukinItem(ByRef dt As DataTable, createDate As DateTime, pNyukinItem As Integer, pNyukinItemKeiyaku As Integer) As Boolean
        Try
            ' Parameter names must match the UPDATE text, including @NYUKINITEM_KEIYAKU without an
            ' underscore.
            AddParamDataTable(dt, "@NYUKIN_ITEM", SqlDbType.SmallInt, pNyukinItem)
            AddParamDataTable(dt, "@NYUKINITEM_KEIYAKU", SqlDbType.SmallInt, pNyukinItemKeiyaku)
            AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            Return True

        Catch ex As Exception
            ' Errors are rethrown to UpdNyukinItem's Catch; the True result is not read by the
            ' caller.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' 入金項目見出し毎、入金明細用の情報で登録済の同一入金項目が存在するかチェックする
    ''' </summary>
    ''' <param name="strNyukinItemKeiyaku">入金項目入力値</param>
    ''' <returns></returns>
    Public Function CheckNyukinItemKeiyakuExist(strNyukinItemKeiyaku As String) As Boolean
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim sbSql As New StringBuilder
        Dim dtNyukinItem As DataTable

        Try
            ' Runs as its own query outside the save transaction, with no DFG filter. Returns True
            ' only when a row exists and its NYUKIN_ITEM_KEIYAKU is neither null nor 0. Example: a
            ' link of 0 or DBNull gives False; a link of 12 gives True.
            sbSql.Append("SELECT a.NYUKIN_ITEM_KEIYAKU ")
            sbSql.Append("  FROM M_NYUKIN_ITEM a ")
            sbSql.Append(" WHERE a.NYUKIN_ITEM = @NYUKIN_ITEM ")

            Dim dt As DataTable = CreateParamDataTable()
            ' The parameter is declared String; SaveDataCheck passes an Integer, which converts
            ' implicitly, and it is bound as SmallInt.
            AddParamDataTable(dt, "@NYUKIN_ITEM", SqlDbType.SmallInt, strNyukinItemKeiyaku)
            dtNyukinItem = GetDataTable(sbSql.ToString(), dt)
            log.Info(mdlCommandTextWithParameters)

            If dtNyukinItem.Rows.Count > 0 Then
                If Not FncConvZeno(dtNyukinItem.Rows(0).Item("NYUKIN_ITEM_KEIYAKU")).Equals(0) Then
                    Return True     '該当の入金項目よって
                End If
            End If
            Return False
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 繰り返し回数に紐づく更新対象のオブジェクトを返す
    ''' </summary>
    ''' <param name="pIdxItem">更新No</param>
    ''' <returns>コンボボックスオブジェクト</returns>
    Private Function SetTargetCmb(pIdxItem As Integer) As Object
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim msg As New CommonMsg
        Dim targetCmb As Object = New Object
        Try
            ' Maps slots 1 to 4 to the contract, renewal, refund and deduction combos, the same
            ' order as list entries 1 to 4 and the per-slot flags. Any other number returns the
            ' plain Object created above, not Nothing.
            Select Case pIdxItem
                Case 1
                    targetCmb = Me.cmbKeiyakuItem
                Case 2
                    targetCmb = Me.cmbUpdateItem
                Case 3
                    targetCmb = Me.cmbReturnItem
                Case 4
                    targetCmb = Me.cmbCancelItem
            End Select
            Return targetCmb
        Catch ex As Exception
            msg.DispMsg("E0028", _strDefaultFormText, "繰り返し回数に紐づくオブジェクトの設定", "", "", "", "")
            log.Error(ex.StackTrace)
            Return targetCmb
        End Try

    End Function

    ''' <summary>
    ''' nullの場合は0を返す変換処理（Int）
    ''' </summary>
    ''' <param name="pVal">対象のデータ値</param>
    ''' <returns>変換処理結果</returns>
    ''' <remarks></remarks>
    Private Function FncConvZeno(pVal As Object) As Integer
        ' DBNull, Nothing and blank text become 0; anything else goes through Integer.Parse, which
        ' accepts surrounding spaces. Example: " 12 " gives 12, DBNull gives 0, "ab" throws
        ' FormatException.
        If pVal Is DBNull.Value Then
            pVal = 0
        End If
        If IsNothing(pVal) Then
            pVal = 0
        End If
        ' pVal is an Object here, so it is converted to String late-bound for the blank test; a 0
        ' set above becomes "0" and passes through.
        If String.IsNullOrWhiteSpace(pVal) Then
            pVal = 0
        End If
        Return Integer.Parse(pVal)
    End Function
End Class
