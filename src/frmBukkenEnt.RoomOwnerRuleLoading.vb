' Loads the selected property's rooms, parking spaces, ownership history and remittance rules into
' their grids. Each loader builds SQL text, binds _bukkenID as @BUKKEN_ID and calls
' CommonMdl.GetDataTable. It logs mdlCommandTextWithParameters, fills its grid row by row and sets
' the count label and update/delete buttons. lblRow.Text carries the key of the row to reselect
' after a reload, and "-1" means clear the selection. GetShokinRole calls the GetBukkenOwn(String)
' overload for each rule to find the owner whose ownership period covers the rule's business start
' date. Failures show message E0028 and return False, or an empty table from the overload.
Imports log4net
Imports System.Reflection
Imports System.Text

Partial Public Class frmBukkenEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 部屋情報取得
    ''' </summary>
    Private Function GetRoom() As Boolean
        Dim cMsg As New CommonMsg
        Dim cFormat As New CommonFormat
        ' The logger is named after the running method, so each loader's SQL and stack traces are
        ' logged under its own name.
        Dim LOG = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim sql As New StringBuilder
            Dim param As New DataTable
            Dim dt As New DataTable

            '取得クエリ
            sql.Append("SELECT a.*, b.ROOM_CLASS_MEI, c.KBN_MEI AS FLOOR_PLAN_MEI, e.KBN_MEI AS KEIYAKU_STATUS_MEI")
            sql.Append(" FROM T_ROOM a")
            sql.Append("  LEFT JOIN M_ROOM_CLASS b ON a.ROOM_CLASS_ID = b.ROOM_CLASS_ID")
            sql.Append("  LEFT JOIN M_KBN c ON a.FLOOR_PLAN_CD = c.KBN_CD AND c.KBN_KIND = " & 33)
            ' row_number ranks each (BUKKEN_ID, ROOM_ID)'s contracts by KEIYAKU_ID then KY_SEQ,
            ' both descending, and only rank 1 is kept. Each room therefore joins at most one
            ' contract and never repeats. Example: keys (5,1), (5,2) and (3,9) keep (5,2).
            sql.Append("  LEFT JOIN (SELECT * FROM (SELECT y.BUKKEN_ID, y.ROOM_ID, y.KEIYAKU_ID,y.KY_SEQ,row_number() over (partition by BUKKEN_ID,ROOM_ID order by KEIYAKU_ID desc,KY_SEQ desc) as rank FROM T_KEIYAKU y ) AS MOTO WHERE rank = 1) d")
            sql.Append("         ON a.BUKKEN_ID = d.BUKKEN_ID AND a.ROOM_ID = d.ROOM_ID")
            ' Joining T_KEIYAKU again on both keys fetches the status of that single latest
            ' contract; a room with no contract gets NULL here and in e.
            sql.Append("  LEFT JOIN T_KEIYAKU f ON d.KEIYAKU_ID = f.KEIYAKU_ID AND d.KY_SEQ = f.KY_SEQ")
            sql.Append("  LEFT JOIN M_KBN e ON f.KEIYAKU_STATUS = e.KBN_CD AND e.KBN_KIND = " & 18)
            sql.Append(" WHERE a.BUKKEN_ID = @BUKKEN_ID")
            ' This filter is on the left-joined class table, so a room with no matching
            ' M_ROOM_CLASS row has a NULL kind and is dropped, because NULL <> 3 is not true.
            sql.Append("   AND b.ROOM_CLASS_KIND <> " & 3) '駐車場以外
            sql.Append("   AND a.DFG = " & 0)
            sql.Append(" ORDER BY a.ROOM_NO")

            'パラメータたち
            param = CommonMdl.CreateParamDataTable
            ' Only the property ID is a bound parameter; the numeric constants above are
            ' concatenated into the SQL text.
            CommonMdl.AddParamDataTable(param, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)

            Cursor.Current = Cursors.WaitCursor

            dt = CommonMdl.GetDataTable(sql.ToString, param)
            LOG.Info(mdlCommandTextWithParameters)

            If dt.Rows.Count > 0 Then
                ' Rows are added in the same order as dt, so Rows(i) addresses the row that was
                ' just added for dt.Rows(i).
                dgvRoomList.Rows.Clear()
                For i As Integer = 0 To dt.Rows.Count - 1
                    dgvRoomList.Rows.Add()
                    dgvRoomList.Rows(i).Cells("colROOM_CLASS_MEI").Value = dt.Rows(i)("ROOM_CLASS_MEI")
                    dgvRoomList.Rows(i).Cells("colROOM_NO").Value = dt.Rows(i)("ROOM_NO")
                    dgvRoomList.Rows(i).Cells("colFLOOR_PLAN_MEI").Value = dt.Rows(i)("FLOOR_COUNT") & dt.Rows(i)("FLOOR_PLAN_MEI")
                    dgvRoomList.Rows(i).Cells("colROOM_SIZE").Value = dt.Rows(i)("ROOM_SIZE")
                    ' ToString turns a NULL status (no contract) into an empty cell.
                    dgvRoomList.Rows(i).Cells("colKEIYAKU_STATUS_MEI").Value = dt.Rows(i)("KEIYAKU_STATUS_MEI").ToString
                    dgvRoomList.Rows(i).Cells("colROOM_ID").Value = dt.Rows(i)("ROOM_ID")
                Next
                ' The label shows the row count, e.g. 12 rooms give "合計：12件".
                LabelRoomCnt.Text = "合計：" & dt.Rows.Count.ToString & "件"
                btnUpdRoom.Enabled = True
                btnDelRoom.Enabled = True
                dgvRoomList.Enabled = True
            Else
                ' With no rooms, the grid is emptied and the update/delete buttons and grid are
                ' disabled so nothing can act on a stale row.
                dgvRoomList.Rows.Clear()
                LabelRoomCnt.Text = "合計：0件"
                btnUpdRoom.Enabled = False
                btnDelRoom.Enabled = False
                dgvRoomList.Enabled = False
            End If

            '選択状態復元
            If Not String.IsNullOrWhiteSpace(lblRow.Text) Then

                For i = 0 To dgvRoomList.Rows.Count - 1
                    ' The key is matched against the cell at index 5, so moving grid columns
                    ' changes which value is compared; the first match wins.
                    If lblRow.Text = dgvRoomList.Rows(i).Cells(5).Value Then
                        ' Setting CurrentCell on column 0 selects and scrolls to the restored row.
                        dgvRoomList.CurrentCell = dgvRoomList(0, i)
                        Exit For
                    End If
                Next
            End If

            ' "-1" is not blank, so the loop above still runs, but this then switches to tabBase
            ' and clears any selection.
            If lblRow.Text.Equals("-1") Then
                tabMain.SelectedTab = tabBase
                dgvRoomList.ClearSelection()
            End If

            Cursor.Current = Cursors.Default
            Return True

        Catch ex As Exception
            ' Any exception, including one thrown halfway through filling, leaves the grid as it
            ' stands, resets the cursor and returns False.
            cMsg.DispMsg("E0028", _strDefaultFormText, "部屋情報の取得", "", "", "", "")
            LOG.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
            Return False
        End Try
    End Function
    ''' <summary>
    ''' 駐車場情報取得
    ''' </summary>
    Private Function GetParking() As Boolean
        Dim cMsg As New CommonMsg
        Dim cFormat As New CommonFormat
        Dim LOG = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim sql As New StringBuilder
            Dim param As New DataTable
            Dim dt As New DataTable

            '取得クエリ
            sql.Append("SELECT a.*, b.ROOM_CLASS_MEI")
            sql.Append(" FROM T_ROOM a")
            sql.Append("  LEFT JOIN M_ROOM_CLASS b ON a.ROOM_CLASS_ID = b.ROOM_CLASS_ID")
            sql.Append(" WHERE a.BUKKEN_ID = @BUKKEN_ID")
            ' The opposite filter to GetRoom: only class kind 3, and again rooms without a class
            ' row are excluded.
            sql.Append("   AND b.ROOM_CLASS_KIND = " & 3) '駐車場のみ
            sql.Append("   AND a.DFG = " & 0)
            sql.Append(" ORDER BY a.ROOM_NO")

            'パラメータたち
            param = CommonMdl.CreateParamDataTable
            CommonMdl.AddParamDataTable(param, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)

            Cursor.Current = Cursors.WaitCursor

            dt = CommonMdl.GetDataTable(sql.ToString, param)
            LOG.Info(mdlCommandTextWithParameters)

            If dt.Rows.Count > 0 Then
                ' Filled the same way as the room grid, with the same empty-result handling below.
                dgvParkingList.Rows.Clear()
                For i As Integer = 0 To dt.Rows.Count - 1
                    dgvParkingList.Rows.Add()
                    dgvParkingList.Rows(i).Cells("colROOM_NO_P").Value = dt.Rows(i)("ROOM_NO")
                    dgvParkingList.Rows(i).Cells("colROOM_CLASS_MEI_P").Value = dt.Rows(i)("ROOM_CLASS_MEI")
                    dgvParkingList.Rows(i).Cells("colROOM_ID_P").Value = dt.Rows(i)("ROOM_ID")
                Next
                LabelParkingCnt.Text = "合計：" & dt.Rows.Count.ToString & "件"
                btnUpdParking.Enabled = True
                btnDelParking.Enabled = True
                dgvParkingList.Enabled = True
            Else
                dgvParkingList.Rows.Clear()
                LabelParkingCnt.Text = "合計：0件"
                btnUpdParking.Enabled = False
                btnDelParking.Enabled = False
                dgvParkingList.Enabled = False
            End If

            '選択状態復元
            If Not String.IsNullOrWhiteSpace(lblRow.Text) Then

                For i = 0 To dgvParkingList.Rows.Count - 1
                    ' Here the reselection key is matched against the cell at index 2.
                    If lblRow.Text = dgvParkingList.Rows(i).Cells(2).Value Then
                        dgvParkingList.CurrentCell = dgvParkingList(0, i)
                        Exit For
                    End If
                Next
            End If

            If lblRow.Text.Equals("-1") Then
                tabMain.SelectedTab = tabBase
                dgvParkingList.ClearSelection()
            End If

            Cursor.Current = Cursors.Default
            Return True

        Catch ex As Exception
            cMsg.DispMsg("E0028", _strDefaultFormText, "駐車場情報の取得", "", "", "", "")
            LOG.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
            Return False
        End Try
    End Function
    ''' <summary>
    ''' 物件所有情報取得
    ''' </summary>
    Private Function GetBukkenOwn() As Boolean
        Dim cm As New Common
        Dim cMsg As New CommonMsg
        Dim cFormat As New CommonFormat
        Dim LOG = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try

            ' When the combo's value is 2, the panel and grid are disabled and True is returned
            ' without querying, so existing grid rows, _ownKashinushiID and _ownOwnerID are left
            ' unchanged.
            If cmbOwnClassCD.SelectedValue = 2 Then
                pnlBukkenOwn.Enabled = False
                dgvBukkenOwnList.Enabled = False
                Return True
            End If

            Dim sql As New StringBuilder
            Dim param As New DataTable
            Dim dt As New DataTable

            '取得クエリ
            sql.Append("SELECT a.*, b.OWNER_MEI AS KASHINUSHI_MEI, c.OWNER_MEI")
            sql.Append(" FROM T_BUKKEN_OWN a")
            ' M_OWNER is joined twice, once for the KASHINUSHI_ID name and once for the OWNER_ID
            ' name.
            sql.Append("  LEFT JOIN M_OWNER b ON a.KASHINUSHI_ID = b.OWNER_ID")
            sql.Append("  LEFT JOIN M_OWNER c ON a.OWNER_ID = c.OWNER_ID")
            sql.Append(" WHERE a.BUKKEN_ID = @BUKKEN_ID")
            sql.Append("   AND a.DFG = " & 0)
            ' Descending SEQ_NO puts the highest sequence first, which the i = 0 branch below
            ' relies on.
            sql.Append(" ORDER BY a.SEQ_NO desc")

            'パラメータたち
            param = CommonMdl.CreateParamDataTable
            CommonMdl.AddParamDataTable(param, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)

            Cursor.Current = Cursors.WaitCursor

            dt = CommonMdl.GetDataTable(sql.ToString, param)
            LOG.Info(mdlCommandTextWithParameters)

            ' Reset to 0 so that an empty history leaves both IDs at 0 rather than at values from
            ' an earlier load.
            _ownKashinushiID = 0
            _ownOwnerID = 0

            If dt.Rows.Count > 0 Then
                dgvBukkenOwnList.Rows.Clear()
                For i As Integer = 0 To dt.Rows.Count - 1
                    If i = 0 Then
                        ' The IDs come from the highest SEQ_NO row. A NULL ID becomes "" and
                        ' Integer.Parse throws, which sends control to the Catch.
                        _ownKashinushiID = Integer.Parse(dt.Rows(i)("KASHINUSHI_ID").ToString)
                        _ownOwnerID = Integer.Parse(dt.Rows(i)("OWNER_ID").ToString)
                    End If

                    dgvBukkenOwnList.Rows.Add()
                    dgvBukkenOwnList.Rows(i).Cells("colSEQ_NO").Value = dt.Rows(i)("SEQ_NO")
                    dgvBukkenOwnList.Rows(i).Cells("colKARINUSHI_MEI").Value = dt.Rows(i)("KASHINUSHI_MEI")
                    dgvBukkenOwnList.Rows(i).Cells("colOWNER_MEI").Value = dt.Rows(i)("OWNER_MEI")
                    dgvBukkenOwnList.Rows(i).Cells("colOWN_START_DATE").Value = Format(dt.Rows(i)("OWN_START_DATE"), "yyyy/MM/dd")
                    'オーナー契約終了年月日
                    If String.IsNullOrWhiteSpace(cm.FncConvEmpty(dt.Rows(i)("OWN_END_DATE"))) Then
                        dgvBukkenOwnList.Rows(i).Cells("colOWN_END_DATE").Value = ""
                    Else
                        dgvBukkenOwnList.Rows(i).Cells("colOWN_END_DATE").Value = Format(dt.Rows(i)("OWN_END_DATE"), "yyyy/MM/dd")
                    End If
                Next
            Else
                dgvBukkenOwnList.Rows.Clear()
            End If

            ' The ownership sub-tab is selected before ClearSelection runs on its grid, and the
            ' sub-tab is then moved to tabRentDepositKouza, which is the one left showing.
            tabMain.SelectedTab = tabKeiyaku
            tabKeiyakuSub.SelectedTab = tabBukkenOwn
            dgvBukkenOwnList.ClearSelection()
            tabKeiyakuSub.SelectedTab = tabRentDepositKouza

            Cursor.Current = Cursors.Default

            Return True

        Catch ex As Exception
            cMsg.DispMsg("E0028", _strDefaultFormText, "物件所有情報の取得", "", "", "", "")
            LOG.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 送金ルール情報の取得
    ''' </summary>
    Private Function GetShokinRole() As Boolean
        Dim cMsg As New CommonMsg
        Dim cFormat As New CommonFormat
        Dim cm As New Common
        Dim LOG = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim sql As New StringBuilder
            Dim param As New DataTable
            Dim dt As New DataTable

            '取得クエリ
            sql.Append("SELECT a.* , c.OWNER_MEI")
            ' Dates are formatted as yyyy/MM/dd text in SQL, so the fallback owner period and
            ' GYOMU_KIKAN_FR arrive as strings.
            sql.Append(" , FORMAT(b.OWN_START_DATE, 'yyyy/MM/dd') AS OWN_KIKAN_FR")
            sql.Append(" , FORMAT(b.OWN_END_DATE, 'yyyy/MM/dd') AS OWN_KIKAN_TO")
            sql.Append(" , d.KBN_MEI AS KANRI_KEITAI_MEI")
            sql.Append(" , FORMAT(a.GYOMU_KIKAN_FROM, 'yyyy/MM/dd') AS GYOMU_KIKAN_FR")
            ' CONCAT turns NULL names into '', so when both names are missing the WHEN '' branch
            ' leaves the text empty. The same holds for '送金' on the next line.
            sql.Append(" , CASE CONCAT(e.KBN_MEI, f.KBN_MEI) WHEN '' THEN '' ELSE CONCAT(CONCAT(e.KBN_MEI, f.KBN_MEI), '締め') END AS NYUKIN_DATE_MEI")
            sql.Append(" , CASE CONCAT(g.KBN_MEI, h.KBN_MEI) WHEN '' THEN '' ELSE CONCAT(CONCAT(g.KBN_MEI, h.KBN_MEI), '送金') END AS SOKIN_DATE_MEI")
            ' The fee text joins the calc-rule name, "(n円)" when CALC_RULE_KBN is 1, and "(課税)"
            ' when KANRI_FEE_KAZEI_KBN is 1. Example: name "X", TEIGAKU 5000 and both flags 1 give
            ' "X(5,000円)(課税)".
            sql.Append(" , CONCAT(CONCAT(i.KBN_MEI, CASE a.CALC_RULE_KBN WHEN 1 THEN CONCAT('(', CONCAT(FORMAT(a.TEIGAKU, '#,##0'), '円)')) ELSE '' END), CASE a.KANRI_FEE_KAZEI_KBN WHEN 1 THEN '(課税)' ELSE '' END) AS KANRI_FEE")
            sql.Append(" FROM M_SKRULE_BUKKEN_ROOM a")
            sql.Append("  LEFT JOIN T_BUKKEN b ON a.BUKKEN_ID = b.BUKKEN_ID")
            ' Fallback owner data comes from the owner on T_BUKKEN through b, not from the
            ' ownership history.
            sql.Append("  LEFT JOIN M_OWNER c ON b.OWNER_ID = c.OWNER_ID")
            sql.Append("  LEFT JOIN M_KBN d ON a.KANRI_KEITAI = d.KBN_CD AND d.KBN_KIND = " & 31)
            sql.Append("  LEFT JOIN M_KBN e ON a.NYUKIN_MONTH_KBN = e.KBN_CD AND e.KBN_KIND = " & 10)
            sql.Append("  LEFT JOIN M_KBN f ON a.NYUKIN_DATE_KBN = f.KBN_CD AND f.KBN_KIND = " & 12)
            sql.Append("  LEFT JOIN M_KBN g ON a.SOKIN_MONTH_KBN = g.KBN_CD AND g.KBN_KIND = " & 10)
            sql.Append("  LEFT JOIN M_KBN h ON a.SOKIN_DATE = h.KBN_CD AND h.KBN_KIND = " & 12)
            sql.Append("  LEFT JOIN M_KBN i ON a.CALC_RULE_KBN = i.KBN_CD AND i.KBN_KIND = " & 13)
            sql.Append(" WHERE a.BUKKEN_ID = @BUKKEN_ID")
            sql.Append("   AND a.ROOM_ID IS NULL") '物件単位
            sql.Append("   AND a.DFG = " & 0)
            ' The rules with the latest business start date come first.
            sql.Append(" ORDER BY a.GYOMU_KIKAN_FROM desc")

            'パラメータたち
            param = CommonMdl.CreateParamDataTable
            CommonMdl.AddParamDataTable(param, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)

            Cursor.Current = Cursors.WaitCursor

            dt = CommonMdl.GetDataTable(sql.ToString, param)
            LOG.Info(mdlCommandTextWithParameters)

            If dt.Rows.Count > 0 Then
                dgvSokinRoleList.Rows.Clear()
                For i As Integer = 0 To dt.Rows.Count - 1
                    dgvSokinRoleList.Rows.Add()
                    dgvSokinRoleList.Rows(i).Cells("colSOKIN_SEQ_NO").Value = dt.Rows(i)("SEQ_NO")

                    ' When a rule has a start date, the owner is taken from the ownership period
                    ' covering that date. Otherwise, or when no period matches, the property's
                    ' owner and period from the main query are used.
                    If Not String.IsNullOrWhiteSpace(cm.FncConvEmpty(dt.Rows(i)("GYOMU_KIKAN_FR"))) Then
                        ' The yyyy/MM/dd text from SQL is passed on, and the overload parses it
                        ' back into a date.
                        Dim OwnDataTable As DataTable = GetBukkenOwn(cm.FncConvEmpty(dt.Rows(i)("GYOMU_KIKAN_FR")))
                        Dim str1 As String
                        Dim str2 As String

                        ' The overload uses TOP(1), so the count is 0 or 1. A failed lookup
                        ' returns an empty table, so it also takes the fallback branch.
                        If OwnDataTable.Rows.Count = 1 Then
                            dgvSokinRoleList.Rows(i).Cells("colSOKIN_OWNER_MEI").Value = OwnDataTable.Rows(0)("OWNER_MEI")
                            str1 = Format(OwnDataTable.Rows(0)("OWN_START_DATE"), "yyyy/MM/dd")
                            str2 = String.Empty
                            If Not String.IsNullOrWhiteSpace(OwnDataTable.Rows(0)("OWN_END_DATE").ToString) Then
                                str2 = Format(OwnDataTable.Rows(0)("OWN_END_DATE"), "yyyy/MM/dd")
                            End If

                            If String.IsNullOrWhiteSpace(str1) And String.IsNullOrWhiteSpace(str2) Then
                                dgvSokinRoleList.Rows(i).Cells("colOWN_KIKAN").Value = ""
                            Else
                                ' The period is shown as "start", a line break, then "～ end". An
                                ' open-ended period ends with "～ ", e.g. "2021/04/01" CRLF "～ ".
                                dgvSokinRoleList.Rows(i).Cells("colOWN_KIKAN").Value = str1 & vbCrLf & "～ " & str2
                            End If
                        Else
                            ' Same formatting as the matched case, but from the property-level
                            ' owner columns.
                            dgvSokinRoleList.Rows(i).Cells("colSOKIN_OWNER_MEI").Value = dt.Rows(i)("OWNER_MEI")
                            Dim str3 = cm.FncConvEmpty(dt.Rows(i)("OWN_KIKAN_FR"))
                            Dim str4 = cm.FncConvEmpty(dt.Rows(i)("OWN_KIKAN_TO"))
                            If String.IsNullOrWhiteSpace(str3) And String.IsNullOrWhiteSpace(str4) Then
                                dgvSokinRoleList.Rows(i).Cells("colOWN_KIKAN").Value = ""
                            Else
                                dgvSokinRoleList.Rows(i).Cells("colOWN_KIKAN").Value = str3 & vbCrLf & "～ " & str4
                            End If
                        End If
                    Else
                        dgvSokinRoleList.Rows(i).Cells("colSOKIN_OWNER_MEI").Value = dt.Rows(i)("OWNER_MEI")
                        Dim str3 = cm.FncConvEmpty(dt.Rows(i)("OWN_KIKAN_FR"))
                        Dim str4 = cm.FncConvEmpty(dt.Rows(i)("OWN_KIKAN_TO"))
                        If String.IsNullOrWhiteSpace(str3) And String.IsNullOrWhiteSpace(str4) Then
                            dgvSokinRoleList.Rows(i).Cells("colOWN_KIKAN").Value = ""
                        Else
                            dgvSokinRoleList.Rows(i).Cells("colOWN_KIKAN").Value = str3 & vbCrLf & "～ " & str4
                        End If
                    End If

                    dgvSokinRoleList.Rows(i).Cells("colKANRI_KEITAI_MEI").Value = dt.Rows(i)("KANRI_KEITAI_MEI")

                    ' The date was formatted in SQL as yyyy/MM/dd, so the first 7 characters are
                    ' yyyy/MM. A NULL start date gives "", and Left then returns "".
                    Dim str6 = Microsoft.VisualBasic.Strings.Left(dt.Rows(i)("GYOMU_KIKAN_FR").ToString, 7)
                    ' The end half comes from GetGyomuKikanTo, given the raw start value; the cell
                    ' is blank only when both halves are blank.
                    Dim str7 = GetGyomuKikanTo(dt.Rows(i)("GYOMU_KIKAN_FR"))
                    If String.IsNullOrWhiteSpace(str6) And String.IsNullOrWhiteSpace(str7) Then
                        dgvSokinRoleList.Rows(i).Cells("colGYOMU_KIKAN").Value = ""
                    Else
                        dgvSokinRoleList.Rows(i).Cells("colGYOMU_KIKAN").Value = str6 & vbCrLf & "～ " & str7
                    End If
                    ' Closing and remittance texts are stacked on two lines; either can be empty
                    ' by the CASE logic in the query.
                    dgvSokinRoleList.Rows(i).Cells("colSOKIN_DATE").Value = dt.Rows(i)("NYUKIN_DATE_MEI") & vbCrLf & dt.Rows(i)("SOKIN_DATE_MEI")
                    dgvSokinRoleList.Rows(i).Cells("colKANRI_FEE").Value = dt.Rows(i)("KANRI_FEE")
                Next
                btnUpdSokin.Enabled = True
                btnDelSokin.Enabled = True
                dgvSokinRoleList.Enabled = True
            Else
                dgvSokinRoleList.Rows.Clear()
                btnUpdSokin.Enabled = False
                btnDelSokin.Enabled = False
                dgvSokinRoleList.Enabled = False
            End If

            ' The form moves to tabSokin whether or not any rules were found.
            tabMain.SelectedTab = tabSokin

            ' Unlike the room and parking loaders, lblRow.Text is parsed as an integer, so a blank
            ' or non-numeric value throws after the grid is filled and the method returns False.
            Dim SelectedSokinRoleRowIndex As Integer = Integer.Parse(lblRow.Text)
            If Not SelectedSokinRoleRowIndex.Equals(-1) Then
                For i = 0 To dgvSokinRoleList.Rows.Count - 1
                    ' The reselection key is matched against the cell at index 0.
                    If lblRow.Text = dgvSokinRoleList.Rows(i).Cells(0).Value Then
                        dgvSokinRoleList.CurrentCell = dgvSokinRoleList(0, i)
                        Exit For
                    End If
                Next
            Else
                dgvSokinRoleList.ClearSelection()
            End If

            Cursor.Current = Cursors.Default

            Return True

        Catch ex As Exception
            cMsg.DispMsg("E0028", _strDefaultFormText, "送金ルール情報の取得", "", "", "", "")
            LOG.Error(ex.StackTrace)
            Cursor.Current = Cursors.Default
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns the ownership row (owner name and period) for _bukkenID whose period contains the
    ''' given date, with a NULL end date meaning open-ended. If several periods match, the latest
    ''' start wins. Example: periods 2019/01/01–2020/12/31 and 2021/01/01–NULL with date 2021/05/01
    ''' return the second.
    ''' </summary>
    Private Function GetBukkenOwn(_GYOMU_KIKAN_FROM As String) As DataTable
        Dim cMsg As New CommonMsg
        Dim cFormat As New CommonFormat
        Dim LOG = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        'SQL文格納用
        Dim strSQL As New StringBuilder
        'パラメータたち
        Dim param As New DataTable
        'DB取得結果用
        Dim dt As New DataTable
        Try
            strSQL.Append("SELECT ")
            strSQL.Append("  TOP(1) ")
            strSQL.Append("  OWNER_MEI ")
            strSQL.Append(" ,OWN_START_DATE ")
            strSQL.Append(" ,OWN_END_DATE ")
            strSQL.Append(" FROM T_BUKKEN_OWN ")
            ' The comma join plus the OWNER_ID condition below acts as an inner join, so an
            ' ownership row with no matching M_OWNER row is never returned.
            strSQL.Append("     ,M_OWNER ")
            strSQL.Append(" WHERE BUKKEN_ID = @BUKKEN_ID")
            strSQL.Append("   AND ((OWN_START_DATE <= @GYOMU_KIKAN_FROM AND OWN_END_DATE >= @GYOMU_KIKAN_FROM) OR (OWN_START_DATE <= @GYOMU_KIKAN_FROM AND OWN_END_DATE IS NULL)) ")
            ' Only the ownership table's DFG is filtered; M_OWNER's is not checked.
            strSQL.Append("   AND T_BUKKEN_OWN.DFG = " & 0)
            strSQL.Append("   AND M_OWNER.OWNER_ID = T_BUKKEN_OWN.OWNER_ID")
            strSQL.Append(" ORDER BY OWN_START_DATE DESC ")

            'パラメータセット
            param = CommonMdl.CreateParamDataTable
            CommonMdl.AddParamDataTable(param, "@BUKKEN_ID", SqlDbType.Int, _bukkenID)
            ' DateTime.Parse uses the current culture. An unparsable string throws before the
            ' query runs, and the empty table created above is then returned.
            CommonMdl.AddParamDataTable(param, "@GYOMU_KIKAN_FROM", SqlDbType.DateTime, DateTime.Parse(_GYOMU_KIKAN_FROM))

            dt = CommonMdl.GetDataTable(strSQL.ToString(), param)

            LOG.Info(mdlCommandTextWithParameters)

        Catch ex As Exception
            ' The message is shown for each failing lookup, so a failure repeated across many
            ' rules shows the message once per rule.
            cMsg.DispMsg("E0028", _strDefaultFormText, "物件所有情報の取得", "", "", "", "")
            LOG.Error(ex.StackTrace)
        End Try

        ' dt is returned on every path, so callers get an empty table rather than Nothing after a
        ' failure.
        Return dt
    End Function
End Class
