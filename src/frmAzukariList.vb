' Lists contractor deposit history in a grid and exports it to CSV. On load the form writes an
' operation log, clears its text and label controls and disables the grid and CSV button; only a
' search that returns rows enables them again. The search builds one SQL statement, optionally
' filtered by the contractor ID in txtKYS_ID, and copies the result into the grid row by row. The
' contractor ID is either typed and checked against the contractor master when the field is left,
' or chosen in frmKYSList, which receives this form and can write back through txtKYS_ID_Edit.
Imports System.Configuration
Imports log4net
Imports REMS.CommonMdl
Imports REMS.CommonSearchList

Public Class frmAzukariList
    ''' <summary>
    ''' Custom log name passed to CreateCustomLog on load and again at the start of every search.
    ''' </summary>
    Private ReadOnly _log4netLogName As String = "預り金一覧"

    Private _strDefaultFormText As String

    Private _frm As Form


    Private _ShowKYSKensaku As Boolean = False


    Public Property sKYSMst As CommonStruct.KYSMst = New CommonStruct.KYSMst


    ''' <summary>
    ''' 自動生成コンストラクタ(起動せず)+親フォーム参照
    ''' </summary>
    ''' <param name="frmOya"></param>
    Public Sub New(ByVal frmOya As Form)
        InitializeComponent()

        '親フォームをプロパティに設定
        _frm = frmOya

        ' Read after InitializeComponent, so it holds the designer title; it is the screen name in
        ' operation logs and messages and the CSV title.
        _strDefaultFormText = Me.Text
    End Sub


    ''' <summary>
    ''' 「フォームロード」イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub frmAzukariList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'フォームの左上座標設定
        Me.Top = 1
        Me.Left = 1

        'イベント設定
        Me.KeyPreview = True
        '(イベント) キー入力判定をテキストから親フォームへ転写
        AddHandler Me.KeyDown, AddressOf FrmAzukariList_KeyDown
        '(イベント) 数字のみ入力可能
        AddHandler Me.txtKYS_ID.KeyPress, AddressOf NumericText_KeyPress

        'log作成
        Call CreateCustomLog(_log4netLogName)

        '処理開始
        If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "処理開始")) = False Then
            ' When the operation log cannot be written, loading stops here, so the clearing and
            ' disabling below do not run.
            Exit Sub
        End If

        '初期処理
        Call ClearDisp()
        With Me.dgvAzukariList
            Call ClearDataGridList(.DataSource)
        End With
        ' Grid and CSV output stay disabled until a search returns at least one row.
        Me.dgvAzukariList.Enabled = False
        Me.btnCsv.Enabled = False
        Me.btnSearch.Focus()
    End Sub

    ''' <summary>
    ''' (イベント) キー入力判定をテキストから親フォームへ転写
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FrmAzukariList_KeyDown(sender As Object, e As KeyEventArgs)
        Dim dgvName As String = ""
        ' ToString of a control includes its type name, so a focused DataGridView is detected
        ' below.
        If Me.ActiveControl Is Nothing = False Then
            dgvName = Me.ActiveControl.ToString
        End If

        ' Enter inside the grid is left to the grid; elsewhere Enter moves focus to the next
        ' control, Shift+Enter to the previous one, and Handled stops the default Enter handling.
        If (dgvName.Contains("DataGridView") = False) And (dgvName.Contains("dgv") = False) Then
            If e.KeyCode = Keys.Enter Then
                ProcessTabKey(Not e.Shift)
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' (イベント)数字のみ入力可能
    ''' </summary>
    ''' <param name="sender">イベント発生元オブジェクト</param>
    ''' <param name="e">イベント発生情報</param>
    Private Sub NumericText_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtKYS_ID.KeyPress
        Dim cmn As New Common
        Call cmn.NumericText_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' Controlをクリアする
    ''' </summary>
    Private Sub ClearDisp()
        Dim ctrl As Control
        ' Only the form's direct children are visited; controls inside panels or group boxes are
        ' not cleared. Any name containing "txt" or "lbl" is emptied, including lblKYS_MEI.
        For Each ctrl In Me.Controls
            If ctrl.Name.Contains("txt") = True Then
                ctrl.Text = Nothing
            End If
            If ctrl.Name.Contains("lbl") = True Then
                ctrl.Text = Nothing
            End If
        Next
    End Sub

    ''' <summary>
    ''' 「検索」ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BtnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim msg As CommonMsg = New CommonMsg
        Dim strSql As New System.Text.StringBuilder

        'log作成
        Call CreateCustomLog(_log4netLogName)

        '検索処理
        If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "検索処理開始")) = False Then
            Exit Sub
        End If

        Try
            '検索SQL作成
            Dim dt As DataTable = CreateParamDataTable()

            ' The comma-separated subqueries are cross joins narrowed by the WHERE clause: d is a
            ' single company row attached to every deposit, while e and f turn DEPOSIT_TARGET and
            ' PROC_KBN into names from two M_KBN code kinds. A deposit whose code has no M_KBN row
            ' drops out of the result.
            strSql.Append("SELECT b.KYS_MEI, e.KBN_MEI AS DEPOSIT_TARGET, d.COMPANY_MEI, c.OWNER_MEI, ")
            strSql.Append("f.KBN_MEI AS PROC_KBN, a.DEPOSIT_GAKU, a.DEPOSIT_DATE, a.BIKO ")
            strSql.Append("FROM T_DEPOSIT_HIST a ")
            strSql.Append("LEFT JOIN M_OWNER c ON a.DEPOSIT_TARGET_ID = c.OWNER_ID, ")
            strSql.Append("(SELECT COMPANY_MEI FROM M_COMPANY WHERE COMPANY_ID=@COMPANY_ID) d,")
            strSql.Append("(SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND = " & 47 & ") e, ")
            strSql.Append("(SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND = " & 54 & ") f, ")
            strSql.Append("M_KYS b ")
            strSql.Append("WHERE a.DFG = 0 ")
            strSql.Append("AND b.DFG = 0 ")
            ' c.DFG is tested in WHERE only when an M_OWNER row matched, so a deposit with no
            ' matching owner is still listed.
            strSql.Append("AND (c.DFG = 0 OR c.OWNER_ID IS NULL) ")
            strSql.Append("AND a.KYS_ID = b.KYS_ID ")
            strSql.Append("AND a.DEPOSIT_TARGET = e.KBN_CD ")
            strSql.Append("AND a.PROC_KBN = f.KBN_CD ")

            '入力された項目の検索式を追加
            If String.IsNullOrWhiteSpace(Me.txtKYS_ID.Text) = False Then
                ' This condition and the @KYS_ID parameter below use the same blank check, so the
                ' placeholder and its value are always both present or both absent.
                strSql.Append("AND b.KYS_ID = @KYS_ID ")
            End If
            strSql.Append("ORDER BY b.KYS_MEI")


            '存在チェックで使用するパラメータを設定
            AddParamDataTable(dt, "@COMPANY_ID", SqlDbType.SmallInt, ConfigurationManager.AppSettings.Get("Company_id"))

            '入力された項目のパラメータを設定
            If String.IsNullOrWhiteSpace(Me.txtKYS_ID.Text) = False Then
                AddParamDataTable(dt, "@KYS_ID", SqlDbType.Int, Me.txtKYS_ID.Text)
            End If


            '砂時計カーソル
            Cursor.Current = Cursors.WaitCursor

            'SQL実行
            Dim sqlDt As DataTable
            Dim sqlText As String
            ' Because @COMPANY_ID is always added above, dt has at least one row here, so the
            ' overload with parameters runs and the logged SQL comes from
            ' mdlCommandTextWithParameters.
            If (dt.Rows.Count = 0) Then
                sqlDt = GetDataTable(strSql.ToString)
                sqlText = strSql.ToString
            Else
                sqlDt = GetDataTable(strSql.ToString, dt)
                sqlText = mdlCommandTextWithParameters
            End If

            log.Info(sqlText)


            'SQL実行結果の件数が一件以上の場合
            If sqlDt.Rows.Count > 0 Then
                '(データグリッドビューへスクロールバーのプログラミング)
                Me.dgvAzukariList.Rows.Clear()
                For i = 0 To sqlDt.Rows.Count - 1
                    Me.dgvAzukariList.Rows.Add()
                    Me.dgvAzukariList.Rows(i).Cells(0).Value = sqlDt.Rows(i).Item("KYS_MEI")
                    Me.dgvAzukariList.Rows(i).Cells(1).Value = sqlDt.Rows(i).Item("DEPOSIT_TARGET")
                    ' For the "自社" target the company name goes into the first name column and the
                    ' owner name into the second; for any other target the two are swapped, so the
                    ' target's own name always comes first.
                    If sqlDt.Rows(i).Item("DEPOSIT_TARGET") = "自社" Then
                        Me.dgvAzukariList.Rows(i).Cells("colDEPOSIT_MEI").Value = sqlDt.Rows(i).Item("COMPANY_MEI")
                        Me.dgvAzukariList.Rows(i).Cells("colDEPOSIT_MEI_2").Value = sqlDt.Rows(i).Item("OWNER_MEI")
                    Else
                        Me.dgvAzukariList.Rows(i).Cells("colDEPOSIT_MEI").Value = sqlDt.Rows(i).Item("OWNER_MEI")
                        Me.dgvAzukariList.Rows(i).Cells("colDEPOSIT_MEI_2").Value = sqlDt.Rows(i).Item("COMPANY_MEI")
                    End If
                    Me.dgvAzukariList.Rows(i).Cells(4).Value = sqlDt.Rows(i).Item("PROC_KBN")
                    Me.dgvAzukariList.Rows(i).Cells(5).Value = sqlDt.Rows(i).Item("DEPOSIT_GAKU")
                    Me.dgvAzukariList.Rows(i).Cells(6).Value = sqlDt.Rows(i).Item("DEPOSIT_DATE")
                    ' ToString turns a database null remark into an empty string.
                    Me.dgvAzukariList.Rows(i).Cells(7).Value = sqlDt.Rows(i).Item("BIKO").ToString
                Next
            Else
                ' If this log write fails, the method exits before the grid is cleared, so rows
                ' from the previous search stay visible.
                If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "表示するデータがありません。")) = False Then
                    Exit Sub
                End If
                Me.dgvAzukariList.Rows.Clear()
                msg.DispMsg("I0001", _strDefaultFormText, "", "", "", "", "")
                Me.dgvAzukariList.Enabled = False
                Me.btnCsv.Enabled = False
                Exit Sub
            End If

            '複数行選択を解除
            Me.dgvAzukariList.ClearSelection()

            Me.dgvAzukariList.Enabled = True
            Me.btnCsv.Enabled = True

            '処理終了
            Dim strMsg As String
            ' For example, 12 rows give the log text "12件取得".
            strMsg = sqlDt.Rows.Count & "件取得"
            If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, strMsg)) = False Then
                Exit Sub
            End If

            '砂時計カーソル
            Cursor.Current = Cursors.Default

        Catch ex As Exception
            ' Any failure during query or fill ends here; rows already added before the exception
            ' stay in the grid, and the cursor is reset.
            msg.DispMsg("E0028", _strDefaultFormText, "預り金情報の取得", "", "", "", "")
            log.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' 「クリア」ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        Call ClearDisp()
        Me.dgvAzukariList.Rows.Clear()

        ' Returns the screen to the same state as right after loading.
        Me.dgvAzukariList.Enabled = False
        Me.btnCsv.Enabled = False
    End Sub

    ''' <summary>
    ''' 「CSV出力」ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnCsv_Click(sender As Object, e As EventArgs) Handles btnCsv.Click
        'NOTE CSV出力処理(データグリッドビュー、タイトル、ヘッダ出力有無)
        Dim cmn As New Common
        ' The grid is exported with the screen title, and True asks for the header row.
        cmn.OutPutCsv(Me.dgvAzukariList, _strDefaultFormText, True, 0)
    End Sub


    ''' <summary>
    ''' 「終了」ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' 「×」ボタン押下
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FrmAzukariList_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        '「×」ボタンで閉じようとした時の処理

        'フォームを閉じる
        Me.Close()
    End Sub

    ''' <summary>
    ''' (ボタン)契約者名称検索画面
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub BtnKeiyakusha_Click(sender As Object, e As EventArgs) Handles btnKeiyakusha.Click

        '契約者検索画面を制御するフラグがFalseの場合
        If (ShowKYSKensaku = False) Then
            '契約者検索画面呼び出し
            Dim fsl As New frmKYSList(Me, 0, -1, -1, False)
            ' Setting Owner keeps the search screen above this form.
            fsl.Owner = Me
            fsl.Show()
            fsl.Activate()
        End If

        ' The form is disabled even when the flag prevents a new search screen from opening.
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' 契約者検索画面を制御するフラグ
    ''' </summary>
    ''' <returns></returns>
    Public Property ShowKYSKensaku As Boolean
        Get
            Return _ShowKYSKensaku
        End Get
        Set(value As Boolean)
            _ShowKYSKensaku = value
        End Set
    End Property

    ''' <summary>
    ''' 起動元フォームに反映
    ''' </summary>
    ''' <param name="KYSMst">契約者マスタ</param>
    Public Sub txtKYS_ID_Edit(KYSMst)
        '各エディットに反映する
        Me.txtKYS_ID.Text = KYSMst.KYSID
        ' The parameter has no declared type, so KYSID and KYSMei are resolved at run time, and
        ' any object passed in must expose both. Setting Text here does not run the Validating
        ' check.
        Me.lblKYS_MEI.Text = KYSMst.KYSMei
    End Sub

    ''' <summary>
    ''' (テキストボックス）契約者IDの入力チェック
    ''' </summary>
    ''' <param name="sender">イベント発生元オブジェクト</param>
    ''' <param name="e">イベント発生情報</param>
    Private Sub TxtKYS_ID_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtKYS_ID.Validating
        Dim ctlCmn As New CommonControl
        Dim Msg As New CommonMsg
        Dim strKYSMei As String = ""

        ' A blank ID skips the master lookup, so the label is cleared below.
        If Not String.IsNullOrWhiteSpace(Me.txtKYS_ID.Text) Then
            '契約者マスタ存在チェック
            strKYSMei = ctlCmn.GetKYSMei(Me.txtKYS_ID.Text, 0)

            If String.IsNullOrWhiteSpace(strKYSMei) Then
                'エラーメッセージを表示
                Msg.DispMsg("E0100", Me._strDefaultFormText, Me.txtKYS_ID.Text, "契約者マスタ", "", "", "")

                ' Cancelling keeps focus in the text box until a valid ID is entered or the field
                ' is emptied.
                e.Cancel = True 'イベントをキャンセルし
                Me.txtKYS_ID.SelectAll() '入力された文字列を選択状態にする
            End If
        End If

        ' Runs in every case, so the label shows the found name, or nothing for a blank or unknown
        ' ID.
        Me.lblKYS_MEI.Text = strKYSMei 'NOTE メソッドの返り値を格納
    End Sub


End Class
