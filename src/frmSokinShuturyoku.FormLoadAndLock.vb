' Prepares the remittance output screen and takes a processing lock before remittance work. On
' load, the form reads the company's payer account into _sFurikomiMotoKouzaInfo and closes itself
' if none is found. It then clears the filters and disables the four grids and the action buttons.
' CheckExecuteMode opens the shared connection Con and locks the company row inside a transaction.
' If processing is already flagged, it asks the user first, and it commits only when
' ChangeExecuteMode succeeds. Its messages use _strDefaultFormText, which the load handler
' captures.
Imports System.Configuration
Imports System.Data
Imports System.Reflection
Imports System.Text
Imports log4net
Imports log4net.LogManager
Imports REMS.Common
Imports REMS.CommonMsg

Partial Public Class frmSokinShuturyoku
    Inherits System.Windows.Forms.Form

#Region "処理"

    ''' <summary>
    ''' 初期処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub frmSokinShuturyoku_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim cmsg As New CommonMsg
        Dim sql As New StringBuilder()
        ' The logger is named after the current method, so each log line shows which method wrote
        ' it.
        Dim log4 As ILog = GetLogger(MethodBase.GetCurrentMethod().Name)

        'フォームの位置指定
        Me.Top = 1
        Me.Left = 1

        Me.KeyPreview = True
        ' With KeyPreview on, the form sees key presses before the focused control, so the Enter
        ' handler works for every child control.
        AddHandler Me.KeyDown, AddressOf FrmSokinShuturyoku_KeyDown

        ' This is captured before anything changes Me.Text. It is the caption for messages and the
        ' name of the form's log file.
        _strDefaultFormText = Me.Text

        'フォームごとのログファイル作成
        Call CreateCustomLog(_strDefaultFormText)

        Dim sqlParamList = CommonMdl.CreateParamDataTable()
        Call CommonMdl.AddParamDataTable(sqlParamList, "@COMPANY_ID", SqlDbType.SmallInt, ConfigurationManager.AppSettings.Get("Company_id"))
        Call CommonMdl.AddParamDataTable(sqlParamList, "@KBN", SqlDbType.SmallInt, 2S) '2:振込元
        sql.Append("SELECT a.TESURYO_PAY_KBN, b.BANK_CD, b.BRANCH_CD ")
        sql.Append("FROM M_KOUZA_FURIKOMI   a ")
        sql.Append("INNER JOIN M_COMPANY_KOUZA b ON b.COMPANY_ID = @COMPANY_ID AND a.SEQ_NO =  b.KOUZA_SEQ_NO ")
        sql.Append("WHERE a.FURIKOMISAKI_KBN = @KBN ")
        ' Only the first returned row is used. Extra rows from the join are ignored.
        Dim ds = GetDataTable(sql.ToString(), sqlParamList)
        ' The SQL text with its parameters is logged only when csLog4NetLvl is exactly "DEBUG".
        If csLog4NetLvl.Equals("DEBUG") Then log4.Info(CommonMdl.mdlCommandTextWithParameters)
        If ds.Rows.Count < 1 Then
            '一致するデータが取得できませんでした。<項目名称>
            cmsg.DispMsg("E0108", _strDefaultFormText, "振込元情報")
            log4.Error(cmsg.GetMsg("E0108", "振込元情報"))
            ' Exit Sub after Close keeps the rest of the setup from running on a form that is
            ' closing.
            Me.Close()
            Exit Sub
        Else
            ' The columns are assigned straight from the row, so a null column value fails here
            ' rather than being defaulted.
            _sFurikomiMotoKouzaInfo.futankbn = ds.Rows(0)("TESURYO_PAY_KBN")
            _sFurikomiMotoKouzaInfo.bankcd = ds.Rows(0)("BANK_CD")
            _sFurikomiMotoKouzaInfo.branchcd = ds.Rows(0)("BRANCH_CD")
        End If

        '振込確定コンボボックス
        SetComboBox.SetCmbKbn(cmbSOKIN_KAKUTEI, True, 40)

        '処理年月
        txtSHORI_NENGETSU_FROM.Text = Nothing
        txtSHORI_NENGETSU_TO.Text = Nothing
        'オーナーID
        txtOWNER_ID_FROM.Text = Nothing
        txtOWNER_ID_TO.Text = Nothing
        lblOWNER_MEI_FROM.Text = Nothing
        lblOWNER_MEI_TO.Text = Nothing

        ' Index 0 is the first item SetCmbKbn loaded. With an empty list, this assignment throws.
        cmbSOKIN_KAKUTEI.SelectedIndex = 0

        'データグリッドビュー
        Call SosaKengen()

        dgvOwnerSokin.Enabled = False
        dgvKeiyakuSokin.Enabled = False
        dgvSokinDetail.Enabled = False
        dgvKouzaSokin.Enabled = False

        'ボタン
        btnSentaku.Enabled = False
        btnKaijo.Enabled = False
        btnBrSokinKakutei.Enabled = False
        btnBrSokinKaijo.Enabled = False
        btnSokinTeisei.Enabled = False
        btnOwnerKoujo.Enabled = False
        btnJishaPay.Enabled = False
        btnSokinMake.Enabled = False
        btnFeeUpd.Enabled = False
        btnSokinKakutei.Enabled = False

        'フォーカス設定
        txtSHORI_NENGETSU_FROM.Focus()

        flgFirst = True

    End Sub

    Private Sub FrmSokinShuturyoku_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim cntl As Control = Me.ActiveControl
        Dim name As String = ""
        If Not cntl Is Nothing Then
            name = cntl.ToString
        End If

        ' The test is on the control's ToString text, which includes its type name, e.g.
        ' "System.Windows.Forms.DataGridView". This leaves Enter to the grids. With no active
        ' control the name stays "", so Enter is translated.
        If Not (name.Contains("DataGridView") Or name.Contains("dgv")) Then
            If e.KeyCode = Keys.Enter Then
                ' Plain Enter moves forward like Tab, and Shift+Enter moves backward. Handled
                ' keeps the Enter from reaching the control.
                Me.ProcessTabKey(Not e.Shift)
                e.Handled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' 処理実行状態の確認
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckExecuteMode() As Boolean

        Dim cmsg As New CommonMsg
        Dim cm As New Common
        Dim log4 As ILog = GetLogger(MethodBase.GetCurrentMethod().Name)
        ' The time is read once, so the whole update uses a single timestamp.
        Dim sysDateTime As Date = cm.GetDateTime

        Dim ds As New DataTable
        Dim ds2 As New DataTable
        Dim sql As New StringBuilder()
        Dim dbTimeOutVal As String

        Try

            '================================================================================
            '   開始処理
            '================================================================================
            'ログファイルにコネクション情報をセットする
            If ConnectionSet() = False Then
                Return False
            End If

            'データベースコマンドタイムアウト値セット
            dbTimeOutVal = GetDBCommandTimeOutSet()

            '排他制御
            Using cmd As New SqlClient.SqlCommand
                ' cmd is bound to this transaction on Con, so the lock read and ChangeExecuteMode
                ' share it. The row lock is held until commit or rollback.
                Dim tran As SqlClient.SqlTransaction = Con.BeginTransaction
                cmd.Connection = Con
                cmd.Transaction = tran
                '----------------------------------------------------------------------------------------------
                '（テーブルロック）データ取得
                '----------------------------------------------------------------------------------------------

                Dim sqlParamList = CommonMdl.CreateParamDataTable()
                Call CommonMdl.AddParamDataTable(sqlParamList, "@COMPANY_ID", SqlDbType.SmallInt, ConfigurationManager.AppSettings.Get("Company_id"))

                ' UPDLOCK with ROWLOCK holds an update lock on the company row. Another session
                ' running the same check waits here until this transaction ends.
                sql.Append("SELECT SOKIN_PROCESSING_FLG FROM M_COMPANY WITH(UPDLOCK, ROWLOCK) ")
                sql.Append("WHERE COMPANY_ID = @COMPANY_ID ")

                ds2 = CommonMdl.GetDataTable(cmd, sql.ToString(), sqlParamList)
                log4.Info(CommonMdl.mdlCommandTextWithParameters)

                ' A missing row and duplicate rows are both treated as a lock error, and the
                ' method returns False.
                If ds2.Rows.Count <> 1 Then
                    'メッセージを表示（テーブルロック中です。）
                    cmsg.DispMsg("E0028", _strDefaultFormText, "テーブルロック")
                    log4.Error(cmsg.GetMsg("E0028", "テーブルロック"))
                    Return False
                ElseIf ds2.Rows(0)("SOKIN_PROCESSING_FLG") = 1S Then
                    ' 処理は完了済です。修正を行いますか？
                    If cmsg.DispMsg("Q0100", _strDefaultFormText) = vbYes Then
                        '処理を終了しトップ画面(トップメニュー)に戻る。
                        _flgUpd = False
                        ' Only on Yes does the form close and return False. Any other answer falls
                        ' through to the update below.
                        Me.Close()
                        ConnectionClose()
                        Return False
                    End If
                End If
                '----------------------------------------------------------------------------------------------
                '（更新）データ追加処理
                '----------------------------------------------------------------------------------------------
                If ChangeExecuteMode(cmd, 1, sysDateTime, dbTimeOutVal) = True Then
                    ' The 1 passed to ChangeExecuteMode decides the outcome: True commits and
                    ' returns True, False rolls back and returns False.
                    tran.Commit()
                    Return True
                Else
                    tran.Rollback()
                    Return False
                End If

            End Using

        Catch ex As Exception
            ' Any exception, including one from the lock read, is shown to the user and logged,
            ' and the method returns False.
            MessageBox.Show(ex.Message)
            log4.Error(ex.StackTrace)
            Return False
        Finally
            ' This runs on every exit path, including the early Return False branches. After the
            ' explicit close in the Yes branch, it closes the connection a second time.
            ConnectionClose()
        End Try

    End Function

#End Region

End Class
