' Saves changes to one property record in T_BUKKEN and its ownership history through three
' transactional flows: a full update, a logical delete, and an owner change. Each flow opens the
' shared connection `Con`, starts a transaction and binds one `SqlCommand` to it. It then calls
' `LockBukken` first, runs its write helpers in a chain where each step runs only if the previous
' one returned True, and finally commits or rolls back. The helpers share `_bukkenID`, the login
' user and a single `createDate` taken once per flow, so every row written in one save gets the
' same UPDATETIME. `SaveDataCheckBukkenOwn` separately validates the owner-change inputs on the
' form.
Imports System.Text
Imports System.Reflection
Imports REMS.CommonConst
Imports REMS.CommonMdl
Imports REMS.ClsBusiness
Imports log4net

Partial Public Class frmBukkenEnt
    Inherits Form

    ''' <summary>
    ''' パラメータDataTableの作成(T_BUKKEN)
    ''' </summary>
    ''' <returns></returns>
    Private Function AddParamDataTable_BUKKEN(ByRef dt As DataTable,
                                              seq As Integer,
                                              createDate As Date) As Boolean
        ' Fills `dt` with every parameter the UPDATE in `UpdBukken` references, reading the values
        ' straight from the form controls; `seq` becomes @BUKKEN_ID. The parameter names must stay
        ' in step with that SQL text, because a missing name would make the statement fail. The
        ' only exit other than Return True is the rethrow in the Catch, so this function never
        ' returns False.
        Try
            'パラメータ設定
            AddParamDataTable(dt, "@BUKKEN_ID", SqlDbType.Int, seq)                  '物件ID
            AddParamDataTable(dt, "@BUKKEN_NO", SqlDbType.Int, txtBUKKEN_NO.Text)          '物件NO　[physicalDeleteBukken]で一番若い物件IDに置き換える
            AddParamDataTable(dt, "@BUKKEN_MEI", SqlDbType.NVarChar, txtBUKKEN_MEI.Text)             '物件名
            AddParamDataTable(dt, "@BUKKEN_MEI_KANA", SqlDbType.NVarChar, txtBUKKEN_MEI_KANA.Text)   '物件名カナ
            AddParamDataTable(dt, "@POST_CD", SqlDbType.VarChar, txtPOST_CD.Text)                 '郵便番号
            AddParamDataTable(dt, "@ADDR1", SqlDbType.NVarChar, txtADDR1.Text)                    '住所1
            AddParamDataTable(dt, "@ADDR2", SqlDbType.NVarChar, txtADDR2.Text)                    '住所2
            AddParamDataTable(dt, "@ADDR3", SqlDbType.NVarChar, txtADDR3.Text)                    '住所3
            AddParamDataTable(dt, "@TANTO_ID", SqlDbType.VarChar, txtTANTO_ID.Text)               '担当者ID
            ' When nothing is selected, an empty string is passed instead of the selected value.
            ' How an empty string becomes a SmallInt is left to `AddParamDataTable`.
            AddParamDataTable(dt, "@OWN_CLASS_CD", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(cmbOwnClassCD.SelectedValue.ToString), "", cmbOwnClassCD.SelectedValue))   '所有区分CD　未設定は=0
            AddParamDataTable(dt, "@BK_CLASS_CD", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(cmbBkClassCD.SelectedValue.ToString), "", cmbBkClassCD.SelectedValue))    '物件区分CD　未設定は=0
            AddParamDataTable(dt, "@BUILD_TYPE", SqlDbType.SmallInt, "")                '賃貸物件構造タイプ
            AddParamDataTable(dt, "@BIKO", SqlDbType.NVarChar, txtBIKO.Text)                '備考
            ' The option buttons map to the stored code: `optKyoyu` checked gives 0, and any other
            ' state gives 1.
            AddParamDataTable(dt, "@RENT_NYUKIN_KBN", SqlDbType.SmallInt, IIf(optKyoyu.Checked, 0, 1))     '入金区分 0:共有, 1:独立
            ' `Convert.ToString` turns a Nothing selection into an empty string, so an unselected
            ' account combo passes "" rather than failing on the `IsNullOrWhiteSpace` test.
            AddParamDataTable(dt, "@NYUKIN_KOUZA1", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(Convert.ToString(cmbNyukin_kouza1.SelectedValue)), "", cmbNyukin_kouza1.SelectedValue)) '入金口座①
            AddParamDataTable(dt, "@NYUKIN_KOUZA2", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(Convert.ToString(cmbNyukin_kouza2.SelectedValue)), "", cmbNyukin_kouza2.SelectedValue)) '入金口座②
            AddParamDataTable(dt, "@SEIKYU_MONTH_KBN_DEF", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(cmbSeikyuMonthKbnDef.SelectedValue.ToString), "", cmbSeikyuMonthKbnDef.SelectedValue)) '請求書発行月
            AddParamDataTable(dt, "@KASHINUSHI_ID", SqlDbType.Int, txtKASHINUSHI_ID.Text)               '貸主ID
            AddParamDataTable(dt, "@OWNER_ID", SqlDbType.Int, txtOWNER_ID.Text)               '所有者ID
            ' A null picker value becomes "". Otherwise the date is sent as yyyy/MM/dd text, which
            ' drops any time part before the value is typed as DateTime.
            AddParamDataTable(dt, "@OWN_START_DATE", SqlDbType.DateTime, IIf(IsNothing(txtOWN_START_DATE.Value), "", Format(txtOWN_START_DATE.Value, "yyyy/MM/dd")))      '所有開始日　未設定はNULL
            AddParamDataTable(dt, "@OWN_END_DATE", SqlDbType.DateTime, IIf(IsNothing(txtOWN_END_DATE.Value), "", Format(txtOWN_END_DATE.Value, "yyyy/MM/dd")))      '所有終了日　未設定はNULL
            ' For each L/H threshold pair, an unchecked checkbox sends -1 for both bounds whatever
            ' the textboxes hold. For example, with `chkEMPTY_COUNT` off, @EMPTY_COUNT_L and
            ' @EMPTY_COUNT_H are both -1.
            AddParamDataTable(dt, "@EMPTY_COUNT_L", SqlDbType.Int, IIf(chkEMPTY_COUNT.Checked, txtEMPTY_COUNT_L.Text, -1))          '空室数L
            AddParamDataTable(dt, "@EMPTY_COUNT_H", SqlDbType.Int, IIf(chkEMPTY_COUNT.Checked, txtEMPTY_COUNT_H.Text, -1))          '空室数H
            AddParamDataTable(dt, "@CANCEL_RATE_L", SqlDbType.Decimal, IIf(chkCANCEL_RATE.Checked, txtCANCEL_RATE_L.Text, -1))          '解約率L
            AddParamDataTable(dt, "@CANCEL_RATE_H", SqlDbType.Decimal, IIf(chkCANCEL_RATE.Checked, txtCANCEL_RATE_H.Text, -1))          '解約率H
            AddParamDataTable(dt, "@EMPTY_KIKAN_L", SqlDbType.Int, IIf(chkEMPTY_KIKAN.Checked, txtEMPTY_KIKAN_L.Text, -1))          '空室期間L
            AddParamDataTable(dt, "@EMPTY_KIKAN_H", SqlDbType.Int, IIf(chkEMPTY_KIKAN.Checked, txtEMPTY_KIKAN_H.Text, -1))          '空室期間H
            AddParamDataTable(dt, "@YACHIN_MIKAISHU_L", SqlDbType.Decimal, IIf(chkYACHIN_MIKAISHU.Checked, txtYACHIN_MIKAISHU_L.Text, -1))          '賃料未回収額L
            AddParamDataTable(dt, "@YACHIN_MIKAISHU_H", SqlDbType.Decimal, IIf(chkYACHIN_MIKAISHU.Checked, txtYACHIN_MIKAISHU_H.Text, -1))          '賃料未回収額H
            ' The same audit pair, the login user and `createDate`, is written by every update
            ' helper in this class.
            AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)                                      '更新者
            AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)                      '更新日時
            '---------------------------------------
            Return True
        Catch ex As Exception
            ' Rethrows unchanged, so the exception surfaces in the caller's Try (`UpdBukken`),
            ' which shows E0028 and returns False.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' 物件情報更新
    ''' </summary>
    ''' <returns></returns>
    Private Function UpdateSQL() As Integer

        ' Returns FNC_OK or FNC_NG. The connection is closed in Finally on every path, including
        ' the early return when `ConnectionSet` fails.
        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Try
            '---------------------------------------
            '変数定義
            Dim cl As New Common
            ' The timestamp is taken once, before any SQL runs, so `UpdBukken` and `UpdBukkenOwn`
            ' stamp their rows with the same UPDATETIME.
            Dim createDate As Date = cl.GetDateTime()
            Dim strTimeout As String
            '---------------------------------------
            'サーバに接続する
            If ConnectionSet() = False Then
                Return FNC_NG
            End If

            'コマンドタイムアウト設定
            strTimeout = GetDBCommandTimeOutSet()
            Using command As New SqlClient.SqlCommand()
                Dim tran As SqlClient.SqlTransaction
                ' The transaction is opened on the shared `Con`. Assigning it to `command` is
                ' required: SqlClient rejects commands on a connection with a pending transaction
                ' unless the command carries that transaction.
                tran = Con.BeginTransaction()

                command.Connection = Con
                command.Transaction = tran

                Dim blnRtn As Boolean

                ' The lock and the stale-data check come before any write. If they fail, no UPDATE
                ' is issued and the transaction is rolled back below.
                blnRtn = LockBukken(command)

                '---------------------------------------
                '物件テーブル更新
                '（注）各テーブルはサブルーチン内で更新する
                If blnRtn Then
                    blnRtn = UpdBukken(command, createDate, strTimeout)
                End If

                '---------------------------------------
                '所有区分が「本社」以外の場合、物件所有テーブル更新
                '（注）画面の「所有区分」と、DBに格納される「所有区分」が 逆になっている
                '　　　本社（1）：画面　・DB　0
                If cmbOwnClassCD.SelectedValue = 1 Then
                    ' `UpdBukkenOwn` runs only when the screen's ownership class is 1 and the
                    ' T_BUKKEN update succeeded; its failure also rolls back the T_BUKKEN update.
                    If blnRtn Then
                        blnRtn = UpdBukkenOwn(command, createDate, strTimeout)
                    End If
                End If
                '---------------------------------------
                'トランザクション処理
                If blnRtn = True Then
                    ' The commit makes the lock and both updates permanent together. `_flgDirty`
                    ' is cleared only after this commit, so a failed save leaves the form marked
                    ' as changed.
                    tran.Commit()
                    _flgDirty = False
                    Return FNC_OK
                Else
                    ' The rollback also releases the UPDLOCK taken in `LockBukken`.
                    tran.Rollback()
                    Return FNC_NG
                End If

            End Using

        Catch ex As Exception
            ' Only the stack trace is logged, and any failure maps to FNC_NG.
            logger.Error(ex.StackTrace)
            Return FNC_NG
        Finally
            '---------------------------------------
            'サーバを切断する
            ConnectionClose()
        End Try

    End Function

    ''' <summary>
    ''' 当画面処理のロックを取得
    ''' </summary>
    ''' <param name="command"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LockBukken(command As SqlClient.SqlCommand) As Boolean
        ' Runs inside the caller's transaction. It selects the record with UPDLOCK and ROWLOCK so
        ' the row stays locked until commit or rollback, and NOWAIT makes the server raise an
        ' error at once instead of waiting when another session holds the lock. Such an error that
        ' reaches this method lands in the Catch and shows E0028.
        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim objMsg As New CommonMsg
        Try
            Dim objFmt As New CommonFormat
            Dim sb = New System.Text.StringBuilder

            Dim dt As DataTable = CreateParamDataTable()
            ' The record is always identified by the form field `_bukkenID`, not by the number
            ' typed on screen.
            AddParamDataTable(dt, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)

            sb.Append("SELECT UPDATETIME FROM T_BUKKEN WITH(UPDLOCK, ROWLOCK, NOWAIT) ")
            sb.Append("WHERE BUKKEN_ID = @BUKKEN_ID ")

            Dim dtdata As DataTable = GetDataTable(command, sb.ToString(), dt)

            logger.Info(mdlCommandTextWithParameters)

            ' Anything but exactly one row, for example zero when the record was removed in the
            ' meantime, is treated as a lock failure.
            If dtdata.Rows.Count <> 1 Then
                objMsg.DispMsg("E0028", _strDefaultFormText, "テーブルロック", "", "", "", "")
                logger.Error(objMsg.GetMsg("E0028", "テーブルロック", "", "", "", ""))

                LockBukken = False
                Exit Function
            End If

            Dim strAfterUpdateTime As String
            ' The stored UPDATETIME is formatted with `CNGStringDateTime` so it can be compared as
            ' text with `_beforeUpdateTime`, which holds the value captured earlier for this
            ' record.
            strAfterUpdateTime = objFmt.CNGStringDateTime(CDate(dtdata.Rows(0)("UPDATETIME")))

            ' This is an optimistic concurrency check. If another save has written a new
            ' UPDATETIME since `_beforeUpdateTime` was captured, the strings differ, E0015 is
            ' shown, and the caller aborts without writing.
            If _beforeUpdateTime.Equals(strAfterUpdateTime) = False Then
                objMsg.DispMsg("E0015", _strDefaultFormText, "", "", "", "", "")
                logger.Error(objMsg.GetMsg("E0015", "", "", "", "", ""))

                LockBukken = False
                Exit Function
            End If

            LockBukken = True
            Exit Function
        Catch ex As Exception
            objMsg.DispMsg("E0028", _strDefaultFormText, "物件情報のロック", "", "", "", "")
            logger.Error(ex.StackTrace)
            LockBukken = False
        End Try
    End Function

    ''' <summary>
    ''' 物件情報更新
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="createDate"></param>
    ''' <param name="strTimeout"></param>
    ''' <returns></returns>
    Private Function UpdBukken(command As SqlClient.SqlCommand,
                             createDate As DateTime,
                             strTimeout As String) As Boolean
        ' Overwrites every editable column of the record in one UPDATE. The values come from
        ' `AddParamDataTable_BUKKEN`, so a new column needs an entry in both places.
        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim objMsg As New CommonMsg
        Try

            Dim sb = New StringBuilder()
            sb.Append("UPDATE T_BUKKEN SET ")
            sb.Append("BUKKEN_NO = @BUKKEN_NO")
            sb.Append(",BUKKEN_MEI = @BUKKEN_MEI")
            sb.Append(",BUKKEN_MEI_KANA = @BUKKEN_MEI_KANA")
            sb.Append(",POST_CD = @POST_CD")
            sb.Append(",ADDR1 = @ADDR1")
            sb.Append(",ADDR2 = @ADDR2")
            sb.Append(",ADDR3 = @ADDR3")
            sb.Append(",TANTO_ID = @TANTO_ID")
            sb.Append(",OWN_CLASS_CD = @OWN_CLASS_CD")
            sb.Append(",BK_CLASS_CD = @BK_CLASS_CD")
            sb.Append(",BUILD_TYPE = @BUILD_TYPE")
            sb.Append(",BIKO = @BIKO")
            sb.Append(",RENT_NYUKIN_KBN = @RENT_NYUKIN_KBN")
            sb.Append(",NYUKIN_KOUZA1 = @NYUKIN_KOUZA1")
            sb.Append(",NYUKIN_KOUZA2 = @NYUKIN_KOUZA2")
            sb.Append(",SEIKYU_MONTH_KBN_DEF = @SEIKYU_MONTH_KBN_DEF")
            sb.Append(",KASHINUSHI_ID = @KASHINUSHI_ID")
            sb.Append(",OWNER_ID = @OWNER_ID")
            sb.Append(",OWN_START_DATE = @OWN_START_DATE")
            sb.Append(",OWN_END_DATE = @OWN_END_DATE")
            sb.Append(",EMPTY_COUNT_L = @EMPTY_COUNT_L")
            sb.Append(",EMPTY_COUNT_H = @EMPTY_COUNT_H")
            sb.Append(",CANCEL_RATE_L = @CANCEL_RATE_L")
            sb.Append(",CANCEL_RATE_H = @CANCEL_RATE_H")
            sb.Append(",EMPTY_KIKAN_L = @EMPTY_KIKAN_L")
            sb.Append(",EMPTY_KIKAN_H = @EMPTY_KIKAN_H")
            sb.Append(",YACHIN_MIKAISHU_L = @YACHIN_MIKAISHU_L")
            sb.Append(",YACHIN_MIKAISHU_H = @YACHIN_MIKAISHU_H")
            sb.Append(",UPDATEID = @UPDATEID")
            sb.Append(",UPDATETIME = @UPDATETIME")
            sb.Append(" WHERE BUKKEN_ID = @BUKKEN_ID ")

            Dim dt As DataTable = CreateParamDataTable()
            ' `_bukkenID` is passed as `seq`, so the WHERE clause targets the record that was
            ' locked.
            Call AddParamDataTable_BUKKEN(dt, _bukkenID, createDate)

            ' When `ExecSqlCommand` reports failure, no message is shown here, but the command
            ' text is still logged before returning False.
            If ExecSqlCommand(command, sb.ToString(), dt, strTimeout) = False Then
                logger.Info(mdlCommandTextWithParameters)
                UpdBukken = False
                Exit Function
            End If

            logger.Info(mdlCommandTextWithParameters)
            UpdBukken = True
            Exit Function

        Catch ex As Exception
            ' Exceptions, including the rethrow from `AddParamDataTable_BUKKEN`, end up here with
            ' message E0028.
            objMsg.DispMsg("E0028", _strDefaultFormText, "物件情報の更新", "", "", "", "")
            logger.Error(ex.StackTrace)
            Return False

        End Try
    End Function

    ''' <summary>
    ''' 物件情報を論理削除する。
    ''' </summary>
    ''' <returns></returns>
    Private Function DeleteSQL() As Integer
        ' Uses the same connect, lock, write, commit skeleton as `UpdateSQL`, but with `DelBukken`
        ' as the only write step. Unlike `UpdateSQL`, it leaves `_flgDirty` as it is.
        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Try
            '---------------------------------------
            '変数定義
            Dim cl As New Common
            Dim createDate As Date = cl.GetDateTime()
            Dim strTimeout As String
            '---------------------------------------
            'サーバに接続する
            If ConnectionSet() = False Then
                Return FNC_NG
            End If

            'コマンドタイムアウト設定
            strTimeout = GetDBCommandTimeOutSet()
            Using command As New SqlClient.SqlCommand()
                Dim tran As SqlClient.SqlTransaction
                tran = Con.BeginTransaction()

                command.Connection = Con
                command.Transaction = tran

                Dim blnRtn As Boolean

                ' The stale-data check also protects deletion: a record changed by someone else
                ' since it was loaded is not deleted.
                blnRtn = LockBukken(command)

                '---------------------------------------
                '物件テーブル更新
                '（注）各テーブルはサブルーチン内で更新する
                If blnRtn Then
                    blnRtn = DelBukken(command, createDate, strTimeout)
                End If

                '---------------------------------------
                'トランザクション処理
                If blnRtn Then
                    ' The commit keeps the flagged row. The row itself stays in T_BUKKEN.
                    tran.Commit()
                    Return FNC_OK
                Else
                    tran.Rollback()
                    Return FNC_NG
                End If
            End Using

        Catch ex As Exception
            logger.Error(ex.StackTrace)
            Return FNC_NG
        Finally
            '---------------------------------------
            'サーバを切断する
            ConnectionClose()
        End Try

    End Function

    ''' <summary>
    ''' 物件テーブル削除
    ''' </summary>
    ''' <returns></returns>
    Private Function DelBukken(command As SqlClient.SqlCommand,
                             createDate As DateTime,
                             strTimeout As String) As Boolean
        ' Performs a logical delete: the row is kept, its DFG column is set to 1, and the audit
        ' columns are stamped with the current user and `createDate`.
        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim objMsg As New CommonMsg
        Try

            '更新
            Dim sb = New StringBuilder()
            sb.Append("UPDATE T_BUKKEN SET ")
            ' The flag value is a literal in the SQL text, while the ID and audit values go
            ' through parameters.
            sb.Append("DFG = " & 1)
            sb.Append(",UPDATEID = @UPDATEID")
            sb.Append(",UPDATETIME = @UPDATETIME")
            sb.Append(" WHERE BUKKEN_ID = @BUKKEN_ID ")

            Dim dt As DataTable = CreateParamDataTable()
            AddParamDataTable(dt, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)     '更新者
            AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)               '更新日時

            ' As in `UpdBukken`, the command text is logged whether or not execution succeeded.
            If ExecSqlCommand(command, sb.ToString(), dt, strTimeout) = False Then
                logger.Info(mdlCommandTextWithParameters)

                DelBukken = False
                Exit Function
            End If

            logger.Info(mdlCommandTextWithParameters)
            DelBukken = True
            Exit Function

        Catch ex As Exception
            objMsg.DispMsg("E0028", _strDefaultFormText, "物件情報の削除", "", "", "", "")
            logger.Error(ex.StackTrace)
            Return False

        End Try
    End Function

    ''' <summary>
    ''' Validates the owner-change inputs before anything is written. On the first failed check it
    ''' shows a message, brings the contract tab and ownership sub-tab forward, focuses the
    ''' offending control and returns False. It returns True only when every check passes.
    ''' </summary>
    Private Function SaveDataCheckBukkenOwn() As Boolean

        '処理名称取得
        Dim objMsg As New CommonMsg
        Dim objCtl As New CommonControl
        Dim objFmt As New CommonFormat
        Dim cl As New Common

        Try
            ' `Exit Try` skips `Return True` and reaches End Function with no return value, so an
            ' unchanged form shows W0101 and yields False (the Boolean default).
            If Not _flgDirty Then
                objMsg.DispMsg("W0101", _strDefaultFormText, "", "", "", "", "")
                Exit Try
            End If

            '必須項目チェック（ちなみに、所有者変更時は仕様上、貸主ID、所有者ID、所有開始日・・・等は入力必須である。）
            If String.IsNullOrWhiteSpace(txtKASHINUSHI_ID.Text) Then
                objMsg.DispMsg("E0002", _strDefaultFormText, "貸主", "", "", "", "")
                tabKeiyakuSub.SelectedTab = tabBukkenOwn
                txtKASHINUSHI_ID.Focus()
                Return False
            End If
            If String.IsNullOrWhiteSpace(txtOWNER_ID.Text) Then
                objMsg.DispMsg("E0002", _strDefaultFormText, "所有者", "", "", "", "")
                tabKeiyakuSub.SelectedTab = tabBukkenOwn
                txtOWNER_ID.Focus()
                Return False
            End If
            If String.IsNullOrWhiteSpace(txtOWN_START_DATE.Text) Then
                objMsg.DispMsg("E0002", _strDefaultFormText, "所有開始日", "", "", "", "")
                tabKeiyakuSub.SelectedTab = tabBukkenOwn
                txtOWN_START_DATE.Focus()
                Return False
            End If

            'データ変更前チェック
            '[_isEntryEndDate] 所有終了日入力が可能であること（全ての請求書発行依頼に契約満了日が入力されていること。）
            '[貸主ID、所有者ID] いずれも前画面の値と同じであれば、所有者変更は不要である
            If _isEntryEndDate = False AndAlso
               txtKASHINUSHI_ID.Text.Equals(_ownKashinushiID.ToString) AndAlso
               txtOWNER_ID.Text.Equals(_ownOwnerID.ToString) Then
                objMsg.DispMsg("E0142", _strDefaultFormText, "", "", "", "", "")
                tabMain.SelectedTab = tabKeiyaku
                tabKeiyakuSub.SelectedTab = tabBukkenOwn
                txtKASHINUSHI_ID.Focus()
                Return False
            End If

            '所有終了日は、前回の所有者変更時に予め登録しておく。
            If FncConvZeno(cmbOwnClassCD.SelectedValue).Equals(1) AndAlso
               Me._isEntryEndDate = True Then
                ' Checks an end date only when the ownership class is 1 and `_isEntryEndDate`
                ' allows one; an empty end date passes.
                If Not String.IsNullOrWhiteSpace(txtOWN_END_DATE.Text) Then
                    '所有終了日入力済み。

                    Dim ownStartDate As Long
                    Dim ownEndDate As Long

                    ' Both dates go through `CNGLong` so they can be compared as numbers.
                    ' `.Value.Value()` assumes the start picker holds a date, which the required
                    ' check above ensures by its text.
                    ownStartDate = objFmt.CNGLong(txtOWN_START_DATE.Value.Value())
                    ownEndDate = objFmt.CNGLong(txtOWN_END_DATE.Value.Value())

                    ' Only a start date later than the end date fails, so an equal start and end
                    ' pass. Next, `IsNoExistGyomuKikanToSeikyu` returning False raises E0160.
                    If ownStartDate.CompareTo(ownEndDate) > 0 Then
                        objMsg.DispMsg("E0004", Me._strDefaultFormText, "所有開始日", "所有終了日", "", "", "")
                        Me.tabMain.SelectedTab = Me.tabKeiyaku
                        tabKeiyakuSub.SelectedTab = tabBukkenOwn
                        txtOWN_END_DATE.Focus()
                        Return False
                    End If

                    '所有開始日が請求書発行期間を越える場合はエラー
                    If IsNoExistGyomuKikanToSeikyu() = False Then
                        'メッセージを出して帰る
                        objMsg.DispMsg("E0160", Me._strDefaultFormText, "", "", "", "", "")
                        Me.tabMain.SelectedTab = Me.tabKeiyaku
                        tabKeiyakuSub.SelectedTab = tabBukkenOwn
                        txtOWN_END_DATE.Focus()
                        Return False
                    End If
                End If
            ElseIf Not String.IsNullOrWhiteSpace(txtOWN_END_DATE.Text) Then
                '所有者変更時、所有終了日入力済み。ありえない！
                objMsg.DispMsg("E0104", _strDefaultFormText, "所有者変更", "所有終了日", "", "", "")

                ' This branch is reached when the class is not 1 or end-date entry is not allowed.
                ' Any end date typed in that state is rejected with E0104.
                tabMain.SelectedTab = tabKeiyaku
                tabKeiyakuSub.SelectedTab = tabBukkenOwn
                txtOWN_END_DATE.Focus()
                Return False
            End If

            '所有開始日と最後の履歴の所有終了日比較
            If dgvBukkenOwnList.Rows.Count > 1 Then
                Dim ownStartDate As Long

                ownStartDate = objFmt.CNGLong(txtOWN_START_DATE.Value.Value())
                ' The new start must be strictly after the last recorded end date. If they are
                ' equal, `CompareTo` returns 0, which meets `>= 0`, so E0004 is shown.
                If GetLastOwnEndDate().CompareTo(ownStartDate) >= 0 Then
                    objMsg.DispMsg("E0004", Me._strDefaultFormText, "所有開始日", "履歴の所有終了日", "", "", "")
                    Me.tabMain.SelectedTab = Me.tabKeiyaku
                    tabKeiyakuSub.SelectedTab = tabBukkenOwn
                    txtOWN_START_DATE.Focus()
                    Return False
                End If
            End If

            Return True

        Catch ex As Exception
            ' Any exception during the checks shows E0028, logs the stack trace and counts as a
            ' failed check.
            objMsg.DispMsg("E0028", _strDefaultFormText, "物件所有情報入力データチェック", "", "", "", "")
            Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
            logger.Error(ex.StackTrace)

            Return False

        End Try

    End Function

    ''' <summary>
    ''' 今回の所有開始日と、前回の所有終了日が一致すること。で呼び出される。
    ''' [_isEntryEndDate] 所有終了日入力が可能であること（全ての請求書発行依頼に契約満了日が入力されていること。）
    ''' <list type="number">
    ''' <item>[T_BUKKEN_OWN]INSERT</item>
    ''' <item>[T_BUKKEN_OWN]UPDATE　前回の所有終了日</item>
    ''' <item>[T_BUKKEN]UPDATE</item>
    ''' </list>
    ''' </summary>
    ''' <returns>0=OK, 9=NG</returns>
    Private Function ChangeBukkenOwn() As Integer
        ' Runs the owner change as one transaction: it takes a sequence number, locks the record,
        ' inserts the new ownership history row, updates the previous history row, then copies the
        ' new owner fields onto T_BUKKEN. Any False in the chain rolls back every write.
        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Try
            Dim cl As New Common
            Dim createDate As Date = cl.GetDateTime()
            Dim strTimeout As String
            'サーバに接続する
            If ConnectionSet() = False Then
                '処理を終了する（エラーコードを戻す）
                Return FNC_NG
            End If

            strTimeout = GetDBCommandTimeOutSet()

            Using command As New SqlClient.SqlCommand()
                Dim tran As SqlClient.SqlTransaction
                tran = Con.BeginTransaction()

                command.Connection = Con
                command.Transaction = tran

                Dim bukkenOwnSeq As Short   '採番

                ' The sequence number is fetched through the same transactional command before the
                ' lock is taken; -1 is the failure signal.
                bukkenOwnSeq = GetBukkenOwnSeq(command)
                If bukkenOwnSeq = -1 Then 'エラーの場合
                    MessageBox.Show("採番取得エラー")
                    logger.Error("採番取得エラー")
                    Return FNC_NG
                End If

                Dim blnRtn As Boolean
                '[1] 物件テーブルロック
                blnRtn = LockBukken(command)

                '[2] 物件所有テーブル新規追加
                If blnRtn Then
                    ' The same `bukkenOwnSeq` goes to both `InsBukkenOwn` and `UpdBukkenOwnEnd`,
                    ' tying the new history row to the update of the previous one.
                    blnRtn = InsBukkenOwn(command, bukkenOwnSeq, createDate, strTimeout)
                End If

                '[3] 物件所有テーブル更新（前回）
                If blnRtn Then
                    blnRtn = UpdBukkenOwnEnd(command, createDate, strTimeout, bukkenOwnSeq)
                End If

                '[4] 物件テーブル更新
                If blnRtn Then
                    ' T_BUKKEN is updated last, after both history writes have succeeded.
                    blnRtn = UpdBukkenOwnDate(command, createDate, strTimeout)
                End If

                ' The commit writes all three changes together; otherwise the rollback discards
                ' them along with the lock.
                If blnRtn Then
                    tran.Commit()
                    Return FNC_OK
                Else
                    tran.Rollback()
                    Return FNC_NG
                End If
            End Using

        Catch ex As Exception
            logger.Error(ex.StackTrace)
            Return FNC_NG

        Finally
            'サーバを切断する
            ConnectionClose()

        End Try

    End Function


    ''' <summary>
    ''' 物件テーブル（所有者変更）更新
    ''' </summary>
    ''' <returns></returns>
    Private Function UpdBukkenOwnDate(command As SqlClient.SqlCommand,
                             createDate As DateTime,
                             strTimeout As String) As Boolean
        ' Updates only the lessor, owner, ownership start and end dates and the audit columns of
        ' the record. It leaves every other column that `UpdBukken` writes untouched.
        Dim logger As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)
        Dim objMsg As New CommonMsg
        Try
            '更新
            Dim sb = New StringBuilder()
            sb.Append("UPDATE T_BUKKEN SET ")
            sb.Append("KASHINUSHI_ID = @KASHINUSHI_ID")
            sb.Append(",OWNER_ID = @OWNER_ID")
            sb.Append(",OWN_START_DATE = @OWN_START_DATE")
            sb.Append(",OWN_END_DATE = @OWN_END_DATE")
            sb.Append(",UPDATEID = @UPDATEID")
            sb.Append(",UPDATETIME = @UPDATETIME")
            sb.Append(" WHERE BUKKEN_ID = @BUKKEN_ID ")

            Dim dt As DataTable = CreateParamDataTable()
            AddParamDataTable(dt, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            AddParamDataTable(dt, "@KASHINUSHI_ID", SqlDbType.Int, txtKASHINUSHI_ID.Text)     '貸主ID
            AddParamDataTable(dt, "@OWNER_ID", SqlDbType.Int, txtOWNER_ID.Text)               '所有者ID
            ' The dates are converted the same way as in `AddParamDataTable_BUKKEN`: an empty
            ' picker sends "" and a set one sends yyyy/MM/dd text.
            AddParamDataTable(dt, "@OWN_START_DATE", SqlDbType.DateTime, IIf(IsNothing(txtOWN_START_DATE.Value), "", Format(txtOWN_START_DATE.Value, "yyyy/MM/dd")))      '所有開始日　未設定はNULL
            AddParamDataTable(dt, "@OWN_END_DATE", SqlDbType.DateTime, IIf(IsNothing(txtOWN_END_DATE.Value), "", Format(txtOWN_END_DATE.Value, "yyyy/MM/dd")))      '所有終了日　未設定はNULL
            AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)     '更新者
            AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)               '更新日時

            ' Returns False without a message when execution fails; `ChangeBukkenOwn` then rolls
            ' back the history writes made earlier in the same transaction.
            If ExecSqlCommand(command, sb.ToString(), dt, strTimeout) = False Then
                logger.Info(mdlCommandTextWithParameters)
                UpdBukkenOwnDate = False
                Exit Function
            End If
            logger.Info(mdlCommandTextWithParameters)
            UpdBukkenOwnDate = True
            Exit Function

        Catch ex As Exception
            '失敗
            objMsg.DispMsg("E0028", _strDefaultFormText, "物件情報の所有情報（貸主、所有者、所有開始日、所有終了日）の更新", "", "", "", "")
            logger.Error(ex.StackTrace)
            Return False

        End Try
    End Function

End Class
