' Provides the search side of the notice list form: the user picks a property or an owner as the
' target, moves the monthly or yearly period, and runs a chain of figure loaders whose results
' fill the result panel and two graphs. The target number is resolved to an ID and a name held in
' label controls. The property target ID is then read back by the threshold query, whose columns
' are fed in pairs to the loaders. The graph series fields (valuesA to valuesD, labels, positions)
' are shared with those loaders. On any failure they are reset to twelve zero entries and both
' graphs are redrawn empty. The managed room count is a separate query shown as a formatted label.
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Text
Imports log4net
Imports Newtonsoft.Json

Partial Public Class frmOshiraseList
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Draws the occupancy graph as a stacked bar chart sized to PictureBox2, rendering through a
    ''' PNG file rather than drawing on the control directly.
    ''' </summary>
    Private Sub PaintGraphNyukyo()
        Dim cMsg As New CommonMsg
        Dim classLogger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            plt = New ScottPlot.Plot(PictureBox2.Size.Width, PictureBox2.Size.Height)
            ' The tick scale depends on the scope: with no target the whole portfolio is charted
            ' in steps of 100. A single target uses steps of 10 for yearly totals and steps of 5
            ' for monthly ones. The zoom-in limit stops the axis from being zoomed finer than two
            ' ticks.
            If String.IsNullOrWhiteSpace(txtTAISHO_NO.Text) Then
                yPositions2 = {100, 200, 300, 400, 500, 600, 700, 800, 900, 1000}
                yLabels2 = {"100", "200", "300", "400", "500", "600", "700", "800", "900", "1000"}
                plt.YAxis.SetZoomInLimit(200)
            Else
                If cmbDATE_KBN.Text = "年別" Then
                    yPositions2 = {10, 20, 30, 40, 50, 60}
                    yLabels2 = {"10", "20", "30", "40", "50", "60"}
                    plt.YAxis.SetZoomInLimit(20)
                Else
                    yPositions2 = {5, 10, 15, 20, 25, 30}
                    yLabels2 = {"5", "10", "15", "20", "25", "30"}
                    plt.YAxis.SetZoomInLimit(10)
                End If
            End If

            plt.YAxis.ManualTickPositions(yPositions2, yLabels2)

            ' Monthly labels start at the month after the target date and wrap past December. For
            ' a target in March, intCnt starts at 4, giving 4月 through 12月, then 13 to 15 become
            ' 1月 to 3月: the twelve months ending at the target.
            If cmbDATE_KBN.Text = "月別" Then
                intCnt = Date.Parse(txtTAISHO_DATE.Value).AddMonths(1).Month
                For i = 0 To valuesD.Length - 1
                    If intCnt < 13 Then
                        labels(i) = intCnt & "月"
                    Else
                        labels(i) = intCnt - 12 & "月"
                    End If
                    intCnt += 1
                Next
            ElseIf cmbDATE_KBN.Text = "年別" Then
                ' Yearly labels use the two-digit year after the target minus 12 plus the index.
                ' For a 2024 target, intCnt is 25, giving '13 through '24.
                intCnt = Format(Date.Parse(txtTAISHO_DATE.Value).AddYears(1), "yy")
                For i = 0 To valuesD.Length - 1
                    labels(i) = "'" & intCnt - 12 + i
                Next
            End If

            ' Builds the total per bucket so the series can be drawn as a stack; valuesD2 must
            ' hold at least as many entries as valuesB.
            For i = 0 To valuesB.Length - 1
                valuesD2(i) = valuesC(i) + valuesD(i)
            Next
            ' The total bar is added first and the valuesC bar second, at the same positions, so
            ' the valuesC part covers the bottom of each total. Only the valuesD share stays
            ' visible in salmon above it. Reversing the order would hide the valuesC bars.
            Dim barPlot4 = plt.AddBar(valuesD2)
            barPlot4.FillColor = Color.LightSalmon

            Dim barPlot3 = plt.AddBar(valuesC, positions)
            barPlot3.FillColor = Color.LightSeaGreen

            plt.XTicks(positions, labels)

            ' Pins the y axis at zero so bars are never drawn from a negative baseline.
            plt.SetAxisLimits(yMin:=0)

            ' The figure is written to a fixed file name in the working directory, so every call
            ' overwrites the previous image.
            plt.SaveFig("bar_stacked2.png")
            Using fs As New FileStream("bar_stacked2.png", FileMode.Open, FileAccess.Read)
                Dim oldImage As Image = PictureBox2.Image
                ' The decoded image is copied into a new Bitmap so the picture box does not depend
                ' on the stream or the file, which are released when the Using blocks end.
                Using img As Image = Image.FromStream(fs)
                    PictureBox2.Image = New Bitmap(img)
                End Using
                ' The old image is disposed only after the replacement is assigned, so the control
                ' never holds a disposed bitmap.
                If oldImage IsNot Nothing Then oldImage.Dispose()
            End Using
        Catch ex As Exception
            ' Drawing errors are only logged; the picture box keeps whatever image it had before.
            classLogger.Error(ex.StackTrace)
        End Try
    End Sub

    ''' <summary>
    ''' Changing between property and owner invalidates the typed number and its resolved ID and
    ''' name, because they refer to a different table.
    ''' </summary>
    Private Sub cmbTAISHO_KBN_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbTAISHO_KBN.SelectedIndexChanged
        txtTAISHO_NO.Text = ""
        lblTAISHO_MEI.Text = ""
        lblTAISHO_ID.Text = ""
    End Sub

    ''' <summary>
    ''' Opens the search window matching the target type as an owned, non-modal form and disables
    ''' this form while it is open. The Show flags keep a second copy from opening.
    ''' </summary>
    Private Sub btnTaisho_Mei_Click(sender As Object, e As EventArgs) Handles btnTaisho_Mei.Click
        Call CreateCustomLog(_log4netLogName)
        If cmbTAISHO_KBN.Text = "物件別" Then
            If ShowBukkenKensaku = False Then
                Dim recipient As New frmBukken_kensaku(Me, -1)
                recipient.Owner = Me
                recipient.Show()
                recipient.Activate()
                Me.Enabled = False
            End If
        ElseIf cmbTAISHO_KBN.Text = "家主別" Then
            If ShowOwnerKensaku = False Then
                Dim recipient As New frmYanushiList(Me, 0, -1, -1, False)
                recipient.Owner = Me
                recipient.Show()
                recipient.Activate()
                Me.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' 物件検索を表示済みか否か
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ShowBukkenKensaku() As Boolean
        Get
            Return _ShowBukkenKensaku
        End Get
        Set(value As Boolean)
            _ShowBukkenKensaku = value
        End Set
    End Property

    ''' <summary>
    ''' 家主検索を表示済みか否か
    ''' </summary>
    ''' <remarks></remarks>
    Public Property ShowOwnerKensaku() As Boolean
        Get
            Return _ShowOwnerKensaku
        End Get
        Set(value As Boolean)
            _ShowOwnerKensaku = value
        End Set
    End Property

    ''' <summary>
    ''' Receives a selected property and copies its number, name and ID into the target controls;
    ''' the untyped parameter means the three members are resolved late, at run time.
    ''' </summary>
    Public Sub txtBUKKEN_NO_Edit(sBukkenList)
        txtTAISHO_NO.Text = sBukkenList.BukkenNO
        lblTAISHO_MEI.Text = sBukkenList.BukkenMei
        lblTAISHO_ID.Text = sBukkenList.BukkenId
        Return
    End Sub

    ''' <summary>
    ''' A non-blank number that cannot be resolved shows E0100 naming the table searched and cancels
    ''' validation, so focus stays in the box with its text selected.
    ''' </summary>
    Private Sub txtTAISHO_NO_Validating(sender As Object, e As CancelEventArgs) Handles txtTAISHO_NO.Validating
        Dim cMsg As New CommonMsg
        If Not String.IsNullOrWhiteSpace(txtTAISHO_NO.Text) Then
            If getID() = False Then
                If cmbTAISHO_KBN.Text = "物件別" Then
                    cMsg.DispMsg("E0100", _strDefaultFormText, txtTAISHO_NO.Text, "物件情報", "", "", "")
                ElseIf cmbTAISHO_KBN.Text = "家主別" Then
                    cMsg.DispMsg("E0100", _strDefaultFormText, txtTAISHO_NO.Text, "家主マスタ", "", "", "")
                End If
                txtTAISHO_NO.SelectAll()
                e.Cancel = True
                ' Resets each series to twelve zero values (indices 0 to 11) and redraws both
                ' graphs, so no figures from a previous target remain on screen.
                ReDim valuesA(11)
                ReDim valuesB(11)
                ReDim valuesC(11)
                ReDim valuesD(11)
                PaintGraphChintai()
                PaintGraphNyukyo()
            End If
        Else
            ' A blank number clears the resolved ID and name so later queries do not use a stale
            ' target.
            lblTAISHO_MEI.Text = ""
            lblTAISHO_ID.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Resolves the typed number into lblTAISHO_ID and lblTAISHO_MEI and returns whether a match
    ''' was found; with any other target type it returns False.
    ''' </summary>
    Private Function getID() As Boolean
        Dim cCon As New CommonControl
        If cmbTAISHO_KBN.Text = "物件別" Then
            Dim strRes As String = cCon.GetBukkenNo(CInt(txtTAISHO_NO.Text))
            If String.IsNullOrWhiteSpace(strRes) Then
                lblTAISHO_MEI.Text = ""
                lblTAISHO_ID.Text = ""
                Return False
            Else
                ' The property lookup returns a comma-separated string with the ID first and the
                ' name second, for example "15,Sakura Heights" gives ID 15 and that name.
                Dim aryRes() As String = strRes.Split(","c)
                lblTAISHO_ID.Text = IIf(String.IsNullOrWhiteSpace(aryRes(0)), "", aryRes(0))
                lblTAISHO_MEI.Text = IIf(String.IsNullOrWhiteSpace(aryRes(1)), "", aryRes(1))
                Return True
            End If
        ElseIf cmbTAISHO_KBN.Text = "家主別" Then
            Dim strRes As String = cCon.GetOwnerMei(CInt(txtTAISHO_NO.Text), 0)
            If String.IsNullOrWhiteSpace(strRes) Then
                lblTAISHO_MEI.Text = ""
                lblTAISHO_ID.Text = ""
                Return False
            Else
                ' For owners the lookup returns only the name, so the typed number itself becomes
                ' the ID.
                lblTAISHO_MEI.Text = strRes
                lblTAISHO_ID.Text = txtTAISHO_NO.Text
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Steps the target date back one month or one year to match the period type, then reruns the
    ''' whole search.
    ''' </summary>
    Private Sub btnBefore_Click(sender As Object, e As EventArgs) Handles btnBefore.Click
        If Not String.IsNullOrWhiteSpace(txtTAISHO_DATE.Text) Then
            If cmbDATE_KBN.Text = "月別" Then
                txtTAISHO_DATE.Value = Date.Parse(txtTAISHO_DATE.Value).AddMonths(-1)
            ElseIf cmbDATE_KBN.Text = "年別" Then
                txtTAISHO_DATE.Value = Date.Parse(txtTAISHO_DATE.Value).AddYears(-1)
            End If
            getResult()
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the previous button: steps forward one period and reruns the search.
    ''' </summary>
    Private Sub btnAfter_Click(sender As Object, e As EventArgs) Handles btnAfter.Click
        If Not String.IsNullOrWhiteSpace(txtTAISHO_DATE.Text) Then
            If cmbDATE_KBN.Text = "月別" Then
                txtTAISHO_DATE.Value = Date.Parse(txtTAISHO_DATE.Value).AddMonths(1)
            ElseIf cmbDATE_KBN.Text = "年別" Then
                txtTAISHO_DATE.Value = Date.Parse(txtTAISHO_DATE.Value).AddYears(1)
            End If
            getResult()
        End If

    End Sub

    ''' <summary>
    ''' Switching to monthly keeps the year but sets the month to the current month. Switching to
    ''' yearly fixes the month at 12. Each also changes the picker format and the comparison
    ''' captions.
    ''' </summary>
    Private Sub cmbDATE_KBN_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbDATE_KBN.SelectedIndexChanged
        If cmbDATE_KBN.Text = "月別" Then
            txtTAISHO_DATE.Text = Format(txtTAISHO_DATE.Value, "yyyy") & "/" & Date.Now.Month
            txtTAISHO_DATE.CustomFormat = "yyyy/MM"
            Label1.Text = "前月"
            Label2.Text = "翌月"
            Label19.Text = "前年同月比"
            Label16.Text = "前年同月比"
        ElseIf cmbDATE_KBN.Text = "年別" Then
            txtTAISHO_DATE.Text = Format(txtTAISHO_DATE.Value, "yyyy/12")
            txtTAISHO_DATE.CustomFormat = "yyyy"
            Label1.Text = "前年"
            Label2.Text = "翌年"
            Label19.Text = "前年比"
            Label16.Text = "前年比"
        End If
    End Sub

    ''' <summary>
    ''' Shows the count with thousands separators, for example 1234 becomes "管理戸数： 1,234 件"; the
    ''' value -1 means the count could not be obtained and shows "--".
    ''' </summary>
    Private Sub MngdRoom_Count()
        Dim intRoomCount As Integer = geMngdRoom_Count()
        If intRoomCount <> -1 Then
            lblRoomCount.Text = "管理戸数： " & String.Format("{0:#,0} 件", intRoomCount)
        Else
            lblRoomCount.Text = "管理戸数： --"
        End If
    End Sub

    ''' <summary>
    '''  管理戸数を取得する
    ''' </summary>
    ''' <returns>管理戸数</returns>
    Public Function geMngdRoom_Count() As Integer
        Dim cMsg As New CommonMsg
        Dim classLogger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' -1 is the failure value returned on an empty result or an exception, and MngdRoom_Count
        ' tests for it.
        Dim intRoomCnt As Integer = -1
        Try
            Dim cFormat As New CommonFormat
            Dim sbSQL As New StringBuilder

            'SQL文設定
            sbSQL.Append("SELECT COUNT(*) AS ROOMCNT ")
            ' Counts rooms that are not flagged deleted, whose room class has kind below 3 and is
            ' itself not deleted, and whose ownership end date is empty or not yet past. The date
            ' test compares against today formatted as yyyy/MM/dd.
            sbSQL.Append("  FROM T_ROOM a")
            sbSQL.Append(" WHERE a.ROOM_CLASS_ID IN ")
            sbSQL.Append("   (SELECT ROOM_CLASS_ID FROM M_ROOM_CLASS ")
            sbSQL.Append("    WHERE ROOM_CLASS_KIND < " & 3)
            sbSQL.Append("    AND DFG = " & 0 & ")")
            sbSQL.Append(" AND a.DFG = " & 0)
            sbSQL.Append(" AND (a.OWN_END_DATE IS NULL OR a.OWN_END_DATE >= FORMAT(GETDATE(),'yyyy/MM/dd') )")

            'カーソル砂時計開始
            Cursor.Current = Cursors.WaitCursor

            Dim dtList As DataTable = GetDataTable(sbSQL.ToString())
            classLogger.Info(sbSQL.ToString)
            If dtList.Rows.Count() = 0 Then

                cMsg.DispMsg("E0028", _strDefaultFormText, "管理部屋数の取得", "", "", "", "")
                Return intRoomCnt
            End If
            intRoomCnt = CInt(dtList.Rows(0)("ROOMCNT"))

            'カーソル砂時計終了
            Cursor.Current = Cursors.Default
            Return intRoomCnt
        Catch ex As Exception
            cMsg.DispMsg("E0028", _strDefaultFormText, "管理部屋数の取得", "", "", "", "")
            classLogger.Error(ex.StackTrace)
            'カーソル砂時計終了
            Cursor.Current = Cursors.Default
            Return intRoomCnt
        End Try

    End Function

    ''' <summary>
    ''' The search needs a target date; without one it shows E0002 and puts focus on the date
    ''' picker.
    ''' </summary>
    Public Sub BtnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim cMsg As New CommonMsg
        If String.IsNullOrWhiteSpace(Me.txtTAISHO_DATE.Text) Then
            cMsg.DispMsg("E0002", _strDefaultFormText, "対象日", "", "", "", "")
            Me.txtTAISHO_DATE.Focus()
            Exit Sub
        End If
        getResult()

    End Sub

    ''' <summary>
    ''' Runs the full search: logs the start, fetches the property thresholds when needed, then
    ''' calls each loader in turn.
    ''' </summary>
    Private Sub getResult()
        Dim cMsg As New CommonMsg
        Dim blnRes As Boolean
        Dim aryBukken(9) As String
        Call CreateCustomLog(_log4netLogName)

        ' Nothing is searched unless the start entry is written to the operation log.
        If FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "検索処理開始")) Then
            Try
                '処理分岐
                If cmbTAISHO_KBN.Text = "物件別" And Not String.IsNullOrWhiteSpace(txtTAISHO_NO.Text) Then
                    'アラート値取得
                    aryBukken = getBukkenAlert()
                End If

                'データ取得
                blnRes = Chintai_Shunyu()
                ' Each loader runs only if every earlier one succeeded, so the first failure skips
                ' the rest. The threshold array is passed in pairs: 0/1 empty count, 6/7 unpaid
                ' rent, 2/3 cancel rate and 4/5 empty period. Owner searches leave all slots as
                ' Nothing.
                If blnRes Then blnRes = Nyukyo_Count()
                If blnRes Then blnRes = Yachin_Tanka()
                If blnRes Then blnRes = EmptyRoom_Count(aryBukken(0), aryBukken(1))
                If blnRes Then blnRes = Yachin_Mikaishu(aryBukken(6), aryBukken(7))
                If blnRes Then blnRes = Cancel_Rate(aryBukken(2), aryBukken(3))
                If blnRes Then blnRes = EmptyRoom_Rate()
                If blnRes Then blnRes = EmptyRoom_Kikan(aryBukken(4), aryBukken(5))
                If blnRes Then blnRes = Nyukyo_Kikan()

                ' On failure shows E0022 naming property or owner data, then blanks the display so
                ' partial results from earlier loaders do not remain.
                If Not blnRes Then
                    cMsg.DispMsg("E0022", _strDefaultFormText, IIf(cmbTAISHO_KBN.Text = "物件別", "物件情報", "家主情報"), "", "", "", "")

                    '帳票初期化処理
                    Dim comFnc As New Common
                    ' In the result panel every control whose name contains "lbl" loses its text
                    ' and gets its default white and black colours back.
                    Dim ctrls() As Control = comFnc.GetAllControls(Me.pnlResult)
                    For Each ctrl As Control In ctrls
                        If ctrl.Name.Contains("lbl") Then
                            ctrl.Text = Nothing
                            ctrl.BackColor = Color.White
                            ctrl.ForeColor = Color.Black
                        End If
                    Next

                    ' In the graph container only the text of such controls is cleared; colours
                    ' are left as they are.
                    Dim ctrls2() As Control = comFnc.GetAllControls(Me.scGraph)
                    For Each ctrl As Control In ctrls2
                        If ctrl.Name.Contains("lbl") Then
                            ctrl.Text = Nothing
                        End If
                    Next

                    ReDim valuesA(11)
                    ReDim valuesB(11)
                    ReDim valuesC(11)
                    ReDim valuesD(11)
                    PaintGraphChintai()
                    PaintGraphNyukyo()

                    FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, "表示するデータがありません。"))
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message)
                Dim classLogger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
                classLogger.Error(ex.StackTrace)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' 物件別目標の取得
    ''' </summary>
    ''' <returns>物件別目標値</returns>
    Public Function getBukkenAlert() As String()
        ' Reads the eight threshold columns for the property whose ID is in lblTAISHO_ID.
        Dim cMsg As New CommonMsg
        Dim classLogger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        ' Ten slots are allocated but only indices 0 to 7 are filled, in the column order of the
        ' SELECT, which matches the pairs getResult passes on.
        Dim aryRet(9) As String
        Try
            Dim cFormat As New CommonFormat
            Dim sbSQL As New StringBuilder
            Dim strLog As String

            'SQL文設定
            sbSQL.Append("SELECT EMPTY_COUNT_L, EMPTY_COUNT_H, CANCEL_RATE_L, CANCEL_RATE_H, EMPTY_KIKAN_L, EMPTY_KIKAN_H, YACHIN_MIKAISHU_L, YACHIN_MIKAISHU_H")
            sbSQL.Append("  FROM T_BUKKEN")
            sbSQL.Append(" WHERE BUKKEN_ID = @TAISHO_ID")

            '''動的パラメータ設定処理
            Dim aryParams As DataTable = CreateParamDataTable()
            ' The ID is bound as an integer parameter rather than concatenated into the SQL text.
            AddParamDataTable(aryParams, "@TAISHO_ID", SqlDbType.Int, lblTAISHO_ID.Text)

            'カーソル砂時計開始
            Cursor.Current = Cursors.WaitCursor

            '20230430 戸建・区分で追加 S
            Dim dtList As DataTable = GetDataTable(sbSQL.ToString(), aryParams)
            classLogger.Info(mdlCommandTextWithParameters)
            ' When the property has no row, the method returns Nothing instead of an array.
            If dtList.Rows.Count() = 0 Then
                aryRet = Nothing
            Else
                Dim i As Integer
                For i = 0 To 7
                    aryRet(i) = dtList.Rows(0)(i).ToString
                Next
            End If

            '20230430 戸建・区分で追加 E
            strLog = dtList.Rows.Count & "件取得"
            ' If the row count cannot be written to the operation log, the values already read are
            ' returned at once.
            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, strLog)) Then
                Return aryRet
            End If

            'カーソル砂時計終了
            Cursor.Current = Cursors.Default

            Return aryRet

        Catch ex As Exception
            ' On an exception, E0028 is shown and any slots filled before the failure are
            ' returned.
            cMsg.DispMsg("E0028", _strDefaultFormText, "物件別目標の取得", "", "", "", "")
            classLogger.Error(ex.StackTrace)
            'カーソル砂時計終了
            Cursor.Current = Cursors.Default
            Return aryRet
        End Try
    End Function

End Class
