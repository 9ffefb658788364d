' Builds the notice list form, a window that sets up its input controls and draws a twelve-slot
' rental income bar chart into a picture box. On load it wires key handlers, logs the start, fills
' both combo boxes before resetting them, sets the target date and paints the charts. It then
' reads two required app settings and closes the form if either is missing. The chart method picks
' a Y-axis scale from the inputs, builds month or year labels from the target date, and stacks two
' series. It renders the plot to a PNG file and loads that file back into the picture box.
Imports System.IO
Imports log4net

Partial Public Class frmOshiraseList
    Inherits System.Windows.Forms.Form

    Private ReadOnly _log4netLogName As String = "お知らせ一覧"  'log4net出力名

    Private _ShowBukkenKensaku As Boolean = False
    Private _ShowOwnerKensaku As Boolean = False

    'メッセージ引数
    Private _strMsgValue As String = "システム管理者にお問い合わせください"

    ''' <summary>
    ''' Each `New Double(11)` array has twelve elements, one per chart slot, matching the twelve
    ''' positions 0 to 11.
    ''' </summary>
    Private valuesA As Double() = New Double(11) {}
    Private valuesB As Double() = New Double(11) {}
    Private valuesC As Double() = New Double(11) {}
    Private valuesD As Double() = New Double(11) {}
    Private positions As Double() = New Double(11) {0, 1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11}
    Private labels As String() = New String(11) {}
    ''' <summary>
    ''' Field initializers run in declaration order, so valuesB already exists here and its length
    ''' sizes this array.
    ''' </summary>
    Private valuesB2 As Double() = New Double(valuesB.Length - 1) {}
    Private valuesD2 As Double() = New Double(valuesD.Length - 1) {}
    ''' <summary>
    ''' Set to True only at the end of the load sequence, after the first charts are drawn.
    ''' </summary>
    Private blnFirst As Boolean = False
    Public Sub New(ByVal frmOya As Form)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Me._frm = frmOya

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        '基底フォームのテキスト格納
        Me._strDefaultFormText = Me.Text
    End Sub
#Region "フォームロード時実行処理"
    Private Sub FrmOshiraseList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'フォームの開始位置
        Me.Top = 1
        Me.Left = 1

        Me.KeyPreview = True
        ' KeyPreview lets the form see key presses before the focused control, so this handler can
        ' turn Enter into focus movement.
        AddHandler MyBase.KeyDown, AddressOf FrmOshiraseList_KeyDown

        ''空白埋め、ファンクションキー抑止
        Dim c As Control
        For Each c In Me.Controls
            If TypeOf c Is TextBox Then
                ' TextBoxes with IME disabled get numeric-only key filtering, and every other
                ' TextBox gets the general handler.
                If DirectCast(c, TextBox).ImeMode = ImeMode.Disable Then
                    AddHandler DirectCast(c, TextBox).KeyPress, AddressOf Me.NumericText_KeyPress
                Else
                    AddHandler DirectCast(c, TextBox).KeyPress, AddressOf Me.TextBox_KeyPress
                End If
            End If
        Next

        CreateCustomLog(_log4netLogName)
        '操作ログ出力
        If (FuncOperationLog(CreateOperationLog(0, Me._strDefaultFormText, "処理開始"))) = False Then
            ' If the operation log cannot be written, loading stops here, leaving the controls
            ' uncleared and no chart drawn.
            Exit Sub
        End If

        ' Must run before the clearing loop, because setting SelectedIndex to 0 on an empty
        ' ComboBox would throw.
        setCmb()

        '項目クリア
        Dim com2 As New Common
        'すべてのコントロール
        For Each ctrl As Control In com2.GetAllControls(Me)
            If ctrl.Name.Contains("lbl") Or ctrl.Name.Contains("txt") Then
                ctrl.Text = Nothing
            ElseIf ctrl.Name.Contains("cmb") Then
                ' After setCmb, index 0 selects the first entry, so the defaults are per-property
                ' (物件別) and monthly (月別).
                DirectCast(ctrl, System.Windows.Forms.ComboBox).SelectedIndex = 0
                ctrl.Controls.Clear()
            End If
        Next

        '対象日
        Me.txtTAISHO_DATE.Value = DateTime.Now

        '賃貸収入増減推移
        PaintGraphChintai()
        '入居率推移
        PaintGraphNyukyo()
        'フォームロード終了
        Me.blnFirst = True

        Dim cm As New CommonMsg
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        '設定ファイルから賃料収入_入金項目を取得
        Me.strNyukinItemS = System.Configuration.ConfigurationManager.AppSettings.Get("Nyukin_Item_Shunyu")
        ' Both settings are checked only after the charts are painted, and a missing or empty
        ' value shows message E0112, logs, and closes the form.
        If String.IsNullOrEmpty(Me.strNyukinItemS) Then
            cm.DispMsg("E0112", Me._strDefaultFormText, "設定ファイルの[お知らせ一覧 賃貸収入入金項目] の取得", Me._strMsgValue, "", "", "")
            log.Error("お知らせ一覧 賃貸収入入金項目の設定もれ")
            Me.Close()
            Exit Sub
        End If

        '設定ファイルから家賃単価_入金項目を取得
        Me.strNyukinItemT = System.Configuration.ConfigurationManager.AppSettings.Get("Nyukin_Item_Tanka")
        If String.IsNullOrEmpty(Me.strNyukinItemT) Then
            cm.DispMsg("E0112", Me._strDefaultFormText, "設定ファイルの[お知らせ一覧 家賃単価入金項目] の取得", Me._strMsgValue, "", "", "")
            log.Error("お知らせ一覧 家賃単価入金項目の設定もれ")
            Me.Close()
            Exit Sub
        End If
        '物件件数取得
        Call MngdRoom_Count()
    End Sub
    Private Sub FrmOshiraseList_KeyDown(ByVal sender As Object,
                             ByVal e As System.Windows.Forms.KeyEventArgs)
        'TextBox内ではエンターキーで次のコントロールに移動しない
        Dim ActiveCon As Control
        ActiveCon = Me.ActiveControl
        Dim strActiveCon As String = ""
        If (Not (ActiveCon) Is Nothing) Then
            strActiveCon = ActiveCon.ToString()
        End If

        ' Grid controls keep their own Enter behaviour. Elsewhere, Enter moves focus forward and
        ' Shift+Enter moves it backward.
        If strActiveCon.Contains("DataGridView") Or strActiveCon.Contains("dgv") Then
        Else
            ''ENTER押下時
            If e.KeyCode = Keys.Enter Then
                Me.ProcessTabKey(If(e.Shift = True, False, True))
                e.Handled = True
            End If
        End If
    End Sub
#End Region
#Region "テキストボックス制御"
    ''' <summary>
    ''' 半角数値のみのテキストボックス
    ''' </summary>
    Private Sub NumericText_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim com As New Common
        Call com.NumericText_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' 通常のテキストボックス（入力時ゼロスペース対応）
    ''' </summary>
    Private Sub TextBox_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim com As New Common
        Call com.TextBox_KeyPress(sender, e)
    End Sub
#End Region

    Private Sub setCmb()
        Dim lst As String() = {"物件別", "家主別"}
        With cmbTAISHO_KBN
            .Items.Clear()
            For Each str As String In lst
                .Items.Add(str)
            Next
        End With
        Dim lst2 As String() = {"月別", "年別"}
        With cmbDATE_KBN
            .Items.Clear()
            For Each str As String In lst2
                .Items.Add(str)
            Next
        End With

    End Sub

    Private Sub PaintGraphChintai()
        Dim cm As New CommonMsg
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try
            plt = New ScottPlot.Plot(Me.pictureBox1.Size.Width, Me.pictureBox1.Size.Height)

            ' Empty number plus yearly uses 5000-step ticks, either condition alone uses 500-step
            ' ticks, and a filled number with monthly uses 10-step ticks.
            If String.IsNullOrWhiteSpace(Me.txtTAISHO_NO.Text) And Me.cmbDATE_KBN.Text = "年別" Then
                yPositions = New Double() {5000, 10000, 15000, 20000, 25000, 30000, 35000, 40000, 45000, 50000}
                yLabels = New String() {"5000", "10000", "15000", "20000", "25000", "30000", "35000", "40000", "45000", "50000"}
                plt.YAxis.SetZoomInLimit(10000)
            ElseIf String.IsNullOrWhiteSpace(Me.txtTAISHO_NO.Text) Or Me.cmbDATE_KBN.Text = "年別" Then
                yPositions = New Double() {500, 1000, 1500, 2000, 2500, 3000, 3500, 4000, 4500, 5000}
                yLabels = New String() {"500", "1000", "1500", "2000", "2500", "3000", "3500", "4000", "4500", "5000"}
                plt.YAxis.SetZoomInLimit(1000)
            Else
                yPositions = New Double() {10, 20, 30, 40, 50, 60, 70, 80, 90, 100, 110, 120, 130, 140, 150}
                yLabels = New String() {"10", "20", "30", "40", "50", "60", "70", "80", "90", "100", "110", "120", "130", "140", "150"}
                plt.YAxis.SetZoomInLimit(20)
            End If
            plt.YAxis.ManualTickPositions(yPositions, yLabels)

            If Me.cmbDATE_KBN.Text = "月別" Then
                ' Labels start at the month after the target date and wrap past 12. For a November
                ' date, intCnt is 12, giving 12月, 1月 (13−12), and so on up to 11月 (23−12).
                Me.intCnt = Me.txtTAISHO_DATE.Value.Value.AddMonths(1).Month
                For i As Integer = 0 To Me.valuesD.Length - 1
                    If Me.intCnt < 13 Then
                        Me.labels(i) = Me.intCnt & "月"
                    Else
                        Me.labels(i) = Me.intCnt - 12 & "月"
                    End If
                    Me.intCnt = Me.intCnt + 1
                Next
            ElseIf Me.cmbDATE_KBN.Text = "年別" Then
                ' The two-digit year of the following year becomes intCnt. For a 2024 date, intCnt
                ' is 25, and the labels run from '13 to '24, one per slot.
                Me.intCnt = Me.txtTAISHO_DATE.Value.Value.AddYears(1).ToString("yy")

                For i As Integer = 0 To Me.valuesD.Length - 1
                    Me.labels(i) = "'" & (Me.intCnt - 12 + i)
                Next
            End If

            '賃貸収入
            For i As Integer = 0 To Me.valuesB.Length - 1
                ' Each valuesB2 entry is the total of A and B, so the bar drawn from it is the
                ' full stack height.
                Me.valuesB2(i) = Me.valuesA(i) + Me.valuesB(i)
            Next
            ' The total bar is drawn first and the A bar is drawn over it, so the salmon part
            ' visible above A shows B. Reversing the order would hide A.
            plt.AddBar(Me.valuesB2).FillColor = System.Drawing.Color.LightSalmon
            plt.AddBar(Me.valuesA, Me.positions).FillColor = System.Drawing.Color.LightSeaGreen
            plt.XTicks(Me.positions, Me.labels)
            plt.SetAxisLimits(yMin:=0)
            ' The figure is written to a file relative to the current working directory and then
            ' read back to display it.
            plt.SaveFig("bar_stacked.png")
            Using str As New System.IO.FileStream("bar_stacked.png", System.IO.FileMode.Open, System.IO.FileAccess.Read)
                Dim oldImage As System.Drawing.Image = pictureBox1.Image
                Using img As System.Drawing.Image = System.Drawing.Image.FromStream(str)
                    ' Copying into a new Bitmap lets the stream close without breaking the
                    ' displayed image. The previous image is disposed only after the replacement
                    ' is assigned.
                    pictureBox1.Image = New System.Drawing.Bitmap(img)
                End Using
                If oldImage IsNot Nothing Then oldImage.Dispose()
            End Using


        Catch ex As Exception
            ' Any failure while building or loading the chart is logged by stack trace only, and
            ' the picture box keeps its previous image.
            log.Error(ex.StackTrace)
        End Try


    End Sub


End Class
