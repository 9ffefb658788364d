' Implements the room owner change on the room entry form. The entered lessor, owner and ownership
' dates are checked first, then one SQL transaction on the shared connection Con runs several
' steps in order: it numbers a new ownership history row, calls LockRoom, inserts that row, closes
' the previous row's period, rewrites the room's current owner fields and moves invoices from the
' start month onward to the new owner. The click handler runs confirmation, validation, operation
' logging and ChangeRoomOwn in that order, and calls SetUpd only after success. The file also
' opens the remittance rule and owner search child forms, disabling this form while they open, and
' re-enables the parent property form when this form is disposed.
Imports log4net
Imports System.IO
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Text

Partial Public Class frmRoomEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>物件の所有区分コードを取得する</summary>
    ''' <returns>True 取得成功 False 該当データ なし又は取得失敗</returns>
    Private Function GetOwnClassCd() As Tuple(Of Boolean, Integer)
        Dim clsCommon As New Common
        Dim clsMsg As New CommonMsg
        Dim clsFormat As New CommonFormat
        ' The logger is named after the current method, so log lines can be traced to this lookup.
        Dim Logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try

            Dim sbSQL As New StringBuilder()
            Dim Param As New DataTable
            Dim retTbl As New DataTable

            ' SQL文
            sbSQL.Append("SELECT a.OWN_CLASS_CD")
            sbSQL.Append(" FROM T_BUKKEN a")
            sbSQL.Append(" WHERE a.BUKKEN_ID = @BUKKEN_ID")
            ' Only property rows whose DFG matches EnumDeleteFlg.Valid are read; the enum value is
            ' joined into the SQL text, while the ID is bound as a parameter.
            sbSQL.Append("   AND a.DFG = " & EnumDeleteFlg.Valid)

            '検索キーの設定
            Param = CreateParamDataTable()
            AddParamDataTable(Param, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)

            ' This overload takes no command object, so the read runs outside any transaction,
            ' before ChangeRoomOwn opens one.
            retTbl = GetDataTable(sbSQL.ToString, Param)
            ' Logs the module-level mdlCommandTextWithParameters value after the query has run.
            Logger.Info(mdlCommandTextWithParameters)

            '取得データ0件、複数件であればエラー終了
            If Not retTbl.Rows.Count = 1 Then
                ' Zero or several rows give (False, 0) without a message; only the exception path
                ' below shows E0028.
                Return Tuple.Create(False, 0)
            End If

            ' A DBNull column turns into an empty string through ToString, so Integer.Parse throws
            ' and the Catch returns (False, 0).
            Return Tuple.Create(True, Integer.Parse(retTbl.Rows(0)("OWN_CLASS_CD").ToString))

        Catch ex As Exception
            clsMsg.DispMsg("E0028", _strDefaultFormText, "物件所有情報の取得")
            Logger.Error(ex.StackTrace)
            Return Tuple.Create(False, 0)
        End Try
    End Function

    ''' <summary>
    ''' データが変更された場合の更新処理のチェック
    ''' </summary>
    ''' <returns>更新が可能かどうか True:可能 False:不可</returns>
    Private Function SaveDataCheckRoomOwn() As Boolean

        ' The checks run in a fixed order: dirty flag, lessor, owner, start date, end date rules,
        ' unchanged owner, then overlap with history. Each failure shows a message, switches to
        ' tabKeiyaku, focuses the field and returns False, so only the first problem is reported.
        Dim clsMsg As New CommonMsg
        Dim clsControl As New CommonControl
        Dim clsFormat As New CommonFormat
        Dim clsCommon As New Common

        Try

            ' 変更がない
            If Not _flgDirty Then
                clsMsg.DispMsg("W0101", _strDefaultFormText)
                Return False
            End If

            '所有者が取得できていない場合
            If String.IsNullOrWhiteSpace(txtKASHINUSHI_ID.Text) Then
                clsMsg.DispMsg("E0002", _strDefaultFormText, "貸主")
                tabMain.SelectedTab = tabKeiyaku
                txtKASHINUSHI_ID.Focus()
                Return False
            End If

            If String.IsNullOrWhiteSpace(txtOWNER_ID.Text) Then
                clsMsg.DispMsg("E0002", _strDefaultFormText, "所有者")
                tabMain.SelectedTab = tabKeiyaku
                txtOWNER_ID.Focus()
                Return False
            End If

            ' 所有開始日 未入力チェック
            If String.IsNullOrWhiteSpace(txtOWN_START_DATE.Text) Then
                clsMsg.DispMsg("E0002", _strDefaultFormText, "所有開始日")
                tabMain.SelectedTab = tabKeiyaku
                txtOWN_START_DATE.Focus()
                Return False
            End If

            If True Then
                ' Both dates go through the same CNGLong conversion, so CompareTo below orders
                ' them as longs.
                Dim varOwnStartDate As Long = clsFormat.CNGLong(txtOWN_START_DATE.Value)
                ' 現在の所有者の所有区分が社員(2)の場合
                If _intOwnClassCd.Equals(CInt(EnumOwnClass.Company)) AndAlso _isEntryEndDate Then

                    If Not String.IsNullOrWhiteSpace(txtOWN_END_DATE.Text) Then
                        Dim varOwnEndDate As Long = clsFormat.CNGLong(txtOWN_END_DATE.Value)
                        ' 所有開始日 <= 所有終了日
                        If varOwnStartDate.CompareTo(varOwnEndDate) > 0 Then
                            clsMsg.DispMsg("E0004", _strDefaultFormText, "所有開始日", "所有終了日")
                            tabMain.SelectedTab = tabKeiyaku
                            txtOWN_END_DATE.Focus()
                            Return False
                        End If
                    End If

                    ' 所有期間中の請求書が存在している場合
                    If IsNoExistGyomuKikanToSeikyu() Then
                        ' OK

                    Else
                        clsMsg.DispMsg("E0160", _strDefaultFormText)
                        tabMain.SelectedTab = tabKeiyaku
                        txtOWN_END_DATE.Focus()
                        Return False

                    End If

                Else
                    ' 所有終了日未入力チェック
                    If Not String.IsNullOrWhiteSpace(txtOWN_END_DATE.Text) Then
                        clsMsg.DispMsg("E0104", _strDefaultFormText, "所有者変更", "所有終了日")
                        tabMain.SelectedTab = tabKeiyaku
                        txtOWN_END_DATE.Focus()
                        Return False

                    End If
                End If
            End If

            ' 基本情報タブ以外が変更されていないかチェック
            If Not _isEntryEndDate AndAlso
                txtKASHINUSHI_ID.Text.Equals(_ownKashinushiID.ToString()) AndAlso
                txtOWNER_ID.Text.Equals(_ownOwnerID.ToString()) Then
                clsMsg.DispMsg("E0142", _strDefaultFormText)
                tabMain.SelectedTab = tabKeiyaku
                txtKASHINUSHI_ID.Focus()
                Return False
            End If

            ' The overlap check runs only when the history grid holds more than one row.
            If dgvRoomOwnList.Rows.Count > 1 Then

                Dim varOwnStartDate As Long = clsFormat.CNGLong(txtOWN_START_DATE.Value)
                ' The last history end date must be strictly before the new start. An end date
                ' equal to the start gives CompareTo 0 and fails, so the new start must be at
                ' least one day later.
                If GetLastOwnEndDate.CompareTo(varOwnStartDate) >= 0 Then
                    clsMsg.DispMsg("E0004", _strDefaultFormText, "所有開始日", "履歴の所有終了日")
                    tabMain.SelectedTab = tabKeiyaku
                    txtOWN_START_DATE.Focus()
                    Return False
                End If

            End If

            Return True

        Catch ex As Exception
            clsMsg.DispMsg("E0028", _strDefaultFormText, "部屋所有情報入力データチェック")
            ' The logger is created only inside the Catch; the method keeps no logger of its own.
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>部屋の所有者を変更する</summary>
    ''' <returns>0:正常終了 9:異常終了</returns>
    Private Function ChangeRoomOwn() As Integer

        ' Returns 0 for success and 9 for any failure; btnUpdRoomOwn_Click branches on exactly
        ' these values.
        Dim Logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        Try
            Dim clsCommon As New Common
            ' トランザクション用に現在日時を取得する
            Dim transDate As DateTime = clsCommon.GetDateTime
            Dim strTimeout As String

            '接続オープン
            If Not ConnectionSet() Then
                Return 9
            End If

            'DBコマンドタイムアウト時間取得
            strTimeout = GetDBCommandTimeOutSet()

            ' Using disposes the command when the block exits, on return as well as on exception.
            Using cmd As New SqlClient.SqlCommand
                'トランザクション開始
                Dim Tran As SqlClient.SqlTransaction = Con.BeginTransaction
                cmd.Connection = Con
                cmd.Transaction = Tran

                'シーケンス番号
                Dim SEQ_NO As Short = GetRoomOwnSeq(cmd)
                ' -1 is the value GetRoomOwnSeq returns when it does not get exactly one row or
                ' when it catches an exception.
                If SEQ_NO = -1 Then
                    ' エラーは上記メソッド内でログ出力とメッセージ出力される。
                    MessageBox.Show("採番取得エラー")
                    Logger.Error("採番取得エラー")
                    Return 9
                End If

                ' Each following step runs only when all earlier ones returned True, so the first
                ' False skips the rest and leads to the rollback.
                Dim bolRet As Boolean = LockRoom(cmd)

                '所有者変更データを登録
                If bolRet = True Then
                    bolRet = InsRoomOwn(cmd, SEQ_NO, transDate, strTimeout)
                End If

                '所有者変更データの終了を更新
                If bolRet = True Then
                    ' Runs after the insert and targets SEQ_NO - 1, so the row just inserted with
                    ' SEQ_NO is not touched.
                    bolRet = UpdRoomOwnEnd(cmd, transDate, strTimeout, SEQ_NO)
                End If

                '部屋情報のオーナー、貸主、所有開始終了を更新
                If bolRet = True Then
                    bolRet = UpdRoomOwnDate(cmd, transDate, strTimeout)
                End If

                '請求データの所有者を更新
                If bolRet = True Then
                    bolRet = UpdSeikyu(cmd, transDate, strTimeout)
                End If

                ' Commits only when all four writes succeeded; any False rolls back all of them
                ' together.
                If bolRet = True Then
                    Tran.Commit()
                    Return 0
                Else
                    Tran.Rollback()
                    Return 9
                End If

            End Using

        Catch ex As Exception
            ' Exceptions are only logged here. The caller shows E0028 when it receives 9.
            Logger.Error(ex.StackTrace)
            Return 9
        Finally
            'DB切断
            ConnectionClose()
        End Try

    End Function

    ''' <summary>請求データの更新</summary>
    ''' <param name="command">トランザクション保持しているコマンドオブジェクト</param>
    ''' <param name="createDate">作成日</param>
    ''' <returns>True 更新成功 False 更新失敗</returns>
    Private Function UpdSeikyu(command As SqlClient.SqlCommand,
                                  createDate As DateTime,
                                  strTimeout As String) As Boolean

        Dim Logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim clsMsg As New CommonMsg

        Try

            Dim sbSQL As New StringBuilder
            '請求データの所有者を更新
            sbSQL.Append("UPDATE ")
            sbSQL.Append("T_SEIKYU ")
            sbSQL.Append("SET ")
            sbSQL.Append(" OWNER_ID = @OWNER_ID ")
            sbSQL.Append(",UPDATEID = @UPDATEID ")
            sbSQL.Append(",UPDATETIME = @UPDATETIME ")
            sbSQL.Append("FROM ")
            sbSQL.Append("T_SEIKYU ")
            ' The joins limit the update to invoices of contracts for this room. The room is
            ' matched by property number and room number taken from the info text boxes, not by
            ' _bukkenID and _roomID.
            sbSQL.Append("INNER JOIN T_KEIYAKU ON T_SEIKYU.KEIYAKU_ID = T_KEIYAKU.KEIYAKU_ID AND T_SEIKYU.KY_SEQ = T_KEIYAKU.KY_SEQ ")
            sbSQL.Append("INNER JOIN T_BUKKEN ON T_BUKKEN.BUKKEN_ID = T_KEIYAKU.BUKKEN_ID ")
            sbSQL.Append("INNER JOIN T_ROOM ON T_ROOM.ROOM_ID = T_KEIYAKU.ROOM_ID AND T_ROOM.BUKKEN_ID = T_BUKKEN.BUKKEN_ID ")
            ' Invoices from the start month onward move to the new owner, and earlier months keep
            ' their owner.
            sbSQL.Append(" WHERE SEIKYU_MONTH >= @SEIKYU_MONTH ")
            sbSQL.Append("   AND T_BUKKEN.BUKKEN_NO = @BUKKEN_NO")
            sbSQL.Append("   AND T_ROOM.ROOM_NO = @ROOM_NO")

            Dim Param As DataTable = CreateParamDataTable()
            AddParamDataTable(Param, "@OWNER_ID", SqlDbType.Int, Me.txtOWNER_ID.Text)
            AddParamDataTable(Param, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(Param, "@UPDATETIME", SqlDbType.DateTime2, createDate)
            ' The start date is formatted with day 01, so an owner starting on the 15th of a month
            ' takes over that whole month's invoices.
            AddParamDataTable(Param, "@SEIKYU_MONTH", SqlDbType.DateTime, Format(txtOWN_START_DATE.Value, "yyy/MM/01"))
            AddParamDataTable(Param, "@BUKKEN_NO", SqlDbType.Int, txtRmInfo_BukkenNo.Text)
            AddParamDataTable(Param, "@ROOM_NO", SqlDbType.VarChar, txtRmInfo_RoomNo.Text)

            'トランザクション中なので利用中のコマンドオブジェクトを利用する
            If Not ExecSqlCommand(command, sbSQL.ToString, Param, strTimeout) Then
                ' The command text is logged on both failure and success.
                Logger.Info(mdlCommandTextWithParameters)
                Return False
            End If
            Logger.Info(mdlCommandTextWithParameters)
            Return True
        Catch ex As Exception
            clsMsg.DispMsg("E0028", _strDefaultFormText, "部屋情報の所有情報（貸主、所有者、所有開始日、所有終了日）の更新")
            Logger.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>部屋情報の所有情報の更新</summary>
    ''' <param name="command">トランザクション保持しているコマンドオブジェクト</param>
    ''' <param name="createDate">作成日</param>
    ''' <returns>True 更新成功 False 更新失敗</returns>
    Private Function UpdRoomOwnDate(command As SqlClient.SqlCommand,
                                  createDate As DateTime,
                                  strTimeout As String) As Boolean

        Dim Logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim clsMsg As New CommonMsg

        Try

            Dim sbSQL As New StringBuilder
            '部屋情報マスタの対象部屋レコードを更新
            sbSQL.Append("UPDATE T_ROOM SET ")
            sbSQL.Append("KASHINUSHI_ID = @KASHINUSHI_ID")
            sbSQL.Append(",OWNER_ID = @OWNER_ID")
            sbSQL.Append(",OWN_START_DATE = @OWN_START_DATE")
            sbSQL.Append(",OWN_END_DATE = @OWN_END_DATE")
            sbSQL.Append(",UPDATEID = @UPDATEID")
            sbSQL.Append(",UPDATETIME = @UPDATETIME")
            ' Only the single room row identified by _bukkenID and _roomID is updated.
            sbSQL.Append(" WHERE BUKKEN_ID = @BUKKEN_ID ")
            sbSQL.Append("   AND ROOM_ID = @ROOM_ID")

            Dim Param As DataTable = CreateParamDataTable()
            AddParamDataTable(Param, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            AddParamDataTable(Param, "@ROOM_ID", SqlDbType.Int, _roomID)
            AddParamDataTable(Param, "@KASHINUSHI_ID", SqlDbType.Int, txtKASHINUSHI_ID.Text)
            AddParamDataTable(Param, "@OWNER_ID", SqlDbType.Int, Me.txtOWNER_ID.Text)
            ' When a date control's Value is Nothing, an empty string is passed as the DateTime
            ' parameter; AddParamDataTable decides how that is bound.
            AddParamDataTable(Param, "@OWN_START_DATE", SqlDbType.DateTime, IIf(IsNothing(txtOWN_START_DATE.Value), "", Format(txtOWN_START_DATE.Value, "yyyy/MM/dd")))
            ' The room takes whatever end date was entered, so an end date allowed by
            ' SaveDataCheckRoomOwn is stored here on T_ROOM.
            AddParamDataTable(Param, "@OWN_END_DATE", SqlDbType.DateTime, IIf(IsNothing(txtOWN_END_DATE.Value), "", Format(txtOWN_END_DATE.Value, "yyyy/MM/dd")))
            AddParamDataTable(Param, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(Param, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            'トランザクション中なので利用中のコマンドオブジェクトを利用する
            If Not ExecSqlCommand(command, sbSQL.ToString, Param, strTimeout) Then
                Logger.Info(mdlCommandTextWithParameters)
                Return False
            End If
            Logger.Info(mdlCommandTextWithParameters)
            Return True
        Catch ex As Exception
            clsMsg.DispMsg("E0028", _strDefaultFormText, "部屋情報の所有情報（貸主、所有者、所有開始日、所有終了日）の更新")
            Logger.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>部屋所有データの挿入</summary>
    ''' <param name="command">トランザクション保持しているコマンドオブジェクト</param>
    ''' <param name="seq">連番</param>
    ''' <param name="createDate">作成日</param>
    ''' <returns>True 登録成功 False 登録失敗</returns>
    Private Function InsRoomOwn(command As SqlClient.SqlCommand,
                                 seq As Short,
                                 createDate As DateTime,
                                 strTimeout As String) As Boolean
        Dim Logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim clsMsg As New CommonMsg
        Try

            Dim sbSQL As New StringBuilder
            '部屋所有データの作成
            sbSQL.Append("INSERT INTO T_ROOM_OWN ")
            sbSQL.Append("(BUKKEN_ID")
            sbSQL.Append(",ROOM_ID")
            sbSQL.Append(",SEQ_NO")
            sbSQL.Append(",KASHINUSHI_ID")
            sbSQL.Append(",OWNER_ID")
            sbSQL.Append(",OWN_START_DATE")
            sbSQL.Append(",OWN_END_DATE")
            sbSQL.Append(",DFG")
            sbSQL.Append(",CREATEID")
            sbSQL.Append(",CREATEDATE")
            sbSQL.Append(",UPDATEID")
            sbSQL.Append(",UPDATETIME")
            sbSQL.Append(" ) VALUES ")
            sbSQL.Append("(@BUKKEN_ID")
            sbSQL.Append(",@ROOM_ID")
            sbSQL.Append(",@SEQ_NO")
            sbSQL.Append(",@KASHINUSHI_ID")
            sbSQL.Append(",@OWNER_ID")
            sbSQL.Append(",@OWN_START_DATE")
            sbSQL.Append(",@OWN_END_DATE")
            sbSQL.Append(",@DFG")
            sbSQL.Append(",@CREATEID")
            sbSQL.Append(",@CREATEDATE")
            sbSQL.Append(",@UPDATEID")
            sbSQL.Append(",@UPDATETIME")
            sbSQL.Append(" ) ")

            '登録パラメータを設定
            Dim Param As DataTable = CreateParamDataTable()
            AddParamDataTable(Param, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            AddParamDataTable(Param, "@ROOM_ID", SqlDbType.Int, _roomID)
            ' seq is the MAX + 1 value from GetRoomOwnSeq, read in the same transaction.
            AddParamDataTable(Param, "@SEQ_NO", SqlDbType.SmallInt, seq)
            AddParamDataTable(Param, "@KASHINUSHI_ID", SqlDbType.Int, txtKASHINUSHI_ID.Text)
            AddParamDataTable(Param, "@OWNER_ID", SqlDbType.Int, txtOWNER_ID.Text)
            AddParamDataTable(Param, "@OWN_START_DATE", SqlDbType.DateTime, IIf(IsNothing(txtOWN_START_DATE.Value), "", Format(txtOWN_START_DATE.Value, "yyyy/MM/dd")))
            ' The new history row is always inserted with an empty end date, so its period is open
            ' whatever end date was entered on the form.
            AddParamDataTable(Param, "@OWN_END_DATE", SqlDbType.DateTime, "")
            AddParamDataTable(Param, "@DFG", SqlDbType.SmallInt, 0)
            AddParamDataTable(Param, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            ' Created and updated fields share the one transaction timestamp and login user.
            AddParamDataTable(Param, "@CREATEDATE", SqlDbType.DateTime2, createDate)
            AddParamDataTable(Param, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(Param, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            'トランザクション中なので利用中のコマンドオブジェクトを利用する
            If Not ExecSqlCommand(command, sbSQL.ToString, Param, strTimeout) Then
                Logger.Info(mdlCommandTextWithParameters)
                Return False
            End If
            Logger.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            clsMsg.DispMsg("E0028", _strDefaultFormText, "部屋所有情報の登録")
            Logger.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>部屋所有データの所有終了日の更新</summary>
    ''' <param name="command">トランザクション保持しているコマンドオブジェクト</param>
    ''' <param name="createDate">作成日</param>
    ''' <returns>True 更新成功 False 更新失敗</returns>
    Private Function UpdRoomOwnEnd(command As SqlClient.SqlCommand,
                                  createDate As DateTime,
                                  strTimeout As String,
                                  seq As Integer) As Boolean

        Dim Logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim clsMsg As New CommonMsg

        Try

            Dim sbSQL As New StringBuilder
            '直前の部屋所有データの所有終了日を更新
            sbSQL.Append("UPDATE T_ROOM_OWN SET ")
            sbSQL.Append("OWN_END_DATE = @OWN_END_DATE")
            sbSQL.Append(",UPDATEID = @UPDATEID")
            sbSQL.Append(",UPDATETIME = @UPDATETIME")
            sbSQL.Append(" WHERE BUKKEN_ID = @BUKKEN_ID ")
            sbSQL.Append("   AND ROOM_ID = @ROOM_ID")
            sbSQL.Append("   AND SEQ_NO = @SEQ_NO ")

            Dim Param As DataTable = CreateParamDataTable()
            AddParamDataTable(Param, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            AddParamDataTable(Param, "@ROOM_ID", SqlDbType.Int, _roomID)
            ' The previous history row is closed, not the new one. For example, a new seq of 5
            ' closes row 4; when seq is 1 the WHERE matches no row.
            AddParamDataTable(Param, "@SEQ_NO", SqlDbType.SmallInt, seq - 1)
            ' The previous period ends one day before the new start. A start on the 1st of a month
            ' ends the old period on the last day of the month before, which matches the strict
            ' overlap check in SaveDataCheckRoomOwn.
            AddParamDataTable(Param, "@OWN_END_DATE", SqlDbType.DateTime, Format(DateTime.Parse(txtOWN_START_DATE.Value.Value).AddDays(-1), "yyyy/MM/dd"))
            AddParamDataTable(Param, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(Param, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            'トランザクション中なので利用中のコマンドオブジェクトを利用する
            If Not ExecSqlCommand(command, sbSQL.ToString, Param, strTimeout) Then
                Logger.Info(mdlCommandTextWithParameters)
                Return False
            End If
            Logger.Info(mdlCommandTextWithParameters)
            Return True
        Catch ex As Exception
            clsMsg.DispMsg("E0028", _strDefaultFormText, "部屋所有情報の更新")
            Logger.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>部屋所有情報の連番を取得する</summary>
    ''' <returns>取得成功した連番 取得失敗/データなし：-1</returns>
    Private Function GetRoomOwnSeq(command As SqlClient.SqlCommand) As Short

        Dim clsMsg As New CommonMsg
        Dim retTbl As DataTable
        ' -1 is returned on failure and checked by ChangeRoomOwn.
        Dim NewSeq As Short = -1

        Try
            Dim sbSQL As New StringBuilder()
            Dim Param As DataTable

            '検索
            Param = CreateParamDataTable()
            ' Numbers per property and room: existing rows 1, 2 and 3 give 4, and no rows give 1
            ' through the NULL case.
            sbSQL.Append("SELECT CASE WHEN MAX(a.SEQ_NO) IS NULL THEN 1 ELSE MAX(a.SEQ_NO)+1 END SEQ FROM T_ROOM_OWN a")
            sbSQL.Append(" WHERE a.BUKKEN_ID = @BUKKEN_ID ")
            sbSQL.Append("   AND a.ROOM_ID = @ROOM_ID")
            AddParamDataTable(Param, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            AddParamDataTable(Param, "@ROOM_ID", SqlDbType.Int, _roomID)
            ' The command overload runs the read inside the caller's transaction.
            retTbl = GetDataTable(command, sbSQL.ToString, Param)

            '取得データ0件、複数件であればエラー終了
            If Not retTbl.Rows.Count = 1 Then
                Return NewSeq
            End If

            ' The SEQ value is converted to a string and parsed as Short, so the sequence must
            ' stay within the Short range.
            Return Short.Parse(retTbl.Rows(0)("SEQ"))

        Catch ex As Exception
            clsMsg.DispMsg("E0028", _strDefaultFormText, "部屋所有情報の連番の取得")
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return NewSeq
        Finally
            retTbl = Nothing
        End Try

    End Function

    ''' <summary>フォームクローズ時処理</summary>
    ''' <param name="sender">イベント発生元オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    Private Sub Frm_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        '物件画面入力可能
        '物件フォーム項目入力可能
        _frmBukkenEnt.Enabled = True
        ' When this form is disposed, the parent property form is re-enabled, its room validation
        ' runs again, and its lblRow is reset to -1.
        _frmBukkenEnt.ExcRoom_Validated(sender, e)
        _frmBukkenEnt.lblRow.Text = -1
    End Sub

    ''' <summary>終了ボタン押下</summary>
    ''' <param name="sender">イベント発生元オブジェクト</param>
    ''' <param name="e">イベント引数</param>
    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Confirms with the user, validates, writes a start log entry, runs the transaction, logs the
    ''' outcome and refreshes the form. A failed start log entry aborts before any database change.
    ''' </summary>
    Private Sub btnUpdRoomOwn_Click(sender As Object, e As EventArgs) Handles btnUpdRoomOwn.Click
        Dim Logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim clsMsg As New CommonMsg

        Try
            Dim rtnMsg As Integer
            rtnMsg = clsMsg.DispMsg("Q0006", _strDefaultFormText, "所有者変更", "実行")
            ' Only Cancel aborts; any other answer continues.
            If rtnMsg = MsgBoxResult.Cancel Then
                Exit Sub
            End If

            If SaveDataCheckRoomOwn() = False Then Exit Sub

            If FuncOperationLog(CreateOperationLog(EnumOperationKubun.Update, _strDefaultFormText, "部屋の所有者変更処理開始")) = False Then
                clsMsg.DispMsg("E0001", _strDefaultFormText, "操作ログ")
                Exit Sub
            End If

            Select Case ChangeRoomOwn()
                Case 0
                    clsMsg.DispMsg("I0101", _strDefaultFormText, "部屋の所有者変更", "部屋番号：" & txtROOM_NO.Text)
                Case 9
                    clsMsg.DispMsg("E0028", _strDefaultFormText, "部屋の所有者変更")
                    ' On failure two log entries are written, an update entry carrying the E0112
                    ' text and then an Abend entry, and each log failure is reported on its own.
                    Dim strErrMsg As String = clsMsg.GetMsg("E0112", _strDefaultFormText, "部屋の所有者変更", "部屋ID：" & txtRoom_id.Text)
                    If FuncOperationLog(CreateOperationLog(EnumOperationKubun.Update, _strDefaultFormText, strErrMsg)) = False Then
                        clsMsg.DispMsg("E0001", _strDefaultFormText, "操作ログ")
                    End If
                    If FuncOperationLog(CreateOperationLog(EnumOperationKubun.Abend, _strDefaultFormText, "異常終了：部屋の所有者変更処理")) = False Then
                        clsMsg.DispMsg("E0001", _strDefaultFormText, "操作ログ")
                    End If
                    Exit Sub
            End Select

            ' The change is already committed here, so a failed log write only shows a message and
            ' does not undo anything.
            Dim strOperationLogMsg As String = clsMsg.GetMsg("I0101", _strDefaultFormText, "部屋の所有者変更", "部屋ID：" & txtRoom_id.Text)
            If FuncOperationLog(CreateOperationLog(EnumOperationKubun.Update, _strDefaultFormText, strOperationLogMsg)) = False Then
                clsMsg.DispMsg("E0001", _strDefaultFormText, "操作ログ")
            End If

            If FuncOperationLog(CreateOperationLog(EnumOperationKubun.Update, _strDefaultFormText, "部屋の所有者変更処理終了")) = False Then
                clsMsg.DispMsg("E0001", _strDefaultFormText, "操作ログ")
            End If

            ' SetUpd runs only on the success path, followed by a return to the contract tab.
            Call SetUpd()
            tabMain.SelectedTab = tabKeiyaku

        Catch ex As Exception
            clsMsg.DispMsg("E0028", _strDefaultFormText, "部屋の所有者変更")
            Logger.Error(ex.StackTrace)
        End Try

    End Sub

    ''' <summary>　送金ルールの新規登録ボタン押下時処理</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BtnInsSokin_Click(sender As Object, e As EventArgs) Handles btnInsSokin.Click

        ' Mode 1 opens the remittance rule form for a new rule without a key, and this form is
        ' disabled while the child is open.
        _frmSokinrule = New frmSokinrule(Me, 1, _bukkenID, _roomID)
        _frmSokinrule.Owner = Me

        _frmSokinrule.Show()
        _frmSokinrule.Activate()

        Me.Enabled = False

    End Sub

    ''' <summary>　送金ルールの更新登録ボタン押下時処理</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BtnUpdSokin_Click(sender As Object, e As EventArgs) Handles btnUpdSokin.Click

        If ChkSelectedDgvSokinRoleList() Then
            ' lblRow receives the first cell of the current row before the child form opens in
            ' mode 2 with the key chosen by ChkSelectedDgvSokinRoleList.
            lblRow.Text = dgvSokinRoleList.CurrentRow.Cells(0).Value
            _frmSokinrule = New frmSokinrule(Me, 2, _bukkenID, _roomID, _key)
            _frmSokinrule.Owner = Me

            _frmSokinrule.Show()
            _frmSokinrule.Activate()

            Me.Enabled = False
        End If

    End Sub

    ''' <summary>　送金ルールの削除ボタン押下時処理</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BtnDelSokin_Click(sender As Object, e As EventArgs) Handles btnDelSokin.Click

        If ChkSelectedDgvSokinRoleList() Then
            ' Mode 3 passes the same selected key for deletion.
            _frmSokinrule = New frmSokinrule(Me, 3, _bukkenID, _roomID, _key)
            _frmSokinrule.Owner = Me

            _frmSokinrule.Show()
            _frmSokinrule.Activate()

            Me.Enabled = False
        End If

    End Sub

    ''' <summary>送金ルールの選択チェック（単一行）</summary>
    ''' <returns>True 正常 False エラー</returns>
    Private Function ChkSelectedDgvSokinRoleList() As Boolean

        Dim clsMsg As New CommonMsg
        ' Exactly one selected row is required. The key comes from the SOKIN_SEQ_NO cell of
        ' CurrentRow and is stored in _key for the child form.
        If dgvSokinRoleList.SelectedRows.Count = 1 Then
            Dim selectRow As DataGridViewRow = dgvSokinRoleList.Rows(dgvSokinRoleList.CurrentRow.Index)
            _key = selectRow.Cells(colSOKIN_SEQ_NO.Name).Value
        Else
            '選択されていないもしくは複数選択の場合
            clsMsg.DispMsg("E0019", _strDefaultFormText)
            Return False

        End If
        Return True

    End Function

    ''' <summary>　所有者検索ボタン押下 所有者検索へ</summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BtnOwnerSearch_K_Click(sender As Object, e As EventArgs) Handles btnOwnerSearch_K.Click
        ' The search form opens only when ShowOwnerKensaku is False, but this form is disabled in
        ' either case.
        If ShowOwnerKensaku = False Then
            Dim frmKensaku As New frmYanushiList(Me, 0, 0, -1, False) With {.Owner = Me}
            frmKensaku.Show()
            frmKensaku.Activate()
        End If
        Me.Enabled = False
    End Sub



End Class
