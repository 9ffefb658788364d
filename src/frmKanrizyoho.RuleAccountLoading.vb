' Loads setting tables from the database into the form's DataGridViews, and handles a postal-code
' lookup button and phone/FAX validation. Each loader builds SQL text in a StringBuilder and
' passes it to GetDataTable, with a parameter DataTable when it filters. It then logs
' mdlCommandTextWithParameters and clears and refills one grid row by row. The rule loaders take a
' _kbn of 1, 2 or 3 that picks which of three grids to fill; the two master loaders afterwards
' reselect the row that matches lblRow.Text. Every loader shows the wait cursor and returns True
' on success; on any exception it shows message E0028, logs the stack trace, restores the cursor
' and returns False.
Imports System.Data.SqlClient
Imports System.Text

Partial Public Class frmKanrizyoho
    Inherits System.Windows.Forms.Form

#Region "Spread Rule Default:請求"
    ''' <summary>
    ''' Fills one of the three dgvSeikyuNyukinList grids from M_SKRULE_SEIKYU_INIT, chosen by _kbn:
    ''' 1 for _Maitsuki, 2 for _Keiyaku, 3 for _Koshin. Any other _kbn still runs the query and
    ''' clears the selection of all three grids, but touches no rows and returns True.
    ''' </summary>
    Private Function GetRule_Seikyu(ByVal _kbn As Int32) As Boolean
        Dim objMSG As New CommonMsg
        ' The logger is named after the current method, so its entries carry this method's name.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim oSb As New StringBuilder
            Dim DtParam As New DataTable
            Dim oDt As New DataTable

            oSb.Append("SELECT a.* ")
            oSb.Append("FROM M_SKRULE_SEIKYU_INIT a ")
            oSb.Append("LEFT JOIN M_NYUKIN_ITEM b ON a.NYUKIN_ITEM = b.NYUKIN_ITEM ")
            ' The WHERE tests a column of the joined table, so a row with no match in
            ' M_NYUKIN_ITEM has a null SETTEI_KBN and is dropped; only items whose SETTEI_KBN
            ' equals _kbn come back.
            oSb.Append("WHERE b.SETTEI_KBN = @SETTEI_KBN ")

            ' _kbn goes in as an Int parameter rather than being concatenated into the SQL text.
            DtParam = CreateParamDataTable()
            AddParamDataTable(DtParam, "@SETTEI_KBN", SqlDbType.Int, _kbn)

            ' Cursor.Current is put back to Default on both the success path and the error path.
            Cursor.Current = Cursors.WaitCursor
            oDt = GetDataTable(oSb.ToString, DtParam)
            log.Info(mdlCommandTextWithParameters)

            ' A non-empty result replaces the chosen grid's rows, and an empty one only clears
            ' that grid in the Else branch, so rows from an earlier load never remain.
            If oDt.Rows.Count > 0 Then
                Select Case _kbn
                    Case 1
                        dgvSeikyuNyukinList_Maitsuki.Rows.Clear()
                        For i As Int32 = 0 To oDt.Rows.Count - 1
                            ' Rows.Add appends after the Clear, so grid row i pairs with oDt row
                            ' i.
                            dgvSeikyuNyukinList_Maitsuki.Rows.Add()
                            dgvSeikyuNyukinList_Maitsuki.Rows(i).Cells("colNYUKIN_ITEM_Maitsuki").Value = oDt.Rows(i).Item("NYUKIN_ITEM").ToString()
                            ' "#0.##" keeps at least one integer digit and at most two decimals
                            ' and drops trailing zeros: 2.50 shows as "2.5", 3 as "3", 0.5 as
                            ' "0.5".
                            dgvSeikyuNyukinList_Maitsuki.Rows(i).Cells("colSOKIN_RATE_Maitsuki").Value = Format(oDt.Rows(i).Item("SOKIN_RATE"), "#0.##")
                            dgvSeikyuNyukinList_Maitsuki.Rows(i).Cells("colTESURYO_RATE_Maitsuki").Value = Format(oDt.Rows(i).Item("TESURYO_RATE"), "#0.##")
                            ' A flag of 0 becomes False; any non-zero value, e.g. 1 or 2, becomes
                            ' True.
                            dgvSeikyuNyukinList_Maitsuki.Rows(i).Cells("colTAINOU_HOSHO_FLG_Maitsuki").Value = IIf(oDt.Rows(i).Item("TAINOU_HOSHO_FLG") = 0, False, True)
                        Next i
                    ' Same steps as Case 1, written to the _Keiyaku grid and columns.
                    Case 2
                        dgvSeikyuNyukinList_Keiyaku.Rows.Clear()
                        For i As Int32 = 0 To oDt.Rows.Count - 1
                            dgvSeikyuNyukinList_Keiyaku.Rows.Add()
                            dgvSeikyuNyukinList_Keiyaku.Rows(i).Cells("colNYUKIN_ITEM_Keiyaku").Value = oDt.Rows(i).Item("NYUKIN_ITEM").ToString()
                            dgvSeikyuNyukinList_Keiyaku.Rows(i).Cells("colSOKIN_RATE_Keiyaku").Value = Format(oDt.Rows(i).Item("SOKIN_RATE"), "#0.##")
                            dgvSeikyuNyukinList_Keiyaku.Rows(i).Cells("colTESURYO_RATE_Keiyaku").Value = Format(oDt.Rows(i).Item("TESURYO_RATE"), "#0.##")
                            dgvSeikyuNyukinList_Keiyaku.Rows(i).Cells("colTAINOU_HOSHO_FLG_Keiyaku").Value = IIf(oDt.Rows(i).Item("TAINOU_HOSHO_FLG") = 0, False, True)
                        Next i
                    ' Same steps as Case 1, written to the _Koshin grid and columns.
                    Case 3
                        dgvSeikyuNyukinList_Koshin.Rows.Clear()
                        For i As Int32 = 0 To oDt.Rows.Count - 1
                            dgvSeikyuNyukinList_Koshin.Rows.Add()
                            dgvSeikyuNyukinList_Koshin.Rows(i).Cells("colNYUKIN_ITEM_Koshin").Value = oDt.Rows(i).Item("NYUKIN_ITEM").ToString()
                            dgvSeikyuNyukinList_Koshin.Rows(i).Cells("colSOKIN_RATE_Koshin").Value = Format(oDt.Rows(i).Item("SOKIN_RATE"), "#0.##")
                            dgvSeikyuNyukinList_Koshin.Rows(i).Cells("colTESURYO_RATE_Koshin").Value = Format(oDt.Rows(i).Item("TESURYO_RATE"), "#0.##")
                            dgvSeikyuNyukinList_Koshin.Rows(i).Cells("colTAINOU_HOSHO_FLG_Koshin").Value = IIf(oDt.Rows(i).Item("TAINOU_HOSHO_FLG") = 0, False, True)
                        Next i
                End Select
            Else
                Select Case _kbn
                    Case 1
                        dgvSeikyuNyukinList_Maitsuki.Rows.Clear()
                    Case 2
                        dgvSeikyuNyukinList_Keiyaku.Rows.Clear()
                    Case 3
                        dgvSeikyuNyukinList_Koshin.Rows.Clear()
                End Select
            End If
            ' All three grids lose their selection whichever _kbn was loaded, so no row shows as
            ' selected after a reload.
            dgvSeikyuNyukinList_Maitsuki.ClearSelection()
            dgvSeikyuNyukinList_Keiyaku.ClearSelection()
            dgvSeikyuNyukinList_Koshin.ClearSelection()
            Cursor.Current = Cursors.Default
            Return True
        Catch ex As Exception
            ' Rows added before the failure stay in the grid; the caller only sees False.
            objMSG.DispMsg("E0028", _strDefaultFormText, "送金ルール_請求初期マスタの取得")
            log.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same flow as GetRule_Seikyu for the dgvKojoNyukinList grids, reading M_SKRULE_KOUJO_INIT
    ''' filtered directly on its own SETTEI_KBN. Besides copying values, it sets ReadOnly per row on
    ''' the tax rate and tax amount cells according to that row's TAX_KBN.
    ''' </summary>
    Private Function GetRule_Kojo(ByVal _kbn As Int32) As Boolean
        Dim objMSG As New CommonMsg
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim oSb As New StringBuilder
            Dim DtParam As New DataTable
            Dim oDt As New DataTable

            ' cmn is used only to pass the TAX_KBN cell values through FncConvZeno.
            Dim cmn As New Common()

            oSb.Append("SELECT * FROM M_SKRULE_KOUJO_INIT ")
            oSb.Append("WHERE SETTEI_KBN = @SETTEI_KBN")

            DtParam = CreateParamDataTable()
            AddParamDataTable(DtParam, "@SETTEI_KBN", SqlDbType.Int, _kbn)

            Cursor.Current = Cursors.WaitCursor
            oDt = GetDataTable(oSb.ToString, DtParam)
            log.Info(mdlCommandTextWithParameters)

            If oDt.Rows.Count > 0 Then
                Select Case _kbn
                    Case 1
                        dgvKojoNyukinList_Maitsuki.Rows.Clear()
                        For i As Int32 = 0 To oDt.Rows.Count - 1
                            dgvKojoNyukinList_Maitsuki.Rows.Add()
                            dgvKojoNyukinList_Maitsuki.Rows(i).Cells("colKOUJO_ITEM_Maitsuki").Value = oDt.Rows(i).Item("KOUJO_ITEM").ToString()
                            ' KOUJO_GAKU, TAX_KBN and TAX_RATE are copied as raw objects without
                            ' ToString, so a database null stays DBNull in the cell.
                            dgvKojoNyukinList_Maitsuki.Rows(i).Cells("colKOUJO_GAKU_Maitsuki").Value = oDt.Rows(i).Item("KOUJO_GAKU")
                            dgvKojoNyukinList_Maitsuki.Rows(i).Cells("colTAX_KBN_Maitsuki").Value = oDt.Rows(i).Item("TAX_KBN")
                            ' TAX_KBN must already be in its cell at this point, because the
                            ' ReadOnly test below reads the cell, not oDt.
                            dgvKojoNyukinList_Maitsuki.Rows(i).Cells("colTAX_RATE_Maitsuki").Value = oDt.Rows(i).Item("TAX_RATE")
                            ' 消費税関連
                            If cmn.FncConvZeno(dgvKojoNyukinList_Maitsuki.Rows(i).Cells("colTAX_KBN_Maitsuki").Value) = 0 Or cmn.FncConvZeno(dgvKojoNyukinList_Maitsuki.Rows(i).Cells("colTAX_KBN_Maitsuki").Value) = 1 Then
                                ' When FncConvZeno gives 0 or 1, both the rate and the amount
                                ' cells are locked; the Or evaluates both calls.
                                dgvKojoNyukinList_Maitsuki.Rows(i).Cells("colTAX_RATE_Maitsuki").ReadOnly = True
                                dgvKojoNyukinList_Maitsuki.Rows(i).Cells("colTAX_GAKU_Maitsuki").ReadOnly = True
                            ElseIf cmn.FncConvZeno(dgvKojoNyukinList_Maitsuki.Rows(i).Cells("colTAX_KBN_Maitsuki").Value) = 3 Then
                                ' A converted TAX_KBN of 3 unlocks the amount but locks the rate.
                                dgvKojoNyukinList_Maitsuki.Rows(i).Cells("colTAX_GAKU_Maitsuki").ReadOnly = False
                                dgvKojoNyukinList_Maitsuki.Rows(i).Cells("colTAX_RATE_Maitsuki").ReadOnly = True
                            Else
                                ' Any other converted value, e.g. 2, leaves both the rate and the
                                ' amount editable.
                                dgvKojoNyukinList_Maitsuki.Rows(i).Cells("colTAX_RATE_Maitsuki").ReadOnly = False
                                dgvKojoNyukinList_Maitsuki.Rows(i).Cells("colTAX_GAKU_Maitsuki").ReadOnly = False
                            End If
                            ' TAX_GAKU is written after the ReadOnly choice; ReadOnly only blocks
                            ' user edits, so the stored amount is shown even in a locked cell.
                            dgvKojoNyukinList_Maitsuki.Rows(i).Cells("colTAX_GAKU_Maitsuki").Value = oDt.Rows(i).Item("TAX_GAKU")
                        Next i
                    ' Repeats the Case 1 steps, including the TAX_KBN locking, for the _Keiyaku
                    ' grid.
                    Case 2
                        dgvKojoNyukinList_Keiyaku.Rows.Clear()
                        For i As Int32 = 0 To oDt.Rows.Count - 1
                            dgvKojoNyukinList_Keiyaku.Rows.Add()
                            dgvKojoNyukinList_Keiyaku.Rows(i).Cells("colKOUJO_ITEM_Keiyaku").Value = oDt.Rows(i).Item("KOUJO_ITEM").ToString()
                            dgvKojoNyukinList_Keiyaku.Rows(i).Cells("colKOUJO_GAKU_Keiyaku").Value = oDt.Rows(i).Item("KOUJO_GAKU")
                            dgvKojoNyukinList_Keiyaku.Rows(i).Cells("colTAX_KBN_Keiyaku").Value = oDt.Rows(i).Item("TAX_KBN")
                            dgvKojoNyukinList_Keiyaku.Rows(i).Cells("colTAX_RATE_Keiyaku").Value = oDt.Rows(i).Item("TAX_RATE")
                            ' 消費税関連
                            If cmn.FncConvZeno(dgvKojoNyukinList_Keiyaku.Rows(i).Cells("colTAX_KBN_Keiyaku").Value) = 0 Or cmn.FncConvZeno(dgvKojoNyukinList_Keiyaku.Rows(i).Cells("colTAX_KBN_Keiyaku").Value) = 1 Then
                                dgvKojoNyukinList_Keiyaku.Rows(i).Cells("colTAX_RATE_Keiyaku").ReadOnly = True
                                dgvKojoNyukinList_Keiyaku.Rows(i).Cells("colTAX_GAKU_Keiyaku").ReadOnly = True
                            ElseIf cmn.FncConvZeno(dgvKojoNyukinList_Keiyaku.Rows(i).Cells("colTAX_KBN_Keiyaku").Value) = 3 Then
                                dgvKojoNyukinList_Keiyaku.Rows(i).Cells("colTAX_GAKU_Keiyaku").ReadOnly = False
                                dgvKojoNyukinList_Keiyaku.Rows(i).Cells("colTAX_RATE_Keiyaku").ReadOnly = True
                            Else
                                dgvKojoNyukinList_Keiyaku.Rows(i).Cells("colTAX_RATE_Keiyaku").ReadOnly = False
                                dgvKojoNyukinList_Keiyaku.Rows(i).Cells("colTAX_GAKU_Keiyaku").ReadOnly = False
                            End If
                            dgvKojoNyukinList_Keiyaku.Rows(i).Cells("colTAX_GAKU_Keiyaku").Value = oDt.Rows(i).Item("TAX_GAKU")
                        Next i
                    ' Repeats the Case 1 steps, including the TAX_KBN locking, for the _Koshin
                    ' grid.
                    Case 3
                        dgvKojoNyukinList_Koshin.Rows.Clear()
                        For i As Int32 = 0 To oDt.Rows.Count - 1
                            dgvKojoNyukinList_Koshin.Rows.Add()
                            dgvKojoNyukinList_Koshin.Rows(i).Cells("colKOUJO_ITEM_Koshin").Value = oDt.Rows(i).Item("KOUJO_ITEM").ToString()
                            dgvKojoNyukinList_Koshin.Rows(i).Cells("colKOUJO_GAKU_Koshin").Value = oDt.Rows(i).Item("KOUJO_GAKU")
                            dgvKojoNyukinList_Koshin.Rows(i).Cells("colTAX_KBN_Koshin").Value = oDt.Rows(i).Item("TAX_KBN")
                            dgvKojoNyukinList_Koshin.Rows(i).Cells("colTAX_RATE_Koshin").Value = oDt.Rows(i).Item("TAX_RATE")
                            ' 消費税関連
                            If cmn.FncConvZeno(dgvKojoNyukinList_Koshin.Rows(i).Cells("colTAX_KBN_Koshin").Value) = 0 Or cmn.FncConvZeno(dgvKojoNyukinList_Koshin.Rows(i).Cells("colTAX_KBN_Koshin").Value) = 1 Then
                                dgvKojoNyukinList_Koshin.Rows(i).Cells("colTAX_RATE_Koshin").ReadOnly = True
                                dgvKojoNyukinList_Koshin.Rows(i).Cells("colTAX_GAKU_Koshin").ReadOnly = True
                            ElseIf cmn.FncConvZeno(dgvKojoNyukinList_Koshin.Rows(i).Cells("colTAX_KBN_Koshin").Value) = 3 Then
                                dgvKojoNyukinList_Koshin.Rows(i).Cells("colTAX_GAKU_Koshin").ReadOnly = False
                                dgvKojoNyukinList_Koshin.Rows(i).Cells("colTAX_RATE_Koshin").ReadOnly = True
                            Else
                                dgvKojoNyukinList_Koshin.Rows(i).Cells("colTAX_RATE_Koshin").ReadOnly = False
                                dgvKojoNyukinList_Koshin.Rows(i).Cells("colTAX_GAKU_Koshin").ReadOnly = False
                            End If
                            dgvKojoNyukinList_Koshin.Rows(i).Cells("colTAX_GAKU_Koshin").Value = oDt.Rows(i).Item("TAX_GAKU")
                        Next i
                End Select
            Else
                Select Case _kbn
                    Case 1
                        dgvKojoNyukinList_Maitsuki.Rows.Clear()
                    Case 2
                        dgvKojoNyukinList_Keiyaku.Rows.Clear()
                    Case 3
                        dgvKojoNyukinList_Koshin.Rows.Clear()
                End Select
            End If
            ' Selection is cleared on all three grids whichever _kbn was loaded.
            dgvKojoNyukinList_Maitsuki.ClearSelection()
            dgvKojoNyukinList_Keiyaku.ClearSelection()
            dgvKojoNyukinList_Koshin.ClearSelection()
            Cursor.Current = Cursors.Default
            Return True
        Catch ex As Exception
            ' As in GetRule_Seikyu, rows added before the failure are kept and only False reports
            ' it.
            objMSG.DispMsg("E0028", _strDefaultFormText, "送金ルール_控除初期マスタの取得")
            log.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
            Return False
        End Try
    End Function
#End Region

#Region "総合口座振込マスタ"
    ''' <summary>
    ''' Reloads dgvSokinsakiList with every row of M_KOUZA_FURIKOMI, unfiltered, then restores the
    ''' current row from lblRow.Text. Unlike the rule loaders it is Public and calls
    ''' CreateCustomLog(_log4netLogName) before getting its logger.
    ''' </summary>
    Public Function GetSogo_Koza() As Boolean
        Dim objMSG As New CommonMsg
        CreateCustomLog(_log4netLogName)
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim oSb As New StringBuilder
            Dim oDt As New DataTable

            oSb.Append("SELECT a.*, b.KBN_MEI AS FURIKOMISAKI, c.KBN_MEI AS TESURYO_PAY ")
            oSb.Append("FROM M_KOUZA_FURIKOMI a ")
            ' Each M_KBN lookup is narrowed to one KBN_KIND inside a subquery before joining, so a
            ' KBN_CD used under both kinds cannot pick up the other kind's name. The LEFT JOINs
            ' keep transfer rows whose code has no name, leaving FURIKOMISAKI or TESURYO_PAY null.
            oSb.Append("LEFT JOIN (SELECT KBN_CD, KBN_MEI FROM M_KBN WHERE KBN_KIND = 27) b ON a.FURIKOMISAKI_KBN = b.KBN_CD ")
            oSb.Append("LEFT JOIN (SELECT KBN_CD, KBN_MEI FROM M_KBN WHERE KBN_KIND = 28) c ON a.TESURYO_PAY_KBN = c.KBN_CD")

            Cursor.Current = Cursors.WaitCursor
            ' No parameter table is passed, since this query has no filter value.
            oDt = GetDataTable(oSb.ToString)
            log.Info(mdlCommandTextWithParameters)

            If oDt.Rows.Count > 0 Then
                dgvSokinsakiList.Rows.Clear()
                For i As Int32 = 0 To oDt.Rows.Count - 1
                    dgvSokinsakiList.Rows.Add()
                    ' FURIKOMISAKI is copied without ToString, so a missing name stays DBNull
                    ' here, while the other columns turn null into an empty string.
                    dgvSokinsakiList.Rows(i).Cells("colFURIKOMISAKI").Value = oDt.Rows(i).Item("FURIKOMISAKI")
                    dgvSokinsakiList.Rows(i).Cells("colTESURYO_PAY").Value = oDt.Rows(i).Item("TESURYO_PAY").ToString()
                    dgvSokinsakiList.Rows(i).Cells("colFURIKOMI_CLIENT_CD").Value = oDt.Rows(i).Item("FURIKOMI_CLIENT_CD").ToString()
                    dgvSokinsakiList.Rows(i).Cells("colFURIKOMI_CLIENT_KANA").Value = oDt.Rows(i).Item("FURIKOMI_CLIENT_KANA").ToString()
                    dgvSokinsakiList.Rows(i).Cells("colSEND_FILE_PATH").Value = oDt.Rows(i).Item("SEND_FILE_PATH").ToString()
                    ' The raw FURIKOMISAKI_KBN code is kept alongside the joined name in
                    ' colFURIKOMISAKI.
                    dgvSokinsakiList.Rows(i).Cells("colFURIKOMISAKI_KBN").Value = oDt.Rows(i).Item("FURIKOMISAKI_KBN").ToString()
                Next i
            Else
                dgvSokinsakiList.Rows.Clear()
            End If
            ' A value of -1 means no row to restore. Integer.Parse throws on text that is not a
            ' whole number, which lands in the Catch and returns False after the grid has already
            ' been refilled.
            If Not Integer.Parse(lblRow.Text).Equals(-1) Then
                For i As Int32 = 0 To dgvSokinsakiList.Rows.Count - 1
                    ' The first row whose sixth cell (index 5) equals lblRow.Text wins: text "4"
                    ' picks the first row whose that cell reads "4". If no row matches, no row is
                    ' chosen here.
                    If lblRow.Text = dgvSokinsakiList.Rows(i).Cells(5).Value Then
                        ' The current cell is put in column 0 of the matching row.
                        dgvSokinsakiList.CurrentCell = dgvSokinsakiList.Item(0, i)
                        Exit For
                    End If
                Next i
            Else
                dgvSokinsakiList.ClearSelection()
            End If
            Cursor.Current = Cursors.Default
            Return True
        Catch ex As Exception
            objMSG.DispMsg("E0028", _strDefaultFormText, "総合口座振込マスタの取得")
            log.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
            Return False
        End Try
    End Function
#End Region

#Region "口座振替情報マスタ"
    ''' <summary>
    ''' Reloads dgvFurikaeInfoList from M_FURIKAE_INFO rows with DFG = 0, joining the M_KBN name for
    ''' FURIKAE_DATE, then restores the current row from lblRow.Text in the same way as
    ''' GetSogo_Koza.
    ''' </summary>
    Public Function GetFurikae_Info() As Boolean
        Dim objMSG As New CommonMsg
        ' com is used only to pass FURIKAE_FEE through FncConvZeno before formatting.
        Dim com As New Common
        CreateCustomLog(_log4netLogName)
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim oSb As New StringBuilder
            Dim oDt As New DataTable

            oSb.Append("SELECT ")
            oSb.Append("a.FURIKAE_INFO_ID ")
            oSb.Append(", a.FURIKAE_INFO_MEI ")
            oSb.Append(", a.FURIKAE_INFO_MEI_KANA ")
            oSb.Append(", a.SEND_FILE_MEI ")
            oSb.Append(", a.RCV_FILE_MEI ")
            oSb.Append(", a.ITKS_CD ")
            oSb.Append(", a.ITKS_MEI_KANA ")
            oSb.Append(", b.KBN_MEI AS FURIKAE_DATE ")
            oSb.Append(", a.FURIKAE_FEE ")
            oSb.Append("FROM M_FURIKAE_INFO a ")
            ' The literal 12 here and the 0 below are concatenated into the SQL text as "12" and
            ' "0"; the query runs with no parameter table.
            oSb.Append("LEFT JOIN M_KBN b ON a.FURIKAE_DATE = b.KBN_CD AND b.KBN_KIND = " & 12)
            ' Only rows whose DFG is 0 are listed.
            oSb.Append(" WHERE a.DFG = " & 0)

            Cursor.Current = Cursors.WaitCursor
            oDt = GetDataTable(oSb.ToString)
            log.Info(mdlCommandTextWithParameters)

            If oDt.Rows.Count > 0 Then
                dgvFurikaeInfoList.Rows.Clear()
                For i As Int32 = 0 To oDt.Rows.Count - 1
                    dgvFurikaeInfoList.Rows.Add()
                    ' FURIKAE_INFO_ID is stored as the raw value, not as a string.
                    dgvFurikaeInfoList.Rows(i).Cells("colFURIKAE_INFO_ID").Value = oDt.Rows(i).Item("FURIKAE_INFO_ID")
                    dgvFurikaeInfoList.Rows(i).Cells("colFURIKAE_INFO_MEI").Value = oDt.Rows(i).Item("FURIKAE_INFO_MEI").ToString()
                    dgvFurikaeInfoList.Rows(i).Cells("colFURIKAE_INFO_MEI_KANA").Value = oDt.Rows(i).Item("FURIKAE_INFO_MEI_KANA").ToString()
                    dgvFurikaeInfoList.Rows(i).Cells("colSEND_FILE_MEI").Value = oDt.Rows(i).Item("SEND_FILE_MEI").ToString()
                    dgvFurikaeInfoList.Rows(i).Cells("colRCV_FILE_MEI").Value = oDt.Rows(i).Item("RCV_FILE_MEI").ToString()
                    dgvFurikaeInfoList.Rows(i).Cells("colITKS_CD").Value = oDt.Rows(i).Item("ITKS_CD").ToString()
                    dgvFurikaeInfoList.Rows(i).Cells("colITKS_MEI_KANA").Value = oDt.Rows(i).Item("ITKS_MEI_KANA").ToString()
                    ' This shows the M_KBN name joined in the query, not the stored code; a code
                    ' with no matching name shows as an empty string.
                    dgvFurikaeInfoList.Rows(i).Cells("colFURIKAE_DATE").Value = oDt.Rows(i).Item("FURIKAE_DATE").ToString()
                    ' A null fee leaves the cell empty. Otherwise "#,0" groups thousands: 1500
                    ' becomes "1,500" and 0 becomes "0".
                    dgvFurikaeInfoList.Rows(i).Cells("colFURIKAE_FEE").Value = IIf(IsDBNull(oDt.Rows(i).Item("FURIKAE_FEE")), "", Format(com.FncConvZeno(oDt.Rows(i).Item("FURIKAE_FEE")), "#,0"))
                Next i
            Else
                dgvFurikaeInfoList.Rows.Clear()
            End If
            If Not Integer.Parse(lblRow.Text).Equals(-1) Then
                For i As Int32 = 0 To dgvFurikaeInfoList.Rows.Count - 1
                    ' Here the match uses the first cell (index 0), unlike the sixth cell used in
                    ' GetSogo_Koza.
                    If lblRow.Text = dgvFurikaeInfoList.Rows(i).Cells(0).Value Then
                        dgvFurikaeInfoList.CurrentCell = dgvFurikaeInfoList.Item(0, i)
                        Exit For
                    End If
                Next i
            Else
                dgvFurikaeInfoList.ClearSelection()
            End If
            Cursor.Current = Cursors.Default
            Return True
        Catch ex As Exception
            objMSG.DispMsg("E0028", _strDefaultFormText, "口座振替情報マスタの取得")
            log.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
            Return False
        End Try
    End Function
#End Region

#Region "郵便番号検索ヘルプ"
    ''' <summary>
    ''' 郵便番号検索ヘルプイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub BtnPostal_Click(sender As Object, e As EventArgs) Handles btnPostal.Click
        ' When ShowPostal is already True, no second lookup window is opened.
        If Not ShowPostal Then
            ' frmPostal receives this form and -1; Owner = Me keeps the new window above this
            ' form.
            Dim frm As New frmPostal(Me, -1) With {.Owner = Me}
            ' Show is modeless, so control returns at once and the next line disables this form
            ' while the postal window stays usable.
            frm.Show()
            frm.Activate()
        End If
        ' The form is disabled on both paths, including when ShowPostal was already True; this
        ' method never re-enables it.
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' Plain accessor over _ShowPostal with no side effects; being Public, code outside this form
    ''' can read and set it.
    ''' </summary>
    Public Property ShowPostal() As Boolean
        Get
            Return _ShowPostal
        End Get
        Set(value As Boolean)
            _ShowPostal = value
        End Set
    End Property
#End Region

#Region "Validating"
    ''' <summary>
    ''' Checks txtTEL with Common.IsValidTelNumber when it is validated; on failure it shows E0103
    ''' with the field label, selects the text and puts focus back on the box.
    ''' </summary>
    Private Sub txtTEL_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtTEL.Validating
        Dim objCmn As New Common
        Dim objMSG As New CommonMsg
        If Not objCmn.IsValidTelNumber(txtTEL.Text) Then
            objMSG.DispMsg("E0103", _strDefaultFormText, "電話番号")
            ' Selecting all the text lets the user type straight over the rejected value.
            txtTEL.SelectAll()
            txtTEL.Focus()
            ' TEL, FAX and the postal code each keep their own flag, and _isValidationFailed stays
            ' True while any of them has failed. e.Cancel is left unchanged.
            _isTelFailed = True
        Else
            _isTelFailed = False
        End If
        _isValidationFailed = _isPostCdFailed OrElse _isTelFailed OrElse _isFaxFailed
    End Sub

    ''' <summary>
    ''' Mirrors txtTEL_Validating for txtFAX and records the result in _isFaxFailed.
    ''' </summary>
    Private Sub TxtFAX_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtFAX.Validating
        Dim objCmn As New Common
        Dim objMSG As New CommonMsg
        If Not objCmn.IsValidTelNumber(txtFAX.Text) Then
            objMSG.DispMsg("E0103", _strDefaultFormText, "FAX")
            txtFAX.SelectAll()
            txtFAX.Focus()
            ' A valid FAX clears only its own flag, so a failure recorded for TEL is kept.
            _isFaxFailed = True
        Else
            _isFaxFailed = False
        End If
        ' The combined flag is rebuilt from all three flags every time, so the order in which the
        ' fields are validated does not change its value.
        _isValidationFailed = _isPostCdFailed OrElse _isTelFailed OrElse _isFaxFailed
    End Sub
#End Region

End Class
