' Event handlers and loaders for a detail form that shows one contract's billing and payment rows
' and opens an entry form to update or delete a selected payment. On load the form clears its
' controls by name, applies the user's button permissions, and then loads header and grid data by
' one of two paths. A blank _mode uses setData, which can reselect the row whose billing sequence
' was stored in lblRow. A non-blank _mode hides the bulk and entry widgets and uses
' setData_Nyukin. If loading fails, the bulk, insert, update and delete buttons are turned off,
' while btnEnd stays usable.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Text
Imports log4net

Partial Public Class frmKeiyakuNyukinDetail
    Inherits System.Windows.Forms.Form

    Private Sub btnUpd_Click(sender As Object, e As EventArgs) Handles btnUpd.Click
        '選択出来る行数チェック
        If dgvSeikyu.SelectedRows.Count <> 1 Then
            Call comMsg.DispMsg("E0019", _strDefaultFormText)
            Exit Sub
        End If
        '相殺の請求の場合（エラー）
        If dgvSeikyu.SelectedRows(0).Cells("colKBN").Value = Enums.NyukinKBN.Sousai Then
            Call comMsg.DispMsg("E0034", _strDefaultFormText, "相殺", btnUpd.Text)
            Exit Sub
        End If
        '入金ID、SEQが存在しなかった場合（エラー）
        If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyu.SelectedRows(0).Cells("colNyukinid").Value)) = True And
            String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyu.SelectedRows(0).Cells("colNyukinSeq").Value)) = True Then
            Call comMsg.DispMsg("E0122", _strDefaultFormText)
            Exit Sub
        End If

        ' Stores the selected billing sequence so that setData can put the focus back on this row
        ' after the grid is reloaded.
        lblRow.Text = dgvSeikyu.SelectedRows(0).Cells("colSeikyuSeq_hid").Value
        ' Both branches are identical apart from the last argument: a blank or whitespace _mode is
        ' passed as "" rather than as its raw value.
        If Not String.IsNullOrWhiteSpace(_mode) Then
            _frmKeiyakuNyukinEnt = New frmKeiyakuNyukinEnt(Me,
                                                   Enums.editMode.Upd,
                                                   dgvSeikyu.SelectedRows(0).Cells("colSeikyu_hid").Value,
                                                   dgvSeikyu.SelectedRows(0).Cells("colSeikyuSeq_hid").Value,
                                                   dgvSeikyu.SelectedRows(0).Cells("colNyukinid").Value,
                                                   dgvSeikyu.SelectedRows(0).Cells("colNyukinSeq").Value,
                                                   Nothing,
                                                   _mode) With {.Owner = Me}
        Else
            _frmKeiyakuNyukinEnt = New frmKeiyakuNyukinEnt(Me,
                                                   Enums.editMode.Upd,
                                                   dgvSeikyu.SelectedRows(0).Cells("colSeikyu_hid").Value,
                                                   dgvSeikyu.SelectedRows(0).Cells("colSeikyuSeq_hid").Value,
                                                   dgvSeikyu.SelectedRows(0).Cells("colNyukinid").Value,
                                                   dgvSeikyu.SelectedRows(0).Cells("colNyukinSeq").Value,
                                                   Nothing,
                                                   "") With {.Owner = Me}
        End If


        ' The entry form is shown modelessly with this form as Owner. This form is then disabled,
        ' so the grid selection cannot change while the entry form is using the row's values.
        _frmKeiyakuNyukinEnt.Show()
        Me.Enabled = False
    End Sub

    Private Sub btnDel_Click(sender As Object, e As EventArgs) Handles btnDel.Click
        '選択出来る行数チェック
        If dgvSeikyu.SelectedRows.Count <> 1 Then
            Call comMsg.DispMsg("E0019", _strDefaultFormText)
            Exit Sub
        End If
        '相殺の請求の場合（エラー）
        If dgvSeikyu.SelectedRows(0).Cells("colKBN").Value = Enums.NyukinKBN.Sousai Then
            Call comMsg.DispMsg("E0034", _strDefaultFormText, "相殺", btnDel.Text)
            Exit Sub
        End If
        '入金ID、SEQが存在しなかった場合（エラー）
        If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyu.SelectedRows(0).Cells("colNyukinid").Value)) = True And
            String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyu.SelectedRows(0).Cells("colNyukinSeq").Value)) = True Then
            Call comMsg.DispMsg("E0122", _strDefaultFormText)
            Exit Sub
        End If

        ' Same construction as the update path but with editMode.Del. lblRow is left as it was
        ' rather than set to the selected sequence.
        If Not String.IsNullOrWhiteSpace(_mode) Then
            _frmKeiyakuNyukinEnt = New frmKeiyakuNyukinEnt(Me,
                                                   Enums.editMode.Del,
                                                   dgvSeikyu.SelectedRows(0).Cells("colSeikyu_hid").Value,
                                                   dgvSeikyu.SelectedRows(0).Cells("colSeikyuSeq_hid").Value,
                                                   dgvSeikyu.SelectedRows(0).Cells("colNyukinid").Value,
                                                   dgvSeikyu.SelectedRows(0).Cells("colNyukinSeq").Value,
                                                   Nothing,
                                                   _mode) With {.Owner = Me}
        Else
            _frmKeiyakuNyukinEnt = New frmKeiyakuNyukinEnt(Me,
                                                   Enums.editMode.Del,
                                                   dgvSeikyu.SelectedRows(0).Cells("colSeikyu_hid").Value,
                                                   dgvSeikyu.SelectedRows(0).Cells("colSeikyuSeq_hid").Value,
                                                   dgvSeikyu.SelectedRows(0).Cells("colNyukinid").Value,
                                                   dgvSeikyu.SelectedRows(0).Cells("colNyukinSeq").Value,
                                                   Nothing,
                                                   "") With {.Owner = Me}
        End If

        _frmKeiyakuNyukinEnt.Show()
        Me.Enabled = False
    End Sub

    Public Sub frmKeiyakuNyukinDetail_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim fmt As New CommonFormat()

        ' Fixed screen position in pixels from the top-left corner.
        Me.Top = 95
        Me.Left = 1

        ' キー
        Me.KeyPreview = True
        AddHandler Me.KeyDown, AddressOf frmKeiyakuNyukinDetail_KeyDown

        ' Captures the designer caption before any change, for use as the title of every message
        ' box on this form.
        _strDefaultFormText = Me.Text
        Call CreateCustomLog(_log4netLogName)
        ' setCmb fills the combo first, and init then resets its SelectedIndex to -1. The result
        ' is a populated list with nothing selected.
        Call setCmb()
        Call init()

        ' Permissions are applied before data is loaded, so a failed load can only disable more
        ' buttons, never re-enable them.
        Call SosaKengen()
        If Not String.IsNullOrWhiteSpace(_mode) Then
            Call setEnable()
            If Not setData_Nyukin() Then
                btnIkkatsu.Enabled = False
                btnIns.Enabled = False
                btnUpd.Enabled = False
                btnDel.Enabled = False
            End If
        Else
            If Not setData() Then
                btnIkkatsu.Enabled = False
                btnIns.Enabled = False
                btnUpd.Enabled = False
                btnDel.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hides the bulk button, the payment amount and payment kind inputs, and the billing month and
    ''' day labels along with their captions. These controls are unused when _mode is set.
    ''' </summary>
    Private Sub setEnable()
        btnIkkatsu.Visible = False
        Label13.Visible = False
        txtNyukin.Visible = False
        Label14.Visible = False
        cmbNyukin_KBN.Visible = False
        Label2.Visible = False
        lblSeikyutsuki.Visible = False
        Label6.Visible = False
        lblSeikyuhi.Visible = False
    End Sub

    Public Function setData_Nyukin() As Boolean
        ' The detail query runs only if the header query succeeded. False from either query is
        ' returned and causes Load to disable the edit buttons.
        setData_Nyukin = getSeikyu_Nyukin()
        If setData_Nyukin = True Then
            setData_Nyukin = getSeikyum_Nyukin()
        End If
        dgvSeikyu.ClearSelection()  'フォーカスを外す
    End Function

    ''' <summary>
    ''' Header first, then detail rows; the same short-circuit applies as in setData_Nyukin.
    ''' </summary>
    Public Function setData() As Boolean
        setData = getSeikyu()
        If setData = True Then
            setData = getSeikyum()
        End If

        '遷移元で選択された請求Seqの行にフォーカスを当てる
        If Not String.IsNullOrWhiteSpace(lblRow.Text) Then
            Dim i As Integer
            ' Looks for the first grid row whose hidden billing sequence equals lblRow. The
            ' comparison is between a String and the cell's Object value. For example, if lblRow
            ' is "3" and row 2 holds 3, CurrentCell becomes column 0 of row 2, which selects that
            ' row. If no row matches, the current cell is left as the grid set it.
            For i = 0 To dgvSeikyu.Rows.Count - 1 Step 1
                If lblRow.Text = dgvSeikyu.Rows(i).Cells("colSeikyuSeq_hid").Value Then
                    dgvSeikyu.CurrentCell = dgvSeikyu(0, i)
                    Exit For
                End If
            Next
        End If
        ' A blank lblRow or the value "-1" means there is no row to return to, so any default
        ' selection is cleared.
        If String.IsNullOrWhiteSpace(lblRow.Text) OrElse lblRow.Text.Equals("-1") Then
            dgvSeikyu.ClearSelection()  'フォーカスを外す
        End If

    End Function

    ''' <summary>
    ''' エンターキーでタブ移動させる処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub frmKeiyakuNyukinDetail_KeyDown(sender As Object, e As KeyEventArgs)
        'アクティブコントロールを取得
        Dim ctlFocus As Control
        ' ActiveControl can be Nothing, so toStr stays "" in that case and the Enter handling
        ' below still applies.
        ctlFocus = ActiveControl
        Dim toStr As String = ""
        If IsNothing(ctlFocus) = False Then
            toStr = ctlFocus.ToString
        End If

        '明細行＆売上セット以外でエンターキーが押された時
        If (toStr.Contains("DataGridView") Or toStr.Contains("dgv")) = False Then
            If e.KeyCode = Keys.Enter Then
                ' Enter moves focus forward and Shift+Enter moves it backward. Setting Handled
                ' stops the key from also reaching the focused control.
                ProcessTabKey(Not e.Shift)
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub init()
        Dim com As New Common
        Dim ctrs() As Control = com.GetAllControls(Me)

        For Each ctr In ctrs
            ' Controls are classified only by substrings of their names, checked in this order. A
            ' name containing "lbl" or "txt" wins over "cmb" or "dgv". lblRow and txtKeiyaku_id
            ' are cleared here too, so lblRow is empty after load.
            If ctr.Name.Contains("lbl") Or ctr.Name.Contains("txt") Then
                ctr.Text = Nothing
            ElseIf ctr.Name.Contains("cmb") Then
                ' The cast assumes every control whose name contains "cmb" is a ComboBox.
                ' Controls.Clear removes its child controls, not its items.
                DirectCast(ctr, ComboBox).SelectedIndex = -1
                ctr.Controls.Clear()
            ElseIf ctr.Name.Contains("dgv") Then
                Dim dgv As DataGridView = DirectCast(ctr, DataGridView)
                ' The grid's DataSource must be a DataTable for this assignment. The same table is
                ' emptied by ClearDataGridList and then reassigned.
                Dim emptytable As DataTable = dgv.DataSource
                Call ClearDataGridList(emptytable)
                dgv.DataSource = emptytable
            End If
        Next

    End Sub

    Private Sub SosaKengen()
        Dim com As New Common

        ' Without the KEIYAKU_NYUKIN_02 permission for the logged-in user, every control whose
        ' name contains "btn" is disabled.
        If Not com.isSosakengen(sLoginInfo.LoginUserID, "KEIYAKU_NYUKIN_02") Then
            Dim ctrs() As Control = com.GetAllControls(Me)

            For Each ctr In ctrs
                If ctr.Name.Contains("btn") Then
                    ctr.Enabled = False
                End If
            Next
        End If

        '入金情報は戻るボタンは常に使用可
        btnEnd.Enabled = True

    End Sub


    Private Sub setCmb()
        ' Fills the payment-kind combo from the Nyukin_KBN code list.
        Common.SetComboBox.SetCmbKbn(cmbNyukin_KBN, True, Enums.KbnCd.Nyukin_KBN, 0)
    End Sub

    Private Function getSeikyu_Nyukin() As Boolean
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)
        Dim fmt As New CommonFormat
        Call CreateCustomLog(_log4netLogName)

        Try
            ' The inner query combines two sources for the same contract, month and billing
            ' destination. Billing rows sum SEIKYU_GAKU plus tax. Direct-payment rows contribute
            ' the negated sum of PAY_GAKU and tax, with zero paid. The outer GROUP BY merges them,
            ' so the total is billing minus payments. For example, 100,000 billed with 10,000 tax
            ' and 30,000 paid out with 3,000 tax gives 110,000 - 33,000 = 77,000.
            Dim str As New StringBuilder
            Dim dt As New DataTable
            Dim dt2 As New DataTable
            str.Append("SELECT")
            str.Append("  a.KEIYAKU_ID, ")
            str.Append("  BUKKEN_MEI, ")
            str.Append("  ROOM_NO, ")
            str.Append("  a.KYS_MEI, ")
            str.Append("  a.SKY_MEI, ")
            ' FORMAT returns text, so ISNULL substitutes the character "0" for a missing date. The
            ' code below turns "0" back into an empty label.
            str.Append("  ISNULL(FORMAT(KEIYAKU_DATE, 'yyyy/MM/dd'), 0) AS KEIYAKU_DATE, ")
            str.Append("  ISNULL(FORMAT(KEIYAKU_KIKAN_FROM, 'yyyy/MM/dd'), 0) AS KEIYAKU_KIKAN_FROM, ")
            str.Append("  ISNULL(FORMAT(KEIYAKU_KIKAN_TO, 'yyyy/MM/dd'), 0) AS KEIYAKU_KIKAN_TO, ")
            str.Append("  ISNULL(FORMAT(CANCEL_DATE, 'yyyy/MM/dd'), 0) AS CANCEL_DATE, ")
            str.Append("  SEIKYU_MONTH, ")
            str.Append("  SUM(SEIKYU_GAKU_TOTAL) AS SEIKYU_GAKU_TOTAL, ")
            str.Append("  SUM(NYUKIN_GAKU_TOTAL) AS NYUKIN_GAKU_TOTAL ")
            str.Append("FROM (")

            str.Append("SELECT")
            str.Append("  T_KEIYAKU.KEIYAKU_ID, ")
            str.Append("  BUKKEN_MEI, ")
            str.Append("  ROOM_NO, ")
            str.Append("  KYS.KYS_MEI AS KYS_MEI, ")
            str.Append("  SKY.KYS_MEI AS SKY_MEI, ")
            str.Append("  KEIYAKU_DATE, ")
            str.Append("  KEIYAKU_KIKAN_FROM, ")
            str.Append("  KEIYAKU_KIKAN_TO, ")
            str.Append("  CANCEL_DATE, ")
            str.Append("  SEIKYU_MONTH, ")
            str.Append("  SUM(SEIKYU_GAKU + ISNULL(TAX_GAKU,0)) AS SEIKYU_GAKU_TOTAL, ")
            str.Append("  SUM(NYUKIN_GAKU_TOTAL) AS NYUKIN_GAKU_TOTAL ")
            str.Append("FROM ")
            str.Append("  T_SEIKYU ")
            str.Append("    INNER JOIN T_SEIKYUM ON T_SEIKYU.SEIKYU_ID = T_SEIKYUM.SEIKYU_ID ")
            str.Append("    LEFT JOIN M_KYS AS SKY ON T_SEIKYUM.SEIKYUSAKI_ID = SKY.KYS_ID ")
            str.Append("    LEFT JOIN T_KEIYAKU ON T_SEIKYU.KEIYAKU_ID = T_KEIYAKU.KEIYAKU_ID AND T_SEIKYU.KY_SEQ = T_KEIYAKU.KY_SEQ")
            str.Append("    LEFT JOIN T_KEIYAKU_CANCEL ON T_SEIKYU.KEIYAKU_ID = T_KEIYAKU_CANCEL.KEIYAKU_ID AND T_KEIYAKU.KEIYAKU_ID = T_KEIYAKU_CANCEL.KEIYAKU_ID")
            str.Append("    LEFT JOIN T_BUKKEN ON T_KEIYAKU.BUKKEN_ID = T_BUKKEN.BUKKEN_ID ")
            str.Append("    LEFT JOIN T_ROOM   ON T_KEIYAKU.BUKKEN_ID = T_ROOM.BUKKEN_ID AND T_KEIYAKU.ROOM_ID = T_ROOM.ROOM_ID")
            str.Append("    LEFT JOIN M_KYS AS KYS ON T_KEIYAKU.KYS_ID = KYS.KYS_ID ")
            str.Append("WHERE ")
            str.Append("      T_SEIKYU.KEIYAKU_ID = @KEIYAKU_ID ")
            ' The month filter compares text, so _seikyumonth must be in yyyy/MM form for any row
            ' to match.
            str.Append("  AND FORMAT(T_SEIKYU.SEIKYU_MONTH,'yyyy/MM') = @SEIKYU_MONTH ")
            str.Append("  AND T_SEIKYUM.SEIKYUSAKI_ID = @SEIKYUSAKI_ID ")
            str.Append("GROUP BY   ")
            str.Append(" T_KEIYAKU.KEIYAKU_ID, ")
            str.Append("  BUKKEN_MEI, ")
            str.Append("  ROOM_NO, ")
            str.Append("  KYS.KYS_MEI, ")
            str.Append("  SKY.KYS_MEI, ")
            str.Append("  KEIYAKU_DATE, ")
            str.Append("  KEIYAKU_KIKAN_FROM, ")
            str.Append("  KEIYAKU_KIKAN_TO, ")
            str.Append("  CANCEL_DATE, ")
            str.Append("  SEIKYU_MONTH ")

            str.Append("UNION ")

            str.Append("SELECT")
            str.Append("  T_KEIYAKU.KEIYAKU_ID, ")
            str.Append("  BUKKEN_MEI, ")
            str.Append("  ROOM_NO, ")
            str.Append("  KYS.KYS_MEI AS KYS_MEI, ")
            str.Append("  SKY.KYS_MEI AS SKY_MEI, ")
            str.Append("  KEIYAKU_DATE, ")
            str.Append("  KEIYAKU_KIKAN_FROM, ")
            str.Append("  KEIYAKU_KIKAN_TO, ")
            str.Append("  CANCEL_DATE, ")
            str.Append("  PAY_MONTH, ")
            ' The payment half names its month column PAY_MONTH. UNION takes column names from the
            ' first SELECT, so the outer query still sees SEIKYU_MONTH.
            str.Append("  - SUM(PAY_GAKU) - SUM(ISNULL(TAX_GAKU,0)) AS SEIKYU_GAKU_TOTAL, ")
            str.Append("  0 AS NYUKIN_GAKU_TOTAL ")
            str.Append("FROM ")
            str.Append("  T_JISHA_PAY ")
            str.Append("    LEFT JOIN M_KYS AS SKY ON T_JISHA_PAY.PAYEE_ID = SKY.KYS_ID ")
            str.Append("    LEFT JOIN T_KEIYAKU ON T_JISHA_PAY.KEIYAKU_ID = T_KEIYAKU.KEIYAKU_ID AND T_JISHA_PAY.KY_SEQ = T_KEIYAKU.KY_SEQ")
            str.Append("    LEFT JOIN T_KEIYAKU_CANCEL ON T_JISHA_PAY.KEIYAKU_ID = T_KEIYAKU_CANCEL.KEIYAKU_ID AND T_KEIYAKU.KEIYAKU_ID = T_KEIYAKU_CANCEL.KEIYAKU_ID")
            str.Append("    LEFT JOIN T_BUKKEN ON T_KEIYAKU.BUKKEN_ID = T_BUKKEN.BUKKEN_ID ")
            str.Append("    LEFT JOIN T_ROOM   ON T_KEIYAKU.BUKKEN_ID = T_ROOM.BUKKEN_ID AND T_KEIYAKU.ROOM_ID = T_ROOM.ROOM_ID")
            str.Append("    LEFT JOIN M_KYS AS KYS ON T_KEIYAKU.KYS_ID = KYS.KYS_ID ")
            str.Append("WHERE ")
            str.Append("      T_JISHA_PAY.KEIYAKU_ID = @KEIYAKU_ID ")
            str.Append("  AND FORMAT(T_JISHA_PAY.PAY_MONTH,'yyyy/MM') = @SEIKYU_MONTH ")
            str.Append("  AND T_JISHA_PAY.PAYEE_ID = @SEIKYUSAKI_ID ")
            ' These three enum values and the flag are concatenated into the SQL text. Only the
            ' contract, month and destination are passed as parameters.
            str.Append("  AND T_JISHA_PAY.PAY_KBN = " & Enums.PayKBN.Nushiharai)
            str.Append("  AND T_JISHA_PAY.DFG = " & Enums.DFG.Nashi)
            str.Append("  AND T_JISHA_PAY.SOUSAI_FLG = 0 ")
            str.Append("GROUP BY   ")
            str.Append("  T_KEIYAKU.KEIYAKU_ID, ")
            str.Append("  BUKKEN_MEI, ")
            str.Append("  ROOM_NO, ")
            str.Append("  KYS.KYS_MEI, ")
            str.Append("  SKY.KYS_MEI, ")
            str.Append("  KEIYAKU_DATE, ")
            str.Append("  KEIYAKU_KIKAN_FROM, ")
            str.Append("  KEIYAKU_KIKAN_TO, ")
            str.Append("  CANCEL_DATE, ")
            str.Append("  PAY_MONTH ")

            str.Append(") a ")
            str.Append("GROUP BY   ")
            str.Append("  a.KEIYAKU_ID, ")
            str.Append("  BUKKEN_MEI, ")
            str.Append("  ROOM_NO, ")
            str.Append("  a.KYS_MEI, ")
            str.Append("  a.SKY_MEI, ")
            str.Append("  KEIYAKU_DATE, ")
            str.Append("  KEIYAKU_KIKAN_FROM, ")
            str.Append("  KEIYAKU_KIKAN_TO, ")
            str.Append("  CANCEL_DATE, ")
            str.Append("  SEIKYU_MONTH ")

            ' Parameter types must match the query: the contract and destination are Int, and the
            ' month is VarChar text.
            dt = CreateParamDataTable()
            AddParamDataTable(dt, "@KEIYAKU_ID", SqlDbType.Int, _keiyakuid)
            AddParamDataTable(dt, "@SEIKYU_MONTH", SqlDbType.VarChar, _seikyumonth)
            AddParamDataTable(dt, "@SEIKYUSAKI_ID", SqlDbType.Int, _seikyusaki)

            dt2 = GetDataTable(str.ToString, dt)

            ' Logs mdlCommandTextWithParameters once the query has run.
            log.Info(mdlCommandTextWithParameters)

            ' No matching contract shows E0022 and returns False. GoTo skips the label filling, so
            ' the header labels keep the values init cleared.
            If dt2.Rows.Count = 0 Then
                comMsg.DispMsg("E0022", _strDefaultFormText, "契約情報")
                getSeikyu_Nyukin = False
                GoTo exit1
            End If

            ' Only the first row is used; the outer grouping normally yields one row per contract
            ' and month.
            txtKeiyaku_id.Text = dt2.Rows(0)("KEIYAKU_ID").ToString
            lblBukkenmei.Text = dt2.Rows(0)("BUKKEN_MEI").ToString
            lblHeyabangou.Text = dt2.Rows(0)("ROOM_NO").ToString
            lblKeiyakusha.Text = dt2.Rows(0)("KYS_MEI").ToString
            lblSeikyusaki.Text = dt2.Rows(0)("SKY_MEI").ToString
            ' Each date column is "0" when the date was missing, so it is mapped to an empty
            ' label; otherwise the yyyy/MM/dd text is shown.
            lblKeiyakubi.Text = IIf(dt2.Rows(0)("KEIYAKU_DATE") = "0", "", dt2.Rows(0)("KEIYAKU_DATE"))
            lblKeiyakukikanFrom.Text = IIf(dt2.Rows(0)("KEIYAKU_KIKAN_FROM") = "0", "", dt2.Rows(0)("KEIYAKU_KIKAN_FROM"))
            lblKeiyakukikanTo.Text = IIf(dt2.Rows(0)("KEIYAKU_KIKAN_TO") = "0", "", dt2.Rows(0)("KEIYAKU_KIKAN_TO"))
            lblKaiyakubi.Text = IIf(dt2.Rows(0)("CANCEL_DATE") = "0", "", dt2.Rows(0)("CANCEL_DATE"))
            ' Filled even in _mode, where setEnable has hidden this label.
            lblSeikyutsuki.Text = Format(dt2.Rows(0)("SEIKYU_MONTH"), "yyyy/MM")

            Dim d1 As Decimal = 0D
            ' A value that cannot be parsed leaves d1 at 0. "#,0" adds thousands separators with
            ' no decimals, so 77000 displays as "77,000".
            Decimal.TryParse(dt2.Rows(0)("SEIKYU_GAKU_TOTAL"), d1)
            lblSeikyugoukei.Text = Format(d1, "#,0")

            getSeikyu_Nyukin = True

        Catch ex As Exception
            ' Any failure while building, running or reading the query shows E0028, logs only the
            ' stack trace, and returns False.
            comMsg.DispMsg("E0028", _strDefaultFormText, "請求情報表示")
            log.Error(ex.StackTrace)
            getSeikyu_Nyukin = False
        End Try

' Shared exit point for the empty-result path. The function returns whatever value was assigned
' before the jump.
exit1:
    End Function

End Class
