<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSeikyuSokin
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        btnExc = New Button()
        btnEnd = New Button()
        Label10 = New Label()
        lblBUKKEN_MEI = New Label()
        txtROOM_NO = New TextBox()
        txtBUKKEN_NO = New TextBox()
        Label1 = New Label()
        Label0 = New Label()
        lblKYS_MEI = New Label()
        txtKYS_ID = New TextBox()
        Label2 = New Label()
        lblSEIKYUSAKI_MEI = New Label()
        txtSEIKYUSAKI_ID = New TextBox()
        Label4 = New Label()
        txtSEIKYU_MONTH = New NullableDateTimePicker2()
        Label32 = New Label()
        txtSEIKYU_DATE = New NullableDateTimePicker2()
        Label3 = New Label()
        txtNYUKIN_ITEM = New TextBox()
        Label5 = New Label()
        txtSEIKYU_GAKU = New TextBox()
        Label6 = New Label()
        Label7 = New Label()
        txtTAX_GAKU = New TextBox()
        Label9 = New Label()
        Label8 = New Label()
        cmbTAX_RATE = New ComboBox()
        cmbTAX_KBN = New ComboBox()
        Label56 = New Label()
        txtBIKO = New TextBox()
        Label11 = New Label()
        txtSOKIN_GAKU = New TextBox()
        Label12 = New Label()
        lblNYUKIN_ITEM_MEI = New Label()
        txtSEIKYU_ID = New TextBox()
        txtSEQ_NO = New TextBox()
        txtUPDATETIME = New TextBox()
        txtUPDATETIME_SO = New TextBox()
        txtSOKIN_MEISAI_ID = New TextBox()
        txtSEIKYU_GAKU_BEFORE = New TextBox()
        txtTAX_GAKU_BEFORE = New TextBox()
        Label13 = New Label()
        cmbNyukin_KBN = New ComboBox()
        txtNYUKIN_GAKU = New TextBox()
        Label14 = New Label()
        Label15 = New Label()
        txtMISHU = New TextBox()
        txtBUKKEN_ID = New TextBox()
        txtROOM_ID = New TextBox()
        txtKEIYAKU_ID = New TextBox()
        txtKY_SEQ = New TextBox()
        SuspendLayout()
        ' 
        ' btnExc
        ' 
        btnExc.BackColor = Color.Crimson
        btnExc.BackgroundImageLayout = ImageLayout.Center
        btnExc.Font = New Font("メイリオ", 11.25F, FontStyle.Bold, GraphicsUnit.Point)
        btnExc.ForeColor = SystemColors.ButtonHighlight
        btnExc.Location = New Point(427, 11)
        btnExc.Name = "btnExc"
        btnExc.Size = New Size(105, 35)
        btnExc.TabIndex = 5
        btnExc.TabStop = False
        btnExc.Text = "実行"
        btnExc.TextAlign = ContentAlignment.BottomCenter
        btnExc.UseVisualStyleBackColor = False
        ' 
        ' btnEnd
        ' 
        btnEnd.BackColor = Color.LightSeaGreen
        btnEnd.BackgroundImageLayout = ImageLayout.Center
        btnEnd.Font = New Font("メイリオ", 11.25F, FontStyle.Bold, GraphicsUnit.Point)
        btnEnd.ForeColor = SystemColors.ButtonHighlight
        btnEnd.Location = New Point(543, 11)
        btnEnd.Name = "btnEnd"
        btnEnd.Size = New Size(105, 35)
        btnEnd.TabIndex = 6
        btnEnd.TabStop = False
        btnEnd.Text = "終了"
        btnEnd.TextAlign = ContentAlignment.BottomCenter
        btnEnd.UseVisualStyleBackColor = False
        ' 
        ' Label10
        ' 
        Label10.BackColor = Color.SeaGreen
        Label10.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        Label10.ForeColor = Color.White
        Label10.Location = New Point(11, 62)
        Label10.Margin = New Padding(2, 0, 2, 0)
        Label10.Name = "Label10"
        Label10.Size = New Size(637, 22)
        Label10.TabIndex = 7
        Label10.Text = "請求情報"
        ' 
        ' lblBUKKEN_MEI
        ' 
        lblBUKKEN_MEI.BorderStyle = BorderStyle.FixedSingle
        lblBUKKEN_MEI.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        lblBUKKEN_MEI.Location = New Point(215, 91)
        lblBUKKEN_MEI.Margin = New Padding(0)
        lblBUKKEN_MEI.Name = "lblBUKKEN_MEI"
        lblBUKKEN_MEI.Padding = New Padding(1)
        lblBUKKEN_MEI.Size = New Size(419, 25)
        lblBUKKEN_MEI.TabIndex = 10
        lblBUKKEN_MEI.Text = "物件名"
        lblBUKKEN_MEI.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtROOM_NO
        ' 
        txtROOM_NO.Enabled = False
        txtROOM_NO.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        txtROOM_NO.ImeMode = ImeMode.Off
        txtROOM_NO.Location = New Point(93, 119)
        txtROOM_NO.Margin = New Padding(0)
        txtROOM_NO.MaxLength = 9
        txtROOM_NO.Name = "txtROOM_NO"
        txtROOM_NO.Size = New Size(121, 25)
        txtROOM_NO.TabIndex = 12
        txtROOM_NO.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtBUKKEN_NO
        ' 
        txtBUKKEN_NO.Enabled = False
        txtBUKKEN_NO.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        txtBUKKEN_NO.ImeMode = ImeMode.Disable
        txtBUKKEN_NO.Location = New Point(93, 91)
        txtBUKKEN_NO.Margin = New Padding(0)
        txtBUKKEN_NO.MaxLength = 9
        txtBUKKEN_NO.Name = "txtBUKKEN_NO"
        txtBUKKEN_NO.Size = New Size(121, 25)
        txtBUKKEN_NO.TabIndex = 9
        txtBUKKEN_NO.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label1
        ' 
        Label1.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        Label1.Location = New Point(25, 119)
        Label1.Margin = New Padding(0)
        Label1.Name = "Label1"
        Label1.Padding = New Padding(1)
        Label1.Size = New Size(63, 25)
        Label1.TabIndex = 11
        Label1.Text = "部屋番号"
        Label1.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label0
        ' 
        Label0.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        Label0.Location = New Point(25, 91)
        Label0.Margin = New Padding(0)
        Label0.Name = "Label0"
        Label0.Padding = New Padding(1)
        Label0.Size = New Size(63, 25)
        Label0.TabIndex = 8
        Label0.Text = "物件番号"
        Label0.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' lblKYS_MEI
        ' 
        lblKYS_MEI.BorderStyle = BorderStyle.FixedSingle
        lblKYS_MEI.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        lblKYS_MEI.Location = New Point(215, 147)
        lblKYS_MEI.Margin = New Padding(0)
        lblKYS_MEI.Name = "lblKYS_MEI"
        lblKYS_MEI.Padding = New Padding(1)
        lblKYS_MEI.Size = New Size(419, 25)
        lblKYS_MEI.TabIndex = 15
        lblKYS_MEI.Text = "契約者名"
        lblKYS_MEI.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtKYS_ID
        ' 
        txtKYS_ID.Enabled = False
        txtKYS_ID.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        txtKYS_ID.ImeMode = ImeMode.Disable
        txtKYS_ID.Location = New Point(93, 147)
        txtKYS_ID.Margin = New Padding(0)
        txtKYS_ID.MaxLength = 9
        txtKYS_ID.Name = "txtKYS_ID"
        txtKYS_ID.Size = New Size(121, 25)
        txtKYS_ID.TabIndex = 14
        txtKYS_ID.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label2
        ' 
        Label2.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        Label2.Location = New Point(25, 147)
        Label2.Margin = New Padding(0)
        Label2.Name = "Label2"
        Label2.Padding = New Padding(1)
        Label2.Size = New Size(63, 25)
        Label2.TabIndex = 13
        Label2.Text = "契約者ID"
        Label2.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' lblSEIKYUSAKI_MEI
        ' 
        lblSEIKYUSAKI_MEI.BorderStyle = BorderStyle.FixedSingle
        lblSEIKYUSAKI_MEI.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        lblSEIKYUSAKI_MEI.Location = New Point(215, 175)
        lblSEIKYUSAKI_MEI.Margin = New Padding(0)
        lblSEIKYUSAKI_MEI.Name = "lblSEIKYUSAKI_MEI"
        lblSEIKYUSAKI_MEI.Padding = New Padding(1)
        lblSEIKYUSAKI_MEI.Size = New Size(419, 25)
        lblSEIKYUSAKI_MEI.TabIndex = 18
        lblSEIKYUSAKI_MEI.Text = "請求先名"
        lblSEIKYUSAKI_MEI.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtSEIKYUSAKI_ID
        ' 
        txtSEIKYUSAKI_ID.Enabled = False
        txtSEIKYUSAKI_ID.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        txtSEIKYUSAKI_ID.ImeMode = ImeMode.Disable
        txtSEIKYUSAKI_ID.Location = New Point(93, 175)
        txtSEIKYUSAKI_ID.Margin = New Padding(0)
        txtSEIKYUSAKI_ID.MaxLength = 9
        txtSEIKYUSAKI_ID.Name = "txtSEIKYUSAKI_ID"
        txtSEIKYUSAKI_ID.Size = New Size(121, 25)
        txtSEIKYUSAKI_ID.TabIndex = 17
        txtSEIKYUSAKI_ID.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label4
        ' 
        Label4.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        Label4.Location = New Point(25, 175)
        Label4.Margin = New Padding(0)
        Label4.Name = "Label4"
        Label4.Padding = New Padding(1)
        Label4.Size = New Size(63, 25)
        Label4.TabIndex = 16
        Label4.Text = "請求先ID"
        Label4.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtSEIKYU_MONTH
        ' 
        txtSEIKYU_MONTH.CustomFormat = "yyyy/MM"
        txtSEIKYU_MONTH.Enabled = False
        txtSEIKYU_MONTH.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        txtSEIKYU_MONTH.Format = DateTimePickerFormat.Custom
        txtSEIKYU_MONTH.Location = New Point(93, 203)
        txtSEIKYU_MONTH.Name = "txtSEIKYU_MONTH"
        txtSEIKYU_MONTH.Size = New Size(121, 25)
        txtSEIKYU_MONTH.TabIndex = 20
        txtSEIKYU_MONTH.Value = New Date?(New Date(2023, 1, 26, 20, 9, 24, 409))
        ' 
        ' Label32
        ' 
        Label32.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        Label32.Location = New Point(25, 203)
        Label32.Margin = New Padding(0)
        Label32.Name = "Label32"
        Label32.Size = New Size(63, 25)
        Label32.TabIndex = 19
        Label32.Text = "家賃月"
        Label32.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtSEIKYU_DATE
        ' 
        txtSEIKYU_DATE.Enabled = False
        txtSEIKYU_DATE.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        txtSEIKYU_DATE.Format = DateTimePickerFormat.Custom
        txtSEIKYU_DATE.Location = New Point(93, 231)
        txtSEIKYU_DATE.Name = "txtSEIKYU_DATE"
        txtSEIKYU_DATE.Size = New Size(121, 25)
        txtSEIKYU_DATE.TabIndex = 22
        txtSEIKYU_DATE.Value = Nothing
        ' 
        ' Label3
        ' 
        Label3.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        Label3.Location = New Point(25, 231)
        Label3.Margin = New Padding(0)
        Label3.Name = "Label3"
        Label3.Size = New Size(63, 25)
        Label3.TabIndex = 21
        Label3.Text = "請求締日"
        Label3.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtNYUKIN_ITEM
        ' 
        txtNYUKIN_ITEM.Enabled = False
        txtNYUKIN_ITEM.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        txtNYUKIN_ITEM.ImeMode = ImeMode.Disable
        txtNYUKIN_ITEM.Location = New Point(283, 259)
        txtNYUKIN_ITEM.Margin = New Padding(0)
        txtNYUKIN_ITEM.MaxLength = 9
        txtNYUKIN_ITEM.Name = "txtNYUKIN_ITEM"
        txtNYUKIN_ITEM.Size = New Size(121, 25)
        txtNYUKIN_ITEM.TabIndex = 24
        txtNYUKIN_ITEM.TextAlign = HorizontalAlignment.Right
        txtNYUKIN_ITEM.Visible = False
        ' 
        ' Label5
        ' 
        Label5.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        Label5.Location = New Point(25, 259)
        Label5.Margin = New Padding(0)
        Label5.Name = "Label5"
        Label5.Padding = New Padding(1)
        Label5.Size = New Size(63, 25)
        Label5.TabIndex = 23
        Label5.Text = "請求項目"
        Label5.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtSEIKYU_GAKU
        ' 
        txtSEIKYU_GAKU.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        txtSEIKYU_GAKU.ImeMode = ImeMode.Disable
        txtSEIKYU_GAKU.Location = New Point(93, 287)
        txtSEIKYU_GAKU.Margin = New Padding(0)
        txtSEIKYU_GAKU.MaxLength = 9
        txtSEIKYU_GAKU.Name = "txtSEIKYU_GAKU"
        txtSEIKYU_GAKU.Size = New Size(121, 25)
        txtSEIKYU_GAKU.TabIndex = 27
        txtSEIKYU_GAKU.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label6
        ' 
        Label6.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        Label6.Location = New Point(25, 287)
        Label6.Margin = New Padding(0)
        Label6.Name = "Label6"
        Label6.Padding = New Padding(1)
        Label6.Size = New Size(63, 25)
        Label6.TabIndex = 26
        Label6.Text = "請求額"
        Label6.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label7
        ' 
        Label7.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        Label7.Location = New Point(25, 371)
        Label7.Name = "Label7"
        Label7.Size = New Size(63, 25)
        Label7.TabIndex = 33
        Label7.Text = "税額"
        ' 
        ' txtTAX_GAKU
        ' 
        txtTAX_GAKU.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        txtTAX_GAKU.ImeMode = ImeMode.Disable
        txtTAX_GAKU.Location = New Point(93, 371)
        txtTAX_GAKU.Margin = New Padding(3, 3, 3, 0)
        txtTAX_GAKU.MaxLength = 9
        txtTAX_GAKU.Name = "txtTAX_GAKU"
        txtTAX_GAKU.RightToLeft = RightToLeft.No
        txtTAX_GAKU.Size = New Size(121, 25)
        txtTAX_GAKU.TabIndex = 34
        txtTAX_GAKU.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label9
        ' 
        Label9.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        Label9.Location = New Point(25, 343)
        Label9.Name = "Label9"
        Label9.Size = New Size(63, 25)
        Label9.TabIndex = 31
        Label9.Text = "税率"
        ' 
        ' Label8
        ' 
        Label8.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        Label8.Location = New Point(25, 315)
        Label8.Name = "Label8"
        Label8.Size = New Size(63, 25)
        Label8.TabIndex = 29
        Label8.Text = "税区分"
        ' 
        ' cmbTAX_RATE
        ' 
        cmbTAX_RATE.DropDownStyle = ComboBoxStyle.DropDownList
        cmbTAX_RATE.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        cmbTAX_RATE.FormattingEnabled = True
        cmbTAX_RATE.Location = New Point(93, 343)
        cmbTAX_RATE.Margin = New Padding(3, 3, 3, 0)
        cmbTAX_RATE.Name = "cmbTAX_RATE"
        cmbTAX_RATE.Size = New Size(121, 26)
        cmbTAX_RATE.TabIndex = 32
        ' 
        ' cmbTAX_KBN
        ' 
        cmbTAX_KBN.DropDownStyle = ComboBoxStyle.DropDownList
        cmbTAX_KBN.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        cmbTAX_KBN.FormattingEnabled = True
        cmbTAX_KBN.Location = New Point(93, 315)
        cmbTAX_KBN.Margin = New Padding(3, 3, 3, 0)
        cmbTAX_KBN.Name = "cmbTAX_KBN"
        cmbTAX_KBN.Size = New Size(121, 26)
        cmbTAX_KBN.TabIndex = 30
        ' 
        ' Label56
        ' 
        Label56.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        Label56.Location = New Point(25, 399)
        Label56.Margin = New Padding(2, 0, 2, 0)
        Label56.Name = "Label56"
        Label56.Size = New Size(63, 25)
        Label56.TabIndex = 36
        Label56.Text = "備考"
        Label56.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtBIKO
        ' 
        txtBIKO.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        txtBIKO.Location = New Point(93, 399)
        txtBIKO.Margin = New Padding(2)
        txtBIKO.MaxLength = 100
        txtBIKO.Name = "txtBIKO"
        txtBIKO.Size = New Size(541, 25)
        txtBIKO.TabIndex = 37
        ' 
        ' Label11
        ' 
        Label11.BackColor = Color.SeaGreen
        Label11.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        Label11.ForeColor = Color.White
        Label11.Location = New Point(11, 456)
        Label11.Margin = New Padding(2, 0, 2, 0)
        Label11.Name = "Label11"
        Label11.Size = New Size(637, 22)
        Label11.TabIndex = 40
        Label11.Text = "送金情報"
        ' 
        ' txtSOKIN_GAKU
        ' 
        txtSOKIN_GAKU.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        txtSOKIN_GAKU.ImeMode = ImeMode.Disable
        txtSOKIN_GAKU.Location = New Point(94, 483)
        txtSOKIN_GAKU.Margin = New Padding(0)
        txtSOKIN_GAKU.MaxLength = 9
        txtSOKIN_GAKU.Name = "txtSOKIN_GAKU"
        txtSOKIN_GAKU.Size = New Size(121, 25)
        txtSOKIN_GAKU.TabIndex = 42
        txtSOKIN_GAKU.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label12
        ' 
        Label12.Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        Label12.Location = New Point(25, 483)
        Label12.Margin = New Padding(0)
        Label12.Name = "Label12"
        Label12.Padding = New Padding(1)
        Label12.Size = New Size(63, 25)
        Label12.TabIndex = 41
        Label12.Text = "送金額"
        Label12.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' lblNYUKIN_ITEM_MEI
        ' 
        lblNYUKIN_ITEM_MEI.BorderStyle = BorderStyle.FixedSingle
        lblNYUKIN_ITEM_MEI.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        lblNYUKIN_ITEM_MEI.Location = New Point(93, 259)
        lblNYUKIN_ITEM_MEI.Margin = New Padding(0)
        lblNYUKIN_ITEM_MEI.Name = "lblNYUKIN_ITEM_MEI"
        lblNYUKIN_ITEM_MEI.Size = New Size(188, 25)
        lblNYUKIN_ITEM_MEI.TabIndex = 25
        lblNYUKIN_ITEM_MEI.Text = "入金項目名"
        lblNYUKIN_ITEM_MEI.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtSEIKYU_ID
        ' 
        txtSEIKYU_ID.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        txtSEIKYU_ID.ImeMode = ImeMode.Disable
        txtSEIKYU_ID.Location = New Point(9, 9)
        txtSEIKYU_ID.Margin = New Padding(0)
        txtSEIKYU_ID.MaxLength = 9
        txtSEIKYU_ID.Name = "txtSEIKYU_ID"
        txtSEIKYU_ID.Size = New Size(90, 25)
        txtSEIKYU_ID.TabIndex = 0
        txtSEIKYU_ID.TextAlign = HorizontalAlignment.Right
        txtSEIKYU_ID.Visible = False
        ' 
        ' txtSEQ_NO
        ' 
        txtSEQ_NO.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        txtSEQ_NO.ImeMode = ImeMode.Disable
        txtSEQ_NO.Location = New Point(99, 9)
        txtSEQ_NO.Margin = New Padding(0)
        txtSEQ_NO.MaxLength = 9
        txtSEQ_NO.Name = "txtSEQ_NO"
        txtSEQ_NO.Size = New Size(91, 25)
        txtSEQ_NO.TabIndex = 1
        txtSEQ_NO.TextAlign = HorizontalAlignment.Right
        txtSEQ_NO.Visible = False
        ' 
        ' txtUPDATETIME
        ' 
        txtUPDATETIME.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        txtUPDATETIME.ImeMode = ImeMode.Disable
        txtUPDATETIME.Location = New Point(190, 9)
        txtUPDATETIME.Margin = New Padding(0)
        txtUPDATETIME.MaxLength = 9
        txtUPDATETIME.Name = "txtUPDATETIME"
        txtUPDATETIME.Size = New Size(91, 25)
        txtUPDATETIME.TabIndex = 2
        txtUPDATETIME.TextAlign = HorizontalAlignment.Right
        txtUPDATETIME.Visible = False
        ' 
        ' txtUPDATETIME_SO
        ' 
        txtUPDATETIME_SO.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        txtUPDATETIME_SO.ImeMode = ImeMode.Disable
        txtUPDATETIME_SO.Location = New Point(190, 34)
        txtUPDATETIME_SO.Margin = New Padding(0)
        txtUPDATETIME_SO.MaxLength = 9
        txtUPDATETIME_SO.Name = "txtUPDATETIME_SO"
        txtUPDATETIME_SO.Size = New Size(91, 25)
        txtUPDATETIME_SO.TabIndex = 4
        txtUPDATETIME_SO.TextAlign = HorizontalAlignment.Right
        txtUPDATETIME_SO.Visible = False
        ' 
        ' txtSOKIN_MEISAI_ID
        ' 
        txtSOKIN_MEISAI_ID.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        txtSOKIN_MEISAI_ID.ImeMode = ImeMode.Disable
        txtSOKIN_MEISAI_ID.Location = New Point(9, 34)
        txtSOKIN_MEISAI_ID.Margin = New Padding(0)
        txtSOKIN_MEISAI_ID.MaxLength = 9
        txtSOKIN_MEISAI_ID.Name = "txtSOKIN_MEISAI_ID"
        txtSOKIN_MEISAI_ID.Size = New Size(90, 25)
        txtSOKIN_MEISAI_ID.TabIndex = 3
        txtSOKIN_MEISAI_ID.TextAlign = HorizontalAlignment.Right
        txtSOKIN_MEISAI_ID.Visible = False
        ' 
        ' txtSEIKYU_GAKU_BEFORE
        ' 
        txtSEIKYU_GAKU_BEFORE.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        txtSEIKYU_GAKU_BEFORE.ImeMode = ImeMode.Disable
        txtSEIKYU_GAKU_BEFORE.Location = New Point(217, 316)
        txtSEIKYU_GAKU_BEFORE.Margin = New Padding(0)
        txtSEIKYU_GAKU_BEFORE.MaxLength = 9
        txtSEIKYU_GAKU_BEFORE.Name = "txtSEIKYU_GAKU_BEFORE"
        txtSEIKYU_GAKU_BEFORE.Size = New Size(121, 25)
        txtSEIKYU_GAKU_BEFORE.TabIndex = 28
        txtSEIKYU_GAKU_BEFORE.TextAlign = HorizontalAlignment.Right
        txtSEIKYU_GAKU_BEFORE.Visible = False
        ' 
        ' txtTAX_GAKU_BEFORE
        ' 
        txtTAX_GAKU_BEFORE.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        txtTAX_GAKU_BEFORE.ImeMode = ImeMode.Disable
        txtTAX_GAKU_BEFORE.Location = New Point(215, 371)
        txtTAX_GAKU_BEFORE.Margin = New Padding(3, 3, 3, 0)
        txtTAX_GAKU_BEFORE.MaxLength = 9
        txtTAX_GAKU_BEFORE.Name = "txtTAX_GAKU_BEFORE"
        txtTAX_GAKU_BEFORE.RightToLeft = RightToLeft.No
        txtTAX_GAKU_BEFORE.Size = New Size(121, 25)
        txtTAX_GAKU_BEFORE.TabIndex = 35
        txtTAX_GAKU_BEFORE.TextAlign = HorizontalAlignment.Right
        txtTAX_GAKU_BEFORE.Visible = False
        ' 
        ' Label13
        ' 
        Label13.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        Label13.Location = New Point(25, 429)
        Label13.Name = "Label13"
        Label13.Size = New Size(63, 25)
        Label13.TabIndex = 38
        Label13.Text = "入金区分"
        ' 
        ' cmbNyukin_KBN
        ' 
        cmbNyukin_KBN.DropDownStyle = ComboBoxStyle.DropDownList
        cmbNyukin_KBN.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        cmbNyukin_KBN.FormattingEnabled = True
        cmbNyukin_KBN.Location = New Point(93, 427)
        cmbNyukin_KBN.Margin = New Padding(3, 3, 3, 0)
        cmbNyukin_KBN.Name = "cmbNyukin_KBN"
        cmbNyukin_KBN.Size = New Size(121, 26)
        cmbNyukin_KBN.TabIndex = 39
        ' 
        ' txtNYUKIN_GAKU
        ' 
        txtNYUKIN_GAKU.Enabled = False
        txtNYUKIN_GAKU.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        txtNYUKIN_GAKU.ImeMode = ImeMode.Disable
        txtNYUKIN_GAKU.Location = New Point(283, 287)
        txtNYUKIN_GAKU.Margin = New Padding(0)
        txtNYUKIN_GAKU.MaxLength = 9
        txtNYUKIN_GAKU.Name = "txtNYUKIN_GAKU"
        txtNYUKIN_GAKU.Size = New Size(121, 25)
        txtNYUKIN_GAKU.TabIndex = 43
        txtNYUKIN_GAKU.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label14
        ' 
        Label14.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        Label14.Location = New Point(216, 287)
        Label14.Margin = New Padding(0)
        Label14.Name = "Label14"
        Label14.Padding = New Padding(1)
        Label14.Size = New Size(63, 25)
        Label14.TabIndex = 44
        Label14.Text = "入金額"
        Label14.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label15
        ' 
        Label15.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        Label15.Location = New Point(446, 287)
        Label15.Margin = New Padding(0)
        Label15.Name = "Label15"
        Label15.Padding = New Padding(1)
        Label15.Size = New Size(63, 25)
        Label15.TabIndex = 46
        Label15.Text = "未収額"
        Label15.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtMISHU
        ' 
        txtMISHU.Enabled = False
        txtMISHU.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        txtMISHU.ImeMode = ImeMode.Disable
        txtMISHU.Location = New Point(513, 287)
        txtMISHU.Margin = New Padding(0)
        txtMISHU.MaxLength = 9
        txtMISHU.Name = "txtMISHU"
        txtMISHU.Size = New Size(121, 25)
        txtMISHU.TabIndex = 45
        txtMISHU.TextAlign = HorizontalAlignment.Right
        ' 
        ' txtBUKKEN_ID
        ' 
        txtBUKKEN_ID.Enabled = False
        txtBUKKEN_ID.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        txtBUKKEN_ID.ImeMode = ImeMode.Disable
        txtBUKKEN_ID.Location = New Point(513, 91)
        txtBUKKEN_ID.Margin = New Padding(0)
        txtBUKKEN_ID.MaxLength = 9
        txtBUKKEN_ID.Name = "txtBUKKEN_ID"
        txtBUKKEN_ID.Size = New Size(121, 25)
        txtBUKKEN_ID.TabIndex = 47
        txtBUKKEN_ID.TextAlign = HorizontalAlignment.Right
        txtBUKKEN_ID.Visible = False
        ' 
        ' txtROOM_ID
        ' 
        txtROOM_ID.Enabled = False
        txtROOM_ID.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        txtROOM_ID.ImeMode = ImeMode.Disable
        txtROOM_ID.Location = New Point(513, 119)
        txtROOM_ID.Margin = New Padding(0)
        txtROOM_ID.MaxLength = 9
        txtROOM_ID.Name = "txtROOM_ID"
        txtROOM_ID.Size = New Size(121, 25)
        txtROOM_ID.TabIndex = 48
        txtROOM_ID.TextAlign = HorizontalAlignment.Right
        txtROOM_ID.Visible = False
        ' 
        ' txtKEIYAKU_ID
        ' 
        txtKEIYAKU_ID.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        txtKEIYAKU_ID.ImeMode = ImeMode.Disable
        txtKEIYAKU_ID.Location = New Point(281, 9)
        txtKEIYAKU_ID.Margin = New Padding(0)
        txtKEIYAKU_ID.MaxLength = 9
        txtKEIYAKU_ID.Name = "txtKEIYAKU_ID"
        txtKEIYAKU_ID.Size = New Size(91, 25)
        txtKEIYAKU_ID.TabIndex = 50
        txtKEIYAKU_ID.TextAlign = HorizontalAlignment.Right
        txtKEIYAKU_ID.Visible = False
        ' 
        ' txtKY_SEQ
        ' 
        txtKY_SEQ.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        txtKY_SEQ.ImeMode = ImeMode.Disable
        txtKY_SEQ.Location = New Point(283, 34)
        txtKY_SEQ.Margin = New Padding(0)
        txtKY_SEQ.MaxLength = 9
        txtKY_SEQ.Name = "txtKY_SEQ"
        txtKY_SEQ.Size = New Size(91, 25)
        txtKY_SEQ.TabIndex = 51
        txtKY_SEQ.TextAlign = HorizontalAlignment.Right
        txtKY_SEQ.Visible = False
        ' 
        ' frmSeikyuSokin
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(668, 541)
        Controls.Add(txtROOM_ID)
        Controls.Add(txtBUKKEN_ID)
        Controls.Add(txtKY_SEQ)
        Controls.Add(txtKEIYAKU_ID)
        Controls.Add(Label15)
        Controls.Add(txtMISHU)
        Controls.Add(Label14)
        Controls.Add(txtNYUKIN_GAKU)
        Controls.Add(Label13)
        Controls.Add(cmbNyukin_KBN)
        Controls.Add(txtTAX_GAKU_BEFORE)
        Controls.Add(txtSEIKYU_GAKU_BEFORE)
        Controls.Add(txtSOKIN_MEISAI_ID)
        Controls.Add(txtUPDATETIME_SO)
        Controls.Add(txtUPDATETIME)
        Controls.Add(txtSEQ_NO)
        Controls.Add(txtSEIKYU_ID)
        Controls.Add(lblNYUKIN_ITEM_MEI)
        Controls.Add(txtSOKIN_GAKU)
        Controls.Add(Label12)
        Controls.Add(Label11)
        Controls.Add(Label56)
        Controls.Add(txtBIKO)
        Controls.Add(Label7)
        Controls.Add(txtTAX_GAKU)
        Controls.Add(Label9)
        Controls.Add(Label8)
        Controls.Add(cmbTAX_RATE)
        Controls.Add(cmbTAX_KBN)
        Controls.Add(txtSEIKYU_GAKU)
        Controls.Add(Label6)
        Controls.Add(txtNYUKIN_ITEM)
        Controls.Add(Label5)
        Controls.Add(txtSEIKYU_DATE)
        Controls.Add(Label3)
        Controls.Add(txtSEIKYU_MONTH)
        Controls.Add(Label32)
        Controls.Add(lblSEIKYUSAKI_MEI)
        Controls.Add(txtSEIKYUSAKI_ID)
        Controls.Add(Label4)
        Controls.Add(lblKYS_MEI)
        Controls.Add(txtKYS_ID)
        Controls.Add(Label2)
        Controls.Add(lblBUKKEN_MEI)
        Controls.Add(txtROOM_NO)
        Controls.Add(txtBUKKEN_NO)
        Controls.Add(Label1)
        Controls.Add(Label0)
        Controls.Add(Label10)
        Controls.Add(btnExc)
        Controls.Add(btnEnd)
        Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        Name = "frmSeikyuSokin"
        Text = "請求・送金更新"
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents btnExc As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents Label10 As Label
    Friend WithEvents lblBUKKEN_MEI As Label
    Friend WithEvents txtROOM_NO As TextBox
    Friend WithEvents txtBUKKEN_NO As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label0 As Label
    Friend WithEvents lblKYS_MEI As Label
    Friend WithEvents txtKYS_ID As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents lblSEIKYUSAKI_MEI As Label
    Friend WithEvents txtSEIKYUSAKI_ID As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtSEIKYU_MONTH As NullableDateTimePicker2
    Friend WithEvents Label32 As Label
    Friend WithEvents txtSEIKYU_DATE As NullableDateTimePicker2
    Friend WithEvents Label3 As Label
    Friend WithEvents txtNYUKIN_ITEM As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtSEIKYU_GAKU As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents txtTAX_GAKU As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents cmbTAX_RATE As ComboBox
    Friend WithEvents cmbTAX_KBN As ComboBox
    Friend WithEvents Label56 As Label
    Friend WithEvents txtBIKO As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents txtSOKIN_GAKU As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents lblNYUKIN_ITEM_MEI As Label
    Friend WithEvents txtSEIKYU_ID As TextBox
    Friend WithEvents txtSEQ_NO As TextBox
    Friend WithEvents txtUPDATETIME As TextBox
    Friend WithEvents txtUPDATETIME_SO As TextBox
    Friend WithEvents txtSOKIN_MEISAI_ID As TextBox
    Friend WithEvents txtSEIKYU_GAKU_BEFORE As TextBox
    Friend WithEvents txtTAX_GAKU_BEFORE As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents ComboBox1 As ComboBox
    Friend WithEvents cmbNyukin_KBN As ComboBox
    Friend WithEvents txtNYUKIN_GAKU As TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents txtMISHU As TextBox
    Friend WithEvents txtBUKKEN_ID As TextBox
    Friend WithEvents txtROOM_ID As TextBox
    Friend WithEvents txtKEIYAKU_ID As TextBox
    Friend WithEvents txtKY_SEQ As TextBox
End Class
