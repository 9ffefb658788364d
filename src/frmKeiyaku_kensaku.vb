' Lets a user search contracts by property, room, contract period, staff member, contract holder
' and status, then hands the chosen row back to the form that opened it. The opener's Name is
' checked in Load and again on double-click. It selects one of eight typed references to Owner,
' and the chosen row is packed into a KeiyakuList and passed to that form's txtKEIYAKU_ID_Edit.
' Validating handlers look up names for typed codes and keep focus on codes that are not found.
' Validated on the property number fills the hidden property ID that the room check and the room
' drop-down rely on, and _beforeBukkenNo decides whether a typed room number survives a change of
' property. The opener is enabled again whenever this form is disposed.
Imports log4net
Imports System.Text

''' <summary>
''' The caller must pass its own form as frmOya and also set Owner to that same form, because Load
''' casts Owner, not frmOya, into the typed field chosen by frmOya's Name.
''' </summary>
Public Class frmKeiyaku_kensaku

    ''' <summary>
    ''' ログNAME
    ''' </summary>
    Private ReadOnly _log4netLogName As String = "契約検索"

    ''' <summary>
    ''' 親のフォームを格納する変数
    ''' </summary>
    Dim _frm As Form

    ''' <summary>
    ''' DataGrid上の場所を取得するための変数
    ''' </summary>
    Dim _dgvIndex As Integer

    ''' <summary>
    ''' 問合せを書き込む場合に必要な変数
    ''' </summary>
    Dim _frmToiawaseEnt As frmToiawaseEnt
    ''' <summary>
    ''' 家主請求を書き込む場合に必要な変数
    ''' </summary>
    Dim _frmYanushiSeikyuEnt As frmYanushiSeikyuEnt
    ''' <summary>
    ''' 自社支払一覧を書き込む場合に必要な変数
    ''' </summary>
    Dim _frmJishashiharaiList As frmJishashiharaiList
    ''' <summary>
    ''' 自社支払入力を書き込む場合に必要な変数
    ''' </summary>
    Dim _frmJishashiharaiEnt As frmJishashiharaiEnt
    ''' <summary>
    ''' 契約者請求入力を書き込む場合に必要な変数
    ''' </summary>
    Dim _frmKYSSeikyuEnt As frmKeiyakushaSeikyuEnt
    ''' <summary>
    ''' 家主入金一覧を書き込む場合に必要な変数
    ''' </summary>
    Dim _frmYanushiNyukinList As frmYanushiNyukinList
    ''' <summary>
    ''' 家賃入力入力を書き込む場合に必要な変数
    ''' </summary>
    Dim _frmKazyoEnt As frmKazyoEnt
    ''' <summary>
    ''' 返金入力入力を書き込む場合に必要な変数
    ''' </summary>
    Dim _frmHenkinEnt As frmHenkinEnt

    ''' <summary>
    ''' 家主検索-一覧を表示可否用変数
    ''' </summary>
    Dim _ShowOwnerKensaku As Boolean = False
    ''' <summary>
    ''' ユーザ検索-一覧を表示可否用変数
    ''' </summary>
    Dim _ShowUserKensaku As Boolean = False
    ''' <summary>
    ''' 契約者検索-契約者一覧を表示可否用変数
    ''' </summary>
    Dim _ShowKYSList As Boolean = False

    ''' <summary>
    ''' 契約リスト　構造体
    ''' </summary>
    Private sKeiyakuList As CommonStruct.KeiyakuList = New CommonStruct.KeiyakuList

    ''' <summary>
    ''' ユーザマスタ　構造体
    ''' </summary>
    Private _sUserMst As CommonStruct.UserMst = New CommonStruct.UserMst
    ''' <summary>
    ''' ユーザマスタ　構造体 プロパティ
    ''' </summary>
    Public Property sUserMst() As CommonStruct.UserMst
        Get
            Return _sUserMst
        End Get
        Set
            _sUserMst = Value
        End Set
    End Property

    ''' <summary>
    ''' 契約者マスタ　構造体
    ''' </summary>
    Private _sKYSMst As CommonStruct.KYSMst = New CommonStruct.KYSMst
    ''' <summary>
    ''' 契約者マスタ　構造体　プロパティ
    ''' </summary>
    Public Property sKYSMst() As CommonStruct.KYSMst
        Get
            Return _sKYSMst
        End Get
        Set
            _sKYSMst = Value
        End Set
    End Property

    ''' <summary>
    ''' 行番号を保持する変数
    ''' </summary>
    Dim intKeiyakuId As Integer

    ''' <summary>
    ''' メッセージ用フォーム名
    ''' </summary>
    Dim _strDefaultFormText As String

    ''' <summary>
    ''' 以前の物件番号 (物件番号を解除し、ロストフォーカスにより再セットされないようにする為)
    ''' </summary>
    Dim _beforeBukkenNo As String = ""

    ''' <summary>
    ''' 初期処理
    ''' </summary>
    ''' <param name="frmOya">コールしてきた親のフォーム</param>
    ''' <param name="dgvIndex">画面のどこから呼ばれたか</param>
    Public Sub New(ByVal frmOya As Form, Optional ByVal dgvIndex As Integer = -1)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' _frm is used for three things: it is enabled again on close, its Name picks the callback
        ' target, and it is compared in both Load and DgvKeiyakuList_DoubleClick, so those two
        ' Name chains must list the same forms.
        _frm = frmOya
        _dgvIndex = dgvIndex
    End Sub

    ''' <summary>
    ''' 家主検索-一覧を表示可否用変数
    ''' </summary>
    ''' <returns></returns>
    Public Property ShowOwnerKensaku As Boolean
        Get
            Return _ShowOwnerKensaku
        End Get
        Set
            _ShowOwnerKensaku = Value
        End Set
    End Property

    ''' <summary>
    ''' ユーザ検索-一覧を表示可否用変数
    ''' </summary>
    ''' <returns></returns>
    Public Property ShowUserKensaku As Boolean
        Get
            Return _ShowUserKensaku
        End Get
        Set
            _ShowUserKensaku = Value
        End Set
    End Property

    ''' <summary>
    ''' 契約者検索-契約者一覧を表示可否用変数
    ''' </summary>
    ''' <returns></returns>
    Public Property ShowKYSList As Boolean
        Get
            Return _ShowKYSList
        End Get
        Set
            _ShowKYSList = Value
        End Set
    End Property

    ''' <summary>
    ''' 画面が閉じた時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FrmKeiyaku_kensaku_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Runs however the form goes away (End button, double-click, window close), so the opener
        ' can never stay disabled once this form is gone.
        _frm.Enabled = True
    End Sub

    ''' <summary>
    ''' 終了ボタンをクリックした時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        ' With exactly one row selected, ending behaves like a double-click, so the row is sent
        ' back to the opener before closing; with none selected the opener is only enabled again
        ' and nothing is returned.
        If dgvKeiyakuList.SelectedRows.Count = 1 Then
            DgvKeiyakuList_DoubleClick(sender, e)
        Else
            _frm.Enabled = True
        End If

        ' When the double-click path ran, it has already queued a Close through BeginInvoke, so
        ' this Close is the one that actually closes the form immediately.
        Me.Close()
    End Sub

    ''' <summary>
    ''' キーダウンをした時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FrmKeiyaku_kensaku_KeyDown(sender As Object, e As KeyEventArgs)

        ' The handler is attached in Load and fires for the whole form through KeyPreview, so it
        ' sees Enter before the focused control does.
        Dim ctlNm = Me.ActiveControl ' 現在アクティブ中のあらゆるコントロール
        Dim strCNm = "" ' アクティブ中のコントロール名
        If ctlNm IsNot Nothing Then
            strCNm = ctlNm.ToString
        End If
        ' The check is on the control's ToString text, so grids are left alone and Enter keeps its
        ' normal grid behaviour there.
        If (Not (strCNm.Contains("DataGridView") Or strCNm.Contains("dgv"))) Then

            If e.KeyCode = 13 Then '13=エンターキー

                ' Enter moves to the next control in tab order, and Shift+Enter moves to the
                ' previous one because the forward flag is Not e.Shift; Handled stops the Enter
                ' reaching the control itself.
                Me.ProcessTabKey(Not e.Shift)
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' ロード時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FrmKeiyaku_kensaku_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' フォーム全体のキープレビュー 有効
        Me.KeyPreview = True

        ' フォーム全体のキーイベント登録
        AddHandler Me.KeyDown, AddressOf FrmKeiyaku_kensaku_KeyDown

        ' テキストボックス判定
        For Each ctl As Control In Me.Controls
            ' Only controls placed directly on the form are visited, so text boxes inside panels
            ' or group boxes get no KeyPress filter.
            If TypeOf ctl Is TextBox Then
                ' Boxes whose ImeMode is Disable get the half-width alphanumeric filter; all
                ' others get the general text filter.
                If CType(ctl, TextBox).ImeMode = ImeMode.Disable Then
                    ' 条件：ImeModeが半角英数(Disable)の場合、入力された文字を半角に変換する処理を追加
                    AddHandler CType(ctl, TextBox).KeyPress, AddressOf NumericText_KeyPress
                Else
                    ' 条件：それ以外(IMEオン)の場合、入力エラーとする処理を追加
                    AddHandler CType(ctl, TextBox).KeyPress, AddressOf TextBox_KeyPress
                End If
            End If
        Next

        ' Only one of the eight typed fields is set per instance, matching the opener's Name. Any
        ' other opener shows the cancel message and leaves Load early, which skips the combo setup
        ' and the disabling of the grid and room controls below.
        If _frm.Name = "frmToiawaseEnt" Then '問合せ入力
            ' Me.Owner is assigned into a typed field by implicit narrowing, so Owner must really
            ' be an instance of the form named in this branch.
            _frmToiawaseEnt = Me.Owner
        ElseIf _frm.Name = "frmYanushiSeikyuEnt" Then '家主請求入力
            _frmYanushiSeikyuEnt = Me.Owner
        ElseIf _frm.Name = "frmJishashiharaiList" Then '自社支払一覧
            _frmJishashiharaiList = Me.Owner
        ElseIf _frm.Name = "frmJishashiharaiEnt" Then '自社支払入力
            _frmJishashiharaiEnt = Me.Owner
        ElseIf _frm.Name = "frmKeiyakushaSeikyuEnt" Then '契約者請求入力
            _frmKYSSeikyuEnt = Me.Owner
        ElseIf _frm.Name = "frmYanushiNyukinList" Then '家主入金一覧
            _frmYanushiNyukinList = Me.Owner
        ElseIf _frm.Name = "frmKazyoEnt" Then '家賃入力入力
            _frmKazyoEnt = Me.Owner
        ElseIf _frm.Name = "frmHenkinEnt" Then '返金入力入力
            _frmHenkinEnt = Me.Owner
        Else
            MessageBox.Show("キャンセルされました。")
            Exit Sub
        End If
        ' コンボボックスの初期化
        Dim lstKeiyakuStatus As List(Of Integer) = New List(Of Integer)
        ' The list and the numbers passed with it are handed unchanged to SetCmbKbnCd, which fills
        ' the status combo.
        lstKeiyakuStatus.Add(2)
        Common.SetComboBox.SetCmbKbnCd(cmbKeiyakuStatus, True, 18, lstKeiyakuStatus, 0)

        ' 表示処理
        ClearDisp()

        ' The form caption is stored once here and used as the title for every message box this
        ' form shows.
        _strDefaultFormText = Text

        ' The grid and room controls start disabled. The grid is enabled by a search that finds
        ' rows, and the room controls are enabled by ctlRoomNo once a property number is entered.
        dgvKeiyakuList.Enabled = False
        txtROOM_NO.Enabled = False
        btnLst.Enabled = False
        lstROOM_NO.Enabled = False

    End Sub

    ''' <summary>
    ''' 検索ボタンをクリックした時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BtnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        ' The logger is named after the current method, so entries from this search are tagged
        ' with the method name; CreateCustomLog is called with the form's log name first.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim outCommon As New CommonMsg
        Call CommonMdl.CreateCustomLog(_log4netLogName)

        Try
            Dim clsCmnFormat As New CommonFormat
            ' SQL分を生成するクラス
            Dim sbSelect As New StringBuilder
            Dim cnt As Integer

            ' 契約期間の相関チェック
            cnt = 0
            Dim keiyakuKikanFrom As Date
            Dim keiyakuKikanTo As Date

            ' cnt counts how many of the two period fields are filled. The From/To order is
            ' checked only when cnt is 2, so a single open-ended bound is always accepted.
            If Not String.IsNullOrWhiteSpace(txtKEIYAKU_KIKAN_From.Text) Then
                keiyakuKikanFrom = clsCmnFormat.DateFormatDate(txtKEIYAKU_KIKAN_From.Value)
                cnt = cnt + 1
            End If
            If Not String.IsNullOrWhiteSpace(txtKEIYAKU_KIKAN_To.Text) Then
                keiyakuKikanTo = clsCmnFormat.DateFormatDate(txtKEIYAKU_KIKAN_To.Value)
                cnt = cnt + 1
            End If

            If cnt = 2 Then
                ' CompareTo is positive when From is later than To, which raises E0101 and stops
                ' the search before any SQL is run.
                If keiyakuKikanFrom.CompareTo(keiyakuKikanTo) > 0 Then
                    outCommon.DispMsg("E0101", _strDefaultFormText, "契約期間", "", "", "", "")
                    Exit Sub
                End If
            End If

            ' Conditions and parameters are built in two separate passes with identical tests on
            ' the same fields. A filter added to one pass must be added to the other, or the SQL
            ' will reference a parameter that does not exist, or a parameter will have no use.
            Dim dtSelectParam As DataTable = CommonMdl.CreateParamDataTable

            sbSelect.Append("SELECT")
            sbSelect.Append("    BKN.BUKKEN_NO")
            sbSelect.Append("    , BKN.BUKKEN_MEI")
            sbSelect.Append("    , BKN.BUKKEN_MEI_KANA")
            sbSelect.Append("    , RM.ROOM_NO")
            sbSelect.Append("    , CONCAT(CONCAT(FORMAT(KY.KEIYAKU_KIKAN_From, 'yyyy/MM/dd'), '～'), FORMAT(KY.KEIYAKU_KIKAN_To, 'yyyy/MM/dd')) AS KEIYAKU_KIKAN")
            sbSelect.Append("    , OW.OWNER_MEI")
            sbSelect.Append("    , US.USER_MEI AS TANTO_MEI")
            sbSelect.Append("    , KYS.KYS_MEI")
            sbSelect.Append("    , KY.KEIYAKU_ID")
            sbSelect.Append("    , BKN.BUKKEN_ID")
            sbSelect.Append("    , RM.ROOM_ID")
            sbSelect.Append("    , RM.OWNER_ID")
            sbSelect.Append("    , KY.KEIYAKU_TANTO_ID AS TANTO_ID")
            sbSelect.Append("    , KY.KYS_ID")
            sbSelect.Append("    , KY.KY_SEQ")
            sbSelect.Append(" FROM")
            ' The sub-select keeps, for each KEIYAKU_ID, only the row with no other row of the
            ' same ID having a larger KY_SEQ. For example, if an ID has KY_SEQ 1, 2 and 3, only
            ' the row with 3 remains, so each contract appears once, at its latest sequence.
            sbSelect.Append("    (SELECT * FROM T_KEIYAKU WHERE NOT EXISTS ")
            sbSelect.Append("      (SELECT 1 FROM T_KEIYAKU AS SUB WHERE T_KEIYAKU.KEIYAKU_ID=SUB.KEIYAKU_ID AND T_KEIYAKU.KY_SEQ < SUB.KY_SEQ)) KY")
            sbSelect.Append("    INNER JOIN M_KYS KYS ON KY.KYS_ID = KYS.KYS_ID")
            sbSelect.Append("    INNER JOIN T_BUKKEN BKN ON KY.BUKKEN_ID = BKN.BUKKEN_ID")
            sbSelect.Append("    INNER JOIN T_ROOM RM ON KY.BUKKEN_ID = RM.BUKKEN_ID AND KY.ROOM_ID = RM.ROOM_ID")
            ' Owner and staff are LEFT JOINed, so a contract with no owner or no staff member
            ' still appears with NULL names; SaveStruct copes with those NULLs.
            sbSelect.Append("    LEFT JOIN M_OWNER OW ON RM.OWNER_ID = OW.OWNER_ID")
            sbSelect.Append("    LEFT JOIN M_USER US ON KY.KEIYAKU_TANTO_ID = US.USER_ID")
            sbSelect.Append(" WHERE")
            ' Only rows with DFG equal to 0 are searched; every other condition is appended with
            ' AND after this one.
            sbSelect.Append("    KY.DFG = 0")

            ' WHERE句生成処理

            If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
                sbSelect.Append(" AND BKN.BUKKEN_NO = @BUKKEN_NO")
            End If

            If Not String.IsNullOrWhiteSpace(txtBUKKEN_MEI.Text) Then
                sbSelect.Append(" AND BKN.BUKKEN_MEI LIKE @BUKKEN_MEI")
            End If

            If Not String.IsNullOrWhiteSpace(txtBUKKEN_MEI_KANA.Text) Then
                sbSelect.Append(" AND BKN.BUKKEN_MEI_KANA LIKE @BUKKENMEIKANA")
            End If

            If Not String.IsNullOrWhiteSpace(txtROOM_NO.Text) Then
                sbSelect.Append(" AND RM.ROOM_NO = @ROOM_NO")
            End If

            ' KEIYAKU_KIKAN_From
            If Not String.IsNullOrWhiteSpace(txtKEIYAKU_KIKAN_From.Text) Then
                sbSelect.Append(" AND KY.KEIYAKU_KIKAN_From >= @KEIYAKUKIKAN_From")
            End If

            ' KEIYAKU_KIKAN_To
            If Not String.IsNullOrWhiteSpace(txtKEIYAKU_KIKAN_To.Text) Then
                sbSelect.Append(" AND KY.KEIYAKU_KIKAN_To <= @KEIYAKUKIKAN_To")
            End If

            If Not String.IsNullOrWhiteSpace(txtTANTO_ID.Text) Then
                sbSelect.Append(" AND KY.KEIYAKU_TANTO_ID = @TANTO_ID")
            End If

            If Not String.IsNullOrWhiteSpace(txtKYS_ID.Text) Then
                sbSelect.Append(" AND KY.KYS_ID = @KYS_ID")
            End If

            ' 契約状態
            If Not String.IsNullOrWhiteSpace(cmbKeiyakuStatus.SelectedValue) Then
                sbSelect.Append(" AND KY.KEIYAKU_STATUS = @KEIYAKU_STATUS")
            End If

            sbSelect.Append(" ORDER BY")
            sbSelect.Append("    KY.BUKKEN_ID, KY.ROOM_ID, KY.KEIYAKU_DATE")

            ' WHERE句のパラメータ設定

            If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
                AddParamDataTable(dtSelectParam, "@BUKKEN_NO", SqlDbType.Int, txtBUKKEN_NO.Text)
            End If

            If Not String.IsNullOrWhiteSpace(txtBUKKEN_MEI.Text) Then
                ' The name is wrapped in % on both sides for a partial match; for example, typing
                ' ABC sends %ABC% to LIKE.
                AddParamDataTable(dtSelectParam, "@BUKKEN_MEI", SqlDbType.NVarChar, "%" & txtBUKKEN_MEI.Text & "%")
            End If

            If Not String.IsNullOrWhiteSpace(txtBUKKEN_MEI_KANA.Text) Then
                AddParamDataTable(dtSelectParam, "@BUKKENMEIKANA", SqlDbType.NVarChar, "%" & txtBUKKEN_MEI_KANA.Text & "%")
            End If

            If Not String.IsNullOrWhiteSpace(txtROOM_NO.Text) Then
                AddParamDataTable(dtSelectParam, "@ROOM_NO", SqlDbType.NVarChar, txtROOM_NO.Text)
            End If

            If Not String.IsNullOrWhiteSpace(txtKEIYAKU_KIKAN_From.Text) Then
                AddParamDataTable(dtSelectParam, "@KEIYAKUKIKAN_From", SqlDbType.Date, keiyakuKikanFrom)
            End If

            If Not String.IsNullOrWhiteSpace(txtKEIYAKU_KIKAN_To.Text) Then
                AddParamDataTable(dtSelectParam, "@KEIYAKUKIKAN_To", SqlDbType.Date, keiyakuKikanTo)
            End If

            If Not String.IsNullOrWhiteSpace(txtTANTO_ID.Text) Then
                AddParamDataTable(dtSelectParam, "@TANTO_ID", SqlDbType.VarChar, txtTANTO_ID.Text)
            End If

            If Not String.IsNullOrWhiteSpace(txtKYS_ID.Text) Then
                AddParamDataTable(dtSelectParam, "@KYS_ID", SqlDbType.Int, txtKYS_ID.Text)
            End If

            ' 契約状態
            If Not String.IsNullOrWhiteSpace(cmbKeiyakuStatus.SelectedValue) Then
                ' The value sent is the "id" field of the selected item, read through
                ' SelectedItem, not SelectedValue itself.
                AddParamDataTable(dtSelectParam, "@KEIYAKU_STATUS", SqlDbType.SmallInt, cmbKeiyakuStatus.SelectedItem("id").ToString)
            End If

            Cursor.Current = Cursors.WaitCursor

            Dim dt As DataTable
            Dim commandText As String
            ' With no parameters, the plain overload is used and the raw SQL is logged. Otherwise
            ' the log takes mdlCommandTextWithParameters, which CommonMdl fills during the
            ' parameterised call, so it must be read after GetDataTable.
            If dtSelectParam.Rows.Count = 0 Then
                dt = CommonMdl.GetDataTable(sbSelect.ToString)
                commandText = sbSelect.ToString
            Else
                dt = CommonMdl.GetDataTable(sbSelect.ToString, dtSelectParam)
                commandText = CommonMdl.mdlCommandTextWithParameters
            End If

            log.Info(commandText)

            ' When the search finds nothing, the old rows are cleared and the grid is disabled.
            ' This prevents a double-click or the End button from returning a row from an earlier
            ' search.
            If dt.Rows.Count > 0 Then
                dgvKeiyakuList.DataSource = dt
                dgvKeiyakuList.Enabled = True
            Else
                ClearDataGridList(dgvKeiyakuList.DataSource)
                outCommon.DispMsg("I0001", _strDefaultFormText, "", "", "", "", "")
                dgvKeiyakuList.Enabled = False
            End If

            ' No row is left selected, so the End button returns nothing unless the user picks a
            ' row first.
            dgvKeiyakuList.ClearSelection()
            Cursor.Current = Cursors.Default

        Catch ex As Exception
            ' Any failure, from date conversion to the query itself, ends here: a message is
            ' shown, the stack trace is logged, and the wait cursor is reset, because the normal
            ' reset line is skipped.
            outCommon.DispMsg("E0028", _strDefaultFormText, "契約情報の取得", "", "", "", "")
            log.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' データグリッドビューをダブルクリックしたときの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub DgvKeiyakuList_DoubleClick(sender As Object, e As EventArgs) Handles dgvKeiyakuList.DoubleClick

        Dim outCommon As New CommonMsg

        ' Exactly one selected row is required; zero or several rows show E0019 and nothing is
        ' sent back.
        If dgvKeiyakuList.SelectedRows.Count <> 1 Then
            outCommon.DispMsg("E0019", _strDefaultFormText, "", "", "", "", "")
            Exit Sub
        End If

        ' The row is taken from CurrentRow, not from SelectedRows, so the row with the current
        ' cell is the one returned.
        Dim row As DataGridViewRow = dgvKeiyakuList.Rows(dgvKeiyakuList.CurrentRow.Index)
        ' 値を構造体に格納
        SaveStruct(row)

        ' Same Name-based dispatch as in Load. Each opener exposes txtKEIYAKU_ID_Edit taking the
        ' KeiyakuList, and an opener not listed here gets nothing, although the parent is still
        ' enabled again.
        If _frm.Name = "frmToiawaseEnt" Then '問合せ入力
            _frmToiawaseEnt.txtKEIYAKU_ID_Edit(sKeiyakuList)
        ElseIf _frm.Name = "frmYanushiSeikyuEnt" Then '家主請求入力
            _frmYanushiSeikyuEnt.txtKEIYAKU_ID_Edit(sKeiyakuList)
        ElseIf _frm.Name = "frmJishashiharaiList" Then '自社支払一覧
            _frmJishashiharaiList.txtKEIYAKU_ID_Edit(sKeiyakuList)
        ElseIf _frm.Name = "frmJishashiharaiEnt" Then '自社支払入力
            _frmJishashiharaiEnt.txtKEIYAKU_ID_Edit(sKeiyakuList)
        ElseIf _frm.Name = "frmKeiyakushaSeikyuEnt" Then '契約者請求入力
            _frmKYSSeikyuEnt.txtKEIYAKU_ID_Edit(sKeiyakuList)
        ElseIf _frm.Name = "frmYanushiNyukinList" Then '家主入金一覧
            _frmYanushiNyukinList.txtKEIYAKU_ID_Edit(sKeiyakuList)
        ElseIf _frm.Name = "frmKazyoEnt" Then '家賃入力入力
            _frmKazyoEnt.txtKEIYAKU_ID_Edit(sKeiyakuList)
        ElseIf _frm.Name = "frmHenkinEnt" Then '返金入力入力
            _frmHenkinEnt.txtKEIYAKU_ID_Edit(sKeiyakuList)
        End If

        ' The parent is enabled before the close is queued, so the user can use it as soon as the
        ' row has been delivered.
        _frm.Enabled = True
        ' Closed once the grid's double-click has finished: Mono's grid goes on to read the mouse
        ' position from its window after this handler, and a window closed here is already gone.
        BeginInvoke(New MethodInvoker(AddressOf Close))

    End Sub

    ''' <summary>
    ''' 構造体に値を格納する
    ''' </summary>
    ''' <param name="r">画面の明細部</param>
    Private Sub SaveStruct(ByVal r As DataGridViewRow)
        ' 構造体へセット
        sKeiyakuList.SetKeiyakuList(r.Cells(colBUKKEN_NO.Name).Value,
                                    r.Cells(colBUKKEN_MEI.Name).Value,
                                    r.Cells(colBUKKEN_MEI_KANA.Name).Value,
                                    r.Cells(colROOM_NO.Name).Value,
                                    r.Cells(colKEIYAKU_KIKAN.Name).Value,
                                    r.Cells(colOWNER_MEI.Name).Value.ToString,
                                    IIf(String.IsNullOrWhiteSpace(r.Cells(colTANTO_MEI.Name).Value.ToString), String.Empty, r.Cells(colTANTO_MEI.Name).Value),
                                    r.Cells(colKYS_MEI.Name).Value,
                                    r.Cells(colKEIYAKU_ID.Name).Value,
                                    r.Cells(colBUKKEN_ID.Name).Value,
                                    r.Cells(colROOM_ID.Name).Value,
                                    r.Cells(colOWNER_ID.Name).Value,
                                    IIf(String.IsNullOrWhiteSpace(r.Cells(colTANTO_ID.Name).Value.ToString), String.Empty, r.Cells(colTANTO_ID.Name).Value),
                                    r.Cells(colKYS_ID.Name).Value,
                                    r.Cells(colKY_SEQ.Name).Value)
    End Sub

    ''' <summary>
    ''' ユーザー検索ボタンをクリックしたときの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BtnUserSearch_Click(sender As Object, e As EventArgs) Handles btnUserSearch.Click
        'ユーザー検索
        If Not ShowUserKensaku Then
            Dim frmChild As New frmUser(Me, 0, -1, -1) With {.Owner = Me}
            frmChild.Show()
            frmChild.Activate()
        End If
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' 契約者検索ボタンをクリックしたときの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BtnKYSSearch_Click(sender As Object, e As EventArgs) Handles btnKYSSearch.Click
        ' 契約者一覧
        If Not ShowKYSList Then
            Dim frmChild As New frmKYSList(Me, 0, -1, -1, False) With {.Owner = Me}
            frmChild.Show()
            frmChild.Activate()
        End If
        Me.Enabled = False
    End Sub

    ''' <summary>
    '''  契約者マスタlookupから逆コールされる関数
    ''' </summary>
    ''' <param name="KYSMst">契約者マスタ</param>
    Public Sub txtKYS_ID_Edit(ByVal KYSMst)
        ' KYSMst is an untyped parameter, so KYSID and KYSMei are resolved at run time. Setting
        ' the text does not run TxtKYS_ID_Validating; that happens only when focus later leaves
        ' the box.
        Me.txtKYS_ID.Text = KYSMst.KYSID 'コード
        lblKYS_MEI.Text = KYSMst.KYSMei '名称
    End Sub

    ''' <summary>
    ''' 契約担当者アルファベルトを入力フィールドから抜ける度に名前を取得します。取得できない場合にメッセージを出します。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub TxtTANTO_ID_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtTANTO_ID.Validating
        'メッセージ表示・エラーカーソル設定クラス
        Dim clsCtl As New CommonControl
        ' For a non-blank staff code, an unknown code shows E0100, selects the text, and cancels
        ' validation so focus stays in the box. The label is set in every case, so it is cleared
        ' for a blank or unknown code.
        Dim outComon As New CommonMsg

        Dim strTantoMei As String = ""
        If Not String.IsNullOrWhiteSpace(txtTANTO_ID.Text) Then
            'lookup呼出し
            strTantoMei = clsCtl.GetTantoMei(txtTANTO_ID.Text, 0)
            If String.IsNullOrWhiteSpace(strTantoMei) Then '取得できない場合
                outComon.DispMsg("E0100", _strDefaultFormText, txtTANTO_ID.Text, "ユーザマスタ", "", "", "")
                txtTANTO_ID.SelectAll()
                e.Cancel = True
            End If
        End If
        lblTANTO_MEI.Text = strTantoMei

    End Sub

    ''' <summary>
    ''' 契約者IDを入力フィールドから抜ける度に名前を取得します。取得できない場合にメッセージを出します。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub TxtKYS_ID_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtKYS_ID.Validating
        'メッセージ表示・エラーカーソル設定クラス
        Dim clsCtl As New CommonControl
        Dim outComon As New CommonMsg

        Dim strKysMei As String = ""
        If Not String.IsNullOrWhiteSpace(txtKYS_ID.Text) Then
            'lookup呼出し
            Dim intKysId As Integer
            ' Text that is not an integer skips the lookup, leaves the name empty, and so fails
            ' with the same "not found" message as an unknown number.
            If Integer.TryParse(txtKYS_ID.Text, intKysId) Then
                strKysMei = clsCtl.GetKYSMei(intKysId, 0)
            End If
            If String.IsNullOrWhiteSpace(strKysMei) Then '取得できない場合
                outComon.DispMsg("E0100", _strDefaultFormText, txtKYS_ID.Text, "契約者マスタ", "", "", "")
                txtKYS_ID.SelectAll()
                e.Cancel = True
            End If
        End If
        ' The label is written even when validation failed, so a bad code always leaves the name
        ' blank rather than showing the previous one.
        lblKYS_MEI.Text = strKysMei
    End Sub

    ''' <summary>
    ''' テキストボックスに英数、日本語のみ入力可。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Attached in Load to text boxes whose ImeMode is not Disable; the filtering itself is
        ' done by Common.TextBox_KeyPress.
        Dim clsCmn As New Common
        clsCmn.TextBox_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' テキストボックスを半角英数のみ入力可。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub NumericText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Attached in Load to text boxes whose ImeMode is Disable; Common.NumericText_KeyPress
        ' does the actual filtering.
        Dim clsCmn As New Common
        clsCmn.NumericText_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' クリアボタンをクリックしたときの処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        ' クリアボタンをクリックしたとき

        '表示をクリアする
        ClearDisp()

        '物件番号のクリア
        _beforeBukkenNo = ""

        '一覧をクリアする
        ClearDataGridList(dgvKeiyakuList.DataSource)

        ' Clearing puts the form back into the same disabled state that Load leaves: no usable
        ' grid and no room input until a property number is entered.
        dgvKeiyakuList.Enabled = False
        txtROOM_NO.Enabled = False
        btnLst.Enabled = False
        lstROOM_NO.Enabled = False
    End Sub

    ''' <summary>
    ''' 表示をクリアする
    ''' </summary>
    Private Sub ClearDisp()
        '表示をクリアする
        For Each ctl As Control In Me.Controls
            ' テキストボックス
            If TypeOf ctl Is TextBox Then
                ' Only top-level controls are visited. Every TextBox, ComboBox and
                ' NullableDateTimePicker2 is reset, but among the labels only the staff and
                ' contract-holder name labels are cleared, so lblBUKKEN_ID keeps its text.
                CType(ctl, TextBox).Clear()
            End If

            ' 契約状態
            If TypeOf ctl Is ComboBox Then
                ' SelectedIndex -1 leaves SelectedValue as Nothing, which BtnSearch_Click reads as
                ' no status filter.
                CType(ctl, ComboBox).SelectedIndex = -1
            End If
            ' 契約期間
            If TypeOf ctl Is NullableDateTimePicker2 Then
                CType(ctl, NullableDateTimePicker2).Value = Nothing
            End If
            ' ラベルクリア
            If TypeOf ctl Is Label Then
                ' Only these two name labels are blanked; captions and other labels keep their
                ' text.
                If CType(ctl, Label).Name = lblTANTO_MEI.Name Or CType(ctl, Label).Name = lblKYS_MEI.Name Then
                    CType(ctl, Label).Text = ""
                End If
            End If
        Next ctl
    End Sub

    ''' <summary>
    ''' 選択されている契約IDを保持
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub dgvKeiyakuList_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKeiyakuList.CellClick
        ' CurrentRow can be Nothing, for example when the grid has no rows, so the ID is read only
        ' when a row exists.
        If dgvKeiyakuList.CurrentRow IsNot Nothing Then
            ' intKeiyakuId holds the KEIYAKU_ID of the clicked row.
            ' Its initial value is 0.
            intKeiyakuId = dgvKeiyakuList.CurrentRow.Cells(colKEIYAKU_ID.Name).Value
        End If
    End Sub

    ''' <summary>
    ''' ソートされた時に選択されていた契約IDの行を選択する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub dgvKeiyakuList_Sorted(sender As Object, e As EventArgs) Handles dgvKeiyakuList.Sorted
        ' After a sort, the row holding the remembered KEIYAKU_ID becomes current again through
        ' its first column. The loop stops at the first match, and if no row matches (for example,
        ' before any click) the current cell is left as the sort put it.
        For i As Integer = 0 To dgvKeiyakuList.Rows.Count - 1
            If intKeiyakuId = dgvKeiyakuList.Rows(i).Cells(colKEIYAKU_ID.Name).Value Then
                dgvKeiyakuList.CurrentCell = dgvKeiyakuList(0, i)
                Return
            End If
        Next i
    End Sub


    ''' <summary>
    ''' 物件情報の相関チェック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub txtBUKKEN_NO_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtBUKKEN_NO.Validating
        'メッセージ表示・エラーカーソル設定クラス
        Dim clsCtl As New CommonControl
        Dim outComon As New CommonMsg
        Dim strBukkeniNo As String = ""
        ' An entry that is not an integer, or a number GetBukkenNo cannot find, shows E0100 and
        ' keeps focus here. Because Validated runs only when this is not cancelled, lblBUKKEN_ID
        ' is filled only for a number that was found.
        If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
            Dim intBukkenNo As Integer
            If Integer.TryParse(txtBUKKEN_NO.Text, intBukkenNo) Then
                strBukkeniNo = clsCtl.GetBukkenNo(intBukkenNo)
            End If
            If String.IsNullOrWhiteSpace(strBukkeniNo) Then '取得できない場合
                outComon.DispMsg("E0100", _strDefaultFormText, txtBUKKEN_NO.Text, "物件情報", "", "", "")
                txtBUKKEN_NO.SelectAll()
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' 部屋情報の相関チェック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub txtROOM_NO_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtROOM_NO.Validating
        'メッセージ表示・エラーカーソル設定クラス
        Dim clsCtl As New CommonControl
        Dim outComon As New CommonMsg

        ' The room number is checked only within the property whose ID is in lblBUKKEN_ID, which
        ' txtBUKKEN_NO_Validated sets. Room input is enabled only after a property number has been
        ' entered.
        If Not String.IsNullOrWhiteSpace(txtROOM_NO.Text) Then
            '物件情報で絞り込み
            If String.IsNullOrWhiteSpace(clsCtl.GetRoomNo(txtROOM_NO.Text, CInt(lblBUKKEN_ID.Text))) Then
                '取得できない場合
                outComon.DispMsg("E0100", _strDefaultFormText, txtROOM_NO.Text, "部屋情報", "", "", "")
                txtROOM_NO.SelectAll()
                e.Cancel = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' 物件番号を入力フィールドから抜けた後に物件IDを取得します。
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub txtBUKKEN_NO_Validated(sender As Object, e As EventArgs) Handles txtBUKKEN_NO.Validated
        Dim clsCtl As New CommonControl
        Dim strBukkenNo() As String
        'この条件がないと、一覧から選択をした時に検索がかかった物件の一発目が選択されてしまう
        If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
            ' GetBukkenNo returns comma-separated text; its first field is the property ID kept in
            ' lblBUKKEN_ID for the room check and the room drop-down query.
            strBukkenNo = clsCtl.GetBukkenNo(CInt(txtBUKKEN_NO.Text)).Split(","c)
            lblBUKKEN_ID.Text = IIf(String.IsNullOrWhiteSpace(strBukkenNo(0)), "", strBukkenNo(0))
        Else
            ' Emptying the property number also resets _beforeBukkenNo, so entering the same
            ' number again later counts as a change and clears any room number.
            lblBUKKEN_ID.Text = ""
            '以前の物件番号をクリア
            _beforeBukkenNo = ""
        End If

        ' 部屋番号制御
        Call ctlRoomNo()

        ' 物件番号が変わった時の処理
        If _beforeBukkenNo <> txtBUKKEN_NO.Text Then
            ' 以前の物件番号と異なる場合は、以前の物件番号を今回の物件番号に書き換える
            _beforeBukkenNo = txtBUKKEN_NO.Text
        End If

    End Sub

    ''' <summary>
    ''' 部屋番号制御
    ''' </summary>
    Private Sub ctlRoomNo()
        ' 物件番号が設定されていれば 部屋番号を入力可能にする
        If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
            ' Room entry, the ▲ button and the room list are enabled only while a property number
            ' is present, since the room lookups need that property's ID.
            txtROOM_NO.Enabled = True
            btnLst.Enabled = True
            lstROOM_NO.Enabled = True
            ' 以前の物件番号と異なる場合は、部屋番号に値がはいっていれば クリアする
            If _beforeBukkenNo <> txtBUKKEN_NO.Text Then
                If Not String.IsNullOrWhiteSpace(txtROOM_NO.Text) Then
                    txtROOM_NO.Text = ""
                End If
            End If
        Else
            ' With no property number, the room number is emptied as well as disabled, so a
            ' leftover room number cannot filter a search.
            txtROOM_NO.Text = ""
            txtROOM_NO.Enabled = False
            btnLst.Enabled = False
            lstROOM_NO.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' ▲のボタンが押された時の処理。描画済みのリストボックスを操作する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnLst_Click(sender As Object, e As EventArgs) Handles btnLst.Click
        Dim strSQL As New StringBuilder
        Dim dtParam As New DataTable

        strSQL.Clear()

        'SQL作成
        strSQL.Append("SELECT ROOM_NO ")
        ' Lists every room number of the property in lblBUKKEN_ID whose DFG is 0, in ROOM_NO
        ' order.
        strSQL.Append("FROM T_ROOM ")
        strSQL.Append("WHERE BUKKEN_ID = @BUKKEN_ID ")
        strSQL.Append("AND DFG = 0 ")
        strSQL.Append("ORDER BY ROOM_NO")
        'SQLパラメータ設定 
        dtParam = CommonMdl.CreateParamDataTable
        ' The ID comes from lblBUKKEN_ID, so the list reflects the property number last accepted
        ' by txtBUKKEN_NO_Validated.
        CommonMdl.AddParamDataTable(dtParam, "@BUKKEN_ID", SqlDbType.Int, lblBUKKEN_ID.Text) '物件ID
        'データテーブル取得
        Dim dt As DataTable = CommonMdl.GetDataTable(strSQL.ToString, dtParam)

        ' With no rooms found, the list box is left as it was and is not shown.
        If dt.Rows.Count > 0 Then
            'リストボックスの高さの初期化
            If (dt.Rows.Count + 2) * 17 < 255 Then
                lstROOM_NO.Height = (dt.Rows.Count + 2) * 17
            Else
                lstROOM_NO.Height = 255
            End If
            lstROOM_NO.Visible = True
            lstROOM_NO.Enabled = True
            lstROOM_NO.DataSource = dt
            lstROOM_NO.DisplayMember = "ROOM_NO"
            ' Focus goes to the list so the user can pick with the mouse or keys; leaving it hides
            ' it again through lstROOM_NO_Leave.
            lstROOM_NO.Focus()

        End If


    End Sub

    ''' <summary>
    ''' リストボックスをクリックした時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub lstROOM_NO_Click(sender As Object, e As EventArgs) Handles lstROOM_NO.Click
        ' Focus is sent back to the room box so that, when the user moves on,
        ' txtROOM_NO_Validating checks the picked number like a typed one.
        txtROOM_NO.Text = lstROOM_NO.Text
        txtROOM_NO.Focus()
        lstROOM_NO.Visible = False
    End Sub

    ''' <summary>
    ''' リストボックスでのキーが入力された時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub lstROOM_NO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lstROOM_NO.KeyPress
        ' Any key press takes the currently highlighted room and hides the list; focus is not
        ' moved back to the room box here.
        txtROOM_NO.Text = lstROOM_NO.Text
        lstROOM_NO.Visible = False
    End Sub

    ''' <summary>
    ''' リストボックスがフォーカスを失った時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub lstROOM_NO_Leave(sender As Object, e As EventArgs) Handles lstROOM_NO.Leave
        ' Hiding on Leave closes the list when focus goes elsewhere without a choice, leaving
        ' txtROOM_NO unchanged.
        lstROOM_NO.Visible = False
    End Sub
End Class
