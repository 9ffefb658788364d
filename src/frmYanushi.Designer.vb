Partial Class frmYanushi
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tabBase = New System.Windows.Forms.TabPage()
        Me.cmbOWNER_KEISHO = New System.Windows.Forms.ComboBox()
        Me.txtOWNER_ID = New System.Windows.Forms.TextBox()
        Me.txtPOST_CD = New System.Windows.Forms.MaskedTextBox()
        Me.txtADDR2 = New System.Windows.Forms.TextBox()
        Me.txtADDR1 = New System.Windows.Forms.TextBox()
        Me.txtKINMU_ADDR2 = New System.Windows.Forms.TextBox()
        Me.txtKINMU_ADDR1 = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txtKINMU_ENTRY_DATE = New REMS.NullableDateTimePicker2()
        Me.txtKINMU_JOIN_YM = New REMS.NullableDateTimePicker2()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtKINMU_BUSHO_YAKU = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtKINMU_GYOSHU = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtKINMU_FAX = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtKINMU_TEL2 = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtKINMU_TEL1 = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.txtKINMU_ADDR3 = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtKINMU_POST_CD = New System.Windows.Forms.MaskedTextBox()
        Me.btnKinmu_Postal = New System.Windows.Forms.Button()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtKINMU_MEI_KANA = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtKINMU_MEI = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cmbP_MAIL_KBN = New System.Windows.Forms.ComboBox()
        Me.txtMOBILE_TEL2 = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtMOBILE_TEL1 = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtBIKO = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtBIRTH_DATE = New REMS.NullableDateTimePicker2()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cmbP_TEL_KBN = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtMOBILE_MAIL = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtMAIL = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtFAX = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtTEL2 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtTEL1 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtADDR3 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.grpGENDER = New System.Windows.Forms.GroupBox()
        Me.optWoman = New System.Windows.Forms.RadioButton()
        Me.optMan = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtOWNER_MEI_KANA = New System.Windows.Forms.TextBox()
        Me.txtOWNER_MEI = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.grpOWNER_KBN = New System.Windows.Forms.GroupBox()
        Me.optHojin = New System.Windows.Forms.RadioButton()
        Me.optKojin = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnPostal = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tabRenraku = New System.Windows.Forms.TabPage()
        Me.cmbRENRAKU_KEISHO = New System.Windows.Forms.ComboBox()
        Me.txtRENRAKU_ADDR2 = New System.Windows.Forms.TextBox()
        Me.txtRENRAKU_ADDR1 = New System.Windows.Forms.TextBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.txtRENRAKU_BIKO = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.txtRENRAKU_RELATION = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.cmbRENRAKU_P_TEL_KBN = New System.Windows.Forms.ComboBox()
        Me.txtRENRAKU_MOBILE2 = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.txtRENRAKU_MOBILE1 = New System.Windows.Forms.TextBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txtRENRAKU_FAX = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtRENRAKU_TEL2 = New System.Windows.Forms.TextBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txtRENRAKU_TEL1 = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.txtRENRAKU_ADDR3 = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.txtRENRAKU_POST_CD = New System.Windows.Forms.MaskedTextBox()
        Me.btnRenraku_Postal = New System.Windows.Forms.Button()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txtRENRAKU_MEI_KANA = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtRENRAKU_MEI = New System.Windows.Forms.TextBox()
        Me.tabSofu = New System.Windows.Forms.TabPage()
        Me.cmbSOFU_KEISHO = New System.Windows.Forms.ComboBox()
        Me.txtSOFU_ADDR2 = New System.Windows.Forms.TextBox()
        Me.txtSOFU_ADDR1 = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.txtSOFU_BIKO = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.txtSOFU_FAX = New System.Windows.Forms.TextBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.txtSOFU_TEL2 = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.txtSOFU_TEL1 = New System.Windows.Forms.TextBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.txtSOFU_ADDR3 = New System.Windows.Forms.TextBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.txtSOFU_POST_CD = New System.Windows.Forms.MaskedTextBox()
        Me.btnSofu_Postal = New System.Windows.Forms.Button()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.txtSOFU_MEI_KANA = New System.Windows.Forms.TextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.txtSOFU_MEI = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.cmbSOFU_KBN = New System.Windows.Forms.ComboBox()
        Me.tabKouza = New System.Windows.Forms.TabPage()
        Me.btnFURIKKOMI = New System.Windows.Forms.Button()
        Me.dgvBankList = New System.Windows.Forms.DataGridView()
        Me.btnExc = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.colBank_Search = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.colBANK_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBRANCH_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKOUZA_KIND = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colKOUZA_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKOUZA_MEIGI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKOUZAMEIGI_KANA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colYUCHO_KIGO1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colYUCHO_KIGO2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colYUCHO_BANGO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOWNER_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEQ_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBANK_CD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBRANCH_CD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUPDATETIME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabMain.SuspendLayout()
        Me.tabBase.SuspendLayout()
        Me.grpGENDER.SuspendLayout()
        Me.grpOWNER_KBN.SuspendLayout()
        Me.tabRenraku.SuspendLayout()
        Me.tabSofu.SuspendLayout()
        Me.tabKouza.SuspendLayout()
        CType(Me.dgvBankList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.tabBase)
        Me.tabMain.Controls.Add(Me.tabRenraku)
        Me.tabMain.Controls.Add(Me.tabSofu)
        Me.tabMain.Controls.Add(Me.tabKouza)
        Me.tabMain.Location = New System.Drawing.Point(25, 50)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(1180, 634)
        Me.tabMain.TabIndex = 0
        '
        'tabBase
        '
        Me.tabBase.Controls.Add(Me.cmbOWNER_KEISHO)
        Me.tabBase.Controls.Add(Me.txtOWNER_ID)
        Me.tabBase.Controls.Add(Me.txtPOST_CD)
        Me.tabBase.Controls.Add(Me.txtADDR2)
        Me.tabBase.Controls.Add(Me.txtADDR1)
        Me.tabBase.Controls.Add(Me.txtKINMU_ADDR2)
        Me.tabBase.Controls.Add(Me.txtKINMU_ADDR1)
        Me.tabBase.Controls.Add(Me.Label34)
        Me.tabBase.Controls.Add(Me.Label33)
        Me.tabBase.Controls.Add(Me.txtKINMU_ENTRY_DATE)
        Me.tabBase.Controls.Add(Me.txtKINMU_JOIN_YM)
        Me.tabBase.Controls.Add(Me.Label32)
        Me.tabBase.Controls.Add(Me.txtKINMU_BUSHO_YAKU)
        Me.tabBase.Controls.Add(Me.Label31)
        Me.tabBase.Controls.Add(Me.txtKINMU_GYOSHU)
        Me.tabBase.Controls.Add(Me.Label24)
        Me.tabBase.Controls.Add(Me.txtKINMU_FAX)
        Me.tabBase.Controls.Add(Me.Label25)
        Me.tabBase.Controls.Add(Me.txtKINMU_TEL2)
        Me.tabBase.Controls.Add(Me.Label26)
        Me.tabBase.Controls.Add(Me.txtKINMU_TEL1)
        Me.tabBase.Controls.Add(Me.Label27)
        Me.tabBase.Controls.Add(Me.txtKINMU_ADDR3)
        Me.tabBase.Controls.Add(Me.Label28)
        Me.tabBase.Controls.Add(Me.Label29)
        Me.tabBase.Controls.Add(Me.Label30)
        Me.tabBase.Controls.Add(Me.txtKINMU_POST_CD)
        Me.tabBase.Controls.Add(Me.btnKinmu_Postal)
        Me.tabBase.Controls.Add(Me.Label23)
        Me.tabBase.Controls.Add(Me.txtKINMU_MEI_KANA)
        Me.tabBase.Controls.Add(Me.Label22)
        Me.tabBase.Controls.Add(Me.txtKINMU_MEI)
        Me.tabBase.Controls.Add(Me.Label21)
        Me.tabBase.Controls.Add(Me.cmbP_MAIL_KBN)
        Me.tabBase.Controls.Add(Me.txtMOBILE_TEL2)
        Me.tabBase.Controls.Add(Me.Label20)
        Me.tabBase.Controls.Add(Me.txtMOBILE_TEL1)
        Me.tabBase.Controls.Add(Me.Label19)
        Me.tabBase.Controls.Add(Me.Label18)
        Me.tabBase.Controls.Add(Me.txtBIKO)
        Me.tabBase.Controls.Add(Me.Label17)
        Me.tabBase.Controls.Add(Me.txtBIRTH_DATE)
        Me.tabBase.Controls.Add(Me.Label16)
        Me.tabBase.Controls.Add(Me.cmbP_TEL_KBN)
        Me.tabBase.Controls.Add(Me.Label15)
        Me.tabBase.Controls.Add(Me.txtMOBILE_MAIL)
        Me.tabBase.Controls.Add(Me.Label14)
        Me.tabBase.Controls.Add(Me.txtMAIL)
        Me.tabBase.Controls.Add(Me.Label13)
        Me.tabBase.Controls.Add(Me.txtFAX)
        Me.tabBase.Controls.Add(Me.Label12)
        Me.tabBase.Controls.Add(Me.txtTEL2)
        Me.tabBase.Controls.Add(Me.Label11)
        Me.tabBase.Controls.Add(Me.txtTEL1)
        Me.tabBase.Controls.Add(Me.Label10)
        Me.tabBase.Controls.Add(Me.txtADDR3)
        Me.tabBase.Controls.Add(Me.Label9)
        Me.tabBase.Controls.Add(Me.Label8)
        Me.tabBase.Controls.Add(Me.Label7)
        Me.tabBase.Controls.Add(Me.Label6)
        Me.tabBase.Controls.Add(Me.Label5)
        Me.tabBase.Controls.Add(Me.grpGENDER)
        Me.tabBase.Controls.Add(Me.Label4)
        Me.tabBase.Controls.Add(Me.txtOWNER_MEI_KANA)
        Me.tabBase.Controls.Add(Me.txtOWNER_MEI)
        Me.tabBase.Controls.Add(Me.Label2)
        Me.tabBase.Controls.Add(Me.grpOWNER_KBN)
        Me.tabBase.Controls.Add(Me.Label1)
        Me.tabBase.Controls.Add(Me.btnPostal)
        Me.tabBase.Controls.Add(Me.Label3)
        Me.tabBase.Location = New System.Drawing.Point(4, 29)
        Me.tabBase.Name = "tabBase"
        Me.tabBase.Padding = New System.Windows.Forms.Padding(3)
        Me.tabBase.Size = New System.Drawing.Size(1172, 601)
        Me.tabBase.TabIndex = 0
        Me.tabBase.Text = "基本情報"
        Me.tabBase.UseVisualStyleBackColor = True
        '
        'cmbOWNER_KEISHO
        '
        Me.cmbOWNER_KEISHO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOWNER_KEISHO.FormattingEnabled = True
        Me.cmbOWNER_KEISHO.Location = New System.Drawing.Point(150, 134)
        Me.cmbOWNER_KEISHO.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.cmbOWNER_KEISHO.Name = "cmbOWNER_KEISHO"
        Me.cmbOWNER_KEISHO.Size = New System.Drawing.Size(133, 28)
        Me.cmbOWNER_KEISHO.TabIndex = 4
        '
        'txtOWNER_ID
        '
        Me.txtOWNER_ID.Enabled = False
        Me.txtOWNER_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtOWNER_ID.Location = New System.Drawing.Point(150, 6)
        Me.txtOWNER_ID.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.txtOWNER_ID.MaxLength = 9
        Me.txtOWNER_ID.Name = "txtOWNER_ID"
        Me.txtOWNER_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtOWNER_ID.TabIndex = 0
        Me.txtOWNER_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtPOST_CD
        '
        Me.txtPOST_CD.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtPOST_CD.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtPOST_CD.Location = New System.Drawing.Point(150, 198)
        Me.txtPOST_CD.Mask = "000-0000"
        Me.txtPOST_CD.Name = "txtPOST_CD"
        Me.txtPOST_CD.Size = New System.Drawing.Size(100, 27)
        Me.txtPOST_CD.TabIndex = 6
        '
        'txtADDR2
        '
        Me.txtADDR2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtADDR2.Location = New System.Drawing.Point(150, 262)
        Me.txtADDR2.MaxLength = 100
        Me.txtADDR2.Name = "txtADDR2"
        Me.txtADDR2.Size = New System.Drawing.Size(355, 27)
        Me.txtADDR2.TabIndex = 9
        '
        'txtADDR1
        '
        Me.txtADDR1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtADDR1.Location = New System.Drawing.Point(150, 230)
        Me.txtADDR1.MaxLength = 100
        Me.txtADDR1.Name = "txtADDR1"
        Me.txtADDR1.Size = New System.Drawing.Size(355, 27)
        Me.txtADDR1.TabIndex = 8
        '
        'txtKINMU_ADDR2
        '
        Me.txtKINMU_ADDR2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKINMU_ADDR2.Location = New System.Drawing.Point(798, 262)
        Me.txtKINMU_ADDR2.MaxLength = 100
        Me.txtKINMU_ADDR2.Name = "txtKINMU_ADDR2"
        Me.txtKINMU_ADDR2.Size = New System.Drawing.Size(355, 27)
        Me.txtKINMU_ADDR2.TabIndex = 27
        '
        'txtKINMU_ADDR1
        '
        Me.txtKINMU_ADDR1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKINMU_ADDR1.Location = New System.Drawing.Point(798, 230)
        Me.txtKINMU_ADDR1.MaxLength = 100
        Me.txtKINMU_ADDR1.Name = "txtKINMU_ADDR1"
        Me.txtKINMU_ADDR1.Size = New System.Drawing.Size(355, 27)
        Me.txtKINMU_ADDR1.TabIndex = 26
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(658, 518)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(74, 27)
        Me.Label34.TabIndex = 35
        Me.Label34.Text = "記入年月日"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(658, 486)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(74, 27)
        Me.Label33.TabIndex = 34
        Me.Label33.Text = "入社年月"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKINMU_ENTRY_DATE
        '
        Me.txtKINMU_ENTRY_DATE.CustomFormat = "yyyy/MM/dd"
        Me.txtKINMU_ENTRY_DATE.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtKINMU_ENTRY_DATE.Location = New System.Drawing.Point(798, 518)
        Me.txtKINMU_ENTRY_DATE.Name = "txtKINMU_ENTRY_DATE"
        Me.txtKINMU_ENTRY_DATE.Size = New System.Drawing.Size(133, 27)
        Me.txtKINMU_ENTRY_DATE.TabIndex = 35
        Me.txtKINMU_ENTRY_DATE.Value = Nothing
        '
        'txtKINMU_JOIN_YM
        '
        Me.txtKINMU_JOIN_YM.CustomFormat = "yyyy/MM"
        Me.txtKINMU_JOIN_YM.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtKINMU_JOIN_YM.Location = New System.Drawing.Point(798, 486)
        Me.txtKINMU_JOIN_YM.Name = "txtKINMU_JOIN_YM"
        Me.txtKINMU_JOIN_YM.Size = New System.Drawing.Size(133, 27)
        Me.txtKINMU_JOIN_YM.TabIndex = 34
        Me.txtKINMU_JOIN_YM.Value = New Date(2024, 5, 14, 14, 42, 32, 471)
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(658, 454)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(74, 27)
        Me.Label32.TabIndex = 33
        Me.Label32.Text = "部署・役職"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKINMU_BUSHO_YAKU
        '
        Me.txtKINMU_BUSHO_YAKU.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKINMU_BUSHO_YAKU.Location = New System.Drawing.Point(798, 454)
        Me.txtKINMU_BUSHO_YAKU.MaxLength = 100
        Me.txtKINMU_BUSHO_YAKU.Name = "txtKINMU_BUSHO_YAKU"
        Me.txtKINMU_BUSHO_YAKU.Size = New System.Drawing.Size(355, 27)
        Me.txtKINMU_BUSHO_YAKU.TabIndex = 33
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(658, 422)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(35, 27)
        Me.Label31.TabIndex = 32
        Me.Label31.Text = "業種"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKINMU_GYOSHU
        '
        Me.txtKINMU_GYOSHU.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKINMU_GYOSHU.Location = New System.Drawing.Point(798, 422)
        Me.txtKINMU_GYOSHU.MaxLength = 100
        Me.txtKINMU_GYOSHU.Name = "txtKINMU_GYOSHU"
        Me.txtKINMU_GYOSHU.Size = New System.Drawing.Size(355, 27)
        Me.txtKINMU_GYOSHU.TabIndex = 32
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(658, 390)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(33, 27)
        Me.Label24.TabIndex = 31
        Me.Label24.Text = "FAX"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKINMU_FAX
        '
        Me.txtKINMU_FAX.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKINMU_FAX.Location = New System.Drawing.Point(798, 390)
        Me.txtKINMU_FAX.MaxLength = 20
        Me.txtKINMU_FAX.Name = "txtKINMU_FAX"
        Me.txtKINMU_FAX.Size = New System.Drawing.Size(133, 27)
        Me.txtKINMU_FAX.TabIndex = 31
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(658, 358)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(40, 27)
        Me.Label25.TabIndex = 30
        Me.Label25.Text = "TEL2"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKINMU_TEL2
        '
        Me.txtKINMU_TEL2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKINMU_TEL2.Location = New System.Drawing.Point(798, 358)
        Me.txtKINMU_TEL2.MaxLength = 20
        Me.txtKINMU_TEL2.Name = "txtKINMU_TEL2"
        Me.txtKINMU_TEL2.Size = New System.Drawing.Size(133, 27)
        Me.txtKINMU_TEL2.TabIndex = 30
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(658, 326)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(40, 27)
        Me.Label26.TabIndex = 29
        Me.Label26.Text = "TEL1"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKINMU_TEL1
        '
        Me.txtKINMU_TEL1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKINMU_TEL1.Location = New System.Drawing.Point(798, 326)
        Me.txtKINMU_TEL1.MaxLength = 20
        Me.txtKINMU_TEL1.Name = "txtKINMU_TEL1"
        Me.txtKINMU_TEL1.Size = New System.Drawing.Size(133, 27)
        Me.txtKINMU_TEL1.TabIndex = 29
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(658, 294)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(120, 27)
        Me.Label27.TabIndex = 28
        Me.Label27.Text = "住所3(マンション)"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKINMU_ADDR3
        '
        Me.txtKINMU_ADDR3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKINMU_ADDR3.Location = New System.Drawing.Point(798, 294)
        Me.txtKINMU_ADDR3.MaxLength = 100
        Me.txtKINMU_ADDR3.Name = "txtKINMU_ADDR3"
        Me.txtKINMU_ADDR3.Size = New System.Drawing.Size(355, 27)
        Me.txtKINMU_ADDR3.TabIndex = 28
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(658, 262)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(81, 27)
        Me.Label28.TabIndex = 27
        Me.Label28.Text = "住所2(番地)"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(658, 230)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(43, 27)
        Me.Label29.TabIndex = 26
        Me.Label29.Text = "住所1"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(658, 198)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(61, 27)
        Me.Label30.TabIndex = 24
        Me.Label30.Text = "郵便番号"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKINMU_POST_CD
        '
        Me.txtKINMU_POST_CD.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKINMU_POST_CD.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKINMU_POST_CD.Location = New System.Drawing.Point(798, 198)
        Me.txtKINMU_POST_CD.Mask = "000-0000"
        Me.txtKINMU_POST_CD.Name = "txtKINMU_POST_CD"
        Me.txtKINMU_POST_CD.Size = New System.Drawing.Size(100, 27)
        Me.txtKINMU_POST_CD.TabIndex = 24
        '
        'btnKinmu_Postal
        '
        Me.btnKinmu_Postal.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnKinmu_Postal.Location = New System.Drawing.Point(904, 198)
        Me.btnKinmu_Postal.Name = "btnKinmu_Postal"
        Me.btnKinmu_Postal.Size = New System.Drawing.Size(27, 27)
        Me.btnKinmu_Postal.TabIndex = 25
        Me.btnKinmu_Postal.Text = "〒"
        Me.btnKinmu_Postal.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnKinmu_Postal.UseVisualStyleBackColor = True
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(658, 102)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(74, 27)
        Me.Label23.TabIndex = 23
        Me.Label23.Text = "会社名カナ"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKINMU_MEI_KANA
        '
        Me.txtKINMU_MEI_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtKINMU_MEI_KANA.Location = New System.Drawing.Point(798, 102)
        Me.txtKINMU_MEI_KANA.MaxLength = 100
        Me.txtKINMU_MEI_KANA.Name = "txtKINMU_MEI_KANA"
        Me.txtKINMU_MEI_KANA.Size = New System.Drawing.Size(355, 27)
        Me.txtKINMU_MEI_KANA.TabIndex = 23
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(658, 70)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(48, 27)
        Me.Label22.TabIndex = 22
        Me.Label22.Text = "会社名"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKINMU_MEI
        '
        Me.txtKINMU_MEI.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKINMU_MEI.Location = New System.Drawing.Point(798, 70)
        Me.txtKINMU_MEI.MaxLength = 100
        Me.txtKINMU_MEI.Name = "txtKINMU_MEI"
        Me.txtKINMU_MEI.Size = New System.Drawing.Size(355, 27)
        Me.txtKINMU_MEI.TabIndex = 22
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(620, 38)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(48, 27)
        Me.Label21.TabIndex = 87
        Me.Label21.Text = "勤務先"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbP_MAIL_KBN
        '
        Me.cmbP_MAIL_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbP_MAIL_KBN.FormattingEnabled = True
        Me.cmbP_MAIL_KBN.Location = New System.Drawing.Point(289, 486)
        Me.cmbP_MAIL_KBN.Name = "cmbP_MAIL_KBN"
        Me.cmbP_MAIL_KBN.Size = New System.Drawing.Size(143, 28)
        Me.cmbP_MAIL_KBN.TabIndex = 19
        '
        'txtMOBILE_TEL2
        '
        Me.txtMOBILE_TEL2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMOBILE_TEL2.Location = New System.Drawing.Point(355, 358)
        Me.txtMOBILE_TEL2.MaxLength = 20
        Me.txtMOBILE_TEL2.Name = "txtMOBILE_TEL2"
        Me.txtMOBILE_TEL2.Size = New System.Drawing.Size(133, 27)
        Me.txtMOBILE_TEL2.TabIndex = 14
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(306, 358)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(43, 27)
        Me.Label20.TabIndex = 14
        Me.Label20.Text = "携帯2"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMOBILE_TEL1
        '
        Me.txtMOBILE_TEL1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMOBILE_TEL1.Location = New System.Drawing.Point(355, 326)
        Me.txtMOBILE_TEL1.MaxLength = 20
        Me.txtMOBILE_TEL1.Name = "txtMOBILE_TEL1"
        Me.txtMOBILE_TEL1.Size = New System.Drawing.Size(133, 27)
        Me.txtMOBILE_TEL1.TabIndex = 12
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(306, 326)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(43, 27)
        Me.Label19.TabIndex = 12
        Me.Label19.Text = "携帯1"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(10, 550)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(35, 27)
        Me.Label18.TabIndex = 21
        Me.Label18.Text = "備考"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBIKO
        '
        Me.txtBIKO.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBIKO.Location = New System.Drawing.Point(150, 550)
        Me.txtBIKO.MaxLength = 100
        Me.txtBIKO.Name = "txtBIKO"
        Me.txtBIKO.Size = New System.Drawing.Size(355, 27)
        Me.txtBIKO.TabIndex = 21
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(10, 518)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(61, 27)
        Me.Label17.TabIndex = 20
        Me.Label17.Text = "生年月日"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBIRTH_DATE
        '
        Me.txtBIRTH_DATE.CustomFormat = "yyyy/MM/dd"
        Me.txtBIRTH_DATE.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtBIRTH_DATE.Location = New System.Drawing.Point(150, 518)
        Me.txtBIRTH_DATE.Name = "txtBIRTH_DATE"
        Me.txtBIRTH_DATE.Size = New System.Drawing.Size(133, 27)
        Me.txtBIRTH_DATE.TabIndex = 20
        Me.txtBIRTH_DATE.Value = Nothing
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(10, 486)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(48, 28)
        Me.Label16.TabIndex = 18
        Me.Label16.Text = "連絡先"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbP_TEL_KBN
        '
        Me.cmbP_TEL_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbP_TEL_KBN.FormattingEnabled = True
        Me.cmbP_TEL_KBN.Location = New System.Drawing.Point(150, 486)
        Me.cmbP_TEL_KBN.Name = "cmbP_TEL_KBN"
        Me.cmbP_TEL_KBN.Size = New System.Drawing.Size(133, 28)
        Me.cmbP_TEL_KBN.TabIndex = 18
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(10, 454)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(74, 27)
        Me.Label15.TabIndex = 17
        Me.Label15.Text = "携帯メール"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMOBILE_MAIL
        '
        Me.txtMOBILE_MAIL.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMOBILE_MAIL.Location = New System.Drawing.Point(150, 454)
        Me.txtMOBILE_MAIL.MaxLength = 256
        Me.txtMOBILE_MAIL.Name = "txtMOBILE_MAIL"
        Me.txtMOBILE_MAIL.Size = New System.Drawing.Size(355, 27)
        Me.txtMOBILE_MAIL.TabIndex = 17
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(10, 422)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(65, 27)
        Me.Label14.TabIndex = 16
        Me.Label14.Text = "PCメール"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMAIL
        '
        Me.txtMAIL.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMAIL.Location = New System.Drawing.Point(150, 422)
        Me.txtMAIL.MaxLength = 256
        Me.txtMAIL.Name = "txtMAIL"
        Me.txtMAIL.Size = New System.Drawing.Size(355, 27)
        Me.txtMAIL.TabIndex = 16
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(10, 390)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(33, 27)
        Me.Label13.TabIndex = 15
        Me.Label13.Text = "FAX"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFAX
        '
        Me.txtFAX.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFAX.Location = New System.Drawing.Point(150, 390)
        Me.txtFAX.MaxLength = 20
        Me.txtFAX.Name = "txtFAX"
        Me.txtFAX.Size = New System.Drawing.Size(133, 27)
        Me.txtFAX.TabIndex = 15
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(10, 358)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(40, 27)
        Me.Label12.TabIndex = 13
        Me.Label12.Text = "TEL2"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTEL2
        '
        Me.txtTEL2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTEL2.Location = New System.Drawing.Point(150, 358)
        Me.txtTEL2.MaxLength = 20
        Me.txtTEL2.Name = "txtTEL2"
        Me.txtTEL2.Size = New System.Drawing.Size(133, 27)
        Me.txtTEL2.TabIndex = 13
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(10, 326)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(40, 27)
        Me.Label11.TabIndex = 11
        Me.Label11.Text = "TEL1"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTEL1
        '
        Me.txtTEL1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTEL1.Location = New System.Drawing.Point(150, 326)
        Me.txtTEL1.MaxLength = 20
        Me.txtTEL1.Name = "txtTEL1"
        Me.txtTEL1.Size = New System.Drawing.Size(133, 27)
        Me.txtTEL1.TabIndex = 11
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(10, 294)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(120, 27)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "住所3(マンション)"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtADDR3
        '
        Me.txtADDR3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtADDR3.Location = New System.Drawing.Point(150, 294)
        Me.txtADDR3.MaxLength = 100
        Me.txtADDR3.Name = "txtADDR3"
        Me.txtADDR3.Size = New System.Drawing.Size(355, 27)
        Me.txtADDR3.TabIndex = 10
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(10, 262)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(81, 27)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "住所2(番地)"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(10, 230)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(43, 27)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "住所1"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(10, 198)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 27)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "郵便番号"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(10, 166)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 27)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "性別"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(10, 134)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 28)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "敬称"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpGENDER
        '
        Me.grpGENDER.Controls.Add(Me.optWoman)
        Me.grpGENDER.Controls.Add(Me.optMan)
        Me.grpGENDER.Location = New System.Drawing.Point(150, 156)
        Me.grpGENDER.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.grpGENDER.Name = "grpGENDER"
        Me.grpGENDER.Size = New System.Drawing.Size(180, 37)
        Me.grpGENDER.TabIndex = 5
        Me.grpGENDER.TabStop = False
        '
        'optWoman
        '
        Me.optWoman.AutoSize = True
        Me.optWoman.Location = New System.Drawing.Point(121, 12)
        Me.optWoman.Name = "optWoman"
        Me.optWoman.Size = New System.Drawing.Size(53, 24)
        Me.optWoman.TabIndex = 1
        Me.optWoman.Text = "女性"
        Me.optWoman.UseVisualStyleBackColor = True
        '
        'optMan
        '
        Me.optMan.AutoSize = True
        Me.optMan.Checked = True
        Me.optMan.Location = New System.Drawing.Point(6, 12)
        Me.optMan.Name = "optMan"
        Me.optMan.Size = New System.Drawing.Size(53, 24)
        Me.optMan.TabIndex = 0
        Me.optMan.TabStop = True
        Me.optMan.Text = "男性"
        Me.optMan.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(10, 102)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(74, 27)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "家主名カナ"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOWNER_MEI_KANA
        '
        Me.txtOWNER_MEI_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtOWNER_MEI_KANA.Location = New System.Drawing.Point(150, 102)
        Me.txtOWNER_MEI_KANA.MaxLength = 100
        Me.txtOWNER_MEI_KANA.Name = "txtOWNER_MEI_KANA"
        Me.txtOWNER_MEI_KANA.Size = New System.Drawing.Size(355, 27)
        Me.txtOWNER_MEI_KANA.TabIndex = 3
        '
        'txtOWNER_MEI
        '
        Me.txtOWNER_MEI.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtOWNER_MEI.Location = New System.Drawing.Point(150, 70)
        Me.txtOWNER_MEI.MaxLength = 100
        Me.txtOWNER_MEI.Name = "txtOWNER_MEI"
        Me.txtOWNER_MEI.Size = New System.Drawing.Size(355, 27)
        Me.txtOWNER_MEI.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 38)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 27)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "分類"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpOWNER_KBN
        '
        Me.grpOWNER_KBN.Controls.Add(Me.optHojin)
        Me.grpOWNER_KBN.Controls.Add(Me.optKojin)
        Me.grpOWNER_KBN.Location = New System.Drawing.Point(150, 29)
        Me.grpOWNER_KBN.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.grpOWNER_KBN.Name = "grpOWNER_KBN"
        Me.grpOWNER_KBN.Size = New System.Drawing.Size(180, 37)
        Me.grpOWNER_KBN.TabIndex = 1
        Me.grpOWNER_KBN.TabStop = False
        '
        'optHojin
        '
        Me.optHojin.AutoSize = True
        Me.optHojin.Location = New System.Drawing.Point(121, 12)
        Me.optHojin.Name = "optHojin"
        Me.optHojin.Size = New System.Drawing.Size(53, 24)
        Me.optHojin.TabIndex = 1
        Me.optHojin.Text = "法人"
        Me.optHojin.UseVisualStyleBackColor = True
        '
        'optKojin
        '
        Me.optKojin.AutoSize = True
        Me.optKojin.Checked = True
        Me.optKojin.Location = New System.Drawing.Point(6, 12)
        Me.optKojin.Name = "optKojin"
        Me.optKojin.Size = New System.Drawing.Size(53, 24)
        Me.optKojin.TabIndex = 0
        Me.optKojin.TabStop = True
        Me.optKojin.Text = "個人"
        Me.optKojin.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 27)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "家主ID"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnPostal
        '
        Me.btnPostal.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnPostal.Location = New System.Drawing.Point(256, 198)
        Me.btnPostal.Name = "btnPostal"
        Me.btnPostal.Size = New System.Drawing.Size(27, 27)
        Me.btnPostal.TabIndex = 7
        Me.btnPostal.Text = "〒"
        Me.btnPostal.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnPostal.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 27)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "家主名"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabRenraku
        '
        Me.tabRenraku.Controls.Add(Me.cmbRENRAKU_KEISHO)
        Me.tabRenraku.Controls.Add(Me.txtRENRAKU_ADDR2)
        Me.tabRenraku.Controls.Add(Me.txtRENRAKU_ADDR1)
        Me.tabRenraku.Controls.Add(Me.Label49)
        Me.tabRenraku.Controls.Add(Me.txtRENRAKU_BIKO)
        Me.tabRenraku.Controls.Add(Me.Label48)
        Me.tabRenraku.Controls.Add(Me.txtRENRAKU_RELATION)
        Me.tabRenraku.Controls.Add(Me.Label47)
        Me.tabRenraku.Controls.Add(Me.cmbRENRAKU_P_TEL_KBN)
        Me.tabRenraku.Controls.Add(Me.txtRENRAKU_MOBILE2)
        Me.tabRenraku.Controls.Add(Me.Label38)
        Me.tabRenraku.Controls.Add(Me.txtRENRAKU_MOBILE1)
        Me.tabRenraku.Controls.Add(Me.Label39)
        Me.tabRenraku.Controls.Add(Me.Label40)
        Me.tabRenraku.Controls.Add(Me.txtRENRAKU_FAX)
        Me.tabRenraku.Controls.Add(Me.Label41)
        Me.tabRenraku.Controls.Add(Me.txtRENRAKU_TEL2)
        Me.tabRenraku.Controls.Add(Me.Label42)
        Me.tabRenraku.Controls.Add(Me.txtRENRAKU_TEL1)
        Me.tabRenraku.Controls.Add(Me.Label43)
        Me.tabRenraku.Controls.Add(Me.txtRENRAKU_ADDR3)
        Me.tabRenraku.Controls.Add(Me.Label44)
        Me.tabRenraku.Controls.Add(Me.Label45)
        Me.tabRenraku.Controls.Add(Me.Label46)
        Me.tabRenraku.Controls.Add(Me.txtRENRAKU_POST_CD)
        Me.tabRenraku.Controls.Add(Me.btnRenraku_Postal)
        Me.tabRenraku.Controls.Add(Me.Label37)
        Me.tabRenraku.Controls.Add(Me.Label36)
        Me.tabRenraku.Controls.Add(Me.txtRENRAKU_MEI_KANA)
        Me.tabRenraku.Controls.Add(Me.Label35)
        Me.tabRenraku.Controls.Add(Me.txtRENRAKU_MEI)
        Me.tabRenraku.Location = New System.Drawing.Point(4, 24)
        Me.tabRenraku.Name = "tabRenraku"
        Me.tabRenraku.Padding = New System.Windows.Forms.Padding(3)
        Me.tabRenraku.Size = New System.Drawing.Size(1172, 606)
        Me.tabRenraku.TabIndex = 1
        Me.tabRenraku.Text = "連絡先"
        Me.tabRenraku.UseVisualStyleBackColor = True
        '
        'cmbRENRAKU_KEISHO
        '
        Me.cmbRENRAKU_KEISHO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRENRAKU_KEISHO.FormattingEnabled = True
        Me.cmbRENRAKU_KEISHO.Location = New System.Drawing.Point(150, 72)
        Me.cmbRENRAKU_KEISHO.Name = "cmbRENRAKU_KEISHO"
        Me.cmbRENRAKU_KEISHO.Size = New System.Drawing.Size(133, 28)
        Me.cmbRENRAKU_KEISHO.TabIndex = 2
        '
        'txtRENRAKU_ADDR2
        '
        Me.txtRENRAKU_ADDR2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtRENRAKU_ADDR2.Location = New System.Drawing.Point(150, 171)
        Me.txtRENRAKU_ADDR2.MaxLength = 100
        Me.txtRENRAKU_ADDR2.Name = "txtRENRAKU_ADDR2"
        Me.txtRENRAKU_ADDR2.Size = New System.Drawing.Size(338, 27)
        Me.txtRENRAKU_ADDR2.TabIndex = 6
        '
        'txtRENRAKU_ADDR1
        '
        Me.txtRENRAKU_ADDR1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtRENRAKU_ADDR1.Location = New System.Drawing.Point(150, 138)
        Me.txtRENRAKU_ADDR1.MaxLength = 100
        Me.txtRENRAKU_ADDR1.Name = "txtRENRAKU_ADDR1"
        Me.txtRENRAKU_ADDR1.Size = New System.Drawing.Size(338, 27)
        Me.txtRENRAKU_ADDR1.TabIndex = 5
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(10, 402)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(35, 27)
        Me.Label49.TabIndex = 15
        Me.Label49.Text = "備考"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRENRAKU_BIKO
        '
        Me.txtRENRAKU_BIKO.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtRENRAKU_BIKO.Location = New System.Drawing.Point(150, 402)
        Me.txtRENRAKU_BIKO.MaxLength = 100
        Me.txtRENRAKU_BIKO.Name = "txtRENRAKU_BIKO"
        Me.txtRENRAKU_BIKO.Size = New System.Drawing.Size(338, 27)
        Me.txtRENRAKU_BIKO.TabIndex = 15
        '
        'Label48
        '
        Me.Label48.Location = New System.Drawing.Point(10, 369)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(35, 27)
        Me.Label48.TabIndex = 14
        Me.Label48.Text = "間柄"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRENRAKU_RELATION
        '
        Me.txtRENRAKU_RELATION.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtRENRAKU_RELATION.Location = New System.Drawing.Point(150, 369)
        Me.txtRENRAKU_RELATION.MaxLength = 20
        Me.txtRENRAKU_RELATION.Name = "txtRENRAKU_RELATION"
        Me.txtRENRAKU_RELATION.Size = New System.Drawing.Size(133, 27)
        Me.txtRENRAKU_RELATION.TabIndex = 14
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(10, 336)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(48, 28)
        Me.Label47.TabIndex = 13
        Me.Label47.Text = "連絡先"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbRENRAKU_P_TEL_KBN
        '
        Me.cmbRENRAKU_P_TEL_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRENRAKU_P_TEL_KBN.FormattingEnabled = True
        Me.cmbRENRAKU_P_TEL_KBN.Location = New System.Drawing.Point(150, 336)
        Me.cmbRENRAKU_P_TEL_KBN.Name = "cmbRENRAKU_P_TEL_KBN"
        Me.cmbRENRAKU_P_TEL_KBN.Size = New System.Drawing.Size(133, 28)
        Me.cmbRENRAKU_P_TEL_KBN.TabIndex = 13
        '
        'txtRENRAKU_MOBILE2
        '
        Me.txtRENRAKU_MOBILE2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtRENRAKU_MOBILE2.Location = New System.Drawing.Point(355, 270)
        Me.txtRENRAKU_MOBILE2.MaxLength = 20
        Me.txtRENRAKU_MOBILE2.Name = "txtRENRAKU_MOBILE2"
        Me.txtRENRAKU_MOBILE2.Size = New System.Drawing.Size(133, 27)
        Me.txtRENRAKU_MOBILE2.TabIndex = 11
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(306, 270)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(43, 27)
        Me.Label38.TabIndex = 11
        Me.Label38.Text = "携帯2"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRENRAKU_MOBILE1
        '
        Me.txtRENRAKU_MOBILE1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtRENRAKU_MOBILE1.Location = New System.Drawing.Point(355, 237)
        Me.txtRENRAKU_MOBILE1.MaxLength = 20
        Me.txtRENRAKU_MOBILE1.Name = "txtRENRAKU_MOBILE1"
        Me.txtRENRAKU_MOBILE1.Size = New System.Drawing.Size(133, 27)
        Me.txtRENRAKU_MOBILE1.TabIndex = 9
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(306, 237)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(43, 27)
        Me.Label39.TabIndex = 9
        Me.Label39.Text = "携帯1"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(10, 303)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(33, 27)
        Me.Label40.TabIndex = 12
        Me.Label40.Text = "FAX"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRENRAKU_FAX
        '
        Me.txtRENRAKU_FAX.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtRENRAKU_FAX.Location = New System.Drawing.Point(150, 303)
        Me.txtRENRAKU_FAX.MaxLength = 20
        Me.txtRENRAKU_FAX.Name = "txtRENRAKU_FAX"
        Me.txtRENRAKU_FAX.Size = New System.Drawing.Size(133, 27)
        Me.txtRENRAKU_FAX.TabIndex = 12
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(10, 270)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(40, 27)
        Me.Label41.TabIndex = 10
        Me.Label41.Text = "TEL2"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRENRAKU_TEL2
        '
        Me.txtRENRAKU_TEL2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtRENRAKU_TEL2.Location = New System.Drawing.Point(150, 270)
        Me.txtRENRAKU_TEL2.MaxLength = 20
        Me.txtRENRAKU_TEL2.Name = "txtRENRAKU_TEL2"
        Me.txtRENRAKU_TEL2.Size = New System.Drawing.Size(133, 27)
        Me.txtRENRAKU_TEL2.TabIndex = 10
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(10, 237)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(40, 27)
        Me.Label42.TabIndex = 8
        Me.Label42.Text = "TEL1"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRENRAKU_TEL1
        '
        Me.txtRENRAKU_TEL1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtRENRAKU_TEL1.Location = New System.Drawing.Point(150, 237)
        Me.txtRENRAKU_TEL1.MaxLength = 20
        Me.txtRENRAKU_TEL1.Name = "txtRENRAKU_TEL1"
        Me.txtRENRAKU_TEL1.Size = New System.Drawing.Size(133, 27)
        Me.txtRENRAKU_TEL1.TabIndex = 8
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(10, 204)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(120, 27)
        Me.Label43.TabIndex = 7
        Me.Label43.Text = "住所3(マンション)"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRENRAKU_ADDR3
        '
        Me.txtRENRAKU_ADDR3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtRENRAKU_ADDR3.Location = New System.Drawing.Point(150, 204)
        Me.txtRENRAKU_ADDR3.MaxLength = 100
        Me.txtRENRAKU_ADDR3.Name = "txtRENRAKU_ADDR3"
        Me.txtRENRAKU_ADDR3.Size = New System.Drawing.Size(338, 27)
        Me.txtRENRAKU_ADDR3.TabIndex = 7
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(10, 171)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(81, 27)
        Me.Label44.TabIndex = 6
        Me.Label44.Text = "住所2(番地)"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(10, 138)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(43, 27)
        Me.Label45.TabIndex = 5
        Me.Label45.Text = "住所1"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(10, 105)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(61, 27)
        Me.Label46.TabIndex = 3
        Me.Label46.Text = "郵便番号"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRENRAKU_POST_CD
        '
        Me.txtRENRAKU_POST_CD.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtRENRAKU_POST_CD.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtRENRAKU_POST_CD.Location = New System.Drawing.Point(150, 105)
        Me.txtRENRAKU_POST_CD.Mask = "000-0000"
        Me.txtRENRAKU_POST_CD.Name = "txtRENRAKU_POST_CD"
        Me.txtRENRAKU_POST_CD.Size = New System.Drawing.Size(100, 27)
        Me.txtRENRAKU_POST_CD.TabIndex = 3
        '
        'btnRenraku_Postal
        '
        Me.btnRenraku_Postal.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnRenraku_Postal.Location = New System.Drawing.Point(256, 105)
        Me.btnRenraku_Postal.Name = "btnRenraku_Postal"
        Me.btnRenraku_Postal.Size = New System.Drawing.Size(27, 27)
        Me.btnRenraku_Postal.TabIndex = 4
        Me.btnRenraku_Postal.Text = "〒"
        Me.btnRenraku_Postal.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnRenraku_Postal.UseVisualStyleBackColor = True
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(10, 72)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(35, 28)
        Me.Label37.TabIndex = 2
        Me.Label37.Text = "敬称"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(10, 39)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(35, 27)
        Me.Label36.TabIndex = 1
        Me.Label36.Text = "カナ"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRENRAKU_MEI_KANA
        '
        Me.txtRENRAKU_MEI_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtRENRAKU_MEI_KANA.Location = New System.Drawing.Point(150, 39)
        Me.txtRENRAKU_MEI_KANA.MaxLength = 100
        Me.txtRENRAKU_MEI_KANA.Name = "txtRENRAKU_MEI_KANA"
        Me.txtRENRAKU_MEI_KANA.Size = New System.Drawing.Size(338, 27)
        Me.txtRENRAKU_MEI_KANA.TabIndex = 1
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(10, 6)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(35, 27)
        Me.Label35.TabIndex = 0
        Me.Label35.Text = "氏名"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRENRAKU_MEI
        '
        Me.txtRENRAKU_MEI.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtRENRAKU_MEI.Location = New System.Drawing.Point(150, 6)
        Me.txtRENRAKU_MEI.MaxLength = 100
        Me.txtRENRAKU_MEI.Name = "txtRENRAKU_MEI"
        Me.txtRENRAKU_MEI.Size = New System.Drawing.Size(338, 27)
        Me.txtRENRAKU_MEI.TabIndex = 0
        '
        'tabSofu
        '
        Me.tabSofu.Controls.Add(Me.cmbSOFU_KEISHO)
        Me.tabSofu.Controls.Add(Me.txtSOFU_ADDR2)
        Me.tabSofu.Controls.Add(Me.txtSOFU_ADDR1)
        Me.tabSofu.Controls.Add(Me.Label54)
        Me.tabSofu.Controls.Add(Me.txtSOFU_BIKO)
        Me.tabSofu.Controls.Add(Me.Label56)
        Me.tabSofu.Controls.Add(Me.txtSOFU_FAX)
        Me.tabSofu.Controls.Add(Me.Label57)
        Me.tabSofu.Controls.Add(Me.txtSOFU_TEL2)
        Me.tabSofu.Controls.Add(Me.Label58)
        Me.tabSofu.Controls.Add(Me.txtSOFU_TEL1)
        Me.tabSofu.Controls.Add(Me.Label59)
        Me.tabSofu.Controls.Add(Me.txtSOFU_ADDR3)
        Me.tabSofu.Controls.Add(Me.Label60)
        Me.tabSofu.Controls.Add(Me.Label61)
        Me.tabSofu.Controls.Add(Me.Label62)
        Me.tabSofu.Controls.Add(Me.txtSOFU_POST_CD)
        Me.tabSofu.Controls.Add(Me.btnSofu_Postal)
        Me.tabSofu.Controls.Add(Me.Label53)
        Me.tabSofu.Controls.Add(Me.Label52)
        Me.tabSofu.Controls.Add(Me.txtSOFU_MEI_KANA)
        Me.tabSofu.Controls.Add(Me.Label51)
        Me.tabSofu.Controls.Add(Me.txtSOFU_MEI)
        Me.tabSofu.Controls.Add(Me.Label50)
        Me.tabSofu.Controls.Add(Me.cmbSOFU_KBN)
        Me.tabSofu.Location = New System.Drawing.Point(4, 24)
        Me.tabSofu.Name = "tabSofu"
        Me.tabSofu.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSofu.Size = New System.Drawing.Size(1172, 606)
        Me.tabSofu.TabIndex = 2
        Me.tabSofu.Text = "書類送付先"
        Me.tabSofu.UseVisualStyleBackColor = True
        '
        'cmbSOFU_KEISHO
        '
        Me.cmbSOFU_KEISHO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSOFU_KEISHO.FormattingEnabled = True
        Me.cmbSOFU_KEISHO.Location = New System.Drawing.Point(150, 105)
        Me.cmbSOFU_KEISHO.Name = "cmbSOFU_KEISHO"
        Me.cmbSOFU_KEISHO.Size = New System.Drawing.Size(133, 28)
        Me.cmbSOFU_KEISHO.TabIndex = 3
        '
        'txtSOFU_ADDR2
        '
        Me.txtSOFU_ADDR2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtSOFU_ADDR2.Location = New System.Drawing.Point(150, 204)
        Me.txtSOFU_ADDR2.MaxLength = 100
        Me.txtSOFU_ADDR2.Name = "txtSOFU_ADDR2"
        Me.txtSOFU_ADDR2.Size = New System.Drawing.Size(285, 27)
        Me.txtSOFU_ADDR2.TabIndex = 7
        '
        'txtSOFU_ADDR1
        '
        Me.txtSOFU_ADDR1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtSOFU_ADDR1.Location = New System.Drawing.Point(150, 171)
        Me.txtSOFU_ADDR1.MaxLength = 100
        Me.txtSOFU_ADDR1.Name = "txtSOFU_ADDR1"
        Me.txtSOFU_ADDR1.Size = New System.Drawing.Size(285, 27)
        Me.txtSOFU_ADDR1.TabIndex = 6
        '
        'Label54
        '
        Me.Label54.Location = New System.Drawing.Point(10, 369)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(35, 27)
        Me.Label54.TabIndex = 12
        Me.Label54.Text = "備考"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSOFU_BIKO
        '
        Me.txtSOFU_BIKO.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtSOFU_BIKO.Location = New System.Drawing.Point(150, 369)
        Me.txtSOFU_BIKO.MaxLength = 100
        Me.txtSOFU_BIKO.Name = "txtSOFU_BIKO"
        Me.txtSOFU_BIKO.Size = New System.Drawing.Size(285, 27)
        Me.txtSOFU_BIKO.TabIndex = 12
        '
        'Label56
        '
        Me.Label56.Location = New System.Drawing.Point(10, 336)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(33, 27)
        Me.Label56.TabIndex = 11
        Me.Label56.Text = "FAX"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSOFU_FAX
        '
        Me.txtSOFU_FAX.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSOFU_FAX.Location = New System.Drawing.Point(150, 336)
        Me.txtSOFU_FAX.MaxLength = 20
        Me.txtSOFU_FAX.Name = "txtSOFU_FAX"
        Me.txtSOFU_FAX.Size = New System.Drawing.Size(133, 27)
        Me.txtSOFU_FAX.TabIndex = 11
        '
        'Label57
        '
        Me.Label57.Location = New System.Drawing.Point(10, 303)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(40, 27)
        Me.Label57.TabIndex = 10
        Me.Label57.Text = "TEL2"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSOFU_TEL2
        '
        Me.txtSOFU_TEL2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSOFU_TEL2.Location = New System.Drawing.Point(150, 303)
        Me.txtSOFU_TEL2.MaxLength = 20
        Me.txtSOFU_TEL2.Name = "txtSOFU_TEL2"
        Me.txtSOFU_TEL2.Size = New System.Drawing.Size(133, 27)
        Me.txtSOFU_TEL2.TabIndex = 10
        '
        'Label58
        '
        Me.Label58.Location = New System.Drawing.Point(10, 270)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(40, 27)
        Me.Label58.TabIndex = 9
        Me.Label58.Text = "TEL1"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSOFU_TEL1
        '
        Me.txtSOFU_TEL1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSOFU_TEL1.Location = New System.Drawing.Point(150, 270)
        Me.txtSOFU_TEL1.MaxLength = 20
        Me.txtSOFU_TEL1.Name = "txtSOFU_TEL1"
        Me.txtSOFU_TEL1.Size = New System.Drawing.Size(133, 27)
        Me.txtSOFU_TEL1.TabIndex = 9
        '
        'Label59
        '
        Me.Label59.Location = New System.Drawing.Point(10, 237)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(120, 27)
        Me.Label59.TabIndex = 8
        Me.Label59.Text = "住所3(マンション)"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSOFU_ADDR3
        '
        Me.txtSOFU_ADDR3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtSOFU_ADDR3.Location = New System.Drawing.Point(150, 237)
        Me.txtSOFU_ADDR3.MaxLength = 100
        Me.txtSOFU_ADDR3.Name = "txtSOFU_ADDR3"
        Me.txtSOFU_ADDR3.Size = New System.Drawing.Size(285, 27)
        Me.txtSOFU_ADDR3.TabIndex = 8
        '
        'Label60
        '
        Me.Label60.Location = New System.Drawing.Point(10, 204)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(81, 27)
        Me.Label60.TabIndex = 7
        Me.Label60.Text = "住所2(番地)"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label61
        '
        Me.Label61.Location = New System.Drawing.Point(10, 171)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(43, 27)
        Me.Label61.TabIndex = 6
        Me.Label61.Text = "住所1"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label62
        '
        Me.Label62.Location = New System.Drawing.Point(10, 138)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(61, 27)
        Me.Label62.TabIndex = 4
        Me.Label62.Text = "郵便番号"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSOFU_POST_CD
        '
        Me.txtSOFU_POST_CD.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtSOFU_POST_CD.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSOFU_POST_CD.Location = New System.Drawing.Point(150, 138)
        Me.txtSOFU_POST_CD.Mask = "000-0000"
        Me.txtSOFU_POST_CD.Name = "txtSOFU_POST_CD"
        Me.txtSOFU_POST_CD.Size = New System.Drawing.Size(100, 27)
        Me.txtSOFU_POST_CD.TabIndex = 4
        '
        'btnSofu_Postal
        '
        Me.btnSofu_Postal.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnSofu_Postal.Location = New System.Drawing.Point(256, 139)
        Me.btnSofu_Postal.Name = "btnSofu_Postal"
        Me.btnSofu_Postal.Size = New System.Drawing.Size(27, 27)
        Me.btnSofu_Postal.TabIndex = 5
        Me.btnSofu_Postal.Text = "〒"
        Me.btnSofu_Postal.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSofu_Postal.UseVisualStyleBackColor = True
        '
        'Label53
        '
        Me.Label53.Location = New System.Drawing.Point(10, 105)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(74, 28)
        Me.Label53.TabIndex = 3
        Me.Label53.Text = "送付先敬称"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label52
        '
        Me.Label52.Location = New System.Drawing.Point(10, 72)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(87, 27)
        Me.Label52.TabIndex = 2
        Me.Label52.Text = "送付先名カナ"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSOFU_MEI_KANA
        '
        Me.txtSOFU_MEI_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtSOFU_MEI_KANA.Location = New System.Drawing.Point(150, 72)
        Me.txtSOFU_MEI_KANA.MaxLength = 100
        Me.txtSOFU_MEI_KANA.Name = "txtSOFU_MEI_KANA"
        Me.txtSOFU_MEI_KANA.Size = New System.Drawing.Size(285, 27)
        Me.txtSOFU_MEI_KANA.TabIndex = 2
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(10, 39)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(61, 27)
        Me.Label51.TabIndex = 1
        Me.Label51.Text = "送付先名"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSOFU_MEI
        '
        Me.txtSOFU_MEI.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtSOFU_MEI.Location = New System.Drawing.Point(150, 39)
        Me.txtSOFU_MEI.MaxLength = 100
        Me.txtSOFU_MEI.Name = "txtSOFU_MEI"
        Me.txtSOFU_MEI.Size = New System.Drawing.Size(285, 27)
        Me.txtSOFU_MEI.TabIndex = 1
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(10, 6)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(74, 28)
        Me.Label50.TabIndex = 0
        Me.Label50.Text = "送付先区分"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbSOFU_KBN
        '
        Me.cmbSOFU_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSOFU_KBN.FormattingEnabled = True
        Me.cmbSOFU_KBN.Location = New System.Drawing.Point(150, 6)
        Me.cmbSOFU_KBN.Name = "cmbSOFU_KBN"
        Me.cmbSOFU_KBN.Size = New System.Drawing.Size(133, 28)
        Me.cmbSOFU_KBN.TabIndex = 0
        '
        'tabKouza
        '
        Me.tabKouza.Controls.Add(Me.btnFURIKKOMI)
        Me.tabKouza.Controls.Add(Me.dgvBankList)
        Me.tabKouza.Location = New System.Drawing.Point(4, 29)
        Me.tabKouza.Name = "tabKouza"
        Me.tabKouza.Padding = New System.Windows.Forms.Padding(3)
        Me.tabKouza.Size = New System.Drawing.Size(1172, 601)
        Me.tabKouza.TabIndex = 3
        Me.tabKouza.Text = "口座情報"
        Me.tabKouza.UseVisualStyleBackColor = True
        '
        'btnFURIKKOMI
        '
        Me.btnFURIKKOMI.Location = New System.Drawing.Point(950, 250)
        Me.btnFURIKKOMI.Name = "btnFURIKKOMI"
        Me.btnFURIKKOMI.Size = New System.Drawing.Size(105, 35)
        Me.btnFURIKKOMI.TabIndex = 0
        Me.btnFURIKKOMI.Text = "振込設定"
        Me.btnFURIKKOMI.UseVisualStyleBackColor = True
        '
        'dgvBankList
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvBankList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvBankList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvBankList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colBank_Search, Me.colBANK_MEI, Me.colBRANCH_MEI, Me.colKOUZA_KIND, Me.colKOUZA_NO, Me.colKOUZA_MEIGI, Me.colKOUZAMEIGI_KANA, Me.colYUCHO_KIGO1, Me.colYUCHO_KIGO2, Me.colYUCHO_BANGO, Me.colOWNER_ID, Me.colSEQ_NO, Me.colBANK_CD, Me.colBRANCH_CD, Me.colUPDATETIME})
        Me.dgvBankList.EnableHeadersVisualStyles = False
        Me.dgvBankList.Location = New System.Drawing.Point(0, 0)
        Me.dgvBankList.Name = "dgvBankList"
        Me.dgvBankList.RowHeadersWidth = 31
        Me.dgvBankList.RowTemplate.Height = 25
        Me.dgvBankList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvBankList.Size = New System.Drawing.Size(1172, 200)
        Me.dgvBankList.TabIndex = 0
        Me.dgvBankList.TabStop = False
        '
        'btnExc
        '
        Me.btnExc.BackColor = System.Drawing.Color.Crimson
        Me.btnExc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnExc.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnExc.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnExc.Location = New System.Drawing.Point(979, 12)
        Me.btnExc.Name = "btnExc"
        Me.btnExc.Size = New System.Drawing.Size(105, 35)
        Me.btnExc.TabIndex = 1
        Me.btnExc.Text = "実行"
        Me.btnExc.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnExc.UseVisualStyleBackColor = False
        '
        'btnEnd
        '
        Me.btnEnd.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnEnd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnEnd.Location = New System.Drawing.Point(1100, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 2
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'colBank_Search
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.NullValue = "🔍"
        Me.colBank_Search.DefaultCellStyle = DataGridViewCellStyle2
        Me.colBank_Search.HeaderText = ""
        Me.colBank_Search.Name = "colBank_Search"
        Me.colBank_Search.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colBank_Search.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colBank_Search.Text = "🔍"
        Me.colBank_Search.UseColumnTextForButtonValue = True
        Me.colBank_Search.Width = 30
        '
        'colBANK_MEI
        '
        Me.colBANK_MEI.DataPropertyName = "BANK_MEI"
        Me.colBANK_MEI.HeaderText = "金融機関名"
        Me.colBANK_MEI.MaxInputLength = 20
        Me.colBANK_MEI.Name = "colBANK_MEI"
        Me.colBANK_MEI.ReadOnly = True
        Me.colBANK_MEI.Width = 150
        '
        'colBRANCH_MEI
        '
        Me.colBRANCH_MEI.DataPropertyName = "BRANCH_MEI"
        Me.colBRANCH_MEI.HeaderText = "支店名"
        Me.colBRANCH_MEI.MaxInputLength = 20
        Me.colBRANCH_MEI.Name = "colBRANCH_MEI"
        Me.colBRANCH_MEI.ReadOnly = True
        Me.colBRANCH_MEI.Width = 122
        '
        'colKOUZA_KIND
        '
        Me.colKOUZA_KIND.DataPropertyName = "KOUZA_KIND"
        Me.colKOUZA_KIND.HeaderText = "口座種別"
        Me.colKOUZA_KIND.Name = "colKOUZA_KIND"
        Me.colKOUZA_KIND.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'colKOUZA_NO
        '
        Me.colKOUZA_NO.DataPropertyName = "KOUZA_NO"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colKOUZA_NO.DefaultCellStyle = DataGridViewCellStyle3
        Me.colKOUZA_NO.HeaderText = "口座番号"
        Me.colKOUZA_NO.MaxInputLength = 9
        Me.colKOUZA_NO.Name = "colKOUZA_NO"
        Me.colKOUZA_NO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colKOUZA_NO.Width = 120
        '
        'colKOUZA_MEIGI
        '
        Me.colKOUZA_MEIGI.DataPropertyName = "KOUZA_MEIGI"
        Me.colKOUZA_MEIGI.HeaderText = "口座名義"
        Me.colKOUZA_MEIGI.MaxInputLength = 100
        Me.colKOUZA_MEIGI.Name = "colKOUZA_MEIGI"
        Me.colKOUZA_MEIGI.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.colKOUZA_MEIGI.Width = 140
        '
        'colKOUZAMEIGI_KANA
        '
        Me.colKOUZAMEIGI_KANA.DataPropertyName = "KOUZA_MEIGI_KANA"
        Me.colKOUZAMEIGI_KANA.HeaderText = "口座名義カナ"
        Me.colKOUZAMEIGI_KANA.MaxInputLength = 100
        Me.colKOUZAMEIGI_KANA.Name = "colKOUZAMEIGI_KANA"
        Me.colKOUZAMEIGI_KANA.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colKOUZAMEIGI_KANA.Width = 130
        '
        'colYUCHO_KIGO1
        '
        Me.colYUCHO_KIGO1.DataPropertyName = "YUCHO_KIGO1"
        Me.colYUCHO_KIGO1.HeaderText = "ゆうちょ記号1"
        Me.colYUCHO_KIGO1.MaxInputLength = 5
        Me.colYUCHO_KIGO1.Name = "colYUCHO_KIGO1"
        Me.colYUCHO_KIGO1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colYUCHO_KIGO1.Width = 110
        '
        'colYUCHO_KIGO2
        '
        Me.colYUCHO_KIGO2.DataPropertyName = "YUCHO_KIGO2"
        Me.colYUCHO_KIGO2.HeaderText = "ゆうちょ記号2"
        Me.colYUCHO_KIGO2.MaxInputLength = 1
        Me.colYUCHO_KIGO2.Name = "colYUCHO_KIGO2"
        Me.colYUCHO_KIGO2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colYUCHO_KIGO2.Width = 110
        '
        'colYUCHO_BANGO
        '
        Me.colYUCHO_BANGO.DataPropertyName = "YUCHO_BANGO"
        Me.colYUCHO_BANGO.HeaderText = "ゆうちょ番号"
        Me.colYUCHO_BANGO.MaxInputLength = 8
        Me.colYUCHO_BANGO.Name = "colYUCHO_BANGO"
        Me.colYUCHO_BANGO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colYUCHO_BANGO.Width = 110
        '
        'colOWNER_ID
        '
        Me.colOWNER_ID.DataPropertyName = "OWNER_ID"
        Me.colOWNER_ID.HeaderText = "家主ID"
        Me.colOWNER_ID.MaxInputLength = 9
        Me.colOWNER_ID.Name = "colOWNER_ID"
        Me.colOWNER_ID.Visible = False
        '
        'colSEQ_NO
        '
        Me.colSEQ_NO.DataPropertyName = "SEQ_NO"
        Me.colSEQ_NO.HeaderText = "家主口座No"
        Me.colSEQ_NO.MaxInputLength = 4
        Me.colSEQ_NO.Name = "colSEQ_NO"
        Me.colSEQ_NO.Visible = False
        '
        'colBANK_CD
        '
        Me.colBANK_CD.DataPropertyName = "BANK_CD"
        Me.colBANK_CD.HeaderText = "金融機関CD"
        Me.colBANK_CD.MaxInputLength = 4
        Me.colBANK_CD.Name = "colBANK_CD"
        Me.colBANK_CD.Visible = False
        '
        'colBRANCH_CD
        '
        Me.colBRANCH_CD.DataPropertyName = "BRANCH_CD"
        Me.colBRANCH_CD.HeaderText = "支店CD"
        Me.colBRANCH_CD.MaxInputLength = 4
        Me.colBRANCH_CD.Name = "colBRANCH_CD"
        Me.colBRANCH_CD.Visible = False
        '
        'colUPDATETIME
        '
        Me.colUPDATETIME.DataPropertyName = "UPDATETIME"
        Me.colUPDATETIME.HeaderText = "更新時間"
        Me.colUPDATETIME.MaxInputLength = 100
        Me.colUPDATETIME.Name = "colUPDATETIME"
        Me.colUPDATETIME.Visible = False
        '
        'frmYanushi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1229, 686)
        Me.Controls.Add(Me.btnExc)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.tabMain)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Name = "frmYanushi"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "家主入力(登録)"
        Me.tabMain.ResumeLayout(False)
        Me.tabBase.ResumeLayout(False)
        Me.tabBase.PerformLayout()
        Me.grpGENDER.ResumeLayout(False)
        Me.grpGENDER.PerformLayout()
        Me.grpOWNER_KBN.ResumeLayout(False)
        Me.grpOWNER_KBN.PerformLayout()
        Me.tabRenraku.ResumeLayout(False)
        Me.tabRenraku.PerformLayout()
        Me.tabSofu.ResumeLayout(False)
        Me.tabSofu.PerformLayout()
        Me.tabKouza.ResumeLayout(False)
        CType(Me.dgvBankList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub


End Class
