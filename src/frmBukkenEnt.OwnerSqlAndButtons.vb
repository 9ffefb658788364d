' Handles the property entry form's owner-history SQL and its secondary buttons. InsBukkenOwn,
' UpdBukkenOwn and UpdBukkenOwnEnd write T_BUKKEN_OWN rows for the form's _bukkenID. They run on a
' SqlCommand the caller passes in and read the owner, landlord and date values straight from the
' form's controls. GetBukkenOwnSeq gives the next SEQ_NO, and UpdBukkenOwnEnd closes the row just
' before that number. The room, parking and remittance-rule buttons first check the selected grid
' row, which stores _roomID or _key. They then open a child form modelessly, pass mode 1, 2 or 3
' for insert, update or delete, and disable this form. Validating handlers look up names and
' addresses and record the outcome in _isValidationFailed.
Option Strict Off

Imports log4net
Imports REMS.CommonConst
Imports REMS_Library.MultiFromControl
Imports REMS.CommonMdl
Imports System.Text
Imports REMS_Library
Imports System.ComponentModel
Imports System.Reflection

Partial Public Class frmBukkenEnt
    Inherits Form

#Region "物件所有情報の登録・更新・削除"

    ''' <summary>
    ''' Inserts a new ownership row for _bukkenID with the given seq. It leaves OWN_END_DATE empty
    ''' and DFG at 0, and one createDate fills both the creation and update timestamps so they
    ''' match. A False from ExecSqlCommand only logs and returns False, so the caller must show any
    ''' message. An exception shows E0028, logs the stack trace and also returns False.
    ''' </summary>
    Private Function InsBukkenOwn(command As SqlClient.SqlCommand, seq As Short, createDate As DateTime, strTimeout As String) As Boolean
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim msgClass As New CommonMsg
        Try
            ''SQL文作成
            Dim sql As New System.Text.StringBuilder
            sql.Append("INSERT INTO T_BUKKEN_OWN ")
            sql.Append("(BUKKEN_ID")
            sql.Append(",SEQ_NO")
            sql.Append(",KASHINUSHI_ID")
            sql.Append(",OWNER_ID")
            sql.Append(",OWN_START_DATE")
            sql.Append(",OWN_END_DATE")
            sql.Append(",DFG")
            sql.Append(",CREATEID")
            sql.Append(",CREATEDATE")
            sql.Append(",UPDATEID")
            sql.Append(",UPDATETIME")
            sql.Append(" ) VALUES ")
            sql.Append("(@BUKKEN_ID")
            sql.Append(",@SEQ_NO")
            sql.Append(",@KASHINUSHI_ID")
            sql.Append(",@OWNER_ID")
            sql.Append(",@OWN_START_DATE")
            sql.Append(",@OWN_END_DATE")
            sql.Append(",@DFG")
            sql.Append(",@CREATEID")
            sql.Append(",@CREATEDATE")
            sql.Append(",@UPDATEID")
            sql.Append(",@UPDATETIME")
            sql.Append(" ) ")

            ' Values go through the DataTable made by CreateParamDataTable, not into the SQL text.
            ' This keeps the statement fixed and lets it be logged with its parameters.
            Dim ParamDataTable As DataTable = CreateParamDataTable()
            AddParamDataTable(ParamDataTable, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            AddParamDataTable(ParamDataTable, "@SEQ_NO", SqlDbType.SmallInt, seq)
            AddParamDataTable(ParamDataTable, "@KASHINUSHI_ID", SqlDbType.Int, txtKASHINUSHI_ID.Text) '仕様変更　2021
            AddParamDataTable(ParamDataTable, "@OWNER_ID", SqlDbType.Int, txtOWNER_ID.Text) '仕様変更　2021
            ' An unset date picker becomes an empty string. Otherwise the value is formatted as
            ' yyyy/MM/dd text and sent under SqlDbType.DateTime.
            AddParamDataTable(ParamDataTable, "@OWN_START_DATE", SqlDbType.DateTime, IIf(IsNothing(txtOWN_START_DATE.Value), "", Format(txtOWN_START_DATE.Value, "yyyy/MM/dd")))
            ' A new row never carries an end date. UpdBukkenOwnEnd is the method in this region
            ' that writes OWN_END_DATE onto an earlier row.
            AddParamDataTable(ParamDataTable, "@OWN_END_DATE", SqlDbType.DateTime, "")
            AddParamDataTable(ParamDataTable, "@DFG", SqlDbType.SmallInt, 0)
            AddParamDataTable(ParamDataTable, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(ParamDataTable, "@CREATEDATE", SqlDbType.DateTime2, createDate)
            AddParamDataTable(ParamDataTable, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(ParamDataTable, "@UPDATETIME", SqlDbType.DateTime2, createDate)
            ' mdlCommandTextWithParameters is logged on both the failure and success branches, so
            ' the executed statement can be traced either way.
            If Not ExecSqlCommand(command, sql.ToString, ParamDataTable, strTimeout) Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If

            log.Info(mdlCommandTextWithParameters)
            Return True
        Catch ex As Exception
            msgClass.DispMsg("E0028", _strDefaultFormText, "物件所有情報の登録", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Overwrites the owner ID, landlord ID, start date and end date of one existing row, chosen by
    ''' _bukkenID and a SEQ_NO. It leaves the creation columns untouched. Failure handling matches
    ''' InsBukkenOwn: a plain failure is only logged, and an exception also shows E0028.
    ''' </summary>
    Private Function UpdBukkenOwn(command As SqlClient.SqlCommand, createDate As DateTime, strTimeout As String) As Boolean
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim msgClass As New CommonMsg
        Try
            ''SQL文作成
            Dim sql As New System.Text.StringBuilder
            sql.Append("UPDATE T_BUKKEN_OWN SET ")
            sql.Append("KASHINUSHI_ID = @KASHINUSHI_ID") '仕様変更　2021
            sql.Append(",OWNER_ID = @OWNER_ID") '所有者ID　仕様変更　2021
            sql.Append(",OWN_START_DATE = @OWN_START_DATE")
            sql.Append(",OWN_END_DATE = @OWN_END_DATE")
            sql.Append(",UPDATEID = @UPDATEID")
            sql.Append(",UPDATETIME = @UPDATETIME")
            sql.Append(" WHERE BUKKEN_ID = @BUKKEN_ID ")
            sql.Append("   AND SEQ_NO = @SEQ_NO ")

            Dim ParamDataTable As DataTable = CreateParamDataTable()
            AddParamDataTable(ParamDataTable, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            ' The target SEQ_NO comes from row 0 of dgvBukkenOwnList, so the row to edit must be
            ' first in that grid. For example, a cell holding "3" gives 3, and a blank cell gives
            ' 0. A cell whose Value is Nothing throws on ToString and ends in the E0028 catch.
            AddParamDataTable(ParamDataTable, "@SEQ_NO", SqlDbType.SmallInt, If(String.IsNullOrWhiteSpace(dgvBukkenOwnList.Rows(0).Cells("colSEQ_NO").Value.ToString), CShort(0), Short.Parse(dgvBukkenOwnList.Rows(0).Cells("colSEQ_NO").Value.ToString)))
            AddParamDataTable(ParamDataTable, "@KASHINUSHI_ID", SqlDbType.Int, txtKASHINUSHI_ID.Text) '仕様変更　2021
            AddParamDataTable(ParamDataTable, "@OWNER_ID", SqlDbType.Int, txtOWNER_ID.Text) '所有者ID　仕様変更　2021
            AddParamDataTable(ParamDataTable, "@OWN_START_DATE", SqlDbType.DateTime, IIf(IsNothing(txtOWN_START_DATE.Value), "", Format(txtOWN_START_DATE.Value, "yyyy/MM/dd")))
            ' Unlike the insert, the end date is taken from the form, so an update can set or
            ' clear it.
            AddParamDataTable(ParamDataTable, "@OWN_END_DATE", SqlDbType.DateTime, IIf(IsNothing(txtOWN_END_DATE.Value), "", Format(txtOWN_END_DATE.Value, "yyyy/MM/dd")))
            AddParamDataTable(ParamDataTable, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(ParamDataTable, "@UPDATETIME", SqlDbType.DateTime2, createDate)
            If Not ExecSqlCommand(command, sql.ToString, ParamDataTable, strTimeout) Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If

            log.Info(mdlCommandTextWithParameters)
            Return True
        Catch ex As Exception
            msgClass.DispMsg("E0028", _strDefaultFormText, "物件所有情報の更新", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the next SEQ_NO for the current property as MAX(SEQ_NO)+1, or 1 when the property
    ''' has no rows. For example, existing numbers 1, 2 and 3 give 4. It returns -1 when the result
    ''' is not exactly one row or when anything throws, so callers must treat -1 as failure.
    ''' </summary>
    Private Function GetBukkenOwnSeq(command As SqlClient.SqlCommand) As Short
        Dim msgController As New CommonMsg
        Dim returnObj As DataTable
        Dim returnSeq As Short = -1
        Try
            Dim sql As New StringBuilder
            Dim ParamDataTable As DataTable = CreateParamDataTable()
            ' An aggregate without GROUP BY yields one row even when nothing matches. The CASE
            ' then turns the NULL maximum into 1.
            sql.Append("SELECT CASE WHEN MAX(a.SEQ_NO) IS NULL THEN 1 ELSE MAX(a.SEQ_NO)+1 END SEQ FROM T_BUKKEN_OWN a")
            sql.Append(" WHERE a.BUKKEN_ID = @BUKKEN_ID ")
            AddParamDataTable(ParamDataTable, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            returnObj = GetDataTable(command, sql.ToString, ParamDataTable)

            If returnObj.Rows.Count <> 1 Then Return returnSeq

            ' Under Option Strict Off the cell value is converted to a string for Short.Parse. A
            ' result above Short.MaxValue throws and the catch returns -1.
            Return Short.Parse(returnObj.Rows(0).Item("SEQ"))
        Catch ex As Exception
            msgController.DispMsg("E0028", _strDefaultFormText, "物件所有情報の連番の取得", "", "", "", "")
            Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)
            Return returnSeq
        Finally
            ' Finally only clears the local reference. The Return value has already been computed,
            ' so it is unaffected.
            returnObj = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Closes the previous ownership row. It targets SEQ_NO = seq - 1 and sets that row's end date
    ''' to the day before the start date in txtOWN_START_DATE. For example, seq 4 with a start on
    ''' the 1st of a month ends row 3 on the last day of the previous month. Pass the new row's
    ''' number, not the old one.
    ''' </summary>
    Private Function UpdBukkenOwnEnd(command As SqlClient.SqlCommand, createDate As DateTime, strTimeout As String, seq As Integer) As Boolean
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim msgClass As New CommonMsg
        Try
            ''SQL文作成
            Dim sql As New System.Text.StringBuilder
            sql.Append("UPDATE T_BUKKEN_OWN SET ")
            sql.Append("OWN_END_DATE = @OWN_END_DATE")
            sql.Append(",UPDATEID = @UPDATEID")
            sql.Append(",UPDATETIME = @UPDATETIME")
            sql.Append(" WHERE BUKKEN_ID = @BUKKEN_ID ")
            sql.Append("   AND SEQ_NO = @SEQ_NO ")

            Dim ParamDataTable As DataTable = CreateParamDataTable()
            AddParamDataTable(ParamDataTable, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            ' seq is an Integer here while SEQ_NO is SmallInt, so a seq of 1 targets SEQ_NO 0.
            AddParamDataTable(ParamDataTable, "@SEQ_NO", SqlDbType.SmallInt, seq - 1)
            ' Date.Parse needs a start date. An unset picker throws here, which shows E0028 and
            ' returns False.
            AddParamDataTable(ParamDataTable, "@OWN_END_DATE", SqlDbType.DateTime, Format(Date.Parse(txtOWN_START_DATE.Value).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(ParamDataTable, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(ParamDataTable, "@UPDATETIME", SqlDbType.DateTime2, createDate)
            If Not ExecSqlCommand(command, sql.ToString, ParamDataTable, strTimeout) Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If

            log.Info(mdlCommandTextWithParameters)
            Return True
        Catch ex As Exception
            msgClass.DispMsg("E0028", _strDefaultFormText, "物件所有情報の更新", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

#End Region

#Region "ComboBox"

    ''' <summary>
    ''' Copies the chosen account's details into five labels. The combo's display text after the
    ''' first colon is split on tabs, and the pieces go in order to lblKinyu1 through lblKozameigi1.
    ''' For example, "7:A&lt;tab&gt;B&lt;tab&gt;C&lt;tab&gt;D&lt;tab&gt;E" fills A to E. With no
    ''' colon, IndexOf gives -1, so the whole text is split. The text needs at least four tabs after
    ''' that point for arr(4) to exist.
    ''' </summary>
    Private Sub CmbNyukin_kouza1_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmbNyukin_kouza1.SelectionChangeCommitted

        If Not IsNothing(cmbNyukin_kouza1.SelectedValue.ToString()) AndAlso Not String.IsNullOrWhiteSpace(cmbNyukin_kouza1.SelectedValue.ToString()) Then
            Dim arr() As String = Split(cmbNyukin_kouza1.Text.Substring(cmbNyukin_kouza1.Text.IndexOf(":") + 1), vbTab)
            lblKinyu1.Text = arr(0)
            lblShien1.Text = arr(1)
            lblKozashubetsu1.Text = arr(2)
            lblKozabangou1.Text = arr(3)
            lblKozameigi1.Text = arr(4)
        Else
            ' An empty selected value clears all five labels, so no details from an earlier choice
            ' stay visible.
            lblKinyu1.Text = ""
            lblShien1.Text = ""
            lblKozashubetsu1.Text = ""
            lblKozabangou1.Text = ""
            lblKozameigi1.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Same parsing as the first account combo, but it fills the five labels that end in 2.
    ''' </summary>
    Private Sub CmbNyukin_kouza2_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cmbNyukin_kouza2.SelectionChangeCommitted

        If Not IsNothing(cmbNyukin_kouza2.SelectedValue.ToString()) AndAlso Not String.IsNullOrWhiteSpace(cmbNyukin_kouza2.SelectedValue.ToString()) Then
            Dim arr() As String = Split(cmbNyukin_kouza2.Text.Substring(cmbNyukin_kouza2.Text.IndexOf(":") + 1), vbTab)
            lblKinyu2.Text = arr(0)
            lblShien2.Text = arr(1)
            lblKozashubetsu2.Text = arr(2)
            lblKozabangou2.Text = arr(3)
            lblKozameigi2.Text = arr(4)
        Else
            lblKinyu2.Text = ""
            lblShien2.Text = ""
            lblKozashubetsu2.Text = ""
            lblKozabangou2.Text = ""
            lblKozameigi2.Text = ""
        End If

    End Sub

#End Region

#Region "物件詳細"

    ''' <summary>
    ''' 物件所有者の変更
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BtnUpdBukkenOwn_Click(sender As Object, e As EventArgs) Handles btnUpdBukkenOwn.Click

        ' Runs the owner change in this order: confirmation Q0006, then SaveDataCheckBukkenOwn, a
        ' start entry in the operation log, and ChangeBukkenOwn. It then writes result and end log
        ' entries, calls SetUpd, and switches to the owner sub tab. Cancel at the prompt or a
        ' failed input check exits before anything is logged.
        Dim msgClass As New CommonMsg
        Dim strLogingLogString As String

        CreateCustomLog(_log4netLogName)

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            ' ***** メッセージ表示："物件の所有者変更を実行します。　よろしいですか？ ***** 
            If msgClass.DispMsg("Q0006", _strDefaultFormText, "所有者変更", "実行", "", "", "") = DialogResult.Cancel Then
                Exit Sub
            End If

            '入力チェック
            If Not SaveDataCheckBukkenOwn() Then
                Exit Sub
            End If

            '物件の所有者変更処理実行 ***** 
            '+!+ 操作ログ追加処理 物件の所有者変更 処理開始
            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "物件の所有者変更処理開始")) Then
                msgClass.DispMsg("E0001", _strDefaultFormText, "操作ログ", "", "", "", "")
                ' Only a failure of this start log entry aborts the change. Later log failures
                ' just show E0001 and processing continues.
                Exit Sub
            End If

            '所有者変更処理開始
            Dim ret As Integer = ChangeBukkenOwn()
            ' Result 0 shows I0101. Result 9 shows E0028, logs E0112 and an abnormal-end entry,
            ' then exits. Any other value has no case, so it falls through to the success log
            ' entries without a message box.
            Select Case ret
                Case 0  ' 物件の所有者変更：正しく修正したとき
                    msgClass.DispMsg("I0101", _strDefaultFormText, "物件の所有者変更", "物件番号：" & txtBUKKEN_NO.Text, "", "", "")
                Case 9  ' 物件の所有者変更失敗
                    ' ***** メッセージ"データの更新に失敗しました。" *****
                    msgClass.DispMsg("E0028", _strDefaultFormText, "物件の所有者変更", "", "", "", "")
                    ' 操作ログ に "E0112:処理に失敗しました。"(処理名：物件の所有者変更、検索条件：物件ID) を出力する
                    strLogingLogString = msgClass.GetMsg("E0112", "物件の所有者変更", "物件ID：" & txtBukken_id.Text, "", "", "")
                    If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, strLogingLogString)) Then
                        msgClass.DispMsg("E0001", _strDefaultFormText, "操作ログ", "", "", "", "")
                    End If
                    ' 操作ログ に "異常終了：物件の所有者変更" を出力する
                    If Not FuncOperationLog(CreateOperationLog(2, _strDefaultFormText, "異常終了：物件の所有者変更処理")) Then
                        msgClass.DispMsg("E0001", _strDefaultFormText, "操作ログ", "", "", "", "")
                    End If
                    ' ***** 処理を終了する
                    Exit Sub
            End Select
            ' 操作ログ に ""I0101:（処理名）を行いました。"(処理名：物件の所有者変更、検索条件：物件ID) を出力する
            strLogingLogString = msgClass.GetMsg("I0101", "物件の所有者変更", "物件ID：" & txtBukken_id.Text, "", "", "")
            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, strLogingLogString)) Then
                msgClass.DispMsg("E0001", _strDefaultFormText, "操作ログ", "", "", "", "")
            End If

            ' ***** 操作ログ 終了 *****
            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "物件の所有者変更処理終了")) Then
                msgClass.DispMsg("E0001", _strDefaultFormText, "操作ログ", "", "", "", "")
            End If

            'フォームコントロール制御
            SetUpd()

            '処理完了後、別タブ且つサブタブの表示状態を切り替える
            Me.tabMain.SelectedTab = Me.tabKeiyaku
            ' The tab switch runs only on the non-9 path, after SetUpd. tabKeiyaku is selected
            ' first, then its sub tab tabBukkenOwn.
            Me.tabKeiyakuSub.SelectedTab = Me.tabBukkenOwn

        Catch ex As Exception
            ' An exception anywhere after the prompt shows E0028 and logs the stack trace.
            ' Operation-log entries already written stay as they are.
            msgClass.DispMsg("E0028", _strDefaultFormText, "物件の所有者変更", "", "", "", "")
            log.Error(ex.StackTrace)
        End Try

    End Sub

#End Region

#Region "室・駐車場"

    ''' <summary>
    ''' Opens the room entry form in mode 1 with -1 as the room ID, since no grid row is involved.
    ''' The child is shown modelessly with this form as Owner, and this form is disabled. Nothing in
    ''' this handler enables it again.
    ''' </summary>
    Private Sub BtnInsRoom_Click(sender As Object, e As EventArgs) Handles btnInsRoom.Click

        _frmRoomEnt = New frmRoomEnt(Me, 1, sBukkenList, -1)
        _frmRoomEnt.Owner = Me
        _frmRoomEnt.Show()
        _frmRoomEnt.Activate()
        Me.Enabled = False

    End Sub

    Private Sub BtnUpdRoom_Click(sender As Object, e As EventArgs) Handles btnUpdRoom.Click

        '選択チェック
        If Not ChkSelectedDgvRoomList() Then
            Exit Sub
        End If

        ' The column is read by position 5, so reordering dgvRoomList's columns changes what
        ' lblRow shows.
        lblRow.Text = dgvRoomList.CurrentRow.Cells(5).Value

        '別フォームで表示
        _frmRoomEnt = New frmRoomEnt(Me, 2, sBukkenList, _roomID)
        _frmRoomEnt.Owner = Me
        _frmRoomEnt.Show()
        _frmRoomEnt.Activate()
        Me.Enabled = False

    End Sub

    ''' <summary>
    ''' Same selection path as update, but it opens the room form in mode 3 and does not set lblRow.
    ''' </summary>
    Private Sub BtnDelRoom_Click(sender As Object, e As EventArgs) Handles btnDelRoom.Click

        '選択チェック
        If Not ChkSelectedDgvRoomList() Then
            Exit Sub
        End If

        '別フォームで表示
        _frmRoomEnt = New frmRoomEnt(Me, 3, sBukkenList, _roomID)
        _frmRoomEnt.Owner = Me
        _frmRoomEnt.Show()
        _frmRoomEnt.Activate()
        Me.Enabled = False

    End Sub

    ''' <summary>
    ''' Succeeds only when exactly one row is selected. It then refreshes sBukkenList and stores the
    ''' row's colROOM_ID value in _roomID. The row is read through CurrentRow, not SelectedRows(0).
    ''' Zero or several selected rows show E0019 and return False.
    ''' </summary>
    Private Function ChkSelectedDgvRoomList() As Boolean

        Dim msgClass As New CommonMsg

        If dgvRoomList.SelectedRows.Count = 1 Then
            Dim dgvRow As DataGridViewRow = dgvRoomList.Rows(dgvRoomList.CurrentRow.Index)
            SaveStruct(dgvRow)
            _roomID = dgvRow.Cells(colROOM_ID.Name).Value
        Else
            msgClass.DispMsg("E0019", _strDefaultFormText, "", "", "", "", "")
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Fills sBukkenList from the form's property number text, property name label and property ID
    ''' text. The other slots get "", 0 and "" as passed here.
    ''' </summary>
    Private Sub SaveStruct(ByVal r As DataGridViewRow)

        sBukkenList.SetBukkenList(
                                    txtBukkenInfo_Bukken_no.Text _
                                    , lblBukkenInfo_Bukken_mei.Text _
                                    , "" _
                                    , "" _
                                    , "" _
                                    , txtBukken_id.Text _
                                    , 0 _
                                    , "")
    End Sub


    ''' <summary>
    ''' Parking counterpart of the room insert. It opens frmRoomEnt_Park in mode 1 with -1 and
    ''' disables this form.
    ''' </summary>
    Private Sub BtnInsParking_Click(sender As Object, e As EventArgs) Handles btnInsParking.Click

        _frmParkEnt = New frmRoomEnt_Park(Me, 1, sBukkenList, -1)
        _frmParkEnt.Owner = Me
        _frmParkEnt.Show()
        _frmParkEnt.Activate()
        Me.Enabled = False

    End Sub

    Private Sub BtnUpdParking_Click(sender As Object, e As EventArgs) Handles btnUpdParking.Click

        '選択チェック
        If Not ChkSelectedDgvParkingList() Then
            Exit Sub
        End If

        ' The parking grid is read at column position 2, so its column order matters just as it
        ' does for the room grid.
        lblRow.Text = dgvParkingList.CurrentRow.Cells(2).Value

        '別フォームで表示
        _frmParkEnt = New frmRoomEnt_Park(Me, 2, sBukkenList, _roomID)
        _frmParkEnt.Owner = Me
        _frmParkEnt.Show()
        _frmParkEnt.Activate()
        Me.Enabled = False

    End Sub

    Private Sub BtnDelParking_Click(sender As Object, e As EventArgs) Handles btnDelParking.Click

        '選択チェック
        If Not ChkSelectedDgvParkingList() Then
            Exit Sub
        End If

        '別フォームで表示
        _frmParkEnt = New frmRoomEnt_Park(Me, 3, sBukkenList, _roomID)
        _frmParkEnt.Owner = Me
        _frmParkEnt.Show()
        _frmParkEnt.Activate()
        Me.Enabled = False

    End Sub

    ''' <summary>
    ''' Same rule as the room check, but it reads colROOM_ID_P. Room and parking selections share
    ''' _roomID, so the last check run decides which ID the next child form gets.
    ''' </summary>
    Private Function ChkSelectedDgvParkingList() As Boolean

        Dim msgClass As New CommonMsg

        If dgvParkingList.SelectedRows.Count = 1 Then
            Dim dgvRow As DataGridViewRow = dgvParkingList.Rows(dgvParkingList.CurrentRow.Index)
            SaveStruct(dgvRow)
            _roomID = dgvRow.Cells(colROOM_ID_P.Name).Value
        Else
            msgClass.DispMsg("E0019", _strDefaultFormText, "", "", "", "", "")
            Return False
        End If

        Return True

    End Function

#End Region

#Region "送金ルール"

    Private Sub BtnInsSokin_Click(sender As Object, e As EventArgs) Handles btnInsSokin.Click

        'frmSokinrule を開く
        _frmSokinrule = New frmSokinrule(Me, 1, _bukkenID, Nothing, Nothing, Nothing)
        _frmSokinrule.Owner = Me

        _frmSokinrule.Show()
        _frmSokinrule.Activate()
        Me.Enabled = False

    End Sub

    Private Sub BtnUpdSokin_Click(sender As Object, e As EventArgs) Handles btnUpdSokin.Click

        '選択チェック
        If Not ChkSelectedDgvSokinRoleList() Then
            Exit Sub
        End If

        ' lblRow takes the first column of the selected remittance-rule row.
        lblRow.Text = dgvSokinRoleList.CurrentRow.Cells(0).Value

        '別フォームで表示
        _frmSokinrule = New frmSokinrule(Me, 2, _bukkenID, Nothing, _key, Nothing)
        _frmSokinrule.Owner = Me
        _frmSokinrule.Show()
        _frmSokinrule.Activate()
        Me.Enabled = False


    End Sub

    Private Sub BtnDelSokin_Click(sender As Object, e As EventArgs) Handles btnDelSokin.Click

        '選択チェック
        If Not ChkSelectedDgvSokinRoleList() Then
            Exit Sub
        End If

        '別フォームで表示
        _frmSokinrule = New frmSokinrule(Me, 3, _bukkenID, Nothing, _key, Nothing)
        _frmSokinrule.Owner = Me

        _frmSokinrule.Show()
        _frmSokinrule.Activate()
        Me.Enabled = False

    End Sub

    ''' <summary>
    ''' Requires exactly one selected row and stores its colSOKIN_SEQ_NO value in _key. Unlike the
    ''' room and parking checks, it leaves sBukkenList alone. Any other selection count shows E0019.
    ''' </summary>
    Private Function ChkSelectedDgvSokinRoleList() As Boolean

        Dim msgClass As New CommonMsg

        If dgvSokinRoleList.SelectedRows.Count = 1 Then
            Dim dgvRow As DataGridViewRow = dgvSokinRoleList.Rows(dgvSokinRoleList.CurrentRow.Index)
            _key = dgvRow.Cells(colSOKIN_SEQ_NO.Name).Value
        Else
            msgClass.DispMsg("E0019", _strDefaultFormText, "", "", "", "", "")
            Return False
        End If
        Return True

    End Function

#End Region

#Region "共通部品"

    ''' <summary>
    ''' Opens the owner search with 0 as its third argument. BtnOwnerSearch_Click differs only in
    ''' passing 1. When ShowOwnerKensaku is True no window opens, but this form is still disabled.
    ''' </summary>
    Private Sub BtnOwnerSearch_K_Click(sender As Object, e As EventArgs) Handles btnOwnerSearch_K.Click

        '多重起動デフォルト無効
        If Not ShowOwnerKensaku Then
            'frmYanushiList オーナー検索を開く
            Dim frmYanushi As New frmYanushiList(Me, 0, 0, -1, False)
            frmYanushi.Owner = Me
            frmYanushi.Show()
            frmYanushi.Activate()
        End If

        Me.Enabled = False

    End Sub

    Private Sub BtnOwnerSearch_Click(sender As Object, e As EventArgs) Handles btnOwnerSearch.Click

        '多重起動デフォルト無効
        If Not ShowOwnerKensaku Then
            'frmYanushiList オーナー検索を開く
            Dim frmYanushi As New frmYanushiList(Me, 0, 1, -1, False)
            frmYanushi.Owner = Me
            frmYanushi.Show()
            frmYanushi.Activate()
        End If

        Me.Enabled = False

    End Sub

    ''' <summary>
    ''' Opens the user search unless ShowUserKensaku is True. Either way this form is disabled
    ''' afterwards.
    ''' </summary>
    Private Sub BtnUserSearch_Click(sender As Object, e As EventArgs) Handles btnUserSearch.Click

        '多重起動デフォルト無効
        If Not ShowUserKensaku Then
            'frmUser ユーザー検索を開く
            Dim frmUserKensaku As New frmUser(Me, 0, -1, -1)
            frmUserKensaku.Owner = Me
            frmUserKensaku.Show()
            frmUserKensaku.Activate()
        End If

        Me.Enabled = False

    End Sub

    ''' <summary>
    ''' Opens the postal code search unless ShowPostal is True. This form is disabled in both cases.
    ''' </summary>
    Private Sub BtnPostal_Click(sender As Object, e As EventArgs) Handles btnPostal.Click

        '多重起動デフォルト無効
        If Not ShowPostal Then
            'frmPostal 郵便番号検索を開く
            Dim frmPostalSearch As New frmPostal(Me, -1)
            frmPostalSearch.Owner = Me
            frmPostalSearch.Show()
            frmPostalSearch.Activate()
        End If

        Me.Enabled = False

    End Sub

    ''' <summary>
    ''' Returns the input unchanged if anything remains after hyphens and spaces are removed, and ""
    ''' otherwise. For example, "123-4567" is returned as is, while "-  " gives "". A Nothing
    ''' argument throws.
    ''' </summary>
    Private Function ReplacePostCD(ByVal value As String) As String

        ReplacePostCD = ""
        If value.Replace("-", "").Replace(" ", "").Length > 0 Then
            ReplacePostCD = value
        End If

    End Function

    ''' <summary>
    ''' Underscores and hyphens are stripped first, so a mask with no digits counts as empty. Empty
    ''' input clears both address fields and is treated as valid. A code that GetAddress cannot
    ''' resolve clears the fields, shows E0100 and returns focus. It sets _isValidationFailed rather
    ''' than e.Cancel.
    ''' </summary>
    Private Sub TxtPOST_CD_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtPOST_CD.Validating

        If String.IsNullOrWhiteSpace(txtPOST_CD.Text.Replace("_", "").Replace("-", "")) Then
            txtADDR1.Text = ""
            txtADDR2.Text = ""
            _isValidationFailed = False
            Return
        End If

        Dim commonClass As New CommonControl
        Dim msgClass As New CommonMsg
        Dim adds As String = commonClass.GetAddress(txtPOST_CD.Text)
        If String.IsNullOrWhiteSpace(adds) Then
            txtADDR1.Text = ""
            txtADDR2.Text = ""
            msgClass.DispMsg("E0100", _strDefaultFormText, txtPOST_CD.Text, "郵便番号マスタ", "", "", "")
            txtPOST_CD.SelectAll()
            txtPOST_CD.Focus()
            _isValidationFailed = True
        Else
            ' The lookup result is split on commas. The first piece goes to txtADDR1 and the
            ' second to txtADDR2, so "A,B" fills A and B. A result without a comma has no arr(1)
            ' and throws.
            Dim arr() As String = adds.Split(","c)
            txtADDR1.Text = IIf(String.IsNullOrWhiteSpace(arr(0)), "", arr(0))
            txtADDR2.Text = IIf(String.IsNullOrWhiteSpace(arr(1)), "", arr(1))
            _isValidationFailed = False
        End If

    End Sub

#End Region

#Region "Validating"

    ''' <summary>
    ''' A True result from CheckBukkenExist(1) is treated as a clash with the entered property
    ''' number. It shows E0110, selects the text, refocuses and marks validation as failed.
    ''' </summary>
    Private Sub TxtBUKKEN_NO_Validating(sender As Object, e As CancelEventArgs) Handles txtBUKKEN_NO.Validating

        If CheckBukkenExist(1) Then
            Dim msgClass As New CommonMsg
            msgClass.DispMsg("E0110", _strDefaultFormText, txtBUKKEN_NO.Text, "", "", "", "")
            txtBUKKEN_NO.SelectAll()
            txtBUKKEN_NO.Focus()
            _isValidationFailed = True
        Else
            _isValidationFailed = False
        End If

    End Sub

    ''' <summary>
    ''' A blank ID clears the name and passes validation. Otherwise GetTantoMei(text, 0) supplies
    ''' the name. An empty result clears the label, shows E0100 naming the user master, refocuses
    ''' and sets _isValidationFailed.
    ''' </summary>
    Private Sub TxtTANTO_ID_Validating(sender As Object, e As CancelEventArgs) Handles txtTANTO_ID.Validating

        If String.IsNullOrWhiteSpace(txtTANTO_ID.Text) Then
            lblTANTO_MEI.Text = ""
            _isValidationFailed = False
            Return
        End If

        Dim commonClass As New CommonControl
        Dim msgClass As New CommonMsg
        Dim tantoMei As String = commonClass.GetTantoMei(txtTANTO_ID.Text, 0)
        If String.IsNullOrWhiteSpace(tantoMei) Then
            lblTANTO_MEI.Text = ""
            msgClass.DispMsg("E0100", _strDefaultFormText, txtTANTO_ID.Text, "ユーザマスタ", "", "", "")
            txtTANTO_ID.SelectAll()
            txtTANTO_ID.Focus()
            _isValidationFailed = True
        Else
            lblTANTO_MEI.Text = tantoMei
            _isValidationFailed = False
        End If

    End Sub

#End Region

End Class
