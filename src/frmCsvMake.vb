' Builds fixed-width bank transfer files from bills whose total exceeds the amount received. A
' search fills the grid with one row per payer, property and room for the chosen month or closing
' date. Each row's amounts are then raised by that row's earlier unpaid bills, and the create
' button writes the checked rows for the chosen transfer provider. The search must run first: it
' fills the grid that validation, file writing and the detail form all read, and it enables the
' buttons that init disables. Writing runs MakeCsv, then getM_FURIKAE_INFO, Make_CsvFile and
' BackUp_CsvFile, each returning 0 for success and 9 for failure. The hidden lblRow label carries
' the selected payer ID from a detail round trip into the next search, and -1 in it means no row
' to reselect.
Imports log4net
Imports REMS.CommonFormat
Imports REMS.CommonMdl
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports System.Text.Encoding

''' <summary>
''' Holds per-form state: the default caption, which titles every message and names the custom log,
''' and the configured transfer IDs that switch the search to stricter joins.
''' </summary>
Public Class frmCsvMake


  '-------------------- モジュール変数 --------------------'
  Private _strDefaultFormText As String ' デフォルトFormText
  ''' <summary>
  ''' Read by btnKoza_Click through ShowTransfer; while it is True no new search window is created,
  ''' though this form is still disabled. Nothing in this form sets it to True.
  ''' </summary>
  Dim _ShowTransfer As Boolean = False ' 口座振替検索のインスタンスが一度のみであることをチェック

  '☆request_ver1.1
  ' 全銀協引落し用の請求を選択したときの請求ID
  Dim _strSeikyuId As String
  Dim _strSeqNo As String

  '-------------------- 定数 --------------------'

  '-------------------- プロパティ --------------------'
  ' 口座振替検索のインスタンスが一度のみであることをチェック
  Public Property ShowTransfer As Boolean
    Get
      Return _ShowTransfer
    End Get
    Set(Value As Boolean)
      _ShowTransfer = Value
    End Set
  End Property

  '-------------------- プロパティのキャッシュ（頻繁に使用するため） --------------------'

  '-------------------- API --------------------'

  '-------------------- オブジェクト --------------------'
  Private _configFurikaeInfoIdItems As String()

  '-------------------- 共有オブジェクト --------------------'
  Private com As New Common
  ''' <summary>
  ''' Shared message helper; several methods declare a local CommonMsg of the same name, which hides
  ''' this one inside them.
  ''' </summary>
  Private comMsg As New CommonMsg


#Region "フォームイベント"
  ''' <summary>
  ''' 画面が表示された時のイベント
  ''' </summary>
  Private Sub frmCsvMake_Load(sender As Object, e As EventArgs) Handles Me.Load

    ' フォーマット（注意：コードを一番上に記述してください）
    Dim CF As New CommonFormat

    '画面表示位置
    Me.Top = 1
    Me.Left = 1


    'KeyDownイベント用
    Me.KeyPreview = True
    ' KeyPreview lets the form see keys before the focused control does, so this handler can turn
    ' Enter into a Tab move before the control acts on it.
    AddHandler KeyDown, New KeyEventHandler(AddressOf frmCsvMake_KeyDown)

    ' デフォルトスタイルをモジュール変数に設定
    _strDefaultFormText = Me.Text

    '各キーイベント設定を行う
    setCtrlEvent()

    ' カスタムログインスタンス設定（注意：コードを「一番上の操作履歴書き込み」の前に記述してください）
    CommonMdl.CreateCustomLog(_strDefaultFormText.Replace("/", "_"))


    ' 表示項目の初期処理関数
    init()

    '②  権限の制御設定関数：メニューのForm Loadに設定するファンクションを記述する。
    SosaKengen()

    ' Comma-separated list from the Furikae_Info_Id app setting. btnSearch_Click compares the
    ' entered ID with these entries as exact text, and Split does not trim, so spaces around the
    ' commas stop a match.
    _configFurikaeInfoIdItems = Split(Configuration.ConfigurationManager.AppSettings.Get("Furikae_Info_Id"), ",")

  End Sub

  ''' <summary>
  ''' KeyDownイベント
  ''' </summary>
  Private Sub frmCsvMake_KeyDown(sender As Object, e As KeyEventArgs)
    ' Control.ToString starts with the type's full name, so grids match the DataGridView test; a
    ' text box whose text contains "dgv" is also treated as a grid.
    Dim ctl As Control = Me.ActiveControl
    Dim activeControlName As String = ""
    If ctl IsNot Nothing Then
      activeControlName = ctl.ToString
    End If
    If Not (activeControlName.Contains("DataGridView") Or activeControlName.Contains("dgv")) Then

      ' Enter moves focus forward and Shift+Enter moves it backward. Handled keeps the Enter from
      ' also reaching the control, while inside a grid Enter keeps its normal grid behaviour.
      If e.KeyCode = Keys.Enter Then
        ' タブキーを加工して本来の動作を維持する。shiftが押されていた場合は逆順にする。
        Me.ProcessTabKey(Not e.Shift)
        e.Handled = True
      End If
    End If

  End Sub

  ''' <summary>
  ''' 各キーイベント設定を行う
  ''' </summary>
  Private Sub setCtrlEvent()
    ' Runs once at load, before init, so the handlers are attached only once per form instance.
    setEvent(Me.Controls)
  End Sub

  ''' <summary>
  ''' frmCsvMakeコントロールにイベントを設定する
  ''' </summary>
  ''' <param name="Controls"></param>
  Private Sub setEvent(ByVal Controls As Object)

    ' Only the form's direct children are visited, so text boxes inside panels or group boxes get
    ' no KeyPress handler here. A disabled IME is what marks a box as numeric-only.
    For Each ctl As Control In Controls
      'テキストボックスの場合
      If TypeOf ctl Is TextBox Then
        If DirectCast(ctl, TextBox).ImeMode = ImeMode.Disable Then
          AddHandler DirectCast(ctl, TextBox).KeyPress, AddressOf NumericText_KeyPress
        Else
          AddHandler DirectCast(ctl, TextBox).KeyPress, AddressOf TextBox_KeyPress
        End If
      End If
    Next
  End Sub
  ''' <summary>
  ''' 項目の初期処理関数
  ''' </summary>
  Private Sub init()

    ' GetAllControls also returns nested controls, unlike setEvent, and each control is reset
    ' according to the prefix in its name.
    Dim com As New Common
    ' フォーム上の部品をすべて取得
    Dim edit_Objects As Control() = com.GetAllControls(Me)

    For Each ctrl As Control In edit_Objects
      ' Or does not short-circuit, so both Contains calls always run. lblRow is itself a label, so
      ' it is blanked and then set back to -1 on every label or text-box pass. It therefore ends
      ' the loop at -1, which btnSearch_Click parses as "no row to reselect".
      If ctrl.Name.Contains("lbl") Or ctrl.Name.Contains("txt") Then
        ctrl.Text = Nothing
        lblRow.Text = -1
      ElseIf ctrl.Name.Contains("cmb") Then
        ' DirectCast requires every control whose name contains cmb to be a ComboBox; any other
        ' type throws InvalidCastException here.
        Dim cmb As ComboBox = DirectCast(ctrl, ComboBox)
        cmb.SelectedIndex = -1
        ctrl.Controls.Clear()
      ElseIf ctrl.Name.Contains("dgv") Then
        ' Empties the grid's bound table in place and binds it again, so the grid's columns stay
        ' while its rows go.
        Dim dgv As DataGridView = DirectCast(ctrl, DataGridView)
        Dim ds As DataTable = dgv.DataSource
        CommonMdl.ClearDataGridList(ds)
        dgv.DataSource = ds
      End If
    Next

    ' 設定当月,振替依頼日:操作日付(当月)
    Dim dtmFirstDayOfThisMonth As DateTime
    ' Defaults the month filter to the first day of the current month; txtSeikyutsuki_ValueChanged
    ' keeps any later choice on day 1 as well.
    dtmFirstDayOfThisMonth = New DateTime(DateTime.Today.Year, DateTime.Today.Month, 1)
    Me.txtSeikyutsuki.Value = dtmFirstDayOfThisMonth
    ' The create, CSV and detail buttons and the grid stay off until a search returns rows;
    ' btnSearch_Click is what turns them on again.
    btnCsv.Enabled = False
    btnSeikyuM.Enabled = False
    btnSakusei.Enabled = False
    dgvCsvMakeList.Enabled = False
  End Sub


  ''' <summary>
  ''' 操作権限制御
  '''1: システム管理者からすべてのユーザーの操作権限を許可している
  '''2: 実行するフォームの部品によって、フォームの読み込みの時に、
  '''　　ユーザーに操作権限がない場合にこのファンクションを実行し、すべてのボタンをディセーブルにする
  ''' </summary>
  Private Sub SosaKengen()

    Dim com As New Common

    ' Without CSV_MAKE_02 for the logged-in user, every control whose name contains btn is
    ' disabled, search included. The End button is re-enabled afterwards, so the form can always
    ' be closed.
    If Not com.isSosakengen(sLoginInfo.LoginUserID, "CSV_MAKE_02") Then
      Dim edit_Objects As Control() = com.GetAllControls(Me)

      For Each ctrl As Control In edit_Objects
        If ctrl.Name.Contains("btn") Then
          ctrl.Enabled = False
        End If
      Next
    End If
    ' 終了ボタンだけは常に有効とする。
    btnEnd.Enabled = True
  End Sub
  ''' <summary>
  ''' TextBoxのKeyPressイベントハンドラー
  ''' </summary>
  Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    com.TextBox_KeyPress(sender, e)
  End Sub

  ''' <summary>
  ''' NumericTextBoxのKeyPressイベントハンドラー
  ''' </summary>
  Private Sub NumericText_KeyPress(ByVal sender As Object,
                                       ByVal e As System.Windows.Forms.KeyPressEventArgs)
    com.NumericText_KeyPress(sender, e)
  End Sub

  ''' <summary>
  ''' TextBox:半角数字 -(ﾏｲﾅｽ)のKeyPressイベントハンドラー
  ''' </summary>
  Private Sub NumericHyphenText_KeyPress(ByVal sender As Object,
                                         ByVal e As System.Windows.Forms.KeyPressEventArgs)
    com.NumericHyphenText_KeyPress(sender, e)
  End Sub

  ''' <summary>
  ''' 終了ボタン押下処理
  ''' </summary>
  Private Sub btnEnd_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles btnEnd.Click

    ' Reuses the Disposed handler, so both the button and disposal end in Me.Close.
    frmCsvMake_Disposed(sender, e)
  End Sub

  ''' <summary>
  ''' 画面終了
  ''' </summary>
  Private Sub frmCsvMake_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles Me.Disposed

    ''現在表示しているフォームを閉じる
    Me.Close()

  End Sub

#End Region
#Region "口座振替先関連"


  ''' <summary>
  ''' 口座振替先情報ID入力時検証イベント
  ''' </summary>
  Private Sub txtFURIKAE_INFO_ID_Validating(sender As Object, e As CancelEventArgs) Handles txtFURIKAE_INFO_ID.Validating

    ' Blank input is accepted and only clears the name label, so an empty field never holds focus;
    ' SaveDataCheck and SaveDataCheck_Search reject the blank later.
    If Not String.IsNullOrWhiteSpace(txtFURIKAE_INFO_ID.Text) Then

      Dim Log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

      ' 共有情報を参照する
      Dim sql As New StringBuilder
      sql.Append("SELECT FURIKAE_INFO_ID, FURIKAE_INFO_MEI ")
      sql.Append(" FROM M_FURIKAE_INFO")
      sql.Append(" WHERE FURIKAE_INFO_ID = @FURIKAE_INFO_ID ")
      sql.Append(" AND DFG = 0")
      ' バインド
      Dim bindParam As DataTable = CreateParamDataTable()
      ' The text is bound as Int, so the lookup compares numerically with the master's ID.
      AddParamDataTable(bindParam, "@FURIKAE_INFO_ID", SqlDbType.Int, Me.txtFURIKAE_INFO_ID.Text)
      Dim mdt As DataTable = GetDataTable(sql.ToString, bindParam)
      ' ログに記録
      Log.Info(mdlCommandTextWithParameters)

      ' When no row is found, E0100 names the entered ID and the master table, and the name label
      ' is blanked. Cancel then keeps focus in the box with its text selected, ready to retype.
      If mdt.Rows.Count = 0 Then
        '   該当データなし
        comMsg.DispMsg("E0100", _strDefaultFormText, Me.txtFURIKAE_INFO_ID.Text,
                       "口座振替情報マスタ")
        Me.lblFURIKAE_INFO_MEI.Text = ""
        ' 入力チェックNG
        e.Cancel = True
        ' Selecting the text lets the next keystroke replace the rejected ID.
        Me.txtFURIKAE_INFO_ID.SelectAll()
      Else
        '   該当データあり
        Me.lblFURIKAE_INFO_MEI.Text = mdt.Rows(0)("FURIKAE_INFO_MEI")
      End If

    Else

      Me.lblFURIKAE_INFO_MEI.Text = ""

    End If

  End Sub
  ''' <summary>
  ''' 口座振替先（検索キー）押下処理
  ''' </summary>
  Private Sub btnKoza_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles btnKoza.Click
    ' Opens the provider search window only while the flag is False and passes this form to its
    ' constructor.
    If ShowTransfer = False Then
      Dim frmTransfer As New frmTransfer_kensaku(Me)
      'フォームの親を設定
      frmTransfer.Owner = Me
      frmTransfer.Show()
      frmTransfer.Activate()
    End If
    ' The form disables itself even when no window was opened, and no code in this form re-enables
    ' it after this point.
    Me.Enabled = False
  End Sub
#End Region

#Region "出力ファイル関連"
  ''' <summary>
  ''' 作成ボタン押下処理
  ''' </summary>
  Private Sub btnSakusei_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles btnSakusei.Click
    Dim comMsg As New CommonMsg
    '  カスタムログインスタンス生成（注意：コードを「一番上の操作履歴書き込み」の前に記述してください）
    CommonMdl.CreateCustomLog(_strDefaultFormText.Replace("/", "_"))
    ' Order: validate, confirm with Q0006, disable the form, log the start, write, report, log the
    ' end, re-enable. Both an early Exit Sub before the disable and the Catch leave the form
    ' usable.
    Try
      '入力チェック
      If Not SaveDataCheck() Then
        Exit Sub
      End If
      '確認メッセージを表示する
      If comMsg.DispMsg("Q0006", _strDefaultFormText, "ファイル", "出力") = DialogResult.Cancel Then
        Exit Sub
      End If
      ' The form stays disabled for the whole write so the grid cannot change while records are
      ' built; both the normal path and the Catch enable it again.
      Me.Enabled = False

      '  操作ログ書き込み
      If Not (FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, Me.btnSakusei.Text & "処理開始"))) Then
        comMsg.DispMsg("E0001", _strDefaultFormText, "操作ログ")
      End If
      ' MakeCsv returns only 0 or 9. 0 shows I0002; 9 shows E0028 and adds an extra operation-log
      ' entry created with kind 2, before the shared end entry.
      Select Case MakeCsv()
        Case 0
          comMsg.DispMsg("I0002", _strDefaultFormText, _strDefaultFormText)
        Case 9
          comMsg.DispMsg("E0028", _strDefaultFormText, _strDefaultFormText)
          '  操作ログ書き込み
          If Not (FuncOperationLog(CreateOperationLog(2, _strDefaultFormText, "異常終了：" & Me.btnSakusei.Text & "処理"))) Then
            comMsg.DispMsg("E0001", _strDefaultFormText, "操作ログ")
          End If
      End Select
      '  操作ログ書き込み
      If Not (FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, Me.btnSakusei.Text & "処理終了"))) Then
        comMsg.DispMsg("E0001", _strDefaultFormText, "操作ログ")
      End If

      ' Re-enabled after the end log entry, whatever MakeCsv returned.
      Me.Enabled = True

    Catch ex As Exception
      ' Exceptions from validation, messages or logging land here; the text is shown and nothing
      ' is logged.
      Me.Enabled = True
      MessageBox.Show(ex.Message)
    End Try

  End Sub

  ''' <summary>
  '''  入力チェック
  ''' </summary>
  ''' <returns>True/False</returns>
  Private Function SaveDataCheck() As Boolean

    ' Either the month or the closing date is enough; only both blank fails. Checks run in field
    ' order and stop at the first failure, focusing that field.
    If String.IsNullOrWhiteSpace(txtSeikyutsuki.Text) AndAlso String.IsNullOrWhiteSpace(txtSeikyubi.Text) Then
      comMsg.DispMsg("E0002", _strDefaultFormText, "家賃月 または 請求締日")
      Me.txtSeikyubi.Focus()
      Return (False)
    End If
    ' The ID field is checked for presence only; its Validating handler has already checked it
    ' against the master.
    If String.IsNullOrWhiteSpace(txtFURIKAE_INFO_ID.Text) Then
      comMsg.DispMsg("E0002", _strDefaultFormText, "口座振替先ID")
      Me.txtFURIKAE_INFO_ID.Focus()
      Return (False)
    End If
    ' The transfer request date is required because its month and day go into the header record.
    If String.IsNullOrWhiteSpace(txtFurikaeIraihi.Text) Then
      comMsg.DispMsg("E0002", _strDefaultFormText, "振替依頼日")
      Me.txtFurikaeIraihi.Focus()
      Return (False)
    End If
    ' CSV/全銀協データ一覧情報の中で出力対象がいるかどうかをチェックする。
    If Not Me.ChkSelectedDgvCsvMakeList() Then
      Return (False)
    End If
    Return (True)
  End Function

  ''' <summary>
  '''  検索ボタン処理時の入力チェック
  ''' </summary>
  ''' <returns>True/False</returns>
  Private Function SaveDataCheck_Search() As Boolean

    ' Same checks as SaveDataCheck, but without the request date and the checked-row test, since
    ' the grid is not filled when searching.
    If String.IsNullOrWhiteSpace(txtSeikyutsuki.Text) AndAlso String.IsNullOrWhiteSpace(txtSeikyubi.Text) Then
      comMsg.DispMsg("E0002", _strDefaultFormText, "家賃月 または 請求締日")
      Me.txtSeikyubi.Focus()
      Return (False)
    End If

    ' SelectAll before Focus, so the box gains focus with any whitespace already selected.
    If String.IsNullOrWhiteSpace(txtFURIKAE_INFO_ID.Text) Then
      comMsg.DispMsg("E0002", _strDefaultFormText, "口座振替先ID")
      Me.txtFURIKAE_INFO_ID.SelectAll()
      Me.txtFURIKAE_INFO_ID.Focus()
      Return (False)
    End If

    Return (True)

  End Function

  ''' <summary>
  ''' 全選択ボタン押下処理
  ''' </summary>
  Private Sub BtnSentaku_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles btnSentaku.Click

    ' On an empty grid Rows.Count is 0, so the loop body never runs.
    Dim i As Integer

    ' DataGridView行数分ループ

    For i = 0 To dgvCsvMakeList.Rows.Count - 1

      ' チェックボックスのチェックをオンにする
      dgvCsvMakeList.Rows(i).Cells("colCheckBox").Value = True

    Next
  End Sub

  ''' <summary>
  ''' 全解除ボタン押下処理
  ''' </summary>
  Private Sub BtnKaijo_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles btnKaijo.Click

    ' Mirror of BtnSentaku_Click, setting every row's check cell to False.
    Dim i As Integer

    ' DataGridView行数分ループ

    For i = 0 To dgvCsvMakeList.Rows.Count - 1

      ' チェックボックスのチェックをオフにする
      dgvCsvMakeList.Rows(i).Cells("colCheckBox").Value = False

    Next
  End Sub

  ''' <summary>
  ''' CSV作成
  ''' </summary>
  ''' <returns>0=正常終了,9=異常終了</returns>
  Private Function MakeCsv() As Integer

    ' Runs the write in fixed order: master lookup, file writing, then backup only when writing
    ' returned 0. Any exception escaping these is shown, logged and returned as 9.
    Dim Log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
    ' The time is taken before any file is written, and the backup file name is built from it.
    Dim CreateDate As DateTime = com.GetDateTime()
    Try
      ' 入力パラメータの口座振替先情報のcsvファイル出力先情報のフォルダパスを取得するためデータテーブルを作成
      Dim retMst As DataTable = Me.getM_FURIKAE_INFO()

      ' CSVファイル作成
      Dim _result As Integer = Make_CsvFile(retMst)

      If _result = 0 Then
        ' CSVファイルバックアップ
        _result = BackUp_CsvFile(CreateDate, retMst)
      End If
      ' Returns the backup's code after a successful write, or the write's own 9, without a
      ' backup.
      Return _result
    Catch ex As Exception
      MessageBox.Show(ex.Message)
      Log.Error(ex.StackTrace.ToString())
      Return 9
    End Try
  End Function

  ''' <summary>
  ''' CSVバックアップ出力
  ''' </summary>
  ''' <param name="retMst">口座振替先情報</param>
  ''' <returns>0=正常終了,9=異常終了</returns>
  Private Function BackUp_CsvFile(ByVal _CreateDate As DateTime, ByVal retMst As DataTable) As Integer

    '' ログ出力
    Dim Log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

    ' Uses only the first master row, so with several providers only that file is backed up. An
    ' empty table makes Rows(0) throw, and the Catch turns that into 9.
    Try
      Dim ora As String
      Dim exa As String
      Dim bUfDirectory As String
      Dim fileName As String

      ' Splits the stored path into file name and folder. For data\out.txt, ora is out.txt and
      ' removing it leaves data\. The copy then goes under a backup subfolder, named with the
      ' 14-digit yyyyMMddHHmmss stamp, an underscore and out.txt.
      ora = Path.GetFileName(retMst.Rows(0).Item("SEND_FILE_MEI"))
      '② exaを設定する
      exa = retMst.Rows(0).Item("SEND_FILE_MEI").ToString()
      '③ bUfDirectoryにoraを入れ、exaより差し引く
      bUfDirectory = exa.Replace(ora, "")
      '④ fileNameを設定する
      fileName = Format(_CreateDate, "yyyyMMddHHmmss")
      ' バックアップ用ディレクトリーを作成する
      If Directory.Exists(bUfDirectory) = False Then
        ' Only the provider's output folder is created here.
        Directory.CreateDirectory(bUfDirectory)
      End If
      ' バックアップファイルパスと名前をフォーマットする
      Dim bkFileName As String = bUfDirectory & IO.Path.DirectorySeparatorChar & "backup" & IO.Path.DirectorySeparatorChar & fileName & "_" & ora

      ' Copies only when the written file exists; a missing file still returns 0.
      If System.IO.File.Exists(exa) Then
        ' Without the overwrite argument, CopyFile throws when a backup with the same second-level
        ' stamp already exists, and that becomes 9.
        My.Computer.FileSystem.CopyFile(exa, bkFileName)
      End If

      Return (0)

    Catch ex As Exception
      Log.Error(ex.Message)
      Log.Error(ex.StackTrace)
      Return (9)


    End Try


  End Function


  ''' <summary>
  ''' CSV作成
  ''' </summary>
  ''' <param name="retMst">口座振替先情報</param>
  ''' <returns>0=正常終了,9=異常終了</returns>
  Private Function Make_CsvFile(ByVal retMst As DataTable) As Integer

    '' ログ出力
    Dim Log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

    ' Writes one file per master row. Each file gets a header from that row's account, then data
    ' records for every checked grid row, a trailer with their count and sum, and an end record.
    ' Each record is 120 characters when every value fits its width. PadLeft and PadRight only add
    ' characters, so a longer value keeps its full length; only the names are cut, by Mid.
    Try
      Dim buf As String
      Dim i As Integer
      For i = 0 To retMst.Rows.Count - 1
        ' Header record: 1, 910, ITKS_CD zero-padded to 10 (1234 becomes 0000001234), a
        ' 40-character name, the request date's MMdd, bank 4, bank name 15, branch 3, branch name
        ' 15, kind 1, account 7 and 17 spaces, 120 in all. MMdd is Mid from position 5 of the
        ' yyyyMMdd text, which keeps the last four characters.
        buf = "" 'csv出力用の文字列(1レコード分)を初期化

        '①「１」で統一（１固定）（１バイト）
        '②「910」で統一（３バイト）
        '③委託者コード（１０バイト）　※10桁固定
        '④委託者名（４０バイト）
        buf = "1" & "910" & retMst.Rows(i).Item("ITKS_CD").ToString.PadLeft(10, "0") & _
              Mid(retMst.Rows(i).Item("ITKS_MEI_KANA"), 1, 40).ToString.PadRight(40) & _
              Mid(Format(txtFurikaeIraihi.Value, "yyyyMMdd"), 5) & _
              retMst.Rows(i).Item("BANK_CD").ToString.PadLeft(4, "0") & _
              Mid(retMst.Rows(i).Item("BANK_MEI_KANA"), 1, 15).ToString.PadRight(15) & _
              retMst.Rows(i).Item("BRANCH_CD").ToString.PadLeft(3, "0") & _
              Mid(retMst.Rows(i).Item("BRANCH_MEI_KANA"), 1, 15).ToString.PadRight(15) & _
              retMst.Rows(i).Item("KOUZA_KIND") & _
              retMst.Rows(i).Item("KOUZA_NO").ToString.PadLeft(7, "0") & _
              Space(17) & vbCrLf

        ' ①「２」で統一(1バイト)
        ' ②金融機関コード(4バイト)
        ' ③金融機関名(１５バイト)
        ' ④支店コード(3バイト)
        ' ⑤支店名(１５バイト)
        ' ⑥「 」４バイト(４バイト)
        ' ⑦預金種目 (１バイト)
        ' ⑧口座番号(7バイト)
        ' ⑨預金者名(30バイト)
        ' ⑩引落金額(１０バイト)
        ' ⑪「0 」(１バイト)
        ' ⑫顧客番号：請求先ID(２０バイト)
        ' ⑬「0 」(１バイト)
        ' ⑭「 」８バイト(８バイト)
        Dim cnt = 0
        ' Count and sum start at zero for each file; decHiki collects the withdrawal amounts of
        ' checked rows for the trailer.
        Dim decHiki As Decimal = 0
        ' Data records come from the grid, not the master table, so every file written in one run
        ' gets the same checked rows.
        For j = 0 To dgvCsvMakeList.Rows.Count - 1
          '  1行ずつCsv出力
          If CType(dgvCsvMakeList.Rows(j).Cells("colCheckBox").Value, Boolean) = True Then
            ' Data record: 2, bank 4, bank name 15, branch 3, branch name 15, four spaces, kind 1,
            ' account 7, holder name 30, amount 10, 0, payer ID 20, 0 and eight spaces, 120
            ' characters. An amount of 12110 is written as 0000012110.
            buf = buf & "2" & dgvCsvMakeList.Rows(j).Cells("colBANK_CD").Value.ToString.PadLeft(4, "0") & _
                        Mid(dgvCsvMakeList.Rows(j).Cells("colBANK_MEI_KANA").Value.ToString, 1, 15).ToString.PadRight(15) & _
                        dgvCsvMakeList.Rows(j).Cells("colBRANCH_CD").Value.ToString.PadLeft(3, "0") & _
                        Mid(dgvCsvMakeList.Rows(j).Cells("colBRANCH_MEI_KANA").Value.ToString, 1, 15).ToString.PadRight(15) & _
                        Space(4) & dgvCsvMakeList.Rows(j).Cells("colKOUZA_KIND").Value.ToString.PadRight(1) & _
                        dgvCsvMakeList.Rows(j).Cells("colKOUZA_NO").Value.ToString.PadLeft(7, "0") & _
                        Mid(dgvCsvMakeList.Rows(j).Cells("colKOUZA_MEIGI_KANA").Value.ToString, 1, 30).ToString.PadRight(30) & _
                        dgvCsvMakeList.Rows(j).Cells("colHIKIOTOSHI_GAKU").Value.ToString.PadLeft(10, "0") & "0" & _
                        dgvCsvMakeList.Rows(j).Cells("colSEIKYUSAKI_ID").Value.ToString.PadLeft(20, "0") & "0" & _
                        Space(8) & vbCrLf
            ' Counts only rows written, which feeds the six-digit count in the trailer.
            cnt += 1

            ' The record uses the cell's raw text, while the sum passes through ConvertNumber and
            ' FncConvZeno so that the trailer total is numeric.
            decHiki += com.FncConvZeno(ConvertNumber(dgvCsvMakeList.Rows(j).Cells("colHIKIOTOSHI_GAKU").Value.ToString))
          End If

        Next j

        '①「８」で統一(1バイト)
        '②件数(6バイト)
        '③引落金額合計(12バイト)
        '④「0」で統一(36バイト)
        '⑤「 」６５バイト(６５バイト)
        buf = buf & "8" & cnt.ToString.PadLeft(6, "0") & decHiki.ToString.PadLeft(12, "0") & "000000000000000000000000000000000000" & Space(65) & vbCrLf

        '1 「９」で統一（１バイト）
        '2 「 」１１９バイト（１１９バイト）
        buf = buf & "9" & Space(119)

        ' buf now holds the header, the data records, the trailer and the end record. The trailer
        ' is 8, a six-digit count, a 12-digit sum, 36 zeros and 65 spaces; the end record is 9
        ' followed by 119 spaces. For example, three rows totalling 36330 start the trailer with
        ' 8, 000003 and 000000036330. In Shift_JIS, ASCII and half-width kana take one byte each,
        ' so character widths equal byte widths for such text.
        Dim EncSJ = System.Text.Encoding.GetEncoding("Shift_JIS")
        ' 出力用ファイルパスを取得する
        Dim sFilePath As String = retMst.Rows(i).Item("SEND_FILE_MEI").ToString()
        ' ファイル名だけを取得する
        Dim sFileName As String = Path.GetFileName(retMst.Rows(i).Item("SEND_FILE_MEI"))
        ' 出力用ディレクトリ
        Dim sDir As String = sFilePath.Replace(sFileName, "")

        ' 出力用ディレクトリを作成する
        If Directory.Exists(sDir) = False Then
          ' The folder is SEND_FILE_MEI without its file name and is created when missing so
          ' StreamWriter can open the path. Append False replaces any earlier file there.
          Directory.CreateDirectory(sDir)
        End If

        ' 出力用ファイル設定
        Using stream As New StreamWriter(retMst.Rows(i).Item("SEND_FILE_MEI"), False, EncSJ)
          ' The records end with CR LF as on Windows (WriteLine ends the file with the platform's LF under Mono).
          stream.Write(buf & vbCrLf)
        End Using

        ' Cleared before the next master row, which rebuilds buf from its own header.
        buf = Nothing
        decHiki = 0D

      Next i

      ' With zero master rows no file is written and 0 is still returned.
      Return (0)

    Catch ex As Exception
      Log.Error(ex.Message)
      Log.Error(ex.StackTrace)
      Return (9)
    End Try
  End Function
  ''' <summary>
  ''' 口座振替先情報からcsvファイル出力先情報のフォルダパスを取得するためデータテーブルを作成
  ''' </summary>
  ''' <returns></returns>
  Private Function getM_FURIKAE_INFO() As DataTable
    '' ログ出力
    Dim Log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

    ' The comma joins make an inner join of the provider master, the company's accounts and the
    ' bank master. A provider whose account or bank row is missing yields no row, so no file is
    ' written for it.
    Dim sql As New StringBuilder

    Dim bindParam As DataTable
    ' Starts as an empty table, so a failed query below still returns a table with no rows.
    Dim outTable As DataTable = New DataTable
    Try
      sql.Append("SELECT ")
      sql.Append("  ITKS_CD ")
      sql.Append(" ,ITKS_MEI_KANA ")
      sql.Append(" ,COMKOUZA.BANK_CD ")
      sql.Append(" ,BANK_MEI_KANA ")
      sql.Append(" ,COMKOUZA.BRANCH_CD ")
      sql.Append(" ,BRANCH_MEI_KANA ")
      sql.Append(" ,KOUZA_KIND ")
      sql.Append(" ,KOUZA_NO ")
      sql.Append(" ,FURIKAE_INFO_ID ")
      sql.Append(" ,SEND_FILE_MEI ")
      sql.Append(" FROM M_FURIKAE_INFO ")
      ' COMPANY_ID comes from the Company_id app setting bound as SmallInt, which limits the
      ' accounts to one company.
      sql.Append("     ,(SELECT KOUZA_SEQ_NO ,BANK_CD,BRANCH_CD,KOUZA_KIND,KOUZA_NO FROM M_COMPANY_KOUZA WHERE COMPANY_ID = @COMPANY_ID) AS COMKOUZA ")
      sql.Append("     ,M_BANK ")
      sql.Append("WHERE 0 = 0 ")
      ' WHERE 0 = 0 lets every following condition start with AND, whether or not the ID filter is
      ' added.
      If Not String.IsNullOrWhiteSpace(txtFURIKAE_INFO_ID.Text) Then
        sql.Append(" AND M_FURIKAE_INFO.FURIKAE_INFO_ID = @FURIKAE_INFO_ID ")
      End If
      sql.Append("  AND M_FURIKAE_INFO.KOUZA_SEQ_NO = COMKOUZA.KOUZA_SEQ_NO ")
      sql.Append("  AND M_BANK.BANK_CD = COMKOUZA.BANK_CD ")
      sql.Append("  AND M_BANK.BRANCH_CD = COMKOUZA.BRANCH_CD ")
      ' Rows without a file path are dropped, since Make_CsvFile needs one to write to.
      sql.Append("  AND M_FURIKAE_INFO.SEND_FILE_MEI IS NOT NULL ")

      '''  作成パラメータ設定
      bindParam = CreateParamDataTable()
      ' The setting text is passed as is; the parameter table carries the SmallInt type.
      Call AddParamDataTable(bindParam, "@COMPANY_ID", SqlDbType.SmallInt, Configuration.ConfigurationManager.AppSettings.Get("Company_id"))

      ' The ID filter and its bind use the same test, so the SQL never names a parameter that is
      ' not bound. SaveDataCheck requires the ID before writing, so on that path both are present.
      If Not String.IsNullOrWhiteSpace(txtFURIKAE_INFO_ID.Text) Then
        Call AddParamDataTable(bindParam, "@FURIKAE_INFO_ID", SqlDbType.Int, Me.txtFURIKAE_INFO_ID.Text)
      End If

      outTable = GetDataTable(sql.ToString, bindParam)
      'SQLログ出力
      Log.Info(mdlCommandTextWithParameters)

    Catch ex As Exception
      ' On error the message is shown and the empty table is returned, so callers see zero rows
      ' instead of an exception.
      MessageBox.Show(ex.Message)
      Log.Error(ex.Message)
      Log.Error(ex.StackTrace)
    End Try

    Return (outTable)


  End Function

  ''' <summary>
  '''  請求月日付設定イベント
  ''' </summary>
  Private Sub txtSeikyutsuki_ValueChanged(sender As Object, e As EventArgs) Handles txtSeikyutsuki.ValueChanged
    ' Snaps any chosen day to day 1 of its month, so the yyyy/MM filters cover the whole month.
    If Not IsNothing(txtSeikyutsuki.Value) Then
      Dim dtmValue As DateTime = DateTime.Parse(txtSeikyutsuki.Value.Value)
      ' Only year and month are kept; the time of day is dropped as well.
      Dim dtmSetDate As DateTime = New DateTime(dtmValue.Year, dtmValue.Month, 1)
      Me.txtSeikyutsuki.Value = dtmSetDate
    End If

  End Sub


  ''' <summary>
  ''' 検索ボタン押下処理
  ''' </summary>
  Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles btnSearch.Click

    ' ログ出力（クラス名とメソッド名）
    Dim Log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
    Dim comMsg As New CommonMsg
    Dim sql As New StringBuilder

    ' Validation runs before the custom log is created and before the start entry. If the start
    ' entry cannot be written, the search is abandoned with no message.
    If Not SaveDataCheck_Search() Then
      Exit Sub
    End If

    'カスタムログインスタンス設定（注意：コードを一番上に記述してください）
    CreateCustomLog(_strDefaultFormText.Replace("/", "_"))

    '操作ログ書き出し
    If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "検索処理開始")) Then
      Exit Sub
    End If

    Try

      ' The inner query sums each bill month per payer, property and room. The outer query folds
      ' those months together, keeping the latest month, summing the amounts and adding
      ' FURIKAE_FEE once per output row.
      sql.Append("SELECT ")
      sql.Append("  a.BUKKEN_MEI ")
      sql.Append(" ,a.ROOM_NO ")
      sql.Append(" ,a.SEIKYUSAKI_MEI ")
      sql.Append(" ,MAX(a.SEIKYU_MONTH) AS SEIKYU_MONTH ")
      sql.Append(" ,SUM(a.SEIKYU_GAKU_TOTAL) AS SEIKYU_GAKU_TOTAL ")
      sql.Append(" ,SUM(a.TARGET_SEIKYU_GAKU_TOTAL) AS TARGET_SEIKYU_GAKU_TOTAL ")
      sql.Append(" ,a.FURIKAE_FEE ")
      ' Example: inner rows of 5000 and 6000 with a fee of 110 give SEIKYU_GAKU_TOTAL 11000 and
      ' HIKIOTOSHI_GAKU 11110. TARGET starts equal to SEIKYU_GAKU_TOTAL; only arrears or a detail
      ' selection make them differ later.
      sql.Append(" ,SUM(a.HIKIOTOSHI_GAKU) + a.FURIKAE_FEE AS HIKIOTOSHI_GAKU ")
      sql.Append(" ,a.BANK_CD ")
      sql.Append(" ,a.BANK_MEI_KANA ")
      sql.Append(" ,a.BRANCH_CD ")
      sql.Append(" ,a.BRANCH_MEI_KANA ")
      sql.Append(" ,a.KOUZA_KIND ")
      sql.Append(" ,a.KOUZA_KIND_MEI ")
      sql.Append(" ,a.KOUZA_NO ")
      sql.Append(" ,a.KOUZA_MEIGI_KANA ")
      sql.Append(" ,a.CUSTOMER_NO ")
      sql.Append(" ,a.SEIKYUSAKI_ID ")
      sql.Append(" ,a.FURIKAE_INFO_ID ")
      sql.Append(" ,a.BUKKEN_ID ")
      sql.Append(" ,a.ROOM_ID ")
      sql.Append(" FROM (")
      sql.Append("SELECT ")
      sql.Append("  BUKKEN_MEI ")
      sql.Append(" ,ROOM_NO ")
      sql.Append(" ,M_KYS.KYS_MEI AS SEIKYUSAKI_MEI ")
      sql.Append(" ,FORMAT(SEIKYU_MONTH, 'yyyy/MM') AS SEIKYU_MONTH ")
      ' NULL tax counts as 0, and amount and tax are summed separately over the group.
      sql.Append(" ,SUM(SEIKYU_GAKU) + SUM(ISNULL(TAX_GAKU, 0)) AS SEIKYU_GAKU_TOTAL ")
      sql.Append(" ,SUM(SEIKYU_GAKU) + SUM(ISNULL(TAX_GAKU, 0)) AS TARGET_SEIKYU_GAKU_TOTAL ")
      sql.Append(" ,ISNULL(M_FURIKAE_INFO.FURIKAE_FEE, 0) AS FURIKAE_FEE ")
      sql.Append(" ,SUM(SEIKYU_GAKU) + SUM(ISNULL(TAX_GAKU, 0)) AS HIKIOTOSHI_GAKU ")
      sql.Append(" ,M_KYS_KOUZA.BANK_CD ")
      sql.Append(" ,BANK_MEI_KANA ")
      sql.Append(" ,M_KYS_KOUZA.BRANCH_CD ")
      sql.Append(" ,BRANCH_MEI_KANA ")
      sql.Append(" ,M_KYS_KOUZA.KOUZA_KIND ")
      sql.Append(" ,M_KBN.KBN_MEI AS KOUZA_KIND_MEI ")
      sql.Append(" ,M_KYS_KOUZA.KOUZA_NO ")
      sql.Append(" ,M_KYS_KOUZA.KOUZA_MEIGI_KANA ")
      sql.Append(" ,T_KEIYAKU.CUSTOMER_NO ")
      sql.Append(" ,T_SEIKYUM.SEIKYUSAKI_ID ")
      sql.Append(" ,M_KYS.FURIKAE_INFO_ID ")
      sql.Append(" ,T_KEIYAKU.BUKKEN_ID ")
      sql.Append(" ,T_KEIYAKU.ROOM_ID ")

      ' Each bill must have detail rows, a payer master, an account and a kind name, because those
      ' joins are INNER.
      sql.Append(" FROM T_SEIKYU ")
      sql.Append("      INNER JOIN T_SEIKYUM ON T_SEIKYU.SEIKYU_ID = T_SEIKYUM.SEIKYU_ID")
      sql.Append("      INNER JOIN M_KYS ON T_SEIKYUM.SEIKYUSAKI_ID = M_KYS.KYS_ID")
      ' Only the payer account with KYS_KOUZA_KBN = 1 is used, and only kinds that have a KBN_KIND
      ' = 24 entry; a payer lacking either drops out.
      sql.Append("      INNER JOIN M_KYS_KOUZA ON T_SEIKYUM.SEIKYUSAKI_ID = M_KYS_KOUZA.KYS_ID AND KYS_KOUZA_KBN = 1")
      sql.Append("      INNER JOIN M_KBN ON M_KYS_KOUZA.KOUZA_KIND = M_KBN.KBN_CD AND M_KBN.KBN_KIND = 24")
      ' LEFT JOIN keeps payers with no provider row, and ISNULL then makes their fee 0.
      sql.Append("      LEFT JOIN M_FURIKAE_INFO ON M_KYS.FURIKAE_INFO_ID = M_FURIKAE_INFO.FURIKAE_INFO_ID ")
      Dim intIndex As Integer = -1
      If Not String.IsNullOrWhiteSpace(Me.txtFURIKAE_INFO_ID.Text) AndAlso
         Not IsNothing(_configFurikaeInfoIdItems) AndAlso
         _configFurikaeInfoIdItems.Length > 0 Then
        ' Exact text match against the configured list, so an entry 7 does not match input 007.
        intIndex = Array.IndexOf(_configFurikaeInfoIdItems, Me.txtFURIKAE_INFO_ID.Text)
      End If
      ' For listed IDs the bank master must match and only contracts with MONTHLY_NYUKIN_KBN = 3
      ' count. For other IDs the bank names may be NULL and every contract counts.
      If intIndex > -1 Then
        sql.Append("      INNER JOIN M_BANK ON M_KYS_KOUZA.BANK_CD = M_BANK.BANK_CD AND M_KYS_KOUZA.BRANCH_CD = M_BANK.BRANCH_CD ")
        sql.Append("      INNER JOIN T_KEIYAKU ON T_SEIKYU.KEIYAKU_ID = T_KEIYAKU.KEIYAKU_ID AND T_SEIKYU.KY_SEQ = T_KEIYAKU.KY_SEQ AND T_KEIYAKU.MONTHLY_NYUKIN_KBN = 3 ")
      Else
        sql.Append("      LEFT JOIN M_BANK ON M_KYS_KOUZA.BANK_CD = M_BANK.BANK_CD AND M_KYS_KOUZA.BRANCH_CD = M_BANK.BRANCH_CD ")
        sql.Append("      INNER JOIN T_KEIYAKU ON T_SEIKYU.KEIYAKU_ID = T_KEIYAKU.KEIYAKU_ID AND T_SEIKYU.KY_SEQ = T_KEIYAKU.KY_SEQ ")
      End If
      sql.Append("      LEFT JOIN T_BUKKEN ON T_KEIYAKU.BUKKEN_ID = T_BUKKEN.BUKKEN_ID ")
      sql.Append("      LEFT JOIN T_ROOM   ON T_KEIYAKU.BUKKEN_ID = T_ROOM.BUKKEN_ID AND T_KEIYAKU.ROOM_ID = T_ROOM.ROOM_ID ")
      ' Only bills whose total exceeds the received total, so fully paid bills never appear.
      sql.Append("WHERE T_SEIKYU.SEIKYU_GAKU_TOTAL > T_SEIKYU.NYUKIN_GAKU_TOTAL ")
      '   条件文設定
      If Not String.IsNullOrWhiteSpace(Me.txtSeikyutsuki.Text) Then
        ' Compares formatted text; the bound value uses the same yyyy/MM pattern, so equality
        ' means the same month.
        sql.Append(" AND FORMAT(SEIKYU_MONTH, 'yyyy/MM') = @SEIKYU_MONTH ")
      End If
      If Not String.IsNullOrWhiteSpace(Me.txtSeikyubi.Text) Then
        sql.Append("  AND FORMAT(SEIKYU_DATE, 'yyyy/MM/dd') = @SEIKYU_DATE ")
      End If
      If Not String.IsNullOrWhiteSpace(Me.txtFURIKAE_INFO_ID.Text) Then
        sql.Append("  AND M_KYS.FURIKAE_INFO_ID = @FURIKAE_INFO_ID ")
      End If
      ' Grouping by month as well keeps one inner row per bill month, which the outer query then
      ' merges.
      sql.Append("GROUP BY M_KYS.FURIKAE_INFO_ID ")
      sql.Append("        ,T_SEIKYUM.SEIKYUSAKI_ID ")
      sql.Append("        ,T_KEIYAKU.BUKKEN_ID ")
      sql.Append("        ,T_KEIYAKU.ROOM_ID ")
      sql.Append("        ,T_BUKKEN.BUKKEN_MEI ")
      sql.Append("        ,T_ROOM.ROOM_NO ")
      sql.Append("        ,M_KYS.KYS_MEI ")
      sql.Append("        ,T_SEIKYU.SEIKYU_MONTH ")
      sql.Append("        ,M_FURIKAE_INFO.FURIKAE_FEE ")
      sql.Append("        ,M_KYS_KOUZA.BANK_CD ")
      sql.Append("        ,BANK_MEI_KANA ")
      sql.Append("        ,M_KYS_KOUZA.BRANCH_CD ")
      sql.Append("        ,BRANCH_MEI_KANA ")
      sql.Append("        ,M_KYS_KOUZA.KOUZA_KIND ")
      sql.Append("        ,M_KBN.KBN_MEI ")
      sql.Append("        ,M_KYS_KOUZA.KOUZA_NO ")
      sql.Append("        ,M_KYS_KOUZA.KOUZA_MEIGI_KANA ")
      sql.Append("        ,T_KEIYAKU.CUSTOMER_NO ")
      sql.Append(") a ")
      ' The outer grouping leaves out SEIKYU_MONTH, so rows for several months of one payer,
      ' property and room become one row.
      sql.Append("GROUP BY a.FURIKAE_INFO_ID ")
      sql.Append("        ,a.SEIKYUSAKI_ID ")
      sql.Append("        ,a.BUKKEN_ID ")
      sql.Append("        ,a.ROOM_ID ")
      sql.Append("        ,a.BUKKEN_MEI ")
      sql.Append("        ,a.ROOM_NO ")
      sql.Append("        ,a.SEIKYUSAKI_MEI ")
      sql.Append("        ,a.FURIKAE_FEE ")
      sql.Append("        ,a.BANK_CD ")
      sql.Append("        ,a.BANK_MEI_KANA ")
      sql.Append("        ,a.BRANCH_CD ")
      sql.Append("        ,a.BRANCH_MEI_KANA ")
      sql.Append("        ,a.KOUZA_KIND ")
      sql.Append("        ,a.KOUZA_KIND_MEI ")
      sql.Append("        ,a.KOUZA_NO ")
      sql.Append("        ,a.KOUZA_MEIGI_KANA ")
      sql.Append("        ,a.CUSTOMER_NO ")
      ' Sorting by provider and payer first keeps a payer's rows together, and the reselect loop
      ' below takes the first match.
      sql.Append(" ORDER BY a.FURIKAE_INFO_ID, a.SEIKYUSAKI_ID, a.BUKKEN_MEI, a.ROOM_NO ")

      '''  作成パラメータ設定
      Dim bindParam As DataTable = CreateParamDataTable()

      ' Each bind repeats the test that added its condition, so every parameter in the SQL is
      ' bound.
      If Not String.IsNullOrWhiteSpace(Me.txtSeikyutsuki.Text) Then
        Call AddParamDataTable(bindParam, "@SEIKYU_MONTH", SqlDbType.VarChar, Format(Me.txtSeikyutsuki.Value, "yyyy/MM"))
      End If

      If Not String.IsNullOrWhiteSpace(Me.txtSeikyubi.Text) Then
        Call AddParamDataTable(bindParam, "@SEIKYU_DATE", SqlDbType.VarChar, Format(Me.txtSeikyubi.Value, "yyyy/MM/dd"))
      End If

      If Not String.IsNullOrWhiteSpace(Me.txtFURIKAE_INFO_ID.Text) Then
        Call AddParamDataTable(bindParam, "@FURIKAE_INFO_ID", SqlDbType.Int, Me.txtFURIKAE_INFO_ID.Text)
      End If

      ' The wait cursor covers the query and the per-row arrears lookups; it is reset on the
      ' normal end and in the Catch.
      System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
      '  SQL実行
      ' データテーブル設定()
      Dim dt As DataTable
      Dim strCommand As String
      ' SaveDataCheck_Search requires a transfer ID, and any non-blank ID is bound above, so a
      ' search from the button always takes the parameterised branch.
      If bindParam.Rows.Count = 0 Then
        dt = GetDataTable(sql.ToString)
        strCommand = sql.ToString
      Else
        ' mdlCommandTextWithParameters holds the SQL text that GetDataTable recorded, which is
        ' what gets logged here.
        dt = GetDataTable(sql.ToString, bindParam)
        strCommand = mdlCommandTextWithParameters
      End If
      ' ログに変換後のSQL文を記録
      Log.Info(strCommand)

      '  検索結果件数チェック
      If dt.Rows.Count > 0 Then

        '   データソース設定
        Me.dgvCsvMakeList.DataSource = dt

        ' 滞納分請求額を表示対象額に含めるため
        For intRow As Integer = 0 To Me.dgvCsvMakeList.Rows.Count - 1
          ' Every row starts checked, so the create button writes all rows unless the user unticks
          ' some.
          Me.dgvCsvMakeList.Rows(intRow).Cells("colCheckBox").Value = True
          Dim dgvrow As DataGridViewRow = Me.dgvCsvMakeList.Rows(intRow)
          ' Runs one extra query per grid row for earlier unpaid amounts. A positive result raises
          ' TARGET and HIKIOTOSHI by the same amount and leaves SEIKYU_GAKU_TOTAL as fetched, so
          ' the colours show the change.
          Dim decTaino As Decimal = GetUnpaidSeikyu(dgvrow.Cells("colSEIKYUSAKI_ID").Value,
                                                    dgvrow.Cells("colFURIKAE_INFO_ID").Value,
                                                    dgvrow.Cells("colBUKKEN_ID").Value,
                                                    dgvrow.Cells("colROOM_ID").Value)
          ' Example: SEIKYU_GAKU_TOTAL 10000, fee 110, arrears 3000. TARGET becomes 13000 and
          ' HIKIOTOSHI 13110. 13000 differs from 10000, so the target cell turns yellow, and
          ' because it is larger the amount cell turns peach.
          If decTaino > 0 Then
            Dim decSeikyuGakuTotal As Decimal = com.FncConvZeno(dgvrow.Cells("colTARGET_SEIKYU_GAKU_TOTAL").Value)
            decSeikyuGakuTotal += decTaino
            Me.dgvCsvMakeList.Rows(intRow).Cells("colTARGET_SEIKYU_GAKU_TOTAL").Value = decSeikyuGakuTotal
            Dim decHikiotoshiGaku As Decimal = com.FncConvZeno(dgvrow.Cells("colHIKIOTOSHI_GAKU").Value)
            decHikiotoshiGaku += decTaino
            Me.dgvCsvMakeList.Rows(intRow).Cells("colHIKIOTOSHI_GAKU").Value = decHikiotoshiGaku
          End If
          ' Colours are set for every row, including rows without arrears, so colours left from an
          ' earlier search are reset to white.
          Call setSeikyuGakuBackColor(intRow)
          Call setHikiotoshiGakuBackColor(intRow)
        Next
      Else
        '
        If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "表示するデータがありません。")) Then
          Exit Sub
        End If
        ' With no rows, the old table is emptied, I0001 is shown, and the create button and the
        ' grid are disabled; the CSV and detail buttons keep their previous state.
        ClearDataGridList(Me.dgvCsvMakeList.DataSource)
        comMsg.DispMsg("I0001", _strDefaultFormText, "")
        btnSakusei.Enabled = False
        Me.dgvCsvMakeList.Enabled = False
        Exit Sub
      End If
      '   画面入力無し
      If Integer.Parse(Me.lblRow.Text).Equals(-1) Then
        '   選択状態を解除する
        Me.dgvCsvMakeList.ClearSelection()
      Else
        ' Reselects the row whose payer ID matches the one stored by the detail button. The =
        ' comparison uses VB conversion between the text and the cell value, and the first match
        ' wins.
        For counter = 0 To Me.dgvCsvMakeList.Rows.Count - 1
          If Me.lblRow.Text = Me.dgvCsvMakeList.Rows(counter).Cells("colSEIKYUSAKI_ID").Value Then
            Me.dgvCsvMakeList.CurrentCell = Me.dgvCsvMakeList(0, counter)
            Exit For
          End If
        Next
      End If
      ' The buttons and the grid are enabled only after rows have been shown.
      Me.btnCsv.Enabled = True
      Me.btnSeikyuM.Enabled = True
      btnSakusei.Enabled = True
      Me.dgvCsvMakeList.Enabled = True
      '  操作ログ書き込み
      strCommand = dt.Rows.Count.ToString & "件取得"
      If Not (FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, strCommand))) Then
        Exit Sub
      End If
      System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    Catch ex As Exception
      ' Any failure shows E0028 naming the list retrieval; the grid keeps whatever was bound
      ' before the failure.
      comMsg.DispMsg("E0028", _strDefaultFormText, "CSV/全銀協データ一覧情報の取得")
      Log.Error(String.Join(ex.Message, {" ", ex.StackTrace}))
      System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Try
  End Sub

  ''' <summary>
  ''' 滞納分請求額の検索
  ''' </summary>
  ''' <param name="pSeikyusakiId">請求先ID</param>
  ''' <param name="pFurikaeInfoId">口座振替情報ID</param>
  ''' <param name="pBukkenId">物件ID</param>
  ''' <param name="pRoomId">部屋ID</param>
  ''' <returns></returns>
  Private Function GetUnpaidSeikyu(ByVal pSeikyusakiId As Object, ByVal pFurikaeInfoId As Object, ByVal pBukkenId As Object, ByVal pRoomId As Object) As Decimal

    ' Returns 0 when no earlier unpaid bill exists. It also returns 0 when the query fails, after
    ' E0028 is shown.
    Dim comMsg As New CommonMsg
    Dim sql As New StringBuilder
    Dim decResult As Decimal = 0

    ' ログ出力
    Dim Log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
    ' Creates the custom log on each call, which means once per grid row during a search.
    CreateCustomLog(_strDefaultFormText.Replace("/", "_"))

    Try
      sql.Append("SELECT")
      sql.Append("  b.SEIKYUSAKI_ID, ")
      sql.Append("  c.FURIKAE_INFO_ID, ")
      sql.Append("  d.BUKKEN_ID, ")
      sql.Append("  d.ROOM_ID, ")
      ' This sums SEIKYU_GAKU plus tax less what was paid on each line over every earlier bill
      ' whose total exceeds its paid amount, on the same provider, payer, property and room as
      ' the grid row, so a partly paid bill adds only its unpaid remainder.
      sql.Append("  SUM(b.SEIKYU_GAKU) + SUM(ISNULL(b.TAX_GAKU, 0)) - SUM(ISNULL(b.NYUKIN_GAKU, 0)) AS TARGET_SEIKYU_GAKU_TOTAL ")
      sql.Append("FROM ")
      sql.Append("  T_SEIKYU a ")
      sql.Append("   INNER JOIN T_SEIKYUM b ON a.SEIKYU_ID = b.SEIKYU_ID ")
      sql.Append("   INNER JOIN M_KYS c ON b.SEIKYUSAKI_ID = c.KYS_ID ")
      sql.Append("   INNER JOIN T_KEIYAKU d ON a.KEIYAKU_ID = d.KEIYAKU_ID AND a.KY_SEQ = d.KY_SEQ ")
      sql.Append("WHERE ")
      ' Counts only bills not fully paid, like the main search.
      sql.Append("  a.SEIKYU_GAKU_TOTAL > a.NYUKIN_GAKU_TOTAL ")
      '   条件文設定
      If Not String.IsNullOrWhiteSpace(Me.txtSeikyutsuki.Text) Then
        ' Uses < where the main search uses =, so only bills strictly before the chosen month or
        ' closing date count. Zero-padded, year-first text sorts in the same order as the dates it
        ' holds. Validation requires the month or the date, so at least one of these filters
        ' applies.
        sql.Append(" AND FORMAT(a.SEIKYU_MONTH, 'yyyy/MM') < @SEIKYU_MONTH ")
      End If
      If Not String.IsNullOrWhiteSpace(Me.txtSeikyubi.Text) Then
        sql.Append("  AND FORMAT(a.SEIKYU_DATE, 'yyyy/MM/dd') < @SEIKYU_DATE ")
      End If
      ' Provider, payer, property and room come from the grid row, not the text box, so each row
      ' is matched on its own keys.
      sql.Append("  AND c.FURIKAE_INFO_ID = @FURIKAE_INFO_ID ")
      sql.Append("  AND b.SEIKYUSAKI_ID = @SEIKYUSAKI_ID ")
      sql.Append("  AND d.BUKKEN_ID = @BUKKEN_ID ")
      sql.Append("  AND d.ROOM_ID = @ROOM_ID ")
      sql.Append("GROUP BY ")
      sql.Append("  c.FURIKAE_INFO_ID ")
      sql.Append(" ,b.SEIKYUSAKI_ID ")
      sql.Append(" ,d.BUKKEN_ID ")
      sql.Append(" ,d.ROOM_ID ")

      '  作成パラメータ設定
      Dim bindParam As DataTable = CreateParamDataTable()

      If Not String.IsNullOrWhiteSpace(Me.txtSeikyutsuki.Text) Then
        Call AddParamDataTable(bindParam, "@SEIKYU_MONTH", SqlDbType.VarChar, Format(Me.txtSeikyutsuki.Value, "yyyy/MM"))
      End If

      If Not String.IsNullOrWhiteSpace(Me.txtSeikyubi.Text) Then
        Call AddParamDataTable(bindParam, "@SEIKYU_DATE", SqlDbType.VarChar, Format(Me.txtSeikyubi.Value, "yyyy/MM/dd"))
      End If

      Call AddParamDataTable(bindParam, "@FURIKAE_INFO_ID", SqlDbType.Int, pFurikaeInfoId)
      Call AddParamDataTable(bindParam, "@SEIKYUSAKI_ID", SqlDbType.Int, pSeikyusakiId)
      Call AddParamDataTable(bindParam, "@BUKKEN_ID", SqlDbType.Int, pBukkenId)
      Call AddParamDataTable(bindParam, "@ROOM_ID", SqlDbType.Int, pRoomId)

      '  SQL実行
      ' データテーブル設定()
      Dim dt As DataTable = GetDataTable(sql.ToString, bindParam)
      ' mdlCommandTextWithParameters holds the SQL text that GetDataTable recorded, which is
      ' logged below.
      Dim strCommand As String = mdlCommandTextWithParameters
      ' ログに変換後のSQL文を記録
      Log.Info(strCommand)

      '  検索結果件数チェック
      If dt.Rows.Count > 0 Then
        ' Grouping on the four bound keys gives at most one row, so only the first row is read.
        decResult = com.FncConvZeno(dt.Rows(0).Item("TARGET_SEIKYU_GAKU_TOTAL"))
      End If
      ' Otherwise returns 0 when no earlier bill matched.
      Return decResult
    Catch ex As Exception
      comMsg.DispMsg("E0028", Me.Text, "滞納分請求情報取得")
      Log.Error(String.Join(ex.Message, {" ", ex.StackTrace}))
      System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Try
    Return decResult
  End Function
#End Region

#Region "クリアボタン"

  ''' <summary>
  ''' クリアボタン押下処理
  ''' </summary>
  Private Sub BtnClear_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles btnClear.Click

    'すべてのテキストボックスをクリアする
    init()
    ' データグリッドをクリアする
    Dim ds As DataTable = dgvCsvMakeList.DataSource
    ' init already empties the grid through its dgv branch; this repeats the clear on the grid's
    ' current table.
    CommonMdl.ClearDataGridList(ds)
    dgvCsvMakeList.DataSource = ds
  End Sub
#End Region


#Region "CSV出力ボタン押下処理"
  ''' <summary>
  ''' チェックボックス列クリック時にチェック状態を切り替える
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e">セルのマウスイベント</param>
  Private Sub DgvSeikyuList_CellMouseUp(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvCsvMakeList.CellMouseUp

    ' 行番号が0以上か判定
    If 0 <= e.RowIndex Then

      ' クリックされたセルがチェックボックス(列番号0)か判定
      If dgvCsvMakeList.CurrentCellAddress.X = 0 AndAlso e.ColumnIndex = 0 Then

        ' チェックボックスのチェック状態を取得
        If CType(dgvCsvMakeList(e.ColumnIndex, e.RowIndex).Value, Boolean) Then
          'チェックが入っている場合クリックでチェックを外す
          dgvCsvMakeList(e.ColumnIndex, e.RowIndex).Value = False
        Else
          'チェックが入っていない場合クリックでチェックを入れる
          dgvCsvMakeList(e.ColumnIndex, e.RowIndex).Value = True
        End If

        ' 操作完了後セルの編集状態を解除
        dgvCsvMakeList.CommitEdit(DataGridViewDataErrorContexts.Commit)

      End If

    End If


  End Sub
#End Region
  ''' <summary>
  ''' CSV出力ボタンが押下された時の処理
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  Private Sub btnCsv_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles btnCsv.Click

    ' A local Common, separate from the form's shared one, handles the export of the grid.
    Dim com As New Common
    com.OutPutCsv(Me.dgvCsvMakeList, _strDefaultFormText.Replace("/", "_"), True, 0)

  End Sub
#Region "請求明細選択ボタン押下処理"
  ''' <summary>
  ''' 請求明細選択ボタン押下処理
  ''' </summary>
  Private Sub btnSeikyuM_Click(ByVal sender As Object, ByVal e As EventArgs) _
    Handles btnSeikyuM.Click

    ' Needs exactly one selected row. The payer ID goes into lblRow so the next search reselects
    ' that payer. The new form gets the row index, the filters as text (empty when blank), the
    ' row's keys and its previous choice from colSEIKYUM_SELECT.
    If ChkSelectedDgvList() Then
      '隠しコントロールに値を設定
      lblRow.Text = Me.dgvCsvMakeList.CurrentRow.Cells("colSEIKYUSAKI_ID").Value
      Dim frmSeikyuMSelect As New frmCsvMakeSeikyuMSelect(Me, Me.dgvCsvMakeList.CurrentRow.Index _
                                                                 , IIf(String.IsNullOrWhiteSpace(Me.txtSeikyutsuki.Text), String.Empty, Format(Me.txtSeikyutsuki.Value, "yyyy/MM")) _
                                                                 , IIf(String.IsNullOrWhiteSpace(Me.txtSeikyubi.Text), String.Empty, Format(Me.txtSeikyubi.Value, "yyyy/MM/dd")) _
                                                                 , IIf(String.IsNullOrWhiteSpace(Me.txtFURIKAE_INFO_ID.Text), String.Empty, Me.txtFURIKAE_INFO_ID.Text) _
                                                                 , Me.dgvCsvMakeList.CurrentRow.Cells("colSEIKYUSAKI_ID").Value _
                                                                 , Me.dgvCsvMakeList.CurrentRow.Cells("colBUKKEN_ID").Value _
                                                                 , Me.dgvCsvMakeList.CurrentRow.Cells("colROOM_ID").Value _
                                                                 , com.FncConvEmpty(Me.dgvCsvMakeList.CurrentRow.Cells("colSEIKYUM_SELECT").Value))

      ' Owner ties the new window to this form; this form then disables itself, and no code in
      ' this form enables it again.
      frmSeikyuMSelect.Owner = Me
      frmSeikyuMSelect.Show()
      Me.Enabled = False
    End If

  End Sub
#End Region

  ''' <summary>
  ''' ダブルクリック時の処理
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  Private Sub dgvCsvMakeList_DoubleClick(sender As Object, e As EventArgs) Handles dgvCsvMakeList.DoubleClick

    ' Same steps as btnSeikyuM_Click, so the two handlers must be changed together.
    If ChkSelectedDgvList() Then
      '隠しコントロールに値を設定
      lblRow.Text = Me.dgvCsvMakeList.CurrentRow.Cells("colSEIKYUSAKI_ID").Value
      Dim frmSeikyuMSelect As New frmCsvMakeSeikyuMSelect(Me, Me.dgvCsvMakeList.CurrentRow.Index _
                                                                 , IIf(String.IsNullOrWhiteSpace(Me.txtSeikyutsuki.Text), String.Empty, Format(Me.txtSeikyutsuki.Value, "yyyy/MM")) _
                                                                 , IIf(String.IsNullOrWhiteSpace(Me.txtSeikyubi.Text), String.Empty, Format(Me.txtSeikyubi.Value, "yyyy/MM/dd")) _
                                                                 , IIf(String.IsNullOrWhiteSpace(Me.txtFURIKAE_INFO_ID.Text), String.Empty, Me.txtFURIKAE_INFO_ID.Text) _
                                                                 , Me.dgvCsvMakeList.CurrentRow.Cells("colSEIKYUSAKI_ID").Value _
                                                                 , Me.dgvCsvMakeList.CurrentRow.Cells("colBUKKEN_ID").Value _
                                                                 , Me.dgvCsvMakeList.CurrentRow.Cells("colROOM_ID").Value _
                                                                 , com.FncConvEmpty(Me.dgvCsvMakeList.CurrentRow.Cells("colSEIKYUM_SELECT").Value))

      frmSeikyuMSelect.Owner = Me
      frmSeikyuMSelect.Show()
      ' Disabled like the button path while the detail window is open.
      Me.Enabled = False
    End If
  End Sub

#Region "入力チェック関数"
  ''' <summary>
  ''' CSV/全銀協データ一覧情報の中で出力対象がいるかどうかをチェックする
  ''' </summary>
  ''' <returns>True/False</returns>
  Private Function ChkSelectedDgvCsvMakeList() As Boolean

    Dim comMsg As New CommonMsg
    Dim i As Integer


    ' DataGridView行数分ループ
    For i = 0 To dgvCsvMakeList.Rows.Count - 1
      ' Returns at the first checked row; CType turns an unset cell (Nothing) into False.
      If CType(dgvCsvMakeList.Rows(i).Cells("colCheckBox").Value, Boolean) = True Then
        Return True
      End If
    Next

    ' 該当データなし
    comMsg.DispMsg("E0019", _strDefaultFormText, "")
    ' No checked row: E0019 is shown, which stops the create button before its confirmation
    ' message.
    Return False

  End Function

  ''' <summary>
  ''' CSV/全銀協データ一覧情報の中で一つレコードしか選択していないかどうかをチェックする
  ''' </summary>
  ''' <returns>True/False</returns>
  Private Function ChkSelectedDgvList() As Boolean

    Dim comMsg As New CommonMsg

    ' 取得件数が1件以外の場合
    If dgvCsvMakeList.SelectedRows.Count <> 1 Then
      ' 該当データなし
      comMsg.DispMsg("E0019", _strDefaultFormText, "")
      ' SelectedRows counts only whole-row selections, so with just cells selected the count is 0
      ' and E0019 is shown.
      Return False
    End If
    Return True
  End Function
#End Region


  ''' <summary>
  ''' 請求額の再計算
  ''' </summary>
  ''' <param name="_intRow"></param>
  ''' <param name="_strSeikyuMSelect"></param>
  ''' <param name="_decSeikyuGaku"></param>
  Public Sub setReTargetSeikyuGaku(ByVal _intRow As Integer, ByVal _strSeikyuMSelect As String, ByVal _decSeikyuGaku As Decimal)

    ' Public so that code outside this form can update a grid row, given its row index, the new
    ' selection text and the new total.
    Dim comMsg As New CommonMsg
    '  カスタムログインスタンス生成（注意：コードを「一番上の操作履歴書き込み」の前に記述してください）
    CommonMdl.CreateCustomLog(_strDefaultFormText.Replace("/", "_"))

    Try
      ' A zero total is refused with E0112, and the row is left unchanged, including its stored
      ' selection.
      If _decSeikyuGaku.CompareTo(Decimal.Zero) = 0 Then
        comMsg.DispMsg("E0112", _strDefaultFormText, "請求明細選択", "請求額=0")
        Exit Sub
      End If
      ' Stored even when the total is unchanged, so the next detail round trip passes this choice
      ' back.
      Me.dgvCsvMakeList.Rows(_intRow).Cells("colSEIKYUM_SELECT").Value = _strSeikyuMSelect
      ' Equals compares the cell's stored object with a string, so a cell holding a number never
      ' equals the text and is rewritten. HIKIOTOSHI becomes the new total plus the row's fee:
      ' 12000 with a fee of 110 gives 12110, replacing the value set during search.
      If Not Me.dgvCsvMakeList.Rows(_intRow).Cells("colTARGET_SEIKYU_GAKU_TOTAL").Value.Equals(_decSeikyuGaku.ToString) Then
        Me.dgvCsvMakeList.Rows(_intRow).Cells("colTARGET_SEIKYU_GAKU_TOTAL").Value = _decSeikyuGaku.ToString

        ' The search makes a missing fee 0 through ISNULL, so the fee cell holds a number here.
        Dim decFURIKAE_FEE As Decimal = Decimal.Parse(Me.dgvCsvMakeList.Rows(_intRow).Cells("colFURIKAE_FEE").Value)
        Me.dgvCsvMakeList.Rows(_intRow).Cells("colHIKIOTOSHI_GAKU").Value = Decimal.Add(_decSeikyuGaku, decFURIKAE_FEE).ToString
      End If
      '  請求額のバックカラーを設定
      Call setSeikyuGakuBackColor(_intRow)
      '  引落金額のバックカラーを設定
      Call setHikiotoshiGakuBackColor(_intRow)
    Catch ex As Exception
      ' On error the message is shown and logged; any cells already written by then keep their new
      ' values.
      MessageBox.Show(ex.Message)
      '' ログ出力
      Dim Log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
      Log.Error(String.Join(ex.Message, {" ", ex.StackTrace}))
    End Try


  End Sub

  ''' <summary>
  '''  請求額のバックカラーを設定
  ''' </summary>
  ''' <param name="_intRow"></param>
  Public Sub setSeikyuGakuBackColor(ByVal _intRow As Integer)

    Dim comMsg As New CommonMsg

    Try
      ' Both totals pass through FncConvZeno before comparison, so blank and NULL count as 0.
      If com.FncConvZeno(Me.dgvCsvMakeList.Rows(_intRow).Cells("colSEIKYU_GAKU_TOTAL").Value).CompareTo(
         com.FncConvZeno(Me.dgvCsvMakeList.Rows(_intRow).Cells("colTARGET_SEIKYU_GAKU_TOTAL").Value)) <> 0 Then
        ' Yellow marks a target that differs from the fetched bill total in either direction; the
        ' grid's selection is also cleared.
        Me.dgvCsvMakeList.Rows(_intRow).Cells("colTARGET_SEIKYU_GAKU_TOTAL").Style.BackColor = Color.Yellow
        dgvCsvMakeList.ClearSelection()
      Else
        Me.dgvCsvMakeList.Rows(_intRow).Cells("colTARGET_SEIKYU_GAKU_TOTAL").Style.BackColor = Color.White
      End If
    Catch ex As Exception
      MessageBox.Show(ex.Message)
      Dim Log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
      Log.Error(String.Join(ex.Message, {" ", ex.StackTrace}))
    End Try


  End Sub


  ''' <summary>
  '''  引落金額のバックカラーを設定
  ''' </summary>
  ''' <param name="_intRow"></param>
  Public Sub setHikiotoshiGakuBackColor(ByVal _intRow As Integer)

    Dim comMsg As New CommonMsg

    Try
      ' Peach only when the target is larger than the bill total; an equal or smaller target
      ' leaves the cell white.
      If com.FncConvZeno(Me.dgvCsvMakeList.Rows(_intRow).Cells("colTARGET_SEIKYU_GAKU_TOTAL").Value).CompareTo(
         com.FncConvZeno(Me.dgvCsvMakeList.Rows(_intRow).Cells("colSEIKYU_GAKU_TOTAL").Value)) > 0 Then
        Me.dgvCsvMakeList.Rows(_intRow).Cells("colHIKIOTOSHI_GAKU").Style.BackColor = Color.PeachPuff
      Else
        Me.dgvCsvMakeList.Rows(_intRow).Cells("colHIKIOTOSHI_GAKU").Style.BackColor = Color.White
      End If
    Catch ex As Exception
      MessageBox.Show(ex.Message)
      Dim Log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
      Log.Error(String.Join(ex.Message, {" ", ex.StackTrace}))

    End Try


  End Sub

  ''' <summary>
  '''GridView用の以上文字を削る
  ''' </summary>
  Public Function FncConvZeno(ByVal pVal As Object) As Integer

    ' DBNull is checked first because CStr cannot convert DBNull; Nothing and blank text also
    ' become 0.
    If pVal Is DBNull.Value Then
      pVal = 0
    End If
    If IsNothing(pVal) Then
      pVal = 0
    End If
    If String.IsNullOrWhiteSpace(CStr(pVal)) Then
      pVal = 0
    End If

    ' Integer.Parse accepts only whole numbers, so 12110 passes while 12110.5 throws
    ' FormatException. The calls elsewhere in this form go through com.FncConvZeno rather than
    ' this function.
    Return Integer.Parse(pVal)

  End Function


End Class
