' Shows contractor records from M_KYS, joined to their classification names, in a grid filtered by
' the ID, name and kana text boxes. The form runs in one of two modes. In mode 0 it is a lookup
' picker opened by another form: the caller's Name decides which typed reference is taken from
' Owner in Load, and which of that form's methods receives the chosen record on double-click or
' End. In every other mode it is a maintenance list that opens frmKYSEnt to register, update or
' delete, and disables itself while that editor is open. Setting Enabled back to True reruns the
' search. lblRow keeps the last-focused contractor ID as text ("-1" for none) so the cursor can be
' restored after a search or sort.
Option Explicit On
Imports log4net
Imports System.Reflection
Imports System.Linq
Imports System.Text
Imports System.Data.SqlClient
Imports System.ComponentModel

Public Class frmKYSList
    ''' <summary>
    ''' 処理モード
    ''' </summary>
    ''' <remarks></remarks>
    Private ReadOnly intMode As Integer

    ''' <summary>
    ''' ログ出力名
    ''' </summary>
    ''' <remarks>ログ出力名</remarks>
    Private ReadOnly _log4netLogName As String = "契約者一覧"

    ''' <summary>
    ''' フォームのタイトル文字列
    ''' </summary>
    ''' <remarks></remarks>
    Private _strDefaultFormText As String

    ''' <summary>
    ''' 契約者マスタ内容退避用
    ''' </summary>
    ''' <remarks></remarks>
    Private sKYSMst As CommonStruct.KYSMst

    ''' <summary>
    ''' The calling form passed as frmOya. Its Name picks the typed reference filled in Load and the
    ''' receiving method in DgvKYSList_DoubleClick. It is re-enabled when a record is chosen, when
    ''' End is pressed in picker mode, and when this form is disposed.
    ''' </summary>
    Private _frm As Form

    ''' <summary>
    ''' Typed references to the possible calling forms. Load sets only the one whose name matches
    ''' _frm.Name, casting from Owner, so Owner must be set before Load. The others stay Nothing.
    ''' </summary>
    Private _frmKeiyakuEnt As frmKeiyakuEnt

    Private _frmKeiyakuNyukin As frmKeiyakuNyukin

    Private _frmNyukinJokyo As frmNyukinJokyo

    Private _frmMinyuikinList As frmMinyuikinList

    Private _frmAzukariList As frmAzukariList

    Private _frmToiawaseList As frmToiawaseList

    Private _frmToiawaseEnt As frmToiawaseEnt

    Private _frmKeiyaku_kensaku As frmKeiyaku_kensaku


    Private _frmKeiyakuList As frmKeiyakuList
    Private _frmSeikyuList As frmSeikyuList


    Private _frmKaiyakuEnt As frmKaiyakuEnt


    Private _frmKYSSeikyuList As frmKeiyakushaSeikyuList


    Private _frmKYSSeikyuEnt As frmKeiyakushaSeikyuEnt


    Private _frmSeikyushoMake As frmSeikyushoMake


    Private _frmJishashiharaiList As frmJishashiharaiList

    Private _frmJishashiharaiEnt As frmJishashiharaiEnt

    Private _frmAtena As frmAtena


    Private _frmKeiyakuKoshin As frmKeiyakuKoshin

    Private _frmKazyoList As frmKazyoList

    Private _frmKazyoEnt As frmKazyoEnt

    Private _frmHenkinEnt As frmHenkinEnt

    Private _frmNyukinMaching_Sub As frmNyukinMaching_Sub

    ''' <summary>
    ''' The register/update/delete editor opened by the list-mode buttons. Form_VisibleChanged keeps
    ''' its visibility in step with this form.
    ''' </summary>
    Private WithEvents _frmKYSEnt As frmKYSEnt

    ''' <summary>
    ''' Caller-supplied selectors, defaulting to -1, -1 and False. They are read only in picker
    ''' mode, to choose which field or row of the caller receives the record.
    ''' </summary>
    Private _intKbn As Integer
    Private _intRow As Integer
    Private _blnAdd As Boolean

    Private comMsg As New CommonMsg
    ''' <summary>
    ''' (コンストラクタ)
    ''' </summary>
    ''' <param name="mode"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal frmOya As Form, ByVal mode As Integer, Optional ByVal intKbn As Integer = -1, Optional ByVal intRow As Integer = -1, Optional ByVal blnAdd As Boolean = False)
        ' Stores the mode and the caller's selectors. In mode 0 it retitles the form before saving
        ' the title into _strDefaultFormText, which every message and operation log uses as the
        ' screen name.
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)
        Try
            ' Assigned before InitializeComponent because the field is ReadOnly and must be set
            ' here in the constructor.
            Me.intMode = mode
            InitializeComponent()

            Me._frm = frmOya
            Me._intKbn = intKbn
            Me._intRow = intRow
            Me._blnAdd = blnAdd
            If Me.intMode = 0 Then
                Me.Text = "契約者検索"
            End If
            Me._strDefaultFormText = Me.Text
        Catch ex As Exception
            comMsg.DispMsg("E0028", Me._strDefaultFormText, "起動時", "", "", "", "")
            log.Error(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' フォームロード
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FrmKYSList_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Wires key handling, binds the typed caller reference, adjusts the layout for the mode
        ' and then runs an initial search, so the grid is filled when the form appears. Any
        ' failure, such as a DirectCast when Owner is not the form type that _frm.Name names, ends
        ' in the E0028 startup message.
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)
        Try
            'キープレビュー有効
            Me.KeyPreview = True

            'キー押下時イベント追加
            AddHandler Me.KeyDown, AddressOf FrmKYSList_KeyDown


            'テキストボックスにイベントを追加
            For Each ctl As Control In Me.Controls
                ' Only text boxes placed directly on the form are scanned, not those inside
                ' panels. Boxes with IME disabled get the numeric key filter and all others get
                ' the general filter.
                If TypeOf (ctl) Is TextBox Then
                    If (CType(ctl, TextBox)).ImeMode = ImeMode.Disable Then
                        AddHandler CType(ctl, TextBox).KeyPress, AddressOf NumericText_KeyPress
                    Else
                        AddHandler CType(ctl, TextBox).KeyPress, AddressOf TextBox_KeyPress
                    End If
                End If
            Next

            Select Case Me.intMode
                Case 0
                    ' The branch compares against the caller's Name but casts Me.Owner. For
                    ' example, a caller named "frmAtena" must also be the Owner and be a frmAtena,
                    ' or the cast throws.
                    If Me._frm.Name = "frmKeiyakuEnt" Then
                        Me._frmKeiyakuEnt = DirectCast(Me.Owner, frmKeiyakuEnt)
                    ElseIf Me._frm.Name = "frmKeiyakuNyukin" Then
                        Me._frmKeiyakuNyukin = DirectCast(Me.Owner, frmKeiyakuNyukin)
                    ElseIf Me._frm.Name = "frmNyukinJokyo" Then
                        Me._frmNyukinJokyo = DirectCast(Me.Owner, frmNyukinJokyo)
                    ElseIf Me._frm.Name = "frmMinyuikinList" Then
                        Me._frmMinyuikinList = DirectCast(Me.Owner, frmMinyuikinList)
                    ElseIf Me._frm.Name = "frmAzukariList" Then
                        Me._frmAzukariList = DirectCast(Me.Owner, frmAzukariList)
                    ElseIf Me._frm.Name = "frmToiawaseList" Then
                        Me._frmToiawaseList = DirectCast(Me.Owner, frmToiawaseList)
                    ElseIf Me._frm.Name = "frmToiawaseEnt" Then
                        Me._frmToiawaseEnt = DirectCast(Me.Owner, frmToiawaseEnt)

                    ElseIf Me._frm.Name = "frmKeiyaku_kensaku" Then
                        Me._frmKeiyaku_kensaku = DirectCast(Me.Owner, frmKeiyaku_kensaku)

                    ElseIf Me._frm.Name = "frmKeiyakuList" Then
                        Me._frmKeiyakuList = DirectCast(Me.Owner, frmKeiyakuList)
                    ElseIf Me._frm.Name = "frmSeikyuList" Then
                        Me._frmSeikyuList = DirectCast(Me.Owner, frmSeikyuList)

                    ElseIf Me._frm.Name = "frmKaiyakuEnt" Then
                        Me._frmKaiyakuEnt = DirectCast(Me.Owner, frmKaiyakuEnt)



                    ElseIf Me._frm.Name = "frmKeiyakushaSeikyuList" Then
                        Me._frmKYSSeikyuList = DirectCast(Me.Owner, frmKeiyakushaSeikyuList)

                    ElseIf Me._frm.Name = "frmKeiyakushaSeikyuEnt" Then
                        Me._frmKYSSeikyuEnt = DirectCast(Me.Owner, frmKeiyakushaSeikyuEnt)

                    ElseIf Me._frm.Name = "frmSeikyushoMake" Then
                        Me._frmSeikyushoMake = DirectCast(Me.Owner, frmSeikyushoMake)


                    ElseIf Me._frm.Name = "frmJishashiharaiList" Then
                        Me._frmJishashiharaiList = DirectCast(Me.Owner, frmJishashiharaiList)

                    ElseIf Me._frm.Name = "frmJishashiharaiEnt" Then
                        Me._frmJishashiharaiEnt = DirectCast(Me.Owner, frmJishashiharaiEnt)

                    ElseIf Me._frm.Name = "frmAtena" Then
                        Me._frmAtena = DirectCast(Me.Owner, frmAtena)

                    ElseIf Me._frm.Name = "frmKeiyakuKoshin" Then
                        Me._frmKeiyakuKoshin = DirectCast(Me.Owner, frmKeiyakuKoshin)

                    ElseIf Me._frm.Name = "frmKazyoList" Then
                        Me._frmKazyoList = DirectCast(Me.Owner, frmKazyoList)

                    ElseIf Me._frm.Name = "frmKazyoEnt" Then
                        Me._frmKazyoEnt = DirectCast(Me.Owner, frmKazyoEnt)

                    ElseIf Me._frm.Name = "frmHenkinEnt" Then
                        Me._frmHenkinEnt = DirectCast(Me.Owner, frmHenkinEnt)
                    ElseIf Me._frm.Name = "frmNyukinMaching_Sub" Then
                        Me._frmNyukinMaching_Sub = DirectCast(Me.Owner, frmNyukinMaching_Sub)

                    End If

                    ' The picker never exports or shows the bottom button panel.
                    Me.btnCsv.Visible = False
                    Me.pnlBottom.Visible = False


                ' List mode moves the form to (1,1) and creates its custom log. CSV stays disabled
                ' until BtnSearch_Click returns at least one row.
                Case Else
                    Me.Top = 1
                    Me.Left = 1

                    'ログ設定
                    CommonMdl.CreateCustomLog(Me._log4netLogName)

                    'CSV出力ボタン利用不可
                    Me.btnCsv.Enabled = False
            End Select

            '検索ボタンをクリックしてDataGridViewを表示する
            Me.BtnSearch_Click(sender, e)

        Catch ex As Exception
            comMsg.DispMsg("E0028", Me._strDefaultFormText, "起動時", "", "", "", "")
            log.Error(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' 検索
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub BtnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        ' Builds a parameterised query from the non-blank filters, logs it, and binds the result
        ' to the grid. It then enables or disables the CSV, update, delete and grid controls by
        ' whether rows came back, and restores the cursor to the row whose ID is in lblRow. Load,
        ' Clear and EnabledChanged all call it.
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)
        Dim sSQL As New StringBuilder
        Dim strMsg As String
        Dim dt As DataTable

        'ログ設定
        CommonMdl.CreateCustomLog(Me._log4netLogName)

        Try
            '操作ログ
            If Not CommonMdl.FuncOperationLog(CommonMdl.CreateOperationLog(0, Me._strDefaultFormText, "検索処理開始")) Then
                ' If the start-of-search operation log cannot be written, the search is abandoned
                ' and the grid keeps its previous contents.
                log.Error(comMsg.GetMsg("E0001", "操作ログ", "", "", "", ""))
                Return
            End If

            ' Parameter rows collected here are passed to GetDataTable. Each filter's SQL text and
            ' its parameter are added under the same blank-text test, so the two always stay in
            ' step.
            Dim dtResult As DataTable = CommonMdl.CreateParamDataTable()

            sSQL.Append("SELECT a.KYS_ID, a.KYS_MEI, a.KYS_MEI_KANA")
            ' UPDATETIME is returned as a fixed-pattern string down to seven fractional-second
            ' digits. SaveStructKYSMst copies it into sKYSMst with CStr.
            sSQL.Append(" , a.KYS_KBN, FORMAT(a.UPDATETIME, 'yyyyMMddHHmmssfffffff') UPDATETIME")
            ' RENRAKU picks one phone column by P_TEL_KBN: 1 gives TEL1, 2 gives TEL2, 11 gives
            ' MOBILE1, 12 gives MOBILE2, and any other value gives an empty string.
            sSQL.Append(" , KBN_MEI, CASE P_TEL_KBN WHEN 1 THEN TEL1 WHEN 2 THEN TEL2 WHEN 11 THEN MOBILE1 WHEN 12 THEN MOBILE2 ELSE '' END AS RENRAKU")
            sSQL.Append(" FROM ")
            sSQL.Append("  M_KYS a ")
            ' An old-style comma join with the classification subquery, tied by the KYS_KBN =
            ' KBN_CD condition below. A contractor whose KYS_KBN has no M_KBN row of that kind
            ' with DFG 0 does not appear at all.
            sSQL.Append(" , (SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND=@KBN_KIND AND DFG=0) AS CODE")
            sSQL.Append(" WHERE a.DFG = " & 0)
            sSQL.Append(" AND KYS_KBN = KBN_CD")

            '契約者ID
            If Not String.IsNullOrWhiteSpace(Me.txtKYS_ID.Text) Then
                ' The ID filter is an exact match, bound as Int further down.
                sSQL.Append(" AND a.KYS_ID = @KYS_ID")
            End If
            '契約者名
            If Not String.IsNullOrWhiteSpace(Me.txtKYS_MEI.Text) Then
                ' The name filters use LIKE with the typed text wrapped in % further down, so
                ' typing "山" matches any name containing it. Characters typed into the box go into
                ' the pattern unchanged.
                sSQL.Append(" AND a.KYS_MEI LIKE @KYS_MEI")
            End If
            '契約者フリガナ
            If Not String.IsNullOrWhiteSpace(Me.txtKYS_MEI_KANA.Text) Then
                sSQL.Append(" AND a.KYS_MEI_KANA LIKE @KYSMEIKANA")
            End If

            sSQL.Append(" ORDER BY a.KYS_ID")

            '契約者ID
            If Not String.IsNullOrWhiteSpace(Me.txtKYS_ID.Text) Then
                CommonMdl.AddParamDataTable(dtResult, "@KYS_ID", SqlDbType.Int, Me.txtKYS_ID.Text)
            End If
            '契約者名
            If Not String.IsNullOrWhiteSpace(Me.txtKYS_MEI.Text) Then
                CommonMdl.AddParamDataTable(dtResult, "@KYS_MEI", SqlDbType.NVarChar, "%" & Me.txtKYS_MEI.Text & "%")
            End If
            '契約者名フリガナ
            If Not String.IsNullOrWhiteSpace(Me.txtKYS_MEI_KANA.Text) Then
                CommonMdl.AddParamDataTable(dtResult, "@KYSMEIKANA", SqlDbType.NVarChar, "%" & Me.txtKYS_MEI_KANA.Text & "%")
            End If

            ' The classification kind is always bound, with the fixed value 48.
            CommonMdl.AddParamDataTable(dtResult, "@KBN_KIND", SqlDbType.SmallInt, 48)

            Cursor.Current = Cursors.WaitCursor

            'データセット取得
            'SQL実行して結果をテーブルに格納
            If dtResult.Rows.Count = 0 Then
                dt = CommonMdl.GetDataTable(sSQL.ToString)
                strMsg = sSQL.ToString
            Else
                ' This is the parameterised call. The text written to the log is read from
                ' CommonMdl.mdlCommandTextWithParameters right after it.
                dt = CommonMdl.GetDataTable(sSQL.ToString, dtResult)
                strMsg = CommonMdl.mdlCommandTextWithParameters
            End If
            log.Info(strMsg)

            '操作ログ
            strMsg = dt.Rows.Count.ToString & "件取得"
            ' The second operation log records the row count, for example "12件取得". A failure here
            ' is only logged, and the search result is still shown.
            If Not CommonMdl.FuncOperationLog(CommonMdl.CreateOperationLog(0, Me._strDefaultFormText, strMsg)) Then
                log.Error(comMsg.GetMsg("E0001", "操作ログ", "", "", "", ""))
            End If

            'データが取得できた場合
            If dt.Rows.Count > 0 Then
                'dt をDataGridViewのデータソースに設定
                Me.dgvKYSList.DataSource = dt

                '****************************
                '初期表示
                '****************************
                Me.btnCsv.Enabled = True            'CSV出力
                ' Update and delete become usable only when there are rows to pick from.
                Me.btnUpd.Enabled = True            '更新ボタン利用可
                Me.btnDel.Enabled = True              '削除ボタン利用可

                Me.dgvKYSList.Enabled = True        'DataGridView利用可
            Else
                'dt をDataGridViewのデータソースに設定
                CommonMdl.ClearDataGridList(Me.dgvKYSList.DataSource)

                'メッセージを表示
                comMsg.DispMsg("I0001", Me._strDefaultFormText, "", "", "", "", "")

                '****************************
                '初期表示
                '****************************
                Me.btnCsv.Enabled = False           'CSV出力不可
                ' With no rows the grid is cleared through ClearDataGridList, I0001 is shown, and
                ' every row-dependent control is disabled.
                Me.btnUpd.Enabled = False           '更新ボタン利用不可
                Me.btnDel.Enabled = False           '削除ボタン利用不可

                Me.dgvKYSList.Enabled = False       'DataGridView利用不可
            End If

            '前にカーソルがあたっている行にカーソルを当てる
            If Not Int32.Parse(Me.lblRow.Text).Equals(-1) Then
                ' lblRow holds a contractor ID as text. Each row's first cell is compared with it,
                ' and the cursor moves to the first match. If nothing matches, the grid's default
                ' current cell is left in place. Int32.Parse throws if lblRow holds non-numeric
                ' text, which lands in the catch.
                For i As Integer = 0 To CInt(Me.dgvKYSList.Rows.Count - 1)
                    If Me.lblRow.Text = Me.dgvKYSList.Rows(i).Cells(0).Value Then
                        'カーソル位置
                        Me.dgvKYSList.CurrentCell = Me.dgvKYSList(0, i)
                        Exit For
                    End If
                Next
            Else
                ' With "-1" no row is highlighted, which is the state after a register, a Clear or
                ' a sort.
                Me.dgvKYSList.ClearSelection()
            End If

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            comMsg.DispMsg("E0028", Me._strDefaultFormText, "契約者マスタの取得", "", "", "", "")
            log.Error(ex.StackTrace)
            ' The cursor is reset here too, so a failed query does not leave the wait cursor
            ' showing.
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' クリアボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        ' Empties the filters and forgets the remembered row and the saved record. It then
        ' searches again with no filters, so every contractor meeting the join and DFG conditions
        ' is listed with nothing selected.
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)

        Try
            '画面クリア
            Me.ClearDisp()

            '検索ボタンをクリックしてDataGridViewを表示する
            Me.lblRow.Text = -1
            ' Resets the saved record so no earlier selection remains after Clear.
            Me.sKYSMst = Nothing
            Me.BtnSearch_Click(sender, e)

        Catch ex As Exception
            comMsg.DispMsg("E0028", Me._strDefaultFormText, "クリアボタン", "", "", "", "")
            log.Error(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' 画面クリア
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearDisp()
        ' Clears only text boxes placed directly on the form, the same set that Load wires for key
        ' handling.
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)

        Try
            For Each ctl As Control In Me.Controls
                If TypeOf (ctl) Is TextBox Then
                    CType(ctl, TextBox).Clear()
                End If
            Next

        Catch ex As Exception
            comMsg.DispMsg("E0028", Me._strDefaultFormText, "画面クリア", "", "", "", "")
            log.Error(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' CSVボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnCsv_Click(sender As Object, e As EventArgs) Handles btnCsv.Click
        ' Exports the grid's current contents through Common.OutPutCsv, using the form title as
        ' the name argument.
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)

        Try
            Dim cmn As New Common
            cmn.OutPutCsv(Me.dgvKYSList, Me._strDefaultFormText, True, 0)
        Catch ex As Exception
            comMsg.DispMsg("E0028", Me._strDefaultFormText, "CSV出力", "", "", "", "")
            log.Error(ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' フォーム破棄
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FrmKYSList_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Re-enables the calling form whenever this form is disposed, so the caller regains input
        ' however this form was closed.
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)
        Try
            Me.Close()
            Me._frm.Enabled = True
        Catch ex As Exception
            comMsg.DispMsg("E0028", Me._strDefaultFormText, "終了時", "", "", "", "")
            log.Error(ex.StackTrace)
        End Try

    End Sub

    ''' <summary>
    ''' 終了ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        ' In picker mode with exactly one selected row, End counts as choosing that row through
        ' the double-click path, which also re-enables the caller. Otherwise it only re-enables
        ' the caller. In list mode it simply closes.
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)

        Try
            Select Case Me.intMode
                Case 0
                    If Me.dgvKYSList.SelectedRows.Count = 1 Then
                        DgvKYSList_DoubleClick(sender, e)
                    Else
                        Me._frm.Enabled = True
                    End If

            End Select
            'フォームを閉じる
            Me.Close()
        Catch ex As Exception
            comMsg.DispMsg("E0028", Me._strDefaultFormText, "終了ボタン", "", "", "", "")
            log.Error(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' 登録ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnIns_Click(sender As Object, e As EventArgs) Handles btnIns.Click
        ' lblRow is set to "-1" so the search that runs when this form is re-enabled highlights
        ' nothing. Mode 1 with ID -1 opens a blank registration screen, and this form stays
        ' disabled until something enables it again.
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)

        Try
            Me.lblRow.Text = "-1"
            Me._frmKYSEnt = New frmKYSEnt(Me, 1, -1, "", -1, -1, False)
            Me._frmKYSEnt.Owner = Me
            Me._frmKYSEnt.Show()
            Me._frmKYSEnt.Activate()

            Me.Enabled = False
        Catch ex As Exception
            comMsg.DispMsg("E0028", Me._strDefaultFormText, "登録ボタン", "", "", "", "")
            log.Error(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' 修正ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnUpd_Click(sender As Object, e As EventArgs) Handles btnUpd.Click
        ' ChkSelectedDgvList fills sKYSMst from the current row before the editor is opened with
        ' mode 2 and that ID. lblRow remembers the ID so the later refresh puts the cursor back on
        ' the edited row.
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)

        Try
            If Not Me.ChkSelectedDgvList Then
                Exit Sub
            End If

            Me.lblRow.Text = Me.dgvKYSList.CurrentRow.Cells(0).Value

            Me._frmKYSEnt = New frmKYSEnt(Me, 2, Me.sKYSMst.KYSID, "", -1, -1, False)
            Me._frmKYSEnt.Owner = Me
            Me._frmKYSEnt.Show()
            Me._frmKYSEnt.Activate()

            Me.Enabled = False
        Catch ex As Exception
            comMsg.DispMsg("E0028", Me._strDefaultFormText, "更新ボタン", "", "", "", "")
            log.Error(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' 削除ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnDel_Click(sender As Object, e As EventArgs) Handles btnDel.Click
        ' Same flow as update but with mode 3. lblRow is not touched, so the refresh reselects
        ' whatever row the last click recorded.
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)

        Try
            If Not Me.ChkSelectedDgvList Then
                Exit Sub
            End If

            Me._frmKYSEnt = New frmKYSEnt(Me, 3, Me.sKYSMst.KYSID, "", -1, -1, False)
            Me._frmKYSEnt.Owner = Me
            Me._frmKYSEnt.Show()
            Me._frmKYSEnt.Activate()

            Me.Enabled = False
        Catch ex As Exception
            comMsg.DispMsg("E0028", Me._strDefaultFormText, "削除ボタン", "", "", "", "")
            log.Error(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' DataGridView選択状態チェック
    ''' </summary>
    ''' <returns>True = 選択,  False = 未選択</returns>
    ''' <remarks>DataGridViewにてレコードが選択されているかをチェックする</remarks>
    Private Function ChkSelectedDgvList() As Boolean
        ' Succeeds only with exactly one selected row, and copies it into sKYSMst as a side
        ' effect. Zero or several selected rows show E0019. On an exception the function ends
        ' without a Return, so it yields False.
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)

        Try
            If Me.dgvKYSList.SelectedRows.Count = 1 Then
                Call SaveStructKYSMst()
            Else
                comMsg.DispMsg("E0019", Me._strDefaultFormText, "", "", "", "", "")
                Return False
            End If

            Return True
        Catch ex As Exception
            comMsg.DispMsg("E0028", Me._strDefaultFormText, "選択チェック", "", "", "", "")
            log.Error(ex.StackTrace)
        End Try
    End Function

    ''' <summary>
    ''' Key Down(Enterキーのハンドル)
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>Enterキーは押下が効くようにする</remarks>
    Private Sub FrmKYSList_KeyDown(sender As Object, e As KeyEventArgs)
        ' Because KeyPreview is on, the form sees Enter before its controls do and turns it into a
        ' focus move: forward, or backward with Shift. The active control's text is checked so
        ' that a grid still receives Enter.
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)

        Try
            Dim ctlStr As String = ""
            Dim ctl As Control = Me.ActiveControl
            If ctl IsNot Nothing Then ctlStr = ctl.ToString

            If Not (ctlStr.Contains("DataGridView") Or ctlStr.Contains("dgv")) Then
                If e.KeyCode = Keys.Enter Then
                    'EnterキーをTabキーに変換する
                    Me.ProcessTabKey(Not e.Shift)
                    e.Handled = True
                End If
            End If
        Catch ex As Exception
            comMsg.DispMsg("E0028", Me._strDefaultFormText, "フォームキーダウン", "", "", "", "")
            log.Error(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' 構造体に選択行の内容を保存
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveStructKYSMst()
        ' Copies the current row, not necessarily the selected one, into sKYSMst. Cells are read
        ' by the designer column names. ID and classification go through CInt and the others
        ' through CStr or ToString.
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)

        Try
            ' Kana and contact use ToString, which turns a DBNull cell into an empty string, while
            ' CStr on DBNull would throw and show the E0028 message.
            Dim row As DataGridViewRow = Me.dgvKYSList.Rows(Me.dgvKYSList.CurrentRow.Index)

            '構造体の内容を更新
            Me.sKYSMst.SetKYSMst(CInt(row.Cells(Me.colKYS_ID.Name).Value), CStr(row.Cells(Me.colKYS_MEI.Name).Value), row.Cells(Me.colKYS_MEI_KANA.Name).Value.ToString, CInt(row.Cells(Me.colKYS_KBN.Name).Value), CStr(row.Cells(Me.colUPDATETIME.Name).Value), CStr(row.Cells(Me.colKBN_MEI.Name).Value), row.Cells(Me.colRENRAKU.Name).Value.ToString)

        Catch ex As Exception
            comMsg.DispMsg("E0028", Me._strDefaultFormText, "セルクリック", "", "", "", "")
            log.Error(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' フォームの有効状態が変更された時に発生する
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FrmKYSList_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        ' When the form is re-enabled, for example after a child editor has been closed and
        ' something has set Enabled back to True, the search reruns so the changes show. A change
        ' to disabled does nothing.
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)

        Try
            If Me.Enabled Then
                '検索ボタンをクリックしてDataGridViewを表示する
                Call Me.BtnSearch_Click(sender, e)
            End If

        Catch ex As Exception
            comMsg.DispMsg("E0028", Me._strDefaultFormText, "フォーム変更", "", "", "", "")
            log.Error(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' フォームの表示状態変更時 子画面の表示切替
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Form_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        ' Keeps the open editor's visibility tied to this form's. When this form is shown, the
        ' editor is shown only if this form's Owner is visible, and hidden otherwise. When this
        ' form is hidden, the editor's visibility is toggled. Nothing happens once the editor is
        ' disposed.
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)

        Try
            If Not Object.ReferenceEquals(Me._frmKYSEnt, Nothing) Then
                If Me.Visible = True Then
                    If Not Me._frmKYSEnt.IsDisposed Then
                        If Me.Owner.Visible = True Then
                            Me._frmKYSEnt.Visible = True
                        Else
                            Me._frmKYSEnt.Hide()
                        End If
                    End If
                Else
                    If Not Me._frmKYSEnt.IsDisposed Then
                        If Me._frmKYSEnt.Visible = False Then
                            Me._frmKYSEnt.Visible = True
                        Else
                            Me._frmKYSEnt.Hide()
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            comMsg.DispMsg("E0028", Me._strDefaultFormText, "フォーム変更", "", "", "", "")
            log.Error(ex.StackTrace)
        End Try
    End Sub


    ''' <summary>
    ''' In picker mode, checks the selection, fills sKYSMst and hands it to the caller method chosen
    ''' by _frm.Name. It then re-enables the caller and queues Close. In list mode a double-click
    ''' acts like the update button.
    ''' </summary>
    Private Sub DgvKYSList_DoubleClick(sender As Object, e As EventArgs) Handles dgvKYSList.DoubleClick
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)
        Try
            Select Case Me.intMode
                Case 0
                    If Not Me.ChkSelectedDgvList Then
                        Exit Sub
                    End If
                    Dim row As DataGridViewRow
                    row = Me.dgvKYSList.Rows(Me.dgvKYSList.CurrentRow.Index)

                    ' For this caller _intKbn chooses the target: 1 fills the ID field and runs
                    ' its validation, 2 fills row _intRow of the caller's grid, and any other
                    ' value goes to setKys with all three selectors.
                    If Me._frm.Name = "frmKeiyakuEnt" Then
                        Me._frmKeiyakuEnt.sKYSMst = Me.sKYSMst
                        If Me._intKbn = 1 Then
                            Me._frmKeiyakuEnt.txtKYS_ID_Edit(Me.sKYSMst)
                            Me._frmKeiyakuEnt.txtKys_id_Validated(sender, e)
                        ElseIf Me._intKbn = 2 Then
                            Me._frmKeiyakuEnt.setKys_dgvKys(Me._intRow, Me._blnAdd)
                        Else
                            Me._frmKeiyakuEnt.setKys(Me._intKbn, Me._intRow, Me._blnAdd)
                        End If

                    ElseIf Me._frm.Name = "frmKeiyakuNyukin" Then

                        ' A value of 1 fills the contractor ID field, and any other value fills
                        ' the billing-destination field.
                        If Me._intKbn = 1 Then
                            Me._frmKeiyakuNyukin.txtKYS_ID_Edit(Me.sKYSMst)
                        Else
                            Me._frmKeiyakuNyukin.txtSeikyusaki_Edit(Me.sKYSMst)
                        End If

                    ElseIf Me._frm.Name = "frmNyukinJokyo" Then

                        Me._frmNyukinJokyo.txtKYS_ID_Edit(Me.sKYSMst)

                    ElseIf Me._frm.Name = "frmMinyuikinList" Then

                        Me._frmMinyuikinList.txtKYS_ID_Edit(Me.sKYSMst)

                    ElseIf Me._frm.Name = "frmAzukariList" Then

                        Me._frmAzukariList.txtKYS_ID_Edit(Me.sKYSMst)

                    ElseIf Me._frm.Name = "frmToiawaseList" Then

                        Me._frmToiawaseList.txtKYS_ID_Edit(Me.sKYSMst)

                    ElseIf Me._frm.Name = "frmToiawaseEnt" Then

                        Me._frmToiawaseEnt.txtKYS_ID_Edit(Me.sKYSMst)


                    ElseIf Me._frm.Name = "frmKeiyaku_kensaku" Then

                        Me._frmKeiyaku_kensaku.txtKYS_ID_Edit(Me.sKYSMst)


                    ElseIf Me._frm.Name = "frmKeiyakuList" Then

                        Me._frmKeiyakuList.txtKYS_ID_Edit(Me.sKYSMst)

                    ElseIf Me._frm.Name = "frmSeikyuList" Then

                        Me._frmSeikyuList.txtSeikyusaki_Edit(Me.sKYSMst)

                    ElseIf Me._frm.Name = "frmKaiyakuEnt" Then
                        Me._frmKaiyakuEnt.sKYSMst = Me.sKYSMst
                        Me._frmKaiyakuEnt.setKys(Me._intKbn, Me._intRow, Me._blnAdd)


                    ElseIf Me._frm.Name = "frmKeiyakushaSeikyuList" Then

                        Me._frmKYSSeikyuList.txtSEIKYUSAKI_ID_Edit(Me.sKYSMst)

                    ElseIf Me._frm.Name = "frmKeiyakushaSeikyuEnt" Then

                        Me._frmKYSSeikyuEnt.txtKYS_ID_Edit(Me.sKYSMst)

                    ElseIf Me._frm.Name = "frmSeikyushoMake" Then

                        Me._frmSeikyushoMake.txtSeikyuid_Edit(Me.sKYSMst)


                    ElseIf Me._frm.Name = "frmJishashiharaiList" Then

                        Me._frmJishashiharaiList.txtPAYEE_ID_Edit(Me.sKYSMst)

                    ElseIf Me._frm.Name = "frmJishashiharaiEnt" Then

                        Me._frmJishashiharaiEnt.txtPAYEE_ID_Edit(Me.sKYSMst)

                    ElseIf Me._frm.Name = "frmAtena" Then

                        Me._frmAtena.txtKYS_ID_Edit(Me.sKYSMst)

                    ElseIf Me._frm.Name = "frmKeiyakuKoshin" Then

                        Me._frmKeiyakuKoshin.txtKYS_ID_Edit(Me.sKYSMst)

                    ElseIf Me._frm.Name = "frmKazyoList" Then

                        ' A value of 1 fills the range start and any other value fills the range
                        ' end.
                        If Me._intKbn = 1 Then
                            Me._frmKazyoList.txtKYS_ID_FROM_Edit(Me.sKYSMst)
                        Else
                            Me._frmKazyoList.txtKYS_ID_TO_Edit(Me.sKYSMst)
                        End If

                    ElseIf Me._frm.Name = "frmKazyoEnt" Then

                        Me._frmKazyoEnt.txtKYS_ID_Edit(Me.sKYSMst)

                    ElseIf Me._frm.Name = "frmHenkinEnt" Then

                        Me._frmHenkinEnt.txtREPAYSAKI_ID_Edit(Me.sKYSMst)

                    ElseIf Me._frm.Name = "frmNyukinMaching_Sub" Then

                        Me._frmNyukinMaching_Sub.txtSEIKYUSAKI_ID_Edit(Me.sKYSMst)

                    End If

                    ' The caller is enabled before this form closes, so it can take focus at once.
                    Me._frm.Enabled = True
                    ' Closed once the grid's double-click has finished: Mono's grid goes on to read the mouse
                    ' position from its window after this handler, and a window closed here is already gone.
                    BeginInvoke(New MethodInvoker(AddressOf Close))

                ' List mode opens the editor for update, the same as BtnUpd_Click.
                Case Else
                    If Not Me.ChkSelectedDgvList Then
                        Exit Sub
                    End If

                    Me.lblRow.Text = Me.dgvKYSList.CurrentRow.Cells(0).Value

                    Me._frmKYSEnt = New frmKYSEnt(Me, 2, Me.sKYSMst.KYSID, "", -1, -1, False)
                    Me._frmKYSEnt.Owner = Me
                    Me._frmKYSEnt.Show()
                    Me._frmKYSEnt.Activate()

                    Me.Enabled = False

            End Select

        Catch ex As Exception
            comMsg.DispMsg("E0028", Me._strDefaultFormText, "ダブルクリック", "", "", "", "")
            log.Error(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' A new Common instance handles each key press. The filter applies to text boxes whose IME is
    ''' not disabled.
    ''' </summary>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim cmn As New Common
        cmn.TextBox_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' Filter used for text boxes whose IME is disabled, as wired in Load.
    ''' </summary>
    Private Sub NumericText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim cmn As New Common
        cmn.NumericText_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' セルクリック
    ''' </summary>
    ''' <param name="sender">イベント発生オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    ''' <remarks>マウスで行を選択した時に、契約者IDをバックアップする</remarks>
    Private Sub dgvKYSList_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvKYSList.CellClick
        ' Remembers the clicked row's ID only when exactly one row is selected, for later restores
        ' by BtnSearch_Click and dgvKYSList_Sorted.
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)
        Try
            If dgvKYSList.SelectedRows.Count = 1 Then
                Me.lblRow.Text = Me.dgvKYSList.CurrentRow.Cells(0).Value
            End If
        Catch ex As Exception
            comMsg.DispMsg("E0028", Me._strDefaultFormText, "セルクリック", "", "", "", "")
            log.Error(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' ソート完了 カーソルをもとに戻す
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgvKYSList_Sorted(sender As Object, e As EventArgs) Handles dgvKYSList.Sorted
        ' Sorting rebuilds the row order, so the cursor is moved back to the row whose ID matches
        ' lblRow. lblRow is then reset to "-1", so the next search highlights nothing unless a row
        ' has been clicked again.
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)

        Try
            For i As Integer = 0 To CInt(Me.dgvKYSList.Rows.Count - 1)
                If Me.lblRow.Text = Me.dgvKYSList.Rows(i).Cells(0).Value Then
                    'カーソル位置
                    Me.dgvKYSList.CurrentCell = Me.dgvKYSList(0, i)
                    Exit For
                End If
            Next
            Me.lblRow.Text = "-1"
        Catch ex As Exception
            comMsg.DispMsg("E0028", Me._strDefaultFormText, "セルソート", "", "", "", "")
            log.Error(ex.StackTrace)
        End Try
    End Sub

End Class
