Partial Class frmKanrizyoho
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnExc = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tabGeneral = New System.Windows.Forms.TabPage()
        Me.tabSub = New System.Windows.Forms.TabControl()
        Me.tabBase = New System.Windows.Forms.TabPage()
        Me.txtREG_NUMBER = New System.Windows.Forms.TextBox()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cmbOTHER_HASU_KBN = New System.Windows.Forms.ComboBox()
        Me.grpKANRI = New System.Windows.Forms.GroupBox()
        Me.cmbKANRI_FEE_CALC_HASU_KBN = New System.Windows.Forms.ComboBox()
        Me.cmbKANRI_FEE_CALC_KETA = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.grpHIWARI = New System.Windows.Forms.GroupBox()
        Me.cmbDAILY_CALC_HASU_KBN = New System.Windows.Forms.ComboBox()
        Me.cmbDAILY_CALC_KETA = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmbTAX_HASU_KBN = New System.Windows.Forms.ComboBox()
        Me.txtADDR2 = New System.Windows.Forms.TextBox()
        Me.txtADDR1 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtADDR3 = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtPOST_CD = New System.Windows.Forms.MaskedTextBox()
        Me.btnPostal = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtMAIL = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtFAX = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtTEL = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDAIHYO_MEI = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtCOMPANY_MEI_KANA = New System.Windows.Forms.TextBox()
        Me.txtCOMPANY_MEI = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.tabTax = New System.Windows.Forms.TabPage()
        Me.dgvTaxList = New System.Windows.Forms.DataGridView()
        Me.colTAX_RATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUNYOBI_FROM = New REMS.CalendarColumn()
        Me.colBIKO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUSE_FLG = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.tabYachin = New System.Windows.Forms.TabPage()
        Me.dgvBankList = New System.Windows.Forms.DataGridView()
        Me.colBank_Search = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.colBANK_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBRANCH_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKOUZA_KIND = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colKOUZA_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKOUZA_MEIGI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKOUZA_MEIGI_KANA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colYUCHO_KIGO1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colYUCHO_KIGO2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colYUCHO_BANGO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCOMPANY_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKOUZA_SEQ_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBANK_CD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBRANCH_CD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabBukken = New System.Windows.Forms.TabPage()
        Me.tabSub2 = New System.Windows.Forms.TabControl()
        Me.tabBukkenMain = New System.Windows.Forms.TabPage()
        Me.dtpOWN_START_DATE_DEFAULT = New System.Windows.Forms.DateTimePicker()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.tabSokinRule = New System.Windows.Forms.TabPage()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.lblSokinhi = New System.Windows.Forms.Label()
        Me.lblSokintsuki = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.lblNyukinhi = New System.Windows.Forms.Label()
        Me.lblNyukintsuki = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.chkMANGAKU_SOKIN_KBN = New System.Windows.Forms.CheckBox()
        Me.chkKANRI_FEE_SEIKYU_KBN_CANCEL = New System.Windows.Forms.CheckBox()
        Me.chkKANRI_FEE_SEIKYU_KBN_KEIYAKU = New System.Windows.Forms.CheckBox()
        Me.chkKANRI_FEE_INC_KBN = New System.Windows.Forms.CheckBox()
        Me.chkKANRI_FEE_KAZEI_KBN = New System.Windows.Forms.CheckBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.grpCALC_RULE_KBN = New System.Windows.Forms.GroupBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtTEIGAKU = New System.Windows.Forms.TextBox()
        Me.chkTAX_INC_KBN = New System.Windows.Forms.CheckBox()
        Me.optTEIGAKU = New System.Windows.Forms.RadioButton()
        Me.optTEIRITSU = New System.Windows.Forms.RadioButton()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.cmbSOKIN_DATE = New System.Windows.Forms.ComboBox()
        Me.cmbSOKIN_MONTH_KBN = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cmbNYUKIN_DATE_KBN = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.cmbNYUKIN_MONTH_KBN = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.tabSeikyuNyukin = New System.Windows.Forms.TabPage()
        Me.dgvSeikyuNyukinList_Koshin = New System.Windows.Forms.DataGridView()
        Me.colNYUKIN_ITEM_Koshin = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colSOKIN_RATE_Koshin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTESURYO_RATE_Koshin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTAINOU_HOSHO_FLG_Koshin = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.dgvSeikyuNyukinList_Keiyaku = New System.Windows.Forms.DataGridView()
        Me.colNYUKIN_ITEM_Keiyaku = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colSOKIN_RATE_Keiyaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTESURYO_RATE_Keiyaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTAINOU_HOSHO_FLG_Keiyaku = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.dgvSeikyuNyukinList_Maitsuki = New System.Windows.Forms.DataGridView()
        Me.colNYUKIN_ITEM_Maitsuki = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colSOKIN_RATE_Maitsuki = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTESURYO_RATE_Maitsuki = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTAINOU_HOSHO_FLG_Maitsuki = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.tabKojoNyukin = New System.Windows.Forms.TabPage()
        Me.dgvKojoNyukinList_Koshin = New System.Windows.Forms.DataGridView()
        Me.colKOUJO_ITEM_Koshin = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colKOUJO_GAKU_Koshin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTAX_KBN_Koshin = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colTAX_RATE_Koshin = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colTAX_GAKU_Koshin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvKojoNyukinList_Keiyaku = New System.Windows.Forms.DataGridView()
        Me.colKOUJO_ITEM_Keiyaku = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colKOUJO_GAKU_Keiyaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTAX_KBN_Keiyaku = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colTAX_RATE_Keiyaku = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colTAX_GAKU_Keiyaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvKojoNyukinList_Maitsuki = New System.Windows.Forms.DataGridView()
        Me.colKOUJO_ITEM_Maitsuki = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colKOUJO_GAKU_Maitsuki = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTAX_KBN_Maitsuki = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colTAX_RATE_Maitsuki = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colTAX_GAKU_Maitsuki = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.tabKeiyaku = New System.Windows.Forms.TabPage()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.txtCANCEL_DAYS = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.chkAUTO_HIWARI_CALC = New System.Windows.Forms.CheckBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.cmbKEIYAKU_STATUS_DEFAULT = New System.Windows.Forms.ComboBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.tabSeikyu = New System.Windows.Forms.TabPage()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.cmbSEIKYU_DATE = New System.Windows.Forms.ComboBox()
        Me.cmbSEIKYU_MONTH_KBN = New System.Windows.Forms.ComboBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.tabSokin = New System.Windows.Forms.TabPage()
        Me.btnUpd = New System.Windows.Forms.Button()
        Me.dgvSokinsakiList = New System.Windows.Forms.DataGridView()
        Me.colFURIKOMISAKI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTESURYO_PAY = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFURIKOMI_CLIENT_CD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFURIKOMI_CLIENT_KANA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEND_FILE_PATH = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFURIKOMISAKI_KBN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabFurikae = New System.Windows.Forms.TabPage()
        Me.btnDelFurikae = New System.Windows.Forms.Button()
        Me.btnUpdFurikae = New System.Windows.Forms.Button()
        Me.btnInsFurukae = New System.Windows.Forms.Button()
        Me.dgvFurikaeInfoList = New System.Windows.Forms.DataGridView()
        Me.colFURIKAE_INFO_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFURIKAE_INFO_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFURIKAE_INFO_MEI_KANA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEND_FILE_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRCV_FILE_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colITKS_CD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colITKS_MEI_KANA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFURIKAE_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFURIKAE_FEE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabOshirase = New System.Windows.Forms.TabPage()
        Me.grpMokuhyo = New System.Windows.Forms.GroupBox()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.txtYACHIN_MIKAISHU_H = New System.Windows.Forms.TextBox()
        Me.txtEMPTY_KIKAN_H = New System.Windows.Forms.TextBox()
        Me.txtCANCEL_RATE_H = New System.Windows.Forms.TextBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.txtEMPTY_COUNT_H = New System.Windows.Forms.TextBox()
        Me.chkYACHIN_MIKAISHU_ALERT = New System.Windows.Forms.CheckBox()
        Me.chkEMPTY_KIKAN_ALERT = New System.Windows.Forms.CheckBox()
        Me.chkCANCEL_RATE_ALERT = New System.Windows.Forms.CheckBox()
        Me.txtEMPTY_COUNT_L = New System.Windows.Forms.TextBox()
        Me.chkEMPTY_COUNT_ALERT = New System.Windows.Forms.CheckBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.txtYACHIN_MIKAISHU_L = New System.Windows.Forms.TextBox()
        Me.chkCANCEL_RATE = New System.Windows.Forms.CheckBox()
        Me.txtEMPTY_KIKAN_L = New System.Windows.Forms.TextBox()
        Me.chkEMPTY_KIKAN = New System.Windows.Forms.CheckBox()
        Me.chkEMPTY_COUNT = New System.Windows.Forms.CheckBox()
        Me.txtCANCEL_RATE_L = New System.Windows.Forms.TextBox()
        Me.chkYACHIN_MIKAISHU = New System.Windows.Forms.CheckBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.lblRow = New System.Windows.Forms.Label()
        Me.tabMain.SuspendLayout()
        Me.tabGeneral.SuspendLayout()
        Me.tabSub.SuspendLayout()
        Me.tabBase.SuspendLayout()
        Me.grpKANRI.SuspendLayout()
        Me.grpHIWARI.SuspendLayout()
        Me.tabTax.SuspendLayout()
        CType(Me.dgvTaxList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabYachin.SuspendLayout()
        CType(Me.dgvBankList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabBukken.SuspendLayout()
        Me.tabSub2.SuspendLayout()
        Me.tabBukkenMain.SuspendLayout()
        Me.tabSokinRule.SuspendLayout()
        Me.grpCALC_RULE_KBN.SuspendLayout()
        Me.tabSeikyuNyukin.SuspendLayout()
        CType(Me.dgvSeikyuNyukinList_Koshin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvSeikyuNyukinList_Keiyaku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvSeikyuNyukinList_Maitsuki, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabKojoNyukin.SuspendLayout()
        CType(Me.dgvKojoNyukinList_Koshin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvKojoNyukinList_Keiyaku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvKojoNyukinList_Maitsuki, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabKeiyaku.SuspendLayout()
        Me.tabSeikyu.SuspendLayout()
        Me.tabSokin.SuspendLayout()
        CType(Me.dgvSokinsakiList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabFurikae.SuspendLayout()
        CType(Me.dgvFurikaeInfoList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabOshirase.SuspendLayout()
        Me.grpMokuhyo.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnExc
        '
        Me.btnExc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExc.BackColor = System.Drawing.Color.Crimson
        Me.btnExc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnExc.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnExc.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnExc.Location = New System.Drawing.Point(981, 12)
        Me.btnExc.Name = "btnExc"
        Me.btnExc.Size = New System.Drawing.Size(105, 35)
        Me.btnExc.TabIndex = 1
        Me.btnExc.Text = "実行"
        Me.btnExc.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnExc.UseVisualStyleBackColor = False
        '
        'btnEnd
        '
        Me.btnEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnd.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnEnd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnEnd.Location = New System.Drawing.Point(1102, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 2
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'tabMain
        '
        Me.tabMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tabMain.Controls.Add(Me.tabGeneral)
        Me.tabMain.Controls.Add(Me.tabBukken)
        Me.tabMain.Controls.Add(Me.tabKeiyaku)
        Me.tabMain.Controls.Add(Me.tabSeikyu)
        Me.tabMain.Controls.Add(Me.tabSokin)
        Me.tabMain.Controls.Add(Me.tabFurikae)
        Me.tabMain.Controls.Add(Me.tabOshirase)
        Me.tabMain.Location = New System.Drawing.Point(25, 50)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(1182, 625)
        Me.tabMain.TabIndex = 0
        '
        'tabGeneral
        '
        Me.tabGeneral.Controls.Add(Me.tabSub)
        Me.tabGeneral.Location = New System.Drawing.Point(4, 29)
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGeneral.Size = New System.Drawing.Size(1174, 592)
        Me.tabGeneral.TabIndex = 0
        Me.tabGeneral.Text = "全般"
        Me.tabGeneral.UseVisualStyleBackColor = True
        '
        'tabSub
        '
        Me.tabSub.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tabSub.Controls.Add(Me.tabBase)
        Me.tabSub.Controls.Add(Me.tabTax)
        Me.tabSub.Controls.Add(Me.tabYachin)
        Me.tabSub.Location = New System.Drawing.Point(0, 0)
        Me.tabSub.Name = "tabSub"
        Me.tabSub.SelectedIndex = 0
        Me.tabSub.Size = New System.Drawing.Size(1178, 590)
        Me.tabSub.TabIndex = 0
        '
        'tabBase
        '
        Me.tabBase.Controls.Add(Me.txtREG_NUMBER)
        Me.tabBase.Controls.Add(Me.Label58)
        Me.tabBase.Controls.Add(Me.Label18)
        Me.tabBase.Controls.Add(Me.cmbOTHER_HASU_KBN)
        Me.tabBase.Controls.Add(Me.grpKANRI)
        Me.tabBase.Controls.Add(Me.grpHIWARI)
        Me.tabBase.Controls.Add(Me.Label13)
        Me.tabBase.Controls.Add(Me.cmbTAX_HASU_KBN)
        Me.tabBase.Controls.Add(Me.txtADDR2)
        Me.tabBase.Controls.Add(Me.txtADDR1)
        Me.tabBase.Controls.Add(Me.Label8)
        Me.tabBase.Controls.Add(Me.txtADDR3)
        Me.tabBase.Controls.Add(Me.Label9)
        Me.tabBase.Controls.Add(Me.Label11)
        Me.tabBase.Controls.Add(Me.Label12)
        Me.tabBase.Controls.Add(Me.txtPOST_CD)
        Me.tabBase.Controls.Add(Me.btnPostal)
        Me.tabBase.Controls.Add(Me.Label7)
        Me.tabBase.Controls.Add(Me.txtMAIL)
        Me.tabBase.Controls.Add(Me.Label6)
        Me.tabBase.Controls.Add(Me.txtFAX)
        Me.tabBase.Controls.Add(Me.Label5)
        Me.tabBase.Controls.Add(Me.txtTEL)
        Me.tabBase.Controls.Add(Me.Label4)
        Me.tabBase.Controls.Add(Me.txtDAIHYO_MEI)
        Me.tabBase.Controls.Add(Me.Label3)
        Me.tabBase.Controls.Add(Me.txtCOMPANY_MEI_KANA)
        Me.tabBase.Controls.Add(Me.txtCOMPANY_MEI)
        Me.tabBase.Controls.Add(Me.Label2)
        Me.tabBase.Controls.Add(Me.Label1)
        Me.tabBase.Controls.Add(Me.Label10)
        Me.tabBase.Location = New System.Drawing.Point(4, 29)
        Me.tabBase.Name = "tabBase"
        Me.tabBase.Padding = New System.Windows.Forms.Padding(3)
        Me.tabBase.Size = New System.Drawing.Size(1170, 557)
        Me.tabBase.TabIndex = 0
        Me.tabBase.Text = "基本設定"
        Me.tabBase.UseVisualStyleBackColor = True
        '
        'txtREG_NUMBER
        '
        Me.txtREG_NUMBER.Location = New System.Drawing.Point(631, 25)
        Me.txtREG_NUMBER.MaxLength = 15
        Me.txtREG_NUMBER.Name = "txtREG_NUMBER"
        Me.txtREG_NUMBER.Size = New System.Drawing.Size(141, 27)
        Me.txtREG_NUMBER.TabIndex = 11
        Me.txtREG_NUMBER.Text = "T1234567890123"
        '
        'Label58
        '
        Me.Label58.Location = New System.Drawing.Point(559, 25)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(67, 27)
        Me.Label58.TabIndex = 111
        Me.Label58.Text = "登録番号"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(30, 522)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(61, 28)
        Me.Label18.TabIndex = 14
        Me.Label18.Text = "上記以外"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbOTHER_HASU_KBN
        '
        Me.cmbOTHER_HASU_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOTHER_HASU_KBN.FormattingEnabled = True
        Me.cmbOTHER_HASU_KBN.Location = New System.Drawing.Point(170, 522)
        Me.cmbOTHER_HASU_KBN.Name = "cmbOTHER_HASU_KBN"
        Me.cmbOTHER_HASU_KBN.Size = New System.Drawing.Size(133, 28)
        Me.cmbOTHER_HASU_KBN.TabIndex = 24
        '
        'grpKANRI
        '
        Me.grpKANRI.Controls.Add(Me.cmbKANRI_FEE_CALC_HASU_KBN)
        Me.grpKANRI.Controls.Add(Me.cmbKANRI_FEE_CALC_KETA)
        Me.grpKANRI.Controls.Add(Me.Label16)
        Me.grpKANRI.Controls.Add(Me.Label17)
        Me.grpKANRI.Location = New System.Drawing.Point(30, 461)
        Me.grpKANRI.Name = "grpKANRI"
        Me.grpKANRI.Size = New System.Drawing.Size(532, 50)
        Me.grpKANRI.TabIndex = 23
        Me.grpKANRI.TabStop = False
        Me.grpKANRI.Text = "管理"
        '
        'cmbKANRI_FEE_CALC_HASU_KBN
        '
        Me.cmbKANRI_FEE_CALC_HASU_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKANRI_FEE_CALC_HASU_KBN.FormattingEnabled = True
        Me.cmbKANRI_FEE_CALC_HASU_KBN.Location = New System.Drawing.Point(362, 16)
        Me.cmbKANRI_FEE_CALC_HASU_KBN.Name = "cmbKANRI_FEE_CALC_HASU_KBN"
        Me.cmbKANRI_FEE_CALC_HASU_KBN.Size = New System.Drawing.Size(133, 28)
        Me.cmbKANRI_FEE_CALC_HASU_KBN.TabIndex = 1
        '
        'cmbKANRI_FEE_CALC_KETA
        '
        Me.cmbKANRI_FEE_CALC_KETA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKANRI_FEE_CALC_KETA.FormattingEnabled = True
        Me.cmbKANRI_FEE_CALC_KETA.Location = New System.Drawing.Point(140, 16)
        Me.cmbKANRI_FEE_CALC_KETA.Name = "cmbKANRI_FEE_CALC_KETA"
        Me.cmbKANRI_FEE_CALC_KETA.Size = New System.Drawing.Size(133, 28)
        Me.cmbKANRI_FEE_CALC_KETA.TabIndex = 0
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(292, 16)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(48, 28)
        Me.Label16.TabIndex = 1
        Me.Label16.Text = "まるめ"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(26, 16)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(35, 28)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "桁数"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpHIWARI
        '
        Me.grpHIWARI.Controls.Add(Me.cmbDAILY_CALC_HASU_KBN)
        Me.grpHIWARI.Controls.Add(Me.cmbDAILY_CALC_KETA)
        Me.grpHIWARI.Controls.Add(Me.Label15)
        Me.grpHIWARI.Controls.Add(Me.Label14)
        Me.grpHIWARI.Location = New System.Drawing.Point(30, 411)
        Me.grpHIWARI.Name = "grpHIWARI"
        Me.grpHIWARI.Size = New System.Drawing.Size(532, 50)
        Me.grpHIWARI.TabIndex = 22
        Me.grpHIWARI.TabStop = False
        Me.grpHIWARI.Text = "日割り"
        '
        'cmbDAILY_CALC_HASU_KBN
        '
        Me.cmbDAILY_CALC_HASU_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDAILY_CALC_HASU_KBN.FormattingEnabled = True
        Me.cmbDAILY_CALC_HASU_KBN.Location = New System.Drawing.Point(362, 16)
        Me.cmbDAILY_CALC_HASU_KBN.Name = "cmbDAILY_CALC_HASU_KBN"
        Me.cmbDAILY_CALC_HASU_KBN.Size = New System.Drawing.Size(133, 28)
        Me.cmbDAILY_CALC_HASU_KBN.TabIndex = 1
        '
        'cmbDAILY_CALC_KETA
        '
        Me.cmbDAILY_CALC_KETA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDAILY_CALC_KETA.FormattingEnabled = True
        Me.cmbDAILY_CALC_KETA.Location = New System.Drawing.Point(140, 16)
        Me.cmbDAILY_CALC_KETA.Name = "cmbDAILY_CALC_KETA"
        Me.cmbDAILY_CALC_KETA.Size = New System.Drawing.Size(133, 28)
        Me.cmbDAILY_CALC_KETA.TabIndex = 0
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(292, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(48, 28)
        Me.Label15.TabIndex = 1
        Me.Label15.Text = "まるめ"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(26, 16)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(35, 28)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "桁数"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(30, 380)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(87, 28)
        Me.Label13.TabIndex = 11
        Me.Label13.Text = "消費税算出法"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbTAX_HASU_KBN
        '
        Me.cmbTAX_HASU_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTAX_HASU_KBN.FormattingEnabled = True
        Me.cmbTAX_HASU_KBN.Location = New System.Drawing.Point(170, 380)
        Me.cmbTAX_HASU_KBN.Name = "cmbTAX_HASU_KBN"
        Me.cmbTAX_HASU_KBN.Size = New System.Drawing.Size(133, 28)
        Me.cmbTAX_HASU_KBN.TabIndex = 21
        '
        'txtADDR2
        '
        Me.txtADDR2.Location = New System.Drawing.Point(170, 289)
        Me.txtADDR2.MaxLength = 100
        Me.txtADDR2.Name = "txtADDR2"
        Me.txtADDR2.Size = New System.Drawing.Size(355, 27)
        Me.txtADDR2.TabIndex = 9
        '
        'txtADDR1
        '
        Me.txtADDR1.Location = New System.Drawing.Point(170, 256)
        Me.txtADDR1.MaxLength = 100
        Me.txtADDR1.Name = "txtADDR1"
        Me.txtADDR1.Size = New System.Drawing.Size(355, 27)
        Me.txtADDR1.TabIndex = 8
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(30, 322)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 27)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "住所3(マンション)"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtADDR3
        '
        Me.txtADDR3.Location = New System.Drawing.Point(170, 322)
        Me.txtADDR3.MaxLength = 100
        Me.txtADDR3.Name = "txtADDR3"
        Me.txtADDR3.Size = New System.Drawing.Size(355, 27)
        Me.txtADDR3.TabIndex = 10
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(30, 289)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(81, 27)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "住所2(番地)"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(30, 256)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(43, 27)
        Me.Label11.TabIndex = 8
        Me.Label11.Text = "住所1"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(30, 223)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(61, 27)
        Me.Label12.TabIndex = 6
        Me.Label12.Text = "郵便番号"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPOST_CD
        '
        Me.txtPOST_CD.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtPOST_CD.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtPOST_CD.Location = New System.Drawing.Point(170, 223)
        Me.txtPOST_CD.Mask = "000-0000"
        Me.txtPOST_CD.Name = "txtPOST_CD"
        Me.txtPOST_CD.Size = New System.Drawing.Size(100, 27)
        Me.txtPOST_CD.TabIndex = 6
        '
        'btnPostal
        '
        Me.btnPostal.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnPostal.Location = New System.Drawing.Point(276, 223)
        Me.btnPostal.Name = "btnPostal"
        Me.btnPostal.Size = New System.Drawing.Size(27, 27)
        Me.btnPostal.TabIndex = 7
        Me.btnPostal.Text = "〒"
        Me.btnPostal.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnPostal.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(30, 190)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 27)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "メールアドレス"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMAIL
        '
        Me.txtMAIL.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMAIL.Location = New System.Drawing.Point(170, 190)
        Me.txtMAIL.MaxLength = 256
        Me.txtMAIL.Name = "txtMAIL"
        Me.txtMAIL.Size = New System.Drawing.Size(355, 27)
        Me.txtMAIL.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(30, 157)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(33, 27)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "FAX"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFAX
        '
        Me.txtFAX.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFAX.Location = New System.Drawing.Point(170, 157)
        Me.txtFAX.MaxLength = 20
        Me.txtFAX.Name = "txtFAX"
        Me.txtFAX.Size = New System.Drawing.Size(133, 27)
        Me.txtFAX.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(30, 124)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 27)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "電話番号"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTEL
        '
        Me.txtTEL.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTEL.Location = New System.Drawing.Point(170, 124)
        Me.txtTEL.MaxLength = 20
        Me.txtTEL.Name = "txtTEL"
        Me.txtTEL.Size = New System.Drawing.Size(133, 27)
        Me.txtTEL.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(30, 91)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 27)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "代表取締役社長"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDAIHYO_MEI
        '
        Me.txtDAIHYO_MEI.Location = New System.Drawing.Point(170, 91)
        Me.txtDAIHYO_MEI.MaxLength = 200
        Me.txtDAIHYO_MEI.Name = "txtDAIHYO_MEI"
        Me.txtDAIHYO_MEI.Size = New System.Drawing.Size(355, 27)
        Me.txtDAIHYO_MEI.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(30, 58)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 27)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "会社カナ"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCOMPANY_MEI_KANA
        '
        Me.txtCOMPANY_MEI_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtCOMPANY_MEI_KANA.Location = New System.Drawing.Point(170, 58)
        Me.txtCOMPANY_MEI_KANA.MaxLength = 100
        Me.txtCOMPANY_MEI_KANA.Name = "txtCOMPANY_MEI_KANA"
        Me.txtCOMPANY_MEI_KANA.Size = New System.Drawing.Size(355, 27)
        Me.txtCOMPANY_MEI_KANA.TabIndex = 1
        '
        'txtCOMPANY_MEI
        '
        Me.txtCOMPANY_MEI.Location = New System.Drawing.Point(170, 25)
        Me.txtCOMPANY_MEI.MaxLength = 100
        Me.txtCOMPANY_MEI.Name = "txtCOMPANY_MEI"
        Me.txtCOMPANY_MEI.Size = New System.Drawing.Size(355, 27)
        Me.txtCOMPANY_MEI.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(30, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 27)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "会社名"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.SeaGreen
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(0, 355)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(1170, 22)
        Me.Label1.TabIndex = 109
        Me.Label1.Text = "端数処理"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.SeaGreen
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(0, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(1170, 22)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "システム標準"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabTax
        '
        Me.tabTax.Controls.Add(Me.dgvTaxList)
        Me.tabTax.Location = New System.Drawing.Point(4, 24)
        Me.tabTax.Name = "tabTax"
        Me.tabTax.Padding = New System.Windows.Forms.Padding(3)
        Me.tabTax.Size = New System.Drawing.Size(1170, 562)
        Me.tabTax.TabIndex = 1
        Me.tabTax.Text = "消費税"
        Me.tabTax.UseVisualStyleBackColor = True
        '
        'dgvTaxList
        '
        Me.dgvTaxList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTaxList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvTaxList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvTaxList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colTAX_RATE, Me.colUNYOBI_FROM, Me.colBIKO, Me.colUSE_FLG})
        Me.dgvTaxList.EnableHeadersVisualStyles = False
        Me.dgvTaxList.Location = New System.Drawing.Point(0, 0)
        Me.dgvTaxList.Name = "dgvTaxList"
        Me.dgvTaxList.RowHeadersWidth = 51
        Me.dgvTaxList.RowTemplate.Height = 25
        Me.dgvTaxList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvTaxList.Size = New System.Drawing.Size(530, 205)
        Me.dgvTaxList.TabIndex = 0
        Me.dgvTaxList.TabStop = False
        '
        'colTAX_RATE
        '
        Me.colTAX_RATE.DataPropertyName = "TAX_RATE" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colTAX_RATE.DefaultCellStyle = DataGridViewCellStyle2
        Me.colTAX_RATE.Frozen = True
        Me.colTAX_RATE.HeaderText = "税率"
        Me.colTAX_RATE.MaxInputLength = 2
        Me.colTAX_RATE.MinimumWidth = 6
        Me.colTAX_RATE.Name = "colTAX_RATE"
        Me.colTAX_RATE.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colTAX_RATE.Width = 90
        '
        'colUNYOBI_FROM
        '
        Me.colUNYOBI_FROM.DataPropertyName = "UNYOBI_FROM" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.Format = "d"
        DataGridViewCellStyle3.NullValue = Nothing
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colUNYOBI_FROM.DefaultCellStyle = DataGridViewCellStyle3
        Me.colUNYOBI_FROM.Frozen = True
        Me.colUNYOBI_FROM.HeaderText = "運用開始日"
        Me.colUNYOBI_FROM.MinimumWidth = 6
        Me.colUNYOBI_FROM.Name = "colUNYOBI_FROM"
        Me.colUNYOBI_FROM.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colUNYOBI_FROM.Width = 120
        '
        'colBIKO
        '
        Me.colBIKO.DataPropertyName = "BIKO" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.colBIKO.HeaderText = "備考"
        Me.colBIKO.MaxInputLength = 100
        Me.colBIKO.MinimumWidth = 6
        Me.colBIKO.Name = "colBIKO"
        Me.colBIKO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colBIKO.Width = 170
        '
        'colUSE_FLG
        '
        Me.colUSE_FLG.DataPropertyName = "USE_FLG" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.colUSE_FLG.FalseValue = "0"
        Me.colUSE_FLG.HeaderText = "使用対象"
        Me.colUSE_FLG.MinimumWidth = 6
        Me.colUSE_FLG.Name = "colUSE_FLG"
        Me.colUSE_FLG.TrueValue = "1"
        Me.colUSE_FLG.Width = 90
        '
        'tabYachin
        '
        Me.tabYachin.Controls.Add(Me.dgvBankList)
        Me.tabYachin.Location = New System.Drawing.Point(4, 24)
        Me.tabYachin.Name = "tabYachin"
        Me.tabYachin.Padding = New System.Windows.Forms.Padding(3)
        Me.tabYachin.Size = New System.Drawing.Size(1170, 562)
        Me.tabYachin.TabIndex = 3
        Me.tabYachin.Text = "家賃口座"
        Me.tabYachin.UseVisualStyleBackColor = True
        '
        'dgvBankList
        '
        Me.dgvBankList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle4.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvBankList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvBankList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvBankList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colBank_Search, Me.colBANK_MEI, Me.colBRANCH_MEI, Me.colKOUZA_KIND, Me.colKOUZA_NO, Me.colKOUZA_MEIGI, Me.colKOUZA_MEIGI_KANA, Me.colYUCHO_KIGO1, Me.colYUCHO_KIGO2, Me.colYUCHO_BANGO, Me.colCOMPANY_ID, Me.colKOUZA_SEQ_NO, Me.colBANK_CD, Me.colBRANCH_CD})
        Me.dgvBankList.EnableHeadersVisualStyles = False
        Me.dgvBankList.Location = New System.Drawing.Point(0, 0)
        Me.dgvBankList.Name = "dgvBankList"
        Me.dgvBankList.RowHeadersWidth = 30
        Me.dgvBankList.RowTemplate.Height = 25
        Me.dgvBankList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvBankList.Size = New System.Drawing.Size(1170, 205)
        Me.dgvBankList.TabIndex = 0
        Me.dgvBankList.TabStop = False
        '
        'colBank_Search
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.NullValue = "🔍"
        Me.colBank_Search.DefaultCellStyle = DataGridViewCellStyle5
        Me.colBank_Search.Frozen = True
        Me.colBank_Search.HeaderText = ""
        Me.colBank_Search.MinimumWidth = 6
        Me.colBank_Search.Name = "colBank_Search"
        Me.colBank_Search.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colBank_Search.Text = "🔍"
        Me.colBank_Search.UseColumnTextForButtonValue = True
        Me.colBank_Search.Width = 30
        '
        'colBANK_MEI
        '
        Me.colBANK_MEI.DataPropertyName = "BANK_MEI" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.colBANK_MEI.Frozen = True
        Me.colBANK_MEI.HeaderText = "金融機関名"
        Me.colBANK_MEI.MaxInputLength = 100
        Me.colBANK_MEI.MinimumWidth = 6
        Me.colBANK_MEI.Name = "colBANK_MEI"
        Me.colBANK_MEI.ReadOnly = True
        Me.colBANK_MEI.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colBANK_MEI.Width = 125
        '
        'colBRANCH_MEI
        '
        Me.colBRANCH_MEI.DataPropertyName = "BRANCH_MEI" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.colBRANCH_MEI.Frozen = True
        Me.colBRANCH_MEI.HeaderText = "支店名"
        Me.colBRANCH_MEI.MaxInputLength = 100
        Me.colBRANCH_MEI.MinimumWidth = 6
        Me.colBRANCH_MEI.Name = "colBRANCH_MEI"
        Me.colBRANCH_MEI.ReadOnly = True
        Me.colBRANCH_MEI.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colBRANCH_MEI.Width = 105
        '
        'colKOUZA_KIND
        '
        Me.colKOUZA_KIND.DataPropertyName = "KOUZA_KIND" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.colKOUZA_KIND.HeaderText = "口座種別"
        Me.colKOUZA_KIND.MinimumWidth = 6
        Me.colKOUZA_KIND.Name = "colKOUZA_KIND"
        Me.colKOUZA_KIND.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colKOUZA_KIND.Width = 95
        '
        'colKOUZA_NO
        '
        Me.colKOUZA_NO.DataPropertyName = "KOUZA_NO" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.colKOUZA_NO.HeaderText = "口座番号"
        Me.colKOUZA_NO.MaxInputLength = 9
        Me.colKOUZA_NO.MinimumWidth = 6
        Me.colKOUZA_NO.Name = "colKOUZA_NO"
        Me.colKOUZA_NO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colKOUZA_NO.Width = 95
        '
        'colKOUZA_MEIGI
        '
        Me.colKOUZA_MEIGI.DataPropertyName = "KOUZA_MEIGI" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.colKOUZA_MEIGI.HeaderText = "口座名義"
        Me.colKOUZA_MEIGI.MaxInputLength = 100
        Me.colKOUZA_MEIGI.MinimumWidth = 6
        Me.colKOUZA_MEIGI.Name = "colKOUZA_MEIGI"
        Me.colKOUZA_MEIGI.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colKOUZA_MEIGI.Width = 300
        '
        'colKOUZA_MEIGI_KANA
        '
        Me.colKOUZA_MEIGI_KANA.DataPropertyName = "KOUZA_MEIGI_KANA" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.colKOUZA_MEIGI_KANA.HeaderText = "口座名義カナ"
        Me.colKOUZA_MEIGI_KANA.MaxInputLength = 100
        Me.colKOUZA_MEIGI_KANA.MinimumWidth = 6
        Me.colKOUZA_MEIGI_KANA.Name = "colKOUZA_MEIGI_KANA"
        Me.colKOUZA_MEIGI_KANA.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colKOUZA_MEIGI_KANA.Width = 300
        '
        'colYUCHO_KIGO1
        '
        Me.colYUCHO_KIGO1.DataPropertyName = "YUCHO_KIGO1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.colYUCHO_KIGO1.HeaderText = "ゆうちょ口座記号1"
        Me.colYUCHO_KIGO1.MaxInputLength = 5
        Me.colYUCHO_KIGO1.MinimumWidth = 6
        Me.colYUCHO_KIGO1.Name = "colYUCHO_KIGO1"
        Me.colYUCHO_KIGO1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colYUCHO_KIGO1.Width = 146
        '
        'colYUCHO_KIGO2
        '
        Me.colYUCHO_KIGO2.DataPropertyName = "YUCHO_KIGO2"
        Me.colYUCHO_KIGO2.HeaderText = "ゆうちょ口座記号2"
        Me.colYUCHO_KIGO2.MaxInputLength = 1
        Me.colYUCHO_KIGO2.MinimumWidth = 6
        Me.colYUCHO_KIGO2.Name = "colYUCHO_KIGO2"
        Me.colYUCHO_KIGO2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colYUCHO_KIGO2.Width = 146
        '
        'colYUCHO_BANGO
        '
        Me.colYUCHO_BANGO.DataPropertyName = "YUCHO_BANGO" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.colYUCHO_BANGO.HeaderText = "ゆうちょ口座番号"
        Me.colYUCHO_BANGO.MaxInputLength = 8
        Me.colYUCHO_BANGO.MinimumWidth = 6
        Me.colYUCHO_BANGO.Name = "colYUCHO_BANGO"
        Me.colYUCHO_BANGO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colYUCHO_BANGO.Width = 138
        '
        'colCOMPANY_ID
        '
        Me.colCOMPANY_ID.DataPropertyName = "COMPANY_ID"
        Me.colCOMPANY_ID.HeaderText = "会社キー"
        Me.colCOMPANY_ID.MaxInputLength = 9
        Me.colCOMPANY_ID.MinimumWidth = 6
        Me.colCOMPANY_ID.Name = "colCOMPANY_ID"
        Me.colCOMPANY_ID.Visible = False
        Me.colCOMPANY_ID.Width = 125
        '
        'colKOUZA_SEQ_NO
        '
        Me.colKOUZA_SEQ_NO.DataPropertyName = "KOUZA_SEQ_NO"
        Me.colKOUZA_SEQ_NO.HeaderText = "連番"
        Me.colKOUZA_SEQ_NO.MaxInputLength = 4
        Me.colKOUZA_SEQ_NO.MinimumWidth = 6
        Me.colKOUZA_SEQ_NO.Name = "colKOUZA_SEQ_NO"
        Me.colKOUZA_SEQ_NO.Visible = False
        Me.colKOUZA_SEQ_NO.Width = 125
        '
        'colBANK_CD
        '
        Me.colBANK_CD.DataPropertyName = "BANK_CD"
        Me.colBANK_CD.HeaderText = "銀行CD"
        Me.colBANK_CD.MaxInputLength = 4
        Me.colBANK_CD.MinimumWidth = 6
        Me.colBANK_CD.Name = "colBANK_CD"
        Me.colBANK_CD.Visible = False
        Me.colBANK_CD.Width = 125
        '
        'colBRANCH_CD
        '
        Me.colBRANCH_CD.DataPropertyName = "BRANCH_CD"
        Me.colBRANCH_CD.HeaderText = "支店CD"
        Me.colBRANCH_CD.MaxInputLength = 4
        Me.colBRANCH_CD.MinimumWidth = 6
        Me.colBRANCH_CD.Name = "colBRANCH_CD"
        Me.colBRANCH_CD.Visible = False
        Me.colBRANCH_CD.Width = 125
        '
        'tabBukken
        '
        Me.tabBukken.Controls.Add(Me.tabSub2)
        Me.tabBukken.Location = New System.Drawing.Point(4, 24)
        Me.tabBukken.Name = "tabBukken"
        Me.tabBukken.Padding = New System.Windows.Forms.Padding(3)
        Me.tabBukken.Size = New System.Drawing.Size(1174, 597)
        Me.tabBukken.TabIndex = 1
        Me.tabBukken.Text = "物件管理"
        Me.tabBukken.UseVisualStyleBackColor = True
        '
        'tabSub2
        '
        Me.tabSub2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tabSub2.Controls.Add(Me.tabBukkenMain)
        Me.tabSub2.Controls.Add(Me.tabSokinRule)
        Me.tabSub2.Controls.Add(Me.tabSeikyuNyukin)
        Me.tabSub2.Controls.Add(Me.tabKojoNyukin)
        Me.tabSub2.Location = New System.Drawing.Point(0, 0)
        Me.tabSub2.Name = "tabSub2"
        Me.tabSub2.SelectedIndex = 0
        Me.tabSub2.Size = New System.Drawing.Size(1178, 576)
        Me.tabSub2.TabIndex = 0
        '
        'tabBukkenMain
        '
        Me.tabBukkenMain.Controls.Add(Me.dtpOWN_START_DATE_DEFAULT)
        Me.tabBukkenMain.Controls.Add(Me.Label43)
        Me.tabBukkenMain.Controls.Add(Me.Label42)
        Me.tabBukkenMain.Location = New System.Drawing.Point(4, 29)
        Me.tabBukkenMain.Name = "tabBukkenMain"
        Me.tabBukkenMain.Size = New System.Drawing.Size(1170, 543)
        Me.tabBukkenMain.TabIndex = 0
        Me.tabBukkenMain.Text = "全般"
        Me.tabBukkenMain.UseVisualStyleBackColor = True
        '
        'dtpOWN_START_DATE_DEFAULT
        '
        Me.dtpOWN_START_DATE_DEFAULT.CustomFormat = "yyyy/MM/dd"
        Me.dtpOWN_START_DATE_DEFAULT.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpOWN_START_DATE_DEFAULT.Location = New System.Drawing.Point(155, 25)
        Me.dtpOWN_START_DATE_DEFAULT.Name = "dtpOWN_START_DATE_DEFAULT"
        Me.dtpOWN_START_DATE_DEFAULT.Size = New System.Drawing.Size(133, 27)
        Me.dtpOWN_START_DATE_DEFAULT.TabIndex = 0
        Me.dtpOWN_START_DATE_DEFAULT.Value = New Date(1980, 1, 1, 0, 0, 0, 0)
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(30, 25)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(159, 28)
        Me.Label43.TabIndex = 0
        Me.Label43.Text = "所有開始日初期値"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.SeaGreen
        Me.Label42.ForeColor = System.Drawing.Color.White
        Me.Label42.Location = New System.Drawing.Point(2, 0)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(1184, 22)
        Me.Label42.TabIndex = 112
        Me.Label42.Text = "全般"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabSokinRule
        '
        Me.tabSokinRule.Controls.Add(Me.Label38)
        Me.tabSokinRule.Controls.Add(Me.lblSokinhi)
        Me.tabSokinRule.Controls.Add(Me.lblSokintsuki)
        Me.tabSokinRule.Controls.Add(Me.Label39)
        Me.tabSokinRule.Controls.Add(Me.lblNyukinhi)
        Me.tabSokinRule.Controls.Add(Me.lblNyukintsuki)
        Me.tabSokinRule.Controls.Add(Me.Label44)
        Me.tabSokinRule.Controls.Add(Me.chkMANGAKU_SOKIN_KBN)
        Me.tabSokinRule.Controls.Add(Me.chkKANRI_FEE_SEIKYU_KBN_CANCEL)
        Me.tabSokinRule.Controls.Add(Me.chkKANRI_FEE_SEIKYU_KBN_KEIYAKU)
        Me.tabSokinRule.Controls.Add(Me.chkKANRI_FEE_INC_KBN)
        Me.tabSokinRule.Controls.Add(Me.chkKANRI_FEE_KAZEI_KBN)
        Me.tabSokinRule.Controls.Add(Me.Label25)
        Me.tabSokinRule.Controls.Add(Me.grpCALC_RULE_KBN)
        Me.tabSokinRule.Controls.Add(Me.Label24)
        Me.tabSokinRule.Controls.Add(Me.cmbSOKIN_DATE)
        Me.tabSokinRule.Controls.Add(Me.cmbSOKIN_MONTH_KBN)
        Me.tabSokinRule.Controls.Add(Me.Label23)
        Me.tabSokinRule.Controls.Add(Me.cmbNYUKIN_DATE_KBN)
        Me.tabSokinRule.Controls.Add(Me.Label22)
        Me.tabSokinRule.Controls.Add(Me.cmbNYUKIN_MONTH_KBN)
        Me.tabSokinRule.Controls.Add(Me.Label21)
        Me.tabSokinRule.Controls.Add(Me.Label20)
        Me.tabSokinRule.Controls.Add(Me.Label19)
        Me.tabSokinRule.Location = New System.Drawing.Point(4, 24)
        Me.tabSokinRule.Name = "tabSokinRule"
        Me.tabSokinRule.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSokinRule.Size = New System.Drawing.Size(1170, 548)
        Me.tabSokinRule.TabIndex = 1
        Me.tabSokinRule.Text = "送金ルール(全般)"
        Me.tabSokinRule.UseVisualStyleBackColor = True
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(378, 58)
        Me.Label38.Margin = New System.Windows.Forms.Padding(0)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(97, 23)
        Me.Label38.TabIndex = 118
        Me.Label38.Text = "に送金します"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSokinhi
        '
        Me.lblSokinhi.Location = New System.Drawing.Point(337, 58)
        Me.lblSokinhi.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.lblSokinhi.Name = "lblSokinhi"
        Me.lblSokinhi.Size = New System.Drawing.Size(38, 23)
        Me.lblSokinhi.TabIndex = 117
        Me.lblSokinhi.Text = "30日"
        Me.lblSokinhi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSokintsuki
        '
        Me.lblSokintsuki.Location = New System.Drawing.Point(299, 58)
        Me.lblSokintsuki.Margin = New System.Windows.Forms.Padding(0)
        Me.lblSokintsuki.Name = "lblSokintsuki"
        Me.lblSokintsuki.Size = New System.Drawing.Size(38, 23)
        Me.lblSokintsuki.TabIndex = 116
        Me.lblSokintsuki.Text = "12月"
        Me.lblSokintsuki.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(225, 58)
        Me.Label39.Margin = New System.Windows.Forms.Padding(0)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(74, 23)
        Me.Label39.TabIndex = 115
        Me.Label39.Text = "に締めて、"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNyukinhi
        '
        Me.lblNyukinhi.Location = New System.Drawing.Point(184, 58)
        Me.lblNyukinhi.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.lblNyukinhi.Name = "lblNyukinhi"
        Me.lblNyukinhi.Size = New System.Drawing.Size(38, 23)
        Me.lblNyukinhi.TabIndex = 114
        Me.lblNyukinhi.Text = "30日"
        Me.lblNyukinhi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNyukintsuki
        '
        Me.lblNyukintsuki.Location = New System.Drawing.Point(146, 58)
        Me.lblNyukintsuki.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNyukintsuki.Name = "lblNyukintsuki"
        Me.lblNyukintsuki.Size = New System.Drawing.Size(38, 23)
        Me.lblNyukintsuki.TabIndex = 113
        Me.lblNyukintsuki.Text = "12月"
        Me.lblNyukintsuki.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(30, 58)
        Me.Label44.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(116, 23)
        Me.Label44.TabIndex = 112
        Me.Label44.Text = "10月分の家賃は、"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkMANGAKU_SOKIN_KBN
        '
        Me.chkMANGAKU_SOKIN_KBN.AutoSize = True
        Me.chkMANGAKU_SOKIN_KBN.Location = New System.Drawing.Point(30, 346)
        Me.chkMANGAKU_SOKIN_KBN.Name = "chkMANGAKU_SOKIN_KBN"
        Me.chkMANGAKU_SOKIN_KBN.Size = New System.Drawing.Size(288, 24)
        Me.chkMANGAKU_SOKIN_KBN.TabIndex = 9
        Me.chkMANGAKU_SOKIN_KBN.Text = "請求額に対して満額入金するまで送金しない"
        Me.chkMANGAKU_SOKIN_KBN.UseVisualStyleBackColor = True
        '
        'chkKANRI_FEE_SEIKYU_KBN_CANCEL
        '
        Me.chkKANRI_FEE_SEIKYU_KBN_CANCEL.AutoSize = True
        Me.chkKANRI_FEE_SEIKYU_KBN_CANCEL.Location = New System.Drawing.Point(30, 285)
        Me.chkKANRI_FEE_SEIKYU_KBN_CANCEL.Name = "chkKANRI_FEE_SEIKYU_KBN_CANCEL"
        Me.chkKANRI_FEE_SEIKYU_KBN_CANCEL.Size = New System.Drawing.Size(457, 24)
        Me.chkKANRI_FEE_SEIKYU_KBN_CANCEL.TabIndex = 8
        Me.chkKANRI_FEE_SEIKYU_KBN_CANCEL.Text = "解約月の管理手数料対象額が日割りになる場合、管理手数料を請求しない"
        Me.chkKANRI_FEE_SEIKYU_KBN_CANCEL.UseVisualStyleBackColor = True
        '
        'chkKANRI_FEE_SEIKYU_KBN_KEIYAKU
        '
        Me.chkKANRI_FEE_SEIKYU_KBN_KEIYAKU.AutoSize = True
        Me.chkKANRI_FEE_SEIKYU_KBN_KEIYAKU.Location = New System.Drawing.Point(30, 255)
        Me.chkKANRI_FEE_SEIKYU_KBN_KEIYAKU.Name = "chkKANRI_FEE_SEIKYU_KBN_KEIYAKU"
        Me.chkKANRI_FEE_SEIKYU_KBN_KEIYAKU.Size = New System.Drawing.Size(470, 24)
        Me.chkKANRI_FEE_SEIKYU_KBN_KEIYAKU.TabIndex = 7
        Me.chkKANRI_FEE_SEIKYU_KBN_KEIYAKU.Text = "契約当月の管理手数料対象額が日割りになる場合、管理手数料を請求しない"
        Me.chkKANRI_FEE_SEIKYU_KBN_KEIYAKU.UseVisualStyleBackColor = True
        '
        'chkKANRI_FEE_INC_KBN
        '
        Me.chkKANRI_FEE_INC_KBN.AutoSize = True
        Me.chkKANRI_FEE_INC_KBN.Location = New System.Drawing.Point(30, 225)
        Me.chkKANRI_FEE_INC_KBN.Name = "chkKANRI_FEE_INC_KBN"
        Me.chkKANRI_FEE_INC_KBN.Size = New System.Drawing.Size(54, 24)
        Me.chkKANRI_FEE_INC_KBN.TabIndex = 6
        Me.chkKANRI_FEE_INC_KBN.Text = "内税"
        Me.chkKANRI_FEE_INC_KBN.UseVisualStyleBackColor = True
        '
        'chkKANRI_FEE_KAZEI_KBN
        '
        Me.chkKANRI_FEE_KAZEI_KBN.AutoSize = True
        Me.chkKANRI_FEE_KAZEI_KBN.Location = New System.Drawing.Point(30, 195)
        Me.chkKANRI_FEE_KAZEI_KBN.Name = "chkKANRI_FEE_KAZEI_KBN"
        Me.chkKANRI_FEE_KAZEI_KBN.Size = New System.Drawing.Size(197, 24)
        Me.chkKANRI_FEE_KAZEI_KBN.TabIndex = 5
        Me.chkKANRI_FEE_KAZEI_KBN.Text = "管理手数料を課税扱いにする"
        Me.chkKANRI_FEE_KAZEI_KBN.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(30, 121)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(74, 20)
        Me.Label25.TabIndex = 4
        Me.Label25.Text = "算出ルール"
        '
        'grpCALC_RULE_KBN
        '
        Me.grpCALC_RULE_KBN.Controls.Add(Me.Label26)
        Me.grpCALC_RULE_KBN.Controls.Add(Me.txtTEIGAKU)
        Me.grpCALC_RULE_KBN.Controls.Add(Me.chkTAX_INC_KBN)
        Me.grpCALC_RULE_KBN.Controls.Add(Me.optTEIGAKU)
        Me.grpCALC_RULE_KBN.Controls.Add(Me.optTEIRITSU)
        Me.grpCALC_RULE_KBN.Location = New System.Drawing.Point(140, 107)
        Me.grpCALC_RULE_KBN.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.grpCALC_RULE_KBN.Name = "grpCALC_RULE_KBN"
        Me.grpCALC_RULE_KBN.Size = New System.Drawing.Size(300, 80)
        Me.grpCALC_RULE_KBN.TabIndex = 4
        Me.grpCALC_RULE_KBN.TabStop = False
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(222, 47)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(22, 20)
        Me.Label26.TabIndex = 3
        Me.Label26.Text = "円"
        '
        'txtTEIGAKU
        '
        Me.txtTEIGAKU.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTEIGAKU.Location = New System.Drawing.Point(116, 44)
        Me.txtTEIGAKU.MaxLength = 9
        Me.txtTEIGAKU.Name = "txtTEIGAKU"
        Me.txtTEIGAKU.Size = New System.Drawing.Size(100, 27)
        Me.txtTEIGAKU.TabIndex = 3
        Me.txtTEIGAKU.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkTAX_INC_KBN
        '
        Me.chkTAX_INC_KBN.AutoSize = True
        Me.chkTAX_INC_KBN.Checked = True
        Me.chkTAX_INC_KBN.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTAX_INC_KBN.Location = New System.Drawing.Point(116, 12)
        Me.chkTAX_INC_KBN.Name = "chkTAX_INC_KBN"
        Me.chkTAX_INC_KBN.Size = New System.Drawing.Size(162, 24)
        Me.chkTAX_INC_KBN.TabIndex = 1
        Me.chkTAX_INC_KBN.Text = " 税込金額を対象にする"
        Me.chkTAX_INC_KBN.UseVisualStyleBackColor = True
        '
        'optTEIGAKU
        '
        Me.optTEIGAKU.AutoSize = True
        Me.optTEIGAKU.Location = New System.Drawing.Point(6, 45)
        Me.optTEIGAKU.Name = "optTEIGAKU"
        Me.optTEIGAKU.Size = New System.Drawing.Size(57, 24)
        Me.optTEIGAKU.TabIndex = 2
        Me.optTEIGAKU.Text = " 定額"
        Me.optTEIGAKU.UseVisualStyleBackColor = True
        '
        'optTEIRITSU
        '
        Me.optTEIRITSU.AutoSize = True
        Me.optTEIRITSU.Checked = True
        Me.optTEIRITSU.Location = New System.Drawing.Point(6, 12)
        Me.optTEIRITSU.Name = "optTEIRITSU"
        Me.optTEIRITSU.Size = New System.Drawing.Size(57, 24)
        Me.optTEIRITSU.TabIndex = 0
        Me.optTEIRITSU.TabStop = True
        Me.optTEIRITSU.Text = " 定率"
        Me.optTEIRITSU.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(733, 25)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(87, 28)
        Me.Label24.TabIndex = 3
        Me.Label24.Text = "日に送金する"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbSOKIN_DATE
        '
        Me.cmbSOKIN_DATE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSOKIN_DATE.FormattingEnabled = True
        Me.cmbSOKIN_DATE.Location = New System.Drawing.Point(606, 25)
        Me.cmbSOKIN_DATE.Name = "cmbSOKIN_DATE"
        Me.cmbSOKIN_DATE.Size = New System.Drawing.Size(110, 28)
        Me.cmbSOKIN_DATE.TabIndex = 3
        '
        'cmbSOKIN_MONTH_KBN
        '
        Me.cmbSOKIN_MONTH_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSOKIN_MONTH_KBN.FormattingEnabled = True
        Me.cmbSOKIN_MONTH_KBN.Location = New System.Drawing.Point(479, 25)
        Me.cmbSOKIN_MONTH_KBN.Name = "cmbSOKIN_MONTH_KBN"
        Me.cmbSOKIN_MONTH_KBN.Size = New System.Drawing.Size(110, 28)
        Me.cmbSOKIN_MONTH_KBN.TabIndex = 2
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(362, 25)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(100, 28)
        Me.Label23.TabIndex = 2
        Me.Label23.Text = "日までの入金を"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbNYUKIN_DATE_KBN
        '
        Me.cmbNYUKIN_DATE_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNYUKIN_DATE_KBN.FormattingEnabled = True
        Me.cmbNYUKIN_DATE_KBN.Location = New System.Drawing.Point(235, 25)
        Me.cmbNYUKIN_DATE_KBN.Name = "cmbNYUKIN_DATE_KBN"
        Me.cmbNYUKIN_DATE_KBN.Size = New System.Drawing.Size(110, 28)
        Me.cmbNYUKIN_DATE_KBN.TabIndex = 1
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(30, 25)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(61, 28)
        Me.Label22.TabIndex = 1
        Me.Label22.Text = "該当月の"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbNYUKIN_MONTH_KBN
        '
        Me.cmbNYUKIN_MONTH_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNYUKIN_MONTH_KBN.FormattingEnabled = True
        Me.cmbNYUKIN_MONTH_KBN.Location = New System.Drawing.Point(108, 25)
        Me.cmbNYUKIN_MONTH_KBN.Name = "cmbNYUKIN_MONTH_KBN"
        Me.cmbNYUKIN_MONTH_KBN.Size = New System.Drawing.Size(110, 28)
        Me.cmbNYUKIN_MONTH_KBN.TabIndex = 0
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.SeaGreen
        Me.Label21.ForeColor = System.Drawing.Color.White
        Me.Label21.Location = New System.Drawing.Point(0, 321)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(1170, 22)
        Me.Label21.TabIndex = 111
        Me.Label21.Text = "その他"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.SeaGreen
        Me.Label20.ForeColor = System.Drawing.Color.White
        Me.Label20.Location = New System.Drawing.Point(0, 84)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(1170, 22)
        Me.Label20.TabIndex = 110
        Me.Label20.Text = "管理手数料の初期値"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.SeaGreen
        Me.Label19.ForeColor = System.Drawing.Color.White
        Me.Label19.Location = New System.Drawing.Point(0, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(1170, 22)
        Me.Label19.TabIndex = 109
        Me.Label19.Text = "送金予定日の初期値"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabSeikyuNyukin
        '
        Me.tabSeikyuNyukin.Controls.Add(Me.dgvSeikyuNyukinList_Koshin)
        Me.tabSeikyuNyukin.Controls.Add(Me.dgvSeikyuNyukinList_Keiyaku)
        Me.tabSeikyuNyukin.Controls.Add(Me.Label30)
        Me.tabSeikyuNyukin.Controls.Add(Me.Label29)
        Me.tabSeikyuNyukin.Controls.Add(Me.dgvSeikyuNyukinList_Maitsuki)
        Me.tabSeikyuNyukin.Controls.Add(Me.Label28)
        Me.tabSeikyuNyukin.Controls.Add(Me.Label27)
        Me.tabSeikyuNyukin.Location = New System.Drawing.Point(4, 24)
        Me.tabSeikyuNyukin.Name = "tabSeikyuNyukin"
        Me.tabSeikyuNyukin.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSeikyuNyukin.Size = New System.Drawing.Size(1170, 548)
        Me.tabSeikyuNyukin.TabIndex = 2
        Me.tabSeikyuNyukin.Text = "送金ルール(請求入金項目)"
        Me.tabSeikyuNyukin.UseVisualStyleBackColor = True
        '
        'dgvSeikyuNyukinList_Koshin
        '
        Me.dgvSeikyuNyukinList_Koshin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle6.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.NullValue = Nothing
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSeikyuNyukinList_Koshin.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvSeikyuNyukinList_Koshin.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSeikyuNyukinList_Koshin.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNYUKIN_ITEM_Koshin, Me.colSOKIN_RATE_Koshin, Me.colTESURYO_RATE_Koshin, Me.colTAINOU_HOSHO_FLG_Koshin})
        Me.dgvSeikyuNyukinList_Koshin.EnableHeadersVisualStyles = False
        Me.dgvSeikyuNyukinList_Koshin.Location = New System.Drawing.Point(30, 417)
        Me.dgvSeikyuNyukinList_Koshin.Name = "dgvSeikyuNyukinList_Koshin"
        Me.dgvSeikyuNyukinList_Koshin.RowHeadersWidth = 51
        Me.dgvSeikyuNyukinList_Koshin.RowTemplate.Height = 25
        Me.dgvSeikyuNyukinList_Koshin.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSeikyuNyukinList_Koshin.Size = New System.Drawing.Size(500, 125)
        Me.dgvSeikyuNyukinList_Koshin.TabIndex = 2
        Me.dgvSeikyuNyukinList_Koshin.TabStop = False
        '
        'colNYUKIN_ITEM_Koshin
        '
        Me.colNYUKIN_ITEM_Koshin.DataPropertyName = "NYUKIN_ITEM" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.colNYUKIN_ITEM_Koshin.HeaderText = "入金項目"
        Me.colNYUKIN_ITEM_Koshin.MinimumWidth = 6
        Me.colNYUKIN_ITEM_Koshin.Name = "colNYUKIN_ITEM_Koshin"
        Me.colNYUKIN_ITEM_Koshin.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colNYUKIN_ITEM_Koshin.Width = 150
        '
        'colSOKIN_RATE_Koshin
        '
        Me.colSOKIN_RATE_Koshin.DataPropertyName = "SOKIN_RATE" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colSOKIN_RATE_Koshin.DefaultCellStyle = DataGridViewCellStyle7
        Me.colSOKIN_RATE_Koshin.HeaderText = "送金率(％)"
        Me.colSOKIN_RATE_Koshin.MaxInputLength = 3
        Me.colSOKIN_RATE_Koshin.MinimumWidth = 6
        Me.colSOKIN_RATE_Koshin.Name = "colSOKIN_RATE_Koshin"
        Me.colSOKIN_RATE_Koshin.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colSOKIN_RATE_Koshin.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSOKIN_RATE_Koshin.Width = 80
        '
        'colTESURYO_RATE_Koshin
        '
        Me.colTESURYO_RATE_Koshin.DataPropertyName = "TESURYO_RATE" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colTESURYO_RATE_Koshin.DefaultCellStyle = DataGridViewCellStyle8
        Me.colTESURYO_RATE_Koshin.HeaderText = "手数料(％)"
        Me.colTESURYO_RATE_Koshin.MaxInputLength = 3
        Me.colTESURYO_RATE_Koshin.MinimumWidth = 6
        Me.colTESURYO_RATE_Koshin.Name = "colTESURYO_RATE_Koshin"
        Me.colTESURYO_RATE_Koshin.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colTESURYO_RATE_Koshin.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colTESURYO_RATE_Koshin.Width = 80
        '
        'colTAINOU_HOSHO_FLG_Koshin
        '
        Me.colTAINOU_HOSHO_FLG_Koshin.DataPropertyName = "TAINOU_HOSHO_FLG" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.colTAINOU_HOSHO_FLG_Koshin.FalseValue = "0"
        Me.colTAINOU_HOSHO_FLG_Koshin.HeaderText = "滞納保障"
        Me.colTAINOU_HOSHO_FLG_Koshin.MinimumWidth = 6
        Me.colTAINOU_HOSHO_FLG_Koshin.Name = "colTAINOU_HOSHO_FLG_Koshin"
        Me.colTAINOU_HOSHO_FLG_Koshin.TrueValue = "1"
        Me.colTAINOU_HOSHO_FLG_Koshin.Width = 90
        '
        'dgvSeikyuNyukinList_Keiyaku
        '
        Me.dgvSeikyuNyukinList_Keiyaku.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle9.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSeikyuNyukinList_Keiyaku.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvSeikyuNyukinList_Keiyaku.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSeikyuNyukinList_Keiyaku.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNYUKIN_ITEM_Keiyaku, Me.colSOKIN_RATE_Keiyaku, Me.colTESURYO_RATE_Keiyaku, Me.colTAINOU_HOSHO_FLG_Keiyaku})
        Me.dgvSeikyuNyukinList_Keiyaku.EnableHeadersVisualStyles = False
        Me.dgvSeikyuNyukinList_Keiyaku.Location = New System.Drawing.Point(30, 245)
        Me.dgvSeikyuNyukinList_Keiyaku.Name = "dgvSeikyuNyukinList_Keiyaku"
        Me.dgvSeikyuNyukinList_Keiyaku.RowHeadersWidth = 51
        Me.dgvSeikyuNyukinList_Keiyaku.RowTemplate.Height = 25
        Me.dgvSeikyuNyukinList_Keiyaku.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSeikyuNyukinList_Keiyaku.Size = New System.Drawing.Size(500, 125)
        Me.dgvSeikyuNyukinList_Keiyaku.TabIndex = 1
        Me.dgvSeikyuNyukinList_Keiyaku.TabStop = False
        '
        'colNYUKIN_ITEM_Keiyaku
        '
        Me.colNYUKIN_ITEM_Keiyaku.DataPropertyName = "NYUKIN_ITEM" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.colNYUKIN_ITEM_Keiyaku.HeaderText = "入金項目"
        Me.colNYUKIN_ITEM_Keiyaku.MinimumWidth = 6
        Me.colNYUKIN_ITEM_Keiyaku.Name = "colNYUKIN_ITEM_Keiyaku"
        Me.colNYUKIN_ITEM_Keiyaku.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colNYUKIN_ITEM_Keiyaku.Width = 150
        '
        'colSOKIN_RATE_Keiyaku
        '
        Me.colSOKIN_RATE_Keiyaku.DataPropertyName = "SOKIN_RATE" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colSOKIN_RATE_Keiyaku.DefaultCellStyle = DataGridViewCellStyle10
        Me.colSOKIN_RATE_Keiyaku.HeaderText = "送金率(％)"
        Me.colSOKIN_RATE_Keiyaku.MaxInputLength = 3
        Me.colSOKIN_RATE_Keiyaku.MinimumWidth = 6
        Me.colSOKIN_RATE_Keiyaku.Name = "colSOKIN_RATE_Keiyaku"
        Me.colSOKIN_RATE_Keiyaku.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colSOKIN_RATE_Keiyaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSOKIN_RATE_Keiyaku.Width = 80
        '
        'colTESURYO_RATE_Keiyaku
        '
        Me.colTESURYO_RATE_Keiyaku.DataPropertyName = "TESURYO_RATE" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colTESURYO_RATE_Keiyaku.DefaultCellStyle = DataGridViewCellStyle11
        Me.colTESURYO_RATE_Keiyaku.HeaderText = "手数料(％)"
        Me.colTESURYO_RATE_Keiyaku.MaxInputLength = 3
        Me.colTESURYO_RATE_Keiyaku.MinimumWidth = 6
        Me.colTESURYO_RATE_Keiyaku.Name = "colTESURYO_RATE_Keiyaku"
        Me.colTESURYO_RATE_Keiyaku.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colTESURYO_RATE_Keiyaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colTESURYO_RATE_Keiyaku.Width = 80
        '
        'colTAINOU_HOSHO_FLG_Keiyaku
        '
        Me.colTAINOU_HOSHO_FLG_Keiyaku.DataPropertyName = "TAINOU_HOSHO_FLG" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.colTAINOU_HOSHO_FLG_Keiyaku.FalseValue = "0"
        Me.colTAINOU_HOSHO_FLG_Keiyaku.HeaderText = "滞納保障"
        Me.colTAINOU_HOSHO_FLG_Keiyaku.MinimumWidth = 6
        Me.colTAINOU_HOSHO_FLG_Keiyaku.Name = "colTAINOU_HOSHO_FLG_Keiyaku"
        Me.colTAINOU_HOSHO_FLG_Keiyaku.TrueValue = "1"
        Me.colTAINOU_HOSHO_FLG_Keiyaku.Width = 90
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.SeaGreen
        Me.Label30.ForeColor = System.Drawing.Color.White
        Me.Label30.Location = New System.Drawing.Point(30, 392)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(500, 22)
        Me.Label30.TabIndex = 114
        Me.Label30.Text = "更新時"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.SeaGreen
        Me.Label29.ForeColor = System.Drawing.Color.White
        Me.Label29.Location = New System.Drawing.Point(30, 220)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(500, 22)
        Me.Label29.TabIndex = 113
        Me.Label29.Text = "契約時"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvSeikyuNyukinList_Maitsuki
        '
        Me.dgvSeikyuNyukinList_Maitsuki.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle12.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSeikyuNyukinList_Maitsuki.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.dgvSeikyuNyukinList_Maitsuki.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSeikyuNyukinList_Maitsuki.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNYUKIN_ITEM_Maitsuki, Me.colSOKIN_RATE_Maitsuki, Me.colTESURYO_RATE_Maitsuki, Me.colTAINOU_HOSHO_FLG_Maitsuki})
        Me.dgvSeikyuNyukinList_Maitsuki.EnableHeadersVisualStyles = False
        Me.dgvSeikyuNyukinList_Maitsuki.Location = New System.Drawing.Point(30, 47)
        Me.dgvSeikyuNyukinList_Maitsuki.Name = "dgvSeikyuNyukinList_Maitsuki"
        Me.dgvSeikyuNyukinList_Maitsuki.RowHeadersWidth = 51
        Me.dgvSeikyuNyukinList_Maitsuki.RowTemplate.Height = 25
        Me.dgvSeikyuNyukinList_Maitsuki.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSeikyuNyukinList_Maitsuki.Size = New System.Drawing.Size(500, 150)
        Me.dgvSeikyuNyukinList_Maitsuki.TabIndex = 0
        Me.dgvSeikyuNyukinList_Maitsuki.TabStop = False
        '
        'colNYUKIN_ITEM_Maitsuki
        '
        Me.colNYUKIN_ITEM_Maitsuki.DataPropertyName = "NYUKIN_ITEM" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.colNYUKIN_ITEM_Maitsuki.DropDownWidth = 180
        Me.colNYUKIN_ITEM_Maitsuki.HeaderText = "入金項目"
        Me.colNYUKIN_ITEM_Maitsuki.MinimumWidth = 6
        Me.colNYUKIN_ITEM_Maitsuki.Name = "colNYUKIN_ITEM_Maitsuki"
        Me.colNYUKIN_ITEM_Maitsuki.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colNYUKIN_ITEM_Maitsuki.Width = 150
        '
        'colSOKIN_RATE_Maitsuki
        '
        Me.colSOKIN_RATE_Maitsuki.DataPropertyName = "SOKIN_RATE" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colSOKIN_RATE_Maitsuki.DefaultCellStyle = DataGridViewCellStyle13
        Me.colSOKIN_RATE_Maitsuki.HeaderText = "送金率(％)"
        Me.colSOKIN_RATE_Maitsuki.MaxInputLength = 3
        Me.colSOKIN_RATE_Maitsuki.MinimumWidth = 6
        Me.colSOKIN_RATE_Maitsuki.Name = "colSOKIN_RATE_Maitsuki"
        Me.colSOKIN_RATE_Maitsuki.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colSOKIN_RATE_Maitsuki.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSOKIN_RATE_Maitsuki.Width = 80
        '
        'colTESURYO_RATE_Maitsuki
        '
        Me.colTESURYO_RATE_Maitsuki.DataPropertyName = "TESURYO_RATE" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colTESURYO_RATE_Maitsuki.DefaultCellStyle = DataGridViewCellStyle14
        Me.colTESURYO_RATE_Maitsuki.HeaderText = "手数料(％)"
        Me.colTESURYO_RATE_Maitsuki.MaxInputLength = 3
        Me.colTESURYO_RATE_Maitsuki.MinimumWidth = 6
        Me.colTESURYO_RATE_Maitsuki.Name = "colTESURYO_RATE_Maitsuki"
        Me.colTESURYO_RATE_Maitsuki.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colTESURYO_RATE_Maitsuki.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colTESURYO_RATE_Maitsuki.Width = 80
        '
        'colTAINOU_HOSHO_FLG_Maitsuki
        '
        Me.colTAINOU_HOSHO_FLG_Maitsuki.DataPropertyName = "TAINOU_HOSHO_FLG" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.colTAINOU_HOSHO_FLG_Maitsuki.FalseValue = "0"
        Me.colTAINOU_HOSHO_FLG_Maitsuki.HeaderText = "滞納保障"
        Me.colTAINOU_HOSHO_FLG_Maitsuki.MinimumWidth = 6
        Me.colTAINOU_HOSHO_FLG_Maitsuki.Name = "colTAINOU_HOSHO_FLG_Maitsuki"
        Me.colTAINOU_HOSHO_FLG_Maitsuki.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colTAINOU_HOSHO_FLG_Maitsuki.TrueValue = "1"
        Me.colTAINOU_HOSHO_FLG_Maitsuki.Width = 90
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.SeaGreen
        Me.Label28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label28.ForeColor = System.Drawing.Color.White
        Me.Label28.Location = New System.Drawing.Point(30, 22)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(500, 22)
        Me.Label28.TabIndex = 111
        Me.Label28.Text = "毎月"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.SeaGreen
        Me.Label27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label27.ForeColor = System.Drawing.Color.White
        Me.Label27.Location = New System.Drawing.Point(0, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(1170, 22)
        Me.Label27.TabIndex = 110
        Me.Label27.Text = "契約者に請求する入金項目の初期値"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabKojoNyukin
        '
        Me.tabKojoNyukin.Controls.Add(Me.dgvKojoNyukinList_Koshin)
        Me.tabKojoNyukin.Controls.Add(Me.dgvKojoNyukinList_Keiyaku)
        Me.tabKojoNyukin.Controls.Add(Me.dgvKojoNyukinList_Maitsuki)
        Me.tabKojoNyukin.Controls.Add(Me.Label31)
        Me.tabKojoNyukin.Controls.Add(Me.Label32)
        Me.tabKojoNyukin.Controls.Add(Me.Label33)
        Me.tabKojoNyukin.Controls.Add(Me.Label34)
        Me.tabKojoNyukin.Location = New System.Drawing.Point(4, 24)
        Me.tabKojoNyukin.Name = "tabKojoNyukin"
        Me.tabKojoNyukin.Padding = New System.Windows.Forms.Padding(3)
        Me.tabKojoNyukin.Size = New System.Drawing.Size(1170, 548)
        Me.tabKojoNyukin.TabIndex = 3
        Me.tabKojoNyukin.Text = "送金ルール(控除入金項目)"
        Me.tabKojoNyukin.UseVisualStyleBackColor = True
        '
        'dgvKojoNyukinList_Koshin
        '
        Me.dgvKojoNyukinList_Koshin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle15.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKojoNyukinList_Koshin.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.dgvKojoNyukinList_Koshin.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvKojoNyukinList_Koshin.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colKOUJO_ITEM_Koshin, Me.colKOUJO_GAKU_Koshin, Me.colTAX_KBN_Koshin, Me.colTAX_RATE_Koshin, Me.colTAX_GAKU_Koshin})
        Me.dgvKojoNyukinList_Koshin.EnableHeadersVisualStyles = False
        Me.dgvKojoNyukinList_Koshin.Location = New System.Drawing.Point(30, 416)
        Me.dgvKojoNyukinList_Koshin.Name = "dgvKojoNyukinList_Koshin"
        Me.dgvKojoNyukinList_Koshin.RowHeadersWidth = 51
        Me.dgvKojoNyukinList_Koshin.RowTemplate.Height = 25
        Me.dgvKojoNyukinList_Koshin.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvKojoNyukinList_Koshin.Size = New System.Drawing.Size(650, 124)
        Me.dgvKojoNyukinList_Koshin.TabIndex = 2
        Me.dgvKojoNyukinList_Koshin.TabStop = False
        '
        'colKOUJO_ITEM_Koshin
        '
        Me.colKOUJO_ITEM_Koshin.DataPropertyName = "KOUJO_ITEM" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.colKOUJO_ITEM_Koshin.HeaderText = "控除項目"
        Me.colKOUJO_ITEM_Koshin.MinimumWidth = 6
        Me.colKOUJO_ITEM_Koshin.Name = "colKOUJO_ITEM_Koshin"
        Me.colKOUJO_ITEM_Koshin.Width = 150
        '
        'colKOUJO_GAKU_Koshin
        '
        Me.colKOUJO_GAKU_Koshin.DataPropertyName = "KOUJO_GAKU" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle16.Format = "#,0"
        Me.colKOUJO_GAKU_Koshin.DefaultCellStyle = DataGridViewCellStyle16
        Me.colKOUJO_GAKU_Koshin.HeaderText = "控除額"
        Me.colKOUJO_GAKU_Koshin.MaxInputLength = 9
        Me.colKOUJO_GAKU_Koshin.MinimumWidth = 6
        Me.colKOUJO_GAKU_Koshin.Name = "colKOUJO_GAKU_Koshin"
        Me.colKOUJO_GAKU_Koshin.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colKOUJO_GAKU_Koshin.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colKOUJO_GAKU_Koshin.Width = 125
        '
        'colTAX_KBN_Koshin
        '
        Me.colTAX_KBN_Koshin.DataPropertyName = "TAX_KBN" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.colTAX_KBN_Koshin.HeaderText = "税区分"
        Me.colTAX_KBN_Koshin.MinimumWidth = 6
        Me.colTAX_KBN_Koshin.Name = "colTAX_KBN_Koshin"
        Me.colTAX_KBN_Koshin.Width = 80
        '
        'colTAX_RATE_Koshin
        '
        Me.colTAX_RATE_Koshin.DataPropertyName = "TAX_RATE" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.colTAX_RATE_Koshin.HeaderText = "税率"
        Me.colTAX_RATE_Koshin.MinimumWidth = 6
        Me.colTAX_RATE_Koshin.Name = "colTAX_RATE_Koshin"
        Me.colTAX_RATE_Koshin.Width = 80
        '
        'colTAX_GAKU_Koshin
        '
        Me.colTAX_GAKU_Koshin.DataPropertyName = "TAX_GAKU" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle17.Format = "#,0"
        Me.colTAX_GAKU_Koshin.DefaultCellStyle = DataGridViewCellStyle17
        Me.colTAX_GAKU_Koshin.HeaderText = "税額"
        Me.colTAX_GAKU_Koshin.MaxInputLength = 9
        Me.colTAX_GAKU_Koshin.MinimumWidth = 6
        Me.colTAX_GAKU_Koshin.Name = "colTAX_GAKU_Koshin"
        Me.colTAX_GAKU_Koshin.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colTAX_GAKU_Koshin.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colTAX_GAKU_Koshin.Width = 125
        '
        'dgvKojoNyukinList_Keiyaku
        '
        Me.dgvKojoNyukinList_Keiyaku.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle18.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKojoNyukinList_Keiyaku.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle18
        Me.dgvKojoNyukinList_Keiyaku.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvKojoNyukinList_Keiyaku.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colKOUJO_ITEM_Keiyaku, Me.colKOUJO_GAKU_Keiyaku, Me.colTAX_KBN_Keiyaku, Me.colTAX_RATE_Keiyaku, Me.colTAX_GAKU_Keiyaku})
        Me.dgvKojoNyukinList_Keiyaku.EnableHeadersVisualStyles = False
        Me.dgvKojoNyukinList_Keiyaku.Location = New System.Drawing.Point(30, 244)
        Me.dgvKojoNyukinList_Keiyaku.Name = "dgvKojoNyukinList_Keiyaku"
        Me.dgvKojoNyukinList_Keiyaku.RowHeadersWidth = 51
        Me.dgvKojoNyukinList_Keiyaku.RowTemplate.Height = 25
        Me.dgvKojoNyukinList_Keiyaku.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvKojoNyukinList_Keiyaku.Size = New System.Drawing.Size(650, 124)
        Me.dgvKojoNyukinList_Keiyaku.TabIndex = 1
        Me.dgvKojoNyukinList_Keiyaku.TabStop = False
        '
        'colKOUJO_ITEM_Keiyaku
        '
        Me.colKOUJO_ITEM_Keiyaku.DataPropertyName = "KOUJO_ITEM" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.colKOUJO_ITEM_Keiyaku.HeaderText = "控除項目"
        Me.colKOUJO_ITEM_Keiyaku.MinimumWidth = 6
        Me.colKOUJO_ITEM_Keiyaku.Name = "colKOUJO_ITEM_Keiyaku"
        Me.colKOUJO_ITEM_Keiyaku.Width = 150
        '
        'colKOUJO_GAKU_Keiyaku
        '
        Me.colKOUJO_GAKU_Keiyaku.DataPropertyName = "KOUJO_GAKU" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle19.Format = "#,0"
        Me.colKOUJO_GAKU_Keiyaku.DefaultCellStyle = DataGridViewCellStyle19
        Me.colKOUJO_GAKU_Keiyaku.HeaderText = "控除額"
        Me.colKOUJO_GAKU_Keiyaku.MaxInputLength = 9
        Me.colKOUJO_GAKU_Keiyaku.MinimumWidth = 6
        Me.colKOUJO_GAKU_Keiyaku.Name = "colKOUJO_GAKU_Keiyaku"
        Me.colKOUJO_GAKU_Keiyaku.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colKOUJO_GAKU_Keiyaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colKOUJO_GAKU_Keiyaku.Width = 125
        '
        'colTAX_KBN_Keiyaku
        '
        Me.colTAX_KBN_Keiyaku.DataPropertyName = "TAX_KBN" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.colTAX_KBN_Keiyaku.HeaderText = "税区分"
        Me.colTAX_KBN_Keiyaku.MinimumWidth = 6
        Me.colTAX_KBN_Keiyaku.Name = "colTAX_KBN_Keiyaku"
        Me.colTAX_KBN_Keiyaku.Width = 80
        '
        'colTAX_RATE_Keiyaku
        '
        Me.colTAX_RATE_Keiyaku.DataPropertyName = "TAX_RATE" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.colTAX_RATE_Keiyaku.HeaderText = "税率"
        Me.colTAX_RATE_Keiyaku.MinimumWidth = 6
        Me.colTAX_RATE_Keiyaku.Name = "colTAX_RATE_Keiyaku"
        Me.colTAX_RATE_Keiyaku.Width = 80
        '
        'colTAX_GAKU_Keiyaku
        '
        Me.colTAX_GAKU_Keiyaku.DataPropertyName = "TAX_GAKU" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle20.Format = "#,0"
        Me.colTAX_GAKU_Keiyaku.DefaultCellStyle = DataGridViewCellStyle20
        Me.colTAX_GAKU_Keiyaku.HeaderText = "税額"
        Me.colTAX_GAKU_Keiyaku.MaxInputLength = 9
        Me.colTAX_GAKU_Keiyaku.MinimumWidth = 6
        Me.colTAX_GAKU_Keiyaku.Name = "colTAX_GAKU_Keiyaku"
        Me.colTAX_GAKU_Keiyaku.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colTAX_GAKU_Keiyaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colTAX_GAKU_Keiyaku.Width = 125
        '
        'dgvKojoNyukinList_Maitsuki
        '
        Me.dgvKojoNyukinList_Maitsuki.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left)  _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle21.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle21.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle21.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle21.Format = "#,##"
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKojoNyukinList_Maitsuki.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle21
        Me.dgvKojoNyukinList_Maitsuki.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvKojoNyukinList_Maitsuki.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colKOUJO_ITEM_Maitsuki, Me.colKOUJO_GAKU_Maitsuki, Me.colTAX_KBN_Maitsuki, Me.colTAX_RATE_Maitsuki, Me.colTAX_GAKU_Maitsuki})
        Me.dgvKojoNyukinList_Maitsuki.EnableHeadersVisualStyles = False
        Me.dgvKojoNyukinList_Maitsuki.Location = New System.Drawing.Point(30, 47)
        Me.dgvKojoNyukinList_Maitsuki.Name = "dgvKojoNyukinList_Maitsuki"
        Me.dgvKojoNyukinList_Maitsuki.RowHeadersWidth = 51
        Me.dgvKojoNyukinList_Maitsuki.RowTemplate.Height = 25
        Me.dgvKojoNyukinList_Maitsuki.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvKojoNyukinList_Maitsuki.Size = New System.Drawing.Size(650, 149)
        Me.dgvKojoNyukinList_Maitsuki.TabIndex = 0
        Me.dgvKojoNyukinList_Maitsuki.TabStop = False
        '
        'colKOUJO_ITEM_Maitsuki
        '
        Me.colKOUJO_ITEM_Maitsuki.DataPropertyName = "KOUJO_ITEM" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.colKOUJO_ITEM_Maitsuki.HeaderText = "控除項目"
        Me.colKOUJO_ITEM_Maitsuki.MinimumWidth = 6
        Me.colKOUJO_ITEM_Maitsuki.Name = "colKOUJO_ITEM_Maitsuki"
        Me.colKOUJO_ITEM_Maitsuki.Width = 150
        '
        'colKOUJO_GAKU_Maitsuki
        '
        Me.colKOUJO_GAKU_Maitsuki.DataPropertyName = "KOUJO_GAKU" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle22.Format = "#,0"
        Me.colKOUJO_GAKU_Maitsuki.DefaultCellStyle = DataGridViewCellStyle22
        Me.colKOUJO_GAKU_Maitsuki.HeaderText = "控除額"
        Me.colKOUJO_GAKU_Maitsuki.MaxInputLength = 9
        Me.colKOUJO_GAKU_Maitsuki.MinimumWidth = 6
        Me.colKOUJO_GAKU_Maitsuki.Name = "colKOUJO_GAKU_Maitsuki"
        Me.colKOUJO_GAKU_Maitsuki.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colKOUJO_GAKU_Maitsuki.Width = 125
        '
        'colTAX_KBN_Maitsuki
        '
        Me.colTAX_KBN_Maitsuki.DataPropertyName = "TAX_KBN" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.colTAX_KBN_Maitsuki.HeaderText = "税区分"
        Me.colTAX_KBN_Maitsuki.MinimumWidth = 6
        Me.colTAX_KBN_Maitsuki.Name = "colTAX_KBN_Maitsuki"
        Me.colTAX_KBN_Maitsuki.Width = 80
        '
        'colTAX_RATE_Maitsuki
        '
        Me.colTAX_RATE_Maitsuki.DataPropertyName = "TAX_RATE" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.colTAX_RATE_Maitsuki.HeaderText = "税率"
        Me.colTAX_RATE_Maitsuki.MinimumWidth = 6
        Me.colTAX_RATE_Maitsuki.Name = "colTAX_RATE_Maitsuki"
        Me.colTAX_RATE_Maitsuki.Width = 80
        '
        'colTAX_GAKU_Maitsuki
        '
        Me.colTAX_GAKU_Maitsuki.DataPropertyName = "TAX_GAKU" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle23.Format = "#,0"
        Me.colTAX_GAKU_Maitsuki.DefaultCellStyle = DataGridViewCellStyle23
        Me.colTAX_GAKU_Maitsuki.HeaderText = "税額"
        Me.colTAX_GAKU_Maitsuki.MaxInputLength = 9
        Me.colTAX_GAKU_Maitsuki.MinimumWidth = 6
        Me.colTAX_GAKU_Maitsuki.Name = "colTAX_GAKU_Maitsuki"
        Me.colTAX_GAKU_Maitsuki.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colTAX_GAKU_Maitsuki.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colTAX_GAKU_Maitsuki.Width = 125
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.SeaGreen
        Me.Label31.ForeColor = System.Drawing.Color.White
        Me.Label31.Location = New System.Drawing.Point(30, 391)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(650, 22)
        Me.Label31.TabIndex = 118
        Me.Label31.Text = "更新時"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.SeaGreen
        Me.Label32.ForeColor = System.Drawing.Color.White
        Me.Label32.Location = New System.Drawing.Point(30, 219)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(650, 22)
        Me.Label32.TabIndex = 117
        Me.Label32.Text = "契約時"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.SeaGreen
        Me.Label33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label33.ForeColor = System.Drawing.Color.White
        Me.Label33.Location = New System.Drawing.Point(30, 22)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(650, 22)
        Me.Label33.TabIndex = 116
        Me.Label33.Text = "毎月"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.SeaGreen
        Me.Label34.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label34.ForeColor = System.Drawing.Color.White
        Me.Label34.Location = New System.Drawing.Point(0, 0)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(1170, 22)
        Me.Label34.TabIndex = 115
        Me.Label34.Text = "契約者に請求する入金項目の初期値"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabKeiyaku
        '
        Me.tabKeiyaku.Controls.Add(Me.Label46)
        Me.tabKeiyaku.Controls.Add(Me.txtCANCEL_DAYS)
        Me.tabKeiyaku.Controls.Add(Me.Label45)
        Me.tabKeiyaku.Controls.Add(Me.chkAUTO_HIWARI_CALC)
        Me.tabKeiyaku.Controls.Add(Me.Label41)
        Me.tabKeiyaku.Controls.Add(Me.cmbKEIYAKU_STATUS_DEFAULT)
        Me.tabKeiyaku.Controls.Add(Me.Label40)
        Me.tabKeiyaku.Location = New System.Drawing.Point(4, 24)
        Me.tabKeiyaku.Name = "tabKeiyaku"
        Me.tabKeiyaku.Size = New System.Drawing.Size(1174, 597)
        Me.tabKeiyaku.TabIndex = 5
        Me.tabKeiyaku.Text = "契約管理"
        Me.tabKeiyaku.UseVisualStyleBackColor = True
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(216, 116)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(123, 27)
        Me.Label46.TabIndex = 117
        Me.Label46.Text = "日"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCANCEL_DAYS
        '
        Me.txtCANCEL_DAYS.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtCANCEL_DAYS.Location = New System.Drawing.Point(147, 116)
        Me.txtCANCEL_DAYS.MaxLength = 3
        Me.txtCANCEL_DAYS.Name = "txtCANCEL_DAYS"
        Me.txtCANCEL_DAYS.Size = New System.Drawing.Size(63, 27)
        Me.txtCANCEL_DAYS.TabIndex = 2
        Me.txtCANCEL_DAYS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(30, 116)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(123, 27)
        Me.Label45.TabIndex = 116
        Me.Label45.Text = "解約予告期間"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkAUTO_HIWARI_CALC
        '
        Me.chkAUTO_HIWARI_CALC.AutoSize = True
        Me.chkAUTO_HIWARI_CALC.Location = New System.Drawing.Point(30, 28)
        Me.chkAUTO_HIWARI_CALC.Name = "chkAUTO_HIWARI_CALC"
        Me.chkAUTO_HIWARI_CALC.Size = New System.Drawing.Size(288, 24)
        Me.chkAUTO_HIWARI_CALC.TabIndex = 0
        Me.chkAUTO_HIWARI_CALC.Text = "新規契約時に当月分の日割りを自動算出する"
        Me.chkAUTO_HIWARI_CALC.UseVisualStyleBackColor = True
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(30, 69)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(116, 28)
        Me.Label41.TabIndex = 112
        Me.Label41.Text = "契約状態初期値"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbKEIYAKU_STATUS_DEFAULT
        '
        Me.cmbKEIYAKU_STATUS_DEFAULT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKEIYAKU_STATUS_DEFAULT.FormattingEnabled = True
        Me.cmbKEIYAKU_STATUS_DEFAULT.Location = New System.Drawing.Point(147, 69)
        Me.cmbKEIYAKU_STATUS_DEFAULT.Name = "cmbKEIYAKU_STATUS_DEFAULT"
        Me.cmbKEIYAKU_STATUS_DEFAULT.Size = New System.Drawing.Size(133, 28)
        Me.cmbKEIYAKU_STATUS_DEFAULT.TabIndex = 1
        '
        'Label40
        '
        Me.Label40.BackColor = System.Drawing.Color.SeaGreen
        Me.Label40.ForeColor = System.Drawing.Color.White
        Me.Label40.Location = New System.Drawing.Point(3, 0)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(1184, 22)
        Me.Label40.TabIndex = 111
        Me.Label40.Text = "全般"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabSeikyu
        '
        Me.tabSeikyu.Controls.Add(Me.Label37)
        Me.tabSeikyu.Controls.Add(Me.cmbSEIKYU_DATE)
        Me.tabSeikyu.Controls.Add(Me.cmbSEIKYU_MONTH_KBN)
        Me.tabSeikyu.Controls.Add(Me.Label36)
        Me.tabSeikyu.Controls.Add(Me.Label35)
        Me.tabSeikyu.Location = New System.Drawing.Point(4, 24)
        Me.tabSeikyu.Name = "tabSeikyu"
        Me.tabSeikyu.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSeikyu.Size = New System.Drawing.Size(1174, 597)
        Me.tabSeikyu.TabIndex = 2
        Me.tabSeikyu.Text = "請求管理"
        Me.tabSeikyu.UseVisualStyleBackColor = True
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(373, 25)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(86, 28)
        Me.Label37.TabIndex = 1
        Me.Label37.Text = "(請求計上日)"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbSEIKYU_DATE
        '
        Me.cmbSEIKYU_DATE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSEIKYU_DATE.FormattingEnabled = True
        Me.cmbSEIKYU_DATE.Location = New System.Drawing.Point(277, 25)
        Me.cmbSEIKYU_DATE.Name = "cmbSEIKYU_DATE"
        Me.cmbSEIKYU_DATE.Size = New System.Drawing.Size(90, 28)
        Me.cmbSEIKYU_DATE.TabIndex = 1
        '
        'cmbSEIKYU_MONTH_KBN
        '
        Me.cmbSEIKYU_MONTH_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSEIKYU_MONTH_KBN.FormattingEnabled = True
        Me.cmbSEIKYU_MONTH_KBN.Location = New System.Drawing.Point(117, 25)
        Me.cmbSEIKYU_MONTH_KBN.Name = "cmbSEIKYU_MONTH_KBN"
        Me.cmbSEIKYU_MONTH_KBN.Size = New System.Drawing.Size(121, 28)
        Me.cmbSEIKYU_MONTH_KBN.TabIndex = 0
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(30, 25)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(48, 28)
        Me.Label36.TabIndex = 0
        Me.Label36.Text = "請求月"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.SeaGreen
        Me.Label35.ForeColor = System.Drawing.Color.White
        Me.Label35.Location = New System.Drawing.Point(0, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(1184, 22)
        Me.Label35.TabIndex = 110
        Me.Label35.Text = "全般"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabSokin
        '
        Me.tabSokin.Controls.Add(Me.btnUpd)
        Me.tabSokin.Controls.Add(Me.dgvSokinsakiList)
        Me.tabSokin.Location = New System.Drawing.Point(4, 29)
        Me.tabSokin.Name = "tabSokin"
        Me.tabSokin.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSokin.Size = New System.Drawing.Size(1174, 592)
        Me.tabSokin.TabIndex = 4
        Me.tabSokin.Text = "送金管理"
        Me.tabSokin.UseVisualStyleBackColor = True
        '
        'btnUpd
        '
        Me.btnUpd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUpd.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnUpd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUpd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnUpd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnUpd.Location = New System.Drawing.Point(952, 196)
        Me.btnUpd.Name = "btnUpd"
        Me.btnUpd.Size = New System.Drawing.Size(105, 35)
        Me.btnUpd.TabIndex = 0
        Me.btnUpd.Text = "変更"
        Me.btnUpd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUpd.UseVisualStyleBackColor = False
        '
        'dgvSokinsakiList
        '
        Me.dgvSokinsakiList.AllowUserToAddRows = False
        Me.dgvSokinsakiList.AllowUserToDeleteRows = False
        Me.dgvSokinsakiList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle24.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle24.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle24.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle24.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle24.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle24.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSokinsakiList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle24
        Me.dgvSokinsakiList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSokinsakiList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colFURIKOMISAKI, Me.colTESURYO_PAY, Me.colFURIKOMI_CLIENT_CD, Me.colFURIKOMI_CLIENT_KANA, Me.colSEND_FILE_PATH, Me.colFURIKOMISAKI_KBN})
        Me.dgvSokinsakiList.EnableHeadersVisualStyles = False
        Me.dgvSokinsakiList.Location = New System.Drawing.Point(0, 0)
        Me.dgvSokinsakiList.Name = "dgvSokinsakiList"
        Me.dgvSokinsakiList.ReadOnly = True
        Me.dgvSokinsakiList.RowHeadersVisible = False
        Me.dgvSokinsakiList.RowHeadersWidth = 51
        Me.dgvSokinsakiList.RowTemplate.Height = 25
        Me.dgvSokinsakiList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSokinsakiList.Size = New System.Drawing.Size(1174, 178)
        Me.dgvSokinsakiList.TabIndex = 1
        Me.dgvSokinsakiList.TabStop = False
        '
        'colFURIKOMISAKI
        '
        Me.colFURIKOMISAKI.DataPropertyName = "FURIKOMISAKI_KBN"
        Me.colFURIKOMISAKI.FillWeight = 49.55947!
        Me.colFURIKOMISAKI.Frozen = True
        Me.colFURIKOMISAKI.HeaderText = "振込先"
        Me.colFURIKOMISAKI.MinimumWidth = 6
        Me.colFURIKOMISAKI.Name = "colFURIKOMISAKI"
        Me.colFURIKOMISAKI.ReadOnly = True
        Me.colFURIKOMISAKI.Width = 150
        '
        'colTESURYO_PAY
        '
        Me.colTESURYO_PAY.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.colTESURYO_PAY.DataPropertyName = "TESURYO_PAY_KBN"
        Me.colTESURYO_PAY.HeaderText = "振込手数料負担"
        Me.colTESURYO_PAY.MinimumWidth = 6
        Me.colTESURYO_PAY.Name = "colTESURYO_PAY"
        Me.colTESURYO_PAY.ReadOnly = True
        Me.colTESURYO_PAY.Width = 125
        '
        'colFURIKOMI_CLIENT_CD
        '
        Me.colFURIKOMI_CLIENT_CD.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.colFURIKOMI_CLIENT_CD.DataPropertyName = "FURIKOMI_CLIENT_CD"
        Me.colFURIKOMI_CLIENT_CD.HeaderText = "振込依頼人コード"
        Me.colFURIKOMI_CLIENT_CD.MinimumWidth = 6
        Me.colFURIKOMI_CLIENT_CD.Name = "colFURIKOMI_CLIENT_CD"
        Me.colFURIKOMI_CLIENT_CD.ReadOnly = True
        Me.colFURIKOMI_CLIENT_CD.Width = 138
        '
        'colFURIKOMI_CLIENT_KANA
        '
        Me.colFURIKOMI_CLIENT_KANA.DataPropertyName = "FURIKOMI_CLIENT_KANA"
        Me.colFURIKOMI_CLIENT_KANA.FillWeight = 49.87643!
        Me.colFURIKOMI_CLIENT_KANA.HeaderText = "振込依頼人カナ"
        Me.colFURIKOMI_CLIENT_KANA.MinimumWidth = 6
        Me.colFURIKOMI_CLIENT_KANA.Name = "colFURIKOMI_CLIENT_KANA"
        Me.colFURIKOMI_CLIENT_KANA.ReadOnly = True
        Me.colFURIKOMI_CLIENT_KANA.Width = 151
        '
        'colSEND_FILE_PATH
        '
        Me.colSEND_FILE_PATH.DataPropertyName = "SEND_FILE_PATH"
        Me.colSEND_FILE_PATH.FillWeight = 200.0!
        Me.colSEND_FILE_PATH.HeaderText = "送信ファイル名"
        Me.colSEND_FILE_PATH.MinimumWidth = 6
        Me.colSEND_FILE_PATH.Name = "colSEND_FILE_PATH"
        Me.colSEND_FILE_PATH.ReadOnly = True
        Me.colSEND_FILE_PATH.Width = 590
        '
        'colFURIKOMISAKI_KBN
        '
        Me.colFURIKOMISAKI_KBN.DataPropertyName = "FURIKOMISAKI_KBN"
        Me.colFURIKOMISAKI_KBN.HeaderText = "振込先区分"
        Me.colFURIKOMISAKI_KBN.MinimumWidth = 6
        Me.colFURIKOMISAKI_KBN.Name = "colFURIKOMISAKI_KBN"
        Me.colFURIKOMISAKI_KBN.ReadOnly = True
        Me.colFURIKOMISAKI_KBN.Visible = False
        Me.colFURIKOMISAKI_KBN.Width = 125
        '
        'tabFurikae
        '
        Me.tabFurikae.Controls.Add(Me.btnDelFurikae)
        Me.tabFurikae.Controls.Add(Me.btnUpdFurikae)
        Me.tabFurikae.Controls.Add(Me.btnInsFurukae)
        Me.tabFurikae.Controls.Add(Me.dgvFurikaeInfoList)
        Me.tabFurikae.Location = New System.Drawing.Point(4, 24)
        Me.tabFurikae.Name = "tabFurikae"
        Me.tabFurikae.Padding = New System.Windows.Forms.Padding(3)
        Me.tabFurikae.Size = New System.Drawing.Size(1174, 597)
        Me.tabFurikae.TabIndex = 7
        Me.tabFurikae.Text = "口座振替情報"
        Me.tabFurikae.UseVisualStyleBackColor = True
        '
        'btnDelFurikae
        '
        Me.btnDelFurikae.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelFurikae.BackColor = System.Drawing.Color.Blue
        Me.btnDelFurikae.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDelFurikae.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnDelFurikae.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnDelFurikae.Location = New System.Drawing.Point(1050, 495)
        Me.btnDelFurikae.Name = "btnDelFurikae"
        Me.btnDelFurikae.Size = New System.Drawing.Size(105, 35)
        Me.btnDelFurikae.TabIndex = 12
        Me.btnDelFurikae.Text = "削除"
        Me.btnDelFurikae.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnDelFurikae.UseVisualStyleBackColor = False
        '
        'btnUpdFurikae
        '
        Me.btnUpdFurikae.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUpdFurikae.BackColor = System.Drawing.Color.Blue
        Me.btnUpdFurikae.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUpdFurikae.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnUpdFurikae.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnUpdFurikae.Location = New System.Drawing.Point(924, 495)
        Me.btnUpdFurikae.Name = "btnUpdFurikae"
        Me.btnUpdFurikae.Size = New System.Drawing.Size(105, 35)
        Me.btnUpdFurikae.TabIndex = 11
        Me.btnUpdFurikae.Text = "修正"
        Me.btnUpdFurikae.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUpdFurikae.UseVisualStyleBackColor = False
        '
        'btnInsFurukae
        '
        Me.btnInsFurukae.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnInsFurukae.BackColor = System.Drawing.Color.DodgerBlue
        Me.btnInsFurukae.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnInsFurukae.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnInsFurukae.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnInsFurukae.Location = New System.Drawing.Point(798, 495)
        Me.btnInsFurukae.Name = "btnInsFurukae"
        Me.btnInsFurukae.Size = New System.Drawing.Size(105, 35)
        Me.btnInsFurukae.TabIndex = 10
        Me.btnInsFurukae.Text = "登録"
        Me.btnInsFurukae.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnInsFurukae.UseVisualStyleBackColor = False
        '
        'dgvFurikaeInfoList
        '
        Me.dgvFurikaeInfoList.AllowUserToAddRows = False
        Me.dgvFurikaeInfoList.AllowUserToDeleteRows = False
        Me.dgvFurikaeInfoList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle25.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle25.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle25.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle25.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle25.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle25.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvFurikaeInfoList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle25
        Me.dgvFurikaeInfoList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFurikaeInfoList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colFURIKAE_INFO_ID, Me.colFURIKAE_INFO_MEI, Me.colFURIKAE_INFO_MEI_KANA, Me.colSEND_FILE_MEI, Me.colRCV_FILE_MEI, Me.colITKS_CD, Me.colITKS_MEI_KANA, Me.colFURIKAE_DATE, Me.colFURIKAE_FEE})
        Me.dgvFurikaeInfoList.EnableHeadersVisualStyles = False
        Me.dgvFurikaeInfoList.Location = New System.Drawing.Point(0, 2)
        Me.dgvFurikaeInfoList.MultiSelect = False
        Me.dgvFurikaeInfoList.Name = "dgvFurikaeInfoList"
        Me.dgvFurikaeInfoList.ReadOnly = True
        Me.dgvFurikaeInfoList.RowHeadersVisible = False
        Me.dgvFurikaeInfoList.RowHeadersWidth = 51
        Me.dgvFurikaeInfoList.RowTemplate.Height = 25
        Me.dgvFurikaeInfoList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvFurikaeInfoList.Size = New System.Drawing.Size(1174, 460)
        Me.dgvFurikaeInfoList.TabIndex = 2
        Me.dgvFurikaeInfoList.TabStop = False
        '
        'colFURIKAE_INFO_ID
        '
        Me.colFURIKAE_INFO_ID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.colFURIKAE_INFO_ID.DataPropertyName = "FURIKAE_INFO_ID"
        Me.colFURIKAE_INFO_ID.Frozen = True
        Me.colFURIKAE_INFO_ID.HeaderText = "口座振替ID"
        Me.colFURIKAE_INFO_ID.MinimumWidth = 6
        Me.colFURIKAE_INFO_ID.Name = "colFURIKAE_INFO_ID"
        Me.colFURIKAE_INFO_ID.ReadOnly = True
        Me.colFURIKAE_INFO_ID.Width = 101
        '
        'colFURIKAE_INFO_MEI
        '
        Me.colFURIKAE_INFO_MEI.DataPropertyName = "FURIKAE_INFO_MEI"
        Me.colFURIKAE_INFO_MEI.Frozen = True
        Me.colFURIKAE_INFO_MEI.HeaderText = "口座振替名"
        Me.colFURIKAE_INFO_MEI.MinimumWidth = 6
        Me.colFURIKAE_INFO_MEI.Name = "colFURIKAE_INFO_MEI"
        Me.colFURIKAE_INFO_MEI.ReadOnly = True
        Me.colFURIKAE_INFO_MEI.Width = 200
        '
        'colFURIKAE_INFO_MEI_KANA
        '
        Me.colFURIKAE_INFO_MEI_KANA.DataPropertyName = "FURIKAE_INFO_MEI_KANA"
        Me.colFURIKAE_INFO_MEI_KANA.HeaderText = "口座振替名カナ"
        Me.colFURIKAE_INFO_MEI_KANA.MinimumWidth = 6
        Me.colFURIKAE_INFO_MEI_KANA.Name = "colFURIKAE_INFO_MEI_KANA"
        Me.colFURIKAE_INFO_MEI_KANA.ReadOnly = True
        Me.colFURIKAE_INFO_MEI_KANA.Width = 145
        '
        'colSEND_FILE_MEI
        '
        Me.colSEND_FILE_MEI.DataPropertyName = "SEND_FILE_MEI"
        Me.colSEND_FILE_MEI.HeaderText = "送信ファイル名"
        Me.colSEND_FILE_MEI.MinimumWidth = 6
        Me.colSEND_FILE_MEI.Name = "colSEND_FILE_MEI"
        Me.colSEND_FILE_MEI.ReadOnly = True
        Me.colSEND_FILE_MEI.Width = 138
        '
        'colRCV_FILE_MEI
        '
        Me.colRCV_FILE_MEI.DataPropertyName = "RCV_FILE_MEI"
        Me.colRCV_FILE_MEI.HeaderText = "受信ファイル名"
        Me.colRCV_FILE_MEI.MinimumWidth = 6
        Me.colRCV_FILE_MEI.Name = "colRCV_FILE_MEI"
        Me.colRCV_FILE_MEI.ReadOnly = True
        Me.colRCV_FILE_MEI.Width = 138
        '
        'colITKS_CD
        '
        Me.colITKS_CD.DataPropertyName = "ITKS_CD"
        Me.colITKS_CD.HeaderText = "委託者コード"
        Me.colITKS_CD.MinimumWidth = 6
        Me.colITKS_CD.Name = "colITKS_CD"
        Me.colITKS_CD.ReadOnly = True
        Me.colITKS_CD.Width = 112
        '
        'colITKS_MEI_KANA
        '
        Me.colITKS_MEI_KANA.DataPropertyName = "ITKS_MEI_KANA"
        Me.colITKS_MEI_KANA.HeaderText = "委託者名"
        Me.colITKS_MEI_KANA.MinimumWidth = 6
        Me.colITKS_MEI_KANA.Name = "colITKS_MEI_KANA"
        Me.colITKS_MEI_KANA.ReadOnly = True
        Me.colITKS_MEI_KANA.Width = 145
        '
        'colFURIKAE_DATE
        '
        Me.colFURIKAE_DATE.DataPropertyName = "FURIKAE_DATE"
        Me.colFURIKAE_DATE.HeaderText = "振替日"
        Me.colFURIKAE_DATE.MinimumWidth = 6
        Me.colFURIKAE_DATE.Name = "colFURIKAE_DATE"
        Me.colFURIKAE_DATE.ReadOnly = True
        Me.colFURIKAE_DATE.Width = 73
        '
        'colFURIKAE_FEE
        '
        Me.colFURIKAE_FEE.DataPropertyName = "FURIKAE_FEE"
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colFURIKAE_FEE.DefaultCellStyle = DataGridViewCellStyle26
        Me.colFURIKAE_FEE.HeaderText = "振替手数料"
        Me.colFURIKAE_FEE.MinimumWidth = 6
        Me.colFURIKAE_FEE.Name = "colFURIKAE_FEE"
        Me.colFURIKAE_FEE.ReadOnly = True
        Me.colFURIKAE_FEE.Width = 101
        '
        'tabOshirase
        '
        Me.tabOshirase.Controls.Add(Me.grpMokuhyo)
        Me.tabOshirase.Controls.Add(Me.Label48)
        Me.tabOshirase.Location = New System.Drawing.Point(4, 24)
        Me.tabOshirase.Name = "tabOshirase"
        Me.tabOshirase.Padding = New System.Windows.Forms.Padding(3)
        Me.tabOshirase.Size = New System.Drawing.Size(1174, 597)
        Me.tabOshirase.TabIndex = 6
        Me.tabOshirase.Text = "お知らせ一覧"
        Me.tabOshirase.UseVisualStyleBackColor = True
        '
        'grpMokuhyo
        '
        Me.grpMokuhyo.Controls.Add(Me.lblMessage)
        Me.grpMokuhyo.Controls.Add(Me.txtYACHIN_MIKAISHU_H)
        Me.grpMokuhyo.Controls.Add(Me.txtEMPTY_KIKAN_H)
        Me.grpMokuhyo.Controls.Add(Me.txtCANCEL_RATE_H)
        Me.grpMokuhyo.Controls.Add(Me.Label57)
        Me.grpMokuhyo.Controls.Add(Me.Label56)
        Me.grpMokuhyo.Controls.Add(Me.Label54)
        Me.grpMokuhyo.Controls.Add(Me.Label53)
        Me.grpMokuhyo.Controls.Add(Me.txtEMPTY_COUNT_H)
        Me.grpMokuhyo.Controls.Add(Me.chkYACHIN_MIKAISHU_ALERT)
        Me.grpMokuhyo.Controls.Add(Me.chkEMPTY_KIKAN_ALERT)
        Me.grpMokuhyo.Controls.Add(Me.chkCANCEL_RATE_ALERT)
        Me.grpMokuhyo.Controls.Add(Me.txtEMPTY_COUNT_L)
        Me.grpMokuhyo.Controls.Add(Me.chkEMPTY_COUNT_ALERT)
        Me.grpMokuhyo.Controls.Add(Me.Label47)
        Me.grpMokuhyo.Controls.Add(Me.Label49)
        Me.grpMokuhyo.Controls.Add(Me.Label52)
        Me.grpMokuhyo.Controls.Add(Me.Label51)
        Me.grpMokuhyo.Controls.Add(Me.txtYACHIN_MIKAISHU_L)
        Me.grpMokuhyo.Controls.Add(Me.chkCANCEL_RATE)
        Me.grpMokuhyo.Controls.Add(Me.txtEMPTY_KIKAN_L)
        Me.grpMokuhyo.Controls.Add(Me.chkEMPTY_KIKAN)
        Me.grpMokuhyo.Controls.Add(Me.chkEMPTY_COUNT)
        Me.grpMokuhyo.Controls.Add(Me.txtCANCEL_RATE_L)
        Me.grpMokuhyo.Controls.Add(Me.chkYACHIN_MIKAISHU)
        Me.grpMokuhyo.Location = New System.Drawing.Point(30, 25)
        Me.grpMokuhyo.Name = "grpMokuhyo"
        Me.grpMokuhyo.Size = New System.Drawing.Size(781, 210)
        Me.grpMokuhyo.TabIndex = 0
        Me.grpMokuhyo.TabStop = False
        Me.grpMokuhyo.Text = "目標"
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(30, 23)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(711, 44)
        Me.lblMessage.TabIndex = 113
        Me.lblMessage.Text = "「お知らせ一覧」画面の各集計表示部・背景色設定用　しきい値" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtYACHIN_MIKAISHU_H
        '
        Me.txtYACHIN_MIKAISHU_H.Enabled = False
        Me.txtYACHIN_MIKAISHU_H.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtYACHIN_MIKAISHU_H.Location = New System.Drawing.Point(405, 171)
        Me.txtYACHIN_MIKAISHU_H.MaxLength = 9
        Me.txtYACHIN_MIKAISHU_H.Name = "txtYACHIN_MIKAISHU_H"
        Me.txtYACHIN_MIKAISHU_H.Size = New System.Drawing.Size(100, 27)
        Me.txtYACHIN_MIKAISHU_H.TabIndex = 27
        Me.txtYACHIN_MIKAISHU_H.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtEMPTY_KIKAN_H
        '
        Me.txtEMPTY_KIKAN_H.Enabled = False
        Me.txtEMPTY_KIKAN_H.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEMPTY_KIKAN_H.Location = New System.Drawing.Point(405, 138)
        Me.txtEMPTY_KIKAN_H.MaxLength = 9
        Me.txtEMPTY_KIKAN_H.Name = "txtEMPTY_KIKAN_H"
        Me.txtEMPTY_KIKAN_H.Size = New System.Drawing.Size(100, 27)
        Me.txtEMPTY_KIKAN_H.TabIndex = 21
        Me.txtEMPTY_KIKAN_H.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCANCEL_RATE_H
        '
        Me.txtCANCEL_RATE_H.Enabled = False
        Me.txtCANCEL_RATE_H.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtCANCEL_RATE_H.Location = New System.Drawing.Point(405, 105)
        Me.txtCANCEL_RATE_H.MaxLength = 9
        Me.txtCANCEL_RATE_H.Name = "txtCANCEL_RATE_H"
        Me.txtCANCEL_RATE_H.Size = New System.Drawing.Size(100, 27)
        Me.txtCANCEL_RATE_H.TabIndex = 9
        Me.txtCANCEL_RATE_H.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label57
        '
        Me.Label57.Location = New System.Drawing.Point(290, 171)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(108, 27)
        Me.Label57.TabIndex = 26
        Me.Label57.Text = "以下は青字表示"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label56
        '
        Me.Label56.Location = New System.Drawing.Point(290, 138)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(108, 27)
        Me.Label56.TabIndex = 20
        Me.Label56.Text = "以下は青字表示"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label54
        '
        Me.Label54.Location = New System.Drawing.Point(290, 105)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(108, 27)
        Me.Label54.TabIndex = 8
        Me.Label54.Text = "以下は青字表示"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label53
        '
        Me.Label53.Location = New System.Drawing.Point(290, 72)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(108, 27)
        Me.Label53.TabIndex = 2
        Me.Label53.Text = "以下は青字表示"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtEMPTY_COUNT_H
        '
        Me.txtEMPTY_COUNT_H.Enabled = False
        Me.txtEMPTY_COUNT_H.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEMPTY_COUNT_H.Location = New System.Drawing.Point(405, 72)
        Me.txtEMPTY_COUNT_H.MaxLength = 9
        Me.txtEMPTY_COUNT_H.Name = "txtEMPTY_COUNT_H"
        Me.txtEMPTY_COUNT_H.Size = New System.Drawing.Size(100, 27)
        Me.txtEMPTY_COUNT_H.TabIndex = 3
        Me.txtEMPTY_COUNT_H.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkYACHIN_MIKAISHU_ALERT
        '
        Me.chkYACHIN_MIKAISHU_ALERT.Location = New System.Drawing.Point(636, 169)
        Me.chkYACHIN_MIKAISHU_ALERT.Name = "chkYACHIN_MIKAISHU_ALERT"
        Me.chkYACHIN_MIKAISHU_ALERT.Size = New System.Drawing.Size(106, 27)
        Me.chkYACHIN_MIKAISHU_ALERT.TabIndex = 29
        Me.chkYACHIN_MIKAISHU_ALERT.Text = "アラート報告"
        Me.chkYACHIN_MIKAISHU_ALERT.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.chkYACHIN_MIKAISHU_ALERT.UseVisualStyleBackColor = True
        '
        'chkEMPTY_KIKAN_ALERT
        '
        Me.chkEMPTY_KIKAN_ALERT.Location = New System.Drawing.Point(636, 136)
        Me.chkEMPTY_KIKAN_ALERT.Name = "chkEMPTY_KIKAN_ALERT"
        Me.chkEMPTY_KIKAN_ALERT.Size = New System.Drawing.Size(106, 27)
        Me.chkEMPTY_KIKAN_ALERT.TabIndex = 23
        Me.chkEMPTY_KIKAN_ALERT.Text = "アラート報告"
        Me.chkEMPTY_KIKAN_ALERT.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.chkEMPTY_KIKAN_ALERT.UseVisualStyleBackColor = True
        '
        'chkCANCEL_RATE_ALERT
        '
        Me.chkCANCEL_RATE_ALERT.Location = New System.Drawing.Point(636, 103)
        Me.chkCANCEL_RATE_ALERT.Name = "chkCANCEL_RATE_ALERT"
        Me.chkCANCEL_RATE_ALERT.Size = New System.Drawing.Size(106, 27)
        Me.chkCANCEL_RATE_ALERT.TabIndex = 11
        Me.chkCANCEL_RATE_ALERT.Text = "アラート報告"
        Me.chkCANCEL_RATE_ALERT.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.chkCANCEL_RATE_ALERT.UseVisualStyleBackColor = True
        '
        'txtEMPTY_COUNT_L
        '
        Me.txtEMPTY_COUNT_L.Enabled = False
        Me.txtEMPTY_COUNT_L.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEMPTY_COUNT_L.Location = New System.Drawing.Point(183, 72)
        Me.txtEMPTY_COUNT_L.MaxLength = 9
        Me.txtEMPTY_COUNT_L.Name = "txtEMPTY_COUNT_L"
        Me.txtEMPTY_COUNT_L.Size = New System.Drawing.Size(100, 27)
        Me.txtEMPTY_COUNT_L.TabIndex = 1
        Me.txtEMPTY_COUNT_L.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkEMPTY_COUNT_ALERT
        '
        Me.chkEMPTY_COUNT_ALERT.Location = New System.Drawing.Point(636, 70)
        Me.chkEMPTY_COUNT_ALERT.Name = "chkEMPTY_COUNT_ALERT"
        Me.chkEMPTY_COUNT_ALERT.Size = New System.Drawing.Size(106, 27)
        Me.chkEMPTY_COUNT_ALERT.TabIndex = 5
        Me.chkEMPTY_COUNT_ALERT.Text = "アラート報告"
        Me.chkEMPTY_COUNT_ALERT.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.chkEMPTY_COUNT_ALERT.UseVisualStyleBackColor = True
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(510, 70)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(108, 27)
        Me.Label47.TabIndex = 4
        Me.Label47.Text = "以上は赤字表示"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(510, 103)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(108, 27)
        Me.Label49.TabIndex = 10
        Me.Label49.Text = "以上は赤字表示"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label52
        '
        Me.Label52.Location = New System.Drawing.Point(510, 169)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(108, 27)
        Me.Label52.TabIndex = 28
        Me.Label52.Text = "以上は赤字表示"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(510, 136)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(108, 27)
        Me.Label51.TabIndex = 22
        Me.Label51.Text = "以上は赤字表示"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtYACHIN_MIKAISHU_L
        '
        Me.txtYACHIN_MIKAISHU_L.Enabled = False
        Me.txtYACHIN_MIKAISHU_L.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtYACHIN_MIKAISHU_L.Location = New System.Drawing.Point(183, 171)
        Me.txtYACHIN_MIKAISHU_L.MaxLength = 9
        Me.txtYACHIN_MIKAISHU_L.Name = "txtYACHIN_MIKAISHU_L"
        Me.txtYACHIN_MIKAISHU_L.Size = New System.Drawing.Size(100, 27)
        Me.txtYACHIN_MIKAISHU_L.TabIndex = 25
        Me.txtYACHIN_MIKAISHU_L.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkCANCEL_RATE
        '
        Me.chkCANCEL_RATE.Location = New System.Drawing.Point(31, 105)
        Me.chkCANCEL_RATE.Name = "chkCANCEL_RATE"
        Me.chkCANCEL_RATE.Size = New System.Drawing.Size(146, 27)
        Me.chkCANCEL_RATE.TabIndex = 6
        Me.chkCANCEL_RATE.Text = "解約率(%)"
        Me.chkCANCEL_RATE.UseVisualStyleBackColor = True
        '
        'txtEMPTY_KIKAN_L
        '
        Me.txtEMPTY_KIKAN_L.Enabled = False
        Me.txtEMPTY_KIKAN_L.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEMPTY_KIKAN_L.Location = New System.Drawing.Point(183, 138)
        Me.txtEMPTY_KIKAN_L.MaxLength = 9
        Me.txtEMPTY_KIKAN_L.Name = "txtEMPTY_KIKAN_L"
        Me.txtEMPTY_KIKAN_L.Size = New System.Drawing.Size(100, 27)
        Me.txtEMPTY_KIKAN_L.TabIndex = 19
        Me.txtEMPTY_KIKAN_L.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkEMPTY_KIKAN
        '
        Me.chkEMPTY_KIKAN.Location = New System.Drawing.Point(31, 138)
        Me.chkEMPTY_KIKAN.Name = "chkEMPTY_KIKAN"
        Me.chkEMPTY_KIKAN.Size = New System.Drawing.Size(146, 27)
        Me.chkEMPTY_KIKAN.TabIndex = 18
        Me.chkEMPTY_KIKAN.Text = "平均空室期間(ヶ月)"
        Me.chkEMPTY_KIKAN.UseVisualStyleBackColor = True
        '
        'chkEMPTY_COUNT
        '
        Me.chkEMPTY_COUNT.Location = New System.Drawing.Point(31, 72)
        Me.chkEMPTY_COUNT.Name = "chkEMPTY_COUNT"
        Me.chkEMPTY_COUNT.Size = New System.Drawing.Size(146, 27)
        Me.chkEMPTY_COUNT.TabIndex = 0
        Me.chkEMPTY_COUNT.Text = "空室数(部屋)"
        Me.chkEMPTY_COUNT.UseVisualStyleBackColor = True
        '
        'txtCANCEL_RATE_L
        '
        Me.txtCANCEL_RATE_L.Enabled = False
        Me.txtCANCEL_RATE_L.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtCANCEL_RATE_L.Location = New System.Drawing.Point(183, 105)
        Me.txtCANCEL_RATE_L.MaxLength = 3
        Me.txtCANCEL_RATE_L.Name = "txtCANCEL_RATE_L"
        Me.txtCANCEL_RATE_L.Size = New System.Drawing.Size(100, 27)
        Me.txtCANCEL_RATE_L.TabIndex = 7
        Me.txtCANCEL_RATE_L.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkYACHIN_MIKAISHU
        '
        Me.chkYACHIN_MIKAISHU.Location = New System.Drawing.Point(31, 171)
        Me.chkYACHIN_MIKAISHU.Name = "chkYACHIN_MIKAISHU"
        Me.chkYACHIN_MIKAISHU.Size = New System.Drawing.Size(146, 27)
        Me.chkYACHIN_MIKAISHU.TabIndex = 24
        Me.chkYACHIN_MIKAISHU.Text = "未回収家賃(円)"
        Me.chkYACHIN_MIKAISHU.UseVisualStyleBackColor = True
        '
        'Label48
        '
        Me.Label48.BackColor = System.Drawing.Color.SeaGreen
        Me.Label48.ForeColor = System.Drawing.Color.White
        Me.Label48.Location = New System.Drawing.Point(0, 0)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(1174, 22)
        Me.Label48.TabIndex = 112
        Me.Label48.Text = "全般"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRow
        '
        Me.lblRow.AutoSize = True
        Me.lblRow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRow.Location = New System.Drawing.Point(203, 18)
        Me.lblRow.Name = "lblRow"
        Me.lblRow.Size = New System.Drawing.Size(25, 22)
        Me.lblRow.TabIndex = 0
        Me.lblRow.Text = "-1"
        Me.lblRow.Visible = False
        '
        'frmKanrizyoho
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1229, 681)
        Me.Controls.Add(Me.lblRow)
        Me.Controls.Add(Me.tabMain)
        Me.Controls.Add(Me.btnExc)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmKanrizyoho"
        Me.Text = "管理情報設定"
        Me.tabMain.ResumeLayout(False)
        Me.tabGeneral.ResumeLayout(False)
        Me.tabSub.ResumeLayout(False)
        Me.tabBase.ResumeLayout(False)
        Me.tabBase.PerformLayout()
        Me.grpKANRI.ResumeLayout(False)
        Me.grpHIWARI.ResumeLayout(False)
        Me.tabTax.ResumeLayout(False)
        CType(Me.dgvTaxList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabYachin.ResumeLayout(False)
        CType(Me.dgvBankList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabBukken.ResumeLayout(False)
        Me.tabSub2.ResumeLayout(False)
        Me.tabBukkenMain.ResumeLayout(False)
        Me.tabSokinRule.ResumeLayout(False)
        Me.tabSokinRule.PerformLayout()
        Me.grpCALC_RULE_KBN.ResumeLayout(False)
        Me.grpCALC_RULE_KBN.PerformLayout()
        Me.tabSeikyuNyukin.ResumeLayout(False)
        CType(Me.dgvSeikyuNyukinList_Koshin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvSeikyuNyukinList_Keiyaku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvSeikyuNyukinList_Maitsuki, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabKojoNyukin.ResumeLayout(False)
        CType(Me.dgvKojoNyukinList_Koshin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvKojoNyukinList_Keiyaku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvKojoNyukinList_Maitsuki, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabKeiyaku.ResumeLayout(False)
        Me.tabKeiyaku.PerformLayout()
        Me.tabSeikyu.ResumeLayout(False)
        Me.tabSokin.ResumeLayout(False)
        CType(Me.dgvSokinsakiList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabFurikae.ResumeLayout(False)
        CType(Me.dgvFurikaeInfoList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabOshirase.ResumeLayout(False)
        Me.grpMokuhyo.ResumeLayout(False)
        Me.grpMokuhyo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
