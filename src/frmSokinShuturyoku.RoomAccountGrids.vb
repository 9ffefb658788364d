' Loads the three linked grids of the remittance output form from SQL Server. Two of them depend
' on the owner and date in the current row of dgvOwnerSokin: property/room totals go into
' dgvKeiyakuSokin and per-account results into dgvKouzaSokin. The third, the line detail for the
' current dgvKeiyakuSokin row, goes into dgvSokinDetail. Each lookup builds its SQL text, passes
' values through CreateParamDataTable and AddParamDataTable, runs GetDataTable, and logs
' mdlCommandTextWithParameters plus operation-log entries through FuncOperationLog. A failed log
' write ends the lookup. The shared flag blnDgvOwnerSokin gates the detail lookup: GetBukkenRoom
' lowers it just before selecting row 0, and the SelectionChanged handler only queries while it is
' False.
Imports System
Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Diagnostics
Imports System.Linq
Imports System.Reflection
Imports System.Text
Imports System.Windows.Forms
Imports log4net

Partial Public Class frmSokinShuturyoku
    Inherits Form

    ''' <summary>
    ''' 物件・部屋ごとの送金額情報取得
    ''' </summary>
    Private Function GetBukkenRoom() As Boolean

        Dim msg As New CommonMsg                                    'メッセージクラス生成
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        ' The start entry is written before anything else, so a failed log write returns False
        ' without touching the grids, buttons or cursor.
        If Not FuncOperationLog(CreateOperationLog(GAMEN_ID_0, _strDefaultFormText, "物件・部屋ごとの送金額情報抽出処理開始")) Then
            Return False
        End If

        ' Any exception from building, running or binding the query, including a missing current
        ' row in dgvOwnerSokin, lands in the Catch and returns False after message E0028.
        Try
            Dim fmt As New CommonFormat

            Dim SQL_Bukken_Room As New StringBuilder
            Dim sqlBukken_Room As String

            'SQL
            SQL_Bukken_Room.Append("WITH SUB_MEISAI AS (")
            ' Lines are grouped per room. Lines with a NULL ROOM_ID are reported as room 0, which
            ' is the value the detail query matches on. MAX picks a single contract, and the
            ' highest sequence of that same contract, when several feed the same room.
            SQL_Bukken_Room.Append(" SELECT SOKIN_YOTEI_DATE, SOKIN_TAISHO_DATE, MAX(KEIYAKU_ID) AS KEIYAKU_ID, ")
            ' Worked example: a room whose lines carry contract 5 with sequences 1 and 2 and
            ' contract 7 with sequence 1 gets KEIYAKU_ID 7 and KY_SEQ 1, not 2. KY_SEQ matters
            ' because it is half of the key for the T_SOKIN_RULE join below.
            SQL_Bukken_Room.Append("  (SELECT MAX(s.KY_SEQ) FROM T_SOKINM s WHERE s.SOKIN_YOTEI_DATE = T_SOKINM.SOKIN_YOTEI_DATE AND s.SOKIN_TAISHO_DATE = T_SOKINM.SOKIN_TAISHO_DATE ")
            SQL_Bukken_Room.Append("    AND s.OWNER_ID = T_SOKINM.OWNER_ID AND s.BUKKEN_ID = T_SOKINM.BUKKEN_ID AND ISNULL(s.ROOM_ID, 0) = ISNULL(T_SOKINM.ROOM_ID, 0) ")
            SQL_Bukken_Room.Append("    AND s.KEIYAKU_ID = MAX(T_SOKINM.KEIYAKU_ID)) AS KY_SEQ, ")
            SQL_Bukken_Room.Append("  OWNER_ID, BUKKEN_ID, ISNULL(ROOM_ID, 0) AS ROOM_ID, ")
            ' The creation-source kind splits the amounts: kind SAKUSEI_MOTO_KBN_1 feeds
            ' SOKIN_TOTAL and SAKUSEI_MOTO_KBN_0 feeds ELSE_TOTAL. Other kinds count as 0 here and
            ' are totalled in subquery i. The constants are concatenated into the SQL text rather
            ' than passed as parameters.
            SQL_Bukken_Room.Append("  SUM(CASE WHEN SAKUSEI_MOTO_KBN = " & SAKUSEI_MOTO_KBN_1 & " THEN SOKIN_GAKU ELSE 0 END) AS SOKIN_TOTAL, ")
            SQL_Bukken_Room.Append("  SUM(CASE WHEN SAKUSEI_MOTO_KBN = " & SAKUSEI_MOTO_KBN_0 & " THEN SOKIN_GAKU ELSE 0 END) AS ELSE_TOTAL, ")
            ' Takes the management form from the room rule with the latest GYOMU_KIKAN_FROM whose
            ' month is not after the scheduled month. Comparing 'yyyyMM' strings compares whole
            ' months, so a rule starting late in a month already applies to a payment scheduled on
            ' the 1st of that month.
            SQL_Bukken_Room.Append(" (SELECT TOP(1) KANRI_KEITAI ")
            SQL_Bukken_Room.Append("    FROM M_SKRULE_BUKKEN_ROOM ")
            SQL_Bukken_Room.Append("   WHERE BUKKEN_ID = T_SOKINM.BUKKEN_ID ")
            SQL_Bukken_Room.Append("     AND ROOM_ID = T_SOKINM.ROOM_ID ")
            SQL_Bukken_Room.Append("     AND FORMAT(GYOMU_KIKAN_FROM, 'yyyyMM') <= FORMAT(T_SOKINM.SOKIN_YOTEI_DATE, 'yyyyMM') ")
            SQL_Bukken_Room.Append("   ORDER BY GYOMU_KIKAN_FROM DESC) AS KANRI_KEITAI ")
            SQL_Bukken_Room.Append(" FROM T_SOKINM ")
            ' This filter is repeated in subquery i, so both sides total the same set of lines for
            ' one owner and one scheduled date.
            SQL_Bukken_Room.Append(" WHERE SOKIN_YOTEI_DATE = @SOKIN_YOTEI_DATE ")
            SQL_Bukken_Room.Append(" AND OWNER_ID = @OWNER_ID ")
            SQL_Bukken_Room.Append(" GROUP BY SOKIN_YOTEI_DATE, SOKIN_TAISHO_DATE, OWNER_ID, BUKKEN_ID, ROOM_ID ")
            SQL_Bukken_Room.Append(") ")
            ' Status text comes from T_SOKIN_STATUS: NULL and 1 both show 確定済, 0 shows 未確定, and
            ' any other value shows blank.
            SQL_Bukken_Room.Append("SELECT CASE WHEN SOKIN_STATUS IS NULL THEN '確定済' WHEN SOKIN_STATUS = 0 THEN '未確定' WHEN SOKIN_STATUS = 1 THEN '確定済' ELSE '' END AS SOKIN_STATUS, ")
            ' BUKKEN_SOKIN adds the four totals exactly as stored. For example, 100000 + 5000 +
            ' 3000 + 0 gives 108000, so deductions lower it only if their SOKIN_GAKU is stored
            ' negative.
            SQL_Bukken_Room.Append(" BUKKEN_MEI, ROOM_NO, SOKIN_TOTAL, PAY_TOTAL, KOUJO_TOTAL, SOKIN_TOTAL + PAY_TOTAL + KOUJO_TOTAL + ELSE_TOTAL AS BUKKEN_SOKIN, f.KBN_MEI AS OWN_CLASS_CD, ")
            ' A matching contract rule (b) decides the management form. When no rule row joined,
            ' the room-level value from the CTE is used instead. Either code is turned into its
            ' name through M_KBN kind KBN_KIND_31.
            SQL_Bukken_Room.Append(" CASE ")
            SQL_Bukken_Room.Append("   WHEN  b.KANRI_KEITAI IS NULL THEN ")
            SQL_Bukken_Room.Append("     (SELECT KBN_MEI FROM M_KBN WHERE KBN_KIND = " & KBN_KIND_31 & " AND KBN_CD = a.KANRI_KEITAI ) ")
            SQL_Bukken_Room.Append("   ELSE ")
            SQL_Bukken_Room.Append("     (SELECT KBN_MEI FROM M_KBN WHERE KBN_KIND = " & KBN_KIND_31 & " AND KBN_CD = b.KANRI_KEITAI ) ")
            SQL_Bukken_Room.Append(" END AS KANRI_KEITAI, ")
            SQL_Bukken_Room.Append(" OWNER_MEI AS KASHINUSHI, FORMAT(SOKIN_YOTEI_DATE,'yyyy/MM/dd') AS SOKIN_YOTEI_DATE, a.OWNER_ID, a.KEIYAKU_ID, a.KY_SEQ, a.BUKKEN_ID, a.ROOM_ID ")
            SQL_Bukken_Room.Append("FROM SUB_MEISAI a ")
            ' Rule rows are matched on the contract and sequence chosen in the CTE, and only when
            ' the scheduled month lies in the rule period. A NULL GYOMU_KIKAN_TO leaves the period
            ' open-ended. Being a LEFT JOIN, rooms without a rule are kept.
            SQL_Bukken_Room.Append("LEFT JOIN T_SOKIN_RULE b ON a.KEIYAKU_ID = b.KEIYAKU_ID AND a.KY_SEQ = b.KY_SEQ AND FORMAT(b.GYOMU_KIKAN_FROM,'yyyyMM') <= FORMAT(a.SOKIN_YOTEI_DATE,'yyyyMM')")
            SQL_Bukken_Room.Append(" AND (b.GYOMU_KIKAN_TO IS NULL OR FORMAT(b.GYOMU_KIKAN_TO,'yyyyMM') >= FORMAT(a.SOKIN_YOTEI_DATE,'yyyyMM')) ")
            ' The INNER JOINs to T_BUKKEN, f and h drop any group lacking a property row, a class
            ' name or a status row. The LEFT JOINs to T_ROOM and M_OWNER keep the group with a
            ' NULL room number or owner name.
            SQL_Bukken_Room.Append("INNER JOIN T_BUKKEN c ON a.BUKKEN_ID = c.BUKKEN_ID ")
            SQL_Bukken_Room.Append("LEFT JOIN T_ROOM d ON a.BUKKEN_ID = d.BUKKEN_ID AND a.ROOM_ID = d.ROOM_ID ")
            SQL_Bukken_Room.Append("INNER JOIN (SELECT KBN_MEI, KBN_CD FROM M_KBN WHERE KBN_KIND = " & KBN_KIND_4 & ") f ON c.OWN_CLASS_CD = f.KBN_CD ")
            ' The name shown as KASHINUSHI is found through the property's KASHINUSHI_ID, not
            ' through the owner parameter.
            SQL_Bukken_Room.Append("LEFT JOIN M_OWNER g ON c.KASHINUSHI_ID = g.OWNER_ID ")
            ' a.ROOM_ID is already 0 for lines with no room, so a status row for such lines must
            ' carry ROOM_ID 0 to match.
            SQL_Bukken_Room.Append("INNER JOIN T_SOKIN_STATUS h ON a.SOKIN_TAISHO_DATE = h.SOKIN_TAISHO_DATE AND a.BUKKEN_ID = h.BUKKEN_ID AND a.ROOM_ID = h.ROOM_ID ")
            SQL_Bukken_Room.Append("LEFT JOIN (")
            ' Subquery i gives, per property and room (NULL room as 0 to meet a.ROOM_ID), the
            ' totals for kinds SAKUSEI_MOTO_KBN_2 and SAKUSEI_MOTO_KBN_3.
            SQL_Bukken_Room.Append(" SELECT BUKKEN_ID, ISNULL(ROOM_ID, 0) AS ROOM_ID, SUM(CASE WHEN SAKUSEI_MOTO_KBN = " & SAKUSEI_MOTO_KBN_2 & " THEN SOKIN_GAKU ELSE 0 END) AS KOUJO_TOTAL,")
            SQL_Bukken_Room.Append("  SUM(CASE WHEN SAKUSEI_MOTO_KBN = " & SAKUSEI_MOTO_KBN_3 & " THEN SOKIN_GAKU ELSE 0 END) AS PAY_TOTAL ")
            SQL_Bukken_Room.Append(" FROM T_SOKINM ")
            SQL_Bukken_Room.Append(" WHERE SOKIN_YOTEI_DATE = @SOKIN_YOTEI_DATE ")
            SQL_Bukken_Room.Append(" AND OWNER_ID = @OWNER_ID ")
            SQL_Bukken_Room.Append(" GROUP BY BUKKEN_ID, ROOM_ID) i ON a.BUKKEN_ID = i.BUKKEN_ID AND a.ROOM_ID = i.ROOM_ID ")
            ' Rows with no T_ROOM match have a NULL ROOM_NO, which SQL Server sorts first within
            ' each property.
            SQL_Bukken_Room.Append("ORDER BY a.BUKKEN_ID, d.ROOM_NO ")

            Cursor.Current = Cursors.WaitCursor '処理中のマウスポインタをセット

            Dim sqlSearchDt As DataTable = CreateParamDataTable()
            ' The date cell is parsed and re-formatted as yyyy/MM/dd, so any time part is dropped
            ' before it is sent with type Date.
            AddParamDataTable(sqlSearchDt, "@SOKIN_YOTEI_DATE", SqlDbType.Date, Format(DateTime.Parse(Me.dgvOwnerSokin.Rows(Me.dgvOwnerSokin.CurrentRow.Index).Cells("colSOKIN_DATE").Value), "yyyy/MM/dd"))
            AddParamDataTable(sqlSearchDt, "@OWNER_ID", SqlDbType.Int, Me.dgvOwnerSokin.Rows(Me.dgvOwnerSokin.CurrentRow.Index).Cells("colOWNER_ID_OWNER").Value)

            Dim dt As DataTable = GetDataTable(SQL_Bukken_Room.ToString, sqlSearchDt)
            ' The logged text is whatever mdlCommandTextWithParameters holds right after
            ' GetDataTable returns. The same string variable is reused later for the row-count
            ' message.
            sqlBukken_Room = mdlCommandTextWithParameters
            log.Info(sqlBukken_Room)

            If dt.Rows.Count > 0 Then

                'データグリッドビューにデータを設定
                Me.dgvKeiyakuSokin.DataSource = dt
                ' These four buttons are only ever switched on here. With no rows they keep
                ' whatever state they already had.
                Me.btnSentaku.Enabled = True
                Me.btnKaijo.Enabled = True
                Me.btnBrSokinKakutei.Enabled = True
                Me.btnBrSokinKaijo.Enabled = True

            Else

                '処理終了ログ出力
                If Not FuncOperationLog(CreateOperationLog(GAMEN_ID_0, _strDefaultFormText, "表示するデータがありません。")) Then
                    ' A failed log write here returns before the grid is cleared and before the
                    ' I0001 message appears.
                    Return False
                End If

                'データグリッドビューをクリア
                ClearDataGridList(Me.dgvKeiyakuSokin.DataSource)

                'メッセージ表示
                msg.DispMsg("I0001")

                Return False

            End If

            Me.dgvKeiyakuSokin.ClearSelection() '全ての行を未選択状態にする
            ' The flag is lowered before row 0 is selected, because
            ' dgvKeiyakuSokin_SelectionChanged does nothing while it is True. That lets the
            ' selection on the next line load the detail grid for the first room. Rows(0) exists,
            ' since the empty case has already returned.
            blnDgvOwnerSokin = False
            Me.dgvKeiyakuSokin.Rows(0).Selected = True

            '処理終了ログ出力
            sqlBukken_Room = dt.Rows.Count & "件取得"
            ' The message is the count followed by 件取得, e.g. "12件取得". If this write fails the
            ' method returns False even though the grid is already filled.
            If Not FuncOperationLog(CreateOperationLog(GAMEN_ID_0, _strDefaultFormText, sqlBukken_Room)) Then
                Return False
            End If

            Cursor.Current = Cursors.Default '処理中のマウスポインタを元に戻す

            ' True is returned only when rows were found and both log writes succeeded.
            Return True

        Catch ex As Exception
            '取得失敗メッセージ表示
            msg.DispMsg("E0028", _strDefaultFormText, "物件・部屋ごとの送金額情報の取得")

            ' Only the stack trace is logged, not the exception message.
            log.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default '処理中のマウスポインタを元に戻す
            Return False

        End Try

    End Function

    ''' <summary>
    ''' 送金額(送金先口座ごと)情報を取得します。
    ''' </summary>
    Private Function GetKouza() As Boolean

        Dim comm As New Common                                      '共通関数クラス生成
        Dim msg As New CommonMsg                                    'メッセージクラス生成
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        If Not FuncOperationLog(CreateOperationLog(GAMEN_ID_0, _strDefaultFormText, "送金額(送金先口座ごと)情報抽出処理開始")) Then
            Return False
        End If

        Try
            Dim fmt As New CommonFormat

            Dim SQL_Kouza As New StringBuilder
            Dim sqlKouza As String

            'SQL
            SQL_Kouza.Append("SELECT FORMAT(SOKIN_TAISHO_DATE,'yyyy/MM/dd') AS SOKIN_TAISHO_DATE, a.OWNER_ID, SOKINSAKI_KOUZA_SEQ, OWNER_MEI, SOKIN_GAKU, FURIKOMI_FEE, FURIKOMI_GAKU, ")
            SQL_Kouza.Append(" BANK_MEI, BRANCH_MEI, KBN_MEI AS KOUZA_KIND, b.KOUZA_NO, FURIKOMI_FEE AS FEE, SOKIN_END_FLG ")
            SQL_Kouza.Append("FROM T_SOKIN_RESULT a ")
            SQL_Kouza.Append("INNER JOIN M_OWNER_KOUZA b ON a.OWNER_ID = b.OWNER_ID AND a.SOKINSAKI_KOUZA_SEQ = b.SEQ_NO ")
            SQL_Kouza.Append("INNER JOIN (SELECT KBN_MEI, KBN_CD FROM M_KBN WHERE KBN_KIND = " & KBN_KIND_24 & ") c ON b.KOUZA_KIND = c.KBN_CD ")
            SQL_Kouza.Append("INNER JOIN M_OWNER d ON a.OWNER_ID = d.OWNER_ID ")
            SQL_Kouza.Append("INNER JOIN M_BANK e ON a.BANK_CD = e.BANK_CD AND a.BRANCH_CD = e.BRANCH_CD ")
            ' The result's target date is compared with the same scheduled-date value used by
            ' GetBukkenRoom.
            SQL_Kouza.Append("WHERE SOKIN_TAISHO_DATE = @SOKIN_YOTEI_DATE ")
            SQL_Kouza.Append("AND a.OWNER_ID = @OWNER_ID ")

            Cursor.Current = Cursors.WaitCursor '処理中のマウスポインタをセット

            Dim sqlSearchDt As DataTable = CreateParamDataTable()
            ' Unlike the other lookups, the date goes in as VarChar text in yyyy/MM/dd form.
            AddParamDataTable(sqlSearchDt, "@SOKIN_YOTEI_DATE", SqlDbType.VarChar, Format(DateTime.Parse(Me.dgvOwnerSokin.Rows(Me.dgvOwnerSokin.CurrentRow.Index).Cells("colSOKIN_DATE").Value), "yyyy/MM/dd"))
            AddParamDataTable(sqlSearchDt, "@OWNER_ID", SqlDbType.Int, Me.dgvOwnerSokin.Rows(Me.dgvOwnerSokin.CurrentRow.Index).Cells("colOWNER_ID_OWNER").Value)

            Dim dt As DataTable = GetDataTable(SQL_Kouza.ToString, sqlSearchDt)
            sqlKouza = mdlCommandTextWithParameters
            log.Info(sqlKouza)

            If dt.Rows.Count > 0 Then

                'データグリッドビューにデータを設定
                Me.dgvKouzaSokin.Rows.Clear()

                For intRow As Integer = 0 To dt.Rows.Count - 1
                    dgvKouzaSokin.Rows.Add()
                    Me.dgvKouzaSokin.Rows(intRow).Cells("colSOKIN_TAISHO_DATE").Value = dt.Rows(intRow).Item("SOKIN_TAISHO_DATE")
                    Me.dgvKouzaSokin.Rows(intRow).Cells("colOWNER_ID_KOUZA").Value = dt.Rows(intRow).Item("OWNER_ID")
                    Me.dgvKouzaSokin.Rows(intRow).Cells("colSOKINSAKI_KOUZA_SEQ").Value = dt.Rows(intRow).Item("SOKINSAKI_KOUZA_SEQ")
                    Me.dgvKouzaSokin.Rows(intRow).Cells("colOWNER_MEI_KOUZA").Value = dt.Rows(intRow).Item("OWNER_MEI")
                    Me.dgvKouzaSokin.Rows(intRow).Cells("colSOKIN_GAKU_KOUZA").Value = dt.Rows(intRow).Item("SOKIN_GAKU")
                    ' Only this cell is formatted: the fee goes through comm.FncConvZeno and then
                    ' CommonFormat.NumberFormat. colFEE receives the same value raw.
                    Me.dgvKouzaSokin.Rows(intRow).Cells("colFURIKOMI_FEE_KOUZA").Value = CommonFormat.NumberFormat(comm.FncConvZeno(dt.Rows(intRow).Item("FURIKOMI_FEE")))
                    Me.dgvKouzaSokin.Rows(intRow).Cells("colFURIKOMI_GAKU_KOUZA").Value = dt.Rows(intRow).Item("FURIKOMI_GAKU")
                    Me.dgvKouzaSokin.Rows(intRow).Cells("colBANK_MEI").Value = dt.Rows(intRow).Item("BANK_MEI")
                    Me.dgvKouzaSokin.Rows(intRow).Cells("colBRANCH_MEI").Value = dt.Rows(intRow).Item("BRANCH_MEI")
                    Me.dgvKouzaSokin.Rows(intRow).Cells("colKOUZA_KIND").Value = dt.Rows(intRow).Item("KOUZA_KIND")
                    Me.dgvKouzaSokin.Rows(intRow).Cells("colKOUZA_NO").Value = dt.Rows(intRow).Item("KOUZA_NO")
                    Me.dgvKouzaSokin.Rows(intRow).Cells("colFEE").Value = dt.Rows(intRow).Item("FEE")
                    Me.dgvKouzaSokin.Rows(intRow).Cells("colSOKIN_END_FLG").Value = dt.Rows(intRow).Item("SOKIN_END_FLG")
                Next intRow
                Me.btnSokinKakutei.Enabled = True
                ' The button label follows the first row's SOKIN_END_FLG only: 9 offers to
                ' unconfirm, and any other value offers to confirm.
                If dt.Rows(0).Item("SOKIN_END_FLG") = 9 Then
                    Me.btnSokinKakutei.Text = "送金を未確定にする"
                Else
                    Me.btnSokinKakutei.Text = "送金を確定する"
                End If

            Else

                '処理終了ログ出力
                If Not FuncOperationLog(CreateOperationLog(GAMEN_ID_0, _strDefaultFormText, "表示するデータがありません。")) Then
                    Return False
                End If

                ' With no rows, btnSokinKakutei keeps its previous enabled state and caption.
                Me.dgvKouzaSokin.Rows.Clear()

                'メッセージ表示
                msg.DispMsg("I0001")

                Return False

            End If

            Me.dgvKouzaSokin.ClearSelection() '全ての行を未選択状態にする

            '処理終了ログ出力
            sqlKouza = dt.Rows.Count & "件取得"
            If Not FuncOperationLog(CreateOperationLog(GAMEN_ID_0, _strDefaultFormText, sqlKouza)) Then
                Return False
            End If

            Cursor.Current = Cursors.Default '処理中のマウスポインタを元に戻す

            Return True

        Catch ex As Exception
            '取得失敗メッセージ表示
            msg.DispMsg("E0028", _strDefaultFormText, "送金額(送金先口座ごと)情報の取得")

            log.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default '処理中のマウスポインタを元に戻す
            Return False

        End Try

    End Function

    ''' <summary>
    ''' 契約ごとの選択ボタンクリック時
    ''' </summary>
    Private Sub BtnSentaku_Click(sender As Object, e As EventArgs) Handles btnSentaku.Click

        'チェックボックスON
        For intDispRow As Integer = 0 To Me.dgvKeiyakuSokin.Rows.Count - 1
            ' Writes True into every row's check cell directly, with no edit mode. BtnKaijo_Click
            ' is the same loop writing False.
            Me.dgvKeiyakuSokin.Rows(intDispRow).Cells("colCHECK").Value = True
        Next

    End Sub

    ''' <summary>
    ''' 契約ごとの解除ボタンクリック時
    ''' </summary>
    Private Sub BtnKaijo_Click(sender As Object, e As EventArgs) Handles btnKaijo.Click

        'チェックボックスOFF
        For intDispRow As Integer = 0 To Me.dgvKeiyakuSokin.Rows.Count - 1
            Me.dgvKeiyakuSokin.Rows(intDispRow).Cells("colCHECK").Value = False
        Next

    End Sub

    ''' <summary>
    ''' 契約ごとのクリック処理
    ''' </summary>
    Private Sub DgvKeiyakuSokin_CellMouseUp(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvKeiyakuSokin.CellMouseUp

        If e.RowIndex >= 0 Then
            ' Header clicks (RowIndex -1) are ignored. The value toggles only when both the
            ' current cell and the released cell are in column 0, e.g. releasing over an unticked
            ' box in row 3 makes it True.
            If dgvKeiyakuSokin.CurrentCellAddress.X = 0 AndAlso e.ColumnIndex = 0 Then
                If dgvKeiyakuSokin(e.ColumnIndex, e.RowIndex).Value Then
                    dgvKeiyakuSokin(e.ColumnIndex, e.RowIndex).Value = False
                Else
                    dgvKeiyakuSokin(e.ColumnIndex, e.RowIndex).Value = True
                End If
                ' Commits the change so the new check value is taken at once rather than left as a
                ' pending edit.
                Me.dgvKeiyakuSokin.CommitEdit(DataGridViewDataErrorContexts.Commit)
            End If
        End If

    End Sub

    ''' <summary>
    ''' 契約ごとの一覧選択Change
    ''' </summary>
    Public Sub dgvKeiyakuSokin_SelectionChanged(sender As Object, e As EventArgs) Handles dgvKeiyakuSokin.SelectionChanged        '契約ごとの一覧選択Change

        Dim msg As New CommonMsg                                    'メッセージクラス生成
        Dim log As ILog = LogManager.GetLogger(MethodBase.GetCurrentMethod().Name)

        ' The query runs only while the flag is False and a current row exists and is selected.
        ' Otherwise the handler does nothing.
        If blnDgvOwnerSokin = False AndAlso Not IsNothing(Me.dgvKeiyakuSokin.CurrentRow) AndAlso Me.dgvKeiyakuSokin.CurrentRow.Selected Then

            ' If the start entry cannot be written, the empty Then branch skips the whole lookup
            ' with no message.
            If Not FuncOperationLog(CreateOperationLog(GAMEN_ID_0, _strDefaultFormText, "契約ごとの送金詳細情報抽出処理開始")) Then
            Else
                Try
                    Dim fmt As New CommonFormat

                    Dim SQL_Sokin_Meisai As New StringBuilder
                    Dim sqlSokin_Meisai As String

                    'SQL
                    SQL_Sokin_Meisai.Append("SELECT SOKIN_MEISAI_ID, NYUKIN_ITEM_MEI AS NYUKIN_ITEM, CASE a.SAKUSEI_MOTO_KBN WHEN 1 THEN FORMAT(SEIKYU_MONTH,'yyyy/MM') WHEN 2 THEN FORMAT(KOUJO_DATE,'yyyy/MM') WHEN 3 THEN FORMAT(PAY_MONTH,'yyyy/MM') END SEIKYU_MONTH,")
                    ' SEIKYU_KOUJO is the tax-excluded amount plus tax, e.g. 10000 + 1000 = 11000.
                    ' It becomes NULL if either part is NULL.
                    SQL_Sokin_Meisai.Append(" ZEINUKI_GAKU + a.TAX_GAKU AS SEIKYU_KOUJO, SOKIN_GAKU, SOKIN_OPE_FLG, SAKUSEI_MOTO_KBN, SAKUSEI_MOTO_ID, SAKUSEI_MOTO_SEQ, a.OWNER_ID, a.BUKKEN_ID, ISNULL(a.ROOM_ID,0) AS ROOM_ID,")
                    ' The received amount comes from the billing line for kind 1 and from the
                    ' owner deduction for kind 2. It is NULL for every other kind.
                    SQL_Sokin_Meisai.Append(" CASE SAKUSEI_MOTO_KBN WHEN 1 THEN c.NYUKIN_GAKU WHEN 2 THEN e.NYUKIN_GAKU ELSE NULL END AS NYUKIN_GAKU ")
                    SQL_Sokin_Meisai.Append("FROM T_SOKINM a ")
                    ' The INNER JOIN drops lines whose item has no M_NYUKIN_ITEM row. The
                    ' billing-line join c has no kind condition, while d, e and f only match their
                    ' own kind.
                    SQL_Sokin_Meisai.Append("INNER JOIN M_NYUKIN_ITEM b ON a.NYUKIN_ITEM = b.NYUKIN_ITEM ")
                    SQL_Sokin_Meisai.Append("LEFT JOIN T_SEIKYUM c ON a.SAKUSEI_MOTO_ID = c.SEIKYU_ID AND a.SAKUSEI_MOTO_SEQ = c.SEQ_NO ")
                    SQL_Sokin_Meisai.Append("LEFT JOIN T_SEIKYU d ON a.SAKUSEI_MOTO_ID = d.SEIKYU_ID AND a.SAKUSEI_MOTO_KBN = " & SAKUSEI_MOTO_KBN_1 & " ")
                    SQL_Sokin_Meisai.Append("LEFT JOIN T_OWNER_KOUJO e ON a.SAKUSEI_MOTO_ID = e.OWNER_KOUJO_ID AND a.SAKUSEI_MOTO_KBN = " & SAKUSEI_MOTO_KBN_2 & " ")
                    SQL_Sokin_Meisai.Append("LEFT JOIN T_JISHA_PAY f ON a.SAKUSEI_MOTO_ID = f.PAY_ID AND a.SAKUSEI_MOTO_KBN = " & SAKUSEI_MOTO_KBN_3 & " ")
                    SQL_Sokin_Meisai.Append("WHERE SOKIN_YOTEI_DATE = @SOKIN_YOTEI_DATE ")
                    ' Lines are chosen by date, property and room only, not by owner. A room value
                    ' of 0 selects lines with no room, matching the 0 the upper grid shows.
                    SQL_Sokin_Meisai.Append("AND a.BUKKEN_ID = @BUKKEN_ID AND ISNULL(a.ROOM_ID, 0) = @ROOM_ID ")
                    ' Grouping on every output expression returns each distinct combination once,
                    ' so rows repeated through the joins appear a single time.
                    SQL_Sokin_Meisai.Append("GROUP BY SOKIN_MEISAI_ID, NYUKIN_ITEM_MEI, SEIKYU_MONTH, KOUJO_DATE, PAY_MONTH, ZEINUKI_GAKU, a.TAX_GAKU, SOKIN_GAKU, SOKIN_OPE_FLG, SAKUSEI_MOTO_KBN, SAKUSEI_MOTO_ID,")
                    SQL_Sokin_Meisai.Append(" SAKUSEI_MOTO_SEQ, a.OWNER_ID, a.BUKKEN_ID, a.ROOM_ID, c.NYUKIN_GAKU, e.NYUKIN_GAKU, a.NYUKIN_ITEM ")
                    SQL_Sokin_Meisai.Append("ORDER BY SEIKYU_MONTH, a.NYUKIN_ITEM")

                    Cursor.Current = Cursors.WaitCursor '処理中のマウスポインタをセット

                    Dim sqlSearchDt As DataTable = CreateParamDataTable()
                    ' Values come from the current dgvKeiyakuSokin row. Its date text, formatted
                    ' yyyy/MM/dd by the upper query, is parsed back and sent as DateTime.
                    AddParamDataTable(sqlSearchDt, "@SOKIN_YOTEI_DATE", SqlDbType.DateTime, Format(DateTime.Parse(Me.dgvKeiyakuSokin.Rows(Me.dgvKeiyakuSokin.CurrentRow.Index).Cells("colSOKIN_YOTEI_DATE").Value), "yyyy/MM/dd"))
                    AddParamDataTable(sqlSearchDt, "@BUKKEN_ID", SqlDbType.Int, Me.dgvKeiyakuSokin.Rows(Me.dgvKeiyakuSokin.CurrentRow.Index).Cells("colBUKKEN_ID_KY").Value)
                    AddParamDataTable(sqlSearchDt, "@ROOM_ID", SqlDbType.Int, Me.dgvKeiyakuSokin.Rows(Me.dgvKeiyakuSokin.CurrentRow.Index).Cells("colROOM_ID_KY").Value)

                    Dim dt As DataTable = GetDataTable(SQL_Sokin_Meisai.ToString, sqlSearchDt)
                    sqlSokin_Meisai = mdlCommandTextWithParameters
                    log.Info(sqlSokin_Meisai)

                    If dt.Rows.Count > 0 Then

                        'データグリッドビューにデータを設定
                        ' 送金済 is bound to the 0/1 flag; it is given as a Boolean, which the check box draws.
                        Dim dtShown As DataTable = dt.Clone()
                        ' Clone copies only the schema, so the column type can still be changed.
                        ' Changing it on a table that already holds rows would throw.
                        dtShown.Columns("SOKIN_OPE_FLG").DataType = GetType(Boolean)
                        ' Each row is copied through ItemArray, and the 0/1 value is converted to
                        ' the Boolean column on Add, e.g. 1 becomes True.
                        For Each dr As DataRow In dt.Rows : dtShown.Rows.Add(dr.ItemArray) : Next
                        Me.dgvSokinDetail.DataSource = dtShown
                        ' The grid and the correction, deduction, payment and create buttons are
                        ' switched on only here. The empty case disables the grid but leaves the
                        ' buttons as they were.
                        Me.dgvSokinDetail.Enabled = True
                        Me.btnSokinTeisei.Enabled = True
                        Me.btnOwnerKoujo.Enabled = True
                        Me.btnJishaPay.Enabled = True
                        Me.btnSokinMake.Enabled = True


                    Else
                        '処理終了ログ出力
                        If Not FuncOperationLog(CreateOperationLog(GAMEN_ID_0, _strDefaultFormText, "表示するデータがありません。")) Then
                            Return
                        End If

                        'データグリッドビューをクリア
                        ClearDataGridList(Me.dgvSokinDetail.DataSource)
                        ' The grid is disabled so the cleared detail cannot be edited until a room
                        ' with lines is selected.
                        Me.dgvSokinDetail.Enabled = False
                        msg.DispMsg("I0001", _strDefaultFormText)
                        Return

                    End If

                    Me.dgvSokinDetail.ClearSelection() '全ての行を未選択状態にする

                    '処理終了ログ出力
                    sqlSokin_Meisai = dt.Rows.Count & "件取得"
                    If Not FuncOperationLog(CreateOperationLog(GAMEN_ID_0, _strDefaultFormText, sqlSokin_Meisai)) Then
                        Return
                    End If

                    Cursor.Current = Cursors.Default '処理中のマウスポインタを元に戻す

                Catch ex As Exception
                    '取得失敗メッセージ表示
                    msg.DispMsg("E0028", _strDefaultFormText, "契約ごとの送金詳細情報の取得")

                    log.Error(ex.StackTrace)
                    Cursor.Current = Cursors.Default '処理中のマウスポインタを元に戻す
                    ' Only the stack trace is logged. The detail grid keeps whatever it showed
                    ' before the failure.
                    Return

                End Try

            End If

        End If

    End Sub

End Class
