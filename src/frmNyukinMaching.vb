' Lists imported bank deposit lines that still wait for matching (NYUKIN_TARGET 3), pairs each one
' with an open invoice found through the payer's kana alias, and posts the matched deposits. Load
' fills the combo columns, clears the controls, applies the permission check, then getMatchingList
' fills dgvMatchingList row by row. A row click fills the detail pane through setdgvSeikyuList,
' and a click in column 9 opens frmNyukinMaching_Sub, which writes its choice back through
' setMeisaiData. btnNyukin_Click runs SaveDataCheck and then NyukinSQL, which posts every row in
' one transaction and then reloads the form. The grid cells are the shared state: colSEIKYU_ID and
' colSEQ_NO may hold parallel comma lists, and the Tag of colHIKIOTOSHI_DATE holds the full
' deposit date.
Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Text
Imports log4net
Imports System.Threading

Public Class frmNyukinMaching
    Public Property sBukkenList As New CommonStruct.BukkenList

    ''' <summary>
    ''' Logger name passed to CommonMdl.CreateCustomLog, both on Load and again before each posting
    ''' run.
    ''' </summary>
    Private ReadOnly _log4netLogName As String = "入金マッチング"
    ''' <summary>
    ''' The calling import form. The constructor casts frmOya to it, so a form of any other type
    ''' throws InvalidCastException at construction. The Disposed handler uses it to reload that
    ''' form's list, reset arrRow(0) and re-enable it.
    ''' </summary>
    Private _frmNyukinImp As frmImpNyukin

    ''' <summary>
    ''' Shared helper instance used for the key filters, CSV output, FncConvEmpty and the posting
    ''' calls (fncNyukin, setSurpluPara, insSurplus). init, SosaKengen and UpdMaching_processing_flg
    ''' declare their own local com, which hides this field inside those methods.
    ''' </summary>
    Dim com As New Common
    Dim comMsg As New CommonMsg

    ''' <summary>
    ''' Form caption. It is used as the title argument for DispMsg and as the name argument for the
    ''' CSV export. It is stored in the constructor and stored again on every Load.
    ''' </summary>
    Private _strDefaultFormText As String

    ''' <summary>
    ''' Comma-joined invoice ids, with _strSeqNo holding the matching comma-joined line numbers, for
    ''' the row last shown in the detail pane. setdgvSeikyuList sets both, and clears them to
    ''' Nothing when the row has no invoice or the fill fails. The column 9 click passes them to the
    ''' sub form.
    ''' </summary>
    Private _strSeikyuId As String
    Private _strSeqNo As String


    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="frmOya"></param>
    Public Sub New(Optional frmOya As Form = Nothing)
        '親フォームのハンドル取得
        InitializeComponent()
        '呼び出し元フォームを取得
        _frmNyukinImp = CType(frmOya, frmImpNyukin)

        ' Read right after InitializeComponent so that the designer caption is the value stored.
        _strDefaultFormText = Me.Text
    End Sub


#Region "フォーム"


    ''' <summary>
    ''' ロードイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub frmNyukinMaching_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '初期位置設定
        Me.Top = 1
        ' Places the window one pixel from the top-left corner of the screen on every load.
        Me.Left = 1

        Me.KeyPreview = True
        ' Load is not only run by the framework: btnNyukin_Click calls it again after posting.
        ' Removing the handler before adding it keeps exactly one KeyDown subscription however
        ' many times Load runs.
        RemoveHandler Me.KeyDown, AddressOf frmNyukinMaching_KeyDown
        AddHandler Me.KeyDown, AddressOf frmNyukinMaching_KeyDown

        ' Captures the caption again on every run of Load.
        _strDefaultFormText = Me.Text
        '名前空間付の関数名をセットする
        Call setCtrlEvent()

        'ログ初期設定
        CommonMdl.CreateCustomLog(_log4netLogName)

        'Comboセット
        Call setCmb()

        ' init empties the text boxes, labels and grids and freezes the first five matching
        ' columns. getMatchingList then refills the matching grid, and the permission check runs
        ' between the two.
        Call init()

        '操作権限チェック
        Call SosaKengen()

        ' The Boolean result is not used. A query failure is reported by a message box inside
        ' getMatchingList, and the grid is left as far as it got.
        Call getMatchingList()

        ' The detail grid stays disabled until a row that has an invoice is shown;
        ' setdgvSeikyuList enables it in that case.
        dgvSeikyuList.Enabled = False


    End Sub

    ''' <summary>
    ''' Turns Enter into Tab navigation, and Shift+Enter into reverse Tab, by calling
    ''' ProcessTabKey(Not e.Shift). Controls whose ToString contains "DataGridView" or "dgv" are
    ''' skipped so that grids keep their own Enter handling. A grid's ToString starts with its type
    ''' name, and its in-cell editors such as DataGridViewTextBoxEditingControl also contain
    ''' "DataGridView", so editing a cell is skipped as well.
    ''' </summary>
    Private Sub frmNyukinMaching_KeyDown(sender As Object, e As KeyEventArgs)
        Dim _Activectrl = Me.ActiveControl
        Dim _strActiveControlnName As String = ""
        If Not IsNothing(_Activectrl) Then
            _strActiveControlnName = _Activectrl.ToString
        End If

        '２－４．Enterキー（リターンキー）押下
        'データグリッドビュー以外の項目の場合
        If _strActiveControlnName.Contains("DataGridView") Or _strActiveControlnName.Contains("dgv") Then
            Return
        Else
            If e.KeyCode = Keys.Enter Then
                '四角ボタンの場合
                'shiftキーが押されていない場合
                ProcessTabKey(Not e.Shift)
                ' Marks Enter as consumed so the focused control does not also act on it after
                ' focus has moved.
                e.Handled = True
            End If
        End If
    End Sub

#End Region

#Region "初期処理"

    ''' <summary>
    ''' 全コントロールにeventを設定する
    ''' </summary>
    Private Sub setCtrlEvent()
        '全コントロールにイベントを設定する
        setEvent(Me.Controls)
    End Sub

    ''' <summary>
    ''' 全コントロールにeventを設定する
    ''' </summary>
    ''' <param name="Controls">画面上にある全コントロール</param>
    Private Sub setEvent(ByVal Controls As Object)
        'テンポラリコントロール
        Dim ctrl As Control

        '画面上にある全てのコントロールを処理する
        For Each ctrl In Controls
            ' Only the direct children of the collection passed in are visited, with no recursion.
            ' A TextBox placed inside a panel or group box gets no key filter from this loop.
            If TypeOf (ctrl) Is TextBox Then
                'テキストボックスの場合
                If CType(ctrl, TextBox).ImeMode = ImeMode.Disable Then
                    ' An ImeMode of Disable marks a box as numeric: it gets the numeric key
                    ' filter, and every other TextBox gets the general text filter. Both filters
                    ' are implemented in Common.
                    AddHandler CType(ctrl, TextBox).KeyPress, AddressOf NumericText_KeyPress
                Else
                    AddHandler CType(ctrl, TextBox).KeyPress, AddressOf TextBox_KeyPress
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' テキストボックス用キー制御
    ''' </summary>
    ''' <param name="sender">キーイベント発生元</param>
    ''' <param name="e">イベント</param>
    ''' <remarks></remarks>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        com.TextBox_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' 数値制御
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub NumericText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        com.NumericText_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' 数値・ハイフン制御
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub NumericHyphenText_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        com.NumericHyphenText_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' コンボボックスへのデータセット
    ''' </summary>
    Private Sub setCmb()

        ' Fills the two combo columns of the matching grid. colTAISHO gets its items from M_KBN
        ' through SetNyukinList, and colKBN_MEI gets them from Common.SetComboBox.SetCmbKbn with
        ' the arguments as written.
        Call SetNyukinList(colTAISHO)
        Call Common.SetComboBox.SetCmbKbn(colKBN_MEI, False, 35, 0)
    End Sub


    ''' <summary>
    ''' コンボボックスへのデータセット(選択した項目の名前をIDとする)
    ''' </summary>
    ''' <param name="objCmb">コンボボックスオブジェクト</param>
    Private Function SetNyukinList(ByVal objCmb As Object) As Boolean
        Dim cmbData As DataTable
        Dim cmbList As DataTable
        Dim cmbRow As DataRow
        Dim objComMsg As New CommonMsg

        Dim sbSQL As New System.Text.StringBuilder

        'DataTableの作成
        cmbList = New DataTable
        ' The id column is typed Object, so each KBN_CD keeps the type the query returned.
        ' colTAISHO cells are compared against these ids.
        cmbList.Columns.Add("id", GetType(Object))
        cmbList.Columns.Add("Name", GetType(String))

        Try
            'DBからのデータを登録用DataTableへ追加
            sbSQL.Append("SELECT KBN_CD, KBN_MEI FROM M_KBN ")
            sbSQL.Append("WHERE KBN_KIND = @KBN_KIND ")
            ' The excluded code 1 and the DFG value are concatenated into the SQL as literals;
            ' only KBN_KIND is passed as a parameter.
            sbSQL.Append(" AND KBN_CD <> " & 1)
            sbSQL.Append(" AND DFG = " & CommonConst.DFG_EFFECTIVE)
            sbSQL.Append(" ORDER BY DISPSORT")

            Dim dtKind As New DataTable
            dtKind = CommonMdl.CreateParamDataTable
            CommonMdl.AddParamDataTable(dtKind, "@KBN_KIND", SqlDbType.SmallInt, 57)

            cmbData = CommonMdl.GetDataTable(sbSQL.ToString(), dtKind)

            ' The parameter-expanded command text is logged only when the configured log level is
            ' the string "DEBUG".
            If CommonMdl.csLog4NetLvl.Equals("DEBUG") Then
                Dim log As log4net.ILog
                log = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
                log.Info(CommonMdl.mdlCommandTextWithParameters)
            End If
            For Each cmbRow In cmbData.Rows
                cmbList.Rows.Add(cmbRow("KBN_CD"), cmbRow("KBN_MEI").ToString)
            Next

        Catch ex As Exception
            'ログ生成インスタンスの生成
            Dim log As log4net.ILog
            log = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Error(ex.Message)

        Finally
            ' Only the references are released here. cmbList is bound below whether or not the
            ' query succeeded, so after a failure the column is bound to an empty item list and
            ' the error is only logged.
            cmbData = Nothing
            cmbRow = Nothing
            objComMsg = Nothing
        End Try

        'コンボボックスへのデータセット
        objCmb.DataSource = cmbList
        objCmb.ValueMember = "id"
        objCmb.DisplayMember = "Name"
        ValueComboBoxCell.Bind(objCmb)

    End Function


    ''' <summary>
    ''' 画面の初期化
    ''' </summary>
    Private Sub init()
        'テンポラリコントロール
        Dim com As New Common
        Dim cls As System.Windows.Forms.Control

        ' Clears controls by name substring, checked in this order. A name containing "lbl" or
        ' "txt" loses its text, a name containing "cmb" is cast to ComboBox and set to index 0,
        ' and a name containing "dgv" has its bound DataTable emptied and rebound. Because of the
        ' order, a name that contains both "txt" and "dgv" is only treated as text. The cast also
        ' means every control with "cmb" in its name must be a ComboBox.
        For Each CTL As System.Windows.Forms.Control In com.GetAllControls(Me)
            cls = CTL

            If cls.Name.Contains("lbl") Or cls.Name.Contains("txt") Then
                cls.Text = Nothing
            ElseIf cls.Name.Contains("cmb") Then
                CType(cls, ComboBox).SelectedIndex = 0
            ElseIf cls.Name.Contains("dgv") Then
                Dim dgv As DataGridView
                dgv = CType(cls, DataGridView)

                Dim dt As DataTable
                dt = dgv.DataSource
                CommonMdl.ClearDataGridList(dt)
                dgv.DataSource = dt
            End If
        Next

        '先頭から5列を固定表示する
        Dim i As Integer
        ' Freezes column indexes 0 to 4 so that they stay visible while the user scrolls sideways.
        ' The grid must have at least five columns for this loop to run.
        For i = 0 To 4
            dgvMatchingList.Columns(i).Frozen = True
        Next

    End Sub


    ''' <summary>
    ''' 画面操作制御
    ''' </summary>
    Private Sub SosaKengen()

        ' Without the operation right "NYUKIN_MACHING_02" for the logged-in user, every control
        ' whose name contains "btn" is disabled, which includes btnNyukin and btnCsv.
        Dim com As New Common


        If Not com.isSosakengen(CommonMdl.sLoginInfo.LoginUserID, "NYUKIN_MACHING_02") Then
            'ボタン無効
            Dim btn As Control
            For Each btn In com.GetAllControls(Me)
                If btn.Name.Contains("btn") Then
                    btn.Enabled = False
                End If
            Next
        End If
        ' Runs after the disabling loop, so the end button is usable whether or not the user has
        ' the right.
        btnEnd.Enabled = True

    End Sub
#End Region

#Region "フォームClosed時 --------------------------------"

    ''' <summary>
    ''' Runs when the form is disposed. It writes DFG_EFFECTIVE into MACHING_PROCESSING_FLG, calls
    ''' the parent's btnSearch_Click to reload its list, resets arrRow(0) to -1 and re-enables the
    ''' parent. The flag update's result is not checked, so the parent is reloaded and re-enabled
    ''' even when the update fails.
    ''' </summary>
    Private Sub frmNyukinMaching_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed

        '会社マスタのフラグを更新する
        Call Me.UpdMaching_processing_flg(CommonConst.DFG_EFFECTIVE)

        'リスト画面へ再読み込みを投げる
        _frmNyukinImp.btnSearch_Click(sender, e)
        '行っている処理を解除する
        _frmNyukinImp.arrRow(0) = -1

        _frmNyukinImp.Enabled = True

    End Sub
#End Region


#Region "終了ボタン --------------------------------"

    ''' <summary>
    ''' 終了ボタン
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        Me.Close()

    End Sub

#End Region

#Region "CSV --------------------------------"

    ''' <summary>
    ''' Exports the matching grid as it is shown, passing the caption and the arguments False and 0
    ''' through to Common.OutPutCsv.
    ''' </summary>
    Private Sub btnCsv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCsv.Click
        'データをcsv出力する
        com.OutPutCsv(dgvMatchingList, _strDefaultFormText, False, 0)
    End Sub

#End Region

    ''' <summary>
    ''' 会社マスタのフラグ更新処理
    ''' </summary>
    ''' <returns></returns>
    Private Function UpdMaching_processing_flg(ByVal _intFlg As Integer) As Boolean
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)


        '更新処理
        Try
            Dim com As New Common
            Dim dtmNow As DateTime = com.GetDateTime
            Dim sbSQL As New System.Text.StringBuilder
            Dim strTimeout As String

            '共通処理：DB接続文字列取得
            If Not ConnectionSet(Nothing) Then
                '接続失敗
                Return True
            End If

            'DBコマンドタイムアウト値を取得する
            strTimeout = GetDBCommandTimeOutSet()

            'SQL文字列生成
            Using command As New SqlClient.SqlCommand()
                'Connectionの設定
                'トランザクションの開始
                Dim tran As SqlClient.SqlTransaction = Con.BeginTransaction()
                ' Binding the command to the transaction makes LockCompany's SELECT and the UPDATE
                ' run in the same transaction, so the row lock is held until the Commit or
                ' Rollback below.
                command.Connection = Con
                command.Transaction = tran

                '排他ロックがかかっていない場合はエラーを返す
                Dim LOCK_ERR As Boolean
                ' LockCompany returns True when the row was locked, so a LOCK_ERR of True is the
                ' path that performs the update.
                LOCK_ERR = LockCompany(command)

                'ロック確認が取れた場合は、更新を行う
                If LOCK_ERR = True Then

                    sbSQL.Append("UPDATE M_COMPANY SET ")
                    sbSQL.Append("MACHING_PROCESSING_FLG = @MACHING_PROCESSING_FLG ")
                    sbSQL.Append(" WHERE COMPANY_ID = @COMPANY_ID ")

                    Dim dtUpdBukken As DataTable
                    dtUpdBukken = CommonMdl.CreateParamDataTable
                    CommonMdl.AddParamDataTable(dtUpdBukken, "@MACHING_PROCESSING_FLG", SqlDbType.SmallInt, _intFlg)
                    ' The company id is read from the app settings as a string and is passed as a
                    ' SmallInt parameter.
                    CommonMdl.AddParamDataTable(dtUpdBukken, "@COMPANY_ID", SqlDbType.SmallInt, ConfigurationManager.AppSettings.Get("Company_id"))

                    'SQL実行
                    If Not CommonMdl.ExecSqlCommand(command, sbSQL.ToString(), dtUpdBukken, strTimeout) Then
                        log.Info(CommonMdl.mdlCommandTextWithParameters)
                        Return False
                    Else
                        log.Info(CommonMdl.mdlCommandTextWithParameters)
                    End If
                End If

                ' Commits only when the lock was taken. Without the lock the empty transaction is
                ' rolled back.
                If LOCK_ERR = True Then
                    'COMMIT
                    tran.Commit()
                    Return False
                Else
                    'ROLLBACK
                    tran.Rollback()
                    Return True
                End If


            End Using

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return True

        Finally
            ' Runs on every exit, including the Returns inside the Using block, so the shared
            ' connection is closed on success, on failure and on exceptions.
            CommonMdl.ConnectionClose()

        End Try

    End Function


    ''' <summary>
    ''' 行ロック処理
    ''' </summary>
    ''' <returns></returns>
    Private Function LockCompany(ByVal command As SqlCommand) As Boolean
        ' Locks the single M_COMPANY row for Company_id inside the caller's transaction. UPDLOCK
        ' with ROWLOCK holds an update lock on that row until the transaction ends. NOWAIT makes
        ' SQL Server fail at once, instead of waiting, when another transaction already holds a
        ' conflicting lock. That failure lands in the Catch, which shows E0028 and returns False.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim comMsg As New CommonMsg

        Try
            Dim cFormat As New CommonFormat
            Dim strSQL As New StringBuilder

            Dim dtParam As DataTable
            dtParam = CreateParamDataTable()
            AddParamDataTable(dtParam, "@COMPANY_ID", SqlDbType.SmallInt, ConfigurationManager.AppSettings.Get("Company_id"))

            strSQL.Append("SELECT UPDATETIME FROM M_COMPANY WITH(UPDLOCK, ROWLOCK, NOWAIT) ")
            strSQL.Append("WHERE COMPANY_ID = @COMPANY_ID ")
            'SqlTransaction トランザクションを設定したSqlCommandを指定してTable作成関数を呼び出し
            Dim dt As DataTable = GetDataTable(command, strSQL.ToString, dtParam)

            log.Info(CommonMdl.mdlCommandTextWithParameters)

            ' Exactly one row counts as locked. Zero rows, for example when no company has that
            ' id, show E0028, log the message and return False.
            If dt.Rows.Count <> 1 Then
                'メッセージ表示
                Call comMsg.DispMsg("E0028", _strDefaultFormText, "テーブルロック", "", "", "", "") 'ロック失敗
                log.Error(comMsg.GetMsg("E0028", "テーブルロック", "", "", "", ""))

                Return False
            End If

            Return True

        Catch ex As Exception
            comMsg.DispMsg("E0028", Me.Text, "会社マスタのロック", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False

        End Try
    End Function

    ''' <summary>
    ''' 入金マッチング一覧の取得
    ''' </summary>
    ''' <returns></returns>
    Private Function getMatchingList() As Boolean
        ' Fills dgvMatchingList with every import line whose NYUKIN_TARGET is 3, oldest import
        ' first. A second query per line looks for the payer's open invoices. Exactly one invoice
        ' group marks the row as a match, with target 4 when the amounts are equal and 3 when they
        ' differ. Any other count marks the row "対象なし". The function returns True on success; an
        ' exception shows a message and returns the default False.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim hikiotoshiGaku As Decimal = 0D
        Dim kingaku As Decimal = 0D
        Dim kensuu As Decimal = 0D

        Try
            Dim sbSQL As New System.Text.StringBuilder
            Dim dt As New DataTable
            Dim c As Integer = 0
            sbSQL.Append("SELECT ")
            sbSQL.Append("  a.IMP_DATE ")
            sbSQL.Append(" ,b.* ")
            sbSQL.Append("FROM ")
            sbSQL.Append(" T_IMP_NYUKIN a")
            sbSQL.Append(",T_IMP_NYUKINM b ")

            '２．入金取込データのステータスが入金マッチング対象(3)の取込データ
            sbSQL.Append("WHERE a.IMP_ID = b.IMP_ID ")
            ' Only lines still at target 3 are listed. NyukinSQL moves posted lines to 1 or 2,
            ' which is why they drop out when the list is reloaded.
            sbSQL.Append("  AND b.NYUKIN_TARGET = " & 3 & " ")
            sbSQL.Append("ORDER BY a.IMP_DATE ")
            ' The first query has no parameters, so an empty parameter table is passed.
            Dim dtKind As New DataTable
            dtKind = CommonMdl.CreateParamDataTable

            'ﾏｳｽｶｰｿﾙを待機にする
            Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            dt = CommonMdl.GetDataTable(sbSQL.ToString, dtKind)

            log.Info(CommonMdl.mdlCommandTextWithParameters)

            '一覧表にデータを表示する
            dgvMatchingList.Rows.Clear()

            ' The grid is enabled only when there is at least one line; an empty result leaves it
            ' disabled.
            If dt.Rows.Count > 0 Then
                dgvMatchingList.Enabled = True
            Else
                dgvMatchingList.Enabled = False
            End If

            For c = 0 To dt.Rows.Count - 1

                dgvMatchingList.Rows.Add()

                dgvMatchingList.Rows(c).Cells("colIMP_ID").Value = dt.Rows(c)("IMP_ID")
                dgvMatchingList.Rows(c).Cells("colIMP_SEQ_NO").Value = dt.Rows(c)("SEQ_NO")
                dgvMatchingList.Rows(c).Cells("colIMP_DATE").Value = Format(dt.Rows(c)("IMP_DATE"), "yyyy/MM/dd")
                ' Bank and branch names are joined with a single space into one cell.
                dgvMatchingList.Rows(c).Cells("colBANK_MEI").Value = dt.Rows(c)("BANK_MEI") & " " & dt.Rows(c)("BRANCH_MEI")
                dgvMatchingList.Rows(c).Cells("colSUMMARY").Value = dt.Rows(c)("FURIKOMIMEI_KANA")

                ' Only month and day are shown. NyukinSQL and setKazyoPara read the full deposit
                ' date kept in the cell's Tag.
                dgvMatchingList.Rows(c).Cells("colHIKIOTOSHI_DATE").Value = Format(DateTime.Parse(dt.Rows(c)("NYUKIN_DATE")), "MM/dd")
                dgvMatchingList.Rows(c).Cells("colHIKIOTOSHI_DATE").Tag = DateTime.Parse(dt.Rows(c)("NYUKIN_DATE")).Date
                ' The amount is shown with "#,0", so 1234567 is displayed as "1,234,567".
                ' setMeisaiData and setKazyoPara later read that display text back with
                ' Decimal.Parse, which accepts the thousands separators.
                hikiotoshiGaku = Decimal.Parse(dt.Rows(c)("KINGAKU"))
                dgvMatchingList.Rows(c).Cells("colHIKIOTOSHI_GAKU").Value = hikiotoshiGaku.ToString("#,0")

                ' Starts from the stored target, which is 3 here. The match check below overwrites
                ' it with 4 or 3.
                dgvMatchingList.Rows(c).Cells("colTAISHO").Value = dt.Rows(c)("NYUKIN_TARGET")

                sbSQL.Clear()
                sbSQL.Append("SELECT ")
                ' TOTAL is the open balance of each group: the sum of amounts plus the sum of tax
                ' minus the sum already paid. For example, an amount of 50,000 plus 5,000 tax with
                ' 10,000 paid gives 45,000.
                sbSQL.Append("  SUM(SEIKYU_GAKU) + SUM(ISNULL(TAX_GAKU,0)) - SUM(ISNULL(NYUKIN_GAKU,0)) AS TOTAL ")
                sbSQL.Append(" ,KYS_MEI ")
                sbSQL.Append(" ,T_SEIKYUM.SEIKYU_ID ")
                sbSQL.Append(" ,T_SEIKYU.SEIKYU_MONTH ")
                sbSQL.Append(" ,SEIKYUSAKI_ID ")
                sbSQL.Append(" ,KEIYAKU_ID ")
                sbSQL.Append(" ,KY_SEQ ")
                sbSQL.Append("  FROM ")
                sbSQL.Append("  T_SEIKYUM ")
                sbSQL.Append(" ,T_SEIKYU ")
                sbSQL.Append(" ,M_KYS  ")
                sbSQL.Append("WHERE ")
                sbSQL.Append("  T_SEIKYUM.SEIKYUSAKI_ID = M_KYS.KYS_ID")
                sbSQL.Append("  AND T_SEIKYU.SEIKYU_ID = T_SEIKYUM.SEIKYU_ID")
                ' Months are compared as "yyyy/MM" strings, which sort the same way as the months
                ' themselves. With the parameter set to the deposit month plus one, invoices up to
                ' the month after the deposit are included.
                sbSQL.Append("  AND FORMAT(SEIKYU_MONTH,'yyyy/MM') <= @SEIKYU_MONTH ")
                sbSQL.Append("  AND SEIKYUSAKI_ID ")
                sbSQL.Append("        IN ")
                sbSQL.Append("          (SELECT ")
                sbSQL.Append("             KYS_ID ")
                sbSQL.Append("            FROM ")
                sbSQL.Append("             M_KYS_SHOUGOU ")
                ' The payer is found through any M_KYS_SHOUGOU alias whose kana contains the
                ' transfer kana. insKysShougou adds such an alias after each posting, so later
                ' deposits from the same payer can be found by this query.
                sbSQL.Append("            WHERE SHOUGOU_MEI_KANA LIKE @SHOUGOU_MEI_KANA) ")
                ' This condition filters single lines before grouping, so fully paid lines are
                ' left out and TOTAL sums open lines only.
                sbSQL.Append("              AND SEIKYU_GAKU + ISNULL(TAX_GAKU,0) > ISNULL(NYUKIN_GAKU,0) ") '請求済(入金消込が0件)
                ' One result row is returned per invoice with its payer and contract. A payer with
                ' two open invoices returns two rows and is therefore treated as having no match.
                sbSQL.Append(" GROUP BY KYS_MEI,T_SEIKYUM.SEIKYU_ID,SEIKYUSAKI_ID,KEIYAKU_ID,KY_SEQ,SEIKYU_MONTH ")
                sbSQL.Append(" ORDER BY T_SEIKYU.SEIKYU_MONTH ")

                dtKind = Nothing
                dtKind = CommonMdl.CreateParamDataTable
                ' The kana is wrapped in % so that LIKE matches it anywhere in the alias.
                CommonMdl.AddParamDataTable(dtKind, "@SHOUGOU_MEI_KANA", SqlDbType.VarChar, "%" & dt.Rows(c)("FURIKOMIMEI_KANA").ToString & "%")
                ' The deposit date plus one month, in the same "yyyy/MM" form as the month filter.
                ' A deposit in month M therefore admits invoices up to month M+1.
                CommonMdl.AddParamDataTable(dtKind, "@SEIKYU_MONTH", SqlDbType.VarChar, Format(Convert.ToDateTime(dt.Rows(c)("NYUKIN_DATE")).AddMonths(1), "yyyy/MM"))
                'ﾏｳｽｶｰｿﾙを待機にする
                Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                Dim _dt As DataTable
                _dt = CommonMdl.GetDataTable(sbSQL.ToString, dtKind)
                log.Info(CommonMdl.mdlCommandTextWithParameters)

                ' Both zero and several candidates fall here. All invoice cells are blanked and
                ' colTAISHO keeps the stored target.
                If _dt.Rows.Count <> 1 Then
                    dgvMatchingList.Rows(c).Cells("colSHOGO").Value = "対象なし"
                    dgvMatchingList.Rows(c).Cells("colSEIKYU_MEI").Value = ""
                    dgvMatchingList.Rows(c).Cells("colSEIKYU_ID").Value = ""
                    dgvMatchingList.Rows(c).Cells("colSEQ_NO").Value = ""
                    dgvMatchingList.Rows(c).Cells("colSEIKYUSAKI_ID").Value = ""
                    dgvMatchingList.Rows(c).Cells("colKEIYAKU_ID").Value = ""
                    dgvMatchingList.Rows(c).Cells("colKY_SEQ").Value = ""

                    dgvMatchingList.Rows(c).Cells("colSEIKYU_GAKU_TOTAL").Value = ""
                    dgvMatchingList.Rows(c).Cells("colSEIKYUMONTH").Value = ""
                Else
                    ' An exact equality test on the two decimal amounts. A deposit of 45,000
                    ' against a TOTAL of 45,000 gets "金額一致" and target 4; a deposit of 45,001 gets
                    ' "金額不一致" and stays at 3.
                    If Decimal.Parse(dt.Rows(c)("KINGAKU")) = Decimal.Parse(_dt.Rows(0)("TOTAL")) Then
                        dgvMatchingList.Rows(c).Cells("colSHOGO").Value = "金額一致"
                        dgvMatchingList.Rows(c).Cells("colSEIKYU_MEI").Value = _dt.Rows(0)("KYS_MEI")
                        dgvMatchingList.Rows(c).Cells("colSEIKYU_ID").Value = _dt.Rows(0)("SEIKYU_ID")
                        ' A blank line number means the whole invoice. setdgvSeikyuList expands it
                        ' to the open lines, and NyukinSQL then posts it through chkSeikyu without
                        ' a line filter.
                        dgvMatchingList.Rows(c).Cells("colSEQ_NO").Value = ""
                        dgvMatchingList.Rows(c).Cells("colSEIKYUSAKI_ID").Value = _dt.Rows(0)("SEIKYUSAKI_ID")
                        dgvMatchingList.Rows(c).Cells("colKEIYAKU_ID").Value = _dt.Rows(0)("KEIYAKU_ID")
                        dgvMatchingList.Rows(c).Cells("colKY_SEQ").Value = _dt.Rows(0)("KY_SEQ")

                        dgvMatchingList.Rows(c).Cells("colTAISHO").Value = 4 '完全マッチ

                        dgvMatchingList.Rows(c).Cells("colSEIKYU_GAKU_TOTAL").Value = _dt.Rows(0)("TOTAL")
                        dgvMatchingList.Rows(c).Cells("colSEIKYUMONTH").Value = _dt.Rows(0)("SEIKYU_MONTH")
                    Else
                        dgvMatchingList.Rows(c).Cells("colSHOGO").Value = "金額不一致"
                        dgvMatchingList.Rows(c).Cells("colSEIKYU_MEI").Value = _dt.Rows(0)("KYS_MEI")
                        dgvMatchingList.Rows(c).Cells("colSEIKYU_ID").Value = _dt.Rows(0)("SEIKYU_ID")
                        dgvMatchingList.Rows(c).Cells("colSEQ_NO").Value = ""
                        dgvMatchingList.Rows(c).Cells("colSEIKYUSAKI_ID").Value = _dt.Rows(0)("SEIKYUSAKI_ID")
                        dgvMatchingList.Rows(c).Cells("colKEIYAKU_ID").Value = _dt.Rows(0)("KEIYAKU_ID")
                        dgvMatchingList.Rows(c).Cells("colKY_SEQ").Value = _dt.Rows(0)("KY_SEQ")

                        dgvMatchingList.Rows(c).Cells("colTAISHO").Value = 3

                        dgvMatchingList.Rows(c).Cells("colSEIKYU_GAKU_TOTAL").Value = _dt.Rows(0)("TOTAL")
                        dgvMatchingList.Rows(c).Cells("colSEIKYUMONTH").Value = _dt.Rows(0)("SEIKYU_MONTH")
                    End If
                End If


                ' Fills the chooser column with the magnifier glyph and sets the deposit kind
                ' combo to item id 2 for every row.
                dgvMatchingList.Rows(c).Cells("colSENTAKU").Value = "🔍"
                dgvMatchingList.Rows(c).Cells("colKBN_MEI").Value = 2


                ' The totals count every listed line, whether or not it matched, and are shown
                ' below the grid with "#,0".
                kingaku = kingaku + Decimal.Parse(dt.Rows(c)("KINGAKU"))
                kensuu = kensuu + Decimal.One

            Next

            lblInfo_02.Text = "金額:" & kingaku.ToString("#,0")
            lblInfo_03.Text = "件数:" & kensuu.ToString("#,0")


            ' Leaves no row selected, so the detail pane fills only after the user clicks a row.
            dgvMatchingList.ClearSelection()

            'ﾏｳｽｶｰｿﾙを元に戻す
            Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            Return True

        Catch ex As Exception
            ' Shows and logs the error and restores the cursor. The function then ends without a
            ' Return, so it yields the default False.
            MessageBox.Show(ex.Message)
            'エラーログ出力
            log.Error(ex.StackTrace)

            'ﾏｳｽｶｰｿﾙを元に戻す
            Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try

    End Function

#Region "請求リスト"

    ''' <summary>
    ''' 請求一覧の取得
    ''' </summary>
    ''' <returns></returns>
    Private Function getSeikyuM(lstSQL As List(Of String), lstSQL_M As List(Of String)) As DataTable
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim sbSQL As New System.Text.StringBuilder
        Dim dt As New DataTable
        Dim dtParam As DataTable = CreateParamDataTable()

        sbSQL.Append("SELECT ")
        sbSQL.Append(" FORMAT(SEIKYU_MONTH,'yyyy/MM') AS SEIKYU_MONTH,")
        sbSQL.Append(" NYUKIN_ITEM_MEI,")
        sbSQL.Append(" ISNULL(SEIKYU_GAKU,0) + ISNULL(TAX_GAKU,0) AS SEIKYU_GAKU,")
        sbSQL.Append(" M_NYUKIN_ITEM.NYUKIN_ITEM")
        sbSQL.Append(" FROM T_SEIKYU,T_SEIKYUM,M_NYUKIN_ITEM ")
        sbSQL.Append(" WHERE 0 = 0 ")
        If lstSQL_M.Count > 1 Then
            If lstSQL.Count >= 1 Then
                ' Builds the same id_line string on both sides of IN: CONVERT on the columns, and
                ' '+' on the two VarChar parameters of each pair.
                sbSQL.Append(" AND CONVERT(varchar,T_SEIKYUM.SEIKYU_ID)+'_'+CONVERT(varchar,T_SEIKYUM.SEQ_NO) IN ( ")
            End If
            For i As Integer = 0 To lstSQL.Count - 1
                If i = 0 Then
                    sbSQL.Append("@KEY_SEIKYU_ID_" & i & "+'_'+@KEY_SEQ_NO_" & i)
                Else
                    sbSQL.Append(",@KEY_SEIKYU_ID_" & i & "+'_'+@KEY_SEQ_NO_" & i)
                End If
                AddParamDataTable(dtParam, "@KEY_SEIKYU_ID_" & i, SqlDbType.VarChar, lstSQL(i))
                AddParamDataTable(dtParam, "@KEY_SEQ_NO_" & i, SqlDbType.VarChar, lstSQL_M(i))
            Next
            If sbSQL.Length > 0 Then
                sbSQL.Append(")")
            End If
        Else
            sbSQL.Append(" AND T_SEIKYUM.SEIKYU_ID = @SEIKYU_ID")
            sbSQL.Append(" AND T_SEIKYUM.SEQ_NO = @SEQ_NO")
            AddParamDataTable(dtParam, "@SEIKYU_ID", SqlDbType.Int, lstSQL(0))
            AddParamDataTable(dtParam, "@SEQ_NO", SqlDbType.SmallInt, lstSQL_M(0))
        End If

        sbSQL.Append("   AND T_SEIKYUM.NYUKIN_ITEM = M_NYUKIN_ITEM.NYUKIN_ITEM ")
        sbSQL.Append("   AND T_SEIKYU.SEIKYU_ID    = T_SEIKYUM.SEIKYU_ID ")
        sbSQL.Append("   AND T_SEIKYUM.DFG         = " & CommonConst.DFG_EFFECTIVE) 'dfg有効
        '固定資産税
        sbSQL.Append(" UNION ")
        sbSQL.Append("SELECT ")
        sbSQL.Append(" FORMAT(PAY_MONTH,'yyyy/MM') AS SEIKYU_MONTH,")
        sbSQL.Append(" NYUKIN_ITEM_MEI,")
        ' Negating before ISNULL turns a null amount into 0 rather than null, so a null in either
        ' column does not blank the row's sum.
        sbSQL.Append(" ISNULL(-PAY_GAKU,0) + ISNULL(-TAX_GAKU,0) As SEIKYU_GAKU,")
        sbSQL.Append(" NYUKIN_ITEM")
        sbSQL.Append(" FROM T_JISHA_PAY,M_NYUKIN_ITEM,T_SEIKYU ")
        ' The pay part filters on every invoice id in lstSQL, so a repeated id, as in an expanded
        ' list, only repeats a value inside the IN list.
        sbSQL.Append(" WHERE 0 = 0 AND SEIKYU_ID IN(")
        For i As Integer = 0 To lstSQL.Count - 1
            If i = 0 Then
                sbSQL.Append("@PAY_SEIKYU_ID_" & i)
            Else
                sbSQL.Append(",@PAY_SEIKYU_ID_" & i & "")
            End If
            AddParamDataTable(dtParam, "@PAY_SEIKYU_ID_" & i, SqlDbType.Int, lstSQL(i))
        Next
        If sbSQL.Length > 0 Then
            sbSQL.Append(")")
        End If

        sbSQL.Append("   And T_JISHA_PAY.PAY_ITEM   = M_NYUKIN_ITEM.NYUKIN_ITEM ")
        sbSQL.Append("   And T_JISHA_PAY.KEIYAKU_ID = T_SEIKYU.KEIYAKU_ID ")
        sbSQL.Append("   And T_JISHA_PAY.KY_SEQ     = T_SEIKYU.KY_SEQ ")
        ' Pay rows are tied to the invoice by formatted month rather than by exact date, together
        ' with the item, contract, contract sequence, PAY_KBN 100 and effective DFG.
        sbSQL.Append("   And FORMAT(T_JISHA_PAY.PAY_MONTH,'yyyy/MM')  = FORMAT(T_SEIKYU.SEIKYU_MONTH,'yyyy/MM') ")
        sbSQL.Append("   AND PAY_KBN = " & 100) 'pay_kbn=区画整理金以外
        sbSQL.Append("   AND T_JISHA_PAY.DFG = " & CommonConst.DFG_EFFECTIVE) 'dfg有効

        ' SEIKYU_MONTH here is the formatted alias shared by both halves of the UNION, so the
        ' result sorts by month and then by item.
        sbSQL.Append(" ORDER BY SEIKYU_MONTH,NYUKIN_ITEM")
        dt = CommonMdl.GetDataTable(sbSQL.ToString(), dtParam)

        ' Unlike the other queries, this logs the SQL text with parameter names rather than the
        ' expanded command text.
        log.Info(sbSQL.ToString())
        Return dt

    End Function
    ''' <summary>
    ''' Shows the building name and room number of the first row found for the given invoice ids,
    ''' reaching them through the contract with left joins. An empty result makes Rows(0) throw, and
    ''' setdgvSeikyuList's Catch then empties the pane and shows the message.
    ''' </summary>
    Private Sub getSeikyu(lstSQL As List(Of String))
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim sbSQL As New System.Text.StringBuilder
        Dim dt As New DataTable
        Dim dtParam As DataTable = CreateParamDataTable()

        sbSQL.Append("SELECT ")
        sbSQL.Append(" BUKKEN_MEI,")
        sbSQL.Append(" ROOM_NO ")
        sbSQL.Append(" FROM T_SEIKYU ")
        sbSQL.Append(" INNER JOIN T_KEIYAKU ON T_SEIKYU.KEIYAKU_ID = T_KEIYAKU.KEIYAKU_ID")
        sbSQL.Append("       LEFT JOIN T_BUKKEN ON T_KEIYAKU.BUKKEN_ID = T_BUKKEN.BUKKEN_ID ")
        sbSQL.Append("       LEFT JOIN T_ROOM   ON T_KEIYAKU.ROOM_ID   = T_ROOM.ROOM_ID AND T_BUKKEN.BUKKEN_ID = T_ROOM.BUKKEN_ID")
        sbSQL.Append(" WHERE 0 = 0 ")
        For i As Integer = 0 To lstSQL.Count - 1
            If i = 0 Then
                sbSQL.Append(" AND SEIKYU_ID IN (@SEIKYU_ID_" & i & "")
                ' The first id is parsed to Integer before it is added, while the later ids are
                ' passed as strings; all of them are SqlDbType.Int parameters.
                AddParamDataTable(dtParam, "@SEIKYU_ID_" & i, SqlDbType.Int, Integer.Parse(lstSQL(i)))
            Else
                sbSQL.Append(",@SEIKYU_ID_" & i & "")
                AddParamDataTable(dtParam, "@SEIKYU_ID_" & i, SqlDbType.Int, lstSQL(i))
            End If
        Next
        If sbSQL.Length > 0 Then
            sbSQL.Append(")")
        End If

        dt = CommonMdl.GetDataTable(sbSQL.ToString(), dtParam)
        log.Info(CommonMdl.mdlCommandTextWithParameters)

        txtBUKKEN_MEI.Text = dt.Rows(0)("BUKKEN_MEI")
        txtROOM_NO.Text = dt.Rows(0)("ROOM_NO")
    End Sub

    ''' <summary>
    ''' Returns two parallel lists, invoice ids and line numbers, for the open lines of one invoice
    ''' in line order. An invoice with no open lines gives two empty lists. A non-numeric id makes
    ''' Integer.Parse throw.
    ''' </summary>
    Private Function getSeikyumSeqNo(pSeikyuId As String) As Tuple(Of List(Of String), List(Of String))
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim sbSQL As New System.Text.StringBuilder
        Dim dtParm As DataTable
        Dim dt As DataTable

        Dim lstSeikyuId As List(Of String) = New List(Of String)
        Dim lstSeikyuM_SEQ_NO As List(Of String) = New List(Of String)

        sbSQL.Append("SELECT ")
        sbSQL.Append(" a.SEIKYU_ID")
        sbSQL.Append(" , a.SEQ_NO")
        sbSQL.Append(" FROM T_SEIKYUM a ,T_SEIKYU b ")
        sbSQL.Append("WHERE ")
        sbSQL.Append("  b.SEIKYU_ID = @SEIKYU_ID")
        sbSQL.Append("  AND b.SEIKYU_ID = a.SEIKYU_ID")
        sbSQL.Append("  AND a.SEIKYU_GAKU + ISNULL(a.TAX_GAKU,0) > ISNULL(a.NYUKIN_GAKU,0) ") '請求済(入金消込が0件)
        sbSQL.Append(" ORDER BY a.SEIKYU_ID, a.SEQ_NO ")
        dtParm = CreateParamDataTable()
        AddParamDataTable(dtParm, "@SEIKYU_ID", SqlDbType.Int, Integer.Parse(pSeikyuId))

        dt = CommonMdl.GetDataTable(sbSQL.ToString(), dtParm)
        log.Info(CommonMdl.mdlCommandTextWithParameters)

        If dt.Rows.Count > 0 Then
            For i As Integer = 0 To dt.Rows.Count - 1
                lstSeikyuId.Add(dt.Rows(i)("SEIKYU_ID").ToString)
                lstSeikyuM_SEQ_NO.Add(dt.Rows(i)("SEQ_NO").ToString)
            Next
        End If

        Return Tuple.Create(lstSeikyuId, lstSeikyuM_SEQ_NO)

    End Function
    ''' <summary>
    ''' リストクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub dgvMatchingList_Click(sender As Object, e As EventArgs) Handles dgvMatchingList.Click
        '請求明細を表示する
        Call setdgvSeikyuList()
    End Sub

    ''' <summary>
    ''' 請求明細表示
    ''' </summary>
    Private Sub setdgvSeikyuList()

        ' Fills the detail pane for the current row. A row without colSEIKYU_ID empties the pane
        ' and disables it. On an exception the pane is emptied and the message is shown.
        Try
            ' The current row is read through CurrentRow.Index. With no current row this throws,
            ' and the Catch below handles it.
            If Not String.IsNullOrEmpty(com.FncConvEmpty(dgvMatchingList.Rows(dgvMatchingList.CurrentRow.Index).Cells("colSEIKYU_ID").Value)) Then
                Dim strLstSeiid As New List(Of String)
                Dim strLstSeiseq As New List(Of String)
                Dim lsStrTuple = New List(Of String)()
                Dim lsStrTupleM = New List(Of String)()
                Dim strSeiid As String = ""
                Dim strSeiseq As String = ""


                ' colSEIKYU_ID comes in three forms. A comma list comes from the sub form, paired
                ' with the same number of entries in colSEQ_NO. A single id with a blank line
                ' number comes from the automatic match. A single id with a line number selects
                ' one line.
                Dim strSeiidAll As String = dgvMatchingList.Rows(dgvMatchingList.CurrentRow.Index).Cells("colSEIKYU_ID").Value
                Dim strSeiseqAll As String = dgvMatchingList.Rows(dgvMatchingList.CurrentRow.Index).Cells("colSEQ_NO").Value

                ' The lists are split pairwise, so "101,101" with "1,3" gives (101,1) and (101,3).
                ' Fewer line numbers than ids makes strAllseqs(i) throw, and the Catch empties the
                ' pane.
                If strSeiidAll.Contains(",") Then
                    Dim strAllids As String() = Split(strSeiidAll, ",")
                    Dim strAllseqs As String() = Split(strSeiseqAll, ",")

                    For i As Integer = 0 To strAllids.Length - 1
                        strLstSeiid.Add(strAllids(i))
                        strLstSeiseq.Add(strAllseqs(i))
                    Next

                Else
                    'seqが複数の場合は、請求はid単位になっるが、それを考慮していない
                    If String.IsNullOrWhiteSpace(strSeiseqAll) Then
                        Dim seikyuM = getSeikyumSeqNo(strSeiidAll)


                        For Each itmSeiid As String In seikyuM.Item1
                            strLstSeiid.Add(itmSeiid)
                            If String.IsNullOrWhiteSpace(strSeiid) Then
                                strSeiid = itmSeiid
                            Else
                                strSeiid = strSeiid & "," & itmSeiid

                            End If
                        Next
                        ' The id is repeated once per line so that the two comma strings stay
                        ' parallel for SaveDataCheck and NyukinSQL.
                        strSeiidAll = strSeiid

                        For Each itmSeiseq As String In seikyuM.Item2
                            strLstSeiseq.Add(itmSeiseq)
                            If String.IsNullOrWhiteSpace(strSeiseq) Then
                                strSeiseq = itmSeiseq
                            Else
                                strSeiseq = strSeiseq & "," & itmSeiseq
                            End If
                        Next

                        strSeiseqAll = strSeiseq


                    Else
                        strLstSeiid.Add(strSeiidAll)
                        strLstSeiseq.Add(strSeiseqAll)
                    End If

                End If

                '請求情報
                Call getSeikyu(strLstSeiid)
                '請求明細
                dgvSeikyuList.DataSource = getSeikyuM(strLstSeiid, strLstSeiseq)

                ' Stores the expanded strings, so the column 9 click passes concrete id and line
                ' pairs to the sub form.
                _strSeikyuId = strSeiidAll
                _strSeqNo = strSeiseqAll

                Call dgvSeikyuList.ClearSelection()

                ' The detail grid is enabled only after both queries and the binding have
                ' succeeded.
                dgvSeikyuList.Enabled = True
            Else
                ' Empties the bound table in place and rebinds it, so the columns stay while the
                ' rows go.
                Dim dt As DataTable = dgvSeikyuList.DataSource
                CommonMdl.ClearDataGridList(dt)
                dgvSeikyuList.DataSource = dt

                txtBUKKEN_MEI.Text = ""
                txtROOM_NO.Text = ""

                _strSeikyuId = Nothing
                _strSeqNo = Nothing

                dgvSeikyuList.Enabled = False

            End If
        Catch ex As Exception
            _strSeikyuId = Nothing
            _strSeqNo = Nothing
            Dim dtErr As DataTable = dgvSeikyuList.DataSource
            CommonMdl.ClearDataGridList(dtErr)
            dgvSeikyuList.DataSource = dtErr
            txtBUKKEN_MEI.Text = ""
            txtROOM_NO.Text = ""
            dgvSeikyuList.Enabled = False
            MessageBox.Show(ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' セルクリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub dgvMatchingList_CellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvMatchingList.CellContentClick
        ' Only a click in column index 9 opens the sub form. The current row and cell are read
        ' before any other work.
        Dim dgvClickCell As DataGridViewCell = dgvMatchingList.CurrentCell
        Dim dgvClickRow As DataGridViewRow = dgvMatchingList.CurrentRow

        If dgvClickCell.ColumnIndex = 9 Then
            'ポップアップオプション
            '請求先マスタが存在している場合
            If Not String.IsNullOrEmpty(dgvMatchingList.Rows(dgvMatchingList.CurrentRow.Index).Cells("colSEIKYUSAKI_ID").Value) Then
                ' With a payer id, the sub form gets the id, a blank summary and the invoice
                ' month. Without one, it gets the cell value and the transfer kana from colSUMMARY
                ' with a blank month. Both calls pass the row index and the last stored id and
                ' line strings, so the sub form can write back through setMeisaiData.
                Dim frmSub As New frmNyukinMaching_Sub(Me, dgvClickRow.Index, dgvMatchingList.Rows(dgvMatchingList.CurrentRow.Index).Cells("colSEIKYUSAKI_ID").Value, "", dgvMatchingList.Rows(dgvMatchingList.CurrentRow.Index).Cells("colSEIKYUMONTH").Value, _strSeikyuId, _strSeqNo)
                frmSub.Owner = Me
                frmSub.Show()
            Else
                '手数料特殊（請求先マスタがない場合）
                Dim frmSub As New frmNyukinMaching_Sub(Me, dgvClickRow.Index, dgvMatchingList.Rows(dgvMatchingList.CurrentRow.Index).Cells("colSEIKYUSAKI_ID").Value, dgvMatchingList.Rows(dgvMatchingList.CurrentRow.Index).Cells("colSUMMARY").Value.ToString(), "", _strSeikyuId, _strSeqNo)
                frmSub.Owner = Me
                frmSub.Show()
            End If

            ' Disables this form while the modeless sub form, owned by this form, is open.
            Me.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' サブフォームからの呼び出し
    ''' </summary>
    ''' <param name="_intRow"></param>
    ''' <param name="_strSEIKYU_MEI"></param>
    ''' <param name="_strSEIKYU_ID"></param>
    ''' <param name="_strSEQ_NO"></param>
    ''' <param name="_strSekyugaku"></param>
    Public Sub setMeisaiData(ByVal _intRow As Integer, _
                             ByVal _strSEIKYU_MEI As String, _
                             ByVal _strSEIKYU_ID As String, _
                             ByVal _strSEQ_NO As String, _
                             ByVal _strSekyugaku As String, _
                             ByVal _strSekyusakiid As String)

        ' Writes the chosen invoice back into row _intRow. The id and line strings may be comma
        ' lists and must stay parallel. The row is set to target 4 whatever the amounts are, and
        ' the detail pane is refreshed at the end.
        dgvMatchingList.Rows(_intRow).Cells("colSEIKYU_MEI").Value = _strSEIKYU_MEI
        dgvMatchingList.Rows(_intRow).Cells("colSEIKYU_ID").Value = _strSEIKYU_ID
        dgvMatchingList.Rows(_intRow).Cells("colSEQ_NO").Value = _strSEQ_NO

        ' A blank amount blanks the total cell and leaves the colSHOGO label as it was.
        If Not String.IsNullOrWhiteSpace(_strSekyugaku) Then

            dgvMatchingList.Rows(_intRow).Cells("colSEIKYU_GAKU_TOTAL").Value = Format(Decimal.Parse(_strSekyugaku), "#,0")

            Dim _wkSeikyuGaku As Decimal = Decimal.Parse(_strSekyugaku)
            Dim _wkHikiotoshiGaku As Decimal

            If Not String.IsNullOrWhiteSpace(dgvMatchingList.Rows(_intRow).Cells("colHIKIOTOSHI_GAKU").Value) Then

                ' Parses the displayed deposit amount, separators included. "45,000" becomes
                ' 45000, so a chosen amount of "45000" compares equal and the row gets "金額一致".
                _wkHikiotoshiGaku = Decimal.Parse(dgvMatchingList.Rows(_intRow).Cells("colHIKIOTOSHI_GAKU").Value)

                Select Case _wkSeikyuGaku.CompareTo(_wkHikiotoshiGaku)
                    Case 0
                        '金額一致
                        dgvMatchingList.Rows(_intRow).Cells("colSHOGO").Value = "金額一致"
                    Case Else
                        '金額不一致
                        dgvMatchingList.Rows(_intRow).Cells("colSHOGO").Value = "金額不一致"
                End Select

            End If

        Else
            dgvMatchingList.Rows(_intRow).Cells("colSEIKYU_GAKU_TOTAL").Value = ""
        End If


        dgvMatchingList.Rows(_intRow).Cells("colSEIKYUSAKI_ID").Value = _strSekyusakiid
        ' Target 4 marks the row for posting even when the amounts differ. NyukinSQL then creates
        ' a surplus row when the deposit is larger than the invoice total.
        dgvMatchingList.Rows(_intRow).Cells("colTAISHO").Value = 4

        ' Refreshes the detail pane for the current row, which may be a different row from
        ' _intRow.
        Call setdgvSeikyuList()


    End Sub

#End Region

#Region "入金処理"

    ''' <summary>
    ''' 入金処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnNyukin_Click(sender As Object, e As EventArgs) Handles btnNyukin.Click
        ' Runs one posting pass: the Q0001 confirmation (No cancels), SaveDataCheck, a start entry
        ' in the operation log, NyukinSQL, a result message, an end entry in the operation log and
        ' a full reload. Any exception along the way is shown in a message box.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Sets up the custom log again before the posting run writes to it.
        CommonMdl.CreateCustomLog(_log4netLogName)

        Try
            If comMsg.DispMsg("Q0001", _strDefaultFormText, "", "", "", "", "") = MsgBoxResult.No Then
                Exit Sub
            End If

            '対象チェック
            If Not SaveDataCheck() Then
                Exit Sub
            End If

            '操作ログ(実行)処理
            If Not CommonMdl.FuncOperationLog(CommonMdl.CreateOperationLog(0, Me.Text, Me.btnNyukin.Text & "を開始しました")) Then
                ' A failed operation-log write only shows E0001; posting still goes ahead.
                comMsg.DispMsg("E0001", Me.Text, "操作ログ", "", "", "", "")
            End If

            '処理実行
            Select Case NyukinSQL()
                ' NyukinSQL returns 0 after a commit and 9 for every failure. 9 shows E0028 and
                ' writes an abnormal-end entry to the operation log.
                Case 0
                    comMsg.DispMsg("I0002", Me.Text, Me.Text, "", "", "", "") '正常終了
                Case 9 'FS9:ロック失敗
                    comMsg.DispMsg("E0028", Me.Text, Me.Text, "", "", "", "")
                    '異常終了の場合の操作ログ
                    If Not CommonMdl.FuncOperationLog(CommonMdl.CreateOperationLog(2, Me.Text, "異常終了：" & Me.Text & Me.btnNyukin.Text & "が異常終了しました")) Then
                        comMsg.DispMsg("E0001", Me.Text, "操作ログ", "", "", "", "")
                    End If
            End Select

            '操作ログ(終了)処理
            If Not CommonMdl.FuncOperationLog(CommonMdl.CreateOperationLog(0, Me.Text, Me.btnNyukin.Text & "を終了しました")) Then
                comMsg.DispMsg("E0001", Me.Text, "操作ログ", "", "", "", "")
            End If

            ' Reruns Load, which re-reads the list. Lines that were moved to target 1 or 2 no
            ' longer meet the target 3 filter and leave the grid.
            Call frmNyukinMaching_Load(sender, e)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Checks every row at target 4 before posting. A row without a deposit kind stops the check
    ''' with E0002 and selects that row. For each invoice of a row, invoices that already carry
    ''' payments (a summed NYUKIN_GAKU other than 0) raise Q0101 with the payer name and invoice
    ''' month, and Cancel stops the check. A null colTAISHO value throws, and btnNyukin_Click's
    ''' Catch handles it.
    ''' </summary>
    Private Function SaveDataCheck() As Boolean
        Dim strTaisyo As String
        Dim strSeikyuId As String()
        Dim strSeikyuSeqNo As String()


        For i As Integer = 0 To dgvMatchingList.Rows.Count - 1

            ' Targets are compared as text, so the cell value and NYUKIN_TARGET_4 are both
            ' converted with ToString.
            strTaisyo = dgvMatchingList.Rows(i).Cells("colTAISHO").Value.ToString()

            If strTaisyo.Equals(CommonConst.NYUKIN_TARGET_4.ToString) Then
                '入金区分
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvMatchingList.Rows(i).Cells("colKBN_MEI").Value)) Then
                    comMsg.DispMsg("E0002", Text, "入金区分", "", "", "", "")
                    dgvMatchingList.Rows(i).Selected = True
                    Return False
                End If

                If Not String.IsNullOrWhiteSpace(dgvMatchingList.Rows(i).Cells("colSEIKYU_ID").Value) Then
                    ' Splits the parallel lists. A single id with a blank line number gives one id
                    ' and one empty line entry.
                    strSeikyuId = Split(dgvMatchingList.Rows(i).Cells("colSEIKYU_ID").Value.ToString(), ",")
                    strSeikyuSeqNo = Split(dgvMatchingList.Rows(i).Cells("colSEQ_NO").Value.ToString(), ",")

                    For iSeikyuId As Integer = 0 To strSeikyuId.Length - 1
                        Dim sbSQL As New System.Text.StringBuilder
                        sbSQL.Append("SELECT KYS_MEI,SEIKYU_DATE ")
                        sbSQL.Append(",SUM(ISNULL(NYUKIN_GAKU,0)) ")
                        sbSQL.Append(" FROM T_SEIKYU,T_SEIKYUM LEFT JOIN M_KYS ON T_SEIKYUM.SEIKYUSAKI_ID = M_KYS.KYS_ID ")
                        sbSQL.Append("WHERE T_SEIKYUM.SEIKYU_ID = @SEIKYU_ID ")
                        'seq単位
                        If strSeikyuSeqNo.Length > 1 Then
                            sbSQL.Append("  AND T_SEIKYUM.SEQ_NO = @SEQ_NO ")
                        End If
                        sbSQL.Append("  AND T_SEIKYUM.SEIKYU_ID = T_SEIKYU.SEIKYU_ID ")
                        sbSQL.Append("  GROUP BY KYS_MEI,SEIKYU_DATE ")
                        sbSQL.Append("  HAVING SUM(ISNULL(NYUKIN_GAKU,0)) <> 0 ")

                        Dim dtParam As DataTable
                        dtParam = CreateParamDataTable
                        AddParamDataTable(dtParam, "@SEIKYU_ID", SqlDbType.Int, Integer.Parse(strSeikyuId(iSeikyuId)))
                        'seq単位
                        If strSeikyuSeqNo.Length > 1 Then
                            AddParamDataTable(dtParam, "@SEQ_NO", SqlDbType.SmallInt, Integer.Parse(strSeikyuSeqNo(iSeikyuId)))
                        End If
                        Dim dt As DataTable
                        dt = GetDataTable(sbSQL.ToString, dtParam)

                        If CommonMdl.csLog4NetLvl.Equals("DEBUG") Then
                            Dim logerror As log4net.ILog
                            logerror = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
                            logerror.Info(CommonMdl.mdlCommandTextWithParameters)
                        End If

                        For i2 As Integer = 0 To dt.Rows.Count - 1
                            ' One question is asked per payer and invoice-date group that already
                            ' has payments. Only Cancel stops the check; any other answer moves
                            ' on.
                            If comMsg.DispMsg("Q0101", _strDefaultFormText, dt.Rows(i2)("KYS_MEI"), Format(dt.Rows(i2)("SEIKYU_DATE"), "yyyy/MM"), "", "", "") = MsgBoxResult.Cancel Then
                                Return False
                            End If
                        Next


                    Next
                End If

            End If

        Next

        ' Reached only when no row failed the kind check and the user cancelled no question.
        Return True


    End Function

    ''' <summary>
    ''' データテーブル1生成
    ''' </summary>
    ''' <returns></returns>
    Private Function makeDatatable() As DataTable
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim dt As DataTable
        dt = New DataTable

        Try
            dt.Columns.Add("SEIKYU_ID")
            dt.Columns.Add("SEIKYU_SEQ_NO")
            dt.Columns.Add("SEIKYUSAKI_ID")
            dt.Columns.Add("KINGAKU")
            dt.Columns.Add("TAX_GAKU")
            dt.Columns.Add("MISHU")
            dt.Columns.Add("NYUKIN_GAKU")
            dt.Columns.Add("NYUKIN_ID")
            dt.Columns.Add("NYUKIN_SEQ")
            dt.Columns.Add("NYUKIN_ITEM")
            dt.Columns.Add("KEIYAKU_ID")
            dt.Columns.Add("KY_SEQ")


            dt.Columns.Add("DFG")
            dt.Columns.Add("CREATEID")
            dt.Columns.Add("CREATEDATE", GetType(DateTime))
            dt.Columns.Add("UPDATEID")
            dt.Columns.Add("UPDATETIME", GetType(DateTime))
            dt.Columns.Add("TIMEOUT")

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace.ToString())
        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Appends a copy of dt's first row to pDt and returns pDt. Only the invoice and payment
    ''' columns are copied; DFG, the audit columns and TIMEOUT stay null. On an error the message is
    ''' shown and logged and pDt is returned without the new row.
    ''' </summary>
    Private Function setPara(pDt As DataTable, dt As DataTable) As DataTable
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim dr As DataRow
            dr = pDt.NewRow

            dr("SEIKYU_ID") = dt.Rows(0)("SEIKYU_ID")
            dr("SEIKYU_SEQ_NO") = dt.Rows(0)("SEIKYU_SEQ_NO")
            dr("SEIKYUSAKI_ID") = dt.Rows(0)("SEIKYUSAKI_ID")
            dr("KINGAKU") = dt.Rows(0)("KINGAKU")
            dr("TAX_GAKU") = dt.Rows(0)("TAX_GAKU")
            dr("NYUKIN_GAKU") = dt.Rows(0)("NYUKIN_GAKU")
            dr("NYUKIN_ID") = dt.Rows(0)("NYUKIN_ID")
            dr("NYUKIN_SEQ") = dt.Rows(0)("NYUKIN_SEQ")
            dr("NYUKIN_ITEM") = dt.Rows(0)("NYUKIN_ITEM")
            dr("KEIYAKU_ID") = dt.Rows(0)("KEIYAKU_ID")
            dr("KY_SEQ") = dt.Rows(0)("KY_SEQ")
            dr("MISHU") = dt.Rows(0)("MISHU")
            pDt.Rows.Add(dr)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace.ToString())
        End Try

        Return pDt

    End Function

    ''' <summary>
    ''' 過剰金データテーブル生成
    ''' </summary>
    ''' <returns></returns>
    Private Function setKazyoPara(command As SqlClient.SqlCommand, _dr As DataGridViewRow, _NyukinId As String, _createDate As DateTime, _strTimeout As String) As DataTable
        ' Builds the one-row surplus table for a grid row. It takes the row's first invoice id and
        ' line, reads the contract, building and room of that line for the payer inside the
        ' posting transaction, and records the surplus against the payer with the deposit date,
        ' deposit kind, user, timestamp and timeout.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim dt As DataTable
        dt = New DataTable

        dt.Columns.Add("SURPLUS_ID")
        dt.Columns.Add("SURPLUS_DATE", GetType(DateTime))
        dt.Columns.Add("NYUKIN_ITEM")
        dt.Columns.Add("NYUKIN_KBN")
        dt.Columns.Add("SURPLUS_GAKU")
        dt.Columns.Add("SURPLUS_TARGET")
        dt.Columns.Add("SURPLUS_TARGET_ID")
        dt.Columns.Add("BUKKEN_ID")
        dt.Columns.Add("ROOM_ID")
        dt.Columns.Add("KEIYAKU_ID")
        dt.Columns.Add("KY_SEQ")
        dt.Columns.Add("SURPLUS_TANTO_ID")
        dt.Columns.Add("BIKO")
        dt.Columns.Add("NYUKIN_ID")
        dt.Columns.Add("CREATEID")
        dt.Columns.Add("CREATEDATE", GetType(DateTime))
        dt.Columns.Add("UPDATEID")
        dt.Columns.Add("UPDATETIME", GetType(DateTime))
        dt.Columns.Add("TIMEOUT")

        Dim dtSeikyu As DataTable
        Dim strSeikyuId As String = ""
        Dim strSeikyumSeqNo As String = ""

        If Not _dr.Cells("colSEIKYU_ID").Value.ToString.Contains(",") Then
            strSeikyuId = _dr.Cells("colSEIKYU_ID").Value
            strSeikyumSeqNo = _dr.Cells("colSEQ_NO").Value
        Else
            Dim strSeikyuIds As String() = Split(_dr.Cells("colSEIKYU_ID").Value.ToString, ",")
            Dim strSeikyumSeqNos As String() = Split(_dr.Cells("colSEQ_NO").Value.ToString, ",")

            For iSeikyu As Integer = 0 To strSeikyuIds.Length - 1
                strSeikyuId = strSeikyuIds(iSeikyu)
                strSeikyumSeqNo = strSeikyumSeqNos(iSeikyu)
                ' Leaves the loop on its first pass, so only the first pair of a comma list is
                ' used.
                Exit For
            Next
        End If
        '請求から最新の物件部屋で過剰金管理にデータ作成
        Dim sbSQL As New StringBuilder
        sbSQL.Append("SELECT ")
        sbSQL.Append("       T_KEIYAKU.KEIYAKU_ID,")
        sbSQL.Append("       T_KEIYAKU.KY_SEQ,")
        sbSQL.Append("       BUKKEN_ID,")
        sbSQL.Append("       ROOM_ID ")
        sbSQL.Append("  FROM T_SEIKYU ")
        sbSQL.Append("     , T_SEIKYUM ")
        sbSQL.Append("     , T_KEIYAKU ")
        sbSQL.Append(" WHERE 0 = 0 ")
        ' A blank id or line number drops that filter. The lookup then matches any invoice line of
        ' the payer, and Rows(0) takes the first one returned.
        If Not String.IsNullOrWhiteSpace(strSeikyuId) Then
            sbSQL.Append("   AND T_SEIKYUM.SEIKYU_ID = @SEIKYU_ID ")
        End If
        If Not String.IsNullOrWhiteSpace(strSeikyumSeqNo) Then
            sbSQL.Append("   AND T_SEIKYUM.SEQ_NO    = @SEQ_NO ")
        End If
        sbSQL.Append("   AND T_SEIKYUM.SEIKYUSAKI_ID = @SEIKYUSAKI_ID ")
        sbSQL.Append("   AND T_SEIKYU.SEIKYU_ID  = T_SEIKYUM.SEIKYU_ID ")
        sbSQL.Append("   AND T_SEIKYU.KEIYAKU_ID = T_KEIYAKU.KEIYAKU_ID ")
        sbSQL.Append("   AND T_SEIKYU.KY_SEQ     = T_KEIYAKU.KY_SEQ ")

        Dim dtSQlParam As DataTable
        dtSQlParam = CreateParamDataTable()
        If Not String.IsNullOrWhiteSpace(strSeikyuId) Then
            AddParamDataTable(dtSQlParam, "@SEIKYU_ID", SqlDbType.Int, Integer.Parse(strSeikyuId))
        End If
        If Not String.IsNullOrWhiteSpace(strSeikyumSeqNo) Then
            AddParamDataTable(dtSQlParam, "@SEQ_NO", SqlDbType.SmallInt, Integer.Parse(strSeikyumSeqNo))
        End If
        AddParamDataTable(dtSQlParam, "@SEIKYUSAKI_ID", SqlDbType.Int, Integer.Parse(_dr.Cells("colSEIKYUSAKI_ID").Value))
        dtSeikyu = CommonMdl.GetDataTable(command, sbSQL.ToString, dtSQlParam)
        log.Info(CommonMdl.mdlCommandTextWithParameters)
        '過剰金

        Dim rw As DataRow
        rw = dt.NewRow

        rw("SURPLUS_ID") = ""
        ' The deposit's own date, kept in the cell's Tag.
        rw("SURPLUS_DATE") = CDate(_dr.Cells("colHIKIOTOSHI_DATE").Tag)
        ' The item code 6920 and, below, the surplus target 100 are fixed values stored as
        ' strings.
        rw("NYUKIN_ITEM") = (6920).ToString
        rw("NYUKIN_KBN") = _dr.Cells("colKBN_MEI").Value
        ' The absolute difference between the deposit and the invoice total. A deposit of 50,000
        ' against a total of 45,000 gives 5,000.
        rw("SURPLUS_GAKU") = Math.Abs(Decimal.Parse(_dr.Cells("colHIKIOTOSHI_GAKU").Value) - Decimal.Parse(_dr.Cells("colSEIKYU_GAKU_TOTAL").Value))
        rw("SURPLUS_TARGET") = (100).ToString
        rw("SURPLUS_TARGET_ID") = _dr.Cells("colSEIKYUSAKI_ID").Value
        rw("BUKKEN_ID") = dtSeikyu.Rows(0)("BUKKEN_ID")
        rw("ROOM_ID") = dtSeikyu.Rows(0)("ROOM_ID")
        rw("KEIYAKU_ID") = dtSeikyu.Rows(0)("KEIYAKU_ID")
        rw("KY_SEQ") = dtSeikyu.Rows(0)("KY_SEQ")
        rw("SURPLUS_TANTO_ID") = CommonMdl.sLoginInfo.LoginUserID
        rw("BIKO") = ""
        rw("NYUKIN_ID") = _NyukinId
        rw("CREATEID") = CommonMdl.sLoginInfo.LoginUserID
        rw("CREATEDATE") = _createDate
        rw("UPDATEID") = CommonMdl.sLoginInfo.LoginUserID
        rw("UPDATETIME") = _createDate
        rw("TIMEOUT") = _strTimeout

        dt.Rows.Add(rw)


        Return dt

    End Function

    ''' <summary>
    ''' Posts every grid row inside one transaction on the shared connection. bCheck gates each
    ''' step, so after the first failure the remaining steps are skipped while the loop runs on, and
    ''' the end result is a Rollback. Target 4 rows create payments, plus a surplus when the deposit
    ''' is higher than the invoice total, a payer alias and updates to the import tables. Target 2
    ''' rows only update the import tables, and any other target is left untouched. It returns 0
    ''' after a commit; a connection failure, a rollback or an exception returns 9.
    ''' </summary>
    Private Function NyukinSQL() As Integer
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim strTimeout As String

        ' One timestamp is used for every row written in this run.
        Dim createDate As DateTime = com.GetDateTime()
        Dim bCheck As Boolean = True
        Dim dtSumSeikyu As DataTable
        Dim returnResult As New CommonStruct.NyukinResult

        Try
            '共通処理：DB接続文字列取得
            If Not ConnectionSet(Nothing) Then
                '接続失敗
                Return 9
            End If
            'DBコマンドタイムアウト値を取得する
            strTimeout = GetDBCommandTimeOutSet()

            Using command As New SqlClient.SqlCommand()
                Dim tran As SqlClient.SqlTransaction = Con.BeginTransaction()
                command.Connection = Con
                command.Transaction = tran


                For i As Integer = 0 To dgvMatchingList.Rows.Count - 1
                    Dim strTaisyo As String

                    strTaisyo = dgvMatchingList.Rows(i).Cells("colTAISHO").Value.ToString()

                    If strTaisyo.Equals(CommonConst.NYUKIN_TARGET_4.ToString) Then

                        If Not String.IsNullOrWhiteSpace(dgvMatchingList.Rows(i).Cells("colSEIKYU_ID").Value) Then
                            Dim dtNyukin As DataTable

                            ' A blank line number means the whole invoice, from the automatic
                            ' match. A filled line number holds the comma lists written by the sub
                            ' form.
                            If String.IsNullOrWhiteSpace(dgvMatchingList.Rows(i).Cells("colSEQ_NO").Value) Then

                                ' Reads every effective line of the invoice. Because chkSeikyu
                                ' left-joins T_NYUKINM, a line with several payment rows appears
                                ' once per payment row.
                                dtNyukin = chkSeikyu(command, dgvMatchingList.Rows(i).Cells("colSEIKYU_ID").Value, "")

                                If bCheck Then
                                    '入金データ生成
                                    '入金日(取込データの入金日をセット)
                                    Dim dtmNyukinDt As Date = CDate(dgvMatchingList.Rows(i).Cells("colHIKIOTOSHI_DATE").Tag)
                                    ' Passes the deposit date from the Tag, the kind from
                                    ' colKBN_MEI and mode 1; the per-line branch below passes 0.
                                    ' The returned payment id is later linked to the surplus row.
                                    returnResult = com.fncNyukin(command, dtNyukin, dtmNyukinDt, dgvMatchingList.Rows(i).Cells("colKBN_MEI").Value, 1, createDate, strTimeout, "", dgvMatchingList.Rows(i))
                                    bCheck = returnResult.retBool
                                End If

                            Else


                                'SEQ有りの場合（consolidate画面から）
                                dtSumSeikyu = makeDatatable()

                                Dim strSeikyuId As String()
                                strSeikyuId = Split(dgvMatchingList.Rows(i).Cells("colSEIKYU_ID").Value.ToString(), ",")
                                Dim strSeikyuSeqNo As String()
                                strSeikyuSeqNo = Split(dgvMatchingList.Rows(i).Cells("colSEQ_NO").Value.ToString(), ",")

                                For iSeikyu As Integer = 0 To strSeikyuId.Length - 1
                                    dtNyukin = chkSeikyu(command, strSeikyuId(iSeikyu), strSeikyuSeqNo(iSeikyu)) 'SEQが複数の場合の請求を取得

                                    ' Takes only the first row chkSeikyu returns for each pair and
                                    ' then leaves the inner loop.
                                    For addId As Integer = 0 To dtNyukin.Rows.Count - 1
                                        '請求項目追加
                                        dtSumSeikyu = setPara(dtSumSeikyu, dtNyukin)
                                        Exit For
                                    Next
                                Next

                                If bCheck Then
                                    '入金データ生成
                                    '入金日(取込データの入金日をセット)
                                    Dim dtmNyukinDt As Date = CDate(dgvMatchingList.Rows(i).Cells("colHIKIOTOSHI_DATE").Tag)
                                    returnResult = com.fncNyukin(command, dtSumSeikyu, dtmNyukinDt, dgvMatchingList.Rows(i).Cells("colKBN_MEI").Value, 0, createDate, strTimeout, "", dgvMatchingList.Rows(i))
                                    bCheck = returnResult.retBool

                                End If

                            End If

                            ' Both cells go through com.FncConvZeno before parsing; the deposit
                            ' cell holds display text such as "50,000".
                            Dim decHikiotoshiGaku As Decimal = Decimal.Parse(CStr(com.FncConvZeno(dgvMatchingList.Rows(i).Cells("colHIKIOTOSHI_GAKU").Value)))
                            Dim decSeikyuGakuTotal As Decimal = Decimal.Parse(CStr(com.FncConvZeno(dgvMatchingList.Rows(i).Cells("colSEIKYU_GAKU_TOTAL").Value)))
                            '入金額＞請求額の場合、過剰金作成

                            If decHikiotoshiGaku > decSeikyuGakuTotal Then
                                '入金金額・請求額にて入金額のほうが大きい
                                '過剰金データ作成
                                If bCheck Then
                                    Dim setdt As DataTable
                                    ' The surplus row is linked to the payment id returned by
                                    ' fncNyukin for this row.
                                    setdt = setKazyoPara(command, dgvMatchingList.Rows(i), returnResult.retNyukinid, createDate, strTimeout)
                                    Dim kdt As DataTable
                                    kdt = com.setSurpluPara(setdt.Rows(0), createDate, strTimeout)
                                    bCheck = com.insSurplus(command, kdt)

                                End If
                            End If

                            '共通処理:請求先照合種類追加
                            If bCheck Then
                                ' Records the transfer kana as an alias of the payer, so
                                ' getMatchingList can find this payer for later deposits.
                                bCheck = insKysShougou(command, dgvMatchingList.Rows(i).Cells("colSEIKYUSAKI_ID").Value,
                                                        dgvMatchingList.Rows(i).Cells("colSUMMARY").Value,
                                                        createDate,
                                                        strTimeout)
                            End If

                            '入金取込明細更新
                            If bCheck Then
                                ' Moving the line to NYUKIN_TARGET_1 takes it out of the target 3
                                ' list on the reload.
                                bCheck = upImpNyukinm(command, dgvMatchingList.Rows(i).Cells("colIMP_ID").Value,
                                                  dgvMatchingList.Rows(i).Cells("colIMP_SEQ_NO").Value,
                                                  CommonConst.NYUKIN_TARGET_1, createDate, strTimeout)
                            End If

                            '入金取込更新
                            If bCheck Then
                                ' Adds one to the header's PROCESS_COUNT for each line processed.
                                bCheck = upImpNyukin(command, dgvMatchingList.Rows(i).Cells("colIMP_ID").Value,
                                                      createDate,
                                                      strTimeout)
                            End If

                        Else
                            '請求がない場合は過剰金のみ

                            If bCheck Then
                                Dim setdt As DataTable
                                ' With no invoice, the surplus row carries an empty payment id and
                                ' the lookup falls back to any invoice line of the payer.
                                setdt = setKazyoPara(command, dgvMatchingList.Rows(i), "", createDate, strTimeout)
                                Dim kdt As DataTable
                                kdt = com.setSurpluPara(setdt.Rows(0), createDate, strTimeout)
                                bCheck = com.insSurplus(command, kdt)

                            End If
                            If bCheck Then
                                bCheck = insKysShougou(command, dgvMatchingList.Rows(i).Cells("colSEIKYUSAKI_ID").Value,
                                                        dgvMatchingList.Rows(i).Cells("colSUMMARY").Value,
                                                        createDate,
                                                        strTimeout)
                            End If

                            '入金取込明細更新
                            If bCheck Then
                                bCheck = upImpNyukinm(command, dgvMatchingList.Rows(i).Cells("colIMP_ID").Value,
                                                      dgvMatchingList.Rows(i).Cells("colIMP_SEQ_NO").Value,
                                                      CommonConst.NYUKIN_TARGET_1, createDate, strTimeout)
                            End If

                            '入金取込更新
                            If bCheck Then
                                bCheck = upImpNyukin(command, dgvMatchingList.Rows(i).Cells("colIMP_ID").Value,
                                                      createDate,
                                                      strTimeout)
                            End If

                        End If
                    End If


                    ' A separate check from the target 4 branch above. Rows set to 2 only have
                    ' their import line set to 2 and the header count raised.
                    If dgvMatchingList.Rows(i).Cells("colTAISHO").Value.ToString.Equals(CommonConst.NYUKIN_TARGET_2.ToString) Then


                        '入金取込明細更新
                        If bCheck Then
                            bCheck = upImpNyukinm(command, dgvMatchingList.Rows(i).Cells("colIMP_ID").Value,
                                                  dgvMatchingList.Rows(i).Cells("colIMP_SEQ_NO").Value,
                                                  2, createDate, strTimeout)
                        End If

                        '入金取込更新
                        If bCheck Then
                            bCheck = upImpNyukin(command, dgvMatchingList.Rows(i).Cells("colIMP_ID").Value,
                                                  createDate,
                                                  strTimeout)
                        End If


                    End If
                Next

                'Failの場合Err
                If bCheck Then
                    ' Commits only when every step of every row succeeded.
                    tran.Commit()
                    Return 0
                Else
                    tran.Rollback()
                    Return 9
                End If

            End Using


        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace.ToString)
            Return 9

        Finally
            ' Closes the shared connection on every exit, including the Returns inside the Using
            ' block and the exception path.
            CommonMdl.ConnectionClose()

        End Try


    End Function

    ''' <summary>
    ''' Adds the kana as a new alias of the payer unless an alias of that payer already contains it.
    ''' The new SEQ_NO is the payer's highest SEQ_NO plus one, so 1 for the first alias and 3 when
    ''' the highest is 2. It runs on the transaction's command. A non-numeric payer id makes
    ''' Integer.Parse throw, and the Catch shows the error and returns False.
    ''' </summary>
    Public Function insKysShougou(command As SqlClient.SqlCommand,
                                   _KYS_ID As String,
                                   _SHOUGOU_MEI_KANA As String,
                                   _CreateDate As DateTime,
                                   _strTimeout As String) As Boolean
        Dim dt As DataTable
        dt = New DataTable

        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim sbSQL As New System.Text.StringBuilder
            sbSQL.Append("SELECT SHOUGOU_MEI_KANA FROM M_KYS_SHOUGOU ")
            sbSQL.Append(" WHERE KYS_ID = @KYS_ID AND SHOUGOU_MEI_KANA LIKE @SHOUGOU_MEI_KANA ")


            Dim dtParam As DataTable
            dtParam = CreateParamDataTable
            AddParamDataTable(dtParam, "@KYS_ID", SqlDbType.Int, Integer.Parse(_KYS_ID))
            ' This is a contains match, so an existing alias "XYZ" already covers the kana "XY"
            ' and no row is inserted. The insert below stores the kana without the % signs.
            AddParamDataTable(dtParam, "@SHOUGOU_MEI_KANA", SqlDbType.NVarChar, "%" & _SHOUGOU_MEI_KANA & "%")
            dt = CommonMdl.GetDataTable(command, sbSQL.ToString, dtParam)
            log.Info(CommonMdl.mdlCommandTextWithParameters)

            '存在チェック
            If dt.Rows.Count = 0 Then
                sbSQL.Clear()
                sbSQL.Append("SELECT ISNULL(MAX(SEQ_NO), 0) AS MAXNO FROM M_KYS_SHOUGOU ")
                sbSQL.Append(" WHERE KYS_ID = @KYS_ID ")
                dtParam = Nothing
                dtParam = CreateParamDataTable
                AddParamDataTable(dtParam, "@KYS_ID", SqlDbType.Int, Integer.Parse(_KYS_ID))
                dt = CommonMdl.GetDataTable(command, sbSQL.ToString, dtParam)
                log.Info(CommonMdl.mdlCommandTextWithParameters)

                sbSQL.Clear()
                sbSQL.Append("INSERT INTO M_KYS_SHOUGOU ")
                sbSQL.Append("(KYS_ID")
                sbSQL.Append(",SEQ_NO")
                sbSQL.Append(",SHOUGOU_MEI_KANA")
                sbSQL.Append(",DFG")
                sbSQL.Append(",CREATEID")
                sbSQL.Append(",CREATEDATE")
                sbSQL.Append(",UPDATEID")
                sbSQL.Append(",UPDATETIME")
                sbSQL.Append(" ) VALUES ")
                sbSQL.Append("(@KYS_ID")
                sbSQL.Append(",@SEQ_NO")
                sbSQL.Append(",@SHOUGOU_MEI_KANA")
                sbSQL.Append(",@DFG")
                sbSQL.Append(",@CREATEID")
                sbSQL.Append(",@CREATEDATE")
                sbSQL.Append(",@UPDATEID")
                sbSQL.Append(",@UPDATETIME")
                sbSQL.Append(" ) ")

                dtParam = Nothing
                dtParam = CreateParamDataTable
                AddParamDataTable(dtParam, "@KYS_ID", SqlDbType.Int, Integer.Parse(_KYS_ID))
                ' MAXNO is ISNULL(MAX, 0), so a payer with no aliases starts at SEQ_NO 1.
                AddParamDataTable(dtParam, "@SEQ_NO", SqlDbType.SmallInt, Integer.Parse(dt.Rows(0)("MAXNO")) + 1)
                AddParamDataTable(dtParam, "@SHOUGOU_MEI_KANA", SqlDbType.NVarChar, _SHOUGOU_MEI_KANA)
                AddParamDataTable(dtParam, "@DFG", SqlDbType.SmallInt, CommonConst.DFG_EFFECTIVE)
                AddParamDataTable(dtParam, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                AddParamDataTable(dtParam, "@CREATEDATE", SqlDbType.DateTime2, _CreateDate)
                AddParamDataTable(dtParam, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
                AddParamDataTable(dtParam, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)

                If Not CommonMdl.ExecSqlCommand(command, sbSQL.ToString, dtParam, _strTimeout) Then
                    log.Info(CommonMdl.mdlCommandTextWithParameters)
                    Return False
                End If
                log.Info(CommonMdl.mdlCommandTextWithParameters)
            End If

            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.Message)
            log.Error(ex.StackTrace.ToString)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Sets NYUKIN_TARGET on one import line and stamps the user and time. It returns False when
    ''' ExecSqlCommand reports failure or any exception occurs, and True otherwise.
    ''' </summary>
    Public Function upImpNyukinm(command As SqlClient.SqlCommand,
                                   _IMP_ID As String, _SEQ_NO As String,
                                   _NYUKIN_TARGET As String,
                                   _CreateDate As DateTime,
                                   _strTimeout As String) As Boolean
        Dim dt As DataTable
        dt = New DataTable

        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim sbSQL As New System.Text.StringBuilder
            sbSQL.Append("UPDATE T_IMP_NYUKINM ")
            sbSQL.Append("   SET NYUKIN_TARGET = @NYUKIN_TARGET ")
            sbSQL.Append("      ,UPDATEID      = @UPDATEID")
            sbSQL.Append("      ,UPDATETIME    = @UPDATETIME")
            sbSQL.Append(" WHERE IMP_ID        = @IMP_ID ")
            sbSQL.Append("   AND SEQ_NO        = @SEQ_NO ")

            Dim dtParam As DataTable
            dtParam = CreateParamDataTable
            AddParamDataTable(dtParam, "@IMP_ID", SqlDbType.Int, _IMP_ID)
            AddParamDataTable(dtParam, "@SEQ_NO", SqlDbType.SmallInt, _SEQ_NO)
            AddParamDataTable(dtParam, "@NYUKIN_TARGET", SqlDbType.SmallInt, _NYUKIN_TARGET)
            AddParamDataTable(dtParam, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dtParam, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)

            If Not CommonMdl.ExecSqlCommand(command, sbSQL.ToString, dtParam, _strTimeout) Then
                log.Info(CommonMdl.mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(CommonMdl.mdlCommandTextWithParameters)


        Catch ex As Exception
            log.Error(ex.StackTrace.ToString)
            Return False

        End Try

        Return True

    End Function

    ''' <summary>
    ''' Raises PROCESS_COUNT on the import header by one per call. Three lines of one import posted
    ''' in one run raise it by three.
    ''' </summary>
    Public Function upImpNyukin(command As SqlClient.SqlCommand,
                                   _IMP_ID As String,
                                   _CreateDate As DateTime,
                                   _strTimeout As String) As Boolean
        Dim dt As DataTable
        dt = New DataTable

        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim sbSQL As New System.Text.StringBuilder
            sbSQL.Append("UPDATE T_IMP_NYUKIN ")
            sbSQL.Append("   SET PROCESS_COUNT = PROCESS_COUNT + 1 ")
            sbSQL.Append("      ,UPDATEID      = @UPDATEID")
            sbSQL.Append("      ,UPDATETIME    = @UPDATETIME")
            sbSQL.Append(" WHERE IMP_ID        = @IMP_ID ")

            Dim dtParam As DataTable
            dtParam = CreateParamDataTable
            AddParamDataTable(dtParam, "@IMP_ID", SqlDbType.Int, _IMP_ID)
            AddParamDataTable(dtParam, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dtParam, "@UPDATETIME", SqlDbType.DateTime2, _CreateDate)

            If Not CommonMdl.ExecSqlCommand(command, sbSQL.ToString, dtParam, _strTimeout) Then
                log.Info(CommonMdl.mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(CommonMdl.mdlCommandTextWithParameters)

        Catch ex As Exception
            log.Error(ex.StackTrace.ToString)
            Return False

        End Try

        Return True

    End Function

    ''' <summary>
    ''' 請求データ取得
    ''' </summary>
    ''' <returns>
    ''' </returns>
    Private Function chkSeikyu(command As SqlClient.SqlCommand, _seikyuid As String, Optional _seikyuseq As String = "") As DataTable
        ' Returns the effective lines of one invoice, or of one line when _seikyuseq is given. On
        ' an exception it shows the message and throws it on to the caller.
        Dim dt As DataTable
        dt = New DataTable
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim sbSQL As New System.Text.StringBuilder
            sbSQL.Append("SELECT ")
            sbSQL.Append(" T_SEIKYUM.SEIKYU_ID, ")
            sbSQL.Append(" T_SEIKYUM.SEQ_NO AS SEIKYU_SEQ_NO, ")
            sbSQL.Append(" SEIKYUSAKI_ID, ")
            sbSQL.Append(" ISNULL(SEIKYU_GAKU, 0)  AS KINGAKU, ")
            sbSQL.Append(" ISNULL(TAX_GAKU, 0)    AS TAX_GAKU, ")
            sbSQL.Append(" ISNULL(T_NYUKINM.NYUKIN_GAKU, 0) AS NYUKIN_GAKU, ")
            ' MISHU is the open balance worked out from the invoice line's own NYUKIN_GAKU, for
            ' example 50,000 + 5,000 − 10,000 = 45,000, while the NYUKIN_GAKU column comes from
            ' the joined T_NYUKINM row.
            sbSQL.Append(" ISNULL(SEIKYU_GAKU, 0) + ISNULL(TAX_GAKU, 0) - ISNULL(T_SEIKYUM.NYUKIN_GAKU, 0) AS MISHU, ")
            sbSQL.Append(" NYUKIN_ID, ")
            sbSQL.Append(" T_NYUKINM.SEQ_NO AS NYUKIN_SEQ,")
            sbSQL.Append(" T_SEIKYUM.NYUKIN_ITEM,")
            sbSQL.Append(" T_SEIKYU.KEIYAKU_ID,")
            sbSQL.Append(" T_SEIKYU.KY_SEQ")
            sbSQL.Append(" FROM T_SEIKYU,T_SEIKYUM ")
            ' The left join keeps lines that have no payment row, with null payment columns, and
            ' repeats a line for each payment row that matches its invoice id and line number.
            sbSQL.Append(" LEFT JOIN T_NYUKINM ON T_SEIKYUM.SEIKYU_ID = T_NYUKINM.SEIKYU_ID AND T_SEIKYUM.SEQ_NO = T_NYUKINM.SEQ_NO ")
            sbSQL.Append("WHERE T_SEIKYUM.SEIKYU_ID = @SEIKYU_ID ")
            sbSQL.Append("  AND T_SEIKYU.SEIKYU_ID = T_SEIKYUM.SEIKYU_ID ")
            If Not String.IsNullOrWhiteSpace(_seikyuseq) Then
                sbSQL.Append("  AND T_SEIKYUM.SEQ_NO = @SEQ_NO ")
            End If
            sbSQL.Append("  AND T_SEIKYUM.DFG = " & CommonConst.DFG_EFFECTIVE & " ")

            Dim dtParam As DataTable
            dtParam = CreateParamDataTable()
            AddParamDataTable(dtParam, "@SEIKYU_ID", SqlDbType.Int, _seikyuid)
            If Not String.IsNullOrWhiteSpace(_seikyuseq) Then
                AddParamDataTable(dtParam, "@SEQ_NO", SqlDbType.SmallInt, _seikyuseq)
            End If
            dt = CommonMdl.GetDataTable(command, sbSQL.ToString, dtParam)

            log.Info(CommonMdl.mdlCommandTextWithParameters)


        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
            log.Error(ex.StackTrace.ToString)
            ' Re-throws after showing and logging the error, so NyukinSQL's Catch returns 9 and
            ' its Finally closes the connection.
            Throw
        End Try

        Return dt
    End Function


#End Region


End Class
