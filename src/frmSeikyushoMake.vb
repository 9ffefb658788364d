''' <summary>
''' Lets the user search billing records, tick rows on a grid and print bills through repSeikyu. On
''' load the form fills both combo boxes, resets every input through init and applies the operator
''' permission check. The output button and limit date stay disabled until a search returns rows.
''' btnSearch_Click builds one of two queries from the output category, fills the grid with repeated
''' values blanked and ticks every row, and the CellValueChanged and CellPainting handlers keep
''' ticks grouped and draw blank cells as merged. At print time SaveDataCheck turns the ticked rows
''' into the two ArrayList fields, and btnShuturyoku_Click hands them with category constants to the
''' report on a worker thread.
''' </summary>
Public Class frmSeikyushoMake
    ''' <summary>
    ''' The field com serves the KeyPress handlers and the grid code; init and SosaKengen each
    ''' declare a local com that hides this field and use their own instance.
    ''' </summary>
    Private com As New Common
    Private comMsg As New CommonMsg
    Private comctl As New CommonControl
    '2019/07/05 Add Start
    'デフォルト時のFormの表示文字列
    Private _strDefaultFormText As String
    '2019/07/05 Add End

    Private _arrSeikyuIdList As New ArrayList
    ''' <summary>
    ''' Both lists are filled by ChkHakkoSelectedDgvList and read by btnShuturyoku_Click, so they
    ''' reflect the ticks at the last print attempt. _arrSeikyuIdList holds distinct billing IDs, or
    ''' distinct party IDs in 請求先 unit; _arrSeqNoList holds sequence numbers only in 明細 unit, with 0
    ''' opening each new ID and closing the list.
    ''' </summary>
    Private _arrSeqNoList As New ArrayList

    ''' <summary>
    ''' SosaKengen always re-enables btnEnd after disabling the other buttons, so closing stays
    ''' available to every operator.
    ''' </summary>
    Private Sub btnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        Me.Close()
    End Sub
    'Add [Ver6.2.2](S)
    Private Sub TextBox_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)
        ' Delegates to the shared filter in Common; setCtrlEvent attaches this handler to text
        ' boxes whose ImeMode is not Disable.
        com.TextBox_KeyPress(sender, e)
    End Sub
    Private Sub NumericText_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)
        ' Attached by setCtrlEvent to text boxes whose ImeMode is Disable, delegating to the
        ' shared numeric filter in Common.
        com.NumericText_KeyPress(sender, e)
    End Sub

    Private Sub NumericHyphenText_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)
        ' Delegates to the shared numeric-and-hyphen filter in Common; setCtrlEvent attaches only
        ' the other two filters.
        com.NumericHyphenText_KeyPress(sender, e)
    End Sub
    'Add [Ver6.2.2](E)

    Private Sub frmSeikyushoMake_Load(sender As Object, e As EventArgs) Handles Me.Load

        'FormのLocation指定(左上)
        Dim FormatCls As New CommonFormat
        ' Top and Left of 1 place the form one pixel in from the top-left corner of its parent
        ' area.
        Me.Top = 1
        Me.Left = 1
        '初期処理
        Me.KeyPreview = True
        ' KeyPreview, set just above, lets the form's KeyDown see keys before the focused control
        ' does, which frmSeikyushoMake_KeyDown needs in order to turn Enter into focus moves.
        AddHandler Me.KeyDown, New KeyEventHandler(AddressOf frmSeikyushoMake_KeyDown)

        '2019/07/05 Add Start
        Me._strDefaultFormText = Me.Text '初期表示時のFormの表示テキストを設定
        '2019/07/05 Add End

        'テキストボックスのコントロールイベント設定
        Me.setCtrlEvent()

        '2019/07/05 Add Start
        Call CommonMdl.CreateCustomLog(Me._strDefaultFormText)
        '2019/07/05 Add End

        setCmb()

        'クリア

        init()

        'Add [Ver.1.3]
        SosaKengen()

        ' init and SosaKengen run first, and these two controls are disabled last, so output stays
        ' off until btnSearch_Click finds rows, whatever rights the operator holds.
        btnShuturyoku.Enabled = False
        txtLimit_DATE.Enabled = False

    End Sub

    '++++++++++++++++++++++
    '　画面始動時の処理
    '++++++++++++++++++++++
    Private Sub init()
        'Add [Ver6.2.2]

        Dim com As New Common
        ' The branch is chosen by name substring, so lblLimitDateTitle is blanked here too and its
        ' text is restored below. A control whose name holds 'cmb' is treated as a ComboBox, and
        ' one holding 'dgv' as a DataGridView.
        For Each ctrl In com.GetAllControls(Me)
            If ctrl.Name.Contains("lbl") Or ctrl.Name.Contains("txt") Then
                ctrl.Text = Nothing
            ElseIf ctrl.Name.Contains("cmb") Then
                ' Selecting index 0 raises each combo's SelectedIndexChanged, which for
                ' cmbShuturyokukubun clears the ID, the grid and the limit date. Index 0 needs at
                ' least one item, which setCmb loads before init runs.
                CType(ctrl, ComboBox).SelectedIndex = 0
            ElseIf ctrl.Name.Contains("dgv") Then
                CType(ctrl, DataGridView).Rows.Clear()
            End If
        Next
        ' Both month pickers start on the 1st of the current month. Because the query compares
        ' 'yyyy/MM' strings and From and To format to the same text, a search without edits covers
        ' just this month's bills.
        Dim SeikyutsukiFrom As Date = New Date(Date.Today.Year, Date.Today.Month, 1)
        txtSeikyutsuki.Value = SeikyutsukiFrom '請求月(To)-空値ではなく当月1日
        txtSeikyutsuki_From.Value = SeikyutsukiFrom

        ' Index 1 is 請求ID in the list loaded by setCmb. Setting it after the loop above (which
        ' chose 0) raises cmbShuturyokutanni_SelectedIndexChanged, which clears the grid again.
        cmbShuturyokutanni.SelectedIndex = 1 '請求ID
        ' 振込期限 matches index 0 of cmbShuturyokukubun, which the loop above selected.
        lblLimitDateTitle.Text = "振込期限"

    End Sub

    '2019/07/05 Add Start
    '**********************************************
    '処理開始：フォーム上でのキー押下処理
    '**********************************************
    Private Sub frmSeikyushoMake_KeyDown(sender As Object, e As KeyEventArgs)
        ' The match below runs on the ToString text, which for WinForms controls starts with the
        ' type name, so a focused grid is recognised by 'DataGridView'.
        Dim activeCtrlname As String = ""
        Dim activeCtrl As Control = Me.ActiveControl
        If Not activeCtrl Is Nothing Then activeCtrlname = activeCtrl.ToString()
        ' With a grid focused, the empty branch leaves Enter to the grid's own handling.
        If activeCtrlname.Contains("DataGridView") Or activeCtrlname.Contains("dgv") Then

        ElseIf e.KeyCode = Keys.Enter Then
            ' Enter moves focus like Tab and Shift+Enter like Shift+Tab; Handled marks the key as
            ' consumed so the focused control does not act on it as well.
            Me.ProcessTabKey(Not e.Shift)
            e.Handled = True

        End If

    End Sub
    '2019/07/05 Add End

    '**********************************************
    '処理開始：テキストボックスのコントロールイベント設定
    '**********************************************
    Private Sub setCtrlEvent()
        ' Only direct children of the form are walked, so a text box inside a panel or group box
        ' gets no KeyPress filter from here. ImeMode Disable is the marker that selects the
        ' numeric filter.
        For Each pControl As Control In Me.Controls
            If TypeOf pControl Is TextBox Then
                If CType(pControl, TextBox).ImeMode = ImeMode.Disable Then
                    AddHandler CType(pControl, TextBox).KeyPress, AddressOf NumericText_KeyPress
                Else
                    AddHandler CType(pControl, TextBox).KeyPress, AddressOf TextBox_KeyPress
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Must run before init, which selects index 0 in each combo box and needs a non-empty list.
    ''' </summary>
    Private Sub setCmb()
        '出力区分
        SetCmbKbnSeikyusho(cmbShuturyokukubun, False, 15, 0)

        '出力単位
        Dim arrShuturyokutanni = {"請求先", "請求ID", "明細"}
        ' Order matters: index 0 is 請求先, 1 請求ID and 2 明細. The grid, checkbox and print code test
        ' these indexes directly, and the report receives index + 1.
        With cmbShuturyokutanni
            .Items.Clear()
            For Each strTanni As String In arrShuturyokutanni
                .Items.Add(strTanni)
            Next
        End With

    End Sub

    ''' <summary>
    ''' Binds objCmb to a two-column table, 'id' from KBN_CD as ValueMember and 'Name' from KBN_MEI
    ''' as DisplayMember, read from M_KBN for one kind and sorted by DISPSORT. blnBlank adds a
    ''' leading empty row, and intDfg filters on DFG unless it is -1. On a query error the message
    ''' is logged and the combo is still bound, to whatever rows were added before the failure.
    ''' objCmb is late bound and must expose DataSource, ValueMember and DisplayMember.
    ''' </summary>
    Public Shared Function SetCmbKbnSeikyusho(ByVal objCmb As Object, blnBlank As Boolean, ByVal intKbnKind As Integer, Optional intDfg As Integer = 0) As Boolean

        Dim dtbKbn As DataTable
        Dim drwKbn As DataRow
        Dim commsg As New CommonMsg
        Dim sql As New System.Text.StringBuilder
        Dim dtbParam As DataTable

        '区分一覧取得SQL
        Dim adt As New DataTable
        ' 'id' is typed Object so that a blank row's empty string and the database codes can share
        ' the column.
        adt.Columns.Add("id", GetType(Object))
        adt.Columns.Add("Name", GetType(String))
        If blnBlank Then
            adt.Rows.Add(New Object() {"", ""})
        End If
        Try
            sql.Append("SELECT KBN_CD, KBN_MEI FROM M_KBN ")
            sql.Append("WHERE KBN_KIND = @KBN_KIND ")
            ' Code 2 is excluded from the list for every kind.
            sql.Append("  AND KBN_CD   <> 2 ")
            ' @DFG is still added as a parameter below when -1 leaves it out of the text.
            If intDfg <> -1 Then sql.Append(" AND DFG = @DFG")
            sql.Append(" ORDER BY DISPSORT")

            dtbParam = CommonMdl.CreateParamDataTable
            CommonMdl.AddParamDataTable(dtbParam, "@KBN_KIND", SqlDbType.SmallInt, intKbnKind)
            CommonMdl.AddParamDataTable(dtbParam, "@DFG", SqlDbType.SmallInt, intDfg)

            dtbKbn = CommonMdl.GetDataTable(sql.ToString(), dtbParam)
            ' The SQL text with its parameters is logged only when the configured level is DEBUG;
            ' the logger is named after this method.
            If CommonMdl.csLog4NetLvl.Equals("DEBUG") Then
                Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
                logger.Info(CommonMdl.mdlCommandTextWithParameters)
            End If

            For Each drwKbn In dtbKbn.Rows
                ' ToString turns a DBNull name into an empty string.
                adt.Rows.Add(New Object() {drwKbn("KBN_CD"), drwKbn("KBN_MEI").ToString})
            Next

        Catch ex As Exception
            Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            logger.Error(ex.Message)
        Finally
            dtbKbn = Nothing
            drwKbn = Nothing
        End Try

        With objCmb
            ' Setting DataSource selects the first row and raises SelectedIndexChanged, so
            ' cmbShuturyokukubun_SelectedIndexChanged already runs once during setCmb.
            .DataSource = adt
            .ValueMember = "id"
            .DisplayMember = "Name"
        End With

    End Function

    ''' <summary>
    ''' isSosakengen is asked about the 'SEIKYUSHO_MAKE_02' right for the logged-in user. Without
    ''' that right, every control with 'btn' in its name is disabled and only btnEnd is re-enabled
    ''' afterwards.
    ''' </summary>
    Private Sub SosaKengen()
        '2019/04/02 operatorテーブルにデータがない場合、登録・編集系のボタン以外は使用可とする。
        Dim com As New Common
        Select Case com.isSosakengen(CommonMdl.sLoginInfo.LoginUserID, "SEIKYUSHO_MAKE_02")
            Case True
                '使用可能
            Case False
                'ボタン無効、閲覧のみの権限として機能させる。
                Dim ctlArr As Control() = com.GetAllControls(Me)
                Dim targetControl As Control
                For Each targetControl In ctlArr
                    '画面上の「btn」がNameに含まれていたらfalse
                    If targetControl.Name.Contains("btn") Then
                        targetControl.Enabled = False
                    End If
                Next
        End Select

        '終了ボタンだけは使用可とする
        btnEnd.Enabled = True

    End Sub

    ''' <summary>
    ''' Logs the start, runs the query for the chosen output category, and rebuilds dgvSeikyuList
    ''' with repeated values blanked, every row ticked, and the key columns filled for printing.
    ''' Output is enabled only when rows come back.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click

        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Call CommonMdl.CreateCustomLog(Me._strDefaultFormText)
        ' A failed operation-log write ends the search before any query runs.
        If Not FuncOperationLog(CreateOperationLog(0, Me._strDefaultFormText, "検索処理開始")) Then Exit Sub

        Try
            Dim dtb As New DataTable
            Dim sqlBld As New System.Text.StringBuilder
            Dim param As New DataTable

            '請求先取得SQL
            '---データ取得
            Dim shuturyokukubun As Object = cmbShuturyokukubun.SelectedValue
            ' SelectedValue is a KBN_CD compared late bound. Categories 1 and 3 share the query
            ' over T_SEIKYU and T_SEIKYUM, and category 2 reads the owner billing tables.
            If shuturyokukubun = 1 OrElse shuturyokukubun = 3 Then

                sqlBld.Append("SELECT ")
                ' KBN is the constant 1 in this query, so every row it returns takes the KBN = 1
                ' branches when the grid is filled.
                sqlBld.Append("1 AS KBN, ")
                sqlBld.Append("KYS_MEI, ")

                sqlBld.Append("T_SEIKYU.KEIYAKU_ID, ")
                sqlBld.Append("T_SEIKYU.SEIKYU_ID, ")
                sqlBld.Append("BUKKEN_MEI, ")
                sqlBld.Append("ROOM_NO, ")

                sqlBld.Append("SEIKYU_MONTH, ")
                sqlBld.Append("SEIKYU_DATE, ")
                sqlBld.Append("NYUKIN_ITEM_MEI, ")
                sqlBld.Append("SEIKYU_GAKU, ")
                sqlBld.Append("TAX_GAKU, ")

                sqlBld.Append("SEIKYUSAKI_ID, ")
                ' SEIKYUSAKI_ID and SEQ_NO end up in colSeikyusakiID and colSeqNo, which
                ' ChkHakkoSelectedDgvList reads when building the print lists.
                sqlBld.Append("SEQ_NO ")
                sqlBld.Append(" FROM T_SEIKYU")
                sqlBld.Append(" LEFT JOIN T_KEIYAKU ON T_SEIKYU.KEIYAKU_ID = T_KEIYAKU.KEIYAKU_ID AND T_SEIKYU.KY_SEQ = T_KEIYAKU.KY_SEQ")
                sqlBld.Append(" LEFT JOIN T_BUKKEN ON T_KEIYAKU.BUKKEN_ID = T_BUKKEN.BUKKEN_ID ")
                sqlBld.Append(" LEFT JOIN T_ROOM ON T_KEIYAKU.BUKKEN_ID = T_BUKKEN.BUKKEN_ID AND T_KEIYAKU.ROOM_ID = T_ROOM.ROOM_ID AND T_BUKKEN.BUKKEN_ID = T_ROOM.BUKKEN_ID")
                sqlBld.Append(", T_SEIKYUM ")
                sqlBld.Append(" LEFT JOIN M_KYS ON T_SEIKYUM.SEIKYUSAKI_ID = M_KYS.KYS_ID ")
                sqlBld.Append(" LEFT JOIN M_NYUKIN_ITEM ON T_SEIKYUM.NYUKIN_ITEM   = M_NYUKIN_ITEM.NYUKIN_ITEM ")
                ' T_SEIKYUM is tied to T_SEIKYU here in WHERE rather than in a JOIN clause, so
                ' bills without detail rows are left out.
                sqlBld.Append(" WHERE T_SEIKYU.SEIKYU_ID = T_SEIKYUM.SEIKYU_ID ")
                If Not String.IsNullOrWhiteSpace(txtSeikyutsuki_From.Text) Then
                    ' Months and days are compared as 'yyyy/MM' and 'yyyy/MM/dd' strings. Being
                    ' zero-padded and year-first, they order like the dates; for example, month
                    ' '09' sorts before '10' character by character.
                    sqlBld.Append("   AND FORMAT(SEIKYU_MONTH,'yyyy/MM') >= @SEIKYU_MONTH_FROM ")
                End If
                If Not String.IsNullOrWhiteSpace(txtSeikyutsuki.Text) Then
                    sqlBld.Append("   AND FORMAT(SEIKYU_MONTH,'yyyy/MM') <= @SEIKYU_MONTH ")
                End If
                If Not String.IsNullOrWhiteSpace(txtSeikyubi_From.Text) Then
                    sqlBld.Append("   AND FORMAT(SEIKYU_DATE,'yyyy/MM/dd') >= @SEIKYU_DATE_FROM ")
                End If
                If Not String.IsNullOrWhiteSpace(txtSeikyubi.Text) Then
                    sqlBld.Append("   AND FORMAT(SEIKYU_DATE,'yyyy/MM/dd') <= @SEIKYU_DATE ")
                End If
                ' Only bills with SEIKYUSHO_HAKKO_FLG = 1 are listed.
                sqlBld.Append("   AND SEIKYUSHO_HAKKO_FLG = 1 ")
                If Not String.IsNullOrWhiteSpace(txtSeikyuid.Text) Then
                    ' txtSeikyuid filters on the detail's SEIKYUSAKI_ID, not on SEIKYU_ID.
                    sqlBld.Append("   AND T_SEIKYUM.SEIKYUSAKI_ID = @SEIKYUSAKI_ID ")
                End If
                ' The sort groups rows by party, property, room, month, date and bill. The
                ' blanking loop below depends on this order, because it compares each row only
                ' with the row before it.
                sqlBld.Append(" ORDER BY  ")
                sqlBld.Append("KYS_MEI, ")
                sqlBld.Append("BUKKEN_MEI, ")
                sqlBld.Append("ROOM_NO, ")
                sqlBld.Append("SEIKYU_MONTH, ")
                sqlBld.Append("SEIKYU_DATE, ")
                sqlBld.Append("KBN, ")
                sqlBld.Append("T_SEIKYU.SEIKYU_ID, ")
                sqlBld.Append("T_SEIKYU.KEIYAKU_ID, ")
                sqlBld.Append("T_SEIKYUM.SEQ_NO ")
                param = CreateParamDataTable()
                ' Each parameter is added under the same test that appended its placeholder, so
                ' the SQL and the parameter table stay in step. Changing one test without the
                ' other leaves a placeholder unbound or a parameter unused.
                If Not String.IsNullOrWhiteSpace(txtSeikyutsuki_From.Text) Then
                    AddParamDataTable(param, "@SEIKYU_MONTH_FROM", SqlDbType.VarChar, Format(txtSeikyutsuki_From.Value, "yyyy/MM"))
                End If
                If Not String.IsNullOrWhiteSpace(txtSeikyutsuki.Text) Then
                    AddParamDataTable(param, "@SEIKYU_MONTH", SqlDbType.VarChar, Format(txtSeikyutsuki.Value, "yyyy/MM"))
                End If
                If Not String.IsNullOrWhiteSpace(txtSeikyubi_From.Text) Then
                    AddParamDataTable(param, "@SEIKYU_DATE_FROM", SqlDbType.VarChar, Format(txtSeikyubi_From.Value, "yyyy/MM/dd"))
                End If
                If Not String.IsNullOrWhiteSpace(txtSeikyubi.Text) Then
                    AddParamDataTable(param, "@SEIKYU_DATE", SqlDbType.VarChar, Format(txtSeikyubi.Value, "yyyy/MM/dd"))
                End If
                If Not String.IsNullOrWhiteSpace(txtSeikyuid.Text) Then
                    AddParamDataTable(param, "@SEIKYUSAKI_ID", SqlDbType.Int, txtSeikyuid.Text)
                End If

            ElseIf shuturyokukubun = 2 Then
                'Edit [Ver1.4](S)
                sqlBld.Append("SELECT MOTO.* ,")
                sqlBld.Append("   BUKKEN_MEI, ")
                sqlBld.Append("   ROOM_NO ")
                sqlBld.Append(" FROM (")


                sqlBld.Append("  SELECT ")
                ' KYS_MEI takes OWNER_MEI for SEIKYU_KBN 200 and KANREN_GYS_MEI for 310, and NULL
                ' otherwise. Both masters are left-joined on the same SEIKYUSAKI_ID.
                sqlBld.Append(" CASE SEIKYU_KBN WHEN 200 THEN OWNER_MEI WHEN 310 THEN KANREN_GYS_MEI END AS KYS_MEI , ")
                'Edit [Ver1.4](E)
                sqlBld.Append("   T_OWNER_SEIKYU.KEIYAKU_ID, ")
                ' Aliased to SEIKYU_ID so the grid-filling code reads both queries through the
                ' same column names.
                sqlBld.Append("   T_OWNER_SEIKYU.OWNER_SEIKYU_ID AS SEIKYU_ID, ")
                sqlBld.Append("   SEIKYU_MONTH, ")
                sqlBld.Append("   SEIKYU_DATE, ")
                sqlBld.Append("   NYUKIN_ITEM_MEI, ")
                sqlBld.Append("   SEIKYU_GAKU, ")
                sqlBld.Append("   TAX_GAKU, ")
                sqlBld.Append("   SEIKYUSAKI_ID, ")
                sqlBld.Append("   BUKKEN_ID, ")
                sqlBld.Append("   ROOM_ID, ")
                ' NYUKIN_ITEM is carried out of the subquery so the outer ORDER BY can use it.
                sqlBld.Append("   T_OWNER_SEIKYUM.NYUKIN_ITEM ")
                sqlBld.Append("  FROM T_OWNER_SEIKYU ")
                sqlBld.Append("   LEFT JOIN T_KEIYAKU ON T_OWNER_SEIKYU.KEIYAKU_ID = T_KEIYAKU.KEIYAKU_ID AND T_OWNER_SEIKYU.KY_SEQ = T_KEIYAKU.KY_SEQ")
                sqlBld.Append(" ,T_OWNER_SEIKYUM ")
                'Edit [Ver1.4](S)
                sqlBld.Append("   LEFT JOIN M_OWNER ON T_OWNER_SEIKYUM.SEIKYUSAKI_ID = M_OWNER.OWNER_ID ")
                sqlBld.Append("   LEFT JOIN M_KANREN_GYS ON T_OWNER_SEIKYUM.SEIKYUSAKI_ID = M_KANREN_GYS.KANREN_GYS_ID ")
                'Edit [Ver1.4](E)
                sqlBld.Append(" ,M_NYUKIN_ITEM ")
                ' Only headers with DFG = 0 are read in this query.
                sqlBld.Append(" WHERE T_OWNER_SEIKYU.OWNER_SEIKYU_ID = T_OWNER_SEIKYUM.OWNER_SEIKYU_ID AND T_OWNER_SEIKYU.DFG = 0")
                If Not String.IsNullOrWhiteSpace(txtSeikyutsuki_From.Text) Then
                    sqlBld.Append("   AND FORMAT(SEIKYU_MONTH,'yyyy/MM') >= @SEIKYU_MONTH_FROM ")
                End If
                If Not String.IsNullOrWhiteSpace(txtSeikyutsuki.Text) Then
                    sqlBld.Append("   AND FORMAT(SEIKYU_MONTH,'yyyy/MM') <= @SEIKYU_MONTH ")
                End If
                If Not String.IsNullOrWhiteSpace(txtSeikyubi_From.Text) Then
                    sqlBld.Append("   AND FORMAT(SEIKYU_DATE,'yyyy/MM/dd') >= @SEIKYU_DATE_FROM ")
                End If
                If Not String.IsNullOrWhiteSpace(txtSeikyubi.Text) Then
                    sqlBld.Append("   AND FORMAT(SEIKYU_DATE,'yyyy/MM/dd') <= @SEIKYU_DATE ")
                End If
                ' M_NYUKIN_ITEM acts as an inner join through this WHERE test, so details whose
                ' item has no master row are dropped.
                sqlBld.Append("   AND T_OWNER_SEIKYUM.NYUKIN_ITEM   = M_NYUKIN_ITEM.NYUKIN_ITEM ")
                If Not String.IsNullOrWhiteSpace(txtSeikyuid.Text) Then
                    sqlBld.Append("   AND T_OWNER_SEIKYUM.SEIKYUSAKI_ID = @SEIKYUSAKI_ID ")
                End If
                ' Property and room names are joined outside the subquery on its BUKKEN_ID and
                ' ROOM_ID.
                sqlBld.Append(" ) AS MOTO ")
                sqlBld.Append(" LEFT JOIN T_BUKKEN ON MOTO.BUKKEN_ID = T_BUKKEN.BUKKEN_ID ")
                sqlBld.Append(" LEFT JOIN T_ROOM ON MOTO.BUKKEN_ID = T_ROOM.BUKKEN_ID AND MOTO.ROOM_ID = T_ROOM.ROOM_ID ")
                sqlBld.Append(" ORDER BY  ")
                sqlBld.Append("KYS_MEI, ")
                sqlBld.Append("BUKKEN_MEI, ")
                sqlBld.Append("ROOM_NO, ")
                sqlBld.Append("SEIKYU_DATE, ")
                sqlBld.Append("KEIYAKU_ID, ")
                sqlBld.Append("NYUKIN_ITEM ")
                param = CreateParamDataTable()
                If Not String.IsNullOrWhiteSpace(txtSeikyutsuki_From.Text) Then
                    AddParamDataTable(param, "@SEIKYU_MONTH_FROM", SqlDbType.VarChar, Format(txtSeikyutsuki_From.Value, "yyyy/MM"))
                End If
                If Not String.IsNullOrWhiteSpace(txtSeikyutsuki.Text) Then
                    AddParamDataTable(param, "@SEIKYU_MONTH", SqlDbType.VarChar, Format(txtSeikyutsuki.Value, "yyyy/MM"))
                End If
                If Not String.IsNullOrWhiteSpace(txtSeikyubi_From.Text) Then
                    AddParamDataTable(param, "@SEIKYU_DATE_FROM", SqlDbType.VarChar, Format(txtSeikyubi_From.Value, "yyyy/MM/dd"))
                End If
                If Not String.IsNullOrWhiteSpace(txtSeikyubi.Text) Then
                    AddParamDataTable(param, "@SEIKYU_DATE", SqlDbType.VarChar, Format(txtSeikyubi.Value, "yyyy/MM/dd"))
                End If
                If Not String.IsNullOrWhiteSpace(txtSeikyuid.Text) Then
                    AddParamDataTable(param, "@SEIKYUSAKI_ID", SqlDbType.Int, txtSeikyuid.Text)
                End If
            End If

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor 'カーソルを砂時計にする
            ' Runs the built SQL with the parameter table; the logged command text below includes
            ' the parameter values.
            dtb = CommonMdl.GetDataTable(sqlBld.ToString(), param)
            logger.Info(mdlCommandTextWithParameters)

            'データグリッドクリア
            dgvSeikyuList.Rows.Clear()
            Dim sMsg As String
            If dtb.Rows.Count > 0 Then
                'データグリッドセット
                Dim strSeikyuID As String = ""
                Dim strSeikyusaki As String = ""
                Dim strBukken As String = ""
                Dim strHeya As String = ""
                For i As Integer = 0 To dtb.Rows.Count - 1
                    dgvSeikyuList.Rows.Add()
                    ' In 請求先 unit (index 0), the party name shows once per run of equal names,
                    ' property and room show once per run within it, and month and date show once
                    ' per bill.
                    If cmbShuturyokutanni.SelectedIndex = 0 Then  '請求先選択時
                        '請求先が先行レコードと不一致なら物件・部屋番号・家賃月表示
                        '合致する場合は物件・部屋番号・家賃月表示しない
                        '2020/10/23.物件・部屋番号に関しても同じロジック
                        If strSeikyusaki.Equals(dtb.Rows(i)("KYS_MEI").ToString) Then
                            dgvSeikyuList.Rows(i).Cells("colSeikyusaki").Value = ""
                            '2020/10/23 Edit Start
                            If strBukken.Equals(dtb.Rows(i)("BUKKEN_MEI").ToString) _
                                And strHeya.Equals(dtb.Rows(i)("ROOM_NO").ToString) Then
                                dgvSeikyuList.Rows(i).Cells("colBukken").Value = ""
                                dgvSeikyuList.Rows(i).Cells("colHeya").Value = ""
                            Else
                                dgvSeikyuList.Rows(i).Cells("colBukken").Value = dtb.Rows(i)("BUKKEN_MEI").ToString
                                dgvSeikyuList.Rows(i).Cells("colHeya").Value = dtb.Rows(i)("ROOM_NO").ToString
                            End If
                            strBukken = dtb.Rows(i)("BUKKEN_MEI").ToString
                            strHeya = dtb.Rows(i)("ROOM_NO").ToString
                            '2020/10/23 Edit End
                            If strSeikyuID.Equals(dtb.Rows(i)("SEIKYU_ID").ToString) Then
                                dgvSeikyuList.Rows(i).Cells("colSeikyutsuki").Value = ""
                                dgvSeikyuList.Rows(i).Cells("colSeikyubi").Value = ""
                            Else
                                dgvSeikyuList.Rows(i).Cells("colSeikyutsuki").Value = Format(dtb.Rows(i)("SEIKYU_MONTH"), "yyyy/MM")
                                dgvSeikyuList.Rows(i).Cells("colSeikyubi").Value = Format(dtb.Rows(i)("SEIKYU_DATE"), "yyyy/MM/dd")
                            End If
                            ' KBN is 1 for every row of the T_SEIKYU query, so this branch repeats
                            ' the month and date decision above and writes colSeikyuID. The
                            ' assignment after the If then overwrites colSeikyuID with the row's
                            ' own SEIKYU_ID.
                            If dtb.Rows(i)("KBN") = 1 Then
                                If strSeikyuID.Equals(dtb.Rows(i)("SEIKYU_ID").ToString) Then
                                    dgvSeikyuList.Rows(i).Cells("colSeikyutsuki").Value = ""
                                    dgvSeikyuList.Rows(i).Cells("colSeikyubi").Value = ""
                                    dgvSeikyuList.Rows(i).Cells("colSeikyuID").Value = dtb.Rows(i)("SEIKYU_ID")
                                Else
                                    dgvSeikyuList.Rows(i).Cells("colSeikyutsuki").Value = Format(dtb.Rows(i)("SEIKYU_MONTH"), "yyyy/MM")
                                    dgvSeikyuList.Rows(i).Cells("colSeikyubi").Value = Format(dtb.Rows(i)("SEIKYU_DATE"), "yyyy/MM/dd")
                                    dgvSeikyuList.Rows(i).Cells("colSeikyuID").Value = strSeikyuID
                                End If
                            Else
                                dgvSeikyuList.Rows(i).Cells("colSeikyutsuki").Value = ""
                                dgvSeikyuList.Rows(i).Cells("colSeikyubi").Value = ""
                                dgvSeikyuList.Rows(i).Cells("colSeikyuID").Value = strSeikyuID
                            End If
                        Else
                            ' A new party always shows property and room, because the three-way
                            ' test below fails on the name.
                            dgvSeikyuList.Rows(i).Cells("colSeikyusaki").Value = dtb.Rows(i)("KYS_MEI")
                            '2020/10/23 Edit Start
                            If strSeikyusaki.Equals(dtb.Rows(i)("KYS_MEI").ToString) _
                                And strBukken.Equals(dtb.Rows(i)("BUKKEN_MEI").ToString) _
                                And strHeya.Equals(dtb.Rows(i)("ROOM_NO").ToString) Then
                                dgvSeikyuList.Rows(i).Cells("colBukken").Value = ""
                                dgvSeikyuList.Rows(i).Cells("colHeya").Value = ""
                            Else
                                dgvSeikyuList.Rows(i).Cells("colBukken").Value = dtb.Rows(i)("BUKKEN_MEI").ToString
                                dgvSeikyuList.Rows(i).Cells("colHeya").Value = dtb.Rows(i)("ROOM_NO").ToString
                            End If
                            strBukken = dtb.Rows(i)("BUKKEN_MEI").ToString
                            strHeya = dtb.Rows(i)("ROOM_NO").ToString
                            '2020/10/23 Edit End
                            If strSeikyuID.Equals(dtb.Rows(i)("SEIKYU_ID").ToString) Then
                                dgvSeikyuList.Rows(i).Cells("colSeikyutsuki").Value = ""
                                dgvSeikyuList.Rows(i).Cells("colSeikyubi").Value = ""
                            Else
                                dgvSeikyuList.Rows(i).Cells("colSeikyutsuki").Value = Format(dtb.Rows(i)("SEIKYU_MONTH"), "yyyy/MM")
                                dgvSeikyuList.Rows(i).Cells("colSeikyubi").Value = Format(dtb.Rows(i)("SEIKYU_DATE"), "yyyy/MM/dd")
                            End If
                        End If
                        ' Whatever the branches wrote, colSeikyuID ends as the row's own
                        ' SEIKYU_ID. The tracked name and ID then move to this row for the next
                        ' comparison.
                        dgvSeikyuList.Rows(i).Cells("colSeikyuID").Value = dtb.Rows(i)("SEIKYU_ID")
                        strSeikyusaki = dtb.Rows(i)("KYS_MEI").ToString
                        strSeikyuID = dtb.Rows(i)("SEIKYU_ID").ToString
                        com.FncConvEmpty(dtb.Rows(i)("KEIYAKU_ID"))
                    Else
                        ' In 請求ID and 明細 units, name, property, room, month and date are written
                        ' only on the first row of a bill; later rows with the same SEIKYU_ID get
                        ' blanks.
                        If dtb.Rows(i)("KBN") = 1 Then
                            '請求先選択時以外
                            If strSeikyuID.Equals(dtb.Rows(i)("SEIKYU_ID").ToString) Then
                                dgvSeikyuList.Rows(i).Cells("colBukken").Value = ""
                                dgvSeikyuList.Rows(i).Cells("colHeya").Value = ""
                                dgvSeikyuList.Rows(i).Cells("colSeikyutsuki").Value = ""
                                dgvSeikyuList.Rows(i).Cells("colSeikyubi").Value = ""
                            Else
                                dgvSeikyuList.Rows(i).Cells("colSeikyusaki").Value = dtb.Rows(i)("KYS_MEI")
                                dgvSeikyuList.Rows(i).Cells("colBukken").Value = dtb.Rows(i)("BUKKEN_MEI")
                                dgvSeikyuList.Rows(i).Cells("colHeya").Value = dtb.Rows(i)("ROOM_NO")
                                dgvSeikyuList.Rows(i).Cells("colSeikyutsuki").Value = Format(dtb.Rows(i)("SEIKYU_MONTH"), "yyyy/MM")
                                dgvSeikyuList.Rows(i).Cells("colSeikyubi").Value = Format(dtb.Rows(i)("SEIKYU_DATE"), "yyyy/MM/dd")
                            End If
                        Else
                            ' A row with KBN other than 1 that starts a new bill leaves these
                            ' cells empty, because nothing in this branch writes them.
                            If strSeikyuID.Equals(dtb.Rows(i)("SEIKYU_ID").ToString) Then  '家賃以外かつ先行レコードと請求ID一致
                                dgvSeikyuList.Rows(i).Cells("colBukken").Value = ""
                                dgvSeikyuList.Rows(i).Cells("colHeya").Value = ""
                                dgvSeikyuList.Rows(i).Cells("colSeikyutsuki").Value = ""
                                dgvSeikyuList.Rows(i).Cells("colSeikyubi").Value = ""
                            End If
                        End If
                        If dtb.Rows(i)("KBN") = 1 Then
                            ' Only KBN = 1 rows advance the tracked bill. Other rows put the
                            ' previous bill's ID into colSeikyuID, so ticking and printing treat
                            ' them as part of that bill.
                            strSeikyuID = dtb.Rows(i)("SEIKYU_ID")
                            dgvSeikyuList.Rows(i).Cells("colSeikyuID").Value = dtb.Rows(i)("SEIKYU_ID")
                        Else
                            strSeikyuID = strSeikyuID
                            dgvSeikyuList.Rows(i).Cells("colSeikyuID").Value = strSeikyuID
                        End If
                        com.FncConvEmpty(dtb.Rows(i)("KEIYAKU_ID"))
                    End If
                    ' Every row starts ticked, and each set raises dgvSeikyuList_CellValueChanged.
                    dgvSeikyuList.Rows(i).Cells("colCheckBox").Value = True
                    dgvSeikyuList.Rows(i).Cells("colSeikyu").Value = dtb.Rows(i)("NYUKIN_ITEM_MEI")
                    dgvSeikyuList.Rows(i).Cells("colGaku").Value = dtb.Rows(i)("SEIKYU_GAKU")
                    dgvSeikyuList.Rows(i).Cells("colZei").Value = dtb.Rows(i)("TAX_GAKU")
                    dgvSeikyuList.Rows(i).Cells("colKeiyakuID").Value = dtb.Rows(i)("KEIYAKU_ID")
                    dgvSeikyuList.Rows(i).Cells("colSeikyusakiID").Value = dtb.Rows(i)("SEIKYUSAKI_ID")
                    ' colSeqNo feeds the 明細 sequence list, and colSeikyusakiID feeds the 請求先 ID
                    ' list.
                    dgvSeikyuList.Rows(i).Cells("colSeqNo").Value = dtb.Rows(i)("SEQ_NO")
                Next

                ' The message combines the count with 件取得, for example '12件取得', and is written to
                ' the operation log.
                sMsg = dtb.Rows.Count & "件取得"
                'Add [Ver.1.3](S)
                If Not FuncOperationLog(CreateOperationLog(0, Me._strDefaultFormText, sMsg)) Then Exit Sub
                'Add [Ver.1.3](E)
            Else
                'Add [Ver.1.3](S)
                If Not FuncOperationLog(CreateOperationLog(0, Me._strDefaultFormText, "表示するデータがありません。")) Then Exit Sub
                'Add [Ver.1.3](E)
                comMsg.DispMsg("I0001", Me.Text, "", "", "", "", "")
                ' With nothing to print, output stays off and the method returns here.
                btnShuturyoku.Enabled = False
                txtLimit_DATE.Enabled = False
                Exit Sub
            End If
            System.Windows.Forms.Cursor.Current = Cursors.Default 'カーソルを通常にする

            dgvSeikyuList.ClearSelection()
            ' btnShuturyoku and txtLimit_DATE are enabled only here, after a search that returned
            ' rows; both combo handlers disable them again.
            btnShuturyoku.Enabled = True
            txtLimit_DATE.Enabled = True

        Catch ex As Exception
            ' Errors during the query or grid fill are logged with their stack trace and shown;
            ' the output controls keep their previous state.
            logger.Error(ex.StackTrace)
            MessageBox.Show(ex.Message)
            System.Windows.Forms.Cursor.Current = Cursors.Default 'カーソルを通常にする
        End Try


    End Sub

    Private Sub btnSentaku_Click(sender As Object, e As EventArgs) Handles btnSentaku.Click
        ' Each set raises CellValueChanged, which in 請求ID or 請求先 unit walks the whole grid for
        ' that row's group, so ticking everything costs one group pass per row.
        For index = 0 To dgvSeikyuList.Rows.Count - 1
            dgvSeikyuList.Rows(index).Cells("colCheckBox").Value = True
        Next
    End Sub
    ''' <summary>
    ''' Works like btnSentaku_Click but with False; afterwards ChkHakkoSelectedDgvList finds no IDs
    ''' and printing is refused with E0019.
    ''' </summary>
    Private Sub btnkaizyo_Click(sender As Object, e As EventArgs) Handles btnkaizyo.Click
        For index = 0 To dgvSeikyuList.Rows.Count - 1
            dgvSeikyuList.Rows(index).Cells("colCheckBox").Value = False
        Next
    End Sub

    ''' <summary>
    ''' Runs when focus leaves the ID box. The master depends on the output category: the party
    ''' master for 1 and 3 and the owner master for 2. An unknown ID shows E0100, cancels the move
    ''' so focus stays, and selects the text.
    ''' </summary>
    Private Sub txtSeikyuid_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtSeikyuid.Validating
        If Not String.IsNullOrWhiteSpace(txtSeikyuid.Text) Then
            Dim SeikyusakiCD As String = ""
            Select Case cmbShuturyokukubun.SelectedValue
                Case 1, 3
                    ' CInt needs numeric text; an empty or blank result is treated as not found.
                    SeikyusakiCD = comctl.GetKYSMei(CInt(txtSeikyuid.Text), 0)
                    If String.IsNullOrWhiteSpace(SeikyusakiCD) Then
                        comMsg.DispMsg("E0100", Me._strDefaultFormText, txtSeikyuid.Text, "契約者マスタ", "", "", "")
                        e.Cancel = True
                        txtSeikyuid.SelectAll()
                    End If
                Case 2
                    SeikyusakiCD = comctl.GetOwnerMei(CInt(txtSeikyuid.Text), 0)
                    If String.IsNullOrWhiteSpace(SeikyusakiCD) Then
                        comMsg.DispMsg("E0100", Me._strDefaultFormText, txtSeikyuid.Text, "家主マスタ", "", "", "")
                        e.Cancel = True
                        txtSeikyuid.SelectAll()
                    End If
            End Select
            ' This assignment also runs after a failed lookup, which empties the label; a category
            ' other than 1 to 3 leaves it empty as well.
            lblSeikyu.Text = SeikyusakiCD
        Else
            lblSeikyu.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Opens the party list for categories 1 and 3, or the owner list for 2, passing this form.
    ''' txtSeikyuid_Edit is the public entry that sets the ID and the name.
    ''' </summary>
    Private Sub btnSeikyu_Click(sender As Object, e As EventArgs) Handles btnSeikyu.Click
        Select Case cmbShuturyokukubun.SelectedValue
            Case 1, 3
                Dim frmK = New frmKYSList(Me, 0, 1, -1, False)
                frmK.Owner = Me
                frmK.Show()
            Case 2
                Dim frmY = New frmYanushiList(Me, 0, 1, -1, False)
                frmY.Owner = Me
                frmY.Show()
        End Select

        ' This form is disabled after the list opens, for any category; nothing in this method
        ' re-enables it.
        Me.Enabled = False
    End Sub
    ''' <summary>
    ''' KYSMst is late bound: any object with KYSID and KYSMei members works, and a missing member
    ''' fails only at run time. Setting Text does not raise Validating, so the name is written
    ''' directly.
    ''' </summary>
    Public Sub txtSeikyuid_Edit(ByVal KYSMst As Object)
        txtSeikyuid.Text = KYSMst.KYSID
        lblSeikyu.Text = KYSMst.KYSMei
    End Sub

    ''' <summary>
    ''' The ID is cleared because its meaning depends on the category: txtSeikyuid_Validating checks
    ''' it against the party master for 1 and 3 and the owner master for 2.
    ''' </summary>
    Private Sub cmbShuturyokukubun_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbShuturyokukubun.SelectedIndexChanged
        txtSeikyuid.Text = ""
        lblSeikyu.Text = ""
        dgvSeikyuList.Rows.Clear()
        ' The choice goes by SelectedIndex, not by code: index 0 titles the date 振込期限, index 1
        ' titles it 引落日, and other indexes keep the previous title. SaveDataCheck uses this title
        ' in its missing-date message.
        Select Case cmbShuturyokukubun.SelectedIndex
            Case 0
                lblLimitDateTitle.Text = "振込期限"
            Case 1
                lblLimitDateTitle.Text = "引落日"
        End Select
        ' The date and output are reset, so a new search is needed before printing.
        txtLimit_DATE.Text = Nothing
        btnShuturyoku.Enabled = False
        txtLimit_DATE.Enabled = False
    End Sub

    ''' <summary>
    ''' Called by btnShuturyoku_Click before printing. The limit date is checked first, so the ID
    ''' lists are rebuilt only when a date is present; E0002 names the current date title.
    ''' </summary>
    Private Function SaveDataCheck() As Boolean
        If String.IsNullOrWhiteSpace(txtLimit_DATE.Text) Then
            comMsg.DispMsg("E0002", Me.Text, lblLimitDateTitle.Text, "", "", "", "")
            txtLimit_DATE.Focus()
            Return False
        End If
        ' Besides validating, this call fills the two ArrayList fields that the report uses.
        If Not ChkHakkoSelectedDgvList() Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Collects ticked rows into _arrSeikyuIdList without duplicates: colSeikyuID values in 請求ID
    ''' and 明細 units, colSeikyusakiID values in 請求先 unit. Returns False with E0019 when nothing is
    ''' ticked.
    ''' </summary>
    Private Function ChkHakkoSelectedDgvList() As Boolean
        Dim msg As New CommonMsg
        _arrSeikyuIdList.Clear()
        _arrSeqNoList.Clear()
        For i = 0 To dgvSeikyuList.Rows.Count - 1
            ' CBool treats an unset cell value (Nothing) as False.
            If CBool(dgvSeikyuList.Rows(i).Cells("colCheckBox").Value) Then
                If cmbShuturyokutanni.SelectedIndex = 1 Then '請求ID
                    ' The cell value is converted late bound for Integer.Parse, so it must hold
                    ' digits. ArrayList.Contains compares the boxed Integers by value.
                    If Not _arrSeikyuIdList.Contains(Integer.Parse(dgvSeikyuList.Rows(i).Cells("colSeikyuID").Value)) Then
                        _arrSeikyuIdList.Add(Integer.Parse(dgvSeikyuList.Rows(i).Cells("colSeikyuID").Value))
                    End If
                ElseIf cmbShuturyokutanni.SelectedIndex = 0 Then '請求先
                    If Not _arrSeikyuIdList.Contains(Integer.Parse(dgvSeikyuList.Rows(i).Cells("colSeikyusakiID").Value)) Then
                        _arrSeikyuIdList.Add(Integer.Parse(dgvSeikyuList.Rows(i).Cells("colSeikyusakiID").Value))
                    End If
                Else                                                 '明細
                    If Not _arrSeikyuIdList.Contains(Integer.Parse(dgvSeikyuList.Rows(i).Cells("colSeikyuID").Value)) Then
                        _arrSeikyuIdList.Add(Integer.Parse(dgvSeikyuList.Rows(i).Cells("colSeikyuID").Value))
                        ' For example, ticked rows (bill 10, seq 1), (10, 2), (11, 1) give IDs
                        ' [10, 11] and sequences [0, 1, 2, 0, 1, 0]. A sequence number always
                        ' lands after the 0 of the most recently added ID.
                        _arrSeqNoList.Add(0)
                    End If
                    _arrSeqNoList.Add(Integer.Parse(dgvSeikyuList.Rows(i).Cells("colSeqNo").Value))
                End If
            End If
        Next
        ' The closing 0 is appended in every unit, so in 請求ID and 請求先 units the list is just [0].
        ' btnShuturyoku_Click passes it to the report only in 明細 unit.
        _arrSeqNoList.Add(0)
        If _arrSeikyuIdList.Count = 0 Then
            msg.DispMsg("E0019", Me._strDefaultFormText, "", "", "", "", "")
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' An edited checkbox otherwise stays an uncommitted edit until the cell loses focus.
    ''' Committing at once makes CellValueChanged, and with it the group ticking, fire on the click
    ''' itself. Column 0 is the only column treated this way.
    ''' </summary>
    Private Sub dgvSeikyuList_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvSeikyuList.CurrentCellDirtyStateChanged
        'コントロールのテキストが編集されたとき、すぐに確定する
        If dgvSeikyuList.CurrentCellAddress.X = 0 AndAlso dgvSeikyuList.IsCurrentCellDirty Then
            'コミット(確定)する
            dgvSeikyuList.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    ''' <summary>
    ''' Ticking or unticking one row copies the new state to every row with the same billing ID
    ''' (請求ID unit) or the same party ID (請求先 unit). This keeps selection in whole groups, matching
    ''' the lists built for the report. In 明細 unit only the current row changes.
    ''' </summary>
    ' A box is set only when its value differs: Mono raises CellValueChanged on every set (Windows only on a change),
    ' so setting the same value again re-entered this handler without end.
    Private Sub dgvSeikyuList_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvSeikyuList.CellValueChanged
        Try
            'チェックボックスが変更されたか調べ、変更された時は、同じ単位の行のチェックを更新
            If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then
                ' Only checkbox cells trigger grouping; the test above drops header cells, whose
                ' index is -1.
                If TypeOf dgvSeikyuList(e.ColumnIndex, e.RowIndex) Is DataGridViewCheckBoxCell Then
                    Dim checkCell As DataGridViewCheckBoxCell = CType(dgvSeikyuList(e.ColumnIndex, e.RowIndex), _
                        DataGridViewCheckBoxCell)
                    If cmbShuturyokutanni.SelectedIndex = 1 Then '請求ID
                        ' The clicked row's colSeikyuID is the group key. Every row whose
                        ' colSeikyuID equals it, compared late bound with =, gets the clicked
                        ' box's value.
                        Dim strSeikyuID = CType(dgvSeikyuList.Rows(e.RowIndex).Cells("colSeikyuID").Value, String)
                        For i As Integer = 0 To dgvSeikyuList.Rows.Count - 1
                            If dgvSeikyuList.Rows(i).Cells("colSeikyuID").Value = strSeikyuID AndAlso Not Equals(dgvSeikyuList.Rows(i).Cells("colCheckBox").Value, checkCell.Value) Then
                                dgvSeikyuList.Rows(i).Cells("colCheckBox").Value = checkCell.Value
                            End If
                        Next
                    ElseIf cmbShuturyokutanni.SelectedIndex = 0 Then '請求先
                        ' Same pattern for 請求先 unit, keyed on colSeikyusakiID, the column the
                        ' print list for that unit is also built from.
                        Dim strSeikyusaki = CType(dgvSeikyuList.Rows(e.RowIndex).Cells("colSeikyusakiID").Value, String)
                        For i As Integer = 0 To dgvSeikyuList.Rows.Count - 1
                            If dgvSeikyuList.Rows(i).Cells("colSeikyusakiID").Value = strSeikyusaki AndAlso Not Equals(dgvSeikyuList.Rows(i).Cells("colCheckBox").Value, checkCell.Value) Then
                                dgvSeikyuList.Rows(i).Cells("colCheckBox").Value = checkCell.Value
                            End If
                        Next
                    Else '明細
                        ' 明細 unit touches one row only: the current row, whose value is compared
                        ' first so that a matching value is left alone.
                        Dim r As Integer = CType(dgvSeikyuList.CurrentRow, DataGridViewRow).Index
                        If Not Equals(dgvSeikyuList.Rows(r).Cells("colCheckBox").Value, checkCell.Value) Then dgvSeikyuList.Rows(r).Cells("colCheckBox").Value = checkCell.Value
                    End If

                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Draws columns 1 to 5 as merged blocks: a blank cell gets no top line and joins the cell
    ''' above, and a filled cell gets a single top line that starts a new block. Bottom borders are
    ''' always None, so every visible line is the top of the next block. Row 0 gets neither line,
    ''' and the header row (index -1) keeps default borders.
    ''' </summary>
    Private Sub dgvSeikyuList_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles dgvSeikyuList.CellPainting
        'グリッドの罫線を消す
        If e.RowIndex > 0 Then
            If e.ColumnIndex = 1 Then
                ' For example, a party name on row 3 with blanks on rows 4 and 5 draws one block
                ' in column 1, from row 3 through row 5, with no line between them.
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyuList.Item(1, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.Single
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If
            If e.ColumnIndex = 2 Then
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyuList.Item(2, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.Single
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If
            If e.ColumnIndex = 3 Then
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyuList.Item(3, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.Single
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If
            If e.ColumnIndex = 4 Then
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyuList.Item(4, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.Single
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If
            If e.ColumnIndex = 5 Then
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyuList.Item(5, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.Single
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If
            ' The search never blanks column 0 or the columns past 5, so every row gets its own
            ' top line there.
            If e.ColumnIndex = 0 Or e.ColumnIndex > 5 Then
                e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.Single
                e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
            End If
        ElseIf e.RowIndex = 0 Then
            ' Both branches clear both borders, so on the first row the cell content makes no
            ' difference.
            If e.ColumnIndex = 1 Then
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyuList.Item(1, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If
            If e.ColumnIndex = 2 Then
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyuList.Item(2, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If
            If e.ColumnIndex = 3 Then
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyuList.Item(3, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If
            If e.ColumnIndex = 4 Then
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyuList.Item(4, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If
            If e.ColumnIndex = 5 Then
                If String.IsNullOrWhiteSpace(com.FncConvEmpty(dgvSeikyuList.Item(5, e.RowIndex).Value)) Then
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                Else
                    e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                    e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
                End If
            End If
            If e.ColumnIndex = 0 Or e.ColumnIndex > 5 Then
                e.AdvancedBorderStyle.Top = DataGridViewAdvancedCellBorderStyle.None
                e.AdvancedBorderStyle.Bottom = DataGridViewAdvancedCellBorderStyle.None
            End If
        End If
    End Sub

    ''' <summary>
    ''' The unit changes how the grid is blanked and grouped, so the old result is dropped and a new
    ''' search is required before printing.
    ''' </summary>
    Private Sub cmbShuturyokutanni_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbShuturyokutanni.SelectedIndexChanged
        'データグリッドクリア
        dgvSeikyuList.Rows.Clear()
        txtLimit_DATE.Text = Nothing
        btnShuturyoku.Enabled = False
        txtLimit_DATE.Enabled = False
    End Sub
    ''' <summary>
    ''' Validates the input and collects the ticked rows, chooses the report constants from the
    ''' output category, and runs repSeikyu.OutPut on a worker thread while the form is disabled.
    ''' </summary>
    Private Async Sub btnShuturyoku_Click(sender As Object, e As EventArgs) Handles btnShuturyoku.Click

        'Enterボタンによるクリック時の後処理によるAP落ち対応の為、
        'ループ内処理を非同期かし、即座に処理を抜ける。
        Dim logger As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Used only for the E0028 failure message in the Catch below.
        Dim cMsg As New CommonMsg

        '入力チェック
        If Not SaveDataCheck() Then Exit Sub

        ' ReportParam receives the constants below, the unit as SelectedIndex + 1 (1 請求先, 2 請求ID,
        ' 3 明細), the ID list and the filter strings.
        Dim rpCommonParam As New CommonStruct.ReportParam
        Dim MSeikyuId As Integer
        Dim MNyukinItem As Integer
        Dim MNyukinItemKijitsu As Integer
        Dim MDate As Integer
        Dim MCode As Integer
        Dim MGaku As Integer

        '出力区分
        Select Case cmbShuturyokukubun.SelectedValue
            ' The numeric settings come in two fixed sets, one for categories 1 and 2 and one for
            ' 3. A category outside 1 to 3 leaves them all 0.
            Case 1, 2
                MSeikyuId = 1
                MNyukinItem = 25
                MNyukinItemKijitsu = 27
                MDate = 28
                MCode = 11
            Case 3
                MSeikyuId = 2
                MNyukinItem = 23
                MNyukinItemKijitsu = 24
                MDate = 25
                MCode = 14
        End Select

        Dim iReportType As Integer
        '出力区分
        Select Case cmbShuturyokukubun.SelectedValue
            ' The amount setting and report type follow a different split: 1 for categories 1 and
            ' 3, and 2 for category 2.
            Case 1, 3
                MGaku = 1
                iReportType = 1
            Case 2
                MGaku = 2
                iReportType = 2
        End Select

        Dim iOutputResult As Integer

        Try
            'レポート出力
            Dim sSeikyuMonthFrom As String = String.Empty
            ' Each filter is the same formatted string the search bound as its SQL parameter, or
            ' String.Empty when its box is blank.
            If Not String.IsNullOrWhiteSpace(txtSeikyutsuki_From.Text) Then
                sSeikyuMonthFrom = Format(txtSeikyutsuki_From.Value, "yyyy/MM")
            End If
            Dim sSeikyuMonth As String = String.Empty
            If Not String.IsNullOrWhiteSpace(txtSeikyutsuki.Text) Then
                sSeikyuMonth = Format(txtSeikyutsuki.Value, "yyyy/MM")
            End If
            Dim sSeikyuDateFrom As String = String.Empty
            If Not String.IsNullOrWhiteSpace(txtSeikyubi_From.Text) Then
                sSeikyuDateFrom = Format(txtSeikyubi_From.Value, "yyyy/MM/dd")
            End If
            Dim sSeikyuDate As String = String.Empty
            If Not String.IsNullOrWhiteSpace(txtSeikyubi.Text) Then
                sSeikyuDate = Format(txtSeikyubi.Value, "yyyy/MM/dd")
            End If

            rpCommonParam.SetReportParam(MSeikyuId, cmbShuturyokutanni.SelectedIndex + 1, MNyukinItem, MNyukinItemKijitsu,
                                         MDate, MCode, iReportType, _arrSeikyuIdList, MGaku, sSeikyuMonthFrom, sSeikyuMonth, sSeikyuDateFrom,
                                         sSeikyuDate)
            ' Only 明細 unit passes the sequence list. IIf evaluates both arguments, and both here
            ' are plain values.
            Dim rpt As New repSeikyu(rpCommonParam, IIf(cmbShuturyokutanni.SelectedIndex = 2, _arrSeqNoList, Nothing))
            ' The form is disabled before the await and re-enabled in Finally, so no second print
            ' can start meanwhile and the form is usable again even after an error.
            Me.Enabled = False
            ' Task.Run moves OutPut off the UI thread, and txtLimit_DATE.Value is read inside the
            ' lambda on that worker thread. An exception from OutPut is rethrown at Await and
            ' caught below.
            Await Task.Run(Sub()
                               iOutputResult = rpt.OutPut(Format(txtLimit_DATE.Value, "yyyy/MM/dd"))
                           End Sub)

        Catch ex As Exception
            ' Any failure shows E0028 naming 請求書発行 and logs the stack trace.
            cMsg.DispMsg("E0028", "", "請求書発行", "", "", "", "")
            logger.Error(ex.StackTrace)
        Finally
            Me.Enabled = True
        End Try

    End Sub

End Class
