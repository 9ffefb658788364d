' Loads the deposit-item links for the two deposit grids and maps the setting codes 1 to 6, 8 and
' 9 to tab pages and their grids. GetAssociate reads every item of one class code and fills the
' _lstAssociateClassKbn field for the chosen grid. It then calls DispAssociate once per item.
' DispAssociate runs a four-part query and writes one grid row. SetTargetDgv, GetTabSetteiKbn and
' SetTargetIndex repeat the same code-to-tab mapping, and setReDispData reloads the screen through
' SetDisp before it selects a tab. Failures show a message through comMsg, log the stack trace and
' return False or a default value.
Imports log4net
Imports System.Text
Partial Public Class frmNyukinItemList
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when the query found at least one item and every item was written to the
    ''' grid by DispAssociate.
    ''' </summary>
    Private Function GetAssociate(ByVal pClassKbn As Integer) As Boolean
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        CreateCustomLog(_log4netLogName)
        Try
            Dim sql As New StringBuilder()
            Dim cmdDB As New DataTable()
            Dim dt As New DataTable()
            Dim dr As DataRow
            Dim targetDgv As DataGridView
            Dim associateName As String
            Dim lstAssociateClassKbnAll As New List(Of Integer)

            'SQLの設定
            ' SELECT STATEMENT
            sql.Append("SELECT a.NYUKIN_ITEM, a.NYUKIN_ITEM_MEI ")
            ' FROM
            sql.Append(" FROM M_NYUKIN_ITEM a ")
            ' WHERE
            sql.Append("WHERE a.DFG = 0")
            ' The class code is sent as a parameter, so pClassKbn never becomes part of the SQL
            ' text.
            sql.Append("  AND a.CLASS_KBN = @CLASS_KBN")

            ' The wait cursor is restored in the Finally block, so this also happens on the early
            ' returns and after an exception.
            Cursor.Current = Cursors.WaitCursor

            'パラメータの設定
            cmdDB = CreateParamDataTable()
            AddParamDataTable(cmdDB, "@CLASS_KBN", SqlDbType.SmallInt, pClassKbn)

            'SQL実行
            dt = GetDataTable(sql.ToString(), cmdDB)
            log.Info(mdlCommandTextWithParameters)

            '取得件数が0件の場合エラーメッセージを表示
            If dt.Rows.Count = 0 Then
                ' With no items the grid is not cleared, so it keeps the rows it had before.
                comMsg.DispMsg("E0022", _strDefaultFormText, "敷金・保証金関連付け情報", "", "", "", "")
                Return False
            End If

            ' Only 200 selects the Shikikin grid; any other value, whatever it is, falls to the
            ' Hoshokin grid. The suffix "S" or "H" is appended to column names, so for example
            ' "colKeiyaku_" becomes "colKeiyaku_S".
            If pClassKbn.Equals(200) Then
                _lstAssociateClassKbn = GetAssociateClassKbnShikikin()
                targetDgv = dgvShikikin
                associateName = "S"
            Else
                _lstAssociateClassKbn = GetAssociateClassKbnHoshokin()
                targetDgv = dgvHoshokin
                associateName = "H"
            End If

            ' GetUpperBound(0) means the source is an array; its items are copied in order into a
            ' List so that DispAssociate can index them.
            For i As Integer = 0 To _lstAssociateClassKbn.GetUpperBound(0)
                lstAssociateClassKbnAll.Add(_lstAssociateClassKbn(i))
            Next

            'データグリッドビューの初期化
            targetDgv.Rows.Clear()
            ' One grid row is added per item; the first failure returns False and leaves the rows
            ' added so far in the grid.
            For i As Integer = 0 To dt.Rows.Count - 1
                dr = dt.Rows(i)
                ' FncConvZeno turns a null item number into 0, while CStr on a null name throws
                ' and lands in the Catch below.
                If Not DispAssociate(FncConvZeno(dr("NYUKIN_ITEM")), CStr(dr("NYUKIN_ITEM_MEI")), targetDgv, associateName, lstAssociateClassKbnAll) Then
                    'エラー
                    Return False
                End If
            Next

            Return True
        Catch oExcept As Exception
            '取得に失敗した場合エラーメッセージを表示し、処理終了
            comMsg.DispMsg("E0028", _strDefaultFormText, "敷金・保証金関連付け情報の取得", "", "", "", "")
            ' Only the stack trace is logged, not the exception message.
            log.Error(oExcept.StackTrace)
            Return False
        Finally
            Cursor.Current = Cursors.Default
        End Try

    End Function

    ''' <summary>
    ''' Adds one row to pTargetDgv for the item pNyukinItemKeiyaku and fills its four link columns.
    ''' Only entries 1 to 4 of pLstCassKbn are read and entry 0 is ignored, so a list with fewer
    ''' than five entries throws and returns False.
    ''' </summary>
    Private Function DispAssociate(ByVal pNyukinItemKeiyaku As Integer, ByVal pNyukinItemMei As String, ByVal pTargetDgv As DataGridView, ByVal pColAssociateName As String, ByVal pLstCassKbn As List(Of Integer)) As Boolean
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            Dim sql As New StringBuilder()
            Dim cmdDB As New DataTable()
            Dim dt As New DataTable()
            Dim dr As DataRow

            'SQLの設定
            ' SELECT STATEMENT
            sql.Append("SELECT a.CLASS_KBN, a.NYUKIN_ITEM_MEI FROM M_NYUKIN_ITEM a WHERE a.NYUKIN_ITEM_KEIYAKU = @NYUKIN_ITEM_KEIYAKU AND a.CLASS_KBN = @CLASS_KBN_1 AND a.DFG = 0 ")
            ' UNION also removes duplicate rows. Each part matches one class code, so each result
            ' row can be sent to a column by its CLASS_KBN.
            sql.Append("UNION ")
            sql.Append("SELECT a.CLASS_KBN, a.NYUKIN_ITEM_MEI FROM M_NYUKIN_ITEM a WHERE a.NYUKIN_ITEM_KEIYAKU = @NYUKIN_ITEM_KEIYAKU AND a.CLASS_KBN = @CLASS_KBN_2 AND a.DFG = 0 ")
            sql.Append("UNION ")
            sql.Append("SELECT a.CLASS_KBN, a.NYUKIN_ITEM_MEI FROM M_NYUKIN_ITEM a WHERE a.NYUKIN_ITEM_KEIYAKU = @NYUKIN_ITEM_KEIYAKU AND a.CLASS_KBN = @CLASS_KBN_3 AND a.DFG = 0 ")
            sql.Append("UNION ")
            sql.Append("SELECT a.CLASS_KBN, a.NYUKIN_ITEM_MEI FROM M_NYUKIN_ITEM a WHERE a.NYUKIN_ITEM_KEIYAKU = @NYUKIN_ITEM_KEIYAKU AND a.CLASS_KBN = @CLASS_KBN_4 AND a.DFG = 0 ")

            'パラメータの設定
            cmdDB = CreateParamDataTable()
            AddParamDataTable(cmdDB, "@NYUKIN_ITEM_KEIYAKU", SqlDbType.SmallInt, pNyukinItemKeiyaku)
            ' Entries 1 to 4 feed the columns Keiyaku, Update, Return and Cancel, in that order.
            AddParamDataTable(cmdDB, "@CLASS_KBN_1", SqlDbType.SmallInt, pLstCassKbn(1))
            AddParamDataTable(cmdDB, "@CLASS_KBN_2", SqlDbType.SmallInt, pLstCassKbn(2))
            AddParamDataTable(cmdDB, "@CLASS_KBN_3", SqlDbType.SmallInt, pLstCassKbn(3))
            AddParamDataTable(cmdDB, "@CLASS_KBN_4", SqlDbType.SmallInt, pLstCassKbn(4))

            'SQL実行
            dt = GetDataTable(sql.ToString(), cmdDB)
            log.Info(mdlCommandTextWithParameters)

            ' The new row is always last, so it is addressed by Count - 1.
            pTargetDgv.Rows.Add()
            With pTargetDgv.Rows(pTargetDgv.Rows.Count - 1)
                .Cells("colAssociateNyukinItem_" & pColAssociateName).Value = pNyukinItemKeiyaku
                .Cells("colAssociateKeiyaku_" & pColAssociateName).Value = pNyukinItemMei
                ' The grey background marks the linked item's own name, apart from the four
                ' looked-up names.
                .Cells("colAssociateKeiyaku_" & pColAssociateName).Style.BackColor = Color.LightGray
                If dt.Rows.Count > 0 Then
                    Dim strCellValue As String
                    For i As Integer = 0 To dt.Rows.Count - 1
                        dr = dt.Rows(i)
                        strCellValue = com.FncConvEmpty(dr("NYUKIN_ITEM_MEI"))
                        ' Select Case takes the first Case that matches. If two list entries hold
                        ' the same code, only the earlier column gets the value. If one code
                        ' returns several names, each one overwrites the last, so the last row
                        ' read is kept.
                        Select Case FncConvZeno(dr("CLASS_KBN"))
                            Case pLstCassKbn(1)
                                .Cells("colKeiyaku_" & pColAssociateName).Value = strCellValue
                            Case pLstCassKbn(2)
                                .Cells("colUpdate_" & pColAssociateName).Value = strCellValue
                            Case pLstCassKbn(3)
                                .Cells("colReturn_" & pColAssociateName).Value = strCellValue
                            Case pLstCassKbn(4)
                                .Cells("colCancel_" & pColAssociateName).Value = strCellValue
                        End Select
                    Next
                Else
                    ' With no matches all four columns are set to empty strings instead of being
                    ' left null.
                    .Cells("colKeiyaku_" & pColAssociateName).Value = ""
                    .Cells("colUpdate_" & pColAssociateName).Value = ""
                    .Cells("colReturn_" & pColAssociateName).Value = ""
                    .Cells("colCancel_" & pColAssociateName).Value = ""
                End If
            End With

            'データグリッドビューの選択を解除する
            pTargetDgv.ClearSelection()

            Return True
        Catch oExcept As Exception
            '取得に失敗した場合エラーメッセージを表示し、処理終了
            comMsg.DispMsg("E0028", _strDefaultFormText, "敷金関連付け一覧の表示", "", "", "", "")
            log.Error(oExcept.StackTrace)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 設定区分に紐づくdatagridview取得
    ''' </summary>
    ''' <param name="pSetteiKbn">設定区分</param>
    ''' <returns>対象データグリッドビュー</returns>
    ''' <remarks></remarks>
    Private Function SetTargetDgv(ByVal pSetteiKbn As Integer) As DataGridView
        ' Any code that is not mapped, such as 0 or 7, returns the new DataGridView created here,
        ' which is not on the form, rather than Nothing.
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim targetDgv As New DataGridView
        Try
            Select Case pSetteiKbn
                Case 1
                    targetDgv = Me.dgvNormal
                Case 2
                    targetDgv = Me.dgvKeiyaku
                Case 3
                    targetDgv = Me.dgvUpdate
                Case 4
                    targetDgv = Me.dgvKaiyaku
                Case 5
                    targetDgv = Me.dgvVariableCost
                Case 6
                    targetDgv = Me.dgvOtherSeikyu
                Case 8
                    targetDgv = Me.dgvPayment
                Case 9
                    targetDgv = Me.dgvDeductCost
            End Select
        Catch oExcept As Exception
            comMsg.DispMsg("E0028", _strDefaultFormText, "設定区分に紐づくタブの一覧の設定", "", "", "", "")
            log.Error(oExcept.StackTrace)
        End Try
        Return targetDgv
    End Function

    ''' <summary>
    ''' 選択されているタブに紐づく設定区分を取得
    ''' </summary>
    ''' <returns>設定区分</returns>
    ''' <remarks></remarks>
    Private Function GetTabSetteiKbn() As Integer
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        'デフォルトは判定できないもの
        Dim setteiKbn As Integer = -1
        Try
            ' SelectedIndex is a position in the tab strip, and each tab page's TabIndex is
            ' compared with it. The match only works while each page's TabIndex equals its
            ' position. A tab with no match, such as the association tab, gives -1.
            Dim selectedTabIndex As Integer = Me.tabMain.SelectedIndex

            Select Case selectedTabIndex
                Case Me.tabNormal.TabIndex
                    setteiKbn = 1
                Case Me.tabKeiyaku.TabIndex
                    setteiKbn = 2
                Case Me.tabUpdate.TabIndex
                    setteiKbn = 3
                Case Me.tabKaiyaku.TabIndex
                    setteiKbn = 4
                Case Me.tabVariableCost.TabIndex
                    setteiKbn = 5
                Case Me.tabOtherSeikyu.TabIndex
                    setteiKbn = 6
                Case Me.tabPayment.TabIndex
                    setteiKbn = 8
                Case Me.tabDeductCost.TabIndex
                    setteiKbn = 9
            End Select
            Return setteiKbn
        Catch oExcept As Exception
            ' After an exception the function reaches End Function without a Return, so the caller
            ' receives 0 rather than -1.
            comMsg.DispMsg("E0028", _strDefaultFormText, "選択されているタブの設定区分の取得", "", "", "", "")
            log.Error(oExcept.StackTrace)
        End Try
    End Function

    ''' <summary>
    ''' 設定区分に紐づくタブインデックスの設定
    ''' </summary>
    ''' <param name="pSetteiKbn">設定区分</param>
    ''' <returns>タブインデックス</returns>
    ''' <remarks></remarks>
    Private Function SetTargetIndex(ByVal pSetteiKbn As Integer) As Integer
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' The index stays 0 for any code with no mapping or after an exception, so the first tab
        ' is chosen.
        Dim targetTabIndex As Integer
        Try
            Select Case pSetteiKbn
                Case 1
                    targetTabIndex = Me.tabNormal.TabIndex
                Case 2
                    targetTabIndex = Me.tabKeiyaku.TabIndex
                Case 3
                    targetTabIndex = Me.tabUpdate.TabIndex
                Case 4
                    targetTabIndex = Me.tabKaiyaku.TabIndex
                Case 5
                    targetTabIndex = Me.tabVariableCost.TabIndex
                Case 6
                    targetTabIndex = Me.tabOtherSeikyu.TabIndex
                Case 8
                    targetTabIndex = Me.tabPayment.TabIndex
                Case 9
                    targetTabIndex = Me.tabDeductCost.TabIndex
            End Select
        Catch oExcept As Exception
            comMsg.DispMsg("E0028", _strDefaultFormText, "設定区分に紐づくタブインデックスの設定", "", "", "", "")
            log.Error(oExcept.StackTrace)
        End Try

        Return targetTabIndex
    End Function

    ''' <summary>
    ''' 値を数値に変換（NULL・空白は0）
    ''' </summary>
    ''' <param name="pVal">変換したい値</param>
    ''' <returns>数値</returns>
    ''' <remarks></remarks>
    Private Function FncConvZeno(ByVal pVal As Object) As Integer
        ' Returns 0 for DBNull, Nothing or blank input. Any other value is turned into a string
        ' and parsed, so a database value 3 becomes "3" and then 3. Text that is not a number
        ' throws a FormatException, and the calling method's Catch handles it.
        If pVal Is DBNull.Value Then
            pVal = 0
        End If
        If IsNothing(pVal) Then
            pVal = 0
        End If
        If String.IsNullOrWhiteSpace(pVal) Then
            pVal = 0
        End If
        Return Integer.Parse(pVal)
    End Function

    ''' <summary>
    ''' 再表示処理（入金項目追加・変更・削除・一覧へ表示変更から呼び出し）
    ''' </summary>
    ''' <param name="pSetteiKbn">設定区分</param>
    ''' <returns>判定結果</returns>
    ''' <remarks></remarks>
    Public Function setReDispData(ByVal pSetteiKbn As Integer) As Boolean
        ' データの再表示
        Dim result As Boolean = Me.SetDisp()

        ' 正常に再表示された場合
        If result Then
            ' 設定区分が1未満の場合
            If (pSetteiKbn < 1) Then
                ' 「関連付け」タブを表示
                Me.tabMain.SelectedIndex = Me.tabAssociate.TabIndex
            Else
                '選択すべきタブへ移動
                Me.tabMain.SelectedIndex = SetTargetIndex(pSetteiKbn)
            End If
        End If

        ' The tab changes only when SetDisp succeeds. A code below 1 opens the association tab. A
        ' code of 1 or more with no mapping, such as 7, makes SetTargetIndex return 0, so the
        ' first tab is selected.
        Return result
    End Function

End Class
