' Lets the user choose which unpaid bill detail lines of one bill payer, property and room are
' included, then returns the chosen lines and their total to one row of the parent frmCsvMake. The
' constructor stores the filter values and any earlier selection; Load clears the screen, applies
' operation permission and calls DispSeikyuM, which queries the details, fills the grid and ticks
' rows. Each line is keyed as BUKKEN_ID_ROOM_ID_NYUKIN_ITEM_month joined by "_", and several keys
' are joined by ","; DispSeikyuM and btnExc_Click build this key the same way, so both must change
' together. Tick changes recompute the total and count labels, and closing re-enables the parent
' form.
Imports log4net
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Text

Public Class frmCsvMakeSeikyuMSelect

    '=========================================================
    'クラス名：frmCsvMakeSeikyuMSelect
    '
    '処理概要：請求集計 連絡 請求情報読込確認
    '          フォームクラス
    '=========================================================

    Private ReadOnly _frmOya As frmCsvMake
    ''' <summary>
    ''' Row index in the parent's grid; it is not used here except to be passed back unchanged to
    ''' setReTargetSeikyuGaku.
    ''' </summary>
    Private ReadOnly _intRow As Integer
    Private ReadOnly com As New Common        '共通クラス
    Private ReadOnly comMsg As New CommonMsg   'CommonMsg

    Private ReadOnly _strSeikyuMonth As String                 '請求月
    Private ReadOnly _strSeikyuDate As String                  '請求日
    Private ReadOnly _strFurikaeInfoId As String               '送金先
    Private ReadOnly _strSeikyusakiId As String                '請求先ID
    Private ReadOnly _strBukkenId As String                    '物件ID
    Private ReadOnly _strRoomId As String                      '部屋ID
    ''' <summary>
    ''' Keys of the previously chosen detail lines; stays Nothing when the constructor receives a
    ''' null or empty string, which DispSeikyuM treats as "tick every row".
    ''' </summary>
    Private ReadOnly _seikyuMSelectItems() As String           '選択されている請求明細

    ''' <summary>
    ''' コンストラクター
    ''' </summary>
    ''' <param name="frmOya">親フォーム</param>
    ''' <param name="intRow">グリッド行番号</param>
    Public Sub New(ByVal frmOya As frmCsvMake,
                   ByVal intRow As Integer,
                   ByVal prmSeikyuMonth As String,
                   ByVal prmSeikyuDate As String,
                   ByVal prmFurikaeInfoId As String,
                   ByVal prmSeikyusakiId As String,
                   ByVal prmBukkenId As String,
                   ByVal prmRoomId As String,
                   ByVal prmSeikyuMSelect As String)
        '' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        '' InitializeComponent() 呼び出しの後で初期化を追加します。
        _frmOya = frmOya
        _intRow = intRow
        _strSeikyuMonth = prmSeikyuMonth
        _strSeikyuDate = prmSeikyuDate
        _strFurikaeInfoId = prmFurikaeInfoId
        _strSeikyusakiId = prmSeikyusakiId
        _strBukkenId = prmBukkenId
        _strRoomId = prmRoomId
        ' Splitting on "," reverses the joining done in btnExc_Click, so a string holding two keys
        ' gives a two-element array; an empty element from a stray comma matches no grid row.
        If Not String.IsNullOrEmpty(prmSeikyuMSelect) Then
            _seikyuMSelectItems = Split(prmSeikyuMSelect, ",")
        End If
    End Sub

    ''' <summary>
    ''' フォームロード
    ''' </summary>
    Private Sub frmCsvMakeSeikyuMSelect_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '画面左上に表示
        Me.Top = 1
        ' Top and Left of 1 place the form at the upper-left corner of the screen.
        Me.Left = 1
        '<ENTER>キーイベントを拾えるようにする
        Me.KeyPreview = True
        ' The handler is attached here rather than through a Handles clause, and KeyPreview set
        ' just above lets the form see keys before the focused control does.
        AddHandler Me.KeyDown, AddressOf frmCsvMakeSeikyuMSelect_KeyDown

        'カスタムログの作成
        CreateCustomLog(Me.Text)

        '画面項目を初期化する
        init()
        '操作権限による制御を行う
        Call SosaKengen()
        '請求明細情報読込
        DispSeikyuM()
    End Sub
    '''<summary>
    '''キーダウンイベントハンドラ
    '''</summary>
    '''<param name="sender"></param>
    '''<param name="e"></param>
    Private Sub frmCsvMakeSeikyuMSelect_KeyDown(sender As Object, e As KeyEventArgs)
        ' The control's ToString text is searched below, which for a grid contains its type name;
        ' that is how grids are told apart.
        Dim activeControlName As String = ""

        If ActiveControl IsNot Nothing Then
            activeControlName = ActiveControl.ToString()
        End If

        'DataGridViewコントロール以外の<ENTER>キー押下
        If Not (activeControlName.Contains("DataGridView") Or activeControlName.Contains("dgv")) Then
            ' Enter moves focus forward like Tab, and Shift+Enter moves it backward; inside a grid
            ' Enter keeps its normal grid behaviour.
            If e.KeyCode = Keys.Enter Then
                'SHIFTキーが押されていない場合
                If Not e.Shift Then
                    'Tabキーを押したことにする
                    Me.ProcessTabKey(True)
                Else
                    'Shift Tabキーを押したことにする
                    Me.ProcessTabKey(False)
                End If
                ' Marking the key handled keeps the focused control from also acting on the Enter
                ' key.
                e.Handled = True
                Return
            End If
        End If
    End Sub

    ''' <summary>
    '''　画面項目初期化
    ''' </summary>
    Private Sub init()
        '引数のコントロールのタイプを調べるため、FormControlsをインスタンス化前提
        Dim formControls As New Common
        Dim allControls() As System.Windows.Forms.Control
        '画面の全コントロールを配列に取得
        allControls = formControls.GetAllControls(Me)

        Dim dgv As DataGridView
        Dim dt As DataTable

        For i As Integer = 0 To allControls.Length - 1

            ' Matching is by substring, so every control whose name contains "lbl" or "txt"
            ' anywhere has its text cleared.
            If allControls(i).Name.Contains("lbl") Or allControls(i).Name.Contains("txt") Then
                allControls(i).Text = Nothing
            ElseIf allControls(i).Name.Contains("dgv") Then
                ' Any control whose name contains "dgv" must be a DataGridView, otherwise this
                ' cast throws.
                dgv = (CType(allControls(i), DataGridView))
                dt = dgv.DataSource
                Call ClearDataGridList(dt)
                dgv.DataSource = dt
                ' dgvSeikyuMList is cleared for every grid found, not only for the grid currently
                ' matched.
                dgvSeikyuMList.Rows.Clear()
            End If
        Next
    End Sub
    ''' <summary>
    '''  操作権限による制御
    ''' </summary>
    Private Sub SosaKengen()

        'Commonクラスのインスタンス生成
        Dim formCommon As New Common

        ' Without the CSV_MAKE_02 permission, every control whose name contains "btn" is disabled.
        If formCommon.isSosakengen(sLoginInfo.LoginUserID, "CSV_MAKE_02") = False Then
            '操作権限が無い場合、表示されているボタン、テキストを無効にする
            Dim allControl() As System.Windows.Forms.Control

            '全てのコントロールを配列に取得
            allControl = formCommon.GetAllControls(Me)

            For Each ctl As System.Windows.Forms.Control In allControl
                If ctl.Name.Contains("btn") Then
                    ctl.Enabled = False
                End If
            Next
        End If

        ' The close button is re-enabled in every case so the user can always leave the screen.
        btnEnd.Enabled = True

    End Sub
    ''' <summary>
    ''' 取り消し処理
    ''' </summary>
    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        '画面を閉じる
        frmCsvMakeSeikyuMSelect_Disposed(sender, e)
    End Sub
    ''' <summary>
    '''  画面を閉じる
    ''' </summary>
    Private Sub frmCsvMakeSeikyuMSelect_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        '画面を閉じる
        Me.Close()
        '親フォームのロックを解除
        _frmOya.Enabled = True
        ' Closing this form hands focus back to the parent, which is enabled again just above;
        ' btnEnd_Click reuses this handler for the same effect.
        _frmOya.Activate()
    End Sub
    ''' <summary>
    ''' 全選択処理
    ''' </summary>
    Private Sub btnSentaku_Click(sender As Object, e As EventArgs) Handles btnSentaku.Click
        Dim seikyuGakuGokeiTotal As Decimal = 0
        Dim seikyuCount As Integer = 0
        Cursor.Current = Cursors.WaitCursor
        'データグリッドビューの行数分

        For i As Integer = 0 To dgvSeikyuMList.Rows.Count - 1
            'データグリッドビューの1行目のセルに対比をセット
            dgvSeikyuMList.Rows(i).Cells("colTarget").Value = True
            ' The total is rebuilt from every row's amount, since all rows are now ticked; each
            ' tick also raises CellValueChanged, which reaches the same figures.
            seikyuGakuGokeiTotal = seikyuGakuGokeiTotal + com.FncConvZeno(dgvSeikyuMList.Rows.Item(i).Cells("colSEIKYU_GAKU").Value)
            seikyuCount = seikyuCount + 1
        Next
        ' The "#,0" format adds thousands separators and rounds away decimals, e.g. 1234567.6 is
        ' shown as 1,234,568.
        lblSeikyu_Gaku_Gokei.Text = Format(seikyuGakuGokeiTotal, "#,0")
        lblSeikyuCount.Text = seikyuCount.ToString
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    '''　全解除処理
    ''' </summary>
    Private Sub btnkaizyo_Click(sender As Object, e As EventArgs) Handles btnkaizyo.Click
        Cursor.Current = Cursors.WaitCursor
        'データグリッドビューの行数分
        For i As Integer = 0 To dgvSeikyuMList.Rows.Count - 1
            'データグリッドビューの1行目のセルに対比をセット
            dgvSeikyuMList.Rows(i).Cells("colTarget").Value = False
        Next
        ' With nothing ticked the total and count are reset directly instead of being summed.
        lblSeikyu_Gaku_Gokei.Text = "0"
        lblSeikyuCount.Text = "0"
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' 決定
    ''' </summary>
    Private Sub btnExc_Click(sender As Object, e As EventArgs) Handles btnExc.Click
        'エラーログ出力用Logger取得
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        '変数宣言
        Dim strVal As New StringBuilder
        Dim seikyuGakuGokeiTotal As Decimal = 0
        ' Despite its name, this flag ends True only when the grid has at least one row and no row
        ' is ticked: rows unticked, unticked, ticked give True, True, then False and the loop
        ' stops; an empty grid leaves it False.
        Dim allSelected As Boolean = False

        'カスタムログの作成
        CreateCustomLog(Me.Text)
        Try

            For i As Integer = 0 To dgvSeikyuMList.RowCount - 1
                '1 件も選択されていない場合
                If CType(dgvSeikyuMList.Rows.Item(i).Cells("colTARGET").Value, Boolean) Then
                    allSelected = False
                    Exit For
                Else
                    allSelected = True
                End If
            Next

            If allSelected Then
                'メッセージ表示
                Call comMsg.DispMsg("E0034", Me.Text, "全ての選択を解除すること", "", "", "", "")
                ' When nothing is ticked, message E0034 is shown and nothing is returned to the
                ' parent, which stays disabled.
                Exit Sub
            End If

            For i As Integer = 0 To dgvSeikyuMList.RowCount - 1
                '選択でチェックがあったらIDをカンマで連結
                If CType(dgvSeikyuMList.Rows.Item(i).Cells("colTARGET").Value, Boolean) Then

                    ' The key uses the hidden month column, which DispSeikyuM always fills even
                    ' when the visible month is blanked; its format must match the keys split in
                    ' the constructor.
                    Dim tempStr As String = Join({dgvSeikyuMList.Rows.Item(i).Cells("colBUKKEN_ID").Value,
                        dgvSeikyuMList.Rows.Item(i).Cells("colROOM_ID").Value,
                        dgvSeikyuMList.Rows.Item(i).Cells("colNYUKIN_ITEM").Value,
                        dgvSeikyuMList.Rows.Item(i).Cells("col_hid_SEIKYU_MONTH").Value}, "_")
                    ' A comma goes only between keys, e.g. two ticked rows give "key1,key2", the
                    ' form the constructor splits.
                    If strVal.Length = 0 Then
                        strVal.Append(tempStr)
                    Else
                        strVal.Append("," & tempStr)
                    End If

                    ' Only ticked rows are added; the joined keys, this total and _intRow are then
                    ' passed to the parent's setReTargetSeikyuGaku before this form closes.
                    seikyuGakuGokeiTotal = seikyuGakuGokeiTotal + com.FncConvZeno(dgvSeikyuMList.Rows.Item(i).Cells("colSEIKYU_GAKU").Value)
                End If
            Next
            '親フォームに選択した請求明細IDと請求額セット

            _frmOya.setReTargetSeikyuGaku(_intRow, strVal.ToString, seikyuGakuGokeiTotal)
            '画面を閉じる
            Me.Close()
            '親フォームのロックを解除
            _frmOya.Enabled = True
        Catch ex As Exception
            '例外が発生した時の処理
            Call comMsg.DispMsg("E0028", Me.Text, "請求明細情報の決定処理", "", "", "", "")
            ' On failure the form stays open and the parent stays disabled.
            logger.Error(String.Join(ex.Message, " ", ex.StackTrace))
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' 請求明細情読込
    ''' </summary>
    Private Sub DispSeikyuM()

        'CommonControlのインスタンス生成
        Dim comContorol As New CommonControl
        'CommonMsgのインスタンス生成
        Dim fCommonMsg As New CommonMsg
        Dim strSql As StringBuilder = New StringBuilder
        Dim sqlParam As DataTable
        Dim dtSeikyuM As DataTable
        Dim strCmdTxt As String
        Dim seikyuGakuGokeiTotal As Decimal = 0
        Dim seikyuCount As Integer = 0
        'エラーログ出力用Logger取得
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        'カスタムログの作成
        CreateCustomLog(Me.Text)

        '画面を初期状態にする
        txtSEIKYUSAKI_ID.Text = ""
        lblSeikyusaki.Text = ""
        lblSeikyu_Gaku_Gokei.Text = ""
        lblSeikyuCount.Text = ""
        ' Old rows are removed first so that grid row i lines up with table row i in the filling
        ' loop below.
        dgvSeikyuMList.Rows.Clear()
        Try
            ' With no bill payer ID, message E0028 is shown and the grid stays empty.
            If String.IsNullOrWhiteSpace(_strSeikyusakiId) Then
                fCommonMsg.DispMsg("E0028", Me.Text, "請求先名が指定されていないため請求明細選択画面の表示", "", "", "", "")
                Exit Sub
            End If
            txtSEIKYUSAKI_ID.Text = _strSeikyusakiId
            ' A non-numeric payer ID makes the conversion throw, which the Catch below turns into
            ' message E0028.
            lblSeikyusaki.Text = comContorol.GetKYSMei(CType(_strSeikyusakiId, Integer), 0)

            '請求明細情報の抽出
            sqlParam = CreateParamDataTable()

            strSql.Append("SELECT")
            strSql.Append("  BUKKEN_MEI, ")                                  '物件名
            strSql.Append("  ROOM_NO, ")                                     '部屋No
            strSql.Append("  FORMAT(SEIKYU_MONTH, 'yyyy/MM') AS SEIKYU_MONTH, ")  '請求月
            strSql.Append("  FORMAT(SEIKYU_DATE,'yyyy/MM/dd') AS SEIKYU_DATE, ")  '請求日
            ' The query returns a constant false tick column; the grid's tick state is set in the
            ' loop below instead.
            strSql.Append("  CONVERT( bit, 'false' ) AS TARGET, ")           '対象
            strSql.Append("  NYUKIN_ITEM_MEI, ")                             '請求項目 
            ' The amount shown and summed includes tax, with a missing tax counted as 0.
            strSql.Append("  SEIKYU_GAKU + ISNULL(TAX_GAKU,0) AS SEIKYU_GAKU, ")                                 '請求額
            strSql.Append("  SEIKYUSAKI_ID, ")
            strSql.Append("  T_KEIYAKU.BUKKEN_ID, ")
            strSql.Append("  T_KEIYAKU.ROOM_ID, ")
            strSql.Append("  M_NYUKIN_ITEM.NYUKIN_ITEM, ")
            strSql.Append("  FORMAT(SEIKYU_MONTH, 'yyyy/MM') AS HID_SEIKYU_MONTH ")
            strSql.Append("FROM ")
            strSql.Append("  T_SEIKYUM ")
            strSql.Append("   INNER JOIN M_NYUKIN_ITEM ON T_SEIKYUM.NYUKIN_ITEM = M_NYUKIN_ITEM.NYUKIN_ITEM ")
            strSql.Append("   INNER JOIN T_SEIKYU  ON T_SEIKYU.SEIKYU_ID = T_SEIKYUM.SEIKYU_ID ")
            strSql.Append("    LEFT JOIN T_KEIYAKU ON T_SEIKYU.KEIYAKU_ID = T_KEIYAKU.KEIYAKU_ID AND T_SEIKYU.KY_SEQ= T_KEIYAKU.KY_SEQ ")
            strSql.Append("    LEFT JOIN T_BUKKEN  ON T_KEIYAKU.BUKKEN_ID = T_BUKKEN.BUKKEN_ID ")
            strSql.Append("    LEFT JOIN T_ROOM    ON T_KEIYAKU.BUKKEN_ID = T_ROOM.BUKKEN_ID AND T_KEIYAKU.ROOM_ID = T_ROOM.ROOM_ID ")
            strSql.Append("   INNER JOIN M_KYS     ON T_SEIKYUM.SEIKYUSAKI_ID = M_KYS.KYS_ID ")
            strSql.Append("WHERE ")
            ' The subquery selects bills having any detail line for this payer, so every detail
            ' line of such a bill is returned, whatever its own SEIKYUSAKI_ID.
            strSql.Append("     T_SEIKYU.SEIKYU_ID IN (SELECT SEIKYU_ID FROM T_SEIKYUM WHERE T_SEIKYUM.SEIKYUSAKI_ID = @SEIKYUSAKI_ID GROUP BY SEIKYU_ID ) ")
            ' Filtering on T_KEIYAKU columns drops rows where the LEFT JOIN found no contract.
            strSql.Append(" AND T_KEIYAKU.BUKKEN_ID = @BUKKEN_ID ")
            strSql.Append(" AND T_KEIYAKU.ROOM_ID = @ROOM_ID ")
            If Not String.IsNullOrWhiteSpace(_strSeikyuMonth) Then
                ' Months are compared as "yyyy/MM" text; zero padding makes text order match date
                ' order, so the caller's value must use the same format.
                strSql.Append(" AND FORMAT(SEIKYU_MONTH, 'yyyy/MM') <= @SEIKYU_MONTH ")
            End If
            If Not String.IsNullOrWhiteSpace(_strSeikyuDate) Then
                ' The caller's date must likewise be "yyyy/MM/dd" text for the comparison to hold.
                strSql.Append("  AND FORMAT(SEIKYU_DATE,'yyyy/MM/dd') <= @SEIKYU_DATE ")
            End If
            If Not String.IsNullOrWhiteSpace(_strFurikaeInfoId) Then
                strSql.Append("  AND M_KYS.FURIKAE_INFO_ID = @FURIKAE_INFO_ID ")
            End If
            ' Only bills whose billed total exceeds their paid total are shown.
            strSql.Append(" AND T_SEIKYU.SEIKYU_GAKU_TOTAL > T_SEIKYU.NYUKIN_GAKU_TOTAL ")
            ' Rows for one property and room are kept together, newest month first; the blanking
            ' of repeated names below compares each row with the previous one and depends on this
            ' order.
            strSql.Append(" ORDER BY BUKKEN_ID, ROOM_ID, SEIKYU_MONTH DESC, M_NYUKIN_ITEM.NYUKIN_ITEM")
            '請求先IDをパラメータ設定
            'パラメータ設定
            AddParamDataTable(sqlParam, "@SEIKYUSAKI_ID", SqlDbType.Int, txtSEIKYUSAKI_ID.Text)
            ' Each optional parameter is added under the same condition that appended its SQL
            ' clause, keeping the text and parameters in step.
            AddParamDataTable(sqlParam, "@BUKKEN_ID", SqlDbType.Int, _strBukkenId)
            AddParamDataTable(sqlParam, "@ROOM_ID", SqlDbType.Int, _strRoomId)

            If Not String.IsNullOrWhiteSpace(_strSeikyuMonth) Then
                AddParamDataTable(sqlParam, "@SEIKYU_MONTH", SqlDbType.VarChar, _strSeikyuMonth)
            End If
            If Not String.IsNullOrWhiteSpace(_strSeikyuDate) Then
                AddParamDataTable(sqlParam, "@SEIKYU_DATE", SqlDbType.VarChar, _strSeikyuDate)
            End If
            If Not String.IsNullOrWhiteSpace(_strFurikaeInfoId) Then
                AddParamDataTable(sqlParam, "@FURIKAE_INFO_ID", SqlDbType.Int, _strFurikaeInfoId)
            End If

            Cursor.Current = Cursors.WaitCursor

            '請求明細情報を取得
            If sqlParam.Rows.Count = 0 Then
                dtSeikyuM = GetDataTable(strSql.ToString)
                strCmdTxt = strSql.ToString
            Else
                dtSeikyuM = GetDataTable(strSql.ToString, sqlParam)
                ' With parameters, the logged text comes from mdlCommandTextWithParameters instead
                ' of the bare SQL.
                strCmdTxt = mdlCommandTextWithParameters
            End If

            logger.Info(strCmdTxt)
            If dtSeikyuM.Rows.Count > 0 Then

                Dim bukkenMei As String = String.Empty
                Dim roomNo As String = String.Empty
                Dim seikyuMonth As String = String.Empty
                For i As Integer = 0 To dtSeikyuM.Rows.Count - 1

                    '物件名＆部屋名＆請求月は繰り返し表示しない
                    dgvSeikyuMList.Rows.Add()

                    ' Repeated property, room and month values are blanked. E.g. rows (A,101,M1),
                    ' (A,101,M1), (A,101,M2), (B,201,M1) show all three, then none, then only M2,
                    ' then all three.
                    If bukkenMei.Equals(dtSeikyuM.Rows(i)("BUKKEN_MEI").ToString()) And
                       roomNo.Equals(dtSeikyuM.Rows(i)("ROOM_NO").ToString()) Then

                        dgvSeikyuMList.Rows(i).Cells("colBUKKEN_MEI").Value = ""
                        dgvSeikyuMList.Rows(i).Cells("colROOM_NO").Value = ""
                        If seikyuMonth.Equals(dtSeikyuM.Rows(i)("SEIKYU_MONTH").ToString()) Then
                            dgvSeikyuMList.Rows(i).Cells("colSEIKYU_MONTH").Value = ""
                        Else
                            dgvSeikyuMList.Rows(i).Cells("colSEIKYU_MONTH").Value = dtSeikyuM.Rows(i)("SEIKYU_MONTH")
                        End If

                    Else

                        dgvSeikyuMList.Rows(i).Cells("colBUKKEN_MEI").Value = dtSeikyuM.Rows(i)("BUKKEN_MEI")
                        dgvSeikyuMList.Rows(i).Cells("colROOM_NO").Value = dtSeikyuM.Rows(i)("ROOM_NO")
                        dgvSeikyuMList.Rows(i).Cells("colSEIKYU_MONTH").Value = dtSeikyuM.Rows(i)("SEIKYU_MONTH")
                    End If

                    dgvSeikyuMList.Rows(i).Cells("colSEIKYU_ITEM_MEI").Value = dtSeikyuM.Rows(i)("NYUKIN_ITEM_MEI")
                    dgvSeikyuMList.Rows(i).Cells("colSEIKYU_GAKU").Value = dtSeikyuM.Rows(i)("SEIKYU_GAKU")
                    dgvSeikyuMList.Rows(i).Cells("colSEIKYUSAKI_ID").Value = dtSeikyuM.Rows(i)("SEIKYUSAKI_ID")
                    dgvSeikyuMList.Rows(i).Cells("colBUKKEN_ID").Value = dtSeikyuM.Rows(i)("BUKKEN_ID")
                    dgvSeikyuMList.Rows(i).Cells("colROOM_ID").Value = dtSeikyuM.Rows(i)("ROOM_ID")
                    dgvSeikyuMList.Rows(i).Cells("colNYUKIN_ITEM").Value = dtSeikyuM.Rows(i)("NYUKIN_ITEM")
                    ' The hidden month holds the real month even when the visible one is blank, so
                    ' keys can still be built from the grid.
                    dgvSeikyuMList.Rows(i).Cells("col_hid_SEIKYU_MONTH").Value = dtSeikyuM.Rows(i)("SEIKYU_MONTH")

                    Dim seikyuMItem As String = Join({dtSeikyuM.Rows(i)("BUKKEN_ID"),
                                                      dtSeikyuM.Rows(i)("ROOM_ID"),
                                                      dtSeikyuM.Rows(i)("NYUKIN_ITEM"),
                                                      dtSeikyuM.Rows(i)("SEIKYU_MONTH")}, "_")

                    '何か1つの請求明細が選択されている場合、該当するものにチェック
                    If Not IsNothing(_seikyuMSelectItems) AndAlso _seikyuMSelectItems.Length > 0 Then
                        If Array.IndexOf(_seikyuMSelectItems, seikyuMItem) >= 0 Then
                            ' Each tick raises CellValueChanged, which recomputes the labels; the
                            ' values set after the loop give the final figures.
                            dgvSeikyuMList.Rows(i).Cells("colTARGET").Value = 1
                            seikyuGakuGokeiTotal = seikyuGakuGokeiTotal + com.FncConvZeno(dtSeikyuM.Rows(i)("SEIKYU_GAKU"))
                            seikyuCount = seikyuCount + 1
                        End If
                    Else
                        dgvSeikyuMList.Rows(i).Cells("colTARGET").Value = 1
                        seikyuGakuGokeiTotal = seikyuGakuGokeiTotal + com.FncConvZeno(dtSeikyuM.Rows(i)("SEIKYU_GAKU"))
                        seikyuCount = seikyuCount + 1
                    End If

                    bukkenMei = dtSeikyuM.Rows(i)("BUKKEN_MEI").ToString()
                    roomNo = dtSeikyuM.Rows(i)("ROOM_NO").ToString()
                    seikyuMonth = dtSeikyuM.Rows(i)("SEIKYU_MONTH").ToString()
                Next
                lblSeikyu_Gaku_Gokei.Text = Format(seikyuGakuGokeiTotal, "#,0")
                lblSeikyuCount.Text = seikyuCount.ToString
            Else
                ' With no rows the grid is disabled and the labels stay empty.
                dgvSeikyuMList.Rows.Clear()
                dgvSeikyuMList.Enabled = False
                Exit Sub
            End If
            '選択されている請求IDまたは納品IDがあった場合、選択されている行の色を反転せずに表示
            dgvSeikyuMList.ClearSelection()
            dgvSeikyuMList.Enabled = True
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            '例外が発生した時の処理
            Call fCommonMsg.DispMsg("E0028", Me.Text, "請求明細情報の表示", "", "", "", "")
            logger.Error(String.Join(ex.Message, " ", ex.StackTrace))
            Cursor.Current = Cursors.Default
        End Try
    End Sub
    Private Sub dgvSeikyuMList_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgvSeikyuMList.CurrentCellDirtyStateChanged
        ' Committing at once makes a tick raise CellValueChanged as soon as it is clicked, rather
        ' than only when the cell loses focus.
        If Me.dgvSeikyuMList.CurrentCell.ColumnIndex.Equals(Me.dgvSeikyuMList.CurrentRow.Cells("colTARGET").ColumnIndex) Then
            Me.dgvSeikyuMList.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub dgvSeikyuMList_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvSeikyuMList.CellValueChanged
        Dim seikyuGakuGokeiTotal As Decimal = 0
        Dim seikyuCount As Integer = 0
        Try
            ' Header events (row index -1) are ignored; every other change recomputes the total
            ' and count from all rows.
            If e.RowIndex >= 0 Then
                For i As Integer = 0 To dgvSeikyuMList.Rows.Count - 1
                    'データグリッドビューの1行目のセルに対比をセット
                    If CType(dgvSeikyuMList.Rows.Item(i).Cells("colTARGET").Value, Boolean) Then
                        seikyuGakuGokeiTotal = seikyuGakuGokeiTotal + com.FncConvZeno(dgvSeikyuMList.Rows.Item(i).Cells("colSEIKYU_GAKU").Value)
                        seikyuCount = seikyuCount + 1
                    End If
                Next
                lblSeikyu_Gaku_Gokei.Text = Format(seikyuGakuGokeiTotal, "#,0")
                lblSeikyuCount.Text = seikyuCount.ToString
            End If
        Catch ex As Exception
            Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            ' Errors are only logged, so labels may keep their previous values.
            logger.Error(String.Join(ex.Message, " ", ex.StackTrace))
        End Try
    End Sub

    Private Sub dgvSeikyuMList_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles dgvSeikyuMList.CellPainting
        Dim com As New Common
        ' Columns 0 to 2 are taken by index as property name, room number and month, the columns
        ' blanked for repeats.
        If e.RowIndex > 0 Then
            '物件名が未入力であればセルのへだたり削除
            If e.ColumnIndex = 0 Then
                ' A blank cell gets no top border so it merges visually with the cell above; a
                ' filled cell draws a top border that starts a new group.
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyuMList.Item(0, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.Single
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If
            '部屋名が未入力であればセルのへだたり削除
            If e.ColumnIndex = 1 Then
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyuMList.Item(1, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.Single
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If
            '請求月が未入力であればセルのへだたり削除
            If e.ColumnIndex = 2 Then
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyuMList.Item(2, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.Single
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If
            '3列目以降は常にセルのへだたりを表示
            If e.ColumnIndex > 2 Then
                ' Columns after the first three always draw a top border, separating every detail
                ' line.
                e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.Single
                e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
            End If

        ElseIf e.RowIndex = 0 Then
            '物件名が未入力であればセルのへだたり削除
            If e.ColumnIndex = 0 Then
                ' In the first row both branches remove the top and bottom borders, so no column
                ' draws them there.
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyuMList.Item(0, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If
            '部屋名が未入力であればセルのへだたり削除
            If e.ColumnIndex = 1 Then
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyuMList.Item(1, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If
            '請求月が未入力であればセルのへだたり削除
            If e.ColumnIndex = 2 Then
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyuMList.Item(2, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If
            '3列目以降は何があってもセルのへだたり削除
            If e.ColumnIndex > 2 Then
                e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
            End If
        End If
    End Sub
End Class
