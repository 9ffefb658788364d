Partial Class frmKYSEnt
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tabBase = New System.Windows.Forms.TabPage()
        Me.lblAge = New System.Windows.Forms.Label()
        Me.btnZyusho = New System.Windows.Forms.Button()
        Me.txtBIRTH_DATE = New REMS.NullableDateTimePicker2()
        Me.txtBiko = New System.Windows.Forms.TextBox()
        Me.pnlKinmu = New System.Windows.Forms.Panel()
        Me.txtKINMU_ENTRY_DATE = New REMS.NullableDateTimePicker2()
        Me.txtKINMU_JOIN_YM = New REMS.NullableDateTimePicker2()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtKINMU_BUSHO_YAKU = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.txtKINMU_GYOSHU = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.txtKINMU_FAX = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtKINMU_TEL2 = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtKINMU_TEL1 = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.txtKINMU_ADDR3 = New System.Windows.Forms.TextBox()
        Me.txtKINMU_ADDR2 = New System.Windows.Forms.TextBox()
        Me.txtKINMU_ADDR1 = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtKINMU_POST_CD = New System.Windows.Forms.MaskedTextBox()
        Me.btnKinmuPostal = New System.Windows.Forms.Button()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtKINMU_MEI_KANA = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txtKINMU_MEI = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cmbP_MailKbn = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cmbP_TelKbn = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtMOBILE_MAIL = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtMAIL = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtFAX = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtMOBILE2 = New System.Windows.Forms.TextBox()
        Me.txtMOBILE1 = New System.Windows.Forms.TextBox()
        Me.txtTEL2 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtTEL1 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmbKYS_Keisho = New System.Windows.Forms.ComboBox()
        Me.grpGENDER = New System.Windows.Forms.GroupBox()
        Me.optWomen = New System.Windows.Forms.RadioButton()
        Me.optMen = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtKYS_ID = New System.Windows.Forms.TextBox()
        Me.grpKYS_KBN = New System.Windows.Forms.GroupBox()
        Me.optHojin = New System.Windows.Forms.RadioButton()
        Me.optKojin = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtADDR3 = New System.Windows.Forms.TextBox()
        Me.txtADDR2 = New System.Windows.Forms.TextBox()
        Me.txtADDR1 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtPOST_CD = New System.Windows.Forms.MaskedTextBox()
        Me.btnPostal = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtKYS_MEI_KANA = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtKYS_MEI = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tabRenraku = New System.Windows.Forms.TabPage()
        Me.txtRENRAKU_BIKO = New System.Windows.Forms.TextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.txtRENRAKU_RELATION = New System.Windows.Forms.TextBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.cmbRenraku_P_TelKbn = New System.Windows.Forms.ComboBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.txtRENRAKU_FAX = New System.Windows.Forms.TextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.txtRENRAKU_MOBILE2 = New System.Windows.Forms.TextBox()
        Me.txtRENRAKU_MOBILE1 = New System.Windows.Forms.TextBox()
        Me.txtRENRAKU_TEL2 = New System.Windows.Forms.TextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.txtRENRAKU_TEL1 = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txtRENRAKU_ADDR3 = New System.Windows.Forms.TextBox()
        Me.txtRENRAKU_ADDR2 = New System.Windows.Forms.TextBox()
        Me.txtRENRAKU_ADDR1 = New System.Windows.Forms.TextBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.txtRENRAKU_POST_CD = New System.Windows.Forms.MaskedTextBox()
        Me.btnRenraku_Postal = New System.Windows.Forms.Button()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.cmbRenrakuKeisho = New System.Windows.Forms.ComboBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.txtRENRAKU_MEI_KANA = New System.Windows.Forms.TextBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txtRENRAKU_MEI = New System.Windows.Forms.TextBox()
        Me.tabSofu = New System.Windows.Forms.TabPage()
        Me.cmbSofuKeisho = New System.Windows.Forms.ComboBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.txtSOFU_BIKO = New System.Windows.Forms.TextBox()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.txtSOFU_FAX = New System.Windows.Forms.TextBox()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.txtSOFU_TEL2 = New System.Windows.Forms.TextBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.txtSOFU_TEL1 = New System.Windows.Forms.TextBox()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.txtSOFU_ADDR3 = New System.Windows.Forms.TextBox()
        Me.txtSOFU_ADDR2 = New System.Windows.Forms.TextBox()
        Me.txtSOFU_ADDR1 = New System.Windows.Forms.TextBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.txtSOFU_POST_CD = New System.Windows.Forms.MaskedTextBox()
        Me.btnSofu_Postal = New System.Windows.Forms.Button()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.txtSOFU_MEI_KANA = New System.Windows.Forms.TextBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.txtSOFU_MEI = New System.Windows.Forms.TextBox()
        Me.cmbSofuKbn = New System.Windows.Forms.ComboBox()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.tabHosho = New System.Windows.Forms.TabPage()
        Me.Label113 = New System.Windows.Forms.Label()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.btnDel_Hosho = New System.Windows.Forms.Button()
        Me.btnUpd_Hosho = New System.Windows.Forms.Button()
        Me.btnIns_Hosho = New System.Windows.Forms.Button()
        Me.dgvKYSHoshoList = New System.Windows.Forms.DataGridView()
        Me.colRELATION = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHOSHO_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTEL1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMobile1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKYS_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHOSHO_SEQ_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabKouza = New System.Windows.Forms.TabPage()
        Me.dgvKYSShougouList = New REMS.CustomDataGridView()
        Me.txtSHOUGOU_MEI_KANA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnCopyToRefund = New System.Windows.Forms.Button()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.lblFURIKAE_INFO_MEI = New System.Windows.Forms.Label()
        Me.btnTransferSerach = New System.Windows.Forms.Button()
        Me.txtFURIKAE_INFO_ID = New System.Windows.Forms.TextBox()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.pnlBank_R = New System.Windows.Forms.Panel()
        Me.txtKOUZA_NO_R = New System.Windows.Forms.TextBox()
        Me.Label106 = New System.Windows.Forms.Label()
        Me.cmbKouzaKIND_R = New System.Windows.Forms.ComboBox()
        Me.Label105 = New System.Windows.Forms.Label()
        Me.lblBRANCH_MEI_R = New System.Windows.Forms.Label()
        Me.lblBANK_MEI_R = New System.Windows.Forms.Label()
        Me.btnBranchSerach_R = New System.Windows.Forms.Button()
        Me.txtBRANCH_CD_R = New System.Windows.Forms.TextBox()
        Me.Label104 = New System.Windows.Forms.Label()
        Me.btnBankSerach_R = New System.Windows.Forms.Button()
        Me.txtBANK_CD_R = New System.Windows.Forms.TextBox()
        Me.Label103 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.txtKOUZA_BIKO_R = New System.Windows.Forms.TextBox()
        Me.Label108 = New System.Windows.Forms.Label()
        Me.txtKOUZA_MEIGI_KANA_R = New System.Windows.Forms.TextBox()
        Me.Label107 = New System.Windows.Forms.Label()
        Me.txtKOUZA_MEIGI_R = New System.Windows.Forms.TextBox()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.pnlYucho_F = New System.Windows.Forms.Panel()
        Me.txtYUCHO_BANGO_F = New System.Windows.Forms.TextBox()
        Me.Label101 = New System.Windows.Forms.Label()
        Me.txtYUCHO_KIGO2_F = New System.Windows.Forms.TextBox()
        Me.Label100 = New System.Windows.Forms.Label()
        Me.txtYUCHO_KIGO1_F = New System.Windows.Forms.TextBox()
        Me.Label99 = New System.Windows.Forms.Label()
        Me.Label98 = New System.Windows.Forms.Label()
        Me.pnlYucho_R = New System.Windows.Forms.Panel()
        Me.txtYUCHO_BANGO_R = New System.Windows.Forms.TextBox()
        Me.Label112 = New System.Windows.Forms.Label()
        Me.txtYUCHO_KIGO2_R = New System.Windows.Forms.TextBox()
        Me.Label111 = New System.Windows.Forms.Label()
        Me.txtYUCHO_KIGO1_R = New System.Windows.Forms.TextBox()
        Me.Label110 = New System.Windows.Forms.Label()
        Me.Label109 = New System.Windows.Forms.Label()
        Me.pnlBank_F = New System.Windows.Forms.Panel()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txtKOUZA_BIKO_F = New System.Windows.Forms.TextBox()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.txtKOUZA_NO_F = New System.Windows.Forms.TextBox()
        Me.cmbKouzaKIND_F = New System.Windows.Forms.ComboBox()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.lblBRANCH_MEI_F = New System.Windows.Forms.Label()
        Me.lblBANK_MEI_F = New System.Windows.Forms.Label()
        Me.btnBranchSerach_F = New System.Windows.Forms.Button()
        Me.txtBRANCH_CD_F = New System.Windows.Forms.TextBox()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.btnBankSerach_F = New System.Windows.Forms.Button()
        Me.txtBANK_CD_F = New System.Windows.Forms.TextBox()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.Label97 = New System.Windows.Forms.Label()
        Me.txtKOUZA_MEIGI_KANA_F = New System.Windows.Forms.TextBox()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.txtKOUZA_MEIGI_F = New System.Windows.Forms.TextBox()
        Me.btnExc = New System.Windows.Forms.Button()
        Me.tabMain.SuspendLayout()
        Me.tabBase.SuspendLayout()
        Me.pnlKinmu.SuspendLayout()
        Me.grpGENDER.SuspendLayout()
        Me.grpKYS_KBN.SuspendLayout()
        Me.tabRenraku.SuspendLayout()
        Me.tabSofu.SuspendLayout()
        Me.tabHosho.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        CType(Me.dgvKYSHoshoList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabKouza.SuspendLayout()
        CType(Me.dgvKYSShougouList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBank_R.SuspendLayout()
        Me.pnlYucho_F.SuspendLayout()
        Me.pnlYucho_R.SuspendLayout()
        Me.pnlBank_F.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnEnd
        '
        Me.btnEnd.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnEnd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnEnd.Location = New System.Drawing.Point(1121, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 111
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.tabBase)
        Me.tabMain.Controls.Add(Me.tabRenraku)
        Me.tabMain.Controls.Add(Me.tabSofu)
        Me.tabMain.Controls.Add(Me.tabKouza)
        Me.tabMain.Controls.Add(Me.tabHosho)
        Me.tabMain.Location = New System.Drawing.Point(12, 50)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(1240, 635)
        Me.tabMain.TabIndex = 0
        '
        'tabBase
        '
        Me.tabBase.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.tabBase.Controls.Add(Me.lblAge)
        Me.tabBase.Controls.Add(Me.btnZyusho)
        Me.tabBase.Controls.Add(Me.txtBIRTH_DATE)
        Me.tabBase.Controls.Add(Me.txtBiko)
        Me.tabBase.Controls.Add(Me.pnlKinmu)
        Me.tabBase.Controls.Add(Me.Label21)
        Me.tabBase.Controls.Add(Me.Label20)
        Me.tabBase.Controls.Add(Me.cmbP_MailKbn)
        Me.tabBase.Controls.Add(Me.Label19)
        Me.tabBase.Controls.Add(Me.cmbP_TelKbn)
        Me.tabBase.Controls.Add(Me.Label18)
        Me.tabBase.Controls.Add(Me.txtMOBILE_MAIL)
        Me.tabBase.Controls.Add(Me.Label17)
        Me.tabBase.Controls.Add(Me.txtMAIL)
        Me.tabBase.Controls.Add(Me.Label16)
        Me.tabBase.Controls.Add(Me.txtFAX)
        Me.tabBase.Controls.Add(Me.Label15)
        Me.tabBase.Controls.Add(Me.txtMOBILE2)
        Me.tabBase.Controls.Add(Me.txtMOBILE1)
        Me.tabBase.Controls.Add(Me.txtTEL2)
        Me.tabBase.Controls.Add(Me.Label14)
        Me.tabBase.Controls.Add(Me.Label13)
        Me.tabBase.Controls.Add(Me.Label12)
        Me.tabBase.Controls.Add(Me.txtTEL1)
        Me.tabBase.Controls.Add(Me.Label11)
        Me.tabBase.Controls.Add(Me.cmbKYS_Keisho)
        Me.tabBase.Controls.Add(Me.grpGENDER)
        Me.tabBase.Controls.Add(Me.Label6)
        Me.tabBase.Controls.Add(Me.Label5)
        Me.tabBase.Controls.Add(Me.txtKYS_ID)
        Me.tabBase.Controls.Add(Me.grpKYS_KBN)
        Me.tabBase.Controls.Add(Me.Label2)
        Me.tabBase.Controls.Add(Me.txtADDR3)
        Me.tabBase.Controls.Add(Me.txtADDR2)
        Me.tabBase.Controls.Add(Me.txtADDR1)
        Me.tabBase.Controls.Add(Me.Label10)
        Me.tabBase.Controls.Add(Me.Label9)
        Me.tabBase.Controls.Add(Me.Label8)
        Me.tabBase.Controls.Add(Me.txtPOST_CD)
        Me.tabBase.Controls.Add(Me.btnPostal)
        Me.tabBase.Controls.Add(Me.Label7)
        Me.tabBase.Controls.Add(Me.Label4)
        Me.tabBase.Controls.Add(Me.txtKYS_MEI_KANA)
        Me.tabBase.Controls.Add(Me.Label3)
        Me.tabBase.Controls.Add(Me.txtKYS_MEI)
        Me.tabBase.Controls.Add(Me.Label1)
        Me.tabBase.Location = New System.Drawing.Point(4, 29)
        Me.tabBase.Name = "tabBase"
        Me.tabBase.Padding = New System.Windows.Forms.Padding(3)
        Me.tabBase.Size = New System.Drawing.Size(1232, 602)
        Me.tabBase.TabIndex = 0
        Me.tabBase.Text = "基本情報"
        Me.tabBase.UseVisualStyleBackColor = True
        '
        'lblAge
        '
        Me.lblAge.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblAge.Location = New System.Drawing.Point(292, 534)
        Me.lblAge.Name = "lblAge"
        Me.lblAge.Size = New System.Drawing.Size(117, 27)
        Me.lblAge.TabIndex = 26
        Me.lblAge.Text = "現在　25　歳"
        Me.lblAge.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnZyusho
        '
        Me.btnZyusho.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnZyusho.Location = New System.Drawing.Point(286, 204)
        Me.btnZyusho.Name = "btnZyusho"
        Me.btnZyusho.Size = New System.Drawing.Size(143, 27)
        Me.btnZyusho.TabIndex = 8
        Me.btnZyusho.Text = "契約の住所を反映"
        Me.btnZyusho.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnZyusho.UseVisualStyleBackColor = True
        '
        'txtBIRTH_DATE
        '
        Me.txtBIRTH_DATE.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtBIRTH_DATE.Location = New System.Drawing.Point(147, 534)
        Me.txtBIRTH_DATE.Name = "txtBIRTH_DATE"
        Me.txtBIRTH_DATE.Size = New System.Drawing.Size(133, 27)
        Me.txtBIRTH_DATE.TabIndex = 21
        Me.txtBIRTH_DATE.Value = Nothing
        '
        'txtBiko
        '
        Me.txtBiko.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtBiko.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtBiko.Location = New System.Drawing.Point(147, 567)
        Me.txtBiko.MaxLength = 100
        Me.txtBiko.Name = "txtBiko"
        Me.txtBiko.Size = New System.Drawing.Size(405, 27)
        Me.txtBiko.TabIndex = 22
        '
        'pnlKinmu
        '
        Me.pnlKinmu.Controls.Add(Me.txtKINMU_ENTRY_DATE)
        Me.pnlKinmu.Controls.Add(Me.txtKINMU_JOIN_YM)
        Me.pnlKinmu.Controls.Add(Me.Label35)
        Me.pnlKinmu.Controls.Add(Me.Label34)
        Me.pnlKinmu.Controls.Add(Me.txtKINMU_BUSHO_YAKU)
        Me.pnlKinmu.Controls.Add(Me.Label33)
        Me.pnlKinmu.Controls.Add(Me.txtKINMU_GYOSHU)
        Me.pnlKinmu.Controls.Add(Me.Label32)
        Me.pnlKinmu.Controls.Add(Me.txtKINMU_FAX)
        Me.pnlKinmu.Controls.Add(Me.Label31)
        Me.pnlKinmu.Controls.Add(Me.txtKINMU_TEL2)
        Me.pnlKinmu.Controls.Add(Me.Label30)
        Me.pnlKinmu.Controls.Add(Me.txtKINMU_TEL1)
        Me.pnlKinmu.Controls.Add(Me.Label29)
        Me.pnlKinmu.Controls.Add(Me.txtKINMU_ADDR3)
        Me.pnlKinmu.Controls.Add(Me.txtKINMU_ADDR2)
        Me.pnlKinmu.Controls.Add(Me.txtKINMU_ADDR1)
        Me.pnlKinmu.Controls.Add(Me.Label28)
        Me.pnlKinmu.Controls.Add(Me.Label27)
        Me.pnlKinmu.Controls.Add(Me.Label26)
        Me.pnlKinmu.Controls.Add(Me.txtKINMU_POST_CD)
        Me.pnlKinmu.Controls.Add(Me.btnKinmuPostal)
        Me.pnlKinmu.Controls.Add(Me.Label25)
        Me.pnlKinmu.Controls.Add(Me.Label24)
        Me.pnlKinmu.Controls.Add(Me.txtKINMU_MEI_KANA)
        Me.pnlKinmu.Controls.Add(Me.Label23)
        Me.pnlKinmu.Controls.Add(Me.txtKINMU_MEI)
        Me.pnlKinmu.Controls.Add(Me.Label22)
        Me.pnlKinmu.Location = New System.Drawing.Point(650, 30)
        Me.pnlKinmu.Name = "pnlKinmu"
        Me.pnlKinmu.Size = New System.Drawing.Size(560, 540)
        Me.pnlKinmu.TabIndex = 23
        Me.pnlKinmu.TabStop = True
        '
        'txtKINMU_ENTRY_DATE
        '
        Me.txtKINMU_ENTRY_DATE.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtKINMU_ENTRY_DATE.Location = New System.Drawing.Point(160, 502)
        Me.txtKINMU_ENTRY_DATE.Name = "txtKINMU_ENTRY_DATE"
        Me.txtKINMU_ENTRY_DATE.Size = New System.Drawing.Size(133, 27)
        Me.txtKINMU_ENTRY_DATE.TabIndex = 13
        Me.txtKINMU_ENTRY_DATE.Value = Nothing
        '
        'txtKINMU_JOIN_YM
        '
        Me.txtKINMU_JOIN_YM.CustomFormat = "yyyy/MM"
        Me.txtKINMU_JOIN_YM.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtKINMU_JOIN_YM.Location = New System.Drawing.Point(160, 471)
        Me.txtKINMU_JOIN_YM.Name = "txtKINMU_JOIN_YM"
        Me.txtKINMU_JOIN_YM.Size = New System.Drawing.Size(133, 27)
        Me.txtKINMU_JOIN_YM.TabIndex = 12
        Me.txtKINMU_JOIN_YM.Value = New Date(2022, 7, 27, 17, 57, 1, 625)
        '
        'Label35
        '
        Me.Label35.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label35.Location = New System.Drawing.Point(25, 502)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(74, 27)
        Me.Label35.TabIndex = 13
        Me.Label35.Text = "記入年月日"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label34
        '
        Me.Label34.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label34.Location = New System.Drawing.Point(25, 471)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(74, 27)
        Me.Label34.TabIndex = 12
        Me.Label34.Text = "入社年月"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKINMU_BUSHO_YAKU
        '
        Me.txtKINMU_BUSHO_YAKU.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKINMU_BUSHO_YAKU.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtKINMU_BUSHO_YAKU.Location = New System.Drawing.Point(160, 438)
        Me.txtKINMU_BUSHO_YAKU.MaxLength = 100
        Me.txtKINMU_BUSHO_YAKU.Name = "txtKINMU_BUSHO_YAKU"
        Me.txtKINMU_BUSHO_YAKU.Size = New System.Drawing.Size(300, 27)
        Me.txtKINMU_BUSHO_YAKU.TabIndex = 11
        '
        'Label33
        '
        Me.Label33.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label33.Location = New System.Drawing.Point(25, 438)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(61, 27)
        Me.Label33.TabIndex = 11
        Me.Label33.Text = "部署役職"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKINMU_GYOSHU
        '
        Me.txtKINMU_GYOSHU.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKINMU_GYOSHU.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtKINMU_GYOSHU.Location = New System.Drawing.Point(160, 405)
        Me.txtKINMU_GYOSHU.MaxLength = 100
        Me.txtKINMU_GYOSHU.Name = "txtKINMU_GYOSHU"
        Me.txtKINMU_GYOSHU.Size = New System.Drawing.Size(300, 27)
        Me.txtKINMU_GYOSHU.TabIndex = 10
        '
        'Label32
        '
        Me.Label32.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label32.Location = New System.Drawing.Point(25, 405)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(35, 27)
        Me.Label32.TabIndex = 10
        Me.Label32.Text = "業種"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKINMU_FAX
        '
        Me.txtKINMU_FAX.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKINMU_FAX.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKINMU_FAX.Location = New System.Drawing.Point(160, 372)
        Me.txtKINMU_FAX.MaxLength = 20
        Me.txtKINMU_FAX.Name = "txtKINMU_FAX"
        Me.txtKINMU_FAX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtKINMU_FAX.Size = New System.Drawing.Size(133, 27)
        Me.txtKINMU_FAX.TabIndex = 9
        '
        'Label31
        '
        Me.Label31.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label31.Location = New System.Drawing.Point(25, 372)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(33, 27)
        Me.Label31.TabIndex = 9
        Me.Label31.Text = "FAX"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKINMU_TEL2
        '
        Me.txtKINMU_TEL2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKINMU_TEL2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKINMU_TEL2.Location = New System.Drawing.Point(160, 339)
        Me.txtKINMU_TEL2.MaxLength = 20
        Me.txtKINMU_TEL2.Name = "txtKINMU_TEL2"
        Me.txtKINMU_TEL2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtKINMU_TEL2.Size = New System.Drawing.Size(133, 27)
        Me.txtKINMU_TEL2.TabIndex = 8
        '
        'Label30
        '
        Me.Label30.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label30.Location = New System.Drawing.Point(25, 339)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(40, 27)
        Me.Label30.TabIndex = 8
        Me.Label30.Text = "TEL2"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKINMU_TEL1
        '
        Me.txtKINMU_TEL1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKINMU_TEL1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKINMU_TEL1.Location = New System.Drawing.Point(160, 306)
        Me.txtKINMU_TEL1.MaxLength = 20
        Me.txtKINMU_TEL1.Name = "txtKINMU_TEL1"
        Me.txtKINMU_TEL1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtKINMU_TEL1.Size = New System.Drawing.Size(133, 27)
        Me.txtKINMU_TEL1.TabIndex = 7
        '
        'Label29
        '
        Me.Label29.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label29.Location = New System.Drawing.Point(25, 306)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(40, 27)
        Me.Label29.TabIndex = 7
        Me.Label29.Text = "TEL1"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKINMU_ADDR3
        '
        Me.txtKINMU_ADDR3.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKINMU_ADDR3.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtKINMU_ADDR3.Location = New System.Drawing.Point(160, 273)
        Me.txtKINMU_ADDR3.MaxLength = 100
        Me.txtKINMU_ADDR3.Name = "txtKINMU_ADDR3"
        Me.txtKINMU_ADDR3.Size = New System.Drawing.Size(300, 27)
        Me.txtKINMU_ADDR3.TabIndex = 6
        '
        'txtKINMU_ADDR2
        '
        Me.txtKINMU_ADDR2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKINMU_ADDR2.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtKINMU_ADDR2.Location = New System.Drawing.Point(160, 240)
        Me.txtKINMU_ADDR2.MaxLength = 100
        Me.txtKINMU_ADDR2.Name = "txtKINMU_ADDR2"
        Me.txtKINMU_ADDR2.Size = New System.Drawing.Size(300, 27)
        Me.txtKINMU_ADDR2.TabIndex = 5
        '
        'txtKINMU_ADDR1
        '
        Me.txtKINMU_ADDR1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKINMU_ADDR1.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtKINMU_ADDR1.Location = New System.Drawing.Point(160, 207)
        Me.txtKINMU_ADDR1.MaxLength = 100
        Me.txtKINMU_ADDR1.Name = "txtKINMU_ADDR1"
        Me.txtKINMU_ADDR1.Size = New System.Drawing.Size(300, 27)
        Me.txtKINMU_ADDR1.TabIndex = 4
        '
        'Label28
        '
        Me.Label28.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label28.Location = New System.Drawing.Point(25, 273)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(120, 27)
        Me.Label28.TabIndex = 6
        Me.Label28.Text = "住所3(マンション)"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label27.Location = New System.Drawing.Point(25, 240)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(81, 27)
        Me.Label27.TabIndex = 5
        Me.Label27.Text = "住所2(番地)"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label26
        '
        Me.Label26.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label26.Location = New System.Drawing.Point(25, 207)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(43, 27)
        Me.Label26.TabIndex = 4
        Me.Label26.Text = "住所1"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKINMU_POST_CD
        '
        Me.txtKINMU_POST_CD.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKINMU_POST_CD.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKINMU_POST_CD.Location = New System.Drawing.Point(160, 174)
        Me.txtKINMU_POST_CD.Mask = "000-0000"
        Me.txtKINMU_POST_CD.Name = "txtKINMU_POST_CD"
        Me.txtKINMU_POST_CD.Size = New System.Drawing.Size(100, 27)
        Me.txtKINMU_POST_CD.TabIndex = 2
        '
        'btnKinmuPostal
        '
        Me.btnKinmuPostal.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnKinmuPostal.Location = New System.Drawing.Point(266, 174)
        Me.btnKinmuPostal.Name = "btnKinmuPostal"
        Me.btnKinmuPostal.Size = New System.Drawing.Size(27, 27)
        Me.btnKinmuPostal.TabIndex = 3
        Me.btnKinmuPostal.Text = "〒"
        Me.btnKinmuPostal.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnKinmuPostal.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label25.Location = New System.Drawing.Point(25, 174)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(61, 27)
        Me.Label25.TabIndex = 2
        Me.Label25.Text = "郵便番号"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label24
        '
        Me.Label24.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label24.Location = New System.Drawing.Point(25, 75)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(74, 27)
        Me.Label24.TabIndex = 1
        Me.Label24.Text = "会社名カナ"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKINMU_MEI_KANA
        '
        Me.txtKINMU_MEI_KANA.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKINMU_MEI_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtKINMU_MEI_KANA.Location = New System.Drawing.Point(160, 75)
        Me.txtKINMU_MEI_KANA.MaxLength = 100
        Me.txtKINMU_MEI_KANA.Name = "txtKINMU_MEI_KANA"
        Me.txtKINMU_MEI_KANA.Size = New System.Drawing.Size(300, 27)
        Me.txtKINMU_MEI_KANA.TabIndex = 1
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label23.Location = New System.Drawing.Point(25, 42)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(48, 27)
        Me.Label23.TabIndex = 0
        Me.Label23.Text = "会社名"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKINMU_MEI
        '
        Me.txtKINMU_MEI.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKINMU_MEI.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtKINMU_MEI.Location = New System.Drawing.Point(160, 42)
        Me.txtKINMU_MEI.MaxLength = 100
        Me.txtKINMU_MEI.Name = "txtKINMU_MEI"
        Me.txtKINMU_MEI.Size = New System.Drawing.Size(300, 27)
        Me.txtKINMU_MEI.TabIndex = 0
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label22.Location = New System.Drawing.Point(13, 7)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(48, 27)
        Me.Label22.TabIndex = 101
        Me.Label22.Text = "勤務先"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label21.Location = New System.Drawing.Point(13, 567)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(35, 27)
        Me.Label21.TabIndex = 22
        Me.Label21.Text = "備考"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label20.Location = New System.Drawing.Point(13, 534)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(61, 27)
        Me.Label20.TabIndex = 21
        Me.Label20.Text = "生年月日"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbP_MailKbn
        '
        Me.cmbP_MailKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbP_MailKbn.FormattingEnabled = True
        Me.cmbP_MailKbn.Location = New System.Drawing.Point(409, 501)
        Me.cmbP_MailKbn.Margin = New System.Windows.Forms.Padding(0)
        Me.cmbP_MailKbn.Name = "cmbP_MailKbn"
        Me.cmbP_MailKbn.Size = New System.Drawing.Size(143, 28)
        Me.cmbP_MailKbn.TabIndex = 20
        '
        'Label19
        '
        Me.Label19.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label19.Location = New System.Drawing.Point(292, 501)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(100, 28)
        Me.Label19.TabIndex = 20
        Me.Label19.Text = "優先メール区分"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbP_TelKbn
        '
        Me.cmbP_TelKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbP_TelKbn.DropDownWidth = 120
        Me.cmbP_TelKbn.FormattingEnabled = True
        Me.cmbP_TelKbn.Location = New System.Drawing.Point(147, 501)
        Me.cmbP_TelKbn.Margin = New System.Windows.Forms.Padding(0)
        Me.cmbP_TelKbn.Name = "cmbP_TelKbn"
        Me.cmbP_TelKbn.Size = New System.Drawing.Size(133, 28)
        Me.cmbP_TelKbn.TabIndex = 19
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label18.Location = New System.Drawing.Point(13, 501)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(87, 28)
        Me.Label18.TabIndex = 19
        Me.Label18.Text = "優先電話区分"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMOBILE_MAIL
        '
        Me.txtMOBILE_MAIL.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtMOBILE_MAIL.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMOBILE_MAIL.Location = New System.Drawing.Point(147, 468)
        Me.txtMOBILE_MAIL.MaxLength = 256
        Me.txtMOBILE_MAIL.Name = "txtMOBILE_MAIL"
        Me.txtMOBILE_MAIL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMOBILE_MAIL.Size = New System.Drawing.Size(405, 27)
        Me.txtMOBILE_MAIL.TabIndex = 18
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label17.Location = New System.Drawing.Point(13, 468)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(74, 27)
        Me.Label17.TabIndex = 18
        Me.Label17.Text = "携帯メール"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMAIL
        '
        Me.txtMAIL.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtMAIL.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMAIL.Location = New System.Drawing.Point(147, 435)
        Me.txtMAIL.MaxLength = 256
        Me.txtMAIL.Name = "txtMAIL"
        Me.txtMAIL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMAIL.Size = New System.Drawing.Size(405, 27)
        Me.txtMAIL.TabIndex = 17
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label16.Location = New System.Drawing.Point(13, 435)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(48, 27)
        Me.Label16.TabIndex = 17
        Me.Label16.Text = "メール"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFAX
        '
        Me.txtFAX.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtFAX.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFAX.Location = New System.Drawing.Point(147, 402)
        Me.txtFAX.MaxLength = 20
        Me.txtFAX.Name = "txtFAX"
        Me.txtFAX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFAX.Size = New System.Drawing.Size(133, 27)
        Me.txtFAX.TabIndex = 16
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label15.Location = New System.Drawing.Point(13, 402)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(33, 27)
        Me.Label15.TabIndex = 16
        Me.Label15.Text = "FAX"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMOBILE2
        '
        Me.txtMOBILE2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtMOBILE2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMOBILE2.Location = New System.Drawing.Point(419, 369)
        Me.txtMOBILE2.MaxLength = 20
        Me.txtMOBILE2.Name = "txtMOBILE2"
        Me.txtMOBILE2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMOBILE2.Size = New System.Drawing.Size(133, 27)
        Me.txtMOBILE2.TabIndex = 15
        '
        'txtMOBILE1
        '
        Me.txtMOBILE1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtMOBILE1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMOBILE1.Location = New System.Drawing.Point(419, 336)
        Me.txtMOBILE1.MaxLength = 20
        Me.txtMOBILE1.Name = "txtMOBILE1"
        Me.txtMOBILE1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMOBILE1.Size = New System.Drawing.Size(133, 27)
        Me.txtMOBILE1.TabIndex = 13
        '
        'txtTEL2
        '
        Me.txtTEL2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtTEL2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTEL2.Location = New System.Drawing.Point(147, 369)
        Me.txtTEL2.MaxLength = 20
        Me.txtTEL2.Name = "txtTEL2"
        Me.txtTEL2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTEL2.Size = New System.Drawing.Size(133, 27)
        Me.txtTEL2.TabIndex = 14
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label14.Location = New System.Drawing.Point(359, 369)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(43, 27)
        Me.Label14.TabIndex = 15
        Me.Label14.Text = "携帯2"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label13.Location = New System.Drawing.Point(359, 336)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(43, 27)
        Me.Label13.TabIndex = 13
        Me.Label13.Text = "携帯1"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label12.Location = New System.Drawing.Point(13, 369)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(40, 27)
        Me.Label12.TabIndex = 14
        Me.Label12.Text = "TEL2"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTEL1
        '
        Me.txtTEL1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtTEL1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTEL1.Location = New System.Drawing.Point(147, 336)
        Me.txtTEL1.MaxLength = 20
        Me.txtTEL1.Name = "txtTEL1"
        Me.txtTEL1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTEL1.Size = New System.Drawing.Size(133, 27)
        Me.txtTEL1.TabIndex = 12
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label11.Location = New System.Drawing.Point(13, 336)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(40, 27)
        Me.Label11.TabIndex = 12
        Me.Label11.Text = "TEL1"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbKYS_Keisho
        '
        Me.cmbKYS_Keisho.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKYS_Keisho.FormattingEnabled = True
        Me.cmbKYS_Keisho.Location = New System.Drawing.Point(147, 138)
        Me.cmbKYS_Keisho.Margin = New System.Windows.Forms.Padding(0)
        Me.cmbKYS_Keisho.Name = "cmbKYS_Keisho"
        Me.cmbKYS_Keisho.Size = New System.Drawing.Size(133, 28)
        Me.cmbKYS_Keisho.TabIndex = 4
        '
        'grpGENDER
        '
        Me.grpGENDER.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.grpGENDER.Controls.Add(Me.optWomen)
        Me.grpGENDER.Controls.Add(Me.optMen)
        Me.grpGENDER.Location = New System.Drawing.Point(147, 161)
        Me.grpGENDER.Margin = New System.Windows.Forms.Padding(0)
        Me.grpGENDER.Name = "grpGENDER"
        Me.grpGENDER.Padding = New System.Windows.Forms.Padding(1, 4, 3, 3)
        Me.grpGENDER.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.grpGENDER.Size = New System.Drawing.Size(205, 37)
        Me.grpGENDER.TabIndex = 5
        Me.grpGENDER.TabStop = False
        '
        'optWomen
        '
        Me.optWomen.AutoSize = True
        Me.optWomen.Location = New System.Drawing.Point(138, 12)
        Me.optWomen.Name = "optWomen"
        Me.optWomen.Size = New System.Drawing.Size(53, 24)
        Me.optWomen.TabIndex = 1
        Me.optWomen.TabStop = True
        Me.optWomen.Text = "女性"
        Me.optWomen.UseVisualStyleBackColor = True
        '
        'optMen
        '
        Me.optMen.AutoSize = True
        Me.optMen.Checked = True
        Me.optMen.Location = New System.Drawing.Point(4, 12)
        Me.optMen.Name = "optMen"
        Me.optMen.Size = New System.Drawing.Size(53, 24)
        Me.optMen.TabIndex = 0
        Me.optMen.TabStop = True
        Me.optMen.Text = "男性"
        Me.optMen.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label6.Location = New System.Drawing.Point(13, 171)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 28)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "性別"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label5.Location = New System.Drawing.Point(13, 138)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 28)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "敬称"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKYS_ID
        '
        Me.txtKYS_ID.Enabled = False
        Me.txtKYS_ID.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKYS_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKYS_ID.Location = New System.Drawing.Point(147, 6)
        Me.txtKYS_ID.MaxLength = 9
        Me.txtKYS_ID.Name = "txtKYS_ID"
        Me.txtKYS_ID.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtKYS_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtKYS_ID.TabIndex = 0
        '
        'grpKYS_KBN
        '
        Me.grpKYS_KBN.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.grpKYS_KBN.Controls.Add(Me.optHojin)
        Me.grpKYS_KBN.Controls.Add(Me.optKojin)
        Me.grpKYS_KBN.Location = New System.Drawing.Point(147, 28)
        Me.grpKYS_KBN.Margin = New System.Windows.Forms.Padding(0)
        Me.grpKYS_KBN.Name = "grpKYS_KBN"
        Me.grpKYS_KBN.Padding = New System.Windows.Forms.Padding(1, 4, 3, 3)
        Me.grpKYS_KBN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.grpKYS_KBN.Size = New System.Drawing.Size(205, 37)
        Me.grpKYS_KBN.TabIndex = 1
        Me.grpKYS_KBN.TabStop = False
        '
        'optHojin
        '
        Me.optHojin.AutoSize = True
        Me.optHojin.Location = New System.Drawing.Point(138, 11)
        Me.optHojin.Name = "optHojin"
        Me.optHojin.Size = New System.Drawing.Size(53, 24)
        Me.optHojin.TabIndex = 1
        Me.optHojin.TabStop = True
        Me.optHojin.Text = "法人"
        Me.optHojin.UseVisualStyleBackColor = True
        '
        'optKojin
        '
        Me.optKojin.AutoSize = True
        Me.optKojin.Checked = True
        Me.optKojin.Location = New System.Drawing.Point(4, 11)
        Me.optKojin.Name = "optKojin"
        Me.optKojin.Size = New System.Drawing.Size(53, 24)
        Me.optKojin.TabIndex = 0
        Me.optKojin.TabStop = True
        Me.optKojin.Text = "個人"
        Me.optKojin.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label2.Location = New System.Drawing.Point(13, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 28)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "契約者区分"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtADDR3
        '
        Me.txtADDR3.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtADDR3.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtADDR3.Location = New System.Drawing.Point(147, 303)
        Me.txtADDR3.MaxLength = 100
        Me.txtADDR3.Name = "txtADDR3"
        Me.txtADDR3.Size = New System.Drawing.Size(405, 27)
        Me.txtADDR3.TabIndex = 11
        '
        'txtADDR2
        '
        Me.txtADDR2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtADDR2.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtADDR2.Location = New System.Drawing.Point(147, 270)
        Me.txtADDR2.MaxLength = 100
        Me.txtADDR2.Name = "txtADDR2"
        Me.txtADDR2.Size = New System.Drawing.Size(405, 27)
        Me.txtADDR2.TabIndex = 10
        '
        'txtADDR1
        '
        Me.txtADDR1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtADDR1.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtADDR1.Location = New System.Drawing.Point(147, 237)
        Me.txtADDR1.MaxLength = 100
        Me.txtADDR1.Name = "txtADDR1"
        Me.txtADDR1.Size = New System.Drawing.Size(405, 27)
        Me.txtADDR1.TabIndex = 9
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label10.Location = New System.Drawing.Point(13, 303)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(120, 27)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "住所3(マンション)"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label9.Location = New System.Drawing.Point(13, 270)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(81, 27)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "住所2(番地)"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label8.Location = New System.Drawing.Point(13, 237)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(43, 27)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "住所1"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPOST_CD
        '
        Me.txtPOST_CD.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtPOST_CD.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtPOST_CD.Location = New System.Drawing.Point(147, 204)
        Me.txtPOST_CD.Mask = "000-0000"
        Me.txtPOST_CD.Name = "txtPOST_CD"
        Me.txtPOST_CD.Size = New System.Drawing.Size(100, 27)
        Me.txtPOST_CD.TabIndex = 6
        '
        'btnPostal
        '
        Me.btnPostal.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnPostal.Location = New System.Drawing.Point(253, 204)
        Me.btnPostal.Name = "btnPostal"
        Me.btnPostal.Size = New System.Drawing.Size(27, 27)
        Me.btnPostal.TabIndex = 7
        Me.btnPostal.Text = "〒"
        Me.btnPostal.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnPostal.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label7.Location = New System.Drawing.Point(13, 204)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 27)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "郵便番号"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label4.Location = New System.Drawing.Point(13, 105)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 27)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "契約者名カナ"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKYS_MEI_KANA
        '
        Me.txtKYS_MEI_KANA.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKYS_MEI_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtKYS_MEI_KANA.Location = New System.Drawing.Point(147, 105)
        Me.txtKYS_MEI_KANA.MaxLength = 100
        Me.txtKYS_MEI_KANA.Name = "txtKYS_MEI_KANA"
        Me.txtKYS_MEI_KANA.Size = New System.Drawing.Size(405, 27)
        Me.txtKYS_MEI_KANA.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label3.Location = New System.Drawing.Point(13, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 27)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "契約者名"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKYS_MEI
        '
        Me.txtKYS_MEI.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKYS_MEI.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtKYS_MEI.Location = New System.Drawing.Point(147, 72)
        Me.txtKYS_MEI.MaxLength = 100
        Me.txtKYS_MEI.Name = "txtKYS_MEI"
        Me.txtKYS_MEI.Size = New System.Drawing.Size(405, 27)
        Me.txtKYS_MEI.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label1.Location = New System.Drawing.Point(13, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 27)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "契約者ID"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabRenraku
        '
        Me.tabRenraku.Controls.Add(Me.txtRENRAKU_BIKO)
        Me.tabRenraku.Controls.Add(Me.Label54)
        Me.tabRenraku.Controls.Add(Me.txtRENRAKU_RELATION)
        Me.tabRenraku.Controls.Add(Me.Label53)
        Me.tabRenraku.Controls.Add(Me.cmbRenraku_P_TelKbn)
        Me.tabRenraku.Controls.Add(Me.Label52)
        Me.tabRenraku.Controls.Add(Me.txtRENRAKU_FAX)
        Me.tabRenraku.Controls.Add(Me.Label51)
        Me.tabRenraku.Controls.Add(Me.txtRENRAKU_MOBILE2)
        Me.tabRenraku.Controls.Add(Me.txtRENRAKU_MOBILE1)
        Me.tabRenraku.Controls.Add(Me.txtRENRAKU_TEL2)
        Me.tabRenraku.Controls.Add(Me.Label50)
        Me.tabRenraku.Controls.Add(Me.Label49)
        Me.tabRenraku.Controls.Add(Me.Label48)
        Me.tabRenraku.Controls.Add(Me.txtRENRAKU_TEL1)
        Me.tabRenraku.Controls.Add(Me.Label47)
        Me.tabRenraku.Controls.Add(Me.txtRENRAKU_ADDR3)
        Me.tabRenraku.Controls.Add(Me.txtRENRAKU_ADDR2)
        Me.tabRenraku.Controls.Add(Me.txtRENRAKU_ADDR1)
        Me.tabRenraku.Controls.Add(Me.Label46)
        Me.tabRenraku.Controls.Add(Me.Label45)
        Me.tabRenraku.Controls.Add(Me.Label44)
        Me.tabRenraku.Controls.Add(Me.txtRENRAKU_POST_CD)
        Me.tabRenraku.Controls.Add(Me.btnRenraku_Postal)
        Me.tabRenraku.Controls.Add(Me.Label43)
        Me.tabRenraku.Controls.Add(Me.cmbRenrakuKeisho)
        Me.tabRenraku.Controls.Add(Me.Label42)
        Me.tabRenraku.Controls.Add(Me.Label41)
        Me.tabRenraku.Controls.Add(Me.txtRENRAKU_MEI_KANA)
        Me.tabRenraku.Controls.Add(Me.Label40)
        Me.tabRenraku.Controls.Add(Me.txtRENRAKU_MEI)
        Me.tabRenraku.Location = New System.Drawing.Point(4, 29)
        Me.tabRenraku.Name = "tabRenraku"
        Me.tabRenraku.Padding = New System.Windows.Forms.Padding(3)
        Me.tabRenraku.Size = New System.Drawing.Size(1232, 602)
        Me.tabRenraku.TabIndex = 1
        Me.tabRenraku.Text = "連絡先"
        Me.tabRenraku.UseVisualStyleBackColor = True
        '
        'txtRENRAKU_BIKO
        '
        Me.txtRENRAKU_BIKO.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtRENRAKU_BIKO.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtRENRAKU_BIKO.Location = New System.Drawing.Point(147, 402)
        Me.txtRENRAKU_BIKO.MaxLength = 100
        Me.txtRENRAKU_BIKO.Name = "txtRENRAKU_BIKO"
        Me.txtRENRAKU_BIKO.Size = New System.Drawing.Size(405, 27)
        Me.txtRENRAKU_BIKO.TabIndex = 15
        '
        'Label54
        '
        Me.Label54.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label54.Location = New System.Drawing.Point(13, 402)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(35, 27)
        Me.Label54.TabIndex = 15
        Me.Label54.Text = "備考"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRENRAKU_RELATION
        '
        Me.txtRENRAKU_RELATION.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtRENRAKU_RELATION.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtRENRAKU_RELATION.Location = New System.Drawing.Point(147, 369)
        Me.txtRENRAKU_RELATION.MaxLength = 20
        Me.txtRENRAKU_RELATION.Name = "txtRENRAKU_RELATION"
        Me.txtRENRAKU_RELATION.Size = New System.Drawing.Size(133, 27)
        Me.txtRENRAKU_RELATION.TabIndex = 14
        '
        'Label53
        '
        Me.Label53.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label53.Location = New System.Drawing.Point(13, 369)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(35, 27)
        Me.Label53.TabIndex = 14
        Me.Label53.Text = "間柄"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbRenraku_P_TelKbn
        '
        Me.cmbRenraku_P_TelKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRenraku_P_TelKbn.DropDownWidth = 120
        Me.cmbRenraku_P_TelKbn.FormattingEnabled = True
        Me.cmbRenraku_P_TelKbn.Location = New System.Drawing.Point(147, 336)
        Me.cmbRenraku_P_TelKbn.Margin = New System.Windows.Forms.Padding(0)
        Me.cmbRenraku_P_TelKbn.Name = "cmbRenraku_P_TelKbn"
        Me.cmbRenraku_P_TelKbn.Size = New System.Drawing.Size(133, 28)
        Me.cmbRenraku_P_TelKbn.TabIndex = 13
        '
        'Label52
        '
        Me.Label52.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label52.Location = New System.Drawing.Point(13, 336)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(87, 28)
        Me.Label52.TabIndex = 13
        Me.Label52.Text = "優先電話区分"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRENRAKU_FAX
        '
        Me.txtRENRAKU_FAX.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtRENRAKU_FAX.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtRENRAKU_FAX.Location = New System.Drawing.Point(147, 303)
        Me.txtRENRAKU_FAX.MaxLength = 20
        Me.txtRENRAKU_FAX.Name = "txtRENRAKU_FAX"
        Me.txtRENRAKU_FAX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRENRAKU_FAX.Size = New System.Drawing.Size(133, 27)
        Me.txtRENRAKU_FAX.TabIndex = 12
        '
        'Label51
        '
        Me.Label51.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label51.Location = New System.Drawing.Point(13, 303)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(33, 27)
        Me.Label51.TabIndex = 12
        Me.Label51.Text = "FAX"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRENRAKU_MOBILE2
        '
        Me.txtRENRAKU_MOBILE2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtRENRAKU_MOBILE2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtRENRAKU_MOBILE2.Location = New System.Drawing.Point(419, 270)
        Me.txtRENRAKU_MOBILE2.MaxLength = 20
        Me.txtRENRAKU_MOBILE2.Name = "txtRENRAKU_MOBILE2"
        Me.txtRENRAKU_MOBILE2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRENRAKU_MOBILE2.Size = New System.Drawing.Size(133, 27)
        Me.txtRENRAKU_MOBILE2.TabIndex = 11
        '
        'txtRENRAKU_MOBILE1
        '
        Me.txtRENRAKU_MOBILE1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtRENRAKU_MOBILE1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtRENRAKU_MOBILE1.Location = New System.Drawing.Point(419, 237)
        Me.txtRENRAKU_MOBILE1.MaxLength = 20
        Me.txtRENRAKU_MOBILE1.Name = "txtRENRAKU_MOBILE1"
        Me.txtRENRAKU_MOBILE1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRENRAKU_MOBILE1.Size = New System.Drawing.Size(133, 27)
        Me.txtRENRAKU_MOBILE1.TabIndex = 9
        '
        'txtRENRAKU_TEL2
        '
        Me.txtRENRAKU_TEL2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtRENRAKU_TEL2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtRENRAKU_TEL2.Location = New System.Drawing.Point(147, 270)
        Me.txtRENRAKU_TEL2.MaxLength = 20
        Me.txtRENRAKU_TEL2.Name = "txtRENRAKU_TEL2"
        Me.txtRENRAKU_TEL2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRENRAKU_TEL2.Size = New System.Drawing.Size(133, 27)
        Me.txtRENRAKU_TEL2.TabIndex = 10
        '
        'Label50
        '
        Me.Label50.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label50.Location = New System.Drawing.Point(337, 270)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(43, 27)
        Me.Label50.TabIndex = 11
        Me.Label50.Text = "携帯2"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label49
        '
        Me.Label49.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label49.Location = New System.Drawing.Point(337, 237)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(43, 27)
        Me.Label49.TabIndex = 9
        Me.Label49.Text = "携帯1"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label48
        '
        Me.Label48.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label48.Location = New System.Drawing.Point(13, 270)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(40, 27)
        Me.Label48.TabIndex = 10
        Me.Label48.Text = "TEL2"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRENRAKU_TEL1
        '
        Me.txtRENRAKU_TEL1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtRENRAKU_TEL1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtRENRAKU_TEL1.Location = New System.Drawing.Point(147, 237)
        Me.txtRENRAKU_TEL1.MaxLength = 20
        Me.txtRENRAKU_TEL1.Name = "txtRENRAKU_TEL1"
        Me.txtRENRAKU_TEL1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRENRAKU_TEL1.Size = New System.Drawing.Size(133, 27)
        Me.txtRENRAKU_TEL1.TabIndex = 8
        '
        'Label47
        '
        Me.Label47.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label47.Location = New System.Drawing.Point(13, 237)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(40, 27)
        Me.Label47.TabIndex = 8
        Me.Label47.Text = "TEL1"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRENRAKU_ADDR3
        '
        Me.txtRENRAKU_ADDR3.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtRENRAKU_ADDR3.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtRENRAKU_ADDR3.Location = New System.Drawing.Point(147, 204)
        Me.txtRENRAKU_ADDR3.MaxLength = 100
        Me.txtRENRAKU_ADDR3.Name = "txtRENRAKU_ADDR3"
        Me.txtRENRAKU_ADDR3.Size = New System.Drawing.Size(405, 27)
        Me.txtRENRAKU_ADDR3.TabIndex = 7
        '
        'txtRENRAKU_ADDR2
        '
        Me.txtRENRAKU_ADDR2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtRENRAKU_ADDR2.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtRENRAKU_ADDR2.Location = New System.Drawing.Point(147, 171)
        Me.txtRENRAKU_ADDR2.MaxLength = 100
        Me.txtRENRAKU_ADDR2.Name = "txtRENRAKU_ADDR2"
        Me.txtRENRAKU_ADDR2.Size = New System.Drawing.Size(405, 27)
        Me.txtRENRAKU_ADDR2.TabIndex = 6
        '
        'txtRENRAKU_ADDR1
        '
        Me.txtRENRAKU_ADDR1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtRENRAKU_ADDR1.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtRENRAKU_ADDR1.Location = New System.Drawing.Point(147, 138)
        Me.txtRENRAKU_ADDR1.MaxLength = 100
        Me.txtRENRAKU_ADDR1.Name = "txtRENRAKU_ADDR1"
        Me.txtRENRAKU_ADDR1.Size = New System.Drawing.Size(405, 27)
        Me.txtRENRAKU_ADDR1.TabIndex = 5
        '
        'Label46
        '
        Me.Label46.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label46.Location = New System.Drawing.Point(13, 204)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(120, 27)
        Me.Label46.TabIndex = 7
        Me.Label46.Text = "住所3(マンション)"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label45
        '
        Me.Label45.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label45.Location = New System.Drawing.Point(13, 171)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(81, 27)
        Me.Label45.TabIndex = 6
        Me.Label45.Text = "住所2(番地)"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label44
        '
        Me.Label44.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label44.Location = New System.Drawing.Point(13, 138)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(43, 27)
        Me.Label44.TabIndex = 5
        Me.Label44.Text = "住所1"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRENRAKU_POST_CD
        '
        Me.txtRENRAKU_POST_CD.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtRENRAKU_POST_CD.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtRENRAKU_POST_CD.Location = New System.Drawing.Point(147, 105)
        Me.txtRENRAKU_POST_CD.Mask = "000-0000"
        Me.txtRENRAKU_POST_CD.Name = "txtRENRAKU_POST_CD"
        Me.txtRENRAKU_POST_CD.Size = New System.Drawing.Size(100, 27)
        Me.txtRENRAKU_POST_CD.TabIndex = 3
        '
        'btnRenraku_Postal
        '
        Me.btnRenraku_Postal.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnRenraku_Postal.Location = New System.Drawing.Point(253, 105)
        Me.btnRenraku_Postal.Name = "btnRenraku_Postal"
        Me.btnRenraku_Postal.Size = New System.Drawing.Size(27, 27)
        Me.btnRenraku_Postal.TabIndex = 4
        Me.btnRenraku_Postal.Text = "〒"
        Me.btnRenraku_Postal.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnRenraku_Postal.UseVisualStyleBackColor = True
        '
        'Label43
        '
        Me.Label43.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label43.Location = New System.Drawing.Point(13, 105)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(61, 27)
        Me.Label43.TabIndex = 3
        Me.Label43.Text = "郵便番号"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbRenrakuKeisho
        '
        Me.cmbRenrakuKeisho.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRenrakuKeisho.FormattingEnabled = True
        Me.cmbRenrakuKeisho.Location = New System.Drawing.Point(147, 72)
        Me.cmbRenrakuKeisho.Margin = New System.Windows.Forms.Padding(0)
        Me.cmbRenrakuKeisho.Name = "cmbRenrakuKeisho"
        Me.cmbRenrakuKeisho.Size = New System.Drawing.Size(133, 28)
        Me.cmbRenrakuKeisho.TabIndex = 2
        '
        'Label42
        '
        Me.Label42.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label42.Location = New System.Drawing.Point(13, 72)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(35, 28)
        Me.Label42.TabIndex = 2
        Me.Label42.Text = "敬称"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label41
        '
        Me.Label41.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label41.Location = New System.Drawing.Point(13, 39)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(35, 27)
        Me.Label41.TabIndex = 1
        Me.Label41.Text = "カナ"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRENRAKU_MEI_KANA
        '
        Me.txtRENRAKU_MEI_KANA.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtRENRAKU_MEI_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtRENRAKU_MEI_KANA.Location = New System.Drawing.Point(147, 39)
        Me.txtRENRAKU_MEI_KANA.MaxLength = 100
        Me.txtRENRAKU_MEI_KANA.Name = "txtRENRAKU_MEI_KANA"
        Me.txtRENRAKU_MEI_KANA.Size = New System.Drawing.Size(405, 27)
        Me.txtRENRAKU_MEI_KANA.TabIndex = 1
        '
        'Label40
        '
        Me.Label40.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label40.Location = New System.Drawing.Point(13, 6)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(35, 27)
        Me.Label40.TabIndex = 0
        Me.Label40.Text = "氏名"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRENRAKU_MEI
        '
        Me.txtRENRAKU_MEI.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtRENRAKU_MEI.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtRENRAKU_MEI.Location = New System.Drawing.Point(147, 6)
        Me.txtRENRAKU_MEI.MaxLength = 100
        Me.txtRENRAKU_MEI.Name = "txtRENRAKU_MEI"
        Me.txtRENRAKU_MEI.Size = New System.Drawing.Size(405, 27)
        Me.txtRENRAKU_MEI.TabIndex = 0
        '
        'tabSofu
        '
        Me.tabSofu.Controls.Add(Me.cmbSofuKeisho)
        Me.tabSofu.Controls.Add(Me.Label63)
        Me.tabSofu.Controls.Add(Me.txtSOFU_BIKO)
        Me.tabSofu.Controls.Add(Me.Label71)
        Me.tabSofu.Controls.Add(Me.txtSOFU_FAX)
        Me.tabSofu.Controls.Add(Me.Label70)
        Me.tabSofu.Controls.Add(Me.txtSOFU_TEL2)
        Me.tabSofu.Controls.Add(Me.Label69)
        Me.tabSofu.Controls.Add(Me.txtSOFU_TEL1)
        Me.tabSofu.Controls.Add(Me.Label68)
        Me.tabSofu.Controls.Add(Me.txtSOFU_ADDR3)
        Me.tabSofu.Controls.Add(Me.txtSOFU_ADDR2)
        Me.tabSofu.Controls.Add(Me.txtSOFU_ADDR1)
        Me.tabSofu.Controls.Add(Me.Label67)
        Me.tabSofu.Controls.Add(Me.Label66)
        Me.tabSofu.Controls.Add(Me.Label65)
        Me.tabSofu.Controls.Add(Me.txtSOFU_POST_CD)
        Me.tabSofu.Controls.Add(Me.btnSofu_Postal)
        Me.tabSofu.Controls.Add(Me.Label64)
        Me.tabSofu.Controls.Add(Me.Label62)
        Me.tabSofu.Controls.Add(Me.txtSOFU_MEI_KANA)
        Me.tabSofu.Controls.Add(Me.Label61)
        Me.tabSofu.Controls.Add(Me.txtSOFU_MEI)
        Me.tabSofu.Controls.Add(Me.cmbSofuKbn)
        Me.tabSofu.Controls.Add(Me.Label60)
        Me.tabSofu.Location = New System.Drawing.Point(4, 29)
        Me.tabSofu.Name = "tabSofu"
        Me.tabSofu.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSofu.Size = New System.Drawing.Size(1232, 602)
        Me.tabSofu.TabIndex = 2
        Me.tabSofu.Text = "書類送付先"
        Me.tabSofu.UseVisualStyleBackColor = True
        '
        'cmbSofuKeisho
        '
        Me.cmbSofuKeisho.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSofuKeisho.FormattingEnabled = True
        Me.cmbSofuKeisho.Location = New System.Drawing.Point(147, 105)
        Me.cmbSofuKeisho.Margin = New System.Windows.Forms.Padding(0)
        Me.cmbSofuKeisho.Name = "cmbSofuKeisho"
        Me.cmbSofuKeisho.Size = New System.Drawing.Size(133, 28)
        Me.cmbSofuKeisho.TabIndex = 3
        '
        'Label63
        '
        Me.Label63.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label63.Location = New System.Drawing.Point(13, 105)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(74, 28)
        Me.Label63.TabIndex = 3
        Me.Label63.Text = "送付先敬称"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSOFU_BIKO
        '
        Me.txtSOFU_BIKO.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtSOFU_BIKO.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtSOFU_BIKO.Location = New System.Drawing.Point(147, 369)
        Me.txtSOFU_BIKO.MaxLength = 100
        Me.txtSOFU_BIKO.Name = "txtSOFU_BIKO"
        Me.txtSOFU_BIKO.Size = New System.Drawing.Size(405, 27)
        Me.txtSOFU_BIKO.TabIndex = 12
        '
        'Label71
        '
        Me.Label71.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label71.Location = New System.Drawing.Point(13, 369)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(35, 27)
        Me.Label71.TabIndex = 12
        Me.Label71.Text = "備考"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSOFU_FAX
        '
        Me.txtSOFU_FAX.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtSOFU_FAX.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSOFU_FAX.Location = New System.Drawing.Point(147, 336)
        Me.txtSOFU_FAX.MaxLength = 20
        Me.txtSOFU_FAX.Name = "txtSOFU_FAX"
        Me.txtSOFU_FAX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSOFU_FAX.Size = New System.Drawing.Size(133, 27)
        Me.txtSOFU_FAX.TabIndex = 11
        '
        'Label70
        '
        Me.Label70.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label70.Location = New System.Drawing.Point(13, 336)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(33, 27)
        Me.Label70.TabIndex = 11
        Me.Label70.Text = "FAX"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSOFU_TEL2
        '
        Me.txtSOFU_TEL2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtSOFU_TEL2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSOFU_TEL2.Location = New System.Drawing.Point(147, 303)
        Me.txtSOFU_TEL2.MaxLength = 20
        Me.txtSOFU_TEL2.Name = "txtSOFU_TEL2"
        Me.txtSOFU_TEL2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSOFU_TEL2.Size = New System.Drawing.Size(133, 27)
        Me.txtSOFU_TEL2.TabIndex = 10
        '
        'Label69
        '
        Me.Label69.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label69.Location = New System.Drawing.Point(13, 303)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(40, 27)
        Me.Label69.TabIndex = 10
        Me.Label69.Text = "TEL2"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSOFU_TEL1
        '
        Me.txtSOFU_TEL1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtSOFU_TEL1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSOFU_TEL1.Location = New System.Drawing.Point(147, 270)
        Me.txtSOFU_TEL1.MaxLength = 20
        Me.txtSOFU_TEL1.Name = "txtSOFU_TEL1"
        Me.txtSOFU_TEL1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSOFU_TEL1.Size = New System.Drawing.Size(133, 27)
        Me.txtSOFU_TEL1.TabIndex = 9
        '
        'Label68
        '
        Me.Label68.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label68.Location = New System.Drawing.Point(13, 270)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(40, 27)
        Me.Label68.TabIndex = 9
        Me.Label68.Text = "TEL1"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSOFU_ADDR3
        '
        Me.txtSOFU_ADDR3.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtSOFU_ADDR3.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtSOFU_ADDR3.Location = New System.Drawing.Point(147, 237)
        Me.txtSOFU_ADDR3.MaxLength = 100
        Me.txtSOFU_ADDR3.Name = "txtSOFU_ADDR3"
        Me.txtSOFU_ADDR3.Size = New System.Drawing.Size(405, 27)
        Me.txtSOFU_ADDR3.TabIndex = 8
        '
        'txtSOFU_ADDR2
        '
        Me.txtSOFU_ADDR2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtSOFU_ADDR2.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtSOFU_ADDR2.Location = New System.Drawing.Point(147, 204)
        Me.txtSOFU_ADDR2.MaxLength = 100
        Me.txtSOFU_ADDR2.Name = "txtSOFU_ADDR2"
        Me.txtSOFU_ADDR2.Size = New System.Drawing.Size(405, 27)
        Me.txtSOFU_ADDR2.TabIndex = 7
        '
        'txtSOFU_ADDR1
        '
        Me.txtSOFU_ADDR1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtSOFU_ADDR1.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtSOFU_ADDR1.Location = New System.Drawing.Point(147, 171)
        Me.txtSOFU_ADDR1.MaxLength = 100
        Me.txtSOFU_ADDR1.Name = "txtSOFU_ADDR1"
        Me.txtSOFU_ADDR1.Size = New System.Drawing.Size(405, 27)
        Me.txtSOFU_ADDR1.TabIndex = 6
        '
        'Label67
        '
        Me.Label67.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label67.Location = New System.Drawing.Point(13, 237)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(120, 27)
        Me.Label67.TabIndex = 8
        Me.Label67.Text = "住所3(マンション)"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label66
        '
        Me.Label66.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label66.Location = New System.Drawing.Point(13, 204)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(81, 27)
        Me.Label66.TabIndex = 7
        Me.Label66.Text = "住所2(番地)"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label65
        '
        Me.Label65.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label65.Location = New System.Drawing.Point(13, 171)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(43, 27)
        Me.Label65.TabIndex = 6
        Me.Label65.Text = "住所1"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSOFU_POST_CD
        '
        Me.txtSOFU_POST_CD.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtSOFU_POST_CD.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSOFU_POST_CD.Location = New System.Drawing.Point(147, 138)
        Me.txtSOFU_POST_CD.Mask = "000-0000"
        Me.txtSOFU_POST_CD.Name = "txtSOFU_POST_CD"
        Me.txtSOFU_POST_CD.Size = New System.Drawing.Size(100, 27)
        Me.txtSOFU_POST_CD.TabIndex = 4
        '
        'btnSofu_Postal
        '
        Me.btnSofu_Postal.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnSofu_Postal.Location = New System.Drawing.Point(253, 138)
        Me.btnSofu_Postal.Name = "btnSofu_Postal"
        Me.btnSofu_Postal.Size = New System.Drawing.Size(27, 27)
        Me.btnSofu_Postal.TabIndex = 5
        Me.btnSofu_Postal.Text = "〒"
        Me.btnSofu_Postal.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSofu_Postal.UseVisualStyleBackColor = True
        '
        'Label64
        '
        Me.Label64.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label64.Location = New System.Drawing.Point(13, 138)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(61, 27)
        Me.Label64.TabIndex = 4
        Me.Label64.Text = "郵便番号"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label62
        '
        Me.Label62.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label62.Location = New System.Drawing.Point(13, 72)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(87, 27)
        Me.Label62.TabIndex = 2
        Me.Label62.Text = "送付先名カナ"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSOFU_MEI_KANA
        '
        Me.txtSOFU_MEI_KANA.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtSOFU_MEI_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtSOFU_MEI_KANA.Location = New System.Drawing.Point(147, 72)
        Me.txtSOFU_MEI_KANA.MaxLength = 100
        Me.txtSOFU_MEI_KANA.Name = "txtSOFU_MEI_KANA"
        Me.txtSOFU_MEI_KANA.Size = New System.Drawing.Size(405, 27)
        Me.txtSOFU_MEI_KANA.TabIndex = 2
        '
        'Label61
        '
        Me.Label61.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label61.Location = New System.Drawing.Point(13, 39)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(61, 27)
        Me.Label61.TabIndex = 1
        Me.Label61.Text = "送付先名"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSOFU_MEI
        '
        Me.txtSOFU_MEI.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtSOFU_MEI.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtSOFU_MEI.Location = New System.Drawing.Point(147, 39)
        Me.txtSOFU_MEI.MaxLength = 100
        Me.txtSOFU_MEI.Name = "txtSOFU_MEI"
        Me.txtSOFU_MEI.Size = New System.Drawing.Size(405, 27)
        Me.txtSOFU_MEI.TabIndex = 1
        '
        'cmbSofuKbn
        '
        Me.cmbSofuKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSofuKbn.DropDownWidth = 120
        Me.cmbSofuKbn.FormattingEnabled = True
        Me.cmbSofuKbn.Location = New System.Drawing.Point(147, 6)
        Me.cmbSofuKbn.Margin = New System.Windows.Forms.Padding(0)
        Me.cmbSofuKbn.Name = "cmbSofuKbn"
        Me.cmbSofuKbn.Size = New System.Drawing.Size(133, 28)
        Me.cmbSofuKbn.TabIndex = 0
        '
        'Label60
        '
        Me.Label60.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label60.Location = New System.Drawing.Point(13, 6)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(74, 28)
        Me.Label60.TabIndex = 0
        Me.Label60.Text = "送付先区分"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabHosho
        '
        Me.tabHosho.Controls.Add(Me.Label113)
        Me.tabHosho.Controls.Add(Me.pnlBottom)
        Me.tabHosho.Controls.Add(Me.dgvKYSHoshoList)
        Me.tabHosho.Location = New System.Drawing.Point(4, 29)
        Me.tabHosho.Name = "tabHosho"
        Me.tabHosho.Padding = New System.Windows.Forms.Padding(3)
        Me.tabHosho.Size = New System.Drawing.Size(1232, 602)
        Me.tabHosho.TabIndex = 4
        Me.tabHosho.Text = "保証人"
        Me.tabHosho.UseVisualStyleBackColor = True
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label113.Location = New System.Drawing.Point(15, 9)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(74, 20)
        Me.Label113.TabIndex = 50
        Me.Label113.Text = "保証人一覧"
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.btnDel_Hosho)
        Me.pnlBottom.Controls.Add(Me.btnUpd_Hosho)
        Me.pnlBottom.Controls.Add(Me.btnIns_Hosho)
        Me.pnlBottom.Location = New System.Drawing.Point(155, 281)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(620, 65)
        Me.pnlBottom.TabIndex = 100
        Me.pnlBottom.TabStop = True
        '
        'btnDel_Hosho
        '
        Me.btnDel_Hosho.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnDel_Hosho.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDel_Hosho.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnDel_Hosho.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnDel_Hosho.Location = New System.Drawing.Point(440, 14)
        Me.btnDel_Hosho.Name = "btnDel_Hosho"
        Me.btnDel_Hosho.Size = New System.Drawing.Size(105, 35)
        Me.btnDel_Hosho.TabIndex = 102
        Me.btnDel_Hosho.Text = "保証人削除"
        Me.btnDel_Hosho.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnDel_Hosho.UseVisualStyleBackColor = False
        '
        'btnUpd_Hosho
        '
        Me.btnUpd_Hosho.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnUpd_Hosho.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUpd_Hosho.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnUpd_Hosho.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnUpd_Hosho.Location = New System.Drawing.Point(274, 14)
        Me.btnUpd_Hosho.Name = "btnUpd_Hosho"
        Me.btnUpd_Hosho.Size = New System.Drawing.Size(105, 35)
        Me.btnUpd_Hosho.TabIndex = 101
        Me.btnUpd_Hosho.Text = "保証人修正"
        Me.btnUpd_Hosho.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUpd_Hosho.UseVisualStyleBackColor = False
        '
        'btnIns_Hosho
        '
        Me.btnIns_Hosho.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnIns_Hosho.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnIns_Hosho.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnIns_Hosho.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnIns_Hosho.Location = New System.Drawing.Point(108, 14)
        Me.btnIns_Hosho.Name = "btnIns_Hosho"
        Me.btnIns_Hosho.Size = New System.Drawing.Size(105, 35)
        Me.btnIns_Hosho.TabIndex = 100
        Me.btnIns_Hosho.Text = "保証人登録"
        Me.btnIns_Hosho.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnIns_Hosho.UseVisualStyleBackColor = False
        '
        'dgvKYSHoshoList
        '
        Me.dgvKYSHoshoList.AllowUserToAddRows = False
        Me.dgvKYSHoshoList.AllowUserToDeleteRows = False
        Me.dgvKYSHoshoList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvKYSHoshoList.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKYSHoshoList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvKYSHoshoList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgvKYSHoshoList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colRELATION, Me.colHOSHO_MEI, Me.colTEL1, Me.colMobile1, Me.colKYS_ID, Me.colHOSHO_SEQ_NO, Me.DataGridViewTextBoxColumn2})
        Me.dgvKYSHoshoList.EnableHeadersVisualStyles = False
        Me.dgvKYSHoshoList.Location = New System.Drawing.Point(15, 37)
        Me.dgvKYSHoshoList.MultiSelect = False
        Me.dgvKYSHoshoList.Name = "dgvKYSHoshoList"
        Me.dgvKYSHoshoList.ReadOnly = True
        Me.dgvKYSHoshoList.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvKYSHoshoList.RowHeadersVisible = False
        Me.dgvKYSHoshoList.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvKYSHoshoList.RowTemplate.Height = 25
        Me.dgvKYSHoshoList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvKYSHoshoList.ShowCellToolTips = False
        Me.dgvKYSHoshoList.Size = New System.Drawing.Size(760, 200)
        Me.dgvKYSHoshoList.TabIndex = 15
        '
        'colRELATION
        '
        Me.colRELATION.DataPropertyName = "RELATION"
        Me.colRELATION.HeaderText = "間柄"
        Me.colRELATION.MaxInputLength = 20
        Me.colRELATION.Name = "colRELATION"
        Me.colRELATION.ReadOnly = True
        Me.colRELATION.Width = 140
        '
        'colHOSHO_MEI
        '
        Me.colHOSHO_MEI.DataPropertyName = "HOSHO_MEI"
        Me.colHOSHO_MEI.HeaderText = "保証人名"
        Me.colHOSHO_MEI.MaxInputLength = 200
        Me.colHOSHO_MEI.Name = "colHOSHO_MEI"
        Me.colHOSHO_MEI.ReadOnly = True
        Me.colHOSHO_MEI.Width = 282
        '
        'colTEL1
        '
        Me.colTEL1.DataPropertyName = "TEL1"
        Me.colTEL1.HeaderText = "TEL1"
        Me.colTEL1.MaxInputLength = 20
        Me.colTEL1.Name = "colTEL1"
        Me.colTEL1.ReadOnly = True
        Me.colTEL1.Width = 160
        '
        'colMobile1
        '
        Me.colMobile1.DataPropertyName = "MOBILE1"
        Me.colMobile1.HeaderText = "携帯1"
        Me.colMobile1.MaxInputLength = 20
        Me.colMobile1.Name = "colMobile1"
        Me.colMobile1.ReadOnly = True
        Me.colMobile1.Width = 160
        '
        'colKYS_ID
        '
        Me.colKYS_ID.DataPropertyName = "KYS_ID"
        Me.colKYS_ID.HeaderText = "契約者ID"
        Me.colKYS_ID.MaxInputLength = 9
        Me.colKYS_ID.Name = "colKYS_ID"
        Me.colKYS_ID.ReadOnly = True
        Me.colKYS_ID.Visible = False
        Me.colKYS_ID.Width = 170
        '
        'colHOSHO_SEQ_NO
        '
        Me.colHOSHO_SEQ_NO.DataPropertyName = "SEQ_NO"
        Me.colHOSHO_SEQ_NO.HeaderText = "連番"
        Me.colHOSHO_SEQ_NO.MaxInputLength = 5
        Me.colHOSHO_SEQ_NO.Name = "colHOSHO_SEQ_NO"
        Me.colHOSHO_SEQ_NO.ReadOnly = True
        Me.colHOSHO_SEQ_NO.Visible = False
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "UPDATETIME"
        Me.DataGridViewTextBoxColumn2.HeaderText = "更新時間"
        Me.DataGridViewTextBoxColumn2.MaxInputLength = 50
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Visible = False
        '
        'tabKouza
        '
        Me.tabKouza.Controls.Add(Me.dgvKYSShougouList)
        Me.tabKouza.Controls.Add(Me.btnCopyToRefund)
        Me.tabKouza.Controls.Add(Me.Label83)
        Me.tabKouza.Controls.Add(Me.lblFURIKAE_INFO_MEI)
        Me.tabKouza.Controls.Add(Me.btnTransferSerach)
        Me.tabKouza.Controls.Add(Me.txtFURIKAE_INFO_ID)
        Me.tabKouza.Controls.Add(Me.Label82)
        Me.tabKouza.Controls.Add(Me.Label81)
        Me.tabKouza.Controls.Add(Me.pnlBank_R)
        Me.tabKouza.Controls.Add(Me.Label80)
        Me.tabKouza.Controls.Add(Me.pnlYucho_F)
        Me.tabKouza.Controls.Add(Me.pnlYucho_R)
        Me.tabKouza.Controls.Add(Me.pnlBank_F)
        Me.tabKouza.Location = New System.Drawing.Point(4, 29)
        Me.tabKouza.Name = "tabKouza"
        Me.tabKouza.Padding = New System.Windows.Forms.Padding(3)
        Me.tabKouza.Size = New System.Drawing.Size(1232, 602)
        Me.tabKouza.TabIndex = 3
        Me.tabKouza.Text = "口座情報"
        Me.tabKouza.UseVisualStyleBackColor = True
        '
        'dgvKYSShougouList
        '
        Me.dgvKYSShougouList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvKYSShougouList.ColumnHeadersVisible = False
        Me.dgvKYSShougouList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.txtSHOUGOU_MEI_KANA})
        Me.dgvKYSShougouList.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.dgvKYSShougouList.Location = New System.Drawing.Point(594, 534)
        Me.dgvKYSShougouList.Name = "dgvKYSShougouList"
        Me.dgvKYSShougouList.RowTemplate.Height = 25
        Me.dgvKYSShougouList.Size = New System.Drawing.Size(412, 55)
        Me.dgvKYSShougouList.TabIndex = 91
        Me.dgvKYSShougouList.TabStop = False
        '
        'txtSHOUGOU_MEI_KANA
        '
        Me.txtSHOUGOU_MEI_KANA.DataPropertyName = "SHOUGOU_MEI_KANA"
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.txtSHOUGOU_MEI_KANA.DefaultCellStyle = DataGridViewCellStyle2
        Me.txtSHOUGOU_MEI_KANA.HeaderText = "照合名カナ"
        Me.txtSHOUGOU_MEI_KANA.MaxInputLength = 100
        Me.txtSHOUGOU_MEI_KANA.Name = "txtSHOUGOU_MEI_KANA"
        Me.txtSHOUGOU_MEI_KANA.Width = 350
        '
        'btnCopyToRefund
        '
        Me.btnCopyToRefund.BackColor = System.Drawing.Color.Transparent
        Me.btnCopyToRefund.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCopyToRefund.Location = New System.Drawing.Point(731, 212)
        Me.btnCopyToRefund.Name = "btnCopyToRefund"
        Me.btnCopyToRefund.Size = New System.Drawing.Size(170, 35)
        Me.btnCopyToRefund.TabIndex = 6
        Me.btnCopyToRefund.Text = "返金口座へコピー"
        Me.btnCopyToRefund.UseVisualStyleBackColor = False
        '
        'Label83
        '
        Me.Label83.BackColor = System.Drawing.Color.SeaGreen
        Me.Label83.ForeColor = System.Drawing.Color.White
        Me.Label83.Location = New System.Drawing.Point(538, 506)
        Me.Label83.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(536, 22)
        Me.Label83.TabIndex = 97
        Me.Label83.Text = "照合用文字列(入金マッチング時に照合する際に使用)"
        '
        'lblFURIKAE_INFO_MEI
        '
        Me.lblFURIKAE_INFO_MEI.BackColor = System.Drawing.Color.Transparent
        Me.lblFURIKAE_INFO_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFURIKAE_INFO_MEI.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblFURIKAE_INFO_MEI.Location = New System.Drawing.Point(183, 534)
        Me.lblFURIKAE_INFO_MEI.Name = "lblFURIKAE_INFO_MEI"
        Me.lblFURIKAE_INFO_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblFURIKAE_INFO_MEI.Size = New System.Drawing.Size(300, 27)
        Me.lblFURIKAE_INFO_MEI.TabIndex = 13
        Me.lblFURIKAE_INFO_MEI.Text = "  "
        Me.lblFURIKAE_INFO_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnTransferSerach
        '
        Me.btnTransferSerach.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnTransferSerach.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnTransferSerach.Location = New System.Drawing.Point(150, 534)
        Me.btnTransferSerach.Name = "btnTransferSerach"
        Me.btnTransferSerach.Size = New System.Drawing.Size(27, 27)
        Me.btnTransferSerach.TabIndex = 13
        Me.btnTransferSerach.Text = "🔍"
        Me.btnTransferSerach.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTransferSerach.UseVisualStyleBackColor = True
        '
        'txtFURIKAE_INFO_ID
        '
        Me.txtFURIKAE_INFO_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFURIKAE_INFO_ID.Location = New System.Drawing.Point(64, 534)
        Me.txtFURIKAE_INFO_ID.MaxLength = 9
        Me.txtFURIKAE_INFO_ID.Name = "txtFURIKAE_INFO_ID"
        Me.txtFURIKAE_INFO_ID.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtFURIKAE_INFO_ID.Size = New System.Drawing.Size(80, 27)
        Me.txtFURIKAE_INFO_ID.TabIndex = 12
        '
        'Label82
        '
        Me.Label82.BackColor = System.Drawing.Color.SeaGreen
        Me.Label82.ForeColor = System.Drawing.Color.White
        Me.Label82.Location = New System.Drawing.Point(2, 506)
        Me.Label82.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(534, 22)
        Me.Label82.TabIndex = 80
        Me.Label82.Text = "口座振替"
        '
        'Label81
        '
        Me.Label81.BackColor = System.Drawing.Color.SeaGreen
        Me.Label81.ForeColor = System.Drawing.Color.White
        Me.Label81.Location = New System.Drawing.Point(2, 253)
        Me.Label81.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(1072, 22)
        Me.Label81.TabIndex = 77
        Me.Label81.Text = "返金口座"
        '
        'pnlBank_R
        '
        Me.pnlBank_R.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBank_R.Controls.Add(Me.txtKOUZA_NO_R)
        Me.pnlBank_R.Controls.Add(Me.Label106)
        Me.pnlBank_R.Controls.Add(Me.cmbKouzaKIND_R)
        Me.pnlBank_R.Controls.Add(Me.Label105)
        Me.pnlBank_R.Controls.Add(Me.lblBRANCH_MEI_R)
        Me.pnlBank_R.Controls.Add(Me.lblBANK_MEI_R)
        Me.pnlBank_R.Controls.Add(Me.btnBranchSerach_R)
        Me.pnlBank_R.Controls.Add(Me.txtBRANCH_CD_R)
        Me.pnlBank_R.Controls.Add(Me.Label104)
        Me.pnlBank_R.Controls.Add(Me.btnBankSerach_R)
        Me.pnlBank_R.Controls.Add(Me.txtBANK_CD_R)
        Me.pnlBank_R.Controls.Add(Me.Label103)
        Me.pnlBank_R.Controls.Add(Me.Label37)
        Me.pnlBank_R.Controls.Add(Me.txtKOUZA_BIKO_R)
        Me.pnlBank_R.Controls.Add(Me.Label108)
        Me.pnlBank_R.Controls.Add(Me.txtKOUZA_MEIGI_KANA_R)
        Me.pnlBank_R.Controls.Add(Me.Label107)
        Me.pnlBank_R.Controls.Add(Me.txtKOUZA_MEIGI_R)
        Me.pnlBank_R.Location = New System.Drawing.Point(64, 281)
        Me.pnlBank_R.Name = "pnlBank_R"
        Me.pnlBank_R.Size = New System.Drawing.Size(661, 220)
        Me.pnlBank_R.TabIndex = 7
        '
        'txtKOUZA_NO_R
        '
        Me.txtKOUZA_NO_R.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKOUZA_NO_R.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKOUZA_NO_R.Location = New System.Drawing.Point(140, 95)
        Me.txtKOUZA_NO_R.MaxLength = 9
        Me.txtKOUZA_NO_R.Name = "txtKOUZA_NO_R"
        Me.txtKOUZA_NO_R.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtKOUZA_NO_R.Size = New System.Drawing.Size(140, 27)
        Me.txtKOUZA_NO_R.TabIndex = 5
        '
        'Label106
        '
        Me.Label106.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label106.Location = New System.Drawing.Point(29, 97)
        Me.Label106.Name = "Label106"
        Me.Label106.Size = New System.Drawing.Size(61, 27)
        Me.Label106.TabIndex = 82
        Me.Label106.Text = "口座番号"
        Me.Label106.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbKouzaKIND_R
        '
        Me.cmbKouzaKIND_R.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKouzaKIND_R.DropDownWidth = 120
        Me.cmbKouzaKIND_R.FormattingEnabled = True
        Me.cmbKouzaKIND_R.Location = New System.Drawing.Point(140, 64)
        Me.cmbKouzaKIND_R.Margin = New System.Windows.Forms.Padding(0)
        Me.cmbKouzaKIND_R.Name = "cmbKouzaKIND_R"
        Me.cmbKouzaKIND_R.Size = New System.Drawing.Size(140, 28)
        Me.cmbKouzaKIND_R.TabIndex = 4
        '
        'Label105
        '
        Me.Label105.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label105.Location = New System.Drawing.Point(29, 65)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(61, 28)
        Me.Label105.TabIndex = 81
        Me.Label105.Text = "口座種別"
        Me.Label105.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBRANCH_MEI_R
        '
        Me.lblBRANCH_MEI_R.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBRANCH_MEI_R.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblBRANCH_MEI_R.Location = New System.Drawing.Point(259, 35)
        Me.lblBRANCH_MEI_R.Name = "lblBRANCH_MEI_R"
        Me.lblBRANCH_MEI_R.Padding = New System.Windows.Forms.Padding(1)
        Me.lblBRANCH_MEI_R.Size = New System.Drawing.Size(323, 27)
        Me.lblBRANCH_MEI_R.TabIndex = 80
        Me.lblBRANCH_MEI_R.Text = "  "
        Me.lblBRANCH_MEI_R.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBANK_MEI_R
        '
        Me.lblBANK_MEI_R.BackColor = System.Drawing.Color.Transparent
        Me.lblBANK_MEI_R.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBANK_MEI_R.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblBANK_MEI_R.Location = New System.Drawing.Point(259, 6)
        Me.lblBANK_MEI_R.Name = "lblBANK_MEI_R"
        Me.lblBANK_MEI_R.Padding = New System.Windows.Forms.Padding(1)
        Me.lblBANK_MEI_R.Size = New System.Drawing.Size(323, 27)
        Me.lblBANK_MEI_R.TabIndex = 78
        Me.lblBANK_MEI_R.Text = "  "
        Me.lblBANK_MEI_R.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBranchSerach_R
        '
        Me.btnBranchSerach_R.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBranchSerach_R.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnBranchSerach_R.Location = New System.Drawing.Point(226, 35)
        Me.btnBranchSerach_R.Name = "btnBranchSerach_R"
        Me.btnBranchSerach_R.Size = New System.Drawing.Size(27, 27)
        Me.btnBranchSerach_R.TabIndex = 3
        Me.btnBranchSerach_R.Text = "🔍"
        Me.btnBranchSerach_R.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBranchSerach_R.UseVisualStyleBackColor = True
        '
        'txtBRANCH_CD_R
        '
        Me.txtBRANCH_CD_R.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBRANCH_CD_R.Location = New System.Drawing.Point(140, 35)
        Me.txtBRANCH_CD_R.MaxLength = 3
        Me.txtBRANCH_CD_R.Name = "txtBRANCH_CD_R"
        Me.txtBRANCH_CD_R.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtBRANCH_CD_R.Size = New System.Drawing.Size(80, 27)
        Me.txtBRANCH_CD_R.TabIndex = 2
        '
        'Label104
        '
        Me.Label104.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label104.Location = New System.Drawing.Point(29, 35)
        Me.Label104.Name = "Label104"
        Me.Label104.Size = New System.Drawing.Size(35, 27)
        Me.Label104.TabIndex = 79
        Me.Label104.Text = "支店"
        Me.Label104.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBankSerach_R
        '
        Me.btnBankSerach_R.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBankSerach_R.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnBankSerach_R.Location = New System.Drawing.Point(226, 6)
        Me.btnBankSerach_R.Name = "btnBankSerach_R"
        Me.btnBankSerach_R.Size = New System.Drawing.Size(27, 27)
        Me.btnBankSerach_R.TabIndex = 1
        Me.btnBankSerach_R.Text = "🔍"
        Me.btnBankSerach_R.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBankSerach_R.UseVisualStyleBackColor = True
        '
        'txtBANK_CD_R
        '
        Me.txtBANK_CD_R.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBANK_CD_R.Location = New System.Drawing.Point(140, 6)
        Me.txtBANK_CD_R.MaxLength = 4
        Me.txtBANK_CD_R.Name = "txtBANK_CD_R"
        Me.txtBANK_CD_R.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtBANK_CD_R.Size = New System.Drawing.Size(80, 27)
        Me.txtBANK_CD_R.TabIndex = 0
        '
        'Label103
        '
        Me.Label103.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label103.Location = New System.Drawing.Point(29, 6)
        Me.Label103.Name = "Label103"
        Me.Label103.Size = New System.Drawing.Size(61, 27)
        Me.Label103.TabIndex = 78
        Me.Label103.Text = "金融機関"
        Me.Label103.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label37
        '
        Me.Label37.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label37.Location = New System.Drawing.Point(29, 183)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(35, 27)
        Me.Label37.TabIndex = 11
        Me.Label37.Text = "備考"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKOUZA_BIKO_R
        '
        Me.txtKOUZA_BIKO_R.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKOUZA_BIKO_R.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtKOUZA_BIKO_R.Location = New System.Drawing.Point(140, 183)
        Me.txtKOUZA_BIKO_R.MaxLength = 100
        Me.txtKOUZA_BIKO_R.Name = "txtKOUZA_BIKO_R"
        Me.txtKOUZA_BIKO_R.Size = New System.Drawing.Size(442, 27)
        Me.txtKOUZA_BIKO_R.TabIndex = 11
        '
        'Label108
        '
        Me.Label108.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label108.Location = New System.Drawing.Point(29, 156)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(87, 27)
        Me.Label108.TabIndex = 10
        Me.Label108.Text = "口座名義カナ"
        Me.Label108.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKOUZA_MEIGI_KANA_R
        '
        Me.txtKOUZA_MEIGI_KANA_R.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKOUZA_MEIGI_KANA_R.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtKOUZA_MEIGI_KANA_R.Location = New System.Drawing.Point(140, 153)
        Me.txtKOUZA_MEIGI_KANA_R.MaxLength = 100
        Me.txtKOUZA_MEIGI_KANA_R.Name = "txtKOUZA_MEIGI_KANA_R"
        Me.txtKOUZA_MEIGI_KANA_R.Size = New System.Drawing.Size(442, 27)
        Me.txtKOUZA_MEIGI_KANA_R.TabIndex = 10
        '
        'Label107
        '
        Me.Label107.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label107.Location = New System.Drawing.Point(29, 127)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(61, 27)
        Me.Label107.TabIndex = 85
        Me.Label107.Text = "口座名義"
        Me.Label107.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKOUZA_MEIGI_R
        '
        Me.txtKOUZA_MEIGI_R.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKOUZA_MEIGI_R.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtKOUZA_MEIGI_R.Location = New System.Drawing.Point(140, 125)
        Me.txtKOUZA_MEIGI_R.MaxLength = 100
        Me.txtKOUZA_MEIGI_R.Name = "txtKOUZA_MEIGI_R"
        Me.txtKOUZA_MEIGI_R.Size = New System.Drawing.Size(442, 27)
        Me.txtKOUZA_MEIGI_R.TabIndex = 9
        '
        'Label80
        '
        Me.Label80.BackColor = System.Drawing.Color.SeaGreen
        Me.Label80.ForeColor = System.Drawing.Color.White
        Me.Label80.Location = New System.Drawing.Point(2, 0)
        Me.Label80.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(1072, 22)
        Me.Label80.TabIndex = 13
        Me.Label80.Text = "普通口座"
        '
        'pnlYucho_F
        '
        Me.pnlYucho_F.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlYucho_F.Controls.Add(Me.txtYUCHO_BANGO_F)
        Me.pnlYucho_F.Controls.Add(Me.Label101)
        Me.pnlYucho_F.Controls.Add(Me.txtYUCHO_KIGO2_F)
        Me.pnlYucho_F.Controls.Add(Me.Label100)
        Me.pnlYucho_F.Controls.Add(Me.txtYUCHO_KIGO1_F)
        Me.pnlYucho_F.Controls.Add(Me.Label99)
        Me.pnlYucho_F.Controls.Add(Me.Label98)
        Me.pnlYucho_F.Location = New System.Drawing.Point(724, 27)
        Me.pnlYucho_F.Name = "pnlYucho_F"
        Me.pnlYucho_F.Size = New System.Drawing.Size(350, 120)
        Me.pnlYucho_F.TabIndex = 2
        '
        'txtYUCHO_BANGO_F
        '
        Me.txtYUCHO_BANGO_F.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtYUCHO_BANGO_F.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtYUCHO_BANGO_F.Location = New System.Drawing.Point(150, 83)
        Me.txtYUCHO_BANGO_F.MaxLength = 8
        Me.txtYUCHO_BANGO_F.Name = "txtYUCHO_BANGO_F"
        Me.txtYUCHO_BANGO_F.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtYUCHO_BANGO_F.Size = New System.Drawing.Size(120, 27)
        Me.txtYUCHO_BANGO_F.TabIndex = 2
        '
        'Label101
        '
        Me.Label101.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label101.Location = New System.Drawing.Point(29, 83)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(35, 27)
        Me.Label101.TabIndex = 2
        Me.Label101.Text = "番号"
        Me.Label101.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtYUCHO_KIGO2_F
        '
        Me.txtYUCHO_KIGO2_F.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtYUCHO_KIGO2_F.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtYUCHO_KIGO2_F.Location = New System.Drawing.Point(150, 54)
        Me.txtYUCHO_KIGO2_F.MaxLength = 1
        Me.txtYUCHO_KIGO2_F.Name = "txtYUCHO_KIGO2_F"
        Me.txtYUCHO_KIGO2_F.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtYUCHO_KIGO2_F.Size = New System.Drawing.Size(25, 27)
        Me.txtYUCHO_KIGO2_F.TabIndex = 1
        '
        'Label100
        '
        Me.Label100.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label100.Location = New System.Drawing.Point(29, 54)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(43, 27)
        Me.Label100.TabIndex = 1
        Me.Label100.Text = "記号2"
        Me.Label100.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtYUCHO_KIGO1_F
        '
        Me.txtYUCHO_KIGO1_F.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtYUCHO_KIGO1_F.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtYUCHO_KIGO1_F.Location = New System.Drawing.Point(150, 25)
        Me.txtYUCHO_KIGO1_F.MaxLength = 5
        Me.txtYUCHO_KIGO1_F.Name = "txtYUCHO_KIGO1_F"
        Me.txtYUCHO_KIGO1_F.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtYUCHO_KIGO1_F.Size = New System.Drawing.Size(120, 27)
        Me.txtYUCHO_KIGO1_F.TabIndex = 0
        '
        'Label99
        '
        Me.Label99.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label99.Location = New System.Drawing.Point(29, 25)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(43, 27)
        Me.Label99.TabIndex = 0
        Me.Label99.Text = "記号1"
        Me.Label99.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label98.Location = New System.Drawing.Point(4, 5)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(152, 20)
        Me.Label98.TabIndex = 50
        Me.Label98.Text = "※ゆうちょ記号番号控え"
        '
        'pnlYucho_R
        '
        Me.pnlYucho_R.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlYucho_R.Controls.Add(Me.txtYUCHO_BANGO_R)
        Me.pnlYucho_R.Controls.Add(Me.Label112)
        Me.pnlYucho_R.Controls.Add(Me.txtYUCHO_KIGO2_R)
        Me.pnlYucho_R.Controls.Add(Me.Label111)
        Me.pnlYucho_R.Controls.Add(Me.txtYUCHO_KIGO1_R)
        Me.pnlYucho_R.Controls.Add(Me.Label110)
        Me.pnlYucho_R.Controls.Add(Me.Label109)
        Me.pnlYucho_R.Location = New System.Drawing.Point(724, 281)
        Me.pnlYucho_R.Name = "pnlYucho_R"
        Me.pnlYucho_R.Size = New System.Drawing.Size(350, 120)
        Me.pnlYucho_R.TabIndex = 8
        '
        'txtYUCHO_BANGO_R
        '
        Me.txtYUCHO_BANGO_R.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtYUCHO_BANGO_R.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtYUCHO_BANGO_R.Location = New System.Drawing.Point(150, 84)
        Me.txtYUCHO_BANGO_R.MaxLength = 8
        Me.txtYUCHO_BANGO_R.Name = "txtYUCHO_BANGO_R"
        Me.txtYUCHO_BANGO_R.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtYUCHO_BANGO_R.Size = New System.Drawing.Size(120, 27)
        Me.txtYUCHO_BANGO_R.TabIndex = 2
        '
        'Label112
        '
        Me.Label112.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label112.Location = New System.Drawing.Point(29, 84)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(35, 27)
        Me.Label112.TabIndex = 85
        Me.Label112.Text = "番号"
        Me.Label112.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtYUCHO_KIGO2_R
        '
        Me.txtYUCHO_KIGO2_R.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtYUCHO_KIGO2_R.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtYUCHO_KIGO2_R.Location = New System.Drawing.Point(150, 54)
        Me.txtYUCHO_KIGO2_R.MaxLength = 1
        Me.txtYUCHO_KIGO2_R.Name = "txtYUCHO_KIGO2_R"
        Me.txtYUCHO_KIGO2_R.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtYUCHO_KIGO2_R.Size = New System.Drawing.Size(25, 27)
        Me.txtYUCHO_KIGO2_R.TabIndex = 1
        '
        'Label111
        '
        Me.Label111.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label111.Location = New System.Drawing.Point(29, 54)
        Me.Label111.Name = "Label111"
        Me.Label111.Size = New System.Drawing.Size(43, 27)
        Me.Label111.TabIndex = 84
        Me.Label111.Text = "記号2"
        Me.Label111.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtYUCHO_KIGO1_R
        '
        Me.txtYUCHO_KIGO1_R.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtYUCHO_KIGO1_R.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtYUCHO_KIGO1_R.Location = New System.Drawing.Point(150, 25)
        Me.txtYUCHO_KIGO1_R.MaxLength = 5
        Me.txtYUCHO_KIGO1_R.Name = "txtYUCHO_KIGO1_R"
        Me.txtYUCHO_KIGO1_R.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtYUCHO_KIGO1_R.Size = New System.Drawing.Size(120, 27)
        Me.txtYUCHO_KIGO1_R.TabIndex = 0
        '
        'Label110
        '
        Me.Label110.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label110.Location = New System.Drawing.Point(29, 25)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(43, 27)
        Me.Label110.TabIndex = 83
        Me.Label110.Text = "記号1"
        Me.Label110.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label109.Location = New System.Drawing.Point(7, 5)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(152, 20)
        Me.Label109.TabIndex = 50
        Me.Label109.Text = "※ゆうちょ記号番号控え"
        '
        'pnlBank_F
        '
        Me.pnlBank_F.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBank_F.Controls.Add(Me.Label36)
        Me.pnlBank_F.Controls.Add(Me.txtKOUZA_BIKO_F)
        Me.pnlBank_F.Controls.Add(Me.Label95)
        Me.pnlBank_F.Controls.Add(Me.txtKOUZA_NO_F)
        Me.pnlBank_F.Controls.Add(Me.cmbKouzaKIND_F)
        Me.pnlBank_F.Controls.Add(Me.Label94)
        Me.pnlBank_F.Controls.Add(Me.lblBRANCH_MEI_F)
        Me.pnlBank_F.Controls.Add(Me.lblBANK_MEI_F)
        Me.pnlBank_F.Controls.Add(Me.btnBranchSerach_F)
        Me.pnlBank_F.Controls.Add(Me.txtBRANCH_CD_F)
        Me.pnlBank_F.Controls.Add(Me.Label93)
        Me.pnlBank_F.Controls.Add(Me.btnBankSerach_F)
        Me.pnlBank_F.Controls.Add(Me.txtBANK_CD_F)
        Me.pnlBank_F.Controls.Add(Me.Label91)
        Me.pnlBank_F.Controls.Add(Me.Label92)
        Me.pnlBank_F.Controls.Add(Me.Label97)
        Me.pnlBank_F.Controls.Add(Me.txtKOUZA_MEIGI_KANA_F)
        Me.pnlBank_F.Controls.Add(Me.Label96)
        Me.pnlBank_F.Controls.Add(Me.txtKOUZA_MEIGI_F)
        Me.pnlBank_F.Location = New System.Drawing.Point(64, 27)
        Me.pnlBank_F.Name = "pnlBank_F"
        Me.pnlBank_F.Size = New System.Drawing.Size(661, 220)
        Me.pnlBank_F.TabIndex = 1
        '
        'Label36
        '
        Me.Label36.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label36.Location = New System.Drawing.Point(29, 186)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(35, 27)
        Me.Label36.TabIndex = 5
        Me.Label36.Text = "備考"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKOUZA_BIKO_F
        '
        Me.txtKOUZA_BIKO_F.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKOUZA_BIKO_F.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtKOUZA_BIKO_F.Location = New System.Drawing.Point(140, 186)
        Me.txtKOUZA_BIKO_F.MaxLength = 100
        Me.txtKOUZA_BIKO_F.Name = "txtKOUZA_BIKO_F"
        Me.txtKOUZA_BIKO_F.Size = New System.Drawing.Size(442, 27)
        Me.txtKOUZA_BIKO_F.TabIndex = 5
        '
        'Label95
        '
        Me.Label95.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label95.Location = New System.Drawing.Point(29, 96)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(61, 28)
        Me.Label95.TabIndex = 5
        Me.Label95.Text = "口座番号"
        Me.Label95.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKOUZA_NO_F
        '
        Me.txtKOUZA_NO_F.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKOUZA_NO_F.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKOUZA_NO_F.Location = New System.Drawing.Point(140, 94)
        Me.txtKOUZA_NO_F.MaxLength = 9
        Me.txtKOUZA_NO_F.Name = "txtKOUZA_NO_F"
        Me.txtKOUZA_NO_F.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtKOUZA_NO_F.Size = New System.Drawing.Size(140, 27)
        Me.txtKOUZA_NO_F.TabIndex = 5
        '
        'cmbKouzaKIND_F
        '
        Me.cmbKouzaKIND_F.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKouzaKIND_F.DropDownWidth = 120
        Me.cmbKouzaKIND_F.FormattingEnabled = True
        Me.cmbKouzaKIND_F.Location = New System.Drawing.Point(140, 63)
        Me.cmbKouzaKIND_F.Margin = New System.Windows.Forms.Padding(0)
        Me.cmbKouzaKIND_F.Name = "cmbKouzaKIND_F"
        Me.cmbKouzaKIND_F.Size = New System.Drawing.Size(140, 28)
        Me.cmbKouzaKIND_F.TabIndex = 4
        '
        'Label94
        '
        Me.Label94.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label94.Location = New System.Drawing.Point(29, 63)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(61, 28)
        Me.Label94.TabIndex = 4
        Me.Label94.Text = "口座種別"
        Me.Label94.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBRANCH_MEI_F
        '
        Me.lblBRANCH_MEI_F.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBRANCH_MEI_F.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblBRANCH_MEI_F.Location = New System.Drawing.Point(259, 34)
        Me.lblBRANCH_MEI_F.Name = "lblBRANCH_MEI_F"
        Me.lblBRANCH_MEI_F.Padding = New System.Windows.Forms.Padding(1)
        Me.lblBRANCH_MEI_F.Size = New System.Drawing.Size(323, 27)
        Me.lblBRANCH_MEI_F.TabIndex = 3
        Me.lblBRANCH_MEI_F.Text = "  "
        Me.lblBRANCH_MEI_F.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBANK_MEI_F
        '
        Me.lblBANK_MEI_F.BackColor = System.Drawing.Color.Transparent
        Me.lblBANK_MEI_F.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBANK_MEI_F.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblBANK_MEI_F.Location = New System.Drawing.Point(259, 5)
        Me.lblBANK_MEI_F.Name = "lblBANK_MEI_F"
        Me.lblBANK_MEI_F.Padding = New System.Windows.Forms.Padding(1)
        Me.lblBANK_MEI_F.Size = New System.Drawing.Size(323, 27)
        Me.lblBANK_MEI_F.TabIndex = 1
        Me.lblBANK_MEI_F.Text = "  "
        Me.lblBANK_MEI_F.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBranchSerach_F
        '
        Me.btnBranchSerach_F.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBranchSerach_F.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnBranchSerach_F.Location = New System.Drawing.Point(226, 34)
        Me.btnBranchSerach_F.Name = "btnBranchSerach_F"
        Me.btnBranchSerach_F.Size = New System.Drawing.Size(27, 27)
        Me.btnBranchSerach_F.TabIndex = 3
        Me.btnBranchSerach_F.Text = "🔍"
        Me.btnBranchSerach_F.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBranchSerach_F.UseVisualStyleBackColor = True
        '
        'txtBRANCH_CD_F
        '
        Me.txtBRANCH_CD_F.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBRANCH_CD_F.Location = New System.Drawing.Point(140, 34)
        Me.txtBRANCH_CD_F.MaxLength = 3
        Me.txtBRANCH_CD_F.Name = "txtBRANCH_CD_F"
        Me.txtBRANCH_CD_F.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtBRANCH_CD_F.Size = New System.Drawing.Size(80, 27)
        Me.txtBRANCH_CD_F.TabIndex = 2
        '
        'Label93
        '
        Me.Label93.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label93.Location = New System.Drawing.Point(29, 34)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(35, 27)
        Me.Label93.TabIndex = 2
        Me.Label93.Text = "支店"
        Me.Label93.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBankSerach_F
        '
        Me.btnBankSerach_F.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBankSerach_F.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnBankSerach_F.Location = New System.Drawing.Point(226, 5)
        Me.btnBankSerach_F.Name = "btnBankSerach_F"
        Me.btnBankSerach_F.Size = New System.Drawing.Size(27, 27)
        Me.btnBankSerach_F.TabIndex = 1
        Me.btnBankSerach_F.Text = "🔍"
        Me.btnBankSerach_F.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBankSerach_F.UseVisualStyleBackColor = True
        '
        'txtBANK_CD_F
        '
        Me.txtBANK_CD_F.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBANK_CD_F.Location = New System.Drawing.Point(140, 5)
        Me.txtBANK_CD_F.MaxLength = 4
        Me.txtBANK_CD_F.Name = "txtBANK_CD_F"
        Me.txtBANK_CD_F.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtBANK_CD_F.Size = New System.Drawing.Size(80, 27)
        Me.txtBANK_CD_F.TabIndex = 0
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label91.Location = New System.Drawing.Point(4, 5)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(0, 20)
        Me.Label91.TabIndex = 49
        '
        'Label92
        '
        Me.Label92.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label92.Location = New System.Drawing.Point(29, 5)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(61, 27)
        Me.Label92.TabIndex = 0
        Me.Label92.Text = "金融機関"
        Me.Label92.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label97
        '
        Me.Label97.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label97.Location = New System.Drawing.Point(29, 158)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(87, 27)
        Me.Label97.TabIndex = 4
        Me.Label97.Text = "口座名義カナ"
        Me.Label97.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKOUZA_MEIGI_KANA_F
        '
        Me.txtKOUZA_MEIGI_KANA_F.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKOUZA_MEIGI_KANA_F.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtKOUZA_MEIGI_KANA_F.Location = New System.Drawing.Point(140, 156)
        Me.txtKOUZA_MEIGI_KANA_F.MaxLength = 100
        Me.txtKOUZA_MEIGI_KANA_F.Name = "txtKOUZA_MEIGI_KANA_F"
        Me.txtKOUZA_MEIGI_KANA_F.Size = New System.Drawing.Size(442, 27)
        Me.txtKOUZA_MEIGI_KANA_F.TabIndex = 4
        '
        'Label96
        '
        Me.Label96.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label96.Location = New System.Drawing.Point(29, 127)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(61, 27)
        Me.Label96.TabIndex = 3
        Me.Label96.Text = "口座名義"
        Me.Label96.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKOUZA_MEIGI_F
        '
        Me.txtKOUZA_MEIGI_F.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKOUZA_MEIGI_F.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtKOUZA_MEIGI_F.Location = New System.Drawing.Point(140, 125)
        Me.txtKOUZA_MEIGI_F.MaxLength = 100
        Me.txtKOUZA_MEIGI_F.Name = "txtKOUZA_MEIGI_F"
        Me.txtKOUZA_MEIGI_F.Size = New System.Drawing.Size(442, 27)
        Me.txtKOUZA_MEIGI_F.TabIndex = 3
        '
        'btnExc
        '
        Me.btnExc.BackColor = System.Drawing.Color.Crimson
        Me.btnExc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnExc.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnExc.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnExc.Location = New System.Drawing.Point(997, 12)
        Me.btnExc.Name = "btnExc"
        Me.btnExc.Size = New System.Drawing.Size(105, 35)
        Me.btnExc.TabIndex = 110
        Me.btnExc.Text = "実行"
        Me.btnExc.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnExc.UseVisualStyleBackColor = False
        '
        'frmKYSEnt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1264, 686)
        Me.Controls.Add(Me.btnExc)
        Me.Controls.Add(Me.tabMain)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmKYSEnt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "契約者入力"
        Me.tabMain.ResumeLayout(False)
        Me.tabBase.ResumeLayout(False)
        Me.tabBase.PerformLayout()
        Me.pnlKinmu.ResumeLayout(False)
        Me.pnlKinmu.PerformLayout()
        Me.grpGENDER.ResumeLayout(False)
        Me.grpGENDER.PerformLayout()
        Me.grpKYS_KBN.ResumeLayout(False)
        Me.grpKYS_KBN.PerformLayout()
        Me.tabRenraku.ResumeLayout(False)
        Me.tabRenraku.PerformLayout()
        Me.tabSofu.ResumeLayout(False)
        Me.tabSofu.PerformLayout()
        Me.tabHosho.ResumeLayout(False)
        Me.tabHosho.PerformLayout()
        Me.pnlBottom.ResumeLayout(False)
        CType(Me.dgvKYSHoshoList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabKouza.ResumeLayout(False)
        Me.tabKouza.PerformLayout()
        CType(Me.dgvKYSShougouList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBank_R.ResumeLayout(False)
        Me.pnlBank_R.PerformLayout()
        Me.pnlYucho_F.ResumeLayout(False)
        Me.pnlYucho_F.PerformLayout()
        Me.pnlYucho_R.ResumeLayout(False)
        Me.pnlYucho_R.PerformLayout()
        Me.pnlBank_F.ResumeLayout(False)
        Me.pnlBank_F.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
