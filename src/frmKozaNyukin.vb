' Lists billing records with their billed, received and outstanding amounts, filtered either by
' one company deposit account or by one property number, plus optional month, date, deposit-flag,
' guarantor, transfer-info and monthly-category filters, and posts a deposit with one date and
' category for every checked bill. Load fills the combos, clears the screen and applies the
' permission check, in that order. btnSearch_Click builds the SQL one condition at a time, adds
' each parameter under the same test as its condition, binds the result to dgvMinyukin and totals
' it. btnIkkatsu_Click checks the input through SaveDataCheck, runs IkkatsuNyukinSQL, which
' replaces the existing deposits of each checked bill inside one transaction, and then reruns the
' search. The hidden label lblRow is shared state: it holds grid cell 10 of the row last opened in
' detail, or -1 for none, and each search uses it to reselect that row.
Imports System.ComponentModel
Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Text
Imports log4net

''' <summary>
''' Every lookup and detail button opens its child form without blocking, sets this form as Owner
''' and disables this form; nothing in this class enables it again.
''' </summary>
Public Class frmKozaNyukin
    ''' <summary>
    ''' Backing store for the public sBukkenList property; no other member of this class reads or
    ''' writes it.
    ''' </summary>
    Private _sBukkenList As CommonStruct.BukkenList = New CommonStruct.BukkenList
    ''' <summary>
    ''' Holds only the detail form opened most recently; each click of btnSeikyu replaces it with a
    ''' new instance.
    ''' </summary>
    Private _frmKeiyakuNyukinDetail As frmKeiyakuNyukinDetail
    ''' <summary>
    ''' Captured in Load before any other code runs, and used as the title for most messages and
    ''' operation-log entries; btnIkkatsu_Click and SaveDataCheck pass Me.Text instead.
    ''' </summary>
    Private _strDefaultFormText As String
    Private _flgDirty As Boolean = False

    ' ログ出力名
    ReadOnly _log4netLogName As String = "口座・物件別入金一覧"

    '共通クラスのインスタンス作成
    Dim com As New Common
    ''' <summary>
    ''' Shared message helper; ChkSerchExec and txtHOSHO_GYS_ID_Validating declare their own local
    ''' comMsg, which hides this field inside those methods.
    ''' </summary>
    Dim comMsg As New CommonMsg

    Public Property sBukkenList As CommonStruct.BukkenList
        Get
            Return _sBukkenList
        End Get
        Set(value As CommonStruct.BukkenList)
            _sBukkenList = value
        End Set
    End Property

    ''' <summary>
    ''' 請求詳細ボタンクリック処理
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベント</param>
    Private Sub btnSeikyu_Click(sender As Object, e As EventArgs) Handles btnSeikyu.Click
        ' Exactly one selected row is required; none or several show E0019. The detail form itself
        ' is built from CurrentRow, and cell 10 of that row is stored in lblRow so that the next
        ' search can put the cursor back on the same bill.
        If dgvMinyukin.SelectedRows.Count() <> 1 Then
            comMsg.DispMsg("E0019", _strDefaultFormText)
            Exit Sub
        End If

        ' カレント行を取得
        lblRow.Text = CStr(dgvMinyukin.CurrentRow.Cells(10).Value)

        ' 口座・物件別入金一覧と同じ部屋の入金詳細を開くように
        _frmKeiyakuNyukinDetail = New frmKeiyakuNyukinDetail(Me, CInt(dgvMinyukin.Rows(dgvMinyukin.CurrentRow.Index).Cells("colSeikyuID").Value), "", CStr(dgvMinyukin.Rows(dgvMinyukin.CurrentRow.Index).Cells("colSEIKYUSAKI_ID").Value), CStr(dgvMinyukin.Rows(dgvMinyukin.CurrentRow.Index).Cells("colSeikyutsuki").Value), CStr(dgvMinyukin.Rows(dgvMinyukin.CurrentRow.Index).Cells("colKeiyakuID").Value)) With {.Owner = Me}

        ' The detail form is modeless, so disabling this form afterwards is what keeps the user
        ' from searching or clearing the grid while the detail form is open.
        _frmKeiyakuNyukinDetail.Show()
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' 閉じるボタン押下
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベント</param>
    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The order matters: setCmb binds the combos before init sets their SelectedIndex to -1, so
    ''' every combo starts blank, and SosaKengen runs after init. The result buttons and the grid
    ''' are disabled last, whatever the permission, until a search returns rows.
    ''' </summary>
    Private Sub frmKozaNyukin_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim comFmt As New CommonFormat

        'フォーム位置
        Me.Top = 1
        Me.Left = 1

        'イベント前処理
        Me.KeyPreview = True
        ' KeyPreview makes the form see key presses before the focused control does. The handler
        ' is attached here rather than with Handles.
        AddHandler Me.KeyDown, AddressOf frmKozaNyukin_KeyDown

        ' Read before any other step changes the caption, so messages and logs always get the
        ' designer's title.
        _strDefaultFormText = Me.Text

        'コントロールイベントセット
        setCtrlEvent()

        '//Log4Netカスタマイズログファイル名設定
        CreateCustomLog(_log4netLogName)

        'コンボボックス
        setCmb()

        '初期表示
        init()

        ' With no KOZA_NYUKIN_02 permission this disables every button, including search, but
        ' re-enables btnEnd. The next lines then disable the result buttons in either case.
        SosaKengen()

        ' Search and clear stay usable, but CSV export, batch clearing and bill detail wait for
        ' btnSearch_Click to find at least one row.
        btnCsv.Enabled = False

        btnIkkatsu.Enabled = False
        btnSeikyu.Enabled = False

        dgvMinyukin.Enabled = False

    End Sub
    ''' <summary>
    ''' Turns Enter into Tab, and Shift+Enter into Shift+Tab, because ProcessTabKey moves forward
    ''' only when its argument is True. The grid is left out, so it keeps its own Enter behaviour.
    ''' </summary>
    Private Sub frmKozaNyukin_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        Dim myFocus As Control
        Dim strCtl As String = ""

        'アクティブコントロールの設定
        myFocus = Me.ActiveControl

        ' With no active control strCtl stays empty, so neither Contains test matches and Enter is
        ' still turned into Tab.
        If myFocus IsNot Nothing Then
            strCtl = myFocus.ToString
        End If

        ' Control.ToString starts with the full type name, so a DataGridView matches the first
        ' test; the second test looks for "dgv" in that same text.
        If strCtl.Contains("DataGridView") Or strCtl.Contains("dgv") Then
            Exit Sub
        End If

        'EnterをTabキーに割り当て
        If (e.KeyCode = Keys.Enter) Then
            ' The return value is ignored; e.Handled is set even when there is no next control to
            ' move to.
            Me.ProcessTabKey(Not e.Shift)

            '次のコントロールへフォーカス移動した場合は、イベントをキャンセルし、終端へのSystem.Media.SystemSoundsを回避する
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' コントロールイベントセット
    ''' </summary>
    ''' <remarks>初期処理のためLoad内で実行する</remarks>
    Private Sub setCtrlEvent()

        'キー入力イベントを実施するコントロールをセット
        setEvent(Me.Controls)

    End Sub
    ''' <summary>
    ''' 各コントロール配下を探索してイベントセット
    ''' </summary>
    ''' <param name="Controls">コントロールオブジェクト</param>
    Private Sub setEvent(ByVal Controls As Object)

        ' Visits only the controls in the collection passed in and does not descend into child
        ' containers, so a text box placed inside a group box or panel gets no handler from here.
        For Each c As Control In Controls

            If TypeOf c Is TextBox Then

                ' Text boxes with IME disabled get the numeric key handler from com; every other
                ' text box gets the general one.
                If CType(c, TextBox).ImeMode = ImeMode.Disable Then
                    AddHandler DirectCast(c, TextBox).KeyPress, AddressOf NumericText_KeyPress
                Else
                    AddHandler DirectCast(c, TextBox).KeyPress, AddressOf TextBox_KeyPress
                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' 画面項目の初期化
    ''' </summary>
    Private Sub init()
        ' A local Common that hides the class-level com for the rest of init.
        Dim com As New Common

        'クリアするコントロールを取得
        Dim cls() = com.GetAllControls(Me)

        ' Uses every control that com.GetAllControls returns and clears it by its name prefix: lbl
        ' or txt clears the text, cmb blanks the selection, dgv empties the bound table.
        For i As Integer = 0 To cls.Length - 1
            Dim ctl As Control = cls(i)

            'テキストクリア
            If ctl.Name.Contains("lbl") Or ctl.Name.Contains("txt") Then
                ctl.Text = Nothing
                ' Runs on every lbl or txt match, so lblRow ends at "-1" even when lblRow itself
                ' is the control just cleared. btnSearch_Click reads "-1" as "no row to reselect"
                ' and parses this label with Integer.Parse, so it must always hold integer text.
                lblRow.Text = -1
            ElseIf ctl.Name.Contains("cmb") Then
                CType(ctl, ComboBox).SelectedIndex = -1
                ctl.Controls.Clear()
            ElseIf ctl.Name.Contains("dgv") Then
                'グリッドクリア
                With CType(ctl, DataGridView)
                    ' The grid's own DataTable is emptied and bound again, so the columns stay in
                    ' place and only the rows go.
                    Dim dt = CType(.DataSource, DataTable)
                    ClearDataGridList(dt)
                    .DataSource = dt
                End With
            End If

        Next

        '先頭1～7列固定

        Dim j As Integer = 0
        ' Do...Loop Until j > 6 runs for j = 0 to 6, which freezes the first seven columns; the
        ' grid must have at least seven columns or the indexer throws.
        Do
            dgvMinyukin.Columns(j).Frozen = True
            j = j + 1
        Loop Until j > 6

    End Sub

    ''' <summary>
    ''' 操作権限設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SosaKengen()
        Dim com As New Common
        ' Any control whose name contains "btn" is disabled when the current login user lacks the
        ' KOZA_NYUKIN_02 permission.
        If com.isSosakengen(sLoginInfo.LoginUserID, "KOZA_NYUKIN_02") = False Then
            Dim cls() = com.GetAllControls(Me)

            For i As Integer = 0 To cls.Length - 1
                Dim ctl As Control = cls(i)

                'ボタンを使用不可にする
                If ctl.Name.Contains("btn") Then
                    ctl.Enabled = False
                End If
            Next
        End If

        ' Runs after the permission loop either way, so the form can always be closed.
        btnEnd.Enabled = True

    End Sub
    ''' <summary>
    ''' コンボボックスセット
    ''' </summary>
    Private Sub setCmb()

        ' The account combo shows MEISHO and returns KOUZA_SEQ_NO; the first row of the table is
        ' all NULL, which gives the combo a blank entry at index 0.
        Dim dt As New DataTable
        dt = getCompanyKouza()
        With cmbYachin
            .DataSource = dt
            .DisplayMember = "MEISHO"
            .ValueMember = "KOUZA_SEQ_NO"
        End With

        ' 入金フラグ
        Common.SetComboBox.SetCmbKbn(cmbNyukin_Flag, True, 21, 0)

        ' 入金区分
        Common.SetComboBox.SetCmbKbn(cmbNyukin_KBN, True, 35, 0)

        ' 毎月分入金区分
        Common.SetComboBox.SetCmbKbn(cmbMONTHLY_NYUKIN_KBN, True, 35, 0)

    End Sub

    ''' <summary>
    ''' Businessでコンボコントロールにセットするための会社口座マスタ一覧を取得する
    ''' </summary>
    ''' <returns>データテーブル</returns>
    Private Function getCompanyKouza() As DataTable

        ' Builds the rows for the account combo: one all-NULL row is joined by UNION to the
        ' company's live accounts. ORDER BY applies to the whole union and SQL Server sorts NULL
        ' first in ascending order, so the blank row comes first.
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)

        '検索SQL文作成
        Dim strSQL As New StringBuilder

        strSQL.Append("SELECT NULL AS MEISHO,NULL AS KOUZA_SEQ_NO,NULL AS BANK_MEI,NULL AS BRANCH_MEI,NULL AS KBN_MEI,NULL AS KOUZA_NO,NULL AS KOUZA_MEIGI ")
        strSQL.Append("UNION ")
        ' MEISHO is the sequence number, a colon, then bank, branch, kind name, account number and
        ' holder separated by tab characters (char(9)); for sequence 3 the text starts "3:" and
        ' then the bank name.
        strSQL.Append("SELECT CONCAT(KOUZA_SEQ_NO,':',BANK_MEI,char(9),BRANCH_MEI,char(9),KBN_MEI,char(9),KOUZA_NO,char(9),KOUZA_MEIGI) AS MEISHO ")
        strSQL.Append(", KOUZA_SEQ_NO,BANK_MEI,BRANCH_MEI,KBN_MEI,KOUZA_NO,KOUZA_MEIGI ")
        strSQL.Append(" FROM M_COMPANY_KOUZA ")
        ' These are inner joins, so an account drops out of the list when it has no live M_KBN
        ' entry of the kind passed in @KBN_KIND, or no M_BANK row for its bank and branch codes.
        strSQL.Append(" , (SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND=@KBN_KIND AND DFG=0) AS CODE")
        strSQL.Append(" , M_BANK")
        strSQL.Append(" WHERE COMPANY_ID = @COMPANY_ID ")
        strSQL.Append(" AND KOUZA_KIND = KBN_CD ")
        strSQL.Append(" AND M_COMPANY_KOUZA.BANK_CD = M_BANK.BANK_CD")
        strSQL.Append(" AND M_COMPANY_KOUZA.BRANCH_CD = M_BANK.BRANCH_CD")
        strSQL.Append(" AND M_COMPANY_KOUZA.DFG = 0")
        strSQL.Append(" ORDER BY KOUZA_SEQ_NO ")

        '引数設定
        Dim dt = CreateParamDataTable()  'DB用パラメータ作成
        AddParamDataTable(dt, "@KBN_KIND", SqlDbType.SmallInt, 24)  '会社口座区分
        ' The company ID comes from the Company_id entry in appSettings; btnSearch_Click filters
        ' accounts with sCompanyInfo.Companyid instead.
        AddParamDataTable(dt, "@COMPANY_ID", SqlDbType.SmallInt, ConfigurationManager.AppSettings.Get("Company_id"))  '会社マスタ．会社ID

        '検索SQL実行
        Dim dTbl As DataTable = GetDataTable(strSQL.ToString, dt)

        log.Info(mdlCommandTextWithParameters)  'ログ出力

        Return dTbl
    End Function

    ''' <summary>
    ''' キー入力時イベント
    ''' </summary>
    ''' <param name="sender">イベントオブジェクト</param>
    ''' <param name="e">イベント</param>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        com.TextBox_KeyPress(sender, e)
    End Sub

    Private Sub NumericText_KeyPress(sender As Object, e As KeyPressEventArgs)
        com.NumericText_KeyPress(sender, e)
    End Sub

    Private Sub NumericHyphenText_KeyPress(sender As Object, e As KeyPressEventArgs)
        com.NumericHyphenText_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' rbYachin変更時イベント
    ''' </summary>
    ''' <param name="sender">イベントオブジェクト</param>
    ''' <param name="e">イベント</param>
    Private Sub rbYachin_CheckedChanged(sender As Object, e As EventArgs) Handles rbYachin.CheckedChanged
        ' CheckedChanged fires both when rbYachin becomes checked and when it becomes unchecked,
        ' so this one handler switches between account mode (account combo usable) and property
        ' mode (property number and search button usable). Both branches clear the property number
        ' and name.
        Dim rdb As RadioButton = TryCast(sender, RadioButton)
        If rdb IsNot Nothing AndAlso rdb.Checked Then
            Me.cmbYachin.Enabled = True
            Me.txtBukken_no.Text = ""
            Me.txtBukken_no.Enabled = False
            Me.btnBukken.Enabled = False
            Me.lblBukken_mei.Text = ""
        Else
            cmbYachin.Enabled = False
            Me.txtBukken_no.Text = ""
            Me.txtBukken_no.Enabled = True
            Me.btnBukken.Enabled = True
            Me.lblBukken_mei.Text = ""
            ' Blanking the account in property mode makes btnSearch_Click leave out the account
            ' condition.
            Me.cmbYachin.SelectedIndex = -1
        End If

    End Sub

    ''' <summary>
    ''' Looks up the typed property number among rows with DFG = 0. If none is found it shows E0100
    ''' and sets e.Cancel, which keeps the focus in the box with its text selected; otherwise the
    ''' first row's name is shown. An empty box only clears the name.
    ''' </summary>
    Private Sub txtBukken_no_Validating(sender As Object, e As CancelEventArgs) Handles txtBukken_no.Validating

        If Not String.IsNullOrWhiteSpace(txtBukken_no.Text) Then
            Dim sSqlString As New StringBuilder
            Dim dt As New DataTable
            sSqlString.Append("SELECT BUKKEN_ID, BUKKEN_MEI ")
            sSqlString.Append(" FROM T_BUKKEN")
            sSqlString.Append(" WHERE BUKKEN_NO = @BUKKEN_NO ")
            sSqlString.Append(" AND DFG = " & 0)
            '引数設定
            dt = CreateParamDataTable()  'DB用パラメータ作成
            AddParamDataTable(dt, "@BUKKEN_NO", SqlDbType.Int, txtBukken_no.Text)  '物件番号

            Dim objResult As DataTable = GetDataTable(sSqlString.ToString, dt)
            If objResult.Rows.Count = 0 Then
                comMsg.DispMsg("E0100", _strDefaultFormText, txtBukken_no.Text, "物件情報")
                lblBukken_mei.Text = ""
                e.Cancel = True
                txtBukken_no.SelectAll()
            Else
                lblBukken_mei.Text = CStr(objResult.Rows(0).Item("BUKKEN_MEI"))
            End If
        Else
            lblBukken_mei.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' 物件検索_Edit
    ''' </summary>
    ''' <param name="sBukkenList"></param>
    Public Sub txtBUKKEN_NO_Edit(sBukkenList As Object)

        ' The parameter is typed Object, so these two reads are late bound; the argument must have
        ' BukkenNO and BukkenMei members, or a MissingMemberException is thrown at run time.
        Me.txtBukken_no.Text = sBukkenList.BukkenNO
        Me.lblBukken_mei.Text = sBukkenList.BukkenMei

    End Sub


    ''' <summary>
    ''' 全選択ボタン押下時イベント
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベント</param>
    Private Sub btnZensentaku_Click(sender As Object, e As EventArgs) Handles btnZensentaku.Click

        '行数ループ
        For cnt As Integer = 0 To dgvMinyukin.Rows.Count - 1
            ' Ticks colChk on every row of the grid; btnKaizyo_Click below clears it in the same
            ' way.
            dgvMinyukin.Rows(cnt).Cells("colChk").Value = True
        Next

    End Sub
    ''' <summary>
    ''' 全解除ボタン押下時イベント
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベント</param>
    Private Sub btnKaizyo_Click(sender As Object, e As EventArgs) Handles btnKaizyo.Click

        '行数ループ
        For cnt As Integer = 0 To dgvMinyukin.Rows.Count - 1
            dgvMinyukin.Rows(cnt).Cells("colChk").Value = False
        Next

    End Sub

    ''' <summary>
    ''' 物件検索を表示
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnBukken_Click(sender As Object, e As EventArgs) Handles btnBukken.Click
        Dim frm As frmBukken_kensaku

        ' Same pattern as the other lookups: a modeless child form with this form as owner, and
        ' this form disabled.
        frm = New frmBukken_kensaku(Me, -1) With {.Owner = Me}
        frm.Show()
        Me.Enabled = False

    End Sub


    ''' <summary>
    ''' 検索ボタン押下時イベント
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベント</param>
    Public Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        ' Public so that btnIkkatsu_Click can call it to refresh the grid. If the operation log
        ' cannot be written, it returns before searching. After ChkSerchExec the SQL and its
        ' parameters are built, the query runs, and the grid, totals, row selection and button
        ' states are set from the result.
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)

        'SQL文作成
        Dim strSQL As New StringBuilder

        '//Log4Netカスタマイズログファイル名設定
        CreateCustomLog(_log4netLogName)

        '操作ログ
        If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "検索処理開始")) = False Then Exit Sub
        ' Any exception while building or running the query shows E0028, writes the message and
        ' stack trace to the log, and restores the cursor.
        Try
            '＜整合性チェック＞
            If Not ChkSerchExec() Then Exit Sub

            '引数設定
            Dim dt = CreateParamDataTable()  'DB用パラメータ作成

            'SQL文
            strSQL.Append("SELECT")
            ' The account text is built only from NYUKIN_KOUZA1 (alias COMKOUZA1): bank, branch,
            ' kind name, number and holder separated by tabs.
            strSQL.Append("  CONCAT(M_BANK.BANK_MEI,char(9),M_BANK.BRANCH_MEI,char(9),CODE.KBN_MEI,char(9),COMKOUZA1.KOUZA_NO,char(9),COMKOUZA1.KOUZA_MEIGI) AS YACHIN, ")
            strSQL.Append("  BUKKEN_MEI, ")
            strSQL.Append("  ROOM_NO, ")
            strSQL.Append("  SKY.KYS_MEI AS KYS_MEI, ")
            strSQL.Append("  FORMAT(SEIKYU_MONTH, 'yyyy/MM') AS SEIKYU_MONTH, ")
            strSQL.Append("  FORMAT(SEIKYU_DATE, 'yyyy/MM/dd') AS SEIKYU_DATE, ")
            ' Billed amount shown = the bill's detail amounts plus their tax, minus the self-pay
            ' amount and self-pay tax from TJ; ISNULL makes a missing TJ row count as 0. Example:
            ' 50,000 billed + 5,000 tax, with 10,000 + 1,000 in TJ, gives 44,000.
            strSQL.Append("  SEIKYU_GAKU - ISNULL(PAY_GAKU, 0) -ISNULL(TJ.TAX_GAKU, 0) AS SEIKYU_GAKU_TOTAL, ")
            strSQL.Append("  NYUKIN_GAKU AS NYUKIN_GAKU_TOTAL, ")
            ' Outstanding amount = the same net billed amount minus the received amount;
            ' continuing the example, 40,000 received leaves 4,000. NYUKIN_GAKU is not wrapped in
            ' ISNULL, so when every received amount of the bill is NULL, the received and
            ' outstanding columns both come back NULL.
            strSQL.Append("  SEIKYU_GAKU - ISNULL(PAY_GAKU, 0) -ISNULL(TJ.TAX_GAKU, 0) - NYUKIN_GAKU AS MISHU, ")
            strSQL.Append("  SUB.SEIKYU_ID, ")
            strSQL.Append("  SUB.KEIYAKU_ID, ")
            strSQL.Append("  SUB.SEIKYUSAKI_ID, ")
            strSQL.Append("  M_HOSHO_GYS.HOSHO_GYS_MEI, ")
            strSQL.Append("  M_FURIKAE_INFO.FURIKAE_INFO_MEI, ")
            strSQL.Append("  MNLS.KBN_MEI AS MONTHLY_NYUKIN_KBN ")
            ' SUB has one row per bill and billing destination: the details are grouped with their
            ' contract attributes, so a bill whose details name two SEIKYUSAKI_IDs gives two grid
            ' rows.
            strSQL.Append("FROM ( ")
            strSQL.Append("  SELECT ")
            strSQL.Append("    TK.BUKKEN_ID, TK.ROOM_ID, TS.OWNER_ID, TS.SEIKYU_MONTH, TS.SEIKYU_DATE, TK.KYS_ID, TS.SEIKYU_ID,TS.KEIYAKU_ID, ")
            strSQL.Append("    TSM.SEIKYUSAKI_ID, TK.NYUKIN_KOUZA1, TK.NYUKIN_KOUZA2, TK.HOSHO_GYS_ID, TK.MONTHLY_NYUKIN_KBN,TS.KY_SEQ, NYUKIN_FLG, ")
            strSQL.Append("    SUM(TSM.NYUKIN_GAKU) AS NYUKIN_GAKU, SUM(SEIKYU_GAKU + ISNULL(TAX_GAKU, 0)) AS SEIKYU_GAKU ")
            strSQL.Append("  FROM T_SEIKYU TS ")
            strSQL.Append("    INNER JOIN  T_SEIKYUM TSM ON TSM.SEIKYU_ID = TS.SEIKYU_ID ")
            ' The join uses KY_SEQ as well as KEIYAKU_ID, so each bill reads the contract settings
            ' of the sequence it was billed under.
            strSQL.Append("    INNER JOIN  T_KEIYAKU TK ON TS.KEIYAKU_ID = TK.KEIYAKU_ID AND TS.KY_SEQ = TK.KY_SEQ ")
            strSQL.Append("  WHERE ")
            strSQL.Append("        TS.DFG = " & 0)
            strSQL.Append("    AND TSM.DFG = " & 0)
            ' Months are compared as 'yyyy/MM' text. The format is fixed-width and zero-padded, so
            ' text order equals time order. The same test appears again in the outer WHERE.
            If Not String.IsNullOrWhiteSpace(Me.txtSeikyutsuki_From.Text) Then
                strSQL.Append(" AND FORMAT(SEIKYU_MONTH,'yyyy/MM') >= @SEIKYU_MONTH_FROM ")
            End If

            If Not String.IsNullOrWhiteSpace(Me.txtSeikyutsuki_To.Text) Then
                strSQL.Append(" AND FORMAT(SEIKYU_MONTH,'yyyy/MM') <= @SEIKYU_MONTH_TO ")
            End If

            strSQL.Append("  GROUP BY ")
            strSQL.Append("    TK.BUKKEN_ID, TK.ROOM_ID, TS.OWNER_ID, TS.SEIKYU_MONTH, TS.SEIKYU_DATE, TK.KYS_ID, TS.SEIKYU_ID, TS.KEIYAKU_ID,  ")
            strSQL.Append("    TSM.SEIKYUSAKI_ID, TK.NYUKIN_KOUZA1, TK.NYUKIN_KOUZA2, TK.HOSHO_GYS_ID, TK.MONTHLY_NYUKIN_KBN, TS.KY_SEQ, NYUKIN_FLG ")
            strSQL.Append("  ) SUB ")
            strSQL.Append("  LEFT JOIN T_BUKKEN ON SUB.BUKKEN_ID = T_BUKKEN.BUKKEN_ID ")
            strSQL.Append("  LEFT JOIN T_ROOM ON SUB.BUKKEN_ID = T_ROOM.BUKKEN_ID AND  SUB.ROOM_ID = T_ROOM.ROOM_ID ")
            strSQL.Append("  LEFT JOIN M_KYS AS SKY ON SUB.SEIKYUSAKI_ID = SKY.KYS_ID ")
            ' The accounts are limited to sCompanyInfo.Companyid. COMKOUZA1 supplies the displayed
            ' account text and the joins to bank and kind.
            strSQL.Append("  LEFT JOIN M_COMPANY_KOUZA AS COMKOUZA1 ON SUB.NYUKIN_KOUZA1 = COMKOUZA1.KOUZA_SEQ_NO AND  COMKOUZA1.COMPANY_ID = @KOUZA_COMPANY_ID")
            strSQL.Append("  LEFT JOIN M_COMPANY_KOUZA AS COMKOUZA2 ON SUB.NYUKIN_KOUZA2 = COMKOUZA2.KOUZA_SEQ_NO AND  COMKOUZA2.COMPANY_ID = @KOUZA_COMPANY_ID")
            strSQL.Append("  LEFT JOIN M_BANK ON M_BANK.BANK_CD = COMKOUZA1.BANK_CD AND M_BANK.BRANCH_CD = COMKOUZA1.BRANCH_CD ")
            ' Kind 24 here has to stay the same as the @KBN_KIND value in getCompanyKouza, or the
            ' account kind names shown in the grid and in the combo will differ.
            strSQL.Append("  LEFT JOIN (SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND = " & 24 & " AND DFG=0) AS CODE ON COMKOUZA1.KOUZA_KIND = KBN_CD ")
            strSQL.Append("  LEFT JOIN M_HOSHO_GYS ON SUB.HOSHO_GYS_ID = M_HOSHO_GYS.HOSHO_GYS_ID ")
            strSQL.Append("  LEFT JOIN M_FURIKAE_INFO ON SKY.FURIKAE_INFO_ID = M_FURIKAE_INFO.FURIKAE_INFO_ID ")
            ' Kind 35 is the same kind that setCmb loads into cmbMONTHLY_NYUKIN_KBN.
            strSQL.Append("  LEFT JOIN (SELECT KBN_MEI, KBN_CD FROM M_KBN WHERE KBN_KIND = " & 35 & " ) MNLS ON MNLS.KBN_CD = SUB.MONTHLY_NYUKIN_KBN ")
            ' TJ sums the T_JISHA_PAY rows with PAY_KBN 100, DFG 0 and SOUSAI_FLG 0 per contract,
            ' sequence, month and due date. A contract month that has several PAY_YOTEI_DATE
            ' values therefore gives several TJ rows, and each of them joins to the same bill row.
            strSQL.Append("  LEFT JOIN (SELECT SUM(PAY_GAKU) AS PAY_GAKU, SUM(TAX_GAKU) AS TAX_GAKU, KEIYAKU_ID, KY_SEQ, PAY_MONTH, PAY_YOTEI_DATE ")
            strSQL.Append("              FROM  T_JISHA_PAY ")
            strSQL.Append("              WHERE PAY_KBN = " & 100 & " AND DFG = " & 0 & " AND SOUSAI_FLG = 0 ")
            strSQL.Append("              GROUP BY KEIYAKU_ID, KY_SEQ, PAY_MONTH, PAY_YOTEI_DATE ")
            strSQL.Append("             ) TJ ON SUB.KEIYAKU_ID = TJ.KEIYAKU_ID ")
            strSQL.Append("                  AND  SUB.KY_SEQ = TJ.KY_SEQ ")
            strSQL.Append("                  AND  SUB.SEIKYU_MONTH = TJ.PAY_MONTH ")

            ' These range tests sit in the ON clause of a LEFT JOIN, so they only decide which TJ
            ' rows attach. A bill whose self-pay row falls outside the range stays in the result
            ' with no deduction; it is not dropped.
            If Not String.IsNullOrWhiteSpace(Me.txtSeikyutsuki_From.Text) Then
                strSQL.Append(" AND FORMAT(TJ.PAY_MONTH,'yyyy/MM') >= @SEIKYU_MONTH_FROM ")
            End If

            If Not String.IsNullOrWhiteSpace(Me.txtSeikyutsuki_To.Text) Then
                strSQL.Append(" AND FORMAT(TJ.PAY_MONTH,'yyyy/MM') <= @SEIKYU_MONTH_TO ")
            End If
            If Not String.IsNullOrWhiteSpace(Me.txtSeikyubi_From.Text) Then
                strSQL.Append(" AND FORMAT(TJ.PAY_YOTEI_DATE,'yyyy/MM/dd') >= @SEIKYU_DATE_FROM ")
            End If

            If Not String.IsNullOrWhiteSpace(Me.txtSeikyubi_To.Text) Then
                strSQL.Append(" AND FORMAT(TJ.PAY_YOTEI_DATE,'yyyy/MM/dd') <= @SEIKYU_DATE_TO ")
            End If
            ' "0 = 0" is always true, so each optional condition below can start with AND.
            strSQL.Append("WHERE ")
            strSQL.Append(" 0 = 0 ")
            ' A chosen account matches when it is either of the contract's two deposit accounts;
            ' the same selected value is passed twice, as @NYUKIN_KOUZA1 and @NYUKIN_KOUZA2.
            If Not String.IsNullOrWhiteSpace(com.FncConvEmpty(Me.cmbYachin.SelectedValue)) Then
                strSQL.Append(" AND (SUB.NYUKIN_KOUZA1 = @NYUKIN_KOUZA1 OR SUB.NYUKIN_KOUZA2 = @NYUKIN_KOUZA2) ")
            End If
            If Not String.IsNullOrWhiteSpace(Me.txtBukken_no.Text) Then
                strSQL.Append(" AND T_BUKKEN.BUKKEN_NO = @BUKKEN_NO ")
            End If
            If Not String.IsNullOrWhiteSpace(Me.txtSeikyutsuki_From.Text) Then
                strSQL.Append(" AND FORMAT(SUB.SEIKYU_MONTH,'yyyy/MM') >= @SEIKYU_MONTH_FROM ")
            End If

            If Not String.IsNullOrWhiteSpace(Me.txtSeikyutsuki_To.Text) Then
                strSQL.Append(" AND FORMAT(SUB.SEIKYU_MONTH,'yyyy/MM') <= @SEIKYU_MONTH_TO ")
            End If
            If Not String.IsNullOrWhiteSpace(Me.txtSeikyubi_From.Text) Then
                strSQL.Append(" AND FORMAT(SUB.SEIKYU_DATE,'yyyy/MM/dd') >= @SEIKYU_DATE_FROM ")
            End If

            If Not String.IsNullOrWhiteSpace(Me.txtSeikyubi_To.Text) Then
                strSQL.Append(" AND FORMAT(SUB.SEIKYU_DATE,'yyyy/MM/dd') <= @SEIKYU_DATE_TO ")
            End If
            If Not String.IsNullOrWhiteSpace(Me.cmbNyukin_Flag.SelectedValue) Then
                strSQL.Append(" AND SUB.NYUKIN_FLG = @NYUKIN_FLG ")
            End If
            If Not String.IsNullOrWhiteSpace(Me.txtHOSHO_GYS_ID.Text) Then
                strSQL.Append(" AND SUB.HOSHO_GYS_ID = @HOSHO_GYS_ID ")
            End If
            If Not String.IsNullOrWhiteSpace(Me.txtFURIKAE_INFO_ID.Text) Then
                strSQL.Append(" AND SKY.FURIKAE_INFO_ID = @FURIKAE_INFO_ID ")
            End If
            If Not String.IsNullOrWhiteSpace(Me.cmbMONTHLY_NYUKIN_KBN.SelectedValue) Then
                strSQL.Append(" AND SUB.MONTHLY_NYUKIN_KBN = @MONTHLY_NYUKIN_KBN ")
            End If
            ' Rows are grouped on screen by property and room, then by billing month and billing
            ' date.
            strSQL.Append(" ORDER BY SUB.BUKKEN_ID,SUB.ROOM_ID,SEIKYU_MONTH,SEIKYU_DATE")

            ' Each parameter must be added under the same test as the condition that uses it
            ' above; if the two tests disagree, the SQL names an undeclared parameter or carries
            ' one it never uses.
            If Not String.IsNullOrWhiteSpace(com.FncConvEmpty(Me.cmbYachin.SelectedValue)) Then
                AddParamDataTable(dt, "@NYUKIN_KOUZA1", SqlDbType.SmallInt, Me.cmbYachin.SelectedValue)
                AddParamDataTable(dt, "@NYUKIN_KOUZA2", SqlDbType.SmallInt, Me.cmbYachin.SelectedValue)
            End If
            If Not String.IsNullOrWhiteSpace(Me.txtBukken_no.Text) Then
                AddParamDataTable(dt, "@BUKKEN_NO", SqlDbType.Int, Me.txtBukken_no.Text)
            End If
            If Not String.IsNullOrWhiteSpace(Me.txtSeikyutsuki_From.Text) Then
                ' The picker's value is formatted in the same 'yyyy/MM' pattern that the SQL
                ' FORMAT calls produce, so the text comparison lines up.
                AddParamDataTable(dt, "@SEIKYU_MONTH_FROM", SqlDbType.VarChar, Format(Me.txtSeikyutsuki_From.Value, "yyyy/MM"))
            End If

            If Not String.IsNullOrWhiteSpace(Me.txtSeikyutsuki_To.Text) Then
                AddParamDataTable(dt, "@SEIKYU_MONTH_TO", SqlDbType.VarChar, Format(Me.txtSeikyutsuki_To.Value, "yyyy/MM"))
            End If
            If Not String.IsNullOrWhiteSpace(Me.txtSeikyubi_From.Text) Then
                AddParamDataTable(dt, "@SEIKYU_DATE_FROM", SqlDbType.VarChar, Format(Me.txtSeikyubi_From.Value, "yyyy/MM/dd"))
            End If

            If Not String.IsNullOrWhiteSpace(Me.txtSeikyubi_To.Text) Then
                AddParamDataTable(dt, "@SEIKYU_DATE_TO", SqlDbType.VarChar, Format(Me.txtSeikyubi_To.Value, "yyyy/MM/dd"))
            End If
            If Not String.IsNullOrWhiteSpace(Me.cmbNyukin_Flag.Text) Then
                AddParamDataTable(dt, "@NYUKIN_FLG", SqlDbType.SmallInt, Me.cmbNyukin_Flag.SelectedValue)
            End If

            'パラメータデータテーブルに値をセット(追加)
            AddParamDataTable(dt, "@COMPANY_ID", SqlDbType.SmallInt, ConfigurationManager.AppSettings.Get("Company_id"))
            ' Added on every search, because the account joins always refer to @KOUZA_COMPANY_ID.
            AddParamDataTable(dt, "@KOUZA_COMPANY_ID", SqlDbType.SmallInt, sCompanyInfo.Companyid)
            If Not String.IsNullOrWhiteSpace(Me.txtHOSHO_GYS_ID.Text) Then
                AddParamDataTable(dt, "@HOSHO_GYS_ID", SqlDbType.Int, Me.txtHOSHO_GYS_ID.Text)
            End If

            If Not String.IsNullOrWhiteSpace(Me.txtFURIKAE_INFO_ID.Text) Then
                AddParamDataTable(dt, "@FURIKAE_INFO_ID", SqlDbType.Int, Me.txtFURIKAE_INFO_ID.Text)
            End If
            If Not String.IsNullOrWhiteSpace(Me.cmbMONTHLY_NYUKIN_KBN.Text) Then
                AddParamDataTable(dt, "@MONTHLY_NYUKIN_KBN", SqlDbType.SmallInt, Me.cmbMONTHLY_NYUKIN_KBN.SelectedValue)
            End If

            'オブジェクトの現在のカーソルを砂時計に変更します
            Windows.Forms.Cursor.Current = Cursors.WaitCursor

            'SQL文を発行し、取得データをデータテーブルに格納
            Dim dTbl As DataTable
            Dim sSQL As String
            ' With no parameter rows the plain overload runs and the raw SQL is logged; otherwise
            ' the parameterised overload runs and mdlCommandTextWithParameters is logged.
            If dt.Rows.Count = 0 Then
                dTbl = GetDataTable(strSQL.ToString)
                sSQL = strSQL.ToString
            Else
                dTbl = GetDataTable(strSQL.ToString, dt)
                sSQL = mdlCommandTextWithParameters
            End If

            log.Info(sSQL)  'ログ出力

            '検索件数を計算
            If dTbl.Rows.Count > 0 Then
                'グリッドにリスト情報を表示
                dgvMinyukin.DataSource = dTbl
                ' Compute sums the column over all rows (the filter is Nothing) and "#,0" adds
                ' thousands separators, so 1234567 is shown as "1,234,567". Compute skips DBNull
                ' values.
                lblSeikyu_Gaku_Gokei.Text = Format(dTbl.Compute("Sum(SEIKYU_GAKU_TOTAL)", Nothing), "#,0")
                lblNyukin_Gaku_Gokei.Text = Format(dTbl.Compute("Sum(NYUKIN_GAKU_TOTAL)", Nothing), "#,0")
                lblMishu_Gaku_Gokei.Text = Format(dTbl.Compute("Sum(MISHU)", Nothing), "#,0")
                lblRowCount.Text = Format(dTbl.Rows.Count, "#,0")
            Else

                '操作ログ
                If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "表示するデータがありません。")) = False Then Exit Sub
                'グリッドクリア
                With dgvMinyukin
                    Dim dt2 = CType(.DataSource, DataTable)
                    ClearDataGridList(dt2)
                    .DataSource = dt2
                End With
                lblSeikyu_Gaku_Gokei.Text = CStr(0)
                lblNyukin_Gaku_Gokei.Text = CStr(0)
                lblMishu_Gaku_Gokei.Text = CStr(0)
                lblRowCount.Text = CStr(0)
                comMsg.DispMsg("I0001", _strDefaultFormText)
                Me.btnCsv.Enabled = False

                Me.btnIkkatsu.Enabled = False
                Me.btnSeikyu.Enabled = False

                dgvMinyukin.Enabled = False
                Exit Sub

            End If

            '前回選択していた行を再選択
            Dim tmpRow As Integer = Integer.Parse(lblRow.Text)
            If Not tmpRow.Equals(-1) Then
                For cnt As Integer = 0 To dgvMinyukin.Rows.Count - 1
                    If lblRow.Text = dgvMinyukin.Rows(cnt).Cells(10).Value Then
                        dgvMinyukin.CurrentCell = dgvMinyukin(0, cnt)
                        Exit For
                    End If
                Next
            Else
                dgvMinyukin.ClearSelection()
            End If


            ' Reached only when rows were found, so the result buttons and the grid are enabled
            ' only for a non-empty result.
            btnCsv.Enabled = True

            Me.btnIkkatsu.Enabled = True
            Me.btnSeikyu.Enabled = True

            dgvMinyukin.Enabled = True
            '操作ログ
            Dim strLogMsg As String = CStr(dTbl.Rows.Count) & "件取得"
            ' The number of rows found is written to the operation log, for example "25件取得".
            If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, strLogMsg)) = False Then Exit Sub

            'オブジェクトの現在のカーソルを矢印に変更します
            Windows.Forms.Cursor.Current = Cursors.Default

        Catch ex As Exception
            ' The message names property data whatever step failed.
            comMsg.DispMsg("E0028", _strDefaultFormText, "物件情報の取得")
            log.Error(ex.Message)
            log.Error(ex.StackTrace)
            'オブジェクトの現在のカーソルを矢印に変更します
            Windows.Forms.Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' A range is checked only when both ends are filled; a single end always passes. Ends are
    ''' compared as formatted text, month range first, then date range. A From later than To shows
    ''' E0101, moves the focus to the From box and returns False.
    ''' </summary>
    Private Function ChkSerchExec()
        Dim com As New CommonControl
        Dim comMsg As New CommonMsg

        '入力項目チェック
        If (Not String.IsNullOrWhiteSpace(Me.txtSeikyutsuki_From.Text) And Not String.IsNullOrWhiteSpace(Me.txtSeikyutsuki_To.Text)) Then
            If Format(Me.txtSeikyutsuki_From.Value, "yyyy/MM") > Format(Me.txtSeikyutsuki_To.Value, "yyyy/MM") Then
                comMsg.DispMsg("E0101", _strDefaultFormText, "検索月")
                Me.txtSeikyutsuki_From.Focus()
                Return False
            End If
        End If
        If (Not String.IsNullOrWhiteSpace(Me.txtSeikyubi_From.Text) And Not String.IsNullOrWhiteSpace(Me.txtSeikyubi_To.Text)) Then
            If Format(Me.txtSeikyubi_From.Value, "yyyy/MM/dd") > Format(Me.txtSeikyubi_To.Value, "yyyy/MM/dd") Then
                comMsg.DispMsg("E0101", _strDefaultFormText, "検索日")
                Me.txtSeikyubi_From.Focus()
                Return False
            End If
        End If
        Return True
    End Function


    ''' <summary>
    ''' CSVボタン押下時イベント
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベント</param>
    Private Sub btnCsv_Click(sender As Object, e As EventArgs) Handles btnCsv.Click
        'CSV出力
        com.OutPutCsv(dgvMinyukin, _strDefaultFormText, False, 0)
    End Sub


    ''' <summary>
    ''' 一括消込ボタン押下時イベント
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベント</param>
    Private Sub btnIkkatsu_Click(sender As Object, e As EventArgs) Handles btnIkkatsu.Click
        ' Asks for confirmation (Q0001, No stops here), then runs SaveDataCheck, the start log,
        ' IkkatsuNyukinSQL, a result message and the end log. Failure to write the start or end
        ' log only shows E0001 and does not stop the run. Finally lblRow is set to "-1" and the
        ' search is run again, so the grid shows the new deposits with no row reselected.
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)

        Dim sMsg As String
        Dim intRtn As Integer

        '//Log4Netカスタマイズログファイル名設定
        CreateCustomLog(_log4netLogName)

        Try
            '更新の場合は更新してよろしいですかのMSG
            intRtn = comMsg.DispMsg("Q0001", _strDefaultFormText)
            ' Any answer other than No goes on to the save.
            If intRtn = vbNo Then
                Exit Sub
            End If

            If SaveDataCheck() = False Then Exit Sub

            '操作ログ
            If FuncOperationLog(CreateOperationLog(0, Me.Text, btnIkkatsu.Text & "処理開始")) = False Then
                comMsg.DispMsg("E0001", Me.Text, "操作ログ")
            End If
            intRtn = IkkatsuNyukinSQL()

            '失敗の場合メッセージを表示
            If intRtn <> 0 Then

                ' IkkatsuNyukinSQL returns only 0 or 9, so this branch covers every failure: E0028
                ' and a level-2 operation-log entry.
                If intRtn = 9 Then
                    comMsg.DispMsg("E0028", Me.Text, Me.Text)
                    'データベースエラー
                    sMsg = "異常終了：" & btnIkkatsu.Text & "処理"
                    If FuncOperationLog(CreateOperationLog(2, Me.Text, sMsg)) = False Then
                        comMsg.DispMsg("E0001", Me.Text, "操作ログ")
                    End If
                End If
            Else

                comMsg.DispMsg("I0002", Me.Text, Me.Text)
            End If
            '操作ログ
            If FuncOperationLog(CreateOperationLog(0, Me.Text, btnIkkatsu.Text & "処理終了")) = False Then
                comMsg.DispMsg("E0001", Me.Text, "操作ログ")
            End If
            lblRow.Text = -1
            ' Runs after success and after failure alike, and uses the current filters.
            btnSearch_Click(sender, e)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Requires a deposit date, a deposit category and at least one ticked row, focusing the
    ''' offending control on each failure. For each ticked row that has a bill ID, it then asks
    ''' Q0101 once per payer and billing date on which money has already been received; Cancel on
    ''' any of these stops the whole save.
    ''' </summary>
    Private Function SaveDataCheck() As Boolean
        Dim flgSelect As Boolean    '選択フラグ

        If String.IsNullOrWhiteSpace(txtNyukin.Text) Then
            comMsg.DispMsg("E0002", Me.Text, "入金日")
            txtNyukin.Focus()
            Return False
        End If
        If String.IsNullOrWhiteSpace(com.FncConvEmpty(Me.cmbNyukin_KBN.SelectedValue)) Then
            comMsg.DispMsg("E0002", Me.Text, "入金区分")
            cmbNyukin_KBN.Focus()
            Return False
        End If

        For i As Integer = 0 To dgvMinyukin.Rows.Count - 1
            ' CBool(Nothing) is False, so a cell that was never ticked counts as unticked.
            If CBool(dgvMinyukin.Rows(i).Cells("colChk").Value) = True Then
                flgSelect = True
                Exit For
            End If
        Next

        'チェックボックスが未選択の場合はエラー
        If flgSelect = False Then
            comMsg.DispMsg("E0002", Me.Text, "チェック")
            dgvMinyukin.Focus()
            Return False
        End If

        For i As Integer = 0 To dgvMinyukin.Rows.Count - 1
            If CBool(dgvMinyukin.Rows(i).Cells("colChk").Value) = True Then
                If Not String.IsNullOrWhiteSpace(dgvMinyukin.Rows(i).Cells("colSeikyuID").Value) Then
                    '入金消込済での新規入金チェック
                    '整合性チェック...現在発生請求の再発生が行われるため入金の年月を再度チェック
                    Dim strSQL As New StringBuilder
                    ' Groups the bill's received amounts by payer name and billing date, and
                    ' HAVING keeps only groups whose total is not zero, so only bills already
                    ' holding money raise the question.
                    strSQL.Append("SELECT KYS_MEI,SEIKYU_DATE ")
                    strSQL.Append(",SUM(ISNULL(NYUKIN_GAKU,0)) ")
                    strSQL.Append(" FROM T_SEIKYU,T_SEIKYUM LEFT JOIN M_KYS ON T_SEIKYUM.SEIKYUSAKI_ID = M_KYS.KYS_ID ")
                    strSQL.Append("WHERE T_SEIKYU.SEIKYU_ID = @SEIKYU_ID ")
                    strSQL.Append("  AND T_SEIKYUM.SEIKYU_ID = T_SEIKYU.SEIKYU_ID ")
                    strSQL.Append("  GROUP BY KYS_MEI,SEIKYU_DATE ")
                    strSQL.Append("  HAVING SUM(ISNULL(NYUKIN_GAKU,0))<>0 ")
                    '引数設定
                    Dim dt = CreateParamDataTable()  'DB用パラメータ作成
                    ' Integer.Parse needs the cell to hold integer text; the blank check above
                    ' only keeps empty cells out.
                    AddParamDataTable(dt, "@SEIKYU_ID", SqlDbType.Int, Integer.Parse(dgvMinyukin.Rows(i).Cells("colSeikyuID").Value)) '請求ID
                    Dim objResult As DataTable = GetDataTable(strSQL.ToString, dt)
                    ' The SQL is logged only when csLog4NetLvl is "DEBUG".
                    If csLog4NetLvl.Equals("DEBUG") Then
                        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)
                        log.Info(mdlCommandTextWithParameters)
                    End If
                    For j As Integer = 0 To objResult.Rows.Count - 1
                        ' Only Cancel stops the save; any other answer moves on to the next group
                        ' or row.
                        If comMsg.DispMsg("Q0101", _strDefaultFormText, CStr(objResult.Rows(j).Item("KYS_MEI")), Format(objResult.Rows(j).Item("SEIKYU_DATE"), "yyyy/MM")) = vbCancel Then
                            Return False
                        End If
                    Next
                End If
            End If
        Next
        Return True

    End Function

    ''' <summary>
    ''' Runs every ticked row inside one transaction on the shared connection. For each bill the
    ''' existing deposit lines with a positive amount are deleted first, then fncNyukin posts the
    ''' whole detail table with the entered date and category. After the loop the value of result
    ''' decides the outcome: True commits and returns 0, anything else rolls back and returns 9.
    ''' </summary>
    Private Function IkkatsuNyukinSQL() As Integer
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)

        Dim sTimeout As String 'comm.commandTimeOutの値
        Dim dt As DataTable
        Dim systemDateTime As DateTime  'システム日付格納用
        Dim result As Boolean = True
        ' Read once, so every deletion and posting in this run carries the same timestamp.
        systemDateTime = com.GetDateTime()

        Try
            'データベースに接続
            If Not ConnectionSet(Nothing) Then
                Return 9 'エラーの場合終了
            End If

            'commandTimeOutの値をCommonMdlから取得
            sTimeout = CStr(GetDBCommandTimeOutSet())

            Using comm As New SqlCommand
                ' The command is bound to the transaction, so chkSeikyu's reads and every write
                ' from com share it.
                Dim trn As SqlTransaction = Con.BeginTransaction()  'トランザクション開始
                comm.Connection = Con
                comm.Transaction = trn

                '消込処理の開始
                For i As Integer = 0 To dgvMinyukin.Rows.Count - 1
                    If CBool(dgvMinyukin.Rows(i).Cells("colChk").Value) Then
                        '入金情報を取得
                        dt = chkSeikyu(comm, CStr(dgvMinyukin.Rows(i).Cells("colSeikyuID").Value))
                        '既存の入金は事前に削除
                        For j As Integer = 0 To dt.Rows.Count - 1
                            '入金額＞０の物だけ探す
                            If com.FncConvZeno(dt.Rows(j).Item("NYUKIN_GAKU")) > 0 Then
                                result = com.fncdelNyukin(comm, dt.Rows(j), systemDateTime, sTimeout)
                                ' Exit For leaves only the inner loop; with result False this
                                ' row's posting is skipped and the outer loop moves on to the next
                                ' row.
                                If result = False Then Exit For
                            End If
                        Next
                        If result Then
                            '入金処理
                            result = com.fncNyukin(comm, dt, txtNyukin.Value.Value, CInt(cmbNyukin_KBN.SelectedValue), 1, systemDateTime, sTimeout, "", Nothing).retBool
                        End If
                    End If
                Next

                If result Then
                    trn.Commit()
                    Return 0  'コミット
                End If
                trn.Rollback()  'ロールバック
                Return 9

            End Using
        Catch ex As Exception
            ' Any exception shows the message, logs the stack trace and returns 9.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace.ToString)   'エラー内容（スタックトレース）
            Return 9

        Finally
            ConnectionClose()
        End Try
    End Function

    ''' <summary>
    ''' 請求・入金情報取得
    ''' </summary>
    ''' <param name="command">プロセスで確立したコマンドオブジェクト</param>
    ''' <param name="_seikyuid">請求ID</param>
    Private Function chkSeikyu(ByVal command As SqlCommand, ByVal _seikyuid As String) As DataTable
        ' Loads every live detail (DFG = 0) of one bill, with the deposit lines that share its
        ' SEIKYU_ID and SEQ_NO. The LEFT JOIN keeps details with no deposit, giving NYUKIN_GAKU 0
        ' and a NULL NYUKIN_ID, and a detail with several deposit lines appears once for each. The
        ' query runs through the caller's command, so it reads inside the caller's transaction.
        Dim dtList As New DataTable
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod.Name)
        Try
            Dim SqlString As New StringBuilder
            SqlString.Append("SELECT ")
            SqlString.Append(" T_SEIKYUM.SEIKYU_ID, ")
            SqlString.Append(" T_SEIKYUM.SEQ_NO AS SEIKYU_SEQ_NO, ")
            SqlString.Append(" SEIKYUSAKI_ID, ")
            SqlString.Append(" ISNULL(SEIKYU_GAKU, 0)  AS KINGAKU, ")
            SqlString.Append(" ISNULL(TAX_GAKU, 0)    AS TAX_GAKU, ")
            SqlString.Append(" ISNULL(T_NYUKINM.NYUKIN_GAKU, 0) AS NYUKIN_GAKU, ")
            SqlString.Append(" NYUKIN_ID, ")
            SqlString.Append(" T_NYUKINM.SEQ_NO AS NYUKIN_SEQ,")
            SqlString.Append(" T_SEIKYUM.NYUKIN_ITEM,")
            SqlString.Append(" T_SEIKYU.KEIYAKU_ID,")
            SqlString.Append(" T_SEIKYU.KY_SEQ")
            SqlString.Append(" FROM T_SEIKYU,T_SEIKYUM ")
            SqlString.Append(" LEFT JOIN T_NYUKINM ON T_SEIKYUM.SEIKYU_ID = T_NYUKINM.SEIKYU_ID AND T_SEIKYUM.SEQ_NO = T_NYUKINM.SEQ_NO ")
            SqlString.Append("WHERE T_SEIKYUM.SEIKYU_ID = @SEIKYU_ID ")
            SqlString.Append("  AND T_SEIKYU.SEIKYU_ID = T_SEIKYUM.SEIKYU_ID ")
            SqlString.Append("  AND T_SEIKYUM.DFG = " & 0 & " ")
            '引数設定
            Dim dt = CreateParamDataTable()  'DB用パラメータ作成
            AddParamDataTable(dt, "@SEIKYU_ID", SqlDbType.Int, _seikyuid)  '請求ID
            dtList = GetDataTable(command, SqlString.ToString(), dt)
            log.Info(mdlCommandTextWithParameters)  'ログ出力
        Catch ex As Exception      'エラー時処理
            ' On failure the table created at the start is returned empty, so the caller's
            ' deletion loop has no rows to visit.
            MessageBox.Show(ex.Message.ToString)
            log.Error(ex.StackTrace.ToString)   'エラー内容（スタックトレース）
        End Try
        Return dtList
    End Function

    ''' <summary>
    ''' クリアーボタン押下時イベント
    ''' </summary>
    ''' <param name="sender">オブジェクト</param>
    ''' <param name="e">イベント</param>
    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click

        ' Clears the inputs and labels, then empties the grid's bound table and disables the
        ' result buttons and grid, the same state Load leaves.
        ClearDisp()

        'グリッドクリア
        With dgvMinyukin
            Dim dt = CType(.DataSource, DataTable)
            ClearDataGridList(dt)
            .DataSource = dt
        End With

        btnCsv.Enabled = False

        Me.btnIkkatsu.Enabled = False
        Me.btnSeikyu.Enabled = False

        dgvMinyukin.Enabled = False
    End Sub

    ''' <summary>
    ''' Walks only the form's direct children. Unlike init it sets combos to index 0, which for the
    ''' account combo is the blank NULL row. Any control whose name contains "grp" switches back to
    ''' account mode through rbYachin's CheckedChanged, and every lbl match resets lblRow to "-1".
    ''' </summary>
    Private Sub ClearDisp()
        'クリアするコントロールを取得
        For Each c As Control In Me.Controls
            'テキストクリア
            If c.Name.Contains("txt") Then
                c.Text = Nothing
            End If
            If c.Name.Contains("grp") Then
                Me.rbYachin.Checked = True
            End If
            If c.Name.Contains("lbl") Then
                c.Text = Nothing
                lblRow.Text = -1
            End If
            If c.Name.Contains("cmb") Then
                CType(c, ComboBox).SelectedIndex = 0
                c.Controls.Clear()
            End If
            If c.Name.Contains("dgv") Then
                c.Controls.Clear()
            End If

        Next

    End Sub
    Private Sub btnHOSHO_GYS_ID_Click(sender As Object, e As EventArgs) Handles btnHOSHO_GYS_ID.Click
        Dim frm As frmHoshokaish_kensaku

        ' Same owner and disable pattern as the property lookup; the guarantor lookup also
        ' receives -1.
        frm = New frmHoshokaish_kensaku(Me, -1) With {.Owner = Me}
        frm.Show()
        Me.Enabled = False
    End Sub
    Private Sub btnFURIKAE_INFO_ID_Click(sender As Object, e As EventArgs) Handles btnFURIKAE_INFO_ID.Click
        Dim frm = New frmTransfer_kensaku(Me) With {.Owner = Me}
        frm.Show()
        Me.Enabled = False
    End Sub
    ''' <summary>
    ''' GetTableData returns the HOSHO_GYS_MEI of the M_HOSHO_GYS row whose HOSHO_GYS_ID matches the
    ''' text. A blank result, whether the row is missing or its name is blank, shows E0100 and
    ''' cancels validation with the text selected. An empty box only clears the name.
    ''' </summary>
    Private Sub txtHOSHO_GYS_ID_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtHOSHO_GYS_ID.Validating
        If Not String.IsNullOrWhiteSpace(txtHOSHO_GYS_ID.Text) Then
            Dim comMsg As New CommonMsg  'MSGｸﾗｽのインスタンス生成
            Dim KeySet(1) As String   'キー項目情報の設定
            Dim strRtn As String  '値格納用

            KeySet(0) = "HOSHO_GYS_ID"
            KeySet(1) = txtHOSHO_GYS_ID.Text
            strRtn = GetTableData("M_HOSHO_GYS", "HOSHO_GYS_MEI", 1, KeySet)
            If String.IsNullOrWhiteSpace(strRtn) Then
                lblHOSHO_GYS_MEI.Text = String.Empty
                comMsg.DispMsg("E0100", _strDefaultFormText, txtHOSHO_GYS_ID.Text, "保証会社マスタ")
                e.Cancel = True
                txtHOSHO_GYS_ID.SelectAll()
                Exit Sub
            Else
                lblHOSHO_GYS_MEI.Text = strRtn
            End If
        Else
            lblHOSHO_GYS_MEI.Text = String.Empty
        End If
    End Sub
    Private Sub txtFURIKAE_INFO_ID_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtFURIKAE_INFO_ID.Validating
        ' Same pattern as the property check: looks among rows with DFG = 0, shows E0100 and keeps
        ' the focus when none is found, shows the first row's name when one is, and clears the
        ' name when the box is empty.
        If Not String.IsNullOrWhiteSpace(txtFURIKAE_INFO_ID.Text) Then
            Dim sSqlString As New StringBuilder
            Dim dt As New DataTable
            sSqlString.Append("SELECT FURIKAE_INFO_ID, FURIKAE_INFO_MEI ")
            sSqlString.Append(" FROM M_FURIKAE_INFO")
            sSqlString.Append(" WHERE FURIKAE_INFO_ID = @FURIKAE_INFO_ID ")
            sSqlString.Append(" AND DFG = " & 0)

            dt = CreateParamDataTable()
            AddParamDataTable(dt, "@FURIKAE_INFO_ID", SqlDbType.Int, txtFURIKAE_INFO_ID.Text)

            Dim dtWork As DataTable = GetDataTable(sSqlString.ToString, dt)
            If dtWork.Rows.Count = 0 Then
                comMsg.DispMsg("E0100", _strDefaultFormText, txtFURIKAE_INFO_ID.Text, "口座振替情報マスタ")
                lblFURIKAE_INFO_MEI.Text = ""
                e.Cancel = True
                txtFURIKAE_INFO_ID.SelectAll()
            Else
                lblFURIKAE_INFO_MEI.Text = CStr(dtWork.Rows(0).Item("FURIKAE_INFO_MEI"))
            End If
        Else
            lblFURIKAE_INFO_MEI.Text = ""
        End If
    End Sub

End Class
