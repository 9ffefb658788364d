' Loads and prepares the owner entry form for its three modes (1 insert, 2 update, 3 delete),
' fills its combo boxes and controls from the database, and runs the confirm-and-execute flow of
' the execute button. SetIns, SetUpd and SetDel each set the default caption, clear every control
' through Init, and then, for update and delete, read the owner row with GetYanushi followed by
' the account rows with GetYanushi_Kouza. BtnExc_Click uses intMode to choose the confirmation
' message and the SQL routine, and on success it rebuilds the screen through the same Set
' routines. The form fields _flgDirty, _strDefaultFormText and _beforeUpdateTime hold state across
' these calls.
Imports log4net

Partial Public Class frmYanushi
    Inherits System.Windows.Forms.Form

#Region "メソッド"

#Region "共通系"
    ''' <summary>
    ''' 共通区分コンボボックス設定処理
    ''' </summary>
    ''' <param name="objCmb">コンボボックス</param>
    ''' <param name="blnBlank">ブランクの要否フラグ</param>
    ''' <param name="intKbnKind">区分種別</param>
    ''' <param name="intDfg">DFG</param>
    ''' <returns>処理結果(True:成功/False:失敗)</returns>
    Private Function SetCmbKbn_OwnSohu(ByVal objCmb As Object, ByVal blnBlank As Boolean, ByVal intKbnKind As Integer, Optional ByVal intDfg As Integer = 0) As Boolean

        Dim msg As New CommonMsg
        Dim Ds As DataTable = Nothing
        Dim dr As DataRow
        Dim strSQL As New System.Text.StringBuilder
        Dim blnRet As Boolean = False

        'コントロールに格納するデータを生成します
        Dim objTbl As DataTable
        ' The combo rows are built in a local table with an Object id column, so codes keep the
        ' type the database returns while the display text is always a string.
        Dim dt As New DataTable

        dt.Columns.Add("id", GetType(Object))
        dt.Columns.Add("Name", GetType(String))

        ' With blnBlank True the empty row is added first. If the query then returns two codes,
        ' the combo ends up with three items and index 0 is blank.
        If blnBlank = True Then
            'ブランクを追加する場合
            dt.Rows.Add("", "")
        End If

        Try
            '共通区分コンボを生成する
            strSQL.Append("SELECT KBN_CD, KBN_MEI FROM M_KBN ")
            strSQL.Append("WHERE KBN_KIND = @KBN_KIND ")
            strSQL.Append("  AND KBN_CD <> 4 ")
            ' Passing intDfg = -1 removes the DFG filter and lists every row of the kind. The
            ' default of 0 keeps only rows whose DFG is 0. Code 4 is excluded in both cases.
            If intDfg <> -1 Then
                strSQL.Append(" AND DFG = @DFG")
            End If
            strSQL.Append(" ORDER BY DISPSORT")

            objTbl = CreateParamDataTable()
            AddParamDataTable(objTbl, "@KBN_KIND", SqlDbType.SmallInt, intKbnKind)
            AddParamDataTable(objTbl, "@DFG", SqlDbType.SmallInt, intDfg)
            Ds = GetDataTable(strSQL.ToString(), objTbl)
            ' The parameterised SQL text is written only when the configured level string equals
            ' "DEBUG", and it is written at Info level.
            If (csLog4NetLvl.Equals("DEBUG")) Then
                log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Info(mdlCommandTextWithParameters)
            End If

            ' Query rows are appended after the optional blank row, so they keep the DISPSORT
            ' order.
            For Each dr In Ds.Rows
                dt.Rows.Add(dr("KBN_CD"), dr("KBN_MEI").ToString())
            Next
            ' blnRet becomes True only when the query and the copy loop both finish without an
            ' exception.
            blnRet = True
        Catch ex As Exception
            log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.Message) 'log出力
        Finally
            Ds = Nothing
            dr = Nothing
        End Try

        'データを設定する
        objCmb.DataSource = dt
        ' Binding happens after the Try block, so it also runs on failure. The combo then holds
        ' only what dt already contains (the blank row, or nothing), and the caller gets False.
        objCmb.ValueMember = "id"
        objCmb.DisplayMember = "Name"
        Return blnRet
    End Function
    ''' <summary>
    ''' コントロールを変更時にフラグを変更する
    ''' </summary>
    Private Sub ControlsChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The signature fits any EventHandler, so the same method can mark the form as changed for
        ' any control it is attached to.
        _flgDirty = True
    End Sub
#End Region

#Region "初期処理"
    ''' <summary>
    ''' 初期処理
    ''' </summary>
    Private Sub Init()
        '全てのコントロールを取得する
        Dim objCommon As New Common
        ' Controls are matched by substrings of their names, and the first matching branch wins. A
        ' name that contains both "txt" and "cmb" is therefore treated as a text box.
        Dim ctls As Control() = objCommon.GetAllControls(Me)
        Dim ctl As Control

        For Each ctl In ctls
            If ctl.Name.Contains("txt") Then
                ' "" rather than Nothing: Mono's MaskedTextBox (the postal codes) throws on a Nothing text.
                ctl.Text = ""
            ElseIf ctl.Name.Contains("cmb") Then
                ' This expects every "cmb" control to be a ComboBox with at least one item.
                ' Otherwise the cast or the index assignment throws, and the exception surfaces
                ' through the calling Set routine's Try.
                DirectCast(ctl, ComboBox).SelectedIndex = 0
                ctl.Controls.Clear()
            ElseIf ctl.Name.Contains("dgv") Then
                DirectCast(ctl, DataGridView).Rows.Clear()
            ElseIf ctl.Name.Contains("grpOWNER_KBN") Then
                ' Radio groups are reset to their first option (individual, male) rather than left
                ' with no selection.
                optKojin.Checked = True
            ElseIf ctl.Name.Contains("grpGENDER") Then
                optMan.Checked = True
            End If
        Next

    End Sub
#End Region

#Region "登録用画面項目設定処理"
    ''' <summary>
    ''' 新規登録項目設定
    ''' </summary>
    ''' <returns>処理結果(True:成功、False:失敗)</returns>
    Private Function SetIns() As Boolean

        Try

            '画面の初期化
            _strDefaultFormText = "家主入力(登録)"
            ' _strDefaultFormText is set before Init because the message calls that follow use it
            ' as their caption. Me.Text is left as it is in this mode.
            Call Init()

            '新規登録の初期表示項目をセットする
            tabMain.SelectedTab = tabBase
            ' The base tab is selected first so that the ID box is visible when it takes focus.
            txtOWNER_ID.Focus()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return False
        End Try

    End Function
#End Region

#Region "更新用画面項目設定処理"
    ''' <summary>
    ''' 更新用項目設定
    ''' </summary>
    ''' <returns>処理結果(True:成功、False:失敗)</returns>
    Private Function SetUpd() As Boolean

        Try

            '画面の初期化
            Me.Text = "家主入力(更新)"
            ' Both the caption and the default text must be set before the data loads, because
            ' GetYanushi's error messages use _strDefaultFormText.
            _strDefaultFormText = "家主入力(更新)"
            Call Init()

            '更新用項目の初期表示
            txtOWNER_ID.Text = _OWNER_ID

            '家主情報取得
            Dim result As Boolean
            ' GetYanushi reads the owner ID from txtOWNER_ID, so the box must be filled from
            ' _OWNER_ID before this call.
            result = GetYanushi()

            '家主情報表示
            If result Then
                ' Accounts are read only after the owner row has loaded and displayed
                ' successfully.
                result = GetYanushi_Kouza()
            End If

            ' フラグクリア
            If result Then
                ' Loading the data writes to every control, which would trip any attached change
                ' handler such as ControlsChanged. Clearing _flgDirty afterwards makes the freshly
                ' loaded screen count as unchanged.
                _flgDirty = False

                _blnUpdYanushiKouza = False


            Else
                ' A failed owner or account load returns False at this point, leaving the flags
                ' and focus untouched. Error messages have already been shown by the load
                ' routines.
                Return False
            End If


            '更新用の初期表示項目をセットする
            txtOWNER_ID.Focus()

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return False
        End Try

    End Function
#End Region

#Region "削除用画面項目設定処理"
    ''' <summary>
    ''' 削除用項目設定
    ''' </summary>
    ''' <returns>処理結果(True:成功、False:失敗)</returns>
    Private Function SetDel() As Boolean

        Try

            '画面の初期化
            Me.Text = "家主入力(削除)"
            _strDefaultFormText = "家主入力(削除)"
            ' The delete screen loads the same data as the update screen, then locks it.
            Call Init()

            '削除用項目の初期表示
            txtOWNER_ID.Text = _OWNER_ID

            'データ取得
            If GetYanushi() Then
                ' The result of the account load is not checked here. Whether or not the owner row
                ' was found, the controls are still disabled and the function returns True.
                Call GetYanushi_Kouza()
            End If


            '全てのコントロールを取得する
            Dim objCommon As New Common
            Dim ctls As Control() = objCommon.GetAllControls(Me)
            Dim ctl As Control

            '削除の場合はタブとボタン以外を使用不可にする
            For Each ctl In ctls
                ' Every control whose name lacks "tab", "btnExc" or "btnEnd" is disabled. The tabs
                ' stay usable for browsing, and the execute and end buttons stay usable for
                ' confirming or leaving.
                If Not ctl.Name.Contains("tab") AndAlso Not ctl.Name.Contains("btnExc") AndAlso Not ctl.Name.Contains("btnEnd") Then
                    ctl.Enabled = False
                End If
            Next

            tabMain.SelectedTab = tabBase
            txtOWNER_ID.Focus()


            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return False
        End Try

    End Function
#End Region

#Region "家主情報データ取得処理"

    ''' <summary>
    ''' 家主情報データ取得処理
    ''' </summary>
    ''' <returns>処理結果(True:成功、False:失敗)</returns>
    Private Function GetYanushi() As Boolean
        Dim msg As New CommonMsg
        Dim cmFormat As New CommonFormat
        Dim Logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name) 'log出力

        Try

            Dim strSQL As New System.Text.StringBuilder
            Dim objTable As DataTable = New DataTable
            Dim dt As DataTable = New DataTable

            strSQL.Append("SELECT *")
            strSQL.Append(" FROM M_OWNER")
            strSQL.Append(" WHERE OWNER_ID = @OWNER_ID")
            ' Only rows with DFG 0 are read, so an owner whose DFG is non-zero counts as missing.
            strSQL.Append(" AND DFG = " & 0)

            objTable = CreateParamDataTable()
            ' The ID comes from the text box, not from _OWNER_ID, which is why callers fill
            ' txtOWNER_ID first.
            AddParamDataTable(objTable, "@OWNER_ID", SqlDbType.Int, txtOWNER_ID.Text)

            dt = GetDataTable(strSQL.ToString(), objTable)
            ' Unlike SetCmbKbn_OwnSohu, this method logs the SQL text at Info level every time it
            ' runs.
            Logger.Info(mdlCommandTextWithParameters)

            ' An empty result shows E0022 naming the owner master and returns False, and no
            ' controls are changed.
            If dt.Rows.Count = 0 Then
                ' 該当データが存在しないため終了
                Call msg.DispMsg("E0022", _strDefaultFormText, "家主マスタ")
                Return False
            End If

            ' 家主情報表示処理
            If Not DispYanushi(dt.Rows(0)) Then
                ' If display fails, the message is E0028, and _beforeUpdateTime keeps whatever
                ' value it held before.
                Call msg.DispMsg("E0028", _strDefaultFormText, "家主情報の表示")
                Return False
            End If

            ' 更新日時退避
            _beforeUpdateTime = cmFormat.CNGStringDateTime(dt.Rows(0).Item("UPDATETIME"))

            ' Reaching this point means the row is on screen and its UPDATETIME has been stored
            ' through CNGStringDateTime.
            Return True
        Catch ex As Exception
            ' Exceptionが発生した時の処理
            Call msg.DispMsg("E0028", _strDefaultFormText, "家主情報の取得")
            ' Any exception, including one from the query or from the date conversion, shows E0028
            ' and returns False.
            Logger.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 家主情報表示処理
    ''' </summary>
    ''' <param name="dr"></param>
    ''' <returns>処理結果(True:成功、False:失敗)</returns>
    Private Function DispYanushi(ByVal dr As DataRow) As Boolean

        Try

            ' The row is copied into the controls field by field. Most columns go through
            ' ToString, so a DBNull becomes an empty text.
            txtOWNER_ID.Text = dr.Item("OWNER_ID")

            ' OWNER_KBN 1 selects the individual option, and any other number selects the other
            ' option. A blank or non-numeric value makes Int32.Parse throw, which ends the method
            ' with False.
            If Int32.Parse(dr.Item("OWNER_KBN")).Equals(1) Then
                optKojin.Checked = True
                optHojin.Checked = False
            Else
                optKojin.Checked = False
                optHojin.Checked = True
            End If
            txtOWNER_MEI.Text = dr.Item("OWNER_MEI")
            txtOWNER_MEI_KANA.Text = dr.Item("OWNER_MEI_KANA").ToString()
            ' The stored title is picked by its text: the items are DataRowViews, so setting SelectedItem to the
            ' text matches none, and Mono then clears the selection (Windows keeps the first item).
            cmbOWNER_KEISHO.SelectedIndex = Math.Max(cmbOWNER_KEISHO.FindStringExact(dr.Item("OWNER_KEISHO").ToString), 0)  'ComboBox内の任意の内容を明示的に指定してSelect
            ' GENDER is optional. A blank value or 1 selects male, and any other number selects
            ' female.
            If Not String.IsNullOrWhiteSpace(dr.Item("GENDER").ToString()) Then
                If Int32.Parse(dr.Item("GENDER")).Equals(1) Then
                    optMan.Checked = True
                    optWoman.Checked = False
                Else
                    optMan.Checked = False
                    optWoman.Checked = True
                End If
            Else
                optMan.Checked = True
                optWoman.Checked = False
            End If
            txtPOST_CD.Text = dr.Item("POST_CD").ToString()
            txtADDR1.Text = dr.Item("ADDR1").ToString()
            txtADDR2.Text = dr.Item("ADDR2").ToString()
            txtADDR3.Text = dr.Item("ADDR3").ToString()
            txtTEL1.Text = dr.Item("TEL1").ToString()
            txtTEL2.Text = dr.Item("TEL2").ToString()
            txtMOBILE_TEL1.Text = dr.Item("MOBILE1").ToString()
            txtMOBILE_TEL2.Text = dr.Item("MOBILE2").ToString()
            txtFAX.Text = dr.Item("FAX").ToString()
            txtMAIL.Text = dr.Item("MAIL").ToString()
            txtMOBILE_MAIL.Text = dr.Item("MOBILE_MAIL").ToString()
            ' A blank code is mapped to "", which selects the empty row that SetCmbKbn_OwnSohu
            ' adds when it is called with blnBlank True. A non-blank code selects the item whose
            ' id equals that value.
            cmbP_TEL_KBN.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr.Item("P_TEL_KBN").ToString()), "", dr.Item("P_TEL_KBN"))
            cmbP_MAIL_KBN.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr.Item("P_MAIL_KBN").ToString()), "", dr.Item("P_MAIL_KBN"))
            txtBIRTH_DATE.Text = dr.Item("BIRTH_DATE").ToString()
            txtBIKO.Text = dr.Item("BIKO").ToString()
            txtKINMU_MEI.Text = dr.Item("KINMU_MEI").ToString()
            txtKINMU_MEI_KANA.Text = dr.Item("KINMU_MEI_KANA").ToString()
            txtKINMU_POST_CD.Text = dr.Item("KINMU_POST_CD").ToString()
            txtKINMU_ADDR1.Text = dr.Item("KINMU_ADDR1").ToString()
            txtKINMU_ADDR2.Text = dr.Item("KINMU_ADDR2").ToString()
            txtKINMU_ADDR3.Text = dr.Item("KINMU_ADDR3").ToString()
            txtKINMU_TEL1.Text = dr.Item("KINMU_TEL1").ToString()
            txtKINMU_TEL2.Text = dr.Item("KINMU_TEL2").ToString()
            txtKINMU_FAX.Text = dr.Item("KINMU_FAX").ToString()
            txtKINMU_GYOSHU.Text = dr.Item("KINMU_GYOSHU").ToString()
            txtKINMU_BUSHO_YAKU.Text = dr.Item("KINMU_BUSHO_YAKU").ToString()
            txtKINMU_JOIN_YM.Text = dr.Item("KINMU_JOIN_YM").ToString()
            txtKINMU_ENTRY_DATE.Text = dr.Item("KINMU_ENTRY_DATE").ToString()
            txtRENRAKU_MEI.Text = dr.Item("RENRAKU_MEI").ToString()
            txtRENRAKU_MEI_KANA.Text = dr.Item("RENRAKU_MEI_KANA").ToString()
            ' When the stored title is not in the list, FindStringExact returns -1, and Math.Max
            ' turns that into 0. For example, a title missing from the list selects the first
            ' item.
            cmbRENRAKU_KEISHO.SelectedIndex = Math.Max(cmbRENRAKU_KEISHO.FindStringExact(dr.Item("RENRAKU_KEISHO").ToString), 0)
            txtRENRAKU_POST_CD.Text = dr.Item("RENRAKU_POST_CD").ToString()
            txtRENRAKU_ADDR1.Text = dr.Item("RENRAKU_ADDR1").ToString()
            txtRENRAKU_ADDR2.Text = dr.Item("RENRAKU_ADDR2").ToString()
            txtRENRAKU_ADDR3.Text = dr.Item("RENRAKU_ADDR3").ToString()
            txtRENRAKU_TEL1.Text = dr.Item("RENRAKU_TEL1").ToString()
            txtRENRAKU_TEL2.Text = dr.Item("RENRAKU_TEL2").ToString()
            txtRENRAKU_MOBILE1.Text = dr.Item("RENRAKU_MOBILE1").ToString()
            txtRENRAKU_MOBILE2.Text = dr.Item("RENRAKU_MOBILE2").ToString()
            txtRENRAKU_FAX.Text = dr.Item("RENRAKU_FAX").ToString()
            cmbRENRAKU_P_TEL_KBN.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr.Item("RENRAKU_P_TEL_KBN").ToString()), "", dr.Item("RENRAKU_P_TEL_KBN"))
            txtRENRAKU_RELATION.Text = dr.Item("RENRAKU_RELATION").ToString()
            txtRENRAKU_BIKO.Text = dr.Item("RENRAKU_BIKO").ToString()
            cmbSOFU_KBN.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr.Item("SOFU_KBN").ToString()), "", dr.Item("SOFU_KBN"))
            txtSOFU_MEI.Text = dr.Item("SOFU_MEI").ToString()
            txtSOFU_MEI_KANA.Text = dr.Item("SOFU_MEI_KANA").ToString()
            cmbSOFU_KEISHO.SelectedIndex = Math.Max(cmbSOFU_KEISHO.FindStringExact(dr.Item("SOFU_KEISHO").ToString), 0)
            txtSOFU_POST_CD.Text = dr.Item("SOFU_POST_CD").ToString()
            txtSOFU_ADDR1.Text = dr.Item("SOFU_ADDR1").ToString()
            txtSOFU_ADDR2.Text = dr.Item("SOFU_ADDR2").ToString()
            txtSOFU_ADDR3.Text = dr.Item("SOFU_ADDR3").ToString()
            txtSOFU_TEL1.Text = dr.Item("SOFU_TEL1").ToString()
            txtSOFU_TEL2.Text = dr.Item("SOFU_TEL2").ToString()
            txtSOFU_FAX.Text = dr.Item("SOFU_FAX").ToString()
            txtSOFU_BIKO.Text = dr.Item("SOFU_BIKO").ToString()


            Return True
        Catch ex As Exception
            ' Failures here only write a log entry. The user-facing message comes from GetYanushi,
            ' which reports E0028 when this returns False.
            LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' 家主口座情報取得処理
    ''' </summary>
    ''' <returns>処理結果(True:成功、False:失敗)</returns>
    Private Function GetYanushi_Kouza() As Boolean
        Dim msg As New CommonMsg
        Dim Logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name) 'log出力

        Try

            Dim strSQL As New System.Text.StringBuilder
            Dim objTable As DataTable = New DataTable
            Dim dt As DataTable = New DataTable

            ' OWNER_ID, SEQ_NO, UPDATETIME and the bank and branch codes are read alongside the
            ' visible columns so that they can be stored in grid columns with matching names.
            strSQL.Append("SELECT a.KOUZA_KIND , a.KOUZA_NO , a.KOUZA_MEIGI , a.KOUZA_MEIGI_KANA , a.YUCHO_KIGO1 , a.YUCHO_KIGO2 , a.YUCHO_BANGO , b.BANK_MEI, b.BRANCH_MEI ,")
            strSQL.Append(" a.OWNER_ID , a.SEQ_NO , a.UPDATETIME ,a.BANK_CD , a.BRANCH_CD")
            strSQL.Append(" FROM")
            strSQL.Append("  M_OWNER_KOUZA a")
            ' Because of the LEFT JOIN, an account whose bank and branch codes have no match in
            ' M_BANK is still listed, with empty bank and branch names.
            strSQL.Append("  LEFT JOIN M_BANK b ON a.BANK_CD = b.BANK_CD AND a.BRANCH_CD = b.BRANCH_CD")
            strSQL.Append(" WHERE a.DFG = " & 0)
            strSQL.Append(" AND a.OWNER_ID = @OWNER_ID")

            objTable = CreateParamDataTable()
            ' This query uses the _OWNER_ID field, not the text box that GetYanushi uses.
            AddParamDataTable(objTable, "@OWNER_ID", SqlDbType.Int, _OWNER_ID)

            ' マウスカーソルを待機カーソルに設定
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            ' SQLの実行
            dt = GetDataTable(strSQL.ToString(), objTable)
            Logger.Info(mdlCommandTextWithParameters)


            If (dt.Rows.Count > 0) Then
                ' The grid is cleared before the loop so that each newly added row lands at index
                ' intRow, which the cell assignments below depend on.
                dgvBankList.Rows.Clear()


                Dim intRow As Integer
                For intRow = 0 To dt.Rows.Count - 1 Step 1

                    ' A single blank row is appended, and its cells are then filled from the query
                    ' row with the same index.
                    dgvBankList.Rows.Add()

                    dgvBankList.Rows(intRow).Cells("colBANK_MEI").Value = dt.Rows(intRow)("BANK_MEI")
                    dgvBankList.Rows(intRow).Cells("colBRANCH_MEI").Value = dt.Rows(intRow)("BRANCH_MEI")
                    dgvBankList.Rows(intRow).Cells("colKOUZA_KIND").Value = dt.Rows(intRow)("KOUZA_KIND")
                    dgvBankList.Rows(intRow).Cells("colKOUZA_NO").Value = dt.Rows(intRow)("KOUZA_NO")
                    dgvBankList.Rows(intRow).Cells("colKOUZA_MEIGI").Value = dt.Rows(intRow)("KOUZA_MEIGI")
                    dgvBankList.Rows(intRow).Cells("colKOUZAMEIGI_KANA").Value = dt.Rows(intRow)("KOUZA_MEIGI_KANA")
                    dgvBankList.Rows(intRow).Cells("colYUCHO_KIGO1").Value = dt.Rows(intRow)("YUCHO_KIGO1")
                    dgvBankList.Rows(intRow).Cells("colYUCHO_KIGO2").Value = dt.Rows(intRow)("YUCHO_KIGO2")
                    dgvBankList.Rows(intRow).Cells("colYUCHO_BANGO").Value = dt.Rows(intRow)("YUCHO_BANGO")
                    dgvBankList.Rows(intRow).Cells("colOWNER_ID").Value = dt.Rows(intRow)("OWNER_ID")
                    dgvBankList.Rows(intRow).Cells("colSEQ_NO").Value = dt.Rows(intRow)("SEQ_NO")
                    dgvBankList.Rows(intRow).Cells("colUPDATETIME").Value = dt.Rows(intRow)("UPDATETIME")
                    dgvBankList.Rows(intRow).Cells("colBANK_CD").Value = dt.Rows(intRow)("BANK_CD")
                    dgvBankList.Rows(intRow).Cells("colBRANCH_CD").Value = dt.Rows(intRow)("BRANCH_CD")

                Next
            Else
                '画面の初期化
                Call dgvBankList.Rows.Clear()
            End If


            ' マウスカーソルを元に戻す
            System.Windows.Forms.Cursor.Current = Cursors.Default

            ' The cursor is restored on both the success path and the exception path.
            Return True
        Catch ex As Exception
            Call msg.DispMsg("E0028", _strDefaultFormText, "家主口座マスタの取得")
            Logger.Error(ex.StackTrace)
            ' マウスカーソルを元に戻す
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Return False
        End Try
    End Function

#End Region

#Region "入力データチェック処理"
    ''' <summary>
    ''' 登録(更新・削除)ボタン押下時処理
    ''' </summary>
    Private Sub BtnExc_Click(sender As Object, e As EventArgs) Handles btnExc.Click
        Dim msg As New CommonMsg
        Dim cmControl As New CommonControl
        Dim intRtn As Integer

        Dim Logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name) 'log出力

        ' The custom log is created before the Try block, so a failure there is not caught by this
        ' handler.
        Call CreateCustomLog(_log4netLogName)

        Try

            Dim msgResult As DialogResult
            ' Each mode gets its own confirmation question. Any other mode shows E0028 and returns
            ' before anything is logged or written.
            Select Case intMode
                Case 1
                    ' 新規登録確認メッセージの表示
                    msgResult = msg.DispMsg("Q0001", _strDefaultFormText)
                Case 2
                    ' 更新確認メッセージの表示
                    msgResult = msg.DispMsg("Q0003", _strDefaultFormText)
                Case 3
                    ' 削除確認メッセージの表示
                    msgResult = msg.DispMsg("Q0002", _strDefaultFormText)
                Case Else
                    ' 処理モードなしの場合
                    msg.DispMsg("E0028", _strDefaultFormText, "処理モードが不正なため実行確認メッセージの表示")
                    Exit Sub
            End Select

            ' 中断の場合は処理終了
            If msgResult = DialogResult.No Then
                ' Only a No answer stops here, and every other dialog result goes on to
                ' validation.
                Exit Sub
            End If

            ' 入力チェック処理
            If SaveDataCheck() = False Then
                ' A failed check from SaveDataCheck ends the click with no operation log written.
                Exit Sub
            End If

            ' 処理実行（操作ログ：処理開始ログ出力）
            If FuncOperationLog(CreateOperationLog(0, Me.Text, (btnExc.Text & "処理開始"))) = False Then
                ' The start entry must be written successfully before any SQL runs. If it cannot
                ' be written, nothing is executed.
                Call msg.DispMsg("E0001", Me.Text, "操作ログ")
                Exit Sub
            End If

            ' In insert mode, a new number is taken from sequence "seq_OWNER" and put into
            ' txtOWNER_ID before InsertSQL runs.
            Select Case intMode
                Case 1
                    ' SQL(OWNER_ID)の取得
                    txtOWNER_ID.Text = CommonControl.GetSeqNum("seq_OWNER")
                    '追加処理
                    intRtn = InsertSQL()
                Case 2
                    intRtn = UpdateSQL()
                Case 3
                    intRtn = DeleteSQL()
            End Select

            ' A return of 0 reports success and rebuilds the screen, and 9 reports failure and
            ' writes a failure log entry. Any other value falls straight through to the end log.
            Select Case intRtn
                Case 0
                    ' 登録処理メッセージの表示
                    Call msg.DispMsg("I0002", Me.Text, Me.Text)

                    '新規の場合
                    If intMode = 1 Then
                        ' After an insert the form is reset to a blank insert screen. After an
                        ' update it is reloaded, so the stored UPDATETIME and the flags are
                        ' refreshed. The delete mode is not reloaded.
                        Call SetIns()


                    ElseIf intMode = 2 Then
                        '更新の場合
                        Call SetUpd()
                    End If

                Case 9
                    ' 異常終了時の処理
                    Call msg.DispMsg("E0028", _strDefaultFormText, _strDefaultFormText)

                    ' 処理実行（操作ログ：異常終了ログ出力）
                    If FuncOperationLog(CreateOperationLog(2, _strDefaultFormText, ("異常終了：" & btnExc.Text & "処理"))) = False Then
                        ' If the failure entry cannot be written, the click ends without writing
                        ' the end entry.
                        Call msg.DispMsg("E0001", _strDefaultFormText, "操作ログ")
                        Exit Sub
                    End If
            End Select

            ' 処理実行（操作ログ：処理終了ログ出力）
            If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, (btnExc.Text & "処理終了"))) = False Then
                ' The end entry is written after both success and failure. If it cannot be
                ' written, the form stays open even on success.
                Call msg.DispMsg("E0001", _strDefaultFormText, "操作ログ")
                Exit Sub
            End If


            If intRtn = 0 Then
                ' The form is closed through the end button's handler only when the SQL routine
                ' returned 0.
                BtnEnd_Click(sender, e)
            End If


        Catch ex As Exception
            ' Exceptions anywhere in the flow, including from the SQL routines, show the raw
            ' message and log the stack trace. No operation log entry is written in that case.
            MessageBox.Show(ex.Message)
            Logger.Error(ex.StackTrace)
        End Try
    End Sub

#End Region

#End Region

End Class
