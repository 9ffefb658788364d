' Loads and displays the self-paid payment entry form in three ways: a transfer pre-filled from
' passed-in payee, building, room, contract and surplus values, and update or delete of an
' existing payment row found by PAY_ID. SetUpd and SetDel set the caption and _strDefaultFormText
' first, because each DispMsg call passes that text. They then clear the controls with Init, put
' the ID into txtPAY_ID and call GetJishashiharai. GetJishashiharai builds its query from _payKBN
' and hands the first row to DispJishashiharai. SetEnabled runs after the data is shown because it
' reads the combos and option buttons just filled. btnLst_Click lists the rooms of the building
' held in lblBUKKEN_ID.
Partial Public Class frmJishashiharaiEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 画面表示(振替)
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetTransfer()
        '----------------------------------------------------------------------
        ' ログ定義
        '----------------------------------------------------------------------
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)  'ログオブジェクトの生成

        '----------------------------------------------------------------------
        ' 変数定義
        '----------------------------------------------------------------------
        '共通関数オブジェクトの生成
        Dim msg As New CommonMsg
        Dim sql As System.Text.StringBuilder
        Dim dt As DataTable


        '支払先IDが指定されている場合
        If Not String.IsNullOrWhiteSpace(_payeeId) Then
            ' Payee kind 100 is checked against the contract holder master, 200 against the owner
            ' master and 310 against the related vendor master. Any other value leaves the payee
            ' fields untouched. On a failed lookup an error is shown and the fields keep what they
            ' held.
            If _payKBN = 100 Then

                Dim payee As New CommonControl

                ' The name lookup doubles as the existence check: a blank or whitespace name is
                ' treated as "ID not found".
                Dim sMei As String = payee.GetKYSMei(_payeeId, 0)

                If String.IsNullOrWhiteSpace(sMei) Then
                    msg.DispMsg("E0100", _strDefaultFormText, "契約者ID", "契約者マスタ", "", "", "")
                Else
                    txtPAYEE_ID.Text = _payeeId
                    lblPAYEE_MEI.Text = sMei
                End If

            ElseIf _payKBN = 200 Then

                Dim payee As New CommonControl

                Dim sMei As String = payee.GetOwnerMei(_payeeId, 0)

                If String.IsNullOrWhiteSpace(sMei) Then
                    msg.DispMsg("E0100", _strDefaultFormText, "家主ID", "家主マスタ", "", "", "")
                Else
                    txtPAYEE_ID.Text = _payeeId
                    lblPAYEE_MEI.Text = sMei
                End If

            ElseIf _payKBN = 310 Then

                Dim payee As New CommonControl

                Dim sMei As String = payee.GetGYSMei(_payeeId, 0)

                If String.IsNullOrWhiteSpace(sMei) Then
                    msg.DispMsg("E0100", _strDefaultFormText, "関連業者ID", "関連業者マスタ", "", "", "")
                Else
                    txtPAYEE_ID.Text = _payeeId
                    lblPAYEE_MEI.Text = sMei
                End If

            End If
        End If

        ' SetCmbKoza is called whether or not the payee lookup above succeeded.
        SetCmbKoza(cmbSOKINSAKI_KOUZA_SEQ, True)

        '物件ID入力されていた場合
        If Not String.IsNullOrWhiteSpace(_bukkenID) Then

            ' The building is accepted only when its row has DFG = 0; the room and contract checks
            ' below apply the same filter.
            sql = New System.Text.StringBuilder()
            sql.Append("SELECT BUKKEN_NO, BUKKEN_MEI ")
            sql.Append(" FROM T_BUKKEN")
            sql.Append(" WHERE BUKKEN_ID = @BUKKEN_ID ")
            sql.Append(" AND DFG = 0")

            '物件マスタに該当物件あるかチェック
            Dim cmdParam As DataTable = CreateParamDataTable()
            AddParamDataTable(cmdParam, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            'SQL実行
            dt = GetDataTable(sql.ToString, cmdParam)
            logger.Info(mdlCommandTextWithParameters)
            ' When no building is found, the building and room fields are cleared and the room
            ' input, list button and list are disabled. Rooms cannot be picked without a valid
            ' building, so focus goes back to the building number.
            If dt.Rows.Count = 0 Then
                msg.DispMsg("E0100", _strDefaultFormText, "物件番号", "物件情報", "", "", "")
                lblBUKKEN_ID.Text = ""
                lblBUKKEN_MEI.Text = ""
                txtROOM_NO.Text = ""
                txtROOM_NO.Enabled = False
                btnLst.Enabled = False
                lstROOM_NO.Enabled = False
                lblROOM_ID.Text = ""
                '物件番号にフォーカスセット
                txtBUKKEN_NO.Focus()
            Else
                txtBUKKEN_NO.Text = dt.Rows(0).Item("BUKKEN_NO")
                lblBUKKEN_MEI.Text = dt.Rows(0).Item("BUKKEN_MEI")
                lblBUKKEN_ID.Text = _bukkenID
                txtROOM_NO.Enabled = True
                btnLst.Enabled = True
                lstROOM_NO.Enabled = True
                ' IIf evaluates both branches. A blank _roomID becomes 0; otherwise the string is
                ' compared numerically, so "15" runs the room lookup and "0" skips it.
                If (IIf(String.IsNullOrWhiteSpace(_roomID), 0, _roomID)) <> 0 Then

                    ' The builder is reused after Clear. The room must match both the building and
                    ' the room ID, so a room ID from another building is rejected.
                    sql.Clear()
                    sql.Append("SELECT ROOM_NO ")
                    sql.Append(" FROM T_ROOM")
                    sql.Append(" WHERE BUKKEN_ID = @BUKKEN_ID ")
                    sql.Append(" AND ROOM_ID = @ROOM_ID ")
                    sql.Append(" AND DFG = 0")
                    '部屋マスタに該当部屋あるかチェック
                    cmdParam = CreateParamDataTable()
                    AddParamDataTable(cmdParam, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
                    AddParamDataTable(cmdParam, "@ROOM_ID", SqlDbType.Int, _roomID)
                    'SQL実行
                    dt = GetDataTable(sql.ToString, cmdParam)
                    ' On a missing room only the room fields are reset; the building found above
                    ' stays displayed.
                    If dt.Rows.Count = 0 Then
                        msg.DispMsg("E0100", _strDefaultFormText, "部屋番号", "部屋情報", "", "", "")
                        txtROOM_NO.Text = ""
                        txtROOM_NO.Enabled = False
                        btnLst.Enabled = False
                        lstROOM_NO.Enabled = False
                        lblROOM_ID.Text = ""
                        '部屋にフォーカスセット
                        txtROOM_NO.Focus()
                    Else
                        txtROOM_NO.Text = dt.Rows(0).Item("ROOM_NO")
                        lblROOM_ID.Text = _roomID
                    End If
                End If
            End If
        Else
            ' With no building ID, the room controls are disabled because the room list query
            ' needs lblBUKKEN_ID.
            txtROOM_NO.Enabled = False
            btnLst.Enabled = False
            lstROOM_NO.Enabled = False
        End If

        ' One of three contract branches is chosen by which IDs were passed. With contract,
        ' sequence, room and building all set, the exact row is checked. With contract and
        ' sequence but no building or no room, GetKeiyakuID fills everything. With contract, room
        ' and building but no sequence, the latest sequence is looked up. The non-short-circuit
        ' And is harmless here because every operand is a side-effect-free test.
        If Not String.IsNullOrWhiteSpace(_keiyakuID) And
           Not String.IsNullOrWhiteSpace(_kySeq) And
           Not String.IsNullOrWhiteSpace(_roomID) And
           Not String.IsNullOrWhiteSpace(_bukkenID) Then

            sql = New System.Text.StringBuilder()
            sql.Append("SELECT KEIYAKU_ID, KY_SEQ ")
            sql.Append(" FROM T_KEIYAKU")
            sql.Append(" WHERE KEIYAKU_ID = @KEIYAKU_ID ")
            sql.Append(" AND KY_SEQ = @KY_SEQ ")
            sql.Append(" AND BUKKEN_ID = @BUKKEN_ID ")
            sql.Append(" AND ROOM_ID = @ROOM_ID ")
            sql.Append(" AND DFG = 0")

            '契約情報に該当契約が有るかチェック
            Dim cmdParam As DataTable = CreateParamDataTable()
            AddParamDataTable(cmdParam, "@KEIYAKU_ID", SqlDbType.Int, _keiyakuID)
            AddParamDataTable(cmdParam, "@KY_SEQ", SqlDbType.Int, _kySeq)
            AddParamDataTable(cmdParam, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            AddParamDataTable(cmdParam, "@ROOM_ID", SqlDbType.Int, _roomID)
            'SQL実行
            dt = GetDataTable(sql.ToString, cmdParam)
            logger.Info(mdlCommandTextWithParameters)
            ' On no match, the building and room filled earlier are cleared too, so they are not
            ' shown against a contract they do not belong to.
            If dt.Rows.Count = 0 Then
                msg.DispMsg("E0100", _strDefaultFormText, "契約情報", "契約情報", "", "", "")
                txtBUKKEN_NO.Text = ""
                lblBUKKEN_ID.Text = ""
                lblBUKKEN_MEI.Text = ""
                txtROOM_NO.Enabled = False
                btnLst.Enabled = False
                lstROOM_NO.Enabled = False
                txtROOM_NO.Text = ""
                lblROOM_ID.Text = ""
                txtKEIYAKU_ID.Focus()
            Else
                txtKEIYAKU_ID.Text = dt.Rows(0).Item("KEIYAKU_ID")
                txtKY_SEQ.Text = dt.Rows(0).Item("KY_SEQ")

            End If
        ElseIf Not String.IsNullOrWhiteSpace(_keiyakuID) And
               Not String.IsNullOrWhiteSpace(_kySeq) Then

            '契約ID入力されていた場合
            Dim dtb As DataTable = GetKeiyakuID(_keiyakuID)

            '契約情報に該当契約が有るかチェック
            If dtb.Rows.Count = 0 Then
                msg.DispMsg("E0100", _strDefaultFormText, txtKEIYAKU_ID.Text, "契約情報", "", "", "")
                txtKEIYAKU_ID.SelectAll()
            Else
                txtKEIYAKU_ID.Text = _keiyakuID
                txtKY_SEQ.Text = dtb.Rows(0).Item("KY_SEQ")
                lblBUKKEN_ID.Text = dtb.Rows(0).Item("BUKKEN_ID")
                lblROOM_ID.Text = dtb.Rows(0).Item("ROOM_ID")
                txtBUKKEN_NO.Text = dtb.Rows(0).Item("BUKKEN_NO")
                lblBUKKEN_MEI.Text = dtb.Rows(0).Item("BUKKEN_MEI")
                txtROOM_NO.Text = dtb.Rows(0).Item("ROOM_NO")
                ' The payee is taken from the contract according to the selected option button.
                ' For an owner, the account combo is reloaded and the account name label cleared.
                ' For a contract holder, that holder's ID and name are used. For a related vendor,
                ' the payee set earlier is kept.
                If optYanushi.Checked Then
                    txtPAYEE_ID.Text = dtb.Rows(0).Item("OWNER_ID")
                    lblPAYEE_MEI.Text = dtb.Rows(0).Item("OWNER_MEI").ToString
                    SetCmbKoza(cmbSOKINSAKI_KOUZA_SEQ, True)
                    lblSOKINSAKI_KOUZA_MEI.Text = ""
                End If
                If optKys.Checked Then
                    txtPAYEE_ID.Text = dtb.Rows(0).Item("KYS_ID")
                    lblPAYEE_MEI.Text = dtb.Rows(0).Item("KYS_MEI")
                End If


            End If

        ElseIf Not String.IsNullOrWhiteSpace(_keiyakuID) And
               String.IsNullOrWhiteSpace(_kySeq) And
               Not String.IsNullOrWhiteSpace(_roomID) And
               Not String.IsNullOrWhiteSpace(_bukkenID) Then

            ' The subquery keeps only rows for which no row with the same KEIYAKU_ID has a larger
            ' KY_SEQ, i.e. the latest sequence per contract. For example, sequences 1, 2 and 3
            ' leave only 3. The DFG = 0 filter is applied after that pick, so a flagged latest row
            ' yields no match even when older rows are live.
            sql = New System.Text.StringBuilder()
            sql.Append("SELECT KEIYAKU_ID, KY_SEQ ")
            sql.Append(" FROM (SELECT * FROM T_KEIYAKU WHERE NOT EXISTS " +
                       " (SELECT 1 FROM T_KEIYAKU AS SUB WHERE T_KEIYAKU.KEIYAKU_ID = SUB.KEIYAKU_ID AND T_KEIYAKU.KY_SEQ < SUB.KY_SEQ)) a")
            sql.Append(" WHERE KEIYAKU_ID = @KEIYAKU_ID ")
            sql.Append(" AND BUKKEN_ID = @BUKKEN_ID ")
            sql.Append(" AND ROOM_ID = @ROOM_ID ")
            sql.Append(" AND DFG = 0")

            '契約情報に該当契約が有るかチェック
            Dim cmdParam As DataTable = CreateParamDataTable()
            AddParamDataTable(cmdParam, "@KEIYAKU_ID", SqlDbType.Int, _keiyakuID)
            AddParamDataTable(cmdParam, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            AddParamDataTable(cmdParam, "@ROOM_ID", SqlDbType.Int, _roomID)
            'SQL実行
            dt = GetDataTable(sql.ToString, cmdParam)
            logger.Info(mdlCommandTextWithParameters)
            If dt.Rows.Count = 0 Then
                msg.DispMsg("E0100", _strDefaultFormText, txtROOM_NO.Text, "契約情報", "", "", "")
                txtBUKKEN_NO.Text = ""
                lblBUKKEN_ID.Text = ""
                lblBUKKEN_MEI.Text = ""
                txtROOM_NO.Enabled = False
                btnLst.Enabled = False
                lstROOM_NO.Enabled = False
                txtROOM_NO.Text = ""
                lblROOM_ID.Text = ""
                txtKEIYAKU_ID.Focus()
            Else
                txtKEIYAKU_ID.Text = dt.Rows(0).Item("KEIYAKU_ID")
                txtKY_SEQ.Text = dt.Rows(0).Item("KY_SEQ")
            End If
        End If

        ' Surplus values are copied unconditionally. The payment amount starts equal to the
        ' surplus amount.
        lblSURPLUS_ID.Text = _surplusID
        lblSURPLUS_GAKU.Text = _surplusGaku
        txtPAY_GAKU.Text = _surplusGaku


    End Sub

    ''' <summary>
    ''' 画面表示(更新)
    ''' </summary>
    ''' <remarks></remarks>
    Private Function SetUpd(Optional ByVal newOwnerSeikyuID As Integer = -1) As Boolean
        Try
            ' The caption is set before Init and the lookups so that any message raised during
            ' loading uses the update caption.
            Me.Text = "自社支払登録(更新)"
            _strDefaultFormText = "自社支払登録(更新)"

            ' Controls are cleared first so values from an earlier record do not linger in fields
            ' the new row leaves unset.
            Init()
            ' -1 is the "no ID given" marker and keeps _payID. Any other value, e.g. 57, loads
            ' payment 57 instead.
            If newOwnerSeikyuID.CompareTo(-1) = 0 Then
                txtPAY_ID.Text = _payID.ToString()
            Else
                txtPAY_ID.Text = newOwnerSeikyuID.ToString()
            End If
            If Not GetJishashiharai() Then
                Return False
            End If

            ' Reset after loading so the values just displayed count as unchanged.
            _flgDirty = False

            ' These snapshots record the building number, contract ID and offset flag as loaded,
            ' before the user edits anything.
            _beforeBukkenNo = txtBUKKEN_NO.Text
            _beforeBukkenNo = txtBUKKEN_NO.Text
            _beforeKeiyakuId = txtKEIYAKU_ID.Text


            If chkSOUSAI_FLG.Checked = True Then
                _beforeSousaiFlg = True
            Else
                _beforeSousaiFlg = False
            End If

            ' SetEnabled must follow the load because it decides from the tax combo index, the
            ' owner option and the contract ID now on screen.
            SetEnabled()
            ' The surplus amount label comes from _surplusGaku, overwriting whatever
            ' DispJishashiharai put there.
            lblSURPLUS_GAKU.Text = _surplusGaku
            txtPAY_YOTEI_DATE.Focus()

            Return True

        Catch ex As Exception
            ' Any exception shows its message, logs the stack trace and returns False, so the
            ' caller can abandon the update display.
            MessageBox.Show(ex.Message)
            Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' 画面表示(削除)
    ''' </summary>
    ''' <remarks></remarks>
    Private Function SetDel() As Boolean
        Try
            Me.Text = "自社支払登録(削除)"
            _strDefaultFormText = "自社支払登録(削除)"
            Init()
            txtPAY_ID.Text = _payID.ToString()
            ' The load result is kept and checked only after locking, so the controls end up
            ' disabled even when loading failed.
            Dim chk As Boolean = GetJishashiharai()
            Dim com As New Common
            For Each ctl As Control In com.GetAllControls(Me)
                ' Matching is by name substring: every control whose name contains neither
                ' "btnExc" nor "btnEnd" is disabled, leaving only those buttons usable for
                ' confirming or leaving.
                If Not ctl.Name.Contains("btnExc") AndAlso Not ctl.Name.Contains("btnEnd") Then
                    ctl.Enabled = False
                End If
            Next

            If Not chk Then
                Return False
            End If

            btnExc.Focus()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Clearing goes by control name. Names containing "lbl" or "txt" get their text emptied; names
    ''' containing "cmb" are reset to index 0 and have their child controls cleared. The "lbl"/"txt"
    ''' test comes first, so a name containing both is treated as text. Resetting to index 0 needs
    ''' each combo to already hold at least one item.
    ''' </summary>
    Private Sub Init()
        Dim com As New Common
        For Each ctl As Control In com.GetAllControls(Me)
            If ctl.Name.Contains("lbl") Or ctl.Name.Contains("txt") Then
                ctl.Text = Nothing
            ElseIf ctl.Name.Contains("cmb") Then
                DirectCast(ctl, ComboBox).SelectedIndex = 0
                ctl.Controls.Clear()
            End If
        Next
    End Sub

    ''' <summary>
    ''' 自社支払情報取得
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetJishashiharai() As Boolean
        Dim msg As New CommonMsg
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim sql As System.Text.StringBuilder
            Dim com As New CommonFormat
            '自社支払情報取得
            sql = New System.Text.StringBuilder()
            sql.Append("SELECT a.*, ")
            ' The payee name column and join are chosen by _payKBN and aliased to PAYEE_MEI, so
            ' DispJishashiharai reads one column name for every kind. Only kind 200 also joins the
            ' owner account table, matching both account sequence and owner, to get KOUZA_MEIGI.
            If _payKBN = 100 Then
                sql.Append("b.KYS_MEI AS PAYEE_MEI, ")
            ElseIf _payKBN = 200 Then
                sql.Append("b.OWNER_MEI AS PAYEE_MEI, e.KOUZA_MEIGI, ")
            ElseIf _payKBN = 310 Then
                sql.Append("b.KANREN_GYS_MEI AS PAYEE_MEI, ")
            End If
            sql.Append("c.BUKKEN_NO, c.BUKKEN_MEI, d.ROOM_NO, ")
            sql.Append("KBN_MEI ")
            sql.Append("FROM T_JISHA_PAY a ")
            If _payKBN = 100 Then
                sql.Append("LEFT JOIN M_KYS b ON a.PAYEE_ID = b.KYS_ID ")
            ElseIf _payKBN = 200 Then
                sql.Append("LEFT JOIN M_OWNER b ON a.PAYEE_ID = b.OWNER_ID ")
                sql.Append("LEFT JOIN M_OWNER_KOUZA e ON a.SOKINSAKI_KOUZA_SEQ = e.SEQ_NO AND a.PAYEE_ID = e.OWNER_ID ")
            ElseIf _payKBN = 310 Then
                sql.Append("LEFT JOIN M_KANREN_GYS b ON a.PAYEE_ID = b.KANREN_GYS_ID ")
            End If
            ' All joins are LEFT joins. A payment row is still returned when its building, room,
            ' payee or code entry is missing; those columns are then NULL and show as empty text.
            sql.Append("LEFT JOIN T_BUKKEN c ON a.BUKKEN_ID = c.BUKKEN_ID ")
            sql.Append("LEFT JOIN T_ROOM d ON a.ROOM_ID = d.ROOM_ID AND a.BUKKEN_ID = d.BUKKEN_ID ")
            ' The code list is filtered to a single kind and supplies KBN_MEI, the display name
            ' for SOKIN_END_FLG.
            sql.Append("LEFT JOIN (SELECT KBN_CD ,KBN_MEI FROM M_KBN WHERE KBN_KIND = " & CStr(40) & ") AS KBN ON a.SOKIN_END_FLG = KBN.KBN_CD ")
            sql.Append("WHERE a.PAY_ID = @PAY_ID ")


            Dim cmdParam2 As DataTable = CreateParamDataTable()
            ' The key comes from txtPAY_ID.Text, which SetUpd and SetDel fill before calling here.
            AddParamDataTable(cmdParam2, "@PAY_ID", SqlDbType.Int, txtPAY_ID.Text)

            Dim dt As DataTable = GetDataTable(sql.ToString, cmdParam2)
            logger.Info(mdlCommandTextWithParameters)
            ' An empty result shows E0022 and returns False; SetUpd and SetDel then return False
            ' too.
            If dt.Rows.Count = 0 Then
                msg.DispMsg("E0022", _strDefaultFormText, "自社支払情報", "", "", "", "")
                Return False
            End If

            'コントロールにデータ表示
            If Not DispJishashiharai(dt.Rows(0)) Then
                msg.DispMsg("E0028", _strDefaultFormText, "自社支払情報の表示", "", "", "", "")
                Return False
            End If

            ' UPDATETIME is kept in _beforeUpdateTime as the loaded row's timestamp. _payGaku
            ' falls back to 0 when PAY_GAKU is blank.
            _beforeUpdateTime = com.CNGStringDateTime(dt.Rows(0)("UPDATETIME"))
            _payGaku = IIf(String.IsNullOrWhiteSpace(dt.Rows(0)("PAY_GAKU").ToString), 0D, dt.Rows(0)("PAY_GAKU"))

            Return True
        Catch ex As Exception
            ' Exceptions here show E0028 with a fixed text rather than the exception message;
            ' details go only to the log.
            msg.DispMsg("E0028", _strDefaultFormText, "自社支払情報の取得", "", "", "", "")
            logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' 自社支払情報表示
    ''' </summary>
    ''' <param name="dr"></param>
    ''' <remarks></remarks>
    Private Function DispJishashiharai(ByVal dr As DataRow) As Boolean

        Try
            ' The stored PAY_KBN text is compared numerically. 100 selects contract holder, 200
            ' selects owner, and every other value, including 310, selects related vendor.
            If dr("PAY_KBN").ToString() = 100 Then
                optKys.Checked = True
            ElseIf dr("PAY_KBN").ToString() = 200 Then
                optYanushi.Checked = True
                ' The account holder name is read only for owner rows, since only the kind 200
                ' query selects KOUZA_MEIGI.
                lblSOKINSAKI_KOUZA_MEI.Text = dr("KOUZA_MEIGI").ToString
            Else
                optGyosha.Checked = True
            End If
            txtSOKIN_END_FLG.Text = dr("SOKIN_END_FLG").ToString()
            txtSOKIN_END_MEI.Text = dr("KBN_MEI").ToString()
            txtPAY_ID.Text = dr("PAY_ID").ToString()

            txtPAY_MONTH.Text = dr("PAY_MONTH").ToString()


            ' Reading Handle creates the text box's window handle if it does not exist yet, so the
            ' date text below is assigned to a created control.
            Dim handle As IntPtr = txtPAY_YOTEI_DATE.Handle

            txtPAY_YOTEI_DATE.Text = dr("PAY_YOTEI_DATE").ToString()

            txtKEIYAKU_ID.Text = dr("KEIYAKU_ID").ToString()
            ' _id keeps the contract ID as loaded from the row.
            _id = txtKEIYAKU_ID.Text
            txtKY_SEQ.Text = dr("KY_SEQ").ToString()
            txtBUKKEN_NO.Text = dr("BUKKEN_NO").ToString()
            lblBUKKEN_MEI.Text = dr("BUKKEN_MEI").ToString()
            lblBUKKEN_ID.Text = dr("BUKKEN_ID").ToString()
            txtROOM_NO.Text = dr("ROOM_NO").ToString()
            lblROOM_ID.Text = dr("ROOM_ID").ToString()
            txtPAYEE_ID.Text = dr("PAYEE_ID").ToString()
            lblPAYEE_MEI.Text = dr("PAYEE_MEI").ToString()


            ' IIf evaluates both arguments. This is harmless here because ToString on a DBNull
            ' value gives an empty string.
            cmbPAY_ITEM.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr("PAY_ITEM").ToString()), "", dr("PAY_ITEM").ToString())

            ' "#,0" formats with thousands separators and no decimals: 1234567 becomes
            ' "1,234,567".
            txtPAY_GAKU.Text = Format(dr("PAY_GAKU"), "#,0")

            cmbTAX_KBN.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr("TAX_KBN").ToString()), "", dr("TAX_KBN"))
            cmbTAX_RATE.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr("TAX_RATE").ToString()), "", dr("TAX_RATE"))

            ' A NULL tax amount shows as an empty box rather than "0".
            If IsDBNull(dr("TAX_GAKU")) Then
                txtTAX_GAKU.Text = ""
            Else
                txtTAX_GAKU.Text = Format(dr("TAX_GAKU"), "#,0")
            End If
            ' The account combo is filled only for owner payments with a payee ID. It is refilled
            ' before selecting so the stored SOKINSAKI_KOUZA_SEQ can match one of its items.
            If optYanushi.Checked And Not String.IsNullOrWhiteSpace(txtPAYEE_ID.Text) Then
                SetCmbKoza(cmbSOKINSAKI_KOUZA_SEQ, True)
                cmbSOKINSAKI_KOUZA_SEQ.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr("SOKINSAKI_KOUZA_SEQ").ToString), "", dr("SOKINSAKI_KOUZA_SEQ"))
            End If

            ' 0 unchecks the offset box and any other value checks it. A NULL makes the late-bound
            ' comparison throw, which ends in the Catch with a False result.
            If dr("SOUSAI_FLG") = 0 Then
                chkSOUSAI_FLG.Checked = False
            Else
                chkSOUSAI_FLG.Checked = True
            End If

            cmbSOUSAI_ITEM.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr("SOSAI_NYUKINITEM").ToString()), "", dr("SOSAI_NYUKINITEM").ToString())

            txtBiko.Text = dr("BIKO").ToString

            lblSURPLUS_ID.Text = dr("SURPLUS_ID").ToString()
            lblSOSAI_NYUKIN_ID.Text = dr("SOSAI_NYUKIN_ID").ToString()
            lblSOSAI_SEQ_NO.Text = dr("SOSAI_SEQ_NO").ToString()

            Return True
        Catch ex As Exception
            ' Only logs here; the caller GetJishashiharai shows E0028 when this returns False.
            Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            logger.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Only disables controls and never re-enables them, so it relies on Init and the earlier
    ''' display leaving them enabled. The tax rules go by combo index: only index 2 allows a rate
    ''' change, and indexes 0 and 1 block the tax amount, so they depend on the item order in
    ''' cmbTAX_KBN.
    ''' </summary>
    Private Sub SetEnabled()

        If cmbTAX_KBN.SelectedIndex <> 2 Then
            '税区分が「＊」→「１」以外の場合、税率ドロップダウン変更不可
            cmbTAX_RATE.Enabled = False
        End If

        If cmbTAX_KBN.SelectedIndex = 1 Or cmbTAX_KBN.SelectedIndex = 0 Then
            '非課税もしくは不課税は消費税非加算の為、消費税額入力不可(消費税額が発生しないものは入力不可)
            txtTAX_GAKU.Enabled = False
        End If

        If optYanushi.Checked = False Then
            cmbSOKINSAKI_KOUZA_SEQ.Enabled = False
        End If

        ' In mode 1 from the payment list form, a filled contract locks the building, payee and
        ' room inputs, since the contract already fixes them. In mode 2, or when opened from any
        ' other form, the payee kind, contract, payee, building and room are all locked. Mode 1
        ' from the list with no contract changes nothing here.
        If intMode = 1 And DirectCast(_frm, Control).Name = "frmJishashiharaiList" Then
            If Not String.IsNullOrWhiteSpace(txtKEIYAKU_ID.Text) Then
                txtBUKKEN_NO.Enabled = False
                btnBukken.Enabled = False
                txtPAYEE_ID.Enabled = False
                btnPayee.Enabled = False
                txtROOM_NO.Enabled = False
                btnLst.Enabled = False
                lstROOM_NO.Enabled = False

            End If
        ElseIf intMode = 2 Or DirectCast(_frm, Control).Name <> "frmJishashiharaiList" Then
            grpPAY_KBN.Enabled = False
            txtKEIYAKU_ID.Enabled = False
            btnKeiyaku.Enabled = False
            txtPAYEE_ID.Enabled = False
            btnPayee.Enabled = False
            txtBUKKEN_NO.Enabled = False
            btnBukken.Enabled = False
            txtROOM_NO.Enabled = False
            btnLst.Enabled = False
            lstROOM_NO.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Lists every room with DFG = 0 of the building in lblBUKKEN_ID, sized to the number of rooms.
    ''' </summary>
    Private Sub btnLst_Click(sender As Object, e As EventArgs) Handles btnLst.Click
        '----------------------------------------------------------------------
        ' ログ定義
        '----------------------------------------------------------------------
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)  'ログオブジェクトの生成
        '----------------------------------------------------------------------
        ' 変数定義
        '----------------------------------------------------------------------
        Dim sql As New System.Text.StringBuilder
        Dim dt As DataTable

        sql.Clear()
        sql.Append("SELECT ROOM_NO ")
        sql.Append("FROM T_ROOM ")
        sql.Append("WHERE BUKKEN_ID = @BUKKEN_ID ")
        sql.Append("AND DFG = 0")


        Dim cmdParam As DataTable = CreateParamDataTable()
        AddParamDataTable(cmdParam, "@BUKKEN_ID", SqlDbType.Int, lblBUKKEN_ID.Text)

        '部屋テーブルより抽出
        dt = GetDataTable(sql.ToString, cmdParam)
        logger.Info(mdlCommandTextWithParameters)

        ' Height is (rows + 2) × 17, capped at 200. 5 rooms give 119 and 10 rooms give 204, which
        ' is capped to 200. With no rooms the list is left as it was and not shown.
        If dt.Rows.Count > 0 Then
            '行数で高さ設定
            If (dt.Rows.Count + 2) * 17 < 200 Then
                lstROOM_NO.Height = (dt.Rows.Count + 2) * 17
            Else
                lstROOM_NO.Height = 200
            End If
            'リスト表示
            lstROOM_NO.Visible = True

            '使用可能状態
            lstROOM_NO.Enabled = True
            'データセットするカラムとデータソースを指定
            lstROOM_NO.DataSource = dt
            lstROOM_NO.DisplayMember = "ROOM_NO"
            lstROOM_NO.Focus()
        End If

    End Sub

End Class
