''' <summary>
''' Shows, in a grid, the rooms and contracts behind one entry picked on the parent list form, with
''' summed rent and an overall contract period. The constructor keeps the parent, the target ID and
''' the target date. Load clears the controls, writes the ID and date into labels, and then runs
''' either the property query or the owner query, depending on the parent's target-kind combo box.
''' Both query methods read those labels and the parent's date-kind combo box, build SQL text, run
''' it through CommonMdl, and bind either the result or an emptied table to dgvOshirase. When this
''' form is disposed, the parent is enabled again.
''' </summary>
Public Class frmOshiraseList_Sub

#Region "Const&Field"
    ''' <summary>
    ''' Custom log name passed to CommonMdl.CreateCustomLog during Load.
    ''' </summary>
    Private ReadOnly _log4netLogName As String = "お知らせ詳細"
    ''' <summary>
    ''' Parent form. Its cmbTAISHO_KBN decides which query runs, and its cmbDATE_KBN decides month
    ''' or year comparison; both are read while the SQL is being built.
    ''' </summary>
    Private _frmOshiraseList As frmOshiraseList
    Private _strDefaultFormText As String
    Private _id As String
    Private _date As String
    ''' <summary>
    ''' Billing item codes from the Nyukin_Item_Tanka app setting. Load sets this before either
    ''' query runs, and it is pasted verbatim into an SQL IN list, so it must be a comma-separated
    ''' list of literals. A missing setting leaves the list empty, the query cannot run, and the
    ''' catch branch shows E0028.
    ''' </summary>
    Dim strNyukinItem As String
#End Region

#Region "New"

    ''' <summary>
    ''' new処理
    ''' </summary>
    ''' <param name="frmOya">親フォーム</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal frmOya As Form, ByVal TaishoID As String, ByVal TaishoDate As String)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' The parent must be a frmOshiraseList; any other form type fails this cast and the
        ' constructor throws.
        _frmOshiraseList = CType(frmOya, frmOshiraseList)
        _id = TaishoID
        _date = TaishoDate

        ' 画面の起動時の書式を保存
        _strDefaultFormText = Me.Text

    End Sub

#End Region

    Private Sub frmImpNyukin_Sub_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        '共通書式クラスのインスタンス生成
        Dim cfc As New CommonFormat

        '画面を左上に配置する
        Me.Top = 1
        Me.Left = 1

        'キーイベント設定
        Me.KeyPreview = True
        ' KeyPreview lets the form see keys before the focused control does, so this handler can
        ' turn Enter into focus movement.
        AddHandler Me.KeyDown, AddressOf frmOshiraseList_Sub_KeyDown

        '画面の起動時の書式を保存
        _strDefaultFormText = Me.Text

        'CommonMdlのフォーム情報を初期化
        CommonMdl.CreateCustomLog(_log4netLogName)

        'フィールドクリア
        Dim cmn As New Common
        ' Clearing happens before the labels are filled below. Controls are matched by name, so a
        ' label must contain "lbl" and a grid must contain "dgv" to be reset.
        For Each ctl As Control In cmn.GetAllControls(Me)
            If ctl.Name.Contains("lbl") Then
                ctl.Text = Nothing
            ElseIf ctl.Name.Contains("dgv") Then
                Dim dgv As DataGridView = CType(ctl, DataGridView)
                Dim dt As DataTable = CType(dgv.DataSource, DataTable)
                CommonMdl.ClearDataGridList(dt)
                dgv.DataSource = dt
            End If
        Next

        ' The query methods read these labels rather than the fields, so the labels must be set
        ' before either query is called.
        lblTAISHO_ID.Text = _id
        lblTAISHO_DATE.Text = _date
        strNyukinItem = System.Configuration.ConfigurationManager.AppSettings.Get("Nyukin_Item_Tanka")

        ' Any other combo text runs no query and leaves the grid in its cleared state.
        If _frmOshiraseList.cmbTAISHO_KBN.Text = "物件別" Then
            Me.Label1.Text = "物件番号"
            getOshirase_Bukken()
        ElseIf _frmOshiraseList.cmbTAISHO_KBN.Text = "家主別" Then
            Me.Label1.Text = "家主ID"
            getOshirase_Owner()
        End If
    End Sub


    ''' <summary>
    ''' Enter acts like Tab, and Shift+Enter like Shift+Tab, everywhere except on a grid. A grid is
    ''' detected by finding "DataGridView" or "dgv" in the active control's ToString text.
    ''' </summary>
    Private Sub frmOshiraseList_Sub_KeyDown(sender As Object, e As KeyEventArgs)
        Dim activeControlName As String = ""
        Dim activeControl = Me.ActiveControl
        If activeControl IsNot Nothing Then
            activeControlName = activeControl.ToString
        End If
        If Not (activeControlName.Contains("DataGridView") Or activeControlName.Contains("dgv")) Then
            '(カーソルがDGV上の場合は、特に何もせずデフォルトの動作をさせる)
            If e.KeyCode = Keys.Enter Then
                ProcessTabKey(Not e.Shift)
                ' Marking the key handled stops the focused control from also processing Enter.
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub getOshirase_Bukken()

        'ログ出力開始(関数が始まる時に1回)
        Dim _log = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cm As New CommonMsg

        Try
            Dim sQuery As New System.Text.StringBuilder
            Dim dt As New DataTable

            sQuery.Append("SELECT")
            sQuery.Append("  BUKKEN_MEI, ROOM_NO, KBN_MEI, SUM(YACHIN) AS YACHIN, KEIYAKU_KIKAN_FROM, KEIYAKU_KIKAN_TO ")
            sQuery.Append("FROM (")
            sQuery.Append("SELECT")
            sQuery.Append("  BUKKEN_MEI, ROOM_NO, KBN_MEI, ISNULL(SEIKYU_GAKU,0) + ISNULL(TAX_GAKU,0) AS YACHIN, f.KEIYAKU_KIKAN_FROM, g.KEIYAKU_KIKAN_TO ")
            sQuery.Append("FROM")
            sQuery.Append("  T_BUKKEN a ")
            sQuery.Append("LEFT JOIN")
            sQuery.Append("  T_ROOM b ON a.BUKKEN_ID = b.BUKKEN_ID ")
            sQuery.Append("LEFT JOIN")
            ' Subquery c keeps contracts that have no cancellation on or before the target period
            ' and whose period covers that target. Through the LEFT JOIN, rooms without such a
            ' contract still appear, with empty contract columns.
            sQuery.Append("  (SELECT * FROM T_KEIYAKU WHERE KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL WHERE")
            If _frmOshiraseList.cmbDATE_KBN.Text = "月別" Then
                sQuery.Append("    FORMAT(CANCEL_DATE,'yyyy/MM') <= @TAISHO_DATE) AND FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM') <= @TAISHO_DATE AND FORMAT(KEIYAKU_KIKAN_TO,'yyyy/MM') >= @TAISHO_DATE")
            ElseIf _frmOshiraseList.cmbDATE_KBN.Text = "年別" Then
                sQuery.Append("    FORMAT(CANCEL_DATE,'yyyy') <= @TAISHO_DATE) AND FORMAT(KEIYAKU_KIKAN_FROM,'yyyy') <= @TAISHO_DATE AND FORMAT(KEIYAKU_KIKAN_TO,'yyyy') >= @TAISHO_DATE")
            End If
            sQuery.Append("   ) c ON a.BUKKEN_ID = c.BUKKEN_ID AND b.ROOM_ID = c.ROOM_ID ")
            sQuery.Append("LEFT JOIN")
            sQuery.Append("  M_KBN d ON c.KEIYAKU_STATUS = d.KBN_CD AND KBN_KIND = " & 18)
            sQuery.Append(" LEFT JOIN")
            ' Only billing rows with the same contract sequence, an item in the configured list
            ' and NYUKIN_CLASS 2 add to the rent. A NULL amount or tax counts as 0 through ISNULL.
            sQuery.Append("  T_KEIYAKU_SEIKYU e ON c.KEIYAKU_ID = e.KEIYAKU_ID AND c.KY_SEQ = e.KY_SEQ AND NYUKIN_ITEM IN (" & strNyukinItem & ") AND NYUKIN_CLASS = 2 ")
            sQuery.Append("LEFT JOIN")
            ' Subquery f keeps, per contract, the row that has no smaller KY_SEQ, which supplies
            ' the start of the whole period; g below keeps the row with no larger KY_SEQ, which
            ' supplies the end. For a contract with sequences 1 and 2, sequence 1's
            ' KEIYAKU_KIKAN_FROM and sequence 2's KEIYAKU_KIKAN_TO are shown side by side.
            sQuery.Append("  (SELECT KEIYAKU_ID, KEIYAKU_KIKAN_FROM FROM (SELECT * FROM T_KEIYAKU WHERE KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL WHERE")
            If _frmOshiraseList.cmbDATE_KBN.Text = "月別" Then
                sQuery.Append("    FORMAT(CANCEL_DATE,'yyyy/MM') <= @TAISHO_DATE)")
            ElseIf _frmOshiraseList.cmbDATE_KBN.Text = "年別" Then
                sQuery.Append("    FORMAT(CANCEL_DATE,'yyyy') <= @TAISHO_DATE)")
            End If
            sQuery.Append("    AND NOT EXISTS (SELECT 1 FROM T_KEIYAKU AS SUB WHERE T_KEIYAKU.KEIYAKU_ID = SUB.KEIYAKU_ID AND T_KEIYAKU.KY_SEQ > SUB.KY_SEQ)")
            ' In VB, comparing a String with Nothing treats Nothing as an empty string, so this is
            ' true only when the label has text. The same test later decides whether @TAISHO_ID is
            ' added, which keeps the SQL and its parameters in step.
            If lblTAISHO_ID.Text <> Nothing Then
                sQuery.Append("    AND BUKKEN_ID = @TAISHO_ID")
            End If
            sQuery.Append("  ) a ) f ON c.KEIYAKU_ID = f.KEIYAKU_ID ")
            sQuery.Append("LEFT JOIN")
            sQuery.Append("  (SELECT KEIYAKU_ID, KEIYAKU_KIKAN_TO FROM (SELECT * FROM T_KEIYAKU WHERE KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL WHERE")
            If _frmOshiraseList.cmbDATE_KBN.Text = "月別" Then
                sQuery.Append("    FORMAT(CANCEL_DATE,'yyyy/MM') <= @TAISHO_DATE)")
            ElseIf _frmOshiraseList.cmbDATE_KBN.Text = "年別" Then
                sQuery.Append("    FORMAT(CANCEL_DATE,'yyyy') <= @TAISHO_DATE)")
            End If
            sQuery.Append("    AND NOT EXISTS (SELECT 1 FROM T_KEIYAKU AS SUB WHERE T_KEIYAKU.KEIYAKU_ID = SUB.KEIYAKU_ID AND T_KEIYAKU.KY_SEQ < SUB.KY_SEQ)")
            If lblTAISHO_ID.Text <> Nothing Then
                sQuery.Append("    AND BUKKEN_ID = @TAISHO_ID")
            End If
            sQuery.Append("  ) a ) g ON c.KEIYAKU_ID = g.KEIYAKU_ID ")
            ' WHERE or AND is chosen here so the shared conditions below attach correctly whether
            ' or not the ID filter is present.
            If lblTAISHO_ID.Text <> Nothing Then
                sQuery.Append("WHERE a.BUKKEN_ID = @TAISHO_ID ")
                sQuery.Append("  AND")
            Else
                sQuery.Append("  WHERE")
            End If
            ' A room must still be owned in the target month and belong to a room class whose kind
            ' is below 3 and whose DFG is 0.
            sQuery.Append("  (b.OWN_END_DATE IS NULL OR FORMAT(b.OWN_END_DATE,'yyyy/MM') >= @TAISHO_DATE) ")
            sQuery.Append("  AND b.ROOM_CLASS_ID IN ( ")
            sQuery.Append("      SELECT ROOM_CLASS_ID FROM M_ROOM_CLASS ")
            sQuery.Append("       WHERE ROOM_CLASS_KIND < " & 3)
            sQuery.Append("         AND DFG = " & 0 & ")")
            sQuery.Append("GROUP BY")
            ' The inner grouping includes SEIKYU_GAKU and TAX_GAKU, so billing rows with identical
            ' amounts fold into one before the outer SUM. For example, two rows of 50000 plus 5000
            ' tax become one row of 55000, and YACHIN is 55000.
            sQuery.Append("  BUKKEN_MEI, ROOM_NO, KBN_MEI, SEIKYU_GAKU, TAX_GAKU, f.KEIYAKU_KIKAN_FROM, g.KEIYAKU_KIKAN_TO) SUB ")
            sQuery.Append("GROUP BY")
            sQuery.Append("  BUKKEN_MEI, ROOM_NO, KBN_MEI, KEIYAKU_KIKAN_FROM, KEIYAKU_KIKAN_TO")

            dt = CommonMdl.CreateParamDataTable()
            If lblTAISHO_ID.Text <> Nothing Then
                CommonMdl.AddParamDataTable(dt, "@TAISHO_ID", SqlDbType.Int, lblTAISHO_ID.Text)
            End If
            CommonMdl.AddParamDataTable(dt, "@TAISHO_DATE", SqlDbType.VarChar, lblTAISHO_DATE.Text)

            Cursor.Current = Cursors.WaitCursor

            ' GetDataTable runs the SQL with the parameter table. The query text logged just after
            ' this is read from CommonMdl.mdlCommandTextWithParameters once this call has run.
            Dim ds As DataTable = CommonMdl.GetDataTable(sQuery.ToString(), dt)

            ' ログ出力(実行されたクエリと、パラメータの情報をまとめたもの)
            _log.Info(CommonMdl.mdlCommandTextWithParameters)

            '結果を表示する
            If ds.Rows.Count > 0 Then
                dgvOshirase.DataSource = ds
                dgvOshirase.Enabled = True
            Else
                ' With no rows, the grid keeps its existing table, emptied through
                ' ClearDataGridList, so its columns remain. The I0001 message is then shown and
                ' the grid is disabled.
                Dim dt1 As DataTable = CType(dgvOshirase.DataSource, DataTable)
                CommonMdl.ClearDataGridList(dt1)
                dgvOshirase.DataSource = dt1

                'データがない場合、件数が０件なら警告を出す
                Call cm.DispMsg("I0001", _strDefaultFormText, "", "", "", "", "")
                dgvOshirase.Enabled = False
            End If

            '選択なし
            dgvOshirase.ClearSelection()

            Cursor.Current = Cursors.Default

        Catch ex As Exception
            ' Any failure while building, running or binding the query lands here. The E0028
            ' message names the operation, and only the stack trace is logged.
            Call cm.DispMsg("E0028", _strDefaultFormText, "物件別お知らせ情報の取得", "", "", "", "")

            ' エラーログ(error)に、エラーの内容を記録する
            _log.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    Private Sub getOshirase_Owner()

        'ログ出力開始(関数が始まる時に1回)
        Dim _log = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cm As New CommonMsg

        Try
            Dim sQuery As New System.Text.StringBuilder
            Dim dt As New DataTable

            sQuery.Append("SELECT")
            sQuery.Append("  BUKKEN_MEI, ROOM_NO, KBN_MEI, SUM(ISNULL(SEIKYU_GAKU,0) + ISNULL(TAX_GAKU,0)) AS YACHIN, f.KEIYAKU_KIKAN_FROM, g.KEIYAKU_KIKAN_TO ")
            sQuery.Append("FROM")
            sQuery.Append("  T_BUKKEN a ")
            sQuery.Append("LEFT JOIN")
            sQuery.Append("  T_ROOM b ON a.BUKKEN_ID = b.BUKKEN_ID ")
            sQuery.Append("LEFT JOIN")
            sQuery.Append("  (SELECT * FROM T_KEIYAKU WHERE KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL WHERE")
            If _frmOshiraseList.cmbDATE_KBN.Text = "月別" Then
                sQuery.Append("    FORMAT(CANCEL_DATE,'yyyy/MM') <= @TAISHO_DATE) AND FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM') <= @TAISHO_DATE AND FORMAT(KEIYAKU_KIKAN_TO,'yyyy/MM') >= @TAISHO_DATE")
            ElseIf _frmOshiraseList.cmbDATE_KBN.Text = "年別" Then
                sQuery.Append("    FORMAT(CANCEL_DATE,'yyyy') <= @TAISHO_DATE) AND FORMAT(KEIYAKU_KIKAN_FROM,'yyyy') <= @TAISHO_DATE AND FORMAT(KEIYAKU_KIKAN_TO,'yyyy') >= @TAISHO_DATE")
            End If
            sQuery.Append("   ) c ON a.BUKKEN_ID = c.BUKKEN_ID AND b.ROOM_ID = c.ROOM_ID ")
            sQuery.Append("LEFT JOIN")
            sQuery.Append("  M_KBN d ON c.KEIYAKU_STATUS = d.KBN_CD AND KBN_KIND = " & 18)
            sQuery.Append(" LEFT JOIN")
            sQuery.Append("  T_KEIYAKU_SEIKYU e ON c.KEIYAKU_ID = e.KEIYAKU_ID AND c.KY_SEQ = e.KY_SEQ  AND NYUKIN_ITEM IN  (" & strNyukinItem & ")  AND NYUKIN_CLASS = 2 ")
            sQuery.Append("LEFT JOIN")
            sQuery.Append("  (SELECT KEIYAKU_ID, KEIYAKU_KIKAN_FROM FROM (SELECT * FROM T_KEIYAKU WHERE KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL WHERE")
            If _frmOshiraseList.cmbDATE_KBN.Text = "月別" Then
                sQuery.Append("    FORMAT(CANCEL_DATE,'yyyy/MM') <= @TAISHO_DATE)")
            ElseIf _frmOshiraseList.cmbDATE_KBN.Text = "年別" Then
                sQuery.Append("    FORMAT(CANCEL_DATE,'yyyy') <= @TAISHO_DATE)")
            End If
            sQuery.Append("    AND NOT EXISTS (SELECT 1 FROM T_KEIYAKU AS SUB WHERE T_KEIYAKU.KEIYAKU_ID = SUB.KEIYAKU_ID AND T_KEIYAKU.KY_SEQ > SUB.KY_SEQ)) a")
            sQuery.Append("  ) f ON c.KEIYAKU_ID = f.KEIYAKU_ID ")
            sQuery.Append("LEFT JOIN")
            sQuery.Append("  (SELECT KEIYAKU_ID, KEIYAKU_KIKAN_TO FROM (SELECT * FROM T_KEIYAKU WHERE KEIYAKU_ID NOT IN (SELECT KEIYAKU_ID FROM T_KEIYAKU_CANCEL WHERE")
            If _frmOshiraseList.cmbDATE_KBN.Text = "月別" Then
                sQuery.Append("    FORMAT(CANCEL_DATE,'yyyy/MM') <= @TAISHO_DATE)")
            ElseIf _frmOshiraseList.cmbDATE_KBN.Text = "年別" Then
                sQuery.Append("    FORMAT(CANCEL_DATE,'yyyy') <= @TAISHO_DATE)")
            End If
            sQuery.Append("    AND NOT EXISTS (SELECT 1 FROM T_KEIYAKU AS SUB WHERE T_KEIYAKU.KEIYAKU_ID = SUB.KEIYAKU_ID AND T_KEIYAKU.KY_SEQ < SUB.KY_SEQ)) a")
            sQuery.Append("  ) g ON c.KEIYAKU_ID = g.KEIYAKU_ID ")
            If lblTAISHO_ID.Text <> Nothing Then
                ' The owner is matched on the room's OWNER_ID, so the result can include rooms
                ' from several properties.
                sQuery.Append("WHERE b.OWNER_ID = @TAISHO_ID ")
                sQuery.Append("  AND")
            Else
                sQuery.Append("  WHERE")
            End If
            sQuery.Append("  (b.OWN_END_DATE IS NULL OR FORMAT(b.OWN_END_DATE,'yyyy/MM') >= @TAISHO_DATE) ")
            sQuery.Append("  AND b.ROOM_CLASS_ID IN ( ")
            sQuery.Append("      SELECT ROOM_CLASS_ID FROM M_ROOM_CLASS ")
            sQuery.Append("       WHERE ROOM_CLASS_KIND < " & 3)
            sQuery.Append("         AND DFG = " & 0 & ")")
            sQuery.Append("GROUP BY")
            sQuery.Append("  BUKKEN_MEI, ROOM_NO, KBN_MEI, f.KEIYAKU_KIKAN_FROM, g.KEIYAKU_KIKAN_TO")

            dt = CommonMdl.CreateParamDataTable()
            CommonMdl.AddParamDataTable(dt, "@TAISHO_ID", SqlDbType.Int, lblTAISHO_ID.Text)
            CommonMdl.AddParamDataTable(dt, "@TAISHO_DATE", SqlDbType.VarChar, lblTAISHO_DATE.Text)

            Cursor.Current = Cursors.WaitCursor

            Dim ds As DataTable = CommonMdl.GetDataTable(sQuery.ToString(), dt)

            ' ログ出力(実行されたクエリと、パラメータの情報をまとめたもの)
            _log.Info(CommonMdl.mdlCommandTextWithParameters)

            '結果を表示する
            If ds.Rows.Count > 0 Then
                dgvOshirase.DataSource = ds
                dgvOshirase.Enabled = True
            Else
                Dim dt1 As DataTable = CType(dgvOshirase.DataSource, DataTable)
                CommonMdl.ClearDataGridList(dt1)
                dgvOshirase.DataSource = dt1

                'データがない場合、件数が０件なら警告を出す
                Call cm.DispMsg("I0001", _strDefaultFormText, "", "", "", "", "")
                dgvOshirase.Enabled = False
            End If

            '選択なし
            dgvOshirase.ClearSelection()

            Cursor.Current = Cursors.Default

        Catch ex As Exception
            Call cm.DispMsg("E0028", _strDefaultFormText, "家主別お知らせ情報の取得", "", "", "", "")

            ' エラーログ(error)に、エラーの内容を記録する
            _log.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
        End Try

    End Sub


    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        Me.Close()
    End Sub

    Private Sub FrmKeiyakuList_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        ' The parent is re-enabled on Disposed rather than on closing, so it stays unusable until
        ' this form has actually been disposed.
        _frmOshiraseList.Enabled = True
        Me.Close()
    End Sub

End Class
