' Searches either contractors (契約者) or owners (家主) under a selectable search category, lists the
' matches in a grid with a check column, and passes the checked IDs to repAtena to print address
' labels. Load sets up Enter-to-Tab and per-textbox key filters, fills the combo boxes, clears the
' screen and keeps output disabled until a search returns rows. The search button checks the date
' ranges, then GetKYS or GetYanushi builds a parameterised SQL query from the filled fields, binds
' the result and records in _kbn which search ran. The public Edit methods copy a selected
' record's ID and name into the search fields. Output gathers the checked IDs, splits the
' output-type text into paper size and label count, and runs the report on a worker thread while
' the form is disabled.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Text
Imports log4net
Public Class frmAtena
    ''' <summary>
    ''' Captured in the constructor from the designer caption and passed as the title argument to
    ''' every DispMsg call and to the operation log.
    ''' </summary>
    Private _strDefaultFormText As String
    Private _frm As Form

    ''' <summary>
    ''' BtnKbnSearch_Click opens a new lookup form only while the matching flag is False; nothing in
    ''' this class sets either flag to True.
    ''' </summary>
    Public Property ShowOwnerKensaku As Boolean = False
    Public Property ShowKYSKensaku As Boolean = False

    ''' <summary>
    ''' Passed to CreateCustomLog on load, on each search and on each output.
    ''' </summary>
    Private ReadOnly _log4netLogName As String = "宛名印刷"
    ''' <summary>
    ''' Rebuilt from scratch by ChkOutputSelectedDgvList on every output click; holds the Integer
    ''' TAISHO_ID of each checked row and is handed to repAtena.
    ''' </summary>
    Private _arrSearchIdList As New ArrayList
    ''' <summary>
    ''' These three are re-derived from cmbOUTPUT_TYPE.Text in both Validating handlers and in
    ''' BtnOutput_Click. _size is the first two characters, and _number runs from index 6 up to but
    ''' not including the last character; for an 11-character text, Substring(6, 4) takes characters
    ''' 6 through 9.
    ''' </summary>
    Private _OutputType As String = Nothing
    Private _size As String = Nothing
    Private _number As String = Nothing
    ''' <summary>
    ''' Set to 1 after a contractor search and 2 after an owner search, and left at 0 until a search
    ''' runs; repAtena receives it along with the IDs, so it tells the report which search produced
    ''' them.
    ''' </summary>
    Private _kbn As Integer

    ''' <summary>
    ''' The designer caption is read right after InitializeComponent, before any other code can
    ''' change Me.Text.
    ''' </summary>
    Public Sub New(ByVal frmOya As Form)
        InitializeComponent()
        _frm = frmOya

        'デフォルトフォームテキスト
        _strDefaultFormText = Me.Text
    End Sub
    ''' <summary>
    ''' Order matters here: SetCmb fills the combo boxes before ClearDisp sets SelectedIndex to 0 on
    ''' the combos it finds inside panels, and an index of 0 on an empty combo would be out of
    ''' range.
    ''' </summary>
    Private Sub FrmAtena_Load(sender As Object, e As EventArgs) Handles Me.Load

        Me.Top = 1
        Me.Left = 1
        ' KeyPreview lets the form's KeyDown handler see a key before the focused control does,
        ' which the Enter-to-Tab handling needs.
        Me.KeyPreview = True

        AddHandler Me.KeyDown, AddressOf FrmAtena_KeyDown

        ' Only the form's direct child controls are scanned, so a TextBox nested inside a panel or
        ' group box gets neither KeyPress handler from this loop. The handler depends on the box's
        ' ImeMode: Disable gets the numeric filter and any other mode gets the text filter.
        For Each c In Me.Controls

            'テキストボックスだったらIME制御する
            If TypeOf c Is TextBox Then

                'IMEモード制御
                If DirectCast(c, TextBox).ImeMode = ImeMode.Disable Then
                    '数値
                    AddHandler DirectCast(c, Control).KeyPress, AddressOf NumericText_KeyPress
                Else
                    '文字列
                    AddHandler DirectCast(c, Control).KeyPress, AddressOf TextBox_KeyPress
                End If
            End If
        Next

        'フォームに対するログ設定
        REMS.CommonMdl.CreateCustomLog(_log4netLogName)

        'コンボボックス初期化
        SetCmb(sender, e)

        '画面クリア
        ClearDisp()

        '初期表示（印刷開始位置）
        txtOUTPUT_START.Text = 1

        '出力ボタン・データグリッド非活性設定
        btnOutput.Enabled = False
        ' The grid stays disabled until GetKYS or GetYanushi finds at least one row.
        dgvAtena.Enabled = False

    End Sub

    ''' <summary>
    ''' フォーム単位のキー制御
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FrmAtena_KeyDown(sender As Object, e As KeyEventArgs)

        ' The check below uses the active control's ToString text, which includes its type name;
        ' accStr stays empty when no control has focus, so Enter is still handled.
        Dim acc As Control = Me.ActiveControl
        Dim accStr As String = ""

        If Not acc Is Nothing Then
            accStr = acc.ToString
        End If

        'コントロール名を取得
        If Not (accStr.Contains("DataGridView") Or accStr.Contains("dgv")) Then

            ' Enterが押された場合

            If e.KeyCode = Keys.Enter Then
                ' Enter moves focus to the next control and Shift+Enter moves it back. Grids are
                ' excluded so that Enter keeps its own behaviour inside them, and Handled keeps
                ' the key from reaching the focused control.
                ProcessTabKey(Not e.Shift)
                e.Handled = True
            End If

        End If
    End Sub


    ''' <summary>
    ''' （共通処理）Textbox数値のみ入力許可
    ''' </summary>
    Private Sub NumericText_KeyPress( _
        ByVal sender As Object, _
        ByVal e As KeyPressEventArgs)

        ' The actual filtering rule lives in Common; this wrapper only gives AddHandler a method
        ' with the right signature.
        Dim obj As New Common
        obj.NumericText_KeyPress(sender, e)

    End Sub

    ''' <summary>
    ''' （共通処理）Textboxのデフォルト制御
    ''' IMEの入力を制御する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TextBox_KeyPress(
        ByVal Sender As Object,
        ByVal e As KeyPressEventArgs
        )

        ' As with the numeric filter, the rule lives in Common.TextBox_KeyPress.
        Dim objCommon As New Common

        objCommon.TextBox_KeyPress(Sender, e)

    End Sub


    ''' <summary>
    ''' コンボボックス初期設定
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub SetCmb(
             ByVal sender As Object,
             ByVal e As EventArgs
             )
        '検索区分：家賃集金・管理明細
        Common.SetComboBox.SetCmbKbn(cmbSearchKbn, True, 65, 0)

        '宛名印刷出力タイプ
        Common.SetComboBox.SetCmbKbn(cmbOUTPUT_TYPE, False, 55, 0)

        '印字開始位置設定
        cmbOUTPUT_TYPE_SelectionChangeCommitted(sender, e)

    End Sub

    ''' <summary>
    ''' クリアボタン
    ''' </summary>
    Private Sub BtnClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClear.Click

        ' Passing the button's name, which is never empty, makes ClearDisp clear only the search
        ' panel. The grid's bound data is then cleared through ClearDataGridList.
        Me.ClearDisp(sender.name.ToString)
        CommonMdl.ClearDataGridList(dgvAtena.DataSource)


    End Sub

    ''' <summary>
    ''' 画面クリア
    ''' </summary>
    Private Sub ClearDisp(Optional ByVal pSenderName As String = "")

        '全てクリア
        For Each ctl As Control In Me.Controls

            ' An empty name, as when Load calls this, clears text and combo boxes in every panel
            ' whose Name contains "pnl". A non-empty name clears only panels whose Name contains
            ' "pnlSearch". Matching is done by substring of the control Name, so renaming a panel
            ' changes what gets cleared.
            If String.IsNullOrEmpty(pSenderName) Then

                'クリアボタンで押された個所のコントロール名によって分岐する
                If ctl.Name.Contains("pnl") Then '小項目が対象

                    For Each controlss As Control In ctl.Controls

                        If controlss.Name.Contains("txt") Then

                            controlss.Text = Nothing

                        ElseIf controlss.Name.Contains("cmb") Then

                            ' The combo goes back to its first item. Controls.Clear removes child
                            ' controls of the combo itself, not its list items.
                            DirectCast(controlss, ComboBox).SelectedIndex = 0
                            controlss.Controls.Clear()

                        End If

                    Next

                End If

            Else

                If (ctl.Name.Contains("pnlSearch")) Then '検索項目ならクリア

                    For Each controlss As Control In ctl.Controls

                        If controlss.Name.Contains("txt") Then

                            controlss.Text = Nothing

                        ElseIf controlss.Name.Contains("cmb") Then

                            DirectCast(controlss, ComboBox).SelectedIndex = 0
                            controlss.Controls.Clear()

                        End If

                    Next

                End If

            End If

        Next

        '検索区分：家主
        grpKBN.Enabled = True
        ' If the owner option was not already checked, this raises optKBN_CheckedChanged, which
        ' resets the search category to its first item and empties the search fields.
        optYANUSHI.Checked = True

        '検索日付項目は非活性
        Call ClearSearchDate()

    End Sub

    ''' <summary>
    ''' 検索ボタン押下
    ''' </summary>
    Private Sub BtnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click

        ' Both message boxes in this method use commsg.
        Dim commsg As New CommonMsg

        '押下ログを出す
        REMS.CommonMdl.CreateCustomLog(_log4netLogName)
        '操作ログ出力
        If REMS.CommonMdl.FuncOperationLog(REMS.CommonMdl.CreateOperationLog(0, _strDefaultFormText, "検索処理開始")) = False Then
            ' The search stops quietly if writing the operation log fails.
            Exit Sub
        End If

        'From・Toが入力されてる場合、From<=Toであることをチェック
        If Not String.IsNullOrWhiteSpace(txtSEARCH_DATE1_FROM.Text) And Not String.IsNullOrWhiteSpace(txtSEARCH_DATE1_TO.Text) Then
            ' The From and To texts are compared as strings. When both use the same zero-padded
            ' year-first format, character order matches date order, so the later From date fails
            ' with E0101 and focus moves to To.
            If txtSEARCH_DATE1_FROM.Text > txtSEARCH_DATE1_TO.Text Then
                commsg.DispMsg("E0101", _strDefaultFormText, lblSEARCH_DATE1.Text)
                txtSEARCH_DATE1_TO.Focus()
                Exit Sub
            End If
        End If
        If Not String.IsNullOrWhiteSpace(txtSEARCH_DATE2_FROM.Text) And Not String.IsNullOrWhiteSpace(txtSEARCH_DATE2_TO.Text) Then
            If txtSEARCH_DATE2_FROM.Text > txtSEARCH_DATE2_TO.Text Then
                commsg.DispMsg("E0101", _strDefaultFormText, lblSEARCH_DATE2.Text)
                txtSEARCH_DATE2_TO.Focus()
                Exit Sub
            End If
        End If

        ' _kbn is set after the query whether or not it returned rows or failed.
        If optKYS.Checked = True Then
            '契約者検索
            Call GetKYS()
            _kbn = 1
        Else
            '家主検索
            Call GetYanushi()
            _kbn = 2
        End If

        '全てチェックを入れる状態にする
        Dim count As Integer = dgvAtena.Rows.Count - 1

        For i As Integer = 0 To count Step 1

            dgvAtena.Rows(i).Cells("colCheckBox").Value = True

        Next

    End Sub


    ''' <summary>
    ''' 抽出処理（契約者）
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetKYS()

        Dim commsg As New CommonMsg

        Dim strSql As New StringBuilder

        ' The logger is named after the method, so SQL and errors from this search are logged
        ' under its name.
        Dim objLog = log4net.LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try

            ' Each parameter row is added under exactly the same condition as the SQL clause that
            ' names it, so the two sets always match.
            Dim param As DataTable = CommonMdl.CreateParamDataTable()

            ' Because BUKKEN_MEI is included in the DISTINCT, the result has one row per
            ' contractor and property, and a contractor with several properties appears on several
            ' rows with the same TAISHO_ID. The aliases TAISHO_MEI, KEISHO and TAISHO_ID match
            ' GetYanushi's, so the same grid columns bind for either search.
            strSql.Append("SELECT DISTINCT ")
            strSql.Append("  KYS_MEI AS TAISHO_MEI, ")
            strSql.Append("  KYS_KEISHO AS KEISHO, ")
            strSql.Append("  M_KYS.POST_CD, ")
            strSql.Append("  M_KYS.ADDR1, ")
            strSql.Append("  M_KYS.ADDR2, ")
            strSql.Append("  M_KYS.ADDR3, ")
            strSql.Append("  M_KYS.KYS_ID AS TAISHO_ID, ")
            strSql.Append("  T_BUKKEN.BUKKEN_MEI ")
            strSql.Append("FROM M_KYS ")
            strSql.Append("INNER JOIN T_KEIYAKU ON M_KYS.KYS_ID = T_KEIYAKU.KYS_ID ")
            strSql.Append("INNER JOIN T_BUKKEN ON T_BUKKEN.BUKKEN_ID = T_KEIYAKU.BUKKEN_ID ")

            '検索区分が家賃集金(2)のときのみ必要なテーブルが異なる
            If Me.FncConvZeno(cmbSearchKbn.SelectedValue).Equals(2) Then
                ' For category 2, the inner join to T_SEIKYU on both the contract ID and KY_SEQ
                ' keeps only contracts that have billing rows.
                strSql.Append("INNER JOIN T_SEIKYU ON T_KEIYAKU.KEIYAKU_ID = T_SEIKYU.KEIYAKU_ID AND T_KEIYAKU.KY_SEQ = T_SEIKYU.KY_SEQ ")
            End If

            ' Only M_KYS rows with DFG 0 are kept, and any contract listed in T_KEIYAKU_CANCEL is
            ' left out.
            strSql.Append("WHERE M_KYS.DFG = 0 ")
            strSql.Append("AND T_KEIYAKU.KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL) ")

            If Not String.IsNullOrWhiteSpace(txtSEARCH_ID.Text) Then
                strSql.Append("AND M_KYS.KYS_ID = @KYS_ID ")
            End If

            If Not String.IsNullOrWhiteSpace(txtSEARCH_NAME.Text) Then
                strSql.Append("AND M_KYS.KYS_MEI LIKE @KYS_MEI ")
            End If

            If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
                strSql.Append("AND T_BUKKEN.BUKKEN_NO = @BUKKEN_NO ")
            End If

            If Not String.IsNullOrWhiteSpace(txtBUKKEN_MEI.Text) Then
                strSql.Append("AND T_BUKKEN.BUKKEN_MEI LIKE @BUKKEN_MEI ")
            End If

            '検索区分が更新連絡(1)のときのみ更新通知予定日を考慮する
            If Me.FncConvZeno(cmbSearchKbn.SelectedValue).Equals(1) Then
                If Not String.IsNullOrWhiteSpace(Me.txtSEARCH_DATE1_FROM.Text) Then
                    ' The stored date is cut to its yyyy/MM/dd form before the compare, so only
                    ' the day counts and not the time.
                    strSql.Append("AND FORMAT(T_KEIYAKU.RENEW_NOTICE_YOTEI_DATE, 'yyyy/MM/dd') >= @DATE1_FROM ")
                End If
                If Not String.IsNullOrWhiteSpace(Me.txtSEARCH_DATE1_TO.Text) Then
                    strSql.Append("AND FORMAT(T_KEIYAKU.RENEW_NOTICE_YOTEI_DATE, 'yyyy/MM/dd') <= @DATE1_TO ")
                End If
            End If


            '検索区分が家賃集金(2)のときのみ請求テーブルに紐づける
            If Me.FncConvZeno(cmbSearchKbn.SelectedValue).Equals(2) Then

                ' Only billing rows whose NYUKIN_FLG is 0 or 2 are kept.
                strSql.Append("AND NYUKIN_FLG IN (0, 2) ")

                If Not String.IsNullOrWhiteSpace(Me.txtSEARCH_DATE1_FROM.Text) Then
                    ' SEIKYU_MONTH is compared with the first-of-month values built for
                    ' @DATE1_FROM and @DATE1_TO below.
                    strSql.Append("AND T_SEIKYU.SEIKYU_MONTH >= @DATE1_FROM ")
                End If
                If Not String.IsNullOrWhiteSpace(Me.txtSEARCH_DATE1_TO.Text) Then
                    strSql.Append("AND T_SEIKYU.SEIKYU_MONTH <= @DATE1_TO ")
                End If
                If Not String.IsNullOrWhiteSpace(Me.txtSEARCH_DATE2_FROM.Text) Then
                    strSql.Append("AND FORMAT(T_SEIKYU.SEIKYU_DATE, 'yyyy/MM/dd') >= @DATE2_FROM ")
                End If
                If Not String.IsNullOrWhiteSpace(Me.txtSEARCH_DATE2_TO.Text) Then
                    strSql.Append("AND FORMAT(T_SEIKYU.SEIKYU_DATE, 'yyyy/MM/dd') <= @DATE2_TO ")
                End If

            End If

            strSql.Append("ORDER BY M_KYS.KYS_ID")

            '契約者ID
            If Not String.IsNullOrWhiteSpace(Me.txtSEARCH_ID.Text) Then
                ' ID and property number are sent as Int, so the text is converted when the
                ' parameter is used.
                CommonMdl.AddParamDataTable(param, "@KYS_ID", SqlDbType.Int, Me.txtSEARCH_ID.Text)
            End If

            '契約者名
            If Not String.IsNullOrWhiteSpace(Me.txtSEARCH_NAME.Text) Then
                '部分一致検索
                CommonMdl.AddParamDataTable(param, "@KYS_MEI", SqlDbType.NVarChar, "%" & Me.txtSEARCH_NAME.Text & "%")
            End If

            '物件番号
            If Not String.IsNullOrWhiteSpace(Me.txtBUKKEN_NO.Text) Then
                CommonMdl.AddParamDataTable(param, "@BUKKEN_NO", SqlDbType.Int, Me.txtBUKKEN_NO.Text)
            End If

            '物件名
            If Not String.IsNullOrWhiteSpace(Me.txtBUKKEN_MEI.Text) Then
                '部分一致検索
                CommonMdl.AddParamDataTable(param, "@BUKKEN_MEI", SqlDbType.NVarChar, "%" & Me.txtBUKKEN_MEI.Text & "%")
            End If


            '検索区分が更新連絡(1)のときのみ更新通知予定日を考慮する
            If Me.FncConvZeno(cmbSearchKbn.SelectedValue).Equals(1) Then

                If Not String.IsNullOrWhiteSpace(Me.txtSEARCH_DATE1_FROM.Text) Then
                    ' Category 1 and category 2 both fill @DATE1_FROM and @DATE1_TO, but only one
                    ' block runs because the category has a single value.
                    CommonMdl.AddParamDataTable(param, "@DATE1_FROM", SqlDbType.DateTime, Format(Me.txtSEARCH_DATE1_FROM.Value, "yyyy/MM/dd"))
                End If
                If Not String.IsNullOrWhiteSpace(Me.txtSEARCH_DATE1_TO.Text) Then
                    CommonMdl.AddParamDataTable(param, "@DATE1_TO", SqlDbType.DateTime, Format(Me.txtSEARCH_DATE1_TO.Value, "yyyy/MM/dd"))
                End If
            End If


            '検索区分が家賃集金(2)のときのみ請求テーブル条件を考慮する
            If Me.FncConvZeno(cmbSearchKbn.SelectedValue).Equals(2) Then

                If Not String.IsNullOrWhiteSpace(Me.txtSEARCH_DATE1_FROM.Text) Then
                    ' For category 2, the day is forced to 01, so picking the same month as From
                    ' and To makes both bounds that month's first day, and a SEIKYU_MONTH on that
                    ' day passes both.
                    CommonMdl.AddParamDataTable(param, "@DATE1_FROM", SqlDbType.DateTime, Format(Me.txtSEARCH_DATE1_FROM.Value, "yyyy/MM/01"))
                End If
                If Not String.IsNullOrWhiteSpace(Me.txtSEARCH_DATE1_TO.Text) Then
                    CommonMdl.AddParamDataTable(param, "@DATE1_TO", SqlDbType.DateTime, Format(Me.txtSEARCH_DATE1_TO.Value, "yyyy/MM/01"))
                End If
                If Not String.IsNullOrWhiteSpace(Me.txtSEARCH_DATE2_FROM.Text) Then
                    CommonMdl.AddParamDataTable(param, "@DATE2_FROM", SqlDbType.DateTime, Format(Me.txtSEARCH_DATE2_FROM.Value, "yyyy/MM/dd"))
                End If
                If Not String.IsNullOrWhiteSpace(Me.txtSEARCH_DATE2_TO.Text) Then
                    CommonMdl.AddParamDataTable(param, "@DATE2_TO", SqlDbType.DateTime, Format(Me.txtSEARCH_DATE2_TO.Value, "yyyy/MM/dd"))
                End If

            End If

            ' The wait cursor is reset on both the success path and the error path.
            Cursor.Current = Cursors.WaitCursor

            'SQL実行
            Dim dt As DataTable
            Dim commandText As String

            ' With no parameters, the plain overload runs and the SQL itself is logged. Otherwise,
            ' the logged text is read from CommonMdl.mdlCommandTextWithParameters after the call.
            If param.Rows.Count = 0 Then
                dt = CommonMdl.GetDataTable(strSql.ToString)
                commandText = strSql.ToString
            Else
                dt = CommonMdl.GetDataTable(strSql.ToString, param)
                commandText = CommonMdl.mdlCommandTextWithParameters
            End If

            'SQLログ出力
            objLog.Info(commandText)

            ' The output button and the grid are enabled only when rows came back.
            If dt.Rows.Count > 0 Then
                'データグリッドに反映
                dgvAtena.DataSource = dt
                '出力ボタン・データグリッド活性化
                btnOutput.Enabled = True
                dgvAtena.Enabled = True
            Else

                'データグリッドに反映(データなし)
                CommonMdl.ClearDataGridList(dgvAtena.DataSource)
                commsg.DispMsg("I0001", _strDefaultFormText)

                '出力ボタン・データグリッド非活性化
                btnOutput.Enabled = False
                dgvAtena.Enabled = False

            End If

            ' No row appears selected after the bind, while the check column still shows all rows
            ' checked once the caller's loop runs.
            dgvAtena.ClearSelection()

            Cursor.Current = Cursors.Default

        Catch ex As Exception
            ' Any failure while building or running the query shows E0028 and logs the stack
            ' trace, and the grid and buttons keep their earlier state.
            commsg.DispMsg("E0028", _strDefaultFormText, "契約者宛名情報の取得")
            'エラーログ出力
            objLog.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' 抽出処理（家主）
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetYanushi()

        Dim commsg As New CommonMsg

        Dim strSql As New StringBuilder

        Dim objLog = log4net.LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try

            Dim param As DataTable = CommonMdl.CreateParamDataTable()

            ' As in GetKYS, BUKKEN_MEI inside the DISTINCT gives one row per owner and property
            ' name, under the shared aliases.
            strSql.Append("SELECT DISTINCT ")
            strSql.Append("  OWNER_MEI AS TAISHO_MEI, ")
            strSql.Append("  OWNER_KEISHO AS KEISHO, ")
            strSql.Append("  M_OWNER.POST_CD, ")
            strSql.Append("  M_OWNER.ADDR1, ")
            strSql.Append("  M_OWNER.ADDR2, ")
            strSql.Append("  M_OWNER.ADDR3, ")
            strSql.Append("  M_OWNER.OWNER_ID AS TAISHO_ID, ")
            strSql.Append("  SUB.BUKKEN_MEI ")
            strSql.Append("FROM ")
            strSql.Append("  M_OWNER ")
            strSql.Append("INNER JOIN ")
            ' SUB lists rooms with their property, limited to rooms whose OWN_END_DATE is empty or
            ' later than the last day of the current month (EOMONTH of GETDATE). An owner is
            ' therefore matched only through rooms still owned past this month.
            strSql.Append("  (SELECT T_ROOM.OWNER_ID, T_BUKKEN.BUKKEN_NO, T_BUKKEN.BUKKEN_MEI ")
            strSql.Append("     FROM T_ROOM ")
            strSql.Append("          INNER JOIN T_BUKKEN ON T_ROOM.BUKKEN_ID = T_BUKKEN.BUKKEN_ID ")
            strSql.Append("            AND (T_ROOM.OWN_END_DATE IS NULL ")
            strSql.Append("       OR (T_ROOM.OWN_END_DATE IS NOT NULL AND FORMAT(T_ROOM.OWN_END_DATE, 'yyyy/MM/dd') > FORMAT(EOMONTH(GETDATE()), 'yyyy/MM/dd'))) ")
            strSql.Append("    ) SUB ON M_OWNER.OWNER_ID = SUB.OWNER_ID ")
            strSql.Append("WHERE ")
            ' This query applies neither the category nor the date filters; only the ID, name and
            ' property fields narrow it.
            strSql.Append("  M_OWNER.DFG = 0 ")

            If Not String.IsNullOrWhiteSpace(Me.txtSEARCH_ID.Text) Then
                strSql.Append("AND M_OWNER.OWNER_ID = @OWNER_ID ")
            End If

            If Not String.IsNullOrWhiteSpace(Me.txtSEARCH_NAME.Text) Then
                strSql.Append("AND OWNER_MEI LIKE @OWNER_MEI ")
            End If

            If Not String.IsNullOrWhiteSpace(Me.txtBUKKEN_NO.Text) Then
                strSql.Append("AND SUB.BUKKEN_NO = @BUKKEN_NO ")
            End If

            If Not String.IsNullOrWhiteSpace(Me.txtBUKKEN_MEI.Text) Then
                strSql.Append("AND SUB.BUKKEN_MEI LIKE @BUKKEN_MEI ")
            End If


            strSql.Append("ORDER BY M_OWNER.OWNER_ID")

            '家主ID
            If Not String.IsNullOrWhiteSpace(Me.txtSEARCH_ID.Text) Then
                ' As in GetKYS, each parameter is added under the same test as its clause.
                CommonMdl.AddParamDataTable(param, "@OWNER_ID", SqlDbType.Int, Me.txtSEARCH_ID.Text)
            End If

            '家主名
            If Not String.IsNullOrWhiteSpace(Me.txtSEARCH_NAME.Text) Then
                '部分一致検索
                CommonMdl.AddParamDataTable(param, "@OWNER_MEI", SqlDbType.NVarChar, "%" & Me.txtSEARCH_NAME.Text & "%")
            End If

            '物件番号
            If Not String.IsNullOrWhiteSpace(Me.txtBUKKEN_NO.Text) Then
                CommonMdl.AddParamDataTable(param, "@BUKKEN_NO", SqlDbType.Int, Me.txtBUKKEN_NO.Text)
            End If

            '物件名
            If Not String.IsNullOrWhiteSpace(Me.txtBUKKEN_MEI.Text) Then
                '部分一致検索
                CommonMdl.AddParamDataTable(param, "@BUKKEN_MEI", SqlDbType.NVarChar, "%" & Me.txtBUKKEN_MEI.Text & "%")
            End If


            Cursor.Current = Cursors.WaitCursor

            'SQL実行
            Dim dt As DataTable
            Dim commandText As String

            ' The same logging split as in GetKYS: the plain SQL text, or the text with parameters
            ' from CommonMdl.
            If param.Rows.Count = 0 Then
                dt = CommonMdl.GetDataTable(strSql.ToString)
                commandText = strSql.ToString
            Else
                dt = CommonMdl.GetDataTable(strSql.ToString, param)
                commandText = CommonMdl.mdlCommandTextWithParameters
            End If

            'SQLログ出力
            objLog.Info(commandText)

            If dt.Rows.Count > 0 Then
                'データグリッドに反映
                dgvAtena.DataSource = dt
                '出力ボタン・データグリッド活性化
                btnOutput.Enabled = True
                dgvAtena.Enabled = True
            Else

                'データグリッドに反映(データなし)
                CommonMdl.ClearDataGridList(dgvAtena.DataSource)
                commsg.DispMsg("I0001", _strDefaultFormText)

                '出力ボタン・データグリッド非活性化
                btnOutput.Enabled = False
                dgvAtena.Enabled = False

            End If

            dgvAtena.ClearSelection()

            Cursor.Current = Cursors.Default

        Catch ex As Exception
            ' The error text names the owner lookup so it can be told apart from the contractor
            ' failure.
            commsg.DispMsg("E0028", _strDefaultFormText, "家主宛名情報の取得")
            'エラーログ出力
            objLog.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
        End Try

    End Sub


    ''' <summary>
    ''' 検索区分の検索ボタン押下　
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnKbnSearch_Click(
            ByVal sender As Object,
            ByVal e As EventArgs
            ) Handles btnKbnSearch.Click

        '検索区分判定
        If optKYS.Checked Then

            '同名のフォームが存在する場合処理を行わないようにする
            '契約者マスタ検索画面処理
            If ShowKYSKensaku = False Then
                '契約者マスタ検索画面オープン
                Dim keiyakuKensaku As New frmKYSList(Me, 0) With {
                    .Owner = Me
                }
                ' Setting Owner to this form keeps the lookup window in front of it.
                keiyakuKensaku.Show()
                keiyakuKensaku.Activate()
            End If

        Else

            '同名のフォームが存在する場合処理を行わないようにする
            '家主マスタ検索画面処理
            If ShowOwnerKensaku = False Then
                '家主マスタ検索画面オープン
                Dim KyoutyouKensaku As New frmYanushiList(Me, 0) With {
                    .Owner = Me
                }
                ' The owner lookup gets the same constructor arguments and ownership as the
                ' contractor lookup.
                KyoutyouKensaku.Show()
                KyoutyouKensaku.Activate()
            End If

        End If
        '親の入力を不可にする
        Me.Enabled = False

    End Sub

    ''' <summary>
    ''' 移動後の処理（家主マスタの検索画面→移動元の画面）
    ''' </summary>
    ''' <param name="YanushiMst"></param>
    ''' <remarks></remarks>
    Public Sub txtYanushi_ID_Edit(
        ByVal YanushiMst As Object
        )

        'データグリッドのクリックされた行の家主IDを渡す
        Me.txtSEARCH_ID.Text = YanushiMst.OWNERID

        '家主名
        Me.txtSEARCH_NAME.Text = YanushiMst.OWNERMei

    End Sub

    ''' <summary>
    ''' 移動後の処理（契約者マスタの検索画面→移動元の画面）
    ''' </summary>
    ''' <param name="KYSMst"></param>
    ''' <remarks></remarks>
    Public Sub txtKYS_ID_Edit(
        ByVal KYSMst As Object
        )

        'データグリッドのクリックされた行の契約者IDを渡す
        Me.txtSEARCH_ID.Text = KYSMst.KYSID

        '契約者名
        Me.txtSEARCH_NAME.Text = KYSMst.KYSMei

    End Sub
    ''' <summary>
    ''' The property lookup receives this form and becomes its owned window, and then this form
    ''' disables itself.
    ''' </summary>
    Private Sub btnBukken_Click(sender As Object, e As EventArgs) Handles btnBukkenkensaku.Click
        '物件マスタ画面呼び出し
        Dim sBukkenInfo As New frmBukken_kensaku(Me) With {
            .Owner = Me
        }
        sBukkenInfo.Show()
        '親の入力を不可にする
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' 移動元にデータを返す。
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub txtBUKKEN_NO_Edit(sBukkenList As Object)
        '物件番号と物件名をセット
        txtBUKKEN_NO.Text = sBukkenList.BukkenNO
        ' The argument is late-bound, so any object exposing BukkenNO and BukkenMei works here. A
        ' missing member fails at run time rather than at compile time.
        txtBUKKEN_MEI.Text = sBukkenList.BukkenMei
    End Sub

    ''' <summary>
    ''' A non-blank ID must resolve to a name through GetSearchID. Otherwise E0100 names the entered
    ''' ID and the master searched, the text is selected, and Cancel keeps focus in the box. A blank
    ''' ID also clears the name.
    ''' </summary>
    Private Sub txtSEARCH_ID_Validating(sender As Object, e As CancelEventArgs) Handles txtSEARCH_ID.Validating

        Dim commsg As New CommonMsg

        If Not String.IsNullOrWhiteSpace(txtSEARCH_ID.Text) Then
            If Not GetSearchID() Then
                If optKYS.Checked Then
                    commsg.DispMsg("E0100", _strDefaultFormText, txtSEARCH_ID.Text, "契約者マスタ")
                Else
                    commsg.DispMsg("E0100", _strDefaultFormText, txtSEARCH_ID.Text, "家主マスタ")
                End If
                txtSEARCH_ID.SelectAll()
                e.Cancel = True
                Exit Sub
            End If
        Else
            txtSEARCH_ID.Text = ""
            txtSEARCH_NAME.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Chooses the contractor or owner lookup from the option buttons, passing 0 as the second
    ''' argument. As a side effect, the found name, or an empty string, is written into
    ''' txtSEARCH_NAME, and any non-blank name counts as found.
    ''' </summary>
    Private Function GetSearchID() As Boolean

        '共通コントロールクラス生成
        Dim CommonCon As New CommonControl
        Dim strSearchName As String
        Dim blnResult As Boolean

        If optKYS.Checked Then
            strSearchName = CommonCon.GetKYSMei(txtSEARCH_ID.Text, 0)
        Else
            strSearchName = CommonCon.GetOwnerMei(txtSEARCH_ID.Text, 0)
        End If

        If String.IsNullOrWhiteSpace(strSearchName) Then
            txtSEARCH_NAME.Text = ""
            blnResult = False
        Else
            txtSEARCH_NAME.Text = strSearchName
            blnResult = True
        End If

        Return blnResult

    End Function
    ''' <summary>
    ''' GetBukkenNo returns comma-separated text, and its second field becomes the property name;
    ''' for example, a result of "12,NAME" puts NAME into txtBUKKEN_MEI. A blank result shows E0100
    ''' and cancels the focus change, and a blank number clears the name.
    ''' </summary>
    Private Sub txtBUKKEN_NO_Validating(sender As Object, e As CancelEventArgs) Handles txtBUKKEN_NO.Validating
        If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
            Dim objLog = log4net.LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
            Dim commsg As New CommonMsg
            Dim CommonCon As New CommonControl
            Dim ImputData As String

            ImputData = CommonCon.GetBukkenNo(txtBUKKEN_NO.Text)

            If String.IsNullOrWhiteSpace(ImputData) Then
                commsg.DispMsg("E0100", _strDefaultFormText, txtBUKKEN_NO.Text, "物件情報")
                e.Cancel = True
                txtBUKKEN_NO.SelectAll()
            Else
                txtBUKKEN_MEI.Text = ImputData.Split(","c)(1)
            End If

        Else
            txtBUKKEN_MEI.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Column 0 is the check column. The check is toggled only for data rows where both the current
    ''' cell and the clicked cell are in that column, and CommitEdit pushes the new value at once
    ''' instead of waiting for the cell to lose focus.
    ''' </summary>
    Private Sub DgvAtena_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvAtena.CellMouseUp

        If e.RowIndex >= 0 Then '列ヘッダー以外のセルがクリックされた場合チェックを切り替える
            If dgvAtena.CurrentCellAddress.X = 0 AndAlso e.ColumnIndex = 0 Then
                If dgvAtena(e.ColumnIndex, e.RowIndex).Value = True Then
                    dgvAtena(e.ColumnIndex, e.RowIndex).Value = False
                Else
                    dgvAtena(e.ColumnIndex, e.RowIndex).Value = True
                End If
                dgvAtena.CommitEdit(DataGridViewDataErrorContexts.Commit)
            End If
        End If

    End Sub

    ''' <summary>
    ''' 検索一覧にてチェックボックスにチェックが入っているかチェック
    ''' </summary>
    ''' <returns></returns>
    Private Function ChkOutputSelectedDgvList() As Boolean
        ' The list is cleared first so IDs from an earlier output click do not carry over. Each
        ' checked row's colTAISHO_ID value is parsed with Integer.Parse. With none checked, E0019
        ' is shown and False makes BtnOutput_Click stop.
        Dim commsg As New CommonMsg

        '契約者・家主ID用リストクリア
        _arrSearchIdList.Clear()

        'チェックボックスにチェックが入っている行のIDを取得する
        Dim count As Integer = dgvAtena.Rows.Count - 1
        For i As Integer = 0 To count Step 1
            If dgvAtena.Rows(i).Cells("colCheckBox").Value = True Then
                _arrSearchIdList.Add(
                    Integer.Parse(dgvAtena.Rows(i).Cells("colTAISHO_ID").Value)
                )
            End If

        Next

        If _arrSearchIdList.Count = 0 Then
            commsg.DispMsg("E0019", _strDefaultFormText)
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' 終了ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        ' Closes the form without any check.
        Me.Close()
    End Sub

    ''' <summary>
    ''' 閉じる
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FrmAzukariList_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Me.Close()
    End Sub

    ''' <summary>
    ''' 全選択ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnSentaku_Click(sender As Object, e As EventArgs) Handles btnSentaku.Click

        '全てチェックを入れる状態にする
        Dim count As Integer = dgvAtena.Rows.Count - 1

        ' Walks every row index, so rows scrolled out of view are checked too.
        For i As Integer = 0 To count Step 1

            dgvAtena.Rows(i).Cells("colCheckBox").Value = True

        Next

    End Sub

    ''' <summary>
    ''' 全解除ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnKaijo_Click(sender As Object, e As EventArgs) Handles btnKaijo.Click

        Dim count As Integer = dgvAtena.Rows.Count - 1

        ' The same full walk as the select-all button, setting every check to False.
        For i As Integer = 0 To count Step 1

            'チェックをすべてはずす
            dgvAtena.Rows(i).Cells("colCheckBox").Value = False

        Next

    End Sub

    ''' <summary>
    ''' 印刷開始位置フォーカスを失った時の処理（ここで出力タイプをチェックしてしまう為任意の項目を選択した瞬間に発生せざるを得ない）
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtOUTPUT_START_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtOUTPUT_START.Validating

        ' Recomputes size and label count from the current output type, then requires the start
        ' position to be from 1 to _number. For example, with _number "12", entering 13 or 0 shows
        ' E0018 with the range 1 to 12, and Cancel keeps focus in the box.
        Dim commsg As New CommonMsg

        _OutputType = cmbOUTPUT_TYPE.Text
        _size = _OutputType.Substring(0, 2)
        _number = _OutputType.Substring(6, _OutputType.Length - 7)

        '数値が入力されていた場合に印刷開始位置がマスタより大きい、または０なら警告表示
        If Not String.IsNullOrWhiteSpace(Me.txtOUTPUT_START.Text) Then
            If Integer.Parse(Me.txtOUTPUT_START.Text) > _number Or Integer.Parse(Me.txtOUTPUT_START.Text) = 0 Then
                commsg.DispMsg("E0018", _strDefaultFormText, "印刷開始位置", 1, _number)
                txtOUTPUT_START.Focus()
                e.Cancel = True
            End If
        End If

    End Sub


    ''' <summary>
    ''' 出力タイプ　フォーカスを失った時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmbOUTPUT_TYPE_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles cmbOUTPUT_TYPE.Validating

        ' Runs the same range check as the start-position box, but does not cancel, so the new
        ' output type is kept and focus moves to the start position to be corrected.
        Dim commsg As New CommonMsg

        _OutputType = cmbOUTPUT_TYPE.Text
        _size = _OutputType.Substring(0, 2)
        _number = _OutputType.Substring(6, _OutputType.Length - 7)

        '印刷開始位置がマスタより大きい、または０なら警告表示
        If Not String.IsNullOrWhiteSpace(Me.txtOUTPUT_START.Text) Then
            If Integer.Parse(Me.txtOUTPUT_START.Text) > _number Or Integer.Parse(Me.txtOUTPUT_START.Text) = 0 Then
                commsg.DispMsg("E0018", _strDefaultFormText, "印刷開始位置", 1, _number)
                txtOUTPUT_START.Focus()
            End If
        End If

    End Sub


    ''' <summary>
    ''' Set on each grid cell click from positional columns 7 and 8 of the current row, and used by
    ''' dgvAtena_Sorted to find that same record again.
    ''' </summary>
    Dim intRow As Integer
    Dim strRow As String
    Private Sub dgvAtena_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvAtena.CellClick
        ' A click with no current row leaves the previously remembered values unchanged.
        If dgvAtena.CurrentRow Is Nothing Then
        Else
            intRow = dgvAtena.CurrentRow.Cells(7).Value
            strRow = dgvAtena.CurrentRow.Cells(8).Value
        End If

    End Sub

    ''' <summary>
    ''' ソート後にフォーカスを設定
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub dgvAtena_Sorted(sender As Object, e As EventArgs) Handles dgvAtena.Sorted

        ' Finds the first row whose column 7 matches intRow, then searches from that row on for a
        ' column 8 match and makes its first cell current. If column 7 matches but no later row
        ' matches column 8, the method leaves without moving, and with no column 7 match nothing
        ' changes. The indexes are positional, so reordering the grid's columns changes what is
        ' matched.
        For row As Integer = 0 To dgvAtena.Rows.Count - 1
            If intRow = dgvAtena.Rows(row).Cells(7).Value Then
                For row2 As Integer = row To dgvAtena.Rows.Count - 1
                    If strRow = dgvAtena.Rows(row2).Cells(8).Value Then
                        dgvAtena.CurrentCell = dgvAtena.Item(0, row2)
                        Exit Sub
                    End If
                Next
                Exit Sub
            End If
        Next

    End Sub

    ''' <summary>
    ''' 出力タイプ　選択時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub cmbOUTPUT_TYPE_SelectionChangeCommitted(
        ByVal sender As Object,
        ByVal e As EventArgs
        ) Handles cmbOUTPUT_TYPE.SelectionChangeCommitted

        Dim dtItem As New DataTable
        dtItem.Columns.Add("id", GetType(Object))
        dtItem.Columns.Add("Name", GetType(String))

        Dim items As String() = {}

        ' An output type whose value is 1 gets 10 start positions, and any other type gets 12.
        If Integer.Parse(cmbOUTPUT_TYPE.SelectedValue).Equals(Integer.Parse("1")) Then
            items = {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"}
        Else
            items = {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12"}
        End If

        Try
            For i = 0 To items.Length - 1
                ' Each row's id is the zero-based index and its Name is the one-based position
                ' text, so choosing "5" gives a value of 4.
                dtItem.Rows.Add(i, items(i).ToString)
            Next
        Catch ex As Exception
            'エラーログ作成
            Dim objErrorLog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            objErrorLog.Error(ex.Message)
        End Try

        '一覧にバインドする
        cmbOUTPUT_START.DataSource = dtItem

        'キー項目名
        cmbOUTPUT_START.ValueMember = "id"
        '表示項目名
        cmbOUTPUT_START.DisplayMember = "Name"

        '初期表示(1)
        txtOUTPUT_START.Text = 1

    End Sub

    Private Sub cmbOUTPUT_START_SelectionChangeCommitted(
        ByVal sender As Object,
        ByVal e As EventArgs
        ) Handles cmbOUTPUT_START.SelectionChangeCommitted

        ' Adds back the 1 taken off by the zero-based id; choosing "5" gives id 4, and 4 + 1
        ' writes 5 into the start-position box.
        txtOUTPUT_START.Text = Me.cmbOUTPUT_START.SelectedValue + 1

    End Sub

    ''' <summary>
    ''' 検索区分　選択時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub cmbSearchKbn_SelectionChangeCommitted(
            ByVal sender As Object,
            ByVal e As EventArgs
            ) Handles cmbSearchKbn.SelectionChangeCommitted

        Try

            Dim getThisMonthStr As String
            Dim getNextMonthStr As String
            Dim workDate As Date

            ' FncConvZeno turns an empty or DBNull SelectedValue into 0, so that case falls into
            ' Case 0.
            Select Case Me.FncConvZeno(cmbSearchKbn.SelectedValue)

                Case 0
                    '家主

                    '検索区分
                    '強制的に家主になる
                    grpKBN.Enabled = True
                    ' Checking the owner option raises optKBN_CheckedChanged, which sets
                    ' cmbSearchKbn.SelectedIndex in code; that does not raise
                    ' SelectionChangeCommitted, so this handler is not re-entered.
                    optYANUSHI.Checked = True

                    '日付不要
                    Call ClearSearchDate()

                Case 1
                    '更新連絡

                    '検索区分
                    '強制的に契約者になる
                    optKYS.Checked = True
                    ' Checking the contractor option unchecks the owner option, whose
                    ' CheckedChanged handler switches the labels to contractor. The option group
                    ' is then locked.
                    grpKBN.Enabled = False

                    '通知予定日(From～To)：翌月1日～翌月末日
                    lblSEARCH_DATE1.Text = "更新通知予定日"
                    pnlSEARCH_DATE1.Enabled = True
                    pnlSEARCH_DATE1.Location = New System.Drawing.Point(146, 160)

                    workDate = Today
                    ' Worked through for today in month M: From is day 1 of month M+1. That text
                    ' is parsed and a month is added to reach day 1 of M+2, and one day less is
                    ' the last day of M+1, whatever its length. The From picker's custom format
                    ' shows day 01 whatever day it holds.
                    getThisMonthStr = Format(workDate.AddMonths(1), "yyyy/MM/01")
                    txtSEARCH_DATE1_FROM.Text = getThisMonthStr
                    txtSEARCH_DATE1_FROM.CustomFormat = "yyyy/MM/01"

                    workDate = Date.Parse(getThisMonthStr)
                    workDate = workDate.AddMonths(1)
                    getNextMonthStr = Format(workDate.AddDays(-1), "yyyy/MM/dd")
                    txtSEARCH_DATE1_TO.Text = getNextMonthStr
                    txtSEARCH_DATE1_TO.CustomFormat = "yyyy/MM/dd"


                    ' Category 1 uses only the first date range, so the second is blanked and
                    ' disabled.
                    lblSEARCH_DATE2.Text = ""
                    txtSEARCH_DATE2_FROM.Text = ""
                    txtSEARCH_DATE2_TO.Text = ""
                    pnlSEARCH_DATE2.Enabled = False

                Case 2
                    '家賃集金

                    '検索区分
                    '強制的に契約者になる
                    optKYS.Checked = True
                    grpKBN.Enabled = False

                    '家賃月
                    lblSEARCH_DATE1.Text = "家賃月"
                    pnlSEARCH_DATE1.Enabled = True
                    ' This is the same panel position that ClearSearchDate restores; category 1
                    ' moves the panel to a different x.
                    pnlSEARCH_DATE1.Location = New System.Drawing.Point(111, 160)
                    getThisMonthStr = Format(Today, "yyyy/MM/01")
                    ' Both ends of the rent-month range start at the current month and are
                    ' displayed as year and month only. GetKYS later forces both to day 01.
                    txtSEARCH_DATE1_FROM.Text = getThisMonthStr
                    txtSEARCH_DATE1_FROM.CustomFormat = "yyyy/MM"
                    getNextMonthStr = Format(Today, "yyyy/MM/01")
                    txtSEARCH_DATE1_TO.Text = getNextMonthStr
                    txtSEARCH_DATE1_TO.CustomFormat = "yyyy/MM"

                    '請求締日
                    lblSEARCH_DATE2.Text = "請求締日"
                    pnlSEARCH_DATE2.Enabled = True
                    txtSEARCH_DATE2_FROM.Text = ""
                    ' The billing-date To value is the first day of this month minus one day, the
                    ' last day of the previous month, and its From value is left blank.
                    workDate = Date.Parse(Format(Today, "yyyy/MM/01"))
                    getNextMonthStr = Format(workDate.AddDays(-1), "yyyy/MM/dd")
                    txtSEARCH_DATE2_TO.Text = getNextMonthStr

                Case 3

                    '検索区分
                    '強制的に契約者になる
                    optKYS.Checked = True
                    grpKBN.Enabled = False

                    '日付不要
                    Call ClearSearchDate()

            End Select

            ' The ID, name and property fields are emptied after every category change, including
            ' when a Case raised no option change.
            ClearSearchItem()

        Catch ex As Exception

            Dim objErrorLog = log4net.LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
            Dim commsg As New CommonMsg

            ' Any failure while setting up the fields for a category shows E0028 and logs the
            ' stack trace.
            commsg.DispMsg("E0028", _strDefaultFormText, "検索区分による検索条件項目の設定")
            'エラーログ出力
            objErrorLog.Error(ex.StackTrace)

        End Try

    End Sub

    ''' <summary>
    ''' コンボボックスの値を数値に変換する（空文字、Nothing、DBNull.Valueの場合「0」に変換）
    ''' </summary>
    ''' <param name="pVal">文字列（数値に変換できる値に限る）</param>
    ''' <returns></returns>
    Private Function FncConvZeno(pVal As Object) As Integer

        'DBNullの場合、０に変換
        If pVal Is DBNull.Value Then
            pVal = 0
        End If

        If IsNothing(pVal) = True OrElse
            String.IsNullOrWhiteSpace(pVal) = True Then

            pVal = 0

        End If

        ' When pVal was replaced with the number 0, late binding converts it so Integer.Parse
        ' returns 0.
        Return Integer.Parse(pVal)

    End Function

    ''' <summary>
    ''' Only optYANUSHI's event is handled, but it fires both when the option becomes checked and
    ''' when it becomes unchecked, so both branches run.
    ''' </summary>
    Private Sub optKBN_CheckedChanged(sender As Object, e As EventArgs) Handles optYANUSHI.CheckedChanged

        ' Choosing the owner option resets the category to its first item. The assignment is made
        ' in code, so the category's change handler does not run.
        If Me.optYANUSHI.Checked = True Then

            Me.lblSEARCH_ID.Text = "家主ID"
            Me.lblSEARCH_NAME.Text = "家主名"

            'コンボボックス（検索区分）クリア
            cmbSearchKbn.SelectedIndex = 0

        Else

            Me.lblSEARCH_ID.Text = "契約者ID"
            Me.lblSEARCH_NAME.Text = "契約者名"

        End If

        '検索項目クリア
        ClearSearchItem()

    End Sub

    ''' <summary>
    ''' 検索項目のクリア
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearSearchItem()

        '契約者ID
        Me.txtSEARCH_ID.Text = ""
        '契約者名
        Me.txtSEARCH_NAME.Text = ""
        '物件番号
        Me.txtBUKKEN_NO.Text = ""
        '物件名
        Me.txtBUKKEN_MEI.Text = ""

    End Sub

    ''' <summary>
    ''' 検索日付項目のクリア
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearSearchDate()

        '日付（家賃月）
        pnlSEARCH_DATE1.Location = New System.Drawing.Point(111, 160)
        ' Empties and disables both date panels and puts the first panel back at its default
        ' position.
        lblSEARCH_DATE1.Text = ""
        txtSEARCH_DATE1_FROM.Text = ""
        txtSEARCH_DATE1_TO.Text = ""
        pnlSEARCH_DATE1.Enabled = False

        '日付（請求締日）
        lblSEARCH_DATE2.Text = ""
        txtSEARCH_DATE2_FROM.Text = ""
        txtSEARCH_DATE2_TO.Text = ""
        pnlSEARCH_DATE2.Enabled = False

    End Sub

    ''' <summary>
    ''' 出力処理
    ''' </summary>
    Private Async Sub BtnOutput_Click(
            ByVal sender As Object,
            ByVal e As EventArgs
            ) Handles btnOutput.Click

        ' Async Sub so the report can run off the UI thread while this handler awaits it.
        Dim commsg As New CommonMsg

        'チェックがついている行　確認処理
        If ChkOutputSelectedDgvList() = False Then
            ' Nothing is built or printed unless at least one row is checked.
            Exit Sub
        End If

        'ログ生成
        CommonMdl.CreateCustomLog(_log4netLogName)

        '出力タイプ(ex.A3-1)
        _OutputType = cmbOUTPUT_TYPE.Text
        '用紙サイズ(ex.A3)
        _size = _OutputType.Substring(0, 2)
        '総面付数(ex.1)
        _number = _OutputType.Substring(6, _OutputType.Length - 7)

        ' The size and label count were re-read from the visible combo text just above, so the
        ' report gets the current choice even if neither Validating handler has run.
        Dim outputResult As Integer
        Dim objRepAtena As New repAtena(Me, "宛名印刷", _arrSearchIdList, _kbn, _size, _number)

        ' The form stays disabled while OutPut runs, so the grid, the checks and the buttons
        ' cannot change during printing.
        Me.Enabled = False

        ' OutPut runs on a thread-pool thread, and Await brings execution back to the UI thread
        ' before the form is enabled again.
        Await Task.Run(Sub() outputResult = objRepAtena.OutPut())

        Me.Enabled = True

    End Sub

End Class
