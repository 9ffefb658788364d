' Drives a list screen for fixed deductions: the user picks a property number and optionally a
' room, searches, and sees matching rows in a grid, from which an entry form is opened in one of
' three modes. Property input is checked on Validating, and on Validated it fills the hidden ID
' and name labels and unlocks room selection through ctlRoomNo. _beforeBukkenNo remembers the last
' accepted property so a change can blank a stale room. lblRow carries the key of the chosen row
' across a reopen and re-search, so the same row can be reselected. While a child form is open
' this form is disabled.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Text

Public Class frmKoteiKoujoList

    ''' <summary>
    ''' 固定控除入力クラス内mdi変数
    ''' </summary>
    Private _frmKoteiKoujoEnt As frmKoteiKoujoEnt
    ''' <summary>
    ''' 前は入ったフォーム
    ''' </summary>
    Private _frm As Form
    ''' <summary>
    ''' README DefaultFormText
    ''' </summary>
    Private _strDefaultFormText As String
    ''' <summary>
    ''' Log4netログファイル
    ''' </summary>
    Private ReadOnly _log4netLogName As String = "固定控除一覧"

    ''' <summary>
    ''' オーナー検索script
    ''' </summary>
    Private _ShowOwnerKensaku As Boolean = False


    ''' <summary>
    ''' 物件検索script
    ''' </summary>
    Private _ShowBukkenKensaku As Boolean = False


    ''' <summary>
    ''' 固定控除ID
    ''' </summary>
    Private _FixKoujoID As Integer = -1

    ''' <summary>
    ''' 検索パラメータ格納用
    ''' </summary>
    Private _arrSearch As String() = New String(1) {}

    ''' <summary>
    ''' BeforeDo物件NO
    ''' </summary>
    Private _beforeBukkenNo As String = ""

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="frmOya">親フォーム</param>
    Public Sub New(frmOya As Form)
        InitializeComponent()
        ' Kept but not used by any code in this class.
        _frm = frmOya
        ' Captures the designer title after InitializeComponent; it is later used as the caption
        ' of every message box and operation log entry.
        _strDefaultFormText = Text
    End Sub

#Region "フォーム関係します"
    ''' <summary>
    ''' Loadイベント
    ''' </summary>
    ''' <param name="sender">使われない変数</param>
    ''' <param name="e">使われない変数</param>
    ''' <remarks>イベント関数</remarks>
    Private Sub FrmKoteiKoujoList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Pins the form to the top-left corner.
        Top = 1
        Left = 1
        ' KeyPreview lets the form-level KeyDown handler see Enter before the focused control
        ' does.
        KeyPreview = True
        AddHandler KeyDown, AddressOf FrmKoteiKoujoList_KeyDown

        Dim ctl As Control
        ' Only direct children of the form are visited, so text boxes inside panels or group boxes
        ' get neither key filter.
        For Each ctl In Controls
            If TypeOf ctl Is TextBox Then
                Dim stc As TextBox = TryCast(ctl, TextBox)
                ' A text box whose IME is disabled gets the numeric-only filter; every other text
                ' box gets the general one.
                If stc.ImeMode = ImeMode.Disable Then
                    AddHandler stc.KeyPress, AddressOf NumericText_KeyPress
                Else
                    AddHandler stc.KeyPress, AddressOf TextBox_KeyPress
                End If
            End If
        Next
        '独自ログ出力(起動)
        CreateCustomLog(_log4netLogName)
        lstROOM_NO.Items.Clear()
        ' The room controls, edit buttons and grid start locked until a property is entered or a
        ' search returns rows.
        ClearDisp()
        txtROOM_NO.Enabled = False
        btnLst.Enabled = False
        lstROOM_NO.Enabled = False
        btnUpd.Enabled = False
        btnDel.Enabled = False
        btnCsv.Enabled = False
        dgvKoteiKoujoList.Enabled = False

        txtBUKKEN_NO.Focus()
    End Sub

    ''' <summary>
    ''' Enterキーが押された時の処理
    ''' </summary>
    Private Sub FrmKoteiKoujoList_KeyDown(sender As Object, e As KeyEventArgs)
        ' The grid is recognised by its ToString text, which contains the type name "DataGridView"
        ' or a control named with "dgv". Enter is left alone there so the grid keeps its own Enter
        ' behaviour.
        Dim myActiveCtrl As Control = Me.ActiveControl, myObject As String = ""
        If myActiveCtrl IsNot Nothing Then
            myObject = myActiveCtrl.ToString
        End If
        If myObject.Contains("DataGridView") Or myObject.Contains("dgv") Then
            ' 現在のコントロールがDataGridViewの場合は、処理を行わない
        Else
            'Enterキーが押されたらTabキーを押した動作にする
            If e.KeyCode = Keys.Enter Then
                ' Enter moves focus like Tab, and Shift+Enter moves backward because Not e.Shift
                ' is False.
                Me.ProcessTabKey(Not e.Shift)
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' テキストボックスのキー入力制御
    ''' </summary>
    Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' Key filtering is delegated to the shared Common helpers, and a new instance is made per
        ' key press.
        Dim objClsCmn As New Common
        objClsCmn.TextBox_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' 数値テキストボックスのキー入力制御
    ''' </summary>
    Private Sub NumericText_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim objClsCmn As New Common
        objClsCmn.NumericText_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' コントロールの値を初期化
    ''' </summary>
    Private Sub ClearDisp()
        '画面項目の初期化を行う

        Dim ctl As Control
        For Each ctl In Controls
            ' Controls are matched by name substring, so any control whose name contains "txt" or
            ' "lbl" is blanked, including the hidden ID labels.
            If ctl.Name.Contains("txt") Then
                ctl.Text = Nothing
            End If

            If ctl.Name.Contains("lbl") Then
                ctl.Text = Nothing
                ' -1 is the marker for "no remembered row" that btnSearch_Click and the Sorted
                ' handler test for. Setting it here after each label is blanked restores it even
                ' though lblRow itself matches "lbl".
                lblRow.Text = -1
            End If

            If ctl.Name.Contains("dgv") Then
                ctl.Controls.Clear()
            End If
        Next

    End Sub

    ''' <summary>
    ''' 物件NO 入力後イベント
    ''' </summary>
    ''' <param name="sender">使われない変数</param>
    ''' <param name="e">使われない変数</param>
    Private Sub txtBUKKEN_NO_Validating(sender As Object, e As CancelEventArgs) Handles txtBUKKEN_NO.Validating
        Dim objCtlCom As New CommonControl
        Dim objCmnMsg As New CommonMsg
        If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
            ' GetBukkenNo returns an empty string for an unknown number; CInt requires the text to
            ' be numeric, which the numeric key filter is meant to ensure.
            Dim strBukkenNo As String = objCtlCom.GetBukkenNo(CInt(txtBUKKEN_NO.Text))
            If (String.IsNullOrWhiteSpace(strBukkenNo)) Then
                'エラーメッセージボックス出力
                objCmnMsg.DispMsg("E0100", _strDefaultFormText, txtBUKKEN_NO.Text, "物件情報", "", "", "")
                txtBUKKEN_NO.SelectAll()
                ' Cancelling keeps focus in the box and stops Validated from running, so
                ' txtBUKKEN_NO_Validated only ever sees a known number or empty text.
                e.Cancel = True
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' 部屋 入力後イベント
    ''' </summary>
    ''' <param name="sender">使われない変数</param>
    ''' <param name="e">使われない変数</param>
    Private Sub txtROOM_NO_Validating(sender As Object, e As CancelEventArgs) Handles txtROOM_NO.Validating
        '部屋NO 入力後イベント
        '****************************************************************
        Dim objCtlCom As New CommonControl
        Dim objCmnMsg As New CommonMsg
        Dim strRoomID As String = ""
        If Not String.IsNullOrWhiteSpace(txtROOM_NO.Text) Then
            ' The room is looked up within the property in lblBUKKEN_ID. The room box is only
            ' enabled by ctlRoomNo after a property is entered, so that label is normally filled.
            strRoomID = objCtlCom.GetRoomNo(txtROOM_NO.Text, CInt(lblBUKKEN_ID.Text))
            If (String.IsNullOrWhiteSpace(strRoomID)) Then
                'エラーメッセージボックス出力
                objCmnMsg.DispMsg("E0100", _strDefaultFormText, txtROOM_NO.Text, "部屋情報", "", "", "")
                txtROOM_NO.SelectAll()
                e.Cancel = True
            End If
        End If
        ' Runs even when the room was rejected, so lblROOM_ID is blanked rather than left holding
        ' a previous room.
        lblROOM_ID.Text = strRoomID
    End Sub
    ''' <summary>
    ''' 部屋番号選択ボタン
    ''' </summary>
    ''' <param name="sender">使われない変数</param>
    ''' <param name="e">使われない変数</param>
    Private Sub btnLst_Click(sender As Object, e As EventArgs) Handles btnLst.Click
        Dim sbSQL As New StringBuilder
        Dim dt As New DataTable
        Dim dtExec As DataTable
        Dim I As Integer

        'SELECT文の組み立て
        sbSQL.Clear()
        sbSQL.Append("SELECT ROOM_NO ")
        sbSQL.Append("FROM T_ROOM ")
        sbSQL.Append("WHERE BUKKEN_ID = @BUKKEN_ID ")
        ' Only rows with DFG = 0 are offered, the same filter the main search applies to
        ' deductions.
        sbSQL.Append("AND DFG = 0")
        dt = CreateParamDataTable()
        AddParamDataTable(dt, "@BUKKEN_ID", SqlDbType.Int, lblBUKKEN_ID.Text)
        dtExec = GetDataTable(sbSQL.ToString, dt)

        '最後に実行したコマンドラインをログファイルへ
        If csLog4NetLvl.Equals("DEBUG") = True Then
            Dim log As log4net.ILog = log4net.LogManager.GetLogger(MethodInfo.GetCurrentMethod.Name)
            log.Info(mdlCommandTextWithParameters)
        End If

        '取得できた場合、画面にセット
        If dtExec.Rows.Count > 0 Then
            ' The list is sized to the row count plus two, at 17 pixels a line, capped at 255. For
            ' example, 5 rooms give 7 × 17 = 119, and 14 rooms give 16 × 17 = 272, which is capped
            ' to 255.
            I = dtExec.Rows.Count + 2
            If I * 17 < 255 Then
                lstROOM_NO.Height = I * 17
            Else
                lstROOM_NO.Height = 255
            End If
            lstROOM_NO.Visible = True
            lstROOM_NO.Enabled = True
            ' DataSource is set after the list is shown; DisplayMember makes the list's Text equal
            ' to the ROOM_NO of the selected row, which the click and key handlers copy into the
            ' room box.
            lstROOM_NO.DataSource = dtExec
            lstROOM_NO.DisplayMember = "ROOM_NO"
            lstROOM_NO.Focus()
        End If
    End Sub

    ''' <summary>
    ''' 部屋選択後イベント
    ''' </summary>
    ''' <param name="sender">使われない変数</param>
    ''' <param name="e">使われない変数</param>
    Private Sub lstROOM_NO_Click(sender As Object, e As EventArgs) Handles lstROOM_NO.Click
        ' Focus returns to the room box so leaving it later runs txtROOM_NO_Validating on the
        ' picked value.
        txtROOM_NO.Text = lstROOM_NO.Text
        txtROOM_NO.Focus()
        lstROOM_NO.Visible = False
    End Sub


    ''' <summary>
    ''' 部屋選択後イベント
    ''' </summary>
    Private Sub lstROOM_NO_KeyPress(sender As Object, e As KeyPressEventArgs) Handles lstROOM_NO.KeyPress
        ' Any key pressed in the list, not only Enter, takes the current item and hides the list.
        txtROOM_NO.Text = lstROOM_NO.Text
        lstROOM_NO.Visible = False
    End Sub

    ''' <summary>
    ''' 部屋選択後イベント
    ''' </summary>
    ''' <param name="sender">使われない変数</param>
    ''' <param name="e">使われない変数</param>
    Private Sub lstROOM_NO_Leave(sender As Object, e As EventArgs) Handles lstROOM_NO.Leave
        lstROOM_NO.Visible = False
    End Sub

    ''' <summary>
    ''' 物件番号選択ボタン
    ''' </summary>
    ''' <param name="sender">使われない変数</param>
    ''' <param name="e">使われない変数</param>
    Private Sub btnBukkenSearch_Click(sender As Object, e As EventArgs) Handles btnBukken.Click
        '物件検索画面を呼び出す
        '***********************************************************************
        If Not ShowBukkenKensaku Then
            ' A property search form is opened with this form as owner only when ShowBukkenKensaku
            ' is False.
            Dim bukkenList = New frmBukken_kensaku(Me, -1) With {
                .Owner = Me
            }
            bukkenList.Show()
            bukkenList.Activate()
        End If
        ' This form is disabled on every click, including when no search form was opened.
        Enabled = False
    End Sub

    ''' <summary>
    ''' 物件検索使わない場合、削除
    ''' </summary>
    Property ShowBukkenKensaku As Boolean
        Get
            Return _ShowBukkenKensaku
        End Get
        Set(value As Boolean)
            _ShowBukkenKensaku = value

        End Set
    End Property

    ''' <summary>
    ''' 物件 入力後イベント
    ''' </summary>
    Public Sub txtBUKKEN_NO_Validated(sender As Object, e As EventArgs) Handles txtBUKKEN_NO.Validated
        '物件NO 入力後イベント

        Dim objCtlCom As New CommonControl
        If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
            ' The lookup result is split at commas: element 0 is the property ID and element 1 is
            ' the property name.
            Dim strAryBukken As String() = objCtlCom.GetBukkenNo(CInt(txtBUKKEN_NO.Text)).Split(","c)
            lblBUKKEN_ID.Text = IIf(String.IsNullOrWhiteSpace(strAryBukken(0)), "", strAryBukken(0))
            lblBUKKEN_MEI.Text = IIf(String.IsNullOrWhiteSpace(strAryBukken(1)), "", strAryBukken(1))
        Else
            lblBUKKEN_ID.Text = ""
            lblBUKKEN_MEI.Text = ""
            _beforeBukkenNo = ""
        End If

        ' ctlRoomNo must run before _beforeBukkenNo is updated, because it compares the old value
        ' with the new text to decide whether to blank the room.
        ctlRoomNo()

        ' Records the accepted number so the next change can be detected. Example: moving from 100
        ' to 200 makes ctlRoomNo clear the room, and afterwards _beforeBukkenNo becomes 200.
        If _beforeBukkenNo <> txtBUKKEN_NO.Text Then
            _beforeBukkenNo = txtBUKKEN_NO.Text
        End If


    End Sub

    ''' <summary>
    ''' 物件選択時、物件ID選択用
    ''' </summary>
    ''' <param name="sBukkenList">Bukken</param>
    Public Sub txtBUKKEN_NO_Edit(ByVal sBukkenList As Object)
        '物件NO 選択後入力処理
        '****************************************************************
        txtBUKKEN_NO.Text = sBukkenList.BukkenNO
        lblBUKKEN_MEI.Text = sBukkenList.BukkenMei
        lblBUKKEN_ID.Text = sBukkenList.BukkenID

        '部屋リストボックスの更新
        ctlRoomNo()

        ' Same ordering as in txtBUKKEN_NO_Validated: the old value is compared inside ctlRoomNo
        ' first, then replaced.
        If _beforeBukkenNo <> txtBUKKEN_NO.Text Then
            _beforeBukkenNo = txtBUKKEN_NO.Text
        End If

    End Sub


    ''' <summary>
    ''' 部屋選択可能に制御
    ''' </summary>
    Private Sub ctlRoomNo()
        '物件未入力の場合、部屋選択不可
        If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
            txtROOM_NO.Enabled = True
            btnLst.Enabled = True
            lstROOM_NO.Enabled = True
            '選択物件リセット時、部屋リセット
            If _beforeBukkenNo <> txtBUKKEN_NO.Text Then
                ' The room is blanked only when the property number differs from the last accepted
                ' one, so revalidating the same property keeps the chosen room.
                If Not String.IsNullOrWhiteSpace(txtROOM_NO.Text) Then
                    txtROOM_NO.Text = ""
                    lblROOM_ID.Text = ""
                End If
            End If
        Else
            ' With no property the room is blanked and all room inputs are locked, since room
            ' lookups need a property ID.
            txtROOM_NO.Text = ""
            lblROOM_ID.Text = ""
            txtROOM_NO.Enabled = False
            btnLst.Enabled = False
            lstROOM_NO.Enabled = False
        End If
    End Sub
#End Region

#Region "ボタンの関数"
    ''' <summary>
    ''' 検索ボタン
    ''' 1：入力文字数チェック
    ''' 2：各テキストボックスの値をDB検索＆データグリッドビューへ表示
    ''' </summary>
    ''' <param name="sender">使われない変数</param>
    ''' <param name="e">使われない変数</param>
    ''' <remarks>イベント関数</remarks>
    Public Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim objCMsg As New CommonMsg
        Dim strSQL As New StringBuilder

        '独自ログ出力(起動)
        CreateCustomLog(_log4netLogName)

        Dim log As log4net.ILog = log4net.LogManager.GetLogger(MethodInfo.GetCurrentMethod.Name)

        ' If the operation log cannot be written, the error is logged and the search stops before
        ' querying.
        Try
            '独自ログ出力(操作ログ)
            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "検索処理開始")) Then
                'エラーログ用メッセージ設定
                log.Error(objCMsg.GetMsg("E0001", "操作ログ", "", "", "", ""))
                '処理終了
                Exit Sub
            End If

            'パラメータ格納用
            Dim dtParams As DataTable = CreateParamDataTable()

            strSQL.Append("SELECT a.KOUJO_DATE_FROM, a.KOUJO_DATE_TO, c.NYUKIN_ITEM_MEI AS KOUJO_ITEM, ")
            strSQL.Append("a.KOUJO_GAKU, d.KBN_MEI AS TAX_KBN, a.TAX_GAKU, e.BUKKEN_MEI, f.ROOM_NO, a.FIX_KOUJO_ID ")
            strSQL.Append("FROM T_FIX_KOUJO a ")
            strSQL.Append("INNER JOIN M_NYUKIN_ITEM c ON a.KOUJO_ITEM = c.NYUKIN_ITEM ")
            strSQL.Append("INNER JOIN (SELECT KBN_CD, KBN_MEI FROM M_KBN WHERE KBN_KIND = 22) d ON a.TAX_KBN = d.KBN_CD ")
            strSQL.Append("INNER JOIN T_BUKKEN e ON a.BUKKEN_ID = e.BUKKEN_ID ")
            strSQL.Append("LEFT JOIN T_ROOM f ON a.ROOM_ID = f.ROOM_ID AND a.BUKKEN_ID = f.BUKKEN_ID ")
            strSQL.Append("WHERE a.DFG = " & 0)

            ' Each filter is appended only when its box has text, and the matching parameter is
            ' added later under the same condition, so the SQL and parameter table stay in step.
            If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
                strSQL.Append("AND e.BUKKEN_NO = @BUKKEN_NO ")
            End If

            If Not String.IsNullOrWhiteSpace(txtROOM_NO.Text) Then
                strSQL.Append("AND f.ROOM_NO = @ROOM_NO ")
            End If

            ' The sort order here decides the initial grid order until the user sorts a column.
            strSQL.Append(" ORDER BY FIX_KOUJO_ID, a.KOUJO_DATE_FROM, a.KOUJO_DATE_TO, a.KOUJO_ITEM")

            If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
                AddParamDataTable(dtParams, "@BUKKEN_NO", SqlDbType.Int, txtBUKKEN_NO.Text)
            End If

            If Not String.IsNullOrWhiteSpace(txtROOM_NO.Text) Then
                AddParamDataTable(dtParams, "@ROOM_NO", SqlDbType.NVarChar, txtROOM_NO.Text)
            End If

            Cursor.Current = Cursors.WaitCursor

            Dim dtExec As DataTable
            Dim strDBLog As String
            ' パラメータがない場合は、DB取得関数切り替え	
            If dtParams.Rows.Count = 0 Then
                dtExec = GetDataTable(strSQL.ToString)
                strDBLog = strSQL.ToString
            Else
                dtExec = GetDataTable(strSQL.ToString, dtParams)
                strDBLog = mdlCommandTextWithParameters
            End If
            '最後に実行したコマンドラインをログファイルへ
            log.Info(strDBLog)

            ' The criteria of this search are remembered and handed to the entry form by
            ' btnIns_Click, not the current box contents.
            _arrSearch(0) = txtBUKKEN_NO.Text
            _arrSearch(1) = txtROOM_NO.Text

            'データグリッドビューがあったら表示
            If dtExec.Rows.Count > 0 Then
                ' Rows found enable CSV, update, delete and the grid; with no rows the grid is
                ' emptied, an info message shown and those controls locked.
                dgvKoteiKoujoList.DataSource = dtExec
                '選択も更新も削除も可
                btnCsv.Enabled = True
                btnUpd.Enabled = True
                btnDel.Enabled = True
                dgvKoteiKoujoList.Enabled = True
            Else
                '独自ログ出力(操作ログ)
                If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "表示するデータがありません。")) Then
                    '処理終了
                    Exit Sub
                End If

                With dgvKoteiKoujoList
                    ClearDataGridList(.DataSource)
                End With
                objCMsg.DispMsg("I0001", _strDefaultFormText, "", "", "", "", "")
                '選択も更新も削除も不可
                btnUpd.Enabled = False
                btnDel.Enabled = False
                btnCsv.Enabled = False
                dgvKoteiKoujoList.Enabled = False
                Exit Sub
            End If

            '一覧画面から「更新」で戻ってきた時（列を選択した状態にする）
            If Integer.Parse(lblRow.Text).Equals(-1) = False Then
                For i = 0 To dgvKoteiKoujoList.Rows.Count - 1
                    If lblRow.Text = dgvKoteiKoujoList.Rows(i).Cells(8).Value Then
                        dgvKoteiKoujoList.CurrentCell = dgvKoteiKoujoList.Item(0, i)
                        Exit For
                    End If
                Next
            Else  '一覧画面から新規登録や削除で戻ってきた時（列を未選択にする）
                dgvKoteiKoujoList.ClearSelection()
            End If

            '独自ログ出力(操作ログ)
            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, dtExec.Rows.Count & "件取得")) Then
                '処理終了
                Exit Sub
            End If
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            ' Any failure in building, querying or binding shows one error message, logs the
            ' exception text and restores the cursor.
            objCMsg.DispMsg("E0028", _strDefaultFormText, "固定控除管理の取得", "", "", "", "")
            log.Error(ex.Message)
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' クリアボタン
    ''' 1:画面をクリア
    ''' </summary>
    ''' <param name="sender">使われない変数</param>
    ''' <param name="e">使われない変数</param>
    ''' <remarks>イベント関数</remarks>
    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        ' Resets labels and text through ClearDisp, then empties the grid data and returns every
        ' control to its state after Load.
        ClearDisp()
        With dgvKoteiKoujoList
            ClearDataGridList(.DataSource)
        End With
        '部屋リストボックスを不可に
        txtROOM_NO.Enabled = False
        btnLst.Enabled = False
        lstROOM_NO.Enabled = False
        btnUpd.Enabled = False
        btnDel.Enabled = False
        btnCsv.Enabled = False
        dgvKoteiKoujoList.Enabled = False
        ' Clearing these means a later insert starts with no property or room and the next
        ' property entry counts as a change.
        _beforeBukkenNo = ""

        _arrSearch(0) = ""
        _arrSearch(1) = ""
    End Sub

    ''' <summary>
    ''' CSVボタン
    ''' </summary>
    ''' <param name="sender">使われない変数</param>
    ''' <param name="e">使われない変数</param>
    Private Sub BtnCsv_Click(sender As Object, e As EventArgs) Handles btnCsv.Click
        Dim objClsCmn As New Common
        ' Exports the grid contents with the form title; the meaning of the last two arguments
        ' lies in Common.OutPutCsv.
        objClsCmn.OutPutCsv(dgvKoteiKoujoList, _strDefaultFormText, True, 1)
    End Sub

    ''' <summary>
    ''' 登録ボタン
    ''' </summary>
    ''' <param name="sender">使われない変数</param>
    ''' <param name="e">使われない変数</param>
    ''' <remarks>イベント関数</remarks>
    Private Sub btnIns_Click(sender As Object, e As EventArgs) Handles btnIns.Click
        ' Opens the entry form with mode value 1, no deduction ID, and the property and room of
        ' the last search, then disables this form.
        _frmKoteiKoujoEnt = New frmKoteiKoujoEnt(Me, 1, Nothing, _arrSearch(0), _arrSearch(1)) With
                {
                    .Owner = Me
                }
        _frmKoteiKoujoEnt.Show()
        Enabled = False
    End Sub

    ''' <summary>
    ''' 更新ボタン
    ''' </summary>
    ''' <param name="sender">使われない変数</param>
    ''' <param name="e">使われない変数</param>
    ''' <remarks>イベント関数</remarks>
    Private Sub BtnUpd_Click(sender As Object, e As EventArgs) Handles btnUpd.Click
        ' lblRow is stored before opening so that a search run after the entry form closes can
        ' reselect the same row.
        If ChkSelectedDgvList() Then
            lblRow.Text = dgvKoteiKoujoList.CurrentRow.Cells(8).Value
            ' Mode value 2 and the ID set by ChkSelectedDgvList identify the record to open.
            _frmKoteiKoujoEnt = New frmKoteiKoujoEnt(Me, 2, _FixKoujoID, Nothing, Nothing) With
                {
                    .Owner = Me
                }
            _frmKoteiKoujoEnt.Show()
            Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' 削除ボタン
    ''' </summary>
    ''' <param name="sender">使われない変数</param>
    ''' <param name="e">使われない変数</param>
    ''' <remarks>イベント関数</remarks>
    Private Sub BtnDel_Click(sender As Object, e As EventArgs) Handles btnDel.Click
        If ChkSelectedDgvList() Then
            ' Mode value 3 with the checked ID; lblRow is not stored here, so a later search does
            ' not reselect a row.
            _frmKoteiKoujoEnt = New frmKoteiKoujoEnt(Me, 3, _FixKoujoID, Nothing, Nothing) With
                {
                    .Owner = Me
                }
            _frmKoteiKoujoEnt.Show()
            Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' 選択されている状態のチェック関数
    ''' </summary>
    ''' <returns>選択されている場合：True　　選択されていない場合：False</returns>
    ''' <remarks>
    ''' ・Updateボタン、Delボタン押下時にこの関数をコールし、選択されていない場合は
    '''      エラーメッセージを表示する
    ''' </remarks>
    Private Function ChkSelectedDgvList() As Boolean
        Dim objCMsg As New CommonMsg

        ' Exactly one selected row is required. On success _FixKoujoID is set as a side effect,
        ' from the colFIX_KOUJO_ID cell of the current row, and the update, delete and
        ' double-click handlers rely on it.
        If dgvKoteiKoujoList.SelectedRows.Count = 1 Then
            _FixKoujoID = Integer.Parse(dgvKoteiKoujoList.Rows(dgvKoteiKoujoList.CurrentRow.Index).Cells("colFIX_KOUJO_ID").Value)
        Else
            'エラーメッセージボックス出力
            objCMsg.DispMsg("E0019", _strDefaultFormText, "", "", "", "", "")
            Return False

        End If

        Return True
    End Function

    ''' <summary>
    ''' 終了ボタン
    ''' </summary>
    ''' <param name="sender">使われない変数</param>
    ''' <param name="e">使われない変数</param>
    ''' <remarks>イベント関数</remarks>
    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        Close()
    End Sub
#End Region

    ''' <summary>
    ''' Disposedイベント
    ''' </summary>
    ''' <param name="sender">使われない変数</param>
    ''' <param name="e">使われない変数</param>
    ''' <remarks>イベント関数</remarks>
    Private Sub Frm_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        '親画面の「更新」ボタンを押下した時に、secondary window closed was disposed  と
        'メッセージが表示されるのを回避するため処理を追加
        Close()
    End Sub

#Region "固定控除一覧"

    ''' <summary>
    ''' データグリッドビューセルクリック
    ''' </summary>
    ''' <param name="sender">使われない変数</param>
    ''' <param name="e">使われない変数</param>
    ''' <remarks>イベント関数</remarks>
    Private Sub dgvKoteiKoujoList_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvKoteiKoujoList.CellClick
        ' Remembers the clicked row's key in lblRow so it survives a sort or a re-search.
        If dgvKoteiKoujoList.CurrentRow IsNot Nothing Then
            lblRow.Text = dgvKoteiKoujoList.CurrentRow.Cells(8).Value
        End If
    End Sub

    ''' <summary>
    ''' データグリッドビューソート
    ''' </summary>
    ''' <param name="sender">使われない変数</param>
    ''' <param name="e">使われない変数</param>
    ''' <remarks>イベント関数</remarks>
    Private Sub dgvKoteiKoujoList_Sorted(sender As Object, e As EventArgs) Handles dgvKoteiKoujoList.Sorted
        ' After a sort the row whose cell 8 matches lblRow is made current again.
        For i = 0 To dgvKoteiKoujoList.Rows.Count - 1
            If lblRow.Text = dgvKoteiKoujoList.Rows(i).Cells(8).Value Then
                dgvKoteiKoujoList.CurrentCell = dgvKoteiKoujoList.Item(0, i)
                Exit For
            End If
        Next

        ' The marker is reset after reselecting, so a later search clears the selection unless a
        ' row is clicked again.
        lblRow.Text = -1
    End Sub

    ''' <summary>
    ''' データグリッドビュー行ダブルクリック
    ''' </summary>
    ''' <param name="sender">使われない変数</param>
    ''' <param name="e">使われない変数</param>
    ''' <remarks>イベント関数</remarks>
    Private Sub dgvKoteiKoujoList_DoubleClick(sender As Object, e As EventArgs) Handles dgvKoteiKoujoList.DoubleClick
        If ChkSelectedDgvList() Then
            ' Repeats the ID lookup already done inside ChkSelectedDgvList, then opens the same
            ' update entry form as BtnUpd_Click.
            _FixKoujoID = Integer.Parse(dgvKoteiKoujoList.Rows(dgvKoteiKoujoList.CurrentRow.Index).Cells("colFIX_KOUJO_ID").Value)
            lblRow.Text = dgvKoteiKoujoList.CurrentRow.Cells(8).Value
            _frmKoteiKoujoEnt = New frmKoteiKoujoEnt(Me, 2, _FixKoujoID, Nothing, Nothing) With
                {
                    .Owner = Me
                }
            _frmKoteiKoujoEnt.Show()
            Enabled = False
        End If
    End Sub

#End Region

End Class
