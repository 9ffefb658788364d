' Handles the room, deduction-target and amount controls of the owner deduction entry form, using
' parameterized queries through the shared CreateParamDataTable, AddParamDataTable and
' GetDataTable helpers. A property number entered or picked from the property search is resolved
' to BUKKEN_ID. ctlRoomNo then enables or clears the room fields, and room numbers are resolved to
' ROOM_ID against that BUKKEN_ID. Amount fields are reformatted with thousands separators when
' validated. Changes to the deduction amount, tax category or tax rate feed TaxGakuChanged, which
' recomputes the tax amount. The _beforeBukkenNo field remembers the last property number so a
' room chosen for another property can be cleared.
Imports log4net
Imports REMS.CommonMdl
Imports System.Reflection
Imports System.ComponentModel

Partial Public Class frmYanushiKozyoEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 物件情報を取得
    ''' </summary>
    ''' <returns>物件情報</returns>
    Private Function getBukkenninfo() As DataTable
        Dim cm As New CommonMsg
        Dim sql As New Text.StringBuilder
        Dim dtb As DataTable
        ' Created up front so that if the query throws, the catch block's message box is followed
        ' by returning this empty table rather than Nothing.
        Dim dt As New DataTable

        Dim mtd As MethodBase = MethodInfo.GetCurrentMethod
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(mtd.Name)

        Try
            ' Only rows whose DFG is 0 are read; the result holds at most the ID, name and
            ' OWN_CLASS_CD that ctlRoomNo uses to decide whether room entry is allowed.
            sql.Append("SELECT BUKKEN_ID, BUKKEN_MEI ,OWN_CLASS_CD")
            sql.Append(" FROM T_BUKKEN")
            sql.Append(" WHERE BUKKEN_NO = @BUKKEN_NO ")
            sql.Append(" And DFG = 0")

            dtb = CreateParamDataTable()
            ' The raw text box value is passed with an Int type, so the conversion of the typed
            ' property number happens in the shared parameter helper.
            AddParamDataTable(dtb, "@BUKKEN_NO", SqlDbType.Int, Me.txtBUKKEN_NO.Text)

            dt = GetDataTable(sql.ToString, dtb)

            log.Info(CommonMdl.mdlCommandTextWithParameters)

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
        End Try
        Return dt
    End Function
    ''' <summary>
    ''' 部屋Noバリデート
    ''' </summary>
    ''' <param name="sender">送信元オブジェクト</param>
    ''' <param name="e">キャンセル処理</param>
    Private Sub TxtROOM_NO_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles txtROOM_NO.Validating
        ' A room number is only looked up when both it and the property number are filled in; with
        ' no property, no lookup runs and validation passes.
        If Not String.IsNullOrWhiteSpace(Me.txtROOM_NO.Text) Then

            If Not String.IsNullOrWhiteSpace(Me.txtBUKKEN_NO.Text) Then
                Dim cm As New CommonMsg
                Dim dt As DataTable = GetRoomID()

                If dt.Rows.Count = 0 Then
                    cm.DispMsg("E0100", _strDefaultFormText, Me.txtROOM_NO.Text, "部屋情報", "", "", "")
                    Me.txtROOM_NO.SelectAll()

                    ' Cancelling validation keeps focus in the room number box with its text
                    ' selected until a valid room is entered or the box is cleared.
                    e.Cancel = True

                Else
                    ' The first matching row's ID is copied into the hidden-style ID box that
                    ' GetSokinM_Sent later uses as @ROOM_ID.
                    Me.txtROOM_ID.Text = dt.Rows(0)("ROOM_ID")

                End If
            End If

        End If

        ' Runs for every validation, so blanking the room number always blanks the stored ROOM_ID
        ' too.
        If String.IsNullOrWhiteSpace(Me.txtROOM_NO.Text) Then
            Me.txtROOM_ID.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' 部屋情報(部屋No)取得
    ''' </summary>
    ''' <returns>部屋情報</returns>
    Private Function GetRoomID() As DataTable
        Dim mtd As MethodBase = MethodInfo.GetCurrentMethod
        Dim log As log4net.ILog = LogManager.GetLogger(mtd.Name)

        Dim sql As New Text.StringBuilder
        Dim dtb As DataTable
        Dim dt As DataTable

        'SQL文の設定
        sql.Append("SELECT ROOM_ID ")
        sql.Append(" FROM T_ROOM ")
        sql.Append(" WHERE BUKKEN_ID = @BUKKEN_ID ")
        sql.Append("   AND ROOM_NO   = @ROOM_NO ")
        sql.Append("   AND DFG       = 0 ")

        'パラメータの設定
        dtb = CreateParamDataTable()
        ' Filters by txtBUKKEN_ID, which is filled by txtBUKKEN_NO_Validated or txtBUKKEN_NO_Edit,
        ' not by the typed property number.
        AddParamDataTable(dtb, "@BUKKEN_ID", SqlDbType.Int, Me.txtBUKKEN_ID.Text)
        AddParamDataTable(dtb, "@ROOM_NO", SqlDbType.VarChar, Me.txtROOM_NO.Text)
        'データテーブルの取得
        dt = GetDataTable(sql.ToString, dtb)
        log.Info(mdlCommandTextWithParameters)

        Return dt
    End Function

    Private Sub TxtKOUJOSAKI_ID_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtKOUJOSAKI_ID.TextChanged
        ' The transfer account sequence and its name belong to the previous deduction target, so
        ' any change to the target ID discards them.
        Me.txtSOKINSAKI_KOUZA_SEQ.Clear()
        Me.lblSokinsakimei.Text = ""
    End Sub
    ''' <summary>
    ''' 控除先検索ボタン押下時
    ''' </summary>

    Private Sub BtnKojyosakiSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnKojyosaki_Search.Click
        If Not ShowYanushiKensaku Then
            ' A list form is opened only when ShowYanushiKensaku is False; the form receives this
            ' form as its first argument and as its Owner.
            Dim frm As New frmYanushiList(Me, 0, -1, -1, False) With {.Owner = Me}
            frm.Show()
            frm.Activate()
        End If

        ' Runs whether or not a new search form was opened, so this form stays disabled until
        ' something else re-enables it.
        Me.Enabled = False

    End Sub
    ''' <summary> 
    ''' 物件検索ボタン押下時
    ''' </summary>

    Private Sub BtnBukkenSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBukken_Search.Click
        If Not ShowBukkenKensaku Then
            ' Same pattern as the deduction target search: the property search form gets this form
            ' as argument and Owner, and is only opened when ShowBukkenKensaku is False.
            Dim frm As New frmBukken_kensaku(Me, 0) With {.Owner = Me}
            frm.Show()
            frm.Activate()
        End If

        Me.Enabled = False

    End Sub

    ''' <summary>
    ''' 部屋Noリストボタン押下時
    ''' </summary>
    Private Sub BtnLst_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLst.Click
        'リストデータの作成,設定
        Me.CreateRoomList()

        ' Focus moves to the list so that leaving it fires LstRoom_Leave, which hides it again.
        Me.lstRoom.Focus()

    End Sub
    ''' <summary>
    ''' 部屋Noコンボボックスの内容を設定
    ''' </summary>
    Private Sub CreateRoomList()

        Dim dt As DataTable = GetRoomList()

        If dt.Rows.Count > 0 Then
            'リストボックスの高さを設定
            Me.lstRoom.Height = (dt.Rows.Count + 2) * 17    'データ件数+2行分
            Me.lstRoom.Visible = True

            ' Binding the table lets lstRoom.Text give the ROOM_NO that lstRoom_Click copies into
            ' the room number box.
            Me.lstRoom.DataSource = dt
            Me.lstRoom.DisplayMember = "ROOM_NO"
            Me.lstRoom.ValueMember = "ROOM_ID"
        End If

    End Sub
    ''' <summary>
    ''' 部屋Noコンボボックスの内容を取得
    ''' </summary>
    ''' <returns>部屋情報</returns>
    Private Function GetRoomList() As DataTable
        Dim sql As New Text.StringBuilder
        Dim dtb As DataTable
        Dim dt As DataTable

        sql.Clear()
        sql.Append("SELECT ROOM_NO, ROOM_ID ")
        sql.Append(" FROM T_ROOM")
        sql.Append(" WHERE BUKKEN_ID = @BUKKEN_ID ")
        sql.Append(" AND DFG = 0")
        ' Rooms are listed grouped by ROOM_CLASS_ID, then by room number.
        sql.Append(" ORDER BY ROOM_CLASS_ID, ROOM_NO")

        dtb = CreateParamDataTable()
        AddParamDataTable(dtb, "@BUKKEN_ID", SqlDbType.Int, Me.txtBUKKEN_ID.Text)
        'データテーブルの取得
        dt = GetDataTable(sql.ToString, dtb)

        ' The command text is logged only when the configured log level string is exactly DEBUG,
        ' unlike the other queries here which always log.
        If csLog4NetLvl.Equals("DEBUG") Then
            Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
            log.Info(CommonMdl.mdlCommandTextWithParameters)
        End If

        Return dt
    End Function
    ''' <summary>
    ''' 部屋Noの内容が選択された場合
    ''' </summary>
    Private Sub lstRoom_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lstRoom.Click
        'Textに設定
        Me.txtROOM_NO.Text = Me.lstRoom.Text
        ' The ID is not taken from the list's SelectedValue; it is looked up again from the copied
        ' room number through GetRoomID.
        Me.lstRoom.Visible = False

        Dim dt As DataTable = GetRoomID()

        If dt.Rows.Count = 0 Then
            Dim cm As New CommonMsg
            cm.DispMsg("E0100", _strDefaultFormText, Me.txtROOM_NO.Text, "部屋情報", "", "", "")
            Exit Sub

        Else
            ' On an unknown room the message is shown and ROOM_ID keeps its previous value;
            ' otherwise the first row's ID is stored.
            Me.txtROOM_ID.Text = dt.Rows(0)("ROOM_ID")
        End If

    End Sub
    ''' <summary>
    ''' リストから外れた場合
    ''' </summary>
    Private Sub LstRoom_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles lstRoom.Leave
        Me.lstRoom.Visible = False
    End Sub

    ''' <summary> 
    ''' 物件No入力後処理
    ''' </summary>
    ''' <param name="sender">物件No</param>
    ''' <param name="e">イベント</param>
    Public Sub txtBUKKEN_NO_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtBUKKEN_NO.Validated
        ' A non-blank property number reads the first row of getBukkenninfo directly to fill the
        ' ID and name.
        If Not String.IsNullOrWhiteSpace(Me.txtBUKKEN_NO.Text) Then
            Dim dt As DataTable = getBukkenninfo()

            Me.txtBUKKEN_ID.Text = dt.Rows(0)("BUKKEN_ID")
            Me.lblBUKKEN_MEI.Text = dt.Rows(0)("BUKKEN_MEI")
        Else
            Me.txtBUKKEN_ID.Text = ""
            Me.lblBUKKEN_MEI.Text = ""
            ' Clearing the remembered number here means a later non-blank entry always differs
            ' from it in ctlRoomNo.
            _beforeBukkenNo = ""
        End If

        ' Must run before _beforeBukkenNo is updated below, because ctlRoomNo compares the current
        ' number against the previous one to decide whether to clear the room.
        ctlRoomNo()

        '前回のBUKKEN NOを設定
        If Me._beforeBukkenNo <> Me.txtBUKKEN_NO.Text Then
            ' Remembers the number just handled so the next validation or search result can tell
            ' whether the property changed.
            Me._beforeBukkenNo = Me.txtBUKKEN_NO.Text
        End If
    End Sub

    Public Sub txtBUKKEN_NO_Edit(ByVal sBukkenList As Object)
        ' The argument is late bound, so it must expose BukkenNO, BukkenMei and BukkenID members;
        ' the values are copied without querying T_BUKKEN here.
        Me.txtBUKKEN_NO.Text = sBukkenList.BukkenNO
        Me.lblBUKKEN_MEI.Text = sBukkenList.BukkenMei
        Me.txtBUKKEN_ID.Text = sBukkenList.BukkenID

        ' Same ordering as in txtBUKKEN_NO_Validated: room controls are adjusted against the old
        ' _beforeBukkenNo before it is overwritten.
        ctlRoomNo()

        '前回のBUKKEN NOを設定
        If Me._beforeBukkenNo <> Me.txtBUKKEN_NO.Text Then
            Me._beforeBukkenNo = Me.txtBUKKEN_NO.Text
        End If

    End Sub

    ''' <summary> 
    ''' 部屋No使用不可制御
    ''' </summary>
    Private Sub ctlRoomNo()

        ' With a property number present, room entry is enabled first and may be disabled again
        ' below depending on the property's OWN_CLASS_CD.
        If Not String.IsNullOrWhiteSpace(Me.txtBUKKEN_NO.Text) Then

            Me.txtROOM_NO.Enabled = True
            Me.btnLst.Enabled = True
            Me.lstRoom.Enabled = True

            '変更前の物件NOと異なる場合はクリア
            If _beforeBukkenNo <> Me.txtBUKKEN_NO.Text AndAlso Not String.IsNullOrWhiteSpace(Me.txtROOM_NO.Text) Then
                ' A room number kept from a different property would point at the wrong room, so
                ' both the number and its ID are cleared when the property number changed.
                Me.txtROOM_NO.Text = ""
                Me.txtROOM_ID.Text = ""
            End If

            '物件情報の取得
            Dim dt As DataTable = getBukkenninfo()

            '単一空室の場合、部屋NO入力不可
            If Integer.Parse(dt.Rows(0)("OWN_CLASS_CD")).Equals(1) Then

                ' When OWN_CLASS_CD is 1 the property takes no room: both room fields are emptied
                ' and the text box and list button are disabled, while lstRoom stays enabled.
                Me.txtROOM_ID.Text = String.Empty
                Me.txtROOM_NO.Text = String.Empty
                Me.btnLst.Enabled = False
                Me.txtROOM_NO.Enabled = False

                ' Leaves the room controls in the disabled state set just above.
                Exit Sub

            End If

        Else
            ' Without a property there is no BUKKEN_ID to look rooms up by, so room fields are
            ' cleared and all room controls disabled.
            Me.txtROOM_ID.Text = ""
            Me.txtROOM_NO.Text = ""

            Me.txtROOM_NO.Enabled = False
            Me.btnLst.Enabled = False
            Me.lstRoom.Enabled = False

        End If

    End Sub
    ''' <summary>
    ''' 税区分入力後処理
    ''' </summary>
    ''' <param name="sender">税区分</param>
    ''' <param name="e">イベント</param>
    Private Sub CmbTaxKbn_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles cmbTaxKbn.Validated
        '税区分に合わせて税額を変更
        If Integer.Parse(Me.cmbTaxKbn.SelectedValue).Equals(2) OrElse
            Integer.Parse(Me.cmbTaxKbn.SelectedValue).Equals(3) Then
            ' For tax categories 2 and 3 the tax amount is forced to 0 when intMode is 1 or the
            ' box is blank; otherwise an existing amount is kept.
            If Me.intMode = 1 OrElse
                String.IsNullOrWhiteSpace(Me.txtTAX_GAKU.Text) Then
                Me.txtTAX_GAKU.Text = "0"
            End If
            Me.txtTAX_GAKU.Enabled = True

            Exit Sub
        End If

        '以外なら税額も初期化
        Me.txtTAX_GAKU.Text = ""
        ' Any other category has no tax amount, so the box is emptied and locked.
        Me.txtTAX_GAKU.Enabled = False
    End Sub
    ''' <summary>
    ''' 分割手数料チェック処理
    ''' </summary>
    ''' <param name="sender">分割手数料チェック</param>
    ''' <param name="e">イベント</param>
    Private Sub ChkBUNKATSU_FLG_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkBUNKATSU_FLG.CheckedChanged
        '有効・無効化
        If Me.chkBUNKATSU_FLG.Checked Then
            ' The split fee amount and split count can be entered only while the split checkbox is
            ' ticked; unticking disables them without clearing their values.
            Me.txtBUNKATSU_GAKU.Enabled = True
            Me.txtBUNKATSU_NUM.Enabled = True
        Else
            Me.txtBUNKATSU_GAKU.Enabled = False
            Me.txtBUNKATSU_NUM.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' 送金先_口座名称リスト検索ボタン押下時
    ''' </summary>
    Private Sub BtnLstSokinsaki_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLstSokinsaki.Click
        'リストデータの作成,設定
        If String.IsNullOrWhiteSpace(Me.txtKOUJOSAKI_ID.Text) Then
            ' The account list depends on the deduction target, so a blank target ID shows message
            ' E0002 for that field and returns focus to it instead of building the list.
            Dim cmsg As New CommonMsg
            cmsg.DispMsg("E0002", _strDefaultFormText, "控除先ID", "", "", "", "")
            Me.txtKOUJOSAKI_ID.Focus()
            Exit Sub
        Else
            Me.CreateSokinsakikouzaList()

        End If
    End Sub
    ''' <summary>
    ''' 送金先_口座名称のリストボックス内容が選択された場合
    ''' </summary>
    Private Sub LstSokinsaki_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lstSokinsaki.Click
        'Textに設定
        Me.txtSOKINSAKI_KOUZA_SEQ.Text = Me.lstSokinsaki.SelectedValue.ToString
        ' The list's value is stored as the account sequence and its displayed text as the account
        ' name, then the list is hidden.
        Me.lblSokinsakimei.Text = Me.lstSokinsaki.Text
        Me.lstSokinsaki.Visible = False

    End Sub
    ''' <summary>
    ''' 送金先_口座名称リストがフォーカスを失った場合
    ''' </summary>
    Private Sub LstSokinsaki_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles lstSokinsaki.Leave
        Me.lstSokinsaki.Visible = False
    End Sub


    ''' <summary>
    ''' 送金_Mデータから送金額と消費税を抽出(変更の時のみ)
    ''' </summary>
    ''' <returns>送金額・消費税</returns>
    Private Function GetSokinM() As DataTable

        Dim mtd As MethodBase = MethodInfo.GetCurrentMethod
        Dim log As log4net.ILog = LogManager.GetLogger(mtd.Name)

        Dim sql As New Text.StringBuilder
        Dim dtb As DataTable
        Dim dt As DataTable

        '送金額と消費税を取得
        sql.Append("SELECT ")
        ' Sums the pre-tax amounts and tax amounts of all non-deleted T_SOKINM rows created from
        ' the deduction identified by _koujoID.
        sql.Append(" SUM(a.ZEINUKI_GAKU) AS SOKIN_GAKU")
        sql.Append(" , SUM(a.TAX_GAKU) AS TAX_GAKU")
        sql.Append(" FROM T_SOKINM a")
        sql.Append(" WHERE a.SAKUSEI_MOTO_ID = @SAKUSEI_MOTO_ID")
        sql.Append("   AND a.DFG = " & 0)

        ' Grouping by the single filtered SAKUSEI_MOTO_ID yields at most one row; when no rows
        ' match, the table is empty instead of holding a row of nulls.
        sql.Append(" GROUP BY a.SAKUSEI_MOTO_ID")

        dtb = CreateParamDataTable()
        AddParamDataTable(dtb, "@SAKUSEI_MOTO_ID", SqlDbType.Int, Me._koujoID)
        'データテーブルの取得
        dt = GetDataTable(sql.ToString, dtb)

        log.Info(mdlCommandTextWithParameters)

        Return dt
    End Function
    ''' <summary>
    ''' 控除額入力時処理
    ''' </summary>
    ''' <param name="sender">控除額</param>
    ''' <param name="e">イベント</param>
    Private Sub TxtKOUJO_GAKU_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtKOUJO_GAKU.Validated
        'カンマを付与
        If Not String.IsNullOrWhiteSpace(Me.txtKOUJO_GAKU.Text) Then
            If IsNumeric(Me.txtKOUJO_GAKU.Text) Then
                ' Numeric input is reformatted with thousands separators and no decimals, so
                ' 1234567 becomes 1,234,567; non-numeric input is blanked.
                Me.txtKOUJO_GAKU.Text = Format(Decimal.Parse(Me.txtKOUJO_GAKU.Text), "#,0")
            Else
                Me.txtKOUJO_GAKU.Text = ""
            End If
        End If

        ' Called even when the amount is blank or was rejected, so TaxGakuChanged can clear the
        ' tax amount in that case.
        TaxGakuChanged()

    End Sub
    ''' <summary>
    ''' 消費税入力時処理
    ''' </summary>
    ''' <param name="sender">消費税</param>
    ''' <param name="e">イベント</param>
    Private Sub TxtTAX_GAKU_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtTAX_GAKU.Validated
        'カンマを付与
        If Not String.IsNullOrWhiteSpace(Me.txtTAX_GAKU.Text) Then
            If IsNumeric(Me.txtTAX_GAKU.Text) Then
                ' Same formatting as the deduction amount, but no tax recalculation follows a
                ' manual tax entry.
                Me.txtTAX_GAKU.Text = Format(Decimal.Parse(Me.txtTAX_GAKU.Text), "#,0")
            Else
                Me.txtTAX_GAKU.Text = ""
            End If
        End If
    End Sub
    ''' <summary>
    ''' 分割手数料額入力時処理
    ''' </summary>
    ''' <param name="sender">分割手数料額</param>
    ''' <param name="e">イベント</param>
    Private Sub TxtBUNKATSU_GAKU_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtBUNKATSU_GAKU.Validated
        'カンマを付与
        If Not String.IsNullOrWhiteSpace(Me.txtBUNKATSU_GAKU.Text) Then
            If IsNumeric(Me.txtBUNKATSU_GAKU.Text) Then
                Me.txtBUNKATSU_GAKU.Text = Format(Decimal.Parse(Me.txtBUNKATSU_GAKU.Text), "#,0")

                '手数料額と控除額が入力されている時、分割回数をセット
                If Not String.IsNullOrWhiteSpace(Me.txtKOUJO_GAKU.Text) Then
                    ' Decimal.Parse accepts the comma-formatted text produced by the Validated
                    ' handlers, for example 10,000.
                    Dim kojogaku As Decimal = Decimal.Parse(Me.txtKOUJO_GAKU.Text)
                    Dim bunkatsugaku As Decimal = Decimal.Parse(Me.txtBUNKATSU_GAKU.Text)
                    If bunkatsugaku <> 0 Then
                        ' An exact division gives the count directly: a 9,000 deduction with a
                        ' 3,000 split amount gives 3 splits.
                        If kojogaku Mod bunkatsugaku = 0 Then '手数料額適用の控除額の商が０ならそのまま分割の回数になる
                            Me.txtBUNKATSU_NUM.Text = kojogaku / bunkatsugaku
                        Else    '割り端が発生すると、その分プラス1する
                            ' A remainder adds one more split: 10,000 with 3,000 gives Floor(3.33)
                            ' + 1 = 4.
                            Me.txtBUNKATSU_NUM.Text = Math.Floor(kojogaku / bunkatsugaku) + 1
                        End If
                    Else
                        ' A zero split amount would divide by zero, so both the amount and the
                        ' count are set to 0 instead.
                        Me.txtBUNKATSU_GAKU.Text = "0"
                        Me.txtBUNKATSU_NUM.Text = "0"
                    End If
                End If

            Else
                Me.txtBUNKATSU_GAKU.Text = ""
                Me.txtBUNKATSU_NUM.Text = ""
            End If
        End If

    End Sub
    ''' <summary>
    ''' 税率選択処理
    ''' </summary>
    ''' <param name="sender">税率</param>
    ''' <param name="e">イベント</param>
    Private Sub CmbTaxRate_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbTaxRate.SelectedIndexChanged
        '初回表示時処理は行わない
        If Not Me._flgFirstDisp Then
            ' While _flgFirstDisp is False, rate changes do not trigger recalculation of the tax
            ' amount.
            Exit Sub
        End If

        Call TaxGakuChanged()
    End Sub
    ''' <summary>
    ''' 税区分選択処理
    ''' </summary>
    ''' <param name="sender">税区分</param>
    ''' <param name="e">イベント</param>
    Private Sub CmbTaxKbn_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbTaxKbn.SelectedIndexChanged
        '初回表示時処理は行わない
        If Not Me._flgFirstDisp Then
            Exit Sub
        End If

        '税金区分によるコントロールの有効無効化
        ctlEnabledTaxRate()
        ' Rate and tax amount enabling are refreshed before the recalculation so the controls
        ' match the new category.
        ctlEnabledTaxGaku()

        ' Recalculation runs after the enabling steps, so a category other than 2 ends with an
        ' empty tax amount.
        Call TaxGakuChanged()

    End Sub
    ''' <summary>
    ''' 税率選択処理
    ''' </summary>
    Private Sub ctlEnabledTaxRate()

        '内税区分のみの場合
        If Me.cmbTaxKbn.SelectedValue.ToString = CStr(2) Then
            ' Only category 2 allows choosing a rate; this matches TaxGakuChanged, which only
            ' computes tax for category 2.
            Me.cmbTaxRate.Enabled = True

        Else '以外は非活性
            ' Other categories reset the rate combo to its first item before locking it.
            cmbTaxRate.SelectedIndex = 0
            Me.cmbTaxRate.Enabled = False

        End If
    End Sub
    ''' <summary>
    ''' 税金選択処理
    ''' </summary>
    Private Sub ctlEnabledTaxGaku()

        ' Categories 2 and 3 allow a tax amount; category 3 leaves it for manual entry because
        ' TaxGakuChanged computes nothing for it.
        Select Case Me.cmbTaxKbn.SelectedValue.ToString
            Case CStr(2), CStr(3)
                Me.txtTAX_GAKU.Enabled = True
            Case Else
                '対象外は入力不可
                Me.txtTAX_GAKU.Enabled = False
        End Select

    End Sub
    ''' <summary>
    ''' 控除額または、税区分、消費税率が変更されたとき
    ''' 消費税額を再計算する
    ''' </summary>
    Private Sub TaxGakuChanged()
        ' With no selected category value there is nothing to compute and the current tax amount
        ' is left as it is.
        If String.IsNullOrWhiteSpace(Me.cmbTaxKbn.SelectedValue.ToString) Then
            Exit Sub
        Else
            ' Only category 2 with both a deduction amount and a rate gets a computed tax; every
            ' other case falls through to clearing the amount.
            If Integer.Parse(Me.cmbTaxKbn.SelectedValue.ToString).Equals(2) Then
                If Not String.IsNullOrWhiteSpace(Me.txtKOUJO_GAKU.Text) AndAlso
                    Not String.IsNullOrWhiteSpace(Me.cmbTaxRate.SelectedValue.ToString) Then

                    ' CalcTax receives the deduction amount and the integer rate value; its result
                    ' is formatted with thousands separators, for example 12,345.
                    Me.txtTAX_GAKU.Text = Format(CalcTax(Decimal.Parse(Me.txtKOUJO_GAKU.Text), Integer.Parse(Me.cmbTaxRate.SelectedValue)), "#,#0")
                    Exit Sub
                End If
            End If
            ' Reached for categories other than 2 or when the amount or rate is missing, leaving
            ' the tax amount blank.
            Me.txtTAX_GAKU.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' 送信前変更_Mテーブルのデータ取得
    ''' </summary>
    ''' <returns>変更前データ</returns>
    Private Function GetSokinM_Sent() As DataTable

        Dim mtd As MethodBase = MethodInfo.GetCurrentMethod
        Dim log As log4net.ILog = LogManager.GetLogger(mtd.Name)

        Dim sql As New Text.StringBuilder
        Dim dtb As DataTable
        Dim dt As DataTable

        '送金未処理のデータ
        sql.Append("SELECT * ")
        sql.Append(" FROM T_SOKINM ")
        ' Selects transfer rows with SOKIN_END_FLG 9 matching the deduction date, deduction target
        ' and property.
        sql.Append("WHERE SOKIN_END_FLG = " & 9)
        ' The stored date is formatted as yyyy/MM/dd on the database side and compared with the
        ' form's date formatted the same way, so the time of day is ignored.
        sql.Append("  AND FORMAT(SOKIN_YOTEI_DATE,'yyyy/MM/dd') = @KOUJO_DATE ")
        sql.Append("  AND OWNER_ID = @KOUJOSAKI_ID ")
        sql.Append("  AND BUKKEN_ID = @BUKKEN_ID ")

        '変更前の値から検索
        If Not String.IsNullOrWhiteSpace(Me.txtROOM_NO.Text) Then
            ' The room condition is added only when a room number is entered; otherwise rows for
            ' every room of the property are returned.
            sql.Append("  AND ROOM_ID = @ROOM_ID ")
        End If
        sql.Append("  AND DFG = " & 0)

        dtb = CreateParamDataTable()
        AddParamDataTable(dtb, "@KOUJO_DATE", SqlDbType.DateTime, Format(Me.txtKOUJO_DATE.Value, "yyyy/MM/dd"))
        AddParamDataTable(dtb, "@KOUJOSAKI_ID", SqlDbType.Int, Me.txtKOUJOSAKI_ID.Text)
        AddParamDataTable(dtb, "@BUKKEN_ID", SqlDbType.Int, Me.txtBUKKEN_ID.Text)
        ' Uses the same condition as the SQL above so that the @ROOM_ID parameter exists exactly
        ' when the query references it.
        If Not String.IsNullOrWhiteSpace(Me.txtROOM_NO.Text) Then
            AddParamDataTable(dtb, "@ROOM_ID", SqlDbType.Int, Me.txtROOM_ID.Text)
        End If
        dt = GetDataTable(sql.ToString, dtb)

        log.Info(mdlCommandTextWithParameters)

        Return dt
    End Function
End Class
