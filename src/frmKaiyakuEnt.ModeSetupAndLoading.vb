' Loads and prepares the cancellation entry screen in one of three modes: register (setIns),
' update (setUpd) or delete (SetDel). Each mode method sets the caption, calls init, copies _Key
' and _Key_2 into the contract id and sequence text boxes, then runs a chain of loaders in which
' each one runs only while every earlier one has returned True. getKihon, getSokinFrom and
' getKaiyaku read their query keys back from those two text boxes, so the boxes must be filled
' before the chain starts. Loader failures are shown through comMsg and logged, and the mode
' method returns the combined result.
Imports System.Text
Imports log4net

Partial Public Class frmKaiyakuEnt
    Inherits System.Windows.Forms.Form

    '------------------------------------------------------------------------------------------------------------------------
    '   内部変数定義
    '------------------------------------------------------------------------------------------------------------------------

    ' 更新有りフラグ

    ' デフォルト消費税率

#Region "setMode"

    ''' <summary>
    '''     初期表示処理（登録）
    ''' </summary>
    ''' <returns> True:正常 False：異常</returns>
    ''' <remarks></remarks>
    Private Function setIns() As Boolean

        ' The logger is named after the running method, so a log entry shows which mode or loader
        ' wrote it.
        Dim log As ILog = LogManager.GetLogger(Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            Me.Text = "解約登録(登録)"
            ' _strDefaultFormText is kept apart from Me.Text because every loader passes it as the
            ' caption argument of comMsg.DispMsg.
            _strDefaultFormText = "解約登録(登録)"

            init()

            ' The loaders take their keys from these text boxes, not from _Key and _Key_2, so this
            ' assignment has to come before the chain below.
            Me.txtKeiyaku_id.Text = _Key

            Me.txtKy_seq.Text = _Key_2

            ' A tax rate of zero or less counts as a failure. The error is shown and blnRet starts
            ' as False, so none of the loaders run and btnExc is disabled.
            _decDefaultTaxRate = com.GetDefaultTax()
            Dim blnRet As Boolean
            If _decDefaultTaxRate <= 0 Then
                comMsg.DispMsg("E0028", _strDefaultFormText, "最新の消費税率取得", "", "", "", "")
                blnRet = False
            Else
                blnRet = True
            End If

            ' Each loader runs only while blnRet is still True, so the first failure stops the
            ' chain and its message is the only one shown. For example, if getKaiyaku finds an
            ' existing cancellation row while intMode is 1, it returns False and getSokinFrom and
            ' every later loader are skipped. Register passes 2 to getKaiyakutsuki where update
            ' and delete pass 41, and it leaves out getKaiyakuhi, the Koujo loaders, getSeikyu and
            ' the Yanushi loaders.
            If blnRet Then blnRet = getKihon()
            If blnRet Then blnRet = getKaiyaku()
            If blnRet Then blnRet = getSokinFrom()
            If blnRet Then blnRet = getKaiyakutsuki(2)
            If blnRet Then blnRet = getAzukari()
            If blnRet Then blnRet = getMishu()
            If blnRet Then blnRet = getKazyo()
            If blnRet Then blnRet = getHosho()
            If blnRet Then blnRet = getKaiyakutsuki_Sokin()
            If blnRet Then blnRet = getKaiyakuhi_Sokin()

            ' On failure, disabling btnExc is the only reaction here; the tab and selection reset
            ' below still runs, and False is returned.
            If Not blnRet Then
                If btnExc.Enabled Then
                    btnExc.Enabled = False
                End If
            Else
                ' After a successful load the receipt date defaults to today, as a yyyy/MM/dd
                ' string. The billing grids, the two charge boxes and the settlement group stay
                ' disabled in register mode.
                txtCancel_rcpt_date.Value = DateTime.Now.ToString("yyyy/MM/dd")

                dgvSeikyu.Enabled = False

                dgvYanushi.Enabled = False

                txtSeikyuhi_Keiyaku.Enabled = False

                txtKozyohi.Enabled = False

                txtSeikyuhi.Enabled = False

                gbSeisan.Enabled = False
            End If

            ' Each nested tab page is selected in turn while its grids' selections are cleared.
            ' The final assignments leave tabKeiyakutsuki on tabNyukin, tabSeisan_detail on
            ' tabSeisankeiyakusha and tabInfo on tabBase.
            tabInfo.SelectedTab = tabSeisan
            tabSeisan_detail.SelectedTab = tabSeisankeiyakusha
            tabKeiyakutsuki.SelectedTab = tabNyukin
            dgvKaiyakutsuki.ClearSelection()
            dgvAzukari.ClearSelection()
            dgvKaiyakuhi.ClearSelection()
            tabKeiyakutsuki.SelectedTab = tabMinyukin
            dgvMishu.ClearSelection()
            dgvKazyo.ClearSelection()
            tabKeiyakutsuki.SelectedTab = tabNyukin
            tabSeisan_detail.SelectedTab = tabSeisanyanushi
            dgvAzukarihosho.ClearSelection()
            tabSeisan_detail.SelectedTab = tabKaiyaku
            dgvSeikyu.ClearSelection()
            dgvYanushi.ClearSelection()
            tabSeisan_detail.SelectedTab = tabSeisankeiyakusha
            tabInfo.SelectedTab = tabBase

            Return blnRet

        Catch ex As Exception
            ' Unexpected exceptions show the raw exception message instead of a comMsg code, and
            ' only the stack trace is logged.
            Windows.Forms.MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    '''     初期表示処理（更新）
    ''' </summary>
    ''' <returns> True:正常 False：異常</returns>
    ''' <remarks></remarks>
    Private Function setUpd() As Boolean

        Dim log As ILog = LogManager.GetLogger(Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            Me.Text = "解約登録(更新)"
            _strDefaultFormText = "解約登録(更新)"

            init()

            Me.txtKeiyaku_id.Text = _Key

            Me.txtKy_seq.Text = _Key_2

            ' This is the same tax-rate check as register mode. A rate of zero or less stops the
            ' whole chain.
            _decDefaultTaxRate = com.GetDefaultTax()
            Dim blnRet As Boolean
            If _decDefaultTaxRate <= 0 Then
                comMsg.DispMsg("E0028", _strDefaultFormText, "最新の消費税率取得", "", "", "", "")
                blnRet = False
            Else
                blnRet = True
            End If

            ' Compared with register, the update order loads getSokinFrom before getKaiyaku and
            ' adds the deduction, billing and Yanushi loaders.
            If blnRet Then blnRet = getKihon()
            If blnRet Then blnRet = getSokinFrom()
            If blnRet Then blnRet = getKaiyaku()
            If blnRet Then blnRet = getKaiyakutsuki(41)
            If blnRet Then blnRet = getKaiyakuhi()
            If blnRet Then blnRet = getAzukari()
            If blnRet Then blnRet = getMishu()
            If blnRet Then blnRet = getKazyo()
            If blnRet Then blnRet = getHosho()
            If blnRet Then blnRet = getKaiyakutsuki_Sokin()
            If blnRet Then blnRet = getKaiyakuhi_Sokin()
            If blnRet Then blnRet = getKaiyakutsuki_Koujo_Sokin()
            If blnRet Then blnRet = getKaiyakuhi_Koujo_Sokin()
            If blnRet Then blnRet = getSeikyu()
            If blnRet Then
                ' getYanushiSeikyu runs only if getYanushiKoujo succeeded, which is the same as
                ' the chained form above.
                blnRet = getYanushiKoujo()
                If blnRet Then blnRet = getYanushiSeikyu()
            End If

            If Not blnRet Then
                If btnExc.Enabled Then
                    btnExc.Enabled = False
                End If
            ElseIf cmbSeisan_status.SelectedValue = 1 Then
                ' 精算ステータスの値が1(精算済み)の場合処理を行う
                txtCancel_date.Enabled = False
                ' This branch is reached only when every loader succeeded. SelectedValue comes
                ' from SEISAN_STATUS, set by getKaiyaku. With status 1, the cancellation date,
                ' btnHiwari and the three entry grids are locked.
                dgvKaiyakutsuki.Enabled = False
                btnHiwari.Enabled = False
                dgvAzukari.Enabled = False
                dgvKaiyakuhi.Enabled = False
            End If

            If blnRet Then
                ' ステータス初期化
                _flgDirty = False
                ' The flags are cleared only after a full successful load, so the values written
                ' into controls during loading start from a clean state. On failure they are not
                ' touched here.
                _blnUpdKaiyakutsuki = False
                _blnUpdAzukari = False
                _blnUpdKaiyakuhi = False
                _blnUpdSeikyu = False
                _blnUpdYanushi = False
                _blnUpdKaiyakutsuki_Sokin = False
                _blnUpdKaiyakuhi_Sokin = False
                _blnUpdKaiyakutsuki_Koujo_Sokin = False
                _blnUpdKaiyakuhi_Koujo_Sokin = False

                tabInfo.SelectedTab = tabSeisan
                tabSeisan_detail.SelectedTab = tabSeisankeiyakusha
                tabKeiyakutsuki.SelectedTab = tabNyukin
                dgvKaiyakutsuki.ClearSelection()
                dgvAzukari.ClearSelection()
                dgvKaiyakuhi.ClearSelection()
                tabKeiyakutsuki.SelectedTab = tabMinyukin
                dgvMishu.ClearSelection()
                dgvKazyo.ClearSelection()
                tabKeiyakutsuki.SelectedTab = tabNyukin
                tabSeisan_detail.SelectedTab = tabSeisanyanushi
                dgvAzukarihosho.ClearSelection()
                tabSeisan_detail.SelectedTab = tabKaiyaku
                dgvSeikyu.ClearSelection()
                dgvYanushi.ClearSelection()
                tabSeisan_detail.SelectedTab = tabSeisankeiyakusha
                tabInfo.SelectedTab = tabBase

                ' Update returns True only on this path. Any loader failure returns False after
                ' btnExc has been disabled.
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Windows.Forms.MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try


    End Function

    ''' <summary>
    '''     初期表示処理（削除）
    ''' </summary>
    ''' <returns> True:正常 False：異常</returns>
    ''' <remarks></remarks>
    Private Function SetDel() As Boolean

        Dim log As ILog = LogManager.GetLogger(Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            Me.Text = "解約登録(削除)"
            _strDefaultFormText = "解約登録(削除)"

            init()

            Me.txtKeiyaku_id.Text = _Key
            Me.txtKy_seq.Text = _Key_2

            ' Delete mode does not check the tax rate. Its chain starts directly with getKihon and
            ' then runs the same loaders as update mode.
            Dim blnRet As Boolean = getKihon()

            If blnRet Then blnRet = getSokinFrom()
            If blnRet Then blnRet = getKaiyaku()
            If blnRet Then blnRet = getKaiyakutsuki(41)
            If blnRet Then blnRet = getKaiyakuhi()
            If blnRet Then blnRet = getAzukari()
            If blnRet Then blnRet = getMishu()
            If blnRet Then blnRet = getKazyo()
            If blnRet Then blnRet = getHosho()
            If blnRet Then blnRet = getKaiyakutsuki_Sokin()
            If blnRet Then blnRet = getKaiyakuhi_Sokin()
            If blnRet Then blnRet = getKaiyakutsuki_Koujo_Sokin()
            If blnRet Then blnRet = getKaiyakuhi_Koujo_Sokin()
            If blnRet Then blnRet = getSeikyu()
            If blnRet Then
                blnRet = getYanushiKoujo()
                If blnRet Then blnRet = getYanushiSeikyu()
            End If


            ' 入力項目を使用不可にする
            Dim cmn As Common = New Common
            ' Every control whose name does not contain "tab", "btnExc" or "btnEnd"
            ' (case-sensitive substring match) is disabled. This leaves the tab controls usable
            ' for browsing and keeps the execute and end buttons active. It runs whether or not
            ' loading succeeded.
            Dim ctrls As Windows.Forms.Control() = cmn.GetAllControls(Me)
            For Each ctrl As Windows.Forms.Control In ctrls
                ' The match is on a substring anywhere in the name, so any control whose name
                ' contains "tab" stays enabled, not only the tab controls.
                If ctrl.Name.Contains("tab") Then
                Else
                    If ctrl.Name.Contains("btnExc") Then
                    Else
                        If ctrl.Name.Contains("btnEnd") Then
                        Else
                            ctrl.Enabled = False
                        End If
                    End If
                End If
            Next

            If blnRet Then
                ' ステータス初期化
                _flgDirty = False
                ' These are the same flag and tab resets as update mode, applied only when every
                ' loader returned True.
                _blnUpdKaiyakutsuki = False
                _blnUpdAzukari = False
                _blnUpdKaiyakuhi = False
                _blnUpdSeikyu = False
                _blnUpdYanushi = False
                _blnUpdKaiyakutsuki_Sokin = False
                _blnUpdKaiyakuhi_Sokin = False
                _blnUpdKaiyakutsuki_Koujo_Sokin = False
                _blnUpdKaiyakuhi_Koujo_Sokin = False

                tabInfo.SelectedTab = tabSeisan
                tabSeisan_detail.SelectedTab = tabSeisankeiyakusha
                tabKeiyakutsuki.SelectedTab = tabNyukin
                dgvKaiyakutsuki.ClearSelection()
                dgvAzukari.ClearSelection()
                dgvKaiyakuhi.ClearSelection()
                tabKeiyakutsuki.SelectedTab = tabMinyukin
                dgvMishu.ClearSelection()
                dgvKazyo.ClearSelection()
                tabKeiyakutsuki.SelectedTab = tabNyukin
                tabSeisan_detail.SelectedTab = tabSeisanyanushi
                dgvAzukarihosho.ClearSelection()
                tabSeisan_detail.SelectedTab = tabKaiyaku
                dgvSeikyu.ClearSelection()
                dgvYanushi.ClearSelection()
                tabSeisan_detail.SelectedTab = tabSeisankeiyakusha
                tabInfo.SelectedTab = tabBase

                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Windows.Forms.MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return False

        End Try

    End Function

#End Region
#Region "基本情報取得・表示"
    ''' <summary>
    ''' Loads the contract for the id and sequence in the text boxes, joined to its property, room
    ''' and KYS master row. It fills the property, room, KYS and owner fields and txtUpdateTime. If
    ''' no row is found it shows E0022 and returns False.
    ''' </summary>
    Private Function getKihon() As Boolean

        Dim log As ILog = LogManager.GetLogger(Reflection.MethodBase.GetCurrentMethod().Name)
        Dim clsFormat As CommonFormat = New CommonFormat

        Try

            Dim strSelect As New StringBuilder
            Dim dt_Param As New DataTable
            Dim dt_Select As New DataTable

            ' The comma-separated tables act as inner joins with DFG = 0 on contract, property and
            ' room. A contract whose property or room row is missing or flagged is therefore
            ' reported as not found. M_KYS has no DFG condition.
            strSelect.Append("SELECT T_KEIYAKU.* ,BUKKEN_MEI,BUKKEN_NO,ROOM_NO,KYS_MEI,T_ROOM.OWNER_ID")
            strSelect.Append(" FROM T_KEIYAKU ")
            strSelect.Append(" , T_BUKKEN,T_ROOM,M_KYS ")
            strSelect.Append("WHERE T_KEIYAKU.KEIYAKU_ID       = @KEIYAKU_ID")
            strSelect.Append("  AND T_KEIYAKU.KY_SEQ           = @KY_SEQ")

            strSelect.Append("  AND T_KEIYAKU.BUKKEN_ID        = T_BUKKEN.BUKKEN_ID")
            strSelect.Append("  AND T_KEIYAKU.ROOM_ID          = T_ROOM.ROOM_ID")
            strSelect.Append("  AND T_BUKKEN.BUKKEN_ID         = T_ROOM.BUKKEN_ID")
            strSelect.Append("  AND T_KEIYAKU.KYS_ID           = M_KYS.KYS_ID")
            strSelect.Append("  AND T_KEIYAKU.DFG              = 0")
            strSelect.Append("  AND T_BUKKEN.DFG               = 0")
            strSelect.Append("  AND T_ROOM.DFG                 = 0")

            dt_Param = CreateParamDataTable()
            Call AddParamDataTable(dt_Param, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            Call AddParamDataTable(dt_Param, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)
            dt_Select = GetDataTable(strSelect.ToString, dt_Param)

            log.Info(mdlCommandTextWithParameters)

            If dt_Select.Rows.Count = 0 Then
                comMsg.DispMsg("E0022", Me._strDefaultFormText, "契約情報", "", "", "", "")
                Return False
            End If

            ' Only the first row is used. CStr on a DBNull column throws, and the catch reports
            ' that as E0028 for basic-information display.
            Me.txtBukken_no.Text = CStr(dt_Select.Rows(0).Item("BUKKEN_NO"))
            Me.txtBukken_id.Text = CStr(dt_Select.Rows(0).Item("BUKKEN_ID"))
            Me.lblBukken_mei.Text = CStr(dt_Select.Rows(0).Item("BUKKEN_MEI"))
            Me.txtRoom_no.Text = CStr(dt_Select.Rows(0).Item("ROOM_NO"))
            Me.txtRoom_id.Text = CStr(dt_Select.Rows(0).Item("ROOM_ID"))
            Me.txtKys_id.Text = CStr(dt_Select.Rows(0).Item("KYS_ID"))
            Me.lblKys_mei.Text = CStr(dt_Select.Rows(0).Item("KYS_MEI"))
            ' This holds the contract's UPDATETIME. In update and delete modes getKaiyaku later
            ' overwrites it with the cancellation row's UPDATETIME. In register mode getKaiyaku
            ' returns before that, so the contract value stays.
            Me.txtUpdateTime.Text = clsFormat.CNGStringDateTime(CDate(dt_Select.Rows(0).Item("UPDATETIME")))
            Me.txtOwn_id.Text = CStr(dt_Select.Rows(0).Item("OWNER_ID"))

            Return True

        Catch ex As Exception

            comMsg.DispMsg("E0028", Me._strDefaultFormText, "基本情報表示", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False

        End Try

    End Function
    ''' <summary>
    ''' Reads the latest GYOMU_KIKAN_FROM for the contract from T_SOKIN_RULE; TOP (1) with DESC
    ''' picks the newest. For example, if the rules start on the 1st of one month and the 1st of a
    ''' later month, the later date is shown. Having no rule is not an error: True is returned and
    ''' txtGyomu_kikan_from keeps its value.
    ''' </summary>
    Private Function getSokinFrom() As Boolean

        Dim log As ILog = LogManager.GetLogger(Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            Dim strSelect As New StringBuilder
            Dim dt_Param As New DataTable
            Dim dt_Select As New DataTable

            strSelect.Append("SELECT TOP (1) GYOMU_KIKAN_FROM ")
            strSelect.Append(" FROM T_SOKIN_RULE ")
            strSelect.Append("WHERE KEIYAKU_ID = @KEIYAKU_ID")
            strSelect.Append("  AND KY_SEQ = @KY_SEQ")
            strSelect.Append("  AND DFG    = 0 ")
            strSelect.Append("ORDER BY GYOMU_KIKAN_FROM DESC")

            dt_Param = CreateParamDataTable()
            Call AddParamDataTable(dt_Param, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            Call AddParamDataTable(dt_Param, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)

            dt_Select = GetDataTable(strSelect.ToString, dt_Param)
            log.Info(mdlCommandTextWithParameters)
            If dt_Select.Rows.Count <> 0 Then

                Me.txtGyomu_kikan_from.Value = dt_Select.Rows(0).Item("GYOMU_KIKAN_FROM")

            End If

            Return True

        Catch ex As Exception

            comMsg.DispMsg("E0028", Me._strDefaultFormText, "業務開始日の取得", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False

        End Try

    End Function

#End Region

#Region "解約情報処理"

    ''' <summary>
    '''     解約情報取得・表示
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getKaiyaku() As Boolean

        ' Reads the active cancellation row for the contract and fills the cancellation fields.
        ' What counts as an error depends on intMode.
        Dim log As ILog = LogManager.GetLogger(Reflection.MethodBase.GetCurrentMethod().Name)
        Dim clsFormat As CommonFormat = New CommonFormat

        Try
            Dim strSelect As New StringBuilder
            Dim dt_Param As New DataTable
            Dim dt_Select As New DataTable

            strSelect.Append("SELECT T_KEIYAKU_CANCEL.* ")
            strSelect.Append(",USER_MEI")
            strSelect.Append(" FROM T_KEIYAKU_CANCEL ")
            ' LEFT JOIN keeps the cancellation row even when the reception user is missing;
            ' lblTantou is then blank.
            strSelect.Append(" LEFT JOIN M_USER ON T_KEIYAKU_CANCEL.CANCEL_RCPT_TANTO_ID = M_USER.USER_ID ")
            strSelect.Append("WHERE T_KEIYAKU_CANCEL.KEIYAKU_ID = @KEIYAKU_ID")
            strSelect.Append("  AND T_KEIYAKU_CANCEL.KY_SEQ = @KY_SEQ")
            strSelect.Append("  AND T_KEIYAKU_CANCEL.DFG = 0")

            dt_Param = CreateParamDataTable()
            Call AddParamDataTable(dt_Param, "@KEIYAKU_ID", SqlDbType.Int, txtKeiyaku_id.Text)
            Call AddParamDataTable(dt_Param, "@KY_SEQ", SqlDbType.SmallInt, txtKy_seq.Text)
            dt_Select = GetDataTable(strSelect.ToString, dt_Param)

            log.Info(mdlCommandTextWithParameters)

            ' When intMode is 1, an existing active cancellation row is an error (E0116 with the
            ' contract id), and having none returns True without touching any field. In other
            ' modes, having no row is E0022. So the field filling below runs only outside intMode
            ' 1, and only when a row exists.
            If intMode = 1 Then

                If dt_Select.Rows.Count > 0 Then
                    comMsg.DispMsg("E0116", Me._strDefaultFormText, "解約情報", txtKeiyaku_id.Text, "", "", "")
                    Return False
                End If
                Return True
            Else
                If dt_Select.Rows.Count = 0 Then
                    comMsg.DispMsg("E0022", Me._strDefaultFormText, "解約情報", "", "", "", "")
                    Return False
                End If

            End If

            ' A NULL date column turns into an empty string through ToString, so the picker is
            ' cleared to Nothing instead of being parsed.
            If Not String.IsNullOrWhiteSpace(dt_Select.Rows(0).Item("CANCEL_RCPT_DATE").ToString) Then
                Me.txtCancel_rcpt_date.Value = Date.Parse(dt_Select.Rows(0).Item("CANCEL_RCPT_DATE"))
            Else
                Me.txtCancel_rcpt_date.Value = Nothing
            End If
            Me.txtCancel_rcpt_tanto_id.Text = dt_Select.Rows(0).Item("CANCEL_RCPT_TANTO_ID").ToString
            Me.lblTantou.Text = dt_Select.Rows(0).Item("USER_MEI").ToString

            If Not String.IsNullOrWhiteSpace(dt_Select.Rows(0).Item("CANCEL_DATE").ToString) Then
                Me.txtCancel_date.Value = Date.Parse(dt_Select.Rows(0).Item("CANCEL_DATE"))
                ' SetHiwariCount is called only when a cancellation date was loaded, and only
                ' after txtCancel_date has received it.
                SetHiwariCount()
            Else
                Me.txtCancel_date.Value = Nothing
            End If
            Me.txtCancel_reason.Text = dt_Select.Rows(0).Item("CANCEL_REASON").ToString

            If Not String.IsNullOrWhiteSpace(dt_Select.Rows(0).Item("SEISANGAK_FIX_DATE").ToString) Then
                Me.txtSeisangak_fix_date.Value = Date.Parse(dt_Select.Rows(0).Item("SEISANGAK_FIX_DATE"))
            Else
                Me.txtSeisangak_fix_date.Value = Nothing
            End If

            ' setUpd later tests this combo's SelectedValue against 1 to decide whether to lock
            ' the entry controls.
            cmbSeisan_status.SelectedValue = dt_Select.Rows(0).Item("SEISAN_STATUS")

            ' This replaces the contract UPDATETIME written by getKihon with the cancellation
            ' row's own UPDATETIME.
            Me.txtUpdateTime.Text = clsFormat.CNGStringDateTime(CDate(dt_Select.Rows(0).Item("UPDATETIME")))

            Return True

        Catch ex As Exception
            ' Any exception here, including a date that fails Date.Parse or a NULL UPDATETIME in
            ' CDate, is reported as E0028 for cancellation display.
            comMsg.DispMsg("E0028", Me._strDefaultFormText, "解約情報表示", "", "", "", "")
            log.Error(ex.StackTrace)

            Return False

        End Try

    End Function

#End Region
End Class
