' A pop-up search form lists open amounts for one party, lets the user tick rows, and hands the
' ticked rows back to the parent form. The constructor stores the parent, a row index, optional
' prefilled filters and comma-separated id and sequence lists. Load wires key handling, clears
' every control, applies the permission check, fills the filters and runs the search at once. The
' search fills the grid from a two-branch UNION query and pre-ticks matching rows; each tick
' change recomputes the totals. Select joins the ticked ids into comma lists, sums the outstanding
' amounts and passes everything to the parent's setMeisaiData.
Imports System.Text
Imports log4net
Imports REMS.CommonMdl
Imports REMS.CommonForm

Public Class frmNyukinMaching_Sub

    ''' <summary>
    ''' Parent form: receives the result through setMeisaiData and is re-enabled and activated when
    ''' this form closes.
    ''' </summary>
    Private ReadOnly _frmOya As frmNyukinMaching
    ''' <summary>
    ''' Index passed in by the parent and handed back unchanged to setMeisaiData, so the parent
    ''' knows which of its rows to fill.
    ''' </summary>
    Private ReadOnly _intRow As Integer
    ''' <summary>
    ''' Ids split from the comma-separated constructor argument; they pair by position with
    ''' _strSeqNo and are used only to pre-tick rows after a search. The field stays Nothing when no
    ''' argument is given.
    ''' </summary>
    Private _strSeikyuId() As String
    Private _strSeqNo() As String
    Private ReadOnly com As Common = New Common
    Private ReadOnly comMsg As CommonMsg = New CommonMsg
    ''' <summary>
    ''' When True, btnKys opens no lookup form but still disables this form.
    ''' </summary>
    Private _ShowKYSKensaku As Boolean = False
    ''' <summary>
    ''' Prefilled party id; when it is not blank, Load uses it and ignores the prefilled name.
    ''' </summary>
    Private ReadOnly _strSeikyusakiIdArg As String
    Dim _strSeikyusakmei As String
    ''' <summary>
    ''' Only its first 7 characters are used, compared with SEIKYU_MONTH in 'yyyy/MM' form to decide
    ''' which rows start ticked.
    ''' </summary>
    Dim _strTargetMonth As String

    ''' <summary>
    ''' The two lists must hold the same number of items in the same order, because the search reads
    ''' _strSeqNo(i) for every index i of _strSeikyuId. For example, "12,15" and "1,3" mean the
    ''' pairs 12/1 and 15/3.
    ''' </summary>
    Public Sub New(ByVal frmOya As frmNyukinMaching, ByVal intRow As Integer, ByVal intSeikyusakiId As String, ByVal strSeikyusakmei As String, ByVal strTargetMonth As String, ByVal prmSeikyuId As String, ByVal prmSeqNo As String)
        InitializeComponent()
        _frmOya = frmOya
        _intRow = intRow
        _strSeikyusakiIdArg = intSeikyusakiId
        _strSeikyusakmei = strSeikyusakmei
        _strTargetMonth = strTargetMonth
        If Not IsNothing(prmSeikyuId) Then _strSeikyuId = Split(prmSeikyuId, ",")
        If Not IsNothing(prmSeqNo) Then _strSeqNo = Split(prmSeqNo, ",")
    End Sub

    Public Property ShowKYSKensaku() As Boolean
        Get
            Return _ShowKYSKensaku
        End Get
        Set(ByVal value As Boolean)
            _ShowKYSKensaku = value
        End Set
    End Property

    ''' <summary>
    ''' Order matters: handlers are wired before init clears the controls, the permission check runs
    ''' after the clearing, and the search runs last so it sees the prefilled filters.
    ''' </summary>
    Private Sub frmNyukinMaching_Sub_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Format As CommonFormat = New CommonFormat
        Dim comconfact As CommonControl = New CommonControl

        '左上に表示
        Top = 1
        Left = 1
        ' KeyPreview lets the form see KeyDown before the focused control, which the Enter-to-Tab
        ' handler below needs.
        KeyPreview = True
        AddHandler KeyDown, AddressOf frmNyukinMaching_Sub_KeyDown

        'フォームのコントロールにイベントを設定
        setCtrlEvent()

        'ログ出力(共通処理)
        Call CreateCustomLog(Text)

        'コントロールの初期化
        init()

        SosaKengen()

        ' The id wins over the name; CInt throws if the prefilled id is not numeric.
        If Not String.IsNullOrWhiteSpace(_strSeikyusakiIdArg) Then
            txtSEIKYUSAKI_ID.Text = _strSeikyusakiIdArg
            txtKys_Mei.Text = comconfact.GetKYSMei(CInt((_strSeikyusakiIdArg)), 0)
        Else
            txtKana.Text = _strSeikyusakmei
        End If

        ' The form opens with results already loaded for whatever filters were prefilled.
        btnSearch_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Turns Enter into a focus move to the next control, except when a grid has focus.
    ''' </summary>
    Private Sub frmNyukinMaching_Sub_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
        Dim tmpActiveCtrl As Control = Me.ActiveControl
        Dim tmpActiveCtrlName As String = ""

        If tmpActiveCtrl IsNot Nothing Then
            ' The text form of a grid contains its type name, which is what the "DataGridView"
            ' test below matches.
            tmpActiveCtrlName = CType(tmpActiveCtrl, System.ComponentModel.Component).ToString
        End If

        ' The empty branch leaves Enter to the grid's own handling.
        If tmpActiveCtrlName.Contains("DataGridView") Or tmpActiveCtrlName.Contains("dgv") Then
        Else
            'Enter→Tab変換処理
            If e.KeyCode = Keys.Enter Then
                ' Shift+Enter moves focus backwards because the forward flag is negated.
                Me.ProcessTabKey(Not e.Shift)
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub setCtrlEvent()

        Call setEvent(Me.Controls)

    End Sub

    ''' <summary>
    ''' Walks only the direct children of the collection passed in, not nested containers, so a text
    ''' box inside a panel or group box gets no key filter. Text boxes with IME disabled get the
    ''' numeric filter; all others get the general one.
    ''' </summary>
    Private Sub setEvent(ByVal Controls As Object)

        For Each ctl As Control In Controls
            If TypeOf ctl Is TextBox Then  'アクティブコントロールがTextBoxの場合
                If DirectCast(ctl, TextBox).ImeMode = ImeMode.Disable Then
                    AddHandler DirectCast(ctl, TextBox).KeyPress, AddressOf NumericText_KeyPress
                Else
                    AddHandler DirectCast(ctl, TextBox).KeyPress, AddressOf TextBox_KeyPress
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Matches controls by substrings of their names, and the branch order decides the outcome: a
    ''' name containing "lbl" or "txt" is text-cleared even if it also contains "cmb" or "dgv".
    ''' </summary>
    Private Sub init()
        'すべてのコントロールを取得し判定する
        Dim cmn As Common = New Common
        For Each ctrl As Control In cmn.GetAllControls(Me)
            If ctrl.Name.Contains("lbl") Or ctrl.Name.Contains("txt") Then
                'ラベル、テキストボックスならクリアする
                ctrl.Text = Nothing
            ElseIf ctrl.Name.Contains("cmb") Then
                'コンボボックスならインデックス未選択に設定する
                CType(ctrl, ComboBox).SelectedIndex = -1

                'プロパティのコレクションをクリア
                ctrl.Controls.Clear()
            ElseIf ctrl.Name.Contains("dgv") Then
                Dim dgv As DataGridView = CType(ctrl, DataGridView)
                Dim dt As DataTable = CType(dgv.DataSource, DataTable)
                ' Empties the table bound to the grid, then rebinds it so the grid shows the empty
                ' table.
                Call ClearDataGridList(dt)
                dgv.DataSource = dt

                'dgvMinyukinの取得件数を０にする
                Me.dgvMinyukin.Rows.Clear()
            End If
        Next
    End Sub

    ''' <summary>
    ''' If the user lacks the NYUKIN_MACHING_02 right, every control whose name contains "btn" is
    ''' disabled.
    ''' </summary>
    Private Sub SosaKengen()
        'ログインユーザーの操作権限により、使用できないコントロールがある場合Disableにする
        Dim cmn As Common = New Common
        If cmn.isSosakengen(sLoginInfo.LoginUserID, "NYUKIN_MACHING_02") = False Then
            'すべてのコントロールを取得し判定する
            Dim cntrl() As Control = cmn.GetAllControls(Me)
            For Each ctrl As Control In cntrl
                If ctrl.Name.Contains("btn") Then
                    ctrl.Enabled = False
                End If
            Next
        End If

        ' Re-enabled unconditionally so the form can always be closed, even after the loop above
        ' disabled it.
        btnEnd.Enabled = True

    End Sub

    'テキストボックス入力制御(半角英数入力可)
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Call com.TextBox_KeyPress(sender, e)
    End Sub

    'テキストボックス入力制御(数値入力制御)
    Private Sub NumericText_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Call com.NumericText_KeyPress(sender, e)
    End Sub

    Private Sub NumericHyphenText_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Call com.NumericHyphenText_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' Clears the totals and the grid, builds a parameterised query from the filled filters, and
    ''' copies the result into the grid one row at a time.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim comMsg As CommonMsg = New CommonMsg
        Dim sql As StringBuilder = New StringBuilder
        Dim dt As DataTable
        Dim dtParam As DataTable
        Dim sLogMessage As String
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        'ログ出力(共通処理)
        Call CreateCustomLog(Text)

        lblSeikyu_Gaku_Gokei.Text = ""
        lblNyukin_Gaku_Gokei.Text = ""
        lblMishu_Gaku_Gokei.Text = ""

        Me.dgvMinyukin.Rows.Clear()

        Try
            'SQLパラメータ設定用DataTableの生成
            dtParam = CommonMdl.CreateParamDataTable

            sql.Append("SELECT")
            ' CHK is returned as a constant false, but the loop below never copies it; ticks come
            ' only from the pre-tick rules.
            sql.Append("  CONVERT( bit, 'false' )  AS CHK, ")
            sql.Append("  KYS_MEI, ")
            sql.Append("  BUKKEN_MEI, ")
            sql.Append("  ROOM_NO, ")
            sql.Append("  FORMAT(SEIKYU_MONTH, 'yyyy/MM') AS SEIKYU_MONTH, ")
            sql.Append("  FORMAT(SEIKYU_DATE, 'yyyy/MM/dd') AS SEIKYU_DATE, ")
            sql.Append("  NYUKIN_ITEM_MEI, ")
            ' Amounts are tax-inclusive, and a NULL tax or paid amount counts as 0. Example: 10000
            ' + 1000 tax - 4000 paid gives MISHU 7000.
            sql.Append("  SEIKYU_GAKU + ISNULL(TAX_GAKU,0) AS SEIKYU_GAKU, ")
            sql.Append("  ISNULL(NYUKIN_GAKU,0) AS NYUKIN_GAKU, ")
            sql.Append("  SEIKYU_GAKU + ISNULL(TAX_GAKU,0) - ISNULL(NYUKIN_GAKU,0) AS MISHU, ")
            sql.Append("  SEIKYUSAKI_ID, ")
            sql.Append("  T_SEIKYUM.SEIKYU_ID, ")
            sql.Append("  T_SEIKYUM.SEQ_NO, ")
            sql.Append("  T_KEIYAKU.BUKKEN_ID, ")
            sql.Append("  T_KEIYAKU.ROOM_ID, ")
            sql.Append("  M_NYUKIN_ITEM.NYUKIN_ITEM ")
            sql.Append("FROM ")
            sql.Append("  T_SEIKYUM ")
            sql.Append("   INNER JOIN M_NYUKIN_ITEM ON T_SEIKYUM.NYUKIN_ITEM = M_NYUKIN_ITEM.NYUKIN_ITEM ")
            sql.Append("   INNER JOIN T_SEIKYU ON T_SEIKYU.SEIKYU_ID = T_SEIKYUM.SEIKYU_ID ")
            sql.Append("    LEFT JOIN T_KEIYAKU ON T_SEIKYU.KEIYAKU_ID = T_KEIYAKU.KEIYAKU_ID AND T_SEIKYU.KY_SEQ= T_KEIYAKU.KY_SEQ ")
            sql.Append("    LEFT JOIN T_BUKKEN ON T_KEIYAKU.BUKKEN_ID = T_BUKKEN.BUKKEN_ID ")
            sql.Append("    LEFT JOIN T_ROOM   ON T_KEIYAKU.BUKKEN_ID = T_ROOM.BUKKEN_ID AND T_KEIYAKU.ROOM_ID = T_ROOM.ROOM_ID ")
            sql.Append("   INNER JOIN M_KYS    ON T_SEIKYUM.SEIKYUSAKI_ID = M_KYS.KYS_ID ")
            sql.Append("WHERE ")
            ' Keeps rows with a positive balance, plus every row with NYUKIN_KBN 6 whatever its
            ' balance. The parentheses make the AND filters below apply to both cases.
            sql.Append("  ((SEIKYU_GAKU + ISNULL(TAX_GAKU,0) - ISNULL(NYUKIN_GAKU,0) > 0 ) OR (NYUKIN_KBN = " & 6 & ")) ")


            If Not String.IsNullOrWhiteSpace(txtSEIKYUSAKI_ID.Text) Then
                sql.Append("AND T_SEIKYU.SEIKYU_ID IN (SELECT SEIKYU_ID FROM T_SEIKYUM WHERE T_SEIKYUM.SEIKYUSAKI_ID = @SEIKYUSAKI_ID GROUP BY SEIKYU_ID ) ")
            End If
            If Not String.IsNullOrWhiteSpace(txtKana.Text) Then
                ' Matches the party by kana name through M_KYS_SHOUGOU; the parameter is wrapped
                ' in % further down, so this is a contains match.
                sql.Append(" AND T_SEIKYU.SEIKYU_ID IN (SELECT SEIKYU_ID FROM T_SEIKYUM WHERE T_SEIKYUM.SEIKYUSAKI_ID IN(SELECT KYS_ID FROM M_KYS_SHOUGOU WHERE SHOUGOU_MEI_KANA LIKE @KYSMEIKANA )) ")
            End If
            If Not String.IsNullOrWhiteSpace(txtSEIKYU_MONTH_From.Text) Then
                ' Months are compared as 'yyyy/MM' strings, which sort the same way as the dates
                ' because the year comes first and the month is zero-padded.
                sql.Append(" AND FORMAT(T_SEIKYU.SEIKYU_MONTH,'yyyy/MM') >= @SEIKYU_MONTH_FROM ")
            End If
            If Not String.IsNullOrWhiteSpace(txtSEIKYU_MONTH_To.Text) Then
                sql.Append(" AND FORMAT(T_SEIKYU.SEIKYU_MONTH,'yyyy/MM') <= @SEIKYU_MONTH_TO ")
            End If

            ' UNION rather than UNION ALL, so identical rows are collapsed. Columns of the two
            ' branches line up by position: PAYEE_ID fills SEIKYUSAKI_ID.
            sql.Append("UNION ")

            ' Payment rows are shown with their amounts negated. Example: 5000 + 500 tax gives
            ' SEIKYU_GAKU -5500. The SOSAI_NYUKIN_ID IS NULL filter below makes NYUKIN_GAKU 0 and
            ' MISHU -5500 for every row of this branch.
            sql.Append("SELECT")
            sql.Append("  CONVERT( bit, 'false' )  AS CHK, ")
            sql.Append("  KYS_MEI, ")
            sql.Append("  BUKKEN_MEI, ")
            sql.Append("  ROOM_NO, ")
            sql.Append("  FORMAT(PAY_MONTH, 'yyyy/MM') AS SEIKYU_MONTH, ")
            sql.Append("  FORMAT(PAY_YOTEI_DATE, 'yyyy/MM/dd') AS SEIKYU_DATE, ")
            sql.Append("  NYUKIN_ITEM_MEI, ")
            sql.Append("  - (PAY_GAKU + ISNULL(TAX_GAKU,0)) AS SEIKYU_GAKU, ")
            sql.Append("  CASE ISNULL(SOSAI_NYUKIN_ID,0) WHEN 0 THEN 0 ELSE (PAY_GAKU + ISNULL(TAX_GAKU,0)) END AS NYUKIN_GAKU, ")
            sql.Append("  - (PAY_GAKU + ISNULL(TAX_GAKU,0)) + CASE ISNULL(SOSAI_NYUKIN_ID,0) WHEN 0 THEN 0 ELSE (PAY_GAKU + ISNULL(TAX_GAKU,0)) END AS MISHU, ")
            sql.Append("  PAYEE_ID, ")
            ' These rows carry 0 as SEIKYU_ID and SEQ_NO, so ticking one sends 0 back in the id
            ' lists.
            sql.Append("  0 AS SEIKYU_ID, ")
            sql.Append("  0 AS SEQ_NO, ")
            sql.Append("  T_JISHA_PAY.BUKKEN_ID, ")
            sql.Append("  T_JISHA_PAY.ROOM_ID, ")
            sql.Append("  NYUKIN_ITEM ")
            sql.Append("FROM ")
            sql.Append("  T_JISHA_PAY ")
            sql.Append("   INNER JOIN M_NYUKIN_ITEM ON T_JISHA_PAY.PAY_ITEM = M_NYUKIN_ITEM.NYUKIN_ITEM ")
            sql.Append("    LEFT JOIN T_BUKKEN ON T_JISHA_PAY.BUKKEN_ID = T_BUKKEN.BUKKEN_ID ")
            sql.Append("    LEFT JOIN T_ROOM   ON T_JISHA_PAY.BUKKEN_ID = T_ROOM.BUKKEN_ID AND T_JISHA_PAY.ROOM_ID = T_ROOM.ROOM_ID ")
            sql.Append("   INNER JOIN M_KYS    ON T_JISHA_PAY.PAYEE_ID = M_KYS.KYS_ID ")
            sql.Append("WHERE ")
            sql.Append(" PAY_KBN = " & 100)
            sql.Append(" AND T_JISHA_PAY.SOSAI_NYUKIN_ID IS NULL ")
            sql.Append(" AND T_JISHA_PAY.DFG = " & 0) 'DFG→0は初期出力
            sql.Append(" AND SOKIN_END_FLG < " & 9) 'RIREKI→削除済（9）未満
            If Not String.IsNullOrWhiteSpace(txtSEIKYUSAKI_ID.Text) Then
                sql.Append(" AND PAYEE_ID = @SEIKYUSAKI_ID ")
            End If
            If Not String.IsNullOrWhiteSpace(txtKana.Text) Then
                ' Same kana match as the first branch, applied through PAY_ID instead of
                ' SEIKYU_ID.
                sql.Append(" AND PAY_ID IN (SELECT PAY_ID FROM T_JISHA_PAY WHERE T_JISHA_PAY.PAYEE_ID IN(SELECT KYS_ID FROM M_KYS_SHOUGOU WHERE SHOUGOU_MEI_KANA LIKE @KYSMEIKANA )) ")
            End If
            If Not String.IsNullOrWhiteSpace(txtSEIKYU_MONTH_From.Text) Then
                sql.Append(" AND FORMAT(T_JISHA_PAY.PAY_MONTH,'yyyy/MM') >= @SEIKYU_MONTH_FROM ")
            End If
            If Not String.IsNullOrWhiteSpace(txtSEIKYU_MONTH_To.Text) Then
                sql.Append(" AND FORMAT(T_JISHA_PAY.PAY_MONTH,'yyyy/MM') <= @SEIKYU_MONTH_TO ")
            End If

            ' The ORDER BY applies to the combined result of both branches.
            sql.Append(" ORDER BY BUKKEN_ID,ROOM_ID,SEIKYU_MONTH,SEIKYU_DATE,M_NYUKIN_ITEM.NYUKIN_ITEM")

            ' Each parameter is added under exactly the same blank test as its SQL condition
            ' above, so every placeholder in the text has a value.
            If Not String.IsNullOrWhiteSpace(txtSEIKYUSAKI_ID.Text) Then
                CommonMdl.AddParamDataTable(dtParam, "@SEIKYUSAKI_ID", SqlDbType.Int, txtSEIKYUSAKI_ID.Text)
            End If
            If Not String.IsNullOrWhiteSpace(txtKana.Text) Then
                CommonMdl.AddParamDataTable(dtParam, "@KYSMEIKANA", SqlDbType.VarChar, "%" & txtKana.Text & "%")
            End If
            If Not String.IsNullOrWhiteSpace(txtSEIKYU_MONTH_From.Text) Then
                ' Formats the picker value the same way SQL FORMAT renders the month, so the
                ' string comparison lines up.
                CommonMdl.AddParamDataTable(dtParam, "@SEIKYU_MONTH_FROM", SqlDbType.VarChar, Format(txtSEIKYU_MONTH_From.Value, "yyyy/MM"))
            End If
            If Not String.IsNullOrWhiteSpace(txtSEIKYU_MONTH_To.Text) Then
                CommonMdl.AddParamDataTable(dtParam, "@SEIKYU_MONTH_TO", SqlDbType.VarChar, Format(txtSEIKYU_MONTH_To.Value, "yyyy/MM"))
            End If

            Cursor.Current = Cursors.WaitCursor

            ' Uses the plain overload when no filter is set; when parameters exist, the log gets
            ' the command text with the parameter values filled in.
            If dtParam.Rows.Count = 0 Then
                dt = CommonMdl.GetDataTable(sql.ToString)
                sLogMessage = sql.ToString
            Else
                dt = CommonMdl.GetDataTable(sql.ToString, dtParam)
                sLogMessage = CommonMdl.mdlCommandTextWithParameters
            End If
            log.Info(sLogMessage)

            ' Grid row indices match DataTable row indices because the grid was cleared at the top
            ' of this method.
            If dt.Rows.Count > 0 Then
                Dim intMeisaiMaxIdx As Integer = dt.Rows.Count - 1
                For idx As Integer = 0 To intMeisaiMaxIdx
                    dgvMinyukin.Rows.Add()
                    dgvMinyukin.Rows(idx).Cells(colKYS_MEI.Name).Value = dt.Rows(idx).Item("KYS_MEI")
                    dgvMinyukin.Rows(idx).Cells(colBUKKEN_MEI.Name).Value = dt.Rows(idx).Item("BUKKEN_MEI")
                    dgvMinyukin.Rows(idx).Cells(colROOM_NO.Name).Value = dt.Rows(idx).Item("ROOM_NO")
                    dgvMinyukin.Rows(idx).Cells(colSEIKYU_MONTH.Name).Value = dt.Rows(idx).Item("SEIKYU_MONTH")
                    dgvMinyukin.Rows(idx).Cells(colSEIKYU_DATE.Name).Value = dt.Rows(idx).Item("SEIKYU_DATE")
                    dgvMinyukin.Rows(idx).Cells(colNYUKIN_ITEM_MEI.Name).Value = dt.Rows(idx).Item("NYUKIN_ITEM_MEI")
                    dgvMinyukin.Rows(idx).Cells(colSEIKYU_GAKU.Name).Value = dt.Rows(idx).Item("SEIKYU_GAKU")
                    dgvMinyukin.Rows(idx).Cells(colNYUKIN_GAKU.Name).Value = dt.Rows(idx).Item("NYUKIN_GAKU")
                    dgvMinyukin.Rows(idx).Cells(colMISHU.Name).Value = dt.Rows(idx).Item("MISHU")
                    dgvMinyukin.Rows(idx).Cells(colSEIKYUSAKI_ID.Name).Value = dt.Rows(idx).Item("SEIKYUSAKI_ID")
                    dgvMinyukin.Rows(idx).Cells(colSEIKYU_ID.Name).Value = dt.Rows(idx).Item("SEIKYU_ID")
                    dgvMinyukin.Rows(idx).Cells(colSEQ_NO.Name).Value = dt.Rows(idx).Item("SEQ_NO")

                    Dim SeikyuId As Integer
                    Dim SeqNo As Integer


                    ' Pre-tick rule: a target-month match wins; otherwise a row is ticked when its
                    ' SEIKYU_ID and SEQ_NO both equal one of the pairs given to the constructor.
                    ' With pairs 12/1 and 15/3, a row 15/3 is ticked but a row 15/1 is not.
                    If Mid(_strTargetMonth, 1, 7).Equals(dt.Rows(idx).Item("SEIKYU_MONTH")) Then
                        dgvMinyukin.Rows(idx).Cells(colChk.Name).Value = 1
                    ElseIf Not IsNothing(_strSeikyuId) AndAlso _strSeikyuId.Length > 0 Then
                        For i As Integer = 0 To _strSeikyuId.Length - 1
                            ' The strings convert implicitly to Integer; a non-numeric item would
                            ' throw here and end up in the Catch below.
                            SeikyuId = _strSeikyuId(i)
                            SeqNo = _strSeqNo(i)
                            If SeikyuId.CompareTo(Integer.Parse(dt.Rows(idx).Item("SEIKYU_ID").ToString)) = 0 And _
                            SeqNo.CompareTo(Integer.Parse(dt.Rows(idx).Item("SEQ_NO").ToString)) = 0 Then
                                dgvMinyukin.Rows(idx).Cells(colChk.Name).Value = 1
                                Exit For
                            End If
                        Next
                    End If
                Next
            Else
                ' With no rows, the grid is disabled so nothing can be ticked before the next
                ' search.
                Me.dgvMinyukin.Rows.Clear()
                dgvMinyukin.Enabled = False
                Exit Sub
            End If

            '行選択の解除
            dgvMinyukin.ClearSelection()

            dgvMinyukin.Enabled = True
            sLogMessage = dt.Rows.Count & "件取得"

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            ' Shows the E0028 message and then the raw exception text, and logs both the message
            ' and the stack trace.
            comMsg.DispMsg("E0028", Text, "請求情報の取得", "", "", "", "")
            MessageBox.Show(ex.Message)
            log.Error(ex.Message)
            log.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Clears filters, totals and grid; the grid stays disabled until the next search fills it.
    ''' </summary>
    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        init()
        dgvMinyukin.Enabled = False
    End Sub

    ''' <summary>
    ''' Goes through the Disposed handler so ending also re-enables and activates the parent.
    ''' </summary>
    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        frmNyukinMaching_Sub_Disposed(sender, e)
    End Sub

    ''' <summary>
    ''' Runs on both paths, the End button and disposal, so the parent is re-enabled whichever way
    ''' this form goes away.
    ''' </summary>
    Private Sub frmNyukinMaching_Sub_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        Me.Close()
        _frmOya.Enabled = True
        _frmOya.Activate()
    End Sub

    ''' <summary>
    ''' Builds the result from the ticked rows. With nothing ticked, it stops with E0148 when the
    ''' party id is blank; otherwise it returns that id with empty lists and a total of 0.
    ''' </summary>
    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        Dim sSeikyuId As String = ""
        Dim sSeqNo As String = ""
        Dim dMishuGokei As Decimal = 0D
        Dim sSeikyusakiId As String = ""
        Dim sSeikyusakiMei As String = ""
        Dim bFlg As Boolean = False
        Dim bFlg2 As Boolean = False

        For index As Integer = 0 To dgvMinyukin.RowCount - 1
            If CType(dgvMinyukin.Rows(index).Cells(colChk.Name).Value, Boolean) Then
                bFlg2 = False
                Exit For
            Else
                bFlg2 = True
            End If
        Next
        If bFlg2 = True Then
            If String.IsNullOrWhiteSpace(txtSEIKYUSAKI_ID.Text) Then
                comMsg.DispMsg("E0148", Text, "", "", "", "", "")
                Exit Sub
            End If
        End If
        ' The first ticked row fixes the party id and name. Each ticked row adds its ids to the
        ' comma lists in grid order and adds its MISHU to the total. Example: ticks on 12/1 (7000)
        ' and a payment row (-5500) give "12,0", "1,0" and 1500.
        For index As Integer = 0 To dgvMinyukin.RowCount - 1
            If CType(dgvMinyukin.Rows(index).Cells(colChk.Name).Value, Boolean) Then

                If Not bFlg Then
                    sSeikyusakiId = dgvMinyukin.Rows(index).Cells(colSEIKYUSAKI_ID.Name).Value
                    sSeikyusakiMei = dgvMinyukin.Rows(index).Cells(colKYS_MEI.Name).Value
                    bFlg = True
                End If
                If String.IsNullOrWhiteSpace(sSeikyuId) Then
                    sSeikyuId = dgvMinyukin.Rows(index).Cells(colSEIKYU_ID.Name).Value
                    sSeqNo = dgvMinyukin.Rows(index).Cells(colSEQ_NO.Name).Value
                Else
                    sSeikyuId = sSeikyuId & "," & dgvMinyukin.Rows(index).Cells(colSEIKYU_ID.Name).Value
                    sSeqNo = sSeqNo & "," & dgvMinyukin.Rows(index).Cells(colSEQ_NO.Name).Value
                End If
                dMishuGokei = dMishuGokei + com.FncConvZeno(Me.dgvMinyukin.Rows(index).Cells(colMISHU.Name).Value)

                ' A ticked row from a different party aborts with E0034 before anything reaches
                ' the parent.
                If sSeikyusakiId <> dgvMinyukin.Rows(index).Cells(colSEIKYUSAKI_ID.Name).Value.ToString() Then
                    comMsg.DispMsg("E0034", Me.Text, "違う請求先", "選択", "", "", "")
                    Exit Sub
                End If
            End If
        Next

        ' With no ticked rows, the id and name typed in the filter are returned instead.
        If String.IsNullOrWhiteSpace(sSeikyusakiId) AndAlso Not String.IsNullOrWhiteSpace(txtSEIKYUSAKI_ID.Text) Then
            sSeikyusakiId = txtSEIKYUSAKI_ID.Text
            sSeikyusakiMei = txtKys_Mei.Text
        End If

        ' Hands the result to the parent before closing, so the parent has its data by the time it
        ' is re-enabled.
        _frmOya.setMeisaiData(_intRow, sSeikyusakiMei, sSeikyuId, sSeqNo, dMishuGokei, sSeikyusakiId)
        Me.Close()
        _frmOya.Enabled = True

    End Sub

    ''' <summary>
    ''' Looks up the name for the typed id. An unknown id shows E0100, selects the text and cancels
    ''' validation so focus stays in the box. A blank id just clears the name.
    ''' </summary>
    Private Sub txtSEIKYUSAKI_ID_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtSEIKYUSAKI_ID.Validating
        Dim comconfact As CommonControl = New CommonControl
        Dim comMsg As CommonMsg = New CommonMsg
        Dim sKysmei As String = ""
        If Not String.IsNullOrWhiteSpace(txtSEIKYUSAKI_ID.Text) Then
            sKysmei = comconfact.GetKYSMei(CInt(txtSEIKYUSAKI_ID.Text), 0)
            If String.IsNullOrWhiteSpace(sKysmei) Then
                comMsg.DispMsg("E0100", Me.Text, txtSEIKYUSAKI_ID.Text, "契約者マスタ", "", "", "")
                txtSEIKYUSAKI_ID.SelectAll()
                e.Cancel = True
            End If
        End If

        ' Also runs after a failed lookup, leaving the name empty.
        txtKys_Mei.Text = sKysmei
    End Sub

    ''' <summary>
    ''' Opens the party lookup with this form as its owner. This form is disabled even when no
    ''' lookup is opened.
    ''' </summary>
    Private Sub btnKys_Click(sender As Object, e As EventArgs) Handles btnKys.Click
        If Not Me.ShowKYSKensaku Then
            Dim frmedit As New frmKYSList(Me, 0, -1, -1, False) With {
                .Owner = Me
            }
            frmedit.Show()
            frmedit.Activate()
        End If
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' KYSMst is late-bound: its KYSID and KYSMei members are resolved at run time, and an object
    ''' lacking them throws.
    ''' </summary>
    Public Sub txtSEIKYUSAKI_ID_Edit(ByVal KYSMst As Object)
        Me.txtSEIKYUSAKI_ID.Text = KYSMst.KYSID
        Me.txtKys_Mei.Text = KYSMst.KYSMei
    End Sub

    ''' <summary>
    ''' Commits a pending edit in column 0 at once, so ticking a checkbox raises CellValueChanged
    ''' immediately instead of when the cell loses focus.
    ''' </summary>
    Private Sub dgvMinyukin_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgvMinyukin.CurrentCellDirtyStateChanged
        If Me.dgvMinyukin.CurrentCellAddress.X = 0 AndAlso dgvMinyukin.IsCurrentCellDirty Then
            dgvMinyukin.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    ''' <summary>
    ''' On any change in column 0, rescans every row and re-sums the ticked ones. Setting a tick
    ''' from code also raises this, so pre-ticks and bulk ticks update the totals. Example: 7000 and
    ''' -5500 ticked show MISHU total "1,500".
    ''' </summary>
    Private Sub dgvMinyukin_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvMinyukin.CellValueChanged
        If e.RowIndex >= 0 AndAlso e.ColumnIndex = 0 Then
            Dim decGokeiSeikyu As Decimal = 0
            Dim decGokeiNyukin As Decimal = 0
            Dim decGokeiMishu As Decimal = 0
            For Dgvidx As Integer = 0 To dgvMinyukin.RowCount - 1
                If CType(dgvMinyukin.Rows(Dgvidx).Cells(colChk.Name).Value, Boolean) Then
                    decGokeiSeikyu += Decimal.Parse(dgvMinyukin.Rows(Dgvidx).Cells("colSEIKYU_GAKU").Value)
                    decGokeiNyukin += Decimal.Parse(dgvMinyukin.Rows(Dgvidx).Cells("colNYUKIN_GAKU").Value)
                    decGokeiMishu += Decimal.Parse(dgvMinyukin.Rows(Dgvidx).Cells("colMISHU").Value)
                End If
            Next
            lblSeikyu_Gaku_Gokei.Text = Format(decGokeiSeikyu, "#,0")
            lblNyukin_Gaku_Gokei.Text = Format(decGokeiNyukin, "#,0")
            lblMishu_Gaku_Gokei.Text = Format(decGokeiMishu, "#,0")
        End If
    End Sub

    ''' <summary>
    ''' Ticks every row; each assignment raises CellValueChanged, so the totals are recomputed once
    ''' per row.
    ''' </summary>
    Private Sub btnSentaku_Click(sender As Object, e As EventArgs) Handles btnSentaku.Click
        Cursor.Current = Cursors.WaitCursor
        For Dgvidx As Integer = 0 To dgvMinyukin.Rows.Count - 1
            dgvMinyukin.Rows(Dgvidx).Cells(colChk.Name).Value = True
        Next
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Unticks every row; as with ticking, the totals are recomputed after each row and end at 0.
    ''' </summary>
    Private Sub btnkaizyo_Click(sender As Object, e As EventArgs) Handles btnkaizyo.Click
        Cursor.Current = Cursors.WaitCursor
        For Dgvidx As Integer = 0 To dgvMinyukin.Rows.Count - 1
            dgvMinyukin.Rows(Dgvidx).Cells(colChk.Name).Value = False
        Next
        Cursor.Current = Cursors.Default
    End Sub

End Class
