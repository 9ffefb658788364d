' Loads one contract's billing lines, owner billing and deduction lines, and deposit items into
' the form's grids, keyed by the contract ID and sequence typed in txtKeiyaku_id and txtKy_seq.
' Each loader builds a parameterised SQL string, fetches it through GetDataTable and copies the
' rows cell by cell into a DataGridView. It returns True on success, or shows message E0028 and
' returns False when an exception occurs. getHosho calls getSokin and getAzukariGaku once per
' deposit row, so each grid row gets a remittance amount and an owner-held amount.
' getYanushiSeikyu and getYanushiKoujo share dgvYanushi, and each clears it only when its own
' query returns rows.
Imports System.Text
Imports log4net

Partial Public Class frmKaiyakuEnt
    Inherits System.Windows.Forms.Form

#Region "変数定義"
    '初期表示時の画面のタイトル
    'メッセージクラス
#End Region

#Region "設定メソッド"
    ''' <summary>
    ''' 家主への預り敷金・保証金情報を取得する
    ''' </summary>
    ''' <returns>True:正常終了　False:異常終了</returns>
    ''' <remarks></remarks>
    Private Function getHosho() As Boolean

        ' Each method names its logger after itself through reflection, so the log shows which
        ' loader wrote each line.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim mSb As New System.Text.StringBuilder
            Dim mDT As DataTable = New DataTable
            Dim hDt As DataTable = New DataTable
            Dim sknDt As DataTable = New DataTable
            Dim azukariDt As DataTable = New DataTable


            ' The comma-listed tables act as inner joins. A deposit item appears only if it has an
            ' M_NYUKIN_ITEM entry, a T_SEIKYU row for the same contract and sequence, and a
            ' T_SEIKYUM line for the same item.
            mSb.Append("SELECT ")
            mSb.Append("       NYUKIN_ITEM_MEI ")
            mSb.Append("      ,T_KEIYAKU_SEIKYU.NYUKIN_ITEM ")
            ' Tax is added through ISNULL, so a missing tax still yields the base amount. For
            ' example, SEIKYU_GAKU 100000 with TAX_GAKU NULL gives 100000, and with TAX_GAKU 10000
            ' gives 110000. A NULL SEIKYU_GAKU still gives NULL.
            mSb.Append("      ,T_SEIKYUM.SEIKYU_GAKU + ISNULL(T_SEIKYUM.TAX_GAKU,0) AS SEIKYU_GAKU ")
            mSb.Append("      ,T_KEIYAKU_SEIKYU.KEIYAKU_ID ")
            mSb.Append("      ,T_SEIKYUM.SEIKYU_ID ")
            mSb.Append(" FROM T_KEIYAKU_SEIKYU ")
            mSb.Append("     ,M_NYUKIN_ITEM ")
            mSb.Append("     ,T_SEIKYU ")
            mSb.Append("     ,T_SEIKYUM ")
            mSb.Append("WHERE T_KEIYAKU_SEIKYU.KEIYAKU_ID  = @KEIYAKU_ID")
            mSb.Append("  AND T_KEIYAKU_SEIKYU.KY_SEQ      = @KY_SEQ")
            ' The flag and kind are literals joined into the text rather than parameters; the same
            ' literal 200 is used as DEPOSIT_TARGET in getAzukariGaku.
            mSb.Append("  AND DEPOSIT_FLG = " & 1)
            mSb.Append("  AND DEPOSIT_KBN = " & 200)
            mSb.Append("  AND T_KEIYAKU_SEIKYU.NYUKIN_ITEM = M_NYUKIN_ITEM.NYUKIN_ITEM ")
            mSb.Append("  AND T_KEIYAKU_SEIKYU.KEIYAKU_ID  = T_SEIKYU.KEIYAKU_ID ")
            mSb.Append("  AND T_KEIYAKU_SEIKYU.KY_SEQ      = T_SEIKYU.KY_SEQ ")
            mSb.Append("  AND T_SEIKYU.SEIKYU_ID           = T_SEIKYUM.SEIKYU_ID ")
            mSb.Append("  AND T_KEIYAKU_SEIKYU.NYUKIN_ITEM = T_SEIKYUM.NYUKIN_ITEM ")

            ' The parameter names added here must match the @KEIYAKU_ID and @KY_SEQ placeholders
            ' in the text above.
            mDT = CreateParamDataTable()
            AddParamDataTable(mDT, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(mDT, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)

            'カーソルを矢印付き砂時計にする
            Cursor.Current = Cursors.WaitCursor

            hDt = GetDataTable(mSb.ToString, mDT)
            log.Info(mdlCommandTextWithParameters)

            If hDt.Rows.Count > 0 Then
                Me.dgvAzukarihosho.Enabled = True
            Else
                Me.dgvAzukarihosho.Enabled = False
            End If

            ' Rows(i) is the row added in the same pass only when dgvAzukarihosho holds no rows on
            ' entry, because nothing in this method clears it.
            For i As Integer = 0 To hDt.Rows.Count - 1

                Me.dgvAzukarihosho.Rows.Add()
                Me.dgvAzukarihosho.Rows(i).Cells("colNyukin_Azukarihosho").Value = hDt.Rows(i)("NYUKIN_ITEM_MEI")
                Me.dgvAzukarihosho.Rows(i).Cells("colSeikyugaku_Azukarihosho").Value = hDt.Rows(i)("SEIKYU_GAKU")

                '送金額を取得
                sknDt = getSokin(hDt.Rows(i))

                ' getSokin returns an empty table when its own query fails, so a failed lookup and
                ' a missing remittance both show a blank cell. When several rows match, only the
                ' first SOKIN_GAKU is shown.
                If sknDt.Rows.Count >= 1 Then
                    Me.dgvAzukarihosho.Rows(i).Cells("colHenkingaku_Azukarihosho").Value = sknDt.Rows(0)("SOKIN_GAKU")
                Else
                    Me.dgvAzukarihosho.Rows(i).Cells("colHenkingaku_Azukarihosho").Value = ""
                End If

                '家主の預り額を取得
                azukariDt = getAzukariGaku(hDt.Rows(i))

                ' The owner-held amount follows the same pattern: the first DEPOSIT_GAKU, or an
                ' empty string when getAzukariGaku finds nothing or fails.
                If azukariDt.Rows.Count >= 1 Then
                    Me.dgvAzukarihosho.Rows(i).Cells("colYanushiazukari_Azukarihosho").Value = azukariDt.Rows(0)("DEPOSIT_GAKU")
                Else
                    Me.dgvAzukarihosho.Rows(i).Cells("colYanushiazukari_Azukarihosho").Value = ""
                End If

            Next

            'カーソルを元に戻す
            Cursor.Current = Cursors.Default

            ' True is returned even if some per-row lookups failed, because getSokin and
            ' getAzukariGaku report their own errors and return tables instead of throwing.
            Return True
        Catch ex As Exception
            'メッセージを表示する
            comMsg.DispMsg("E0028", _strDefaultFormText, "家主の預り敷金・保証金情報表示")

            'ログ出力
            log.Error(ex.StackTrace)

            'カーソルを元に戻す
            Cursor.Current = Cursors.Default

            Return False
        End Try

    End Function

    ''' <summary>
    ''' 契約の送金額を取得する
    ''' </summary>
    ''' <param name="_Dr">送金額を取得する請求項目</param>
    ''' <returns>送金額を取得した結果</returns>
    ''' <remarks></remarks>
    Private Function getSokin(_Dr As DataRow) As DataTable
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' mDT is created before the Try so the Return after End Try still has a table to hand
        ' back, an empty one if GetDataTable threw.
        Dim mDT As New DataTable

        Try
            Dim mSb As New System.Text.StringBuilder
            Dim dt As DataTable = New DataTable

            mSb.Append("SELECT SOKIN_GAKU ")
            mSb.Append(" FROM T_SOKINM ")
            ' The remittance line is tied to one billed item by matching the billing row's
            ' SEIKYU_ID, the literal source kind 1, and the row's NYUKIN_ITEM.
            mSb.Append("WHERE SAKUSEI_MOTO_ID  = @SAKUSEI_MOTO_ID")
            mSb.Append("  AND SAKUSEI_MOTO_KBN = " & 1)
            mSb.Append("  AND NYUKIN_ITEM = @NYUKIN_ITEM")

            dt = CreateParamDataTable()
            AddParamDataTable(dt, "@SAKUSEI_MOTO_ID", SqlDbType.Int, _Dr("SEIKYU_ID"))
            AddParamDataTable(dt, "@NYUKIN_ITEM", SqlDbType.SmallInt, _Dr("NYUKIN_ITEM"))

            mDT = GetDataTable(mSb.ToString, dt)
            log.Info(mdlCommandTextWithParameters)

        Catch ex As Exception
            'メッセージを表示する
            comMsg.DispMsg("E0028", _strDefaultFormText, "送金金額の取得")

            'ログ出力
            log.Error(ex.StackTrace)

            'カーソルを元に戻す
            Cursor.Current = Cursors.Default

        End Try
        Return mDT
    End Function

    ''' <summary>
    ''' 家主の預り額を取得する
    ''' </summary>
    ''' <param name="_Dr">預り額を取得する請求項目</param>
    ''' <returns>家主の預り額を取得した結果</returns>
    ''' <remarks></remarks>
    Private Function getAzukariGaku(_Dr As DataRow) As DataTable
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim mDT As New DataTable

        Try
            Dim mSb As New System.Text.StringBuilder
            Dim dt As DataTable = New DataTable

            ' Filtered by the row's item, so each deposit row receives its own amount.
            mSb.Append("SELECT DEPOSIT_GAKU ")
            mSb.Append(" FROM T_DEPOSIT_HIST ")
            mSb.Append("WHERE KEIYAKU_ID = @KEIYAKU_ID")
            mSb.Append("  AND KY_SEQ     = @KY_SEQ")
            mSb.Append("  AND DEPOSIT_TARGET = " & 200)
            mSb.Append("  AND NYUKIN_ITEM = @NYUKIN_ITEM")

            dt = CreateParamDataTable()
            ' KEIYAKU_ID and NYUKIN_ITEM come from the row, but KY_SEQ comes from txtKy_seq
            ' because getHosho's query does not select KY_SEQ. It is the same textbox value
            ' getHosho filtered on.
            AddParamDataTable(dt, "@KEIYAKU_ID", SqlDbType.Int, _Dr("KEIYAKU_ID"))
            AddParamDataTable(dt, "@NYUKIN_ITEM", SqlDbType.SmallInt, _Dr("NYUKIN_ITEM"))
            AddParamDataTable(dt, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)

            mDT = GetDataTable(mSb.ToString, dt)
            log.Info(mdlCommandTextWithParameters)

        Catch ex As Exception
            'メッセージを表示する
            comMsg.DispMsg("E0028", _strDefaultFormText, "預かり金の取得")

            'ログ出力
            log.Error(ex.StackTrace)

            'カーソルを元に戻す
            Cursor.Current = Cursors.Default

        End Try
        Return mDT
    End Function

    ''' <summary>
    ''' 請求情報を取得する
    ''' </summary>
    ''' <returns>True:正常終了　False:異常終了</returns>
    ''' <remarks></remarks>
    Private Function getSeikyu() As Boolean
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim mSb As New System.Text.StringBuilder
            Dim dt As DataTable = New DataTable
            Dim mDT As DataTable = New DataTable

            ' Selects billing lines with SAKUSEI_MOTO_FUNC 3 for the contract. The LEFT JOIN binds
            ' to T_SEIKYUM, so a line whose SEIKYUSAKI_ID has no M_KYS entry still appears, with a
            ' NULL KYS_MEI.
            mSb.Append("SELECT NYUKIN_ITEM,SEIKYU_GAKU,TAX_KBN,TAX_RATE,TAX_GAKU,NYUKIN_KBN,SEIKYUSAKI_ID,KYS_MEI,SEIKYU_DATE ")
            mSb.Append(" FROM T_SEIKYU ,T_SEIKYUM ")
            mSb.Append(" LEFT JOIN M_KYS ON T_SEIKYUM.SEIKYUSAKI_ID = M_KYS.KYS_ID ")
            mSb.Append("WHERE KEIYAKU_ID   = @KEIYAKU_ID")
            mSb.Append("  AND KY_SEQ       = @KY_SEQ")
            mSb.Append("  AND SAKUSEI_MOTO_FUNC = " & 3)
            mSb.Append("  AND T_SEIKYU.SEIKYU_ID = T_SEIKYUM.SEIKYU_ID")

            dt = CreateParamDataTable()
            AddParamDataTable(dt, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(dt, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)

            'カーソルを矢印付き砂時計にする
            Cursor.Current = Cursors.WaitCursor

            mDT = GetDataTable(mSb.ToString, dt)
            log.Info(mdlCommandTextWithParameters)

            For i As Integer = 0 To mDT.Rows.Count - 1

                Me.dgvSeikyu.Rows.Add()
                ' Only the first row's SEIKYU_DATE fills txtSeikyuhi_Keiyaku; later rows' dates
                ' are ignored. Reading Handle forces the control's window handle to exist before
                ' Value is set, and hWnd is not used afterwards.
                If i = 0 Then
                    Dim hWnd As IntPtr = Me.txtSeikyuhi_Keiyaku.Handle
                    Me.txtSeikyuhi_Keiyaku.Value = mDT.Rows(i)("SEIKYU_DATE")
                End If

                ' NYUKIN_ITEM is stored as text, while the other cells keep the raw database
                ' value, DBNull included.
                Me.dgvSeikyu.Rows(i).Cells("colNyukin_Seikyu").Value = mDT.Rows(i)("NYUKIN_ITEM").ToString()
                Me.dgvSeikyu.Rows(i).Cells("colSeikyugaku_Seikyu").Value = mDT.Rows(i)("SEIKYU_GAKU")

                Me.dgvSeikyu.Rows(i).Cells("colZeikubun_Seikyu").Value = mDT.Rows(i)("TAX_KBN")
                Me.dgvSeikyu.Rows(i).Cells("colZeiritsu_Seikyu").Value = mDT.Rows(i)("TAX_RATE")
                Me.dgvSeikyu.Rows(i).Cells("colZeigaku_Seikyu").Value = mDT.Rows(i)("TAX_GAKU")

                Me.dgvSeikyu.Rows(i).Cells("colNyukinkubun_Seikyu").Value = mDT.Rows(i)("NYUKIN_KBN")
                Me.dgvSeikyu.Rows(i).Cells("colSeikyusaki_Seikyu").Value = mDT.Rows(i)("SEIKYUSAKI_ID")
                Me.dgvSeikyu.Rows(i).Cells("colSeikyusakimei_Seikyu").Value = mDT.Rows(i)("KYS_MEI")
                ' The read-only state of cells 3 and 4 depends on FncConvZeno of cell 2. A result
                ' of 0 or 1 locks both, 3 locks cell 3 but leaves cell 4 editable, and any other
                ' result, for example 2, leaves both editable. The indexes are positional, so
                ' reordering the grid's columns changes which cells are affected.
                If FncConvZeno(Me.dgvSeikyu.Rows(i).Cells(2).Value).Equals(0) _
                   Or FncConvZeno(Me.dgvSeikyu.Rows(i).Cells(2).Value).Equals(1) Then
                    Me.dgvSeikyu.Rows(i).Cells(3).ReadOnly = True
                    Me.dgvSeikyu.Rows(i).Cells(4).ReadOnly = True
                ElseIf FncConvZeno(Me.dgvSeikyu.Rows(i).Cells(2).Value).Equals(3) Then
                    Me.dgvSeikyu.Rows(i).Cells(4).ReadOnly = False
                    Me.dgvSeikyu.Rows(i).Cells(3).ReadOnly = True
                Else
                    Me.dgvSeikyu.Rows(i).Cells(3).ReadOnly = False
                    Me.dgvSeikyu.Rows(i).Cells(4).ReadOnly = False
                End If
            Next

            'カーソルを元に戻す
            Cursor.Current = Cursors.Default

            Return True
        Catch ex As Exception
            'メッセージを表示する
            comMsg.DispMsg("E0028", _strDefaultFormText, "請求情報表示")

            'ログ出力
            log.Error(ex.StackTrace)

            'カーソルを元に戻す
            Cursor.Current = Cursors.Default

            Return False
        End Try

    End Function


    ''' <summary>
    ''' 家主請求控除情報を取得する
    ''' </summary>
    ''' <returns>True:正常終了　False:異常終了</returns>
    ''' <remarks></remarks>
    Private Function getYanushiSeikyu() As Boolean
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            '家主に関する請求情報の取得
            Dim mSb As New System.Text.StringBuilder
            Dim dt As System.Data.DataTable = New System.Data.DataTable
            Dim mDT As System.Data.DataTable = New System.Data.DataTable

            mSb.Append("SELECT ")
            mSb.Append(" NYUKIN_ITEM ")
            mSb.Append(",SEIKYU_GAKU ")
            mSb.Append(",TAX_KBN ")
            mSb.Append(",TAX_RATE ")
            mSb.Append(",TAX_GAKU  ")
            mSb.Append(",NYUKIN_KBN ")
            mSb.Append(",SEIKYUSAKI_ID ")
            ' MEISHO takes its name according to SEIKYU_KBN: 200 reads OWNER_MEI from M_OWNER, 310
            ' reads KANREN_GYS_MEI from M_KANREN_GYS, and any other value gives NULL. Both masters
            ' are joined on the same SEIKYUSAKI_ID, so the CASE decides which lookup counts.
            mSb.Append(",CASE SEIKYU_KBN WHEN " & 200 & " THEN OWNER_MEI WHEN " & 310 & " THEN KANREN_GYS_MEI END AS MEISHO ")
            ' The date is aliased HIDUKE so that this query and getYanushiKoujo's expose the same
            ' column name.
            mSb.Append(",SEIKYU_DATE AS HIDUKE")
            mSb.Append(" FROM T_OWNER_SEIKYU,T_OWNER_SEIKYUM ")
            mSb.Append(" LEFT JOIN M_OWNER ON T_OWNER_SEIKYUM.SEIKYUSAKI_ID = M_OWNER.OWNER_ID ")
            mSb.Append(" LEFT JOIN M_KANREN_GYS ON T_OWNER_SEIKYUM.SEIKYUSAKI_ID = M_KANREN_GYS.KANREN_GYS_ID ")
            mSb.Append("WHERE KEIYAKU_ID = @KEIYAKU_ID")
            mSb.Append("  AND KY_SEQ     = @KY_SEQ    ")
            mSb.Append("  AND T_OWNER_SEIKYU.OWNER_SEIKYU_ID = T_OWNER_SEIKYUM.OWNER_SEIKYU_ID")

            dt = CreateParamDataTable()
            AddParamDataTable(dt, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(dt, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)

            'カーソルを矢印付き砂時計にする
            Cursor.Current = Cursors.WaitCursor

            mDT = GetDataTable(mSb.ToString, dt)
            log.Info(mdlCommandTextWithParameters)

            ' The grid and rbSeikyu change only when rows exist, so an empty result leaves
            ' whatever dgvYanushi already shows. getYanushiKoujo also clears dgvYanushi on a
            ' non-empty result, so when both find rows, the later call replaces the earlier call's
            ' lines.
            If mDT.Rows.Count > 0 Then
                dgvYanushi.Rows.Clear()
                Me.rbSeikyu.Checked = True
            End If

            For i As Integer = 0 To mDT.Rows.Count - 1

                If i = 0 Then
                    Dim hWnd As IntPtr = Me.txtSeikyuhi.Handle
                    ' HIDUKE goes through Date.Parse. A value that cannot be read as a date throws
                    ' here, before any row is added, and the method returns False after the
                    ' message.
                    Me.txtSeikyuhi.Value = Date.Parse(mDT.Rows(i)("HIDUKE"))

                End If

                Me.dgvYanushi.Rows.Add()

                Me.dgvYanushi.Rows(i).Cells("colNyukin_Yanushi").Value = mDT.Rows(i)("NYUKIN_ITEM").ToString()
                Me.dgvYanushi.Rows(i).Cells("colSeikyugaku_Yanushi").Value = mDT.Rows(i)("SEIKYU_GAKU")

                Me.dgvYanushi.Rows(i).Cells("colZeikubun_Yanushi").Value = mDT.Rows(i)("TAX_KBN")
                Me.dgvYanushi.Rows(i).Cells("colZeiritsu_Yanushi").Value = mDT.Rows(i)("TAX_RATE")
                Me.dgvYanushi.Rows(i).Cells("colZeigaku_Yanushi").Value = mDT.Rows(i)("TAX_GAKU")

                Me.dgvYanushi.Rows(i).Cells("colNyukinkubun_Yanushi").Value = mDT.Rows(i)("NYUKIN_KBN")
                Me.dgvYanushi.Rows(i).Cells("colSeikyusaki_Yanushi").Value = mDT.Rows(i)("SEIKYUSAKI_ID")
                Me.dgvYanushi.Rows(i).Cells("colSeikyusakimei_Yanushi").Value = mDT.Rows(i)("MEISHO")
                ' This uses the same lock rule as dgvSeikyu: a result of 0 or 1 locks cells 3 and
                ' 4, 3 locks only cell 3, and anything else leaves both editable.
                If FncConvZeno(Me.dgvYanushi.Rows(i).Cells(2).Value).Equals(0) _
                   Or FncConvZeno(Me.dgvYanushi.Rows(i).Cells(2).Value).Equals(1) Then
                    Me.dgvYanushi.Rows(i).Cells(3).ReadOnly = True
                    Me.dgvYanushi.Rows(i).Cells(4).ReadOnly = True
                ElseIf FncConvZeno(Me.dgvYanushi.Rows(i).Cells(2).Value).Equals(3) Then
                    Me.dgvYanushi.Rows(i).Cells(4).ReadOnly = False
                    Me.dgvYanushi.Rows(i).Cells(3).ReadOnly = True
                Else
                    Me.dgvYanushi.Rows(i).Cells(3).ReadOnly = False
                    Me.dgvYanushi.Rows(i).Cells(4).ReadOnly = False
                End If


            Next

            'カーソルを元に戻す
            Cursor.Current = Cursors.Default

            Return True
        Catch ex As Exception
            'メッセージを表示する
            comMsg.DispMsg("E0028", _strDefaultFormText, "家主請求控除情報表示")

            'ログ出力
            log.Error(ex.StackTrace)

            'カーソルを元に戻す
            Cursor.Current = Cursors.Default

            Return False
        End Try

    End Function

    ''' <summary>
    ''' 家主控除情報を取得する
    ''' </summary>
    ''' <returns>True:正常終了　False:異常終了</returns>
    ''' <remarks></remarks>
    Private Function getYanushiKoujo() As Boolean
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            '家主に関する控除情報の取得
            Dim mSb As New System.Text.StringBuilder
            Dim dt As System.Data.DataTable = New System.Data.DataTable
            Dim mDT As System.Data.DataTable = New System.Data.DataTable

            mSb.Append("SELECT ")
            ' Deduction columns are renamed to the billing query's names, and NYUKIN_KBN is a NULL
            ' placeholder. This lets the loop below fill dgvYanushi with the same column names
            ' getYanushiSeikyu uses.
            mSb.Append(" KOUJO_ITEM AS NYUKIN_ITEM ")
            mSb.Append(",KOUJO_GAKU AS SEIKYU_GAKU ")
            mSb.Append(",TAX_KBN ")
            mSb.Append(",TAX_RATE ")
            mSb.Append(",TAX_GAKU ")
            mSb.Append(",NULL AS NYUKIN_KBN ")
            mSb.Append(",KOUJOSAKI_ID AS SEIKYUSAKI_ID ")
            ' The name is chosen as in the billing query, keyed on KOUJO_KBN: 200 takes the owner
            ' name, 310 the KANREN_GYS name, and anything else NULL.
            mSb.Append(",CASE KOUJO_KBN WHEN " & 200 & " THEN OWNER_MEI WHEN " & 310 & " THEN KANREN_GYS_MEI END AS MEISHO ")
            mSb.Append(",KOUJO_DATE AS HIDUKE ")
            ' No header table is joined here; T_OWNER_KOUJO rows are read directly by contract and
            ' sequence.
            mSb.Append("FROM T_OWNER_KOUJO ")
            mSb.Append(" LEFT JOIN M_OWNER ON T_OWNER_KOUJO.KOUJOSAKI_ID = M_OWNER.OWNER_ID ")
            mSb.Append(" LEFT JOIN M_KANREN_GYS ON T_OWNER_KOUJO.KOUJOSAKI_ID = M_KANREN_GYS.KANREN_GYS_ID ")
            mSb.Append("WHERE KEIYAKU_ID = @KEIYAKU_ID ")
            mSb.Append("  AND KY_SEQ     = @KY_SEQ    ")

            dt = CreateParamDataTable()
            AddParamDataTable(dt, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(dt, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)

            'カーソルを矢印付き砂時計にする
            Cursor.Current = Cursors.WaitCursor

            mDT = GetDataTable(mSb.ToString, dt)
            log.Info(mdlCommandTextWithParameters)

            ' Rows are present, so this selects rbKozyo and empties dgvYanushi, which discards any
            ' billing lines getYanushiSeikyu put there earlier.
            If mDT.Rows.Count > 0 Then
                Me.rbKozyo.Checked = True
                dgvYanushi.Rows.Clear()
            End If

            For i As Integer = 0 To mDT.Rows.Count - 1

                If i = 0 Then
                    Dim hWnd As IntPtr = Me.txtKozyohi.Handle
                    ' The first deduction row's date sets txtKozyohi, after Handle is read to
                    ' create the control's window handle.
                    Me.txtKozyohi.Value = Date.Parse(mDT.Rows(i)("HIDUKE"))

                End If


                Me.dgvYanushi.Rows.Add()

                Me.dgvYanushi.Rows(i).Cells("colNyukin_Yanushi").Value = mDT.Rows(i)("NYUKIN_ITEM").ToString()
                Me.dgvYanushi.Rows(i).Cells("colSeikyugaku_Yanushi").Value = mDT.Rows(i)("SEIKYU_GAKU")

                Me.dgvYanushi.Rows(i).Cells("colZeikubun_Yanushi").Value = mDT.Rows(i)("TAX_KBN")
                Me.dgvYanushi.Rows(i).Cells("colZeiritsu_Yanushi").Value = mDT.Rows(i)("TAX_RATE")
                Me.dgvYanushi.Rows(i).Cells("colZeigaku_Yanushi").Value = mDT.Rows(i)("TAX_GAKU")

                Me.dgvYanushi.Rows(i).Cells("colNyukinkubun_Yanushi").Value = mDT.Rows(i)("NYUKIN_KBN")
                Me.dgvYanushi.Rows(i).Cells("colSeikyusaki_Yanushi").Value = mDT.Rows(i)("SEIKYUSAKI_ID")
                Me.dgvYanushi.Rows(i).Cells("colSeikyusakimei_Yanushi").Value = mDT.Rows(i)("MEISHO")
            Next

            'カーソルを元に戻す
            Cursor.Current = Cursors.Default

            Return True
        Catch ex As Exception
            'メッセージを表示する
            comMsg.DispMsg("E0028", _strDefaultFormText, "家主控除情報表示")
            'ログ出力
            log.Error(ex.StackTrace)

            Return False
        End Try

    End Function

#End Region

End Class
