' Runs the payment item list screen: it loads payment items from M_NYUKIN_ITEM into one grid per
' setting category, and opens entry or association forms from buttons and double-clicks. SetDisp
' clears every grid and then loads the lists, then the two association lists, stopping at the
' first failure. A row action first copies the chosen row into the shared sNyukinItemMst structure
' and lblRow, and then opens a child form with a mode number. The form then disables itself.
' SosaKengen sets _flgReference for users without edit permission, and every double-click handler
' checks that flag before opening an edit form.
Imports REMS.CommonStruct

Partial Public Class frmNyukinItemList
    Inherits System.Windows.Forms.Form

#Region "メンバー定数"


#End Region

#Region "メンバー変数"

#End Region

#Region "メンバークラス"


#End Region

#Region "コントロール"
#End Region

    ''' <summary>
    ''' 各セルクリックイベント・システム使用入金項目設定用
    ''' </summary>
    ''' <param name="pTargetDgv">選択されているDataGridView</param>
    Private Sub SaveStructNyukinItemMst(ByVal pTargetDgv As DataGridView)
        ' Each handler names its logger after the running method, so log lines show which event
        ' failed.
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            ' Reads the current row, not a selected one. With no current row this throws, the
            ' catch shows E0028 and rethrows, so the caller opens no form.
            Dim dataToLoad As DataGridViewRow = pTargetDgv.Rows(pTargetDgv.CurrentRow.Index)
            ' Grid names map to column suffixes. For example, dgvNormal becomes "_Normal", so the
            ' first column read is "colNYUKIN_ITEM_Normal". Every list grid must name its columns
            ' with this suffix.
            Dim strKana = pTargetDgv.Name.Replace("dgv", "_")

            ' The values go into the shared structure that BtnUpd_Click, BtnDel_Click and the
            ' double-click handler read right after this call. CInt throws on a blank item code,
            ' setting or class cell, and the catch below handles it.
            sNyukinItemMst.SetNyukinItemMst(CInt(dataToLoad.Cells("colNYUKIN_ITEM" + strKana).Value),
                                            CStr(dataToLoad.Cells("colNYUKIN_ITEM_MEI" + strKana).Value),
                                            com.FncConvEmpty(dataToLoad.Cells("colNYUKIN_ITEM_MEI_PR" + strKana).Value),
                                            CInt(dataToLoad.Cells("colSETTEI_KBN" + strKana).Value),
                                            CInt(dataToLoad.Cells("colCLASS_KBN" + strKana).Value),
                                            FncConvZeno(dataToLoad.Cells("colNYUKIN_ITEM_KEIYAKU" + strKana).Value))

        Catch ex As Exception
            comMsg.DispMsg("E0028", _strDefaultFormText, "セルクリック")
            logger.Error(ex.StackTrace)
            ' The rethrow sends the error to the caller's catch as well. In ChkSelectedDgvList,
            ' that catch shows a second E0028 message.
            Throw

        End Try

    End Sub

    ''' <summary>
    ''' クラス内で参照するコントロールの使用・不使用を設定します
    ''' </summary>
    Private Sub SosaKengen()
        Dim com As New REMS.Common
        ' Users without the "NYUKIN_ITEM_02" permission get a read-only screen.
        If Not com.isSosakengen(sLoginInfo.LoginUserID, "NYUKIN_ITEM_02") Then
            ' 操作できない場合、参照のみにするため全てのボタンをDisabled
            Dim ctrls As Control() = com.GetAllControls(Me)
            For Each ctrl As Control In ctrls
                ' The match is a substring match on the control name. Any control whose name
                ' contains "btn" is disabled, including btnEnd, which is why btnEnd is turned back
                ' on below.
                If ctrl.Name.Contains("btn") Then
                    ctrl.Enabled = False
                End If
            Next
            ' The double-click handlers check this flag, so read-only users cannot open entry or
            ' association forms by double-clicking either.
            _flgReference = True
        End If

        ' The end button is always enabled, so the screen can be closed whatever the permission
        ' result was.
        btnEnd.Enabled = True

    End Sub

#Region "Controlイベント"

    ''' <summary>
    ''' テキストボックス KeyPress
    ''' </summary>
    Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim com As New REMS.Common
        ' The key filtering is delegated to REMS.Common. These handlers have no Handles clause, so
        ' they only act if they are wired up elsewhere.
        com.TextBox_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' 数字のみ可能なテキストボックス KeyPress
    ''' </summary>
    Private Sub NumericText_KeyPress(sender As Object, ByVal e As KeyPressEventArgs)
        Dim com As New REMS.Common
        com.NumericText_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' 数字とハイフンのみ可能なテキストボックス KeyPress
    ''' </summary>
    Private Sub NumericHyphenText_KeyPress(sender As Object, ByVal e As KeyPressEventArgs)
        Dim com As New REMS.Common
        com.NumericHyphenText_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' 数字とハイフンとドットのみ可能なテキストボックス KeyPress
    ''' </summary>
    Private Sub NumericHyphenDotText_KeyPress(sender As Object, ByVal e As KeyPressEventArgs)
        Dim com As New REMS.Common
        com.NumericHyphenDotText_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' コントロール更新時
    ''' </summary>
    Private Sub ControlsChanged(sender As Object, e As EventArgs)
        ' Any tracked control change marks the form dirty. SetDisp clears the flag again after a
        ' successful load.
        _flgDirty = True
    End Sub

#End Region

#Region "ボタンイベント"
    ''' <summary>
    ''' 終了ボタン
    ''' </summary>
    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        ' The form held in _frm is re-enabled before closing, which lets the screen that opened
        ' this one be used again.
        _frm.Enabled = True
        Close()

    End Sub

    ''' <summary>
    ''' Disposeイベント
    ''' </summary>
    Private Sub FrmKanrizyoho_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Me.Close()
    End Sub

    ''' <summary>
    ''' CSV出力ボタン
    ''' </summary>
    Private Sub BtnCsv_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCsv.Click
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim com As New Common
            ' Because -1 is not positive, DispNyukinItem adds no SETTEI_KBN filter. dgvCsv then
            ' receives every non-deleted item with no grey-out.
            Dim intNyukinKbn = -1
            If Not DispNyukinItem(intNyukinKbn, dgvCsv) Then
                comMsg.DispMsg("E0028", _strDefaultFormText, "CSV出力用データの取得")
                Exit Sub
            End If

            ' The export reads the hidden dgvCsv grid, not the visible tab, so the CSV always
            ' holds all categories.
            com.OutPutCsv(dgvCsv, _strDefaultFormText, True)

        Catch ex As Exception
            comMsg.DispMsg("E0028", _strDefaultFormText, "CSV出力")
            logger.Error(ex.StackTrace)

        End Try
    End Sub

    ''' <summary>
    ''' 登録ボタンクリック
    ''' </summary>
    Private Sub BtnIns_Click(sender As Object, e As EventArgs) Handles btnIns.Click
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            ' Only update is allowed on the association tab, so insert and delete stop here with
            ' E0034.
            If tabMain.SelectedTab.Name.Equals(tabAssociate.Name) Then
                comMsg.DispMsg("E0034", _strDefaultFormText, "敷金・保証金関連付", "登録、削除ボタンの使用は")
                Exit Sub
            End If
            Dim intSetteiKbn As Integer = GetTabSetteiKbn()
            ' The setting category taken from the selected tab must be at least tabNormal's
            ' TabIndex. Otherwise no entry form opens and E0108 is shown.
            If intSetteiKbn < tabNormal.TabIndex Then
                comMsg.DispMsg("E0108", _strDefaultFormText, "登録用の設定区分")
                Exit Sub
            End If

            ' Setting lblRow to "-1" marks that no existing row is being edited.
            lblRow.Text = "-1"
            Dim dataToSend As Integer = 1

            ' Mode 1 with an empty item code opens the entry form for a new item. Update passes 2
            ' and delete passes 3, each with the selected item code.
            _frmNyukinItemEnt = New frmNyukinItemEnt(
                                        Me, dataToSend, "", intSetteiKbn, _lstSysNyukinItem)
            _frmNyukinItemEnt.Owner = Me
            _frmNyukinItemEnt.Show()
            _frmNyukinItemEnt.Activate()
            ' This form stays disabled while the child form is open. The child receives Me, which
            ' is what lets it reach back to this form.
            Me.Enabled = False

        Catch ex As Exception
            comMsg.DispMsg("E0028", _strDefaultFormText, "登録ボタン")
            logger.Error(ex.StackTrace)

        End Try
    End Sub

    ''' <summary>
    ''' 更新ボタンクリック
    ''' </summary>
    Private Sub BtnUpd_Click(sender As Object, e As EventArgs) Handles btnUpd.Click
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            If tabMain.SelectedTab.Name.Equals(tabAssociate.Name) Then
                ' The tuple holds the success flag, the first cell of the selected row, and "S" or
                ' "H" for the grid it came from.
                Dim strShikikinHoshokinFlg As Tuple(Of Boolean, String, String) = ChkSelectedDgvListAssociate()

                If Not strShikikinHoshokinFlg.Item1 Then
                    Exit Sub
                End If
                ' "S" selects the class list for the shikikin grid. Any other tag, which in
                ' practice is "H", selects the hoshokin list.
                If strShikikinHoshokinFlg.Item3.Equals("S") Then
                    _lstAssociateClassKbn = GetAssociateClassKbnShikikin()
                Else
                    _lstAssociateClassKbn = GetAssociateClassKbnHoshokin()
                End If

                Dim lstSelectedClassKbn As New List(Of Integer)

                ' _lstAssociateClassKbn is indexed as an array and copied into a new List. If the
                ' array is empty, GetUpperBound returns -1, the loop does not run, and the child
                ' receives an empty list.
                For i As Integer = 0 To _lstAssociateClassKbn.GetUpperBound(0)
                    lstSelectedClassKbn.Add(_lstAssociateClassKbn(i))
                Next

                _frmNyukinItemAssociate = New frmNyukinItemAssociate(Me, 2, strShikikinHoshokinFlg.Item2, strShikikinHoshokinFlg.Item3, lstSelectedClassKbn)
                _frmNyukinItemAssociate.Owner = Me
                _frmNyukinItemAssociate.Show()
                _frmNyukinItemAssociate.Activate()
                Me.Enabled = False

                ' This return keeps the association path from falling through to the normal entry
                ' form below.
                Exit Sub

            End If

            ' This call must come before the form is built, because it fills sNyukinItemMst, which
            ' the next statement reads.
            If Not ChkSelectedDgvList() Then
                Exit Sub
            End If

            _frmNyukinItemEnt = New frmNyukinItemEnt(
                                        Me, 2, sNyukinItemMst.NyukinItem.ToString(), sNyukinItemMst.SetteiKbn, _lstSysNyukinItem)
            _frmNyukinItemEnt.Owner = Me
            _frmNyukinItemEnt.Show()
            _frmNyukinItemEnt.Activate()
            Me.Enabled = False

        Catch ex As Exception
            comMsg.DispMsg("E0028", _strDefaultFormText, "更新ボタン")
            logger.Error(ex.StackTrace)

        End Try
    End Sub

    ''' <summary>
    ''' 削除ボタンクリック
    ''' </summary>
    Private Sub BtnDel_Click(sender As Object, e As EventArgs) Handles btnDel.Click
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            If tabMain.SelectedTab.Name.Equals(tabAssociate.Name) Then
                comMsg.DispMsg("E0034", _strDefaultFormText, "敷金・保証金関連付", "登録、削除ボタンの使用は")
                Exit Sub
            End If

            If Not ChkSelectedDgvList() Then
                Exit Sub
            End If

            ' Checks if any input of system match /w selected
            If _lstSysNyukinItem.Contains(sNyukinItemMst.NyukinItem.ToString()) Then
                ' Items listed in the SystemNyukinItem setting cannot be deleted. They are the
                ' same rows that DispNyukinItem greys out.
                comMsg.DispMsg("E0034", _strDefaultFormText, "処理対象の入金項目", "システムで使用する入金項目のため、削除")
                Exit Sub
            End If

            _frmNyukinItemEnt = New frmNyukinItemEnt(
                                        Me, 3, sNyukinItemMst.NyukinItem.ToString(), sNyukinItemMst.SetteiKbn, _lstSysNyukinItem)
            _frmNyukinItemEnt.Owner = Me
            _frmNyukinItemEnt.Show()
            _frmNyukinItemEnt.Activate()
            Me.Enabled = False

        Catch ex As Exception
            comMsg.DispMsg("E0028", _strDefaultFormText, "削除ボタン")
            logger.Error(ex.StackTrace)

        End Try
    End Sub

    ''' <summary>
    ''' 一覧クリックチェック
    ''' </summary>
    Private Function ChkSelectedDgvList() As Boolean
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            ' The selected tab's setting category picks the grid to check, so only the visible
            ' list counts.
            Dim dgvTarget As DataGridView = SetTargetDgv(GetTabSetteiKbn())

            ' The check needs exactly one selected row. DispNyukinItem clears the selection after
            ' loading, so the user must click a row first.
            If dgvTarget.SelectedRows.Count <> 1 Then
                comMsg.DispMsg("E0019", _strDefaultFormText)
                Return False
            End If

            ' 行データを構造体に保存
            SaveStructNyukinItemMst(dgvTarget)
            ' lblRow takes the first cell of the current row, which holds the item code column.
            lblRow.Text = CStr(dgvTarget.CurrentRow.Cells(0).Value)
            Return True
        Catch ex As Exception
            comMsg.DispMsg("E0028", _strDefaultFormText, "選択チェック")
            logger.Error(ex.StackTrace)
        End Try

    End Function

    ''' <summary>
    ''' 敷金・保証金関連付タブ専用 一覧クリックチェック
    ''' </summary>
    ''' <returns>Tuple(Boolean 選択エラーチェック,String 選択した入金区分, String 選択したテーブル名) </returns>
    Private Function ChkSelectedDgvListAssociate() As Tuple(Of Boolean, String, String)
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            ' Because And evaluates both sides, this is true only when neither grid has exactly
            ' one selected row. The Click handlers below clear the other grid, so normally at most
            ' one grid qualifies.
            If Not dgvShikikin.SelectedRows.Count = 1 And Not dgvHoshokin.SelectedRows.Count = 1 Then
                comMsg.DispMsg("E0019", _strDefaultFormText)
                Return Tuple.Create(False, String.Empty, String.Empty)
            End If

            ' If both grids somehow had a selected row, the shikikin grid would win.
            If dgvShikikin.SelectedRows.Count = 1 Then
                lblRow.Text = CStr(dgvShikikin.CurrentRow.Cells(0).Value)
                Return Tuple.Create(True, dgvShikikin.CurrentRow.Cells(0).Value.ToString(), "S")
            Else
                lblRow.Text = CStr(dgvHoshokin.CurrentRow.Cells(0).Value)
                Return Tuple.Create(True, dgvHoshokin.CurrentRow.Cells(0).Value.ToString(), "H")
            End If

        Catch ex As Exception
            comMsg.DispMsg("E0028", _strDefaultFormText, "敷金・保証金関連付タブ 一覧行選択チェック")
            logger.Error(ex.StackTrace)
            Return Tuple.Create(False, String.Empty, String.Empty)
        End Try

    End Function

#End Region

#Region "DGVイベント"
    ''' <summary>
    ''' 通常時～控除費タブ一覧ダブルクリック
    ''' </summary>
    Private Sub DgvTargetList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
            dgvNormal.DoubleClick,
            dgvKeiyaku.DoubleClick,
            dgvUpdate.DoubleClick,
            dgvKaiyaku.DoubleClick,
            dgvVariableCost.DoubleClick,
            dgvOtherSeikyu.DoubleClick,
            dgvPayment.DoubleClick,
            dgvDeductCost.DoubleClick
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            ' Read-only users get no response to a double-click, not even a message.
            If _flgReference Then
                Exit Sub
            End If

            Dim dgvTarget As DataGridView = SetTargetDgv(GetTabSetteiKbn())

            If dgvTarget.SelectedRows.Count <> 1 Then
                comMsg.DispMsg("E0019", _strDefaultFormText)
                Exit Sub
            End If

            ' 行データを構造体に保存
            SaveStructNyukinItemMst(dgvTarget)
            lblRow.Text = CStr(dgvTarget.CurrentRow.Cells(0).Value)

            _frmNyukinItemEnt = New frmNyukinItemEnt(
                                        Me, 2, sNyukinItemMst.NyukinItem.ToString(), sNyukinItemMst.SetteiKbn, _lstSysNyukinItem)
            _frmNyukinItemEnt.Owner = Me
            _frmNyukinItemEnt.Show()
            _frmNyukinItemEnt.Activate()
            Me.Enabled = False

        Catch ex As Exception
            comMsg.DispMsg("E0028", _strDefaultFormText, "通常時～控除費タブ一覧ダブルクリック")
            logger.Error(ex.StackTrace)

        End Try
    End Sub

    ''' <summary>
    ''' 敷金関連付一覧ダブルクリック
    ''' </summary>
    Private Sub DgvShikikin_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvShikikin.DoubleClick
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            If _flgReference Then
                Exit Sub
            End If

            If dgvShikikin.SelectedRows.Count <> 1 Then
                comMsg.DispMsg("E0019", _strDefaultFormText)
                Exit Sub
            End If

            ' The association path copies no row into sNyukinItemMst. The child form gets the
            ' first-cell value and the "S" tag directly.
            lblRow.Text = CStr(dgvShikikin.CurrentRow.Cells(0).Value)
            ' ClassKbnの設定
            _lstAssociateClassKbn = GetAssociateClassKbnShikikin()

            Dim lstSelectedClassKbn As New List(Of Integer)
            ' The array is copied into a List the same way as in BtnUpd_Click. An empty class
            ' array gives an empty list.
            For i As Integer = 0 To _lstAssociateClassKbn.GetUpperBound(0)
                lstSelectedClassKbn.Add(_lstAssociateClassKbn(i))
            Next
            _frmNyukinItemAssociate = New frmNyukinItemAssociate(
                Me, 2, dgvShikikin.CurrentRow.Cells(0).Value.ToString(), "S", lstSelectedClassKbn)
            _frmNyukinItemAssociate.Owner = Me
            _frmNyukinItemAssociate.Show()
            _frmNyukinItemAssociate.Activate()
            Me.Enabled = False

        Catch ex As Exception
            comMsg.DispMsg("E0028", _strDefaultFormText, "敷金関連付一覧ダブルクリック")
            logger.Error(ex.StackTrace)

        End Try
    End Sub

    ''' <summary>
    ''' 保証金関連付一覧ダブルクリック
    ''' </summary>
    Private Sub DgvHoshokin_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvHoshokin.DoubleClick
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            If _flgReference Then
                Exit Sub
            End If

            If dgvHoshokin.SelectedRows.Count <> 1 Then
                comMsg.DispMsg("E0019", _strDefaultFormText)
                Exit Sub
            End If

            ' This mirrors the shikikin handler, except that it uses the hoshokin class list and
            ' passes "H".
            lblRow.Text = CStr(dgvHoshokin.CurrentRow.Cells(0).Value)
            ' ClassKbnの設定
            _lstAssociateClassKbn = GetAssociateClassKbnHoshokin()

            Dim lstSelectedClassKbn As New List(Of Integer)
            For i As Integer = 0 To _lstAssociateClassKbn.GetUpperBound(0)
                lstSelectedClassKbn.Add(_lstAssociateClassKbn(i))
            Next
            _frmNyukinItemAssociate = New frmNyukinItemAssociate(
                Me, 2, dgvHoshokin.CurrentRow.Cells(0).Value.ToString(), "H", lstSelectedClassKbn)
            _frmNyukinItemAssociate.Owner = Me
            _frmNyukinItemAssociate.Show()
            _frmNyukinItemAssociate.Activate()
            Me.Enabled = False

        Catch ex As Exception
            comMsg.DispMsg("E0028", _strDefaultFormText, "保証金関連付一覧ダブルクリック")
            logger.Error(ex.StackTrace)

        End Try

    End Sub

    ''' <summary>
    ''' 敷金関連付一覧選択時、保証金関連付の一覧選択を解除する
    ''' </summary>
    Private Sub DgvShikikin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvShikikin.Click
        ' Clearing the other grid's selection keeps at most one association grid selected, which
        ' ChkSelectedDgvListAssociate relies on.
        dgvHoshokin.ClearSelection()
    End Sub

    ''' <summary>
    ''' 保証金関連付一覧選択時、敷金関連付の一覧選択を解除する
    ''' </summary>
    Private Sub DgvHoshokin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvHoshokin.Click
        dgvShikikin.ClearSelection()
    End Sub

#End Region

#Region "ファンクション"

#Region "画面初期処理"
    ''' <summary>
    ''' 画面初期処理
    ''' </summary>
    ''' <returns>True:正常　False:異常</returns>
    Private Function SetDisp() As Boolean

        Try
            '初期処理
            Init()

            Dim flgFin As Boolean

            ' Each step runs only if the previous one succeeded, in this order: the item lists,
            ' then the association list for 200, then the one for 210.
            flgFin = GetNyukinItem()

            If flgFin Then
                flgFin = GetAssociate(200)
            End If

            If flgFin Then
                flgFin = GetAssociate(210)
            End If

            ' On success this branch enables CSV output and the eight lists. It does not touch
            ' btnUpd or btnDel, so they keep any state that SosaKengen set.
            If flgFin Then
                _flgDirty = False
                btnCsv.Enabled = True
                dgvNormal.Enabled = True
                dgvKeiyaku.Enabled = True
                dgvUpdate.Enabled = True
                dgvKaiyaku.Enabled = True
                dgvVariableCost.Enabled = True
                dgvOtherSeikyu.Enabled = True
                dgvPayment.Enabled = True
                dgvDeductCost.Enabled = True

            Else
                ' On failure, CSV, update, delete and all eight lists are disabled, leaving only
                ' insert and end usable when permitted.
                btnCsv.Enabled = False
                btnUpd.Enabled = False
                btnDel.Enabled = False
                dgvNormal.Enabled = False
                dgvKeiyaku.Enabled = False
                dgvUpdate.Enabled = False
                dgvKaiyaku.Enabled = False
                dgvVariableCost.Enabled = False
                dgvOtherSeikyu.Enabled = False
                dgvPayment.Enabled = False
                dgvDeductCost.Enabled = False
                Return False
            End If

            ' When _flgFirst is False, the CSV output tab is removed from the tab strip and the
            ' normal tab is selected. The removal position comes from tabCsvOutput.TabIndex.
            If _flgFirst = False Then
                tabMain.TabPages.RemoveAt(tabCsvOutput.TabIndex)
                tabMain.SelectedTab = tabNormal
            End If
            Return True

        Catch ex As Exception
            ' Unlike the other handlers, this catch shows the raw exception message rather than an
            ' E0028 message.
            MessageBox.Show(ex.Message)
            Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function

#End Region

#Region "初期処理"

    ''' <summary>
    ''' 初期処理
    ''' </summary>
    Private Sub Init()
        'Grid初期化
        Dim com As New REMS.Common
        Dim ctrls As Control() = com.GetAllControls(Me)
        For Each ctrl As Control In ctrls
            ' Any control whose name contains "dgv" is cast to DataGridView, so a control of
            ' another type with such a name would make DirectCast throw. This includes dgvCsv and
            ' the two association grids.
            If ctrl.Name.Contains("dgv") Then
                DirectCast(ctrl, DataGridView).Rows.Clear()
            End If
        Next

    End Sub

#End Region

#Region "システム設定項目の取得"
    ''' <summary>
    ''' 設定ファイルから"SystemNyukinItem"キーの該当項目を取得し、システム使用入金項目に設定する
    ''' </summary>
    ''' <returns>True:正常　False:異常</returns>
    Private Function GetConfigSystemNyukinItem() As Boolean
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' A new local message helper is used here rather than the form-level comMsg.
        Dim comMsg As New REMS.CommonMsg

        Try
            ' A missing key and an empty value both count as a configuration error, reported with
            ' E0112.
            Dim sSysNyukinItem As String = System.Configuration.ConfigurationManager.AppSettings("SystemNyukinItem")
            If String.IsNullOrEmpty(sSysNyukinItem) Then
                comMsg.DispMsg("E0112", _strDefaultFormText, "設定ファイルの [入金項目メンテ システム使用入金項目] の取得", _systemMsgValue)
                logger.Error("入金項目メンテ システム使用入金項目の設定もれ")
                Return False
            End If

            ' With StringSplitOptions.None, empty entries and surrounding spaces are kept. For
            ' example, "101,,102" gives three entries, one of them empty, and only exact text
            ' matches succeed later.
            _lstSysNyukinItem = sSysNyukinItem.Split({","c}, StringSplitOptions.None)

            Return True
        Catch ex As Exception
            comMsg.DispMsg("E0028", _strDefaultFormText, "設定ファイルのシステム使用入金項目の取得")
            logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function

#End Region

#Region "入金項目情報の取得"
    ''' <summary>
    ''' 入金項目情報の取得
    ''' </summary>
    ''' <returns>True:正常　False:異常</returns>
    Private Function GetNyukinItem() As Boolean

        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        '作成したログオブジェクトを指定
        CreateCustomLog(_log4netLogName)
        Try

            Dim strSql As New System.Text.StringBuilder
            Dim dtNyukinKbn As DataTable = New DataTable

            'SQL文編集
            strSql.Append("SELECT a.KBN_CD ")
            strSql.Append(" FROM M_KBN a ")
            ' The delete flag and KBN_KIND values are written directly into the SQL as literals,
            ' so this query needs no parameters.
            strSql.Append("WHERE a.DFG = " & 0)
            strSql.Append("  AND a.KBN_KIND = " & 43)

            '実行SQL(コマンドテキスト＆パラメータ)をログ出力
            Cursor.Current = Cursors.WaitCursor

            dtNyukinKbn = GetDataTable(strSql.ToString)
            logger.Info(mdlCommandTextWithParameters)

            ' An empty category list is treated as a failure, so SetDisp disables the lists.
            If dtNyukinKbn.Rows.Count = 0 Then
                comMsg.DispMsg("E0022", _strDefaultFormText, "設定対象区分(設定区分)")
                Return False
            End If

            For i As Integer = 0 To dtNyukinKbn.Rows.Count - 1
                Dim rowTemp As DataRow = dtNyukinKbn.Rows(i)
                Dim TempSetteiKbn As Integer = FncConvZeno(rowTemp.Item("KBN_CD"))
                ' Each category code from M_KBN is mapped to its grid, one query per category.
                Dim TargetDgv As DataGridView = SetTargetDgv(TempSetteiKbn)

                ' A category with no grid is only logged at info level and skipped. It does not
                ' fail the load.
                If IsNothing(TargetDgv) Then
                    logger.Info(comMsg.GetMsg("E0022", _strDefaultFormText, "設定区分：" & TempSetteiKbn & " に紐づく一覧"))
                    Continue For
                End If

                ' The first category whose display fails stops the whole load, and the grids after
                ' it stay empty.
                If Not DispNyukinItem(TempSetteiKbn, TargetDgv) Then
                    Return False
                End If
            Next

            Return True

        Catch ex As Exception
            comMsg.DispMsg("E0028", _strDefaultFormText, "入金項目情報の取得")
            logger.Error(ex.StackTrace)
            Return False
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Fills pTargetDgv with non-deleted payment items ordered by item code. A positive pSetteiKbn
    ''' limits rows to that setting category and greys out system items. Zero or a negative value
    ''' loads every category with no grey-out, which is how the CSV grid is filled.
    ''' </summary>
    Private Function DispNyukinItem(ByVal pSetteiKbn As Integer, ByVal pTargetDgv As DataGridView) As Boolean

        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim strSql As New System.Text.StringBuilder
            Dim dtSelection As New DataTable
            Dim dtNyukinItem As New DataTable

            'SQL文編集
            strSql.Append("SELECT ")
            strSql.Append("  a.NYUKIN_ITEM ")
            strSql.Append(", a.NYUKIN_ITEM_MEI ")
            strSql.Append(", SETTEI.KBN_MEI AS CLASS_KBN_MEI ")
            strSql.Append(", a.NYUKIN_ITEM_MEI_PR ")
            strSql.Append(", a.CLASS_KBN ")
            strSql.Append(", a.SETTEI_KBN ")
            strSql.Append(", a.NYUKIN_ITEM_KEIYAKU ")
            strSql.Append("FROM M_NYUKIN_ITEM a ")
            ' The LEFT JOIN keeps items whose CLASS_KBN has no name in M_KBN kind 64. Those rows
            ' show a DBNull class name instead of being dropped.
            strSql.Append("  LEFT JOIN (SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND = " & 64 & ") SETTEI ON a.CLASS_KBN = SETTEI.KBN_CD ")
            strSql.Append("WHERE a.DFG =" & 0)
            ' The SETTEI_KBN condition is added only for a positive category, and the parameter is
            ' added under the same test, so the SQL and its parameters always match.
            If pSetteiKbn > 0 Then
                strSql.Append("  AND a.SETTEI_KBN = @SETTEI_KBN ")
            End If
            strSql.Append("ORDER BY a.NYUKIN_ITEM")

            '実行SQL(コマンドテキスト＆パラメータ)をログ出力
            If pSetteiKbn > 0 Then
                dtSelection = CreateParamDataTable()
                AddParamDataTable(dtSelection, "@SETTEI_KBN", SqlDbType.SmallInt, pSetteiKbn)
                dtNyukinItem = GetDataTable(strSql.ToString, dtSelection)
            Else
                dtNyukinItem = GetDataTable(strSql.ToString)
            End If

            ' The module-level command text is logged after the query runs.
            logger.Info(mdlCommandTextWithParameters)


            Dim rowNyukinItem As DataRow
            Dim strDgvNameKana As String = pTargetDgv.Name.Replace("dgv", "_")
            If dtNyukinItem.Rows.Count > 0 Then
                ' Clearing before adding keeps the grid index equal to rowCnt, so row i of the
                ' DataTable goes into grid row i.
                pTargetDgv.Rows.Clear()
                For rowCnt As Integer = 0 To dtNyukinItem.Rows.Count - 1
                    rowNyukinItem = dtNyukinItem.Rows(rowCnt)
                    pTargetDgv.Rows.Add()

                    ' The columns are found by name plus suffix. For example, dgvDeductCost needs
                    ' a column named "colNYUKIN_ITEM_DeductCost", and a missing column throws into
                    ' the catch.
                    pTargetDgv.Rows(rowCnt).Cells("colNYUKIN_ITEM" + strDgvNameKana).Value = rowNyukinItem("NYUKIN_ITEM")
                    pTargetDgv.Rows(rowCnt).Cells("colNYUKIN_ITEM_MEI" + strDgvNameKana).Value = rowNyukinItem("NYUKIN_ITEM_MEI")
                    pTargetDgv.Rows(rowCnt).Cells("colCLASS_KBN_MEI" + strDgvNameKana).Value = rowNyukinItem("CLASS_KBN_MEI")
                    pTargetDgv.Rows(rowCnt).Cells("colNYUKIN_ITEM_MEI_PR" + strDgvNameKana).Value = rowNyukinItem("NYUKIN_ITEM_MEI_PR")
                    pTargetDgv.Rows(rowCnt).Cells("colCLASS_KBN" + strDgvNameKana).Value = rowNyukinItem("CLASS_KBN")
                    pTargetDgv.Rows(rowCnt).Cells("colSETTEI_KBN" + strDgvNameKana).Value = rowNyukinItem("SETTEI_KBN")
                    pTargetDgv.Rows(rowCnt).Cells("colNYUKIN_ITEM_KEIYAKU" + strDgvNameKana).Value = com.FncConvEmpty(rowNyukinItem("NYUKIN_ITEM_KEIYAKU"))

                    ' システムで使用されている入金項目はグレーアウト
                    If pSetteiKbn > 0 AndAlso _lstSysNyukinItem.Contains(rowNyukinItem("NYUKIN_ITEM").ToString()) Then
                        pTargetDgv.Rows.Item(rowCnt).DefaultCellStyle.BackColor = Color.LightGray
                    End If

                Next
            Else
                ' When the query returns no rows, the grid is emptied, so an earlier load does not
                ' stay visible.
                pTargetDgv.Rows.Clear()
            End If

            ' No row is left selected, so the selection checks fail until the user picks a row.
            pTargetDgv.ClearSelection()
            Return True
        Catch ex As Exception
            comMsg.DispMsg("E0028", _strDefaultFormText, "入金項目情報の表示")
            logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function
#End Region
#End Region
End Class
