' Runs a search-and-list screen for billing records. It joins each T_OWNER_SEIKYU header with its
' T_OWNER_SEIKYUM detail rows, filters them by the search panel, and fills dgvSeikyuList with one
' row per detail line. Each row also gets a billee name looked up from the owner or vendor master,
' and the screen shows a grand total. A single selected row feeds update or delete in
' frmYanushiSeikyuEnt, and the checked rows feed invoice output through repOwnerSeikyu. The
' category and conditions of the last search are kept in _seikyuKBNSearch and _arrSearch and are
' handed to the entry form on insert. lblRow carries the record ID that a later search selects
' again.
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Text


''' <summary>
''' Child forms opened from here are shown modeless and this form is disabled after each one is
''' shown, so the child acts like a modal dialog without ShowDialog.
''' </summary>
Public Class frmYanushiSeikyu

	''' <summary>呼び出し元のフォーム</summary>
	Private _frm As Form

	''' <summary>フォームデフォルトのテキスト</summary>
	Private _strDefaultFormText As String

	''' <summary>パラメーターの家主請求ID</summary>
	Private _seikyuID As Integer = -1

	''' <summary>パラメーターの請求区分</summary>
	Private _seikyuKBN As Integer = -1

	''' <summary>
	''' OWNER_SEIKYU_ID values of the checked grid rows. ChkHakkoSelectedDgvList clears and refills
	''' it, and BtnHakko_Click passes it to the report.
	''' </summary>
	Private _arrSeikyuIdList As New ArrayList

	''' <summary>家主検索ボタンクリックフラグ</summary>
	Private _ShowOwnerKensaku As Boolean = False

	''' <summary>業者検索ボタンクリックフラグ</summary>
	Private _ShowGyoshaKensaku As Boolean = False

	''' <summary>家主請求画面</summary>
	Private _frmYanushiSeikyuEnt As frmYanushiSeikyuEnt

	' Log4Netのロガー名
	Private ReadOnly _log4netLogName As String = "家主請求一覧"
    ''' <summary>
    ''' Index 0 holds the billee ID text and index 1 holds the issue-flag combo's display text, both
    ''' from the last search. btnClear_Click resets both to empty, and btnIns_Click passes them to
    ''' the entry form.
    ''' </summary>
    Dim _arrSearch(1) As String
    ''' <summary>
    ''' Set to 310 when the vendor option was on at the last search and to 200 otherwise, including
    ''' the "all" option. btnClear_Click also sets it to 200.
    ''' </summary>
    Dim _seikyuKBNSearch As Integer

    ''' <summary>
    ''' The form's text is read after InitializeComponent, so _strDefaultFormText holds the designer
    ''' caption that is used as the title in messages and operation logs.
    ''' </summary>
    Public Sub New(frmOya As Form)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _frm = frmOya
		_strDefaultFormText = Me.Text

	End Sub

	''' <summary>
	''' フォームロードイベント
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	Private Sub FrmYanushiSeikyu_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

		' KeyPreviewプロパティをTrueにして、
		' フォームのKeyDownイベントを処理できるようにする
		Me.Top = 1
		Me.Left = 1

		' Lets the form's KeyDown see keys before the focused control does, which the Enter-as-Tab
		' handling depends on.
		Me.KeyPreview = True
		' KeyDownイベントハンドラを追加
		AddHandler Me.KeyDown, AddressOf FrmYanushiSeikyu_KeyDown
		'数値入力のTextBoxにKeyPressイベントを設定する
		Dim ctl As Control
		' Only the form's direct children are walked, so a TextBox nested inside a group box or
		' panel gets neither KeyPress handler.
		For Each ctl In Me.Controls
			If TypeOf ctl Is TextBox Then
				'KeyPressイベントハンドラを追加
				If CType(ctl, TextBox).ImeMode = ImeMode.Disable Then
					AddHandler ctl.KeyPress, AddressOf NumericText_KeyPress
				Else
					AddHandler ctl.KeyPress, AddressOf TextBox_KeyPress
				End If
			End If
		Next ctl

		'カスタムログの生成
		CreateCustomLog(_log4netLogName)

		' Must run before btnClear_Click, because ClearDisp sets SelectedIndex to 0 on every
		' combo, and a combo with no items throws on that assignment.
		SetCmb()

		'画面クリアボタンをクリックしたイベントを判定
		btnClear_Click(sender, e)
		'初期表示するボタンを指定する
		btnSearch.Focus()
	End Sub

	''' <summary>
	''' フォームのKeyDownイベントハンドラ
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	Private Sub FrmYanushiSeikyu_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs)
		'フォーカスがあるコントロールを取得
		Dim activeControl As Control = Me.ActiveControl
		Dim strControl As String = ""
		'なにかしらのコントロールにフォーカスがある場合
		If Not activeControl Is Nothing Then
			' Control.ToString returns the type name followed by the text, so grids and their
			' editing controls show up in this string.
			strControl = activeControl.ToString
		End If

		' Enter pressed while a grid or its cell editor has focus is left to the grid's own
		' behaviour.
		If strControl.Contains("DataGridView") Or strControl.Contains("dgv") Then
			Exit Sub
		End If

		'EnterやTabの動作をTabにする
		If e.KeyCode = Keys.Enter Then
			' Enter moves focus forward and Shift+Enter moves it back, following the tab order.
			Me.ProcessTabKey(Not e.Shift)
			' Marks the key as handled so the focused control does not also act on Enter.
			e.Handled = True
		End If

	End Sub

	''' <summary>
	''' テキストボックスのキー入力処理
	''' </summary>
	''' <param name="sender">イベント発生オブジェクト</param>
	''' <param name="e">イベント引数</param>
	''' <remarks>標準サブルーチン</remarks>
	Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
		Dim ComFunc As New Common
		' Key filtering is delegated to Common; this handler only forwards the event.
		ComFunc.TextBox_KeyPress(sender, e)
	End Sub

	''' <summary>
	''' 数字のみ入力できるようにする処理
	''' </summary>
	''' <param name="sender">イベント発生オブジェクト</param>
	''' <param name="e">イベント引数</param>
	Private Sub NumericText_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
		Dim ComFunc As New Common
		ComFunc.NumericText_KeyPress(sender, e)
	End Sub

	''' <summary>
	''' コンボボックスの設定
	''' </summary>
	Private Sub SetCmb()
		' 請求書発行フラグの設定
		Common.SetComboBox.SetCmbKbn(cmbSEIKYUSHO_HAKKO_FLG, True, 16, 0)
		' 入金フラグの設定
		Common.SetComboBox.SetCmbKbn(cmbNYUKIN_FLG, True, 21, 0)

	End Sub

	''' <summary>
	''' 検索ボタンがクリックされた場合の処理
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	Public Sub BtnSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSearch.Click

		Dim msg As New CommonMsg
		Dim strSql As New StringBuilder
		Dim arrSqlParamList As DataTable
		Dim dt As DataTable
		Dim tmpdt As String

		Dim log = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
		CreateCustomLog(_log4netLogName)
		' If writing the operation log fails, the search is abandoned before any query runs.
		If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "検索処理開始")) = False Then Exit Sub

		Try
			arrSqlParamList = CreateParamDataTable()

			' The grid gets one row per detail line, so a header with several detail rows appears
			' several times under the same OWNER_SEIKYU_ID.
			strSql.Append("SELECT c.KBN_MEI AS SEIKYU_KBN, ")
			strSql.Append("FORMAT(a.SEIKYU_MONTH, 'yyyy/MM') AS SEIKYU_MONTH, FORMAT(a.SEIKYU_DATE, 'yyyy/MM/dd') AS SEIKYU_DATE, h.NYUKIN_ITEM_MEI, ")
			strSql.Append("b.SEIKYU_GAKU, b.TAX_GAKU, d.KBN_MEI AS SEIKYUSHO_HAKKO_FLG_MEI, e.KBN_MEI AS NYUKIN_FLG_MEI, ")
			strSql.Append("a.OWNER_SEIKYU_ID, b.SEIKYUSAKI_ID ")
			strSql.Append("FROM T_OWNER_SEIKYU a, T_OWNER_SEIKYUM b ")
			' The LEFT JOIN binds only to b, and only items whose SETTEI_KBN is in the listed set
			' can match. Detail rows with no matching item are still returned, with a null
			' NYUKIN_ITEM_MEI.
			strSql.Append("LEFT JOIN M_NYUKIN_ITEM h ON b.NYUKIN_ITEM = h.NYUKIN_ITEM AND h.SETTEI_KBN IN (1,2,3,4,5,6,8,9), ")
			strSql.Append("(SELECT KBN_CD, KBN_MEI FROM M_KBN WHERE KBN_KIND = 41) c, ")
			strSql.Append("(SELECT KBN_CD, KBN_MEI FROM M_KBN WHERE KBN_KIND = 16) d, ")
            strSql.Append("(SELECT KBN_CD, KBN_MEI FROM M_KBN WHERE KBN_KIND = 21) e ")
            strSql.Append("WHERE a.OWNER_SEIKYU_ID = b.OWNER_SEIKYU_ID ")
			strSql.Append("AND b.SEIKYU_KBN = c.KBN_CD ")
			strSql.Append("AND a.SEIKYUSHO_HAKKO_FLG = d.KBN_CD ")
            strSql.Append("AND a.NYUKIN_FLG = e.KBN_CD ")
            strSql.Append("AND a.DFG = 0 AND b.DFG = 0 ")
            ' Keeps rows whose matched item is not deleted, plus rows where no item matched at
            ' all.
            strSql.Append("AND (h.DFG = 0 OR h.NYUKIN_ITEM IS NULL) ")
			If txtSEIKYU_MONTH_FROM.Text <> "" Then
				' Formatted month strings are fixed-width and zero-padded, so string order equals
				' date order; for example "…/09" sorts before "…/10".
				strSql.Append("AND FORMAT(a.SEIKYU_MONTH, 'yyyy/MM') >= @SEIKYU_MONTH_FROM ")
			End If
			If txtSEIKYU_MONTH_TO.Text <> "" Then
				strSql.Append("AND FORMAT(a.SEIKYU_MONTH, 'yyyy/MM') <= @SEIKYU_MONTH_TO ")
			End If
			If txtSEIKYU_DATE_FROM.Text <> "" Then
				strSql.Append("AND FORMAT(a.SEIKYU_DATE, 'yyyy/MM/dd') >= @SEIKYU_DATE_FROM ")
			End If
			If txtSEIKYU_DATE_TO.Text <> "" Then
				strSql.Append("AND FORMAT(a.SEIKYU_DATE, 'yyyy/MM/dd') <= @SEIKYU_DATE_TO ")
			End If
			' The "all" option adds no category condition, so both 200 and 310 detail rows are
			' returned.
			If optYANUSHI.Checked = True Then
                strSql.Append("AND b.SEIKYU_KBN = 200 ")
            End If
			If optGYOSHA.Checked = True Then
                strSql.Append("AND b.SEIKYU_KBN = 310 ")
            End If
			If txtSEIKYUSAKI_ID.Text <> "" Then
				strSql.Append("AND b.SEIKYUSAKI_ID = @SEIKYUSAKI_ID ")
			End If
			' A blank SelectedValue means the combo adds no flag condition.
			If Not String.IsNullOrWhiteSpace(CStr(cmbSEIKYUSHO_HAKKO_FLG.SelectedValue)) Then
				strSql.Append("AND a.SEIKYUSHO_HAKKO_FLG = @SEIKYUSHO_HAKKO_FLG ")
			End If
			If Not String.IsNullOrWhiteSpace(CStr(cmbNYUKIN_FLG.SelectedValue)) Then
				strSql.Append("AND a.NYUKIN_FLG = @NYUKIN_FLG ")
			End If
			strSql.Append("ORDER BY a.SEIKYU_MONTH, a.SEIKYU_DATE, a.OWNER_SEIKYU_ID")

			' Each parameter is added under the same test as its SQL clause above. The two blocks
			' must stay in step, or the query will reference an undeclared parameter.
			If txtSEIKYU_MONTH_FROM.Text <> "" Then
				CommonMdl.AddParamDataTable(arrSqlParamList, "@SEIKYU_MONTH_FROM", SqlDbType.VarChar, Format(txtSEIKYU_MONTH_FROM.Value, "yyyy/MM"))
			End If
			If txtSEIKYU_MONTH_TO.Text <> "" Then
				CommonMdl.AddParamDataTable(arrSqlParamList, "@SEIKYU_MONTH_TO", SqlDbType.VarChar, Format(txtSEIKYU_MONTH_TO.Value, "yyyy/MM"))
			End If
			If txtSEIKYU_DATE_FROM.Text <> "" Then
				CommonMdl.AddParamDataTable(arrSqlParamList, "@SEIKYU_DATE_FROM", SqlDbType.DateTime, Format(txtSEIKYU_DATE_FROM.Value, "yyyy/MM/dd"))
			End If
			If txtSEIKYU_DATE_TO.Text <> "" Then
				CommonMdl.AddParamDataTable(arrSqlParamList, "@SEIKYU_DATE_TO", SqlDbType.DateTime, Format(txtSEIKYU_DATE_TO.Value, "yyyy/MM/dd"))
			End If
			If txtSEIKYUSAKI_ID.Text <> "" Then
				CommonMdl.AddParamDataTable(arrSqlParamList, "@SEIKYUSAKI_ID", SqlDbType.Int, txtSEIKYUSAKI_ID.Text)
			End If
			If Not String.IsNullOrWhiteSpace(CStr(cmbSEIKYUSHO_HAKKO_FLG.SelectedValue)) Then
				CommonMdl.AddParamDataTable(arrSqlParamList, "@SEIKYUSHO_HAKKO_FLG", SqlDbType.SmallInt, cmbSEIKYUSHO_HAKKO_FLG.SelectedValue)
			End If
			If Not String.IsNullOrWhiteSpace(CStr(cmbNYUKIN_FLG.SelectedValue)) Then
				CommonMdl.AddParamDataTable(arrSqlParamList, "@NYUKIN_FLG", SqlDbType.SmallInt, cmbNYUKIN_FLG.SelectedValue)
			End If

			System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

			' With no filters the query runs without parameters. Otherwise, the logged text is the
			' command text that CommonMdl exposes after the parameterised call.
			If arrSqlParamList.Rows.Count = 0 Then
				'パラメーター無し
				dt = CommonMdl.GetDataTable(strSql.ToString)
				tmpdt = strSql.ToString
			Else
				'パラメーター有り
				dt = CommonMdl.GetDataTable(strSql.ToString, arrSqlParamList)
				tmpdt = CommonMdl.mdlCommandTextWithParameters
			End If
            log.Info(tmpdt)
            ' The remembered search state is updated before the row check, so a search that finds
            ' nothing still changes what btnIns_Click passes on.
            If optGYOSHA.Checked Then
                _seikyuKBNSearch = 310
            Else
                _seikyuKBNSearch = 200
            End If
            ' The display text of the issue-flag combo is stored, not its SelectedValue.
            _arrSearch(0) = txtSEIKYUSAKI_ID.Text
            _arrSearch(1) = cmbSEIKYUSHO_HAKKO_FLG.Text

            If dt.Rows.Count > 0 Then

				' Clearing first means the row just added is always at index i, so grid row i
				' lines up with data row i.
				dgvSeikyuList.Rows.Clear()

				For i As Integer = 0 To dt.Rows.Count - 1

                    dgvSeikyuList.Rows.Add()
                    dgvSeikyuList.Rows(i).Cells(Me.colSEIKYU_KBN.Index).Value = dt.Rows(i)("SEIKYU_KBN")
                    dgvSeikyuList.Rows(i).Cells(Me.colSEIKYU_MONTH.Index).Value = dt.Rows(i)("SEIKYU_MONTH")
                    dgvSeikyuList.Rows(i).Cells(Me.colSEIKYU_DATE.Index).Value = dt.Rows(i)("SEIKYU_DATE")
                    dgvSeikyuList.Rows(i).Cells(Me.colNYUKIN_ITEM_MEI.Index).Value = dt.Rows(i)("NYUKIN_ITEM_MEI")

                    dgvSeikyuList.Rows(i).Cells(Me.colSEIKYU_GAKU.Index).Value = dt.Rows(i)("SEIKYU_GAKU")

                    ' A null tax is shown as an empty string. Otherwise it is formatted with
                    ' separators, so 12345 becomes "12,345". The billed amount is shown
                    ' unformatted.
                    If IsDBNull(dt.Rows(i)("TAX_GAKU")) = True Then
                        dgvSeikyuList.Rows(i).Cells(Me.colTAX_GAKU.Index).Value = dt.Rows(i)("TAX_GAKU").ToString
                    Else
                        dgvSeikyuList.Rows(i).Cells(Me.colTAX_GAKU.Index).Value = Format(dt.Rows(i)("TAX_GAKU"), "#,0")
                    End If
                    dgvSeikyuList.Rows(i).Cells(Me.colSEIKYUSHO_HAKKO_FLG.Index).Value = dt.Rows(i)("SEIKYUSHO_HAKKO_FLG_MEI")
                    dgvSeikyuList.Rows(i).Cells(Me.colNYUKIN_FLG.Index).Value = dt.Rows(i)("NYUKIN_FLG_MEI")
                    dgvSeikyuList.Rows(i).Cells(Me.colOWNER_SEIKYU_ID.Index).Value = dt.Rows(i)("OWNER_SEIKYU_ID")
                    dgvSeikyuList.Rows(i).Cells(Me.colSEIKYUSAKI_ID.Index).Value = dt.Rows(i)("SEIKYUSAKI_ID")

                    ' The category label chooses the master to search. Each row costs one query,
                    ' and a failed lookup shows its own message and leaves that row's name blank.
                    If dt.Rows(i).Item("SEIKYU_KBN") = "家主" Then
                        dgvSeikyuList.Rows(i).Cells(Me.colSEIKYUSAKI.Index).Value = GetYanushi(dgvSeikyuList.Rows(i).Cells(Me.colSEIKYUSAKI_ID.Index).Value)
                    Else
                        dgvSeikyuList.Rows(i).Cells(Me.colSEIKYUSAKI.Index).Value = GetGyosha(dgvSeikyuList.Rows(i).Cells(Me.colSEIKYUSAKI_ID.Index).Value)
                    End If
                Next i
                ' Compute's Sum skips nulls and returns DBNull only when no row has a tax value.
                ' For example, amounts 1000 and 2000 with taxes 100 and null give a total of 3000
                ' + 100 = "3,100".
                If IsDBNull(dt.Compute("Sum(TAX_GAKU)", Nothing)) = True Then
                    Me.lblSeikyu_Gaku_Gokei.Text = Format(dt.Compute("Sum(SEIKYU_GAKU)", Nothing), "#,0")
                Else
                    Me.lblSeikyu_Gaku_Gokei.Text = Format(dt.Compute("Sum(SEIKYU_GAKU)", Nothing) + dt.Compute("Sum(TAX_GAKU)", Nothing), "#,0")
                End If
                Me.lblRowCount.Text = Format(dt.Rows.Count, "#,0")

                '一覧にチェックを全てONで表示
                For i As Integer = 0 To dgvSeikyuList.Rows.Count - 1
                    dgvSeikyuList.Rows(i).Cells("colCheckBox").Value = True
                Next

                '対象のパラメータを特定し行選択する
                Dim rowIndex As Integer = Integer.Parse(Me.lblRow.Text)
                If Not rowIndex.Equals(-1) Then
                    ' The loop picks the first grid row with the remembered ID, which matters
                    ' because several detail rows can share one header ID.
                    rowIndex = dgvSeikyuList.Rows.Count - 1
                    For i As Integer = 0 To rowIndex
                        If Me.lblRow.Text = dgvSeikyuList.Rows(i).Cells(Me.colOWNER_SEIKYU_ID.Index).Value Then
                            ' Setting CurrentCell also selects that row and scrolls it into view.
                            dgvSeikyuList.CurrentCell = dgvSeikyuList.Item(0, i)
                            Exit For
                        End If
                    Next
                Else
                    ' With no remembered record, nothing starts out selected, so
                    ' ChkSelectedDgvList refuses update or delete until the user picks a row.
                    dgvSeikyuList.ClearSelection()
                End If

                btnCsv.Enabled = True
                btnUpd.Enabled = True
                btnDel.Enabled = True
                btnHakko.Enabled = True
                dgvSeikyuList.Enabled = True
            Else
				'0件の場合、その旨表示する
				If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "表示するデータがありません。")) = False Then Exit Sub
				dgvSeikyuList.Rows.Clear()
				Me.lblSeikyu_Gaku_Gokei.Text = 0
				Me.lblRowCount.Text = 0

				'メッセージ表示 - I0001
				Call msg.DispMsg("I0001", Me._strDefaultFormText, "", "", "", "", "")

				btnCsv.Enabled = False
				btnUpd.Enabled = False
				btnDel.Enabled = False
				btnHakko.Enabled = False
				dgvSeikyuList.Enabled = False
				Exit Sub
			End If

            '操作ログ出力 - ＊＊＊件取得
            Dim msgWork As String = dt.Rows.Count & "件取得"
			If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, msgWork)) = False Then Exit Sub

			System.Windows.Forms.Cursor.Current = Cursors.Default
		Catch ex As Exception
			' Any failure in building, running or displaying the query shows E0028 and logs only
			' the stack trace. The grid may be left partly filled.
			Call msg.DispMsg("E0028", Me._strDefaultFormText, "家主請求情報の取得", "", "", "", "")
			log.Error(ex.StackTrace)
			System.Windows.Forms.Cursor.Current = Cursors.Default
		End Try

	End Sub

	''' <summary>
	''' 家主名の取得
	''' </summary>
	''' <param name="_id">家主ID</param>
	''' <returns></returns>
	Private Function GetYanushi(_id As Integer) As String

		Dim msg As New CommonMsg
		Dim comFormat As New CommonFormat
		Dim log = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
		Try
			Dim SqlSb As New Text.StringBuilder
			Dim arrParam As DataTable = New DataTable
			Dim dt As DataTable = New DataTable

			SqlSb.Append("SELECT a.OWNER_MEI ")
			SqlSb.Append("FROM M_OWNER a, T_OWNER_SEIKYUM b ")
			SqlSb.Append("WHERE a.OWNER_ID = b.SEIKYUSAKI_ID ")
			SqlSb.Append("AND a.OWNER_ID = @OWNER_ID ")
			SqlSb.Append("AND a.DFG = 0")

			arrParam = CreateParamDataTable()
			AddParamDataTable(arrParam, "@OWNER_ID", SqlDbType.Int, _id)

			dt = CommonMdl.GetDataTable(SqlSb.ToString(), arrParam)
			log.Info(mdlCommandTextWithParameters)

			'データなしの場合NGを返却
			If dt.Rows.Count = 0 Then
				Call msg.DispMsg("E0022", Me._strDefaultFormText, "家主マスタ", "", "", "", "")
				Return ""
			End If

			' The Object value is converted to String on return. A null name fails the conversion
			' and ends up in the Catch, which returns an empty string.
			Return dt.Rows(0).Item("OWNER_MEI")

		Catch ex As Exception
			Call msg.DispMsg("E0028", Me._strDefaultFormText, "家主名の取得", "", "", "", "")
			log.Error(ex.StackTrace)
			Return ""
		End Try

	End Function

	''' <summary>
	''' 関連業者名の取得
	''' </summary>
	''' <param name="_id">関連業者ID</param>
	''' <returns></returns>
	Private Function GetGyosha(_id As Integer) As String

		Dim msg As New CommonMsg
		Dim comFormat As New CommonFormat
		Dim log = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
		Try
			Dim SqlSb As New Text.StringBuilder
			Dim arrParam As DataTable = New DataTable
			Dim dt As DataTable = New DataTable

			SqlSb.Append("SELECT a.KANREN_GYS_MEI ")
			SqlSb.Append("FROM M_KANREN_GYS a, T_OWNER_SEIKYUM b ")
			SqlSb.Append("WHERE a.KANREN_GYS_ID = b.SEIKYUSAKI_ID ")
			SqlSb.Append("AND a.KANREN_GYS_ID = @KANREN_GYS_ID ")
			SqlSb.Append("AND a.DFG = 0")

			arrParam = CreateParamDataTable()
			AddParamDataTable(arrParam, "@KANREN_GYS_ID", SqlDbType.Int, _id)

			dt = CommonMdl.GetDataTable(SqlSb.ToString(), arrParam)
			log.Info(mdlCommandTextWithParameters)

			'データなしの場合NGを返却
			If dt.Rows.Count = 0 Then
				Call msg.DispMsg("E0022", Me._strDefaultFormText, "関連業者マスタ", "", "", "", "")
				Return ""
			End If

			Return dt.Rows(0).Item("KANREN_GYS_MEI")

		Catch ex As Exception
			Call msg.DispMsg("E0028", Me._strDefaultFormText, "関連業者名の取得", "", "", "", "")
			log.Error(ex.StackTrace)
			Return ""
		End Try

	End Function


	''' <summary>
	''' CSV出力ボタンが押された場合の処理
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	Private Sub BtnCsv_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCsv.Click

		Dim ComFunc As New Common
		' Exports the grid as it is currently displayed, with no new query.
		Call ComFunc.OutPutCsv(dgvSeikyuList, Me._strDefaultFormText, True, 1)

	End Sub

	''' <summary>
	''' 画面クリアボタンがクリックされた場合の処理
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	Private Sub btnClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClear.Click

		' 画面クリア
		ClearDisp()

		'行クリア
		dgvSeikyuList.Rows.Clear()

		' Actions stay disabled until a search finds rows.
		btnCsv.Enabled = False
		btnUpd.Enabled = False
		btnDel.Enabled = False
		btnHakko.Enabled = False
		dgvSeikyuList.Enabled = False

        ' Resets the remembered search so that a later insert receives empty conditions and
        ' category 200.
        _arrSearch(0) = ""
        _arrSearch(1) = ""
        _seikyuKBNSearch = 200

    End Sub

	''' <summary>
	''' 画面クリアボタンクリック処理
	''' </summary>
	Private Sub ClearDisp()

		' Controls are matched by a substring of their name and only among the form's direct
		' children.
		For Each ctrl As Control In Me.Controls
			If ctrl.Name.Contains("txt") Then
				ctrl.Text = Nothing
			End If
			If ctrl.Name.Contains("grp") Then
				' Checking optALL fires Seikyu_KBN_Changed, which clears and disables the billee
				' ID box.
				Me.optALL.Checked = True
			End If
			If ctrl.Name.Contains("lbl") Then
				ctrl.Text = Nothing
				' Every label is cleared, but lblRow is set back to -1 each time, so it always
				' ends at -1 and BtnSearch_Click can parse it.
				Me.lblRow.Text = -1
			End If
			If ctrl.Name.Contains("cmb") Then
				CType(ctrl, ComboBox).SelectedIndex = 0
				ctrl.Controls.Clear()
			End If
			If ctrl.Name.Contains("dgv") Then
				ctrl.Controls.Clear()
			End If
		Next

	End Sub

	''' <summary>
	''' チェックボックスにチェックが入っている行を取得する
	''' </summary>
	''' <returns></returns>
	Private Function ChkHakkoSelectedDgvList() As Boolean

		Dim msg As New CommonMsg

		' Rebuilt from scratch on each call. Because detail rows repeat header IDs, the list can
		' hold the same ID more than once.
		_arrSeikyuIdList.Clear()

		For i As Integer = 0 To dgvSeikyuList.Rows.Count - 1

            If CBool(dgvSeikyuList.Rows(i).Cells("colCheckBox").Value) = True Then
                _arrSeikyuIdList.Add(Integer.Parse(dgvSeikyuList.Rows(i).Cells("colOWNER_SEIKYU_ID").Value))
            End If
		Next

		' With nothing checked, shows E0019 and returns False, and the caller then skips output.
		If _arrSeikyuIdList.Count = 0 Then
			Call msg.DispMsg("E0019", Me._strDefaultFormText, "", "", "", "", "")
			Return False
		Else
			Return True
		End If

	End Function

    ''' <summary>
    ''' 登録ボタンがクリックされた場合の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnIns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnIns.Click

        ' Mode 1 opens the entry form with no record ID, seeded with the category and conditions
        ' of the last search.
        _frmYanushiSeikyuEnt = New frmYanushiSeikyuEnt(Me, 1, Nothing, _seikyuKBNSearch, _arrSearch(0), _arrSearch(1))
        _frmYanushiSeikyuEnt.Owner = Me
        _frmYanushiSeikyuEnt.Show()
        Me.Enabled = False

    End Sub

    ''' <summary>
    ''' 更新ボタンがクリックされた場合の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BtnUpd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpd.Click

		' ChkSelectedDgvList has set _seikyuID and _seikyuKBN by the time this branch runs.
		If Me.ChkSelectedDgvList Then

			' Stores the record ID so that a later search reselects it in the grid.
			lblRow.Text = dgvSeikyuList.CurrentRow.Cells(Me.colOWNER_SEIKYU_ID.Index).Value
			_frmYanushiSeikyuEnt = New frmYanushiSeikyuEnt(Me, 2, _seikyuID, _seikyuKBN, Nothing, Nothing)
			_frmYanushiSeikyuEnt.Owner = Me
			_frmYanushiSeikyuEnt.Show()
			Me.Enabled = False

		End If

	End Sub

	''' <summary>
	''' 削除ボタンがクリックされた場合の処理
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	Private Sub BtnDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDel.Click

		If Me.ChkSelectedDgvList Then

			' Mode 3 is passed with the same ID and category as update. lblRow is not set, so a
			' later search does not reselect the row.
			_frmYanushiSeikyuEnt = New frmYanushiSeikyuEnt(Me, 3, _seikyuID, _seikyuKBN, Nothing, Nothing)
			_frmYanushiSeikyuEnt.Owner = Me
			_frmYanushiSeikyuEnt.Show()
			Me.Enabled = False

		End If

	End Sub

	''' <summary>
	''' データグリッドビューで行がどのレコードを選択されているか
	''' </summary>
	''' <returns></returns>
	Private Function ChkSelectedDgvList() As Boolean

		Dim msg As New CommonMsg

		' Requires exactly one selected row, but the ID and category are read from CurrentRow, not
		' from SelectedRows.
		If Me.dgvSeikyuList.SelectedRows.Count = 1 Then

			_seikyuID = Integer.Parse(dgvSeikyuList.Rows(dgvSeikyuList.CurrentRow.Index).Cells("colOWNER_SEIKYU_ID").Value)
			' A row labelled "家主" maps to category 200, and any other label maps to 310, the same
			' two codes used by the search.
			If dgvSeikyuList.Rows(dgvSeikyuList.CurrentRow.Index).Cells("colSEIKYU_KBN").Value.ToString = "家主" Then
				_seikyuKBN = 200
			Else
				_seikyuKBN = 310
			End If

		Else

			'単一選択以外はエラー
			Call msg.DispMsg("E0019", Me._strDefaultFormText, "", "", "", "", "")
			Return False

		End If

		Return True

	End Function

	''' <summary>
	''' 選択
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	Private Sub DgvSeikyuList_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvSeikyuList.CellMouseUp

		If e.RowIndex >= 0 Then
			' The toggle runs only when both the current cell and the clicked cell are in column
			' 0, the checkbox column.
			If dgvSeikyuList.CurrentCellAddress.X = 0 Then
				If e.ColumnIndex = 0 Then
                    If CBool(dgvSeikyuList(e.ColumnIndex, e.RowIndex).Value) = True Then
                        dgvSeikyuList(e.ColumnIndex, e.RowIndex).Value = False
                    Else
                        dgvSeikyuList(e.ColumnIndex, e.RowIndex).Value = True
                    End If
                    ' Commits the new value right away, so ChkHakkoSelectedDgvList reads the
                    ' toggled state even while the cell is still in edit mode.
                    dgvSeikyuList.CommitEdit(DataGridViewDataErrorContexts.Commit)
                End If
            End If
		End If

	End Sub

	''' <summary>
	''' 請求者検索ボタンがクリックされた場合の処理
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	Private Sub BtnSeikyu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSeikyu.Click

		' Opens the owner search for the owner option and the vendor search for the vendor option.
		' With "all" selected, nothing opens.
		If Me.optYANUSHI.Checked = True Then
			' Nothing in this class sets the flag; it is a public property, so other forms can set
			' it to stop a second search form from opening.
			If Me.ShowOwnerKensaku = False Then
				Dim _frmYanushiKensaku = New frmYanushiList(Me, 0, -1, -1, False)
				_frmYanushiKensaku.Owner = Me
				_frmYanushiKensaku.Show()
				_frmYanushiKensaku.Activate()
				Me.Enabled = False
			End If
		ElseIf Me.optGYOSHA.Checked = True Then
			If Me.ShowGyoshaKensaku = False Then
				Dim _frmGyoshaKensaku = New frmGyousha(Me, 0, -1, -1, False)
				_frmGyoshaKensaku.Owner = Me
				_frmGyoshaKensaku.Show()
				_frmGyoshaKensaku.Activate()
				Me.Enabled = False
			End If
		End If

	End Sub

	''' <summary>
	''' 家主検索ボタンクリックフラグ
	''' </summary>
	''' <returns></returns>
	Public Property ShowOwnerKensaku() As Boolean
		Get
			Return _ShowOwnerKensaku
		End Get
		Set(ByVal value As Boolean)
			_ShowOwnerKensaku = value
		End Set
	End Property

	''' <summary>
	''' 業者検索ボタンクリックフラグ
	''' </summary>
	''' <returns></returns>
	Public Property ShowGyoshaKensaku() As Boolean
		Get
			Return _ShowGyoshaKensaku
		End Get
		Set(ByVal value As Boolean)
			_ShowGyoshaKensaku = value
		End Set
	End Property

	''' <summary>
	''' 請求先ＩＤ検証後、オーナーマスタから請求先名を取得する
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	Private Sub TxtSEIKYUSAKI_ID_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtSEIKYUSAKI_ID.Validating

		' An empty ID clears the name label and passes validation.
		If String.IsNullOrWhiteSpace(txtSEIKYUSAKI_ID.Text) = False Then

			Dim msg As New CommonMsg
			Dim comCtl As New CommonControl
			CommonMdl.CreateCustomLog(Me._log4netLogName)
			Dim mei As String

			' An ID not found in the chosen master shows E0100, selects the text and cancels
			' validation, so focus stays in the box until the ID is corrected or cleared.
			If Me.optYANUSHI.Checked Then
				mei = comCtl.GetOwnerMei(CInt(txtSEIKYUSAKI_ID.Text), 0)
				If String.IsNullOrWhiteSpace(mei) Then
					lblSeikyu.Text = ""
					Call msg.DispMsg("E0100", Me._strDefaultFormText, txtSEIKYUSAKI_ID.Text, "家主マスタ", "", "", "")
					txtSEIKYUSAKI_ID.SelectAll()
					e.Cancel = True
					Exit Sub
				Else
					lblSeikyu.Text = mei
				End If
			ElseIf Me.optGYOSHA.Checked Then
				mei = comCtl.GetGYSMei(CInt(txtSEIKYUSAKI_ID.Text), 0)
				If String.IsNullOrWhiteSpace(mei) Then
					lblSeikyu.Text = ""
					Call msg.DispMsg("E0100", Me._strDefaultFormText, txtSEIKYUSAKI_ID.Text, "関連業者マスタ", "", "", "")
					txtSEIKYUSAKI_ID.SelectAll()
					e.Cancel = True
					Exit Sub
				Else
					lblSeikyu.Text = mei
				End If
			End If

		Else
			lblSeikyu.Text = ""
		End If

	End Sub

	''' <summary>
	''' 終了ボタンがクリックされた場合の処理
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click

		Me.Close()

	End Sub

	''' <summary>
	''' 閉じる（×）ボタン等でフォームが閉じられる場合の処理（明示的に閉じられた場合に実行される）
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	Private Sub Frm_Disposed(sender As Object, e As System.EventArgs) Handles MyBase.Disposed
		Me.Close()
	End Sub

    Private Sub optAll_CheckedChanged(sender As Object, e As EventArgs) Handles optALL.CheckedChanged
        Seikyu_KBN_Changed()
    End Sub


    Private Sub optYanushi_CheckedChanged(sender As Object, e As EventArgs) Handles optYANUSHI.CheckedChanged
        Seikyu_KBN_Changed()
    End Sub

    Private Sub optGyosha_CheckedChanged(sender As Object, e As EventArgs) Handles optGYOSHA.CheckedChanged
        Seikyu_KBN_Changed()
    End Sub

    ''' <summary>
    ''' Fires from both the radio button being unchecked and the one being checked, so each switch
    ''' runs it twice. Either way the ID and name are cleared, because an ID from one master is not
    ''' valid for the other.
    ''' </summary>
    Private Sub Seikyu_KBN_Changed()
        txtSEIKYUSAKI_ID.Text = ""
        lblSeikyu.Text = ""
        If optALL.Checked = True Then
            Me.txtSEIKYUSAKI_ID.Text = Nothing
            Me.lblSeikyu.Text = Nothing

            ' Under "all", the billee ID cannot be entered or searched.
            Me.txtSEIKYUSAKI_ID.Enabled = False
            Me.btnSeikyu.Enabled = False
        Else
            Me.txtSEIKYUSAKI_ID.Enabled = True
            Me.btnSeikyu.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' 全選択ボタンがクリックされた際の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BtnSentaku_Click(sender As Object, e As EventArgs) Handles btnSentaku.Click

        '一覧に全てチェックON
        For i As Integer = 0 To dgvSeikyuList.Rows.Count - 1
            ' Checks every row, so the next invoice output covers all listed rows.
            dgvSeikyuList.Rows(i).Cells("colCheckBox").Value = True
        Next

    End Sub

    ''' <summary>
    ''' 全解除ボタンがクリックされた際の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BtnKaijo_Click(sender As Object, e As EventArgs) Handles btnKaijo.Click

        '一覧に全てチェックOFF
        For i As Integer = 0 To dgvSeikyuList.Rows.Count - 1
            ' Unchecks every row. Invoice output then stops with E0019 until at least one row is
            ' checked again.
            dgvSeikyuList.Rows(i).Cells("colCheckBox").Value = False
        Next

    End Sub

    ''' <summary>
    ''' A double-click opens the update form exactly like BtnUpd_Click, and it also remembers the
    ''' row for reselection.
    ''' </summary>
    Private Sub dgvSeikyuList_DoubleClick(sender As Object, e As EventArgs) Handles dgvSeikyuList.DoubleClick
        If Me.ChkSelectedDgvList Then

            lblRow.Text = dgvSeikyuList.CurrentRow.Cells(Me.colOWNER_SEIKYU_ID.Index).Value
            _frmYanushiSeikyuEnt = New frmYanushiSeikyuEnt(Me, 2, _seikyuID, _seikyuKBN, Nothing, Nothing)
            _frmYanushiSeikyuEnt.Owner = Me
            _frmYanushiSeikyuEnt.Show()
            Me.Enabled = False

        End If
    End Sub

    Private Async Sub BtnHakko_Click(sender As Object, e As EventArgs) Handles btnHakko.Click

        Dim msg As New CommonMsg

        ' When no row is checked, the handler returns without changing Enabled.
        If Not ChkHakkoSelectedDgvList() Then
            Exit Sub
        Else
            '帳票クラスの生成
            ' log4net用名称
            CommonMdl.CreateCustomLog(Me._log4netLogName)
            ' The report receives the collected ID list itself, which ChkHakkoSelectedDgvList
            ' rebuilds on its next call.
            Dim repOwnerSeikyu = New repOwnerSeikyu("口座振込請求書", 2, Me._arrSeikyuIdList)

            Dim intReturnValue As Integer
            Me.Enabled = False

            ' OutPut runs on a thread-pool thread so the UI thread keeps pumping messages while
            ' the form is disabled.
            Dim t As Task = Task.Run(Sub() intReturnValue = repOwnerSeikyu.OutPut())
            Await t
        End If

        ' Runs after the awaited output task finishes, which re-enables the form.
        Me.Enabled = True

    End Sub

End Class
