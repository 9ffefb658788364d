' Runs the guarantor form's execute button for add, change or delete, selected by intMode 1, 2 or
' 3. BtnExc_Click asks for confirmation and calls SaveDataCheck to validate the input. For delete
' it calls IsNotExistKysHosho, then writes a start entry to the operation log. When
' _blnKeiyakuEntFlg is set, no database write happens: the INSERT text and a parameter table built
' from the screen are kept in _tempKYSHoshoSql and _tempKYSHoshoDt. Otherwise InsertSQL opens the
' connection, takes a sequence number and runs the INSERT in one transaction. A parameter table
' must come from CreateParamDataTable before AddParamDataTable_KYSHosho fills it.
Option Strict Off
Option Explicit On
Imports System.Text
Imports System.Data.SqlClient

Partial Public Class frmKYSHoshoEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>実行ボタン処理</summary>
    Private Sub BtnExc_Click(sender As Object, e As EventArgs) Handles btnExc.Click

        'ログ出力開始
        Dim log As log4net.ILog
        ' The logger is named after the running method ("BtnExc_Click"), so its entries can be
        ' told apart from those of the helper methods, which do the same.
        log = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim msgLogic As New CommonMsg
        Dim comCtl As New CommonControl
        Dim intRtn As Integer

        'Log設定
        Call CreateCustomLog(_log4netLogName)    'カスタムログ作成

        ' Any exception in the flow shows E0028 and logs only the stack trace; it is not rethrown,
        ' so the form stays open.
        Try
            'メッセージIDをもとにメッセージ取得し表示
            Dim msgResult As DialogResult
            ' The confirmation text depends on the mode: 1 uses Q0001, 2 uses Q0003, 3 uses Q0002.
            ' Any other mode shows E0028 and stops before validation or any database work.
            Select Case intMode
                Case 1
                    msgResult = msgLogic.DispMsg("Q0001", _strDefaultFormText, "", "", "", "", "")
                Case 2
                    msgResult = msgLogic.DispMsg("Q0003", _strDefaultFormText, "", "", "", "", "")
                Case 3
                    msgResult = msgLogic.DispMsg("Q0002", _strDefaultFormText, "", "", "", "", "")
                Case Else
                    Call msgLogic.DispMsg("E0028", _strDefaultFormText, "処理モードが不正なため実行確認メッセージの表示", "", "", "", "")
                    Exit Sub
            End Select

            ' Only an explicit No cancels; every other dialog result continues to validation.
            Select Case msgResult
                Case System.Windows.Forms.DialogResult.No   'Noだったら処理終了
                    Exit Sub
                Case Else
            End Select

            '入力内容のチェック
            If Not SaveDataCheck() Then Exit Sub

            ' Delete pre-check. Result 3 means a current contract still points at this guarantor,
            ' so the delete is refused. Result 9 means the query failed, and IsNotExistKysHosho
            ' has already shown the error. Result 0 falls through.
            Select Case intMode
                Case 3
                    '存在する確認メッセージを表示
                    Select Case IsNotExistKysHosho()
                        Case 3 '保証人連帯契約が残っている
                            '存在する旨のメッセージを表示
                            Call msgLogic.DispMsg("E0157", _strDefaultFormText, "保証人", "", "", "", "")
                            Exit Sub
                        Case 0

                        Case 9
                            Exit Sub
                    End Select

                Case Else
            End Select


            '操作ログ作成
            Dim log_msg As String = btnExc.Text & "処理開始"
            ' The start entry is written before any data changes. If it cannot be recorded, the
            ' whole operation is abandoned, so no change happens without a start log.
            If Not FuncOperationLog(CreateOperationLog(0, Me.Text, log_msg)) Then
                Call msgLogic.DispMsg("E0001", Me.Text, "操作ログ", "", "", "", "")
                Exit Sub
            End If

            ' With the flag set, nothing is written here. The I0101 message below tells the user
            ' the data is applied when contractor registration completes.
            If _blnKeiyakuEntFlg Then
                '契約者の仮登録の場合の処理
                Select Case intMode
                    Case 1
                        Dim tpl = InsertSQL_Temp()
                        intRtn = tpl.Item1
                        _tempKYSHoshoSql = tpl.Item2
                        _tempKYSHoshoDt = tpl.Item3
                    ' Mode 2 replaces only the buffered parameter table and leaves
                    ' _tempKYSHoshoSql as it was.
                    Case 2
                        Dim tpl = UpdInsertDt_Temp()
                        intRtn = tpl.Item1
                        _tempKYSHoshoDt = tpl.Item2
                    ' Mode 3 empties the buffered parameter table but keeps the buffered SQL text.
                    Case 3
                        intRtn = 0
                        _tempKYSHoshoDt.Clear()
                End Select
            Else
                ' Direct path. The result is read below as 0 for success and 9 for failure.
                Select Case intMode
                    Case 1
                        intRtn = InsertSQL()
                    Case 2
                        intRtn = UpdateSQL()
                    Case 3
                        intRtn = DeleteSQL()
                End Select
            End If

            ' A value other than 0 or 9 shows no message and goes straight to the end log and
            ' BtnEnd_Click.
            Select Case intRtn
                Case 0
                    ' On success, the direct path shows I0002 and refreshes the screen for the
                    ' mode (SetIns or SetUpd). The buffered path only shows I0101.
                    If _blnKeiyakuEntFlg = False Then
                        'メッセージIDをもとにメッセージ取得し表示
                        Call msgLogic.DispMsg("I0002", Me.Text, Me.Text, "", "", "", "")

                        Select Case intMode
                            Case 1
                                Call SetIns()
                            Case 2
                                Call SetUpd()
                            Case 3
                                '戻る処理
                        End Select
                    Else
                        Call msgLogic.DispMsg("I0101", Me.Text, Me.Text, "契約者登録を完了するとデータに反映されます", "", "", "")
                    End If
                ' A failure is logged with kind 2. Processing then still reaches the end log and
                ' BtnEnd_Click, unless this log write itself fails.
                Case 9
                    '異常終了
                    Call msgLogic.DispMsg("E0028", Me.Text, Me.Text, "", "", "", "")

                    '操作ログ作成
                    Dim log_msg2 As String = "異常終了：" & btnExc.Text & "処理"
                    If Not FuncOperationLog(CreateOperationLog(2, Me.Text, log_msg2)) Then
                        Call msgLogic.DispMsg("E0001", Me.Text, "操作ログ", "", "", "", "")
                        Exit Sub
                    End If
            End Select

            '操作ログ作成
            Dim log_msgF As String = btnExc.Text & "処理終了"
            ' If the end entry cannot be written, the method exits without calling BtnEnd_Click.
            If Not FuncOperationLog(CreateOperationLog(0, Me.Text, log_msgF)) Then
                Call msgLogic.DispMsg("E0001", Me.Text, "操作ログ", "", "", "", "")
                Exit Sub
            End If

            ' The flow finishes by handing off to the same handler as the end button, after a
            ' success or a failure.
            Call BtnEnd_Click(sender, e)

        Catch ex As Exception
            '異常終了
            Call msgLogic.DispMsg("E0028", _strDefaultFormText, "契約者保証人マスタの実行処理", "", "", "", "")
            log.Error(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>入力されたデータのチェック</summary>
    ''' <returns>正常:True、異常:False</returns>
    Private Function SaveDataCheck() As Boolean

        Dim msgLogic As New CommonMsg
        Dim cmnLogic As New Common

        Try
            ' Only modes 1 and 2 are checked; delete and any other mode return True without
            ' looking at the controls.
            Select Case intMode
                Case 1, 2

                    ' When _flgDirty is off, nothing was edited, so W0101 is shown and an
                    ' unchanged record is not saved again.
                    If Not _flgDirty Then
                        Call msgLogic.DispMsg("W0101", _strDefaultFormText, "", "", "", "", "")
                        Return False
                    End If

                    '必須チェック
                    If String.IsNullOrWhiteSpace(txtRELATION.Text) Then
                        Call msgLogic.DispMsg("E0002", Me.Text, "間柄", "", "", "", "")
                        txtRELATION.Focus()
                        Return False
                    End If

                    If String.IsNullOrWhiteSpace(txtHOSHO_MEI.Text) Then
                        Call msgLogic.DispMsg("E0002", Me.Text, "保証人名", "", "", "", "")
                        txtHOSHO_MEI.Focus()
                        Return False
                    End If

                    ' The kana fields are optional. When filled, every character must be printable
                    ' ASCII (U+0020–U+007E), half-width katakana or punctuation (U+FF61–U+FF9F),
                    ' or the yen sign U+00A5. For example, "ｱｲｳ" passes and full-width "アイウ"
                    ' fails.
                    If Not String.IsNullOrWhiteSpace(txtHOSHO_MEI_KANA.Text) Then
                        If Not System.Text.RegularExpressions.Regex.IsMatch(txtHOSHO_MEI_KANA.Text, "^[\u0020-\u007E\uFF61-\uFF9F\u00A5]+$") Then
                            Call msgLogic.DispMsg("E0151", Me.Text, "保証人カナ", "", "", "", "")
                            txtHOSHO_MEI_KANA.SelectAll()
                            txtHOSHO_MEI_KANA.Focus()
                            ' The IME is switched to half-width katakana, so retyped text uses the
                            ' characters the pattern accepts.
                            txtHOSHO_MEI_KANA.ImeMode = ImeMode.KatakanaHalf
                            Return False
                        End If
                    End If

                    If Not String.IsNullOrWhiteSpace(txtKINMU_MEI_KANA.Text) Then
                        If Not System.Text.RegularExpressions.Regex.IsMatch(txtKINMU_MEI_KANA.Text, "^[\u0020-\u007E\uFF61-\uFF9F\u00A5]+$") Then
                            Call msgLogic.DispMsg("E0151", Me.Text, "会社名カナ", "", "", "", "")
                            txtKINMU_MEI_KANA.SelectAll()
                            txtKINMU_MEI_KANA.Focus()
                            txtKINMU_MEI_KANA.ImeMode = ImeMode.KatakanaHalf
                            Return False
                        End If
                    End If

                    ' A postal code is validated only if something remains after hyphens and
                    ' spaces are removed, so "  -  " counts as blank. IsPostCD still receives the
                    ' unmodified text.
                    If Not String.IsNullOrWhiteSpace(txtPOST_CD.Text.Replace("-", "").Replace(" ", "")) Then
                        If Not cmnLogic.IsPostCD(txtPOST_CD.Text) Then
                            Call msgLogic.DispMsg("E0103", Me.Text, "郵便番号", "", "", "", "")
                            txtPOST_CD.SelectAll()
                            txtPOST_CD.Focus()
                            Return False
                        End If
                    End If

                    If Not String.IsNullOrWhiteSpace(txtKINMU_POST_CD.Text.Replace("-", "").Replace(" ", "")) Then
                        If Not cmnLogic.IsPostCD(txtKINMU_POST_CD.Text) Then
                            Call msgLogic.DispMsg("E0103", Me.Text, "勤務先郵便番号", "", "", "", "")
                            txtKINMU_POST_CD.SelectAll()
                            txtKINMU_POST_CD.Focus()
                            Return False
                        End If
                    End If

                Case Else
            End Select

            Return True

        Catch ex As Exception
            '異常終了
            Call msgLogic.DispMsg("E0028", _strDefaultFormText, "入力データチェック", "", "", "", "")

            ' Same handling as the other helpers: E0028 is shown, the stack trace is logged under
            ' this method's name, and False blocks the save.
            log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>削除時、引数のidのデータが、契約中の保証人情報に存在していないか調べる</summary>
    ''' <returns>3:保証人連帯契約が存在する、0:存在しない、9:異常</returns>
    Private Function IsNotExistKysHosho() As Integer
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            ' The derived table picks the highest KY_SEQ per KEIYAKU_ID from T_KEIYAKU_RIREKI. The
            ' join then keeps only T_KEIYAKU rows whose KY_SEQ equals that latest sequence. A row
            ' matches when this guarantor's SEQ_NO is in either guarantor slot. Example: history
            ' sequences 1, 2 and 3 with a T_KEIYAKU row at KY_SEQ 3 holding KYS_HOSHO_SEQ_NO2 = 2
            ' make SEQ_NO 2 undeletable.
            Dim sql As New StringBuilder
            With sql
                .Append("SELECT ")
                .Append("  a.KEIYAKU_ID, b.KY_SEQ, a.KYS_ID, a.KYS_HOSHO_SEQ_NO1, a.KYS_HOSHO_SEQ_NO2 ")
                .Append(" FROM ")
                .Append("   T_KEIYAKU a ")
                .Append("  INNER JOIN ")
                .Append("    (SELECT z.KEIYAKU_ID, MAX(z.KY_SEQ) AS KY_SEQ FROM T_KEIYAKU_RIREKI z GROUP BY z.KEIYAKU_ID) b ")
                .Append("    ON a.KEIYAKU_ID = b.KEIYAKU_ID AND a.KY_SEQ = b.KY_SEQ ")
                .Append("WHERE a.KYS_ID = @KYS_ID ")
                .Append("  AND (a.KYS_HOSHO_SEQ_NO1 = @SEQ_NO ")
                .Append("   OR  a.KYS_HOSHO_SEQ_NO2 = @SEQ_NO) ")
            End With
            ' The keys are bound as typed parameters from _KYS_ID (Int) and _SEQ_NO (SmallInt)
            ' rather than joined into the SQL text.
            Dim param As DataTable = CreateParamDataTable()
            AddParamDataTable(param, "@KYS_ID", SqlDbType.Int, _KYS_ID)
            AddParamDataTable(param, "@SEQ_NO", SqlDbType.SmallInt, _SEQ_NO)
            Dim dtHosho As DataTable = GetDataTable(sql.ToString, param)
            log.Info(mdlCommandTextWithParameters)
            ' Any matching row gives 3; the number of matches is not reported.
            If dtHosho.Rows.Count > 0 Then
                Return 3
            End If

            Return 0
        Catch ex As Exception
            ' An error shows the raw exception message and returns 9, so the caller exits without
            ' a second message.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace.ToString)
            Return 9
        End Try
    End Function

#Region "DB処理（登録)"


    ''' <summary>保証人マスタデータ登録処理</summary>
    ''' <returns>Interger 0:成功 9:失敗</returns>
    Private Function InsertSQL() As Integer

        'ログ出力開始
        Dim log As log4net.ILog
        log = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim comLogic As New Common
            ' The server time is read once. On this path it becomes both CREATEDATE and
            ' UPDATETIME, so a new row has matching create and update times.
            Dim dtmDBSvrDate As Date = comLogic.GetDateTime()

            ' The shared connection Con must be opened before BeginTransaction; failure returns 9
            ' without touching the database.
            If ConnectionSet(Nothing) = False Then Return 9

            'タイムアウト設定を取得
            Dim strTimeout As String = GetDBCommandTimeOutSet()

            ' The command carries both Con and the transaction, so the sequence lookup and the
            ' INSERT commit or roll back together.
            Using command As New SqlCommand
                Dim trn As SqlTransaction
                trn = Con.BeginTransaction()        'トランザクションの開始
                command.Connection = Con
                command.Transaction = trn

                '枝番テーブルから枝番を取得
                Dim seq As Short = comLogic.GetHoshoSeq(command, _KYS_ID)
                ' GetHoshoSeq reports a failure as -1, and no INSERT is attempted.
                If seq = -1 Then
                    MessageBox.Show("採番取得エラー")
                    log.Error("採番取得エラー")
                    Return 9
                End If

                '保証人マスタの処理
                If SetKYS_Hosho(command, seq, dtmDBSvrDate, strTimeout) = False Then
                    '処理終了（トランザクションロールバック）
                    trn.Rollback()
                    Return 9
                End If

                '処理終了（トランザクションコミット）
                trn.Commit()

                ' Returning inside Using disposes the command. The Finally block closes the
                ' connection on every path, including the early returns.
                Return 0
            End Using

        Catch ex As Exception
            ' An exception is logged only; the caller turns 9 into the E0028 message.
            log.Error(ex.StackTrace)
            Return 9
        Finally
            'DBとの接続を閉じる
            ConnectionClose()
        End Try

    End Function

    ''' <summary>保証人マスタデータ登録処理</summary>
    Private Function SetKYS_Hosho(
                                  command As SqlCommand,
                                  seq As Short,
                                  createDate As DateTime,
                                  strTimeout As String
                                  ) As Boolean

        'ログ出力開始
        Dim log As log4net.ILog
        log = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim msgLogic As New CommonMsg


        Try
            Dim sql As String = CreateInsertSQL()

            ' An empty string means CreateInsertSQL already failed and showed E0028.
            If String.IsNullOrEmpty(sql) Then Return False

            Dim param As DataTable = CreateParamDataTable()
            ' On this path the flag is off, so the helper adds 37 parameters: the keys, 33 screen
            ' values and the update audit pair. The three added below complete the 40 placeholders
            ' in the INSERT.
            AddParamDataTable_KYSHosho(param, seq, createDate)

            AddParamDataTable(param, "@DFG", SqlDbType.SmallInt, 0)
            AddParamDataTable(param, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(param, "@CREATEDATE", SqlDbType.DateTime2, createDate)

            '登録SQL実行
            If ExecSqlCommand(command, sql, param, strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            '異常終了
            Call msgLogic.DispMsg("E0028", _strDefaultFormText, "契約者保証人マスタの登録", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>保証人マスタ登録用SQL文字列を作成</summary>
    Private Function CreateInsertSQL() As String
        'ログ出力開始
        Dim log As log4net.ILog
        log = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim msgLogic As New CommonMsg

        Try

            ' The column list and the VALUES list must stay in the same order and count, 40 each.
            ' Every @name must also be supplied as a parameter, by AddParamDataTable_KYSHosho or
            ' SetKYS_Hosho. Adding a column means updating all three places.
            Dim sql As New StringBuilder
            sql.Append("INSERT INTO M_KYS_HOSHO ")
            sql.Append("(KYS_ID")
            sql.Append(",SEQ_NO")
            sql.Append(",RELATION")
            sql.Append(",HOSHO_MEI")
            sql.Append(",HOSHO_MEI_KANA")
            sql.Append(",HOSHO_KEISHO")
            sql.Append(",GENDER")
            sql.Append(",POST_CD")
            sql.Append(",ADDR1")
            sql.Append(",ADDR2")
            sql.Append(",ADDR3")
            sql.Append(",TEL1")
            sql.Append(",TEL2")
            sql.Append(",MOBILE1")
            sql.Append(",MOBILE2")
            sql.Append(",FAX")
            sql.Append(",MAIL")
            sql.Append(",MOBILE_MAIL")
            sql.Append(",P_TEL_KBN")
            sql.Append(",P_MAIL_KBN")
            sql.Append(",BIRTH_DATE")
            sql.Append(",BIKO")
            sql.Append(",KINMU_MEI")
            sql.Append(",KINMU_MEI_KANA")
            sql.Append(",KINMU_POST_CD")
            sql.Append(",KINMU_ADDR1")
            sql.Append(",KINMU_ADDR2")
            sql.Append(",KINMU_ADDR3")
            sql.Append(",KINMU_TEL1")
            sql.Append(",KINMU_TEL2")
            sql.Append(",KINMU_FAX")
            sql.Append(",KINMU_GYOSHU")
            sql.Append(",KINMU_BUSHO_YAKU")
            sql.Append(",KINMU_JOIN_YM")
            sql.Append(",KINMU_ENTRY_DATE")
            sql.Append(",DFG")
            sql.Append(",CREATEID")
            sql.Append(",CREATEDATE")
            sql.Append(",UPDATEID")
            sql.Append(",UPDATETIME")
            sql.Append(" ) VALUES ")
            sql.Append("(@KYS_ID")
            sql.Append(",@SEQ_NO")
            sql.Append(",@RELATION")
            sql.Append(",@HOSHO_MEI")
            sql.Append(",@HOSHO_MEI_KANA")
            sql.Append(",@HOSHO_KEISHO")
            sql.Append(",@GENDER")
            sql.Append(",@POST_CD")
            sql.Append(",@ADDR1")
            sql.Append(",@ADDR2")
            sql.Append(",@ADDR3")
            sql.Append(",@TEL1")
            sql.Append(",@TEL2")
            sql.Append(",@MOBILE1")
            sql.Append(",@MOBILE2")
            sql.Append(",@FAX")
            sql.Append(",@MAIL")
            sql.Append(",@MOBILE_MAIL")
            sql.Append(",@P_TEL_KBN")
            sql.Append(",@P_MAIL_KBN")
            sql.Append(",@BIRTH_DATE")
            sql.Append(",@BIKO")
            sql.Append(",@KINMU_MEI")
            sql.Append(",@KINMU_MEI_KANA")
            sql.Append(",@KINMU_POST_CD")
            sql.Append(",@KINMU_ADDR1")
            sql.Append(",@KINMU_ADDR2")
            sql.Append(",@KINMU_ADDR3")
            sql.Append(",@KINMU_TEL1")
            sql.Append(",@KINMU_TEL2")
            sql.Append(",@KINMU_FAX")
            sql.Append(",@KINMU_GYOSHU")
            sql.Append(",@KINMU_BUSHO_YAKU")
            sql.Append(",@KINMU_JOIN_YM")
            sql.Append(",@KINMU_ENTRY_DATE")
            sql.Append(",@DFG")
            sql.Append(",@CREATEID")
            sql.Append(",@CREATEDATE")
            sql.Append(",@UPDATEID")
            sql.Append(",@UPDATETIME")
            sql.Append(" ) ")

            Return sql.ToString

        Catch ex As Exception
            '異常終了
            Call msgLogic.DispMsg("E0028", _strDefaultFormText, "契約者保証人マスタの登録用SQL文字列作成", "", "", "", "")
            log.Error(ex.StackTrace)
            ' An empty string is how both callers recognise failure.
            Return String.Empty
        End Try
    End Function

    ''' <summary>保証人マスタ登録時のパラメータを作成</summary>
    Private Function AddParamDataTable_KYSHosho(ByRef dt As DataTable,
                               Optional seq As Short = -1,
                               Optional createDate As DateTime = Nothing) As Boolean

        Try

            ' In the contractor registration path, the key parameters and update audit fields are
            ' left out. The table then holds only the 33 screen values, and the seq and createDate
            ' defaults go unused.
            If Not _blnKeiyakuEntFlg Then
                AddParamDataTable(dt, "@KYS_ID", SqlDbType.Int, _KYS_ID)
                AddParamDataTable(dt, "@SEQ_NO", SqlDbType.SmallInt, seq)
            End If
            AddParamDataTable(dt, "@RELATION", SqlDbType.VarChar, txtRELATION.Text)                 'txt間柄
            AddParamDataTable(dt, "@HOSHO_MEI", SqlDbType.NVarChar, txtHOSHO_MEI.Text)              'txt保証人名
            AddParamDataTable(dt, "@HOSHO_MEI_KANA", SqlDbType.NVarChar, txtHOSHO_MEI_KANA.Text)    'txt保証人名カナ
            '謙称
            AddParamDataTable(dt, "@HOSHO_KEISHO", SqlDbType.NVarChar, If(IsNothing(cmbHosho_Keisho.SelectedValue), "", cmbHosho_Keisho.SelectedItem("Name").ToString))
            '性別
            AddParamDataTable(dt, "@GENDER", SqlDbType.SmallInt, IIf(optMen.Checked = True, 1, 2))
            ' Postal codes pass through ReplacePostCD before storage, while validation looked at
            ' the raw text.
            AddParamDataTable(dt, "@POST_CD", SqlDbType.VarChar, ReplacePostCD(txtPOST_CD.Text))                      '郵便番号
            AddParamDataTable(dt, "@ADDR1", SqlDbType.NVarChar, txtADDR1.Text)                                         '住所1
            AddParamDataTable(dt, "@ADDR2", SqlDbType.NVarChar, txtADDR2.Text)                                         '住所2
            AddParamDataTable(dt, "@ADDR3", SqlDbType.NVarChar, txtADDR3.Text)                                         '住所3
            AddParamDataTable(dt, "@TEL1", SqlDbType.VarChar, txtTEL1.Text)                                            '電話番号1
            AddParamDataTable(dt, "@TEL2", SqlDbType.VarChar, txtTEL2.Text)                                            '電話番号2
            AddParamDataTable(dt, "@MOBILE1", SqlDbType.VarChar, txtMOBILE1.Text)                                      '携帯1
            AddParamDataTable(dt, "@MOBILE2", SqlDbType.VarChar, txtMOBILE2.Text)                                      '携帯2
            AddParamDataTable(dt, "@FAX", SqlDbType.VarChar, txtFAX.Text)                                        'FAX番号
            AddParamDataTable(dt, "@MAIL", SqlDbType.VarChar, txtMAIL.Text)                                            'メールアドレス
            AddParamDataTable(dt, "@MOBILE_MAIL", SqlDbType.VarChar, txtMOBILE_MAIL.Text)                              '携帯メールアドレス
            '優先電話区分
            AddParamDataTable(dt, "@P_TEL_KBN", SqlDbType.SmallInt, If(IsNothing(cmbP_TelKbn.SelectedValue), "", IIf(String.IsNullOrWhiteSpace(cmbP_TelKbn.SelectedValue.ToString), "", cmbP_TelKbn.SelectedValue)))
            '優先メール区分
            AddParamDataTable(dt, "@P_MAIL_KBN", SqlDbType.SmallInt, If(IsNothing(cmbP_MailKbn.SelectedValue), "", IIf(String.IsNullOrWhiteSpace(cmbP_MailKbn.SelectedValue.ToString), "", cmbP_MailKbn.SelectedValue)))
            ' Dates are passed as "yyyy/MM/dd" text, or an empty string when the picker's Value is
            ' Nothing.
            AddParamDataTable(dt, "@BIRTH_DATE", SqlDbType.DateTime, IIf(IsNothing(txtBIRTH_DATE.Value), "", Format(txtBIRTH_DATE.Value, "yyyy/MM/dd")))                 '生年月日
            AddParamDataTable(dt, "@BIKO", SqlDbType.NVarChar, txtBiko.Text)
            '勤務先情報テキスト
            AddParamDataTable(dt, "@KINMU_MEI", SqlDbType.NVarChar, txtKINMU_MEI.Text)                              '勤務先名テキスト
            AddParamDataTable(dt, "@KINMU_MEI_KANA", SqlDbType.NVarChar, txtKINMU_MEI_KANA.Text)                    '勤務先名カナテキスト
            AddParamDataTable(dt, "@KINMU_POST_CD", SqlDbType.VarChar, ReplacePostCD(txtKINMU_POST_CD.Text))             '勤務先情報郵便番号テキスト
            AddParamDataTable(dt, "@KINMU_ADDR1", SqlDbType.NVarChar, txtKINMU_ADDR1.Text)                          '勤務先情報住所1テキスト
            AddParamDataTable(dt, "@KINMU_ADDR2", SqlDbType.NVarChar, txtKINMU_ADDR2.Text)                          '勤務先情報住所2テキスト
            AddParamDataTable(dt, "@KINMU_ADDR3", SqlDbType.NVarChar, txtKINMU_ADDR3.Text)                          '勤務先情報住所3テキスト
            AddParamDataTable(dt, "@KINMU_TEL1", SqlDbType.VarChar, txtKINMU_TEL1.Text)                             '勤務先情報電話番号テキスト
            AddParamDataTable(dt, "@KINMU_TEL2", SqlDbType.VarChar, txtKINMU_TEL2.Text)                             '勤務先情報電話番号２テキスト
            AddParamDataTable(dt, "@KINMU_FAX", SqlDbType.VarChar, txtKINMU_FAX.Text)                               '勤務先情報fax番号テキスト
            AddParamDataTable(dt, "@KINMU_GYOSHU", SqlDbType.VarChar, txtKINMU_GYOSHU.Text)                         '勤務先情報業種テキスト
            AddParamDataTable(dt, "@KINMU_BUSHO_YAKU", SqlDbType.VarChar, txtKINMU_BUSHO_YAKU.Text)                 '勤務先情報部署役職テキスト
            ' The join year-month is forced to the first of the month: a value on day 17 is stored
            ' as day 01 of the same month.
            AddParamDataTable(dt, "@KINMU_JOIN_YM", SqlDbType.DateTime, IIf(IsNothing(txtKINMU_JOIN_YM.Value), "", Format(txtKINMU_JOIN_YM.Value, "yyyy/MM/01")))      '勤務先情報入社年月
            AddParamDataTable(dt, "@KINMU_ENTRY_DATE", SqlDbType.DateTime, IIf(IsNothing(txtKINMU_ENTRY_DATE.Value), "", Format(txtKINMU_ENTRY_DATE.Value, "yyyy/MM/dd"))) '勤務先情報登録日
            ' For a direct insert, the update user and time are set to the same values as the
            ' creation fields.
            If Not _blnKeiyakuEntFlg Then
                AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)
            End If
            Return True

        Catch ex As Exception
            '異常終了
            Throw
        End Try
    End Function

#End Region

#Region "契約登録用実行処理"
    ''' <summary>契約者登録時の一時登録用パラメータ作成</summary>
    Private Function InsertSQL_Temp() As Tuple(Of Integer, String, DataTable)

        'ログ出力開始
        Dim log As log4net.ILog
        log = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim msgLogic As New CommonMsg
        Dim dtConnectKeiyaku As New DataTable
        Try
            '【保証人マスタデータ】
            Dim strKYSHoshoSql As String = CreateInsertSQL()

            ' On failure, 9 is returned together with an empty table.
            If String.IsNullOrEmpty(strKYSHoshoSql) Then
                Return Tuple.Create(9, strKYSHoshoSql, dtConnectKeiyaku)
            End If

            ' The placeholder table created above is replaced with one built by
            ' CreateParamDataTable, so AddParamDataTable can add rows to it.
            dtConnectKeiyaku = CreateParamDataTable()
            AddParamDataTable_KYSHosho(dtConnectKeiyaku)
            Return Tuple.Create(0, strKYSHoshoSql, dtConnectKeiyaku)

        Catch ex As Exception
            '異常終了
            Call msgLogic.DispMsg("E0028", _strDefaultFormText, "契約者保証人マスタの登録用SQL文字列作成", "", "", "", "")
            log.Error(ex.StackTrace)
            Return Tuple.Create(9, String.Empty, dtConnectKeiyaku)
        End Try

    End Function

    ''' <summary>契約者登録時の一時登録用パラメータ更新</summary>
    Private Function UpdInsertDt_Temp() As Tuple(Of Integer, DataTable)

        'ログ出力開始
        Dim log As log4net.ILog
        log = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim msgLogic As New CommonMsg
        Dim dtConnectKeiyaku As New DataTable
        Try
            ' The table is rebuilt from the current screen values; the caller replaces
            ' _tempKYSHoshoDt with it.
            dtConnectKeiyaku = CreateParamDataTable()
            AddParamDataTable_KYSHosho(dtConnectKeiyaku)

            Return Tuple.Create(0, dtConnectKeiyaku)
        Catch ex As Exception
            '異常終了
            Call msgLogic.DispMsg("E0028", _strDefaultFormText, "契約者保証人マスタの登録用SQL文字列更新", "", "", "", "")
            log.Error(ex.StackTrace)
            Return Tuple.Create(9, dtConnectKeiyaku)
        End Try

    End Function

#End Region
End Class
