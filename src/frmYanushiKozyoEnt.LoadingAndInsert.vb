' Loads, shows and inserts owner deduction records in T_OWNER_KOUJO with KOUJO_KBN 200, and builds
' the owner account list used to choose where money is sent. GetOwnKoujo reads one record by
' _koujoID and passes the row to DispOwnKoujo to fill the controls, then keeps UPDATETIME in
' _beforeUpdateTime. CreateSokinsakikouzaList checks the owner ID typed in txtKOUJOSAKI_ID and
' binds that owner's accounts to lstSokinsaki. GetSokinsakiKouzaSeq checks the chosen account
' against the sending rules. InsertSQL opens a connection and transaction, takes a new ID from
' GetSeq, and has SetOwnerKoujo insert the row on the same command, committing only when both
' steps succeed.
Imports System.Text
Imports log4net

Partial Public Class frmYanushiKozyoEnt
    Inherits Form

    ''' <summary>
    ''' 送金先口座からSEQ取得
    ''' </summary>
    Private Function GetSokinsakiKouzaSeq() As Integer
        ' Returns the matching SOKINSAKI_KOUZA_SEQ, or -1 when no rule matches, the value is
        ' blank, or any exception occurs; the exception path also shows E0028.
        Dim objMsg As New CommonMsg
        Dim objFormat As New CommonFormat
        Dim log As ILog = LogManager.GetLogger(Reflection.MethodBase.GetCurrentMethod.Name)

        Try
            Dim sb As New StringBuilder
            Dim dt_param, dt As DataTable
            dt_param = New DataTable
            dt = New DataTable

            '-----------------------
            '送金先口座情報(SELECT文)
            '-----------------------
            dt_param = CreateParamDataTable()
            AddParamDataTable(dt_param, "@BUKKEN_NO", SqlDbType.Int, txtBUKKEN_NO.Text)
            If Not String.IsNullOrWhiteSpace(txtROOM_NO.Text) Then
                AddParamDataTable(dt_param, "@ROOM_NO", SqlDbType.NVarChar, txtROOM_NO.Text)
            End If
            ' The deduction date is sent as yyyy/MM/dd with no time, and GYOMU_KIKAN_TO is reduced
            ' to the same day text in the query, so a rule whose end falls later on that same day
            ' still counts as in force.
            AddParamDataTable(dt_param, "@KOUJO_DATE", SqlDbType.DateTime, Format(txtKOUJO_DATE.Value, "yyyy/MM/dd"))
            AddParamDataTable(dt_param, "@SOKINSAKI_ID", SqlDbType.Int, txtKOUJOSAKI_ID.Text)
            AddParamDataTable(dt_param, "@SOKINSAKI_KOUZA_SEQ", SqlDbType.Int, txtSOKINSAKI_KOUZA_SEQ.Text)

            sb.Append("SELECT a.SOKINSAKI_KOUZA_SEQ")
            ' The derived table keeps only rows for which no row with the same KEIYAKU_ID has a
            ' higher KY_SEQ; for KY_SEQ 1, 2 and 3 on one contract, only 3 is kept.
            sb.Append(" FROM (SELECT * FROM T_SOKIN_RULE WHERE NOT EXISTS (SELECT 1 FROM T_SOKIN_RULE SUB WHERE T_SOKIN_RULE.KEIYAKU_ID = SUB.KEIYAKU_ID AND T_SOKIN_RULE.KY_SEQ < SUB.KY_SEQ)) a")
            sb.Append(" INNER JOIN T_BUKKEN b ON a.BUKKEN_ID = b.BUKKEN_ID ")
            ' LEFT JOIN keeps rules that have no matching room, with c.ROOM_NO null, which is what
            ' the OWN_CLASS_CD 1 branch requires.
            sb.Append(" LEFT JOIN T_ROOM c ON a.ROOM_ID = c.ROOM_ID AND b.BUKKEN_ID = c.BUKKEN_ID ")
            sb.Append(" WHERE ")
            sb.Append("     a.GYOMU_KIKAN_FROM <= @KOUJO_DATE")
            sb.Append(" AND (a.GYOMU_KIKAN_TO IS NULL OR FORMAT(a.GYOMU_KIKAN_TO, 'yyyy/MM/dd') >= @KOUJO_DATE) ")
            sb.Append(" AND a.SOKINSAKI_ID        = @SOKINSAKI_ID ")
            sb.Append(" AND a.SOKINSAKI_KOUZA_SEQ = @SOKINSAKI_KOUZA_SEQ ")
            sb.Append(" AND b.BUKKEN_NO           = @BUKKEN_NO ")
            sb.Append(" AND ( ")
            ' OWN_CLASS_CD 1 matches only rules without a room. The code 2 branch exists only when
            ' a room number is entered, so with a blank room a code 2 property never matches and
            ' the method returns -1.
            sb.Append("       (b.OWN_CLASS_CD = " & 1 & " AND c.ROOM_NO is null)")
            If Not String.IsNullOrWhiteSpace(txtROOM_NO.Text) Then
                sb.Append("       OR (b.OWN_CLASS_CD = " & 2 & " AND c.ROOM_NO = @ROOM_NO) ")
            End If
            sb.Append("     ) ")
            sb.Append(" AND a.DFG = " & 0)

            ' SQL実行
            dt = GetDataTable(sb.ToString(), dt_param)
            log.Info(CommonMdl.mdlCommandTextWithParameters)
            ' 検索結果判定
            If dt.Rows.Count = 0 OrElse String.IsNullOrWhiteSpace(dt.Rows(0)("SOKINSAKI_KOUZA_SEQ").ToString()) Then
                Return -1
            End If

            ' 送金先口座SEQを返す
            Return Integer.Parse(dt.Rows(0)("SOKINSAKI_KOUZA_SEQ").ToString())

        Catch ex As Exception

            objMsg.DispMsg("E0028", _strDefaultFormText, "送金先口座取得", "", "", "", "")
            log.Error(ex.StackTrace)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' 送金先口座リスト作成
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CreateSokinsakikouzaList()

        ' Runs two queries. The first checks the owner ID against M_OWNER with DFG 0, and on no
        ' match shows E0100 and clears the name, the account SEQ, the account label and the list.
        ' There is no Try here, so a query exception reaches the caller.
        Dim log As ILog = LogManager.GetLogger(Reflection.MethodBase.GetCurrentMethod.Name)

        Dim objMsg As New CommonMsg
        Dim sb As New StringBuilder
        Dim dt_param As New DataTable
        Dim dt As DataTable

        '--------------------------
        '送金先情報(SELECT文)
        '--------------------------
        sb.Append("SELECT OWNER_ID,OWNER_MEI ")
        sb.Append(" FROM M_OWNER")
        sb.Append(" WHERE OWNER_ID = @OWNER_ID ")
        sb.Append(" AND DFG = 0")
        ' パラメータ設定
        dt_param = CreateParamDataTable()
        AddParamDataTable(dt_param, "@OWNER_ID", SqlDbType.Int, txtKOUJOSAKI_ID.Text)
        ' SQL実行
        dt = GetDataTable(sb.ToString(), dt_param)
        ' The SQL text is logged only when csLog4NetLvl is "DEBUG".
        If csLog4NetLvl.Equals("DEBUG") Then
            log.Info(CommonMdl.mdlCommandTextWithParameters)
        End If

        ' 検索結果判定
        If dt.Rows.Count = 0 Then

            objMsg.DispMsg("E0100", _strDefaultFormText, txtKOUJOSAKI_ID.Text, "家主マスタ", "", "", "")
            lblKOUJOSAKI_MEI.Text = ""
            txtSOKINSAKI_KOUZA_SEQ.Text = ""
            lblSokinsakimei.Text = ""
            lstSokinsaki.DataSource = Nothing
            Exit Sub
        End If

        '送金先マスタの送金先名をメイン画面に表示
        lblKOUJOSAKI_MEI.Text = dt.Rows(0).Item("OWNER_MEI")
        ' The owner has changed, so the account SEQ and name from the previous owner are cleared
        ' before the new list is shown.
        txtSOKINSAKI_KOUZA_SEQ.Text = ""
        lblSokinsakimei.Text = ""

        sb.Clear()

        ' 送金先を変更したので、送金先口座リストにも反映
        sb.Append("SELECT NULL AS MEISHO,NULL AS SEQ_NO,NULL AS BANK_MEI,NULL AS BRANCH_MEI,NULL AS KBN_MEI,NULL AS KOUZA_NO,NULL AS KOUZA_MEIGI ")
        sb.Append("UNION ")
        sb.Append("SELECT CONCAT(BANK_MEI,' ',BRANCH_MEI,' ',KBN_MEI,' ',KOUZA_NO) AS MEISHO ")
        sb.Append(", SEQ_NO,BANK_MEI,BRANCH_MEI,KBN_MEI,KOUZA_NO,KOUZA_MEIGI ")
        sb.Append(" FROM M_OWNER_KOUZA ")
        ' Accounts appear only when KOUZA_KIND has a KBN_KIND 24 name with DFG 0 and the bank and
        ' branch codes together match M_BANK; any other account is left out of the list.
        sb.Append(" , (SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND=@KBN_KIND AND DFG=0) AS CODE")
        sb.Append(" , M_BANK")
        sb.Append(" WHERE OWNER_ID = @OWNER_ID ")
        sb.Append(" AND KOUZA_KIND = KBN_CD ")
        sb.Append(" AND M_OWNER_KOUZA.BANK_CD = M_BANK.BANK_CD")
        sb.Append(" AND M_OWNER_KOUZA.BRANCH_CD = M_BANK.BRANCH_CD")
        sb.Append(" AND M_OWNER_KOUZA.DFG = 0")
        sb.Append(" ORDER BY SEQ_NO ")
        ' パラメータ設定
        dt_param = Nothing
        dt_param = CreateParamDataTable()
        AddParamDataTable(dt_param, "@OWNER_ID", SqlDbType.Int, txtKOUJOSAKI_ID.Text)
        ' Kind 24 is also written literally in GetOwnKoujo's account subquery, so both places
        ' build the same MEISHO text for an account.
        AddParamDataTable(dt_param, "@KBN_KIND", SqlDbType.SmallInt, 24)
        ' SQL実行
        dt = GetDataTable(sb.ToString(), dt_param)
        If csLog4NetLvl.Equals("DEBUG") Then
            log.Info(CommonMdl.mdlCommandTextWithParameters)
        End If

        Dim MaxByte As Integer = 0
        ' Width is estimated from the Shift_JIS byte count, where full-width characters take two
        ' bytes and half-width ones take one, at 7 pixels per byte.
        Dim convWord As Encoding = Encoding.GetEncoding("Shift_JIS")

        '最も長い名称のバイト数を取得
        For Each R As DataRow In dt.Rows
            ' The blank row's MEISHO is DBNull, whose ToString is empty, so it counts as 0 bytes.
            If convWord.GetByteCount(R("MEISHO").ToString).CompareTo(MaxByte) > 0 Then
                MaxByte = convWord.GetByteCount(R("MEISHO").ToString)
            End If
        Next

        '長いものが表示幅を超えていれば横スクロールバーを表示
        If (MaxByte * 7) > 360 Then
            lstSokinsaki.Width = 360
            lstSokinsaki.HorizontalScrollbar = True
            lstSokinsaki.HorizontalExtent = (MaxByte * 7)
        Else
            lstSokinsaki.Width = (MaxByte * 7)
            lstSokinsaki.HorizontalScrollbar = False
        End If

        ' Allows 17 pixels per row plus room for two more rows; three rows including the blank one
        ' gives 85.
        lstSokinsaki.Height = ((dt.Rows.Count + 2) * 17)
        lstSokinsaki.Visible = True

        ' The selected value is SEQ_NO, which is DBNull for the blank entry.
        lstSokinsaki.DataSource = dt
        lstSokinsaki.DisplayMember = "MEISHO"
        lstSokinsaki.ValueMember = "SEQ_NO"
        lstSokinsaki.Focus()

    End Sub

    ''' <summary>
    ''' 家主控除情報取得処理
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetOwnKoujo() As Boolean
        ' Reads the record only when KOUJO_KBN is 200 and DFG is 0. It returns False after E0022
        ' when no row is found, and after E0028 when display fails or an exception occurs.
        Dim objMsg As New CommonMsg
        Dim log As ILog = LogManager.GetLogger(Reflection.MethodBase.GetCurrentMethod.Name)
        Try
            Dim objFormat As New CommonFormat

            Dim sb As New StringBuilder
            sb.Append("SELECT a.*")
            sb.Append(" , e.KBN_MEI AS SOKIN_END_MEI")
            sb.Append(" , b.BUKKEN_NO, b.BUKKEN_MEI, b.OWN_CLASS_CD")
            sb.Append(" , c.ROOM_NO")
            sb.Append(" , d.OWNER_MEI AS KOUJOSAKI_MEI")
            sb.Append(" , FORMAT(a.KOUJO_DATE, 'yyyy/MM/dd') AS KOUJO_DATE")
            sb.Append(" , y.MEISHO AS KOUZA_MEI")
            sb.Append(" FROM T_OWNER_KOUJO a")
            sb.Append("  INNER JOIN T_BUKKEN b ON a.BUKKEN_ID = b.BUKKEN_ID")
            sb.Append("  LEFT JOIN T_ROOM c ON a.BUKKEN_ID = c.BUKKEN_ID AND a.ROOM_ID = c.ROOM_ID")
            sb.Append("  LEFT JOIN M_OWNER d ON a.KOUJOSAKI_ID = d.OWNER_ID")
            ' Kind 40 supplies the display name of SOKIN_END_FLG; with the LEFT JOIN, a flag that
            ' has no name still returns the row, with SOKIN_END_MEI null.
            sb.Append("  LEFT JOIN ( SELECT KBN_CD, KBN_MEI FROM M_KBN WHERE KBN_KIND = " & 40 & " ) e ON a.SOKIN_END_FLG = e.KBN_CD")
            ' Builds MEISHO the same way as CreateSokinsakikouzaList and joins on owner and
            ' SEQ_NO, so KOUZA_MEI shows the same text as the list entry.
            sb.Append("  LEFT JOIN (SELECT OWNER_ID, SEQ_NO, CONCAT(BANK_MEI,' ',BRANCH_MEI,' ',KBN_MEI,' ',KOUZA_NO) AS MEISHO")
            sb.Append("               FROM M_OWNER_KOUZA")
            sb.Append("                  , (SELECT KBN_CD,KBN_MEI FROM M_KBN WHERE KBN_KIND = " & 24 & " AND DFG = " & 0 & ") AS CODE")
            sb.Append("                  , M_BANK")
            sb.Append("              WHERE KOUZA_KIND = KBN_CD")
            sb.Append("                AND M_OWNER_KOUZA.BANK_CD = M_BANK.BANK_CD")
            sb.Append("                AND M_OWNER_KOUZA.BRANCH_CD = M_BANK.BRANCH_CD")
            sb.Append("                AND M_OWNER_KOUZA.DFG = " & 0 & ") y ON a.KOUJOSAKI_ID = y.OWNER_ID AND a.SOKINSAKI_KOUZA_SEQ = y.SEQ_NO")
            sb.Append(" WHERE a.OWNER_KOUJO_ID = @OWNER_KOUJO_ID")
            sb.Append("   AND a.KOUJO_KBN = " & 200)
            sb.Append("   AND a.DFG = " & 0)

            ' パラメータ設定
            Dim dt_param As DataTable = CreateParamDataTable()
            AddParamDataTable(dt_param, "@OWNER_KOUJO_ID", Data.SqlDbType.Int, _koujoID)

            ' SQL実行
            Dim dt As DataTable = GetDataTable(sb.ToString(), dt_param)
            log.Info(CommonMdl.mdlCommandTextWithParameters)
            If dt.Rows.Count = 0 Then
                '該当のレコードが存在しません。
                objMsg.DispMsg("E0022", _strDefaultFormText, "家主控除情報", "", "", "", "")
                Return False
            End If
            ' 家主控除情報画面表示
            If Not DispOwnKoujo(dt.Rows(0)) Then
                objMsg.DispMsg("E0028", _strDefaultFormText, "家主控除情報の表示", "", "", "", "")
                Return False
            End If
            '楽観的排他処理
            'DTから更新日時項目を取得する
            _beforeUpdateTime = objFormat.CNGStringDateTime(CDate(dt.Rows(0)("UPDATETIME")))

            Return True
        Catch ex As Exception
            objMsg.DispMsg("E0028", _strDefaultFormText, "家主控除情報の取得", "", "", "", "")
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 家主控除情報表示処理処理
    ''' </summary>
    ''' <param name="dr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DispOwnKoujo(ByVal dr As DataRow) As Boolean

        ' Copies the row into the controls. A missing column, or a null OWN_CLASS_CD that makes
        ' Integer.Parse throw, is logged and returns False, which leaves the controls partly
        ' filled.
        Try
            lblSOKIN_END_FLG_MEI.Text = dr("SOKIN_END_MEI").ToString()
            txtSOKIN_END_FLG.Text = dr("SOKIN_END_FLG").ToString()
            lblKOUJO_ID.Text = dr("OWNER_KOUJO_ID").ToString()
            txtKOUJOSAKI_ID.Text = dr("KOUJOSAKI_ID").ToString()
            lblKOUJOSAKI_MEI.Text = dr("KOUJOSAKI_MEI").ToString()

            ' Reading Handle forces the date control's window handle to be created before its Text
            ' is set; tmp itself is not used.
            Dim tmp As IntPtr = txtKOUJO_DATE.Handle
            txtKOUJO_DATE.Text = dr("KOUJO_DATE").ToString()
            ' IIf evaluates both branches, so the column is read either way; a blank value sets
            ' SelectedValue to an empty string.
            cmbKoujo.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr("KOUJO_ITEM").ToString()), "", dr("KOUJO_ITEM").ToString())
            ' A null amount is shown as 0, while a null TAX_GAKU below is shown as an empty field.
            txtKOUJO_GAKU.Text = Format(IIf(IsDBNull(dr("KOUJO_GAKU")), 0, dr("KOUJO_GAKU")), "#,0")
            cmbTaxKbn.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr("TAX_KBN").ToString()), "", dr("TAX_KBN"))
            cmbTaxRate.SelectedValue = IIf(String.IsNullOrWhiteSpace(dr("TAX_RATE").ToString()), "", dr("TAX_RATE"))
            If IsDBNull(dr("TAX_GAKU")) Then
                txtTAX_GAKU.Text = ""
            Else
                txtTAX_GAKU.Text = Format(dr("TAX_GAKU"), "#,0")
            End If

            txtBUKKEN_NO.Text = IIf(String.IsNullOrWhiteSpace(dr("BUKKEN_NO").ToString()), "", dr("BUKKEN_NO").ToString())
            lblBUKKEN_MEI.Text = IIf(String.IsNullOrWhiteSpace(dr("BUKKEN_MEI").ToString()), "", dr("BUKKEN_MEI"))
            ' Code 1 disables room entry, which matches GetSokinsakiKouzaSeq, where code 1 means a
            ' rule with no room.
            If Integer.Parse(dr("OWN_CLASS_CD").ToString()).Equals(1) Then
                txtROOM_NO.Enabled = False
                btnLst.Enabled = False
                lstRoom.Enabled = False
            Else
                txtROOM_NO.Enabled = True
                btnLst.Enabled = True
                lstRoom.Enabled = True
            End If
            txtROOM_NO.Text = IIf(String.IsNullOrWhiteSpace(dr("ROOM_NO").ToString()), "", dr("ROOM_NO").ToString())
            txtSOKINSAKI_KOUZA_SEQ.Text = IIf(String.IsNullOrWhiteSpace(dr("SOKINSAKI_KOUZA_SEQ").ToString()), "", dr("SOKINSAKI_KOUZA_SEQ").ToString())
            lblSokinsakimei.Text = IIf(String.IsNullOrWhiteSpace(dr("KOUZA_MEI").ToString()), "", dr("KOUZA_MEI"))
            txtBiko.Text = IIf(String.IsNullOrWhiteSpace(dr("BIKO").ToString()), "", dr("BIKO"))
            ' The split fields are always reset to off and disabled here; the record's BUNKATSU
            ' columns are not read.
            chkBUNKATSU_FLG.Checked = False
            txtBUNKATSU_GAKU.Enabled = False
            txtBUNKATSU_NUM.Enabled = False
            txtBUKKEN_ID.Text = IIf(String.IsNullOrWhiteSpace(dr("BUKKEN_ID").ToString()), "", dr("BUKKEN_ID").ToString())
            txtROOM_ID.Text = IIf(String.IsNullOrWhiteSpace(dr("ROOM_ID").ToString()), "", dr("ROOM_ID").ToString())
            ' Contract ID and sequence are kept as strings; a null gives an empty string.
            _keiyakuID = dr("KEIYAKU_ID").ToString()
            _kySeq = dr("KY_SEQ").ToString()

            Return True
        Catch ex As Exception
            Dim log As ILog = LogManager.GetLogger(Reflection.MethodBase.GetCurrentMethod.Name)
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 家主控除情報インサートSQL
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function InsertSQL() As Integer
        ' Returns 0 on success and 9 on any failure. Once ConnectionSet succeeds, the Finally
        ' block closes the connection on every return inside the Try.
        Dim log As ILog = LogManager.GetLogger(Reflection.MethodBase.GetCurrentMethod.Name)
        Dim objMsg As New CommonMsg
        Dim objCommon As New Common
        ' This one timestamp is passed to SetOwnerKoujo as createDate for both the create time and
        ' AddParamDataTable_OwnerKoujo.
        Dim updateDate As DateTime = objCommon.GetDateTime()
        Dim strTimeout As String

        ' DB接続
        If Not ConnectionSet(Nothing) Then
            ' A failed connection returns 9 before any transaction is started.
            Return 9
        End If

        strTimeout = CStr(CommonMdl.GetDBCommandTimeOutSet())

        ' トランザクション開始
        Dim SqlTrn As SqlClient.SqlTransaction = Con.BeginTransaction

        Try

            ' コマンド登録
            Using Cmd As New SqlClient.SqlCommand()

                Cmd.Connection = Con
                Cmd.Transaction = SqlTrn

                Dim _seq As Decimal = Decimal.Parse(CStr(-1))
                ' GetSeq signals failure with -1. A sequence number taken by NEXT VALUE FOR is not
                ' given back on rollback in SQL Server, so failed inserts leave gaps in the IDs.
                _seq = GetSeq(Cmd)
                If _seq = -1 Then
                    MessageBox.Show("採番取得エラー")
                    log.Error("採番取得エラー")
                    Return 9
                End If

                ' 家主控除情報の挿入
                If Not SetOwnerKoujo(Cmd, updateDate, strTimeout, Decimal.ToInt32(_seq)) Then
                    SqlTrn.Rollback()
                    Return 9
                End If

                ' コミット
                SqlTrn.Commit()

                ' The new ID is shown only after the commit has succeeded.
                objMsg.DispMsg("I0101", _strDefaultFormText, "家主控除登録", "控除ID：" & _seq.ToString(), "", "", "")

                Return 0

            End Using

        Catch ex As Exception
            SqlTrn.Rollback()
            log.Error(ex.StackTrace)
            Return 9

        Finally
            ConnectionClose()

        End Try

    End Function

    ''' <summary>
    ''' 採番取得
    ''' </summary>
    ''' <param name="command"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetSeq(ByVal command As SqlClient.SqlCommand) As Decimal
        ' Uses the caller's command so the sequence query runs on the same connection and
        ' transaction. Returns -1 when the result is not exactly one row, or after showing the
        ' exception message.
        Dim sb As New System.Text.StringBuilder

        Dim ds As DataTable
        Dim dt As DataTable
        Dim _seq As Decimal = Decimal.Parse(CStr(-1))

        Try
            ds = CreateParamDataTable()
            sb.Append("SELECT NEXT VALUE FOR seq_OWNER_KOUJO AS SEQ")

            dt = GetDataTable(command, sb.ToString, ds)

            If (dt.Rows.Count <> 1) Then
                ' Insertできない場合
                Return _seq
            End If

            ' Insertできる場合
            Return Decimal.Parse(dt.Rows(0).Item("SEQ"))

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Dim log As ILog = LogManager.GetLogger(Reflection.MethodBase.GetCurrentMethod.Name)
            log.Error(ex.StackTrace)
            Return _seq

        Finally
            dt = Nothing

        End Try

    End Function

    ''' <summary>
    ''' 家主控除情報の挿入
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="createDate"></param>
    ''' <param name="strTimeout"></param>
    ''' <param name="_seq"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetOwnerKoujo(ByVal command As SqlClient.SqlCommand, ByVal createDate As DateTime, ByVal strTimeout As String, ByVal _seq As Integer) As Boolean
        ' The column list and the VALUES list are paired by position, so any column added or
        ' removed must change both lists in the same place.
        Dim log As ILog = LogManager.GetLogger(Reflection.MethodBase.GetCurrentMethod.Name)

        Try
            Dim sb As New StringBuilder

            sb.Append("INSERT INTO T_OWNER_KOUJO ")
            sb.Append("(OWNER_KOUJO_ID")
            sb.Append(",KOUJO_KBN")
            sb.Append(",KOUJOSAKI_ID")
            sb.Append(",KOUJO_DATE")
            sb.Append(",KOUJO_ITEM")
            sb.Append(",KOUJO_GAKU")
            sb.Append(",TAX_KBN")
            sb.Append(",TAX_RATE")
            sb.Append(",TAX_GAKU")
            sb.Append(",NYUKIN_GAKU")
            sb.Append(",BUKKEN_ID")
            sb.Append(",ROOM_ID")
            sb.Append(",KEIYAKU_ID")
            sb.Append(",KY_SEQ")
            sb.Append(",SOKINSAKI_KOUZA_SEQ")
            sb.Append(",BIKO")
            sb.Append(",BUNKATSU_FLG")
            sb.Append(",BUNKATSU_GAKU")
            sb.Append(",BUNKATSU_NUM")
            sb.Append(",BUNKATSU_ZAN_GAKU")
            sb.Append(",SOKIN_END_FLG")
            sb.Append(",SAKUSEI_MOTO_FLG")
            sb.Append(",DFG")
            sb.Append(",CREATEID")
            sb.Append(",CREATEDATE")
            sb.Append(",UPDATEID")
            sb.Append(",UPDATETIME")
            sb.Append(" ) VALUES ")
            sb.Append("(@OWNER_KOUJO_ID")
            sb.Append(",@KOUJO_KBN")
            sb.Append(",@KOUJOSAKI_ID")
            sb.Append(",@KOUJO_DATE")
            sb.Append(",@KOUJO_ITEM")
            sb.Append(",@KOUJO_GAKU")
            sb.Append(",@TAX_KBN")
            sb.Append(",@TAX_RATE")
            sb.Append(",@TAX_GAKU")
            sb.Append(",@NYUKIN_GAKU")
            sb.Append(",@BUKKEN_ID")
            sb.Append(",@ROOM_ID")
            sb.Append(",@KEIYAKU_ID")
            sb.Append(",@KY_SEQ")
            sb.Append(",@SOKINSAKI_KOUZA_SEQ")
            sb.Append(",@BIKO")
            sb.Append(",@BUNKATSU_FLG")
            sb.Append(",@BUNKATSU_GAKU")
            sb.Append(",@BUNKATSU_NUM")
            sb.Append(",@BUNKATSU_ZAN_GAKU")
            sb.Append(",@SOKIN_END_FLG")
            sb.Append(",@SAKUSEI_MOTO_FLG")
            sb.Append(",@DFG")
            sb.Append(",@CREATEID")
            sb.Append(",@CREATEDATE")
            sb.Append(",@UPDATEID")
            sb.Append(",@UPDATETIME")
            sb.Append(" ) ")

            Dim dt_param As DataTable = CreateParamDataTable()
            ' Every parameter except the five added below is left to AddParamDataTable_OwnerKoujo,
            ' which gets the same createDate and the new ID.
            AddParamDataTable_OwnerKoujo(dt_param, createDate, _seq)
            ' New rows always start with SOKIN_END_FLG, SAKUSEI_MOTO_FLG and DFG set to 0;
            ' GetOwnKoujo reads only DFG 0 rows.
            AddParamDataTable(dt_param, "@SOKIN_END_FLG", SqlDbType.SmallInt, 0)
            AddParamDataTable(dt_param, "@SAKUSEI_MOTO_FLG", SqlDbType.SmallInt, 0)
            AddParamDataTable(dt_param, "@DFG", SqlDbType.SmallInt, 0)
            AddParamDataTable(dt_param, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dt_param, "@CREATEDATE", SqlDbType.DateTime2, createDate)

            ' The SQL text is logged on both outcomes; False makes InsertSQL roll back and return
            ' 9.
            If Not ExecSqlCommand(command, sb.ToString(), dt_param, strTimeout) Then
                log.Info(CommonMdl.mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(CommonMdl.mdlCommandTextWithParameters)
            Return True
        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return False
        End Try
    End Function

End Class
