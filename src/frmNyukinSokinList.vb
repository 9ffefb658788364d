' Searches billing lines together with their payment and remittance records, shows the result in a
' grid and exports it to CSV. On load the form wires key handlers, writes the opening logs, fills
' the three condition combo boxes and clears every input. The search handler first runs
' ChkSerchExec. It then builds one SQL statement whose optional WHERE clauses and named parameters
' are added under matching conditions, runs it through GetDataTable and binds the table to the
' grid. The combo handlers enable or clear the date pickers that the search reads, and the
' cell-click and sort handlers share arrRow to keep the selected row after a sort.
Imports System.Configuration
Imports System.Reflection
Imports System.Text
Imports log4net

''' <summary>
''' Form holding the search conditions and the result grid; the grid and the CSV button stay
''' disabled until a search returns at least one row.
''' </summary>
Public Class frmNyukinSokinList

#Region "変数・定数定義"

    '使用方法選択(全入力項目初期化含む)
    Private Shared _formInstance As frmNyukinSokinList
    ''' <summary>
    ''' Fixed at construction; mode 0 sets the window title below, other values keep the designer
    ''' title.
    ''' </summary>
    Private ReadOnly intMode As Integer
    ''' <summary>
    ''' Title read after the constructor's title step; reused as the screen name in operation logs,
    ''' messages and the CSV output call.
    ''' </summary>
    Private _strDefaultFormText As String
    Private _frm As Form
    ''' <summary>
    ''' Four cell values of the last clicked row (cells 1, 2, 3 and 5), written by the cell-click
    ''' handler and compared by the Sorted handler to find that row again.
    ''' </summary>
    Private arrRow(3) As String

#End Region

#Region "コンストラクタ"

    ''' <summary>
    ''' コンストラクター
    ''' </summary>
    ''' <param name="frmOya">親フォーム</param>
    ''' <param name="mode">処理モード(初期値0又は空:別ウィンドウ起動、1:子画面起動)</param>
    Public Sub New(frmOya As Form, mode As Integer)

        intMode = mode
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()
        _frm = frmOya
        ' The title is set after InitializeComponent, because the designer's Text assignment would
        ' otherwise overwrite it; CompareTo(0) = 0 holds only for mode 0.
        If intMode.CompareTo(0) = 0 Then
            Me.Text = "入金・送金一覧"
        End If
        _strDefaultFormText = Me.Text

        'フリーズ
        For i As Integer = 0 To 8
            ' Freezes the first nine grid columns (indexes 0 to 8) so they stay visible during
            ' horizontal scrolling; the grid needs at least nine designer-defined columns or
            ' Columns(i) throws.
            dgvNyukinSokinList.Columns(i).Frozen = True
        Next i


    End Sub

    ''' <summary>
    ''' インスタンス
    ''' </summary>
    ''' <returns></returns>
    Public Shared Property FormInstance As frmNyukinSokinList
        Get
            Return _formInstance
        End Get
        Set(value As frmNyukinSokinList)
            _formInstance = value
        End Set
    End Property

#End Region

#Region "Form Event"

    ''' <summary>
    ''' Formのクローズを補完
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FrmNyukinSokinList_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Me.Close()

    End Sub
    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Enterキーを押した時にTabに置き換える処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FrmNyukinSokinList_KeyDown(sender As Object, e As KeyEventArgs)

        ' With no focused control the empty string makes the grid test below fail, so Enter is
        ' still turned into Tab.
        Dim ctl As Control = Me.ActiveControl
        Dim ctlY As String = ""
        If (ctl IsNot Nothing) Then
            ctlY = ctl.ToString
        End If

        ' Enter inside a grid keeps its normal behaviour; the test matches on the control's
        ' ToString text, so any control whose text contains either string is skipped as well.
        If Not (ctlY.Contains("DataGridView") Or ctlY.Contains("dgv")) Then
            If e.KeyCode = Keys.Enter Then
                ' Shift+Enter moves focus backward and plain Enter moves it forward; Handled stops
                ' the key from reaching the control.
                Me.ProcessTabKey(Not e.Shift)
                e.Handled = True
            End If
        End If

    End Sub
    ''' <summary>
    ''' Pins the window to the top-left of the screen and prepares the inputs; if the opening
    ''' operation log fails, it stops before the combos are filled and the grid is cleared.
    ''' </summary>
    Private Sub FrmNyukinSokinList_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        '画面位置を固定
        Me.Top = 1
        Me.Left = 1

        ' KeyPreview lets the form's KeyDown see keys before the focused control, which the
        ' Enter-to-Tab handler needs; that handler is wired here rather than with Handles.
        Me.KeyPreview = True
        AddHandler Me.KeyDown, AddressOf FrmNyukinSokinList_KeyDown

        ' Only direct children of the form are scanned, so text boxes inside panels get no filter
        ' from this loop; boxes with IME disabled get the digit-only filter and all others get the
        ' general one.
        For Each ctl As Control In Me.Controls
            If TypeOf ctl Is TextBox Then
                If CType(ctl, TextBox).ImeMode = ImeMode.Disable Then
                    AddHandler CType(ctl, TextBox).KeyPress, AddressOf NumericText_KeyPress
                Else
                    AddHandler CType(ctl, TextBox).KeyPress, AddressOf TextBox_KeyPress
                End If
            End If
        Next

        'カスタムイベントログ
        CreateCustomLog(_strDefaultFormText)
        'オペレーションログ
        If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "処理開始")) = False Then
            Exit Sub
        End If
        ' Combos are filled before ClearDisp because ClearDisp sets each combo's SelectedIndex to
        ' 0, which needs items to exist.
        Call Me.SetComboBox()
        Call Me.ClearDisp()
        ' Empties whatever the grid is bound to; the grid and the CSV button stay disabled until a
        ' search finds rows.
        Call ClearDataGridList(dgvNyukinSokinList.DataSource)
        Me.btnCsv.Enabled = False
        dgvNyukinSokinList.Enabled = False

    End Sub


#End Region

#Region "Button Event"

    ''' <summary>
    ''' 検索押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BtnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        '共通メッセージクラス
        Dim cMsg As New CommonMsg
        '変数定義
        Dim strSQL As New StringBuilder
        Dim prmData As DataTable
        Dim dt As DataTable
        Dim strOprationLog As String
        'ログ設定
        Dim logger As ILog = LogManager.GetLogger(MethodInfo.GetCurrentMethod().Name)

        'カスタムイベントログ
        CreateCustomLog(_strDefaultFormText)
        'オペレーションログ
        If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "検索処理開始")) = False Then
            ' A failed operation log write ends the search before any validation or query.
            Exit Sub
        End If
        'Try
        Try

            '前提チェック
            If Not ChkSerchExec() Then Exit Sub

            'パラメータ用DataTable設定
            prmData = CreateParamDataTable()

            'SQL生成
            strSQL.Append("SELECT ")
            ' The aliases below are the column names of the bound DataTable; the ORDER BY uses
            ' NYUKIN_ITEM_CD, so renaming that alias breaks the sort clause.
            strSQL.Append("  A.OWNER_MEI AS OWNER_MEI, ")                                        '家主
            strSQL.Append("  A.BUKKEN_NO AS BUKKEN_NO, ")                                        '物件番号
            strSQL.Append("  A.BUKKEN_MEI AS BUKKEN_MEI, ")                                      '物件名
            strSQL.Append("  A.ROOM_NO AS ROOM_NO, ")                                            '部屋番号
            strSQL.Append("  A.NYUKIN_ITEM_MEI AS NYUKIN_ITEM, ")                                '入金項目名
            strSQL.Append("  A.NYUKIN_ITEM AS NYUKIN_ITEM_CD, ")                                 '入金項目コード
            strSQL.Append("  A.KYS_MEI AS KYS_MEI, ")                                            '請求先
            ' FORMAT turns dates into text on the server, so the grid and CSV show them already
            ' formatted and the grid sorts them as strings.
            strSQL.Append("  FORMAT(A.SEIKYU_MONTH, 'yyyy/MM') AS SEIKYU_MONTH, ")               '家賃年月
            strSQL.Append("  FORMAT(A.SEIKYU_DATE, 'yyyy/MM/dd') AS SEIKYU_DATE, ")              '家賃請求締日
            strSQL.Append("  A.SEIKYU_GAKU AS SEIKYU_GAKU, ")                                    '請求額
            strSQL.Append("  FORMAT(B.NYUKIN_DATE, 'yyyy/MM/dd') AS NYUKIN_DATE, ")              '入金日
            strSQL.Append("  B.KBN_MEI AS NYUKIN_KBN, ")                                         '入金区分名
            strSQL.Append("  B.NYUKIN_GAKU AS NYUKIN_GAKU, ")                                    '入金額
            strSQL.Append("  FORMAT(C.SOKIN_TAISHO_DATE, 'yyyy/MM/dd') AS SOKIN_DATE, ")         '送金日
            strSQL.Append("  C.SOKIN_GAKU AS SOKIN_GAKU, ")                                      '送金額
            strSQL.Append("  A.YACHIN AS YACHIN, ")                                              '家賃入金口座
            strSQL.Append("  A.FURIKAE_INFO_MEI AS FURIKAE_INFO_MEI ")                           '家賃口座振替区分
            strSQL.Append("FROM ")
            '請求データFrom
            strSQL.Append("    (SELECT ")
            ' Subquery A has one row per billing detail line joined to its contract, property,
            ' room, billing target and payment item; owner, account and transfer info are left
            ' joins, so a missing master row leaves NULL columns instead of dropping the line.
            strSQL.Append("      MO.OWNER_MEI, ")
            strSQL.Append("      TB.BUKKEN_NO, ")
            strSQL.Append("      TB.BUKKEN_MEI, ")
            strSQL.Append("      TB.BUKKEN_MEI_KANA, ")
            strSQL.Append("      TR.ROOM_NO, ")
            strSQL.Append("      MNI.NYUKIN_ITEM_MEI, ")
            strSQL.Append("      MNI.NYUKIN_ITEM, ")
            strSQL.Append("      MKY.KYS_MEI, ")
            strSQL.Append("      TS.SEIKYU_MONTH, ")
            strSQL.Append("      TS.SEIKYU_DATE, ")
            ' Tax is added with a missing tax treated as 0; for example 50000 with a NULL tax
            ' gives 50000, whereas without ISNULL the whole sum would be NULL.
            strSQL.Append("      TSM.SEIKYU_GAKU + ISNULL(TSM.TAX_GAKU,0) AS SEIKYU_GAKU, ")
            strSQL.Append("      TSM.SEIKYU_ID, ")
            strSQL.Append("      TSM.SEQ_NO, ")
            strSQL.Append("      TS.DFG, ")
            ' CONCAT joins bank, branch, account type, number and holder with tabs and treats NULL
            ' parts as empty, so a contract without an account still yields a string of four tabs.
            strSQL.Append("      CONCAT(MB.BANK_MEI,char(9),MB.BRANCH_MEI,char(9),CODE.KBN_MEI,char(9),COMKOUZA1.KOUZA_NO,char(9),COMKOUZA1.KOUZA_MEIGI) AS YACHIN, ")
            strSQL.Append("      MFI.FURIKAE_INFO_MEI ")
            strSQL.Append("    FROM ")
            strSQL.Append("      T_SEIKYU TS, ")
            strSQL.Append("      T_SEIKYUM TSM, ")
            strSQL.Append("      T_KEIYAKU TK ")
            ' The account join is limited to the company from the Company_id app setting; this
            ' placeholder is in every query, so its parameter is always added.
            strSQL.Append("      LEFT JOIN M_COMPANY_KOUZA COMKOUZA1 ON TK.NYUKIN_KOUZA1 = COMKOUZA1.KOUZA_SEQ_NO AND COMKOUZA1.COMPANY_ID = @COMPANY_ID ")
            strSQL.Append("      LEFT JOIN M_BANK MB ON MB.BANK_CD = COMKOUZA1.BANK_CD AND MB.BRANCH_CD = COMKOUZA1.BRANCH_CD ")
            ' The KBN_KIND = 24 code list supplies the account type name; only code rows with DFG
            ' = 0 join.
            strSQL.Append("      LEFT JOIN (SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND=24 AND DFG=0) CODE ON COMKOUZA1.KOUZA_KIND = KBN_CD, ")
            strSQL.Append("      T_BUKKEN TB, ")
            strSQL.Append("      T_ROOM TR ")
            strSQL.Append("      LEFT JOIN M_OWNER MO ON TR.OWNER_ID = MO.OWNER_ID, ")
            strSQL.Append("      M_KYS MKY ")
            strSQL.Append("      LEFT JOIN M_FURIKAE_INFO MFI ON MKY.FURIKAE_INFO_ID = MFI.FURIKAE_INFO_ID, ")
            strSQL.Append("      M_NYUKIN_ITEM MNI ")
            strSQL.Append("    WHERE ")
            '請求
            strSQL.Append("      TS.SEIKYU_ID = TSM.SEIKYU_ID ")                                       '請求ID
            strSQL.Append("      AND  TS.KEIYAKU_ID = TK.KEIYAKU_ID ")                                 '契約ID
            strSQL.Append("      AND  TS.KY_SEQ = TK.KY_SEQ ")                                         '契約SEQ
            strSQL.Append("      AND  TK.BUKKEN_ID = TB.BUKKEN_ID ")                                   '物件ID
            ' The room is matched on both property id and room id.
            strSQL.Append("      AND  TK.BUKKEN_ID = TR.BUKKEN_ID ")
            strSQL.Append("      AND  TK.ROOM_ID = TR.ROOM_ID ")
            strSQL.Append("      AND  TSM.SEIKYUSAKI_ID = MKY.KYS_ID ")                                '請求先ID
            strSQL.Append("      AND  TSM.NYUKIN_ITEM = MNI.NYUKIN_ITEM ")                             '入金項目
            strSQL.Append("    ) A ")
            strSQL.Append("    LEFT JOIN ")
            '入金データFrom
            strSQL.Append("    (SELECT ")
            ' Subquery B totals payment amounts per billing id, billing sequence and payment date;
            ' payments of 30000 and 20000 on the same date give one row of 50000, while two
            ' different dates give two result rows for one billing line.
            strSQL.Append("      TNM.SEIKYU_ID, ")
            strSQL.Append("      TNM.SEIKYU_SEQ_NO, ")
            strSQL.Append("      TN.NYUKIN_DATE, ")
            ' MIN picks one category name when payments in the same group carry different category
            ' codes.
            strSQL.Append("      MIN(K35.KBN_MEI) AS KBN_MEI, ")
            strSQL.Append("      SUM(TNM.NYUKIN_GAKU) AS NYUKIN_GAKU ")
            strSQL.Append("    FROM ")
            strSQL.Append("      T_NYUKIN TN, ")
            strSQL.Append("      T_NYUKINM TNM, ")
            strSQL.Append("      (SELECT KBN_CD, KBN_MEI FROM M_KBN WHERE KBN_KIND = " & 35 & ") K35 ")
            strSQL.Append("    WHERE ")
            strSQL.Append("      TN.NYUKIN_ID = TNM.NYUKIN_ID ")                                       '入金ID
            strSQL.Append("      AND  TNM.NYUKIN_KBN = K35.KBN_CD  ")                                  '入金区分
            strSQL.Append("     GROUP BY ")
            strSQL.Append("      TNM.SEIKYU_ID, ")
            strSQL.Append("      TNM.SEIKYU_SEQ_NO, ")
            strSQL.Append("      TN.NYUKIN_DATE ")
            strSQL.Append("      ) B ON A.SEIKYU_ID = B.SEIKYU_ID AND A.SEQ_NO = B.SEIKYU_SEQ_NO ")
            strSQL.Append("    LEFT JOIN ")
            '送金対象データFrom
            strSQL.Append("    (SELECT ")
            ' Subquery C takes remittance rows whose SAKUSEI_MOTO_KBN is 1 and links them through
            ' creator id and sequence; it is not grouped, so several such rows for one line repeat
            ' that line.
            strSQL.Append("      TSOM.SOKIN_TAISHO_DATE, ")
            strSQL.Append("      TSOM.SOKIN_GAKU, ")
            strSQL.Append("      TSOM.SAKUSEI_MOTO_ID, ")
            strSQL.Append("      TSOM.SAKUSEI_MOTO_SEQ ")
            strSQL.Append("    FROM ")
            strSQL.Append("      T_SOKINM TSOM ")
            strSQL.Append("    WHERE ")
            strSQL.Append("      TSOM.SAKUSEI_MOTO_KBN = " & 1 & " ) C ON A.SEIKYU_ID = C.SAKUSEI_MOTO_ID AND  A.SEQ_NO = C.SAKUSEI_MOTO_SEQ ")
            ' Only billing headers with DFG = 0 are listed; each filter below is appended with AND
            ' after this clause.
            strSQL.Append(" WHERE A.DFG = " & 0)

            ' A date range on B or C after the left join drops lines with no matching payment or
            ' remittance, because NULL fails the comparison; choice 2 instead keeps only lines
            ' with no matching row.
            If Me.cmbNyukinShiteiKbn.SelectedValue <> 0 Then
                Select Case Me.cmbNyukinShiteiKbn.SelectedValue
                    Case 1 '入金日
                        If Not String.IsNullOrWhiteSpace(txtNyukinDateFrom.Text) Then
                            strSQL.Append(" AND B.NYUKIN_DATE >= @NYUKINBI_FROM ") 'FROM
                        End If
                        If Not String.IsNullOrWhiteSpace(txtNyukinDateTo.Text) Then
                            strSQL.Append(" AND B.NYUKIN_DATE <= @NYUKINBI_TO ") 'TO
                        End If
                    Case 2 '未入金
                        strSQL.Append(" AND B.NYUKIN_DATE IS NULL ")
                End Select
            End If

            If Me.cmbSokinShiteiKbn.SelectedValue <> 0 Then

                Select Case Me.cmbSokinShiteiKbn.SelectedValue
                    Case 1 '送金対象日
                        If Not String.IsNullOrWhiteSpace(txtSokinDateFrom.Text) Then
                            strSQL.Append(" AND C.SOKIN_TAISHO_DATE >= @SOKINBI_FROM ") 'FROM
                        End If
                        If Not String.IsNullOrWhiteSpace(txtSokinDateTo.Text) Then
                            strSQL.Append(" AND C.SOKIN_TAISHO_DATE <= @SOKINBI_TO ") 'TO
                        End If
                    Case 2 '未送金対象
                        strSQL.Append(" AND C.SOKIN_TAISHO_DATE IS NULL ")
                End Select
            End If
            ' Choice 1 compares the billing month and choice 2 the closing date; both reuse
            ' @SEIKYUBI_FROM and @SEIKYUBI_TO, whose values are formatted differently further
            ' down.
            If Me.cmbSeikyuShiteiKbn.SelectedValue <> 0 Then
                Select Case Me.cmbSeikyuShiteiKbn.SelectedValue
                    Case 1  '請求月
                        If Not String.IsNullOrWhiteSpace(txtSeikyuDateFrom.Text) Then
                            strSQL.Append(" AND A.SEIKYU_MONTH >= @SEIKYUBI_FROM ") 'FROM
                        End If
                        If Not String.IsNullOrWhiteSpace(txtSeikyuDateTo.Text) Then
                            strSQL.Append(" AND A.SEIKYU_MONTH <= @SEIKYUBI_TO ") 'TO
                        End If
                    Case 2   '請求締日
                        If Not String.IsNullOrWhiteSpace(txtSeikyuDateFrom.Text) Then
                            strSQL.Append(" AND A.SEIKYU_DATE >= @SEIKYUBI_FROM ") 'FROM
                        End If
                        If Not String.IsNullOrWhiteSpace(txtSeikyuDateTo.Text) Then
                            strSQL.Append(" AND A.SEIKYU_DATE <= @SEIKYUBI_TO ") 'TO
                        End If
                End Select
            End If
            ' Each placeholder appended here must get its parameter under the same condition in
            ' the block below, or the query references a variable with no value supplied.
            If Not String.IsNullOrWhiteSpace(txtBukkenNo.Text) Then
                strSQL.Append(" AND A.BUKKEN_NO = @BUKKEN_NO ") '物件番号
            End If
            If Not String.IsNullOrWhiteSpace(txtBukkenMei.Text) Then
                strSQL.Append(" AND A.BUKKEN_MEI LIKE @BUKKEN_MEI ") '物件名
            End If
            If Not String.IsNullOrWhiteSpace(txtBukkenMeiKana.Text) Then
                strSQL.Append(" AND A.BUKKEN_MEI_KANA LIKE @BUKKENMEIKANA ") '物件名（カナ）
            End If
            ' Sort order is property number, room, billing target, billing month, closing date and
            ' then payment item code, so all lines of one room stay together.
            strSQL.Append(" ORDER BY A.BUKKEN_NO,A.ROOM_NO,A.KYS_MEI,A.SEIKYU_MONTH,A.SEIKYU_DATE,NYUKIN_ITEM_CD ")

            'パラメータ設定
            '物件番号
            If Not String.IsNullOrWhiteSpace(txtBukkenNo.Text) Then
                ' The property number is an exact match sent as Int, while the two name fields are
                ' wrapped in % on both sides, so ABC matches any name containing ABC.
                AddParamDataTable(prmData, "@BUKKEN_NO", SqlDbType.Int, txtBukkenNo.Text)
            End If
            '物件名
            If Not String.IsNullOrWhiteSpace(txtBukkenMei.Text) Then
                AddParamDataTable(prmData, "@BUKKEN_MEI", SqlDbType.NVarChar, "%" & txtBukkenMei.Text & "%") '部分一致
            End If
            '物件名（カナ）
            If Not String.IsNullOrWhiteSpace(txtBukkenMeiKana.Text) Then
                AddParamDataTable(prmData, "@BUKKENMEIKANA", SqlDbType.NVarChar, "%" & txtBukkenMeiKana.Text & "%") '部分一致
            End If
            ' The company id is read as text from the app settings and sent as SmallInt.
            AddParamDataTable(prmData, "@COMPANY_ID", SqlDbType.SmallInt, ConfigurationManager.AppSettings.Get("Company_id"))
            '入金日付
            If Me.cmbNyukinShiteiKbn.SelectedValue = 1 Then
                If Not String.IsNullOrWhiteSpace(txtNyukinDateFrom.Text) Then
                    ' Payment and remittance bounds are picker values formatted to day precision,
                    ' so the picker's time part is dropped.
                    AddParamDataTable(prmData, "@NYUKINBI_FROM", SqlDbType.DateTime, Format(txtNyukinDateFrom.Value, "yyyy/MM/dd")) 'FROM
                End If
                If Not String.IsNullOrWhiteSpace(txtNyukinDateTo.Text) Then
                    AddParamDataTable(prmData, "@NYUKINBI_TO", SqlDbType.DateTime, Format(txtNyukinDateTo.Value, "yyyy/MM/dd")) 'TO
                End If
            End If
            '送金日付
            If Me.cmbSokinShiteiKbn.SelectedValue = 1 Then
                If Not String.IsNullOrWhiteSpace(txtSokinDateFrom.Text) Then
                    AddParamDataTable(prmData, "@SOKINBI_FROM", SqlDbType.DateTime, Format(txtSokinDateFrom.Value, "yyyy/MM/dd")) 'FROM
                End If
                If Not String.IsNullOrWhiteSpace(txtSokinDateTo.Text) Then
                    AddParamDataTable(prmData, "@SOKINBI_TO", SqlDbType.DateTime, Format(txtSokinDateTo.Value, "yyyy/MM/dd")) 'TO
                End If
            End If

            '請求日付 請求月
            If Me.cmbSeikyuShiteiKbn.SelectedValue = 1 Then
                If Not String.IsNullOrWhiteSpace(txtSeikyuDateFrom.Text) Then
                    ' In month mode both bounds are cut to year and month, matching the yyyy/MM
                    ' picker format set in CmbSeikyuShiteiKbn_SelectedIndexChanged.
                    AddParamDataTable(prmData, "@SEIKYUBI_FROM", SqlDbType.Date, Format(txtSeikyuDateFrom.Value, "yyyy/MM")) 'FROM
                End If
                If Not String.IsNullOrWhiteSpace(txtSeikyuDateTo.Text) Then
                    AddParamDataTable(prmData, "@SEIKYUBI_TO", SqlDbType.Date, Format(txtSeikyuDateTo.Value, "yyyy/MM")) 'TO
                End If
            End If

            '請求日付 請求締日
            If Me.cmbSeikyuShiteiKbn.SelectedValue = 2 Then
                If Not String.IsNullOrWhiteSpace(txtSeikyuDateFrom.Text) Then
                    AddParamDataTable(prmData, "@SEIKYUBI_FROM", SqlDbType.DateTime, Format(txtSeikyuDateFrom.Value, "yyyy/MM/dd")) 'FROM
                End If
                If Not String.IsNullOrWhiteSpace(txtSeikyuDateTo.Text) Then
                    AddParamDataTable(prmData, "@SEIKYUBI_TO", SqlDbType.DateTime, Format(txtSeikyuDateTo.Value, "yyyy/MM/dd")) 'TO
                End If
            End If
            'カーソルを砂時計にする
            Cursor.Current = Cursors.WaitCursor

            '検索効率化
            If prmData.Rows.Count = 0 Then
                ' GetDataTable has a plain call and one taking the parameter table; with
                ' parameters, the logged text is read from mdlCommandTextWithParameters instead of
                ' the raw SQL.
                dt = GetDataTable(strSQL.ToString)
                strOprationLog = strSQL.ToString
            Else
                dt = GetDataTable(strSQL.ToString, prmData)
                strOprationLog = mdlCommandTextWithParameters
            End If

            'ログ
            logger.Info(strOprationLog)

            '取得したデータをデータグリッドビューのデータソースに設定する
            If dt.Rows.Count > 0 Then
                ' Binding the new table replaces any earlier result in the grid.
                dgvNyukinSokinList.DataSource = dt
            Else
                'オペレーションログ
                If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "表示するデータがありません。")) = False Then
                    Exit Sub
                End If
                ' With no rows the previous result is cleared and the grid and CSV button are
                ' disabled again, so no old result stays on screen for export.
                Call ClearDataGridList(dgvNyukinSokinList.DataSource)
                cMsg.DispMsg("I0001", "", "", "", "", "", "")
                Me.btnCsv.Enabled = False
                dgvNyukinSokinList.Enabled = False
                Exit Sub
            End If

            'ｸﾞﾘｯﾄﾞセルの選択を解除する  
            dgvNyukinSokinList.ClearSelection()
            ' The grid and CSV export are enabled only on this path, after a non-empty result.
            Me.btnCsv.Enabled = True
            dgvNyukinSokinList.Enabled = True
            ' The row count is logged as text such as 120件取得.
            strOprationLog = dt.Rows.Count & "件取得"
            'オペレーションログ
            If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, strOprationLog)) = False Then
                Exit Sub
            End If
            'カーソルを元に戻す
            Cursor.Current = Cursors.Default
            '例外時処理
        Catch ex As Exception
            ' Any failure while building or running the query shows E0028 and writes only the
            ' exception message to the log.
            cMsg.DispMsg("E0028", "", "物件情報の取得", "", "", "", "")
            logger.Error(ex.Message)
            Cursor.Current = Cursors.Default

        End Try

    End Sub

    ''' <summary>
    ''' CSVボタン押下処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnCsv_Click(sender As Object, e As EventArgs) Handles btnCsv.Click

        'CSV出力
        Dim objCommon As New Common
        ' Exports the grid contents, passing the screen title captured in the constructor.
        objCommon.OutPutCsv(dgvNyukinSokinList, _strDefaultFormText, True, 0)

    End Sub


    ''' <summary>
    ''' Index 1 enables the payment date pickers and any other index clears and disables them, which
    ''' is also how ClearDisp's reset to index 0 clears the dates; the search tests SelectedValue =
    ''' 1 for the same choice, so the second list item must carry value 1.
    ''' </summary>
    Private Sub CmbNyukinShiteiKbn_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbNyukinShiteiKbn.SelectedIndexChanged

        If cmbNyukinShiteiKbn.SelectedIndex = 1 Then
            txtNyukinDateFrom.Enabled = True
            txtNyukinDateTo.Enabled = True
        Else
            txtNyukinDateFrom.Text = Nothing
            txtNyukinDateFrom.Enabled = False
            txtNyukinDateTo.Text = Nothing
            txtNyukinDateTo.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Same rule for the remittance date pickers.
    ''' </summary>
    Private Sub CmbSokinShiteiKbn_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSokinShiteiKbn.SelectedIndexChanged

        If cmbSokinShiteiKbn.SelectedIndex = 1 Then
            txtSokinDateFrom.Enabled = True
            txtSokinDateTo.Enabled = True
        Else
            txtSokinDateFrom.Text = Nothing
            txtSokinDateFrom.Enabled = False
            txtSokinDateTo.Text = Nothing
            txtSokinDateTo.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Index 1 shows the billing pickers by month and any other nonzero index shows them by day,
    ''' matching the month and closing-date branches of the search.
    ''' </summary>
    Private Sub CmbSeikyuShiteiKbn_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbSeikyuShiteiKbn.SelectedIndexChanged

        If cmbSeikyuShiteiKbn.SelectedIndex <> 0 Then
            txtSeikyuDateFrom.Enabled = True
            txtSeikyuDateTo.Enabled = True
            If cmbSeikyuShiteiKbn.SelectedIndex = 1 Then
                txtSeikyuDateFrom.CustomFormat = "yyyy/MM"
                txtSeikyuDateTo.CustomFormat = "yyyy/MM"
            Else
                txtSeikyuDateFrom.CustomFormat = "yyyy/MM/dd"
                txtSeikyuDateTo.CustomFormat = "yyyy/MM/dd"
            End If
        Else
            txtSeikyuDateFrom.Text = Nothing
            txtSeikyuDateFrom.Enabled = False
            txtSeikyuDateTo.Text = Nothing
            txtSeikyuDateTo.Enabled = False
        End If

    End Sub


#End Region

#Region "PrivateMethod"

    ''' <summary>
    ''' 検索前チェック
    ''' </summary>
    ''' <returns></returns>
    Private Function ChkSerchExec()

        Dim objCommonControl As New CommonControl
        Dim cMsg As New CommonMsg


        '入金指定区分.入金済み選択時
        If Me.cmbNyukinShiteiKbn.SelectedValue = 1 Then
            ' When the payment choice is 1, at least one bound is required; E0002 names the
            ' missing item as 日付.
            If String.IsNullOrWhiteSpace(txtNyukinDateFrom.Text) And String.IsNullOrWhiteSpace(txtNyukinDateTo.Text) Then
                cMsg.DispMsg("E0002", _strDefaultFormText, "日付", "", "", "", "")
                Return False
            Else

                ' The order check runs only when From is filled; on E0101 focus moves to the To
                ' picker so the user can correct it.
                If Not String.IsNullOrWhiteSpace(txtNyukinDateFrom.Text) Then
                    '日付大小チェック
                    If txtNyukinDateFrom.Value > txtNyukinDateTo.Value Then
                        cMsg.DispMsg("E0101", _strDefaultFormText, "入金指定日", "", "", "", "")
                        txtNyukinDateTo.Focus()
                        Return False
                    End If
                End If
            End If
        End If
        '送金指定区分.済み選択時
        If Me.cmbSokinShiteiKbn.SelectedValue = 1 Then
            ' Same rules for the remittance dates.
            If String.IsNullOrWhiteSpace(txtSokinDateFrom.Text) And String.IsNullOrWhiteSpace(txtSokinDateTo.Text) Then
                cMsg.DispMsg("E0002", _strDefaultFormText, "日付", "", "", "", "")
                Return False
            Else

                If Not String.IsNullOrWhiteSpace(txtSokinDateFrom.Text) Then
                    '日付大小チェック
                    If txtSokinDateFrom.Value > txtSokinDateTo.Value Then
                        cMsg.DispMsg("E0101", _strDefaultFormText, "送金指定日", "", "", "", "")
                        txtSokinDateTo.Focus()
                        Return False
                    End If
                End If
            End If
        End If
        '請求指定区分選択時
        If Me.cmbSeikyuShiteiKbn.SelectedValue <> 0 Then
            ' Any nonzero billing choice needs at least one bound, and the order is checked only
            ' when both bounds are filled.
            If String.IsNullOrWhiteSpace(txtSeikyuDateFrom.Text) And String.IsNullOrWhiteSpace(txtSeikyuDateTo.Text) Then
                cMsg.DispMsg("E0002", _strDefaultFormText, "日付", "", "", "", "")
                Return False
            Else
                '請求指定区分の月選択時
                If Me.cmbSeikyuShiteiKbn.SelectedValue = 1 Then
                    ' Month mode compares the yyyy/MM texts; zero-padded year-month strings order
                    ' the same way as the months, so the days within a month are ignored.
                    If Not String.IsNullOrWhiteSpace(txtSeikyuDateFrom.Text) AndAlso Not String.IsNullOrWhiteSpace(txtSeikyuDateTo.Text) AndAlso
                        Format(txtSeikyuDateFrom.Value, "yyyy/MM") > Format(txtSeikyuDateTo.Value, "yyyy/MM") Then
                        cMsg.DispMsg("E0101", _strDefaultFormText, "請求指定月", "", "", "", "")
                        txtSeikyuDateTo.Focus()
                        Return False
                    End If
                Else

                    ' Day mode compares the two picker values as dates.
                    If Not String.IsNullOrWhiteSpace(txtSeikyuDateFrom.Text) AndAlso Not String.IsNullOrWhiteSpace(txtSeikyuDateTo.Text) AndAlso
                        DateTime.Parse(txtSeikyuDateFrom.Value) > DateTime.Parse(txtSeikyuDateTo.Value) Then
                        cMsg.DispMsg("E0101", _strDefaultFormText, "請求指定日", "", "", "", "")
                        txtSeikyuDateTo.Focus()
                        Return False
                    End If
                End If
            End If
        End If

        ' True lets the search continue; each failure path above has already shown its message.
        Return True

    End Function

    ''' <summary>
    ''' コンボボックスの設定
    ''' </summary>
    Private Sub SetComboBox()
        '入金指定区分の設定
        Common.SetComboBox.SetCmbNyukinShiteiKbn(Me.cmbNyukinShiteiKbn)
        '送金指定区分の設定
        Common.SetComboBox.SetCmbSokinShiteiKbn(Me.cmbSokinShiteiKbn)
        '請求指定区分の設定
        Common.SetComboBox.SetCmbSeikyuShiteiKbn(Me.cmbSeikyuShiteiKbn)
    End Sub

#End Region
#Region "共通処理"


    ''' <summary>
    ''' 入力制限関数
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' A new Common instance is created per key press, and the filtering itself is done by
        ' Common.TextBox_KeyPress.
        Dim objCommon As New Common
        objCommon.TextBox_KeyPress(sender, e)
    End Sub

    '半角数字のみ制限関数
    Private Sub NumericText_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtBukkenNo.KeyPress
        ' Also bound by Handles to txtBukkenNo, so that box gets the digit filter whatever its IME
        ' setting.
        Dim objCommon As New Common
        objCommon.NumericText_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' 条件クリア処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click

        'ディスプレイ初期化
        Call ClearDisp()
        ' Clear also disables all six date pickers directly and empties the grid, returning the
        ' screen to the state it has after load.
        Call ClearDataGridList(dgvNyukinSokinList.DataSource)
        Me.btnCsv.Enabled = False
        Me.txtNyukinDateFrom.Enabled = False
        Me.txtNyukinDateTo.Enabled = False
        Me.txtSokinDateFrom.Enabled = False
        Me.txtSokinDateTo.Enabled = False
        Me.txtSeikyuDateFrom.Enabled = False
        Me.txtSeikyuDateTo.Enabled = False
        dgvNyukinSokinList.Enabled = False
    End Sub

    ''' <summary>
    ''' 全コントロールの内容をクリアする
    ''' </summary>
    Private Sub ClearDisp()

        ' Controls are picked by name fragment, not by type, and only direct children of the form;
        ' a name containing txt, cmb or lbl is enough.
        For Each ctrl As Control In Me.Controls
            If ctrl.Name.Contains("txt") Then
                ctrl.Text = Nothing
            End If
            If ctrl.Name.Contains("cmb") Then
                ' Index 0 fires SelectedIndexChanged, which clears and disables the related date
                ' pickers; the cast throws if a non-ComboBox control has cmb in its name.
                CType(ctrl, ComboBox).SelectedIndex = 0
                ctrl.Controls.Clear()
            End If
            ' Labels are blanked too, so label text set in the designer is removed on load and on
            ' clear.
            If ctrl.Name.Contains("lbl") Then
                ctrl.Text = Nothing
            End If
        Next

    End Sub

    ''' <summary>
    ''' Remembers the clicked row's key cells so that the Sorted handler can find the same row after
    ''' the user sorts a column.
    ''' </summary>
    Private Sub dgvNyukinSokinList_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvNyukinSokinList.CellClick

        If Not dgvNyukinSokinList.CurrentRow Is Nothing Then
            ' Indexes 1, 2, 3 and 5 must stay the same as those compared in
            ' dgvNyukinSokinList_Sorted.
            arrRow(0) = dgvNyukinSokinList.CurrentRow.Cells(1).Value
            arrRow(1) = dgvNyukinSokinList.CurrentRow.Cells(2).Value
            arrRow(2) = dgvNyukinSokinList.CurrentRow.Cells(3).Value
            arrRow(3) = dgvNyukinSokinList.CurrentRow.Cells(5).Value
        End If

    End Sub

    ''' <summary>
    ''' After a sort, scans the rows from top to bottom and makes the first row whose cells 1, 2, 3
    ''' and 5 equal the remembered values the current row.
    ''' </summary>
    Private Sub dgvNyukinSokinList_Sorted(sender As Object, e As EventArgs) Handles dgvNyukinSokinList.Sorted

        'Sorted(ソート完了時に発生するイベント)対応
        For j As Integer = 0 To dgvNyukinSokinList.Rows.Count - 1

            ' Each nested check looks only at the row the outer loop matched, and the scan moves
            ' on to the next row unless all four values match there. If no row matches, the
            ' current cell stays where the sort left it.
            If arrRow(0) = dgvNyukinSokinList.Rows(j).Cells(1).Value Then
                For k As Integer = j To j
                    If arrRow(1) = dgvNyukinSokinList.Rows(k).Cells(2).Value Then
                        For l As Integer = k To k
                            If arrRow(2) = dgvNyukinSokinList.Rows(l).Cells(3).Value Then
                                For m As Integer = l To l
                                    If arrRow(3) = dgvNyukinSokinList.Rows(m).Cells(5).Value Then
                                        ' Moves the current cell to the matched row while keeping
                                        ' the column the user was on; Return ends the scan at the
                                        ' first match.
                                        dgvNyukinSokinList.CurrentCell = dgvNyukinSokinList(dgvNyukinSokinList.CurrentCell.ColumnIndex, m)
                                        Return
                                    End If
                                Next
                                Exit For
                            End If
                        Next
                        Exit For
                    End If
                Next
                Continue For
            End If
        Next

    End Sub

#End Region

End Class
