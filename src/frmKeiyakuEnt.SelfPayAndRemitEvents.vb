' Handles payment registration and several input events for the frmKeiyakuEnt form.
' InsJishashiharai inserts one T_JISHA_PAY row built from the first row of a caller-supplied
' table. getKySeq reads the highest uncancelled KY_SEQ into txtKySeq. The event handlers switch
' between the rate and fixed-amount inputs, copy the part of remittance combo text after the colon
' into labels, turn month codes into month labels, and lock columns 3 and 4 of newly added grid
' rows. setkysId pushes txtKys_id and the matching name into dgvKys and into the non-blank rows of
' five detail grids.
#Region "Imports"
Imports System.Text
Imports System.Reflection

Imports log4net         'add 2019/08/02
Imports System.Data.SqlClient
#End Region

Partial Public Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

#Region "定数"

#End Region

#Region "メンバー変数"
#End Region

#Region "支払い情報登録(1)"
    ''' <summary>
    ''' 支払い情報登録関数(1)
    ''' </summary>
    ''' <param name="command">SqlCommand</param>
    ''' <returns>True:成功,False:失敗</returns>
    ''' <remarks>
    '''<para>作成情報:2012/10/30</para>
    ''' <para>更新情報:</para>
    ''' </remarks>
    Public Function InsJishashiharai(ByVal command As SqlCommand, ByVal _pDt As DataTable) As Boolean
        Dim sbSQL As StringBuilder                                  'SQL文
        ' The logger is named after this method, so every log entry from this insert carries that
        ' name.
        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim dt As DataTable

        Try
            sbSQL = New StringBuilder()

            ' The column list and the VALUES list must keep the same order and count. All 25
            ' columns pair one-to-one with 25 @-parameters, and each parameter is filled below
            ' from a _pDt column of the same name.
            sbSQL.Append("INSERT INTO T_JISHA_PAY ")
            sbSQL.Append("(PAY_ID")
            sbSQL.Append(",PAY_MONTH")
            sbSQL.Append(",PAY_YOTEI_DATE")
            sbSQL.Append(",PAY_ITEM")
            sbSQL.Append(",PAY_GAKU")
            sbSQL.Append(",TAX_KBN")
            sbSQL.Append(",TAX_RATE")
            sbSQL.Append(",TAX_GAKU")
            sbSQL.Append(",SOUSAI_FLG")
            sbSQL.Append(",SOSAI_NYUKINITEM")
            sbSQL.Append(",PAY_KBN")
            sbSQL.Append(",PAYEE_ID")
            sbSQL.Append(",BUKKEN_ID")
            sbSQL.Append(",ROOM_ID")
            sbSQL.Append(",KEIYAKU_ID")
            sbSQL.Append(",KY_SEQ")
            sbSQL.Append(",SOKINSAKI_KOUZA_SEQ")
            sbSQL.Append(",SOKIN_END_FLG")
            sbSQL.Append(",BIKO")
            sbSQL.Append(",SURPLUS_ID")
            sbSQL.Append(",DFG")
            sbSQL.Append(",CREATEID")
            sbSQL.Append(",CREATEDATE")
            sbSQL.Append(",UPDATEID")
            sbSQL.Append(",UPDATETIME")
            sbSQL.Append(" ) VALUES ")
            sbSQL.Append("(@PAY_ID")
            sbSQL.Append(",@PAY_MONTH")
            sbSQL.Append(",@PAY_YOTEI_DATE")
            sbSQL.Append(",@PAY_ITEM")
            sbSQL.Append(",@PAY_GAKU")
            sbSQL.Append(",@TAX_KBN")
            sbSQL.Append(",@TAX_RATE")
            sbSQL.Append(",@TAX_GAKU")
            sbSQL.Append(",@SOUSAI_FLG")
            sbSQL.Append(",@SOSAI_NYUKINITEM")
            sbSQL.Append(",@PAY_KBN")
            sbSQL.Append(",@PAYEE_ID")
            sbSQL.Append(",@BUKKEN_ID")
            sbSQL.Append(",@ROOM_ID")
            sbSQL.Append(",@KEIYAKU_ID")
            sbSQL.Append(",@KY_SEQ")
            sbSQL.Append(",@SOKINSAKI_KOUZA_SEQ")
            sbSQL.Append(",@SOKIN_END_FLG")
            sbSQL.Append(",@BIKO")
            sbSQL.Append(",@SURPLUS_ID")
            sbSQL.Append(",@DFG")
            sbSQL.Append(",@CREATEID")
            sbSQL.Append(",@CREATEDATE")
            sbSQL.Append(",@UPDATEID")
            sbSQL.Append(",@UPDATETIME")
            sbSQL.Append(" ) ")

            ' Only row 0 of _pDt is read, and any other rows are ignored. An empty table makes
            ' Rows(0) throw IndexOutOfRangeException, and a missing column name throws as well.
            ' Both cases land in the Catch and return False. Each value is paired with the
            ' SqlDbType listed beside it.
            dt = CreateParamDataTable()
            AddParamDataTable(dt, "@PAY_ID", SqlDbType.Int, _pDt.Rows(0)("PAY_ID"))
            AddParamDataTable(dt, "@PAY_MONTH", SqlDbType.DateTime2, _pDt.Rows(0)("PAY_MONTH"))
            AddParamDataTable(dt, "@PAY_YOTEI_DATE", SqlDbType.DateTime2, _pDt.Rows(0)("PAY_YOTEI_DATE"))
            AddParamDataTable(dt, "@PAY_ITEM", SqlDbType.SmallInt, _pDt.Rows(0)("PAY_ITEM"))
            AddParamDataTable(dt, "@PAY_GAKU", SqlDbType.Decimal, _pDt.Rows(0)("PAY_GAKU"))
            AddParamDataTable(dt, "@TAX_KBN", SqlDbType.SmallInt, _pDt.Rows(0)("TAX_KBN"))
            AddParamDataTable(dt, "@TAX_RATE", SqlDbType.Decimal, _pDt.Rows(0)("TAX_RATE"))
            AddParamDataTable(dt, "@TAX_GAKU", SqlDbType.Decimal, _pDt.Rows(0)("TAX_GAKU"))
            AddParamDataTable(dt, "@SOUSAI_FLG", SqlDbType.SmallInt, _pDt.Rows(0)("SOUSAI_FLG"))
            AddParamDataTable(dt, "@SOSAI_NYUKINITEM", SqlDbType.SmallInt, _pDt.Rows(0)("SOSAI_NYUKINITEM"))
            AddParamDataTable(dt, "@PAY_KBN", SqlDbType.SmallInt, _pDt.Rows(0)("PAY_KBN"))
            AddParamDataTable(dt, "@PAYEE_ID", SqlDbType.Int, _pDt.Rows(0)("PAYEE_ID"))
            AddParamDataTable(dt, "@BUKKEN_ID", SqlDbType.Int, _pDt.Rows(0)("BUKKEN_ID"))
            AddParamDataTable(dt, "@ROOM_ID", SqlDbType.Int, _pDt.Rows(0)("ROOM_ID"))
            AddParamDataTable(dt, "@KEIYAKU_ID", SqlDbType.Int, _pDt.Rows(0)("KEIYAKU_ID"))
            AddParamDataTable(dt, "@KY_SEQ", SqlDbType.SmallInt, _pDt.Rows(0)("KY_SEQ"))
            AddParamDataTable(dt, "@SOKINSAKI_KOUZA_SEQ", SqlDbType.SmallInt, _pDt.Rows(0)("SOKINSAKI_KOUZA_SEQ"))
            AddParamDataTable(dt, "@SOKIN_END_FLG", SqlDbType.SmallInt, _pDt.Rows(0)("SOKIN_END_FLG"))
            AddParamDataTable(dt, "@BIKO", SqlDbType.VarChar, _pDt.Rows(0)("BIKO"))
            AddParamDataTable(dt, "@SURPLUS_ID", SqlDbType.Int, _pDt.Rows(0)("SURPLUS_ID"))
            AddParamDataTable(dt, "@DFG", SqlDbType.SmallInt, _pDt.Rows(0)("DFG"))
            AddParamDataTable(dt, "@CREATEID", SqlDbType.VarChar, _pDt.Rows(0)("CREATEID"))
            AddParamDataTable(dt, "@CREATEDATE", SqlDbType.DateTime2, _pDt.Rows(0)("CREATEDATE"))
            AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, _pDt.Rows(0)("UPDATEID"))
            AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, _pDt.Rows(0)("UPDATETIME"))

            ' The command timeout comes from a TIMEOUT column in the same row, so _pDt must carry
            ' it next to the data columns. The caller's SqlCommand is passed straight through, and
            ' nothing here opens, commits or rolls back. Connection and transaction handling
            ' therefore stay with the caller.
            If Not ExecSqlCommand(command, sbSQL.ToString, dt, _pDt.Rows(0)("TIMEOUT")) Then
                ' mdlCommandTextWithParameters is logged at Info level on both branches. The two
                ' outcomes differ only in the returned value.
                logger.Info(mdlCommandTextWithParameters)
                Return False
            Else
                logger.Info(mdlCommandTextWithParameters)
                Return True
            End If

        Catch oExcept As Exception
            ' Any exception is shown to the user, logged with its message and stack trace, and
            ' turned into False. Callers see the failure only through the return value.
            MessageBox.Show(oExcept.Message)
            logger.Error(oExcept.Message)
            logger.Error(oExcept.StackTrace)
            Return False
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Finds the highest KY_SEQ with no cancel row for the ID in txtKeiyaku_id and writes it to
    ''' txtKySeq. Returns False after showing message E0028 when no such sequence exists.
    ''' </summary>
    Private Function getKySeq() As Boolean

        Dim sbSQL As New StringBuilder()

        Dim dt As DataTable
        Dim dt2 As DataTable
        Try
            dt = CreateParamDataTable()

            sbSQL.Append(" SELECT ")
            sbSQL.Append("   TK.KEIYAKU_ID, ")
            sbSQL.Append("   MAX(TK.KY_SEQ) KY_SEQ ")
            sbSQL.Append(" FROM ")
            sbSQL.Append("   T_KEIYAKU TK ")
            ' The LEFT JOIN combined with the IS NULL test keeps only sequences that have no
            ' T_KEIYAKU_CANCEL row. For example, with KY_SEQ 1 and 2 where 2 is cancelled, MAX
            ' returns 1, not 2.
            sbSQL.Append("   LEFT JOIN T_KEIYAKU_CANCEL TKC ON TKC.KEIYAKU_ID = TK.KEIYAKU_ID AND TKC.KY_SEQ = TK.KY_SEQ ")
            sbSQL.Append(" WHERE ")
            sbSQL.Append("   TK.KEIYAKU_ID = @KEIYAKU_ID ")
            sbSQL.Append("   AND TKC.KEIYAKU_ID IS NULL ")
            sbSQL.Append(" GROUP BY ")
            sbSQL.Append("   TK.KEIYAKU_ID ")

            dt = CreateParamDataTable()
            AddParamDataTable(dt, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            dt2 = GetDataTable(sbSQL.ToString(), dt)


            ' Zero rows means the ID has no T_KEIYAKU rows or all of its sequences are cancelled.
            ' With GROUP BY, an empty filter yields no row rather than a row with a null MAX.
            If dt2.Rows.Count = 0 Then
                comMsg.DispMsg("E0028", _strDefaultFormText, "契約連番の取得", "", "", "", "")
                Return False
            End If

            ' At most one row can come back, because the grouping is on the single KEIYAKU_ID
            ' fixed by the WHERE clause.
            txtKySeq.Text = dt2.Rows(0)("KY_SEQ")

            Return True

        Catch oExcept As Exception
            ' Unlike InsJishashiharai, this path logs only the stack trace, not the message.
            MessageBox.Show(oExcept.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(oExcept.StackTrace)
            Return False
        Finally
            dt2 = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Both radio buttons call the same routine, and that routine looks only at
    ''' optTeiritsu.Checked. Whichever button fires, the result is the same.
    ''' </summary>
    Private Sub optTeiritsu_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTeiritsu.CheckedChanged

        CALC_RULE_Changed()

    End Sub

    Private Sub optTeigaku_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTeigaku.CheckedChanged

        CALC_RULE_Changed()

    End Sub

    ''' <summary>
    ''' With optTeiritsu on, the fixed amount is cleared and locked, and chkZeikomi becomes
    ''' available. Otherwise the fixed amount is editable, and chkZeikomi is unchecked before being
    ''' disabled, so a checked state cannot carry over into the fixed-amount mode.
    ''' </summary>
    Private Sub CALC_RULE_Changed()
        If optTeiritsu.Checked = True Then
            txtTeigaku.Text = Nothing
            txtTeigaku.Enabled = False
            chkZeikomi.Enabled = True
        Else
            txtTeigaku.Enabled = True
            chkZeikomi.Checked = False
            chkZeikomi.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Despite its name, this handler is bound to chkShitei_koza_sokin_kbn.Click. It passes the
    ''' box's checked state after the click straight to chgEnable.
    ''' </summary>
    Private Sub chkSokinsaki_kouza_seq_Click(sender As Object, e As EventArgs) Handles chkShitei_koza_sokin_kbn.Click
        If chkShitei_koza_sokin_kbn.Checked = True Then   'add 2020/05/25
            chgEnable(True)
        Else
            chgEnable(False)
        End If

    End Sub
    '↑　add 2012/11/01


    'add from here 2020/05/25
    Private Sub cmbKoteiSokin_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmbKoteiSokin.SelectionChangeCommitted

        ' The label receives the combo text after the first colon. For text "12:ABC", IndexOf
        ' returns 2 and Substring(3) gives "ABC". Text without a colon makes IndexOf return -1, so
        ' Substring(0) copies the whole text. A blank SelectedValue clears the label instead.
        If Not IsNothing(cmbKoteiSokin.SelectedValue.ToString) Then
            If Not String.IsNullOrWhiteSpace(cmbKoteiSokin.SelectedValue.ToString) Then
                lblKoteiKoza.Text = cmbKoteiSokin.Text.Substring(cmbKoteiSokin.Text.IndexOf(":") + 1)
            Else
                lblKoteiKoza.Text = ""
            End If
        Else
            lblKoteiKoza.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Same colon rule as cmbKoteiSokin, writing to lblKoza1.
    ''' </summary>
    Private Sub cmbSokin1_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmbSokin1.SelectionChangeCommitted

        If Not IsNothing(cmbSokin1.SelectedValue.ToString) Then
            If Not String.IsNullOrWhiteSpace(cmbSokin1.SelectedValue.ToString) Then
                lblKoza1.Text = cmbSokin1.Text.Substring(cmbSokin1.Text.IndexOf(":") + 1)
            Else
                lblKoza1.Text = ""
            End If
        Else
            lblKoza1.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Same colon rule as cmbKoteiSokin, writing to lblKoza2.
    ''' </summary>
    Private Sub cmbSokin2_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmbSokin2.SelectionChangeCommitted

        If Not IsNothing(cmbSokin2.SelectedValue.ToString) Then
            If Not String.IsNullOrWhiteSpace(cmbSokin2.SelectedValue.ToString) Then
                lblKoza2.Text = cmbSokin2.Text.Substring(cmbSokin2.Text.IndexOf(":") + 1)
            Else
                lblKoza2.Text = ""
            End If
        Else
            lblKoza2.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' SelectedValue codes 1 to 5 become the month labels 8月 to 12月, and -1 empties the label. Any
    ''' other value leaves the label unchanged.
    ''' </summary>
    Private Sub cmbNyukintsuki_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbNyukintsuki.SelectedValueChanged
        Dim test As String

        test = cmbNyukintsuki.SelectedValue.ToString

        If test = "1" Then LabelNyukintsuki.Text = "8月"
        If test = "2" Then LabelNyukintsuki.Text = "9月"
        If test = "3" Then LabelNyukintsuki.Text = "10月"
        If test = "4" Then LabelNyukintsuki.Text = "11月"
        If test = "5" Then LabelNyukintsuki.Text = "12月"
        If test = "-1" Then LabelNyukintsuki.Text = ""
    End Sub

    ''' <summary>
    ''' Same scheme shifted one month earlier: codes 1 to 5 give 7月 to 11月. For the same code, this
    ''' label therefore reads one month before LabelNyukintsuki.
    ''' </summary>
    Private Sub cmbSokintsuki_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbSokintsuki.SelectedValueChanged
        Dim test As String

        test = cmbSokintsuki.SelectedValue.ToString

        If test = "1" Then LabelSokintsuki.Text = "7月"
        If test = "2" Then LabelSokintsuki.Text = "8月"
        If test = "3" Then LabelSokintsuki.Text = "9月"
        If test = "4" Then LabelSokintsuki.Text = "10月"
        If test = "5" Then LabelSokintsuki.Text = "11月"
        If test = "-1" Then LabelSokintsuki.Text = ""
    End Sub

    ''' <summary>
    ''' The label changes only when the combo text contains 日. Any other text, such as an empty
    ''' selection, leaves the previous label in place.
    ''' </summary>
    Private Sub cmbNyukinhi_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbNyukinhi.SelectedValueChanged

        If cmbNyukinhi.Text.Contains("日") Then
            LabelNyukinhi.Text = cmbNyukinhi.Text
        End If
    End Sub

    ''' <summary>
    ''' Same rule as cmbNyukinhi, writing to LabelSokinhi.
    ''' </summary>
    Private Sub cmbSokinhi_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbSokinhi.SelectedValueChanged
        If cmbSokinhi.Text.Contains("日") Then
            LabelSokinhi.Text = cmbSokinhi.Text
        End If

    End Sub


    ''' <summary>
    ''' Locks cells 3 and 4 of the grid's final row each time rows are added. It uses Rows.Count - 1
    ''' rather than e.RowIndex and e.RowCount, so a multi-row add locks only the final row in that
    ''' call.
    ''' </summary>
    Private Sub dgvYokutsuki_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles dgvYokutsuki.RowsAdded
        '　add 2012/11/19
        dgvYokutsuki.Rows(dgvYokutsuki.Rows.Count - 1).Cells(3).ReadOnly = True
        dgvYokutsuki.Rows(dgvYokutsuki.Rows.Count - 1).Cells(4).ReadOnly = True

    End Sub

    ''' <summary>
    ''' Same column 3 and 4 lock as dgvYokutsuki, applied to dgvTougetsu.
    ''' </summary>
    Private Sub dgvTougetsu_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles dgvTougetsu.RowsAdded
        '　add 2012/11/07
        dgvTougetsu.Rows(dgvTougetsu.Rows.Count - 1).Cells(3).ReadOnly = True
        dgvTougetsu.Rows(dgvTougetsu.Rows.Count - 1).Cells(4).ReadOnly = True

    End Sub
    ''' <summary>
    ''' Same column 3 and 4 lock as dgvYokutsuki, applied to dgvKeiyakusha.
    ''' </summary>
    Private Sub dgvKeiyakusha_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles dgvKeiyakusha.RowsAdded
        '　add 2012/11/20
        dgvKeiyakusha.Rows(dgvKeiyakusha.Rows.Count - 1).Cells(3).ReadOnly = True
        dgvKeiyakusha.Rows(dgvKeiyakusha.Rows.Count - 1).Cells(4).ReadOnly = True
    End Sub

    ''' <summary>
    ''' Same column 3 and 4 lock as dgvYokutsuki, applied to dgvJikai.
    ''' </summary>
    Private Sub dgvJikai_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles dgvJikai.RowsAdded
        '　add 2012/11/13
        dgvJikai.Rows(dgvJikai.Rows.Count - 1).Cells(3).ReadOnly = True
        dgvJikai.Rows(dgvJikai.Rows.Count - 1).Cells(4).ReadOnly = True
    End Sub

    ''' <summary>
    ''' Same column 3 and 4 lock as dgvYokutsuki, applied to dgvJikaiMaitsuki.
    ''' </summary>
    Private Sub dgvJikaiMaitsuki_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles dgvJikaiMaitsuki.RowsAdded
        '　add 2012/12/19
        dgvJikaiMaitsuki.Rows(dgvJikaiMaitsuki.Rows.Count - 1).Cells(3).ReadOnly = True
        dgvJikaiMaitsuki.Rows(dgvJikaiMaitsuki.Rows.Count - 1).Cells(4).ReadOnly = True
    End Sub

    ''' <summary>
    ''' Refreshes the contractor fields of six grids. dgvKys is filled through a getKys lookup on
    ''' txtKys_id. The other five grids copy txtKys_id and lblKys_mei into each row whose column 0
    ''' is not blank.
    ''' </summary>
    Private Sub setkysId()
        setKysid_dgvKys()
        setKysid_dgvYokutsuki()
        setKysid_dgvTougetsu()
        setKysid_dgvKeiyakusha()
        setKysid_dgvJikai()
        setKysid_dgvJikaiMaitsuki()

    End Sub
    Private Sub setKysid_dgvKys()

        ' Row 0 is written in every branch, so dgvKys must always hold at least one row. A blank
        ' ID, or one for which getKys returns no row, resets row 0 to empty cells with the 登
        ' caption.
        If Not String.IsNullOrWhiteSpace(com.FncConvEmpty(txtKys_id.Text)) Then
            Dim dt As New DataTable
            dt = getKys(txtKys_id.Text)
            If dt.Rows.Count = 0 Then
                dgvKys.Rows(0).Cells("txtBase_kys_id").Value = ""
                dgvKys.Rows(0).Cells("btnBase_kys_New").Value = "登"
                dgvKys.Rows(0).Cells("txtBase_kys_mei").Value = ""
                dgvKys.Rows(0).Cells("txtBase_kys_kana").Value = ""
                dgvKys.Rows(0).Cells("txtBase_kubun").Value = ""
                dgvKys.Rows(0).Cells("txtBase_renraku").Value = ""
            Else
                '明細が１件なら新しい行を追加
                If dgvKys.RowCount = 1 Then
                    dgvKys.Rows.Add()
                End If
                ' A found ID fills row 0 from the first result row and switches the button caption
                ' to 照.
                dgvKys.Rows(0).Cells("txtBase_kys_id").Value = txtKys_id.Text
                dgvKys.Rows(0).Cells("btnBase_kys_New").Value = "照"
                dgvKys.Rows(0).Cells("txtBase_kys_mei").Value = dt.Rows(0).Item("KYS_MEI")
                dgvKys.Rows(0).Cells("txtBase_kys_kana").Value = dt.Rows(0).Item("KYS_MEI_KANA")
                dgvKys.Rows(0).Cells("txtBase_kubun").Value = dt.Rows(0).Item("KBN_MEI")
                dgvKys.Rows(0).Cells("txtBase_renraku").Value = dt.Rows(0).Item("RENRAKU")
            End If

        Else
            dgvKys.Rows(0).Cells("txtBase_kys_id").Value = ""
            dgvKys.Rows(0).Cells("btnBase_kys_New").Value = "登"
            dgvKys.Rows(0).Cells("txtBase_kys_mei").Value = ""
            dgvKys.Rows(0).Cells("txtBase_kys_kana").Value = ""
            dgvKys.Rows(0).Cells("txtBase_kubun").Value = ""
            dgvKys.Rows(0).Cells("txtBase_renraku").Value = ""
        End If
    End Sub

    Private Sub setKysid_dgvYokutsuki()
        Dim currentRowIndex As DataGridViewRow = dgvYokutsuki.CurrentRow
        Dim currentCellIndex As DataGridViewCell = dgvYokutsuki.CurrentCell
        ' The loop stops at RowCount - 2, so the grid's last row is never written. Rows whose
        ' column 0 is blank are also left untouched. EditedFormattedValue is read, so text still
        ' being typed in column 0 already counts as filled.
        For Loop1 As Integer = 0 To dgvYokutsuki.RowCount - 2
            If Not String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvYokutsuki.Rows(Loop1).Cells(0).EditedFormattedValue)) Then
                dgvYokutsuki.Rows(Loop1).Cells("txtYokutsuki_Seikyu").Value = txtKys_id.Text
                dgvYokutsuki.Rows(Loop1).Cells("txtYokutsuki_Seikyusaki").Value = lblKys_mei.Text
            End If
        Next
    End Sub
    Private Sub setKysid_dgvTougetsu()
        Dim currentRowIndex As DataGridViewRow = dgvTougetsu.CurrentRow
        Dim currentCellIndex As DataGridViewCell = dgvTougetsu.CurrentCell
        ' Same rule as dgvYokutsuki: the last row is skipped and rows with a blank column 0 are
        ' left as they are.
        For Loop1 As Integer = 0 To dgvTougetsu.RowCount - 2
            If Not String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvTougetsu.Rows(Loop1).Cells(0).EditedFormattedValue)) Then
                dgvTougetsu.Rows(Loop1).Cells("txtTougetsu_Seikyu").Value = txtKys_id.Text
                dgvTougetsu.Rows(Loop1).Cells("txtTougetsu_Seikyusaki").Value = lblKys_mei.Text
            End If
        Next

    End Sub
    Private Sub setKysid_dgvKeiyakusha()
        Dim currentRowIndex As DataGridViewRow = dgvKeiyakusha.CurrentRow
        Dim currentCellIndex As DataGridViewCell = dgvKeiyakusha.CurrentCell
        ' Same rule as dgvYokutsuki. The name goes to txtKeiyakusha_Seikyusakimei, whose column
        ' name differs from the other grids.
        For Loop1 As Integer = 0 To dgvKeiyakusha.RowCount - 2
            If Not String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvKeiyakusha.Rows(Loop1).Cells(0).EditedFormattedValue)) Then
                dgvKeiyakusha.Rows(Loop1).Cells("txtKeiyakusha_Seikyu").Value = txtKys_id.Text
                dgvKeiyakusha.Rows(Loop1).Cells("txtKeiyakusha_Seikyusakimei").Value = lblKys_mei.Text
            End If
        Next

    End Sub
    Private Sub setKysid_dgvJikai()
        Dim currentRowIndex As DataGridViewRow = dgvJikai.CurrentRow
        Dim currentCellIndex As DataGridViewCell = dgvJikai.CurrentCell
        ' Same rule as dgvYokutsuki, writing to the txtJikai_ columns.
        For Loop1 As Integer = 0 To dgvJikai.RowCount - 2
            If Not String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvJikai.Rows(Loop1).Cells(0).EditedFormattedValue)) Then
                dgvJikai.Rows(Loop1).Cells("txtJikai_Seikyu").Value = txtKys_id.Text
                dgvJikai.Rows(Loop1).Cells("txtJikai_Seikyusaki").Value = lblKys_mei.Text
            End If
        Next

    End Sub

    Private Sub setKysid_dgvJikaiMaitsuki()
        Dim currentRowIndex As DataGridViewRow = dgvJikaiMaitsuki.CurrentRow
        Dim currentCellIndex As DataGridViewCell = dgvJikaiMaitsuki.CurrentCell
        ' Same rule as dgvYokutsuki, writing to the txtJikaiMaitsuki_ columns.
        For Loop1 As Integer = 0 To dgvJikaiMaitsuki.RowCount - 2
            If Not String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvJikaiMaitsuki.Rows(Loop1).Cells(0).EditedFormattedValue)) Then
                dgvJikaiMaitsuki.Rows(Loop1).Cells("txtJikaiMaitsuki_Seikyu").Value = txtKys_id.Text
                dgvJikaiMaitsuki.Rows(Loop1).Cells("txtJikaiMaitsuki_Seikyusaki").Value = lblKys_mei.Text
            End If
        Next

    End Sub

End Class
