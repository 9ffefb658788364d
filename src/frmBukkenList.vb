' Searches property records joined with their rooms, lists them in a grid, and opens the entry
' form to add a property or update the selected one. Search criteria come from text boxes, and the
' owner and person-in-charge IDs are checked against their masters as they are entered.
' BtnSearch_Click builds a parameterised SQL query, binds the result, and re-selects the row whose
' first-cell value is held in lblRow, where -1 means no row is remembered. Opening any child form
' disables this form, and none of the code here enables it again. Each search first writes an
' operation log entry and stops if that fails.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Text
Imports log4net
Public Class frmBukkenList
    ''' <summary>
    ''' Set once by the constructor; only the value 0 is tested, to set the title.
    ''' </summary>
    Private ReadOnly intMode As Integer

    ''' <summary>
    ''' Passed to CreateCustomLog before each logged operation.
    ''' </summary>
    Private ReadOnly _log4netLogName As String = "物件一覧"
    ''' <summary>
    ''' フォームのテキスト
    ''' </summary>
    ''' <remarks></remarks>
    Private _strDefaultFormText As String


    ''' <summary>
    ''' A single instance shared by all entry forms opened from here; SaveStruct overwrites it for
    ''' updates, while btnIns_Click passes it as it stands.
    ''' </summary>
    Private sBukkenList As New CommonStruct.BukkenList

    ''' <summary>
    ''' フォーム
    ''' </summary>
    Private _frm As Form
    ''' <summary>
    ''' Holds only the most recently opened entry form; each open replaces the reference.
    ''' </summary>
    Private _frmBukkenEnt As frmBukkenEnt

    ''' <summary>
    ''' フォームのオープン判定（家主マスタ）
    ''' </summary>
    ''' <remarks></remarks>
    Private _ShowOwnerKensaku As Boolean = False

    ''' <summary>
    ''' フォームのオープン判定（ユーザマスタ）
    ''' </summary>
    ''' <remarks></remarks>
    Private _ShowUserKensaku As Boolean = False

    ''' <summary>戻り先の値を保持</summary>
    Public Property sUserMst() As CommonStruct.UserMst
    Public Property sYanushiMst() As CommonStruct.YanushiMst

    Private Shared _formInstance As frmBukkenList

    ''' <summary>
    ''' frmOya is kept in _frm; mode 0 gives the list title, and other modes keep the designer
    ''' title.
    ''' </summary>
    Public Sub New(ByVal frmOya As Form, ByVal mode As Integer)
        intMode = mode
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()


        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _frm = frmOya

        ' CompareTo(0) = 0 is simply intMode = 0.
        If intMode.CompareTo(0) = 0 Then
            Text = "物件一覧"
        End If


        ' Captured after the title is set, so logs, messages and the CSV export use the final
        ' title.
        _strDefaultFormText = Text
    End Sub

    ''' <summary>
    ''' フォームのオープン判定（家主マスタ）
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ShowOwnerKensaku As Boolean
        Get
            ShowOwnerKensaku = _ShowOwnerKensaku
        End Get
        Set(Value As Boolean)
            _ShowOwnerKensaku = Value
        End Set
    End Property

    ''' <summary>
    ''' フォームのオープン判定（ユーザマスタ）
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ShowUserKensaku As Boolean
        Get
            ShowUserKensaku = _ShowUserKensaku
        End Get
        Set(Value As Boolean)
            _ShowUserKensaku = Value
        End Set
    End Property

    Public Shared Property FormInstance As frmBukkenList
        Get
            Return _formInstance
        End Get
        Set(value As frmBukkenList)
            _formInstance = value
        End Set
    End Property

    Private Sub FrmBukkenList_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Close()
    End Sub
    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        Close()
    End Sub

    ''' <summary>
    ''' Attached in Load with KeyPreview on, so it sees keys before the focused control; Enter
    ''' (KeyCode 13) moves focus forward and Shift+Enter moves it back, except when the active
    ''' control's type text contains DataGridView or dgv, so the grid keeps its own Enter behaviour.
    ''' </summary>
    Private Sub FrmBukkenList_KeyDown(sender As Object, e As KeyEventArgs)
        ' Enterキーが押された時の処理
        'ActiveControlのタイプ名を調べる
        Dim aObj As Control = ActiveControl
        ' Empty default keeps the Contains tests valid when no control is active.
        Dim ccType As String = ""
        If aObj IsNot Nothing Then
            ccType = aObj.ToString()
        End If

        If Not (ccType.Contains("DataGridView") Or ccType.Contains("dgv")) AndAlso e.KeyCode = 13 Then
            '次のコントロールへフォーカス
            ProcessTabKey(Not e.Shift)
            e.Handled = True
        End If
    End Sub

    Private Sub FrmBukkenList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Top = 1
        Left = 1

        ' Without KeyPreview the form-level KeyDown handler would not receive keys aimed at child
        ' controls.
        KeyPreview = True
        AddHandler KeyDown, AddressOf FrmBukkenList_KeyDown

        ' テキストボックスであればイベントハンドラを設定する
        For Each ctl As Control In Controls
            If TypeOf ctl Is TextBox Then
                If CType(ctl, TextBox).ImeMode = ImeMode.Disable Then
                    AddHandler ctl.KeyPress, AddressOf NumericText_KeyPress
                Else
                    AddHandler ctl.KeyPress, AddressOf TextBox_KeyPress
                End If
            End If
        Next

        CreateCustomLog(_log4netLogName)

        ' The grid is cleared and the buttons are disabled only when the start log succeeds; the
        ' Then branch is empty.
        If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "処理開始")) = False Then
        Else
            ClearDataGridList(dgvBukkenList.DataSource)
            btnCsv.Enabled = False
            btnUpd.Enabled = False
            dgvBukkenList.Enabled = False
        End If
    End Sub

    Private Sub BtnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        ' The logger is named after this method.
        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim cmsg As New CommonMsg
        Dim sb As New StringBuilder


        CreateCustomLog(_log4netLogName)
        ' A logging failure aborts the search before any query runs.
        If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "検索処理開始")) = False Then
            Exit Sub
        End If

        Try

            ' Rows of name, type and value added by AddParamDataTable; an empty table selects the
            ' GetDataTable overload without parameters.
            Dim dt As DataTable = CreateParamDataTable()

            'SQL作成
            sb.Append("SELECT ")
            sb.Append("  TB.BUKKEN_NO, ")
            sb.Append("  TB.BUKKEN_MEI, ")
            sb.Append("  TB.BUKKEN_MEI_KANA, ")
            sb.Append("  TR.ROOM_NO, ")
            sb.Append("  KB4.KBN_MEI AS OWN_CLASS_MEI, ")
            sb.Append("  KB5.KBN_MEI AS BK_CLASS_MEI, ")
            sb.Append("  MRC.ROOM_CLASS_MEI AS RM_CLASS_MEI,  ")
            ' Ownership class 1 takes the owner from the property, class 2 takes it from the room,
            ' and any other class gives null; the end date and person in charge follow the same
            ' rule.
            sb.Append("  CASE TB.OWN_CLASS_CD ")
            sb.Append("   WHEN 1 THEN BMO.OWNER_MEI ")
            sb.Append("   WHEN 2 THEN RMO.OWNER_MEI ")
            sb.Append("   ELSE Null ")
            sb.Append("  END AS OWNER_MEI, ")
            ' With SQL Server's default null handling, a null ADDR1 makes the whole address null,
            ' while null ADDR2 and ADDR3 count as empty.
            sb.Append("  TB.ADDR1 + ISNULL(TB.ADDR2, '') + ISNULL(TB.ADDR3, '') AS ADDRESS, ")
            sb.Append("  CASE TB.OWN_CLASS_CD ")
            sb.Append("   WHEN 1 THEN IIF(TB.OWN_END_DATE IS NULL, '', FORMAT(TB.OWN_END_DATE, 'yyyy/MM/dd')) ")
            sb.Append("   WHEN 2 THEN IIF(TR.OWN_END_DATE IS NULL, '', FORMAT(TR.OWN_END_DATE, 'yyyy/MM/dd')) ")
            sb.Append("   ELSE Null ")
            sb.Append("  END AS OWN_END_DATE, ")
            sb.Append("  CASE TB.OWN_CLASS_CD ")
            sb.Append("   WHEN 1 THEN BMU.USER_MEI ")
            sb.Append("   WHEN 2 THEN RMU.USER_MEI ")
            sb.Append("   ELSE Null ")
            sb.Append("  END AS TANTO_MEI, ")
            sb.Append("  TB.BUKKEN_ID, ")
            sb.Append("  TR.ROOM_ID, ")
            sb.Append("  TB.OWNER_ID AS OWNER_ID, ")
            sb.Append("  TR.OWNER_ID AS RM_OWNER_ID, ")
            ' -1 is stored as a "not set" value and shown as blank; for example EMPTY_COUNT_L = -1
            ' gives NULL, while 3 stays 3.
            sb.Append("  CASE WHEN TB.EMPTY_COUNT_L=-1 THEN NULL ELSE EMPTY_COUNT_L END AS EMPTY_COUNT_L,")
            sb.Append("  CASE WHEN TB.EMPTY_COUNT_H=-1 THEN NULL ELSE EMPTY_COUNT_H END AS EMPTY_COUNT_H,")
            sb.Append("  CASE WHEN TB.CANCEL_RATE_L=-1 THEN NULL ELSE CANCEL_RATE_L END AS CANCEL_RATE_L,")
            sb.Append("  CASE WHEN TB.CANCEL_RATE_H=-1 THEN NULL ELSE CANCEL_RATE_H END AS CANCEL_RATE_H,")
            sb.Append("  CASE WHEN TB.EMPTY_KIKAN_L=-1 THEN NULL ELSE EMPTY_KIKAN_L END AS EMPTY_KIKAN_L,")
            sb.Append("  CASE WHEN TB.EMPTY_KIKAN_H=-1 THEN NULL ELSE EMPTY_KIKAN_H END AS EMPTY_KIKAN_H,")
            sb.Append("  CASE WHEN TB.YACHIN_MIKAISHU_L=-1 THEN NULL ELSE YACHIN_MIKAISHU_L END AS YACHIN_MIKAISHU_L,")
            sb.Append("  CASE WHEN TB.YACHIN_MIKAISHU_H=-1 THEN NULL ELSE YACHIN_MIKAISHU_H END AS YACHIN_MIKAISHU_H,")
            sb.Append("  TB.TANTO_ID AS TANTO_ID, ")
            sb.Append("  TR.TANTO_ID AS RM_TANTO_ID  ")
            sb.Append("FROM ")
            sb.Append("  T_BUKKEN TB ")
            ' A LEFT JOIN, so a property with n undeleted rooms yields n rows, and one with none
            ' yields a single row with empty room columns.
            sb.Append("  LEFT JOIN T_ROOM TR ON TB.BUKKEN_ID = TR.BUKKEN_ID AND TR.DFG = " & FLG.OFF)
            sb.Append("  LEFT JOIN  M_OWNER BMO ON TB.OWNER_ID = BMO.OWNER_ID ")
            sb.Append("  LEFT JOIN  M_OWNER RMO ON TR.OWNER_ID = RMO.OWNER_ID ")
            sb.Append("  LEFT JOIN  M_USER BMU ON TB.TANTO_ID = BMU.USER_ID ")
            sb.Append("  LEFT JOIN  M_USER RMU ON TR.TANTO_ID = RMU.USER_ID ")
            ' These INNER JOINs drop any property whose OWN_CLASS_CD or BK_CLASS_CD has no
            ' undeleted code row of kind 4 or 5.
            sb.Append("  INNER JOIN ( SELECT KBN_CD, KBN_MEI FROM M_KBN WHERE KBN_KIND = 4 AND DFG = " & FLG.OFF & " ) KB4 ON TB.OWN_CLASS_CD = KB4.KBN_CD ")
            sb.Append("  INNER JOIN ( SELECT KBN_CD, KBN_MEI FROM M_KBN WHERE KBN_KIND = 5 AND DFG = " & FLG.OFF & " ) KB5 ON TB.BK_CLASS_CD = KB5.KBN_CD ")
            sb.Append("  LEFT JOIN ( SELECT ROOM_CLASS_ID, ROOM_CLASS_MEI FROM M_ROOM_CLASS WHERE DFG = " & FLG.OFF & ") MRC ON TR.ROOM_CLASS_ID = MRC.ROOM_CLASS_ID ")
            sb.Append("WHERE ")
            sb.Append("  TB.DFG = " & FLG.OFF)

            ' Each optional filter has a matching parameter added further down under the same
            ' test; the two blocks must stay in step, or the query references an undefined
            ' parameter.
            If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
                sb.Append(" AND TB.BUKKEN_NO = @BUKKEN_NO")
            End If
            If Not String.IsNullOrWhiteSpace(txtBUKKEN_MEI.Text) Then
                sb.Append(" AND TB.BUKKEN_MEI LIKE @BUKKEN_MEI")
            End If
            If Not String.IsNullOrWhiteSpace(txtBUKKEN_MEI_KANA.Text) Then
                sb.Append(" AND TB.BUKKEN_MEI_KANA LIKE @BUKKENMEIKANA")
            End If
            If Not String.IsNullOrWhiteSpace(txtOWNER_ID.Text) Then
                ' Matches a property when either its own owner or a room's owner equals the ID.
                sb.Append(" AND (TB.OWNER_ID = @OWNER_ID OR TR.OWNER_ID = @OWNER_ID) ")
            End If
            If Not String.IsNullOrWhiteSpace(txtTANTO_ID.Text) Then
                sb.Append(" AND (TB.TANTO_ID = @TANTO_ID OR TR.TANTO_ID = @TANTO_ID) ")
            End If
            ' Unless chkTaisho is checked, rows whose ownership has ended are hidden: a row is
            ' kept if both end dates are null, or if either date is after today. The yyyy/MM/dd
            ' strings sort in date order, and an end date equal to today fails the > test.
            If chkTaisho.Checked = False Then
                sb.Append(" AND ((TB.OWN_END_DATE IS NULL AND TR.OWN_END_DATE IS NULL) ")
                sb.Append("   OR (TB.OWN_END_DATE IS NOT NULL AND FORMAT(TB.OWN_END_DATE, 'yyyy/MM/dd') > FORMAT(GETDATE(), 'yyyy/MM/dd')) ")
                sb.Append("   OR (TR.OWN_END_DATE IS NOT NULL AND FORMAT(TR.OWN_END_DATE, 'yyyy/MM/dd') > FORMAT(GETDATE(), 'yyyy/MM/dd'))) ")
            End If
            sb.Append(" ORDER BY TB.BUKKEN_NO, TR.ROOM_NO")


            If Not String.IsNullOrWhiteSpace(txtBUKKEN_NO.Text) Then
                ' Sent as Int; the text box is limited to digits by NumericText_KeyPress.
                AddParamDataTable(dt, "@BUKKEN_NO", SqlDbType.Int, txtBUKKEN_NO.Text)
            End If
            If Not String.IsNullOrWhiteSpace(txtBUKKEN_MEI.Text) Then
                ' Wrapped in % for a contains match, so % or _ typed by the user also act as
                ' wildcards.
                AddParamDataTable(dt, "@BUKKEN_MEI", SqlDbType.NVarChar, "%" & txtBUKKEN_MEI.Text & "%")
            End If
            If Not String.IsNullOrWhiteSpace(txtBUKKEN_MEI_KANA.Text) Then
                AddParamDataTable(dt, "@BUKKENMEIKANA", SqlDbType.NVarChar, "%" & txtBUKKEN_MEI_KANA.Text & "%")
            End If
            If Not String.IsNullOrWhiteSpace(txtOWNER_ID.Text) Then
                AddParamDataTable(dt, "@OWNER_ID", SqlDbType.Int, txtOWNER_ID.Text)
            End If
            If Not String.IsNullOrWhiteSpace(txtTANTO_ID.Text) Then
                ' Sent as VarChar, unlike the Int owner ID.
                AddParamDataTable(dt, "@TANTO_ID", SqlDbType.VarChar, txtTANTO_ID.Text)
            End If

            '検索データ取得
            Dim dt_result As New DataTable
            Cursor.Current = Cursors.WaitCursor

            Dim CommandTextWithParameters As String

            ' Without parameters the raw SQL is logged; otherwise the text logged is whatever
            ' mdlCommandTextWithParameters holds after GetDataTable returns.
            If dt.Rows.Count = 0 Then
                dt_result = GetDataTable(sb.ToString)
                CommandTextWithParameters = sb.ToString
            Else
                dt_result = GetDataTable(sb.ToString, dt)
                CommandTextWithParameters = mdlCommandTextWithParameters
            End If


            logger.Info(CommandTextWithParameters)

            'データが存在する場合
            If dt_result.Rows.Count > 0 Then
                'データグリッドにデータを表示
                dgvBukkenList.DataSource = dt_result
            Else
                ' In the no-data path, a failed log exits before the grid is cleared or the
                ' message is shown.
                If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "表示するデータがありません。")) Then
                    Exit Sub
                End If

                'グリッド初期化
                ClearDataGridList(dgvBukkenList.DataSource)

                cmsg.DispMsg("I0001", _strDefaultFormText, "", "", "", "", "")

                btnCsv.Enabled = False
                btnUpd.Enabled = False
                dgvBukkenList.Enabled = False

                Exit Sub
            End If

            ' lblRow holds the first-cell value of the last chosen row, or -1; text that is not an
            ' integer makes Parse throw, which is caught below.
            Dim nowRowInd As Integer = Integer.Parse(lblRow.Text)
            If Not nowRowInd.Equals(-1) Then

                ' nowRowInd is reused as the last row index; the first row whose first cell
                ' matches lblRow becomes the current cell.
                nowRowInd = dgvBukkenList.Rows.Count - 1

                For i As Integer = 0 To nowRowInd

                    If lblRow.Text = dgvBukkenList.Rows(i).Cells(0).Value Then
                        dgvBukkenList.CurrentCell = dgvBukkenList.Item(0, i)
                        Exit For
                    End If
                Next
            Else
                ' With -1 nothing is remembered, so the grid's default selection is cleared.
                dgvBukkenList.ClearSelection()
            End If

            btnCsv.Enabled = True
            btnUpd.Enabled = True
            dgvBukkenList.Enabled = True
            ' Logs the row count, for example "25件取得" for 25 rows.
            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, dt_result.Rows.Count & "件取得")) Then
                Exit Sub
            End If


            Cursor.Current = Cursors.Default
        Catch ex As Exception
            cmsg.DispMsg("E0028", _strDefaultFormText, "物件情報の取得", "", "", "", "")
            logger.Error(ex.Message)

            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Opens the entry form in update mode (2) only when exactly one row is selected. The data is
    ''' taken from CurrentRow, not from SelectedRows.
    ''' </summary>
    Private Sub DgvBukkenList_DoubleClick(sender As Object, e As EventArgs) Handles dgvBukkenList.DoubleClick
        Dim cmsg As New CommonMsg
        If dgvBukkenList.SelectedRows.Count <> 1 Then
            cmsg.DispMsg("E0019", _strDefaultFormText, "", "", "", "", "")
            Exit Sub
        End If

        Dim dgv As DataGridViewRow = dgvBukkenList.Rows(dgvBukkenList.CurrentRow.Index)

        ' Remembered so that the next search, such as the one run by ExcBukkenEnt_Validated,
        ' re-selects this property.
        lblRow.Text = dgvBukkenList.CurrentRow.Cells(0).Value

        SaveStruct(dgv)
        _frmBukkenEnt = New frmBukkenEnt(Me, 2, sBukkenList) 'ModeID=2 '更新モード
        _frmBukkenEnt.Owner = Me
        _frmBukkenEnt.Show()
        Enabled = False

    End Sub

    ''' <summary>
    ''' Copies the number, name, kana and ID from the row by column name; the remaining fields are
    ''' passed as blank strings or 0.
    ''' </summary>
    Private Sub SaveStruct(ByVal r As DataGridViewRow)
        sBukkenList.SetBukkenList(r.Cells(colBUKKEN_NO.Name).Value, r.Cells(colBUKKEN_MEI.Name).Value, r.Cells(colBUKKEN_MEI_KANA.Name).Value, "", "", r.Cells(colBUKKEN_ID.Name).Value, 0, "")
    End Sub

    Private Sub btnCsv_Click(sender As Object, e As EventArgs) Handles btnCsv.Click


        Dim cl As New Common
        ' Exports the grid's rows to CSV under the form title.
        cl.OutPutCsv(dgvBukkenList, _strDefaultFormText, True, 0)


    End Sub

    ''' <summary>
    ''' The user lookup is opened only when ShowUserKensaku is false, but this form is disabled in
    ''' both cases.
    ''' </summary>
    Private Sub BtnUserSearch_Click(sender As Object, e As EventArgs) Handles btnUserSearch.Click

        If ShowUserKensaku = False Then
            Dim frmUser As New frmUser(Me, 0, -1, -1)
            frmUser.Owner = Me
            frmUser.Show()
            frmUser.Activate()
        End If
        Enabled = False


    End Sub

    Private Sub BtnOwnerSearch_Click(sender As Object, e As EventArgs) Handles btnOwnerSearch.Click

        If ShowOwnerKensaku = False Then
            Dim frmOwner As New frmYanushiList(Me, 0, -1, -1, False)
            frmOwner.Owner = Me
            frmOwner.Show()
            frmOwner.Activate()
        End If
        Enabled = False


    End Sub

    ''' <summary>
    ''' Opens the entry form in mode 1 with the shared structure, without refreshing it from the
    ''' grid.
    ''' </summary>
    Private Sub btnIns_Click(sender As Object, e As EventArgs) Handles btnIns.Click
        _frmBukkenEnt = New frmBukkenEnt(Me, 1, sBukkenList)
        _frmBukkenEnt.Owner = Me
        _frmBukkenEnt.Show()
        Enabled = False
    End Sub

    ''' <summary>
    ''' Follows the same path as the double-click: it needs exactly one selected row, remembers its
    ''' key, fills the structure, and opens mode 2.
    ''' </summary>
    Private Sub btnUpd_Click(sender As Object, e As EventArgs) Handles btnUpd.Click
        Dim cmshUpd As New CommonMsg
        If dgvBukkenList.SelectedRows.Count = 1 Then
            Dim dgv As DataGridViewRow = dgvBukkenList.Rows(dgvBukkenList.CurrentRow.Index)

            lblRow.Text = dgvBukkenList.CurrentRow.Cells(0).Value


            SaveStruct(dgv)

        Else
            cmshUpd.DispMsg("E0019", _strDefaultFormText, "", "", "", "", "")
            Exit Sub
        End If

        _frmBukkenEnt = New frmBukkenEnt(Me, 2, sBukkenList) '更新モード
        _frmBukkenEnt.Owner = Me
        _frmBukkenEnt.Show()
        Enabled = False
    End Sub

    ''' <summary>
    ''' A non-empty ID is looked up in the owner master; an unknown ID shows E0100, keeps focus
    ''' through e.Cancel and selects the text for retyping.
    ''' </summary>
    Private Sub txtOWNER_ID_Validating(sender As Object, e As CancelEventArgs) Handles txtOWNER_ID.Validating
        Dim cctrl As New CommonControl
        Dim cmsg As New CommonMsg
        Dim ownerMei As String = ""

        '入力値がある場合
        If Not String.IsNullOrWhiteSpace(txtOWNER_ID.Text) Then
            '家主名取得
            ownerMei = cctrl.GetOwnerMeiOfText(txtOWNER_ID.Text, 0)
            '存在チェック
            If String.IsNullOrWhiteSpace(ownerMei) Then
                cmsg.DispMsg("E0100", _strDefaultFormText, txtOWNER_ID.Text, "家主マスタ", "", "", "")
                e.Cancel = True
                txtOWNER_ID.SelectAll()
            End If
        End If

        '家主名設定
        lblOWNER_MEI.Text = ownerMei
    End Sub

    ''' <summary>
    ''' Same pattern as the owner check, against the user master.
    ''' </summary>
    Private Sub TxtTANTO_ID_Validating(sender As Object, e As CancelEventArgs) Handles txtTANTO_ID.Validating
        Dim cctrl As New CommonControl
        Dim cmsg As New CommonMsg
        Dim tantoMei As String = ""

        '入力値がある場合
        If Not String.IsNullOrWhiteSpace(txtTANTO_ID.Text) Then
            '担当者名取得
            tantoMei = cctrl.GetTantoMei(txtTANTO_ID.Text, 0)
            '存在チェック
            If String.IsNullOrWhiteSpace(tantoMei) Then
                cmsg.DispMsg("E0100", _strDefaultFormText, txtTANTO_ID.Text, "ユーザマスタ", "", "", "")
                e.Cancel = True
                txtTANTO_ID.SelectAll()
            End If
        End If

        '担当者名設定
        lblTANTO_MEI.Text = tantoMei
    End Sub

    ''' <summary>
    ''' テキストボックスの入力値チェック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Delegates the character filtering to Common.
        Dim cl As New Common
        cl.TextBox_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' テキストボックスの入力値チェック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub NumericText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBUKKEN_NO.KeyPress, txtOWNER_ID.KeyPress
        ' Attached through Handles for these two boxes and also through AddHandler in Load for
        ' text boxes with IME disabled.
        Dim cl As New Common
        cl.NumericText_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' Resets the criteria, empties the grid, and disables the actions that need rows.
    ''' </summary>
    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        ClearDisp()
        ClearDataGridList(dgvBukkenList.DataSource)
        btnCsv.Enabled = False
        btnUpd.Enabled = False
        dgvBukkenList.Enabled = False
    End Sub

    ''' <summary>
    ''' Only direct children of the form are visited, so controls inside containers are not cleared.
    ''' </summary>
    Private Sub ClearDisp()
        For Each ctl As Control In Controls
            If TypeOf ctl Is TextBox Then
                CType(ctl, TextBox).Clear()
            End If

            If TypeOf ctl Is Label Then
                If CType(ctl, Label).Name = lblTANTO_MEI.Name Or CType(ctl, Label).Name = lblOWNER_MEI.Name Then
                    CType(ctl, Label).Text = ""

                    ' Resets the remembered row, so the next search starts without a selection;
                    ' this happens only when one of the two name labels is found.
                    lblRow.Text = -1

                End If
            End If

            If TypeOf ctl Is CheckBox Then
                CType(ctl, CheckBox).Checked = False
            End If

        Next
    End Sub

    ''' <summary>
    ''' 物件のレコードを更新したときに検索する処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub ExcBukkenEnt_Validated(sender As Object, e As EventArgs)
        BtnSearch_Click(sender, e)
    End Sub

    ''' <summary>
    ''' 選択中のセル位置を記録する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgvBukkenList_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvBukkenList.CellClick
        ' Records the clicked row's key for later re-selection.
        If dgvBukkenList.CurrentRow IsNot Nothing Then
            lblRow.Text = dgvBukkenList.CurrentRow.Cells(0).Value
        End If
    End Sub

    ''' <summary>
    ''' After a sort, the remembered row is found again by key and made current; lblRow is then
    ''' reset to -1, so a later search clears the selection unless a row is clicked again.
    ''' </summary>
    Private Sub dgvBukkenList_Sorted(sender As Object, e As EventArgs) Handles dgvBukkenList.Sorted
        For i As Integer = 0 To dgvBukkenList.Rows.Count - 1
            If lblRow.Text = dgvBukkenList.Rows(i).Cells(0).Value Then
                dgvBukkenList.CurrentCell = dgvBukkenList.Item(0, i)
                Exit For
            End If
        Next i

        lblRow.Text = -1
    End Sub
End Class
