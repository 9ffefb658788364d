' Searches contracts whose renewal notice date falls in an entered range, optionally for one
' KYS_ID, and lists them in a grid with check boxes. From there the user can export the grid to
' CSV or send the checked KEIYAKU_IDs to repKeiyakuKoshin to issue renewal notices. Load clears
' the screen and keeps the CSV button, output button and grid disabled until a search returns
' rows. The output path collects checked IDs into _arrKeiyakuIdList and runs the report on a
' background task while the form is disabled. Built with mode 1, the form fills the start date
' from configuration and searches on load, and the parent form passed in is re-enabled when this
' form closes or is disposed.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Text
Imports log4net

Public Class frmKeiyakuKoshin
    ''' <summary>
    ''' Parent form given to the constructor; BtnEnd_Click and Frm_Disposed re-enable it.
    ''' </summary>
    Dim _frm As Form
    ''' <summary>
    ''' Defaults to -1 from the constructor; Load checks only for the value 1, which triggers the
    ''' automatic search.
    ''' </summary>
    Private _Mode As Integer
    ''' <summary>
    ''' Holds the designer caption, used as the title of every message box and as the screen name in
    ''' operation logs.
    ''' </summary>
    Dim _strDefaultFormText As String
    ''' <summary>
    ''' Name passed to CreateCustomLog in Load, in the search handler and in the output handler.
    ''' </summary>
    Private ReadOnly _log4netLogName As String = "契約更新印刷"
    ''' <summary>
    ''' Backing field for ShowKYSKensaku; while it is True, btnKysSearch_Click does not open another
    ''' search window.
    ''' </summary>
    Dim _ShowKYSKensaku As Boolean = False
    ''' <summary>
    ''' Read by the Sorted handler to put the current cell back on the same contract after a column
    ''' sort.
    ''' </summary>
    Dim intKeiyakuId As Integer = -1    '_契約ID

    'データグリッド内のCSV出力情報用バッファ
    Private _arrKeiyakuIdList As New ArrayList      '契約IDリスト

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    Public Sub New(ByVal frmOya As Form, Optional ByVal mode As Integer = -1)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        '親フォームを取得
        _frm = frmOya
        ' Stored for Load, which runs after the constructor and reads this value.
        _Mode = mode
        ' Read after InitializeComponent so it holds the caption set in the designer.
        _strDefaultFormText = Me.Text

        '物件番号、物件名、部屋番号、契約者名列の凍結
        For i As Integer = 0 To Me.dgvKeiyakuKoshinList.Columns.Item("colKYS_MEI").Index
            ' Freezes every column from index 0 through colKYS_MEI's own index, so it depends on
            ' the designer column order; if colKYS_MEI sits at index 4, columns 0 to 4 stay fixed
            ' during horizontal scrolling.
            dgvKeiyakuKoshinList.Columns.Item(i).Frozen = True
        Next

    End Sub

    ''' <summary>
    ''' 契約更新印刷画面LOAD事前処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FrmKeiyakuKoshin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '画面表示位置を左上に移動
        Me.Top = 1
        Me.Left = 1

        ''関数キー設定
        Me.KeyPreview = True     '**重要**
        ' KeyPreview lets this form-level KeyDown handler see keys before the focused control
        ' does.
        AddHandler Me.KeyDown, AddressOf FrmKeiyakuKoshin_KeyDown

        ''テキストボックス初期設定
        For Each ctlTxt As Control In Me.Controls
            ' Only direct children of the form are scanned, so text boxes placed inside panels or
            ' group boxes get neither KeyPress handler.
            If TypeOf ctlTxt Is TextBox Then
                ' ImeMode.Disable acts as the marker for numeric-only boxes; any other IME setting
                ' gets the general text filter.
                If DirectCast(ctlTxt, TextBox).ImeMode = ImeMode.Disable Then
                    '数値項目のみのテキストボックスの場合
                    AddHandler DirectCast(ctlTxt, TextBox).KeyPress, AddressOf NumericText_KeyPress
                Else
                    '文字列項目の場合
                    AddHandler DirectCast(ctlTxt, TextBox).KeyPress, AddressOf TextBox_KeyPress
                End If
            End If
        Next

        '-----------------------------------------------------------------------------------------
        '画面個別カスタムログのセット
        CreateCustomLog(_log4netLogName)

        '-----------------------------------------------------------------------------------------
        '画面初期表示処理
        Call ClearDisp()
        ' The grid's current DataTable is cleared and bound again, so the designer columns stay
        ' while the rows are emptied.
        Dim dtCurrent As DataTable = CType(Me.dgvKeiyakuKoshinList.DataSource, DataTable)
        ClearDataGridList(dtCurrent)
        Me.dgvKeiyakuKoshinList.DataSource = dtCurrent

        ' Output actions and the grid stay disabled until a search returns at least one row.
        Me.btnCsv.Enabled = False
        Me.btnOutput.Enabled = False
        Me.dgvKeiyakuKoshinList.Enabled = False
        Me.txtRENEW_NOTICE_YOTEI_DATE_FROM.Focus()

        '-----------------------------------------------------------------------------------------
        'メニュー操作で、自動実行の場合
        If _Mode = 1 Then

            ' The Koshin_kigen app setting is read as a day count added to today; a setting of 30
            ' puts the date 30 days from now in the start box, with the end left blank.
            Me.txtRENEW_NOTICE_YOTEI_DATE_FROM.Text = CStr(Today().AddDays(CDbl(System.Configuration.ConfigurationManager.AppSettings.Get("Koshin_kigen"))))

            ' Runs the same search handler as the button, including its input checks and operation
            ' logging.
            Call btnSearch_Click(sender, e)
        End If

    End Sub

    ''' <summary>
    ''' 画面キー押下処理（エンターキーでフォーカス移動する処理）
    ''' </summary>
    Private Sub FrmKeiyakuKoshin_KeyDown(sender As Object, e As KeyEventArgs)

        ' The active control's ToString text decides whether Enter is left alone for grid
        ' controls.
        Dim ctlCurrent As Control = Me.ActiveControl
        Dim strActive As String = ""
        If ctlCurrent IsNot Nothing Then
            strActive = ctlCurrent.ToString
        End If

        'エンターキーの処理（ただし、DataGridViewの場合はスルー処理）
        If strActive.Contains("DataGridView") Or strActive.Contains("dgv") Then
            '処理なし（スルー）
        Else
            ' Enter works like Tab and Shift+Enter like Shift+Tab, because ProcessTabKey moves
            ' forward when its argument is True; Handled keeps the Enter key from reaching the
            ' control.
            If e.KeyCode = Keys.Enter Then
                ProcessTabKey(Not e.Shift)
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' テキスト入力制御処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' A new Common instance handles each key press; the rule for which characters are allowed
        ' lives there.
        Dim cmnRef As New Common
        Call cmnRef.TextBox_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' テキスト入力制御処理（数値のみ）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub NumericText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim cmnRef As New Common
        Call cmnRef.NumericText_KeyPress(sender, e)

    End Sub

    ''' <summary>
    ''' 画面クリア処理
    ''' </summary>
    Private Sub ClearDisp()
        ' Matches by a substring of the control name, so any direct child whose name contains
        ' "txt" or "lbl" is blanked.
        For Each ctl As Control In Me.Controls
            If ctl.Name.Contains("txt") Then
                ctl.Text = Nothing
            End If
            If ctl.Name.Contains("lbl") Then
                ctl.Text = Nothing
            End If
            If ctl.Name.Contains("dgv") Then
                ctl.Controls.Clear()
            End If
        Next

    End Sub

    ''' <summary>
    ''' 契約者ID検証
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub txtKYS_ID_Validating(sender As Object, e As CancelEventArgs) Handles txtKYS_ID.Validating

        ' A blank ID is accepted and clears the name label, so the search then runs without a
        ' KYS_ID filter.
        If String.IsNullOrWhiteSpace(Me.txtKYS_ID.Text) Then
            lblKYS_MEI.Text = ""
            Exit Sub
        End If

        ' GetKYSMei is called with the box's integer value; an empty or blank result is treated as
        ' no such record.
        Dim ctlRef As New CommonControl
        Dim mobjMsg As New CommonMsg
        '契約者マスタ存在チェック
        Dim strKYS_MEI As String = ctlRef.GetKYSMei(CInt(Me.txtKYS_ID.Text), 0)

        If String.IsNullOrWhiteSpace(strKYS_MEI) Then
            Me.lblKYS_MEI.Text = ""
            mobjMsg.DispMsg("E0100", _strDefaultFormText, Me.txtKYS_ID.Text, "契約者マスタ")
            ' Cancelling the Validating event keeps focus in the box until a known ID is entered
            ' or the box is emptied.
            e.Cancel = True
            Me.txtKYS_ID.SelectAll()
        Else
            Me.lblKYS_MEI.Text = strKYS_MEI
        End If
    End Sub

    ''' <summary>
    ''' 契約者検索押下処理（契約検索画面を表示する処理）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnKysSearch_Click(sender As Object, e As EventArgs) Handles btnKysSearch.Click

        ' A new frmKYSList is opened only when none is marked as showing; this form is disabled
        ' either way, and a choice made there comes back through txtKYS_ID_Edit.
        If Me.ShowKYSKensaku = False Then
            '契約者検索モーダレスフォームの初期表示
            Dim frmSub As New frmKYSList(Me, 0, -1, -1, False) With {
                .Owner = Me
            }
            frmSub.Show()
            frmSub.Activate()
        End If

        '入力不可
        Me.Enabled = False

    End Sub

    ''' <summary>
    ''' 契約者検索画面の表示状態
    ''' </summary>
    Public Property ShowKYSKensaku As Boolean
        Get
            Return _ShowKYSKensaku
        End Get
        Set(value As Boolean)
            _ShowKYSKensaku = value
        End Set
    End Property

    ''' <summary>
    ''' 契約者検索画面から値を受取り編集する
    ''' </summary>
    ''' <param name="KYSMst"></param>
    Public Sub txtKYS_ID_Edit(ByVal KYSMst As Object)
        'オブジェクトから項目取得
        Me.txtKYS_ID.Text = CStr(KYSMst.KYSID)
        ' KYSMst is late bound, so any object passed in must expose KYSID and KYSMei members; the
        ' label is set directly here, without the master lookup done in Validating.
        Me.lblKYS_MEI.Text = CStr(KYSMst.KYSMei)
    End Sub

    ''' <summary>
    ''' 検索処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BtnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        '変数宣言
        Dim msgRef As New CommonMsg
        Dim SQL As New StringBuilder
        Dim dtParam As DataTable
        Dim dt As DataTable
        Dim strSQL As String

        '-----------------------------------------------------------------------------------------
        '画面個別カスタムログのセット
        CreateCustomLog(_log4netLogName)
        'ADO.net とのログ連携（SQL文の実行内容をログ出力できる設定）
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)

        '-----------------------------------------------------------------------------------------
        '操作ログの出力

        If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "検索処理開始")) = False Then
            ' If writing the operation log fails, the search stops before any input is checked.
            Exit Sub
        End If

        Try
            '-----------------------------------------------------------------------------------------
            '入力項目チェック
            If Not ChkSerchExec() Then
                Exit Sub
            End If

            'パラメータ設定処理
            dtParam = CreateParamDataTable()

            ' Column aliases such as KEIYAKU_CLASS_CD and KEIYAKU_STATUS carry display names from
            ' M_KBN rather than the raw codes.
            SQL.Append("SELECT")
            SQL.Append(" 1 AS CHECKBOX")
            SQL.Append(" ,BUKKEN_NO")
            SQL.Append(" ,BUKKEN_MEI")
            SQL.Append(" ,ROOM_NO")
            SQL.Append(" ,KYS_MEI")
            SQL.Append(" ,f.KBN_MEI AS KEIYAKU_CLASS_CD")
            SQL.Append(" ,g.KBN_MEI AS KEIYAKU_STATUS")
            SQL.Append(" ,FORMAT(KEIYAKU_DATE, 'yyyy/MM/dd') AS KEIYAKU_DATE")
            SQL.Append(" ,FORMAT(KEIYAKU_KIKAN_FROM, 'yyyy/MM/dd') AS KEIYAKU_KIKAN_FROM")
            SQL.Append(" ,FORMAT(KEIYAKU_KIKAN_TO, 'yyyy/MM/dd') AS KEIYAKU_KIKAN_TO")
            SQL.Append(" ,FORMAT(RENEW_NOTICE_YOTEI_DATE, 'yyyy/MM/dd') AS RENEW_NOTICE_YOTEI_DATE")
            SQL.Append(" ,h.SEIKYU_GAKU AS RENEWAL_FEE")
            SQL.Append(" ,i.HOSHO_GYS_MEI")
            SQL.Append(" ,a.KEIYAKU_ID")
            SQL.Append(" FROM")
            ' Subquery a keeps only the row with the highest KY_SEQ for each KEIYAKU_ID (for
            ' KY_SEQ 1 and 2 only 2 survives), then ranks those per BUKKEN_ID and ROOM_ID by
            ' KEIYAKU_KIKAN_TO descending; the later rank = 1 filter keeps only the latest-ending
            ' contract for each room.
            SQL.Append("  (SELECT *, ROW_NUMBER() OVER (PARTITION BY BUKKEN_ID, ROOM_ID ORDER BY KEIYAKU_KIKAN_TO DESC) rank FROM T_KEIYAKU WHERE NOT EXISTS (SELECT 1 FROM T_KEIYAKU SUB WHERE T_KEIYAKU.KEIYAKU_ID = SUB.KEIYAKU_ID AND T_KEIYAKU.KY_SEQ < SUB.KY_SEQ)) a")
            ' Together with the later b.KEIYAKU_ID IS NULL test, this left join removes contracts
            ' that have a cancel row for the same KEIYAKU_ID and KY_SEQ.
            SQL.Append("  LEFT JOIN T_KEIYAKU_CANCEL b ON a.KEIYAKU_ID = b.KEIYAKU_ID AND a.KY_SEQ = b.KY_SEQ")
            SQL.Append("  INNER JOIN T_BUKKEN c ON a.BUKKEN_ID = c.BUKKEN_ID")
            SQL.Append("  INNER JOIN T_ROOM d ON a.ROOM_ID = d.ROOM_ID AND a.BUKKEN_ID = d.BUKKEN_ID")
            SQL.Append("  INNER JOIN M_KYS e ON a.KYS_ID = e.KYS_ID")
            ' M_KBN is joined twice with different KBN_KIND values to turn two code columns into
            ' names; as left joins, they keep rows whose code has no entry and show a null name.
            SQL.Append("  LEFT JOIN (SELECT KBN_CD, KBN_MEI FROM M_KBN WHERE KBN_KIND = 19) f ON a.KEIYAKU_CLASS_CD = f.KBN_CD")
            SQL.Append("  LEFT JOIN (SELECT KBN_CD, KBN_MEI FROM M_KBN WHERE KBN_KIND = 18) g ON a.KEIYAKU_STATUS = g.KBN_CD")
            ' Only T_KEIYAKU_SEIKYU_NEXT rows with NYUKIN_CLASS 3 are joined, and their
            ' SEIKYU_GAKU becomes RENEWAL_FEE; without a match the fee is null.
            SQL.Append("  LEFT JOIN (SELECT z.KEIYAKU_ID, z.KY_SEQ, z.NYUKIN_CLASS, z.SEIKYU_GAKU FROM T_KEIYAKU_SEIKYU_NEXT z")
            SQL.Append("              WHERE z.NYUKIN_CLASS = 3 ) h")
            SQL.Append("         On a.KEIYAKU_ID = h.KEIYAKU_ID AND a.KY_SEQ = h.KY_SEQ")
            SQL.Append("  LEFT JOIN M_HOSHO_GYS i On a.HOSHO_GYS_ID = i.HOSHO_GYS_ID")
            SQL.Append(" WHERE a.DFG = 0")
            SQL.Append(" AND rank = 1")
            SQL.Append(" AND KEIYAKU_RENEW_FLG = 1")
            SQL.Append(" AND b.KEIYAKU_ID Is NULL")
            ' Each optional condition is added only when its box is non-blank, the same tests that
            ' add parameters below, so every placeholder in the text gets a parameter; dates are
            ' compared as yyyy/MM/dd text, so the time of day plays no part.
            SQL.Append(If(String.IsNullOrWhiteSpace(Me.txtRENEW_NOTICE_YOTEI_DATE_FROM.Text), "", " AND FORMAT(RENEW_NOTICE_YOTEI_DATE, 'yyyy/MM/dd') >= @RENEW_NOTICE_YOTEI_DATE_FROM "))
            SQL.Append(If(String.IsNullOrWhiteSpace(Me.txtRENEW_NOTICE_YOTEI_DATE_TO.Text), "", " AND FORMAT(RENEW_NOTICE_YOTEI_DATE, 'yyyy/MM/dd') <= @RENEW_NOTICE_YOTEI_DATE_TO "))
            SQL.Append(If(String.IsNullOrWhiteSpace(Me.txtKYS_ID.Text), "", " AND a.KYS_ID = @KYS_ID"))
            SQL.Append(" ORDER BY a.BUKKEN_ID, ROOM_NO, KEIYAKU_DATE")

            '更新通知予定日（FRON-TO）パラメータセット
            If Not String.IsNullOrWhiteSpace(Me.txtRENEW_NOTICE_YOTEI_DATE_FROM.Text) Then
                ' The date box's Value is formatted to yyyy/MM/dd and sent as a DateTime
                ' parameter.
                AddParamDataTable(dtParam, "@RENEW_NOTICE_YOTEI_DATE_FROM", SqlDbType.DateTime, Format(Me.txtRENEW_NOTICE_YOTEI_DATE_FROM.Value, "yyyy/MM/dd"))
            End If
            If Not String.IsNullOrWhiteSpace(Me.txtRENEW_NOTICE_YOTEI_DATE_TO.Text) Then
                AddParamDataTable(dtParam, "@RENEW_NOTICE_YOTEI_DATE_TO", SqlDbType.DateTime, Format(Me.txtRENEW_NOTICE_YOTEI_DATE_TO.Value, "yyyy/MM/dd"))
            End If

            '契約者ID
            If Not String.IsNullOrWhiteSpace(Me.txtKYS_ID.Text) Then
                ' Sent as an Int parameter; a non-blank value has already passed the Validating
                ' lookup.
                AddParamDataTable(dtParam, "@KYS_ID", SqlDbType.Int, Me.txtKYS_ID.Text)
            End If

            'SQL実行
            '砂時計表示
            Cursor.Current = Cursors.WaitCursor

            ' Uses the overload without parameters when none were added; otherwise
            ' mdlCommandTextWithParameters supplies the text written to the log.
            If dtParam.Rows.Count = 0 Then
                dt = GetDataTable(SQL.ToString())
                strSQL = SQL.ToString()
            Else
                dt = GetDataTable(SQL.ToString(), dtParam)
                strSQL = mdlCommandTextWithParameters
            End If

            'SQL文実行内容をログ出力
            log.Info(strSQL)

            ' Only a non-empty result replaces the grid's source; an empty result leaves the old
            ' source to be cleared below.
            If dt.Rows.Count > 0 Then
                'グリッドを画面に展開
                Me.dgvKeiyakuKoshinList.DataSource = dt
            Else
                '-----------------------------------------------------------------------------------------
                '操作ログの出力

                If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "表示するデータがありません。")) = False Then
                    Exit Sub
                End If
                'グリッドをクリア
                Dim dtCurrent As DataTable = CType(Me.dgvKeiyakuKoshinList.DataSource, DataTable)
                ' Clears rows left by an earlier search so an empty result shows an empty grid.
                ClearDataGridList(dtCurrent)
                Me.dgvKeiyakuKoshinList.DataSource = dtCurrent

                'メッセージを表示
                msgRef.DispMsg("I0001", _strDefaultFormText)
                ' Disabled again so CSV and output cannot act on rows from an earlier search.
                Me.btnCsv.Enabled = False
                Me.btnOutput.Enabled = False
                Me.dgvKeiyakuKoshinList.Enabled = False

                Exit Sub
            End If

            ' Clears the selection the new binding leaves, then enables the output actions because
            ' rows exist.
            Me.dgvKeiyakuKoshinList.ClearSelection()
            Me.btnCsv.Enabled = True
            Me.btnOutput.Enabled = True
            Me.dgvKeiyakuKoshinList.Enabled = True
            ' strSQL is reused for the count message; 12 rows give "12件取得".
            strSQL = dt.Rows.Count & "件取得"

            '-----------------------------------------------------------------------------------------
            '操作ログの出力

            If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, strSQL)) = False Then
                Exit Sub
            End If

            Cursor.Current = Cursors.Default

        Catch ex As Exception

            '検索結果の取得に失敗しました。
            msgRef.DispMsg("E0028", Me._strDefaultFormText, "契約情報の取得")
            ' Only the stack trace is logged; the user sees the generic E0028 message.
            log.Error(ex.StackTrace)

            Cursor.Current = Cursors.Default

        End Try
    End Sub

    ''' <summary>
    ''' 検索項目チェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ChkSerchExec()
        ' At least one of the two notice dates must be entered; when both are present, the start
        ' must not be later than the end.
        Dim ctlRef As New CommonControl
        Dim mobjMsg As New CommonMsg
        If (String.IsNullOrWhiteSpace(Me.txtRENEW_NOTICE_YOTEI_DATE_FROM.Text) And String.IsNullOrWhiteSpace(Me.txtRENEW_NOTICE_YOTEI_DATE_TO.Text)) Then
            'E0002（必須入力）
            mobjMsg.DispMsg("E0002", Me._strDefaultFormText, "更新通知予定日")
            Me.txtRENEW_NOTICE_YOTEI_DATE_FROM.Focus()
            Return False
        Else
            If Not String.IsNullOrWhiteSpace(Me.txtRENEW_NOTICE_YOTEI_DATE_FROM.Text) And
               Not String.IsNullOrWhiteSpace(Me.txtRENEW_NOTICE_YOTEI_DATE_TO.Text) Then

                ' Both sides are zero-padded yyyy/MM/dd strings with year, month and day in that
                ' order, so string comparison follows date order.
                If Format(Me.txtRENEW_NOTICE_YOTEI_DATE_FROM.Value, "yyyy/MM/dd") > Format(Me.txtRENEW_NOTICE_YOTEI_DATE_TO.Value, "yyyy/MM/dd") Then
                    'E0101(大小チェック)
                    mobjMsg.DispMsg("E0101", Me._strDefaultFormText, "更新通知予定日")
                    Me.txtRENEW_NOTICE_YOTEI_DATE_TO.Focus()
                    Return False
                End If
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' 画面クリアボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BtnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click

        ' Same reset as Load: blank the inputs, empty the grid and disable the output actions.
        Call ClearDisp()
        Dim dtCurrent As DataTable = CType(Me.dgvKeiyakuKoshinList.DataSource, DataTable)
        ClearDataGridList(dtCurrent)
        Me.dgvKeiyakuKoshinList.DataSource = dtCurrent

        '-----------------------------------------------------------------------------------------
        'コントロール制御
        Me.btnCsv.Enabled = False
        Me.btnOutput.Enabled = False
        Me.dgvKeiyakuKoshinList.Enabled = False
    End Sub

    ''' <summary>
    ''' 全選択ボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BtnSentaku_Click(sender As Object, e As EventArgs) Handles btnSentaku.Click
        ' Runs over every grid row; with zero rows the loop is 0 To -1 and does nothing.
        Dim intRows As Integer = Me.dgvKeiyakuKoshinList.Rows.Count - 1
        For i = 0 To intRows
            Me.dgvKeiyakuKoshinList.Rows(i).Cells("colCheck").Value = True
        Next
    End Sub

    ''' <summary>
    ''' 全解除ボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BtnKaijo_Click(sender As Object, e As EventArgs) Handles btnKaijo.Click
        ' Mirror of the select-all loop, setting every check cell to False.
        Dim intRows As Integer = Me.dgvKeiyakuKoshinList.Rows.Count - 1
        For i = 0 To intRows
            Me.dgvKeiyakuKoshinList.Rows(i).Cells("colCheck").Value = False
        Next
    End Sub

    ''' <summary>
    ''' 契約更新対象のデータの取得（契約更新案内帳票発行用）
    ''' </summary>
    Private Function ChkHakkoSelectedDgvList() As Boolean
        '変数宣言
        Dim msgRef As New CommonMsg

        ' The ID list is rebuilt on each call, so rows unchecked since an earlier run drop out.
        Dim rowMei As Integer = Me.dgvKeiyakuKoshinList.Rows.Count - 1
        _arrKeiyakuIdList.Clear()

        ' The check cell's value is used directly as the condition, and KEIYAKU_ID is parsed to
        ' Integer; IDs are added in the grid's current row order, which follows any sort.
        For i = 0 To rowMei

            'チェックボックスがONの場合
            If Me.dgvKeiyakuKoshinList.Rows(i).Cells("colCheck").Value Then

                '契約IDのセット
                _arrKeiyakuIdList.Add(Integer.Parse(Me.dgvKeiyakuKoshinList.Rows(i).Cells("colKEIYAKU_ID").Value))
            End If
        Next

        'データ無しの場合
        If _arrKeiyakuIdList.Count = 0 Then
            'データを選択してください
            msgRef.DispMsg("E0019", Me._strDefaultFormText)
            ' With nothing checked, the caller gets False and no report is started.
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' CSV出力処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnCsv_Click(sender As Object, e As EventArgs) Handles btnCsv.Click

        Dim cmnRef As New Common
        ' The grid control itself is handed to OutPutCsv along with the caption used as the title.
        Call cmnRef.OutPutCsv(dgvKeiyakuKoshinList, Me._strDefaultFormText, True, 1)

    End Sub

    ''' <summary>
    ''' 画面閉じる処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        Me.Close()
        ' Re-enables the parent after this form closes, so the parent becomes usable again.
        Me._frm.Enabled = True
    End Sub

    ''' <summary>
    ''' フォームDispose処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub Frm_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        ' Also runs when the form is disposed without the close button, so the parent is
        ' re-enabled in that case as well.
        Me.Close()
        Me._frm.Enabled = True
    End Sub

    ''' <summary>
    ''' DataGridView のセルコンテンツをクリック処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub DgvKeiyakuKoshinList_CellMouseUp(
        sender As Object,
        e As DataGridViewCellMouseEventArgs) _
        Handles dgvKeiyakuKoshinList.CellMouseUp

        ' RowIndex -1 is the header row, so clicks on column headers are ignored.
        If e.RowIndex >= 0 Then
            ' Only clicks in column 0 while the current cell is also in column 0 flip the check
            ' value here.
            If dgvKeiyakuKoshinList.CurrentCellAddress.X = 0 AndAlso e.ColumnIndex = 0 Then

                'チェックボックスがONの時
                If CBool(dgvKeiyakuKoshinList.Item(e.ColumnIndex, e.RowIndex).Value) Then
                    ' The value is flipped by hand, and CommitEdit below writes it right away
                    ' instead of when the cell loses focus.
                    dgvKeiyakuKoshinList.Item(e.ColumnIndex, e.RowIndex).Value = False
                Else
                    dgvKeiyakuKoshinList.Item(e.ColumnIndex, e.RowIndex).Value = True
                End If

                'チェックボックスの値を確定する
                dgvKeiyakuKoshinList.CommitEdit(DataGridViewDataErrorContexts.Commit)

            End If
        End If

    End Sub

    ''' <summary>
    ''' 行選択処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub dgvKeiyakuKoshinList_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKeiyakuKoshinList.CellClick

        '行が無かったら終了(列見出しをクリック 等）
        If Me.dgvKeiyakuKoshinList.CurrentRow Is Nothing Then Exit Sub

        ' intKeiyakuId holds the KEIYAKU_ID of the clicked row. It stays -1 until a row
        ' is clicked.
        intKeiyakuId = CInt(Me.dgvKeiyakuKoshinList.CurrentRow.Cells("colKEIYAKU_ID").Value)    '_契約ID

    End Sub

    ''' <summary>
    ''' 行選択後ソート対応
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub dgvKeiyakuKoshinList_Sorted(ByVal sender As Object, ByVal e As EventArgs) Handles dgvKeiyakuKoshinList.Sorted
        For i = 0 To dgvKeiyakuKoshinList.Rows.Count - 1
            ' Looks for the row with the remembered KEIYAKU_ID and makes it current in the same
            ' column; if the ID is still -1 or not found, the current cell stays as it is.
            If intKeiyakuId = dgvKeiyakuKoshinList.Rows(i).Cells("colKEIYAKU_ID").Value Then
                dgvKeiyakuKoshinList.CurrentCell = dgvKeiyakuKoshinList(dgvKeiyakuKoshinList.CurrentCell.ColumnIndex, i)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' 契約更新案内の発行処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Async Sub btnOutput_Click(sender As Object, e As EventArgs) Handles btnOutput.Click
        'メッセージの表示
        Dim cmnRef As New CommonMsg

        ' Fills _arrKeiyakuIdList from the checked rows; without at least one checked row no
        ' report is built.
        If ChkHakkoSelectedDgvList() = False Then
            Exit Sub
        End If

        '-----------------------------------------------------------------------------------------
        '画面個別カスタムログのセット
        CreateCustomLog(_log4netLogName)
        'ADO.net とのログ連携（SQL文の実行内容をログ出力できる設定）
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)

        '-----------------------------------------------------------------------------------------
        'データがある場合、帳票用データ出力処理を実行

        '数量カウント用添え字宣言
        Dim kensu As Integer

        Try
            '-----------------------------------------------------------------------------------------
            '印刷処理
            Dim repHakko As New repKeiyakuKoshin(_arrKeiyakuIdList)

            ' The form is disabled before the await and re-enabled in Finally, so it is usable
            ' again after both success and failure.
            Me.Enabled = False

            '帳票出力
            Await Task.Run(Sub()
                               ' OutPut runs on a thread-pool thread so the UI thread stays free;
                               ' the report object was built with the ID list just collected.
                               kensu = repHakko.OutPut()
                           End Sub)

        Catch ex As Exception

            '帳票発行処理に失敗しました。
            cmnRef.DispMsg("E0028", Me._strDefaultFormText, "契約更新案内発行")
            ' Only the stack trace is logged, and the message names the renewal-notice issuing
            ' step.
            log.Error(ex.StackTrace)

        Finally
            Me.Enabled = True
        End Try

    End Sub
End Class
