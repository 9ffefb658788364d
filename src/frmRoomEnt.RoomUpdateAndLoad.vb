Imports System.Reflection
Imports System.Text

Imports log4net

Partial Public Class frmRoomEnt
    Inherits System.Windows.Forms.Form

#Region " 変数定義 "

#End Region

#Region " SQL関連 "

    '2007/01/26 行ロック確認処理
    ''' <summary>
    ''' 行ロック確認処理
    ''' </summary>
    ''' <param name="command">SQLコマンド</param>
    ''' <returns> True:成功、false:失敗</returns>
    Private Function LockRoom(command As SqlClient.SqlCommand) As Boolean

        ' Raises an error instead of waiting when another transaction holds the lock, and the
        ' handler below reports it as a lock failure. Returns False for any failure, so the caller
        ' must roll back the shared transaction.
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        ' Msg shows each failure to the user, and through GetMsg it also supplies the text written
        ' to the error log.
        Dim Msg As New CommonMsg

        Try
            Dim clsFormat As New CommonFormat
            Dim sbSQL As New StringBuilder()
            Dim dtParam As DataTable = CreateParamDataTable()
            Dim dt As DataTable = Nothing

            AddParamDataTable(dtParam, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            AddParamDataTable(dtParam, "@ROOM_ID", SqlDbType.Int, _roomID)

            ' UPDLOCK with ROWLOCK keeps this row locked until the transaction on this command
            ' commits or rolls back. The check below and the caller's following write therefore
            ' see the same row state.
            sbSQL.Append("SELECT UPDATETIME FROM T_ROOM " & _
                            "WITH(UPDLOCK, ROWLOCK, NOWAIT) ")
            sbSQL.Append("WHERE BUKKEN_ID = @BUKKEN_ID ")
            sbSQL.Append("  AND ROOM_ID = @ROOM_ID ")

            ' The overload that takes command runs the SELECT on the command DeleteSQL bound to
            ' its transaction, so the lock belongs to that transaction.
            dt = GetDataTable(command, sbSQL.ToString(), dtParam)
            log.Info(mdlCommandTextWithParameters)

            '行ロックの確認
            '⇒他ユーザーによる更新中であるため、行ロックが取得できません。
            If dt.Rows.Count <> 1 Then
                ' Any count other than one is reported with the same lock message. Zero rows, when
                ' no T_ROOM row has this key, is one such case.
                Call Msg.DispMsg("E0028", _strDefaultFormText, "テーブルロック")
                log.Error(Msg.GetMsg("E0028", "テーブルロック"))

                Return False

            End If

            '2007/02/02
            If _beforeUpdateTime.Equals(clsFormat.CNGStringDateTime(CDate(dt.Rows(0).Item("UPDATETIME")))) = False Then

                ' UPDATETIME goes through the same CNGStringDateTime conversion that GetRoom used
                ' when it stored _beforeUpdateTime at load. Any difference means the row was
                ' written after this screen read it, so E0015 is shown and the caller writes
                ' nothing.
                Call Msg.DispMsg("E0015", _strDefaultFormText)
                log.Error(Msg.GetMsg("E0015"))

                Return False

            End If

            ' Reaching here means exactly one row was found, it is unchanged since load, and it
            ' stays locked for the caller's next write.
            Return True

        Catch ex As Exception

            ' Also reached when UPDATETIME is DBNull, because CDate cannot convert it and throws.
            Call Msg.DispMsg("E0028", _strDefaultFormText, "部屋情報のロック")
            log.Error(ex.StackTrace)

            Return False

        End Try

    End Function

    ''' <summary>
    ''' 2007/01/25 部屋情報更新処理
    ''' </summary>
    ''' <param name="command">SQLコマンド</param>
    ''' <returns> True:成功、false:失敗</returns>
    Private Function UpdRoom(command As SqlClient.SqlCommand, _
                              createDate As Date, _
                              strTimeout As String) As Boolean

        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Dim Msg As New CommonMsg

        Try
            Dim sbSQL As New StringBuilder()

            ' The WHERE clause has no UPDATETIME or DFG condition, so this statement does no
            ' concurrency check of its own. DeleteSQL gets that check by calling LockRoom first in
            ' the same transaction.
            sbSQL.Append("UPDATE T_ROOM SET ")
            sbSQL.Append("ROOM_NO = @ROOM_NO")
            sbSQL.Append(",ROOM_CLASS_ID = @ROOM_CLASS_ID")
            sbSQL.Append(",FLOOR_COUNT = @FLOOR_COUNT")
            sbSQL.Append(",FLOOR_PLAN_CD = @FLOOR_PLAN_CD")
            sbSQL.Append(",ROOM_SIZE = @ROOM_SIZE")
            sbSQL.Append(",TANTO_ID = @TANTO_ID")
            sbSQL.Append(",KEIYAKU_CLASS_CD = @KEIYAKU_CLASS_CD")
            sbSQL.Append(",KEIYAKU_END_DATE = @KEIYAKU_END_DATE")
            sbSQL.Append(",HOSHO_GYS_ID = @HOSHO_GYS_ID")
            sbSQL.Append(",HOSHO_DETAIL = @HOSHO_DETAIL")
            ' The lessor, owner and ownership dates are also stored on T_ROOM, next to the
            ' ownership history that UpdRoomOwn updates.
            sbSQL.Append(",KASHINUSHI_ID = @KASHINUSHI_ID")
            sbSQL.Append(",OWNER_ID = @OWNER_ID")
            sbSQL.Append(",OWN_START_DATE = @OWN_START_DATE")
            sbSQL.Append(",OWN_END_DATE = @OWN_END_DATE")
            ' The new UPDATETIME becomes the value a later LockRoom compares against.
            ' _beforeUpdateTime catches up only when GetRoom runs again.
            sbSQL.Append(",UPDATEID = @UPDATEID")
            sbSQL.Append(",UPDATETIME = @UPDATETIME")
            sbSQL.Append(" WHERE BUKKEN_ID = @BUKKEN_ID ")
            sbSQL.Append("   AND ROOM_ID = @ROOM_ID ")

            Dim dtParam As DataTable = CreateParamDataTable()
            ' AddParamDataTable_ROOM supplies every parameter this UPDATE names, including
            ' BUKKEN_ID, ROOM_ID from _roomID, UPDATEID and UPDATETIME. It also supplies no @DFG,
            ' @CREATEID or @CREATEDATE, which only the INSERT in SetROOM adds.
            AddParamDataTable_ROOM(dtParam, _roomID, createDate)

            ' A False from ExecSqlCommand only logs and returns. The E0028 message below appears
            ' only when an exception is thrown, for example by AddParamDataTable_ROOM on a combo
            ' with no SelectedValue.
            If ExecSqlCommand(command, sbSQL.ToString(), dtParam, strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)

                Return False

            Else
                log.Info(mdlCommandTextWithParameters)

                Return True

            End If

        Catch ex As Exception

            Call Msg.DispMsg("E0028", _strDefaultFormText, "部屋情報の更新")
            log.Error(ex.StackTrace)

            Return False

        End Try

    End Function

    ''' <summary>
    ''' 2007/01/25 部屋所有情報更新処理
    ''' </summary>
    ''' <param name="command">SQLコマンド</param>
    ''' <returns> True:成功、false:失敗</returns>
    Private Function UpdRoomOwn(command As SqlClient.SqlCommand, _
                                createDate As Date, _
                                strTimeout As String) As Boolean

        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim Msg As New CommonMsg

        Try
            Dim sbSQL As New StringBuilder()

            ' Only the ownership row picked by SEQ_NO is changed. Earlier ownership rows for the
            ' room keep their values.
            sbSQL.Append("UPDATE T_ROOM_OWN SET ")
            sbSQL.Append("KASHINUSHI_ID = @KASHINUSHI_ID")
            sbSQL.Append(",OWNER_ID = @OWNER_ID")
            sbSQL.Append(",OWN_START_DATE = @OWN_START_DATE")
            sbSQL.Append(",OWN_END_DATE = @OWN_END_DATE")
            sbSQL.Append(",UPDATEID = @UPDATEID")
            sbSQL.Append(",UPDATETIME = @UPDATETIME")

            sbSQL.Append(" WHERE BUKKEN_ID = @BUKKEN_ID ")
            sbSQL.Append("   AND ROOM_ID = @ROOM_ID ")
            sbSQL.Append("   AND SEQ_NO = @SEQ_NO ")

            Dim dtParam As DataTable = CreateParamDataTable()

            AddParamDataTable(dtParam, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            AddParamDataTable(dtParam, "@ROOM_ID", SqlDbType.Int, _roomID)
            ' Row 0 of the grid holds the highest SEQ_NO, because GetRoomOwn fills the grid in
            ' SEQ_NO descending order. With rows 3, 2 and 1 shown, this updates SEQ_NO 3. An empty
            ' grid throws here, and the Catch reports it as E0028.
            AddParamDataTable(dtParam, "@SEQ_NO", SqlDbType.SmallInt, If(String.IsNullOrWhiteSpace(dgvRoomOwnList.Rows(0).Cells("colSEQ_NO").Value.ToString),
                                                                          0S, Short.Parse(dgvRoomOwnList.Rows(0).Cells("colSEQ_NO").Value.ToString)))
            AddParamDataTable(dtParam, "@KASHINUSHI_ID", SqlDbType.Int, txtKASHINUSHI_ID.Text)
            AddParamDataTable(dtParam, "@OWNER_ID", SqlDbType.Int, txtOWNER_ID.Text)
            ' Formatting with yyyy/MM/dd drops any time part, so only the date is stored.
            AddParamDataTable(dtParam, "@OWN_START_DATE", SqlDbType.DateTime, IIf(IsNothing(txtOWN_START_DATE.Value), "", Format(txtOWN_START_DATE.Value, "yyyy/MM/dd")))
            AddParamDataTable(dtParam, "@OWN_END_DATE", SqlDbType.DateTime, IIf(IsNothing(txtOWN_END_DATE.Value), "", Format(txtOWN_END_DATE.Value, "yyyy/MM/dd")))
            AddParamDataTable(dtParam, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            ' The caller's createDate is used here and in UpdRoom alike, so T_ROOM and T_ROOM_OWN
            ' get the same UPDATETIME.
            AddParamDataTable(dtParam, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            If ExecSqlCommand(command, sbSQL.ToString(), dtParam, strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)

                Return False

            Else
                log.Info(mdlCommandTextWithParameters)

                Return True

            End If

        Catch ex As Exception

            Call Msg.DispMsg("E0028", _strDefaultFormText, "部屋所有情報の更新")
            log.Error(ex.StackTrace)

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Removes every billing item for the room whose item type has the given SETTEI_KBN. The
    ''' rebuild methods use 1, 2 and 3. There is no handler here, so exceptions reach the caller's
    ''' Catch.
    ''' </summary>
    Private Function DelRoomSeikyu(command As SqlClient.SqlCommand, strTimeout As String, intKbn As Integer) As Boolean

        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim sbSQL As New StringBuilder()

        ' This is a physical DELETE, unlike DelRoom, which only sets the DFG flag on T_ROOM.
        sbSQL.Append("DELETE FROM T_ROOM_SEIKYU ")
        sbSQL.Append(" WHERE BUKKEN_ID = @BUKKEN_ID ")
        sbSQL.Append("   AND ROOM_ID = @ROOM_ID ")
        ' Which items are removed depends on M_NYUKIN_ITEM.SETTEI_KBN as it reads when the
        ' statement runs, not on what the screen loaded.
        sbSQL.Append("   AND NYUKIN_ITEM IN (SELECT NYUKIN_ITEM FROM M_NYUKIN_ITEM WHERE SETTEI_KBN = @SETTEI_KBN) ")


        Dim dtParam As DataTable = CreateParamDataTable()
        AddParamDataTable(dtParam, "@BUKKEN_ID", SqlDbType.Decimal, _bukkenID)
        AddParamDataTable(dtParam, "@ROOM_ID", SqlDbType.Decimal, _roomID)
        AddParamDataTable(dtParam, "@SETTEI_KBN", SqlDbType.SmallInt, intKbn)

        If ExecSqlCommand(command, sbSQL.ToString(), dtParam, strTimeout) = False Then
            log.Info(mdlCommandTextWithParameters)

            Return False
        Else
            log.Info(mdlCommandTextWithParameters)

            Return True
        End If
    End Function

    ''' <summary>
    ''' Delete-then-insert rebuild of the SETTEI_KBN 1 items. If the insert fails, the items stay
    ''' deleted unless the caller rolls back the transaction.
    ''' </summary>
    Private Function UpdRoomSeikyu_Maitsuki(command As SqlClient.SqlCommand, _
                                            createDate As Date, _
                                            strTimeout As String) As Boolean

        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try

            Dim bolRet As Boolean = False
            ' The insert runs only after the delete succeeds, and both run on the same command and
            ' transaction.
            bolRet = DelRoomSeikyu(command, strTimeout, 1)
            If bolRet = True Then
                ' Passing _roomID, where InsertSQL passes the new seq, lets one insert method
                ' serve both registration and update.
                bolRet = InsRoomSeikyu_Maitsuki(command, _roomID, createDate, strTimeout)
            End If

            If bolRet = True Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ' Exceptions from DelRoomSeikyu also land here because it has no handler. They are
            ' logged only, with no message to the user.
            log.Error(ex.StackTrace)

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Same rebuild as UpdRoomSeikyu_Maitsuki, for SETTEI_KBN 2.
    ''' </summary>
    Private Function UpdRoomSeikyu_Keiyaku(command As SqlClient.SqlCommand, _
                                    createDate As Date, _
                                    strTimeout As String) As Boolean

        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try

            Dim bolRet As Boolean = False
            ' The delete and insert for SETTEI_KBN 2 follow the same order and failure rule as for
            ' SETTEI_KBN 1.
            bolRet = DelRoomSeikyu(command, strTimeout, 2)
            If bolRet = True Then
                bolRet = InsRoomSeikyu_Keiyaku(command, _roomID, createDate, strTimeout)
            End If

            If bolRet = True Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            log.Error(ex.StackTrace)

            Return False
        End Try

    End Function

    ''' <summary>
    ''' Same rebuild as UpdRoomSeikyu_Maitsuki, for SETTEI_KBN 3.
    ''' </summary>
    Private Function UpdRoomSeikyu_Koshin(command As SqlClient.SqlCommand, _
                                       createDate As Date, _
                                       strTimeout As String) As Boolean

        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try

            Dim bolRet As Boolean = False
            ' The delete and insert for SETTEI_KBN 3 follow the same order and failure rule as for
            ' SETTEI_KBN 1.
            bolRet = DelRoomSeikyu(command, strTimeout, 3)
            If bolRet = True Then
                bolRet = InsRoomSeikyu_Koshin(command, _roomID, createDate, strTimeout)
            End If

            If bolRet = True Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            log.Error(ex.StackTrace)

            Return False
        End Try

    End Function

    ''' <summary>
    ''' 2007/01/25 SQL実行処理
    ''' </summary>
    ''' <returns>
    '''      (戻り値3)  0:正常
    '''      (戻り値3)  9:エラー
    ''' </returns>
    Private Function DeleteSQL() As Integer
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try
            Dim clsComFnc As New Common
            Dim strTimeout As String
            ' One timestamp is taken before the transaction, so every row written in it carries
            ' the same UPDATETIME.
            Dim datUpdDate As Date = clsComFnc.GetDateTime()

            ' A failed connection returns 9 before any transaction exists. The Finally block still
            ' calls ConnectionClose.
            If ConnectionSet() = False Then
                Return 9
            End If
            ' The timeout is read once and passed to every statement run in the transaction.
            strTimeout = GetDBCommandTimeOutSet()

            Using command As New SqlClient.SqlCommand()

                ' The lock check and the delete share this transaction. The row lock taken by
                ' LockRoom lasts until Commit or Rollback.
                Dim tran As SqlClient.SqlTransaction = Con.BeginTransaction
                command.Connection = Con
                command.Transaction = tran

                '行ロック確認処理
                Dim bolRet As Boolean = LockRoom(command)

                '2007/01/25 部屋情報削除処理
                If bolRet Then
                    ' DelRoom runs only after LockRoom has locked the row and confirmed its
                    ' UPDATETIME matches the loaded value.
                    bolRet = DelRoom(command, datUpdDate, strTimeout)
                End If

                ' Commits only if both the lock check and the delete succeeded. Otherwise nothing
                ' is kept. The Finally block closes the connection even after these Returns.
                If bolRet Then
                    ' No completion message is shown here, unlike InsertSQL, which shows I0100
                    ' after its commit.
                    tran.Commit()
                    Return 0
                End If

                ' Rolling back also releases the row lock LockRoom took, so other sessions can
                ' write the room again.
                tran.Rollback()
                Return 9

            End Using

        Catch ex As Exception

            log.Error(ex.StackTrace)

            Return 9

        Finally
            ' 切断処理
            ConnectionClose()
        End Try
    End Function

    ''' <summary>
    ''' 2007/01/25 部屋情報削除処理
    ''' </summary>
    ''' <param name="command">SQLコマンド</param>
    ''' <returns>True:成功、false:失敗</returns>
    Private Function DelRoom(command As SqlClient.SqlCommand, _
                             createDate As Date, _
                             strTimeout As String) As Boolean

        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim Msg As New CommonMsg

        Try
            Dim sbSQL As New StringBuilder()

            sbSQL.Append("UPDATE T_ROOM SET ")
            ' This is a soft delete. The row stays, but GetRoom and other queries that filter on
            ' DFG equal to blnDFG.False stop returning it. T_ROOM_OWN and T_ROOM_SEIKYU rows are
            ' not touched here.
            sbSQL.Append("DFG = " & CInt(blnDFG.[True]))
            sbSQL.Append(",UPDATEID = @UPDATEID")
            sbSQL.Append(",UPDATETIME = @UPDATETIME")

            sbSQL.Append(" WHERE BUKKEN_ID = @BUKKEN_ID ")
            sbSQL.Append("   AND ROOM_ID = @ROOM_ID ")

            Dim dtParam As DataTable = CreateParamDataTable()
            AddParamDataTable(dtParam, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            AddParamDataTable(dtParam, "@ROOM_ID", SqlDbType.Int, _roomID)
            AddParamDataTable(dtParam, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            ' DeleteSQL passes its datUpdDate into createDate. Setting UPDATETIME means any screen
            ' that loaded this room earlier will fail LockRoom's comparison.
            AddParamDataTable(dtParam, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            If ExecSqlCommand(command, sbSQL.ToString(), dtParam, strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)

                Return False

            Else
                log.Info(mdlCommandTextWithParameters)

                Return True

            End If

        Catch ex As Exception

            Call Msg.DispMsg("E0028", _strDefaultFormText, "部屋情報の削除")

            log.Error(ex.StackTrace)

            Return False

        End Try

    End Function

    ''' <summary>
    ''' 2007/02/27 部屋種別グリッド用データ取得処理
    ''' </summary>
    ''' <returns>データテーブル</returns>
    Private Function GetRoomClass() As DataTable

        Dim sbSQL As New StringBuilder()

        '部屋種別
        sbSQL.Append("SELECT a.ROOM_CLASS_ID AS ID, a.ROOM_CLASS_MEI AS NAME")
        sbSQL.Append(" FROM M_ROOM_CLASS a")
        ' Lists classes of kind 居室 plus those of kind 両, which apply to either kind. Only classes
        ' marked 使用 are included. This runs on its own query, outside any transaction.
        sbSQL.Append(" WHERE a.ROOM_CLASS_KIND IN (@ROOM_CLASS_KIND, " & CInt(RoomClassKind.両) & ")")
        sbSQL.Append(" AND a.DFG =  " & CInt(RoomClassDFG.使用))

        sbSQL.Append(" ORDER BY a.ROOM_CLASS_ID ")

        '部屋種別
        Dim dtParam As DataTable = CreateParamDataTable()
        AddParamDataTable(dtParam, "@ROOM_CLASS_KIND", SqlDbType.SmallInt, RoomClassKind.居室)

        ' There is no Try here, so a query error reaches the caller, and nothing is logged.
        Return GetDataTable(sbSQL.ToString(), dtParam)

    End Function

    ''' <summary>
    ''' 2007/01/25 部屋情報取得処理
    ''' </summary>
    ''' <returns>True:成功、false:失敗</returns>
    Private Function GetRoom() As Boolean

        Dim Msg As New CommonMsg
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try
            Dim clsFormat As New CommonFormat
            Dim sbSQL As New StringBuilder()

            ' a.* brings every T_ROOM column, which DispRoom reads by name, including UPDATETIME
            ' for the stored timestamp. The M_ROOM_CLASS join e is used only by the filter below.
            sbSQL.Append("SELECT a.*, b.USER_MEI AS TANTO_MEI, c.OWNER_MEI AS KASHINUSHI_MEI, d.OWNER_MEI, f.HOSHO_GYS_MEI")
            sbSQL.Append(" FROM T_ROOM a")
            sbSQL.Append("  LEFT JOIN M_USER b ON a.TANTO_ID = b.USER_ID")
            sbSQL.Append("  LEFT JOIN M_OWNER c ON a.KASHINUSHI_ID = c.OWNER_ID")
            sbSQL.Append("  LEFT JOIN M_OWNER d ON a.OWNER_ID = d.OWNER_ID")
            sbSQL.Append("  LEFT JOIN M_ROOM_CLASS e ON a.ROOM_CLASS_ID = e.ROOM_CLASS_ID")
            sbSQL.Append("  LEFT JOIN M_HOSHO_GYS f ON a.HOSHO_GYS_ID = f.HOSHO_GYS_ID")

            sbSQL.Append(" WHERE a.BUKKEN_ID = @BUKKEN_ID")
            sbSQL.Append("   AND a.ROOM_ID = @ROOM_ID")
            ' Rooms soft-deleted by DelRoom are excluded here.
            sbSQL.Append("   AND a.DFG = " & CInt(blnDFG.[False]))
            ' Because this filters on the LEFT JOINed class table, rooms with no matching
            ' M_ROOM_CLASS row are excluded as well, since NULL <> x is not true.
            sbSQL.Append("   AND e.ROOM_CLASS_KIND <> " & CInt(RoomClassKind.共用部))

            Dim dtParam As DataTable = CreateParamDataTable()
            AddParamDataTable(dtParam, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            AddParamDataTable(dtParam, "@ROOM_ID", SqlDbType.Int, _roomID)

            Dim dt As DataTable = GetDataTable(sbSQL.ToString(), dtParam)
            log.Info(mdlCommandTextWithParameters)

            '該当レコード無し
            If dt.Rows.Count = 0 Then
                ' Zero rows covers a missing room, a deleted room, a shared-area room and a room
                ' whose class is absent from M_ROOM_CLASS. All of them get E0022.
                Call Msg.DispMsg("E0022", _strDefaultFormText, "部屋情報")

                Return False

            End If

            '明細表示
            If DispRoom(dt.Rows(0)) = False Then
                Call Msg.DispMsg("E0028", _strDefaultFormText, "部屋情報の表示")

                Return False

            End If

            '2007/02/02
            _beforeUpdateTime = clsFormat.CNGStringDateTime(CDate(dt.Rows(0).Item("UPDATETIME")))

            ' _beforeUpdateTime is stored only after DispRoom succeeds, so a failed display keeps
            ' the previous value.
            Return True

        Catch ex As Exception

            Call Msg.DispMsg("E0028", _strDefaultFormText, "部屋情報の取得")
            log.Error(ex.StackTrace)

            Return False

        End Try

    End Function

    ''' <summary>
    ''' 2007/01/25 部屋情報明細表示処理
    ''' </summary>
    ''' <param name="dr">データロウ</param>
    ''' <returns>True:成功、false:失敗</returns>
    Private Function DispRoom(dr As DataRow) As Boolean

        ' ROOM_NO is read with CStr, which throws on DBNull and sends the method to its Catch. The
        ' other columns use ToString, which turns DBNull into an empty string.
        Try

            '1000
            txtRmInfo_RoomNo.Text = CStr(dr("ROOM_NO"))

            '2000
            '管理情報
            txtROOM_NO.Text = CStr(dr("ROOM_NO"))
            txtFLOOR_COUNT.Text = dr("FLOOR_COUNT").ToString
            ' A null or blank ID sets SelectedValue to an empty string instead of DBNull. IIf
            ' evaluates both branches, and both are safe to evaluate here.
            cmbRoomClass.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr("ROOM_CLASS_ID").ToString), "", dr("ROOM_CLASS_ID"))
            cmbFloorPlan.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr("FLOOR_PLAN_CD").ToString), "", dr("FLOOR_PLAN_CD"))
            txtROOM_SIZE.Text = dr("ROOM_SIZE").ToString
            txtTANTO_ID.Text = IIf(String.IsNullOrWhiteSpace(dr("TANTO_ID").ToString), "", dr("TANTO_ID"))
            lblTANTO_MEI.Text = dr("TANTO_MEI").ToString
            cmbKeiyakuClass.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr("KEIYAKU_CLASS_CD").ToString), "", dr("KEIYAKU_CLASS_CD"))

            ' Reading Handle forces the window handle to exist before Text is set. Controls on tab
            ' pages that have not been shown yet may not have one.
            Dim txthandle As IntPtr = txtKEIYAKU_END_DATE.Handle
            txtKEIYAKU_END_DATE.Text = dr("KEIYAKU_END_DATE").ToString

            txtHOSHO_GYS_ID.Text = dr("HOSHO_GYS_ID").ToString
            lblHOSHO_GYS_MEI.Text = dr("HOSHO_GYS_MEI").ToString
            txtHOSHO_DETAIL.Text = dr("HOSHO_DETAIL").ToString
            ' IDs are shown as text. AddParamDataTable_ROOM later sends the same text back as Int
            ' parameters.
            txtKASHINUSHI_ID.Text = dr("KASHINUSHI_ID").ToString
            lblKASHINUSHI_MEI.Text = dr("KASHINUSHI_MEI").ToString
            txtOWNER_ID.Text = dr("OWNER_ID").ToString
            lblOWNER_MEI.Text = dr("OWNER_MEI").ToString

            txthandle = txtOWN_START_DATE.Handle
            txtOWN_START_DATE.Text = dr("OWN_START_DATE").ToString

            txthandle = txtOWN_END_DATE.Handle
            txtOWN_END_DATE.Text = dr("OWN_END_DATE").ToString

            Return True

        Catch ex As Exception

            ' The logger is created only on failure. DispRoom shows no message itself; GetRoom
            ' shows E0028 when this returns False.
            Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
            log.Error(ex.StackTrace)

            Return False

        End Try

    End Function

    ''' <summary>
    ''' 2007/02/06 部屋所有情報表示処理
    ''' </summary>
    ''' <returns>True:成功、false:失敗</returns>
    Private Function GetRoomOwn() As Boolean

        Dim cnf As New Common
        Dim Msg As New CommonMsg
        Dim clsFormat As New CommonFormat
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try
            Dim sbSQL As New StringBuilder()
            Dim dtParam As DataTable = New DataTable
            Dim dt As DataTable = New DataTable

            '2007/02/14 
            sbSQL.Append("SELECT a.*, b.OWNER_MEI AS KASHINUSHI_MEI, c.OWNER_MEI")
            sbSQL.Append(" FROM T_ROOM_OWN a")
            sbSQL.Append("  LEFT JOIN M_OWNER b ON a.KASHINUSHI_ID = b.OWNER_ID")
            sbSQL.Append("  LEFT JOIN M_OWNER c ON a.OWNER_ID = c.OWNER_ID")

            sbSQL.Append(" WHERE a.BUKKEN_ID = @BUKKEN_ID")
            sbSQL.Append("   AND a.ROOM_ID = @ROOM_ID")
            sbSQL.Append("   AND a.DFG = " & CInt(blnDFG.[False]))

            ' Descending order puts the latest ownership in grid row 0. UpdRoomOwn and
            ' GetLastOwnEndDate read SEQ_NO from that row.
            sbSQL.Append(" ORDER BY a.SEQ_NO desc")

            dtParam = CreateParamDataTable()
            AddParamDataTable(dtParam, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            AddParamDataTable(dtParam, "@ROOM_ID", SqlDbType.Int, _roomID)

            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            dt = GetDataTable(sbSQL.ToString(), dtParam)
            log.Info(mdlCommandTextWithParameters)

            ' Both IDs are reset first, so a room with no ownership rows leaves them at 0 rather
            ' than at the previous room's values.
            _ownKashinushiID = 0
            _ownOwnerID = 0

            '2007/02/14 
            If dt.Rows.Count > 0 Then

                ' The grid is cleared first so that its row index matches idx in dt.
                dgvRoomOwnList.Rows.Clear()
                For idx As Integer = 0 To dt.Rows.Count - 1
                    ' Only the first row, the highest SEQ_NO, sets _ownKashinushiID and
                    ' _ownOwnerID.
                    If idx = 0 Then
                        ' Integer.Parse throws on a null id, and the handler reports that as a
                        ' failure.
                        _ownKashinushiID = Integer.Parse(dt.Rows(idx).Item("KASHINUSHI_ID").ToString())
                        _ownOwnerID = Integer.Parse(dt.Rows(idx).Item("OWNER_ID").ToString())
                    End If

                    dgvRoomOwnList.Rows.Add()

                    dgvRoomOwnList.Rows.Item(idx).Cells("colSEQ_NO").Value = dt.Rows(idx).Item("SEQ_NO")
                    ' The lessor name comes from the LEFT JOIN and is DBNull when no M_OWNER row
                    ' matches. It goes into colKARINUSHI_MEI.
                    dgvRoomOwnList.Rows.Item(idx).Cells("colKARINUSHI_MEI").Value = dt.Rows(idx).Item("KASHINUSHI_MEI")
                    dgvRoomOwnList.Rows.Item(idx).Cells("colOWNER_MEI").Value = dt.Rows(idx).Item("OWNER_MEI")
                    dgvRoomOwnList.Rows.Item(idx).Cells("colOWN_START_DATE").Value = Format(dt.Rows(idx).Item("OWN_START_DATE"), "yyyy/MM/dd")

                    ' An empty end date shows as blank, because formatting a null value would not
                    ' give a date.
                    If Not String.IsNullOrWhiteSpace(cnf.FncConvEmpty(dt.Rows(idx).Item("OWN_END_DATE"))) Then
                        dgvRoomOwnList.Rows.Item(idx).Cells("colOWN_END_DATE").Value = Format(dt.Rows(idx).Item("OWN_END_DATE"), "yyyy/MM/dd")
                    Else
                        dgvRoomOwnList.Rows.Item(idx).Cells("colOWN_END_DATE").Value = ""
                    End If
                Next idx
            Else
                ' An empty result leaves an empty grid. Later reads of Rows(0), such as in
                ' UpdRoomOwn or GetLastOwnEndDate, then fail.
                dgvRoomOwnList.Rows.Clear()
            End If

            ' Each successful load switches the screen to tabKeiyaku.
            tabMain.SelectedTab = tabKeiyaku
            ' Leaves no row selected after the reload. The cursor is reset on both the success
            ' path and the failure path.
            dgvRoomOwnList.ClearSelection()
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
            Return True

        Catch ex As Exception

            Call Msg.DispMsg("E0028", _strDefaultFormText, "部屋所有情報の取得")
            log.Error(ex.StackTrace)

            ' The cursor is reset here as well, so a failed load does not leave the wait cursor
            ' showing.
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
            Return False

        End Try

    End Function

#End Region

End Class
