Partial Class frmOshiraseList
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナに必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.cmbTAISHO_KBN = New System.Windows.Forms.ComboBox()
        Me.lblTAISHO_MEI = New System.Windows.Forms.Label()
        Me.btnTaisho_Mei = New System.Windows.Forms.Button()
        Me.txtTAISHO_NO = New System.Windows.Forms.TextBox()
        Me.cmbDATE_KBN = New System.Windows.Forms.ComboBox()
        Me.txtTAISHO_DATE = New REMS.NullableDateTimePicker2()
        Me.scGraph = New System.Windows.Forms.SplitContainer()
        Me.pnlChintai_Shunyu = New System.Windows.Forms.Panel()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.pictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.lblYear_Shunyu = New System.Windows.Forms.Label()
        Me.lblShunyu_Gaku = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.lblMonth_Shunyu = New System.Windows.Forms.Label()
        Me.pnlNyukyo_Count = New System.Windows.Forms.Panel()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lblMonth_Nyukyo = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblNyukyo_Count = New System.Windows.Forms.Label()
        Me.lblYear_Nyukyo = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.pnlResult = New System.Windows.Forms.Panel()
        Me.lblNyukyo_Kikan = New System.Windows.Forms.Label()
        Me.lblEmptyRoom_Kikan = New System.Windows.Forms.Label()
        Me.lblEmptyRoom_Rate = New System.Windows.Forms.Label()
        Me.lblCancel_Rate = New System.Windows.Forms.Label()
        Me.lblYachin_Mikaishu = New System.Windows.Forms.Label()
        Me.lblEmptyRoom_Count = New System.Windows.Forms.Label()
        Me.lblYachin_Tanka = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnBefore = New System.Windows.Forms.Button()
        Me.btnAfter = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblTAISHO_ID = New System.Windows.Forms.Label()
        Me.colorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.lblRoomCount = New System.Windows.Forms.Label()
        DirectCast(Me.scGraph, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scGraph.Panel1.SuspendLayout()
        Me.scGraph.Panel2.SuspendLayout()
        Me.scGraph.SuspendLayout()
        Me.pnlChintai_Shunyu.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlNyukyo_Count.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlResult.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnEnd
        '
        Me.btnEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnd.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnEnd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnEnd.Location = New System.Drawing.Point(757, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 8
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'cmbTAISHO_KBN
        '
        Me.cmbTAISHO_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTAISHO_KBN.FormattingEnabled = True
        Me.cmbTAISHO_KBN.Location = New System.Drawing.Point(184, 64)
        Me.cmbTAISHO_KBN.Name = "cmbTAISHO_KBN"
        Me.cmbTAISHO_KBN.Size = New System.Drawing.Size(121, 28)
        Me.cmbTAISHO_KBN.TabIndex = 0
        '
        'lblTAISHO_MEI
        '
        Me.lblTAISHO_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTAISHO_MEI.Location = New System.Drawing.Point(450, 64)
        Me.lblTAISHO_MEI.Name = "lblTAISHO_MEI"
        Me.lblTAISHO_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblTAISHO_MEI.Size = New System.Drawing.Size(320, 27)
        Me.lblTAISHO_MEI.TabIndex = 2
        Me.lblTAISHO_MEI.Text = "対象名"
        Me.lblTAISHO_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnTaisho_Mei
        '
        Me.btnTaisho_Mei.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnTaisho_Mei.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnTaisho_Mei.Location = New System.Drawing.Point(417, 64)
        Me.btnTaisho_Mei.Name = "btnTaisho_Mei"
        Me.btnTaisho_Mei.Size = New System.Drawing.Size(27, 27)
        Me.btnTaisho_Mei.TabIndex = 2
        Me.btnTaisho_Mei.Text = "🔍"
        Me.btnTaisho_Mei.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTaisho_Mei.UseVisualStyleBackColor = True
        '
        'txtTAISHO_NO
        '
        Me.txtTAISHO_NO.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTAISHO_NO.Location = New System.Drawing.Point(311, 64)
        Me.txtTAISHO_NO.MaxLength = 9
        Me.txtTAISHO_NO.Name = "txtTAISHO_NO"
        Me.txtTAISHO_NO.Size = New System.Drawing.Size(100, 27)
        Me.txtTAISHO_NO.TabIndex = 1
        Me.txtTAISHO_NO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbDATE_KBN
        '
        Me.cmbDATE_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDATE_KBN.FormattingEnabled = True
        Me.cmbDATE_KBN.Location = New System.Drawing.Point(184, 98)
        Me.cmbDATE_KBN.Name = "cmbDATE_KBN"
        Me.cmbDATE_KBN.Size = New System.Drawing.Size(121, 28)
        Me.cmbDATE_KBN.TabIndex = 3
        '
        'txtTAISHO_DATE
        '
        Me.txtTAISHO_DATE.CustomFormat = "yyyy/MM"
        Me.txtTAISHO_DATE.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtTAISHO_DATE.Location = New System.Drawing.Point(311, 98)
        Me.txtTAISHO_DATE.Name = "txtTAISHO_DATE"
        Me.txtTAISHO_DATE.Size = New System.Drawing.Size(133, 27)
        Me.txtTAISHO_DATE.TabIndex = 4
        Me.txtTAISHO_DATE.Value = Nothing
        '
        'scGraph
        '
        Me.scGraph.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.scGraph.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.scGraph.Location = New System.Drawing.Point(25, 145)
        Me.scGraph.Margin = New System.Windows.Forms.Padding(0)
        Me.scGraph.Name = "scGraph"
        '
        'scGraph.Panel1
        '
        Me.scGraph.Panel1.BackColor = System.Drawing.Color.White
        Me.scGraph.Panel1.Controls.Add(Me.pnlChintai_Shunyu)
        '
        'scGraph.Panel2
        '
        Me.scGraph.Panel2.BackColor = System.Drawing.Color.White
        Me.scGraph.Panel2.Controls.Add(Me.pnlNyukyo_Count)
        Me.scGraph.Size = New System.Drawing.Size(837, 280)
        Me.scGraph.SplitterDistance = 416
        Me.scGraph.TabIndex = 64
        Me.scGraph.TabStop = False
        '
        'pnlChintai_Shunyu
        '
        Me.pnlChintai_Shunyu.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlChintai_Shunyu.Controls.Add(Me.Label28)
        Me.pnlChintai_Shunyu.Controls.Add(Me.Label27)
        Me.pnlChintai_Shunyu.Controls.Add(Me.Panel1)
        Me.pnlChintai_Shunyu.Controls.Add(Me.pictureBox1)
        Me.pnlChintai_Shunyu.Controls.Add(Me.Label3)
        Me.pnlChintai_Shunyu.Controls.Add(Me.Label23)
        Me.pnlChintai_Shunyu.Controls.Add(Me.lblYear_Shunyu)
        Me.pnlChintai_Shunyu.Controls.Add(Me.lblShunyu_Gaku)
        Me.pnlChintai_Shunyu.Controls.Add(Me.Label19)
        Me.pnlChintai_Shunyu.Controls.Add(Me.Label21)
        Me.pnlChintai_Shunyu.Controls.Add(Me.lblMonth_Shunyu)
        Me.pnlChintai_Shunyu.Location = New System.Drawing.Point(-1, -1)
        Me.pnlChintai_Shunyu.Name = "pnlChintai_Shunyu"
        Me.pnlChintai_Shunyu.Size = New System.Drawing.Size(418, 280)
        Me.pnlChintai_Shunyu.TabIndex = 71
        '
        'Label28
        '
        Me.Label28.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label28.Location = New System.Drawing.Point(6, 145)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(19, 51)
        Me.Label28.TabIndex = 72
        Me.Label28.Text = "売" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "上" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "高"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label27.Location = New System.Drawing.Point(40, 95)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(40, 17)
        Me.Label27.TabIndex = 72
        Me.Label27.Text = "(千円)"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel1
        '
        Me.Panel1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label18)
        Me.Panel1.Controls.Add(Me.Label17)
        Me.Panel1.Controls.Add(Me.Label13)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Location = New System.Drawing.Point(108, 256)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(200, 20)
        Me.Panel1.TabIndex = 75
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("メイリオ", 7.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label18.Location = New System.Drawing.Point(119, 1)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(63, 17)
        Me.Label18.TabIndex = 74
        Me.Label18.Text = "駐車場収入"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("メイリオ", 7.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label17.Location = New System.Drawing.Point(27, 1)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(52, 17)
        Me.Label17.TabIndex = 73
        Me.Label17.Text = "家賃収入"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.LightSeaGreen
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label13.Location = New System.Drawing.Point(6, 4)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(10, 10)
        Me.Label13.TabIndex = 71
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.LightSalmon
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label15.Location = New System.Drawing.Point(98, 4)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(10, 10)
        Me.Label15.TabIndex = 72
        '
        'pictureBox1
        '
        Me.pictureBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pictureBox1.Location = New System.Drawing.Point(5, 98)
        Me.pictureBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.pictureBox1.Name = "pictureBox1"
        Me.pictureBox1.Size = New System.Drawing.Size(408, 175)
        Me.pictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pictureBox1.TabIndex = 1
        Me.pictureBox1.TabStop = False
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(178, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 20)
        Me.Label3.TabIndex = 76
        Me.Label3.Text = "賃貸収入"
        '
        'Label23
        '
        Me.Label23.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.Color.White
        Me.Label23.Font = New System.Drawing.Font("メイリオ", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label23.Location = New System.Drawing.Point(72, 33)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(69, 28)
        Me.Label23.TabIndex = 77
        Me.Label23.Text = "収入額"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblYear_Shunyu
        '
        Me.lblYear_Shunyu.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblYear_Shunyu.AutoSize = True
        Me.lblYear_Shunyu.BackColor = System.Drawing.Color.White
        Me.lblYear_Shunyu.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblYear_Shunyu.Location = New System.Drawing.Point(334, 64)
        Me.lblYear_Shunyu.Name = "lblYear_Shunyu"
        Me.lblYear_Shunyu.Size = New System.Drawing.Size(52, 23)
        Me.lblYear_Shunyu.TabIndex = 82
        Me.lblYear_Shunyu.Text = "100%"
        Me.lblYear_Shunyu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblShunyu_Gaku
        '
        Me.lblShunyu_Gaku.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblShunyu_Gaku.BackColor = System.Drawing.Color.White
        Me.lblShunyu_Gaku.Font = New System.Drawing.Font("メイリオ", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblShunyu_Gaku.Location = New System.Drawing.Point(228, 33)
        Me.lblShunyu_Gaku.Name = "lblShunyu_Gaku"
        Me.lblShunyu_Gaku.Size = New System.Drawing.Size(158, 28)
        Me.lblShunyu_Gaku.TabIndex = 78
        Me.lblShunyu_Gaku.Text = "1,300,000円"
        Me.lblShunyu_Gaku.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label19
        '
        Me.Label19.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.White
        Me.Label19.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label19.Location = New System.Drawing.Point(228, 64)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(85, 23)
        Me.Label19.TabIndex = 81
        Me.Label19.Text = "前年同月比"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.White
        Me.Label21.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label21.Location = New System.Drawing.Point(21, 64)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(55, 23)
        Me.Label21.TabIndex = 79
        Me.Label21.Text = "前月比"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMonth_Shunyu
        '
        Me.lblMonth_Shunyu.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblMonth_Shunyu.AutoSize = True
        Me.lblMonth_Shunyu.BackColor = System.Drawing.Color.White
        Me.lblMonth_Shunyu.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblMonth_Shunyu.Location = New System.Drawing.Point(108, 64)
        Me.lblMonth_Shunyu.Name = "lblMonth_Shunyu"
        Me.lblMonth_Shunyu.Size = New System.Drawing.Size(52, 23)
        Me.lblMonth_Shunyu.TabIndex = 80
        Me.lblMonth_Shunyu.Text = "108%"
        Me.lblMonth_Shunyu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlNyukyo_Count
        '
        Me.pnlNyukyo_Count.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlNyukyo_Count.Controls.Add(Me.Label29)
        Me.pnlNyukyo_Count.Controls.Add(Me.Label26)
        Me.pnlNyukyo_Count.Controls.Add(Me.Panel2)
        Me.pnlNyukyo_Count.Controls.Add(Me.Label4)
        Me.pnlNyukyo_Count.Controls.Add(Me.Label12)
        Me.pnlNyukyo_Count.Controls.Add(Me.PictureBox2)
        Me.pnlNyukyo_Count.Controls.Add(Me.lblMonth_Nyukyo)
        Me.pnlNyukyo_Count.Controls.Add(Me.Label16)
        Me.pnlNyukyo_Count.Controls.Add(Me.lblNyukyo_Count)
        Me.pnlNyukyo_Count.Controls.Add(Me.lblYear_Nyukyo)
        Me.pnlNyukyo_Count.Controls.Add(Me.Label14)
        Me.pnlNyukyo_Count.Location = New System.Drawing.Point(-2, -1)
        Me.pnlNyukyo_Count.Name = "pnlNyukyo_Count"
        Me.pnlNyukyo_Count.Size = New System.Drawing.Size(418, 280)
        Me.pnlNyukyo_Count.TabIndex = 76
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label29.Location = New System.Drawing.Point(46, 95)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(29, 17)
        Me.Label29.TabIndex = 73
        Me.Label29.Text = "(人)"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label26
        '
        Me.Label26.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label26.Location = New System.Drawing.Point(6, 145)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(19, 51)
        Me.Label26.TabIndex = 71
        Me.Label26.Text = "入" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "居" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "者"
        '
        'Panel2
        '
        Me.Panel2.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.Label20)
        Me.Panel2.Controls.Add(Me.Label22)
        Me.Panel2.Controls.Add(Me.Label24)
        Me.Panel2.Controls.Add(Me.Label25)
        Me.Panel2.Location = New System.Drawing.Point(109, 256)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(200, 20)
        Me.Panel2.TabIndex = 76
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("メイリオ", 7.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label20.Location = New System.Drawing.Point(119, 1)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(74, 17)
        Me.Label20.TabIndex = 74
        Me.Label20.Text = "駐車場入居者"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("メイリオ", 7.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label22.Location = New System.Drawing.Point(27, 1)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(63, 17)
        Me.Label22.TabIndex = 73
        Me.Label22.Text = "家賃入居者"
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.LightSeaGreen
        Me.Label24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label24.Location = New System.Drawing.Point(6, 4)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(10, 10)
        Me.Label24.TabIndex = 71
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.LightSalmon
        Me.Label25.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label25.Location = New System.Drawing.Point(98, 4)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(10, 10)
        Me.Label25.TabIndex = 72
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(179, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 20)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "入居者数"
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.White
        Me.Label12.Font = New System.Drawing.Font("メイリオ", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label12.Location = New System.Drawing.Point(72, 33)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(88, 28)
        Me.Label12.TabIndex = 3
        Me.Label12.Text = "入居者数"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.Location = New System.Drawing.Point(6, 98)
        Me.PictureBox2.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(408, 175)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 2
        Me.PictureBox2.TabStop = False
        '
        'lblMonth_Nyukyo
        '
        Me.lblMonth_Nyukyo.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblMonth_Nyukyo.AutoSize = True
        Me.lblMonth_Nyukyo.BackColor = System.Drawing.Color.White
        Me.lblMonth_Nyukyo.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblMonth_Nyukyo.Location = New System.Drawing.Point(108, 64)
        Me.lblMonth_Nyukyo.Name = "lblMonth_Nyukyo"
        Me.lblMonth_Nyukyo.Size = New System.Drawing.Size(52, 23)
        Me.lblMonth_Nyukyo.TabIndex = 6
        Me.lblMonth_Nyukyo.Text = "108%"
        Me.lblMonth_Nyukyo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label16
        '
        Me.Label16.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.White
        Me.Label16.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label16.Location = New System.Drawing.Point(227, 64)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(85, 23)
        Me.Label16.TabIndex = 7
        Me.Label16.Text = "前年同月比"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNyukyo_Count
        '
        Me.lblNyukyo_Count.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblNyukyo_Count.BackColor = System.Drawing.Color.White
        Me.lblNyukyo_Count.Font = New System.Drawing.Font("メイリオ", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblNyukyo_Count.Location = New System.Drawing.Point(227, 33)
        Me.lblNyukyo_Count.Name = "lblNyukyo_Count"
        Me.lblNyukyo_Count.Size = New System.Drawing.Size(159, 28)
        Me.lblNyukyo_Count.TabIndex = 4
        Me.lblNyukyo_Count.Text = "13人"
        Me.lblNyukyo_Count.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblYear_Nyukyo
        '
        Me.lblYear_Nyukyo.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblYear_Nyukyo.AutoSize = True
        Me.lblYear_Nyukyo.BackColor = System.Drawing.Color.White
        Me.lblYear_Nyukyo.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblYear_Nyukyo.Location = New System.Drawing.Point(334, 64)
        Me.lblYear_Nyukyo.Name = "lblYear_Nyukyo"
        Me.lblYear_Nyukyo.Size = New System.Drawing.Size(52, 23)
        Me.lblYear_Nyukyo.TabIndex = 8
        Me.lblYear_Nyukyo.Text = "100%"
        Me.lblYear_Nyukyo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.White
        Me.Label14.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label14.Location = New System.Drawing.Point(21, 64)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(55, 23)
        Me.Label14.TabIndex = 5
        Me.Label14.Text = "前月比"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlResult
        '
        Me.pnlResult.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.pnlResult.Controls.Add(Me.lblNyukyo_Kikan)
        Me.pnlResult.Controls.Add(Me.lblEmptyRoom_Kikan)
        Me.pnlResult.Controls.Add(Me.lblEmptyRoom_Rate)
        Me.pnlResult.Controls.Add(Me.lblCancel_Rate)
        Me.pnlResult.Controls.Add(Me.lblYachin_Mikaishu)
        Me.pnlResult.Controls.Add(Me.lblEmptyRoom_Count)
        Me.pnlResult.Controls.Add(Me.lblYachin_Tanka)
        Me.pnlResult.Controls.Add(Me.Label11)
        Me.pnlResult.Controls.Add(Me.Label10)
        Me.pnlResult.Controls.Add(Me.Label9)
        Me.pnlResult.Controls.Add(Me.Label8)
        Me.pnlResult.Controls.Add(Me.Label7)
        Me.pnlResult.Controls.Add(Me.Label6)
        Me.pnlResult.Controls.Add(Me.Label5)
        Me.pnlResult.Location = New System.Drawing.Point(25, 444)
        Me.pnlResult.Name = "pnlResult"
        Me.pnlResult.Size = New System.Drawing.Size(837, 215)
        Me.pnlResult.TabIndex = 65
        '
        'lblNyukyo_Kikan
        '
        Me.lblNyukyo_Kikan.Anchor = CType((System.Windows.Forms.AnchorStyles.Right Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.lblNyukyo_Kikan.BackColor = System.Drawing.Color.White
        Me.lblNyukyo_Kikan.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNyukyo_Kikan.Font = New System.Drawing.Font("メイリオ", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblNyukyo_Kikan.Location = New System.Drawing.Point(614, 130)
        Me.lblNyukyo_Kikan.Name = "lblNyukyo_Kikan"
        Me.lblNyukyo_Kikan.Size = New System.Drawing.Size(220, 75)
        Me.lblNyukyo_Kikan.TabIndex = 13
        Me.lblNyukyo_Kikan.Text = "12年3ヶ月"
        Me.lblNyukyo_Kikan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEmptyRoom_Kikan
        '
        Me.lblEmptyRoom_Kikan.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.lblEmptyRoom_Kikan.BackColor = System.Drawing.Color.White
        Me.lblEmptyRoom_Kikan.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblEmptyRoom_Kikan.Font = New System.Drawing.Font("メイリオ", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblEmptyRoom_Kikan.Location = New System.Drawing.Point(353, 131)
        Me.lblEmptyRoom_Kikan.Name = "lblEmptyRoom_Kikan"
        Me.lblEmptyRoom_Kikan.Size = New System.Drawing.Size(220, 75)
        Me.lblEmptyRoom_Kikan.TabIndex = 12
        Me.lblEmptyRoom_Kikan.Text = "6ヶ月"
        Me.lblEmptyRoom_Kikan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEmptyRoom_Rate
        '
        Me.lblEmptyRoom_Rate.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.lblEmptyRoom_Rate.BackColor = System.Drawing.Color.White
        Me.lblEmptyRoom_Rate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblEmptyRoom_Rate.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblEmptyRoom_Rate.Location = New System.Drawing.Point(163, 156)
        Me.lblEmptyRoom_Rate.Name = "lblEmptyRoom_Rate"
        Me.lblEmptyRoom_Rate.Size = New System.Drawing.Size(150, 50)
        Me.lblEmptyRoom_Rate.TabIndex = 11
        Me.lblEmptyRoom_Rate.Text = "5.7%"
        Me.lblEmptyRoom_Rate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblCancel_Rate
        '
        Me.lblCancel_Rate.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.lblCancel_Rate.BackColor = System.Drawing.Color.White
        Me.lblCancel_Rate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCancel_Rate.Font = New System.Drawing.Font("メイリオ", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblCancel_Rate.Location = New System.Drawing.Point(3, 157)
        Me.lblCancel_Rate.Name = "lblCancel_Rate"
        Me.lblCancel_Rate.Size = New System.Drawing.Size(150, 50)
        Me.lblCancel_Rate.TabIndex = 10
        Me.lblCancel_Rate.Text = "7.6%"
        Me.lblCancel_Rate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblYachin_Mikaishu
        '
        Me.lblYachin_Mikaishu.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblYachin_Mikaishu.BackColor = System.Drawing.Color.White
        Me.lblYachin_Mikaishu.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblYachin_Mikaishu.Font = New System.Drawing.Font("メイリオ", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblYachin_Mikaishu.Location = New System.Drawing.Point(614, 25)
        Me.lblYachin_Mikaishu.Name = "lblYachin_Mikaishu"
        Me.lblYachin_Mikaishu.Size = New System.Drawing.Size(220, 75)
        Me.lblYachin_Mikaishu.TabIndex = 9
        Me.lblYachin_Mikaishu.Text = "110,000円"
        Me.lblYachin_Mikaishu.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEmptyRoom_Count
        '
        Me.lblEmptyRoom_Count.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblEmptyRoom_Count.BackColor = System.Drawing.Color.White
        Me.lblEmptyRoom_Count.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblEmptyRoom_Count.Font = New System.Drawing.Font("メイリオ", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblEmptyRoom_Count.Location = New System.Drawing.Point(353, 25)
        Me.lblEmptyRoom_Count.Name = "lblEmptyRoom_Count"
        Me.lblEmptyRoom_Count.Size = New System.Drawing.Size(220, 75)
        Me.lblEmptyRoom_Count.TabIndex = 8
        Me.lblEmptyRoom_Count.Text = "0部屋"
        Me.lblEmptyRoom_Count.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblYachin_Tanka
        '
        Me.lblYachin_Tanka.BackColor = System.Drawing.Color.White
        Me.lblYachin_Tanka.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblYachin_Tanka.Font = New System.Drawing.Font("メイリオ", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblYachin_Tanka.Location = New System.Drawing.Point(3, 25)
        Me.lblYachin_Tanka.Name = "lblYachin_Tanka"
        Me.lblYachin_Tanka.Size = New System.Drawing.Size(310, 100)
        Me.lblYachin_Tanka.TabIndex = 7
        Me.lblYachin_Tanka.Text = "100,000円/人"
        Me.lblYachin_Tanka.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Right Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(680, 111)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(87, 20)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "平均入居期間"
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(419, 111)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(87, 20)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "平均空室期間"
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(200, 137)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(74, 20)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "期間空室率"
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(53, 138)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 20)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "解約率"
        '
        'Label7
        '
        Me.Label7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(686, 6)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(74, 20)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "未回収家賃"
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(438, 6)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 20)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "空室数"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(127, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 20)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "家賃単価"
        '
        'btnBefore
        '
        Me.btnBefore.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBefore.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnBefore.Location = New System.Drawing.Point(25, 98)
        Me.btnBefore.Name = "btnBefore"
        Me.btnBefore.Size = New System.Drawing.Size(28, 28)
        Me.btnBefore.TabIndex = 5
        Me.btnBefore.Text = "◀"
        Me.btnBefore.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBefore.UseVisualStyleBackColor = True
        '
        'btnAfter
        '
        Me.btnAfter.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAfter.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnAfter.Location = New System.Drawing.Point(834, 98)
        Me.btnAfter.Name = "btnAfter"
        Me.btnAfter.Size = New System.Drawing.Size(28, 28)
        Me.btnAfter.TabIndex = 6
        Me.btnAfter.Text = "▶"
        Me.btnAfter.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAfter.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(59, 101)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(1)
        Me.Label1.Size = New System.Drawing.Size(37, 22)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "前月"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(793, 102)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 20)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "翌月"
        '
        'lblTAISHO_ID
        '
        Me.lblTAISHO_ID.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.lblTAISHO_ID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTAISHO_ID.Location = New System.Drawing.Point(600, 98)
        Me.lblTAISHO_ID.Name = "lblTAISHO_ID"
        Me.lblTAISHO_ID.Padding = New System.Windows.Forms.Padding(1)
        Me.lblTAISHO_ID.Size = New System.Drawing.Size(100, 27)
        Me.lblTAISHO_ID.TabIndex = 70
        Me.lblTAISHO_ID.Text = "対象ID"
        Me.lblTAISHO_ID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTAISHO_ID.Visible = False
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnSearch.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnSearch.FlatAppearance.BorderSize = 0
        Me.btnSearch.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnSearch.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnSearch.Location = New System.Drawing.Point(631, 12)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(105, 35)
        Me.btnSearch.TabIndex = 7
        Me.btnSearch.Text = "検索"
        Me.btnSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'lblRoomCount
        '
        Me.lblRoomCount.Location = New System.Drawing.Point(30, 25)
        Me.lblRoomCount.Name = "lblRoomCount"
        Me.lblRoomCount.Padding = New System.Windows.Forms.Padding(1)
        Me.lblRoomCount.Size = New System.Drawing.Size(170, 25)
        Me.lblRoomCount.TabIndex = 162
        Me.lblRoomCount.Text = "管理戸数： 9,999件"
        Me.lblRoomCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmOshiraseList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(884, 676)
        Me.Controls.Add(Me.lblRoomCount)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.scGraph)
        Me.Controls.Add(Me.lblTAISHO_ID)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnAfter)
        Me.Controls.Add(Me.btnBefore)
        Me.Controls.Add(Me.pnlResult)
        Me.Controls.Add(Me.txtTAISHO_DATE)
        Me.Controls.Add(Me.cmbDATE_KBN)
        Me.Controls.Add(Me.lblTAISHO_MEI)
        Me.Controls.Add(Me.btnTaisho_Mei)
        Me.Controls.Add(Me.txtTAISHO_NO)
        Me.Controls.Add(Me.cmbTAISHO_KBN)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Name = "frmOshiraseList"
        Me.Text = "お知らせ一覧"
        Me.scGraph.Panel1.ResumeLayout(False)
        Me.scGraph.Panel2.ResumeLayout(False)
        DirectCast(Me.scGraph, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scGraph.ResumeLayout(False)
        Me.pnlChintai_Shunyu.ResumeLayout(False)
        Me.pnlChintai_Shunyu.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlNyukyo_Count.ResumeLayout(False)
        Me.pnlNyukyo_Count.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlResult.ResumeLayout(False)
        Me.pnlResult.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
