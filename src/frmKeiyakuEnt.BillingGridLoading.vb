' Fills four billing grids on the contract entry form from the database for the contract and
' sequence typed into txtKeiyaku_id and txtKySeq, with one function per grid. Each function builds
' its SQL from its own builder and adds the key pair plus a fixed or flag-driven @NYUKIN_CLASS. It
' runs GetDataTable under a wait cursor, clears its grid and appends one row per result row. While
' copying, it sums SEIKYU_GAKU plus TAX_GAKU into a label total and sets per-row read-only state
' from the value at column index 2. Each returns True on success, or False after logging an
' exception, and restores the default cursor on both paths.
Imports REMS.Log4NetModule
Imports REMS.Const
Imports System.Net.Mail
Imports System.Text

Partial Public Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

#Region "契約入力 画面上部設定"

    ''' <summary>
    ''' 請求入力データ取得
    ''' </summary>
    Private Function getKeiyakuSeikyu_Tougetsu() As Boolean

        ' Loads dgvTougetsu with @NYUKIN_CLASS 1. Besides the billing columns it copies the
        ' free-rent columns, and it reruns the free-rent applied-amount calculation for rows that
        ' have a start date. The logger is named after the current method, so log lines show which
        ' loader wrote them.
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim sql As New System.Text.StringBuilder()
            Dim param As DataTable = New DataTable()
            Dim dt As DataTable = New DataTable()
            Dim decTougetsuGoukeiGaku As Decimal
            ' The query text comes from its own builder, separate from the builders used by the
            ' other three loaders.
            sql = getKeiyakuSeikyu_Tougetsu_SQL()

            param = CreateParamDataTable()
            AddParamDataTable(param, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(param, "@KY_SEQ", SqlDbType.SmallInt, txtKySeq.Text)
            ' The class value is fixed at 1 here; the other loaders pass 3, 31 or 32.
            AddParamDataTable(param, "@NYUKIN_CLASS", SqlDbType.SmallInt, 1)

            ' The wait cursor is set just before the query and reset to Default on both the
            ' success path and the exception path.
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            dt = GetDataTable(sql.ToString(), param)

            ' The command text is logged only after GetDataTable has returned, so a query that
            ' throws is not logged here.
            logger.Info(mdlCommandTextWithParameters)

            ' Clearing first keeps grid row numbers equal to result row numbers. Rows.Add appends,
            ' and the loop then addresses the new row by intRowIndex, so leftover rows would shift
            ' that mapping.
            dgvTougetsu.Rows.Clear()

            For intRowIndex As Integer = 0 To dt.Rows.Count - 1 Step 1
                dgvTougetsu.Rows.Add()
                dgvTougetsu.Rows(intRowIndex).Cells("cmbTougetsu_Nyukin").Value = dt.Rows(intRowIndex).Item("NYUKIN_ITEM").ToString()
                dgvTougetsu.Rows(intRowIndex).Cells("txtTougetsu_Seikyugaku").Value = dt.Rows(intRowIndex).Item("SEIKYU_GAKU")
                ' Each shown amount gets a hid column next to it holding the BASE_ value from the
                ' query, so the row carries both figures.
                dgvTougetsu.Rows(intRowIndex).Cells("hidTougetsu_Seikyugaku").Value = dt.Rows(intRowIndex).Item("BASE_SEIKYU_GAKU")
                dgvTougetsu.Rows(intRowIndex).Cells("cmbTougetsu_Zeikubun").Value = dt.Rows(intRowIndex).Item("TAX_KBN")
                dgvTougetsu.Rows(intRowIndex).Cells("cmbTougetsu_Zeiritsu").Value = dt.Rows(intRowIndex).Item("TAX_RATE")

                dgvTougetsu.Rows(intRowIndex).Cells("txtTougetsu_Zeigaku").Value = dt.Rows(intRowIndex).Item("TAX_GAKU")
                dgvTougetsu.Rows(intRowIndex).Cells("hidTougetsu_Zeigaku").Value = dt.Rows(intRowIndex).Item("BASE_TAX_GAKU")
                dgvTougetsu.Rows(intRowIndex).Cells("cmbTougetsu_Nyukinkubun").Value = dt.Rows(intRowIndex).Item("NYUKIN_KBN")
                dgvTougetsu.Rows(intRowIndex).Cells("cmbTougetsu_Seikyutsuki").Value = dt.Rows(intRowIndex).Item("SEIKYU_MONTH_KBN")
                dgvTougetsu.Rows(intRowIndex).Cells("txtTougetsu_Seikyu").Value = dt.Rows(intRowIndex).Item("SEIKYUSAKI_ID").ToString()
                dgvTougetsu.Rows(intRowIndex).Cells("txtTougetsu_Seikyusaki").Value = dt.Rows(intRowIndex).Item("KYS_MEI")

                dgvTougetsu.Rows(intRowIndex).Cells("txtTougetsu_Freerent_tekiyokbn").Value = dt.Rows(intRowIndex).Item("FREERENT_TEKIYOKBN")


                ' When the free-rent flag equals 0, all five free-rent cells are locked. Otherwise
                ' only the start date is locked, and the end date, amounts and note stay editable.
                ' These cells are only ever set read-only here and never unlocked, so any other
                ' state comes from the column settings.
                If FncConvZeno(dt.Rows(intRowIndex).Item("FREERENT_TEKIYOKBN")).Equals(0) Then
                    '日付以外非活性
                    dgvTougetsu.Rows(intRowIndex).Cells("txtTougetsu_Freerent_from").ReadOnly = True
                    dgvTougetsu.Rows(intRowIndex).Cells("txtTougetsu_Freerent_to").ReadOnly = True
                    dgvTougetsu.Rows(intRowIndex).Cells("txtTougetsu_Freerent_seikyugaku").ReadOnly = True
                    dgvTougetsu.Rows(intRowIndex).Cells("txtTougetsu_Freerent_tekiyougaku").ReadOnly = True
                    dgvTougetsu.Rows(intRowIndex).Cells("txtTougetsu_Freerent_biko").ReadOnly = True

                Else
                    dgvTougetsu.Rows(intRowIndex).Cells("txtTougetsu_Freerent_from").ReadOnly = True

                End If

                ' Dates are copied as text through ToString, so a database null becomes an empty
                ' string rather than DBNull. The blank check below relies on that.
                dgvTougetsu.Rows(intRowIndex).Cells("txtTougetsu_Freerent_from").Value = dt.Rows(intRowIndex).Item("FREERENT_FROM").ToString()
                dgvTougetsu.Rows(intRowIndex).Cells("txtTougetsu_Freerent_to").Value = dt.Rows(intRowIndex).Item("FREERENT_TO").ToString()

                dgvTougetsu.Rows(intRowIndex).Cells("txtTougetsu_Freerent_seikyugaku").Value = dt.Rows(intRowIndex).Item("FREERENT_SEIKYUGAKU")
                dgvTougetsu.Rows(intRowIndex).Cells("txtTougetsu_Freerent_tekiyougaku").Value = dt.Rows(intRowIndex).Item("FREERENT_TEKIYOUGAKU")
                dgvTougetsu.Rows(intRowIndex).Cells("txtTougetsu_Freerent_biko").Value = dt.Rows(intRowIndex).Item("FREE_BIKO").ToString()


                'フリーレントエリアに値があれば、適用額再計算を行う
                If Not String.IsNullOrWhiteSpace(dgvTougetsu.Rows(intRowIndex).Cells("txtTougetsu_Freerent_from").Value) Then

                    ' Called only after every free-rent cell of this row has been filled, and only
                    ' when the start date text is not blank or whitespace. A row with no start
                    ' date keeps its amounts exactly as loaded.
                    calc_dgvTougetsu_FreeRent_tekiyou(intRowIndex)

                End If


                '月間合計額の計算は以下
                decTougetsuGoukeiGaku = decTougetsuGoukeiGaku + com.FncConvZeno(dt.Rows(intRowIndex).Item("SEIKYU_GAKU")) _
                                                              + com.FncConvZeno(dt.Rows(intRowIndex).Item("TAX_GAKU"))

                ' The value at column position 2 controls editing of positions 3 and 4. A value of
                ' 0 or 1 locks both, 3 leaves only position 4 editable, and any other value leaves
                ' both editable. For example, a row whose position 2 cell holds 3 gets position 3
                ' read-only and position 4 editable. The value is read back from the grid cell
                ' just filled, and because cells are addressed by index, reordering the grid
                ' columns changes which columns this affects.
                If FncConvZeno(dgvTougetsu.Rows(intRowIndex).Cells(2).Value).Equals(0) Or FncConvZeno(dgvTougetsu.Rows(intRowIndex).Cells(2).Value).Equals(1) Then
                    dgvTougetsu.Rows(intRowIndex).Cells(3).ReadOnly = True
                    dgvTougetsu.Rows(intRowIndex).Cells(4).ReadOnly = True
                ElseIf FncConvZeno(dgvTougetsu.Rows(intRowIndex).Cells(2).Value).Equals(3) Then
                    dgvTougetsu.Rows(intRowIndex).Cells(4).ReadOnly = False
                    dgvTougetsu.Rows(intRowIndex).Cells(3).ReadOnly = True
                Else
                    dgvTougetsu.Rows(intRowIndex).Cells(3).ReadOnly = False
                    dgvTougetsu.Rows(intRowIndex).Cells(4).ReadOnly = False
                End If

            Next

            ' The total adds SEIKYU_GAKU and TAX_GAKU taken from the query results, not from the
            ' grid, so the free-rent recalculation above does not change it. With rows of 100000 +
            ' 10000 and 50000 + 5000, the label reads 165,000; the #,0 pattern adds thousands
            ' separators and shows no decimal digits.
            lblMaitsuki_Tougetsu_Goukei.Text = Format(decTougetsuGoukeiGaku, "#,0")


            Cursor.Current = System.Windows.Forms.Cursors.Default

            Return True

        Catch ex As Exception
            ' Unlike the other three loaders, this failure path shows the exception message to the
            ' user before logging the message and the stack trace.
            MessageBox.Show(ex.Message)
            logger.Error(ex.Message)
            logger.Error(ex.StackTrace)

            Cursor.Current = System.Windows.Forms.Cursors.Default

            ' Rows added before the exception are not removed, so after False the grid may hold
            ' only part of the result.
            Return False

        End Try

    End Function

    ''' <summary>
    ''' 契約所の請求入力　取得
    ''' </summary>
    Private Function getKeiyakuSeikyu_Keiyakusha() As Boolean

        ' Loads dgvKeiyakusha in the same pattern as the dgvTougetsu loader. It adds month count,
        ' deposit and note columns but has no hidden base amounts and no free-rent handling.
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            Dim sql As New System.Text.StringBuilder()
            Dim param As DataTable = New DataTable()
            Dim dt As DataTable = New DataTable()
            Dim decKeiyakushaGoukeiGaku As Decimal
            sql = getKeiyakuSeikyu_SQL()

            param = CreateParamDataTable()
            AddParamDataTable(param, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(param, "@KY_SEQ", SqlDbType.SmallInt, txtKySeq.Text)

            ' _isKyRenew selects the class value: 3 when it is True, 31 otherwise. The value 3 is
            ' also the one the dgvJikai loader uses.
            If _isKyRenew = True Then
                AddParamDataTable(param, "@NYUKIN_CLASS", SqlDbType.SmallInt, 3)
            Else
                AddParamDataTable(param, "@NYUKIN_CLASS", SqlDbType.SmallInt, 31)

            End If

            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            dt = GetDataTable(sql.ToString(), param)

            logger.Info(mdlCommandTextWithParameters)


            dgvKeiyakusha.Rows.Clear()
            ' dgvKeiyaku is emptied here as well, but this method does not refill it, so it stays
            ' empty after a successful load.
            dgvKeiyaku.Rows.Clear()

            For intRowIndex As Integer = 0 To dt.Rows.Count - 1 Step 1
                dgvKeiyakusha.Rows.Add()
                dgvKeiyakusha.Rows(intRowIndex).Cells("cmbKeiyakusha_Nyukin").Value = dt.Rows(intRowIndex).Item("NYUKIN_ITEM").ToString()
                dgvKeiyakusha.Rows(intRowIndex).Cells("txtKeiyakusha_Seikyugaku").Value = dt.Rows(intRowIndex).Item("SEIKYU_GAKU")

                dgvKeiyakusha.Rows(intRowIndex).Cells("cmbKeiyakusha_Zeikubun").Value = dt.Rows(intRowIndex).Item("TAX_KBN")
                dgvKeiyakusha.Rows(intRowIndex).Cells("cmbKeiyakusha_Zeiritsu").Value = dt.Rows(intRowIndex).Item("TAX_RATE")

                dgvKeiyakusha.Rows(intRowIndex).Cells("txtKeiyakusha_Zeigaku").Value = dt.Rows(intRowIndex).Item("TAX_GAKU")
                dgvKeiyakusha.Rows(intRowIndex).Cells("cmbKeiyakusha_Nyukinkubun").Value = dt.Rows(intRowIndex).Item("NYUKIN_KBN")
                dgvKeiyakusha.Rows(intRowIndex).Cells("cmbKeiyakusha_Seikyutsuki").Value = dt.Rows(intRowIndex).Item("SEIKYU_MONTH_KBN")
                dgvKeiyakusha.Rows(intRowIndex).Cells("txtKeiyakusha_Tsuki").Value = dt.Rows(intRowIndex).Item("MONTH_CNT")

                dgvKeiyakusha.Rows(intRowIndex).Cells("txtKeiyakusha_Seikyu").Value = dt.Rows(intRowIndex).Item("SEIKYUSAKI_ID").ToString()
                dgvKeiyakusha.Rows(intRowIndex).Cells("txtKeiyakusha_Seikyusakimei").Value = dt.Rows(intRowIndex).Item("KYS_MEI")
                ' DEPOSIT_FLG becomes the checkbox value: False when FncConvZeno of it equals 0,
                ' True for any other value.
                dgvKeiyakusha.Rows(intRowIndex).Cells("chkKeiyakusha_Azukari").Value = IIf(com.FncConvZeno(dt.Rows(intRowIndex).Item("DEPOSIT_FLG")) = 0, False, True)
                dgvKeiyakusha.Rows(intRowIndex).Cells("cmbKeiyakusha_Azukari").Value = dt.Rows(intRowIndex).Item("DEPOSIT_KBN")
                ' BIKO is assigned as the raw column value, not through ToString, so a null stays
                ' DBNull in the cell.
                dgvKeiyakusha.Rows(intRowIndex).Cells("txtKeiyakusha_Biko").Value = dt.Rows(intRowIndex).Item("BIKO")

                '月間合計額の計算は以下
                decKeiyakushaGoukeiGaku = decKeiyakushaGoukeiGaku + com.FncConvZeno(dt.Rows(intRowIndex).Item("SEIKYU_GAKU")) _
                                                                  + com.FncConvZeno(dt.Rows(intRowIndex).Item("TAX_GAKU"))

                ' Same index-based editing rule as in the dgvTougetsu loader, applied to positions
                ' 2 to 4 of dgvKeiyakusha.
                If FncConvZeno(dgvKeiyakusha.Rows(intRowIndex).Cells(2).Value).Equals(0) Or FncConvZeno(dgvKeiyakusha.Rows(intRowIndex).Cells(2).Value).Equals(1) Then
                    dgvKeiyakusha.Rows(intRowIndex).Cells(3).ReadOnly = True
                    dgvKeiyakusha.Rows(intRowIndex).Cells(4).ReadOnly = True
                ElseIf FncConvZeno(dgvKeiyakusha.Rows(intRowIndex).Cells(2).Value).Equals(3) Then
                    dgvKeiyakusha.Rows(intRowIndex).Cells(4).ReadOnly = False
                    dgvKeiyakusha.Rows(intRowIndex).Cells(3).ReadOnly = True
                Else
                    dgvKeiyakusha.Rows(intRowIndex).Cells(3).ReadOnly = False
                    dgvKeiyakusha.Rows(intRowIndex).Cells(4).ReadOnly = False
                End If
            Next

            ' Same summing and #,0 formatting as the dgvTougetsu total, written to this grid's own
            ' label.
            lblKeiyaku_Keiyakusha_Goukei.Text = Format(decKeiyakushaGoukeiGaku, "#,0")


            Cursor.Current = System.Windows.Forms.Cursors.Default

            Return True

        Catch ex As Exception
            ' Only the stack trace is logged, with no message box, so the user sees nothing unless
            ' the caller acts on the False result.
            logger.Error(ex.StackTrace)

            Cursor.Current = System.Windows.Forms.Cursors.Default

            Return False
        End Try
    End Function


    ''' <summary>
    ''' 行者の請求入力　取得
    ''' </summary>
    Private Function getKeiyakuSeikyu_Gyosha() As Boolean

        ' Loads dgvGyosha with @NYUKIN_CLASS 32. It has no month columns and instead carries
        ' SEIKYU_EXEC_DATE into txtGyosha_Jikkou.
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            Dim sql As New System.Text.StringBuilder()
            Dim param As DataTable = New DataTable()
            Dim dt As DataTable = New DataTable()
            Dim decGyoushaGoukeiGaku As Decimal
            sql = getKeiyakuSeikyu_Gyosha_SQL()

            param = CreateParamDataTable()
            AddParamDataTable(param, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(param, "@KY_SEQ", SqlDbType.SmallInt, txtKySeq.Text)
            ' The class value is fixed at 32 and does not depend on _isKyRenew.
            AddParamDataTable(param, "@NYUKIN_CLASS", SqlDbType.SmallInt, 32)

            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            dt = GetDataTable(sql.ToString(), param)

            logger.Info(mdlCommandTextWithParameters)

            ' Only dgvGyosha is cleared here, so the row indexes used in the loop line up with the
            ' result rows.
            dgvGyosha.Rows.Clear()

            For intRowIndex As Integer = 0 To dt.Rows.Count - 1 Step 1
                dgvGyosha.Rows.Add()
                dgvGyosha.Rows(intRowIndex).Cells("cmbGyosha_Nyukin").Value = dt.Rows(intRowIndex).Item("NYUKIN_ITEM").ToString()
                dgvGyosha.Rows(intRowIndex).Cells("txtGyosha_Kingaku").Value = dt.Rows(intRowIndex).Item("SEIKYU_GAKU")

                dgvGyosha.Rows(intRowIndex).Cells("cmbGyosha_Zeikubun").Value = dt.Rows(intRowIndex).Item("TAX_KBN")

                dgvGyosha.Rows(intRowIndex).Cells("cmbGyosha_Zeiritsu").Value = dt.Rows(intRowIndex).Item("TAX_RATE")

                dgvGyosha.Rows(intRowIndex).Cells("txtGyosha_Zeigaku").Value = dt.Rows(intRowIndex).Item("TAX_GAKU")
                dgvGyosha.Rows(intRowIndex).Cells("cmbGyosha_Nyukinkubun").Value = dt.Rows(intRowIndex).Item("NYUKIN_KBN")
                ' SEIKYU_EXEC_DATE is assigned as the raw column value, not through ToString, so a
                ' null date stays DBNull in the cell instead of becoming an empty string.
                dgvGyosha.Rows(intRowIndex).Cells("txtGyosha_Jikkou").Value = dt.Rows(intRowIndex).Item("SEIKYU_EXEC_DATE")

                dgvGyosha.Rows(intRowIndex).Cells("txtGyosha_Shiharai").Value = dt.Rows(intRowIndex).Item("SEIKYUSAKI_ID").ToString()
                dgvGyosha.Rows(intRowIndex).Cells("txtGyosha_Shiharaisaki").Value = dt.Rows(intRowIndex).Item("KYS_MEI")

                '月間合計額の計算は以下
                decGyoushaGoukeiGaku = decGyoushaGoukeiGaku + com.FncConvZeno(dt.Rows(intRowIndex).Item("SEIKYU_GAKU")) _
                                                            + com.FncConvZeno(dt.Rows(intRowIndex).Item("TAX_GAKU"))

                ' Same index-based editing rule, applied to positions 2 to 4 of dgvGyosha.
                If FncConvZeno(dgvGyosha.Rows(intRowIndex).Cells(2).Value).Equals(0) Or FncConvZeno(dgvGyosha.Rows(intRowIndex).Cells(2).Value).Equals(1) Then
                    dgvGyosha.Rows(intRowIndex).Cells(3).ReadOnly = True
                    dgvGyosha.Rows(intRowIndex).Cells(4).ReadOnly = True
                ElseIf FncConvZeno(dgvGyosha.Rows(intRowIndex).Cells(2).Value).Equals(3) Then
                    dgvGyosha.Rows(intRowIndex).Cells(4).ReadOnly = False
                    dgvGyosha.Rows(intRowIndex).Cells(3).ReadOnly = True
                Else
                    dgvGyosha.Rows(intRowIndex).Cells(3).ReadOnly = False
                    dgvGyosha.Rows(intRowIndex).Cells(4).ReadOnly = False
                End If
            Next

            ' The total covers every result row of this grid, shown with thousands separators and
            ' no decimal digits.
            lblKeiyaku_Gyosha_Goukei.Text = Format(decGyoushaGoukeiGaku, "#,0")


            Cursor.Current = System.Windows.Forms.Cursors.Default

            Return True

        Catch ex As Exception
            ' Only the stack trace is logged; the False result is the only signal the caller gets.
            logger.Error(ex.StackTrace)

            Cursor.Current = System.Windows.Forms.Cursors.Default

            Return False
        End Try
    End Function

    ''' <summary>
    ''' 次回契約予告　取得
    ''' </summary>
    Private Function getKeiyakuSeikyu_Nyukin_Jikai() As Boolean

        ' Loads dgvJikai with @NYUKIN_CLASS 3, through getKeiyakuSeikyuNext_SQL rather than the
        ' builder the dgvKeiyakusha loader uses with the same class value.
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim sql As New System.Text.StringBuilder()
            Dim param As DataTable = New DataTable()
            Dim dt As DataTable = New DataTable()
            Dim decJikaiSheet_Goukei As Decimal
            sql = getKeiyakuSeikyuNext_SQL()

            param = CreateParamDataTable()
            AddParamDataTable(param, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(param, "@KY_SEQ", SqlDbType.SmallInt, txtKySeq.Text)
            AddParamDataTable(param, "@NYUKIN_CLASS", SqlDbType.SmallInt, 3)

            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            dt = GetDataTable(sql.ToString(), param)

            logger.Info(mdlCommandTextWithParameters)

            dgvJikai.Rows.Clear()
            ' dgvKoshin is emptied together with dgvJikai, but this method does not refill it.
            dgvKoshin.Rows.Clear()

            For intRowIndex As Integer = 0 To dt.Rows.Count - 1 Step 1
                dgvJikai.Rows.Add()
                dgvJikai.Rows(intRowIndex).Cells("cmbJikai_Nyukin").Value = dt.Rows(intRowIndex).Item("NYUKIN_ITEM").ToString()
                dgvJikai.Rows(intRowIndex).Cells("txtJikai_Seikyugaku").Value = dt.Rows(intRowIndex).Item("SEIKYU_GAKU")

                dgvJikai.Rows(intRowIndex).Cells("cmbJikai_Zeikubun").Value = dt.Rows(intRowIndex).Item("TAX_KBN")

                dgvJikai.Rows(intRowIndex).Cells("cmbJikai_Zeiritsu").Value = dt.Rows(intRowIndex).Item("TAX_RATE")

                dgvJikai.Rows(intRowIndex).Cells("txtJikai_Zeigaku").Value = dt.Rows(intRowIndex).Item("TAX_GAKU")
                dgvJikai.Rows(intRowIndex).Cells("cmbJikai_Nyukinkubun").Value = dt.Rows(intRowIndex).Item("NYUKIN_KBN")
                dgvJikai.Rows(intRowIndex).Cells("cmbJikai_Seikyutsuki").Value = dt.Rows(intRowIndex).Item("SEIKYU_MONTH_KBN")
                ' MONTH_CNT is copied into the month count column, as in the dgvKeiyakusha loader.
                dgvJikai.Rows(intRowIndex).Cells("txtJikai_Tsuki").Value = dt.Rows(intRowIndex).Item("MONTH_CNT")

                dgvJikai.Rows(intRowIndex).Cells("txtJikai_Seikyu").Value = dt.Rows(intRowIndex).Item("SEIKYUSAKI_ID").ToString()
                dgvJikai.Rows(intRowIndex).Cells("txtJikai_Seikyusaki").Value = dt.Rows(intRowIndex).Item("KYS_MEI")

                '月間合計額の計算は以下
                decJikaiSheet_Goukei = decJikaiSheet_Goukei + com.FncConvZeno(dt.Rows(intRowIndex).Item("SEIKYU_GAKU")) _
                                                            + com.FncConvZeno(dt.Rows(intRowIndex).Item("TAX_GAKU"))

                ' Same index-based editing rule, applied to positions 2 to 4 of dgvJikai.
                If FncConvZeno(dgvJikai.Rows(intRowIndex).Cells(2).Value).Equals(0) Or FncConvZeno(dgvJikai.Rows(intRowIndex).Cells(2).Value).Equals(1) Then
                    dgvJikai.Rows(intRowIndex).Cells(3).ReadOnly = True
                    dgvJikai.Rows(intRowIndex).Cells(4).ReadOnly = True
                ElseIf FncConvZeno(dgvJikai.Rows(intRowIndex).Cells(2).Value).Equals(3) Then
                    dgvJikai.Rows(intRowIndex).Cells(4).ReadOnly = False
                    dgvJikai.Rows(intRowIndex).Cells(3).ReadOnly = True
                Else
                    dgvJikai.Rows(intRowIndex).Cells(3).ReadOnly = False
                    dgvJikai.Rows(intRowIndex).Cells(4).ReadOnly = False
                End If
            Next

            ' The total is formatted like the other three grid totals.
            lblJikai_Goukei.Text = Format(decJikaiSheet_Goukei, "#,0")


            Cursor.Current = System.Windows.Forms.Cursors.Default

            Return True

        Catch ex As Exception
            ' As in the other non-dgvTougetsu loaders, failure is logged without any message to
            ' the user.
            logger.Error(ex.StackTrace)

            Cursor.Current = System.Windows.Forms.Cursors.Default

            Return False
        End Try

    End Function
#End Region


End Class
