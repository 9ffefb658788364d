' Lists the non-deleted rows of the M_OWNER table in a grid, filtered by owner ID, name and kana,
' and plays one of two roles chosen by the mode given to the constructor. With mode 0 it is a
' picker: Load stores the owner form in a typed field chosen by the caller's Name. A double-click,
' or End with one row selected, then writes the chosen owner into that caller, re-enables it and
' closes. Any other mode is a maintenance list that opens frmYanushi for insert, update or delete
' and disables itself, rerunning the search whenever it is enabled again. lblRow carries the ID of
' the last chosen row across searches and sorts so the cursor can return to it.
Option Explicit On
Option Infer Off

Imports log4net

Public Class frmYanushiList
    ''' <summary>
    ''' Fixed at construction. Load, the End button and the double-click all branch on it: 0 means
    ''' picker behaviour, and every other value means maintenance behaviour.
    ''' </summary>
    Private ReadOnly intMode As Integer
    ''' <summary>
    ''' The same name is passed to CreateCustomLog both on Load and at the start of every search.
    ''' </summary>
    Private ReadOnly _log4netLogName As String = "家主一覧"
    ''' <summary>
    ''' Captured only after the constructor may have retitled the form, so messages and operation
    ''' logs use "家主検索" in mode 0 and the designer title otherwise.
    ''' </summary>
    Private _strDefaultFormText As String

    '構造体の宣言
    Private sYanushiMst As CommonStruct.YanushiMst = Nothing

    ''' <summary>
    ''' The form given as frmOya. Its Name picks both the typed field filled in Load and the branch
    ''' taken on double-click, and it is re-enabled when this form is disposed or a selection is
    ''' handed back.
    ''' </summary>
    Dim _frm As Form
    ''' <summary>
    ''' At most one of these typed caller fields is set, the one whose form name equals _frm.Name;
    ''' the rest stay Nothing. The double-click tests the same names, so it only touches the field
    ''' Load filled.
    ''' </summary>
    Dim _frmKeiyakuEnt As frmKeiyakuEnt '契約入力
    Dim _frmToiawaseEnt As frmToiawaseEnt '問合入力
    Dim _frmSokinMeisai As frmSokinMeisai '送金明細表
    Dim _frmAtena As frmAtena '宛名入力
    Dim _frmBukken_kensaku As frmBukken_kensaku '物件管理検索
    Dim _frmBukkenEnt As frmBukkenEnt '物件入力画面
    Dim _frmBukkenList As frmBukkenList '物件一覧
    Dim _frmRoomEnt As frmRoomEnt '部屋数入力
    Dim _frmSokinrule As frmSokinrule '送金ルール入力
    Dim _frmKaiyakuEnt As frmKaiyakuEnt '解約入力
    Dim _frmSeikyushoMake As frmSeikyushoMake '請求書作成
    Dim _frmYanushiSeikyu As frmYanushiSeikyu '家主請求一覧
    Dim _frmYanushiSeikyuEnt As frmYanushiSeikyuEnt '家主請求入力
    Dim _frmJishashiharaiList As frmJishashiharaiList '自社支払一覧
    Dim _frmJishashiharaiEnt As frmJishashiharaiEnt '自社支払入力
    Dim _frmYanushiNyukinList As frmYanushiNyukinList '家主入金一覧
    Dim _frmYanushiKozyoList As frmYanushiKozyoList '家主控除一覧
    Dim _frmYanushiKozyoEnt As frmYanushiKozyoEnt '家主控除入力
    Dim _frmBukkenSokinList As frmBukkenSokinList '物件送金原資一覧
    Dim _frmBukkenNenkanSokinList As frmBukkenNenkanSokinList '物件年間送金原資一覧
    Dim _frmSokinShuturyoku_New As frmSokinShuturyoku '送金出力
    Dim _frmHenkinEnt As frmHenkinEnt  '返金入力
    Dim _frmOshiraseList As frmOshiraseList '返金一覧

    ''' <summary>
    ''' The child entry form, replaced each time insert, update, delete or a maintenance
    ''' double-click opens it. VisibleChanged shows or hides it together with this list, and it
    ''' stays Nothing until the first open.
    ''' </summary>
    Dim WithEvents _frmYanushi As frmYanushi

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="frmOya">親画面</param>
    ''' <param name="mode">表示モード</param>
    ''' <remarks>コンストラクタ</remarks>
    Public Sub New(ByVal frmOya As Form, ByVal mode As Integer, Optional ByVal intKbn As Integer = -1, Optional ByVal intRow As Integer = -1, Optional ByVal blnAdd As Boolean = False)
        ' A ReadOnly field can only be assigned in the constructor, so the mode is fixed for the
        ' form's lifetime.
        intMode = mode
        InitializeComponent()
        _frm = frmOya
        ' These three values are only read by the double-click. _intKbn chooses which pair of
        ' fields is filled in some callers, and all three are forwarded to frmKaiyakuEnt.setOwnId.
        ' The defaults are -1, -1 and False.
        _intKbn = intKbn
        _intRow = intRow
        _blnAdd = blnAdd
        ' The title is changed before _strDefaultFormText is read below; reversing the two steps
        ' would leave picker-mode messages and logs under the designer title.
        If intMode.CompareTo(0) = 0 Then
            Me.Text = "家主検索"
        End If
        _strDefaultFormText = Me.Text

    End Sub

    ''' <summary>
    ''' Form_Loadイベント処理
    ''' </summary>
    ''' <param name="sender">呼出し元</param>
    ''' <param name="e">イベント</param>
    ''' <remarks>フォームロード時に実行</remarks>
    Private Sub frmYanushiList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' With KeyPreview on, the form's KeyDown sees Enter before the focused control, which lets
        ' FrmYanushiList_KeyDown turn it into a Tab.
        Me.KeyPreview = True
        AddHandler Me.KeyDown, AddressOf FrmYanushiList_KeyDown
        '' 数字入力テキストボックスの設定
        '' エンターキーで次へのフォーカス移動の設定
        For Each ctl As Control In Me.Controls
            ' Only controls directly on the form are walked, so a text box nested in a panel or
            ' group box gets neither key handler here, and ClearDisp does not clear it either.
            If TypeOf (ctl) Is TextBox Then
                ' ImeMode.Disable is what marks a box as numeric-only here; every other text box
                ' gets the ordinary Enter handler.
                If DirectCast(ctl, TextBox).ImeMode = ImeMode.Disable Then
                    AddHandler ctl.KeyPress, AddressOf NumericText_KeyPress
                Else
                    AddHandler ctl.KeyPress, AddressOf TextBox_KeyPress
                End If
            End If
        Next

        Select Case intMode
            Case 0
                ' The caller is recognised by its Name string. A caller whose name is not listed
                ' gets no typed field, and a double-click then only re-enables it and closes this
                ' form without writing anything back.
                If _frm.Name = "frmKeiyakuEnt" Then
                    ' The cast is taken from Owner, not from _frm. The caller must therefore have
                    ' set this form's Owner to the same form it passed as frmOya, or the cast
                    ' fails or the wrong form is updated.
                    _frmKeiyakuEnt = CType(Owner(), frmKeiyakuEnt)
                ElseIf _frm.Name = "frmToiawaseEnt" Then
                    _frmToiawaseEnt = CType(Owner(), frmToiawaseEnt)
                ElseIf _frm.Name = "frmSokinMeisai" Then
                    _frmSokinMeisai = CType(Owner(), frmSokinMeisai)
                ElseIf _frm.Name = "frmAtena" Then
                    _frmAtena = CType(Owner(), frmAtena)
                ElseIf _frm.Name = "frmBukken_kensaku" Then
                    _frmBukken_kensaku = CType(Owner(), frmBukken_kensaku)
                ElseIf _frm.Name = "frmBukkenEnt" Then
                    _frmBukkenEnt = CType(Owner(), frmBukkenEnt)
                ElseIf _frm.Name = "frmBukkenList" Then
                    _frmBukkenList = CType(Owner(), frmBukkenList)
                ElseIf _frm.Name = "frmRoomEnt" Then
                    _frmRoomEnt = CType(Owner(), frmRoomEnt)
                ElseIf _frm.Name = "frmSokinrule" Then
                    _frmSokinrule = CType(Owner(), frmSokinrule)
                ElseIf _frm.Name = "frmKaiyakuEnt" Then
                    _frmKaiyakuEnt = CType(Owner(), frmKaiyakuEnt)
                ElseIf _frm.Name = "frmSeikyushoMake" Then
                    _frmSeikyushoMake = CType(Owner(), frmSeikyushoMake)
                ElseIf _frm.Name = "frmYanushiSeikyu" Then
                    _frmYanushiSeikyu = CType(Owner(), frmYanushiSeikyu)
                ElseIf _frm.Name = "frmYanushiSeikyuEnt" Then
                    _frmYanushiSeikyuEnt = CType(Owner(), frmYanushiSeikyuEnt)
                ElseIf _frm.Name = "frmJishashiharaiList" Then
                    _frmJishashiharaiList = CType(Owner(), frmJishashiharaiList)
                ElseIf _frm.Name = "frmJishashiharaiEnt" Then
                    _frmJishashiharaiEnt = CType(Owner(), frmJishashiharaiEnt)
                ElseIf _frm.Name = "frmYanushiNyukinList" Then
                    _frmYanushiNyukinList = CType(Owner(), frmYanushiNyukinList)
                ElseIf _frm.Name = "frmYanushiKozyoList" Then
                    _frmYanushiKozyoList = CType(Owner(), frmYanushiKozyoList)
                ElseIf _frm.Name = "frmYanushiKozyoEnt" Then
                    _frmYanushiKozyoEnt = CType(Owner(), frmYanushiKozyoEnt)
                ElseIf _frm.Name = "frmBukkenSokinList" Then
                    _frmBukkenSokinList = CType(Owner(), frmBukkenSokinList)
                ElseIf _frm.Name = "frmBukkenNenkanSokinList" Then
                    _frmBukkenNenkanSokinList = CType(Owner(), frmBukkenNenkanSokinList)
                ElseIf _frm.Name = "frmSokinShuturyoku" Then
                    _frmSokinShuturyoku_New = CType(Owner(), frmSokinShuturyoku)
                ElseIf _frm.Name = "frmHenkinEnt" Then
                    _frmHenkinEnt = CType(Owner(), frmHenkinEnt)
                ElseIf _frm.Name = "frmOshiraseList" Then
                    _frmOshiraseList = CType(Owner(), frmOshiraseList)
                End If
                ' In picker mode the CSV button and the bottom panel are hidden, leaving only
                ' search and selection.
                btnCsv.Visible = False '家主明細へのリンクではCSV出力ボタンは非表示
                pnlBottom.Visible = False
            Case Else
                ' In maintenance mode the form is placed near the top-left corner and a security
                ' log is written once, at load.
                Top = 1
                Left = 1
                '初期ロードイベントでセキュリティログを作成する
                CreateCustomLog(_log4netLogName)
        End Select

        ' The first search runs with every filter box empty, so it lists every owner whose DFG is
        ' 0, ordered by ID.
        btnSearch_Click(sender, e) '表示モードに依らず一覧表示
    End Sub

    ''' <summary>
    ''' 検索ボタン押下時処理(該当するデータがdgvへ表示される)
    ''' </summary>
    ''' <param name="sender">呼出し元</param>
    ''' <param name="e">イベント</param>
    ''' <remarks>検索ボタン押下時に実行</remarks>
    Public Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        'エラーメッセージを設定する
        Dim cMsgClass As New CommonMsg()
        Dim sbSQL As New System.Text.StringBuilder()
        Dim strLog As String
        '初期ロードイベントで呼出し元ごとの操作ログを作成する
        CreateCustomLog(_log4netLogName)
        ' The logger is named after the running method, so entries from this search appear under
        ' "btnSearch_Click".
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            ' An operation log is written before querying. If that write fails, the search stops
            ' with only a logged error, and the grid keeps whatever it showed before.
            If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "検索処理開始")) = False Then
                logger.Error(cMsgClass.GetMsg("E0001", "操作ログ"))    '呼出し元のWARNING
                Exit Sub
            End If

            Dim dtbTmp As DataTable
            Dim dtbParam As DataTable = CreateParamDataTable()

            '対象データが取得できるSQL文を作成する
            ' 変更後のDB項目名で対応する
            '   [OWNER_ID]                               ==> [家主ID]
            '   [OWNER_MEI]                              ==> [家主名]
            '   [OWNER_MEI_KANA]                         ==> [家主名カナ]
            '   [OWNER_KBN]                              ==> [家主区分]
            '   [UPDATETIME]                             ==> [更新時間]
            sbSQL.Append("SELECT a.OWNER_ID, a.OWNER_MEI, a.OWNER_MEI_KANA")
            ' UPDATETIME is formatted to a 21-digit string (year 4, month/day/hour/minute/second 2
            ' each, fraction 7). SaveStructYanushiMst later reads it back as text.
            sbSQL.Append(" , a.OWNER_KBN, FORMAT(a.UPDATETIME, 'yyyyMMddHHmmssfffffff') UPDATETIME")
            sbSQL.Append(" FROM ")
            sbSQL.Append("  M_OWNER a ")

            '// WHERE
            sbSQL.Append(" WHERE a.DFG = " & 0)


            ' Each non-blank box adds one condition here and one parameter further down. The two
            ' groups must test the same boxes so that every placeholder gets a parameter.
            If String.IsNullOrWhiteSpace(txtOWNER_ID.Text) = False Then
                sbSQL.Append(" AND a.OWNER_ID = @OWNER_ID")
            End If

            If String.IsNullOrWhiteSpace(txtOWNER_MEI.Text) = False Then
                ' LIKE makes name and kana partial matches. Any % or _ the user types therefore
                ' also acts as a wildcard.
                sbSQL.Append(" AND a.OWNER_MEI LIKE @OWNER_MEI")
            End If

            If String.IsNullOrWhiteSpace(txtOWNER_MEI_KANA.Text) = False Then
                sbSQL.Append(" AND a.OWNER_MEI_KANA LIKE @OWNERMEIKANA")
            End If

            '//ソート順
            sbSQL.Append(" ORDER BY a.OWNER_ID")

            If String.IsNullOrWhiteSpace(txtOWNER_ID.Text) = False Then
                ' The ID is bound as SqlDbType.Int from raw text. Any exception while building or
                ' running the query lands in the catch, which shows E0028.
                AddParamDataTable(dtbParam, "@OWNER_ID", SqlDbType.Int, txtOWNER_ID.Text)
            End If

            If String.IsNullOrWhiteSpace(txtOWNER_MEI.Text) = False Then
                ' The text is wrapped in % on both sides, so "山" becomes "%山%" and matches the
                ' text anywhere in the name.
                AddParamDataTable(dtbParam, "@OWNER_MEI", SqlDbType.NVarChar, "%" + txtOWNER_MEI.Text + "%")
            End If

            If String.IsNullOrWhiteSpace(txtOWNER_MEI_KANA.Text) = False Then
                AddParamDataTable(dtbParam, "@OWNERMEIKANA", SqlDbType.NVarChar, "%" + txtOWNER_MEI_KANA.Text + "%")
            End If

            Cursor.Current = Cursors.WaitCursor

            ' With no filters the overload without parameters is used and the plain SQL is logged.
            ' Otherwise the text logged is mdlCommandTextWithParameters.
            If dtbParam.Rows.Count = 0 Then
                dtbTmp = GetDataTable(sbSQL.ToString)
                strLog = sbSQL.ToString
            Else
                dtbTmp = GetDataTable(sbSQL.ToString, dtbParam)
                strLog = mdlCommandTextWithParameters
            End If
            logger.Info(strLog)
            ' The row count is logged, for example "12件取得". A failure to write this log is only
            ' recorded, and the grid is still filled.
            strLog = dtbTmp.Rows.Count.ToString & "件取得"
            If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, strLog)) = False Then
                logger.Error(cMsgClass.GetMsg("E0001", "操作ログ"))    '呼出し元のWARNING
            End If
            ' With rows found, the grid is bound and the update, delete and CSV actions are
            ' enabled. With none, they and the grid are disabled, so nothing can act on an empty
            ' list.
            If dtbTmp.Rows.Count > 0 Then
                dgvOWNERList.DataSource = dtbTmp
                btnCsv.Enabled = True
                btnUpd.Enabled = True
                btnDel.Enabled = True
                dgvOWNERList.Enabled = True
            Else
                ClearDataGridList(dgvOWNERList.DataSource)

                'メッセージ描画
                cMsgClass.DispMsg("I0001", _strDefaultFormText)
                btnCsv.Enabled = False
                btnUpd.Enabled = False
                btnDel.Enabled = False
                dgvOWNERList.Enabled = False
            End If

            ' lblRow holds either the first-column value of the last chosen row or -1. A stored
            ' value such as "105" makes the row whose first cell is 105 current again after the
            ' refresh.
            If Integer.Parse(lblRow.Text).Equals(-1) = False Then
                For i As Integer = 0 To dgvOWNERList.Rows.Count - 1
                    If lblRow.Text = dgvOWNERList.Rows(i).Cells(0).Value Then
                        dgvOWNERList.CurrentCell = dgvOWNERList(0, i)
                        Exit For
                    End If
                Next
            Else
                ' With -1 nothing is preselected, so update and delete require the user to pick a
                ' row first.
                dgvOWNERList.ClearSelection()
            End If

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            ' The error message, the stack trace log and the cursor reset run for any failure from
            ' the operation log onward. The cursor is reset on both paths.
            cMsgClass.DispMsg("E0028", _strDefaultFormText, "家主マスタの取得")
            logger.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' クリアボタン押下時処理(各項目をクリアする)
    ''' </summary>
    ''' <param name="sender">呼出し元</param>
    ''' <param name="e">イベント</param>
    ''' <remarks>クリアボタン押下時に実行</remarks>
    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click

        ' The boxes are emptied first so that the search called below runs unfiltered.
        Call ClearDisp()

        '前回検索結果データ行をクリア(非選択)にする
        lblRow.Text = CStr(-1)
        '構造体のクリア
        sYanushiMst = Nothing
        '検索メソッドを呼び出し(ここで再検索を実施)
        Call btnSearch_Click(sender, e)

    End Sub

    ''' <summary>
    ''' 入力欄をクリア
    ''' </summary>
    ''' <remarks>入力欄をクリア</remarks>
    Private Sub ClearDisp()
        ' Only text boxes placed directly on the form are cleared; labels and the grid are left as
        ' they are.
        For Each ctl1 As Control In Me.Controls
            If TypeOf (ctl1) Is TextBox Then
                DirectCast(ctl1, TextBox).Clear()
            End If
        Next
    End Sub

    ''' <summary>
    ''' CSVボタン押下時処理(CSV出力)
    ''' </summary>
    ''' <param name="sender">呼出し元</param>
    ''' <param name="e">イベント</param>
    ''' <remarks>CSVボタン押下時に実行</remarks>
    Private Sub btnCsv_Click(sender As Object, e As EventArgs) Handles btnCsv.Click

        Dim cMsgClass As New Common()

        ' The grid's current contents, including any user sort, are exported through
        ' Common.OutPutCsv under the form title.
        cMsgClass.OutPutCsv(dgvOWNERList, _strDefaultFormText, True, 0)
    End Sub

    ''' <summary>
    ''' Form_Disposedイベント処理
    ''' </summary>
    ''' <param name="sender">呼出し元</param>
    ''' <param name="e">イベント</param>
    ''' <remarks>フォームクローズ時に実行</remarks>
    Private Sub FrmYanushiList_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        ' The caller is re-enabled whenever this form is disposed, in either mode, so it is not
        ' left disabled after this list goes away.
        _frm.Enabled = True
        Close()
    End Sub

    ''' <summary>
    ''' 終了ボタン押下時処理(家主一覧を終了する)
    ''' </summary>
    ''' <param name="sender">呼出し元</param>
    ''' <param name="e">イベント</param>
    ''' <remarks>終了ボタン押下時に実行</remarks>
    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        ' In picker mode, End with exactly one selected row behaves like a double-click and hands
        ' the row back. Without one it only re-enables the caller.
        Select Case intMode
            Case 0
                If dgvOWNERList.SelectedRows.Count = 1 Then
                    DgvOWNERList_DoubleClick(sender, e)
                Else
                    '親フォームを復帰
                    _frm.Enabled = True

                End If
        End Select

        Me.Close()
    End Sub

    ''' <summary>
    ''' 登録ボタン押下時処理(入力画面を起動)
    ''' </summary>
    ''' <param name="sender">呼出し元</param>
    ''' <param name="e">イベント</param>
    ''' <remarks>登録ボタン押下時に実行</remarks>
    Private Sub btnIns_Click(sender As Object, e As EventArgs) Handles btnIns.Click
        '前回検索結果データ行をクリア(非選択)にする
        lblRow.Text = "-1"
        '登録時は家主IDに-1を設定
        _frmYanushi = New frmYanushi(Me, 1, -1)
        '一覧画面の子画面として表示
        _frmYanushi.Owner = Me
        ' Show is used rather than ShowDialog. Modality comes from disabling this list, and the
        ' later re-enable fires EnabledChanged, which reruns the search.
        _frmYanushi.Show()
        _frmYanushi.Activate()
        '親フォームを操作不可にする
        Me.Enabled = False

    End Sub

    ''' <summary>
    ''' 修正ボタン押下時処理(修正内容を再検索し、入力画面を起動)
    ''' </summary>
    ''' <param name="sender">呼出し元</param>
    ''' <param name="e">イベント</param>
    ''' <remarks>修正ボタン押下時に実行</remarks>
    Private Sub btnUpd_Click(sender As Object, e As EventArgs) Handles btnUpd.Click

        ' ChkSelectedDgvList also fills sYanushiMst from the current row, so the OWNERID passed
        ' below belongs to the row the user chose.
        If ChkSelectedDgvList() = True Then

            '前回検索結果データ行を更新
            lblRow.Text = dgvOWNERList.CurrentRow.Cells(0).Value
            ' Storing the row in lblRow first means that, once the child closes and the list is
            ' searched again, the edited owner becomes current again.
            _frmYanushi = New frmYanushi(Me, 2, sYanushiMst.OWNERID)
            '一覧画面の子画面として表示
            _frmYanushi.Owner = Me
            _frmYanushi.Show()
            _frmYanushi.Activate()
            '親フォームを操作不可にする
            Me.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' 削除ボタン押下時処理(削除内容を再検索し、入力画面を起動)
    ''' </summary>
    ''' <param name="sender">呼出し元</param>
    ''' <param name="e">イベント</param>
    ''' <remarks>削除ボタン押下時に実行</remarks>
    Private Sub btnDel_Click(sender As Object, e As EventArgs) Handles btnDel.Click

        If ChkSelectedDgvList() = True Then

            ' Unlike update, lblRow is not set here. The cursor returns only to a row stored
            ' earlier by a cell click, and after the deletion that ID may no longer be in the
            ' list.
            _frmYanushi = New frmYanushi(Me, 3, sYanushiMst.OWNERID)
            '一覧画面の子画面として表示
            _frmYanushi.Owner = Me
            _frmYanushi.Show()
            _frmYanushi.Activate()
            '親フォームを操作不可にする
            Me.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' 一覧選択チェック(単一選択のみ許容)
    ''' </summary>
    ''' <remarks>一覧選択チェック</remarks>
    Private Function ChkSelectedDgvList() As Boolean
        ' Zero selected rows and several selected rows are both rejected with E0019 and False.
        ' Only a single selected row passes, and it also refreshes sYanushiMst as a side effect.
        Dim cMsgClass As New CommonMsg()
        '選択確認(1行のみ選択可)
        If dgvOWNERList.SelectedRows.Count = 1 Then
            SaveStructYanushiMst()
        Else
            'メッセージ設定
            cMsgClass.DispMsg("E0019", _strDefaultFormText)
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Form_KeyDownイベント処理
    ''' </summary>
    ''' <param name="sender">呼出し元</param>
    ''' <param name="e">イベント</param>
    ''' <remarks>Enterキー押下時に実行</remarks>
    Private Sub FrmYanushiList_KeyDown(sender As Object, e As KeyEventArgs)
        ' The control's type is read from its ToString text, which for a grid contains
        ' "DataGridView".
        Dim obj As Control = Me.ActiveControl '現在フォーカスのあるコントロール取得
        Dim strTypeName As String = ""
        If obj IsNot Nothing Then
            strTypeName = obj.ToString() 'フォーカスのあるコントロールの種類取得
        End If
        ' Enter is left alone inside the grid so it keeps its own row behaviour; everywhere else
        ' it is turned into focus movement.
        If Not (strTypeName.Contains("DataGridView") Or strTypeName.Contains("dgv")) Then 'データグリッド以外はタブに変換
            If e.KeyCode = Keys.Enter Then 'エンター時だけ
                '順タブ、ShiftのときのみEnterを逆タブに変換
                Me.ProcessTabKey(Not e.Shift)
                ' Marking the key handled stops the focused control from also acting on the Enter.
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' 該当家主情報の内容を保存
    ''' </summary>
    ''' <remarks>該当家主情報の内容を保存</remarks>
    Private Sub SaveStructYanushiMst()
        'グリッド行を代入
        Dim dr As DataGridViewRow = dgvOWNERList.Rows(dgvOWNERList.CurrentRow.Index)

        ' Only the kana column is checked for DBNull and replaced with an empty string. The ID,
        ' name, kind and update time are converted directly, so a DBNull in any of them makes the
        ' conversion throw.
        sYanushiMst.SetYanushiMst(CInt(dr.Cells(colOWNER_ID.Name).Value), CStr(dr.Cells(colOWNER_MEI.Name).Value), CStr(IIf(IsDBNull(dr.Cells(colOWNER_MEI_KANA.Name).Value), String.Empty, dr.Cells(colOWNER_MEI_KANA.Name).Value)), CInt(dr.Cells(colOWNER_KBN.Name).Value), CStr(dr.Cells(colUPDATETIME.Name).Value))
    End Sub

    ''' <summary>
    ''' 家主画面表示変更時処理
    ''' </summary>
    ''' <param name="sender">呼出し元</param>
    ''' <param name="e">イベント</param>
    ''' <remarks>家主画面表示変更時</remarks>
    Private Sub FrmYanushiList_EnabledChanged(sender As Object, e As EventArgs) Handles MyBase.EnabledChanged
        ' Only the change to enabled triggers a search. When an entry form re-enables the list,
        ' inserts, updates and deletes show up at once; disabling does nothing.
        If Me.Enabled Then
            Me.btnSearch_Click(sender, e)
        End If
    End Sub

    Private Sub Form_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        ' Nothing is done until a child entry form has been created at least once.
        If IsNothing(_frmYanushi) Then
            Exit Sub
        End If
        If Me.Visible Then
            '親画面→この画面表示
            If _frmYanushi.IsDisposed = False Then
                ' When this list becomes visible, the child is shown only if the list's owner is
                ' visible too; otherwise it is hidden.
                If (CType(Me.Owner, System.Windows.Forms.Form)).Visible Then
                    _frmYanushi.Visible = True
                Else
                    _frmYanushi.Hide()
                End If
            End If
        Else
            '親画面←この画面表示
            If _frmYanushi.IsDisposed = False Then
                ' When this list becomes hidden, an open child's visibility is flipped: a hidden
                ' child is shown, and a visible one is hidden.
                If _frmYanushi.Visible = False Then
                    _frmYanushi.Visible = True
                Else
                    _frmYanushi.Hide()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' グリッドビューダブルクリック時処理
    ''' </summary>
    ''' <param name="sender">呼出し元</param>
    ''' <param name="e">イベント</param>
    ''' <remarks>グリッドビューダブルクリック時に実行</remarks>
    Private Sub DgvOWNERList_DoubleClick(sender As Object, e As EventArgs) Handles dgvOWNERList.DoubleClick
        Select Case intMode
            Case 0
                ' The check also refreshes sYanushiMst, so the struct passed to callers below
                ' matches the double-clicked row.
                If ChkSelectedDgvList() = True Then
                    '選択行が選択されている場合
                    '選択行のデータを取得
                    Dim dr As DataGridViewRow = dgvOWNERList.Rows(dgvOWNERList.CurrentRow.Index)

                    ' Callers are fed in three ways: some get the whole struct through their own
                    ' method, some get the ID and name text pasted into their fields, and some get
                    ' the struct plus the text.
                    If _frm.Name = "frmKeiyakuEnt" Then
                        _frmKeiyakuEnt.txtSokin_Edit(sYanushiMst)
                    ElseIf _frm.Name = "frmToiawaseEnt" Then
                        _frmToiawaseEnt.sYanushiMst = sYanushiMst
                        _frmToiawaseEnt.txtOWNER_ID.Text = CStr(dr.Cells(colOWNER_ID.Name).Value)
                        _frmToiawaseEnt.lblOWNER_MEI.Text = CStr(dr.Cells(colOWNER_MEI.Name).Value)
                    ElseIf _frm.Name = "frmSokinMeisai" Then
                        _frmSokinMeisai.sYanushiMst = sYanushiMst
                        _frmSokinMeisai.txtOwnerId.Text = CStr(dr.Cells(colOWNER_ID.Name).Value)
                        _frmSokinMeisai.lblOwnerMei.Text = CStr(dr.Cells(colOWNER_MEI.Name).Value)
                    ElseIf _frm.Name = "frmAtena" Then
                        _frmAtena.txtYanushi_ID_Edit(sYanushiMst)
                    ElseIf _frm.Name = "frmBukken_kensaku" Then
                        _frmBukken_kensaku.sYanushiMst = sYanushiMst
                        _frmBukken_kensaku.txtOWNER_ID.Text = CStr(dr.Cells(colOWNER_ID.Name).Value)
                        _frmBukken_kensaku.lblOWNER_MEI.Text = CStr(dr.Cells(colOWNER_MEI.Name).Value)
                    ElseIf _frm.Name = "frmBukkenEnt" Then
                        _frmBukkenEnt.sYanushiMst = sYanushiMst
                        ' _intKbn 1 fills the owner fields; any other value, including the default
                        ' -1, fills the KASHINUSHI fields.
                        If _intKbn = 1 Then
                            _frmBukkenEnt.txtOWNER_ID.Text = CStr(dr.Cells(colOWNER_ID.Name).Value)
                            _frmBukkenEnt.lblOWNER_MEI.Text = CStr(dr.Cells(colOWNER_MEI.Name).Value)
                        Else
                            _frmBukkenEnt.txtKASHINUSHI_ID.Text = CStr(dr.Cells(colOWNER_ID.Name).Value)
                            _frmBukkenEnt.lblKASHINUSHI_MEI.Text = CStr(dr.Cells(colOWNER_MEI.Name).Value)
                        End If
                    ElseIf _frm.Name = "frmBukkenList" Then
                        _frmBukkenList.sYanushiMst = sYanushiMst
                        _frmBukkenList.txtOWNER_ID.Text = CStr(dr.Cells(colOWNER_ID.Name).Value)
                        _frmBukkenList.lblOWNER_MEI.Text = CStr(dr.Cells(colOWNER_MEI.Name).Value)
                    ElseIf _frm.Name = "frmRoomEnt" Then
                        _frmRoomEnt.sYanushiMst = sYanushiMst
                        If _intKbn = 1 Then
                            _frmRoomEnt.txtOWNER_ID.Text = CStr(dr.Cells(colOWNER_ID.Name).Value)
                            _frmRoomEnt.lblOWNER_MEI.Text = CStr(dr.Cells(colOWNER_MEI.Name).Value)
                        Else
                            _frmRoomEnt.txtKASHINUSHI_ID.Text = CStr(dr.Cells(colOWNER_ID.Name).Value)
                            _frmRoomEnt.lblKASHINUSHI_MEI.Text = CStr(dr.Cells(colOWNER_MEI.Name).Value)
                        End If
                    ElseIf _frm.Name = "frmSokinrule" Then
                        _frmSokinrule.txtSokin_Edit(sYanushiMst)
                    ElseIf _frm.Name = "frmKaiyakuEnt" Then
                        _frmKaiyakuEnt.sYanushiMst = sYanushiMst
                        ' The row index, kind and add flag given to the constructor are passed on
                        ' unchanged together with the struct.
                        _frmKaiyakuEnt.setOwnId(_intKbn, _intRow, _blnAdd)
                    ElseIf _frm.Name = "frmSeikyushoMake" Then
                        ' These callers get only the ID and name text, not the struct.
                        _frmSeikyushoMake.txtSeikyuid.Text = CStr(dr.Cells(colOWNER_ID.Name).Value)
                        _frmSeikyushoMake.lblSeikyu.Text = CStr(dr.Cells(colOWNER_MEI.Name).Value)
                    ElseIf _frm.Name = "frmYanushiSeikyu" Then
                        _frmYanushiSeikyu.txtSEIKYUSAKI_ID.Text = CStr(dr.Cells(colOWNER_ID.Name).Value)
                        _frmYanushiSeikyu.lblSeikyu.Text = CStr(dr.Cells(colOWNER_MEI.Name).Value)
                    ElseIf _frm.Name = "frmYanushiSeikyuEnt" Then
                        _frmYanushiSeikyuEnt.txtSEIKYUSAKI_ID.Text = CStr(dr.Cells(colOWNER_ID.Name).Value)
                        _frmYanushiSeikyuEnt.lblSEIKYUSAKI_MEI.Text = CStr(dr.Cells(colOWNER_MEI.Name).Value)

                    ElseIf _frm.Name = "frmJishashiharaiList" Then '20220919 仕切書一覧
                        _frmJishashiharaiList.txtPAYEE_ID.Text = CStr(dr.Cells(colOWNER_ID.Name).Value)
                        _frmJishashiharaiList.lblPAYEE_MEI.Text = CStr(dr.Cells(colOWNER_MEI.Name).Value)
                    ElseIf _frm.Name = "frmJishashiharaiEnt" Then '20221007 仕切書入力
                        _frmJishashiharaiEnt.txtPAYEE_ID_Edit(sYanushiMst)
                    ElseIf _frm.Name = "frmYanushiNyukinList" Then
                        _frmYanushiNyukinList.txtSeikyusaki_id.Text = CStr(dr.Cells(colOWNER_ID.Name).Value)
                        _frmYanushiNyukinList.lblSeikyusaki.Text = CStr(dr.Cells(colOWNER_MEI.Name).Value)

                    ElseIf _frm.Name = "frmYanushiKozyoList" Then
                        _frmYanushiKozyoList.txtKOUJOSAKI_ID.Text = CStr(dr.Cells(colOWNER_ID.Name).Value)
                        _frmYanushiKozyoList.lblKOUJOSAKI_MEI.Text = CStr(dr.Cells(colOWNER_MEI.Name).Value)

                    ElseIf _frm.Name = "frmYanushiKozyoEnt" Then
                        _frmYanushiKozyoEnt.txtKOUJOSAKI_ID.Text = CStr(dr.Cells(colOWNER_ID.Name).Value)
                        _frmYanushiKozyoEnt.lblKOUJOSAKI_MEI.Text = CStr(dr.Cells(colOWNER_MEI.Name).Value)
                    ElseIf _frm.Name = "frmBukkenSokinList" Then
                        _frmBukkenSokinList.txtOWNER_ID.Text = CStr(dr.Cells(colOWNER_ID.Name).Value)
                        _frmBukkenSokinList.lblOWNER_MEI.Text = CStr(dr.Cells(colOWNER_MEI.Name).Value)

                    ElseIf _frm.Name = "frmBukkenNenkanSokinList" Then
                        _frmBukkenNenkanSokinList.txtOWNER_ID.Text = CStr(dr.Cells(colOWNER_ID.Name).Value)
                        _frmBukkenNenkanSokinList.lblOWNER_MEI.Text = CStr(dr.Cells(colOWNER_MEI.Name).Value)

                    ElseIf _frm.Name = "frmSokinShuturyoku" Then
                        ' _intKbn 1 fills the FROM end of the owner range; any other value fills
                        ' the TO end.
                        If _intKbn = 1 Then
                            _frmSokinShuturyoku_New.txtOWNER_ID_FROM.Text = CStr(dr.Cells(colOWNER_ID.Name).Value)
                            _frmSokinShuturyoku_New.lblOWNER_MEI_FROM.Text = CStr(dr.Cells(colOWNER_MEI.Name).Value)
                        Else
                            _frmSokinShuturyoku_New.txtOWNER_ID_TO.Text = CStr(dr.Cells(colOWNER_ID.Name).Value)
                            _frmSokinShuturyoku_New.lblOWNER_MEI_TO.Text = CStr(dr.Cells(colOWNER_MEI.Name).Value)
                        End If

                        'CR0042_家主返金対応_売上伝票控除_連携_20240301_ADD_START
                    ElseIf _frm.Name = "frmHenkinEnt" Then
                        _frmHenkinEnt.txtREPAYSAKI_ID.Text = CStr(dr.Cells(colOWNER_ID.Name).Value)
                        _frmHenkinEnt.lblREPAYSAKI_MEI.Text = CStr(dr.Cells(colOWNER_MEI.Name).Value)

                        'CR0042_家主返金対応_売上伝票控除_連携_20240301_ADD_END
                        'CR0046_連携データ対応_20240219_ADD START
                    ElseIf _frm.Name = "frmOshiraseList" Then
                        ' The owner ID is written to both TAISHO_NO and TAISHO_ID, along with the
                        ' name.
                        _frmOshiraseList.txtTAISHO_NO.Text = CStr(dr.Cells(colOWNER_ID.Name).Value)
                        _frmOshiraseList.lblTAISHO_MEI.Text = CStr(dr.Cells(colOWNER_MEI.Name).Value)
                        _frmOshiraseList.lblTAISHO_ID.Text = CStr(dr.Cells(colOWNER_ID.Name).Value)
                        'CR0046_連携データ対応_20240219_ADD END

                    End If
                    '親フォームを復帰
                    _frm.Enabled = True
                    ' Closed once the grid's double-click has finished: Mono's grid goes on to read the mouse
                    ' position from its window after this handler, and a window closed here is already gone.
                    BeginInvoke(New MethodInvoker(AddressOf Close))
                End If
            ' In maintenance mode, a double-click opens the selected owner for update exactly as
            ' the update button does.
            Case Else
                If ChkSelectedDgvList() = True Then
                    '前回検索結果データ行を更新
                    lblRow.Text = dgvOWNERList.CurrentRow.Cells(0).Value
                    _frmYanushi = New frmYanushi(Me, 2, sYanushiMst.OWNERID)
                    '一覧画面の子画面として表示
                    _frmYanushi.Owner = Me
                    _frmYanushi.Show()
                    _frmYanushi.Activate()
                    '親フォームを操作不可にする
                    Me.Enabled = False
                End If
        End Select
    End Sub

    ''' <summary>
    ''' テキストボックスのKeyPressイベント
    ''' </summary>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        'Enterキーでフォーカス移動
        Dim cmnClass As New Common
        ' The Enter handling is delegated to Common, with a new instance created for each
        ' keystroke.
        cmnClass.TextBox_KeyPress(sender, e)
    End Sub
    ''' <summary>
    ''' Attached in Load to text boxes whose ImeMode is Disable; the handling itself is in
    ''' Common.NumericText_KeyPress.
    ''' </summary>
    Private Sub NumericText_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        'Enterキーでフォーカス移動
        Dim cmnClass As New Common
        cmnClass.NumericText_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' ソートされた場合、前回選択位置を表示する
    ''' </summary>
    Private Sub dgvOWNERList_Sorted(sender As Object, e As EventArgs) Handles dgvOWNERList.Sorted
        ' After a user sort, the row whose first cell equals lblRow becomes current, so the chosen
        ' owner stays under the cursor.
        For i As Integer = 0 To dgvOWNERList.Rows.Count - 1
            If lblRow.Text = dgvOWNERList.Rows(i).Cells(0).Value Then
                dgvOWNERList.CurrentCell = dgvOWNERList(0, i)
                Exit For
            End If
        Next
        ' The stored value is reset after the first sort, so later sorts restore nothing until a
        ' cell click stores a row again.
        lblRow.Text = CStr(-1)
    End Sub

    ''' <summary>
    ''' CellClick 処理
    ''' </summary>
    Private Sub dgvOWNERList_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvOWNERList.CellClick
        '単一選択の場合、選択行番号を保持しておく
        If dgvOWNERList.SelectedRows.Count = 1 Then
            ' The first cell of the clicked row is kept only while exactly one row is selected.
            ' The search and the sort use this value to reselect that row.
            lblRow.Text = dgvOWNERList.CurrentRow.Cells(0).Value
        End If
    End Sub
#Region "変数定義"

    ''' <summary>
    ''' Filled from the constructor's optional arguments and read only by the picker-mode
    ''' double-click.
    ''' </summary>
    Private _intKbn As Integer
    Private _intRow As Integer
    Private _blnAdd As Boolean
#End Region

End Class
