Partial Class frmYanushiKozyoEnt
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        btnExc = New Button()
        btnEnd = New Button()
        Label1 = New Label()
        Label2 = New Label()
        txtKOUJOSAKI_ID = New TextBox()
        btnKojyosaki_Search = New Button()
        Label3 = New Label()
        lblKOUJOSAKI_MEI = New Label()
        txtKOUJO_DATE = New NullableDateTimePicker2()
        Label5 = New Label()
        cmbKoujo = New ComboBox()
        Label6 = New Label()
        txtKOUJO_GAKU = New TextBox()
        Label7 = New Label()
        cmbTaxKbn = New ComboBox()
        cmbTaxRate = New ComboBox()
        Label8 = New Label()
        Label9 = New Label()
        txtTAX_GAKU = New TextBox()
        Label10 = New Label()
        txtBUKKEN_NO = New TextBox()
        btnBukken_Search = New Button()
        Label11 = New Label()
        lblBUKKEN_MEI = New Label()
        txtROOM_NO = New TextBox()
        Label13 = New Label()
        txtSOKINSAKI_KOUZA_SEQ = New TextBox()
        Label14 = New Label()
        lblSokinsakimei = New Label()
        txtBiko = New TextBox()
        Label16 = New Label()
        Label17 = New Label()
        chkBUNKATSU_FLG = New CheckBox()
        txtBUNKATSU_GAKU = New TextBox()
        Label18 = New Label()
        txtBUNKATSU_NUM = New TextBox()
        Label19 = New Label()
        Label20 = New Label()
        lstRoom = New ListBox()
        lstSokinsaki = New ListBox()
        lblSOKIN_END_FLG_MEI = New Label()
        lblKOUJO_ID = New Label()
        txtROOM_ID = New TextBox()
        txtBUKKEN_ID = New TextBox()
        txtSOKIN_END_FLG = New TextBox()
        btnLst = New Button()
        btnLstSokinsaki = New Button()
        SuspendLayout()
        ' 
        ' btnExc
        ' 
        btnExc.BackColor = Color.Crimson
        btnExc.BackgroundImageLayout = ImageLayout.Center
        btnExc.Font = New Font("メイリオ", 11.25F, FontStyle.Bold, GraphicsUnit.Point)
        btnExc.ForeColor = SystemColors.ButtonHighlight
        btnExc.Location = New Point(392, 11)
        btnExc.Margin = New Padding(2)
        btnExc.Name = "btnExc"
        btnExc.Size = New Size(105, 35)
        btnExc.TabIndex = 21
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
        btnEnd.Location = New Point(508, 11)
        btnEnd.Margin = New Padding(2)
        btnEnd.Name = "btnEnd"
        btnEnd.Size = New Size(105, 35)
        btnEnd.TabIndex = 22
        btnEnd.Text = "終了"
        btnEnd.TextAlign = ContentAlignment.BottomCenter
        btnEnd.UseVisualStyleBackColor = False
        ' 
        ' Label1
        ' 
        Label1.Location = New Point(25, 51)
        Label1.Name = "Label1"
        Label1.Size = New Size(100, 27)
        Label1.TabIndex = 0
        Label1.Text = "送金済みフラグ"
        Label1.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label2
        ' 
        Label2.Location = New Point(25, 81)
        Label2.Name = "Label2"
        Label2.Size = New Size(50, 27)
        Label2.TabIndex = 1
        Label2.Text = "控除ID"
        Label2.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtKOUJOSAKI_ID
        ' 
        txtKOUJOSAKI_ID.ImeMode = ImeMode.Disable
        txtKOUJOSAKI_ID.Location = New Point(159, 111)
        txtKOUJOSAKI_ID.Margin = New Padding(3, 3, 3, 0)
        txtKOUJOSAKI_ID.MaxLength = 9
        txtKOUJOSAKI_ID.Name = "txtKOUJOSAKI_ID"
        txtKOUJOSAKI_ID.RightToLeft = RightToLeft.No
        txtKOUJOSAKI_ID.Size = New Size(100, 27)
        txtKOUJOSAKI_ID.TabIndex = 0
        txtKOUJOSAKI_ID.TextAlign = HorizontalAlignment.Right
        ' 
        ' btnKojyosaki_Search
        ' 
        btnKojyosaki_Search.FlatStyle = FlatStyle.System
        btnKojyosaki_Search.Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        btnKojyosaki_Search.Location = New Point(265, 111)
        btnKojyosaki_Search.Name = "btnKojyosaki_Search"
        btnKojyosaki_Search.Size = New Size(27, 27)
        btnKojyosaki_Search.TabIndex = 1
        btnKojyosaki_Search.Text = "🔍"
        btnKojyosaki_Search.TextAlign = ContentAlignment.BottomCenter
        btnKojyosaki_Search.UseVisualStyleBackColor = True
        ' 
        ' Label3
        ' 
        Label3.Location = New Point(25, 111)
        Label3.Name = "Label3"
        Label3.Size = New Size(63, 27)
        Label3.TabIndex = 0
        Label3.Text = "控除先ID"
        Label3.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' lblKOUJOSAKI_MEI
        ' 
        lblKOUJOSAKI_MEI.BorderStyle = BorderStyle.FixedSingle
        lblKOUJOSAKI_MEI.Location = New Point(298, 111)
        lblKOUJOSAKI_MEI.Name = "lblKOUJOSAKI_MEI"
        lblKOUJOSAKI_MEI.Padding = New Padding(1)
        lblKOUJOSAKI_MEI.Size = New Size(315, 27)
        lblKOUJOSAKI_MEI.TabIndex = 1
        lblKOUJOSAKI_MEI.Text = "控除先名"
        lblKOUJOSAKI_MEI.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtKOUJO_DATE
        ' 
        txtKOUJO_DATE.Format = DateTimePickerFormat.Custom
        txtKOUJO_DATE.Location = New Point(159, 141)
        txtKOUJO_DATE.Margin = New Padding(3, 3, 3, 0)
        txtKOUJO_DATE.Name = "txtKOUJO_DATE"
        txtKOUJO_DATE.Size = New Size(133, 27)
        txtKOUJO_DATE.TabIndex = 2
        txtKOUJO_DATE.Value = Nothing
        ' 
        ' Label5
        ' 
        Label5.Location = New Point(25, 141)
        Label5.Name = "Label5"
        Label5.Size = New Size(74, 27)
        Label5.TabIndex = 2
        Label5.Text = "控除年月日"
        Label5.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' cmbKoujo
        ' 
        cmbKoujo.DropDownStyle = ComboBoxStyle.DropDownList
        cmbKoujo.FormattingEnabled = True
        cmbKoujo.Location = New Point(159, 171)
        cmbKoujo.Margin = New Padding(3, 3, 3, 0)
        cmbKoujo.Name = "cmbKoujo"
        cmbKoujo.Size = New Size(160, 28)
        cmbKoujo.TabIndex = 3
        ' 
        ' Label6
        ' 
        Label6.Location = New Point(25, 171)
        Label6.Name = "Label6"
        Label6.Size = New Size(61, 28)
        Label6.TabIndex = 3
        Label6.Text = "控除項目"
        Label6.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtKOUJO_GAKU
        ' 
        txtKOUJO_GAKU.ImeMode = ImeMode.Disable
        txtKOUJO_GAKU.Location = New Point(159, 202)
        txtKOUJO_GAKU.Margin = New Padding(3, 3, 3, 0)
        txtKOUJO_GAKU.MaxLength = 9
        txtKOUJO_GAKU.Name = "txtKOUJO_GAKU"
        txtKOUJO_GAKU.RightToLeft = RightToLeft.No
        txtKOUJO_GAKU.Size = New Size(100, 27)
        txtKOUJO_GAKU.TabIndex = 4
        txtKOUJO_GAKU.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label7
        ' 
        Label7.Location = New Point(25, 202)
        Label7.Name = "Label7"
        Label7.Size = New Size(48, 27)
        Label7.TabIndex = 4
        Label7.Text = "控除額"
        Label7.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' cmbTaxKbn
        ' 
        cmbTaxKbn.DropDownStyle = ComboBoxStyle.DropDownList
        cmbTaxKbn.FormattingEnabled = True
        cmbTaxKbn.Location = New Point(159, 232)
        cmbTaxKbn.Margin = New Padding(3, 3, 3, 0)
        cmbTaxKbn.Name = "cmbTaxKbn"
        cmbTaxKbn.Size = New Size(133, 28)
        cmbTaxKbn.TabIndex = 5
        ' 
        ' cmbTaxRate
        ' 
        cmbTaxRate.DropDownStyle = ComboBoxStyle.DropDownList
        cmbTaxRate.FormattingEnabled = True
        cmbTaxRate.Location = New Point(159, 263)
        cmbTaxRate.Margin = New Padding(3, 3, 3, 0)
        cmbTaxRate.Name = "cmbTaxRate"
        cmbTaxRate.Size = New Size(133, 28)
        cmbTaxRate.TabIndex = 6
        ' 
        ' Label8
        ' 
        Label8.Location = New Point(25, 232)
        Label8.Name = "Label8"
        Label8.Size = New Size(48, 28)
        Label8.TabIndex = 5
        Label8.Text = "税区分"
        Label8.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label9
        ' 
        Label9.Location = New Point(25, 263)
        Label9.Name = "Label9"
        Label9.Size = New Size(35, 28)
        Label9.TabIndex = 6
        Label9.Text = "税率"
        Label9.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtTAX_GAKU
        ' 
        txtTAX_GAKU.ImeMode = ImeMode.Disable
        txtTAX_GAKU.Location = New Point(159, 294)
        txtTAX_GAKU.Margin = New Padding(3, 3, 3, 0)
        txtTAX_GAKU.MaxLength = 9
        txtTAX_GAKU.Name = "txtTAX_GAKU"
        txtTAX_GAKU.RightToLeft = RightToLeft.No
        txtTAX_GAKU.Size = New Size(100, 27)
        txtTAX_GAKU.TabIndex = 7
        txtTAX_GAKU.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label10
        ' 
        Label10.Location = New Point(25, 294)
        Label10.Name = "Label10"
        Label10.Size = New Size(35, 27)
        Label10.TabIndex = 7
        Label10.Text = "税額"
        Label10.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtBUKKEN_NO
        ' 
        txtBUKKEN_NO.ImeMode = ImeMode.Disable
        txtBUKKEN_NO.Location = New Point(159, 324)
        txtBUKKEN_NO.Margin = New Padding(3, 3, 3, 0)
        txtBUKKEN_NO.MaxLength = 9
        txtBUKKEN_NO.Name = "txtBUKKEN_NO"
        txtBUKKEN_NO.RightToLeft = RightToLeft.No
        txtBUKKEN_NO.Size = New Size(100, 27)
        txtBUKKEN_NO.TabIndex = 8
        txtBUKKEN_NO.TextAlign = HorizontalAlignment.Right
        ' 
        ' btnBukken_Search
        ' 
        btnBukken_Search.FlatStyle = FlatStyle.System
        btnBukken_Search.Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        btnBukken_Search.Location = New Point(265, 324)
        btnBukken_Search.Name = "btnBukken_Search"
        btnBukken_Search.Size = New Size(27, 27)
        btnBukken_Search.TabIndex = 9
        btnBukken_Search.Text = "🔍"
        btnBukken_Search.TextAlign = ContentAlignment.BottomCenter
        btnBukken_Search.UseVisualStyleBackColor = True
        ' 
        ' Label11
        ' 
        Label11.Location = New Point(25, 324)
        Label11.Name = "Label11"
        Label11.Size = New Size(61, 27)
        Label11.TabIndex = 8
        Label11.Text = "物件番号"
        Label11.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' lblBUKKEN_MEI
        ' 
        lblBUKKEN_MEI.BorderStyle = BorderStyle.FixedSingle
        lblBUKKEN_MEI.Location = New Point(298, 324)
        lblBUKKEN_MEI.Name = "lblBUKKEN_MEI"
        lblBUKKEN_MEI.Padding = New Padding(1)
        lblBUKKEN_MEI.Size = New Size(315, 27)
        lblBUKKEN_MEI.TabIndex = 9
        lblBUKKEN_MEI.Text = "物件名"
        lblBUKKEN_MEI.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtROOM_NO
        ' 
        txtROOM_NO.Location = New Point(159, 354)
        txtROOM_NO.Margin = New Padding(3, 3, 3, 0)
        txtROOM_NO.MaxLength = 16
        txtROOM_NO.Name = "txtROOM_NO"
        txtROOM_NO.Size = New Size(150, 27)
        txtROOM_NO.TabIndex = 10
        ' 
        ' Label13
        ' 
        Label13.Location = New Point(25, 354)
        Label13.Name = "Label13"
        Label13.Size = New Size(61, 27)
        Label13.TabIndex = 10
        Label13.Text = "部屋番号"
        Label13.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtSOKINSAKI_KOUZA_SEQ
        ' 
        txtSOKINSAKI_KOUZA_SEQ.ImeMode = ImeMode.Disable
        txtSOKINSAKI_KOUZA_SEQ.Location = New Point(159, 384)
        txtSOKINSAKI_KOUZA_SEQ.Margin = New Padding(3, 3, 3, 0)
        txtSOKINSAKI_KOUZA_SEQ.MaxLength = 4
        txtSOKINSAKI_KOUZA_SEQ.Name = "txtSOKINSAKI_KOUZA_SEQ"
        txtSOKINSAKI_KOUZA_SEQ.RightToLeft = RightToLeft.No
        txtSOKINSAKI_KOUZA_SEQ.Size = New Size(70, 27)
        txtSOKINSAKI_KOUZA_SEQ.TabIndex = 13
        txtSOKINSAKI_KOUZA_SEQ.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label14
        ' 
        Label14.Location = New Point(25, 384)
        Label14.Name = "Label14"
        Label14.Size = New Size(74, 27)
        Label14.TabIndex = 13
        Label14.Text = "送金先口座"
        Label14.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' lblSokinsakimei
        ' 
        lblSokinsakimei.BorderStyle = BorderStyle.FixedSingle
        lblSokinsakimei.Location = New Point(268, 384)
        lblSokinsakimei.Name = "lblSokinsakimei"
        lblSokinsakimei.Padding = New Padding(1)
        lblSokinsakimei.Size = New Size(345, 27)
        lblSokinsakimei.TabIndex = 14
        lblSokinsakimei.Text = "送金先口座名"
        lblSokinsakimei.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtBiko
        ' 
        txtBiko.ImeMode = ImeMode.On
        txtBiko.Location = New Point(159, 414)
        txtBiko.Margin = New Padding(3, 3, 3, 0)
        txtBiko.MaxLength = 100
        txtBiko.Name = "txtBiko"
        txtBiko.Size = New Size(454, 27)
        txtBiko.TabIndex = 16
        ' 
        ' Label16
        ' 
        Label16.Location = New Point(25, 414)
        Label16.Name = "Label16"
        Label16.Size = New Size(35, 27)
        Label16.TabIndex = 16
        Label16.Text = "備考"
        Label16.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label17
        ' 
        Label17.Location = New Point(25, 444)
        Label17.Name = "Label17"
        Label17.Size = New Size(139, 27)
        Label17.TabIndex = 17
        Label17.Text = "控除額を分割する場合"
        Label17.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' chkBUNKATSU_FLG
        ' 
        chkBUNKATSU_FLG.AutoSize = True
        chkBUNKATSU_FLG.Location = New Point(181, 450)
        chkBUNKATSU_FLG.Margin = New Padding(3, 3, 3, 0)
        chkBUNKATSU_FLG.Name = "chkBUNKATSU_FLG"
        chkBUNKATSU_FLG.Size = New Size(15, 14)
        chkBUNKATSU_FLG.TabIndex = 17
        chkBUNKATSU_FLG.UseVisualStyleBackColor = True
        ' 
        ' txtBUNKATSU_GAKU
        ' 
        txtBUNKATSU_GAKU.ImeMode = ImeMode.Disable
        txtBUNKATSU_GAKU.Location = New Point(181, 470)
        txtBUNKATSU_GAKU.Margin = New Padding(3, 3, 3, 0)
        txtBUNKATSU_GAKU.MaxLength = 9
        txtBUNKATSU_GAKU.Name = "txtBUNKATSU_GAKU"
        txtBUNKATSU_GAKU.RightToLeft = RightToLeft.No
        txtBUNKATSU_GAKU.Size = New Size(100, 27)
        txtBUNKATSU_GAKU.TabIndex = 18
        txtBUNKATSU_GAKU.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label18
        ' 
        Label18.Location = New Point(49, 470)
        Label18.Name = "Label18"
        Label18.Size = New Size(87, 27)
        Label18.TabIndex = 18
        Label18.Text = "分割後の金額"
        Label18.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtBUNKATSU_NUM
        ' 
        txtBUNKATSU_NUM.ImeMode = ImeMode.Disable
        txtBUNKATSU_NUM.Location = New Point(498, 470)
        txtBUNKATSU_NUM.MaxLength = 4
        txtBUNKATSU_NUM.Name = "txtBUNKATSU_NUM"
        txtBUNKATSU_NUM.RightToLeft = RightToLeft.No
        txtBUNKATSU_NUM.Size = New Size(100, 27)
        txtBUNKATSU_NUM.TabIndex = 19
        txtBUNKATSU_NUM.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label19
        ' 
        Label19.Location = New Point(366, 470)
        Label19.Name = "Label19"
        Label19.Size = New Size(61, 27)
        Label19.TabIndex = 19
        Label19.Text = "分割回数"
        Label19.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label20
        ' 
        Label20.AutoSize = True
        Label20.Location = New Point(49, 506)
        Label20.Name = "Label20"
        Label20.Size = New Size(295, 20)
        Label20.TabIndex = 107
        Label20.Text = "※分割後の税額は、分割後の金額で算出されます"
        ' 
        ' lstRoom
        ' 
        lstRoom.FormattingEnabled = True
        lstRoom.ItemHeight = 20
        lstRoom.Location = New Point(315, 354)
        lstRoom.Name = "lstRoom"
        lstRoom.Size = New Size(151, 4)
        lstRoom.TabIndex = 12
        lstRoom.Visible = False
        ' 
        ' lstSokinsaki
        ' 
        lstSokinsaki.FormattingEnabled = True
        lstSokinsaki.IntegralHeight = False
        lstSokinsaki.ItemHeight = 20
        lstSokinsaki.Location = New Point(265, 384)
        lstSokinsaki.Name = "lstSokinsaki"
        lstSokinsaki.Size = New Size(151, 4)
        lstSokinsaki.TabIndex = 15
        lstSokinsaki.Visible = False
        ' 
        ' lblSOKIN_END_FLG_MEI
        ' 
        lblSOKIN_END_FLG_MEI.BorderStyle = BorderStyle.FixedSingle
        lblSOKIN_END_FLG_MEI.Location = New Point(159, 51)
        lblSOKIN_END_FLG_MEI.Name = "lblSOKIN_END_FLG_MEI"
        lblSOKIN_END_FLG_MEI.Size = New Size(150, 27)
        lblSOKIN_END_FLG_MEI.TabIndex = 1
        lblSOKIN_END_FLG_MEI.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' lblKOUJO_ID
        ' 
        lblKOUJO_ID.BorderStyle = BorderStyle.FixedSingle
        lblKOUJO_ID.Location = New Point(159, 81)
        lblKOUJO_ID.Name = "lblKOUJO_ID"
        lblKOUJO_ID.Size = New Size(150, 27)
        lblKOUJO_ID.TabIndex = 2
        lblKOUJO_ID.TextAlign = ContentAlignment.MiddleRight
        ' 
        ' txtROOM_ID
        ' 
        txtROOM_ID.ImeMode = ImeMode.Disable
        txtROOM_ID.Location = New Point(498, 354)
        txtROOM_ID.MaxLength = 9
        txtROOM_ID.Name = "txtROOM_ID"
        txtROOM_ID.RightToLeft = RightToLeft.No
        txtROOM_ID.Size = New Size(100, 27)
        txtROOM_ID.TabIndex = 118
        txtROOM_ID.TabStop = False
        txtROOM_ID.TextAlign = HorizontalAlignment.Right
        txtROOM_ID.Visible = False
        ' 
        ' txtBUKKEN_ID
        ' 
        txtBUKKEN_ID.ImeMode = ImeMode.Disable
        txtBUKKEN_ID.Location = New Point(498, 294)
        txtBUKKEN_ID.MaxLength = 9
        txtBUKKEN_ID.Name = "txtBUKKEN_ID"
        txtBUKKEN_ID.RightToLeft = RightToLeft.No
        txtBUKKEN_ID.Size = New Size(100, 27)
        txtBUKKEN_ID.TabIndex = 117
        txtBUKKEN_ID.TabStop = False
        txtBUKKEN_ID.TextAlign = HorizontalAlignment.Right
        txtBUKKEN_ID.Visible = False
        ' 
        ' txtSOKIN_END_FLG
        ' 
        txtSOKIN_END_FLG.ImeMode = ImeMode.Disable
        txtSOKIN_END_FLG.Location = New Point(315, 51)
        txtSOKIN_END_FLG.MaxLength = 9
        txtSOKIN_END_FLG.Name = "txtSOKIN_END_FLG"
        txtSOKIN_END_FLG.RightToLeft = RightToLeft.No
        txtSOKIN_END_FLG.Size = New Size(50, 27)
        txtSOKIN_END_FLG.TabIndex = 119
        txtSOKIN_END_FLG.TabStop = False
        txtSOKIN_END_FLG.TextAlign = HorizontalAlignment.Right
        txtSOKIN_END_FLG.Visible = False
        ' 
        ' btnLst
        ' 
        btnLst.Enabled = False
        btnLst.Location = New Point(315, 354)
        btnLst.Margin = New Padding(0)
        btnLst.Name = "btnLst"
        btnLst.Size = New Size(27, 27)
        btnLst.TabIndex = 11
        btnLst.Text = "▲"
        btnLst.TextAlign = ContentAlignment.TopCenter
        btnLst.UseVisualStyleBackColor = True
        ' 
        ' btnLstSokinsaki
        ' 
        btnLstSokinsaki.Location = New Point(235, 384)
        btnLstSokinsaki.Margin = New Padding(0)
        btnLstSokinsaki.Name = "btnLstSokinsaki"
        btnLstSokinsaki.Size = New Size(27, 27)
        btnLstSokinsaki.TabIndex = 14
        btnLstSokinsaki.Text = "▲"
        btnLstSokinsaki.TextAlign = ContentAlignment.TopCenter
        btnLstSokinsaki.UseVisualStyleBackColor = True
        ' 
        ' frmYanushiKozyoEnt
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(634, 551)
        Controls.Add(lstSokinsaki)
        Controls.Add(lstRoom)
        Controls.Add(btnLstSokinsaki)
        Controls.Add(btnLst)
        Controls.Add(txtSOKIN_END_FLG)
        Controls.Add(txtROOM_ID)
        Controls.Add(txtBUKKEN_ID)
        Controls.Add(lblKOUJO_ID)
        Controls.Add(lblSOKIN_END_FLG_MEI)
        Controls.Add(Label20)
        Controls.Add(Label19)
        Controls.Add(txtBUNKATSU_NUM)
        Controls.Add(Label18)
        Controls.Add(txtBUNKATSU_GAKU)
        Controls.Add(chkBUNKATSU_FLG)
        Controls.Add(Label17)
        Controls.Add(Label16)
        Controls.Add(txtBiko)
        Controls.Add(lblSokinsakimei)
        Controls.Add(Label14)
        Controls.Add(txtSOKINSAKI_KOUZA_SEQ)
        Controls.Add(Label13)
        Controls.Add(txtROOM_NO)
        Controls.Add(lblBUKKEN_MEI)
        Controls.Add(Label11)
        Controls.Add(btnBukken_Search)
        Controls.Add(txtBUKKEN_NO)
        Controls.Add(Label10)
        Controls.Add(txtTAX_GAKU)
        Controls.Add(Label9)
        Controls.Add(Label8)
        Controls.Add(cmbTaxRate)
        Controls.Add(cmbTaxKbn)
        Controls.Add(Label7)
        Controls.Add(txtKOUJO_GAKU)
        Controls.Add(Label6)
        Controls.Add(cmbKoujo)
        Controls.Add(Label5)
        Controls.Add(txtKOUJO_DATE)
        Controls.Add(lblKOUJOSAKI_MEI)
        Controls.Add(Label3)
        Controls.Add(btnKojyosaki_Search)
        Controls.Add(txtKOUJOSAKI_ID)
        Controls.Add(Label2)
        Controls.Add(Label1)
        Controls.Add(btnExc)
        Controls.Add(btnEnd)
        Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        Margin = New Padding(5, 4, 5, 4)
        Name = "frmYanushiKozyoEnt"
        StartPosition = FormStartPosition.CenterScreen
        Text = "家主控除登録"
        ResumeLayout(False)
        PerformLayout()
    End Sub

End Class
