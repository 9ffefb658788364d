Partial Class frmMenu
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMenu))
        Label4 = New Label()
        Label7 = New Label()
        Label10 = New Label()
        Label13 = New Label()
        Label16 = New Label()
        Label19 = New Label()
        Label22 = New Label()
        Label25 = New Label()
        Label28 = New Label()
        Label3 = New Label()
        btnBukkenList = New RoundButton()
        Label31 = New Label()
        btnGuide = New RoundButton()
        Label32 = New Label()
        RoundLabel1 = New RoundLabel()
        RoundLabel2 = New RoundLabel()
        Label2 = New Label()
        btnKeiyakuList = New RoundButton()
        Label1 = New Label()
        RoundLabel3 = New RoundLabel()
        RoundLabel4 = New RoundLabel()
        Label33 = New Label()
        RoundLabel5 = New RoundLabel()
        RoundLabel6 = New RoundLabel()
        btnSeikyushoMake = New RoundButton()
        btnCsvMake = New RoundButton()
        btnKeiyakushaSeikyuList = New RoundButton()
        btnSeikyuList = New RoundButton()
        btnMinyuikinList = New RoundButton()
        btnNyukinMaching = New RoundButton()
        btnNyukinJokyo = New RoundButton()
        btnYanushiNyukinList = New RoundButton()
        btnKozaNyukin = New RoundButton()
        btnKeiyakuNyukin = New RoundButton()
        Label8 = New Label()
        RoundLabel7 = New RoundLabel()
        RoundLabel8 = New RoundLabel()
        btnAzukariList = New RoundButton()
        btnYanushiSeikyu = New RoundButton()
        btnSokinShuturyoku = New RoundButton()
        btnJishashiharaiList = New RoundButton()
        btnYanushiKozyoList = New RoundButton()
        Label9 = New Label()
        RoundLabel9 = New RoundLabel()
        RoundLabel10 = New RoundLabel()
        btnToiawaseList = New RoundButton()
        Label11 = New Label()
        RoundLabel11 = New RoundLabel()
        RoundLabel12 = New RoundLabel()
        btnOshiraseList = New RoundButton()
        Label5 = New Label()
        RoundLabel13 = New RoundLabel()
        RoundLabel14 = New RoundLabel()
        btnSokinMeisai = New RoundButton()
        btnBukkenNenkanSokinList = New RoundButton()
        btnBukkenSokinList = New RoundButton()
        btnNyukinSokinList = New RoundButton()
        Label6 = New Label()
        RoundLabel15 = New RoundLabel()
        RoundLabel16 = New RoundLabel()
        btnAtena = New RoundButton()
        btnGyousha = New RoundButton()
        btnKYSList = New RoundButton()
        btnYanushiList = New RoundButton()
        Label12 = New Label()
        RoundLabel17 = New RoundLabel()
        RoundLabel18 = New RoundLabel()
        btnPassword = New RoundButton()
        btnKanrizyoho = New RoundButton()
        btnMenuMenteList = New RoundButton()
        btnUser = New RoundButton()
        Label14 = New Label()
        RoundLabel19 = New RoundLabel()
        RoundLabel20 = New RoundLabel()
        RoundLabel21 = New RoundLabel()
        RoundLabel22 = New RoundLabel()
        RoundLabel23 = New RoundLabel()
        Button1 = New Button()
        Button2 = New Button()
        Button3 = New Button()
        btnKoteiKoujo = New RoundButton()
        btnKazyo = New RoundButton()
        btnKeiyaku_Koshin = New RoundButton()
        Label17 = New Label()
        btnSokinFileMake = New RoundButton()
        Label18 = New Label()
        btnHoshoGYS = New RoundButton()
        btnNyukinItemList = New RoundButton()
        btnAuthInfo = New Button()
        SuspendLayout()
        ' 
        ' Label4
        ' 
        Label4.Font = New Font("Yu Gothic UI", 16.2F, FontStyle.Regular, GraphicsUnit.Point)
        Label4.ForeColor = Color.White
        Label4.Image = CType(resources.GetObject("Label4.Image"), Image)
        Label4.Location = New Point(184, 47)
        Label4.Margin = New Padding(2, 0, 2, 0)
        Label4.Name = "Label4"
        Label4.Size = New Size(40, 40)
        Label4.TabIndex = 7
        ' 
        ' Label7
        ' 
        Label7.Font = New Font("Yu Gothic UI", 16.2F, FontStyle.Regular, GraphicsUnit.Point)
        Label7.ForeColor = Color.White
        Label7.Image = CType(resources.GetObject("Label7.Image"), Image)
        Label7.Location = New Point(313, 47)
        Label7.Margin = New Padding(2, 0, 2, 0)
        Label7.Name = "Label7"
        Label7.Size = New Size(40, 40)
        Label7.TabIndex = 8
        ' 
        ' Label10
        ' 
        Label10.Font = New Font("Yu Gothic UI", 16.2F, FontStyle.Regular, GraphicsUnit.Point)
        Label10.ForeColor = Color.White
        Label10.Image = CType(resources.GetObject("Label10.Image"), Image)
        Label10.Location = New Point(442, 47)
        Label10.Margin = New Padding(2, 0, 2, 0)
        Label10.Name = "Label10"
        Label10.Size = New Size(40, 40)
        Label10.TabIndex = 9
        ' 
        ' Label13
        ' 
        Label13.Font = New Font("Yu Gothic UI", 16.2F, FontStyle.Regular, GraphicsUnit.Point)
        Label13.ForeColor = Color.White
        Label13.Image = CType(resources.GetObject("Label13.Image"), Image)
        Label13.Location = New Point(571, 47)
        Label13.Margin = New Padding(2, 0, 2, 0)
        Label13.Name = "Label13"
        Label13.Size = New Size(40, 40)
        Label13.TabIndex = 10
        ' 
        ' Label16
        ' 
        Label16.Font = New Font("Yu Gothic UI", 16.2F, FontStyle.Regular, GraphicsUnit.Point)
        Label16.ForeColor = Color.White
        Label16.Image = CType(resources.GetObject("Label16.Image"), Image)
        Label16.Location = New Point(700, 47)
        Label16.Margin = New Padding(2, 0, 2, 0)
        Label16.Name = "Label16"
        Label16.Size = New Size(40, 40)
        Label16.TabIndex = 11
        ' 
        ' Label19
        ' 
        Label19.Font = New Font("Yu Gothic UI", 16.2F, FontStyle.Regular, GraphicsUnit.Point)
        Label19.ForeColor = Color.White
        Label19.Image = CType(resources.GetObject("Label19.Image"), Image)
        Label19.Location = New Point(700, 202)
        Label19.Margin = New Padding(2, 0, 2, 0)
        Label19.Name = "Label19"
        Label19.Size = New Size(40, 40)
        Label19.TabIndex = 57
        ' 
        ' Label22
        ' 
        Label22.Font = New Font("Yu Gothic UI", 16.2F, FontStyle.Regular, GraphicsUnit.Point)
        Label22.ForeColor = Color.White
        Label22.Image = CType(resources.GetObject("Label22.Image"), Image)
        Label22.Location = New Point(829, 47)
        Label22.Margin = New Padding(2, 0, 2, 0)
        Label22.Name = "Label22"
        Label22.Size = New Size(40, 40)
        Label22.TabIndex = 12
        ' 
        ' Label25
        ' 
        Label25.Font = New Font("Yu Gothic UI", 16.2F, FontStyle.Regular, GraphicsUnit.Point)
        Label25.ForeColor = Color.White
        Label25.Image = CType(resources.GetObject("Label25.Image"), Image)
        Label25.Location = New Point(958, 47)
        Label25.Margin = New Padding(2, 0, 2, 0)
        Label25.Name = "Label25"
        Label25.Size = New Size(40, 40)
        Label25.TabIndex = 13
        ' 
        ' Label28
        ' 
        Label28.Font = New Font("Yu Gothic UI", 16.2F, FontStyle.Regular, GraphicsUnit.Point)
        Label28.ForeColor = Color.White
        Label28.Image = CType(resources.GetObject("Label28.Image"), Image)
        Label28.Location = New Point(1087, 47)
        Label28.Margin = New Padding(2, 0, 2, 0)
        Label28.Name = "Label28"
        Label28.Size = New Size(40, 40)
        Label28.TabIndex = 14
        ' 
        ' Label3
        ' 
        Label3.BackColor = SystemColors.Control
        Label3.Font = New Font("Yu Gothic UI", 16.2F, FontStyle.Regular, GraphicsUnit.Point)
        Label3.ForeColor = Color.White
        Label3.Image = CType(resources.GetObject("Label3.Image"), Image)
        Label3.Location = New Point(55, 47)
        Label3.Margin = New Padding(2, 0, 2, 0)
        Label3.Name = "Label3"
        Label3.Size = New Size(40, 40)
        Label3.TabIndex = 6
        ' 
        ' btnBukkenList
        ' 
        btnBukkenList.AutoEllipsis = True
        btnBukkenList.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnBukkenList.BackgroundImageLayout = ImageLayout.Center
        btnBukkenList.FlatAppearance.BorderSize = 2
        btnBukkenList.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        btnBukkenList.Location = New Point(20, 139)
        btnBukkenList.Margin = New Padding(0)
        btnBukkenList.Name = "btnBukkenList"
        btnBukkenList.Padding = New Padding(1)
        btnBukkenList.Round = 10F
        btnBukkenList.Size = New Size(112, 32)
        btnBukkenList.TabIndex = 26
        btnBukkenList.Text = "物件一覧"
        btnBukkenList.TextAlign = ContentAlignment.BottomCenter
        btnBukkenList.UseVisualStyleBackColor = True
        ' 
        ' Label31
        ' 
        Label31.Font = New Font("Yu Gothic UI", 16.2F, FontStyle.Regular, GraphicsUnit.Point)
        Label31.ForeColor = Color.White
        Label31.Image = CType(resources.GetObject("Label31.Image"), Image)
        Label31.Location = New Point(1070, 345)
        Label31.Margin = New Padding(2, 0, 2, 0)
        Label31.Name = "Label31"
        Label31.Size = New Size(101, 102)
        Label31.TabIndex = 80
        ' 
        ' btnGuide
        ' 
        btnGuide.AutoEllipsis = True
        btnGuide.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnGuide.BackColor = Color.White
        btnGuide.BackgroundImageLayout = ImageLayout.Center
        btnGuide.FlatAppearance.BorderSize = 2
        btnGuide.Font = New Font("Yu Gothic UI Semibold", 10.2F, FontStyle.Bold, GraphicsUnit.Point)
        btnGuide.Location = New Point(990, 410)
        btnGuide.Margin = New Padding(0)
        btnGuide.Name = "btnGuide"
        btnGuide.Padding = New Padding(1)
        btnGuide.Round = 20F
        btnGuide.Size = New Size(98, 33)
        btnGuide.TabIndex = 81
        btnGuide.Text = "使い方ガイド"
        btnGuide.UseVisualStyleBackColor = False
        ' 
        ' Label32
        ' 
        Label32.FlatStyle = FlatStyle.Popup
        Label32.Font = New Font("メイリオ", 7.2F, FontStyle.Bold, GraphicsUnit.Point)
        Label32.ForeColor = Color.Black
        Label32.Location = New Point(990, 442)
        Label32.Margin = New Padding(2, 0, 2, 0)
        Label32.Name = "Label32"
        Label32.Size = New Size(184, 27)
        Label32.TabIndex = 82
        Label32.Text = "分かりやすく機能をご紹介します！"
        Label32.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' RoundLabel1
        ' 
        RoundLabel1.BackColor = Color.FromArgb(CByte(56), CByte(58), CByte(128))
        RoundLabel1.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        RoundLabel1.ForeColor = Color.White
        RoundLabel1.Location = New Point(13, 94)
        RoundLabel1.Margin = New Padding(2, 0, 2, 0)
        RoundLabel1.Name = "RoundLabel1"
        RoundLabel1.Round = 10F
        RoundLabel1.Size = New Size(128, 40)
        RoundLabel1.TabIndex = 15
        RoundLabel1.Text = "物件管理"
        RoundLabel1.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' RoundLabel2
        ' 
        RoundLabel2.BackColor = Color.White
        RoundLabel2.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        RoundLabel2.ForeColor = Color.White
        RoundLabel2.Location = New Point(13, 134)
        RoundLabel2.Margin = New Padding(2, 0, 2, 0)
        RoundLabel2.Name = "RoundLabel2"
        RoundLabel2.Round = 10F
        RoundLabel2.Size = New Size(128, 44)
        RoundLabel2.TabIndex = 25
        RoundLabel2.Text = "物件管理"
        RoundLabel2.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Label2
        ' 
        Label2.BackColor = Color.White
        Label2.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        Label2.Location = New Point(13, 129)
        Label2.Margin = New Padding(2, 0, 2, 0)
        Label2.Name = "Label2"
        Label2.Size = New Size(128, 40)
        Label2.TabIndex = 24
        ' 
        ' btnKeiyakuList
        ' 
        btnKeiyakuList.AutoEllipsis = True
        btnKeiyakuList.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnKeiyakuList.BackgroundImageLayout = ImageLayout.Center
        btnKeiyakuList.FlatAppearance.BorderSize = 2
        btnKeiyakuList.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        btnKeiyakuList.Location = New Point(149, 139)
        btnKeiyakuList.Margin = New Padding(0)
        btnKeiyakuList.Name = "btnKeiyakuList"
        btnKeiyakuList.Padding = New Padding(1)
        btnKeiyakuList.Round = 10F
        btnKeiyakuList.Size = New Size(112, 32)
        btnKeiyakuList.TabIndex = 29
        btnKeiyakuList.Text = "契約一覧"
        btnKeiyakuList.TextAlign = ContentAlignment.BottomCenter
        btnKeiyakuList.UseVisualStyleBackColor = True
        ' 
        ' Label1
        ' 
        Label1.BackColor = Color.White
        Label1.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        Label1.Location = New Point(142, 129)
        Label1.Margin = New Padding(2, 0, 2, 0)
        Label1.Name = "Label1"
        Label1.Size = New Size(128, 40)
        Label1.TabIndex = 27
        ' 
        ' RoundLabel3
        ' 
        RoundLabel3.BackColor = Color.FromArgb(CByte(52), CByte(97), CByte(162))
        RoundLabel3.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        RoundLabel3.ForeColor = Color.White
        RoundLabel3.Location = New Point(142, 94)
        RoundLabel3.Margin = New Padding(2, 0, 2, 0)
        RoundLabel3.Name = "RoundLabel3"
        RoundLabel3.Round = 10F
        RoundLabel3.Size = New Size(128, 40)
        RoundLabel3.TabIndex = 16
        RoundLabel3.Text = "契約管理"
        RoundLabel3.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' RoundLabel4
        ' 
        RoundLabel4.BackColor = Color.White
        RoundLabel4.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        RoundLabel4.ForeColor = Color.White
        RoundLabel4.Location = New Point(142, 134)
        RoundLabel4.Margin = New Padding(2, 0, 2, 0)
        RoundLabel4.Name = "RoundLabel4"
        RoundLabel4.Round = 10F
        RoundLabel4.Size = New Size(128, 83)
        RoundLabel4.TabIndex = 28
        RoundLabel4.Text = "物件管理"
        RoundLabel4.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' Label33
        ' 
        Label33.BackColor = Color.White
        Label33.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        Label33.Location = New Point(271, 129)
        Label33.Margin = New Padding(2, 0, 2, 0)
        Label33.Name = "Label33"
        Label33.Size = New Size(128, 40)
        Label33.TabIndex = 31
        ' 
        ' RoundLabel5
        ' 
        RoundLabel5.BackColor = Color.FromArgb(CByte(53), CByte(125), CByte(170))
        RoundLabel5.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        RoundLabel5.ForeColor = Color.White
        RoundLabel5.Location = New Point(271, 94)
        RoundLabel5.Margin = New Padding(2, 0, 2, 0)
        RoundLabel5.Name = "RoundLabel5"
        RoundLabel5.Round = 10F
        RoundLabel5.Size = New Size(128, 40)
        RoundLabel5.TabIndex = 17
        RoundLabel5.Text = "請求管理"
        RoundLabel5.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' RoundLabel6
        ' 
        RoundLabel6.BackColor = Color.White
        RoundLabel6.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        RoundLabel6.ForeColor = Color.White
        RoundLabel6.Location = New Point(271, 134)
        RoundLabel6.Margin = New Padding(2, 0, 2, 0)
        RoundLabel6.Name = "RoundLabel6"
        RoundLabel6.Round = 10F
        RoundLabel6.Size = New Size(128, 159)
        RoundLabel6.TabIndex = 32
        RoundLabel6.Text = "物件管理"
        RoundLabel6.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' btnSeikyushoMake
        ' 
        btnSeikyushoMake.AutoEllipsis = True
        btnSeikyushoMake.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnSeikyushoMake.BackgroundImageLayout = ImageLayout.Center
        btnSeikyushoMake.FlatAppearance.BorderSize = 2
        btnSeikyushoMake.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        btnSeikyushoMake.Location = New Point(278, 139)
        btnSeikyushoMake.Margin = New Padding(0)
        btnSeikyushoMake.Name = "btnSeikyushoMake"
        btnSeikyushoMake.Padding = New Padding(1)
        btnSeikyushoMake.Round = 10F
        btnSeikyushoMake.Size = New Size(112, 32)
        btnSeikyushoMake.TabIndex = 35
        btnSeikyushoMake.Text = "請求書作成"
        btnSeikyushoMake.TextAlign = ContentAlignment.BottomCenter
        btnSeikyushoMake.UseVisualStyleBackColor = True
        ' 
        ' btnCsvMake
        ' 
        btnCsvMake.AutoEllipsis = True
        btnCsvMake.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnCsvMake.BackgroundImageLayout = ImageLayout.Center
        btnCsvMake.FlatAppearance.BorderSize = 2
        btnCsvMake.Font = New Font("メイリオ", 8F, FontStyle.Bold, GraphicsUnit.Point)
        btnCsvMake.Location = New Point(278, 178)
        btnCsvMake.Margin = New Padding(0)
        btnCsvMake.Name = "btnCsvMake"
        btnCsvMake.Padding = New Padding(1)
        btnCsvMake.Round = 10F
        btnCsvMake.Size = New Size(112, 32)
        btnCsvMake.TabIndex = 36
        btnCsvMake.Text = "CSV/全銀協データ"
        btnCsvMake.UseVisualStyleBackColor = True
        ' 
        ' btnKeiyakushaSeikyuList
        ' 
        btnKeiyakushaSeikyuList.AutoEllipsis = True
        btnKeiyakushaSeikyuList.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnKeiyakushaSeikyuList.BackgroundImageLayout = ImageLayout.Center
        btnKeiyakushaSeikyuList.FlatAppearance.BorderSize = 2
        btnKeiyakushaSeikyuList.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        btnKeiyakushaSeikyuList.Location = New Point(278, 256)
        btnKeiyakushaSeikyuList.Margin = New Padding(0)
        btnKeiyakushaSeikyuList.Name = "btnKeiyakushaSeikyuList"
        btnKeiyakushaSeikyuList.Padding = New Padding(1)
        btnKeiyakushaSeikyuList.Round = 10F
        btnKeiyakushaSeikyuList.Size = New Size(112, 32)
        btnKeiyakushaSeikyuList.TabIndex = 38
        btnKeiyakushaSeikyuList.Text = "個別請求"
        btnKeiyakushaSeikyuList.TextAlign = ContentAlignment.BottomCenter
        btnKeiyakushaSeikyuList.UseVisualStyleBackColor = True
        ' 
        ' btnSeikyuList
        ' 
        btnSeikyuList.AutoEllipsis = True
        btnSeikyuList.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnSeikyuList.BackgroundImageLayout = ImageLayout.Center
        btnSeikyuList.FlatAppearance.BorderSize = 2
        btnSeikyuList.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        btnSeikyuList.Location = New Point(278, 217)
        btnSeikyuList.Margin = New Padding(0)
        btnSeikyuList.Name = "btnSeikyuList"
        btnSeikyuList.Padding = New Padding(1)
        btnSeikyuList.Round = 10F
        btnSeikyuList.Size = New Size(112, 32)
        btnSeikyuList.TabIndex = 37
        btnSeikyuList.Text = "請求一覧"
        btnSeikyuList.TextAlign = ContentAlignment.BottomCenter
        btnSeikyuList.UseVisualStyleBackColor = True
        ' 
        ' btnMinyuikinList
        ' 
        btnMinyuikinList.AutoEllipsis = True
        btnMinyuikinList.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnMinyuikinList.BackgroundImageLayout = ImageLayout.Center
        btnMinyuikinList.FlatAppearance.BorderSize = 2
        btnMinyuikinList.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        btnMinyuikinList.Location = New Point(407, 334)
        btnMinyuikinList.Margin = New Padding(0)
        btnMinyuikinList.Name = "btnMinyuikinList"
        btnMinyuikinList.Padding = New Padding(1)
        btnMinyuikinList.Round = 10F
        btnMinyuikinList.Size = New Size(112, 32)
        btnMinyuikinList.TabIndex = 45
        btnMinyuikinList.Text = "未入金一覧"
        btnMinyuikinList.TextAlign = ContentAlignment.BottomCenter
        btnMinyuikinList.UseVisualStyleBackColor = True
        ' 
        ' btnNyukinMaching
        ' 
        btnNyukinMaching.AutoEllipsis = True
        btnNyukinMaching.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnNyukinMaching.BackgroundImageLayout = ImageLayout.Center
        btnNyukinMaching.FlatAppearance.BorderSize = 2
        btnNyukinMaching.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        btnNyukinMaching.Location = New Point(407, 295)
        btnNyukinMaching.Margin = New Padding(0)
        btnNyukinMaching.Name = "btnNyukinMaching"
        btnNyukinMaching.Padding = New Padding(1)
        btnNyukinMaching.Round = 10F
        btnNyukinMaching.Size = New Size(112, 32)
        btnNyukinMaching.TabIndex = 44
        btnNyukinMaching.Text = "入金マッチング"
        btnNyukinMaching.TextAlign = ContentAlignment.BottomCenter
        btnNyukinMaching.UseVisualStyleBackColor = True
        ' 
        ' btnNyukinJokyo
        ' 
        btnNyukinJokyo.AutoEllipsis = True
        btnNyukinJokyo.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnNyukinJokyo.BackgroundImageLayout = ImageLayout.Center
        btnNyukinJokyo.FlatAppearance.BorderSize = 2
        btnNyukinJokyo.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        btnNyukinJokyo.Location = New Point(407, 256)
        btnNyukinJokyo.Margin = New Padding(0)
        btnNyukinJokyo.Name = "btnNyukinJokyo"
        btnNyukinJokyo.Padding = New Padding(1)
        btnNyukinJokyo.Round = 10F
        btnNyukinJokyo.Size = New Size(112, 32)
        btnNyukinJokyo.TabIndex = 43
        btnNyukinJokyo.Text = "入金状況表"
        btnNyukinJokyo.TextAlign = ContentAlignment.BottomCenter
        btnNyukinJokyo.UseVisualStyleBackColor = True
        ' 
        ' btnYanushiNyukinList
        ' 
        btnYanushiNyukinList.AutoEllipsis = True
        btnYanushiNyukinList.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnYanushiNyukinList.BackgroundImageLayout = ImageLayout.Center
        btnYanushiNyukinList.FlatAppearance.BorderSize = 2
        btnYanushiNyukinList.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        btnYanushiNyukinList.Location = New Point(407, 217)
        btnYanushiNyukinList.Margin = New Padding(0)
        btnYanushiNyukinList.Name = "btnYanushiNyukinList"
        btnYanushiNyukinList.Padding = New Padding(1)
        btnYanushiNyukinList.Round = 10F
        btnYanushiNyukinList.Size = New Size(112, 32)
        btnYanushiNyukinList.TabIndex = 42
        btnYanushiNyukinList.Text = "家主・業者入金"
        btnYanushiNyukinList.TextAlign = ContentAlignment.BottomCenter
        btnYanushiNyukinList.UseVisualStyleBackColor = True
        ' 
        ' btnKozaNyukin
        ' 
        btnKozaNyukin.AutoEllipsis = True
        btnKozaNyukin.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnKozaNyukin.BackgroundImageLayout = ImageLayout.Center
        btnKozaNyukin.FlatAppearance.BorderSize = 2
        btnKozaNyukin.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        btnKozaNyukin.Location = New Point(407, 178)
        btnKozaNyukin.Margin = New Padding(0)
        btnKozaNyukin.Name = "btnKozaNyukin"
        btnKozaNyukin.Padding = New Padding(1)
        btnKozaNyukin.Round = 10F
        btnKozaNyukin.Size = New Size(112, 32)
        btnKozaNyukin.TabIndex = 41
        btnKozaNyukin.Text = "口座別入金"
        btnKozaNyukin.TextAlign = ContentAlignment.BottomCenter
        btnKozaNyukin.UseVisualStyleBackColor = True
        ' 
        ' btnKeiyakuNyukin
        ' 
        btnKeiyakuNyukin.AutoEllipsis = True
        btnKeiyakuNyukin.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnKeiyakuNyukin.BackgroundImageLayout = ImageLayout.Center
        btnKeiyakuNyukin.FlatAppearance.BorderSize = 2
        btnKeiyakuNyukin.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        btnKeiyakuNyukin.Location = New Point(407, 139)
        btnKeiyakuNyukin.Margin = New Padding(0)
        btnKeiyakuNyukin.Name = "btnKeiyakuNyukin"
        btnKeiyakuNyukin.Padding = New Padding(1)
        btnKeiyakuNyukin.Round = 10F
        btnKeiyakuNyukin.Size = New Size(112, 32)
        btnKeiyakuNyukin.TabIndex = 40
        btnKeiyakuNyukin.Text = "契約者別入金"
        btnKeiyakuNyukin.TextAlign = ContentAlignment.BottomCenter
        btnKeiyakuNyukin.UseVisualStyleBackColor = True
        ' 
        ' Label8
        ' 
        Label8.BackColor = Color.White
        Label8.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        Label8.Location = New Point(400, 129)
        Label8.Margin = New Padding(2, 0, 2, 0)
        Label8.Name = "Label8"
        Label8.Size = New Size(128, 40)
        Label8.TabIndex = 39
        ' 
        ' RoundLabel7
        ' 
        RoundLabel7.BackColor = Color.FromArgb(CByte(60), CByte(157), CByte(167))
        RoundLabel7.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        RoundLabel7.ForeColor = Color.White
        RoundLabel7.Location = New Point(400, 94)
        RoundLabel7.Margin = New Padding(2, 0, 2, 0)
        RoundLabel7.Name = "RoundLabel7"
        RoundLabel7.Round = 10F
        RoundLabel7.Size = New Size(128, 40)
        RoundLabel7.TabIndex = 18
        RoundLabel7.Text = "入金管理"
        RoundLabel7.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' RoundLabel8
        ' 
        RoundLabel8.BackColor = Color.White
        RoundLabel8.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        RoundLabel8.ForeColor = Color.White
        RoundLabel8.Location = New Point(400, 134)
        RoundLabel8.Margin = New Padding(2, 0, 2, 0)
        RoundLabel8.Name = "RoundLabel8"
        RoundLabel8.Round = 10F
        RoundLabel8.Size = New Size(128, 321)
        RoundLabel8.TabIndex = 39
        RoundLabel8.Text = "物件管理"
        RoundLabel8.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' btnAzukariList
        ' 
        btnAzukariList.AutoEllipsis = True
        btnAzukariList.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnAzukariList.BackgroundImageLayout = ImageLayout.Center
        btnAzukariList.FlatAppearance.BorderSize = 2
        btnAzukariList.Font = New Font("メイリオ", 7.9F, FontStyle.Bold, GraphicsUnit.Point)
        btnAzukariList.Location = New Point(407, 373)
        btnAzukariList.Margin = New Padding(0)
        btnAzukariList.Name = "btnAzukariList"
        btnAzukariList.Padding = New Padding(1)
        btnAzukariList.Round = 10F
        btnAzukariList.Size = New Size(112, 32)
        btnAzukariList.TabIndex = 46
        btnAzukariList.Text = "預り金一覧"
        btnAzukariList.UseVisualStyleBackColor = True
        ' 
        ' btnYanushiSeikyu
        ' 
        btnYanushiSeikyu.AutoEllipsis = True
        btnYanushiSeikyu.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnYanushiSeikyu.BackgroundImageLayout = ImageLayout.Center
        btnYanushiSeikyu.FlatAppearance.BorderSize = 2
        btnYanushiSeikyu.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        btnYanushiSeikyu.Location = New Point(536, 217)
        btnYanushiSeikyu.Margin = New Padding(0)
        btnYanushiSeikyu.Name = "btnYanushiSeikyu"
        btnYanushiSeikyu.Padding = New Padding(1)
        btnYanushiSeikyu.Round = 10F
        btnYanushiSeikyu.Size = New Size(112, 32)
        btnYanushiSeikyu.TabIndex = 50
        btnYanushiSeikyu.Text = "家主請求"
        btnYanushiSeikyu.TextAlign = ContentAlignment.BottomCenter
        btnYanushiSeikyu.UseVisualStyleBackColor = True
        ' 
        ' btnSokinShuturyoku
        ' 
        btnSokinShuturyoku.AutoEllipsis = True
        btnSokinShuturyoku.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnSokinShuturyoku.BackgroundImageLayout = ImageLayout.Center
        btnSokinShuturyoku.FlatAppearance.BorderSize = 2
        btnSokinShuturyoku.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        btnSokinShuturyoku.Location = New Point(536, 296)
        btnSokinShuturyoku.Margin = New Padding(0)
        btnSokinShuturyoku.Name = "btnSokinShuturyoku"
        btnSokinShuturyoku.Padding = New Padding(1)
        btnSokinShuturyoku.Round = 10F
        btnSokinShuturyoku.Size = New Size(112, 32)
        btnSokinShuturyoku.TabIndex = 53
        btnSokinShuturyoku.Text = "送金データ出力"
        btnSokinShuturyoku.TextAlign = ContentAlignment.BottomCenter
        btnSokinShuturyoku.UseVisualStyleBackColor = True
        ' 
        ' btnJishashiharaiList
        ' 
        btnJishashiharaiList.AutoEllipsis = True
        btnJishashiharaiList.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnJishashiharaiList.BackgroundImageLayout = ImageLayout.Center
        btnJishashiharaiList.FlatAppearance.BorderSize = 2
        btnJishashiharaiList.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        btnJishashiharaiList.Location = New Point(536, 256)
        btnJishashiharaiList.Margin = New Padding(0)
        btnJishashiharaiList.Name = "btnJishashiharaiList"
        btnJishashiharaiList.Padding = New Padding(1)
        btnJishashiharaiList.Round = 10F
        btnJishashiharaiList.Size = New Size(112, 32)
        btnJishashiharaiList.TabIndex = 51
        btnJishashiharaiList.Text = "自社支払登録"
        btnJishashiharaiList.TextAlign = ContentAlignment.BottomCenter
        btnJishashiharaiList.UseVisualStyleBackColor = True
        ' 
        ' btnYanushiKozyoList
        ' 
        btnYanushiKozyoList.AutoEllipsis = True
        btnYanushiKozyoList.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnYanushiKozyoList.BackgroundImageLayout = ImageLayout.Center
        btnYanushiKozyoList.FlatAppearance.BorderSize = 2
        btnYanushiKozyoList.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        btnYanushiKozyoList.Location = New Point(536, 139)
        btnYanushiKozyoList.Margin = New Padding(0)
        btnYanushiKozyoList.Name = "btnYanushiKozyoList"
        btnYanushiKozyoList.Padding = New Padding(1)
        btnYanushiKozyoList.Round = 10F
        btnYanushiKozyoList.Size = New Size(112, 32)
        btnYanushiKozyoList.TabIndex = 49
        btnYanushiKozyoList.Text = "家主控除登録"
        btnYanushiKozyoList.TextAlign = ContentAlignment.BottomCenter
        btnYanushiKozyoList.UseVisualStyleBackColor = True
        ' 
        ' Label9
        ' 
        Label9.BackColor = Color.White
        Label9.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        Label9.Location = New Point(529, 129)
        Label9.Margin = New Padding(2, 0, 2, 0)
        Label9.Name = "Label9"
        Label9.Size = New Size(128, 40)
        Label9.TabIndex = 47
        ' 
        ' RoundLabel9
        ' 
        RoundLabel9.BackColor = Color.FromArgb(CByte(70), CByte(156), CByte(125))
        RoundLabel9.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        RoundLabel9.ForeColor = Color.White
        RoundLabel9.Location = New Point(529, 94)
        RoundLabel9.Margin = New Padding(2, 0, 2, 0)
        RoundLabel9.Name = "RoundLabel9"
        RoundLabel9.Round = 10F
        RoundLabel9.Size = New Size(128, 40)
        RoundLabel9.TabIndex = 19
        RoundLabel9.Text = "送金管理"
        RoundLabel9.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' RoundLabel10
        ' 
        RoundLabel10.BackColor = Color.White
        RoundLabel10.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        RoundLabel10.ForeColor = Color.White
        RoundLabel10.Location = New Point(529, 134)
        RoundLabel10.Margin = New Padding(2, 0, 2, 0)
        RoundLabel10.Name = "RoundLabel10"
        RoundLabel10.Round = 10F
        RoundLabel10.Size = New Size(128, 240)
        RoundLabel10.TabIndex = 48
        RoundLabel10.Text = "物件管理"
        RoundLabel10.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' btnToiawaseList
        ' 
        btnToiawaseList.AutoEllipsis = True
        btnToiawaseList.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnToiawaseList.BackgroundImageLayout = ImageLayout.Center
        btnToiawaseList.FlatAppearance.BorderSize = 2
        btnToiawaseList.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        btnToiawaseList.Location = New Point(665, 139)
        btnToiawaseList.Margin = New Padding(0)
        btnToiawaseList.Name = "btnToiawaseList"
        btnToiawaseList.Padding = New Padding(1)
        btnToiawaseList.Round = 10F
        btnToiawaseList.Size = New Size(112, 32)
        btnToiawaseList.TabIndex = 56
        btnToiawaseList.Text = "問い合わせ一覧"
        btnToiawaseList.TextAlign = ContentAlignment.BottomCenter
        btnToiawaseList.UseVisualStyleBackColor = True
        ' 
        ' Label11
        ' 
        Label11.BackColor = Color.White
        Label11.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        Label11.Location = New Point(658, 129)
        Label11.Margin = New Padding(2, 0, 2, 0)
        Label11.Name = "Label11"
        Label11.Size = New Size(128, 40)
        Label11.TabIndex = 54
        ' 
        ' RoundLabel11
        ' 
        RoundLabel11.BackColor = Color.FromArgb(CByte(133), CByte(173), CByte(58))
        RoundLabel11.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        RoundLabel11.ForeColor = Color.White
        RoundLabel11.Location = New Point(658, 94)
        RoundLabel11.Margin = New Padding(2, 0, 2, 0)
        RoundLabel11.Name = "RoundLabel11"
        RoundLabel11.Round = 10F
        RoundLabel11.Size = New Size(128, 40)
        RoundLabel11.TabIndex = 20
        RoundLabel11.Text = "問合管理"
        RoundLabel11.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' RoundLabel12
        ' 
        RoundLabel12.BackColor = Color.White
        RoundLabel12.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        RoundLabel12.ForeColor = Color.White
        RoundLabel12.Location = New Point(658, 134)
        RoundLabel12.Margin = New Padding(2, 0, 2, 0)
        RoundLabel12.Name = "RoundLabel12"
        RoundLabel12.Round = 10F
        RoundLabel12.Size = New Size(128, 44)
        RoundLabel12.TabIndex = 55
        RoundLabel12.Text = "物件管理"
        RoundLabel12.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' btnOshiraseList
        ' 
        btnOshiraseList.AutoEllipsis = True
        btnOshiraseList.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnOshiraseList.BackgroundImageLayout = ImageLayout.Center
        btnOshiraseList.FlatAppearance.BorderSize = 2
        btnOshiraseList.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        btnOshiraseList.Location = New Point(665, 296)
        btnOshiraseList.Margin = New Padding(0)
        btnOshiraseList.Name = "btnOshiraseList"
        btnOshiraseList.Padding = New Padding(1)
        btnOshiraseList.Round = 10F
        btnOshiraseList.Size = New Size(112, 32)
        btnOshiraseList.TabIndex = 61
        btnOshiraseList.Text = "お知らせ一覧"
        btnOshiraseList.TextAlign = ContentAlignment.BottomCenter
        btnOshiraseList.UseVisualStyleBackColor = True
        ' 
        ' Label5
        ' 
        Label5.BackColor = Color.White
        Label5.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        Label5.Location = New Point(658, 286)
        Label5.Margin = New Padding(2, 0, 2, 0)
        Label5.Name = "Label5"
        Label5.Size = New Size(128, 40)
        Label5.TabIndex = 59
        ' 
        ' RoundLabel13
        ' 
        RoundLabel13.BackColor = Color.FromArgb(CByte(133), CByte(173), CByte(58))
        RoundLabel13.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        RoundLabel13.ForeColor = Color.White
        RoundLabel13.Location = New Point(658, 251)
        RoundLabel13.Margin = New Padding(2, 0, 2, 0)
        RoundLabel13.Name = "RoundLabel13"
        RoundLabel13.Round = 10F
        RoundLabel13.Size = New Size(128, 40)
        RoundLabel13.TabIndex = 58
        RoundLabel13.Text = "目標管理"
        RoundLabel13.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' RoundLabel14
        ' 
        RoundLabel14.BackColor = Color.White
        RoundLabel14.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        RoundLabel14.ForeColor = Color.White
        RoundLabel14.Location = New Point(658, 291)
        RoundLabel14.Margin = New Padding(2, 0, 2, 0)
        RoundLabel14.Name = "RoundLabel14"
        RoundLabel14.Round = 10F
        RoundLabel14.Size = New Size(128, 45)
        RoundLabel14.TabIndex = 60
        RoundLabel14.Text = "物件管理"
        RoundLabel14.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' btnSokinMeisai
        ' 
        btnSokinMeisai.AutoEllipsis = True
        btnSokinMeisai.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnSokinMeisai.BackgroundImageLayout = ImageLayout.Center
        btnSokinMeisai.FlatAppearance.BorderSize = 2
        btnSokinMeisai.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        btnSokinMeisai.Location = New Point(794, 256)
        btnSokinMeisai.Margin = New Padding(0)
        btnSokinMeisai.Name = "btnSokinMeisai"
        btnSokinMeisai.Padding = New Padding(1)
        btnSokinMeisai.Round = 10F
        btnSokinMeisai.Size = New Size(112, 32)
        btnSokinMeisai.TabIndex = 67
        btnSokinMeisai.Text = "送金明細"
        btnSokinMeisai.TextAlign = ContentAlignment.BottomCenter
        btnSokinMeisai.UseVisualStyleBackColor = True
        ' 
        ' btnBukkenNenkanSokinList
        ' 
        btnBukkenNenkanSokinList.AutoEllipsis = True
        btnBukkenNenkanSokinList.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnBukkenNenkanSokinList.BackgroundImageLayout = ImageLayout.Center
        btnBukkenNenkanSokinList.FlatAppearance.BorderSize = 2
        btnBukkenNenkanSokinList.Font = New Font("メイリオ", 7.9F, FontStyle.Bold, GraphicsUnit.Point)
        btnBukkenNenkanSokinList.Location = New Point(794, 217)
        btnBukkenNenkanSokinList.Margin = New Padding(0)
        btnBukkenNenkanSokinList.Name = "btnBukkenNenkanSokinList"
        btnBukkenNenkanSokinList.Padding = New Padding(1)
        btnBukkenNenkanSokinList.Round = 10F
        btnBukkenNenkanSokinList.Size = New Size(112, 32)
        btnBukkenNenkanSokinList.TabIndex = 66
        btnBukkenNenkanSokinList.Text = "物件別年間送金一覧"
        btnBukkenNenkanSokinList.UseVisualStyleBackColor = True
        ' 
        ' btnBukkenSokinList
        ' 
        btnBukkenSokinList.AutoEllipsis = True
        btnBukkenSokinList.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnBukkenSokinList.BackgroundImageLayout = ImageLayout.Center
        btnBukkenSokinList.FlatAppearance.BorderSize = 2
        btnBukkenSokinList.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        btnBukkenSokinList.Location = New Point(794, 178)
        btnBukkenSokinList.Margin = New Padding(0)
        btnBukkenSokinList.Name = "btnBukkenSokinList"
        btnBukkenSokinList.Padding = New Padding(1)
        btnBukkenSokinList.Round = 10F
        btnBukkenSokinList.Size = New Size(112, 32)
        btnBukkenSokinList.TabIndex = 65
        btnBukkenSokinList.Text = "物件別送金一覧"
        btnBukkenSokinList.TextAlign = ContentAlignment.BottomCenter
        btnBukkenSokinList.UseVisualStyleBackColor = True
        ' 
        ' btnNyukinSokinList
        ' 
        btnNyukinSokinList.AutoEllipsis = True
        btnNyukinSokinList.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnNyukinSokinList.BackgroundImageLayout = ImageLayout.Center
        btnNyukinSokinList.FlatAppearance.BorderSize = 2
        btnNyukinSokinList.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        btnNyukinSokinList.Location = New Point(794, 139)
        btnNyukinSokinList.Margin = New Padding(0)
        btnNyukinSokinList.Name = "btnNyukinSokinList"
        btnNyukinSokinList.Padding = New Padding(1)
        btnNyukinSokinList.Round = 10F
        btnNyukinSokinList.Size = New Size(112, 32)
        btnNyukinSokinList.TabIndex = 64
        btnNyukinSokinList.Text = "入金・送金一覧"
        btnNyukinSokinList.TextAlign = ContentAlignment.BottomCenter
        btnNyukinSokinList.UseVisualStyleBackColor = True
        ' 
        ' Label6
        ' 
        Label6.BackColor = Color.White
        Label6.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        Label6.Location = New Point(787, 129)
        Label6.Margin = New Padding(2, 0, 2, 0)
        Label6.Name = "Label6"
        Label6.Size = New Size(128, 40)
        Label6.TabIndex = 62
        ' 
        ' RoundLabel15
        ' 
        RoundLabel15.BackColor = Color.FromArgb(CByte(189), CByte(187), CByte(0))
        RoundLabel15.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        RoundLabel15.ForeColor = Color.White
        RoundLabel15.Location = New Point(787, 94)
        RoundLabel15.Margin = New Padding(2, 0, 2, 0)
        RoundLabel15.Name = "RoundLabel15"
        RoundLabel15.Round = 10F
        RoundLabel15.Size = New Size(128, 40)
        RoundLabel15.TabIndex = 21
        RoundLabel15.Text = "収支管理"
        RoundLabel15.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' RoundLabel16
        ' 
        RoundLabel16.BackColor = Color.White
        RoundLabel16.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        RoundLabel16.ForeColor = Color.White
        RoundLabel16.Location = New Point(787, 134)
        RoundLabel16.Margin = New Padding(2, 0, 2, 0)
        RoundLabel16.Name = "RoundLabel16"
        RoundLabel16.Round = 10F
        RoundLabel16.Size = New Size(128, 159)
        RoundLabel16.TabIndex = 63
        RoundLabel16.Text = "物件管理"
        RoundLabel16.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' btnAtena
        ' 
        btnAtena.AutoEllipsis = True
        btnAtena.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnAtena.BackgroundImageLayout = ImageLayout.Center
        btnAtena.FlatAppearance.BorderSize = 2
        btnAtena.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        btnAtena.Location = New Point(923, 296)
        btnAtena.Margin = New Padding(0)
        btnAtena.Name = "btnAtena"
        btnAtena.Padding = New Padding(1)
        btnAtena.Round = 10F
        btnAtena.Size = New Size(112, 32)
        btnAtena.TabIndex = 73
        btnAtena.Text = "宛名印刷"
        btnAtena.TextAlign = ContentAlignment.BottomCenter
        btnAtena.UseVisualStyleBackColor = True
        ' 
        ' btnGyousha
        ' 
        btnGyousha.AutoEllipsis = True
        btnGyousha.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnGyousha.BackgroundImageLayout = ImageLayout.Center
        btnGyousha.FlatAppearance.BorderSize = 2
        btnGyousha.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        btnGyousha.Location = New Point(923, 217)
        btnGyousha.Margin = New Padding(0)
        btnGyousha.Name = "btnGyousha"
        btnGyousha.Padding = New Padding(1)
        btnGyousha.Round = 10F
        btnGyousha.Size = New Size(112, 32)
        btnGyousha.TabIndex = 72
        btnGyousha.Text = "関連業者情報"
        btnGyousha.TextAlign = ContentAlignment.BottomCenter
        btnGyousha.UseVisualStyleBackColor = True
        ' 
        ' btnKYSList
        ' 
        btnKYSList.AutoEllipsis = True
        btnKYSList.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnKYSList.BackgroundImageLayout = ImageLayout.Center
        btnKYSList.FlatAppearance.BorderSize = 2
        btnKYSList.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        btnKYSList.Location = New Point(923, 178)
        btnKYSList.Margin = New Padding(0)
        btnKYSList.Name = "btnKYSList"
        btnKYSList.Padding = New Padding(1)
        btnKYSList.Round = 10F
        btnKYSList.Size = New Size(112, 32)
        btnKYSList.TabIndex = 71
        btnKYSList.Text = "契約者情報"
        btnKYSList.TextAlign = ContentAlignment.BottomCenter
        btnKYSList.UseVisualStyleBackColor = True
        ' 
        ' btnYanushiList
        ' 
        btnYanushiList.AutoEllipsis = True
        btnYanushiList.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnYanushiList.BackgroundImageLayout = ImageLayout.Center
        btnYanushiList.FlatAppearance.BorderSize = 2
        btnYanushiList.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        btnYanushiList.Location = New Point(923, 139)
        btnYanushiList.Margin = New Padding(0)
        btnYanushiList.Name = "btnYanushiList"
        btnYanushiList.Padding = New Padding(1)
        btnYanushiList.Round = 10F
        btnYanushiList.Size = New Size(112, 32)
        btnYanushiList.TabIndex = 70
        btnYanushiList.Text = "家主情報"
        btnYanushiList.TextAlign = ContentAlignment.BottomCenter
        btnYanushiList.UseVisualStyleBackColor = True
        ' 
        ' Label12
        ' 
        Label12.BackColor = Color.White
        Label12.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        Label12.Location = New Point(916, 129)
        Label12.Margin = New Padding(2, 0, 2, 0)
        Label12.Name = "Label12"
        Label12.Size = New Size(128, 40)
        Label12.TabIndex = 68
        ' 
        ' RoundLabel17
        ' 
        RoundLabel17.BackColor = Color.FromArgb(CByte(197), CByte(159), CByte(19))
        RoundLabel17.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        RoundLabel17.ForeColor = Color.White
        RoundLabel17.Location = New Point(916, 94)
        RoundLabel17.Margin = New Padding(2, 0, 2, 0)
        RoundLabel17.Name = "RoundLabel17"
        RoundLabel17.Round = 10F
        RoundLabel17.Size = New Size(128, 40)
        RoundLabel17.TabIndex = 22
        RoundLabel17.Text = "  家主・契約者管理"
        RoundLabel17.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' RoundLabel18
        ' 
        RoundLabel18.BackColor = Color.White
        RoundLabel18.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        RoundLabel18.ForeColor = Color.White
        RoundLabel18.Location = New Point(916, 134)
        RoundLabel18.Margin = New Padding(2, 0, 2, 0)
        RoundLabel18.Name = "RoundLabel18"
        RoundLabel18.Round = 10F
        RoundLabel18.Size = New Size(128, 202)
        RoundLabel18.TabIndex = 69
        RoundLabel18.Text = "物件管理"
        RoundLabel18.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' btnPassword
        ' 
        btnPassword.AutoEllipsis = True
        btnPassword.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnPassword.BackgroundImageLayout = ImageLayout.Center
        btnPassword.FlatAppearance.BorderSize = 2
        btnPassword.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        btnPassword.Location = New Point(1052, 296)
        btnPassword.Margin = New Padding(0)
        btnPassword.Name = "btnPassword"
        btnPassword.Padding = New Padding(1)
        btnPassword.Round = 10F
        btnPassword.Size = New Size(112, 32)
        btnPassword.TabIndex = 79
        btnPassword.Text = "パスワード変更"
        btnPassword.TextAlign = ContentAlignment.BottomCenter
        btnPassword.UseVisualStyleBackColor = True
        ' 
        ' btnKanrizyoho
        ' 
        btnKanrizyoho.AutoEllipsis = True
        btnKanrizyoho.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnKanrizyoho.BackgroundImageLayout = ImageLayout.Center
        btnKanrizyoho.FlatAppearance.BorderSize = 2
        btnKanrizyoho.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        btnKanrizyoho.Location = New Point(1052, 217)
        btnKanrizyoho.Margin = New Padding(0)
        btnKanrizyoho.Name = "btnKanrizyoho"
        btnKanrizyoho.Padding = New Padding(1)
        btnKanrizyoho.Round = 10F
        btnKanrizyoho.Size = New Size(112, 32)
        btnKanrizyoho.TabIndex = 78
        btnKanrizyoho.Text = "管理情報設定"
        btnKanrizyoho.TextAlign = ContentAlignment.BottomCenter
        btnKanrizyoho.UseVisualStyleBackColor = True
        ' 
        ' btnMenuMenteList
        ' 
        btnMenuMenteList.AutoEllipsis = True
        btnMenuMenteList.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnMenuMenteList.BackgroundImageLayout = ImageLayout.Center
        btnMenuMenteList.FlatAppearance.BorderSize = 2
        btnMenuMenteList.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        btnMenuMenteList.Location = New Point(1052, 178)
        btnMenuMenteList.Margin = New Padding(0)
        btnMenuMenteList.Name = "btnMenuMenteList"
        btnMenuMenteList.Padding = New Padding(1)
        btnMenuMenteList.Round = 10F
        btnMenuMenteList.Size = New Size(112, 32)
        btnMenuMenteList.TabIndex = 77
        btnMenuMenteList.Text = "操作権限一覧"
        btnMenuMenteList.TextAlign = ContentAlignment.BottomCenter
        btnMenuMenteList.UseVisualStyleBackColor = True
        ' 
        ' btnUser
        ' 
        btnUser.AutoEllipsis = True
        btnUser.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnUser.BackgroundImageLayout = ImageLayout.Center
        btnUser.FlatAppearance.BorderSize = 2
        btnUser.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        btnUser.Location = New Point(1052, 139)
        btnUser.Margin = New Padding(0)
        btnUser.Name = "btnUser"
        btnUser.Padding = New Padding(1)
        btnUser.Round = 10F
        btnUser.Size = New Size(112, 32)
        btnUser.TabIndex = 76
        btnUser.Text = "ユーザメンテ"
        btnUser.TextAlign = ContentAlignment.BottomCenter
        btnUser.UseVisualStyleBackColor = True
        ' 
        ' Label14
        ' 
        Label14.BackColor = Color.White
        Label14.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        Label14.Location = New Point(1045, 129)
        Label14.Margin = New Padding(2, 0, 2, 0)
        Label14.Name = "Label14"
        Label14.Size = New Size(128, 40)
        Label14.TabIndex = 74
        ' 
        ' RoundLabel19
        ' 
        RoundLabel19.BackColor = Color.FromArgb(CByte(154), CByte(154), CByte(154))
        RoundLabel19.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        RoundLabel19.ForeColor = Color.White
        RoundLabel19.Location = New Point(1045, 94)
        RoundLabel19.Margin = New Padding(2, 0, 2, 0)
        RoundLabel19.Name = "RoundLabel19"
        RoundLabel19.Round = 10F
        RoundLabel19.Size = New Size(128, 40)
        RoundLabel19.TabIndex = 23
        RoundLabel19.Text = "マスタメンテ"
        RoundLabel19.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' RoundLabel20
        ' 
        RoundLabel20.BackColor = Color.White
        RoundLabel20.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        RoundLabel20.ForeColor = Color.White
        RoundLabel20.Location = New Point(1045, 134)
        RoundLabel20.Margin = New Padding(2, 0, 2, 0)
        RoundLabel20.Name = "RoundLabel20"
        RoundLabel20.Round = 10F
        RoundLabel20.Size = New Size(128, 202)
        RoundLabel20.TabIndex = 75
        RoundLabel20.Text = "物件管理"
        RoundLabel20.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' RoundLabel21
        ' 
        RoundLabel21.BackColor = Color.White
        RoundLabel21.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        RoundLabel21.ForeColor = Color.White
        RoundLabel21.Location = New Point(0, 0)
        RoundLabel21.Margin = New Padding(2, 0, 2, 0)
        RoundLabel21.Name = "RoundLabel21"
        RoundLabel21.Round = 10F
        RoundLabel21.Size = New Size(1182, 34)
        RoundLabel21.TabIndex = 0
        RoundLabel21.Text = "物件管理"
        RoundLabel21.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' RoundLabel22
        ' 
        RoundLabel22.BackColor = Color.White
        RoundLabel22.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        RoundLabel22.ForeColor = Color.White
        RoundLabel22.Image = CType(resources.GetObject("RoundLabel22.Image"), Image)
        RoundLabel22.Location = New Point(6, 2)
        RoundLabel22.Margin = New Padding(2, 0, 2, 0)
        RoundLabel22.Name = "RoundLabel22"
        RoundLabel22.Round = 10F
        RoundLabel22.Size = New Size(118, 28)
        RoundLabel22.TabIndex = 1
        RoundLabel22.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' RoundLabel23
        ' 
        RoundLabel23.BackColor = Color.White
        RoundLabel23.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        RoundLabel23.ForeColor = Color.Black
        RoundLabel23.Location = New Point(126, 0)
        RoundLabel23.Margin = New Padding(2, 0, 2, 0)
        RoundLabel23.Name = "RoundLabel23"
        RoundLabel23.Round = 10F
        RoundLabel23.Size = New Size(402, 34)
        RoundLabel23.TabIndex = 2
        RoundLabel23.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Button1
        ' 
        Button1.Location = New Point(1152, 5)
        Button1.Margin = New Padding(2)
        Button1.Name = "Button1"
        Button1.Size = New Size(30, 23)
        Button1.TabIndex = 5
        Button1.Text = "×"
        Button1.UseVisualStyleBackColor = True
        ' 
        ' Button2
        ' 
        Button2.Location = New Point(1118, 5)
        Button2.Margin = New Padding(2)
        Button2.Name = "Button2"
        Button2.Size = New Size(30, 23)
        Button2.TabIndex = 4
        Button2.Text = "□"
        Button2.UseVisualStyleBackColor = True
        ' 
        ' Button3
        ' 
        Button3.Location = New Point(1083, 5)
        Button3.Margin = New Padding(2)
        Button3.Name = "Button3"
        Button3.Size = New Size(30, 23)
        Button3.TabIndex = 3
        Button3.Text = "-"
        Button3.UseVisualStyleBackColor = True
        ' 
        ' btnKoteiKoujo
        ' 
        btnKoteiKoujo.AutoEllipsis = True
        btnKoteiKoujo.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnKoteiKoujo.BackgroundImageLayout = ImageLayout.Center
        btnKoteiKoujo.FlatAppearance.BorderSize = 2
        btnKoteiKoujo.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        btnKoteiKoujo.Location = New Point(536, 178)
        btnKoteiKoujo.Margin = New Padding(0)
        btnKoteiKoujo.Name = "btnKoteiKoujo"
        btnKoteiKoujo.Padding = New Padding(1)
        btnKoteiKoujo.Round = 10F
        btnKoteiKoujo.Size = New Size(112, 32)
        btnKoteiKoujo.TabIndex = 50
        btnKoteiKoujo.Text = "固定控除登録"
        btnKoteiKoujo.TextAlign = ContentAlignment.BottomCenter
        btnKoteiKoujo.UseVisualStyleBackColor = True
        ' 
        ' btnKazyo
        ' 
        btnKazyo.AutoEllipsis = True
        btnKazyo.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnKazyo.BackgroundImageLayout = ImageLayout.Center
        btnKazyo.FlatAppearance.BorderSize = 2
        btnKazyo.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        btnKazyo.Location = New Point(407, 412)
        btnKazyo.Margin = New Padding(0)
        btnKazyo.Name = "btnKazyo"
        btnKazyo.Padding = New Padding(1)
        btnKazyo.Round = 10F
        btnKazyo.Size = New Size(112, 32)
        btnKazyo.TabIndex = 47
        btnKazyo.Text = "過剰金一覧"
        btnKazyo.TextAlign = ContentAlignment.BottomCenter
        btnKazyo.UseVisualStyleBackColor = True
        ' 
        ' btnKeiyaku_Koshin
        ' 
        btnKeiyaku_Koshin.AutoEllipsis = True
        btnKeiyaku_Koshin.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnKeiyaku_Koshin.BackgroundImageLayout = ImageLayout.Center
        btnKeiyaku_Koshin.FlatAppearance.BorderSize = 2
        btnKeiyaku_Koshin.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        btnKeiyaku_Koshin.Location = New Point(149, 178)
        btnKeiyaku_Koshin.Margin = New Padding(0)
        btnKeiyaku_Koshin.Name = "btnKeiyaku_Koshin"
        btnKeiyaku_Koshin.Padding = New Padding(1)
        btnKeiyaku_Koshin.Round = 10F
        btnKeiyaku_Koshin.Size = New Size(112, 32)
        btnKeiyaku_Koshin.TabIndex = 30
        btnKeiyaku_Koshin.Text = "契約更新印刷"
        btnKeiyaku_Koshin.TextAlign = ContentAlignment.BottomCenter
        btnKeiyaku_Koshin.UseVisualStyleBackColor = True
        ' 
        ' Label17
        ' 
        Label17.FlatStyle = FlatStyle.Popup
        Label17.Font = New Font("メイリオ", 9.75F, FontStyle.Bold, GraphicsUnit.Point)
        Label17.ForeColor = Color.Black
        Label17.Location = New Point(6, 480)
        Label17.Margin = New Padding(2, 0, 2, 0)
        Label17.Name = "Label17"
        Label17.Size = New Size(184, 27)
        Label17.TabIndex = 85
        Label17.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' btnSokinFileMake
        ' 
        btnSokinFileMake.AutoEllipsis = True
        btnSokinFileMake.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnSokinFileMake.BackgroundImageLayout = ImageLayout.Center
        btnSokinFileMake.FlatAppearance.BorderSize = 2
        btnSokinFileMake.Font = New Font("メイリオ", 8.25F, FontStyle.Bold, GraphicsUnit.Point)
        btnSokinFileMake.Location = New Point(536, 335)
        btnSokinFileMake.Margin = New Padding(0)
        btnSokinFileMake.Name = "btnSokinFileMake"
        btnSokinFileMake.Padding = New Padding(1)
        btnSokinFileMake.Round = 10F
        btnSokinFileMake.Size = New Size(112, 32)
        btnSokinFileMake.TabIndex = 54
        btnSokinFileMake.Text = "送金ファイル出力"
        btnSokinFileMake.TextAlign = ContentAlignment.BottomCenter
        btnSokinFileMake.UseVisualStyleBackColor = True
        ' 
        ' Label18
        ' 
        Label18.BorderStyle = BorderStyle.FixedSingle
        Label18.FlatStyle = FlatStyle.Popup
        Label18.Font = New Font("メイリオ", 8.25F, FontStyle.Regular, GraphicsUnit.Point)
        Label18.ForeColor = Color.Black
        Label18.Location = New Point(1072, 476)
        Label18.Margin = New Padding(2, 0, 2, 0)
        Label18.Name = "Label18"
        Label18.Size = New Size(95, 27)
        Label18.TabIndex = 86
        Label18.Text = "事業再構築"
        Label18.TextAlign = ContentAlignment.MiddleCenter
        ' 
        ' btnHoshoGYS
        ' 
        btnHoshoGYS.AutoEllipsis = True
        btnHoshoGYS.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnHoshoGYS.BackgroundImageLayout = ImageLayout.Center
        btnHoshoGYS.FlatAppearance.BorderSize = 2
        btnHoshoGYS.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        btnHoshoGYS.Location = New Point(923, 256)
        btnHoshoGYS.Margin = New Padding(0)
        btnHoshoGYS.Name = "btnHoshoGYS"
        btnHoshoGYS.Padding = New Padding(1)
        btnHoshoGYS.Round = 10F
        btnHoshoGYS.Size = New Size(112, 32)
        btnHoshoGYS.TabIndex = 87
        btnHoshoGYS.Text = "保証会社情報"
        btnHoshoGYS.TextAlign = ContentAlignment.BottomCenter
        btnHoshoGYS.UseVisualStyleBackColor = True
        ' 
        ' btnNyukinItemList
        ' 
        btnNyukinItemList.AutoEllipsis = True
        btnNyukinItemList.AutoSizeMode = AutoSizeMode.GrowAndShrink
        btnNyukinItemList.BackgroundImageLayout = ImageLayout.Center
        btnNyukinItemList.FlatAppearance.BorderSize = 2
        btnNyukinItemList.Font = New Font("メイリオ", 9F, FontStyle.Bold, GraphicsUnit.Point)
        btnNyukinItemList.Location = New Point(1052, 256)
        btnNyukinItemList.Margin = New Padding(0)
        btnNyukinItemList.Name = "btnNyukinItemList"
        btnNyukinItemList.Padding = New Padding(1)
        btnNyukinItemList.Round = 10F
        btnNyukinItemList.Size = New Size(112, 32)
        btnNyukinItemList.TabIndex = 88
        btnNyukinItemList.Text = "入金項目メンテ"
        btnNyukinItemList.TextAlign = ContentAlignment.BottomCenter
        btnNyukinItemList.UseVisualStyleBackColor = True
        ' 
        ' btnAuthInfo
        ' 
        btnAuthInfo.FlatStyle = FlatStyle.Popup
        btnAuthInfo.Font = New Font("メイリオ", 8.25F, FontStyle.Regular, GraphicsUnit.Point)
        btnAuthInfo.Location = New Point(958, 476)
        btnAuthInfo.Name = "btnAuthInfo"
        btnAuthInfo.Size = New Size(100, 27)
        btnAuthInfo.TabIndex = 89
        btnAuthInfo.Text = "ライセンス情報"
        btnAuthInfo.UseVisualStyleBackColor = True
        ' 
        ' frmMenu
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        AutoSizeMode = AutoSizeMode.GrowAndShrink
        BackColor = SystemColors.Control
        ClientSize = New Size(1184, 515)
        Controls.Add(btnAuthInfo)
        Controls.Add(btnNyukinItemList)
        Controls.Add(btnHoshoGYS)
        Controls.Add(Label18)
        Controls.Add(btnSokinFileMake)
        Controls.Add(Label17)
        Controls.Add(btnKeiyaku_Koshin)
        Controls.Add(btnKazyo)
        Controls.Add(btnKoteiKoujo)
        Controls.Add(Button3)
        Controls.Add(Button2)
        Controls.Add(Button1)
        Controls.Add(RoundLabel23)
        Controls.Add(RoundLabel22)
        Controls.Add(RoundLabel21)
        Controls.Add(btnPassword)
        Controls.Add(btnKanrizyoho)
        Controls.Add(btnMenuMenteList)
        Controls.Add(btnUser)
        Controls.Add(Label14)
        Controls.Add(RoundLabel19)
        Controls.Add(RoundLabel20)
        Controls.Add(btnAtena)
        Controls.Add(btnGyousha)
        Controls.Add(btnKYSList)
        Controls.Add(btnYanushiList)
        Controls.Add(Label12)
        Controls.Add(RoundLabel17)
        Controls.Add(RoundLabel18)
        Controls.Add(btnSokinMeisai)
        Controls.Add(btnBukkenNenkanSokinList)
        Controls.Add(btnBukkenSokinList)
        Controls.Add(btnNyukinSokinList)
        Controls.Add(Label6)
        Controls.Add(RoundLabel15)
        Controls.Add(RoundLabel16)
        Controls.Add(btnOshiraseList)
        Controls.Add(Label5)
        Controls.Add(RoundLabel13)
        Controls.Add(RoundLabel14)
        Controls.Add(btnToiawaseList)
        Controls.Add(Label11)
        Controls.Add(RoundLabel11)
        Controls.Add(RoundLabel12)
        Controls.Add(btnYanushiSeikyu)
        Controls.Add(btnSokinShuturyoku)
        Controls.Add(btnJishashiharaiList)
        Controls.Add(btnYanushiKozyoList)
        Controls.Add(Label9)
        Controls.Add(RoundLabel9)
        Controls.Add(RoundLabel10)
        Controls.Add(btnAzukariList)
        Controls.Add(btnMinyuikinList)
        Controls.Add(btnNyukinMaching)
        Controls.Add(btnNyukinJokyo)
        Controls.Add(btnYanushiNyukinList)
        Controls.Add(btnKozaNyukin)
        Controls.Add(btnKeiyakuNyukin)
        Controls.Add(Label8)
        Controls.Add(RoundLabel7)
        Controls.Add(RoundLabel8)
        Controls.Add(btnSeikyuList)
        Controls.Add(btnKeiyakushaSeikyuList)
        Controls.Add(btnCsvMake)
        Controls.Add(btnSeikyushoMake)
        Controls.Add(Label33)
        Controls.Add(RoundLabel5)
        Controls.Add(RoundLabel6)
        Controls.Add(btnKeiyakuList)
        Controls.Add(Label1)
        Controls.Add(RoundLabel3)
        Controls.Add(RoundLabel4)
        Controls.Add(btnBukkenList)
        Controls.Add(Label32)
        Controls.Add(btnGuide)
        Controls.Add(Label31)
        Controls.Add(Label28)
        Controls.Add(Label25)
        Controls.Add(Label22)
        Controls.Add(Label19)
        Controls.Add(Label16)
        Controls.Add(Label13)
        Controls.Add(Label4)
        Controls.Add(Label10)
        Controls.Add(Label7)
        Controls.Add(Label3)
        Controls.Add(Label2)
        Controls.Add(RoundLabel1)
        Controls.Add(RoundLabel2)
        FormBorderStyle = FormBorderStyle.None
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        Margin = New Padding(2)
        Name = "frmMenu"
        Padding = New Padding(1)
        Text = "メニュ"
        ResumeLayout(False)
    End Sub
End Class
