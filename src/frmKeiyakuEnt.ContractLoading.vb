' Loads one contract, keyed by the text in txtKeiyaku_id and txtKySeq, from the database into this
' entry form. Each function builds a parameterized SQL string, runs it through GetDataTable, logs
' mdlCommandTextWithParameters, copies the rows into controls or grids, and returns True on
' success or False when no row comes back or an exception is caught. getKeiyaku fills the header
' fields, dates, guarantor and bank-account labels, and sets which date controls can be edited;
' getKeiyakuChinshaku fills the tenant grid; getKeiyakuSeikyu_Yokutsuki fills the billing grid and
' its total. getKeiyaku also saves the loaded dates in the _dtmBefore fields that the rest of the
' form class shares.
Imports System.Text
Imports log4net

Partial Public Class frmKeiyakuEnt
    Inherits Form


#Region "契約検索 契約詳細情報 取得処理"
    ''' <summary>
    ''' Function getKeiyaku
    ''' 契約検索 契約詳細情報 取得処理
    ''' </summary>
    ''' <returns>True:成功 False:失敗</returns>
    ''' <remarks></remarks>
    Private Function getKeiyaku() As Boolean
        ' Setting the return value to False up front means any exit without an explicit Return
        ' reports failure.
        getKeiyaku = False

        '共通処理クラスのインスタンスを作成
        Dim MyCommon = New CommonFormat

        ' The logger is named after the running method, so each function here logs under its own
        ' name.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim stbSQL = New StringBuilder
            Dim Prm_Dt As New DataTable
            Dim Dt As New DataTable

            ' T_BUKKEN, T_ROOM and M_KYS are listed after the LEFT JOINs and joined only through
            ' WHERE conditions, so they act as inner joins. A contract whose property, room or
            ' party row is missing or flagged deleted returns no row. A missing guarantor, staff
            ' member or cancellation only leaves that column null.
            stbSQL.Append("SELECT T_KEIYAKU.* ,BUKKEN_MEI,BUKKEN_NO,ROOM_NO,KYS_MEI,HOSHO_GYS_MEI")
            stbSQL.Append(",KEIYAKU.USER_MEI AS KEIYAKU,SEIKYU.USER_MEI AS SEIKYU")
            stbSQL.Append(",CANCEL_DATE")
            stbSQL.Append(" FROM T_KEIYAKU ")
            stbSQL.Append(" LEFT JOIN M_HOSHO_GYS ON T_KEIYAKU.HOSHO_GYS_ID = M_HOSHO_GYS.HOSHO_GYS_ID ")
            stbSQL.Append(" LEFT JOIN M_USER AS KEIYAKU ON T_KEIYAKU.KEIYAKU_TANTO_ID = KEIYAKU.USER_ID ")
            stbSQL.Append(" LEFT JOIN M_USER AS SEIKYU ON T_KEIYAKU.SEIKYU_TANTO_ID = SEIKYU.USER_ID ")
            stbSQL.Append(" LEFT JOIN T_KEIYAKU_CANCEL AS CANCEL ON T_KEIYAKU.KEIYAKU_ID = CANCEL.KEIYAKU_ID AND T_KEIYAKU.KY_SEQ = CANCEL.KY_SEQ ")
            stbSQL.Append(" , T_BUKKEN,T_ROOM,M_KYS ")

            stbSQL.Append("WHERE T_KEIYAKU.KEIYAKU_ID       = @KEIYAKU_ID")
            stbSQL.Append("  AND T_KEIYAKU.KY_SEQ           = @KY_SEQ")
            stbSQL.Append("  AND T_KEIYAKU.BUKKEN_ID        = T_BUKKEN.BUKKEN_ID")
            stbSQL.Append("  AND T_KEIYAKU.ROOM_ID          = T_ROOM.ROOM_ID")
            stbSQL.Append("  AND T_BUKKEN.BUKKEN_ID         = T_ROOM.BUKKEN_ID")
            stbSQL.Append("  AND T_KEIYAKU.KYS_ID           = M_KYS.KYS_ID")
            ' The delete-flag constant is concatenated into the SQL text, while the contract key
            ' values go in as parameters.
            stbSQL.Append("  AND T_KEIYAKU.DFG              = " & DeleteFlgKbn.DeleteFlg_OFF)
            stbSQL.Append("  AND T_BUKKEN.DFG               = " & DeleteFlgKbn.DeleteFlg_OFF)
            stbSQL.Append("  AND T_ROOM.DFG                 = " & DeleteFlgKbn.DeleteFlg_OFF)

            Prm_Dt = CreateParamDataTable()
            ' The contract ID goes in as Int and the sequence as SmallInt, both taken straight
            ' from the form's text boxes.
            AddParamDataTable(Prm_Dt, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(Prm_Dt, "@KY_SEQ", SqlDbType.SmallInt, txtKySeq.Text)

            Dt = GetDataTable(stbSQL.ToString(), Prm_Dt)

            log.Info(mdlCommandTextWithParameters)

            ' No row means the contract was not found or was filtered out by the delete flags. The
            ' form fields keep whatever they held before.
            If Dt.Rows.Count = 0 Then
                'データベースエラーをメッセージ出力

                comMsg.DispMsg("E0022", _strDefaultFormText, "契約情報", str_empty, str_empty, str_empty, str_empty)
                Return False
            End If

            txtBukken_no.Text = Dt.Rows(0)("BUKKEN_NO")
            txtBukken_id.Text = Dt.Rows(0)("BUKKEN_ID")
            lblBukken_mei.Text = Dt.Rows(0)("BUKKEN_MEI")
            txtRoom_no.Text = Dt.Rows(0)("ROOM_NO")
            txtRoom_id.Text = Dt.Rows(0)("ROOM_ID")
            txtKys_id.Text = Dt.Rows(0)("KYS_ID")
            lblKys_mei.Text = Dt.Rows(0)("KYS_MEI")
            txtKeiyaku_date.Text = Dt.Rows(0)("KEIYAKU_DATE")
            ' Keeps the loaded contract date so later code in the class can compare it with the
            ' edited value.
            _dtmBeforetxtKeiyaku_date = txtKeiyaku_date.Text

            ' Date.Parse is applied to the column value directly, so a null here raises an
            ' exception, and the Catch below reports the whole load as failed.
            txtKeiyaku_kikan_from.Value = Date.Parse(Dt.Rows(0)("KEIYAKU_KIKAN_FROM"))
            _dtmBeforetxtKeiyaku_kikan_from = txtKeiyaku_kikan_from.Value.Value
            txtKeiyaku_kikan_to.Value = Date.Parse(Dt.Rows(0)("KEIYAKU_KIKAN_TO"))
            _dtmBeforetxtKeiyaku_kikan_to = txtKeiyaku_kikan_to.Value.Value

            cmbKeiyaku_class_cd.SelectedValue = Dt.Rows(0)("KEIYAKU_CLASS_CD")

            txtUsage.Text = Dt.Rows(0)("USAGE").ToString()
            cmbKeiyaku_renew_flg.SelectedValue = Dt.Rows(0)("KEIYAKU_RENEW_FLG")
            ' Optional dates are checked through ToString first, because a null column becomes an
            ' empty string and the control is cleared instead of throwing.
            If Not String.IsNullOrWhiteSpace(Dt.Rows(0)("RENEW_NOTICE_YOTEI_DATE").ToString()) Then
                txtRenew_notice_yotei_date.Value = Date.Parse(Dt.Rows(0)("RENEW_NOTICE_YOTEI_DATE"))
            Else
                txtRenew_notice_yotei_date.Value = Nothing
            End If
            If Not String.IsNullOrWhiteSpace(Dt.Rows(0)("NOTICE_PRINT_DATE").ToString()) Then
                txtNotice_print_date.Value = Date.Parse(Dt.Rows(0)("NOTICE_PRINT_DATE"))
            Else
                txtNotice_print_date.Value = Nothing
            End If
            txtCancel_days.Text = Dt.Rows(0)("CANCEL_DAYS").ToString()
            cmbKeiyaku_status.SelectedValue = Dt.Rows(0)("KEIYAKU_STATUS")
            If Not String.IsNullOrWhiteSpace(Dt.Rows(0)("KEIYAKU_KAKUTEI_DATE").ToString()) Then
                txtKeiyaku_kakutei_date.Text = Date.Parse(Dt.Rows(0)("KEIYAKU_KAKUTEI_DATE"))
            Else
                txtKeiyaku_kakutei_date.Text = Nothing
            End If
            txtHosho_gys_id.Text = Dt.Rows(0)("HOSHO_GYS_ID").ToString()
            lblHosho_gys_mei.Text = Dt.Rows(0)("HOSHO_GYS_MEI").ToString()
            txtHosho_detail.Text = Dt.Rows(0)("HOSHO_DETAIL").ToString()
            txtCustomer_no.Text = Dt.Rows(0)("CUSTOMER_NO").ToString()
            txtKeiyaku_tanto_id.Text = Dt.Rows(0)("KEIYAKU_TANTO_ID").ToString()
            lblKeiyaku_tanto_mei.Text = Dt.Rows(0)("KEIYAKU").ToString()
            txtSeikyu_tanto_id.Text = Dt.Rows(0)("SEIKYU_TANTO_ID").ToString()
            lblSeikyu_tanto_mei.Text = Dt.Rows(0)("SEIKYU").ToString()

            ' getKys_Hosho runs after txtKys_id is set and before the two KYS_HOSHO_SEQ_NO combos
            ' are selected. Keep that order when moving these lines.
            getKys_Hosho()

            cmbKys_hosho_seq_no1.SelectedValue = Dt.Rows(0)("KYS_HOSHO_SEQ_NO1")
            cmbKys_hosho_seq_no2.SelectedValue = Dt.Rows(0)("KYS_HOSHO_SEQ_NO2")
            txtBiko1.Text = Dt.Rows(0)("BIKO1").ToString()
            txtBiko2.Text = Dt.Rows(0)("BIKO2").ToString()

            '入金区分  0:共有 1:個別
            If Int32.Parse(Dt.Rows(0)("RENT_NYUKIN_KBN")).Equals(0) Then
                '0:共有
                optKyoyu.Checked = True
                ' Both option buttons are set explicitly. RENT_NYUKIN_KBN 0 selects shared, and
                ' any other number selects individual.
                optKobetsu.Checked = False
            Else
                '1:個別
                optKyoyu.Checked = False
                optKobetsu.Checked = True
            End If

            ' The account combo's display text is expected to have a key, a colon, then five
            ' tab-separated parts: bank, branch, account type, number and holder. Everything after
            ' the first colon is split on tabs. Text such as
            ' "7:BankA<TAB>BranchB<TAB>Type<TAB>Number<TAB>Name" gives strSpl(0) = "BankA" through
            ' strSpl(4) = "Name". With no colon, IndexOf returns -1, so the whole text is split.
            ' If there are fewer than five parts, the index throws into the Catch.
            cmbNyukin_kouza1.SelectedValue = Dt.Rows(0)("NYUKIN_KOUZA1")
            ' When the selected value is blank the labels are not touched, so they keep their
            ' previous text.
            If Not String.IsNullOrWhiteSpace(cmbNyukin_kouza1.SelectedValue.ToString) Then
                'コンボボックス選択文字列を分割
                Dim strSpl As String() = Split(Me.cmbNyukin_kouza1.Text.Substring(Me.cmbNyukin_kouza1.Text.IndexOf(":") + 1), vbTab)
                lblKinyu1.Text = strSpl(0)
                lblShien1.Text = strSpl(1)
                lblKozashubetsu1.Text = strSpl(2)
                lblKozabangou1.Text = strSpl(3)
                lblKozameigi1.Text = strSpl(4)
            End If

            ' Second account, handled the same way as the first, with the same five-part display
            ' text layout.
            cmbNyukin_kouza2.SelectedValue = Dt.Rows(0)("NYUKIN_KOUZA2")
            If Not String.IsNullOrWhiteSpace(cmbNyukin_kouza2.SelectedValue.ToString) Then
                'コンボボックス選択文字列を分割
                Dim strSpl As String() = Split(Me.cmbNyukin_kouza2.Text.Substring(Me.cmbNyukin_kouza2.Text.IndexOf(":") + 1), vbTab)
                lblKinyu2.Text = strSpl(0)
                lblShien2.Text = strSpl(1)
                lblKozashubetsu2.Text = strSpl(2)
                lblKozabangou2.Text = strSpl(3)
                lblKozameigi2.Text = strSpl(4)
            End If
            cmbMonthly_nyukin_kbn.SelectedValue = Dt.Rows(0)("MONTHLY_NYUKIN_KBN")

            If Not String.IsNullOrWhiteSpace(Dt.Rows(0)("FURIKAE_START_MONTH").ToString()) Then
                ' Reading Handle forces the control's window handle to be created before Text is
                ' assigned on the next line.
                Dim strhdl = txtFurikae_start_month.Handle
                ' The start month is loaded through Text as a string but cleared through Value in
                ' the Else branch.
                txtFurikae_start_month.Text = Dt.Rows(0)("FURIKAE_START_MONTH").ToString()

            Else
                txtFurikae_start_month.Value = Nothing
            End If

            '更新日時の変換
            txtUpdateTime.Text = MyCommon.CNGStringDateTime(Dt.Rows(0)("UPDATETIME"))

            ' The renewal and update sequence numbers are kept in text boxes alongside the
            ' contract key.
            txtKyRenewSeq.Text = Dt.Rows(0)("KY_RENEW_SEQ")
            txtKyUpdSeq.Text = Dt.Rows(0)("KY_UPD_SEQ")

            '過去日付修正
            If Format(txtKeiyaku_date.Value, "yyyy/MM/dd") < Format(Date.Now(), "yyyy/MM/dd") Then
                ' Both sides are formatted as zero-padded yyyy/MM/dd strings, so string order
                ' matches date order. A contract date before today disables the control; today or
                ' later leaves it editable.
                txtKeiyaku_date.Enabled = False
            Else
                txtKeiyaku_date.Enabled = True
            End If

            ' In renewal mode the period start is locked whatever its date; otherwise it follows
            ' the same before-today rule as the contract date.
            If _isKyRenew Then
                txtKeiyaku_kikan_from.Enabled = False
            Else
                If Format(txtKeiyaku_kikan_from.Value, "yyyy/MM/dd") < Format(Date.Now(), "yyyy/MM/dd") Then
                    txtKeiyaku_kikan_from.Enabled = False
                Else
                    txtKeiyaku_kikan_from.Enabled = True
                End If
            End If

            Return True

        Catch ex As Exception
            'データベースエラーをメッセージ出力

            comMsg.DispMsg("E0022", _strDefaultFormText, "契約情報表示", str_empty, str_empty, str_empty, str_empty)
            ' Only the stack trace is logged, after the user has been shown message E0022.
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function


#End Region

#Region "契約検索 契約テナントタブ用 取得処理"
    ''' <summary>
    ''' Function getKeiyakuChinshaku
    ''' 契約検索 契約テナントタブ用 取得処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getKeiyakuChinshaku() As Boolean

        getKeiyakuChinshaku = False

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try

            Dim stbSQL = New StringBuilder
            Dim Tentant_Dt As New DataTable
            Dim Dt As New DataTable

            ' RENRAKU picks the contact number by P_TEL_KBN: 1 gives TEL1, 2 gives TEL2, 11 gives
            ' MOBILE1, 12 gives MOBILE2, and any other value gives an empty string.
            stbSQL.Append("SELECT T_KEIYAKU_TENANT.*,KYS_MEI,KYS_MEI_KANA,KBN_MEI,CASE P_TEL_KBN")
            stbSQL.Append(" WHEN 1 THEN TEL1")
            stbSQL.Append(" WHEN 2 THEN TEL2")
            stbSQL.Append(" WHEN 11 THEN MOBILE1")
            stbSQL.Append(" WHEN 12 THEN MOBILE2")
            stbSQL.Append(" ELSE ''")
            stbSQL.Append(" END AS RENRAKU ")

            stbSQL.Append(" FROM T_KEIYAKU_TENANT INNER JOIN M_KYS ON T_KEIYAKU_TENANT.KYS_ID=M_KYS.KYS_ID")
            ' The derived table holds the active M_KBN rows of the kind passed in @KBN_KIND.
            ' Joined by KYS_KBN = KBN_CD, it supplies each tenant's category name. A tenant whose
            ' KYS_KBN has no matching active code is dropped from the result.
            stbSQL.Append(",(SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND=@KBN_KIND AND DFG=" & DeleteFlgKbn.DeleteFlg_OFF & ") AS CODE")

            stbSQL.Append(" WHERE KEIYAKU_ID=@KEIYAKU_ID AND KY_SEQ =@KY_SEQ ")
            stbSQL.Append(" AND KYS_KBN = KBN_CD ")

            Tentant_Dt = CreateParamDataTable()
            ' Kind 48 is the code kind whose KBN_MEI fills the category column of the grid.
            AddParamDataTable(Tentant_Dt, "@KBN_KIND", SqlDbType.SmallInt, 48)
            AddParamDataTable(Tentant_Dt, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(Tentant_Dt, "@KY_SEQ", SqlDbType.SmallInt, txtKySeq.Text)

            Cursor.Current = Cursors.WaitCursor

            Dt = GetDataTable(stbSQL.ToString(), Tentant_Dt)
            ' The grid is emptied before the row check, so a contract with no tenants leaves
            ' dgvKys empty.
            dgvKys.Rows.Clear()

            log.Info(mdlCommandTextWithParameters)

            If Dt.Rows.Count = 0 Then
                'データベースエラーをメッセージ出力

                comMsg.DispMsg("E0022", _strDefaultFormText, "契約情報", str_empty, str_empty, str_empty, str_empty)
                Return False
            End If

            dgvKys.Rows.Clear()
            ' Rows.Add appends to the just-cleared grid, so grid row i lines up with data row i.
            For i As Integer = 0 To Dt.Rows.Count - 1
                dgvKys.Rows.Add()
                dgvKys.Rows(i).Cells("txtBase_kys_id").Value = Dt.Rows(i)("KYS_ID")
                ' Every row's button cell gets the same caption.
                dgvKys.Rows(i).Cells("btnBase_kys_New").Value = "照"
                dgvKys.Rows(i).Cells("txtBase_kys_mei").Value = Dt.Rows(i)("KYS_MEI")
                dgvKys.Rows(i).Cells("txtBase_kys_kana").Value = Dt.Rows(i)("KYS_MEI_KANA")
                dgvKys.Rows(i).Cells("txtBase_kubun").Value = Dt.Rows(i)("KBN_MEI")
                ' TENANT_FLG equal to 1 checks the box and any other number leaves it unchecked.
                ' Int32.Parse throws on a null flag, which ends in the Catch.
                dgvKys.Rows(i).Cells("chkBase_tenant_flg").Value = IIf(Int32.Parse(Dt.Rows(i)("TENANT_FLG")).Equals(1), True, False)
                dgvKys.Rows(i).Cells("txtBase_renraku").Value = Dt.Rows(i)("RENRAKU")
            Next i

            Cursor.Current = Cursors.Default
            Return True

        Catch ex As Exception
            '例外が発生した時の処理

            log.Error(ex.StackTrace)
            ' The cursor is reset here as well as on success, so an exception does not leave the
            ' wait cursor showing.
            Cursor.Current = Cursors.Default
            Return False
        End Try

    End Function

#End Region

#Region "契約検索 請求情報タブ 取得処理"
    ''' <summary>
    ''' Function getKeiyakuSeikyu_Yokutsuki
    ''' 契約検索 請求情報タブ 取得処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getKeiyakuSeikyu_Yokutsuki() As Boolean
        getKeiyakuSeikyu_Yokutsuki = False

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            'SQL用の格納文字列(請求情報用)
            Dim strSQLSeikyu As New StringBuilder()

            'パラメータ用のデータテーブル(請求情報用データ取得)
            Dim Prm_Dt_Seikyu As New DataTable()

            '請求情報用データテーブル
            Dim Dt_Seikyu As New DataTable()

            ' The SQL text comes from getKeiyakuSeikyu_SQL, and the three parameters added below
            ' must match the placeholders it uses.
            Dim stbSQL = getKeiyakuSeikyu_SQL()

            '請求情報データのデータを取得
            Prm_Dt_Seikyu = CreateParamDataTable()
            AddParamDataTable(Prm_Dt_Seikyu, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            AddParamDataTable(Prm_Dt_Seikyu, "@KY_SEQ", SqlDbType.SmallInt, txtKySeq.Text)
            ' NYUKIN_CLASS is fixed at 2 for this tab.
            AddParamDataTable(Prm_Dt_Seikyu, "@NYUKIN_CLASS", SqlDbType.SmallInt, 2)

            Cursor.Current = Cursors.WaitCursor

            'SQL実行
            Dt_Seikyu = GetDataTable(stbSQL.ToString(), Prm_Dt_Seikyu)

            log.Info(mdlCommandTextWithParameters)

            '毎月・翌月・今月、毎月・今月・翌月、翌月・今月、今月・翌月タブ用の処理
            dgvYokutsuki.Rows.Clear()
            ' All four billing grids are cleared, but only dgvYokutsuki is refilled in this
            ' function.
            dgvTougetsu.Rows.Clear()
            dgvJikaiMaitsuki.Rows.Clear()
            dgvMaitsuki.Rows.Clear()

            ' A Decimal local starts at 0, so the running total needs no explicit initial value.
            Dim Keiyaku_Yokutsuki_Seikyu_Total As Decimal              '毎月・翌月・今月、毎月・今月・翌月、翌月・今月、今月・翌月タブの合計

            '「毎月・翌月・今月、毎月・今月・翌月、翌月・今月、今月・翌月」タブの項目追加
            For Loop_Cnt As Integer = 0 To Dt_Seikyu.Rows.Count - 1
                '行追加
                dgvYokutsuki.Rows.Add()
                ' The deposit item goes in as a string, while the tax, deposit-kind and month
                ' codes go into their combo cells as raw values.
                dgvYokutsuki.Rows(Loop_Cnt).Cells("cmbYokutsuki_Nyukin").Value = Dt_Seikyu.Rows(Loop_Cnt)("NYUKIN_ITEM").ToString()
                dgvYokutsuki.Rows(Loop_Cnt).Cells("txtYokutsuki_Seikyugaku").Value = Dt_Seikyu.Rows(Loop_Cnt)("SEIKYU_GAKU")
                dgvYokutsuki.Rows(Loop_Cnt).Cells("cmbYokutsuki_Zeikubun").Value = Dt_Seikyu.Rows(Loop_Cnt)("TAX_KBN")
                dgvYokutsuki.Rows(Loop_Cnt).Cells("cmbYokutsuki_Zeiritsu").Value = Dt_Seikyu.Rows(Loop_Cnt)("TAX_RATE")
                dgvYokutsuki.Rows(Loop_Cnt).Cells("txtYokutsuki_Zeigaku").Value = Dt_Seikyu.Rows(Loop_Cnt)("TAX_GAKU")
                dgvYokutsuki.Rows(Loop_Cnt).Cells("cmbYokutsuki_Nyukinkubun").Value = Dt_Seikyu.Rows(Loop_Cnt)("NYUKIN_KBN")
                dgvYokutsuki.Rows(Loop_Cnt).Cells("cmbYokutsuki_Seikyutsuki").Value = Dt_Seikyu.Rows(Loop_Cnt)("SEIKYU_MONTH_KBN")

                dgvYokutsuki.Rows(Loop_Cnt).Cells("txtYokutsuki_Seikyu").Value = Dt_Seikyu.Rows(Loop_Cnt)("SEIKYUSAKI_ID").ToString()
                dgvYokutsuki.Rows(Loop_Cnt).Cells("txtYokutsuki_Seikyusaki").Value = Dt_Seikyu.Rows(Loop_Cnt)("KYS_MEI")


                '合計金額
                Keiyaku_Yokutsuki_Seikyu_Total = Keiyaku_Yokutsuki_Seikyu_Total + com.FncConvZeno(Dt_Seikyu.Rows(Loop_Cnt)("SEIKYU_GAKU")) + com.FncConvZeno(Dt_Seikyu.Rows(Loop_Cnt)("TAX_GAKU"))

                '区分が 0、1 のとき金額、税区分を入力不可能に、3 のとき金額のみ入力不可能にする
                If FncConvZeno(Me.dgvYokutsuki.Rows(Loop_Cnt).Cells(2).Value).Equals(0) _
                    Or FncConvZeno(Me.dgvYokutsuki.Rows(Loop_Cnt).Cells(2).Value).Equals(1) Then

                    ' The value in cell index 2 is passed through FncConvZeno and compared as a
                    ' number. 0 or 1 locks cells 3 and 4; 3 locks cell 3 only; any other value
                    ' leaves both editable.
                    Me.dgvYokutsuki.Rows(Loop_Cnt).Cells(3).ReadOnly = True
                    Me.dgvYokutsuki.Rows(Loop_Cnt).Cells(4).ReadOnly = True

                ElseIf FncConvZeno(Me.dgvYokutsuki.Rows(Loop_Cnt).Cells(2).Value).Equals(3) Then
                    ' ReadOnly is set explicitly in every branch, so each row's state depends only
                    ' on its own code.
                    Me.dgvYokutsuki.Rows(Loop_Cnt).Cells(4).ReadOnly = False
                    Me.dgvYokutsuki.Rows(Loop_Cnt).Cells(3).ReadOnly = True
                Else
                    Me.dgvYokutsuki.Rows(Loop_Cnt).Cells(3).ReadOnly = False
                    Me.dgvYokutsuki.Rows(Loop_Cnt).Cells(4).ReadOnly = False
                End If

            Next


            '毎月・翌月・今月、毎月・今月・翌月、翌月・今月、今月・翌月の合計の表示
            lblMaitsuki_Yokutsuki_Goukei.Text = Format(Keiyaku_Yokutsuki_Seikyu_Total, "#,0")

            Cursor.Current = Cursors.Default

            Return True

        Catch ex As Exception
            '例外が発生した時の処理
            log.Error(ex.StackTrace)
            ' Resetting the cursor here keeps the wait cursor from staying on when the query or
            ' grid fill throws.
            Cursor.Current = Cursors.Default
            Return False
        End Try

    End Function

#End Region

End Class
