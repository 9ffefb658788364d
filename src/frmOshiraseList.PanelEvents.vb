' Computes two dashboard figures and opens detail forms from this form's panels and labels.
' getEmptyRoom_Kikan averages the months between each room's cancellation and its next contract
' start, over a monthly or yearly window, and returns -1 when anything throws. Nyukyo_Kikan turns
' the shared fields cancelRate and emptyKikan into a years-and-months label, so those fields must
' be set before it runs. The double-click handlers disable this form while a child form is open,
' and blnFirst controls whether resizing the picture boxes redraws their graphs.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Text
Imports log4net
Imports ScottPlot
Imports ScottPlot.Drawing
Imports ScottPlot.Plottable

Partial Public Class frmOshiraseList
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' kbn picks a filter by property or by owner, and Tdate picks monthly or yearly mode. An empty
    ''' result returns 0 rather than -1, so a caller can tell no data apart from a failure.
    ''' </summary>
    Public Function getEmptyRoom_Kikan(ByVal kbn As String, ByVal Tdate As String) As Integer
        Dim msg As New CommonMsg
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' This stays -1 if an exception is thrown before either assignment below.
        getEmptyRoom_Kikan = -1
        Try
            Dim cm As New CommonFormat
            Dim sql As New StringBuilder
            Dim operationText As String
            Dim dateFrom As String = Nothing
            Dim dateTo As String = Nothing


            sql.Append("SELECT ")
            sql.Append("  SUB.BUKKEN_ID, ")
            sql.Append("  SUB.ROOM_ID, ")
            sql.Append("  TR.OWNER_ID, ")
            sql.Append("  CANCEL_DATE,KEIYAKU_KIKAN_FROM, ")
            ' DATEDIFF(MONTH) counts calendar month boundaries crossed, so a cancellation on
            ' 2023/01/31 followed by a start on 2023/02/01 counts as 1.
            sql.Append("  DATEDIFF(MONTH, CANCEL_DATE, KEIYAKU_KIKAN_FROM) AS EMPTY ")
            sql.Append("FROM ")
            sql.Append("  ( ")
            sql.Append("  SELECT ")
            sql.Append("    TC.CANCEL_DATE,  ")
            sql.Append("    TC.BUKKEN_ID,  ")
            sql.Append("    TC.ROOM_ID, ")
            ' Per cancellation, the earliest contract on the same room that starts after the
            ' cancel date is the next tenancy. The inner join drops rooms with no later contract.
            sql.Append("    MIN(TK.KEIYAKU_KIKAN_FROM) AS KEIYAKU_KIKAN_FROM ")
            sql.Append("  FROM ")
            sql.Append("    T_KEIYAKU_CANCEL TC ")
            sql.Append("    INNER JOIN T_KEIYAKU TK ON TC.BUKKEN_ID=TK.BUKKEN_ID  ")
            sql.Append("        AND TC.ROOM_ID = TK.ROOM_ID ")
            sql.Append("        AND TC.CANCEL_DATE < TK.KEIYAKU_KIKAN_FROM ")
            sql.Append("  WHERE ")
            If Tdate = "月別" Then
                ' Zero-padded 'yyyy/MM' strings compare in the same order as the dates, so string
                ' comparison works as a date bound.
                sql.Append("      FORMAT(CANCEL_DATE,'yyyy/MM') <= @TAISHO_DATE ")
            ElseIf Tdate = "年別" Then
                ' In yearly mode the cancellation upper bound is December of the selected year.
                dateTo = Format(txtTAISHO_DATE.Value, "yyyy/12")
                sql.Append("      FORMAT(CANCEL_DATE,'yyyy/MM') <= @TAISHO_DATE_TO")
            End If
            sql.Append("  GROUP BY  TC.BUKKEN_ID, TC.ROOM_ID,TC.CANCEL_DATE ")
            sql.Append("  ) SUB ")
            sql.Append("  INNER JOIN T_ROOM TR ON SUB.BUKKEN_ID=TR.BUKKEN_ID AND SUB.ROOM_ID = TR.ROOM_ID ")
            ' Only rooms whose class has ROOM_CLASS_KIND below 3 and DFG of 0 are counted.
            sql.Append("                      AND TR.ROOM_CLASS_ID IN  (SELECT ROOM_CLASS_ID FROM M_ROOM_CLASS WHERE ROOM_CLASS_KIND < 3 AND DFG = 0) ")
            sql.Append("WHERE ")
            If Tdate = "月別" Then
                ' The monthly window covers 12 months ending at the selected month, so 2024/03
                ' gives 2023/04 through 2024/03 inclusive.
                dateFrom = Format(Date.Parse(txtTAISHO_DATE.Value).AddMonths(-11), "yyyy/MM")
                sql.Append("    FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM') <= @TAISHO_DATE AND FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM') >= @TAISHO_DATE_FROM")
            ElseIf Tdate = "年別" Then
                dateTo = Format(txtTAISHO_DATE.Value, "yyyy/12")
                ' The yearly window is January through December of the selected year, filtered on
                ' the new contract's start month.
                dateFrom = Format(txtTAISHO_DATE.Value, "yyyy/01")
                sql.Append("    FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM') <= @TAISHO_DATE_TO AND FORMAT(KEIYAKU_KIKAN_FROM,'yyyy/MM') >= @TAISHO_DATE_FROM")
            End If
            ' A blank number box adds no filter, so every matching room is averaged.
            If kbn = "物件別" And Not String.IsNullOrWhiteSpace(txtTAISHO_NO.Text) Then
                sql.Append("   AND SUB.BUKKEN_ID = @TAISHO_ID")
            ElseIf kbn = "家主別" And Not String.IsNullOrWhiteSpace(txtTAISHO_NO.Text) Then
                sql.Append("   AND TR.OWNER_ID = @TAISHO_ID")
            End If

            Dim dt As DataTable = CreateParamDataTable()
            ' The ID comes from the label, not the text box, and is only sent when the box has
            ' text.
            If Not String.IsNullOrWhiteSpace(txtTAISHO_NO.Text) Then
                AddParamDataTable(dt, "@TAISHO_ID", SqlDbType.Int, lblTAISHO_ID.Text)
            End If
            ' @TAISHO_DATE is always added, even though the yearly query does not reference it.
            AddParamDataTable(dt, "@TAISHO_DATE", SqlDbType.VarChar, Format(txtTAISHO_DATE.Value, "yyyy/MM"))
            ' dateTo and dateFrom are only set inside the mode branches, so these parameters are
            ' added only when the SQL uses them.
            If dateTo IsNot Nothing Then
                AddParamDataTable(dt, "@TAISHO_DATE_TO", SqlDbType.VarChar, dateTo)
            End If
            If dateFrom IsNot Nothing Then
                AddParamDataTable(dt, "@TAISHO_DATE_FROM", SqlDbType.VarChar, dateFrom)
            End If

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            '数値取得
            Dim dt1 As DataTable = GetDataTable(sql.ToString, dt)
            log.Info(mdlCommandTextWithParameters)

            If dt1.Rows.Count = 0 Then
                getEmptyRoom_Kikan = 0
            Else
                ' The slash divides as floating point, so Math.Round sees the fraction and rounds
                ' to whole months: 26 months over 3 rows gives 9, and 17 over 2 gives 9, not 8.
                getEmptyRoom_Kikan = Math.Round(dt1.Compute("Sum(EMPTY)", Nothing) / dt1.Rows.Count, 0, MidpointRounding.AwayFromZero)
            End If

            ' The operation log records the row count, for example "3件取得".
            operationText = dt1.Rows.Count & "件取得"
            '操作ログ出力
            If Not FuncOperationLog(CreateOperationLog(0, _strDefaultFormText, operationText)) Then
                Exit Function
            End If

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        Catch ex As Exception
            msg.DispMsg("E0028", _strDefaultFormText, "平均空室期間の取得", "", "", "", "")
            log.Error(ex.StackTrace)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Exit Function
        End Try

    End Function

    Private Function Nyukyo_Kikan() As Boolean
        Dim msg As New CommonMsg
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try

            ' A zero rate would divide by zero, so "-" is shown instead.
            If cancelRate = 0 Then
                lblNyukyo_Kikan.Text = "-"
            Else
                Dim nyukyo As Integer = Math.Round(100 / cancelRate * 12 - emptyKikan, 0, MidpointRounding.AwayFromZero)
                lblNyukyo_Kikan.Text = (nyukyo \ 12) & "年" & (nyukyo Mod 12) & "ヶ月"
            End If

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Return True
        Catch ex As Exception
            msg.DispMsg("E0028", _strDefaultFormText, "平均入居期間の取得", "", "", "", "")
            log.Error(ex.StackTrace)
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            Return False
        End Try
    End Function
    ''' <summary>
    ''' This re-enables _frm, which the opener disabled, before closing.
    ''' </summary>
    Private Sub BtnEnd_Click(sender As System.Object, e As System.EventArgs) Handles btnEnd.Click
        _frm.Enabled = True
        Me.Close()
    End Sub
    ''' <summary>
    ''' Clearing blnFirst stops the SizeChanged handlers from redrawing graphs during teardown.
    ''' </summary>
    Private Sub FrmOshiraseList_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        blnFirst = False
        Me.Close()
    End Sub
    ''' <summary>
    ''' Redrawing waits until blnFirst is True.
    ''' </summary>
    Private Sub pictureBox1_SizeChanged(sender As Object, e As EventArgs) Handles pictureBox1.SizeChanged
        If blnFirst = True Then
            PaintGraphChintai()
        End If
    End Sub
    Private Sub PictureBox2_SizeChanged(sender As Object, e As EventArgs) Handles PictureBox2.SizeChanged
        If blnFirst = True Then
            PaintGraphNyukyo()
        End If
    End Sub
    '賃貸収入額情報のダブルクリック
    Private Sub pnlChintai_Shunyu_DoubleClick(sender As Object, e As EventArgs) Handles pictureBox1.DoubleClick, Label3.DoubleClick, Label19.DoubleClick, Label21.DoubleClick, Label23.DoubleClick, pnlChintai_Shunyu.DoubleClick, lblMonth_Shunyu.DoubleClick, lblYear_Shunyu.DoubleClick, lblShunyu_Gaku.DoubleClick
        ' Each detail opener passes Me and disables this form, so only the child stays
        ' interactive.
        Dim nextForm As New frmNyukinJokyo(Me, 0) With {.Owner = Me}
        nextForm.Show()
        Me.Enabled = False
    End Sub
    '入居情報のダブルクリック
    Private Sub pnlNyukyo_Count_DoubleClick(sender As Object, e As EventArgs) Handles PictureBox2.DoubleClick, Label4.DoubleClick, Label12.DoubleClick, Label14.DoubleClick, Label16.DoubleClick, lblMonth_Nyukyo.DoubleClick, lblYear_Nyukyo.DoubleClick, lblNyukyo_Count.DoubleClick, pnlNyukyo_Count.DoubleClick
        ' The occupancy panel opens the same sub-form as the rent-average labels.
        lblYachin_Tanka_DoubleClick(sender, e)
    End Sub
    '未納賃料額のダブルクリック
    Private Sub lblYachin_Mikaishu_DoubleClick(sender As Object, e As EventArgs) Handles lblYachin_Mikaishu.DoubleClick
        Dim nextForm As New frmMinyuikinList(Me, 0) With {.Owner = Me}
        nextForm.Show()
        Me.Enabled = False
    End Sub
    '解約情報のダブルクリック
    Private Sub lblCancel_Rate_DoubleClick(sender As Object, e As EventArgs) Handles lblCancel_Rate.DoubleClick
        Dim nextForm As New frmKeiyakuList(Me, 2) With {.Owner = Me}
        nextForm.Show()
        Me.Enabled = False
    End Sub
    '賃料平均確認
    Private Sub lblYachin_Tanka_DoubleClick(sender As Object, e As EventArgs) Handles lblEmptyRoom_Count.DoubleClick, lblNyukyo_Kikan.DoubleClick, lblYachin_Tanka.DoubleClick
        ' The ID label and the date text are passed exactly as they are displayed.
        Dim nextForm As New frmOshiraseList_Sub(Me, Me.lblTAISHO_ID.Text, Me.txtTAISHO_DATE.Text) With {.Owner = Me}
        nextForm.Show()
        Me.Enabled = False
    End Sub
    Private Sub txtTAISHO_DATE_Validating(sender As Object, e As CancelEventArgs) Handles txtTAISHO_DATE.Validating
        ' In yearly mode the date is snapped to December of its year, matching the December upper
        ' bound used by the yearly query.
        If Me.cmbDATE_KBN.Text = "年別" Then
            txtTAISHO_DATE.Value = Format(txtTAISHO_DATE.Value, "yyyy/12")
        End If
    End Sub

End Class
