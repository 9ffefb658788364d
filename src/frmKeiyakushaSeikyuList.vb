' Lists individual billing records for search, export, maintenance and invoice issuing. The load
' handler wires key and text-box handlers, fills the two flag combos and clears the screen. The
' search button builds a parameterized SQL query from whichever criteria are filled in and binds
' it to dgvSeikyuList. Update, delete and double-click read the selected row's SEIKYU_ID and open
' frmKeiyakushaSeikyuEnt, and lblRow carries the last chosen row's key across searches and sorts.
' Lookup forms for billing target and property disable this form and return values through the
' public _Edit methods. The issue button collects checked rows and runs the report on a background
' task.
Imports System.Reflection
Imports System.Text
Imports log4net
Public Class frmKeiyakushaSeikyuList

  Private ReadOnly intMode As Integer
  ''' <summary>
  ''' Passed to CreateCustomLog on load, before each search and before each issue run.
  ''' </summary>
  Private ReadOnly _log4netLogName As String = "個別請求一覧"

  Public Sub New(ByVal frmOya As Form, mode As Integer)
    intMode = mode

    ' この呼び出しはデザイナーで必要です。
    InitializeComponent()

    ' InitializeComponent() 呼び出しの後で初期化を追加します。

    _frm = frmOya
    ' Read only after InitializeComponent has set the caption; it is the screen name given to
    ' every DispMsg and CreateOperationLog call here.
    _strDefaultFormText = Me.Text
  End Sub

  Private _frm As Form
  Private _strDefaultFormText As String
  ''' <summary>
  ''' When True, BtnSeikyusakiSearch_Click opens no new frmKYSList but still disables this form.
  ''' </summary>
  Private _ShowKYSKensaku As Boolean = False
  ''' <summary>
  ''' -1 until ChkSelectedDgvList succeeds; it then holds the current row's SEIKYU_ID, which is
  ''' passed to frmKeiyakushaSeikyuEnt for update or delete.
  ''' </summary>
  Private _seikyuID As Integer = -1
  ''' <summary>
  ''' Refilled by ChkHakkoSelectedDgvList with the SEIKYU_ID of each checked row and handed to the
  ''' report parameters; it is cleared at the start of each fill, so an earlier selection never
  ''' carries into a new issue run.
  ''' </summary>
  Private _arrSeikyuIdList As New ArrayList
  ''' <summary>
  ''' Holds the most recently opened entry form; each insert, update, delete or double-click
  ''' replaces the reference.
  ''' </summary>
  Private _frmKeiyakushaSeikyuEnt As frmKeiyakushaSeikyuEnt

  Public Property sKYSMst As CommonStruct.KYSMst = Nothing

  Public Property ShowKYSKensaku() As Boolean
    Get
      Return _ShowKYSKensaku
    End Get
    Set(ByVal value As Boolean)
      _ShowKYSKensaku = value
    End Set
  End Property

  '----------------------------------------------------------------------
  ' フォームマスクのDisposeイベント
  '----------------------------------------------------------------------
  Private Sub Frm_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
    Me.Close()
  End Sub

  '----------------------------------------------------------------------
  ' 終了ボタンクリック時の処理
  '----------------------------------------------------------------------
  Private Sub BtnEnd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEnd.Click
    '画面を閉じる
    Me.Close()
  End Sub

  '----------------------------------------------------------------------
  ' フォームロード時の処理
  '----------------------------------------------------------------------
  Private Sub FrmKeiyakushaSeikyuList_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
    '----------------------------------------------
    ' 画面初期設定
    '----------------------------------------------
    '画面位置を上部に
    Me.Top = 1
    ' The form is placed at the top-left corner of the screen on every load.
    Me.Left = 1
    ' KeyDownイベントを捕捉する
    Me.KeyPreview = True
    ' KeyPreview lets the form see key presses before the focused control does, so this one
    ' handler can turn Enter into tab navigation for the whole form.
    AddHandler Me.KeyDown, New KeyEventHandler(AddressOf FrmKeiyakushaSeikyuList_KeyDown)

    'コントロールイベント設定
    SetCtrlEvent()

    'カスタムログの設定
    CreateCustomLog(_log4netLogName)

    'セレクトボックス設定
    SetCmb()

    ' Reuses the clear handler, so a newly loaded form starts in the same state as after pressing
    ' Clear: inputs reset, result-dependent buttons and the grid disabled, room inputs locked.
    BtnClear_Click(sender, e)

  End Sub

  '----------------------------------------------------------------------
  ' Enterキーを押されたときに次のコントロールに移動する
  '----------------------------------------------------------------------
  Private Sub FrmKeiyakushaSeikyuList_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
    ' ToString of a control includes its type name, so a focused DataGridView is recognised by the
    ' substring test below.
    Dim activeControlName As String = ""
    Dim activeCtrl As Control = Me.ActiveControl
    If activeCtrl IsNot Nothing Then
      activeControlName = activeCtrl.ToString
    End If

    'DataGridView上のイベントは除外
    If activeControlName.Contains("DataGridView") Or activeControlName.Contains("dgv") Then

    Else
      ' Enter moves focus forward like Tab and Shift+Enter moves it backward, since
      ' ProcessTabKey(False) goes in reverse; Handled stops the key reaching the control. Grids
      ' are left out so Enter keeps its normal grid behaviour.
      If e.KeyCode = Keys.Enter Then
        Me.ProcessTabKey(Not e.Shift)
        e.Handled = True
      End If
    End If

  End Sub

  '----------------------------------------------------------------------
  ' コントロールイベントを設定する
  '----------------------------------------------------------------------
  Private Sub SetCtrlEvent()
    ' Only the form's direct children are passed, and SetEvent does not recurse, so text boxes
    ' inside panels or group boxes receive no KeyPress handler from here.
    SetEvent(Me.Controls)
  End Sub

  '----------------------------------------------------------------------
  ' コントロールイベントを設定する
  '----------------------------------------------------------------------
  Private Sub SetEvent(ByVal Controls As Object)
    ' Controls is typed Object and iterated late-bound; each item is cast to Control.
    For Each ctl As Control In Controls
      If TypeOf (ctl) Is TextBox Then
        ' ImeMode.Disable is used as the marker for numeric input: such boxes get the numeric
        ' KeyPress filter, every other text box gets the general one.
        If DirectCast(ctl, TextBox).ImeMode = ImeMode.Disable Then
          AddHandler DirectCast(ctl, TextBox).KeyPress, AddressOf NumericText_KeyPress
        Else
          AddHandler DirectCast(ctl, TextBox).KeyPress, AddressOf TextBox_KeyPress
        End If
      End If
    Next
  End Sub

  '----------------------------------------------------------------------
  ' TextBoxの文字変換イベントで処理を行う
  '----------------------------------------------------------------------
  Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
    ' A new Common is created on each key press and the event is forwarded to it unchanged.
    Dim cmn As New Common
    cmn.TextBox_KeyPress(sender, e)
  End Sub

  '----------------------------------------------------------------------
  ' TextBoxの文字変換イベントで処理を行う
  '----------------------------------------------------------------------
  Private Sub NumericText_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
    Dim cmn As New Common
    cmn.NumericText_KeyPress(sender, e)
  End Sub

  '----------------------------------------------------------------------
  ' クリアボタンクリック時の処理
  '----------------------------------------------------------------------
  Private Sub BtnClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClear.Click
    'クリア処理
    Init()

    With dgvSeikyuList
      ' The grid's current DataSource is handed to ClearDataGridList so the list is emptied.
      ClearDataGridList(.DataSource)
    End With

    'ボタンコントロール、DataGridViewコントロールを使用不可
    btnCsv.Enabled = False
    ' Every action that needs search results stays disabled until a search returns rows.
    btnUpd.Enabled = False
    btnDel.Enabled = False
    btnHakko.Enabled = False
    dgvSeikyuList.Enabled = False

    ' Room inputs stay locked until a property number is entered; ctlRoomNo unlocks them.
    txtROOM_NO.Enabled = False
    btnLst.Enabled = False
    lstROOM_NO.Enabled = False
    ' Blanking the remembered property number makes the next entered property count as a change in
    ' ctlRoomNo.
    _beforeBukkenNo = ""
  End Sub

  '----------------------------------------------------------------------
  ' コントロールの初期化
  '----------------------------------------------------------------------
  Private Sub Init()
    ' Controls are reset by name substring: names containing lbl or txt are blanked, cmb combos go
    ' to their first item, dgv grids lose their child controls. A control whose name does not
    ' follow these prefixes is left untouched.
    Dim cmn As New Common
    For Each ctl As Control In cmn.GetAllControls(Me)
      If ctl.Name.Contains("lbl") Or ctl.Name.Contains("txt") Then
        ctl.Text = Nothing
        ' lblRow is blanked by the lbl rule and set to -1 in the same pass, so it always ends as
        ' -1, the value BtnSearch_Click reads as no remembered row.
        lblRow.Text = -1
      ElseIf ctl.Name.Contains("cmb") Then
        ' SetCmb runs before the first Init on load, so the combos already hold items when index 0
        ' is selected.
        DirectCast(ctl, ComboBox).SelectedIndex = 0
        ctl.Controls.Clear()
      ElseIf ctl.Name.Contains("dgv") Then
        ctl.Controls.Clear()
      End If
    Next
  End Sub

  Private Sub SetCmb()
    ' Both combos are filled through Common.SetComboBox.SetCmbKbn; their SelectedValue later
    ' drives the issued-flag and payment-flag filters of the search.
    Common.SetComboBox.SetCmbKbn(cmbSeikyushoHakkoFlag, True, 16, 0) '請求書発行フラグ
    Common.SetComboBox.SetCmbKbn(cmbNyukinFlag, True, 21, 0) '入金フラグ
  End Sub

  '----------------------------------------------------------------------
  ' 検索ボタンクリック時の処理
  '----------------------------------------------------------------------
  Private Sub BtnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click
    ' The logger is named after the current method, so its entries carry BtnSearch_Click as the
    ' logger name.
    Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
    Dim msg As New CommonMsg
    Dim sb As New StringBuilder

    'カスタムログの設定
    CreateCustomLog(_log4netLogName)

    ' The search runs only if the start entry is written to the operation log; when
    ' FuncOperationLog returns False the click does nothing.
    If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "検索処理開始")) Then
      Try
        ' param gets one row per filled criterion; the WHERE block and the parameter block below
        ' test the same conditions, so every placeholder in the SQL has a matching parameter row.
        Dim param As DataTable = CreateParamDataTable()

        '%なし完全一致
        '**********************************
        ' SQL文
        '**********************************
        sb.Append("SELECT")
        ' Every row comes back with CHECKBOX = 1 for the grid's checkbox column.
        sb.Append(" 1 AS CHECKBOX")
        sb.Append(" ,h.BUKKEN_MEI")
        sb.Append(" ,i.ROOM_NO")
        sb.Append(" ,c.KYS_MEI AS SEIKYUSAKI")
        ' Month and date are turned into yyyy/MM and yyyy/MM/dd text, and the range filters
        ' compare that same text; fixed width and zero padding make text order match calendar
        ' order, so 2/05 sorts before 2/10 in the same way the numbers do.
        sb.Append(" ,FORMAT(a.SEIKYU_MONTH, 'yyyy/MM') AS SEIKYU_MONTH")
        sb.Append(" ,FORMAT(a.SEIKYU_DATE, 'yyyy/MM/dd') AS SEIKYU_DATE")
        sb.Append(" ,d.NYUKIN_ITEM_MEI")
        sb.Append(" ,b.SEIKYU_GAKU")
        sb.Append(" ,b.TAX_GAKU")
        sb.Append(" ,e.KBN_MEI AS SEIKYUSHO_HAKKO_FLG_MEI")
        sb.Append(" ,f.KBN_MEI AS NYUKIN_FLG_MEI")
        sb.Append(" ,b.SEIKYUSAKI_ID ")
        ' SEIKYU_ID is read back through the grid column colSEIKYU_ID by ChkSelectedDgvList and
        ' ChkHakkoSelectedDgvList.
        sb.Append(" ,a.SEIKYU_ID")
        sb.Append(" ,b.SEQ_NO")
        sb.Append(" ,g.KEIYAKU_ID")
        sb.Append(" ,g.KY_SEQ")
        sb.Append(" FROM")
        sb.Append("  T_SEIKYU a")
        ' The inner join keeps only bills with at least one undeleted detail row, and each such
        ' detail becomes its own grid row, so one SEIKYU_ID can appear on several rows told apart
        ' by SEQ_NO.
        sb.Append("  INNER JOIN T_SEIKYUM b ON a.SEIKYU_ID = b.SEIKYU_ID AND b.DFG = " & DeleteFlgKbn.Availabled)
        sb.Append("  LEFT JOIN M_KYS c ON b.SEIKYUSAKI_ID = c.KYS_ID")
        ' The item-name lookup is a left join limited to the listed SETTEI_KBN values; a detail
        ' whose item falls outside them still appears, with a null item name.
        sb.Append("  LEFT JOIN M_NYUKIN_ITEM d ON b.NYUKIN_ITEM = d.NYUKIN_ITEM AND d.SETTEI_KBN IN (1,2,3,4,5,6,8)")
        ' M_KBN is filtered by kind inside each subquery, so the same code table can supply both
        ' flag names even where their codes overlap.
        sb.Append("  LEFT JOIN ( SELECT KBN_CD, KBN_MEI FROM M_KBN WHERE KBN_KIND = " & KbnKind.SEIKYUSHO_HAKKO_FLG & " ) e ON a.SEIKYUSHO_HAKKO_FLG = e.KBN_CD")
        sb.Append("  LEFT JOIN ( SELECT KBN_CD, KBN_MEI FROM M_KBN WHERE KBN_KIND = " & KbnKind.NYUKIN_FLG & " ) f ON a.NYUKIN_FLG = f.KBN_CD")
        ' g supplies the contract's BUKKEN_ID and ROOM_ID for the bill's KEIYAKU_ID and KY_SEQ;
        ' those two columns lead to the property and room joins.
        sb.Append("  LEFT JOIN (SELECT x.* FROM T_KEIYAKU x ")
        sb.Append("                  INNER JOIN (SELECT y.KEIYAKU_ID, y.KY_SEQ, y.KY_RENEW_SEQ, MAX(y.KY_UPD_SEQ) KY_UPD_SEQ ")
        sb.Append("                                FROM T_KEIYAKU y ")
        sb.Append("                            GROUP BY y.KEIYAKU_ID, y.KY_SEQ, y.KY_RENEW_SEQ, y.KY_UPD_SEQ) z ")
        sb.Append("                          ON x.KEIYAKU_ID = z.KEIYAKU_ID AND x.KY_SEQ = z.KY_SEQ) g ")
        sb.Append("         ON a.KEIYAKU_ID = g.KEIYAKU_ID AND a.KY_SEQ = g.KY_SEQ")
        ' Property and room are reached only through the contract, so a bill without a matching
        ' contract shows blank property and room, and drops out whenever a property or room filter
        ' is set.
        sb.Append("  LEFT JOIN T_BUKKEN h ON g.BUKKEN_ID = h.BUKKEN_ID")
        sb.Append("  LEFT JOIN T_ROOM i ON h.BUKKEN_ID = i.BUKKEN_ID AND g.ROOM_ID = i.ROOM_ID")
        ' Only undeleted bills whose SAKUSEI_MOTO_FUNC equals SakuseiMotoFunc.KeiyakushaSeikyu are
        ' listed.
        sb.Append(" WHERE a.DFG = " & DeleteFlgKbn.Availabled)
        sb.Append("   AND a.SAKUSEI_MOTO_FUNC = " & SakuseiMotoFunc.KeiyakushaSeikyu)

        ' Each filter is added only when its input is non-blank; a blank input means no
        ' restriction on that column.
        If String.IsNullOrWhiteSpace(Me.txtSEIKYU_MONTH_From.Text) = False Then
          sb.Append(" AND FORMAT(a.SEIKYU_MONTH, 'yyyy/MM') >= @SEIKYU_MONTH_FROM ")
        End If

        If String.IsNullOrWhiteSpace(Me.txtSEIKYU_MONTH_To.Text) = False Then
          sb.Append(" AND FORMAT(a.SEIKYU_MONTH, 'yyyy/MM') <= @SEIKYU_MONTH_TO ")
        End If

        If String.IsNullOrWhiteSpace(Me.txtSEIKYU_DATE_From.Text) = False Then
          sb.Append(" AND FORMAT(a.SEIKYU_DATE, 'yyyy/MM/dd') >= @SEIKYU_DATE_FROM ")
        End If

        If String.IsNullOrWhiteSpace(Me.txtSEIKYU_DATE_To.Text) = False Then
          sb.Append(" AND FORMAT(a.SEIKYU_DATE, 'yyyy/MM/dd') <= @SEIKYU_DATE_TO ")
        End If

        If String.IsNullOrWhiteSpace(Me.txtSEIKYUSAKI_ID.Text) = False Then
          sb.Append(" AND b.SEIKYUSAKI_ID = @SEIKYUSAKI_ID")
        End If

        If String.IsNullOrWhiteSpace(Me.txtBUKKEN_NO.Text) = False Then
          sb.Append(" AND h.BUKKEN_NO = @BUKKEN_NO")
        End If

        If String.IsNullOrWhiteSpace(Me.txtROOM_NO.Text) = False Then
          sb.Append(" AND i.ROOM_NO = @ROOM_NO")
        End If

        ' SelectedValue is tested as a string, so a combo item with a blank value means any flag.
        If String.IsNullOrWhiteSpace(Me.cmbSeikyushoHakkoFlag.SelectedValue) = False Then
          sb.Append(" AND a.SEIKYUSHO_HAKKO_FLG = @SEIKYUSHO_HAKKO_FLG ")
        End If

        If String.IsNullOrWhiteSpace(Me.cmbNyukinFlag.SelectedValue) = False Then
          sb.Append(" AND a.NYUKIN_FLG = @NYUKIN_FLG ")
        End If

        ' Detail lines are grouped by property, room, billing target, month, date, bill and
        ' sequence; if the user re-sorts the grid, dgvSeikyuList_Sorted restores the remembered
        ' row.
        sb.Append(" ORDER BY h.BUKKEN_ID, i.ROOM_ID, c.KYS_ID, a.SEIKYU_MONTH, a.SEIKYU_DATE, a.SEIKYU_ID, b.SEQ_NO")

        If String.IsNullOrWhiteSpace(Me.txtSEIKYU_MONTH_From.Text) = False Then
          ' The picker's Value is formatted to yyyy/MM so it compares as text against the FORMAT
          ' output in the WHERE clause.
          AddParamDataTable(param, "@SEIKYU_MONTH_FROM", System.Data.SqlDbType.VarChar, Format(Me.txtSEIKYU_MONTH_From.Value, "yyyy/MM"))
        End If

        If String.IsNullOrWhiteSpace(Me.txtSEIKYU_MONTH_To.Text) = False Then
          AddParamDataTable(param, "@SEIKYU_MONTH_TO", System.Data.SqlDbType.VarChar, Format(Me.txtSEIKYU_MONTH_To.Value, "yyyy/MM"))
        End If

        If String.IsNullOrWhiteSpace(Me.txtSEIKYU_DATE_From.Text) = False Then
          AddParamDataTable(param, "@SEIKYU_DATE_FROM", System.Data.SqlDbType.DateTime, Format(Me.txtSEIKYU_DATE_From.Value, "yyyy/MM/dd"))
        End If

        If String.IsNullOrWhiteSpace(Me.txtSEIKYU_DATE_To.Text) = False Then
          AddParamDataTable(param, "@SEIKYU_DATE_TO", System.Data.SqlDbType.DateTime, Format(Me.txtSEIKYU_DATE_To.Value, "yyyy/MM/dd"))
        End If

        If String.IsNullOrWhiteSpace(Me.txtSEIKYUSAKI_ID.Text) = False Then
          ' The raw text is passed as an Int parameter; the Validating handler has already
          ' converted the same text with CInt for its lookup.
          AddParamDataTable(param, "@SEIKYUSAKI_ID", System.Data.SqlDbType.Int, Me.txtSEIKYUSAKI_ID.Text)
        End If

        If String.IsNullOrWhiteSpace(Me.txtBUKKEN_NO.Text) = False Then
          AddParamDataTable(param, "@BUKKEN_NO", System.Data.SqlDbType.Int, Me.txtBUKKEN_NO.Text)
        End If

        If String.IsNullOrWhiteSpace(Me.txtROOM_NO.Text) = False Then
          AddParamDataTable(param, "@ROOM_NO", System.Data.SqlDbType.NVarChar, Me.txtROOM_NO.Text)
        End If

        If String.IsNullOrWhiteSpace(Me.cmbSeikyushoHakkoFlag.SelectedValue) = False Then
          AddParamDataTable(param, "@SEIKYUSHO_HAKKO_FLG", System.Data.SqlDbType.SmallInt, Me.cmbSeikyushoHakkoFlag.SelectedValue)
        End If

        If String.IsNullOrWhiteSpace(Me.cmbNyukinFlag.SelectedValue) = False Then
          AddParamDataTable(param, "@NYUKIN_FLG", System.Data.SqlDbType.SmallInt, Me.cmbNyukinFlag.SelectedValue)
        End If

        'データ抽出
        Cursor.Current = Cursors.WaitCursor

        Dim dt As DataTable
        Dim strCommandText As String

        ' With no filter, the plain overload runs and the SQL text itself is logged; otherwise the
        ' parameterized overload runs and mdlCommandTextWithParameters is logged instead.
        If param.Rows.Count = 0 Then
          dt = GetDataTable(sb.ToString())
          strCommandText = sb.ToString()
        Else
          dt = GetDataTable(sb.ToString(), param)
          strCommandText = mdlCommandTextWithParameters
        End If

        log.Info(strCommandText)

        '画面項目に設定
        If (dt.Rows.Count > 0) Then
          Me.dgvSeikyuList.DataSource = dt
        Else
          If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "表示するデータがありません。")) Then
            Exit Sub
          End If

          With dgvSeikyuList
            ClearDataGridList(.DataSource)
          End With

          msg.DispMsg("I0001", _strDefaultFormText, "", "", "", "", "")
          btnCsv.Enabled = False
          btnUpd.Enabled = False
          btnDel.Enabled = False
          btnHakko.Enabled = False
          dgvSeikyuList.Enabled = False
          Exit Sub
        End If

        '選択行を選択中にする
        Dim i As Integer = Integer.Parse(lblRow.Text)
        If Not i.Equals(-1) Then
          i = dgvSeikyuList.Rows.Count - 1 - 0
          For row As Integer = 0 To i
            If lblRow.Text = dgvSeikyuList.Rows(row).Cells(12).Value Then
              dgvSeikyuList.CurrentCell = dgvSeikyuList.Item(0, row)
              Exit For
            End If
          Next
        Else
          ' With no remembered row, the grid's default selection is cleared so no row looks
          ' chosen.
          dgvSeikyuList.ClearSelection()
        End If

        'ボタンコントロール、DataGridViewコントロールを使用可能
        btnCsv.Enabled = True
        btnUpd.Enabled = True
        btnDel.Enabled = True
        btnHakko.Enabled = True
        dgvSeikyuList.Enabled = True

        ' The row count is written as the closing operation-log entry of the search.
        If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, dt.Rows.Count & "件取得")) Then
          Exit Sub
        End If

        Cursor.Current = Cursors.Default
      Catch ex As Exception
        ' Any failure while building, querying or binding shows E0028 with the operation name,
        ' logs only the stack trace, and restores the cursor.
        msg.DispMsg("E0028", _strDefaultFormText, "個別請求情報の取得", "", "", "", "")
        log.Error(ex.StackTrace)
        Cursor.Current = Cursors.Default
      End Try
    End If

  End Sub

  '----------------------------------------------------------------------
  ' CSVボタンクリック時の処理
  '----------------------------------------------------------------------
  Private Sub BtnCsv_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCsv.Click
    Dim cmn As New Common
    ' Exports the grid through Common.OutPutCsv, with the form caption as the screen name.
    cmn.OutPutCsv(dgvSeikyuList, _strDefaultFormText, True, 1)
  End Sub

  '----------------------------------------------------------------------
  ' 請求先IDバリデート処理
  '----------------------------------------------------------------------
  Private Sub TxtSEIKYUSAKI_ID_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtSEIKYUSAKI_ID.Validating

    ' A non-blank ID is converted with CInt and looked up with GetKYSMei. An unknown ID clears the
    ' name, shows E0100 naming the contractor master, cancels validation so focus stays in the
    ' box, and selects the text for retyping. A blank ID only clears the name.
    If String.IsNullOrWhiteSpace(txtSEIKYUSAKI_ID.Text) = False Then
      Dim cmn As New CommonControl
      Dim msg As New CommonMsg
      Dim KYSMei As String = cmn.GetKYSMei(CInt(txtSEIKYUSAKI_ID.Text), 0)
      If String.IsNullOrWhiteSpace(KYSMei) Then
        lblSEIKYUSAKI_MEI.Text = ""
        msg.DispMsg("E0100", _strDefaultFormText, txtSEIKYUSAKI_ID.Text, "契約者マスタ", "", "", "")
        e.Cancel = True
        txtSEIKYUSAKI_ID.SelectAll()
      Else
        lblSEIKYUSAKI_MEI.Text = KYSMei
      End If
    Else
      lblSEIKYUSAKI_MEI.Text = ""
    End If
  End Sub

  '----------------------------------------------------------------------
  ' 請求先検索ボタンクリック時の処理
  '----------------------------------------------------------------------
  Private Sub BtnSeikyusakiSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSeikyusakiSearch.Click

    ' When a list form is already flagged as shown, none is opened, but this form is disabled
    ' either way.
    If Me.ShowKYSKensaku = False Then
      ' This form is passed in and set as Owner; txtSEIKYUSAKI_ID_Edit is the public method for
      ' handing the chosen contractor back.
      Dim KYSList As New frmKYSList(Me, 0, -1, -1, False) With {
          .Owner = Me
        }
      KYSList.Show()
      KYSList.Activate()
    End If

    Me.Enabled = False

  End Sub

  '----------------------------------------------------------------------
  '契約者検索画面から呼ばれる処理
  '汎用検索画面からデータを受け取ったときに呼ばれる
  '受け取ったデータをコントロールに設定する
  '----------------------------------------------------------------------
  Public Sub txtSEIKYUSAKI_ID_Edit(ByVal KYSMst As Object)

    ' KYSMst is typed Object, so KYSID and KYSMei are resolved late-bound at run time. Setting
    ' Text from code raises no Validating event, so the GetKYSMei check is skipped and the name is
    ' taken as given.
    Me.txtSEIKYUSAKI_ID.Text = KYSMst.KYSID
    Me.lblSEIKYUSAKI_MEI.Text = KYSMst.KYSMei

  End Sub

  '----------------------------------------------------------------------
  ' 登録ボタンクリック時の処理
  '----------------------------------------------------------------------
  Private Sub BtnIns_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnIns.Click

    ' Insert passes -1 as the ID because no existing bill is involved, so no row selection is
    ' checked.
    _frmKeiyakushaSeikyuEnt = New frmKeiyakushaSeikyuEnt(Me, kbnmode.Insert, -1) With {.Owner = Me}
    _frmKeiyakushaSeikyuEnt.Show()
    Me.Enabled = False

  End Sub

  '----------------------------------------------------------------------
  ' 更新ボタンクリック時の処理
  '----------------------------------------------------------------------
  Private Sub BtnUpd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUpd.Click

    If Not ChkSelectedDgvList() Then Exit Sub

    ' Column 12 of the current row is remembered so that when the list is searched again the same
    ' row can be made current.
    lblRow.Text = dgvSeikyuList.CurrentRow.Cells(12).Value
    _frmKeiyakushaSeikyuEnt = New frmKeiyakushaSeikyuEnt(Me, kbnmode.Update, _seikyuID) With {.Owner = Me}
    _frmKeiyakushaSeikyuEnt.Show()
    Me.Enabled = False

  End Sub

  '----------------------------------------------------------------------
  ' 削除ボタンクリック時の処理
  '----------------------------------------------------------------------
  Private Sub BtnDel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDel.Click

    ' Delete needs one selected row like update but leaves lblRow as it is.
    If Not ChkSelectedDgvList() Then Exit Sub

    _frmKeiyakushaSeikyuEnt = New frmKeiyakushaSeikyuEnt(Me, kbnmode.Delete, _seikyuID) With {.Owner = Me}
    _frmKeiyakushaSeikyuEnt.Show()
    Me.Enabled = False

  End Sub

  '----------------------------------------------------------------------
  ' 全選択ボタンクリック時の処理
  '----------------------------------------------------------------------
  Private Sub BtnSentaku_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSentaku.Click

    ' Sets the checkbox on every grid row; these values are what ChkHakkoSelectedDgvList reads to
    ' choose bills for issuing.
    For row As Integer = 0 To dgvSeikyuList.Rows.Count - 1 - 0
      dgvSeikyuList.Rows(row).Cells("colCheckBox").Value = True
    Next

  End Sub

  '----------------------------------------------------------------------
  ' 全解除ボタンクリック時の処理
  '----------------------------------------------------------------------
  Private Sub BtnKaijo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnKaijo.Click

    For row As Integer = 0 To dgvSeikyuList.Rows.Count - 1 - 0
      dgvSeikyuList.Rows(row).Cells("colCheckBox").Value = False
    Next

  End Sub

  '----------------------------------------------------------------------
  ' 行選択チェック処理
  '----------------------------------------------------------------------
  Private Function ChkSelectedDgvList() As Boolean

    Dim msg As New CommonMsg
    ' Exactly one selected row is required, otherwise E0019 is shown and False returned. The ID is
    ' then read from the current row's colSEIKYU_ID cell and parsed with Int32.Parse into
    ' _seikyuID.
    If (dgvSeikyuList.SelectedRows.Count = 1) Then
      _seikyuID = Int32.Parse(dgvSeikyuList.Rows(dgvSeikyuList.CurrentRow.Index).Cells("colSEIKYU_ID").Value)
    Else
      msg.DispMsg("E0019", _strDefaultFormText, "", "", "", "", "")
      Return False
    End If

    Return True

  End Function

  '----------------------------------------------------------------------
  ' 行選択チェック処理
  '----------------------------------------------------------------------
  Private Function ChkHakkoSelectedDgvList() As Boolean
    Dim msg As New CommonMsg
    Dim i As Integer
    ' Each row whose checkbox value is true adds its SEIKYU_ID. A bill spread over several checked
    ' detail rows is added once per row: three checked rows, two of them sharing one ID, give a
    ' list of three IDs.
    _arrSeikyuIdList.Clear()
    i = dgvSeikyuList.Rows.Count - 1 - 0
    For row As Integer = 0 To i
      If dgvSeikyuList.Rows(row).Cells("colCheckBox").Value Then
        _arrSeikyuIdList.Add(Int32.Parse(dgvSeikyuList.Rows(row).Cells("colSEIKYU_ID").Value))
      End If
    Next

    ' When no row is checked, E0019 is shown and the issue run stops.
    If (_arrSeikyuIdList.Count = 0) Then
      msg.DispMsg("E0019", _strDefaultFormText, "", "", "", "", "")
      Return False
    End If

    Return True
  End Function

  '----------------------------------------------------------------------
  '個別請求情報登録・更新・削除処理後に呼ばれる処理
  '処理後画面を表示する
  '----------------------------------------------------------------------
  Public Sub ExcSeikyuEnt_Validated(sender As Object, e As EventArgs)
    ' Reruns the search with the current criteria so the list shows the change and reselects the
    ' remembered row, then resets lblRow to -1 once that reselection has used it.
    BtnSearch_Click(sender, e)
    Me.lblRow.Text = -1
  End Sub

#Region "DataGrid"
  '----------------------------------------------------------------------
  ' DataGridのセルで押されたボタンにより処理を分ける
  ' 押されたボタンがLButtonだったとき
  ' チェックボックスを反転する
  ' MouseDownイベントではチェック状態がDataGrid値に反映されないため
  ' MouseUpイベントを使用している
  ' CommitEdit処理がないと一度目のクリックでは反映されない
  '----------------------------------------------------------------------
  Private Sub DgvSeikyuList_CellMouseUp(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) _
  Handles dgvSeikyuList.CellMouseUp

    ' Header clicks (row index -1) are ignored. The box flips only when the click is in column 0
    ' and column 0 is also the current cell: clicking column 0 of a checked row unchecks it, and a
    ' second click checks it again.
    If e.RowIndex >= 0 Then
      With dgvSeikyuList
        If .CurrentCellAddress.X = 0 AndAlso e.ColumnIndex = 0 Then
          ' チェックボックスのON/OFF処理
          If CType(.Item(e.ColumnIndex, e.RowIndex).Value, Boolean) Then
            .Item(e.ColumnIndex, e.RowIndex).Value = False
          Else
            .Item(e.ColumnIndex, e.RowIndex).Value = True
          End If
          ' チェック状態をDataGrid値に反映させる
          .CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
      End With
    End If
  End Sub

  '----------------------------------------------------------------------
  'セルクリック時に選択した行インデックスをLabelに保持
  '----------------------------------------------------------------------
  Private Sub dgvSeikyuList_CellClick(sender As Object, e As DataGridViewCellEventArgs) _
    Handles dgvSeikyuList.CellClick

    If Not dgvSeikyuList.CurrentRow Is Nothing Then
      ' The clicked row's column-12 value becomes the remembered key for the next search or sort.
      lblRow.Text = dgvSeikyuList.CurrentRow.Cells(12).Value
    End If
  End Sub


  '----------------------------------------------------------------------
  'ソート後に現在選択していた行を選択
  '----------------------------------------------------------------------
  Private Sub dgvSeikyuList_Sorted(sender As Object, e As EventArgs) _
    Handles dgvSeikyuList.Sorted

    ' After a sort, the first row whose column 12 equals lblRow becomes current; lblRow is then
    ' reset to -1, so a later search clears the selection unless a row is clicked or opened again.
    Dim i As Integer = dgvSeikyuList.Rows.Count - 1 - 0
    For row As Integer = 0 To i
      If lblRow.Text = dgvSeikyuList.Rows(row).Cells(12).Value Then
        dgvSeikyuList.CurrentCell = dgvSeikyuList.Item(0, row)
        Exit For
      End If
    Next
    lblRow.Text = -1
  End Sub

#End Region

#Region "2つ前の画面から呼ばれる処理"

  ''' <summary>
  ''' Opens the property search unless ShowBukkenKensaku says one is already shown, and disables
  ''' this form in both cases; txtBUKKEN_NO_Edit is the public method for receiving the chosen
  ''' property.
  ''' </summary>
  Private Sub btnBukken_Click(sender As Object, e As EventArgs) Handles btnBukken.Click

    '物件検索画面の起動
    If Me.ShowBukkenKensaku = False Then
      Dim frmsearch = New frmBukken_kensaku(Me, -1) With {.Owner = Me}
      frmsearch.Show()
      frmsearch.Activate()
    End If

    Me.Enabled = False

  End Sub

  Public Property ShowBukkenKensaku() As Boolean
    Get
      Return _ShowBukkenKensaku
    End Get
    Set(ByVal value As Boolean)
      _ShowBukkenKensaku = value
    End Set
  End Property

  ''' <summary>
  ''' Runs after Validating has accepted the value. GetBukkenNo's result is split on commas: the
  ''' first part goes to lblBUKKEN_ID and the second to lblBUKKEN_MEI, so a result of 12,Name gives
  ''' ID 12 and name Name.
  ''' </summary>
  Public Sub txtBUKKEN_NO_Validated(sender As Object, e As EventArgs) Handles txtBUKKEN_NO.Validated

    Dim strId() As String
    Dim cmn As New CommonControl

    If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
      strId = cmn.GetBukkenNo(CInt(txtBUKKEN_NO.Text)).Split(","c)
      lblBUKKEN_ID.Text = IIf(String.IsNullOrWhiteSpace(strId(0)), "", strId(0))
      lblBUKKEN_MEI.Text = IIf(String.IsNullOrWhiteSpace(strId(1)), "", strId(1))

    Else
      lblBUKKEN_ID.Text = ""
      lblBUKKEN_MEI.Text = ""
      _beforeBukkenNo = ""

    End If

    '部屋

    ctlRoomNo()

    ' Updated only after ctlRoomNo has run, so ctlRoomNo still compares against the previous
    ' number and can tell whether the property changed.
    If _beforeBukkenNo <> txtBUKKEN_NO.Text Then
      _beforeBukkenNo = txtBUKKEN_NO.Text
    End If

  End Sub

  Private Sub txtBUKKEN_NO_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtBUKKEN_NO.Validating

    Dim cmn As New CommonControl
    Dim msg As New CommonMsg

    If String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) = False Then

      ' Validating only checks that the lookup returns text; the ID and name are split out in the
      ' Validated handler that follows.
      Dim BukkenId As String = cmn.GetBukkenNo(CInt(txtBUKKEN_NO.Text))

      If String.IsNullOrWhiteSpace(BukkenId) Then
        msg.DispMsg("E0100", _strDefaultFormText, txtBUKKEN_NO.Text, "物件情報", "", "", "")
        e.Cancel = True
        txtBUKKEN_NO.SelectAll()
      End If
    End If

  End Sub

  Private Sub txtROOM_NO_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtROOM_NO.Validating

    Dim cmn As New CommonControl
    Dim msg As New CommonMsg
    Dim roomId As String = ""

    If String.IsNullOrWhiteSpace(txtROOM_NO.Text) = False Then
      ' The room number is looked up within the property whose ID is in lblBUKKEN_ID; the room box
      ' is enabled only once a property number exists, so that ID is normally set first.
      roomId = cmn.GetRoomNo(txtROOM_NO.Text, CInt(lblBUKKEN_ID.Text))

      If String.IsNullOrWhiteSpace(roomId) Then
        msg.DispMsg("E0100", _strDefaultFormText, txtROOM_NO.Text, "部屋情報", "", "", "")
        e.Cancel = True
        txtROOM_NO.SelectAll()
      End If
    End If
    ' lblROOM_ID receives the found ID, or an empty string when the box is blank or the lookup
    ' finds nothing.
    lblROOM_ID.Text = roomId
  End Sub

  '物件検索で選択された物件
  Public Sub txtBUKKEN_NO_Edit(ByVal sBukkenList As Object)

    ' sBukkenList is late-bound like KYSMst; setting the text from code skips the Validating
    ' lookup, so the labels are filled from the search result here.
    txtBUKKEN_NO.Text = sBukkenList.BukkenNO
    lblBUKKEN_MEI.Text = sBukkenList.BukkenMei
    lblBUKKEN_ID.Text = sBukkenList.BukkenID

    ' ctlRoomNo runs before _beforeBukkenNo is updated, so a change of property clears any entered
    ' room.
    ctlRoomNo()

    If _beforeBukkenNo <> txtBUKKEN_NO.Text Then
      _beforeBukkenNo = txtBUKKEN_NO.Text
    End If

  End Sub

  '物件コードを基に、部屋情報を設定する
  Private Sub ctlRoomNo()

    ' With a property number, the room inputs are enabled and the room entry is cleared only if
    ' the number differs from _beforeBukkenNo; without one, the room entry is blanked and all room
    ' inputs are locked. Changing 100 to 200 with a room entered clears the room; retyping 100
    ' keeps it.
    If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
      '物件が存在する場合

      '部屋情報は入力可
      txtROOM_NO.Enabled = True
      btnLst.Enabled = True
      lstROOM_NO.Enabled = True

      '物件のコードが変更された場合
      If _beforeBukkenNo <> txtBUKKEN_NO.Text Then
        '部屋の情報は消去
        If Not String.IsNullOrWhiteSpace(txtROOM_NO.Text) Then
          txtROOM_NO.Text = ""
          lblROOM_ID.Text = ""
        End If
      End If

    Else
      '物件が存在しない場合

      '部屋情報にブランクと、入力不可
      txtROOM_NO.Text = ""
      lblROOM_ID.Text = ""
      txtROOM_NO.Enabled = False
      btnLst.Enabled = False
      lstROOM_NO.Enabled = False

    End If

  End Sub

  Private Sub btnLst_Click(sender As Object, e As EventArgs) Handles btnLst.Click

    ' Builds a list of the undeleted rooms of the property whose ID is in lblBUKKEN_ID.
    Dim strSql As New System.Text.StringBuilder
    Dim param As DataTable

    strSql.Clear()
    strSql.Append("SELECT ROOM_NO ")
    strSql.Append("FROM T_ROOM ")
    strSql.Append("WHERE BUKKEN_ID = @BUKKEN_ID ")
    strSql.Append("AND DFG = 0")

    param = CreateParamDataTable()
    AddParamDataTable(param, "@BUKKEN_ID", SqlDbType.Int, lblBUKKEN_ID.Text)
    Dim dt As DataTable = GetDataTable(strSql.ToString(), param)

    ' The command text is logged only when csLog4NetLvl is DEBUG.
    If csLog4NetLvl.Equals("DEBUG") Then
      Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
      log.Info(mdlCommandTextWithParameters)
    End If

    ' A property with no rooms shows no list.
    If dt.Rows.Count > 0 Then
      ' 17 pixels per room plus two rows of margin, capped at 255: 5 rooms give 7 × 17 = 119, and
      ' 13 rooms give 15 × 17 = 255, which fails the test and also lands on 255.
      If (dt.Rows.Count + 2) * 17 < 255 Then
        lstROOM_NO.Height = (dt.Rows.Count + 2) * 17
      Else
        lstROOM_NO.Height = 255
      End If

      lstROOM_NO.Visible = True
      lstROOM_NO.Enabled = True
      lstROOM_NO.DataSource = dt
      ' With DisplayMember set to ROOM_NO, lstROOM_NO.Text returns the room number, which the
      ' click and key handlers copy into txtROOM_NO.
      lstROOM_NO.DisplayMember = "ROOM_NO"
      lstROOM_NO.Focus()

    End If

  End Sub

  Private Sub lstROOM_NO_Click(sender As Object, e As EventArgs) Handles lstROOM_NO.Click
    ' Focus goes back to the text box, so its Validating handler checks the chosen number when
    ' focus later leaves it.
    txtROOM_NO.Text = lstROOM_NO.Text
    txtROOM_NO.Focus()
    lstROOM_NO.Visible = False
  End Sub

  Private Sub lstROOM_NO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lstROOM_NO.KeyPress
    ' Any key pressed in the list, not only Enter, takes the current item and hides the list.
    txtROOM_NO.Text = lstROOM_NO.Text
    lstROOM_NO.Visible = False
  End Sub

  Private Sub lstROOM_NO_Leave(sender As Object, e As EventArgs) Handles lstROOM_NO.Leave
    ' Leaving the list hides it without changing txtROOM_NO.
    lstROOM_NO.Visible = False
  End Sub


  ''' <summary>
  ''' The property number ctlRoomNo last compared against; blanked by Clear and when the property
  ''' box is emptied.
  ''' </summary>
  Private _beforeBukkenNo As String = ""
  Private _ShowBukkenKensaku As Boolean = False

#End Region

#Region "ダブルクリック処理"

  Private Sub dgvSeikyuList_DoubleClick(sender As Object, e As EventArgs) Handles dgvSeikyuList.DoubleClick

    ' Double-click opens the update form exactly as the update button does, including remembering
    ' column 12 for reselection.
    If Not ChkSelectedDgvList() Then Exit Sub

    lblRow.Text = dgvSeikyuList.CurrentRow.Cells(12).Value
    _frmKeiyakushaSeikyuEnt = New frmKeiyakushaSeikyuEnt(Me, kbnmode.Update, _seikyuID) With {.Owner = Me}
    _frmKeiyakushaSeikyuEnt.Show()
    Me.Enabled = False

  End Sub

#End Region '----------------------------

#Region "請求書発行ボタン"

  ''' <summary>
  ''' An Async Sub: the click returns control to the message loop at Await while the report runs on
  ''' a thread-pool task. The form is disabled during the run and re-enabled in Finally whether
  ''' output succeeded or failed.
  ''' </summary>
  Private Async Sub BtnHakko_Click(sender As Object, e As EventArgs) Handles btnHakko.Click
    Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
    Dim msg As New CommonMsg

    ' Checked rows, not the current selection, decide which bills are issued; nothing runs if none
    ' is checked.
    If Not ChkHakkoSelectedDgvList() Then Exit Sub

    CreateCustomLog(_log4netLogName)

    Dim intCount As Integer
    Try
      Dim reportParam As CommonStruct.ReportParam
      ' The parameters carry the collected SEIKYU_ID list, the month range formatted from the
      ' pickers as yyyy/MM, and the date range as the raw text of its boxes.
      reportParam.SetReportParam(
                              CommonConst.reportKeiyakushaSeikyu,
                              CommonConst.PatternNormal,
                              CommonConst.SeikyuItem2KaibanWari,
                              CommonConst.SeikyuItem2NeteWari,
                              CommonConst.SeikyuItem2Soko,
                              CommonConst.SeikyuItem2Parking,
                              CommonConst.EigyoKbnKanri,
                              _arrSeikyuIdList _
                              , CommonConst.Load_Pattern_DataGridView,
                              Format(Me.txtSEIKYU_MONTH_From.Value, "yyyy/MM"),
                              Format(Me.txtSEIKYU_MONTH_To.Value, "yyyy/MM"),
                              Me.txtSEIKYU_DATE_From.Text,
                              Me.txtSEIKYU_DATE_To.Text)
      Dim repKeiyakushaSeikyu As New repSeikyu(reportParam, Nothing)
      Me.Enabled = False
      ' An exception thrown inside the task surfaces at Await and lands in the Catch, which shows
      ' E0028 and logs the stack trace.
      Await Task.Run(Sub()
                       intCount = repKeiyakushaSeikyu.OutPut("")
                     End Sub)
    Catch ex As Exception
      msg.DispMsg("E0028", "", "個別請求書発行", "", "", "", "")
      log.Error(ex.StackTrace)
    Finally
      Me.Enabled = True
    End Try
  End Sub

#End Region '----------------------------

End Class
