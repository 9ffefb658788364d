' Registers and updates company payment rows in T_JISHA_PAY from the values on this form, and can
' offset a payment against an open invoice line by writing receipt records. InsertSQL opens the
' shared connection Con and starts one transaction. For each repeat it draws a new ID with getSeq,
' inserts the row through SetJishashiharai, and calls MakeSousai when the offset applies. It then
' commits or rolls back the whole batch together. UpdateSQL follows the same path for the one
' existing row, locking it before the update. GetBukken and GetSokinRule_NotKeiyaku are read-only
' lookups that check form input against the building, room and remittance-rule tables.
Imports System.Reflection
Imports System.Text

Partial Public Class frmJishashiharaiEnt
    Inherits System.Windows.Forms.Form

#Region "物件情報取得関数(GetBukken)"
    '********************************************************************************
    '* [機能]物件情報取得関数
    '*        
    '* [戻値]True:OK 、False:NG
    '********************************************************************************
    Private Function GetBukken() As Boolean

        ' Checks that the payee entered on the form is the owner on record, and returns True only
        ' on an exact match.
        Dim cMsg As New CommonMsg
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name)

        Try
            Dim cFmt As New CommonFormat

            Dim sql As New StringBuilder

            sql.Append("SELECT ")
            sql.Append("  T_BUKKEN.BUKKEN_ID ")
            ' The room column, the room join and the room filter are added only when a room ID is
            ' shown. With no room, the query reads T_BUKKEN alone and the building owner is the
            ' one compared.
            If Not String.IsNullOrWhiteSpace(lblROOM_ID.Text) Then
                sql.Append(" ,ROOM_ID ")
            End If
            sql.Append(" ,T_BUKKEN.OWNER_ID AS B_OWNER_ID ")
            If Not String.IsNullOrWhiteSpace(lblROOM_ID.Text) Then
                sql.Append(" ,T_ROOM.OWNER_ID AS R_OWNER_ID ")
            End If
            sql.Append("FROM T_BUKKEN ")
            If Not String.IsNullOrWhiteSpace(lblROOM_ID.Text) Then
                sql.Append("     LEFT JOIN T_ROOM ON T_BUKKEN.BUKKEN_ID = T_ROOM.BUKKEN_ID ")
            End If
            ' If the building/room pair is not found, the query returns no rows and the method
            ' returns False. This is the same result as an owner mismatch, so the caller cannot
            ' tell the two cases apart.
            sql.Append("WHERE T_BUKKEN.BUKKEN_ID = @BUKKEN_ID ")
            If Not String.IsNullOrWhiteSpace(lblROOM_ID.Text) Then
                sql.Append("AND ROOM_ID = @ROOM_ID ")
            End If

            ''パラメータ設定
            Dim params As DataTable = CreateParamDataTable()
            AddParamDataTable(params, "@BUKKEN_ID", SqlDbType.Int, lblBUKKEN_ID.Text)
            If Not String.IsNullOrWhiteSpace(lblROOM_ID.Text) Then
                AddParamDataTable(params, "@ROOM_ID ", SqlDbType.Int, lblROOM_ID.Text)
            End If
            Dim dt As DataTable = GetDataTable(sql.ToString, params)
            log.Info(mdlCommandTextWithParameters)

            If dt.Rows.Count = 0 Then
                Return False
            Else
                ' The room owner (R_OWNER_ID) takes precedence when a room is set. For example,
                ' with room 12 selected, a payee that matches only the building owner still yields
                ' False.
                If Not String.IsNullOrWhiteSpace(lblROOM_ID.Text) Then
                    If txtPAYEE_ID.Text = dt.Rows(0).Item("R_OWNER_ID") Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    If txtPAYEE_ID.Text = dt.Rows(0).Item("B_OWNER_ID").ToString() Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any query or conversion failure shows message E0028 and returns False, so the caller
            ' treats it like a failed check.
            cMsg.DispMsg("E0028", _strDefaultFormText, "物件、部屋情報の取得")
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function
#End Region

#Region "送金ルール関数(GetSokinRule_NotKeiyaku)"
    '********************************************************************************
    '* [機能]送金ルール取得関数　取得した送金ルールを@sokinDateに送金日として設定する（契約execとは別ルート）
    '* 
    '* [戻値]True:OK 、False:NG
    '********************************************************************************
    Private Function GetSokinRule_NotKeiyaku() As String

        ' Looks up the remittance day for the building/room that is in effect on the planned
        ' payment date. If several rules match, the highest KY_SEQ wins because of TOP(1) with a
        ' descending order.
        Dim cMsg As New CommonMsg
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name)


        Try
            Dim cFmt As New CommonFormat

            Dim sql As New StringBuilder

            sql.Append("SELECT TOP(1) SOKIN_DATE, SOKINSAKI_KOUZA_SEQ ")
            sql.Append("FROM T_SOKIN_RULE ")
            sql.Append("WHERE BUKKEN_ID = @BUKKEN_ID ")
            If Not String.IsNullOrWhiteSpace(lblROOM_ID.Text) Then
                sql.Append("AND ROOM_ID = @ROOM_ID ")
            End If
            ' A rule is active when its period starts on or before the planned date, and its end
            ' is either open (null) or on or after that date. Rows with DFG other than 0 are
            ' excluded.
            sql.Append("AND GYOMU_KIKAN_FROM <= @PAY_YOTEI_DATE ")
            sql.Append("AND (GYOMU_KIKAN_TO is null OR GYOMU_KIKAN_TO >= @PAY_YOTEI_DATE) ")
            sql.Append("AND DFG = 0 ")
            sql.Append("ORDER BY KY_SEQ DESC ")

            ''パラメータ設定
            Dim params As DataTable = CreateParamDataTable()
            AddParamDataTable(params, "@BUKKEN_ID", SqlDbType.Int, lblBUKKEN_ID.Text)
            If Not String.IsNullOrWhiteSpace(lblROOM_ID.Text) Then
                AddParamDataTable(params, "@ROOM_ID", SqlDbType.Int, lblROOM_ID.Text)
            End If
            AddParamDataTable(params, "@PAY_YOTEI_DATE", SqlDbType.DateTime, txtPAY_YOTEI_DATE.Text)
            Dim dt As DataTable = GetDataTable(sql.ToString, params)
            log.Info(mdlCommandTextWithParameters)

            ' There are three kinds of result. Nothing means no rule is in effect. The text
            ' "False" from CStr(False) means the account did not match or an error occurred.
            ' Otherwise the rule's SOKIN_DATE value is returned.
            If dt.Rows.Count = 0 Then
                Return Nothing
            End If
            ' The remittance account chosen on the form must equal the rule's account. A mismatch
            ' shows E0132 before returning "False".
            If dt.Rows(0).Item("SOKINSAKI_KOUZA_SEQ") <> cmbSOKINSAKI_KOUZA_SEQ.SelectedValue Then
                cMsg.DispMsg("E0132", _strDefaultFormText)
                Return CStr(False)
            End If
            Return dt.Rows(0).Item("SOKIN_DATE")

        Catch ex As Exception
            cMsg.DispMsg("E0028", _strDefaultFormText, "送金ルール情報の取得")
            log.Error(ex.StackTrace)
            Return CStr(False)
        End Try

    End Function
#End Region

#Region "INSERTデータ設定処理(InsertSQL)"
    '********************************************************************************
    '* [機能]実付家賃/PM報酬/更新料/その他支払＆実行処理
    '*        繰り返しの回数分insert処理を行う
    '* [戻値]0:成功 9:失敗
    '********************************************************************************
    Private Function InsertSQL() As Integer

        ' Inserts one payment row per repeat count, all in a single transaction. Returns 0 when
        ' everything is committed and 9 on any failure.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name)

        Try

            Dim cMsg As New CommonMsg
            Dim cFmt As New Common

            ' One timestamp is taken up front and shared by every row in the batch, including the
            ' offset rows, so they all carry the same create/update time.
            Dim createDate As DateTime = cFmt.GetDateTime
            Dim blnSuccess As Boolean = True
            Dim _seq As Decimal = -1D

            ' Con must be opened by ConnectionSet before BeginTransaction. The Finally block
            ' closes it again on every exit path.
            If Not ConnectionSet(Nothing) Then
                Return 9
            End If

            ''タイムアウト値を取得する
            Dim strTimeout As String = GetDBCommandTimeOutSet()

            '実行
            Using command As New SqlClient.SqlCommand()

                Dim transaction As SqlClient.SqlTransaction

                ''トランザクション開始
                transaction = Con.BeginTransaction()
                command.Connection = Con
                command.Transaction = transaction

                ' The repeat box sets the iteration count: a value of 3 runs i = 0, 1, 2. Each i
                ' produces its own PAY_ID, and its months are shifted i months after the entered
                ' month.
                For i As Integer = 0 To txtRepeat.Text - 1  '繰り返し数

                    ' Once a step fails, blnSuccess stays False and the rest of the iterations
                    ' skip all work. The loop then ends in a rollback, so no partial batch is
                    ' kept.
                    If blnSuccess Then
                        ''採番
                        _seq = getSeq(command)
                        ' A failed numbering returns 9 straight away. The transaction is left
                        ' without an explicit Commit or Rollback.
                        If _seq = -1 Then
                            MessageBox.Show("採番取得エラー")
                            log.Error("採番取得エラー")
                            Return 9
                        End If
                    End If

                    If blnSuccess Then
                        '支払い登録
                        blnSuccess = SetJishashiharai(command, createDate, strTimeout, _seq, i)
                    End If

                    If blnSuccess Then
                        'サブルーチン作成(支払い、相殺)
                        If optKys.Checked AndAlso chkSOUSAI_FLG.Checked Then
                            blnSuccess = MakeSousai(command, createDate, strTimeout, _seq, i)
                        End If
                    End If
                Next

                If blnSuccess Then
                    'コミット
                    transaction.Commit()
                    Return 0
                Else
                    'ロールバック
                    transaction.Rollback()
                    Return 9
                End If
            End Using

        Catch ex As Exception
            ' Unexpected errors are shown to the user and logged, then reported as 9.
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return 9
        Finally
            ConnectionClose()
        End Try

    End Function
#End Region

#Region "採番取得処理(getSeq)"
    '********************************************************************************
    '* [機能]採番取得処理
    '* 
    '* [戻値]採番した値 失敗時:-1
    '********************************************************************************
    Private Function getSeq(ByVal command As SqlClient.SqlCommand) As Decimal

        ' Returns the next seq_PAY value, or -1 when the query gives anything but exactly one row
        ' or throws an error.
        Dim sbSQL As New StringBuilder
        Dim dt As Data.DataTable
        Dim _seq As Decimal = -1D

        Try
            'Seqを使って採番を取るためのsql実行
            'これを行うことでsequenceの実行が行われ、DB上でsequenceの採番が行われる
            dt = CreateParamDataTable()
            sbSQL.Append("SELECT NEXT VALUE FOR seq_PAY AS SEQ")
            ' Uses the caller's command so the sequence call runs on the open transaction's
            ' connection.
            dt = GetDataTable(command, sbSQL.ToString, dt)
            If dt.Rows.Count <> 1 Then
                Return _seq
            End If
            Return Decimal.Parse(dt.Rows(0)("SEQ"))

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name).Error(ex.StackTrace)
            Return _seq
        Finally
            dt = Nothing
        End Try

    End Function
#End Region

#Region "自社支払データの作成(SetJishashiharai)"
    '********************************************************************************
    '* [機能]T_JISHA_PAY登録処理
    '* 
    '* [戻値]true：更新成功　false：更新失敗
    '********************************************************************************
    Private Function SetJishashiharai(ByVal command As SqlClient.SqlCommand,
                                      ByVal createDate As DateTime,
                                      ByVal strTimeout As String,
                                      ByVal _seq As Decimal,
                                      ByVal _repeat As Integer) As Boolean

        ' Builds the INSERT for T_JISHA_PAY. Most column values come from
        ' AddParamDataTable_Jishashiharai, and the date, flag and creator columns are added here.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name)

        Try
            Dim sb As New Text.StringBuilder
            sb.Append("INSERT INTO T_JISHA_PAY ")
            sb.Append("(PAY_ID")
            sb.Append(",PAY_MONTH")  '20221025
            sb.Append(",PAY_YOTEI_DATE")
            sb.Append(",PAY_ITEM")
            sb.Append(",PAY_GAKU")
            sb.Append(",TAX_KBN")
            sb.Append(",TAX_RATE")
            sb.Append(",TAX_GAKU")
            sb.Append(",SOUSAI_FLG")
            sb.Append(",SOSAI_NYUKINITEM")
            sb.Append(",PAY_KBN")
            sb.Append(",PAYEE_ID")
            sb.Append(",BUKKEN_ID")
            sb.Append(",ROOM_ID")
            sb.Append(",KEIYAKU_ID")
            sb.Append(",KY_SEQ")
            sb.Append(",SOKINSAKI_KOUZA_SEQ")
            sb.Append(",SOKIN_END_FLG")
            sb.Append(",BIKO")
            sb.Append(",SURPLUS_ID")
            sb.Append(",DFG")
            sb.Append(",CREATEID")
            sb.Append(",CREATEDATE")
            sb.Append(",UPDATEID")
            sb.Append(",UPDATETIME")
            sb.Append(" ) VALUES ")
            sb.Append("(@PAY_ID")
            sb.Append(",@PAY_MONTH")  '20221025
            sb.Append(",@PAY_YOTEI_DATE")
            sb.Append(",@PAY_ITEM")
            sb.Append(",@PAY_GAKU")
            sb.Append(",@TAX_KBN")
            sb.Append(",@TAX_RATE")
            sb.Append(",@TAX_GAKU")
            sb.Append(",@SOUSAI_FLG")
            sb.Append(",@SOSAI_NYUKINITEM")
            sb.Append(",@PAY_KBN")
            sb.Append(",@PAYEE_ID")
            sb.Append(",@BUKKEN_ID")
            sb.Append(",@ROOM_ID")
            sb.Append(",@KEIYAKU_ID")
            sb.Append(",@KY_SEQ")
            sb.Append(",@SOKINSAKI_KOUZA_SEQ")
            sb.Append(",@SOKIN_END_FLG")
            sb.Append(",@BIKO")
            sb.Append(",@SURPLUS_ID")
            sb.Append(",@DFG")
            sb.Append(",@CREATEID")
            sb.Append(",@CREATEDATE")
            sb.Append(",@UPDATEID")
            sb.Append(",@UPDATETIME")
            sb.Append(" ) ")


            ''パラメータ設定
            Dim params As DataTable = CreateParamDataTable()
            AddParamDataTable_Jishashiharai(params, createDate, _seq)
            ' PAY_MONTH is set to day 1 of the entered month and then moved forward by the repeat
            ' index. For example, a month entered as day 15 with index 2 is stored as day 1 two
            ' months later.
            AddParamDataTable(params, "@PAY_MONTH", SqlDbType.DateTime2, DateTime.Parse(Format(txtPAY_MONTH.Value, "yyyy/MM/01")).AddMonths(_repeat)) '支払月'20221025
            ' The planned date keeps its day. AddMonths clamps to the end of the month, so a
            ' day-31 date moved into a 30-day month lands on the 30th.
            AddParamDataTable(params, "@PAY_YOTEI_DATE", SqlDbType.DateTime2, DateTime.Parse(txtPAY_YOTEI_DATE.Text).AddMonths(_repeat))
            ' A new row always starts with remittance not finished (SOKIN_END_FLG 0) and not
            ' deleted (DFG 0).
            AddParamDataTable(params, "@SOKIN_END_FLG", SqlDbType.SmallInt, 0)
            AddParamDataTable(params, "@DFG", SqlDbType.SmallInt, 0)
            AddParamDataTable(params, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(params, "@CREATEDATE", SqlDbType.DateTime2, createDate)

            'SQL実行
            If ExecSqlCommand(command, sb.ToString, params, strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Adds the columns that come from the form's input controls to the parameter table. Any
    ''' exception, such as a parse failure, is rethrown so that SetJishashiharai reports it and
    ''' returns False.
    ''' </summary>
    Private Function AddParamDataTable_Jishashiharai(ByRef dt As DataTable, ByVal createDate As DateTime, ByVal _seq As Decimal) As Boolean

        Dim cFmt As New Common

        Try
            ' The decimal sequence value is narrowed to Int for PAY_ID. Decimal.ToInt32 throws if
            ' the value is outside Int32 range.
            AddParamDataTable(dt, "@PAY_ID", SqlDbType.Int, Decimal.ToInt32(_seq))

            'cmbPAY_ITEM　支払項目
            AddParamDataTable(dt, "@PAY_ITEM", SqlDbType.SmallInt, IIf(IsNothing(cmbPAY_ITEM.SelectedValue), "", cmbPAY_ITEM.SelectedValue))

            '0正規化
            'txtPAY_GAKU　支払金額
            AddParamDataTable(dt, "@PAY_GAKU", SqlDbType.Decimal, Decimal.Parse(CStr(cFmt.FncConvZeno(txtPAY_GAKU.Text))))

            'cmbTAX_KBN　課税区分
            AddParamDataTable(dt, "@TAX_KBN", SqlDbType.SmallInt, IIf(String.IsNullOrWhiteSpace(cmbTAX_KBN.SelectedValue.ToString), "", cmbTAX_KBN.SelectedValue))

            'cmbTAX_RATE 税率
            If Not cmbTAX_KBN.SelectedValue.ToString.Equals((2).ToString) Then
                AddParamDataTable(dt, "@TAX_RATE", SqlDbType.Decimal, "")
            Else
                AddParamDataTable(dt, "@TAX_RATE", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(cmbTAX_RATE.SelectedValue.ToString), "", cmbTAX_RATE.SelectedValue))
            End If

            'txtTAX_GAKU 消費税額
            AddParamDataTable(dt, "@TAX_GAKU", SqlDbType.Decimal, IIf(String.IsNullOrWhiteSpace(txtTAX_GAKU.Text), "", Decimal.Parse(CStr(cFmt.FncConvZeno(txtTAX_GAKU.Text)))))

            'chkSOUSAI_FLG　相殺
            AddParamDataTable(dt, "@SOUSAI_FLG", SqlDbType.SmallInt, IIf(chkSOUSAI_FLG.Checked, 1, 0))

            'cmbSOUSAI_ITEM　相殺項目
            AddParamDataTable(dt, "@SOSAI_NYUKINITEM", SqlDbType.SmallInt, IIf(IsNothing(cmbSOUSAI_ITEM.SelectedValue), "", cmbSOUSAI_ITEM.SelectedValue))

            'optKys　 optYanushi
            If optKys.Checked Then
                AddParamDataTable(dt, "@PAY_KBN", SqlDbType.SmallInt, 100)
            ElseIf optYanushi.Checked Then
                AddParamDataTable(dt, "@PAY_KBN", SqlDbType.SmallInt, 200)
            Else
                AddParamDataTable(dt, "@PAY_KBN", SqlDbType.SmallInt, 310)
            End If

            'txtPAYEE_ID
            AddParamDataTable(dt, "@PAYEE_ID", SqlDbType.Int, txtPAYEE_ID.Text)
            '物件ID
            AddParamDataTable(dt, "@BUKKEN_ID", SqlDbType.Int, lblBUKKEN_ID.Text)
            '部屋ID
            AddParamDataTable(dt, "@ROOM_ID", SqlDbType.Int, lblROOM_ID.Text)
            'txtKEIYAKU_ID
            AddParamDataTable(dt, "@KEIYAKU_ID", SqlDbType.Int, txtKEIYAKU_ID.Text)
            'txtKY_SEQ
            AddParamDataTable(dt, "@KY_SEQ", SqlDbType.SmallInt, txtKY_SEQ.Text)
            '送金先口座ID
            AddParamDataTable(dt, "@SOKINSAKI_KOUZA_SEQ", SqlDbType.SmallInt, IIf(IsNothing(cmbSOKINSAKI_KOUZA_SEQ.SelectedValue), "", cmbSOKINSAKI_KOUZA_SEQ.SelectedValue))
            'txtBiko　備考
            AddParamDataTable(dt, "@BIKO", SqlDbType.NVarChar, txtBiko.Text)
            'lblSURPLUS_ID
            AddParamDataTable(dt, "@SURPLUS_ID", SqlDbType.Int, lblSURPLUS_ID.Text)

            '更新者ID
            AddParamDataTable(dt, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            '更新月日時
            AddParamDataTable(dt, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            Return True
        Catch ex As Exception
            Throw
        End Try

    End Function
#End Region

#Region "請求明細データの取得(GetSeikyuM)"
    '********************************************************************************
    '* [機能]請求明細情報取得関数
    '* 
    '* [戻値]請求明細情報
    '********************************************************************************
    Private Function GetSeikyuM(ByVal command As SqlClient.SqlCommand, ByVal mthCnt As Integer) As DataRow
        ' Finds the invoice detail line that this payment will offset, for the given month offset.
        ' It returns the row only when exactly one line qualifies; no match or more than one match
        ' returns Nothing.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name)
        Dim sb As New StringBuilder

        Try
            sb.Append("SELECT a.SEIKYU_ID, b.SEQ_NO, ")
            sb.Append("       b.NYUKIN_ITEM, b.SEIKYU_GAKU, b.TAX_KBN, b.TAX_RATE, b.TAX_GAKU, b.NYUKIN_KBN, b.NYUKIN_GAKU ")        '入金消費税率追加 20211114
            sb.Append("  FROM T_SEIKYU a, T_SEIKYUM b, T_KEIYAKU c ")
            sb.Append(" WHERE a.SEIKYU_ID     = b.SEIKYU_ID ")
            sb.Append("   AND a.KEIYAKU_ID    = c.KEIYAKU_ID ")
            sb.Append("   AND a.KY_SEQ        = c.KY_SEQ ")
            ' The invoice must be addressed to the payee, for the chosen offset item, in the
            ' target month, and under the contract on the form.
            sb.Append("   AND b.SEIKYUSAKI_ID = @SEIKYUSAKI_ID ")
            sb.Append("   AND b.NYUKIN_ITEM   = @NYUKIN_ITEM ")
            sb.Append("   AND a.SEIKYU_MONTH  = @SEIKYU_MONTH ")
            sb.Append("   AND c.KEIYAKU_ID    = @KEIYAKU_ID ")
            '消費税含両方で比較
            sb.Append("   AND b.SEIKYU_GAKU + ISNULL(b.TAX_GAKU,0) - b.NYUKIN_GAKU >= @PAY_GAKU ")

            ''パラメータ設定
            Dim params As DataTable = CreateParamDataTable()
            AddParamDataTable(params, "@SEIKYUSAKI_ID", SqlDbType.Int, txtPAYEE_ID.Text)
            AddParamDataTable(params, "@NYUKIN_ITEM", SqlDbType.Int, cmbSOUSAI_ITEM.SelectedValue)
            ' The billing month is day 1 of the entered payment month, shifted by mthCnt. This
            ' keeps the offset aligned with that repeat's PAY_MONTH.
            AddParamDataTable(params, "@SEIKYU_MONTH", SqlDbType.DateTime, DateTime.Parse(Format(txtPAY_MONTH.Value, "yyyy/MM/01")).AddMonths(mthCnt))  '20221031
            AddParamDataTable(params, "@KEIYAKU_ID", SqlDbType.Int, txtKEIYAKU_ID.Text)
            Dim cFmt As New Common
            AddParamDataTable(params, "@PAY_GAKU", SqlDbType.Decimal, cFmt.FncConvZeno(txtPAY_GAKU.Text) + cFmt.FncConvZeno(txtTAX_GAKU.Text))
            Dim dt As DataTable = GetDataTable(command, sb.ToString(), params)
            log.Info(mdlCommandTextWithParameters)

            If dt.Rows.Count() = 1 Then
                Return dt.Rows(0)
            End If
            Return Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.StackTrace)
            Return Nothing
        Finally
        End Try
    End Function
#End Region

#Region "相殺データの作成(MakeSousai)"
    '********************************************************************************
    '* [機能]自社支払相殺＆実行処理
    '* 　　　入金、請求データの更新、自社支払の相殺項目へのシーケンスを更新
    '* 
    '* [戻値]False:失敗 True:成功
    '********************************************************************************
    Private Function MakeSousai(ByVal command As SqlClient.SqlCommand, ByVal createDate As DateTime, ByVal strTimeout As String, ByVal _seq As Decimal, ByVal mth As Integer) As Boolean

        ' Offsets one payment row against its invoice line inside the caller's transaction. It
        ' writes the receipt detail, updates the invoice detail, invoice header and payment row,
        ' then writes the receipt header.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name)

        Dim cMsg As New CommonMsg
        Dim cFmt As New Common
        Dim blnSucess As Boolean = False

        Try

            ''SQLの設定
            Dim SeikyuSeq As Decimal = -1D
            ' Each offset creates exactly one receipt detail line, so its detail number is fixed
            ' at 1.
            Dim nyuukinSeq As Integer = 1
            Dim nyukinmRow As DataRow
            Dim nyukinDT As New DataTable
            Dim NyukinMDT As DataTable

            'Tノンキャッチアップ(相殺分)取得
            nyukinmRow = GetSeikyuM(command, mth)

            '請求分が対象の場合のみ相殺処理を行う
            If Not IsNothing(nyukinmRow) Then

                'T入金シーケンス取得
                SeikyuSeq = Common.getSeq_Nyukin(command)
                If SeikyuSeq = -1 Then
                    MessageBox.Show("採番取得エラー")
                    log.Error("採番取得エラー")
                    Return blnSucess
                End If

                '相殺、賃料込みの場合の支払金は家賃・消費税分の合計と相殺と一致
                Dim nyukinGaku As Decimal
                ' The receipt amount is the payment plus its tax, the same total that GetSeikyuM
                ' checked against the open balance.
                nyukinGaku = cFmt.FncConvZeno(txtPAY_GAKU.Text) + cFmt.FncConvZeno(txtTAX_GAKU.Text)

                ''入金明細用パラメータ設定
                nyukinDT = cFmt.setNyukinmPara(SeikyuSeq _
                                       , nyuukinSeq _
                                       , CDec(nyukinmRow("SEIKYU_ID")) _
                                       , CInt(nyukinmRow("SEQ_NO")) _
                                       , 98 _          ' 入金項目
                                       , nyukinGaku.ToString _
                                       , "" _   '口座ID
                                       , createDate _
                                       , strTimeout)

                ' Each later step runs only if every earlier one succeeded. The first failure
                ' leaves blnSucess False for the caller's rollback.
                blnSucess = cFmt.insNyukinm(command, nyukinDT)

                If blnSucess Then blnSucess = cFmt.upSeikyum(command, nyukinDT)
                If blnSucess Then blnSucess = cFmt.upSeikyu(command, nyukinDT)
                ' Writes the new receipt sequence and detail number back onto the payment row
                ' identified by _seq.
                If blnSucess Then blnSucess = cFmt.upJishaSiharai(command, _seq, SeikyuSeq, nyuukinSeq, strTimeout)

                If blnSucess Then
                    ' The receipt header date is the planned payment date moved mth months
                    ' forward, matching the planned date stored for that repeat.
                    Dim paymonth As DateTime = DateTime.Parse(Format(txtPAY_YOTEI_DATE.Value, "yyyy/MM/dd")).AddMonths(mth)
                    NyukinMDT = cFmt.setNyukinPara(SeikyuSeq _
                                           , paymonth _
                                           , nyukinGaku.ToString _
                                           , "" _   '口座ID
                                           , CDec(nyukinmRow("SEIKYU_ID")) _
                                           , createDate _
                                           , strTimeout)

                    blnSucess = cFmt.insNyukin(command, NyukinMDT)
                End If
            Else
                blnSucess = False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            log.Error(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try
        Return blnSucess

    End Function
#End Region

#Region "UPDATEデータ設定処理(UpdateSQL)"
    '********************************************************************************
    '* [機能]【更新】ボタン クリック時の動作
    '*        
    '* 　　　支払テーブルをロック→更新→自社支払を相殺する場合
    '* 　　　相殺処理(入金、請求の更新)
    '* 
    '* [戻値]0:成功 9:失敗
    '********************************************************************************
    Private Function UpdateSQL() As Integer

        ' Saves edits to the existing payment row identified by txtPAY_ID, in one transaction.
        ' Returns 0 after commit and 9 otherwise.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodInfo.GetCurrentMethod.Name)

        Try

            Dim cFmt As New Common

            Dim updateDate As DateTime = cFmt.GetDateTime
            Dim blnSucess As Boolean
            ' The shown payment ID must be numeric. Otherwise Decimal.Parse throws, and the Catch
            ' returns 9.
            Dim _seq As Decimal = Decimal.Parse(txtPAY_ID.Text)

            If Not ConnectionSet(Nothing) Then
                Return 9
            End If

            ''タイムアウト値を取得する
            Dim strTimeout As String = GetDBCommandTimeOutSet()

            '実行
            Using command As New SqlClient.SqlCommand()
                Dim transaction As SqlClient.SqlTransaction

                ''トランザクション開始
                transaction = Con.BeginTransaction()
                command.Connection = Con
                command.Transaction = transaction

                ''ロック処理
                blnSucess = LockJishashiharai(command)

                ''自社支払データの更新
                If blnSucess Then
                    blnSucess = UpdJishashiharai(command, updateDate, strTimeout, _seq)
                End If

                '相殺する場合
                If blnSucess Then
                    ' An offset is added only when none existed before (_beforeSousaiFlg is
                    ' False), the optKys type is chosen and the box is checked. A month shift of 0
                    ' targets the entered month itself.
                    If optKys.Checked AndAlso Not _beforeSousaiFlg AndAlso chkSOUSAI_FLG.Checked Then
                        '相殺処理
                        blnSucess = MakeSousai(command, updateDate, strTimeout, _seq, 0)
                    End If
                End If

                If blnSucess Then
                    'コミット
                    transaction.Commit()
                    ' Clearing the dirty flag only after commit means a rollback keeps the form
                    ' marked as having unsaved changes.
                    _flgDirty = False
                    Return 0
                Else
                    'ロールバック
                    transaction.Rollback()
                    Return 9
                End If
            End Using

        Catch ex As Exception
            ' Unlike InsertSQL, failures here are only logged and no message is shown. The Finally
            ' block still closes the connection.
            log.Error(ex.StackTrace)
            Return 9
        Finally
            ConnectionClose()
        End Try

    End Function
#End Region

End Class
